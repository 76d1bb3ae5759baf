' Pops the most recent saved report request from the shared DispRecord stack and runs the report
' it names again. UpLoadStack decrements the shared counter DispStack, reads the title in column 0
' of the popped row, and compares the part before the first |PMS| with a fixed list of report
' titles. Each matching branch passes the row's later columns, in order, to one method of one of
' three report objects, and adds LoginOperator and fixed trailing values. Each row is expected to
' hold the title in column 0 and, from column 1 on, the arguments in the exact order the chosen
' report method takes them.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic

Partial Module PmsUtl
    ''' <summary>
    ''' Returns True when a title matched and its branch ran. Returns False when the stack is empty,
    ''' when the title matches no branch, or when the title is TRAILBALANCE or BALANCESHEET.
    ''' </summary>
    Function UpLoadStack()
        ' Because errors resume at the next line, a failing report call still reaches the line
        ' that sets Rest to True. True therefore means the title was recognised, not that the
        ' report succeeded.
        On Error Resume Next
        ' All three report objects are created on every call, even when the stack is empty or the
        ' branch uses only one of them.
        Dim NewReport As New PmsEssReportNet.ReportEssNet
        Dim NewReport1 As New PmsEssacNet.PmsEssac4
        Dim NewReport2 As New PmsEssReport2Net.ReportEssReport2Net
        Dim RegTitle() As String
        Dim Rest As Boolean
        Rest = False

        ' When DispStack is zero or less, nothing is popped, no report runs and the result stays
        ' False.
        If DispStack > 0 Then
            ' DispStack counts entries, so the top entry is at index DispStack - 1, and
            ' decrementing first both pops the entry and points at it. For example, with DispStack
            ' = 3 the row read is DispRecord(2, ...) and two entries remain. The pop happens
            ' before matching, so an entry with an unknown title is still discarded.
            DispStack = DispStack - 1
            ' The title is upper-cased before the split, so the |PMS| delimiter matches in any
            ' letter case. For example, "ledger|pms|x" gives RegTitle(0) = "LEDGER", and any text
            ' after the first delimiter is ignored.
            RegTitle = Split(LTrim(RTrim(UCase(DispRecord(DispStack, 0)))), "|PMS|")

            ' Branches are tested top to bottom and the first equal title wins. Some later tests
            ' skip UCase or use Trim instead of LTrim(RTrim()), but RegTitle(0) is already
            ' upper-case and its surrounding spaces are gone, so these tests compare the same way.
            If LTrim(RTrim(UCase(RegTitle(0)))) = "LEDGER" Then
                ' This branch converts column 4 with Val, so non-numeric text becomes 0 and text
                ' such as "12abc" becomes 12. The other branches pass columns as stored and leave
                ' any conversion to late binding.
                Ledger(DispRecord(DispStack, 1), DispRecord(DispStack, 2), DispRecord(DispStack, 3), Val(DispRecord(DispStack, 4)), 0)
                Rest = True
                UpLoadStack = 1
            ElseIf LTrim(RTrim(UCase(RegTitle(0)))) = UCase("SALES REGISTER") Then
                ' Columns 1 to 29 are passed by position. Nothing here checks how many columns the
                ' row holds or what type they are, so the row must follow the parameter order of
                ' SalesRegisterR exactly.
                NewReport1.SalesRegisterR(DispRecord(DispStack, 1), DispRecord(DispStack, 2), DispRecord(DispStack, 3), DispRecord(DispStack, 4), DispRecord(DispStack, 5), DispRecord(DispStack, 6), DispRecord(DispStack, 7), DispRecord(DispStack, 8), DispRecord(DispStack, 9), DispRecord(DispStack, 10), DispRecord(DispStack, 11), DispRecord(DispStack, 12), DispRecord(DispStack, 13), DispRecord(DispStack, 14), DispRecord(DispStack, 15), DispRecord(DispStack, 16), DispRecord(DispStack, 17), DispRecord(DispStack, 18), DispRecord(DispStack, 19), DispRecord(DispStack, 20), DispRecord(DispStack, 21), DispRecord(DispStack, 22), DispRecord(DispStack, 23), DispRecord(DispStack, 24), DispRecord(DispStack, 25), DispRecord(DispStack, 26), DispRecord(DispStack, 27), DispRecord(DispStack, 28), DispRecord(DispStack, 29), LoginOperator, "", "", False)
                Rest = True
                UpLoadStack = 1
            ElseIf LTrim(RTrim(UCase(RegTitle(0)))) = "PURCHASE REGISTER A/C" Then
                NewReport1.PurchaseRegisterR(DispRecord(DispStack, 1), DispRecord(DispStack, 2), DispRecord(DispStack, 3), DispRecord(DispStack, 4), DispRecord(DispStack, 5), DispRecord(DispStack, 6), DispRecord(DispStack, 7), DispRecord(DispStack, 8), DispRecord(DispStack, 9), DispRecord(DispStack, 10), DispRecord(DispStack, 11), DispRecord(DispStack, 12), DispRecord(DispStack, 13), DispRecord(DispStack, 14), DispRecord(DispStack, 15), DispRecord(DispStack, 16), DispRecord(DispStack, 17), DispRecord(DispStack, 18), LoginOperator, False, False)
                Rest = True
                UpLoadStack = 1
            ElseIf LTrim(RTrim(UCase(RegTitle(0)))) = "SALE REGISTER DATE WISE" Then
                NewReport1.SalesRegisterDateWise(DispRecord(DispStack, 1), DispRecord(DispStack, 2), DispRecord(DispStack, 3), DispRecord(DispStack, 4), DispRecord(DispStack, 5), DispRecord(DispStack, 6), DispRecord(DispStack, 7), DispRecord(DispStack, 8), DispRecord(DispStack, 9), DispRecord(DispStack, 10), DispRecord(DispStack, 11), DispRecord(DispStack, 12), LoginOperator, "ALL", "", "", 0)
                Rest = True
                UpLoadStack = 1
            ElseIf LTrim(RTrim(UCase(RegTitle(0)))) = "SALE CREDIT REGISTER" Then
                NewReport1.SalesCreditRegister(DispRecord(DispStack, 1), DispRecord(DispStack, 2), DispRecord(DispStack, 3), DispRecord(DispStack, 4), DispRecord(DispStack, 5), DispRecord(DispStack, 6), DispRecord(DispStack, 7), DispRecord(DispStack, 8), LoginOperator, "", "", 0)
                Rest = True
                UpLoadStack = 1
            ElseIf LTrim(RTrim(UCase(RegTitle(0)))) = "BILL WISE SALE REPORT ALL" Then
                NewReport.SaleReportBillAll(DispRecord(DispStack, 1), DispRecord(DispStack, 2), DispRecord(DispStack, 3), DispRecord(DispStack, 4), DispRecord(DispStack, 5), DispRecord(DispStack, 6), DispRecord(DispStack, 7), DispRecord(DispStack, 8), DispRecord(DispStack, 9), DispRecord(DispStack, 10), DispRecord(DispStack, 11), DispRecord(DispStack, 12), DispRecord(DispStack, 13), DispRecord(DispStack, 14), DispRecord(DispStack, 15), LoginOperator, "", False, 0)
                Rest = True
                UpLoadStack = 1
            ElseIf LTrim(RTrim(UCase(RegTitle(0)))) = "TRAILBALANCE" Then
                ' Trial balance and balance sheet titles are recognised but run no report, and
                ' they return False just like an unmatched title.
                Rest = False
                UpLoadStack = 1
            ElseIf LTrim(RTrim(UCase(RegTitle(0)))) = "BALANCESHEET" Then

                Rest = False
                UpLoadStack = 1
            ElseIf LTrim(RTrim(UCase(RegTitle(0)))) = "CASHBOOKNEW" Then

                ' The cash book takes columns 1 to 10, then LoginOperator, two empty strings and 0
                ' as its fixed trailing arguments.
                NewReport1.CashBookNew(DispRecord(DispStack, 1), DispRecord(DispStack, 2), DispRecord(DispStack, 3), DispRecord(DispStack, 4), DispRecord(DispStack, 5), DispRecord(DispStack, 6), DispRecord(DispStack, 7), DispRecord(DispStack, 8), DispRecord(DispStack, 9), DispRecord(DispStack, 10), LoginOperator, "", "", 0)
                Rest = True
                UpLoadStack = 1
            ElseIf LTrim(RTrim(UCase(RegTitle(0)))) = "BILL WISE SALE CHALLAN / PENDING REPORT" Then

                NewReport.K_Disp_ReportSale29Pack(DispRecord(DispStack, 1), DispRecord(DispStack, 2), DispRecord(DispStack, 3), DispRecord(DispStack, 4), DispRecord(DispStack, 5), DispRecord(DispStack, 6), DispRecord(DispStack, 7), DispRecord(DispStack, 8), DispRecord(DispStack, 9), DispRecord(DispStack, 10), DispRecord(DispStack, 11), DispRecord(DispStack, 12), LoginOperator, "", "", 0)
                Rest = True
                UpLoadStack = 1
            ElseIf LTrim(RTrim(UCase(RegTitle(0)))) = "SALE REPORT BILL COPY [DATEWISE]" Then
                ' This title is popped and returns True even though no report is called for it.
                Rest = True
                UpLoadStack = 1
                'Creditpass at party nd date
            ElseIf LTrim(RTrim(RegTitle(0))) = UCase("Credit Report Bill Copy Party / Date Wise") Then

                ' The literal is upper-cased here, so it matches the already upper-cased title
                ' even though RegTitle(0) is not passed through UCase again.
                NewReport.CreditpartyWiseDateWise(DispRecord(DispStack, 1), DispRecord(DispStack, 2), DispRecord(DispStack, 3), DispRecord(DispStack, 4), DispRecord(DispStack, 5), DispRecord(DispStack, 6), DispRecord(DispStack, 7), DispRecord(DispStack, 8), DispRecord(DispStack, 9), DispRecord(DispStack, 10), DispRecord(DispStack, 11), DispRecord(DispStack, 12), LoginOperator, "", "", 0)
                Rest = True
                UpLoadStack = 1
                'PendingChallanPartyWise
            ElseIf LTrim(RTrim(RegTitle(0))) = UCase("Pending Challan Bill Copy Product") Then

                NewReport.RG_PendingChallanPartyWise(DispRecord(DispStack, 1), DispRecord(DispStack, 2), DispRecord(DispStack, 3), DispRecord(DispStack, 4), DispRecord(DispStack, 5), DispRecord(DispStack, 6), DispRecord(DispStack, 7), DispRecord(DispStack, 8), DispRecord(DispStack, 9), DispRecord(DispStack, 10), DispRecord(DispStack, 11), DispRecord(DispStack, 12), DispRecord(DispStack, 13), LoginOperator, "", "", 0)
                Rest = True
                UpLoadStack = 1
            ElseIf LTrim(RTrim(RegTitle(0))) = "SALE REPORT BILL COPY BY PRODUCT [PARTY WISE]" Then

                NewReport.SaleReportBillCopyByProduct(DispRecord(DispStack, 1), DispRecord(DispStack, 2), DispRecord(DispStack, 3), DispRecord(DispStack, 4), DispRecord(DispStack, 5), DispRecord(DispStack, 6), DispRecord(DispStack, 7), DispRecord(DispStack, 8), DispRecord(DispStack, 9), DispRecord(DispStack, 10), DispRecord(DispStack, 11), DispRecord(DispStack, 12), DispRecord(DispStack, 13), DispRecord(DispStack, 14), LoginOperator, "", "", 0)
                Rest = True
                UpLoadStack = 1
                'REPORT

            ElseIf UCase(LTrim(RTrim(RegTitle(0)))) = "PURCHASE REPORT ALL" Then

                ' This is the only branch that uses NewReport2. It ends with LoginOperator and
                ' adds no fixed trailing values.
                NewReport2.PurchaseReportAll(DispRecord(DispStack, 1), DispRecord(DispStack, 2), DispRecord(DispStack, 3), DispRecord(DispStack, 4), DispRecord(DispStack, 5), DispRecord(DispStack, 6), DispRecord(DispStack, 7), DispRecord(DispStack, 8), LoginOperator)
                Rest = True
                UpLoadStack = 1
            ElseIf (UCase(Trim(RegTitle(0))) = "PRODUCT BILL WISE SALE REPORT") Then

                NewReport.ProductWiseSaleReportDetail(DispRecord(DispStack, 1), DispRecord(DispStack, 2), DispRecord(DispStack, 3), DispRecord(DispStack, 4), DispRecord(DispStack, 5), DispRecord(DispStack, 6), DispRecord(DispStack, 7), DispRecord(DispStack, 8), DispRecord(DispStack, 9), DispRecord(DispStack, 10), LoginOperator, "", 0)
                Rest = True
                UpLoadStack = 1
            ElseIf (UCase(Trim(RegTitle(0))) = "SALE OUTSTANDING DUE DATE WISE [ACCOUNT BOOK REGISTER]") Then


                ' The due-date outstanding report takes only columns 1 to 7 plus LoginOperator, so
                ' the rows for it are the shortest of the ledger-style entries.
                NewReport1.MR_Salesduereport(DispRecord(DispStack, 1), DispRecord(DispStack, 2), DispRecord(DispStack, 3), DispRecord(DispStack, 4), DispRecord(DispStack, 5), DispRecord(DispStack, 6), DispRecord(DispStack, 7), LoginOperator)


                Rest = True
                UpLoadStack = 1

            ElseIf (UCase(Trim(RegTitle(0))) = "PURCHASE MONTHLY [ACCOUNT BOOKS REGISTER]") Then


                ' Columns 1 to 19 are passed in order, followed by LoginOperator, two empty
                ' strings and 0.
                NewReport1.Sk_PurchaseRegister_NOV2009(DispRecord(DispStack, 1), DispRecord(DispStack, 2), DispRecord(DispStack, 3), DispRecord(DispStack, 4), DispRecord(DispStack, 5), DispRecord(DispStack, 6), DispRecord(DispStack, 7), DispRecord(DispStack, 8), DispRecord(DispStack, 9), DispRecord(DispStack, 10), DispRecord(DispStack, 11), DispRecord(DispStack, 12), DispRecord(DispStack, 13), DispRecord(DispStack, 14), DispRecord(DispStack, 15), DispRecord(DispStack, 16), DispRecord(DispStack, 17), DispRecord(DispStack, 18), DispRecord(DispStack, 19), LoginOperator, "", "", 0)

                Rest = True
                UpLoadStack = 1
            ElseIf (UCase(Trim(RegTitle(0))) = "ACCOUNT BOOKS REGISTER MONEY RECEIPT") Then


                ' The money receipt register takes columns 1 to 7, then LoginOperator, two empty
                ' strings and 0.
                NewReport1.Sk_MoneyReceiptRegister_NOV2009_Main(DispRecord(DispStack, 1), DispRecord(DispStack, 2), DispRecord(DispStack, 3), DispRecord(DispStack, 4), DispRecord(DispStack, 5), DispRecord(DispStack, 6), DispRecord(DispStack, 7), LoginOperator, "", "", 0)

                Rest = True
                UpLoadStack = 1

            End If

        End If

        ' The caller receives Rest. Return replaces the 1 that each branch stored in UpLoadStack,
        ' so the result is the Boolean and not that number.
        Return Rest
        NewReport = Nothing
        NewReport1 = Nothing
        NewReport2 = Nothing
        RegTitle = Nothing
        Rest = Nothing


        Exit Function

    End Function

End Module
