Option Strict Off
Option Explicit On
Imports Microsoft.Office.Interop.Access
Partial Module Module15000
    ''' <summary>
    ''' Saves the purchase on the screen under the number in Text26: the header (purchase, in the fields PurEditRead
    ''' reads back), one purchasedetail line per item row of MSHFlexItemList (column 38 product, 1 batch, 4 billed,
    ''' 5 free, 8 replacement …), billed + free + replacement added to the batch's stock (a batch the product does not
    ''' have yet gets its stock row) and to its godown, and the gross to the supplier's credit. On Modify the old
    ''' lines, stock and credit are first undone as PurchaseDelete undoes them. The purchase return lines of the screen
    ''' go through PurReturnAdd. On Error Resume Next: a failing step is skipped and the rest still runs.
    ''' </summary>
    Public Sub PurchaseAdd(ByVal frmpur As Object, Optional ByRef userLogProduct As List(Of PmsUtl.UserLogModel) = Nothing)
        On Error Resume Next
        Dim sno As String = frmpur.Text26.Text.Trim
        Dim pcode As Integer = Val(frmpur.Text51.Text)
        pms.Mytable3.Index = "party1"
        userLogProduct = New List(Of PmsUtl.UserLogModel)

        Dim rsHead As Dao.Recordset = SaleQuery("select purchase.* from purchase where sno = [p0]", sno).OpenRecordset(Dao.RecordsetTypeEnum.dbOpenDynaset)
        If rsHead.RecordCount > 0 Then
            ' Modify: the supplier's credit loses the old gross, the old lines leave stock and are removed.
            pms.Mytable3.Seek("=", rsHead.Fields("pcode").Value)
            If pms.Mytable3.NoMatch = False Then
                pms.Mytable3.Edit()
                pms.Mytable3.Fields("credit").Value = Val(pms.Mytable3.Fields("credit").Value & "") - Val(rsHead.Fields("gross").Value & "")
                pms.Mytable3.Update()
            End If
            Dim rsOld As Dao.Recordset = SaleQuery("select purchasedetail.* from purchasedetail where sno = [p0]", sno).OpenRecordset(Dao.RecordsetTypeEnum.dbOpenDynaset)
            Do While Not rsOld.EOF
                Dim oldQty As Double = Val(rsOld("qtybilled").Value & "") + Val(rsOld("qtyfree").Value & "") + Val(rsOld("qtyrepl").Value & "")
                If Val(rsOld("PackNo").Value & "") = 0 Then
                    If rsOld("godownname").Value & "" <> "" Then
                        dmSaveGodownStock(0, rsOld("pno1").Value, rsOld("batchno").Value & "", oldQty, 0, rsOld("godownname").Value & "", "M", "")
                    End If
                    SaleQuery("update stock set quantity=quantity-[p0] where pno1=[p1] and batchno=[p2]", oldQty, Val(rsOld("pno1").Value & ""), Trim(rsOld("batchno").Value & "")).Execute()
                End If
                rsOld.Delete()
                rsOld.MoveNext()
            Loop
            rsHead.MoveFirst()
            rsHead.Edit()
        Else
            rsHead.AddNew()
            rsHead.Fields("sno").Value = sno
        End If

        rsHead.Fields("numberd").Value = Val(frmpur.Text47.Text)
        rsHead.Fields("invno").Value = frmpur.Text5.Text
        If IsDate(frmpur.Text6.Text) Then rsHead.Fields("invdate").Value = CDate(frmpur.Text6.Text)
        If IsDate(frmpur.Text29.Text) Then rsHead.Fields("sdate").Value = CDate(frmpur.Text29.Text)
        If IsDate(frmpur.Text11.Text) Then rsHead.Fields("duedate").Value = CDate(frmpur.Text11.Text)
        rsHead.Fields("pcode").Value = pcode
        rsHead.Fields("noitem").Value = Val(frmpur.Text20.Text)
        rsHead.Fields("total").Value = Val(frmpur.Text12.Text)
        rsHead.Fields("cashdiscountper").Value = Val(frmpur.Text15.Text)
        rsHead.Fields("cashdiscountamount").Value = Val(frmpur.Text10.Text)
        rsHead.Fields("cashdiscounton").Value = Val(frmpur.Text45.Text)
        rsHead.Fields("gross").Value = Val(frmpur.Text14.Text)
        rsHead.Fields("prodtax").Value = Val(frmpur.Text42.Text)
        rsHead.Fields("ExciseAmt").Value = Val(frmpur.Text63.Text)
        rsHead.Fields("kotAmt").Value = Val(frmpur.Text189.Text)
        rsHead.Fields("proddis").Value = Val(frmpur.Text43.Text)
        rsHead.Fields("frieght").Value = Val(frmpur.Text25.Text)
        rsHead.Fields("otheradj").Value = Val(frmpur.Text44.Text)
        rsHead.Fields("roundedoff").Value = Val(frmpur.Text46.Text)
        rsHead.Fields("invamt").Value = Val(frmpur.Text39.Text)
        rsHead.Fields("invamtother").Value = Val(frmpur.Text33.Text)
        rsHead.Fields("remarks").Value = frmpur.Text28.Text
        rsHead.Fields("PurType").Value = Val(frmpur.Text48.Text)
        rsHead.Fields("orderno").Value = frmpur.TextOrd.Text
        rsHead.Fields("pplan").Value = frmpur.TextPPlan.Text
        rsHead.Fields("message").Value = IIf(frmpur.Option1.Checked, 1, 0)
        If UCase(frmpur.Combo9.Text) = "CASH" Then
            rsHead.Fields("invoicetype").Value = 1
        ElseIf UCase(frmpur.Combo9.Text) = "CREDIT" Then
            rsHead.Fields("invoicetype").Value = 2
        End If
        rsHead.Fields("cnoofitem").Value = Val(frmpur.Text67.Text)
        rsHead.Fields("camount").Value = Val(frmpur.Text79.Text)
        rsHead.Fields("cprodtax").Value = Val(frmpur.Text70.Text)
        rsHead.Fields("cproddiscount").Value = Val(frmpur.Text78.Text)
        rsHead.Fields("cgross").Value = Val(frmpur.Text666.Text)
        rsHead.Fields("STATECODE").Value = frmpur.Label23(15).Text
        rsHead.Fields("bstno").Value = Trim(frmpur.Label23(12).Text)
        rsHead.Fields("ReverseChargeBasis").Value = IIf(frmpur.cbReverserChargeBasis.Checked, 1, 0)
        rsHead.Fields("ReverseChargeBasisamount").Value = Val(frmpur.txtReverseBasisGross.Text)
        rsHead.Update()

        ' The supplier's credit grows by the gross (PurchaseDelete takes it back).
        pms.Mytable3.Seek("=", pcode)
        If pms.Mytable3.NoMatch = False Then
            pms.Mytable3.Edit()
            pms.Mytable3.Fields("credit").Value = Val(pms.Mytable3.Fields("credit").Value & "") + Val(frmpur.Text14.Text)
            pms.Mytable3.Update()
        End If

        Dim rsLine As Dao.Recordset = SaleQuery("select purchasedetail.* from purchasedetail where sno = [p0]", sno).OpenRecordset(Dao.RecordsetTypeEnum.dbOpenDynaset)
        For ii As Integer = 1 To frmpur.MSHFlexItemList.Rows - 1
            Dim linePno As Integer = Val(frmpur.MSHFlexItemList.TextMatrix(ii, 38))
            If linePno = 0 Or Trim(frmpur.MSHFlexItemList.TextMatrix(ii, 0)) = "" Then Continue For
            Dim lineBatch As String = Trim(frmpur.MSHFlexItemList.TextMatrix(ii, 1))
            Dim lineGodown As String = Trim(frmpur.MSHFlexItemList.TextMatrix(ii, 18))
            ' Dates are shown as MM/yyyy (expiry as dd/MM/yyyy when UseDateInDMY): the first of the month.
            Dim lineDates(1) As Object
            For k As Integer = 0 To 1
                Dim shown As String = Trim(frmpur.MSHFlexItemList.TextMatrix(ii, 10 + k))
                lineDates(k) = System.DBNull.Value
                If IsDate(shown) And shown.Length > 7 Then
                    lineDates(k) = CDate(shown)
                ElseIf IsDate("01/" & shown) Then
                    lineDates(k) = CDate("01/" & shown)
                End If
            Next
            Dim lineQty As Double = Val(frmpur.MSHFlexItemList.TextMatrix(ii, 4)) + Val(frmpur.MSHFlexItemList.TextMatrix(ii, 5)) + Val(frmpur.MSHFlexItemList.TextMatrix(ii, 8))
            Dim linePack As String = Trim(frmpur.MSHFlexItemList.TextMatrix(ii, 41))
            rsLine.AddNew()
            rsLine("sno").Value = sno
            rsLine("pno1").Value = linePno
            rsLine("batchno").Value = lineBatch
            rsLine("mrp").Value = Val(frmpur.MSHFlexItemList.TextMatrix(ii, 2))
            rsLine("purchaserate").Value = Val(frmpur.MSHFlexItemList.TextMatrix(ii, 3))
            rsLine("qtybilled").Value = Val(frmpur.MSHFlexItemList.TextMatrix(ii, 4))
            rsLine("qtyfree").Value = Val(frmpur.MSHFlexItemList.TextMatrix(ii, 5))
            rsLine("schdis").Value = Val(frmpur.MSHFlexItemList.TextMatrix(ii, 6))
            rsLine("discountper").Value = Val(frmpur.MSHFlexItemList.TextMatrix(ii, 7))
            rsLine("qtyrepl").Value = Val(frmpur.MSHFlexItemList.TextMatrix(ii, 8))
            rsLine("total").Value = Val(frmpur.MSHFlexItemList.TextMatrix(ii, 9))
            rsLine("mfgdate").Value = lineDates(0)
            rsLine("expdate").Value = lineDates(1)
            rsLine("taxper").Value = frmpur.MSHFlexItemList.TextMatrix(ii, 12)
            rsLine("traderate").Value = Val(frmpur.MSHFlexItemList.TextMatrix(ii, 13))
            rsLine("salerate").Value = Val(frmpur.MSHFlexItemList.TextMatrix(ii, 14))
            rsLine("instrate").Value = Val(frmpur.MSHFlexItemList.TextMatrix(ii, 15))
            rsLine("netrate").Value = Val(frmpur.MSHFlexItemList.TextMatrix(ii, 16))
            rsLine("netamount").Value = Val(frmpur.MSHFlexItemList.TextMatrix(ii, 17))
            rsLine("godownname").Value = lineGodown
            rsLine("mfgby").Value = frmpur.MSHFlexItemList.TextMatrix(ii, 19)
            rsLine("excise").Value = Val(frmpur.MSHFlexItemList.TextMatrix(ii, 20))
            rsLine("PRateWExcise").Value = Val(frmpur.MSHFlexItemList.TextMatrix(ii, 22))
            rsLine("cstsuffered").Value = Val(frmpur.MSHFlexItemList.TextMatrix(ii, 23))
            rsLine("fexcise").Value = Val(frmpur.MSHFlexItemList.TextMatrix(ii, 24))
            rsLine("excisecstamt").Value = Val(frmpur.MSHFlexItemList.TextMatrix(ii, 25))
            rsLine("orgmrp").Value = Val(frmpur.MSHFlexItemList.TextMatrix(ii, 29))
            rsLine("discountamount").Value = Val(frmpur.MSHFlexItemList.TextMatrix(ii, 32))
            rsLine("batchtoprint").Value = frmpur.MSHFlexItemList.TextMatrix(ii, 33)
            rsLine("tax").Value = Val(frmpur.MSHFlexItemList.TextMatrix(ii, 34))
            rsLine("scheme").Value = frmpur.MSHFlexItemList.TextMatrix(ii, 35)
            rsLine("packing").Value = frmpur.MSHFlexItemList.TextMatrix(ii, 36)
            rsLine("FalseScheme").Value = frmpur.MSHFlexItemList.TextMatrix(ii, 37)
            rsLine("actualrate").Value = Val(frmpur.MSHFlexItemList.TextMatrix(ii, 39))
            rsLine("PackNo").Value = Val(linePack)
            For k As Integer = 1 To 4
                rsLine("discount" & k).Value = Val(frmpur.MSHFlexItemList.TextMatrix(ii, 46 + 2 * k))
                rsLine("discount" & k & "Amt").Value = Val(frmpur.MSHFlexItemList.TextMatrix(ii, 47 + 2 * k))
                rsLine("Dis" & k & "Conv").Value = Val(frmpur.MSHFlexItemList.TextMatrix(ii, 55 + k))
            Next
            rsLine("ProductPos").Value = Val(frmpur.MSHFlexItemList.TextMatrix(ii, 60))

            ' A line brought from a challan (pack number) is in stock already.
            If Val(linePack) = 0 Then
                Dim rsBatch As Dao.Recordset = SaleQuery("select stock.* from stock where pno1=[p0] and batchno=[p1]", linePno, lineBatch).OpenRecordset(Dao.RecordsetTypeEnum.dbOpenDynaset)
                If rsBatch.RecordCount > 0 Then
                    rsLine("pno2").Value = rsBatch("pno2").Value
                    SaleQuery("update stock set quantity=quantity+[p0] where pno1=[p1] and batchno=[p2]", lineQty, linePno, lineBatch).Execute()
                Else
                    Dim rsPno2 As Dao.Recordset = SaleQuery("select max(pno2) as m1 from stock where pno1=[p0]", linePno).OpenRecordset(Dao.RecordsetTypeEnum.dbOpenDynaset)
                    Dim newPno2 As Integer = Val(rsPno2("m1").Value & "") + 1
                    rsLine("pno2").Value = newPno2
                    rsBatch.AddNew()
                    rsBatch("pno1").Value = linePno
                    rsBatch("pno2").Value = newPno2
                    rsBatch("batchno").Value = lineBatch
                    rsBatch("quantity").Value = lineQty
                    rsBatch("mrp").Value = Val(frmpur.MSHFlexItemList.TextMatrix(ii, 2))
                    rsBatch("purchaserate").Value = Val(frmpur.MSHFlexItemList.TextMatrix(ii, 3))
                    rsBatch("traderate").Value = Val(frmpur.MSHFlexItemList.TextMatrix(ii, 13))
                    rsBatch("salerate").Value = Val(frmpur.MSHFlexItemList.TextMatrix(ii, 14))
                    rsBatch("instrate").Value = Val(frmpur.MSHFlexItemList.TextMatrix(ii, 15))
                    rsBatch("netrate").Value = Val(frmpur.MSHFlexItemList.TextMatrix(ii, 16))
                    rsBatch("scheme").Value = frmpur.MSHFlexItemList.TextMatrix(ii, 35)
                    rsBatch("expdate").Value = lineDates(1)
                    If IsDate(frmpur.Text29.Text) Then rsBatch("entdate").Value = CDate(frmpur.Text29.Text)
                    rsBatch.Update()
                End If
                If lineGodown <> "" Then
                    dmSaveGodownStock(0, linePno, lineBatch, lineQty, Val(frmpur.MSHFlexItemList.TextMatrix(ii, 2)), lineGodown, "A", "")
                End If
            End If
            rsLine.Update()
            userLogProduct.Add(New PmsUtl.UserLogModel(linePno, lineBatch, Val(frmpur.MSHFlexItemList.TextMatrix(ii, 3)), Val(frmpur.MSHFlexItemList.TextMatrix(ii, 7)), IIf(rsHead.RecordCount > 0 And frmpur.Command2.Text = "&Modify", "M", "N"), Val(frmpur.MSHFlexItemList.TextMatrix(ii, 60))))
        Next

        Call PurReturnAdd(frmpur)
    End Sub
End Module
