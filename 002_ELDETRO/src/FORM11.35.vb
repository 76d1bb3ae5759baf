Option Strict Off
Option Explicit On
Partial Friend Class Form11
	Inherits System.Windows.Forms.Form
	
	''' <summary>
	''' Runs StockStatusCompanyAll_MAIN. The other handlers repeat these steps with a different
	''' report method.
	''' </summary>
	Public Sub mnurptstockcomp_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnurptstockcomp.Click
		' Any failing step is skipped and the next line runs, so a missing result key or a short
		' split leaves the earlier values in place rather than stopping the handler.
		On Error Resume Next
		Dim I, j, Obj As Object
		Dim TempDate1, TempDate2 As Date
		Dim tempValUniq As Integer
		Dim X() As String
		
		' Seeding the locals with the current range means that if reading the dates back from
		' DispRecord fails, cdt1/cdt2 are reassigned their own old values.
		TempDate1 = cdt1
		TempDate2 = cdt2
		
		Dim PmsEssReportRep As New PmsEssReportNet.ReportEssNet
		Dim f11 As New Form11
		Dim tempf11 As New Form11
		
		' A positive NewWinFlag sends the report to a newly created Form11 and leaves this form's
		' grid untouched; otherwise this form is cleared and reused.
		If NewWinFlag > 0 Then
			f11 = tempf11
			' Unlike the other handlers, this one passes cdt1/cdt2 directly; at this point they
			' hold the same values as TempDate1/TempDate2.
			retval2 = PmsEssReportRep.StockStatusCompanyAll_MAIN(f11, ADOStrcnn, UseReportDateUniv, cdt1, cdt2, DispStack, DispRecord, LoginOperator, "", "", 0)
			' Item "2" holds a two-dimensional array, and each cell is copied into DispRecord over
			' that array's own bounds. DispRecord must therefore be at least as large in both
			' dimensions.
			Obj = retval2.Item("2")
			For I = LBound(Obj, 1) To UBound(Obj, 1)
				For j = LBound(Obj, 2) To UBound(Obj, 2)
					DispRecord(I, j) = Obj(I, j)
				Next
			Next
			tempf11.MSHFlexGrid1.Focus()
		Else
			' Clearing and hiding Combo1/Combo2 happen before the report call, so the report fills
			' an empty form.
			Call Form11Clear()
			Combo1.Visible = False
			Combo2.Visible = False
			retval2 = PmsEssReportRep.StockStatusCompanyAll_MAIN(Me, ADOStrcnn, UseReportDateUniv, cdt1, cdt2, DispStack, DispRecord, LoginOperator, "", "", 0)
			Obj = retval2.Item("2")
			For I = LBound(Obj, 1) To UBound(Obj, 1)
				For j = LBound(Obj, 2) To UBound(Obj, 2)
					DispRecord(I, j) = Obj(I, j)
				Next
			Next
			MSHFlexGrid1.Focus()
		End If
		
		' Item "1" is both the new stack depth and the DispRecord row that describes the current
		' report.
		DispStack = retval2.Item("1")
		tempValUniq = retval2.Item("1")
		' Column 0 of that row holds fields joined by "|PMS|". The second field, X(1), is a column
		' number.
		X = Split(DispRecord(tempValUniq, 0), "|PMS|")
		
		' With Option Strict Off, X(1) + 1 converts the text to a number. For example, if X(1) is
		' "5", the start date comes from column 5 and the end date from column 6.
		TempDate1 = DispRecord(tempValUniq, X(1))
		TempDate2 = DispRecord(tempValUniq, X(1) + 1)
		cdt1 = TempDate1
		cdt2 = TempDate2
		
		' The form passed here is always Me, even when the report went to a new window.
		Call JK_SettingDisplayBoard(Me, 0)
	End Sub
	
	''' <summary>
	''' Same steps as mnurptstockcomp_Click, calling StockStatusEvaluationCompany_Main.
	''' </summary>
	Public Sub mnurptstockcompbatchwise_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnurptstockcompbatchwise.Click
		On Error Resume Next
		Dim I, j, Obj As Object
		Dim TempDate1, TempDate2 As Date
		Dim tempValUniq As Integer
		Dim X() As String
		
		TempDate1 = cdt1
		TempDate2 = cdt2
		
		Dim PmsEssReportRep As New PmsEssReportNet.ReportEssNet
		Dim f11 As New Form11
		Dim tempf11 As New Form11
		
		If NewWinFlag > 0 Then
			f11 = tempf11
			' Passes the seeded TempDate1/TempDate2, which at this point equal cdt1/cdt2.
			retval2 = PmsEssReportRep.StockStatusEvaluationCompany_Main(f11, ADOStrcnn, UseReportDateUniv, TempDate1, TempDate2, DispStack, DispRecord, LoginOperator, "", "", 0)
			Obj = retval2.Item("2")
			For I = LBound(Obj, 1) To UBound(Obj, 1)
				For j = LBound(Obj, 2) To UBound(Obj, 2)
					DispRecord(I, j) = Obj(I, j)
				Next
			Next
			tempf11.MSHFlexGrid1.Focus()
		Else
			Call Form11Clear()
			Combo1.Visible = False
			Combo2.Visible = False
			retval2 = PmsEssReportRep.StockStatusEvaluationCompany_Main(Me, ADOStrcnn, UseReportDateUniv, TempDate1, TempDate2, DispStack, DispRecord, LoginOperator, "", "", 0)
			Obj = retval2.Item("2")
			For I = LBound(Obj, 1) To UBound(Obj, 1)
				For j = LBound(Obj, 2) To UBound(Obj, 2)
					DispRecord(I, j) = Obj(I, j)
				Next
			Next
			MSHFlexGrid1.Focus()
		End If
		
		DispStack = retval2.Item("1")
		tempValUniq = retval2.Item("1")
		X = Split(DispRecord(tempValUniq, 0), "|PMS|")
		
		' The row and column come from the report's own result, so the stored range follows
		' whatever that report recorded.
		TempDate1 = DispRecord(tempValUniq, X(1))
		TempDate2 = DispRecord(tempValUniq, X(1) + 1)
		cdt1 = TempDate1
		cdt2 = TempDate2
		
		Call JK_SettingDisplayBoard(Me, 0)
	End Sub
	
	''' <summary>
	''' Same steps as mnurptstockcomp_Click, calling StockStatusEvaluationWithOutBatchCompany_Main.
	''' </summary>
	Public Sub mnurptstockcompwithbatch_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnurptstockcompwithbatch.Click
		On Error Resume Next
		Dim I, j, Obj As Object
		Dim TempDate1, TempDate2 As Date
		Dim tempValUniq As Integer
		Dim X() As String
		
		TempDate1 = cdt1
		TempDate2 = cdt2
		
		Dim PmsEssReportRep As New PmsEssReportNet.ReportEssNet
		Dim f11 As New Form11
		Dim tempf11 As New Form11
		
		If NewWinFlag > 0 Then
			f11 = tempf11
			retval2 = PmsEssReportRep.StockStatusEvaluationWithOutBatchCompany_Main(f11, ADOStrcnn, UseReportDateUniv, TempDate1, TempDate2, DispStack, DispRecord, LoginOperator, "", "", 0)
			' The copy covers only the returned bounds, so DispRecord cells outside them keep
			' their earlier contents.
			Obj = retval2.Item("2")
			For I = LBound(Obj, 1) To UBound(Obj, 1)
				For j = LBound(Obj, 2) To UBound(Obj, 2)
					DispRecord(I, j) = Obj(I, j)
				Next
			Next
			tempf11.MSHFlexGrid1.Focus()
		Else
			Call Form11Clear()
			Combo1.Visible = False
			Combo2.Visible = False
			retval2 = PmsEssReportRep.StockStatusEvaluationWithOutBatchCompany_Main(Me, ADOStrcnn, UseReportDateUniv, TempDate1, TempDate2, DispStack, DispRecord, LoginOperator, "", "", 0)
			Obj = retval2.Item("2")
			For I = LBound(Obj, 1) To UBound(Obj, 1)
				For j = LBound(Obj, 2) To UBound(Obj, 2)
					DispRecord(I, j) = Obj(I, j)
				Next
			Next
			MSHFlexGrid1.Focus()
		End If
		
		DispStack = retval2.Item("1")
		tempValUniq = retval2.Item("1")
		X = Split(DispRecord(tempValUniq, 0), "|PMS|")
		
		TempDate1 = DispRecord(tempValUniq, X(1))
		TempDate2 = DispRecord(tempValUniq, X(1) + 1)
		cdt1 = TempDate1
		cdt2 = TempDate2
		
		Call JK_SettingDisplayBoard(Me, 0)
	End Sub
	
	''' <summary>
	''' Same steps as mnurptstockcomp_Click, calling SK_StockReport_100909_MAIN.
	''' </summary>
	Public Sub mnurptstockdetailB_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnurptstockdetailB.Click
		On Error Resume Next
		Dim I, j, Obj As Object
		Dim TempDate1, TempDate2 As Date
		Dim tempValUniq As Integer
		Dim X() As String
		
		TempDate1 = cdt1
		TempDate2 = cdt2
		
		Dim PmsEssReportRep As New PmsEssReportNet.ReportEssNet
		Dim f11 As New Form11
		Dim tempf11 As New Form11
		
		If NewWinFlag > 0 Then
			f11 = tempf11
			retval2 = PmsEssReportRep.SK_StockReport_100909_MAIN(f11, ADOStrcnn, UseReportDateUniv, TempDate1, TempDate2, DispStack, DispRecord, LoginOperator, "", "", 0)
			Obj = retval2.Item("2")
			For I = LBound(Obj, 1) To UBound(Obj, 1)
				For j = LBound(Obj, 2) To UBound(Obj, 2)
					DispRecord(I, j) = Obj(I, j)
				Next
			Next
			tempf11.MSHFlexGrid1.Focus()
		Else
			Call Form11Clear()
			Combo1.Visible = False
			Combo2.Visible = False
			retval2 = PmsEssReportRep.SK_StockReport_100909_MAIN(Me, ADOStrcnn, UseReportDateUniv, TempDate1, TempDate2, DispStack, DispRecord, LoginOperator, "", "", 0)
			Obj = retval2.Item("2")
			For I = LBound(Obj, 1) To UBound(Obj, 1)
				For j = LBound(Obj, 2) To UBound(Obj, 2)
					DispRecord(I, j) = Obj(I, j)
				Next
			Next
			MSHFlexGrid1.Focus()
		End If
		
		DispStack = retval2.Item("1")
		tempValUniq = retval2.Item("1")
		' If column 0 holds no "|PMS|" separator, X has a single element and X(1) fails. Both date
		' assignments are then skipped, leaving cdt1/cdt2 unchanged.
		X = Split(DispRecord(tempValUniq, 0), "|PMS|")
		
		TempDate1 = DispRecord(tempValUniq, X(1))
		TempDate2 = DispRecord(tempValUniq, X(1) + 1)
		cdt1 = TempDate1
		cdt2 = TempDate2
		
		Call JK_SettingDisplayBoard(Me, 0)
	End Sub
	
	''' <summary>
	''' Same steps as mnurptstockcomp_Click, calling StockStatusGroupAll_Main.
	''' </summary>
	Public Sub mnurptstockgroup_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnurptstockgroup.Click
		On Error Resume Next
		Dim I, j, Obj As Object
		Dim TempDate1, TempDate2 As Date
		Dim tempValUniq As Integer
		Dim X() As String
		
		TempDate1 = cdt1
		TempDate2 = cdt2
		
		Dim PmsEssReportRep As New PmsEssReportNet.ReportEssNet
		Dim f11 As New Form11
		Dim tempf11 As New Form11
		
		If NewWinFlag > 0 Then
			f11 = tempf11
			' The new-window branch builds the report on the fresh instance; focus then moves to
			' that instance's grid rather than this form's.
			retval2 = PmsEssReportRep.StockStatusGroupAll_Main(f11, ADOStrcnn, UseReportDateUniv, TempDate1, TempDate2, DispStack, DispRecord, LoginOperator, "", "", 0)
			Obj = retval2.Item("2")
			For I = LBound(Obj, 1) To UBound(Obj, 1)
				For j = LBound(Obj, 2) To UBound(Obj, 2)
					DispRecord(I, j) = Obj(I, j)
				Next
			Next
			tempf11.MSHFlexGrid1.Focus()
		Else
			Call Form11Clear()
			Combo1.Visible = False
			Combo2.Visible = False
			retval2 = PmsEssReportRep.StockStatusGroupAll_Main(Me, ADOStrcnn, UseReportDateUniv, TempDate1, TempDate2, DispStack, DispRecord, LoginOperator, "", "", 0)
			Obj = retval2.Item("2")
			For I = LBound(Obj, 1) To UBound(Obj, 1)
				For j = LBound(Obj, 2) To UBound(Obj, 2)
					DispRecord(I, j) = Obj(I, j)
				Next
			Next
			MSHFlexGrid1.Focus()
		End If
		
		DispStack = retval2.Item("1")
		tempValUniq = retval2.Item("1")
		X = Split(DispRecord(tempValUniq, 0), "|PMS|")
		
		TempDate1 = DispRecord(tempValUniq, X(1))
		TempDate2 = DispRecord(tempValUniq, X(1) + 1)
		' Updating cdt1/cdt2 last means any later report in this file starts from the dates this
		' group report recorded.
		cdt1 = TempDate1
		cdt2 = TempDate2
		
		Call JK_SettingDisplayBoard(Me, 0)
	End Sub
End Class
