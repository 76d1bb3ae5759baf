Option Strict Off
Option Explicit On

Partial Module Module3

    ''' <summary>
    ''' Credit balance of a duties and taxes account (AccountNo) from R_Dt1 to R_Dt2 (month-first
    ''' text; the GST return passes the year start and the day before the return period): its
    ''' opening credit in the master plus the credits less debits posted to it in those days.
    ''' </summary>
    Public Function RG_ReturnDuty_Taxes_Bal(ByVal R_Dt1 As Object, ByVal R_Dt2 As String, ByVal constring As Object, ByVal AccountNo As Object) As Double
        On Error Resume Next
        Dim d1 As Date = Date.ParseExact(CStr(R_Dt1), "MM/dd/yyyy", Globalization.CultureInfo.InvariantCulture)
        Dim d2 As Date = Date.ParseExact(R_Dt2, "MM/dd/yyyy", Globalization.CultureInfo.InvariantCulture)
        Dim op As List(Of Object()) = ReportLibraryCore.QueryRows(CStr(constring), "SELECT " & ReportLibraryBuilders.PartyOpening & " FROM party WHERE party.pcode = ?", New List(Of Object) From {CDbl(Val(AccountNo))})
        Dim mv As List(Of Object()) = ReportLibraryCore.QueryRows(CStr(constring), "SELECT SUM(post.cr - post.dr) FROM " & ReportLibraryBuilders.Postings & " WHERE post.pcode = ? AND post.pdate BETWEEN ? AND ?", New List(Of Object) From {CDbl(Val(AccountNo)), d1, d2})
        RG_ReturnDuty_Taxes_Bal = 0
        If op.Count > 0 AndAlso Not IsDBNull(op(0)(0)) Then RG_ReturnDuty_Taxes_Bal -= CDbl(op(0)(0))
        If mv.Count > 0 AndAlso Not IsDBNull(mv(0)(0)) Then RG_ReturnDuty_Taxes_Bal += CDbl(mv(0)(0))
    End Function

    ''' <summary>
    ''' Group wise trial balance for TrailBalanceAllWithGroup: for each group of GroupNames (the first
    ''' GroupCount entries) its accounts with opening Dr/Cr at PeriodFrom, debits and credits in the
    ''' period and closing Dr/Cr, a group total row and the grand total, in myform's grid (columns as
    ''' AR_TrailBalanceAllWithGroupPrint: group no, name, HQtr, Op. Dr, Op. Cr, Debit, Credit, Cl.Bl.
    ''' Dr, Cl.Bl. Cr, and the account code in column 9). OnlyActive 1 leaves out accounts with all
    ''' figures zero. For the window report (WindowRpt) the rows also go to temp3 (rate group no,
    ''' pcode, string1 name, string2 HQtr, double1-5 and qty the figures) and the layout RptName is
    ''' printed with drill-down ShowDrill. The text dates, year start, stock value and purchase options
    ''' of the caller's picker are not used by these figures.
    ''' </summary>
    Public Sub TrailBalanceAllWithGroupSub(ByVal myform As Object, ByVal constring As String, ByVal cdtText As Object, ByVal cdt2Text As Object, ByVal PeriodFrom As Date, ByVal PeriodTo As Date, ByVal yrfrom As Date, ByVal OnlyActive As Object, ByVal GroupNames() As String, ByVal GroupCount As Object, ByVal PurchaseOption As Object, ByVal StockOption As Object, ByVal picker As Object, ByVal WindowRpt As Boolean, ByVal ShowDrill As Object, ByVal RptName As String)
        On Error Resume Next
        Dim wanted As New List(Of String)
        For k As Integer = 0 To CInt(GroupCount) - 1
            wanted.Add(UCase(Trim(GroupNames(k))))
        Next
        Dim sql As String = "SELECT groupaccount.groupaccno, groupaccount.groupname, party.pcode, party.pname, district.districtname, " & ReportLibraryBuilders.MoveOpening & ", " & ReportLibraryBuilders.MoveDr & ", " & ReportLibraryBuilders.MoveCr &
            " FROM ((party LEFT JOIN groupaccount ON party.accounttype = groupaccount.groupaccno) LEFT JOIN district ON party.partydistrict = district.districtno) LEFT JOIN " & ReportLibraryBuilders.PeriodMovement & " ON party.pcode = mv.pcode ORDER BY groupaccount.groupname, party.pname"
        Dim rows As List(Of Object()) = ReportLibraryCore.QueryRows(constring, sql, New List(Of Object) From {PeriodFrom, PeriodFrom, PeriodTo, PeriodFrom, PeriodTo, PeriodTo})
        Dim cells As New List(Of String())
        Dim grand(5), groupTot(5) As Double
        Dim lastGroup As String = Nothing
        Dim lastGroupNo As String = ""
        For Each r As Object() In rows
            Dim gname As String = If(IsDBNull(r(1)), "", CStr(r(1)))
            If wanted.Count > 0 AndAlso Not wanted.Contains(UCase(Trim(gname))) Then Continue For
            Dim op As Double = If(IsDBNull(r(5)), 0, CDbl(r(5)))
            Dim dr As Double = If(IsDBNull(r(6)), 0, CDbl(r(6)))
            Dim cr As Double = If(IsDBNull(r(7)), 0, CDbl(r(7)))
            Dim cl As Double = op + dr - cr
            If Val(OnlyActive) = 1 AndAlso op = 0 AndAlso dr = 0 AndAlso cr = 0 Then Continue For
            If gname <> lastGroup Then
                If lastGroup IsNot Nothing Then cells.Add(TrialRow(lastGroupNo, "Total " & lastGroup, "", groupTot, ""))
                cells.Add({CStr(r(0)), gname, "", "", "", "", "", "", "", ""})
                lastGroup = gname : lastGroupNo = CStr(r(0))
                ReDim groupTot(5)
            End If
            Dim fig() As Double = {Math.Max(op, 0), Math.Max(-op, 0), dr, cr, Math.Max(cl, 0), Math.Max(-cl, 0)}
            For k As Integer = 0 To 5
                groupTot(k) += fig(k) : grand(k) += fig(k)
            Next
            cells.Add(TrialRow(CStr(r(0)), CStr(r(3)), If(IsDBNull(r(4)), "", CStr(r(4))), fig, CStr(r(2))))
        Next
        If lastGroup IsNot Nothing Then cells.Add(TrialRow(lastGroupNo, "Total " & lastGroup, "", groupTot, ""))
        cells.Add(TrialRow("", "As on " & Format(PeriodTo, "dd/MM/yyyy"), "", grand, ""))
        myform.Text = "Trial Balance Group Wise"
        myform.Label3.Text = "Trial Balance Group Wise From : " & Format(PeriodFrom, "dd/MM/yy") & " To " & Format(PeriodTo, "dd/MM/yy")
        ReportLibraryCore.FillFlexGrid(myform.MSHFlexGrid1, {"Pcode", "Name", "HQtr", "Op. Dr", "Op. Cr", "Debit", "Credit", "Cl.Bl. Dr", "Cl.Bl. Cr", ""}, {900, 3000, 2000, 1500, 1500, 1500, 1500, 1500, 1500, 0}, cells)
        If Not WindowRpt Then Exit Sub
        ReportLibraryCore.ExecuteSql(constring, "DELETE FROM temp3", New List(Of Object))
        For Each c As String() In cells
            ReportLibraryCore.ExecuteSql(constring, "INSERT INTO temp3 (rate, pcode, string1, string2, double1, double2, double3, double4, double5, qty) VALUES (?, ?, ?, ?, ?, ?, ?, ?, ?, ?)",
                New List(Of Object) From {Val(c(0)), Val(c(9)), c(1), c(2), Val(c(3)), Val(c(4)), Val(c(5)), Val(c(6)), Val(c(7)), Val(c(8))})
        Next
        TrailBalanceAllWithGroupPrint(RptName, CInt(Val(ShowDrill)))
    End Sub

    Private Function TrialRow(ByVal no As String, ByVal name As String, ByVal hq As String, ByVal fig() As Double, ByVal pcode As String) As String()
        Dim line(9) As String
        line(0) = no : line(1) = name : line(2) = hq : line(9) = pcode
        For k As Integer = 0 To 5
            line(k + 3) = Format(fig(k), "########0.00")
        Next
        Return line
    End Function

End Module
