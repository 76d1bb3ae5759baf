' Deletes a release entry chosen by the invoice number typed on the form, then reverses its stock
' effect line by line. The header row is sent to recycle and deleted. Each pass then removes one
' detail row from godown stock and main stock and deletes it, adding one log entry per product for
' the caller. If no header row is found, a message is shown and nothing is touched. Errors are
' suppressed throughout, so a failing statement is skipped rather than stopping the deletion.
Imports System.Data.OleDb
Imports PMS_SM.SMFM
Imports ICSharpCode.SharpZipLib.Zip

Partial Module Module3109
    Public Sub ReleaseDelete(ByVal Form3109 As Object, Optional ByRef userLogProduct As List(Of PmsUtl.UserLogModel) = Nothing)
        On Error Resume Next
        Dim SSQL As String = String.Empty
        Dim tmp As Double
        Dim TmpSQL As String = String.Empty
        Dim tmp1 As Integer
        Dim str As String = String.Empty
        Dim tmpstr As String = String.Empty

        Dim Rsa1 As New ADODB.Recordset
        Dim rsa2 As New ADODB.Recordset
        Dim rsa3 As New ADODB.Recordset

        Dim Pno1, Pno2 As Integer
        Dim batchno As String = String.Empty

        ' Val makes the invoice number numeric, so text like "12abc" is looked up as 12 and
        ' non-numeric text as 0.
        tmpstr = Val(Form3109.Text5.Text)
        If tmpstr = "" Then
            MsgBox("Entry Not Found")
        Else
            If Rsa1.State = 1 Then
                Rsa1.Close()
            End If
            str = "Select * from release where invno=" & tmpstr & ""
            Rsa1.Open(str, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)
            If Not Rsa1.EOF Then
                ' The recycle call runs while the header row still exists, before it is deleted.
                Call SK_SendToRecycle(tmpstr, "invno", 1, "release", "RELEASE", "releasedetail", "invno", "Pno1", "batchno", "quantity,freequantity", "0,1", "", "", "", "", "", "", "DEL")
                Rsa1.Delete()
            Else
                MsgBox("Entry Not Found")
                Exit Sub
            End If
            ' The caller's list is replaced, not appended to; ByRef hands the new list back.
            userLogProduct = New List(Of PmsUtl.UserLogModel)

            ' The pass count comes from the form. Each pass re-queries and takes the first
            ' remaining detail row, since the previous pass deleted one. Surplus passes hit EOF
            ' and do nothing.
            For tmp1 = 1 To Val(Form3109.Text20.Text)
                If rsa2.State = 1 Then
                    rsa2.Close()
                End If
                TmpSQL = "Select * from releasedetail where invno=" & tmpstr & ""
                rsa2.Open(TmpSQL, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)
                If Not rsa2.EOF Then
                    ' Paid and free units are reversed together: quantity 10 plus freequantity 2
                    ' takes 12 off stock.
                    tmp = Val(rsa2("quantity").Value.ToString)
                    tmp += Val(rsa2("freequantity").Value.ToString)
                    If Not IsDBNull(rsa2("pno1").Value) Then
                        Pno1 = rsa2("pno1").Value
                    Else
                        Pno1 = 0
                    End If
                    If Not IsDBNull(rsa2("pno2").Value) Then
                        Pno2 = rsa2("pno2").Value
                    Else
                        Pno2 = 0
                    End If
                    If Not IsDBNull(rsa2("batchno").Value) Then
                        batchno = rsa2("batchno").Value
                    Else
                        batchno = ""
                    End If
                    userLogProduct.Add(New PmsUtl.UserLogModel(Pno1, batchno, Val(rsa2("rate").Value.ToString), 0, "D", Val(rsa2("ProductPos").Value.ToString)))
                    PmsUtl.asUpdateGodownStockFromInvoice(rsa2("godownname").Value, Pno1, batchno, tmp, 2, 0, "")
                    ' Single quotes in the batch number are doubled to keep it inside the SQL
                    ' literal.
                    SSQL = "update  stock set quantity=quantity-" & tmp.ToString.Trim & " where pno1=" & Pno1.ToString.Trim & " and batchno='" & Replace(batchno.Trim, "'", "''") & "'"
                    G_Con.Execute(SSQL)
                    rsa2.Delete()
                End If
            Next
            SSQL = Nothing
            tmp = Nothing
            TmpSQL = Nothing
            tmp1 = Nothing
            str = Nothing
            tmpstr = Nothing
            If Not Rsa1 Is Nothing Then Rsa1.Close()
            Rsa1 = Nothing
            If Not rsa2 Is Nothing Then rsa2.Close()
            rsa2 = Nothing
            If Not rsa3 Is Nothing Then rsa3.Close()
            rsa3 = Nothing

            Pno1 = Nothing
            Pno2 = Nothing
            batchno = Nothing
        End If

    End Sub

End Module
