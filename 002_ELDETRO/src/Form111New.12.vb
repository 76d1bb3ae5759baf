' Management critical-report menu handlers. Each one runs a single report routine from the
' DorlelioMGTReportNet4 library against a Form111New and then refreshes the shared display state.
' Every handler copies the shared range pms.cdt1/pms.cdt2 into locals and picks the target form by
' NewWinFlag: a freshly built form when the flag is above zero, otherwise this form after
' Form111Clear with Combo1 and Combo2 hidden. It then runs the report, writes a range back to
' pms.cdt1/pms.cdt2 and ends with JK_SettingDisplayBoard on that same target. Handlers that keep a
' result in pms.retval2 also copy its key "2" grid into pms.DispRecord, set dispstack from key "1"
' and take the new range from that row's title cell. All of them run under On Error Resume Next,
' so a failing step is skipped and the following steps still run.
Option Strict Off
Option Explicit On

Partial Friend Class Form111New
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' This routine has no parameters and no Handles clause, so it runs only when called by name.
    ''' The report call's return value is not kept, so nothing is read back into pms.retval2 or
    ''' dispstack here.
    ''' </summary>
    Public Sub mnumgtcriticalmsranalratioasm_Click()
        ' Any error from here on is skipped and execution carries on at the next line, so a failed
        ' report call still reaches the date write-back and the display-board update.
        On Error Resume Next
        ' In VB.NET both variables are Date. Together they carry the report range that is read
        ' from pms.cdt1/pms.cdt2 and written back to them at the end.
        Dim sDate1, sDate2 As Date
        sDate1 = pms.cdt1 : sDate2 = pms.cdt2

        'UPGRADE_NOTE: Object k10_Call_Report_DLL_Routines_To_Display_Reports_With_Totals. may not be destroyed until it is garbage collected. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6BA9B8D2-2A32-4B6E-8D36-44949974A5B4"'
        Dim k10_Call_Report_DLL_Routines_To_Display_Reports_With_Totals As New DorlelioMGTReportNet4.DorlelioMGTReportNet4
        ' Two new forms are built, but the new-window branch points frm111times at frm111, so from
        ' then on both names refer to the same form.
        Dim frm111times As New Form111New
        Dim frm111 As New Form111New

        ' A NewWinFlag above zero sends the report to a new Form111New; a value of zero or below
        ' reuses this form.
        If NewWinFlag > 0 Then
            frm111times = frm111
            k10_Call_Report_DLL_Routines_To_Display_Reports_With_Totals.Sk_ASMRatioAnalysis_100210(frm111times, pms.ADOStrcnn, pms.UseReportDateUniv, sDate1, sDate2, dispstack, pms.DispRecord, pms.LoginOperator, "", "", 0)
            frm111.MSHFlexGrid1.Focus()
        Else
            ' The grid is cleared and both combo boxes are hidden before the report routine
            ' receives Me as its target, so this form shows only the new report.
            Call Form111Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            k10_Call_Report_DLL_Routines_To_Display_Reports_With_Totals.Sk_ASMRatioAnalysis_100210(Me, pms.ADOStrcnn, pms.UseReportDateUniv, sDate1, sDate2, dispstack, pms.DispRecord, pms.LoginOperator, "", "", 0)
            MSHFlexGrid1.Focus()
        End If
        ' The locals go back into the shared range, so the next report opened from the menu starts
        ' from the dates this handler holds after the call.
        pms.cdt1 = sDate1 : pms.cdt2 = sDate2
        ' IIf evaluates both arguments but returns the form that received the report, so the
        ' display board is set up on the same window the report was written to.
        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, frm111times, Me), 0)
    End Sub

    'Salary information
    Public Sub mnumgtcriticalmsranalsalary_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnumgtcriticalmsranalsalary.Click
        'UPGRADE_WARNING: Dictionary field retval2 may not be destroyed until it is garbage collected. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6BA9B8D2-2A32-4B6E-8D36-44949974A5B4"'
        On Error Resume Next
        ' All three are Object, so the loop counters and the result grid are late-bound, which
        ' Option Strict Off permits.
        Dim mymsrArray, a1, a2 As Object
        Dim sDate1, sDate2 As Date
        ' This receives the title cell split on the marker; element 1 is the date-column index as
        ' text.
        Dim vars() As String
        ' This holds the row index of the report's title row, taken from key "1" of the result.
        Dim loopedTitleId As Integer
        sDate1 = pms.cdt1 : sDate2 = pms.cdt2

        'UPGRADE_NOTE: Object k11_Call_Report_DLL_Routines_To_Display_Reports_With_Totals. may not be destroyed until it is garbage collected. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6BA9B8D2-2A32-4B6E-8D36-44949974A5B4"'
        Dim k11_Call_Report_DLL_Routines_To_Display_Reports_With_Totals As New DorlelioMGTReportNet4.DorlelioMGTReportNet4
        Dim frm111times As New Form111New
        Dim frm111 As New Form111New

        If NewWinFlag > 0 Then
            frm111times = frm111
            ' The result is kept in dorlelio.retval2, so it outlives this handler and is read
            ' again after the If block.
            pms.retval2 = k11_Call_Report_DLL_Routines_To_Display_Reports_With_Totals.Sk_MSRSALEXP_100210_Main(frm111times, pms.ADOStrcnn, pms.UseReportDateUniv, sDate1, sDate2, dispstack, pms.DispRecord, pms.LoginOperator)
            ' Key "2" of the result is a two-dimensional grid. It is copied cell by cell into
            ' pms.DispRecord using the grid's own bounds, so a cell that falls outside
            ' pms.DispRecord raises an error that On Error Resume Next skips.
            mymsrArray = pms.retval2.Item("2")
            ' For example, a grid with bounds 0 to 2 by 0 to 5 writes 18 cells, rows 0 to 2 and
            ' columns 0 to 5 of pms.DispRecord. Any cells of pms.DispRecord beyond those bounds
            ' keep their earlier values.
            For a1 = LBound(mymsrArray, 1) To UBound(mymsrArray, 1)
                For a2 = LBound(mymsrArray, 2) To UBound(mymsrArray, 2)
                    pms.DispRecord(a1, a2) = mymsrArray(a1, a2)
                Next
            Next
            frm111.MSHFlexGrid1.Focus()
        Else
            ' In this branch the grid is cleared and the combo boxes are hidden before the report
            ' writes into this form; the new-window branch skips both steps.
            Call Form111Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            pms.retval2 = k11_Call_Report_DLL_Routines_To_Display_Reports_With_Totals.Sk_MSRSALEXP_100210_Main(Me, pms.ADOStrcnn, pms.UseReportDateUniv, sDate1, sDate2, dispstack, pms.DispRecord, pms.LoginOperator)
            mymsrArray = pms.retval2.Item("2")
            For a1 = LBound(mymsrArray, 1) To UBound(mymsrArray, 1)
                For a2 = LBound(mymsrArray, 2) To UBound(mymsrArray, 2)
                    pms.DispRecord(a1, a2) = mymsrArray(a1, a2)
                Next
            Next
            MSHFlexGrid1.Focus()
        End If
        ' Key "1" gives the title row. It is stored in dispstack and also as an Integer that
        ' indexes pms.DispRecord below.
        dispstack = pms.retval2.Item("1")
        loopedTitleId = pms.retval2.Item("1")

        ' The title row's column 0 holds a string split on "|DORLELIO|". The second piece names
        ' the column where the report's start date sits, and the end date is in the next column.
        ' For "…|DORLELIO|4" the range is read from columns 4 and 5.
        vars = Split(pms.DispRecord(loopedTitleId, 0), "|DORLELIO|")

        ' If the title cell has no marker, Split returns one element, so vars(1) fails here and on
        ' the next line. Both assignments are then skipped and the range written back is the one
        ' read at the start.
        sDate1 = pms.DispRecord(loopedTitleId, vars(1))
        ' With Option Strict Off the text in vars(1) is converted to a number before 1 is added,
        ' so "7" gives column 8, not the string "71".
        sDate2 = pms.DispRecord(loopedTitleId, vars(1) + 1)
        ' Here the shared range is replaced by the dates the report placed in its title row, not
        ' by the dates the handler started with.
        pms.cdt1 = sDate1 : pms.cdt2 = sDate2

        ' The display board is set up only after pms.DispRecord, dispstack and the range have all
        ' been updated.
        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, frm111times, Me), 0)
    End Sub

    ''' <summary>
    ''' Runs IncomeReportMsr_Main with the same flow as the salary handler: the result is kept in
    ''' pms.retval2, its grid is copied into pms.DispRecord and the range is taken from the title
    ''' row.
    ''' </summary>
    Public Sub mnumgtcriticalmsrcollection_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnumgtcriticalmsrcollection.Click
        'UPGRADE_WARNING: Dictionary field retval2 may not be destroyed until it is garbage collected. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6BA9B8D2-2A32-4B6E-8D36-44949974A5B4"'
        On Error Resume Next
        Dim mymsrArray, a1, a2 As Object
        Dim sDate1, sDate2 As Date
        Dim vars() As String
        Dim loopedTitleId As Integer
        sDate1 = pms.cdt1 : sDate2 = pms.cdt2

        'UPGRADE_NOTE: Object k2_Call_Report_DLL_Routines_To_Display_Reports_With_Totals. may not be destroyed until it is garbage collected. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6BA9B8D2-2A32-4B6E-8D36-44949974A5B4"'
        Dim k2_Call_Report_DLL_Routines_To_Display_Reports_With_Totals As New DorlelioMGTReportNet4.DorlelioMGTReportNet4
        Dim frm111times As New Form111New
        Dim frm111 As New Form111New

        ' The same NewWinFlag split decides whether the income report goes to a new form or reuses
        ' this one.
        If NewWinFlag > 0 Then
            frm111times = frm111
            ' Besides the shared arguments, this routine receives two empty strings and 0, the
            ' same trailing values the ratio and outstanding handlers pass.
            pms.retval2 = k2_Call_Report_DLL_Routines_To_Display_Reports_With_Totals.IncomeReportMsr_Main(frm111times, pms.ADOStrcnn, pms.UseReportDateUniv, sDate1, sDate2, dispstack, pms.DispRecord, pms.LoginOperator, "", "", 0)
            mymsrArray = pms.retval2.Item("2")
            For a1 = LBound(mymsrArray, 1) To UBound(mymsrArray, 1)
                For a2 = LBound(mymsrArray, 2) To UBound(mymsrArray, 2)
                    pms.DispRecord(a1, a2) = mymsrArray(a1, a2)
                Next
            Next
            frm111.MSHFlexGrid1.Focus()
        Else
            Call Form111Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            pms.retval2 = k2_Call_Report_DLL_Routines_To_Display_Reports_With_Totals.IncomeReportMsr_Main(Me, pms.ADOStrcnn, pms.UseReportDateUniv, sDate1, sDate2, dispstack, pms.DispRecord, pms.LoginOperator, "", "", 0)
            mymsrArray = pms.retval2.Item("2")
            For a1 = LBound(mymsrArray, 1) To UBound(mymsrArray, 1)
                For a2 = LBound(mymsrArray, 2) To UBound(mymsrArray, 2)
                    pms.DispRecord(a1, a2) = mymsrArray(a1, a2)
                Next
            Next
            MSHFlexGrid1.Focus()
        End If
        ' Both dispstack and loopedTitleId receive the same row number from key "1".
        dispstack = pms.retval2.Item("1")
        loopedTitleId = pms.retval2.Item("1")

        ' The income report's title cell has the same format as the salary report's: the piece
        ' after the marker names the start-date column.
        vars = Split(pms.DispRecord(loopedTitleId, 0), "|DORLELIO|")

        sDate1 = pms.DispRecord(loopedTitleId, vars(1))
        sDate2 = pms.DispRecord(loopedTitleId, vars(1) + 1)
        ' The shared range now follows the income report's title row, so the next report opens
        ' with those dates.
        pms.cdt1 = sDate1 : pms.cdt2 = sDate2

        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, frm111times, Me), 0)
    End Sub

    ' to display outstanding details
    Public Sub mnumgtcriticalmsroutstanding_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnumgtcriticalmsroutstanding.Click
        ' Runs AgeOutMsr on the chosen form. Nothing is read back from the routine, so
        ' pms.DispRecord is not copied here and the range written back is what the locals hold
        ' after the call.
        On Error Resume Next
        Dim sDate1, sDate2 As Date
        sDate1 = pms.cdt1 : sDate2 = pms.cdt2

        'UPGRADE_NOTE: Object k3_Call_Report_DLL_Routines_To_Display_Reports_With_Totals. may not be destroyed until it is garbage collected. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6BA9B8D2-2A32-4B6E-8D36-44949974A5B4"'
        Dim k3_Call_Report_DLL_Routines_To_Display_Reports_With_Totals As New DorlelioMGTReportNet4.DorlelioMGTReportNet4
        Dim frm111times As New Form111New
        Dim frm111 As New Form111New

        ' The target choice matches the other handlers: a new form when NewWinFlag is above zero,
        ' otherwise this form after it is cleared.
        If NewWinFlag > 0 Then
            frm111times = frm111
            k3_Call_Report_DLL_Routines_To_Display_Reports_With_Totals.AgeOutMsr(frm111times, pms.ADOStrcnn, pms.UseReportDateUniv, sDate1, sDate2, dispstack, pms.DispRecord, pms.LoginOperator, "", "", 0)
            frm111.MSHFlexGrid1.Focus()
        Else
            Call Form111Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            k3_Call_Report_DLL_Routines_To_Display_Reports_With_Totals.AgeOutMsr(Me, pms.ADOStrcnn, pms.UseReportDateUniv, sDate1, sDate2, dispstack, pms.DispRecord, pms.LoginOperator, "", "", 0)
            MSHFlexGrid1.Focus()
        End If
        ' The range is written back before the display board is set, the same order every handler
        ' follows.
        pms.cdt1 = sDate1 : pms.cdt2 = sDate2
        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, frm111times, Me), 0)
    End Sub

    'MGT-REPORTS->CRITICALREPORTS->OUTSTANDING SUMMARY (OVERALL)
    Public Sub mnumgtcriticalmsroutstandingoverall_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnumgtcriticalmsroutstandingoverall.Click
        ' Runs SalesExeSalesExpense with the same single-call flow as the outstanding handler;
        ' nothing is read back from the routine.
        On Error Resume Next
        Dim sDate1, sDate2 As Date
        sDate1 = pms.cdt1 : sDate2 = pms.cdt2

        'UPGRADE_NOTE: Object k5_Call_Report_DLL_Routines_To_Display_Reports_With_Totals. may not be destroyed until it is garbage collected. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6BA9B8D2-2A32-4B6E-8D36-44949974A5B4"'
        Dim k5_Call_Report_DLL_Routines_To_Display_Reports_With_Totals As New DorlelioMGTReportNet4.DorlelioMGTReportNet4
        Dim frm111times As New Form111New
        Dim frm111 As New Form111New

        If NewWinFlag > 0 Then
            frm111times = frm111
            k5_Call_Report_DLL_Routines_To_Display_Reports_With_Totals.SalesExeSalesExpense(frm111times, pms.ADOStrcnn, pms.UseReportDateUniv, sDate1, sDate2, dispstack, pms.DispRecord, pms.LoginOperator, "", "", 0)
            frm111.MSHFlexGrid1.Focus()
        Else
            Call Form111Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            k5_Call_Report_DLL_Routines_To_Display_Reports_With_Totals.SalesExeSalesExpense(Me, pms.ADOStrcnn, pms.UseReportDateUniv, sDate1, sDate2, dispstack, pms.DispRecord, pms.LoginOperator, "", "", 0)
            MSHFlexGrid1.Focus()
        End If
        ' pms.cdt1 and pms.cdt2 end up holding the local dates, so the range the handler started
        ' with carries into later reports.
        pms.cdt1 = sDate1 : pms.cdt2 = sDate2
        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, frm111times, Me), 0)
    End Sub

    'MGT-REPORTS->CRITICALREPORTS->OUTSTANDING SUMMARY (OVERALL) ---->OUTSTANDING DETAIL
    Public Sub mnumgtcriticalmsroutstandingoveralldetail_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnumgtcriticalmsroutstandingoveralldetail.Click
        ' The detail handler calls SalesExeSalesExpenseDetail with the same arguments and the same
        ' target-form choice as the overall handler.
        On Error Resume Next
        Dim sDate1, sDate2 As Date
        sDate1 = pms.cdt1 : sDate2 = pms.cdt2

        'UPGRADE_NOTE: Object k6_Call_Report_DLL_Routines_To_Display_Reports_With_Totals. may not be destroyed until it is garbage collected. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6BA9B8D2-2A32-4B6E-8D36-44949974A5B4"'
        Dim k6_Call_Report_DLL_Routines_To_Display_Reports_With_Totals As New DorlelioMGTReportNet4.DorlelioMGTReportNet4
        Dim frm111times As New Form111New
        Dim frm111 As New Form111New

        If NewWinFlag > 0 Then
            frm111times = frm111
            k6_Call_Report_DLL_Routines_To_Display_Reports_With_Totals.SalesExeSalesExpenseDetail(frm111times, pms.ADOStrcnn, pms.UseReportDateUniv, sDate1, sDate2, dispstack, pms.DispRecord, pms.LoginOperator, "", "", 0)
            frm111.MSHFlexGrid1.Focus()
        Else
            Call Form111Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            k6_Call_Report_DLL_Routines_To_Display_Reports_With_Totals.SalesExeSalesExpenseDetail(Me, pms.ADOStrcnn, pms.UseReportDateUniv, sDate1, sDate2, dispstack, pms.DispRecord, pms.LoginOperator, "", "", 0)
            MSHFlexGrid1.Focus()
        End If
        ' As in the overall handler, the range is stored before JK_SettingDisplayBoard runs on the
        ' chosen form.
        pms.cdt1 = sDate1 : pms.cdt2 = sDate2
        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, frm111times, Me), 0)
    End Sub

    'MGT-REPORTS->CRITICALREPORTDS->PERFORMANCE
    Public Sub mnumgtcriticalmsrperformancecopymonth_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnumgtcriticalmsrperformancecopymonth.Click
        'UPGRADE_WARNING: Dictionary field retval2 may not be destroyed until it is garbage collected. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6BA9B8D2-2A32-4B6E-8D36-44949974A5B4"'
        On Error Resume Next
        ' Runs MsrPerformanceMonth_Main and follows the salary handler's flow: grid "2" is copied
        ' into pms.DispRecord and the range is read from the title row named by key "1".
        Dim mymsrArray, a1, a2 As Object
        Dim sDate1, sDate2 As Date
        Dim vars() As String
        Dim loopedTitleId As Integer
        sDate1 = pms.cdt1 : sDate2 = pms.cdt2

        'UPGRADE_NOTE: Object k9_Call_Report_DLL_Routines_To_Display_Reports_With_Totals. may not be destroyed until it is garbage collected. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6BA9B8D2-2A32-4B6E-8D36-44949974A5B4"'
        Dim k9_Call_Report_DLL_Routines_To_Display_Reports_With_Totals As New DorlelioMGTReportNet4.DorlelioMGTReportNet4
        Dim frm111times As New Form111New
        Dim frm111 As New Form111New

        ' In the new-window branch the copy loops still write into the shared pms.DispRecord, not
        ' into a grid on the new form.
        If NewWinFlag > 0 Then
            frm111times = frm111
            pms.retval2 = k9_Call_Report_DLL_Routines_To_Display_Reports_With_Totals.MsrPerformanceMonth_Main(frm111times, pms.ADOStrcnn, pms.UseReportDateUniv, sDate1, sDate2, dispstack, pms.DispRecord, pms.LoginOperator, "", "", 0)
            mymsrArray = pms.retval2.Item("2")
            For a1 = LBound(mymsrArray, 1) To UBound(mymsrArray, 1)
                For a2 = LBound(mymsrArray, 2) To UBound(mymsrArray, 2)
                    pms.DispRecord(a1, a2) = mymsrArray(a1, a2)
                Next
            Next
            frm111.MSHFlexGrid1.Focus()
        Else
            Call Form111Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            pms.retval2 = k9_Call_Report_DLL_Routines_To_Display_Reports_With_Totals.MsrPerformanceMonth_Main(Me, pms.ADOStrcnn, pms.UseReportDateUniv, sDate1, sDate2, dispstack, pms.DispRecord, pms.LoginOperator, "", "", 0)
            mymsrArray = pms.retval2.Item("2")
            For a1 = LBound(mymsrArray, 1) To UBound(mymsrArray, 1)
                For a2 = LBound(mymsrArray, 2) To UBound(mymsrArray, 2)
                    pms.DispRecord(a1, a2) = mymsrArray(a1, a2)
                Next
            Next
            MSHFlexGrid1.Focus()
        End If
        ' The title row from key "1" drives both dispstack and the date lookup that follows.
        dispstack = pms.retval2.Item("1")
        loopedTitleId = pms.retval2.Item("1")

        ' If the title row index points past pms.DispRecord, the read fails and the range lines
        ' below keep their starting dates.
        vars = Split(pms.DispRecord(loopedTitleId, 0), "|DORLELIO|")

        ' The start and end dates sit in adjacent columns, with the start date at the column named
        ' after the marker.
        sDate1 = pms.DispRecord(loopedTitleId, vars(1))
        sDate2 = pms.DispRecord(loopedTitleId, vars(1) + 1)
        pms.cdt1 = sDate1 : pms.cdt2 = sDate2

        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, frm111times, Me), 0)
    End Sub

    'MGT-REPORTS->CRITICALREPORTDS->OVERALL(BY-PRODUCT GROUP)
    Public Sub mnumgtcriticaloverallbyprodasm_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnumgtcriticaloverallbyprodasm.Click
        'UPGRADE_WARNING: Dictionary field retval2 may not be destroyed until it is garbage collected. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6BA9B8D2-2A32-4B6E-8D36-44949974A5B4"'
        On Error Resume Next
        ' Runs SalesAnalysisAsmProduct_Main for the by-product-group report, with the same result
        ' handling as the performance handler.
        Dim mymsrArray, a1, a2 As Object
        Dim sDate1, sDate2 As Date
        Dim vars() As String
        Dim loopedTitleId As Integer
        sDate1 = pms.cdt1 : sDate2 = pms.cdt2

        'UPGRADE_NOTE: Object k12_Call_Report_DLL_Routines_To_Display_Reports_With_Totals. may not be destroyed until it is garbage collected. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6BA9B8D2-2A32-4B6E-8D36-44949974A5B4"'
        Dim k12_Call_Report_DLL_Routines_To_Display_Reports_With_Totals As New DorlelioMGTReportNet4.DorlelioMGTReportNet4
        Dim frm111times As New Form111New
        Dim frm111 As New Form111New

        ' The flag is read only once per click, so the report, focus call and display board all
        ' use the same target.
        If NewWinFlag > 0 Then
            frm111times = frm111
            pms.retval2 = k12_Call_Report_DLL_Routines_To_Display_Reports_With_Totals.SalesAnalysisAsmProduct_Main(frm111times, pms.ADOStrcnn, pms.UseReportDateUniv, sDate1, sDate2, dispstack, pms.DispRecord, pms.LoginOperator, "", "", 0)
            mymsrArray = pms.retval2.Item("2")
            For a1 = LBound(mymsrArray, 1) To UBound(mymsrArray, 1)
                For a2 = LBound(mymsrArray, 2) To UBound(mymsrArray, 2)
                    pms.DispRecord(a1, a2) = mymsrArray(a1, a2)
                Next
            Next
            frm111.MSHFlexGrid1.Focus()
        Else
            Call Form111Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            pms.retval2 = k12_Call_Report_DLL_Routines_To_Display_Reports_With_Totals.SalesAnalysisAsmProduct_Main(Me, pms.ADOStrcnn, pms.UseReportDateUniv, sDate1, sDate2, dispstack, pms.DispRecord, pms.LoginOperator, "", "", 0)
            mymsrArray = pms.retval2.Item("2")
            For a1 = LBound(mymsrArray, 1) To UBound(mymsrArray, 1)
                For a2 = LBound(mymsrArray, 2) To UBound(mymsrArray, 2)
                    pms.DispRecord(a1, a2) = mymsrArray(a1, a2)
                Next
            Next
            MSHFlexGrid1.Focus()
        End If
        ' As in the other result-keeping handlers, key "1" sets the title row used for dispstack
        ' and the range lookup.
        dispstack = pms.retval2.Item("1")
        loopedTitleId = pms.retval2.Item("1")

        vars = Split(pms.DispRecord(loopedTitleId, 0), "|DORLELIO|")

        ' The column index comes from the title text and is converted from text, so a non-numeric
        ' piece makes these reads fail and leaves the earlier dates in place.
        sDate1 = pms.DispRecord(loopedTitleId, vars(1))
        sDate2 = pms.DispRecord(loopedTitleId, vars(1) + 1)
        pms.cdt1 = sDate1 : pms.cdt2 = sDate2

        ' The display board is set up last, on the form that received the by-product report.
        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, frm111times, Me), 0)
    End Sub
End Class
