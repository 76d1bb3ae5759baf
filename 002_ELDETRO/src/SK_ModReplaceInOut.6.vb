' Deletes a replace-in voucher whose number is typed in Text1 of the form that is passed in, and
' reverses its effect on stock. Each detail row is first sent to the recycle store, then logged,
' reversed in stock and godown stock, and deleted. After that, the voucher's multi-unit entries
' and its header row are removed, and the form is refreshed. Callers get the logged products back
' through userLogProduct.
Imports System.Data.OleDb
Imports PmsEngToHinConverterNet4v2
Imports pmsUserRightsNet4v2


Partial Module SK_ModReplaceInOut

    ''' <summary>
    ''' Any list passed in userLogProduct is replaced by a new one, which gets one "D" entry for
    ''' each detail row read.
    ''' </summary>
    Public Sub SK_DeleteReplaceInSno(ByVal SK_FrmReplaceInOut As SK_FrmReplaceInOut, Optional ByRef userLogProduct As List(Of PmsUtl.UserLogModel) = Nothing)
        On Error Resume Next
        Dim tempString As String = String.Empty
        Dim tempQuantity, tempQuantitFree, tempReplaceInQuantity As Double
        Dim tempDelete As Integer
        Dim TmpSno As Integer
        Dim tempBatchNo As String = String.Empty

        userLogProduct = New List(Of PmsUtl.UserLogModel)

        Dim SK_FrmReplaceInOutClass As SK_FrmReplaceInOut = SK_FrmReplaceInOut

        Dim SK_RsDeleRec As New ADODB.Recordset
        ' Rows are matched on the numeric value of creditno, and single quotes in the typed number
        ' are doubled before it is placed in the query.
        SK_RsDeleRec.Open("Select * From Replaceindetail where val(creditno) = '" & Replace(SK_FrmReplaceInOutClass.Text1.Text, "'", "''") & "'", G_Con, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        tempDelete = SK_RsDeleRec.RecordCount
        If tempDelete > 0 Then         'sno and field value
            TmpSno = CInt(Val(SK_FrmReplaceInOutClass.Text1.Text))
            ' This runs while the detail rows still exist, so the recycle copy is taken before the
            ' loop deletes them.
            SK_SendToRecycle(TmpSno, "creditno", 1, "replacein", "REPLACEIN", "replaceindetail", "creditno", "Pno1", "batchno", "quantity,quantityfree", "0,1", "", "", "", "", "", "", "DEL")
            While Not SK_RsDeleRec.EOF  'delete all rec with particular sno
                userLogProduct.Add(New PmsUtl.UserLogModel(SK_RsDeleRec.Fields("Pno1").Value, SK_RsDeleRec.Fields("Batchno").Value, SK_RsDeleRec.Fields("rate1").Value, SK_RsDeleRec.Fields("discount").Value, "D", SK_RsDeleRec.Fields("ProductPos").Value))
                If Not IsDBNull(SK_RsDeleRec.Fields("Status").Value) Then 'check status for Sale or purchase 
                    ' Only rows with status "F" change stock. Rows with any other status, or a
                    ' null status, are only logged and deleted.
                    If SK_RsDeleRec.Fields("Status").Value = "F" Then        'if replace in 
                        ' TmpSno now holds the product number (Pno1), not the voucher number.
                        TmpSno = SK_RsDeleRec.Fields("Pno1").Value
                        If Not IsDBNull(SK_RsDeleRec.Fields("Batchno").Value) Then
                            tempBatchNo = SK_RsDeleRec.Fields("Batchno").Value
                        Else
                            tempBatchNo = ""
                        End If
                        tempReplaceInQuantity = Val((SK_RsDeleRec.Fields("Quantity").Value).ToString)
                        tempQuantitFree = Val((SK_RsDeleRec.Fields("quantityfree").Value).ToString)

                        ' Paid and free quantities are reversed together, for example 10 + 2 gives
                        ' 12.
                        tempQuantity = Val(tempReplaceInQuantity) + Val(tempQuantitFree)

                        If Not IsDBNull(SK_RsDeleRec.Fields("CompSupplierWise").Value) Then
                            ' If CompSupplierWise is true, the quantity is added back with godown
                            ' mode 3. Otherwise it is removed with mode 2. A null value leaves
                            ' stock unchanged.
                            If SK_RsDeleRec.Fields("CompSupplierWise").Value = True Then
                                Rk_AddToStockByPurchaseReturn(TmpSno, tempBatchNo, tempQuantity)
                                PmsUtl.asUpdateGodownStockFromInvoice(SK_RsDeleRec.Fields("godownname").Value.ToString(), TmpSno, tempBatchNo, tempQuantity, 3, 0, "")
                            Else
                                Sk_RemoveFromStock(TmpSno, tempBatchNo, tempQuantity)
                                PmsUtl.asUpdateGodownStockFromInvoice(SK_RsDeleRec.Fields("godownname").Value.ToString(), TmpSno, tempBatchNo, tempQuantity, 2, 0, "")
                            End If
                        End If
                    End If
                End If
                ' The current row is deleted before MoveNext, so every matched detail row is
                ' removed.
                SK_RsDeleRec.Delete(ADODB.AffectEnum.adAffectCurrent)
                SK_RsDeleRec.MoveNext()
            End While
        End If
        SK_RsDeleRec.Close()
        Dim cls As New pmsClsMultiUnit_UC
        cls.dmDeleteMultiUnit(SK_FrmReplaceInOutClass.dtMUnitrplinoutIn, SK_FrmReplaceInOutClass.Text1.Text, 3401, 2, False)
        SK_RsDeleRec.Open("Select * From Replacein where val(creditno) = '" & Replace(SK_FrmReplaceInOutClass.Text1.Text, "'", "''") & "'", G_Con, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        tempDelete = SK_RsDeleRec.RecordCount
        If tempDelete > 0 Then             'delete the header record
            ' Only the row the cursor is on, the first matching header row, is deleted.
            SK_RsDeleRec.Delete(ADODB.AffectEnum.adAffectCurrent)
        End If
        SK_RsDeleRec.Close()
        tempString = SK_FrmReplaceInOutClass.Text1.Text
        ' Clearing Text1 and then restoring it raises its change event twice, and the box ends up
        ' holding the same number.
        SK_FrmReplaceInOutClass.Text1.Text = ""
        SK_FrmReplaceInOutClass.Text1.Text = tempString
        SK_FrmReplaceInOutClass.Text26.Focus()
        SK_FrmReplaceInOutClass = Nothing
        tempString = Nothing
        tempQuantity = 0
        tempQuantitFree = 0
        tempReplaceInQuantity = 0
        tempDelete = 0
        tempBatchNo = Nothing
        SK_RsDeleRec = Nothing
        TmpSno = 0
    End Sub
End Module
