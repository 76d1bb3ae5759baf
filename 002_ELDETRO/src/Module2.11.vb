' Computes a signed total for one account over a date range and returns it as a two-decimal
' string. It combines ledger sums with per-row amounts from pms.TaxCal. ReturnTax opens its own
' connection from pms.ADOStrcnn and locates the party and company rows, reusing the caller's
' recordsets when they are given. It returns zero early when the company's yearfrom falls after
' the start date. DC selects one side: 1 gathers debit sums plus credit-note, purchase and
' transfer-in rows, and 2 gathers credit sums plus sale, transfer-out and debit-note rows, all
' meeting in one final add-minus-subtract expression.
Imports ADODB

Partial Module Module2
    ''' <summary>
    ''' acc is matched against pcode in the ledger detail tables and against taxplan.account to
    ''' decide which tax names count. cdtt and cdtt2 bound the transaction dates inclusively through
    ''' SQL between. DC must be 1 or 2; once the party is found and the date check passes, any other
    ''' value skips both branches and yields "0.00". The two optional recordsets let a caller that
    ''' already holds the party and company tables pass them in, so no query runs for them here.
    ''' </summary>
    Public Function ReturnTax(acc As Integer, cdtt As Date, cdtt2 As Date, DC As Object, Optional ByVal xMytablep333 As ADODB.Recordset = Nothing, Optional ByVal xMytablec11000 As ADODB.Recordset = Nothing) As Object
        ' Errors do not propagate: a failing statement is skipped and execution continues with the
        ' next one, so a caller gets no exception from a bad query or a missing field.
        On Error Resume Next

        Dim totdeb1 As Object
        Dim totdeb0 As Object
        Dim res As Object
        Dim totdebm As Object
        Dim totsale As Object
        Dim totdebj As Object
        Dim totdebins As Object
        Dim totdebvou As Object
        Dim totdebjvrem As Object
        Dim totdebsjv As Object
        Dim totdebmjv As Object
        Dim totdebevou As Object
        Dim totdebjv As Object
        Dim totcrins As Object
        Dim totcrvou As Object
        Dim totdebvourem As Object
        Dim totdebinsrem As Object
        Dim totdebsins As Object
        Dim totdebsevou2 As Object
        Dim y As Object
        Dim kk As Object
        Dim ag As Object
        Dim dare As Object
        Dim totdebsvou As Object
        Dim totdebsmjv As Object
        Dim rd As Object
        Dim totdebevou2 As Object
        Dim totdebmj As Object

        ' The connection belongs to this call alone and is closed before the yearfrom early return
        ' and before the final result is assigned.
        Dim conntemp As New ADODB.Connection
        Dim WW As String = pms.ADOStrcnn
        conntemp.Open(WW, "", "", -1)
        Dim viipd As New ADODB.Recordset

        Dim zmpara As New ADODB.Recordset
        Dim zmparap As New ADODB.Recordset
        Dim zmparav As New ADODB.Recordset
        Dim zmparaj As New ADODB.Recordset
        Dim zmparamj As New ADODB.Recordset

        Dim totmon As New ADODB.Recordset
        Dim totvou As New ADODB.Recordset
        Dim totjv As New ADODB.Recordset
        Dim totmjv As New ADODB.Recordset
        Dim totdebit As New ADODB.Recordset
        Dim totcredit As New ADODB.Recordset

        Dim tottmon As New ADODB.Recordset
        Dim tottvou As New ADODB.Recordset
        Dim tottjv As New ADODB.Recordset
        Dim tottmjv As New ADODB.Recordset
        Dim tottdebit As New ADODB.Recordset
        Dim tottcredit As New ADODB.Recordset
        Dim tottsale As New ADODB.Recordset

        Dim Mytempp333 As New ADODB.Recordset
        Dim Mytempc11000 As New ADODB.Recordset
        Dim mrecc As New ADODB.Recordset

        Dim sale As Double
        Dim debitpur As Double
        Dim debitpur2 As Double
        Dim debitret As Double
        Dim debitret2 As Double
        Dim rate1 As Double
        Dim rate12 As Double

        Dim typw As String = String.Empty

        Dim temp2 As New ADODB.Recordset
        Dim xa1 As New ADODB.Recordset
        Dim xa2 As New ADODB.Recordset
        Dim recresult As New ADODB.Recordset

        Dim totp As Integer = 0
        sale = 0.0
        debitpur = 0.0
        debitpur2 = 0.0
        debitret = 0.0
        debitret2 = 0.0

        totdeb1 = 0
        totdeb0 = 0

        ' A clone shares the caller's data but has its own filter and cursor, so filtering it on
        ' pcode leaves the passed recordset as it was; the query path below yields the same
        ' single-party rows directly.
        If Not IsNothing(xMytablep333) Then
            Mytempp333 = Nothing
            Mytempp333 = New ADODB.Recordset
            Mytempp333 = xMytablep333.Clone(LockTypeEnum.adLockUnspecified)
            Mytempp333.Filter = "pcode =" & acc
        Else
            res = "select * from party where pcode=" & acc & " order by pname"
            Mytempp333 = Nothing
            Mytempp333 = New ADODB.Recordset
            Mytempp333.Open(res, conntemp, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
        End If
        If Not IsNothing(xMytablec11000) Then
            Mytempc11000 = Nothing
            Mytempc11000 = New ADODB.Recordset
            ' The company table is read unfiltered; only the current row's yearfrom is used below.
            Mytempc11000 = xMytablec11000.Clone(LockTypeEnum.adLockUnspecified)
        Else
            res = "select * from company"
            Mytempc11000 = Nothing
            Mytempc11000 = New ADODB.Recordset
            Mytempc11000.Open(res, conntemp, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
        End If



        ' RecordCount reflects the clone's filter, so this tests whether a party row exists for
        ' acc.
        If Mytempp333.RecordCount > 0 Then
            Dim cdtt1 As Date = cdtt2
            Dim da1 As Date = Mytempc11000.Fields("yearfrom").Value
            ' When the company's yearfrom is later than cdtt, the connection is closed and
            ' totdeb0, still 0 here, is returned as a number rather than as a formatted string.
            If da1 > cdtt Then
                debitret2 = totdeb0
                If conntemp.State = ADODB.ObjectStateEnum.adStateOpen Then
                    conntemp.Close()
                    conntemp = Nothing
                End If
                ReturnTax = debitret2
                Exit Function
            End If

            Dim cdtt0 As Date = cdtt
            ' All accumulators are reset here; only some are assigned by the branch that runs, and
            ' the rest only pad the final expression.
            totdebm = 0
            totsale = 0
            totdebj = 0
            totdebins = 0
            totdebvou = 0
            totdebjvrem = 0
            totdebsjv = 0
            totdebmjv = 0
            totdebevou = 0
            totdebjv = 0
            totdeb1 = 0
            totcrins = 0
            totcrvou = 0
            totdebvourem = 0
            totdebinsrem = 0
            totdebsins = 0
            totdebsevou2 = 0

            If DC = 2 Then
                ' Each date literal is built by slicing the Date's default string form at
                ' characters 4-5, 1-2 and 7-10. This expects a dd/MM/yyyy rendering and reorders
                ' it into the month-first order in which #...# literals are read. Each sum covers
                ' detail rows for pcode acc whose header mno has mdate in the range.
                res = "select sum(moneydetail.cramount) as mfromtot from  moneydetail where mno in (select [money].mno from  [money] where mdate between #" & Mid(cdtt0, 4, 2) & "-" & Mid(cdtt0, 1, 2) & "-" & Mid(cdtt0, 7, 4) & "# and #" & Mid(cdtt1, 4, 2) & "-" & Mid(cdtt1, 1, 2) & "-" & Mid(cdtt1, 7, 4) & "#) and pcode = " & LTrim(Str(acc))
                totmon = Nothing
                totmon = New ADODB.Recordset
                totmon.Open(res, conntemp, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
                res = "select sum(voucherdetail.cramount) as vfromtot from  voucherdetail where mno in (select voucher.mno from  voucher where mdate between #" & Mid(cdtt0, 4, 2) & "-" & Mid(cdtt0, 1, 2) & "-" & Mid(cdtt0, 7, 4) & "# and #" & Mid(cdtt1, 4, 2) & "-" & Mid(cdtt1, 1, 2) & "-" & Mid(cdtt1, 7, 4) & "#) and pcode = " & LTrim(Str(acc))
                totvou = Nothing
                totvou = New ADODB.Recordset
                totvou.Open(res, conntemp, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
                res = "select sum(journaldetail.cramount) as vfromtot from  journaldetail where mno in (select journal.mno from  journal where mdate between #" & Mid(cdtt0, 4, 2) & "-" & Mid(cdtt0, 1, 2) & "-" & Mid(cdtt0, 7, 4) & "# and #" & Mid(cdtt1, 4, 2) & "-" & Mid(cdtt1, 1, 2) & "-" & Mid(cdtt1, 7, 4) & "#) and pcode = " & LTrim(Str(acc))
                totjv = Nothing
                totjv = New ADODB.Recordset
                totjv.Open(res, conntemp, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
                res = "select sum(mjournaldetail.cramount) as vfromtot from  mjournaldetail where mno in (select mjournal.mno from  mjournal where mdate between #" & Mid(cdtt0, 4, 2) & "-" & Mid(cdtt0, 1, 2) & "-" & Mid(cdtt0, 7, 4) & "# and #" & Mid(cdtt1, 4, 2) & "-" & Mid(cdtt1, 1, 2) & "-" & Mid(cdtt1, 7, 4) & "#) and pcode = " & LTrim(Str(acc))
                totmjv = Nothing
                totmjv = New ADODB.Recordset
                totmjv.Open(res, conntemp, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)

                y = 0
                kk = 0
                ag = 0

                ' Sale lines are picked by tax name rather than by party: any sale line in the
                ' range whose taxper appears as a taxname mapped to account acc in taxplan is
                ' included.
                res = "select saledetail.rate,saledetail.orgrate as orgrate,  saledetail.quantity,saledetail.freequantity,saledetail.mrp,saledetail.discountper,saledetail.taxper,saledetail.disfornet,saledetail.discountrs,saledetail.orgmrp  from  saledetail where invno in (select sale.invno  from  sale where invdate between #" & Mid(cdtt0, 4, 2) & "-" & Mid(cdtt0, 1, 2) & "-" & Mid(cdtt0, 7, 4) & "# and #" & Mid(cdtt1, 4, 2) & "-" & Mid(cdtt1, 1, 2) & "-" & Mid(cdtt1, 7, 4) & "# ) and taxper in (select distinct taxname from taxplan where account = " & LTrim(Str(acc)) & ")"
                temp2 = Nothing
                temp2 = New ADODB.Recordset
                temp2.Open(res, conntemp, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
                ' Each returned line is visited once; the loop ends when the cursor passes the
                ' last row.
                While temp2.EOF = False
                    dare = 0
                    ' A nonzero orgmrp takes precedence as the MRP argument, and a zero orgmrp
                    ' falls back to mrp; every row source below repeats this rule.
                    dare = temp2.Fields("orgmrp").Value
                    If dare <> 0 Then
                        rate12 = dare
                    Else
                        rate12 = temp2.Fields("mrp").Value
                    End If

                    ' The two discount columns disfornet and discountrs are added into one
                    ' argument, while rate, quantity, free quantity, discount percent, tax name
                    ' and orgrate come straight from the row.
                    ag = pms.TaxCal(temp2.Fields("rate").Value, rate12, temp2.Fields("quantity").Value, temp2.Fields("freequantity").Value, temp2.Fields("discountper").Value, temp2.Fields("taxper").Value, 0, acc, 0, CDbl(temp2.Fields("disfornet").Value) + CDbl(temp2.Fields("discountrs").Value), temp2.Fields("orgrate").Value, 0, 0)
                    ' Format rounds each row's amount to two decimals before adding, and the
                    ' late-bound + turns the string back into a number, so the total is a sum of
                    ' rounded rows. For example, two rows of 1.004 give 1.00 + 1.00 = 2.00, not
                    ' the 2.01 that rounding 2.008 would give.
                    totdeb1 = totdeb1 + Format(ag, "##########0.00")
                    temp2.MoveNext()
                End While

                ' Transfer-out lines are chosen the same way as sales, but only from headers with
                ' postinginaccount set; their amounts accumulate into the same totdeb1 as sales.
                res = "select transferoutdetail.rate,transferoutdetail.orgrate as orgrate, transferoutdetail.quantity,transferoutdetail.freequantity,transferoutdetail.mrp,transferoutdetail.discountper,transferoutdetail.taxper,transferoutdetail.disfornet,transferoutdetail.discountrs,transferoutdetail.orgmrp  from  transferoutdetail where invno in (select transferout.invno  from  transferout where invdate between #" & Mid(cdtt0, 4, 2) & "-" & Mid(cdtt0, 1, 2) & "-" & Mid(cdtt0, 7, 4) & "# and #" & Mid(cdtt1, 4, 2) & "-" & Mid(cdtt1, 1, 2) & "-" & Mid(cdtt1, 7, 4) & "# and postinginaccount=true) and taxper in (select distinct taxname from taxplan where account = " & LTrim(Str(acc)) & ")"
                temp2 = Nothing
                temp2 = New ADODB.Recordset
                temp2.Open(res, conntemp, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
                While temp2.EOF = False
                    dare = 0
                    dare = temp2.Fields("orgmrp").Value
                    If dare <> 0 Then
                        rate12 = dare
                    Else
                        rate12 = temp2.Fields("mrp").Value
                    End If

                    ag = pms.TaxCal(temp2.Fields("rate").Value, rate12, temp2.Fields("quantity").Value, temp2.Fields("freequantity").Value, temp2.Fields("discountper").Value, temp2.Fields("taxper").Value, 0, acc, 0, CDbl(temp2.Fields("disfornet").Value) + CDbl(temp2.Fields("discountrs").Value), temp2.Fields("orgrate").Value, 0, 0)
                    totdeb1 = totdeb1 + Format(ag, "##########0.00")
                    temp2.MoveNext()
                End While

                totdebsvou = 0
                totdebsmjv = 0
                ag = 0

                ' Debit-note lines come only from posted headers and are matched on taxtype
                ' instead of taxper; each row's rate comes from its status before pms.TaxCal is
                ' called.
                res = "select debitdetail.*  from  debitdetail where creditno in (select debit.creditno  from  debit where creditdate between #" & Mid(cdtt0, 4, 2) & "-" & Mid(cdtt0, 1, 2) & "-" & Mid(cdtt0, 7, 4) & "# and #" & Mid(cdtt1, 4, 2) & "-" & Mid(cdtt1, 1, 2) & "-" & Mid(cdtt1, 7, 4) & "# and postinginaccount = true ) and taxtype in (select distinct taxname from taxplan where account = " & LTrim(Str(acc)) & ")"
                temp2 = Nothing
                temp2 = New ADODB.Recordset
                temp2.Open(res, conntemp, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
                While temp2.EOF = False
                    ag = 0
                    ' For statuses F, B and E the rate is spread over a scheme written as
                    ' paid+free. With scheme "10+2" and rate1 60, plus is 3, the parts are 10 and
                    ' 2, and ffreeend is 12. rd becomes 10*60/12*quantity, and dividing by
                    ' quantity leaves 50 per unit. An empty scheme leaves rate1 as the row's
                    ' rate1.
                    If temp2.Fields("status").Value = "F" Or temp2.Fields("status").Value = "B" Or temp2.Fields("status").Value = "E" Then
                        rr = temp2.Fields("scheme").Value
                        If rr = "" Then
                            rd = temp2.Fields("rate1").Value * temp2.Fields("quantity").Value
                        Else
                            Dim plus As Object = InStr(rr, "+")
                            Dim ln As Object = Len(LTrim(RTrim(rr)))
                            Dim xscheme1xx As Object = Val(Mid(rr, 1, plus - 1))
                            Dim xscheme2xx As Object = Val(Mid(rr, plus + 1, ln))
                            Dim ffreeend As Object = xscheme1xx + xscheme2xx
                            rd = ((((xscheme1xx * temp2.Fields("rate1").Value) / ffreeend)) * temp2.Fields("quantity").Value)
                        End If

                        rate1 = rd / temp2.Fields("quantity").Value
                    ElseIf temp2.Fields("status").Value = "P" Then
                        rate1 = temp2.Fields("rate2").Value - temp2.Fields("rate1").Value
                    End If
                    dare = 0
                    dare = temp2.Fields("orgmrp").Value
                    If dare <> 0 Then
                        rate12 = dare
                    Else
                        rate12 = temp2.Fields("mrp").Value
                    End If

                    ' Unlike the sale call, the note rows pass zero for the combined discount and
                    ' orgrate arguments.
                    ag = pms.TaxCal(rate1, rate12, temp2.Fields("quantity").Value, temp2.Fields("quantityfree").Value, temp2.Fields("discountper").Value, temp2.Fields("taxtype").Value, 0, acc, 0, 0, 0, 0, 0)
                    totdebsvou = totdebsvou + Format(ag, "###########0.00")
                    temp2.MoveNext()
                End While

                ' A SUM over no rows returns NULL, so each ledger sum maps DBNull to 0 and
                ' otherwise keeps a two-decimal string that Val reads back later. The names do not
                ' follow the sources: money credits land in totdebmjv, voucher credits in
                ' totdebevou, journal credits in totdebjv and mjournal credits in totdebevou2.
                If IsDBNull(totmon.Fields("mfromtot").Value) = True Then
                    totdebmjv = 0
                Else
                    totdebmjv = Format(totmon.Fields("mfromtot").Value, "#########0.00")
                End If
                If IsDBNull(totvou.Fields("vfromtot").Value) = True Then
                    totdebevou = 0
                Else
                    totdebevou = Format(totvou.Fields("vfromtot").Value, "###########0.00")
                End If
                If IsDBNull(totjv.Fields("vfromtot").Value) = True Then
                    totdebjv = 0
                Else
                    totdebjv = Format(totjv.Fields("vfromtot").Value, "##########0.00")
                End If
                If IsDBNull(totmjv.Fields("vfromtot").Value) = True Then
                    totdebevou2 = 0
                Else
                    totdebevou2 = Format(totmjv.Fields("vfromtot").Value, "##########0.00")
                End If


            ElseIf DC = 1 Then

                res = "select sum(moneydetail.dramount) as mtotot from  moneydetail where mno in (select [money].mno from  [money] where mdate between #" & Mid(cdtt0, 4, 2) & "-" & Mid(cdtt0, 1, 2) & "-" & Mid(cdtt0, 7, 4) & "# and #" & Mid(cdtt1, 4, 2) & "-" & Mid(cdtt1, 1, 2) & "-" & Mid(cdtt1, 7, 4) & "#) and pcode = " & LTrim(Str(acc))

                tottmon = Nothing
                tottmon = New ADODB.Recordset
                tottmon.Open(res, conntemp, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)

                res = "select sum(voucherdetail.dramount) as vtotot from  voucherdetail where mno in (select voucher.mno from  voucher where mdate between #" & Mid(cdtt0, 4, 2) & "-" & Mid(cdtt0, 1, 2) & "-" & Mid(cdtt0, 7, 4) & "# and #" & Mid(cdtt1, 4, 2) & "-" & Mid(cdtt1, 1, 2) & "-" & Mid(cdtt1, 7, 4) & "#) and pcode = " & LTrim(Str(acc))

                tottvou = Nothing
                tottvou = New ADODB.Recordset
                tottvou.Open(res, conntemp, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)

                res = "select sum(journaldetail.dramount) as vtotot from  journaldetail where mno in (select journal.mno from  journal where mdate between #" & Mid(cdtt0, 4, 2) & "-" & Mid(cdtt0, 1, 2) & "-" & Mid(cdtt0, 7, 4) & "# and #" & Mid(cdtt1, 4, 2) & "-" & Mid(cdtt1, 1, 2) & "-" & Mid(cdtt1, 7, 4) & "#) and pcode = " & LTrim(Str(acc))
                tottjv = Nothing
                tottjv = New ADODB.Recordset
                tottjv.Open(res, conntemp, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)

                res = "select sum(mjournaldetail.dramount) as vtotot from  mjournaldetail where mno in (select mjournal.mno from  mjournal where mdate between #" & Mid(cdtt0, 4, 2) & "-" & Mid(cdtt0, 1, 2) & "-" & Mid(cdtt0, 7, 4) & "# and #" & Mid(cdtt1, 4, 2) & "-" & Mid(cdtt1, 1, 2) & "-" & Mid(cdtt1, 7, 4) & "#) and pcode = " & LTrim(Str(acc))
                tottmjv = Nothing
                tottmjv = New ADODB.Recordset
                tottmjv.Open(res, conntemp, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
                ag = 0
                totdebsmjv = 0
                ' Credit-note lines follow the same status and scheme rules as the debit notes
                ' above, but they accumulate into totdebsevou2, which the final expression adds
                ' rather than subtracts.
                res = "select creditdetail.*  from  creditdetail where creditno in (select credit.creditno  from  credit where creditdate between #" & Mid(cdtt0, 4, 2) & "-" & Mid(cdtt0, 1, 2) & "-" & Mid(cdtt0, 7, 4) & "# and #" & Mid(cdtt1, 4, 2) & "-" & Mid(cdtt1, 1, 2) & "-" & Mid(cdtt1, 7, 4) & "# and postinginaccount = true ) and taxtype in (select distinct taxname from taxplan where account = " & LTrim(Str(acc)) & ")"

                temp2 = Nothing
                temp2 = New ADODB.Recordset
                temp2.Open(res, conntemp, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
                While temp2.EOF = False
                    If temp2.Fields("status").Value = "F" Or temp2.Fields("status").Value = "B" Or temp2.Fields("status").Value = "E" Then
                        rr = temp2.Fields("scheme").Value

                        If rr = "" Then
                            rd = temp2.Fields("rate1").Value * temp2.Fields("quantity").Value
                        Else
                            Dim plus As Object = InStr(rr, "+")
                            Dim ln As Object = Len(LTrim(RTrim(rr)))
                            Dim xscheme1xx As Object = Val(Mid(rr, 1, plus - 1))
                            Dim xscheme2xx As Object = Val(Mid(rr, plus + 1, ln))
                            Dim ffreeend As Object = xscheme1xx + xscheme2xx
                            rd = ((((xscheme1xx * temp2.Fields("rate1").Value) / ffreeend)) * temp2.Fields("quantity").Value)
                        End If

                        rate1 = rd / temp2.Fields("quantity").Value
                    ElseIf temp2.Fields("status").Value = "P" Then
                        rate1 = temp2.Fields("rate2").Value - temp2.Fields("rate1").Value

                    End If

                    dare = 0
                    dare = temp2.Fields("orgmrp").Value
                    If dare <> 0 Then
                        rate12 = dare
                    Else
                        rate12 = temp2.Fields("mrp").Value
                    End If
                    ag = pms.TaxCal(rate1, rate12, temp2.Fields("quantity").Value, temp2.Fields("quantityfree").Value, temp2.Fields("discountper").Value, temp2.Fields("taxtype").Value, 0, acc, 0, 0, 0, 0, 0)
                    totdebsevou2 = totdebsevou2 + Format(ag, "###########0.00")
                    temp2.MoveNext()
                End While

                y = 0
                kk = 0
                ag = 0


                ' Purchase lines are picked by taxper through taxplan, as sales are; purchase
                ' headers carry no postinginaccount condition, unlike transfer-in below.
                res = "select purchasedetail.qtybilled,purchasedetail.qtyfree,purchasedetail.purchaserate,purchasedetail.discountper,purchasedetail.mrp,purchasedetail.excise,purchasedetail.CstSuffered,purchasedetail.taxper,purchasedetail.orgmrp from  purchasedetail where sno in (select purchase.sno from  purchase where sdate between #" & Mid(cdtt0, 4, 2) & "-" & Mid(cdtt0, 1, 2) & "-" & Mid(cdtt0, 7, 4) & "# and #" & Mid(cdtt1, 4, 2) & "-" & Mid(cdtt1, 1, 2) & "-" & Mid(cdtt1, 7, 4) & "#) and  taxper in (select distinct taxname from taxplan where account = " & LTrim(Str(acc)) & ")"

                temp2 = Nothing
                temp2 = New ADODB.Recordset
                temp2.Open(res, conntemp, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
                While temp2.EOF = False
                    Dim qb As Object
                    Dim qf As Object
                    Dim dis As Object
                    Dim excise As Object

                    qb = temp2.Fields("qtybilled").Value
                    qf = temp2.Fields("qtyfree").Value
                    rate1 = temp2.Fields("purchaserate").Value
                    dis = temp2.Fields("discountper").Value

                    dare = 0
                    dare = temp2.Fields("orgmrp").Value
                    If dare <> 0 Then
                        rate12 = dare
                    Else
                        rate12 = temp2.Fields("mrp").Value
                    End If

                    ' Excise and CstSuffered are summed and passed as the seventh argument, which
                    ' the sale and note calls leave at 0.
                    excise = temp2.Fields("Excise").Value + temp2.Fields("CstSuffered").Value
                    typw = temp2.Fields("taxper").Value
                    ag = pms.TaxCal(temp2.Fields("purchaserate").Value, rate12, temp2.Fields("qtybilled").Value, temp2.Fields("qtyfree").Value, temp2.Fields("discountper").Value, typw, temp2.Fields("Excise").Value + temp2.Fields("CstSuffered").Value, acc, 0, 0, 0, 0, 0)
                    totdebsins = totdebsins + Format(ag, "###########0.00")
                    temp2.MoveNext()
                End While


                ' Transfer-in lines come only from posted headers and go into the same totdebsins
                ' total as purchases.
                res = "select transferindetail.qtybilled,transferindetail.qtyfree,transferindetail.purchaserate,transferindetail.discountper,transferindetail.mrp,transferindetail.excise,transferindetail.CstSuffered,transferindetail.Taxper, Transferindetail.orgmrp from  transferindetail where sno in (select transferin.sno from  transferin where sdate between #" & Mid(cdtt0, 4, 2) & "-" & Mid(cdtt0, 1, 2) & "-" & Mid(cdtt0, 7, 4) & "# and #" & Mid(cdtt1, 4, 2) & "-" & Mid(cdtt1, 1, 2) & "-" & Mid(cdtt1, 7, 4) & "# and postinginaccount = true) and  taxper in (select distinct taxname from taxplan where account = " & LTrim(Str(acc)) & ")"

                temp2 = Nothing
                temp2 = New ADODB.Recordset
                temp2.Open(res, conntemp, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
                While temp2.EOF = False
                    Dim qb As Object
                    Dim qf As Object
                    Dim dis As Object
                    Dim excise As Object

                    qb = temp2.Fields("qtybilled").Value
                    qf = temp2.Fields("qtyfree").Value
                    rate1 = temp2.Fields("purchaserate").Value
                    dis = temp2.Fields("discountper").Value

                    dare = 0
                    dare = temp2.Fields("orgmrp").Value
                    If dare <> 0 Then
                        rate12 = dare
                    Else
                        rate12 = temp2.Fields("mrp").Value
                    End If

                    excise = temp2.Fields("Excise").Value + temp2.Fields("CstSuffered").Value
                    typw = temp2.Fields("taxper").Value
                    ag = pms.TaxCal(temp2.Fields("purchaserate").Value, rate12, temp2.Fields("qtybilled").Value, temp2.Fields("qtyfree").Value, temp2.Fields("discountper").Value, typw, temp2.Fields("Excise").Value + temp2.Fields("CstSuffered").Value, acc, 0, 0, 0, 0, 0)
                    totdebsins = totdebsins + Format(ag, "###########0.00")
                    temp2.MoveNext()
                End While

                ag = 0
                ' Debit-side names also differ from their sources: money debits go to totdebm,
                ' voucher debits to totsale, journal debits to totdebj and mjournal debits to
                ' totdebmj.
                If IsDBNull(tottmon.Fields("mtotot").Value) = True Then
                    totdebm = 0
                Else
                    totdebm = Format(tottmon.Fields("mtotot").Value, "##########0.00")
                End If
                If IsDBNull(tottvou.Fields("vtotot").Value) = True Then
                    totsale = 0
                Else
                    totsale = Format(tottvou.Fields("vtotot").Value, "#########0.00")
                End If
                If IsDBNull(tottjv.Fields("vtotot").Value) = True Then
                    totdebj = 0
                Else
                    totdebj = Format(tottjv.Fields("vtotot").Value, "##########0.00")
                End If
                If IsDBNull(tottmjv.Fields("vtotot").Value) = True Then
                    totdebmj = 0
                Else
                    totdebmj = Format(tottmjv.Fields("vtotot").Value, "##########0.00")
                End If
            End If

            totdebinsrem = 0
            totdebvourem = 0
            totdebjvrem = 0
            ' Each branch fills only its own terms. For DC=1 the result is the positive sum of
            ' totdebm, totsale, totdebj, totdebmj, totdebsevou2 and totdebsins. For DC=2 it is the
            ' negated sum of totdebmjv, totdebevou, totdebjv, totdebevou2, totdeb1 and totdebsvou.
            ' For example, money debits of 100, credit-note rows of 15.50 and purchase rows of 40
            ' give 155.50 under DC=1, while sale rows of 30 and money credits of 20 give -50.00
            ' under DC=2.
            debitret2 = Val(totdebm) + Val(totsale) + Val(totdebj) + Val(totdebmj) + Val(totdebins) + Val(totdebvou) + Val(totdeb0) + Val(totdebjvrem) + Val(totdebsevou2) + Val(totdebsins) - (Val(totdebmjv) + Val(totdebevou) + Val(totdebjv) + Val(totdebevou2) + Val(totdeb1) + Val(totcrins) + Val(totcrvou) + Val(totdebvourem) + Val(totdebinsrem) + Val(totdebsvou))

            ' Closing here releases the per-call connection before the result is handed back.
            If conntemp.State = ADODB.ObjectStateEnum.adStateOpen Then
                conntemp.Close()
                conntemp = Nothing
            End If
            ' The returned value is a String with at least one integer digit and exactly two
            ' decimals, so -50 becomes "-50.00"; the early return above gives a plain 0 instead.
            ReturnTax = Format(debitret2, "##########0.00")
        End If
    End Function

End Module
