' Handles keyboard and button input for a report form whose results sit in a flex grid. Pressing
' Enter in Combo1 or Combo2 clears the form and resets the grid to two rows by two columns, then
' branches on the shared Menu_Renamed code. Some codes show Combo2 and rewrite Menu_Renamed, so
' the next Enter in Combo2 follows a different branch. The close, print, sort and toolbar buttons
' act on the same grid, and Close steps back through a drill-down stack before it lets the form
' close. Every handler uses On Error Resume Next, so a failing step is skipped and the next one
' runs.
Option Strict Off
Option Explicit On
Imports ADODB
Imports Microsoft.VisualBasic.Compatibility
Imports DateFormatDll
Partial Friend Class Extra1New
    Inherits System.Windows.Forms.Form
    Implements IAnalyticsReportHost

    Public WithEvents mnuFavorite As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuFrequent As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuFre1 As System.Windows.Forms.ToolStripMenuItem

    ''' <summary>
    ''' Creates the controller on the first read and caches it in _analyticsController, so every
    ''' later caller shares the one instance built with this form as its host.
    ''' </summary>
    Private ReadOnly Property AnalyticsController As AnalyticsReportHostController
        Get
            If (_analyticsController Is Nothing) Then
                _analyticsController = New AnalyticsReportHostController(Me)
            End If
            Return _analyticsController
        End Get
    End Property

    Public ReadOnly Property CurrentAnalyticsReportKey As String
        Get
            ' Reads through the lazy property, so asking for the key builds the controller if
            ' nothing has built it yet.
            Return AnalyticsController.CurrentReportKey
        End Get
    End Property

    Private Sub Combo1_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Combo1.KeyPress
        ' Asc of the typed character gives its code, and 13 is Enter. KeyAscii is never changed in
        ' this handler, so the check at the end marks the event handled only when a NUL character
        ' arrived.
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        On Error Resume Next
        ' While Combo2 is showing, any key in Combo1 only moves focus to Combo2, so Enter there
        ' does not repeat the reset below.
        If Combo2.Visible = True Then
            Combo2.Focus()
        ElseIf KeyAscii = 13 Then
            Extra1Clear()
            ' The grid is stripped and rebuilt at 2 rows by 2 columns before any branch runs, so
            ' every Enter starts from a grid with one empty data row.
            MSHFlexGrid1.ClearStructure()
            MSHFlexGrid1.Rows = 2
            MSHFlexGrid1.Cols = 2
            ' Most codes have no body and fall through to the grid-focus step. Codes 9901, 9902
            ' and 9905 show Combo2 and change the code to 8881, 8882 and 8885, so Combo2's Enter
            ' handler later sees the new value. Code -9999 shows Combo2 but keeps its value.
            If Menu_Renamed = 11498 Then
            ElseIf Menu_Renamed = 1111 Then

            ElseIf Menu_Renamed = 1112 Then

            ElseIf Menu_Renamed = 1113 Then

            ElseIf Menu_Renamed = 1115 Then

            ElseIf Menu_Renamed = 1135 Then

            ElseIf Menu_Renamed = 1137 Then

            ElseIf Menu_Renamed = 1141 Then

            ElseIf Menu_Renamed = 1142 Then

            ElseIf Menu_Renamed = 1143 Then

            ElseIf Menu_Renamed = 1145 Then

            ElseIf Menu_Renamed = 1148 Then

            ElseIf Menu_Renamed = 1151 Then

            ElseIf Menu_Renamed = 1152 Then

            ElseIf Menu_Renamed = 1153 Then

            ElseIf Menu_Renamed = 1154 Then

            ElseIf Menu_Renamed = 1155 Then

            ElseIf Menu_Renamed = 1156 Then

            ElseIf Menu_Renamed = 1158 Then

            ElseIf Menu_Renamed = 1161 Then

            ElseIf Menu_Renamed = 1166 Then
            ElseIf Menu_Renamed = 1171 Then
            ElseIf Menu_Renamed = 1172 Then
            ElseIf Menu_Renamed = 1173 Then
            ElseIf Menu_Renamed = -1173 Then
            ElseIf Menu_Renamed = 1176 Then

            ElseIf Menu_Renamed = 11811 Then

            ElseIf Menu_Renamed = 11609 Then
            ElseIf Menu_Renamed = 11616 Then
            ElseIf Menu_Renamed = 1182 Then
            ElseIf Menu_Renamed = 1184 Then
            ElseIf Menu_Renamed = 9901 Then
                Combo2.Visible = True
                Combo2.Focus()
                Menu_Renamed = 8881
                ' Leaving here skips the grid-focus step, so focus stays in Combo2.
                Exit Sub
            ElseIf Menu_Renamed = 9902 Then
                Combo2.Visible = True
                Combo2.Focus()
                Menu_Renamed = 8882
                Exit Sub

            ElseIf Menu_Renamed = 9903 Then
                MsgBox("Under Developmenet")
                Exit Sub
            ElseIf Menu_Renamed = 9904 Then

            ElseIf Menu_Renamed = 9905 Then
                Combo2.Visible = True
                Combo2.Focus()
                Menu_Renamed = 8885
                Exit Sub
            ElseIf Menu_Renamed = 1191 Then
            ElseIf Menu_Renamed = 1192 Then
            ElseIf Menu_Renamed = 8601 Then
            ElseIf Menu_Renamed = 9600 Then
            ElseIf Menu_Renamed = 9700 Then
            ElseIf Menu_Renamed = 9601 Then
            ElseIf Menu_Renamed = 9602 Then
            ElseIf Menu_Renamed = 9604 Then
            ElseIf Menu_Renamed = 2065 Then
            ElseIf Menu_Renamed = 20522 Then
            ElseIf Menu_Renamed = 321 Then
            ElseIf Menu_Renamed = 322 Then
            ElseIf Menu_Renamed = 323 Then
            ElseIf Menu_Renamed = 2072 Then
            ElseIf Menu_Renamed = 2071 Then
            ElseIf Menu_Renamed = 2110 Then
            ElseIf Menu_Renamed = 2111 Then
            ElseIf Menu_Renamed = -9995 Then
            ElseIf Menu_Renamed = -9996 Then
            ElseIf Menu_Renamed = -9997 Then
            ElseIf Menu_Renamed = -9998 Then
            ElseIf Menu_Renamed = -9999 Then
                ' This branch neither changes Menu_Renamed nor exits, so Combo2's handler sees
                ' -9999. The grid-focus step below still runs and takes focus from Combo2, because
                ' Rows is 2.
                Combo2.Visible = True
                Combo2.Focus()
            ElseIf Menu_Renamed = -1150 Then
            ElseIf Menu_Renamed = -1157 Then
            ElseIf Menu_Renamed = -1158 Then
            ElseIf Menu_Renamed = -1159 Then
            ElseIf Menu_Renamed = -1160 Then
            ElseIf Menu_Renamed = -1161 Then
            ElseIf Menu_Renamed = -1165 Then
            ElseIf Menu_Renamed = -1166 Then
            ElseIf Menu_Renamed = -1167 Then
            ElseIf Menu_Renamed = -1168 Then
            ElseIf Menu_Renamed = -1169 Then
            ElseIf Menu_Renamed = -1170 Then
            ElseIf Menu_Renamed = -1171 Then
            ElseIf Menu_Renamed = -1195 Then
            ElseIf Menu_Renamed = -1196 Then
            ElseIf Menu_Renamed = -1163 Then
            ElseIf Menu_Renamed = -1164 Then
            ElseIf Menu_Renamed = -170 Then
            End If
            ' Rows was set to 2 above, so this holds unless a branch changed it. It puts the
            ' cursor on the first data row at column 0 and gives the grid focus.
            If MSHFlexGrid1.Rows > 1 Then
                MSHFlexGrid1.Row = 1
                MSHFlexGrid1.Col = 0
                MSHFlexGrid1.Focus()
            End If
        End If
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub
    Private Sub Combo2_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Combo2.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        On Error Resume Next
        ' Enter resets the form and grid the same way Combo1 does, then goes on with the branch
        ' chosen by the code Combo1 left in Menu_Renamed.
        If KeyAscii = 13 Then
            Extra1Clear()
            MSHFlexGrid1.ClearStructure()
            MSHFlexGrid1.Rows = 2
            MSHFlexGrid1.Cols = 2
            If Menu_Renamed = 15555 Then
                ' Hiding Combo2 means Combo1's next key press is no longer redirected to it.
                Combo2.Visible = False


            ElseIf Menu_Renamed = -9999 Then
                ' For -9999, a blank or all-space entry opens List1 for choosing items; a
                ' non-blank entry does nothing further here.
                If Len(LTrim(RTrim(Combo2.Text))) = 0 Then
                    List1.Visible = True
                    List1.Focus()
                Else

                End If
            ElseIf Menu_Renamed = 8881 Then

            ElseIf Menu_Renamed = 8882 Then
            End If
        End If
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub
    Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnClose.Click
        On Error Resume Next
        ' In drill-down mode, Close steps back one level instead of closing. At depth 0 it first
        ' clears both flags. It then pops a level with UpLoadStack, lowers DispStack when it is
        ' positive, and sets chkvar back to True.
        If drildownvar = True Then
            If DispStack = 0 Then
                drildownvar = False
                chkvar = False
            End If
            checkUpLoadStack = UpLoadStack()
            If DispStack > 0 Then DispStack = DispStack - 1
            chkvar = True
        End If
        ' chkvar is set True whenever drildownvar was True on entry, so the form closes only on a
        ' click that starts outside drill-down mode with chkvar already False. Example: with
        ' DispStack at 0, drildownvar is cleared but chkvar ends True, so that click leaves the
        ' form open.
        If chkvar = False And drildownvar = False Then
            Combo1.Visible = False
            Me.Close()
            MenuDisp = 0
        End If
    End Sub
    Private Sub Command2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ToolStripBtnPrint.Click
        On Error Resume Next
        ' Only one embedded print dialog is allowed; if one is already hosted in the content
        ' panel, the click is ignored.
        If ToolStripContainer1.ContentPanel.Controls.OfType(Of PrintDialog)().Any Then
            Exit Sub
        End If
        On Error Resume Next
        MenuDisp = 20000
        ' The current row and the end of the selection are captured before the dialog opens and
        ' passed to it as the text of two labels.
        Dim savemenunew As Object = MSHFlexGrid1.Row
        Dim savemenunew1 As Object = MSHFlexGrid1.RowSel
        Dim PrintDialog1 = New PrintDialog()
        PrintDialog1.Label14.Text = savemenunew
        PrintDialog1.Label15.Text = savemenunew1

        PrintDialog1.PTempFormforPrint = MSHFlexGrid1
        PrintDialog1.lblTitle.Text = Label3.Text
        PrintDialog1.lblRK = Label3
        ' TopLevel must be False before the form can be added as a child control of the panel,
        ' where it is shown embedded over the grid.
        PrintDialog1.TopLevel = False
        PrintDialog1.TopMost = True
        ToolStripContainer1.ContentPanel.Controls.Add(PrintDialog1)
        PrintDialog1.BringToFront()
        PrintDialog1.Show()
    End Sub
    Private Sub Command3_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command3.Click
        On Error Resume Next
        If ToolStripContainer1.RightToolStripPanel.Visible = False Then
            ' Runs only while the right panel is hidden, so the grid and title shrink by the
            ' toolbar width once and repeated clicks do not shrink them again.
            MSHFlexGrid1.Width = MSHFlexGrid1.Width - ToolBar.Width
            Label3.Width = MSHFlexGrid1.Width
            ToolStripContainer1.RightToolStripPanel.Visible = True
            MSHFlexGrid1.Focus()
        End If
    End Sub
    Private Sub Command7_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command7.Click
        On Error Resume Next
        Dim j As Object
        Dim k As Short
        ' The current column's alignment chooses the sort code: for alignment 7 the option buttons
        ' give 3 or 4, otherwise 5 or 6. If neither option is checked, k stays 0.
        j = MSHFlexGrid1.ColAlignment(MSHFlexGrid1.Col)
        ' When there is no multi-row selection, the selection is stretched to Rows - 3. Example:
        ' with 20 rows the selection ends at row 17.
        If MSHFlexGrid1.RowSel <> MSHFlexGrid1.Row Then
        Else
            MSHFlexGrid1.RowSel = MSHFlexGrid1.Rows - 3
        End If
        If j = 7 Then
            If OptionButton1.Checked = True Then
                k = 3
            ElseIf OptionButton2.Checked = True Then
                k = 4
            End If
        Else
            If OptionButton1.Checked = True Then
                k = 5
            ElseIf OptionButton2.Checked = True Then
                k = 6
            End If

        End If
        MSHFlexGrid1.Sort = k
    End Sub

    Private Sub Extra1_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        On Error Resume Next
        Dim KeyCode As Short = eventArgs.KeyCode
        ' Ctrl+Shift+A runs the analytics button's handler and suppresses the key, so no control
        ' receives it.
        If eventArgs.Control AndAlso eventArgs.Shift AndAlso KeyCode = System.Windows.Forms.Keys.A Then
            BtnAnalytics_Click(BtnAnalytics, System.EventArgs.Empty)
            eventArgs.Handled = True
            eventArgs.SuppressKeyPress = True
            Exit Sub
        End If
        If KeyCode = System.Windows.Forms.Keys.F12 Then
            MenuDisp = 20000
            Dim savemenunew As Object = MSHFlexGrid1.Row
            Dim savemenunew1 As Object = MSHFlexGrid1.RowSel
            ' F12 shows the default PrintDialog instance as its own window, unlike the print
            ' button, which embeds a new instance.
            PrintDialog.Show()
            PrintDialog.Label14.Text = savemenunew
            PrintDialog.Label15.Text = savemenunew1
            Exit Sub
        ElseIf (eventArgs.Control And KeyCode = System.Windows.Forms.Keys.F9) Then
            MenuDisp = 20000
            Dim obj As Integer = 0
            ' A parameter row with FieldName1 'ExportToExcelWithCompanyInfo' and a positive
            ' FieldValue1 switches to the export that also takes Mytable1000; with no such row,
            ' the plain export runs.
            Dim dr() As DataRow = DirectCast(GetParameter2DataTable("FieldName1='ExportToExcelWithCompanyInfo' AND FieldValue1>0", False, 0, False), DataRow())
            obj = dr.Length
            If obj = 0 Then
                Call ExportToExcel(MSHFlexGrid1)
            Else
                Call ExportToExcelWithCompInfo(MSHFlexGrid1, Mytable1000)
            End If

        ElseIf (eventArgs.Shift And KeyCode = System.Windows.Forms.Keys.F4) Then
            FrmCalc.ShowDialog()
        End If
    End Sub
    Private Sub List1_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles List1.KeyDown
        On Error Resume Next
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim i As Object
        ' Shift+F3 unchecks every item, plain F3 checks every item, and Ctrl+F3 flips each item's
        ' check. Shift is tested first, so Ctrl+Shift+F3 unchecks. Each loop also moves
        ' SelectedIndex, so the last item ends up selected.
        If KeyCode = System.Windows.Forms.Keys.F3 And eventArgs.Shift Then
            For i = 0 To List1.Items.Count - 1
                List1.SelectedIndex = i
                If List1.GetItemChecked(i) = True Then List1.SetItemChecked(i, False)
            Next
            Exit Sub
        ElseIf KeyCode = System.Windows.Forms.Keys.F3 And Not eventArgs.Shift And Not eventArgs.Control Then
            For i = 0 To List1.Items.Count - 1
                List1.SelectedIndex = i
                List1.SetItemChecked(i, True)
            Next
            Exit Sub
        ElseIf KeyCode = System.Windows.Forms.Keys.F3 And eventArgs.Control Then
            For i = 0 To List1.Items.Count - 1
                List1.SelectedIndex = i
                If List1.GetItemChecked(i) = True Then
                    List1.SetItemChecked(i, False)
                Else
                    List1.SetItemChecked(i, True)
                End If
            Next
        End If
    End Sub
    Private Sub List1_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles List1.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        On Error Resume Next
        If KeyAscii = 13 Then
            ' Enter with code -9999 is the only case tested, and its branch does nothing, so the
            ' key passes on unchanged.
            If Menu_Renamed = -9999 Then

            End If
        End If
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub


    ''' <summary>
    ''' Fills the Favorite and Frequent menus through their helpers, passing this form along with
    ''' each parent menu and its item, mnuFav1 or mnuFre1.
    ''' </summary>
    Private Sub LoadMenujk()
        On Error Resume Next
        'Frequent and Favorite
        MakeFavoriteMenujk(mnuFavorite, mnuFav1, Me)
        MakeFrequentMenujk(mnuFrequent, mnuFre1, Me, True, 0)
    End Sub
End Class
