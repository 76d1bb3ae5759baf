' Reapplies a common discount percentage to a transfer-in document that has already been billed,
' but only after the user confirms while the form is in modify mode. The document's detail rows
' are read in ProductPos order. A row whose product is flagged as non-discountable keeps its
' stored discount and tax. Every other row has its discount amount and tax recalculated and
' receives the form's common discount fields. The tax details gathered for each row are saved
' together after the loop, and then the header's totals, gross and round-off are rewritten from
' the summed row figures before the form is reloaded.
Partial Module Module1201
    ''' <summary>
    ''' asFrm is late-bound, so its controls (Command2, Text26, Text37, txtDiscCommon and others)
    ''' are resolved only at run time; the other three form arguments are only passed on to
    ''' TransferInEditRead at the end.
    ''' </summary>
    Public Sub CashDisAfterBillTIN(ByVal asFrm As Object, ByVal pmsFrmOInfoTIN As Object, ByVal pmsFrmTINDocInfo As Object, ByVal pmsFrmRevChargeTIN As Object)
        ' Under this handler a failing statement, such as a missing field or a failed recordset
        ' open, is skipped and execution continues with the next statement, so no exception
        ' reaches the caller and any Edit/Update already done stays in place.
        On Error Resume Next
        Dim tost As String, rect As Microsoft.Office.Interop.Access.Dao.Recordset, n As Integer, reco As Microsoft.Office.Interop.Access.Dao.Recordset
        Dim lNoDisc As Integer, TL_sno As String, lFrt As Double, lCashDis As Double, lProdDis As Double, lDisAmt As Double, LProod As Double, lSCh As Double, lDiDis As Double, lOpt As Double, lFTotal As Double, lSignAmt As Double
        Dim llProdTax As Double, lDProd As String, lPoDisc As Double, lTaxAmt As Double, sAmtWithOutTax As Double, lTempFTot As Double, lTempFProdDis As Double, lTempFProdTax As Double, lFProdDis As Double
        Dim dt As New SK_FrmFooterdetail
        ' Recalculation happens only when the action button reads "&Modify"; in any other state
        ' the sub just closes the footer form object.
        If asFrm.Command2.Text = "&Modify" Then
            tost = "Are You Sure To Change Discount Structure ?"
            tost = Space(4) & tost
            Dim delst As MsgBoxResult = MsgBox(tost, MsgBoxStyle.Question + MsgBoxStyle.YesNo)
            Dim ltotproddis As Double = 0.0#
            Dim ltotprodTax As Double = 0.0#
            If delst = vbYes Then
                Dim lCommonDisc As Double = Val(asFrm.Text37.Text)
                Dim LAmt As Double, LdisPerBatchAmt As Double, lCdisper As Double, lTotPer As Double
                ' Because LAmt is fixed at 100, LdisPerBatchAmt equals the percentage itself: a
                ' Text37 value of 5 gives 5 / 100 * 100 = 5, and an empty or zero field leaves it
                ' at 0.
                LAmt = 100
                LdisPerBatchAmt = 0.0#
                lCdisper = 0.0#
                If lCommonDisc <> 0 Then
                    LdisPerBatchAmt = lCommonDisc / 100 * LAmt
                End If
                ' lCdisper is the single percentage applied to every discountable row and stored
                ' in that row's discountper field.
                lCdisper = LdisPerBatchAmt
                lDProd = asFrm.Text222.Text & "+" & asFrm.Text223.Text
                pms.Mytable70.Index = "taxplan1"
                TL_sno = asFrm.Text26.Text.ToString.Trim

                ' The header record holds the totals rewritten after the loop; single quotes in
                ' the sno text are doubled so the value can sit inside the quoted SQL literal.
                rect = pms.Db.OpenRecordset("select total,frieght,cashdiscountamount,proddis,prodtax,roundedoff,gross from transferin where sno=" & "'" & TL_sno.Trim.Replace("'", "''") & "'", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
                ' With no detail rows, the loop and the tax-detail save are skipped, but the
                ' header is still recomputed with zero product discount and zero tax.
                reco = pms.Db.OpenRecordset("select transferindetail.* from transferindetail where sno=" & "'" & TL_sno.Replace("'", "''") & "' order by ProductPos", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
                If reco.RecordCount > 0 Then
                    Do While Not reco.EOF
                        Dim Rdel As Microsoft.Office.Interop.Access.Dao.Recordset, lvtax As String

                        ' These per-row values are reset at the top of each pass so that one row's
                        ' scheme discount or tax does not carry into the next row.
                        lNoDisc = 0 : LProod = 0.0# : lDiDis = 0.0# : lTaxAmt = 0.0#
                        n = 0
                        ' A nodiscount value greater than zero excludes the product from the
                        ' common discount.
                        Rdel = pms.Db.OpenRecordset("select product.nodiscount,product.pname from product where pno1 = " & reco.Fields("pno1").Value.ToString.Trim, Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
                        If Val(Rdel.Fields("nodiscount").Value.ToString) <> "" Then
                            n = Val(Rdel.Fields("nodiscount").Value.ToString)
                        End If
                        If n > 0 Then
                            ' Excluded rows are not edited, but their stored discount and tax
                            ' still count toward the header totals.
                            ltotproddis = ltotproddis + Val(reco.Fields("discountamount").Value.ToString)
                            ltotprodTax = ltotprodTax + Val(reco.Fields("tax").Value.ToString)
                        Else
                            lvtax = Val(reco.Fields("taxper").Value.ToString)
                            lDisAmt = Val(reco.Fields("discountamount").Value.ToString)
                            LProod = Val(reco.Fields("total").Value.ToString)
                            lTotPer = LProod
                            lPoDisc = 0.0#
                            ' When the less-excise box is visible, LessPerExcise percent of the
                            ' row total is taken off the discount base; for example, a total of
                            ' 1000 with 10 gives 100.
                            If asFrm.txtlessExForDisc.Visible = True Then
                                lPoDisc = Val(reco.Fields("LessPerExcise").Value.ToString)
                                sAmtWithOutTax = lTotPer * lPoDisc / 100
                            End If
                            lProdDis = (lFTotal + Val(reco.Fields("excise").Value.ToString)) * lSignAmt
                            lSCh = Val(reco.Fields("schdis").Value.ToString)
                            If lSCh <> 0 Then
                                ' The scheme discount is treated as an inclusive share: with
                                ' schdis 10 and lProdDis 110, it is 10 / 110 * 110 = 10.00,
                                ' rounded to two decimals.
                                lDiDis = Val(Format(lSCh / (lSCh + 100) * lProdDis, "########0.00"))
                                lOpt = lSCh
                            Else
                                lOpt = 0.0#
                                lDiDis = lOpt
                            End If
                            lFProdDis = Val(lCdisper)
                            If lFProdDis <> 0 Then
                                ' The discount is the common percentage applied to the row total
                                ' minus the excise part and the scheme discount, with the scheme
                                ' discount then added back. For example, a total of 1000 with
                                ' excise part 0, scheme discount 0 and 5 percent stores 50.00 as
                                ' discountamount.
                                lDisAmt = Format(((LProod - sAmtWithOutTax - lDiDis) * lFProdDis / 100), "########0.00")
                                LProod = Val(Format(Val(lDisAmt + lDiDis), "########0.00"))
                                lDisAmt = LProod
                                lTempFProdDis = lFProdDis
                            Else
                                ' Without a common percentage, the row's discount amount is just
                                ' its scheme discount, and zero percent is passed to the tax
                                ' calculation.
                                lTempFProdDis = 0
                                lDisAmt = lTempFProdDis
                                LProod = Val(Format(Val(lDisAmt + lDiDis), "########0.00"))
                                lDisAmt = LProod
                            End If

                            Dim Lprod As Double, lmrp As Double
                            lTaxAmt = 0.0#
                            ' The original MRP is used when it is non-zero; otherwise the current
                            ' mrp is used.
                            If Not Val(reco.Fields("orgmrp").Value.ToString) = 0 Then
                                lmrp = Val(reco.Fields("orgmrp").Value.ToString)
                            Else
                                lmrp = Val(reco.Fields("mrp").Value.ToString)
                            End If
                            Dim rateafterdis As String = String.Empty
                            ' TaxCal_NET computes the tax from the purchase rate, MRP, billed and
                            ' free quantities, the discount percentage in lTempFProdDis, the tax
                            ' percent and the actual rate; rateafterdis is passed on to
                            ' pmsSetTaxDetails for this row.
                            lTaxAmt = pms.TaxCal_NET(reco.Fields("purchaserate").Value, lmrp, reco.Fields("qtybilled").Value, reco.Fields("qtyfree").Value, lTempFProdDis, reco.Fields("taxper").Value, 0, 0, 0, 0, reco.Fields("actualrate").Value, 0, 0, rateafterdis, True)
                            ' Records this row's tax breakup on the form's TIN tax detail object,
                            ' identified by document number, product, batch and position, so it
                            ' can be saved after the loop.
                            pmsSetTaxDetails(asFrm.pmsFrmTaxDetail_TIN, "TIN", asFrm.Text26.Text.Trim, asFrm.Text45.Text, CType(Rdel.Fields("pname").Value, String), reco.Fields("pno1").Value, reco.Fields("batchno").Value, reco.Fields("ProductPos").Value, rateafterdis)
                            reco.Edit()
                            reco.Fields("tax").Value = Format(lTaxAmt, "########0.00")
                            reco.Fields("discountamount").Value = Format(lDisAmt, "########0.00")
                            reco.Fields("discountper").Value = Format(lCdisper, "########0.00###")
                            ' Discount percentages come from txtDiscCommon indexes 4 to 7, their
                            ' amounts from 12 to 15, and Dis1Conv to Dis4Conv from 0 to 3, so
                            ' every recalculated row receives the same form values.
                            reco.Fields("discount1").Value = Format(Val(asFrm.txtDiscCommon(4).Text), "########0.00")
                            reco.Fields("discount1Amt").Value = Format(Val(asFrm.txtDiscCommon(12).Text), "########0.00")
                            reco.Fields("discount2").Value = Format(Val(asFrm.txtDiscCommon(5).Text), "########0.00")
                            reco.Fields("discount2Amt").Value = Format(Val(asFrm.txtDiscCommon(13).Text), "########0.00")
                            reco.Fields("discount3").Value = Format(Val(asFrm.txtDiscCommon(6).Text), "########0.00")
                            reco.Fields("discount3Amt").Value = Format(Val(asFrm.txtDiscCommon(14).Text), "########0.00")
                            reco.Fields("discount4").Value = Format(Val(asFrm.txtDiscCommon(7).Text), "########0.00")
                            reco.Fields("discount4Amt").Value = Format(Val(asFrm.txtDiscCommon(15).Text), "########0.00")
                            reco.Fields("Dis1Conv").Value = Format(Val(asFrm.txtDiscCommon(0).Text), "########0.00")
                            reco.Fields("Dis2Conv").Value = Format(Val(asFrm.txtDiscCommon(1).Text), "########0.00")
                            reco.Fields("Dis3Conv").Value = Format(Val(asFrm.txtDiscCommon(2).Text), "########0.00")
                            reco.Fields("Dis4Conv").Value = Format(Val(asFrm.txtDiscCommon(3).Text), "########0.00")
                            ' These running totals also include excluded rows (added above) and
                            ' become the header's proddis and prodtax.
                            ltotproddis = ltotproddis + lDisAmt
                            ltotprodTax = ltotprodTax + lTaxAmt
                            reco.Update()
                        End If
                        reco.MoveNext()
                    Loop
                    ' Saves the gathered tax details in one call; the mode string is the button
                    ' caption without its ampersand, in upper case, which gives "MODIFY" on this
                    ' path.
                    pmsSaveModifyTaxDetails(asFrm.pmsFrmTaxDetail_TIN, asFrm.Command2.Text.Replace("&", "").ToUpper, "TIN", asFrm.Text26.Text, 0)
                End If
                lFTotal = Val(rect.Fields("total").Value.ToString)
                lFrt = Val(rect.Fields("frieght").Value.ToString)
                lCashDis = Val(rect.Fields("cashdiscountamount").Value.ToString)
                rect.Edit()
                rect.Fields("proddis").Value = Format(ltotproddis, "########0.00")
                rect.Fields("prodtax").Value = Format(ltotprodTax, "########0.00")
                Dim lGrosas As Double, lRndoff As Double
                lGrosas = 0.0# : lRndoff = 0.0#
                ' Gross is total minus product discount plus product tax minus cash discount plus
                ' freight; for example, 1000 - 50 + 47.50 - 10 + 20 = 1007.50.
                lGrosas = Format(lFTotal - ltotproddis + ltotprodTax - lCashDis + lFrt, "########0.00")
                ' When the RoundedValue parameter is 1 or 2, the round-off is stored as RoundT's
                ' result minus the unrounded gross; for any other value it is 0.00.
                If Val(GetParameterDataTable("RoundedValue", False, 0)) = 0 Then
                    lRndoff = "0.00"
                ElseIf Val(GetParameterDataTable("RoundedValue", False, 0)) = 1 Then
                    lRndoff = Format(pms.RoundT(lGrosas, "RoundedValue") - lGrosas, "########0.00")
                ElseIf Val(GetParameterDataTable("RoundedValue", False, 0)) = 2 Then
                    lRndoff = Format(pms.RoundT(lGrosas, "RoundedValue") - lGrosas, "########0.00")
                Else
                    lRndoff = "0.00"
                End If
                rect.Fields("roundedoff").Value = lRndoff
                ' The stored gross always passes through RoundT, whichever round-off branch was
                ' taken above.
                rect.Fields("gross").Value = Format(pms.RoundT(lGrosas, "RoundedValue"), "########0.00")
                rect.Update()
                ' Reloads the document into the form and its info forms so the screen shows the
                ' recalculated figures.
                TransferInEditRead(asFrm, pmsFrmOInfoTIN, pmsFrmTINDocInfo)
            End If
        End If
        ' The footer detail form object created at the start is closed on every path, including
        ' when the user answers No.
        dt.Close()
        dt = Nothing
    End Sub
End Module
