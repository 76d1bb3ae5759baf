' Keeps per-batch quantities in the Stock table in step with replacement and purchase-return
' entries, and fills in and totals fields on the replace-in/out form. The stock helpers open a
' static, pessimistically locked ADODB recordset on PMS.G_Con, filtered by product number and
' batch. They change Quantity and write it back, and one of them inserts a new batch row when none
' matches. The form helpers read and write the passed form's textboxes directly, using Val so that
' blank or non-numeric text counts as zero, and they format amounts to two decimals. Each routine
' with a body runs under On Error Resume Next, so a failing statement is skipped instead of
' raising.
Option Strict Off
Option Explicit On

Imports System.Data.OleDb
Imports System.Drawing.Printing
Imports Microsoft.Office.Interop
Imports pmsCommonNet4v2.PmsCommonNet
Imports ELDETRO.KbModCommonForAll
Imports ELDETRO.Aavak_Support

Partial Module SK_ModReplaceInOut
	''' <summary>
	''' Subtracts P_Qty from the matching batch, for example 10 in stock minus 3 returned leaves 7.
	''' When no batch matches, it adds a new Stock row whose Quantity is the positive Val(P_Qty) and
	''' copies in the rates and dates that were supplied. No return value is ever assigned.
	''' </summary>
	Public Function Rk_RemoveFromStockByPurchaseReturn(ByRef P_Pno As Object, ByRef P_Infocode As Object, ByRef P_Mrp As Object, ByRef P_PRATE As Object, ByRef P_SRATE As Object, ByRef P_Qty As Object, ByRef P_EXPDATE As Object, Optional ByRef P_Netrate As Integer = 0, Optional ByRef P_Traderate As Integer = 0, Optional ByRef P_INSTRATE As Integer = 0, Optional ByRef P_Entdate As Object = Nothing) As Object
		
		On Error Resume Next
		
		Dim CurStockQty As Double
		Dim MYRECORDSET As ADODB.Recordset
		Dim Newqty As Double
		Dim cntFlag As Integer
		Dim P_Infocode1 As String
		
		MYRECORDSET = New ADODB.Recordset
		' The batch code is trimmed and its quotes are doubled for the SQL text. The query
		' compares it with Trim(Batchno), so stored batches with surrounding spaces still match.
		P_Infocode1 = P_Infocode.ToString.Trim.Replace("'", "''")
		MYRECORDSET.Open("Select * From Stock Where Val(Pno1) = '" & Replace(CStr(P_Pno), "'", "''") & "' And Trim(Batchno) = '" & P_Infocode1 & "'", PMS.G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)
		cntFlag = MYRECORDSET.RecordCount
		If cntFlag > 0 Then
			Newqty = MYRECORDSET.Fields("Quantity").Value
			' There is no lower bound, so stock can go negative; for example, 5 minus 8 stores -3.
			' A blank P_Qty gives Val 0 and leaves the quantity unchanged.
			CurStockQty = Val(Newqty) - Val(P_Qty)
			MYRECORDSET.Fields("Quantity").Value = Val(CurStockQty)
			' Only the current record, the first matching row, is written back, even if several
			' rows share the product and batch.
			MYRECORDSET.UpdateBatch(ADODB.AffectEnum.adAffectCurrent)
			MYRECORDSET.UpdateBatch(ADODB.AffectEnum.adAffectCurrent)
		Else
			' This branch inserts a new row. Field assignment does not go through SQL, so the
			' batch is stored trimmed but without doubled quotes.
			MYRECORDSET.AddNew()
			MYRECORDSET.Fields("Pno1").Value = P_Pno
			MYRECORDSET.Fields("batchno").Value = P_Infocode.ToString.Trim
			MYRECORDSET.Fields("Quantity").Value = Val(P_Qty)
			' A rate that is zero or blank is never written, so that column keeps whatever the
			' database supplies for a new row.
			If Val(P_Mrp) > 0 Then
				MYRECORDSET.Fields("Mrp").Value = Val(P_Mrp)
			End If
			If Val(P_PRATE) > 0 Then
				MYRECORDSET.Fields("Purchaserate").Value = Val(P_PRATE)
			End If
			If Val(P_SRATE) > 0 Then
				MYRECORDSET.Fields("Salerate").Value = Val(P_SRATE)
			End If
			If Val(P_Netrate) > 0 Then
				MYRECORDSET.Fields("Netrate").Value = Val(P_Netrate)
			End If
			' A date is stored only when its text is non-empty and IsDate accepts it; otherwise
			' the column is left unset.
			If P_Entdate.ToString.Trim <> "" Then
				If IsDate(P_Entdate) Then
					MYRECORDSET.Fields("Entdate").Value = P_Entdate
				End If
			End If
			If P_EXPDATE.ToString.Trim <> "" Then
				If IsDate(P_EXPDATE) Then
					MYRECORDSET.Fields("Expdate").Value = P_EXPDATE
				End If
			End If
			If Val(P_Traderate) > 0 Then
				MYRECORDSET.Fields("Traderate").Value = Val(P_Traderate)
			End If
			If Val(P_INSTRATE) > 0 Then
				MYRECORDSET.Fields("Instrate").Value = Val(P_INSTRATE)
			End If
			MYRECORDSET.Update()
		End If
		MYRECORDSET.Close()
		CurStockQty = 0 : Newqty = 0 : cntFlag = 0
		MYRECORDSET = Nothing
	End Function
	
	''' <summary>
	''' Adds P_Qty to the matching batch, for example 7 plus 3 gives 10. Unlike the removal routine
	''' above, it compares Batchno without trimming, and it does nothing when no row matches.
	''' </summary>
	Public Function Rk_AddToStockByPurchaseReturn(ByRef P_Pno As Object, ByRef P_Infocode As Object, ByRef P_Qty As Object) As Object
		
		On Error Resume Next
		
		Dim CurStockQty As Double
		Dim MYRECORDSET As ADODB.Recordset
		Dim Newqty As Double
		Dim cntFlag As Integer
		
		MYRECORDSET = New ADODB.Recordset
		MYRECORDSET.Open("Select * From Stock Where Val(Pno1) = '" & Replace(CStr(P_Pno), "'", "''") & "' And Batchno = '" & Replace(CStr(P_Infocode), "'", "''") & "'", PMS.G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)
		cntFlag = MYRECORDSET.RecordCount
		If cntFlag > 0 Then
			Newqty = MYRECORDSET.Fields("Quantity").Value
			CurStockQty = Val(Newqty) + Val(P_Qty)
			MYRECORDSET.Fields("Quantity").Value = Val(CurStockQty)
			MYRECORDSET.UpdateBatch(ADODB.AffectEnum.adAffectCurrent)
			MYRECORDSET.UpdateBatch(ADODB.AffectEnum.adAffectCurrent)
		End If
		MYRECORDSET.Close()
		CurStockQty = 0 : Newqty = 0 : cntFlag = 0
		MYRECORDSET = Nothing
	End Function
	
	''' <summary>
	''' Works the same way as the add routine, but subtracts. A missing batch is left alone, and the
	''' quantity may fall below zero.
	''' </summary>
	Public Function Sk_RemoveFromStock(ByRef P_Pno As Object, ByRef P_Infocode As Object, ByRef P_Qty As Object) As Object
		
		On Error Resume Next
		
		Dim CurStockQty As Double
		Dim MYRECORDSET As ADODB.Recordset
		Dim Newqty As Double
		Dim cntFlag As Integer
		
		
		MYRECORDSET = New ADODB.Recordset
		MYRECORDSET.Open("Select * From Stock Where Val(Pno1) = '" & Replace(CStr(P_Pno), "'", "''") & "' And Batchno = '" & Replace(CStr(P_Infocode), "'", "''") & "'", PMS.G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)
		cntFlag = MYRECORDSET.RecordCount
		If cntFlag > 0 Then
			Newqty = MYRECORDSET.Fields("Quantity").Value
			CurStockQty = Val(Newqty) - Val(P_Qty)
			MYRECORDSET.Fields("Quantity").Value = Val(CurStockQty)
			MYRECORDSET.UpdateBatch(ADODB.AffectEnum.adAffectCurrent)
			MYRECORDSET.UpdateBatch(ADODB.AffectEnum.adAffectCurrent)
		End If
		MYRECORDSET.Close()
		CurStockQty = 0 : Newqty = 0 : cntFlag = 0
		MYRECORDSET = Nothing
	End Function
	
	
	
	''' <summary>
	''' Loads the product lines of one replace-out invoice into MSHFlexGrid5 and shows Frame13. When
	''' the invoice has no lines, the grid, the label and the frame are left untouched.
	''' </summary>
	Public Function Sk_ShowRplOutSnoProductGrid(ByVal SK_FrmReplaceInOut As SK_FrmReplaceInOut, ByRef P_Sno As Object) As Object
		
		On Error Resume Next
		
		With SK_FrmReplaceInOut
			Dim MyRECORDSET As ADODB.Recordset
			Dim cntFlag As Integer
			MyRECORDSET = New ADODB.Recordset
			' P_Sno goes through Val, so the invoice number is placed in the query as a number,
			' and non-numeric input becomes 0.
			Call MyRECORDSET.Open("SELECT Product.pname, replaceoutdetail.batchno, replaceoutdetail.quantity, replaceoutdetail.freequantity FROM (replaceout INNER JOIN replaceoutdetail ON replaceout.invno = replaceoutdetail.invno) INNER JOIN Product ON replaceoutdetail.pno1 = Product.pno1 Where replaceout.invno = (" & Val(P_Sno) & ") Order By Product.Pname", PMS.G_Con, ADODB.CursorTypeEnum.adOpenStatic)
			cntFlag = MyRECORDSET.RecordCount
			If cntFlag > 0 Then
				.Label80.Text = ""
				.MSHFlexGrid5.Clear()
				.MSHFlexGrid5.Rows = 2
				.MSHFlexGrid5.Cols = 4
				.MSHFlexGrid5.FixedRows = 1
				.MSHFlexGrid5.FixedCols = 0
				
				' Binding fills the grid columns in SELECT order: pname, batchno, quantity,
				' freequantity. The header captions set below are written after binding so that
				' they replace the field names.
				.MSHFlexGrid5.Recordset = MyRECORDSET
				.MSHFlexGrid5.TextMatrix(0, 0) = "PRODUCT NAME"
				.MSHFlexGrid5.ColWidth(0) = 2700
				.MSHFlexGrid5.ColAlignment(0) = 1
				.MSHFlexGrid5.ColAlignmentFixed(0) = 1
				.MSHFlexGrid5.TextMatrix(0, 1) = "BATCH NO"
				.MSHFlexGrid5.ColWidth(1) = 1500
				.MSHFlexGrid5.ColAlignment(1) = 1
				.MSHFlexGrid5.ColAlignmentFixed(1) = 1
				.MSHFlexGrid5.TextMatrix(0, 2) = "QTY"
				.MSHFlexGrid5.ColWidth(2) = 600
				' Alignment 7 right-aligns the numeric quantity columns, while 1 left-aligns the
				' text columns and every header.
				.MSHFlexGrid5.ColAlignment(2) = 7
				.MSHFlexGrid5.ColAlignmentFixed(2) = 1
				.MSHFlexGrid5.TextMatrix(0, 3) = "FREE"
				.MSHFlexGrid5.ColWidth(3) = 600
				.MSHFlexGrid5.ColAlignment(3) = 7
				.MSHFlexGrid5.ColAlignmentFixed(3) = 1
				With .Frame13
					.Height = 1755
					.Left = 6000
					.Top = 0
					.Width = 5835
					.Visible = True
				End With
				
				.MSHFlexGrid5.Col = 1
				' The current cell in the batch column is highlighted green through an OLE color
				' value.
				.MSHFlexGrid5.CellBackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
				.MSHFlexGrid5.Focus()
			End If
			Call MyRECORDSET.Close()
			cntFlag = 0
			MyRECORDSET = Nothing
		End With
	End Function
	
	Public Function SK_RplCombinedInvPreview(ByRef P_RptName As Object, ByRef P_Invno As Object, ByRef P_RPlInno As Object) As Object
		
	End Function
	
	''' <summary>
	''' Line amount equals quantity times rate from Text54 and Text51; for example, 4 × 25.50 gives
	''' 102.00. The discount in Text44 is that amount times the percentage in Text48 divided by 100,
	''' so 5% gives 5.10. When the amount is zero, Text44 keeps its old value and is only
	''' reformatted.
	''' </summary>
	Public Sub Sk_RplOutProdTotal(ByVal SK_FrmReplaceInOut As SK_FrmReplaceInOut)
		
		On Error Resume Next
		
		With SK_FrmReplaceInOut
			.Text52.Text = Val(.Text54.Text) * Val(.Text51.Text)
			.Text52.Text = Format(Val(.Text52.Text), "########0.00")
			If Val(.Text52.Text) > 0 Then
				If Val(.Text48.Text) > 0 Then
					.Text44.Text = Val(.Text52.Text) * Val(.Text48.Text) / 100
				Else
					.Text44.Text = "0.00"
				End If
			End If
			
			.Text45.Text = Sk_CalTaxAmtRplinout(.Text46.Text, .Text54.Text, .Text51.Text, .Text55.Text, .Text49.Text, .Text48.Text)
			.Text44.Text = Format(Val(.Text44.Text), "########0.00")
		End With
	End Sub
	
	Public Sub Sk_RplInProdTotal(ByVal SK_FrmReplaceInOut As SK_FrmReplaceInOut)
		
		On Error Resume Next
		
		Dim MULTIPLIER As Double
		Dim ar() As String
		Dim NICOMM As Double
		Dim IntCtr1 As Integer
		Dim LenAr As Double
		Dim LEN1 As Double
		Dim totperc As Double
		
		With SK_FrmReplaceInOut
			' The net rate in Text75 is the rate less the percentage in Text11; for example, 200
			' with 10% gives 180.00.
			If Val(.Text9.Text) > 0 Then
				If Val(.Text11.Text) > 0 Then
					totperc = Val(.Text9.Text) * Val(.Text11.Text) / 100
				End If
				LEN1 = Val(.Text9.Text) - Val(totperc)
				.Text75.Text = Format(Val(LEN1), "########0.00")
			End If
			' Text8 holds a scheme such as "10+2". The first part becomes the numerator and the
			' sum of all parts the denominator, so with Text9 = 120 the multiplier is 120 × 10 /
			' 12 = 100. When Text8 is empty, the multiplier is Text9 itself.
			If .Text8.Text.Trim <> "" Then
				ar = Split(.Text8.Text, "+")
				LenAr = ar(0)
				For IntCtr1 = LBound(ar) To UBound(ar)
					NICOMM = Val(NICOMM) + Val(ar(IntCtr1))
				Next 
				MULTIPLIER = Val(.Text9.Text) * LenAr / Val(NICOMM)
			Else
				MULTIPLIER = Val(.Text9.Text)
			End If
			
			' Tax is worked out from the scheme-adjusted multiplier, not from Text9, and before
			' Text5 is recalculated.
			.Text28.Text = Sk_CalTaxAmtRplinout(.Text24.Text, .Text6.Text, MULTIPLIER, .Text4.Text, .Text7.Text, .Text11.Text)
			' Amount equals Text6 times the multiplier. Text29 then takes the percentage of that
			' amount given in Text11, or "0.00" when there is no percentage.
			.Text5.Text = Val(.Text6.Text) * Val(MULTIPLIER)
			.Text5.Text = Format(Val(.Text5.Text), "########0.00")
			If Val(.Text5.Text) > 0 Then
				If Val(.Text11.Text) > 0 Then
					.Text29.Text = Val(.Text5.Text) * Val(.Text11.Text) / 100
				Else
					.Text29.Text = "0.00"
				End If
			End If
			.Text29.Text = Format(Val(.Text29.Text), "########0.00")
		End With
		
		MULTIPLIER = 0 : NICOMM = 0 : IntCtr1 = 0 : LenAr = 0 : ar = Nothing : LEN1 = 0 : totperc = 0
	End Sub
	
	''' <summary>
	''' Clears the rate and tax fields first, so a product number in Text70 that matches nothing
	''' leaves them blank. Otherwise it fills them from the Product row, formatted to two decimals.
	''' </summary>
	Public Sub Sk_GetRplInProductDetail(ByVal SK_FrmReplaceInOut As SK_FrmReplaceInOut)
		
		On Error Resume Next
		
		Dim Mycntrec As Integer
		Dim RECORDSETPRO As ADODB.Recordset
		
		With SK_FrmReplaceInOut
			.MRP.Text = ""
			.PRATE.Text = ""
			.SRATE.Text = ""
			.TRATE.Text = ""
			.IRATE.Text = ""
			.Text24.Text = ""
			
			RECORDSETPRO = New ADODB.Recordset
			RECORDSETPRO.Open("Select * From Product Where Val(Pno1) = '" & Val(.Text70.Text) & "'", PMS.G_Con, ADODB.CursorTypeEnum.adOpenStatic)
			Mycntrec = RECORDSETPRO.RecordCount
			If Mycntrec > 0 Then
				.MRP.Text = Format(Val(RECORDSETPRO.Fields("Mrp").Value), "########0.00")
				.PRATE.Text = Format(Val(RECORDSETPRO.Fields("Purchaserate").Value), "########0.00")
				.SRATE.Text = Format(Val(RECORDSETPRO.Fields("Salerate").Value), "########0.00")
				.TRATE.Text = Format(Val(RECORDSETPRO.Fields("Traderate").Value), "########0.00")
				.IRATE.Text = Format(Val(RECORDSETPRO.Fields("Instrate").Value), "########0.00")
				
				' When the stoponmastertax parameter is on and a master tax is chosen, that tax
				' overrides the product's own Saletax. A null or empty Saletax leaves Text24
				' blank.
				If GetParameterDataTable("stoponmastertax", False, 0) = True And .MstrTaxCombo.Text.Trim <> "" Then
					.Text24.Text = .MstrTaxCombo.Text.Trim
				Else
					If Not IsDBNull(RECORDSETPRO.Fields("Saletax").Value) Then
						If RECORDSETPRO.Fields("Saletax").Value <> "" Then
							.Text24.Text = RECORDSETPRO.Fields("Saletax").Value
						Else
							.Text24.Text = ""
						End If
					Else
						.Text24.Text = ""
					End If
				End If
				
				' When the stoponmaster parameter is on, a positive master discount replaces the
				' discount in Text11; otherwise Text11 is kept.
				If GetParameterDataTable("stoponmaster", False, 0) = True And Val(.txtmstrDisc.Text.Trim) > 0 Then
					.Text11.Text = Val(.txtmstrDisc.Text.Trim).ToString
				End If
			End If
			RECORDSETPRO.Close()
			Mycntrec = 0
			RECORDSETPRO = Nothing
		End With
	End Sub
	
	''' <summary>
	''' Returns True when at least one Stock row has this product number and this batch. Both sides
	''' are trimmed before comparing, and quotes in the batch are doubled.
	''' </summary>
	Public Function Sk_ValidRplInBatchno(ByRef P_Pno As Object, ByRef P_Batchno As Object) As Boolean
		
		On Error Resume Next
		
		Dim cntFlag As Integer
		Dim RECORDSET10 As ADODB.Recordset
		
		RECORDSET10 = New ADODB.Recordset
		RECORDSET10.Open("Select * From Stock Where Val(Pno1) = '" & Val(P_Pno) & "' And Ltrim(Rtrim(Batchno)) = '" & Replace(LTrim(RTrim(P_Batchno)), "'", "''") & "'", PMS.G_Con, ADODB.CursorTypeEnum.adOpenStatic)
		cntFlag = RECORDSET10.RecordCount
		If cntFlag > 0 Then
			Sk_ValidRplInBatchno = True
		Else
			Sk_ValidRplInBatchno = False
		End If
		RECORDSET10.Close()
		cntFlag = 0
		RECORDSET10 = Nothing
	End Function
	
End Module
