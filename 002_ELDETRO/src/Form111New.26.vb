' Five menu handlers each run one territory target report through a new PmsMGTReportNet4 instance,
' copy the returned matrix into the shared DispRecord array, then recover a date range from it and
' redraw the display board. When NewWinFlag is positive the report is drawn on a fresh Form111New;
' otherwise the current form is cleared and reused. The report call gets the shared dispstack,
' DispRecord and the cdt1/cdt2 range, and its result retval2 is read by the keys "1" (a stack
' index) and "2" (a two-dimensional matrix). The order matters: DispRecord is filled before its
' row at that index is split to find the dates, and JK_SettingDisplayBoard runs last.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Partial Friend Class Form111New
	Inherits System.Windows.Forms.Form
    Sub mnuterrtargetachivestate_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuterrtargetachivestate.Click
        ' Any failure, such as a missing key in retval2, an empty matrix or a cell that is not a
        ' date, is skipped and the next line runs with whatever values are left, so this handler
        ' never raises an error to its caller.
        On Error Resume Next
        Dim startdate As Date
        Dim enddate As Date
        Dim i As Object, j As Object, k As Object

        ' The report starts from the shared range cdt1/cdt2, which is replaced at the end by the
        ' range stored in the resulting record.
        startdate = cdt1
        enddate = cdt2

        ' obj111 is set to objform111 in the new-window branch, so the report, the focus call and
        ' the display board all use that one new form.
        Dim objPmsMGTReportNet4 As New PmsMGTReportNet4.PmsMGTReportNet4
        Dim obj111 As New Form111New
        Dim objform111 As New Form111New

        Dim arrdispstr() As String
        Dim setindex As Integer

        ' Only a positive NewWinFlag opens a separate form; zero or a negative value reuses this
        ' one.
        If NewWinFlag > 0 Then

            obj111 = objform111
            retval2 = objPmsMGTReportNet4.SK_StateWiseSaleVsTarget_MAIN(obj111, ADOStrcnn, UseReportDateUniv, startdate, enddate, dispstack, DispRecord, LoginOperator, "", "", 0)

            i = retval2("2")

            ' The copy uses the returned matrix's own bounds, so DispRecord must be at least that
            ' large; for bounds 0..3 by 0..5 it writes 24 cells, and cells past DispRecord's
            ' bounds are skipped by On Error Resume Next.
            For j = LBound(i, 1) To UBound(i, 1)
                For k = LBound(i, 2) To UBound(i, 2)
                    DispRecord(j, k) = i(j, k)
                Next
            Next
            objform111.MSHFlexGrid1.Focus()

        Else

            ' The current form is cleared and its combos hidden before the report draws into it;
            ' the new-window branch skips this because that form is new.
            Call Form111Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = objPmsMGTReportNet4.SK_StateWiseSaleVsTarget_MAIN(Me, ADOStrcnn, UseReportDateUniv, startdate, enddate, dispstack, DispRecord, LoginOperator, "", "", 0)

            i = retval2("2")

            For j = LBound(i, 1) To UBound(i, 1)
                For k = LBound(i, 2) To UBound(i, 2)
                    DispRecord(j, k) = i(j, k)
                Next
            Next
            Me.MSHFlexGrid1.Focus()

        End If

        ' The same value becomes both the new stack depth and the row read below, so the record
        ' for this report is found at the top of the stack.
        dispstack = retval2("1")

        setindex = retval2("1")
        ' Column 0 of that row holds a "|PMS|"-delimited string whose second element is a column
        ' number. If it reads "x|PMS|7", startdate comes from column 7 and enddate from column 8,
        ' since with Option Strict Off "7" + 1 is added as a number.
        arrdispstr = Split(DispRecord(setindex, 0), "|PMS|")

        startdate = DispRecord(setindex, arrdispstr(1))
        enddate = DispRecord(setindex, arrdispstr(1) + 1)
        ' Writing the range back lets the next report begin from the dates this one used.
        cdt1 = startdate
        cdt2 = enddate
        ' IIf evaluates both forms and returns obj111 for a new window or Me otherwise; the board
        ' is drawn with argument 0.
        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, obj111, Me), 0)
    End Sub
    Sub mnuterrtargetarea_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuterrtargetarea.Click
        On Error Resume Next
        Dim startdate As Date
        Dim enddate As Date
        Dim i As Object, j As Object, k As Object
        startdate = cdt1
        enddate = cdt2
        Dim objPmsMGTReportNet4 As New PmsMGTReportNet4.PmsMGTReportNet4
        Dim obj111 As New Form111New
        Dim objform111 As New Form111New

        Dim arrdispstr() As String
        Dim setindex As Integer

        If NewWinFlag > 0 Then

            obj111 = objform111
            ' This has the same flow as the state-wise handler, with SK_TargetAreaReport_main as
            ' the report.
            retval2 = objPmsMGTReportNet4.SK_TargetAreaReport_main(obj111, ADOStrcnn, UseReportDateUniv, startdate, enddate, dispstack, DispRecord, LoginOperator, "", "", 0)

            i = retval2("2")

            For j = LBound(i, 1) To UBound(i, 1)
                For k = LBound(i, 2) To UBound(i, 2)
                    DispRecord(j, k) = i(j, k)
                Next
            Next
            objform111.MSHFlexGrid1.Focus()

        Else

            Call Form111Clear()

            Combo1.Visible = False
            Combo2.Visible = False

            retval2 = objPmsMGTReportNet4.SK_TargetAreaReport_main(Me, ADOStrcnn, UseReportDateUniv, startdate, enddate, dispstack, DispRecord, LoginOperator, "", "", 0)

            i = retval2("2")

            For j = LBound(i, 1) To UBound(i, 1)
                For k = LBound(i, 2) To UBound(i, 2)
                    DispRecord(j, k) = i(j, k)
                Next
            Next
            Me.MSHFlexGrid1.Focus()
        End If

        ' The stack index and date recovery below rely on DispRecord having already been filled in
        ' the branch above.
        dispstack = retval2("1")

        setindex = retval2("1")
        arrdispstr = Split(DispRecord(setindex, 0), "|PMS|")

        startdate = DispRecord(setindex, arrdispstr(1))
        enddate = DispRecord(setindex, arrdispstr(1) + 1)
        cdt1 = startdate
        cdt2 = enddate
        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, obj111, Me), 0)
    End Sub
    Sub mnuterrtargethqtr_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuterrtargethqtr.Click
        On Error Resume Next
        Dim startdate As Date, enddate As Date
        Dim i As Object, j As Object, k As Object
        startdate = cdt1
        enddate = cdt2
        Dim objPmsMGTReportNet4 As New PmsMGTReportNet4.PmsMGTReportNet4
        Dim obj111 As New Form111New
        Dim objform111 As New Form111New

        Dim arrdispstr() As String
        Dim setindex As Integer

        If NewWinFlag > 0 Then
            obj111 = objform111
            ' This has the same flow again, with SK_TargetHQRReport_main filling the grid.
            retval2 = objPmsMGTReportNet4.SK_TargetHQRReport_main(obj111, ADOStrcnn, UseReportDateUniv, startdate, enddate, dispstack, DispRecord, LoginOperator, "", "", 0)
            i = retval2("2")
            For j = LBound(i, 1) To UBound(i, 1)
                For k = LBound(i, 2) To UBound(i, 2)
                    DispRecord(j, k) = i(j, k)
                Next
            Next
            objform111.MSHFlexGrid1.Focus()
        Else
            Call Form111Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = objPmsMGTReportNet4.SK_TargetHQRReport_main(Me, ADOStrcnn, UseReportDateUniv, startdate, enddate, dispstack, DispRecord, LoginOperator, "", "", 0)
            i = retval2("2")
            For j = LBound(i, 1) To UBound(i, 1)
                For k = LBound(i, 2) To UBound(i, 2)
                    DispRecord(j, k) = i(j, k)
                Next
            Next
            Me.MSHFlexGrid1.Focus()
        End If

        dispstack = retval2("1")

        setindex = retval2("1")
        arrdispstr = Split(DispRecord(setindex, 0), "|PMS|")

        startdate = DispRecord(setindex, arrdispstr(1))
        enddate = DispRecord(setindex, arrdispstr(1) + 1)
        cdt1 = startdate
        cdt2 = enddate
        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, obj111, Me), 0)
    End Sub
    Sub mnuterrtargethqtrdetail_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuterrtargethqtrdetail.Click
        On Error Resume Next
        Dim startdate As Date, enddate As Date
        Dim i As Object, j As Object, k As Object

        startdate = cdt1
        enddate = cdt2
        Dim objPmsMGTReportNet4 As New PmsMGTReportNet4.PmsMGTReportNet4
        Dim obj111 As New Form111New
        Dim objform111 As New Form111New
        Dim arrdispstr() As String
        Dim setindex As Integer

        If NewWinFlag > 0 Then
            obj111 = objform111
            ' This is the month-wise variant of the headquarters report; its result is handled the
            ' same way.
            retval2 = objPmsMGTReportNet4.SK_TargetHQRReportMonthwise_main(obj111, ADOStrcnn, UseReportDateUniv, startdate, enddate, dispstack, DispRecord, LoginOperator, "", "", 0)
            i = retval2("2")
            For j = LBound(i, 1) To UBound(i, 1)
                For k = LBound(i, 2) To UBound(i, 2)
                    DispRecord(j, k) = i(j, k)
                Next
            Next
            objform111.MSHFlexGrid1.Focus()
        Else

            Call Form111Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = objPmsMGTReportNet4.SK_TargetHQRReportMonthwise_main(Me, ADOStrcnn, UseReportDateUniv, startdate, enddate, dispstack, DispRecord, LoginOperator, "", "", 0)
            i = retval2("2")
            For j = LBound(i, 1) To UBound(i, 1)
                For k = LBound(i, 2) To UBound(i, 2)
                    DispRecord(j, k) = i(j, k)
                Next
            Next
            Me.MSHFlexGrid1.Focus()
        End If

        dispstack = retval2("1")

        setindex = retval2("1")
        arrdispstr = Split(DispRecord(setindex, 0), "|PMS|")

        startdate = DispRecord(setindex, arrdispstr(1))
        enddate = DispRecord(setindex, arrdispstr(1) + 1)
        cdt1 = startdate
        cdt2 = enddate

        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, obj111, Me), 0)
    End Sub
    Sub mnuterrtargetmonth_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuterrtargetmonth.Click
        On Error Resume Next

        Dim startdate As Date, enddate As Date
        Dim i As Object, j As Object, k As Object
        startdate = cdt1
        enddate = cdt2
        Dim objPmsMGTReportNet4 As New PmsMGTReportNet4.PmsMGTReportNet4
        Dim obj111 As New Form111New
        Dim objform111 As New Form111New

        Dim arrdispstr() As String
        Dim setindex As Integer

        If NewWinFlag > 0 Then
            obj111 = objform111
            ' SK_AreaWisedeficitSurplus_main fills the grid, and unlike the handlers above this
            ' one also tags the form with an analytics report key.
            retval2 = objPmsMGTReportNet4.SK_AreaWisedeficitSurplus_main(obj111, ADOStrcnn, UseReportDateUniv, startdate, enddate, dispstack, DispRecord, LoginOperator, "", "", 0)

            i = retval2("2")
            For j = LBound(i, 1) To UBound(i, 1)
                For k = LBound(i, 2) To UBound(i, 2)
                    DispRecord(j, k) = i(j, k)
                Next
            Next
            ' The key is set on the new form after its data is copied and before it gets focus.
            obj111.SetAnalyticsReportKey("Territory_Target_TargetSaleMonthly")
            objform111.MSHFlexGrid1.Focus()

        Else
            Call Form111Clear()

            Combo1.Visible = False
            Combo2.Visible = False

            retval2 = objPmsMGTReportNet4.SK_AreaWisedeficitSurplus_main(Me, ADOStrcnn, UseReportDateUniv, startdate, enddate, dispstack, DispRecord, LoginOperator, "", "", 0)

            i = retval2("2")

            For j = LBound(i, 1) To UBound(i, 1)
                For k = LBound(i, 2) To UBound(i, 2)
                    DispRecord(j, k) = i(j, k)
                Next
            Next
            ' In the current-window branch the same key is set on this form.
            Me.SetAnalyticsReportKey("Territory_Target_TargetSaleMonthly")
            Me.MSHFlexGrid1.Focus()
        End If
        dispstack = retval2("1")

        setindex = retval2("1")

        arrdispstr = Split(DispRecord(setindex, 0), "|PMS|")

        startdate = DispRecord(setindex, arrdispstr(1))
        enddate = DispRecord(setindex, arrdispstr(1) + 1)
        cdt1 = startdate
        cdt2 = enddate
        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, obj111, Me), 0)
        ' This call comes after the display board is drawn and receives obj111 and the same report
        ' key string.
        SetDisplayedAnalyticsReportKey(obj111, "Territory_Target_TargetSaleMonthly")
    End Sub
End Class
