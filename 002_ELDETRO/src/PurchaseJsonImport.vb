Option Strict Off
Option Explicit On

Imports Newtonsoft.Json.Linq

' Loads an extracted invoice ({"invoice":{...},"items":[{...}]}) into purchase entry through the
' same row flow as the XML purchase import (Module15000.dmImportPurchase). Keys may use the
' purchase / purchasedetail column names or the service's camelCase names below.
Public Module PurchaseJsonImport

    Private ReadOnly KeyNames As String() = {
        "invoiceNumber=invno", "invoiceNo=invno", "invoiceDate=invdate", "freight=frieght", "totalAmount=total", "netAmount=total", "invoiceTotal=total",
        "productName=pname", "name=pname", "batchNo=batchno", "batch=batchno", "expiryDate=expdate", "expiry=expdate", "mfgDate=mfgdate",
        "quantity=qtybilled", "qty=qtybilled", "freeQuantity=qtyfree", "free=qtyfree", "rate=purchaserate", "purchaseRate=purchaserate",
        "saleRate=salerate", "tradeRate=traderate", "discountPercent=discountper", "discount=discountper", "discountAmount=discountamount",
        "taxPlan=taxper", "amount=netamount", "packing=packing", "scheme=scheme"}

    Private Function ToTable(ByVal objs As IEnumerable(Of JObject)) As DataTable
        Dim map As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
        For Each k As String In KeyNames
            map(k.Split("="c)(0)) = k.Split("="c)(1)
        Next
        Dim dt As New DataTable
        For Each o As JObject In objs
            Dim r As DataRow = dt.NewRow()
            For Each p As JProperty In o.Properties()
                If p.Value.Type = JTokenType.Object Or p.Value.Type = JTokenType.Array Or p.Value.Type = JTokenType.Null Then Continue For
                Dim col As String = If(map.ContainsKey(p.Name), map(p.Name), p.Name)
                If Not dt.Columns.Contains(col) Then dt.Columns.Add(col, GetType(String))
                r(col) = p.Value.ToString.Trim
            Next
            dt.Rows.Add(r)
        Next
        Return dt
    End Function

    Public Sub ImportFromJsonObject(ByVal frmpur As Object, ByVal data As JObject)
        Try
            If data Is Nothing Then Exit Sub
            Dim inv As JObject = TryCast(data("invoice"), JObject)
            Dim items As New List(Of JObject)
            If TypeOf data("items") Is JArray Then
                For Each t As JToken In DirectCast(data("items"), JArray)
                    If TypeOf t Is JObject Then items.Add(DirectCast(t, JObject))
                Next
            End If
            Dim dtPur As DataTable = ToTable(If(inv Is Nothing, New JObject() {}, New JObject() {inv}))
            Dim dtDet As DataTable = ToTable(items)
            If dtDet.Rows.Count = 0 Then
                MessageBox.Show("The invoice has no item rows to import.")
                Exit Sub
            End If
            ' Rows that name the product only are matched to the product master by name.
            If Not dtDet.Columns.Contains("pno1") Then dtDet.Columns.Add("pno1", GetType(String))
            Using cn As New OleDb.OleDbConnection(ADOStrcnn)
                cn.Open()
                For Each r As DataRow In dtDet.Rows
                    If Val(r("pno1").ToString) = 0 AndAlso dtDet.Columns.Contains("pname") Then
                        Dim cmd As New OleDb.OleDbCommand("select pno1 from product where pname=?", cn)
                        cmd.Parameters.AddWithValue("?", r("pname").ToString)
                        r("pno1") = Convert.ToString(cmd.ExecuteScalar())
                    End If
                Next
            End Using
            If dtPur.Rows.Count > 0 Then
                Dim h As DataRow = dtPur.Rows(0)
                If dtPur.Columns.Contains("invno") Then frmpur.Text5.Text = h("invno").ToString
                If dtPur.Columns.Contains("invdate") AndAlso IsDate(h("invdate")) Then frmpur.Text6.Text = Format(CDate(h("invdate")), "dd/MM/yyyy")
                If dtPur.Columns.Contains("purchaseType") Then frmpur.Combo9.Text = h("purchaseType").ToString
            End If
            For Each n As String In New String() {"Text20", "Text12", "Text42", "Text43", "Text14", "Text46", "Text25", "Text63", "Text189"}
                CallByName(frmpur, n, CallType.Get).Text = ""
            Next
            frmpur.MSHFlexItemList.Rows = 0
            frmpur.MSHFlexItemList.set_Cols(0)
            For Each r As DataRow In dtDet.Rows
                dmPrepareImportedPurchaseRowForManualCalculation(frmpur, r)
                dmAddImportedPurchaseRowThroughManualFlow(frmpur)
            Next
            If dtPur.Rows.Count > 0 Then frmpur.Text25.Text = Format(dmImportNumber(dtPur.Rows(0), New String() {"frieght"}), "########0.00")
            RebuildPurchaseHeaderTotalsFromGrid(frmpur)
            dmClearImportedPurchaseRowControls(frmpur)
            If dtPur.Columns.Contains("total") Then dmValidateImportedPurchaseTotals(frmpur, dtPur)
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

End Module
