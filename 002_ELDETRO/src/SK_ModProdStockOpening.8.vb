' Maintains Product records from the grid on the opening stock form. One routine writes a single
' field value to the Product record matching each grid row's product number in column 13. Another
' deletes one product and removes its grid row. A third checks whether the current row's
' first-column text, joined with the Text21 entry, already appears among the grid rows. Each
' database routine opens its own static, pessimistically locked ADODB recordset on the shared
' connection G_Con and closes it afterwards, and On Error Resume Next lets later steps run after a
' failing one.
Imports ADODB
Partial Module SK_ModProdStockOpening


    ''' <summary>
    ''' Walks every grid row below the header at row 0. A product number found in Product gets
    ''' FieldName set, and each row is handled independently.
    ''' </summary>
    Sub JK_ModifyProductAllRowsOfColumn(ByRef rKfrm As Object, ByVal FieldName As String, ByVal Fieldval As String)
        On Error Resume Next
        Dim Pno As Integer, Cnt As Integer, Row As Integer, sql As String = String.Empty, rsST As Recordset
        With rKfrm
            For Row = 1 To .MSHFlexGrid1.Rows - 1
                Pno = .MSHFlexGrid1.get_TextMatrix(Row, 13)
                rsST = New Recordset
                sql = "Select * From Product Where Val(Pno1) = '" & Pno & "'"
                rsST.Open(sql, G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockPessimistic)
                Cnt = rsST.RecordCount
                If Cnt > 0 Then
                    ' Blank or whitespace-only input is stored as NULL in the column, not as an
                    ' empty string.
                    If Fieldval.Trim <> "" Then
                        rsST.Fields(FieldName & "").Value = Fieldval.Trim
                    Else
                        rsST.Fields(FieldName & "").Value = System.DBNull.Value
                    End If
                    rsST.UpdateBatch(AffectEnum.adAffectCurrent)
                    rsST.UpdateBatch(AffectEnum.adAffectCurrent)
                End If
                If Not rsST Is Nothing Then rsST.Close()
            Next Row
        End With
        Cnt = Nothing : Pno = Nothing : sql = Nothing : Row = Nothing : rsST = Nothing
    End Sub
    '---------------------
    Function Rk_DeleteProductNo(ByRef rKfrm As Object, ByRef P_Row As Integer)
        On Error Resume Next
        Dim Cnt As Integer, R As Integer, sql As String = String.Empty, Pno As Integer, rsST As Recordset
        With rKfrm
            Pno = .MSHFlexGrid1.get_TextMatrix(P_Row, 13)
            ' Deletion only happens when the permission check returns False. Otherwise a message
            ' is shown and the same row is reselected.
            If SK_ModProduct.Sk_ProductNoDelPermission(Pno) = False Then
                rsST = New Recordset
                sql = "Select * from Product Where Val(Pno1) = '" & Pno.ToString.Trim & "'"
                rsST.Open(sql, G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockPessimistic)
                Cnt = rsST.RecordCount
                If Cnt > 0 Then rsST.Delete()
                If Not rsST Is Nothing Then rsST.Close()
                ' Moves the chosen row to the last position so that shrinking Rows by one drops
                ' it. For example, with 5 rows and P_Row 2, row 2 moves to index 4 and Rows
                ' becomes 4.
                .MSHFlexGrid1.set_RowPosition(P_Row, .MSHFlexGrid1.Rows - 1)
                .MSHFlexGrid1.Rows = .MSHFlexGrid1.Rows - 1
                If .MSHFlexGrid1.Row > 0 Then .MSHFlexGrid1.CellBackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
                R = .MSHFlexGrid1.Rows - 1
                ' The total excludes the header row.
                .Label13.Text = "TOTAL :" & CStr(Val(R))
                ' Keeps the same row index selected unless the deleted row was last. For example,
                ' deleting row 4 of 5 leaves Rows at 4, so row 3 is selected.
                If P_Row < .MSHFlexGrid1.Rows - 1 Then .MSHFlexGrid1.Row = P_Row Else .MSHFlexGrid1.Row = P_Row - 1
                .MSHFlexGrid1.Focus()
            Else
                MsgBox("Please First Delete All Transaction Details Related With This Product ???", MsgBoxStyle.Information)
                .MSHFlexGrid1.Row = P_Row
                .MSHFlexGrid1.Focus()
            End If
        End With
        R = Nothing : Cnt = Nothing : sql = Nothing : Pno = Nothing : rsST = Nothing
    End Function
    '-------------------------' Check duplicate Batch NO and Product
    Public Function Rk_DuplicateBatchNo() As Boolean
        On Error Resume Next
        Dim T As String = String.Empty, S As String = String.Empty, i As Integer, R As Integer
        With Sk_FrmProdStockOpening
            Rk_DuplicateBatchNo = False
            R = .MSHFlexGrid1.Row
            ' The key joins column 0 of the selected row with the typed batch number. The scan
            ' includes the selected row itself, so its own column 1 can match.
            S = .MSHFlexGrid1.get_TextMatrix(R, 0).Trim & .Text21.Text.Trim ' BatchNo
            For i = 1 To .MSHFlexGrid1.Rows - 1
                T = .MSHFlexGrid1.get_TextMatrix(i, 0).Trim & .MSHFlexGrid1.get_TextMatrix(i, 1).Trim
                If T.Trim = S.Trim Then
                    Rk_DuplicateBatchNo = True
                    Exit For
                End If
            Next
        End With
        i = Nothing : T = Nothing : S = Nothing : R = Nothing
    End Function
End Module
