''' <summary>
''' Printed account and order reports of the report windows (Form11New, Extra1, Extra1New): each asks
''' the period, builds its queries and opens them in the preview program through RG_CustomWinPreview
''' (queries joined with "::", the company first), with the layout file of the Report_Rpt folder.
''' The queries go to the preview program as text, so the dates are written in as #MM/dd/yyyy#.
''' </summary>
Module RG_PrintFunction

    Private Const CompanyQuery As String = "SELECT * FROM company"

    ''' <summary>Postings of each account with its master and group (see ReportLibraryBuilders.Postings).</summary>
    Private ReadOnly Property PostingsOfAccounts As String
        Get
            Return "(" & ReportLibraryBuilders.Postings & " INNER JOIN party ON post.pcode = party.pcode) LEFT JOIN groupaccount ON party.accounttype = groupaccount.groupaccno"
        End Get
    End Property

    Private Const ExpenseGroups As String = "groupaccount.groupname LIKE 'EXPENSE*'"
    Private Const IncomeExpenseGroups As String = "(groupaccount.groupname LIKE 'EXPENSE*' OR groupaccount.groupname LIKE 'INCOME*')"

    ''' <summary>Asks the period; False when the dialog is cancelled. f and t are the bounds as Jet date text.</summary>
    Private Function AskPeriod(ByRef f As String, ByRef t As String) As Boolean
        If Get_Dialog(0, 0, 0, 0, "report.date-range", "") = 5 Then Return False
        f = "#" & Format(cdt1, "MM/dd/yyyy") & "#"
        t = "#" & Format(cdt2, "MM/dd/yyyy") & "#"
        Return True
    End Function

    Private Sub ShowPreview(ByVal queries As String, ByVal rpt As String)
        Dim Mcode As String = If(cdt1 = cdt2, Format(cdt1, "dd/MM/yy"), Format(cdt1, "dd/MM/yy") & " To " & Format(cdt2, "dd/MM/yy"))
        RG_CustomWinPreview(CompanyQuery & "::" & queries, rpt, cdt1, cdt2, Mcode, 0, True)
    End Sub

    ''' <summary>Expense accounts month by month: group, account, year, month, amount (debits less credits).</summary>
    Public Sub MR_MonthlyExpensePreview()
        On Error Resume Next
        Dim f, t As String
        If Not AskPeriod(f, t) Then Exit Sub
        ShowPreview("SELECT groupaccount.groupname, party.pname, Year(post.pdate) AS yr, Month(post.pdate) AS mn, SUM(post.dr - post.cr) AS amount FROM " & PostingsOfAccounts & " WHERE post.pdate BETWEEN " & f & " AND " & t & " AND " & ExpenseGroups & " GROUP BY groupaccount.groupname, party.pname, Year(post.pdate), Month(post.pdate) ORDER BY groupaccount.groupname, party.pname, Year(post.pdate), Month(post.pdate)", "MonthlyExpense.rpt")
    End Sub

    ''' <summary>Expense postings date by date and bill by bill.</summary>
    Public Sub MR_DateWiseExpenseDetailPreview()
        On Error Resume Next
        Dim f, t As String
        If Not AskPeriod(f, t) Then Exit Sub
        ShowPreview("SELECT post.pdate, post.vtype, post.vno, groupaccount.groupname, party.pname, post.dr, post.cr FROM " & PostingsOfAccounts & " WHERE post.pdate BETWEEN " & f & " AND " & t & " AND " & ExpenseGroups & " ORDER BY post.pdate, post.vtype, post.vno", "DateWiseExpenseDetail.rpt")
    End Sub

    ''' <summary>Income and expense month by month: side, group, year, month, amount (credits less debits).</summary>
    Public Sub MR_IncomeExpensePreview()
        On Error Resume Next
        Dim f, t As String
        If Not AskPeriod(f, t) Then Exit Sub
        ShowPreview("SELECT IIf(groupaccount.groupname LIKE 'INCOME*', 'INCOME', 'EXPENSE') AS side, groupaccount.groupname, Year(post.pdate) AS yr, Month(post.pdate) AS mn, SUM(post.cr - post.dr) AS amount FROM " & PostingsOfAccounts & " WHERE post.pdate BETWEEN " & f & " AND " & t & " AND " & IncomeExpenseGroups & " GROUP BY IIf(groupaccount.groupname LIKE 'INCOME*', 'INCOME', 'EXPENSE'), groupaccount.groupname, Year(post.pdate), Month(post.pdate) ORDER BY 1 DESC, 2, 3, 4", "IncomeExpense.rpt")
    End Sub

    ''' <summary>Income and expense postings one by one.</summary>
    Public Sub MR_IncomeExpenseDetailPreview()
        On Error Resume Next
        Dim f, t As String
        If Not AskPeriod(f, t) Then Exit Sub
        ShowPreview("SELECT IIf(groupaccount.groupname LIKE 'INCOME*', 'INCOME', 'EXPENSE') AS side, groupaccount.groupname, party.pname, post.pdate, post.vtype, post.vno, post.dr, post.cr FROM " & PostingsOfAccounts & " WHERE post.pdate BETWEEN " & f & " AND " & t & " AND " & IncomeExpenseGroups & " ORDER BY 1 DESC, 2, 3, 4", "IncomeExpenseDetail.rpt")
    End Sub

    ''' <summary>Sale bills outstanding at the period end, headquarter and party wise.</summary>
    Public Sub MR_SaleOutstandingHqtrPartyPreview()
        On Error Resume Next
        Dim f, t As String
        If Not AskPeriod(f, t) Then Exit Sub
        ShowPreview("SELECT district.districtname, party.pname, party.city, sale.invno, sale.invdate, sale.duedate, sale.gross, sale.paid, " & ReportLibraryBuilders.SaleBal & " AS balance FROM " & ReportLibraryBuilders.SaleBillsArea & " WHERE " & ReportLibraryBuilders.SaleBal & " > 0 AND sale.invdate <= " & t & " ORDER BY district.districtname, party.pname, sale.invdate", "SaleOutstandingHqtrParty.rpt")
    End Sub

    ''' <summary>Payments head wise: the debit rows of payment vouchers and memo journals, by the head's group and account.</summary>
    Public Sub MR_PaymentMjournalPreview()
        On Error Resume Next
        Dim f, t As String
        If Not AskPeriod(f, t) Then Exit Sub
        ShowPreview(HeadRows("voucherdetail", "Payment", "dramount", f, t), "PaymentMjournal.rpt")
    End Sub

    ''' <summary>Receipts head wise: the credit rows of receipts and memo journals, by the head's group and account.</summary>
    Public Sub MR_PaymentMjournalReceiptPreview()
        On Error Resume Next
        Dim f, t As String
        If Not AskPeriod(f, t) Then Exit Sub
        ShowPreview(HeadRows("moneydetail", "Receipt", "cramount", f, t), "ReceiptMjournal.rpt")
    End Sub

    Private Function HeadRows(ByVal table As String, ByVal vtype As String, ByVal amount As String, ByVal f As String, ByVal t As String) As String
        Return "SELECT groupaccount.groupname, party.pname, h.vtype, h.mno, h.mdate, h.amount FROM ((SELECT " & table & ".pcode, '" & vtype & "' AS vtype, " & table & ".mno, " & table & ".mdate, " & table & "." & amount & " AS amount FROM " & table & " WHERE " & table & "." & amount & " <> 0 AND " & table & ".mdate BETWEEN " & f & " AND " & t &
            " UNION ALL SELECT mjournaldetail.pcode, 'Memo Journal', mjournaldetail.mno, mjournaldetail.mdate, mjournaldetail." & amount & " FROM mjournaldetail WHERE mjournaldetail." & amount & " <> 0 AND mjournaldetail.mdate BETWEEN " & f & " AND " & t & ") AS h INNER JOIN party ON h.pcode = party.pcode) LEFT JOIN groupaccount ON party.accounttype = groupaccount.groupaccno ORDER BY groupaccount.groupname, party.pname, h.mdate"
    End Function

    ''' <summary>Party orders of the period vehicle wise and party wise (order lines by their VehicleNo).</summary>
    Public Sub RG_FactoryOrderPreview()
        On Error Resume Next
        Dim f, t As String
        If Not AskPeriod(f, t) Then Exit Sub
        ShowPreview("SELECT orderindetail.VehicleNo, party.pname, product.pname AS product, SUM(orderindetail.quantity) AS qty, SUM(orderindetail.free) AS free FROM ((orderin INNER JOIN orderindetail ON orderin.sno = orderindetail.sno) LEFT JOIN party ON orderin.pcode = party.pcode) LEFT JOIN product ON orderindetail.pno1 = product.pno1 WHERE orderin.[date] BETWEEN " & f & " AND " & t & " GROUP BY orderindetail.VehicleNo, party.pname, product.pname ORDER BY orderindetail.VehicleNo, party.pname, product.pname::SELECT * FROM product::SELECT * FROM unit", "VehiclePartyOrder.rpt")
    End Sub

    ''' <summary>Party order summary: each party's orders of the period with their value and pending quantity.</summary>
    Public Sub RG_PartyOrderPreview()
        On Error Resume Next
        Dim f, t As String
        If Not AskPeriod(f, t) Then Exit Sub
        ShowPreview("SELECT party.pname, orderin.sno, orderin.[date], SUM(orderindetail.quantity) AS qty, SUM(orderindetail.quantity - IIf(orderindetail.releaseqty Is Null, 0, orderindetail.releaseqty)) AS pending, SUM(orderindetail.amount) AS amount FROM (orderin INNER JOIN orderindetail ON orderin.sno = orderindetail.sno) LEFT JOIN party ON orderin.pcode = party.pcode WHERE orderin.[date] BETWEEN " & f & " AND " & t & " GROUP BY party.pname, orderin.sno, orderin.[date] ORDER BY party.pname, orderin.[date]::SELECT * FROM party", "PartyOrderSummary.rpt")
    End Sub

End Module
