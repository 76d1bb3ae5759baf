' Works out a tax-exclusive value for a sale line from a tax name, rate, product code, batch,
' party account and MRP. It reads the top taxplan row for that tax name. If that plan includes tax
' in the sale rate, the entered rate is compared with the stock column named by the party's
' billingon field. If the plan includes tax in the MRP, the entered MRP is compared with the stock
' Mrp column. On an exact match, the value goes through Sk_RateWithoutTax_250310 and is formatted
' by DecimalUpto24Num.
Partial Module pmsModSale

    Public Function SaleRateInclusiveRateSale_Sql(ByVal QTax, ByVal QRate, ByVal Product, ByVal batch, ByVal PartyAC, ByVal QMrp) As String
        ' With On Error Resume Next, a failing query or a missing row raises nothing, and
        ' execution carries on at the next statement.
        On Error Resume Next
        Dim RESULT As String
        Dim MRPTemp As String
        Dim Data As New DataTable
        Dim Plan As New DataTable
        MRPTemp = ""
        ' A blank key input or a rate of zero or less exits before any query, leaving the return
        ' value unassigned.
        If QTax = "" Then Exit Function
        If Val(QRate) <= 0 Then Exit Function
        If Product = "" Then Exit Function
        If batch = "" Then Exit Function
        If PartyAC = "" Then Exit Function

        MRPTemp = QMrp
        Plan = Nothing
        ' Quotes in the tax name are doubled so it fits inside the SQL literal, and ordering by
        ' orderby descending makes Rows(0) the highest-ordered plan.
        Plan = pmsCommon.pmsReturnDataTable("select taxplan.* from taxplan where taxname='" & Replace(LTrim(RTrim(QTax)), "'", "''") & "' order by orderby desc")
        If Plan.Rows(0).Item("InclusiveInSaleRate") = True Then
            Dim PartyRecord As Long = 0
            Dim PartyBillingOn As String
            PartyRecord = Val(PartyAC)
            Dim Party As New DataTable
            Party = pmsCommon.pmsReturnDataTable("select party.billingon from party where pcode=" & LTrim(RTrim(Str(PartyRecord))))
            PartyBillingOn = Party.Rows(0).Item("billingOn")
            Dim ProductRecord As Long = 0
            ProductRecord = Val(Product)
            ' The column read from stock is the party's billingon value spliced into the SQL, so
            ' the stored rate compared depends on the party.
            Data = pmsCommon.pmsReturnDataTable("select stock." & LTrim(RTrim(PartyBillingOn)) & " as BillMy from stock where (pno1=" & LTrim(RTrim(Str(ProductRecord))) & " and batchno='" & Replace(LTrim(RTrim(batch)), "'", "''") & "')")
            If Data.Rows.Count = 0 Then Exit Function
            Dim ProductRate As Double = 0
            ProductRate = Data.Rows(0).Item("BillMy")
            Dim Rate As Double = Val(QRate)
            ' Exact Double equality: the conversion runs only when the entered rate equals the
            ' batch's stored rate.
            If Rate = ProductRate Then
                Dim ProductR As Double = 0
                ProductR = Rate
                Dim ProductTax As String = ""
                ProductTax = QTax
                MRPTemp = Val(QMrp)
                If Rate <= 0 Then Exit Function
                ProductR = Rate
                ProductR = SK_ModExtraReport_2.Sk_RateWithoutTax_250310(ProductR, ProductTax, MRPTemp)
                RESULT = pms.DecimalUpto24Num(ProductR)
            End If
        End If
        If Plan.Rows(0).Item("InclusiveInMrp") = True Then
            Dim PartyRecord As Integer = 0
            PartyRecord = Val(PartyAC)
            Dim PartyMrp As String
            PartyMrp = "Mrp"
            Dim ProductRecord As Long = 0
            ProductRecord = Product
            ' The earlier result table is disposed and replaced, so the MRP lookup starts from a
            ' fresh table.
            Data.Dispose()
            Data = New DataTable
            Data.Clear()
            Data = Nothing
            Data = pmsCommon.pmsReturnDataTable("select stock." & LTrim(RTrim(PartyMrp)) & " as BillMy from stock where (pno1=" & LTrim(RTrim(Str(ProductRecord))) & " and batchno='" & Replace(LTrim(RTrim(batch)), "'", "''") & "')")
            ' If no stock row exists for the product and batch, whatever the sale-rate branch
            ' placed in RESULT is returned.
            If Data.Rows.Count = 0 Then Return RESULT
            Dim ProductMRP As Double = CDbl(Data.Rows(0).Item("BillMy"))
            Dim Mrp As Double = Val(QMrp)
            ' This follows the same exact-match rule as the sale-rate branch, here against the
            ' batch's stored MRP.
            If Mrp = ProductMRP Then
                Dim ProductMrpValue As Double = Mrp
                Dim ProductTax As String = ""
                ProductTax = QTax
                MRPTemp = Val(QMrp)
                If Mrp <= 0 Then Exit Function
                ProductMrpValue = Mrp
                ProductMrpValue = SK_ModExtraReport_2.Sk_RateWithoutTax_250310(ProductMrpValue, ProductTax, MRPTemp)
                RESULT = pms.DecimalUpto24Num(ProductMrpValue)
                ' Assigning to the function name sets the value returned when the function ends.
                SaleRateInclusiveRateSale_Sql = RESULT
            End If
        End If
    End Function
End Module
