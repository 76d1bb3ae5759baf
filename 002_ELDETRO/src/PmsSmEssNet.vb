' Stands in for the maker's report library PmsSmEssNet (class PmsSmEssNet), which the special report
' windows (Extra1, Extra1New: Special Report > Sales Man Wise, Level Wise, Godown Wise, Accounts Special,
' Other Report, Multi Year, Multi Head, GST Reports, Loyalty) call. Each report is one definition (title,
' parameterised SQL over the company file's tables, headings, widths, totalled columns) run by the shared
' ReportLibraryCore, with the callers' shape: (window, connection, universal-date flag, from, to, DispStack,
' DispRecord, operator, options…) returning "1" = the new DispStack and "2" = DispRecord.
' The sales man of a bill is the party its salespersonno names (accounts of type 30), as in the program's
' own SQL (sale.salespersonno = party.pcode).
Namespace Global.PmsSmEssNet

    Public Class PmsSmEssNet

        ' Sale bills and lines with the party, its headquarter, the company of the product and the sales man.
        Private Const SmBills As String = "(((sale LEFT JOIN party ON sale.pcode = party.pcode) LEFT JOIN party AS sm ON sale.salespersonno = sm.pcode) LEFT JOIN district ON party.partydistrict = district.districtno)"
        Private Const SmBillsArea As String = "(" & SmBills & " LEFT JOIN area ON district.areano = area.areano)"
        Private Const SmLines As String = "((((((saledetail INNER JOIN sale ON saledetail.invno = sale.invno) INNER JOIN product ON saledetail.pno1 = product.pno1) LEFT JOIN party ON sale.pcode = party.pcode) LEFT JOIN party AS comp ON product.company = comp.pcode) LEFT JOIN party AS sm ON sale.salespersonno = sm.pcode) LEFT JOIN district ON party.partydistrict = district.districtno)"
        Private Const LevelLines As String = "(" & SmLines & " LEFT JOIN prodlevel4 ON product.level4no = prodlevel4.sno)"
        Private Const Amt As String = "saledetail.quantity * saledetail.rate"
        Private Const Cost As String = "saledetail.quantity * IIf(product.purchaserate Is Null, 0, product.purchaserate)"
        Private Const Comm As String = "saledetail.quantity * saledetail.rate * IIf(product.commission Is Null, 0, product.commission) / 100"
        Private Const Bal As String = "(sale.gross - IIf(sale.paid Is Null, 0, sale.paid))"
        Private Const PBal As String = "(purchase.gross - IIf(purchase.paid Is Null, 0, purchase.paid))"
        ' Receipts: the party rows (Cr) of the money entries, with the entry's sales man and the party's headquarter and area.
        Private Const Receipts As String = "(((((moneydetail INNER JOIN [money] ON moneydetail.mno = [money].mno) LEFT JOIN party ON moneydetail.pcode = party.pcode) LEFT JOIN party AS sm ON [money].salespersonno = sm.pcode) LEFT JOIN district ON party.partydistrict = district.districtno) LEFT JOIN area ON district.areano = area.areano)"
        Private Const IsReceipt As String = "moneydetail.acctype = 'Cr'"
        Private Const Payments As String = "((voucherdetail INNER JOIN voucher ON voucherdetail.mno = voucher.mno) LEFT JOIN party ON voucherdetail.pcode = party.pcode)"
        Private Const PurBills As String = "(purchase LEFT JOIN party ON purchase.pcode = party.pcode)"
        Private Const PurLines As String = "((((purchasedetail INNER JOIN purchase ON purchasedetail.sno = purchase.sno) INNER JOIN product ON purchasedetail.pno1 = product.pno1) LEFT JOIN party ON purchase.pcode = party.pcode) LEFT JOIN party AS comp ON product.company = comp.pcode)"
        Private Const PurAmt As String = "purchasedetail.qtybilled * purchasedetail.purchaserate"
        Private Const CreditBills As String = "((credit LEFT JOIN party ON credit.pcode = party.pcode) LEFT JOIN party AS sm ON credit.salespersonno = sm.pcode)"
        Private Const DebitLines As String = "((((debitdetail INNER JOIN debit ON debitdetail.creditno = debit.creditno) INNER JOIN product ON debitdetail.pno1 = product.pno1) LEFT JOIN party ON debit.pcode = party.pcode) LEFT JOIN party AS comp ON product.company = comp.pcode)"
        Private Const RplInLines As String = "(((replaceindetail INNER JOIN replacein ON replaceindetail.creditno = replacein.creditno) INNER JOIN product ON replaceindetail.pno1 = product.pno1) LEFT JOIN party ON replacein.pcode = party.pcode)"
        Private Const RplOutLines As String = "(((replaceoutdetail INNER JOIN replaceout ON replaceoutdetail.invno = replaceout.invno) INNER JOIN product ON replaceoutdetail.pno1 = product.pno1) LEFT JOIN party ON replaceout.pcode = party.pcode)"
        Private Const OrderLines As String = "(((orderindetail INNER JOIN orderin ON orderindetail.sno = orderin.sno) INNER JOIN product ON orderindetail.pno1 = product.pno1) LEFT JOIN party ON orderin.pcode = party.pcode)"
        Private Const CoOrderLines As String = "((((companyorderdetail INNER JOIN companyorder ON companyorderdetail.sno = companyorder.sno) INNER JOIN product ON companyorderdetail.pno1 = product.pno1) LEFT JOIN party ON companyorder.pcode = party.pcode) LEFT JOIN party AS comp ON product.company = comp.pcode)"
        Private Const StockLines As String = "((stock INNER JOIN product ON stock.pno1 = product.pno1) LEFT JOIN party AS comp ON product.company = comp.pcode)"
        Private Const StockValue As String = "stock.quantity * IIf(stock.purchaserate Is Null, 0, stock.purchaserate)"
        Private Const Transfers As String = "(((stocktransfer INNER JOIN product ON stocktransfer.pno1 = product.pno1) LEFT JOIN godown AS g1 ON stocktransfer.FromGno = g1.GodownNo) LEFT JOIN godown AS g2 ON stocktransfer.ToGno = g2.GodownNo)"
        Private Const LrLines As String = "(lrdetail LEFT JOIN sale ON lrdetail.invno = sale.invno) LEFT JOIN party ON sale.pcode = party.pcode"
        Private Const Emis As String = "(((emidetail INNER JOIN journal ON emidetail.jrlno = journal.mno) INNER JOIN journaldetail ON journal.mno = journaldetail.mno) LEFT JOIN party ON journaldetail.pcode = party.pcode)"
        Private Const Cards As String = "((loyaltyparty LEFT JOIN party ON loyaltyparty.pcode = party.pcode) LEFT JOIN loyaltycardtype ON loyaltyparty.CardType = loyaltycardtype.CardTypeNo)"
        ' Quantities of a product in the period (two period parameters each) and its stock as it stands.
        Private Const PurQty As String = "(SELECT SUM(purchasedetail.qtybilled + IIf(purchasedetail.qtyfree Is Null, 0, purchasedetail.qtyfree)) FROM purchasedetail INNER JOIN purchase ON purchasedetail.sno = purchase.sno WHERE purchasedetail.pno1 = product.pno1 AND purchase.sdate BETWEEN ? AND ?)"
        Private Const SaleQty As String = "(SELECT SUM(saledetail.quantity + IIf(saledetail.freequantity Is Null, 0, saledetail.freequantity)) FROM saledetail INNER JOIN sale ON saledetail.invno = sale.invno WHERE saledetail.pno1 = product.pno1 AND sale.invdate BETWEEN ? AND ?)"
        Private Const StockQty As String = "(SELECT SUM(stock.quantity) FROM stock WHERE stock.pno1 = product.pno1)"
        ' Opening of a product at the period start (two F parameters): its opening plus what came in and went out before.
        Private Const OpeningQty As String = "(IIf(product.opening Is Null, 0, product.opening) + IIf((SELECT SUM(purchasedetail.qtybilled + IIf(purchasedetail.qtyfree Is Null, 0, purchasedetail.qtyfree)) FROM purchasedetail INNER JOIN purchase ON purchasedetail.sno = purchase.sno WHERE purchasedetail.pno1 = product.pno1 AND purchase.sdate < ?) Is Null, 0, (SELECT SUM(purchasedetail.qtybilled + IIf(purchasedetail.qtyfree Is Null, 0, purchasedetail.qtyfree)) FROM purchasedetail INNER JOIN purchase ON purchasedetail.sno = purchase.sno WHERE purchasedetail.pno1 = product.pno1 AND purchase.sdate < ?)) - IIf((SELECT SUM(saledetail.quantity + IIf(saledetail.freequantity Is Null, 0, saledetail.freequantity)) FROM saledetail INNER JOIN sale ON saledetail.invno = sale.invno WHERE saledetail.pno1 = product.pno1 AND sale.invdate < ?) Is Null, 0, (SELECT SUM(saledetail.quantity + IIf(saledetail.freequantity Is Null, 0, saledetail.freequantity)) FROM saledetail INNER JOIN sale ON saledetail.invno = sale.invno WHERE saledetail.pno1 = product.pno1 AND sale.invdate < ?)))"
        ' Stock movements (product, godown, date, type, number, in, out) of purchases, sales, returns, replacements, shortage and surplus.
        Private Const Moves As String = "(SELECT purchasedetail.pno1, purchasedetail.godownname AS gname, purchase.sdate AS mdate, 'Purchase' AS mtype, purchase.sno AS mno, purchasedetail.qtybilled + IIf(purchasedetail.qtyfree Is Null, 0, purchasedetail.qtyfree) AS qin, 0 AS qout FROM purchasedetail INNER JOIN purchase ON purchasedetail.sno = purchase.sno" &
            " UNION ALL SELECT saledetail.pno1, saledetail.godownname, sale.invdate, 'Sale', sale.invno, 0, saledetail.quantity + IIf(saledetail.freequantity Is Null, 0, saledetail.freequantity) FROM saledetail INNER JOIN sale ON saledetail.invno = sale.invno" &
            " UNION ALL SELECT creditdetail.pno1, creditdetail.godownname, credit.creditdate, 'Sale Return', credit.creditno, creditdetail.quantity + IIf(creditdetail.quantityfree Is Null, 0, creditdetail.quantityfree), 0 FROM creditdetail INNER JOIN credit ON creditdetail.creditno = credit.creditno" &
            " UNION ALL SELECT debitdetail.pno1, debitdetail.godownname, debit.creditdate, 'Purchase Return', debit.creditno, 0, debitdetail.quantity + IIf(debitdetail.quantityfree Is Null, 0, debitdetail.quantityfree) FROM debitdetail INNER JOIN debit ON debitdetail.creditno = debit.creditno" &
            " UNION ALL SELECT replaceindetail.pno1, replaceindetail.godownname, replacein.creditdate, 'Replace In', replacein.creditno, replaceindetail.quantity, 0 FROM replaceindetail INNER JOIN replacein ON replaceindetail.creditno = replacein.creditno" &
            " UNION ALL SELECT replaceoutdetail.pno1, replaceoutdetail.godownname, replaceout.invdate, 'Replace Out', replaceout.invno, 0, replaceoutdetail.quantity FROM replaceoutdetail INNER JOIN replaceout ON replaceoutdetail.invno = replaceout.invno" &
            " UNION ALL SELECT shortagedetail.pno1, shortagedetail.godownname, shortage.invdate, 'Shortage', shortage.invno, 0, shortagedetail.quantity FROM shortagedetail INNER JOIN shortage ON shortagedetail.invno = shortage.invno" &
            " UNION ALL SELECT surplusdetail.pno1, surplusdetail.godownname, surplus.invdate, 'Surplus', surplus.invno, surplusdetail.quantity, 0 FROM surplusdetail INNER JOIN surplus ON surplusdetail.invno = surplus.invno) AS mv"
        Private Const MovesOfProduct As String = "(" & Moves & " INNER JOIN product ON mv.pno1 = product.pno1)"
        ' Replacement movements (party, product, date, type, number, in, out).
        Private Const RplMoves As String = "(SELECT replacein.pcode, replaceindetail.pno1, replacein.creditdate AS mdate, 'Replace In' AS mtype, replacein.creditno AS mno, replaceindetail.quantity AS qin, 0 AS qout, replaceindetail.amount AS ain, 0 AS aout, replaceindetail.Status AS mstatus FROM replaceindetail INNER JOIN replacein ON replaceindetail.creditno = replacein.creditno" &
            " UNION ALL SELECT replaceout.pcode, replaceoutdetail.pno1, replaceout.invdate, 'Replace Out', replaceout.invno, 0, replaceoutdetail.quantity, 0, replaceoutdetail.amount, '' FROM replaceoutdetail INNER JOIN replaceout ON replaceoutdetail.invno = replaceout.invno) AS rm"
        Private Const RplMovesOf As String = "((" & RplMoves & " INNER JOIN product ON rm.pno1 = product.pno1) LEFT JOIN party ON rm.pcode = party.pcode)"
        Private Const ProfitHeads As String = "Sale Value|Cost|Profit"
        Private Const ProfitValues As String = "SUM(" & Amt & ")|SUM(" & Cost & ")|SUM(" & Amt & " - " & Cost & ")"
        Private Const CommValues As String = "SUM(" & Amt & ")|SUM(" & Comm & ")"
        Private Const CommHeads As String = "Sale Value|Commission"

        ' The user's date preference (setUseDateInDMY): expiry dates day first when set, else month first.
        Private Shared UseDateInDMY As Boolean

        Private Shared ReadOnly Reports As New Dictionary(Of String, Global.ELDETRO.ReportDefinition)(StringComparer.OrdinalIgnoreCase)

        Shared Sub New()
            ' Sales man wise: bills
            Add("SaleReportBillAllBillBySalesMan_Main|as_BillWiseSaleReportSalesManWise_041211_Main", Lines("Bill Wise Sale By Sales Man", "sm.pname|sale.invno|sale.invdate|party.pname|sale.gross|sale.paid|" & Bal, "Sales Man|Inv No|Date|Party|Amount|Paid|Balance", SmBills, "sale.invdate", "", "sm.pname, sale.invdate, sale.invno", "", "4,5,6"))
            Add("SK_OutStandingsSalesManWise_Main", Lines("Bill Wise Outstanding By Sales Man", "sm.pname|party.pname|sale.invno|sale.invdate|sale.gross|sale.paid|" & Bal, "Sales Man|Party|Inv No|Date|Amount|Paid|Balance", SmBills, "", Bal & " > 0 AND sale.invdate <= ?", "sm.pname, party.pname, sale.invdate", "T", "4,5,6"))
            Add("Sk_BillCollectionReport_250310_Main", Lines("Bill Collection Report Sales Man Wise", "sm.pname|sale.invno|sale.invdate|party.pname|sale.gross|sale.paid|" & Bal, "Sales Man|Inv No|Date|Party|Amount|Collected|Balance", SmBills, "sale.invdate", "", "sm.pname, sale.invdate, sale.invno", "", "4,5,6"))
            Add("SK_SalesPersonAnalysisReport_Main|Sk_SalesmanSaleReport_250310_Main", Grouped("Sales Man Sale Summary", "sm.pname", "Sales Man", SmBills, "sale.invdate", "COUNT(sale.invno)|SUM(sale.gross)|SUM(sale.paid)|SUM(" & Bal & ")", "Bills|Amount|Paid|Balance"))
            Add("SK_DailySalesManReport_main|as_dailysalestracker_290712_Main", Grouped("Daily Sales Man Report", "sale.invdate|sm.pname", "Date|Sales Man", SmBills, "sale.invdate", "COUNT(sale.invno)|SUM(sale.gross)|SUM(sale.paid)", "Bills|Amount|Paid"))
            Add("SK_SalesmanBIllwise_MAIN", Lines("Sales Man / Route Wise Bill Report", "sm.pname|district.districtname|sale.invno|sale.invdate|party.pname|sale.gross", "Sales Man|Route|Inv No|Date|Party|Amount", SmBills, "sale.invdate", "", "sm.pname, district.districtname, sale.invdate, sale.invno"))
            Add("SK_SalesmanOutstandingsAnalysis_Main", Aged("Sales Man / Route Wise Outstanding", "sm.pname|district.districtname", "Sales Man|Route", SmBills))
            Add("AS_Salesman_BillSeriesWiseCollectionSheet_141211_Main", Grouped("Sales Man Daily Sale Collection Sheet", "sm.pname|sale.seriesname|sale.invdate", "Sales Man|Bill Series|Date", SmBills, "sale.invdate", "COUNT(sale.invno)|SUM(sale.gross)|SUM(sale.paid)|SUM(" & Bal & ")", "Bills|Amount|Collected|Balance"))
            Add("as_SalesmanWiseHqtrSummary_061211_Main", Grouped("Sales Man / Date / Headquarter Sale Summary", "sm.pname|sale.invdate|district.districtname", "Sales Man|Date|Headquarter", SmBills, "sale.invdate", "COUNT(sale.invno)|SUM(sale.gross)", "Bills|Amount"))
            Add("as_TopCustomerReport_031211_Main", Grouped("Top Party Analysis", "party.pname|party.city", "Party|City", SmBills, "sale.invdate", "COUNT(sale.invno)|SUM(sale.gross)", "Bills|Amount", "", "", "SUM(sale.gross) DESC"))
            Add("as_OutletTraker_290712_Main", Define("Outlet Tracker", "SELECT party.pname, party.city, sm.pname, COUNT(sale.invno), SUM(sale.gross), MAX(sale.invdate) FROM " & SmBills & " WHERE sale.invdate BETWEEN ? AND ? GROUP BY party.pname, party.city, sm.pname ORDER BY party.pname", "FT", "Party|City|Sales Man|Bills|Amount|Last Bill", "3000|1500|3000|1000|1400|1200", "3,4"))
            Add("as_RootCoverageReport_291111_Main", Define("Route Activity (Coverage) Report", "SELECT district.districtname, (SELECT COUNT(*) FROM party AS p WHERE p.partydistrict = district.districtno AND p.accounttype = 1), (SELECT COUNT(*) FROM party AS p WHERE p.partydistrict = district.districtno AND p.accounttype = 1 AND p.pcode IN (SELECT sale.pcode FROM sale WHERE sale.invdate BETWEEN ? AND ?)), (SELECT COUNT(*) FROM sale INNER JOIN party AS p ON sale.pcode = p.pcode WHERE p.partydistrict = district.districtno AND sale.invdate BETWEEN ? AND ?), (SELECT SUM(sale.gross) FROM sale INNER JOIN party AS p ON sale.pcode = p.pcode WHERE p.partydistrict = district.districtno AND sale.invdate BETWEEN ? AND ?) FROM district ORDER BY district.districtname", "FTFTFT", "Route|Parties|Parties Billed|Bills|Amount", "3000|1200|1200|1000|1400", "1,2,3,4"))
            Add("as_ExpenseReport_SaleType_State_SalesManWise_main", Grouped("Sale Type / State / Sales Man Wise Sale", "sale.invoicetype|party.state|sm.pname", "Sale Type|State|Sales Man", SmBills, "sale.invdate", "COUNT(sale.invno)|SUM(sale.gross)", "Bills|Amount"))
            Add("SK_SaleWithoutLrnoReport_Main", Lines("Sale Bills Not Having LR", "sale.invno|sale.invdate|party.pname|sale.transport|sale.gross", "Inv No|Date|Party|Transport|Amount", SmBills, "sale.invdate", "(sale.lrno Is Null OR sale.lrno = '')", "sale.invdate, sale.invno"))
            Add("Sk_RemarksReport_160510_MAIN", Lines("Remarks Report", "sale.invno|sale.invdate|party.pname|sale.gross|sale.remarks", "Inv No|Date|Party|Amount|Remarks", SmBills, "sale.invdate", "sale.remarks <> ''", "sale.invdate, sale.invno", "", "3"))
            Add("as_invoiceprintreport_200911_MAIN", Lines("Invoice Print Report", "sale.invno|sale.invdate|party.pname|sale.gross|sale.PrintCopy", "Inv No|Date|Party|Amount|Copies Printed", SmBills, "sale.invdate", "", "sale.invdate, sale.invno", "", "3"))
            Add("MR_vehiclesummary", Grouped("Vehicle Summary Report", "sale.vehicleno", "Vehicle No", SmBills, "sale.invdate", "COUNT(sale.invno)|SUM(sale.nofcases)|SUM(sale.gross)", "Bills|Cases|Amount"))
            Add("SK_MasterMonthlyReportParty|SK_MonthlyPartyReportnew_Main", Grouped("Monthly Sale Party Wise", "party.pname|Year(sale.invdate)|Month(sale.invdate)", "Party|Year|Month", SmBills, "sale.invdate", "COUNT(sale.invno)|SUM(sale.gross)", "Bills|Amount"))
            Add("SK_MasterMonthlyReportHQR_Main", Grouped("Monthly Sale Headquarter Wise", "district.districtname|Year(sale.invdate)|Month(sale.invdate)", "Headquarter|Year|Month", SmBills, "sale.invdate", "COUNT(sale.invno)|SUM(sale.gross)", "Bills|Amount"))
            Add("SK_MasterMonthlyReportAREA_Main", Grouped("Monthly Sale Area Wise", "area.areaname|Year(sale.invdate)|Month(sale.invdate)", "Area|Year|Month", SmBillsArea, "sale.invdate", "COUNT(sale.invno)|SUM(sale.gross)", "Bills|Amount"))
            Add("SK_PartySummaryReport_Main", Grouped("Party Summary", "party.pname|party.city", "Party|City", SmBills, "sale.invdate", "COUNT(sale.invno)|SUM(sale.gross)|SUM(sale.paid)|SUM(" & Bal & ")", "Bills|Amount|Paid|Balance"))
            Add("SalesRegisterPartyDetail_Main", Lines("Sale Register (Party Detail)", "sale.invno|sale.invdate|party.pname|party.city|party.bstno|sale.gross|sale.paid", "Inv No|Date|Party|City|GSTIN|Amount|Paid", SmBills, "sale.invdate", "", "sale.invdate, sale.invno", "", "5,6"))
            Add("MR_SalesRegisterR_Main", Lines("Sale Register", "sale.invno|sale.invdate|party.pname|party.bstno|sale.total|sale.prodwisetax|sale.gross", "Inv No|Date|Party|GSTIN|Taxable|Tax|Amount", SmBills, "sale.invdate", "", "sale.invdate, sale.invno", "", "4,5,6"))
            Add("MR_SalesRegisterParty_main", Grouped("Sale Register Party Wise", "party.pname|party.bstno", "Party|GSTIN", SmBills, "sale.invdate", "COUNT(sale.invno)|SUM(sale.total)|SUM(sale.prodwisetax)|SUM(sale.gross)", "Bills|Taxable|Tax|Amount"))
            Add("NK_RS_OS_Val_Report_Daywise_MAIN", Grouped("Party Outstanding Value Day Wise", "party.pname|sale.invdate", "Party|Date", SmBills, "", "COUNT(sale.invno)|SUM(" & Bal & ")", "Bills|Outstanding", Bal & " > 0 AND sale.invdate <= ?", "T"))
            Add("nk_SD_RS_MONTH_SR_Main", Grouped("Month / Sales Man / Party Wise Sale Value", "Year(sale.invdate)|Month(sale.invdate)|sm.pname|party.pname", "Year|Month|Sales Man|Party", SmBills, "sale.invdate", "COUNT(sale.invno)|SUM(sale.gross)", "Bills|Value"))
            Add("nk_RsWiseMnthwisePBbillVolVal_Main", Define("Party Wise Month Wise Bills, Volume And Value", "SELECT party.pname, b.y, b.m, COUNT(b.invno), SUM(b.qty), SUM(b.gross) FROM (SELECT sale.pcode, sale.invno, Year(sale.invdate) AS y, Month(sale.invdate) AS m, sale.gross, (SELECT SUM(saledetail.quantity) FROM saledetail WHERE saledetail.invno = sale.invno) AS qty FROM sale WHERE sale.invdate BETWEEN ? AND ?) AS b LEFT JOIN party ON b.pcode = party.pcode GROUP BY party.pname, b.y, b.m ORDER BY party.pname, b.y, b.m", "FT", "Party|Year|Month|Bills|Volume|Value", "3000|800|800|1000|1400|1400", "3,4,5"))

            ' Sales man wise: collections and returns
            Add("SK_SalesmanCollection_Main", Grouped("Sales Man Wise Collection", "sm.pname|party.pname", "Sales Man|Party", Receipts, "[money].mdate", "COUNT(moneydetail.mno)|SUM(moneydetail.cramount)", "Receipts|Amount", IsReceipt))
            Add("Sk_SalesmanwiseCollection_250310_Main|as_BillWiseCollectionReport_230911_Main", Lines("Sales Man Collection Detail", "sm.pname|[money].mno|[money].mdate|party.pname|[money].mop|[money].mopno|moneydetail.cramount", "Sales Man|Receipt No|Date|Party|Mode|Cheque No|Amount", Receipts, "[money].mdate", IsReceipt, "sm.pname, [money].mdate, [money].mno"))
            Add("Sk_HQRWiseSalesmanPayment_250310_Main", Grouped("Headquarter Wise Sales Man Collection", "district.districtname|sm.pname", "Headquarter|Sales Man", Receipts, "[money].mdate", "COUNT(moneydetail.mno)|SUM(moneydetail.cramount)", "Receipts|Amount", IsReceipt))
            Add("RG_SalesManWiseMonthlyCollection_Main", Grouped("Sales Man Wise Monthly Collection", "sm.pname|Year([money].mdate)|Month([money].mdate)", "Sales Man|Year|Month", Receipts, "[money].mdate", "SUM(moneydetail.cramount)", "Collection", IsReceipt))
            Add("NK_IncomeReportAREA_MAIN", Grouped("Area Wise Collection", "area.areaname", "Area", Receipts, "[money].mdate", "COUNT(moneydetail.mno)|SUM(moneydetail.cramount)", "Receipts|Collection", IsReceipt))
            Add("as_CurrencyTransactionReport_151011_Main", Grouped("Collection By Mode Of Payment", "[money].mop", "Mode", Receipts, "[money].mdate", "COUNT(moneydetail.mno)|SUM(moneydetail.cramount)", "Receipts|Amount", IsReceipt))
            Add("bankreport_main", Lines("Bank Copy Report", "[money].mopbank|[money].mdate|[money].mno|party.pname|[money].mopno|[money].mopdate|moneydetail.cramount", "Bank|Date|Receipt No|Party|Cheque No|Cheque Date|Amount", Receipts, "[money].mdate", IsReceipt & " AND [money].mopbank <> ''", "[money].mopbank, [money].mdate, [money].mno"))
            Add("AS_SalesManWiseSalesReport_030411_Main", Grouped("Sales Man Wise Sales Return", "sm.pname|party.pname", "Sales Man|Party", CreditBills, "credit.creditdate", "COUNT(credit.creditno)|SUM(credit.gross)", "Returns|Amount"))
            Add("NK_SALESMANLEDGER_MAIN", Define("Sales Man Wise Ledger", "SELECT sm.pname, l.ldate, l.ltype, l.lno, party.pname, l.dr, l.cr FROM ((SELECT sale.salespersonno AS smno, sale.pcode, sale.invdate AS ldate, 'Sale' AS ltype, sale.invno AS lno, sale.gross AS dr, 0 AS cr FROM sale WHERE sale.invdate BETWEEN ? AND ? UNION ALL SELECT credit.salespersonno, credit.pcode, credit.creditdate, 'Sale Return', credit.creditno, 0, credit.gross FROM credit WHERE credit.creditdate BETWEEN ? AND ? UNION ALL SELECT [money].salespersonno, moneydetail.pcode, [money].mdate, 'Receipt', [money].mno, 0, moneydetail.cramount FROM moneydetail INNER JOIN [money] ON moneydetail.mno = [money].mno WHERE moneydetail.acctype = 'Cr' AND [money].mdate BETWEEN ? AND ?) AS l LEFT JOIN party AS sm ON l.smno = sm.pcode) LEFT JOIN party ON l.pcode = party.pcode ORDER BY sm.pname, l.ldate, l.lno", "FTFTFT", "Sales Man|Date|Type|No|Party|Debit|Credit", "3000|1100|1200|1000|3000|1400|1400", "5,6"))

            ' Sales man wise: lines by company, product, party, headquarter
            Add("Sk_CompanySalesSalesmanWise_Main", Grouped("Company Wise Sale Sales Man Wise", "sm.pname|comp.pname", "Sales Man|Company", SmLines, "sale.invdate", "SUM(saledetail.quantity)|SUM(" & Amt & ")", "Qty|Amount"))
            Add("SalesManProdCompReport_MAIN", Grouped("All Sales Man Company / Product Sale", "sm.pname|comp.pname|product.pname", "Sales Man|Company|Product", SmLines, "sale.invdate", "SUM(saledetail.quantity)|SUM(saledetail.freequantity)|SUM(" & Amt & ")", "Qty|Free|Amount"))
            Add("ProfitBillWiseSalesExe_Main", Grouped("Bill Wise Profit By Sales Man", "sm.pname|sale.invno|sale.invdate|party.pname", "Sales Man|Inv No|Date|Party", SmLines, "sale.invdate", ProfitValues, ProfitHeads))
            Add("ProductChallan_MAIN", Grouped("Sales Man Challan (Loading) Format", "sm.pname|product.pname", "Sales Man|Product", SmLines, "sale.invdate", "SUM(saledetail.quantity)|SUM(saledetail.freequantity)|SUM(" & Amt & ")", "Qty|Free|Amount"))
            Add("ProductLedgerBySalesMan_Time_Main", Grouped("Road Challan", "sm.pname|sale.invdate|product.pname", "Sales Man|Date|Product", SmLines, "sale.invdate", "SUM(saledetail.quantity)|SUM(saledetail.freequantity)", "Qty|Free"))
            Add("Sk_HQRMBODetailReport_MAIN", Grouped("Headquarter Wise MBO Report", "district.districtname|product.pname", "Headquarter|Product", SmLines, "sale.invdate", "SUM(saledetail.quantity)|SUM(saledetail.freequantity)|SUM(" & Amt & ")", "Qty|Free|Amount"))
            Add("SK_PartyWiseQtyWiseSaleReport_MAIN", Grouped("Party Wise / Qty Wise Sale Report", "party.pname|product.pname", "Party|Product", SmLines, "sale.invdate", "SUM(saledetail.quantity)|SUM(saledetail.freequantity)", "Qty|Free"))
            Add("Sk_ProductWiseSalesmanSale_250310_MAIN", Grouped("Sales Man By Product", "product.pname|sm.pname", "Product|Sales Man", SmLines, "sale.invdate", "SUM(saledetail.quantity)|SUM(" & Amt & ")", "Qty|Amount"))
            Add("SK_SalesReportSalesMan_MAIN", Grouped("Sales Man Product Wise Sale", "sm.pname|product.pname", "Sales Man|Product", SmLines, "sale.invdate", "SUM(saledetail.quantity)|SUM(" & Amt & ")", "Qty|Amount"))
            Add("SK_SalemanPartyProdReport_250310_Main", Grouped("Sales Man / Headquarter / Party / Product", "sm.pname|district.districtname|party.pname|product.pname", "Sales Man|Headquarter|Party|Product", SmLines, "sale.invdate", "SUM(saledetail.quantity)|SUM(" & Amt & ")", "Qty|Amount"))
            Add("as_SalesmanHqtrCompanySummary_Main", Grouped("Sales Man / Headquarter / Company Summary", "sm.pname|district.districtname|comp.pname", "Sales Man|Headquarter|Company", SmLines, "sale.invdate", "SUM(saledetail.quantity)|SUM(" & Amt & ")", "Qty|Amount"))
            Add("AS_SaleSummary_SalesMan_Hqtr_Party_MRPWise_241111_Main", Grouped("Sales Man / Headquarter / Party MRP Wise Sale", "sm.pname|district.districtname|party.pname", "Sales Man|Headquarter|Party", SmLines, "sale.invdate", "SUM(saledetail.quantity * IIf(saledetail.mrp Is Null, 0, saledetail.mrp))|SUM(" & Amt & ")", "MRP Value|Sale Value"))
            Add("AS_sm_hqtr_party_WiseProfitAnalysis_271111_Main", Grouped("Sales Man / Headquarter / Party Net Sale", "sm.pname|district.districtname|party.pname", "Sales Man|Headquarter|Party", SmLines, "sale.invdate", ProfitValues, ProfitHeads))
            Add("as_SaleReportHqtr_ProductGroupWise_191111_Main", Grouped("Sale Headquarter / Party / Group Report", "district.districtname|party.pname|product.groupname", "Headquarter|Party|Group", SmLines, "sale.invdate", "SUM(saledetail.quantity)|SUM(" & Amt & ")", "Qty|Amount"))
            Add("as_SaleReportInMonthBasis_301111_Main", Grouped("Sales Man / Headquarter / Party Brand Qty Sale (Monthly)", "sm.pname|district.districtname|party.pname|comp.pname|Year(sale.invdate)|Month(sale.invdate)", "Sales Man|Headquarter|Party|Brand|Year|Month", SmLines, "sale.invdate", "SUM(saledetail.quantity)|SUM(saledetail.freequantity)", "Qty|Free"))
            Add("AS_BrandWiseMonthlyReport_201111_Main", Grouped("Brand / Sales Man / Headquarter / Party Sale (Monthly)", "comp.pname|sm.pname|district.districtname|party.pname|Year(sale.invdate)|Month(sale.invdate)", "Brand|Sales Man|Headquarter|Party|Year|Month", SmLines, "sale.invdate", "SUM(saledetail.quantity)|SUM(" & Amt & ")", "Qty|Amount"))
            Add("AS_SaleReport_Party_BrandWise_231111_Main", Grouped("Brand Party Wise Sale", "party.pname|comp.pname", "Party|Brand", SmLines, "sale.invdate", "SUM(saledetail.quantity)|SUM(" & Amt & ")", "Qty|Amount"))
            Add("AS_CompanyPartyWiseSaleSummary_241111_Main", Grouped("Billing Trend Company / Party Wise", "comp.pname|party.pname", "Company|Party", SmLines, "sale.invdate", "COUNT(saledetail.invno)|SUM(saledetail.quantity)|SUM(" & Amt & ")", "Lines|Qty|Amount"))
            Add("as_SalesVsCompanyVsSalesMan_111211_Main", Define("Contribution Report Company / Sales Man", "SELECT comp.pname, sm.pname, SUM(" & Amt & "), SUM(" & Amt & ") * 100 / (SELECT SUM(saledetail.quantity * saledetail.rate) FROM saledetail INNER JOIN sale ON saledetail.invno = sale.invno WHERE sale.invdate BETWEEN ? AND ?) FROM " & SmLines & " WHERE sale.invdate BETWEEN ? AND ? GROUP BY comp.pname, sm.pname ORDER BY comp.pname, sm.pname", "FTFT", "Company|Sales Man|Amount|Contribution %", "3000|3000|1400|1200", "2,3"))
            Add("AS_ContributionAnalysisPartyVsCompany_Report_121211_MAIN", Define("Contribution Report Party / Company", "SELECT party.pname, comp.pname, SUM(" & Amt & "), SUM(" & Amt & ") * 100 / (SELECT SUM(saledetail.quantity * saledetail.rate) FROM saledetail INNER JOIN sale ON saledetail.invno = sale.invno WHERE sale.invdate BETWEEN ? AND ?) FROM " & SmLines & " WHERE sale.invdate BETWEEN ? AND ? GROUP BY party.pname, comp.pname ORDER BY party.pname, comp.pname", "FTFT", "Party|Company|Amount|Contribution %", "3000|3000|1400|1200", "2,3"))
            Add("as_MonthExecutiveProductGroupWiseSummary_Main", Grouped("Executive / Group Sale Summary", "sm.pname|product.groupname|Year(sale.invdate)|Month(sale.invdate)", "Sales Man|Group|Year|Month", SmLines, "sale.invdate", "SUM(saledetail.quantity)|SUM(" & Amt & ")", "Qty|Amount"))
            Add("as_MonthExecutiveProductGroupWiseSummary_TE", Define("Executive / Group Sale And Transfer Summary", "SELECT sm.pname, product.groupname, Year(t.tdate), Month(t.tdate), SUM(t.qty), SUM(t.amt) FROM ((SELECT sale.salespersonno AS smno, saledetail.pno1, sale.invdate AS tdate, saledetail.quantity AS qty, saledetail.quantity * saledetail.rate AS amt FROM saledetail INNER JOIN sale ON saledetail.invno = sale.invno WHERE sale.invdate BETWEEN ? AND ? UNION ALL SELECT transferout.salespersonno, transferoutdetail.pno1, transferout.invdate, transferoutdetail.quantity, transferoutdetail.quantity * transferoutdetail.rate FROM transferoutdetail INNER JOIN transferout ON transferoutdetail.invno = transferout.invno WHERE transferout.invdate BETWEEN ? AND ?) AS t INNER JOIN product ON t.pno1 = product.pno1) LEFT JOIN party AS sm ON t.smno = sm.pcode GROUP BY sm.pname, product.groupname, Year(t.tdate), Month(t.tdate) ORDER BY sm.pname, product.groupname, Year(t.tdate), Month(t.tdate)", "FTFT", "Sales Man|Group|Year|Month|Qty|Amount", "3000|2000|800|800|1400|1400", "4,5"))
            Add("SK_DailySaleTransferReport_main", Define("Sales Man / Group Wise Sale And Transfer", "SELECT t.tdate, sm.pname, product.groupname, SUM(t.qty), SUM(t.amt) FROM ((SELECT sale.salespersonno AS smno, saledetail.pno1, sale.invdate AS tdate, saledetail.quantity AS qty, saledetail.quantity * saledetail.rate AS amt FROM saledetail INNER JOIN sale ON saledetail.invno = sale.invno WHERE sale.invdate BETWEEN ? AND ? UNION ALL SELECT transferout.salespersonno, transferoutdetail.pno1, transferout.invdate, transferoutdetail.quantity, transferoutdetail.quantity * transferoutdetail.rate FROM transferoutdetail INNER JOIN transferout ON transferoutdetail.invno = transferout.invno WHERE transferout.invdate BETWEEN ? AND ?) AS t INNER JOIN product ON t.pno1 = product.pno1) LEFT JOIN party AS sm ON t.smno = sm.pcode GROUP BY t.tdate, sm.pname, product.groupname ORDER BY t.tdate, sm.pname, product.groupname", "FTFT", "Date|Sales Man|Group|Qty|Amount", "1100|3000|2000|1400|1400", "3,4"))
            Add("Nk_Co_SDSKUwiseMnthwiseValVol_Main", Grouped("Company / SKU Month Wise Volume And Value", "comp.pname|product.pname|Year(sale.invdate)|Month(sale.invdate)", "Company|Product|Year|Month", SmLines, "sale.invdate", "SUM(saledetail.quantity)|SUM(" & Amt & ")", "Volume|Value"))
            Add("nk_SD_RS_MONTHWISE_SRRSVOL_Main", Grouped("Month / Sales Man / Party Wise Volume", "Year(sale.invdate)|Month(sale.invdate)|sm.pname|party.pname", "Year|Month|Sales Man|Party", SmLines, "sale.invdate", "SUM(saledetail.quantity)|SUM(saledetail.freequantity)", "Volume|Free"))
            Add("NK_SDRS_DepotMnthSKUwseValVol_Main", Grouped("Depot / Month / SKU Wise Volume And Value", "saledetail.godownname|Year(sale.invdate)|Month(sale.invdate)|product.pname", "Depot|Year|Month|Product", SmLines, "sale.invdate", "SUM(saledetail.quantity)|SUM(" & Amt & ")", "Volume|Value"))
            Add("SK_SchemeLedger_MAIN|NK_SchemeDiff_Main", Lines("Scheme Ledger Bill Wise", "sale.invno|sale.invdate|party.pname|product.pname|product.scheme1|saledetail.quantity|saledetail.freequantity", "Inv No|Date|Party|Product|Scheme|Qty|Free", SmLines, "sale.invdate", "saledetail.freequantity > 0", "sale.invdate, sale.invno", "", "5,6"))
            Add("FreeRplDiscountReport_MAIN", Grouped("Scheme Ledger Product Wise (Free / Replacement / Discount)", "product.pname", "Product", SmLines, "sale.invdate", "SUM(saledetail.quantity)|SUM(saledetail.freequantity)|SUM(saledetail.repqty)|SUM(saledetail.discount)", "Qty|Free|Replacement|Discount"))
            Add("RG_SchemeVerifying", Grouped("Scheme Verifying Report", "product.pname|product.scheme1|product.scheme2", "Product|Scheme 1|Scheme 2", SmLines, "sale.invdate", "SUM(saledetail.quantity)|SUM(saledetail.freequantity)", "Qty|Free Given"))
            Add("Form11Registers", Grouped("Party Wise CS Point", "party.pname", "Party", SmLines, "sale.invdate", "SUM(saledetail.quantity)|SUM(saledetail.quantity * IIf(product.Cspoint Is Null, 0, product.Cspoint))", "Qty|CS Points"))
            Add("NK_MOST_FASTMOVINGREPORT_Main", Grouped("Most Fast Moving Products", "product.pname", "Product", SmLines, "sale.invdate", "COUNT(saledetail.invno)|SUM(saledetail.quantity)|SUM(" & Amt & ")", "Lines|Qty|Amount", "", "", "SUM(saledetail.quantity) DESC"))
            Add("NK_SALEOUTSTANDING_COMPANY_MONTH_Main", Grouped("Sale Outstanding Company / Month Wise", "comp.pname|Year(sale.invdate)|Month(sale.invdate)", "Company|Year|Month", SmLines, "", "SUM(IIf(sale.gross = 0, 0, " & Amt & " * " & Bal & " / sale.gross))", "Outstanding", Bal & " > 0 AND sale.invdate <= ?", "T"))

            ' Commission on sale (the product's commission %)
            Add("SK_SalesCoMMissionCompGroupWise_MAIN", Grouped("Sales Commission Company / Group Wise", "comp.pname|product.groupname", "Company|Group", SmLines, "sale.invdate", CommValues, CommHeads))
            Add("SK_SalesCoMMissionPartyWise_Main", Grouped("Sales Commission Product Wise", "product.pname", "Product", SmLines, "sale.invdate", CommValues, CommHeads))
            Add("SK_SalesmanBillWiseComReport_050408_MAIN", Grouped("Sales Man Commission Bill Wise", "sm.pname|sale.invno|sale.invdate|party.pname", "Sales Man|Inv No|Date|Party", SmLines, "sale.invdate", CommValues, CommHeads))
            Add("SK_SalesmanBillWiseComReport_050408PARTY_main", Grouped("Sales Man Commission Party Wise", "sm.pname|party.pname", "Sales Man|Party", SmLines, "sale.invdate", CommValues, CommHeads))
            Add("SK_SalesmanWiseComReportSuMMary_050408_MAIN", Grouped("Sales Man Commission Summary", "sm.pname", "Sales Man", SmLines, "sale.invdate", CommValues, CommHeads))

            ' Level wise (the product's level 4)
            Add("Sk_HQRCompLevelProdSale_280510_MAIN", Grouped("Level Wise Company Sale", "comp.pname|prodlevel4.sname|product.pname", "Company|Level|Product", LevelLines, "sale.invdate", "SUM(saledetail.quantity)|SUM(" & Amt & ")", "Qty|Amount"))
            Add("Sk_HQRLevelPartySale_280510_main", Grouped("Level Wise Headquarter / Party Sale", "district.districtname|party.pname|prodlevel4.sname", "Headquarter|Party|Level", LevelLines, "sale.invdate", "SUM(saledetail.quantity)|SUM(" & Amt & ")", "Qty|Amount"))
            Add("Sk_HQRLevelProdSale_280510_main", Grouped("Level Wise Headquarter / Product Sale", "district.districtname|prodlevel4.sname|product.pname", "Headquarter|Level|Product", LevelLines, "sale.invdate", "SUM(saledetail.quantity)|SUM(" & Amt & ")", "Qty|Amount"))
            Add("Sk_SalesmanCompLevelProdSale_280510_MAIN", Grouped("Level Wise Sales Man / Company Sale", "sm.pname|comp.pname|prodlevel4.sname", "Sales Man|Company|Level", LevelLines, "sale.invdate", "SUM(saledetail.quantity)|SUM(" & Amt & ")", "Qty|Amount"))
            Add("Sk_SalesmanLevelPartySale_280510_main", Grouped("Level Wise Sales Man / Party Sale", "sm.pname|party.pname|prodlevel4.sname", "Sales Man|Party|Level", LevelLines, "sale.invdate", "SUM(saledetail.quantity)|SUM(" & Amt & ")", "Qty|Amount"))
            Add("Sk_SalesmanLevelProdSale_280510_Main", Grouped("Level Wise Sales Man / Product Sale", "sm.pname|prodlevel4.sname|product.pname", "Sales Man|Level|Product", LevelLines, "sale.invdate", "SUM(saledetail.quantity)|SUM(" & Amt & ")", "Qty|Amount"))
            Add("Sk_SalesmanLevelProdSaleParty_280510_Main", Grouped("Level Wise Sales Man / Party / Product Sale", "sm.pname|party.pname|prodlevel4.sname|product.pname", "Sales Man|Party|Level|Product", LevelLines, "sale.invdate", "SUM(saledetail.quantity)|SUM(" & Amt & ")", "Qty|Amount"))
            Add("NK_LableWiseSale_Main", Lines("Level Wise Sale Bill Copy", "prodlevel4.sname|sale.invno|sale.invdate|party.pname|product.pname|saledetail.quantity|saledetail.freequantity|" & Amt, "Level|Inv No|Date|Party|Product|Qty|Free|Amount", LevelLines, "sale.invdate", "", "prodlevel4.sname, sale.invdate, sale.invno", "", "5,6,7"))

            ' Company, party and month wise sale (Extra1New)
            Add("CompProductWiseSaleReportCompany_All_Main", Grouped("Monthly Company / Product Sale", "comp.pname|product.pname|Year(sale.invdate)|Month(sale.invdate)", "Company|Product|Year|Month", SmLines, "sale.invdate", "SUM(saledetail.quantity)|SUM(" & Amt & ")", "Qty|Amount"))
            Add("SK_CompanyPartySaleReport_main", Grouped("Company / Party Sale Summary", "comp.pname|party.pname", "Company|Party", SmLines, "sale.invdate", "SUM(saledetail.quantity)|SUM(" & Amt & ")", "Qty|Amount"))
            Add("SK_PartyCompReport_Main", Grouped("Party / Company Sale", "party.pname|comp.pname", "Party|Company", SmLines, "sale.invdate", "SUM(saledetail.quantity)|SUM(" & Amt & ")", "Qty|Amount"))
            Add("SK_CompPartyProductReport_Main", Grouped("Company / Party / Product Sale", "comp.pname|party.pname|product.pname", "Company|Party|Product", SmLines, "sale.invdate", "SUM(saledetail.quantity)|SUM(" & Amt & ")", "Qty|Amount"))
            Add("SK_MonthlyCompanyReport_MAIN", Grouped("Company Wise Monthly Sale", "comp.pname|Year(sale.invdate)|Month(sale.invdate)", "Company|Year|Month", SmLines, "sale.invdate", "SUM(saledetail.quantity)|SUM(" & Amt & ")", "Qty|Amount"))
            Add("SK_SaleReportCompHqrPartyDetail_MAIN", Grouped("Sale Report Company / Headquarter / Party / Product", "comp.pname|district.districtname|party.pname|product.pname", "Company|Headquarter|Party|Product", SmLines, "sale.invdate", "SUM(saledetail.quantity)|SUM(saledetail.freequantity)|SUM(" & Amt & ")", "Qty|Free|Amount"))
            Add("SK_SaleReportCompHqrPartySuMMary_MAIN", Grouped("Sale Report Company / Headquarter / Party Summary", "comp.pname|district.districtname|party.pname", "Company|Headquarter|Party", SmLines, "sale.invdate", "SUM(saledetail.quantity)|SUM(" & Amt & ")", "Qty|Amount"))
            Add("SK_CompanyProfitReport_MAIN", Grouped("Profit From Company", "comp.pname", "Company", SmLines, "sale.invdate", ProfitValues, ProfitHeads))
            Add("SalesRegister_main", Lines("Sale Register (Multi Discount)", "sale.invno|sale.invdate|party.pname|product.pname|saledetail.quantity|saledetail.rate|saledetail.discount1|saledetail.discount2|saledetail.discount3|saledetail.discount4|saledetail.amount", "Inv No|Date|Party|Product|Qty|Rate|Disc 1 %|Disc 2 %|Disc 3 %|Disc 4 %|Amount", SmLines, "sale.invdate", "", "sale.invdate, sale.invno", "", "4,10"))
            Add("MR_GPDetail_Main", Lines("Invoice Detail", "sale.invno|sale.invdate|party.pname|product.pname|saledetail.batchno|saledetail.quantity|saledetail.freequantity|saledetail.rate|saledetail.taxper|saledetail.tax|saledetail.amount", "Inv No|Date|Party|Product|Batch|Qty|Free|Rate|Tax %|Tax|Amount", SmLines, "sale.invdate", "", "sale.invdate, sale.invno", "", "5,6,9,10"))
            Add("MR_ExtractRegister_Main", Grouped("Extract Register", "sale.invdate|product.groupname|product.pname", "Date|Group|Product", SmLines, "sale.invdate", "SUM(saledetail.quantity)|SUM(saledetail.freequantity)|SUM(" & Amt & ")", "Qty|Free|Amount"))
            Add("ledgerpartywise_Main_p", Lines("Party Ledger With Product Detail", "party.pname|sale.invdate|sale.invno|product.pname|saledetail.quantity|saledetail.rate|" & Amt, "Party|Date|Inv No|Product|Qty|Rate|Amount", SmLines, "sale.invdate", "", "party.pname, sale.invdate, sale.invno", "", "4,6"))
            Add("SK_MonthlyReport_Main", Define("Monthly Sale And Purchase", "SELECT t.y, t.m, SUM(t.s), SUM(t.p) FROM (SELECT Year(sale.invdate) AS y, Month(sale.invdate) AS m, sale.gross AS s, 0 AS p FROM sale WHERE sale.invdate BETWEEN ? AND ? UNION ALL SELECT Year(purchase.sdate), Month(purchase.sdate), 0, purchase.gross FROM purchase WHERE purchase.sdate BETWEEN ? AND ?) AS t GROUP BY t.y, t.m ORDER BY t.y, t.m", "FTFT", "Year|Month|Sale|Purchase", "800|800|1400|1400", "2,3"))

            ' GST
            Add("RG_CommodityWiseSale_Main", Grouped("Commodity (Tax Rate) Wise Sale", "saledetail.taxper", "Tax %", SmLines, "sale.invdate", "SUM(" & Amt & ")|SUM(saledetail.tax)", "Taxable Amount|Tax"))
            Add("RG_HSNBillCopyDateWise_Main", Lines("HSN Bill Copy Date Wise", "sale.invdate|sale.invno|saledetail.HSNCODE|product.pname|saledetail.quantity|saledetail.taxper|" & Amt & "|saledetail.tax", "Date|Inv No|HSN|Product|Qty|Tax %|Taxable|Tax", SmLines, "sale.invdate", "", "sale.invdate, sale.invno", "", "4,6,7"))
            Add("MR_GstInputOutput_Main", Define("GST Input / Output On Sale Basis", "SELECT t.rate, SUM(t.stax), SUM(t.ptax), SUM(t.stax) - SUM(t.ptax) FROM (SELECT saledetail.taxper AS rate, saledetail.tax AS stax, 0 AS ptax FROM saledetail INNER JOIN sale ON saledetail.invno = sale.invno WHERE sale.invdate BETWEEN ? AND ? UNION ALL SELECT purchasedetail.taxper, 0, purchasedetail.tax FROM purchasedetail INNER JOIN purchase ON purchasedetail.sno = purchase.sno WHERE purchase.sdate BETWEEN ? AND ?) AS t GROUP BY t.rate ORDER BY t.rate", "FTFT", "Tax %|Output Tax|Input Tax|Payable", "1000|1400|1400|1400", "1,2,3"))

            ' Purchases and orders
            Add("PurchaseRegisterAccount_MAIN|MR_PurchaseRegisterR_MAIN", Lines("Purchase Register", "purchase.sno|purchase.sdate|party.pname|party.bstno|purchase.invno|purchase.invdate|purchase.prodtax|purchase.gross", "Entry No|Date|Supplier|GSTIN|Bill No|Bill Date|Tax|Amount", PurBills, "purchase.sdate", "", "purchase.sdate, purchase.sno", "", "6,7"))
            Add("PurchaseRegisterSingleCompany_Main", Lines("Purchase Register (Supplier Detail)", "party.pname|purchase.sno|purchase.sdate|purchase.invno|purchase.invdate|purchase.gross|purchase.paid|" & PBal, "Supplier|Entry No|Date|Bill No|Bill Date|Amount|Paid|Balance", PurBills, "purchase.sdate", "", "party.pname, purchase.sdate, purchase.sno", "", "5,6,7"))
            Add("MR_PurchaseRegisterParty_main", Grouped("Purchase Register Supplier Wise", "party.pname|party.bstno", "Supplier|GSTIN", PurBills, "purchase.sdate", "COUNT(purchase.sno)|SUM(purchase.prodtax)|SUM(purchase.gross)", "Bills|Tax|Amount"))
            Add("PurchaseReportProductBySupplier_MAIN", Grouped("Product Wise Purchase (Supplier Detail)", "product.pname|party.pname", "Product|Supplier", PurLines, "purchase.sdate", "SUM(purchasedetail.qtybilled)|SUM(purchasedetail.qtyfree)|SUM(" & PurAmt & ")", "Qty|Free|Amount"))
            Add("SupplierProductByPurchaseMULTI_Main", Grouped("Purchase Company / Product Wise (Year Wise)", "comp.pname|product.pname|Year(purchase.sdate)", "Company|Product|Year", PurLines, "purchase.sdate", "SUM(purchasedetail.qtybilled)|SUM(" & PurAmt & ")", "Qty|Amount"))
            Add("Sk_PurProductDetailSno_100909_main", Lines("Purchase Product Detail", "purchase.sno|purchase.sdate|party.pname|product.pname|purchasedetail.batchno|purchasedetail.expdate|purchasedetail.qtybilled|purchasedetail.qtyfree|purchasedetail.purchaserate|purchasedetail.mrp|" & PurAmt, "Entry No|Date|Supplier|Product|Batch|Expiry|Qty|Free|Rate|MRP|Amount", PurLines, "purchase.sdate", "", "purchase.sdate, purchase.sno", "", "6,7,10"))
            ' Expiry month first (MM/yyyy) unless the user's day-month-year preference is set.
            Add("Sk_PurProductDetailSno_100909_main#MY", Lines("Purchase Product Detail", "purchase.sno|purchase.sdate|party.pname|product.pname|purchasedetail.batchno|" & ExpiryMonthYear("purchasedetail.expdate") & "|purchasedetail.qtybilled|purchasedetail.qtyfree|purchasedetail.purchaserate|purchasedetail.mrp|" & PurAmt, "Entry No|Date|Supplier|Product|Batch|Expiry|Qty|Free|Rate|MRP|Amount", PurLines, "purchase.sdate", "", "purchase.sdate, purchase.sno", "", "6,7,10"))
            Add("AS_ProductWiseDebitNoteRegister_090311_MAIN", Grouped("Purchase Return Product / Company Wise", "comp.pname|product.pname", "Company|Product", DebitLines, "debit.creditdate", "SUM(debitdetail.quantity)|SUM(debitdetail.quantityfree)|SUM(debitdetail.amount)", "Qty|Free|Amount"))
            Add("SK_PartySaleTranSferOutReport_Main", Define("Party Wise Sale And Transfer Bill Detail", "SELECT party.pname, t.ttype, t.tno, t.tdate, t.amt FROM (SELECT sale.pcode, 'Sale' AS ttype, sale.invno AS tno, sale.invdate AS tdate, sale.gross AS amt FROM sale WHERE sale.invdate BETWEEN ? AND ? UNION ALL SELECT transferout.pcode, 'Transfer Out', transferout.invno, transferout.invdate, transferout.gross FROM transferout WHERE transferout.invdate BETWEEN ? AND ?) AS t LEFT JOIN party ON t.pcode = party.pcode ORDER BY party.pname, t.tdate, t.tno", "FTFT", "Party|Type|Inv No|Date|Amount", "3000|1300|1200|1100|1400", "4"))
            Add("SK_PartyPurchTranSferInReport_Main", Define("Supplier Wise Purchase And Transfer In Bill Detail", "SELECT party.pname, t.ttype, t.tno, t.tdate, t.amt FROM (SELECT purchase.pcode, 'Purchase' AS ttype, purchase.sno AS tno, purchase.sdate AS tdate, purchase.gross AS amt FROM purchase WHERE purchase.sdate BETWEEN ? AND ? UNION ALL SELECT transferin.pcode, 'Transfer In', transferin.sno, transferin.sdate, transferin.Gross FROM transferin WHERE transferin.sdate BETWEEN ? AND ?) AS t LEFT JOIN party ON t.pcode = party.pcode ORDER BY party.pname, t.tdate, t.tno", "FTFT", "Supplier|Type|Entry No|Date|Amount", "3000|1300|1200|1100|1400", "4"))
            Add("As_PurchaseOrderReport_200511_MAIN", Lines("Purchase Order Report", "companyorder.sno|companyorder.[date]|party.pname|product.pname|companyorderdetail.quantity|companyorderdetail.free|companyorderdetail.rate|companyorderdetail.quantity * companyorderdetail.rate", "Order No|Date|Supplier|Product|Qty|Free|Rate|Amount", CoOrderLines, "companyorder.[date]", "", "companyorder.[date], companyorder.sno", "", "4,5,7"))
            Add("As_PurchasePendingOrderReport_220511_main", Lines("Purchase Pending Order Report", "companyorder.sno|companyorder.[date]|party.pname|product.pname|companyorderdetail.quantity|companyorderdetail.ReleaseQty|companyorderdetail.quantity - IIf(companyorderdetail.ReleaseQty Is Null, 0, companyorderdetail.ReleaseQty)", "Order No|Date|Supplier|Product|Ordered|Received|Pending", CoOrderLines, "companyorder.[date]", "companyorderdetail.quantity - IIf(companyorderdetail.ReleaseQty Is Null, 0, companyorderdetail.ReleaseQty) > 0", "companyorder.[date], companyorder.sno", "", "4,5,6"))
            Add("NK_CompanyProductwise220713_Main", Grouped("Purchase Order Company / Product Wise", "comp.pname|product.pname", "Company|Product", CoOrderLines, "companyorder.[date]", "SUM(companyorderdetail.quantity)|SUM(companyorderdetail.free)|SUM(companyorderdetail.ReleaseQty)", "Ordered|Free|Received"))
            Add("NK_OrderinBillwise210713_Main", Grouped("Sale Order Bill Wise", "orderin.sno|orderin.[date]|party.pname", "Order No|Date|Party", OrderLines, "orderin.[date]", "SUM(orderindetail.quantity)|SUM(orderindetail.ReleaseQty)|SUM(orderindetail.quantity * orderindetail.rate)", "Ordered|Supplied|Amount"))
            Add("NK_OrderinProductwise220713_Main", Grouped("Sale Order Product Wise", "product.pname", "Product", OrderLines, "orderin.[date]", "SUM(orderindetail.quantity)|SUM(orderindetail.free)|SUM(orderindetail.ReleaseQty)", "Ordered|Free|Supplied"))
            Add("NK_PRODUCT_WISE_RETURN_SUPPLIER_MAIN", Grouped("Product Wise Replacement Return To Supplier", "party.pname|product.pname", "Supplier|Product", RplOutLines, "replaceout.invdate", "SUM(replaceoutdetail.quantity)|SUM(replaceoutdetail.amount)", "Qty|Amount"))

            ' Outstanding, interest, balances
            Add("NK_AgeOutMASTERParty_MAIN", Aged("Master Outstanding (Age Wise)", "district.districtname|party.pname", "Headquarter|Party", SmBills))
            Add("AgeOutState_main", Aged("State Wise Outstanding (Age Wise)", "party.state", "State", SmBills))
            Add("SK_HeadQtrOutstandings_NOV2009_main", Grouped("Party / Headquarter Outstanding", "district.districtname|party.pname", "Headquarter|Party", SmBills, "", "COUNT(sale.invno)|SUM(" & Bal & ")", "Bills|Outstanding", Bal & " > 0 AND sale.invdate <= ?", "T"))
            Add("NK_interest_DueDate_Main", Define("Outstanding Interest Calculation", "SELECT party.pname, sale.invno, sale.invdate, sale.duedate, " & Bal & ", DateDiff('d', IIf(sale.duedate Is Null, sale.invdate, sale.duedate), ?), " & Bal & " * IIf(party.interestrate Is Null, 0, party.interestrate) * DateDiff('d', IIf(sale.duedate Is Null, sale.invdate, sale.duedate), ?) / 36500 FROM " & SmBills & " WHERE " & Bal & " > 0 AND sale.invdate <= ? AND DateDiff('d', IIf(sale.duedate Is Null, sale.invdate, sale.duedate), ?) > 0 ORDER BY party.pname, sale.invdate", "TTTT", "Party|Inv No|Date|Due Date|Balance|Days Over|Interest", "3000|1200|1100|1100|1400|900|1400", "4,6"))
            Add("NK_interest_PURCHASE_Main", Define("Purchase Outstanding Interest Calculation", "SELECT party.pname, purchase.sno, purchase.sdate, purchase.duedate, " & PBal & ", DateDiff('d', IIf(purchase.duedate Is Null, purchase.sdate, purchase.duedate), ?), " & PBal & " * IIf(party.interestrate Is Null, 0, party.interestrate) * DateDiff('d', IIf(purchase.duedate Is Null, purchase.sdate, purchase.duedate), ?) / 36500 FROM " & PurBills & " WHERE " & PBal & " > 0 AND purchase.sdate <= ? AND DateDiff('d', IIf(purchase.duedate Is Null, purchase.sdate, purchase.duedate), ?) > 0 ORDER BY party.pname, purchase.sdate", "TTTT", "Supplier|Entry No|Date|Due Date|Balance|Days Over|Interest", "3000|1200|1100|1100|1400|900|1400", "4,6"))
            Add("TrailBalanceHqtr_Main", Define("Party Summary Headquarter Wise (Balances)", "SELECT district.districtname, party.pname, IIf(" & Global.ELDETRO.ReportLibraryBuilders.PartyBalance & " > 0, " & Global.ELDETRO.ReportLibraryBuilders.PartyBalance & ", 0), IIf(" & Global.ELDETRO.ReportLibraryBuilders.PartyBalance & " < 0, 0 - " & Global.ELDETRO.ReportLibraryBuilders.PartyBalance & ", 0) FROM (party LEFT JOIN " & Global.ELDETRO.ReportLibraryBuilders.BalanceAtEnd & " ON party.pcode = bal.pcode) LEFT JOIN district ON party.partydistrict = district.districtno WHERE party.accounttype = 1 ORDER BY district.districtname, party.pname", "T", "Headquarter|Party|Debit|Credit", "3000|3000|1400|1400", "2,3"))
            Add("NK_UN_TRANSACTED_PARTY_MAIN", Define("Non Transacted Parties", "SELECT party.pname, party.city, party.phone1 FROM party WHERE party.accounttype = 1 AND party.pcode NOT IN (SELECT sale.pcode FROM sale WHERE sale.invdate BETWEEN ? AND ?) ORDER BY party.pname", "FT", "Party|City|Phone", "3000|1500|1500"))

            ' Accounts special: money, vouchers, banks
            Add("Sk_CashFlow_240310_main", Define("Cash Flow", "SELECT t.fdate, SUM(t.rin), SUM(t.pout), SUM(t.rin) - SUM(t.pout) FROM (SELECT [money].mdate AS fdate, moneydetail.cramount AS rin, 0 AS pout FROM moneydetail INNER JOIN [money] ON moneydetail.mno = [money].mno WHERE moneydetail.acctype = 'Cr' AND [money].mdate BETWEEN ? AND ? UNION ALL SELECT voucher.mdate, 0, voucherdetail.dramount FROM voucherdetail INNER JOIN voucher ON voucherdetail.mno = voucher.mno WHERE voucherdetail.acctype = 'Dr' AND voucher.mdate BETWEEN ? AND ?) AS t GROUP BY t.fdate ORDER BY t.fdate", "FTFT", "Date|Receipts|Payments|Net", "1100|1400|1400|1400", "1,2,3"))
            Add("SK_VoucherReportCheque_MAIN", Lines("Cheque Issue Details", "voucher.mno|voucher.mdate|party.pname|voucher.mopbank|voucher.mopno|voucher.mopdate|voucherdetail.dramount", "Voucher No|Date|Paid To|Bank|Cheque No|Cheque Date|Amount", Payments, "voucher.mdate", "voucherdetail.acctype = 'Dr' AND voucher.mopno <> ''", "voucher.mdate, voucher.mno"))
            Add("K_Report_All_Main", Lines("Bank Receipts (Clear Date / Transaction Date)", "[money].mno|[money].mdate|party.pname|[money].mopbank|[money].mopno|[money].cleardate|moneydetail.cramount", "Receipt No|Date|Party|Bank|Cheque No|Clear Date|Amount", Receipts, "[money].mdate", IsReceipt & " AND [money].mopno <> ''", "[money].mdate, [money].mno"))
            Add("K_Report_AllClear_Main", Lines("Clear Date Report", "[money].cleardate|[money].mno|[money].mdate|party.pname|[money].mopbank|[money].mopno|moneydetail.cramount", "Clear Date|Receipt No|Date|Party|Bank|Cheque No|Amount", Receipts, "[money].cleardate", IsReceipt, "[money].cleardate, [money].mno"))
            Add("SK_Reconcile_main", Define("Bank Reconciliation", "SELECT t.ttype, t.tno, t.tdate, party.pname, t.bank, t.chq, t.cdate, t.rin, t.pout FROM (SELECT 'Receipt' AS ttype, [money].mno AS tno, [money].mdate AS tdate, moneydetail.pcode, [money].mopbank AS bank, [money].mopno AS chq, [money].cleardate AS cdate, moneydetail.cramount AS rin, 0 AS pout FROM moneydetail INNER JOIN [money] ON moneydetail.mno = [money].mno WHERE moneydetail.acctype = 'Cr' AND [money].mopno <> '' AND [money].mdate BETWEEN ? AND ? UNION ALL SELECT 'Payment', voucher.mno, voucher.mdate, voucherdetail.pcode, voucher.mopbank, voucher.mopno, voucher.cleardate, 0, voucherdetail.dramount FROM voucherdetail INNER JOIN voucher ON voucherdetail.mno = voucher.mno WHERE voucherdetail.acctype = 'Dr' AND voucher.mopno <> '' AND voucher.mdate BETWEEN ? AND ?) AS t LEFT JOIN party ON t.pcode = party.pcode ORDER BY t.tdate, t.ttype, t.tno", "FTFT", "Type|No|Date|Party|Bank|Cheque No|Clear Date|Receipt|Payment", "1000|1000|1100|3000|1500|1200|1100|1400|1400", "7,8"))
            Add("SK_VoucherTypeMnodetail_Main", Define("Multi Type Voucher Register", "SELECT t.vtype, t.vname, t.vno, t.vdate, t.narr FROM (SELECT 'Receipt' AS vtype, [money].vouchertype AS vname, [money].mno AS vno, [money].mdate AS vdate, [money].narration AS narr FROM [money] WHERE [money].mdate BETWEEN ? AND ? UNION ALL SELECT 'Payment', voucher.vouchertype, voucher.mno, voucher.mdate, voucher.narration FROM voucher WHERE voucher.mdate BETWEEN ? AND ? UNION ALL SELECT 'Journal', mjournal.vouchertype, mjournal.mno, mjournal.mdate, mjournal.narration FROM mjournal WHERE mjournal.mdate BETWEEN ? AND ?) AS t ORDER BY t.vtype, t.vname, t.vdate, t.vno", "FTFTFT", "Type|Voucher Type|No|Date|Narration", "1000|2000|1000|1100|4000"))
            Add("SK_ExpenseReport_NOV2009_Main", Grouped("Expense (Monthly)", "party.pname|Year(voucher.mdate)|Month(voucher.mdate)", "Expense Head|Year|Month", "(" & Payments & " INNER JOIN groupaccount ON party.accounttype = groupaccount.groupaccno)", "voucher.mdate", "SUM(voucherdetail.dramount)", "Amount", "voucherdetail.acctype = 'Dr' AND groupaccount.groupname LIKE '%Expense%'"))
            Add("SK_DailyStatusReport_Main", Define("Daily Check List", "SELECT t.ddate, SUM(t.sale), SUM(t.pur), SUM(t.rec), SUM(t.pay) FROM (SELECT sale.invdate AS ddate, sale.gross AS sale, 0 AS pur, 0 AS rec, 0 AS pay FROM sale WHERE sale.invdate BETWEEN ? AND ? UNION ALL SELECT purchase.sdate, 0, purchase.gross, 0, 0 FROM purchase WHERE purchase.sdate BETWEEN ? AND ? UNION ALL SELECT [money].mdate, 0, 0, moneydetail.cramount, 0 FROM moneydetail INNER JOIN [money] ON moneydetail.mno = [money].mno WHERE moneydetail.acctype = 'Cr' AND [money].mdate BETWEEN ? AND ? UNION ALL SELECT voucher.mdate, 0, 0, 0, voucherdetail.dramount FROM voucherdetail INNER JOIN voucher ON voucherdetail.mno = voucher.mno WHERE voucherdetail.acctype = 'Dr' AND voucher.mdate BETWEEN ? AND ?) AS t GROUP BY t.ddate ORDER BY t.ddate", "FTFTFTFT", "Date|Sale|Purchase|Receipts|Payments", "1100|1400|1400|1400|1400", "1,2,3,4"))
            Add("SK_StatReportDatewise_main", Define("Record Statistics", "SELECT 'Sale', COUNT(*) FROM sale WHERE sale.invdate BETWEEN ? AND ? UNION ALL SELECT 'Purchase', COUNT(*) FROM purchase WHERE purchase.sdate BETWEEN ? AND ? UNION ALL SELECT 'Sale Return', COUNT(*) FROM credit WHERE credit.creditdate BETWEEN ? AND ? UNION ALL SELECT 'Purchase Return', COUNT(*) FROM debit WHERE debit.creditdate BETWEEN ? AND ? UNION ALL SELECT 'Transfer Out', COUNT(*) FROM transferout WHERE transferout.invdate BETWEEN ? AND ? UNION ALL SELECT 'Transfer In', COUNT(*) FROM transferin WHERE transferin.sdate BETWEEN ? AND ? UNION ALL SELECT 'Receipt', COUNT(*) FROM [money] WHERE [money].mdate BETWEEN ? AND ? UNION ALL SELECT 'Payment', COUNT(*) FROM voucher WHERE voucher.mdate BETWEEN ? AND ? UNION ALL SELECT 'Journal', COUNT(*) FROM journal WHERE journal.mdate BETWEEN ? AND ?", "FTFTFTFTFTFTFTFTFT", "Record|Count", "3000|1200", "1"))
            Add("MR_EmiList", Lines("EMI Listing", "emidetail.emino|journal.mno|journal.mdate|party.pname|journaldetail.dramount|emidetail.paid", "EMI No|Journal No|Date|Party|Amount|Paid", Emis, "journal.mdate", "journaldetail.acctype = 'Dr'", "emidetail.emino, journal.mdate", "", "4"))
            Add("MR_EmiDueList", Lines("EMI Due List", "journal.mdate|emidetail.emino|party.pname|party.phone1|journaldetail.dramount", "Due Date|EMI No|Party|Phone|Amount", Emis, "", "journaldetail.acctype = 'Dr' AND journal.mdate <= ? AND (emidetail.paid Is Null OR emidetail.paid = 0)", "journal.mdate, emidetail.emino", "T"))
            Add("K_Disp_ReportCommTT30_Main", Lines("Commitment Report Date Wise", "commtt.commttno|commtt.commttdate|commttdetail.invno|commttdetail.invdate|commttdetail.invamt|commttdetail.outamt|commttdetail.commttamt|commttdetail.paidamt", "Comm. No|Date|Inv No|Inv Date|Inv Amount|Outstanding|Committed|Paid", "(commttdetail INNER JOIN commtt ON commttdetail.commttno = commtt.commttno)", "commtt.commttdate", "", "commtt.commttdate, commtt.commttno", "", "4,5,6,7"))

            ' Other report: claims, manual receipts, meetings, dates, schemes, data checks
            Add("SK_ClaimRegister_Main", Lines("Claim Register", "claim.Claimno|claim.Claimdate|party.pname|claim.Type|claim.Total|claim.SettledAmount|claim.Settleddate", "Claim No|Date|Party|Type|Amount|Settled|Settled On", "(claim LEFT JOIN party ON claim.Pcode = party.pcode)", "claim.Claimdate", "", "claim.Claimdate, claim.Claimno", "", "4,5"))
            Add("SK_MReceiptDetail_100710_Main", Lines("Manual Receipt Issue Report", "mreceiptissue.Issueno|mreceiptissue.Issuedate|party.pname|mreceiptissue.Seriesname|mreceiptissue.Fromno|mreceiptissue.Tono", "Issue No|Date|Issued To|Series|From No|To No", "(mreceiptissue LEFT JOIN party ON mreceiptissue.Pcode = party.pcode)", "mreceiptissue.Issuedate", "", "mreceiptissue.Issuedate, mreceiptissue.Issueno", "", "none"))
            Add("As_ManualReceiptIssueDetailReport_240511_Main", Define("Manual Receipt Detail", "SELECT issued.pname, mreceiptissue.Seriesname, [money].MRecno, [money].mdate, party.pname, moneydetail.cramount FROM ((((moneydetail INNER JOIN [money] ON moneydetail.mno = [money].mno) INNER JOIN mreceiptissue ON Val([money].MRecno) >= Val(mreceiptissue.Fromno) AND Val([money].MRecno) <= Val(mreceiptissue.Tono)) LEFT JOIN party ON moneydetail.pcode = party.pcode) LEFT JOIN party AS issued ON mreceiptissue.Pcode = issued.pcode) WHERE moneydetail.acctype = 'Cr' AND [money].mdate BETWEEN ? AND ? ORDER BY issued.pname, Val([money].MRecno)", "FT", "Issued To|Series|Receipt No|Date|Party|Amount", "3000|1200|1200|1100|3000|1400", "5"))
            Add("As_ImportantDateAndMeetingReport_240511_Main", Lines("Important Date / Meeting Report", "meeting.mdate|party.pname|party.phone1|meeting.Narration", "Date|Party|Phone|Narration", "(meeting LEFT JOIN party ON meeting.Pcode = party.pcode)", "meeting.mdate", "", "meeting.mdate, party.pname", "", "none"))
            Add("As_PartyBirthDateAndImportantDateReport_040611_MAIN", Define("Party Birth Day / Important Day Report", "SELECT party.pname, party.phone1, partydetail.dob, partydetail.impdate FROM partydetail INNER JOIN party ON partydetail.pcode = party.pcode WHERE DateSerial(Year(?), Month(partydetail.dob), Day(partydetail.dob)) BETWEEN ? AND ? OR DateSerial(Year(?), Month(partydetail.impdate), Day(partydetail.impdate)) BETWEEN ? AND ? ORDER BY party.pname", "FFTFFT", "Party|Phone|Birth Date|Important Date", "3000|1500|1200|1200"))
            Add("Sk_MainWithDetailCompare_main", Define("Data Difference Report (Purchase Bill Total Against Its Lines)", "SELECT b.sno, b.sdate, party.pname, b.total, b.lines, b.total - b.lines FROM (SELECT purchase.sno, purchase.sdate, purchase.pcode, IIf(purchase.total Is Null, 0, purchase.total) AS total, IIf((SELECT SUM(purchasedetail.total) FROM purchasedetail WHERE purchasedetail.sno = purchase.sno) Is Null, 0, (SELECT SUM(purchasedetail.total) FROM purchasedetail WHERE purchasedetail.sno = purchase.sno)) AS lines FROM purchase WHERE purchase.sdate BETWEEN ? AND ?) AS b LEFT JOIN party ON b.pcode = party.pcode WHERE Abs(b.total - b.lines) > 0.5 ORDER BY b.sdate, b.sno", "FT", "Entry No|Date|Supplier|Bill Total|Lines Total|Difference", "1200|1100|3000|1400|1400|1400", "5"))
            Add("MR_SchemeCircular_main", Lines("Scheme Circular", "companyscheme.sno|companyscheme.FrmDate|companyscheme.ToDate|comp.pname|product.pname|companyschemedetail.quantity|companyschemedetail.free", "Scheme No|From|To|Company|Product|Qty|Free", "(((companyschemedetail INNER JOIN companyscheme ON companyschemedetail.sno = companyscheme.sno) LEFT JOIN product ON companyschemedetail.pno1 = product.pno1) LEFT JOIN party AS comp ON companyscheme.pcode = comp.pcode)", "", "companyscheme.FrmDate <= ? AND companyscheme.ToDate >= ?", "companyscheme.FrmDate, companyscheme.sno", "TF", "none"))
            Add("MR_SchemeCircularCompParty_main", Grouped("Scheme (Free Goods) Company / Party Wise", "comp.pname|party.pname", "Company|Party", SmLines, "sale.invdate", "SUM(saledetail.quantity)|SUM(saledetail.freequantity)", "Qty|Free", "saledetail.freequantity > 0"))
            Add("MR_SchemeCircularPartyComp_main", Grouped("Scheme (Free Goods) Party / Company Wise", "party.pname|comp.pname", "Party|Company", SmLines, "sale.invdate", "SUM(saledetail.quantity)|SUM(saledetail.freequantity)", "Qty|Free", "saledetail.freequantity > 0"))
            Add("ProcessingReportDateWise_MAIN", Define("Conversion Report Date / Plan Wise", "SELECT t.pdate, t.pname, t.ptype, product.pname, t.qty FROM (SELECT processing.dateofprocessing AS pdate, processing.processingname AS pname, 'Consumed' AS ptype, processingindetail.inpno1 AS pno1, processingindetail.inpno1qty AS qty FROM processingindetail INNER JOIN processing ON processingindetail.sno = processing.sno WHERE processing.dateofprocessing BETWEEN ? AND ? UNION ALL SELECT processing.dateofprocessing, processing.processingname, 'Produced', processingoutdetail.outpno1, processingoutdetail.outpno1qty FROM processingoutdetail INNER JOIN processing ON processingoutdetail.sno = processing.sno WHERE processing.dateofprocessing BETWEEN ? AND ?) AS t LEFT JOIN product ON t.pno1 = product.pno1 ORDER BY t.pdate, t.pname, t.ptype", "FTFT", "Date|Plan|Type|Product|Qty", "1100|2500|1100|3000|1200"))
            Add("ProcessingReportDateWiseProduct_MAIN", Define("Conversion Report Product Wise", "SELECT product.pname, SUM(t.qin), SUM(t.qout) FROM (SELECT processingindetail.inpno1 AS pno1, processingindetail.inpno1qty AS qin, 0 AS qout FROM processingindetail INNER JOIN processing ON processingindetail.sno = processing.sno WHERE processing.dateofprocessing BETWEEN ? AND ? UNION ALL SELECT processingoutdetail.outpno1, 0, processingoutdetail.outpno1qty FROM processingoutdetail INNER JOIN processing ON processingoutdetail.sno = processing.sno WHERE processing.dateofprocessing BETWEEN ? AND ?) AS t INNER JOIN product ON t.pno1 = product.pno1 GROUP BY product.pname ORDER BY product.pname", "FTFT", "Product|Consumed|Produced", "3000|1400|1400", "1,2"))
            Add("Sk_ShortageSurplusBillwise_main", Define("Shortage / Surplus Register", "SELECT 'Shortage', shortage.invno, shortage.invdate, shortage.gross FROM shortage WHERE shortage.invdate BETWEEN ? AND ? UNION ALL SELECT 'Surplus', surplus.invno, surplus.invdate, surplus.gross FROM surplus WHERE surplus.invdate BETWEEN ? AND ? ORDER BY 3, 1, 2", "FTFT", "Type|No|Date|Amount", "1200|1200|1100|1400", "3"))
            Add("Sk_ShortageSurplusProductwise", Grouped("Shortage / Surplus Register Product Wise", "product.pname", "Product", MovesOfProduct, "mv.mdate", "SUM(IIf(mv.mtype = 'Shortage', mv.qout, 0))|SUM(IIf(mv.mtype = 'Surplus', mv.qin, 0))", "Shortage|Surplus", "mv.mtype IN ('Shortage', 'Surplus')"))

            ' Stock, godowns, transfers
            Add("RG_GodownWiseStock", Define("Product / Godown Wise Stock", "SELECT product.pname, stockgodown.godownname, SUM(stockgodown.quantity) FROM stockgodown INNER JOIN product ON stockgodown.pno1 = product.pno1 GROUP BY product.pname, stockgodown.godownname ORDER BY product.pname, stockgodown.godownname", "", "Product|Godown|Stock", "3000|2000|1200", "2"))
            Add("Sk_GodownTransactionProductWise_MAIN|StockTransferReport_MAIN", Lines("Godown Transfer (Stock Ledger)", "stocktransfer.Sdate|stocktransfer.transferno|product.pname|stocktransfer.batchno|g1.godownname|g2.godownname|stocktransfer.quantity", "Date|Transfer No|Product|Batch|From Godown|To Godown|Qty", Transfers, "stocktransfer.Sdate", "", "stocktransfer.Sdate, stocktransfer.transferno"))
            Add("StockLedgerProductGodown_Main", Lines("Product Ledger Godown Wise", "product.pname|mv.gname|mv.mdate|mv.mtype|mv.mno|mv.qin|mv.qout", "Product|Godown|Date|Type|No|In|Out", MovesOfProduct, "mv.mdate", "", "product.pname, mv.gname, mv.mdate", "", "5,6"))
            Add("StockReconciliationAllSummaryGS_Main", Grouped("Sales And Stock Statement Godown Wise", "mv.gname|product.pname", "Godown|Product", MovesOfProduct, "mv.mdate", "SUM(mv.qin)|SUM(mv.qout)|SUM(mv.qin - mv.qout)", "In|Out|Net"))
            Add("StockRecGodownGroup_Main", Grouped("Sales And Stock Statement Group / Godown Wise", "product.groupname|mv.gname", "Group|Godown", MovesOfProduct, "mv.mdate", "SUM(mv.qin)|SUM(mv.qout)|SUM(mv.qin - mv.qout)", "In|Out|Net"))
            Add("MR_STOCKRegister_Main", Lines("Stock Register", "mv.mdate|mv.mtype|mv.mno|product.pname|mv.qin|mv.qout", "Date|Type|No|Product|In|Out", MovesOfProduct, "mv.mdate", "", "mv.mdate, mv.mtype, mv.mno", "", "4,5"))
            Add("MR_ProductWiseStock_Main", Grouped("Day Wise Stock Movement", "mv.mdate|product.pname", "Date|Product", MovesOfProduct, "mv.mdate", "SUM(mv.qin)|SUM(mv.qout)", "In|Out"))
            Add("Sk_GroupProductDetailReport_main", Define("Group Wise Stock Report", "SELECT product.groupname, product.pname, SUM(stock.quantity), SUM(" & StockValue & ") FROM " & StockLines & " GROUP BY product.groupname, product.pname ORDER BY product.groupname, product.pname", "", "Group|Product|Stock|Value", "2000|3000|1200|1400", "2,3"))
            Add("MR_StockReportDetail_Main|SK_StockReportDetail_Main", Define("Stock Opening / Purchase / Sale / Closing", "SELECT t.pname, t.op, t.pur, t.sal, t.op + t.pur - t.sal FROM (SELECT product.pname, " & OpeningQty & " AS op, IIf(" & PurQty & " Is Null, 0, " & PurQty & ") AS pur, IIf(" & SaleQty & " Is Null, 0, " & SaleQty & ") AS sal FROM product) AS t ORDER BY t.pname", "FFFFFTFTFTFT", "Product|Opening|Purchase|Sale|Closing", "3000|1200|1200|1200|1200", "1,2,3,4"))
            ' Investment by company: what was bought and sold of its products in the period, and the stock of them held at cost.
            Add("CompanyWiseInvestment_Main", Define("Investment Analysis (Company)", "SELECT t.c, SUM(t.p), SUM(t.s), SUM(t.v) FROM (SELECT comp.pname AS c, (SELECT SUM(" & PurAmt & ") FROM purchasedetail INNER JOIN purchase ON purchasedetail.sno = purchase.sno WHERE purchasedetail.pno1 = product.pno1 AND purchase.sdate BETWEEN ? AND ?) AS p, (SELECT SUM(" & Amt & ") FROM saledetail INNER JOIN sale ON saledetail.invno = sale.invno WHERE saledetail.pno1 = product.pno1 AND sale.invdate BETWEEN ? AND ?) AS s, (SELECT SUM(" & StockValue & ") FROM stock WHERE stock.pno1 = product.pno1) AS v FROM product LEFT JOIN party AS comp ON product.company = comp.pcode) AS t WHERE t.p Is Not Null OR t.s Is Not Null OR t.v Is Not Null GROUP BY t.c ORDER BY t.c", "FTFT", "Company|Purchase|Sale|Stock Value", "3000|1400|1400|1400", "1,2,3"))
            Add("SalesStockCompany_Main", Define("Company Wise Stock Opening / Purchase / Sale / Closing", "SELECT t.cname, t.pname, t.op, t.pur, t.sal, t.op + t.pur - t.sal FROM (SELECT comp.pname AS cname, product.pname, " & OpeningQty & " AS op, IIf(" & PurQty & " Is Null, 0, " & PurQty & ") AS pur, IIf(" & SaleQty & " Is Null, 0, " & SaleQty & ") AS sal FROM product LEFT JOIN party AS comp ON product.company = comp.pcode) AS t ORDER BY t.cname, t.pname", "FFFFFTFTFTFT", "Company|Product|Opening|Purchase|Sale|Closing", "3000|3000|1200|1200|1200|1200", "2,3,4,5"))
            Add("nk_SD_Mnthwse_SKUwise_Clsg_VolVal_Main", Define("SKU Wise Closing Volume And Value", "SELECT product.pname, " & PurQty & ", " & SaleQty & ", SUM(stock.quantity), SUM(" & StockValue & ") FROM stock INNER JOIN product ON stock.pno1 = product.pno1 GROUP BY product.pname, product.pno1 ORDER BY product.pname", "FTFT", "Product|Purchase Qty|Sale Qty|Closing Volume|Closing Value", "3000|1200|1200|1200|1400", "1,2,3,4"))
            Add("nk_NonMvngStkReportVolVal_Main", Define("Non Moving Stock Volume And Value", "SELECT product.pname, SUM(stock.quantity), SUM(" & StockValue & ") FROM " & StockLines & " WHERE stock.quantity <> 0 AND stock.pno1 NOT IN (SELECT saledetail.pno1 FROM saledetail INNER JOIN sale ON saledetail.invno = sale.invno WHERE sale.invdate BETWEEN ? AND ?) GROUP BY product.pname ORDER BY product.pname", "FT", "Product|Volume|Value", "3000|1200|1400", "1,2"))
            Add("SK_ProductStockReport_Main", Define("Stock Report (Transacted Products)", "SELECT product.pname, " & PurQty & ", " & SaleQty & ", " & StockQty & " FROM product WHERE product.pno1 IN (SELECT saledetail.pno1 FROM saledetail INNER JOIN sale ON saledetail.invno = sale.invno WHERE sale.invdate BETWEEN ? AND ?) OR product.pno1 IN (SELECT purchasedetail.pno1 FROM purchasedetail INNER JOIN purchase ON purchasedetail.sno = purchase.sno WHERE purchase.sdate BETWEEN ? AND ?) ORDER BY product.pname", "FTFTFTFT", "Product|Purchase Qty|Sale Qty|Stock", "3000|1200|1200|1200", "1,2,3"))

            ' Replacement (replace in from parties, replace out to suppliers)
            Add("ReplInRegister_main", Lines("Replacement In Register", "replacein.creditno|replacein.Creditdate|party.pname|replacein.Gross", "No|Date|Party|Amount", "(replacein LEFT JOIN party ON replacein.pcode = party.pcode)", "replacein.Creditdate", "", "replacein.Creditdate, replacein.creditno"))
            Add("ReplOutRegister_MAIN", Lines("Replacement Out Register", "replaceout.invno|replaceout.invdate|party.pname|replaceout.gross", "No|Date|Party|Amount", "(replaceout LEFT JOIN party ON replaceout.pcode = party.pcode)", "replaceout.invdate", "", "replaceout.invdate, replaceout.invno"))
            Add("ReplInReplOutRegister_MAIN|AS_ReplaceInOutBillCopyRegister_150911_MAIN", Define("Replacement In / Out Register", "SELECT 'Replace In', replacein.creditno, replacein.Creditdate, party.pname, replacein.Gross FROM replacein LEFT JOIN party ON replacein.pcode = party.pcode WHERE replacein.Creditdate BETWEEN ? AND ? UNION ALL SELECT 'Replace Out', replaceout.invno, replaceout.invdate, party.pname, replaceout.gross FROM replaceout LEFT JOIN party ON replaceout.pcode = party.pcode WHERE replaceout.invdate BETWEEN ? AND ? ORDER BY 3, 1, 2", "FTFT", "Type|No|Date|Party|Amount", "1200|1200|1100|3000|1400", "4"))
            Add("RG_RplInOutRegister_Detail|NK_ReplacementStockLedger_main", Lines("Replacement In / Out Register Detail", "rm.mdate|rm.mtype|rm.mno|party.pname|product.pname|rm.qin|rm.qout", "Date|Type|No|Party|Product|In|Out", RplMovesOf, "rm.mdate", "", "rm.mdate, rm.mtype, rm.mno", "", "5,6"))
            Add("NK_ReplaceInOutBillCopy_status_MAIN", Lines("Replacement In Bill Copy With Status", "rm.mno|rm.mdate|party.pname|product.pname|rm.qin|rm.ain|rm.mstatus", "No|Date|Party|Product|Qty|Amount|Status", RplMovesOf, "rm.mdate", "rm.mtype = 'Replace In'", "rm.mdate, rm.mno", "", "4,5"))
            Add("RG_RplInOutRegister_Summary", Grouped("Replacement In / Out Summary Party Wise", "party.pname", "Party", RplMovesOf, "rm.mdate", "SUM(rm.ain)|SUM(rm.aout)|SUM(rm.ain - rm.aout)", "In Amount|Out Amount|Pending"))
            Add("ProdwiseRInRegister_MAIN", Grouped("Product Wise Replacement In Register", "product.pname", "Product", RplMovesOf, "rm.mdate", "SUM(rm.qin)|SUM(rm.ain)", "Qty|Amount", "rm.mtype = 'Replace In'"))
            Add("ProdwiseROutRegister_main", Grouped("Product Wise Replacement Out Register", "product.pname", "Product", RplMovesOf, "rm.mdate", "SUM(rm.qout)|SUM(rm.aout)", "Qty|Amount", "rm.mtype = 'Replace Out'"))
            Add("ProdwiseRInROutegister_MAIN", Grouped("Product Wise Replacement In / Out Register", "product.pname", "Product", RplMovesOf, "rm.mdate", "SUM(rm.qin)|SUM(rm.qout)|SUM(rm.qin - rm.qout)", "In|Out|Pending"))
            Add("ProdwiseRInROutegisterPustakP_main|Sk_RplInOutReport_071009_main", Grouped("Party / Product Wise Replacement In / Out", "party.pname|product.pname", "Party|Product", RplMovesOf, "rm.mdate", "SUM(rm.qin)|SUM(rm.qout)|SUM(rm.qin - rm.qout)", "In|Out|Pending"))

            ' Multi year (year wise within the company file) and the year list
            Add("Sk_PrepareMYearCon", Define("Multi Year Selection", "SELECT companylist.companyno, companylist.name, companylist.datafile FROM companylist ORDER BY companylist.companyno", "", "Company No|Name|Data File", "1200|3500|2500"))
            Add("SK_MultipleYearCollectionHqr_090210_Main", Grouped("Year Wise Collection Headquarter / Party", "district.districtname|party.pname|Year([money].mdate)", "Headquarter|Party|Year", Receipts, "[money].mdate", "SUM(moneydetail.cramount)", "Collection", IsReceipt))
            Add("SK_StateCollMonthlyMYear_090210_Main", Grouped("Year / Month Wise Collection State / Party", "party.state|party.pname|Year([money].mdate)|Month([money].mdate)", "State|Party|Year|Month", Receipts, "[money].mdate", "SUM(moneydetail.cramount)", "Collection", IsReceipt))
            Add("SK_MultipleYearSaleReportComp_090210_Main", Grouped("Year Wise Sale Company / Product", "comp.pname|product.pname|Year(sale.invdate)", "Company|Product|Year", SmLines, "sale.invdate", "SUM(saledetail.quantity)|SUM(" & Amt & ")", "Qty|Amount"))
            Add("SK_MultipleYearSaleReportHqr_090210_Main", Grouped("Year Wise Sale Headquarter / Product", "district.districtname|product.pname|Year(sale.invdate)", "Headquarter|Product|Year", SmLines, "sale.invdate", "SUM(saledetail.quantity)|SUM(" & Amt & ")", "Qty|Amount"))
            Add("SK_MultipleYearSaleReportHqrParty_090210_main", Grouped("Year Wise Sale Headquarter / Party", "district.districtname|party.pname|Year(sale.invdate)", "Headquarter|Party|Year", SmBills, "sale.invdate", "COUNT(sale.invno)|SUM(sale.gross)", "Bills|Amount"))
            Add("SK_MultiYearSaleStateMonthly_090210_Main", Define("Year / Month Wise Sale, Collection And Credit State / Party", "SELECT party.state, party.pname, t.y, t.m, SUM(t.s), SUM(t.c), SUM(t.r) FROM (SELECT sale.pcode, Year(sale.invdate) AS y, Month(sale.invdate) AS m, sale.gross AS s, 0 AS c, 0 AS r FROM sale WHERE sale.invdate BETWEEN ? AND ? UNION ALL SELECT moneydetail.pcode, Year([money].mdate), Month([money].mdate), 0, moneydetail.cramount, 0 FROM moneydetail INNER JOIN [money] ON moneydetail.mno = [money].mno WHERE moneydetail.acctype = 'Cr' AND [money].mdate BETWEEN ? AND ? UNION ALL SELECT credit.pcode, Year(credit.creditdate), Month(credit.creditdate), 0, 0, credit.gross FROM credit WHERE credit.creditdate BETWEEN ? AND ?) AS t LEFT JOIN party ON t.pcode = party.pcode GROUP BY party.state, party.pname, t.y, t.m ORDER BY party.state, party.pname, t.y, t.m", "FTFTFT", "State|Party|Year|Month|Sale|Collection|Credit", "1500|3000|800|800|1400|1400|1400", "4,5,6"))

            ' Transport: LR (lorry receipt) register and ledger, labour
            Add("MR_LCNum_Main|MR_LCRegister_Main", Lines("LR Number Register", "lrdetail.LRno|lrdetail.lrdate|lrdetail.Transport|lrdetail.Invno|lrdetail.invdate|party.pname|lrdetail.nofcases|lrdetail.Frieght", "LR No|LR Date|Transport|Inv No|Inv Date|Party|Cases|Freight", LrLines, "lrdetail.lrdate", "", "lrdetail.lrdate, lrdetail.LRno", "", "6,7"))
            Add("MR_Lorryledger_Main", Grouped("Lorry (Transport) Ledger", "lrdetail.Transport", "Transport", LrLines, "lrdetail.lrdate", "COUNT(lrdetail.LRno)|SUM(lrdetail.nofcases)|SUM(lrdetail.Frieght)", "LRs|Cases|Freight"))
            Add("MR_Labourledger_Main", Grouped("Labour Ledger", "purchaselabourdetail.labourName|purchase.sdate", "Labour|Date", "(purchaselabourdetail INNER JOIN purchase ON purchaselabourdetail.sno = purchase.sno)", "purchase.sdate", "SUM(purchaselabourdetail.totalQty)|SUM(purchaselabourdetail.loadingdirectqty * IIf(purchaselabourdetail.ratedirect Is Null, 0, purchaselabourdetail.ratedirect) + purchaselabourdetail.loadingindirectqty * IIf(purchaselabourdetail.rateindirect Is Null, 0, purchaselabourdetail.rateindirect) + IIf(purchaselabourdetail.unloadingToPay Is Null, 0, purchaselabourdetail.unloadingToPay))", "Qty|Amount"))

            ' Loyalty cards
            Add("MR_CardList_Main", Define("Loyalty Card List", "SELECT loyaltyparty.CardNoText, party.pname, party.phone1, loyaltycardtype.CardName, loyaltyparty.CvalidDate FROM " & Cards & " ORDER BY loyaltycardtype.CardName, party.pname", "", "Card No|Party|Phone|Card Type|Valid Upto", "1500|3000|1500|2000|1200"))
            Add("MR_CardTypeReport_Main", Define("Loyalty Card Type Wise Sale", "SELECT loyaltycardtype.CardName, COUNT(sale.invno), SUM(sale.gross) FROM " & Cards & " INNER JOIN sale ON sale.pcode = loyaltyparty.pcode WHERE sale.invdate BETWEEN ? AND ? GROUP BY loyaltycardtype.CardName ORDER BY loyaltycardtype.CardName", "FT", "Card Type|Bills|Amount", "3000|1000|1400", "1,2"))
            Add("LoyaltyDetailSummary_main", Define("Loyalty Party Wise Sale", "SELECT loyaltyparty.CardNoText, party.pname, loyaltycardtype.CardName, COUNT(sale.invno), SUM(sale.gross) FROM " & Cards & " INNER JOIN sale ON sale.pcode = loyaltyparty.pcode WHERE sale.invdate BETWEEN ? AND ? GROUP BY loyaltyparty.CardNoText, party.pname, loyaltycardtype.CardName ORDER BY party.pname", "FT", "Card No|Party|Card Type|Bills|Amount", "1500|3000|2000|1000|1400", "3,4"))
        End Sub

        ''' <summary>An expiry date as month/year text (MM/yyyy), blank when there is none.</summary>
        Private Shared Function ExpiryMonthYear(ByVal col As String) As String
            Return "IIf(" & col & " Is Null, '', Right('0' & Month(" & col & "), 2) & '/' & Year(" & col & "))"
        End Function

        Private Shared Function Define(ByVal title As String, ByVal sql As String, ByVal paramKinds As String, ByVal headings As String, ByVal widths As String, Optional ByVal totalCols As String = "") As Global.ELDETRO.ReportDefinition
            Return Global.ELDETRO.ReportLibraryCore.DefineReport(title, sql, paramKinds, headings, widths, totalCols)
        End Function

        Private Shared Function Lines(ByVal title As String, ByVal cols As String, ByVal heads As String, ByVal source As String, ByVal dateCol As String, ByVal where As String, ByVal orderBy As String, Optional ByVal whereKinds As String = "", Optional ByVal totals As String = "") As Global.ELDETRO.ReportDefinition
            Return Global.ELDETRO.ReportLibraryBuilders.LinesReport(title, cols, heads, source, dateCol, where, orderBy, whereKinds, totals)
        End Function

        Private Shared Function Grouped(ByVal title As String, ByVal keys As String, ByVal keyHeads As String, ByVal source As String, ByVal dateCol As String, ByVal values As String, ByVal valueHeads As String, Optional ByVal where As String = "", Optional ByVal whereKinds As String = "", Optional ByVal orderBy As String = "") As Global.ELDETRO.ReportDefinition
            Return Global.ELDETRO.ReportLibraryBuilders.GroupedReport(title, keys, keyHeads, source, dateCol, values, valueHeads, where, whereKinds, orderBy)
        End Function

        Private Shared Function Aged(ByVal title As String, ByVal keys As String, ByVal keyHeads As String, ByVal source As String) As Global.ELDETRO.ReportDefinition
            Return Global.ELDETRO.ReportLibraryBuilders.AgedReport(title, keys, keyHeads, source)
        End Function

        Private Shared Sub Add(ByVal names As String, ByVal def As Global.ELDETRO.ReportDefinition)
            For Each n As String In names.Split("|"c)
                Reports.Add(n, def)
            Next
        End Sub

        Private Function Run(ByVal name As String, ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String) As Object
            If Not UseDateInDMY AndAlso Reports.ContainsKey(name & "#MY") Then name &= "#MY"
            Return Global.ELDETRO.ReportLibraryCore.RunReport(Reports(name), myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        ''' <summary>Sets how expiry dates are shown: day first when set, else month first.</summary>
        Public Sub setUseDateInDMY(ByVal value As Boolean)
            UseDateInDMY = value
        End Sub

        ' The reports the windows call. Each takes (window, connection, universal-date flag, from, to, DispStack,
        ' DispRecord, operator, up to six options: the callers pass "", "", 0 or the data password and folder,
        ' which these reports do not need) and returns "1" = the new DispStack and "2" = DispRecord; Nothing when
        ' the period dialog is cancelled.

        Public Function AgeOutState_main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal Option1 As Object = "", Optional ByVal Option2 As Object = "", Optional ByVal Option3 As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("AgeOutState_main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function as_BillWiseCollectionReport_230911_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal Option1 As Object = "", Optional ByVal Option2 As Object = "", Optional ByVal Option3 As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("as_BillWiseCollectionReport_230911_Main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function as_BillWiseSaleReportSalesManWise_041211_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal Option1 As Object = "", Optional ByVal Option2 As Object = "", Optional ByVal Option3 As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("as_BillWiseSaleReportSalesManWise_041211_Main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function AS_BrandWiseMonthlyReport_201111_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal Option1 As Object = "", Optional ByVal Option2 As Object = "", Optional ByVal Option3 As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("AS_BrandWiseMonthlyReport_201111_Main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function AS_CompanyPartyWiseSaleSummary_241111_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal Option1 As Object = "", Optional ByVal Option2 As Object = "", Optional ByVal Option3 As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("AS_CompanyPartyWiseSaleSummary_241111_Main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function AS_ContributionAnalysisPartyVsCompany_Report_121211_MAIN(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal Option1 As Object = "", Optional ByVal Option2 As Object = "", Optional ByVal Option3 As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("AS_ContributionAnalysisPartyVsCompany_Report_121211_MAIN", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function as_CurrencyTransactionReport_151011_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal Option1 As Object = "", Optional ByVal Option2 As Object = "", Optional ByVal Option3 As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("as_CurrencyTransactionReport_151011_Main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function as_dailysalestracker_290712_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal Option1 As Object = "", Optional ByVal Option2 As Object = "", Optional ByVal Option3 As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("as_dailysalestracker_290712_Main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function as_ExpenseReport_SaleType_State_SalesManWise_main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal Option1 As Object = "", Optional ByVal Option2 As Object = "", Optional ByVal Option3 As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("as_ExpenseReport_SaleType_State_SalesManWise_main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function As_ImportantDateAndMeetingReport_240511_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal Option1 As Object = "", Optional ByVal Option2 As Object = "", Optional ByVal Option3 As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("As_ImportantDateAndMeetingReport_240511_Main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function as_invoiceprintreport_200911_MAIN(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal Option1 As Object = "", Optional ByVal Option2 As Object = "", Optional ByVal Option3 As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("as_invoiceprintreport_200911_MAIN", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function As_ManualReceiptIssueDetailReport_240511_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal Option1 As Object = "", Optional ByVal Option2 As Object = "", Optional ByVal Option3 As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("As_ManualReceiptIssueDetailReport_240511_Main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function as_MonthExecutiveProductGroupWiseSummary_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal Option1 As Object = "", Optional ByVal Option2 As Object = "", Optional ByVal Option3 As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("as_MonthExecutiveProductGroupWiseSummary_Main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function as_MonthExecutiveProductGroupWiseSummary_TE(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal Option1 As Object = "", Optional ByVal Option2 As Object = "", Optional ByVal Option3 As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("as_MonthExecutiveProductGroupWiseSummary_TE", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function as_OutletTraker_290712_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal Option1 As Object = "", Optional ByVal Option2 As Object = "", Optional ByVal Option3 As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("as_OutletTraker_290712_Main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function As_PartyBirthDateAndImportantDateReport_040611_MAIN(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal Option1 As Object = "", Optional ByVal Option2 As Object = "", Optional ByVal Option3 As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("As_PartyBirthDateAndImportantDateReport_040611_MAIN", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function AS_ProductWiseDebitNoteRegister_090311_MAIN(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal Option1 As Object = "", Optional ByVal Option2 As Object = "", Optional ByVal Option3 As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("AS_ProductWiseDebitNoteRegister_090311_MAIN", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function As_PurchaseOrderReport_200511_MAIN(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal Option1 As Object = "", Optional ByVal Option2 As Object = "", Optional ByVal Option3 As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("As_PurchaseOrderReport_200511_MAIN", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function As_PurchasePendingOrderReport_220511_main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal Option1 As Object = "", Optional ByVal Option2 As Object = "", Optional ByVal Option3 As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("As_PurchasePendingOrderReport_220511_main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function AS_ReplaceInOutBillCopyRegister_150911_MAIN(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal Option1 As Object = "", Optional ByVal Option2 As Object = "", Optional ByVal Option3 As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("AS_ReplaceInOutBillCopyRegister_150911_MAIN", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function as_RootCoverageReport_291111_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal Option1 As Object = "", Optional ByVal Option2 As Object = "", Optional ByVal Option3 As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("as_RootCoverageReport_291111_Main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function AS_SaleReport_Party_BrandWise_231111_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal Option1 As Object = "", Optional ByVal Option2 As Object = "", Optional ByVal Option3 As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("AS_SaleReport_Party_BrandWise_231111_Main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function as_SaleReportHqtr_ProductGroupWise_191111_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal Option1 As Object = "", Optional ByVal Option2 As Object = "", Optional ByVal Option3 As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("as_SaleReportHqtr_ProductGroupWise_191111_Main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function as_SaleReportInMonthBasis_301111_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal Option1 As Object = "", Optional ByVal Option2 As Object = "", Optional ByVal Option3 As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("as_SaleReportInMonthBasis_301111_Main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function AS_Salesman_BillSeriesWiseCollectionSheet_141211_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal Option1 As Object = "", Optional ByVal Option2 As Object = "", Optional ByVal Option3 As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("AS_Salesman_BillSeriesWiseCollectionSheet_141211_Main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function as_SalesmanHqtrCompanySummary_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal Option1 As Object = "", Optional ByVal Option2 As Object = "", Optional ByVal Option3 As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("as_SalesmanHqtrCompanySummary_Main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function as_SalesmanWiseHqtrSummary_061211_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal Option1 As Object = "", Optional ByVal Option2 As Object = "", Optional ByVal Option3 As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("as_SalesmanWiseHqtrSummary_061211_Main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function AS_SalesManWiseSalesReport_030411_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal Option1 As Object = "", Optional ByVal Option2 As Object = "", Optional ByVal Option3 As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("AS_SalesManWiseSalesReport_030411_Main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function AS_SaleSummary_SalesMan_Hqtr_Party_MRPWise_241111_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal Option1 As Object = "", Optional ByVal Option2 As Object = "", Optional ByVal Option3 As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("AS_SaleSummary_SalesMan_Hqtr_Party_MRPWise_241111_Main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function as_SalesVsCompanyVsSalesMan_111211_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal Option1 As Object = "", Optional ByVal Option2 As Object = "", Optional ByVal Option3 As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("as_SalesVsCompanyVsSalesMan_111211_Main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function AS_sm_hqtr_party_WiseProfitAnalysis_271111_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal Option1 As Object = "", Optional ByVal Option2 As Object = "", Optional ByVal Option3 As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("AS_sm_hqtr_party_WiseProfitAnalysis_271111_Main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function as_TopCustomerReport_031211_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal Option1 As Object = "", Optional ByVal Option2 As Object = "", Optional ByVal Option3 As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("as_TopCustomerReport_031211_Main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function bankreport_main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal Option1 As Object = "", Optional ByVal Option2 As Object = "", Optional ByVal Option3 As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("bankreport_main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function CompProductWiseSaleReportCompany_All_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal Option1 As Object = "", Optional ByVal Option2 As Object = "", Optional ByVal Option3 As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("CompProductWiseSaleReportCompany_All_Main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function Form11Registers(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal Option1 As Object = "", Optional ByVal Option2 As Object = "", Optional ByVal Option3 As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("Form11Registers", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function FreeRplDiscountReport_MAIN(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal Option1 As Object = "", Optional ByVal Option2 As Object = "", Optional ByVal Option3 As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("FreeRplDiscountReport_MAIN", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function K_Disp_ReportCommTT30_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal Option1 As Object = "", Optional ByVal Option2 As Object = "", Optional ByVal Option3 As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("K_Disp_ReportCommTT30_Main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function K_Report_All_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal Option1 As Object = "", Optional ByVal Option2 As Object = "", Optional ByVal Option3 As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("K_Report_All_Main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function K_Report_AllClear_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal Option1 As Object = "", Optional ByVal Option2 As Object = "", Optional ByVal Option3 As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("K_Report_AllClear_Main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function ledgerpartywise_Main_p(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal Option1 As Object = "", Optional ByVal Option2 As Object = "", Optional ByVal Option3 As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("ledgerpartywise_Main_p", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function LoyaltyDetailSummary_main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal Option1 As Object = "", Optional ByVal Option2 As Object = "", Optional ByVal Option3 As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("LoyaltyDetailSummary_main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function MR_CardList_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal Option1 As Object = "", Optional ByVal Option2 As Object = "", Optional ByVal Option3 As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("MR_CardList_Main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function MR_CardTypeReport_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal Option1 As Object = "", Optional ByVal Option2 As Object = "", Optional ByVal Option3 As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("MR_CardTypeReport_Main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function MR_EmiDueList(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal Option1 As Object = "", Optional ByVal Option2 As Object = "", Optional ByVal Option3 As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("MR_EmiDueList", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function MR_EmiList(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal Option1 As Object = "", Optional ByVal Option2 As Object = "", Optional ByVal Option3 As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("MR_EmiList", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function MR_ExtractRegister_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal Option1 As Object = "", Optional ByVal Option2 As Object = "", Optional ByVal Option3 As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("MR_ExtractRegister_Main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function MR_GPDetail_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal Option1 As Object = "", Optional ByVal Option2 As Object = "", Optional ByVal Option3 As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("MR_GPDetail_Main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function MR_GstInputOutput_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal Option1 As Object = "", Optional ByVal Option2 As Object = "", Optional ByVal Option3 As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("MR_GstInputOutput_Main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function MR_Labourledger_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal Option1 As Object = "", Optional ByVal Option2 As Object = "", Optional ByVal Option3 As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("MR_Labourledger_Main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function MR_LCNum_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal Option1 As Object = "", Optional ByVal Option2 As Object = "", Optional ByVal Option3 As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("MR_LCNum_Main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function MR_LCRegister_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal Option1 As Object = "", Optional ByVal Option2 As Object = "", Optional ByVal Option3 As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("MR_LCRegister_Main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function MR_Lorryledger_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal Option1 As Object = "", Optional ByVal Option2 As Object = "", Optional ByVal Option3 As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("MR_Lorryledger_Main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function MR_ProductWiseStock_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal Option1 As Object = "", Optional ByVal Option2 As Object = "", Optional ByVal Option3 As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("MR_ProductWiseStock_Main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function MR_PurchaseRegisterParty_main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal Option1 As Object = "", Optional ByVal Option2 As Object = "", Optional ByVal Option3 As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("MR_PurchaseRegisterParty_main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function MR_PurchaseRegisterR_MAIN(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal Option1 As Object = "", Optional ByVal Option2 As Object = "", Optional ByVal Option3 As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("MR_PurchaseRegisterR_MAIN", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function MR_SalesRegisterParty_main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal Option1 As Object = "", Optional ByVal Option2 As Object = "", Optional ByVal Option3 As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("MR_SalesRegisterParty_main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function MR_SalesRegisterR_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal Option1 As Object = "", Optional ByVal Option2 As Object = "", Optional ByVal Option3 As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("MR_SalesRegisterR_Main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function MR_SchemeCircular_main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal Option1 As Object = "", Optional ByVal Option2 As Object = "", Optional ByVal Option3 As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("MR_SchemeCircular_main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function MR_SchemeCircularCompParty_main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal Option1 As Object = "", Optional ByVal Option2 As Object = "", Optional ByVal Option3 As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("MR_SchemeCircularCompParty_main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function MR_SchemeCircularPartyComp_main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal Option1 As Object = "", Optional ByVal Option2 As Object = "", Optional ByVal Option3 As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("MR_SchemeCircularPartyComp_main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function MR_STOCKRegister_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal Option1 As Object = "", Optional ByVal Option2 As Object = "", Optional ByVal Option3 As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("MR_STOCKRegister_Main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function MR_StockReportDetail_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal Option1 As Object = "", Optional ByVal Option2 As Object = "", Optional ByVal Option3 As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("MR_StockReportDetail_Main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function MR_vehiclesummary(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal Option1 As Object = "", Optional ByVal Option2 As Object = "", Optional ByVal Option3 As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("MR_vehiclesummary", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function NK_AgeOutMASTERParty_MAIN(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal Option1 As Object = "", Optional ByVal Option2 As Object = "", Optional ByVal Option3 As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("NK_AgeOutMASTERParty_MAIN", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function Nk_Co_SDSKUwiseMnthwiseValVol_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal Option1 As Object = "", Optional ByVal Option2 As Object = "", Optional ByVal Option3 As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("Nk_Co_SDSKUwiseMnthwiseValVol_Main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function NK_CompanyProductwise220713_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal Option1 As Object = "", Optional ByVal Option2 As Object = "", Optional ByVal Option3 As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("NK_CompanyProductwise220713_Main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function NK_IncomeReportAREA_MAIN(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal Option1 As Object = "", Optional ByVal Option2 As Object = "", Optional ByVal Option3 As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("NK_IncomeReportAREA_MAIN", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function NK_interest_DueDate_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal Option1 As Object = "", Optional ByVal Option2 As Object = "", Optional ByVal Option3 As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("NK_interest_DueDate_Main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function NK_interest_PURCHASE_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal Option1 As Object = "", Optional ByVal Option2 As Object = "", Optional ByVal Option3 As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("NK_interest_PURCHASE_Main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function NK_LableWiseSale_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal Option1 As Object = "", Optional ByVal Option2 As Object = "", Optional ByVal Option3 As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("NK_LableWiseSale_Main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function NK_MOST_FASTMOVINGREPORT_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal Option1 As Object = "", Optional ByVal Option2 As Object = "", Optional ByVal Option3 As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("NK_MOST_FASTMOVINGREPORT_Main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function nk_NonMvngStkReportVolVal_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal Option1 As Object = "", Optional ByVal Option2 As Object = "", Optional ByVal Option3 As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("nk_NonMvngStkReportVolVal_Main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function NK_OrderinBillwise210713_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal Option1 As Object = "", Optional ByVal Option2 As Object = "", Optional ByVal Option3 As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("NK_OrderinBillwise210713_Main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function NK_OrderinProductwise220713_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal Option1 As Object = "", Optional ByVal Option2 As Object = "", Optional ByVal Option3 As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("NK_OrderinProductwise220713_Main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function NK_PRODUCT_WISE_RETURN_SUPPLIER_MAIN(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal Option1 As Object = "", Optional ByVal Option2 As Object = "", Optional ByVal Option3 As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("NK_PRODUCT_WISE_RETURN_SUPPLIER_MAIN", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function NK_ReplaceInOutBillCopy_status_MAIN(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal Option1 As Object = "", Optional ByVal Option2 As Object = "", Optional ByVal Option3 As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("NK_ReplaceInOutBillCopy_status_MAIN", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function NK_ReplacementStockLedger_main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal Option1 As Object = "", Optional ByVal Option2 As Object = "", Optional ByVal Option3 As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("NK_ReplacementStockLedger_main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function NK_RS_OS_Val_Report_Daywise_MAIN(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal Option1 As Object = "", Optional ByVal Option2 As Object = "", Optional ByVal Option3 As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("NK_RS_OS_Val_Report_Daywise_MAIN", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function nk_RsWiseMnthwisePBbillVolVal_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal Option1 As Object = "", Optional ByVal Option2 As Object = "", Optional ByVal Option3 As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("nk_RsWiseMnthwisePBbillVolVal_Main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function NK_SALEOUTSTANDING_COMPANY_MONTH_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal Option1 As Object = "", Optional ByVal Option2 As Object = "", Optional ByVal Option3 As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("NK_SALEOUTSTANDING_COMPANY_MONTH_Main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function NK_SALESMANLEDGER_MAIN(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal Option1 As Object = "", Optional ByVal Option2 As Object = "", Optional ByVal Option3 As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("NK_SALESMANLEDGER_MAIN", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function NK_SchemeDiff_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal Option1 As Object = "", Optional ByVal Option2 As Object = "", Optional ByVal Option3 As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("NK_SchemeDiff_Main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function nk_SD_Mnthwse_SKUwise_Clsg_VolVal_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal Option1 As Object = "", Optional ByVal Option2 As Object = "", Optional ByVal Option3 As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("nk_SD_Mnthwse_SKUwise_Clsg_VolVal_Main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function nk_SD_RS_MONTH_SR_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal Option1 As Object = "", Optional ByVal Option2 As Object = "", Optional ByVal Option3 As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("nk_SD_RS_MONTH_SR_Main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function nk_SD_RS_MONTHWISE_SRRSVOL_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal Option1 As Object = "", Optional ByVal Option2 As Object = "", Optional ByVal Option3 As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("nk_SD_RS_MONTHWISE_SRRSVOL_Main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function NK_SDRS_DepotMnthSKUwseValVol_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal Option1 As Object = "", Optional ByVal Option2 As Object = "", Optional ByVal Option3 As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("NK_SDRS_DepotMnthSKUwseValVol_Main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function NK_UN_TRANSACTED_PARTY_MAIN(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal Option1 As Object = "", Optional ByVal Option2 As Object = "", Optional ByVal Option3 As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("NK_UN_TRANSACTED_PARTY_MAIN", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function ProcessingReportDateWise_MAIN(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal Option1 As Object = "", Optional ByVal Option2 As Object = "", Optional ByVal Option3 As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("ProcessingReportDateWise_MAIN", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function ProcessingReportDateWiseProduct_MAIN(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal Option1 As Object = "", Optional ByVal Option2 As Object = "", Optional ByVal Option3 As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("ProcessingReportDateWiseProduct_MAIN", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function ProductChallan_MAIN(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal Option1 As Object = "", Optional ByVal Option2 As Object = "", Optional ByVal Option3 As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("ProductChallan_MAIN", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function ProductLedgerBySalesMan_Time_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal Option1 As Object = "", Optional ByVal Option2 As Object = "", Optional ByVal Option3 As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("ProductLedgerBySalesMan_Time_Main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function ProdwiseRInRegister_MAIN(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal Option1 As Object = "", Optional ByVal Option2 As Object = "", Optional ByVal Option3 As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("ProdwiseRInRegister_MAIN", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function ProdwiseRInROutegister_MAIN(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal Option1 As Object = "", Optional ByVal Option2 As Object = "", Optional ByVal Option3 As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("ProdwiseRInROutegister_MAIN", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function ProdwiseRInROutegisterPustakP_main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal Option1 As Object = "", Optional ByVal Option2 As Object = "", Optional ByVal Option3 As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("ProdwiseRInROutegisterPustakP_main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function ProdwiseROutRegister_main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal Option1 As Object = "", Optional ByVal Option2 As Object = "", Optional ByVal Option3 As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("ProdwiseROutRegister_main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function ProfitBillWiseSalesExe_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal Option1 As Object = "", Optional ByVal Option2 As Object = "", Optional ByVal Option3 As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("ProfitBillWiseSalesExe_Main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function PurchaseRegisterAccount_MAIN(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal Option1 As Object = "", Optional ByVal Option2 As Object = "", Optional ByVal Option3 As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("PurchaseRegisterAccount_MAIN", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function PurchaseRegisterSingleCompany_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal Option1 As Object = "", Optional ByVal Option2 As Object = "", Optional ByVal Option3 As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("PurchaseRegisterSingleCompany_Main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function PurchaseReportProductBySupplier_MAIN(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal Option1 As Object = "", Optional ByVal Option2 As Object = "", Optional ByVal Option3 As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("PurchaseReportProductBySupplier_MAIN", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function ReplInRegister_main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal Option1 As Object = "", Optional ByVal Option2 As Object = "", Optional ByVal Option3 As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("ReplInRegister_main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function ReplInReplOutRegister_MAIN(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal Option1 As Object = "", Optional ByVal Option2 As Object = "", Optional ByVal Option3 As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("ReplInReplOutRegister_MAIN", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function ReplOutRegister_MAIN(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal Option1 As Object = "", Optional ByVal Option2 As Object = "", Optional ByVal Option3 As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("ReplOutRegister_MAIN", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function RG_CommodityWiseSale_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal Option1 As Object = "", Optional ByVal Option2 As Object = "", Optional ByVal Option3 As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("RG_CommodityWiseSale_Main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function RG_GodownWiseStock(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal Option1 As Object = "", Optional ByVal Option2 As Object = "", Optional ByVal Option3 As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("RG_GodownWiseStock", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function RG_HSNBillCopyDateWise_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal Option1 As Object = "", Optional ByVal Option2 As Object = "", Optional ByVal Option3 As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("RG_HSNBillCopyDateWise_Main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function RG_RplInOutRegister_Detail(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal Option1 As Object = "", Optional ByVal Option2 As Object = "", Optional ByVal Option3 As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("RG_RplInOutRegister_Detail", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function RG_RplInOutRegister_Summary(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal Option1 As Object = "", Optional ByVal Option2 As Object = "", Optional ByVal Option3 As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("RG_RplInOutRegister_Summary", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function RG_SalesManWiseMonthlyCollection_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal Option1 As Object = "", Optional ByVal Option2 As Object = "", Optional ByVal Option3 As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("RG_SalesManWiseMonthlyCollection_Main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function RG_SchemeVerifying(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal Option1 As Object = "", Optional ByVal Option2 As Object = "", Optional ByVal Option3 As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("RG_SchemeVerifying", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function SaleReportBillAllBillBySalesMan_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal Option1 As Object = "", Optional ByVal Option2 As Object = "", Optional ByVal Option3 As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("SaleReportBillAllBillBySalesMan_Main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function SalesManProdCompReport_MAIN(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal Option1 As Object = "", Optional ByVal Option2 As Object = "", Optional ByVal Option3 As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("SalesManProdCompReport_MAIN", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function SalesRegister_main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal Option1 As Object = "", Optional ByVal Option2 As Object = "", Optional ByVal Option3 As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("SalesRegister_main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function SalesRegisterPartyDetail_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal Option1 As Object = "", Optional ByVal Option2 As Object = "", Optional ByVal Option3 As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("SalesRegisterPartyDetail_Main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function SalesStockCompany_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal Option1 As Object = "", Optional ByVal Option2 As Object = "", Optional ByVal Option3 As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("SalesStockCompany_Main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function Sk_BillCollectionReport_250310_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal Option1 As Object = "", Optional ByVal Option2 As Object = "", Optional ByVal Option3 As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("Sk_BillCollectionReport_250310_Main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function Sk_CashFlow_240310_main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal Option1 As Object = "", Optional ByVal Option2 As Object = "", Optional ByVal Option3 As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("Sk_CashFlow_240310_main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function SK_ClaimRegister_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal Option1 As Object = "", Optional ByVal Option2 As Object = "", Optional ByVal Option3 As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("SK_ClaimRegister_Main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function SK_CompanyPartySaleReport_main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal Option1 As Object = "", Optional ByVal Option2 As Object = "", Optional ByVal Option3 As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("SK_CompanyPartySaleReport_main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function SK_CompanyProfitReport_MAIN(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal Option1 As Object = "", Optional ByVal Option2 As Object = "", Optional ByVal Option3 As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("SK_CompanyProfitReport_MAIN", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function Sk_CompanySalesSalesmanWise_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal Option1 As Object = "", Optional ByVal Option2 As Object = "", Optional ByVal Option3 As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("Sk_CompanySalesSalesmanWise_Main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function SK_CompPartyProductReport_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal Option1 As Object = "", Optional ByVal Option2 As Object = "", Optional ByVal Option3 As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("SK_CompPartyProductReport_Main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function SK_DailySalesManReport_main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal Option1 As Object = "", Optional ByVal Option2 As Object = "", Optional ByVal Option3 As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("SK_DailySalesManReport_main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function SK_DailySaleTransferReport_main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal Option1 As Object = "", Optional ByVal Option2 As Object = "", Optional ByVal Option3 As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("SK_DailySaleTransferReport_main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function SK_DailyStatusReport_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal Option1 As Object = "", Optional ByVal Option2 As Object = "", Optional ByVal Option3 As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("SK_DailyStatusReport_Main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function SK_ExpenseReport_NOV2009_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal Option1 As Object = "", Optional ByVal Option2 As Object = "", Optional ByVal Option3 As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("SK_ExpenseReport_NOV2009_Main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function Sk_GodownTransactionProductWise_MAIN(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal Option1 As Object = "", Optional ByVal Option2 As Object = "", Optional ByVal Option3 As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("Sk_GodownTransactionProductWise_MAIN", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function Sk_GroupProductDetailReport_main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal Option1 As Object = "", Optional ByVal Option2 As Object = "", Optional ByVal Option3 As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("Sk_GroupProductDetailReport_main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function SK_HeadQtrOutstandings_NOV2009_main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal Option1 As Object = "", Optional ByVal Option2 As Object = "", Optional ByVal Option3 As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("SK_HeadQtrOutstandings_NOV2009_main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function Sk_HQRCompLevelProdSale_280510_MAIN(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal Option1 As Object = "", Optional ByVal Option2 As Object = "", Optional ByVal Option3 As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("Sk_HQRCompLevelProdSale_280510_MAIN", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function Sk_HQRLevelPartySale_280510_main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal Option1 As Object = "", Optional ByVal Option2 As Object = "", Optional ByVal Option3 As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("Sk_HQRLevelPartySale_280510_main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function Sk_HQRLevelProdSale_280510_main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal Option1 As Object = "", Optional ByVal Option2 As Object = "", Optional ByVal Option3 As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("Sk_HQRLevelProdSale_280510_main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function Sk_HQRMBODetailReport_MAIN(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal Option1 As Object = "", Optional ByVal Option2 As Object = "", Optional ByVal Option3 As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("Sk_HQRMBODetailReport_MAIN", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function Sk_HQRWiseSalesmanPayment_250310_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal Option1 As Object = "", Optional ByVal Option2 As Object = "", Optional ByVal Option3 As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("Sk_HQRWiseSalesmanPayment_250310_Main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function Sk_MainWithDetailCompare_main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal Option1 As Object = "", Optional ByVal Option2 As Object = "", Optional ByVal Option3 As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("Sk_MainWithDetailCompare_main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function SK_MasterMonthlyReportAREA_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal Option1 As Object = "", Optional ByVal Option2 As Object = "", Optional ByVal Option3 As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("SK_MasterMonthlyReportAREA_Main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function SK_MasterMonthlyReportHQR_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal Option1 As Object = "", Optional ByVal Option2 As Object = "", Optional ByVal Option3 As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("SK_MasterMonthlyReportHQR_Main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function SK_MasterMonthlyReportParty(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal Option1 As Object = "", Optional ByVal Option2 As Object = "", Optional ByVal Option3 As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("SK_MasterMonthlyReportParty", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function SK_MonthlyCompanyReport_MAIN(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal Option1 As Object = "", Optional ByVal Option2 As Object = "", Optional ByVal Option3 As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("SK_MonthlyCompanyReport_MAIN", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function SK_MonthlyPartyReportnew_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal Option1 As Object = "", Optional ByVal Option2 As Object = "", Optional ByVal Option3 As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("SK_MonthlyPartyReportnew_Main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function SK_MonthlyReport_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal Option1 As Object = "", Optional ByVal Option2 As Object = "", Optional ByVal Option3 As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("SK_MonthlyReport_Main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function SK_MReceiptDetail_100710_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal Option1 As Object = "", Optional ByVal Option2 As Object = "", Optional ByVal Option3 As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("SK_MReceiptDetail_100710_Main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function SK_MultipleYearCollectionHqr_090210_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal Option1 As Object = "", Optional ByVal Option2 As Object = "", Optional ByVal Option3 As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("SK_MultipleYearCollectionHqr_090210_Main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function SK_MultipleYearSaleReportComp_090210_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal Option1 As Object = "", Optional ByVal Option2 As Object = "", Optional ByVal Option3 As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("SK_MultipleYearSaleReportComp_090210_Main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function SK_MultipleYearSaleReportHqr_090210_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal Option1 As Object = "", Optional ByVal Option2 As Object = "", Optional ByVal Option3 As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("SK_MultipleYearSaleReportHqr_090210_Main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function SK_MultipleYearSaleReportHqrParty_090210_main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal Option1 As Object = "", Optional ByVal Option2 As Object = "", Optional ByVal Option3 As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("SK_MultipleYearSaleReportHqrParty_090210_main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function SK_MultiYearSaleStateMonthly_090210_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal Option1 As Object = "", Optional ByVal Option2 As Object = "", Optional ByVal Option3 As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("SK_MultiYearSaleStateMonthly_090210_Main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function SK_OutStandingsSalesManWise_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal Option1 As Object = "", Optional ByVal Option2 As Object = "", Optional ByVal Option3 As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("SK_OutStandingsSalesManWise_Main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function SK_PartyCompReport_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal Option1 As Object = "", Optional ByVal Option2 As Object = "", Optional ByVal Option3 As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("SK_PartyCompReport_Main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function SK_PartyPurchTranSferInReport_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal Option1 As Object = "", Optional ByVal Option2 As Object = "", Optional ByVal Option3 As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("SK_PartyPurchTranSferInReport_Main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function SK_PartySaleTranSferOutReport_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal Option1 As Object = "", Optional ByVal Option2 As Object = "", Optional ByVal Option3 As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("SK_PartySaleTranSferOutReport_Main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function SK_PartySummaryReport_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal Option1 As Object = "", Optional ByVal Option2 As Object = "", Optional ByVal Option3 As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("SK_PartySummaryReport_Main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function SK_PartyWiseQtyWiseSaleReport_MAIN(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal Option1 As Object = "", Optional ByVal Option2 As Object = "", Optional ByVal Option3 As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("SK_PartyWiseQtyWiseSaleReport_MAIN", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function Sk_PrepareMYearCon(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal Option1 As Object = "", Optional ByVal Option2 As Object = "", Optional ByVal Option3 As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("Sk_PrepareMYearCon", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function SK_ProductStockReport_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal Option1 As Object = "", Optional ByVal Option2 As Object = "", Optional ByVal Option3 As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("SK_ProductStockReport_Main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function Sk_ProductWiseSalesmanSale_250310_MAIN(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal Option1 As Object = "", Optional ByVal Option2 As Object = "", Optional ByVal Option3 As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("Sk_ProductWiseSalesmanSale_250310_MAIN", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function Sk_PurProductDetailSno_100909_main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal Option1 As Object = "", Optional ByVal Option2 As Object = "", Optional ByVal Option3 As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("Sk_PurProductDetailSno_100909_main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function SK_Reconcile_main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal Option1 As Object = "", Optional ByVal Option2 As Object = "", Optional ByVal Option3 As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("SK_Reconcile_main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function Sk_RemarksReport_160510_MAIN(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal Option1 As Object = "", Optional ByVal Option2 As Object = "", Optional ByVal Option3 As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("Sk_RemarksReport_160510_MAIN", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function Sk_RplInOutReport_071009_main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal Option1 As Object = "", Optional ByVal Option2 As Object = "", Optional ByVal Option3 As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("Sk_RplInOutReport_071009_main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function SK_SalemanPartyProdReport_250310_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal Option1 As Object = "", Optional ByVal Option2 As Object = "", Optional ByVal Option3 As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("SK_SalemanPartyProdReport_250310_Main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function SK_SaleReportCompHqrPartyDetail_MAIN(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal Option1 As Object = "", Optional ByVal Option2 As Object = "", Optional ByVal Option3 As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("SK_SaleReportCompHqrPartyDetail_MAIN", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function SK_SaleReportCompHqrPartySuMMary_MAIN(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal Option1 As Object = "", Optional ByVal Option2 As Object = "", Optional ByVal Option3 As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("SK_SaleReportCompHqrPartySuMMary_MAIN", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function SK_SalesCoMMissionCompGroupWise_MAIN(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal Option1 As Object = "", Optional ByVal Option2 As Object = "", Optional ByVal Option3 As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("SK_SalesCoMMissionCompGroupWise_MAIN", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function SK_SalesCoMMissionPartyWise_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal Option1 As Object = "", Optional ByVal Option2 As Object = "", Optional ByVal Option3 As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("SK_SalesCoMMissionPartyWise_Main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function SK_SalesmanBIllwise_MAIN(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal Option1 As Object = "", Optional ByVal Option2 As Object = "", Optional ByVal Option3 As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("SK_SalesmanBIllwise_MAIN", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function SK_SalesmanBillWiseComReport_050408_MAIN(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal Option1 As Object = "", Optional ByVal Option2 As Object = "", Optional ByVal Option3 As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("SK_SalesmanBillWiseComReport_050408_MAIN", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function SK_SalesmanBillWiseComReport_050408PARTY_main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal Option1 As Object = "", Optional ByVal Option2 As Object = "", Optional ByVal Option3 As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("SK_SalesmanBillWiseComReport_050408PARTY_main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function SK_SalesmanCollection_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal Option1 As Object = "", Optional ByVal Option2 As Object = "", Optional ByVal Option3 As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("SK_SalesmanCollection_Main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function Sk_SalesmanCompLevelProdSale_280510_MAIN(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal Option1 As Object = "", Optional ByVal Option2 As Object = "", Optional ByVal Option3 As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("Sk_SalesmanCompLevelProdSale_280510_MAIN", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function Sk_SalesmanLevelPartySale_280510_main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal Option1 As Object = "", Optional ByVal Option2 As Object = "", Optional ByVal Option3 As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("Sk_SalesmanLevelPartySale_280510_main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function Sk_SalesmanLevelProdSale_280510_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal Option1 As Object = "", Optional ByVal Option2 As Object = "", Optional ByVal Option3 As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("Sk_SalesmanLevelProdSale_280510_Main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function Sk_SalesmanLevelProdSaleParty_280510_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal Option1 As Object = "", Optional ByVal Option2 As Object = "", Optional ByVal Option3 As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("Sk_SalesmanLevelProdSaleParty_280510_Main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function SK_SalesmanOutstandingsAnalysis_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal Option1 As Object = "", Optional ByVal Option2 As Object = "", Optional ByVal Option3 As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("SK_SalesmanOutstandingsAnalysis_Main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function Sk_SalesmanSaleReport_250310_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal Option1 As Object = "", Optional ByVal Option2 As Object = "", Optional ByVal Option3 As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("Sk_SalesmanSaleReport_250310_Main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function Sk_SalesmanwiseCollection_250310_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal Option1 As Object = "", Optional ByVal Option2 As Object = "", Optional ByVal Option3 As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("Sk_SalesmanwiseCollection_250310_Main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function SK_SalesmanWiseComReportSuMMary_050408_MAIN(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal Option1 As Object = "", Optional ByVal Option2 As Object = "", Optional ByVal Option3 As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("SK_SalesmanWiseComReportSuMMary_050408_MAIN", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function SK_SalesPersonAnalysisReport_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal Option1 As Object = "", Optional ByVal Option2 As Object = "", Optional ByVal Option3 As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("SK_SalesPersonAnalysisReport_Main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function SK_SalesReportSalesMan_MAIN(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal Option1 As Object = "", Optional ByVal Option2 As Object = "", Optional ByVal Option3 As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("SK_SalesReportSalesMan_MAIN", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function CompanyWiseInvestment_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal Option1 As Object = "", Optional ByVal Option2 As Object = "", Optional ByVal Option3 As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("CompanyWiseInvestment_Main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        ' The old special report window (Extra1) asks this library for the GST input / output and purchase HSN
        ' reports, which PmsEssacNet and PmsEssReportNet hold: passed on to them.
        Public Function RG_GstInputOutput(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal Option1 As Object = "", Optional ByVal Option2 As Object = "", Optional ByVal Option3 As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return New Global.PmsEssacNet.PmsEssac4().RG_GstInputOutput(myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function RG_PurchaseHSNSummary_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal Option1 As Object = "", Optional ByVal Option2 As Object = "", Optional ByVal Option3 As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return New Global.PmsEssReportNet.ReportEssNet().RG_PurchaseHSNSummary_Main(myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function RG_HSNPurcahseCopyDateWise_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal Option1 As Object = "", Optional ByVal Option2 As Object = "", Optional ByVal Option3 As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return New Global.PmsEssReportNet.ReportEssNet().RG_HSNPurcahseCopyDateWise_Main(myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function SK_SaleWithoutLrnoReport_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal Option1 As Object = "", Optional ByVal Option2 As Object = "", Optional ByVal Option3 As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("SK_SaleWithoutLrnoReport_Main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function SK_SchemeLedger_MAIN(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal Option1 As Object = "", Optional ByVal Option2 As Object = "", Optional ByVal Option3 As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("SK_SchemeLedger_MAIN", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function Sk_ShortageSurplusBillwise_main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal Option1 As Object = "", Optional ByVal Option2 As Object = "", Optional ByVal Option3 As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("Sk_ShortageSurplusBillwise_main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function Sk_ShortageSurplusProductwise(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal Option1 As Object = "", Optional ByVal Option2 As Object = "", Optional ByVal Option3 As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("Sk_ShortageSurplusProductwise", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function SK_StateCollMonthlyMYear_090210_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal Option1 As Object = "", Optional ByVal Option2 As Object = "", Optional ByVal Option3 As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("SK_StateCollMonthlyMYear_090210_Main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function SK_StatReportDatewise_main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal Option1 As Object = "", Optional ByVal Option2 As Object = "", Optional ByVal Option3 As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("SK_StatReportDatewise_main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function SK_StockReportDetail_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal Option1 As Object = "", Optional ByVal Option2 As Object = "", Optional ByVal Option3 As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("SK_StockReportDetail_Main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function SK_VoucherReportCheque_MAIN(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal Option1 As Object = "", Optional ByVal Option2 As Object = "", Optional ByVal Option3 As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("SK_VoucherReportCheque_MAIN", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function SK_VoucherTypeMnodetail_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal Option1 As Object = "", Optional ByVal Option2 As Object = "", Optional ByVal Option3 As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("SK_VoucherTypeMnodetail_Main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function StockLedgerProductGodown_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal Option1 As Object = "", Optional ByVal Option2 As Object = "", Optional ByVal Option3 As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("StockLedgerProductGodown_Main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function StockRecGodownGroup_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal Option1 As Object = "", Optional ByVal Option2 As Object = "", Optional ByVal Option3 As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("StockRecGodownGroup_Main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function StockReconciliationAllSummaryGS_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal Option1 As Object = "", Optional ByVal Option2 As Object = "", Optional ByVal Option3 As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("StockReconciliationAllSummaryGS_Main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function StockTransferReport_MAIN(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal Option1 As Object = "", Optional ByVal Option2 As Object = "", Optional ByVal Option3 As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("StockTransferReport_MAIN", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function SupplierProductByPurchaseMULTI_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal Option1 As Object = "", Optional ByVal Option2 As Object = "", Optional ByVal Option3 As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("SupplierProductByPurchaseMULTI_Main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function TrailBalanceHqtr_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal Option1 As Object = "", Optional ByVal Option2 As Object = "", Optional ByVal Option3 As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("TrailBalanceHqtr_Main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

    End Class

End Namespace
