' Walks a flex grid of challan rows and writes a conversion for each row to the database. Stock is
' reduced by the row's quantity, the matching challan detail records the converted quantity and
' invoice, and the challan header is flagged as converted for the PUR or TIN type. In both
' functions, columns 0 to 6 hold serial, product number, batch, quantity, name, invoice and type.
' The return routine reads the same columns but runs no statements. Both rely on On Error Resume
' Next, so a failing statement is skipped and the loop continues.
Imports Newtonsoft
Imports PmsWebApiIntegration.Program
Imports pmsNet4v2

Partial Module Sk_ModPartyOrderConversion
    Public Function P_ConvertGridToChallan(ByRef P_ConvertGrid As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid)
        On Error GoTo Err_Handler
        ' This second directive replaces the GoTo handler, so errors never jump to Err_Handler,
        ' and the label is reached only by falling through after the loop.
        On Error Resume Next
        Dim StrSql As String = String.Empty
        Dim StrSqlIns As String = String.Empty
        Dim StrSqlUpd As String = String.Empty
        Dim StrQry As String = String.Empty
        Dim StrType As String = String.Empty
        Dim StrInv As String = String.Empty
        Dim SNO As String = String.Empty

        Dim DblQty As Double
        Dim StrBatch As String = String.Empty
        Dim Pno As Integer
        Dim PName As String = String.Empty
        Dim i As Integer = 0
        Dim j As Integer = 0
        j = 0
        j = P_ConvertGrid.Rows - 1
        ' Every row from index 0 to Rows - 1 is processed, with a stock, a detail and a header
        ' statement run for each row.
        For i = 0 To j
            SNO = Trim(P_ConvertGrid.TextMatrix(i, 0))
            Pno = Trim(P_ConvertGrid.TextMatrix(i, 1))
            StrBatch = Trim(P_ConvertGrid.TextMatrix(i, 2))
            DblQty = Val(P_ConvertGrid.TextMatrix(i, 3))
            PName = Trim(P_ConvertGrid.TextMatrix(i, 4))
            StrInv = Trim(P_ConvertGrid.TextMatrix(i, 5))
            StrType = Trim(P_ConvertGrid.TextMatrix(i, 6))

            ' Single quotes in text values are doubled, so a value like A'B becomes A''B and stays
            ' inside its SQL literal.
            StrQry = "Update challandetail set convqty = " & Trim(DblQty.ToString) & " , Conv_Inv='" & Replace(Trim(StrInv), "'", "''") & "', Conv_InvType ='" & Replace(StrType, "'", "''") & "' where sno = '" & Replace(Trim(SNO), "'", "''") & "' And Pno1 = " & Trim(Val(Pno).ToString) & " And batchno = '" & Replace(Trim(StrBatch), "'", "''") & "'"
            If Trim(StrType) = "PUR" Then
                StrSql = "Update Challan set convert=true , con_inv = '" & Replace(Trim(StrInv), "'", "''") & "' where Sno = '" & Replace(Trim(SNO), "'", "''") & "'"

            Else
                ' TIN is matched after upper-casing, while PUR above must match exactly.
                If Trim(StrType.ToUpper) = "TIN" Then
                    StrSql = "Update Challan set convert_Tin=true , con_invTin = '" & Replace(Trim(StrInv), "'", "''") & "' where sno = '" & Replace(Trim(SNO), "'", "''") & "'"
                End If
            End If

            ' The quantity is subtracted, so a row quantity of 5 becomes quantity=quantity-5 for
            ' that product and batch.
            StrSqlUpd = "update  stock set quantity=quantity-" & Trim(DblQty.ToString) & " where pno1=" & Trim(Pno.ToString) & " and batchno='" & Replace(Trim(StrBatch), "'", "''") & "'"
            pms.Db.Execute(StrSqlUpd)
            pms.Db.Execute(StrQry)
            pms.Db.Execute(StrSql)
        Next
Err_Handler:
        ' Setting value-type locals such as DblQty, Pno, i and j to Nothing resets them to zero.
        StrSql = Nothing
        StrSqlIns = Nothing
        StrSqlUpd = Nothing
        StrQry = Nothing
        StrType = Nothing
        StrInv = Nothing
        SNO = Nothing
        DblQty = Nothing
        StrBatch = Nothing
        Pno = Nothing
        PName = Nothing
        i = Nothing
        j = Nothing
    End Function
    Public Function Return_ConvertGridToChallan(ByRef P_ConvertGrid As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid)
        On Error GoTo Err_Handler
        On Error Resume Next
        Dim StrSqlUpd As String = String.Empty
        Dim StrQry As String = String.Empty
        Dim StrType As String = String.Empty
        Dim StrInv As String = String.Empty
        Dim SNO As String = String.Empty
        Dim DblQty As Double
        Dim StrBatch As String = String.Empty
        Dim Pno As Integer
        Dim PName As String = String.Empty
        Dim i As Integer = 0
        Dim j As Integer = 0
        j = 0
        j = P_ConvertGrid.Rows - 1
        ' Each row's cells are read into locals, but nothing is executed or returned from them.
        For i = 0 To j
            SNO = Trim(P_ConvertGrid.TextMatrix(i, 0))
            Pno = Trim(P_ConvertGrid.TextMatrix(i, 1))
            StrBatch = Trim(P_ConvertGrid.TextMatrix(i, 2))
            DblQty = Val(P_ConvertGrid.TextMatrix(i, 3))
            PName = Trim(P_ConvertGrid.TextMatrix(i, 4))
            StrInv = Trim(P_ConvertGrid.TextMatrix(i, 5))
            StrType = Trim(P_ConvertGrid.TextMatrix(i, 6))
        Next
Err_Handler:
        StrSqlUpd = Nothing
        StrQry = Nothing
        StrType = Nothing
        StrInv = Nothing
        SNO = Nothing
        DblQty = Nothing
        StrBatch = Nothing
        Pno = Nothing
        PName = Nothing
        i = Nothing
        j = Nothing
    End Function

End Module
