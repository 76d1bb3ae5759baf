' Runs a report window. On load it restores the shared date range from pms.cdt1 and pms.cdt2,
' widens the grid on larger screens, applies the operator's menu rights, and adds an analytics
' toolbar item and button that both hand off to AnalyticsController. Each report menu handler runs
' a PmsSmEssNet report method, either on this form or, when NewWinFlag is positive, on a fresh
' Extra1New. It then copies the returned rows into pms.DispRecord and reads the next date range
' back from them, so the shared pms fields carry dates and rows between runs.
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

Partial Friend Class Extra1New
	Inherits System.Windows.Forms.Form
	Implements IAnalyticsReportHost

#Region "Windows Form Designer generated code "
	''' <summary>
	''' BtnAnalytics has no Handles clause; its Click is wired by AddHandler in
	''' InitializeAnalyticsControls, and only when the field is not Nothing.
	''' </summary>
	Public WithEvents BtnAnalytics As System.Windows.Forms.Button
	Public WithEvents List2 As System.Windows.Forms.CheckedListBox
	Public WithEvents Combo2 As ComboBox
	Public WithEvents Combo1 As ComboBox
	Public WithEvents UseDate2 As System.Windows.Forms.MaskedTextBox
	Public WithEvents UseDate1 As System.Windows.Forms.MaskedTextBox
#End Region

	Private Sub Extra1_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Load
		' With On Error Resume Next, any failing step here is skipped and loading goes on with the
		' next statement.
		On Error Resume Next
		Call LoadMenujk()
		pms.MDIForm1.Text = My.Application.Info.Title & System.Convert.ToString(" ( ") + pms.Mytable1000.Fields("companyinfo").Value + System.Convert.ToString(" )")
		pms.GrdPrint = 0
		Me.KeyPreview = True

		MSHFlexGrid1.Rows = 0
		MSHFlexGrid1.Cols = 0

		' An unparsable cdt1, or the bare midnight time an empty Date turns into, resets both
		' range ends to today in dd/MM/yyyy form.
		If Not IsDate(pms.cdt1) Or pms.cdt1 = "12:00:00 AM" Then
			pms.cdt1 = VB6.Format(Today, "dd/MM/yyyy")
			pms.cdt2 = VB6.Format(Today, "dd/MM/yyyy")
		End If
		UseDate1.Text = pms.cdt1
		UseDate2.Text = pms.cdt2

		' PixelsToTwipsX divided by TwipsPerPixelX gives back plain pixels. And binds tighter than
		' Or, so this reads (width not 800 and height not 600) or width above 800.
		If (VB6.PixelsToTwipsX(System.Windows.Forms.Screen.PrimaryScreen.Bounds.Width) / VB6.TwipsPerPixelX) <> 800 And (VB6.PixelsToTwipsY(System.Windows.Forms.Screen.PrimaryScreen.Bounds.Height) / VB6.TwipsPerPixelY) <> 600 Or (VB6.PixelsToTwipsX(System.Windows.Forms.Screen.PrimaryScreen.Bounds.Width) / VB6.TwipsPerPixelX) > 800 Then
			Dim K8, L8, M8
			K8 = VB6.PixelsToTwipsX(System.Windows.Forms.Screen.PrimaryScreen.Bounds.Width) / VB6.TwipsPerPixelX
			' Example: a 1280-pixel screen gives K8 = 1280, L8 = 128000, M8 = 160, then 60. The
			' grid grows by 60% of its width, less the toolbar width. A width below 800 gives a
			' negative M8 and shrinks the grid.
			L8 = K8 * 100
			M8 = L8 / 800
			M8 = M8 - 100
			MSHFlexGrid1.Width = MSHFlexGrid1.Width + ((MSHFlexGrid1.Width * M8) / 100) - ToolBar.Width
		End If
		Sk_Mod_Req_Globalfunction.asResizeForm(Me, True, 0, 0)
		JK_ModUserRightGlobalfunction.VerifyListOfMenuOnExtra1(Me)

		Dim ReturnValue As Object
		Dim Option_Renamed As Object

		Option_Renamed = jk_Return_Group(pms.LoginOperator)
		ReturnValue = Option_Renamed
		' A nonzero group from jk_Return_Group makes SK_LoadOperatorMenu load that operator's menu
		' onto this form.
		If ReturnValue <> 0 Then
			PmsUserRightsNet4.Sk_ModOperator.SK_LoadOperatorMenu(pms.LoginOperator, Me, pms.G_Con)
		End If
		If NewWinFlag > 0 Then
			PopupMenuOpenNew.Checked = True
		Else
			PopupMenuOpenNew.Checked = False
		End If
		' Runs after the menu-rights calls, so the analytics item is inserted into the toolbar as
		' those calls left it.
		InitializeAnalyticsControls()
		Dim Obj As New PmsSmEssNet.PmsSmEssNet
		Obj.setUseDateInDMY(pms.UseDateInDMY)
	End Sub
	Private Sub InitializeAnalyticsControls()
		' Acts as a run-once guard: a second call finds the menu item already built and adds no
		' duplicate item or handler.
		If ToolStripBtnAnalytics IsNot Nothing Then Return

		' The same bitmap is given to both the toolbar item and the button.
		Dim AnalyticsIcon As System.Drawing.Bitmap = CreateAnalyticsIcon()

		ToolStripBtnAnalytics = New System.Windows.Forms.ToolStripMenuItem()
		ToolStripBtnAnalytics.Name = "ToolStripBtnAnalytics"
		ToolStripBtnAnalytics.Text = "Analytics"
		ToolStripBtnAnalytics.ToolTipText = "Analytics"
		ToolStripBtnAnalytics.Tag = "Analytics"
		ToolStripBtnAnalytics.ForeColor = System.Drawing.Color.White
		ToolStripBtnAnalytics.BackColor = System.Drawing.Color.FromArgb(202, 45, 145)
		ToolStripBtnAnalytics.Image = AnalyticsIcon
		' Magenta matches the icon's background fill, so the toolbar draws that background as
		' transparent.
		ToolStripBtnAnalytics.ImageTransparentColor = System.Drawing.Color.Magenta
		ToolStripBtnAnalytics.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
		ToolStripBtnAnalytics.Visible = True
		ToolStripBtnAnalytics.Enabled = True
		AddHandler ToolStripBtnAnalytics.Click, AddressOf ToolStripBtnAnalytics_Click
		Dim insertIndex As Integer = ToolBar.Items.IndexOf(ToolStripSplitBtnSearch)
		' Without the search split button, the item goes before the last toolbar item. On an empty
		' toolbar, Math.Max turns -1 into 0.
		If insertIndex < 0 Then insertIndex = Math.Max(0, ToolBar.Items.Count - 1)
		ToolBar.Items.Insert(insertIndex, ToolStripBtnAnalytics)

		If BtnAnalytics IsNot Nothing Then
			BtnAnalytics.Image = AnalyticsIcon
			BtnAnalytics.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
			BtnAnalytics.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
			BtnAnalytics.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
			BtnAnalytics.Padding = New System.Windows.Forms.Padding(6, 0, 6, 0)
			AddHandler BtnAnalytics.Click, AddressOf BtnAnalytics_Click
		End If
	End Sub

	''' <summary>
	''' Draws a 24x24 chart icon: two axes meeting at (4,19), then three bars of heights 6, 10 and
	''' 13 whose bottoms all end at y = 18, just above the axis line. A polyline runs from near the
	''' first bar's top across the others to (21,6).
	''' </summary>
	Private Function CreateAnalyticsIcon() As System.Drawing.Bitmap
		Dim icon As New System.Drawing.Bitmap(24, 24)
		Using graphics As System.Drawing.Graphics = System.Drawing.Graphics.FromImage(icon)
			graphics.Clear(System.Drawing.Color.Magenta)
			graphics.SmoothingMode = System.Drawing.Drawing2D.SmoothingMode.AntiAlias

			Using axisPen As New System.Drawing.Pen(System.Drawing.Color.FromArgb(21, 66, 129), 2.0F)
				graphics.DrawLine(axisPen, 4, 19, 21, 19)
				graphics.DrawLine(axisPen, 4, 19, 4, 4)
			End Using

			Using firstBrush As New System.Drawing.SolidBrush(System.Drawing.Color.FromArgb(38, 132, 218))
				graphics.FillRectangle(firstBrush, 7, 12, 3, 6)
			End Using

			Using secondBrush As New System.Drawing.SolidBrush(System.Drawing.Color.FromArgb(47, 174, 85))
				graphics.FillRectangle(secondBrush, 12, 8, 3, 10)
			End Using

			Using thirdBrush As New System.Drawing.SolidBrush(System.Drawing.Color.FromArgb(242, 142, 43))
				graphics.FillRectangle(thirdBrush, 17, 5, 3, 13)
			End Using

			Using linePen As New System.Drawing.Pen(System.Drawing.Color.FromArgb(21, 66, 129), 1.6F)
				graphics.DrawLines(linePen, New System.Drawing.Point() {New System.Drawing.Point(7, 10), New System.Drawing.Point(12, 7), New System.Drawing.Point(17, 4), New System.Drawing.Point(21, 6)})
			End Using
		End Using
		Return icon
	End Function

	''' <summary>
	''' The toolbar item stays available whatever the key. The button is shown, enabled and raised
	''' above overlapping controls only when CurrentAnalyticsReportKey is non-empty after the
	''' controller gets the key.
	''' </summary>
	Public Sub SetAnalyticsReportKey(ByVal reportKey As String)
		AnalyticsController.SetReportKey(reportKey)
		Dim hasCustomReportLink As Boolean = CurrentAnalyticsReportKey.Length > 0
		If ToolStripBtnAnalytics IsNot Nothing Then
			ToolStripBtnAnalytics.Visible = True
			ToolStripBtnAnalytics.Enabled = True
		End If
		If BtnAnalytics IsNot Nothing Then
			BtnAnalytics.Visible = hasCustomReportLink
			BtnAnalytics.Enabled = hasCustomReportLink
			If hasCustomReportLink Then BtnAnalytics.BringToFront()
		End If
	End Sub

	''' <summary>
	''' Both analytics entry points call the same controller method, so they open the same report.
	''' </summary>
	Private Sub BtnAnalytics_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
		AnalyticsController.OpenCurrentAnalytics()
	End Sub

	Private Sub ToolStripBtnAnalytics_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
		AnalyticsController.OpenCurrentAnalytics()
	End Sub

	Private Sub ToolStripContainer1_ContentPanel_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ToolStripContainer1.MouseDown
		If e.Button = System.Windows.Forms.MouseButtons.Right Then
			PopupMenuForm11.Visible = True
			PopupMenuForm11.Show(e.Location)
		End If
	End Sub

	''' <summary>
	''' F3 with Shift clears every check, F3 alone checks every item, and Ctrl+F3 flips each item.
	''' Shift is tested first, so Ctrl+Shift+F3 also clears. Ctrl+D hides the list.
	''' </summary>
	Private Sub List2_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles List2.KeyDown
		On Error Resume Next

		Dim i

		If eventArgs.KeyCode = System.Windows.Forms.Keys.F3 And eventArgs.Shift Then
			For i = 0 To List2.Items.Count - 1
				' Setting SelectedIndex on each pass leaves the last item selected when the loop
				' ends.
				List2.SelectedIndex = i
				If List2.GetItemChecked(i) = True Then
					List2.SetItemChecked(i, False)
				End If
			Next
		ElseIf eventArgs.KeyCode = System.Windows.Forms.Keys.F3 And Not eventArgs.Shift And Not eventArgs.Control Then
			For i = 0 To List2.Items.Count - 1
				List2.SelectedIndex = i
				List2.SetItemChecked(i, True)
			Next
		ElseIf eventArgs.KeyCode = System.Windows.Forms.Keys.F3 And (eventArgs.Control) Then
			For i = 0 To List2.Items.Count - 1
				List2.SelectedIndex = i
				If List2.GetItemChecked(i) = True Then
					List2.SetItemChecked(i, False)
				Else
					List2.SetItemChecked(i, True)
				End If
			Next
		ElseIf (eventArgs.KeyCode = System.Windows.Forms.Keys.D) And (eventArgs.Control) Then

			List2.Visible = False

			' Focus goes to Combo2 if it is visible, otherwise to Combo1 if that is visible,
			' otherwise it stays where it is.
			If Combo2.Visible = True Then
				Combo2.Focus()
			ElseIf Combo1.Visible = True Then
				Combo1.Focus()
			End If

		End If

	End Sub


	'UPGRADE_WARNING: Event mnuallsopc.Click may fire when form is initialized. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="A9E4979A-37FA-4718-9994-97DD76ED70A7"'
	Public Sub mnuallsopc_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuallsopc.Click
		' Errors are skipped line by line, so a report call that fails leaves later steps working
		' on whatever pms.retval2 and pms.DispRecord held before.
		On Error Resume Next
		Dim ValueData, i, k As Object
		Dim x, y As Date
		Dim obj As PmsSmEssNet.PmsSmEssNet
		Dim ext11 As Extra1New
		Dim newExt1 As Extra1New
		Dim SrNo As Integer
		Dim SplitData() As String
		x = pms.cdt1
		y = pms.cdt2
		obj = New PmsSmEssNet.PmsSmEssNet
		ext11 = New Extra1New()
		newExt1 = New Extra1New()
		' When NewWinFlag is positive, the report is built into a fresh Extra1New and this form's
		' grid is left untouched. Otherwise this form is cleared and its combos are hidden before
		' the report fills it.
		If NewWinFlag > 0 Then

			ext11 = newExt1
			pms.retval2 = obj.MR_StockReportDetail_Main(ext11, pms.ADOStrcnn, pms.UseReportDateUniv, x, y, pms.DispStack, pms.DispRecord, pms.LoginOperator, pms.D_pwd, WArea)

			' Item "2" of the result is a two-dimensional array. It is copied cell by cell into
			' pms.DispRecord over the same index ranges.
			ValueData = pms.retval2("2")
			For i = LBound(ValueData) To UBound(ValueData)
				For k = LBound(ValueData, 2) To UBound(ValueData, 2)
					pms.DispRecord(i, k) = ValueData(i, k)
				Next k
			Next i
			newExt1.MSHFlexGrid1.Focus()
		Else
			Call Extra1Clear()
			Combo1.Visible = False
			Combo2.Visible = False

			pms.retval2 = obj.MR_StockReportDetail_Main(Me, pms.ADOStrcnn, pms.UseReportDateUniv, x, y, pms.DispStack, pms.DispRecord, pms.LoginOperator, pms.D_pwd, WArea)

			ValueData = pms.retval2("2")

			For i = LBound(ValueData) To UBound(ValueData)
				For k = LBound(ValueData, 2) To UBound(ValueData, 2)
					pms.DispRecord(i, k) = ValueData(i, k)
				Next k
			Next i
			MSHFlexGrid1.Focus()
		End If
		' Item "1" becomes the new DispStack and is also used as the row index for reading the
		' date columns.
		pms.DispStack = pms.retval2("1")


		'**************************************************************************************************************************

		SrNo = pms.retval2("1")

		' The first cell of that row holds fields separated by "|PMS|". Field 2 names the row that
		' holds the dates, and field 1 the column of the start date, with the end date in the next
		' column. Val turns a non-numeric field 2 into row 0.
		SplitData = Split(pms.DispRecord(SrNo, 0), "|PMS|", , vbBinaryCompare)
		SrNo = Val(SplitData(2))

		x = pms.DispRecord(SrNo, SplitData(1))
		y = pms.DispRecord(SrNo, SplitData(1) + 1)


		''**************************************************************************************************************************

		pms.cdt1 = x
		' Writing the range back to pms.cdt1 and pms.cdt2 makes it the starting range for the next
		' report and for the next form load.
		pms.cdt2 = y

		' The display board is set up on whichever form received the report.
		Sk_ModSplitgrid.JK_SettingDisplayBoard(IIf(NewWinFlag > 0, newExt1, Me), 0)

	End Sub
	'UPGRADE_WARNING: Event mnucardlist.Click may fire when form is initialized. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="A9E4979A-37FA-4718-9994-97DD76ED70A7"'
	Public Sub mnucardlist_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnucardlist.Click
		' Card list report: same flow as the stock detail handler, but MR_CardList_Main gets empty
		' strings and 0 in place of the password and work area.
		On Error Resume Next
		Dim ValueData, i, k As Object
		Dim x, y As Date
		Dim obj As PmsSmEssNet.PmsSmEssNet
		Dim ext11 As Extra1New
		Dim newExt1 As Extra1New
		Dim SrNo As Integer
		Dim SplitData() As String
		x = pms.cdt1
		y = pms.cdt2

		obj = New PmsSmEssNet.PmsSmEssNet
		ext11 = New Extra1New()
		newExt1 = New Extra1New()
		If NewWinFlag > 0 Then

			ext11 = newExt1
			' The report is built on the new window; the copy and the date read-back that follow
			' use the same shared pms fields.
			pms.retval2 = obj.MR_CardList_Main(ext11, pms.ADOStrcnn, pms.UseReportDateUniv, x, y, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0)
			ValueData = pms.retval2("2")
			For i = LBound(ValueData) To UBound(ValueData)
				For k = LBound(ValueData, 2) To UBound(ValueData, 2)
					pms.DispRecord(i, k) = ValueData(i, k)
				Next k
			Next i
			newExt1.MSHFlexGrid1.Focus()
		Else
			Call Extra1Clear()
			Combo1.Visible = False
			Combo2.Visible = False

			pms.retval2 = obj.MR_CardList_Main(Me, pms.ADOStrcnn, pms.UseReportDateUniv, x, y, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0)
			ValueData = pms.retval2("2")

			For i = LBound(ValueData) To UBound(ValueData)
				For k = LBound(ValueData, 2) To UBound(ValueData, 2)
					pms.DispRecord(i, k) = ValueData(i, k)
				Next k
			Next i
			MSHFlexGrid1.Focus()
		End If
		pms.DispStack = pms.retval2("1")

		''**************************************************************************************************************************

		SrNo = pms.retval2("1")
		' The date range is read back from the "|PMS|" fields of the row that item "1" points to,
		' as in the stock detail handler.
		SplitData = Split(pms.DispRecord(SrNo, 0), "|PMS|", , vbBinaryCompare)
		SrNo = Val(SplitData(2))

		x = pms.DispRecord(SrNo, SplitData(1))
		y = pms.DispRecord(SrNo, SplitData(1) + 1)


		''**************************************************************************************************************************

		pms.cdt1 = x
		pms.cdt2 = y

		Sk_ModSplitgrid.JK_SettingDisplayBoard(IIf(NewWinFlag > 0, newExt1, Me), 0)
	End Sub
	'UPGRADE_WARNING: Event mnucardtypewise.Click may fire when form is initialized. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="A9E4979A-37FA-4718-9994-97DD76ED70A7"'
	Public Sub mnucardtypewise_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnucardtypewise.Click
		' Card type report: same flow and same empty string and 0 arguments as the card list
		' handler, calling MR_CardTypeReport_Main.
		On Error Resume Next
		Dim ValueData, i, k As Object
		Dim x, y As Date
		Dim obj As PmsSmEssNet.PmsSmEssNet
		Dim ext11 As Extra1New
		Dim newExt1 As Extra1New
		Dim SrNo As Integer
		Dim SplitData() As String
		x = pms.cdt1
		y = pms.cdt2

		obj = New PmsSmEssNet.PmsSmEssNet
		ext11 = New Extra1New()
		newExt1 = New Extra1New()
		If NewWinFlag > 0 Then

			ext11 = newExt1
			pms.retval2 = obj.MR_CardTypeReport_Main(ext11, pms.ADOStrcnn, pms.UseReportDateUniv, x, y, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0)
			ValueData = pms.retval2("2")
			For i = LBound(ValueData) To UBound(ValueData)
				For k = LBound(ValueData, 2) To UBound(ValueData, 2)
					pms.DispRecord(i, k) = ValueData(i, k)
				Next k
			Next i
			newExt1.MSHFlexGrid1.Focus()
		Else
			Call Extra1Clear()
			Combo1.Visible = False
			Combo2.Visible = False

			pms.retval2 = obj.MR_CardTypeReport_Main(Me, pms.ADOStrcnn, pms.UseReportDateUniv, x, y, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0)
			ValueData = pms.retval2("2")

			For i = LBound(ValueData) To UBound(ValueData)
				For k = LBound(ValueData, 2) To UBound(ValueData, 2)
					pms.DispRecord(i, k) = ValueData(i, k)
				Next k
			Next i
			MSHFlexGrid1.Focus()
		End If
		pms.DispStack = pms.retval2("1")


		'**************************************************************************************************************************

		SrNo = pms.retval2("1")
		' Field 2 gives the row and field 1 the start-date column, with the end date one column to
		' the right.
		SplitData = Split(pms.DispRecord(SrNo, 0), "|PMS|", , vbBinaryCompare)
		SrNo = Val(SplitData(2))

		x = pms.DispRecord(SrNo, SplitData(1))
		y = pms.DispRecord(SrNo, SplitData(1) + 1)


		''**************************************************************************************************************************

		pms.cdt1 = x
		pms.cdt2 = y

		' The display board is set up on the new window when NewWinFlag is positive, otherwise on
		' this form.
		Sk_ModSplitgrid.JK_SettingDisplayBoard(IIf(NewWinFlag > 0, newExt1, Me), 0)
	End Sub

End Class
