' Supports return entry on Form1101. It finds a discount rate for the chosen party and product,
' moves a stored return line from a set of parallel list boxes back into the edit fields, and
' works out the value, tax and cess of the line being entered. DiscountMasterToutReturn and
' ToutReturnListAddup both seek the product table Mytable8 through its product1 index and read
' numeric codes from the text after the last space of a display string. The parallel list boxes
' hold one return line per shared index, so ToutReturnListAddup selects and removes the same index
' in every one of them. Each routine uses On Error with Resume Next, so a failing line is skipped
' and execution continues with the next one.
Option Strict Off
Option Explicit On

Imports System
Imports Microsoft.VisualBasic.Compatibility
Imports Microsoft.Office.Interop.Access.Dao
Partial Module Module1101


    ''' <summary>
    ''' Searches the discount table from the most specific rule to the most general and returns the
    ''' rate of the first rule that has rows. The order is: party with product, party with group,
    ''' party with company, then any party with product, group or company, then the party alone,
    ''' then the all-zero default row. It also sets the module variable less from that row's lessby
    ''' column.
    ''' </summary>
    Function DiscountMasterToutReturn(ByRef asFrm As Form1101)
        On Error GoTo oops
        Dim spcontact As String
        Dim vocharuns As Integer
        Dim paytype As Integer

        Dim rate As Double
        Dim companycode As Integer
        Dim partycode As Integer
        Dim prodcode As Integer
        Dim Strsql1 As String
        Dim Strsql2 As String
        Dim Strsql3 As String
        Dim Strsql4 As String
        Dim Strsql5 As String
        Dim Strsql7 As String
        Dim Strsql8 As String
        Dim Strsqlv As String
        ' The fixed-length string pads the group name to 20 characters, so every query trims it
        ' before comparing.
        Dim groupname As New VB6.FixedLengthString(20)
        ' Seek on a table recordset needs an active index, so product1 is chosen before the lookup
        ' below.
        Mytable8.Index = "product1"
        ' Cleared first so that a call that finds no rule leaves less at 0 instead of a value from
        ' an earlier call.
        less = 0
        spcontact = asFrm.TextParty.Text
        If spcontact = "" Then Exit Function
        ' The code is the text after the last space; for "ABC Traders 125" LastIndexOf gives 11,
        ' so the substring starts at 12 and yields "125". Text with no space gives index 0 and
        ' uses the whole string.
        vocharuns = spcontact.LastIndexOf(" ") + 1
        ' With Option Strict Off the substring is converted to Integer implicitly; non-numeric
        ' text raises an error that Resume Next skips.
        partycode = spcontact.Substring(vocharuns)
        spcontact = asFrm.Combo8.Text
        If spcontact = "" Then Exit Function
        vocharuns = spcontact.LastIndexOf(" ") + 1
        prodcode = spcontact.Substring(vocharuns)
        Mytable8.Seek("=", prodcode)
        If (Not Mytable8.NoMatch) Then
            ' A product with no company is given code 0, the same value the queries use for "any
            ' company".
            If Not IsDBNull(Mytable8.Fields("company").Value) Then
                companycode = Mytable8.Fields("company").Value
            Else
                companycode = 0
            End If
            groupname.Value = Mytable8.Fields("groupname").Value

            If Not IsDBNull(Mytable8.Fields("groupname").Value) Then
                groupname.Value = Mytable8.Fields("groupname").Value
            Else
                groupname.Value = ""
            End If

            ' Most specific rule: this party and this product, with company 0 and a blank group
            ' name.
            Strsqlv = "Select discount.* from discount where partycode = " & partycode.ToString.Trim & " And prodcode=" & prodcode.ToString.Trim & " And companycode=0 And LEN(LTRIM(RTRIM(groupname)))=0"

            mytemp = Db.OpenRecordset(Strsqlv, RecordsetTypeEnum.dbOpenDynaset)
            If mytemp.RecordCount > 0 Then

                ' The column read depends on paytype: 2 reads cash and 1 reads credit.
                Select Case paytype
                    Case 2
                        rate = mytemp.Fields("cash").Value

                    Case 1
                        rate = mytemp.Fields("credit").Value

                End Select
                less = mytemp.Fields("lessby").Value
                Return rate
            End If
            ' Second rule: this party and the product's group name. Single quotes are doubled so
            ' the name stays inside the SQL string literal.
            Strsql7 = "Select discount.* from discount where partycode = " & partycode.ToString.Trim & " And groupname='" & Replace(LTrim(RTrim(groupname.Value)), "'", "''") & "' and prodcode=0 and companycode=0"

            mytemp = Db.OpenRecordset(Strsql7, RecordsetTypeEnum.dbOpenDynaset)
            If mytemp.RecordCount > 0 Then

                Select Case paytype
                    Case 2
                        rate = mytemp.Fields("cash").Value

                    Case 1
                        rate = mytemp.Fields("credit").Value

                End Select
                less = mytemp.Fields("lessby").Value
                Return rate
            End If
            ' Third rule: this party and the product's company, with no product or group set.
            Strsql8 = "Select discount.* from discount where partycode = " & partycode.ToString.Trim & " And companycode=" & companycode.ToString.Trim & " And LEN(LTRIM(RTRIM(groupname)))=0 And prodcode=0"

            mytemp = Db.OpenRecordset(Strsql8, RecordsetTypeEnum.dbOpenDynaset)
            If mytemp.RecordCount > 0 Then

                Select Case paytype
                    Case 2
                        rate = mytemp.Fields("cash").Value

                    Case 1
                        rate = mytemp.Fields("credit").Value

                End Select
                less = mytemp.Fields("lessby").Value
                Return rate
            End If
            ' Fourth rule: a row for the product that applies to every party (partycode 0).
            Strsql2 = "Select discount.* from discount where partycode = 0 And companycode=0 And LEN(LTRIM(RTRIM(groupname)))=0 And prodcode =" & prodcode.ToString.Trim

            mytemp = Db.OpenRecordset(Strsql2, RecordsetTypeEnum.dbOpenDynaset)
            If mytemp.RecordCount > 0 Then

                Select Case paytype
                    Case 2
                        rate = mytemp.Fields("cash").Value

                    Case 1
                        rate = mytemp.Fields("credit").Value

                End Select
                less = mytemp.Fields("lessby").Value
                Return rate
            End If
            ' Fifth rule: a group-name row that applies to every party.
            Strsql3 = "Select discount.* from discount where partycode = 0 And groupname ='" & Replace(groupname.Value.Trim, "'", "''") & "' and prodcode=0 and companycode=0"

            mytemp = Db.OpenRecordset(Strsql3, RecordsetTypeEnum.dbOpenDynaset)
            If mytemp.RecordCount > 0 Then


                Select Case paytype
                    Case 2
                        rate = mytemp.Fields("cash").Value

                    Case 1
                        rate = mytemp.Fields("credit").Value

                End Select
                less = mytemp.Fields("lessby").Value

                Return rate

            End If
            ' Sixth rule: a company row that applies to every party.
            Strsql4 = "select discount.* from discount where partycode = 0 and companycode =" & companycode.ToString.Trim & " and prodcode=0 and LEN(LTRIM(RTRIM(groupname)))=0"

            mytemp = Db.OpenRecordset(Strsql4, RecordsetTypeEnum.dbOpenDynaset)
            If mytemp.RecordCount > 0 Then

                Select Case paytype
                    Case 2
                        rate = mytemp.Fields("cash").Value

                    Case 1
                        rate = mytemp.Fields("credit").Value

                End Select
                less = mytemp.Fields("lessby").Value
                Return rate
            End If

            ' Seventh rule: a row for the party alone, with product, company and group all unset.
            Strsql1 = "Select discount.* from discount where partycode =" & partycode.ToString.Trim & " And companycode =0 And prodcode=0 And LEN(LTRIM(RTRIM(groupname)))=0"

            mytemp = Db.OpenRecordset(Strsql1, RecordsetTypeEnum.dbOpenDynaset)
            If mytemp.RecordCount > 0 Then

                Select Case paytype
                    Case 2
                        rate = mytemp.Fields("cash").Value

                    Case 1
                        rate = mytemp.Fields("credit").Value

                End Select
                less = mytemp.Fields("lessby").Value
                Return rate
            End If

            ' Last fallback: the all-zero row that applies to every party and every product.
            Strsql5 = "Select discount.* from discount where partycode=0 And companycode=0 And prodcode=0 And LEN(LTRIM(RTRIM(groupname)))=0"


            mytemp = Db.OpenRecordset(Strsql5, RecordsetTypeEnum.dbOpenDynaset)

            If mytemp.RecordCount > 0 Then


                Select Case paytype
                    Case 2
                        rate = mytemp.Fields("cash").Value

                    Case 1
                        rate = mytemp.Fields("credit").Value

                End Select
                less = mytemp.Fields("lessby").Value
                Return rate
            End If

            rate = 0
            Strsql1 = Nothing
            Strsql2 = Nothing
            Strsql3 = Nothing
            Strsql7 = Nothing
            Strsql8 = Nothing
            vocharuns = Nothing
            Strsql4 = Nothing
            spcontact = Nothing
            Strsql5 = Nothing
            Strsqlv = Nothing
            prodcode = Nothing
            partycode = Nothing
            companycode = Nothing
            groupname = Nothing
            paytype = Nothing
        End If
        ' Control arrives here when the product is not found or no rule matched. The function then
        ' returns its default Nothing rather than rate, and less keeps the 0 set above.
        Exit Function
oops:
        Resume Next
    End Function
    ''' <summary>
    ''' Takes the return line selected in List37 off the pending list. It subtracts the line from
    ''' the running totals, copies its stored values back into the entry fields for editing, and
    ''' removes the line from every parallel list.
    ''' </summary>
    Sub ToutReturnListAddup(ByRef asFrm As Form1101)
        On Error GoTo oops
        Dim Strsql As String
        Dim result As Object
        Dim vochrunspos As Integer
        Dim spcontact As String
        Dim asctr As Integer
        Mytable8.Index = "product1"
        ' The selected row of List37 is the shared row index for all of the parallel lists.
        asctr = asFrm.List37.SelectedIndex
        If asFrm.List37.Text.Trim.Length > 0 Then
            ' ListBox.Text returns the selected item, so each list is first moved to the same row
            ' so that each .Text read below gives that row's value.
            asFrm.List36.SelectedIndex = asctr
            asFrm.List32.SelectedIndex = asctr
            asFrm.List40.SelectedIndex = asctr
            asFrm.List25.SelectedIndex = asctr
            asFrm.List21.SelectedIndex = asctr
            asFrm.List37.SelectedIndex = asctr
            asFrm.List26.SelectedIndex = asctr
            asFrm.List27.SelectedIndex = asctr
            asFrm.List33.SelectedIndex = asctr
            asFrm.List30.SelectedIndex = asctr
            asFrm.List34.SelectedIndex = asctr
            asFrm.List35.SelectedIndex = asctr
            asFrm.List31.SelectedIndex = asctr
            asFrm.List29.SelectedIndex = asctr
            asFrm.List28.SelectedIndex = asctr
            asFrm.List38.SelectedIndex = asctr
            asFrm.List24.SelectedIndex = asctr
            asFrm.List39.SelectedIndex = asctr
            asFrm.lstSalesMan.SelectedIndex = asctr
            asFrm.ListboxReturnpos.SelectedIndex = asctr

            ' Text67 holds the line count and drops by one for the removed line.
            asFrm.Text67.Text = Val(asFrm.Text67.Text) - 1

            ' Takes this line's amounts out of the running totals held in Text63, Text66 and
            ' Text65.
            asFrm.Text63.Text = Val(asFrm.Text63.Text) - (Val(asFrm.List26.Text()))
            asFrm.Text66.Text = Val(asFrm.Text66.Text) - Val(asFrm.List27.Text())
            asFrm.Text65.Text = Val(asFrm.Text65.Text) - Val(asFrm.List29.Text())
            ' The net total is rebuilt from the updated totals. For example, 500 + 40 - 10 gives
            ' 530.
            asFrm.Text64.Text = Val(asFrm.Text63.Text) + Val(asFrm.Text66.Text) - Val(asFrm.Text65.Text)
            spcontact = asFrm.List36.Text
            ' An empty product entry ends the routine here. By this point the totals have already
            ' been reduced, but no row has been removed.
            If spcontact = "" Then Exit Sub
            vochrunspos = spcontact.LastIndexOf(" ") + 1
            result = spcontact.Substring(vochrunspos)

            Mytable8.Seek("=", result)
            If (Not Mytable8.NoMatch) Then
                ' Rebuilds the product display string as name, three spaces, then the pno1 number.
                ' If the seek fails, Strsql stays empty and Combo8 is cleared.
                Strsql = Mytable8.Fields("pname").Value.ToString & "   " & (Val(Mytable8.Fields("pno1").Value.ToString.Trim))
            End If
            asFrm.Combo8.Text = Strsql
            asFrm.Text74.Text = asFrm.List32.Text
            asFrm.Text58.Text = asFrm.List40.Text
            asFrm.Text61.Text = asFrm.List24.Text
            asFrm.Combo14.Text = asFrm.List25.Text
            asFrm.Combo16.Text = asFrm.List21.Text
            asFrm.Text77.Text = asFrm.List35.Text
            asFrm.Text69.Text = Val(asFrm.List27.Text)
            asFrm.Text68.Text = Val(asFrm.List26.Text)
            asFrm.Text73.Text = Val(asFrm.List29.Text)
            asFrm.Text72.Text = Val(asFrm.List28.Text)
            asFrm.Combo13.Text = asFrm.List37.Text
            asFrm.Text69.Text = asFrm.List27.Text
            asFrm.Text75.Text = asFrm.List33.Text
            If Not IsDBNull(asFrm.List30.Text) Then
                ' The stored date is shown as month/year in the masked box. Text that cannot be
                ' read as a date raises an error that Resume Next skips.
                asFrm.MaskEdBox1.Text = Format(CDate(asFrm.List30.Text), "MM/yyyy")
            Else
                asFrm.MaskEdBox1.Text = ""
            End If
            asFrm.Text76.Text = asFrm.List34.Text
            asFrm.Text77.Text = asFrm.List35.Text
            asFrm.Text71.Text = asFrm.List31.Text
            asFrm.Text62.Text = asFrm.List38.Text
            asFrm.Text60.Text = asFrm.List39.Text
            asFrm.TxtToutReturnpos.Text = asFrm.ListboxReturnpos.Text
            Dim salesmancode As Integer
            Dim mcount As Integer
            Dim strSalesman As String = String.Empty
            Dim mtemp As Recordset
            ' Converts the salesman name back to its party code. A blank name or a name not found
            ' gives code 0.
            If Trim(asFrm.lstSalesMan.Text) <> "" Then
                asFrm.txtSalesReturnSalesMan.Text = asFrm.lstSalesMan.Text
                ' Doubles single quotes so that a name containing an apostrophe stays inside the
                ' SQL literal.
                strSalesman = "select pcode from party where pname='" & Replace(Trim(asFrm.txtSalesReturnSalesMan.Text), "'", "''") & "'"

                mtemp = Db.OpenRecordset(strSalesman, RecordsetTypeEnum.dbOpenDynaset)
                mcount = mtemp.RecordCount
                If mcount > 0 Then
                    salesmancode = mtemp.Fields("pcode").Value
                Else
                    salesmancode = 0
                End If
                If Not mtemp Is Nothing Then mtemp.Close()
            Else
                salesmancode = 0
            End If
            asFrm.txtSalesManCode.Text = salesmancode

            ' Removes the same index from each of the 20 lists that were selected above, so the
            ' rows stay aligned across lists.
            asFrm.List36.Items.RemoveAt(asctr)
            asFrm.List32.Items.RemoveAt(asctr)
            asFrm.List40.Items.RemoveAt(asctr)
            asFrm.List27.Items.RemoveAt(asctr)
            asFrm.List25.Items.RemoveAt(asctr)
            asFrm.List21.Items.RemoveAt(asctr)
            asFrm.List37.Items.RemoveAt(asctr)
            asFrm.List26.Items.RemoveAt(asctr)
            asFrm.List33.Items.RemoveAt(asctr)
            asFrm.List30.Items.RemoveAt(asctr)
            asFrm.List34.Items.RemoveAt(asctr)
            asFrm.List35.Items.RemoveAt(asctr)
            asFrm.List31.Items.RemoveAt(asctr)
            asFrm.List29.Items.RemoveAt(asctr)
            asFrm.List28.Items.RemoveAt(asctr)
            asFrm.List38.Items.RemoveAt(asctr)
            asFrm.List24.Items.RemoveAt(asctr)
            asFrm.List39.Items.RemoveAt(asctr)
            asFrm.lstSalesMan.Items.RemoveAt(asctr)
            asFrm.ListboxReturnpos.Items.RemoveAt(asctr)
            asFrm.Text62.Focus()
            salesmancode = Nothing
            Strsql = Nothing
            result = Nothing
            vochrunspos = Nothing
            spcontact = Nothing
            asctr = Nothing
            mcount = Nothing
            strSalesman = Nothing
            mtemp = Nothing
        End If
        Exit Sub
oops:
        Resume Next
    End Sub
    ''' <summary>
    ''' Computes the value, tax and cess of the current return line from the entry fields, according
    ''' to the return kind in Combo13. Any other kind leaves Text68, Text69 and Text73 unchanged.
    ''' </summary>
    Sub ToutReturnCalAdd(ByRef asFrm As Form1101, Optional ByRef GetTaxDetailsjk As String = "")
        On Error GoTo oops
        Dim mrate As Double
        Dim mbasic As Double
        Dim mbasic1 As Double
        Dim mamt As Double
        Dim mdisc As String = String.Empty
        Dim mcst As Double
        Dim mSchemeVat As String = String.Empty
        Dim mtamt As Double
        Dim mnqty As Double
        Dim msepcessamt As Double
        Dim bounds As Object
        Dim discpercent As Double
        Dim slen As Integer
        Dim valu, val1, val2 As Double

        ' The value from MrpInclusiveRate is stored in an Integer, and it is written to Text8 only
        ' when it is positive.
        Dim PriceBefTax As Integer = 0
        PriceBefTax = MrpInclusiveRate(Val(asFrm.Text62.Text), asFrm.Combo10.Text)
        If PriceBefTax > 0 Then
            asFrm.Text8.Text = PriceBefTax
        End If

        ' Sets the index on the tax plan table before the tax routine below uses it.
        Mytable70.Index = "taxplan1"
        mamt = Val(asFrm.Text74.Text)
        mnqty = Val(asFrm.Text58.Text)

        mrate = Val(asFrm.Text76.Text)
        mbasic = Val(asFrm.Text75.Text)
        mSchemeVat = asFrm.Combo14.Text
        ' Sale Return, Expired and Breakage are all valued from the rate in Text76 times the
        ' quantity-like amount in Text74.
        If asFrm.Combo13.Text = "Sale Return" Or asFrm.Combo13.Text = "Expired" Or asFrm.Combo13.Text = "Breakage" Then
            mdisc = asFrm.Text77.Text
            ' With no scheme text the value is simply rate × amount.
            If mdisc = "" Then
                valu = mrate * mamt
            Else
                ' The scheme text has the form "a+b": val1 is read from before the plus sign and
                ' val2 from everything after it.
                bounds = InStr(mdisc, "+")
                slen = mdisc.Trim.Length
                val1 = Val(Mid(mdisc, 1, bounds - 1))
                val2 = Val(Mid(mdisc, bounds + 1, slen))
                discpercent = (val1 + val2)
                ' Only the paid share a/(a+b) of the goods is valued. For "10+2", rate 12 and
                ' amount 5 the sum is 10 × 12 / 12 × 5 = 50.
                valu = val1 * mrate / discpercent * mamt
            End If
            ' Cess is the percentage in Text72 applied to the value. At 2 % a value of 50 gives 1.
            msepcessamt = (valu * Val(asFrm.Text72.Text)) / 100
            ' The tax routine is given a per-unit value (value divided by Text74), together with
            ' Text62, Text74, Text58, the cess rate and the scheme in Combo14.
            mcst = TaxCal_NET(valu / Val(asFrm.Text74.Text), Val(asFrm.Text62.Text), Val(asFrm.Text74.Text), Val(asFrm.Text58.Text), Val(asFrm.Text72.Text), asFrm.Combo14.Text, 0, 0, 0, 0, 0, 0, 0, GetTaxDetailsjk, True)

            ' Each figure is formatted with at least one integer digit and exactly two decimals.
            asFrm.Text69.Text = Format(mcst, "########0.00")
            asFrm.Text73.Text = Format(msepcessamt, "########0.00")
            asFrm.Text68.Text = Format(valu, "########0.00")
        ElseIf asFrm.Combo13.Text = "Price Diff." Then
            mbasic = mbasic * mamt
            mbasic1 = mrate * mamt
            ' For example, old rate 110 and new rate 100 on amount 3 give 330 - 300 = 30.
            mtamt = mbasic - mbasic1
            msepcessamt = (mtamt * Val(asFrm.Text72.Text)) / 100
            ' Tax is worked out on the per-unit difference, Text75 - Text76.
            mcst = TaxCal_NET(Val(asFrm.Text75.Text) - Val(asFrm.Text76.Text), Val(asFrm.Text62.Text), Val(asFrm.Text74.Text), Val(asFrm.Text58.Text), Val(asFrm.Text72.Text), asFrm.Combo14.Text, 0, 0, 0, 0, 0, 0, 0, GetTaxDetailsjk, True)
            asFrm.Text69.Text = Format(mcst, "########0.00")
            asFrm.Text73.Text = Format(msepcessamt, "########0.00")
            ' Only the line value is rounded to a whole number (Math.Round rounds halves to even).
            ' Cess and tax keep their decimals.
            mtamt = Math.Round(CDbl(mtamt))
            asFrm.Text68.Text = Format(mtamt, "########0.00")
        End If
        mbasic1 = Nothing
        discpercent = Nothing
        val2 = Nothing
        val1 = Nothing
        slen = Nothing
        bounds = Nothing
        mrate = Nothing
        mbasic = Nothing
        mamt = Nothing
        mdisc = Nothing
        mcst = Nothing
        mSchemeVat = Nothing
        mtamt = Nothing
        mnqty = Nothing
        msepcessamt = Nothing
        PriceBefTax = Nothing
        Exit Sub
oops:
        Resume Next
    End Sub


End Module
