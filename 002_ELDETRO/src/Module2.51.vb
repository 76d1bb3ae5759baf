' Works out a party's ledger total for a date range from an Access database through DAO
' recordsets. It first checks that the party exists in Mytable3 and that the range does not start
' before the year start in Mytable1000. DC then picks one side. DC = 2 sums the party's cramount
' columns across five detail tables and runs a tax chain over debit-note lines. DC = 1 sums the
' matching dramount columns and runs the same chain over purchase and transfer-in lines. The
' module-level fields carry the running figures, are reset near the start of each call and keep
' their last values after it returns.
Imports System.Math
Imports Microsoft.Office.Interop
Imports System
Partial Module Module2
    ''' <summary>
    ''' Running totals shared at module level. Most are zeroed inside ReturnPurchase before use.
    ''' tcibtot7, tcibtot8 and tcibtot9 are not zeroed there, so whatever they already hold is
    ''' subtracted in the final total.
    ''' </summary>
    Private OP, cr1, cr2, cr3, tcnet, tcobtot, tcrtot7, tcibtot, tcibtot1, tcibtot2, tcibtot3, tcibtot4, tcibtot5, tcibtot6, tcibtot7, tcibtot8, tcibtot9, totreim As Double
    ''' <summary>
    ''' Working values of the tax chain. atam is the base the next tax row applies to, netx is the
    ''' running tax from surcharge-type rows, and famt is the discount. tax2 is never zeroed in this
    ''' module, so it keeps growing across tax names and calls.
    ''' </summary>
    Private atam, atam1, famt, codamt, net1, netx, tax1, tax2, tax4, taxamt, vat1, causetiob, causetiob1, generatedbill1 As Double
    ''' <summary>
    ''' These recordsets are reassigned on each call and are not closed here, so after a call they
    ''' hold the last query's rows.
    ''' </summary>
    Private nccr, taxcr2, rstfooter, rstnarr As Microsoft.Office.Interop.Access.Dao.Recordset
    ''' <summary>
    ''' acc is the party code, cdtt and cdtt2 are the start and end of the range, and DC (1 or 2)
    ''' picks the debit or credit side. With no As clause the result is an Object. It is a
    ''' two-decimal string after a full run, and 0 on either early exit.
    ''' </summary>
    Public Function ReturnPurchase(ByRef acc As Integer, ByRef cdtt As Date, ByRef cdtt2 As Date, ByRef DC As Object)
        ' Any failing statement is skipped and the variable it should have set keeps its earlier
        ' value, so a bad query gives zero or stale totals instead of an exception.
        On Error Resume Next
        Dim totdebit As Double
        Dim net As Double
        Dim rst70 As Microsoft.Office.Interop.Access.Dao.Recordset
        Dim rst5 As Microsoft.Office.Interop.Access.Dao.Recordset
        Dim rst71 As Microsoft.Office.Interop.Access.Dao.Recordset
        Dim rst72 As Microsoft.Office.Interop.Access.Dao.Recordset
        Dim rst As Microsoft.Office.Interop.Access.Dao.Recordset
        Dim rst3 As Microsoft.Office.Interop.Access.Dao.Recordset
        Dim rst4 As Microsoft.Office.Interop.Access.Dao.Recordset
        Dim TaxPerL As String = String.Empty
        Dim var3 As Object
        Dim bv3 As Object
        Dim tr3 As Double
        Dim sr3 As Double
        Dim taxcr4 As Object
        Dim cr9 As Double
        Dim cr10 As Double
        Dim cr11 As Double
        Dim bv4 As Object
        Dim omtot4 As Object
        Dim TaxPer4 As Object
        Dim var4 As Object
        Dim rate2 As Double
        Dim aamt4 As Double
        Dim taxamt4 As Double
        Dim damt4 As Double
        Dim totamt4 As Double
        Dim tamount4 As Double
        Dim causedtot3 As Double
        Dim causedtot4 As Double
        Dim rst2 As Microsoft.Office.Interop.Access.Dao.Recordset
        Dim tcibtot10 As Double
        Dim tcibtot11 As Double
        Dim tcibtot12 As Double
        Dim tcibtot13 As Double
        Dim tcibtot14 As Double
        Dim tcibtot15 As Double
        Dim tcibtot16 As Double
        Dim tibtot16 As Double
        Dim tcibtot17 As Double
        Dim tibtot17 As Double
        Dim reimtot1 As Double
        Dim adate As Date
        Dim bdate As Date
        ' tamount4 is never assigned, so the early return on the year check below yields 0.
        reimtot1 = 0
        tcibtot16 = 0
        tcibtot17 = 0
        OP = 0
        ReturnPurchase = 0
        ' Seek needs a table-type recordset whose "party1" index is keyed on the party code. If no
        ' party matches, everything is skipped and the function returns the 0 set just above.
        Mytable3.Index = "party1"
        Mytable3.Seek("=", acc)
        If Mytable3.NoMatch = True Then
        Else
            bdate = cdtt2
            ' Reads yearfrom from Mytable1000's current record. If the range starts before that
            ' date, the function returns zero without querying.
            adate = Mytable1000.Fields("yearfrom").Value
            If adate > cdtt Then
                ReturnPurchase = tamount4
                Return ReturnPurchase
            End If
            adate = cdtt
            ' The totals are cleared before branching on DC, so the side not chosen contributes
            ' zero to the final sum.
            cr3 = 0
            cr2 = 0
            cr1 = 0
            tcrtot7 = 0
            tcnet = 0
            tcobtot = 0
            tcibtot = 0
            tcibtot1 = 0
            tcibtot2 = 0
            tcibtot3 = 0
            tcibtot4 = 0
            tcibtot5 = 0
            tcibtot6 = 0
            tcibtot10 = 0
            tcibtot16 = 0
            tcibtot17 = 0
            totreim = 0
            ' DC = 2 is the credit side, which sums cramount columns and runs the tax chain over
            ' debit-note lines.
            If DC = 2 Then
                ' The date literal is built from the date's default string form. Characters 4-5,
                ' then 1-2, then 7-10 are taken, so a dd/mm/yyyy string becomes mm-dd-yyyy, the
                ' order an Access # literal is read in. The result depends on the machine's short
                ' date format.
                rst4 = Db.OpenRecordset("Select sum(moneydetail.cramount) As mfromtot from  moneydetail where mno In (Select [money].mno from  [money] where mdate between #" & Mid(adate, 4, 2) & "-" & Mid(adate, 1, 2) & "-" & Mid(adate, 7, 4) & "# And #" & Mid(bdate, 4, 2) & "-" & Mid(bdate, 1, 2) & "-" & Mid(bdate, 7, 4) & "#) And pcode = " & LTrim(Str(acc)) & "", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
                rst71 = Db.OpenRecordset(" Select sum(voucherdetail.cramount) As vfromtot from  voucherdetail where mno In (Select voucher.mno from  voucher where mdate between #" & Mid(adate, 4, 2) & "-" & Mid(adate, 1, 2) & "-" & Mid(adate, 7, 4) & "# And #" & Mid(bdate, 4, 2) & "-" & Mid(bdate, 1, 2) & "-" & Mid(bdate, 7, 4) & "#) And pcode = " & LTrim(Str(acc)) & "", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
                rst5 = Db.OpenRecordset("Select sum(journaldetail.cramount) As vfromtot from  journaldetail where mno In (Select journal.mno from  journal where mdate between #" & Mid(adate, 4, 2) & "-" & Mid(adate, 1, 2) & "-" & Mid(adate, 7, 4) & "# And #" & Mid(bdate, 4, 2) & "-" & Mid(bdate, 1, 2) & "-" & Mid(bdate, 7, 4) & "#) And pcode = " & LTrim(Str(acc)) & "", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
                ' This subquery filters on footerdetail's own mdate rather than a header table,
                ' unlike the other four sums.
                rstfooter = Db.OpenRecordset("Select sum(footerdetail.cramount) As vfromtot from  footerdetail where mno In (Select footerdetail.mno from  footerdetail where mdate between #" & Mid(adate, 4, 2) & "-" & Mid(adate, 1, 2) & "-" & Mid(adate, 7, 4) & "# And #" & Mid(bdate, 4, 2) & "-" & Mid(bdate, 1, 2) & "-" & Mid(bdate, 7, 4) & "#) And pcode = " & LTrim(Str(acc)) & "", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
                rstnarr = Db.OpenRecordset("Select sum(mjournaldetail.cramount) As vfromtot from  mjournaldetail where mno In (Select mjournal.mno from  mjournal where mdate between #" & Mid(adate, 4, 2) & "-" & Mid(adate, 1, 2) & "-" & Mid(adate, 7, 4) & "# And #" & Mid(bdate, 4, 2) & "-" & Mid(bdate, 1, 2) & "-" & Mid(bdate, 7, 4) & "#) And pcode = " & LTrim(Str(acc)) & "", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
                ' Only the tax plans linked to this party decide which tax names are processed
                ' below.
                nccr = Db.OpenRecordset("Select distinct taxplan.taxname from taxplan where taxplanaccount=" & LTrim(Str(acc)) & "")

                ' For a dynaset, RecordCount is only reliable as a test for at least one row,
                ' which is all it is used for here.
                If nccr.RecordCount > 0 Then
                    nccr.MoveFirst()
                    Do Until nccr.EOF = True

                        ' On this side tcrtot7 restarts for every tax name, so after the loop it
                        ' holds only the last name's figure.
                        tcrtot7 = 0

                        ' The debit-note lines are matched by date range and tax name only, not by
                        ' acc. Single quotes in the tax name are doubled so the SQL literal stays
                        ' intact.
                        taxcr4 = Db.OpenRecordset("Select sum(debitdetail.amount)As amt , sum (debitdetail.discount) As dis1  from  debitdetail where creditno In (Select debit.creditno  from  debit where creditdate between #" & Mid(adate, 4, 2) & "-" & Mid(adate, 1, 2) & "-" & Mid(adate, 7, 4) & "# And #" & Mid(bdate, 4, 2) & "-" & Mid(bdate, 1, 2) & "-" & Mid(bdate, 7, 4) & "# ) And taxtype = '" & Replace(LTrim(nccr.Fields("taxname").Value), "'", "''") & "'", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)

                        Mytable70.Index = "taxplan1"
                        ' When no rows match, SUM returns Null, IsNumeric fails, and the amount
                        ' and discount fall back to 0.
                        If IsNumeric(taxcr4.Fields("amt").Value) = False Then
                            codamt = 0
                        Else
                            codamt = taxcr4.Fields("amt").Value
                        End If
                        If IsNumeric(taxcr4.Fields("Dis1").Value) = False Then
                            famt = 0
                        Else
                            famt = taxcr4.Fields("Dis1").Value
                        End If

                        tcrtot7 = tcrtot7 + codamt - famt

                        ' Seeds the chain: the first tax row applies to the gross amount codamt,
                        ' and netx starts at zero for each tax name.
                        atam = 0
                        atam1 = 0
                        net1 = codamt
                        atam = net1
                        netx = 0
                        tax1 = 0
                        taxamt = 0
                        net = 0
                        TaxPerL = nccr.Fields("taxname").Value

                        ' Rows are taken in orderby order, and that order matters because each
                        ' row's base can depend on the tax worked out by earlier rows.
                        bv4 = Db.OpenRecordset("select taxplan.* from  taxplan where (taxname ='" & Replace(LTrim(RTrim(TaxPerL)), "'", "''") & "') order by orderby asc", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)

                        vat1 = 0
                        If (bv4.RecordCount > 0) Then
                            bv4.MoveFirst()
                        Else
                        End If

                        Do While bv4.EOF = False
                            ' Rows with a negative percent are skipped entirely. vat1 then keeps
                            ' the previous row's value and may be counted again if the skipped row
                            ' is marked reimbursable.
                            If Val(bv4.Fields("percent").Value) >= 0 Then
                                ' A taxsur 2 row applies to the tax built so far (netx) rather
                                ' than to the goods amount.
                                If bv4.Fields("taxsur").Value = 2 Then
                                    atam = netx
                                End If

                                If bv4.Fields("afterbefore").Value = 1 Then
                                    omtot4 = atam - famt
                                Else
                                    omtot4 = atam
                                End If

                                ' An afterbefore value of 1 applies the percent after discount
                                ' (atam - famt); any other value applies it to atam. Taxsur 3 rows
                                ' always subtract the discount whatever afterbefore says.
                                If bv4.Fields("afterbefore").Value = 1 Then
                                    If bv4.Fields("taxsur").Value = 1 Then
                                        ' netx is rebuilt as the prior netx, less the taxsur 3
                                        ' taxes in taxamt, plus this row's tax.
                                        netx = netx - taxamt + ((atam - famt) * bv4.Fields("percent").Value / 100)
                                        tax1 = tax1 + ((atam - famt) * bv4.Fields("percent").Value / 100)
                                        net = net + ((atam - famt) * bv4.Fields("percent").Value / 100)
                                    Else
                                        If bv4.Fields("taxsur").Value = 3 Then
                                            taxamt = taxamt + ((atam - famt) * bv4.Fields("percent").Value / 100)
                                            tax2 = tax2 + ((atam - famt) * bv4.Fields("percent").Value / 100)
                                            net = net - ((atam - famt) * bv4.Fields("percent").Value / 100)
                                        End If
                                    End If
                                Else
                                    If bv4.Fields("taxsur").Value = 1 Then
                                        netx = netx - taxamt + (atam * bv4.Fields("percent").Value / 100)
                                        tax1 = tax1 + (atam * bv4.Fields("percent").Value / 100)
                                        net = net + (atam * bv4.Fields("percent").Value / 100)
                                    Else
                                        If bv4.Fields("taxsur").Value = 3 Then
                                            taxamt = taxamt + ((atam - famt) * bv4.Fields("percent").Value / 100)
                                            tax2 = tax2 + ((atam - famt) * bv4.Fields("percent").Value / 100)
                                            net = net - ((atam - famt) * bv4.Fields("percent").Value / 100)
                                        End If
                                    End If
                                End If


                                ' vat1 is this row's tax. If afterbefore is neither 1 nor 2, vat1
                                ' keeps the previous row's value.
                                If bv4.Fields("afterbefore").Value = 1 Then
                                    vat1 = ((atam - famt) * bv4.Fields("percent").Value / 100)
                                Else
                                    If bv4.Fields("afterbefore").Value = 2 Then
                                        vat1 = (atam * bv4.Fields("percent").Value / 100)
                                    End If
                                End If

                                ' After a taxsur 1 or 3 row the base becomes netx. For example,
                                ' with codamt 1000 and famt 100, a 10% after-discount taxsur 1 row
                                ' gives netx = 900 × 10 / 100 = 90 and atam 90. A following 5%
                                ' taxsur 2 row with afterbefore 2 then gives vat1 = 90 × 5 / 100 =
                                ' 4.5.
                                If bv4.Fields("taxsur").Value = 1 Then
                                    atam = netx
                                Else
                                    If bv4.Fields("taxsur").Value = 3 Then
                                        atam = netx
                                    End If

                                End If
                                ' Reimbursable taxes are collected in tcibtot10, which is the one
                                ' value this side subtracts in the final total.
                                If bv4.Fields("reimbursable").Value = True Then
                                    tcrtot7 = tcrtot7 + vat1
                                    tcibtot10 = tcibtot10 + vat1
                                End If
                            End If
                            bv4.MoveNext()
                            tax4 = vat1
                        Loop
                        nccr.MoveNext()
                    Loop
                End If
                ' Each SUM is Null when nothing matched, so it becomes 0. Otherwise Format rounds
                ' it to two decimals as a string, which converts back into the Double field.
                If IsDBNull(rst4.Fields("mfromtot").Value) Then
                    tcobtot = 0
                Else
                    tcobtot = Format(rst4.Fields("mfromtot").Value, "##########0.00")
                End If
                If IsDBNull(rst71.Fields("vfromtot").Value) Then
                    tcibtot = 0
                Else
                    tcibtot = Format(rst71.Fields("vfromtot").Value, "##########0.00")
                End If
                If IsDBNull(rst5.Fields("vfromtot").Value) Then
                    tcibtot1 = 0
                Else
                    tcibtot1 = Format(rst5.Fields("vfromtot").Value, "##########0.00")
                End If
                If IsDBNull(rstfooter.Fields("vfromtot").Value) Then
                    tcibtot12 = 0
                Else
                    tcibtot12 = Format(rstfooter.Fields("vfromtot").Value, "#########0.00")
                End If

                If IsDBNull(rstnarr.Fields("vfromtot").Value) Then
                    tcibtot13 = 0
                Else
                    tcibtot13 = Format(rstnarr.Fields("vfromtot").Value, "##########0.00")
                End If
            Else
                ' DC = 1 is the debit side. Any other DC value runs no queries, and the total is
                ' built only from the fields carried over.
                If DC = 1 Then
                    rst3 = Db.OpenRecordset("Select sum(moneydetail.dramount) As mtotot from  moneydetail where mno In (Select [money].mno from  [money] where mdate between #" & Mid(adate, 4, 2) & "-" & Mid(adate, 1, 2) & "-" & Mid(adate, 7, 4) & "# And #" & Mid(bdate, 4, 2) & "-" & Mid(bdate, 1, 2) & "-" & Mid(bdate, 7, 4) & "#) And pcode = " & LTrim(Str(acc)) & "", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
                    rst72 = Db.OpenRecordset(" Select sum(voucherdetail.dramount) As vtotot from  voucherdetail where mno In (Select voucher.mno from  voucher where mdate between #" & Mid(adate, 4, 2) & "-" & Mid(adate, 1, 2) & "-" & Mid(adate, 7, 4) & "# And #" & Mid(bdate, 4, 2) & "-" & Mid(bdate, 1, 2) & "-" & Mid(bdate, 7, 4) & "#) And pcode = " & LTrim(Str(acc)) & "", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
                    rst = Db.OpenRecordset("Select sum(journaldetail.dramount) As vtotot from  journaldetail where mno In (Select journal.mno from  journal where mdate between #" & Mid(adate, 4, 2) & "-" & Mid(adate, 1, 2) & "-" & Mid(adate, 7, 4) & "# And #" & Mid(bdate, 4, 2) & "-" & Mid(bdate, 1, 2) & "-" & Mid(bdate, 7, 4) & "#) And pcode = " & LTrim(Str(acc)) & "", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
                    ' The footer and mjournal debit sums are held in locals here instead of in the
                    ' module fields used on the credit side.
                    Dim rststotals As Microsoft.Office.Interop.Access.Dao.Recordset = Db.OpenRecordset("Select sum(footerdetail.dramount) As vtotot from  footerdetail where mno In (Select footerdetail.mno from  footerdetail where mdate between #" & Mid(adate, 4, 2) & "-" & Mid(adate, 1, 2) & "-" & Mid(adate, 7, 4) & "# And #" & Mid(bdate, 4, 2) & "-" & Mid(bdate, 1, 2) & "-" & Mid(bdate, 7, 4) & "#) And pcode = " & LTrim(Str(acc)) & "", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
                    Dim rstn As Microsoft.Office.Interop.Access.Dao.Recordset = Db.OpenRecordset("Select sum(mjournaldetail.dramount) As vtotot from  mjournaldetail where mno In (Select mjournal.mno from  mjournal where mdate between #" & Mid(adate, 4, 2) & "-" & Mid(adate, 1, 2) & "-" & Mid(adate, 7, 4) & "# And #" & Mid(bdate, 4, 2) & "-" & Mid(bdate, 1, 2) & "-" & Mid(bdate, 7, 4) & "#) And pcode = " & LTrim(Str(acc)) & "", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
                    nccr = Db.OpenRecordset("Select distinct taxplan.taxname from taxplan where taxplanaccount=" & LTrim(Str(acc)) & "")
                    If nccr.RecordCount > 0 Then
                        nccr.MoveFirst()
                        Do Until nccr.EOF = True


                            ' codamt and famt are cleared for each tax name, but tcrtot7 is not,
                            ' so on this side it accumulates across all tax names.
                            codamt = 0
                            famt = 0

                            ' Purchase lines are matched by purchase date and the taxper column
                            ' only, not by acc.
                            taxcr4 = Db.OpenRecordset("Select sum(purchasedetail.total) As amt, sum(purchasedetail.discountamount) As dis1 from  purchasedetail where sno In (Select purchase.sno from  purchase where sdate between #" & Mid(adate, 4, 2) & "-" & Mid(adate, 1, 2) & "-" & Mid(adate, 7, 4) & "# And #" & Mid(bdate, 4, 2) & "-" & Mid(bdate, 1, 2) & "-" & Mid(bdate, 7, 4) & "#) And  taxper = '" & Replace(LTrim(nccr.Fields("taxname").Value), "'", "''") & "'", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
                            ' Transfer-in lines count only when their header has postinginaccount
                            ' true, and they are added into the same amount and discount as
                            ' purchases.
                            taxcr2 = Db.OpenRecordset("select sum(transferindetail.total) as amt, sum(transferindetail.discountamount) as dis1 from  transferindetail where sno in (select transferin.sno from  transferin where sdate between #" & Mid(adate, 4, 2) & "-" & Mid(adate, 1, 2) & "-" & Mid(adate, 7, 4) & "# and #" & Mid(bdate, 4, 2) & "-" & Mid(bdate, 1, 2) & "-" & Mid(bdate, 7, 4) & "# and postinginaccount = true ) and  taxper = '" & Replace(LTrim(nccr.Fields("taxname").Value), "'", "''") & "'", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)

                            Mytable70.Index = "taxplan1"
                            If IsNumeric(taxcr4.Fields("amt").Value) = False Then
                                codamt = 0
                            Else
                                codamt = taxcr4.Fields("amt").Value
                            End If
                            If IsNumeric(taxcr4.Fields("Dis1").Value) = False Then
                                famt = 0
                            Else
                                famt = taxcr4.Fields("Dis1").Value
                            End If

                            ' A Null transfer-in sum leaves the purchase figures unchanged instead
                            ' of zeroing them.
                            If IsNumeric(taxcr2.Fields("amt").Value) = False Then
                            Else
                                codamt = codamt + taxcr2.Fields("amt").Value
                            End If
                            If IsNumeric(taxcr2.Fields("Dis1").Value) = False Then
                            Else
                                famt = famt + taxcr2.Fields("Dis1").Value
                            End If

                            tcrtot7 = tcrtot7 + codamt - famt

                            atam = 0
                            atam1 = 0
                            net1 = codamt
                            atam = net1
                            netx = 0
                            tax1 = 0
                            taxamt = 0
                            net = 0
                            ' The chain below repeats the credit-side logic row for row, so a
                            ' change to one copy has to be made in the other as well.
                            Mytable70.Index = "taxplan1"
                            TaxPerL = nccr.Fields("taxname").Value
                            bv4 = Db.OpenRecordset("select taxplan.* from  taxplan where (taxname ='" & Replace(LTrim(RTrim(TaxPerL)), "'", "''") & "') order by orderby asc", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)

                            vat1 = 0
                            If (bv4.RecordCount > 0) Then
                                bv4.MoveFirst()
                            Else
                            End If
                            Do While bv4.EOF = False
                                If Val(bv4.Fields("percent").Value) >= 0 Then
                                    If bv4.Fields("taxsur").Value = 2 Then
                                        atam = netx
                                    End If

                                    If bv4.Fields("afterbefore").Value = 1 Then
                                        omtot4 = atam - famt
                                    Else
                                        omtot4 = atam
                                    End If



                                    If bv4.Fields("afterbefore").Value = 1 Then
                                        If bv4.Fields("taxsur").Value = 1 Then
                                            netx = netx - taxamt + ((atam - famt) * bv4.Fields("percent").Value / 100)
                                            tax1 = tax1 + ((atam - famt) * bv4.Fields("percent").Value / 100)
                                            net = net + ((atam - famt) * bv4.Fields("percent").Value / 100)
                                        Else
                                            If bv4.Fields("taxsur").Value = 3 Then
                                                taxamt = taxamt + ((atam - famt) * bv4.Fields("percent").Value / 100)
                                                tax2 = tax2 + ((atam - famt) * bv4.Fields("percent").Value / 100)
                                                net = net - ((atam - famt) * bv4.Fields("percent").Value / 100)
                                            End If
                                        End If
                                    Else
                                        If bv4.Fields("taxsur").Value = 1 Then
                                            netx = netx - taxamt + (atam * bv4.Fields("percent").Value / 100)
                                            tax1 = tax1 + (atam * bv4.Fields("percent").Value / 100)
                                            net = net + (atam * bv4.Fields("percent").Value / 100)
                                        Else
                                            If bv4.Fields("taxsur").Value = 3 Then
                                                taxamt = taxamt + ((atam - famt) * bv4.Fields("percent").Value / 100)
                                                tax2 = tax2 + ((atam - famt) * bv4.Fields("percent").Value / 100)
                                                net = net - ((atam - famt) * bv4.Fields("percent").Value / 100)
                                            End If
                                        End If
                                    End If


                                    If bv4.Fields("afterbefore").Value = 1 Then
                                        vat1 = ((atam - famt) * bv4.Fields("percent").Value / 100)
                                    Else
                                        If bv4.Fields("afterbefore").Value = 2 Then
                                            vat1 = (atam * bv4.Fields("percent").Value / 100)
                                        End If
                                    End If

                                    If bv4.Fields("taxsur").Value = 1 Then
                                        atam = netx
                                    Else
                                        If bv4.Fields("taxsur").Value = 3 Then
                                            atam = netx
                                        End If

                                    End If
                                    ' Reimbursable taxes here go into the local reimtot1, which
                                    ' does not enter the returned total.
                                    If bv4.Fields("reimbursable").Value = True Then
                                        tcrtot7 = tcrtot7 + vat1
                                        reimtot1 = reimtot1 + vat1
                                    End If
                                End If
                                bv4.MoveNext()
                                tax4 = vat1
                            Loop


                            nccr.MoveNext()
                        Loop
                    End If
                    ' Journal, voucher, footer and mjournal debit sums land in tcibtot4, tcibtot5,
                    ' tcibtot16 and tcibtot6. Each is Null-checked and rounded to two decimals.
                    If IsDBNull(rst.Fields("vtotot").Value) Then
                        tcibtot4 = 0
                    Else
                        tcibtot4 = Format(rst.Fields("vtotot").Value, "#########0.00")
                    End If
                    If IsDBNull(rst72.Fields("vtotot").Value) Then
                        tcibtot5 = 0
                    Else
                        tcibtot5 = Format(rst72.Fields("vtotot").Value, "#########0.00")
                    End If
                    If IsDBNull(rststotals.Fields("vtotot").Value) Then
                        tcibtot16 = 0
                    Else
                        tcibtot16 = Format(rststotals.Fields("vtotot").Value, "#########0.00")
                    End If
                    If IsDBNull(rstn.Fields("vtotot").Value) Then
                        tcibtot6 = 0
                    Else
                        tcibtot6 = Format(rstn.Fields("vtotot").Value, "#########0.00")
                    End If
                End If
            End If

            ' generatedbill1 is zeroed just before it is subtracted, so it contributes nothing to
            ' the sum.
            causetiob = 0
            causetiob1 = 0
            generatedbill1 = 0
            ' The sum is the cash, voucher, journal, footer and mjournal totals of the chosen
            ' side, less tcibtot10 and the other deductions. The locals tcibtot11, tcibtot14 and
            ' tcibtot15 are always zero. For example, credit sums of 500 money, 200 voucher and 50
            ' mjournal, with 30 of reimbursable tax, give 500 + 200 + 50 - 30 = 720.
            causedtot3 = Val(tcobtot) + Val(tcibtot) + Val(tcibtot1) + Val(tcibtot16) + Val(tcibtot6) + Val(tcibtot12) + Val(tcibtot13) + Val(tcibtot4) + Val(tcibtot5) - (Val(tcibtot10) + Val(tcibtot2) + Val(tcibtot11) + Val(tcibtot7) + Val(tcibtot8) + Val(tcibtot9) + Val(tcibtot14) + Val(tcibtot15) + Val(tcibtot16) + Val(tcibtot17) + Val(generatedbill1))
            ' Format returns a string, so a full run hands the caller text such as "720.00" rather
            ' than a number.
            ReturnPurchase = Format(causedtot3, "##########0.00")
        End If
        ' Both a missing party and a completed calculation leave through this line.
        Return ReturnPurchase
    End Function
End Module
