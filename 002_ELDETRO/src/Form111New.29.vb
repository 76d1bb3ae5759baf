' Menu handlers that run management reports from a PmsMGTReportNet4 object and load their output
' into the shared pms display state. Each handler reads the current date range from pms.cdt1 and
' pms.cdt2, calls one report entry point with a target form, the connection string and the display
' stack, and, where the call's result is kept, copies the returned cell array into pms.DispRecord.
' It then uses the index returned under key "1" to find the report's descriptor row, reads the new
' date range from the columns that row names, and writes it back to pms. Finally it calls
' Sk_ModSplitgrid.JK_SettingDisplayBoard on the chosen form. The last three handlers run their
' report only when a flag cell in the SK_FrmCusparty grid is 1, and they clear Form11 instead of
' this form.
Partial Class Form111New
    Inherits System.Windows.Forms.Form
    Implements IAnalyticsReportHost

    ''' <summary>
    ''' Runs the projection report into either a new Form111New or this form, depending on
    ''' NewWinFlag. It then copies the returned grid data into the shared display record and reloads
    ''' the date range from it.
    ''' </summary>
    Public Sub ProjectionReportToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles mnumgtcriticalmsranalprojection.Click
        ' With On Error Resume Next, a failing statement is skipped and the handler carries on, so
        ' later steps run with whatever the shared pms fields held before.
        On Error Resume Next
        Dim resultArray, row, col As Object
        Dim toDate As Date
        ' The shared date range is passed to the report and is rewritten from the report's output
        ' at the end.
        Dim fromDate As Date = pms.cdt1
        toDate = pms.cdt2
        Dim report As New PmsMGTReportNet4.PmsMGTReportNet4
        Dim targetForm As New Form111New
        Dim newForm As New Form111New
        Dim parts() As String
        Dim rowIndex As Integer
        ' A positive NewWinFlag sends the output to a new window and leaves this form's grid as it
        ' is. Otherwise this form is cleared and its two combo boxes are hidden before it is
        ' reused.
        If NewWinFlag > 0 Then
            targetForm = newForm
            ' The result is keyed: "2" holds a two-dimensional array of cell values, and "1" holds
            ' the index of the new display entry.
            pms.retval2 = report.Sk_PROJECTIONREPORT_100210_Main(targetForm, pms.ADOStrcnn, pms.UseReportDateUniv, fromDate, toDate, dispstack, pms.DispRecord, pms.LoginOperator)
            resultArray = pms.retval2("2")
            ' The copy uses the returned array's own bounds, so DispRecord must be at least that
            ' large in both dimensions. A cell outside it raises an error that is then skipped.
            For row = LBound(resultArray, 1) To UBound(resultArray, 1)
                For col = LBound(resultArray, 2) To UBound(resultArray, 2)
                    pms.DispRecord(row, col) = resultArray(row, col)
                Next
            Next
            newForm.MSHFlexGrid1.Focus()
        Else
            Form111Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            pms.retval2 = report.Sk_PROJECTIONREPORT_100210_Main(Me, pms.ADOStrcnn, pms.UseReportDateUniv, fromDate, toDate, dispstack, pms.DispRecord, pms.LoginOperator)
            resultArray = pms.retval2("2")
            For row = LBound(resultArray, 1) To UBound(resultArray, 1)
                For col = LBound(resultArray, 2) To UBound(resultArray, 2)
                    pms.DispRecord(row, col) = resultArray(row, col)
                Next
            Next
            MSHFlexGrid1.Focus()
        End If
        ' The same index is used both as the new display stack position and as the row of
        ' DispRecord that describes the report.
        dispstack = pms.retval2("1")
        rowIndex = pms.retval2("1")
        ' Column 0 of that row holds fields separated by "|PMS|". Field 1 names the column of the
        ' from date, and the to date sits in the next column. For example, with "A|PMS|5" the
        ' dates come from columns 5 and 6, because "5" + 1 is converted to the number 6.
        parts = Split(pms.DispRecord(rowIndex, 0), "|PMS|")
        fromDate = pms.DispRecord(rowIndex, parts(1))
        toDate = pms.DispRecord(rowIndex, parts(1) + 1)
        ' Storing the range back in pms.cdt1 and pms.cdt2 makes the next report start from the
        ' dates this one produced.
        pms.cdt1 = fromDate
        pms.cdt2 = toDate
        ' IIf picks whichever form received the output, and the display board is set up on that
        ' form.
        Sk_ModSplitgrid.JK_SettingDisplayBoard(IIf(NewWinFlag > 0, targetForm, Me), 0)
    End Sub

    ''' <summary>
    ''' Same flow as the projection handler, but it calls the ASM sharing report with two empty
    ''' strings and a zero as extra arguments.
    ''' </summary>
    Public Sub ASMToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles ASMToolStripMenuItem1.Click
        On Error Resume Next
        Dim resultArray, row, col As Object
        Dim toDate As Date
        Dim fromDate As Date = pms.cdt1
        toDate = pms.cdt2
        Dim report As New PmsMGTReportNet4.PmsMGTReportNet4
        Dim targetForm As New Form111New
        Dim newForm As New Form111New
        Dim parts() As String
        Dim rowIndex As Integer
        If NewWinFlag > 0 Then
            targetForm = newForm
            pms.retval2 = report.SharingReportAsm_Main(targetForm, pms.ADOStrcnn, pms.UseReportDateUniv, fromDate, toDate, dispstack, pms.DispRecord, pms.LoginOperator, "", "", 0)
            resultArray = pms.retval2("2")
            For row = LBound(resultArray, 1) To UBound(resultArray, 1)
                For col = LBound(resultArray, 2) To UBound(resultArray, 2)
                    pms.DispRecord(row, col) = resultArray(row, col)
                Next
            Next
            newForm.MSHFlexGrid1.Focus()
        Else
            Form111Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            pms.retval2 = report.SharingReportAsm_Main(Me, pms.ADOStrcnn, pms.UseReportDateUniv, fromDate, toDate, dispstack, pms.DispRecord, pms.LoginOperator, "", "", 0)
            resultArray = pms.retval2("2")
            For row = LBound(resultArray, 1) To UBound(resultArray, 1)
                For col = LBound(resultArray, 2) To UBound(resultArray, 2)
                    pms.DispRecord(row, col) = resultArray(row, col)
                Next
            Next
            MSHFlexGrid1.Focus()
        End If
        dispstack = pms.retval2("1")
        rowIndex = pms.retval2("1")
        parts = Split(pms.DispRecord(rowIndex, 0), "|PMS|")
        fromDate = pms.DispRecord(rowIndex, parts(1))
        toDate = pms.DispRecord(rowIndex, parts(1) + 1)
        pms.cdt1 = fromDate
        pms.cdt2 = toDate
        Sk_ModSplitgrid.JK_SettingDisplayBoard(IIf(NewWinFlag > 0, targetForm, Me), 0)
    End Sub

    ''' <summary>
    ''' Same flow again, this time for the MSR share report, with the same empty-string and zero
    ''' extra arguments.
    ''' </summary>
    Public Sub ALLToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles ALLToolStripMenuItem1.Click
        On Error Resume Next
        Dim resultArray, row, col As Object
        Dim toDate As Date
        Dim fromDate As Date = pms.cdt1
        toDate = pms.cdt2
        Dim report As New PmsMGTReportNet4.PmsMGTReportNet4
        Dim targetForm As New Form111New
        Dim newForm As New Form111New
        Dim parts() As String
        Dim rowIndex As Integer
        If NewWinFlag > 0 Then
            targetForm = newForm
            pms.retval2 = report.SK_MSRShareReport_Main(targetForm, pms.ADOStrcnn, pms.UseReportDateUniv, fromDate, toDate, dispstack, pms.DispRecord, pms.LoginOperator, "", "", 0)
            resultArray = pms.retval2("2")
            For row = LBound(resultArray, 1) To UBound(resultArray, 1)
                For col = LBound(resultArray, 2) To UBound(resultArray, 2)
                    pms.DispRecord(row, col) = resultArray(row, col)
                Next
            Next
            newForm.MSHFlexGrid1.Focus()
        Else
            Form111Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            pms.retval2 = report.SK_MSRShareReport_Main(Me, pms.ADOStrcnn, pms.UseReportDateUniv, fromDate, toDate, dispstack, pms.DispRecord, pms.LoginOperator, "", "", 0)
            resultArray = pms.retval2("2")
            For row = LBound(resultArray, 1) To UBound(resultArray, 1)
                For col = LBound(resultArray, 2) To UBound(resultArray, 2)
                    pms.DispRecord(row, col) = resultArray(row, col)
                Next
            Next
            MSHFlexGrid1.Focus()
        End If
        dispstack = pms.retval2("1")
        rowIndex = pms.retval2("1")
        parts = Split(pms.DispRecord(rowIndex, 0), "|PMS|")
        fromDate = pms.DispRecord(rowIndex, parts(1))
        toDate = pms.DispRecord(rowIndex, parts(1) + 1)
        pms.cdt1 = fromDate
        pms.cdt2 = toDate
        Sk_ModSplitgrid.JK_SettingDisplayBoard(IIf(NewWinFlag > 0, targetForm, Me), 0)
    End Sub

    ''' <summary>
    ''' Runs the monthly party master report only when row 1, column 1 of the SK_FrmCusparty grid
    ''' equals 1. It then closes that form.
    ''' </summary>
    Public Sub SaleToutPartyMonthlyMasterHQTRWiseReportToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SaleToutPartyMonthlyMasterHQTRWiseReportToolStripMenuItem.Click
        On Error Resume Next
        Dim newWindow As Object
        Dim toDate, fromDate As Date
        Dim caption As String = ""
        fromDate = pms.cdt1
        toDate = pms.cdt2
        Dim report As PmsMGTReportNet4.PmsMGTReportNet4
        Dim parts() As String
        Dim rowIndex As Integer
        ' Form11 is cleared and its combo boxes are hidden whether or not the report runs
        ' afterwards.
        pms.Form11Clear(Nothing)
        My.Forms.Form11.Combo1.Visible = False
        My.Forms.Form11.Combo2.Visible = False
        report = New PmsMGTReportNet4.PmsMGTReportNet4
        If My.Forms.SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(1, 1) = 1 Then
            report.SK_MasterMonthlyReportParty(Me, pms.ADOStrcnn, pms.UseReportDateUniv, fromDate, toDate, dispstack, pms.DispRecord, pms.LoginOperator, "", "")
        End If
        ' These steps run whether or not the report ran, and they read the index from pms.retval2
        ' as it currently stands.
        dispstack = pms.retval2("1")
        rowIndex = pms.retval2("1")
        parts = Split(pms.DispRecord(rowIndex, 0), "|PMS|")
        ' Unlike in the first three handlers, field 2 of the descriptor replaces the row the dates
        ' are read from. With "A|PMS|5|PMS|3", the dates come from row 3, columns 5 and 6. Val
        ' turns non-numeric text into 0.
        rowIndex = Val(parts(2))
        fromDate = pms.DispRecord(rowIndex, parts(1))
        toDate = pms.DispRecord(rowIndex, parts(1) + 1)
        pms.cdt1 = fromDate
        pms.cdt2 = toDate
        ' The selection form is closed only after its flag cell has been read.
        My.Forms.SK_FrmCusparty.Close()
        Sk_ModSplitgrid.JK_SettingDisplayBoard(IIf(NewWinFlag > 0, newWindow, Me), 0)
    End Sub

    ''' <summary>
    ''' Same pattern for the HQ/TR monthly master report, gated by row 2 of the SK_FrmCusparty grid.
    ''' When the report runs, its result array is copied into DispRecord.
    ''' </summary>
    Public Sub SaleToutHQTRMonthlyMasterReportToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SaleToutHQTRMonthlyMasterReportToolStripMenuItem.Click
        On Error Resume Next
        Dim resultArray, row, col, newWindow As Object
        Dim toDate, fromDate As Date
        Dim caption As String = ""
        fromDate = pms.cdt1
        toDate = pms.cdt2
        Dim report As PmsMGTReportNet4.PmsMGTReportNet4
        Dim parts() As String
        Dim rowIndex As Integer
        pms.Form11Clear(Nothing)
        My.Forms.Form11.Combo1.Visible = False
        My.Forms.Form11.Combo2.Visible = False
        report = New PmsMGTReportNet4.PmsMGTReportNet4
        If My.Forms.SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(2, 1) = 1 Then
            pms.retval2 = report.SK_MasterMonthlyReportHQR_Main(Me, pms.ADOStrcnn, pms.UseReportDateUniv, fromDate, toDate, dispstack, pms.DispRecord, pms.LoginOperator)
            resultArray = pms.retval2("2")
            For row = LBound(resultArray, 1) To UBound(resultArray, 1)
                For col = LBound(resultArray, 2) To UBound(resultArray, 2)
                    pms.DispRecord(row, col) = resultArray(row, col)
                Next
            Next
        End If
        dispstack = pms.retval2("1")
        rowIndex = pms.retval2("1")
        parts = Split(pms.DispRecord(rowIndex, 0), "|PMS|")
        rowIndex = Val(parts(2))
        fromDate = pms.DispRecord(rowIndex, parts(1))
        toDate = pms.DispRecord(rowIndex, parts(1) + 1)
        pms.cdt1 = fromDate
        pms.cdt2 = toDate
        My.Forms.SK_FrmCusparty.Close()
        Sk_ModSplitgrid.JK_SettingDisplayBoard(IIf(NewWinFlag > 0, newWindow, Me), 0)
    End Sub

    ''' <summary>
    ''' The area monthly master report is gated by row 3 of that grid and otherwise follows the same
    ''' steps as the HQ/TR handler.
    ''' </summary>
    Public Sub SaleToutAreaMonthlyMasterReportToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SaleToutAreaMonthlyMasterReportToolStripMenuItem.Click
        On Error Resume Next
        Dim resultArray, row, col, newWindow As Object
        Dim toDate, fromDate As Date
        Dim caption As String = ""
        fromDate = pms.cdt1
        toDate = pms.cdt2
        Dim report As PmsMGTReportNet4.PmsMGTReportNet4
        Dim parts() As String
        Dim rowIndex As Integer
        pms.Form11Clear(Nothing)
        My.Forms.Form11.Combo1.Visible = False
        My.Forms.Form11.Combo2.Visible = False
        report = New PmsMGTReportNet4.PmsMGTReportNet4
        ' Rows 1, 2 and 3 of the selection grid gate the party, HQ/TR and area reports
        ' respectively, and column 1 of each row holds the flag compared with 1.
        If My.Forms.SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(3, 1) = 1 Then
            pms.retval2 = report.SK_MasterMonthlyReportAREA_Main(Me, pms.ADOStrcnn, pms.UseReportDateUniv, fromDate, toDate, dispstack, pms.DispRecord, pms.LoginOperator)
            resultArray = pms.retval2("2")
            For row = LBound(resultArray, 1) To UBound(resultArray, 1)
                For col = LBound(resultArray, 2) To UBound(resultArray, 2)
                    pms.DispRecord(row, col) = resultArray(row, col)
                Next
            Next
        End If
        dispstack = pms.retval2("1")
        rowIndex = pms.retval2("1")
        parts = Split(pms.DispRecord(rowIndex, 0), "|PMS|")
        rowIndex = Val(parts(2))
        fromDate = pms.DispRecord(rowIndex, parts(1))
        toDate = pms.DispRecord(rowIndex, parts(1) + 1)
        pms.cdt1 = fromDate
        pms.cdt2 = toDate
        My.Forms.SK_FrmCusparty.Close()
        Sk_ModSplitgrid.JK_SettingDisplayBoard(IIf(NewWinFlag > 0, newWindow, Me), 0)
    End Sub
End Class
