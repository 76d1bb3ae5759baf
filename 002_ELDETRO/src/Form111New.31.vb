' Handles the report form's menu, toolbar and popup actions. Five report menu items each call a
' routine on PmsMGTReportNet4, copy the returned grid data into DispRecord, and carry the date
' range of the current row forward in cdt1/cdt2 for the next report. NewWinFlag, toggled from the
' popup menu, decides whether a report is drawn into a newly created Form111New or whether this
' form is cleared and reused. UseReportDateUniv is shared by the date-range dialog item, the
' current-period toggle and the Paint handler, which keeps the check mark matching the flag. The
' mail button defers to AnalyticsController, while OpenLegacyReportEmail is the
' IAnalyticsReportHost entry that opens the mail form on the loaded grid.
Partial Class Form111New
    Inherits System.Windows.Forms.Form
    Implements IAnalyticsReportHost

    ''' <summary>
    ''' Runs the listing report with 2 as the final argument; the next two handlers differ only in
    ''' that argument (3 and 4). On Error Resume Next is active, so a failing step is skipped rather
    ''' than ending the handler, and later lines still run with whatever values were last set.
    ''' </summary>
    Sub ASMToolStripMenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ASMToolStripMenuItem2.Click
        On Error Resume Next
        ' DT1 and DT2 start from the range left by the previous report run and are passed into the
        ' report routine.
        Dim DT1 As Date = cdt1
        Dim DT2 As Date = cdt2
        Dim OBJCLS4TargetListing As New PmsMGTReportNet4.PmsMGTReportNet4
        Dim dummyobj As New Form111New
        Dim dummyobj2 As New Form111New
        Dim asmmodel As Object
        ' When the new-window option is on, dummyobj is pointed at dummyobj2, so both names refer
        ' to one new form that receives the report; the form first created for dummyobj is
        ' dropped.
        If NewWinFlag > 0 Then
            dummyobj = dummyobj2
            retval2 = OBJCLS4TargetListing.TargetListing_Main(dummyobj, ADOStrcnn, UseReportDateUniv, DT1, DT2, dispstack, DispRecord, LoginOperator, "", "", 0, 2)
            Dim ax1, ax2 As Object
            ' Item "2" of the result is a two-dimensional array. It is copied cell by cell into
            ' DispRecord using its own bounds in each dimension, so any cell that falls outside
            ' DispRecord's bounds raises an error that the handler skips.
            asmmodel = retval2.Item("2")
            For ax1 = LBound(asmmodel) To UBound(asmmodel)
                For ax2 = LBound(asmmodel, 2) To UBound(asmmodel, 2)
                    DispRecord(ax1, ax2) = asmmodel(ax1, ax2)
                Next
            Next
            ' Focus goes to the new form's grid, so the user lands on the displayed report.
            dummyobj2.MSHFlexGrid1.Focus()
        Else
            ' In the same-window path, this form is cleared and its two combo boxes are hidden
            ' before the report is drawn into Me.
            Form111Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = OBJCLS4TargetListing.TargetListing_Main(Me, ADOStrcnn, UseReportDateUniv, DT1, DT2, dispstack, DispRecord, LoginOperator, "", "", 0, 2)
            Dim ax3, ax4 As Object
            asmmodel = retval2.Item("2")
            For ax3 = LBound(asmmodel) To UBound(asmmodel)
                For ax4 = LBound(asmmodel, 2) To UBound(asmmodel, 2)
                    DispRecord(ax3, ax4) = asmmodel(ax3, ax4)
                Next
            Next
            MSHFlexGrid1.Focus()
        End If
        ' Item "1" is the current row number. It is stored in dispstack and also used below to
        ' pick the DispRecord row.
        dispstack = retval2.Item("1")
        Dim currentrownumber As Integer = retval2.Item("1")
        ' Column 0 of the current row holds text split on "|PMS|". The second piece is the column
        ' index of the start date, and the end date sits in the next column. Example: for the cell
        ' "A|PMS|5", DT1 comes from column 5 and DT2 from column 6, because "5" + 1 is evaluated
        ' numerically as 6.
        Dim splitdate() As String = Split(DispRecord(currentrownumber, 0), "|PMS|")
        DT1 = CDate(DispRecord(currentrownumber, CInt(splitdate(1))))
        DT2 = CDate(DispRecord(currentrownumber, CInt(splitdate(1) + 1)))
        ' Writing the dates back makes the next report, started from any handler here, begin with
        ' this row's range. If the split gave no second piece, the DT assignments are skipped and
        ' DT1 and DT2 keep the values they had before.
        cdt1 = DT1
        cdt2 = DT2
        ' IIf yields the new form when the new-window option is on and this form otherwise, so the
        ' display board settings go to whichever form shows the report.
        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, dummyobj, Me), 0)
    End Sub

    ''' <summary>
    ''' Same flow as the listing handler above, passing 3 as the final report argument.
    ''' </summary>
    Sub MSRASMWISEToolStripMenuItem_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MSRASMWISEToolStripMenuItem.Click
        On Error Resume Next
        Dim DT1 As Date = cdt1
        Dim DT2 As Date = cdt2
        Dim OBJCLS4TargetListing As New PmsMGTReportNet4.PmsMGTReportNet4
        Dim dummyobj As New Form111New
        Dim dummyobj2 As New Form111New
        Dim asmmodel As Object
        If NewWinFlag > 0 Then
            dummyobj = dummyobj2
            retval2 = OBJCLS4TargetListing.TargetListing_Main(dummyobj, ADOStrcnn, UseReportDateUniv, DT1, DT2, dispstack, DispRecord, LoginOperator, "", "", 0, 3)
            Dim ax1, ax2 As Object
            asmmodel = retval2.Item("2")
            For ax1 = LBound(asmmodel) To UBound(asmmodel)
                For ax2 = LBound(asmmodel, 2) To UBound(asmmodel, 2)
                    DispRecord(ax1, ax2) = asmmodel(ax1, ax2)
                Next
            Next
            dummyobj2.MSHFlexGrid1.Focus()
        Else
            Form111Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = OBJCLS4TargetListing.TargetListing_Main(Me, ADOStrcnn, UseReportDateUniv, DT1, DT2, dispstack, DispRecord, LoginOperator, "", "", 0, 3)
            Dim ax3, ax4 As Object
            asmmodel = retval2.Item("2")
            For ax3 = LBound(asmmodel) To UBound(asmmodel)
                For ax4 = LBound(asmmodel, 2) To UBound(asmmodel, 2)
                    DispRecord(ax3, ax4) = asmmodel(ax3, ax4)
                Next
            Next
            MSHFlexGrid1.Focus()
        End If
        dispstack = retval2.Item("1")
        Dim currentrownumber As Integer = retval2.Item("1")
        Dim splitdate() As String = Split(DispRecord(currentrownumber, 0), "|PMS|")
        DT1 = CDate(DispRecord(currentrownumber, CInt(splitdate(1))))
        DT2 = CDate(DispRecord(currentrownumber, CInt(splitdate(1) + 1)))
        cdt1 = DT1
        cdt2 = DT2
        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, dummyobj, Me), 0)
    End Sub

    ''' <summary>
    ''' Same flow as the listing handler above, passing 4 as the final report argument.
    ''' </summary>
    Sub RSMToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RSMToolStripMenuItem1.Click
        On Error Resume Next
        Dim DT1 As Date = cdt1
        Dim DT2 As Date = cdt2
        Dim OBJCLS4TargetListing As New PmsMGTReportNet4.PmsMGTReportNet4
        Dim dummyobj As New Form111New
        Dim dummyobj2 As New Form111New
        Dim asmmodel As Object
        If NewWinFlag > 0 Then
            dummyobj = dummyobj2
            retval2 = OBJCLS4TargetListing.TargetListing_Main(dummyobj, ADOStrcnn, UseReportDateUniv, DT1, DT2, dispstack, DispRecord, LoginOperator, "", "", 0, 4)
            Dim ax1, ax2 As Object
            asmmodel = retval2.Item("2")
            For ax1 = LBound(asmmodel) To UBound(asmmodel)
                For ax2 = LBound(asmmodel, 2) To UBound(asmmodel, 2)
                    DispRecord(ax1, ax2) = asmmodel(ax1, ax2)
                Next
            Next
            dummyobj2.MSHFlexGrid1.Focus()
        Else
            Form111Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = OBJCLS4TargetListing.TargetListing_Main(Me, ADOStrcnn, UseReportDateUniv, DT1, DT2, dispstack, DispRecord, LoginOperator, "", "", 0, 4)
            Dim ax3, ax4 As Object
            asmmodel = retval2.Item("2")
            For ax3 = LBound(asmmodel) To UBound(asmmodel)
                For ax4 = LBound(asmmodel, 2) To UBound(asmmodel, 2)
                    DispRecord(ax3, ax4) = asmmodel(ax3, ax4)
                Next
            Next
            MSHFlexGrid1.Focus()
        End If

        ' As in the other handlers, the row number from Item "1" selects the DispRecord row whose
        ' "|PMS|" index locates the start and end date columns.
        dispstack = retval2.Item("1")
        Dim currentrownumber As Integer = retval2.Item("1")
        Dim splitdate() As String = Split(DispRecord(currentrownumber, 0), "|PMS|")
        DT1 = CDate(DispRecord(currentrownumber, CInt(splitdate(1))))
        DT2 = CDate(DispRecord(currentrownumber, CInt(splitdate(1) + 1)))
        cdt1 = DT1
        cdt2 = DT2
        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, dummyobj, Me), 0)
    End Sub

    ''' <summary>
    ''' Opens the help PDF from the startup folder with the program registered for that file type.
    ''' The first file name is preferred and the second is tried only if the first is absent; if
    ''' neither exists, nothing happens.
    ''' </summary>
    Private Sub lblCallHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblCallHelp.Click
        On Error Resume Next
        Dim pathVal As String = String.Empty

        pathVal = Application.StartupPath & "\F7_ReportsNewMenuArrangement_V_11.4.pdf"
        If System.IO.File.Exists(pathVal) = False Then
            pathVal = Application.StartupPath & "\MainMenuF7PDF_11.1.pdf"
        End If


        If System.IO.File.Exists(pathVal) = True Then
            System.Diagnostics.Process.Start(pathVal)
        End If
    End Sub

    ''' <summary>
    ''' Toggles the new-window option. Turning it on increments NewWinFlag and turning it off resets
    ''' it to 0. The report handlers only test whether it is above 0, so any positive count means
    ''' open in a new window.
    ''' </summary>
    Public Sub PopupMenuOpenNew_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles PopupMenuOpenNew.Click
        On Error Resume Next
        If PopupMenuOpenNew.Checked = False Then
            NewWinFlag = NewWinFlag + 1
            PopupMenuOpenNew.Checked = True
        Else
            NewWinFlag = 0
            PopupMenuOpenNew.Checked = False
        End If
    End Sub


    ''' <summary>
    ''' Once the date-range dialog returns, the report-date option is forced on and its check mark
    ''' set, whatever the toggle state was before.
    ''' </summary>
    Public Sub PopupMenuChangeDate_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles PopupMenuChangeDate.Click
        On Error Resume Next
        Call Get_Dialog(0, 0, 0, 0, "report.date-range", "")
        UseReportDateUniv = True
        PopupMenuCurrentReportPeriod.Checked = True
    End Sub

    ''' <summary>
    ''' Flips UseReportDateUniv and keeps the menu check mark in step with it.
    ''' </summary>
    Public Sub PopupMenuCurrentReportPeriod_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles PopupMenuCurrentReportPeriod.Click
        On Error Resume Next
        If PopupMenuCurrentReportPeriod.Checked = False Then
            UseReportDateUniv = True
            PopupMenuCurrentReportPeriod.Checked = True
        Else
            UseReportDateUniv = False
            PopupMenuCurrentReportPeriod.Checked = False
        End If
    End Sub

    ''' <summary>
    ''' Re-syncs the check mark from UseReportDateUniv on every repaint, so a change made to the
    ''' flag outside the toggle handler shows up the next time this form is drawn.
    ''' </summary>
    Private Sub Form111New_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        On Error Resume Next
        If UseReportDateUniv = True Then
            PopupMenuCurrentReportPeriod.Checked = True
        Else
            PopupMenuCurrentReportPeriod.Checked = False
        End If
    End Sub

    ''' <summary>
    ''' Mail handling is delegated to AnalyticsController; any error it raises is ignored because of
    ''' On Error Resume Next.
    ''' </summary>
    Private Sub ToolStripBtnMail_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripBtnMail.Click
        On Error Resume Next
        AnalyticsController.HandleEmailClick()
    End Sub

    ''' <summary>
    ''' A grid with zero columns is treated as no report loaded, and only a message is shown.
    ''' Otherwise this form becomes the mail form's owner, the form receives the grid and the window
    ''' title as its report title, and it is shown non-modally. There is no local error handler
    ''' here, so errors reach the caller.
    ''' </summary>
    Private Sub OpenLegacyReportEmail() Implements IAnalyticsReportHost.OpenLegacyReportEmail
        If Me.MSHFlexGrid1.Cols = 0 Then
            MsgBox("Please Open Report First !", vbInformation, "PMS")
        Else
            JK_ToolBarMailBox.Owner = Me
            JK_ToolBarMailBox.tar = Me.MSHFlexGrid1
            JK_ToolBarMailBox.ReportTitlejk = Me.Text
            JK_ToolBarMailBox.Show()
        End If
    End Sub

    ''' <summary>
    ''' Runs MsrSaleReportNew_main, which takes no trailing report number. The other steps match the
    ''' listing handlers: Item "2" is copied into DispRecord, and the next date range is taken from
    ''' the current row.
    ''' </summary>
    Sub MSRToolStripMenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MSRToolStripMenuItem2.Click
        On Error Resume Next
        Dim DT1, DT2 As Date
        DT1 = cdt1
        DT2 = cdt2
        Dim OBJCLS4TargetListing As New PmsMGTReportNet4.PmsMGTReportNet4
        Dim dummyobj As New Form111New
        Dim dummyobj2 As New Form111New
        Dim asmmodel As Object
        If NewWinFlag > 0 Then
            dummyobj = dummyobj2
            ' The report routine gets the shared new form, as in the listing handlers, with the
            ' same cdt1/cdt2 starting range.
            retval2 = OBJCLS4TargetListing.MsrSaleReportNew_main(dummyobj, ADOStrcnn, UseReportDateUniv, DT1, DT2, dispstack, DispRecord, LoginOperator, "", "", 0)
            Dim ax1, ax2 As Object
            asmmodel = retval2.Item("2")
            For ax1 = LBound(asmmodel) To UBound(asmmodel)
                For ax2 = LBound(asmmodel, 2) To UBound(asmmodel, 2)
                    DispRecord(ax1, ax2) = asmmodel(ax1, ax2)
                Next
            Next
            dummyobj2.MSHFlexGrid1.Focus()
        Else
            Form111Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = OBJCLS4TargetListing.MsrSaleReportNew_main(Me, ADOStrcnn, UseReportDateUniv, DT1, DT2, dispstack, DispRecord, LoginOperator, "", "", 0)
            Dim ax3, ax4 As Object
            asmmodel = retval2.Item("2")
            For ax3 = LBound(asmmodel) To UBound(asmmodel)
                For ax4 = LBound(asmmodel, 2) To UBound(asmmodel, 2)
                    DispRecord(ax3, ax4) = asmmodel(ax3, ax4)
                Next
            Next
            MSHFlexGrid1.Focus()
        End If
        dispstack = retval2.Item("1")
        Dim currentrownumber As Integer = retval2.Item("1")
        Dim splitdate() As String = Split(DispRecord(currentrownumber, 0), "|PMS|")
        DT1 = CDate(DispRecord(currentrownumber, CInt(splitdate(1))))
        DT2 = CDate(DispRecord(currentrownumber, CInt(splitdate(1) + 1)))
        cdt1 = DT1
        cdt2 = DT2
        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, dummyobj, Me), 0)
    End Sub

    ''' <summary>
    ''' Same flow using AsmSaleReportProd_Main, which also takes no trailing report number. The
    ''' new-window choice, the DispRecord copy and the date carry-over behave as in the handlers
    ''' above.
    ''' </summary>
    Sub ASMToolStripMenuItem3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ASMToolStripMenuItem3.Click
        On Error Resume Next
        Dim DT1, DT2 As Date
        DT1 = cdt1
        DT2 = cdt2
        Dim OBJCLS4TargetListing As New PmsMGTReportNet4.PmsMGTReportNet4
        Dim dummyobj As New Form111New
        Dim dummyobj2 As New Form111New
        Dim asmmodel As Object
        If NewWinFlag > 0 Then
            dummyobj = dummyobj2
            retval2 = OBJCLS4TargetListing.AsmSaleReportProd_Main(dummyobj, ADOStrcnn, UseReportDateUniv, DT1, DT2, dispstack, DispRecord, LoginOperator, "", "", 0)
            Dim ax1, ax2 As Object
            asmmodel = retval2.Item("2")
            For ax1 = LBound(asmmodel) To UBound(asmmodel)
                For ax2 = LBound(asmmodel, 2) To UBound(asmmodel, 2)
                    DispRecord(ax1, ax2) = asmmodel(ax1, ax2)
                Next
            Next
            dummyobj2.MSHFlexGrid1.Focus()
        Else
            Form111Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = OBJCLS4TargetListing.AsmSaleReportProd_Main(Me, ADOStrcnn, UseReportDateUniv, DT1, DT2, dispstack, DispRecord, LoginOperator, "", "", 0)
            Dim ax3, ax4 As Object
            asmmodel = retval2.Item("2")
            For ax3 = LBound(asmmodel) To UBound(asmmodel)
                For ax4 = LBound(asmmodel, 2) To UBound(asmmodel, 2)
                    DispRecord(ax3, ax4) = asmmodel(ax3, ax4)
                Next
            Next
            MSHFlexGrid1.Focus()
        End If
        ' The current row's "|PMS|" index again supplies the start date column, and the column
        ' after it supplies the end date, for the next run.
        dispstack = retval2.Item("1")
        Dim currentrownumber As Integer = retval2.Item("1")
        Dim splitdate() As String = Split(DispRecord(currentrownumber, 0), "|PMS|")
        DT1 = CDate(DispRecord(currentrownumber, CInt(splitdate(1))))
        DT2 = CDate(DispRecord(currentrownumber, CInt(splitdate(1) + 1)))
        cdt1 = DT1
        cdt2 = DT2
        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, dummyobj, Me), 0)
    End Sub

End Class
