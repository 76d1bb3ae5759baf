' Stands in for the maker's report library PmsEssReportNet (class ReportEssNet), which the report windows
' (Form11New, Form11, Extra1New, pmsdisplayRNew, pmsdisplayMfgNew …) call for most of their reports; the
' retailer windows reach it as PmsEssReportRNet.ReportEssNet and the rebranded code as
' DorlelioEssReportNet.ReportEssNet (the same class below). Each report is one definition (title,
' parameterised SQL over the company file's tables, headings, widths, totalled columns) run by the shared
' ReportLibraryCore, with the callers' shape: (window, connection, universal-date flag, from, to, DispStack,
' DispRecord, operator, options…) returning "1" = the new DispStack and "2" = DispRecord.
Namespace Global.PmsEssReportNet

    Public Class ReportEssNet

        ' Sources: sale bills, sale lines, purchase bills and lines, returns, packs, orders, stock.
        Private Const SaleBal As String = Global.ELDETRO.ReportLibraryBuilders.SaleBal
        Private Const SaleBills As String = "(sale LEFT JOIN party ON sale.pcode = party.pcode)"
        Private Const SaleBillsHq As String = "((sale LEFT JOIN party ON sale.pcode = party.pcode) LEFT JOIN district ON party.partydistrict = district.districtno)"
        Private Const SaleBillsArea As String = "(((sale LEFT JOIN party ON sale.pcode = party.pcode) LEFT JOIN district ON party.partydistrict = district.districtno) LEFT JOIN area ON district.areano = area.areano)"
        Private Const SaleLines As String = "((((saledetail INNER JOIN sale ON saledetail.invno = sale.invno) INNER JOIN product ON saledetail.pno1 = product.pno1) LEFT JOIN party ON sale.pcode = party.pcode) LEFT JOIN party AS comp ON product.company = comp.pcode)"
        Private Const SaleLinesArea As String = "((((((saledetail INNER JOIN sale ON saledetail.invno = sale.invno) INNER JOIN product ON saledetail.pno1 = product.pno1) LEFT JOIN party ON sale.pcode = party.pcode) LEFT JOIN party AS comp ON product.company = comp.pcode) LEFT JOIN district ON party.partydistrict = district.districtno) LEFT JOIN area ON district.areano = area.areano)"
        Private Const SaleAmt As String = "saledetail.quantity * saledetail.rate"
        Private Const SaleCost As String = "saledetail.quantity * IIf(product.purchaserate Is Null, 0, product.purchaserate)"
        Private Const PurBills As String = "(purchase LEFT JOIN party ON purchase.pcode = party.pcode)"
        Private Const PurLines As String = "((((purchasedetail INNER JOIN purchase ON purchasedetail.sno = purchase.sno) INNER JOIN product ON purchasedetail.pno1 = product.pno1) LEFT JOIN party ON purchase.pcode = party.pcode) LEFT JOIN party AS comp ON product.company = comp.pcode)"
        Private Const PurAmt As String = "purchasedetail.qtybilled * purchasedetail.purchaserate"
        Private Const CreditLines As String = "(((creditdetail INNER JOIN credit ON creditdetail.creditno = credit.creditno) INNER JOIN product ON creditdetail.pno1 = product.pno1) LEFT JOIN party ON credit.pcode = party.pcode)"
        Private Const PackLines As String = "((((packdetail INNER JOIN pack ON packdetail.invno = pack.invno) INNER JOIN product ON packdetail.pno1 = product.pno1) LEFT JOIN party ON pack.pcode = party.pcode) LEFT JOIN district ON party.partydistrict = district.districtno)"
        Private Const PackAmt As String = "packdetail.quantity * packdetail.rate"
        Private Const ChallanLines As String = "(((challandetail INNER JOIN challan ON challandetail.sno = challan.sno) INNER JOIN product ON challandetail.pno1 = product.pno1) LEFT JOIN party ON challan.pcode = party.pcode)"
        Private Const OrderLines As String = "(((orderindetail INNER JOIN orderin ON orderindetail.sno = orderin.sno) INNER JOIN product ON orderindetail.pno1 = product.pno1) LEFT JOIN party ON orderin.pcode = party.pcode)"
        Private Const OrderPending As String = "(orderindetail.quantity - IIf(orderindetail.releaseqty Is Null, 0, orderindetail.releaseqty))"
        Private Const QuotLines As String = "(((quotationdetail INNER JOIN quotation ON quotationdetail.invno = quotation.invno) INNER JOIN product ON quotationdetail.pno1 = product.pno1) LEFT JOIN party ON quotation.pcode = party.pcode)"
        Private Const CoOrderLines As String = "(((companyorderdetail INNER JOIN companyorder ON companyorderdetail.sno = companyorder.sno) INNER JOIN product ON companyorderdetail.pno1 = product.pno1) LEFT JOIN party ON companyorder.pcode = party.pcode)"
        Private Const StockLines As String = "((stock INNER JOIN product ON stock.pno1 = product.pno1) LEFT JOIN party AS comp ON product.company = comp.pcode)"
        Private Const StockValue As String = "stock.quantity * IIf(stock.purchaserate Is Null, 0, stock.purchaserate)"
        Private Const RegCust As String = "((regularcust LEFT JOIN party ON regularcust.pcode = party.pcode) LEFT JOIN doctor ON regularcust.doctorno = doctor.sno)"
        ' Quantities of a product bought and sold in the period (two period parameters each).
        Private Const PurQtyOfProduct As String = "(SELECT SUM(purchasedetail.qtybilled) FROM purchasedetail INNER JOIN purchase ON purchasedetail.sno = purchase.sno WHERE purchasedetail.pno1 = product.pno1 AND purchase.sdate BETWEEN ? AND ?)"
        Private Const SaleQtyOfProduct As String = "(SELECT SUM(saledetail.quantity) FROM saledetail INNER JOIN sale ON saledetail.invno = sale.invno WHERE saledetail.pno1 = product.pno1 AND sale.invdate BETWEEN ? AND ?)"
        Private Const StockOfProduct As String = "(SELECT SUM(stock.quantity) FROM stock WHERE stock.pno1 = product.pno1)"
        ' Age buckets of the outstanding balance at the period end: A, B, C are the end less 31, 61, 91 days.

        Private Shared ReadOnly Reports As New Dictionary(Of String, Global.ELDETRO.ReportDefinition)(StringComparer.OrdinalIgnoreCase)

        Shared Sub New()
            ' Sale bills
            Add("SaleReportBillAll_Main|SaleReportBillAll_Main_Fast|SaleReportBillAll", Lines("Bill Wise Sale Report All", "sale.invno|sale.invdate|party.pname|party.city|sale.gross|sale.paid|" & SaleBal, "Inv No|Date|Party|City|Amount|Paid|Balance", SaleBills, "sale.invdate", "", "sale.invdate, sale.invno"))
            Add("EInvoiceSaleBillAll_Main", Lines("E-Invoice Sale Bill All", "sale.invno|sale.invdate|party.pname|party.bstno|sale.gross", "Inv No|Date|Party|GSTIN|Amount", SaleBills, "sale.invdate", "", "sale.invdate, sale.invno"))
            Add("SaleReportBillParty_Main|SaleReportBillParty_Main_Fast|SaleReportBillCopyByPartyCustomDatewise_Main_Fast|SaleReportBillCopyByPartyCustomIIDatewise_Main", Lines("Sale Report Bill Copy Party Wise", "party.pname|sale.invno|sale.invdate|sale.gross|sale.paid|" & SaleBal, "Party|Inv No|Date|Amount|Paid|Balance", SaleBills, "sale.invdate", "", "party.pname, sale.invdate, sale.invno"))
            Add("SaleReportBillDistrict_Main", Lines("Bill Wise Sale Report Headquarter", "district.districtname|party.pname|sale.invno|sale.invdate|sale.gross", "Headquarter|Party|Inv No|Date|Amount", SaleBillsHq, "sale.invdate", "", "district.districtname, party.pname, sale.invdate"))
            Add("SalesAnalysisByInvoiceHead_Main|SalesAnalysisByInvoiceHead_Main_Fast", Grouped("Sales Analysis By Invoice Head", "sale.invoicetype", "Invoice Type", SaleBills, "sale.invdate", "COUNT(sale.invno)|SUM(sale.gross)|SUM(sale.paid)", "Bills|Amount|Paid"))
            Add("AnalysisSalesPayment_Main|AnalysisSalesPayment_Main_org|SK_PartySummaryReport_Main", Grouped("Sales And Payment Analysis Party Wise", "party.pname", "Party", SaleBills, "sale.invdate", "COUNT(sale.invno)|SUM(sale.gross)|SUM(sale.paid)|SUM(" & SaleBal & ")", "Bills|Amount|Paid|Balance"))
            Add("Sk_BillwisePaymentdetail_040210_Main", Lines("Bill Wise Payment Detail", "sale.invno|sale.invdate|party.pname|sale.gross|sale.paid|" & SaleBal & "|sale.duedate", "Inv No|Date|Party|Amount|Paid|Balance|Due Date", SaleBills, "sale.invdate", "", "sale.invdate, sale.invno"))
            Add("DispatchRegister_Main", Lines("Dispatch Register", "sale.invno|sale.invdate|party.pname|sale.addressofdelivery|sale.placeofdelivery|sale.gross", "Inv No|Date|Party|Delivery Address|Place Of Delivery|Amount", SaleBills, "sale.invdate", "", "sale.invdate, sale.invno"))
            Add("SK_DayReport_Main", Grouped("Day Report", "sale.invdate", "Date", SaleBills, "sale.invdate", "COUNT(sale.invno)|SUM(sale.gross)|SUM(sale.paid)", "Bills|Amount|Paid"))
            Add("SK_MonthlyReport_Main", Grouped("Monthly Sale Report", "Year(sale.invdate)|Month(sale.invdate)", "Year|Month", SaleBills, "sale.invdate", "COUNT(sale.invno)|SUM(sale.gross)|SUM(sale.paid)", "Bills|Amount|Paid"))
            Add("SK_MonthlyPartyReportnew_Main", Grouped("Monthly Party Sale Report", "party.pname|Year(sale.invdate)|Month(sale.invdate)", "Party|Year|Month", SaleBills, "sale.invdate", "COUNT(sale.invno)|SUM(sale.gross)", "Bills|Amount"))
            Add("SK_DailyPartyReport_Main", Grouped("Daily Party Sale Report", "sale.invdate|party.pname", "Date|Party", SaleBills, "sale.invdate", "COUNT(sale.invno)|SUM(sale.gross)", "Bills|Amount"))
            Add("MR_PartyListAmt|AS_regularcustomerreport_Main_160911", Grouped("Party List With Sale Amount", "party.pname|party.city", "Party|City", SaleBills, "sale.invdate", "SUM(sale.gross)", "Amount"))
            Add("IncomeReportParty_MaiN", Grouped("Income Report Party Wise", "party.pname", "Party", SaleBills, "sale.invdate", "SUM(sale.gross)|SUM(sale.paid)", "Amount|Received"))
            Add("IncomeReportDistrict_MAIN|IncomeReportAllHeadQtr_main", Grouped("Income Report Headquarter Wise", "district.districtname", "Headquarter", SaleBillsHq, "sale.invdate", "SUM(sale.gross)|SUM(sale.paid)", "Amount|Received"))
            Add("IncomeReportAll_main", Grouped("Income Report All", "area.areaname|district.districtname", "Area|Headquarter", SaleBillsArea, "sale.invdate", "SUM(sale.gross)|SUM(sale.paid)", "Amount|Received"))
            Add("SK_OutStandingsBillSeriesWise_MAIN", Lines("Outstanding Bill Series Wise", "sale.seriesname|party.pname|sale.invno|sale.invdate|" & SaleBal, "Series|Party|Inv No|Date|Balance", SaleBills, "", SaleBal & " > 0 AND sale.invdate <= ?", "sale.seriesname, party.pname, sale.invdate", "T"))
            Add("RG_SaleOutStandingPayDate", Lines("Sale Outstanding Due Date Wise", "sale.duedate|sale.invno|sale.invdate|party.pname|" & SaleBal, "Due Date|Inv No|Date|Party|Balance", SaleBills, "", SaleBal & " > 0 AND sale.invdate <= ?", "sale.duedate, sale.invno", "T"))
            Add("MR_SaleWithoutOrderQuotation_Main", Lines("Sale Without Order / Quotation", "sale.invno|sale.invdate|party.pname|sale.gross", "Inv No|Date|Party|Amount", SaleBills, "sale.invdate", "(sale.quotinvno Is Null OR sale.quotinvno = '')", "sale.invdate, sale.invno"))
            Add("SK_SaleTransferInvReport", Define("Sale And Transfer Invoice Report", "SELECT 'Sale', sale.invno, sale.invdate, party.pname, sale.gross FROM sale LEFT JOIN party ON sale.pcode = party.pcode WHERE sale.invdate BETWEEN ? AND ? UNION ALL SELECT 'Transfer', transferout.invno, transferout.invdate, party.pname, transferout.gross FROM transferout LEFT JOIN party ON transferout.pcode = party.pcode WHERE transferout.invdate BETWEEN ? AND ? ORDER BY 3, 2", "FTFT", "Type|Inv No|Date|Party|Amount", "1000|1200|1100|3000|1400", "4"))
            Add("SK_SaleTransferHQRCOMPReport_150208_Main", Define("Sale And Transfer Headquarter Company Wise", "SELECT hq, cname, SUM(amt) FROM (SELECT district.districtname AS hq, comp.pname AS cname, saledetail.quantity * saledetail.rate AS amt FROM ((((saledetail INNER JOIN sale ON saledetail.invno = sale.invno) INNER JOIN product ON saledetail.pno1 = product.pno1) LEFT JOIN party ON sale.pcode = party.pcode) LEFT JOIN party AS comp ON product.company = comp.pcode) LEFT JOIN district ON party.partydistrict = district.districtno WHERE sale.invdate BETWEEN ? AND ? UNION ALL SELECT district.districtname AS hq, comp.pname AS cname, transferoutdetail.quantity * transferoutdetail.rate AS amt FROM ((((transferoutdetail INNER JOIN transferout ON transferoutdetail.invno = transferout.invno) INNER JOIN product ON transferoutdetail.pno1 = product.pno1) LEFT JOIN party ON transferout.pcode = party.pcode) LEFT JOIN party AS comp ON product.company = comp.pcode) LEFT JOIN district ON party.partydistrict = district.districtno WHERE transferout.invdate BETWEEN ? AND ?) AS t GROUP BY hq, cname ORDER BY hq, cname", "FTFT", "Headquarter|Company|Amount", "2500|3000|1400", "2"))

            ' Sale lines by product, party, company, area
            Add("ProductWiseSaleReport_Main|ProductWiseSaleReport_Main_Fast|ProductWiseSaleReportCommission_Main|ProductWiseSaleReportCommission_Main_Fast", Grouped("Product Wise Sale Report", "product.pname", "Product", SaleLines, "sale.invdate", "SUM(saledetail.quantity)|SUM(saledetail.freequantity)|SUM(" & SaleAmt & ")", "Qty|Free|Amount"))
            Add("ProductWiseSaleReportDetail_Main|ProductWiseSaleReportDetail", Lines("Product Bill Wise Sale Report", "product.pname|sale.invno|sale.invdate|party.pname|saledetail.quantity|saledetail.freequantity|saledetail.rate|" & SaleAmt, "Product|Inv No|Date|Party|Qty|Free|Rate|Amount", SaleLines, "sale.invdate", "", "product.pname, sale.invdate, sale.invno", "", "4,5,7"))
            Add("ProductWiseSaleReportDetailCompany_Main|CompProductWiseSaleReportCompany_All_Main", Grouped("Product Wise Sale Report Company Wise", "comp.pname|product.pname", "Company|Product", SaleLines, "sale.invdate", "SUM(saledetail.quantity)|SUM(saledetail.freequantity)|SUM(" & SaleAmt & ")", "Qty|Free|Amount"))
            Add("ProductWiseSaleReportDetailCompanyAArea_Main", Grouped("Product Wise Sale Report Company Area Wise", "area.areaname|comp.pname|product.pname", "Area|Company|Product", SaleLinesArea, "sale.invdate", "SUM(saledetail.quantity)|SUM(" & SaleAmt & ")", "Qty|Amount"))
            Add("SaleReportDistrictProductCompanyArea_Main", Grouped("Sale Report Area Headquarter Company Product", "area.areaname|district.districtname|comp.pname|product.pname", "Area|Headquarter|Company|Product", SaleLinesArea, "sale.invdate", "SUM(saledetail.quantity)|SUM(" & SaleAmt & ")", "Qty|Amount"))
            Add("SK_SaleReportAreaProductWise_Main", Grouped("Sale Report Area Product Wise", "area.areaname|product.pname", "Area|Product", SaleLinesArea, "sale.invdate", "SUM(saledetail.quantity)|SUM(" & SaleAmt & ")", "Qty|Amount"))
            Add("MR_BillCopyProductWise|MR_BillCopyProductWise_Fast|SaleReportBillCopyByProduct_Main_Fast|SaleReportBillCopyByProduct|SaleReportBillCopyByProduct_Main", Lines("Sale Report Bill Copy By Product [Party Wise]", "party.pname|sale.invno|sale.invdate|product.pname|saledetail.batchno|saledetail.quantity|saledetail.freequantity|saledetail.rate|" & SaleAmt, "Party|Inv No|Date|Product|Batch|Qty|Free|Rate|Amount", SaleLines, "sale.invdate", "", "party.pname, sale.invdate, sale.invno", "", "5,6,8"))
            Add("SaleReportBillCopyByProductDatewise_Main_Fast|SaleReportBillCopyByProductDatewise_Main", Lines("Sale Report Bill Copy By Product [Date Wise]", "sale.invdate|sale.invno|party.pname|product.pname|saledetail.quantity|saledetail.freequantity|saledetail.rate|" & SaleAmt, "Date|Inv No|Party|Product|Qty|Free|Rate|Amount", SaleLines, "sale.invdate", "", "sale.invdate, sale.invno", "", "4,5,7"))
            Add("RG_HSNBillCopyDateWise_Main", Lines("HSN Bill Copy Date Wise", "sale.invdate|sale.invno|product.prodpack|product.pname|saledetail.quantity|saledetail.taxper|" & SaleAmt, "Date|Inv No|HSN|Product|Qty|Tax %|Amount", SaleLines, "sale.invdate", "", "sale.invdate, sale.invno", "", "4,6"))
            Add("MR_DailyProductReport_Main", Grouped("Daily Product Sale Report", "sale.invdate|product.pname", "Date|Product", SaleLines, "sale.invdate", "SUM(saledetail.quantity)|SUM(" & SaleAmt & ")", "Qty|Amount"))
            Add("RG_CommodityWiseSale_Main|RG_TaxQTRreport", Grouped("Commodity (Tax Rate) Wise Sale", "saledetail.taxper", "Tax %", SaleLines, "sale.invdate", "SUM(" & SaleAmt & ")|SUM(saledetail.tax)", "Taxable Amount|Tax"))
            Add("MR_Prdlevelwise_Main", Grouped("Product Level Wise Sale", "product.level4no|product.pname", "Level|Product", SaleLines, "sale.invdate", "SUM(saledetail.quantity)|SUM(" & SaleAmt & ")", "Qty|Amount"))
            Add("as_GroupPartyWiseSaleReport_240911_Fast|as_GroupPartyWiseSaleReport_240911", Grouped("Group Party Wise Sale Report", "product.groupname|party.pname", "Group|Party", SaleLines, "sale.invdate", "SUM(saledetail.quantity)|SUM(" & SaleAmt & ")", "Qty|Amount"))
            Add("AnalysisProductParty_Main|MR_AnalysisProductParty_Main", Grouped("Analysis Product Party Wise", "product.pname|party.pname", "Product|Party", SaleLines, "sale.invdate", "SUM(saledetail.quantity)|SUM(saledetail.freequantity)|SUM(" & SaleAmt & ")", "Qty|Free|Amount"))
            Add("PartyProductByInvoice_mAIN", Grouped("Party Product By Invoice", "party.pname|product.pname", "Party|Product", SaleLines, "sale.invdate", "COUNT(sale.invno)|SUM(saledetail.quantity)|SUM(" & SaleAmt & ")", "Bills|Qty|Amount"))
            Add("SK_CompPartyProductReport_Main|Sk_CompPartyProdReport_160510_Main", Grouped("Company Party Product Report", "comp.pname|party.pname|product.pname", "Company|Party|Product", SaleLines, "sale.invdate", "SUM(saledetail.quantity)|SUM(" & SaleAmt & ")", "Qty|Amount"))
            Add("SK_CompanyPartySaleReport_main", Grouped("Company Party Sale Report", "comp.pname|party.pname", "Company|Party", SaleLines, "sale.invdate", "SUM(saledetail.quantity)|SUM(" & SaleAmt & ")", "Qty|Amount"))
            Add("SK_PartyCompReport_Main", Grouped("Party Company Sale Report", "party.pname|comp.pname", "Party|Company", SaleLines, "sale.invdate", "SUM(saledetail.quantity)|SUM(" & SaleAmt & ")", "Qty|Amount"))
            Add("SK_DailyCompanyReport_Main", Grouped("Daily Company Sale Report", "sale.invdate|comp.pname", "Date|Company", SaleLines, "sale.invdate", "SUM(saledetail.quantity)|SUM(" & SaleAmt & ")", "Qty|Amount"))
            Add("SK_MonthlyCompanyReport_MAIN", Grouped("Monthly Company Sale Report", "comp.pname|Year(sale.invdate)|Month(sale.invdate)", "Company|Year|Month", SaleLines, "sale.invdate", "SUM(saledetail.quantity)|SUM(" & SaleAmt & ")", "Qty|Amount"))
            Add("MR_CompWiseBillWiseSale_Main", Grouped("Company Wise Bill Wise Sale", "comp.pname|sale.invno|sale.invdate|party.pname", "Company|Inv No|Date|Party", SaleLines, "sale.invdate", "SUM(" & SaleAmt & ")", "Amount"))
            Add("MRV_CompGroupBillProd_Main|MRV_CompGroupBillProd_Main_Fast", Grouped("Company Group Bill Product Sale", "comp.pname|product.groupname|sale.invno|product.pname", "Company|Group|Inv No|Product", SaleLines, "sale.invdate", "SUM(saledetail.quantity)|SUM(" & SaleAmt & ")", "Qty|Amount"))
            Add("MR_Companycashcredit", Grouped("Company Wise Cash / Credit Sale", "comp.pname", "Company", SaleLines, "sale.invdate", "SUM(IIf(" & SaleBal & " <= 0, " & SaleAmt & ", 0))|SUM(IIf(" & SaleBal & " > 0, " & SaleAmt & ", 0))", "Cash Sale|Credit Sale"))
            ' Collection apportioned to each company's lines by the share of the bill that is paid.
            Add("MR_CollectionCompanyWise_MAIN|Sk_CollectionCompanyWise_MAIN", Grouped("Collection Company Wise", "comp.pname", "Company", SaleLines, "sale.invdate", "SUM(" & SaleAmt & ")|SUM(IIf(sale.gross = 0, 0, " & SaleAmt & " * IIf(sale.paid Is Null, 0, sale.paid) / sale.gross))", "Sale|Collection"))
            Add("StatewiseCollection", Grouped("State Wise Collection", "statemaster.statename", "State", "((moneydetail LEFT JOIN party ON moneydetail.pcode = party.pcode) LEFT JOIN statemaster ON party.statecode = statemaster.statecode)", "moneydetail.mdate", "SUM(moneydetail.cramount)", "Collection", "moneydetail.acctype = 'Cr'"))

            ' Profit: sale value against purchase rate
            Add("ProfitBillWise_Main", Grouped("Profit Bill Wise", "sale.invno|sale.invdate|party.pname", "Inv No|Date|Party", SaleLines, "sale.invdate", ProfitValues(), ProfitHeads))
            Add("ProfitDateWise_Main", Grouped("Profit Date Wise", "sale.invdate", "Date", SaleLines, "sale.invdate", ProfitValues(), ProfitHeads))
            Add("ProfitGroupWise_Main", Grouped("Profit Group Wise", "product.groupname", "Group", SaleLines, "sale.invdate", ProfitValues(), ProfitHeads))
            Add("ProfitPartyBillWise_Main", Grouped("Profit Party Bill Wise", "party.pname|sale.invno|sale.invdate", "Party|Inv No|Date", SaleLines, "sale.invdate", ProfitValues(), ProfitHeads))
            Add("ProfitPartyDateWiseSingle_Main", Grouped("Profit Party Date Wise", "party.pname|sale.invdate", "Party|Date", SaleLines, "sale.invdate", ProfitValues(), ProfitHeads))
            Add("ProfitPartyWise_Main|RG_IncomeReportParty_Profit_Main", Grouped("Profit Party Wise", "party.pname", "Party", SaleLines, "sale.invdate", ProfitValues(), ProfitHeads))
            Add("ProfitProductDateWise_Main", Grouped("Profit Product Date Wise", "product.pname|sale.invdate", "Product|Date", SaleLines, "sale.invdate", ProfitValues(), ProfitHeads))
            Add("ProfitProductWise_Main", Grouped("Profit Product Wise", "product.pname", "Product", SaleLines, "sale.invdate", ProfitValues(), ProfitHeads))
            Add("ProfitCompanyWise_Main", Grouped("Profit Company Wise", "comp.pname", "Company", SaleLines, "sale.invdate", ProfitValues(), ProfitHeads))

            ' Outstanding and ageing at the period end
            Add("AgeOutAll|AgeOutAll_Fast|AgeOutAllParty_main|AgeOutAllParty_main_Fast|AgeOutParty_MAIN|AgeOutParty_MAIN_Fast|Sk_AgewisePartyOut_040210_Main", Aged("Age Wise Outstanding Party Wise", "party.pname", "Party", SaleBills))
            Add("AgeOutArea_main|AgeOutArea_main_Fast|AgeOutAreaSummary_Main|AgeOutAreaSummary_Main_Fast", Aged("Age Wise Outstanding Area Wise", "area.areaname", "Area", SaleBillsArea))
            Add("AgeOutDistrict_MAIN|AgeOutDistrict_MAIN_Fast|AgeOutAreaSummaryAllHead_main|AgeOutAreaSummaryAllHead_main_Fast", Aged("Age Wise Outstanding Headquarter Wise", "district.districtname", "Headquarter", SaleBillsHq))
            Add("SK_PartyOutStandingReport_Main|SK_PartyOutStandingReport_Main_Fast", Lines("Party Outstanding Report", "party.pname|sale.invno|sale.invdate|sale.gross|sale.paid|" & SaleBal, "Party|Inv No|Date|Amount|Paid|Balance", SaleBills, "", SaleBal & " > 0 AND sale.invdate <= ?", "party.pname, sale.invdate, sale.invno", "T", "3,4,5"))
            Add("SK_PartyOutStandingReportHQRArea_Main|SK_PartyOutStandingReportHQRArea_Main_Fast|SK_AllPartyOutStandingReportHQRArea_Main", Grouped("Party Outstanding Headquarter Wise", "district.districtname|party.pname", "Headquarter|Party", SaleBillsHq, "", "COUNT(sale.invno)|SUM(" & SaleBal & ")", "Bills|Outstanding", SaleBal & " > 0 AND sale.invdate <= ?", "T"))
            Add("RG_CompanyOutStandingReportHQRArea_Main", Grouped("Company Outstanding Headquarter Wise", "comp.pname|party.pname", "Company|Party", SaleLines, "", "SUM(IIf(sale.gross = 0, 0, " & SaleAmt & " * " & SaleBal & " / sale.gross))", "Outstanding", SaleBal & " > 0 AND sale.invdate <= ?", "T"))
            Add("SK_PurchaseOutstandingCompWise_MAIN", Grouped("Purchase Outstanding Supplier Wise", "party.pname", "Supplier", PurBills, "", "COUNT(purchase.sno)|SUM(purchase.gross - IIf(purchase.paid Is Null, 0, purchase.paid))", "Bills|Outstanding", "purchase.gross - IIf(purchase.paid Is Null, 0, purchase.paid) > 0 AND purchase.sdate <= ?", "T"))
            ' Reports > … > Purchase Outstanding > Supplier Wise and Age Wise (Form11New calls their fast forms by name).
            Add("SK_PurOutReportCompWise_Main_Fast", Lines("Purchase Outstanding Supplier Wise Bill Wise", "party.pname|purchase.sno|purchase.sdate|purchase.invno|purchase.gross|purchase.paid|" & Global.ELDETRO.ReportLibraryBuilders.PurBal, "Supplier|Entry No|Date|Bill No|Amount|Paid|Balance", PurBills, "", Global.ELDETRO.ReportLibraryBuilders.PurBal & " > 0 AND purchase.sdate <= ?", "party.pname, purchase.sdate, purchase.sno", "T", "4,5,6"))
            Add("AgeOutComp_MAIN_Fast", PurchaseAged("Age Wise Purchase Outstanding Supplier Wise"))
            Add("SK_OpeningReport_Main", Define("Party Opening Balance", "SELECT party.pname, party.city, party.dropening, party.cropening FROM party WHERE party.dropening <> 0 OR party.cropening <> 0 ORDER BY party.pname", "", "Party|City|Debit Opening|Credit Opening", "3000|1500|1500|1500", "2,3"))

            ' Purchases
            Add("PurchaseReportBillCopy_Main", Lines("Purchase Report Bill Copy", "purchase.sno|purchase.sdate|party.pname|purchase.invno|purchase.invdate|purchase.gross|purchase.paid", "Entry No|Entry Date|Supplier|Bill No|Bill Date|Amount|Paid", PurBills, "purchase.sdate", "", "purchase.sdate, purchase.sno", "", "5,6"))
            Add("PurchaseRemarksReport", Lines("Purchase Remarks Report", "purchase.sno|purchase.sdate|party.pname|purchase.gross|purchase.remarks", "Entry No|Date|Supplier|Amount|Remarks", PurBills, "purchase.sdate", "", "purchase.sdate, purchase.sno"))
            Add("MR_ReverseChargeReport_Main|MR_ReverseChargeReport_Main_Fast", Lines("Reverse Charge (Unregistered Supplier) Purchase", "purchase.sno|purchase.sdate|party.pname|purchase.invno|purchase.gross", "Entry No|Date|Supplier|Bill No|Amount", PurBills, "purchase.sdate", "(party.bstno Is Null OR party.bstno = '')", "purchase.sdate, purchase.sno"))
            Add("PurchaseReportBillCopyByProduct_Main|PurchaseReportBillCopyByProduct_Fast_Main", Lines("Purchase Bill Copy By Product [Supplier Wise]", "party.pname|purchase.sno|purchase.sdate|product.pname|purchasedetail.batchno|purchasedetail.qtybilled|purchasedetail.qtyfree|purchasedetail.purchaserate|" & PurAmt, "Supplier|Entry No|Date|Product|Batch|Qty|Free|Rate|Amount", PurLines, "purchase.sdate", "", "party.pname, purchase.sdate, purchase.sno", "", "5,6,8"))
            Add("PurchaseReportBillCopyByProductDatewise|PurchaseReportBillCopyByProductDatewise_Fast", Lines("Purchase Bill Copy By Product [Date Wise]", "purchase.sdate|purchase.sno|party.pname|product.pname|purchasedetail.qtybilled|purchasedetail.qtyfree|purchasedetail.purchaserate|" & PurAmt, "Date|Entry No|Supplier|Product|Qty|Free|Rate|Amount", PurLines, "purchase.sdate", "", "purchase.sdate, purchase.sno", "", "4,5,7"))
            Add("PurchaseReportBillCopyByProductSingle_Main", Lines("Purchase Bill Copy Product Wise", "product.pname|purchase.sno|purchase.sdate|party.pname|purchasedetail.qtybilled|purchasedetail.qtyfree|purchasedetail.purchaserate|" & PurAmt, "Product|Entry No|Date|Supplier|Qty|Free|Rate|Amount", PurLines, "purchase.sdate", "", "product.pname, purchase.sdate", "", "4,5,7"))
            Add("ProductWisePurchaseReport_Main|ProductWisePurchaseReport_Fast_Main", Grouped("Product Wise Purchase Report", "product.pname", "Product", PurLines, "purchase.sdate", "SUM(purchasedetail.qtybilled)|SUM(purchasedetail.qtyfree)|SUM(" & PurAmt & ")", "Qty|Free|Amount"))
            Add("PurchaseReportCompany", Grouped("Purchase Report Company Wise", "comp.pname|product.pname", "Company|Product", PurLines, "purchase.sdate", "SUM(purchasedetail.qtybilled)|SUM(purchasedetail.qtyfree)|SUM(" & PurAmt & ")", "Qty|Free|Amount"))
            Add("SupplierProductByPurchase_Main|SK_SupplierProductWisePurchase_250909|SK_SupplierWiseProductReport_280809", Grouped("Supplier Product Wise Purchase", "party.pname|product.pname", "Supplier|Product", PurLines, "purchase.sdate", "SUM(purchasedetail.qtybilled)|SUM(purchasedetail.qtyfree)|SUM(" & PurAmt & ")", "Qty|Free|Amount"))
            Add("RG_CommodityWisePurchase_Main", Grouped("Commodity (Tax Rate) Wise Purchase", "purchasedetail.taxper", "Tax %", PurLines, "purchase.sdate", "SUM(" & PurAmt & ")|SUM(purchasedetail.tax)", "Taxable Amount|Tax"))
            Add("Sk_SupplierWisePurNet", Grouped("Supplier Wise Net Purchase", "party.pname", "Supplier", PurBills, "purchase.sdate", "SUM(purchase.gross)", "Amount"))
            Add("Sk_SupplierWisePurNetSummary", Grouped("Supplier Wise Net Purchase Summary", "party.pname", "Supplier", PurBills, "purchase.sdate", "COUNT(purchase.sno)|SUM(purchase.gross)|SUM(purchase.paid)|SUM(purchase.gross - IIf(purchase.paid Is Null, 0, purchase.paid))", "Bills|Amount|Paid|Balance"))
            Add("SK_PurchTransferInReportCompWise_100909_Main|SK_PurchTransferInReportCompWise_100909_Fast_Main", Define("Purchase And Transfer In Company Wise", "SELECT comp.pname, product.pname, " & PurQtyOfProduct & ", (SELECT SUM(transferindetail.qtybilled) FROM transferindetail INNER JOIN transferin ON transferindetail.sno = transferin.sno WHERE transferindetail.pno1 = product.pno1 AND transferin.sdate BETWEEN ? AND ?) FROM product LEFT JOIN party AS comp ON product.company = comp.pcode ORDER BY comp.pname, product.pname", "FTFT", "Company|Product|Purchase Qty|Transfer In Qty", "3000|3000|1400|1400", "2,3"))
            Add("SK_SupplierWiseProductList", Define("Supplier Wise Product List", "SELECT DISTINCT party.pname, product.pname FROM " & PurLines & " ORDER BY party.pname, product.pname", "", "Supplier|Product", "3000|3000"))
            Add("SK_ProductSupplierListAll_280809", Define("Product Supplier List", "SELECT DISTINCT product.pname, party.pname FROM " & PurLines & " ORDER BY product.pname, party.pname", "", "Product|Supplier", "3000|3000"))
            Add("SK_SupplierWiseCompanyList", Define("Supplier Wise Company List", "SELECT DISTINCT party.pname, comp.pname FROM " & PurLines & " ORDER BY party.pname, comp.pname", "", "Supplier|Company", "3000|3000"))
            Add("SK_CompanyWiseSupplierList", Define("Company Wise Supplier List", "SELECT DISTINCT comp.pname, party.pname FROM " & PurLines & " ORDER BY comp.pname, party.pname", "", "Company|Supplier", "3000|3000"))
            Add("SK_PurchSaleReportGrpProduct_Main|SalesStockStatementGroup", Define("Purchase Sale Report Group Product Wise", "SELECT product.groupname, product.pname, " & PurQtyOfProduct & ", " & SaleQtyOfProduct & ", " & StockOfProduct & " FROM product ORDER BY product.groupname, product.pname", "FTFT", "Group|Product|Purchase Qty|Sale Qty|Stock", "2000|3000|1400|1400|1400", "2,3,4"))
            Add("SalesStockStatementAll", Define("Sales And Stock Statement", "SELECT product.pname, " & PurQtyOfProduct & ", " & SaleQtyOfProduct & ", " & StockOfProduct & " FROM product ORDER BY product.pname", "FTFT", "Product|Purchase Qty|Sale Qty|Stock", "3000|1400|1400|1400", "1,2,3"))
            Add("SalesStockStatementCompany|SalesStockCompany_Main", Define("Sales And Stock Statement Company Wise", "SELECT comp.pname, product.pname, " & PurQtyOfProduct & ", " & SaleQtyOfProduct & ", " & StockOfProduct & " FROM product LEFT JOIN party AS comp ON product.company = comp.pcode ORDER BY comp.pname, product.pname", "FTFT", "Company|Product|Purchase Qty|Sale Qty|Stock", "3000|3000|1400|1400|1400", "2,3,4"))
            Add("SalesStockStatementGroupCompanyDateWise", Define("Sales And Stock Statement Group Company Wise", "SELECT product.groupname, comp.pname, product.pname, " & PurQtyOfProduct & ", " & SaleQtyOfProduct & ", " & StockOfProduct & " FROM product LEFT JOIN party AS comp ON product.company = comp.pcode ORDER BY product.groupname, comp.pname, product.pname", "FTFT", "Group|Company|Product|Purchase Qty|Sale Qty|Stock", "2000|3000|3000|1400|1400|1400", "3,4,5"))
            Add("FreeSalesStockStatement", Define("Free Sales And Stock Statement", "SELECT product.pname, (SELECT SUM(purchasedetail.qtyfree) FROM purchasedetail INNER JOIN purchase ON purchasedetail.sno = purchase.sno WHERE purchasedetail.pno1 = product.pno1 AND purchase.sdate BETWEEN ? AND ?), (SELECT SUM(saledetail.freequantity) FROM saledetail INNER JOIN sale ON saledetail.invno = sale.invno WHERE saledetail.pno1 = product.pno1 AND sale.invdate BETWEEN ? AND ?), " & StockOfProduct & " FROM product ORDER BY product.pname", "FTFT", "Product|Free Received|Free Given|Stock", "3000|1400|1400|1400", "1,2,3"))

            ' Returns (credit notes from customers, debit notes to suppliers)
            Add("CreditpartyWiseDateWise_Main_Fast|CreditpartyWiseDateWise|CreditpartyWiseDateWise_Main", Lines("Credit Report Bill Copy Party / Date Wise", "party.pname|credit.creditno|credit.creditdate|credit.gross|credit.paid", "Party|Credit No|Date|Amount|Adjusted", "(credit LEFT JOIN party ON credit.pcode = party.pcode)", "credit.creditdate", "", "party.pname, credit.creditdate, credit.creditno"))
            Add("debitpartyWiseDateWise_Main", Lines("Debit Report Bill Copy Party / Date Wise", "party.pname|debit.creditno|debit.creditdate|debit.gross|debit.paid", "Party|Debit No|Date|Amount|Adjusted", "(debit LEFT JOIN party ON debit.pcode = party.pcode)", "debit.creditdate", "", "party.pname, debit.creditdate, debit.creditno"))
            Add("SK_CreditReport_Main", Grouped("Credit Note Report Party Wise", "party.pname", "Party", "(credit LEFT JOIN party ON credit.pcode = party.pcode)", "credit.creditdate", "COUNT(credit.creditno)|SUM(credit.gross)", "Notes|Amount"))
            Add("CreditReportBreakExp", Lines("Credit Report Breakage / Expiry", "credit.creditno|credit.creditdate|party.pname|product.pname|creditdetail.batchno|creditdetail.expdate|creditdetail.quantity|creditdetail.amount", "Credit No|Date|Party|Product|Batch|Expiry|Qty|Amount", CreditLines, "credit.creditdate", "", "credit.creditdate, credit.creditno", "", "6,7"))
            Add("BreakageReportParty_Main|BreakageReportParty_Fast_Main|ar_BreakageReportParty_Main", Grouped("Breakage Report Party Wise", "party.pname|product.pname", "Party|Product", CreditLines, "credit.creditdate", "SUM(creditdetail.quantity)|SUM(creditdetail.amount)", "Qty|Amount"))

            ' Packs (sale challans) and purchase challans
            Add("PackReportBillAll_Main|K_Disp_ReportSale29Pack_Main|K_Disp_ReportSale29Pack", Grouped("Bill Wise Sale Challan / Pending Report", "pack.invno|pack.invdate|party.pname|pack.con_inv", "Challan No|Date|Party|Converted To Inv", PackLines, "pack.invdate", "SUM(packdetail.quantity)|SUM(" & PackAmt & ")", "Qty|Amount"))
            Add("ProductWisePackReport_MAIN|K_Disp_ReportProductPACK_Main|ProductWiseSalePackReport_Main|ProductWiseSalePackReport_Main_Fast", Grouped("Product Wise Sale Challan Report", "product.pname", "Product", PackLines, "pack.invdate", "SUM(packdetail.quantity)|SUM(packdetail.freequantity)|SUM(" & PackAmt & ")", "Qty|Free|Amount"))
            Add("ProductWisePackReportHeadQtr_MAIN", Grouped("Product Wise Sale Challan Headquarter Wise", "district.districtname|product.pname", "Headquarter|Product", PackLines, "pack.invdate", "SUM(packdetail.quantity)|SUM(" & PackAmt & ")", "Qty|Amount"))
            Add("ChallanAnalysisByChallanHead_MAIN|ChallanAnalysisByChallanHead_MAIN_Fast", Grouped("Challan Analysis Party Wise", "party.pname", "Party", PackLines, "pack.invdate", "COUNT(pack.invno)|SUM(packdetail.quantity)|SUM(" & PackAmt & ")", "Lines|Qty|Amount"))
            Add("MR_PackWithoutOrderQuotation_Main", Grouped("Sale Challan Without Order / Quotation", "pack.invno|pack.invdate|party.pname", "Challan No|Date|Party", PackLines, "pack.invdate", "SUM(" & PackAmt & ")", "Amount", "pack.invno NOT IN (SELECT quotation.convertedinvno FROM quotation WHERE quotation.convertedinvno Is Not Null)"))
            Add("K_Disp_ReportPur29Challan_Main", Grouped("Bill Wise Purchase Challan Report", "challan.sno|challan.sdate|party.pname", "Challan No|Date|Supplier", ChallanLines, "challan.sdate", "SUM(challandetail.qtybilled)|SUM(challandetail.qtybilled * challandetail.purchaserate)", "Qty|Amount"))
            Add("K_Disp_ReportProductChallan_Main", Grouped("Product Wise Purchase Challan Report", "product.pname", "Product", ChallanLines, "challan.sdate", "SUM(challandetail.qtybilled)|SUM(challandetail.qtyfree)|SUM(challandetail.qtybilled * challandetail.purchaserate)", "Qty|Free|Amount"))
            Add("RG_PendingChallanPartyWise_Main_Fast|RG_PendingChallanPartyWise|RG_PendingChallanPartyWise_Main", Lines("Pending Challan Bill Copy Product", "party.pname|challan.sno|challan.sdate|product.pname|challandetail.batchno|challandetail.qtybilled|challandetail.purchaserate", "Party|Challan No|Date|Product|Batch|Qty|Rate", ChallanLines, "challan.sdate", "(challan.invno Is Null OR challan.invno = '')", "party.pname, challan.sdate, challan.sno", "", "5"))

            ' Orders from parties, quotations, orders to companies
            Add("MR_ShowOrderReport_Main|MR_ShowOrderReport_Main_Fast|SK_ShowOrderReport_Main|MR_SaleOrderRegister_Main|RG_OrderInBillCopyProductWise|MR_SaleOrderChalan|RG_OrderInBillCopyProductWise_Fast|MR_SaleOrderChalan_Fast", Lines("Order Register", "orderin.sno|orderin.[date]|party.pname|product.pname|orderindetail.quantity|orderindetail.free|orderindetail.releaseqty|" & OrderPending, "Order No|Date|Party|Product|Qty|Free|Supplied|Pending", OrderLines, "orderin.[date]", "", "orderin.[date], orderin.sno", "", "4,5,6,7"))
            Add("PartyPendingOrderSummary_Main|PartyPendingOrderSummary_Main_Fast|MR_AllPartyPendingOrder_Main", Grouped("Party Pending Order Summary", "party.pname", "Party", OrderLines, "orderin.[date]", "SUM(" & OrderPending & ")", "Pending Qty", OrderPending & " > 0"))
            Add("ProductPendingOrderSummary_Main|ProductPendingOrderSummary_Main_Fast", Grouped("Product Pending Order Summary", "product.pname", "Product", OrderLines, "orderin.[date]", "SUM(" & OrderPending & ")", "Pending Qty", OrderPending & " > 0"))
            Add("PartyProductByOrderIn_Main|PartyProductByOrderIn_Main_Fast", Grouped("Party Product By Order", "party.pname|product.pname", "Party|Product", OrderLines, "orderin.[date]", "SUM(orderindetail.quantity)|SUM(orderindetail.free)", "Qty|Free"))
            Add("NK_OrderinProductwise220713_Main", Grouped("Order Product Wise", "product.pname", "Product", OrderLines, "orderin.[date]", "SUM(orderindetail.quantity)|SUM(orderindetail.free)", "Qty|Free"))
            Add("MR_OrdDiffSupply_Main|MR_OrdDiffSupply_Main_Fast", Grouped("Order Against Supply", "product.pname", "Product", OrderLines, "orderin.[date]", "SUM(orderindetail.quantity)|SUM(orderindetail.releaseqty)|SUM(" & OrderPending & ")", "Ordered|Supplied|Difference"))
            Add("K_Disp_ReportQUOTATIONB_main|MR_QuotationRegister_Main", Grouped("Quotation Bill Wise", "quotation.invno|quotation.invdate|party.pname", "Quotation No|Date|Party", QuotLines, "quotation.invdate", "SUM(quotationdetail.quantity)|SUM(quotationdetail.quantity * quotationdetail.rate)", "Qty|Amount"))
            Add("K_Disp_ReportQUOTATIONP_main", Grouped("Quotation Product Wise", "product.pname", "Product", QuotLines, "quotation.invdate", "SUM(quotationdetail.quantity)|SUM(quotationdetail.quantity * quotationdetail.rate)", "Qty|Amount"))
            Add("MR_QuotationWithoutOrder_Main", Grouped("Quotation Without Order", "quotation.invno|quotation.invdate|party.pname", "Quotation No|Date|Party", QuotLines, "quotation.invdate", "SUM(quotationdetail.quantity * quotationdetail.rate)", "Amount", "(quotation.orderno Is Null OR quotation.orderno = '' OR quotation.orderno = '0')"))
            Add("MR_QuotationSalePack_Main", Grouped("Quotation Converted To Sale / Challan", "quotation.invno|quotation.invdate|party.pname|quotation.convertedinvno", "Quotation No|Date|Party|Converted To", QuotLines, "quotation.invdate", "SUM(quotationdetail.quantity * quotationdetail.rate)", "Amount", "quotation.convertedinvno Is Not Null"))
            Add("MR_PurchaseOrder|MR_PurchaseOrder_Fast|MR_PurchaseOrderChalan", Lines("Purchase Order Register", "companyorder.sno|companyorder.[date]|party.pname|product.pname|companyorderdetail.quantity|companyorderdetail.free|companyorderdetail.releaseqty", "Order No|Date|Supplier|Product|Qty|Free|Received", CoOrderLines, "companyorder.[date]", "", "companyorder.[date], companyorder.sno", "", "4,5,6"))
            Add("Sk_PurOrderReport_130609", Grouped("Purchase Order Supplier Product Wise", "party.pname|product.pname", "Supplier|Product", CoOrderLines, "companyorder.[date]", "SUM(companyorderdetail.quantity)|SUM(companyorderdetail.quantity * companyorderdetail.rate)", "Qty|Amount"))
            Add("MR_PorderDiffPurchase_Main|MR_PorderDiffPurchase_Main_Fast", Grouped("Purchase Order Against Purchase", "product.pname", "Product", CoOrderLines, "companyorder.[date]", "SUM(companyorderdetail.quantity)|SUM(companyorderdetail.releaseqty)|SUM(companyorderdetail.quantity - IIf(companyorderdetail.releaseqty Is Null, 0, companyorderdetail.releaseqty))", "Ordered|Received|Difference"))
            Add("MR_PartyTargetAchievement_MAIN_Fast", Define("Target Achievement Group Wise", "SELECT targetdetail.groupname, SUM(targetdetail.amount), (SELECT SUM(saledetail.quantity * saledetail.rate) FROM (saledetail INNER JOIN sale ON saledetail.invno = sale.invno) INNER JOIN product ON saledetail.pno1 = product.pno1 WHERE product.groupname = targetdetail.groupname AND sale.invdate BETWEEN ? AND ?) FROM targetdetail GROUP BY targetdetail.groupname ORDER BY targetdetail.groupname", "FT", "Group|Target|Achieved", "3000|1400|1400", "1,2"))

            ' Stock as it stands
            Add("StockStatusBatAll|StockStatusEvaluation|SK_StockReportDetail_Main", Define("Stock Status Batch Wise", "SELECT product.pname, stock.batchno, stock.expdate, stock.quantity, stock.mrp, stock.purchaserate, " & StockValue & " FROM " & StockLines & " ORDER BY product.pname, stock.batchno", "", "Product|Batch|Expiry|Stock|MRP|Purchase Rate|Value", "3000|1200|1100|1200|1200|1200|1400", "3,6"))
            Add("StockStatusEvaluationWithOutBatch_Main|MR_StockReport_MAIN|SK_StockReport_100909_MAIN|SK_ProductStockReport_Main", Define("Stock Status Product Wise", "SELECT product.pname, SUM(stock.quantity), SUM(" & StockValue & ") FROM " & StockLines & " GROUP BY product.pname ORDER BY product.pname", "", "Product|Stock|Value", "3000|1200|1400", "1,2"))
            Add("StockStatusEvaluationCompany_Main|StockStatusEvaluationWithOutBatchCompany_Main|StockStatusCompanyAll_MAIN", Define("Stock Status Company Wise", "SELECT comp.pname, product.pname, SUM(stock.quantity), SUM(" & StockValue & ") FROM " & StockLines & " GROUP BY comp.pname, product.pname ORDER BY comp.pname, product.pname", "", "Company|Product|Stock|Value", "3000|3000|1200|1400", "2,3"))
            Add("StockStatusGroupAll_Main", Define("Stock Status Group Wise", "SELECT product.groupname, product.pname, SUM(stock.quantity), SUM(" & StockValue & ") FROM " & StockLines & " GROUP BY product.groupname, product.pname ORDER BY product.groupname, product.pname", "", "Group|Product|Stock|Value", "2000|3000|1200|1400", "2,3"))
            Add("Sk_RackStockProductList_MAIN", Define("Rack Wise Stock", "SELECT product.rack, product.pname, SUM(stock.quantity) FROM " & StockLines & " GROUP BY product.rack, product.pname ORDER BY product.rack, product.pname", "", "Rack|Product|Stock", "1200|3000|1200", "2"))
            Add("Sk_StockReportForLooseQty_100210", Define("Stock Loose Quantity", "SELECT product.pname, stock.batchno, stock.quantity, stock.fquantity FROM " & StockLines & " WHERE stock.fquantity <> 0 ORDER BY product.pname", "", "Product|Batch|Stock|Loose Qty", "3000|1200|1200|1200", "2,3"))
            Add("ShortListProdAll_Main_Fast|ShortListProdAll_Main|ar_ShortListProdAllUptoDate", Define("Short List (Below Minimum)", "SELECT product.pname, product.minimum, " & StockOfProduct & " FROM product WHERE IIf(" & StockOfProduct & " Is Null, 0, " & StockOfProduct & ") <= product.minimum AND product.minimum > 0 ORDER BY product.pname", "", "Product|Minimum|Stock", "3000|1200|1200"))
            Add("ShortListProdAllMinMax_Main_Fast|ShortListProdAllMinMax_Main|ByMinMaxWithStockValue", Define("By Min Max With Stock Value", "SELECT product.pname, product.minimum, product.maximum, " & StockOfProduct & ", product.maximum - IIf(" & StockOfProduct & " Is Null, 0, " & StockOfProduct & "), (SELECT SUM(" & StockValue & ") FROM stock WHERE stock.pno1 = product.pno1) FROM product WHERE IIf(" & StockOfProduct & " Is Null, 0, " & StockOfProduct & ") < product.minimum ORDER BY product.pname", "", "Product|Minimum|Maximum|Stock|To Order|Stock Value", "3000|1100|1100|1100|1100|1400", "5"))
            Add("SK_StockDumpReport_MAIN", Define("Stock Dump (Expired) Report", "SELECT product.pname, stock.batchno, stock.expdate, stock.quantity, " & StockValue & " FROM " & StockLines & " WHERE stock.expdate <= ? AND stock.quantity <> 0 ORDER BY stock.expdate, product.pname", "T", "Product|Batch|Expiry|Stock|Value", "3000|1200|1100|1200|1400", "3,4"))
            Add("SK_StockDumpReportDatewise_MAIN|SK_StockDumpReportDatewise_Fast_MAIN", Define("Stock Dump (Not Sold In Period) Report", "SELECT product.pname, SUM(stock.quantity), SUM(" & StockValue & ") FROM " & StockLines & " WHERE stock.quantity <> 0 AND stock.pno1 NOT IN (SELECT saledetail.pno1 FROM saledetail INNER JOIN sale ON saledetail.invno = sale.invno WHERE sale.invdate BETWEEN ? AND ?) GROUP BY product.pname ORDER BY product.pname", "FT", "Product|Stock|Value", "3000|1200|1400", "1,2"))
            Add("SK_ProductBatchAnalysisReport", Grouped("Product Batch Analysis", "product.pname|saledetail.batchno", "Product|Batch", SaleLines, "sale.invdate", "SUM(saledetail.quantity)|SUM(" & SaleAmt & ")", "Sale Qty|Amount"))
            Add("StockLedgerProductBatchWise_Main|MRV_StockLedgerProduct_MAIN|StockLedgerProduct_MAIN", Define("Stock Ledger Product Wise", "SELECT product.pname, sale.invdate, 'Sale', sale.invno, saledetail.batchno, 0, saledetail.quantity + IIf(saledetail.freequantity Is Null, 0, saledetail.freequantity) FROM (saledetail INNER JOIN sale ON saledetail.invno = sale.invno) INNER JOIN product ON saledetail.pno1 = product.pno1 WHERE sale.invdate BETWEEN ? AND ? UNION ALL SELECT product.pname, purchase.sdate, 'Purchase', purchase.sno, purchasedetail.batchno, purchasedetail.qtybilled + IIf(purchasedetail.qtyfree Is Null, 0, purchasedetail.qtyfree), 0 FROM (purchasedetail INNER JOIN purchase ON purchasedetail.sno = purchase.sno) INNER JOIN product ON purchasedetail.pno1 = product.pno1 WHERE purchase.sdate BETWEEN ? AND ? ORDER BY 1, 2", "FTFT", "Product|Date|Type|No|Batch|In|Out", "3000|1100|1000|1100|1200|1100|1100", "5,6"))
            Add("PriceListAll_Main", Define("Price List", "SELECT product.pname, product.pack1, product.pack2, product.mrp, product.salerate, product.purchaserate FROM product ORDER BY product.pname", "", "Product|Pack|Pack Qty|MRP|Sale Rate|Purchase Rate", "3000|900|900|1200|1200|1200"))
            Add("PriceListBatchAll_Main", Define("Price List Batch Wise", "SELECT product.pname, stock.batchno, stock.mrp, stock.salerate, stock.purchaserate FROM " & StockLines & " ORDER BY product.pname, stock.batchno", "", "Product|Batch|MRP|Sale Rate|Purchase Rate", "3000|1200|1200|1200|1200"))

            ' Masters and lists
            Add("AccountGroupListing", Define("Account Group Listing", "SELECT groupaccount.groupaccno, groupaccount.groupname FROM groupaccount ORDER BY groupaccount.groupname", "", "Group No|Group Name", "1000|3000"))
            Add("SK_GroupInformationReport_Main", Define("Group Information", "SELECT groupaccount.groupname, COUNT(party.pcode) FROM groupaccount LEFT JOIN party ON party.accounttype = groupaccount.groupaccno GROUP BY groupaccount.groupname ORDER BY groupaccount.groupname", "", "Group Name|Accounts", "3000|1200", "1"))
            Add("AreaList", Define("Area List", "SELECT area.areano, area.areaname FROM area ORDER BY area.areaname", "", "Area No|Area", "1000|3000"))
            Add("HeadList", Define("Headquarter List", "SELECT district.districtno, district.districtname, area.areaname FROM district LEFT JOIN area ON district.areano = area.areano ORDER BY district.districtname", "", "HQ No|Headquarter|Area", "1000|3000|3000"))
            Add("DiscountList", Define("Discount List", "SELECT party.pname, product.pname, comp.pname, discount.groupname, discount.cash, discount.credit FROM ((discount LEFT JOIN party ON discount.partycode = party.pcode) LEFT JOIN product ON discount.prodcode = product.pno1) LEFT JOIN party AS comp ON discount.companycode = comp.pcode ORDER BY party.pname", "", "Party|Product|Company|Group|Cash %|Credit %", "3000|3000|3000|2000|1000|1000"))
            Add("SchemeList", Define("Scheme List", "SELECT * FROM scheme", "", "", ""))
            Add("SK_CompanyProductListWithCOmposition_Main|Sk_RackProductList", Define("Company Product List", "SELECT comp.pname, product.pname, product.groupname, product.rack, product.pack1, product.pack2 FROM product LEFT JOIN party AS comp ON product.company = comp.pcode ORDER BY comp.pname, product.pname", "", "Company|Product|Group|Rack|Pack|Pack Qty", "3000|3000|2000|1000|900|900"))
            Add("UserlogrecordRectype_Main", Define("User Log Record Type Wise", "SELECT userlog.rtype, userlog.udate, userlog.utime, userlog.username, userlog.recno, userlog.action, userlog.details FROM userlog WHERE userlog.udate BETWEEN ? AND ? ORDER BY userlog.rtype, userlog.udate, userlog.utime", "FT", "Record Type|Date|Time|User|Record No|Action|Details", "1500|1100|1000|1500|1100|1200|4000"))

            ' Retailer: regular customers, doctors, prescriptions, parties without business
            Add("ListofRegularCustomer_Main|SK_RegularCustomerDetailAll", Define("List Of Regular Customers", "SELECT regularcust.sno, regularcust.sdate, party.pname, party.phone1, doctor.pname, regularcust.remarks FROM " & RegCust & " ORDER BY party.pname", "", "No|Date|Customer|Phone|Doctor|Remarks", "800|1100|3000|1500|3000|2500"))
            Add("MonthlyRegCustMissing_Main", Define("Regular Customers Missing In Period", "SELECT party.pname, party.phone1, doctor.pname FROM " & RegCust & " WHERE regularcust.pcode NOT IN (SELECT sale.pcode FROM sale WHERE sale.invdate BETWEEN ? AND ?) ORDER BY party.pname", "FT", "Customer|Phone|Doctor", "3000|1500|3000"))
            Add("MonthlySummRegCustConjuction_Main", Define("Regular Customers Sale Summary", "SELECT party.pname, COUNT(sale.invno), SUM(sale.gross) FROM (regularcust INNER JOIN party ON regularcust.pcode = party.pcode) INNER JOIN sale ON sale.pcode = regularcust.pcode WHERE sale.invdate BETWEEN ? AND ? GROUP BY party.pname ORDER BY party.pname", "FT", "Customer|Bills|Amount", "3000|1000|1400", "1,2"))
            Add("SK_DoctorWiseRegCustDetail", Define("Doctor Wise Regular Customers", "SELECT doctor.pname, party.pname, party.phone1, regularcust.sdate FROM " & RegCust & " ORDER BY doctor.pname, party.pname", "", "Doctor|Customer|Phone|Since", "3000|3000|1500|1100"))
            Add("SK_DoctorWiseRegCustProdDetail", Define("Doctor Wise Regular Customer Products", "SELECT doctor.pname, party.pname, product.pname, regularcustdetail.quantity, regularcustdetail.fordays FROM ((" & RegCust & " INNER JOIN regularcustdetail ON regularcust.sno = regularcustdetail.sno) INNER JOIN product ON regularcustdetail.pno1 = product.pno1) ORDER BY doctor.pname, party.pname, product.pname", "", "Doctor|Customer|Product|Qty|For Days", "3000|3000|3000|1000|1000"))
            Add("SK_DoctorWiseRegCustGROUPCOMPNAY", Define("Doctor Wise Regular Customer Group / Company", "SELECT doctor.pname, product.groupname, comp.pname, SUM(regularcustdetail.quantity) FROM (((" & RegCust & " INNER JOIN regularcustdetail ON regularcust.sno = regularcustdetail.sno) INNER JOIN product ON regularcustdetail.pno1 = product.pno1) LEFT JOIN party AS comp ON product.company = comp.pcode) GROUP BY doctor.pname, product.groupname, comp.pname ORDER BY doctor.pname, product.groupname, comp.pname", "", "Doctor|Group|Company|Qty", "3000|2000|3000|1000", "3"))
            Add("SK_DoctorSaleTransferReport", Define("Doctor Wise Sale", "SELECT doctor.pname, party.pname, COUNT(sale.invno), SUM(sale.gross) FROM (" & RegCust & " INNER JOIN sale ON sale.pcode = regularcust.pcode) WHERE sale.invdate BETWEEN ? AND ? GROUP BY doctor.pname, party.pname ORDER BY doctor.pname, party.pname", "FT", "Doctor|Customer|Bills|Amount", "3000|3000|1000|1400", "2,3"))
            Add("ar_ProductPrescriptionRegister_Main|RG_PrescriptionRegisterDetail_Main", Define("Prescription Register", "SELECT doctorprescription.sno, doctorprescription.sdate, doctorprescription.patientname, doctorprescription.doctorname, doctorprescription.problem, doctorprescription.diagnosis, doctorprescription.prescription, doctorprescription.nextvisitdate FROM doctorprescription WHERE doctorprescription.sdate BETWEEN ? AND ? ORDER BY doctorprescription.sdate, doctorprescription.sno", "FT", "No|Date|Patient|Doctor|Problem|Diagnosis|Prescription|Next Visit", "800|1100|2500|2500|2500|2500|3000|1100"))
            Add("ar_ContPERParty_MAIN", Define("Contribution % Party Wise", "SELECT party.pname, SUM(sale.gross), SUM(sale.gross) * 100 / (SELECT SUM(s2.gross) FROM sale AS s2 WHERE s2.invdate BETWEEN ? AND ?) FROM sale LEFT JOIN party ON sale.pcode = party.pcode WHERE sale.invdate BETWEEN ? AND ? GROUP BY party.pname ORDER BY SUM(sale.gross) DESC", "FTFT", "Party|Amount|Contribution %", "3000|1400|1200", "1,2"))
            Add("NK_NON_TRANSACTEDPARTY_Main", Define("Customers Without Sale In Period", "SELECT party.pname, party.city, party.phone1 FROM party WHERE party.accounttype = 1 AND party.pcode NOT IN (SELECT sale.pcode FROM sale WHERE sale.invdate BETWEEN ? AND ?) ORDER BY party.pname", "FT", "Party|City|Phone", "3000|1500|1500"))
            Add("Sk_NonMovingPartySupp_100210", Define("Suppliers Without Purchase In Period", "SELECT party.pname, party.city, party.phone1 FROM party WHERE party.accounttype = 2 AND party.pcode NOT IN (SELECT purchase.pcode FROM purchase WHERE purchase.sdate BETWEEN ? AND ?) ORDER BY party.pname", "FT", "Supplier|City|Phone", "3000|1500|1500"))

            ' Doctors on sale bills (commission at the product's commission %), references, composition, tax, HSN
            Dim docBills As String = "(" & SaleBills & " LEFT JOIN doctor ON sale.doctorno = doctor.sno)"
            Dim docLines As String = "(" & SaleLines & " LEFT JOIN doctor ON sale.doctorno = doctor.sno)"
            Dim commission As String = SaleAmt & " * IIf(product.commission Is Null, 0, product.commission) / 100"
            Add("SK_DoctorSalePartyBillWise_MAIN", Lines("Doctor Wise Sale Party Bill Wise", "doctor.pname|party.pname|sale.invno|sale.invdate|sale.gross", "Doctor|Party|Inv No|Date|Amount", docBills, "sale.invdate", "sale.doctorno <> 0", "doctor.pname, party.pname, sale.invdate, sale.invno"))
            Add("SK_DoctorSaleProductWise_MAIN", Grouped("Doctor Wise Sale Product Wise", "doctor.pname|product.pname", "Doctor|Product", docLines, "sale.invdate", "SUM(saledetail.quantity)|SUM(" & SaleAmt & ")", "Qty|Amount", "sale.doctorno <> 0"))
            Add("SK_DoctorSalesCommissionParty", Grouped("Doctor Sales Commission Party Wise", "doctor.pname|party.pname", "Doctor|Party", docLines, "sale.invdate", "SUM(" & SaleAmt & ")|SUM(" & commission & ")", "Sale Amount|Commission", "sale.doctorno <> 0"))
            Add("SK_DoctorSalesCommissionGrpComp", Grouped("Doctor Sales Commission Group / Company Wise", "doctor.pname|product.groupname|comp.pname", "Doctor|Group|Company", docLines, "sale.invdate", "SUM(" & SaleAmt & ")|SUM(" & commission & ")", "Sale Amount|Commission", "sale.doctorno <> 0"))
            Add("ar_RefByReportCompanyWise", Grouped("Reference Wise Sale Company Wise", "sale.refbyname|comp.pname", "Referred By|Company", SaleLines, "sale.invdate", "SUM(saledetail.quantity)|SUM(" & SaleAmt & ")", "Qty|Amount", "sale.refbyname <> ''"))
            Add("ar_ShortListProdCompany_Main", Define("Short List Company Wise", "SELECT comp.pname, product.pname, product.minimum, " & StockOfProduct & " FROM product LEFT JOIN party AS comp ON product.company = comp.pcode WHERE IIf(" & StockOfProduct & " Is Null, 0, " & StockOfProduct & ") <= product.minimum AND product.minimum > 0 ORDER BY comp.pname, product.pname", "", "Company|Product|Minimum|Stock", "3000|3000|1200|1200"))
            Add("Sk_ProdCompositionDetail_100210", Define("Product Composition Detail", "SELECT product.pname, comp.compname FROM (product INNER JOIN prodcompdetail ON product.pno1 = prodcompdetail.pno) LEFT JOIN comp ON prodcompdetail.compno = comp.compno ORDER BY product.pname, comp.compname", "", "Product|Composition", "3000|3000"))
            Add("MR_TaxStructureList_Main", Define("Tax Structure List", "SELECT taxplanstructure.StructureName, taxplanstructure.AccountNo, party.pname, taxplanstructure.GSTTYPE FROM taxplanstructure LEFT JOIN party ON taxplanstructure.AccountNo = party.pcode ORDER BY taxplanstructure.StructureName, taxplanstructure.GSTTYPE", "", "Structure|Account No|Account|GST Type", "2500|1000|3000|1000"))
            Add("MR_HSNProdList_Main", Define("HSN Wise Tax List With Tax Plan", "SELECT product.prodpack, product.pname, product.saletax, product.Purchasetax FROM product ORDER BY product.prodpack, product.pname", "", "HSN|Product|Sale Tax Plan|Purchase Tax Plan", "1500|3000|2000|2000"))
            ' GST advance receipts (money) and payments (voucher) saved with the advance box ticked (P_ModMoney, P_ModVoucher);
            ' the callers' arptname picks 1 adjusted, 2 unadjusted, 3 all. A receipt is adjusted when a sale bill took it
            ' (adjustvalue type 11 or 32 to it) or a journal refunded it (mjournal.refundref), as the multi voucher's receipt
            ' picker reads; a payment when a purchase bill took it (adjustvalue type 4 from it).
            Dim advReceipts As String = "SELECT [money].mno, [money].mdate, party.pname, [money].PlaceOfSupply, [money].AdvanceTaxOnAmount, [money].AdvanceTaxAmount, [money].AdvanceAmount FROM [money] LEFT JOIN party ON [money].pcode = party.pcode WHERE [money].isAdvancePayment = 1 AND [money].mdate BETWEEN ? AND ?"
            Dim receiptTaken As String = "(SELECT * FROM (SELECT adjustvalue.tono FROM adjustvalue WHERE adjustvalue.type = 11 OR adjustvalue.type = 32 UNION SELECT mjournal.refundref FROM mjournal WHERE mjournal.refundref Is Not Null))"
            Dim advPayments As String = "SELECT voucher.mno, voucher.mdate, party.pname, voucher.PlaceOfSupply, voucher.AdvanceTaxOnAmount, voucher.AdvanceTaxAmount, voucher.AdvanceAmount FROM (voucher LEFT JOIN (SELECT voucherdetail.mno, voucherdetail.pcode FROM voucherdetail WHERE voucherdetail.acctype = 'Dr') AS vd ON voucher.mno = vd.mno) LEFT JOIN party ON vd.pcode = party.pcode WHERE voucher.isAdvancePayment = 1 AND voucher.mdate BETWEEN ? AND ?"
            Dim paymentTaken As String = "(SELECT adjustvalue.fromno FROM adjustvalue WHERE adjustvalue.type = 4)"
            Dim advHeads As String = "No|Date|Party|Place Of Supply|Taxable Amount|Tax|Advance Amount"
            Dim advWidths As String = "1000|1100|3000|1500|1400|1200|1400"
            Add("MR_Advancepayment_Main#1", Define("Advance Receipt Report (Adjusted)", advReceipts & " AND [money].mno IN " & receiptTaken & " ORDER BY [money].mdate, [money].mno", "FT", advHeads, advWidths, "4,5,6"))
            Add("MR_Advancepayment_Main#2", Define("Advance Receipt Report (Unadjusted)", advReceipts & " AND [money].mno NOT IN " & receiptTaken & " ORDER BY [money].mdate, [money].mno", "FT", advHeads, advWidths, "4,5,6"))
            Add("MR_Advancepayment_Main#3", Define("Advance Receipt Report", advReceipts & " ORDER BY [money].mdate, [money].mno", "FT", advHeads, advWidths, "4,5,6"))
            Add("MR_Advpayment_Main#1", Define("Advance Payment Report (Adjusted)", advPayments & " AND voucher.mno IN " & paymentTaken & " ORDER BY voucher.mdate, voucher.mno", "FT", advHeads, advWidths, "4,5,6"))
            Add("MR_Advpayment_Main#2", Define("Advance Payment Report (Unadjusted)", advPayments & " AND voucher.mno NOT IN " & paymentTaken & " ORDER BY voucher.mdate, voucher.mno", "FT", advHeads, advWidths, "4,5,6"))
            Add("MR_Advpayment_Main#3", Define("Advance Payment Report", advPayments & " ORDER BY voucher.mdate, voucher.mno", "FT", advHeads, advWidths, "4,5,6"))
            Add("RG_PurchaseHSNSummary_Main", Grouped("Purchase HSN Summary", "product.prodpack|purchasedetail.taxper", "HSN|Tax %", PurLines, "purchase.sdate", "SUM(purchasedetail.qtybilled)|SUM(" & PurAmt & ")|SUM(purchasedetail.tax)", "Qty|Taxable Amount|Tax"))
            Add("RG_HSNPurcahseCopyDateWise_Main", Lines("HSN Purchase Copy Date Wise", "purchase.sdate|purchase.sno|party.pname|product.prodpack|product.pname|purchasedetail.qtybilled|purchasedetail.taxper|" & PurAmt & "|purchasedetail.tax", "Date|Entry No|Supplier|HSN|Product|Qty|Tax %|Amount|Tax", PurLines, "purchase.sdate", "", "purchase.sdate, purchase.sno", "", "5,7,8"))
            ' Inter / intra-state sales (out) and purchases (in): a bill is inter-state when the state code saved on it
            ' (the party's, sale.statecode / purchase.STATECODE, written by the sale and purchase saves) differs from the
            ' company's; blank counts as the company's own state, as the sale entry decides it (Form3 Intra-/Inter-State
            ' Supply, FindRetailTaxTax). Taxable value and tax as the registers show them (total, product-wise tax).
            Dim homeState As String = "(SELECT TOP 1 Trim(company.statecode) FROM company)"
            Dim saleSupply As String = "IIf(sale.statecode Is Null OR Trim(sale.statecode) = '' OR Trim(sale.statecode) = " & homeState & ", 'Intra State', 'Inter State')"
            Dim purSupply As String = "IIf(purchase.STATECODE Is Null OR Trim(purchase.STATECODE) = '' OR Trim(purchase.STATECODE) = " & homeState & ", 'Intra State', 'Inter State')"
            Add("MR_InterstateInOut_Main", Define("Inter / Intra State In / Out Report", "SELECT 'Out', " & saleSupply & ", sale.invno, sale.invdate, party.pname, party.bstno, sale.statecode, sale.total, sale.prodwisetax, sale.gross FROM " & SaleBills & " WHERE sale.invdate BETWEEN ? AND ? UNION ALL SELECT 'In', " & purSupply & ", purchase.sno, purchase.sdate, party.pname, party.bstno, purchase.STATECODE, purchase.total, purchase.prodtax, purchase.Gross FROM " & PurBills & " WHERE purchase.sdate BETWEEN ? AND ? ORDER BY 1 DESC, 2, 4, 3", "FTFT", "In/Out|Supply|No|Date|Party|GSTIN|State Code|Taxable|Tax|Amount", "800|1200|1000|1100|3000|1700|1000|1400|1200|1400", "7,8,9"))
            ' Expiry day first when the program's date setting asks for it (setUseDateInDMY).
            Add("StockStatusBatAll#DMY", Define("Stock Status Batch Wise", "SELECT product.pname, stock.batchno, Format(stock.expdate, 'dd/MM/yy'), stock.quantity, stock.mrp, stock.purchaserate, " & StockValue & " FROM " & StockLines & " ORDER BY product.pname, stock.batchno", "", "Product|Batch|Expiry|Stock|MRP|Purchase Rate|Value", "3000|1200|1100|1200|1200|1200|1400", "3,6"))
        End Sub

        Private Const ProfitHeads As String = "Sale Value|Cost|Profit"
        Private Shared Function ProfitValues() As String
            Return "SUM(" & SaleAmt & ")|SUM(" & SaleCost & ")|SUM(" & SaleAmt & " - " & SaleCost & ")"
        End Function

        Private Shared Function Define(ByVal title As String, ByVal sql As String, ByVal paramKinds As String, ByVal headings As String, ByVal widths As String, Optional ByVal totalCols As String = "") As Global.ELDETRO.ReportDefinition
            Return Global.ELDETRO.ReportLibraryCore.DefineReport(title, sql, paramKinds, headings, widths, totalCols)
        End Function

        Private Shared Sub Add(ByVal names As String, ByVal def As Global.ELDETRO.ReportDefinition)
            For Each n As String In names.Split("|"c)
                Reports.Add(n, def)
            Next
        End Sub

        ''' <summary>Rows of source in the period (dateCol BETWEEN from AND to; none when dateCol is blank), with optional extra condition.</summary>
        Private Shared Function Lines(ByVal title As String, ByVal cols As String, ByVal heads As String, ByVal source As String, ByVal dateCol As String, ByVal where As String, ByVal orderBy As String, Optional ByVal whereKinds As String = "", Optional ByVal totals As String = "") As Global.ELDETRO.ReportDefinition
            Dim c() As String = cols.Split("|"c)
            Dim widths As New List(Of String)
            For i As Integer = 0 To c.Length - 1
                widths.Add(If(c(i).EndsWith(".pname"), "3000", "1300"))
            Next
            If totals = "" Then totals = CStr(c.Length - 1)
            Return Define(title, "SELECT " & String.Join(", ", c) & " FROM " & source & Global.ELDETRO.ReportLibraryBuilders.PeriodWhere(dateCol, where) & " ORDER BY " & orderBy, If(dateCol = "", "", "FT") & whereKinds, heads, String.Join("|", widths), totals)
        End Function

        Private Shared Function Grouped(ByVal title As String, ByVal keys As String, ByVal keyHeads As String, ByVal source As String, ByVal dateCol As String, ByVal values As String, ByVal valueHeads As String, Optional ByVal where As String = "", Optional ByVal whereKinds As String = "") As Global.ELDETRO.ReportDefinition
            Return Global.ELDETRO.ReportLibraryBuilders.GroupedReport(title, keys, keyHeads, source, dateCol, values, valueHeads, where, whereKinds)
        End Function

        Private Shared Function Aged(ByVal title As String, ByVal key As String, ByVal keyHead As String, ByVal source As String) As Global.ELDETRO.ReportDefinition
            Return Global.ELDETRO.ReportLibraryBuilders.AgedReport(title, key, keyHead, source)
        End Function

        ''' <summary>Purchase balances at the period end per supplier in age buckets (A, B, C: the end less 31, 61, 91 days).</summary>
        Private Shared Function PurchaseAged(ByVal title As String) As Global.ELDETRO.ReportDefinition
            Dim bal As String = Global.ELDETRO.ReportLibraryBuilders.PurBal
            Return Define(title, "SELECT party.pname, SUM(IIf(purchase.sdate > ?, " & bal & ", 0)), SUM(IIf(purchase.sdate <= ? AND purchase.sdate > ?, " & bal & ", 0)), SUM(IIf(purchase.sdate <= ? AND purchase.sdate > ?, " & bal & ", 0)), SUM(IIf(purchase.sdate <= ?, " & bal & ", 0)), SUM(" & bal & ") FROM " & PurBills & " WHERE " & bal & " > 0 AND purchase.sdate <= ? GROUP BY party.pname ORDER BY party.pname", "AABBCCT", "Supplier|0-30 Days|31-60 Days|61-90 Days|Above 90 Days|Outstanding", "3000|1300|1300|1300|1300|1400", "1,2,3,4,5")
        End Function

        ' The reports the windows call. Each takes (window, connection, universal-date flag, from, to, DispStack,
        ' DispRecord, operator, up to six options the callers pass as "", 0 or False and these reports do not use)
        ' and returns "1" = the new DispStack and "2" = DispRecord; Nothing when the period dialog is cancelled.

        Public Function AccountGroupListing(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("AccountGroupListing", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function AgeOutAll(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("AgeOutAll", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function AgeOutAll_Fast(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("AgeOutAll_Fast", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function AgeOutAllParty_main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("AgeOutAllParty_main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function AgeOutAllParty_main_Fast(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("AgeOutAllParty_main_Fast", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function AgeOutArea_main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("AgeOutArea_main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function AgeOutAreaSummary_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("AgeOutAreaSummary_Main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function AgeOutAreaSummaryAllHead_main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("AgeOutAreaSummaryAllHead_main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function AgeOutAreaSummaryAllHead_main_Fast(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("AgeOutAreaSummaryAllHead_main_Fast", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function AgeOutDistrict_MAIN(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("AgeOutDistrict_MAIN", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function AgeOutParty_MAIN(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("AgeOutParty_MAIN", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function AnalysisProductParty_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("AnalysisProductParty_Main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function AnalysisSalesPayment_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("AnalysisSalesPayment_Main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function AnalysisSalesPayment_Main_org(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("AnalysisSalesPayment_Main_org", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function ar_ContPERParty_MAIN(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("ar_ContPERParty_MAIN", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function ar_ProductPrescriptionRegister_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("ar_ProductPrescriptionRegister_Main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function AreaList(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("AreaList", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function as_GroupPartyWiseSaleReport_240911_Fast(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("as_GroupPartyWiseSaleReport_240911_Fast", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function AS_regularcustomerreport_Main_160911(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("AS_regularcustomerreport_Main_160911", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function BreakageReportParty_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("BreakageReportParty_Main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function ChallanAnalysisByChallanHead_MAIN(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("ChallanAnalysisByChallanHead_MAIN", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function ChallanAnalysisByChallanHead_MAIN_Fast(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("ChallanAnalysisByChallanHead_MAIN_Fast", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function CompProductWiseSaleReportCompany_All_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("CompProductWiseSaleReportCompany_All_Main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function CreditpartyWiseDateWise_Main_Fast(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("CreditpartyWiseDateWise_Main_Fast", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function CreditReportBreakExp(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("CreditReportBreakExp", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function debitpartyWiseDateWise_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("debitpartyWiseDateWise_Main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function DiscountList(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("DiscountList", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function DispatchRegister_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("DispatchRegister_Main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function EInvoiceSaleBillAll_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("EInvoiceSaleBillAll_Main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function FreeSalesStockStatement(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("FreeSalesStockStatement", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function HeadList(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("HeadList", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function IncomeReportAll_main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("IncomeReportAll_main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function IncomeReportAllHeadQtr_main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("IncomeReportAllHeadQtr_main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function IncomeReportDistrict_MAIN(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("IncomeReportDistrict_MAIN", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function IncomeReportParty_MaiN(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("IncomeReportParty_MaiN", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function K_Disp_ReportProductChallan_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("K_Disp_ReportProductChallan_Main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function K_Disp_ReportProductPACK_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("K_Disp_ReportProductPACK_Main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function K_Disp_ReportPur29Challan_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("K_Disp_ReportPur29Challan_Main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function K_Disp_ReportQUOTATIONB_main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("K_Disp_ReportQUOTATIONB_main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function K_Disp_ReportQUOTATIONP_main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("K_Disp_ReportQUOTATIONP_main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function K_Disp_ReportSale29Pack_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("K_Disp_ReportSale29Pack_Main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function ListofRegularCustomer_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("ListofRegularCustomer_Main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function MonthlyRegCustMissing_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("MonthlyRegCustMissing_Main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function MonthlySummRegCustConjuction_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("MonthlySummRegCustConjuction_Main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function MR_AllPartyPendingOrder_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("MR_AllPartyPendingOrder_Main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function MR_AnalysisProductParty_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("MR_AnalysisProductParty_Main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function MR_BillCopyProductWise(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("MR_BillCopyProductWise", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function MR_BillCopyProductWise_Fast(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("MR_BillCopyProductWise_Fast", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function MR_CollectionCompanyWise_MAIN(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("MR_CollectionCompanyWise_MAIN", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function MR_Companycashcredit(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("MR_Companycashcredit", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function MR_CompWiseBillWiseSale_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("MR_CompWiseBillWiseSale_Main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function MR_DailyProductReport_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("MR_DailyProductReport_Main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function MR_OrdDiffSupply_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("MR_OrdDiffSupply_Main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function MR_PackWithoutOrderQuotation_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("MR_PackWithoutOrderQuotation_Main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function MR_PartyListAmt(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("MR_PartyListAmt", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function MR_PartyTargetAchievement_MAIN_Fast(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("MR_PartyTargetAchievement_MAIN_Fast", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function MR_PorderDiffPurchase_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("MR_PorderDiffPurchase_Main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function MR_Prdlevelwise_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("MR_Prdlevelwise_Main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function MR_PurchaseOrder(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("MR_PurchaseOrder", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function MR_PurchaseOrderChalan(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("MR_PurchaseOrderChalan", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function MR_QuotationRegister_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("MR_QuotationRegister_Main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function MR_QuotationSalePack_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("MR_QuotationSalePack_Main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function MR_QuotationWithoutOrder_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("MR_QuotationWithoutOrder_Main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function MR_ReverseChargeReport_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("MR_ReverseChargeReport_Main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function MR_ReverseChargeReport_Main_Fast(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("MR_ReverseChargeReport_Main_Fast", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function MR_SaleOrderChalan(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("MR_SaleOrderChalan", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function MR_SaleOrderRegister_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("MR_SaleOrderRegister_Main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function MR_SaleWithoutOrderQuotation_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("MR_SaleWithoutOrderQuotation_Main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function MR_ShowOrderReport_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("MR_ShowOrderReport_Main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function MR_StockReport_MAIN(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("MR_StockReport_MAIN", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function MRV_CompGroupBillProd_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("MRV_CompGroupBillProd_Main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function MRV_CompGroupBillProd_Main_Fast(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("MRV_CompGroupBillProd_Main_Fast", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function MRV_StockLedgerProduct_MAIN(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("MRV_StockLedgerProduct_MAIN", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function NK_NON_TRANSACTEDPARTY_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("NK_NON_TRANSACTEDPARTY_Main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function NK_OrderinProductwise220713_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("NK_OrderinProductwise220713_Main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function PackReportBillAll_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("PackReportBillAll_Main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function PartyPendingOrderSummary_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("PartyPendingOrderSummary_Main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function PartyPendingOrderSummary_Main_Fast(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("PartyPendingOrderSummary_Main_Fast", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function PartyProductByInvoice_mAIN(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("PartyProductByInvoice_mAIN", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function PartyProductByOrderIn_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("PartyProductByOrderIn_Main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function PriceListAll_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("PriceListAll_Main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function PriceListBatchAll_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("PriceListBatchAll_Main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function ProductPendingOrderSummary_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("ProductPendingOrderSummary_Main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function ProductPendingOrderSummary_Main_Fast(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("ProductPendingOrderSummary_Main_Fast", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function ProductWisePackReport_MAIN(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("ProductWisePackReport_MAIN", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function ProductWisePackReportHeadQtr_MAIN(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("ProductWisePackReportHeadQtr_MAIN", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function ProductWisePurchaseReport_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("ProductWisePurchaseReport_Main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function ProductWiseSalePackReport_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("ProductWiseSalePackReport_Main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function ProductWiseSalePackReport_Main_Fast(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("ProductWiseSalePackReport_Main_Fast", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function ProductWiseSaleReport_Main_Fast(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("ProductWiseSaleReport_Main_Fast", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function ProductWiseSaleReportCommission_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("ProductWiseSaleReportCommission_Main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function ProductWiseSaleReportCommission_Main_Fast(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("ProductWiseSaleReportCommission_Main_Fast", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function ProductWiseSaleReportDetail_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("ProductWiseSaleReportDetail_Main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function ProductWiseSaleReportDetailCompany_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("ProductWiseSaleReportDetailCompany_Main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function ProductWiseSaleReportDetailCompanyAArea_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("ProductWiseSaleReportDetailCompanyAArea_Main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function ProfitBillWise_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("ProfitBillWise_Main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function ProfitCompanyWise_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("ProfitCompanyWise_Main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function ProfitDateWise_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("ProfitDateWise_Main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function ProfitGroupWise_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("ProfitGroupWise_Main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function ProfitPartyBillWise_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("ProfitPartyBillWise_Main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function ProfitPartyDateWiseSingle_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("ProfitPartyDateWiseSingle_Main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function ProfitPartyWise_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("ProfitPartyWise_Main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function ProfitProductDateWise_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("ProfitProductDateWise_Main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function ProfitProductWise_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("ProfitProductWise_Main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function PurchaseRemarksReport(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("PurchaseRemarksReport", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function PurchaseReportBillCopy_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("PurchaseReportBillCopy_Main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function PurchaseReportBillCopyByProduct_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("PurchaseReportBillCopyByProduct_Main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function PurchaseReportBillCopyByProductDatewise(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("PurchaseReportBillCopyByProductDatewise", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function PurchaseReportBillCopyByProductSingle_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("PurchaseReportBillCopyByProductSingle_Main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function PurchaseReportCompany(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("PurchaseReportCompany", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function RG_CommodityWisePurchase_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("RG_CommodityWisePurchase_Main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function RG_CommodityWiseSale_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("RG_CommodityWiseSale_Main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function RG_CompanyOutStandingReportHQRArea_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("RG_CompanyOutStandingReportHQRArea_Main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function RG_HSNBillCopyDateWise_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("RG_HSNBillCopyDateWise_Main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function RG_IncomeReportParty_Profit_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("RG_IncomeReportParty_Profit_Main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function RG_OrderInBillCopyProductWise(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("RG_OrderInBillCopyProductWise", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function RG_PendingChallanPartyWise_Main_Fast(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("RG_PendingChallanPartyWise_Main_Fast", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function RG_PrescriptionRegisterDetail_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("RG_PrescriptionRegisterDetail_Main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function RG_SaleOutStandingPayDate(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("RG_SaleOutStandingPayDate", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function SaleReportBillAll_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("SaleReportBillAll_Main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function SaleReportBillAll_Main_Fast(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("SaleReportBillAll_Main_Fast", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function SaleReportBillCopyByPartyCustomDatewise_Main_Fast(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("SaleReportBillCopyByPartyCustomDatewise_Main_Fast", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function SaleReportBillCopyByProduct_Main_Fast(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("SaleReportBillCopyByProduct_Main_Fast", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function SaleReportBillCopyByProductDatewise_Main_Fast(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("SaleReportBillCopyByProductDatewise_Main_Fast", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function SaleReportBillDistrict_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("SaleReportBillDistrict_Main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function SaleReportBillParty_Main_Fast(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("SaleReportBillParty_Main_Fast", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function SaleReportDistrictProductCompanyArea_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("SaleReportDistrictProductCompanyArea_Main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function SalesAnalysisByInvoiceHead_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("SalesAnalysisByInvoiceHead_Main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function SalesAnalysisByInvoiceHead_Main_Fast(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("SalesAnalysisByInvoiceHead_Main_Fast", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function SalesStockCompany_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("SalesStockCompany_Main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function SalesStockStatementAll(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("SalesStockStatementAll", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function SalesStockStatementCompany(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("SalesStockStatementCompany", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function SalesStockStatementGroup(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("SalesStockStatementGroup", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function SalesStockStatementGroupCompanyDateWise(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("SalesStockStatementGroupCompanyDateWise", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function SchemeList(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("SchemeList", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function ShortListProdAll_Main_Fast(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("ShortListProdAll_Main_Fast", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function ShortListProdAllMinMax_Main_Fast(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("ShortListProdAllMinMax_Main_Fast", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function Sk_AgewisePartyOut_040210_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("Sk_AgewisePartyOut_040210_Main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function SK_AllPartyOutStandingReportHQRArea_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("SK_AllPartyOutStandingReportHQRArea_Main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function Sk_BillwisePaymentdetail_040210_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("Sk_BillwisePaymentdetail_040210_Main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function Sk_CollectionCompanyWise_MAIN(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("Sk_CollectionCompanyWise_MAIN", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function SK_CompanyPartySaleReport_main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("SK_CompanyPartySaleReport_main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function SK_CompanyProductListWithCOmposition_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("SK_CompanyProductListWithCOmposition_Main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function SK_CompanyWiseSupplierList(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("SK_CompanyWiseSupplierList", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function Sk_CompPartyProdReport_160510_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("Sk_CompPartyProdReport_160510_Main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function SK_CompPartyProductReport_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("SK_CompPartyProductReport_Main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function SK_CreditReport_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("SK_CreditReport_Main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function SK_DailyCompanyReport_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("SK_DailyCompanyReport_Main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function SK_DailyPartyReport_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("SK_DailyPartyReport_Main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function SK_DayReport_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("SK_DayReport_Main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function SK_DoctorSaleTransferReport(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("SK_DoctorSaleTransferReport", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function SK_DoctorWiseRegCustDetail(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("SK_DoctorWiseRegCustDetail", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function SK_DoctorWiseRegCustGROUPCOMPNAY(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("SK_DoctorWiseRegCustGROUPCOMPNAY", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function SK_DoctorWiseRegCustProdDetail(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("SK_DoctorWiseRegCustProdDetail", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function SK_GroupInformationReport_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("SK_GroupInformationReport_Main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function SK_MonthlyCompanyReport_MAIN(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("SK_MonthlyCompanyReport_MAIN", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function SK_MonthlyPartyReportnew_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("SK_MonthlyPartyReportnew_Main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function SK_MonthlyReport_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("SK_MonthlyReport_Main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function Sk_NonMovingPartySupp_100210(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("Sk_NonMovingPartySupp_100210", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function SK_OpeningReport_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("SK_OpeningReport_Main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function SK_OutStandingsBillSeriesWise_MAIN(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("SK_OutStandingsBillSeriesWise_MAIN", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function SK_PartyCompReport_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("SK_PartyCompReport_Main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function SK_PartyOutStandingReport_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("SK_PartyOutStandingReport_Main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function SK_PartyOutStandingReport_Main_Fast(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("SK_PartyOutStandingReport_Main_Fast", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function SK_PartyOutStandingReportHQRArea_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("SK_PartyOutStandingReportHQRArea_Main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function SK_PartyOutStandingReportHQRArea_Main_Fast(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("SK_PartyOutStandingReportHQRArea_Main_Fast", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function SK_PartySummaryReport_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("SK_PartySummaryReport_Main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function SK_ProductBatchAnalysisReport(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("SK_ProductBatchAnalysisReport", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function SK_ProductStockReport_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("SK_ProductStockReport_Main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function SK_ProductSupplierListAll_280809(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("SK_ProductSupplierListAll_280809", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function SK_PurchaseOutstandingCompWise_MAIN(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("SK_PurchaseOutstandingCompWise_MAIN", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function SK_PurchSaleReportGrpProduct_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("SK_PurchSaleReportGrpProduct_Main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function SK_PurchTransferInReportCompWise_100909_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("SK_PurchTransferInReportCompWise_100909_Main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function Sk_PurOrderReport_130609(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("Sk_PurOrderReport_130609", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function Sk_RackProductList(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("Sk_RackProductList", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function Sk_RackStockProductList_MAIN(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("Sk_RackStockProductList_MAIN", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function SK_RegularCustomerDetailAll(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("SK_RegularCustomerDetailAll", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function SK_SaleReportAreaProductWise_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("SK_SaleReportAreaProductWise_Main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function SK_SaleTransferHQRCOMPReport_150208_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("SK_SaleTransferHQRCOMPReport_150208_Main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function SK_SaleTransferInvReport(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("SK_SaleTransferInvReport", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function SK_ShowOrderReport_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("SK_ShowOrderReport_Main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function SK_StockDumpReport_MAIN(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("SK_StockDumpReport_MAIN", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function SK_StockDumpReportDatewise_MAIN(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("SK_StockDumpReportDatewise_MAIN", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function SK_StockReport_100909_MAIN(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("SK_StockReport_100909_MAIN", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function SK_StockReportDetail_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("SK_StockReportDetail_Main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function Sk_StockReportForLooseQty_100210(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("Sk_StockReportForLooseQty_100210", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function SK_SupplierProductWisePurchase_250909(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("SK_SupplierProductWisePurchase_250909", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function SK_SupplierWiseCompanyList(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("SK_SupplierWiseCompanyList", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function SK_SupplierWiseProductList(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("SK_SupplierWiseProductList", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function SK_SupplierWiseProductReport_280809(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("SK_SupplierWiseProductReport_280809", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function Sk_SupplierWisePurNet(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("Sk_SupplierWisePurNet", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function Sk_SupplierWisePurNetSummary(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("Sk_SupplierWisePurNetSummary", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function StatewiseCollection(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("StatewiseCollection", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function StockLedgerProductBatchWise_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("StockLedgerProductBatchWise_Main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function StockStatusBatAll(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("StockStatusBatAll", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function StockStatusCompanyAll_MAIN(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("StockStatusCompanyAll_MAIN", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function StockStatusEvaluation(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("StockStatusEvaluation", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function StockStatusEvaluationCompany_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("StockStatusEvaluationCompany_Main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function StockStatusEvaluationWithOutBatch_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("StockStatusEvaluationWithOutBatch_Main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function StockStatusEvaluationWithOutBatchCompany_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("StockStatusEvaluationWithOutBatchCompany_Main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function StockStatusGroupAll_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("StockStatusGroupAll_Main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function SupplierProductByPurchase_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("SupplierProductByPurchase_Main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function UserlogrecordRectype_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("UserlogrecordRectype_Main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function AgeOutAreaSummary_Main_Fast(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("AgeOutAreaSummary_Main_Fast", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function AgeOutArea_main_Fast(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("AgeOutArea_main_Fast", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function AgeOutDistrict_MAIN_Fast(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("AgeOutDistrict_MAIN_Fast", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function AgeOutParty_MAIN_Fast(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("AgeOutParty_MAIN_Fast", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function CreditpartyWiseDateWise_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("CreditpartyWiseDateWise_Main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function MR_OrdDiffSupply_Main_Fast(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("MR_OrdDiffSupply_Main_Fast", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function MR_SaleOrderChalan_Fast(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("MR_SaleOrderChalan_Fast", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function MR_TaxStructureList_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("MR_TaxStructureList_Main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function ProductWiseSaleReport_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("ProductWiseSaleReport_Main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function RG_HSNPurcahseCopyDateWise_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("RG_HSNPurcahseCopyDateWise_Main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function RG_OrderInBillCopyProductWise_Fast(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("RG_OrderInBillCopyProductWise_Fast", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function RG_PendingChallanPartyWise_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("RG_PendingChallanPartyWise_Main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function RG_PurchaseHSNSummary_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("RG_PurchaseHSNSummary_Main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function SK_DoctorSalePartyBillWise_MAIN(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("SK_DoctorSalePartyBillWise_MAIN", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function SK_DoctorSaleProductWise_MAIN(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("SK_DoctorSaleProductWise_MAIN", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function SK_DoctorSalesCommissionGrpComp(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("SK_DoctorSalesCommissionGrpComp", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function SK_DoctorSalesCommissionParty(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("SK_DoctorSalesCommissionParty", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function SaleReportBillCopyByProductDatewise_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("SaleReportBillCopyByProductDatewise_Main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function SaleReportBillCopyByProduct_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("SaleReportBillCopyByProduct_Main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function SaleReportBillParty_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("SaleReportBillParty_Main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function ShortListProdAllMinMax_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("ShortListProdAllMinMax_Main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function ShortListProdAll_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("ShortListProdAll_Main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function Sk_ProdCompositionDetail_100210(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("Sk_ProdCompositionDetail_100210", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function StockLedgerProduct_MAIN(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("StockLedgerProduct_MAIN", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function ar_BreakageReportParty_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("ar_BreakageReportParty_Main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function ar_RefByReportCompanyWise(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("ar_RefByReportCompanyWise", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function ar_ShortListProdAllUptoDate(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("ar_ShortListProdAllUptoDate", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function ar_ShortListProdCompany_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("ar_ShortListProdCompany_Main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function as_GroupPartyWiseSaleReport_240911(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("as_GroupPartyWiseSaleReport_240911", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        ' Form11New reaches these two by name (CallByName).
        Public Function PurchaseReportBillCopyByProduct_Fast_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("PurchaseReportBillCopyByProduct_Fast_Main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function PurchaseReportBillCopyByProductDatewise_Fast(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("PurchaseReportBillCopyByProductDatewise_Fast", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        ' The stack browser (PmsUtl.UpLoadStack) redraws a popped entry through these, passing the entry's slots
        ' (1 window, 2 connection, 3 and 4 the period, then the rest), the operator and options.

        Public Function CreditpartyWiseDateWise(ByVal myform As Object, ByVal constring As Object, ByVal fromDate As Object, ByVal toDate As Object, ByVal ParamArray slots() As Object) As Object
            Return Global.ELDETRO.ReportLibraryCore.ReplayReport(Reports("CreditpartyWiseDateWise"), myform, constring, fromDate, toDate)
        End Function

        Public Function K_Disp_ReportSale29Pack(ByVal myform As Object, ByVal constring As Object, ByVal fromDate As Object, ByVal toDate As Object, ByVal ParamArray slots() As Object) As Object
            Return Global.ELDETRO.ReportLibraryCore.ReplayReport(Reports("K_Disp_ReportSale29Pack"), myform, constring, fromDate, toDate)
        End Function

        Public Function ProductWiseSaleReportDetail(ByVal myform As Object, ByVal constring As Object, ByVal fromDate As Object, ByVal toDate As Object, ByVal ParamArray slots() As Object) As Object
            Return Global.ELDETRO.ReportLibraryCore.ReplayReport(Reports("ProductWiseSaleReportDetail"), myform, constring, fromDate, toDate)
        End Function

        Public Function RG_PendingChallanPartyWise(ByVal myform As Object, ByVal constring As Object, ByVal fromDate As Object, ByVal toDate As Object, ByVal ParamArray slots() As Object) As Object
            Return Global.ELDETRO.ReportLibraryCore.ReplayReport(Reports("RG_PendingChallanPartyWise"), myform, constring, fromDate, toDate)
        End Function

        Public Function SaleReportBillAll(ByVal myform As Object, ByVal constring As Object, ByVal fromDate As Object, ByVal toDate As Object, ByVal ParamArray slots() As Object) As Object
            Return Global.ELDETRO.ReportLibraryCore.ReplayReport(Reports("SaleReportBillAll"), myform, constring, fromDate, toDate)
        End Function

        Public Function SaleReportBillCopyByProduct(ByVal myform As Object, ByVal constring As Object, ByVal fromDate As Object, ByVal toDate As Object, ByVal ParamArray slots() As Object) As Object
            Return Global.ELDETRO.ReportLibraryCore.ReplayReport(Reports("SaleReportBillCopyByProduct"), myform, constring, fromDate, toDate)
        End Function

        ' Called without the date flag: the period is the one given.
        Public Function ByMinMaxWithStockValue(ByVal myform As Object, ByVal constring As String, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String) As Object
            Return Run("ByMinMaxWithStockValue", myform, constring, True, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        ' Called with the window, the connection and the period only: the entry goes onto the program's own stack.
        Public Function RG_TaxQTRreport(ByVal myform As Object, ByVal constring As String, ByVal cddt1 As Date, ByVal cddt2 As Date) As Object
            Return Run("RG_TaxQTRreport", myform, constring, True, cddt1, cddt2, Global.ELDETRO.pms.DispStack, Global.ELDETRO.pms.DispRecord, Global.ELDETRO.pms.LoginOperator)
        End Function

        Public Function SaleReportBillCopyByPartyCustomIIDatewise_Main(ByVal myform As Object, ByVal constring As String, ByVal cddt1 As Date, ByVal cddt2 As Date) As Object
            Return Run("SaleReportBillCopyByPartyCustomIIDatewise_Main", myform, constring, True, cddt1, cddt2, Global.ELDETRO.pms.DispStack, Global.ELDETRO.pms.DispRecord, Global.ELDETRO.pms.LoginOperator)
        End Function

        ''' <summary>
        ''' Sets the report window's settings after a report (Sk_ModSplitgrid.JK_SettingDisplayBoard): its
        ''' "SHOW UPDATE" button shows only when shwupt asks for it.
        ''' </summary>
        Public Sub MR_Form11Clear(ByVal rfrm As Object, Optional ByVal shwupt As Short = 0)
            rfrm.shwupdt.Visible = (shwupt <> 0)
        End Sub

        ''' <summary>
        ''' Fills temp3 with the sale bills of the period still outstanding, for the party outstanding print
        ''' (Module3 reads pcode, AccName, string1 city, string2 phone, string5 address, invNo, AdjBillno,
        ''' AdjBillDate, AdjBillsDate due date, double2 gross, double3 paid and string8 series from it).
        ''' DateFrom and DateTo are month-first text; RptDesign, the chosen print design, does not change the rows.
        ''' </summary>
        Public Sub PrepareOutStandingParty(ByVal constring As String, ByVal DateFrom As String, ByVal DateTo As String, ByVal RptDesign As Integer)
            Dim d1 As Date = Date.ParseExact(DateFrom, "MM/dd/yyyy", Globalization.CultureInfo.InvariantCulture)
            Dim d2 As Date = Date.ParseExact(DateTo, "MM/dd/yyyy", Globalization.CultureInfo.InvariantCulture)
            Global.ELDETRO.ReportLibraryCore.ExecuteSql(constring, "DELETE FROM temp3", New List(Of Object))
            Global.ELDETRO.ReportLibraryCore.ExecuteSql(constring, "INSERT INTO temp3 (pcode, AccName, string1, string2, string5, invNo, AdjBillno, AdjBillDate, AdjBillsDate, double2, double3, string8) SELECT sale.pcode, party.pname, party.city, party.phone1, party.address1, sale.invno, sale.invno, sale.invdate, sale.duedate, sale.gross, sale.paid, sale.seriesname FROM sale LEFT JOIN party ON sale.pcode = party.pcode WHERE sale.invdate BETWEEN ? AND ? AND " & SaleBal & " > 0", New List(Of Object) From {d1, d2})
        End Sub

        Private Shared UseDateInDMY As Boolean

        ''' <summary>Sets how expiry dates are shown: day first when set.</summary>
        Public Sub setUseDateInDMY(ByVal value As Boolean)
            UseDateInDMY = value
        End Sub

        ' Reached late bound (through Object) by Form11New's and Extra1's GST report items.
        Public Function MR_HSNProdList_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("MR_HSNProdList_Main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function MR_Advancepayment_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal arptname As Object = 3) As Object
            Return Run("MR_Advancepayment_Main#" & If(Val(arptname) = 1 OrElse Val(arptname) = 2, CStr(Val(arptname)), "3"), myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function MR_Advpayment_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal arptname As Object = 3) As Object
            Return Run("MR_Advpayment_Main#" & If(Val(arptname) = 1 OrElse Val(arptname) = 2, CStr(Val(arptname)), "3"), myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function MR_InterstateInOut_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("MR_InterstateInOut_Main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        ' The fast forms Form11New calls by name (CallByName): the same reports.
        Public Function AgeOutComp_MAIN_Fast(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("AgeOutComp_MAIN_Fast", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function BreakageReportParty_Fast_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("BreakageReportParty_Fast_Main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function MR_PorderDiffPurchase_Main_Fast(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("MR_PorderDiffPurchase_Main_Fast", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function MR_PurchaseOrder_Fast(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("MR_PurchaseOrder_Fast", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function MR_ShowOrderReport_Main_Fast(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("MR_ShowOrderReport_Main_Fast", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function PartyProductByOrderIn_Main_Fast(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("PartyProductByOrderIn_Main_Fast", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function ProductWisePurchaseReport_Fast_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("ProductWisePurchaseReport_Fast_Main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function SK_PurOutReportCompWise_Main_Fast(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("SK_PurOutReportCompWise_Main_Fast", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function SK_PurchTransferInReportCompWise_100909_Fast_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("SK_PurchTransferInReportCompWise_100909_Fast_Main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function SK_StockDumpReportDatewise_Fast_MAIN(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("SK_StockDumpReportDatewise_Fast_MAIN", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Private Function Run(ByVal name As String, ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String) As Object
            If UseDateInDMY AndAlso Reports.ContainsKey(name & "#DMY") Then name &= "#DMY"
            Return Global.ELDETRO.ReportLibraryCore.RunReport(Reports(name), myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

    End Class

End Namespace

Namespace Global.PmsEssReportRNet
    ''' <summary>The retailer windows' name for the same report library.</summary>
    Public Class ReportEssNet
        Inherits Global.PmsEssReportNet.ReportEssNet
    End Class
End Namespace

Namespace Global.DorlelioEssReportNet
    ''' <summary>The rebranded code's name for the same report library.</summary>
    Public Class ReportEssNet
        Inherits Global.PmsEssReportNet.ReportEssNet
    End Class
End Namespace
