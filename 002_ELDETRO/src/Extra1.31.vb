' Each of the five menu handlers runs one report method on a new PmsSmEssNet object and gives it
' the shared date range cdt1/cdt2, ADOStrcnn, UseReportDateUniv, DispStack, DispRecord and
' LoginOperator. NewWinFlag picks the form the report is drawn on: a fresh Extra1 or this one. The
' result collection retval2 holds a two-dimensional array under key "2", which is copied into
' DispRecord. It also holds a row index under key "1", which becomes DispStack. That row is then
' decoded to read the report's dates back into cdt1/cdt2 before JK_SettingDisplayBoard refreshes
' this form.
Option Strict Off
Option Explicit On
#Region "Imports"
Imports System.Data.Odbc
Imports Microsoft.VisualBasic.Compatibility
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
#End Region
Partial Friend Class Extra1
	Inherits System.Windows.Forms.Form
	
	Public Sub mnurptsalesmanwisesaleshqtrpartyprod_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnurptsalesmanwisesaleshqtrpartyprod.Click
		
		' Any failing statement is skipped and the next one runs, so a bad result still reaches
		' JK_SettingDisplayBoard with whatever cdt1, cdt2 and DispRecord then hold.
		On Error Resume Next
		Dim RetArray As Object
		Dim i As Object
		Dim j As Object
		Dim tmpCDT1, tmpCDT2 As Date
		' The report method receives local copies of the shared dates, and cdt1/cdt2 are only
		' reassigned from DispRecord at the end.
		tmpCDT1 = cdt1
		tmpCDT2 = cdt2
		Dim objAI As PmsSmEssNet.PmsSmEssNet
		objAI = New PmsSmEssNet.PmsSmEssNet
		
		Dim TmpObject As New Extra1
		Dim TmpForm As New Extra1
		Dim tmpArr() As String
		Dim tmpNumVar As Integer
		' A positive NewWinFlag sends the report to the new TmpForm instance and leaves this
		' form's grid and combos untouched.
		If NewWinFlag > 0 Then
			' TmpObject drops its own new instance, so both variables now refer to the same form
			' that gets the grid focus below.
			TmpObject = TmpForm
			retval2 = objAI.SK_SalemanPartyProdReport_250310_Main(TmpObject, ADOStrcnn, UseReportDateUniv, tmpCDT1, tmpCDT2, DispStack, DispRecord, LoginOperator, "", "", 0)
			RetArray = retval2.Item("2")
			' The bounds come from the returned array, so DispRecord must be at least that large
			' in each dimension.
			For i = LBound(RetArray, 1) To UBound(RetArray, 1)
				For j = LBound(RetArray, 2) To UBound(RetArray, 2)
					DispRecord(i, j) = RetArray(i, j)
				Next j
			Next i
			TmpForm.MSHFlexGrid1.Focus()
		Else
			
			' In the same-window case this form is cleared and both combos are hidden before the
			' report fills it.
			Extra1Clear()
			Combo1.Visible = False
			Combo2.Visible = False
			
			retval2 = objAI.SK_SalemanPartyProdReport_250310_Main(Me, ADOStrcnn, UseReportDateUniv, tmpCDT1, tmpCDT2, DispStack, DispRecord, LoginOperator, "", "", 0)
			RetArray = retval2.Item("2")
			For i = LBound(RetArray, 1) To UBound(RetArray, 1)
				For j = LBound(RetArray, 2) To UBound(RetArray, 2)
					DispRecord(i, j) = RetArray(i, j)
				Next j
			Next i
			MSHFlexGrid1.Focus()
		End If
		' Key "1" is both the new display stack position and the DispRecord row that describes
		' this report.
		DispStack = retval2.Item("1")
		tmpNumVar = retval2.Item("1")
		' Column 0 of that row holds fields joined by "|PMS|"; field 1 is a column index and field
		' 2 a row index.
		tmpArr = Split(DispRecord(tmpNumVar, 0), "|PMS|")
		tmpNumVar = Val(tmpArr(2))
		' Example: if the text is "a|PMS|5|PMS|7", the dates are read from row 7, columns 5 and 6.
		' With Option Strict Off, "5" + 1 is converted to the number 6.
		tmpCDT1 = DispRecord(tmpNumVar, tmpArr(1))
		tmpCDT2 = DispRecord(tmpNumVar, tmpArr(1) + 1)
		cdt1 = tmpCDT1
		cdt2 = tmpCDT2
		' This runs on Me in both branches, so the board refresh always targets this form, even
		' when the report went to TmpForm.
		JK_SettingDisplayBoard(Me, 0)
	End Sub
	
	''' <summary>
	''' Same sequence as the handler above, but it calls AS_SalesManWiseSalesReport_030411_Main with
	''' the same arguments.
	''' </summary>
	Public Sub mnurptsalesmanwisesalesreturn_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnurptsalesmanwisesalesreturn.Click
		
		On Error Resume Next
		Dim RetArray As Object
		Dim i As Object
		Dim j As Object
		Dim tmpCDT1, tmpCDT2 As Date
		tmpCDT1 = cdt1
		tmpCDT2 = cdt2
		Dim objAI As PmsSmEssNet.PmsSmEssNet
		objAI = New PmsSmEssNet.PmsSmEssNet
		
		Dim TmpObject As New Extra1
		Dim TmpForm As New Extra1
		Dim tmpArr() As String
		Dim tmpNumVar As Integer
		If NewWinFlag > 0 Then
			TmpObject = TmpForm
			retval2 = objAI.AS_SalesManWiseSalesReport_030411_Main(TmpObject, ADOStrcnn, UseReportDateUniv, tmpCDT1, tmpCDT2, DispStack, DispRecord, LoginOperator, "", "", 0)
			RetArray = retval2.Item("2")
			For i = LBound(RetArray, 1) To UBound(RetArray, 1)
				For j = LBound(RetArray, 2) To UBound(RetArray, 2)
					DispRecord(i, j) = RetArray(i, j)
				Next j
			Next i
			TmpForm.MSHFlexGrid1.Focus()
		Else
			
			Extra1Clear()
			Combo1.Visible = False
			Combo2.Visible = False
			
			' The trailing "", "" and 0 are the same constants in every handler, so only the
			' method called differs.
			retval2 = objAI.AS_SalesManWiseSalesReport_030411_Main(Me, ADOStrcnn, UseReportDateUniv, tmpCDT1, tmpCDT2, DispStack, DispRecord, LoginOperator, "", "", 0)
			RetArray = retval2.Item("2")
			For i = LBound(RetArray, 1) To UBound(RetArray, 1)
				For j = LBound(RetArray, 2) To UBound(RetArray, 2)
					DispRecord(i, j) = RetArray(i, j)
				Next j
			Next i
			MSHFlexGrid1.Focus()
		End If
		DispStack = retval2.Item("1")
		tmpNumVar = retval2.Item("1")
		tmpArr = Split(DispRecord(tmpNumVar, 0), "|PMS|")
		tmpNumVar = Val(tmpArr(2))
		' If the field-1 text is not numeric, the conversion fails, the error is skipped, and
		' tmpCDT1 keeps its earlier value.
		tmpCDT1 = DispRecord(tmpNumVar, tmpArr(1))
		tmpCDT2 = DispRecord(tmpNumVar, tmpArr(1) + 1)
		cdt1 = tmpCDT1
		cdt2 = tmpCDT2
		JK_SettingDisplayBoard(Me, 0)
	End Sub
	
	''' <summary>
	''' Same sequence, calling Sk_SalesmanSaleReport_250310_Main for both the new-window and
	''' current-form cases.
	''' </summary>
	Public Sub mnurptsalesmanwisesalesumm_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnurptsalesmanwisesalesumm.Click
		
		On Error Resume Next
		Dim RetArray As Object
		Dim i As Object
		Dim j As Object
		Dim tmpCDT1, tmpCDT2 As Date
		tmpCDT1 = cdt1
		tmpCDT2 = cdt2
		Dim objAI As PmsSmEssNet.PmsSmEssNet
		objAI = New PmsSmEssNet.PmsSmEssNet
		
		Dim TmpObject As New Extra1
		Dim TmpForm As New Extra1
		Dim tmpArr() As String
		Dim tmpNumVar As Integer
		If NewWinFlag > 0 Then
			TmpObject = TmpForm
			retval2 = objAI.Sk_SalesmanSaleReport_250310_Main(TmpObject, ADOStrcnn, UseReportDateUniv, tmpCDT1, tmpCDT2, DispStack, DispRecord, LoginOperator, "", "", 0)
			RetArray = retval2.Item("2")
			For i = LBound(RetArray, 1) To UBound(RetArray, 1)
				For j = LBound(RetArray, 2) To UBound(RetArray, 2)
					DispRecord(i, j) = RetArray(i, j)
				Next j
			Next i
			TmpForm.MSHFlexGrid1.Focus()
		Else
			
			Extra1Clear()
			Combo1.Visible = False
			Combo2.Visible = False
			
			retval2 = objAI.Sk_SalesmanSaleReport_250310_Main(Me, ADOStrcnn, UseReportDateUniv, tmpCDT1, tmpCDT2, DispStack, DispRecord, LoginOperator, "", "", 0)
			RetArray = retval2.Item("2")
			For i = LBound(RetArray, 1) To UBound(RetArray, 1)
				For j = LBound(RetArray, 2) To UBound(RetArray, 2)
					DispRecord(i, j) = RetArray(i, j)
				Next j
			Next i
			MSHFlexGrid1.Focus()
		End If
		DispStack = retval2.Item("1")
		tmpNumVar = retval2.Item("1")
		tmpArr = Split(DispRecord(tmpNumVar, 0), "|PMS|")
		' Val reads only the leading digits, so a missing or non-numeric field 2 gives row 0.
		tmpNumVar = Val(tmpArr(2))
		tmpCDT1 = DispRecord(tmpNumVar, tmpArr(1))
		tmpCDT2 = DispRecord(tmpNumVar, tmpArr(1) + 1)
		cdt1 = tmpCDT1
		cdt2 = tmpCDT2
		JK_SettingDisplayBoard(Me, 0)
	End Sub
	
	''' <summary>
	''' Same sequence, calling FreeRplDiscountReport_MAIN with the current date range.
	''' </summary>
	Public Sub mnurptsalesmanwiseschemeledger_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnurptsalesmanwiseschemeledger.Click
		
		On Error Resume Next
		Dim RetArray As Object
		Dim i As Object
		Dim j As Object
		Dim tmpCDT1, tmpCDT2 As Date
		tmpCDT1 = cdt1
		tmpCDT2 = cdt2
		Dim objAI As PmsSmEssNet.PmsSmEssNet
		objAI = New PmsSmEssNet.PmsSmEssNet
		
		Dim TmpObject As New Extra1
		Dim TmpForm As New Extra1
		Dim tmpArr() As String
		Dim tmpNumVar As Integer
		If NewWinFlag > 0 Then
			TmpObject = TmpForm
			retval2 = objAI.FreeRplDiscountReport_MAIN(TmpObject, ADOStrcnn, UseReportDateUniv, tmpCDT1, tmpCDT2, DispStack, DispRecord, LoginOperator, "", "", 0)
			RetArray = retval2.Item("2")
			For i = LBound(RetArray, 1) To UBound(RetArray, 1)
				For j = LBound(RetArray, 2) To UBound(RetArray, 2)
					DispRecord(i, j) = RetArray(i, j)
				Next j
			Next i
			TmpForm.MSHFlexGrid1.Focus()
		Else
			
			Extra1Clear()
			Combo1.Visible = False
			Combo2.Visible = False
			
			retval2 = objAI.FreeRplDiscountReport_MAIN(Me, ADOStrcnn, UseReportDateUniv, tmpCDT1, tmpCDT2, DispStack, DispRecord, LoginOperator, "", "", 0)
			RetArray = retval2.Item("2")
			For i = LBound(RetArray, 1) To UBound(RetArray, 1)
				For j = LBound(RetArray, 2) To UBound(RetArray, 2)
					DispRecord(i, j) = RetArray(i, j)
				Next j
			Next i
			MSHFlexGrid1.Focus()
		End If
		' The stack position and the DispRecord row index come from the same key.
		DispStack = retval2.Item("1")
		tmpNumVar = retval2.Item("1")
		tmpArr = Split(DispRecord(tmpNumVar, 0), "|PMS|")
		tmpNumVar = Val(tmpArr(2))
		tmpCDT1 = DispRecord(tmpNumVar, tmpArr(1))
		tmpCDT2 = DispRecord(tmpNumVar, tmpArr(1) + 1)
		cdt1 = tmpCDT1
		cdt2 = tmpCDT2
		JK_SettingDisplayBoard(Me, 0)
	End Sub
	
	''' <summary>
	''' Same sequence, calling SK_SchemeLedger_MAIN; the dates stored in the report's row again
	''' replace cdt1/cdt2.
	''' </summary>
	Public Sub mnurptsalesmanwiseschemeledgerbill_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnurptsalesmanwiseschemeledgerbill.Click
		
		On Error Resume Next
		Dim RetArray As Object
		Dim i As Object
		Dim j As Object
		Dim tmpCDT1, tmpCDT2 As Date
		tmpCDT1 = cdt1
		tmpCDT2 = cdt2
		Dim objAI As PmsSmEssNet.PmsSmEssNet
		objAI = New PmsSmEssNet.PmsSmEssNet
		
		Dim TmpObject As New Extra1
		Dim TmpForm As New Extra1
		Dim tmpArr() As String
		Dim tmpNumVar As Integer
		If NewWinFlag > 0 Then
			TmpObject = TmpForm
			retval2 = objAI.SK_SchemeLedger_MAIN(TmpObject, ADOStrcnn, UseReportDateUniv, tmpCDT1, tmpCDT2, DispStack, DispRecord, LoginOperator, "", "", 0)
			RetArray = retval2.Item("2")
			For i = LBound(RetArray, 1) To UBound(RetArray, 1)
				For j = LBound(RetArray, 2) To UBound(RetArray, 2)
					DispRecord(i, j) = RetArray(i, j)
				Next j
			Next i
			TmpForm.MSHFlexGrid1.Focus()
		Else
			
			Extra1Clear()
			Combo1.Visible = False
			Combo2.Visible = False
			
			retval2 = objAI.SK_SchemeLedger_MAIN(Me, ADOStrcnn, UseReportDateUniv, tmpCDT1, tmpCDT2, DispStack, DispRecord, LoginOperator, "", "", 0)
			RetArray = retval2.Item("2")
			For i = LBound(RetArray, 1) To UBound(RetArray, 1)
				For j = LBound(RetArray, 2) To UBound(RetArray, 2)
					DispRecord(i, j) = RetArray(i, j)
				Next j
			Next i
			MSHFlexGrid1.Focus()
		End If
		DispStack = retval2.Item("1")
		tmpNumVar = retval2.Item("1")
		tmpArr = Split(DispRecord(tmpNumVar, 0), "|PMS|")
		tmpNumVar = Val(tmpArr(2))
		tmpCDT1 = DispRecord(tmpNumVar, tmpArr(1))
		tmpCDT2 = DispRecord(tmpNumVar, tmpArr(1) + 1)
		' cdt1/cdt2 take the row's dates only after both reads, so the next handler starts from
		' this report's range.
		cdt1 = tmpCDT1
		cdt2 = tmpCDT2
		JK_SettingDisplayBoard(Me, 0)
	End Sub
End Class
