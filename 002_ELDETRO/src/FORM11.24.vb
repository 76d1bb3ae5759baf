' Five menu handlers run different reports through an external report object and keep shared state
' in `pms` up to date afterwards. Each handler reads the current date range from
' `pms.cdt1`/`pms.cdt2` and passes the connection, display stack and display record table to the
' report method. The report is drawn either into a fresh `Form11` (when `NewWinFlag` is positive)
' or into this form after clearing it. The returned collection is then copied into
' `pms.DispRecord`, and its top index becomes `pms.DispStack`. The date range is reloaded from
' that top record before the display board is refreshed.
Option Strict Off
Option Explicit On

Imports Microsoft.VisualBasic.Compatibility
Partial Friend Class Form11
	Inherits System.Windows.Forms.Form
	''' <summary>
	''' Shows the full purchase report. It is the only handler here that uses the `PmsEssReport2Net`
	''' report class; the others use `PmsEssReportNet`.
	''' </summary>
	Public Sub mnupurrptall_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnupurrptall.Click
		' Any runtime error skips just the failing statement, and the handler carries on with
		' whatever values are left.
		On Error Resume Next
		Dim retval As Object
		Dim i As Object
		Dim j As Object
		Dim fdt As Date
		Dim tdt As Date
		
		Dim Txt2 As Form11
		Dim lTxt As Form11
		Dim LastDis As Integer
		Dim lastrec() As String
		
		' Copies the shared range so the report call receives the dates in effect before this run;
		' both locals are overwritten later with the range stored in the new record.
		fdt = pms.cdt1
		tdt = pms.cdt2
		
		
		Dim rptessreport As New PmsEssReport2Net.ReportEssReport2Net
		Txt2 = New Form11
		lTxt = New Form11
		
		' With a positive flag, output goes to `lTxt`, a new `Form11`, and this form's grid and
		' combos are left as they are.
		If NewWinFlag > 0 Then
			Txt2 = lTxt
			
			pms.retval2 = rptessreport.PurchaseReportAll_Main(Txt2, pms.ADOStrcnn, pms.UseReportDateUniv, fdt, tdt, pms.DispStack, pms.DispRecord, LoginOperator, "", "")
			
			
			
			' Item "2" of the result is a two-dimensional array; every cell is copied into the
			' shared `pms.DispRecord` at the same indices, so its bounds must fit within
			' `DispRecord`.
			retval = pms.retval2.Item("2")
			For i = LBound(retval, 1) To UBound(retval, 1)
				For j = LBound(retval, 2) To UBound(retval, 2)
					pms.DispRecord(i, j) = retval(i, j)
				Next 
			Next 
			lTxt.MSHFlexGrid1.Focus()
			
			
			
		Else
			
			' Clearing runs before the report writes into this form, so rows from the previous
			' report are not left beside the new ones.
			Call pms.Form11Clear(Nothing)
			
			Combo1.Visible = False
			Combo2.Visible = False
			
			
			pms.retval2 = rptessreport.PurchaseReportAll_Main(Me, pms.ADOStrcnn, pms.UseReportDateUniv, fdt, tdt, pms.DispStack, pms.DispRecord, LoginOperator, "", "")
			
			
			
			retval = pms.retval2.Item("2")
			For i = LBound(retval, 1) To UBound(retval, 1)
				For j = LBound(retval, 2) To UBound(retval, 2)
					pms.DispRecord(i, j) = retval(i, j)
				Next 
			Next 
			
			MSHFlexGrid1.Focus()
		End If
		' Item "1" is the index of the newest display entry; it becomes the shared stack pointer
		' and the row used for the date lookup below.
		pms.DispStack = pms.retval2.Item("1")
		LastDis = pms.retval2.Item("1")
		' Column 0 of that row holds fields joined by "|PMS|"; the second field gives the column
		' where the stored dates start.
		lastrec = Split(pms.DispRecord(LastDis, 0), "|PMS|")
		
		' Example: if column 0 is "x|PMS|5", the from-date comes from column 5 and the to-date
		' from column 6, because "5" + 1 is converted to a number under `Option Strict Off`.
		fdt = pms.DispRecord(LastDis, lastrec(1))
		tdt = pms.DispRecord(LastDis, lastrec(1) + 1)
		
		' Writing the range back keeps the shared dates matched to the record now on top of the
		' stack for the next report or navigation step.
		pms.cdt1 = fdt
		pms.cdt2 = tdt
		
		' Refreshes the display board for this form with mode 0 once the shared state is
		' consistent.
		Call JK_SettingDisplayBoard(Me, 0)
	End Sub
	''' <summary>
	''' Company purchase report. It has the same flow as the full report but uses a different report
	''' method and an extra trailing 0 argument.
	''' </summary>
	Public Sub mnupurrptcomp_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnupurrptcomp.Click
		On Error Resume Next
		Dim retval As Object
		Dim i As Object
		Dim j As Object
		Dim fdt As Date
		Dim tdt As Date
		
		Dim Txt2 As Form11
		Dim lTxt As Form11
		Dim LastDis As Integer
		Dim lastrec() As String
		
		fdt = pms.cdt1
		tdt = pms.cdt2
		
		Dim rptessreport As New PmsEssReportNet.ReportEssNet
		Txt2 = New Form11
		lTxt = New Form11
		
		If NewWinFlag > 0 Then
			Txt2 = lTxt
			' Passes `pms.cdt1`/`pms.cdt2` directly; at this point they equal `fdt`/`tdt`, so the
			' report receives the same range.
			pms.retval2 = rptessreport.PurchaseReportCompany(Txt2, pms.ADOStrcnn, pms.UseReportDateUniv, pms.cdt1, pms.cdt2, pms.DispStack, pms.DispRecord, LoginOperator, "", "", 0)
			retval = pms.retval2.Item("2")
			For i = LBound(retval, 1) To UBound(retval, 1)
				For j = LBound(retval, 2) To UBound(retval, 2)
					pms.DispRecord(i, j) = retval(i, j)
				Next 
			Next 
			lTxt.MSHFlexGrid1.Focus()
			
			
			
		Else
			
			Call pms.Form11Clear(Nothing)
			Combo1.Visible = False
			Combo2.Visible = False
			
			pms.retval2 = rptessreport.PurchaseReportCompany(Me, pms.ADOStrcnn, pms.UseReportDateUniv, pms.cdt1, pms.cdt2, pms.DispStack, pms.DispRecord, LoginOperator, "", "", 0)
			retval = pms.retval2.Item("2")
			For i = LBound(retval, 1) To UBound(retval, 1)
				For j = LBound(retval, 2) To UBound(retval, 2)
					pms.DispRecord(i, j) = retval(i, j)
				Next 
			Next 
			
			MSHFlexGrid1.Focus()
		End If
		pms.DispStack = pms.retval2.Item("1")
		LastDis = pms.retval2.Item("1")
		' The same split-and-lookup as above, so each report method must store the date column
		' index in field 1 of column 0.
		lastrec = Split(pms.DispRecord(LastDis, 0), "|PMS|")
		
		fdt = pms.DispRecord(LastDis, lastrec(1))
		tdt = pms.DispRecord(LastDis, lastrec(1) + 1)
		
		pms.cdt1 = fdt
		pms.cdt2 = tdt
		
		Call JK_SettingDisplayBoard(Me, 0)
	End Sub
	
	''' <summary>
	''' Reverse charge report. It follows the same pattern, with a trailing 0 and False added to the
	''' report call.
	''' </summary>
	Public Sub mnureversecharge_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnureversecharge.Click
		On Error Resume Next
		Dim retval As Object
		Dim i As Object
		Dim j As Object
		Dim fdt As Date
		Dim tdt As Date
		
		Dim Txt2 As Form11
		Dim lTxt As Form11
		Dim LastDis As Integer
		Dim lastrec() As String
		
		fdt = pms.cdt1
		tdt = pms.cdt2
		
		Dim rptessreport As New PmsEssReportNet.ReportEssNet
		Txt2 = New Form11
		lTxt = New Form11
		
		If NewWinFlag > 0 Then
			Txt2 = lTxt
			pms.retval2 = rptessreport.MR_ReverseChargeReport_Main(Txt2, pms.ADOStrcnn, pms.UseReportDateUniv, pms.cdt1, pms.cdt2, pms.DispStack, pms.DispRecord, LoginOperator, "", "", 0, False)
			retval = pms.retval2.Item("2")
			For i = LBound(retval, 1) To UBound(retval, 1)
				For j = LBound(retval, 2) To UBound(retval, 2)
					pms.DispRecord(i, j) = retval(i, j)
				Next 
			Next 
			lTxt.MSHFlexGrid1.Focus()
			
			
			
		Else
			
			' Only the same-form path clears and hides `Combo1`/`Combo2`; a new window keeps its
			' own controls.
			Call pms.Form11Clear(Nothing)
			Combo1.Visible = False
			Combo2.Visible = False
			
			
			pms.retval2 = rptessreport.MR_ReverseChargeReport_Main(Me, pms.ADOStrcnn, pms.UseReportDateUniv, pms.cdt1, pms.cdt2, pms.DispStack, pms.DispRecord, LoginOperator, "", "", 0, False)
			retval = pms.retval2.Item("2")
			For i = LBound(retval, 1) To UBound(retval, 1)
				For j = LBound(retval, 2) To UBound(retval, 2)
					pms.DispRecord(i, j) = retval(i, j)
				Next 
			Next 
			
			MSHFlexGrid1.Focus()
		End If
		pms.DispStack = pms.retval2.Item("1")
		LastDis = pms.retval2.Item("1")
		' If the split yields fewer than two fields, the lookups below fail, and `On Error Resume
		' Next` leaves `fdt`/`tdt` at their earlier values.
		lastrec = Split(pms.DispRecord(LastDis, 0), "|PMS|")
		
		fdt = pms.DispRecord(LastDis, lastrec(1))
		tdt = pms.DispRecord(LastDis, lastrec(1) + 1)
		
		pms.cdt1 = fdt
		pms.cdt2 = tdt
		
		Call JK_SettingDisplayBoard(Me, 0)
	End Sub
	''' <summary>
	''' Detail sale report by area, product and company, passing the locally captured dates.
	''' </summary>
	Public Sub mnurptareaproductcompanywisedetail_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnurptareaproductcompanywisedetail.Click
		On Error Resume Next
		Dim retval As Object
		Dim i As Object
		Dim j As Object
		Dim fdt As Date
		Dim tdt As Date
		
		Dim Txt2 As Form11
		Dim lTxt As Form11
		Dim LastDis As Integer
		Dim lastrec() As String
		
		fdt = pms.cdt1
		tdt = pms.cdt2
		
		Dim rptessreport As New PmsEssReportNet.ReportEssNet
		Txt2 = New Form11
		lTxt = New Form11
		
		If NewWinFlag > 0 Then
			Txt2 = lTxt
			' The new form receives the output; the focus call afterwards targets that form's grid
			' rather than this one.
			pms.retval2 = rptessreport.ProductWiseSaleReportDetailCompanyAArea_Main(Txt2, pms.ADOStrcnn, pms.UseReportDateUniv, fdt, tdt, pms.DispStack, pms.DispRecord, LoginOperator, "", "", 0)
			retval = pms.retval2.Item("2")
			For i = LBound(retval, 1) To UBound(retval, 1)
				For j = LBound(retval, 2) To UBound(retval, 2)
					pms.DispRecord(i, j) = retval(i, j)
				Next 
			Next 
			lTxt.MSHFlexGrid1.Focus()
			
			
			
		Else
			
			Call pms.Form11Clear(Nothing)
			Combo1.Visible = False
			Combo2.Visible = False
			
			
			pms.retval2 = rptessreport.ProductWiseSaleReportDetailCompanyAArea_Main(Me, pms.ADOStrcnn, pms.UseReportDateUniv, fdt, tdt, pms.DispStack, pms.DispRecord, LoginOperator, "", "", 0)
			retval = pms.retval2.Item("2")
			For i = LBound(retval, 1) To UBound(retval, 1)
				For j = LBound(retval, 2) To UBound(retval, 2)
					pms.DispRecord(i, j) = retval(i, j)
				Next 
			Next 
			
			' Focus returns to this form's grid so it is ready for keyboard navigation after
			' filling.
			MSHFlexGrid1.Focus()
		End If
		pms.DispStack = pms.retval2.Item("1")
		LastDis = pms.retval2.Item("1")
		lastrec = Split(pms.DispRecord(LastDis, 0), "|PMS|")
		
		fdt = pms.DispRecord(LastDis, lastrec(1))
		tdt = pms.DispRecord(LastDis, lastrec(1) + 1)
		
		pms.cdt1 = fdt
		pms.cdt2 = tdt
		
		Call JK_SettingDisplayBoard(Me, 0)
	End Sub
	''' <summary>
	''' Summary sale report grouped by district, product, company and area, using the same argument
	''' pattern as the detail report.
	''' </summary>
	Public Sub mnurptareaproductcompanywisesummary_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnurptareaproductcompanywisesummary.Click
		On Error Resume Next
		Dim retval As Object
		Dim i As Object
		Dim j As Object
		Dim fdt As Date
		Dim tdt As Date
		
		Dim Txt2 As Form11
		Dim lTxt As Form11
		Dim LastDis As Integer
		Dim lastrec() As String
		
		fdt = pms.cdt1
		tdt = pms.cdt2
		
		Dim rptessreport As New PmsEssReportNet.ReportEssNet
		Txt2 = New Form11
		lTxt = New Form11
		
		If NewWinFlag > 0 Then
			Txt2 = lTxt
			' Like the other handlers, this one replaces `pms.retval2`, so any earlier result held
			' there is lost.
			pms.retval2 = rptessreport.SaleReportDistrictProductCompanyArea_Main(Txt2, pms.ADOStrcnn, pms.UseReportDateUniv, fdt, tdt, pms.DispStack, pms.DispRecord, LoginOperator, "", "", 0)
			retval = pms.retval2.Item("2")
			For i = LBound(retval, 1) To UBound(retval, 1)
				For j = LBound(retval, 2) To UBound(retval, 2)
					pms.DispRecord(i, j) = retval(i, j)
				Next 
			Next 
			lTxt.MSHFlexGrid1.Focus()
			
			
			
		Else
			
			Call pms.Form11Clear(Nothing)
			Combo1.Visible = False
			Combo2.Visible = False
			
			
			pms.retval2 = rptessreport.SaleReportDistrictProductCompanyArea_Main(Me, pms.ADOStrcnn, pms.UseReportDateUniv, fdt, tdt, pms.DispStack, pms.DispRecord, LoginOperator, "", "", 0)
			retval = pms.retval2.Item("2")
			For i = LBound(retval, 1) To UBound(retval, 1)
				For j = LBound(retval, 2) To UBound(retval, 2)
					pms.DispRecord(i, j) = retval(i, j)
				Next 
			Next 
			
			MSHFlexGrid1.Focus()
		End If
		' `DispStack` and `LastDis` both come from the same item, so the stack pointer and the row
		' read for the dates always agree.
		pms.DispStack = pms.retval2.Item("1")
		LastDis = pms.retval2.Item("1")
		lastrec = Split(pms.DispRecord(LastDis, 0), "|PMS|")
		
		fdt = pms.DispRecord(LastDis, lastrec(1))
		' The to-date column is always the one straight after the from-date column.
		tdt = pms.DispRecord(LastDis, lastrec(1) + 1)
		
		pms.cdt1 = fdt
		pms.cdt2 = tdt
		
		' The board refresh runs last, after `pms.cdt1`/`pms.cdt2` hold the range taken from the
		' newest record.
		Call JK_SettingDisplayBoard(Me, 0)
	End Sub
End Class
