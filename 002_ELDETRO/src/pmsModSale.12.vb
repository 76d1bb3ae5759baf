' Lists every document adjusted against one bill and returns that list as text columns whose
' entries are separated by vbCr. P_Type says what kind of bill P_BillNo names, and so which tables
' and adjustvalue link codes the SQL uses. The function builds a UNION of SELECTs for that kind of
' bill and passes the text and P_Con to as_TableDataListInDataTable. It then walks the returned
' rows in date order. For each row it keeps a running balance and appends each field to an
' accumulator string. The seven accumulators come back in a ListDictionary.
Imports System.Data.OleDb
Imports System.Drawing.Printing
Imports System.Math
Imports System.Data.SqlClient
Imports System.Security.AccessControl
Imports Newtonsoft
Imports Newtonsoft.Json.Linq
Imports Newtonsoft.Json
Imports System.Net.Http
Imports System.Net.Http.Headers

Partial Module pmsModSale

    ''' <summary>
    ''' The P_Adj* parameters are starting accumulators. New rows are appended after whatever text
    ''' the caller passes in. The parameters are ByVal, so the caller's variables stay unchanged and
    ''' the results come back only through the returned ListDictionary. P_AdjInvno and P_AdjInvdate
    ''' are filled only when P_Type is 8 or 9. P_Con is passed through untouched to the query call.
    ''' </summary>
    Public Function Sk_BillAdjustmentDetail_Sql(P_BillNo As String, P_Type As Long, P_Con As Object, P_AdjNo As String, P_AdjDate As String, P_AdjGross As String, P_AdjAmt As String, P_AdjBalance As String, Optional P_AdjInvno As String = "", Optional P_AdjInvdate As String = "") As Collections.Specialized.ListDictionary
        ' From here on, a run-time error in any statement is skipped and execution carries on with
        ' the next statement. Nothing is raised to the caller, who still gets a ListDictionary.
        On Error Resume Next

        ' Single quotes are doubled because the bill number is spliced into every SELECT inside a
        ' quoted SQL literal. For example, O'12 becomes O''12. No other parameter reaches the SQL
        ' text.
        P_BillNo = Replace(P_BillNo, "'", "''")

        Dim mSqlOrderBy As String
        ' These variables are reused as slots by every branch. The table a slot queries depends on
        ' P_Type and often does not match the slot's name. For example, under type 3 the
        ' MoneyReceipt slot reads Transferout.
        Dim mSqlAdjustValue, mSqlAdjustValueSale, mSqlAdjustValueMoneyReceipt, mSqlAdjustValueJournalRec, mSqlAdjustValueVoucherGiven As String
        Dim mSqlAdjustValuePPayment, mSqlAdjustValueJournalPay, mSqlAdjustValueCreditNote, mSqlAdjustValueTransferIn, mSqlAdjustValueCreditNotePay, mSqlAdjustValueOpeningPay As String

        ' Types 1 to 7 return five columns per row: Invno, Invdate, BillAmt, PaidAmt and Gross.
        ' Invno is the linked document's number with a text prefix. BillAmt is that document's
        ' amount. PaidAmt is the adjusted amount. Gross is the amount of the bill named by
        ' P_BillNo.
        If P_Type = 1 Then 'Sale (Customer)
            ' The sale can sit on either end of an adjustvalue link. Here it is matched on fromno
            ' and the credit note on tono, for link code 1. The next SELECT reverses the
            ' direction.
            mSqlAdjustValueSale = "SELECT 'CDT-' + Credit.Creditno As Invno,Credit.Creditdate As Invdate,Credit.Gross As BillAmt,adjustvalue.amount As PaidAmt,Sale.Gross As Gross FROM (sale INNER JOIN adjustvalue ON sale.invno = adjustvalue.fromno) INNER JOIN credit ON adjustvalue.tono = credit.creditno Where adjustvalue.type = (1) And Sale.Invno = '" & P_BillNo & "'"
            ' With the sale on the tono side, the link must also carry Totype 'Distribution'. This
            ' keeps out other kinds of target that could share the same number.
            mSqlAdjustValueCreditNote = "SELECT 'CDT-' + Credit.Creditno As Invno,Credit.Creditdate As Invdate,Credit.Gross As BillAmt,adjustvalue.amount As PaidAmt,Sale.Gross As Gross FROM (sale INNER JOIN adjustvalue ON sale.invno = adjustvalue.Tono) INNER JOIN credit ON adjustvalue.Fromno = credit.creditno Where adjustvalue.type = (3) And adjustvalue.Totype = 'Distribution' And Sale.Invno = '" & P_BillNo & "'"
            ' The Cramount > 0 filter keeps only moneydetail lines with a credit amount. A detail
            ' line with only a debit side is never listed against the sale.
            mSqlAdjustValueMoneyReceipt = "SELECT 'MRT-' + Moneydetail.Mno As Invno,Moneydetail.mdate As Invdate,Moneydetail.cramount As BillAmt,adjustvalue.amount As PaidAmt,Sale.Gross As Gross FROM (sale INNER JOIN adjustvalue ON sale.invno = adjustvalue.fromno) INNER JOIN Moneydetail ON adjustvalue.tono = Moneydetail.mno Where adjustvalue.type = (11) And Sale.Invno = '" & P_BillNo & "' And Moneydetail.Cramount > (0)"
            mSqlAdjustValueVoucherGiven = "SELECT 'MRT-' + Moneydetail.Mno As Invno,Moneydetail.mdate As Invdate,Moneydetail.cramount As BillAmt,adjustvalue.amount As PaidAmt,Sale.Gross As Gross FROM (sale INNER JOIN adjustvalue ON sale.invno = adjustvalue.Tono) INNER JOIN moneydetail ON adjustvalue.Fromno = Moneydetail.mno Where adjustvalue.type = (15) And adjustvalue.Totype = 'Distribution' And Sale.Invno = '" & P_BillNo & "' And Moneydetail.Cramount > (0)"
            ' Journal lines are matched only as the source of the link, and only when their credit
            ' amount is positive. The prefix turns a journal number such as 55 into "JRN-55".
            mSqlAdjustValueJournalRec = "SELECT 'JRN-' + Journaldetail.Mno As Invno,Journaldetail.mdate As Invdate,Journaldetail.cramount As BillAmt,adjustvalue.amount As PaidAmt,Sale.Gross As Gross FROM (sale INNER JOIN adjustvalue ON sale.invno = adjustvalue.Tono) INNER JOIN Journaldetail ON adjustvalue.Fromno = Journaldetail.mno Where adjustvalue.type = (20) And adjustvalue.Totype = 'Distribution' And Sale.Invno = '" & P_BillNo & "' And Journaldetail.Cramount > (0)"

            ' UNION removes rows that are identical across all five columns. For example, two
            ' adjustments of the same amount between the same pair of documents would show only
            ' once. Every SELECT must keep the same column count and order, because the first
            ' SELECT fixes the column names.
            mSqlAdjustValue = mSqlAdjustValueSale & " UNION " & mSqlAdjustValueCreditNote & " UNION " & mSqlAdjustValueMoneyReceipt & " UNION " & mSqlAdjustValueVoucherGiven & " UNION " & mSqlAdjustValueJournalRec
        ElseIf P_Type = 2 Then 'TransferOut(Customer)
            ' Same five-way shape as type 1, but keyed on Transferout.invno. The forward links use
            ' codes 31 and 32, and the reverse links require Totype 'TransferOut'.
            mSqlAdjustValueSale = "SELECT 'CDT-' + Credit.Creditno As Invno,Credit.Creditdate As Invdate,Credit.Gross As BillAmt,adjustvalue.amount As PaidAmt,Transferout.Gross As Gross FROM (Transferout INNER JOIN adjustvalue ON Transferout.invno = adjustvalue.fromno) INNER JOIN credit ON adjustvalue.tono = credit.creditno Where adjustvalue.type = (31) And Transferout.Invno = '" & P_BillNo & "'"
            mSqlAdjustValueCreditNote = "SELECT 'CDT-' + Credit.Creditno As Invno,Credit.Creditdate As Invdate,Credit.Gross As BillAmt,adjustvalue.amount As PaidAmt,Transferout.Gross As Gross FROM (Transferout INNER JOIN adjustvalue ON Transferout.invno = adjustvalue.Tono) INNER JOIN credit ON adjustvalue.Fromno = credit.creditno Where adjustvalue.type = (3) And adjustvalue.Totype = 'TransferOut' And Transferout.Invno = '" & P_BillNo & "'"
            mSqlAdjustValueMoneyReceipt = "SELECT 'MRT-' + Moneydetail.Mno As Invno,Moneydetail.mdate As Invdate,Moneydetail.cramount As BillAmt,adjustvalue.amount As PaidAmt,Transferout.Gross As Gross FROM (Transferout INNER JOIN adjustvalue ON Transferout.invno = adjustvalue.fromno) INNER JOIN Moneydetail ON adjustvalue.tono = Moneydetail.mno Where adjustvalue.type = (32) And Transferout.Invno = '" & P_BillNo & "' And Moneydetail.Cramount > (0)"
            mSqlAdjustValueVoucherGiven = "SELECT 'MRT-' + Moneydetail.Mno As Invno,Moneydetail.mdate As Invdate,Moneydetail.cramount As BillAmt,adjustvalue.amount As PaidAmt,Transferout.Gross As Gross FROM (Transferout INNER JOIN adjustvalue ON Transferout.invno = adjustvalue.Tono) INNER JOIN Moneydetail ON adjustvalue.Fromno = Moneydetail.mno Where adjustvalue.type = (15) And adjustvalue.Totype = 'TransferOut' And Transferout.Invno = '" & P_BillNo & "' And Moneydetail.Cramount > (0)"
            mSqlAdjustValueJournalRec = "SELECT 'JRN-' + Journaldetail.Mno As Invno,Journaldetail.mdate As Invdate,Journaldetail.cramount As BillAmt,adjustvalue.amount As PaidAmt,Transferout.Gross As Gross FROM (Transferout INNER JOIN adjustvalue ON Transferout.invno = adjustvalue.Tono) INNER JOIN Journaldetail ON adjustvalue.Fromno = Journaldetail.mno Where adjustvalue.type = (20) And adjustvalue.Totype = 'TransferOut' And Transferout.Invno = '" & P_BillNo & "' And Journaldetail.Cramount > (0)"

            mSqlAdjustValue = mSqlAdjustValueSale & " UNION " & mSqlAdjustValueCreditNote & " UNION " & mSqlAdjustValueMoneyReceipt & " UNION " & mSqlAdjustValueVoucherGiven & " UNION " & mSqlAdjustValueJournalRec
        ElseIf P_Type = 3 Then 'Credit
            ' From here on the bill is the other party. A credit note's Gross is listed against
            ' the sales, transfer-outs and journals that it settles, each labelled with its own
            ' prefix.
            mSqlAdjustValueSale = "SELECT 'SALE-' + Sale.Invno As Invno,Sale.Invdate As Invdate,Sale.Gross As BillAmt,adjustvalue.amount As PaidAmt,Credit.Gross As Gross FROM (Credit INNER JOIN adjustvalue ON adjustvalue.tono = credit.creditno) INNER JOIN Sale ON Sale.invno = adjustvalue.fromno Where adjustvalue.type = (1) And Credit.Creditno = '" & P_BillNo & "'"
            mSqlAdjustValueCreditNote = "SELECT 'SALE-' + Sale.Invno As Invno,Sale.Invdate As Invdate,Sale.Gross As BillAmt,adjustvalue.amount As PaidAmt,Credit.Gross As Gross FROM (Credit INNER JOIN adjustvalue ON adjustvalue.Fromno = credit.creditno) INNER JOIN Sale ON Sale.invno = adjustvalue.Tono Where adjustvalue.type = (3) And adjustvalue.Totype = 'Distribution' And Credit.Creditno = '" & P_BillNo & "'"
            ' This slot holds the transfer-out side of credit note links under code 31. The
            ' following slot is its reverse, under code 3 with Totype 'TransferOut'.
            mSqlAdjustValueMoneyReceipt = "SELECT 'TOUT-' + Transferout.Invno As Invno,Transferout.Invdate As Invdate,Transferout.Gross As BillAmt,adjustvalue.amount As PaidAmt,Credit.Gross As Gross FROM (Credit INNER JOIN adjustvalue ON adjustvalue.tono = credit.creditno) INNER JOIN Transferout ON Transferout.invno = adjustvalue.fromno Where adjustvalue.type = (31) And Credit.Creditno = '" & P_BillNo & "'"
            mSqlAdjustValueVoucherGiven = "SELECT 'TOUT-' + Transferout.Invno As Invno,Transferout.Invdate As Invdate,Transferout.Gross As BillAmt,adjustvalue.amount As PaidAmt,Credit.Gross As Gross FROM (Credit INNER JOIN adjustvalue ON adjustvalue.Fromno = credit.creditno) INNER JOIN Transferout ON Transferout.invno = adjustvalue.Tono Where adjustvalue.type = (3) And adjustvalue.Totype = 'TransferOut' And Credit.Creditno = '" & P_BillNo & "'"
            ' Journal lines linked to a credit note are taken from the debit side (dramount). Both
            ' link codes 20 and 21 are accepted when Totype is 'CreditNote'.
            mSqlAdjustValueJournalRec = "SELECT 'JRN-' + Journaldetail.Mno As Invno,Journaldetail.mdate As Invdate,Journaldetail.dramount As BillAmt,adjustvalue.amount As PaidAmt,Credit.Gross As Gross FROM (Credit INNER JOIN adjustvalue ON adjustvalue.tono = credit.creditno) INNER JOIN Journaldetail ON Journaldetail.Mno = adjustvalue.fromno Where adjustvalue.type In (20,21) And adjustvalue.Totype = 'CreditNote' And Credit.Creditno = '" & P_BillNo & "' And Journaldetail.dramount > (0)"

            mSqlAdjustValue = mSqlAdjustValueSale & " UNION " & mSqlAdjustValueCreditNote & " UNION " & mSqlAdjustValueMoneyReceipt & " UNION " & mSqlAdjustValueVoucherGiven & " UNION " & mSqlAdjustValueJournalRec
        ElseIf P_Type = 4 Then 'Moneyreceipt
            ' For a money receipt, Gross is the receipt line's Cramount. Only lines with a
            ' positive credit amount qualify. This filter is repeated in each of the five SELECTs
            ' so that every row shares the same Gross basis.
            mSqlAdjustValueSale = "SELECT 'SALE-' + Sale.Invno As Invno,Sale.Invdate As Invdate,Sale.Gross As BillAmt,adjustvalue.amount As PaidAmt,Moneydetail.Cramount As Gross FROM (moneydetail INNER JOIN adjustvalue ON adjustvalue.tono = moneydetail.mno) INNER JOIN Sale ON Sale.invno = adjustvalue.fromno Where adjustvalue.type = (11) And Moneydetail.Cramount > (0) And Moneydetail.mno = '" & P_BillNo & "'"
            mSqlAdjustValueCreditNote = "SELECT 'SALE-' + Sale.Invno As Invno,Sale.Invdate As Invdate,Sale.Gross As BillAmt,adjustvalue.amount As PaidAmt,Moneydetail.Cramount As Gross FROM (moneydetail INNER JOIN adjustvalue ON adjustvalue.fromno = moneydetail.mno) INNER JOIN Sale ON Sale.invno = adjustvalue.Tono Where adjustvalue.type = (15) And adjustvalue.Totype = 'Distribution' And Moneydetail.Cramount > (0) And Moneydetail.mno = '" & P_BillNo & "'"
            mSqlAdjustValueMoneyReceipt = "SELECT 'TOUT-' + Transferout.Invno As Invno,Transferout.Invdate As Invdate,Transferout.Gross As BillAmt,adjustvalue.amount As PaidAmt,Moneydetail.Cramount As Gross FROM (moneydetail INNER JOIN adjustvalue ON adjustvalue.tono = moneydetail.mno) INNER JOIN Transferout ON Transferout.invno = adjustvalue.fromno Where adjustvalue.type = (32) And Moneydetail.Cramount > (0) And Moneydetail.mno = '" & P_BillNo & "'"
            mSqlAdjustValueVoucherGiven = "SELECT 'TOUT-' + Transferout.Invno As Invno,Transferout.Invdate As Invdate,Transferout.Gross As BillAmt,adjustvalue.amount As PaidAmt,Moneydetail.Cramount As Gross FROM (moneydetail INNER JOIN adjustvalue ON adjustvalue.fromno = moneydetail.mno) INNER JOIN Transferout ON Transferout.invno = adjustvalue.Tono Where adjustvalue.type = (15) And adjustvalue.Totype = 'TransferOut' And Moneydetail.Cramount > (0) And Moneydetail.mno = '" & P_BillNo & "'"
            ' Receipts can also settle opening balances. The opening row must be a 'Distribution'
            ' type with a positive debit amount, and the link must be code 15 with Totype
            ' 'Opening'. Such rows are labelled with the 'O-DIST-' prefix plus no1.
            mSqlAdjustValueJournalRec = "SELECT 'O-DIST-' + Openingbalance.no1 As Invno,Openingbalance.date As Invdate,Openingbalance.dramount As BillAmt,adjustvalue.amount As PaidAmt,Moneydetail.Cramount As Gross FROM (moneydetail INNER JOIN adjustvalue ON adjustvalue.Fromno = moneydetail.mno) INNER JOIN Openingbalance ON Openingbalance.no1 = adjustvalue.Tono Where Openingbalance.dramount > (0) And Openingbalance.Type = 'Distribution' And adjustvalue.type = (15) And adjustvalue.Totype = 'Opening' And Moneydetail.Cramount > (0) And Moneydetail.mno = '" & P_BillNo & "'"

            mSqlAdjustValue = mSqlAdjustValueSale & " UNION " & mSqlAdjustValueCreditNote & " UNION " & mSqlAdjustValueMoneyReceipt & " UNION " & mSqlAdjustValueVoucherGiven & " UNION " & mSqlAdjustValueJournalRec
        ElseIf P_Type = 5 Then 'Journal
            ' A journal can act as both a receipt and a payment. The first five SELECTs use its
            ' credit lines, with Gross from cramount. The last five use its debit lines, with
            ' Gross from dramount.
            mSqlAdjustValueSale = "SELECT 'SALE-' + Sale.Invno As Invno,Sale.Invdate As Invdate,Sale.Gross As BillAmt,adjustvalue.amount As PaidAmt,Journaldetail.cramount As Gross FROM (Journaldetail INNER JOIN adjustvalue ON adjustvalue.Fromno = Journaldetail.mno) INNER JOIN Sale ON Sale.invno = adjustvalue.Tono Where Journaldetail.Cramount > (0) And adjustvalue.type = (20) And adjustvalue.Totype = 'Distribution' And Journaldetail.mno = '" & P_BillNo & "'"
            mSqlAdjustValueCreditNote = "SELECT 'TOUT-' + Transferout.Invno As Invno,Transferout.Invdate As Invdate,Transferout.Gross As BillAmt,adjustvalue.amount As PaidAmt,Journaldetail.cramount As Gross FROM (Journaldetail INNER JOIN adjustvalue ON adjustvalue.Fromno = Journaldetail.mno) INNER JOIN Transferout ON Transferout.invno = adjustvalue.Tono Where Journaldetail.Cramount > (0) And adjustvalue.type = (20) And adjustvalue.Totype = 'TransferOut' And Journaldetail.mno = '" & P_BillNo & "'"
            mSqlAdjustValueMoneyReceipt = "SELECT 'CDT-' + Credit.Creditno As Invno,Credit.Creditdate As Invdate,Credit.Gross As BillAmt,adjustvalue.amount As PaidAmt,Journaldetail.cramount As Gross FROM (Journaldetail INNER JOIN adjustvalue ON adjustvalue.Fromno = Journaldetail.mno) INNER JOIN Credit ON Credit.Creditno = adjustvalue.Tono Where Journaldetail.Cramount > (0) And ((adjustvalue.type) In (20,21)) And adjustvalue.Totype = 'CreditNote' And Journaldetail.mno = '" & P_BillNo & "'"
            ' This SELECT accepts both 'opening' and 'openingCR' as the Totype, combined with link
            ' code 20 or 21. Journal settlements of opening balances therefore appear under either
            ' label.
            mSqlAdjustValueVoucherGiven = "SELECT 'O-DIST-' + Openingbalance.no1 As Invno,Openingbalance.date As Invdate,Openingbalance.dramount As BillAmt,adjustvalue.amount As PaidAmt,Journaldetail.cramount As Gross FROM (Journaldetail INNER JOIN adjustvalue ON adjustvalue.Fromno = Journaldetail.mno) INNER JOIN openingbalance ON openingbalance.no1 = adjustvalue.Tono Where Journaldetail.Cramount > (0) And (((adjustvalue.type) In (20,21)) AND ((adjustvalue.totype) In ('opening','openingCR'))) And Journaldetail.mno = '" & P_BillNo & "'"
            ' Journaldetail is joined to itself under the alias Journaldetail_1 so that one
            ' journal can be listed against another. The target journal must have a positive debit
            ' amount when the source is read from its credit side.
            mSqlAdjustValueJournalRec = "SELECT 'JRN-' + Journaldetail_1.Mno As Invno,Journaldetail_1.mdate As Invdate,Journaldetail_1.dramount As BillAmt,adjustvalue.amount As PaidAmt,Journaldetail.cramount As Gross FROM (Journaldetail INNER JOIN adjustvalue ON adjustvalue.Fromno = Journaldetail.mno) INNER JOIN Journaldetail As Journaldetail_1 ON Journaldetail_1.mno = adjustvalue.Tono Where Journaldetail.Cramount > (0) And Journaldetail_1.dramount > (0) And ((adjustvalue.type) In (20,21)) And adjustvalue.Totype = 'Journal' And Journaldetail.mno = '" & P_BillNo & "'"
            ' Payment-side links use code 21 with Totype 'Purchase', and Gross switches to the
            ' journal's dramount. A running balance over mixed receipt and payment rows therefore
            ' subtracts from different Gross values.
            mSqlAdjustValuePPayment = "SELECT 'PUR-' + Purchase.Sno As Invno,Purchase.Sdate As Invdate,Purchase.Gross As BillAmt,adjustvalue.amount As PaidAmt,Journaldetail.dramount As Gross FROM (Journaldetail INNER JOIN adjustvalue ON adjustvalue.fromno = Journaldetail.mno) INNER JOIN Purchase ON Purchase.Sno = adjustvalue.Tono Where adjustvalue.type = (21) And adjustvalue.Totype = 'Purchase' And Journaldetail.dramount > (0) And Journaldetail.mno = '" & P_BillNo & "'"
            mSqlAdjustValueTransferIn = "SELECT 'TIN-' + Transferin.Sno As Invno,Transferin.Sdate As Invdate,Transferin.Gross As BillAmt,adjustvalue.amount As PaidAmt,Journaldetail.dramount As Gross FROM (Journaldetail INNER JOIN adjustvalue ON adjustvalue.fromno = Journaldetail.mno) INNER JOIN Transferin ON Transferin.Sno = adjustvalue.Tono Where adjustvalue.type = (21) And adjustvalue.Totype = 'TransferIn' And Journaldetail.dramount > (0) And Journaldetail.mno = '" & P_BillNo & "'"
            mSqlAdjustValueCreditNotePay = "SELECT 'CDT-' + Credit.Creditno As Invno,Credit.Creditdate As Invdate,Credit.Gross As BillAmt,adjustvalue.amount As PaidAmt,Journaldetail.dramount As Gross FROM (Journaldetail INNER JOIN adjustvalue ON adjustvalue.Fromno = Journaldetail.mno) INNER JOIN Credit ON Credit.Creditno = adjustvalue.Tono Where Journaldetail.dramount > (0) And ((adjustvalue.type) In (20,21)) And adjustvalue.Totype = 'CreditNote' And Journaldetail.mno = '" & P_BillNo & "'"
            mSqlAdjustValueOpeningPay = "SELECT 'O-DIST-' + Openingbalance.no1 As Invno,Openingbalance.date As Invdate,Openingbalance.dramount As BillAmt,adjustvalue.amount As PaidAmt,Journaldetail.dramount As Gross FROM (Journaldetail INNER JOIN adjustvalue ON adjustvalue.Fromno = Journaldetail.mno) INNER JOIN openingbalance ON openingbalance.no1 = adjustvalue.Tono Where Journaldetail.dramount > (0) And (((adjustvalue.type) In (20,21)) AND ((adjustvalue.totype) In ('opening','openingCR'))) And Journaldetail.mno = '" & P_BillNo & "'"
            ' This mirrors the journal-to-journal SELECT above. The source is taken on its debit
            ' side and the target must have a positive cramount.
            mSqlAdjustValueJournalPay = "SELECT 'JRN-' + Journaldetail_1.Mno As Invno,Journaldetail_1.mdate As Invdate,Journaldetail_1.dramount As BillAmt,adjustvalue.amount As PaidAmt,Journaldetail.dramount As Gross FROM (Journaldetail INNER JOIN adjustvalue ON adjustvalue.Fromno = Journaldetail.mno) INNER JOIN Journaldetail As Journaldetail_1 ON Journaldetail_1.mno = adjustvalue.Tono Where Journaldetail.dramount > (0) And Journaldetail_1.cramount > (0) And ((adjustvalue.type) In (20,21)) And adjustvalue.Totype = 'Journal' And Journaldetail.mno = '" & P_BillNo & "'"

            ' Only type 5 joins all ten SELECTs. Each SELECT contributes zero or more rows
            ' depending on whether the journal has credit lines, debit lines, or both.
            mSqlAdjustValue = mSqlAdjustValueSale & " UNION " & mSqlAdjustValueCreditNote & " UNION " & mSqlAdjustValueMoneyReceipt & " UNION " & mSqlAdjustValueVoucherGiven & " UNION " & mSqlAdjustValueJournalRec & " UNION " & mSqlAdjustValuePPayment & " UNION " & mSqlAdjustValueTransferIn & " UNION " & mSqlAdjustValueCreditNotePay & " UNION " & mSqlAdjustValueOpeningPay & " UNION " & mSqlAdjustValueJournalPay
        ElseIf P_Type = 6 Then 'Purchase
            ' The purchase side mirrors the sale side. Purchases are keyed by Sno, and debit notes
            ' live in the Debit table under its creditno column.
            mSqlAdjustValueSale = "SELECT 'DBT-' + Debit.Creditno As Invno,Debit.Creditdate As Invdate,Debit.Gross As BillAmt,adjustvalue.amount As PaidAmt,Purchase.Gross As Gross FROM (Purchase INNER JOIN adjustvalue ON Purchase.Sno = adjustvalue.fromno) INNER JOIN Debit ON adjustvalue.tono = Debit.creditno Where adjustvalue.type = (6) And Purchase.Sno = '" & P_BillNo & "'"
            mSqlAdjustValueCreditNote = "SELECT 'CDT-' + Debit.Creditno As Invno,Debit.Creditdate As Invdate,Debit.Gross As BillAmt,adjustvalue.amount As PaidAmt,Purchase.Gross As Gross FROM (Purchase INNER JOIN adjustvalue ON Purchase.Sno = adjustvalue.Tono) INNER JOIN Debit ON adjustvalue.Fromno = Debit.creditno Where adjustvalue.type = (11) And adjustvalue.Totype = 'Purchase' And Purchase.Sno = '" & P_BillNo & "'"
            ' Voucher lines linked to a purchase must have a positive dramount, and BillAmt is
            ' that debit amount.
            mSqlAdjustValueMoneyReceipt = "SELECT 'VHR-' + Voucherdetail.Mno As Invno,Voucherdetail.mdate As Invdate,Voucherdetail.dramount As BillAmt,adjustvalue.amount As PaidAmt,Purchase.Gross As Gross FROM (Purchase INNER JOIN adjustvalue ON Purchase.Sno = adjustvalue.fromno) INNER JOIN Voucherdetail ON adjustvalue.tono = Voucherdetail.mno Where adjustvalue.type = (7) And Purchase.Sno = '" & P_BillNo & "' And Voucherdetail.dramount > (0)"
            mSqlAdjustValueVoucherGiven = "SELECT 'VHR-' + Voucherdetail.Mno As Invno,Voucherdetail.mdate As Invdate,Voucherdetail.dramount As BillAmt,adjustvalue.amount As PaidAmt,Purchase.Gross As Gross FROM (Purchase INNER JOIN adjustvalue ON Purchase.Sno = adjustvalue.Tono) INNER JOIN Voucherdetail ON adjustvalue.Fromno = Voucherdetail.mno Where adjustvalue.type = (4) And adjustvalue.Totype = 'Purchase' And Purchase.Sno = '" & P_BillNo & "' And Voucherdetail.dramount > (0)"
            mSqlAdjustValueJournalRec = "SELECT 'JRN-' + Journaldetail.Mno As Invno,Journaldetail.mdate As Invdate,Journaldetail.cramount As BillAmt,adjustvalue.amount As PaidAmt,Purchase.Gross As Gross FROM (Purchase INNER JOIN adjustvalue ON Purchase.Sno = adjustvalue.Tono) INNER JOIN Journaldetail ON adjustvalue.Fromno = Journaldetail.mno Where adjustvalue.type = (21) And adjustvalue.Totype = 'Purchase' And Purchase.Sno = '" & P_BillNo & "' And Journaldetail.dramount > (0)"

            mSqlAdjustValue = mSqlAdjustValueSale & " UNION " & mSqlAdjustValueCreditNote & " UNION " & mSqlAdjustValueMoneyReceipt & " UNION " & mSqlAdjustValueVoucherGiven & " UNION " & mSqlAdjustValueJournalRec
        ElseIf P_Type = 7 Then 'Transferin
            ' Transfer-in works like purchase but uses link codes 8 and 9 forward, and Totype
            ' 'TransferIn' on reverse links.
            mSqlAdjustValueSale = "SELECT 'DBT-' + Debit.Creditno As Invno,Debit.Creditdate As Invdate,Debit.Gross As BillAmt,adjustvalue.amount As PaidAmt,Transferin.Gross As Gross FROM (Transferin INNER JOIN adjustvalue ON Transferin.Sno = adjustvalue.fromno) INNER JOIN Debit ON adjustvalue.tono = Debit.creditno Where adjustvalue.type = (8) And Transferin.Sno = '" & P_BillNo & "'"
            mSqlAdjustValueCreditNote = "SELECT 'CDT-' + Debit.Creditno As Invno,Debit.Creditdate As Invdate,Debit.Gross As BillAmt,adjustvalue.amount As PaidAmt,Transferin.Gross As Gross FROM (Transferin INNER JOIN adjustvalue ON Transferin.Sno = adjustvalue.Tono) INNER JOIN Debit ON adjustvalue.Fromno = Debit.creditno Where adjustvalue.type = (11) And adjustvalue.Totype = 'TransferIn' And Transferin.Sno = '" & P_BillNo & "'"
            mSqlAdjustValueMoneyReceipt = "SELECT 'VHR-' + Voucherdetail.Mno As Invno,Voucherdetail.mdate As Invdate,Voucherdetail.dramount As BillAmt,adjustvalue.amount As PaidAmt,Transferin.Gross As Gross FROM (Transferin INNER JOIN adjustvalue ON Transferin.Sno = adjustvalue.fromno) INNER JOIN Voucherdetail ON adjustvalue.tono = Voucherdetail.mno Where adjustvalue.type = (9) And Transferin.Sno = '" & P_BillNo & "' And Voucherdetail.dramount > (0)"
            mSqlAdjustValueVoucherGiven = "SELECT 'VHR-' + Voucherdetail.Mno As Invno,Voucherdetail.mdate As Invdate,Voucherdetail.dramount As BillAmt,adjustvalue.amount As PaidAmt,Transferin.Gross As Gross FROM (Transferin INNER JOIN adjustvalue ON Transferin.Sno = adjustvalue.Tono) INNER JOIN Voucherdetail ON adjustvalue.Fromno = Voucherdetail.mno Where adjustvalue.type = (4) And adjustvalue.Totype = 'TransferIn' And Transferin.Sno = '" & P_BillNo & "' And Voucherdetail.dramount > (0)"
            mSqlAdjustValueJournalRec = "SELECT 'JRN-' + Journaldetail.Mno As Invno,Journaldetail.mdate As Invdate,Journaldetail.cramount As BillAmt,adjustvalue.amount As PaidAmt,Transferin.Gross As Gross FROM (Transferin INNER JOIN adjustvalue ON Transferin.Sno = adjustvalue.Tono) INNER JOIN Journaldetail ON adjustvalue.Fromno = Journaldetail.mno Where adjustvalue.type = (21) And adjustvalue.Totype = 'TransferIn' And Transferin.Sno = '" & P_BillNo & "' And Journaldetail.dramount > (0)"

            mSqlAdjustValue = mSqlAdjustValueSale & " UNION " & mSqlAdjustValueCreditNote & " UNION " & mSqlAdjustValueMoneyReceipt & " UNION " & mSqlAdjustValueVoucherGiven & " UNION " & mSqlAdjustValueJournalRec
        ElseIf P_Type = 8 Then 'Debit
            ' Types 8 and 9 add Sno and Sdate in front of the usual columns. Here Invno is the
            ' purchase's own Invno field without a prefix, while Sno carries the prefixed number.
            ' The two groups of types therefore have different column layouts and need separate
            ' ORDER BY clauses.
            mSqlAdjustValueSale = "SELECT 'PUR-' + Purchase.Sno As Sno,Purchase.Sdate As Sdate,Purchase.Invno As Invno,Purchase.Invdate As Invdate,Purchase.Gross As BillAmt,adjustvalue.amount As PaidAmt,Debit.Gross As Gross FROM (Debit INNER JOIN adjustvalue ON adjustvalue.tono = Debit.creditno) INNER JOIN Purchase ON Purchase.Sno = adjustvalue.fromno Where adjustvalue.type = (6) And Debit.Creditno = '" & P_BillNo & "'"
            mSqlAdjustValueCreditNote = "SELECT 'PUR-' + Purchase.Sno As Sno,Purchase.Sdate As Sdate,Purchase.Invno As Invno,Purchase.Invdate As Invdate,Purchase.Gross As BillAmt,adjustvalue.amount As PaidAmt,Debit.Gross As Gross FROM (Debit INNER JOIN adjustvalue ON adjustvalue.Fromno = Debit.creditno) INNER JOIN Purchase ON Purchase.Sno = adjustvalue.Tono Where adjustvalue.type = (11) And adjustvalue.Totype = 'Purchase' And Debit.Creditno = '" & P_BillNo & "'"
            mSqlAdjustValueMoneyReceipt = "SELECT 'TIN-' + Transferin.Sno As Sno,Transferin.Sdate As Sdate,Transferin.Invno As Invno,Transferin.Invdate As Invdate,Transferin.Gross As BillAmt,adjustvalue.amount As PaidAmt,Debit.Gross As Gross FROM (Debit INNER JOIN adjustvalue ON adjustvalue.tono = Debit.creditno) INNER JOIN Transferin ON Transferin.Sno = adjustvalue.fromno Where adjustvalue.type = (8) And Debit.Creditno = '" & P_BillNo & "'"
            mSqlAdjustValueVoucherGiven = "SELECT 'TIN-' + Transferin.Sno As Sno,Transferin.Sdate As Sdate,Transferin.Invno As Invno,Transferin.Invdate As Invdate,Transferin.Gross As BillAmt,adjustvalue.amount As PaidAmt,Debit.Gross As Gross FROM (Debit INNER JOIN adjustvalue ON adjustvalue.Fromno = Debit.creditno) INNER JOIN Transferin ON Transferin.Sno = adjustvalue.Tono Where adjustvalue.type = (11) And adjustvalue.Totype = 'TransferIn' And Debit.Creditno = '" & P_BillNo & "'"
            ' Journal rows have no separate supplier invoice. Their Sno and Invno columns both get
            ' "JRN-" plus Mno, and Sdate and Invdate both get mdate. This keeps the column count
            ' equal to the other SELECTs in the UNION.
            mSqlAdjustValueJournalRec = "SELECT 'JRN-' + Journaldetail.Mno As Sno,Journaldetail.mdate As Sdate,'JRN-' + Journaldetail.Mno As Invno,Journaldetail.mdate As Invdate,Journaldetail.cramount As BillAmt,adjustvalue.amount As PaidAmt,Debit.Gross As Gross FROM (Debit INNER JOIN adjustvalue ON adjustvalue.tono = Debit.creditno) INNER JOIN Journaldetail ON Journaldetail.Mno = adjustvalue.fromno Where adjustvalue.type In (20,21) And adjustvalue.Totype = 'DebitNote' And Debit.Creditno = '" & P_BillNo & "' And Journaldetail.cramount > (0)"

            mSqlAdjustValue = mSqlAdjustValueSale & " UNION " & mSqlAdjustValueCreditNote & " UNION " & mSqlAdjustValueMoneyReceipt & " UNION " & mSqlAdjustValueVoucherGiven & " UNION " & mSqlAdjustValueJournalRec
        ElseIf P_Type = 9 Then 'Voucher Payment
            ' For a voucher payment, Gross is the voucher line's dramount, and every SELECT keeps
            ' only lines where that amount is positive.
            mSqlAdjustValueSale = "SELECT 'PUR-' + Purchase.Sno As Sno,Purchase.Sdate As Sdate,Purchase.Invno As Invno,Purchase.Invdate As Invdate,Purchase.Gross As BillAmt,adjustvalue.amount As PaidAmt,Voucherdetail.dramount As Gross FROM (Voucherdetail INNER JOIN adjustvalue ON adjustvalue.tono = Voucherdetail.mno) INNER JOIN Purchase ON Purchase.Sno = adjustvalue.fromno Where adjustvalue.type = (7) And Voucherdetail.dramount > (0) And Voucherdetail.mno = '" & P_BillNo & "'"
            mSqlAdjustValueCreditNote = "SELECT 'PUR-' + Purchase.Sno As Sno,Purchase.Sdate As Sdate,Purchase.Invno As Invno,Purchase.Invdate As Invdate,Purchase.Gross As BillAmt,adjustvalue.amount As PaidAmt,Voucherdetail.dramount As Gross FROM (Voucherdetail INNER JOIN adjustvalue ON adjustvalue.fromno = Voucherdetail.mno) INNER JOIN Purchase ON Purchase.Sno = adjustvalue.Tono Where adjustvalue.type = (4) And adjustvalue.Totype = 'Purchase' And Voucherdetail.dramount > (0) And Voucherdetail.mno = '" & P_BillNo & "'"
            mSqlAdjustValueMoneyReceipt = "SELECT 'TIN-' + Transferin.Sno As Sno,Transferin.Sdate As Sdate,Transferin.Invno As Invno,Transferin.Invdate As Invdate,Transferin.Gross As BillAmt,adjustvalue.amount As PaidAmt,Voucherdetail.dramount As Gross FROM (Voucherdetail INNER JOIN adjustvalue ON adjustvalue.tono = Voucherdetail.mno) INNER JOIN Transferin ON Transferin.Sno = adjustvalue.fromno Where adjustvalue.type = (9) And Voucherdetail.dramount > (0) And Voucherdetail.mno = '" & P_BillNo & "'"
            mSqlAdjustValueVoucherGiven = "SELECT 'TIN-' + Transferin.Sno As Sno,Transferin.Sdate As Sdate,Transferin.Invno As Invno,Transferin.Invdate As Invdate,Transferin.Gross As BillAmt,adjustvalue.amount As PaidAmt,Voucherdetail.dramount As Gross FROM (Voucherdetail INNER JOIN adjustvalue ON adjustvalue.fromno = Voucherdetail.mno) INNER JOIN Transferin ON Transferin.Sno = adjustvalue.Tono Where adjustvalue.type = (4) And adjustvalue.Totype = 'TransferIn' And Voucherdetail.dramount > (0) And Voucherdetail.mno = '" & P_BillNo & "'"
            ' Vouchers settle opening balances of type 'Credit' through code 4 with Totype
            ' 'Opening'. This differs from the 'Distribution' opening rows used by money receipts.
            mSqlAdjustValueJournalRec = "SELECT 'O-DIST-' + Openingbalance.no1 As Sno,Openingbalance.date As Sdate,'O-DIST-' + Openingbalance.no1 As Invno,Openingbalance.date As Invdate,Openingbalance.dramount As BillAmt,adjustvalue.amount As PaidAmt,Voucherdetail.dramount As Gross FROM (Voucherdetail INNER JOIN adjustvalue ON adjustvalue.Fromno = Voucherdetail.mno) INNER JOIN Openingbalance ON Openingbalance.no1 = adjustvalue.Tono Where Openingbalance.dramount > (0) And Openingbalance.Type = 'Credit' And adjustvalue.type = (4) And adjustvalue.Totype = 'Opening' And Voucherdetail.dramount > (0) And Voucherdetail.mno = '" & P_BillNo & "'"
            ' A sixth SELECT lists journals settled by the voucher, taking journal lines with a
            ' positive dramount. BillAmt is read from cramount.
            mSqlAdjustValuePPayment = "SELECT 'JRN-' + Journaldetail.Mno As Sno,Journaldetail.mdate As Sdate,'JRN-' + Journaldetail.Mno As Invno,Journaldetail.mdate As Invdate,Journaldetail.cramount As BillAmt,adjustvalue.amount As PaidAmt,Voucherdetail.dramount As Gross FROM (Voucherdetail INNER JOIN adjustvalue ON adjustvalue.Fromno = Voucherdetail.mno) INNER JOIN Journaldetail ON Journaldetail.Mno = adjustvalue.Tono Where adjustvalue.type = (4) And adjustvalue.Totype = 'Journal' And Voucherdetail.mno = '" & P_BillNo & "' And Journaldetail.dramount > (0)"

            mSqlAdjustValue = mSqlAdjustValueSale & " UNION " & mSqlAdjustValueCreditNote & " UNION " & mSqlAdjustValueMoneyReceipt & " UNION " & mSqlAdjustValueVoucherGiven & " UNION " & mSqlAdjustValueJournalRec & " UNION " & mSqlAdjustValuePPayment
        Else
            ' Any P_Type outside 1 to 9 leaves the SELECT text empty. Only an ORDER BY clause
            ' reaches the query call, so no adjustment rows can be listed.
            mSqlAdjustValue = ""
        End If

        ' Rows are shown oldest first. Invno breaks ties within the same date, and it includes the
        ' text prefix, so ties sort by label such as "CDT-" before "JRN-".
        mSqlOrderBy = " Order By Invdate,Invno"
        Dim mdtAdjustData As DataTable
        ' Types 8 and 9 have Sno and Sdate columns, so they sort on those columns instead. Values
        ' of P_Type above 9 also take the second path.
        If P_Type < 8 Then
            ' The empty table created here is replaced right away by the table the query call
            ' returns.
            mdtAdjustData = New DataTable
            mdtAdjustData = as_TableDataListInDataTable(mSqlAdjustValue & mSqlOrderBy, P_Con)
        Else
            mdtAdjustData = as_TableDataListInDataTable(mSqlAdjustValue & " Order By Sdate,Sno", P_Con)
        End If

        Dim mAdjNo As String = ""
        Dim mAdjDate As String = ""
        Dim mAdjGross As Double
        Dim mAdjAmt As Double
        Dim mAdjBalance As Double
        Dim mTotalPaidAmt As Double
        Dim mSno As String = ""
        Dim mSdate As String = ""

        ' Each row is formatted, added to the running paid total, and appended to the accumulators
        ' in the order the ORDER BY produced.
        If mdtAdjustData.Rows.Count > 0 Then
            Dim mRecCount As Integer
            For mRecCount = 0 To mdtAdjustData.Rows.Count - 1
                If IsDBNull(mdtAdjustData.Rows(mRecCount).Item("Invno")) = False Then
                    mAdjNo = mdtAdjustData.Rows(mRecCount).Item("Invno")
                Else
                    mAdjNo = ""
                End If

                If IsDBNull(mdtAdjustData.Rows(mRecCount).Item("Invdate")) = False Then
                    ' Adjustment dates are rendered with a four-digit year. Null dates become an
                    ' empty entry.
                    mAdjDate = Format(mdtAdjustData.Rows(mRecCount).Item("Invdate"), "dd/MM/yyyy")
                Else
                    mAdjDate = ""
                End If

                If IsDBNull(mdtAdjustData.Rows(mRecCount).Item("BillAmt")) = False Then
                    ' mAdjGross is a Double, so the formatted text is converted back to a number.
                    ' The rounding to two decimals is kept, but the padding is not. For example,
                    ' 150.456 becomes 150.46, and 150.5 is later appended as "150.5".
                    mAdjGross = Format(mdtAdjustData.Rows(mRecCount).Item("BillAmt"), "########0.00")
                Else
                    ' The text "0.00" converts to the number 0 when stored in the Double.
                    mAdjGross = "0.00"
                End If

                If IsDBNull(mdtAdjustData.Rows(mRecCount).Item("PaidAmt")) = False Then
                    mAdjAmt = Format(mdtAdjustData.Rows(mRecCount).Item("PaidAmt"), "########0.00")
                Else
                    mAdjAmt = "0.00"
                End If

                If IsDBNull(mdtAdjustData.Rows(mRecCount).Item("Gross")) = False Then
                    ' Gross is the bill's own amount, read from each row. For type 5 this is the
                    ' journal's credit or debit amount, depending on which SELECT produced the
                    ' row.
                    mAdjBalance = Format(mdtAdjustData.Rows(mRecCount).Item("Gross"), "########0.00")
                Else
                    mAdjBalance = "0.00"
                End If

                ' The paid total is cumulative across rows in sort order. The balance on each row
                ' is that row's Gross less everything paid up to and including it. For example,
                ' with Gross 1000 and payments of 300 and 200, the balances are 700 and then 500.
                mTotalPaidAmt = Val(mTotalPaidAmt) + Val(mAdjAmt)
                mAdjBalance = Val(mAdjBalance) - Val(mTotalPaidAmt)
                ' The balance is rounded to two places again, because subtraction of Doubles can
                ' leave tiny binary residues such as 499.99999999.
                mAdjBalance = Format(Val(mAdjBalance), "########0.00")

                ' Each accumulator grows as lines separated by vbCr. The first value is assigned
                ' without a separator, so three rows give "A" vbCr "B" vbCr "C". The n-th line of
                ' each accumulator belongs to the same row.
                If P_AdjNo = "" Then
                    P_AdjNo = mAdjNo
                Else
                    P_AdjNo = P_AdjNo & vbCr & mAdjNo
                End If

                If P_AdjDate = "" Then
                    P_AdjDate = mAdjDate
                Else
                    P_AdjDate = P_AdjDate & vbCr & mAdjDate
                End If

                If P_AdjGross = "" Then
                    P_AdjGross = mAdjGross
                Else
                    P_AdjGross = P_AdjGross & vbCr & mAdjGross
                End If

                If P_AdjAmt = "" Then
                    P_AdjAmt = mAdjAmt
                Else
                    P_AdjAmt = P_AdjAmt & vbCr & mAdjAmt
                End If

                If P_AdjBalance = "" Then
                    P_AdjBalance = mAdjBalance
                Else
                    P_AdjBalance = P_AdjBalance & vbCr & mAdjBalance
                End If

                ' Only types 8 and 9 return Sno and Sdate. Reading those columns for the other
                ' types would fail, so their two extra accumulators are left as passed in.
                If P_Type >= 8 Then
                    If mdtAdjustData.Rows(mRecCount).Item("Sno") <> "" Then
                        mSno = mdtAdjustData.Rows(mRecCount).Item("Sno")
                    Else
                        mSno = ""
                    End If

                    If mdtAdjustData.Rows(mRecCount).Item("Sdate") <> "" Then
                        ' Unlike Invdate, which uses four digits, this date uses a two-digit year.
                        ' For example, 05/03/2024 is written as "05/03/24".
                        mSdate = Format(mdtAdjustData.Rows(mRecCount).Item("Sdate"), "dd/MM/yy")
                    Else
                        mSdate = ""
                    End If

                    ' P_AdjInvno collects the prefixed Sno values, such as "PUR-" plus the number,
                    ' while P_AdjNo holds the Invno column. For purchase rows that is the bare
                    ' Invno.
                    If P_AdjInvno = "" Then
                        P_AdjInvno = mSno
                    Else
                        P_AdjInvno = P_AdjInvno & vbCr & mSno
                    End If

                    If P_AdjInvdate = "" Then
                        P_AdjInvdate = mSdate
                    Else
                        P_AdjInvdate = P_AdjInvdate & vbCr & mSdate
                    End If
                End If
            Next mRecCount
        End If

        ' All seven keys are added on every call, including when no rows were found. In that case
        ' each value is exactly what the caller passed in.
        Dim mlist As New Collections.Specialized.ListDictionary
        mlist.Add("P_AdjNo", P_AdjNo)
        mlist.Add("P_AdjDate", P_AdjDate)
        mlist.Add("P_AdjGross", P_AdjGross)
        mlist.Add("P_AdjAmt", P_AdjAmt)
        mlist.Add("P_AdjBalance", P_AdjBalance)
        mlist.Add("P_AdjInvno", P_AdjInvno)
        mlist.Add("P_AdjInvdate", P_AdjInvdate)
        ' Callers read the results by the same names as the parameters, for example
        ' mlist("P_AdjBalance").
        Return mlist
    End Function
End Module
