' Works out a party account's balance as it stood at the start of a given date, reading the
' opening balance from the party table and adding totals from the transaction tables up to the day
' before. The single function opens its own connection, looks up the party, and returns the
' opening figure alone when the date does not fall after the financial year start. Otherwise it
' runs a set of UNION ALL sum queries, one group per kind of document, and adds or subtracts each
' group's total. Account codes 2, 3, 4, 6 and 7 pull in extra totals that are not filtered by
' party. The year start comes from pms.Mytable1000, which must already hold a current row with a
' yearfrom value.
Imports pmsCommonNet4v2

Partial Module Module2
    ''' <summary>
    ''' Returns the balance as an Object: Nothing when no party row matches acc, otherwise a Double.
    ''' A non-empty constring takes priority, and Con is only read for its ConnectionString when
    ''' constring is empty.
    ''' </summary>
    Public Function ReturnBalance_ADO(ByRef acc As Integer, ByRef cdtt As Date, Optional ByRef Con As ADODB.Connection = Nothing, Optional ByRef constring As String = "") As Object
        ' No error reaches the caller; a failing statement is skipped and the next one runs, so a
        ' failed query leaves its total at whatever it already held.
        On Error Resume Next
        Dim SQ3 As String = String.Empty
        Dim SQ4 As String = String.Empty
        Dim SQ5 As String = String.Empty
        Dim SQ6 As String = String.Empty
        Dim accounttype As Integer
        Dim SQ9 As String = String.Empty
        Dim SQ10 As String = String.Empty
        Dim SQ11 As String = String.Empty
        Dim FTM As Date
        Dim TTM As Date
        ' A separate connection is opened from the connection string, so the caller's Con is never
        ' opened or closed here.
        Dim CnnTmp As ADODB.Connection
        CnnTmp = New ADODB.Connection
        If constring <> "" Then
            CnnTmp.Open(constring)
        Else
            CnnTmp.ConnectionString = Con.ConnectionString
            CnnTmp.Open()
        End If

        Dim Bt As Double
        Dim Namt1 As Double
        Dim Namt As Double
        Dim RD4 As ADODB.Recordset
        Dim Rd1 As ADODB.Recordset
        Rd1 = New ADODB.Recordset
        Dim credit As Double
        Dim salecredit As Double
        Dim debit As Double
        Dim advcredit As Double
        Dim RD12 As ADODB.Recordset
        Dim RD13 As ADODB.Recordset
        Dim PurVal As Double
        Dim SalVal As Double
        Dim SAEXTVAL As Double
        Dim SALExtVal As Double
        Dim PurExtVal As Double
        Dim PurCHAVAL As Double
        Dim SQ18 As String = String.Empty
        Dim AmtNM As Object
        Bt = 0
        salecredit = 0
        advcredit = 0
        debit = 0
        credit = 0
        RD4 = New ADODB.Recordset
        ' acc is joined straight into the SQL here; the later queries use LTrim(Str(acc)) because
        ' Str puts a leading space before a positive number.
        SQ3 = "Select * from party where pcode =" & acc & ""
        ' Cursor type 3 is a static cursor, which makes RecordCount usable for the existence test
        ' below; -1 leaves the lock type unspecified.
        RD4.Open(SQ3, CnnTmp, 3, -1)
        If RD4.RecordCount = 0 Then
            Exit Function
        End If
        accounttype = RD4.Fields("accounttype").Value
        ' The window ends the day before cdtt, so documents dated on cdtt itself are left out and
        ' the result is the opening balance for that day.
        TTM = cdtt.AddDays(-1)
        FTM = pms.Mytable1000.Fields("yearfrom").Value
        ' Debit opening minus credit opening; Val turns a null or non-numeric field into 0 instead
        ' of raising an error.
        Bt = Val(RD4.Fields("dropening").Value) - Val(RD4.Fields("cropening").Value)
        ' For account code 4 the value of opening stock, quantity including free quantity times
        ' purchase rate, is added to the opening figure.
        If acc = 4 Then
            Dim rd14 As ADODB.Recordset
            rd14 = New ADODB.Recordset
            SQ3 = "Select sum((quantity+quantityfree) * purchaserate) As ss2 from prodstockopening "
            rd14.Open(SQ3, CnnTmp, 3, -1)
            If IsNumeric(rd14.Fields("ss2").Value) Then
                ' Format then CDbl rounds to two decimals, for example 1234.567 becomes "1234.57"
                ' and then 1234.57; the same pattern is used for every total below.
                Bt += CDbl(Format(rd14.Fields("ss2").Value, "#########0.00"))
            End If
        End If
        ' When cdtt is on or before the year start there are no in-year movements to add, so only
        ' the opening figure is returned.
        If FTM >= cdtt Then
            Namt1 = Bt
            ReturnBalance_ADO = Namt1
            Exit Function

        Else
            ' Only account types 1 and 2 collect document totals (sales, transfers and debit or
            ' credit notes) against the party itself.
            If RD4.Fields("accounttype").Value = 1 Or RD4.Fields("accounttype").Value = 2 Then
                ' Each date is cut out of its string form with Mid, which assumes a dd/MM/yyyy
                ' layout and rebuilds it as a #MM-dd-yyyy# literal. A system date format with a
                ' different layout would put the wrong pieces into the query.
                SQ3 = "Select sum(sale.gross) As billtot from sale where invdate between #" & Mid(FTM, 4, 2) & "-" & Mid(FTM, 1, 2) & "-" & Mid(FTM, 7, 4) & "# And #" & Mid(TTM, 4, 2) & "-" & Mid(TTM, 1, 2) & "-" & Mid(TTM, 7, 4) & "# And pcode = " & LTrim(Str(acc))
                SQ4 = "Select sum(transferout.gross) As billtot from transferout where invdate between #" & Mid(FTM, 4, 2) & "-" & Mid(FTM, 1, 2) & "-" & Mid(FTM, 7, 4) & "# And #" & Mid(TTM, 4, 2) & "-" & Mid(TTM, 1, 2) & "-" & Mid(TTM, 7, 4) & "# And postinginaccount = True And pcode = " & LTrim(Str(acc))
                SQ9 = "Select sum(debit.gross) As billtot from debit where creditdate between #" & Mid(FTM, 4, 2) & "-" & Mid(FTM, 1, 2) & "-" & Mid(FTM, 7, 4) & "# And #" & Mid(TTM, 4, 2) & "-" & Mid(TTM, 1, 2) & "-" & Mid(TTM, 7, 4) & "# And postinginaccount = True And pcode = " & LTrim(Str(acc))
                ' Each branch of the UNION ALL returns one row holding its SUM, so the loop below
                ' adds three rows, and a branch with no matching documents gives a null row
                ' counted as zero.
                SQ3 = SQ3 & " UNION all " & SQ4 & " UNION all " & SQ9
                Rd1.Open(SQ3, CnnTmp, 3, -1)
                If Rd1.RecordCount > 0 Then
                    Rd1.MoveFirst()
                    Do While Rd1.EOF = False
                        If IsDBNull(Rd1.Fields("billtot").Value) Then
                            salecredit = salecredit + 0
                        Else
                            salecredit = salecredit + CDbl(Format(Rd1.Fields("billtot").Value, "#########0.00"))
                        End If
                        Rd1.MoveNext()
                    Loop
                End If
                ' Rd1 is reused for every union query, and ADO refuses to open a recordset that is
                ' still open, so each Close must come before the next Open.
                Rd1.Close()
                SQ5 = "Select sum(purchase.invamt) As purtot from purchase where sdate between #" & Mid(FTM, 4, 2) & "-" & Mid(FTM, 1, 2) & "-" & Mid(FTM, 7, 4) & "# And #" & Mid(TTM, 4, 2) & "-" & Mid(TTM, 1, 2) & "-" & Mid(TTM, 7, 4) & "# And pcode = " & LTrim(Str(acc))
                SQ4 = "Select sum(transferin.invamt) As purtot from transferin where sdate between #" & Mid(FTM, 4, 2) & "-" & Mid(FTM, 1, 2) & "-" & Mid(FTM, 7, 4) & "# And #" & Mid(TTM, 4, 2) & "-" & Mid(TTM, 1, 2) & "-" & Mid(TTM, 7, 4) & "# And postinginaccount = True And pcode = " & LTrim(Str(acc))
                SQ9 = "Select sum(credit.gross) As purtot from credit where creditdate between #" & Mid(FTM, 4, 2) & "-" & Mid(FTM, 1, 2) & "-" & Mid(FTM, 7, 4) & "# And #" & Mid(TTM, 4, 2) & "-" & Mid(TTM, 1, 2) & "-" & Mid(TTM, 7, 4) & "# And pcode = " & LTrim(Str(acc)) & " And postinginaccount = True"
                ' Purchase, posted transfer-in and posted credit-note totals for the party are
                ' added into advcredit, which is also added, not subtracted, in the final sum.
                SQ5 = SQ5 & " UNION all " & SQ4 & " UNION all " & SQ9
                Rd1.Open(SQ5, CnnTmp, 3, -1)
                If Rd1.RecordCount > 0 Then
                    Rd1.MoveFirst()
                    Do While Rd1.EOF = False
                        If IsDBNull(Rd1.Fields("purtot").Value) Then
                            advcredit = advcredit + 0
                        Else
                            advcredit = advcredit + CDbl(Format(Rd1.Fields("purtot").Value, "#########0.00"))
                        End If
                        Rd1.MoveNext()
                    Loop
                End If
                Rd1.Close()
            End If
            ' These totals stay at 0 unless one of the account-code branches below fills them.
            PurCHAVAL = 0
            SALExtVal = 0
            ' Code 2 adds purchase value net of product discount across all parties, plus posted
            ' transfer-ins, since neither query filters on pcode.
            If acc = 2 Then
                RD12 = New ADODB.Recordset
                SQ6 = "Select sum(purchase.total+purchase.exciseamt+purchase.kotamt-purchase.proddis) As puractot from purchase where sdate between #" & Mid(FTM, 4, 2) & "-" & Mid(FTM, 1, 2) & "-" & Mid(FTM, 7, 4) & "# And #" & Mid(TTM, 4, 2) & "-" & Mid(TTM, 1, 2) & "-" & Mid(TTM, 7, 4) & "#"
                RD12.Open(SQ6, CnnTmp, 3, -1)
                If Not IsDBNull(RD12.Fields("puractot").Value) Then
                    PurCHAVAL = CDbl(Format(RD12.Fields("puractot").Value, "#########0.00"))
                End If
                RD13 = New ADODB.Recordset
                SQ6 = "Select sum(transferin.total+transferin.exciseamt+transferin.kotamt-transferin.proddis) As puractot from transferin where sdate between #" & Mid(FTM, 4, 2) & "-" & Mid(FTM, 1, 2) & "-" & Mid(FTM, 7, 4) & "# And #" & Mid(TTM, 4, 2) & "-" & Mid(TTM, 1, 2) & "-" & Mid(TTM, 7, 4) & "# And postinginaccount = True "
                RD13.Open(SQ6, CnnTmp, 3, -1)
                If Not IsDBNull(RD13.Fields("puractot").Value) Then
                    PurVal = CDbl(Format(RD13.Fields("puractot").Value, "#########0.00"))
                End If

            ElseIf acc = 6 Then
                Dim rd9 As ADODB.Recordset
                rd9 = New ADODB.Recordset
                ' For code 6, posted debit-note amounts net of discount are read first.
                SQ6 = "Select sum(debit.amount-debit.lessdiscount) As puractot from debit where creditdate between #" & Mid(FTM, 4, 2) & "-" & Mid(FTM, 1, 2) & "-" & Mid(FTM, 7, 4) & "# And #" & Mid(TTM, 4, 2) & "-" & Mid(TTM, 1, 2) & "-" & Mid(TTM, 7, 4) & "# And postinginaccount = True "

                rd9.Open(SQ6, CnnTmp, 3, -1)
                If Not IsDBNull(rd9.Fields("puractot").Value) Then
                    PurExtVal = CDbl(Format(rd9.Fields("puractot").Value, "#########0.00"))
                End If
                rd9 = Nothing
                rd9 = New ADODB.Recordset
                ' When purchase otheradj is not null, its total replaces the debit-note figure
                ' rather than adding to it.
                SQ6 = "Select sum(purchase.otheradj) As puractot from purchase where sdate between #" & Mid(FTM, 4, 2) & "-" & Mid(FTM, 1, 2) & "-" & Mid(FTM, 7, 4) & "# And #" & Mid(TTM, 4, 2) & "-" & Mid(TTM, 1, 2) & "-" & Mid(TTM, 7, 4) & "# "
                rd9.Open(SQ6, CnnTmp, 3, -1)
                If Not IsDBNull(rd9.Fields("puractot").Value) Then
                    ' The sign is dropped so the value is never negative, for example -150.5
                    ' becomes 150.50.
                    If rd9.Fields("puractot").Value > 0 Then
                        PurExtVal = CDbl(Format(rd9.Fields("puractot").Value, "#########0.00"))
                    Else
                        PurExtVal = CDbl(Format(rd9.Fields("puractot").Value * -1, "#########0.00"))
                    End If

                End If
            ElseIf acc = 7 Then
                Dim rd5 As ADODB.Recordset
                rd5 = New ADODB.Recordset
                ' Code 7 adds posted credit-note amounts net of discount over all parties.
                SQ6 = "Select sum(credit.amount - credit.lessdiscount) As saleactot from credit where creditdate between #" & Mid(FTM, 4, 2) & "-" & Mid(FTM, 1, 2) & "-" & Mid(FTM, 7, 4) & "# And #" & Mid(TTM, 4, 2) & "-" & Mid(TTM, 1, 2) & "-" & Mid(TTM, 7, 4) & "# And postinginaccount = True"
                rd5.Open(SQ6, CnnTmp, 3, -1)
                If Not IsDBNull(rd5.Fields("saleactot").Value) Then
                    SAEXTVAL = CDbl(Format(rd5.Fields("saleactot").Value, "#########0.00"))
                End If
            ElseIf acc = 3 Then
                Dim rd6 As ADODB.Recordset
                rd6 = New ADODB.Recordset
                ' Code 3 adds sales net of product-wise discount, then posted transfer-outs on the
                ' same basis, both over all parties.
                SQ6 = "Select sum(sale.total-sale.prodwisediscount) As saleactot from sale where invdate between #" & Mid(FTM, 4, 2) & "-" & Mid(FTM, 1, 2) & "-" & Mid(FTM, 7, 4) & "# And #" & Mid(TTM, 4, 2) & "-" & Mid(TTM, 1, 2) & "-" & Mid(TTM, 7, 4) & "#"
                rd6.Open(SQ6, CnnTmp, 3, -1)
                If Not IsDBNull(rd6.Fields("saleactot").Value) Then
                    SALExtVal = CDbl(Format(rd6.Fields("saleactot").Value, "#########0.00"))
                End If
                Dim rd8 As ADODB.Recordset
                rd8 = New ADODB.Recordset
                SQ6 = "Select sum(transferout.total-prodwisediscount) As saleactot from transferout where invdate between #" & Mid(FTM, 4, 2) & "-" & Mid(FTM, 1, 2) & "-" & Mid(FTM, 7, 4) & "# And #" & Mid(TTM, 4, 2) & "-" & Mid(TTM, 1, 2) & "-" & Mid(TTM, 7, 4) & "# And postinginaccount = True "
                rd8.Open(SQ6, CnnTmp, 3, -1)
                If Not IsDBNull(rd8.Fields("saleactot").Value) Then
                    SalVal = CDbl(Format(rd8.Fields("saleactot").Value, "#########0.00"))
                End If
            End If
            ' Credit amounts for the party come from five ledgers: money, voucher, journal, footer
            ' and mjournal. Each detail row is joined to its header for the date, except
            ' footerdetail, which carries its own mdate.
            SQ3 = "Select sum(moneydetail.cramount) As mf1 from moneydetail left join [money] On moneydetail.mno = [money].mno where ([money].mdate between #" & Mid(FTM, 4, 2) & "-" & Mid(FTM, 1, 2) & "-" & Mid(FTM, 7, 4) & "# And #" & Mid(TTM, 4, 2) & "-" & Mid(TTM, 1, 2) & "-" & Mid(TTM, 7, 4) & "#) And moneydetail.pcode = " & LTrim(Str(acc))
            SQ4 = "Select sum(voucherdetail.cramount) As mf1 from voucherdetail left join voucher On voucherdetail.mno = voucher.mno where (voucher.mdate between #" & Mid(FTM, 4, 2) & "-" & Mid(FTM, 1, 2) & "-" & Mid(FTM, 7, 4) & "# And #" & Mid(TTM, 4, 2) & "-" & Mid(TTM, 1, 2) & "-" & Mid(TTM, 7, 4) & "#) And voucherdetail.pcode = " & LTrim(Str(acc))
            SQ9 = "Select sum(journaldetail.cramount) As mf1 from journaldetail left join journal On journaldetail.mno = journal.mno where (journal.mdate between #" & Mid(FTM, 4, 2) & "-" & Mid(FTM, 1, 2) & "-" & Mid(FTM, 7, 4) & "# And #" & Mid(TTM, 4, 2) & "-" & Mid(TTM, 1, 2) & "-" & Mid(TTM, 7, 4) & "#) And journaldetail.pcode = " & LTrim(Str(acc))
            SQ10 = "Select sum(footerdetail.cramount) As mf1 from footerdetail where (mdate between #" & Mid(FTM, 4, 2) & "-" & Mid(FTM, 1, 2) & "-" & Mid(FTM, 7, 4) & "# And #" & Mid(TTM, 4, 2) & "-" & Mid(TTM, 1, 2) & "-" & Mid(TTM, 7, 4) & "#) And footerdetail.pcode = " & LTrim(Str(acc))
            SQ11 = "Select sum(mjournaldetail.cramount) As mf1 from mjournaldetail left join mjournal On mjournaldetail.mno = mjournal.mno where (mjournal.mdate between #" & Mid(FTM, 4, 2) & "-" & Mid(FTM, 1, 2) & "-" & Mid(FTM, 7, 4) & "# And #" & Mid(TTM, 4, 2) & "-" & Mid(TTM, 1, 2) & "-" & Mid(TTM, 7, 4) & "#) And mjournaldetail.pcode = " & LTrim(Str(acc))

            ' Five single-row sums are combined; the loop adds every non-null row into credit.
            SQ3 = SQ3 & " UNION all " & SQ4 & " UNION all " & SQ9 & " UNION all " & SQ10 & " UNION all " & SQ11
            Rd1.Open(SQ3, CnnTmp, 3, -1)
            If Rd1.RecordCount > 0 Then
                Rd1.MoveFirst()
                Do While Rd1.EOF = False
                    If IsDBNull(Rd1.Fields("mf1").Value) Then
                        credit = credit + 0
                    Else
                        credit = credit + CDbl(Format(Rd1.Fields("mf1").Value, "#########0.00"))
                    End If

                    Rd1.MoveNext()
                Loop
            End If
            Rd1.Close()
            ' The same five ledgers are queried again for debit amounts, summed into debit the
            ' same way.
            SQ4 = "Select sum(moneydetail.dramount) As mt from moneydetail left join [money] On moneydetail.mno = [money].mno  where ([money].mdate between #" & Mid(FTM, 4, 2) & "-" & Mid(FTM, 1, 2) & "-" & Mid(FTM, 7, 4) & "# And #" & Mid(TTM, 4, 2) & "-" & Mid(TTM, 1, 2) & "-" & Mid(TTM, 7, 4) & "#) And moneydetail.pcode = " & LTrim(Str(acc))
            SQ9 = "Select sum(voucherdetail.dramount) As mt from voucherdetail left join voucher On voucherdetail.mno = voucher.mno where (voucher.mdate between #" & Mid(FTM, 4, 2) & "-" & Mid(FTM, 1, 2) & "-" & Mid(FTM, 7, 4) & "# And #" & Mid(TTM, 4, 2) & "-" & Mid(TTM, 1, 2) & "-" & Mid(TTM, 7, 4) & "#) And voucherdetail.pcode = " & LTrim(Str(acc))
            SQ10 = "Select sum(journaldetail.dramount) As mt from journaldetail left join journal On journaldetail.mno = journal.mno where (journal.mdate between #" & Mid(FTM, 4, 2) & "-" & Mid(FTM, 1, 2) & "-" & Mid(FTM, 7, 4) & "# And #" & Mid(TTM, 4, 2) & "-" & Mid(TTM, 1, 2) & "-" & Mid(TTM, 7, 4) & "#) And journaldetail.pcode = " & LTrim(Str(acc))
            SQ11 = "Select sum(footerdetail.dramount) As mt from footerdetail where (mdate between #" & Mid(FTM, 4, 2) & "-" & Mid(FTM, 1, 2) & "-" & Mid(FTM, 7, 4) & "# And #" & Mid(TTM, 4, 2) & "-" & Mid(TTM, 1, 2) & "-" & Mid(TTM, 7, 4) & "#) And footerdetail.pcode = " & LTrim(Str(acc))
            SQ18 = "Select sum(mjournaldetail.dramount) As mt from mjournaldetail left join mjournal On mjournaldetail.mno = mjournal.mno where (mjournal.mdate between #" & Mid(FTM, 4, 2) & "-" & Mid(FTM, 1, 2) & "-" & Mid(FTM, 7, 4) & "# And #" & Mid(TTM, 4, 2) & "-" & Mid(TTM, 1, 2) & "-" & Mid(TTM, 7, 4) & "#) And mjournaldetail.pcode = " & LTrim(Str(acc))
            SQ4 = SQ4 & " UNION all " & SQ9 & " UNION all " & SQ10 & " UNION all " & SQ11 & " UNION all " & SQ18
            Rd1.Open(SQ4, CnnTmp, 3, -1)
            If Rd1.RecordCount > 0 Then
                Rd1.MoveFirst()
                Do While Rd1.EOF = False
                    If IsDBNull(Rd1.Fields("mt").Value) Then
                        debit = debit + 0
                    Else
                        ' This format pattern has one more digit placeholder than the others,
                        ' which changes nothing about the two-decimal rounding.
                        debit = debit + CDbl(Format(Rd1.Fields("mt").Value, "##########0.00"))
                    End If
                    Rd1.MoveNext()
                Loop

            End If
            Rd1.Close()
            Namt = 0
            ' Only credit is subtracted; the opening balance, debits, document totals and every
            ' account-code extra are added. With Bt 1000, debit 300 and credit 200 and nothing
            ' else, the result is 1100.
            Namt = debit + salecredit + PurCHAVAL + PurVal + SAEXTVAL + Bt - credit + advcredit + SalVal + SALExtVal + AmtNM + PurExtVal
            ReturnBalance_ADO = Namt
            ' The connection is closed only on this path.
            CnnTmp.Close()
        End If
    End Function
End Module
