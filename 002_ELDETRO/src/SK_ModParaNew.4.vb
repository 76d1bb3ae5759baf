' Copies each data row of the parameter grid on Sk_FrmParaNew into table parameter2, matching by
' the trimmed name in column 0. A matching record has columns 2 and 3 overwritten, while a missing
' name inserts a new record; one Recordset is reopened and closed for every row.
Partial Module SK_ModParaNew

    Sub WriteParameter2New()
        ' On Error Resume Next
        Dim rec As New ADODB.Recordset
        Dim CNT As Integer
        Dim SQL As String
        Dim I As Integer
        With Sk_FrmParaNew
            CNT = 0
            SQL = ""
            ' Starting at 1 skips the grid's header row.
            For I = 1 To (.Rk_FlexGrid1.Rows - 1)
                ' Doubling single quotes keeps a name containing one inside the SQL literal.
                SQL = "select * from parameter2 where fieldName1='" & Replace(Trim(.Rk_FlexGrid1.TextMatrix(I, 0)), "'", "''") & "'"
                rec.Open(SQL, pms.G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)
                CNT = rec.RecordCount()
                If CNT > 0 Then
                    ' FieldValue1 is written only while empty, so a stored value survives; Val
                    ' turns "12abc" into 12 and blank into 0.
                    If IsDBNull(rec.Fields("FieldValue1").Value) = True Then
                        rec.Fields("FieldValue1").Value = Val((.Rk_FlexGrid1.TextMatrix(I, 1)))
                    End If
                    rec.Fields("FiledValue2").Value = Trim(.Rk_FlexGrid1.TextMatrix(I, 2))
                    rec.Fields("FiledUsedName").Value = Trim(.Rk_FlexGrid1.TextMatrix(I, 3))
                    rec.UpdateBatch(ADODB.AffectEnum.adAffectCurrent)
                Else
                    rec.AddNew()
                    rec.Fields("fieldName1").Value = Trim(.Rk_FlexGrid1.TextMatrix(I, 0))
                    If IsDBNull(rec.Fields("FieldValue1").Value) = True Then
                        rec.Fields("FieldValue1").Value = Val((.Rk_FlexGrid1.TextMatrix(I, 1)))
                    End If
                    rec.Fields("FiledValue2").Value = Trim(.Rk_FlexGrid1.TextMatrix(I, 2))
                    rec.Fields("FiledUsedName").Value = Trim(.Rk_FlexGrid1.TextMatrix(I, 3))
                    rec.Update()
                End If

                If rec IsNot Nothing Then
                    ' Closing here lets the same Recordset reopen on the next row.
                    If rec.State = ADODB.ObjectStateEnum.adStateOpen Then rec.Close()
                End If

            Next
        End With

        rec = Nothing
        CNT = Nothing
        SQL = Nothing
        I = Nothing

    End Sub
End Module
