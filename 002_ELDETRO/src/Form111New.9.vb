' Five click handlers of Form111New each run one report routine of PmsMGTReportNet4 over the
' shared date range in pms.cdt1 and pms.cdt2, and they differ only in which routine they call.
' When NewWinFlag is above zero the report goes into a newly created Form111New; otherwise this
' form is cleared, its two combo boxes are hidden, and the report goes into it. The routine's
' result holds under "2" a two-dimensional table, which is copied cell by cell into the shared
' pms.DispRecord, and under "1" a value that becomes dispstack and the row of that table to read.
' That row's first cell gives, after a "|PMS|" marker, the column holding the start date, and the
' end date sits in the next column. Both dates are written back to pms.cdt1 and pms.cdt2 before
' JK_SettingDisplayBoard is called for the window that shows the report.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports System.Resources
Partial Friend Class Form111New
	Inherits System.Windows.Forms.Form

	Public Sub mnuinventoryDetailsecondary_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuinventoryDetailsecondary.Click
        ' Errors are suppressed and execution continues with the next statement, so a report call
        ' that throws leaves the shared retval2 holding whatever it last held, and every later
        ' step reads that older result.
        On Error Resume Next
        Dim retarray As Object
        Dim k As Object
        Dim j As Object
        Dim lstrstdt As Date
        Dim lstrenddt As Date
        ' The routine receives local copies of the shared range; pms.cdt1 and pms.cdt2 are
        ' replaced only at the end, from the returned table.
        lstrstdt = pms.cdt1
        lstrenddt = pms.cdt2
        Dim LongProc As New PmsMGTReportNet4.PmsMGTReportNet4
        ' Both forms are created on every click, even when the report goes to this form.
        Dim NewRptWin As New Form111New
        Dim NewRptWin1 As New Form111New
        Dim dum() As String
        Dim indxx As Integer
        If NewWinFlag > 0 Then
            ' After this assignment both names point to NewRptWin1, so the window that is filled,
            ' focused and passed to JK_SettingDisplayBoard is one and the same.
            NewRptWin = NewRptWin1
            retval2 = LongProc.SK_NOSechavingInvtReport_mAIN(
                                                    NewRptWin, pms.ADOStrcnn, pms.UseReportDateUniv, lstrstdt,
                                                    lstrenddt, dispstack, pms.DispRecord, pms.LoginOperator, "", "", 0)
            retarray = retval2.Item("2")
            ' The loop bounds come from the returned array in both dimensions, and pms.DispRecord
            ' must be at least that large. For example, a returned 0..3 by 0..9 table overwrites
            ' only rows 0 to 3 and columns 0 to 9, and all other cells keep their old contents.
            For k = LBound(retarray) To UBound(retarray)
                For j = LBound(retarray, 2) To UBound(retarray, 2)
                    pms.DispRecord(k, j) = retarray(k, j)
                Next j
            Next k
            NewRptWin1.MSHFlexGrid1.Focus()
        Else
            ' Form111Clear runs and both combo boxes are hidden before the routine fills this
            ' form, so neither combo box is visible while this report is on screen.
            Call Form111Clear()
            Me.Combo1.Visible = False
            Me.Combo2.Visible = False

            retval2 = LongProc.SK_NOSechavingInvtReport_mAIN(
                                                    Me, pms.ADOStrcnn, pms.UseReportDateUniv, lstrstdt,
                                                    lstrenddt, dispstack, pms.DispRecord, pms.LoginOperator, "", "", 0)
            retarray = retval2.Item("2")
            For k = LBound(retarray) To UBound(retarray)
                For j = LBound(retarray, 2) To UBound(retarray, 2)
                    pms.DispRecord(k, j) = retarray(k, j)
                Next j
            Next k
            Me.MSHFlexGrid1.Focus()
        End If
        ' The "1" entry is kept as dispstack, which feeds the next report call, and is also used
        ' as the row of pms.DispRecord whose date columns are read below.
        dispstack = retval2.Item("1")
        indxx = retval2.Item("1")
        ' Example: if that row's first cell is "x|PMS|5", dum(1) is "5". The start date is then
        ' read from column 5 and the end date from column 6.
        dum = Split(pms.DispRecord(indxx, 0), "|PMS|")
        lstrstdt = pms.DispRecord(indxx, dum(1))
        ' With Option Strict Off, dum(1) + 1 is numeric addition, so "5" + 1 gives 6. If the cell
        ' has no marker, dum(1) raises an error, the assignment is skipped, and the date keeps the
        ' value taken from pms.cdt1 or pms.cdt2.
        lstrenddt = pms.DispRecord(indxx, dum(1) + 1)
        pms.cdt1 = lstrstdt
        pms.cdt2 = lstrenddt
        ' IIf evaluates both branches and returns Object, so the selected window is passed
        ' late-bound; it is the same window that received the report.
        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, NewRptWin, Me), 0)
    End Sub

	''' <summary>
	''' Handles mnuinventoryhqtrstockhold.Click; the flow matches the handler above, with
	''' SK_HeadQtrStockHolding_mAIN producing the report.
	''' </summary>
	Public Sub mnuinventoryhqtrstockhold_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuinventoryhqtrstockhold.Click
        On Error Resume Next
        Dim retarray As Object
        Dim k As Object
        Dim j As Object
        Dim lstrstdt As Date
        Dim lstrenddt As Date
        lstrstdt = pms.cdt1
        lstrenddt = pms.cdt2
        Dim LongProc As New PmsMGTReportNet4.PmsMGTReportNet4
        Dim NewRptWin As New Form111New
        Dim NewRptWin1 As New Form111New
        Dim dum() As String
        Dim indxx As Integer
        ' Any NewWinFlag value of 1 or more sends the report to a separate window, and this form
        ' and its combo boxes are left untouched.
        If NewWinFlag > 0 Then
            NewRptWin = NewRptWin1
            retval2 = LongProc.SK_HeadQtrStockHolding_mAIN(
                   NewRptWin, pms.ADOStrcnn, pms.UseReportDateUniv, lstrstdt,
                                 lstrenddt, dispstack, pms.DispRecord, pms.LoginOperator, "", "", 0)
            ' Item("2") must be a two-dimensional array; otherwise LBound fails and, with errors
            ' suppressed, nothing new reaches pms.DispRecord.
            retarray = retval2.Item("2")
            For k = LBound(retarray) To UBound(retarray)
                For j = LBound(retarray, 2) To UBound(retarray, 2)
                    pms.DispRecord(k, j) = retarray(k, j)
                Next j
            Next k
            NewRptWin1.MSHFlexGrid1.Focus()
        Else
            Call Form111Clear()
            Me.Combo1.Visible = False
            Me.Combo2.Visible = False
            ' This form is passed as the target, so the routine writes its output into this form's
            ' own controls, including MSHFlexGrid1.
            retval2 = LongProc.SK_HeadQtrStockHolding_mAIN(
                              Me, pms.ADOStrcnn, pms.UseReportDateUniv, lstrstdt,
                                                            lstrenddt, dispstack, pms.DispRecord, pms.LoginOperator, "", "", 0)
            retarray = retval2.Item("2")
            For k = LBound(retarray) To UBound(retarray)
                For j = LBound(retarray, 2) To UBound(retarray, 2)
                    pms.DispRecord(k, j) = retarray(k, j)
                Next j
            Next k
            Me.MSHFlexGrid1.Focus()
        End If
        ' Because dispstack takes the returned value here, the next handler that runs passes this
        ' updated value to its routine.
        dispstack = retval2.Item("1")
        indxx = retval2.Item("1")
        dum = Split(pms.DispRecord(indxx, 0), "|PMS|")
        ' The end date is always read from the column just after the start date in the same row.
        lstrstdt = pms.DispRecord(indxx, dum(1))
        lstrenddt = pms.DispRecord(indxx, dum(1) + 1)
        pms.cdt1 = lstrstdt
        pms.cdt2 = lstrenddt
        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, NewRptWin, Me), 0)
    End Sub

	''' <summary>
	''' Handles mnuinventorySecondarySaleReportCompanyWise.Click with the same steps, calling
	''' nk_CompSecondarySaleReport_main.
	''' </summary>
	Public Sub mnuinventorySecondarySaleReportCompanyWise_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuinventorySecondarySaleReportCompanyWise.Click
        On Error Resume Next
        Dim retarray As Object
        Dim k As Object
        Dim j As Object
        Dim lstrstdt As Date
        Dim lstrenddt As Date
        lstrstdt = pms.cdt1
        lstrenddt = pms.cdt2
        Dim LongProc As New PmsMGTReportNet4.PmsMGTReportNet4
        Dim NewRptWin As New Form111New
        Dim NewRptWin1 As New Form111New
        Dim dum() As String
        Dim indxx As Integer
        If NewWinFlag > 0 Then
            NewRptWin = NewRptWin1
            ' The date arguments come from the shared range as it stood before this click, not
            ' from any dates on this form.
            retval2 = LongProc.nk_CompSecondarySaleReport_main(
                                                            NewRptWin, pms.ADOStrcnn, pms.UseReportDateUniv, lstrstdt,
                                                            lstrenddt, dispstack, pms.DispRecord, pms.LoginOperator, "", "", 0)
            retarray = retval2.Item("2")
            For k = LBound(retarray) To UBound(retarray)
                For j = LBound(retarray, 2) To UBound(retarray, 2)
                    pms.DispRecord(k, j) = retarray(k, j)
                Next j
            Next k
            ' Focus goes to the grid of the window that received the report, not to this form.
            NewRptWin1.MSHFlexGrid1.Focus()
        Else
            Call Form111Clear()
            Me.Combo1.Visible = False
            Me.Combo2.Visible = False

            retval2 = LongProc.nk_CompSecondarySaleReport_main(
                                                            Me, pms.ADOStrcnn, pms.UseReportDateUniv, lstrstdt,
                                                            lstrenddt, dispstack, pms.DispRecord, pms.LoginOperator, "", "", 0)
            retarray = retval2.Item("2")
            For k = LBound(retarray) To UBound(retarray)
                For j = LBound(retarray, 2) To UBound(retarray, 2)
                    pms.DispRecord(k, j) = retarray(k, j)
                Next j
            Next k
            Me.MSHFlexGrid1.Focus()
        End If
        dispstack = retval2.Item("1")
        indxx = retval2.Item("1")
        ' Split produces dum(0) for the text before the marker and dum(1) for the column number;
        ' any text after a second marker is not used here.
        dum = Split(pms.DispRecord(indxx, 0), "|PMS|")
        lstrstdt = pms.DispRecord(indxx, dum(1))
        lstrenddt = pms.DispRecord(indxx, dum(1) + 1)
        pms.cdt1 = lstrstdt
        pms.cdt2 = lstrenddt
        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, NewRptWin, Me), 0)
    End Sub

	''' <summary>
	''' Handles mnumgtcriticalbillasm.Click, running AsmReport_Main through the same display, copy
	''' and date read-back steps.
	''' </summary>
	Public Sub mnumgtcriticalbillasm_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnumgtcriticalbillasm.Click
        On Error Resume Next
        Dim retarray As Object
        Dim k As Object
        Dim j As Object
        Dim lstrstdt As Date
        Dim lstrenddt As Date
        lstrstdt = pms.cdt1
        lstrenddt = pms.cdt2
        Dim LongProc As New PmsMGTReportNet4.PmsMGTReportNet4
        Dim NewRptWin As New Form111New
        Dim NewRptWin1 As New Form111New
        Dim dum() As String
        Dim indxx As Integer
        If NewWinFlag > 0 Then
            NewRptWin = NewRptWin1
            retval2 = LongProc.AsmReport_Main(
                                        NewRptWin, pms.ADOStrcnn, pms.UseReportDateUniv, lstrstdt, lstrenddt,
                                        dispstack, pms.DispRecord, pms.LoginOperator, "", "", 0)
            ' The table is copied before dispstack and the date columns are read, because those
            ' reads index into pms.DispRecord after the copy.
            retarray = retval2.Item("2")
            For k = LBound(retarray) To UBound(retarray)
                For j = LBound(retarray, 2) To UBound(retarray, 2)
                    pms.DispRecord(k, j) = retarray(k, j)
                Next j
            Next k
            NewRptWin1.MSHFlexGrid1.Focus()
        Else
            Call Form111Clear()
            Me.Combo1.Visible = False
            Me.Combo2.Visible = False

            retval2 = LongProc.AsmReport_Main(
                                        Me, pms.ADOStrcnn, pms.UseReportDateUniv, lstrstdt, lstrenddt,
                                        dispstack, pms.DispRecord, pms.LoginOperator, "", "", 0)
            retarray = retval2.Item("2")
            For k = LBound(retarray) To UBound(retarray)
                For j = LBound(retarray, 2) To UBound(retarray, 2)
                    pms.DispRecord(k, j) = retarray(k, j)
                Next j
            Next k
            Me.MSHFlexGrid1.Focus()
        End If
        dispstack = retval2.Item("1")
        ' indxx is an Integer, so a non-numeric "1" entry fails here and, with errors suppressed,
        ' indxx stays 0 and row 0 is read.
        indxx = retval2.Item("1")
        dum = Split(pms.DispRecord(indxx, 0), "|PMS|")
        lstrstdt = pms.DispRecord(indxx, dum(1))
        lstrenddt = pms.DispRecord(indxx, dum(1) + 1)
        pms.cdt1 = lstrstdt
        pms.cdt2 = lstrenddt
        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, NewRptWin, Me), 0)
    End Sub

	''' <summary>
	''' Handles mnumgtcriticalbillmsr.Click with the same steps, calling MsrReport_Main.
	''' </summary>
	Public Sub mnumgtcriticalbillmsr_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnumgtcriticalbillmsr.Click
        On Error Resume Next
        Dim retarray As Object
        Dim k As Object
        Dim j As Object
        Dim lstrstdt As Date
        Dim lstrenddt As Date
        lstrstdt = pms.cdt1
        lstrenddt = pms.cdt2
        Dim LongProc As New PmsMGTReportNet4.PmsMGTReportNet4
        Dim NewRptWin As New Form111New
        Dim NewRptWin1 As New Form111New
        Dim dum() As String
        Dim indxx As Integer
        If NewWinFlag > 0 Then
            NewRptWin = NewRptWin1
            ' As in the other handlers, the routine gets the new window in this branch and Me in
            ' the other; all remaining arguments are identical.
            retval2 = LongProc.MsrReport_Main(
                                           NewRptWin, pms.ADOStrcnn, pms.UseReportDateUniv, lstrstdt,
                                            lstrenddt,
                                               dispstack, pms.DispRecord, pms.LoginOperator, "", "", 0)
            retarray = retval2.Item("2")
            For k = LBound(retarray) To UBound(retarray)
                For j = LBound(retarray, 2) To UBound(retarray, 2)
                    pms.DispRecord(k, j) = retarray(k, j)
                Next j
            Next k
            NewRptWin1.MSHFlexGrid1.Focus()
        Else
            Call Form111Clear()
            Me.Combo1.Visible = False
            Me.Combo2.Visible = False

            retval2 = LongProc.MsrReport_Main(
                                           Me, pms.ADOStrcnn, pms.UseReportDateUniv, lstrstdt,
                                            lstrenddt,
                                               dispstack, pms.DispRecord, pms.LoginOperator, "", "", 0)
            retarray = retval2.Item("2")
            For k = LBound(retarray) To UBound(retarray)
                For j = LBound(retarray, 2) To UBound(retarray, 2)
                    pms.DispRecord(k, j) = retarray(k, j)
                Next j
            Next k
            Me.MSHFlexGrid1.Focus()
        End If
        dispstack = retval2.Item("1")
        indxx = retval2.Item("1")
        ' The row index comes from the result of this report call, so the range read back
        ' describes the report just produced.
        dum = Split(pms.DispRecord(indxx, 0), "|PMS|")
        lstrstdt = pms.DispRecord(indxx, dum(1))
        lstrenddt = pms.DispRecord(indxx, dum(1) + 1)
        ' Writing the dates back makes them the starting range for the next report run from any of
        ' these handlers.
        pms.cdt1 = lstrstdt
        pms.cdt2 = lstrenddt
        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, NewRptWin, Me), 0)
    End Sub
End Class
