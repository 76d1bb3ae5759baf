' Handles keyboard, load and price-report menu events for a report-display form built around a
' grid and two check lists. On load it sets the window title, empties a blank grid, adds fast
' menus and applies operator rights. It also defaults the shared report date range, widens the
' grid for wider screens and disables report menus when the license has expired. The two
' price-list handlers run a report library against this form or a new instance, and copy the
' returned table into the shared pms.DispRecord store. They then read the report's date range back
' into pms.cdt1 and pms.cdt2 so later reports reuse it.
Option Strict Off
Option Explicit On
Imports Microsoft.VisualBasic.Compatibility
Partial Friend Class Form11New
	Inherits System.Windows.Forms.Form
	Implements IAnalyticsReportHost
	
	
	
	Private Sub List1_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles List1.KeyDown
		Dim KeyCode As Short = eventArgs.KeyCode
		' Dividing the key data by &H10000 keeps only the modifier bits: 1 for Shift, 2 for Ctrl,
		' 4 for Alt. Combined modifiers such as Ctrl+Shift match none of the branches below.
		Dim Shift As Short = eventArgs.KeyData \ &H10000
		On Error Resume Next
		
		Dim i As Object
		' F3 alone checks every item, Shift+F3 unchecks the checked ones, and Ctrl+F3 inverts
		' each. Moving SelectedIndex along with the loop leaves the last item selected.
		If KeyCode = Keys.F3 And Shift = 1 Then
			For i = 0 To List1.Items.Count - 1
				List1.SelectedIndex = i
				If List1.GetItemChecked(i) = True Then
					List1.SetItemChecked(i, False)
				End If
			Next 
		ElseIf KeyCode = Keys.F3 And Shift = 0 Then 
			For i = 0 To List1.Items.Count - 1
				List1.SelectedIndex = i
				List1.SetItemChecked(i, True)
			Next 
		ElseIf KeyCode = Keys.F3 And Shift = 2 Then 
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
		
		Dim retval As Object
		
		If KeyAscii = 13 Then
			If retval = -9999 Then
			End If
		End If
		' The key code is written back as a character, and a code of zero marks the key handled so
		' the list does not process it.
		eventArgs.KeyChar = Chr(KeyAscii)
		If KeyAscii = 0 Then
			eventArgs.Handled = True
		End If
	End Sub
	
	Private Sub Form11_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Load
		On Error Resume Next
		LoadMenujk()
		pms.MDIForm1.Text = My.Application.Info.Title & " ( " + pms.Mytable1000.Fields("companyinfo").Value + " )"
		pms.GrdPrint = 0
		Me.KeyPreview = True
		pms.GrdPrintnew = 0
		Dim pmsResetgrigflag As Boolean
		' Looks at the top-left block of at most three rows by three columns. Any non-blank cell
		' keeps the grid as it is; otherwise the grid is emptied to zero rows and columns.
		If MSHFlexGrid1.Rows > 0 And MSHFlexGrid1.Cols > 0 Then
			Dim attemptedupperbound As Integer
			attemptedupperbound = System.Math.Min(MSHFlexGrid1.Rows - 1, 2)
			Dim Dex As Integer
			For Dex = 0 To attemptedupperbound
				Dim Yex As Integer
				' A For loop's end value is evaluated once on entry, so reusing this variable for
				' the column limit does not change the outer row loop. On a 10-row, 1-column grid,
				' rows 0 to 2 of column 0 are checked.
				attemptedupperbound = System.Math.Min(MSHFlexGrid1.Cols - 1, 2)
				For Yex = 0 To attemptedupperbound
					If LTrim(RTrim(MSHFlexGrid1.TextMatrix(Dex, Yex))) <> "" Then
						pmsResetgrigflag = True
					End If
				Next 
			Next 
		End If
		If pmsResetgrigflag = False Then
			MSHFlexGrid1.Rows = 0
			MSHFlexGrid1.Cols = 0
		End If
		Call PmsEnsureSalesmanSummaryFastMenu()
		Call PmsEnsureBreakageExpiryReconAllFastMenu()
		Call PmsEnsureBreakageExpiryCompanyFastMenu()
		Call PmsEnsureBreakageExpiryRplFastMenu()
		Call PmsEnsureBreakageExpiryProdCompFastMenu()
		JK_ModUserRightGlobalfunction.VerifyListOfMenuOnForm11(Me)
		' A non-zero group for the logged-in operator loads that operator's menu rights onto this
		' form after the generic menu check.
		Dim retval As Object = K_Mod_OPT_GROUP_FUNCTION.jk_Return_Group(pms.LoginOperator)
		If retval <> 0 Then
			PmsUserRightsNet4.Sk_ModOperator.SK_LoadOperatorMenu(pms.LoginOperator, Me, pms.G_Con)
		End If
		
		' An unset Date prints as midnight, so both an invalid and a never-assigned start date
		' reset both ends of the range to today.
		If Not IsDate(pms.cdt1) Or CStr(pms.cdt1) = "12:00:00 AM" Then
			pms.cdt1 = Format(Today, "dd/MM/yyyy")
			pms.cdt2 = Format(Today, "dd/MM/yyyy")
		End If
		UseDate1.Text = pms.cdt1
		UseDate2.Text = pms.cdt2
		
		' Each side reduces to the screen size in pixels. The grid widens when width and height
		' both differ from 800 by 600, or when width exceeds 800.
		If VB6.PixelsToTwipsX(Screen.PrimaryScreen.Bounds.Width) / VB6.TwipsPerPixelX <> 800 And VB6.PixelsToTwipsY(Screen.PrimaryScreen.Bounds.Height) / VB6.TwipsPerPixelY <> 600 Or VB6.PixelsToTwipsX(Screen.PrimaryScreen.Bounds.Width) / VB6.TwipsPerPixelX > 800 Then
			Dim tymy As Object = VB6.PixelsToTwipsX(Screen.PrimaryScreen.Bounds.Width) / VB6.TwipsPerPixelX
			' Gives the percentage above 800 pixels. At 1024 wide, 1024*100/800 = 128, minus 100 =
			' 28, so the grid grows by 28 percent of its width, less the toolbar width. Frame2 is
			' then moved so its right side lines up near the grid's right edge.
			Dim tym As Double = (tymy * 100) / 800
			tym = tym - 100
			MSHFlexGrid1.Width = (MSHFlexGrid1.Width) + ((MSHFlexGrid1.Width * (tym)) / 100) - ToolBar.Width
			Label3.Width = MSHFlexGrid1.Width
			Frame2.Location = New System.Drawing.Point(MSHFlexGrid1.Width - Frame2.Width + 20, Frame2.Location.Y)
		End If
		
		Sk_Mod_Req_Globalfunction.asResizeForm(Me, True, 0, 0)
		
		If Module1.LastServerDetectDays > 97 And Module1.LastServerDetectDays <= 104 Then
		ElseIf Module1.LastServerDetectDays >= 105 And Module1.LastServerDetectDays <= 112 Then 
		ElseIf Module1.LastServerDetectDays >= 113 And Module1.LastServerDetectDays <= 120 Then 
		ElseIf Module1.LastServerDetectDays > 120 Then 
		End If
		
		' An expired license disables the ledger, analysis and report menus.
		If Sk_Mod_Req_Globalfunction.pmsLicenseExpired = True Then
			mnuaccountledger.Enabled = False
			mnuaccountbooks.Enabled = False
			mnuaccountaccountLedger.Enabled = False
			mnuanalysisrate.Enabled = False
			mnuanalysisprofit.Enabled = False
			mnuanalysispartyprodinv.Enabled = False
			mnuanalysisgroupbysalepur.Enabled = False
			mnuanalysispartyledger.Enabled = False
			mnuanalysis.Enabled = False
			mnurptdaily.Enabled = False
			mnurptsale.Enabled = False
			mnurptout.Enabled = False
			mnupurrpt.Enabled = False
			mnurptpur.Enabled = False
			mnurptprice.Enabled = False
			mnurptdump.Enabled = False
			mnurptshort.Enabled = False
			mnurptnear1.Enabled = False
			mnurptsalebreakexp.Enabled = False
		End If

        Dim PmsReportEss As New PmsEssReportNet.ReportEssNet
        Dim PmsReportEss2 As New PmsEssReport2Net.ReportEssReport2Net
        PmsReportEss.setUseDateInDMY(pms.UseDateInDMY)
        PmsReportEss2.setUseDateInDMY(pms.UseDateInDMY)
    End Sub

    Private Sub Form11_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Me.MouseDown
		' Mouse button flags divided by &H100000 give 1 for left, 2 for right and 4 for middle.
		' Modifiers use the same 1, 2, 4 scale as the key handlers.
		Dim Button As Short = eventArgs.Button \ &H100000
		Dim Shift As Short = System.Windows.Forms.Control.ModifierKeys \ &H10000
		Dim X As Single = VB6.FromPixelsUserX(eventArgs.X, 0, 291139, 684)
		Dim Y As Single = VB6.FromPixelsUserY(eventArgs.Y, 0, 3.13964E+07, 469)
		On Error Resume Next
	End Sub
	
	Private Sub List2_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles List2.KeyDown
		Dim KeyCode As Short = eventArgs.KeyCode
		Dim Shift As Short = eventArgs.KeyData \ &H10000
		On Error Resume Next
		Dim i As Object
		If KeyCode = Keys.F3 And Shift = 1 Then
			For i = 0 To List2.Items.Count - 1
				List2.SelectedIndex = i
				If List2.GetItemChecked(i) = True Then
					List2.SetItemChecked(i, False)
				End If
			Next 
		ElseIf KeyCode = Keys.F3 And Shift = 0 Then 
			For i = 0 To List2.Items.Count - 1
				List2.SelectedIndex = i
				List2.SetItemChecked(i, True)
			Next 
		ElseIf KeyCode = Keys.F3 And Shift = 2 Then 
			For i = 0 To List2.Items.Count - 1
				List2.SelectedIndex = i
				If List2.GetItemChecked(i) = True Then
					List2.SetItemChecked(i, False)
				Else
					List2.SetItemChecked(i, True)
				End If
			Next 
		ElseIf KeyCode = Keys.D And Shift = 2 Then 
			List2.Visible = False
			If Combo2.Visible = True Then
				Combo2.Focus()
			Else
				If Combo1.Visible = True Then
					Combo1.Focus()
				End If
			End If
		End If
	End Sub
	
	Public Sub menurptprice_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menurptprice.Click
		On Error Resume Next
		Dim varStartDate As Date
		varStartDate = pms.cdt1
		Dim varEndDate As Date
		varEndDate = pms.cdt2
        Dim PmsRepTyp As New PmsEssReportNet.ReportEssNet
        Dim i As Object
        Dim j As Object
        Dim k As Object
        Dim frm40 As New Form11New
        Dim frm3311 As New Form11New
        varStartDate = pms.cdt1
        varEndDate = pms.cdt2

        ' With NewWinFlag above zero, both locals point to one new form instance, which receives
        ' the report. Otherwise this form is cleared, its combos are hidden and the report is
        ' drawn into it.
        If NewWinFlag > 0 Then
            frm40 = frm3311
			pms.retval2 = PmsRepTyp.PriceListAll_Main(frm40, pms.ADOStrcnn, pms.UseReportDateUniv, varStartDate, varEndDate, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0)
			' Item "2" of the result is a two-dimensional array. It is copied cell by cell into
			' pms.DispRecord, using its own bounds in each dimension.
			i = pms.retval2.Item("2")
			For j = LBound(i, 1) To UBound(i, 1)
				For k = LBound(i, 2) To UBound(i, 2)
					pms.DispRecord(j, k) = i(j, k)
				Next 
			Next 
			frm3311.MSHFlexGrid1.Focus()
		Else
			Call Form11Clear()
			Combo1.Visible = False
			Combo2.Visible = False
			pms.retval2 = PmsRepTyp.PriceListAll_Main(Me, pms.ADOStrcnn, pms.UseReportDateUniv, varStartDate, varEndDate, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0)
			i = pms.retval2.Item("2")
			For j = LBound(i, 1) To UBound(i, 1)
				For k = LBound(i, 2) To UBound(i, 2)
					pms.DispRecord(j, k) = i(j, k)
				Next 
			Next 
			MSHFlexGrid1.Focus()
		End If
		' Item "1" is the display row index and is stored as the current stack position.
		pms.DispStack = pms.retval2.Item("1")
		Dim varDisp As Integer
		varDisp = pms.retval2.Item("1")
		Dim datesplit() As String
		' Column 0 of that row holds text split on "|PMS|". The second piece is the column holding
		' the start date, and the next column holds the end date. For "x|PMS|5" the range is read
		' from columns 5 and 6.
		datesplit = Split(pms.DispRecord(varDisp, 0), "|PMS|")
		varStartDate = pms.DispRecord(varDisp, datesplit(1))
		varEndDate = pms.DispRecord(varDisp, datesplit(1) + 1)
		' Saving the range into pms.cdt1 and pms.cdt2 means later reports, and the next load,
		' start from it.
		pms.cdt1 = varStartDate
		pms.cdt2 = varEndDate
		' Display settings are applied to whichever form received the report.
		JK_SettingDisplayBoard((IIf(NewWinFlag > 0, frm40, Me)), 0)
	End Sub
	
	''' <summary>
	''' Follows the same flow as menurptprice_Click, but the report comes from
	''' PriceListBatchAll_Main.
	''' </summary>
	Public Sub menurptpricelatest_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menurptpricelatest.Click
		On Error Resume Next
		Dim varStartDate As Date
		varStartDate = pms.cdt1
		Dim varEndDate As Date
		varEndDate = pms.cdt2
		Dim PmsRepTyp As New PmsEssReportNet.ReportEssNet
		Dim i As Object
		Dim j As Object
		Dim k As Object
		varStartDate = pms.cdt1
		varEndDate = pms.cdt2
		Dim frm40 As New Form11New
		Dim frm3311 As New Form11New
		If NewWinFlag > 0 Then
			frm40 = frm3311
			pms.retval2 = PmsRepTyp.PriceListBatchAll_Main(frm40, pms.ADOStrcnn, pms.UseReportDateUniv, varStartDate, varEndDate, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0)
			i = pms.retval2.Item("2")
			For j = LBound(i, 1) To UBound(i, 1)
				For k = LBound(i, 2) To UBound(i, 2)
					pms.DispRecord(j, k) = i(j, k)
				Next 
			Next 
			frm3311.MSHFlexGrid1.Focus()
		Else
			Call Form11Clear()
			Combo1.Visible = False
			Combo2.Visible = False
			pms.retval2 = PmsRepTyp.PriceListBatchAll_Main(Me, pms.ADOStrcnn, pms.UseReportDateUniv, varStartDate, varEndDate, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0)
			i = pms.retval2.Item("2")
			For j = LBound(i, 1) To UBound(i, 1)
				For k = LBound(i, 2) To UBound(i, 2)
					pms.DispRecord(j, k) = i(j, k)
				Next 
			Next 
			MSHFlexGrid1.Focus()
		End If
		pms.DispStack = pms.retval2.Item("1")
		Dim varDisp As Integer
		varDisp = pms.retval2.Item("1")
		Dim datesplit() As String
		' The date range is recovered from the returned row exactly as in the price-list handler
		' above.
		datesplit = Split(pms.DispRecord(varDisp, 0), "|PMS|")
		varStartDate = pms.DispRecord(varDisp, datesplit(1))
		varEndDate = pms.DispRecord(varDisp, datesplit(1) + 1)
		pms.cdt1 = varStartDate
		pms.cdt2 = varEndDate
		JK_SettingDisplayBoard((IIf(NewWinFlag > 0, frm40, Me)), 0)
	End Sub
	
End Class
