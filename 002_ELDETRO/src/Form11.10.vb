' Menu handlers that produce account reports (balance sheet, profit and loss, trial balance and a
' company-wise collection summary) into the shared pms display state. The first three handlers may
' offer an old or new report style, chosen by popup; the collection handler always takes the new
' route. The new route calls a report library, copies the returned grid into pms.DispRecord, sets
' pms.DispStack, then reads the report's period dates back into pms.cdt1 and pms.cdt2 before
' JK_SettingDisplayBoard. The old route clears this form, runs a local report routine and restores
' the dates saved before it ran. With On Error Resume Next, any failing step is skipped and the
' handler carries on.
Option Strict Off
Option Explicit On
Imports Microsoft.VisualBasic.Compatibility
Imports VB = Microsoft.VisualBasic
Partial Friend Class Form11
	Inherits System.Windows.Forms.Form
	''' <summary>
	''' pResult 1 means old style and 2 means new style. Each missing tax-account table sets its own
	''' flag, and all three missing forces pResult to 1. For example, if only Sale_TaxAc exists,
	''' pResult stays 0 and the popup is shown when AllowNew_TaxAc is true.
	''' </summary>
	Public Sub mnuaccountledgerbalance_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuaccountledgerbalance.Click
		On Error Resume Next
		Dim T As Object
		Dim I As Object
		Dim resultvar As Object
		Dim varTax As Object
		Dim status_Renamed As Boolean
		Dim pResult As Integer
		Dim NoSale_TaxAc, NoTout_TaxAc, NoCredit_TaxAc As Integer



		Dim BCdt1 As Date
		Dim BCdt2 As Date


		status_Renamed = MR_PMSCheckTable("Sale_TaxAc", pms.ADOStrcnn, True)
		If status_Renamed = False Then
			NoSale_TaxAc = 1
		End If
		status_Renamed = MR_PMSCheckTable("Tout_TaxAc", pms.ADOStrcnn, True)
		If status_Renamed = False Then
			NoTout_TaxAc = 1
		End If
		status_Renamed = MR_PMSCheckTable("Credit_TaxAc", pms.ADOStrcnn, True)
		If status_Renamed = False Then
			NoCredit_TaxAc = 1
		End If
		If NoSale_TaxAc = 1 And NoTout_TaxAc = 1 And NoCredit_TaxAc = 1 Then
			pResult = 1
		End If
		' The popup is reached only when at least one tax table exists and AllowNew_TaxAc is set;
		' otherwise the old style is used without asking.
		If pResult <> 1 And AllowNew_TaxAc Then
			varTax = PmsUtl.AS_enmPopUpOption.OptionNew
			pResult = PmsUtl.AS_LoadPopUp_081011(varTax, "PMS REPORT", "Balance Sheet Report Style", "&Old Balance Sheet Report", "&New Balance Sheet Report", True, True, 1, True, 0)
		Else
			pResult = 1
		End If
		' Declared before the branch so both branches can hand it to JK_SettingDisplayBoard when
		' NewWinFlag > 0.
		Dim vGlobalNewForm11 As New Form11New
		If pResult = 2 Then
			' The saved dates are not put back on this route; pms.cdt1 and pms.cdt2 are replaced
			' by the period read from the report further down.
			BCdt1 = pms.cdt1
			BCdt2 = pms.cdt2
			Dim obj As New PmsEssacNet.PmsEssac4
			Dim F As New Form11New
			' A positive NewWinFlag sends the report to a separate Form11New; otherwise this form
			' is cleared, its combos hidden, and the report drawn into Me.
			If NewWinFlag > 0 Then
				vGlobalNewForm11 = F
				pms.retval2 = obj.BalanceSheet_Main(vGlobalNewForm11, pms.ADOStrcnn, pms.UseReportDateUniv, pms.cdt1, pms.cdt2, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0)
				resultvar = pms.retval2.Item("2")
				' The copy uses resultvar's own bounds in both dimensions, so pms.DispRecord must
				' be at least that large; an out-of-range index is skipped silently because of On
				' Error Resume Next.
				For I = LBound(resultvar, 1) To UBound(resultvar, 1)
					For T = LBound(resultvar, 2) To UBound(resultvar, 2)
						pms.DispRecord(I, T) = resultvar(I, T)
					Next 
				Next 
				F.MSHFlexGrid1.Focus()
			Else
				pms.Form11Clear(Nothing)
				Combo1.Visible = False
				Combo2.Visible = False
				pms.retval2 = obj.BalanceSheet_Main(Me, pms.ADOStrcnn, pms.UseReportDateUniv, pms.cdt1, pms.cdt2, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0)
				resultvar = pms.retval2.Item("2")
				For I = LBound(resultvar, 1) To UBound(resultvar, 1)
					For T = LBound(resultvar, 2) To UBound(resultvar, 2)
						pms.DispRecord(I, T) = resultvar(I, T)
					Next 
				Next 
				MSHFlexGrid1.Focus()
			End If

			' Item "1" is the row index of the newest record; it becomes the display stack pointer
			' and the row t1 from which the dates are read.
			pms.DispStack = pms.retval2.Item("1")
			Dim splitarr As String()
			Dim t1 As Integer
			t1 = pms.retval2.Item("1")
			' Column 0 of that row holds text split on "|PMS|", and its second part is a column
			' number. For example, "x|PMS|5" gives splitarr(1) = "5", so the start date comes from
			' column 5 and the end date from column 6, since "5" + 1 is converted to 6 with Option
			' Strict Off.
			splitarr = Split(pms.DispRecord(t1, 0), "|PMS|")
			Dim Balcdt1 As Date
			Dim Balcdt2 As Date
			Balcdt1 = pms.DispRecord(t1, splitarr(1))
			Balcdt2 = pms.DispRecord(t1, (splitarr(1) + 1))
			' Leaves the report's own period in pms.cdt1 and pms.cdt2 for whatever runs next.
			pms.cdt1 = Balcdt1
			pms.cdt2 = Balcdt2
			JK_SettingDisplayBoard(IIf(NewWinFlag > 0, vGlobalNewForm11, Me), 0)
		Else
			BCdt1 = pms.cdt1
			BCdt2 = pms.cdt2
			pms.Form11Clear(Nothing)
			Combo1.Visible = False
			Combo2.Visible = False

			' Whatever BalanceSheet leaves in pms.cdt1 and pms.cdt2 is discarded, because the
			' dates saved beforehand are written back next.
			BalanceSheet(Me)
			pms.cdt1 = BCdt1
			pms.cdt2 = BCdt2
			JK_SettingDisplayBoard(IIf(NewWinFlag > 0, vGlobalNewForm11, Me), 0)

		End If
	End Sub
	''' <summary>
	''' Same choice, copy and date steps as the balance sheet handler, but the new window is a
	''' Form11 and JK_SettingDisplayBoard always receives Me.
	''' </summary>
	Public Sub mnuaccountledgerprofit_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuaccountledgerprofit.Click
		On Error Resume Next
		Dim T As Object
		Dim I As Object
		Dim resultvar As Object
		Dim varTax As Object
		Dim status_Renamed As Boolean
		Dim pResult As Integer

		Dim NoSale_TaxAc, NoTout_TaxAc, NoCredit_TaxAc As Integer

		Dim BCdt1 As Date
		Dim BCdt2 As Date
		status_Renamed = MR_PMSCheckTable("Sale_TaxAc", pms.ADOStrcnn, True)
		If status_Renamed = False Then
			NoSale_TaxAc = 1
		End If
		status_Renamed = MR_PMSCheckTable("Tout_TaxAc", pms.ADOStrcnn, True)
		If status_Renamed = False Then
			NoTout_TaxAc = 1
		End If
		status_Renamed = MR_PMSCheckTable("Credit_TaxAc", pms.ADOStrcnn, True)
		If status_Renamed = False Then
			NoCredit_TaxAc = 1
		End If
		If NoSale_TaxAc = 1 And NoTout_TaxAc = 1 And NoCredit_TaxAc = 1 Then
			pResult = 1
		End If
		If pResult <> 1 And AllowNew_TaxAc Then

			varTax = PmsUtl.AS_enmPopUpOption.OptionNew
			pResult = PmsUtl.AS_LoadPopUp_081011(varTax, "PMS REPORT", "Profit And Loss Report Style", "&Old Profit&&Loss Report", "&New Profit&&Loss Report", True, True, 1, True, 0)
		Else
			pResult = 1
		End If
		If pResult = 2 Then
			BCdt1 = pms.cdt1
			BCdt2 = pms.cdt2
			Dim obj As New PmsEssacNet.PmsEssac4
			Dim F As New Form11
			Dim newf As New Form11
			If NewWinFlag > 0 Then
				' F and newf refer to the same form after this, so the focus call below acts on
				' the form that was filled.
				F = newf
				pms.retval2 = obj.ProfitLossAc_MAIN(F, pms.ADOStrcnn, pms.UseReportDateUniv, pms.cdt1, pms.cdt2, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0)
				resultvar = pms.retval2.Item("2")
				For I = LBound(resultvar, 1) To UBound(resultvar, 1)
					For T = LBound(resultvar, 2) To UBound(resultvar, 2)
						pms.DispRecord(I, T) = resultvar(I, T)
					Next 
				Next 
				newf.MSHFlexGrid1.Focus()
			Else
				pms.Form11Clear(Nothing)
				Combo1.Visible = False
				Combo2.Visible = False
				pms.retval2 = obj.ProfitLossAc_MAIN(Me, pms.ADOStrcnn, pms.UseReportDateUniv, pms.cdt1, pms.cdt2, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0)
				resultvar = pms.retval2.Item("2")
				For I = LBound(resultvar, 1) To UBound(resultvar, 1)
					For T = LBound(resultvar, 2) To UBound(resultvar, 2)
						pms.DispRecord(I, T) = resultvar(I, T)
					Next 
				Next 
				MSHFlexGrid1.Focus()
			End If
			pms.DispStack = pms.retval2.Item("1")
			Dim splitarr As String()
			Dim t1 As Integer
			t1 = pms.retval2.Item("1")
			splitarr = Split(pms.DispRecord(t1, 0), "|PMS|")
			Dim Profitcdt1 As Date
			Dim Profitcdt2 As Date
			Profitcdt1 = pms.DispRecord(t1, splitarr(1))
			Profitcdt2 = pms.DispRecord(t1, (splitarr(1) + 1))
			pms.cdt1 = Profitcdt1
			pms.cdt2 = Profitcdt2
			JK_SettingDisplayBoard(Me, 0)
		Else


			BCdt1 = pms.cdt1
			BCdt2 = pms.cdt2
			pms.Form11Clear(Nothing)
			Combo1.Visible = False
			Combo2.Visible = False

			' The saved dates are restored after ProfitLossAc, as in the old balance sheet route.
			ProfitLossAc(Me)
			pms.cdt1 = BCdt1
			pms.cdt2 = BCdt2
			JK_SettingDisplayBoard(Me, 0)
		End If


	End Sub
	''' <summary>
	''' Here the style choice only selects which library method fills the grid; both styles share
	''' the copy and date steps, and no dates are restored afterwards.
	''' </summary>
	Public Sub mnuaccountledgertrial_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuaccountledgertrial.Click
		On Error Resume Next
		Dim T As Object
		Dim I As Object
		Dim resultvar As Object
		Dim varTax As Object
		Dim status_Renamed As Boolean
		Dim pResult As Integer

		Dim NoSale_TaxAc, NoTout_TaxAc, NoCredit_TaxAc As Integer

		status_Renamed = MR_PMSCheckTable("Sale_TaxAc", pms.ADOStrcnn, True)
		If status_Renamed = False Then
			NoSale_TaxAc = 1
		End If
		status_Renamed = MR_PMSCheckTable("Tout_TaxAc", pms.ADOStrcnn, True)
		If status_Renamed = False Then
			NoTout_TaxAc = 1
		End If
		status_Renamed = MR_PMSCheckTable("Credit_TaxAc", pms.ADOStrcnn, True)
		If status_Renamed = False Then
			NoCredit_TaxAc = 1
		End If
		If NoSale_TaxAc = 1 And NoTout_TaxAc = 1 And NoCredit_TaxAc = 1 Then
			pResult = 1
		End If
		' If AllowNew_TaxAc is false, or all three tax tables are missing, pResult becomes 1 and
		' the _ORG variant is used.
		If pResult <> 1 And AllowNew_TaxAc Then
			varTax = PmsUtl.AS_enmPopUpOption.OptionNew
			pResult = PmsUtl.AS_LoadPopUp_081011(varTax, "PMS REPORT", "Trial Balance Report Style", "&Old Trial Balance Report", "&New Trial Balance Report", True, True, 1, True, 0)
		Else
			pResult = 1
		End If

		Dim xcdt1, xcdt2 As Date
		xcdt1 = pms.cdt1
		xcdt2 = pms.cdt2
		Dim obj As New PmsEssacNet.PmsEssac4
		Dim F As New Form11New
		Dim newf As New Form11New
		If NewWinFlag > 0 Then
			F = newf
			' pResult 2 calls TrailBalanceAllWithGroup; any other value, including a popup result
			' other than 2, falls through to TrailBalanceAllWithGroup_ORG.
			If pResult = 2 Then
				pms.retval2 = obj.TrailBalanceAllWithGroup(F, pms.ADOStrcnn, pms.UseReportDateUniv, pms.cdt1, pms.cdt2, pms.DispStack, pms.DispRecord, pms.LoginOperator, pms.D_pwd, WArea, "", "", 0)
			Else
				pms.retval2 = obj.TrailBalanceAllWithGroup_ORG(F, pms.ADOStrcnn, pms.UseReportDateUniv, pms.cdt1, pms.cdt2, pms.DispStack, pms.DispRecord, pms.LoginOperator, pms.D_pwd, WArea, 0)
			End If
			' The same element-by-element copy as in the other handlers; the target grid must
			' cover resultvar's bounds.
			resultvar = pms.retval2.Item("2")
			For I = LBound(resultvar, 1) To UBound(resultvar, 1)
				For T = LBound(resultvar, 2) To UBound(resultvar, 2)
					pms.DispRecord(I, T) = resultvar(I, T)
				Next 
			Next 
			newf.MSHFlexGrid1.Focus()
		Else
			pms.Form11Clear(Nothing)
			Combo1.Visible = False
			Combo2.Visible = False
			If pResult = 2 Then
				pms.retval2 = obj.TrailBalanceAllWithGroup(Me, pms.ADOStrcnn, pms.UseReportDateUniv, pms.cdt1, pms.cdt2, pms.DispStack, pms.DispRecord, pms.LoginOperator, pms.D_pwd, WArea, "", "", 0)
			Else
				pms.retval2 = obj.TrailBalanceAllWithGroup_ORG(Me, pms.ADOStrcnn, pms.UseReportDateUniv, pms.cdt1, pms.cdt2, pms.DispStack, pms.DispRecord, pms.LoginOperator, pms.D_pwd, WArea, 0)
			End If
			resultvar = pms.retval2.Item("2")
			For I = LBound(resultvar, 1) To UBound(resultvar, 1)
				For T = LBound(resultvar, 2) To UBound(resultvar, 2)
					pms.DispRecord(I, T) = resultvar(I, T)
				Next 
			Next 
			MSHFlexGrid1.Focus()
		End If
		' As in the other handlers, item "1" gives the row whose column 0 points to the date
		' columns.
		pms.DispStack = pms.retval2.Item("1")
		Dim splitarr As String()
		Dim t1 As Integer
		t1 = pms.retval2.Item("1")
		splitarr = Split(pms.DispRecord(t1, 0), "|PMS|")
		Dim Trailcdt1 As Date
		Dim Trailcdt2 As Date
		Trailcdt1 = pms.DispRecord(t1, splitarr(1))
		Trailcdt2 = pms.DispRecord(t1, (splitarr(1) + 1))
		' After the trial balance, the report's period stays in pms.cdt1 and pms.cdt2.
		pms.cdt1 = Trailcdt1
		pms.cdt2 = Trailcdt2
		JK_SettingDisplayBoard(Me, 0)
	End Sub
	Public Sub mnuanalysiscollectioncomp_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuanalysiscollectioncomp.Click
		On Error Resume Next
		' Collection Report Summary (Sale and Credit)
		Dim I As Object
		Dim t As Object
		Dim resultvar As Object
		Dim zcdt1, zcdt2 As Date
		zcdt1 = pms.cdt1
		zcdt2 = pms.cdt2
		' No tax-table check or popup here; this handler always uses ReportEssNet and the same
		' copy and date extraction as the new-style reports.
		Dim obj As New PmsEssReportNet.ReportEssNet
		Dim F As New Form11
		Dim newf As New Form11
		' As elsewhere, a positive NewWinFlag fills a separate form, and otherwise this form is
		' cleared and reused.
		If NewWinFlag > 0 Then
			F = newf
			pms.retval2 = obj.Sk_CollectionCompanyWise_MAIN(F, pms.ADOStrcnn, pms.UseReportDateUniv, pms.cdt1, pms.cdt2, pms.DispStack, pms.DispRecord, pms.LoginOperator, pms.D_pwd, WArea, "", "", 0, False)
			resultvar = pms.retval2.Item("2")
			For I = LBound(resultvar, 1) To UBound(resultvar, 1)
				For t = LBound(resultvar, 2) To UBound(resultvar, 2)
					pms.DispRecord(I, t) = resultvar(I, t)
				Next 
			Next 
			newf.MSHFlexGrid1.Focus()
		Else
			pms.Form11Clear(Nothing)
			Combo1.Visible = False
			Combo2.Visible = False
			pms.retval2 = obj.Sk_CollectionCompanyWise_MAIN(Me, pms.ADOStrcnn, pms.UseReportDateUniv, pms.cdt1, pms.cdt2, pms.DispStack, pms.DispRecord, pms.LoginOperator, pms.D_pwd, WArea, "", "", 0, False)
			resultvar = pms.retval2.Item("2")
			For I = LBound(resultvar, 1) To UBound(resultvar, 1)
				For t = LBound(resultvar, 2) To UBound(resultvar, 2)
					pms.DispRecord(I, t) = resultvar(I, t)
				Next 
			Next 
			MSHFlexGrid1.Focus()
		End If
		' The top row's column 0 names the date column, and the next column holds the end date.
		pms.DispStack = pms.retval2.Item("1")
		Dim splitarr As String()
		Dim t1 As Integer
		t1 = pms.retval2.Item("1")
		splitarr = Split(pms.DispRecord(t1, 0), "|PMS|")
		Dim Trailcdt1 As Date
		Dim Trailcdt2 As Date
		Trailcdt1 = pms.DispRecord(t1, splitarr(1))
		Trailcdt2 = pms.DispRecord(t1, (splitarr(1) + 1))
		' The collection report's period replaces pms.cdt1 and pms.cdt2, with no restore of zcdt1
		' or zcdt2.
		pms.cdt1 = Trailcdt1
		pms.cdt2 = Trailcdt2
		JK_SettingDisplayBoard(Me, 0)
	End Sub
End Class
