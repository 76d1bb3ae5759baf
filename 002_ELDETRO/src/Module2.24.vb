' Builds a party ledger for one party code over a date range and writes it into the grid and
' labels of the form passed in. It first opens the company, party, header and parameter tables. It
' then loads the period's sale, purchase, wholesale, transfer, credit, debit and voucher-detail
' rows into recordsets, each sorted by date. Next it writes an opening-balance row and walks the
' range one day at a time, scanning cloned copies of those recordsets for entries on that day and
' keeping one running balance. The ByRef opcl2 carries a closing balance in and out, so
' consecutive calls can check that one period's opening matches the previous period's closing. It
' ends with a totals row, closes the connection and writes a user-log entry.
Partial Module Module2
    ''' <summary>
    ''' PC is the party code whose ledger is built, and cdt1 and cdt2 bound the range inclusively.
    ''' opcl2 is read when the opening balance is colour-checked and is overwritten with the
    ''' unsigned closing balance at the end. myform must expose Text, Label3 and MSHFlexGrid1.
    ''' </summary>
    Public Sub MRV_V4Ledger(ByRef myform As Object, ByVal constring As String, ByVal cdt1 As Date, ByVal cdt2 As Date, ByRef PC As Integer, ByRef opcl2 As Double)
        ' With Resume Next, a failing statement (a missing field, an empty recordset, a failed
        ' query) does not stop the routine. Execution simply continues with the next statement, so
        ' a later cell may be left blank or keep an earlier value.
        On Error Resume Next

        ' A single connection serves every query in the routine and is closed only after the
        ' totals row is written.
        Dim partycon As New ADODB.Connection
        partycon.Open(constring)
        Dim afycode As New ADODB.Recordset
        Dim rsaccount As New ADODB.Recordset
        Dim achcode, pcfield, fstrpnam, pnam, pcoll As String
        Dim cdt As Date
        Dim rssale As New ADODB.Recordset
        Dim rsplist2 As New ADODB.Recordset
        Dim rsmoney As New ADODB.Recordset
        Dim rsvoucher As New ADODB.Recordset
        Dim rsjournal As New ADODB.Recordset
        Dim rswholesale As New ADODB.Recordset
        Dim rscredit As New ADODB.Recordset
        Dim rsjournaldetail As New ADODB.Recordset
        Dim rsmjournaldetail As New ADODB.Recordset
        Dim rsfooterdetail As New ADODB.Recordset
        Dim rsmoneydetail As New ADODB.Recordset
        Dim rsvoucherdetail As New ADODB.Recordset
        Dim rstrfr As New ADODB.Recordset
        Dim rsdebit As New ADODB.Recordset
        Dim rstrfi As New ADODB.Recordset
        Dim rsWcompany As New ADODB.Recordset
        Dim rsparameter As New ADODB.Recordset
        Dim rstable, rsdetail, rspinfo As New ADODB.Recordset
        Dim i, pl, fl, paccounttype, billindi As Integer
        Dim remark, vcode As String
        Dim totdebit, totcredit As Double
        Dim cashdisamt, ipcl, j, k As Integer
        Dim trfincount, creditcount, debitcount, moneycount, vouchercount, journalcount As Integer
        Dim syearFromDate As Date
        Dim totamt As Double
        JK_CloseProgressbar()
        ' The progress bar is closed first so that a bar left over from an earlier call cannot
        ' stack with this one.
        JK_ShowProgressbar("Ledger ", "Preparing...Plz Wait...", myform, 0, 0, "", False)
        If rsWcompany.State = 1 Then rsWcompany.Close()

        rsWcompany = Nothing
        rsWcompany = New ADODB.Recordset
        achcode = "select * from Company"
        ' Only the current record's yearfrom is read later, which is the start date used for the
        ' opening balance.
        rsWcompany.Open(achcode, partycon, 3, -1)

        If rspinfo.State = 1 Then
            rspinfo.Close()
        End If
        rspinfo = Nothing
        rspinfo = New ADODB.Recordset
        achcode = "select * from party"
        rspinfo.Open(achcode, partycon, 3, -1)

        If rsmoney.State = 1 Then rsmoney.Close()
        rsmoney = Nothing
        rsmoney = New ADODB.Recordset
        achcode = "select * from [money]"
        rsmoney.Open(achcode, partycon, 3, -1)

        If rsvoucher.State = 1 Then rsvoucher.Close()
        rsvoucher = Nothing
        rsvoucher = New ADODB.Recordset
        achcode = "select * from voucher"
        rsvoucher.Open(achcode, partycon, 3, -1)

        If rsjournal.State = 1 Then rsjournal.Close()
        rsjournal = Nothing
        rsjournal = New ADODB.Recordset
        achcode = "select * from journal"
        rsjournal.Open(achcode, partycon, 3, -1)

        If rsparameter.State = 1 Then rsparameter.Close()
        rsparameter = Nothing
        rsparameter = New ADODB.Recordset
        achcode = "select * from parameter"
        rsparameter.Open(achcode, partycon, 3, -1)


        totdebit = 0
        totcredit = 0
        ' JK_ReSetProgressbar is polled between stages. When it returns True the routine exits at
        ' once, before any totals are written.
        If JK_ReSetProgressbar("Ledger ", "Preparing...Plz Wait...", 0, 0, "", -1) Then Exit Sub


        Dim rsmoneydetail2 As New ADODB.Recordset
        Dim rsvoucherdetail2 As New ADODB.Recordset
        Dim rsacname As New ADODB.Recordset
        Dim rsjournaldetail2 As New ADODB.Recordset
        Dim rsmjournaldetail2 As New ADODB.Recordset
        Dim f1() As String
        ReDim f1(7)
        If rspinfo.State = 1 Then
            rspinfo.Close()
        End If
        rspinfo = Nothing
        rspinfo = New ADODB.Recordset
        ' This reuses rspinfo for a lookup of the one requested party. That party's name heads the
        ' report, and an empty result aborts with a message.
        achcode = "select * from party where pcode=" & PC
        rspinfo.Open(achcode, partycon, 3, -1)
        If rspinfo.RecordCount > 0 Then
            fstrpnam = rspinfo!pname
            paccounttype = rspinfo!accounttype
        Else
            MsgBox("party Not Found")
            Exit Sub
        End If


        ' The opening balance covers the period from the year's start date up to the day before
        ' cdt1. This lets the ledger begin with everything posted before the range.
        syearFromDate = rsWcompany!yearfrom
        Dim CaldiscountAmt As Double
        ' The result is treated as signed, with positive shown as Dr. and negative as Cr. The same
        ' variable then serves as the running balance for every row that follows.
        CaldiscountAmt = MRV_ReturnDiscountBalance(constring, PC, syearFromDate, cdt1.AddDays(-1), Nothing, Nothing)


        ipcl = 0
        'ledger start
        'sale



        If rssale.State = 1 Then rssale.Close()
        rssale = Nothing
        rssale = New ADODB.Recordset
        ' The Mid calls reorder the date text, taking characters 4–5, then 1–2, then 7–10. A value
        ' rendered as dd/MM/yyyy therefore becomes an MM-dd-yyyy literal between # signs. Every
        ' range query below relies on this same rebuild.
        rssale.Open("select sale.* from  sale where invdate between #" & Mid(cdt1, 4, 2) & "-" & Mid(cdt1, 1, 2) & "-" & Mid(cdt1, 7, 4) & "# and #" & Mid(cdt2, 4, 2) & "-" & Mid(cdt2, 1, 2) & "-" & Mid(cdt2, 7, 4) & "# order by [invdate],autoinc", partycon, 3, -1)
        ' This walks the rows once to tally them, then MoveFirst rewinds the recordset so later
        ' clones start from the first record. The same pattern repeats for each source below.
        If rssale.RecordCount > 0 Then
            rssale.MoveFirst()
            Do While rssale.EOF = False
                ipcl = ipcl + 1
                rssale.MoveNext()
            Loop
        End If
        If rssale.RecordCount > 0 Then rssale.MoveFirst()

        'purchase
        If rsplist2.State = 1 Then rsplist2.Close()
        rsplist2 = Nothing
        rsplist2 = New ADODB.Recordset
        ' Purchases are filtered on sdate and sorted by the numeric value of sno, so that a number
        ' such as 10 sorts after 9.
        rsplist2.Open("select purchase.* from  purchase where sdate between #" & Mid(cdt1, 4, 2) & "-" & Mid(cdt1, 1, 2) & "-" & Mid(cdt1, 7, 4) & "# and #" & Mid(cdt2, 4, 2) & "-" & Mid(cdt2, 1, 2) & "-" & Mid(cdt2, 7, 4) & "# order by [sdate],val(sno)", partycon, 3, -1)
        If rsplist2.RecordCount > 0 Then
            rsplist2.MoveFirst()
            Do While rsplist2.EOF = False
                billindi = billindi + 1
                rsplist2.MoveNext()
            Loop
        End If
        If rsplist2.RecordCount > 0 Then rsplist2.MoveFirst()

        'wholesale
        ipcl = 0
        If rswholesale.State = 1 Then rswholesale.Close()
        rswholesale = Nothing
        rswholesale = New ADODB.Recordset
        rswholesale.Open("select wholesale.* from  wholesale where invdate between #" & Mid(cdt1, 4, 2) & "-" & Mid(cdt1, 1, 2) & "-" & Mid(cdt1, 7, 4) & "# and #" & Mid(cdt2, 4, 2) & "-" & Mid(cdt2, 1, 2) & "-" & Mid(cdt2, 7, 4) & "# order by [invdate],[invno]", partycon, 3, -1)
        If rswholesale.RecordCount > 0 Then
            rswholesale.MoveFirst()
            Do While rswholesale.EOF = False
                ipcl = ipcl + 1
                rswholesale.MoveNext()
            Loop
        End If
        If rswholesale.RecordCount > 0 Then rswholesale.MoveFirst()


        'transfer out start
        cashdisamt = 0
        If rstrfr.State = 1 Then rstrfr.Close()
        rstrfr = Nothing
        rstrfr = New ADODB.Recordset
        ' Only transfer-out rows flagged postinginaccount are loaded. The transfer-in, credit and
        ' debit queries apply the same flag.
        rstrfr.Open("select transferout.* from  transferout where invdate between #" & Mid(cdt1, 4, 2) & "-" & Mid(cdt1, 1, 2) & "-" & Mid(cdt1, 7, 4) & "# and #" & Mid(cdt2, 4, 2) & "-" & Mid(cdt2, 1, 2) & "-" & Mid(cdt2, 7, 4) & "# and postinginaccount = true Order by [invdate],autoinc", partycon, 3, -1)
        If rstrfr.RecordCount > 0 Then
            rstrfr.MoveFirst()
            Do While rstrfr.EOF = False
                ipcl = ipcl + 1
                rstrfr.MoveNext()
            Loop
        End If
        If rstrfr.RecordCount > 0 Then rstrfr.MoveFirst()
        'transfer out end

        'transfer in start
        trfincount = 0
        If rstrfi.State = 1 Then rstrfi.Close()
        rstrfi = Nothing
        rstrfi = New ADODB.Recordset
        rstrfi.Open("select transferin.* from  transferin where sdate between #" & Mid(cdt1, 4, 2) & "-" & Mid(cdt1, 1, 2) & "-" & Mid(cdt1, 7, 4) & "# and #" & Mid(cdt2, 4, 2) & "-" & Mid(cdt2, 1, 2) & "-" & Mid(cdt2, 7, 4) & "# and postinginaccount = true Order by [sdate],val(sno)", partycon, 3, -1)
        If rstrfi.RecordCount > 0 Then
            rstrfi.MoveFirst()
            Do While rstrfi.EOF = False
                trfincount = trfincount + 1
                rstrfi.MoveNext()
            Loop
        End If
        If rstrfi.RecordCount > 0 Then rstrfi.MoveFirst()
        'transfer in end

        If JK_ReSetProgressbar("Ledger ", "Preparing...Plz Wait...", 0, 0, "", -1) Then Exit Sub

        creditcount = 0
        If rscredit.State = 1 Then rscredit.Close()
        rscredit = Nothing
        rscredit = New ADODB.Recordset
        ' Credit rows are read by creditdate and ordered numerically by creditno.
        rscredit.Open("select credit.* from  credit where creditdate between #" & Mid(cdt1, 4, 2) & "-" & Mid(cdt1, 1, 2) & "-" & Mid(cdt1, 7, 4) & "# and #" & Mid(cdt2, 4, 2) & "-" & Mid(cdt2, 1, 2) & "-" & Mid(cdt2, 7, 4) & "# and postinginaccount = true order by [creditdate],val(creditno)", partycon, 3, -1)
        If rscredit.RecordCount > 0 Then
            rscredit.MoveFirst()
            Do While rscredit.EOF = False
                creditcount = creditcount + 1
                rscredit.MoveNext()
            Loop
        End If
        If rscredit.RecordCount > 0 Then rscredit.MoveFirst()
        debitcount = 0


        If rsdebit.State = 1 Then rsdebit.Close()
        rsdebit = Nothing
        rsdebit = New ADODB.Recordset
        ' The debit table uses the same creditdate and creditno column names as the credit table.
        rsdebit.Open("select debit.* from  debit where creditdate between #" & Mid(cdt1, 4, 2) & "-" & Mid(cdt1, 1, 2) & "-" & Mid(cdt1, 7, 4) & "# and #" & Mid(cdt2, 4, 2) & "-" & Mid(cdt2, 1, 2) & "-" & Mid(cdt2, 7, 4) & "# and postinginaccount = true order by [creditdate],val(creditno)", partycon, 3, -1)
        If rsdebit.RecordCount > 0 Then
            rsdebit.MoveFirst()
            Do While rsdebit.EOF = False
                debitcount = debitcount + 1
                rsdebit.MoveNext()
            Loop
        End If
        If rsdebit.RecordCount > 0 Then rsdebit.MoveFirst()

        moneycount = 0
        If rsmoneydetail.State = 1 Then rsmoneydetail.Close()
        rsmoneydetail = Nothing
        rsmoneydetail = New ADODB.Recordset
        ' Money detail is restricted directly to this party's rows, since each detail row carries
        ' its own pcode.
        rsmoneydetail.Open("select moneydetail.* from  moneydetail where mdate between #" & Mid(cdt1, 4, 2) & "-" & Mid(cdt1, 1, 2) & "-" & Mid(cdt1, 7, 4) & "# and #" & Mid(cdt2, 4, 2) & "-" & Mid(cdt2, 1, 2) & "-" & Mid(cdt2, 7, 4) & "# and pcode = " & LTrim(Str(PC)) & " order by [mdate],val(mno)", partycon, 3, -1)
        If rsmoneydetail.RecordCount > 0 Then
            rsmoneydetail.MoveFirst()
            Do While rsmoneydetail.EOF = False
                moneycount = moneycount + 1
                rsmoneydetail.MoveNext()
            Loop
        End If

        vouchercount = 0
        If rsvoucherdetail.State = 1 Then rsvoucherdetail.Close()
        rsvoucherdetail = Nothing
        rsvoucherdetail = New ADODB.Recordset
        ' The inner subquery finds the voucher numbers that touch this party. The middle subquery
        ' keeps those whose header date falls in range. All detail lines of those vouchers are
        ' then loaded, and the day loop filters them back to pcode = PC.
        rsvoucherdetail.Open("select voucherdetail.* from  voucherdetail where mno in (select voucher.mno from  voucher where mno in (select voucherdetail.mno from  voucherdetail where pcode = " & LTrim(Str(PC)) & ") and  mdate between #" & Mid(cdt1, 4, 2) & "-" & Mid(cdt1, 1, 2) & "-" & Mid(cdt1, 7, 4) & "# and #" & Mid(cdt2, 4, 2) & "-" & Mid(cdt2, 1, 2) & "-" & Mid(cdt2, 7, 4) & "#) order by [mdate],val(mno)", partycon, 3, -1)
        If rsvoucherdetail.RecordCount > 0 Then
            rsvoucherdetail.MoveFirst()
            Do While rsvoucherdetail.EOF = False
                vouchercount = vouchercount + 1
                rsvoucherdetail.MoveNext()
            Loop
        End If

        If JK_ReSetProgressbar("Ledger ", "Preparing...Plz Wait...", 0, 0, "", -1) Then Exit Sub
        journalcount = 0
        If rsjournaldetail.State = 1 Then rsjournaldetail.Close()
        rsjournaldetail = Nothing
        rsjournaldetail = New ADODB.Recordset
        ' The journal detail query has the same three-level shape as the voucher query above.
        rsjournaldetail.Open("select journaldetail.* from  journaldetail where mno in (select journal.mno from  journal where mno in (select journaldetail.mno from  journaldetail where pcode = " & LTrim(Str(PC)) & ") and  mdate between #" & Mid(cdt1, 4, 2) & "-" & Mid(cdt1, 1, 2) & "-" & Mid(cdt1, 7, 4) & "# and #" & Mid(cdt2, 4, 2) & "-" & Mid(cdt2, 1, 2) & "-" & Mid(cdt2, 7, 4) & "#) order by [mdate],val(mno)", partycon, 3, -1)
        If rsjournaldetail.RecordCount > 0 Then
            rsjournaldetail.MoveFirst()
            Do While rsjournaldetail.EOF = False
                vouchercount = vouchercount + 1
                rsjournaldetail.MoveNext()
            Loop
        End If
        If rsfooterdetail.State = 1 Then rsfooterdetail.Close()
        rsfooterdetail = Nothing
        rsfooterdetail = New ADODB.Recordset
        ' Footer detail carries its own mdate and pcode, so the date filter sits on the detail
        ' rows rather than on a header table.
        rsfooterdetail.Open("select footerdetail.* from  footerdetail where mno in (select footerdetail.mno from  footerdetail where pcode = " & LTrim(Str(PC)) & " and  mdate between #" & Mid(cdt1, 4, 2) & "-" & Mid(cdt1, 1, 2) & "-" & Mid(cdt1, 7, 4) & "# and #" & Mid(cdt2, 4, 2) & "-" & Mid(cdt2, 1, 2) & "-" & Mid(cdt2, 7, 4) & "#) order by [mdate],val(mno)", partycon, 3, -1)

        If rsfooterdetail.RecordCount > 0 Then rsfooterdetail.MoveFirst()
        'journal
        If rsmjournaldetail.State = 1 Then rsmjournaldetail.Close()
        rsmjournaldetail = Nothing
        rsmjournaldetail = New ADODB.Recordset
        ' The mjournal detail query has the same shape as the voucher and journal queries, but
        ' draws on its own header table.
        rsmjournaldetail.Open("select mjournaldetail.* from  mjournaldetail where mno in (select mjournal.mno from  mjournal where mno in (select mjournaldetail.mno from  mjournaldetail where pcode = " & LTrim(Str(PC)) & ") and  mdate between #" & Mid(cdt1, 4, 2) & "-" & Mid(cdt1, 1, 2) & "-" & Mid(cdt1, 7, 4) & "# and #" & Mid(cdt2, 4, 2) & "-" & Mid(cdt2, 1, 2) & "-" & Mid(cdt2, 7, 4) & "#) order by [mdate],val(mno)", partycon, 3, -1)

        If rsmjournaldetail.RecordCount > 0 Then rsmjournaldetail.MoveFirst()
        myform.Text = "LEDGER"
        ' The heading shows the trimmed party name and both dates in long-date form. Its first 200
        ' characters are later written to the user log.
        myform.Label3.Text = "LEDGER -  " & LTrim(RTrim(fstrpnam)) & " From: " & Format(cdt1, "long date") & Space(5) & " To: " & Format(cdt2, "long date")
        f1(1) = "Date"
        f1(2) = "Particulars"
        f1(3) = "No."
        f1(4) = "Debit Amt."
        f1(5) = "Credit Amt."
        f1(6) = "Balance"
        f1(7) = "Narration"
        ' Each grid column i gets the header text f1(i + 1), because f1 is filled from index 1.
        ' Its fixed width of 1500 is overridden just below.
        For i = 0 To 6
            myform.MSHFlexGrid1.set_ColWidth(i, 1500)
            myform.MSHFlexGrid1.set_TextMatrix(0, i, f1(i + 1))
        Next i
        myform.MSHFlexGrid1.set_ColAlignment(0, 1)
        myform.MSHFlexGrid1.set_ColAlignment(1, 1)
        myform.MSHFlexGrid1.set_ColAlignment(2, 1)
        myform.MSHFlexGrid1.set_ColAlignment(3, 7)
        myform.MSHFlexGrid1.set_ColAlignment(4, 7)
        myform.MSHFlexGrid1.set_ColAlignment(5, 7)
        myform.MSHFlexGrid1.set_ColAlignment(6, 1)


        ' Column 1 holds the party name with the gross amount, and column 6 holds the narration,
        ' so both are widened.
        myform.MSHFlexGrid1.set_ColWidth(0, 1500)
        myform.MSHFlexGrid1.set_ColWidth(1, 3500)
        myform.MSHFlexGrid1.set_ColWidth(2, 1500)
        myform.MSHFlexGrid1.set_ColWidth(3, 1500)
        myform.MSHFlexGrid1.set_ColWidth(4, 1500)
        myform.MSHFlexGrid1.set_ColWidth(5, 2000)
        myform.MSHFlexGrid1.set_ColWidth(6, 3000)


        ' cdt is the day cursor for the main loop, stepped one day at a time from cdt1 through
        ' cdt2.
        cdt = cdt1
        fl = 0
        ' pl is the row index to write next. Adding a row here gives the opening balance its own
        ' row at the previous end of the grid.
        pl = myform.MSHFlexGrid1.rows
        myform.MSHFlexGrid1.rows = myform.MSHFlexGrid1.rows + 1
        myform.MSHFlexGrid1.set_TextMatrix(pl, 1, "Op. Bal. :")
        ' A zero opening balance writes no amount, leaving only the "Op. Bal. :" label.
        If CaldiscountAmt > 0 Then
            ' The check runs only once the grid already holds more than five rows, meaning an
            ' earlier ledger sits above this one in the same grid.
            If pl > 5 Then
                ' The cell turns green when this opening equals the caller's previous closing
                ' value, and light coral otherwise. For example, an incoming opcl2 of 150 with an
                ' opening of 150 Dr. turns green.
                If opcl2 <> CaldiscountAmt Then
                    myform.MSHFlexGrid1.row = pl
                    myform.MSHFlexGrid1.col = 5
                    myform.MSHFlexGrid1.CellBackcolor = Color.LightCoral
                Else
                    myform.MSHFlexGrid1.row = pl
                    myform.MSHFlexGrid1.col = 5
                    myform.MSHFlexGrid1.CellBackcolor = Color.Green
                End If
            End If

            myform.MSHFlexGrid1.set_TextMatrix(pl, 5, Format(CaldiscountAmt, "########0.00") + " Dr.")
        ElseIf CaldiscountAmt < 0 Then
            ' For a credit opening, opcl2 holds an unsigned value, so the balance is negated
            ' before comparing. An opening of −150 therefore matches an opcl2 of 150.
            If pl > 5 Then
                If opcl2 <> CaldiscountAmt * -1 Then
                    myform.MSHFlexGrid1.row = pl
                    myform.MSHFlexGrid1.col = 5
                    myform.MSHFlexGrid1.CellBackcolor = Color.LightCoral
                Else
                    myform.MSHFlexGrid1.row = pl
                    myform.MSHFlexGrid1.col = 5
                    myform.MSHFlexGrid1.CellBackcolor = Color.Green
                End If
            End If

            myform.MSHFlexGrid1.set_TextMatrix(pl, 5, Format(CaldiscountAmt * -1, "########0.00") + " Cr.")

        End If
        ' The grid is kept one row ahead of pl. Each entry below adds a row and then writes at pl,
        ' so the row at pl always exists before it is filled.
        pl = myform.MSHFlexGrid1.rows
        myform.MSHFlexGrid1.rows = myform.MSHFlexGrid1.rows + 1
        'cash discount start
        Do While cdt <= cdt2
            ' For each day, the sources are scanned in a fixed order: purchase and transfer-in,
            ' then sale, wholesale and transfer-out, then credit, then money, journal, voucher,
            ' footer and mjournal. Rows within one day follow this order, not entry time.
            If JK_ReSetProgressbar("Ledger ", "Preparing...Plz Wait...", 0, 0, "", -1) Then Exit Sub
            If rspinfo.RecordCount > 0 Then rspinfo.MoveFirst()
            If rsjournaldetail2.State = 1 Then rsjournaldetail2.Close()
            rsjournaldetail2 = Nothing
            rsjournaldetail2 = New ADODB.Recordset
            pcoll = " "
            pcfield = " "
            j = 1
            ' The first pass covers purchase (j = 1) and transfer-in (j = 2). Both use sdate and
            ' sno, and both are shown as "By" entries.
            Do
                If rsjournaldetail2.State = 1 Then rsjournaldetail2.Close()
                rsjournaldetail2 = Nothing
                rsjournaldetail2 = New ADODB.Recordset
                If j = 1 Then
                    ' Cloning gives an independent cursor over the already-loaded rows. Every day
                    ' can rescan from the first record without moving the original recordsets.
                    rsjournaldetail2 = rsplist2.Clone(-1)
                    pcoll = "purchasedetail"
                    pcfield = "PUR-"
                ElseIf j = 2 Then
                    rsjournaldetail2 = rstrfi.Clone(-1)
                    pcoll = "transferindetail"
                    ' The transfer-in prefix comes from the tinreportword parameter field plus a
                    ' dash.
                    pcfield = rsparameter.Fields("tinreportword").Value + "-"
                End If
                If rsjournaldetail2.State = 1 Then
                    If rsjournaldetail2.RecordCount > 0 Then rsjournaldetail2.MoveFirst()
                    Do While rsjournaldetail2.EOF = False
                        ' Only rows whose date equals the current day are shown. The outer loop's
                        ' day order combined with this filter yields a date-ordered ledger.
                        If CDate(rsjournaldetail2.Fields("sdate").Value) = cdt Then
                            ' When PC is 9, the amount column read is cashdiscountamount. The
                            ' sale, wholesale and transfer-out pass reads cashdiscount, and the
                            ' credit pass reads cashdiscountamt.
                            If PC = 9 Then
                                pnam = "cashdiscountamount"
                            End If
                            totamt = Format(rsjournaldetail2.Fields(pnam).Value, "########0.00")
                            ' Rows with a zero amount produce no ledger line.
                            If totamt <> 0 Then
                                myform.MSHFlexGrid1.Rows = myform.MSHFlexGrid1.Rows + 1
                                myform.MSHFlexGrid1.set_TextMatrix(pl, 0, Format(cdt, "dd/MM/yyyy"))
                                If rspinfo.State = 1 Then rspinfo.Close()
                                rspinfo = Nothing
                                rspinfo = New ADODB.Recordset
                                ' The document's own party is looked up so its name can appear in
                                ' Particulars, followed by the gross amount in parentheses.
                                achcode = "select * from party where pcode=" & rsjournaldetail2.Fields("pcode").Value
                                rspinfo.Open(achcode, partycon, 3, -1)
                                If rspinfo.RecordCount > 0 Then
                                    myform.MSHFlexGrid1.set_TextMatrix(pl, 1, "By - " & LTrim(rspinfo!pname) & "  (" & Format(rsjournaldetail2.Fields("gross").Value, "########0.00") & ")")
                                End If
                                ' The No. column joins the source prefix to the trimmed sno, for
                                ' example "PUR-" followed by the number.
                                myform.MSHFlexGrid1.set_TextMatrix(pl, 2, pcfield + LTrim(rsjournaldetail2.Fields("sno").Value))
                                If PC = 9 Then

                                    ' A positive purchase or transfer-in amount goes to column 4
                                    ' and lowers the balance. A negative amount is flipped into
                                    ' column 3 and raises it. For example, 100 Dr. with a 30 entry
                                    ' becomes 70 Dr.
                                    If totamt > 0 Then
                                        myform.MSHFlexGrid1.set_TextMatrix(pl, 4, Format(totamt, "##########0.00"))
                                        totdebit = totdebit + Format(Val(totamt), "#########0.00")
                                        CaldiscountAmt = CaldiscountAmt - Format(Val(totamt), "#########0.00")
                                    Else
                                        myform.MSHFlexGrid1.set_TextMatrix(pl, 3, Format(totamt * -1, "#########0.00"))
                                        totcredit = totcredit + Format((Val(totamt) * -1), "#########0.00")
                                        CaldiscountAmt = CaldiscountAmt + Format((Val(totamt) * -1), "#########0.00")
                                    End If
                                End If
                                ' Balances greater than zero show as Dr. Zero and negative
                                ' balances show their absolute value as Cr., so a zero balance
                                ' reads "0.00 Cr.".
                                If CaldiscountAmt > 0 Then
                                    myform.MSHFlexGrid1.set_TextMatrix(pl, 5, Format(Val(CaldiscountAmt), "########0.00") + " Dr.")
                                Else
                                    myform.MSHFlexGrid1.set_TextMatrix(pl, 5, Format(Val(CaldiscountAmt * -1), "########0.00") + " Cr.")
                                End If
                                ' The source row's own remarks fill the Narration column.
                                myform.MSHFlexGrid1.set_TextMatrix(pl, 6, rsjournaldetail2.Fields("remarks").Value)
                                pl = pl + 1
                            End If
                        End If
                        rsjournaldetail2.MoveNext()
                    Loop
                End If
                j = j + 1
            Loop While j <= 2
            ' The second pass covers sale, wholesale and transfer-out, keyed on invdate and invno,
            ' and shown as "To" entries.
            If rsjournaldetail2.State = 1 Then rsjournaldetail2.Close()
            rsjournaldetail2 = Nothing
            rsjournaldetail2 = New ADODB.Recordset
            pcoll = " "
            pcfield = " "
            k = 1
            Do
                If rsjournaldetail2.State = 1 Then rsjournaldetail2.Close()
                rsjournaldetail2 = Nothing
                rsjournaldetail2 = New ADODB.Recordset
                If k = 1 Then
                    ' Sales use the fixed prefix SALE- and wholesale uses WHL-. Transfer-out takes
                    ' its prefix from the toutreportword parameter.
                    rsjournaldetail2 = rssale.Clone(-1)
                    pcoll = "saledetail"
                    pcfield = "SALE-"
                ElseIf k = 2 Then
                    rsjournaldetail2 = rswholesale.Clone(-1)
                    pcoll = "wholesaledetail"
                    pcfield = "WHL-"
                ElseIf k = 3 Then
                    rsjournaldetail2 = rstrfr.Clone(-1)
                    pcoll = "transferoutdetail"
                    pcfield = rsparameter.Fields("toutreportword").Value + "-"
                End If
                If rsjournaldetail2.State = 1 Then
                    If rsjournaldetail2.RecordCount > 0 Then rsjournaldetail2.MoveFirst()
                    Do While rsjournaldetail2.EOF = False
                        ' The date comparison is the same as in the first pass, but against
                        ' invdate.
                        If CDate(rsjournaldetail2.Fields("invdate").Value) = cdt Then
                            If PC = 9 Then
                                pnam = "cashdiscount"
                            End If
                            totamt = Format(rsjournaldetail2.Fields(pnam).Value, "########0.00")
                            If totamt <> 0 Then
                                myform.MSHFlexGrid1.Rows = myform.MSHFlexGrid1.Rows + 1
                                myform.MSHFlexGrid1.set_TextMatrix(pl, 0, Format(cdt, "dd/MM/yyyy"))
                                If rspinfo.State = 1 Then rspinfo.Close()
                                rspinfo = Nothing
                                rspinfo = New ADODB.Recordset
                                achcode = "select * from party where pcode=" & rsjournaldetail2.Fields("pcode").Value
                                rspinfo.Open(achcode, partycon, 3, -1)
                                If rspinfo.RecordCount > 0 Then
                                    ' The party name and gross amount are shown as in the first
                                    ' pass, prefixed "To -".
                                    myform.MSHFlexGrid1.set_TextMatrix(pl, 1, "To - " & LTrim(rspinfo!pname) & "  (" & Format(rsjournaldetail2.Fields("gross").Value, "########0.00") & ")")
                                End If
                                myform.MSHFlexGrid1.set_TextMatrix(pl, 2, pcfield + LTrim(rsjournaldetail2.Fields("invno").Value))
                                If PC = 9 Then

                                    ' The sign rule is the mirror of purchases. A positive amount
                                    ' goes to column 3 and raises the balance. For example, 70 Dr.
                                    ' with a sale entry of 20 becomes 90 Dr. The opposite column
                                    ' is cleared explicitly.
                                    If totamt > 0 Then
                                        myform.MSHFlexGrid1.set_TextMatrix(pl, 3, Format(totamt, "##########0.00"))
                                        totcredit = totcredit + Format(Val(totamt), "#########0.00")
                                        CaldiscountAmt = CaldiscountAmt + Format(Val(totamt), "#########0.00")
                                        myform.MSHFlexGrid1.set_TextMatrix(pl, 4, "")
                                    Else
                                        myform.MSHFlexGrid1.set_TextMatrix(pl, 4, Format(Val(totamt) * -1, "#########0.00"))
                                        totdebit = totdebit + Format((totamt * -1), "#########0.00")
                                        CaldiscountAmt = CaldiscountAmt - Format((Val(totamt) * -1), "##########0.00")
                                        myform.MSHFlexGrid1.set_TextMatrix(pl, 3, "")
                                    End If
                                End If
                                If CaldiscountAmt > 0 Then
                                    myform.MSHFlexGrid1.set_TextMatrix(pl, 5, Format(Val(CaldiscountAmt), "########0.00") + " Dr.")
                                Else
                                    myform.MSHFlexGrid1.set_TextMatrix(pl, 5, Format(Val(CaldiscountAmt * -1), "########0.00") + " Cr.")
                                End If
                                myform.MSHFlexGrid1.set_TextMatrix(pl, 6, rsjournaldetail2.Fields("remarks").Value)

                                pl = pl + 1
                            End If

                        End If
                        rsjournaldetail2.MoveNext()
                    Loop
                End If

                k = k + 1
            Loop While k <= 3
            'credit
            If rscredit.State = 1 Then
                ' Credit notes are scanned straight from rscredit rather than from a clone, so
                ' MoveFirst rewinds it for each day.
                If rscredit.RecordCount > 0 Then rscredit.MoveFirst()
                Do While rscredit.EOF = False
                    If CDate(rscredit.Fields("creditdate").Value) = cdt Then
                        If PC = 9 Then
                            ' For credit notes the amount field is cashdiscountamt, and the No.
                            ' column uses the prefix CDT-.
                            pnam = "cashdiscountamt"
                        End If
                        totamt = Format(rscredit.Fields(pnam).Value, "########0.00")
                        If totamt <> 0 Then
                            myform.MSHFlexGrid1.Rows = myform.MSHFlexGrid1.Rows + 1
                            myform.MSHFlexGrid1.set_TextMatrix(pl, 0, Format(cdt, "dd/MM/yyyy"))
                            If rspinfo.State = 1 Then rspinfo.Close()
                            rspinfo = Nothing
                            rspinfo = New ADODB.Recordset
                            achcode = "select * from party where pcode=" & rscredit.Fields("pcode").Value
                            rspinfo.Open(achcode, partycon, 3, -1)
                            If rspinfo.RecordCount > 0 Then
                                ' The party name and gross amount appear as in the purchase pass,
                                ' prefixed "By -".
                                myform.MSHFlexGrid1.set_TextMatrix(pl, 1, "By - " & LTrim(rspinfo!pname) & "  (" & Format(rscredit.Fields("gross").Value, "########0.00") & ")")
                            End If
                            myform.MSHFlexGrid1.set_TextMatrix(pl, 2, "CDT-" + LTrim(rscredit.Fields("creditno").Value))
                            If PC = 9 Then

                                ' The placement matches purchases: positive amounts go to column 4
                                ' and reduce the balance, and negative amounts go to column 3 and
                                ' increase it.
                                If totamt > 0 Then
                                    myform.MSHFlexGrid1.set_TextMatrix(pl, 4, Format(totamt, "#########0.00"))
                                    totdebit = totdebit + Format(totamt, "#########0.00")
                                    CaldiscountAmt = CaldiscountAmt - Format(totamt, "##########0.00")
                                Else
                                    myform.MSHFlexGrid1.set_TextMatrix(pl, 3, Format(totamt * -1, "##########0.00"))
                                    totcredit = totcredit + Format((totamt * -1), "##########0.00")
                                    CaldiscountAmt = CaldiscountAmt + Format((totamt * -1), "#########0.00")
                                End If
                            End If
                            If CaldiscountAmt > 0 Then
                                myform.MSHFlexGrid1.set_TextMatrix(pl, 5, Format(CaldiscountAmt, "########0.00") + " Dr.")
                            Else
                                myform.MSHFlexGrid1.set_TextMatrix(pl, 5, Format(CaldiscountAmt * -1, "########0.00") + " Cr.")
                            End If
                            myform.MSHFlexGrid1.set_TextMatrix(pl, 6, rscredit.Fields("remarks").Value)
                            pl = pl + 1
                        End If

                    End If
                    rscredit.MoveNext()
                Loop
            End If


            If rsjournaldetail2.State = 1 Then rsjournaldetail2.Close()
            rsjournaldetail2 = Nothing
            rsjournaldetail2 = New ADODB.Recordset
            pcoll = " "
            pcfield = " "
            remark = " "
            ' The third pass covers the double-entry tables. It scans money (j = 1), journal (2),
            ' voucher (3), footer (4) and mjournal (5), keeping only lines for this party dated on
            ' the current day.
            j = 1
            Do

                If rsjournaldetail2.State = 1 Then rsjournaldetail2.Close()
                rsjournaldetail2 = Nothing
                rsjournaldetail2 = New ADODB.Recordset
                ' remark names the header table later queried for narration. pcoll names the
                ' detail table searched for the opposite side of the entry.
                If j = 1 Then
                    rsjournaldetail2 = rsmoneydetail.Clone(-1)
                    rsacname = rsmoney.Clone(-1)
                    pcoll = "moneydetail"
                    remark = "[Money]"
                    pcfield = "MRT-"
                ElseIf j = 2 Then
                    rsjournaldetail2 = rsjournaldetail.Clone(-1)
                    rsacname = rsjournal.Clone(-1)
                    pcoll = "journaldetail"
                    remark = "Journal"
                    pcfield = "JRL-"
                ElseIf j = 3 Then
                    rsjournaldetail2 = rsvoucherdetail.Clone(-1)
                    rsacname = rsvoucher.Clone(-1)
                    pcoll = "voucherdetail"
                    remark = "Voucher"
                    pcfield = "VHR-"
                ElseIf j = 4 Then
                    ' Footer rows have no header table, so rsacname is closed. Their narration
                    ' comes from the detail row itself.
                    rsjournaldetail2 = rsfooterdetail.Clone(-1)
                    If rsacname.State = 1 Then rsacname.Close()
                    pcoll = "footerdetail"
                    remark = ""
                    pcfield = ""
                ElseIf j = 5 Then
                    ' For mjournal, pcfield is empty, so the No. column shows only the bare mno.
                    rsjournaldetail2 = rsmjournaldetail.Clone(-1)
                    If rsacname.State = 1 Then rsacname.Close()
                    pcoll = "mjournaldetail"
                    remark = "Mjournal"
                    pcfield = ""
                End If

                If rsjournaldetail2.State = 1 Then
                    If rsjournaldetail2.RecordCount > 0 Then rsjournaldetail2.MoveFirst()
                    Do While rsjournaldetail2.EOF = False
                        If CDate(rsjournaldetail2.Fields("mdate").Value) = cdt Then
                            ' The voucher, journal and mjournal loads include every line of a
                            ' matching entry. This check keeps only the lines that belong to the
                            ' requested party.
                            If rsjournaldetail2.Fields("pcode").Value = PC Then

                                myform.MSHFlexGrid1.Rows = myform.MSHFlexGrid1.Rows + 1
                                myform.MSHFlexGrid1.set_TextMatrix(pl, 0, Format(cdt, "dd/MM/yyyy"))
                                ' Footer rows show their own type field before the mno. The other
                                ' sources show the fixed prefix.
                                If j <> 4 Then
                                    myform.MSHFlexGrid1.set_TextMatrix(pl, 2, pcfield + LTrim(rsjournaldetail2.Fields("mno").Value))
                                Else
                                    myform.MSHFlexGrid1.set_TextMatrix(pl, 2, rsjournaldetail2.Fields("type").Value & "-" & LTrim(rsjournaldetail2.Fields("mno").Value))
                                End If
                                vcode = LTrim(rsjournaldetail2.Fields("mno").Value)
                                ' A DR line for this party goes to column 3 and raises the
                                ' balance. The name shown after "To" is taken from the same entry
                                ' number's CR lines.
                                If UCase(rsjournaldetail2.Fields("acctype").Value) = "DR" Then
                                    If j <> 4 Then
                                        If rsaccount.State = 1 Then rsaccount.Close()
                                        rsaccount = Nothing
                                        rsaccount = New ADODB.Recordset
                                        ' The opposite side is found by the same mno with the
                                        ' opposite acctype, joined to party for the name. The
                                        ' first match by autoinc is used. Quotes in mno are
                                        ' doubled so the text literal stays intact.
                                        rsaccount.Open("select " & pcoll & ".pcode,party.pname as p2str from  " & pcoll & " inner join party on " & pcoll & ".pcode = party.pcode where mno ='" & Replace(LTrim(vcode), "'", "''") & "' and ucase(acctype) = 'CR' " & "order by autoinc ", partycon, 3, -1)
                                    Else
                                        If rsaccount.State = 1 Then rsaccount.Close()
                                        rsaccount = Nothing
                                        rsaccount = New ADODB.Recordset
                                        ' Footer detail links parties through partycode, and here
                                        ' it matches the same acctype (DR) as the current line
                                        ' rather than the opposite one.
                                        rsaccount.Open("select " & pcoll & ".partycode,party.pname as p2str from  " & pcoll & " inner join party on " & pcoll & ".partycode = party.pcode where mno ='" & Replace(LTrim(vcode), "'", "''") & "' and ucase(acctype) = 'DR' " & "order by autoinc ", partycon, 3, -1)
                                    End If
                                    ' Only the first returned counter-party name is shown, even
                                    ' when the entry has several opposite lines.
                                    myform.MSHFlexGrid1.set_TextMatrix(pl, 1, "To " & rsaccount.Fields("p2str").Value)
                                    myform.MSHFlexGrid1.set_TextMatrix(pl, 4, "")
                                    ' totcredit collects column 3 amounts and totdebit collects
                                    ' column 4 amounts, and each total is printed under the
                                    ' matching column.
                                    totcredit = totcredit + Format(rsjournaldetail2.Fields("dramount").Value, "#########0.00")
                                    myform.MSHFlexGrid1.set_TextMatrix(pl, 3, Format(rsjournaldetail2.Fields("dramount").Value, "########0.00"))
                                    CaldiscountAmt = CaldiscountAmt + Format(rsjournaldetail2.Fields("dramount").Value, "#########0.00")
                                Else
                                    If UCase(rsjournaldetail2.Fields("acctype").Value) = "CR" Then
                                        If j <> 4 Then
                                            If rsaccount.State = 1 Then rsaccount.Close()
                                            rsaccount = Nothing
                                            rsaccount = New ADODB.Recordset
                                            rsaccount.Open("Select " & pcoll & ".pcode, party.pname as p2str from  " & pcoll & " inner join party on " & pcoll & ".pcode = party.pcode where mno ='" & Replace(LTrim(vcode), "'", "''") & "' and ucase(acctype) = 'DR' " & "order by autoinc ", partycon, 3, -1)
                                        Else
                                            If rsaccount.State = 1 Then rsaccount.Close()
                                            rsaccount = Nothing
                                            rsaccount = New ADODB.Recordset
                                            rsaccount.Open("select " & pcoll & ".partycode,party.pname as p2str from  " & pcoll & " inner join party on " & pcoll & ".partycode = party.pcode where mno ='" & Replace(LTrim(vcode), "'", "''") & "' and ucase(acctype) = 'CR' " & "order by autoinc ", partycon, 3, -1)
                                        End If
                                        ' A CR line shows "By" plus the counter-party, puts
                                        ' cramount in column 4, and lowers the balance by that
                                        ' amount.
                                        myform.MSHFlexGrid1.set_TextMatrix(pl, 1, "By " & rsaccount.Fields("p2str").Value)
                                        myform.MSHFlexGrid1.set_TextMatrix(pl, 4, Format(rsjournaldetail2.Fields("cramount").Value, "########0.00"))
                                        totdebit = totdebit + Format(rsjournaldetail2.Fields("cramount").Value, "##########0.00")
                                        myform.MSHFlexGrid1.set_TextMatrix(pl, 3, "")
                                        CaldiscountAmt = CaldiscountAmt - Format(rsjournaldetail2.Fields("cramount").Value, "#########0.00")
                                    End If
                                End If
                                ' The running balance appears on every row, using the same Dr./Cr.
                                ' rule as the other passes.
                                If CaldiscountAmt > 0 Then
                                    myform.MSHFlexGrid1.set_TextMatrix(pl, 5, Format(CaldiscountAmt, "########0.00") + " Dr.")
                                Else
                                    myform.MSHFlexGrid1.set_TextMatrix(pl, 5, Format(CaldiscountAmt * -1, "########0.00") + " Cr.")
                                End If

                                ' For non-footer sources, the header row with the same mno
                                ' supplies the narration, queried from the table named in remark.
                                If j <> 4 Then
                                    If rsmoneydetail2.State = 1 Then rsmoneydetail2.Close()
                                    rsmoneydetail2 = Nothing
                                    rsmoneydetail2 = New ADODB.Recordset
                                    rsmoneydetail2.Open("select " & remark & ".* from  " & remark & " where mno='" & Replace(LTrim(rsjournaldetail2.Fields("mno").Value), "'", "''") & "'", partycon, 3, -1)
                                    If rsmoneydetail2.RecordCount > 0 Then
                                        myform.MSHFlexGrid1.set_TextMatrix(pl, 6, rsmoneydetail2.Fields("narration").Value)
                                        ' When the payment mode is anything other than "C", column
                                        ' 8 receives the instrument details. These are number,
                                        ' date, payee, bank and clearing date, with both dates in
                                        ' dd/MM/yy form.
                                        If rsmoneydetail2.Fields("mop").Value <> "C" Then myform.MSHFlexGrid1.set_TextMatrix(pl, 8, "No. " & LTrim(RTrim(rsmoneydetail2.Fields("mopno").Value)) & " Dt." & Format(rsmoneydetail2.Fields("mopdate").Value, "dd/MM/yy") & ", " & LTrim(RTrim(rsmoneydetail2.Fields("moppay").Value)) & ", " & LTrim(RTrim(rsmoneydetail2.Fields("mopbank").Value)) & " C. Dt." & Format(rsmoneydetail2.Fields("cleardate").Value, "dd/MM/yy"))
                                    End If
                                Else
                                    ' Footer rows have no header table, so their own remarks serve
                                    ' as narration.
                                    myform.MSHFlexGrid1.set_TextMatrix(pl, 6, rsjournaldetail2.Fields("remarks").Value)
                                End If


                                pl = pl + 1
                            End If
                        End If
                        rsjournaldetail2.MoveNext()
                    Loop
                End If
                j = j + 1
            Loop While j <= 5
            ' The progress bar is polled after each day's three passes, so a stop request is
            ' honoured between days.
            If JK_ReSetProgressbar("Ledger ", "Preparing...Plz Wait...", 0, 0, "", -1) Then Exit Sub

            ' Stepping by one whole day means a range of n days runs the full scan n times.
            cdt = cdt.AddDays(1)
        Loop
        ' pl is overwritten two lines later, so the totals row is always placed at the new last
        ' row of the grid.
        pl = pl + 2
        myform.MSHFlexGrid1.Rows = myform.MSHFlexGrid1.Rows + 1
        ' After adding one row, the last row index holds the totals. The row just before it is the
        ' spare row left by the one-ahead rule.
        pl = myform.MSHFlexGrid1.Rows - 1
        ' The spare row's first cell is coloured blue as a separator above the totals.
        myform.MSHFlexGrid1.Row = pl - 1
        myform.MSHFlexGrid1.Col = 0
        myform.MSHFlexGrid1.CellBackColor = Color.Blue
        ' The totals row highlights columns 1, 3, 4 and 5 in yellow. Column 4 shows totdebit and
        ' column 3 shows totcredit.
        myform.MSHFlexGrid1.set_TextMatrix(pl, 1, "Total : ")
        myform.MSHFlexGrid1.Row = pl
        myform.MSHFlexGrid1.Col = 1
        myform.MSHFlexGrid1.CellBackColor = Color.Yellow
        myform.MSHFlexGrid1.set_TextMatrix(pl, 4, Format(totdebit, "########0.00"))
        myform.MSHFlexGrid1.Row = pl
        myform.MSHFlexGrid1.Col = 4
        myform.MSHFlexGrid1.CellBackColor = Color.Yellow
        myform.MSHFlexGrid1.Row = pl
        myform.MSHFlexGrid1.Col = 3
        myform.MSHFlexGrid1.CellBackColor = Color.Yellow
        myform.MSHFlexGrid1.set_TextMatrix(pl, 3, Format(totcredit, "########0.00"))
        myform.MSHFlexGrid1.Row = pl
        myform.MSHFlexGrid1.Col = 5
        myform.MSHFlexGrid1.CellBackColor = Color.Yellow

        ' The closing balance uses the same Dr./Cr. rule as every other row.
        If CaldiscountAmt > 0 Then
            myform.MSHFlexGrid1.set_TextMatrix(pl, 5, Format(CaldiscountAmt, "########0.00") + " Dr.")
            ' opcl2 is returned without a sign, as the absolute closing balance. A following call
            ' compares it with the absolute value of its own opening balance.
            opcl2 = CaldiscountAmt
        Else
            myform.MSHFlexGrid1.set_TextMatrix(pl, 5, Format(CaldiscountAmt * -1, "########0.00") + " Cr.")
            opcl2 = CaldiscountAmt * -1
        End If

        JK_CloseProgressbar()

        ' The connection closes only on this normal path. The early exits above leave it to be
        ' collected.
        If partycon.State = 1 Then partycon.Close()


        ' The log entry records the form title and at most the first 200 characters of the
        ' heading.
        WriteUserlog(myform.Text, Mid(myform.Label3.Text, 1, 200), constring, LoginOperator, "", "", "", "", Nothing, 1, 0)
        ' Collecting here releases the many recordsets and clones created during the scans.
        GC.Collect()

    End Sub

End Module
