' Builds a product-wise discount and tax report in a hierarchical flex grid from parallel list
' boxes, where each list holds one product's value at the same index. For each product the
' function works out the gross amount, one or two chained percentage discounts, the net sale and
' the MRP value. It then walks the matching Taxplan rows from the connection pms.G_Con to build up
' cascading tax. Each row is written to the grid and added to running totals, and a TOTAL row
' follows when more than one product was shown. The return value is the count of product rows
' written.
Option Strict Off
Option Explicit On
Imports ADODB
Imports Microsoft.VisualBasic.Compatibility
Partial Module SK_ModExtraReport_2
    ''' <summary>
    ''' Every list box is read by the same index as P_LProd, so each should hold at least as many
    ''' items. A non-blank P_LBTOPRT entry in "d1+d2" form overrides P_LDisper, and P_LTAXPLAN names
    ''' the Taxplan rows to apply.
    ''' </summary>
    Public Function Sk_ShowProdDisTax(ByRef P_Tgt As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid, ByRef P_LProd As System.Windows.Forms.ListBox, ByRef P_LQty As System.Windows.Forms.ListBox, ByRef P_LFree As System.Windows.Forms.ListBox, ByRef P_LRPL As System.Windows.Forms.ListBox, ByRef P_LRate As System.Windows.Forms.ListBox, ByRef P_LMRP As System.Windows.Forms.ListBox, ByRef P_LDisper As System.Windows.Forms.ListBox, ByRef P_LBTOPRT As System.Windows.Forms.ListBox, ByRef P_LTAXPLAN As System.Windows.Forms.ListBox, ByRef P_LNetRate As System.Windows.Forms.ListBox, ByRef P_LNetAmt As System.Windows.Forms.ListBox) As Object
        ' A failing statement is skipped rather than raised, so a bad item or a failed query does
        ' not stop the report; the affected variables keep whatever value they last held.
        On Error Resume Next
        Dim RsTaxPlan As New ADODB.Recordset
        Dim I As Object
        Dim RowNo As Object
        Dim TotNetSale As Object
        Dim TotTax As Object
        Dim TotMRPVal As Object
        Dim ProdName As Object
        Dim TmpQty As Object
        Dim TmpFree As Object
        Dim TmpSRate As Object
        Dim TmpSRPL As Object
        Dim TmpMRP As Object
        Dim TmpDisPer As Object
        Dim TmpBtoprt As Object
        Dim tmpTaxPlan As Object
        Dim NetRate As Object
        Dim NetAmt As Object
        Dim TmpDis1 As Object
        Dim TmpDis1Amt As Object
        Dim TmpDis2 As Object
        Dim TmpDis2Amt As Object
        Dim TmpDisAfter As Object
        Dim TmpTax As Object
        Dim SngTax As Object
        Dim TmpPer As Object
        Dim TmpGrossAmt As Object

        Dim TmpWithTaxPer As Object
        Dim TmpOnAmt As Object
        Dim TmpPlanTaxOnFree As Object
        ' Running sum of the tax already computed by earlier Taxplan rows; later rows add it into
        ' their base, so taxes cascade.
        Dim TaxCalcAfterProd2 As Object
        Dim TmpSngTax As Object
        Dim TmpDisFree As Object
        Dim TmpBefQty As Object
        Dim TmpTotsur As Object
        Dim SNo As Object
        Dim LMRPVal As Object
        Dim totRowSale As Object
        Dim LTotTaxCON As Object
        Dim TmpNetSale As Object
        Dim TmpNo As Object
        ' These report-wide totals are never reset inside the loop and feed only the TOTAL row.
        Dim TotDisAfter As Object
        Dim TotDis1Amt As Object
        Dim TotDisFree As Object
        Dim TotDis2Amt As Object
        Dim TotSaleTax As Object
        Dim TotOnAmt As Object
        Dim TotNetAmt As Object

        ' Rows is set to 1 to keep only the header row, and FixedRows stays 0 while the grid is
        ' built; row 0 becomes fixed at the end.
        P_Tgt.Clear()
        P_Tgt.Rows = 1
        P_Tgt.Cols = 18
        P_Tgt.FixedRows = 0
        P_Tgt.FixedCols = 0

        ' Alignment 1 is left-centre and 7 is right-centre, so the name column is left aligned and
        ' numeric columns right aligned, while every header stays left aligned; widths are in
        ' twips.
        P_Tgt.set_TextMatrix(0, 0, "PRODUCT NAME")
        P_Tgt.set_ColWidth(0, 3000)
        P_Tgt.set_ColAlignment(0, 1)
        P_Tgt.set_ColAlignmentFixed(0, 1)

        P_Tgt.set_TextMatrix(0, 1, "QTY")
        P_Tgt.set_ColWidth(1, 1000)
        P_Tgt.set_ColAlignment(1, 7)
        P_Tgt.set_ColAlignmentFixed(1, 1)

        P_Tgt.set_TextMatrix(0, 2, "FREE")
        P_Tgt.set_ColWidth(2, 1000)
        P_Tgt.set_ColAlignment(2, 7)
        P_Tgt.set_ColAlignmentFixed(2, 1)

        P_Tgt.set_TextMatrix(0, 3, "S.RATE")
        P_Tgt.set_ColWidth(3, 1200)
        P_Tgt.set_ColAlignment(3, 7)
        P_Tgt.set_ColAlignmentFixed(3, 1)

        P_Tgt.set_TextMatrix(0, 4, "DIS1 ON")
        P_Tgt.set_ColWidth(4, 1500)
        P_Tgt.set_ColAlignment(4, 7)
        P_Tgt.set_ColAlignmentFixed(4, 1)

        P_Tgt.set_TextMatrix(0, 5, "DIS1%")
        P_Tgt.set_ColWidth(5, 1000)
        P_Tgt.set_ColAlignment(5, 7)
        P_Tgt.set_ColAlignmentFixed(5, 1)

        P_Tgt.set_TextMatrix(0, 6, "DIS1% AMT")
        P_Tgt.set_ColWidth(6, 1500)
        P_Tgt.set_ColAlignment(6, 7)
        P_Tgt.set_ColAlignmentFixed(6, 1)

        P_Tgt.set_TextMatrix(0, 7, "DIS2 ON")
        P_Tgt.set_ColWidth(7, 1500)
        P_Tgt.set_ColAlignment(7, 7)
        P_Tgt.set_ColAlignmentFixed(7, 1)

        P_Tgt.set_TextMatrix(0, 8, "DIS2%")
        P_Tgt.set_ColWidth(8, 1000)
        P_Tgt.set_ColAlignment(8, 7)
        P_Tgt.set_ColAlignmentFixed(8, 1)

        P_Tgt.set_TextMatrix(0, 9, "DIS2% AMT")
        P_Tgt.set_ColWidth(9, 1500)
        P_Tgt.set_ColAlignment(9, 7)
        P_Tgt.set_ColAlignmentFixed(9, 1)

        P_Tgt.set_TextMatrix(0, 10, "NET SALE")
        P_Tgt.set_ColWidth(10, 1500)
        P_Tgt.set_ColAlignment(10, 7)
        P_Tgt.set_ColAlignmentFixed(10, 1)

        P_Tgt.set_TextMatrix(0, 11, "TAX")
        P_Tgt.set_ColWidth(11, 1500)
        P_Tgt.set_ColAlignment(11, 7)
        P_Tgt.set_ColAlignmentFixed(11, 1)

        P_Tgt.set_TextMatrix(0, 12, "SALE+TAX")
        P_Tgt.set_ColWidth(12, 1500)
        P_Tgt.set_ColAlignment(12, 7)
        P_Tgt.set_ColAlignmentFixed(12, 1)

        P_Tgt.set_TextMatrix(0, 13, "M.R.P")
        P_Tgt.set_ColWidth(13, 1200)
        P_Tgt.set_ColAlignment(13, 7)
        P_Tgt.set_ColAlignmentFixed(13, 1)

        P_Tgt.set_TextMatrix(0, 14, "M.R.P VALUE")
        P_Tgt.set_ColWidth(14, 1500)
        P_Tgt.set_ColAlignment(14, 7)
        P_Tgt.set_ColAlignmentFixed(14, 1)

        P_Tgt.set_TextMatrix(0, 15, "ON AMOUNT")
        P_Tgt.set_ColWidth(15, 1500)
        P_Tgt.set_ColAlignment(15, 7)
        P_Tgt.set_ColAlignmentFixed(15, 1)

        P_Tgt.set_TextMatrix(0, 16, "NET RATE")
        P_Tgt.set_ColWidth(16, 1200)
        P_Tgt.set_ColAlignment(16, 7)
        P_Tgt.set_ColAlignmentFixed(16, 1)

        P_Tgt.set_TextMatrix(0, 17, "NET AMOUNT")
        P_Tgt.set_ColWidth(17, 1500)
        P_Tgt.set_ColAlignment(17, 7)
        P_Tgt.set_ColAlignmentFixed(17, 1)


        ' Most per-row working values are reset here so one product's discounts or tax do not
        ' carry into the next.
        For I = 0 To P_LProd.Items.Count - 1
            TmpDisAfter = 0
            TmpDis1 = 0
            TmpDis1Amt = 0
            TmpDisFree = 0
            TmpDis2 = 0
            TmpDis2Amt = 0
            TmpNetSale = 0
            totRowSale = 0
            TmpTotsur = 0
            LMRPVal = 0
            TmpMRP = 0
            LTotTaxCON = 0
            NetRate = 0
            NetAmt = 0

            ProdName = VB6.GetItemString(P_LProd, I)
            TmpQty = VB6.GetItemString(P_LQty, I)
            TmpFree = VB6.GetItemString(P_LFree, I)
            TmpSRPL = VB6.GetItemString(P_LRPL, I)
            TmpSRate = VB6.GetItemString(P_LRate, I)
            LMRPVal = VB6.GetItemString(P_LMRP, I)
            TmpDisPer = VB6.GetItemString(P_LDisper, I)
            TmpBtoprt = VB6.GetItemString(P_LBTOPRT, I)
            tmpTaxPlan = VB6.GetItemString(P_LTAXPLAN, I)
            NetRate = VB6.GetItemString(P_LNetRate, I)
            NetAmt = VB6.GetItemString(P_LNetAmt, I)

            TmpDis1Amt = 0
            TmpDis2Amt = 0

            ' Gross is paid quantity times sale rate, and free goods carry no value here; in the
            ' running example, qty 10 at rate 50 gives 500.
            TmpGrossAmt = Val(TmpQty) * Val(TmpSRate)

            If LTrim(RTrim(TmpBtoprt)) <> "" Then

                TmpWithTaxPer = Split(TmpBtoprt, "+")

                ' The first part is DIS1%, taken on the full gross: 10% of 500 gives 50.00,
                ' rounded through Format. DIS1 ON shows the gross only when this part is positive.
                If Val(TmpWithTaxPer(0)) > 0 Then
                    TmpDis1 = Val(TmpWithTaxPer(0))
                    TmpDis1Amt = Val(TmpGrossAmt) * Val(TmpWithTaxPer(0)) / 100
                    TmpDis1Amt = VB6.Format(Val(TmpDis1Amt), "########0.00")
                    TmpDisAfter = Val(TmpGrossAmt)
                End If

                ' The second part is DIS2%, taken on gross less DIS1, so the discounts compound:
                ' 5% of (500 - 50) is 22.50, and the 450 base shows under DIS2 ON. With no "+",
                ' only DIS1 applies.
                If UBound(TmpWithTaxPer) >= 1 Then
                    TmpDis2 = Val(TmpWithTaxPer(1))
                    If Val(TmpWithTaxPer(1)) > 0 Then
                        TmpBefQty = Val(TmpGrossAmt) - Val(TmpDis1Amt)
                        TmpDisFree = Val(TmpBefQty)
                        TmpDis2Amt = Val(TmpBefQty) * Val(TmpWithTaxPer(1)) / 100
                        TmpDis2Amt = VB6.Format(Val(TmpDis2Amt), "########0.00")
                    End If
                End If
            Else

                ' On the plain-discount path DIS1 ON always shows the gross, and the discount
                ' amount is not rounded to two decimals before it is subtracted.
                TmpDis1 = TmpDisPer
                TmpDisAfter = Val(TmpGrossAmt)

                If Val(TmpDisPer) > 0 Then TmpDis1Amt = Val(TmpGrossAmt) * Val(TmpDisPer) / 100
            End If

            ' In the example this gives 500 - 50 - 22.50 = 427.50.
            TmpNetSale = Val(TmpGrossAmt) - Val(TmpDis1Amt) - Val(TmpDis2Amt)

            ' MRP value uses paid quantity only, not free quantity.
            TmpMRP = Val(LMRPVal) * Val(TmpQty)

            ' Single quotes in the plan name are doubled for the SQL literal. A static cursor
            ' makes RecordCount usable, and ordering by orderby fixes the sequence in which tax
            ' rows cascade.
            RsTaxPlan.Open("Select * From Taxplan Where Taxname = '" & Replace(tmpTaxPlan, "'", "''") & "' Order By Taxname,orderby", pms.G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
            TmpNo = RsTaxPlan.RecordCount

            If TmpNo > 0 Then
                While Not RsTaxPlan.EOF

                    SngTax = 0
                    ' The taxable quantity defaults to paid quantity and widens to include free
                    ' goods when TaxonFree is set.
                    TmpPlanTaxOnFree = Val(TmpQty)
                    If RsTaxPlan.Fields("Percent").Value <> "" Then
                        TmpPer = RsTaxPlan.Fields("Percent").Value
                    Else
                        TmpPer = 0
                    End If
                    ' LessPerOnAmt is a percent taken off the taxable value before the tax rate
                    ' applies.
                    If RsTaxPlan.Fields("LessPerOnAmt").Value <> "" Then
                        TmpOnAmt = VB6.Format(RsTaxPlan.Fields("LessPerOnAmt").Value, "########0.00")
                    Else
                        TmpOnAmt = 0
                    End If

                    If RsTaxPlan.Fields("TaxonFree").Value = True Then
                        TmpPlanTaxOnFree = Val(TmpQty) + Val(TmpFree)
                    End If

                    ' CalculateOn 2 together with TaxSur 1 restarts the cascade, so this row
                    ' ignores tax built up by earlier rows.
                    If RsTaxPlan.Fields("CalculateOn").Value = "2" And RsTaxPlan.Fields("TaxSur").Value = "1" Then
                        TaxCalcAfterProd2 = 0
                    End If


                    ' TaxOnRate picks the taxable value: 1 uses the sale rate and 2 uses MRP. A
                    ' value of 3 backs the tax out of a tax-inclusive MRP, e.g. MRP 105 at 5%
                    ' gives 105 / 105 * 100 = 100 per unit.
                    If RsTaxPlan.Fields("TaxOnRate").Value = "1" Then
                        TmpTax = Val(TmpPlanTaxOnFree) * Val(TmpSRate)
                    End If

                    If RsTaxPlan.Fields("TaxOnRate").Value = "2" Then
                        TmpTax = Val(TmpPlanTaxOnFree) * Val(LMRPVal)
                    End If
                    If RsTaxPlan.Fields("TaxOnRate").Value = "3" Then

                        TmpTax = Val(TmpPlanTaxOnFree) * Val(LMRPVal) / (100 + Val(TmpPer)) * 100
                    End If

                    ' Example: a taxable 1000 with LessPerOnAmt 40 loses 400, leaving 600.
                    If Val(TmpOnAmt) > 0 Then
                        SngTax = Val(TmpTax) * Val(TmpOnAmt) / 100
                        SngTax = VB6.Format(Val(SngTax), "########0.00")
                    End If

                    TmpTax = Val(TmpTax) - Val(SngTax)

                    ' When afterbefore is 1 on a sale-rate row, tax is charged after discounts:
                    ' 500 - 50 - 22.50 = 427.50 in the example.
                    If RsTaxPlan.Fields("afterbefore").Value = 1 And RsTaxPlan.Fields("TaxOnRate").Value = "1" Then
                        TmpTax = Val(TmpTax) - Val(TmpDis1Amt) - Val(TmpDis2Amt)
                    End If

                    ' Adds tax from earlier rows into this row's base, so a later component is
                    ' charged on tax as well as on value.
                    TmpTax = Val(TmpTax) + Val(TaxCalcAfterProd2)

                    ' TaxSur 2 marks a surcharge whose base is only the tax built up by earlier
                    ' rows. Example: a 4% first row on 427.50 gives 17.10, and a following 10%
                    ' surcharge row gives 1.71.
                    If RsTaxPlan.Fields("TaxSur").Value = 2 Then
                        TmpTax = TaxCalcAfterProd2
                    End If

                    ' Each component is rounded to two decimals before it joins the cascade and
                    ' the row's tax total.
                    TmpSngTax = Val(TmpTax) * Val(TmpPer) / 100
                    TmpSngTax = VB6.Format(Val(TmpSngTax), "########0.00")
                    TaxCalcAfterProd2 = Val(TaxCalcAfterProd2) + Val(TmpSngTax)
                    ' ON AMOUNT sums the taxable bases of the components, 427.50 + 17.10 = 444.60
                    ' in the example, while TAX gets 17.10 + 1.71 = 18.81.
                    LTotTaxCON = Val(LTotTaxCON) + Val(TmpTax)

                    totRowSale = Val(totRowSale) + Val(TmpSngTax)

                    RsTaxPlan.MoveNext()
                End While

            End If

            ' The same recordset object is reopened for the next product, so it is closed here
            ' first.
            RsTaxPlan.Close()

            ' SALE+TAX is a per-unit figure: 50 + 18.81 / 10 = 51.881, which displays as 51.88.
            TmpTotsur = Val(TmpSRate) + Val(totRowSale) / Val(TmpQty)

            RowNo = P_Tgt.Rows
            P_Tgt.Rows = RowNo + 1

            P_Tgt.set_TextMatrix(RowNo, 0, ProdName)
            P_Tgt.set_TextMatrix(RowNo, 1, Val(TmpQty))

            ' A positive RPL value is appended to the free quantity with an "(R)" marker, so free
            ' 2 and RPL 1 show as 2+1(R).
            If Val(TmpSRPL) > 0 Then
                P_Tgt.set_TextMatrix(RowNo, 2, Val(TmpFree) & "+" & Val(TmpSRPL) & "(R)")
            Else
                P_Tgt.set_TextMatrix(RowNo, 2, Val(TmpFree))
            End If

            P_Tgt.set_TextMatrix(RowNo, 3, VB6.Format(Val(TmpSRate), "########0.00"))

            P_Tgt.set_TextMatrix(RowNo, 4, VB6.Format(Val(TmpDisAfter), "########0.00"))
            TotDisAfter = Val(TotDisAfter) + Val(TmpDisAfter)

            ' Percent columns show up to four decimals, and money columns show two.
            P_Tgt.set_TextMatrix(RowNo, 5, VB6.Format(Val(TmpDis1), "########0.00##"))

            P_Tgt.set_TextMatrix(RowNo, 6, VB6.Format(Val(TmpDis1Amt), "########0.00"))
            TotDis1Amt = Val(TotDis1Amt) + Val(TmpDis1Amt)

            P_Tgt.set_TextMatrix(RowNo, 7, VB6.Format(Val(TmpDisFree), "########0.00"))
            TotDisFree = Val(TotDisFree) + Val(TmpDisFree)

            P_Tgt.set_TextMatrix(RowNo, 8, VB6.Format(Val(TmpDis2), "########0.00##"))

            P_Tgt.set_TextMatrix(RowNo, 9, VB6.Format(Val(TmpDis2Amt), "########0.00"))
            TotDis2Amt = Val(TotDis2Amt) + Val(TmpDis2Amt)

            P_Tgt.set_TextMatrix(RowNo, 10, VB6.Format(Val(TmpNetSale), "########0.00"))
            TotNetSale = Val(TotNetSale) + Val(TmpNetSale)

            P_Tgt.set_TextMatrix(RowNo, 11, VB6.Format(Val(totRowSale), "########0.00"))
            TotTax = Val(TotTax) + Val(totRowSale)

            ' The total for this column sums per-unit values and is not weighted by quantity.
            P_Tgt.set_TextMatrix(RowNo, 12, VB6.Format(Val(TmpTotsur), "########0.00"))
            TotSaleTax = Val(TotSaleTax) + Val(TmpTotsur)

            P_Tgt.set_TextMatrix(RowNo, 13, VB6.Format(Val(LMRPVal), "########0.00"))

            P_Tgt.set_TextMatrix(RowNo, 14, VB6.Format(Val(TmpMRP), "########0.00"))
            TotMRPVal = Val(TotMRPVal) + Val(TmpMRP)

            P_Tgt.set_TextMatrix(RowNo, 15, VB6.Format(Val(LTotTaxCON), "########0.00"))
            TotOnAmt = Val(TotOnAmt) + Val(LTotTaxCON)

            ' Net rate and net amount come straight from the caller's lists and are only formatted
            ' here.
            P_Tgt.set_TextMatrix(RowNo, 16, VB6.Format(Val(NetRate), "########0.00"))

            P_Tgt.set_TextMatrix(RowNo, 17, VB6.Format(Val(NetAmt), "########0.00"))
            TotNetAmt = Val(TotNetAmt) + Val(NetAmt)

            ' SNo counts the product rows written and becomes the return value.
            SNo = SNo + 1
        Next I

        ' The TOTAL row is added only when more than one product was listed; the quantity,
        ' percent, rate and MRP columns stay blank there.
        If SNo > 1 Then
            RowNo = P_Tgt.Rows
            P_Tgt.Rows = RowNo + 1
            P_Tgt.set_TextMatrix(RowNo, 0, "TOTAL")
            P_Tgt.set_TextMatrix(RowNo, 4, VB6.Format(Val(TotDisAfter), "########0.00"))
            P_Tgt.set_TextMatrix(RowNo, 6, VB6.Format(Val(TotDis1Amt), "########0.00##"))
            P_Tgt.set_TextMatrix(RowNo, 7, VB6.Format(Val(TotDisFree), "########0.00"))
            P_Tgt.set_TextMatrix(RowNo, 9, VB6.Format(Val(TotDis2Amt), "########0.00"))
            P_Tgt.set_TextMatrix(RowNo, 10, VB6.Format(Val(TotNetSale), "########0.00"))
            P_Tgt.set_TextMatrix(RowNo, 11, VB6.Format(Val(TotTax), "########0.00"))
            P_Tgt.set_TextMatrix(RowNo, 12, VB6.Format(Val(TotSaleTax), "########0.00"))
            P_Tgt.set_TextMatrix(RowNo, 14, VB6.Format(Val(TotMRPVal), "########0.00"))
            P_Tgt.set_TextMatrix(RowNo, 15, VB6.Format(Val(TotOnAmt), "########0.00"))
            P_Tgt.set_TextMatrix(RowNo, 17, VB6.Format(Val(TotNetAmt), "########0.00"))
        End If
        ' Row 0 becomes the fixed header only once at least one row exists below it.
        If P_Tgt.Rows > 1 Then P_Tgt.FixedRows = 1
        Sk_ShowProdDisTax = Val(SNo)
    End Function
End Module
