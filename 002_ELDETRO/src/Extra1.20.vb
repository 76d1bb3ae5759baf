' Five menu handlers run a report into an Extra1 grid, either on this form or on a freshly created
' Extra1 when NewWinFlag is positive. Each handler passes the shared range ELDETRO.cdt1/cdt2,
' connection string, display stack and DispRecord to a PmsSmEssNet report routine and stores the
' returned collection in ELDETRO.retval2. Item "2" of that collection is copied cell by cell into
' ELDETRO.DispRecord, and Item "1" becomes the new DispStack. That row's first cell is then parsed
' to read the date range back into cdt1/cdt2, so the next report call starts from the range the
' last report stored.
Option Strict Off
Option Explicit On

Imports Microsoft.VisualBasic.Compatibility
Partial Friend Class Extra1
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Runs the salesman company-level product sale report with empty strings and zero for the last
    ''' three arguments, then refreshes the shared record table, stack position and date range from
    ''' the result.
    ''' </summary>
    Public Sub mnurptLevelsalesmancompany_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnurptLevelsalesmancompany.Click
        ' Any failing statement is skipped and execution continues with the next one, so a bad
        ' result leaves earlier values in DispRecord, DispStack, cdt1 and cdt2 unchanged instead
        ' of raising an error.
        On Error Resume Next
        Dim Retrecord As Object
        Dim i As Object
        Dim j As Object
        Dim TDPDate, TDPDate1 As Date
        ' The shared start and end dates are read first, so the report runs over the range left by
        ' the previous report or by the user.
        TDPDate = ELDETRO.cdt1
        TDPDate1 = ELDETRO.cdt2
        Dim objesaleman As New PmsSmEssNet.PmsSmEssNet

        Dim ReportFrm As New Extra1
        Dim ReportFrm1 As New Extra1
        Dim Position() As String
        Dim Pos As Integer
        ' When NewWinFlag is positive, ReportFrm is pointed at ReportFrm1 and the report is drawn
        ' on that new instance, leaving this form's grid as it was.
        If NewWinFlag > 0 Then
            ReportFrm = ReportFrm1
            ELDETRO.retval2 = objesaleman.Sk_SalesmanCompLevelProdSale_280510_MAIN(ReportFrm, ELDETRO.ADOStrcnn, ELDETRO.UseReportDateUniv, TDPDate, TDPDate1, ELDETRO.DispStack, ELDETRO.DispRecord, ELDETRO.LoginOperator, "", "", 0)
            ' Item "2" is read as a two-dimensional array, and each cell is copied into the same
            ' indices of ELDETRO.DispRecord, within that array's own bounds in both dimensions.
            Retrecord = ELDETRO.retval2.Item("2")
            For i = LBound(Retrecord, 1) To UBound(Retrecord, 1)
                For j = LBound(Retrecord, 2) To UBound(Retrecord, 2)
                    ELDETRO.DispRecord(i, j) = Retrecord(i, j)
                Next
            Next
            ReportFrm1.MSHFlexGrid1.Focus()
        Else
            ' In the same-window branch this form is cleared and both combo boxes are hidden
            ' before the report fills its grid.
            Extra1Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            ELDETRO.retval2 = objesaleman.Sk_SalesmanCompLevelProdSale_280510_MAIN(Me, ELDETRO.ADOStrcnn, ELDETRO.UseReportDateUniv, TDPDate, TDPDate1, ELDETRO.DispStack, ELDETRO.DispRecord, ELDETRO.LoginOperator, "", "", 0)
            Retrecord = ELDETRO.retval2.Item("2")
            For i = LBound(Retrecord, 1) To UBound(Retrecord, 1)
                For j = LBound(Retrecord, 2) To UBound(Retrecord, 2)
                    ELDETRO.DispRecord(i, j) = Retrecord(i, j)
                Next
            Next
            MSHFlexGrid1.Focus()
        End If
        ' Item "1" becomes the current display stack level and is also used below as the row of
        ' DispRecord that holds the position record.
        ELDETRO.DispStack = ELDETRO.retval2.Item("1")
        Pos = ELDETRO.retval2.Item("1")
        ' Column 0 of that row holds "|PMS|"-separated fields, where field 2 is a row number and
        ' field 1 is a column number. For example, "x|PMS|3|PMS|7" reads the start date from
        ' DispRecord(7, 3) and the end date from DispRecord(7, 4).
        Position = Split(ELDETRO.DispRecord(Pos, 0), "|PMS|")
        Pos = Val(Position(2))
        TDPDate = ELDETRO.DispRecord(Pos, Position(1))
        ' With Option Strict Off, the string Position(1) plus 1 is evaluated numerically, so "3"
        ' gives column 4, the column right after the start date.
        TDPDate1 = ELDETRO.DispRecord(Pos, Position(1) + 1)
        ' Writing the dates back makes them the range for the next report that reads cdt1 and
        ' cdt2.
        ELDETRO.cdt1 = TDPDate
        ELDETRO.cdt2 = TDPDate1
        ' The display board is always refreshed for this form, including when the report went to a
        ' new window.
        Call JK_SettingDisplayBoard(Me, 0)
    End Sub
    ''' <summary>
    ''' Follows the same steps as the company-level handler but calls the party-wise salesman
    ''' product sale routine.
    ''' </summary>
    Public Sub mnurptLevelsalesmanpartyprod_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnurptLevelsalesmanpartyprod.Click
        On Error Resume Next
        Dim Retrecord As Object
        Dim i As Object
        Dim j As Object
        Dim TDPDate, TDPDate1 As Date
        TDPDate = ELDETRO.cdt1
        TDPDate1 = ELDETRO.cdt2

        Dim objesaleman As New PmsSmEssNet.PmsSmEssNet
        Dim ReportFrm As New Extra1
        Dim ReportFrm1 As New Extra1
        Dim Position() As String
        Dim Pos As Integer
        If NewWinFlag > 0 Then
            ReportFrm = ReportFrm1
            ' The trailing empty strings and zero match the other salesman-level calls in this
            ' file.
            ELDETRO.retval2 = objesaleman.Sk_SalesmanLevelProdSaleParty_280510_Main(ReportFrm, ELDETRO.ADOStrcnn, ELDETRO.UseReportDateUniv, TDPDate, TDPDate1, ELDETRO.DispStack, ELDETRO.DispRecord, ELDETRO.LoginOperator, "", "", 0)
            Retrecord = ELDETRO.retval2.Item("2")
            For i = LBound(Retrecord, 1) To UBound(Retrecord, 1)
                For j = LBound(Retrecord, 2) To UBound(Retrecord, 2)
                    ELDETRO.DispRecord(i, j) = Retrecord(i, j)
                Next
            Next
            ReportFrm1.MSHFlexGrid1.Focus()
        Else
            Extra1Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            ELDETRO.retval2 = objesaleman.Sk_SalesmanLevelProdSaleParty_280510_Main(Me, ELDETRO.ADOStrcnn, ELDETRO.UseReportDateUniv, TDPDate, TDPDate1, ELDETRO.DispStack, ELDETRO.DispRecord, ELDETRO.LoginOperator, "", "", 0)
            Retrecord = ELDETRO.retval2.Item("2")
            For i = LBound(Retrecord, 1) To UBound(Retrecord, 1)
                For j = LBound(Retrecord, 2) To UBound(Retrecord, 2)
                    ELDETRO.DispRecord(i, j) = Retrecord(i, j)
                Next
            Next
            MSHFlexGrid1.Focus()

        End If
        ELDETRO.DispStack = ELDETRO.retval2.Item("1")
        Pos = ELDETRO.retval2.Item("1")
        Position = Split(ELDETRO.DispRecord(Pos, 0), "|PMS|")
        ' Val returns 0 for a non-numeric field, so a malformed position record points the date
        ' reads at row 0.
        Pos = Val(Position(2))
        TDPDate = ELDETRO.DispRecord(Pos, Position(1))
        TDPDate1 = ELDETRO.DispRecord(Pos, Position(1) + 1)
        ELDETRO.cdt1 = TDPDate
        ELDETRO.cdt2 = TDPDate1
        Call JK_SettingDisplayBoard(Me, 0)
    End Sub
    ''' <summary>
    ''' Follows the same steps as the company-level handler but calls the salesman product sale
    ''' routine.
    ''' </summary>
    Public Sub mnurptLevelsalesmanprod_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnurptLevelsalesmanprod.Click
        On Error Resume Next
        Dim Retrecord As Object
        Dim i As Object
        Dim j As Object
        Dim TDPDate, TDPDate1 As Date
        TDPDate = ELDETRO.cdt1
        TDPDate1 = ELDETRO.cdt2
        Dim objesaleman As New PmsSmEssNet.PmsSmEssNet

        Dim ReportFrm As New Extra1
        Dim ReportFrm1 As New Extra1
        Dim Position() As String
        Dim Pos As Integer
        ' The new-window and same-window branches differ only in the target form and in whether
        ' this form is cleared first.
        If NewWinFlag > 0 Then
            ReportFrm = ReportFrm1
            ELDETRO.retval2 = objesaleman.Sk_SalesmanLevelProdSale_280510_Main(ReportFrm, ELDETRO.ADOStrcnn, ELDETRO.UseReportDateUniv, TDPDate, TDPDate1, ELDETRO.DispStack, ELDETRO.DispRecord, ELDETRO.LoginOperator, "", "", 0)
            Retrecord = ELDETRO.retval2.Item("2")
            For i = LBound(Retrecord, 1) To UBound(Retrecord, 1)
                For j = LBound(Retrecord, 2) To UBound(Retrecord, 2)
                    ELDETRO.DispRecord(i, j) = Retrecord(i, j)
                Next
            Next
            ReportFrm1.MSHFlexGrid1.Focus()
        Else
            Extra1Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            ELDETRO.retval2 = objesaleman.Sk_SalesmanLevelProdSale_280510_Main(Me, ELDETRO.ADOStrcnn, ELDETRO.UseReportDateUniv, TDPDate, TDPDate1, ELDETRO.DispStack, ELDETRO.DispRecord, ELDETRO.LoginOperator, "", "", 0)
            Retrecord = ELDETRO.retval2.Item("2")
            For i = LBound(Retrecord, 1) To UBound(Retrecord, 1)
                For j = LBound(Retrecord, 2) To UBound(Retrecord, 2)
                    ELDETRO.DispRecord(i, j) = Retrecord(i, j)
                Next
            Next
            MSHFlexGrid1.Focus()
        End If
        ELDETRO.DispStack = ELDETRO.retval2.Item("1")
        Pos = ELDETRO.retval2.Item("1")
        Position = Split(ELDETRO.DispRecord(Pos, 0), "|PMS|")
        Pos = Val(Position(2))
        TDPDate = ELDETRO.DispRecord(Pos, Position(1))
        TDPDate1 = ELDETRO.DispRecord(Pos, Position(1) + 1)
        ELDETRO.cdt1 = TDPDate
        ELDETRO.cdt2 = TDPDate1
        Call JK_SettingDisplayBoard(Me, 0)
    End Sub
    ''' <summary>
    ''' Follows the same steps as the company-level handler but calls the salesman party sale
    ''' routine.
    ''' </summary>
    Public Sub mnurptLevelssalesmanparty_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnurptLevelssalesmanparty.Click
        On Error Resume Next
        Dim Retrecord As Object
        Dim i As Object
        Dim j As Object
        Dim TDPDate, TDPDate1 As Date
        TDPDate = ELDETRO.cdt1
        TDPDate1 = ELDETRO.cdt2
        Dim objesaleman As New PmsSmEssNet.PmsSmEssNet

        Dim ReportFrm As New Extra1
        Dim ReportFrm1 As New Extra1
        Dim Position() As String
        Dim Pos As Integer
        If NewWinFlag > 0 Then
            ReportFrm = ReportFrm1
            ELDETRO.retval2 = objesaleman.Sk_SalesmanLevelPartySale_280510_main(ReportFrm, ELDETRO.ADOStrcnn, ELDETRO.UseReportDateUniv, TDPDate, TDPDate1, ELDETRO.DispStack, ELDETRO.DispRecord, ELDETRO.LoginOperator, "", "", 0)
            Retrecord = ELDETRO.retval2.Item("2")
            For i = LBound(Retrecord, 1) To UBound(Retrecord, 1)
                For j = LBound(Retrecord, 2) To UBound(Retrecord, 2)
                    ELDETRO.DispRecord(i, j) = Retrecord(i, j)
                Next
            Next
            ReportFrm1.MSHFlexGrid1.Focus()
        Else
            Extra1Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            ELDETRO.retval2 = objesaleman.Sk_SalesmanLevelPartySale_280510_main(Me, ELDETRO.ADOStrcnn, ELDETRO.UseReportDateUniv, TDPDate, TDPDate1, ELDETRO.DispStack, ELDETRO.DispRecord, ELDETRO.LoginOperator, "", "", 0)
            Retrecord = ELDETRO.retval2.Item("2")
            For i = LBound(Retrecord, 1) To UBound(Retrecord, 1)
                For j = LBound(Retrecord, 2) To UBound(Retrecord, 2)
                    ELDETRO.DispRecord(i, j) = Retrecord(i, j)
                Next
            Next
            MSHFlexGrid1.Focus()
        End If
        ' The stack level comes from the same result collection whose Item "2" was just copied,
        ' which keeps DispStack and DispRecord in step.
        ELDETRO.DispStack = ELDETRO.retval2.Item("1")
        Pos = ELDETRO.retval2.Item("1")
        Position = Split(ELDETRO.DispRecord(Pos, 0), "|PMS|")
        Pos = Val(Position(2))
        TDPDate = ELDETRO.DispRecord(Pos, Position(1))
        TDPDate1 = ELDETRO.DispRecord(Pos, Position(1) + 1)
        ELDETRO.cdt1 = TDPDate
        ELDETRO.cdt2 = TDPDate1
        Call JK_SettingDisplayBoard(Me, 0)
    End Sub
    ''' <summary>
    ''' Runs the multiple-year headquarter collection report and uses the same result handling as
    ''' the salesman handlers.
    ''' </summary>
    Public Sub mnurptMYearCollectionHqrParty_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnurptMYearCollectionHqrParty.Click
        On Error Resume Next
        Dim Retrecord As Object
        Dim i As Object
        Dim j As Object
        Dim TDPDate, TDPDate1 As Date
        TDPDate = ELDETRO.cdt1
        TDPDate1 = ELDETRO.cdt2

        Dim objesaleman As New PmsSmEssNet.PmsSmEssNet
        Dim ReportFrm As New Extra1
        Dim ReportFrm1 As New Extra1
        Dim Position() As String
        Dim Pos As Integer
        If NewWinFlag > 0 Then
            ReportFrm = ReportFrm1
            ' Unlike the salesman reports, this call passes ELDETRO.D_pwd and WArea in place of
            ' the two empty strings and zero.
            ELDETRO.retval2 = objesaleman.SK_MultipleYearCollectionHqr_090210_Main(ReportFrm, ELDETRO.ADOStrcnn, ELDETRO.UseReportDateUniv, TDPDate, TDPDate1, ELDETRO.DispStack, ELDETRO.DispRecord, ELDETRO.LoginOperator, ELDETRO.D_pwd, WArea)
            Retrecord = ELDETRO.retval2.Item("2")
            For i = LBound(Retrecord, 1) To UBound(Retrecord, 1)
                For j = LBound(Retrecord, 2) To UBound(Retrecord, 2)
                    ELDETRO.DispRecord(i, j) = Retrecord(i, j)
                Next
            Next
            ReportFrm1.MSHFlexGrid1.Focus()
        Else
            Extra1Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            ELDETRO.retval2 = objesaleman.SK_MultipleYearCollectionHqr_090210_Main(Me, ELDETRO.ADOStrcnn, ELDETRO.UseReportDateUniv, TDPDate, TDPDate1, ELDETRO.DispStack, ELDETRO.DispRecord, ELDETRO.LoginOperator, ELDETRO.D_pwd, WArea)
            Retrecord = ELDETRO.retval2.Item("2")
            For i = LBound(Retrecord, 1) To UBound(Retrecord, 1)
                For j = LBound(Retrecord, 2) To UBound(Retrecord, 2)
                    ELDETRO.DispRecord(i, j) = Retrecord(i, j)
                Next
            Next
            MSHFlexGrid1.Focus()

        End If
        ' If the copy above failed partway, this still updates DispStack, so the stack can point
        ' at a row that was not refreshed.
        ELDETRO.DispStack = ELDETRO.retval2.Item("1")
        Pos = ELDETRO.retval2.Item("1")
        Position = Split(ELDETRO.DispRecord(Pos, 0), "|PMS|")
        Pos = Val(Position(2))
        TDPDate = ELDETRO.DispRecord(Pos, Position(1))
        TDPDate1 = ELDETRO.DispRecord(Pos, Position(1) + 1)
        ELDETRO.cdt1 = TDPDate
        ELDETRO.cdt2 = TDPDate1
        ' As in the other handlers, the board refresh targets this form whichever branch produced
        ' the report.
        Call JK_SettingDisplayBoard(Me, 0)
    End Sub
End Class
