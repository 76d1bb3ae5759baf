' Event handlers for a form that shows a report in the grid dg. They let the user set a report
' date range, drag columns into a new order, freeze, sort, export or mail the grid, and manage
' named column-layout settings kept in the Report table. The two masked date boxes check input
' against the yearfrom and yearto fields of Mytable1000 and store accepted values in cdt1 and
' cdt2, which Timer1 writes back into the boxes. A column drag starts in dg_MouseDown, which
' records the column in intDragColumn; DragEnter and DragOver accept a drop only while that index
' is set, and dg_MouseUp clears it. Saved layouts are keyed by the form's title, so a title change
' empties the settings list, and loading, deleting or marking a setting as default all work on the
' rows for that title.
Imports Microsoft.VisualBasic.Compatibility
Imports VB = Microsoft.VisualBasic
Imports PMSWNET.pms
Imports PMSWNET.Sk_controlkiller
Imports MSChart20Lib.MSChart20Lib
Imports PMSWNET.sk_checkrange
Partial Friend Class pmsdisplayMfgNew
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Start and end of the report range, shown as dd/MM/yyyy; Timer1 rewrites both from cdt1 and
    ''' cdt2 on every tick, so a rejected entry is replaced by the last accepted date.
    ''' </summary>
    Public WithEvents UseDate2 As System.Windows.Forms.MaskedTextBox
    Public WithEvents UseDate1 As System.Windows.Forms.MaskedTextBox
    Public WithEvents lblGSTR As System.Windows.Forms.Label
    Public WithEvents PopupMenuOpenNew As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents PopupMenuCurrentReportPeriod As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' Context menu for the form, shown by a right-click on ToolStripContainer1; its Current Report
    ''' Period item mirrors UseReportDateUniv.
    ''' </summary>
    Public WithEvents PopupMenuForm11 As System.Windows.Forms.ContextMenuStrip

    Public Sub PopupMenuChangeDate_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles PopupMenuChangeDate.Click
        Dim myout As String
        On Error Resume Next
        ' Whatever the dialog returns, the universal report date is switched on and the menu check
        ' is set to match.
        myout = Get_Dialog(0, 0, 0, 0, "report.date-range", "")
        pms.UseReportDateUniv = True
        PopupMenuCurrentReportPeriod.Checked = True
    End Sub
    Public Sub PopupMenuCurrentReportPeriod_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles PopupMenuCurrentReportPeriod.Click
        On Error Resume Next
        ' Toggles UseReportDateUniv together with the check mark; the Paint handler keeps the mark
        ' in step if the flag changes anywhere else.
        If PopupMenuCurrentReportPeriod.Checked = False Then
            UseReportDateUniv = True
            PopupMenuCurrentReportPeriod.Checked = True
        Else
            UseReportDateUniv = False
            PopupMenuCurrentReportPeriod.Checked = False
        End If
    End Sub

    Public Sub PopupMenuOpenNew_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles PopupMenuOpenNew.Click
        On Error Resume Next
        ' Checking adds one to NewWinFlag and unchecking sets it back to zero; the layout-saving
        ' handlers test NewWinFlag > 0 to choose which form to refresh.
        If PopupMenuOpenNew.Checked = False Then
            NewWinFlag = NewWinFlag + 1
            PopupMenuOpenNew.Checked = True
        Else
            NewWinFlag = 0
            PopupMenuOpenNew.Checked = False
        End If
    End Sub

    Public Sub PopupMenuUnfreeze_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles PopupMenuUnfreeze.Click
        On Error Resume Next
        ' In a DataGridView, unfreezing a column also unfreezes every column after it. Unfreezing
        ' column 0 therefore clears freezing across the whole grid, and freezing it first makes
        ' the False assignment an actual change.
        dg.Columns(0).Frozen = True
        dg.Columns(0).Frozen = False
    End Sub

    Private Sub Timer1_Tick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Timer1.Tick
        On Error Resume Next
        ' Copies the current range variables into the boxes, so the boxes show the values that the
        ' Leave and KeyDown checks accepted.
        UseDate1.Text = VB6.Format(cdt1, "dd/MM/yyyy")
        UseDate2.Text = VB6.Format(cdt2, "dd/MM/yyyy")
    End Sub

    Private Sub UseDate1_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles UseDate1.Enter
        On Error Resume Next
        UseDate1.SelectAll()
    End Sub
    Private Sub UseDate1_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles UseDate1.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        On Error Resume Next
        ' Enter is turned into Tab so that focus moves on and UseDate1_Leave runs its range check.
        If KeyAscii = 13 Then
            System.Windows.Forms.SendKeys.Send("{Tab}")
        End If
    End Sub
    Private Sub UseDate1_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles UseDate1.Leave
        Dim testd As Date
        Dim i As Short
        On Error Resume Next
        ' A blank mask sets the start back to the financial year start. A typed date outside
        ' yearfrom..yearto beeps ten times and returns focus to the box without changing cdt1, and
        ' the next timer tick shows the old value again.
        If DateFormatDllClass1_definst.IsMaskDateBlank(UseDate1) = False Then
            testd = VB6.Format(UseDate1.Text, "DD/MM/YYYY")
            If testd < Mytable1000.Fields("yearfrom").Value Or testd > Mytable1000.Fields("yearto").Value Then
                For i = 1 To 10
                    Beep()
                Next i
                UseDate1.Focus()
            Else
                cdt1 = testd
            End If
        Else
            cdt1 = Mytable1000.Fields("yearfrom").Value
        End If
    End Sub

    Private Sub UseDate2_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles UseDate2.Enter
        On Error Resume Next
        UseDate2.SelectAll()
    End Sub
    Private Sub UseDate2_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles UseDate2.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        Dim testd2, testd1 As Date
        Dim i As Short
        On Error Resume Next
        ' Only Enter triggers validation. KeyDown fires before KeyPress for the same key, so this
        ' check runs before UseDate2_KeyPress sends its Tab.
        If KeyCode = System.Windows.Forms.Keys.Enter Then
            If DateFormatDllClass1_definst.IsMaskDateBlank(UseDate2) = False Then
                testd1 = VB6.Format(UseDate1.Text, "DD/MM/YYYY")
                testd2 = VB6.Format(UseDate2.Text, "DD/MM/YYYY")
                ' The end is first compared with the start date as typed in UseDate1, not with
                ' cdt1. An end date before the start shows an error, refocuses the box and leaves
                ' cdt2 unchanged.
                If testd2 < testd1 Then MsgBox("           !! Error !!          " & Chr(13) & "End Date is Less Than Start Date") : UseDate2.Focus() : Exit Sub
                ' An end date outside the financial year is replaced in the box by yearto and
                ' focus returns, but cdt2 keeps its previous value. A blank box sets cdt2 to
                ' yearto.
                If testd2 < Mytable1000.Fields("yearfrom").Value Or testd2 > Mytable1000.Fields("yearto").Value Then
                    For i = 1 To 10
                        Beep()
                    Next i
                    MsgBox("Range Out From " & Chr(13) & "Current Fin. Year")
                    UseDate2.Text = VB6.Format(Mytable1000.Fields("yearto").Value, "dd/MM/yyyy")
                    UseDate2.Focus()
                    Exit Sub
                Else
                    cdt2 = testd2
                End If
            Else
                cdt2 = Mytable1000.Fields("yearto").Value
            End If
        End If
    End Sub
    Private Sub UseDate2_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles UseDate2.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        On Error Resume Next
        If KeyAscii = 13 Then
            System.Windows.Forms.SendKeys.Send("{Tab}")
        End If
    End Sub

    Private Sub ColReportSavedBox_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ColReportSavedBox.SelectedIndexChanged
        Dim reportname1 As String
        reportname1 = Me.Text
        ' A non-empty setting name loads that named layout onto dg (mode 1) and allows it to be
        ' made the default. An empty name calls the same routine with mode 0 and disables the
        ' default option.
        If (ColReportSavedBox.Text.Trim.Length > 0) Then
            SettingMakeDefault.Enabled = True
            JK_GetReportDefColPosCustomizeOnDgv(reportname1, Me.dg, G_Con, 1, Me.ColReportSavedBox.Text)
        Else
            SettingMakeDefault.Enabled = False
            reportname1 = Me.Text
            JK_GetReportDefColPosCustomizeOnDgv(reportname1, Me.dg, G_Con, 0, Me.ColReportSavedBox.Text.Trim)
        End If

    End Sub

    Private Sub Form11_TextChanged(sender As Object, e As EventArgs) Handles Me.TextChanged
        On Error Resume Next
        ' Settings are stored against the form's title, so when the title changes the list of
        ' saved names no longer applies and is cleared.
        Me.ColReportSavedBox.Items.Clear()
        Me.SettingMakeDefault.Enabled = False
        Me.ColReportSavedBox.Enabled = True
    End Sub
    Private Sub DelSetting_Click(sender As Object, e As EventArgs) Handles DelSetting.Click
        On Error Resume Next
        Dim reportname1, sname1 As String
        Dim aa As MsgBoxResult
        Dim i As Integer = 0
        reportname1 = ""
        sname1 = ""
        ' A setting that is marked as default must be unmarked before it can be deleted.
        If SettingMakeDefault.CheckState = CheckState.Checked Then
            MsgBox("Please unchecked make default setting first. ", MsgBoxStyle.Information, "PMS")
            Exit Sub
        End If
        reportname1 = Me.ColReportSavedBox.SelectedItem.ToString.Trim
        If reportname1 = "" Then
            MsgBox("Please select any Saved Setting " & vbCrLf & "to perform delete operation.", MsgBoxStyle.Information, "PMS")
            Exit Sub
        End If
        aa = MsgBox("Delete selected setting." & Chr(13) & "Are You Sure ?", MsgBoxStyle.YesNo + MsgBoxStyle.Question)
        If aa = MsgBoxResult.No Then Exit Sub

        sname1 = Me.ColReportSavedBox.SelectedItem.ToString.Trim
        reportname1 = Me.Text
        ' The grid is reloaded with mode 0 before the saved row is removed. The combo entry is
        ' dropped before the delete runs.
        JK_GetReportDefColPosCustomizeOnDgv(reportname1, Me.dg, G_Con, 0, Me.ColReportSavedBox.Text.Trim)
        Me.ColReportSavedBox.Items.RemoveAt(Me.ColReportSavedBox.SelectedIndex)
        Dim delsize As New ADODB.Command
        delsize.ActiveConnection = G_Con
        ' Both ADO parameters are positional '?' markers, so they must be appended in this order:
        ' report title first, then setting name. A row whose xreportname is null counts under the
        ' report title itself. For title "Sales" and setting "Q1", rows with reportname "Sales"
        ' and xreportname "Q1" are deleted; a null-xreportname row would match only if the setting
        ' name were "Sales".
        delsize.CommandText = "delete * From Report Where reportname = ? and iif(isnull(xreportname),reportname,xreportname)=?"
        delsize.Parameters.Append(delsize.CreateParameter("reportname", ADODB.DataTypeEnum.adVarWChar, ADODB.ParameterDirectionEnum.adParamInput, 255, LTrim(RTrim(reportname1.Trim))))
        delsize.Parameters.Append(delsize.CreateParameter("xreportname", ADODB.DataTypeEnum.adVarWChar, ADODB.ParameterDirectionEnum.adParamInput, 255, LTrim(RTrim(sname1))))
        delsize.Execute()
        ' Once the last saved setting is gone, the combo and default checkbox go back to their
        ' starting state.
        If Me.ColReportSavedBox.Items.Count = 0 Then
            Me.ColReportSavedBox.Enabled = True
            Me.ColReportSavedBox.Items.Clear()
            Me.SettingMakeDefault.Enabled = False
            Me.SettingMakeDefault.CheckState = CheckState.Unchecked
        End If
        Me.ColReportSavedBox.Text = ""
    End Sub
    Private Sub SettingMakeDefault_Click(sender As Object, e As EventArgs) Handles SettingMakeDefault.Click
        On Error Resume Next
        Dim chk As Boolean = False
        Dim reccr As Integer = 0
        ' The check state is flipped here in code, and the new state decides both the value
        ' written and whether the settings combo is locked.
        If Me.SettingMakeDefault.CheckState = CheckState.Unchecked Then
            Me.SettingMakeDefault.CheckState = CheckState.Checked
        Else
            Me.SettingMakeDefault.CheckState = CheckState.Unchecked
        End If

        If Me.SettingMakeDefault.CheckState = CheckState.Checked Then
            chk = True
            ' While a default is set, the combo is disabled so the selection cannot change under
            ' it.
            Me.ColReportSavedBox.Enabled = False
        Else
            chk = False
            Me.ColReportSavedBox.Enabled = True
        End If

        Dim reportcmd As New ADODB.Command
        reportcmd.ActiveConnection = G_Con
        reportcmd.CommandText = "Select reportname, xreportname, Defaultapply From Report Where reportname = ?"
        reportcmd.Parameters.Append(reportcmd.CreateParameter("reportname", ADODB.DataTypeEnum.adVarWChar, ADODB.ParameterDirectionEnum.adParamInput, 255, LTrim(RTrim(Me.Text.Trim))))
        Dim reportsize As New ADODB.Recordset
        ' A static cursor makes RecordCount reliable before the loop. Under the pessimistic lock,
        ' each edited row is saved as MoveNext leaves it.
        reportsize.Open(reportcmd, , ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)
        reccr = reportsize.RecordCount
        If reccr > 0 Then
            Do While reportsize.EOF = False
                ' Only rows whose setting name equals the combo text get the new flag; every other
                ' setting of this report is set to False. Marking one setting as default therefore
                ' clears the default from the others.
                If Me.ColReportSavedBox.Text.Trim.Equals(reportsize.Fields("xreportname").Value.ToString.Trim) Then
                    reportsize.Fields("Defaultapply").Value = chk
                Else
                    reportsize.Fields("Defaultapply").Value = False
                End If
                reportsize.MoveNext()
            Loop
        End If
        If reccr > 0 Then
            reportsize.UpdateBatch(ADODB.AffectEnum.adAffectCurrent)
        End If
        If reccr > 0 Then
            reportsize.UpdateBatch(ADODB.AffectEnum.adAffectCurrent)
        End If
        reportsize.Close()
    End Sub

    Private Sub dg_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dg.MouseDown
        Dim testdi As System.Windows.Forms.DataGridView.HitTestInfo
        On Error Resume Next
        intDragColumn = -1
        testdi = dg.HitTest(e.X, e.Y)
        ' A drag starts only for a left press on a column header (RowIndex -1). It is skipped when
        ' the cursor shows a resize arrow, so dragging a column border still resizes instead of
        ' moving the column.
        If e.Button = Windows.Forms.MouseButtons.Left And testdi.ColumnIndex > -1 And testdi.RowIndex = -1 And dg.Cursor <> Cursors.SizeWE And dg.Cursor <> Cursors.SizeNS Then
            dg.AllowDrop = True
            intDragColumn = testdi.ColumnIndex
            dg.Columns.Item(intDragColumn).Selected = True
            dg.Refresh()
            ' The column object itself is the drag payload. DragDrop later removes it and inserts
            ' it back by reference.
            dg.DoDragDrop(dg.Columns.Item(intDragColumn), DragDropEffects.Copy Or DragDropEffects.Scroll)
        End If
    End Sub

    Private Sub dg_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles dg.DragEnter
        On Error Resume Next
        ' The drop is accepted only if the payload is a text-box column and the drag began in this
        ' grid, shown by intDragColumn being set. Otherwise Effect stays None and the drop is
        ' refused.
        If e.Data.GetDataPresent(GetType(System.Windows.Forms.DataGridViewTextBoxColumn)) And intDragColumn >= 0 Then
            e.Effect = DragDropEffects.Copy Or DragDropEffects.Scroll
        End If
    End Sub

    Private Sub dg_DragOver(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles dg.DragOver
        On Error Resume Next
        ' Repeats the DragEnter test so that the accepted effect holds while the pointer moves
        ' across the grid.
        If e.Data.GetDataPresent(GetType(System.Windows.Forms.DataGridViewTextBoxColumn)) And intDragColumn >= 0 Then
            e.Effect = DragDropEffects.Copy Or DragDropEffects.Scroll
        End If
    End Sub

    Private Sub dg_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles dg.DragDrop
        Dim testdi As System.Windows.Forms.DataGridView.HitTestInfo
        Dim testpt As Point
        On Error Resume Next
        If e.Data.GetDataPresent(GetType(System.Windows.Forms.DataGridViewTextBoxColumn)) Then
            ' DragEventArgs gives screen coordinates, so they are converted to grid client
            ' coordinates before the hit test.
            testpt = dg.PointToClient(New Point(e.X, e.Y))
            testdi = dg.HitTest(testpt.X, testpt.Y)
            If testdi.ColumnIndex > -1 Then
                ' The target column is unfrozen first. The dragged column is then removed and
                ' reinserted at the target index. For example, dragging column 5 onto column 2
                ' puts it at index 2 and shifts the old columns 2 to 4 right by one. Dragging
                ' column 1 onto column 4 shifts the old column 4 to index 3 during the removal, so
                ' the column lands just after it.
                dg.Columns(testdi.ColumnIndex).Frozen = False
                dg.Columns.Remove(e.Data.GetData(GetType(System.Windows.Forms.DataGridViewTextBoxColumn)))
                e.Data.GetData(GetType(System.Windows.Forms.DataGridViewTextBoxColumn)).DisplayIndex = testdi.ColumnIndex
                dg.Columns.Insert(testdi.ColumnIndex, e.Data.GetData(GetType(System.Windows.Forms.DataGridViewTextBoxColumn)))
                dg.Refresh()
            End If
        End If
        Exit Sub
drogg:
        MsgBox(Err.Description)
        Resume Next
    End Sub

    Private Sub dg_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dg.MouseUp
        ' Clearing the index ends any pending drag, so DragEnter and DragOver refuse drops until
        ' the next header press.
        intDragColumn = -1
    End Sub

    Private Sub Form11_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        On Error Resume Next
        Dim StillDrilldown As Boolean = False
        Dim upstack As Boolean = False
        ' MenuDisp is reset only when no drill-down is left. With drildownvar set and DispStack 0,
        ' the drill-down flag is cleared and MenuDisp becomes 0. With DispStack 2, the drill-down
        ' is still active and MenuDisp is left alone.
        If drildownvar Then
            If upstackmodify = True And DispStack > 0 Then
                upstack = True
            End If
            If DispStack <= 0 And upstack = False Then
                drildownvar = False
                StillDrilldown = False
            End If
            If DispStack > 0 Then
                StillDrilldown = True
            End If
        End If
        If StillDrilldown = False And drildownvar = False Then MenuDisp = 0
    End Sub

    Private Sub ToolStripBtnClose_Click(sender As Object, e As EventArgs) Handles ToolStripBtnClose.Click
        On Error Resume Next
        ' Hides the right-hand toolbar panel and gives its width to the grid. The title label is
        ' resized to match the grid.
        Me.ToolStripContainer1.RightToolStripPanel.Visible = False
        Me.dg.Width = Me.dg.Width + Me.ToolBar.Width
        Me.lblGSTR.Width = Me.dg.Width
    End Sub
    Private Sub Toolbar_Click(sender As Object, e As EventArgs) Handles AscendingToolStripMenuItem.Click, DescendingToolStripMenuItem.Click, ToExcelToolStripMenuItem.Click, ToWordToolStripMenuItem.Click, ToHTMLToolStripMenuItem.Click, ToPDFToolStripMenuItem.Click, FindToolStripMenuItem.Click, ReplaceToolStripMenuItem.Click, SaveDefaultColPosToolStripMenuItem.Click, GetDefaultColPosToolStripMenuItem.Click, EditableToolStripMenuItem.Click, SplitToolStripMenuItem.Click, FreezeToolStripMenuItem.Click, InsertRowToolStripMenuItem.Click, InsertColToolStripMenuItem.Click, RemoveRowToolStripMenuItem.Click, RemoveColToolStripMenuItem.Click, SubTotalToolStripMenuItem.Click, ClearSubTotalToolStripMenuItem.Click, SUMRowToolStripMenuItem.Click, SUMColumnToolStripMenuItem.Click, MaxRowToolStripMenuItem.Click, MaxColumnToolStripMenuItem.Click, MinRowToolStripMenuItem.Click, MinColumnToolStripMenuItem.Click
        Dim tstripitem As ToolStripMenuItem
        Dim reportname, newFormname As Object
        Dim newform As pmsdisplayMfgNew
        Dim IsSubTotal As Object
        On Error Resume Next
        tstripitem = CType(sender, ToolStripMenuItem)
        ' Each menu item is identified by its Tag string rather than by its text.
        Select Case tstripitem.Tag
            Case "sdefcp" 'save default col. pos
                ' The report name is the text of the container three levels above dg, and it is
                ' the key under which column positions are saved and loaded.
                reportname = dg.Parent.Parent.Parent.Text
                ' Saves the layout with an empty setting name and no default flag, then refreshes
                ' the settings board.
                Sk_SaveReportDefColPosOnDgv(reportname, dg, G_Con, "", False)
                JK_SettingDisplayBoard(IIf(NewWinFlag > 0, newFormname, Me), 0)
            Case "gdefcp" 'get default col. pos
                reportname = dg.Parent.Parent.Parent.Text
                Sk_GetReportDefColPosOnDgv(reportname, dg, G_Con)
            Case "EditGrid"
                If tstripitem.Tag <> "" Then
                    tstripitem.Text = "Noneditable" : tstripitem.Tag = 1 : dg.BeginEdit(True)
                Else
                    tstripitem.Tag = "" : tstripitem.Text = "Editable" : dg.EndEdit()
                End If
            Case "SplitGrid"
                If tstripitem.Tag <> "" Then
                    tstripitem.Tag = 1 : tstripitem.Text = "Unsplit"
                Else
                    tstripitem.Tag = "" : tstripitem.Text = "Split"
                End If
            Case "FreezeGrid"
                ' Freeze sets the current cell's column Frozen, which in a DataGridView also
                ' freezes every column to its left. Unfreeze clears the flag on the last column.
                If tstripitem.Text = "Unfreeze" Then
                    tstripitem.Text = "Freeze"
                    Dim testcolc1 As Integer = dg.CurrentCell.ColumnIndex
                    dg.Columns(dg.ColumnCount - 1).Frozen = False
                Else
                    tstripitem.Text = "Unfreeze"
                    Dim testcolc As Integer = dg.CurrentCell.ColumnIndex
                    dg.Columns(testcolc).Frozen = True
                End If
            Case "sortasc"
                ' Sorts by the column of the current cell. For column 0 the order comes from the
                ' SortCompare handler below.
                dg.Sort(CType(dg.Columns(dg.CurrentCell.ColumnIndex), DataGridViewColumn), System.ComponentModel.ListSortDirection.Ascending)
            Case "sortdesc"
                dg.Sort(CType(dg.Columns(dg.CurrentCell.ColumnIndex), DataGridViewColumn), System.ComponentModel.ListSortDirection.Descending)
            Case "irow"
            Case "icol"
            Case "rrow"
            Case "rcol"
            Case "stotal"
            Case "ctotal"
                If IsSubTotal = True Then
                    IsSubTotal = False
                End If
            Case "fsumr"
            Case "fsumc"
            Case "fmaxr"
            Case "fmaxc"
            Case "fminr"
            Case "fminc"
            Case "chart"
            Case "excel"
                JK_CopyToExcelOnDgv(dg, 2, 1, Nothing, Me)
            Case "word"
                ExportToWordOnDgv(dg)
            Case "html"
                ExportToHTMLKOnDgv(dg)
            Case "pdf"
                ' The label shows a literal ampersand as "&&" to escape its mnemonic prefix, so
                ' the text is turned back to a single "&" before it is used as the PDF title.
                JK_ExportToPDFOnDgv("grid_WithFormat.rpt", dg, Me.lblGSTR.Text.Replace("&&", "&"), 1, 1, 0, 1, 0, "", 0, 1, 1)
            Case "find"
            Case "findnext"
        End Select
    End Sub
    ''' <summary>
    ''' The form's close button and the toolbar Exit button both run the same close routine,
    ''' Command1_Click.
    ''' </summary>
    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click, ToolStripBtnExit.Click
        On Error Resume Next
        Command1_Click(sender, e)
    End Sub
    Private Sub MenuOverwriteSetting_Click(sender As Object, e As EventArgs) Handles MenuOverwriteSetting.Click
        Dim reportname As Object
        reportname = dg.Parent.Parent.Parent.Text
        ' A grid with one row or fewer is treated as having no report shown, so no layout is
        ' saved.
        If dg.Rows.Count <= 1 Then
            MsgBox("Please Display Any Report First. !!", MsgBoxStyle.Information, "PMS")
            Exit Sub
        End If
        ' Overwrites the setting named in ComboSavedBox without marking it as default, then clears
        ' the name.
        Sk_SaveReportDefColPosOnDgv(reportname, Me.dg, G_Con, Me.ComboSavedBox.Text, False)
        Me.ComboSavedBox.Text = ""
    End Sub
    Private Sub ComboSavedBox_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboSavedBox.SelectedIndexChanged
        On Error Resume Next
        ' The first entry (index 0) cannot be overwritten. Any other index enables overwriting,
        ' including -1 when nothing is selected.
        If ComboSavedBox.SelectedIndex = 0 Then
            MenuOverwriteSetting.Enabled = False
        Else
            MenuOverwriteSetting.Enabled = True
        End If
    End Sub

    Private Sub MenuSaveMakeDefaultSetting_Click(sender As Object, e As EventArgs) Handles MenuSaveMakeDefaultSetting.Click
        Dim reportname, newFormname As Object
        On Error Resume Next
        reportname = dg.Parent.Parent.Parent.Text
        If dg.Rows.Count <= 1 Then
            MsgBox("Please Display Any Report First. !!", MsgBoxStyle.Information, "PMS")
            Exit Sub
        End If
        ' Saves the layout under the name in ColReportSavedBox with the default flag set, then
        ' refreshes the settings board.
        Sk_SaveReportDefColPosOnDgv(reportname, Me.dg, G_Con, Me.ColReportSavedBox.Text, True)
        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, newFormname, Me), 0)
    End Sub

    Private Sub ColReportSavedBox_Click(sender As Object, e As EventArgs) Handles ColReportSavedBox.Click

    End Sub

    Private Sub ToolStripBtnMail_Click(sender As Object, e As EventArgs) Handles ToolStripBtnMail.Click
        On Error Resume Next
        ' A grid with no columns means no report is open. Otherwise the mail box receives this
        ' form as owner, the grid and the title label's text.
        If dg.Columns.Count = 0 Then
            MsgBox("Please Open Report First !", MsgBoxStyle.Information, "PMS")
        Else
            JK_ToolBarMailBox.Owner = Me
            JK_ToolBarMailBox.tar = dg
            JK_ToolBarMailBox.ReportTitlejk = Me.lblGSTR.Text
            JK_ToolBarMailBox.Show()
        End If
    End Sub

    Private Sub ToolStripContainer1_ContentPanel_MouseDown(sender As Object, e As MouseEventArgs) Handles ToolStripContainer1.MouseDown
        ' A right-click on the container shows the form's context menu at the mouse position.
        If e.Button = Windows.Forms.MouseButtons.Right Then
            PopupMenuForm11.Visible = True
            PopupMenuForm11.Show(e.Location())
        End If
    End Sub

    Private Sub pmsdisplayRNew_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint
        On Error Resume Next
        ' Runs on every repaint, so the menu check always reflects UseReportDateUniv, including
        ' after PopupMenuChangeDate sets it.
        If UseReportDateUniv Then
            PopupMenuCurrentReportPeriod.Checked = True
        Else
            PopupMenuCurrentReportPeriod.Checked = False
        End If
    End Sub

    Private Sub Dgview_SortCompare(sender As Object, e As DataGridViewSortCompareEventArgs) Handles dg.SortCompare
        ' Column 0 is compared as integers, so "10" sorts after "9" instead of before it as text
        ' would. Only a strict less-than gives -1, so equal values give 1. If either value does
        ' not convert, CInt throws before Handled is set, and the grid falls back to its default
        ' comparison.
        If e.Column.Index = 0 Then
            Try
                e.SortResult = If(CInt(e.CellValue1) < CInt(e.CellValue2), -1, 1)

                e.Handled = True
            Catch exp As Exception

            End Try
        End If

    End Sub

    Private Sub dg_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles dg.CellContentClick

    End Sub
End Class
