' Computes one account's closing balance for a date range from a DAO database and returns it as
' text with two decimals. It starts from the account's opening debit minus credit in Mytable3. If
' the year start in Mytable1000 falls after the range end, that opening figure is returned at
' once. Otherwise, for each tax name in the account's tax plan, it adds net purchase and
' transfer-in totals plus reimbursable tax, then separately totals debit notes and their
' reimbursable tax. Finally it sums credit and debit postings for the account from five ledger
' tables and combines everything into one signed figure.
Imports Microsoft.Office.Interop.Access

Partial Module Module2
    ''' <summary>
    ''' acc selects the account row and the ledger postings, and cdtt to cdtt2 bounds every dated
    ''' query. No return type is declared, so the result is an Object: Nothing when acc is not
    ''' found, a Double on the early year-start exit, and a formatted string on the full path.
    ''' </summary>
    Function ReturnPurchaseBalance(ByRef acc As Integer, ByRef cdtt As Date, ByRef cdtt2 As Date)
        ' Any failing statement is skipped and execution continues, so a failed query or
        ' assignment leaves the variable holding its earlier value and later steps still run.
        On Error Resume Next
        Dim rsbal As Dao.Recordset
        Dim Pvatret, Pturn, Pvat, Tphap, finaltot As Double
        Dim e1, e2 As Date

        Dim rstx, rs, rs1, rs2, rs3, rs4, rs5, rs6, rs7, rs8, rs9 As Dao.Recordset
        Dim pbltot, balpvatret, balpturn, balpvat, balAdvpay, balPs, myitemtot As Double
        Dim taxamt1, taxamt2, taxamt3, taxamt4, taxamt5, balpvatretG, pvatretg, pvatg, mbaltot As Double
        Dim taxamt6, taxamt7, taxamt8, taxamt9, taxamt10, Ppur, Ptaxant, salePurchaseamt, salebilladv As Double
        salePurchaseamt = 0
        Dim Pamtnt, pamtTot, Ptaxt As Double
        Dim taxapper, taxtot, pamtt, dis1t, pstoret, Ppurt, pedua, totDis As Double
        Dim Pledger, Pcustomer, Ptottot, Pmoneyf, Pmoneyt As Double
        Dim Pmlf, Pmlt, Pjlf, Pjlt, Pjouf, Pjout As Double
        Dim eending As Date
        ' eending and ebeginning are the copies of the range ends used to build every date filter
        ' below.
        eending = cdtt2
        Dim ebeginning As Date
        Dim bcomcode As Integer
        ' These totals are zeroed explicitly. Variables that are never assigned, such as
        ' salebilladv, Ptaxt and Pvat, keep the Double default of 0 and add nothing to the final
        ' sum.
        Pmoneyf = 0
        Pmoneyt = 0
        Pmlf = 0
        Pmlt = 0
        Pjlf = 0
        Pjlt = 0
        Pjouf = 0
        Pjout = 0
        Pledger = 0

        Pcustomer = 0
        totDis = 0
        pstoret = 0

        Dim tempdrforpvat, tempcropripay, tempdebitamt As Double

        ' Mytable3 must be a table-type recordset with an index named party1 keyed on the account
        ' code, because Seek needs both.
        Mytable3.Index = "party1"
        Mytable3.Seek("=", acc)
        tempcropripay = 0
        tempdrforpvat = 0
        ' When the account is missing, nothing below runs and the function returns without a
        ' value.
        If (Not Mytable3.NoMatch) Then
            e2 = eending
            e1 = Mytable1000.Fields("yearfrom").Value
            ' The opening balance is debit opening minus credit opening, so a positive value means
            ' a debit balance. It is the base that the early exit returns and the final sum adds.
            tempdrforpvat = Val(Mytable3.Fields("dropening").Value) - Val(Mytable3.Fields("cropening").Value)
            ' A range that ends before the financial year starts can have no postings, so only the
            ' opening balance is returned. This exit returns a Double instead of a formatted
            ' string.
            If e1 > cdtt2 Then
                pstoret = tempdrforpvat
                ReturnPurchaseBalance = pstoret
                Exit Function
            End If
            ebeginning = cdtt
            tempcropripay = 0
            tempdebitamt = 0
            taxtot = 0

            Dim evatt As String = String.Empty
            Dim Patax As Double
            Dim rsd As Dao.Recordset
            Dim ftot, taxamt As Double
            Dim nextpvatper, sgtotal As Double
            Dim tmptaxper, ctaxamt, fTotR, taxt, perpercentge As Double
            ' Each distinct tax name linked to this account through taxplanaccount drives one pass
            ' of the purchase loop below.
            rstx = Db.OpenRecordset("Select distinct taxplan.taxname from taxplan where taxplanaccount=" + LTrim(Str(acc)) + "", )
            ' When the account has no tax plan, purchases and transfers add nothing to the
            ' balance.
            If (rstx.RecordCount > 0) Then
                rstx.MoveFirst()
                Do While Not (rstx.EOF)
                    ' Date literals are rebuilt from the Date's text form. Characters 4-5 are
                    ' taken as the month and 1-2 as the day, which assumes a dd/mm/yyyy text form
                    ' and yields #mm-dd-yyyy#, since Access SQL reads # literals month first.
                    ' Purchases are matched by date and tax name only, not by acc, and quotes in
                    ' the name are doubled for the SQL string.
                    rs = Db.OpenRecordset("Select sum(purchasedetail.total) As amt, sum(purchasedetail.discountamount) As dis1 from  purchasedetail where sno In (Select purchase.sno from  purchase where sdate between #" + Mid(ebeginning, 4, 2) + "-" + Mid(ebeginning, 1, 2) + "-" + Mid(ebeginning, 7, 4) + "# And #" + Mid(eending, 4, 2) + "-" + Mid(eending, 1, 2) + "-" + Mid(eending, 7, 4) + "# ) And taxper = '" + Replace(LTrim(rstx.Fields("taxname").Value), "'", "''") + "'", Dao.RecordsetTypeEnum.dbOpenDynaset)
                    ' Transfers-in count only when their header is flagged postinginaccount, and
                    ' their totals are added to the purchase totals for the same tax name.
                    rs1 = Db.OpenRecordset("select sum(transferindetail.total) as amt, sum(transferindetail.discountamount) as dis1 from  transferindetail where sno in (select transferin.sno from  transferin where sdate between #" + Mid(ebeginning, 4, 2) + "-" + Mid(ebeginning, 1, 2) + "-" + Mid(ebeginning, 7, 4) + "# and #" + Mid(eending, 4, 2) + "-" + Mid(eending, 1, 2) + "-" + Mid(eending, 7, 4) + "# and postinginaccount = true ) and  taxper = '" + Replace(LTrim(rstx.Fields("taxname").Value), "'", "''") + "'", Dao.RecordsetTypeEnum.dbOpenDynaset)
                    Mytable70.Index = "taxplan1"
                    ' A SUM over no rows gives Null, which fails IsNumeric, so an empty result
                    ' counts as zero.
                    If Not IsNumeric(rs.Fields("amt").Value) Then
                        pamtTot = 0
                    Else
                        pamtTot = rs.Fields("amt").Value
                    End If
                    If Not IsNumeric(rs.Fields("Dis1").Value) Then
                        dis1t = 0
                    Else
                        dis1t = rs.Fields("Dis1").Value
                    End If
                    If IsNumeric(rs1.Fields("amt").Value) Then
                        pamtTot = pamtTot + Val(rs1.Fields("amt").Value)
                    End If
                    If IsNumeric(rs1.Fields("Dis1").Value) Then
                        dis1t = dis1t + Val(rs1.Fields("Dis1").Value)
                    End If

                    ' The net amount after discount is added for each tax name. For example, a
                    ' total of 1000 with a discount of 100 adds 900.
                    tempcropripay = tempcropripay + pamtTot - dis1t

                    ' The per-tax working values are reset here, so each tax name's chain starts
                    ' from its own net purchase total and no tax from another name carries over.
                    Pamtnt = 0
                    Ptaxant = 0
                    pamtt = pamtTot
                    Pamtnt = pamtt
                    taxamt7 = 0
                    taxamt4 = 0
                    ctaxamt = 0
                    nextpvatper = 0
                    Mytable70.Index = "taxplan1"
                    evatt = rstx.Fields("taxname").Value
                    ' The plan's rows for this tax name are applied in orderby sequence, and that
                    ' order matters because each row can change the base used by the rows after
                    ' it.
                    rsd = Db.OpenRecordset("select taxplan.* from  taxplan where (taxname ='" + Replace(LTrim(RTrim(evatt)), "'", "''") + "') order by orderby asc", Dao.RecordsetTypeEnum.dbOpenDynaset)
                    Dim apcount As Integer = 0
                    If (rsd.RecordCount > 0) Then
                        rsd.MoveFirst()
                    Else
                    End If
                    ' Worked case with a purchase of 1000 and a discount of 100. A row with 10%,
                    ' taxsur 1 and afterbefore 1 adds 90 to taxamt7, raises pamtt to 1090 and
                    ' moves the base to 1090. A following row with 5%, taxsur 2 and afterbefore 2
                    ' takes 90 as its base and yields a tax of 4.5.
                    Do While Not rsd.EOF
                        ftot = 0
                        ' Rows with a negative percent are skipped entirely, and ctaxamt keeps the
                        ' previous row's value.
                        If Val(rsd.Fields("percent").Value) >= 0 Then
                            ' taxsur 2 rows use the tax accumulated by earlier taxsur 1 rows as
                            ' their base. Later rows keep that base until a taxsur 1 or taxsur 3
                            ' row resets it to pamtt.
                            If rsd.Fields("taxsur").Value = 2 Then
                                Pamtnt = taxamt7
                            End If
                            ' afterbefore 1 bases the row on the amount after discount. Any other
                            ' value bases it on the full amount.
                            If rsd.Fields("afterbefore").Value = 1 Then
                                ftot = Pamtnt - dis1t
                            Else
                                ftot = Pamtnt
                            End If

                            If rsd.Fields("afterbefore").Value = 1 Then
                                If rsd.Fields("taxsur").Value = 1 Then
                                    ' An added tax raises both the accumulated tax in taxamt7 and
                                    ' the running amount in pamtt. taxamt4, the running deduction,
                                    ' is subtracted out of taxamt7.
                                    taxamt7 = taxamt7 - taxamt4 + (Pamtnt - dis1t) * rsd.Fields("percent").Value / 100
                                    taxamt5 = taxamt5 + (Pamtnt - dis1t) * rsd.Fields("percent").Value / 100
                                    pamtt = pamtt + (Pamtnt - dis1t) * rsd.Fields("percent").Value / 100
                                Else
                                    ' taxsur 3 is a deduction that lowers pamtt. In both the
                                    ' afterbefore branches it is computed on the amount after
                                    ' discount.
                                    If rsd.Fields("taxsur").Value = 3 Then
                                        taxamt4 = taxamt7 - taxamt4 + (Pamtnt - dis1t) * rsd.Fields("percent").Value / 100
                                        taxamt6 = taxamt6 + (Pamtnt - dis1t) * rsd.Fields("percent").Value / 100
                                        pamtt = pamtt - (Pamtnt - dis1t) * rsd.Fields("percent").Value / 100
                                    End If
                                End If
                            Else
                                If rsd.Fields("taxsur").Value = 1 Then
                                    taxamt7 = taxamt7 + Pamtnt * rsd.Fields("percent").Value / 100
                                    taxamt5 = taxamt5 + Pamtnt * rsd.Fields("percent").Value / 100
                                    pamtt = pamtt + Pamtnt * rsd.Fields("percent").Value / 100
                                Else
                                    If rsd.Fields("taxsur").Value = 3 Then
                                        ' In this branch as well, the deduction is applied to the
                                        ' amount after discount, not to the full amount.
                                        taxamt4 = taxamt7 - taxamt4 + (Pamtnt - dis1t) * rsd.Fields("percent").Value / 100
                                        taxamt6 = taxamt6 + (Pamtnt - dis1t) * rsd.Fields("percent").Value / 100
                                        pamtt = pamtt - (Pamtnt - dis1t) * rsd.Fields("percent").Value / 100
                                    End If
                                End If
                            End If
                            ' This is the row's own tax, the figure that can be reimbursed. Only
                            ' afterbefore values 1 and 2 set it, and any other value leaves the
                            ' previous row's amount in place.
                            If rsd.Fields("afterbefore").Value = 1 Then
                                ctaxamt = (Pamtnt - dis1t) * rsd.Fields("percent").Value / 100
                            ElseIf rsd.Fields("afterbefore").Value = 2 Then
                                ctaxamt = Pamtnt * rsd.Fields("percent").Value / 100
                            End If
                            ' Adding and deducting rows move the base to the running total, so the
                            ' next row compounds. For example, after 10% is added to 1000 with no
                            ' discount, the next row's base is 1100.
                            If rsd.Fields("taxsur").Value = 1 Then
                                Pamtnt = pamtt
                            ElseIf rsd.Fields("taxsur").Value = 3 Then
                                Pamtnt = pamtt
                            End If
                            ' Only rows marked reimbursable add their tax to the purchase side of
                            ' the balance.
                            If rsd.Fields("reimbursable").Value = True Then
                                tempcropripay = tempcropripay + ctaxamt
                                totDis = totDis + ctaxamt
                            End If
                        End If
                        rsd.MoveNext()
                        nextpvatper = ctaxamt
                    Loop
                    ' Moving to the next tax name, the recordset queries and resets at the top of
                    ' the loop start the totals afresh for that name.
                    rstx.MoveNext()
                Loop
            End If


            ' The same set of tax names drives a second pass over debit notes, which are
            ' subtracted in the final sum.
            rstx = Db.OpenRecordset("select distinct taxplan.taxname from taxplan where taxplanaccount=" + LTrim(Str(acc)) + "", )
            Patax = 0
            If (rstx.RecordCount > 0) Then
                rstx.MoveFirst()
                Do While Not (rstx.EOF)
                    taxtot = 0
                    ' Debit note lines are matched by their header's creditdate within the range
                    ' and by taxtype equal to the tax name, not by acc.
                    rs = Db.OpenRecordset("select sum(debitdetail.amount)as amt, sum(debitdetail.discount) as dis1  from  debitdetail where creditno in (select debit.creditno  from  debit where creditdate between #" + Mid(ebeginning, 4, 2) + "-" + Mid(ebeginning, 1, 2) + "-" + Mid(ebeginning, 7, 4) + "# and #" + Mid(eending, 4, 2) + "-" + Mid(eending, 1, 2) + "-" + Mid(eending, 7, 4) + "# ) and taxtype = '" + Replace(LTrim(rstx.Fields("taxname").Value), "'", "''") + "'", Dao.RecordsetTypeEnum.dbOpenDynaset)
                    Mytable70.Index = "taxplan1"
                    ' A SUM over no matching lines gives Null, which is treated here as zero.
                    If IsDBNull(rs.Fields("amt").Value) Then
                        pamtTot = 0
                    Else
                        pamtTot = rs.Fields("amt").Value
                    End If
                    If IsDBNull(rs.Fields("Dis1").Value) Then
                        dis1t = 0
                    Else
                        dis1t = rs.Fields("Dis1").Value
                    End If
                    ' The net debit note amount after discount is accumulated across all tax names
                    ' and later subtracted from the balance.
                    tempdebitamt = tempdebitamt + pamtTot - dis1t
                    Pamtnt = 0
                    Ptaxant = 0
                    pamtt = pamtTot
                    Pamtnt = pamtt
                    taxamt7 = 0
                    taxamt4 = 0
                    ctaxamt = 0
                    nextpvatper = 0

                    evatt = rstx.Fields("taxname").Value
                    rsd = Db.OpenRecordset("select taxplan.* from  taxplan where (taxname ='" + Replace(LTrim(RTrim(evatt)), "'", "''") + "') order by orderby asc", Dao.RecordsetTypeEnum.dbOpenDynaset)
                    Dim apcount As Integer = 0
                    If (rsd.RecordCount > 0) Then
                        rsd.MoveFirst()
                    Else
                    End If


                    ' The tax chain here follows the same rules as the purchase pass, so a change
                    ' to one pass must be mirrored in the other to keep the two sides consistent.
                    Do While Not rsd.EOF
                        ftot = 0
                        If Val(rsd.Fields("percent").Value) >= 0 Then
                            If rsd.Fields("taxsur").Value = 2 Then
                                Pamtnt = taxamt7
                            End If
                            If rsd.Fields("afterbefore").Value = 1 Then
                                ftot = Pamtnt - dis1t
                            Else
                                ftot = Pamtnt
                            End If

                            If rsd.Fields("afterbefore").Value = 1 Then
                                If rsd.Fields("taxsur").Value = 1 Then
                                    taxamt7 = taxamt7 - taxamt4 + (Pamtnt - dis1t) * rsd.Fields("percent").Value / 100
                                    taxamt5 = taxamt5 + (Pamtnt - dis1t) * rsd.Fields("percent").Value / 100
                                    pamtt = pamtt + (Pamtnt - dis1t) * rsd.Fields("percent").Value / 100
                                Else
                                    If rsd.Fields("taxsur").Value = 3 Then
                                        taxamt4 = taxamt7 - taxamt4 + (Pamtnt - dis1t) * rsd.Fields("percent").Value / 100
                                        taxamt6 = taxamt6 + (Pamtnt - dis1t) * rsd.Fields("percent").Value / 100
                                        pamtt = pamtt - (Pamtnt - dis1t) * rsd.Fields("percent").Value / 100
                                    End If
                                End If
                            Else
                                If rsd.Fields("taxsur").Value = 1 Then
                                    taxamt7 = taxamt7 + Pamtnt * rsd.Fields("percent").Value / 100
                                    taxamt5 = taxamt5 + Pamtnt * rsd.Fields("percent").Value / 100
                                    pamtt = pamtt + Pamtnt * rsd.Fields("percent").Value / 100
                                Else
                                    If rsd.Fields("taxsur").Value = 3 Then
                                        taxamt4 = taxamt7 - taxamt4 + (Pamtnt - dis1t) * rsd.Fields("percent").Value / 100
                                        taxamt6 = taxamt6 + (Pamtnt - dis1t) * rsd.Fields("percent").Value / 100
                                        pamtt = pamtt - (Pamtnt - dis1t) * rsd.Fields("percent").Value / 100
                                    End If
                                End If
                            End If
                            If rsd.Fields("afterbefore").Value = 1 Then
                                ctaxamt = (Pamtnt - dis1t) * rsd.Fields("percent").Value / 100
                            ElseIf rsd.Fields("afterbefore").Value = 2 Then
                                ctaxamt = Pamtnt * rsd.Fields("percent").Value / 100
                            End If
                            If rsd.Fields("taxsur").Value = 1 Then
                                Pamtnt = pamtt
                            ElseIf rsd.Fields("taxsur").Value = 3 Then
                                Pamtnt = pamtt
                            End If
                            Patax = Patax + ctaxamt
                            ' Rows whose reimbursalble flag is True add their tax to the debit
                            ' note total, which increases the amount subtracted from the balance.
                            If rsd.Fields("reimbursalble").Value = True Then
                                tempdebitamt = tempdebitamt + ctaxamt
                            End If
                        End If


                        rsd.MoveNext()
                        nextpvatper = ctaxamt
                    Loop
                    rstx.MoveNext()
                Loop
            End If
            ' These three values remain zero and enter the final sum as zero.
            Dim adata As Object = 0
            Dim rcountindex As Integer = 0
            Dim tempoutWord As Integer = 0
            ' Each ledger table is queried twice for acc within the range: once summing cramount,
            ' the credit side, and once summing dramount, the debit side. Rows are linked through
            ' their header's mno and date.
            rs = Db.OpenRecordset("select sum(moneydetail.cramount) as mfromtot from  moneydetail where mno in (select money.mno from  money where mdate between #" + Mid(ebeginning, 4, 2) + "-" + Mid(ebeginning, 1, 2) + "-" + Mid(ebeginning, 7, 4) + "# and #" + Mid(eending, 4, 2) + "-" + Mid(eending, 1, 2) + "-" + Mid(eending, 7, 4) + "#) and pcode = " + LTrim(Str(acc)) + "", Dao.RecordsetTypeEnum.dbOpenDynaset)
            rs1 = Db.OpenRecordset("select sum(moneydetail.dramount) as mtotot from  moneydetail where mno in (select money.mno from  money where mdate between #" + Mid(ebeginning, 4, 2) + "-" + Mid(ebeginning, 1, 2) + "-" + Mid(ebeginning, 7, 4) + "# and #" + Mid(eending, 4, 2) + "-" + Mid(eending, 1, 2) + "-" + Mid(eending, 7, 4) + "#) and pcode = " + LTrim(Str(acc)) + "", Dao.RecordsetTypeEnum.dbOpenDynaset)
            rs2 = Db.OpenRecordset("select sum(voucherdetail.cramount) as vfromtot from  voucherdetail where mno in (select voucher.mno from  voucher where mdate between #" + Mid(ebeginning, 4, 2) + "-" + Mid(ebeginning, 1, 2) + "-" + Mid(ebeginning, 7, 4) + "# and #" + Mid(eending, 4, 2) + "-" + Mid(eending, 1, 2) + "-" + Mid(eending, 7, 4) + "#) and pcode = " + LTrim(Str(acc)) + "", Dao.RecordsetTypeEnum.dbOpenDynaset)
            rs3 = Db.OpenRecordset("select sum(voucherdetail.dramount) as vtotot from  voucherdetail where mno in (select voucher.mno from  voucher where mdate between #" + Mid(ebeginning, 4, 2) + "-" + Mid(ebeginning, 1, 2) + "-" + Mid(ebeginning, 7, 4) + "# and #" + Mid(eending, 4, 2) + "-" + Mid(eending, 1, 2) + "-" + Mid(eending, 7, 4) + "#) and pcode = " + LTrim(Str(acc)) + "", Dao.RecordsetTypeEnum.dbOpenDynaset)
            rs4 = Db.OpenRecordset("select sum(journaldetail.cramount) as vfromtot from  journaldetail where mno in (select journal.mno from  journal where mdate between #" + Mid(ebeginning, 4, 2) + "-" + Mid(ebeginning, 1, 2) + "-" + Mid(ebeginning, 7, 4) + "# and #" + Mid(eending, 4, 2) + "-" + Mid(eending, 1, 2) + "-" + Mid(eending, 7, 4) + "#) and pcode = " + LTrim(Str(acc)) + "", Dao.RecordsetTypeEnum.dbOpenDynaset)
            rs5 = Db.OpenRecordset("select sum(journaldetail.dramount) as vtotot from  journaldetail where mno in (select journal.mno from  journal where mdate between #" + Mid(ebeginning, 4, 2) + "-" + Mid(ebeginning, 1, 2) + "-" + Mid(ebeginning, 7, 4) + "# and #" + Mid(eending, 4, 2) + "-" + Mid(eending, 1, 2) + "-" + Mid(eending, 7, 4) + "#) and pcode = " + LTrim(Str(acc)) + "", Dao.RecordsetTypeEnum.dbOpenDynaset)
            ' Footer postings are filtered by a subquery on footerdetail itself, using its own
            ' mdate, instead of a separate header table.
            rs6 = Db.OpenRecordset("select sum(footerdetail.cramount) as vfromtot from  footerdetail where mno in (select footerdetail.mno from  footerdetail where mdate between #" + Mid(ebeginning, 4, 2) + "-" + Mid(ebeginning, 1, 2) + "-" + Mid(ebeginning, 7, 4) + "# and #" + Mid(eending, 4, 2) + "-" + Mid(eending, 1, 2) + "-" + Mid(eending, 7, 4) + "#) and pcode = " + LTrim(Str(acc)) + "", Dao.RecordsetTypeEnum.dbOpenDynaset)
            rs7 = Db.OpenRecordset("select sum(footerdetail.dramount) as vtotot from  footerdetail where mno in (select footerdetail.mno from  footerdetail where mdate between #" + Mid(ebeginning, 4, 2) + "-" + Mid(ebeginning, 1, 2) + "-" + Mid(ebeginning, 7, 4) + "# and #" + Mid(eending, 4, 2) + "-" + Mid(eending, 1, 2) + "-" + Mid(eending, 7, 4) + "#) and pcode = " + LTrim(Str(acc)) + "", Dao.RecordsetTypeEnum.dbOpenDynaset)
            ' The mjournal pair ends up in Pledger for credits and Ppur for debits, and those
            ' names are what the final sum uses.
            rs8 = Db.OpenRecordset("select sum(mjournaldetail.cramount) as vfromtot from  mjournaldetail where mno in (select mjournal.mno from  mjournal where mdate between #" + Mid(ebeginning, 4, 2) + "-" + Mid(ebeginning, 1, 2) + "-" + Mid(ebeginning, 7, 4) + "# and #" + Mid(eending, 4, 2) + "-" + Mid(eending, 1, 2) + "-" + Mid(eending, 7, 4) + "#) and pcode = " + LTrim(Str(acc)) + "", Dao.RecordsetTypeEnum.dbOpenDynaset)
            rs9 = Db.OpenRecordset("select sum(mjournaldetail.dramount) as vtotot from  mjournaldetail where mno in (select mjournal.mno from  mjournal where mdate between #" + Mid(ebeginning, 4, 2) + "-" + Mid(ebeginning, 1, 2) + "-" + Mid(ebeginning, 7, 4) + "# and #" + Mid(eending, 4, 2) + "-" + Mid(eending, 1, 2) + "-" + Mid(eending, 7, 4) + "#) and pcode = " + LTrim(Str(acc)) + "", Dao.RecordsetTypeEnum.dbOpenDynaset)
            ' A Null sum means the account has no postings of that kind, so it counts as zero.
            ' Non-null sums are formatted to two decimals and converted back to Double, rounding
            ' them; for example, 12.3456 becomes 12.35.
            If IsDBNull(rs.Fields("mfromtot").Value) Then
                Pmoneyf = 0
            Else
                Pmoneyf = Format(rs.Fields("mfromtot").Value, "##########0.00")
            End If
            If IsDBNull(rs2.Fields("vfromtot").Value) Then
                Pmlf = 0
            Else
                Pmlf = Format(rs2.Fields("vfromtot").Value, "############0.00")

            End If
            If IsDBNull(rs1.Fields("mtotot").Value) Then
                Pmoneyt = 0
            Else
                Pmoneyt = Format(rs1.Fields("mtotot").Value, "############0.00")

            End If
            If IsDBNull(rs3.Fields("vtotot").Value) Then
                Pmlt = 0
            Else
                Pmlt = Format(rs3.Fields("vtotot").Value, "#########0.00")

            End If
            If IsDBNull(rs4.Fields("vfromtot").Value) Then
                Pjlf = 0
            Else
                Pjlf = Format(rs4.Fields("vfromtot").Value, "##########0.00")

            End If
            If IsDBNull(rs5.Fields("vtotot").Value) Then
                Pjlt = 0
            Else
                Pjlt = Format(rs5.Fields("vtotot").Value, "############0.00")

            End If
            If IsDBNull(rs6.Fields("vfromtot").Value) Then
                Pjouf = 0
            Else
                Pjouf = Format(rs6.Fields("vfromtot").Value, "##########0.00")

            End If
            If IsDBNull(rs7.Fields("vtotot").Value) Then
                Pjout = 0
            Else
                Pjout = Format(rs7.Fields("vtotot").Value, "############0.00")

            End If
            If IsDBNull(rs8.Fields("vfromtot").Value) Then
                Pledger = 0
            Else
                Pledger = Format(rs8.Fields("vfromtot").Value, "##########0.00")

            End If
            If IsDBNull(rs9.Fields("vtotot").Value) Then
                Ppur = 0
            Else
                Ppur = Format(rs9.Fields("vtotot").Value, "############0.00")

            End If
            ' The balance is the debit-side ledger sums, the opening balance, and net purchases
            ' with reimbursable tax, minus the credit-side ledger sums and net debit notes with
            ' their reimbursable tax. For example, an opening of 500, debits of 200, purchases of
            ' 945, credits of 300 and debit notes of 100 give 1245.
            finaltot = Format(Val(Pmoneyt) + Val(Pmlt) + Val(Pjlt) + Val(Pjout) + Val(Ppur) + Val(salePurchaseamt) + Val(salebilladv) + Val(tempdrforpvat) + Val(tempoutWord) + Val(tempcropripay) - (Val(Pmoneyf) + Val(Pmlf) + Val(Pjlf) + Val(Pjouf) + Val(Pledger) + Val(tempdebitamt) + Val(Ptaxt) + Val(Pvat) + Val(rcountindex) + Val(adata)), "############0.00")
            ' On the full path the caller receives this text form, for example "1245.00", and not
            ' a number.
            ReturnPurchaseBalance = Format(finaltot, "###########0.00")
        End If
    End Function


End Module
