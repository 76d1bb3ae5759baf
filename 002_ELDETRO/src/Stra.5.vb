' Deletes the stock-transfer rows for the transfer number entered on the given form, then
' refreshes stock for the product batches those rows held. Each row's product and batch are
' remembered and logged as a "D" entry before the row is removed, so the refresh and the log
' describe the same rows.
Option Compare Text

Imports ADODB
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports System.Windows.Forms
Imports System.Web.HttpUtility
Imports System.Net.Http
Imports Newtonsoft.Json
Imports PMSWNET.PmsEnum


Partial Module Stra

    'Deleting Transfer records
    Public Sub DeleteTrans(strans As Object, Optional ByRef userLogProduct As List(Of PmsUtl.UserLogModel) = Nothing)
        ' With errors resumed, a failing read or delete does not stop later steps, including the
        ' final stock refresh.
        On Error Resume Next
        Dim stocksByProduct As New Dictionary(Of Integer, HashSet(Of String))

        Dim nuTransfer As New Recordset
        Dim transferno As Integer = strans.txttno.Text
        ' The caller's list is replaced, so it only holds entries from this deletion.
        userLogProduct = New List(Of PmsUtl.UserLogModel)
        Dim sSql As String = String.Empty

        sSql = "select * from stocktransfer where transferno = " & transferno.ToString.Trim
        nuTransfer.Open(sSql, G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockPessimistic)
        sSql = Nothing
        ' An empty result stays at EOF and the loop is skipped.
        If nuTransfer.RecordCount > 0 Then nuTransfer.MoveFirst()
        Do Until nuTransfer.EOF
            ' Fields are read before Delete removes the current row.
            RememberTransferStockBatch(stocksByProduct, nuTransfer.Fields("pno1").Value, nuTransfer.Fields("batchno").Value.ToString)
            userLogProduct.Add(New PmsUtl.UserLogModel(nuTransfer.Fields("pno1").Value, nuTransfer.Fields("BatchNo").Value, 0, 0, "D", nuTransfer.Fields("ProductPos").Value))
            nuTransfer.Delete(AffectEnum.adAffectCurrent)
            nuTransfer.MoveNext()
        Loop
        If Not nuTransfer Is Nothing Then
            If nuTransfer.State = ObjectStateEnum.adStateOpen Then
                nuTransfer.Close()
            End If
        End If
        ' Runs after the recordset is closed, using the product-to-batch sets gathered in the
        ' loop.
        RefreshTransferStockBatches(stocksByProduct)
        Exit Sub
        transferno = Nothing
        nuTransfer = Nothing

    End Sub

End Module
