' Recomputes a saved purchase bill after its cash discount percentage changes, and checks whether
' a batch's sale tax may still be changed. CashDisAfterBillPUR reads the new percentage from the
' form and rewrites the discount and tax on each purchasedetail row. It adds those figures into
' the purchase header's proddis and prodtax, recomputes gross and rounding, then reloads the form
' through PurEditRead. dmVAlidateTaxShouldModifyOrNot looks at later stock entries for the same
' product and batch and reports "0" when their sale tax differs. Both routines use On Error Resume
' Next, so a failing statement is skipped rather than ending the run.
Imports VB = Microsoft.VisualBasic
Imports Microsoft.Office.Interop.Access


Partial Module Module15000

    ''' <summary>
    ''' Does its work only when Command2 shows "&amp;Modify" and the user answers Yes; otherwise it
    ''' only closes the footer-detail object. The last three form arguments are passed unchanged to
    ''' PurEditRead for the reload.
    ''' </summary>
    Public Sub CashDisAfterBillPUR(ByVal asFrm As Object, ByVal pmsFrmOInfoPUR As Object, ByVal pmsFrmPURDocInfo As Object, ByVal pmsFrmRevChargePUR As Object)
        On Error Resume Next
        Dim Frieght, cashdis, Total, Proddis, Itax, roundedoff, Gross As Double
        Dim rsPur As Dao.Recordset
        Dim TxtNo As String = String.Empty
        Dim ltax As Double
        Dim DiscAmt1, RateDiff As Double
        Dim AhalfPer As Double
        Dim icnt, nodis As Integer
        Dim UsrChoice As VB.MsgBoxResult
        Dim bt As String = String.Empty
        Dim c_tax As String = String.Empty
        Dim MsgStyle As Microsoft.VisualBasic.MsgBoxStyle
        Dim varmrp As Double
        Dim rsPurDet As Dao.Recordset
        Dim TxtSchDisc1 As String = String.Empty
        Dim cash_dis, disc3, TxtDisc1Per, combo_per As Double
        Dim Conv1 As Double
        Dim SchDis, TstatePer As Double
        Dim LessPerVal As Double
        Dim rsDis As Dao.Recordset
        Dim exCess, AddTaxVal, LessPerPrevious, DblLesperPre As Double
        Dim com_dis As Double
        Dim exciseNew, ExcisNewVal As Double
        Dim ExdCalculatedOn As Double
        Dim objPurDet As SK_FrmFooterdetail
        objPurDet = New SK_FrmFooterdetail

        If asFrm.Command2.Text = "&Modify" Then
            MsgStyle = MsgBoxStyle.Question + MsgBoxStyle.YesNo
            bt = Space(4) + "Are You Sure To Change Discount Structure ?"
            UsrChoice = MsgBox(bt, MsgStyle)

            ' These header totals also take in lines skipped for no-discount products, so the
            ' header always covers every detail row.
            Proddis = 0
            Itax = 0
            If UsrChoice = 6 Then

                ' Because disc3 is fixed at 100, combo_per equals cash_dis: for example 2.5 gives
                ' 2.5 / 100 * 100 = 2.5.
                cash_dis = Val(asFrm.Text37.Text)
                disc3 = 100
                TxtDisc1Per = 0.0
                combo_per = 0.0
                If Not cash_dis = 0 Then
                    combo_per = cash_dis / 100 * disc3
                End If
                TxtDisc1Per = combo_per

                TxtSchDisc1 = asFrm.Text222.Text & "+" & asFrm.Text223.Text

                pms.Mytable70.Index = "taxplan1"


                TxtNo = asFrm.Text26.Text.ToString.Trim

                ' The bill number is trimmed and its single quotes are doubled before it goes into
                ' the SQL. Details come in ProductPos order, so tax details are set line by line
                ' in bill order.
                rsPur = pms.Db.OpenRecordset("select total,frieght,cashdiscountamount,proddis,prodtax,roundedoff,gross from purchase where sno='" & TxtNo.Trim.Replace("'", "''") & "'", Dao.RecordsetTypeEnum.dbOpenDynaset)
                rsPurDet = pms.Db.OpenRecordset("select purchasedetail.* from purchasedetail where sno='" & TxtNo.Replace("'", "''") & "' order by ProductPos", Dao.RecordsetTypeEnum.dbOpenDynaset)

                If rsPurDet.RecordCount > 0 Then
                    Do While Not rsPurDet.EOF
                        icnt = 0
                        exCess = 0
                        DblLesperPre = 0
                        LessPerPrevious = 0

                        nodis = 0
                        ' This per-line product lookup supplies the nodiscount flag and the pname
                        ' that is later passed to pmsSetTaxDetails.
                        rsDis = pms.Db.OpenRecordset("select product.nodiscount,product.pname from product where pno1 = " & rsPurDet.Fields("pno1").Value.ToString().Trim, Dao.RecordsetTypeEnum.dbOpenDynaset)

                        If Not Val(rsDis.Fields("nodiscount").Value.ToString) = "" Then
                            nodis = Val(rsDis.Fields("nodiscount").Value.ToString)
                        End If
                        ' Products flagged nodiscount keep their stored discount and tax and are
                        ' not edited, but those values still count toward the header totals.
                        If nodis > 0 Then
                            Proddis = Proddis + Val(rsPurDet.Fields("discountamount").Value.ToString)
                            Itax = Itax + Val(rsPurDet.Fields("tax").Value.ToString)
                            GoTo vContinue
                        End If

                        c_tax = Val(rsPurDet.Fields("taxper").Value.ToString)
                        RateDiff = Val(rsPurDet.Fields("discountamount").Value.ToString)
                        exCess = Val(rsPurDet.Fields("total").Value.ToString)

                        com_dis = exCess
                        Conv1 = 0

                        ' The excise deduction applies only while Text49 is shown; otherwise
                        ' LessPerVal stays 0. Example: a line total of 1000 with LessPerExcise 5
                        ' gives 50.
                        If asFrm.Text49.Visible = True Then

                            Conv1 = Val(rsPurDet.Fields("LessPerExcise").Value.ToString)

                            LessPerVal = com_dis * Conv1 / 100
                        End If


                        exciseNew = (DiscAmt1 + Val(rsPurDet.Fields("excise").Value.ToString)) * ExdCalculatedOn



                        SchDis = Val(rsPurDet.Fields("schdis").Value.ToString)
                        If Not SchDis = 0 Then
                            ' The scheme share is taken out of exciseNew as SchDis / (SchDis +
                            ' 100), rounded to two places; SchDis 10 takes 10/110 of it.
                            ExcisNewVal = Val(Format(SchDis / (SchDis + 100) * exciseNew, "########0.00"))
                            TstatePer = SchDis
                        Else
                            TstatePer = 0
                            ExcisNewVal = TstatePer
                        End If

                        AhalfPer = Val(TxtDisc1Per)


                        If Not AhalfPer = 0 Then

                            ' The new line discount is (total − excise deduction − scheme share) ×
                            ' percent / 100, rounded, with the scheme share added back. Example:
                            ' total 1000, deduction 50, share 0 and 2 percent give 19.00.
                            RateDiff = Format((exCess - LessPerVal - ExcisNewVal) * AhalfPer / 100, "########0.00")
                            AddTaxVal = Val(Format(Val(RateDiff + ExcisNewVal), "########0.00"))
                            RateDiff = AddTaxVal
                            cash_dis = AhalfPer
                        Else
                            cash_dis = 0
                            RateDiff = cash_dis

                            AddTaxVal = Val(Format(Val(RateDiff + ExcisNewVal), "########0.00"))
                            RateDiff = AddTaxVal
                        End If

                        ' The original MRP is used when it is nonzero; otherwise the current mrp
                        ' is used.
                        If Not Val(rsPurDet.Fields("orgmrp").Value.ToString) = 0 Then
                            varmrp = Val(rsPurDet.Fields("orgmrp").Value.ToString)
                        Else
                            varmrp = Val(rsPurDet.Fields("mrp").Value.ToString)
                        End If

                        Dim varItemRemarks As String = String.Empty

                        ' Tax is recomputed with the new cash discount percent. The same
                        ' varItemRemarks is then handed to pmsSetTaxDetails, keyed by bill,
                        ' product, batch and line position.
                        ltax = pms.TaxCal_NET(rsPurDet.Fields("purchaserate").Value, varmrp, rsPurDet.Fields("qtybilled").Value, rsPurDet.Fields("qtyfree").Value, cash_dis, rsPurDet.Fields("taxper").Value, 0, 0, 0, 0, rsPurDet.Fields("actualrate").Value, 0, 0, varItemRemarks, True)

                        pmsSetTaxDetails(asFrm.pmsFrmTaxDetail_PUR, "PUR", asFrm.Text26.Text.Trim, asFrm.Text52.Text, rsDis.Fields("pname").Value, rsPurDet.Fields("pno1").Value, rsPurDet.Fields("batchno").Value, rsPurDet.Fields("ProductPos").Value, varItemRemarks)

                        rsPurDet.Edit()
                        rsPurDet.Fields("tax").Value = Format(ltax, "########0.00")
                        rsPurDet.Fields("discountamount").Value = Format(RateDiff, "########0.00")
                        rsPurDet.Fields("discountper").Value = Format(TxtDisc1Per, "########0.00###")
                        ' Every recalculated line gets the form's common discount boxes: indexes
                        ' 4–7 go to discount1–4, 12–15 to their amounts, and 0–3 to
                        ' Dis1Conv–Dis4Conv.
                        rsPurDet.Fields("discount1").Value = Format(Val(asFrm.txtDiscCommon(4).Text), "########0.00")
                        rsPurDet.Fields("discount1Amt").Value = Format(Val(asFrm.txtDiscCommon(12).Text), "########0.00")
                        rsPurDet.Fields("discount2").Value = Format(Val(asFrm.txtDiscCommon(5).Text), "########0.00")
                        rsPurDet.Fields("discount2Amt").Value = Format(Val(asFrm.txtDiscCommon(13).Text), "########0.00")
                        rsPurDet.Fields("discount3").Value = Format(Val(asFrm.txtDiscCommon(6).Text), "########0.00")
                        rsPurDet.Fields("discount3Amt").Value = Format(Val(asFrm.txtDiscCommon(14).Text), "########0.00")
                        rsPurDet.Fields("discount4").Value = Format(Val(asFrm.txtDiscCommon(7).Text), "########0.00")
                        rsPurDet.Fields("discount4Amt").Value = Format(Val(asFrm.txtDiscCommon(15).Text), "########0.00")
                        rsPurDet.Fields("Dis1Conv").Value = Format(Val(asFrm.txtDiscCommon(0).Text), "########0.00")
                        rsPurDet.Fields("Dis2Conv").Value = Format(Val(asFrm.txtDiscCommon(1).Text), "########0.00")
                        rsPurDet.Fields("Dis3Conv").Value = Format(Val(asFrm.txtDiscCommon(2).Text), "########0.00")
                        rsPurDet.Fields("Dis4Conv").Value = Format(Val(asFrm.txtDiscCommon(3).Text), "########0.00")
                        Proddis = Proddis + RateDiff
                        Itax = Itax + ltax

                        rsPurDet.Update()
vContinue:
                        rsPurDet.MoveNext()
                    Loop
                    ' Command2 reads "&Modify" at this point, so the mode passed is "MODIFY". This
                    ' save runs once after all lines, and only when the bill has detail rows.
                    pmsSaveModifyTaxDetails(asFrm.pmsFrmTaxDetail_PUR, asFrm.Command2.Text.Replace("&", "").ToUpper, "PUR", asFrm.Text26.Text, 0)
                End If
                ' The header is rewritten even when there are no detail rows; proddis and prodtax
                ' are then saved as 0.00.
                Total = Val(rsPur.Fields("total").Value.ToString)
                Frieght = Val(rsPur.Fields("frieght").Value.ToString)
                cashdis = Val(rsPur.Fields("cashdiscountamount").Value.ToString)

                rsPur.Edit()
                rsPur.Fields("proddis").Value = Format(Proddis, "########0.00")
                rsPur.Fields("prodtax").Value = Format(Itax, "########0.00")

                Gross = 0.0
                roundedoff = 0.0
                ' Example: total 1000 − discount 19 + tax 49 − cash discount 0 + freight 10 gives
                ' 1040.00.
                Gross = Format((Total - Proddis + Itax - cashdis + Frieght), "########0.00")

                ' RoundedValue settings 1 and 2 store the rounding difference; every other setting
                ' stores 0.00. If RoundT returned 1040 for 1040.40, roundedoff would be -0.40.
                If Val(GetParameterDataTable("RoundedValue", False, 0)) = 0 Then
                    roundedoff = "0.00"
                ElseIf Val(GetParameterDataTable("RoundedValue", False, 0)) = 1 Then
                    roundedoff = Format(pms.RoundT(Gross, "RoundedValue") - Gross, "########0.00")
                ElseIf Val(GetParameterDataTable("RoundedValue", False, 0)) = 2 Then
                    roundedoff = Format(pms.RoundT(Gross, "RoundedValue") - Gross, "########0.00")
                Else
                    roundedoff = "0.00"
                End If
                rsPur.Fields("roundedoff").Value = roundedoff
                ' Gross is always saved as the RoundT result, whatever the RoundedValue setting.
                rsPur.Fields("gross").Value = Format(pms.RoundT(Gross, "RoundedValue"), "########0.00")



                rsPur.Update()
                ' Reloads the form from the rows just saved so that it shows the new totals.
                PurEditRead(asFrm, asFrm.Text26.Text, objPurDet, pmsFrmOInfoPUR, pmsFrmPURDocInfo, pmsFrmRevChargePUR)
            End If
        End If

        ' Runs on every path, including a No answer or a button other than Modify.
        objPurDet.Close()
        objPurDet = Nothing
    End Sub

    ''' <summary>
    ''' Returns "1" unless a stock entry dated strictly after cdt, for the same batch and product,
    ''' has a non-null saletax that differs from TxSale. CDate parses cdt, and the date goes into a
    ''' #MM/dd/yyyy# literal.
    ''' </summary>
    Public Function dmVAlidateTaxShouldModifyOrNot(ByVal cdt As Object, ByVal Pno1 As Object, ByVal bt As Object, ByVal TxSale As Object)
        On Error Resume Next
        Dim rstStk As ADODB.Recordset = New ADODB.Recordset
        Dim strstk As String = String.Empty
        Dim TaxShouldModifyOrNot As String = String.Empty

        TaxShouldModifyOrNot = "1"
        strstk = "select pno1,saletax,touttax from stock where stkDt > #" & Format(CDate(cdt), "MM/dd/yyyy") & "#   and batchno='" & Replace(bt & "", "'", "''") & "'" & " and pno1=" & Val(Pno1)
        ' Cursor type 3 is a static cursor, so RecordCount gives the real row count.
        rstStk.Open(strstk, pms.G_Con, 3, -1)
        If rstStk.RecordCount > 0 Then

            ' Only the first matching row is compared. A null saletax, or any error that is
            ' skipped, leaves the result at "1".
            If Not IsDBNull(rstStk.Fields("saletax").Value) Then
                If TxSale <> rstStk.Fields("saletax").Value Then
                    TaxShouldModifyOrNot = "0"
                End If
            End If

        End If
        Return TaxShouldModifyOrNot
    End Function

End Module
