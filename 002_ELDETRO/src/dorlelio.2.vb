' Computes the tax on one line item from a named tax plan, whose rows are read in orderby order
' and applied one after another. A first pass over the plan's rows builds a taxable base for each
' row from rate or MRP, quantity, optional free quantity, discounts and additional charges. It
' then applies the row's percent and keeps running totals, so a later row can be charged on top of
' earlier taxes. When an account code is given, only the tax from rows posted to that account is
' returned, and a plan with no row for that account yields 0. A second pass reopens the same plan
' through the ADODB connection and repeats a similar per-row calculation into its own totals,
' rounding to two decimals.
Option Strict Off
Option Explicit On

Partial Module pms

    ''' <summary>
    ''' Calculate Taxes.
    ''' </summary>
    ''' <param name="Rate1">Rate1.</param>
    ''' <param name="Mrp1">Mrp1.</param>
    ''' <param name="Qty1">Qty.</param>
    ''' <param name="Free1">Free.</param>
    ''' <param name="Dis1">Discount.</param>
    ''' <param name="TaxPlan1">Tax Plan.</param>
    ''' <param name="Addl">Additional Amount.</param>
    ''' <param name="acname">Account Code.</param>
    ''' <returns>Returns Tax Amount.</returns>
    Public Function TaxCalNew(ByVal Rate1 As Double, ByVal Mrp1 As Double, ByVal Qty1 As Double, ByVal Free1 As Double, ByVal Dis1 As Single, ByVal TaxPlan1 As String, ByVal Addl As Double, ByVal acname As Int16, ByVal ddd As Double, ByVal RsDis As Double) As Object
        ' With Resume Next at ERR1, any statement that raises an error is skipped and execution
        ' carries on with the next one, so a bad field value leaves the affected variable at its
        ' previous value rather than aborting the calculation.
        On Error GoTo ERR1
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42107 ' 'Function' statement doesn't return a value on all code paths
        Dim Rt2 As Microsoft.Office.Interop.Access.Dao.Recordset
        Dim vTaxPlan As String = String.Empty
        Dim Qty, FreeQty, Rate, Mrp, vDiscper As Double
        Dim Mss As String = String.Empty
        Mytable70.Index = "taxplan1"
        Dim Free As Boolean
        Dim Vaddp, vCalcOn, Gcharge, Disc, Vmrp, vrate As Double
        Dim vTaxshow, vFormshow As Double
        Dim vtdep, vtrndisc, vtaxamt, vAccTax, VIGST As Double
        Dim strsql As String = String.Empty
        vtdep = 0
        vAccTax = 0
        vtrndisc = 0
        ' The plan name is trimmed and its single quotes doubled so it fits inside the SQL
        ' literal; ordering by orderby fixes the sequence in which taxes compound.
        strsql = "select taxplan.* from taxplan where (taxname ='" & Replace(LTrim(RTrim(TaxPlan1)), "'", "''") & "') order by orderby"
        Rt2 = Db.OpenRecordset(strsql, Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)

        ' A positive account code is a filter: the plan must contain at least one row posted to
        ' that account, otherwise the function returns 0 before any tax is computed.
        If acname > 0 Then
            Dim xrc As Double = 0
            If Rt2.RecordCount > 0 Then

                'Loop until end.
                Rt2.MoveFirst()
                Do Until Rt2.EOF
                    If Rt2.Fields("account").Value = acname Then
                        xrc += 1
                    End If
                    ' Move to Next Record.
                    Rt2.MoveNext()
                Loop
            End If
            If xrc = 0 Then
                TaxCalNew = 0
                Exit Function
            End If
        End If


        If Rt2.RecordCount > 0 Then
            Rt2.MoveFirst()

        End If
        ' Each row is one tax component; vtrndisc carries the sum of earlier components' tax into
        ' later rows.
        While Not Rt2.EOF
            If Not IsDBNull(Rt2.Fields("taxsur").Value) Then
                vTaxshow = CDbl(Rt2.Fields("taxsur").Value)
            Else
                vTaxshow = 0
            End If
            If Not IsDBNull(Rt2.Fields("afterbefore").Value) Then
                vFormshow = CDbl(Rt2.Fields("afterbefore").Value)
            Else
                vFormshow = 0
            End If
            If Not IsDBNull(Rt2.Fields("taxonrate").Value) Then
                Vaddp = CDbl(Rt2.Fields("taxonrate").Value)
            Else
                Vaddp = 0
            End If
            If Not IsDBNull(Rt2.Fields("taxonfree").Value) Then
                Free = CBool(Rt2.Fields("taxonfree").Value)
            Else
                Free = False
            End If
            If Not IsDBNull(Rt2.Fields("calculateon").Value) Then
                vCalcOn = CDbl(Rt2.Fields("calculateon").Value)
            Else
                vCalcOn = 0
            End If
            If Not IsDBNull(Rt2.Fields("LessPerOnAmt").Value) Then
                Gcharge = CDbl(Rt2.Fields("LessPerOnAmt").Value)
            Else
                Gcharge = 0
            End If
            ' taxonrate picks the base: 1 uses the sale rate and is the only mode that applies
            ' discounts and the additional amount; 2 uses MRP; 3 backs tax out of an inclusive
            ' MRP.
            If Vaddp = 1 Then
                If Free = False Then
                    Vmrp = Rate1 * Qty1
                    vrate = Rate1 * Qty1
                Else
                    Vmrp = Rate1 * (Qty1 + Free1)

                    vrate = Rate1 * (Qty1 + Free1)
                End If
                ' A positive absolute discount (ddd) overrides the percentage discount; RsDis is
                ' then added on top of either.
                If ddd > 0 Then
                    Disc = ddd
                Else
                    Disc = vrate * Dis1 / 100
                End If
                If RsDis > 0 Then
                    Disc = Disc + RsDis
                End If
            ElseIf Vaddp = 2 Then
                If Free = False Then
                    Vmrp = Mrp1 * Qty1
                Else
                    Vmrp = Mrp1 * (Qty1 + Free1)
                End If
                Disc = 0
            ElseIf Vaddp = 3 Then
                If Free = False Then
                    ' Removes this row's own percent from an inclusive MRP: MRP 112 at 12 percent
                    ' gives 100/112*112 = 100 per unit.
                    Vmrp = (100 / (100 + Val(Rt2.Fields("percent").Value))) * Mrp1 * Qty1
                Else
                    Vmrp = (100 / (100 + Val(Rt2.Fields("percent").Value))) * Mrp1 * (Qty1 + Free1)
                End If
                Disc = 0
            End If
            ' Any calculateon value other than 2 compounds. Example: rate 100, qty 10, 5 percent
            ' discount, afterbefore 1, two rows of 6 percent. The first row yields (1000-50)*6/100
            ' = 57. A second row with calculateon 2 also yields 57. With calculateon 1, its base
            ' becomes 1057 and it yields (1057-50)*6/100 = 60.42.
            If vCalcOn = 2 Then
                Vmrp = Vmrp
            Else
                Vmrp = Vmrp + vtrndisc
            End If
            If Gcharge = 0 Then

            Else
                ' LessPerOnAmt cuts the base by a percentage; 10 on a base of 1000 leaves 900.
                Vmrp = Vmrp - (Vmrp * Gcharge / 100)

            End If
            If Vaddp = 1 Then

                If Addl = 0 Then

                Else
                    ' The additional amount is charged per billed unit and only in rate mode.
                    Vmrp = Vmrp + (Addl * Qty1)
                End If
            End If
            ' When less is positive, the discount is scaled down by that percentage; less 20 turns
            ' a discount of 50 into 40.
            If less > 0 Then
                Disc = Disc - (Disc * less / 100)
            End If
            Dim vsurt As Double
            Dim vTrnDisca As Double
            vsurt = 0 : vTrnDisca = 0
            Dim Vmrpp1 As Double
            Dim Vmrp23 As Double
            Vmrpp1 = Vmrp
            Vmrp23 = Vmrpp1
            ' Rows with a zero or empty percent add nothing and leave all running totals
            ' untouched.
            If Not (Val(Rt2.Fields("percent").Value) = 0) Then
                ' taxsur 2 taxes earlier tax rather than the goods value. Its base is vtdep, the
                ' total captured after the first taxed row, when calculateon is 2, and otherwise
                ' vtaxamt, the total so far.
                If Rt2.Fields("taxsur").Value = 2 Then
                    If vCalcOn = 2 Then
                        Vmrp23 = vtdep

                    Else

                        Vmrp23 = vtaxamt
                    End If
                End If
                ' afterbefore 1 subtracts the discount from the base before applying the percent;
                ' otherwise the discount is ignored for non-taxsur-3 rows.
                If Rt2.Fields("afterbefore").Value = 1 Then
                    If Rt2.Fields("taxsur").Value = 3 Then
                        ' taxsur 3 rows accumulate only in VIGST and lower Vmrpp1; they add
                        ' nothing to vtrndisc or vTrnDisca, so they never reach the returned
                        ' value.
                        vsurt = vtaxamt - vsurt + (((Vmrp23 - Disc) * (Rt2.Fields("percent").Value)) / 100)
                        VIGST = VIGST + ((Vmrp23 - Disc) * (Rt2.Fields("percent").Value)) / 100
                        Vmrpp1 = Vmrpp1 - (((Vmrp23 - Disc) * (Rt2.Fields("percent").Value)) / 100)
                    Else
                        ' vsurt is reset to 0 for each row, so in this branch vtaxamt simply grows
                        ' by the row's tax.
                        vtaxamt = vtaxamt - vsurt + (((Vmrp23 - Disc) * (Rt2.Fields("percent").Value)) / 100)
                        vtrndisc = vtrndisc + (((Vmrp23 - Disc) * (Rt2.Fields("percent").Value)) / 100)
                        vTrnDisca = (((Vmrp23 - Disc) * (Rt2.Fields("percent").Value)) / 100)
                        Vmrpp1 = Vmrpp1 + (((Vmrp23 - Disc) * (Rt2.Fields("percent").Value)) / 100)
                    End If
                Else
                    If Rt2.Fields("taxsur").Value = 3 Then
                        vsurt = vtaxamt - vsurt + (((Vmrp23 - Disc) * (Rt2.Fields("percent").Value)) / 100)
                        VIGST = VIGST + ((Vmrp23 - Disc) * (Rt2.Fields("percent").Value)) / 100
                        Vmrpp1 = Vmrpp1 - (((Vmrp23 - Disc) * (Rt2.Fields("percent").Value)) / 100)
                    Else
                        vtaxamt = vtaxamt - vsurt + ((Vmrp23 * (Rt2.Fields("percent").Value)) / 100)
                        vtrndisc = vtrndisc + ((Vmrp23 * (Rt2.Fields("percent").Value)) / 100)
                        vTrnDisca = ((Vmrp23 * (Rt2.Fields("percent").Value)) / 100)
                        Vmrpp1 = Vmrpp1 + (((Vmrp23) * (Rt2.Fields("percent").Value)) / 100)
                    End If
                End If
                ' vtdep latches the running total after the first row that produces tax, and later
                ' taxsur 2 rows with calculateon 2 use it as their base.
                If vtdep = 0 Then
                    vtdep = vtrndisc
                End If
                If Rt2.Fields("taxsur").Value = 1 Then
                    Vmrp23 = Vmrpp1
                Else
                    If Rt2.Fields("taxsur").Value = 3 Then
                        Vmrp23 = Vmrpp1
                    End If
                End If
                ' Only tax from rows whose account equals acname is summed for the filtered
                ' result.
                If Rt2.Fields("account").Value = acname Then
                    vAccTax = vAccTax + vTrnDisca
                End If

            End If

            Rt2.MoveNext()
        End While

        Dim vcgstper, vcessop, vintigstp, vigstamt, vsgsta, Cessact1, basic1 As Double
        Dim vbasic, vdisc1, discamt, cgstamt, sgstamt, rsdisc, vigsta, vsumigst, cessact, vcgsta, Sgsta, addsgst, addcgst, basic As Double
        Dim counttax As Integer
        vbasic = 0
        vdisc1 = 0
        discamt = 0
        cgstamt = 0
        sgstamt = 0
        rsdisc = 0
        vigsta = 0
        vsumigst = 0
        cessact = 0
        Mrp = 0
        vcgsta = 0
        Sgsta = 0
        addsgst = 0
        addcgst = 0
        Qty = Qty1
        FreeQty = Free1
        Rate = Rate1
        Mrp = Mrp1
        vDiscper = Dis1
        vTaxPlan = TaxPlan1
        discamt = 0
        rsdisc = 0
        ' Gross value is quantity times rate, before free quantity; the percentage discount is
        ' taken from it.
        basic = Val(Qty) * Val(Rate)
        vdisc1 = vDiscper
        vbasic = Val(basic)
        If Val(vDiscper) > 0 Then
            discamt = Val(basic) * Val(vDiscper) / 100
        End If
        vigsta = Val(basic) - Val(discamt) - Val(rsdisc)
        vcgsta = Val(Mrp) * Val(Qty)
        Dim rs1 As New ADODB.Recordset
        ' The plan is read again through the ADODB connection in the same orderby order.
        Mss = "Select * From Taxplan Where Taxname = '" & Replace(vTaxPlan, "'", "''") & "' Order By Taxname,orderby"
        rs1.Open(Mss, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
        counttax = rs1.RecordCount
        If counttax > 0 Then
            While Not rs1.EOF
                Cessact1 = 0
                ' The quantity taxed defaults to billed quantity and adds free quantity only for
                ' rows flagged TaxonFree.
                basic1 = Val(Qty)
                If IsDBNull(rs1.Fields("Percent").Value) = False Then
                    If rs1.Fields("Percent").Value.ToString <> "" Then
                        vcgstper = CDbl(rs1.Fields("Percent").Value)
                    Else
                        vcgstper = 0
                    End If
                Else
                    vcgstper = 0
                End If
                If IsDBNull(rs1.Fields("LessPerOnAmt").Value) = False Then
                    If rs1.Fields("LessPerOnAmt").Value.ToString <> "" Then
                        vcessop = CDbl(Format$(rs1.Fields("LessPerOnAmt").Value, "########0.00"))
                    Else
                        vcessop = 0
                    End If
                Else
                    vcessop = 0
                End If
                If rs1.Fields("TaxonFree").Value = True Then
                    basic1 = Val(Qty) + Val(FreeQty)
                End If
                ' vsgsta is the running tax total of this pass. It is zeroed here only when
                ' CalculateOn is 2 and TaxSur is 1, so that row is taxed on goods value alone;
                ' other rows have the total added to their base at the vsgsta addition below.
                If rs1.Fields("CalculateOn").Value = "2" And rs1.Fields("TaxSur").Value = "1" Then
                    vsgsta = 0
                End If
                If rs1.Fields("TaxOnRate").Value = "1" Then
                    vigstamt = Val(basic1) * Val(Rate)
                End If
                If rs1.Fields("TaxOnRate").Value = "2" Then
                    vigstamt = Val(basic1) * Val(Mrp)
                End If
                If (rs1.Fields("TaxOnRate").Value = "3") Then
                    ' Mode 3 removes this row's percent from the inclusive MRP, as in the first
                    ' pass.
                    vigstamt = Val(basic1) * Val(Mrp) / (100 + Val(vcgstper)) * 100
                End If
                If Val(vcessop) > 0 Then
                    Cessact1 = Val(vigstamt) * Val(vcessop) / 100
                    ' The cess-style reduction is rounded to two decimals before it is subtracted
                    ' from the base.
                    Cessact1 = Format$(Val(Cessact1), "########0.00")
                End If
                vigstamt = Val(vigstamt) - Val(Cessact1)
                ' Discounts are deducted only when the row is after-discount and rate-based.
                If rs1.Fields("afterbefore").Value = 1 And rs1.Fields("TaxOnRate").Value = "1" Then
                    vigstamt = Val(vigstamt) - Val(discamt) - Val(rsdisc)
                End If
                vigstamt = Val(vigstamt) + Val(vsgsta)
                ' TaxSur 2 replaces the base with the tax accumulated so far, so the percent
                ' applies to tax.
                If rs1.Fields("TaxSur").Value = 2 Then
                    vigstamt = vsgsta
                End If
                ' Tax is rounded to two decimals. For rate 100, qty 10 and 6 percent, the first
                ' row gives 60.00. A following compounding row taxes 1060 and gives 63.60.
                vintigstp = Val(vigstamt) * Val(vcgstper) / 100
                vintigstp = Format$(Val(vintigstp), "########0.00")
                vsgsta = Val(vsgsta) + Val(vintigstp)
                Sgsta = Val(Sgsta) + Val(vigstamt)
                vsumigst = Val(vsumigst) + Val(vintigstp)
                rs1.MoveNext()
            End While
        End If
        If rs1 IsNot Nothing Then
            rs1.Close()
        End If
        ' The account-filtered sum is returned only when it is positive and an account was given;
        ' otherwise the total tax from the first pass is returned.
        If vAccTax > 0 And acname > 0 Then
            TaxCalNew = vAccTax
        Else
            TaxCalNew = vtrndisc
        End If
        strsql = Nothing
        Exit Function
ERR1:
        Resume Next
#Enable Warning BC42105 ' Function doesn't return a value on all code paths
#Enable Warning BC42107 ' 'Function' statement doesn't return a value on all code paths
    End Function

End Module
