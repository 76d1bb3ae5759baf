' Deletes or cancels a sale invoice and reverses its effects across the database through DAO.
' DistributionDelete reads the invoice number and party from the passed form, archives the invoice
' with SK_SendToRecycle, and lowers the party's debit. It then unlinks packing slips, quotations,
' collections and adjustments. Next it walks each sale line to return stock to general and godown
' stock before deleting that line. In modify mode it also reverses the linked sales return, and it
' finishes by clearing tax-break and multi-unit details, with parameterised statements going
' through SaleDelQuery.
Imports System.Data.OleDb
Imports Microsoft.Office.Interop.Access.Dao
Imports System.Text
Partial Module Module7

    ''' <summary>
    ''' asFrm must expose Text5 (invoice number), Text6, Combo17, TextParty, TextOrd, ListGrid,
    ''' Command2, LabelAdj and dtMUnitSale. Cancel = 0 deletes the header, and any other value marks
    ''' it cancelled. userLogProduct is replaced with a fresh list that gets one "D" entry per
    ''' removed line. frmReturnForm is read only in the modify path.
    ''' </summary>
    Public Sub DistributionDelete(ByRef asFrm As Object, Optional ByRef Cancel As Object = 0, Optional ByVal frmReturnForm As Object = Nothing, Optional ByRef InvType As String = "SALE", Optional ByRef userLogProduct As List(Of PmsUtl.UserLogModel) = Nothing)
        ' A failing statement is skipped and the next one runs, so a failure part-way leaves
        ' earlier writes in place and no error reaches the caller.
        On Error Resume Next
        Dim Rs1, Rs2, Rs3, Rs4, RsPack As Recordset, a As Integer, SK_Qty As Double
        Dim Pno1 As Long, billseries As String, Pno2 As Object
        Dim PCode As Object, adjpno As Integer
        Dim DelInvNo As String
        Dim BatchNo As String, Invno As Object, GodownName As String = String.Empty
        Dim Invoicedate As Object, DeletedAt As Object, CancelledAt As Object
        Dim NewMaxNo As Object
        Dim Sql As String, Sql2 As String, Sql5 As Object, PnoList As String
        Dim Firstx As Integer, Ycode As Object
        Dim sbLogData As New StringBuilder()

        Invno = LTrim(RTrim(asFrm.Text5.Text))
        Rs1 = SaleDelQuery("select * from sale where invno =[p0]", Invno).OpenRecordset(RecordsetTypeEnum.dbOpenDynaset)

        Dim CalRecordCount As Integer = 0
        ' A DAO dynaset's RecordCount counts only rows visited so far, but it is non-zero whenever
        ' at least one row matches, which is all this test needs.
        CalRecordCount = Rs1.RecordCount
        If CalRecordCount = 0 Then
            MsgBox("Invoice Not Found")
            Exit Sub
        End If

        Dim OrderNo As String = ""
        If CalRecordCount > 0 Then
            Rs1.MoveFirst()
            If Not IsDBNull(Rs1.Fields("quotationno").Value) Then
                OrderNo = Rs1.Fields("quotationno").Value
            End If

            ' The delete path passes "DEL" and ignores the result. The cancel path passes "CANCEL"
            ' and keeps the returned number, which is stored as CanSno further down.
            If Cancel = 0 Then
                Call SK_SendToRecycle(Invno, "INVNO", 0, "SALE", "SALE", "SALEDETAIL,salesreturndetail", "Invno,Creditno", "Pno1", "batchno", "Quantity,Freequantity,repqty,quantityfree", "1,0", "FOOTERDETAIL,ADJUSTVALUE", "MNO,FROMNO", "Type", "SALE,1", "", "", "DEL")
            Else
                NewMaxNo = SK_SendToRecycle(Invno, "INVNO", 0, "SALE", "SALE", "SALEDETAIL,salesreturndetail", "Invno,Creditno", "Pno1", "batchno", "Quantity,Freequantity,repqty,quantityfree", "1,0", "FOOTERDETAIL,ADJUSTVALUE", "MNO,FROMNO", "Type", "SALE,1", "", "", "CANCEL")
            End If
            ' Seeks the party on Mytable3's current index by the header's pcode and subtracts the
            ' invoice gross from its debit; for example, a debit of 5000 with a gross of 1200
            ' becomes 3800.
            pms.Mytable3.Seek("=", Rs1.Fields("pcode").Value)
            pms.Mytable3.Edit()
            pms.Mytable3.Fields("debit").Value = pms.Mytable3.Fields("debit").Value - Rs1.Fields("gross").Value
            pms.Mytable3.Update()

            Rs1.Edit()
            Call Sk_DelCompOrderDiffDate(Invno, "SALE")
            Call Sk_DeleteFooterMno(asFrm.Text5.Text, asFrm.Text6.Text, "SALE")
            Rs1.Fields("paid").Value = Rs1.Fields("paid").Value - Rs1.Fields("adjustment").Value
            ' The adjustment-detail routine's return value is shown on the form's LabelAdj.
            asFrm.LabelAdj.Text = SK_ModAdjustBillDAO.Sk_DeleteBillAdjDetailDAO(LTrim(RTrim(asFrm.Text5.Text)), SK_ModAdjustBill.ADJ_TYPE.ADJ_SALE, pms.Db)

            ' Selects packing slips whose header was converted into this invoice.
            Sql2 = "select pack.* from pack where (convert=true and con_inv =[p0]) "
            RsPack = SaleDelQuery(Sql2, LTrim(RTrim(Invno))).OpenRecordset(RecordsetTypeEnum.dbOpenDynaset)

            If RsPack.RecordCount > 0 Then
                RsPack.MoveFirst()

                Do While Not RsPack.EOF

                    PCode = RsPack.Fields("invno").Value
                    a = a + 1
                    ' When pmsIxvalinEnt is True these per-slip resets are skipped here, and the
                    ' slip is released line by line in the detail loop instead.
                    If pmsIxvalinEnt = False Then
                        Sql2 = "update pack set convert=false, con_inv=''  where invno=[p0] AND con_inv=[p1]"
                        SaleDelQuery(Sql2, PCode.ToString.Trim, Invno).Execute()

                        Sql2 = "update packdetail set convqty=0, Conv_Inv='', Conv_InvType='' where invno=[p0]"
                        SaleDelQuery(Sql2, PCode.ToString.Trim).Execute()
                    End If
                    RsPack.MoveNext()
                Loop

            End If

            ' This joined update must run before the pack update below, because its filter reads
            ' pack.con_inv, which that update clears.
            Sql2 = "update packdetail inner join pack on packdetail.invno=pack.invno set packdetail.convqty=0, packdetail.Conv_Inv='', packdetail.Conv_InvType='' where pack.con_inv=[p0] AND pack.Con_InvType='SALE'"
            SaleDelQuery(Sql2, Invno).Execute()
            Sql2 = "update pack set convert=false, con_inv='' where con_inv=[p0] AND pack.Con_InvType='SALE'"
            SaleDelQuery(Sql2, Invno).Execute()

            ' Also clears detail rows whose own Conv_Inv points at this invoice, even when no pack
            ' header still carries the link.
            Sql2 = "update packdetail set convqty=0, Conv_Inv='', Conv_InvType='' where Conv_Inv=[p0] AND Con_InvType='SALE'"
            SaleDelQuery(Sql2, Invno).Execute()
            '******************DELETE

            If Cancel = 0 Then
                ' In delete mode the header row disappears; in cancel mode it stays and is stamped
                ' with the cancel flag, serial, date, time and operator.
                Rs1.Delete()
            Else
                Rs1.Edit()
                Rs1.Fields("cancel").Value = "Y"
                Rs1.Fields("CanSno").Value = NewMaxNo
                Rs1.Fields("candate").Value = Format(Today, "dd/MM/yyyy")
                Rs1.Fields("cantime").Value = Format(TimeOfDay, "hh:mm tt")
                Rs1.Fields("CanRemarks").Value = "CANCEL :: The Inv Canceled by " & pms.LoginOperator
                Rs1.Update()
            End If

        End If

        billseries = ""
        ' billseries takes the first billseriessize - 1 characters of the invoice number; with a
        ' size of 3, "AB1234" gives "AB".
        a = pms.Mytable328.Fields("billseriessize").Value - 1
        billseries = Mid(Invno, 1, a)
        DeletedAt = "SALE" : Invoicedate = Invno
        ' Removes the collection entries recorded against this sale invoice.
        SaleDelQuery("delete * from rscollectiondetail where invno=[p0] and invtype='SALE'", asFrm.Text5.Text).Execute()
        Sql2 = "Select invno from quotation where convertedtype='SALE' AND convertedinvno=[p0]"
        ' Quotations converted into this invoice are reset so they can be converted again.
        Rs2 = SaleDelQuery(Sql2, CStr(asFrm.Text5.Text)).OpenRecordset(RecordsetTypeEnum.dbOpenDynaset)
        If Rs2.RecordCount > 0 Then
            Sql2 = "Update quotation set convertedtype='', convertedinvno='' where convertedtype='SALE' AND convertedinvno=[p0]"
            SaleDelQuery(Sql2, CStr(asFrm.Text5.Text)).Execute()
        End If
        If Not Rs2 Is Nothing Then Rs2.Close()
        DeletedAt = "SALE"
        CancelledAt = "SALE"
        Invoicedate = "InvNo"
        billseries = (pms.Mytable328.Fields("billseriessize").Value - 1).ToString()
        Call Sk_TypeMaxnoForSale(asFrm.Text5.Text, asFrm.Combo17.Text, asFrm.Text6.Text, "SALE")
        If Trim(asFrm.TextOrd.Text) <> "" Then
            Call Sk_SaveOrderReleseDetail_Grid(asFrm.TextOrd.Text, asFrm.ListGrid, 1)
        End If

        Sql = asFrm.TextParty.Text
        ' Leaving here happens after the header has already been deleted or cancelled, so the line
        ' loop and the later clean-up do not run.
        If Sql = "" Then
            MsgBox("Party Not Found")

            asFrm.TextParty.Focus()
            Exit Sub
        End If


        ' Takes the number after the last space of the party text; "RAM TRADERS 1025" gives Ycode
        ' 1025.
        Firstx = Sql.LastIndexOf(" ") + 1
        Ycode = Val(Sql.Substring(Firstx))
        PnoList = ""
        pms.Mytable2.Index = "stock1"
        Rs3 = SaleDelQuery("select * from saledetail where invno =[p0]", Invno).OpenRecordset(RecordsetTypeEnum.dbOpenDynaset)

        Dim AfterRecordCount As Integer = 0
        AfterRecordCount = Rs3.RecordCount

        ' The caller's list is replaced rather than appended to.
        userLogProduct = New List(Of PmsUtl.UserLogModel)

        If AfterRecordCount > 0 Then
            Rs3.MoveFirst()
            Do While Not Rs3.EOF
                ' Stock effect of a line counts paid, free and replacement quantity together; for
                ' example, 10 + 2 + 1 gives 13.
                SK_Qty = Rs3.Fields("quantity").Value
                SK_Qty += Rs3.Fields("freequantity").Value
                SK_Qty += Rs3.Fields("repqty").Value
                Pno1 = Rs3.Fields("pno1").Value
                ' PnoList grows as "12::15::" for products 12 and 15.
                PnoList = PnoList & Pno1 & "::"
                Pno2 = Rs3.Fields("pno2").Value : BatchNo = Rs3.Fields("batchno").Value

                If IsDBNull(Rs3.Fields("godownname").Value) Then
                    GodownName = ""
                Else
                    GodownName = LTrim(RTrim(Rs3.Fields("godownname").Value))
                End If

                userLogProduct.Add(New PmsUtl.UserLogModel(Pno1, BatchNo, Convert.ToDouble(Rs3.Fields("rate").Value), Convert.ToDouble(Rs3.Fields("discountper").Value), "D", Convert.ToInt32(Rs3.Fields("ProductPos").Value.ToString)))

                ' A null packno is treated as 0, which means the line did not come from a packing
                ' slip.
                If IsDBNull(Rs3.Fields("packno").Value) Then
                    adjpno = 0
                Else
                    adjpno = Rs3.Fields("packno").Value
                End If
                If adjpno = 0 Then
                    ' The product number is concatenated into the SQL, while the batch is bound as
                    ' [p0].
                    Sql = "update  stock set quantity=quantity+" & SK_Qty.ToString().Trim() & " where pno1=" & Pno1.ToString().Trim() & " and batchno=[p0]"
                    SaleDelQuery(Sql, CStr(BatchNo).Trim()).Execute()
                    If GodownName <> "" Then
                        Dim RateMRP As Double = 0
                        If Not IsDBNull(Rs3.Fields("mrp").Value) Then
                            RateMRP = Val(Rs3.Fields("mrp").Value)
                        End If

                        ' The godown stock update is given the line's MRP, or 0 when the MRP is
                        ' null.
                        Call PmsUtl.asUpdateGodownStockFromInvoice(GodownName, CInt(Pno1), CStr(BatchNo).Trim(), SK_Qty, 1, RateMRP, "")
                    End If
                Else
                    If pmsIxvalinEnt = True Then
                        Dim QtySetQuery As String, VarData As String
                        ' This count runs over the separate OleDb connection pms.G_OleCon, not the
                        ' DAO database.
                        Dim myadapter As New OleDbDataAdapter("select count(*) as ss from saledetail where packno=?", pms.G_OleCon)
                        myadapter.SelectCommand.Parameters.AddWithValue("?", Convert.ToString(Rs3.Fields("packno").Value))
                        Dim mydatatableO As New DataTable
                        myadapter.Fill(mydatatableO)

                        ' A count of 1 means this is the only sale line taken from the slip, so
                        ' the whole slip is released.
                        If mydatatableO.Rows(0)("ss") = 1 Then
                            Sql2 = "update pack set convert=false, con_inv=''  where invno=[p0]"
                            SaleDelQuery(Sql2, Rs3.Fields("packno").Value).Execute()
                        End If

                        QtySetQuery = "update  stock Set quantity=quantity+" & SK_Qty & " where pno1=" & Pno1.ToString().Trim() & " And batchno=[p0]"
                        SaleDelQuery(QtySetQuery, BatchNo.ToString.Trim()).Execute()

                        ' Lowers the slip's converted quantity by the quantity being returned,
                        ' instead of zeroing it.
                        VarData = "update packdetail set convqty=convqty- " & SK_Qty & " where invno=[p0] and  Conv_Invtype='SALE' and pno1=" & Rs3.Fields("pno1").Value & " and batchno=[p1]"
                        SaleDelQuery(VarData, Rs3.Fields("packno").Value, Rs3.Fields("batchno").Value).Execute()

                    Else
                        ' When no matching packdetail row exists, this line changes no stock at
                        ' all.
                        Sql = "Select quantity+freequantity+repqty as tot, convqty from packdetail " & " where invno=[p0] and conv_inv=[p1] and Conv_Invtype='SALE' and pno1=" & Rs3.Fields("pno1").Value & " and batchno=[p2]"
                        Rs4 = SaleDelQuery(Sql, Rs3.Fields("packno").Value, Rs3.Fields("invno").Value, Rs3.Fields("batchno").Value).OpenRecordset(RecordsetTypeEnum.dbOpenDynaset)
                        Dim RecCount1 As Integer = 0
                        RecCount1 = Rs4.RecordCount
                        If RecCount1 > 0 Then
                            Dim QtyRemain As Double


                            ' QtyRemain is the line total minus what the slip recorded as
                            ' converted; for example, 10 - 4 = 6.
                            QtyRemain = Rs3.Fields("quantity").Value + Rs3.Fields("freequantity").Value + Rs3.Fields("repqty").Value - Rs4.Fields("convqty").Value

                            ' When converted exceeds the line, the excess is taken back off stock;
                            ' with a line of 10 and convqty of 12, QtyRemain becomes 2 and stock
                            ' drops by 2.
                            If QtyRemain <= 0 Then
                                QtyRemain = Rs4.Fields("convqty").Value - (Rs3.Fields("quantity").Value + Rs3.Fields("freequantity").Value + Rs3.Fields("repqty").Value)
                                Sql = "update  stock set quantity=quantity-" & QtyRemain.ToString & " where pno1=" & Pno1.ToString().Trim() & " and batchno=[p0]"
                                SaleDelQuery(Sql, BatchNo.ToString().Trim()).Execute()
                                Sql = "update packdetail set convqty=0,conv_Inv='',conv_InvType='' where invno=[p0] and conv_inv=[p1] and Conv_Invtype='SALE' and pno1=" & Rs3.Fields("pno1").Value & " and batchno=[p2]"
                                SaleDelQuery(Sql, Rs3.Fields("packno").Value, Rs3.Fields("invno").Value, Rs3.Fields("batchno").Value).Execute()
                            ElseIf QtyRemain > 0 Then

                                If pmsIxvalinEnt = True Then
                                    QtyRemain = SK_Qty
                                End If

                                ' With a line of 10 and convqty of 4, stock rises by 6 and the
                                ' slip detail is unlinked.
                                Sql = "update  stock set quantity=quantity+" & QtyRemain.ToString().Trim() & " where pno1=" & Pno1.ToString().Trim() & " and batchno=[p0]"
                                SaleDelQuery(Sql, BatchNo.ToString().Trim()).Execute()
                                Sql = "update packdetail set convqty=0,conv_Inv='',conv_InvType='' where invno=[p0] and conv_inv=[p1] and Conv_Invtype='SALE' and pno1=" & Rs3.Fields("pno1").Value & " and batchno=[p2]"
                                SaleDelQuery(Sql, Rs3.Fields("packno").Value, Rs3.Fields("invno").Value, Rs3.Fields("batchno").Value).Execute()
                            End If
                        End If
                    End If
                End If

                If pmsIxvalinEnt = True Then
                    Dim VarData As String
                    ' Quotation release ignores repqty and uses only quantity plus free quantity.
                    VarData = "Select quantity+freequantity as tot, ReleaseQty from quotationdetail " & " where invno=[p0] and  pno1=" & Rs3.Fields("pno1").Value & " and batchno=[p1]"
                    Rs4 = SaleDelQuery(VarData, Rs3.Fields("quotinvno").Value, Rs3.Fields("batchno").Value).OpenRecordset(RecordsetTypeEnum.dbOpenDynaset)
                    Dim RecCount1 As Integer = 0
                    RecCount1 = Rs4.RecordCount
                    If RecCount1 > 0 Then
                        Dim QtyRemain As Double
                        Dim VarQTYUpdate As String

                        ' For example, a line of 5 against a ReleaseQty of 8 gives -3.
                        QtyRemain = Rs3.Fields("quantity").Value + Rs3.Fields("freequantity").Value - Rs4.Fields("ReleaseQty").Value

                        If QtyRemain <= 0 Then
                            ' That case stores ReleaseQty minus the line, so 8 - 5 = 3.
                            QtyRemain = Rs4.Fields("ReleaseQty").Value - (Rs3.Fields("quantity").Value + Rs3.Fields("freequantity").Value)

                            VarQTYUpdate = "update quotationdetail set ReleaseQty=" & QtyRemain & " where invno=[p0] and pno1=" & Rs3.Fields("pno1").Value & " and batchno=[p1]"
                            SaleDelQuery(VarQTYUpdate, Rs3.Fields("quotinvno").Value, Rs3.Fields("batchno").Value).Execute()

                        ElseIf QtyRemain > 0 Then

                            ' The positive case stores the difference itself; a line of 8 against
                            ' 5 released stores 3.
                            VarQTYUpdate = "update quotationdetail set ReleaseQty=" & QtyRemain & " where invno=[p0] and pno1=" & Rs3.Fields("pno1").Value & " and batchno=[p1]"
                            SaleDelQuery(VarQTYUpdate, Rs3.Fields("quotinvno").Value, Rs3.Fields("batchno").Value).Execute()
                        End If
                    End If

                End If


                If CStr(GodownName.Trim()) <> "" Then
                    ' Records "pno|PMS|batch" for each godown line so its godown stock is
                    ' rechecked after the loop.
                    sbLogData.Append(Pno1 & "|PMS|" & BatchNo & vbCrLf)
                End If
                ' DAO leaves the deleted row as the current position, and MoveNext steps past it.
                Rs3.Delete()
                Rs3.MoveNext()
            Loop
        End If
        Rs1 = Nothing
        Rs3 = Nothing
        ' Only in modify mode is the sales return saved under the same number reversed.
        If asFrm.Command2.Text = "&Modify" Then
            Sql5 = LTrim(RTrim(asFrm.Text5.Text))
            pms.Mytable329.Index = "creditdetail1"
            ' Seeks the credit number equal to the invoice number on index creditdetail1.
            pms.Mytable329.Seek("=", Sql5)
            If pms.Mytable329.NoMatch Then
                'do nothing
            Else
                Dim batch_c As String
                Dim pno1_c As Integer
                Rs1 = SaleDelQuery("select salesreturndetail.* from salesreturndetail where creditno =[p0]", LTrim(RTrim(Sql5))).OpenRecordset(RecordsetTypeEnum.dbOpenDynaset)
                If Rs1.RecordCount > 0 Then
                    Rs1.MoveFirst()
                    Do While Not Rs1.EOF
                        ' Only returns with status "F" had put stock back, so only those are
                        ' subtracted again.
                        If Rs1.Fields("status").Value = "F" Then
                            pno1_c = Rs1.Fields("pno1").Value : batch_c = Rs1.Fields("batchno").Value
                            Rs2 = SaleDelQuery("select stock.* from stock where pno1 =" & pno1_c.ToString() & " and batchno =[p0]", batch_c.Trim()).OpenRecordset(RecordsetTypeEnum.dbOpenDynaset)
                            If Rs2.RecordCount >= 1 Then
                                Rs2.Edit()
                                Rs2.Fields("quantity").Value = Rs2.Fields("quantity").Value - (Rs1.Fields("quantity").Value + Rs1.Fields("quantityfree").Value)
                                Rs2.Update()

                            End If

                        End If

                        ' Each return row is logged with its own product number but with the batch
                        ' left over from the last sale line.
                        userLogProduct.Add(New PmsUtl.UserLogModel(pno1_c, BatchNo, Convert.ToDouble(Rs1.Fields("rate1").Value), Convert.ToDouble(Rs1.Fields("discountper").Value), "D", Convert.ToInt32(Rs1.Fields("ProductPos").Value)))

                        Rs1.Delete()
                        Rs1.MoveNext()
                    Loop
                    Dim dtMUnitRet As New pmsClsMultiUnit_UC
                    ' Clears the return form's multi-unit rows using codes 1102 and 2, the return
                    ' counterparts of 1101 and 1 used for the sale at the end.
                    dtMUnitRet.dmDeleteMultiUnit(frmReturnForm.dtMUnitF5, frmReturnForm.LblInvNo.Text.Trim, 1102, 2, False)
                End If
            End If
        End If

        Dim dtTaxType() As DataRow
        Dim aCount As Integer
        ' Tax-break details are removed only when the USETAXBREAK parameter's first value is above
        ' zero.
        dtTaxType = GetParameter2DataTable("fieldname1='USETAXBREAK'", False, 0, False)
        aCount = dtTaxType.Length

        If aCount > 0 Then
            If dtTaxType(0).Item("fieldvalue1") > 0 Then
                a = 1
                DelInvNo = asFrm.Text5.Text
                ' DelInvNo is passed with a = 1 and written back to Text5 afterwards, so any
                ' change the routine makes to it reaches the form.
                Call asDeleteVatTaxDetails(a, DelInvNo)
                asFrm.Text5.Text = DelInvNo
            End If
        End If

        If sbLogData.ToString.Trim <> "" Then
            ' Splitting on vbCrLf leaves an empty last element after the final line break, which
            ' the blank check skips.
            Dim records As String() = Split(sbLogData.ToString, vbCrLf)
            For Each record In records
                If record.Trim <> "" Then
                    ' Element 0 is the product number and element 1 the batch.
                    Call PmsUtl.asVerifyStockGodown(Split(record, "|PMS|").GetValue(0), Split(record, "|PMS|").GetValue(1), False)
                End If
            Next
        End If

        Dim dtMUnit As New pmsClsMultiUnit_UC
        ' Clears the sale form's multi-unit rows for this invoice.
        dtMUnit.dmDeleteMultiUnit(asFrm.dtMUnitSale, asFrm.Text5.Text, 1101, 1, True)

    End Sub

    ''' <summary>
    ''' Builds an unnamed DAO QueryDef and fills its [p0], [p1]… parameters in order from values.
    ''' The SQL must declare exactly as many placeholders as values are passed, or the parameter
    ''' lookup raises an error.
    ''' </summary>
    Private Function SaleDelQuery(ByVal sqlText As String, ByVal ParamArray values() As Object) As QueryDef
        Dim qdf As QueryDef = pms.Db.CreateQueryDef("", sqlText)
        For i As Integer = 0 To values.Length - 1
            qdf.Parameters("p" & i.ToString()).Value = values(i)
        Next
        Return qdf
    End Function

End Module
