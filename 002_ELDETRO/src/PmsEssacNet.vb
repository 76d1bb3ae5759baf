' Stands in for the maker's accounts report library PmsEssacNet (class PmsEssac4), which the report windows
' (Form11New, Form11) and the print routines (Module3) call for registers, books, ledgers, trial balance and
' final accounts. Window reports are definitions (title, parameterised SQL over the company file's tables,
' headings, widths, totalled columns) run by the shared ReportLibraryCore with the callers' shape (window,
' connection, universal-date flag, from, to, DispStack, DispRecord, operator, options…) returning "1" = the
' new DispStack and "2" = DispRecord; Form11Registers takes the register's number as its last argument.
' Account balances come from the account postings (ReportLibraryBuilders.Postings). The RG_ print routines
' fill temp3, which the printed layouts read ordered by its rate column.
Imports ELDETRO.ReportLibraryBuilders
Imports ELDETRO.ReportLibraryCore

Namespace Global.PmsEssacNet

    Public Class PmsEssac4

        Private Const CashBookSql As String = "SELECT moneydetail.mdate, 'Receipt', moneydetail.mno, party.pname, moneydetail.cramount, 0 FROM (([money] INNER JOIN moneydetail ON [money].mno = moneydetail.mno) LEFT JOIN party ON moneydetail.pcode = party.pcode) WHERE [money].mop = 'C' AND moneydetail.cramount > 0 AND [money].mdate BETWEEN ? AND ? UNION ALL SELECT voucherdetail.mdate, 'Payment', voucherdetail.mno, party.pname, 0, voucherdetail.dramount FROM ((voucher INNER JOIN voucherdetail ON voucher.mno = voucherdetail.mno) LEFT JOIN party ON voucherdetail.pcode = party.pcode) WHERE voucher.mop = 'C' AND voucherdetail.dramount > 0 AND voucher.mdate BETWEEN ? AND ? ORDER BY 1, 2, 3"
        ' Quantities of a product bought and sold in the period (two period parameters each) and in stock.
        Private Const PurQty As String = "(SELECT SUM(purchasedetail.qtybilled + IIf(purchasedetail.qtyfree Is Null, 0, purchasedetail.qtyfree)) FROM purchasedetail INNER JOIN purchase ON purchasedetail.sno = purchase.sno WHERE purchasedetail.pno1 = product.pno1 AND purchase.sdate BETWEEN ? AND ?)"
        Private Const SaleQty As String = "(SELECT SUM(saledetail.quantity + IIf(saledetail.freequantity Is Null, 0, saledetail.freequantity)) FROM saledetail INNER JOIN sale ON saledetail.invno = sale.invno WHERE saledetail.pno1 = product.pno1 AND sale.invdate BETWEEN ? AND ?)"
        Private Const StockOfProduct As String = "(SELECT SUM(stock.quantity) FROM stock WHERE stock.pno1 = product.pno1)"

        Private Shared ReadOnly Reports As New Dictionary(Of String, Global.ELDETRO.ReportDefinition)(StringComparer.OrdinalIgnoreCase)

        Shared Sub New()
            ' Trial balance, group ledgers, final accounts (balances from the account postings, see ReportLibraryBuilders.Postings)
            Add("TrailBalanceAllWithGroup|TrailBalanceAllWithGroup_ORG", DefineReport("TrailBalance", "SELECT groupaccount.groupname, party.pname, IIf(" & PartyBalance & " > 0, " & PartyBalance & ", 0), IIf(" & PartyBalance & " < 0, -" & PartyBalance & ", 0) FROM ((party LEFT JOIN groupaccount ON party.accounttype = groupaccount.groupaccno) LEFT JOIN " & BalanceAtEnd & " ON party.pcode = bal.pcode) WHERE " & PartyBalance & " <> 0 ORDER BY groupaccount.groupname, party.pname", "T", "Group|Account|Debit|Credit", "2500|3000|1400|1400", "2,3"))
            Add("TrailBalance_Main|TrailBalance_Main_Org", DefineReport("Group Ledger (Trial Balance Group Wise)", "SELECT groupaccount.groupname, SUM(IIf(" & PartyBalance & " > 0, " & PartyBalance & ", 0)), SUM(IIf(" & PartyBalance & " < 0, -" & PartyBalance & ", 0)) FROM ((party LEFT JOIN groupaccount ON party.accounttype = groupaccount.groupaccno) LEFT JOIN " & BalanceAtEnd & " ON party.pcode = bal.pcode) WHERE " & PartyBalance & " <> 0 GROUP BY groupaccount.groupname ORDER BY groupaccount.groupname", "T", "Group|Debit|Credit", "3000|1400|1400", "1,2"))
            Add("BalanceSheet_Main", DefineReport("BalanceSheet", "SELECT groupaccount.grouptype, groupaccount.groupname, SUM(IIf(" & PartyBalance & " < 0, -" & PartyBalance & ", 0)), SUM(IIf(" & PartyBalance & " > 0, " & PartyBalance & ", 0)) FROM ((party LEFT JOIN groupaccount ON party.accounttype = groupaccount.groupaccno) LEFT JOIN " & BalanceAtEnd & " ON party.pcode = bal.pcode) WHERE " & PartyBalance & " <> 0 GROUP BY groupaccount.grouptype, groupaccount.groupname ORDER BY groupaccount.grouptype, groupaccount.groupname", "T", "Type|Group|Liabilities|Assets", "1200|3000|1400|1400", "2,3"))
            Add("ProfitLossAc_MAIN", DefineReport("Profit & Loss Account", "SELECT 'Sales', 0, SUM(sale.gross) FROM sale WHERE sale.invdate BETWEEN ? AND ? UNION ALL SELECT 'Sales Return', SUM(credit.gross), 0 FROM credit WHERE credit.creditdate BETWEEN ? AND ? UNION ALL SELECT 'Purchases', SUM(purchase.gross), 0 FROM purchase WHERE purchase.sdate BETWEEN ? AND ? UNION ALL SELECT 'Purchase Return', 0, SUM(debit.gross) FROM debit WHERE debit.creditdate BETWEEN ? AND ? UNION ALL SELECT 'Closing Stock', 0, SUM(" & StockValue & ") FROM stock UNION ALL SELECT party.pname, SUM(voucherdetail.dramount), 0 FROM voucherdetail INNER JOIN party ON voucherdetail.pcode = party.pcode WHERE voucherdetail.mdate BETWEEN ? AND ? AND voucherdetail.dramount > 0 AND voucherdetail.pcode NOT IN (SELECT sale.pcode FROM sale WHERE sale.pcode Is Not Null) AND voucherdetail.pcode NOT IN (SELECT purchase.pcode FROM purchase WHERE purchase.pcode Is Not Null) GROUP BY party.pname", "FTFTFTFTFT", "Particulars|Debit|Credit", "4000|1400|1400", "1,2"))
            Add("AccountLedgerGroupSumm_Main|AccountLedgerGroupSumm_Main_Org", DefineReport("Account Ledger Group Summary", "SELECT groupaccount.groupname, SUM(" & MoveOpening & "), SUM(" & MoveDr & "), SUM(" & MoveCr & "), SUM(" & MoveClosing & ") FROM ((party LEFT JOIN groupaccount ON party.accounttype = groupaccount.groupaccno) LEFT JOIN " & PeriodMovement & " ON party.pcode = mv.pcode) GROUP BY groupaccount.groupname ORDER BY groupaccount.groupname", "FFTFTT", "Group|Opening|Debit|Credit|Closing", "3000|1400|1400|1400|1400", "1,2,3,4"))
            Add("LedgerDistrict_main", DefineReport("Party Ledger Head Qtr Wise", "SELECT district.districtname, party.pname, " & MoveOpening & ", " & MoveDr & ", " & MoveCr & ", " & MoveClosing & " FROM ((party LEFT JOIN district ON party.partydistrict = district.districtno) LEFT JOIN " & PeriodMovement & " ON party.pcode = mv.pcode) WHERE mv.pcode Is Not Null OR " & PartyOpening & " <> 0 ORDER BY district.districtname, party.pname", "FFTFTT", "Head Qtr|Party|Opening|Debit|Credit|Closing", "2500|3000|1400|1400|1400|1400", "2,3,4,5"))
            Add("RG_LedgerArea_Main", DefineReport("Party Ledger Area Wise", "SELECT area.areaname, party.pname, " & MoveOpening & ", " & MoveDr & ", " & MoveCr & ", " & MoveClosing & " FROM (((party LEFT JOIN district ON party.partydistrict = district.districtno) LEFT JOIN area ON district.areano = area.areano) LEFT JOIN " & PeriodMovement & " ON party.pcode = mv.pcode) WHERE mv.pcode Is Not Null OR " & PartyOpening & " <> 0 ORDER BY area.areaname, party.pname", "FFTFTT", "Area|Party|Opening|Debit|Credit|Closing", "2500|3000|1400|1400|1400|1400", "2,3,4,5"))
            Add("GroupLedger_main", LinesReport("Group Ledger Detail", "groupaccount.groupname|party.pname|post.pdate|post.vtype|post.vno|post.dr|post.cr", "Group|Account|Date|Type|No|Debit|Credit", "((" & Postings & " INNER JOIN party ON post.pcode = party.pcode) LEFT JOIN groupaccount ON party.accounttype = groupaccount.groupaccno)", "post.pdate", "", "groupaccount.groupname, party.pname, post.pdate", "", "5,6"))
            Add("SK_GroupLedger_NOV2009_Main", GroupedReport("Monthly Group Ledger", "groupaccount.groupname|Year(post.pdate)|Month(post.pdate)", "Group|Year|Month", "((" & Postings & " INNER JOIN party ON post.pcode = party.pcode) LEFT JOIN groupaccount ON party.accounttype = groupaccount.groupaccno)", "post.pdate", "SUM(post.dr)|SUM(post.cr)", "Debit|Credit"))
            Add("AgeOutStandingIndividual_MAIN", AgedReport("Age Outstanding Party Wise", "party.pname", "Party", SaleBills))

            ' Books: cash, bank, journal, vouchers
            Add("CashBookNew_main|CashBookNew", DefineReport("CashBookNew", CashBookSql, "FTFT", "Date|Type|No|Account|Receipt|Payment", "1100|1000|1000|3000|1400|1400", "4,5"))
            Add("BankRecon_Main", DefineReport("Bank Reconciliation (Uncleared At Period End)", "SELECT 'Receipt', [money].mno, [money].mdate, [money].mopbank, [money].mopno, [money].mopdate, (SELECT SUM(moneydetail.cramount) FROM moneydetail WHERE moneydetail.mno = [money].mno), 0 FROM [money] WHERE [money].mop <> 'C' AND [money].mdate <= ? AND ([money].cleardate Is Null OR [money].cleardate > ?) UNION ALL SELECT 'Payment', voucher.mno, voucher.mdate, voucher.mopbank, voucher.mopno, voucher.mopdate, 0, (SELECT SUM(voucherdetail.dramount) FROM voucherdetail WHERE voucherdetail.mno = voucher.mno) FROM voucher WHERE voucher.mop <> 'C' AND voucher.mdate <= ? AND (voucher.cleardate Is Null OR voucher.cleardate > ?) ORDER BY 3, 2", "TTTT", "Type|No|Date|Bank|Cheque No|Cheque Date|Deposited|Issued", "1000|1000|1100|2500|1200|1100|1400|1400", "6,7"))
            Add("SK_Reconcile_main", DefineReport("Cheque Reconcile (Cleared In Period)", "SELECT 'Receipt', [money].mno, [money].mdate, [money].mopbank, [money].mopno, [money].cleardate, (SELECT SUM(moneydetail.cramount) FROM moneydetail WHERE moneydetail.mno = [money].mno), 0 FROM [money] WHERE [money].cleardate BETWEEN ? AND ? UNION ALL SELECT 'Payment', voucher.mno, voucher.mdate, voucher.mopbank, voucher.mopno, voucher.cleardate, 0, (SELECT SUM(voucherdetail.dramount) FROM voucherdetail WHERE voucherdetail.mno = voucher.mno) FROM voucher WHERE voucher.cleardate BETWEEN ? AND ? ORDER BY 6, 2", "FTFT", "Type|No|Date|Bank|Cheque No|Clear Date|Deposited|Issued", "1000|1000|1100|2500|1200|1100|1400|1400", "6,7"))
            Add("bankreport_main", DefineReport("Bank Copy Report", "SELECT t.bank, SUM(t.rcpt), SUM(t.pay) FROM (SELECT [money].mopbank AS bank, moneydetail.cramount AS rcpt, 0 AS pay FROM [money] INNER JOIN moneydetail ON [money].mno = moneydetail.mno WHERE [money].mop <> 'C' AND [money].mdate BETWEEN ? AND ? UNION ALL SELECT voucher.mopbank, 0, voucherdetail.dramount FROM voucher INNER JOIN voucherdetail ON voucher.mno = voucherdetail.mno WHERE voucher.mop <> 'C' AND voucher.mdate BETWEEN ? AND ?) AS t GROUP BY t.bank ORDER BY t.bank", "FTFT", "Bank|Deposited|Issued", "3000|1400|1400", "1,2"))
            Add("JournalRegister_Main", LinesReport("Journal Register", "journal.mno|journal.mdate|party.pname|journaldetail.dramount|journaldetail.cramount|journal.narration", "Journal No|Date|Account|Debit|Credit|Narration", "((journal INNER JOIN journaldetail ON journal.mno = journaldetail.mno) LEFT JOIN party ON journaldetail.pcode = party.pcode)", "journal.mdate", "", "journal.mdate, journal.mno", "", "3,4"))
            Add("SK_VoucherTypeMnodetail_Main", DefineReport("Multi Voucher Register", "SELECT 'Receipt', [money].mno, [money].mdate, [money].narration, (SELECT SUM(moneydetail.cramount) FROM moneydetail WHERE moneydetail.mno = [money].mno) FROM [money] WHERE [money].mdate BETWEEN ? AND ? UNION ALL SELECT 'Payment', voucher.mno, voucher.mdate, voucher.narration, (SELECT SUM(voucherdetail.dramount) FROM voucherdetail WHERE voucherdetail.mno = voucher.mno) FROM voucher WHERE voucher.mdate BETWEEN ? AND ? UNION ALL SELECT 'Journal', journal.mno, journal.mdate, journal.narration, (SELECT SUM(journaldetail.dramount) FROM journaldetail WHERE journaldetail.mno = journal.mno) FROM journal WHERE journal.mdate BETWEEN ? AND ? ORDER BY 3, 1, 2", "FTFTFT", "Type|No|Date|Narration|Amount", "1000|1000|1100|4000|1400", "4"))
            Add("Sk_CashFlow_240310_main", DefineReport("Cash Flow", "SELECT Year(t.d), Month(t.d), SUM(t.inflow), SUM(t.outflow), SUM(t.inflow - t.outflow) FROM (SELECT moneydetail.mdate AS d, moneydetail.cramount AS inflow, 0 AS outflow FROM moneydetail WHERE moneydetail.mdate BETWEEN ? AND ? AND moneydetail.cramount > 0 UNION ALL SELECT voucherdetail.mdate, 0, voucherdetail.dramount FROM voucherdetail WHERE voucherdetail.mdate BETWEEN ? AND ? AND voucherdetail.dramount > 0) AS t GROUP BY Year(t.d), Month(t.d) ORDER BY Year(t.d), Month(t.d)", "FTFT", "Year|Month|Inflow|Outflow|Net", "900|900|1400|1400|1400", "2,3,4"))
            Add("ledgerpartywise_Main_p", LinesReport("Ledger With Product Detail", "party.pname|sale.invdate|sale.invno|product.pname|saledetail.quantity|saledetail.rate|" & SaleAmt, "Party|Date|Inv No|Product|Qty|Rate|Amount", SaleLines, "sale.invdate", "", "party.pname, sale.invdate, sale.invno", "", "4,6"))

            ' Sale, purchase, credit and debit registers
            Add("SalesRegisterR_Main|SalesRegisterR_Main_Org|SalesRegisterR", LinesReport("Sales Register", "sale.invno|sale.invdate|party.pname|party.bstno|sale.gross - " & Nz0("sale.prodwisetax") & "|sale.prodwisetax|sale.gross", "Inv No|Date|Party|GSTIN|Taxable|Tax|Amount", SaleBills, "sale.invdate", "", "sale.invdate, sale.invno", "", "4,5,6"))
            Add("SalesRegisterDateWise_Main|SalesRegisterDateWise", GroupedReport("Sale Register Date Wise", "sale.invdate", "Date", SaleBills, "sale.invdate", "COUNT(sale.invno)|SUM(sale.prodwisetax)|SUM(sale.gross)", "Bills|Tax|Amount"))
            Add("SalesRegisterParty_main", GroupedReport("Sale Register Party Wise", "party.pname", "Party", SaleBills, "sale.invdate", "COUNT(sale.invno)|SUM(sale.prodwisetax)|SUM(sale.gross)", "Bills|Tax|Amount"))
            Add("SalesRegisterPartyDetail_Main", LinesReport("Sale Register Party Detail", "party.pname|sale.invno|sale.invdate|sale.prodwisetax|sale.gross", "Party|Inv No|Date|Tax|Amount", SaleBills, "sale.invdate", "", "party.pname, sale.invdate, sale.invno", "", "3,4"))
            Add("SalesRegister_main", LinesReport("Sale Register (Multi Discount)", "sale.invno|sale.invdate|party.pname|product.pname|saledetail.quantity|saledetail.rate|saledetail.discount1|saledetail.discount2|saledetail.discount3|saledetail.discount4|saledetail.amount", "Inv No|Date|Party|Product|Qty|Rate|Disc 1|Disc 2|Disc 3|Disc 4|Amount", SaleLines, "sale.invdate", "", "sale.invdate, sale.invno", "", "4,10"))
            Add("SalesCreditRegister_MAIN|SalesCreditRegister", DefineReport("Sale Credit Register", "SELECT 'Sale', sale.invno, sale.invdate, party.pname, sale.gross, 0 FROM " & SaleBills & " WHERE sale.invdate BETWEEN ? AND ? UNION ALL SELECT 'Credit Note', credit.creditno, credit.creditdate, party.pname, 0, credit.gross FROM credit LEFT JOIN party ON credit.pcode = party.pcode WHERE credit.creditdate BETWEEN ? AND ? ORDER BY 3, 1, 2", "FTFT", "Type|No|Date|Party|Sale|Credit Note", "1200|1200|1100|3000|1400|1400", "4,5"))
            Add("CreditNoteRegister_Main", LinesReport("Credit Note Register", "credit.creditno|credit.creditdate|party.pname|product.pname|creditdetail.quantity|creditdetail.amount", "Credit Note No|Date|Party|Product|Qty|Amount", CreditLines, "credit.creditdate", "", "credit.creditdate, credit.creditno", "", "4,5"))
            Add("DebitNoteRegister_Main", LinesReport("Debit Note Register", "debit.creditno|debit.creditdate|party.pname|product.pname|debitdetail.quantity|debitdetail.amount", "Debit Note No|Date|Party|Product|Qty|Amount", DebitLines, "debit.creditdate", "", "debit.creditdate, debit.creditno", "", "4,5"))
            Add("PurchaseRegisterR_MAIN|PurchaseRegisterR_MAIN_Org|PurchaseRegisterR", LinesReport("Purchase Register A/C", "purchase.sno|purchase.invno|purchase.sdate|party.pname|party.bstno|purchase.gross - " & Nz0("purchase.prodtax") & "|purchase.prodtax|purchase.gross", "Entry No|Bill No|Date|Supplier|GSTIN|Taxable|Tax|Amount", PurBills, "purchase.sdate", "", "purchase.sdate, purchase.sno", "", "5,6,7"))
            Add("PurchaseRegisterAccount_MAIN", GroupedReport("Purchase Register Account Wise", "purchase.invoicetype", "Purchase Type", PurBills, "purchase.sdate", "COUNT(purchase.sno)|SUM(purchase.prodtax)|SUM(purchase.gross)", "Bills|Tax|Amount"))
            Add("PurchaseRegisterParty", GroupedReport("Purchase Register Supplier Wise", "party.pname", "Supplier", PurBills, "purchase.sdate", "COUNT(purchase.sno)|SUM(purchase.prodtax)|SUM(purchase.gross)", "Bills|Tax|Amount"))
            Add("PurchaseRegisterSingleCompany_Main", GroupedReport("Purchase Register Supplier Detail", "party.pname|product.pname", "Supplier|Product", PurLines, "purchase.sdate", "SUM(purchasedetail.qtybilled)|SUM(purchasedetail.qtyfree)|SUM(" & PurAmt & ")", "Qty|Free|Amount"))
            Add("Sk_PurchaseRegister_NOV2009", GroupedReport("Purchase Monthly [Account Books Register]", "Year(purchase.sdate)|Month(purchase.sdate)", "Year|Month", PurBills, "purchase.sdate", "COUNT(purchase.sno)|SUM(purchase.prodtax)|SUM(purchase.gross)", "Bills|Tax|Amount"))
            Add("RG_CommodityWiseSaleRegister", GroupedReport("Commodity Wise Sale Register", "product.groupname", "Commodity", SaleLines, "sale.invdate", "SUM(saledetail.quantity)|SUM(saledetail.tax)|SUM(" & SaleAmt & ")", "Qty|Tax|Amount"))
            Add("RG_Form24CommodityWiseReport", GroupedReport("Commodity / Bill Wise Sale", "product.groupname|sale.invno|sale.invdate|party.pname", "Commodity|Inv No|Date|Party", SaleLines, "sale.invdate", "SUM(saledetail.quantity)|SUM(" & SaleAmt & ")", "Qty|Amount"))
            Add("RG_SupplierWiseCommodityRegister_Main", GroupedReport("Commodity Register Supplier Wise", "party.pname|product.groupname", "Supplier|Commodity", PurLines, "purchase.sdate", "SUM(purchasedetail.qtybilled)|SUM(" & PurAmt & ")", "Qty|Amount"))
            Add("MR_ExtractRegister_Main", GroupedReport("Extract Register Group Wise", "product.groupname|product.pname", "Group|Product", SaleLines, "sale.invdate", "SUM(saledetail.quantity)|SUM(saledetail.tax)|SUM(" & SaleAmt & ")", "Qty|Tax|Amount"))
            Add("MR_LCRegister_Main", GroupedReport("Local / Central Sale Register", "IIf(sale.statecode = sale.STATECODESUPPLY OR sale.STATECODESUPPLY Is Null, 'Local', 'Central')|party.pname", "Type|Party", SaleBills, "sale.invdate", "COUNT(sale.invno)|SUM(sale.prodwisetax)|SUM(sale.gross)", "Bills|Tax|Amount"))
            Add("MR_GstInputOutput_Main|RG_GstInputOutput", DefineReport("GST Input / Output", "SELECT Year(t.d), Month(t.d), SUM(t.saletaxable), SUM(t.outtax), SUM(t.purtaxable), SUM(t.intax), SUM(t.outtax - t.intax) FROM (SELECT sale.invdate AS d, sale.gross - " & Nz0("sale.prodwisetax") & " AS saletaxable, " & Nz0("sale.prodwisetax") & " AS outtax, 0 AS purtaxable, 0 AS intax FROM sale WHERE sale.invdate BETWEEN ? AND ? UNION ALL SELECT purchase.sdate, 0, 0, purchase.gross - " & Nz0("purchase.prodtax") & ", " & Nz0("purchase.prodtax") & " FROM purchase WHERE purchase.sdate BETWEEN ? AND ?) AS t GROUP BY Year(t.d), Month(t.d) ORDER BY Year(t.d), Month(t.d)", "FTFT", "Year|Month|Sale Taxable|Output Tax|Purchase Taxable|Input Tax|Tax Payable", "900|900|1400|1400|1400|1400|1400", "2,3,4,5,6"))
            Add("SK_ClaimRegister_Main", LinesReport("Claim Register", "claim.claimno|claim.claimdate|party.pname|claim.total|claim.settleddate|claim.settledamount", "Claim No|Date|Party|Amount|Settled On|Settled Amount", "(claim LEFT JOIN party ON claim.pcode = party.pcode)", "claim.claimdate", "", "claim.claimdate, claim.claimno", "", "3,5"))
            Add("MR_EmiProfit_Main", LinesReport("EMI Profit Report", "emidetail.emino|journal.mdate|party.pname|journaldetail.dramount|emidetail.paid|" & Nz0("emidetail.paid") & " - journaldetail.dramount", "EMI No|Date|Party|Financed|Collected|Profit", "(((emidetail INNER JOIN journal ON emidetail.jrlno = journal.mno) INNER JOIN journaldetail ON journal.mno = journaldetail.mno) LEFT JOIN party ON journaldetail.pcode = party.pcode)", "journal.mdate", "journaldetail.dramount > 0", "journal.mdate, emidetail.emino", "", "3,4,5"))

            ' Stock and van loading
            Add("RG_StockSummaryDateWise|Form11Registers#16|MR_STOCKRegister_Main", DefineReport("Date Wise Stock Summary", "SELECT product.pname, " & PurQty & ", " & SaleQty & ", " & StockOfProduct & " FROM product WHERE " & PurQty & " Is Not Null OR " & SaleQty & " Is Not Null OR " & StockOfProduct & " Is Not Null ORDER BY product.pname", "FTFTFTFT", "Product|Purchased|Sold|Stock", "3000|1200|1200|1200", "1,2,3"))
            Add("MR_ProductWiseStock_Main|Form11Registers#19", DefineReport("Day Wise Product Stock", "SELECT t.d, t.product, SUM(t.inqty), SUM(t.outqty) FROM (SELECT purchase.sdate AS d, product.pname AS product, purchasedetail.qtybilled + " & Nz0("purchasedetail.qtyfree") & " AS inqty, 0 AS outqty FROM (purchasedetail INNER JOIN purchase ON purchasedetail.sno = purchase.sno) INNER JOIN product ON purchasedetail.pno1 = product.pno1 WHERE purchase.sdate BETWEEN ? AND ? UNION ALL SELECT sale.invdate, product.pname, 0, saledetail.quantity + " & Nz0("saledetail.freequantity") & " FROM (saledetail INNER JOIN sale ON saledetail.invno = sale.invno) INNER JOIN product ON saledetail.pno1 = product.pno1 WHERE sale.invdate BETWEEN ? AND ?) AS t GROUP BY t.d, t.product ORDER BY t.d, t.product", "FTFT", "Date|Product|In|Out", "1100|3000|1200|1200", "2,3"))
            Add("RG_QuotationVanLoading", GroupedReport("Quotation Van Loading Report", "product.pname", "Product", "((quotationdetail INNER JOIN quotation ON quotationdetail.invno = quotation.invno) INNER JOIN product ON quotationdetail.pno1 = product.pno1)", "quotation.invdate", "SUM(quotationdetail.quantity)|SUM(quotationdetail.freequantity)|SUM(quotationdetail.quantity * quotationdetail.rate)", "Qty|Free|Amount"))
            Add("Sk_VanLoadingReport_250310", GroupedReport("Van Loading Report", "product.pname", "Product", "((packdetail INNER JOIN pack ON packdetail.invno = pack.invno) INNER JOIN product ON packdetail.pno1 = product.pno1)", "pack.invdate", "SUM(packdetail.quantity)|SUM(packdetail.freequantity)|SUM(packdetail.quantity * packdetail.rate)", "Qty|Free|Amount"))

            ' Registers picked by the last argument of Form11Registers
            Add("Form11Registers|Form11Registers#0", LinesReport("Sale Register", "sale.invno|sale.invdate|party.pname|party.bstno|sale.prodwisetax|sale.gross", "Inv No|Date|Party|GSTIN|Tax|Amount", SaleBills, "sale.invdate", "", "sale.invdate, sale.invno", "", "4,5"))
            Add("Form11Registers#1", GroupedReport("Sale Daily / Monthly", "sale.invdate", "Date", "sale", "sale.invdate", "COUNT(sale.invno)|SUM(sale.gross)", "Bills|Amount"))
            Add("Form11Registers#2", GroupedReport("Purchase Daily / Monthly", "purchase.sdate", "Date", "purchase", "purchase.sdate", "COUNT(purchase.sno)|SUM(purchase.gross)", "Bills|Amount"))
            Add("Form11Registers#3", GroupedReport("Credit Note Register Monthly Party Wise", "party.pname|Year(credit.creditdate)|Month(credit.creditdate)", "Party|Year|Month", "(credit LEFT JOIN party ON credit.pcode = party.pcode)", "credit.creditdate", "COUNT(credit.creditno)|SUM(credit.gross)", "Notes|Amount"))
            Add("Form11Registers#4", GroupedReport("Credit Note Daily / Monthly", "credit.creditdate", "Date", "credit", "credit.creditdate", "COUNT(credit.creditno)|SUM(credit.gross)", "Notes|Amount"))
            Add("Form11Registers#5", GroupedReport("Debit Note Daily / Monthly", "debit.creditdate", "Date", "debit", "debit.creditdate", "COUNT(debit.creditno)|SUM(debit.gross)", "Notes|Amount"))
            Add("Form11Registers#6|Sk_MoneyReceiptRegister_NOV2009_Main", GroupedReport("Account Books Register Money Receipt", "[money].mdate", "Date", "([money] INNER JOIN moneydetail ON [money].mno = moneydetail.mno)", "[money].mdate", "COUNT(moneydetail.mno)|SUM(moneydetail.cramount)", "Entries|Received", "moneydetail.cramount > 0"))
            Add("Form11Registers#7", GroupedReport("Daily Account Register", "post.pdate|post.vtype", "Date|Type", Postings, "post.pdate", "COUNT(post.vno)|SUM(post.dr)|SUM(post.cr)", "Entries|Debit|Credit"))
            Add("Form11Registers#8", GroupedReport("Company Wise Sale", "comp.pname", "Company", SaleLines, "sale.invdate", "SUM(saledetail.quantity)|SUM(" & SaleAmt & ")", "Qty|Amount"))
            Add("Form11Registers#9", LinesReport("Road Permit Sale Register", "sale.invno|sale.invdate|party.pname|sale.rdpermit|sale.gross", "Inv No|Date|Party|Road Permit|Amount", SaleBills, "sale.invdate", "sale.rdpermit Is Not Null AND sale.rdpermit <> ''", "sale.invdate, sale.invno"))
            Add("Form11Registers#10", LinesReport("Road Permit Purchase Register", "purchase.sno|purchase.sdate|party.pname|purchase.rdpermitno|purchase.gross", "Entry No|Date|Supplier|Road Permit|Amount", PurBills, "purchase.sdate", "purchase.rdpermitno Is Not Null AND purchase.rdpermitno <> ''", "purchase.sdate, purchase.sno"))
            Add("Form11Registers#11", DefineReport("VAT Input / Output Register", "SELECT Year(t.d), Month(t.d), SUM(t.outtax), SUM(t.intax), SUM(t.outtax - t.intax) FROM (SELECT sale.invdate AS d, " & Nz0("sale.prodwisetax") & " AS outtax, 0 AS intax FROM sale WHERE sale.invdate BETWEEN ? AND ? UNION ALL SELECT purchase.sdate, 0, " & Nz0("purchase.prodtax") & " FROM purchase WHERE purchase.sdate BETWEEN ? AND ?) AS t GROUP BY Year(t.d), Month(t.d) ORDER BY Year(t.d), Month(t.d)", "FTFT", "Year|Month|Output Tax|Input Tax|Payable", "900|900|1400|1400|1400", "2,3,4"))
            Add("Form11Registers#12", LinesReport("Credit Note Register Price Difference", "credit.creditno|credit.creditdate|party.pname|product.pname|creditdetail.quantity|creditdetail.orgrate|creditdetail.rate1|creditdetail.quantity * (creditdetail.orgrate - creditdetail.rate1)", "Note No|Date|Party|Product|Qty|Original Rate|Rate|Difference", CreditLines, "credit.creditdate", "creditdetail.orgrate <> creditdetail.rate1", "credit.creditdate, credit.creditno"))
            Add("Form11Registers#13", LinesReport("Debit Note Register Price Difference", "debit.creditno|debit.creditdate|party.pname|product.pname|debitdetail.quantity|debitdetail.orgrate|debitdetail.rate1|debitdetail.quantity * (debitdetail.orgrate - debitdetail.rate1)", "Note No|Date|Party|Product|Qty|Original Rate|Rate|Difference", DebitLines, "debit.creditdate", "debitdetail.orgrate <> debitdetail.rate1", "debit.creditdate, debit.creditno"))
            Add("Form11Registers#14", GroupedReport("Daily Sale Summary", "sale.invdate", "Date", SaleBills, "sale.invdate", "COUNT(sale.invno)|SUM(sale.gross)|SUM(sale.paid)|SUM(" & SaleBal & ")", "Bills|Amount|Paid|Balance"))
            Add("Form11Registers#15", DefineReport("Monthly Summary", "SELECT Year(t.d), Month(t.d), SUM(t.s), SUM(t.p), SUM(t.r), SUM(t.y) FROM (SELECT sale.invdate AS d, sale.gross AS s, 0 AS p, 0 AS r, 0 AS y FROM sale WHERE sale.invdate BETWEEN ? AND ? UNION ALL SELECT purchase.sdate, 0, purchase.gross, 0, 0 FROM purchase WHERE purchase.sdate BETWEEN ? AND ? UNION ALL SELECT moneydetail.mdate, 0, 0, moneydetail.cramount, 0 FROM moneydetail WHERE moneydetail.mdate BETWEEN ? AND ? UNION ALL SELECT voucherdetail.mdate, 0, 0, 0, voucherdetail.dramount FROM voucherdetail WHERE voucherdetail.mdate BETWEEN ? AND ?) AS t GROUP BY Year(t.d), Month(t.d) ORDER BY Year(t.d), Month(t.d)", "FTFTFTFT", "Year|Month|Sale|Purchase|Receipts|Payments", "900|900|1400|1400|1400|1400", "2,3,4,5"))
            Add("Form11Registers#17", GroupedReport("Stock Summary Transacted Rate Wise", "product.pname|saledetail.rate", "Product|Rate", SaleLines, "sale.invdate", "SUM(saledetail.quantity)|SUM(" & SaleAmt & ")", "Qty|Amount"))
            Add("Form11Registers#20|MR_Salesduereport", LinesReport("Sale Outstanding Due Date Wise [Account Book Register]", "sale.duedate|sale.invno|sale.invdate|party.pname|" & SaleBal, "Due Date|Inv No|Date|Party|Balance", SaleBills, "", SaleBal & " > 0 AND sale.invdate <= ?", "sale.duedate, sale.invno", "T"))
            Add("Form11Registers#21", LinesReport("Purchase Outstanding Due Date Wise", "purchase.duedate|purchase.invno|purchase.sdate|party.pname|" & PurBal, "Due Date|Bill No|Date|Supplier|Balance", PurBills, "", PurBal & " > 0 AND purchase.sdate <= ?", "purchase.duedate, purchase.sno", "T"))
            Add("Form11Registers#22", DefineReport("Stock Report Tax Wise Product Detail", "SELECT product.saletax, product.pname, SUM(stock.quantity), SUM(" & StockValue & ") FROM " & StockLines & " GROUP BY product.saletax, product.pname ORDER BY product.saletax, product.pname", "", "Tax|Product|Stock|Value", "1200|3000|1200|1400", "2,3"))
        End Sub


        ' The reports the windows call. Each takes (window, connection, universal-date flag, from, to, DispStack,
        ' DispRecord, operator, up to six options) and returns "1" = the new DispStack and "2" = DispRecord;
        ' Nothing when the period dialog is cancelled.

        Public Function AccountLedgerGroupSumm_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("AccountLedgerGroupSumm_Main", Nothing, myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function AccountLedgerGroupSumm_Main_Org(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("AccountLedgerGroupSumm_Main_Org", Nothing, myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function AgeOutStandingIndividual_MAIN(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("AgeOutStandingIndividual_MAIN", Nothing, myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function BalanceSheet_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("BalanceSheet_Main", Nothing, myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function BankRecon_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("BankRecon_Main", Nothing, myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function bankreport_main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("bankreport_main", Nothing, myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function CashBookNew_main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("CashBookNew_main", Nothing, myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function CreditNoteRegister_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("CreditNoteRegister_Main", Nothing, myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function DebitNoteRegister_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("DebitNoteRegister_Main", Nothing, myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function Form11Registers(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("Form11Registers", Option6, myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function GroupLedger_main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("GroupLedger_main", Nothing, myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function JournalRegister_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("JournalRegister_Main", Nothing, myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function LedgerDistrict_main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("LedgerDistrict_main", Nothing, myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function ledgerpartywise_Main_p(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("ledgerpartywise_Main_p", Nothing, myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function MR_EmiProfit_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("MR_EmiProfit_Main", Nothing, myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function MR_ExtractRegister_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("MR_ExtractRegister_Main", Nothing, myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function MR_GstInputOutput_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("MR_GstInputOutput_Main", Nothing, myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function MR_LCRegister_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("MR_LCRegister_Main", Nothing, myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function MR_ProductWiseStock_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("MR_ProductWiseStock_Main", Nothing, myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function MR_STOCKRegister_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("MR_STOCKRegister_Main", Nothing, myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function ProfitLossAc_MAIN(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("ProfitLossAc_MAIN", Nothing, myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function PurchaseRegisterAccount_MAIN(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("PurchaseRegisterAccount_MAIN", Nothing, myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function PurchaseRegisterParty(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("PurchaseRegisterParty", Nothing, myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function PurchaseRegisterR_MAIN(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("PurchaseRegisterR_MAIN", Nothing, myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function PurchaseRegisterR_MAIN_Org(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("PurchaseRegisterR_MAIN_Org", Nothing, myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function PurchaseRegisterSingleCompany_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("PurchaseRegisterSingleCompany_Main", Nothing, myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function RG_CommodityWiseSaleRegister(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("RG_CommodityWiseSaleRegister", Nothing, myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function RG_Form24CommodityWiseReport(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("RG_Form24CommodityWiseReport", Nothing, myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function RG_GstInputOutput(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("RG_GstInputOutput", Nothing, myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function RG_LedgerArea_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("RG_LedgerArea_Main", Nothing, myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function RG_QuotationVanLoading(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("RG_QuotationVanLoading", Nothing, myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function RG_StockSummaryDateWise(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("RG_StockSummaryDateWise", Nothing, myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function RG_SupplierWiseCommodityRegister_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("RG_SupplierWiseCommodityRegister_Main", Nothing, myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function SalesCreditRegister_MAIN(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("SalesCreditRegister_MAIN", Nothing, myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function SalesRegister_main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("SalesRegister_main", Nothing, myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function SalesRegisterDateWise_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("SalesRegisterDateWise_Main", Nothing, myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function SalesRegisterParty_main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("SalesRegisterParty_main", Nothing, myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function SalesRegisterPartyDetail_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("SalesRegisterPartyDetail_Main", Nothing, myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function SalesRegisterR_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("SalesRegisterR_Main", Nothing, myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function SalesRegisterR_Main_Org(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("SalesRegisterR_Main_Org", Nothing, myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function Sk_CashFlow_240310_main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("Sk_CashFlow_240310_main", Nothing, myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function SK_ClaimRegister_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("SK_ClaimRegister_Main", Nothing, myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function SK_GroupLedger_NOV2009_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("SK_GroupLedger_NOV2009_Main", Nothing, myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function SK_Reconcile_main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("SK_Reconcile_main", Nothing, myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function Sk_VanLoadingReport_250310(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("Sk_VanLoadingReport_250310", Nothing, myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function SK_VoucherTypeMnodetail_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("SK_VoucherTypeMnodetail_Main", Nothing, myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function TrailBalance_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("TrailBalance_Main", Nothing, myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function TrailBalance_Main_Org(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("TrailBalance_Main_Org", Nothing, myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function TrailBalanceAllWithGroup(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("TrailBalanceAllWithGroup", Nothing, myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function TrailBalanceAllWithGroup_ORG(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("TrailBalanceAllWithGroup_ORG", Nothing, myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Private Shared Sub Add(ByVal names As String, ByVal def As Global.ELDETRO.ReportDefinition)
            For Each n As String In names.Split("|"c)
                Reports.Add(n, def)
            Next
        End Sub

        ' Redrawn from the stack browser (PmsUtl.UpLoadStack) with the slots of the report's DispRecord entry.
        Public Function CashBookNew(ByVal myform As Object, ByVal constring As Object, ByVal fromDate As Object, ByVal toDate As Object, ByVal ParamArray slots() As Object) As Object
            Return ReplayReport(Reports("CashBookNew"), myform, constring, fromDate, toDate)
        End Function

        Public Function MR_Salesduereport(ByVal myform As Object, ByVal constring As Object, ByVal fromDate As Object, ByVal toDate As Object, ByVal ParamArray slots() As Object) As Object
            Return ReplayReport(Reports("MR_Salesduereport"), myform, constring, fromDate, toDate)
        End Function

        Public Function PurchaseRegisterR(ByVal myform As Object, ByVal constring As Object, ByVal fromDate As Object, ByVal toDate As Object, ByVal ParamArray slots() As Object) As Object
            Return ReplayReport(Reports("PurchaseRegisterR"), myform, constring, fromDate, toDate)
        End Function

        Public Function SalesCreditRegister(ByVal myform As Object, ByVal constring As Object, ByVal fromDate As Object, ByVal toDate As Object, ByVal ParamArray slots() As Object) As Object
            Return ReplayReport(Reports("SalesCreditRegister"), myform, constring, fromDate, toDate)
        End Function

        Public Function SalesRegisterDateWise(ByVal myform As Object, ByVal constring As Object, ByVal fromDate As Object, ByVal toDate As Object, ByVal ParamArray slots() As Object) As Object
            Return ReplayReport(Reports("SalesRegisterDateWise"), myform, constring, fromDate, toDate)
        End Function

        Public Function SalesRegisterR(ByVal myform As Object, ByVal constring As Object, ByVal fromDate As Object, ByVal toDate As Object, ByVal ParamArray slots() As Object) As Object
            Return ReplayReport(Reports("SalesRegisterR"), myform, constring, fromDate, toDate)
        End Function

        Public Function Sk_MoneyReceiptRegister_NOV2009_Main(ByVal myform As Object, ByVal constring As Object, ByVal fromDate As Object, ByVal toDate As Object, ByVal ParamArray slots() As Object) As Object
            Return ReplayReport(Reports("Sk_MoneyReceiptRegister_NOV2009_Main"), myform, constring, fromDate, toDate)
        End Function

        Public Function Sk_PurchaseRegister_NOV2009(ByVal myform As Object, ByVal constring As Object, ByVal fromDate As Object, ByVal toDate As Object, ByVal ParamArray slots() As Object) As Object
            Return ReplayReport(Reports("Sk_PurchaseRegister_NOV2009"), myform, constring, fromDate, toDate)
        End Function

        ''' <summary>Fills temp3 with the cash book of the period for the cash book print (date, type, no, account, receipt, payment).</summary>
        Public Sub RG_CashBookPreview(ByVal constring As String, ByVal cddt1 As Date, ByVal cddt2 As Date)
            FillTemp3(constring, CashBookSql, New List(Of Object) From {cddt1.Date, cddt2.Date, cddt1.Date, cddt2.Date}, "AdjBillDate,string1,InvNo,accname,double1,double2")
        End Sub

        ''' <summary>Fills temp3 with every posting of the period for the day book print (date, type, no, account, debit, credit).</summary>
        Public Sub RG_DayBook(ByVal constring As String, ByVal cddt1 As Date, ByVal cddt2 As Date)
            FillTemp3(constring, "SELECT post.pdate, post.vtype, post.vno, party.pname, post.dr, post.cr FROM " & Postings & " LEFT JOIN party ON post.pcode = party.pcode WHERE post.pdate BETWEEN ? AND ? ORDER BY post.pdate, post.vtype, post.vno", New List(Of Object) From {cddt1.Date, cddt2.Date}, "AdjBillDate,string1,InvNo,accname,double1,double2")
        End Sub

        ''' <summary>
        ''' Fills temp3 with one account's ledger for the period (date, type, no, debit, credit, running balance in
        ''' double3, debit positive) and returns the balance brought forward, e.g. "Opening Balance : 120.00 Dr".
        ''' </summary>
        Public Function RG_Ledger(ByVal constring As String, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal accName As Object, ByVal pcode As Object) As String
            Dim opening As Double = LedgerRows(constring, cddt1, cddt2, Val(pcode), CStr(accName))
            Return "Opening Balance : " & Format(Math.Abs(opening), "0.00") & If(opening < 0, " Cr", " Dr")
        End Function

        ''' <summary>Fills temp3 with the account's pass book (its ledger for the period) for the pass book print.</summary>
        Public Sub RG_PassBookLedger(ByVal constring As String, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal pcode As Object, ByVal accName As Object)
            LedgerRows(constring, cddt1, cddt2, Val(pcode), CStr(accName))
        End Sub

        Private Function LedgerRows(ByVal constring As String, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal pcode As Double, ByVal accName As String) As Double
            Dim opening As Double = 0
            For Each r As Object() In QueryRows(constring, "SELECT " & PartyOpening & " + IIf((SELECT SUM(post.dr - post.cr) FROM " & Postings & " WHERE post.pcode = party.pcode AND post.pdate < ?) Is Null, 0, (SELECT SUM(post.dr - post.cr) FROM " & Postings & " WHERE post.pcode = party.pcode AND post.pdate < ?)) FROM party WHERE party.pcode = ?", New List(Of Object) From {cddt1.Date, cddt1.Date, pcode})
                If Not IsDBNull(r(0)) Then opening = CDbl(r(0))
            Next
            ExecuteSql(constring, "DELETE FROM temp3", New List(Of Object))
            Dim insert As String = "INSERT INTO temp3 (rate, pcode, accname, AdjBillDate, string1, InvNo, double1, double2, double3) VALUES (?, ?, ?, ?, ?, ?, ?, ?, ?)"
            Dim balance As Double = opening
            Dim n As Integer = 0
            For Each r As Object() In QueryRows(constring, "SELECT post.pdate, post.vtype, post.vno, post.dr, post.cr FROM " & Postings & " WHERE post.pcode = ? AND post.pdate BETWEEN ? AND ? ORDER BY post.pdate, post.vtype, post.vno", New List(Of Object) From {pcode, cddt1.Date, cddt2.Date})
                n += 1
                balance += CDbl(r(3)) - CDbl(r(4))
                ExecuteSql(constring, insert, New List(Of Object) From {CDbl(n), pcode, accName, r(0), CStr(r(1)), If(IsDBNull(r(2)), "", CStr(r(2))), CDbl(r(3)), CDbl(r(4)), balance})
            Next
            Return opening
        End Function

        ''' <summary>
        ''' Fills temp3 for the sales and stock statement print: per product (string1), its company (string2) and
        ''' group (string3), bought (double1) and sold (double2) in the period, stock (double3) and sale value
        ''' (double4). DateFrom and DateTo are dates as text; RptDesign 1 orders by group, 2 by company, 3 by product.
        ''' </summary>
        Public Sub RG_PrepareSalesAndStockStatement(ByVal constring As String, ByVal DateFrom As String, ByVal DateTo As String, ByVal RptDesign As Integer)
            Dim d1 As Date = CDate(DateFrom).Date
            Dim d2 As Date = CDate(DateTo).Date
            Dim orderBy As String = If(RptDesign = 1, "product.groupname, product.pname", If(RptDesign = 2, "comp.pname, product.pname", "product.pname"))
            FillTemp3(constring, "SELECT product.pname, comp.pname, product.groupname, " & PurQty & ", " & SaleQty & ", " & StockOfProduct & ", (SELECT SUM(saledetail.quantity * saledetail.rate) FROM saledetail INNER JOIN sale ON saledetail.invno = sale.invno WHERE saledetail.pno1 = product.pno1 AND sale.invdate BETWEEN ? AND ?) FROM product LEFT JOIN party AS comp ON product.company = comp.pcode ORDER BY " & orderBy, New List(Of Object) From {d1, d2, d1, d2, d1, d2}, "string1,string2,string3,double1,double2,double3,double4")
        End Sub

        ''' <summary>Runs a report; a numeric register number picks the report "name#number" where one is defined.</summary>
        Private Function Run(ByVal name As String, ByVal listOption As Object, ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String) As Object
            Dim key As String = name
            If listOption IsNot Nothing AndAlso Not TypeOf listOption Is Boolean AndAlso IsNumeric(listOption) AndAlso Reports.ContainsKey(name & "#" & CInt(listOption)) Then key = name & "#" & CInt(listOption)
            Return RunReport(Reports(key), myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

    End Class

End Namespace
