' Code-behind for a grid report form with an added Analytics entry point. EnsureAnalyticsButton
' creates a toolbar item and a content-panel button once, and both forward clicks to
' AnalyticsController.OpenCurrentAnalytics. Form111Clear resets the controller and the displayed
' report key before blanking MSHFlexGrid1. Other handlers drive the grid: printing through an
' embedded PrintDialog form, sorting, export, checklist shortcuts, and closing, which depends on
' the shared pms drill-down flags and dispstack. On load, the form enables KeyPreview so
' Form111New_KeyDown sees shortcuts first, then widens the grid for screens wider than 800 pixels.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Compatibility.VB6
Partial Friend Class Form111New
    Inherits System.Windows.Forms.Form
    Implements IAnalyticsReportHost

    ''' <summary>
    ''' Safe to call more than once: each control is built only while its field is still Nothing, so
    ''' repeat calls add no duplicate items or handlers. The toolbar separator stays hidden, and
    ''' BtnAnalytics starts hidden until other code shows it.
    ''' </summary>
    Private Sub EnsureAnalyticsButton()
        If ToolStripBtnAnalytics Is Nothing Then
            ToolStripSeparatorAnalytics = New ToolStripSeparator()
            ToolStripSeparatorAnalytics.Name = "ToolStripSeparatorAnalytics"
            ToolStripSeparatorAnalytics.Size = New Size(67, 6)
            ToolStripSeparatorAnalytics.Visible = False

            ToolStripBtnAnalytics = New ToolStripMenuItem()
            ToolStripBtnAnalytics.Enabled = True
            ToolStripBtnAnalytics.Name = "ToolStripBtnAnalytics"
            ToolStripBtnAnalytics.Text = "Analytics"
            ToolStripBtnAnalytics.ToolTipText = "Analytics"
            ToolStripBtnAnalytics.Tag = "analytics"
            ToolStripBtnAnalytics.Font = New Font("Segoe UI", 9.75!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
            ToolStripBtnAnalytics.ForeColor = Color.FromArgb(21, 66, 129)
            ToolStripBtnAnalytics.Size = New Size(67, 45)
            ToolStripBtnAnalytics.Image = CreateAnalyticsIcon()
            ToolStripBtnAnalytics.ImageTransparentColor = Color.Magenta
            ToolStripBtnAnalytics.TextImageRelation = TextImageRelation.ImageAboveText
            ToolStripBtnAnalytics.Visible = True
            AddHandler ToolStripBtnAnalytics.Click, AddressOf ToolStripBtnAnalytics_Click

            ' The separator and item go directly before ToolStripSplitBtnSearch. If that button is
            ' not in ToolBar.Items, they go before the last item, or at index 0 on an empty
            ' toolbar. For example, with 5 items and no search button, insertIndex is 4, so the
            ' separator lands at 4 and the item at 5.
            Dim insertIndex As Integer = ToolBar.Items.IndexOf(ToolStripSplitBtnSearch)
            If insertIndex < 0 Then insertIndex = Math.Max(0, ToolBar.Items.Count - 1)
            ToolBar.Items.Insert(insertIndex, ToolStripSeparatorAnalytics)
            ToolBar.Items.Insert(insertIndex + 1, ToolStripBtnAnalytics)
        End If

        If BtnAnalytics Is Nothing Then
            BtnAnalytics = New Button()
            BtnAnalytics.Name = "BtnAnalytics"
            BtnAnalytics.Text = "Analytics"
            BtnAnalytics.Image = CreateAnalyticsIcon()
            BtnAnalytics.ImageAlign = ContentAlignment.MiddleLeft
            BtnAnalytics.TextImageRelation = TextImageRelation.ImageBeforeText
            BtnAnalytics.TextAlign = ContentAlignment.MiddleCenter
            BtnAnalytics.Padding = New Padding(6, 0, 6, 0)
            BtnAnalytics.BackColor = Color.FromArgb(202, 45, 145)
            BtnAnalytics.ForeColor = Color.White
            BtnAnalytics.FlatStyle = FlatStyle.Popup
            BtnAnalytics.Font = New Font("Arial", 9.75!, FontStyle.Bold)
            ' Placed 38 pixels to the right of Command3 on the same top edge, so moving Command3
            ' in the designer moves this button's position too.
            BtnAnalytics.Location = New Point(Command3.Right + 38, Command3.Top)
            BtnAnalytics.Size = New Size(130, 25)
            BtnAnalytics.TabStop = False
            BtnAnalytics.Visible = False
            AddHandler BtnAnalytics.Click, AddressOf BtnAnalytics_Click
            ToolTip1.SetToolTip(BtnAnalytics, "Generate Analytics preview")
            ToolStripContainer1.ContentPanel.Controls.Add(BtnAnalytics)
            BtnAnalytics.BringToFront()
        End If
    End Sub

    ''' <summary>
    ''' Draws a 24x24 chart glyph: two axis lines, three bars of rising height (6, 10 and 13 pixels
    ''' tall, all ending at y=18) and a trend line over them. Each call returns a new bitmap, so the
    ''' toolbar item and the button never share one image.
    ''' </summary>
    Private Function CreateAnalyticsIcon() As Bitmap
        Dim icon As New Bitmap(24, 24)
        Using g As Graphics = Graphics.FromImage(icon)
            ' The magenta fill matches the ImageTransparentColor set on the toolbar item, so the
            ' background disappears there.
            g.Clear(Color.Magenta)
            g.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
            Using axisPen As New Pen(Color.FromArgb(21, 66, 129), 2)
                g.DrawLine(axisPen, 4, 19, 21, 19)
                g.DrawLine(axisPen, 4, 19, 4, 4)
            End Using
            Using barBrush As New SolidBrush(Color.FromArgb(38, 132, 218))
                g.FillRectangle(barBrush, 7, 12, 3, 6)
            End Using
            Using barBrush As New SolidBrush(Color.FromArgb(47, 174, 85))
                g.FillRectangle(barBrush, 12, 8, 3, 10)
            End Using
            Using barBrush As New SolidBrush(Color.FromArgb(242, 142, 43))
                g.FillRectangle(barBrush, 17, 5, 3, 13)
            End Using
            Using trendPen As New Pen(Color.FromArgb(21, 66, 129), 1.6F)
                g.DrawLines(trendPen, New Point() {
                                New Point(7, 10),
                                New Point(12, 7),
                                New Point(17, 4),
                                New Point(21, 6)
                            })
            End Using
        End Using

        Return icon
    End Function

    Private Sub ToolStripBtnAnalytics_Click(sender As Object, e As EventArgs)
        AnalyticsController.OpenCurrentAnalytics()
    End Sub

    Private Sub BtnAnalytics_Click(sender As Object, e As EventArgs)
        AnalyticsController.OpenCurrentAnalytics()
    End Sub

    ''' <summary>
    ''' Routes the key to the separate window when NewWinFlag is positive and a form was passed.
    ''' Otherwise it falls back to this form. Passing Nothing with NewWinFlag set still updates this
    ''' form.
    ''' </summary>
    Private Sub SetDisplayedAnalyticsReportKey(newWindowForm As Form111New, reportKey As String)
        Dim targetForm As Form111New = Me
        If NewWinFlag > 0 AndAlso newWindowForm IsNot Nothing Then
            targetForm = newWindowForm
        End If
        targetForm.SetAnalyticsReportKey(reportKey)
    End Sub

    ''' <summary>
    ''' Errors are ignored, so a failing controller reset does not stop the grid from being cleared.
    ''' The report key is emptied before the grid so no stale analytics key outlives the data.
    ''' </summary>
    Private Sub Form111Clear()
        On Error Resume Next
        AnalyticsController.Reset()
        SetAnalyticsReportKey(String.Empty)
        Dim j As Integer
        Dim i As Integer
        ' Blanks every cell before shrinking to 2 rows and clearing the structure. A 10x4 grid
        ' gets 40 cell writes first.
        For i = 0 To MSHFlexGrid1.Rows - 1
            For j = 0 To MSHFlexGrid1.Cols - 1
                MSHFlexGrid1.set_TextMatrix(i, j, "")
            Next j
        Next i

        MSHFlexGrid1.Rows = 2
        MSHFlexGrid1.ClearStructure()

    End Sub


    ''' <summary>
    ''' Shared by Combo1 and ComboBox1. While Combo2 is visible, any key just moves focus there and
    ''' no grid work happens.
    ''' </summary>
    Private Sub Combo1_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Combo1.KeyPress, ComboBox1.KeyPress
        On Error Resume Next
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        If Combo2.Visible = True Then
            Combo2.Focus()
        Else
            If KeyAscii = 13 Then
                ' Enter first empties the grid. The Menu_Renamed branches that follow do nothing
                ' for any listed value, so the grid is then left with its reset rows.
                MSHFlexGrid1.ClearStructure()
                MSHFlexGrid1.Rows = 2
                If pms.Menu_Renamed = 11498 Then
                ElseIf pms.Menu_Renamed = 11193 Then
                ElseIf pms.Menu_Renamed = 20592 Then
                ElseIf pms.Menu_Renamed = 1111 Then
                ElseIf pms.Menu_Renamed = 1112 Then
                ElseIf pms.Menu_Renamed = 1113 Then
                ElseIf pms.Menu_Renamed = 1115 Then
                ElseIf pms.Menu_Renamed = 1123 Then
                ElseIf pms.Menu_Renamed = 1126 Then
                ElseIf pms.Menu_Renamed = 1129 Then
                ElseIf pms.Menu_Renamed = 1134 Then
                ElseIf pms.Menu_Renamed = 1136 Then
                ElseIf pms.Menu_Renamed = 1137 Then
                ElseIf pms.Menu_Renamed = 1139 Then
                ElseIf pms.Menu_Renamed = 1140 Then
                ElseIf pms.Menu_Renamed = 1142 Then
                ElseIf pms.Menu_Renamed = 1143 Then
                ElseIf pms.Menu_Renamed = 1145 Then
                ElseIf pms.Menu_Renamed = 1146 Then
                ElseIf pms.Menu_Renamed = 1148 Then
                ElseIf pms.Menu_Renamed = 1151 Then
                ElseIf pms.Menu_Renamed = 1152 Then
                ElseIf pms.Menu_Renamed = 1154 Then
                ElseIf pms.Menu_Renamed = 1155 Then
                ElseIf pms.Menu_Renamed = 1156 Then
                ElseIf pms.Menu_Renamed = 1158 Then
                ElseIf pms.Menu_Renamed = 1159 Then
                ElseIf pms.Menu_Renamed = 1161 Then
                ElseIf pms.Menu_Renamed = 1169 Then
                ElseIf pms.Menu_Renamed = 1170 Then
                ElseIf pms.Menu_Renamed = 1172 Then
                ElseIf pms.Menu_Renamed = 1173 Then
                ElseIf pms.Menu_Renamed = 1175 Then
                ElseIf pms.Menu_Renamed = 1176 Then
                ElseIf pms.Menu_Renamed = 1177 Then
                ElseIf pms.Menu_Renamed = 1179 Then
                ElseIf pms.Menu_Renamed = 2061 Then
                ElseIf pms.Menu_Renamed = 8601 Then
                ElseIf pms.Menu_Renamed = 9600 Then
                ElseIf pms.Menu_Renamed = 9700 Then
                ElseIf pms.Menu_Renamed = 9601 Then
                ElseIf pms.Menu_Renamed = 9602 Then
                ElseIf pms.Menu_Renamed = 2063 Then
                ElseIf pms.Menu_Renamed = 2065 Then
                ElseIf pms.Menu_Renamed = 20522 Then
                ElseIf pms.Menu_Renamed = 11777 Then
                ElseIf pms.Menu_Renamed = 11779 Then
                ElseIf pms.Menu_Renamed = 11780 Then
                ElseIf pms.Menu_Renamed = 11781 Then
                ElseIf pms.Menu_Renamed = 321 Then
                ElseIf pms.Menu_Renamed = 322 Then
                ElseIf pms.Menu_Renamed = 323 Then
                ElseIf pms.Menu_Renamed = 2072 Then
                ElseIf pms.Menu_Renamed = 2071 Then
                ElseIf pms.Menu_Renamed = -9998 Then
                ElseIf pms.Menu_Renamed = -9999 Then
                ElseIf pms.Menu_Renamed = 1170 Then
                ElseIf pms.Menu_Renamed = 1169 Then
                ElseIf pms.Menu_Renamed = 1171 Then
                End If
                ' After the reset Rows is 2, so this normally puts the cursor on the first data
                ' row, column 0, and focuses the grid.
                If MSHFlexGrid1.Rows > 1 Then
                    MSHFlexGrid1.Row = 1
                    MSHFlexGrid1.Col = 0
                    MSHFlexGrid1.Focus()
                End If
            End If
        End If
        ' The key is written back from KeyAscii. A value of 0 marks the key as handled so the
        ' control does not receive it.
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub
    Private Sub Combo2_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Combo2.KeyPress
        On Error Resume Next
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)

        ' stItem is declared here without a value, so these comparisons depend only on how a
        ' Nothing Object compares under Option Strict Off.
        If KeyAscii = 13 Then
            Dim stItem As Object
            If stItem = 15555 Then
                Combo2.Visible = False
            ElseIf stItem = -9999 Then
                If Len(LTrim(RTrim(Combo2.Text))) = 0 Then
                    List1.Visible = True
                Else
                End If
            End If
        End If
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Shared by Command1 and btnClose. In drill-down mode the click steps back one display level
    ''' via UpLoadStack and decrements dispstack while it is positive. Because chkvar ends up True
    ''' on that path, the form closes only on a click made while drildownvar and chkvar are already
    ''' both False. For example, drildownvar True with dispstack 0 clears both flags, then sets
    ''' chkvar True, so that click leaves the form open and the next click closes it.
    ''' </summary>
    Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click, btnClose.Click
        On Error Resume Next
        If pms.drildownvar Then
            If dispstack = 0 Then
                pms.drildownvar = False
                pms.chkvar = False
            Else
            End If
            pms.checkUpLoadStack = UpLoadStack()
            If dispstack > 0 Then
                dispstack = dispstack - 1
            Else

            End If
            pms.chkvar = True
        End If

        ' Closing also resets pms.MenuDisp to 0, which the print and export paths set to 1000.
        If pms.chkvar = False And pms.drildownvar = False Then Combo1.Visible = False : Me.Close() : pms.MenuDisp = 0
    End Sub

    ''' <summary>
    ''' Shared by Command2 and ToolStripBtnPrint. If a PrintDialog form is already embedded in the
    ''' content panel, the click is ignored, so only one print panel exists at a time.
    ''' </summary>
    Private Sub Command2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command2.Click, ToolStripBtnPrint.Click
        Dim col1, row1 As Integer
        On Error Resume Next
        If ToolStripContainer1.ContentPanel.Controls.OfType(Of PrintDialog)().Any() Then Exit Sub
        On Error Resume Next
        pms.MenuDisp = 1000
        row1 = MSHFlexGrid1.Row
        ' col1 holds RowSel, not a column, so Label15 receives the last selected row and Label14
        ' the current row.
        col1 = MSHFlexGrid1.RowSel
        Dim ptemp As New PrintDialog()
        ptemp.Label14.Text = CStr(row1)
        ptemp.Label15.Text = CStr(col1)
        ptemp.PTempFormforPrint = MSHFlexGrid1
        ptemp.lblTitle.Text = Label3.Text

        ' TopLevel must be False before the form can be added as a child of ContentPanel.
        ' BringToFront then keeps it above the grid.
        ptemp.TopLevel = False
        ptemp.TopMost = True
        ToolStripContainer1.ContentPanel.Controls.Add(ptemp)
        ptemp.BringToFront()
        ptemp.Show()
    End Sub

    ''' <summary>
    ''' Runs only while the right panel is hidden, so repeated clicks do not keep shrinking the grid
    ''' by ToolBar.Width.
    ''' </summary>
    Private Sub Command3_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command3.Click
        On Error Resume Next
        If ToolStripContainer1.RightToolStripPanel.Visible = False Then
            MSHFlexGrid1.Width = MSHFlexGrid1.Width - ToolBar.Width
            Label3.Width = MSHFlexGrid1.Width
            ToolStripContainer1.RightToolStripPanel.Visible = True
            MSHFlexGrid1.Focus()
        End If
    End Sub
    ''' <summary>
    ''' With a single-row selection, the sort range is stretched from the current row to Rows - 3.
    ''' Columns with alignment 7 get sort code 3 or 4, and others get 5 or 6. OptionButton1 picks
    ''' the first code of each pair and OptionButton2 the second. If neither is checked, SortType
    ''' stays 0.
    ''' </summary>
    Private Sub Command7_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command7.Click
        On Error Resume Next
        Dim TypeSort As Object = MSHFlexGrid1.get_ColAlignment(MSHFlexGrid1.Col)
        If MSHFlexGrid1.RowSel = MSHFlexGrid1.Row Then MSHFlexGrid1.RowSel = MSHFlexGrid1.Rows - 3
        Dim SortType As Short
        If TypeSort = 7 Then
            If OptionButton1.Checked = True Then
                SortType = 3
            ElseIf OptionButton2.Checked = True Then
                SortType = 4
            End If
        Else
            If OptionButton1.Checked = True Then
                SortType = 5
            ElseIf OptionButton2.Checked = True Then
                SortType = 6
            End If

        End If
        MSHFlexGrid1.Sort = SortType

    End Sub

    ''' <summary>
    ''' KeyPreview is set in Form111New_Load, so these shortcuts fire before the focused control
    ''' sees the key. Ctrl+Shift+A is tested first and suppressed, so no control ever receives it.
    ''' </summary>
    Private Sub Form111New_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        On Error Resume Next
        If eventArgs.Control AndAlso eventArgs.Shift AndAlso eventArgs.KeyCode = Keys.A Then
            BtnAnalytics_Click(BtnAnalytics, EventArgs.Empty)
            eventArgs.Handled = True
            eventArgs.SuppressKeyPress = True
        ElseIf eventArgs.KeyCode = System.Windows.Forms.Keys.F12 Then
            pms.MenuDisp = 1000
            Dim row1, col1 As Object
            row1 = MSHFlexGrid1.Row
            col1 = MSHFlexGrid1.RowSel
            ' F12 uses the default PrintDialog instance, not the embedded one that Command2_Click
            ' creates.
            PrintDialog.Show()
            PrintDialog.Label14.Text = CStr(row1)
            PrintDialog.Label15.Text = CStr(col1)
        ElseIf eventArgs.Control And eventArgs.KeyCode = System.Windows.Forms.Keys.F9 Then
            pms.MenuDisp = 1000
            Dim resArr() As DataRow
            Dim Flag As Integer = 0
            ' Ctrl+F9 exports the grid. The company-info variant is used only when at least one
            ' parameter row matches the filter.
            resArr = KbModCommonForAll.GetParameter2DataTable("FieldName1=ucase('ExportToExcelWithCompanyInfo') AND FieldValue1>0", False, 0, False)
            Flag = resArr.Length
            If Flag = 0 Then
                DateFormatDll.Module1.ExportToExcel(MSHFlexGrid1)
            Else
                DateFormatDll.Module1.ExportToExcelWithCompInfo(MSHFlexGrid1, pms.Mytable1000)
            End If
        ElseIf eventArgs.KeyCode = System.Windows.Forms.Keys.F8 Then
            pms.Menu1500 = 1006
        ElseIf eventArgs.Shift And eventArgs.KeyCode = System.Windows.Forms.Keys.F4 Then
            FrmCalc.ShowDialog()
        End If
    End Sub

    Private Sub List1_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles List1.KeyDown
        On Error Resume Next
        Dim KeyCode As Short = eventArgs.KeyCode
        ' Dividing KeyData by &H10000 leaves the modifier bits: Shift gives 1, Control 2, Alt 4.
        ' For example, Ctrl+F3 is &H20000 + &H72, which yields 2. Ctrl+Shift+F3 yields 3 and
        ' matches no branch.
        Dim Shift As Short = eventArgs.KeyData \ &H10000

        Dim i As Object
        If KeyCode = System.Windows.Forms.Keys.F3 And Shift = 1 Then 'shift + F3
            For i = 0 To List1.Items.Count - 1 'uncheck all items
                ' Each loop also moves SelectedIndex through every item, so the selection ends on
                ' the last entry.
                List1.SelectedIndex = i
                If List1.GetItemChecked(i) = True Then
                    List1.SetItemChecked(i, False)
                End If
            Next
        ElseIf KeyCode = System.Windows.Forms.Keys.F3 And Shift = 0 Then 'F3
            For i = 0 To List1.Items.Count - 1 'check all items
                List1.SelectedIndex = i
                List1.SetItemChecked(i, True)
            Next
        ElseIf KeyCode = System.Windows.Forms.Keys.F3 And Shift = 2 Then 'ctrl + F3
            For i = 0 To List1.Items.Count - 1 'invert checked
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
        On Error Resume Next
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)

        If KeyAscii = 13 Then
            Dim stItem As Object
            If stItem = -9999 Then
            End If
        End If
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Builds the favorite and frequent menus. Errors are ignored, so a failure here does not block
    ''' Form111New_Load.
    ''' </summary>
    Private Sub LoadMenujk()
        On Error Resume Next
        MakeFavoriteMenujk(mnuFavorite, mnuFav1, Me)
        MakeFrequentMenujk(mnuFrequent, mnuFre1, Me, True, 0)
    End Sub
    Private Sub Form111New_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        On Error Resume Next
        Dim uperContX As Double
        Dim fact_x As Object
        LoadMenujk()
        ' The MDI parent title gets the company name from the companyinfo field of pms.Mytable1000
        ' in parentheses.
        pms.MDIForm1.Text = My.Application.Info.Title & " ( " + pms.Mytable1000.Fields("companyinfo").Value + " )"
        GrdPrint = 0
        Me.KeyPreview = True
        Call VerifyListOfMenuOnForm111(Me)
        ' Operator-specific menu rights are applied only when jk_Return_Group returns a nonzero
        ' group for LoginOperator.
        If jk_Return_Group(LoginOperator) <> 0 Then
            Call PmsUserRightsNet4.Sk_ModOperator.SK_LoadOperatorMenu(LoginOperator, Me, G_Con)
        End If
        SetAnalyticsReportKey(String.Empty)

        ' Each side converts screen pixels to twips and back, giving the width and height in
        ' pixels. And binds tighter than Or, so the grid is widened when both sides differ from
        ' 800x600 or the width exceeds 800.
        If PixelsToTwipsX(System.Windows.Forms.Screen.PrimaryScreen.Bounds.Width) / TwipsPerPixelX <> 800 And PixelsToTwipsY(System.Windows.Forms.Screen.PrimaryScreen.Bounds.Height) / TwipsPerPixelY <> 600 Or PixelsToTwipsX(System.Windows.Forms.Screen.PrimaryScreen.Bounds.Width) / TwipsPerPixelX > 800 Then

            fact_x = PixelsToTwipsX(System.Windows.Forms.Screen.PrimaryScreen.Bounds.Width) / TwipsPerPixelX
            ' uperContX is the width's percentage above 800. At 1280 pixels it is 160 - 100 = 60,
            ' so a 1000-wide grid becomes 1000 + 600 - ToolBar.Width.
            uperContX = (fact_x * 100) / 800
            uperContX = uperContX - 100
            MSHFlexGrid1.Width = MSHFlexGrid1.Width + ((MSHFlexGrid1.Width * uperContX) / 100) - ToolBar.Width

        End If
        ' Runs after the grid width change, so it operates on the already widened grid.
        Call asResizeForm(Me, True, 0, 0)

    End Sub
    ''' <summary>
    ''' Only the right button opens PopupMenuForm11, shown at the click point relative to
    ''' ToolStripContainer1.
    ''' </summary>
    Private Sub ToolStripContainer1_ContentPanel_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ToolStripContainer1.MouseDown
        If e.Button = System.Windows.Forms.MouseButtons.Right Then
            PopupMenuForm11.Visible = True
            PopupMenuForm11.Show(ToolStripContainer1, e.Location)
        End If
    End Sub

End Class
