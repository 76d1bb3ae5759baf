Option Strict Off
Option Explicit On
Imports ADODB

Partial Module Module2

    ''' <summary>
    ''' Party ledger over several financial years (Form11New account ledger): conns(k) is the open
    ''' connection of year k and DateFrom(k)/DateTo(k) its bounds. Each year's part of cdt1..cdt2 is
    ''' appended to myform's grid by MRV_V2Ledger, the closing of one year checked against the
    ''' opening of the next. BlankAccCode, pwd and area are the caller's multi-year settings; the
    ''' connections are already open, so they are not needed here.
    ''' </summary>
    Public Sub MRV_Ledger(ByRef myform As Object, ByVal constring As String, ByVal cdt1 As Date, ByVal cdt2 As Date, ByVal PC As Long, ByVal conns() As ADODB.Connection, ByVal DateFrom() As Date, ByVal DateTo() As Date, ByVal BlankAccCode As Boolean, ByVal pwd As Object, ByVal area As Object, ByVal opt As Integer)
        On Error Resume Next
        Dim opcl2 As Double = 0
        Dim acc As Integer = CInt(PC)
        myform.MSHFlexGrid1.Rows = 1
        myform.MSHFlexGrid1.Cols = 7
        For k As Integer = LBound(conns) To UBound(conns)
            Dim d1 As Date = If(cdt1 > DateFrom(k), cdt1, DateFrom(k))
            Dim d2 As Date = If(cdt2 < DateTo(k), cdt2, DateTo(k))
            If d1 <= d2 Then MRV_V2Ledger(myform, conns(k).ConnectionString, d1, d2, acc, opcl2)
        Next
    End Sub

    ''' <summary>Lets the user tick one account (the first ticked row); returns its code, 0 when none.</summary>
    Private Function PickAccount(ByVal title As String) As Long
        On Error Resume Next
        Dim con As New ADODB.Connection
        con.Open(ADOStrcnn)
        Sk_LoadCusparty("select pname,pcode from party order by pname", 0, "ACCOUNT NAME,CODE", "3500,1", "1,1", 1, con, Title:=title)
        PickAccount = 0
        If SK_FrmCusparty.cbCheckReject.Checked Then
            For r As Integer = 1 To SK_FrmCusparty.MSHFlexGrid1.Rows - 1
                If Val(SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(r, 1)) = 1 Then
                    PickAccount = Val(SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(r, 3))
                    Exit For
                End If
            Next
        End If
        SK_FrmCusparty.Close()
        con.Close()
    End Function

    ''' <summary>
    ''' Ledger of one account (PC, or one the user picks when PC is 0) in myform's grid for the
    ''' period from the date dialog, pushed on the display stack as Form11New's account ledger is.
    ''' </summary>
    Public Sub AccountLedger_Single(ByVal myform As Object, ByVal PC As Long, ByVal opt1 As Integer, ByVal opt2 As Integer)
        On Error Resume Next
        If PC = 0 Then PC = PickAccount("Select Account For Ledger")
        If PC = 0 Then Exit Sub
        If Get_Dialog(0, 0, 0, 0, "report.date-range", "") = 5 Then Exit Sub
        DispStack = DispStack + 1
        DispRecord(DispStack, 0) = "Ledger "
        DispRecord(DispStack, 1) = myform
        DispRecord(DispStack, 2) = CStr(cdt1)
        DispRecord(DispStack, 3) = CStr(cdt2)
        DispRecord(DispStack, 4) = Str(PC)
        Dim opcl2 As Double = 0
        myform.MSHFlexGrid1.Rows = 1
        myform.MSHFlexGrid1.Cols = 7
        MRV_V2Ledger(myform, ADOStrcnn, cdt1, cdt2, CInt(PC), opcl2)
    End Sub

    ''' <summary>
    ''' Month wise ledger of one account the user picks: opening, then per month the debits,
    ''' credits and running balance of its postings in the period from the date dialog.
    ''' </summary>
    Public Sub SK_AccountLedger_NOV2009(ByVal myform As Object)
        On Error Resume Next
        Dim PC As Long = PickAccount("Select Account For Monthly Ledger")
        If PC = 0 Then Exit Sub
        If Get_Dialog(0, 0, 0, 0, "report.date-range", "") = 5 Then Exit Sub
        Dim bal As Double = AccountBalanceBefore(PC, cdt1)
        Dim rows As List(Of Object()) = ReportLibraryCore.QueryRows(ADOStrcnn, "SELECT Year(post.pdate), Month(post.pdate), SUM(post.dr), SUM(post.cr) FROM " & ReportLibraryBuilders.Postings & " WHERE post.pcode = ? AND post.pdate BETWEEN ? AND ? GROUP BY Year(post.pdate), Month(post.pdate) ORDER BY Year(post.pdate), Month(post.pdate)", New List(Of Object) From {CDbl(PC), cdt1, cdt2})
        Dim names As List(Of Object()) = ReportLibraryCore.QueryRows(ADOStrcnn, "SELECT pname FROM party WHERE pcode = ?", New List(Of Object) From {CDbl(PC)})
        Dim cells As New List(Of String())
        Dim tdr, tcr As Double
        cells.Add({"Op. Bal.", "", "", BalanceText(bal)})
        For Each r As Object() In rows
            Dim dr As Double = Val(ReportLibraryCore.ReportCellText(r(2)))
            Dim cr As Double = Val(ReportLibraryCore.ReportCellText(r(3)))
            bal += dr - cr : tdr += dr : tcr += cr
            cells.Add({MonthName(CInt(r(1))) & " " & CStr(r(0)), Format(dr, "0.00"), Format(cr, "0.00"), BalanceText(bal)})
        Next
        cells.Add({"Total", Format(tdr, "0.00"), Format(tcr, "0.00"), BalanceText(bal)})
        myform.Text = "MONTHLY LEDGER"
        myform.Label3.Text = "MONTHLY LEDGER - " & If(names.Count > 0, CStr(names(0)(0)), "") & " From: " & Format(cdt1, "dd/MM/yyyy") & " To: " & Format(cdt2, "dd/MM/yyyy")
        ReportLibraryCore.FillFlexGrid(myform.MSHFlexGrid1, {"Month", "Debit Amt.", "Credit Amt.", "Balance"}, {2500, 1800, 1800, 2000}, cells)
    End Sub

    ''' <summary>
    ''' Group ledger of the general groups (Module2 GroupLedger_main): for each account of group acc
    ''' among the picked codes P_TCOM1, its name, opening and postings from p_Dt1 to p_Dt2 (month-first
    ''' text) with the running balance, below the group heading in grid row I; qtype 2 keeps only accounts closing Dr,
    ''' 3 only those closing Cr. Returns the next free row.
    ''' </summary>
    Public Function GroupLedger(ByRef Form11 As Object, ByRef constring As Object, ByRef UseReportDateUniv As Object, ByRef p_Dt1 As Object, ByRef p_Dt2 As Object, ByRef cdt1 As Date, ByRef cdt2 As Date, ByRef acc As Object, ByRef I As Object, ByRef qtype As Object, ByRef P_TCOM1 As Object, ByRef LoginOperator As Object, Optional ByRef RptMenuPath As String = "", Optional ByRef RptLegend As String = "") As Object
        On Error Resume Next
        Dim d1 As Date = Date.ParseExact(CStr(p_Dt1), "MM/dd/yyyy", Globalization.CultureInfo.InvariantCulture)
        Dim d2 As Date = Date.ParseExact(CStr(p_Dt2), "MM/dd/yyyy", Globalization.CultureInfo.InvariantCulture)
        Dim codes As New List(Of String)(CStr(P_TCOM1).Split(","c))
        Dim row As Integer = CInt(I) + 1
        Dim parties As List(Of Object()) = ReportLibraryCore.QueryRows(CStr(constring), "SELECT pcode, pname FROM party WHERE accounttype = ? ORDER BY pname", New List(Of Object) From {CDbl(Val(acc))})
        For Each p As Object() In parties
            If Not codes.Contains(CStr(Val(p(0)))) Then Continue For
            Dim pc As Long = CLng(Val(p(0)))
            Dim bal As Double = AccountBalanceBefore(pc, d1, CStr(constring))
            Dim lines As List(Of Object()) = ReportLibraryCore.QueryRows(CStr(constring), "SELECT post.pdate, post.vtype, post.vno, post.dr, post.cr FROM " & ReportLibraryBuilders.Postings & " WHERE post.pcode = ? AND post.pdate BETWEEN ? AND ? ORDER BY post.pdate", New List(Of Object) From {CDbl(pc), d1, d2})
            Dim closing As Double = bal
            For Each l As Object() In lines
                closing += Val(ReportLibraryCore.ReportCellText(l(3))) - Val(ReportLibraryCore.ReportCellText(l(4)))
            Next
            If (qtype = 2 AndAlso closing <= 0) OrElse (qtype = 3 AndAlso closing >= 0) Then Continue For
            If Form11.MSHFlexGrid1.Rows < row + 2 Then Form11.MSHFlexGrid1.Rows = row + 2
            Form11.MSHFlexGrid1.set_TextMatrix(row, 1, p(1))
            row += 1
            Form11.MSHFlexGrid1.set_TextMatrix(row, 1, "Op. Bal. ")
            Form11.MSHFlexGrid1.set_TextMatrix(row, 5, BalanceText(bal))
            For Each l As Object() In lines
                row += 1
                bal += Val(ReportLibraryCore.ReportCellText(l(3))) - Val(ReportLibraryCore.ReportCellText(l(4)))
                If Form11.MSHFlexGrid1.Rows < row + 1 Then Form11.MSHFlexGrid1.Rows = row + 1
                Form11.MSHFlexGrid1.set_TextMatrix(row, 0, ReportLibraryCore.ReportCellText(l(0)))
                Form11.MSHFlexGrid1.set_TextMatrix(row, 1, CStr(l(1)))
                Form11.MSHFlexGrid1.set_TextMatrix(row, 2, ReportLibraryCore.ReportCellText(l(2)))
                If Val(ReportLibraryCore.ReportCellText(l(3))) <> 0 Then Form11.MSHFlexGrid1.set_TextMatrix(row, 3, Format(Val(ReportLibraryCore.ReportCellText(l(3))), "########0.00"))
                If Val(ReportLibraryCore.ReportCellText(l(4))) <> 0 Then Form11.MSHFlexGrid1.set_TextMatrix(row, 4, Format(Val(ReportLibraryCore.ReportCellText(l(4))), "########0.00"))
                Form11.MSHFlexGrid1.set_TextMatrix(row, 5, BalanceText(bal))
            Next
            row += 2
            If Form11.MSHFlexGrid1.Rows < row + 1 Then Form11.MSHFlexGrid1.Rows = row + 1
        Next
        Return row
    End Function

    ''' <summary>An account's balance before a day: its opening in the master plus its postings before it (debit positive).</summary>
    Private Function AccountBalanceBefore(ByVal PC As Long, ByVal d As Date, Optional ByVal constring As String = "") As Double
        If constring = "" Then constring = ADOStrcnn
        Dim op As List(Of Object()) = ReportLibraryCore.QueryRows(constring, "SELECT " & ReportLibraryBuilders.PartyOpening & " FROM party WHERE party.pcode = ?", New List(Of Object) From {CDbl(PC)})
        Dim moved As List(Of Object()) = ReportLibraryCore.QueryRows(constring, "SELECT SUM(post.dr - post.cr) FROM " & ReportLibraryBuilders.Postings & " WHERE post.pcode = ? AND post.pdate < ?", New List(Of Object) From {CDbl(PC), d})
        AccountBalanceBefore = 0
        If op.Count > 0 Then AccountBalanceBefore += Val(ReportLibraryCore.ReportCellText(op(0)(0)))
        If moved.Count > 0 Then AccountBalanceBefore += Val(ReportLibraryCore.ReportCellText(moved(0)(0)))
    End Function

    Private Function BalanceText(ByVal bal As Double) As String
        Return If(bal >= 0, Format(bal, "########0.00") & " Dr.", Format(-bal, "########0.00") & " Cr.")
    End Function

    ''' <summary>The date with its time of day dropped (midnight), as the report queries compare whole days.</summary>
    Public Function SetDateWithZeroTime(ByVal d As Date) As Date
        Return d.Date
    End Function

End Module
