' Stands in for the maker's report library PmsEssReport2Net (class ReportEssReport2Net), which the report
' windows (Form11New, Form11) call for their second set of reports: outstanding, bank and cheque lists,
' replacement and breakage registers, rate and product lists, purchase orders and returns. Each report is
' one definition (title, parameterised SQL over the company file's tables, headings, widths, totalled
' columns) run by the shared ReportLibraryCore, with the callers' shape: (window, connection,
' universal-date flag, from, to, DispStack, DispRecord, operator, options…) returning "1" = the new
' DispStack and "2" = DispRecord. Where a caller passes a list number as its fourth option
' (Form11RateList_Main, ProdReportAll_Main, ProductListing_Main) that number picks the list.
Imports ELDETRO.ReportLibraryBuilders
Imports ELDETRO.ReportLibraryCore

Namespace Global.PmsEssReport2Net

    Public Class ReportEssReport2Net

        Private Const CoOrderLines As String = "((((companyorderdetail INNER JOIN companyorder ON companyorderdetail.sno = companyorder.sno) INNER JOIN product ON companyorderdetail.pno1 = product.pno1) LEFT JOIN party ON companyorder.pcode = party.pcode) LEFT JOIN party AS comp ON product.company = comp.pcode)"
        Private Const CoOrderPending As String = "(companyorderdetail.quantity - IIf(companyorderdetail.releaseqty Is Null, 0, companyorderdetail.releaseqty))"
        ' Quantities of a product in the period (two period parameters each): breakage / expiry received
        ' from parties on credit notes, returned to suppliers on debit notes, replacements in and out.
        Private Const BrkIn As String = "(SELECT SUM(creditdetail.quantity) FROM creditdetail INNER JOIN credit ON creditdetail.creditno = credit.creditno WHERE creditdetail.pno1 = product.pno1 AND credit.creditdate BETWEEN ? AND ?)"
        Private Const BrkOut As String = "(SELECT SUM(debitdetail.quantity) FROM debitdetail INNER JOIN debit ON debitdetail.creditno = debit.creditno WHERE debitdetail.pno1 = product.pno1 AND debit.creditdate BETWEEN ? AND ?)"
        Private Const DebitQty As String = BrkOut
        Private Const RplInQty As String = "(SELECT SUM(replaceindetail.quantity) FROM replaceindetail INNER JOIN replacein ON replaceindetail.creditno = replacein.creditno WHERE replaceindetail.pno1 = product.pno1 AND replacein.creditdate BETWEEN ? AND ?)"
        Private Const RplOutQty As String = "(SELECT SUM(replaceoutdetail.quantity) FROM replaceoutdetail INNER JOIN replaceout ON replaceoutdetail.invno = replaceout.invno WHERE replaceoutdetail.pno1 = product.pno1 AND replaceout.invdate BETWEEN ? AND ?)"
        Private Const RplInOutLinesSql As String = "SELECT 'In', replacein.creditno, replacein.creditdate, party.pname, product.pname, replaceindetail.batchno, replaceindetail.quantity, replaceindetail.status FROM " & RplInLines & " WHERE replacein.creditdate BETWEEN ? AND ? UNION ALL SELECT 'Out', replaceout.invno, replaceout.invdate, party.pname, product.pname, replaceoutdetail.batchno, replaceoutdetail.quantity, '' FROM " & RplOutLines & " WHERE replaceout.invdate BETWEEN ? AND ?"

        Private Shared ReadOnly Reports As New Dictionary(Of String, Global.ELDETRO.ReportDefinition)(StringComparer.OrdinalIgnoreCase)
        ' Expiry dates shown day first (dd/MM/yy) instead of month first (MM/yy), as the program's setting says.
        Private Shared UseDateInDMY As Boolean

        Shared Sub New()
            ' Outstanding and collections
            Add("AgeOutState_main_Fast", AgedReport("State Wise Outstanding", "party.state", "State", SaleBills))
            Add("NK_AgeOutMASTERParty_MAIN", AgedReport("Master Outstanding", "party.pname|party.city|party.phone1", "Party|City|Phone", SaleBills))
            Add("NK_SALEOUTSTANDING_COMPANY_MONTH_Main_Fast", GroupedReport("Sale Outstanding Company Month Wise", "comp.pname|Year(sale.invdate)|Month(sale.invdate)", "Company|Year|Month", SaleLines, "", "COUNT(saledetail.pno1)|SUM(" & SaleAmt & ")", "Lines|Amount", SaleBal & " > 0 AND sale.invdate <= ?", "T"))
            Add("as_CurrencyTransactionReport_151011_Main", GroupedReport("Currency Collection Report", "[money].mop", "Mode", "([money] INNER JOIN moneydetail ON [money].mno = moneydetail.mno)", "[money].mdate", "COUNT(moneydetail.mno)|SUM(moneydetail.cramount)", "Entries|Amount", "moneydetail.cramount > 0"))
            Add("NK_IncomeReportAREA_MAIN", GroupedReport("Area Wise Collection Report", "area.areaname", "Area", "((((moneydetail INNER JOIN [money] ON moneydetail.mno = [money].mno) INNER JOIN party ON moneydetail.pcode = party.pcode) LEFT JOIN district ON party.partydistrict = district.districtno) LEFT JOIN area ON district.areano = area.areano)", "[money].mdate", "COUNT(moneydetail.mno)|SUM(moneydetail.cramount)", "Entries|Collected", "moneydetail.cramount > 0"))
            Add("NK_interest_DueDate_Main", DefineReport("Outstanding Interest Calculation", "SELECT party.pname, sale.invno, sale.invdate, sale.duedate, " & SaleBal & ", DateDiff('d', sale.duedate, ?), " & Nz0("party.interestrate") & ", " & SaleBal & " * " & Nz0("party.interestrate") & " / 100 * DateDiff('d', sale.duedate, ?) / 365 FROM " & SaleBills & " WHERE " & SaleBal & " > 0 AND sale.duedate < ? ORDER BY party.pname, sale.duedate", "TTT", "Party|Inv No|Date|Due Date|Balance|Days Late|Interest %|Interest", "3000|1200|1100|1100|1300|900|900|1300", "4,7"))
            Add("NK_interest_PURCHASE_Main", DefineReport("Purchase Outstanding Interest Calculation", "SELECT party.pname, purchase.invno, purchase.sdate, purchase.duedate, " & PurBal & ", DateDiff('d', purchase.duedate, ?), " & Nz0("party.interestrate") & ", " & PurBal & " * " & Nz0("party.interestrate") & " / 100 * DateDiff('d', purchase.duedate, ?) / 365 FROM " & PurBills & " WHERE " & PurBal & " > 0 AND purchase.duedate < ? ORDER BY party.pname, purchase.duedate", "TTT", "Supplier|Bill No|Date|Due Date|Balance|Days Late|Interest %|Interest", "3000|1200|1100|1100|1300|900|900|1300", "4,7"))
            Add("SK_HeadQtrOutstandings_NOV2009_main", DefineReport("Party / Head Qtr / Account Outstanding", "SELECT district.districtname, party.pname, groupaccount.groupname, IIf(" & PartyBalance & " > 0, " & PartyBalance & ", 0), IIf(" & PartyBalance & " < 0, -" & PartyBalance & ", 0) FROM (((party LEFT JOIN district ON party.partydistrict = district.districtno) LEFT JOIN groupaccount ON party.accounttype = groupaccount.groupaccno) LEFT JOIN " & BalanceAtEnd & " ON party.pcode = bal.pcode) WHERE " & PartyBalance & " <> 0 ORDER BY district.districtname, party.pname", "T", "Head Qtr|Party|Account Group|Debit|Credit", "2500|3000|2500|1400|1400", "3,4"))
            Add("TrailBalanceHqtr_Main", DefineReport("Party Summary Head Qtr Wise", "SELECT district.districtname, COUNT(party.pcode), SUM(IIf(" & PartyBalance & " > 0, " & PartyBalance & ", 0)), SUM(IIf(" & PartyBalance & " < 0, -" & PartyBalance & ", 0)) FROM ((party LEFT JOIN district ON party.partydistrict = district.districtno) LEFT JOIN " & BalanceAtEnd & " ON party.pcode = bal.pcode) WHERE " & PartyBalance & " <> 0 GROUP BY district.districtname ORDER BY district.districtname", "T", "Head Qtr|Accounts|Debit|Credit", "3000|1000|1400|1400", "1,2,3"))
            Add("K_Report_All_Main", DefineReport("Bank Report (Clear Date / Trans Date)", "SELECT 'Receipt', [money].mno, [money].mdate, [money].mopbank, [money].mopno, [money].mopdate, [money].cleardate, (SELECT SUM(moneydetail.cramount) FROM moneydetail WHERE moneydetail.mno = [money].mno) FROM [money] WHERE [money].mop <> 'C' AND [money].mdate BETWEEN ? AND ? UNION ALL SELECT 'Payment', voucher.mno, voucher.mdate, voucher.mopbank, voucher.mopno, voucher.mopdate, voucher.cleardate, (SELECT SUM(voucherdetail.dramount) FROM voucherdetail WHERE voucherdetail.mno = voucher.mno) FROM voucher WHERE voucher.mop <> 'C' AND voucher.mdate BETWEEN ? AND ? ORDER BY 3, 2", "FTFT", "Type|No|Date|Bank|Cheque No|Cheque Date|Clear Date|Amount", "1000|1000|1100|2500|1200|1100|1100|1400", "7"))
            Add("K_Report_AllClear_Main", DefineReport("Clear Date Report", "SELECT 'Receipt', [money].mno, [money].mdate, [money].mopbank, [money].mopno, [money].mopdate, [money].cleardate, (SELECT SUM(moneydetail.cramount) FROM moneydetail WHERE moneydetail.mno = [money].mno) FROM [money] WHERE [money].cleardate BETWEEN ? AND ? UNION ALL SELECT 'Payment', voucher.mno, voucher.mdate, voucher.mopbank, voucher.mopno, voucher.mopdate, voucher.cleardate, (SELECT SUM(voucherdetail.dramount) FROM voucherdetail WHERE voucherdetail.mno = voucher.mno) FROM voucher WHERE voucher.cleardate BETWEEN ? AND ? ORDER BY 7, 2", "FTFT", "Type|No|Date|Bank|Cheque No|Cheque Date|Clear Date|Amount", "1000|1000|1100|2500|1200|1100|1100|1400", "7"))
            Add("SK_DailyStatusReport_Main", DefineReport("Daily Cheque Check List", "SELECT [money].mopdate, 'Received', [money].mno, party.pname, [money].mopbank, [money].mopno, moneydetail.cramount FROM ([money] INNER JOIN moneydetail ON [money].mno = moneydetail.mno) LEFT JOIN party ON moneydetail.pcode = party.pcode WHERE [money].mop = 'H' AND moneydetail.cramount > 0 AND [money].mopdate BETWEEN ? AND ? UNION ALL SELECT voucher.mopdate, 'Issued', voucher.mno, party.pname, voucher.mopbank, voucher.mopno, voucherdetail.dramount FROM (voucher INNER JOIN voucherdetail ON voucher.mno = voucherdetail.mno) LEFT JOIN party ON voucherdetail.pcode = party.pcode WHERE voucher.mop = 'H' AND voucherdetail.dramount > 0 AND voucher.mopdate BETWEEN ? AND ? ORDER BY 1, 2, 3", "FTFT", "Cheque Date|Type|No|Party|Bank|Cheque No|Amount", "1100|1000|1000|3000|2500|1200|1400", "6"))
            Add("SK_VoucherReportCheque_MAIN", LinesReport("Cheque Issue Detail", "voucher.mno|voucher.mdate|party.pname|voucher.mopbank|voucher.mopno|voucher.mopdate|voucherdetail.dramount", "Voucher No|Date|Party|Bank|Cheque No|Cheque Date|Amount", "((voucher INNER JOIN voucherdetail ON voucher.mno = voucherdetail.mno) LEFT JOIN party ON voucherdetail.pcode = party.pcode)", "voucher.mdate", "voucher.mop = 'H' AND voucherdetail.dramount > 0", "voucher.mdate, voucher.mno"))
            Add("SK_ExpenseReport_NOV2009_Main", GroupedReport("Expense Report Monthly", "party.pname|Year(voucherdetail.mdate)|Month(voucherdetail.mdate)", "Account|Year|Month", "(voucherdetail LEFT JOIN party ON voucherdetail.pcode = party.pcode)", "voucherdetail.mdate", "SUM(voucherdetail.dramount)", "Amount", "voucherdetail.dramount > 0"))
            Add("MR_EmiList", LinesReport("EMI Listing", "emidetail.emino|journal.mno|journal.mdate|party.pname|journaldetail.dramount|emidetail.paid", "EMI No|Journal No|Date|Party|Amount|Paid", "(((emidetail INNER JOIN journal ON emidetail.jrlno = journal.mno) INNER JOIN journaldetail ON journal.mno = journaldetail.mno) LEFT JOIN party ON journaldetail.pcode = party.pcode)", "journal.mdate", "journaldetail.dramount > 0", "journal.mdate, emidetail.emino", "", "4,5"))
            Add("MR_EmiDueList", LinesReport("EMI Due List", "emidetail.emino|journal.mno|journal.mdate|party.pname|journaldetail.dramount|emidetail.paid|journaldetail.dramount - " & Nz0("emidetail.paid"), "EMI No|Journal No|Date|Party|Amount|Paid|Due", "(((emidetail INNER JOIN journal ON emidetail.jrlno = journal.mno) INNER JOIN journaldetail ON journal.mno = journaldetail.mno) LEFT JOIN party ON journaldetail.pcode = party.pcode)", "", "journaldetail.dramount > 0 AND journaldetail.dramount > " & Nz0("emidetail.paid") & " AND journal.mdate <= ?", "journal.mdate, emidetail.emino", "T", "4,5,6"))

            ' Sale bills and lines
            Add("SaleReportBillArea_Main", LinesReport("Bill Wise Sale Report Area Wise", "area.areaname|party.pname|sale.invno|sale.invdate|sale.gross", "Area|Party|Inv No|Date|Amount", SaleBillsArea, "sale.invdate", "", "area.areaname, party.pname, sale.invdate"))
            Add("PartyWiseBillWise_Main", LinesReport("Party Wise Bill Wise Sale Report", "party.pname|sale.invno|sale.invdate|sale.gross|sale.paid|" & SaleBal, "Party|Inv No|Date|Amount|Paid|Balance", SaleBills, "sale.invdate", "", "party.pname, sale.invdate, sale.invno", "", "3,4,5"))
            Add("as_invoiceprintreport_200911_MAIN", LinesReport("Invoice Print Report", "sale.invno|sale.invdate|party.pname|sale.gross|sale.PrintCopy", "Inv No|Date|Party|Amount|Copies Printed", SaleBills, "sale.invdate", "", "sale.invdate, sale.invno", "", "3"))
            Add("SK_SaleWithoutLrnoReport_Main", LinesReport("Bill Wise Report For Not Having LR No", "sale.invno|sale.invdate|party.pname|sale.transport|sale.gross", "Inv No|Date|Party|Transport|Amount", SaleBills, "sale.invdate", "(sale.lrno Is Null OR sale.lrno = '')", "sale.invdate, sale.invno"))
            Add("as_ExpenseReport_SaleType_State_SalesManWise_main", GroupedReport("Sale Type Wise Report", "sale.invoicetype|party.state|msr.msrname", "Sale Type|State|Salesman", SaleBillsMsr, "sale.invdate", "COUNT(sale.invno)|SUM(sale.gross)", "Bills|Amount"))
            Add("Sk_SalesmanSaleReport_250310_Main|Sk_SalesmanSaleReport_250310_Main_Fast", GroupedReport("Salesman Sale Summary", "msr.msrname", "Salesman", SaleBillsMsr, "sale.invdate", "COUNT(sale.invno)|SUM(sale.gross)|SUM(sale.paid)", "Bills|Amount|Paid"))
            Add("ProductLedgerBySalesMan_Time_Main_Fast", GroupedReport("Road Challan Salesman Product Wise", "msr.msrname|product.pname", "Salesman|Product", SaleLinesMsr, "sale.invdate", "SUM(saledetail.quantity)|SUM(saledetail.freequantity)|SUM(" & SaleAmt & ")", "Qty|Free|Amount"))
            Add("SK_DailySaleTransferReport_Fast_main", GroupedReport("Salesman / Group Wise Sale", "msr.msrname|product.groupname", "Salesman|Group", SaleLinesMsr, "sale.invdate", "SUM(saledetail.quantity)|SUM(" & SaleAmt & ")", "Qty|Amount"))
            Add("SaleReportDistrictProduct_Main|SaleReportDistrictProduct_Main_Fast", GroupedReport("Sale Report Head Qtr Product Wise", "district.districtname|product.pname", "Head Qtr|Product", SaleLines, "sale.invdate", "SUM(saledetail.quantity)|SUM(saledetail.freequantity)|SUM(" & SaleAmt & ")", "Qty|Free|Amount"))
            Add("SK_SaleReportCompHqrPartySuMMary_MAIN", GroupedReport("Sale Report Company / Head Qtr / Party Summary", "comp.pname|district.districtname|party.pname", "Company|Head Qtr|Party", SaleLines, "sale.invdate", "SUM(saledetail.quantity)|SUM(" & SaleAmt & ")", "Qty|Amount"))
            Add("SK_SaleReportCompHqrPartyDetail_MAIN", GroupedReport("Sale Report Company / Head Qtr / Party / Product Detail", "comp.pname|district.districtname|party.pname|product.pname", "Company|Head Qtr|Party|Product", SaleLines, "sale.invdate", "SUM(saledetail.quantity)|SUM(saledetail.freequantity)|SUM(" & SaleAmt & ")", "Qty|Free|Amount"))
            Add("NK_MOST_FASTMOVINGREPORT_Main", GroupedReport("Most Fast Moving Sale Report", "product.pname", "Product", SaleLines, "sale.invdate", "COUNT(sale.invno)|SUM(saledetail.quantity)|SUM(" & SaleAmt & ")", "Bills|Qty|Amount", "", "", "SUM(saledetail.quantity) DESC, product.pname"))
            Add("SK_SaleTransferInvLossReport_Main", GroupedReport("Product Wise Loss Report", "product.pname", "Product", SaleLines, "sale.invdate", "SUM(saledetail.quantity)|SUM(" & SaleAmt & ")|SUM(saledetail.quantity * " & Nz0("product.purchaserate") & ")|SUM(" & SaleAmt & " - saledetail.quantity * " & Nz0("product.purchaserate") & ")", "Qty|Sale Value|Cost|Loss", "saledetail.rate < product.purchaserate"))
            Add("SK_PartySaleTranSferOutReport_Main", DefineReport("Party Wise Bill Detail (Sale / Transfer Out)", "SELECT party.pname, 'Sale', sale.invno, sale.invdate, sale.gross FROM " & SaleBills & " WHERE sale.invdate BETWEEN ? AND ? UNION ALL SELECT party.pname, 'Transfer Out', transferout.invno, transferout.invdate, transferout.gross FROM transferout LEFT JOIN party ON transferout.pcode = party.pcode WHERE transferout.invdate BETWEEN ? AND ? ORDER BY 1, 4, 3", "FTFT", "Party|Type|Inv No|Date|Amount", "3000|1200|1200|1100|1400", "4"))
            Add("SK_PartyPurchTranSferInReport_Main", DefineReport("Supplier Wise Bill Detail (Purchase / Transfer In)", "SELECT party.pname, 'Purchase', purchase.invno, purchase.sdate, purchase.gross FROM " & PurBills & " WHERE purchase.sdate BETWEEN ? AND ? UNION ALL SELECT party.pname, 'Transfer In', transferin.invno, transferin.sdate, transferin.gross FROM transferin LEFT JOIN party ON transferin.pcode = party.pcode WHERE transferin.sdate BETWEEN ? AND ? ORDER BY 1, 4, 3", "FTFT", "Supplier|Type|Bill No|Date|Amount", "3000|1200|1200|1100|1400", "4"))
            Add("SalePackReportBillAll|SalePackReportBillAll_Fast", LinesReport("Sale Challan Sale Bill Wise", "pack.invno|pack.invdate|party.pname|pack.con_inv|pack.gross", "Challan No|Date|Party|Sale Bill No|Amount", "(pack LEFT JOIN party ON pack.pcode = party.pcode)", "pack.invdate", "", "pack.invdate, pack.invno"))

            ' Purchase, orders, returns
            Add("PurchaseReportAll_Main|PurchaseReportAll", LinesReport("Purchase Report All", "purchase.sno|purchase.invno|purchase.sdate|party.pname|purchase.gross|purchase.paid|" & PurBal, "Entry No|Bill No|Date|Supplier|Amount|Paid|Balance", PurBills, "purchase.sdate", "", "purchase.sdate, purchase.sno", "", "4,5,6"))
            Add("Sk_PurProductDetailSno_100909_main", LinesReport("Purchase Product Detail", "purchase.sno|purchase.sdate|party.pname|product.pname|purchasedetail.batchno|purchasedetail.qtybilled|purchasedetail.qtyfree|purchasedetail.purchaserate|" & PurAmt, "Entry No|Date|Supplier|Product|Batch|Qty|Free|Rate|Amount", PurLines, "purchase.sdate", "", "purchase.sdate, purchase.sno", "", "5,6,8"))
            Add("Sk_RemarksReport_160510_MAIN", LinesReport("Purchase Remarks Report", "purchase.sno|purchase.sdate|party.pname|purchase.remarks|purchase.gross", "Entry No|Date|Supplier|Remarks|Amount", PurBills, "purchase.sdate", "purchase.remarks Is Not Null AND purchase.remarks <> ''", "purchase.sdate, purchase.sno"))
            Add("PurchaseReportProductBySupplier_MAIN", GroupedReport("Product Wise Purchase (Supplier Detail)", "product.pname|party.pname", "Product|Supplier", PurLines, "purchase.sdate", "SUM(purchasedetail.qtybilled)|SUM(purchasedetail.qtyfree)|SUM(" & PurAmt & ")", "Qty|Free|Amount"))
            Add("MR_BillWisePurSale_Main|MR_BillWisePurSale_Fast_Main", DefineReport("Purchase And Sale Report Bill Wise", "SELECT purchase.sno, purchase.sdate, party.pname, product.pname, purchasedetail.batchno, purchasedetail.qtybilled + " & Nz0("purchasedetail.qtyfree") & ", (SELECT SUM(saledetail.quantity + " & Nz0("saledetail.freequantity") & ") FROM saledetail INNER JOIN sale ON saledetail.invno = sale.invno WHERE saledetail.pno1 = purchasedetail.pno1 AND saledetail.batchno = purchasedetail.batchno AND sale.invdate BETWEEN ? AND ?) FROM " & PurLines & " WHERE purchase.sdate BETWEEN ? AND ? ORDER BY purchase.sdate, purchase.sno, product.pname", "FTFT", "Entry No|Date|Supplier|Product|Batch|Purchased|Sold", "1000|1100|3000|3000|1200|1200|1200", "5,6"))
            Add("As_PurchaseOrderReport_200511_MAIN", LinesReport("Purchase Order Report", "companyorder.sno|companyorder.[date]|party.pname|product.pname|companyorderdetail.quantity|companyorderdetail.free|companyorderdetail.rate|companyorderdetail.quantity * companyorderdetail.rate", "Order No|Date|Supplier|Product|Qty|Free|Rate|Amount", CoOrderLines, "companyorder.[date]", "", "companyorder.[date], companyorder.sno", "", "4,5,7"))
            Add("As_PurchasePendingOrderReport_220511_main_Fast", LinesReport("Purchase Pending Order", "companyorder.sno|companyorder.[date]|party.pname|product.pname|companyorderdetail.quantity|companyorderdetail.releaseqty|" & CoOrderPending, "Order No|Date|Supplier|Product|Ordered|Received|Pending", CoOrderLines, "companyorder.[date]", CoOrderPending & " > 0", "companyorder.[date], companyorder.sno", "", "4,5,6"))
            Add("NK_CompanyProductwise220713_Main", GroupedReport("Purchase Order Company Product Wise", "comp.pname|product.pname", "Company|Product", CoOrderLines, "companyorder.[date]", "SUM(companyorderdetail.quantity)|SUM(companyorderdetail.free)|SUM(companyorderdetail.quantity * companyorderdetail.rate)", "Qty|Free|Amount"))
            Add("NK_OrderinBillwise210713_Main", GroupedReport("Sale Order Bill Wise", "orderin.sno|orderin.[date]|party.pname", "Order No|Date|Party", "(((orderindetail INNER JOIN orderin ON orderindetail.sno = orderin.sno) INNER JOIN product ON orderindetail.pno1 = product.pno1) LEFT JOIN party ON orderin.pcode = party.pcode)", "orderin.[date]", "COUNT(orderindetail.pno1)|SUM(orderindetail.quantity)|SUM(orderindetail.quantity * orderindetail.rate)", "Items|Qty|Amount"))
            Add("AS_PartyWiseCompanyWiseCreditNoteRegister_090411_main|AS_PartyWiseCompanyWiseCreditNoteRegister_090411_Fast_Main", GroupedReport("Breakage / Expiry Product Company Wise", "party.pname|comp.pname|product.pname", "Party|Company|Product", CreditLines, "credit.creditdate", "SUM(creditdetail.quantity)|SUM(creditdetail.quantityfree)|SUM(creditdetail.amount)", "Qty|Free|Amount"))
            Add("AS_ProductWiseDebitNoteRegister_090311_Fast_MAIN", GroupedReport("Purchase Return Product Company Wise", "party.pname|comp.pname|product.pname", "Supplier|Company|Product", DebitLines, "debit.creditdate", "SUM(debitdetail.quantity)|SUM(debitdetail.quantityfree)|SUM(debitdetail.amount)", "Qty|Free|Amount"))
            Add("MR_SPProdcutwise_Main|MR_SPProdcutwise_Fast_Main", GroupedReport("Company Product Wise Debit Register", "comp.pname|product.pname", "Company|Product", DebitLines, "debit.creditdate", "SUM(debitdetail.quantity)|SUM(debitdetail.quantityfree)|SUM(debitdetail.amount)", "Qty|Free|Amount"))

            ' Breakage / expiry reconciliation: received from parties (credit notes) against returned to suppliers (debit notes)
            Add("StockReconciliationAllBreakage_Main|StockReconciliationAllBreakage_Fast_Main", ProductPair("Breakage / Expiry Reconciliation All", "product.pname", "Product", BrkIn, BrkOut, "Received|Returned|Balance", True))
            Add("StockReconciliationAllBreakageComp_main|StockReconciliationAllBreakageComp_Fast_Main", ProductPair("Breakage / Expiry Reconciliation Company Wise", "comp.pname|product.pname", "Company|Product", BrkIn, BrkOut, "Received|Returned|Balance", True))
            Add("Sk_RplOutReport_Main|Sk_RplOutReport_Fast_Main", ProductPair("Replacement / Breakage Reconciliation", "product.pname", "Product", BrkIn, RplOutQty, "Breakage Received|Replaced Out|Balance", True))

            ' Replacement in / out
            Add("ReplInRegister_main", GroupedReport("Replacement In Register", "replacein.creditno|replacein.creditdate|party.pname", "Rpl In No|Date|Party", RplInLines, "replacein.creditdate", "SUM(replaceindetail.quantity)|SUM(replaceindetail.amount)", "Qty|Amount"))
            Add("ReplOutRegister_MAIN", GroupedReport("Replacement Out Register", "replaceout.invno|replaceout.invdate|party.pname", "Rpl Out No|Date|Party", RplOutLines, "replaceout.invdate", "SUM(replaceoutdetail.quantity)|SUM(replaceoutdetail.amount)", "Qty|Amount"))
            Add("ProdwiseRInRegister_MAIN", GroupedReport("Replacement In Product Wise", "product.pname", "Product", RplInLines, "replacein.creditdate", "SUM(replaceindetail.quantity)|SUM(replaceindetail.quantityfree)|SUM(replaceindetail.amount)", "Qty|Free|Amount"))
            Add("ProdwiseROutRegister_main", GroupedReport("Replacement Out Product Wise", "product.pname", "Product", RplOutLines, "replaceout.invdate", "SUM(replaceoutdetail.quantity)|SUM(replaceoutdetail.freequantity)|SUM(replaceoutdetail.amount)", "Qty|Free|Amount"))
            Add("ReplInReplOutRegister_MAIN", DefineReport("Replacement In / Out Register", "SELECT 'In', replacein.creditno, replacein.creditdate, party.pname, replacein.gross FROM replacein LEFT JOIN party ON replacein.pcode = party.pcode WHERE replacein.creditdate BETWEEN ? AND ? UNION ALL SELECT 'Out', replaceout.invno, replaceout.invdate, party.pname, replaceout.gross FROM replaceout LEFT JOIN party ON replaceout.pcode = party.pcode WHERE replaceout.invdate BETWEEN ? AND ? ORDER BY 3, 1, 2", "FTFT", "Type|No|Date|Party|Amount", "800|1200|1100|3000|1400", "4"))
            Add("AS_ReplaceInOutBillCopyRegister_150911_MAIN|RG_RplInOutRegister_Detail_Fast|NK_ReplacementStockLedger_main_Fast", DefineReport("Replacement In / Out Bill Copy", RplInOutLinesSql & " ORDER BY 3, 2, 4", "FTFT", "Type|No|Date|Party|Product|Batch|Qty|Status", "800|1200|1100|3000|3000|1200|1100|1000", "6"))
            Add("NK_ReplaceInOutBillCopy_status_MAIN", DefineReport("Replacement Bill Copy Status Wise", RplInOutLinesSql & " ORDER BY 8, 3, 2", "FTFT", "Type|No|Date|Party|Product|Batch|Qty|Status", "800|1200|1100|3000|3000|1200|1100|1000", "6"))
            Add("RG_RplInOutRegister_Summary|Sk_RplInOutReport_071009_main", DefineReport("Replacement In / Out Party Product Wise", "SELECT t.party, t.product, SUM(IIf(t.kind = 'In', t.qty, 0)), SUM(IIf(t.kind = 'Out', t.qty, 0)) FROM (SELECT 'In' AS kind, party.pname AS party, product.pname AS product, replaceindetail.quantity AS qty FROM " & RplInLines & " WHERE replacein.creditdate BETWEEN ? AND ? UNION ALL SELECT 'Out', party.pname, product.pname, replaceoutdetail.quantity FROM " & RplOutLines & " WHERE replaceout.invdate BETWEEN ? AND ?) AS t GROUP BY t.party, t.product ORDER BY t.party, t.product", "FTFT", "Party|Product|Rpl In|Rpl Out", "3000|3000|1200|1200", "2,3"))
            Add("ProdwiseRInROutegister_MAIN", ProductPair("Replacement In / Out Product Wise", "product.pname", "Product", RplInQty, RplOutQty, "Rpl In|Rpl Out", False))
            Add("ProdwiseRInROutegisterPustakP_main", ProductPair("Replacement In / Out Packing Wise", "product.pack1|product.pname", "Packing|Product", RplInQty, RplOutQty, "Rpl In|Rpl Out", False))
            Add("NK_PRODUCT_WISE_RETURN_SUPPLIER_MAIN_Fast", ProductPair("Debit / Purchase Replacement Reconciliation", "product.pname", "Product", DebitQty, RplInQty, "Returned To Supplier|Replacement Received|Pending", True))

            ' Shortage / surplus, statistics, production conversion
            Add("Sk_ShortageSurplusBillwise_main", DefineReport("Shortage / Surplus Register", "SELECT 'Shortage', shortage.invno, shortage.invdate, shortage.noitem, shortage.gross FROM shortage WHERE shortage.invdate BETWEEN ? AND ? UNION ALL SELECT 'Surplus', surplus.invno, surplus.invdate, surplus.noitem, surplus.gross FROM surplus WHERE surplus.invdate BETWEEN ? AND ? ORDER BY 3, 1, 2", "FTFT", "Type|No|Date|Items|Amount", "1000|1200|1100|800|1400", "4"))
            Add("Sk_ShortageSurplusProductwise", DefineReport("Shortage / Surplus Register Product Wise", "SELECT product.pname, (SELECT SUM(shortagedetail.quantity) FROM shortagedetail INNER JOIN shortage ON shortagedetail.invno = shortage.invno WHERE shortagedetail.pno1 = product.pno1 AND shortage.invdate BETWEEN ? AND ?), (SELECT SUM(surplusdetail.quantity) FROM surplusdetail INNER JOIN surplus ON surplusdetail.invno = surplus.invno WHERE surplusdetail.pno1 = product.pno1 AND surplus.invdate BETWEEN ? AND ?) FROM product WHERE product.pno1 IN (SELECT shortagedetail.pno1 FROM shortagedetail INNER JOIN shortage ON shortagedetail.invno = shortage.invno WHERE shortage.invdate BETWEEN ? AND ?) OR product.pno1 IN (SELECT surplusdetail.pno1 FROM surplusdetail INNER JOIN surplus ON surplusdetail.invno = surplus.invno WHERE surplus.invdate BETWEEN ? AND ?) ORDER BY product.pname", "FTFTFTFT", "Product|Shortage Qty|Surplus Qty", "3000|1200|1200", "1,2"))
            Add("SK_StatReportDatewise_main", DefineReport("Record Statistics", "SELECT 'Sale', COUNT(*), SUM(gross) FROM sale WHERE invdate BETWEEN ? AND ? UNION ALL SELECT 'Purchase', COUNT(*), SUM(gross) FROM purchase WHERE sdate BETWEEN ? AND ? UNION ALL SELECT 'Credit Note', COUNT(*), SUM(gross) FROM credit WHERE creditdate BETWEEN ? AND ? UNION ALL SELECT 'Debit Note', COUNT(*), SUM(gross) FROM debit WHERE creditdate BETWEEN ? AND ? UNION ALL SELECT 'Receipt', COUNT(*), 0 FROM [money] WHERE mdate BETWEEN ? AND ? UNION ALL SELECT 'Payment', COUNT(*), 0 FROM voucher WHERE mdate BETWEEN ? AND ? UNION ALL SELECT 'Journal', COUNT(*), 0 FROM journal WHERE mdate BETWEEN ? AND ?", "FTFTFTFTFTFTFT", "Record Type|Records|Bill Amount", "2500|1200|1400", "1,2"))
            Add("FnProductionConversionReport", DefineReport("Production Conversion Report", "SELECT processing.sno, processing.dateofprocessing, processing.processingname, 'Consumed', product.pname, processingindetail.batchno, processingindetail.inpno1qty FROM (processing INNER JOIN processingindetail ON processing.sno = processingindetail.sno) INNER JOIN product ON processingindetail.inpno1 = product.pno1 WHERE processing.dateofprocessing BETWEEN ? AND ? UNION ALL SELECT processing.sno, processing.dateofprocessing, processing.processingname, 'Produced', product.pname, processingoutdetail.batchno, processingoutdetail.outpno1qty FROM (processing INNER JOIN processingoutdetail ON processing.sno = processingoutdetail.sno) INNER JOIN product ON processingoutdetail.outpno1 = product.pno1 WHERE processing.dateofprocessing BETWEEN ? AND ? ORDER BY 2, 1, 4", "FTFT", "No|Date|Process|Type|Product|Batch|Qty", "900|1100|2500|1100|3000|1200|1100"))

            ' Masters and lists
            Add("PartyList_Main", DefineReport("Account List All", "SELECT party.pcode, party.pname, groupaccount.groupname, party.address1, party.city, party.phone1 FROM party LEFT JOIN groupaccount ON party.accounttype = groupaccount.groupaccno ORDER BY party.pname", "", "Code|Account|Group|Address|City|Phone", "900|3000|2500|3000|1500|1500"))
            Add("PartyListGroupDetail_Main", DefineReport("Account List Group Detail", "SELECT groupaccount.groupname, party.pname, party.address1, party.city, party.phone1 FROM party LEFT JOIN groupaccount ON party.accounttype = groupaccount.groupaccno ORDER BY groupaccount.groupname, party.pname", "", "Group|Account|Address|City|Phone", "2500|3000|3000|1500|1500"))
            Add("SK_CreateGroupLabelReport_Main", DefineReport("Account Group Label", "SELECT groupaccount.groupname, party.pname, party.address1, party.address2, party.city, party.pincode, party.phone1 FROM party LEFT JOIN groupaccount ON party.accounttype = groupaccount.groupaccno ORDER BY groupaccount.groupname, party.pname", "", "Group|Name|Address 1|Address 2|City|Pin|Phone", "2500|3000|3000|3000|1500|900|1500"))
            Add("PartyHierarchy_Main", DefineReport("Account Hierarchy", "SELECT area.areaname, district.districtname, party.pname, party.city FROM (party LEFT JOIN district ON party.partydistrict = district.districtno) LEFT JOIN area ON district.areano = area.areano ORDER BY area.areaname, district.districtname, party.pname", "", "Area|Head Qtr|Account|City", "2500|2500|3000|1500"))
            Add("As_ImportantDateAndMeetingReport_240511_Main", LinesReport("Important / Meeting Date Report", "meeting.mdate|party.pname|meeting.narration", "Date|Party|Narration", "(meeting LEFT JOIN party ON meeting.pcode = party.pcode)", "meeting.mdate", "", "meeting.mdate", "", "none"))
            Add("As_PartyBirthDateAndImportantDateReport_040611_MAIN", DefineReport("Party Birthday / Important Day Report", "SELECT party.pname, party.phone1, partydetail.dob, partydetail.impdate FROM party INNER JOIN partydetail ON party.pcode = partydetail.pcode WHERE partydetail.impdate BETWEEN ? AND ? OR (partydetail.dob Is Not Null AND partydetail.dob <> '') ORDER BY party.pname", "FT", "Party|Phone|Birth Date|Important Date", "3000|1500|1200|1200"))
            Add("MR_Partyrate_Main|Form11RateList_Main#2", DefineReport("Party Wise Product Rate", "SELECT party.pname, product.pname, partyprodrate.rate, partyprodrate.fromqty, partyprodrate.toqty, product.salerate FROM (partyprodrate INNER JOIN party ON partyprodrate.pcode = party.pcode) INNER JOIN product ON partyprodrate.pno1 = product.pno1 ORDER BY party.pname, product.pname", "", "Party|Product|Party Rate|From Qty|To Qty|Sale Rate", "3000|3000|1200|1000|1000|1200"))
            Add("ProdReportServeAll_Main", DefineReport("RCM / Service Product List", "SELECT productserve.itemno, productserve.itemname, productserve.prodpack, productserve.rate, productserve.taxplan FROM productserve ORDER BY productserve.itemname", "", "Item No|Item|Pack|Rate|Tax Plan", "1000|3000|1000|1200|1500"))
            Add("ProdReportAll_Main|ProdReportAll_Main#0|ProdReportAll_Main#1", DefineReport("Product List All", "SELECT product.pname, product.pack1, comp.pname, product.groupname, product.mrp, product.salerate, product.purchaserate FROM product LEFT JOIN party AS comp ON product.company = comp.pcode ORDER BY product.pname", "", "Product|Pack|Company|Group|MRP|Sale Rate|Purchase Rate", "3000|900|3000|2000|1200|1200|1200"))
            Add("ProdReportAll_Main#2", DefineReport("Product List Rack Wise", "SELECT product.rack, product.pname, product.pack1, comp.pname FROM product LEFT JOIN party AS comp ON product.company = comp.pcode ORDER BY product.rack, product.pname", "", "Rack|Product|Pack|Company", "1200|3000|900|3000"))
            Add("ProdReportAll_Main#3|ProductListing_Main#1", DefineReport("Product List Group Wise", "SELECT product.groupname, product.pname, product.pack1, comp.pname FROM product LEFT JOIN party AS comp ON product.company = comp.pcode ORDER BY product.groupname, product.pname", "", "Group|Product|Pack|Company", "2000|3000|900|3000"))
            Add("ProdReportAll_Main#4|ProductListing_Main#2", DefineReport("Product List Company Wise", "SELECT comp.pname, product.pname, product.pack1, product.groupname FROM product LEFT JOIN party AS comp ON product.company = comp.pcode ORDER BY comp.pname, product.pname", "", "Company|Product|Pack|Group", "3000|3000|900|2000"))
            Add("ProdReportAll_Main#5", DefineReport("Product List Potential Wise", "SELECT product.potancil, product.pname, product.pack1, comp.pname FROM product LEFT JOIN party AS comp ON product.company = comp.pcode ORDER BY product.potancil, product.pname", "", "Potential|Product|Pack|Company", "1200|3000|900|3000"))
            Add("ProductListing_Main|ProductListing_Main#0", DefineReport("Product Listing", "SELECT product.pno1, product.pname, product.pack1, product.pack2, product.unit, product.mrp, product.salerate FROM product ORDER BY product.pname", "", "Code|Product|Pack|Pack Qty|Unit|MRP|Sale Rate", "900|3000|900|900|900|1200|1200"))
            Add("ProductListing_Main#3", DefineReport("Product List Composition Wise", "SELECT product.compdetail, product.pname, product.pack1, comp.pname FROM product LEFT JOIN party AS comp ON product.company = comp.pcode ORDER BY product.compdetail, product.pname", "", "Composition|Product|Pack|Company", "3000|3000|900|3000"))

            ' Rate lists (the last argument picks the list)
            Add("Form11RateList_Main|Form11RateList_Main#0|Form11RateList_Main#1", DefineReport("Rate List", "SELECT product.pname, product.pack1, product.mrp, product.salerate, product.traderate, product.purchaserate FROM product ORDER BY product.pname", "", "Product|Pack|MRP|Sale Rate|Trade Rate|Purchase Rate", "3000|900|1200|1200|1200|1200"))
            Add("Form11RateList_Main#3", DefineReport("Rate Difference (Batch / Master)", "SELECT product.pname, stock.batchno, product.salerate, stock.salerate, stock.salerate - product.salerate, product.mrp, stock.mrp FROM " & StockLines & " WHERE stock.salerate <> product.salerate OR stock.mrp <> product.mrp ORDER BY product.pname, stock.batchno", "", "Product|Batch|Master Rate|Batch Rate|Difference|Master MRP|Batch MRP", "3000|1200|1200|1200|1200|1200|1200"))
            Add("Form11RateList_Main#4", LinesReport("Sale On Different Rate", "sale.invno|sale.invdate|party.pname|product.pname|saledetail.quantity|product.salerate|saledetail.rate|saledetail.quantity * (saledetail.rate - product.salerate)", "Inv No|Date|Party|Product|Qty|Master Rate|Sold At|Difference", SaleLines, "sale.invdate", "saledetail.rate <> product.salerate", "sale.invdate, sale.invno"))
            Add("Form11RateList_Main#5", DefineReport("Rate Changed Sale / Transfer Out", "SELECT 'Sale', sale.invno, sale.invdate, party.pname, product.pname, saledetail.orgrate, saledetail.rate FROM " & SaleLines & " WHERE sale.invdate BETWEEN ? AND ? AND saledetail.rate <> saledetail.orgrate UNION ALL SELECT 'Transfer Out', transferout.invno, transferout.invdate, party.pname, product.pname, transferoutdetail.orgrate, transferoutdetail.rate FROM ((transferoutdetail INNER JOIN transferout ON transferoutdetail.invno = transferout.invno) INNER JOIN product ON transferoutdetail.pno1 = product.pno1) LEFT JOIN party ON transferout.pcode = party.pcode WHERE transferout.invdate BETWEEN ? AND ? AND transferoutdetail.rate <> transferoutdetail.orgrate ORDER BY 3, 2", "FTFT", "Type|Inv No|Date|Party|Product|Original Rate|Rate", "1200|1200|1100|3000|3000|1200|1200"))
            Add("Form11RateList_Main#6", DefineReport("Sale Rate / MRP Changed", "SELECT updaterate.cdate, updaterate.ctime, updaterate.mrp, updaterate.salerate, updaterate.traderate, updaterate.saletax, updaterate.newtax FROM updaterate WHERE updaterate.cdate BETWEEN ? AND ? ORDER BY updaterate.cdate, updaterate.ctime", "FT", "Date|Time|MRP|Sale Rate|Trade Rate|Tax|New Tax", "1100|1000|1200|1200|1200|1000|1000"))
            Add("Form11RateList_Main#7", DefineReport("Blocked Product List", "SELECT product.pname, product.pack1, comp.pname, product.mrp FROM product LEFT JOIN party AS comp ON product.company = comp.pcode WHERE product.prdblock <> 0 ORDER BY product.pname", "", "Product|Pack|Company|MRP", "3000|900|3000|1200"))

            ' Stock
            Add("Sk_GroupProductDetailReport_main", DefineReport("Stock Group Wise Product Detail", "SELECT product.groupname, product.pname, SUM(stock.quantity), SUM(" & StockValue & ") FROM " & StockLines & " GROUP BY product.groupname, product.pname ORDER BY product.groupname, product.pname", "", "Group|Product|Stock|Value", "2000|3000|1200|1400", "2,3"))
            Add("StockStatusBatAllOnlyBatch_Main", DefineReport("Stock Status Only Batch", "SELECT product.pname, stock.batchno, Format(stock.expdate, 'MM/yy'), stock.quantity, stock.mrp, " & StockValue & " FROM " & StockLines & " WHERE stock.quantity <> 0 AND stock.batchno Is Not Null AND stock.batchno <> '' ORDER BY product.pname, stock.batchno", "", "Product|Batch|Expiry|Stock|MRP|Value", "3000|1200|900|1200|1200|1400", "3,5"))
            Add("StockStatusBatAllOnlyBatch_Main#DMY", DefineReport("Stock Status Only Batch", "SELECT product.pname, stock.batchno, Format(stock.expdate, 'dd/MM/yy'), stock.quantity, stock.mrp, " & StockValue & " FROM " & StockLines & " WHERE stock.quantity <> 0 AND stock.batchno Is Not Null AND stock.batchno <> '' ORDER BY product.pname, stock.batchno", "", "Product|Batch|Expiry|Stock|MRP|Value", "3000|1200|900|1200|1200|1400", "3,5"))
        End Sub


        ' The reports the windows call. Each takes (window, connection, universal-date flag, from, to, DispStack,
        ' DispRecord, operator, up to six options) and returns "1" = the new DispStack and "2" = DispRecord;
        ' Nothing when the period dialog is cancelled.

        Public Function AgeOutState_main_Fast(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("AgeOutState_main_Fast", Option4, myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function as_CurrencyTransactionReport_151011_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("as_CurrencyTransactionReport_151011_Main", Option4, myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function as_ExpenseReport_SaleType_State_SalesManWise_main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("as_ExpenseReport_SaleType_State_SalesManWise_main", Option4, myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function As_ImportantDateAndMeetingReport_240511_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("As_ImportantDateAndMeetingReport_240511_Main", Option4, myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function as_invoiceprintreport_200911_MAIN(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("as_invoiceprintreport_200911_MAIN", Option4, myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function As_PartyBirthDateAndImportantDateReport_040611_MAIN(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("As_PartyBirthDateAndImportantDateReport_040611_MAIN", Option4, myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function AS_PartyWiseCompanyWiseCreditNoteRegister_090411_Fast_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("AS_PartyWiseCompanyWiseCreditNoteRegister_090411_Fast_Main", Option4, myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function AS_PartyWiseCompanyWiseCreditNoteRegister_090411_main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("AS_PartyWiseCompanyWiseCreditNoteRegister_090411_main", Option4, myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function AS_ProductWiseDebitNoteRegister_090311_Fast_MAIN(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("AS_ProductWiseDebitNoteRegister_090311_Fast_MAIN", Option4, myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function As_PurchaseOrderReport_200511_MAIN(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("As_PurchaseOrderReport_200511_MAIN", Option4, myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function As_PurchasePendingOrderReport_220511_main_Fast(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("As_PurchasePendingOrderReport_220511_main_Fast", Option4, myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function AS_ReplaceInOutBillCopyRegister_150911_MAIN(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("AS_ReplaceInOutBillCopyRegister_150911_MAIN", Option4, myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function FnProductionConversionReport(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("FnProductionConversionReport", Option4, myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function Form11RateList_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("Form11RateList_Main", Option4, myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function K_Report_All_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("K_Report_All_Main", Option4, myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function K_Report_AllClear_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("K_Report_AllClear_Main", Option4, myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function MR_BillWisePurSale_Fast_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("MR_BillWisePurSale_Fast_Main", Option4, myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function MR_BillWisePurSale_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("MR_BillWisePurSale_Main", Option4, myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function MR_EmiDueList(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("MR_EmiDueList", Option4, myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function MR_EmiList(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("MR_EmiList", Option4, myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function MR_Partyrate_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("MR_Partyrate_Main", Option4, myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function MR_SPProdcutwise_Fast_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("MR_SPProdcutwise_Fast_Main", Option4, myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function MR_SPProdcutwise_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("MR_SPProdcutwise_Main", Option4, myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function NK_AgeOutMASTERParty_MAIN(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("NK_AgeOutMASTERParty_MAIN", Option4, myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function NK_CompanyProductwise220713_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("NK_CompanyProductwise220713_Main", Option4, myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function NK_IncomeReportAREA_MAIN(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("NK_IncomeReportAREA_MAIN", Option4, myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function NK_interest_DueDate_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("NK_interest_DueDate_Main", Option4, myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function NK_interest_PURCHASE_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("NK_interest_PURCHASE_Main", Option4, myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function NK_MOST_FASTMOVINGREPORT_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("NK_MOST_FASTMOVINGREPORT_Main", Option4, myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function NK_OrderinBillwise210713_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("NK_OrderinBillwise210713_Main", Option4, myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function NK_PRODUCT_WISE_RETURN_SUPPLIER_MAIN_Fast(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("NK_PRODUCT_WISE_RETURN_SUPPLIER_MAIN_Fast", Option4, myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function NK_ReplaceInOutBillCopy_status_MAIN(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("NK_ReplaceInOutBillCopy_status_MAIN", Option4, myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function NK_ReplacementStockLedger_main_Fast(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("NK_ReplacementStockLedger_main_Fast", Option4, myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function NK_SALEOUTSTANDING_COMPANY_MONTH_Main_Fast(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("NK_SALEOUTSTANDING_COMPANY_MONTH_Main_Fast", Option4, myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function PartyHierarchy_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("PartyHierarchy_Main", Option4, myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function PartyList_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("PartyList_Main", Option4, myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function PartyListGroupDetail_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("PartyListGroupDetail_Main", Option4, myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function PartyWiseBillWise_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("PartyWiseBillWise_Main", Option4, myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function ProdReportAll_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("ProdReportAll_Main", Option4, myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function ProdReportServeAll_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("ProdReportServeAll_Main", Option4, myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function ProductLedgerBySalesMan_Time_Main_Fast(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("ProductLedgerBySalesMan_Time_Main_Fast", Option4, myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function ProductListing_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("ProductListing_Main", Option4, myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function ProdwiseRInRegister_MAIN(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("ProdwiseRInRegister_MAIN", Option4, myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function ProdwiseRInROutegister_MAIN(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("ProdwiseRInROutegister_MAIN", Option4, myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function ProdwiseRInROutegisterPustakP_main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("ProdwiseRInROutegisterPustakP_main", Option4, myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function ProdwiseROutRegister_main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("ProdwiseROutRegister_main", Option4, myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function PurchaseReportAll_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("PurchaseReportAll_Main", Option4, myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function PurchaseReportProductBySupplier_MAIN(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("PurchaseReportProductBySupplier_MAIN", Option4, myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function ReplInRegister_main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("ReplInRegister_main", Option4, myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function ReplInReplOutRegister_MAIN(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("ReplInReplOutRegister_MAIN", Option4, myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function ReplOutRegister_MAIN(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("ReplOutRegister_MAIN", Option4, myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function RG_RplInOutRegister_Detail_Fast(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("RG_RplInOutRegister_Detail_Fast", Option4, myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function RG_RplInOutRegister_Summary(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("RG_RplInOutRegister_Summary", Option4, myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function SalePackReportBillAll(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("SalePackReportBillAll", Option4, myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function SalePackReportBillAll_Fast(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("SalePackReportBillAll_Fast", Option4, myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function SaleReportBillArea_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("SaleReportBillArea_Main", Option4, myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function SaleReportDistrictProduct_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("SaleReportDistrictProduct_Main", Option4, myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function SaleReportDistrictProduct_Main_Fast(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("SaleReportDistrictProduct_Main_Fast", Option4, myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function SK_DailySaleTransferReport_Fast_main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("SK_DailySaleTransferReport_Fast_main", Option4, myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function SK_DailyStatusReport_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("SK_DailyStatusReport_Main", Option4, myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function SK_ExpenseReport_NOV2009_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("SK_ExpenseReport_NOV2009_Main", Option4, myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function Sk_GroupProductDetailReport_main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("Sk_GroupProductDetailReport_main", Option4, myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function SK_HeadQtrOutstandings_NOV2009_main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("SK_HeadQtrOutstandings_NOV2009_main", Option4, myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function SK_PartyPurchTranSferInReport_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("SK_PartyPurchTranSferInReport_Main", Option4, myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function SK_PartySaleTranSferOutReport_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("SK_PartySaleTranSferOutReport_Main", Option4, myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function Sk_PurProductDetailSno_100909_main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("Sk_PurProductDetailSno_100909_main", Option4, myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function Sk_RemarksReport_160510_MAIN(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("Sk_RemarksReport_160510_MAIN", Option4, myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function Sk_RplInOutReport_071009_main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("Sk_RplInOutReport_071009_main", Option4, myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function Sk_RplOutReport_Fast_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("Sk_RplOutReport_Fast_Main", Option4, myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function Sk_RplOutReport_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("Sk_RplOutReport_Main", Option4, myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function SK_SaleReportCompHqrPartyDetail_MAIN(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("SK_SaleReportCompHqrPartyDetail_MAIN", Option4, myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function SK_SaleReportCompHqrPartySuMMary_MAIN(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("SK_SaleReportCompHqrPartySuMMary_MAIN", Option4, myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function Sk_SalesmanSaleReport_250310_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("Sk_SalesmanSaleReport_250310_Main", Option4, myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function Sk_SalesmanSaleReport_250310_Main_Fast(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("Sk_SalesmanSaleReport_250310_Main_Fast", Option4, myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function SK_SaleTransferInvLossReport_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("SK_SaleTransferInvLossReport_Main", Option4, myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function SK_SaleWithoutLrnoReport_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("SK_SaleWithoutLrnoReport_Main", Option4, myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function Sk_ShortageSurplusBillwise_main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("Sk_ShortageSurplusBillwise_main", Option4, myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function Sk_ShortageSurplusProductwise(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("Sk_ShortageSurplusProductwise", Option4, myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function SK_StatReportDatewise_main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("SK_StatReportDatewise_main", Option4, myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function SK_VoucherReportCheque_MAIN(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("SK_VoucherReportCheque_MAIN", Option4, myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function StockReconciliationAllBreakage_Fast_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("StockReconciliationAllBreakage_Fast_Main", Option4, myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function StockReconciliationAllBreakage_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("StockReconciliationAllBreakage_Main", Option4, myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function StockReconciliationAllBreakageComp_Fast_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("StockReconciliationAllBreakageComp_Fast_Main", Option4, myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function StockReconciliationAllBreakageComp_main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("StockReconciliationAllBreakageComp_main", Option4, myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function StockStatusBatAllOnlyBatch_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("StockStatusBatAllOnlyBatch_Main", Option4, myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function TrailBalanceHqtr_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("TrailBalanceHqtr_Main", Option4, myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Private Shared Sub Add(ByVal names As String, ByVal def As Global.ELDETRO.ReportDefinition)
            For Each n As String In names.Split("|"c)
                Reports.Add(n, def)
            Next
        End Sub

        ''' <summary>
        ''' Two quantities per product in the period (each a subquery with two period parameters) by the keys,
        ''' products with neither left out; with diff, a third column of the first less the second.
        ''' </summary>
        Private Shared Function ProductPair(ByVal title As String, ByVal keys As String, ByVal keyHeads As String, ByVal q1 As String, ByVal q2 As String, ByVal valueHeads As String, ByVal diff As Boolean) As Global.ELDETRO.ReportDefinition
            Dim k() As String = keys.Split("|"c)
            Dim inner As New List(Of String)
            Dim outer As New List(Of String)
            Dim widths As New List(Of String)
            For i As Integer = 0 To k.Length - 1
                inner.Add(k(i) & " AS k" & i)
                outer.Add("t.k" & i)
                widths.Add("3000")
            Next
            Dim cols As String = String.Join(", ", outer) & ", t.q1, t.q2" & If(diff, ", " & Nz0("t.q1") & " - " & Nz0("t.q2"), "")
            Dim totals As String = CStr(k.Length) & "," & CStr(k.Length + 1) & If(diff, "," & CStr(k.Length + 2), "")
            widths.Add("1300") : widths.Add("1300") : If diff Then widths.Add("1300")
            Return DefineReport(title, "SELECT " & cols & " FROM (SELECT " & String.Join(", ", inner) & ", " & q1 & " AS q1, " & q2 & " AS q2 FROM product LEFT JOIN party AS comp ON product.company = comp.pcode) AS t WHERE t.q1 Is Not Null OR t.q2 Is Not Null ORDER BY " & String.Join(", ", outer), "FTFT", keyHeads & "|" & valueHeads, String.Join("|", widths), totals)
        End Function

        ''' <summary>Sets how expiry dates are shown: day first when set, else month first.</summary>
        Public Sub setUseDateInDMY(ByVal value As Boolean)
            UseDateInDMY = value
        End Sub

        ''' <summary>
        ''' Party group label list. The caller reads the report's result from the program's retval2 and takes
        ''' the return value as the SQL list of the listed parties' codes for the label print ("" when cancelled).
        ''' </summary>
        Public Function SK_CreateGroupLabelReport_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As String
            Dim result As Object = Run("SK_CreateGroupLabelReport_Main", Nothing, myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
            If result Is Nothing Then Return ""
            Global.ELDETRO.pms.retval2 = CType(result, Specialized.ListDictionary)
            Dim codes As New List(Of String)
            For Each r As Object() In QueryRows(constring, "SELECT party.pcode FROM party ORDER BY party.pcode", New List(Of Object))
                If Not IsDBNull(r(0)) Then codes.Add(CStr(r(0)))
            Next
            Return String.Join(",", codes)
        End Function

        ' Redrawn from the stack browser (PmsUtl.UpLoadStack) with the slots of the report's DispRecord entry.
        Public Function PurchaseReportAll(ByVal myform As Object, ByVal constring As Object, ByVal fromDate As Object, ByVal toDate As Object, ByVal ParamArray slots() As Object) As Object
            Return ReplayReport(Reports("PurchaseReportAll"), myform, constring, fromDate, toDate)
        End Function

        ''' <summary>Runs a report; a numeric list option picks the list "name#option" where one is defined.</summary>
        Private Function Run(ByVal name As String, ByVal listOption As Object, ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String) As Object
            Dim key As String = name
            If listOption IsNot Nothing AndAlso Not TypeOf listOption Is Boolean AndAlso IsNumeric(listOption) AndAlso Reports.ContainsKey(name & "#" & CInt(listOption)) Then key = name & "#" & CInt(listOption)
            If UseDateInDMY AndAlso Reports.ContainsKey(key & "#DMY") Then key &= "#DMY"
            Return RunReport(Reports(key), myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

    End Class

End Namespace
