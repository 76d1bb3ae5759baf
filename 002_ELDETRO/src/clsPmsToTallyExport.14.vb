' Builds the item-level column layout for an e-invoicing export table and corrects item rows whose
' tax plan puts tax inside the price. NormalizeInclusiveEInvoiceItemValues reads each row's
' "_TaxPlanName" column and passes it to IsInclusiveTaxPlanForEInvoice, which looks the plan up in
' a tax-plan table. For inclusive rows it then rewrites gross amount and unit price so that gross
' minus discount equals the taxable value. The normalizer works only on a table that has the
' headers MRV_EINVOICINGITEMSCOLUMN1 adds, plus a "_TaxPlanName" column.
Partial Public Class clsPmsToTallyExport

#Region "E-Invoicing Export"

    Private Sub MRV_EINVOICINGITEMSCOLUMN1(ByVal dtAdv As DataTable)
        ' With On Error Resume Next, a failing Add, such as a duplicate name when the table
        ' already has these columns, is skipped and the remaining columns are still added.
        On Error Resume Next
        dtAdv.Columns.Add(New DataColumn("Document Type *"))
        dtAdv.Columns.Add(New DataColumn("Document Number *"))
        dtAdv.Columns.Add(New DataColumn("Document Date (DD/MM/YYYY) *"))
        dtAdv.Columns.Add(New DataColumn("Sl.No. *"))
        dtAdv.Columns.Add(New DataColumn("Product Description"))
        dtAdv.Columns.Add(New DataColumn("Is_Service *"))
        dtAdv.Columns.Add(New DataColumn("HSN code *"))
        dtAdv.Columns.Add(New DataColumn("Bar code"))
        dtAdv.Columns.Add(New DataColumn("Quantity *"))
        dtAdv.Columns.Add(New DataColumn("Free Quantity"))
        dtAdv.Columns.Add(New DataColumn("Unit *"))
        dtAdv.Columns.Add(New DataColumn("Unit Price *"))
        dtAdv.Columns.Add(New DataColumn("Gross Amount *"))
        dtAdv.Columns.Add(New DataColumn("Discount"))
        dtAdv.Columns.Add(New DataColumn("Pre Tax Value"))
        dtAdv.Columns.Add(New DataColumn("Taxable value *"))
        dtAdv.Columns.Add(New DataColumn("GST Rate (%) *"))
        dtAdv.Columns.Add(New DataColumn("Sgst Amt(Rs)"))
        dtAdv.Columns.Add(New DataColumn("Cgst Amt (Rs)"))
        dtAdv.Columns.Add(New DataColumn("Igst Amt (Rs)"))
        dtAdv.Columns.Add(New DataColumn("Cess Rate (%)"))
        dtAdv.Columns.Add(New DataColumn("Cess Amt Adval (Rs)"))
        dtAdv.Columns.Add(New DataColumn("Cess Non Adval Amt (Rs)"))
        dtAdv.Columns.Add(New DataColumn("State Cess Rate (%)"))
        dtAdv.Columns.Add(New DataColumn("State Cess Adval Amt (Rs)"))
        dtAdv.Columns.Add(New DataColumn("State Cess Non-Adval Amt (Rs)"))
        dtAdv.Columns.Add(New DataColumn("Other Charges"))
        dtAdv.Columns.Add(New DataColumn("Item Total *"))
        dtAdv.Columns.Add(New DataColumn("Batch Name"))
        dtAdv.Columns.Add(New DataColumn("Batch Expiry Dt"))
        dtAdv.Columns.Add(New DataColumn("Warranty Dt"))

    End Sub

    ''' <summary>
    ''' Returns True if any tax-plan row with this taxname has taxonrate 3, or a nonzero
    ''' InclusiveInMrp or InclusiveInSaleRate. The last two columns are checked only when the table
    ''' has them. Null values and a blank name count as not inclusive.
    ''' </summary>
    Private Function IsInclusiveTaxPlanForEInvoice(ByVal taxPlanName As String, ByVal dtTaxPlan As DataTable) As Boolean
        If dtTaxPlan Is Nothing OrElse dtTaxPlan.Rows.Count = 0 Then Return False
        If taxPlanName.Trim = "" Then Return False

        ' Doubling single quotes keeps a name that contains an apostrophe valid inside the Select
        ' filter string.
        Dim rows() As DataRow = dtTaxPlan.Select("taxname='" & taxPlanName.Replace("'", "''") & "'")
        For Each dr As DataRow In rows
            ' Val turns non-numeric text into 0, so such a value never matches 3.
            If IsDBNull(dr("taxonrate")) = False AndAlso Val(dr("taxonrate").ToString) = 3 Then Return True
            If dtTaxPlan.Columns.Contains("InclusiveInMrp") Then
                If IsDBNull(dr("InclusiveInMrp")) = False Then
                    If Val(dr("InclusiveInMrp").ToString) <> 0 Then Return True
                End If
            End If
            If dtTaxPlan.Columns.Contains("InclusiveInSaleRate") Then
                If IsDBNull(dr("InclusiveInSaleRate")) = False Then
                    If Val(dr("InclusiveInSaleRate").ToString) <> 0 Then Return True
                End If
            End If
        Next
        Return False
    End Function

    ''' <summary>
    ''' Exits without changes unless every column it reads or writes is present, so it is safe to
    ''' call on tables built with other layouts.
    ''' </summary>
    Private Sub NormalizeInclusiveEInvoiceItemValues(ByVal dtItems As DataTable, ByVal dtTaxPlan As DataTable)
        If dtItems Is Nothing OrElse dtItems.Rows.Count = 0 Then Exit Sub
        If dtItems.Columns.Contains("Quantity *") = False Then Exit Sub
        If dtItems.Columns.Contains("Unit Price *") = False Then Exit Sub
        If dtItems.Columns.Contains("Gross Amount *") = False Then Exit Sub
        If dtItems.Columns.Contains("Discount") = False Then Exit Sub
        If dtItems.Columns.Contains("Taxable value *") = False Then Exit Sub
        If dtItems.Columns.Contains("_TaxPlanName") = False Then Exit Sub

        For Each dr As DataRow In dtItems.Rows
            Dim itemQty As Double = 0
            Dim itemGrossAmount As Double = 0
            Dim itemDiscount As Double = 0
            Dim itemTaxableValue As Double = 0
            Dim adjustedGrossAmount As Double = 0
            Dim oldAmountDiff As Double = 0
            Dim taxPlanName As String = ""

            taxPlanName = dr("_TaxPlanName").ToString
            If IsInclusiveTaxPlanForEInvoice(taxPlanName, dtTaxPlan) = False Then Continue For

            itemQty = Val(dr("Quantity *").ToString)
            itemGrossAmount = Val(dr("Gross Amount *").ToString)
            itemDiscount = Val(dr("Discount").ToString)
            itemTaxableValue = Val(dr("Taxable value *").ToString)
            ' A difference of 0.05 or less is treated as rounding and left alone. Example: gross
            ' 118, discount 0, taxable 100 gives a difference of 18, so the row is adjusted.
            oldAmountDiff = Math.Abs(Math.Round((itemGrossAmount - itemDiscount) - itemTaxableValue, 2))
            If oldAmountDiff <= 0.05 Then Continue For

            ' Discount and taxable value are kept, and gross is rebuilt from them. In the example,
            ' gross becomes 100.
            adjustedGrossAmount = Math.Round(itemTaxableValue + itemDiscount, 2)
            dr("Gross Amount *") = adjustedGrossAmount
            ' With quantity 2, unit price becomes 50. A zero or negative quantity leaves the unit
            ' price unchanged and avoids dividing by zero.
            If itemQty > 0 Then dr("Unit Price *") = Math.Round(adjustedGrossAmount / itemQty, 2)
        Next
    End Sub

#End Region
End Class
