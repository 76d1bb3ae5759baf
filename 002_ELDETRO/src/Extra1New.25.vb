' Handles user interaction on a report form built around a hierarchical flex grid: keyboard
' shortcuts, cell colour marking, column dragging, popup menu toggles, date display, loading the
' loyalty report and managing saved column layouts in the Report table. Shared state lives mostly
' in the pms module (cdt1, cdt2, DispStack, DispRecord, GrdPrint, dclick, newclick,
' UseReportDateUniv, G_Con) plus NewWinFlag and intDragColumn. Column moves need two steps in
' order: the header MouseDown records intDragColumn, then OLEDragDrop uses it. Most handlers run
' under On Error Resume Next, so a failing step is skipped and the handler carries on.
#Region "Imports... "

Imports VB = Microsoft.VisualBasic
Imports ADODB
Imports System.Data.OleDb
Imports Microsoft.VisualBasic.Compatibility

#End Region

Partial Friend Class Extra1New
	Inherits System.Windows.Forms.Form

    Private Sub MSHFlexGrid1_KeyDownEvent(ByVal eventSender As System.Object, ByVal eventArgs As AxMSHierarchicalFlexGridLib.DMSHFlexGridEvents_KeyDownEvent) Handles MSHFlexGrid1.KeyDownEvent
        On Error Resume Next

        Dim x, y, z, m, n, w As Object

        ' A shift value of 2 is the Ctrl mask, so Ctrl+D sizes the current column to fit its text.
        If eventArgs.keyCode = System.Windows.Forms.Keys.D And eventArgs.shift = 2 Then
            m = MSHFlexGrid1.Rows
            n = MSHFlexGrid1.Col
            y = 0
            z = 1

            ' Finds the longest trimmed cell text in column n. z starts at 1, so the width is
            ' never below 135 twips.
            For x = 0 To m Step 1
                w = Len(LTrim(RTrim(CStr(MSHFlexGrid1.get_TextMatrix(x, n)))))
                If w > z Then
                    z = w
                End If
            Next
            ' Sets the width to 135 twips per character. For example, cells "AB" and "  Total  "
            ' trim to lengths 2 and 5, so z = 5 and the width becomes 675.
            z = (z * 135)
            MSHFlexGrid1.set_ColWidth(n, z)
        ElseIf eventArgs.keyCode = System.Windows.Forms.Keys.P And eventArgs.shift = 2 Then
            ' Ctrl+P hands the whole grid to the shared print routine.
            PmsUtl.PrintRecordFromReport(MSHFlexGrid1)
        End If
    End Sub

    Private Sub MSHFlexGrid1_KeyPressEvent(ByVal eventSender As System.Object, ByVal eventArgs As AxMSHierarchicalFlexGridLib.DMSHFlexGridEvents_KeyPressEvent) Handles MSHFlexGrid1.KeyPressEvent

        On Error Resume Next

        Dim x, y, z As Object
        ' Enter counts a selection in pms.GrdPrint and stores the current column index at that
        ' position in pms.dclick, so successive Enter presses build an ordered list of columns.
        If eventArgs.keyAscii = 13 Then
            ' multiple column selection 
            pms.GrdPrint = pms.GrdPrint + 1
            y = MSHFlexGrid1.Col
            x = MSHFlexGrid1.Row
            pms.dclick(pms.GrdPrint) = y
            ' Moving to row 1 in the same column makes CellBackColor refer to that column's row-1
            ' cell, which holds the mark. The cursor is left on row 1 afterwards.
            MSHFlexGrid1.Row = 1

            ' Toggles between red and white. White is matched by its OLE value, so a white cell
            ' counts however its Color was built. Cells of any other colour are left as they are.
            If MSHFlexGrid1.CellBackColor.Equals(System.Drawing.Color.Red) Then
                MSHFlexGrid1.CellBackColor = System.Drawing.ColorTranslator.FromOle(RGB(255, 255, 255))
            ElseIf System.Drawing.ColorTranslator.ToOle(MSHFlexGrid1.CellBackColor) = RGB(255, 255, 255) Then
                MSHFlexGrid1.CellBackColor = System.Drawing.Color.Red
            End If


        ElseIf eventArgs.keyAscii = 32 Then
            ' multiple column non selection 
            z = z + 1
            y = MSHFlexGrid1.Col
            x = MSHFlexGrid1.Row
            pms.newclick(z) = y
            MSHFlexGrid1.Row = 1
            If MSHFlexGrid1.CellBackColor.Equals(System.Drawing.Color.Magenta) Then
                MSHFlexGrid1.CellBackColor = System.Drawing.ColorTranslator.FromOle(RGB(255, 255, 255))
            ElseIf System.Drawing.ColorTranslator.ToOle(MSHFlexGrid1.CellBackColor) = RGB(255, 255, 255) Then
                MSHFlexGrid1.CellBackColor = System.Drawing.Color.Magenta
            End If

        End If


    End Sub

    Public Sub MSHFlexGrid1_LeaveCell(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MSHFlexGrid1.LeaveCell
        On Error Resume Next

        ' Only rows from index 2 down are affected, so the lime highlight never touches the header
        ' row or the row-1 column marks. Together with SelChange, this makes the highlight follow
        ' the selection: lime goes back to white on leaving the cell.
        If MSHFlexGrid1.Row > 1 Then
            If MSHFlexGrid1.CellBackColor.Equals(System.Drawing.Color.Lime) Then
                MSHFlexGrid1.CellBackColor = System.Drawing.Color.White
            End If
        End If
    End Sub

    Private Sub MSHFlexGrid1_MouseDownEvent(ByVal eventSender As System.Object, ByVal eventArgs As AxMSHierarchicalFlexGridLib.DMSHFlexGridEvents_MouseDownEvent) Handles MSHFlexGrid1.MouseDownEvent
        On Error Resume Next

        ' Only a left click on the header row (row 0) starts a drag. The column under the mouse is
        ' remembered in intDragColumn for the drop handler.
        If eventArgs.button = VB6.MouseButtonConstants.LeftButton And MSHFlexGrid1.MouseRow = 0 Then
            MSHFlexGrid1.AllowDrop = True
            intDragColumn = MSHFlexGrid1.MouseCol
            MSHFlexGrid1.DoDragDrop(intDragColumn.ToString, System.Windows.Forms.DragDropEffects.Copy Or System.Windows.Forms.DragDropEffects.Scroll)
        End If
    End Sub

    Private Sub MSHFlexGrid1_SelChange(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MSHFlexGrid1.SelChange
        On Error Resume Next

        ' Turns a white cell lime when it is selected, again skipping rows 0 and 1. Cells that are
        ' already coloured keep their colour.
        If MSHFlexGrid1.Row > 1 Then
            If MSHFlexGrid1.CellBackColor.Equals(System.Drawing.Color.White) Then
                MSHFlexGrid1.CellBackColor = System.Drawing.Color.Lime
            End If
        End If
    End Sub

    Sub PopupMenuChangeDateExtra1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        On Error Resume Next

        ' Opens the shared date-range dialog for this report.
        Get_Dialog(0, 0, 0, 0, "report.date-range", "")
    End Sub
    Sub PopupMenuCurrentReportPeriodExtra1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        On Error Resume Next

        ' Keeps pms.UseReportDateUniv in step with the menu tick. The loyalty report call passes
        ' this flag on.
        If PopupMenuCurrentReportPeriod.Checked = False Then
            pms.UseReportDateUniv = True
            PopupMenuCurrentReportPeriod.Checked = True
        Else
            pms.UseReportDateUniv = False
            PopupMenuCurrentReportPeriod.Checked = False
        End If
    End Sub
    Sub PopupMenuOpenNewExtra1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        On Error Resume Next

        ' Ticking the item makes NewWinFlag positive, and the loyalty report then opens in a new
        ' form. Unticking resets the flag to 0.
        If PopupMenuOpenNew.Checked = False Then
            NewWinFlag = NewWinFlag + 1
            PopupMenuOpenNew.Checked = True
        Else
            NewWinFlag = 0
            PopupMenuOpenNew.Checked = False
        End If
    End Sub

    Sub PopupMenuUnfreezeExtra1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles PopupMenuUnfreeze.Click
        On Error Resume Next

        ' Setting FixedCols to 0 unfreezes every column.
        MSHFlexGrid1.FixedCols = 0
    End Sub
    Private Sub UseDate1_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles UseDate1.TextChanged
        On Error Resume Next

        ' Each text change selects the whole box. Because the timer keeps rewriting these boxes,
        ' the next keystroke replaces the date instead of being inserted into it.
        UseDate1.SelectAll()
    End Sub

    Private Sub UseDate2_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles UseDate2.TextChanged
        On Error Resume Next

        UseDate2.SelectAll()
    End Sub


    ''' <summary>
    ''' Resets analytics and the report key, blanks every cell, then cuts the grid to 2 rows and
    ''' clears its structure. The next report therefore starts from an empty grid.
    ''' </summary>
    Private Sub Extra1Clear()
        On Error Resume Next
        AnalyticsController.Reset()
        SetAnalyticsReportKey(String.Empty)

        Dim x, y As Long 'declare Two variables x, y as type long
        For x = 0 To MSHFlexGrid1.Rows - 1 Step 1
            For y = 0 To (MSHFlexGrid1.Cols - 1) Step 1
                MSHFlexGrid1.set_TextMatrix(x, y, "") 'clear the content of flexgrid
            Next
        Next
        MSHFlexGrid1.Rows = 2
        MSHFlexGrid1.ClearStructure()

    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        On Error Resume Next
        ' Refreshes both date boxes from pms.cdt1 and pms.cdt2 on every tick, formatted as
        ' day/month/year.
        UseDate1.Text = VB6.Format(pms.cdt1, "dd/MM/yyyy")
        UseDate2.Text = VB6.Format(pms.cdt2, "dd/MM/yyyy")

    End Sub

    Public Sub LoyaltyPartywiseToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles LoyaltyPartywiseToolStripMenuItem.Click
        On Error Resume Next

        Dim FieldArr As Object, i As Object, j As Object

        Dim MyFr, MyTo As Date
        MyFr = pms.cdt1
        MyTo = pms.cdt2
        Dim retarr() As String, newstack As Integer

        Dim LoyaltyDet As New PmsSmEssNet.PmsSmEssNet


        Dim frmDbc1 As Extra1New
        frmDbc1 = New Extra1New

        Dim MyForm As Extra1New
        MyForm = New Extra1New
        ' When NewWinFlag is positive, the report is built on a fresh Extra1New and this form's
        ' grid is left untouched. Otherwise this form is cleared, its combos are hidden, and it is
        ' reused.
        If NewWinFlag > 0 Then
            ' In this branch frmDbc1 and MyForm refer to the same new form, and frmDbc1 is later
            ' passed to the display setup.
            frmDbc1 = MyForm

            pms.retval2 = LoyaltyDet.LoyaltyDetailSummary_main(frmDbc1, pms.ADOStrcnn, pms.UseReportDateUniv, MyFr, MyTo, pms.DispStack, pms.DispRecord, pms.LoginOperator, , , 0)
            ' Key "2" of the result holds a 2-D array, copied cell by cell into pms.DispRecord
            ' using the array's own bounds.
            FieldArr = pms.retval2("2")
            For i = LBound(FieldArr, 1) To UBound(FieldArr, 1)
                For j = LBound(FieldArr, 2) To UBound(FieldArr, 2)
                    pms.DispRecord(i, j) = FieldArr(i, j)
                Next
            Next
            MyForm.MSHFlexGrid1.Focus()

        Else
            Extra1Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            pms.retval2 = LoyaltyDet.LoyaltyDetailSummary_main(Me, pms.ADOStrcnn, pms.UseReportDateUniv, MyFr, MyTo, pms.DispStack, pms.DispRecord, pms.LoginOperator, , , 0)
            FieldArr = pms.retval2("2")
            For i = LBound(FieldArr, 1) To UBound(FieldArr, 1)
                For j = LBound(FieldArr, 2) To UBound(FieldArr, 2)
                    pms.DispRecord(i, j) = FieldArr(i, j)
                Next
            Next
            MSHFlexGrid1.Focus()
        End If
        ' Key "1" holds the row index of the new stack entry. Column 0 of that row is a
        ' "|PMS|"-separated string in which part 2 gives a row and part 1 gives a column. For
        ' example, "a|PMS|4|PMS|7" reads the from and to dates from row 7, columns 4 and 5.
        pms.DispStack = pms.retval2("1")
        newstack = pms.retval2("1")
        retarr = Split(pms.DispRecord((newstack), 0), "|PMS|")
        newstack = Val(retarr(2))
        MyFr = pms.DispRecord(newstack, retarr(1))
        MyTo = pms.DispRecord(newstack, retarr(1) + 1)
        ' Stores the report's dates back into pms.cdt1 and pms.cdt2, so the timer displays them.
        pms.cdt1 = MyFr
        pms.cdt2 = MyTo


        ' Applies display settings to whichever form received the data.
        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, frmDbc1, Me), 0)
    End Sub

    Private Sub ColReportSavedBox_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ColReportSavedBox.SelectedIndexChanged
        Dim vFormName As String = Me.Text
        ' A non-empty saved-setting name enables Make Default and applies that named layout in
        ' mode 1. An empty name disables it and calls the same routine in mode 0 with a blank
        ' name.
        If ColReportSavedBox.Text.Trim.Length > 0 Then
            SettingMakeDefault.Enabled = True
            JK_GetReportDefColPosCustomize(vFormName, MSHFlexGrid1, pms.G_Con, 1, ColReportSavedBox.Text)
        Else
            SettingMakeDefault.Enabled = False
            vFormName = Me.Text
            JK_GetReportDefColPosCustomize(vFormName, MSHFlexGrid1, pms.G_Con, 0, ColReportSavedBox.Text.Trim)
        End If
    End Sub

    Private Sub Extra1New__TextChanged(sender As Object, e As EventArgs) Handles Me.TextChanged
        On Error Resume Next
        ' The caption is used as the report name in the Report table, so a caption change drops
        ' the saved settings listed for the previous report.
        ColReportSavedBox.Items.Clear()
        SettingMakeDefault.Enabled = False
        ColReportSavedBox.Enabled = True
    End Sub

    Private Sub DelSetting_Click(sender As Object, e As EventArgs) Handles DelSetting.Click
        On Error Resume Next
        Dim TxtSpace As String = String.Empty
        Dim tmpSpace As String = String.Empty

        Dim i As Integer = 0
        ' A setting marked as default cannot be deleted until Make Default is unticked.
        If SettingMakeDefault.CheckState = CheckState.Checked Then
            MsgBox("Please unchecked make default setting first. ", MsgBoxStyle.Information, "PMS")
            Exit Sub
        End If
        tmpSpace = ColReportSavedBox.SelectedItem.ToString.Trim
        If tmpSpace = "" Then
            MsgBox("Please select any Saved Setting " & vbCrLf & "to perform delete operation.", MsgBoxStyle.Information, "PMS")
            Exit Sub
        Else
            Dim MsgBoxResult As MsgBoxResult = MsgBox("Delete selected setting." & vbCr & "Are You Sure ?", MsgBoxStyle.Question + MsgBoxStyle.YesNo)
            If MsgBoxResult = MsgBoxResult.Yes Then
                TxtSpace = ColReportSavedBox.SelectedItem.ToString.Trim
                tmpSpace = Me.Text
                ' Reapplies the layout in mode 0 before the named setting is removed from the list
                ' and the table.
                JK_GetReportDefColPosCustomize(tmpSpace, MSHFlexGrid1, pms.G_Con, 0, ColReportSavedBox.Text.Trim)
                ColReportSavedBox.Items.RemoveAt(ColReportSavedBox.SelectedIndex)
                Dim rserv2 As New ADODB.Recordset
                Dim cmdDelete As New ADODB.Command
                cmdDelete.ActiveConnection = pms.G_Con
                cmdDelete.CommandType = CommandTypeEnum.adCmdText
                ' Deletes the rows for this report whose xreportname matches the chosen name. A
                ' row with a null xreportname matches on its reportname instead. For example, with
                ' caption "Sales", choosing "Sales" also removes its null-xreportname rows.
                cmdDelete.CommandText = "delete * From Report Where reportname = ? and iif(isnull(xreportname),reportname,xreportname)= ?"
                ' The ? placeholders are positional, so the parameters must be appended in this
                ' order: report name first, then setting name.
                cmdDelete.Parameters.Append(cmdDelete.CreateParameter("reportname", DataTypeEnum.adVarWChar, ParameterDirectionEnum.adParamInput, 255, LTrim(RTrim(tmpSpace.Trim))))
                cmdDelete.Parameters.Append(cmdDelete.CreateParameter("xreportname", DataTypeEnum.adVarWChar, ParameterDirectionEnum.adParamInput, 255, LTrim$(RTrim$(TxtSpace))))
                rserv2.Open(cmdDelete, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockUnspecified)
                rserv2.Close()
                ' Once the list is empty, Make Default is unticked and disabled.
                If ColReportSavedBox.Items.Count = 0 Then
                    ColReportSavedBox.Enabled = True
                    ColReportSavedBox.Items.Clear()
                    SettingMakeDefault.Enabled = False
                    SettingMakeDefault.CheckState = CheckState.Unchecked
                End If
                ColReportSavedBox.Text = ""
            Else
                Exit Sub
            End If
        End If
    End Sub

    Private Sub SettingMakeDefault_Click(sender As Object, e As EventArgs) Handles SettingMakeDefault.Click
        On Error Resume Next
        Dim tmpChk As Boolean = False
        Dim i As Integer = 0
        ' Flips the tick itself. While it is ticked the setting list is locked, so the default
        ' cannot change underneath it.
        If SettingMakeDefault.CheckState = CheckState.Unchecked Then
            SettingMakeDefault.CheckState = CheckState.Checked
        Else
            SettingMakeDefault.CheckState = CheckState.Unchecked
        End If

        If SettingMakeDefault.CheckState = CheckState.Checked Then
            tmpChk = True
            ColReportSavedBox.Enabled = False
        Else
            tmpChk = False
            ColReportSavedBox.Enabled = True
        End If
        Dim rsCustomize As New ADODB.Recordset
        Dim cmdCustomize As New ADODB.Command
        cmdCustomize.ActiveConnection = pms.G_Con
        cmdCustomize.CommandType = CommandTypeEnum.adCmdText
        ' Loads every saved setting for this report (the caption) in a static recordset that can
        ' be updated.
        cmdCustomize.CommandText = "Select reportname, xreportname, Defaultapply From Report Where reportname = ?"
        cmdCustomize.Parameters.Append(cmdCustomize.CreateParameter("reportname", DataTypeEnum.adVarWChar, ParameterDirectionEnum.adParamInput, 255, LTrim$(RTrim$(Me.Text.Trim))))
        rsCustomize.Open(cmdCustomize, , CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockPessimistic)
        i = rsCustomize.RecordCount
        ' The chosen setting gets the new tick state and every other row is set to False, so at
        ' most one setting per report is the default.
        If i > 0 Then
            Do While Not rsCustomize.EOF
                If ColReportSavedBox.Text.Trim.Equals(rsCustomize.Fields("xreportname").Value.ToString.Trim) Then
                    rsCustomize.Fields("Defaultapply").Value = tmpChk
                Else
                    rsCustomize.Fields("Defaultapply").Value = False
                End If
                rsCustomize.MoveNext()
            Loop
        End If
        If i > 0 Then rsCustomize.UpdateBatch(ADODB.AffectEnum.adAffectCurrent)
        If i > 0 Then rsCustomize.UpdateBatch(ADODB.AffectEnum.adAffectCurrent)
        rsCustomize.Close()
    End Sub

    Private Sub MSHFlexGrid1_OLEDragOver(ByVal sender As System.Object, ByVal e As AxMSHierarchicalFlexGridLib.DMSHFlexGridEvents_OLEDragOverEvent) Handles MSHFlexGrid1.OLEDragOver
        On Error Resume Next
        ' Both branches allow Copy and Scroll, so the grid accepts any dragged data.
        If e.data.GetFormat(1) Then
            e.effect = System.Windows.Forms.DragDropEffects.Copy Or System.Windows.Forms.DragDropEffects.Scroll
        Else
            e.effect = System.Windows.Forms.DragDropEffects.Copy Or System.Windows.Forms.DragDropEffects.Scroll
        End If
    End Sub

    Private Sub MSHFlexGrid1_OLEDragDrop(ByVal sender As System.Object, ByVal e As AxMSHierarchicalFlexGridLib.DMSHFlexGridEvents_OLEDragDropEvent) Handles MSHFlexGrid1.OLEDragDrop
        On Error Resume Next
        ' Moves the column recorded at MouseDown to the position of the column under the mouse at
        ' the drop.
        MSHFlexGrid1.set_ColPosition(intDragColumn, MSHFlexGrid1.MouseCol)
    End Sub


End Class
