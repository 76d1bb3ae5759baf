' Builds a per-item discount and tax breakdown of an invoice grid and shows it in a modal dialog.
' For each grid row, Sk_ShowProdDisTax_Grid computes up to two chained percentage discounts and a
' cascading tax from the tax-plan rows for the item's tax name. It also asks
' TaxCal_DetailsWithTaxPlanStructure for a CGST/SGST/IGST split and adds a cases-and-pieces column
' through CalculateProductCasePointInSale. The tax plan table is loaded into the shared
' dtMaster_TAXPlan only when that table is empty, so later calls reuse it. asCheckMNOINXXXforSale
' looks up a record in table xxx and compares its CL value with another value, falling back to the
' machine name.
Imports ADODB
Imports System.Data.OleDb
Partial Module Module7
    ''' <summary>
    ''' Reads every row of P_ListGrid, fills a 29-column string DataTable with one row per item plus
    ''' an optional TOTAL row, and shows it in a pmsFrmFormInformations dialog owned by asFrm.
    ''' Returns the number of item rows processed. asFrm is late-bound and must expose ListGrid and
    ''' Text5.
    ''' </summary>
    Public Function Sk_ShowProdDisTax_Grid(ByRef asFrm As Object, ByRef P_ListGrid As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid) As Object
        ' Any failing statement is skipped, not raised. A missing tax plan column or a short tax
        ' detail string leaves that cell or total unchanged while the loop continues.
        On Error Resume Next

        Dim asIcnt, dblTotGrSaleAmt As Object
        Dim mdblRqnty, mdblschmarks, mdblDISF, mdblDISF2, mdblDis1amt, mdblDis1amt2, mdblAmtST, mdblNSP, mdblTaxAmt, _
            mdblMRP, mdbldblRate, mdblGrAmt, mdblDisamt, mdblFree, mdblNetAmount2 As Double
        Dim DblPriceRs, DblPriceRs1, DblPriceRs2, mdblOnAmount, mdblnsprate, mdblGrmarTotal, mdblTaxAmt3 As Double
        Dim mstrAlies, mstrTaxName, mdblNetAmount, larrDis, llngGroupFieldIndex As Object
        Dim mstrSDiv As String
        ' Running totals across all grid rows; they are written only into the TOTAL row.
        Dim dblTotDis1amt, dblTotMrp, dblTotAmt_Orignal, dblTotAmt, dblTotST, _
            dblTotNetAmt, dblTotTax, dblTotGrSaleQty, dblTotDis As Double
        Dim dblTotCGSTP, dblTotCGST, dblTotSGSTP, dblTotSGST, dblTotIGSTP, dblTotIGST As Double

        Dim larrTaxPerItemList(), larrTaxItemList() As String
        Dim lintLoopTaxPerItemList As Integer
        Dim larrRows As DataRow
        ' Column order matters, because rows are filled by index: 0–18 are the base figures, 19–21
        ' CGST, 22–24 SGST, 25–27 IGST and 28 the rate times quantity less the first discount.
        Dim dttemp As New DataTable
        dttemp.Columns.Add(New DataColumn("PRODUCT NAME", GetType(String)))
        dttemp.Columns.Add(New DataColumn("QTY", GetType(String)))
        dttemp.Columns.Add(New DataColumn("FREE", GetType(String)))
        dttemp.Columns.Add(New DataColumn("CASES", GetType(String)))
        dttemp.Columns.Add(New DataColumn("S.RATE", GetType(String)))
        dttemp.Columns.Add(New DataColumn("DIS1 ON", GetType(String)))
        dttemp.Columns.Add(New DataColumn("DIS1%", GetType(String)))
        dttemp.Columns.Add(New DataColumn("DIS1% AMT", GetType(String)))
        dttemp.Columns.Add(New DataColumn("DIS2 ON", GetType(String)))
        dttemp.Columns.Add(New DataColumn("DIS2%", GetType(String)))
        dttemp.Columns.Add(New DataColumn("DIS2% AMT", GetType(String)))
        dttemp.Columns.Add(New DataColumn("NET SALE", GetType(String)))
        dttemp.Columns.Add(New DataColumn("TAX", GetType(String)))
        dttemp.Columns.Add(New DataColumn("SALE+TAX", GetType(String)))
        dttemp.Columns.Add(New DataColumn("M.R.P", GetType(String)))
        dttemp.Columns.Add(New DataColumn("M.R.P VALUE", GetType(String)))
        dttemp.Columns.Add(New DataColumn("ON AMOUNT", GetType(String)))
        dttemp.Columns.Add(New DataColumn("NET RATE", GetType(String)))
        dttemp.Columns.Add(New DataColumn("NET AMOUNT", GetType(String)))

        dttemp.Columns.Add(New DataColumn("CGST ON AMT", GetType(String)))
        dttemp.Columns.Add(New DataColumn("CGST TAX%", GetType(String)))
        dttemp.Columns.Add(New DataColumn("CGST TAX", GetType(String)))

        dttemp.Columns.Add(New DataColumn("SGST ON AMT", GetType(String)))
        dttemp.Columns.Add(New DataColumn("SGST TAX%", GetType(String)))
        dttemp.Columns.Add(New DataColumn("SGST TAX", GetType(String)))

        dttemp.Columns.Add(New DataColumn("IGST ON AMT", GetType(String)))
        dttemp.Columns.Add(New DataColumn("IGST TAX%", GetType(String)))
        dttemp.Columns.Add(New DataColumn("IGST TAX", GetType(String)))

        dttemp.Columns.Add(New DataColumn("RATE X QTY - DIS.", GetType(String)))

        Dim llnginv_m As Long
        Dim lngMaxRow, lngRow, llngTaxCalOn As Integer
        ' The loop starts at grid row 0, so every grid row, including row 0, is processed.
        lngMaxRow = P_ListGrid.Rows - 1

        For lngRow = 0 To lngMaxRow
            ' Per-row figures are reset so that a row without discounts or tax plan rows does not
            ' inherit the previous row's values.
            mdblAmtST = 0
            mdblDISF = 0
            mdblDis1amt = 0
            mdblDisamt = 0
            mdblDISF2 = 0
            mdblDis1amt2 = 0
            mdblNetAmount = 0
            mdblTaxAmt = 0
            mdblnsprate = 0
            mdblNSP = 0
            mdblGrAmt = 0
            mdblOnAmount = 0
            DblPriceRs1 = 0
            DblPriceRs2 = 0
            mdblGrmarTotal = 0

            ' Grid columns used: 0 name, 2 NSP, 3 sale rate, 4 quantity, 5 free, 6 scheme marks, 7
            ' price/discount value, 9 tax name, 10 and 11 the net rate and net amount, 17 discount
            ' string, 18 passed on to the tax detail call.
            mstrAlies = P_ListGrid.get_TextMatrix(lngRow, 0)
            mdblrqnty = Val(P_ListGrid.get_TextMatrix(lngRow, 4))
            mdblFree = Val(P_ListGrid.get_TextMatrix(lngRow, 5))
            mdblschmarks = Val(P_ListGrid.get_TextMatrix(lngRow, 6))
            mdblMRP = Val(P_ListGrid.get_TextMatrix(lngRow, 3))
            mdblNSP = Val(P_ListGrid.get_TextMatrix(lngRow, 2))
            DblPriceRs = Val(P_ListGrid.get_TextMatrix(lngRow, 7))


            mstrSDiv = P_ListGrid.get_TextMatrix(lngRow, 17).Trim
            mstrTaxName = P_ListGrid.get_TextMatrix(lngRow, 9)
            DblPriceRs1 = Val(P_ListGrid.get_TextMatrix(lngRow, 10))
            DblPriceRs2 = Val(P_ListGrid.get_TextMatrix(lngRow, 11))

            ' The product number comes from column 23 of the form's own ListGrid, not from
            ' P_ListGrid. CalculateProductCasePointInSale uses it for the case lookup.
            llngGroupFieldIndex = asFrm.ListGrid.get_TextMatrix(lngRow, 23)

            llnginv_m = Val(llngGroupFieldIndex)

            mdblDis1amt = 0
            mdblDis1amt2 = 0

            ' Gross line value is quantity times the column-3 rate. Both discounts are taken from
            ' it.
            mdbldblRate = mdblrqnty * mdblMRP
            ' A discount string such as "10+5" gives a first and an optional second percentage.
            ' The first applies to the gross value, the second to what remains.
            If mstrSDiv <> "" Then
                larrDis = Split(mstrSDiv, "+")
                If Val(larrDis(0)) > 0 Then
                    mdblDISF = Val(larrDis(0))
                    mdblDis1amt = mdbldblRate * Val(larrDis(0)) / 100
                    ' Format returns a string with two decimals, so assigning it back to the
                    ' Double rounds the amount to cents.
                    mdblDis1amt = Format(mdblDis1amt, "########0.00")
                    mdblAmtST = mdbldblRate
                End If


                ' Example: quantity 10 at rate 50 gives 500. "10+5" gives a first discount of 50,
                ' a second base of 450 and a second discount of 22.50.
                If UBound(larrDis) >= 1 Then
                    mdblDISF2 = Val(larrDis(1))
                    If Val(larrDis(1)) > 0 Then

                        mdblNetAmount2 = mdbldblRate - mdblDis1amt
                        mdblDisamt = mdblNetAmount2
                        mdblDis1amt2 = mdblNetAmount2 * Val(larrDis(1)) / 100
                        mdblDis1amt2 = Format(mdblDis1amt2, "########0.00")
                    End If
                End If
            Else
                ' With no discount string, the column-7 value serves as the first discount
                ' percentage. The second discount stays zero.
                mdblDISF = DblPriceRs
                mdblAmtST = mdbldblRate
                If DblPriceRs > 0 Then
                    mdblDis1amt = mdbldblRate * DblPriceRs / 100
                End If
            End If
            'Net Amount
            mdblNetAmount = mdbldblRate - DblPriceRs

            ' NSP times quantity fills the M.R.P VALUE column and its total.
            mdblGrAmt = mdblNSP * mdblrqnty


            Dim ldrTax() As System.Data.DataRow

            ' The tax plan table is fetched once into the shared DataTable. Later rows and calls
            ' reuse it until something empties it.
            If dtMaster_TAXPlan.Rows.Count = 0 Then

                Dim rsTemp_ As New OleDbConnection
                rsTemp_.ConnectionString = pms.ADOStrcnn

                Dim Da As New OleDbDataAdapter
                Da = New OleDbDataAdapter("select * from taxplan", rsTemp_)
                Da.Fill(dtMaster_TAXPlan)
                Da.Dispose()
            End If
            ' Only plan rows whose taxname matches this item are taken, ordered by orderby. The
            ' cascade below depends on that order, because each step can build on the tax of
            ' earlier steps.
            ldrTax = dtMaster_TAXPlan.Select("taxname='" & mstrTaxName.Trim & "'", "Taxname,orderby")

            llngTaxCalOn = ldrTax.Length
            If llngTaxCalOn > 0 Then
                For mintLoopTax As Integer = 0 To ldrTax.Length() - 1

                    Dim mdblNetamount3, mdblTaxAmt1, mblNetamount_Con, mblNetamount_More, mblNetamount_Less, mdblNetamount_Percentage As Double

                    mdblNetamount_Percentage = 0

                    ' The taxable quantity is the billed quantity, or billed plus free when the
                    ' plan row sets TaxonFree.
                    mblNetamount_Con = Val(mdblrqnty)
                    If ldrTax(mintLoopTax)("Percent").ToString <> "" Then
                        mblNetamount_More = ldrTax(mintLoopTax)("Percent")
                    Else
                        mblNetamount_More = 0
                    End If


                    ' LessPerOnAmt is a percentage abatement that reduces the taxable base before
                    ' tax is applied.
                    If ldrTax(mintLoopTax)("LessPerOnAmt") <> "" Then
                        mblNetamount_Less = Format(ldrTax(mintLoopTax)("LessPerOnAmt"), "########0.00")
                    Else
                        mblNetamount_Less = 0
                    End If

                    If ldrTax(mintLoopTax)("TaxonFree") = True Then
                        mblNetamount_Con = mdblrqnty + mdblFree
                    End If

                    ' When CalculateOn is "2" and TaxSur is "1", the accumulated earlier tax is
                    ' cleared, so this step does not add it to its base.
                    If ldrTax(mintLoopTax)("CalculateOn") = "2" And ldrTax(mintLoopTax)("TaxSur") = "1" Then
                        mdblTaxAmt3 = 0
                    End If

                    ' TaxOnRate chooses the base: "1" uses the column-3 rate, "2" uses NSP, "3"
                    ' treats NSP as tax-inclusive and removes the tax.
                    If ldrTax(mintLoopTax)("TaxOnRate") = "1" Then
                        mdblNetamount3 = mblNetamount_Con * mdblMRP
                    End If
                    If ldrTax(mintLoopTax)("TaxOnRate") = "2" Then
                        mdblNetamount3 = mblNetamount_Con * mdblNSP
                    End If

                    ' Example: quantity 10, NSP 105, Percent 5 gives 10 × 105 / 105 × 100 = 1000
                    ' as the pre-tax base.
                    If ldrTax(mintLoopTax)("TaxOnRate") = "3" Then
                        mdblNetamount3 = mblNetamount_Con * mdblNSP / (100 + mblNetamount_More) * 100
                    End If


                    ' Example: base 1000 with LessPerOnAmt 20 is reduced by 200.00 to 800.
                    If Val(mblNetamount_Less) > 0 Then
                        mdblNetamount_Percentage = mdblNetamount3 * mblNetamount_Less / 100
                        mdblNetamount_Percentage = Val(Format(mdblNetamount_Percentage, "########0.00"))
                    End If

                    mdblNetamount3 = mdblNetamount3 - mdblNetamount_Percentage

                    ' The column-7 value is subtracted from the base only when afterbefore is 1
                    ' and the base is rate-driven.
                    If ldrTax(mintLoopTax)("afterbefore") = 1 And ldrTax(mintLoopTax)("TaxOnRate") = "1" Then
                        mdblNetamount3 = mdblNetamount3 - DblPriceRs
                    End If


                    ' Tax from earlier plan rows is added to this base, so later rows tax the
                    ' earlier tax. With TaxSur 2 the base becomes that earlier tax alone, as a
                    ' surcharge.
                    mdblNetamount3 = mdblNetamount3 + mdblTaxAmt3
                    If ldrTax(mintLoopTax)("TaxSur") = 2 Then
                        mdblNetamount3 = mdblTaxAmt3
                    End If

                    ' Example: base 1000 at 5 percent gives 50.00. That amount joins the cascade
                    ' total, the line tax, and the ON AMOUNT sum of bases.
                    mdblTaxAmt1 = mdblNetamount3 * mblNetamount_More / 100
                    mdblTaxAmt1 = Val(Format(mdblTaxAmt1, "########0.00"))
                    mdblTaxAmt3 = mdblTaxAmt3 + mdblTaxAmt1
                    mdblOnAmount = mdblOnAmount + mdblNetamount3
                    mdblTaxAmt = mdblTaxAmt + mdblTaxAmt1

                Next
            End If

            ' Rate times quantity less only the first discount fills column 28.
            mdblGrmarTotal = mdblrqnty * mdblMRP - mdblDis1amt
            ' Rate plus tax per unit. Example: rate 50, tax 25, quantity 10 gives 52.50.
            mdblnsprate = mdblMRP + (mdblTaxAmt / mdblrqnty)

            larrRows = dttemp.NewRow()
            dttemp.Rows.Add(larrRows)
            larrRows(0) = mstrAlies
            larrRows(1) = mdblrqnty.ToString
            ' A positive scheme mark is shown beside the free quantity, as in "2+1(R)".
            If Val(mdblschmarks) > 0 Then
                larrRows(2) = mdblFree.ToString & "+" & mdblschmarks.ToString & "(R)"
            Else
                larrRows(2) = mdblFree.ToString
            End If
            ' Cases are computed on billed plus free quantity.
            larrRows(3) = CalculateProductCasePointInSale(llnginv_m, mdblrqnty + mdblFree)
            larrRows(4) = Format(mdblMRP, "########0.00")
            larrRows(5) = Format(mdblAmtST, "########0.00")
            ' Each total is added right after its column is filled. The TOTAL row reuses these
            ' sums, except for a few columns such as DIS1%, which have no total.
            dblTotAmt_Orignal = dblTotAmt_Orignal + mdblAmtST
            larrRows(6) = Format(mdblDISF, "########0.00##")
            larrRows(7) = Format(mdblDis1amt, "########0.00")
            dblTotDis1amt = dblTotDis1amt + mdblDis1amt
            larrRows(8) = Format(mdblDisamt, "########0.00")
            dblTotMrp = dblTotMrp + mdblDisamt
            larrRows(9) = Format(mdblDISF2, "########0.00##")
            larrRows(10) = Format(mdblDis1amt2, "########0.00")
            dblTotAmt = dblTotAmt + mdblDis1amt2
            larrRows(11) = Format(mdblNetAmount, "########0.00")
            dblTotNetAmt = dblTotNetAmt + mdblNetAmount

            larrRows(12) = Format(mdblTaxAmt, "########0.00")

            dblTotTax = dblTotTax + mdblTaxAmt
            larrRows(13) = Format(mdblnsprate, "########0.00")
            dblTotGrSaleAmt = dblTotGrSaleAmt + mdblnsprate


            larrRows(14) = Format(mdblNSP, "########0.00")
            larrRows(15) = Format(mdblGrAmt, "########0.00")

            dblTotGrSaleQty = dblTotGrSaleQty + mdblGrAmt
            larrRows(16) = Format(mdblOnAmount, "########0.00")
            dblTotST = dblTotST + mdblOnAmount

            larrRows(17) = Format(DblPriceRs1, "########0.00")
            larrRows(18) = Format(DblPriceRs2, "########0.00")
            dblTotDis = dblTotDis + DblPriceRs2

            larrRows(28) = Format(mdblGrmarTotal, "########0.00")
            Dim strMessage As String = ""

            ' The tax detail result is a string of items separated by "|PMS|", each made of
            ' ";"-separated fields. Field 5 gives the kind, field 2 the taxable amount, field 1
            ' the percentage and field 3 the tax.
            strMessage = TaxCal_DetailsWithTaxPlanStructure(mdblMRP, mdblNSP, mdblrqnty, mdblFree, DblPriceRs, mstrTaxName.ToString, 0, 0, 0, Val(P_ListGrid.get_TextMatrix(lngRow, 18)), 0, 0)
            If strMessage <> "" Then
                larrTaxItemList = Split(strMessage, "|PMS|", , vbBinaryCompare)
                For lintLoopTaxPerItemList = LBound(larrTaxItemList) To UBound(larrTaxItemList)
                    larrTaxPerItemList = Split(larrTaxItemList(lintLoopTaxPerItemList), ";")

                    ' Kind 0 fills the CGST columns, 2 the SGST columns and 1 the IGST columns. A
                    ' later item of the same kind overwrites the cells but still adds to the
                    ' totals.
                    If Val(larrTaxPerItemList(5)) = 0 Then

                        larrRows(19) = Format(Val(larrTaxPerItemList(2)), "########0.00")
                        larrRows(20) = Format(Val(larrTaxPerItemList(1)), "########0.00")
                        larrRows(21) = Format(Val(larrTaxPerItemList(3)), "########0.00")
                        dblTotCGSTP += Val(larrTaxPerItemList(2))
                        dblTotCGST += Val(larrTaxPerItemList(3))
                    ElseIf Val(larrTaxPerItemList(5)) = 2 Then

                        larrRows(22) = Format(Val(larrTaxPerItemList(2)), "########0.00")
                        larrRows(23) = Format(Val(larrTaxPerItemList(1)), "########0.00")
                        larrRows(24) = Format(Val(larrTaxPerItemList(3)), "########0.00")
                        dblTotSGSTP += Val(larrTaxPerItemList(2))
                        dblTotSGST += Val(larrTaxPerItemList(3))
                    ElseIf Val(larrTaxPerItemList(5)) = 1 Then

                        larrRows(25) = Format(Val(larrTaxPerItemList(2)), "########0.00")
                        larrRows(26) = Format(Val(larrTaxPerItemList(1)), "########0.00")
                        larrRows(27) = Format(Val(larrTaxPerItemList(3)), "########0.00")
                        dblTotIGSTP += Val(larrTaxPerItemList(2))
                        dblTotIGST += Val(larrTaxPerItemList(3))

                    End If

                Next
            End If

            ' Counts processed grid rows. This becomes the return value and decides whether a
            ' TOTAL row is added.
            asIcnt = asIcnt + 1
        Next lngRow


        ' A blank spacer row and a TOTAL row are appended only when more than one item was shown.
        If asIcnt > 1 Then
            larrRows = dttemp.NewRow()
            dttemp.Rows.Add(larrRows)
            larrRows = dttemp.NewRow()
            dttemp.Rows.Add(larrRows)
            larrRows(0) = "TOTAL"

            larrRows(5) = Format(dblTotAmt_Orignal, "########0.00")
            larrRows(7) = Format(dblTotDis1amt, "########0.00##")
            larrRows(8) = Format(dblTotMrp, "########0.00")
            larrRows(10) = Format(dblTotAmt, "########0.00")
            larrRows(11) = Format(dblTotNetAmt, "########0.00")
            larrRows(12) = Format(dblTotTax, "########0.00")
            larrRows(13) = Format(dblTotGrSaleAmt, "########0.00")

            larrRows(15) = Format(dblTotGrSaleQty, "########0.00")
            larrRows(16) = Format(dblTotST, "########0.00")
            larrRows(18) = Format(dblTotDis, "########0.00")
            larrRows(19) = Format(dblTotCGSTP, "########0.00")
            larrRows(21) = Format(dblTotCGST, "########0.00")
            larrRows(22) = Format(dblTotSGSTP, "########0.00")
            larrRows(24) = Format(dblTotSGST, "########0.00")
            larrRows(25) = Format(dblTotIGSTP, "########0.00")
            larrRows(27) = Format(dblTotIGST, "########0.00")


        End If
        ' The count is returned before the dialog opens. The caller gets it only after the dialog
        ' closes, because ShowDialog blocks.
        Sk_ShowProdDisTax_Grid = Val(asIcnt)

        ' The dialog title uses the invoice number from asFrm.Text5. The grid is unbound and
        ' cleared before dttemp is bound.
        Dim pfrm As New pmsFrmFormInformations
        pfrm.Text = "Details of Invoice No: " & asFrm.Text5.Text
        pfrm.tssMsg.Text = "Tax Details In Invoice."
        pfrm.DG.DataSource = Nothing
        pfrm.DG.Rows.Clear()
        pfrm.DG.DataSource = dttemp

        pfrm.DG.Columns(0).Width = 150
        pfrm.DG.Columns(1).Width = 70
        pfrm.DG.Columns(2).Width = 70
        pfrm.DG.Columns(3).Width = 75

        pfrm.DG.Columns(4).Width = 90
        pfrm.DG.Columns(5).Width = 80
        pfrm.DG.Columns(6).Width = 90
        pfrm.DG.Columns(7).Width = 90
        pfrm.DG.Columns(8).Width = 85
        pfrm.DG.Columns(9).Width = 100
        pfrm.DG.Columns(10).Width = 90
        pfrm.DG.Columns(11).Width = 90

        pfrm.DG.Columns(12).Width = 100
        pfrm.DG.Columns(13).Width = 90
        pfrm.DG.Columns(14).Width = 100
        pfrm.DG.Columns(15).Width = 100
        pfrm.DG.Columns(16).Width = 90

        pfrm.DG.Columns(17).Width = 110
        pfrm.DG.Columns(18).Width = 110


        pfrm.DG.Columns(19).Width = 100
        pfrm.DG.Columns(20).Width = 90
        pfrm.DG.Columns(21).Width = 110

        pfrm.DG.Columns(22).Width = 100
        pfrm.DG.Columns(23).Width = 90
        pfrm.DG.Columns(24).Width = 110
        pfrm.DG.Columns(25).Width = 100
        pfrm.DG.Columns(26).Width = 90
        pfrm.DG.Columns(27).Width = 130

        Dim k As Integer
        ' Every column except the product name is right-aligned, so numbers line up.
        For k = 1 To pfrm.DG.Columns.Count - 1
            pfrm.DG.Columns(k).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        Next

        ' The dialog is modal and owned by asFrm. dttemp is disposed only after the user closes
        ' it.
        pfrm.ShowDialog(asFrm)
        larrRows = Nothing
        drAmount = 0
        dttemp.Dispose()
    End Function
    ''' <summary>
    ''' Returns a quantity as "cases-pieces" from the product's noofcase. It returns an empty string
    ''' when the product is not found, noofcase is 1 or less, or qty is 0 or negative.
    ''' </summary>
    Public Function CalculateProductCasePointInSale(ByVal pno1 As Long, ByVal qty As Double) As String
        Dim larrRows() As DataRow
        larrRows = Product.Select("pno1=" & pno1)

        ' Product is filtered by pno1. Only the first match's noofcase is used.
        If larrRows.Length = 0 Then Return ""
        Dim strlocamt As String
        Dim lamt As Double
        Dim lcaseqty, lpcsqty As Integer
        strlocamt = String.Empty

        lamt = Val(larrRows(0)!noofcase.ToString)
        If lamt > 1 Then
            If qty > 0 Then
                ' Example: qty 25 with noofcase 12 gives 2 cases and 1 piece, shown as "2-1". qty
                ' 24 gives "2". Fractional pieces are truncated by Int.
                lcaseqty = Int(qty / lamt)
                lpcsqty = Int(qty Mod lamt)
                If lpcsqty > 0 Then
                    strlocamt = lcaseqty.ToString.Trim & "-" & lpcsqty.ToString.Trim
                Else
                    strlocamt = lcaseqty.ToString.Trim
                End If
            Else
                strlocamt = ""
            End If
        End If
        CalculateProductCasePointInSale = strlocamt
    End Function
    ''' <summary>
    ''' Returns True unless a matching xxx record exists and the chosen name differs from asCL. P_Cl
    ''' is not read. Errors are skipped, so a failed query leaves the default True.
    ''' </summary>
    Private Function asCheckMNOINXXXforSale(ByRef asFrm As Object, ByRef P_Cl As Object) As Boolean
        On Error Resume Next
        Dim asVouNo, asClNo As Object
        Dim asPCName, asName, asCL, asSQL As String
        ' The lookup key is the literal "[money]" prefix followed by the trimmed asClNo. A record
        ' matches when its sno column equals that key.
        asName = "[money]" & Trim(asClNo)
        asSQL = "select * from xxx where sno='" & asName & "'"
        Dim rsAsCheck As New ADODB.Recordset
        rsAsCheck.Open(asSQL, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)

        Dim objNetObj As New IWshRuntimeLibrary.WshNetwork
        asPCName = objNetObj.ComputerName
        ' True is the default. It changes only when a record is found and the names differ.
        asCheckMNOINXXXforSale = True

        If rsAsCheck.RecordCount > 0 Then
            ' A non-empty stored CL value replaces the local machine name as the value compared.
            If rsAsCheck.Fields("CL").Value <> "" Then
                asPCName = CType(rsAsCheck.Fields("cl").Value, String)
            End If
            ' On mismatch asVouNo receives asCL. asVouNo is a local variable, so the assignment
            ' has no effect outside this function.
            If asPCName <> asCL Then
                asVouNo = asCL
                asCheckMNOINXXXforSale = False
            End If
        End If
        ' The recordset is closed even on the True path, because error skipping keeps execution
        ' falling through to this line.
        rsAsCheck.Close()
    End Function
End Module
