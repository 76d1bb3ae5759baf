' Recalculates an existing transfer-out or pack invoice after its bill-wide discount percentage is
' changed on the form. Rk_CashDisAfterBill asks the user to confirm, then walks the invoice's
' detail lines in recpos order. For each discountable line it rewrites the discount, tax, net rate
' and net amount, and gathers that line's tax breakdown in a pmsFrmTaxDetails form. The invoice's
' old tax-account rows are deleted first and are rebuilt through pmsSaveModifyTaxDetails after the
' loop. Last, the header's product-wise discount, tax, gross and round-off are recomputed from the
' line totals, and the user is told to reload the bill.
Imports Microsoft.Office.Interop.Access.Dao
Imports ELDETRO.Common
Partial Module Module333
    ''' <summary>
    ''' Runs only when Command2 shows "&amp;Modify" and the user answers Yes; on any other path no
    ''' table is touched and the "not updated" message is shown. asFrm is late-bound, so the passed
    ''' form must expose Command2, Text5 and Text32. Invoicetype "TOUT" selects the transferout
    ''' tables and "PACK" the pack tables.
    ''' </summary>
    Public Sub Rk_CashDisAfterBill(ByRef asFrm As Object, ByVal Invoicetype As String)
        Dim BillDisPer As Double, BillDisAmt As Double, asBillNo As String = String.Empty
        Dim ModifyMSg As MsgBoxResult, asMssg As String = String.Empty, Response As Object
        Dim BillCashAmt As Double
        Dim BillFrt As Double, BillTotal As Double, BillRoundOff As Double
        Dim BillGross As Double
        Dim Rs As Microsoft.Office.Interop.Access.Dao.Recordset
        Dim Rs1 As Microsoft.Office.Interop.Access.Dao.Recordset
        Dim ProdDisAmt As Double, ProdTax As Double

        Dim totalQty As Double
        Dim Discount As Single = 0
        Dim rDiscper As Double = 0
        Dim roundoff As Double
        Dim mrp As Double
        Dim taxslab As String = ""
        Dim Percentage As Double
        Dim percentageAGP As Double
        Dim freequantity As Double
        Dim i As Integer
        Dim nodiscount As Double
        Dim Rs5 As Microsoft.Office.Interop.Access.Dao.Recordset
        Dim amount As Double
        Dim unitcost As Double
        Dim QtyRate As Double
        ' Set only at the very end of the update branch; it decides which closing message is
        ' shown.
        Dim flagUpdtDisTax As Boolean = False
        If asFrm.Command2.Text = "&Modify" Then
            ModifyMSg = MsgBoxStyle.YesNo + MsgBoxStyle.Question
            asMssg = Space(4) & "Are You Sure To Change Discount Structure ?"
            Response = MsgBox(asMssg, ModifyMSg)
            ProdTax = 0 : ProdDisAmt = 0
            If Response = vbYes Then
                ' Val turns non-numeric text into 0, which leaves the bill discount at zero.
                Discount = Val(asFrm.Text32.Text)
                BillDisPer = 100
                BillDisAmt = 0
                Percentage = 0

                ' BillDisPer is fixed at 100, so Percentage equals Discount itself. For example,
                ' Text32 = 5 gives (5 / 100) * 100 = 5, and that becomes the per-line percentage
                ' BillDisAmt.
                If Discount <> 0 Then
                    Percentage = (Discount / 100) * (BillDisPer)
                End If
                BillDisAmt = Percentage

                Mytable70.Index = "taxplan1"
                asBillNo = asFrm.Text5.text.Trim
                ' Single quotes are doubled so the bill number can sit inside the quoted SQL
                ' literals below.
                Dim sqlBillNo As String = asBillNo.Trim.Replace("'", "''")

                If Invoicetype = "TOUT" Then
                    Rs = Db.OpenRecordset("select total, frieght, cashdiscount, prodwisediscount, prodwisetax, roundedoff, gross from transferout where invno='" & sqlBillNo & "'", RecordsetTypeEnum.dbOpenDynaset)
                ElseIf Invoicetype = "PACK" Then
                    Rs = Db.OpenRecordset("select total, frieght, cashdiscount, prodwisediscount, prodwisetax, roundedoff, gross from pack where invno='" & sqlBillNo & "'", RecordsetTypeEnum.dbOpenDynaset)
                End If
                ' Detail lines are read in recpos order, so tax details are built in the invoice's
                ' own line order.
                If Invoicetype = "TOUT" Then
                    Rs1 = Db.OpenRecordset("select pno1,discount, discountper, tax, taxper, amount, orgmrp, mrp, rate, quantity, freequantity, orgrate,batchno,ProductPos,netrate,netamount from transferoutdetail where invno='" & sqlBillNo & "' order by recpos", RecordsetTypeEnum.dbOpenDynaset)
                ElseIf Invoicetype = "PACK" Then
                    Rs1 = Db.OpenRecordset("select pno1,discount, discountper, tax, taxper, amount, orgmrp, mrp, rate, quantity, freequantity, orgrate,batchno,ProductPos,netrate,netamount from packdetail where invno='" & sqlBillNo & "' order by recpos", RecordsetTypeEnum.dbOpenDynaset)
                End If

                ' RecordCount on a freshly opened DAO dynaset only shows whether any row exists;
                ' it is not the full count until the rows have been traversed.
                If Rs1.RecordCount > 0 Then
                    Dim tfrm As New pmsFrmTaxDetails, SqlStr As String = String.Empty
                    If Invoicetype = "TOUT" Then
                        ' The invoice's existing tax-account rows are removed before the loop
                        ' because they are rebuilt from the recalculated lines.
                        SqlStr = "Delete * from Tout_TaxAc where invno='" & sqlBillNo & "'"
                    ElseIf Invoicetype = "PACK" Then
                        SqlStr = "Delete * from Pack_TaxAc where invno='" & sqlBillNo & "'"
                    End If
                    Db.Execute(SqlStr)
                    While Rs1.EOF = False
                        ' Per-line working values are reset so nothing carries over from the
                        ' previous row.
                        i = 0
                        percentageAGP = 0
                        unitcost = 0
                        roundoff = 0
                        nodiscount = 0

                        Rs5 = Db.OpenRecordset("select nodiscount from product where pno1 = " & Rs1.Fields("pno1").Value.ToString.Trim, RecordsetTypeEnum.dbOpenDynaset)
                        If Rs5.Fields("nodiscount").Value.ToString <> "" Then
                            nodiscount = Rs5.Fields("nodiscount").Value
                        End If
                        ' Products with a positive nodiscount keep their stored discount and tax.
                        ' Those values are only added to the bill totals, and the line gets no new
                        ' tax-detail entry.
                        If nodiscount > 0 Then
                            ProdDisAmt = ProdDisAmt + Rs1.Fields("discount").Value
                            ProdTax = ProdTax + Rs1.Fields("tax").Value
                        Else
                            taxslab = Rs1.Fields("taxper").Value
                            rDiscper = Rs1.Fields("discount").Value
                            amount = Rs1.Fields("amount").Value
                            ' The line discount is the stored amount times the bill percentage,
                            ' rounded to two decimals: an amount of 200 at 5 gives 10.00.
                            rDiscper = Format(((amount) * BillDisAmt) / 100, "########0.00")

                            ' The original MRP is preferred; the current mrp is used only when
                            ' orgmrp is zero.
                            If Rs1.Fields("orgmrp").Value <> 0 Then
                                mrp = Rs1.Fields("orgmrp").Value
                            Else
                                mrp = Rs1.Fields("mrp").Value
                            End If
                            Dim sValue As String = ""
                            ' The value returned by TaxCal_NET is this line's tax, held in
                            ' roundoff. The call receives the raw Discount percentage, and sValue
                            ' is then passed to pmsSetTaxDetails for this product, batch and
                            ' position.
                            roundoff = TaxCal_NET(Rs1.Fields("rate").Value, mrp, Rs1.Fields("quantity").Value, Rs1.Fields("freequantity").Value, Discount, Rs1.Fields("taxper").Value, 0, 0, 0, 0, Val(Rs1.Fields("orgrate").Value), 0, 0, sValue, True)

                            If Invoicetype = "TOUT" Then
                                pmsSetTaxDetails(tfrm, "TOUT", asBillNo.Trim, "", "", Rs1.Fields("pno1").Value, Rs1.Fields("batchno").Value, Rs1.Fields("ProductPos").Value, sValue)
                            ElseIf Invoicetype = "PACK" Then
                                pmsSetTaxDetails(tfrm, "PACK", asBillNo.Trim, "", "", Rs1.Fields("pno1").Value, Rs1.Fields("batchno").Value, Rs1.Fields("ProductPos").Value, sValue)
                            End If
                            Rs1.Edit()
                            Rs1.Fields("tax").Value = Format(roundoff, "########0.00")
                            Rs1.Fields("discount").Value = Format(rDiscper, "########0.00")
                            Rs1.Fields("discountper").Value = Format(BillDisAmt, "########0.00###")
                            QtyRate = Rs1.Fields("rate").Value
                            totalQty = Rs1.Fields("quantity").Value
                            freequantity = Rs1.Fields("freequantity").Value
                            ' The net rate is recomputed from rate times quantity rather than from
                            ' the stored amount, then spread over paid plus free units. For
                            ' example, rate 20, quantity 10, free 0, tax 12 and discount 10 give
                            ' (200 + 12 - 10) / 10 = 20.20.
                            amount = (QtyRate * totalQty)
                            unitcost = ((amount) + roundoff - rDiscper) / (totalQty + freequantity)
                            ' Formatting with "0.00##" and reading the result back with Val keeps
                            ' at most four decimals before the value is stored.
                            percentageAGP = Format(unitcost, "########0.00##")
                            percentageAGP = Val(percentageAGP)
                            Rs1.Fields("NetRate").Value = DecimalUpto24Num(percentageAGP)
                            Rs1.Fields("NetAmount").Value = DecimalUpto24Num(percentageAGP * (totalQty + freequantity))
                            ProdDisAmt = ProdDisAmt + rDiscper
                            ProdTax = ProdTax + roundoff
                            Rs1.Update(UpdateTypeEnum.dbUpdateRegular, False)
                        End If
                        Rs1.MoveNext()
                    End While
                    ' Once the loop has reached EOF, RecordCount reflects every detail row
                    ' visited, and that count is passed when the collected tax details are saved.
                    If Invoicetype = "TOUT" Then
                        pmsSaveModifyTaxDetails(tfrm, "Modify", "TOUT", asBillNo.Trim, Rs1.RecordCount)
                    ElseIf Invoicetype = "PACK" Then
                        pmsSaveModifyTaxDetails(tfrm, "Modify", "PACK", asBillNo.Trim, Rs1.RecordCount)
                    End If
                    tfrm.Close() : tfrm.Dispose()
                End If
                BillTotal = Rs.Fields("total").Value
                BillFrt = Rs.Fields("frieght").Value
                BillCashAmt = Rs.Fields("cashdiscount").Value
                Rs.Edit()
                Rs.Fields("prodwisediscount").Value = Format(ProdDisAmt, "########0.00")
                Rs.Fields("prodwisetax").Value = Format(ProdTax, "########0.00")
                BillGross = 0
                BillRoundOff = 0

                ' Gross is rebuilt from the header's total, freight and cash discount plus the new
                ' line sums. For example, total 1000, product discount 50, tax 60, cash discount 0
                ' and freight 20 give 1030.00.
                BillGross = Format(BillTotal - ProdDisAmt + ProdTax - BillCashAmt + BillFrt, "########0.00")

                ' The RoundedValue parameter sets the round-off. A value of 1 or 2 stores the
                ' difference between RoundT's result and gross; 0 or any other value stores zero.
                If (GetParameterDataTable("RoundedValue", False, 0)) = 0 Then
                    BillRoundOff = "0.00"
                ElseIf (GetParameterDataTable("RoundedValue", False, 0)) = 1 Then
                    BillRoundOff = Format(RoundT(BillGross, "RoundedValue") - BillGross, "########0.00")
                ElseIf (GetParameterDataTable("RoundedValue", False, 0)) = 2 Then
                    BillRoundOff = Format(RoundT(BillGross, "RoundedValue") - BillGross, "########0.00")
                Else
                    BillRoundOff = "0.00"
                End If
                Rs.Fields("roundedoff").Value = BillRoundOff
                ' Gross itself is always saved through RoundT, whatever the round-off setting.
                Rs.Fields("gross").Value = Format(RoundT(BillGross, "RoundedValue"), "########0.00")
                Rs.Update(UpdateTypeEnum.dbUpdateRegular, False)
                flagUpdtDisTax = True
            End If
        End If
        If flagUpdtDisTax Then

            MsgBox("Discount has been Updated For All The Produts. Please Load Bill Again.")
            ' Text5 is cleared and given the bill number again, then focused and selected, so the
            ' user can reload the bill as the message asks.
            asFrm.Text5.Text = "" : asFrm.Text5.Text = asBillNo
            asFrm.Text5.Focus() : asFrm.Text5.SelectAll()
        Else
            MsgBox("Discount Has Not Been Updated.")
            asFrm.Text5.Focus()
        End If
    End Sub
End Module
