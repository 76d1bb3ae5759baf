' Finds the discount rates for one party and one product and writes them into text boxes on the
' passed-in form. The party code, invoice type and two non-blank name fields are read from the
' form's controls, and the product code is passed as a parameter. Up to twelve queries on the
' discount table run in a fixed order, from the most specific rule to the most general, and the
' first query that returns rows supplies all seven values from its first row. Parameter flags then
' decide how the credit rates are laid out on the form. The lessBy value and any positive scheme
' values are written last.
Imports System.Data.SqlClient

Imports System.Data.OleDb

Partial Module pmsModSale

    ' ====================================================================================================
    ' PURPOSE: RETURNS DISTRIBUTOR DISCOUNT PERCENTAGES
    ' ====================================================================================================
    Function DiscountMasterDistribution_Sql(ByVal asFrm As Object, ByVal ProductName As String, ByVal Productcode As Long) As Double
        ' Any runtime error skips only the failing statement and execution goes on. A DBNull
        ' column or a missing control on the late-bound form therefore leaves that one value
        ' unchanged instead of aborting the lookup.
        On Error Resume Next
        Dim rs As New DataTable
        Dim dC As Double = 0 'Cash discount
        Dim dCr As Double = 0 'Credit 1 discount
        Dim dCr2 As Double = 0 'credit 2 discount
        Dim dCr3 As Double = 0 'credit 3 discount
        Dim dS As Double = 0 'scheme discount percentage
        Dim dSa As Double = 0 'scheme discount amount (if exist)
        Dim mCode As Long = 0
        Dim Pcode As Integer = 0
        Dim company As Integer = 0
        Dim groupname As String = ""
        Dim DiscountScheme As Integer '1 - CREDIT, 2 -CASH
        Dim lessBy As Double = 0


        ' The form is typed as Object, so every control access here is late-bound. Only the exact
        ' text "Cash" selects scheme 2, and any other text, including an empty box, counts as
        ' credit.
        If asFrm.cmbInvoiceType.Text = "Cash" Then
            DiscountScheme = 2
        Else
            DiscountScheme = 1
        End If
        ' Each early exit leaves the form untouched, and the function returns its default of 0.
        If asFrm.TextPName.Text.trim = "" Then
            Exit Function
        Else
        End If
        If asFrm.txtpcode.text = "" Then
            Exit Function
        Else
            ' The party code text is converted to an Integer. If the text is not numeric, the
            ' conversion error is skipped and Pcode stays 0, so the party-level queries below then
            ' search partycode 0.
            Pcode = asFrm.txtpcode.text
        End If
        ' This box only has to be non-blank. Its value is not used anywhere else in this function.
        If asFrm.TextPrd.Text.trim = "" Then
            Exit Function
        Else
        End If
        mCode = Productcode
        Dim rsmain As New DataTable
        ' Str on a positive number puts a leading space in front, for example Str(1234) gives "
        ' 1234", so LTrim/RTrim produce "1234" before it is joined into the SQL.
        rsmain = pmsReturnDataTable("select company,groupname from product where pno1=" & LTrim(RTrim(Str(mCode))))
        ' If the product is not in the product table, nothing is written to the form.
        If rsmain.Rows.Count > 0 Then
            ' The product's company and group drive the company-level and group-level fallbacks
            ' below. If the group is null, its assignment is skipped and groupname stays an empty
            ' string.
            company = rsmain.Rows(0).Item("company")
            groupname = rsmain.Rows(0).Item("groupname")
        Else
            Exit Function
        End If
        ' The function's own return value is set to 0 here and not assigned again. Results reach
        ' the caller only through the form's controls.
        DiscountMasterDistribution_Sql = 0
        lessBy = 0
        Dim SQL As String = ""

        ' Tier 1 is a rule for this party and this exact product, with company 0 and a blank
        ' group. The other tiers use the same zero or blank filters to mark the fields that a rule
        ' does not key on.
        SQL = "select discount.* from discount where partycode = " & LTrim(RTrim(Str(Pcode))) & " and prodcode=" & LTrim(RTrim(Str(mCode))) & " and companycode=0 and LEN(LTRIM(RTRIM(groupname)))=0"
        rs = pmsReturnDataTable(SQL)
        If rs.Rows.Count > 0 Then
            ' Every tier copies the same seven columns from row 0, so the first match decides all
            ' the rates together. Later tiers are never combined with an earlier one.
            lessBy = rs.Rows(0).Item("lessby")
            dC = rs.Rows(0).Item("cash")
            dCr = rs.Rows(0).Item("credit")
            dCr2 = rs.Rows(0).Item("credit2")
            dCr3 = rs.Rows(0).Item("credit3")
            dS = rs.Rows(0).Item("rsdis")
            dSa = rs.Rows(0).Item("disamt")
        Else
            ' Before the next query the table is reset. The call below replaces the variable in
            ' any case.
            rs.Dispose()
            rs = New DataTable
            rs.Clear()


            ' Tier 2 is a rule for this party and the product's group. Single quotes in the group
            ' name are doubled so the SQL literal stays intact, so O'Neil becomes O''Neil.
            SQL = "select discount.* from discount where partycode = " & LTrim(RTrim(Str(Pcode))) & " and groupname='" & Replace(LTrim(RTrim(groupname)), "'", "''") & "' and prodcode=0 and companycode=0"
            rs = pmsReturnDataTable(SQL)
            If rs.Rows.Count > 0 Then
                lessBy = rs.Rows(0).Item("lessby")
                dC = rs.Rows(0).Item("cash")
                dCr = rs.Rows(0).Item("credit")
                dCr2 = rs.Rows(0).Item("credit2")
                dCr3 = rs.Rows(0).Item("credit3")
                dS = rs.Rows(0).Item("rsdis")
                dSa = rs.Rows(0).Item("disamt")
            Else
                rs.Dispose()
                rs = New DataTable
                rs.Clear()

                ' Tier 3 is a rule for this party and the product's company.
                SQL = "select discount.* from discount where partycode = " & LTrim(RTrim(Str(Pcode))) & " and companycode=" & LTrim(RTrim(Str(company))) & " and LEN(LTRIM(RTRIM(groupname)))=0 and prodcode=0"
                rs = pmsReturnDataTable(SQL)
                If rs.Rows.Count > 0 Then
                    lessBy = rs.Rows(0).Item("lessby")
                    dC = rs.Rows(0).Item("cash")
                    dCr = rs.Rows(0).Item("credit")
                    dCr2 = rs.Rows(0).Item("credit2")
                    dCr3 = rs.Rows(0).Item("credit3")
                    dS = rs.Rows(0).Item("rsdis")
                    dSa = rs.Rows(0).Item("disamt")
                Else
                    rs.Dispose()
                    rs = New DataTable
                    rs.Clear()
                    ' Tier 4 is the party's general rule, with no product, group or company, and
                    ' it also requires statecode 0.
                    SQL = "select discount.* from discount where partycode =" & LTrim(RTrim(Str(Pcode))) & " and companycode =0 and prodcode=0 and LEN(LTRIM(RTRIM(groupname)))=0 And Statecode =0"
                    rs = pmsReturnDataTable(SQL)
                    If rs.Rows.Count > 0 Then
                        lessBy = rs.Rows(0).Item("lessby")
                        dC = rs.Rows(0).Item("cash")
                        dCr = rs.Rows(0).Item("credit")
                        dCr2 = rs.Rows(0).Item("credit2")
                        dCr3 = rs.Rows(0).Item("credit3")
                        dS = rs.Rows(0).Item("rsdis")
                        dSa = rs.Rows(0).Item("disamt")
                    Else
                        rs.Dispose()
                        rs = New DataTable
                        rs.Clear()


                        ' Tier 5 starts the state-level rules, which have partycode 0. The
                        ' subquery walks from the party's district to its area and then to its
                        ' state, and the outer query matches rules for that state and this
                        ' product.
                        SQL = "select discount.* from discount WHERE statecode in (select state.stateno from ((state left join area on state.stateno = area.stateno) left join district on area.areano = district.areano) left join party on district.districtno = party.partydistrict where party.pcode = " & LTrim(RTrim(Str(Pcode))) & ") And partycode = 0  and prodcode=" & LTrim(RTrim(Str(mCode))) & " and companycode=0 and LEN(LTRIM(RTRIM(groupname)))=0"
                        rs = pmsReturnDataTable(SQL)
                        If rs.Rows.Count > 0 Then
                            lessBy = rs.Rows(0).Item("lessby")
                            dC = rs.Rows(0).Item("cash")
                            dCr = rs.Rows(0).Item("credit")
                            dCr2 = rs.Rows(0).Item("credit2")
                            dCr3 = rs.Rows(0).Item("credit3")
                            dS = rs.Rows(0).Item("rsdis")
                            dSa = rs.Rows(0).Item("disamt")
                        Else
                            rs.Dispose()
                            rs = New DataTable
                            rs.Clear()

                            ' Tier 6 is a state rule for the product's group, with the quote
                            ' doubling used in tier 2.
                            SQL = "select discount.* from discount WHERE statecode in (select state.stateno from ((state left join area on state.stateno = area.stateno) left join district on area.areano = district.areano) left join party on district.districtno = party.partydistrict where party.pcode = " & LTrim(RTrim(Str(Pcode))) & ") And partycode = 0  and groupname='" & Replace(LTrim(RTrim(groupname)), "'", "''") & "' and prodcode=0 and companycode=0"
                            rs = pmsReturnDataTable(SQL)
                            If rs.Rows.Count > 0 Then
                                lessBy = rs.Rows(0).Item("lessby")
                                dC = rs.Rows(0).Item("cash")
                                dCr = rs.Rows(0).Item("credit")
                                dCr2 = rs.Rows(0).Item("credit2")
                                dCr3 = rs.Rows(0).Item("credit3")
                                dS = rs.Rows(0).Item("rsdis")
                                dSa = rs.Rows(0).Item("disamt")
                            Else
                                rs.Dispose()
                                rs = New DataTable
                                rs.Clear()

                                ' Tier 7 is a state rule for the product's company.
                                SQL = "select discount.* from discount WHERE statecode in (select state.stateno from ((state left join area on state.stateno = area.stateno) left join district on area.areano = district.areano) left join party on district.districtno = party.partydistrict where party.pcode = " & LTrim(RTrim(Str(Pcode))) & ") And partycode = 0 and companycode=" & LTrim(RTrim(Str(company))) & " and LEN(LTRIM(RTRIM(groupname)))=0 and prodcode=0"
                                rs = pmsReturnDataTable(SQL)
                                If rs.Rows.Count > 0 Then
                                    lessBy = rs.Rows(0).Item("lessby")
                                    dC = rs.Rows(0).Item("cash")
                                    dCr = rs.Rows(0).Item("credit")
                                    dCr2 = rs.Rows(0).Item("credit2")
                                    dCr3 = rs.Rows(0).Item("credit3")
                                    dS = rs.Rows(0).Item("rsdis")
                                    dSa = rs.Rows(0).Item("disamt")
                                Else
                                    rs.Dispose()
                                    rs = New DataTable
                                    rs.Clear()


                                    ' Tier 8 is the general rule for the party's state.
                                    SQL = "select discount.* from discount WHERE statecode in (select state.stateno from ((state left join area on state.stateno = area.stateno) left join district on area.areano = district.areano) left join party on district.districtno = party.partydistrict where party.pcode = " & LTrim(RTrim(Str(Pcode))) & ") And partycode = 0 and companycode=0 and LEN(LTRIM(RTRIM(groupname)))=0 and prodcode=0"
                                    rs = pmsReturnDataTable(SQL)
                                    If rs.Rows.Count > 0 Then
                                        lessBy = rs.Rows(0).Item("lessby")
                                        dC = rs.Rows(0).Item("cash")
                                        dCr = rs.Rows(0).Item("credit")
                                        dCr2 = rs.Rows(0).Item("credit2")
                                        dCr3 = rs.Rows(0).Item("credit3")
                                        dS = rs.Rows(0).Item("rsdis")
                                        dSa = rs.Rows(0).Item("disamt")
                                    Else
                                        rs.Dispose()
                                        rs = New DataTable
                                        rs.Clear()

                                        ' Tier 9 starts the global rules, which have partycode 0
                                        ' and statecode 0. From here on the discount table name is
                                        ' qualified with the value of fileName, which the earlier
                                        ' tiers do not do. This tier matches this product.
                                        SQL = "select discount.* from " & fileName & ".discount where partycode = 0 and companycode=0 and LEN(LTRIM(RTRIM(groupname)))=0 And Statecode =0 and prodcode =" & LTrim(RTrim(Str(mCode)))
                                        rs = pmsReturnDataTable(SQL)
                                        If rs.Rows.Count > 0 Then
                                            lessBy = rs.Rows(0).Item("lessby")
                                            dC = rs.Rows(0).Item("cash")
                                            dCr = rs.Rows(0).Item("credit")
                                            dCr2 = rs.Rows(0).Item("credit2")
                                            dCr3 = rs.Rows(0).Item("credit3")
                                            dS = rs.Rows(0).Item("rsdis")
                                            dSa = rs.Rows(0).Item("disamt")
                                        Else
                                            rs.Dispose()
                                            rs = New DataTable
                                            rs.Clear()

                                            ' Tier 10 is a global rule for the product's group.
                                            SQL = "select discount.* from " & fileName & ".discount where partycode = 0 and groupname ='" & Replace(LTrim(RTrim(groupname)), "'", "''") & "' and prodcode=0 and companycode=0 And Statecode =0"
                                            rs = pmsReturnDataTable(SQL)
                                            If rs.Rows.Count > 0 Then
                                                lessBy = rs.Rows(0).Item("lessby")
                                                dC = rs.Rows(0).Item("cash")
                                                dCr = rs.Rows(0).Item("credit")
                                                dCr2 = rs.Rows(0).Item("credit2")
                                                dCr3 = rs.Rows(0).Item("credit3")
                                                dS = rs.Rows(0).Item("rsdis")
                                                dSa = rs.Rows(0).Item("disamt")
                                            Else

                                                rs.Dispose()
                                                rs = New DataTable
                                                rs.Clear()

                                                ' Tier 11 is a global rule for the product's
                                                ' company.
                                                SQL = "select discount.* from " & fileName & ".discount where partycode = 0 and companycode =" & LTrim(RTrim(Str(company))) & " and prodcode=0 and LEN(LTRIM(RTRIM(groupname)))=0 And Statecode =0"
                                                rs = pmsReturnDataTable(SQL)
                                                If rs.Rows.Count > 0 Then
                                                    lessBy = rs.Rows(0).Item("lessby")
                                                    dC = rs.Rows(0).Item("cash")
                                                    dCr = rs.Rows(0).Item("credit")
                                                    dCr2 = rs.Rows(0).Item("credit2")
                                                    dCr3 = rs.Rows(0).Item("credit3")
                                                    dS = rs.Rows(0).Item("rsdis")
                                                    dSa = rs.Rows(0).Item("disamt")
                                                Else
                                                    rs.Dispose()
                                                    rs = New DataTable
                                                    rs.Clear()
                                                    ' Tier 12 is the global default, with every key set
                                                    ' to zero or blank.
                                                    SQL = "select discount.* from " & fileName & ".discount where partycode=0 and companycode=0 and prodcode=0 and LEN(LTRIM(RTRIM(groupname)))=0 And Statecode =0"
                                                    rs = pmsReturnDataTable(SQL)
                                                    If rs.Rows.Count > 0 Then
                                                        lessBy = rs.Rows(0).Item("lessby")
                                                        dC = rs.Rows(0).Item("cash")
                                                        dCr = rs.Rows(0).Item("credit")
                                                        dCr2 = rs.Rows(0).Item("credit2")
                                                        dCr3 = rs.Rows(0).Item("credit3")
                                                        dS = rs.Rows(0).Item("rsdis")
                                                        dSa = rs.Rows(0).Item("disamt")
                                                    Else
                                                        ' If no tier matched, every rate stays 0. Those
                                                        ' zeros are still written below wherever a branch
                                                        ' writes unconditionally, such as the three boxes
                                                        ' under threediscount, the plain scheme branch and
                                                        ' lessBy.
                                                        rs.Dispose()

                                                    End If
                                                End If
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
            End If
        End If
        ' With the threediscount parameter on, the three credit rates go into their own boxes as
        ' they are, including zeros.
        If GetParameterDataTable("threediscount", False, 0) = True Then
            asFrm.Text60.Text = dCr
            asFrm.Text61.Text = dCr2
            asFrm.Text62.Text = dCr3
        End If
        ' BookMultiDiscount joins the leading positive credit rates with "+". For example, 5, 2
        ' and 1 give "5+2+1", while 5, 2 and 0 give "5+2". If the first credit rate is 0, Text32
        ' is left unchanged. Str of a Double also has a leading space, so Str(2.5) is " 2.5"
        ' before trimming.
        If GetParameterDataTable("BookMultiDiscount", False, 0) = True Then
            If dCr > 0 And dCr2 > 0 And dCr3 > 0 Then
                asFrm.Text32.Text = LTrim(RTrim(Str(dCr))) & "+" & LTrim(RTrim(Str(dCr2))) & "+" & LTrim(RTrim(Str(dCr3)))
            Else
                If dCr > 0 And dCr2 > 0 Then
                    asFrm.Text32.Text = LTrim(RTrim(Str(dCr))) & "+" & LTrim(RTrim(Str(dCr2)))
                Else
                    If dCr > 0 Then
                        asFrm.Text32.Text = LTrim(RTrim(Str(dCr)))
                    End If
                End If

            End If
        Else
            ' MultiDiscount is checked only when BookMultiDiscount is off. It also splits the
            ' first two credit rates into Text222 and Text223.
            If GetParameterDataTable("MultiDiscount", False, 0) = True Then
                If dCr > 0 And dCr2 > 0 Then
                    asFrm.Text32.Text = LTrim(RTrim(Str(dCr))) & "+" & LTrim(RTrim(Str(dCr2)))
                    asFrm.Text222.Text = LTrim(RTrim(Str(dCr)))
                    asFrm.Text223.Text = LTrim(RTrim(Str(dCr2)))

                Else
                    ' Here a zero first rate is still shown when the second is positive, so 0 and
                    ' 3 give "0+3".
                    If dCr = 0 And dCr2 > 0 Then
                        asFrm.Text32.Text = LTrim(RTrim(Str(dCr))) & "+" & LTrim(RTrim(Str(dCr2)))
                        asFrm.Text222.Text = LTrim(RTrim(Str(dCr)))
                        asFrm.Text223.Text = LTrim(RTrim(Str(dCr2)))
                    Else
                        ' With only the first rate positive, for example 4 and 0, Text32 shows "4"
                        ' and Text223 gets "0". If both rates are 0, none of the three boxes is
                        ' written.
                        If dCr > 0 Then
                            asFrm.Text32.Text = LTrim(RTrim(Str(dCr)))
                            asFrm.Text222.Text = LTrim(RTrim(Str(dCr)))
                            asFrm.Text223.Text = LTrim(RTrim(Str(dCr2)))
                        End If
                    End If

                End If
            Else
                ' When neither multi-discount flag is on, the invoice type picks between the
                ' credit rate and the cash rate. This is the only place the cash rate dC is used.
                If DiscountScheme = 1 Then
                    asFrm.Text32.Text = dCr
                End If
                If DiscountScheme = 2 Then
                    asFrm.Text32.Text = dC
                End If
            End If
        End If
        ' The scheme percentage and scheme amount are written only when they are positive, so a
        ' zero leaves whatever those boxes already held.
        If dS > 0 Then
            asFrm.Text24.Text = dS
        End If
        If dSa > 0 Then
            asFrm.Text53.Text = dSa
        End If
        ' lessBy is always written, even when it is 0 because no rule matched.
        asFrm.Text15.Text = lessBy
    End Function


End Module
