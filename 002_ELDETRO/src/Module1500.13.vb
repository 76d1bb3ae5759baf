' Recomputes a saved challan's product discounts, taxes and totals after its cash discount
' percentage is edited on the form. CashDisAfterBillCHA reads the percentage and the challan
' number from the form, then goes through the challan's detail lines in ProductPos order. It
' rewrites each discountable line's discount, tax and common discount fields, and records the tax
' breakdown through the form's tax-detail object. It then saves those tax details and writes the
' summed discount, tax, rounding and gross back to the challan header. Finally it reloads the form
' through PurEditReadCha.
Imports Microsoft.Office.Interop.Access
Imports pmsCommonNet4v2.Module1
Imports pmsCommonNet4v2.Module2
Imports pmsCommonNet4v2.commonclass
Imports pmsCommonNet4v2.ClsComFunc
Imports pmsCommonNet4v2.ConnClass
Imports pmsCommonNet4v2.CommonEvents
Imports pmsCommonNet4v2.DualCurrency
Imports pmsCommonNet4v2.DoReport
Imports pmsCommonNet4v2.GRIDCALC
Imports pmsCommonNet4v2.FRMCHECKDETAILS
Imports pmsCommonNet4v2.frmCurrencyConverter
Imports pmsCommonNet4v2.Round_Off
Imports pmsCommonNet4v2.SmartKeys
Imports pmsCommonNet4v2.validations
Imports pmsCommonNet4v2.FrmGridCalcWithQty
Imports pmsCommonNet4v2.VoucherEntry
Imports pmsCommonNet4v2.CommonOprations.AI_Functions
Imports pmsCommonNet4v2.MatchingBillsClass


Partial Module Module1500

	''' <summary>
	''' asFrm must expose Command2, Text26, Text37, txtPname, txtDiscCommon and pmsFrmTaxDetail_CHA,
	''' because they are reached through late binding. The other two forms are only passed on to
	''' PurEditReadCha.
	''' </summary>
	Public Sub CashDisAfterBillCHA(ByVal asFrm As Object, ByVal pmsFrmOInfoPUR As Object, ByVal pmsFrmPURDocInfo As Object)

        ' Any failing statement is skipped and the next one runs, so a missing challan or field
        ' leaves the rows partly updated with no error raised.
        On Error Resume Next

		Dim RndOffValue, M1, U, T, TempDisPer, SchDis, SchDisPer, CalEXC, OldCalCulateamt, RCDOnactualAmt, RCDOnactual, RTotal, RDis As Double
		Dim nodisc, DiscFlag As Integer
		Dim rs As Dao.Recordset
		Dim AcId As String
		Dim TempCashAmount, TempDisc, N, RDIIPercAmt, D1 As Double
		Dim YN As MsgBoxResult
		Dim Msg As String
		Dim Style As MsgBoxStyle
		Dim orgmrp As Double
		Dim RcChallan As Dao.Recordset
		Dim TempCashDiscount, tempdisc1, tempdisc2, RTAX As Double
		Dim RTP As String
		Dim Plusmins, calcon, TempTotdiscount, SchDisAmt As Double
		Dim FooterForm As New SK_FrmFooterdetail
		Dim RS5 As Dao.Recordset
		Dim vMsgInfo As String

        ' Work runs only when the form is in modify mode and the user confirms.
        If asFrm.Command2.Text = "&Modify" Then
			Style = vbYesNo + vbQuestion
			Msg = Space(4) & "Are You Sure To Change Discount Structure ?"
			YN = MsgBox(Msg, Style)
			D1 = 0
			RDIIPercAmt = 0
			If YN = vbYes Then
				TempCashDiscount = Val(asFrm.Text37.Text)
				' Because N is 100, TempCashAmount works out to the entered percentage itself. For
				' example, 2.5 gives (2.5/100)*100 = 2.5.
				N = 100
				TempDisc = 0
				TempCashAmount = 0
				If TempCashDiscount <> 0 Then
					TempCashAmount = ((TempCashDiscount / 100) * N)
				End If
				TempDisc = TempCashAmount
				pms.Mytable70.Index = "taxplan1"
				AcId = asFrm.Text26.Text.ToString.Trim
				' The header is opened now but only read and edited after the detail loop has
				' produced the new sums.
				rs = pms.Db.OpenRecordset("select total,frieght,cashdiscountamount,proddis,prodtax,roundedoff,gross from challan where sno='" & AcId.Trim.Replace("'", "''") & "'", Dao.RecordsetTypeEnum.dbOpenDynaset) 'dao
				RcChallan = pms.Db.OpenRecordset("select challandetail.* from challandetail where sno='" & AcId.Replace("'", "''") & "' order by ProductPos", Dao.RecordsetTypeEnum.dbOpenDynaset) 'dao
				If RcChallan.RecordCount > 0 Then
					Do While RcChallan.EOF = False
						DiscFlag = 0 : tempdisc1 = 0 : tempdisc2 = 0 : RTAX = 0 : nodisc = 0
						' The product row supplies the no-discount flag and the name used in the
						' tax-detail entry.
						RS5 = pms.Db.OpenRecordset("select product.nodiscount,product.pname from product where pno1 = " & RcChallan.Fields("pno1").Value.ToString.Trim, Dao.RecordsetTypeEnum.dbOpenDynaset) 'dao
						If Val(RS5.Fields("nodiscount").Value.ToString) <> "" Then nodisc = Val(RS5.Fields("nodiscount").Value.ToString)
						' Lines of no-discount products keep their stored discount and tax, which
						' are still added to the header sums.
						If nodisc > 0 Then
							D1 = D1 + Val(RcChallan.Fields("discountamount").Value.ToString)
							RDIIPercAmt = RDIIPercAmt + Val(RcChallan.Fields("tax").Value.ToString)
						Else
							RTP = Val(RcChallan.Fields("taxper").Value.ToString)
							RDis = Val(RcChallan.Fields("discountamount").Value.ToString)
							RTotal = Val(RcChallan.Fields("total").Value.ToString)
							calcon = RTotal
							RCDOnactual = 0
							CalEXC = (Plusmins + Val(RcChallan.Fields("excise").Value.ToString)) * OldCalCulateamt
							SchDisPer = Val(RcChallan.Fields("schdis").Value.ToString)
							If SchDisPer <> 0 Then
								' This takes the share SchDisPer/(100+SchDisPer) of CalEXC. For
								' example, 10 and 110 give 10.00.
								SchDisAmt = Val(Format((SchDisPer / (SchDisPer + 100)) * CalEXC, "########0.00"))
								SchDis = SchDisPer
							Else
								SchDis = 0
								SchDisAmt = SchDis
							End If
							TempDisPer = Val(TempDisc)
							If TempDisPer <> 0 Then
								' The discount is the percentage of the line total less the
								' amounts subtracted here, with the SchDisAmt part then added
								' back. For example, a total of 1000 at 2.5 with nothing
								' subtracted gives 25.00.
								RDis = Format((((RTotal - RCDOnactualAmt - SchDisAmt) * TempDisPer) / 100), "########0.00")
								TempTotdiscount = Val(Format(Val(RDis + SchDisAmt), "########0.00"))
								RDis = TempTotdiscount
								TempCashDiscount = TempDisPer
							Else
								TempCashDiscount = 0
								RDis = TempCashDiscount
								TempTotdiscount = Val(Format(Val(RDis + SchDisAmt), "########0.00"))
								RDis = TempTotdiscount
							End If
							' An original MRP of zero falls back to the current MRP.
							If Val(RcChallan.Fields("orgmrp").Value.ToString) <> 0 Then
								orgmrp = Val(RcChallan.Fields("orgmrp").Value.ToString)
							Else
								orgmrp = Val(RcChallan.Fields("mrp").Value.ToString)
							End If
							' The tax is recalculated with the new cash discount percentage, and
							' vMsgInfo returns the breakdown that is passed to pmsSetTaxDetails.
							RTAX = pms.TaxCal_NET(RcChallan.Fields("purchaserate").Value, orgmrp, RcChallan.Fields("qtybilled").Value, RcChallan.Fields("qtyfree").Value, TempCashDiscount, RcChallan.Fields("taxper").Value, 0, 0, 0, 0, RcChallan.Fields("actualrate").Value, 0, 0, vMsgInfo, True)
							pmsSetTaxDetails(asFrm.pmsFrmTaxDetail_CHA, "CHA", asFrm.Text26.Text.Trim, asFrm.txtPname.Text, RS5.Fields("pname").Value, RcChallan.Fields("pno1").Value, RcChallan.Fields("batchno").Value, RcChallan.Fields("ProductPos").Value, vMsgInfo)
							RcChallan.Edit()
							RcChallan.Fields("tax").Value = Format(RTAX, "########0.00")
							RcChallan.Fields("discountamount").Value = Format(RDis, "########0.00")
							RcChallan.Fields("discountper").Value = Format(TempDisc, "########0.00###")
							' The four common discounts, their amounts and conversions are copied
							' from fixed txtDiscCommon indexes: 4–7 for percentages, 12–15 for
							' amounts and 0–3 for conversions.
							RcChallan.Fields("discount1").Value = Format(Val(asFrm.txtDiscCommon(4).Text), "########0.00")
							RcChallan.Fields("discount1Amt").Value = Format(Val(asFrm.txtDiscCommon(12).Text), "########0.00")
							RcChallan.Fields("discount2").Value = Format(Val(asFrm.txtDiscCommon(5).Text), "########0.00")
							RcChallan.Fields("discount2Amt").Value = Format(Val(asFrm.txtDiscCommon(13).Text), "########0.00")
							RcChallan.Fields("discount3").Value = Format(Val(asFrm.txtDiscCommon(6).Text), "########0.00")
							RcChallan.Fields("discount3Amt").Value = Format(Val(asFrm.txtDiscCommon(14).Text), "########0.00")
							RcChallan.Fields("discount4").Value = Format(Val(asFrm.txtDiscCommon(7).Text), "########0.00")
							RcChallan.Fields("discount4Amt").Value = Format(Val(asFrm.txtDiscCommon(15).Text), "########0.00")
							RcChallan.Fields("Dis1Conv").Value = Format(Val(asFrm.txtDiscCommon(0).Text), "########0.00")
							RcChallan.Fields("Dis2Conv").Value = Format(Val(asFrm.txtDiscCommon(1).Text), "########0.00")
							RcChallan.Fields("Dis3Conv").Value = Format(Val(asFrm.txtDiscCommon(2).Text), "########0.00")
							RcChallan.Fields("Dis4Conv").Value = Format(Val(asFrm.txtDiscCommon(3).Text), "########0.00")
							' The header sums are taken from the values just written, so they
							' match the saved lines.
							D1 = D1 + RDis
							RDIIPercAmt = RDIIPercAmt + RTAX
							RcChallan.Update(1, False)

						End If
						RcChallan.MoveNext()
					Loop
					' The tax details collected in the loop are saved once, with the mode taken
					' from the button text without "&", for example "MODIFY".
					pmsSaveModifyTaxDetails(asFrm.pmsFrmTaxDetail_CHA, asFrm.Command2.Text.Replace("&", "").ToUpper, "CHA", asFrm.Text26.Text, 0)
				End If
				' N now holds the challan's own total, no longer the 100 used above.
				N = Val(rs.Fields("total").Value.ToString)
				T = Val(rs.Fields("frieght").Value.ToString)
				U = Val(rs.Fields("cashdiscountamount").Value.ToString)

				rs.Edit()
				rs.Fields("proddis").Value = Format(D1, "########0.00")
				rs.Fields("prodtax").Value = Format(RDIIPercAmt, "########0.00")
				M1 = 0 : RndOffValue = 0
				' Net is the total minus product discounts, plus product tax, minus the header
				' cash discount, plus freight. For example, 1000 - 25 + 48.75 - 0 + 10 = 1033.75.
				M1 = Format((N - D1) + (RDIIPercAmt) - U + T, "########0.00")

				' Settings 1 and 2 both store the difference from RoundT. For example, if RoundT
				' gives 1034 for 1033.75, 0.25 is stored. Any other setting stores zero.
				If Val(GetParameterDataTable("RoundedValue", False, 0)) = 0 Then
					RndOffValue = "0.00"
				ElseIf Val(GetParameterDataTable("RoundedValue", False, 0)) = 1 Then
					RndOffValue = Format(pms.RoundT(M1, "RoundedValue") - M1, "########0.00")
				ElseIf Val(GetParameterDataTable("RoundedValue", False, 0)) = 2 Then
					RndOffValue = Format(pms.RoundT(M1, "RoundedValue") - M1, "########0.00")
				Else
					RndOffValue = "0.00"
				End If
				rs.Fields("roundedoff").Value = RndOffValue
				' Gross is always written as the RoundT value, even when the rounding setting
				' stores no round-off.
				rs.Fields("gross").Value = Format(pms.RoundT(M1, "RoundedValue"), "########0.00")

				rs.Update(1, False)

                ' The challan is read back into the form so it shows the recalculated values.
                PurEditReadCha(asFrm, asFrm.Text26.Text, pmsFrmOInfoPUR, pmsFrmPURDocInfo)
            End If
		End If
		' The footer form is closed whichever branch ran.
		FooterForm.Close()
		FooterForm = Nothing
	End Sub

End Module
