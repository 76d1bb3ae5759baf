' Prints a sale document's footer to file number 1 from a layout template and returns a line
' count. The template's footerline text is split into lines at carriage returns, and each line
' into tilde-ended tokens. Each token gives an expression name, a print column, a style code, a
' width and an optional trailing R. Most expressions get their text from ParaMeterValue or from a
' helper that receives the sale recordset, and that text goes through TextStyle before printing.
' Tax and discount expressions print their own label and amount pairs. The invoice's footerdetail
' rows of type SALE and TOUT are walked one per pass, and a line holding adjustment tokens is
' printed again for each further row.
Option Strict Off
Option Explicit On
Imports ADODB
Partial Module ModDos
	''' <summary>
	''' Arr holds party codes, Arr2 the amounts printed after "On" and Arr3 the amounts printed at
	''' the taxtotalcol column, all read from index 1 up to UBound. DisArr, DisArr2 and DisArr3 are
	''' read from 1 to Dispop. MyTemp900 supplies footerline, taxtotalcol and the discount print
	''' columns. The result is the number of stored template lines, plus the number of tax rows when
	''' more than one was printed.
	''' </summary>
	Public Function FooterDosGeneralCustom_Extra(ByVal Arr() As String, ByVal Arr2() As Double, ByVal Arr3() As Double, ByVal InvNo As String, ByVal DisArr() As Single, ByVal DisArr2() As Single, ByVal DisArr3() As Single, ByVal Dispop As Double, ByVal SchDisc As Double, ByVal TradeDisc As Double, ByVal MyTempSale As Recordset, ByVal MyTemp900 As Object) As Object
		Dim TextLine As String
		Dim E As Object
		Dim TempRec As New Recordset
		Dim C As Object
		Dim B As Object
		Dim i As Object
		Dim A As Object
		Dim I1 As Object
		Dim j As Object
		Dim l As Object
		Dim T As Integer
		Dim t1 As Object
		Dim TempStr As String
		Dim TempAmt As Object
		Dim LookUp As Integer
		Dim Temp2 As Object
		Dim ContRecCount As Object
		Dim CurPos As Integer
		Dim TempForRSinWords As Object
		Dim TempVar As Object
		Dim MaxLinevalue As Integer
		Dim ExpValue As Object
		Dim ArrValue(100) As Object
		Dim TempExprValue As String
		Dim cno1 As Integer
		Dim TT As Recordset = New Recordset
		Dim FooterLine As Object
		Dim LineText As Object
		Dim TildePos As Object
		Dim LastPart As Object
		Dim LastTax As Object
		Dim TaxCount As Object
		Dim DiscNo As Object
		Dim FieldName As Object
		Dim StrA, StrB, StrC, StrD As Object
		Dim CN1 As New ADODB.Connection
		CN1.Open(Constr)

		' Rows of type SALE for this invoice. Single quotes in the invoice number are doubled so
		' they cannot end the SQL literal, and the static cursor makes RecordCount usable for the
		' emptiness check.
		TempRec.Open("select footerdetail.* from footerdetail where mno ='" & Replace(MyTempSale.Fields("invno").Value & "", "'", "''") & "' and type = 'SALE' ", pms.G_Con, CursorTypeEnum.adOpenStatic)
		If TempRec.RecordCount > 0 Then
			TempRec.MoveFirst()
		End If
		Dim TempRec1 As New Recordset
		' TOUT rows of the same invoice, consumed by the TRANSFEROUT adjustment tokens and counted
		' through l rather than E.
		TempRec1.Open("select footerdetail.* from footerdetail where mno ='" & Replace(MyTempSale.Fields("invno").Value & "", "'", "''") & "' and type = 'TOUT' ", pms.G_Con, CursorTypeEnum.adOpenStatic)
		If TempRec1.RecordCount > 0 Then
			TempRec1.MoveFirst()
		End If
		' cno1 counts tax rows printed by the tax branches and later feeds the returned count.
		cno1 = 0
		A = 1
		FooterLine = MyTemp900.Fields("footerline").Value
		B = 1
		' Splits the template at Chr(13) into ArrValue(1), ArrValue(2) and so on, with A ending
		' one past the last stored line. Any text after the final carriage return is never stored,
		' because Exit While ends the scan there.
		While B <= Len(FooterLine) - 1
			C = InStr(B, FooterLine, Chr(13))
			If C > 0 Then
				If B = 1 Then
					' The length C-(B+1) stops the slice two characters before the carriage
					' return: for "ab~" followed by Chr(13), B=1 and C=4, so two characters, "ab",
					' are kept. Offsets come from the untrimmed text but are applied to the
					' trimmed text.
					ArrValue(A) = Mid(LTrim(RTrim(FooterLine)), B, C - (B + 1))
				Else
					ArrValue(A) = Mid(LTrim(RTrim(FooterLine)), B, C - (B + 1))
				End If
				' The next slice starts just after the carriage return. ArrValue has slots 1 to
				' 100, so only that many lines fit.
				B = C + 1
				A = A + 1
			Else
				Exit While
			End If
		End While
		' The loop runs through A inclusive, and ArrValue(A) is still empty, so the last pass has
		' length 0 and prints nothing. On exit, CurPos is A+1.
		For CurPos = 1 To A
			LineText = ArrValue(CurPos)
			B = Len(LineText)
' Target of GoTo L20 below, which reprints the same template line from its first token for the
' next footerdetail row.
L20:
			i = 1
			While i < B
				' E and l are reset on every pass of this loop, so after it ends they reflect only
				' the final pass. An adjustment token must therefore be the last thing on its line
				' for the row advance below to happen.
				E = 0 : l = 0
				TildePos = InStr(i, LineText, "~")
				If TildePos > 0 Then
					' Token text before the tilde, e.g. "X,10,NL,20R": ExpValue "X", TempAmt "10"
					' (column), t1 "NL" (style), then the width part. Each token needs at least
					' three commas, otherwise Mid receives a negative length and raises.
					I1 = Mid(LineText, i, TildePos - i)
					i = TildePos + 1
					MaxLinevalue = InStr(1, I1, ",")
					ExpValue = Mid(I1, 1, MaxLinevalue - 1)
					j = MaxLinevalue + 1
					MaxLinevalue = InStr(j, I1, ",")
					TempAmt = Mid(I1, j, MaxLinevalue - j)
					j = MaxLinevalue + 1
					MaxLinevalue = InStr(j, I1, ",")
					t1 = Mid(I1, j, MaxLinevalue - j)
					j = MaxLinevalue + 1
					' Val stops at the first non-digit, so "20R" gives LookUp 20. Its last
					' character, "R", is kept in TempForRSinWords to choose right alignment later.
					LookUp = Val(Mid(I1, j, Len(I1) - MaxLinevalue))
					LastPart = Mid(I1, j, Len(I1) - MaxLinevalue)
					TempForRSinWords = Right(LastPart, 1)
					j = MaxLinevalue + 1
					TextLine = ""

					' Default text for the expression; the layout names below keep it unchanged,
					' and most other branches replace it.
					TextLine = ParaMeterValue(ExpValue, LookUp, MyTempSale)

					If UCase(ExpValue) = "DASH" Then
						TextLine = TextLine
					ElseIf UCase(ExpValue) = "DDASH" Then
						TextLine = TextLine
					ElseIf UCase(ExpValue) = "GDASH" Then
						TextLine = TextLine
					ElseIf UCase(ExpValue) = "GDDASH" Then
						TextLine = TextLine
					ElseIf UCase(ExpValue) = "SLINE" Then
						TextLine = TextLine
					ElseIf UCase(ExpValue) = "SLINE1" Then
						TextLine = TextLine
					ElseIf UCase(ExpValue) = "SDASH" Then
						TextLine = TextLine
					ElseIf UCase(ExpValue) = "SDDASH" Then
						TextLine = TextLine
					ElseIf UCase(ExpValue) = "SCHEMEDISCOUNTTOTAL" Then
						' Scheme and trade discount totals come straight from the parameters,
						' formatted with two decimals.
						TextLine = Format(SchDisc, "########0.00")
					ElseIf UCase(ExpValue) = "TRADEDISCOUNTTOTAL" Then
						TextLine = Format(TradeDisc, "########0.00")
					ElseIf UCase(ExpValue) = "TAXDETAILHEADWITHON&TOT" Then
						' Prints one row per tax slot with a positive Arr2 amount. It shows the
						' party name cut to 10 characters, then " On " and the Arr2 amount at
						' column TempAmt. The Arr3 amount goes at taxtotalcol with width 12. The
						' loop includes the last index.
						LastTax = UBound(Arr2)
						For T = 1 To LastTax
							If Arr2(T) > 0 Then
								TaxCount = TaxCount + 1
								If TT.State = 1 Then
									TT.Close()
								End If
								' The party name is looked up by the numeric code in Arr(T). TT is
								' closed first because an open recordset cannot be reopened.
								TT.Open("select pname from party where pcode=" & Val(Arr(T)))
								TempVar = Mid(TT.Fields("pname").Value, 1, 10)
								TextLine = TempVar + " On " + Format(LTrim(Str(Arr2(T))), "########0.00")
								TextLine = Mid(TextLine, 1, LookUp)
								TempStr = TextStyle(TextLine, t1, LookUp)
								Print(1, TAB(TempAmt), TempStr)
								TextLine = Format(Arr3(T), "#########0.00")
								TextLine = Mid(TextLine, 1, LookUp)
								TempStr = TextStyle(TextLine, "NR", 12)
								Temp2 = MyTemp900.Fields("taxtotalcol").Value
								Print(1, TAB(Temp2), TempStr)
								' Each printed tax row adds to cno1, which raises the returned
								' count.
								cno1 = cno1 + 1
							End If
						Next
						' The rows were already printed here, so the jump skips the shared
						' TextStyle and Print step at the end of the token.
						GoTo LoopFooterDosGeneralCustom2
					ElseIf UCase(ExpValue) = "TAXDETAILHEAD&TOT" Then
						LastTax = UBound(Arr2)
						For T = 1 To LastTax
							If Arr2(T) > 0 Then
								TaxCount = TaxCount + 1
								If TT.State = 1 Then
									TT.Close()
								End If
								TT.Open("select pname from party where pcode=" & Val(Arr(T)))
								TempVar = Mid(TT.Fields("pname").Value, 1, 10)
								TextLine = TempVar
								TextLine = Mid(TextLine, 1, LookUp)
								TempStr = TextStyle(TextLine, t1, LookUp)
								Print(1, TAB(TempAmt), TempStr)
								TextLine = Format(Arr3(T), "#########0.00")
								TextLine = Mid(TextLine, 1, LookUp)
								TempStr = TextStyle(TextLine, "NR", 12)
								Temp2 = MyTemp900.Fields("taxtotalcol").Value
								Print(1, TAB(Temp2), TempStr)
								cno1 = cno1 + 1
							End If
						Next
						GoTo LoopFooterDosGeneralCustom2
					ElseIf UCase(ExpValue) = "TAXDETAILHEADWITHON" Then
						LastTax = UBound(Arr2)
						' Stops at UBound-1: the last slot is left to the TOTTAXDETAILHEADWITHON
						' token, which prints only that slot.
						For T = 1 To (LastTax - 1)
							If Arr2(T) > 0 Then
								TaxCount = TaxCount + 1
								If TT.State = 1 Then
									TT.Close()
								End If
								TT.Open("select pname from party where pcode=" & Val(Arr(T)))
								TempVar = Mid(TT.Fields("pname").Value, 1, 10)
								TextLine = TempVar + " On " + Format(LTrim(Str(Arr2(T))), "########0.00")
								TextLine = Mid(TextLine, 1, LookUp)
								TempStr = TextStyle(TextLine, t1, LookUp)
								Print(1, TAB(TempAmt), TempStr)
								TextLine = Format(Arr3(T), "#########0.00")
								TextLine = Mid(TextLine, 1, LookUp)
								TempStr = TextStyle(TextLine, "NR", 12)
								Temp2 = MyTemp900.Fields("taxtotalcol").Value
								Print(1, TAB(Temp2), TempStr)
								cno1 = cno1 + 1
							End If
						Next
						GoTo LoopFooterDosGeneralCustom2
					ElseIf UCase(ExpValue) = "TOTTAXDETAILHEADWITHON" Then
						LastTax = UBound(Arr2)
						' Only the last slot is handled, and only when its Arr2 amount is
						' positive.
						T = LastTax
						If Arr2(T) > 0 Then
							TaxCount = TaxCount + 1
							If TT.State = 1 Then
								TT.Close()
							End If
							TT.Open("select pname from party where pcode=" & Val(Arr(T)))
							TempVar = Mid(TT.Fields("pname").Value, 1, 10)
							TextLine = TempVar + " On " + Format(LTrim(Str(Arr2(T))), "########0.00")
							TextLine = Mid(TextLine, 1, LookUp)
							TempStr = TextStyle(TextLine, t1, LookUp)
							Print(1, TAB(TempAmt), TempStr)

							TextLine = Format(Arr3(T), "#########0.00")
							TextLine = Mid(TextLine, 1, LookUp)
							TempStr = TextStyle(TextLine, "NR", 12)
							Temp2 = MyTemp900.Fields("taxtotalcol").Value
							Print(1, TAB(Temp2), TempStr)
							cno1 = cno1 + 1
						End If
						GoTo LoopFooterDosGeneralCustom2
					ElseIf UCase(ExpValue) = "TAXDETAILHEAD" Then
						LastTax = UBound(Arr2)
						' Same index range as TAXDETAILHEADWITHON, but the label is the party name
						' alone.
						For T = 1 To (LastTax - 1)
							If Arr2(T) > 0 Then
								TaxCount = TaxCount + 1
								If TT.State = 1 Then
									TT.Close()
								End If
								TT.Open("select pname from party where pcode=" & Val(Arr(T)))
								TempVar = Mid(TT.Fields("pname").Value, 1, 10)
								TextLine = TempVar
								TextLine = Mid(TextLine, 1, LookUp)
								TempStr = TextStyle(TextLine, t1, LookUp)
								Print(1, TAB(TempAmt), TempStr)
								TextLine = Format(Arr3(T), "#########0.00")
								TextLine = Mid(TextLine, 1, LookUp)
								TempStr = TextStyle(TextLine, "NR", 12)
								Temp2 = MyTemp900.Fields("taxtotalcol").Value
								Print(1, TAB(Temp2), TempStr)
								cno1 = cno1 + 1
							End If
						Next
						GoTo LoopFooterDosGeneralCustom2
					ElseIf UCase(ExpValue) = "TOTTAXDETAILHEAD" Then
						LastTax = UBound(Arr2)
						T = LastTax
						If Arr2(T) > 0 Then
							TaxCount = TaxCount + 1
							If TT.State = 1 Then
								TT.Close()
							End If
							TT.Open("select pname from party where pcode=" & Val(Arr(T)))
							TempVar = Mid(TT.Fields("pname").Value, 1, 10)
							TextLine = TempVar
							TextLine = Mid(TextLine, 1, LookUp)
							TempStr = TextStyle(TextLine, t1, LookUp)
							Print(1, TAB(TempAmt), TempStr)

							TextLine = Format(Arr3(T), "#########0.00")
							TextLine = Mid(TextLine, 1, LookUp)
							TempStr = TextStyle(TextLine, "NR", 12)
							Temp2 = MyTemp900.Fields("taxtotalcol").Value
							Print(1, TAB(Temp2), TempStr)
							cno1 = cno1 + 1
						End If
						GoTo LoopFooterDosGeneralCustom2
					ElseIf UCase(ExpValue) = "THREEDISCOUNT" Then
						' Label text comes from column "discount" & n & "print", e.g.
						' discount2print for n=2. Both layout flags are read from the discount1
						' columns for every n, giving four label forms: with or without the
						' percentage, and with or without the " On " amount.
						For DiscNo = 1 To Dispop
							FieldName = "discount" & LTrim(Str(DiscNo)) & "print"
							TempVar = LTrim(RTrim(MyTemp900.Fields(FieldName).Value))
							If MyTemp900.Fields("discount1printon").Value = True Then
								If MyTemp900.Fields("discount1printper").Value = True Then
									TextLine = TempVar + " " + LTrim(RTrim(Str(DisArr(DiscNo)))) + "% On " + Format(LTrim(Str(DisArr2(DiscNo))), "#######0.00")
								Else
									TextLine = TempVar + " On " + Format(LTrim(Str(DisArr2(DiscNo))), "#######0.00")
								End If
							Else
								If MyTemp900.Fields("discount1printper").Value = True Then
									TextLine = TempVar + " " + LTrim(RTrim(Str(DisArr(DiscNo)))) + "% "
								Else
									TextLine = TempVar

								End If
							End If
							TextLine = Mid(TextLine, 1, LookUp)
							TempStr = TextStyle(TextLine, t1, LookUp)
							Print(1, TAB(TempAmt), TempStr)
							' The discount amount is printed at taxtotalcol like the tax amounts.
							' These rows do not add to cno1, so they leave the returned count
							' unchanged.
							TextLine = Format(DisArr3(DiscNo), "##########0.00")
							TextLine = Mid(TextLine, 1, LookUp)
							TempStr = TextStyle(TextLine, "NR", 12)
							Temp2 = MyTemp900.Fields("taxtotalcol").Value
							Print(1, TAB(Temp2), TempStr)
						Next
						GoTo LoopFooterDosGeneralCustom2
					ElseIf UCase(ExpValue) = "SALEPRINTCOMPAMT" Then
						' Each of the following expressions takes its text from a helper given the
						' sale recordset. That text then goes through the shared TextStyle and
						' Print step.
						TextLine = SalePrintCompAmt(MyTempSale)
					ElseIf UCase(ExpValue) = "SALEPRINTGROUPAMT" Then
						TextLine = SalePrintGroupAmt(MyTempSale)
					ElseIf UCase(ExpValue) = "SALEPRINTCOMPAMTWTAX" Then
						TextLine = SalePrintCompAmtWTax(MyTempSale)
					ElseIf UCase(ExpValue) = "SALEPRINTGROUPAMTWTAX" Then
						TextLine = SalePrintGroupAmtWTax(MyTempSale)
					ElseIf UCase(ExpValue) = "SALEPRINTMRPTOTAL" Then
						TextLine = SalePrintMrpTotal(MyTempSale)
					ElseIf UCase(ExpValue) = "SALEPRINTMRPTOTALWITHFREE" Then
						TextLine = SalePrintMrpTotalWithFree(MyTempSale)
					ElseIf UCase(ExpValue) = "TOUTPRINTMRPTOTAL" Then
						TextLine = ToutPrintMrpTotal(MyTempSale)
					ElseIf UCase(ExpValue) = "TOUTPRINTMRPTOTALWITHFREE" Then
						TextLine = ToutPrintMrpTotalWithFree(MyTempSale)
					ElseIf UCase(ExpValue) = "SALEPRINTDISCOUNTTOTAL" Then
						TextLine = SalePrintDiscountTotal(MyTempSale)
					ElseIf UCase(ExpValue) = "SALEPRINTDISFORNETTOTAL" Then
						TextLine = SalePrintDisForNetTotal(MyTempSale)
					ElseIf UCase(ExpValue) = "SALEPRINTDISCOUNTRSTOTAL" Then
						TextLine = SalePrintDiscountRsTotal(MyTempSale)
					ElseIf UCase(ExpValue) = "SALEPRINTMRPTOTALFREE" Then
						TextLine = SalePrintMrpTotalFree(MyTempSale)
					ElseIf UCase(ExpValue) = "SALEPRINTSALETOTALFREE" Then
						TextLine = SalePrintSaleTotalFree(MyTempSale)
					ElseIf UCase(ExpValue) = "TOUTPRINTMRPTOTALFREE" Then
						TextLine = ToutPrintMrpTotalFree(MyTempSale)
					ElseIf UCase(ExpValue) = "TOUTPRINTSALETOTALFREE" Then
						TextLine = ToutPrintSaleTotalFree(MyTempSale)
					ElseIf UCase(ExpValue) = "REPLACEINPRINTMRPTOTAL" Then
						TextLine = ReplaceInPrintMrpTotal(MyTempSale)
					ElseIf UCase(ExpValue) = "REPLACEINPRINTMRPTOTALWITHFREE" Then
						TextLine = ReplaceInPrintMrpTotalWithFree(MyTempSale)
					ElseIf UCase(ExpValue) = "REPLACEINPRINTMRPTOTALFREE" Then
						TextLine = ReplaceInPrintMrpTotalFree(MyTempSale)
					ElseIf UCase(ExpValue) = "REPLACEOUTPRINTMRPTOTAL" Then
						TextLine = ReplaceOutPrintMrpTotal(MyTempSale)
					ElseIf UCase(ExpValue) = "REPLACEOUTPRINTMRPTOTALWITHFREE" Then
						TextLine = ReplaceOutPrintMrpTotalWithFree(MyTempSale)
					ElseIf UCase(ExpValue) = "REPLACEOUTPRINTMRPTOTALFREE" Then
						TextLine = ReplaceOutPrintMrpTotalFree(MyTempSale)
					ElseIf UCase(ExpValue) = "SALEPRINTCASESTOTAL" Then
						TextLine = SalePrintCasesTotal(MyTempSale)
					ElseIf UCase(ExpValue) = "TOUTPRINTCASESTOTAL" Then
						TextLine = ToutPrintCasesTotal(MyTempSale)
					ElseIf UCase(ExpValue) = "SALEADJUSTMENTPRINT" Then
						TextLine = SaleAdjustmentPrint(MyTempSale)
					ElseIf UCase(ExpValue) = "TOUTADJUSTMENTPRINT" Then
						TextLine = ToutAdjustmentPrint(MyTempSale)
					ElseIf UCase(ExpValue) = "CREDITADJUSTMENTPRINT" Then
						TextLine = CreditAdjustmentPrint(MyTempSale)
					ElseIf UCase(ExpValue) = "SALEEXTRAADJ" Then
						TextLine = SaleExtraAdj(MyTempSale)
					ElseIf UCase(ExpValue) = "TOUTEXTRAADJ" Then
						TextLine = ToutExtraAdj(MyTempSale)
					ElseIf UCase(ExpValue) = "SALEPRINTTRATETOTAL" Then
						TextLine = SalePrintTRateTotal(MyTempSale)
					ElseIf UCase(ExpValue) = "SALEPRINTTRATETOTALFREE" Then
						TextLine = SalePrintTRateTotalFree(MyTempSale)
					ElseIf UCase(ExpValue) = "SALEPRINTTRATETOTALWITHFREE" Then
						TextLine = SalePrintTRateTotalWithFree(MyTempSale)
					ElseIf UCase(ExpValue) = "PACKINGSLIPPRINTTRATETOTAL" Then
						TextLine = PackingSlipPrintTRateTotal(MyTempSale)
					ElseIf UCase(ExpValue) = "PACKINGSLIPPRINTTRATETOTALFREE" Then
						TextLine = PackingSlipPrintTRateTotalFree(MyTempSale)
					ElseIf UCase(ExpValue) = "PACKINGSLIPPRINTTRATETOTALWITHFREE" Then
						TextLine = PackingSlipPrintTRateTotalWithFree(MyTempSale)
					ElseIf UCase(ExpValue) = "PACKINGSLIPPRINTMRPTOTAL" Then
						TextLine = PackingSlipPrintMrpTotal(MyTempSale)
					ElseIf UCase(ExpValue) = "PACKINGSLIPPRINTMRPTOTALWITHFREE" Then
						TextLine = PackingSlipPrintMrpTotalWithFree(MyTempSale)
					ElseIf UCase(ExpValue) = "PACKINGSLIPPRINTMRPTOTALFREE" Then
						TextLine = PackingSlipPrintMrpTotalFree(MyTempSale)
					ElseIf UCase(ExpValue) = "SALEMRPTOTAL" Then
						TextLine = SaleMrpTotal(MyTempSale)
					ElseIf UCase(ExpValue) = "SALEMRPTOTALFREE" Then
						TextLine = SaleMrpTotalFree(MyTempSale)
					ElseIf UCase(ExpValue) = "SALEMRPTOTALWITHFREE" Then
						TextLine = SaleMrpTotalWithFree(MyTempSale)
					ElseIf UCase(ExpValue) = "PACKINGSLIPMRPTOTAL" Then
						TextLine = PackingSlipMrpTotal(MyTempSale)
					ElseIf UCase(ExpValue) = "PACKINGSLIPMRPTOTALFREE" Then
						TextLine = PackingSlipMrpTotalFree(MyTempSale)
					ElseIf UCase(ExpValue) = "PACKINGSLIPMRPTOTALWITHFREE" Then
						TextLine = PackingSlipMrpTotalWithFree(MyTempSale)
					ElseIf UCase(ExpValue) = "TRANSFEROUTMRPTOTAL" Then
						TextLine = TransferOutMrpTotal(MyTempSale)
					ElseIf UCase(ExpValue) = "TRANSFEROUTMRPTOTALFREE" Then
						TextLine = TransferOutMrpTotalFree(MyTempSale)
					ElseIf UCase(ExpValue) = "TRANSFEROUTMRPTOTALWITHFREE" Then
						TextLine = TransferOutMrpTotalWithFree(MyTempSale)
					ElseIf UCase(ExpValue) = "SALEONAMTTOTAL" Then
						TextLine = SaleOnAmtTotal(MyTempSale)
					ElseIf UCase(ExpValue) = "SALEONAMTTOTALFREE" Then
						TextLine = SaleOnAmtTotalFree(MyTempSale)
					ElseIf UCase(ExpValue) = "SALEONAMTTOTALTAX" Then
						TextLine = SaleOnAmtTotalTax(MyTempSale)
					ElseIf UCase(ExpValue) = "SALEONAMTTOTALTAXFREE" Then
						TextLine = SaleOnAmtTotalTaxFree(MyTempSale)
					ElseIf UCase(ExpValue) = "TRANSFEROUTONAMTTOTAL" Then
						TextLine = TransferoutOnAmtTotal(MyTempSale)
					ElseIf UCase(ExpValue) = "TRANSFEROUTONAMTTOTALFREE" Then
						TextLine = TransferoutOnAmtTotalFree(MyTempSale)
					ElseIf UCase(ExpValue) = "TRANSFEROUTONAMTTOTALTAX" Then
						TextLine = TransferoutOnAmtTotalTax(MyTempSale)
					ElseIf UCase(ExpValue) = "TRANSFEROUTONAMTTOTALTAXFREE" Then
						TextLine = TransferoutOnAmtTotalTaxFree(MyTempSale)
					ElseIf UCase(ExpValue) = "SALEDISTOTALFREE" Then
						TextLine = SaleDisTotalFree(MyTempSale)
					ElseIf UCase(ExpValue) = "SALEFREEONAMT" Then
						TextLine = SaleFreeOnAmt(MyTempSale)
					ElseIf UCase(ExpValue) = "TRANSFEROUTFREEONAMT" Then
						TextLine = TransferoutFreeOnAmt(MyTempSale)
					ElseIf UCase(ExpValue) = "SALEPRINTGODOWNQTY" Then
						' The helper prints for itself, so the shared print is skipped. t1 must be
						' numeric for this token, since CInt raises on a non-numeric style code.
						Call SalePrintGodownQty(CInt(TempAmt), CInt(t1), LookUp, InvNo)
						GoTo LoopFooterDosGeneralCustom2
					ElseIf UCase(ExpValue) = "SALEOTHERADJACCOUNT" Then
						' The SALEOTHERADJ tokens read the current TempRec row. Incrementing E
						' asks for that row to be advanced after the line, and past the last row
						' they print a single blank.
						If Not TempRec.EOF Then
							If TT.State = 1 Then
								TT.Close()
							End If
							' If no party matches the code, TextLine keeps the ParaMeterValue
							' text.
							TT.Open("select party.pname from party where pcode=" & LTrim(Str(TempRec.Fields("pcode").Value)), pms.G_Con, CursorTypeEnum.adOpenStatic)
							If TT.RecordCount > 0 Then
								TextLine = TT.Fields("pname").Value
							End If
							E = E + 1
						Else
							TextLine = " "
						End If
					ElseIf UCase(ExpValue) = "SALEOTHERADJONAMOUNT" Then
						If Not TempRec.EOF Then
							If TempRec.Fields("onamount").Value <> 0 Then
								TextLine = Format(TempRec.Fields("onamount").Value, "#########0.00")
							Else
								TextLine = " "
							End If
							E = E + 1
						Else
							TextLine = " "
						End If
					ElseIf UCase(ExpValue) = "SALEOTHERADJONAMOUNTPER" Then
						If Not TempRec.EOF Then
							If TempRec.Fields("onamountper").Value <> 0 Then
								TextLine = TempRec.Fields("onamountper").Value & "%"
							Else
								TextLine = " "
							End If
							E = E + 1
						Else
							TextLine = " "
						End If
					ElseIf UCase(ExpValue) = "SALEOTHERADJAMOUNT" Then
						If Not TempRec.EOF Then
							' A positive debit is printed as is; otherwise the credit is printed
							' negated, e.g. cramount 50 prints -50.00.
							If TempRec.Fields("dramount").Value > 0 Then
								TextLine = Format(TempRec.Fields("dramount").Value, "#########0.00")
							Else
								TextLine = Format(TempRec.Fields("cramount").Value * (-1), "#########0.00")
							End If
							E = E + 1
						Else
							TextLine = " "
						End If
					ElseIf UCase(ExpValue) = "SALEOTHERADJREMARKS" Then
						If Not TempRec.EOF Then
							TextLine = RTrim(TempRec.Fields("REMARKS").Value)
							E = E + 1
						Else
							TextLine = " "
						End If
					ElseIf UCase(ExpValue) = "TRANSFEROUTOTHERADJACCOUNT" Then
						' Mirror of the SALEOTHERADJ group over the TOUT rows in TempRec1, with l
						' as the advance flag.
						If Not TempRec1.EOF Then
							If TT.State = 1 Then
								TT.Close()
							End If
							TT.Open("select party.pname from party where pcode=" & LTrim(Str(TempRec1.Fields("pcode").Value)), pms.G_Con, CursorTypeEnum.adOpenStatic)
							If TT.RecordCount > 0 Then
								TextLine = TT.Fields("pname").Value
							End If
							l = l + 1
						Else
							TextLine = " "
						End If
					ElseIf UCase(ExpValue) = "TRANSFEROUTOTHERADJONAMOUNT" Then
						If Not TempRec1.EOF Then
							If TempRec1.Fields("onamount").Value <> 0 Then
								TextLine = Format(TempRec1.Fields("onamount").Value, "#########0.00")
							Else
								TextLine = " "
							End If
							l = l + 1
						Else
							TextLine = " "
						End If
					ElseIf UCase(ExpValue) = "TRANSFEROUTOTHERADJONAMOUNTPER" Then
						If Not TempRec1.EOF Then
							If TempRec1.Fields("onamountper").Value <> 0 Then
								TextLine = TempRec1.Fields("onamountper").Value & "%"
							Else
								TextLine = " "
							End If
							l = l + 1
						Else
							TextLine = " "
						End If
					ElseIf UCase(ExpValue) = "TRANSFEROUTOTHERADJAMOUNT" Then
						If Not TempRec1.EOF Then
							If TempRec1.Fields("dramount").Value > 0 Then
								TextLine = Format(TempRec1.Fields("dramount").Value, "#########0.00")
							Else
								TextLine = Format(TempRec1.Fields("cramount").Value * (-1), "#########0.00")
							End If
							l = l + 1
						Else
							TextLine = " "
						End If
					ElseIf UCase(ExpValue) = "TRANSFEROUTOTHERADJREMARKS" Then
						If Not TempRec1.EOF Then
							TextLine = RTrim(TempRec1.Fields("REMARKS").Value)
							l = l + 1
						Else
							TextLine = " "
						End If
					Else
						' The search is made in the ParaMeterValue result, not in the expression
						' name. The text between the parentheses is handed to DstCal or RSINWORDS.
						StrA = InStr(UCase(TextLine), "DSTCAL")
						If StrA > 0 Then
							StrB = InStr(StrA, TextLine, "(")
							If StrB > 0 Then
								StrC = InStr(StrB, TextLine, ")")
								If StrB > 0 Then
									' The slice includes the closing parenthesis: for
									' "DSTCAL(A+B)", StrB=7 and StrC=11, so StrD is "A+B)". A
									' missing ")" gives StrC 0, a negative length and an error.
									StrD = Mid(TextLine, StrB + 1, StrC - StrB)
									TextLine = DstCal(StrD, MyTempSale, 0)
								End If
							End If
						Else
							StrA = InStr(UCase(TextLine), "RSINWORDS")
							If StrA > 0 Then
								StrB = InStr(StrA, TextLine, "(")
								If StrB > 0 Then
									StrC = InStr(StrB, TextLine, ")")
									If StrB > 0 Then
										StrD = Mid(TextLine, StrB + 1, StrC - StrB)
										TextLine = RSINWORDS(StrD, MyTempSale)
									End If
								End If
							Else
								' Width is applied only in this branch: a trailing R keeps the
								' rightmost LookUp characters, anything else the leftmost. The
								' named branches above are cut only by whatever TextStyle does
								' with LookUp.
								If UCase(TempForRSinWords) = "R" Then
									TextLine = Right(TextLine, LookUp)
								Else
									TextLine = Mid(TextLine, 1, LookUp)
								End If
							End If
						End If
					End If

					TempStr = ""
					TempStr = TextStyle(TextLine, t1, LookUp)
					' TempAmt is text and is compared numerically here. A column of zero prints at
					' the current print position instead of tabbing.
					If TempAmt > 0 Then
						Print(1, TAB(TempAmt), TempStr)
					Else
						Print(1, TempStr)
					End If
LoopFooterDosGeneralCustom2:
				Else
					i = i + 1
				End If
			End While
			' After a SALE adjustment line, the next footerdetail row is fetched and the same line
			' is printed again, e.g. three SALE rows print the line three times. A reprint through
			' L20 does not change CurPos, so these extra lines are not in the returned count.
			If E > 0 Then
				TempRec.MoveNext()
				If Not TempRec.EOF Then
					GoTo L20
				End If
			End If
			' This check is reached only when the SALE branch did not jump back to L20.
			If l > 0 Then
				TempRec1.MoveNext()
				If Not TempRec1.EOF Then
					GoTo L20
				End If
			End If
		Next
		' After the loop CurPos is A+1, and A is one more than the stored line count, so
		' subtracting 2 gives the number of stored lines, e.g. 5 lines give A=6, CurPos=7, then 5.
		CurPos = CurPos - 2
		' Tax rows are added only when more than one was printed: 5 lines with 3 tax rows return
		' 8, while 5 lines with a single tax row return 5.
		If cno1 > 1 Then
			ContRecCount = CurPos + cno1
		Else
			ContRecCount = CurPos
		End If
		FooterDosGeneralCustom_Extra = ContRecCount
	End Function
End Module
