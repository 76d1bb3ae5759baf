' Five menu handlers on the report form run a stock-dump or sales report through an external
' report object and load its output into the shared display state held in pms. Each reads the
' current date range from pms.cdt1 and pms.cdt2. It then calls the report either on a fresh
' Form11, when NewWinFlag is positive, or on this form after clearing it, and copies the returned
' two-dimensional array into pms.DispRecord cell by cell. Afterwards the returned stack index
' becomes pms.DispStack, and the date range stored in that record row is written back to pms.cdt1
' and pms.cdt2, so the next report starts from it.
Option Strict Off
Option Explicit On

Imports Microsoft.VisualBasic.Compatibility
Partial Friend Class Form11
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' Runs the detailed stock dump report over the stored date range.
	''' </summary>
	Public Sub mnurptdumpdetail_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnurptdumpdetail.Click
		' With Resume Next a failing step is skipped and the handler carries on; a failed date
		' conversion, for instance, leaves g or f at the range read on entry, which is then stored
		' back unchanged.
		On Error Resume Next
		Dim a, b, c As Object
		Dim f As Date
		' g and f start as the stored range and are reused later to hold the range read back from
		' the result row.
		Dim g As Date = pms.cdt1
		f = pms.cdt2
		Dim h As New PmsEssReportNet.ReportEssNet
		Dim i As New Form11
		Dim l As New Form11
		Dim m() As String
		Dim n As Integer
		' A positive NewWinFlag sends the report to the new Form11 held in l, leaving this form's
		' grid and combo boxes as they are.
		If NewWinFlag > 0 Then
			i = l
			' The result is keyed by strings: "1" holds the stack index of the new record and "2"
			' a two-dimensional array of its cells.
			pms.retval2 = h.SK_StockDumpReport_MAIN(i, pms.ADOStrcnn, pms.UseReportDateUniv, g, f, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", True)
			a = pms.retval2("2")
			' The copy spans both dimensions from LBound to UBound, so pms.DispRecord must already
			' be at least that large; a cell outside its bounds is skipped under Resume Next.
			For b = LBound(a, 1) To UBound(a, 1)
				For c = LBound(a, 2) To UBound(a, 2)
					pms.DispRecord(b, c) = a(b, c)
				Next c
			Next b
			l.MSHFlexGrid1.Focus()
		Else
			' The in-place path clears this form and hides both combo boxes before the report
			' fills it.
			pms.Form11Clear(Nothing)
			Combo1.Visible = False
			Combo2.Visible = False
			pms.retval2 = h.SK_StockDumpReport_MAIN(Me, pms.ADOStrcnn, pms.UseReportDateUniv, g, f, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", True)
			a = pms.retval2("2")
			For b = LBound(a, 1) To UBound(a, 1)
				For c = LBound(a, 2) To UBound(a, 2)
					pms.DispRecord(b, c) = a(b, c)
				Next c
			Next b
			MSHFlexGrid1.Focus()
		End If
		' CShort narrows the index for DispStack, while the same value as Integer locates the row
		' in DispRecord.
		pms.DispStack = CShort(pms.retval2("1"))
		n = CInt(pms.retval2("1"))
		' Cell 0 of the record row holds fields joined by "|PMS|"; the second field gives the
		' column of the start date, and the end date sits in the next column. Example: "x|PMS|4"
		' reads the dates from columns 4 and 5.
		m = Split(CStr(pms.DispRecord(n, 0)), "|PMS|")
		g = CDate(pms.DispRecord(n, CInt(m(1))))
		f = CDate(pms.DispRecord(n, CDbl(m(1)) + 1))
		pms.cdt1 = g
		pms.cdt2 = f
		' Applied to this form in both branches, even when the report went to a new window.
		Sk_ModSplitgrid.JK_SettingDisplayBoard(Me, 0)
	End Sub

	''' <summary>
	''' Same flow as the detailed dump handler, but calls the date-wise stock dump, which takes an
	''' extra 0 argument.
	''' </summary>
	Public Sub mnurptdumplist_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnurptdumplist.Click
		On Error Resume Next
		Dim a, b, c As Object
		Dim f As Date
		Dim g As Date = pms.cdt1
		f = pms.cdt2
		Dim h As New PmsEssReportNet.ReportEssNet
		Dim i As New Form11
		Dim l As New Form11
		Dim m() As String
		Dim n As Integer
		If NewWinFlag > 0 Then
			i = l
			' Passes pms.cdt1 and pms.cdt2 directly; at this point they still equal g and f.
			pms.retval2 = h.SK_StockDumpReportDatewise_MAIN(i, pms.ADOStrcnn, pms.UseReportDateUniv, pms.cdt1, pms.cdt2, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0, True)
			a = pms.retval2("2")
			For b = LBound(a, 1) To UBound(a, 1)
				For c = LBound(a, 2) To UBound(a, 2)
					pms.DispRecord(b, c) = a(b, c)
				Next c
			Next b
			l.MSHFlexGrid1.Focus()
		Else
			pms.Form11Clear(Nothing)
			Combo1.Visible = False
			Combo2.Visible = False
			pms.retval2 = h.SK_StockDumpReportDatewise_MAIN(Me, pms.ADOStrcnn, pms.UseReportDateUniv, g, f, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0, True)
			a = pms.retval2("2")
			For b = LBound(a, 1) To UBound(a, 1)
				For c = LBound(a, 2) To UBound(a, 2)
					pms.DispRecord(b, c) = a(b, c)
				Next c
			Next b
			MSHFlexGrid1.Focus()
		End If
		pms.DispStack = CShort(pms.retval2("1"))
		n = CInt(pms.retval2("1"))
		m = Split(CStr(pms.DispRecord(n, 0)), "|PMS|")
		g = CDate(pms.DispRecord(n, CInt(m(1))))
		f = CDate(pms.DispRecord(n, CDbl(m(1)) + 1))
		pms.cdt1 = g
		pms.cdt2 = f
		Sk_ModSplitgrid.JK_SettingDisplayBoard(Me, 0)
	End Sub

	''' <summary>
	''' Same flow, running the bill-by-district sales report with 0 as its final argument.
	''' </summary>
	Public Sub mnurptheadbill_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnurptheadbill.Click
		On Error Resume Next
		Dim a, b, c As Object
		Dim f As Date
		Dim g As Date = pms.cdt1
		f = pms.cdt2
		Dim h As New PmsEssReportNet.ReportEssNet
		Dim i As New Form11
		Dim l As New Form11
		Dim m() As String
		Dim n As Integer
		If NewWinFlag > 0 Then
			i = l
			pms.retval2 = h.SaleReportBillDistrict_Main(i, pms.ADOStrcnn, pms.UseReportDateUniv, g, f, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0)
			a = pms.retval2("2")
			For b = LBound(a, 1) To UBound(a, 1)
				For c = LBound(a, 2) To UBound(a, 2)
					pms.DispRecord(b, c) = a(b, c)
				Next c
			Next b
			l.MSHFlexGrid1.Focus()
		Else
			pms.Form11Clear(Nothing)
			Combo1.Visible = False
			Combo2.Visible = False
			pms.retval2 = h.SaleReportBillDistrict_Main(Me, pms.ADOStrcnn, pms.UseReportDateUniv, g, f, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0)
			a = pms.retval2("2")
			For b = LBound(a, 1) To UBound(a, 1)
				For c = LBound(a, 2) To UBound(a, 2)
					pms.DispRecord(b, c) = a(b, c)
				Next c
			Next b
			MSHFlexGrid1.Focus()
		End If
		pms.DispStack = CShort(pms.retval2("1"))
		n = CInt(pms.retval2("1"))
		m = Split(CStr(pms.DispRecord(n, 0)), "|PMS|")
		g = CDate(pms.DispRecord(n, CInt(m(1))))
		f = CDate(pms.DispRecord(n, CDbl(m(1)) + 1))
		pms.cdt1 = g
		pms.cdt2 = f
		Sk_ModSplitgrid.JK_SettingDisplayBoard(Me, 0)
	End Sub

	Public Sub mnurptheadproduct_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnurptheadproduct.Click
		On Error Resume Next
		Dim a, b, c As Object
		Dim f As Date
		Dim g As Date = pms.cdt1
		f = pms.cdt2
		' This handler alone uses the second report library.
		Dim h As New PmsEssReport2Net.ReportEssReport2Net
		Dim i As New Form11
		Dim l As New Form11
		Dim m() As String
		Dim n As Integer
		If NewWinFlag > 0 Then
			i = l
			pms.retval2 = h.SaleReportDistrictProduct_Main(i, pms.ADOStrcnn, pms.UseReportDateUniv, pms.cdt1, pms.cdt2, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0)
			a = pms.retval2("2")
			For b = LBound(a, 1) To UBound(a, 1)
				For c = LBound(a, 2) To UBound(a, 2)
					pms.DispRecord(b, c) = a(b, c)
				Next c
			Next b
			l.MSHFlexGrid1.Focus()
		Else
			pms.Form11Clear(Nothing)
			Combo1.Visible = False
			Combo2.Visible = False
			pms.retval2 = h.SaleReportDistrictProduct_Main(Me, pms.ADOStrcnn, pms.UseReportDateUniv, pms.cdt1, pms.cdt2, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0)
			a = pms.retval2("2")
			For b = LBound(a, 1) To UBound(a, 1)
				For c = LBound(a, 2) To UBound(a, 2)
					pms.DispRecord(b, c) = a(b, c)
				Next c
			Next b
			MSHFlexGrid1.Focus()
		End If
		pms.DispStack = CShort(pms.retval2("1"))
		n = CInt(pms.retval2("1"))
		m = Split(CStr(pms.DispRecord(n, 0)), "|PMS|")
		g = CDate(pms.DispRecord(n, CInt(m(1))))
		f = CDate(pms.DispRecord(n, CDbl(m(1)) + 1))
		pms.cdt1 = g
		pms.cdt2 = f
		Sk_ModSplitgrid.JK_SettingDisplayBoard(Me, 0)
	End Sub

	''' <summary>
	''' Same flow again, with the company-wise product sales detail report.
	''' </summary>
	Public Sub mnurptheadproductcompanywisedetail_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnurptheadproductcompanywisedetail.Click
		On Error Resume Next
		Dim a, b, c As Object
		Dim f As Date
		Dim g As Date = pms.cdt1
		f = pms.cdt2
		Dim h As New PmsEssReportNet.ReportEssNet
		Dim i As New Form11
		Dim l As New Form11
		Dim m() As String
		Dim n As Integer
		If NewWinFlag > 0 Then
			i = l
			pms.retval2 = h.ProductWiseSaleReportDetailCompany_Main(i, pms.ADOStrcnn, pms.UseReportDateUniv, g, f, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0)
			a = pms.retval2("2")
			For b = LBound(a, 1) To UBound(a, 1)
				For c = LBound(a, 2) To UBound(a, 2)
					pms.DispRecord(b, c) = a(b, c)
				Next c
			Next b
			l.MSHFlexGrid1.Focus()
		Else
			pms.Form11Clear(Nothing)
			Combo1.Visible = False
			Combo2.Visible = False
			pms.retval2 = h.ProductWiseSaleReportDetailCompany_Main(Me, pms.ADOStrcnn, pms.UseReportDateUniv, g, f, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0)
			a = pms.retval2("2")
			For b = LBound(a, 1) To UBound(a, 1)
				For c = LBound(a, 2) To UBound(a, 2)
					pms.DispRecord(b, c) = a(b, c)
				Next c
			Next b
			MSHFlexGrid1.Focus()
		End If
		pms.DispStack = CShort(pms.retval2("1"))
		n = CInt(pms.retval2("1"))
		m = Split(CStr(pms.DispRecord(n, 0)), "|PMS|")
		g = CDate(pms.DispRecord(n, CInt(m(1))))
		f = CDate(pms.DispRecord(n, CDbl(m(1)) + 1))
		pms.cdt1 = g
		pms.cdt2 = f
		Sk_ModSplitgrid.JK_SettingDisplayBoard(Me, 0)
	End Sub
End Class
