' Reads stock rows for one product number and reports them to the order-entry form. The two rate
' functions return the chosen rate column and the MRP of the first matching row as a two-item
' list. The batch variant falls back to the plain lookup when no batch is given. The quantity
' routine lists each in-stock batch in the form's grid and totals them, then shows that total
' beside the product's minimum and maximum from Mytable8. On Error Resume Next makes every routine
' skip a failing step instead of raising it.
Imports Microsoft.VisualBasic.PowerPacks
Imports System.Web.Script.Serialization
Imports System.Windows.Forms.DataVisualization.Charting
Imports Newtonsoft.Json

Partial Module Module6001

    Public Function RateCalculationOrderIn(ByRef pmrp As String, ByRef pn As Integer) As List(Of Double)
        On Error Resume Next
        Dim v As New List(Of Double)
        Dim bb As Double
        Dim i As Integer
        Dim sSql As String = String.Empty
        i = pn
        ' pmrp is inserted as a column name, so it must name a stock column. Descending pno2 makes
        ' the positive-rate row with the highest pno2 the one returned.
        sSql = "select " & pmrp & ",MRP from stock where pno1 = " & i.ToString.Trim & " and " & pmrp & " > 0 order by pno2 desc"
        Dim dt As DataTable
        dt = pmsFillDataTable(sSql, G_Con.ConnectionString)
        bb = 0
        ' With no rows the list stays empty, so callers must check Count before reading items 0
        ' and 1.
        If (Not dt Is Nothing) AndAlso dt.Rows.Count > 0 Then
            Dim dr As DataRow
            dr = dt.Rows(0)
            bb = CType(dr(pmrp), Double)
            v.Add(bb)
            v.Add(CType(dr("MRP"), Double))
        End If
        Return v
    End Function

    Public Function RateCalculationOrderInBatch(ByRef pmrp As String, ByRef pn As Integer, batchNo As String) As List(Of Double)
        On Error Resume Next
        Dim v As New List(Of Double)
        Dim bb As Double
        Dim i As Integer
        Dim sSql As String = String.Empty
        i = pn
        If batchNo.Trim.Length = 0 Then
            Return RateCalculationOrderIn(pmrp, pn)
        End If
        ' Quotes in the batch number are doubled for the SQL literal, and unlike the plain lookup,
        ' zero rates are not filtered out.
        sSql = "select " & pmrp & ",MRP from stock where pno1 = " & i.ToString.Trim & " and batchno='" & batchNo.Trim.Replace("'", "''") & "' order by pno2 desc"
        Dim dt As DataTable
        dt = pmsFillDataTable(sSql, G_Con.ConnectionString)
        bb = 0
        If (Not dt Is Nothing) AndAlso dt.Rows.Count > 0 Then
            Dim dr As DataRow
            dr = dt.Rows(0)
            ' Val gives 0 for non-numeric text instead of failing.
            bb = Val(dr(pmrp).ToString)
            v.Add(bb)
            v.Add(Val(dr("MRP").ToString))
        End If
        Return v
    End Function

    Public Function QtyCalculationOrderIn(ByVal Form6001)
        On Error Resume Next
        Dim minimum As Double
        Dim maximum As Double
        Dim i As Integer
        Dim n As Integer
        Dim sSql As String
        Dim dt As DataTable = Nothing
        sSql = String.Empty
        Mytable8.Index = "product1"
        Dim modQty As Double
        i = Val(Form6001.txtpno.Text)
        Form6001.MSHFlexGrid1.set_TextMatrix(0, 0, "Batch No.")
        Form6001.MSHFlexGrid1.set_TextMatrix(0, 1, "Quantity")
        Form6001.MSHFlexGrid1.set_ColWidth(0, 1500)
        Form6001.MSHFlexGrid1.set_ColWidth(1, 1500)
        Form6001.MSHFlexGrid1.Rows = Form6001.MSHFlexGrid1.Rows + 1
        Form6001.Label20.Text = 0
        Form6001.Label21.Text = 0
        Form6001.Label22.Text = 0
        Form6001.Label23.Text = 0
        sSql = "select batchno,quantity from stock where pno1 = " & i.ToString.Trim & " and quantity > 0 order by pno2"
        dt = pmsFillDataTable(sSql, G_Con.ConnectionString)
        modQty = 0
        If (Not dt Is Nothing) AndAlso dt.Rows.Count > 0 Then
            n = 1
            For Each dr As DataRow In dt.Rows
                Form6001.MSHFlexGrid1.Rows = Form6001.MSHFlexGrid1.Rows + 1
                Form6001.MSHFlexGrid1.set_TextMatrix(n, 0, If(IsDBNull(dr("batchno")), "", dr("batchno")))
                Form6001.MSHFlexGrid1.set_TextMatrix(n, 1, Format(Val(dr("quantity").ToString), "######0.00"))
                modQty = modQty + Val(dr("quantity").ToString)
                n = n + 1
            Next
        End If
        ' The extra increment leaves one blank row before the total: batches of 3 and 5 fill rows
        ' 1 and 2, and the total 8.00 goes in row 4.
        n = n + 1
        Form6001.MSHFlexGrid1.set_TextMatrix(n, 0, "Total Qty.")
        Form6001.MSHFlexGrid1.set_TextMatrix(n, 1, Format(modQty, "#######0.00"))
        Form6001.Label20.Text = Format(modQty, "#######0.00")
        ' Seek uses the product1 index set at the start, and with no match minimum and maximum
        ' stay 0.
        Mytable8.Seek("=", i)
        minimum = 0
        maximum = 0
        If Not Mytable8.NoMatch Then
            minimum = Mytable8.Fields("minimum").Value
            maximum = Mytable8.Fields("maximum").Value
        End If
        Form6001.Label21.Text = Format(minimum, "#######0.00")
        Form6001.Label22.Text = Format(maximum, "#######0.00")
        ' With a maximum of 20 and a total of 8 this shows 12.00, and it turns negative when stock
        ' exceeds the maximum.
        Form6001.Label23.Text = Format(maximum - modQty, "########0.00")

    End Function
End Module
