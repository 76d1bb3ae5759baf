' Menu handlers on Form11 that fill the shared display buffer with product listing and sales
' reports. Each handler either lets the user pick a report type in the shared selection dialog or
' runs a fixed report. It then calls a report library method with the connection, the current
' range cdt1/cdt2 and the DispStack/DispRecord buffers, and copies the returned two-dimensional
' array (key "2") into DispRecord. The returned level (key "1") becomes DispStack, that record's
' stored date range is written back to cdt1/cdt2, and JK_SettingDisplayBoard redraws the form. On
' Error Resume Next is used throughout, so a failing step moves on to the next line.
Option Strict Off
Option Explicit On
Imports ELDETRO.EncryptionUtil
Imports ELDETRO.ModJk
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports System.Drawing.Printing
Imports System.Drawing.Bitmap
Imports Newtonsoft.Json
Imports ELDETRO.ModOfficedbf

Partial Friend Class Form11
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' Shows a six-way choice of product listing reports and loads the chosen one into this form's
	''' display buffer.
	''' </summary>
	Public Sub mnulistprod_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnulistprod.Click
		On Error Resume Next
		Dim RptArr As Object
		Dim i, J As Object
		Dim dtFrom As Date
		Dim dtTo As Date
		Dim OBJFORM As Object

		Dim strRegion As String = String.Empty
		Dim strTitle As String = String.Empty

		strTitle = "Select Invoice Type Listing Report"
		' Six comma-separated entries follow the prefix, and grid rows 1 to 6 are tested below,
		' one report per row.
		strRegion = "|SL|Group/Company/Composition,ALL,Company Wise With Composition,Party Wise Product Rate,RCM Product List,Level Wise Product"
		Call Sk_LoadCusparty(strRegion, 1, "", "4000", "1", 2, OBJFORM, 0, "", "", Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, "", 0, 0, 0, 0, 0, 0, 0, False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", Nothing, Nothing, Nothing, Nothing, strTitle, "")

		' A grid with only its first row offers no choice, and an unchecked cbCheckReject also
		' ends the handler. In both cases the display and the date range are left unchanged.
		If Sk_FrmCusparty.MSHFlexGrid1.Rows = 1 Then
			Exit Sub
		End If
		If Sk_FrmCusparty.cbCheckReject.Checked = False Then
			Exit Sub
		End If
		' The range is read before Form11Clear runs, so the report uses the range that was current
		' when the menu was clicked.
		dtFrom = cdt1
		dtTo = cdt2
		Dim e As Object = Nothing
		Call Form11Clear(e)

		Combo1.Visible = False
		Combo2.Visible = False
		Dim RptNet As New PmsEssReportNet.ReportEssNet
		Dim RptNet2 As New PmsEssReport2Net.ReportEssReport2Net
		Dim mNewForm11 As New Form11

		' The rows are tested in order and the first row whose column 1 holds 1 decides the
		' report. For example, if rows 3 and 5 are both marked, only the company-with-composition
		' report runs.
		If (Val(Sk_FrmCusparty.MSHFlexGrid1.TextMatrix(1, 1)) = 1) Then
			retval2 = RptNet2.ProductListing_Main(Me, ADOStrcnn, UseReportDateUniv, dtFrom, dtTo, DispStack, DispRecord, LoginOperator, "", "", 0, 0)
			RptArr = retval2("2")
			' Copies cell by cell into the existing DispRecord array instead of replacing it. Each
			' cell of the result goes to the same (row, column) index.
			For i = LBound(RptArr, 1) To UBound(RptArr, 1)
				For J = LBound(RptArr, 2) To UBound(RptArr, 2)
					DispRecord(i, J) = RptArr(i, J)
				Next
			Next
		ElseIf (Val(Sk_FrmCusparty.MSHFlexGrid1.TextMatrix(2, 1)) = 1) Then
			retval2 = RptNet2.ProdReportAll_Main(Me, ADOStrcnn, UseReportDateUniv, dtFrom, dtTo, DispStack, DispRecord, LoginOperator, "", "", 0, 0)
			RptArr = retval2("2")
			For i = LBound(RptArr, 1) To UBound(RptArr, 1)
				For J = LBound(RptArr, 2) To UBound(RptArr, 2)
					DispRecord(i, J) = RptArr(i, J)
				Next
			Next
		ElseIf (Val(Sk_FrmCusparty.MSHFlexGrid1.TextMatrix(3, 1)) = 1) Then
			retval2 = RptNet.SK_CompanyProductListWithCOmposition_Main(Me, ADOStrcnn, UseReportDateUniv, dtFrom, dtTo, DispStack, DispRecord, LoginOperator, "", "", 0)
			RptArr = retval2("2")
			For i = LBound(RptArr, 1) To UBound(RptArr, 1)
				For J = LBound(RptArr, 2) To UBound(RptArr, 2)
					DispRecord(i, J) = RptArr(i, J)
				Next
			Next

		ElseIf (Val(Sk_FrmCusparty.MSHFlexGrid1.TextMatrix(4, 1)) = 1) Then

			retval2 = RptNet2.MR_Partyrate_Main(Me, ADOStrcnn, UseReportDateUniv, dtFrom, dtTo, DispStack, DispRecord, LoginOperator, "", "", 0)
			RptArr = retval2("2")
			For i = LBound(RptArr, 1) To UBound(RptArr, 1)
				For J = LBound(RptArr, 2) To UBound(RptArr, 2)
					DispRecord(i, J) = RptArr(i, J)
				Next
			Next
		ElseIf (Val(Sk_FrmCusparty.MSHFlexGrid1.TextMatrix(5, 1)) = 1) Then

			retval2 = RptNet2.ProdReportServeAll_Main(Me, ADOStrcnn, UseReportDateUniv, dtFrom, dtTo, DispStack, DispRecord, LoginOperator, "", "", 0)
			RptArr = retval2("2")
			For i = LBound(RptArr, 1) To UBound(RptArr, 1)
				For J = LBound(RptArr, 2) To UBound(RptArr, 2)
					DispRecord(i, J) = RptArr(i, J)
				Next
			Next

		ElseIf (Val(Sk_FrmCusparty.MSHFlexGrid1.TextMatrix(6, 1)) = 1) Then

			retval2 = RptNet.MR_Prdlevelwise_Main(Me, ADOStrcnn, UseReportDateUniv, dtFrom, dtTo, DispStack, DispRecord, LoginOperator, "", "", 0)
			RptArr = retval2("2")
			For i = LBound(RptArr, 1) To UBound(RptArr, 1)
				For J = LBound(RptArr, 2) To UBound(RptArr, 2)
					DispRecord(i, J) = RptArr(i, J)
				Next
			Next
		End If
		' The same value is both the new display level and the DispRecord row that describes it.
		DispStack = CShort(retval2("1"))
		Dim TempStr As String()
		Dim RecIndex As Integer
		RecIndex = CInt(retval2("1"))

		' Column 0 of that row holds text whose part after "|PMS|" is a column number. The from
		' date is in that column and the to date in the next one. For example, "x|PMS|7" reads
		' dates from columns 7 and 8; with Option Strict Off, "7" + 1 adds numerically to 8.
		TempStr = Split(DispRecord(RecIndex, 0), "|PMS|")
		dtFrom = CDate(DispRecord(RecIndex, TempStr(1)))
		dtTo = CDate(DispRecord(RecIndex, TempStr(1) + 1))
		cdt1 = dtFrom
		cdt2 = dtTo

		' Redraws this form from the updated DispStack and DispRecord.
		Call JK_SettingDisplayBoard(Me, 0)
		Exit Sub

	End Sub

	''' <summary>
	''' Loads the rack product list using the current cdt1/cdt2 range.
	''' </summary>
	Public Sub mnulistrack_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnulistrack.Click
		On Error Resume Next
		Dim RptArr As Object
		Dim i, J As Object
		Dim dtTo As Date
		Dim dtFrom As Date = cdt1

		dtTo = cdt2
		Dim RptNet As New PmsEssReportNet.ReportEssNet
		Dim mNewForm11 As New Form11
		Dim mNewForm As New Form11
		Dim TempStr As String()
		Dim RecIndex As Integer

		If NewWinFlag > 0 Then
			mNewForm11 = mNewForm
			retval2 = RptNet.Sk_RackProductList(mNewForm11, ADOStrcnn, UseReportDateUniv, dtFrom, dtTo, DispStack, DispRecord, LoginOperator, "", "")

			RptArr = retval2("2")
			For i = LBound(RptArr, 1) To UBound(RptArr, 1)
				For J = LBound(RptArr, 2) To UBound(RptArr, 2)
					DispRecord(i, J) = RptArr(i, J)
				Next
			Next
			mNewForm.MSHFlexGrid1.Focus()

		Else
			' In the same-window case, this form is cleared and its combos hidden before the
			' report fills it.
			Dim e As Object
			e = Nothing
			Call Form11Clear(e)

			Combo1.Visible = False
			Combo2.Visible = False

			retval2 = RptNet.Sk_RackProductList(Me, ADOStrcnn, UseReportDateUniv, dtFrom, dtTo, DispStack, DispRecord, LoginOperator, "", "")
			RptArr = retval2("2")
			For i = LBound(RptArr, 1) To UBound(RptArr, 1)
				For J = LBound(RptArr, 2) To UBound(RptArr, 2)
					DispRecord(i, J) = RptArr(i, J)
				Next
			Next
			MSHFlexGrid1.Focus()

		End If
		' In both branches the level, the restored date range and the redraw below apply to this
		' form.
		DispStack = CShort(retval2("1"))
		RecIndex = CInt(retval2("1"))
		TempStr = Split(DispRecord(RecIndex, 0), "|PMS|")
		dtFrom = CDate(DispRecord(RecIndex, TempStr(1)))
		dtTo = CDate(DispRecord(RecIndex, TempStr(1) + 1))
		cdt1 = dtFrom
		cdt2 = dtTo

		Call JK_SettingDisplayBoard(Me, 0)
		Exit Sub

	End Sub

	''' <summary>
	''' Only clears the form and hides the combos; no report is loaded. It has no Handles clause, so
	''' it runs only when called directly.
	''' </summary>
	Private Sub mnulistscheme_Click()
		On Error Resume Next
		Dim e As Object = Nothing
		Call Form11Clear(e)

		Combo1.Visible = False
		Combo2.Visible = False
		Exit Sub

	End Sub

	''' <summary>
	''' Runs the all-company product-wise sale report with the same new-window or same-window choice
	''' and the same date restore as the rack list handler.
	''' </summary>
	Public Sub mnumonthlyallcompany_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnumonthlyallcompany.Click
		On Error Resume Next
		Dim RptArr As Object
		Dim i, J As Object
		Dim dtTo As Date
		Dim dtFrom As Date = cdt1

		dtTo = cdt2
		Dim RptNet As New PmsEssReportNet.ReportEssNet
		Dim mNewForm11 As New Form11
		Dim mNewForm As New Form11
		Dim TempStr As String()
		Dim RecIndex As Integer

		If NewWinFlag > 0 Then
			mNewForm11 = mNewForm
			retval2 = RptNet.CompProductWiseSaleReportCompany_All_Main(mNewForm11, ADOStrcnn, UseReportDateUniv, dtFrom, dtTo, DispStack, DispRecord, LoginOperator, "", "", 0)

			RptArr = retval2("2")
			For i = LBound(RptArr, 1) To UBound(RptArr, 1)
				For J = LBound(RptArr, 2) To UBound(RptArr, 2)
					DispRecord(i, J) = RptArr(i, J)
				Next
			Next
			mNewForm.MSHFlexGrid1.Focus()

		Else
			Dim e As Object
			e = Nothing
			Call Form11Clear(e)

			Combo1.Visible = False
			Combo2.Visible = False

			retval2 = RptNet.CompProductWiseSaleReportCompany_All_Main(Me, ADOStrcnn, UseReportDateUniv, dtFrom, dtTo, DispStack, DispRecord, LoginOperator, "", "", 0)
			RptArr = retval2("2")
			For i = LBound(RptArr, 1) To UBound(RptArr, 1)
				For J = LBound(RptArr, 2) To UBound(RptArr, 2)
					DispRecord(i, J) = RptArr(i, J)
				Next
			Next
			MSHFlexGrid1.Focus()

		End If
		' Reads the new level and its date range from the record that retval2("1") points to, as
		' in the product listing handler.
		DispStack = CShort(retval2("1"))
		RecIndex = CInt(retval2("1"))
		TempStr = Split(DispRecord(RecIndex, 0), "|PMS|")
		dtFrom = CDate(DispRecord(RecIndex, TempStr(1)))
		dtTo = CDate(DispRecord(RecIndex, TempStr(1) + 1))
		cdt1 = dtFrom
		cdt2 = dtTo

		Call JK_SettingDisplayBoard(Me, 0)
		Exit Sub

	End Sub

End Class
