' Deletes a saved transfer-out invoice and reverses what it did to stock, the party account,
' packing slips and related records. The header row in transferout is read first: any linked
' quotation is released, the invoice goes to the recycle routine, the party debit is reduced, bill
' adjustments are cleared and linked packing slips are unlinked before the header is deleted. Each
' detail row is then deleted after its quantity is put back into stock, either directly (with
' godown stock too) or through packing-slip conversion quantities. In modify mode the matching
' return rows are reversed and deleted, and order release, tax breakup, godown checks and
' multi-unit records follow.
Imports Microsoft.Office.Interop.Access
Imports PmsUtl

Partial Module Module1101
	''' <summary>
	''' The invoice number comes from asFrm.Text5 and the party from asFrm.TextParty. userLogProduct
	''' is always replaced with a new list holding one "D" entry per detail row. frmReturnForm is
	''' late-bound and is read only when InvType is "TOUT", where it must expose dtMUnitF5 and
	''' LblInvNo.
	''' </summary>
	Public Sub TransferOutDelete(ByRef asFrm As Form1101, Optional ByVal frmReturnForm As Object = Nothing, Optional ByRef InvType As String = "TOUT", Optional ByRef userLogProduct As List(Of UserLogModel) = Nothing)
		' The handler at ReportError only resumes, so a statement that raises an error is skipped
		' and the steps after it still run.
		On Error GoTo ReportError
        Dim Tcode As String = String.Empty
        Dim rno, rs1, rs As Dao.Recordset
        Dim qstr As String = String.Empty
        Dim sqlstring As String = String.Empty
        Dim sqlstring2 As String = String.Empty
        Dim jsql As String = String.Empty
        Dim qsql As String = String.Empty
        Dim rate As Double
        Dim rc As Integer
        Dim lastsp As Integer
        Dim objid As Integer
        Dim Tcode1 As String = String.Empty
        Dim GI As Integer
        Dim t1 As Integer
        Dim PCODE As Integer
        Dim O_INVNO As String = String.Empty
        Dim V_Q As String = String.Empty
        Dim q_V As String = String.Empty
        Dim vousql As String = String.Empty
        Dim batchCode As String = String.Empty
        Dim TGltr1 As String = String.Empty
        Dim rsInv As String = String.Empty
        Dim rsTemp As Dao.Recordset
        Dim gtr As Double
        Dim inv_str As String = String.Empty
        Dim sb As New System.Text.StringBuilder

        inv_str = asFrm.Text5.Text.Trim
        Dim qSqlTrans As String = String.Empty
        ' Doubling quotes keeps an apostrophe in the invoice number inside the SQL literal: A'1
        ' becomes 'A''1'.
        qSqlTrans = "select * from transferout where invno ='" & inv_str.Replace("'", "''") & "'"
        Dim rsStock As Dao.Recordset
        rsStock = Db.OpenRecordset(qSqlTrans, Dao.RecordsetTypeEnum.dbOpenDynaset)
        Dim nTrans As Integer
        nTrans = 0
        ' A DAO dynaset's RecordCount reflects only the records reached so far, so it is used here
        ' just as an empty or non-empty test.
        nTrans = rsStock.RecordCount
        Dim strNewPCode As String = String.Empty
        strNewPCode = ""
        If nTrans > 0 Then
            rsStock.MoveFirst()
            If Not IsDBNull(rsStock.Fields("quotationno").Value) Then
                strNewPCode = rsStock.Fields("quotationno").Value
                ' Only quotation rows whose conversion is marked TOUT, under the quotation number
                ' stored on this header, lose their conversion markers.
                sqlstring2 = "Update quotation set convertedtype='', convertedinvno='' where convertedtype='TOUT' AND INVNO='" & strNewPCode.Replace("'", "''") & "'"
                Db.Execute(sqlstring2)
            End If

            ' This runs while the header and detail rows still exist. It passes the header table,
            ' both detail tables with their key columns, the product, batch and quantity columns,
            ' and the "DEL" mode.
            SK_SendToRecycle(inv_str, "INVNO", 0, "transferout", "TOUT", "transferoutdetail,toutreturndetail", "Invno,Creditno", "Pno1", "batchno", "quantity,freequantity,repqty,quantityfree", "1,0", "", "", "", "", "", "", "DEL")
            ' The party's debit is reduced by the header's gross. Seek uses whatever index
            ' Mytable3 already has, because no index is set here.
            Mytable3.Seek("=", rsStock.Fields("pcode").Value)
            Mytable3.Edit()
            Mytable3.Fields("debit").Value = Mytable3.Fields("debit").Value - rsStock.Fields("gross").Value
            Mytable3.Update()
            rsStock.Edit()
            rsStock.Fields("paid").Value = rsStock.Fields("paid").Value - rsStock.Fields("adjustment").Value
            ' The routine removes the bill adjustments for this invoice, and the text it returns
            ' is shown in LabelAdj.
            asFrm.LabelAdj.Text = SK_DeleteBillAdjDetailDAO(asFrm.Text5.Text.Trim, SK_ModAdjustBill.ADJ_TYPE.ADJ_TOUT, Db)
            GI = 0
            ' This finds the packing slips marked as converted into this invoice.
            qsql = "select pack.* from pack where (convert_Tout=True And con_invTout ='" & inv_str.Trim.Replace("'", "''") & "')"
            rsTemp = Db.OpenRecordset(qsql, Dao.RecordsetTypeEnum.dbOpenDynaset)
            If rsTemp.RecordCount > 0 Then
                rsTemp.MoveFirst()
                While Not rsTemp.EOF
                    If IsDBNull(rsTemp.Fields("invno").Value) Then
                        rsInv = ""
                    Else
                        rsInv = rsTemp.Fields("invno").Value
                    End If
                    GI = GI + 1
                    ' The packing-slip link is cleared here only when PmsIxvalinEnt is False.
                    ' When it is True, convqty is reduced line by line in the detail loop instead.
                    If PmsIxvalinEnt = False Then
                        TGltr1 = "update pack set convert_Tout=false, con_invTout='' where invno='" & rsInv.Trim.Replace("'", "''") & "'"
                        Db.Execute(TGltr1)
                        TGltr1 = "update packdetail set convqty=0, Conv_Inv='', Conv_InvType='' ,EntryType = 0 where invno='" & rsInv.Trim.Replace("'", "''") & "'"
                        Db.Execute(TGltr1)
                    End If
                    rsTemp.MoveNext()
                End While
            End If
            ' The header is deleted last because the steps above read its pcode, gross, adjustment
            ' and quotationno fields.
            rsStock.Delete()

        End If

        qstr = asFrm.TextParty.Text
        ' When the party is empty the method stops here. The header changes above have already
        ' been executed, and the detail rows are left untouched.
        If qstr = "" Then
            MsgBox("Party Not Found")
            Exit Sub
        End If

        Sk_TypeMaxnoForSale(asFrm.Text5.Text, asFrm.cmbSeriesName.Text, asFrm.Text6.Text, "TOUT")
        userLogProduct = New List(Of UserLogModel)
        ' The party id is the text after the last space. For "ABC TRADERS 42", LastIndexOf gives
        ' 11, the substring from 12 is "42", and objid is 42. With no space, the whole text is
        ' used.
        lastsp = qstr.LastIndexOf(" ") + 1
        objid = qstr.Substring(lastsp)
        Mytable2.Index = "stock1"

        jsql = "select * from transferoutdetail where invno = '" & inv_str.Replace("'", "''") & "'"
        rs = Db.OpenRecordset(jsql, Dao.RecordsetTypeEnum.dbOpenDynaset)
        Dim cnt As Integer
        cnt = 0
        cnt = rs.RecordCount

        Dim storequery As String = String.Empty
        Dim reconvert_Tout As Integer
        Dim intpack As Integer

        If cnt > 0 Then
            rs.MoveFirst()
            While Not rs.EOF
                ' One log entry is added for each detail row, before the row is deleted.
                userLogProduct.Add(New UserLogModel(rs.Fields("pno1").Value, rs.Fields("batchno").Value, rs.Fields("rate").Value, rs.Fields("discount").Value, "D", rs.Fields("ProductPos").Value))

                ' Val gives 0 for an empty packno or one that doesn't start with a digit, so such
                ' rows take the direct stock path.
                intpack = Val(rs.Fields("packno").Value)
                If Not IsDBNull(rs.Fields("quantity").Value) Then
                    ' rate is the full quantity to restore, with a null field counted as 0. For
                    ' example, quantity 10, free 2 and rep null give 12.
                    rate = rs.Fields("quantity").Value
                Else
                    rate = 0
                End If
                If Not IsDBNull(rs.Fields("freequantity").Value) Then
                    rate = rate + rs.Fields("freequantity").Value
                Else
                End If
                If Not IsDBNull(rs.Fields("repqty").Value) Then
                    rate = rate + rs.Fields("repqty").Value
                Else
                End If
                If Not IsDBNull(rs.Fields("pno1").Value) Then
                    rc = rs.Fields("pno1").Value
                Else
                    rc = 0
                End If
                If Not IsDBNull(rs.Fields("pno2").Value) Then
                    t1 = rs.Fields("pno2").Value
                Else
                    t1 = 0
                End If
                If Not IsDBNull(rs.Fields("batchno").Value) Then
                    batchCode = rs.Fields("batchno").Value
                Else
                    batchCode = ""
                End If
                ' Rows with a godown are queued as "pno1|PMS|batch" so that godown stock can be
                ' re-verified after the loop.
                If rs.Fields("godownname").Value.ToString.Trim <> "" Then
                    sb.Append(rc & "|PMS|" & batchCode & vbCrLf)
                End If
                If intpack = 0 Then
                    ' A row that did not come from a packing slip gets its full quantity added
                    ' back to the stock row for that product and batch.
                    Tcode1 = "update  stock set quantity=quantity+" & rate.ToString.Trim & " where pno1=" & rc.ToString.Trim & " and batchno='" & batchCode.Trim.Replace("'", "''") & "'"
                    Db.Execute(Tcode1)
                    If rs.Fields("godownname").Value.ToString.Trim <> "" Then
                        Dim n_MRP As Double = 0
                        If Not IsDBNull(rs.Fields("mrp").Value) Then
                            n_MRP = Val(rs.Fields("mrp").Value)
                        End If
                        asUpdateGodownStockFromInvoice(rs.Fields("godownname").Value.ToString.Trim, rc, batchCode.Trim, rate, 1, n_MRP, "")
                    End If
                Else
                    If PmsIxvalinEnt = True Then
                        ' This path matches packdetail by slip number, TOUT type, product and
                        ' batch, whatever conv_inv holds, because the slip was not unlinked above.
                        storequery = "Select quantity+freequantity+repqty as tot, convqty from packdetail " & " where invno='" + rs.Fields("packno").Value.ToString.Replace("'", "''") + "' and Conv_Invtype='TOUT' and pno1=" & rs.Fields("pno1").Value & " and batchno='" & batchCode.Replace("'", "''") & "'"
                        rs1 = Db.OpenRecordset(storequery, Dao.RecordsetTypeEnum.dbOpenDynaset)
                        reconvert_Tout = 0
                        reconvert_Tout = rs1.RecordCount
                        If reconvert_Tout > 0 Then
                            ' Only when a matching slip line exists are stock and convqty changed,
                            ' both by the same rate, so the two stay in step.
                            Tcode1 = "update  stock Set quantity=quantity+" & rate & " where pno1=" & rc.ToString.Trim & " And batchno='" & batchCode.Trim.Replace("'", "''") & "'"
                            Db.Execute(Tcode1)
                            sqlstring = "update packdetail set convqty=convqty- " & rate & " where invno='" + rs.Fields("packno").Value.ToString.Replace("'", "''") + ("' and  Conv_Invtype='TOUT' and " & vbCrLf & "                            pno1=") & rs.Fields("pno1").Value & " and batchno='" & batchCode.Replace("'", "''") & "'"
                            Db.Execute(sqlstring)
                        End If

                    Else
                        ' This path also requires conv_inv to equal this invoice.
                        storequery = "Select quantity+freequantity+repqty as tot, convqty from packdetail " & " where invno='" + rs.Fields("packno").Value.ToString.Replace("'", "''") + "' and conv_inv='" & rs.Fields("invno").Value.ToString.Replace("'", "''") & "' and Conv_Invtype='TOUT' and pno1=" & rs.Fields("pno1").Value & " and batchno='" & batchCode.Replace("'", "''") & "'"
                        rs1 = Db.OpenRecordset(storequery, Dao.RecordsetTypeEnum.dbOpenDynaset)
                        reconvert_Tout = 0
                        reconvert_Tout = rs1.RecordCount
                        If reconvert_Tout > 0 Then
                            ' gtr is the invoiced total minus the slip's converted quantity, read
                            ' from the first matching slip line. With an invoiced 10 and convqty
                            ' 4, gtr is 6 and stock rises by 6. With convqty 12, gtr is -2 and is
                            ' recomputed as 2, so stock falls by 2. When the two are equal, gtr is
                            ' 0 and stock is unchanged.
                            gtr = rs.Fields("quantity").Value + rs.Fields("freequantity").Value + rs.Fields("repqty").Value - rs1.Fields("convqty").Value
                            If gtr <= 0 Then
                                gtr = rs1.Fields("convqty").Value - (rs.Fields("quantity").Value + rs.Fields("freequantity").Value + rs.Fields("repqty").Value)
                                Tcode1 = "update  stock set quantity=quantity-" & gtr & " where pno1=" & rc.ToString.Trim & " and batchno='" & batchCode.Trim.Replace("'", "''") & "'"
                                Db.Execute(Tcode1)
                                ' In both branches the slip line's conversion is cleared entirely,
                                ' so it can be converted again.
                                sqlstring = "update packdetail set convqty=0,conv_Inv='',conv_InvType='' where invno='" + rs.Fields("packno").Value.ToString.Replace("'", "''") + "' and conv_inv='" & rs.Fields("invno").Value.ToString.Replace("'", "''") & "' and Conv_Invtype='TOUT' and pno1=" & rs.Fields("pno1").Value & " and batchno='" & batchCode.Replace("'", "''") & "'"
                                Db.Execute(sqlstring)
                            ElseIf gtr > 0 Then
                                Tcode1 = "update  stock set quantity=quantity+" & gtr & " where pno1=" & rc.ToString.Trim & " and batchno='" & batchCode.Trim.Replace("'", "''") & "'"
                                Db.Execute(Tcode1)
                                sqlstring = "update packdetail set convqty=0,conv_Inv='',conv_InvType='' where invno='" + rs.Fields("packno").Value.ToString.Replace("'", "''") + "' and conv_inv='" & rs.Fields("invno").Value.ToString.Replace("'", "''") & "' and Conv_Invtype='TOUT' and pno1=" & rs.Fields("pno1").Value & " and batchno='" & batchCode.Replace("'", "''") & "'"
                                Db.Execute(sqlstring)
                            End If
                        End If

                    End If

                End If

                ' After Delete, the current record is invalid until MoveNext moves on to the next
                ' row.
                rs.Delete()
                rs.MoveNext()
            End While
        End If

        rsStock = Nothing
        rs = Nothing
        Mytable330.Index = "creditdetail1"
        ' Return rows are reversed only when the form is in modify mode, as shown by the Command2
        ' caption.
        If asFrm.Command2.Text = "&Modify" Then
            O_INVNO = asFrm.Text5.Text.Trim
            Mytable330.Seek("=", O_INVNO)
            ' When no creditdetail row exists for the invoice number, no return rows are touched.
            If Mytable330.NoMatch Then
            Else

                V_Q = "select toutreturndetail.* from toutreturndetail where creditno ='" & O_INVNO.Trim.Replace("'", "''") & "'"
                rno = Db.OpenRecordset(V_Q, Dao.RecordsetTypeEnum.dbOpenDynaset)
                If rno.RecordCount > 0 Then
                    rno.MoveFirst()
                    Do While Not rno.EOF
                        ' Only rows with status "F" take stock back out, but every return row for
                        ' this credit number is deleted at the end of the loop.
                        If rno.Fields("status").Value = "F" Then
                            If Not IsDBNull(rno.Fields("pno1").Value) Then
                                PCODE = rno.Fields("pno1").Value
                            Else
                                PCODE = 0
                            End If
                            If Not IsDBNull(rno.Fields("batchno").Value) Then
                                Tcode = rno.Fields("batchno").Value
                            Else
                                Tcode = ""
                            End If
                            q_V = "select stock.* from stock where pno1 =" & PCODE.ToString.Trim & " and batchno ='" & Tcode.Trim.Replace("'", "''") & "'"
                            rsStock = Db.OpenRecordset(q_V, Dao.RecordsetTypeEnum.dbOpenDynaset)
                            If rsStock.RecordCount < 1 Then
                            Else
                                rsStock.Edit()
                                ' The returned quantity plus free quantity is subtracted from the
                                ' first stock row found for that product and batch. When no stock
                                ' row exists, nothing is adjusted.
                                rsStock.Fields("quantity").Value = rsStock.Fields("quantity").Value - (rno.Fields("quantity").Value + rno.Fields("quantityfree").Value)
                                rsStock.Update()
                            End If
                        End If
                        rno.Delete()
                        rno.MoveNext()
                    Loop
                End If
            End If

        End If

        Sk_SaveOrderReleseDetail_Grid(asFrm.TextOrd.Text, asFrm.ListGrid, 1)

        Dim rsParam As System.Data.DataRow()
        ' Tax breakup details are deleted only when the USETAXBREAK parameter exists and its first
        ' value is above 0.
        rsParam = KbModCommonForAll.GetParameter2DataTable("fieldname1='USETAXBREAK'", False, 0, False)
        If rsParam.Length > 0 Then
            If rsParam(0).Item("fieldvalue1") > 0 Then
                asDeleteVatTaxDetails(2, asFrm.Text5.Text)
            End If
        End If

        If sb.ToString.Trim <> "" Then
            ' Splitting on vbCrLf leaves an empty last item from the trailing newline, and the
            ' blank check below skips it. A product and batch queued twice is verified twice.
            Dim strarr As String() = Split(sb.ToString, vbCrLf)
            For Each item As String In strarr
                If item.Trim <> "" Then
                    ' Each queued line splits on "|PMS|" into the product number and the batch.
                    Call asVerifyStockGodown(Split(item, "|PMS|").GetValue(0), Split(item, "|PMS|").GetValue(1), False)
                End If
            Next
        End If

        Dim kk As New pmsClsMultiUnit_UC
        ' Multi-unit rows for this invoice are removed under the TOUT code. When InvType is
        ' "TOUT", the return form's rows are also removed under the transfer-out return code.
        kk.dmDeleteMultiUnit(asFrm.dtMUnitTout, asFrm.Text5.Text, PmsTransactionCodes.TOUT, 1, False)
        If InvType = "TOUT" Then
            ' With the default Nothing for frmReturnForm, this late-bound access raises an error,
            ' and the handler skips the statement.
            kk.dmDeleteMultiUnit(frmReturnForm.dtMUnitF5, frmReturnForm.LblInvNo.Text.Trim, PmsTransactionCodes.T_OUT_RETURN, 2, False)
        End If

        vousql = vbNullString
        storequery = vbNullString
        reconvert_Tout = Nothing
        gtr = Nothing
        rs1 = Nothing
        strNewPCode = vbNullString
        Tcode = vbNullString
        PCODE = Nothing
        rno = Nothing
        O_INVNO = vbNullString
        V_Q = vbNullString
        sqlstring = vbNullString
        Tcode1 = vbNullString
        batchCode = vbNullString
        q_V = vbNullString
        rate = Nothing
        cnt = Nothing
        objid = Nothing
        lastsp = Nothing
        qstr = vbNullString
        TGltr1 = vbNullString
        rsInv = vbNullString
        qsql = vbNullString
        intpack = Nothing
        vousql = vbNullString
        GI = Nothing
        jsql = vbNullString
        sqlstring2 = vbNullString
        nTrans = Nothing
        inv_str = vbNullString
        rc = Nothing
        t1 = Nothing
        qSqlTrans = vbNullString
        rsTemp = Nothing
        rsStock = Nothing
        rs = Nothing
        ' Exit Sub keeps normal flow from falling into the handler below.
        Exit Sub
ReportError:
        ' Execution continues with the statement after the one that failed.
        Resume Next
    End Sub

End Module
