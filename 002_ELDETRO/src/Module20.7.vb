' Renames product batch numbers across the stock and transaction tables, deletes product records,
' and reads integer flags and counters from the parameter2 settings table.
' RkProductBatchModifyDuplicateExists reports whether a new batch already exists for a product in
' stock or prodstockopening. rKModifyBatchUpdate rewrites the old batch to the new one in every
' listed table and does not repeat that check. Product deletion takes opening stock back out of
' stock and godown stock, then removes the product's rows and the record found through
' pms.Mytable8. Every routine uses an On Error GoTo handler, so failures end in a message box or a
' fallback return value instead of an exception.
Option Strict Off
Option Explicit On

Imports Microsoft.Office.Interop
Imports ADODB
Partial Module Module20

    ''' <summary>
    ''' Replaces batch number tx1 with ModifyBatch for product pno in each table below, one Execute
    ''' per table, through the same pms.Db connection. Success returns an empty string. If any
    ''' statement fails, control jumps to Err_: tables already updated keep the new batch, later
    ''' ones keep the old batch, and the function returns Nothing after the message box.
    ''' </summary>
    Function rKModifyBatchUpdate(ByVal pno As Long, ByVal ModifyBatch As String, ByVal tx1 As String) As String

        On Error GoTo Err_


        Dim rs As ADODB.Recordset
        Dim tmpsql As String = String.Empty
        Dim Updatesql As String = String.Empty
        Dim ModifyBatchnoForQuery As String = String.Empty
        Dim OldbatchNoForQuery As String = String.Empty
        Dim holdbatchno As String = String.Empty

        ' Turns the Long into text and back again, which Option Strict Off allows, so the numeric
        ' value is unchanged.
        pno = pno.ToString.Trim

        ' Single quotes are doubled so they sit inside the SQL literals below; batch A'1 is
        ' written as A''1.
        ModifyBatch = Replace(ModifyBatch, "'", "''")
        tx1 = tx1.Replace("'", "''")

        'Formula
        Updatesql = ""
        ' Only rows whose product number matches and whose stored batchno equals the trimmed old
        ' batch exactly are changed. ModifyBatch is stored untrimmed, while tx1 is trimmed only in
        ' the match.
        Updatesql = "update stock set batchno='" & ModifyBatch & "' where pno1=" & pno.ToString.Trim & " and batchno='" & tx1.Trim & "'"
        pms.Db.Execute(Updatesql)

        'HoldDetail
        Updatesql = ""
        Updatesql = "update holddetail set batchno='" & ModifyBatch & "' where pno1=" & pno.ToString.Trim & " and batchno='" & tx1.Trim & "'"
        pms.Db.Execute(Updatesql)

        'SaleDetail
        Updatesql = ""
        Updatesql = "update saledetail set batchno='" & ModifyBatch & "' where pno1=" & pno.ToString.Trim & " and batchno='" & tx1.Trim & "'"
        pms.Db.Execute(Updatesql)

        'TransferoutDetail

        Updatesql = ""
        Updatesql = "update transferoutdetail set batchno='" & ModifyBatch & "' where pno1=" & pno.ToString.Trim & " and batchno='" & tx1.Trim & "'"
        pms.Db.Execute(Updatesql)


        'ReplaceOutDetail
        Updatesql = ""
        Updatesql = "update replaceoutdetail set batchno='" & ModifyBatch & "' where pno1=" & pno.ToString.Trim & " and batchno='" & tx1.Trim & "'"
        pms.Db.Execute(Updatesql)


        'sampledetail
        Updatesql = ""
        Updatesql = "update sampledetail set batchno='" & ModifyBatch & "' where pno1=" & pno.ToString.Trim & " and batchno='" & tx1.Trim & "'"
        pms.Db.Execute(Updatesql)

        'debitdetail
        Updatesql = ""
        Updatesql = "update debitdetail set batchno='" & ModifyBatch & "' where pno1=" & pno.ToString.Trim & " and batchno='" & tx1.Trim & "'"
        pms.Db.Execute(Updatesql)

        'breakagedetail
        Updatesql = ""
        Updatesql = "update breakagedetail set batchno='" & ModifyBatch & "' where pno1=" & pno.ToString.Trim & " and batchno='" & tx1.Trim & "'"
        pms.Db.Execute(Updatesql)


        'PurchaseDetail
        Updatesql = ""
        Updatesql = "update purchasedetail set batchno='" & ModifyBatch & "' where pno1=" & pno.ToString.Trim & " and batchno='" & tx1.Trim & "'"
        pms.Db.Execute(Updatesql)

        'TransferIndetail
        Updatesql = ""
        Updatesql = "update transferindetail set batchno='" & ModifyBatch & "' where pno1=" & pno.ToString.Trim & " and batchno='" & tx1.Trim & "'"
        pms.Db.Execute(Updatesql)

        'ReplaceIndetail
        Updatesql = ""
        Updatesql = "update replaceindetail set batchno='" & ModifyBatch & "' where pno1=" & pno.ToString.Trim & " and batchno='" & tx1.Trim & "'"
        pms.Db.Execute(Updatesql)

        'CreditDetail
        Updatesql = ""
        Updatesql = "update creditdetail set batchno='" & ModifyBatch & "' where pno1=" & pno.ToString.Trim & " and batchno='" & tx1.Trim & "'"
        pms.Db.Execute(Updatesql)


        'SurplusDetail
        Updatesql = ""
        Updatesql = "update surplusdetail set batchno='" & ModifyBatch & "' where pno1=" & pno.ToString.Trim & " and batchno='" & tx1.Trim & "'"
        pms.Db.Execute(Updatesql)

        'Godown modify batch updation

        'ReleaseDetail
        Updatesql = ""
        Updatesql = "update releasedetail set batchno='" & ModifyBatch & "' where pno1=" & pno.ToString.Trim & " and batchno='" & tx1.Trim & "'"
        pms.Db.Execute(Updatesql)

        'Shortagedetail

        Updatesql = ""
        Updatesql = "update shortagedetail set batchno='" & ModifyBatch & "' where pno1=" & pno.ToString.Trim & " and batchno='" & tx1.Trim & "'"
        pms.Db.Execute(Updatesql)

        'packdetail 

        Updatesql = ""
        Updatesql = "update packdetail set batchno='" & ModifyBatch & "' where pno1=" & pno.ToString.Trim & " and batchno='" & tx1.Trim & "'"
        pms.Db.Execute(Updatesql)

        'challandetail
        Updatesql = ""
        Updatesql = "update challandetail set batchno='" & ModifyBatch & "' where pno1=" & pno.ToString.Trim & " and batchno='" & tx1.Trim & "'"
        pms.Db.Execute(Updatesql)

        'SalesReturn
        Updatesql = ""
        Updatesql = "update salesreturndetail set batchno='" & ModifyBatch & "' where pno1=" & pno.ToString.Trim & " and batchno='" & tx1.Trim & "'"
        pms.Db.Execute(Updatesql)

        'ToutReturnDetail
        Updatesql = ""
        Updatesql = "update toutreturndetail set batchno='" & ModifyBatch & "' where pno1=" & pno.ToString.Trim & " and batchno='" & tx1.Trim & "'"
        pms.Db.Execute(Updatesql)
        'PurReturnDetail
        Updatesql = ""
        Updatesql = "update purreturndetail set batchno='" & ModifyBatch & "' where pno1=" & pno.ToString.Trim & " and batchno='" & tx1.Trim & "'"
        pms.Db.Execute(Updatesql)

        'TinReturnDetail
        Updatesql = ""
        Updatesql = "update tinreturndetail set batchno='" & ModifyBatch & "' where pno1=" & pno.ToString.Trim & " and batchno='" & tx1.Trim & "'"
        pms.Db.Execute(Updatesql)

        'ProcessingINdetail

        Updatesql = ""
        ' The processing tables key the product as inpno1 and outpno1 rather than pno1, so the
        ' same pno is matched against those columns.
        Updatesql = "update processingindetail set batchno='" & ModifyBatch & "' where inpno1=" & pno.ToString.Trim & " and batchno='" & tx1.Trim & "'"
        pms.Db.Execute(Updatesql)

        Updatesql = ""
        Updatesql = "update processingoutdetail set batchno='" & ModifyBatch & "' where outpno1=" & pno.ToString.Trim & " and batchno='" & tx1.Trim & "'"
        pms.Db.Execute(Updatesql)

        'QuotationDEtauls

        Updatesql = ""
        Updatesql = "update quotationDetail set batchno='" & ModifyBatch & "' where pno1=" & pno.ToString.Trim & " and batchno='" & tx1.Trim & "'"
        pms.Db.Execute(Updatesql)

        'update batchno prodstockopening
        Updatesql = ""
        Updatesql = "update prodstockopening set batchno='" & ModifyBatch & "' where pno1=" & pno.ToString.Trim & " and batchno='" & tx1.Trim & "'"
        pms.Db.Execute(Updatesql)


        Updatesql = ""
        Updatesql = "update stocktransfer set batchno='" & ModifyBatch & "' where pno1=" & pno.ToString.Trim & " and batchno='" & tx1.Trim & "'"
        pms.Db.Execute(Updatesql)

        Updatesql = ""
        Updatesql = "update stockgodown set batchno='" & ModifyBatch & "' where pno1=" & pno.ToString.Trim & " and batchno='" & tx1.Trim & "'"
        pms.Db.Execute(Updatesql)

        Updatesql = ""
        Updatesql = "update PackReturnDetail set batchno='" & ModifyBatch & "' where pno1=" & pno.ToString.Trim & " and batchno='" & tx1.Trim & "'"
        pms.Db.Execute(Updatesql)

        Updatesql = ""
        Updatesql = "update QuotReturnDetail set batchno='" & ModifyBatch & "' where pno1=" & pno.ToString.Trim & " and batchno='" & tx1.Trim & "'"
        pms.Db.Execute(Updatesql)

        'orderdetail
        Updatesql = ""
        Updatesql = "update orderdetail set batchno='" & ModifyBatch & "' where pno1=" & pno.ToString.Trim & " and batchno='" & tx1.Trim & "'"
        pms.Db.Execute(Updatesql)

        'OrderIndetail
        Updatesql = ""
        Updatesql = "update OrderIndetail set batchno='" & ModifyBatch & "' where pno1=" & pno.ToString.Trim & " and batchno='" & tx1.Trim & "'"
        pms.Db.Execute(Updatesql)

        'companyorderdetail
        Updatesql = ""
        Updatesql = "update companyorderdetail set batchno='" & ModifyBatch & "' where pno1=" & pno.ToString.Trim & " and batchno='" & tx1.Trim & "'"
        pms.Db.Execute(Updatesql)

        'PurchaseLabourDetail
        Updatesql = ""
        Updatesql = "update PurchaseLabourDetail set batchno='" & ModifyBatch & "' where pno1=" & pno.ToString.Trim & " and batchno='" & tx1.Trim & "'"
        pms.Db.Execute(Updatesql)

        Updatesql = ""
        Updatesql = "update purrevchargedetail set batchno='" & ModifyBatch & "' where pno1=" & pno.ToString.Trim & " and batchno='" & tx1.Trim & "'"
        pms.Db.Execute(Updatesql)

        ' Reaching this point means every statement above ran without raising an error.
        rKModifyBatchUpdate = ""

        rs = Nothing
        tmpsql = Nothing
        Updatesql = Nothing
        ModifyBatchnoForQuery = Nothing
        OldbatchNoForQuery = Nothing
        holdbatchno = Nothing

        Exit Function
Err_:
        MsgBox(Err.Description)
    End Function
    ''' <summary>
    ''' Reads the UPDATEEXISTBATCH setting. A missing row gives 0. FieldValue1 is converted
    ''' implicitly to Integer, so "1" gives 1, and a non-numeric value raises an error that the
    ''' handler also turns into 0.
    ''' </summary>
    Public Function RkCheckUpdateExistingBatch() As Integer
        On Error GoTo Err_

        Dim newValue As Integer = 0
        Dim CRvtprdDT As DataRow() = GetParameter2DataTable("FieldName1='UPDATEEXISTBATCH'", False, 0, False)

        If CRvtprdDT.Length > 0 Then
            newValue = CRvtprdDT(0)("FieldValue1").ToString
        End If

        RkCheckUpdateExistingBatch = newValue

        Exit Function
Err_:
        RkCheckUpdateExistingBatch = 0
    End Function
    ''' <summary>
    ''' Returns True when newBatch already belongs to product pno in stock, or in prodstockopening
    ''' if stock had no match. Both batches are trimmed before comparing. An empty new batch, or one
    ''' equal to the old batch, returns False without any query.
    ''' </summary>
    Public Function RkProductBatchModifyDuplicateExists(ByVal pno As Long, ByVal newBatch As String, ByVal oldBatch As String) As Boolean
        On Error GoTo Err_

        Dim rs As Microsoft.Office.Interop.Access.Dao.Recordset
        Dim tmpsql As String = String.Empty
        Dim ModifyBatchnoForQuery As String = String.Empty
        Dim oldBatchForQuery As String = String.Empty


        RkProductBatchModifyDuplicateExists = False

        ModifyBatchnoForQuery = newBatch.Trim.Replace("'", "''")
        oldBatchForQuery = oldBatch.Trim.Replace("'", "''")

        If ModifyBatchnoForQuery = "" Then
            Exit Function
        End If

        If ModifyBatchnoForQuery = oldBatchForQuery Then
            Exit Function
        End If

        'check ExistsTable
        tmpsql = "select count(*) as Cnt from stock where pno1=" & pno.ToString.Trim & " and Trim(batchno)='" & ModifyBatchnoForQuery & "' and Trim(batchno)<>'" & oldBatchForQuery & "'"
        ' The trailing Trim(batchno)<>old clause leaves out rows of the batch being renamed. The
        ' count query yields one row, and Val reads its Cnt, so 2 matching rows give True.
        rs = pms.Db.OpenRecordset(tmpsql, Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
        If rs.RecordCount > 0 Then
            If Val(rs.Fields("Cnt").Value.ToString) > 0 Then
                RkProductBatchModifyDuplicateExists = True
            End If
        End If
        If Not rs Is Nothing Then
            rs.Close()
        End If
        ' Stops after the first table that reports a duplicate, so prodstockopening is queried
        ' only when stock had none.
        If RkProductBatchModifyDuplicateExists = True Then
            Exit Function
        End If

        'check ExistsTable
        tmpsql = "select count(*) as Cnt from prodstockopening where pno1=" & pno.ToString.Trim & " and Trim(batchno)='" & ModifyBatchnoForQuery & "' and Trim(batchno)<>'" & oldBatchForQuery & "'"
        rs = pms.Db.OpenRecordset(tmpsql, Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
        If rs.RecordCount > 0 Then
            If Val(rs.Fields("Cnt").Value.ToString) > 0 Then
                RkProductBatchModifyDuplicateExists = True
            End If
        End If

        If Not rs Is Nothing Then
            rs.Close()
        End If

        rs = Nothing
        tmpsql = Nothing
        ModifyBatchnoForQuery = Nothing
        oldBatchForQuery = Nothing

        Exit Function
Err_:
        ' The function returns whatever was set before the failure: False, or True if the stock
        ' check had already matched.
        MsgBox(Err.Description)
    End Function

    ''' <summary>
    ''' Reads the BATCHANDQTYLOCK setting the same way as RkCheckUpdateExistingBatch: 0 when the row
    ''' is absent or its value cannot convert.
    ''' </summary>
    Public Function RkCheckBatchAndQtyLock() As Integer
        On Error GoTo Err_

        Dim newValue As Integer = 0
        Dim CRvtprdDT As DataRow() = GetParameter2DataTable("FieldName1='BATCHANDQTYLOCK'", False, 0, False)

        If CRvtprdDT.Length > 0 Then
            newValue = CRvtprdDT(0)("FieldValue1").ToString
        End If

        RkCheckBatchAndQtyLock = newValue

        Exit Function
Err_:
        RkCheckBatchAndQtyLock = 0
    End Function

    ''' <summary>
    ''' Reads the LOOSEPRODUCT setting. The missing-row and failed-conversion cases give 0, as in
    ''' the other flag readers.
    ''' </summary>
    Public Function RkChecklooseProduct() As Integer
        On Error GoTo Err_

        Dim newValue As Integer = 0
        Dim CRvtprdDT As DataRow() = GetParameter2DataTable("FieldName1='LOOSEPRODUCT'", False, 0, False)

        If CRvtprdDT.Length > 0 Then
            newValue = CRvtprdDT(0)("FieldValue1").ToString
        End If

        RkChecklooseProduct = newValue

        Exit Function
Err_:
        RkChecklooseProduct = 0
    End Function

    ''' <summary>
    ''' Deletes the product whose number is in rKfrm.Text7, after first removing its photograph.
    ''' When the product record exists, each opening-stock row is taken out of stock and godown
    ''' stock before the product's rows and record are removed. userLogProduct is replaced with a
    ''' new list holding one "D" entry per opening-stock row, which the caller receives through
    ''' ByRef.
    ''' </summary>
    Public Sub rKproductrecordeDelete(ByVal rKfrm As Form4, Optional ByRef userLogProduct As List(Of Pmsutl.UserLogModel) = Nothing)
        On Error GoTo Err_
        Dim pno As Integer
        Dim tmpsql As String = String.Empty
        Dim tmpbatch As String = String.Empty
        Dim pno1 As Integer
        Dim tmpQty As Double
        Dim UpdateSql As String = String.Empty
        Dim insertSql As String = String.Empty
        Dim selectSql As String = String.Empty
        Dim tmpsqld As String = String.Empty

        Call RkDeleteProductPhotographProductImg(rKfrm)

        ' Val turns a blank or non-numeric text box into 0, and that 0 is then used as the product
        ' number.
        pno = Val(rKfrm.Text7.Text)

        pms.Mytable8.Index = "Product1"
        ' Positions Mytable8 on the product using the Product1 index. NoMatch and the later Delete
        ' both depend on this seek.
        pms.Mytable8.Seek("=", pno)

        userLogProduct = New List(Of Pmsutl.UserLogModel)
        'delete recode from LevelProducts
        tmpsqld = "Delete * FROM LevelProducts Where Pno1=" & pno.ToString.Trim
        ' LevelProducts rows are removed before the NoMatch test, so this happens even when the
        ' product record is not found.
        pms.Db.Execute(tmpsqld)

        If pms.Mytable8.NoMatch = False Then
            'delete recod from prodcompdetail

            tmpsql = "delete * from prodcompdetail where pno=" & pno.ToString.Trim
            ' prodcompdetail keys the product as pno, not pno1.
            pms.Db.Execute(tmpsql)
            selectSql = "select batchno,pno1,quantity,quantityfree,godownname from prodstockopening where pno1 = " & pno.ToString.Trim
            pms.mytemp = pms.Db.OpenRecordset(selectSql, Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
            ' MoveFirst runs only when rows exist. With no rows EOF is already true and the loop
            ' is skipped.
            If pms.mytemp.RecordCount > 0 Then
                pms.mytemp.MoveFirst()
            End If
            Do While pms.mytemp.EOF = False
                userLogProduct.Add(New Pmsutl.UserLogModel(CType(pms.mytemp.Fields("pno1").Value, Long), CType(pms.mytemp.Fields("batchno").Value, String), 0, 0, "D", 0))
                'update stock
                If IsDBNull(pms.mytemp.Fields("batchno").Value) Then
                    tmpbatch = ""
                Else
                    tmpbatch = pms.mytemp.Fields("batchno").Value
                End If
                pno1 = CType(pms.mytemp.Fields("pno1").Value, Integer)
                ' Paid and free quantity are removed together; quantity 10 and quantityfree 2 take
                ' 12 from the matching stock batch.
                tmpQty = CType(pms.mytemp.Fields("quantity").Value + pms.mytemp.Fields("quantityfree").Value, Double)
                ' A Null batchno was mapped to "" above, so it matches stock rows whose batch is
                ' an empty string.
                UpdateSql = "update stock set quantity=quantity-" & tmpQty.ToString.Trim & " where pno1=" & pno1.ToString.Trim & " and batchno='" & tmpbatch.Trim.Replace("'", "''") & "'"
                pms.Db.Execute(UpdateSql)

                'Update Godown Stock if Godown Matained 
                If Trim(pms.mytemp.Fields("godownname").Value.ToString) <> "" Then
                    ' Runs only for rows that name a godown, passing that godown, the batch and
                    ' the same combined quantity with mode argument 2.
                    asUpdateGodownStockFromInvoice(pms.mytemp.Fields("godownname").Value.ToString.Trim, pno1, tmpbatch.Trim, tmpQty, 2, 0, "")
                End If
                pms.mytemp.MoveNext()
            Loop

            'delete from prdstockopening
            tmpsql = "delete * from prodstockopening where pno1=" & pno.ToString.Trim
            pms.Db.Execute(tmpsql)

            ' All stock rows for the product are deleted after the per-batch subtractions above.
            ' Of those adjustments, only the godown updates leave rows behind.
            tmpsqld = "delete * from stock where pno1 = " & pno.ToString.Trim
            pms.Db.Execute(tmpsqld)

            tmpsql = "delete * from ProductBillingOn where pno1=" & pno.ToString.Trim
            pms.Db.Execute(tmpsql)

            ' Deletes the current Mytable8 record, which is the one the earlier seek positioned
            ' on.
            pms.Mytable8.Delete()

            ' Mode 2 is passed to Sk_RefreshProdSelRsd for the deleted product number.
            Call Sk_RefreshProdSelRsd(pno, 2)
        Else
            MsgBox("Record not found")
        End If

        Exit Sub
Err_:
        MsgBox(Err.Description)
    End Sub
    ''' <summary>
    ''' Returns the modify counter for products, or for parties when tp is "PARTY". When onlyCheck
    ''' is False the counter is raised by 1 while it is below 3, so a stored 2 becomes 3 and returns
    ''' 3, and a stored 3 returns 3 with no write. A missing row is inserted with 1. On any error
    ''' the function returns 50.
    ''' </summary>
    Public Function asProductPartyModifyCounter(ByVal tp As String, Optional ByVal onlyCheck As Boolean = False) As Integer
        On Error GoTo Err_

        ' The OLE DB connection is created once from G_Con's connection string and kept in
        ' pms.G_OleCon for later calls.
        If pms.G_OleCon Is Nothing Then
            pms.G_OleCon = New OleDb.OleDbConnection
            pms.G_OleCon.ConnectionString = pms.G_Con.ConnectionString
            pms.G_OleCon.Open()
        End If

        Dim tblField1 As String = "FieldValue1"
        Dim fieldName As String = "PRD_MODCOUNTER"
        If tp = "PARTY" Then
            fieldName = "PARTY_MODCOUNTER"
        End If
        Dim rstString As String = String.Empty
        Dim newValue As Integer = 0

        Dim CRvtprdDT As DataRow() = KbModCommonForAll.GetParameter2DataTable("fieldname1='" & fieldName & "'", True, 0, False)

        ' Val reads a non-numeric stored value as 0, which then counts as below the limit.
        If CRvtprdDT.Length > 0 Then
            newValue = Val(CRvtprdDT(0)(tblField1).ToString)
            If newValue < 3 Then
                If onlyCheck = False Then
                    newValue = newValue + 1
                    rstString = "update parameter2 set fieldvalue1=" & newValue.ToString & " where fieldname1='" & fieldName & "'"
                End If
            End If
        Else
            ' The INSERT text is built even when onlyCheck is True, but it runs only when
            ' onlyCheck is False. A check on a missing row therefore returns 0 and writes nothing.
            rstString = "INSERT INTO PARAMETER2(FIELDNAME1,FIELDVALUE1)VALUES('" & fieldName & "',1)"
            If onlyCheck = False Then
                newValue = 1
            End If
        End If

        ' A stored value of 3 or more leaves rstString empty, so no statement runs and the stored
        ' value is returned unchanged.
        If onlyCheck = False Then
            If rstString <> "" Then
                Dim ocmd = New OleDb.OleDbCommand
                ocmd = New OleDb.OleDbCommand(rstString, pms.G_OleCon)
                Dim ReturnValue As Integer = 0
                ReturnValue = ocmd.ExecuteNonQuery()
                ocmd.Dispose()
            End If
        End If

        asProductPartyModifyCounter = newValue
        Exit Function
Err_:
        ' An error returns 50, which is above the limit of 3 that the increment respects.
        asProductPartyModifyCounter = 50
    End Function
    Public Sub getAllProductInDatatable()
        ' Passes Product with empty-string and Nothing arguments to JKProductThreadTsk and returns
        ' nothing.
        Call JKProductThreadTsk(Product, "", Nothing, "")
    End Sub


End Module
