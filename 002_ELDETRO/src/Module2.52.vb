' Computes a party's sale debit-note or credit-note figure over a date range, reading an Access
' database through DAO recordsets on the shared pms object. ReturnSale first checks that the party
' exists and that the range does not start before the year start. Then, depending on DC, it sums
' the party's ledger postings across five voucher-style detail tables. It also sums invoice
' amounts for each tax plan linked to the party and layers that plan's tax rows onto them. Both
' branches feed one closing formula that nets the collected totals into a two-decimal string.
Imports Microsoft.Office.Interop.Access.Dao

Partial Module Module2

    ''' <summary>
    ''' acc is the party code, cdtt and cdtt2 bound the date range (inclusive, through BETWEEN), and
    ''' DC selects the branch: 2 for the debit-note totals, 1 for the credit-note totals, and any
    ''' other value skips both and yields "0.00". The result is Nothing when the party is not found,
    ''' a numeric 0 when the range starts before the year start, and otherwise a formatted string.
    ''' </summary>
    Public Function ReturnSale(ByRef acc As Integer, ByRef cdtt As Date, ByRef cdtt2 As Date, ByRef DC As Object) As Object
        ' Any runtime error is not raised to the caller; execution simply continues with the next
        ' statement.
        On Error Resume Next
        Dim taxname As String = String.Empty
        Dim Mcode As Double = 0
        Dim micode As Double = 0
        Dim su As Double = 0
        Dim su1 As Double = 0
        Dim debitcredittot As Double = 0
        Dim chtot As Double = 0
        Dim discounttot As Double = 0
        Dim betrttot As Double
        Dim ismbtot As Double
        Dim sartot As Double
        Dim telftot As Double
        Dim traveltot As Double
        Dim purfromtot As Double
        Dim surfromtot As Double
        Dim z As Integer
        Dim creditamt As Double
        Dim betrtfrom As Double
        Dim ismbfrom As Double
        Dim sarfrom As Double
        Dim telffrom As Double
        Dim travelfrom As Double
        Dim totamt As Double
        Dim debitcreditrecourse As Double
        Dim debitcredittds As Double
        Dim z1 As Integer
        Dim amount As Double
        Dim chtot1 As Double
        Dim amt1 As Double
        Dim fperc1 As Double
        Dim dis As Double
        Dim amt2 As Double
        Dim baseamt As Double
        Dim aftertaxamt As Double    ' For After Tax Amount Adding error
        Dim netamt As Double
        Dim taxper2 As Double
        Dim taxper3 As Double
        Dim taxper As Double
        Dim total1 As Double
        Dim taxperc As Double
        Dim MP As Double
        Dim i As Integer
        Dim dteof As Date
        Dim taxinvoicedate As Date

        ' Seek works only after an index is set on the table-type recordset; NoMatch then tells
        ' whether a row with this party code exists.
        pms.Mytable3.Index = "party1"
        pms.Mytable3.Seek("=", acc)

        ' Leaving here without assigning ReturnSale makes an unknown party return Nothing rather
        ' than a number.
        If pms.Mytable3.NoMatch = True Then Exit Function

        taxinvoicedate = cdtt2
        ' The year start is read from whatever row pms.Mytable1000 is currently positioned on.
        dteof = CDate(pms.Mytable1000.Fields("yearfrom").Value)

        ' A range that starts before the year start is rejected; discounttot is still 0 here, so
        ' the caller gets an unformatted numeric 0.
        If dteof > cdtt Then
            debitcredittot = discounttot
            ReturnSale = debitcredittot
            Exit Function
        End If

        ' From here dteof holds the range start, and every query below filters between dteof and
        ' taxinvoicedate.
        dteof = cdtt
        betrttot = 0
        ismbtot = 0
        sartot = 0
        purfromtot = 0
        surfromtot = 0
        z = 0
        chtot1 = 0
        betrtfrom = 0
        ismbfrom = 0
        sarfrom = 0
        chtot = 0
        debitcreditrecourse = 0
        debitcredittds = 0
        z1 = 0
        amount = 0
        Dim tmlsub As Recordset
        Dim ts1 As Recordset
        Dim ts5 As Recordset
        ' Debit-note branch: sums credit amounts posted to the party, then sales amounts and their
        ' taxes for each of the party's tax plans.
        If DC = 2 Then 'SALE DEBIT NOTE
            Dim tx As Recordset
            Dim tv As Recordset
            Dim tjour As Recordset
            Dim tfoot As Recordset
            Dim tmjour As Recordset
            Dim ts2 As Recordset
            Dim ts3 As Recordset

            ' Each date is turned into text and cut with Mid (characters 4-5, then 1-2, then
            ' 7-10), which expects day/month/year text with two-digit day and month; the pieces
            ' are rejoined as month-day-year between # signs, the order Access date literals use.
            ' Str puts a leading space before positive numbers, and LTrim removes it. This query
            ' sums credit amounts of money details for the party whose header date is in range.
            tx = pms.Db.OpenRecordset("Select sum(moneydetail.cramount) As mfromtot from  moneydetail where mno In (Select [money].mno from  [money] where mdate between #" & Mid(dteof, 4, 2) & "-" & Mid(dteof, 1, 2) & "-" & Mid(dteof, 7, 4) & "# And #" & Mid(taxinvoicedate, 4, 2) & "-" & Mid(taxinvoicedate, 1, 2) & "-" & Mid(taxinvoicedate, 7, 4) & "#) And pcode = " & LTrim(Str(acc)), RecordsetTypeEnum.dbOpenDynaset)
            ' Same credit sum, taken from voucher details with voucher header dates.
            tv = pms.Db.OpenRecordset(" Select sum(voucherdetail.cramount) As vfromtot from  voucherdetail where mno In (Select voucher.mno from  voucher where mdate between #" & Mid(dteof, 4, 2) & "-" & Mid(dteof, 1, 2) & "-" & Mid(dteof, 7, 4) & "# And #" & Mid(taxinvoicedate, 4, 2) & "-" & Mid(taxinvoicedate, 1, 2) & "-" & Mid(taxinvoicedate, 7, 4) & "#) And pcode = " & LTrim(Str(acc)), RecordsetTypeEnum.dbOpenDynaset)
            ' Same credit sum, taken from journal details with journal header dates.
            tjour = pms.Db.OpenRecordset("Select sum(journaldetail.cramount) As vfromtot from  journaldetail where mno In (Select journal.mno from  journal where mdate between #" & Mid(dteof, 4, 2) & "-" & Mid(dteof, 1, 2) & "-" & Mid(dteof, 7, 4) & "# And #" & Mid(taxinvoicedate, 4, 2) & "-" & Mid(taxinvoicedate, 1, 2) & "-" & Mid(taxinvoicedate, 7, 4) & "#) And pcode = " & LTrim(Str(acc)), RecordsetTypeEnum.dbOpenDynaset)
            ' Here the inner select reads mno and mdate from footerdetail itself rather than from
            ' a separate header table.
            tfoot = pms.Db.OpenRecordset("Select sum(footerdetail.cramount) As vfromtot from  footerdetail where mno In (Select footerdetail.mno from  footerdetail where mdate between #" & Mid(dteof, 4, 2) & "-" & Mid(dteof, 1, 2) & "-" & Mid(dteof, 7, 4) & "# And #" & Mid(taxinvoicedate, 4, 2) & "-" & Mid(taxinvoicedate, 1, 2) & "-" & Mid(taxinvoicedate, 7, 4) & "#) And pcode = " & LTrim(Str(acc)), RecordsetTypeEnum.dbOpenDynaset)
            ' Same credit sum, taken from mjournal details with mjournal header dates.
            tmjour = pms.Db.OpenRecordset("Select sum(mjournaldetail.cramount) As vfromtot from  mjournaldetail where mno In (Select mjournal.mno from  mjournal where mdate between #" & Mid(dteof, 4, 2) & "-" & Mid(dteof, 1, 2) & "-" & Mid(dteof, 7, 4) & "# And #" & Mid(taxinvoicedate, 4, 2) & "-" & Mid(taxinvoicedate, 1, 2) & "-" & Mid(taxinvoicedate, 7, 4) & "#) And pcode = " & LTrim(Str(acc)), RecordsetTypeEnum.dbOpenDynaset)

            ' Each distinct tax plan name tied to the party is processed once in the loop below.
            tmlsub = pms.Db.OpenRecordset("Select distinct taxplan.taxname from taxplan where taxplanaccount = " & LTrim(Str(acc)))
            ' The RecordCount check keeps MoveFirst from running on an empty recordset.
            If tmlsub.RecordCount > 0 Then
                totamt = 0
                tmlsub.MoveFirst()
                Do While Not tmlsub.EOF
                    amt1 = 0
                    fperc1 = 0
                    ' Sums the amount and discount of sale lines in the range whose taxper matches
                    ' this plan name; the filter uses the date and tax name only. Quotes in the
                    ' name are doubled so that the SQL literal stays intact.
                    ts1 = pms.Db.OpenRecordset("Select sum(saledetail.amount) As amt, sum(saledetail.discount) As dis1 from  saledetail where invno In (Select sale.invno from  sale where invdate between #" & Mid(dteof, 4, 2) & "-" & Mid(dteof, 1, 2) & "-" & Mid(dteof, 7, 4) & "# And #" & Mid(taxinvoicedate, 4, 2) & "-" & Mid(taxinvoicedate, 1, 2) & "-" & Mid(taxinvoicedate, 7, 4) & "#) And  taxper = '" & Replace(LTrim(tmlsub.Fields("taxname").Value), "'", "''") & "'", RecordsetTypeEnum.dbOpenDynaset)
                    ' Transfer-out lines count only when their header has postinginaccount set.
                    ts2 = pms.Db.OpenRecordset("select sum(transferoutdetail.amount) as amt, sum(transferoutdetail.discount) as dis1 from  transferoutdetail where invno in (select transferout.invno from  transferout where invdate between #" & Mid(dteof, 4, 2) & "-" & Mid(dteof, 1, 2) & "-" & Mid(dteof, 7, 4) & "# and #" & Mid(taxinvoicedate, 4, 2) & "-" & Mid(taxinvoicedate, 1, 2) & "-" & Mid(taxinvoicedate, 7, 4) & "# and postinginaccount = true ) and  taxper = '" & Replace(LTrim(tmlsub.Fields("taxname").Value), "'", "''") & "'", RecordsetTypeEnum.dbOpenDynaset)
                    ' Wholesale lines are summed for the same range and tax name.
                    ts3 = pms.Db.OpenRecordset("select sum(wholesaledetail.amount) as amt, sum(wholesaledetail.discount) as dis1 from  wholesaledetail where invno in (select wholesale.invno from  wholesale where invdate between #" & Mid(dteof, 4, 2) & "-" & Mid(dteof, 1, 2) & "-" & Mid(dteof, 7, 4) & "# and #" & Mid(taxinvoicedate, 4, 2) & "-" & Mid(taxinvoicedate, 1, 2) & "-" & Mid(taxinvoicedate, 7, 4) & "# ) and  taxper = '" & Replace(LTrim(tmlsub.Fields("taxname").Value), "'", "''") & "'", RecordsetTypeEnum.dbOpenDynaset)

                    pms.Mytable70.Index = "taxplan1"

                    ' SUM over no matching rows returns Null, which IsNumeric rejects, so an empty
                    ' result counts as 0.
                    If Not IsNumeric(ts1.Fields("amt").Value) Then
                        amt1 = 0
                    Else
                        amt1 = CDbl(ts1.Fields("amt").Value)
                    End If

                    If Not IsNumeric(ts1.Fields("Dis1").Value) Then
                        fperc1 = 0
                    Else
                        fperc1 = CDbl(ts1.Fields("Dis1").Value)
                    End If

                    ' The empty Then branches leave the running amount unchanged when a source has
                    ' no matching rows.
                    If Not IsNumeric(ts2.Fields("amt").Value) Then
                    Else
                        amt1 = amt1 + ts2.Fields("amt").Value
                    End If

                    If Not IsNumeric(ts3.Fields("amt").Value) Then
                    Else
                        amt1 = amt1 + ts3.Fields("amt").Value
                    End If

                    ' Discount Carts
                    If Not IsNumeric(ts2.Fields("Dis1").Value) Then
                    Else
                        fperc1 = fperc1 + ts2.Fields("Dis1").Value
                    End If

                    If Not IsNumeric(ts3.Fields("Dis1").Value) Then
                    Else
                        fperc1 = fperc1 + ts3.Fields("Dis1").Value
                    End If

                    ' totamt collects net-of-discount sales across all plans. For example, amt1
                    ' 1000 with fperc1 100 adds 900.
                    totamt = totamt + (amt1 - fperc1)

                    baseamt = 0
                    aftertaxamt = 0
                    ' netamt and baseamt start at the gross amount, and the per-plan accumulators
                    ' restart here. taxperc and MP are not reset, so they keep growing across
                    ' plans.
                    netamt = amt1
                    baseamt = netamt
                    taxper2 = 0
                    taxper3 = 0
                    taxper = 0
                    total1 = 0

                    pms.Mytable70.Index = "taxplan1"
                    taxname = tmlsub.Fields("taxname").Value
                    ' The plan's tax rows are read in orderby order, and that order matters
                    ' because each row's base depends on the rows before it.
                    ts5 = pms.Db.OpenRecordset("select taxplan.* from  taxplan where (taxname ='" & Replace(LTrim(RTrim(taxname)), "'", "''") & "') order by orderby asc", RecordsetTypeEnum.dbOpenDynaset)

                    i = 0
                    If ts5.RecordCount > 0 Then
                        ts5.MoveFirst()
                    Else

                    End If

                    Do While Not ts5.EOF

                        ' Rows with a negative percent are passed over entirely, though the loop
                        ' still advances past them.
                        If Val(ts5.Fields("percent").Value) < 0 Then

                        Else
                            'By Percentage
                            If ts5.Fields("taxsur").Value = 2 Then
                                ' A taxsur 2 row is charged on the tax accumulated so far
                                ' (taxper2) instead of the running net, so it works as a tax on
                                ' tax. It changes neither taxper2 nor netamt.
                                baseamt = taxper2
                            End If

                            If ts5.Fields("afterbefore").Value = 1 Then
                                amt2 = baseamt - fperc1
                            Else
                                amt2 = baseamt
                            End If

                            ' afterbefore 1 applies the percent to the base less the discount.
                            ' taxsur 1 adds the charge to taxper2 and netamt, while taxsur 3
                            ' subtracts it from netamt. Example: base 1000, discount 100, 10
                            ' percent, afterbefore 1 and taxsur 1 give 90, so taxper2 becomes 90
                            ' and netamt becomes 1090.
                            If ts5.Fields("afterbefore").Value = 1 Then
                                If ts5.Fields("taxsur").Value = 1 Then
                                    taxper2 = taxper2 - taxper3 + ((baseamt - fperc1) * ts5.Fields("percent").Value / 100)
                                    taxperc = taxperc + ((baseamt - fperc1) * ts5.Fields("percent").Value / 100)
                                    netamt = netamt + ((baseamt - fperc1) * ts5.Fields("percent").Value / 100)
                                Else
                                    If ts5.Fields("taxsur").Value = 3 Then
                                        ' taxper3 is rebuilt from taxper2, and that value is
                                        ' removed from taxper2 the next time a taxsur 1
                                        ' after-discount row runs.
                                        taxper3 = taxper2 - taxper3 + ((baseamt - fperc1) * ts5.Fields("percent").Value / 100)
                                        MP = MP + ((baseamt - fperc1) * ts5.Fields("percent").Value / 100)
                                        netamt = netamt - ((baseamt - fperc1) * ts5.Fields("percent").Value / 100)
                                    End If
                                End If
                            Else
                                ' When afterbefore is not 1, a taxsur 1 row is charged on the full
                                ' base without taking off the discount.
                                If ts5.Fields("taxsur").Value = 1 Then
                                    taxper2 = taxper2 + (baseamt * ts5.Fields("percent").Value / 100)
                                    taxperc = taxperc + (baseamt * ts5.Fields("percent").Value / 100)
                                    netamt = netamt + (baseamt * ts5.Fields("percent").Value / 100)
                                Else
                                    If ts5.Fields("taxsur").Value = 3 Then
                                        ' In this branch a taxsur 3 row still uses the base less
                                        ' the discount, the same as in the after-discount branch.
                                        taxper3 = taxper2 - taxper3 + ((baseamt - fperc1) * ts5.Fields("percent").Value / 100)
                                        MP = MP + ((baseamt - fperc1) * ts5.Fields("percent").Value / 100)
                                        netamt = netamt - ((baseamt - fperc1) * ts5.Fields("percent").Value / 100)
                                    End If
                                End If
                            End If

                            ' taxper is this row's charge. If afterbefore is neither 1 nor 2,
                            ' taxper keeps the previous row's value, which is then added to the
                            ' totals again. In the example above, taxper is 90.
                            If ts5.Fields("afterbefore").Value = 1 Then
                                taxper = ((baseamt - fperc1) * ts5.Fields("percent").Value / 100)
                            ElseIf ts5.Fields("afterbefore").Value = 2 Then
                                taxper = (baseamt * ts5.Fields("percent").Value / 100)
                            End If

                            ' After a taxsur 1 or 3 row, the next row's base becomes the running
                            ' net, so later rows compound: the next row sees base 1090. A taxsur 2
                            ' row at 5 percent would instead use base 90, charge 4.5, and leave
                            ' the base at 90 for the rows after it.
                            If ts5.Fields("taxsur").Value = 1 Then
                                baseamt = netamt
                            ElseIf ts5.Fields("taxsur").Value = 3 Then
                                baseamt = netamt
                            End If

                            ' Only reimbursable charges enter totamt and so reach the returned
                            ' figure.
                            If ts5.Fields("reimbursable").Value = True Then
                                totamt = totamt + taxper
                            End If

                            ' chtot sums every row's charge but is not part of the returned
                            ' figure.
                            chtot = chtot + taxper

                        End If
                        ts5.MoveNext()
                        total1 = taxper

                    Loop

                    tmlsub.MoveNext()
                Loop

            End If

            ' Each ledger sum is Null when no rows match and then counts as 0. Otherwise Format
            ' rounds it to two decimals, and the resulting text is converted back to Double on
            ' assignment.
            If IsDBNull(tx.Fields("mfromtot").Value) Then
                betrtfrom = 0
            Else
                betrtfrom = Format(tx.Fields("mfromtot").Value, "#########0.00")
            End If

            If IsDBNull(tv.Fields("vfromtot").Value) Then
                ismbfrom = 0
            Else
                ismbfrom = Format(tv.Fields("vfromtot").Value, "#########0.00")
            End If

            If IsDBNull(tjour.Fields("vfromtot").Value) Then
                sarfrom = 0
            Else
                sarfrom = Format(tjour.Fields("vfromtot").Value, "#########0.00")
            End If

            If IsDBNull(tfoot.Fields("vfromtot").Value) Then
                telffrom = 0
            Else
                telffrom = Format(tfoot.Fields("vfromtot").Value, "########0.00")
            End If

            If IsDBNull(tmjour.Fields("vfromtot").Value) Then
                travelfrom = 0
            Else
                travelfrom = Format(tmjour.Fields("vfromtot").Value, "#########0.00")
            End If

        ElseIf DC = 1 Then  ' SALE CREDIT NOTE
            ' Credit-note branch: mirrors the debit branch, but it sums debit amounts from the
            ' same five ledger sources and takes taxable amounts from credit documents.
            Dim mg As Recordset
            Dim mg1 As Recordset
            Dim mg2 As Recordset
            Dim mg3 As Recordset
            Dim mg4 As Recordset

            ' Debit amounts of money details for the party in range, using the same day/month/year
            ' to month-day-year date rebuilding as above.
            mg = pms.Db.OpenRecordset("Select sum(moneydetail.dramount) As mtotot from  moneydetail where mno In (Select [money].mno from  [money] where mdate between #" & Mid(dteof, 4, 2) & "-" & Mid(dteof, 1, 2) & "-" & Mid(dteof, 7, 4) & "# And #" & Mid(taxinvoicedate, 4, 2) & "-" & Mid(taxinvoicedate, 1, 2) & "-" & Mid(taxinvoicedate, 7, 4) & "#) And pcode = " & LTrim(Str(acc)), RecordsetTypeEnum.dbOpenDynaset)
            mg1 = pms.Db.OpenRecordset(" Select sum(voucherdetail.dramount) As vtotot from  voucherdetail where mno In (Select voucher.mno from  voucher where mdate between #" & Mid(dteof, 4, 2) & "-" & Mid(dteof, 1, 2) & "-" & Mid(dteof, 7, 4) & "# And #" & Mid(taxinvoicedate, 4, 2) & "-" & Mid(taxinvoicedate, 1, 2) & "-" & Mid(taxinvoicedate, 7, 4) & "#) And pcode = " & LTrim(Str(acc)), RecordsetTypeEnum.dbOpenDynaset)
            mg2 = pms.Db.OpenRecordset("Select sum(journaldetail.dramount) As vtotot from  journaldetail where mno In (Select journal.mno from  journal where mdate between #" & Mid(dteof, 4, 2) & "-" & Mid(dteof, 1, 2) & "-" & Mid(dteof, 7, 4) & "# And #" & Mid(taxinvoicedate, 4, 2) & "-" & Mid(taxinvoicedate, 1, 2) & "-" & Mid(taxinvoicedate, 7, 4) & "#) And pcode = " & LTrim(Str(acc)), RecordsetTypeEnum.dbOpenDynaset)
            ' As in the debit branch, the footer subquery reads mno and mdate from footerdetail
            ' itself.
            mg3 = pms.Db.OpenRecordset("Select sum(footerdetail.dramount) As vtotot from  footerdetail where mno In (Select footerdetail.mno from  footerdetail where mdate between #" & Mid(dteof, 4, 2) & "-" & Mid(dteof, 1, 2) & "-" & Mid(dteof, 7, 4) & "# And #" & Mid(taxinvoicedate, 4, 2) & "-" & Mid(taxinvoicedate, 1, 2) & "-" & Mid(taxinvoicedate, 7, 4) & "#) And pcode = " & LTrim(Str(acc)), RecordsetTypeEnum.dbOpenDynaset)
            mg4 = pms.Db.OpenRecordset("Select sum(mjournaldetail.dramount) As vtotot from  mjournaldetail where mno In (Select mjournal.mno from  mjournal where mdate between #" & Mid(dteof, 4, 2) & "-" & Mid(dteof, 1, 2) & "-" & Mid(dteof, 7, 4) & "# And #" & Mid(taxinvoicedate, 4, 2) & "-" & Mid(taxinvoicedate, 1, 2) & "-" & Mid(taxinvoicedate, 7, 4) & "#) And pcode = " & LTrim(Str(acc)), RecordsetTypeEnum.dbOpenDynaset)

            ' creditamt is reset before the plan loop, so it holds only this call's credit totals.
            tmlsub = pms.Db.OpenRecordset("Select distinct taxplan.taxname from taxplan where taxplanaccount = " & LTrim(Str(acc)))
            creditamt = 0
            If tmlsub.RecordCount > 0 Then
                tmlsub.MoveFirst()
                Do While Not tmlsub.EOF
                    dis = 0
                    ' Sums the amount and discount of credit lines whose header is posted and
                    ' dated in range, matching the plan name against taxtype rather than taxper.
                    ts1 = pms.Db.OpenRecordset("Select sum(creditdetail.amount)As amt , sum (creditdetail.discount) As dis1  from  creditdetail where creditno In (Select credit.creditno  from  credit where creditdate between #" & Mid(dteof, 4, 2) & "-" & Mid(dteof, 1, 2) & "-" & Mid(dteof, 7, 4) & "# And #" & Mid(taxinvoicedate, 4, 2) & "-" & Mid(taxinvoicedate, 1, 2) & "-" & Mid(taxinvoicedate, 7, 4) & "# And postinginaccount = True) And taxtype = '" & Replace(LTrim(tmlsub.Fields("taxname").Value), "'", "''") & "'", RecordsetTypeEnum.dbOpenDynaset)
                    pms.Mytable70.Index = "taxplan1"
                    ' Null sums from empty matches become 0, the same as in the debit branch.
                    If Not IsNumeric(ts1.Fields("amt").Value) Then
                        amt1 = 0
                    Else
                        amt1 = CDbl(ts1.Fields("amt").Value)
                    End If
                    If Not IsNumeric(ts1.Fields("Dis1").Value) Then
                        fperc1 = 0
                    Else
                        fperc1 = CDbl(ts1.Fields("Dis1").Value)
                    End If
                    ' Each plan adds its credit amount net of discount. For example, 500 with a
                    ' discount of 50 adds 450.
                    creditamt = creditamt + (amt1 - fperc1)

                    baseamt = 0
                    aftertaxamt = 0
                    ' Per-plan accumulators restart exactly as in the debit branch, so the same
                    ' tax-row walk applies.
                    netamt = amt1
                    baseamt = netamt
                    taxper2 = 0
                    taxper3 = 0
                    taxper = 0
                    total1 = 0

                    taxname = tmlsub.Fields("taxname").Value
                    ' Tax rows for the plan are read in orderby order. The rules for taxsur,
                    ' afterbefore and compounding below match the debit branch line for line.
                    ts5 = pms.Db.OpenRecordset("select taxplan.* from  taxplan where (taxname ='" & Replace(LTrim(RTrim(taxname)), "'", "''") & "') order by orderby asc", RecordsetTypeEnum.dbOpenDynaset)

                    i = 0
                    If ts5.RecordCount > 0 Then
                        ts5.MoveFirst()
                    Else

                    End If

                    Do While Not ts5.EOF

                        If Val(ts5.Fields("percent").Value) < 0 Then

                        Else
                            'By Percentage
                            If ts5.Fields("taxsur").Value = 2 Then
                                ' A taxsur 2 row charges on the tax accumulated so far instead of
                                ' on the running net.
                                baseamt = taxper2
                            End If

                            If ts5.Fields("afterbefore").Value = 1 Then
                                amt2 = baseamt - fperc1
                            Else
                                amt2 = baseamt
                            End If

                            ' Same split as the debit branch: the after-discount base for
                            ' afterbefore 1, and additions for taxsur 1 or deductions for taxsur 3
                            ' from the running net.
                            If ts5.Fields("afterbefore").Value = 1 Then
                                If ts5.Fields("taxsur").Value = 1 Then
                                    taxper2 = taxper2 - taxper3 + ((baseamt - fperc1) * ts5.Fields("percent").Value / 100)
                                    taxperc = taxperc + ((baseamt - fperc1) * ts5.Fields("percent").Value / 100)
                                    netamt = netamt + ((baseamt - fperc1) * ts5.Fields("percent").Value / 100)
                                Else
                                    If ts5.Fields("taxsur").Value = 3 Then
                                        taxper3 = taxper2 - taxper3 + ((baseamt - fperc1) * ts5.Fields("percent").Value / 100)
                                        MP = MP + ((baseamt - fperc1) * ts5.Fields("percent").Value / 100)
                                        netamt = netamt - ((baseamt - fperc1) * ts5.Fields("percent").Value / 100)
                                    End If
                                End If
                            Else
                                If ts5.Fields("taxsur").Value = 1 Then
                                    taxper2 = taxper2 + (baseamt * ts5.Fields("percent").Value / 100)
                                    taxperc = taxperc + (baseamt * ts5.Fields("percent").Value / 100)
                                    netamt = netamt + (baseamt * ts5.Fields("percent").Value / 100)
                                Else
                                    If ts5.Fields("taxsur").Value = 3 Then
                                        taxper3 = taxper2 - taxper3 + ((baseamt - fperc1) * ts5.Fields("percent").Value / 100)
                                        MP = MP + ((baseamt - fperc1) * ts5.Fields("percent").Value / 100)
                                        netamt = netamt - ((baseamt - fperc1) * ts5.Fields("percent").Value / 100)
                                    End If
                                End If
                            End If

                            ' The row's charge; an afterbefore value other than 1 or 2 reuses the
                            ' previous row's charge.
                            If ts5.Fields("afterbefore").Value = 1 Then
                                taxper = ((baseamt - fperc1) * ts5.Fields("percent").Value / 100)
                            ElseIf ts5.Fields("afterbefore").Value = 2 Then
                                taxper = (baseamt * ts5.Fields("percent").Value / 100)
                            End If

                            ' The running net becomes the base for the next row after taxsur 1 or
                            ' 3 rows.
                            If ts5.Fields("taxsur").Value = 1 Then
                                baseamt = netamt
                            ElseIf ts5.Fields("taxsur").Value = 3 Then
                                baseamt = netamt
                            End If

                            ' chtot1 records every charge and, like chtot, does not enter the
                            ' result.
                            chtot1 = chtot1 + taxper

                            ' Reimbursable charges raise creditamt and so the returned figure.
                            If ts5.Fields("reimbursable").Value = True Then
                                creditamt = creditamt + taxper
                            End If

                        End If
                        ts5.MoveNext()
                        total1 = taxper

                    Loop

                    tmlsub.MoveNext()
                Loop
            End If

            ' Null debit sums count as 0; other values are rounded to two decimals through Format.
            If IsDBNull(mg.Fields("mtotot").Value) Then
                betrttot = 0
            Else
                betrttot = Format(mg.Fields("mtotot").Value, "#########0.00")
            End If

            If IsDBNull(mg1.Fields("vtotot").Value) Then
                ismbtot = 0
            Else
                ismbtot = Format(mg1.Fields("vtotot").Value, "#########0.00")
            End If

            If IsDBNull(mg2.Fields("vtotot").Value) Then
                sartot = 0
            Else
                sartot = Format(mg2.Fields("vtotot").Value, "#########0.00")
            End If

            If IsDBNull(mg3.Fields("vtotot").Value) Then
                telftot = 0
            Else
                telftot = Format(mg3.Fields("vtotot").Value, "##########0.00")
            End If

            If IsDBNull(mg4.Fields("vtotot").Value) Then
                traveltot = 0
            Else
                traveltot = Format(mg4.Fields("vtotot").Value, "##########0.00")
            End If

        End If
        ' These terms are set to 0 right before the formula, so they add nothing to it.
        amount = 0
        z1 = 0
        z = 0

        ' Only the totals of the branch that ran are nonzero. With DC 1 the result is the five
        ' debit sums plus creditamt; with DC 2 it is minus the five credit sums and totamt.
        ' Example for DC 2: credit sums of 500 and a totamt of 900 give -1400.
        debitcredittot = Val(betrttot) + Val(ismbtot) + Val(sartot) + Val(telftot) + Val(traveltot) + Val(purfromtot) + Val(surfromtot) + Val(discounttot) + Val(z) + Val(creditamt) - (Val(betrtfrom) + Val(ismbfrom) + Val(sarfrom) + Val(telffrom) + Val(travelfrom) + Val(totamt) + Val(debitcreditrecourse) + Val(debitcredittds) + Val(z1) + Val(amount))

        ' Format returns text with two decimals and no grouping, so -1400 becomes "-1400.00", and
        ' the Object return carries that string.
        ReturnSale = Format(debitcredittot, "#########0.00")

    End Function

End Module
