' Works out figures for a transfer-out form from preloaded tables and the form's own fields. The
' discount lookup filters the discount table through a fixed order of rules. It goes from
' party-specific to state-level to global, and within each from product to group to company to
' catch-all. The first rule that matches writes a cash or credit discount into the form. The tax
' summary groups the line grid by tax name into a second grid. The total routine first
' recalculates the line grid, then rebuilds discount, tax, add/less, round-off, refund and
' per-unit fields in a fixed order, with later steps reading values that earlier steps wrote into
' the form.
Imports System.Data.OleDb
Imports ELDETRO.CF1
Imports ELDETRO.Common
Imports ELDETRO.CommonNet4v2
Imports ELDETRO.KbModCommonForAll
Imports ELDETRO.CommonStaticFunctions
Imports ELDETRO.Validations
Imports ELDETRO.ModBeforeStart

Partial Module Module1101
    ''' <summary>
    ''' Returns True only when a matching slab is found and its discount is written to the form;
    ''' every early exit leaves the default False. It exits when the period text is empty, the
    ''' discount table has no rows, the party code is not in PartyTableAll, or no Product row has
    ''' pno1 equal to the product key.
    ''' </summary>
    Public Function asGeneralQtyAmountDiscountTOUT_180713(asFrm As Object, ByVal Amount_Qty As Double, ByVal WhatToDo As Integer) As Boolean
        ' With Resume Next, a failing conversion (for example a null company or groupname) just
        ' skips that line, so later filters may run with 0 or an empty group name.
        On Error Resume Next
        Dim strPeriod As String = String.Empty
        Dim whereClause As String = String.Empty
        Dim reversePeriod As Integer
        Dim party As Integer
        Dim companyCode As Integer
        Dim groupName As String = String.Empty
        ' less is reset before any early exit, so it is 0 even when no discount is found.
        less = 0
        strPeriod = asFrm.TextPrd.Text
        If strPeriod = "" Then Exit Function
        ' This AccessibleDescription value is the product key, matched against pno1 in Product and
        ' prodcode in the discount rows.
        reversePeriod = Val(asFrm.TextPrd.AccessibleDescription)
        party = Val(asFrm.TextParty.AccessibleDescription)

        Dim objDataAdapterDiscount As New OleDbDataAdapter
        If dtDiscount.Rows.Count = 0 Then Exit Function
        Dim partyDistrict As Integer
        Dim subview As New DataView
        ' PartyTableAll.DefaultView is the table's shared default view, so this row filter stays
        ' set on it after the function returns.
        subview = PartyTableAll.DefaultView
        subview.RowFilter = "pcode=" & Val(asFrm.TextParty.AccessibleDescription)
        If subview.Count = 0 Then subview.Dispose() : Exit Function
        partyDistrict = Val(subview(0).Item("partydistrict").ToString)
        reversePeriod = Val(asFrm.TextPrd.AccessibleDescription)
        Dim subProd As New DataView
        product.TableName = "Product"
        subProd.Table = product
        subProd.RowFilter = "pno1=" & reversePeriod
        If subProd.Count = 0 Then subProd.Dispose() : Exit Function
        companyCode = subProd(0).Item("company")
        groupName = subProd(0).Item("groupname")
        ' Apostrophes are doubled so the group name can sit inside a single-quoted RowFilter
        ' literal, e.g. Men's becomes Men''s.
        groupName = Replace(groupName, "'", "''")
        subProd.Dispose()

        Dim stateCode As Integer = 0
        stateCode = asFrm.partyState
        Dim Amount_QtystrCr As String = String.Empty
        ' WhatToDo = 1 matches the amount slab; any other value matches the quantity slab.
        ' Example: Amount_Qty 250 with WhatToDo 1 gives " and (250>=fromamt and 250<=toamt)".
        If WhatToDo = 1 Then
            Amount_QtystrCr = " and (" & Amount_Qty.ToString & ">=fromamt and " & Amount_Qty.ToString & "<=toamt)"
        Else
            Amount_QtystrCr = " and (" & Amount_Qty.ToString & ">=fromqty and " & Amount_Qty.ToString & "<=toqty)"
        End If
        ' Rows with no cash and no credit discount are never chosen.
        Amount_QtystrCr = Amount_QtystrCr & " and cash+credit >0"
        ' This is dtDiscount's shared default view, so whichever filter wins is still applied to
        ' it after return.
        Dim subview1 As DataView = dtDiscount.DefaultView
        ' First and most specific rule: this party with this product. Each following block is
        ' tried only when every earlier one found no row, and GoTo relation keeps the winning
        ' filter on subview1.
        whereClause = "partycode = " & party.ToString.Trim & " And prodcode = " & reversePeriod.ToString.Trim & " And companycode = 0 And len(trim(GroupName)) = 0 " & Amount_QtystrCr
        subview1.RowFilter = whereClause
        If subview1.Count > 0 Then
            GoTo relation
        End If

        subview1.RowFilter = ""
        whereClause = "partycode = " & party.ToString.Trim & " and groupname='" & groupName & "' and prodcode=0 and companycode=0 " & Amount_QtystrCr
        subview1.RowFilter = whereClause
        If subview1.Count > 0 Then
            GoTo relation
        End If

        subview1.RowFilter = ""
        whereClause = "partycode = " & party.ToString.Trim & " and companycode=" & companyCode.ToString.Trim & " and LEN(TRIM(groupname))=0 and prodcode=0 " & Amount_QtystrCr
        subview1.RowFilter = whereClause
        If subview1.Count > 0 Then
            GoTo relation
        End If

        subview1.RowFilter = ""
        whereClause = "partycode =" & party.ToString.Trim & " and companycode =0 and prodcode=0 and LEN(TRIM(groupname))=0 And Statecode =0 " & Amount_QtystrCr
        subview1.RowFilter = whereClause
        If subview1.Count > 0 Then
            GoTo relation
        End If

        '''FOR STATE CODE

        subview1.RowFilter = ""
        ' State-level rules only consider rows whose partycode is 0, for the party's state taken
        ' from partyState.
        whereClause = "statecode=" & stateCode.ToString & " And partycode = 0  and prodcode=" & reversePeriod.ToString.Trim & " and companycode=0 and LEN(TRIM(groupname))=0 " & Amount_QtystrCr
        subview1.RowFilter = whereClause
        If subview1.Count > 0 Then
            GoTo relation
        End If


        subview1.RowFilter = ""
        whereClause = "statecode=" & stateCode.ToString & " And partycode = 0  and groupname='" & groupName & "' and prodcode=0 and companycode=0 " & Amount_QtystrCr
        subview1.RowFilter = whereClause
        If subview1.Count > 0 Then
            GoTo relation
        End If

        subview1.RowFilter = ""
        whereClause = "statecode=" & stateCode.ToString & "  And partycode = 0 and companycode=" & companyCode.ToString.Trim & " and LEN(TRIM(groupname))=0 and prodcode=0 " & Amount_QtystrCr
        subview1.RowFilter = whereClause
        If subview1.Count > 0 Then
            GoTo relation
        End If

        subview1.RowFilter = ""
        whereClause = "statecode=" & stateCode.ToString & " And partycode = 0 and companycode=0 and LEN(TRIM(groupname))=0 and prodcode=0 " & Amount_QtystrCr
        subview1.RowFilter = whereClause
        If subview1.Count > 0 Then
            GoTo relation
        End If

        subview1.RowFilter = ""
        ' Global rules need both partycode and statecode to be 0, tried again from product to
        ' group to company.
        whereClause = "partycode = 0 and companycode=0 and LEN(TRIM(groupname))=0 And Statecode =0 and prodcode =" & reversePeriod.ToString.Trim & " " & Amount_QtystrCr
        subview1.RowFilter = whereClause
        If subview1.Count > 0 Then
            GoTo relation
        End If

        subview1.RowFilter = ""
        whereClause = "partycode = 0 and groupname ='" & groupName & "' and prodcode=0 and companycode=0 And Statecode =0 " & Amount_QtystrCr
        subview1.RowFilter = whereClause
        If subview1.Count > 0 Then
            GoTo relation
        End If

        subview1.RowFilter = ""
        whereClause = "partycode = 0 and companycode =" & companyCode.ToString.Trim & " and prodcode=0 and LEN(trim(groupname))=0 And Statecode =0 " & Amount_QtystrCr
        subview1.RowFilter = whereClause
        If subview1.Count > 0 Then
            GoTo relation
        End If

        subview1.RowFilter = ""
        ' Final catch-all with every key 0; if even this finds nothing, the function returns
        ' False.
        whereClause = "partycode=0 and companycode=0 and prodcode=0 and LEN(TRIM(groupname))=0 And Statecode =0 " & Amount_QtystrCr
        subview1.RowFilter = whereClause
        If subview1.Count > 0 Then
            GoTo relation
        Else
            Exit Function
        End If


' Only the first row of the winning filter is used when several slabs match.
relation:

        Dim fromQty As Double = 0
        Dim toQty As Double = 0
        Dim fromAmt As Double = 0
        Dim toAmt As Double = 0
        Dim cash As Double = 0
        Dim credit As Double = 0
        fromQty = subview1(0).Item("fromQty")
        toQty = subview1(0).Item("toQty")
        fromAmt = subview1(0).Item("fromAmt")
        toAmt = subview1(0).Item("toAmt")
        cash = subview1(0).Item("cash")
        credit = subview1(0).Item("credit")
        Dim discountValue As Double
        Dim paymentMode As String = String.Empty
        paymentMode = UCase(asFrm.Combo9.Text)

        If WhatToDo = 1 Then
            ' The range was already enforced by the filter, but this extra sum test rejects a 0–0
            ' slab. Example: Amount_Qty 0 matches fromamt 0 and toamt 0 in the filter, yet 0+0 is
            ' not > 0, so nothing is written and False is returned.
            If fromAmt + toAmt > 0 Then
                If Amount_Qty >= fromAmt And Amount_Qty <= toAmt Then
                    ' Only the text CASH, in any letter case, selects the cash column; any other
                    ' text, including empty, takes credit.
                    If UCase(paymentMode) = "CASH" Then
                        discountValue = subview1(0).Item("cash")
                    Else
                        discountValue = subview1(0).Item("credit")
                    End If
                    ' A nonzero multidiscount parameter sends the value to _txtDiscCommon_4;
                    ' otherwise it goes to Text32, which TransferOutCalTotal uses as a percentage
                    ' of the gross amount.
                    If GetParameterDataTable("multidiscount", False, 0) <> 0 Then
                        asFrm._txtDiscCommon_4.Text = discountValue.ToString()
                    Else
                        asFrm.Text32.Text = discountValue.ToString()
                    End If

                    asGeneralQtyAmountDiscountTOUT_180713 = True
                End If
            End If

        Else
            If fromQty + toQty > 0 Then
                If Amount_Qty >= fromQty And Amount_Qty <= toQty Then
                    If UCase(paymentMode) = "CASH" Then
                        discountValue = subview1(0).Item("cash")
                    Else
                        discountValue = subview1(0).Item("credit")
                    End If
                    If GetParameterDataTable("multidiscount", False, 0) <> 0 Then
                        asFrm._txtDiscCommon_4.Text = discountValue.ToString()
                    Else
                        asFrm.Text32.Text = discountValue.ToString()
                    End If
                    asGeneralQtyAmountDiscountTOUT_180713 = True
                End If
            End If
        End If
        subview = Nothing


    End Function

    ''' <summary>
    ''' Rebuilds MSHFlexGrid4 as a three-column summary with one row per tax name from Combo10. Each
    ''' row sums ListGrid column 8 (Tax On Amt.) and column 16 (Tax Amt.) over the grid rows whose
    ''' column 9 equals that name. Example: two VAT 5 rows with 100 and 200 in column 8 give a VAT 5
    ''' row showing 300.00.
    ''' </summary>
    Public Sub TOutTaxClassification(ByRef FrmTout As Form1101)

        On Error Resume Next
        Dim tj As Integer
        Dim cols As Integer
        Dim taxname As String = String.Empty
        FrmTout.MSHFlexGrid4.Clear()
        FrmTout.MSHFlexGrid4.ClearStructure()
        ' The grid starts with a header and one empty row; each match fills the last row and then
        ' appends a new one, so one blank row always stays at the bottom.
        FrmTout.MSHFlexGrid4.Rows = 2
        FrmTout.MSHFlexGrid4.Cols = 3
        FrmTout.MSHFlexGrid4.ColWidth(0) = 1600
        FrmTout.MSHFlexGrid4.ColWidth(1) = 1500
        FrmTout.MSHFlexGrid4.ColWidth(2) = 1400
        FrmTout.MSHFlexGrid4.TextMatrix(0, 0) = "Tax Name"
        FrmTout.MSHFlexGrid4.TextMatrix(0, 1) = "Tax On Amt."
        FrmTout.MSHFlexGrid4.TextMatrix(0, 2) = "Tax Amt."
        Dim taxamt As Double
        Dim taxonamt As Double
        Dim matchFound As Boolean
        For cols = 0 To FrmTout.Combo10.Items.Count - 1
            taxname = ""
            taxamt = 0
            taxonamt = 0
            matchFound = False
            taxname = FrmTout.Combo10.Items(cols).ToString
            For tj = 0 To FrmTout.ListGrid.Rows - 1
                If taxname = FrmTout.ListGrid.TextMatrix(tj, 9) Then
                    taxonamt = taxonamt + Val(FrmTout.ListGrid.TextMatrix(tj, 8))
                    taxamt = taxamt + Val(FrmTout.ListGrid.TextMatrix(tj, 16))
                    matchFound = True
                End If
            Next
            ' Tax names with no matching line-grid row are left out of the summary.
            If matchFound Then
                tj = FrmTout.MSHFlexGrid4.Rows - 1
                FrmTout.MSHFlexGrid4.TextMatrix(tj, 0) = taxname
                ' This format shows at least two and at most ten decimals.
                FrmTout.MSHFlexGrid4.TextMatrix(tj, 1) = Format(CDbl(taxonamt), "0.00########")
                FrmTout.MSHFlexGrid4.TextMatrix(tj, 2) = Format(CDbl(taxamt), "0.00########")
                FrmTout.MSHFlexGrid4.Rows = FrmTout.MSHFlexGrid4.Rows + 1
            End If
        Next
        FrmTout.FrameTaxDesc.Visible = True

    End Sub

    ''' <summary>
    ''' Recomputes the item and bill totals shown on the form. The error handler resumes at the
    ''' statement after any failing one, so a runtime error skips that statement and the rest still
    ''' runs.
    ''' </summary>
    Public Sub TransferOutCalTotal(ByRef asFrm As Form1101)

        On Error GoTo ends
        Dim cDisRounded As Double
        Dim taxableamount As Double
        Dim discounttojquantity As Double
        Dim discountquantity As Object
        Dim rate As Double
        Dim Qty As Double
        Dim GrossAmount As Double
        Dim strDisc As Double
        Dim objDataAdapterDiscount As Microsoft.Office.Interop.Access.Dao.Recordset
        Dim strPeriod As String = String.Empty
        Dim reverseperiod As String = String.Empty
        Dim party As String = String.Empty
        Dim period As Double
        Dim DiscOnMrp, actualrate As Double
        Dim billrs As String = String.Empty
        Dim amtwithexciseQty As Double
        Dim inclusiveRate As Double
        Dim taxamount As Double
        Dim totalroundoff As Double
        Dim totaladdless As Double
        Dim deficit As Double

        Dim cDis, cap, mrpwotax As Double
        Dim excisequantity As Double
        Dim GrossAmt As Double
        Dim amtdisc As Double
        ' The line grid is recalculated first so that the totals read below reflect it.
        asCalculateListGridItemForTout(asFrm)
        inclusiveRate = 0
        ' A positive MRP-inclusive rate overwrites the rate in Text8, which then feeds the gross
        ' amount.
        inclusiveRate = MrpInclusiveRate(Val(asFrm.Text43.Text), asFrm.Combo10.Text)
        If inclusiveRate > 0 Then
            asFrm.Text8.Text = inclusiveRate
        End If
        If Val(asFrm.txtRsQty.Text) <> 0 Then
            asFrm.Text56.Text = Val(asFrm.txtRsQty.Text) * Val(asFrm.Text23.Text)
        Else
            asFrm.Text56.Text = ""
        End If
        amtwithexciseQty = 0
        If asFrm.txtExcise.Visible = True Then
            excisequantity = Val(asFrm.Text23.Text) * Val(asFrm.txtExcise.Text)
        Else
            excisequantity = 0
        End If
        ' Example: Text23 10 and Text8 50 give GrossAmount 500; with Text32 at 5 and no excise,
        ' taxableamount becomes 25.00.
        GrossAmount = Val(asFrm.Text23.Text) * Val(asFrm.Text8.Text)
        taxableamount = Format(((GrossAmount - excisequantity) * Val(asFrm.Text32.Text) / 100), "#########0.00")

        ' Percentages in txtDiscCommon(8) to (11) apply to the same base (gross less excise), and
        ' the results are written to txtDiscCommon(12) to (15).
        DiscOnMrp = Format(((GrossAmount - excisequantity) * Val(asFrm.txtDiscCommon(8).Text) / 100), "#########0.00")
        actualrate = Format(((GrossAmount - excisequantity) * Val(asFrm.txtDiscCommon(9).Text) / 100), "#########0.00")
        mrpwotax = Format(((GrossAmount - excisequantity) * Val(asFrm.txtDiscCommon(10).Text) / 100), "#########0.00")
        cap = Val(Format(((GrossAmount - excisequantity) * Val(asFrm.txtDiscCommon(11).Text) / 100), "#########0.00"))
        asFrm.txtDiscCommon(12).Text = DiscOnMrp
        asFrm.txtDiscCommon(13).Text = actualrate
        asFrm.txtDiscCommon(14).Text = mrpwotax
        asFrm.txtDiscCommon(15).Text = cap

        amtwithexciseQty = Val(asFrm.Text56.Text)

        taxableamount = taxableamount + Val(asFrm.Text56.Text) + Val(asFrm.txtDisAmt.Text)

        amtdisc = Val(asFrm.Text27.Text)
        ' Only a positive Text27 percentage reduces the figure further. Example: 25 with Text27 at
        ' 10 becomes 22.5.
        If amtdisc > 0 Then
            taxableamount = taxableamount - (taxableamount * amtdisc / 100)
        End If

        asFrm.Text33.Text = Format(taxableamount, "########0.00")
        amtwithexciseQty = Val(asFrm.Text56.Text) + Val(asFrm.txtDisAmt.Text)

        taxamount = TaxCal_NET(Val(asFrm.Text8.Text), Val(asFrm.Text43.Text), Val(asFrm.Text23.Text), Val(asFrm.Text19.Text),
                           Val(asFrm.Text32.Text), asFrm.Combo10.Text, 0, 0,
0,
amtwithexciseQty,
Val(asFrm.Text41.Text), 0, 0,
"", False)

        asFrm.Text35.Text = Format(taxamount, "########0.00") 'AFTER REMOVE ROUNDOFF BEFORE USING VAT, ENABLE THIS
        asFrm.Text9.Text = Format(GrossAmount, "########0.00")
        totaladdless = Val(asFrm.Text12.Text) + Val(asFrm.Text40.Text) - Val(asFrm.Text4.Text)
        strDisc = 0

        ' A zero Text15 makes the Text11 percentage apply to the add/less total instead. Example:
        ' add/less 1000 and Text11 at 2 give 20.00.
        strDisc = Val(asFrm.Text15.Text) '(TEXT15.text contain amt whereas txtDiscCommon(2) contains char like "%", "Rs" etc.
        If strDisc = 0 Then
            discounttojquantity = totaladdless * Val(asFrm.Text11.Text) / 100
        Else
            discounttojquantity = strDisc * Val(asFrm.Text11.Text) / 100
        End If

        asFrm.Text10.Text = Format(discounttojquantity, "########0.00")

        totalroundoff = totaladdless - discounttojquantity
        totalroundoff = totalroundoff + Val(asFrm.Text31.Text)

        ' Settings 1 and 2 show the Math.Round difference, which uses banker's rounding, so 1000.5
        ' rounds to 1000 and shows -0.50; any other setting shows 0.00.
        If GetParameterDataTable("RoundedValue", False, 0) = 0 Then
            asFrm.Text52.Text = "0.00"
        ElseIf GetParameterDataTable("RoundedValue", False, 0) = 1 Then
            asFrm.Text52.Text = Format(Math.Round(totalroundoff) - totalroundoff, "########0.00")
        ElseIf GetParameterDataTable("RoundedValue", False, 0) = 2 Then
            asFrm.Text52.Text = Format(Math.Round(totalroundoff) - totalroundoff, "########0.00")
        Else
            asFrm.Text52.Text = "0.00"
        End If

        asFrm.Text14.Text = Format(RoundT(totalroundoff, "RoundedValue"), "########0.00")

        If useRefundAmountTout = True Then
            ' A negative net total with Text31 set becomes a refund. Example: Text14 at -150 moves
            ' 150.00 to the refund field and sets Text14 to 0.00.
            If Val(asFrm.Text14.Text) < 0 And (Val(asFrm.Text31.Text) <> 0) Then
                deficit = Val(asFrm.Text14.Text) * -1
                asFrm.txtRefundAmount.Text = Format(deficit, "####0.00")
                asFrm.Text14.Text = "0.00"
            ElseIf Val(asFrm.Text14.Text) > 0 And Val(asFrm.txtRefundAmount.Text) <> 0 Then
                asFrm.txtRefundAmount.Text = Format(0, "####0.00")
            End If
            If (Val(asFrm.Text31.Text) = 0) Then
                asFrm.txtRefundAmount.Text = Format(0, "####0.00")
            End If
        Else
            asFrm.txtRefundAmount.Text = Format(0, "####0.00")
        End If


        strPeriod = asFrm.TextPrd.Text
        ' The totals above are already written, so an empty period only skips the per-unit figures
        ' below.
        If strPeriod = "" Then Exit Sub
        reverseperiod = Val(asFrm.TextPrd.AccessibleDescription)
        billrs = asFrm.Text13.Text.Trim
        strPeriod = Val(asFrm.Text8.Text)
        rate = Val(asFrm.Text23.Text)
        Qty = Val(asFrm.Text19.Text)
        GrossAmt = strPeriod * rate
        period = Val(asFrm.Text32.Text)
        discountquantity = Val(asFrm.Text33.Text)
        ' A zero Text32 resets taxableamount to 0 before the amounts in Text56 and txtDisAmt are
        ' added.
        If period <> 0 Then
            taxableamount = Format(((GrossAmt - excisequantity) * period / 100), "########0.00")

            taxableamount = taxableamount + Val(asFrm.Text56.Text)
        Else
            discounttojquantity = 0
            taxableamount = discounttojquantity
        End If
        If Val(asFrm.Text56.Text) <> 0 Or Val(asFrm.txtDisAmt.Text) <> 0 Then
            taxableamount = Format(Val(taxableamount) + Val(asFrm.Text56.Text) + Val(asFrm.txtDisAmt.Text), "#######0.00")

        End If
        ' A zero divisor with a zero numerator yields NaN, which the IsNaN checks keep off the
        ' form.
        cDis = (GrossAmt + taxamount - taxableamount) / (rate + Qty)
        ' Formatting and reading back with Val rounds to four decimals. Example: 12.345678 becomes
        ' 12.3457.
        cDisRounded = Format(cDis, "########0.00##")
        cDisRounded = Val(cDisRounded)
        If Not Double.IsNaN(cDisRounded) Then asFrm.Text54.Text = Format(cDisRounded, "#######0.00##") 'Condition ADD on 15.03.2010
        If Not Double.IsNaN(cDisRounded) Then asFrm.Text55.Text = Format(cDisRounded * (rate + Qty), "#######0.00")

        cDisRounded = 0
        cDis = 0
        discountquantity = Nothing
        period = 0
        GrossAmt = 0
        Qty = 0
        rate = 0
        objDataAdapterDiscount = Nothing
        billrs = Nothing
        reverseperiod = Nothing
        strPeriod = Nothing
        totalroundoff = 0
        discounttojquantity = 0
        strDisc = 0
        totaladdless = 0
        taxableamount = 0
        GrossAmount = 0
        inclusiveRate = 0
        deficit = 0
        excisequantity = 0
        party = Nothing
        taxamount = 0
        amtwithexciseQty = 0
        amtdisc = 0
        ' Exit Sub keeps normal flow from running into the error label.
        Exit Sub
ends:
        Resume Next
    End Sub
End Module
