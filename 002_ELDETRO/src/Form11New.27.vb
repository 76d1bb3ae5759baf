' Menu click handlers for a report window. Each one runs a single report through an external
' report object and then syncs the shared state held in pms. A handler first picks a target form:
' a new Form11New when NewWinFlag is positive, or else this form after Form11Clear and with Combo1
' and Combo2 hidden. The report call receives the connection string, the current date range,
' pms.DispStack and pms.DispRecord, and returns a keyed result; its "2" entry is copied cell by
' cell into pms.DispRecord and its "1" entry becomes the new stack position. The date range stored
' on that row is then written back to pms.cDt1 and pms.cDt2 before JK_SettingDisplayBoard lays out
' the target form.
Option Strict Off
Option Explicit On

Imports Microsoft.Vbe.Interop.Forms

Partial Friend Class Form11New
	Inherits System.Windows.Forms.Form
	
	
	''' <summary>
	''' Runs the supplier-product-by-purchase report over the current pms date range and shows it
	''' either in a new window or in this one.
	''' </summary>
	Public Sub mnurptpurprodcompsuppprodpur_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnurptpurprodcompsuppprodpur.Click
		' Any runtime error here moves on to the next statement. A failed report call therefore
		' leaves pms.retval2 holding its previous value, and the copy and date steps below run
		' against that stale result.
		On Error Resume Next
		
		Dim cDate1 As Date = pms.cDt1
		' VB names are case-insensitive, so pms.Cdt2 is the same member as the pms.cDt2 that is
		' assigned at the end.
		Dim cDate2 As Date = pms.Cdt2
		
		Dim ReportEssNet As New PmsEssReportNet.ReportEssNet
		
		Dim genform1New As Form11New = New Form11New
		Dim NewFrm11 As Form11New = New Form11New
		
		Dim PMAR() As String
		Dim rno As Integer
		
		' A positive NewWinFlag sends the report to a separate Form11New. Otherwise this form is
		' cleared and reused, with both combos hidden because this report does not use them.
		If NewWinFlag > 0 Then
			genform1New = NewFrm11
			pms.retval2 = ReportEssNet.SupplierProductByPurchase_Main(genform1New, pms.ADOStrcnn, pms.UseReportDateUniv, cDate1, cDate2, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0)
			
			' The "2" entry is late-bound as a two-dimensional array, which Option Strict Off
			' allows. The nested loops copy it into pms.DispRecord using its own bounds in both
			' dimensions, so they need no fixed size.
			Dim val1 As Object = pms.retval2("2")
			Dim i_loopid, j_loopid As Object
			For i_loopid = LBound(val1) To UBound(val1) Step 1
				For j_loopid = LBound(val1, 2) To UBound(val1, 2) Step 1
					pms.DispRecord(i_loopid, j_loopid) = val1(i_loopid, j_loopid)
				Next 
			Next 
			
			NewFrm11.MSHFlexGrid1.Focus()
		Else
			Call Form11Clear()
			
			Combo1.Visible = False
			Combo2.Visible = False
			
			pms.retval2 = ReportEssNet.SupplierProductByPurchase_Main(Me, pms.ADOStrcnn, pms.UseReportDateUniv, cDate1, cDate2, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0)
			
			Dim val1 As Object = pms.retval2("2")
			Dim i_loopid, j_loopid As Object
			For i_loopid = LBound(val1) To UBound(val1) Step 1
				For j_loopid = LBound(val1, 2) To UBound(val1, 2) Step 1
					pms.DispRecord(i_loopid, j_loopid) = val1(i_loopid, j_loopid)
				Next 
			Next 
			
			Me.MSHFlexGrid1.Focus()
		End If
		
		' The "1" entry is both the new stack position and the DispRecord row that holds this
		' report's settings.
		pms.DispStack = pms.retval2("1")
		
		rno = pms.retval2("1")
		' Column 0 of that row is a "|PMS|"-separated string, and its second field gives the
		' column where the start date is stored. If the field is "5", the start date is read from
		' column 5 and the end date from column 6: with Option Strict Off, the string "5" plus 1
		' is added as a number, not concatenated.
		PMAR = Split(pms.DispRecord(rno, 0), "|PMS|")
		cDate1 = pms.DispRecord(rno, PMAR(1))
		cDate2 = pms.DispRecord(rno, PMAR(1) + 1)
		pms.cDt1 = cDate1
		pms.cDt2 = cDate2
		
		' IIf evaluates both arguments, but it only selects which form the display board is laid
		' out on.
		Call JK_SettingDisplayBoard(IIf(NewWinFlag > 0, genform1New, Me), 0)
	End Sub
	
	''' <summary>
	''' Runs the area-wise bill sales report with the same flow as the purchase report above, but
	''' through the second report library.
	''' </summary>
	Public Sub mnurptsaleareabill_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnurptsaleareabill.Click
		On Error Resume Next
		
		Dim cDate1 As Date = pms.cDt1
		Dim cDate2 As Date = pms.Cdt2
		
		Dim ReportEssReport2Net As New PmsEssReport2Net.ReportEssReport2Net
		
		Dim genform1New As Form11New = New Form11New
		Dim NewFrm11 As Form11New = New Form11New
		
		Dim PMAR() As String
		Dim rno As Integer
		
		If NewWinFlag > 0 Then
			' In the new-window branch this handler builds a third form, NewFrm111, and routes
			' both the report and the focus call to it. genform1New points to that same form for
			' the display-board call.
			Dim NewFrm111 As New Form11New
			genform1New = NewFrm111
			pms.retval2 = ReportEssReport2Net.SaleReportBillArea_Main(genform1New, pms.ADOStrcnn, pms.UseReportDateUniv, cDate1, cDate2, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0)
			
			Dim val1 As Object = pms.retval2("2")
			Dim i_loopid, j_loopid As Object
			For i_loopid = LBound(val1) To UBound(val1) Step 1
				For j_loopid = LBound(val1, 2) To UBound(val1, 2) Step 1
					pms.DispRecord(i_loopid, j_loopid) = val1(i_loopid, j_loopid)
				Next 
			Next 
			
			NewFrm111.MSHFlexGrid1.Focus()
		Else
			Call Form11Clear()
			
			Combo1.Visible = False
			Combo2.Visible = False
			
			pms.retval2 = ReportEssReport2Net.SaleReportBillArea_Main(Me, pms.ADOStrcnn, pms.UseReportDateUniv, cDate1, cDate2, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0)
			
			Dim val1 As Object = pms.retval2("2")
			Dim i_loopid, j_loopid As Object
			For i_loopid = LBound(val1) To UBound(val1) Step 1
				For j_loopid = LBound(val1, 2) To UBound(val1, 2) Step 1
					pms.DispRecord(i_loopid, j_loopid) = val1(i_loopid, j_loopid)
				Next 
			Next 
			
			Me.MSHFlexGrid1.Focus()
		End If
		
		pms.DispStack = pms.retval2("1")
		
		rno = pms.retval2("1")
		PMAR = Split(pms.DispRecord(rno, 0), "|PMS|")
		cDate1 = pms.DispRecord(rno, PMAR(1))
		cDate2 = pms.DispRecord(rno, PMAR(1) + 1)
		pms.cDt1 = cDate1
		pms.cDt2 = cDate2
		
		Call JK_SettingDisplayBoard(IIf(NewWinFlag > 0, genform1New, Me), 0)
	End Sub
	
	''' <summary>
	''' Runs the area-and-product-wise sales report through the same library and the same state flow
	''' as the supplier-product report.
	''' </summary>
	Public Sub mnurptsaleareaprod_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnurptsaleareaprod.Click
		On Error Resume Next
		
		Dim cDate1 As Date = pms.cDt1
		Dim cDate2 As Date = pms.Cdt2
		
		Dim ReportEssNet As New PmsEssReportNet.ReportEssNet
		
		Dim genform1New As Form11New = New Form11New
		Dim NewFrm11 As Form11New = New Form11New
		
		Dim PMAR() As String
		Dim rno As Integer
		
		If NewWinFlag > 0 Then
			genform1New = NewFrm11
			pms.retval2 = ReportEssNet.SK_SaleReportAreaProductWise_Main(genform1New, pms.ADOStrcnn, pms.UseReportDateUniv, cDate1, cDate2, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0)
			
			Dim val1 As Object = pms.retval2("2")
			Dim i_loopid, j_loopid As Object
			For i_loopid = LBound(val1) To UBound(val1) Step 1
				For j_loopid = LBound(val1, 2) To UBound(val1, 2) Step 1
					pms.DispRecord(i_loopid, j_loopid) = val1(i_loopid, j_loopid)
				Next 
			Next 
			
			NewFrm11.MSHFlexGrid1.Focus()
		Else
			Call Form11Clear()
			
			Combo1.Visible = False
			Combo2.Visible = False
			
			pms.retval2 = ReportEssNet.SK_SaleReportAreaProductWise_Main(Me, pms.ADOStrcnn, pms.UseReportDateUniv, cDate1, cDate2, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0)
			
			Dim val1 As Object = pms.retval2("2")
			Dim i_loopid, j_loopid As Object
			For i_loopid = LBound(val1) To UBound(val1) Step 1
				For j_loopid = LBound(val1, 2) To UBound(val1, 2) Step 1
					pms.DispRecord(i_loopid, j_loopid) = val1(i_loopid, j_loopid)
				Next 
			Next 
			
			Me.MSHFlexGrid1.Focus()
		End If
		
		pms.DispStack = pms.retval2("1")
		
		rno = pms.retval2("1")
		PMAR = Split(pms.DispRecord(rno, 0), "|PMS|")
		cDate1 = pms.DispRecord(rno, PMAR(1))
		cDate2 = pms.DispRecord(rno, PMAR(1) + 1)
		pms.cDt1 = cDate1
		pms.cDt2 = cDate2
		
		Call JK_SettingDisplayBoard(IIf(NewWinFlag > 0, genform1New, Me), 0)
	End Sub
	
	''' <summary>
	''' Runs the all-bills sales report in its fast variant, and also sets an analytics key on
	''' whichever form receives the report.
	''' </summary>
	Public Sub mnurptsalebill_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnurptsalebill.Click
		On Error Resume Next
		
		Dim cDate1 As Date = pms.cDt1
		Dim cDate2 As Date = pms.Cdt2
		
		Dim ReportEssNet As New PmsEssReportNet.ReportEssNet
		
		Dim genform1New As Form11New = New Form11New
		Dim NewFrm11 As Form11New = New Form11New
		
		Dim PMAR() As String
		Dim rno As Integer
		
		If NewWinFlag > 0 Then
			genform1New = NewFrm11
			' pms.cDt1 and pms.cDt2 are passed here directly rather than through the local copies.
			' Whatever the call does to those arguments therefore reaches the shared values before
			' they are overwritten below.
			pms.retval2 = ReportEssNet.SaleReportBillAll_Main_Fast(genform1New, pms.ADOStrcnn, pms.UseReportDateUniv, pms.cDt1, pms.cDt2, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0)
			
			Dim val1 As Object = pms.retval2("2")
			Dim i_loopid, j_loopid As Object
			For i_loopid = LBound(val1) To UBound(val1) Step 1
				For j_loopid = LBound(val1, 2) To UBound(val1, 2) Step 1
					pms.DispRecord(i_loopid, j_loopid) = val1(i_loopid, j_loopid)
				Next 
			Next 
			
			' The key is set on the form that received the report, before focus moves to its grid.
			genform1New.SetAnalyticsReportKey("Inventory_Sale_All_Bill")
			NewFrm11.MSHFlexGrid1.Focus()
		Else
			Call Form11Clear()
			
			Combo1.Visible = False
			Combo2.Visible = False
			
			pms.retval2 = ReportEssNet.SaleReportBillAll_Main_Fast(Me, pms.ADOStrcnn, pms.UseReportDateUniv, pms.cDt1, pms.cDt2, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0)
			
			Dim val1 As Object = pms.retval2("2")
			Dim i_loopid, j_loopid As Object
			For i_loopid = LBound(val1) To UBound(val1) Step 1
				For j_loopid = LBound(val1, 2) To UBound(val1, 2) Step 1
					pms.DispRecord(i_loopid, j_loopid) = val1(i_loopid, j_loopid)
				Next 
			Next 
			
			SetAnalyticsReportKey("Inventory_Sale_All_Bill")
			Me.MSHFlexGrid1.Focus()
		End If
		
		pms.DispStack = pms.retval2("1")
		
		rno = pms.retval2("1")
		PMAR = Split(pms.DispRecord(rno, 0), "|PMS|")
		cDate1 = pms.DispRecord(rno, PMAR(1))
		cDate2 = pms.DispRecord(rno, PMAR(1) + 1)
		pms.cDt1 = cDate1
		pms.cDt2 = cDate2
		
		Call JK_SettingDisplayBoard(IIf(NewWinFlag > 0, genform1New, Me), 0)
	End Sub
	
	''' <summary>
	''' The menu item always uses the fast breakage/expiry party report.
	''' </summary>
	Public Sub mnurptsalebreakexpiryparty_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnurptsalebreakexpiryparty.Click
		Call PmsRunBreakageExpiryPartyReport(True)
	End Sub
	
	''' <summary>
	''' Shared runner for the party-wise breakage/expiry report. pmsUseFastMode selects which
	''' library entry point is called, and the copy, stack and date handling match the other
	''' handlers.
	''' </summary>
	Private Sub PmsRunBreakageExpiryPartyReport(ByVal pmsUseFastMode As Boolean)
		On Error Resume Next
		Dim cDate1 As Date = pms.cDt1
		Dim cDate2 As Date = pms.Cdt2
		Dim ReportEssNet As New PmsEssReportNet.ReportEssNet
		Dim genform1New As Form11New = New Form11New
		Dim NewFrm11 As Form11New = New Form11New
		Dim PMAR() As String
		Dim rno As Integer
		
		If NewWinFlag > 0 Then
			genform1New = NewFrm11
			' The fast entry point is called late-bound by name with eight arguments. The regular
			' one takes the extra "", "", 0 and a trailing False.
			If pmsUseFastMode Then
				pms.retval2 = CallByName(ReportEssNet, "BreakageReportParty_Fast_Main", vbMethod, genform1New, pms.ADOStrcnn, pms.UseReportDateUniv, cDate1, cDate2, pms.DispStack, pms.DispRecord, pms.LoginOperator)
			Else
				pms.retval2 = ReportEssNet.BreakageReportParty_Main(genform1New, pms.ADOStrcnn, pms.UseReportDateUniv, cDate1, cDate2, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0, False)
			End If
			Dim val1 As Object = pms.retval2("2")
			Dim i_loopid, j_loopid As Object
			For i_loopid = LBound(val1) To UBound(val1) Step 1
				For j_loopid = LBound(val1, 2) To UBound(val1, 2) Step 1
					pms.DispRecord(i_loopid, j_loopid) = val1(i_loopid, j_loopid)
				Next 
			Next 
			NewFrm11.MSHFlexGrid1.Focus()
		Else
			Call Form11Clear()
			Combo1.Visible = False
			Combo2.Visible = False
			If pmsUseFastMode Then
				pms.retval2 = CallByName(ReportEssNet, "BreakageReportParty_Fast_Main", vbMethod, Me, pms.ADOStrcnn, pms.UseReportDateUniv, cDate1, cDate2, pms.DispStack, pms.DispRecord, pms.LoginOperator)
			Else
				pms.retval2 = ReportEssNet.BreakageReportParty_Main(Me, pms.ADOStrcnn, pms.UseReportDateUniv, cDate1, cDate2, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0, False)
			End If
			Dim val1 As Object = pms.retval2("2")
			Dim i_loopid, j_loopid As Object
			For i_loopid = LBound(val1) To UBound(val1) Step 1
				For j_loopid = LBound(val1, 2) To UBound(val1, 2) Step 1
					pms.DispRecord(i_loopid, j_loopid) = val1(i_loopid, j_loopid)
				Next 
			Next 
			Me.MSHFlexGrid1.Focus()
		End If
		
		pms.DispStack = pms.retval2("1")
		rno = pms.retval2("1")
		PMAR = Split(pms.DispRecord(rno, 0), "|PMS|")
		cDate1 = pms.DispRecord(rno, PMAR(1))
		cDate2 = pms.DispRecord(rno, PMAR(1) + 1)
		pms.cDt1 = cDate1
		pms.cDt2 = cDate2
		Call JK_SettingDisplayBoard(IIf(NewWinFlag > 0, genform1New, Me), 0)
	End Sub

	''' <summary>
	''' Opens the today's business result report through the MDI parent instead of building a report
	''' on this form.
	''' </summary>
	Private Sub mnuTodaysBusinessResultAccountBook_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuTodaysBusinessResultAccountBook.Click
		Try
			' TryCast yields Nothing when this form has no MDI parent or the parent is not an
			' MDIFormNew. In that case the user is warned and nothing opens.
			Dim mdiForm = TryCast(Me.MdiParent, MDIFormNew)
			If mdiForm Is Nothing Then
				MessageBox.Show("Unable to find the PMS main window.", "Todays Bussiness Result and Action Required", MessageBoxButtons.OK, MessageBoxIcon.Warning)
				Exit Sub
			End If
			' The False argument is passed unchanged to the parent's opener.
			mdiForm.OpenTodaysBusinessResultReport(False)
		Catch ex As Exception
			MessageBox.Show("Unable to open Today's Bussiness Result report." & Environment.NewLine & ex.Message, "Todays Bussiness Result and Action Required", MessageBoxButtons.OK, MessageBoxIcon.Warning)
		End Try
	End Sub
	
	''' <summary>
	''' The menu item runs the product/company breakage/expiry report in its regular, non-fast mode.
	''' </summary>
	Public Sub mnurptsalebreakexpiryprodcomp_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnurptsalebreakexpiryprodcomp.Click
		Call PmsRunBreakageExpiryProdCompReport(False)
	End Sub
	
	''' <summary>
	''' Fast-mode counterpart of the handler above. It has no Handles clause, so this declaration
	''' alone does not bind it to a menu click.
	''' </summary>
	Private Sub mnurptsalebreakexpiryprodcompFast_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
		Call PmsRunBreakageExpiryProdCompReport(True)
	End Sub
End Class
