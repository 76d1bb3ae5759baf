' Saves the stock transfer shown on the form passed as strans into the stocktransfer table,
' writing one record per filled grid row. In modify mode, the transfer's existing records are
' deleted first. Every product/batch pair that is deleted or inserted is collected in
' affectedTransfers. That set is passed to RefreshTransferStockBatches after the optional
' multi-unit step.
Option Strict Off
Option Explicit On

Imports pmsConversion
Partial Module Stra

    Sub AddRec(ByVal strans As Object, Optional ByRef userLogProduct As List(Of PmsUtl.UserLogModel) = Nothing)
        ' Any runtime error moves on to the next statement, so one failing field or row does not
        ' stop the remaining rows or the final refresh.
        On Error Resume Next
        Dim i As Integer, j As Integer, k As Integer, totrec As Integer, l As Integer, transfno As Integer

        Dim affectedTransfers As New Dictionary(Of Integer, HashSet(Of String))()
        ' The first positive UNLOADINGAC parameter fills txtlbdrpcode only when the box is zero or
        ' non-numeric, so a code the user entered is kept. With no such parameter, the box is
        ' forced to 0.
        Dim dr = KbModCommonForAll.GetParameter2DataTable("FieldName1='UNLOADINGAC' AND FieldValue1>0", False, 0, False)
        If dr.Length > 0 Then
            If Val(strans.txtlbdrpcode.Text) = 0 Then
                strans.txtlbdrpcode.Text = Val(dr(0)("FieldValue1").ToString)
            End If
        Else
            strans.txtlbdrpcode.Text = 0
        End If

        transfno = strans.TXTTNO.Text
        On Error Resume Next
        Dim rsTrans As New ADODB.Recordset
        Dim sSql As String, sSqlGetBatchDetails As String
        ' Old rows are deleted rather than updated. Their pno1/batchno pairs are remembered first,
        ' so batches dropped from the grid still get refreshed.
        If strans.Command2.Text = "&Modify" Then  'Delete all previous entries
            sSqlGetBatchDetails = String.Empty
            sSqlGetBatchDetails = "select stocktransfer.* from stocktransfer where transferno = " & transfno.ToString.Trim
            rsTrans.Open(sSqlGetBatchDetails, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)
            sSqlGetBatchDetails = Nothing
            If rsTrans.RecordCount > 0 Then rsTrans.MoveFirst()
            Do Until rsTrans.EOF
                Call RememberTransferStockBatch(affectedTransfers, rsTrans.Fields("pno1").Value, rsTrans.Fields("batchno").Value.ToString())
                rsTrans.Delete()
                rsTrans.MoveNext()
            Loop
            rsTrans.Close()
        End If

        sSql = String.Empty
        sSql = "select stocktransfer.* from stocktransfer where transferno = " & transfno.ToString.Trim
        rsTrans.Open(sSql, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)
        sSql = Nothing

        totrec = 0
        totrec = rsTrans.RecordCount
        k = strans.MSHFlexGrid1.Rows
        ' Because the parameter is ByRef, the caller's list is replaced and holds only rows saved
        ' in this call.
        userLogProduct = New List(Of PmsUtl.UserLogModel)

        ' Row 0 and the last grid row are never read; with Rows = 5, j runs from 1 to 3.
        For j = 1 To k - 2
            i = 0
            ' Val of column 5 gives the product number. A blank or non-numeric cell yields 0, so
            ' the row gets neither a record nor a log entry.
            If Val(strans.MSHFlexGrid1.TextMatrix(j, 5)) = 0 Then Continue For
            userLogProduct.Add(New PmsUtl.UserLogModel(Val(strans.MSHFlexGrid1.TextMatrix(j, 5)), CStr(strans.MSHFlexGrid1.TextMatrix(j, 1)), 0, 0, "N", CInt(strans.MSHFlexGrid1.TextMatrix(j, 7))))
            rsTrans.AddNew()
            ' These header values are copied onto every record of the transfer.
            rsTrans.Fields("TransferNo").Value = Val(transfno)
            rsTrans.Fields("sdate").Value = strans.MaskEdBox1.Text
            rsTrans.Fields("Charge").Value = Val(strans.txtcharge.Text)
            rsTrans.Fields("lrno").Value = Trim(strans.txtLorryNo.Text)
            rsTrans.Fields("DriverName").Value = Trim(strans.txtDrivername.Text)
            rsTrans.Fields("Remarks").Value = Trim(strans.txtRemarks.Text)
            rsTrans.Fields("driverNo").Value = Val(strans.txtpcode.Text)
            rsTrans.Fields("SalesManJrlNo").Value = strans.txtJrnlNo.Text
            rsTrans.Fields("lbcharge").Value = Val(strans.txtlbcharge.Text)
            rsTrans.Fields("lbdrpcode").Value = Val(strans.txtlbdrpcode.Text)
            rsTrans.Fields("lbJrlNo").Value = Val(strans.txtlbjrno.Text)
            rsTrans.Fields("lbtamt").Value = Val(strans.txtlbamt.Text)
            rsTrans.Fields("FareChargePerQty").Value = Trim(strans.txtFarechargeQty.Text)
            l = strans.MSHFlexGrid1.TextMatrix(j, i)
            i = i + 1
            ' The grid columns map as 1 batchno, 2 FromGno, 3 ToGno, 4 Quantity, 5 pno1, 6
            ' TotalFarechargeperqtyamt and 7 ProductPos.
            rsTrans.Fields("FromGno").Value = strans.MSHFlexGrid1.TextMatrix(j, 2)
            i = i + 1
            rsTrans.Fields("ToGno").Value = strans.MSHFlexGrid1.TextMatrix(j, 3)
            i = i + 1
            rsTrans.Fields("Quantity").Value = Val(strans.MSHFlexGrid1.TextMatrix(j, 4))
            i = i + 1
            rsTrans.Fields("pno1").Value = Val(strans.MSHFlexGrid1.TextMatrix(j, 5))
            i = i + 1
            rsTrans.Fields("batchno").Value = strans.MSHFlexGrid1.TextMatrix(j, 1)
            i = i + 1
            rsTrans.Fields("TotalFarechargeperqtyamt").Value = strans.MSHFlexGrid1.TextMatrix(j, 6)
            i = i + 1
            rsTrans.Fields("ProductPos").Value = strans.MSHFlexGrid1.TextMatrix(j, 7)
            rsTrans.Update()

            ' The dictionary's HashSet values hold each batch number at most once, even when a
            ' pair was both deleted and re-added.
            Call RememberTransferStockBatch(affectedTransfers, CInt(Val(strans.MSHFlexGrid1.TextMatrix(j, 5))), strans.MSHFlexGrid1.TextMatrix(j, 1))
        Next

        If pms.sectorId = 5 Or strans.useMultiUnit = 1 Then
            Dim clsMultiUnit As New pmsClsMultiUnit_UC
            ' The third argument is 0 when the button reads "&Accept" and 1 for any other caption,
            ' such as "&Modify".
            If strans.Command2.Text = "&Accept" Then
                clsMultiUnit.dmAcceptMultiUnitWithOutStockUpdate(strans.dtMUnitGdwTrnsfr, transfno, 0, 3901, 2)
            Else
                clsMultiUnit.dmAcceptMultiUnitWithOutStockUpdate(strans.dtMUnitGdwTrnsfr, transfno, 1, 3901, 2)
            End If
        End If


        If Not rsTrans Is Nothing Then rsTrans.Close()
        ' This runs last, so it covers the pairs from both the delete pass and the insert pass.
        Call RefreshTransferStockBatches(affectedTransfers)
        i = 0
        j = 0
        k = 0
        l = 0
        totrec = 0
        transfno = 0

    End Sub

End Module
