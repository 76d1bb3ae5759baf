' Checks and expands replacement return-type entries, and moves replacement "in" detail lines
' between the form's input boxes and its grid. The two validators take a typed fragment and
' replace it with the full type name. The fill routine checks the line, appends it as a grid row
' and adds its values to the running totals. The remove routine loads a chosen row back into the
' inputs, takes its values off the totals and deletes the row. Fill and remove adjust the same
' totals (Text12, Text13, Text14, Text15, Label27 and lblTotalqty) and the same multi-unit table
' (dtMUnitrplinoutIn), so each undoes the other.
Option Strict Off
Option Explicit On

Imports PmsGuidSourceNet4v2

Imports PMSWNET.clsDBFunctions
Imports PmsCommonNet4v2.clsDBFunctionsC3
Partial Module SK_ModReplaceInOut
	
	''' <summary>
	''' Expands an abbreviation to a full purchase-return type. Returns True and leaves a blank box
	''' untouched. Returns False and keeps the text when nothing matches. With On Error Resume Next,
	''' an exception inside skips that statement and the function goes on.
	''' </summary>
	Public Function Sk_ReplPurReturnTypeValidate(ByRef P_Nbox As System.Windows.Forms.TextBox) As Boolean
		On Error Resume Next
		Dim R_Type, B_Type As Integer
		Dim Exp_Type As Integer
		Dim P_Type As Integer
		Dim A As Integer
		Dim Txt, D, C, E, F As String
		Sk_ReplPurReturnTypeValidate = False
		If P_Nbox.Text.Trim <> "" Then
			F = "PURCHASE RETURN"
			E = "EXPIRED"
			D = "BREAKAGE"
			C = "PRICE DIFF"
			' The first letter picks which names are tried, and InStr then accepts the text if it
			' appears anywhere in that name. For example "ED" starts with E and sits at position 6
			' of "EXPIRED", so it is accepted.
			Txt = UCase(LTrim(RTrim(P_Nbox.Text)))
			If Left(Txt, 1) = "P" Then
				R_Type = InStr(F, Txt) 'For Purchase Return
			End If
			If Left(Txt, 1) = "E" Then
				Exp_Type = InStr(E, Txt) 'For Expired
			End If
			If Left(Txt, 1) = "B" Then
				B_Type = InStr(D, Txt) 'For Breakage
			End If
			' "P" is tested against both "PURCHASE RETURN" and "PRICE DIFF". A lone "P" matches
			' both, and because the later check below wins, it becomes PRICE DIFF. "PU" matches
			' only the first.
			If Left(Txt, 1) = "P" Then
				P_Type = InStr(C, Txt) 'For Price Diffrence
			End If
			If R_Type > 0 Then
				A = 1
			End If
			If Exp_Type > 0 Then
				A = 2
			End If
			If B_Type > 0 Then
				A = 3
			End If
			If P_Type > 0 Then
				A = 4
			End If
			' A stays 0 when no name contains the text, which falls to Case Else.
			Select Case A
				Case 1
					P_Nbox.Text = "PURCHASE RETURN"
					Sk_ReplPurReturnTypeValidate = True
				Case 2
					P_Nbox.Text = "EXPIRED"
					Sk_ReplPurReturnTypeValidate = True
				Case 3
					P_Nbox.Text = "BREAKAGE"
					Sk_ReplPurReturnTypeValidate = True
				Case 4
					P_Nbox.Text = "PRICE DIFF"
					Sk_ReplPurReturnTypeValidate = True
				Case Else
					Sk_ReplPurReturnTypeValidate = False
			End Select
		Else
			Sk_ReplPurReturnTypeValidate = True
		End If
		A = 0
		D = vbNullString
		C = vbNullString
		E = vbNullString
		R_Type = 0
		Txt = vbNullString
		F = vbNullString
		B_Type = 0
		Exp_Type = 0
		P_Type = 0
	End Function
	
	''' <summary>
	''' Same matching as the purchase-return version, except that "S" selects "SALE RETURN" and "P"
	''' selects only PRICE DIFF. A blank box returns True.
	''' </summary>
	Public Function Sk_ReplTypeValidate(ByRef P_Nbox As System.Windows.Forms.TextBox) As Boolean
		On Error Resume Next
		Dim R_Type, B_Type As Integer
		Dim Exp_Type As Integer
		Dim P_Type As Integer
		Dim A As Integer
		Dim Txt, D, C, E, F As String
		Sk_ReplTypeValidate = False
		If P_Nbox.Text.Trim <> "" Then
			F = "SALE RETURN"
			E = "EXPIRED"
			D = "BREAKAGE"
			C = "PRICE DIFF"
			Txt = UCase(LTrim(RTrim(P_Nbox.Text)))
			' For example "SAL" is found at position 1 of "SALE RETURN", so the box is rewritten
			' to "SALE RETURN".
			If Left(Txt, 1) = "S" Then
				R_Type = InStr(F, Txt) 'For Sale Return
			End If
			If Left(Txt, 1) = "E" Then
				Exp_Type = InStr(E, Txt) 'For Expired
			End If
			If Left(Txt, 1) = "B" Then
				B_Type = InStr(D, Txt) 'For Breakage
			End If
			If Left(Txt, 1) = "P" Then
				P_Type = InStr(C, Txt) 'For Price Diffrence
			End If
			If R_Type > 0 Then
				A = 1
			End If
			If Exp_Type > 0 Then
				A = 2
			End If
			If B_Type > 0 Then
				A = 3
			End If
			If P_Type > 0 Then
				A = 4
			End If
			Select Case A
				Case 1
					P_Nbox.Text = "SALE RETURN"
					Sk_ReplTypeValidate = True
				Case 2
					P_Nbox.Text = "EXPIRED"
					Sk_ReplTypeValidate = True
				Case 3
					P_Nbox.Text = "BREAKAGE"
					Sk_ReplTypeValidate = True
				Case 4
					P_Nbox.Text = "PRICE DIFF"
					Sk_ReplTypeValidate = True
				Case Else
					Sk_ReplTypeValidate = False
			End Select
		Else
			Sk_ReplTypeValidate = True
		End If
		A = 0
		D = vbNullString
		C = vbNullString
		E = vbNullString
		R_Type = 0
		Txt = vbNullString
		F = vbNullString
		B_Type = 0
		Exp_Type = 0
		P_Type = 0
	End Function
	
	''' <summary>
	''' Checks the header and line fields in a fixed order and stops at the first failure, focusing
	''' that control. It then appends the entry as a new grid row, registers its multi-unit data and
	''' adds it to the running totals.
	''' </summary>
	Public Sub SK_FillReplIndetailgrid(ByVal SK_FrmReplaceInOut As SK_FrmReplaceInOut)
		On Error Resume Next
		Dim a, whmax As Integer
		Dim recount As Integer
		Dim ans As MsgBoxResult
		With SK_FrmReplaceInOut
			recount = 0
			' Quantity plus free quantity plus the sale-return quantity already in the grid. For
			' example 5 + 1 + 10 = 16 is compared with the balance quantity below.
			recount = Val(.Text6.Text) + Val(.Text7.Text) + Val(.lblTotalqty.Text)
			
			If .Text1.Text.Trim = "" Then
				MsgBox("Please Enter In No. ???", MsgBoxStyle.Information)
				.Text1.Focus()
			ElseIf CDbl(.Text1.Text) = 0 Then 
				MsgBox("In No Cannot Be Zero ???", MsgBoxStyle.Information)
				.Text1.Focus()
			ElseIf Replace(.MaskEdBox1.Text, " ", "") = "//" Then 
				MsgBox("Please Enter In Date ???", MsgBoxStyle.Information)
				.MaskEdBox1.Focus()
			ElseIf .Text26.Text.Trim = "" Then 
				MsgBox("Please Enter Party ???", MsgBoxStyle.Information)
				.Text26.Focus()
			ElseIf .txtbillingon.Text.Trim = "" Then 
				MsgBox("Please Enter Billing On ???", MsgBoxStyle.Information)
				.txtbillingon.Focus()
			ElseIf .Text43.Text.Trim = "" Then 
				MsgBox("Please Enter Status ???", MsgBoxStyle.Information)
				.Text43.Focus()
			ElseIf .Text38.Text.Trim = "" Then 
				MsgBox("Please Enter Particulars ???", MsgBoxStyle.Information)
				.Text38.Focus()
			ElseIf .Text2.Text.Trim = "" Then 
				MsgBox("Please Enter Batch No. ???", MsgBoxStyle.Information)
				.Text2.Focus()
			ElseIf LTrim(RTrim(.Text6.Text)) = "" Then 
				MsgBox("Please Enter Quantity ???", MsgBoxStyle.Information)
				.Text6.Focus()
			ElseIf Val(.Text6.Text) = "0" Then 
				MsgBox("Quantity Cannot Be Zero ???", MsgBoxStyle.Information)
				.Text6.Focus()
			ElseIf .Text24.Text.Trim = "" Then 
				MsgBox("Please Enter Tax Plan ???", MsgBoxStyle.Information)
				.Text24.Focus()
			Else
				' The balance check applies only when the RkCheckUseBalanceQty setting is 1, a
				' balance quantity exists and the line is a sale return. Yes returns to quantity
				' editing. No accepts the excess but still applies the godown check.
				If RkCheckUseBalanceQty() = 1 And Val(.txtTfixqty.Text) > 0 And Trim(.Text43.Text) = "SALE RETURN" And recount > Val(.txtTfixqty.Text) Then
					ans = MsgBox("Quantity Should be Less/Equal Than Bal Qty ???", MsgBoxStyle.YesNo Or MsgBoxStyle.Question)
					If ans = MsgBoxResult.Yes Then
						.Text6.Focus()
						Exit Sub
					Else
						If GetParameterDataTable("godown", False, 0) = True Then
							If .Text41.Text.Trim = "" Then
								MsgBox("Please Select The Godown Name ???", MsgBoxStyle.Information)
								.Text41.Focus()
								Exit Sub
							End If
						End If
					End If
				ElseIf GetParameterDataTable("godown", False, 0) = True Then 
					If .Text41.Text.Trim = "" Then
						MsgBox("Please Select The Godown Name ???", MsgBoxStyle.Information)
						.Text41.Focus()
						Exit Sub
					End If
				End If
				
				' Row 0 is the fixed header, so the current row count is the index of the new last
				' row.
				a = .MSHFlexGrid1.Rows
				.MSHFlexGrid1.Rows = a + 1
				
				.MSHFlexGrid1.set_TextMatrix(a, 0, .Text43.Text)
				.MSHFlexGrid1.set_TextMatrix(a, 1, .Text38.Text)
				.MSHFlexGrid1.set_TextMatrix(a, 2, .Text2.Text)
				' An empty mask leaves only its separators ("//" in day-month-year mode, "/"
				' otherwise), so the date cell is left blank.
				If .MaskEdBox2.Text.Replace(" ", "") = If(pms.UseDateInDMY, "//", "/") Then
					.MSHFlexGrid1.set_TextMatrix(a, 3, "")
				Else
					' Month/year entries get "01/" prepended so CDate can parse them. For example
					' "03/2025" is parsed as "01/03/2025" and written back as "03/2025".
					Dim vDate As Object = Format(CDate(If(pms.UseDateInDMY, "", "01/") & .MaskEdBox2.Text), If(pms.UseDateInDMY, "dd/MM/yyyy", "MM/yyyy"))
					.MSHFlexGrid1.set_TextMatrix(a, 3, vDate)
				End If
				.MSHFlexGrid1.set_TextMatrix(a, 4, Format(Val(.Text4.Text), "########0.00"))
				.MSHFlexGrid1.set_TextMatrix(a, 5, .Text6.Text)
				.MSHFlexGrid1.set_TextMatrix(a, 6, .Text7.Text)
				.MSHFlexGrid1.set_TextMatrix(a, 7, .Text8.Text)
				.MSHFlexGrid1.set_TextMatrix(a, 8, Format(Val(.Text9.Text), "########0.00"))
				.MSHFlexGrid1.set_TextMatrix(a, 9, Format(Val(.Text5.Text), "########0.00"))
				.MSHFlexGrid1.set_TextMatrix(a, 10, Format(Val(.Text22.Text), "########0.00"))
				.MSHFlexGrid1.set_TextMatrix(a, 11, Format(Val(.Text11.Text), "########0.00"))
				.MSHFlexGrid1.set_TextMatrix(a, 12, Format(Val(.Text29.Text), "########0.00"))
				.MSHFlexGrid1.set_TextMatrix(a, 13, .Text24.Text)
				.MSHFlexGrid1.set_TextMatrix(a, 14, Format(Val(.Text28.Text), "########0.00"))
				.MSHFlexGrid1.set_TextMatrix(a, 15, .Text10.Text)
				.MSHFlexGrid1.set_TextMatrix(a, 16, .Text41.Text)
				.MSHFlexGrid1.set_TextMatrix(a, 17, .Text70.Text)
				.MSHFlexGrid1.set_TextMatrix(a, 18, .Text75.Text)
				.MSHFlexGrid1.set_TextMatrix(a, 19, Val(.TRATE.Text))
				.MSHFlexGrid1.set_TextMatrix(a, 20, Val(.IRATE.Text))
				.MSHFlexGrid1.set_TextMatrix(a, 21, Val(.PRATE.Text))
				
				.MSHFlexGrid1.set_TextMatrix(a, 22, .Text76.Text)
				.MSHFlexGrid1.set_TextMatrix(a, 23, .txtPrdDisc.Text)
				
				' Column 24 holds the line's position key, which is also passed to the multi-unit
				' table to tie its rows to this line.
				whmax = a
				If .Command2.Text = "&Accept" Then
					.MSHFlexGrid1.set_TextMatrix(a, 24, a)
				' In Modify mode the key comes from txtProdPos, which the remove routine fills
				' when a row is pulled back for editing. When it is empty, the key is the previous
				' row's key plus one.
				ElseIf .Command2.Text = "&Modify" Then 
					If .txtProdPos.Text <> "" Then
						whmax = .txtProdPos.Text
						.MSHFlexGrid1.set_TextMatrix(a, 24, whmax)
					Else
						whmax = .MSHFlexGrid1.get_TextMatrix(a - 1, 24)
						whmax = whmax + 1
						.MSHFlexGrid1.set_TextMatrix(a, 24, whmax)
					End If
				End If
				Dim pmsQty As New pmsClsMultiUnit_UC
				pmsQty.dmAddMultiUnit(.PmsUCMultiUnit1, .dtMUnitrplinoutIn, CLng(Val(.Text70.Text)), .Text2.Text, whmax, .lblpack.Text, "Q")
				
				' Adds the line's amounts to the running totals. Text15 mirrors Text12 and Label27
				' counts the lines. The remove routine subtracts the same fields.
				.Text12.Text = Val(.Text12.Text) + Val(.Text5.Text)
				.Text12.Text = Format(Val(.Text12.Text), "########0.00")
				.Text13.Text = Val(.Text13.Text) + Val(.Text28.Text)
				.Text13.Text = Format(Val(.Text13.Text), "########0.00")
				.Text14.Text = Val(.Text14.Text) + Val(.Text29.Text)
				.Text14.Text = Format(Val(.Text14.Text), "########0.00")
				.Text15.Text = Format(Val(.Text12.Text), "########0.00")
				.Label27.Text = Val(.Label27.Text) + 1
				' Only sale-return lines count toward lblTotalqty, the figure used in the balance
				' check above.
				If Trim(.MSHFlexGrid1.get_TextMatrix(a, 0)) = "SALE RETURN" Then
					.lblTotalqty.Text = Val(.lblTotalqty.Text) + Val(.MSHFlexGrid1.get_TextMatrix(a, 5)) + Val(.MSHFlexGrid1.get_TextMatrix(a, 6))
				End If
				.Text43.Text = ""
				.Text38.Text = ""
				.Text2.Text = ""
				.Text4.Text = ""
				.Text6.Text = ""
				.Text7.Text = ""
				.Text8.Text = ""
				.Text9.Text = ""
				.Text5.Text = ""
				.Text22.Text = ""
				.Text11.Text = ""
				.Text29.Text = ""
				.Text24.Text = ""
				.Text28.Text = ""
				.Text10.Text = ""
				.Text41.Text = ""
				.Text70.Text = ""
				.Text75.Text = ""
				' The mask is removed before the text is cleared and then restored, so the date
				' box ends empty with the format matching the date mode.
				.MaskEdBox2.Mask = ""
				.MaskEdBox2.Text = ""
				.MaskEdBox2.Mask = If(pms.UseDateInDMY, "##/##/####", "##/####")
				.Text76.Text = ""
				.txtPrdDisc.Text = ""
				.MSHFlexGrid1.FixedRows = 1
				.Text43.Focus()
			End If
		End With
		a = 0
		ans = 0
		recount = 0
	End Sub
	
	''' <summary>
	''' Loads the selected grid row back into the input boxes, reverses its effect on the totals and
	''' multi-unit data, then deletes the row. Row 0 is the header, so nothing happens when it is
	''' selected.
	''' </summary>
	Public Sub Sk_RemoveReplInnodetailGridItem(ByVal SK_FrmReplaceInOut As SK_FrmReplaceInOut)
		On Error Resume Next
		Dim rowmax As Integer
		With SK_FrmReplaceInOut
			rowmax = .MSHFlexGrid1.Row
			If rowmax > 0 Then
				' Copying column 24 into txtProdPos lets a later add in Modify mode reuse this
				' line's position key.
				.Text70.Text = .MSHFlexGrid1.get_TextMatrix(rowmax, 17)
				
				.Text43.Text = .MSHFlexGrid1.get_TextMatrix(rowmax, 0)
				.Text38.Text = .MSHFlexGrid1.get_TextMatrix(rowmax, 1)
				.Text2.Text = .MSHFlexGrid1.get_TextMatrix(rowmax, 2)
				.MaskEdBox2.Text = .MSHFlexGrid1.get_TextMatrix(rowmax, 3)
				.Text4.Text = .MSHFlexGrid1.get_TextMatrix(rowmax, 4)
				.Text6.Text = .MSHFlexGrid1.get_TextMatrix(rowmax, 5)
				.Text7.Text = .MSHFlexGrid1.get_TextMatrix(rowmax, 6)
				.Text8.Text = .MSHFlexGrid1.get_TextMatrix(rowmax, 7)
				.Text9.Text = .MSHFlexGrid1.get_TextMatrix(rowmax, 8)
				.Text5.Text = .MSHFlexGrid1.get_TextMatrix(rowmax, 9)
				.Text22.Text = .MSHFlexGrid1.get_TextMatrix(rowmax, 10)
				.Text11.Text = .MSHFlexGrid1.get_TextMatrix(rowmax, 11)
				.Text29.Text = .MSHFlexGrid1.get_TextMatrix(rowmax, 12)
				.Text24.Text = .MSHFlexGrid1.get_TextMatrix(rowmax, 13)
				.Text28.Text = .MSHFlexGrid1.get_TextMatrix(rowmax, 14)
				.Text10.Text = .MSHFlexGrid1.get_TextMatrix(rowmax, 15)
				.Text41.Text = .MSHFlexGrid1.get_TextMatrix(rowmax, 16)
				.Text76.Text = .MSHFlexGrid1.get_TextMatrix(rowmax, 22)
				.txtPrdDisc.Text = .MSHFlexGrid1.get_TextMatrix(rowmax, 23)
				.txtProdPos.Text = .MSHFlexGrid1.get_TextMatrix(rowmax, 24)
				
				Dim pmsQty As New pmsClsMultiUnit_UC
				' The same multi-unit call is made for every sector. Sector 5 differs only in
				' passing True instead of False in the flag argument.
				If pms.sectorId = 5 Then
					pmsQty.dmAddUpMultiUnitList(.PmsUCMultiUnit1, .Text6, .dtMUnitrplinoutIn, CLng(.MSHFlexGrid1.get_TextMatrix(rowmax, 17)), CInt(.MSHFlexGrid1.get_TextMatrix(rowmax, 24)), .MSHFlexGrid1.get_TextMatrix(rowmax, 2), CInt(.lblUnitNo.Text), .txtStripBoxLocation, False, .lblpack.Text, True, .Text7.Name, .Text4.Name, .Text6.Name, Nothing)
				Else
					pmsQty.dmAddUpMultiUnitList(.PmsUCMultiUnit1, .Text6, .dtMUnitrplinoutIn, CLng(.MSHFlexGrid1.get_TextMatrix(rowmax, 17)), CInt(.MSHFlexGrid1.get_TextMatrix(rowmax, 24)), .MSHFlexGrid1.get_TextMatrix(rowmax, 2), CInt(.lblUnitNo.Text), .txtStripBoxLocation, False, .lblpack.Text, False, .Text7.Name, .Text4.Name, .Text6.Name, Nothing)
				End If
				' The subtraction reads the input boxes just refilled from the row, so it must
				' come after the copy above to remove exactly what the fill routine added.
				.Text12.Text = Val(.Text12.Text) - Val(.Text5.Text)
				.Text12.Text = Format(Val(.Text12.Text), "########0.00")
				.Text13.Text = Val(.Text13.Text) - Val(.Text28.Text)
				.Text13.Text = Format(Val(.Text13.Text), "########0.00")
				.Text14.Text = Val(.Text14.Text) - Val(.Text29.Text)
				.Text14.Text = Format(Val(.Text14.Text), "########0.00")
				.Text15.Text = Format(Val(.Text12.Text), "########0.00")
				
				.Label27.Text = Val(.Label27.Text) - 1
				' Takes the row's quantity plus free quantity off lblTotalqty only for sale-return
				' rows, matching how the fill routine added them.
				If Trim(.MSHFlexGrid1.get_TextMatrix(rowmax, 0)) = "SALE RETURN" Then
					.lblTotalqty.Text = Val(.lblTotalqty.Text) - (Val(.MSHFlexGrid1.get_TextMatrix(rowmax, 5)) + Val(.MSHFlexGrid1.get_TextMatrix(rowmax, 6)))
				End If
				' Moves the chosen row to the end so that lowering the row count by one deletes it
				' while keeping the other rows in order.
				.MSHFlexGrid1.set_RowPosition(rowmax, .MSHFlexGrid1.Rows - 1)
				.MSHFlexGrid1.Rows = .MSHFlexGrid1.Rows - 1
				.Text6.Focus()
			End If
		End With
		rowmax = 0
	End Sub
End Module
