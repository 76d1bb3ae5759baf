' Picks one discount rule for the party and product on an entry form and writes its rates into
' that form's controls. It reads the party's district and the product's company and group from
' lookup tables. It takes the state code from the form or derives it from the district. It then
' tries a chain of filters against dtDiscount, from most to least specific, and jumps to the suite
' label on the first match. The first matched row supplies cash, credit, rupee and amount
' discounts, which go to controls chosen by flags in pms.Mytable328 and by the cash or credit
' mode.
Partial Module Module7
    ''' <summary>
    ''' Each early exit returns 0 (no party, unknown product, product excluded from discounts, or no
    ''' rule found); reaching the end returns Nothing, so callers see the outcome through the form's
    ''' controls rather than the return value.
    ''' </summary>
    Function DiscountMasterDistribution(ByVal asFrm As Object, Optional ByVal Invtype As String = "") As Object
        ' Every variable in this Dim is Double; temp, temp2, temp3 and temp4 hold credit to
        ' credit4, temp22 holds cash and temp0 holds cash2.
        Dim rsdis, temp, temp0, temp2, temp22, temp3, temp4 As Double, sttype As Integer
        ' With errors resumed, a missing control, a DBNull cast or an absent column skips only
        ' that line, so a failed assignment leaves the previous value in place instead of stopping
        ' the lookup.
        On Error Resume Next
        less = 0
        ' sttype 2 means cash and 1 means credit; any Invtype other than empty or PACK leaves it
        ' 0, which falls to the credit slots under MultiDiscount and leaves Text32 untouched in
        ' the single-rate branch.
        If Invtype = "" Then
            If asFrm.Combo9.Text.Trim = "Cash" Then sttype = 2 Else sttype = 1
        Else
            If Invtype.ToUpper = "PACK" Then
                If asFrm.Text36.Text.ToString.Trim = "Cash" Then sttype = 2 Else sttype = 1
            End If
        End If
        Dim temps1 As String = asFrm.TextParty.Text
        If temps1 = "" Then Return 0
        Dim dta As New System.Data.OleDb.OleDbDataAdapter
        ' The party code comes from the textbox's AccessibleDescription; Val turns a non-numeric
        ' description into 0.
        Dim temparty As Long = Val(asFrm.TextParty.AccessibleDescription)
        Dim pardis As Integer


        Dim dtparty As New DataTable
        ' The party's district is read here only so the state can be derived later when the form
        ' does not supply one.
        dtparty = pmsReturnDataFromDatatable(PartyTableAll, "pcode=" & Val(asFrm.TextParty.AccessibleDescription).ToString(), "")
        If dtparty.Rows.Count() = 0 Then
            dtparty.Dispose()
            Return 0
        Else
            pardis = Val(dtparty.Rows(0).Item("partydistrict").ToString())
        End If

        dtparty.Dispose()

        Dim temps3 As String = asFrm.TextPrd.Text
        If temps3 = "" Then Return 0
        Dim temppro As Object
        temppro = Val(asFrm.TextPrd.AccessibleDescription)


        Dim prodsql As String

        Dim statecode As Integer, des As Double

        Dim groupName As String, write As Long
        Dim dtproduct As DataTable
        dtproduct = New DataTable

        prodsql = "pno1=" & temppro.ToString()
        dtproduct = pmsReturnDataFromDatatable(Product, prodsql, "")

        If dtproduct Is Nothing Then
            Return 0
        ElseIf dtproduct.Rows.Count = 0 Then
            dtproduct.Dispose()
            Return 0
        End If

        ' Products flagged NODISCOUNT return 0 before any rule is read, so the form keeps whatever
        ' discount it already shows.
        If dtproduct.Rows(0).Item("NODISCOUNT") > 0 Then
            Return 0
        End If
        ' The company code and group name feed the company-level and group-level filters below.
        write = dtproduct.Rows(0).Item("company")
        groupName = dtproduct.Rows(0).Item("groupname")
        dtproduct.Dispose()

        statecode = 0
        ' Reflection guards forms that lack a partyState property; a state of 0 triggers the
        ' district-based lookup instead.
        If Not asFrm.GetType().GetProperty("partyState") Is Nothing Then
            If Not asFrm.partyState Is Nothing Then
                statecode = asFrm.partyState
            End If
        End If
        If statecode = 0 Then
            Dim dtState As System.Data.DataTable
            dtState = New DataTable
            ' Walks state to area to district to find the state of the party's district; with no
            ' row, statecode stays 0 and every state-level step below is skipped.
            temps1 = "SELECT state.stateno FROM ((state LEFT JOIN area ON state.stateno = area.stateno) LEFT JOIN district ON area.areano = district.areano) " & _
        " where district.districtno=" & pardis.ToString()
            dta = New System.Data.OleDb.OleDbDataAdapter
            dta = New System.Data.OleDb.OleDbDataAdapter(temps1, ADOStrcnn)
            dta.Fill(dtState)
            If dtState.Rows.Count > 0 Then
                statecode = dtState.Rows(0).Item("stateno")
            End If
            dtState.Dispose()
            dta.Dispose()
        End If
        Dim dtDis As New DataTable
        'party + product
        dtDis.Clear()
        ' Lookup order is party+product, party+group, party+company, party alone, party+tax, an
        ' optional global default, tax, state+product, state+group, state+company, state, then
        ' product, group, company and a catch-all. Each filter sets the other key columns to zero
        ' or empty, so a rule matches only at its own level. For example, a party with both a
        ' product rule and a company rule gets the product rule because it is tried first.
        dtDis = pmsReturnDataFromDatatable(dtDiscount, "partycode=" & temparty.ToString & " And prodcode=" & temppro.ToString().Trim & " And companycode=0 And len(trim(groupname))=0 and len(taxper)=0", "")
        If Not (dtDis Is Nothing) AndAlso dtDis.Rows.Count > 0 Then
            GoTo suite
        End If

        'Party + ProductGroup
        If Not (dtDis Is Nothing) Then dtDis.Dispose()
        dtDis = New DataTable
        dtDis.Clear()
        dtDis = pmsReturnDataFromDatatable(dtDiscount, "partycode = " & temparty.ToString.Trim & " And groupname ='" & groupName.Trim & "' and prodcode=0 and companycode=0 and len(taxper)=0", "")
        If Not (dtDis Is Nothing) AndAlso dtDis.Rows.Count > 0 Then
            GoTo suite
        End If

        'party + company
        If Not (dtDis Is Nothing) Then dtDis.Dispose()
        dtDis = New DataTable
        dtDis.Clear()
        dtDis = pmsReturnDataFromDatatable(dtDiscount, "partycode = " & temparty.ToString.Trim & " and companycode=" & write.ToString.Trim & " and LEN(TRIM(groupname))=0 and prodcode=0 and len(taxper)=0", "")
        If Not (dtDis Is Nothing) AndAlso dtDis.Rows.Count > 0 Then
            GoTo suite
        End If

        'party
        If Not (dtDis Is Nothing) Then dtDis.Dispose()
        dtDis = New DataTable
        dtDis.Clear()
        dtDis = pmsReturnDataFromDatatable(dtDiscount, "partycode =" & temparty.ToString.Trim & " And companycode =0 And prodcode=0 And LEN(TRIM(groupname))=0 And Statecode =0 and len(taxper)=0", "")
        If Not (dtDis Is Nothing) AndAlso dtDis.Rows.Count > 0 Then
            GoTo suite
        End If
        'party and tax
        If Not (dtDis Is Nothing) Then dtDis.Dispose()
        dtDis = New DataTable
        dtDis.Clear()

        ' The tax text comes from Combo10 on Form3 or Form1101, otherwise from a top-level control
        ' found by the name Combo10 or text47. It falls back to a late-bound Combo10 if still
        ' empty, where a missing control is swallowed by the error handler.
        Dim sTax As String = String.Empty
        If TypeOf asFrm Is Windows.Forms.Form Then
            Dim ofrm As Windows.Forms.Form = DirectCast(asFrm, Windows.Forms.Form)
            Dim cboTax As Windows.Forms.ComboBox
            If ofrm.Name = "Form3" Then
                cboTax = DirectCast(ofrm, Form3).Combo10
            ElseIf ofrm.Name = "Form1101" Then
                cboTax = DirectCast(asFrm, Form1101).Combo10
            Else
                cboTax = TryCast(ofrm.Controls("Combo10"), Windows.Forms.ComboBox)
            End If

            If Not cboTax Is Nothing Then
                sTax = cboTax.Text.Trim
            Else
                Dim newtax As Windows.Forms.TextBox = TryCast(ofrm.Controls("text47"), Windows.Forms.TextBox)
                If Not (newtax Is Nothing) Then
                    sTax = newtax.Text.Trim
                End If
            End If

        End If
        If (String.IsNullOrEmpty(sTax)) Then
            sTax = asFrm.Combo10.Text.trim
        End If
        ' Matches on the exact tax string, so sTax must equal the stored taxper text character for
        ' character.
        dtDis = pmsReturnDataFromDatatable(dtDiscount, "partycode =" & temparty.ToString.Trim & " AND taxper = '" & sTax & "' " & " And companycode =0 And prodcode=0 And LEN(TRIM(groupname))=0 And Statecode =0", "")
        If Not (dtDis Is Nothing) AndAlso dtDis.Rows.Count > 0 Then
            GoTo suite
        End If
        ' Only when the PartyDiscount2 parameter is positive is a global default tried here: every
        ' key is zero or empty and no order-value or quantity range is set, so it outranks the tax
        ' and state rules that follow.
        Dim dr1() As DataRow = GetParameter2DataTable("fieldname1='PartyDiscount2' AND FIELDVALUE1>0", False, 0, False)
        If dr1.Length > 0 Then
            dtDis.Dispose()
            dtDis = New DataTable
            dtDis.Clear()
            dtDis = pmsReturnDataFromDatatable(dtDiscount, "partycode = 0 and taxper = '' And companycode =0 And prodcode=0 And LEN(TRIM(groupname))=0 And Statecode =0 And OrderValueDis = false And FromAmt = 0 And ToAmt = 0 and QuantityValueRange=false and FromQty=0 and ToQty=0", "")
            If dtDis.Rows.Count > 0 Then
                GoTo suite
            End If
        End If
        'tax

        If Not (dtDis Is Nothing) Then dtDis.Dispose()
        dtDis = New DataTable
        dtDis.Clear()
        ' With no tax text the filter is not run and the fresh empty table falls through to the
        ' next step.
        If sTax.Length > 0 Then
            dtDis = pmsReturnDataFromDatatable(dtDiscount, "taxper = '" & sTax & "' " & " And companycode =0 And prodcode=0 And LEN(TRIM(groupname))=0 And Statecode =0", "")
        End If
        If Not (dtDis Is Nothing) AndAlso dtDis.Rows.Count > 0 Then
            GoTo suite
        End If

        'state+product
        If statecode > 0 Then
            If Not (dtDis Is Nothing) Then dtDis.Dispose()
            dtDis = New DataTable
            dtDis.Clear()
            dtDis = pmsReturnDataFromDatatable(dtDiscount, "statecode=" & statecode.ToString() & " and partycode = 0 " & " And prodcode=" & temppro.ToString().Trim & " And companycode=0 And LEN(TRIM(groupname))=0", "")
            If Not (dtDis Is Nothing) AndAlso dtDis.Rows.Count > 0 Then
                GoTo suite
            End If
        End If
        'state and productgroup
        If statecode > 0 Then
            If Not (dtDis Is Nothing) Then dtDis.Dispose()
            dtDis = New DataTable
            dtDis.Clear()
            dtDis = pmsReturnDataFromDatatable(dtDiscount, "statecode=" & statecode.ToString() & " and partycode = 0 " & " And groupname='" & groupName.ToString.Trim & "' and prodcode=0 and companycode=0", "")
            If Not (dtDis Is Nothing) AndAlso dtDis.Rows.Count > 0 Then
                GoTo suite
            End If
        End If
        'state+company
        If statecode > 0 Then
            If Not (dtDis Is Nothing) Then dtDis.Dispose()
            dtDis = New DataTable
            dtDis.Clear()
            dtDis = pmsReturnDataFromDatatable(dtDiscount, "statecode=" & statecode.ToString() & " and partycode = 0 " & "and companycode=" & write.ToString.Trim & " and LEN(TRIM(groupname))=0 and prodcode=0", "")
            If Not (dtDis Is Nothing) AndAlso dtDis.Rows.Count > 0 Then
                GoTo suite
            End If
        End If
        'state
        If statecode > 0 Then
            If Not (dtDis Is Nothing) Then dtDis.Dispose()
            dtDis = New DataTable
            dtDis.Clear()
            dtDis = pmsReturnDataFromDatatable(dtDiscount, "statecode=" & statecode.ToString() & " and partycode = 0 " & "and companycode=0 and LEN(TRIM(groupname))=0 and prodcode=0", "")
            If Not (dtDis Is Nothing) AndAlso dtDis.Rows.Count > 0 Then
                GoTo suite
            End If
        End If


        'no party + no state + product
        If Not (dtDis Is Nothing) Then dtDis.Dispose()
        dtDis = New DataTable
        dtDis.Clear()
        ' Unlike the party-level filters, the product, group and company fallbacks below do not
        ' test taxper, so a rule carrying a tax value can also match at these levels.
        dtDis = pmsReturnDataFromDatatable(dtDiscount, "partycode = 0 and " & "companycode=0 and LEN(TRIM(groupname))=0 And Statecode =0 and prodcode =" & temppro.ToString().Trim, "")
        If Not (dtDis Is Nothing) AndAlso dtDis.Rows.Count > 0 Then
            GoTo suite
        End If
        'no party + no state + productGroup
        If Not (dtDis Is Nothing) Then dtDis.Dispose()
        dtDis = New DataTable
        dtDis.Clear()
        dtDis = pmsReturnDataFromDatatable(dtDiscount, "partycode = 0 and groupname ='" & groupName.Trim & "' and prodcode=0 and companycode=0 And Statecode =0", "")
        If Not (dtDis Is Nothing) AndAlso dtDis.Rows.Count > 0 Then
            GoTo suite
        End If
        'no party + no state + company
        If Not (dtDis Is Nothing) Then dtDis.Dispose()
        dtDis = New DataTable
        dtDis.Clear()
        dtDis = pmsReturnDataFromDatatable(dtDiscount, "partycode = 0 and companycode =" & write.ToString.Trim & " and prodcode=0 and LEN(TRIM(groupname))=0 And Statecode =0", "")
        If Not (dtDis Is Nothing) AndAlso dtDis.Rows.Count > 0 Then
            GoTo suite
        End If
        'no party ,no company ,no statecode
        If Not (dtDis Is Nothing) Then dtDis.Dispose()
        dtDis = New DataTable
        dtDis.Clear()
        ' The catch-all excludes order-value, quantity-range and tax rules, so only a plain
        ' default row qualifies.
        dtDis = pmsReturnDataFromDatatable(dtDiscount, "partycode=0 and companycode=0 and prodcode=0 and LEN(TRIM(groupname))=0 And Statecode=0 And OrderValueDis = 0 And QuantityValueRange =0 and len(taxper)=0", "")
        If Not (dtDis Is Nothing) AndAlso dtDis.Rows.Count > 0 Then
            GoTo suite
        End If

' Both jumps and the fall-through from the last filter arrive here, so this check is what turns
' "no rule at any level" into a 0 result.
suite:
        If dtDis Is Nothing OrElse dtDis.Rows.Count = 0 Then Return 0
        ' lessby is stored in the shared less value; DBNull gives 0.
        If IsDBNull(dtDis.Rows(0)("lessby")) Then less = 0 Else less = dtDis.Rows(0)("lessby")


        temp22 = 0

        If IsDBNull(dtDis.Rows(0)("cash")) Then temp22 = 0 Else temp22 = dtDis.Rows(0)("cash")
        temp0 = 0

        ' cash2 and credit4 are read only if the table has those columns, so tables without them
        ' yield 0 for those slots.
        If dtDis.Columns.Contains("cash2") Then
            If Not IsDBNull(dtDis.Rows(0)("cash2")) Then temp0 = Val(dtDis.Rows(0)("cash2").ToString())
        End If

        If IsDBNull(dtDis.Rows(0)("credit")) Then temp = 0 Else temp = dtDis.Rows(0)("credit")
        If IsDBNull(dtDis.Rows(0)("credit2")) Then temp2 = 0 Else temp2 = dtDis.Rows(0)("credit2")
        If IsDBNull(dtDis.Rows(0)("credit3")) Then temp3 = 0 Else temp3 = dtDis.Rows(0)("credit3")

        If dtDis.Columns.Contains("credit4") Then
            If Not IsDBNull(dtDis.Rows(0)("credit4")) Then temp4 = dtDis.Rows(0)("credit4") Else temp4 = 0
        Else
            temp4 = 0
        End If

        If IsDBNull(dtDis.Rows(0)("rsdis")) Then rsdis = 0 Else rsdis = dtDis.Rows(0)("rsdis")
        If IsDBNull(dtDis.Rows(0)("disamt")) Then des = 0 Else des = dtDis.Rows(0)("disamt")
        dtDiscount.Dispose()
        ' With threediscount on, the three credit rates are copied to Text60 to Text62 on forms
        ' that have those boxes.
        If pms.Mytable328.Fields("threediscount").Value = True Then

            If isControlAvailable(asFrm, "Text60") Then
                asFrm.Text60.Text = temp
            End If
            If isControlAvailable(asFrm, "Text61") Then
                asFrm.Text61.Text = temp2
            End If
            If isControlAvailable(asFrm, "Text62") Then
                asFrm.Text62.Text = temp3
            End If

        End If


        ' BookMultiDiscount builds a chained rate that stops at the first zero: credit 10, credit2
        ' 5 and credit3 0 give "10+5". If credit is 0, Text32 is left unchanged.
        If pms.Mytable328.Fields("BookMultiDiscount").Value = True Then
            If temp > 0 And temp2 > 0 And temp3 > 0 Then
                asFrm.Text32.Text = temp.ToString.Trim & "+" & temp2.ToString.Trim & "+" & temp3.ToString.Trim
            ElseIf temp > 0 And temp2 > 0 Then
                asFrm.Text32.Text = temp.ToString.Trim & "+" & temp2.ToString.Trim
            ElseIf temp > 0 Then
                asFrm.Text32.Text = temp.ToString.Trim
            End If


        ElseIf pms.Mytable328.Fields("MultiDiscount").Value <> 0 Then
            ' Cash mode fills slots 4 and 5 from cash and cash2 and blanks slots 6 and 7; any
            ' other mode fills slots 4 to 7 from credit to credit4.
            If sttype = 2 Then
                asFrm.txtDiscCommon(4).Text = temp22.ToString.Trim
                asFrm.txtDiscCommon(5).Text = temp0.ToString.Trim
                asFrm.txtDiscCommon(6).Text = ""
                asFrm.txtDiscCommon(7).Text = ""

                If isControlAvailable(asFrm, "Text222") Then
                    asFrm.Text222.Text = temp22.ToString.Trim
                End If
                If isControlAvailable(asFrm, "Text223") Then
                    asFrm.Text223.Text = temp0.ToString.Trim
                End If


            Else
                asFrm.txtDiscCommon(4).Text = temp.ToString.Trim
                asFrm.txtDiscCommon(5).Text = temp2.ToString.Trim
                asFrm.txtDiscCommon(6).Text = temp3.ToString.Trim
                asFrm.txtDiscCommon(7).Text = temp4.ToString.Trim
            End If

            ' The combined discount is computed from the sale plan and the four slot values read
            ' back from the text boxes, so a blank slot counts as 0 through Val.
            asFrm.Text32.Text = dmCalculateMultiDiscountBasedOnPlan(asFrm, asFrm.txtSalePlan.Text, Val(asFrm.txtDiscCommon(4).Text),
                                                           Val(asFrm.txtDiscCommon(5).Text), Val(asFrm.txtDiscCommon(6).Text),
                                                           Val(asFrm.txtDiscCommon(7).Text))

        Else
            ' Without either multi-discount flag, a single rate is shown: credit for sttype 1 and
            ' cash for sttype 2.
            If sttype = 1 Then asFrm.Text32.Text = temp
            If sttype = 2 Then asFrm.Text32.Text = temp22


        End If

        ' Only the default invoice type receives the rupee and amount discounts, and then only
        ' when stoponRsDisinSale is set and each value is positive; Text15 always gets pms.less on
        ' this path.
        If Invtype = "" Then

            If pms.Mytable328.Fields("stoponRsDisinSale").Value = True Then
                If rsdis > 0 Then asFrm.Text24.Text = rsdis
                If des > 0 Then asFrm.Text53.Text = des
            End If
            asFrm.Text15.Text = pms.less

        End If

    End Function


End Module
