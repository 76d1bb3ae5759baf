' Deletes a transfer-in invoice and reverses its effects. The header is found by number, and its
' party credit and payment adjustments are unwound. Linked challans are released. Each detail row
' is logged and removed from godown stock, main stock and any purchase order. Then the header, tax
' and multi-unit records are cleared. The header and detail tables are shared table objects on pms
' positioned by Seek, so later steps rely on the current record left by earlier ones.
Imports ELDETRO.ModuleSaleCommon
Imports Microsoft.Office.Interop

Partial Module Module1201

    ''' <summary>
    ''' frmTIN is late bound, so the passed form must provide Text26 (invoice number), Text20 (line
    ''' count), TextOrd, LabelAdj and dtMUnitTIN. userLogProduct is replaced with a fresh list
    ''' holding one "D" entry per deleted detail row.
    ''' </summary>
    Public Sub TransferInDelete(ByRef frmTIN As Object, Optional ByRef userLogProduct As List(Of PmsUtl.UserLogModel) = Nothing)
        ' A runtime error skips only the failing statement, so the remaining reversal steps still
        ' run after a partial failure.
        On Error Resume Next
        Dim batchno As String = String.Empty
        Dim i As Integer
        Dim fldname As String = String.Empty
        Dim fldvalue As String = String.Empty
        Dim qtystr As String = String.Empty
        Dim rs As Microsoft.Office.Interop.Access.Dao.Recordset
        Dim pc As Long
        Dim mq As String = String.Empty
        Dim value As Double
        Dim adjs As String = String.Empty
        Dim rs2 As Microsoft.Office.Interop.Access.Dao.Recordset
        Dim k As Long
        Dim tc As String = String.Empty
        ' The header must be located first, because later steps read pcode, gross, paid and the
        ' adjustment fields from this current record.
        pms.Mytable1201.Index = "purchase1"
        tc = frmTIN.Text26.Text.ToString.Trim
        pms.Mytable1201.Seek("=", tc)
        Dim pno1 As Integer
        Dim pno2 As Integer
        Dim qty As Double

        If pms.Mytable1201.NoMatch = False Then
            ' The invoice and its detail tables go to the recycle routine before any totals are
            ' altered.
            Sk_ModDeleRec.SK_SendToRecycle(tc, "SNO", 0,
                                   "TRANSFERIN", "TRANSFERIN",
                                   "TRANSFERINDETAIL,TinReturnDetail",
                                   "Sno,Creditno", "Pno1", "batchno", "Qtybilled,QtyFree,qtyrepl", "0,1", "", "", "", "", "", "", "DEL")
            ' The party's credit drops by the invoice gross; for example, credit 5000 and gross
            ' 1200 leaves 3800.
            k = pms.Mytable1201.Fields("pcode").Value
            pms.Mytable3.Seek("=", k)
            If pms.Mytable3.NoMatch = False Then
                pms.Mytable3.Edit()
                pms.Mytable3.Fields("credit").Value = pms.Mytable3.Fields("credit").Value - pms.Mytable1201.Fields("gross").Value
                pms.Mytable3.Update()
            End If
            ' Type 8 adjustments tie this invoice to debit entries. Each amount is taken back off
            ' that debit's paid total, and the adjustment row is deleted.
            rs2 = pms.Db.OpenRecordset("select adjustvalue.* from adjustvalue where fromno ='" & tc.Trim.Replace("'", "''") & "' and type =8 order by orderby", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
            If rs2.RecordCount > 0 Then
                rs2.MoveFirst()
            End If
            While rs2.EOF = False
                adjs = rs2.Fields("tono").Value
                value = rs2.Fields("amount").Value
                mq = "update debit set paid=paid-" & value.ToString.Trim & " where creditno='" & adjs.Trim.Replace("'", "''") & "'"
                pms.Db.Execute(mq)
                rs2.Delete()
                rs2.MoveNext()
            End While
            ' With those adjustments undone, paid loses the adjusted amount; for example, paid 900
            ' with adjustment 400 becomes 500.
            pms.Mytable1201.Fields("paid").Value = pms.Mytable1201.Fields("paid").Value - pms.Mytable1201.Fields("adjustment").Value
            pms.Mytable1201.Fields("adjustment").Value = 0
            ' Type 9 adjustments are matched to voucher details by voucher number and the same
            ' party code k, then reversed the same way, and padjustment is taken off paid.
            rs2 = pms.Db.OpenRecordset("select adjustvalue.* from adjustvalue where fromno ='" & tc.Trim.Replace("'", "''") & "' and type =9 order by orderby", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
            If rs2.RecordCount > 0 Then
                rs2.MoveFirst()
            End If
            While rs2.EOF = False
                adjs = rs2.Fields("tono").Value
                value = rs2.Fields("amount").Value
                pc = pms.Mytable1201.Fields("pcode").Value
                mq = "update voucherdetail set paid=paid-" & value.ToString.Trim & " where mno='" & adjs.Trim.Replace("'", "''") & "' and pcode=" & k.ToString.Trim
                pms.Db.Execute(mq)
                rs2.Delete()
                rs2.MoveNext()
            End While
            pms.Mytable1201.Fields("paid").Value = pms.Mytable1201.Fields("paid").Value - pms.Mytable1201.Fields("padjustment").Value
            pms.Mytable1201.Fields("padjustment").Value = 0
        Else
            MsgBox("Invoice Not Found")
            Exit Sub
        End If
        ' Bill adjustment details for this invoice are deleted, and the returned text is shown on
        ' LabelAdj.
        frmTIN.LabelAdj.Text = SK_ModAdjustBillDAO.Sk_DeleteBillAdjDetailDAO(frmTIN.Text26.Text.ToString.Trim, SK_ModAdjustBill.ADJ_TYPE.ADJ_TIN, pms.Db)
        ' Challans converted into this transfer-in become convertible again: their flag and link
        ' are cleared, and the converted quantity on their TIN lines is zeroed.
        rs = pms.Db.OpenRecordset("select challan.* from challan where (convert_Tin=true and con_invTin ='" & tc.Trim.Replace("'", "''") & "')", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
        If rs.RecordCount > 0 Then
            rs.MoveFirst()
            While rs.EOF = False
                qtystr = rs.Fields("invno").Value
                fldvalue = "update challan set convert_tin=false, con_invTin=0 where sno='" & qtystr.Trim.Replace("'", "''") & "'"
                pms.Db.Execute(fldvalue)
                fldname = "update challandetail set convqty=0 where sno='" & qtystr.Trim.Replace("'", "''") & "' and ucase(con_invtype)='TIN'"
                pms.Db.Execute(fldname)
                rs.MoveNext()
            End While
        End If

        userLogProduct = New List(Of PmsUtl.UserLogModel)
        ' Each pass seeks the first detail row still carrying the invoice number and deletes it,
        ' so the next pass reaches the next row.
        For i = 1 To Val(frmTIN.Text20.Text)
            pms.Mytable1202.Index = "purchasedetail1"

            pms.Mytable1202.Seek("=", tc)
            If pms.Mytable1202.NoMatch = False Then
                userLogProduct.Add(New PmsUtl.UserLogModel(pms.Mytable1202.Fields("pno1").Value, pms.Mytable1202.Fields("batchno").Value, 0, pms.Mytable1202.Fields("discountper").Value, "D", pms.Mytable1202.Fields("ProductPos").Value))
                ' The stock quantity is billed plus free plus replacement; for example, 10 + 2 + 1
                ' = 13.
                qty = Val(pms.Mytable1202.Fields("qtybilled").Value.ToString)
                qty = Val(qty + pms.Mytable1202.Fields("qtyfree").Value.ToString)
                qty = Val(qty + pms.Mytable1202.Fields("qtyrepl").Value.ToString)
                pno1 = pms.Mytable1202.Fields("pno1").Value
                pno2 = pms.Mytable1202.Fields("pno2").Value
                batchno = pms.Mytable1202.Fields("batchno").Value

                If Trim(pms.Mytable1202.Fields("godownname").Value.ToString) <> "" Then
                    ' Godown stock is adjusted only for rows that name a godown.
                    PmsUtl.asUpdateGodownStockFromInvoice(pms.Mytable1202.Fields("godownname").Value.ToString.Trim, pno1, batchno.Trim, CDbl(qty), 2)
                End If
                pms.Mytable1202.Delete()
            End If
            ' Main stock for the product and batch is reduced by the same total.
            mq = "update  stock set quantity=quantity-" & qty.ToString.Trim & " " &
                    "where pno1=" & pno1.ToString.Trim & " and " &
                    "batchno='" & batchno.Trim.Replace("'", "''") & "'"
            pms.Db.Execute(mq)
            ' When an order number is present, the quantity is released back to that purchase
            ' order.
            If frmTIN.TextOrd.Text.ToString.Trim <> "" Then
                PmsReleasePurOrderQty(frmTIN.TextOrd.Text, pno1, qty)
            End If
        Next i
        ' The header is removed only after its details. Tax details of type 4 for the same number
        ' are deleted next, followed by TinReturnAdd and the multi-unit cleanup.
        pms.Mytable1201.Delete()
        asDeleteVatTaxDetails(4, Trim(frmTIN.Text26.Text))
        TinReturnAdd(frmTIN)
        Dim clsMultiUnit_MH = New pmsClsMultiUnit_UC
        clsMultiUnit_MH.dmDeleteMultiUnit(frmTIN.dtMUnitTIN, frmTIN.Text26.Text, 3201, 2)

        batchno = Nothing
        i = Nothing
        fldname = Nothing
        fldvalue = Nothing
        qtystr = Nothing
        rs = Nothing
        pc = Nothing
        mq = Nothing
        value = Nothing
        adjs = Nothing
        rs2 = Nothing
        k = Nothing
        tc = Nothing
        pno1 = Nothing
        pno2 = Nothing
        qty = Nothing
    End Sub

End Module
