' Computes an account's balance from the start of the fiscal year up to a given end date, reading
' everything from the DAO database held by pms. The starting point is the account record's opening
' debit minus opening credit. Amounts filed under the account's tax plans are run through each
' plan's ordered rates: first sales, transfers out and wholesale, then credit notes. The
' reimbursable part of the credit-note charges is added to the balance. Debit and credit totals
' posted to the account in the money, voucher, journal, footer and mjournal detail tables are then
' added and subtracted. Errors are resumed throughout, and the caller's start-date argument is
' overwritten with the fiscal start.
Imports Microsoft.Office.Interop.Access.Dao

Partial Module Module2
    ''' <summary>
    ''' Returns the balance as two-decimal text such as "850.00". It returns the opening balance
    ''' alone when the fiscal year starts after cdtt2, and Nothing when acc has no matching record.
    ''' acc is only read, while cdtt is replaced by the fiscal start before any query runs, so the
    ''' caller's variable holds that date afterwards. cdtt2 is the inclusive end of every date
    ''' range.
    ''' </summary>
    Public Function ReturnSaleBalance(ByRef acc As Integer, ByRef cdtt As Date, ByRef cdtt2 As Date)
        ' A statement that raises is skipped and execution goes on with the next one, so a failed
        ' conversion or query leaves its target variable holding whatever it held before.
        On Error Resume Next
        'Get Sale Total Account
        Dim crr6 As Object
        Dim a3, scharges7, scharges6, crcharges7, crcharges6, crcharges5, crcharges4, crcharges3, crcharges2, scharges1, crcharges1 As Double
        Dim s3, c3, u3, ss3 As Double
        Dim ssv3 As Integer
        Dim ur3 As Object
        Dim db1 As Date
        Dim r As Microsoft.Office.Interop.Access.Dao.Recordset
        Dim r5 As Microsoft.Office.Interop.Access.Dao.Recordset
        Dim r4 As Microsoft.Office.Interop.Access.Dao.Recordset
        Dim r7 As Microsoft.Office.Interop.Access.Dao.Recordset
        Dim assetsfix, misexp, expall, expadv, currentass, fixedass, otherass, currentliab, fixedliab, otherliab, incomefact, incomefrom, incomesale, incomedirect, incomeindirect, expfact, expfrom, expsale, expdirect, expindirect As Object
        Dim Invper As String

        s3 = 0
        c3 = 0
        u3 = 0
        ss3 = 0
        ssv3 = 0
        ur3 = 0
        assetsfix = 0
        misexp = 0
        ' Seek on the party1 index puts Mytable3 on the account's record, and the opening fields
        ' read below come from that current record.
        pms.Mytable3.Index = "party1"
        pms.Mytable3.Seek("=", acc)
        ' When no record matches, control jumps to the end without assigning the return value, so
        ' the caller receives Nothing.
        If pms.Mytable3.NoMatch = True Then

            GoTo 100
        End If
        Dim fiscalstart As Date
        Dim startifrs As Object
        db1 = cdtt2
        ' The fiscal start is read from whichever record Mytable1000 is currently positioned on.
        fiscalstart = pms.Mytable1000.Fields("yearfrom").Value

        ' The opening balance is debit minus credit; for example, dropening 500 and cropening 200
        ' give 300, and an opening with more credit than debit gives a negative start.
        expadv = pms.Mytable3.Fields("dropening").Value - pms.Mytable3.Fields("cropening").Value
        ' When the requested end date falls before the fiscal year begins, nothing is summed and
        ' only the opening balance is returned.
        If fiscalstart > cdtt2 Then

            crcharges1 = expadv
            ReturnSaleBalance = crcharges1

            GoTo 100
        End If

        ' Because cdtt is ByRef, this also changes the caller's variable, and every range below
        ' runs from the fiscal start to cdtt2, whatever start date was passed in.
        cdtt = fiscalstart

        scharges7 = 0
        scharges6 = 0

        crr6 = 0

        ' Each distinct tax-plan name linked to this account is processed once, and the
        ' RecordCount test keeps MoveFirst off an empty result.
        r7 = pms.Db.OpenRecordset("Select distinct taxplan.taxname from taxplan where taxplanaccount=" & LTrim(Str(acc)))
        If r7.RecordCount > 0 Then
            r7.MoveFirst()

            Do While Not r7.EOF

                crr6 = 0

                ' The date literals are built by cutting up the date's text: characters 4-5, 1-2
                ' and 7-10 are rearranged, so a day-first dd/mm/yyyy text becomes mm-dd-yyyy
                ' inside Access # delimiters. This relies on the date converting to that
                ' two-digit, day-first layout. Single quotes in the tax name are doubled so the
                ' string literal stays intact.
                r5 = pms.Db.OpenRecordset("Select sum(saledetail.amount) As amt, sum(saledetail.discount) As dis1 from  saledetail where invno In (Select sale.invno from  sale where invdate between #" & Mid(cdtt, 4, 2) & "-" & Mid(cdtt, 1, 2) & "-" & Mid(cdtt, 7, 4) & "# And #" & Mid(db1, 4, 2) & "-" & Mid(db1, 1, 2) & "-" & Mid(db1, 7, 4) & "# ) And taxper = '" & Replace(LTrim(r7.Fields("taxname").Value), "'", "''") & "'", RecordsetTypeEnum.dbOpenDynaset)
                Dim r1, r2, r3 As Microsoft.Office.Interop.Access.Dao.Recordset

                ' Transfers out count only when their header row has postinginaccount set.
                r4 = pms.Db.OpenRecordset("select sum(transferoutdetail.amount) as amt, sum(transferoutdetail.discount) as dis1 from  transferoutdetail where invno in (select transferout.invno from  transferout where invdate between #" & Mid(cdtt, 4, 2) & "-" & Mid(cdtt, 1, 2) & "-" & Mid(cdtt, 7, 4) & "# and #" & Mid(db1, 4, 2) & "-" & Mid(db1, 1, 2) & "-" & Mid(db1, 7, 4) & "# and postinginaccount = true ) and  taxper = '" & Replace(LTrim(r7.Fields("taxname").Value), "'", "''") & "'", RecordsetTypeEnum.dbOpenDynaset)


                r = pms.Db.OpenRecordset("select sum(wholesaledetail.amount) as amt, sum(wholesaledetail.discount) as dis1 from  wholesaledetail where invno in (select wholesale.invno from  wholesale where invdate between #" & Mid(cdtt, 4, 2) & "-" & Mid(cdtt, 1, 2) & "-" & Mid(cdtt, 7, 4) & "# and #" & Mid(db1, 4, 2) & "-" & Mid(db1, 1, 2) & "-" & Mid(db1, 7, 4) & "# ) and  taxper = '" & Replace(LTrim(r7.Fields("taxname").Value), "'", "''") & "'", RecordsetTypeEnum.dbOpenDynaset)

                pms.Mytable70.Index = "taxplan1"
                Dim crmo, crms, crmt, crmf, crfo, crfs, crft, crff As Double
                Dim crcharges As Double
                ' An aggregate query returns one row even when nothing matches, with Null sums,
                ' and the IsNumeric checks turn those into zero. crcharges3 therefore ends as
                ' gross sales plus transfers plus wholesale, and crmf as their combined discount.
                If IsNumeric(r5.Fields("amt").Value) = False Then
                    crcharges3 = 0
                Else
                    crcharges3 = r5.Fields("amt").Value
                End If

                If IsNumeric(r5.Fields("Dis1").Value) = False Then
                    crmf = 0
                Else
                    crmf = r5.Fields("Dis1").Value
                End If

                If IsNumeric(r4.Fields("amt").Value) = True Then
                    crcharges3 = crcharges3 + Val(r4.Fields("amt").Value)
                End If

                If IsNumeric(r.Fields("amt").Value) = True Then
                    crcharges3 = crcharges3 + Val(r.Fields("amt").Value)
                End If


                If IsNumeric(r4.Fields("Dis1").Value) = True Then
                    crmf = crmf + Val(r4.Fields("Dis1").Value)
                End If


                If IsNumeric(r.Fields("Dis1").Value) = True Then
                    crmf = crmf + Val(r.Fields("Dis1").Value)
                End If

                crmo = 0
                crms = (crcharges3 - crmf)
                crmt = crcharges3

                ' crcharges3 is the base the next rate is applied to, and crcharges5 is the
                ' running gross-plus-tax total. Both start at the gross amount, while c3 (tax
                ' accumulated so far) and s3 restart for each tax name.
                crmo = crcharges3
                crcharges3 = 0
                crcharges4 = 0
                crcharges5 = crmo
                crcharges3 = crmo
                c3 = 0
                s3 = 0
                u3 = 0
                ss3 = 0
                Dim crfactamt, crzaratamt, crpacktot As Double
                Dim crfvalue, crpackvalue, crzaratvalue, profitper As Double
                pms.Mytable70.Index = "taxplan1"
                Dim dsf As String
                dsf = r7.Fields("taxname").Value
                ' The plan's rows are applied in orderby order, which matters because each rate's
                ' base depends on the rows applied before it.
                r2 = pms.Db.OpenRecordset("select taxplan.* from  taxplan where (taxname ='" & Replace(LTrim(RTrim(dsf)), "'", "''") & "') order by orderby asc", RecordsetTypeEnum.dbOpenDynaset)
                Dim crvalueper As Double
                ssv3 = 0
                Dim crtb2, crtb1, cramount As Double
                If r2.RecordCount > 0 Then
                    r2.MoveFirst()
                Else
                End If
                Do While Not r2.EOF
                    ' Rows whose percent is negative are skipped entirely.
                    If Val(r2.Fields("percent").Value) >= 0 Then
                        ' A taxsur 2 row takes the tax accumulated in c3 as its base, so it
                        ' charges on tax, and it updates neither c3 nor crcharges5. For example,
                        ' with c3 at 90 and 2 percent under afterbefore 2, ss3 becomes 1.8.
                        If r2.Fields("taxsur").Value = 2 Then
                            crcharges3 = c3
                        End If
                        If r2.Fields("afterbefore").Value = 1 Then
                            crtb2 = crcharges3 - crmf
                        Else
                            crtb2 = crcharges3
                        End If

                        ' afterbefore 1 applies the rate to the base less the discount. Otherwise
                        ' taxsur 1 keeps the discount in the base, while taxsur 3 subtracts it in
                        ' both branches. taxsur 1 adds its amount to c3 and to the running total;
                        ' taxsur 3 adds it to s3 and crcharges2 and takes it off the running
                        ' total.
                        If r2.Fields("afterbefore").Value = 1 Then
                            If r2.Fields("taxsur").Value = 1 Then
                                c3 = c3 - s3 + ((crcharges3 - crmf) * r2.Fields("percent").Value / 100)
                                crcharges4 = crcharges4 + ((crcharges3 - crmf) * r2.Fields("percent").Value / 100)
                                crcharges5 = crcharges5 + ((crcharges3 - crmf) * r2.Fields("percent").Value / 100)
                            ElseIf r2.Fields("taxsur").Value = 3 Then
                                s3 = s3 - u3 + ((crcharges3 - crmf) * r2.Fields("percent").Value / 100)
                                crcharges2 = crcharges2 + ((crcharges3 - crmf) * r2.Fields("percent").Value / 100)
                                crcharges5 = crcharges5 - ((crcharges3 - crmf) * r2.Fields("percent").Value / 100)
                            End If
                        Else
                            If r2.Fields("taxsur").Value = 1 Then
                                c3 = c3 + ((crcharges3) * r2.Fields("percent").Value / 100)
                                crcharges4 = crcharges4 + ((crcharges3) * r2.Fields("percent").Value / 100)
                                crcharges5 = crcharges5 + ((crcharges3) * r2.Fields("percent").Value / 100)
                            ElseIf r2.Fields("taxsur").Value = 3 Then
                                s3 = s3 - u3 + ((crcharges3 - crmf) * r2.Fields("percent").Value / 100)
                                crcharges2 = crcharges2 + ((crcharges3 - crmf) * r2.Fields("percent").Value / 100)
                                crcharges5 = crcharges5 - ((crcharges3 - crmf) * r2.Fields("percent").Value / 100)
                            End If
                        End If


                        ' ss3 is this row's own charge; an afterbefore value other than 1 or 2
                        ' leaves the previous row's figure in place.
                        If r2.Fields("afterbefore").Value = 1 Then
                            ss3 = (crcharges3 - crmf) * r2.Fields("percent").Value / 100
                        ElseIf r2.Fields("afterbefore").Value = 2 Then
                            ss3 = (crcharges3) * r2.Fields("percent").Value / 100
                        End If

                        ' Resetting the base to the running total makes rates compound. With gross
                        ' 1000, discount 100 and two afterbefore 1, taxsur 1 rows of 10 and 5
                        ' percent, the first adds 900*10/100 = 90, giving 1090. The second adds
                        ' (1090-100)*5/100 = 49.5, leaving c3 at 139.5 and crcharges5 at 1139.5.
                        If r2.Fields("taxsur").Value = 1 Then
                            crcharges3 = crcharges5
                        ElseIf r2.Fields("taxsur").Value = 3 Then
                            crcharges3 = crcharges5
                        End If

                        ' Only rows flagged reimbursable add their charge to crcharges6 and crr6.
                        If r2.Fields("reimbursable").Value = True Then
                            crcharges6 = crcharges6 + ss3
                            crr6 = crr6 + ss3
                        End If
                    End If

                    r2.MoveNext()

                    ssv3 = ss3
                Loop

                r7.MoveNext()

            Loop
        End If

        ' Both totals restart at zero here, so the crcharges6 used in the final balance comes only
        ' from the credit-note pass below.
        scharges7 = 0 : crcharges6 = 0
        r7 = pms.Db.OpenRecordset("select distinct taxplan.taxname from taxplan where taxplanaccount=" & LTrim(Str(acc)))
        If r7.RecordCount > 0 Then
            r7.MoveFirst()

            Do While Not r7.EOF
                crr6 = 0


                ' Credit notes are selected by creditdate over the same window, only when
                ' postinginaccount is set, and are matched on taxtype instead of taxper.
                r = pms.Db.OpenRecordset("select sum(creditdetail.amount)as amt , sum (creditdetail.discount) as dis1  from  creditdetail where creditno in (select credit.creditno  from  credit where creditdate between #" & Mid(cdtt, 4, 2) & "-" & Mid(cdtt, 1, 2) & "-" & Mid(cdtt, 7, 4) & "# and #" & Mid(db1, 4, 2) & "-" & Mid(db1, 1, 2) & "-" & Mid(db1, 7, 4) & "# and postinginaccount = true) and taxtype = '" & Replace(LTrim(r7.Fields("taxname").Value), "'", "''") & "'", RecordsetTypeEnum.dbOpenDynaset)

                pms.Mytable70.Index = "taxplan1"
                Dim crmo, crms, crmt, crmf, crfo, crfs, crft, crff As Double
                Dim crcharges As Double
                ' The amount and discount sums seed the same base and running total used by the
                ' sale pass.
                crcharges3 = r.Fields("amt").Value
                crmf = r.Fields("Dis1").Value
                Dim crtaxttotal As Double
                crmo = 0
                crms = (crcharges3 - crmf)
                crmt = crcharges3

                crmo = crcharges3
                crcharges3 = 0
                crcharges4 = 0
                crcharges5 = crmo
                crcharges3 = crmo
                c3 = 0
                s3 = 0
                u3 = 0
                ss3 = 0
                Dim crfactamt, crzaratamt, crpacktot As Double
                Dim crfvalue, crpackvalue, crzaratvalue, profitper As Double
                pms.Mytable70.Index = "taxplan1"
                Dim dsa As String
                Dim r2 As Microsoft.Office.Interop.Access.Dao.Recordset
                dsa = r7.Fields("taxname").Value
                r2 = pms.Db.OpenRecordset("select taxplan.* from  taxplan where (taxname ='" & Replace(LTrim(RTrim(dsa)), "'", "''") & "') order by orderby asc", RecordsetTypeEnum.dbOpenDynaset)
                Dim crvalueper As Double
                ssv3 = 0
                Dim crtb2, crtb1, cramount As Double
                If r2.RecordCount > 0 Then
                    r2.MoveFirst()
                Else
                End If
                ' This loop applies the same rate chain as the sale pass above, starting from the
                ' credit amount and discount.
                Do While Not r2.EOF
                    If Val(r2.Fields("percent").Value) >= 0 Then
                        If r2.Fields("taxsur").Value = 2 Then
                            crcharges3 = c3
                        End If
                        If r2.Fields("afterbefore").Value = 1 Then
                            crtb2 = crcharges3 - crmf
                        Else
                            crtb2 = crcharges3
                        End If

                        If r2.Fields("afterbefore").Value = 1 Then
                            If r2.Fields("taxsur").Value = 1 Then
                                c3 = c3 - s3 + ((crcharges3 - crmf) * r2.Fields("percent").Value / 100)
                                crcharges4 = crcharges4 + ((crcharges3 - crmf) * r2.Fields("percent").Value / 100)
                                crcharges5 = crcharges5 + ((crcharges3 - crmf) * r2.Fields("percent").Value / 100)
                            ElseIf r2.Fields("taxsur").Value = 3 Then
                                s3 = s3 - u3 + ((crcharges3 - crmf) * r2.Fields("percent").Value / 100)
                                crcharges2 = crcharges2 + ((crcharges3 - crmf) * r2.Fields("percent").Value / 100)
                                crcharges5 = crcharges5 - ((crcharges3 - crmf) * r2.Fields("percent").Value / 100)
                            End If
                        Else
                            If r2.Fields("taxsur").Value = 1 Then
                                c3 = c3 + ((crcharges3) * r2.Fields("percent").Value / 100)
                                crcharges4 = crcharges4 + ((crcharges3) * r2.Fields("percent").Value / 100)
                                crcharges5 = crcharges5 + ((crcharges3) * r2.Fields("percent").Value / 100)
                            ElseIf r2.Fields("taxsur").Value = 3 Then
                                s3 = s3 - u3 + ((crcharges3 - crmf) * r2.Fields("percent").Value / 100)
                                crcharges2 = crcharges2 + ((crcharges3 - crmf) * r2.Fields("percent").Value / 100)
                                crcharges5 = crcharges5 - ((crcharges3 - crmf) * r2.Fields("percent").Value / 100)
                            End If
                        End If


                        If r2.Fields("afterbefore").Value = 1 Then
                            ss3 = (crcharges3 - crmf) * r2.Fields("percent").Value / 100
                        ElseIf r2.Fields("afterbefore").Value = 2 Then
                            ss3 = (crcharges3) * r2.Fields("percent").Value / 100
                        End If

                        If r2.Fields("taxsur").Value = 1 Then
                            crcharges3 = crcharges5
                        ElseIf r2.Fields("taxsur").Value = 3 Then
                            crcharges3 = crcharges5
                        End If

                        ' scharges7 collects every applied row's charge, whether or not the row is
                        ' reimbursable.
                        scharges7 = scharges7 + ss3

                        If r2.Fields("reimbursable").Value = True Then

                            ' Reimbursable credit-note charges accumulate across all tax names in
                            ' crcharges6, which is added to the balance at the end.
                            crcharges6 = crcharges6 + ss3
                        End If
                    End If

                    r2.MoveNext()

                    ssv3 = ss3
                Loop
                r7.MoveNext()
            Loop

        End If

        Dim mj1, mj2, mj3, mj4, mj5, mj6, mj7, vd1, vd3, vd4, vd5, vd7 As Double
        vd7 = 0 : vd5 = 0 : vd3 = 0 : vd1 = 0


        mj4 = 0 : mj5 = 0
        mj6 = 0
        mj7 = 0
        ' Invper holds the fiscal start, because cdtt was replaced above, so the ledger sums cover
        ' the same window as the tax passes.
        Invper = cdtt
        Dim rmoneyfrom, rmotot, rvoucherfrom, rvouchertot, rjournalfrom, rjournaltot, rfootersettlementfrom, rfootersettlementtot, rmjournalfrom, rmjournaltot As Microsoft.Office.Interop.Access.Dao.Recordset
        ' Each ledger source is queried twice for this account's pcode: the cramount sum for
        ' credits and the dramount sum for debits, both limited to entries dated inside the
        ' window.
        rmoneyfrom = pms.Db.OpenRecordset("select sum(moneydetail.cramount) as mfromtot from  moneydetail where mno in (select money.mno from  money where mdate between #" & Mid(Invper, 4, 2) & "-" & Mid(Invper, 1, 2) & "-" & Mid(Invper, 7, 4) & "# and #" & Mid(db1, 4, 2) & "-" & Mid(db1, 1, 2) & "-" & Mid(db1, 7, 4) & "#) and pcode = " & LTrim(Str(acc)), RecordsetTypeEnum.dbOpenDynaset)
        rmotot = pms.Db.OpenRecordset("select sum(moneydetail.dramount) as mtotot from  moneydetail where mno in (select money.mno from  money where mdate between #" & Mid(Invper, 4, 2) & "-" & Mid(Invper, 1, 2) & "-" & Mid(Invper, 7, 4) & "# and #" & Mid(db1, 4, 2) & "-" & Mid(db1, 1, 2) & "-" & Mid(db1, 7, 4) & "#) and pcode = " & LTrim(Str(acc)), RecordsetTypeEnum.dbOpenDynaset)
        rvoucherfrom = pms.Db.OpenRecordset("select sum(voucherdetail.cramount) as vfromtot from  voucherdetail where mno in (select voucher.mno from  voucher where mdate between #" & Mid(Invper, 4, 2) & "-" & Mid(Invper, 1, 2) & "-" & Mid(Invper, 7, 4) & "# and #" & Mid(db1, 4, 2) & "-" & Mid(db1, 1, 2) & "-" & Mid(db1, 7, 4) & "#) and pcode = " & LTrim(Str(acc)), RecordsetTypeEnum.dbOpenDynaset)
        rvouchertot = pms.Db.OpenRecordset("select sum(voucherdetail.dramount) as vtotot from  voucherdetail where mno in (select voucher.mno from  voucher where mdate between #" & Mid(Invper, 4, 2) & "-" & Mid(Invper, 1, 2) & "-" & Mid(Invper, 7, 4) & "# and #" & Mid(db1, 4, 2) & "-" & Mid(db1, 1, 2) & "-" & Mid(db1, 7, 4) & "#) and pcode = " & LTrim(Str(acc)), RecordsetTypeEnum.dbOpenDynaset)
        rjournalfrom = pms.Db.OpenRecordset("select sum(journaldetail.cramount) as vfromtot from  journaldetail where mno in (select journal.mno from  journal where mdate between #" & Mid(Invper, 4, 2) & "-" & Mid(Invper, 1, 2) & "-" & Mid(Invper, 7, 4) & "# and #" & Mid(db1, 4, 2) & "-" & Mid(db1, 1, 2) & "-" & Mid(db1, 7, 4) & "#) and pcode = " & LTrim(Str(acc)), RecordsetTypeEnum.dbOpenDynaset)
        rjournaltot = pms.Db.OpenRecordset("select sum(journaldetail.dramount) as vtotot from  journaldetail where mno in (select journal.mno from  journal where mdate between #" & Mid(Invper, 4, 2) & "-" & Mid(Invper, 1, 2) & "-" & Mid(Invper, 7, 4) & "# and #" & Mid(db1, 4, 2) & "-" & Mid(db1, 1, 2) & "-" & Mid(db1, 7, 4) & "#) and pcode = " & LTrim(Str(acc)), RecordsetTypeEnum.dbOpenDynaset)
        ' The footer sums filter on mdate through footerdetail itself instead of a separate header
        ' table.
        rfootersettlementfrom = pms.Db.OpenRecordset("select sum(footerdetail.cramount) as vfromtot from  footerdetail where mno in (select footerdetail.mno from  footerdetail where mdate between #" & Mid(Invper, 4, 2) & "-" & Mid(Invper, 1, 2) & "-" & Mid(Invper, 7, 4) & "# and #" & Mid(db1, 4, 2) & "-" & Mid(db1, 1, 2) & "-" & Mid(db1, 7, 4) & "#) and pcode = " & LTrim(Str(acc)), RecordsetTypeEnum.dbOpenDynaset)
        rfootersettlementtot = pms.Db.OpenRecordset("select sum(footerdetail.dramount) as vtotot from  footerdetail where mno in (select footerdetail.mno from  footerdetail where mdate between #" & Mid(Invper, 4, 2) & "-" & Mid(Invper, 1, 2) & "-" & Mid(Invper, 7, 4) & "# and #" & Mid(db1, 4, 2) & "-" & Mid(db1, 1, 2) & "-" & Mid(db1, 7, 4) & "#) and pcode = " & LTrim(Str(acc)), RecordsetTypeEnum.dbOpenDynaset)
        rmjournalfrom = pms.Db.OpenRecordset("select sum(mjournaldetail.cramount) as vfromtot from  mjournaldetail where mno in (select mjournal.mno from  mjournal where mdate between #" & Mid(Invper, 4, 2) & "-" & Mid(Invper, 1, 2) & "-" & Mid(Invper, 7, 4) & "# and #" & Mid(db1, 4, 2) & "-" & Mid(db1, 1, 2) & "-" & Mid(db1, 7, 4) & "#) and pcode = " & LTrim(Str(acc)), RecordsetTypeEnum.dbOpenDynaset)
        rmjournaltot = pms.Db.OpenRecordset("select sum(mjournaldetail.dramount) as vtotot from  mjournaldetail where mno in (select mjournal.mno from  mjournal where mdate between #" & Mid(Invper, 4, 2) & "-" & Mid(Invper, 1, 2) & "-" & Mid(Invper, 7, 4) & "# and #" & Mid(db1, 4, 2) & "-" & Mid(db1, 1, 2) & "-" & Mid(db1, 7, 4) & "#) and pcode = " & LTrim(Str(acc)), RecordsetTypeEnum.dbOpenDynaset)

        ' A Null sum means no rows matched and counts as zero. Otherwise Format rounds the sum to
        ' two decimals, and the text is converted back into the Double.
        If IsDBNull(rmoneyfrom.Fields("mfromtot").Value) = True Then
            mj1 = 0
        Else
            mj1 = Format(rmoneyfrom.Fields("mfromtot").Value, "##########0.00")
        End If
        If IsDBNull(rvoucherfrom.Fields("vfromtot").Value) = True Then
            vd3 = 0
        Else
            vd3 = Format(rvoucherfrom.Fields("vfromtot").Value, "############0.00")
        End If
        If IsDBNull(rmotot.Fields("mtotot").Value) = True Then
            mj2 = 0
        Else

            mj2 = Format(rmotot.Fields("mtotot").Value, "############0.00")
        End If
        If IsDBNull(rvouchertot.Fields("vtotot").Value) = True Then
            vd4 = 0
        Else
            vd4 = Format(rvouchertot.Fields("vtotot").Value, "##########0.00")
        End If
        If IsDBNull(rjournalfrom.Fields("vfromtot").Value) = True Then
            vd7 = 0
        Else

            vd7 = Format(rjournalfrom.Fields("vfromtot").Value, "###########0.00")
        End If
        If IsDBNull(rjournaltot.Fields("vtotot").Value) = True Then
            mj5 = 0
        Else

            mj5 = Format(rjournaltot.Fields("vtotot").Value, "############0.00")
        End If

        If IsDBNull(rfootersettlementfrom.Fields("vfromtot").Value) = True Then
            vd5 = 0
        Else
            vd5 = Format(rfootersettlementfrom.Fields("vfromtot").Value, "##########0.00")
        End If
        If IsDBNull(rfootersettlementtot.Fields("vtotot").Value) = True Then
            mj3 = 0
        Else

            mj3 = Format(rfootersettlementtot.Fields("vtotot").Value, "############0.00")
        End If
        If IsDBNull(rmjournalfrom.Fields("vfromtot").Value) = True Then
            vd1 = 0
        Else
            vd1 = Format(rmjournalfrom.Fields("vfromtot").Value, "##########0.00")
        End If
        If IsDBNull(rmjournaltot.Fields("vtotot").Value) = True Then
            mj7 = 0
        Else

            mj7 = Format(rmjournaltot.Fields("vtotot").Value, "############0.00")
        End If
        ' The balance is debits plus the opening balance and reimbursable credit-note tax, minus
        ' credits. mj3 (footer debits) appears on both sides and cancels out, as do mj4 and mj6,
        ' which stay zero. For example, opening 300, money debits 1000 and credits 400, journal
        ' credits 100 and reimbursable tax 50, with every other term zero, give
        ' 300+1000+50-(400+100) = 850.
        crcharges1 = Format(Val(mj5) + Val(mj2) + Val(vd4) + Val(mj7) + Val(mj3) + Val(mj4) + Val(mj6) + Val(expadv) + Val(scharges6) + Val(crcharges6) - (Val(mj1) + Val(mj4) + Val(vd1) + Val(mj6) + Val(vd5) + Val(expall) + Val(mj3) + Val(vd3) + Val(vd7) + Val(scharges1)), "############0.00")
        ' The function has no declared return type, so the caller receives the formatted text,
        ' such as "850.00", not a number.
        ReturnSaleBalance = Format(crcharges1, "##########0.00")
100:
    End Function

End Module
