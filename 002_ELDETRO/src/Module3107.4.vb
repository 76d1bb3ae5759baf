' Deletes a held invoice and returns its item quantities to stock. The invoice number comes from
' the form, and the hold header is copied to the recycle store and then deleted. Each detail row
' is logged, has its quantity added back to the matching stock batch, and is removed. Errors are
' skipped silently because of On Error Resume Next.
Option Strict Off
Option Explicit On

Imports ADODB
Imports System.Data.OleDb
Imports PmsGuid4v2


Partial Module Module3107

    Public Sub HoldDelete(ByVal Form3107 As Object, Optional ByRef userLogProduct As List(Of PmsUtl.UserLogModel) = Nothing)
        On Error Resume Next
        Dim MSql2 As String = String.Empty
        Dim MSql As String = String.Empty
        Dim UpQry As String = String.Empty
        Dim J As Integer
        Dim Mq As String = String.Empty
        Dim MQH As String = String.Empty
        Dim Rs As New ADODB.Recordset
        Dim Rs1 As New ADODB.Recordset
        Dim Rsh As New ADODB.Recordset
        Dim Plu As Integer
        Dim Lbatch As String = String.Empty
        Dim Gcdbar As String = String.Empty
        ' Val turns non-numeric text into 0, so MQH holds a numeric string.
        MQH = Val(Form3107.Text5.Text)
        If MQH = "" Then
            MsgBox("Entry Not Found")
            Exit Sub
        End If


        If Rs.State = 1 Then Rs.Close()
        Mq = "Select * from hold where invno=" & MQH & ""
        Rs.Open(Mq, pms.G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockPessimistic)
        If Not Rs.EOF Then
            ' The recycle call runs before Rs.Delete, so the record is stored while the header
            ' still exists.
            Sk_ModDeleRec.SK_SendToRecycle(MQH, "invno", 1, "hold", "HOLD", "holddetail", "invno", "Pno1", "batchno", "quantity,freequantity", "1,0", "", "", "", "", "", "", "DEL")
            Rs.Delete(AffectEnum.adAffectCurrent)
        Else
            MsgBox("Entry Not Found")
            Exit Sub
        End If
        ' Any list passed by the caller is replaced, so it holds only this deletion's entries.
        userLogProduct = New List(Of PmsUtl.UserLogModel)
        ' Text20 is used as the number of detail rows to undo.
        For J = 1 To Val(Form3107.Text20.Text)
            If Rs1.State = 1 Then Rs1.Close()
            ' The query is reopened on every pass, so after the previous row is deleted the next
            ' remaining row becomes current.
            MSql2 = "Select * from holddetail where invno=" & MQH & "" : Rs1.Open(MSql2, pms.G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockPessimistic)
            If Not Rs1.EOF Then
                userLogProduct.Add(New PmsUtl.UserLogModel(Rs1.Fields("pno1").Value, Rs1.Fields("batchno").Value, Rs1.Fields("rate").Value, 0, "D", Rs1.Fields("ProductPos").Value))
                MSql = Rs1.Fields("quantity").Value
                ' With Option Strict Off, + adds numerically here, so quantity 5 and freequantity
                ' 2 return 7 units to stock.
                MSql = MSql + Val(Rs1.Fields("freequantity").Value.ToString)
                Plu = Rs1.Fields("pno1").Value
                Gcdbar = Rs1.Fields("pno2").Value
                Lbatch = Rs1.Fields("batchno").Value
                UpQry = "update  stock set quantity=quantity+" & MSql.Trim & " where pno1=" & Plu.ToString.Trim & " and batchno='" & Replace(Lbatch.Trim, "'", "''") & "'"
                pms.G_Con.Execute(UpQry)
                Rs1.Delete(AffectEnum.adAffectCurrent)
            End If

        Next
        UpQry = Nothing
        Rs1 = Nothing
        J = Nothing
        Mq = Nothing
        MSql = Nothing
        MSql2 = Nothing
        Rs = Nothing
        MQH = Nothing
        Plu = Nothing
        Lbatch = Nothing
        Gcdbar = Nothing
    End Sub
End Module
