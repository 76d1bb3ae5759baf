' Handlers for a report form built on a flex grid. Four menu handlers share one flow: each passes
' the current date range in pms.cdt1/pms.cdt2, the display stack and pms.DispRecord to a
' PmsMGTReportNet4 report method. The report is drawn into this form, or into a new Form111 when
' NewWinFlag is positive. The method returns a keyed collection whose "2" entry is copied into
' pms.DispRecord and whose "1" entry becomes the new stack position, from which the date range is
' read back. Grid handlers record double-clicked columns, resize a column on Ctrl+D, toggle a cell
' colour on Enter and start header drags. The saved-settings handlers load, default and delete
' column layouts kept in the Report table.
Option Strict Off
Option Explicit On

Imports ADODB
Imports VB = Microsoft.VisualBasic
Partial Friend Class Form111
	Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Every statement runs under On Error Resume Next, so a failing call or index is skipped and
    ''' the handler carries on with whatever values the variables already hold.
    ''' </summary>
    Public Sub mnuterrtargetmonth_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuterrtargetmonth.Click
        On Error Resume Next
        Dim arr As Object
        Dim i As Object
        Dim j As Object
        Dim dt1 As Date
        Dim dt2 As Date
        dt1 = pms.cdt1
        dt2 = pms.cdt2
        Dim objReportNet As New PmsMGTReportNet4.PmsMGTReportNet4
        ' Both variables get fresh forms, but obj is then pointed at objtemp, so in the new-window
        ' branch the report is built into and focuses the same new form.
        Dim obj As New Form111
        Dim objtemp As New Form111
        If NewWinFlag > 0 Then
            obj = objtemp
            ' In the new-window branch this form is not cleared and its combos stay as they are;
            ' only the new form receives the output.
            pms.retval2 = objReportNet.SK_AreaWisedeficitSurplus_main(obj, pms.ADOStrcnn, pms.UseReportDateUniv, dt1, dt2, dispstack, pms.DispRecord, pms.LoginOperator, String.Empty, String.Empty, 0)
            arr = pms.retval2.Item("2")
            ' Copies the returned array cell by cell using the array's own bounds in both
            ' dimensions, so pms.DispRecord must span at least those bounds.
            For i = LBound(arr, 1) To UBound(arr, 1)
                For j = LBound(arr, 2) To UBound(arr, 2)
                    pms.DispRecord(i, j) = arr(i, j)
                Next j
            Next i
            objtemp.MSHFlexGrid1.Focus()
        Else
            ' Clearing first and hiding both combos keeps rows and filters from the previous
            ' report off this form.
            pms.Form111Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            pms.retval2 = objReportNet.SK_AreaWisedeficitSurplus_main(Me, pms.ADOStrcnn, pms.UseReportDateUniv, dt1, dt2, dispstack, pms.DispRecord, pms.LoginOperator, String.Empty, String.Empty, 0)
            arr = pms.retval2.Item("2")
            For i = LBound(arr, 1) To UBound(arr, 1)
                For j = LBound(arr, 2) To UBound(arr, 2)
                    pms.DispRecord(i, j) = arr(i, j)
                Next j
            Next i
            MSHFlexGrid1.Focus()
        End If
        ' The "1" entry is both the new stack position and the DispRecord row that describes the
        ' report just shown.
        dispstack = pms.retval2.Item("1")
        Dim dsr, spr() As String
        Dim incrval As Integer
        incrval = pms.retval2.Item("1")
        ' Column 0 of that row holds text split on "|PMS|"; the piece after the first separator is
        ' a column number. For "x|PMS|5", dt1 comes from column 5 and dt2 from column 6; with
        ' Option Strict Off, "5" + 1 is added numerically, giving 6.
        dsr = pms.DispRecord(incrval, 0)
        spr = Split(dsr, "|PMS|")
        dt1 = pms.DispRecord(incrval, spr(1))
        dt2 = pms.DispRecord(incrval, spr(1) + 1)
        ' Writing the range back means the next report picked from the menu starts from the dates
        ' this one used.
        pms.cdt1 = dt1
        pms.cdt2 = dt2
        ' Always called with this form, even when the report went to a new window.
        Sk_ModSplitgrid.JK_SettingDisplayBoard(Me, 0)
    End Sub
    ''' <summary>
    ''' Same flow as the monthly target handler, using SK_TargetStateReport_main as the report
    ''' method.
    ''' </summary>
    Public Sub mnuterrtargetstate_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuterrtargetstate.Click
        On Error Resume Next
        Dim arr As Object
        Dim i As Object
        Dim j As Object
        Dim dt1 As Date
        Dim dt2 As Date
        dt1 = pms.cdt1
        dt2 = pms.cdt2
        Dim objReportNet As New PmsMGTReportNet4.PmsMGTReportNet4
        Dim obj As New Form111
        Dim objtemp As New Form111
        If NewWinFlag > 0 Then
            obj = objtemp
            pms.retval2 = objReportNet.SK_TargetStateReport_main(obj, pms.ADOStrcnn, pms.UseReportDateUniv, dt1, dt2, dispstack, pms.DispRecord, pms.LoginOperator, String.Empty, String.Empty, 0)
            arr = pms.retval2.Item("2")
            For i = LBound(arr, 1) To UBound(arr, 1)
                For j = LBound(arr, 2) To UBound(arr, 2)
                    pms.DispRecord(i, j) = arr(i, j)
                Next j
            Next i
            objtemp.MSHFlexGrid1.Focus()
        Else
            pms.Form111Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            pms.retval2 = objReportNet.SK_TargetStateReport_main(Me, pms.ADOStrcnn, pms.UseReportDateUniv, dt1, dt2, dispstack, pms.DispRecord, pms.LoginOperator, String.Empty, String.Empty, 0)
            arr = pms.retval2.Item("2")
            For i = LBound(arr, 1) To UBound(arr, 1)
                For j = LBound(arr, 2) To UBound(arr, 2)
                    pms.DispRecord(i, j) = arr(i, j)
                Next j
            Next i
            MSHFlexGrid1.Focus()
        End If
        dispstack = pms.retval2.Item("1")
        Dim dsr, spr() As String
        Dim incrval As Integer
        incrval = pms.retval2.Item("1")
        dsr = pms.DispRecord(incrval, 0)
        spr = Split(dsr, "|PMS|")
        dt1 = pms.DispRecord(incrval, spr(1))
        dt2 = pms.DispRecord(incrval, spr(1) + 1)
        pms.cdt1 = dt1
        pms.cdt2 = dt2
        Sk_ModSplitgrid.JK_SettingDisplayBoard(Me, 0)
    End Sub
    ''' <summary>
    ''' Each double-click moves pms.GrdPrint on by one and stores the current column at that index
    ''' of pms.dclick, so the array collects clicked columns in click order. The magenta selection
    ''' colour marks the choice.
    ''' </summary>
    Private Sub MSHFlexGrid1_DblClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MSHFlexGrid1.DblClick
        On Error Resume Next
        pms.GrdPrint = pms.GrdPrint + 1
        Dim cc, t As Object
        cc = MSHFlexGrid1.Col
        t = MSHFlexGrid1.Row
        MSHFlexGrid1.BackColorSel = System.Drawing.Color.Magenta
        pms.dclick(pms.GrdPrint) = cc
    End Sub
    Private Sub MSHFlexGrid1_DragDrop(ByRef Source As System.Windows.Forms.Control, ByRef x As Single, ByRef Y As Single)
        On Error Resume Next
    End Sub

    Private Sub MSHFlexGrid1_KeyDownEvent(ByVal eventSender As System.Object, ByVal eventArgs As AxMSHierarchicalFlexGridLib.DMSHFlexGridEvents_KeyDownEvent) Handles MSHFlexGrid1.KeyDownEvent
        On Error Resume Next
        Dim i As Object
        Dim j As Object
        Dim As11 As Object
        Dim As12 As Object
        Dim K As Object
        ' Key code 68 is D and shift value 2 is the Ctrl flag, so Ctrl+D fits the current column
        ' to its longest trimmed text.
        If (eventArgs.keyCode = 68 And eventArgs.shift = 2) Then
            K = MSHFlexGrid1.Rows
            j = MSHFlexGrid1.Col
            As11 = 0
            ' Starting the maximum at 1 gives a width of at least 135 even when every cell is
            ' blank.
            As12 = 1
            For i = 0 To K
                As11 = Len(LTrim(RTrim(MSHFlexGrid1.TextMatrix(i, j))))
                If As11 > As12 Then
                    As12 = As11
                End If
            Next i
            ' Width is the character count times 135; a longest entry of 12 characters gives 1620.
            As12 = As12 * 135
            MSHFlexGrid1.ColWidth(j) = As12
        ElseIf eventArgs.keyCode = 80 And eventArgs.shift = 2 Then
        End If
    End Sub
    Private Sub MSHFlexGrid1_KeyPressEvent(ByVal eventSender As System.Object, ByVal eventArgs As AxMSHierarchicalFlexGridLib.DMSHFlexGridEvents_KeyPressEvent) Handles MSHFlexGrid1.KeyPressEvent
        On Error Resume Next
        Dim tampgrid As Object
        Dim As17, As18, As19 As Object
        ' Key 13 is Enter. The handler moves to row 1 and toggles that cell's back colour.
        If eventArgs.keyAscii = 13 Then
            As19 = As19 + 1
            As18 = MSHFlexGrid1.Col
            As17 = MSHFlexGrid1.Row
            tampgrid(As19, As18) = MSHFlexGrid1.TextMatrix(1, 1)
            MSHFlexGrid1.Row = 1
            ' The toggle runs only between red and white (OLE 16777215): red turns white, white
            ' turns red, and any other colour is left unchanged.
            If MSHFlexGrid1.CellBackColor.Equals(Color.Red) Then
                MSHFlexGrid1.CellBackColor = ColorTranslator.FromOle(16777215)

            Else
                If ColorTranslator.ToOle(MSHFlexGrid1.CellBackColor) = 16777215 Then
                    MSHFlexGrid1.CellBackColor = System.Drawing.Color.Red
                End If
            End If
        End If
    End Sub

    Private Sub MSHFlexGrid1_MouseDownEvent(ByVal eventSender As System.Object, ByVal eventArgs As AxMSHierarchicalFlexGridLib.DMSHFlexGridEvents_MouseDownEvent) Handles MSHFlexGrid1.MouseDownEvent
        On Error Resume Next
        ' Only a left-button press (button 1) on the header row (row 0) starts a drag.
        If eventArgs.button = 1 And MSHFlexGrid1.MouseRow = 0 Then
            MSHFlexGrid1.AllowDrop = True
            ' The column is kept in the form-level intDragColumn and also sent as text in the drag
            ' data. AllowDrop is set just before so the grid can accept its own drop.
            intDragColumn = MSHFlexGrid1.MouseCol
            'Begin a drag operation.
            MSHFlexGrid1.DoDragDrop(intDragColumn.ToString, DragDropEffects.Scroll Or DragDropEffects.Copy)
        End If
    End Sub
    ''' <summary>
    ''' Same flow as the monthly target handler, using MR_TargetPartyReport_mAIN as the report
    ''' method.
    ''' </summary>
    Private Sub OutletTargetVsAchievementToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles OutletTargetVsAchievementToolStripMenuItem.Click
        On Error Resume Next
        Dim arr As Object
        Dim i As Object
        Dim j As Object
        Dim dt1 As Date
        Dim dt2 As Date
        dt1 = pms.cdt1
        dt2 = pms.cdt2
        Dim objReportNet As New PmsMGTReportNet4.PmsMGTReportNet4
        Dim obj As New Form111
        Dim objtemp As New Form111
        If NewWinFlag > 0 Then
            obj = objtemp
            pms.retval2 = objReportNet.MR_TargetPartyReport_mAIN(obj, pms.ADOStrcnn, pms.UseReportDateUniv, dt1, dt2, dispstack, pms.DispRecord, pms.LoginOperator, String.Empty, String.Empty, 0)
            arr = pms.retval2.Item("2")
            For i = LBound(arr, 1) To UBound(arr, 1)
                For j = LBound(arr, 2) To UBound(arr, 2)
                    pms.DispRecord(i, j) = arr(i, j)
                Next j
            Next i
            objtemp.MSHFlexGrid1.Focus()
        Else
            pms.Form111Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            pms.retval2 = objReportNet.MR_TargetPartyReport_mAIN(Me, pms.ADOStrcnn, pms.UseReportDateUniv, dt1, dt2, dispstack, pms.DispRecord, pms.LoginOperator, String.Empty, String.Empty, 0)
            arr = pms.retval2.Item("2")
            For i = LBound(arr, 1) To UBound(arr, 1)
                For j = LBound(arr, 2) To UBound(arr, 2)
                    pms.DispRecord(i, j) = arr(i, j)
                Next j
            Next i
            MSHFlexGrid1.Focus()
        End If
        dispstack = pms.retval2.Item("1")
        Dim dsr, spr() As String
        Dim incrval As Integer
        incrval = pms.retval2.Item("1")
        dsr = pms.DispRecord(incrval, 0)
        spr = Split(dsr, "|PMS|")
        dt1 = pms.DispRecord(incrval, spr(1))
        dt2 = pms.DispRecord(incrval, spr(1) + 1)
        pms.cdt1 = dt1
        pms.cdt2 = dt2
        Sk_ModSplitgrid.JK_SettingDisplayBoard(Me, 0)

    End Sub
    ''' <summary>
    ''' Same flow as the monthly target handler, using SalesAnalysisAsmProduct_Main as the report
    ''' method.
    ''' </summary>
    Private Sub mnumgtcriticalmsrperformancecopymonthly_Click(sender As Object, e As EventArgs) Handles mnumgtcriticalmsrperformancecopymonthly.Click
        On Error Resume Next
        Dim arr As Object
        Dim i As Object
        Dim j As Object
        Dim dt1 As Date
        Dim dt2 As Date
        dt1 = pms.cdt1
        dt2 = pms.cdt2
        Dim objReportNet As New PmsMGTReportNet4.PmsMGTReportNet4
        Dim obj As New Form111
        Dim objtemp As New Form111
        If NewWinFlag > 0 Then
            obj = objtemp
            pms.retval2 = objReportNet.SalesAnalysisAsmProduct_Main(obj, pms.ADOStrcnn, pms.UseReportDateUniv, dt1, dt2, dispstack, pms.DispRecord, pms.LoginOperator, String.Empty, String.Empty, 0)
            arr = pms.retval2.Item("2")
            For i = LBound(arr, 1) To UBound(arr, 1)
                For j = LBound(arr, 2) To UBound(arr, 2)
                    pms.DispRecord(i, j) = arr(i, j)
                Next j
            Next i
            objtemp.MSHFlexGrid1.Focus()
        Else
            pms.Form111Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            pms.retval2 = objReportNet.SalesAnalysisAsmProduct_Main(Me, pms.ADOStrcnn, pms.UseReportDateUniv, dt1, dt2, dispstack, pms.DispRecord, pms.LoginOperator, String.Empty, String.Empty, 0)
            arr = pms.retval2.Item("2")
            For i = LBound(arr, 1) To UBound(arr, 1)
                For j = LBound(arr, 2) To UBound(arr, 2)
                    pms.DispRecord(i, j) = arr(i, j)
                Next j
            Next i
            MSHFlexGrid1.Focus()
        End If
        dispstack = pms.retval2.Item("1")
        Dim dsr, spr() As String
        Dim incrval As Integer
        incrval = pms.retval2.Item("1")
        dsr = pms.DispRecord(incrval, 0)
        spr = Split(dsr, "|PMS|")
        dt1 = pms.DispRecord(incrval, spr(1))
        dt2 = pms.DispRecord(incrval, spr(1) + 1)
        pms.cdt1 = dt1
        pms.cdt2 = dt2
        Sk_ModSplitgrid.JK_SettingDisplayBoard(Me, 0)
    End Sub
    ''' <summary>
    ''' ItemCheck fires before the list updates, so e.NewValue carries the state being set. The form
    ''' title is the report name, and the last argument is 1 when an item is being checked and 0
    ''' when it is being unchecked.
    ''' </summary>
    Private Sub ColReportSavedBox_ItemCheck(sender As Object, e As ItemCheckEventArgs) Handles ColReportSavedBox.ItemCheck
        On Error Resume Next
        If e.NewValue = CheckState.Checked Then
            SettingMakeDefault.Enabled = True
        Else
            SettingMakeDefault.Enabled = False
        End If
        If e.NewValue = CheckState.Checked Then
            Dim ab As String
            ab = Me.Text
            Sk_ModSplitgrid.JK_GetReportDefColPosCustomize(ab, MSHFlexGrid1, pms.G_Con, 1, "")
        Else
            Dim ab As String
            ab = Me.Text
            Sk_ModSplitgrid.JK_GetReportDefColPosCustomize(ab, MSHFlexGrid1, pms.G_Con, 0, "")
        End If
    End Sub

    ''' <summary>
    ''' While Make Default is checked, the saved list is disabled so the chosen layout cannot be
    ''' switched.
    ''' </summary>
    Private Sub SettingMakeDefault_Click(sender As Object, e As EventArgs) Handles SettingMakeDefault.Click
        On Error Resume Next
        Dim MakeDefault As Boolean = False
        Dim getcnt As Integer = 0
        If SettingMakeDefault.CheckState = CheckState.Checked Then
            MakeDefault = True
            ColReportSavedBox.Enabled = False
        Else
            MakeDefault = False
            ColReportSavedBox.Enabled = True
        End If
        Dim rs As New ADODB.Recordset
        ' Single quotes in the title are doubled so the name stays inside the SQL literal. The
        ' recordset opens with cursor type 3 and lock type 2 so RecordCount is filled and the
        ' field can be written.
        rs.Open("Select Defaultapply From Report Where reportname = '" & Replace(LTrim(RTrim(Me.Text.Trim)), "'", "''") & "'", pms.G_Con, 3, 2)
        getcnt = rs.RecordCount
        If getcnt > 0 Then
            ' Only the current row, the first match, gets Defaultapply set, and only when a
            ' matching row exists.
            rs.Fields("Defaultapply").Value = MakeDefault
        End If
        If getcnt > 0 Then rs.UpdateBatch(1)
        If getcnt > 0 Then rs.UpdateBatch(1)
        rs.Close()
    End Sub

    ''' <summary>
    ''' Deleting is refused while Make Default is checked, so the default flag is cleared before its
    ''' setting can disappear.
    ''' </summary>
    Private Sub DelSetting_Click(sender As Object, e As EventArgs) Handles DelSetting.Click
        On Error Resume Next
        Dim ColSelect As String = String.Empty
        Dim getcnt As Integer = 0
        If SettingMakeDefault.CheckState = CheckState.Checked Then
            VB.MsgBox("Please unchecked make default setting first. ", MsgBoxStyle.Information, "PMS")
            Exit Sub
        End If
        ' Stops at the first checked item, leaving getcnt at its index. If nothing is checked,
        ' ColSelect stays empty and the handler leaves at the next check.
        For a = 0 To ColReportSavedBox.Items.Count - 1
            getcnt = a
            If ColReportSavedBox.GetItemChecked(a) Then
                ColSelect = ColReportSavedBox.Items(a).ToString
                Exit For
            End If
        Next
        If ColSelect = "" Then
            VB.MsgBox("Please checked any Saved Setting " & vbCrLf & "to perform delete operation.", MsgBoxStyle.Information, "PMS")
            Exit Sub
        End If
        If VB.MsgBox("Delete selected setting." & Chr(13) & "Are You Sure ?", MsgBoxStyle.Question + MsgBoxStyle.YesNo) = MsgBoxResult.No Then Exit Sub
        ' The item is unchecked before removal so the ItemCheck handler runs and disables Make
        ' Default.
        ColReportSavedBox.SetItemChecked(getcnt, False)
        ColReportSavedBox.Items.RemoveAt(getcnt)
        Dim rs As New ADODB.Recordset
        ' Rows are matched on the saved setting's name, not the form title, with quotes doubled as
        ' in the Make Default handler.
        rs.Open("delete * From Report Where reportname = '" & Replace(LTrim(RTrim(ColSelect.Trim)), "'", "''") & "'", pms.G_Con, 2, -1)
        rs.Close()
        ' Once the last setting is gone, the panel is hidden and its controls reset to their
        ' starting state.
        If ColReportSavedBox.Items.Count = 0 Then
            SettingBox.Visible = False
            ColReportSavedBox.Enabled = True
            ColReportSavedBox.Items.Clear()
            SettingMakeDefault.Enabled = False
            SettingMakeDefault.CheckState = CheckState.Unchecked
        End If
    End Sub

    ''' <summary>
    ''' A title change means another report is shown, so the saved layouts listed for the previous
    ''' report are cleared and the panel is hidden.
    ''' </summary>
    Private Sub Form111_TextChanged(sender As Object, e As EventArgs) Handles Me.TextChanged
        On Error Resume Next
        ColReportSavedBox.Items.Clear()
        SettingBox.Visible = False
        SettingMakeDefault.Enabled = False
        ColReportSavedBox.Enabled = True
    End Sub
End Class
