' Handles menu actions and grid interaction for a report form. Three menu handlers each build a
' report through a PmsMGTReportNet4 object, copy its returned 2-D array into pms.dispRecord, and
' read the report's date range back into pms.cdt1 and pms.cdt2. The grid handlers let the user
' widen a column to fit its text, toggle a cell colour, record double-clicked columns and reorder
' columns by dragging a header. The MouseDown handler stores the dragged column in intDragColumn
' for the OLEDragDrop handler to use. Saved column layouts are keyed by the form's caption
' (Me.Text) in a Report table reached through pms.G_Con; selecting, deleting and marking a layout
' as default all work against that table, and changing the caption empties the layout list.
Option Strict Off
Option Explicit On


Imports PmsMGTReportNet4
Imports adodb
Imports VB = Microsoft.VisualBasic

Partial Friend Class Form111New
	Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds the target-state report through SK_TargetStateReport_main for the period held in
    ''' pms.cdt1 and pms.cdt2. When NewWinFlag &gt; 0 the report goes into a separate Form111New
    ''' instance; otherwise this form is cleared, its combos are hidden and the report is drawn into
    ''' Me. Either way the array under key "2" of the result is copied cell by cell into
    ''' pms.dispRecord, keeping its lower and upper bounds in both dimensions, so later code can
    ''' index it with the same row and column numbers. On Error Resume Next skips any failing step
    ''' and runs the rest.
    ''' </summary>
    Public Sub mnuterrtargetstate_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuterrtargetstate.Click
        On Error Resume Next
        Dim i As Object
        Dim j As Object
        Dim lngcolloop As Object
        Dim From_Renamed As Date
        Dim To_Renamed As Date
        From_Renamed = pms.cdt1
        To_Renamed = pms.cdt2
        Dim SalesAnalysisoBJ As PmsMGTReportNet4.PmsMGTReportNet4
        SalesAnalysisoBJ = New PmsMGTReportNet4.PmsMGTReportNet4
        Dim NewReport, OldReport As Form111New
        NewReport = New Form111New
        OldReport = New Form111New
        Dim a1() As String
        Dim arrValue As Integer
        If NewWinFlag > 0 Then
            NewReport = OldReport
            pms.retval2 = SalesAnalysisoBJ.SK_TargetStateReport_main(NewReport, pms.ADOStrcnn, pms.UseReportDateUniv, From_Renamed, To_Renamed, dispstack, pms.DispRecord, pms.LoginOperator, "", "", 0)
            lngcolloop = pms.retval2.Item("2")
            For i = LBound(lngcolloop, 1) To UBound(lngcolloop, 1)
                For j = LBound(lngcolloop, 2) To UBound(lngcolloop, 2)
                    pms.dispRecord(i, j) = lngcolloop(i, j)
                Next j
            Next i
            NewReport.MSHFlexGrid1.Focus()
        Else
            Call Form111Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            pms.retval2 = SalesAnalysisoBJ.SK_TargetStateReport_main(Me, pms.ADOStrcnn, pms.UseReportDateUniv, From_Renamed, To_Renamed, dispstack, pms.DispRecord, pms.LoginOperator, "", "", 0)
            lngcolloop = pms.retval2.Item("2")
            For i = LBound(lngcolloop, 1) To UBound(lngcolloop, 1)
                For j = LBound(lngcolloop, 2) To UBound(lngcolloop, 2)
                    pms.dispRecord(i, j) = lngcolloop(i, j)
                Next j
            Next i
            MSHFlexGrid1.Focus()
        End If
        ' Key "1" of the result is the row of pms.dispRecord that describes the new report; it is
        ' kept in dispstack and used as arrValue below.
        dispstack = pms.retval2.Item("1")
        arrValue = pms.retval2.Item("1")
        ' Column 0 of that row holds fields joined by "|PMS|". The second field is the column that
        ' stores the period start, and the column after it stores the period end. For example,
        ' "abc|PMS|5" reads From from column 5 and To from column 6, since Option Strict Off turns
        ' "5" + 1 into 6.
        a1 = Split(pms.dispRecord(arrValue, 0), "|PMS|")
        From_Renamed = pms.dispRecord(arrValue, a1(1))
        To_Renamed = pms.dispRecord(arrValue, a1(1) + 1)
        ' Writing the dates back to pms.cdt1 and pms.cdt2 makes the next report run start from the
        ' period this report actually used.
        pms.cdt1 = From_Renamed
        pms.cdt2 = To_Renamed
        ' The display board settings go to whichever form received the report, chosen with the
        ' same NewWinFlag test as above.
        Call JK_SettingDisplayBoard(IIf(NewWinFlag > 0, NewReport, Me), 0)
    End Sub

    ''' <summary>
    ''' Each double-click advances pms.GrdPrint and stores the current column index at that position
    ''' of pms.dclick, so clicked columns build up in order. For example, if GrdPrint starts at n,
    ''' double-clicking columns 3 then 5 leaves dclick(n+1)=3 and dclick(n+2)=5.
    ''' </summary>
    Private Sub MSHFlexGrid1_DblClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MSHFlexGrid1.DblClick
        On Error Resume Next
        pms.GrdPrint = pms.GrdPrint + 1
        Dim LinkColName As Object
        Dim LinkRow As Object
        LinkColName = MSHFlexGrid1.Col
        LinkRow = MSHFlexGrid1.Row
        MSHFlexGrid1.BackColorSel = Color.Magenta
        pms.dclick(pms.GrdPrint) = LinkColName
    End Sub

    Private Sub MSHFlexGrid1_DragDrop(ByRef Source As System.Windows.Forms.Control, ByRef x As Single, ByRef Y As Single)
        On Error Resume Next
    End Sub

    ''' <summary>
    ''' Handles the grid's VB6-style key event, where KeyCode 68 is the D key and Shift = 2 is the
    ''' Ctrl state.
    ''' </summary>
    Private Sub MSHFlexGrid1_KeyDownEvent(ByVal eventSender As System.Object, ByVal eventArgs As AxMSHierarchicalFlexGridLib.DMSHFlexGridEvents_KeyDownEvent) Handles MSHFlexGrid1.KeyDownEvent
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.Shift

        On Error Resume Next
        Dim Temp As Object
        Dim I As Object
        Dim Max As Object
        Dim Least As Object
        Dim col As Object
        Dim RowCount As Object
        ' Ctrl+D sizes the current column to its longest trimmed cell text: the longest length,
        ' starting from 1, is multiplied by 135 to give the width. For a longest entry of 8
        ' characters the column becomes 1080 wide; a column of empty cells still gets 135.
        If KeyCode = 68 And Shift = 2 Then
            RowCount = MSHFlexGrid1.Rows
            col = MSHFlexGrid1.Col

            Least = 0
            Max = 1
            For I = 0 To RowCount
                Temp = Len(LTrim(RTrim(MSHFlexGrid1.get_TextMatrix(I, col))))
                If Temp > Max Then Max = Temp
            Next I

            Max = Max * 135
            MSHFlexGrid1.set_ColWidth(col, Max)
        ElseIf KeyCode = 80 And Shift = 2 Then
        End If

    End Sub

    Private Sub MSHFlexGrid1_KeyPressEvent(ByVal eventSender As System.Object, ByVal eventArgs As AxMSHierarchicalFlexGridLib.DMSHFlexGridEvents_KeyPressEvent) Handles MSHFlexGrid1.KeyPressEvent
        Dim KeyAscii As Short = eventArgs.KeyAscii

        On Error Resume Next
        Dim pmslicense As Object
        Dim Ans As Object
        Dim pmscount As Object
        Dim col As Object
        Dim Row As Object
        ' Enter toggles the back colour of row 1 in the current column between red and white (OLE
        ' 16777215), and a cell with any other colour keeps it. Because Row is set to 1 first, the
        ' toggled cell is in row 1, not the row the user was on.
        If KeyAscii = 13 Then
            pmscount = pmscount + 1
            col = MSHFlexGrid1.Col
            Row = MSHFlexGrid1.Row
            pmslicense(pmscount) = col
            MSHFlexGrid1.Row = 1
            If MSHFlexGrid1.CellBackColor.Equals(Color.Red) Then
                MSHFlexGrid1.CellBackColor = ColorTranslator.FromOle(16777215)
            ElseIf ColorTranslator.ToOle(MSHFlexGrid1.CellBackColor) = 16777215 Then
                MSHFlexGrid1.CellBackColor = Color.Red
            Else

            End If

        End If
    End Sub

    ''' <summary>
    ''' A left-button press on the header row (row 0) starts a drag of that column. The column index
    ''' is kept in intDragColumn because the drop handler reads it from there rather than from the
    ''' drag data.
    ''' </summary>
    Private Sub MSHFlexGrid1_MouseDownEvent(ByVal eventSender As System.Object, ByVal eventArgs As AxMSHierarchicalFlexGridLib.DMSHFlexGridEvents_MouseDownEvent) Handles MSHFlexGrid1.MouseDownEvent
        Dim Button As Integer = eventArgs.Button
        On Error Resume Next
        If Button = 1 And MSHFlexGrid1.MouseRow = 0 Then
            MSHFlexGrid1.AllowDrop = True
            intDragColumn = MSHFlexGrid1.MouseCol
            MSHFlexGrid1.DoDragDrop(intDragColumn.ToString, System.Windows.Forms.DragDropEffects.Copy Or System.Windows.Forms.DragDropEffects.Scroll)
        End If
    End Sub

    ''' <summary>
    ''' Same flow as mnuterrtargetstate_Click, but the report comes from MR_TargetPartyReport_mAIN.
    ''' The key "2" array is copied into pms.dispRecord, and the row at key "1" supplies the period
    ''' written back to pms.cdt1 and pms.cdt2.
    ''' </summary>
    Public Sub OutletTargetVsAchievementToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles OutletTargetVsAchievementToolStripMenuItem.Click
        On Error Resume Next
        Dim i As Object
        Dim j As Object
        Dim lngcolloop As Object
        Dim From_Renamed As Date
        Dim To_Renamed As Date
        From_Renamed = pms.cdt1
        To_Renamed = pms.cdt2
        Dim SalesAnalysisoBJ As PmsMGTReportNet4.PmsMGTReportNet4
        SalesAnalysisoBJ = New PmsMGTReportNet4.PmsMGTReportNet4
        Dim NewReport, OldReport As Form111New
        NewReport = New Form111New
        OldReport = New Form111New
        Dim a1() As String
        Dim arrValue As Integer
        If NewWinFlag > 0 Then
            NewReport = OldReport
            pms.retval2 = SalesAnalysisoBJ.MR_TargetPartyReport_mAIN(NewReport, pms.ADOStrcnn, pms.UseReportDateUniv, From_Renamed, To_Renamed, dispstack, pms.dispRecord, pms.LoginOperator, "", "", 0)
            lngcolloop = pms.retval2.Item("2")
            For i = LBound(lngcolloop, 1) To UBound(lngcolloop, 1)
                For j = LBound(lngcolloop, 2) To UBound(lngcolloop, 2)
                    pms.dispRecord(i, j) = lngcolloop(i, j)
                Next j
            Next i
            NewReport.MSHFlexGrid1.Focus()
        Else
            Call Form111Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            pms.retval2 = SalesAnalysisoBJ.MR_TargetPartyReport_mAIN(Me, pms.ADOStrcnn, pms.UseReportDateUniv, From_Renamed, To_Renamed, dispstack, pms.dispRecord, pms.LoginOperator, "", "", 0)
            lngcolloop = pms.retval2.Item("2")
            For i = LBound(lngcolloop, 1) To UBound(lngcolloop, 1)
                For j = LBound(lngcolloop, 2) To UBound(lngcolloop, 2)
                    pms.dispRecord(i, j) = lngcolloop(i, j)
                Next j
            Next i
            MSHFlexGrid1.Focus()
        End If
        dispstack = pms.retval2.Item("1")
        arrValue = pms.retval2.Item("1")
        a1 = Split(pms.dispRecord(arrValue, 0), "|PMS|")
        From_Renamed = pms.dispRecord(arrValue, a1(1))
        To_Renamed = pms.dispRecord(arrValue, a1(1) + 1)
        pms.cdt1 = From_Renamed
        pms.cdt2 = To_Renamed
        Call JK_SettingDisplayBoard(IIf(NewWinFlag > 0, NewReport, Me), 0)
    End Sub

    ''' <summary>
    ''' Same flow again, with SalesAnalysisAsmProduct_Main as the report builder. All three menu
    ''' handlers rely on the same "1"/"2" result keys and the "|PMS|" layout of column 0, so a
    ''' change to how results are read must be made in each of them.
    ''' </summary>
    Public Sub mnumgtcriticalmsrperformancecopymonthly_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnumgtcriticalmsrperformancecopymonthly.Click
        On Error Resume Next

        Dim i As Object
        Dim j As Object
        Dim lngcolloop As Object
        Dim From_Renamed As Date
        Dim To_Renamed As Date
        From_Renamed = pms.cdt1
        To_Renamed = pms.cdt2
        Dim SalesAnalysisoBJ As PmsMGTReportNet4.PmsMGTReportNet4
        SalesAnalysisoBJ = New PmsMGTReportNet4.PmsMGTReportNet4
        Dim NewReport, OldReport As Form111New
        NewReport = New Form111New
        OldReport = New Form111New
        Dim a1() As String
        Dim arrValue As Integer
        If NewWinFlag > 0 Then
            NewReport = OldReport
            pms.retval2 = SalesAnalysisoBJ.SalesAnalysisAsmProduct_Main(NewReport, pms.ADOStrcnn, pms.UseReportDateUniv, From_Renamed, To_Renamed, dispstack, pms.dispRecord, pms.LoginOperator, "", "", 0)
            lngcolloop = pms.retval2.Item("2")
            For i = LBound(lngcolloop, 1) To UBound(lngcolloop, 1)
                For j = LBound(lngcolloop, 2) To UBound(lngcolloop, 2)
                    pms.dispRecord(i, j) = lngcolloop(i, j)
                Next j
            Next i
            NewReport.MSHFlexGrid1.Focus()
        Else
            Call Form111Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            pms.retval2 = SalesAnalysisoBJ.SalesAnalysisAsmProduct_Main(Me, pms.ADOStrcnn, pms.UseReportDateUniv, From_Renamed, To_Renamed, dispstack, pms.dispRecord, pms.LoginOperator, "", "", 0)

            lngcolloop = pms.retval2.Item("2")
            For i = LBound(lngcolloop, 1) To UBound(lngcolloop, 1)
                For j = LBound(lngcolloop, 2) To UBound(lngcolloop, 2)
                    pms.dispRecord(i, j) = lngcolloop(i, j)
                Next j
            Next i
            MSHFlexGrid1.Focus()
        End If
        dispstack = pms.retval2.Item("1")
        arrValue = pms.retval2.Item("1")
        a1 = Split(pms.dispRecord(arrValue, 0), "|PMS|")
        From_Renamed = pms.dispRecord(arrValue, a1(1))
        To_Renamed = pms.dispRecord(arrValue, a1(1) + 1)
        pms.cdt1 = From_Renamed
        pms.cdt2 = To_Renamed
        Call JK_SettingDisplayBoard(IIf(NewWinFlag > 0, NewReport, Me), 0)
    End Sub

    ''' <summary>
    ''' Loads column positions into the grid for the report named by the caption. A non-blank choice
    ''' passes flag 1 with the chosen saved-setting name and enables the make-default box; a blank
    ''' choice passes flag 0 and disables it.
    ''' </summary>
    Private Sub ColReportSavedBox_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ColReportSavedBox.SelectedIndexChanged
        Dim ReportName As String
        ReportName = Me.Text
        If ColReportSavedBox.Text.Trim.Length > 0 Then
            SettingMakeDefault.Enabled = True
            Call Sk_ModSplitgrid.JK_GetReportDefColPosCustomize(ReportName, MSHFlexGrid1, pms.G_Con, 1, ColReportSavedBox.Text)
        Else
            SettingMakeDefault.Enabled = False
            ReportName = Me.Text
            Call Sk_ModSplitgrid.JK_GetReportDefColPosCustomize(ReportName, MSHFlexGrid1, pms.G_Con, 0, ColReportSavedBox.Text.Trim)
        End If
    End Sub

    ''' <summary>
    ''' Saved layouts are keyed by the caption, so a new caption clears the listed layouts and
    ''' disables the make-default box.
    ''' </summary>
    Private Sub Form111New__TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.TextChanged
        On Error Resume Next
        ColReportSavedBox.Items.Clear()
        SettingMakeDefault.Enabled = False
        ColReportSavedBox.Enabled = True
    End Sub

    ''' <summary>
    ''' A delete is refused while the make-default box is ticked, and it also needs a selected
    ''' setting and a Yes answer to the confirmation.
    ''' </summary>
    Private Sub DelSetting_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DelSetting.Click
        On Error Resume Next
        Dim ReportName As String = String.Empty
        Dim XReportname As String = String.Empty
        Dim count As Integer = 0
        If SettingMakeDefault.CheckState = CheckState.Checked Then
            MsgBox("Please unchecked make default setting first. ", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "PMS")
            Exit Sub
        End If
        ''Find Rewportname
        ReportName = ColReportSavedBox.SelectedItem.ToString.Trim
        ' If nothing is selected, SelectedItem is Nothing and the line above raises an error that
        ' On Error Resume Next skips. ReportName then stays empty, so the "select" message is
        ' shown.
        If ReportName = "" Then
            MsgBox("Please select any Saved Setting " & vbCrLf & "to perform delete operation.", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "PMS")
            Exit Sub
        Else
            If MsgBox("Delete selected setting." & Chr(13) & "Are You Sure ?", MsgBoxStyle.YesNo + MsgBoxStyle.Question) = MsgBoxResult.No Then
                Exit Sub
            Else
                XReportname = ColReportSavedBox.SelectedItem.ToString.Trim

                ' ReportName switches from the setting name to the caption, which is the
                ' reportname key in the Report table; the setting name itself is kept in
                ' XReportname.
                ReportName = Me.Text
                ' The grid's column positions are reloaded with flag 0 before the chosen layout is
                ' removed from the list and the table.
                Call Sk_ModSplitgrid.JK_GetReportDefColPosCustomize(ReportName, MSHFlexGrid1, pms.G_Con, 0, ColReportSavedBox.Text.Trim)


                ColReportSavedBox.Items.RemoveAt(ColReportSavedBox.SelectedIndex)
                Dim cmd1 As New adodb.Command
                cmd1.ActiveConnection = pms.G_Con
                ' Rows whose xreportname is null compare their reportname instead, so such rows
                ' match when the second parameter equals their reportname. The parameter sizes use
                ' Math.Max(1, ...), so an empty value still gets a size of 1.
                cmd1.CommandText = "delete * From Report Where reportname = ? and iif(isnull(xreportname),reportname,xreportname)=?"
                cmd1.Parameters.Append(cmd1.CreateParameter("reportname", adodb.DataTypeEnum.adVarWChar, adodb.ParameterDirectionEnum.adParamInput, Math.Max(1, Len(LTrim(RTrim(ReportName.Trim())))), LTrim(RTrim(ReportName.Trim()))))
                cmd1.Parameters.Append(cmd1.CreateParameter("xreportname", adodb.DataTypeEnum.adVarWChar, adodb.ParameterDirectionEnum.adParamInput, Math.Max(1, Len(LTrim(RTrim(XReportname)))), LTrim(RTrim(XReportname))))
                Dim rs1 As New adodb.Recordset
                rs1.Open(cmd1, , 2, -1)
                rs1.Close()
                ' Once the last layout is gone, the list and the make-default box are reset.
                If ColReportSavedBox.Items.Count = 0 Then
                    ColReportSavedBox.Enabled = True
                    ColReportSavedBox.Items.Clear()
                    SettingMakeDefault.Enabled = False
                    SettingMakeDefault.CheckState = CheckState.Unchecked
                End If
                ColReportSavedBox.Text = ""

            End If
        End If
    End Sub

    ''' <summary>
    ''' The handler flips the check state itself, then updates every Report row for this caption.
    ''' The row whose xreportname equals the shown setting name gets the new state, and all other
    ''' rows get False. For example, with rows A, B and C and B shown, ticking gives A=False,
    ''' B=True, C=False, while unticking sets all three to False. While the box is ticked the
    ''' setting list is disabled, so the marked choice cannot change.
    ''' </summary>
    Private Sub SettingMakeDefault_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SettingMakeDefault.Click
        On Error Resume Next
        Dim VDefaultApply As Boolean = False
        Dim count As Integer = 0
        If SettingMakeDefault.CheckState = CheckState.Unchecked Then
            SettingMakeDefault.CheckState = CheckState.Checked
        Else
            SettingMakeDefault.CheckState = CheckState.Unchecked
        End If

        If SettingMakeDefault.CheckState = CheckState.Checked Then
            VDefaultApply = True
            ColReportSavedBox.Enabled = False
        Else
            VDefaultApply = False
            ColReportSavedBox.Enabled = True
        End If
        Dim cmd1 As New adodb.Command
        cmd1.ActiveConnection = pms.G_Con
        cmd1.CommandText = "Select reportname, xreportname, Defaultapply From Report Where reportname = ?"
        cmd1.Parameters.Append(cmd1.CreateParameter("reportname", adodb.DataTypeEnum.adVarWChar, adodb.ParameterDirectionEnum.adParamInput, Math.Max(1, Len(LTrim(RTrim(Me.Text.Trim())))), LTrim(RTrim(Me.Text.Trim()))))
        Dim rs1 As New adodb.Recordset
        ' The recordset is opened with a static cursor (3) and lock type 2 so that the
        ' Defaultapply fields can be edited and written back with UpdateBatch.
        rs1.Open(cmd1, , 3, 2)
        ' RecordCount gates both the edit loop and the writes, so nothing changes when no row has
        ' this caption.
        count = rs1.RecordCount
        If count > 0 Then
            Do While rs1.EOF = False

                If ColReportSavedBox.Text.Trim.Equals(rs1.Fields("xreportname").Value.ToString.Trim) Then
                    rs1.Fields("Defaultapply").Value = VDefaultApply
                Else
                    rs1.Fields("Defaultapply").Value = False
                End If


                rs1.MoveNext()
            Loop

        End If
        If count > 0 Then
            rs1.UpdateBatch(adodb.AffectEnum.adAffectCurrent)

        End If

        If count > 0 Then
            rs1.UpdateBatch(adodb.AffectEnum.adAffectCurrent)

        End If
        rs1.Close()
    End Sub

    ''' <summary>
    ''' Every drag over the grid gets the same effect value, whatever format its data has.
    ''' </summary>
    Private Sub MSHFlexGrid1_OLEDragOver(ByVal sender As Object, ByVal e As AxMSHierarchicalFlexGridLib.DMSHFlexGridEvents_OLEDragOverEvent) Handles MSHFlexGrid1.OLEDragOver
        On Error Resume Next
        If e.data.GetFormat(1) Then
            e.effect = -2147483647
        Else
            e.effect = -2147483647
        End If
    End Sub

    ''' <summary>
    ''' Moves the column stored in intDragColumn by the MouseDown handler to the column under the
    ''' mouse. For example, dragging header 2 onto column 5 calls set_ColPosition(2, 5).
    ''' </summary>
    Private Sub MSHFlexGrid1_OLEDragDrop(ByVal sender As Object, ByVal e As AxMSHierarchicalFlexGridLib.DMSHFlexGridEvents_OLEDragDropEvent) Handles MSHFlexGrid1.OLEDragDrop
        On Error Resume Next
        MSHFlexGrid1.set_ColPosition(intDragColumn, MSHFlexGrid1.MouseCol)
    End Sub

End Class
