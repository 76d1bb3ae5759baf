' Builds a day-by-day account ledger for one party and writes it into a form's flex grid, using
' ADODB queries in Jet/Access-style SQL. The single routine first loads whole header tables:
' company, party, parameter, money, voucher and journal. It then opens date-filtered sets for the
' period: purchases, transfers in and out, sales, wholesale, credit and debit notes, and money,
' journal, voucher, footer and mjournal detail lines. Next it walks every calendar day from the
' start date to the end date, scanning each set in a fixed order and appending one grid row per
' matching entry while it carries a running balance. The opening balance comes from
' MRV_ReturnRoundBalance, and the closing balance is handed back through opcl2 so a later call can
' check continuity against it. A progress bar is shown throughout, and a True from
' JK_ReSetProgressbar at any checkpoint ends the routine early.
Imports ADODB
Partial Module Module2
    ''' <summary>
    ''' Fills MSHFlexGrid1 and Label3 on myform with the ledger of party code PC for cdt1 through
    ''' cdt2 inclusive, appending below any rows the grid already holds. constring opens this
    ''' routine's own connection and is also passed on for the opening balance and the user log.
    ''' opcl2 is both input and output: on entry it is compared with this period's opening balance,
    ''' and on exit it holds the closing balance as a positive figure, without its Dr/Cr side.
    ''' </summary>
    Public Sub MRV_V3Ledger(ByRef myform As Object, ByVal constring As String, ByVal cdt1 As Date, ByVal cdt2 As Date, ByRef PC As Integer, ByRef opcl2 As Double)
        ' Every failing statement is skipped silently, so a query that fails leaves its recordset
        ' closed and a failed assignment leaves its target unchanged; the State = 1 tests further
        ' down keep the scans off sets that never opened.
        On Error Resume Next
        ' This one connection serves every query in the routine and is closed only when the
        ' routine reaches its normal end.
        Dim mcon As New ADODB.Connection
        mcon.Open(constring)
        Dim rs As New ADODB.Recordset
        Dim ss As String
        Dim xcontra As String
        Dim temp1 As String
        Dim temp As String
        Dim tstr1 As String
        Dim xspl As String
        Dim pname As String
        Dim amt As Double
        Dim t1 As Integer
        Dim t2 As Integer
        Dim i As Integer
        Dim xl1 As Integer
        Dim balamt As Double
        Dim mtype As Integer

        ' Each of these is reopened below with one query and then reread for every day of the
        ' period, either through a Clone copied into rs3 or by rewinding with MoveFirst.
        Dim rsco As New ADODB.Recordset
        Dim rspur As New ADODB.Recordset
        Dim rspr As New ADODB.Recordset
        Dim rssal As New ADODB.Recordset
        Dim rssr As New ADODB.Recordset
        Dim rstin As New ADODB.Recordset
        Dim rstout As New ADODB.Recordset
        Dim rsto As New ADODB.Recordset
        Dim rsrmo As New ADODB.Recordset
        Dim rsdbt As New ADODB.Recordset
        Dim rsmdd As New ADODB.Recordset
        Dim rsmcr As New ADODB.Recordset
        Dim rsvcd As New ADODB.Recordset
        Dim rsvdr As New ADODB.Recordset
        Dim rsjcd As New ADODB.Recordset
        Dim rsjdr As New ADODB.Recordset
        Dim rsqt As New ADODB.Recordset
        Dim rsftr As New ADODB.Recordset
        Dim rsvhr As New ADODB.Recordset
        Dim rspm As New ADODB.Recordset
        ' Pattern used for every set: close it if State is 1 (open), drop it, create a fresh one,
        ' then open it with cursor type 3 (static) and lock type -1 (unspecified). The static
        ' cursor gives a real RecordCount, which the code tests before each MoveFirst.
        If rspm.State = 1 Then rspm.Close()
        rspm = Nothing
        rspm = New ADODB.Recordset
        ' Only the yearfrom field of this table is read, as the start date for the opening
        ' balance.
        ss = "select * from Company"
        rspm.Open(ss, mcon, 3, -1)
        If rspur.State = 1 Then rspur.Close()
        rspur = Nothing
        rspur = New ADODB.Recordset
        ss = "select * from party"
        rspur.Open(ss, mcon, 3, -1)
        If rsrmo.State = 1 Then rsrmo.Close()
        rsrmo = Nothing
        rsrmo = New ADODB.Recordset
        ' The money, voucher and journal header tables are loaded whole so the detail pass can
        ' clone them into rs4 alongside moneydetail, voucherdetail and journaldetail.
        ss = "select * from [money]"
        rsrmo.Open(ss, mcon, 3, -1)
        If rsvhr.State = 1 Then rsvhr.Close()
        rsvhr = Nothing
        rsvhr = New ADODB.Recordset
        ss = "select * from voucher"
        rsvhr.Open(ss, mcon, 3, -1)
        If rssr.State = 1 Then rssr.Close()
        rssr = Nothing
        rssr = New ADODB.Recordset
        ss = "select * from journal"
        rssr.Open(ss, mcon, 3, -1)
        If rsto.State = 1 Then rsto.Close()
        rsto = Nothing
        rsto = New ADODB.Recordset
        ' The parameter table supplies the report words that prefix transfer-in and transfer-out
        ' numbers in the No. column.
        ss = "select * from parameter"
        rsto.Open(ss, mcon, 3, -1)
        Dim srno As Integer
        Dim dt As Date
        Dim mst As Double = 0
        Dim msl As Double = 0
        Dim spldate As Date
        Dim rsop As New ADODB.Recordset
        Dim rs3 As New ADODB.Recordset
        Dim rs1 As New ADODB.Recordset
        Dim rs4 As New ADODB.Recordset
        ' The seven column captions go in slots 1 to 7, so grid column c takes qr(c + 1).
        Dim qr(7) As String
        ' Any progress bar left from an earlier run is closed before a new one is shown over
        ' myform.
        Call JK_CloseProgressbar()
        Call JK_ShowProgressbar("Ledger ", "Preparing...Plz Wait...", myform, 0, 0, "", False)
        If rspur.State = 1 Then rspur.Close()
        rspur = Nothing
        rspur = New ADODB.Recordset
        ' Only the chosen party is fetched here; its name heads the report.
        ss = "select * from party where pcode=" & PC
        rspur.Open(ss, mcon, 3, -1)
        ' An unknown party code shows a message box and leaves before any grid output.
        If rspur.RecordCount > 0 Then
            pname = rspur("pname").Value
            mtype = rspur("accounttype").Value
        Else
            MsgBox("party Not Found")
            Exit Sub
        End If
        ' rspm has not been moved since it opened, so yearfrom is taken from the first Company
        ' record.
        spldate = rspm("yearfrom").Value
        ' The opening balance covers the year start up to the day before cdt1, so entries dated
        ' cdt1 are counted only once, in the daily loop. A positive value is a debit and a
        ' negative value a credit, the same convention balamt keeps for the rest of the routine.
        balamt = MRV_ReturnRoundBalance(constring, PC, spldate, cdt1.AddDays(-1), Nothing, Nothing) ' roundedoff

        t2 = 0
        t1 = 0
        If rspr.State = 1 Then rspr.Close()
        rspr = Nothing
        rspr = New ADODB.Recordset
        ' Jet date literals are month first. Characters 4–5, 1–2 and 7–10 of the date's string
        ' form are rearranged, which turns a day-first dd/MM/yyyy string into mm-dd-yyyy between #
        ' signs. Every date-filtered query below builds its bounds the same way, with both ends
        ' included by BETWEEN. Rows are sorted by date and then by the numeric value of the serial
        ' number text.
        rspr.Open("select purchase.* from  purchase where sdate between #" & Mid(CStr(cdt1), 4, 2) & "-" & Mid(CStr(cdt1), 1, 2) & "-" & Mid(CStr(cdt1), 7, 4) & "# and #" & Mid(CStr(cdt2), 4, 2) & "-" & Mid(CStr(cdt2), 1, 2) & "-" & Mid(CStr(cdt2), 7, 4) & "# Order by [sdate],val(sno)", mcon, 3, -1)
        ' Walks the whole set once to count it into t1 and then rewinds it. The daily pass works
        ' on clones, and each clone is moved to its own first row.
        If rspr.RecordCount > 0 Then
            rspr.MoveFirst()
            Do While rspr.EOF = False
                t1 = t1 + 1
                rspr.MoveNext()
            Loop
        End If
        If rspr.RecordCount > 0 Then
            rspr.MoveFirst()
        End If
        'purchaseort
        xl1 = 0
        If rssal.State = 1 Then rssal.Close()
        rssal = Nothing
        rssal = New ADODB.Recordset
        ' Transfers in, like transfers out and the credit and debit notes below, are limited to
        ' rows with postinginaccount true, so unposted documents never reach the ledger.
        rssal.Open("select transferin.* from  transferin where sdate between #" & Mid(CStr(cdt1), 4, 2) & "-" & Mid(CStr(cdt1), 1, 2) & "-" & Mid(CStr(cdt1), 7, 4) & "# and #" & Mid(CStr(cdt2), 4, 2) & "-" & Mid(CStr(cdt2), 1, 2) & "-" & Mid(CStr(cdt2), 7, 4) & "# and postinginaccount = true Order by [sdate],val(sno)", mcon, 3, -1)
        If rssal.RecordCount > 0 Then
            rssal.MoveFirst()
            Do While rssal.EOF = False
                xl1 = xl1 + 1
                rssal.MoveNext()
            Loop
        End If
        If rssal.RecordCount > 0 Then
            rssal.MoveFirst()
        End If
        'transferin 
        If rsvdr.State = 1 Then rsvdr.Close()
        rsvdr = Nothing
        rsvdr = New ADODB.Recordset
        ' Sales are ordered by invoice date and then by autoinc rather than by invoice number.
        rsvdr.Open("select sale.* from  sale where invdate between #" & Mid(CStr(cdt1), 4, 2) & "-" & Mid(CStr(cdt1), 1, 2) & "-" & Mid(CStr(cdt1), 7, 4) & "# and #" & Mid(CStr(cdt2), 4, 2) & "-" & Mid(CStr(cdt2), 1, 2) & "-" & Mid(CStr(cdt2), 7, 4) & "# order by [invdate],autoinc", mcon, 3, -1)
        If rsvdr.RecordCount > 0 Then
            rsvdr.MoveFirst()
            Do While rsvdr.EOF = False
                t2 = t2 + 1
                rsvdr.MoveNext()
            Loop
        End If
        If rsvdr.RecordCount > 0 Then
            rsvdr.MoveFirst()
        End If
        'saleort
        t2 = 0
        If rsvcd.State = 1 Then rsvcd.Close()
        rsvcd = Nothing
        rsvcd = New ADODB.Recordset
        ' Wholesale is ordered by [invno] as stored, not through val() as the other document sets
        ' are.
        rsvcd.Open("select wholesale.* from  wholesale where invdate between #" & Mid(CStr(cdt1), 4, 2) & "-" & Mid(CStr(cdt1), 1, 2) & "-" & Mid(CStr(cdt1), 7, 4) & "# and #" & Mid(CStr(cdt2), 4, 2) & "-" & Mid(CStr(cdt2), 1, 2) & "-" & Mid(CStr(cdt2), 7, 4) & "# order by [invdate],[invno]", mcon, 3, -1)
        If rsvcd.RecordCount > 0 Then
            rsvcd.MoveFirst()
            Do While rsvcd.EOF = False
                t2 = t2 + 1
                rsvcd.MoveNext()
            Loop
        End If
        If rsvcd.RecordCount > 0 Then
            rsvcd.MoveFirst()
        End If
        'wholesale
        srno = 0
        If rstout.State = 1 Then rstout.Close()
        rstout = Nothing
        rstout = New ADODB.Recordset
        ' Transfers out use invdate and invno, the same field names as sales, so the outward pass
        ' can treat all three sets alike.
        rstout.Open("select transferout.* from  transferout where invdate between #" & Mid(CStr(cdt1), 4, 2) & "-" & Mid(CStr(cdt1), 1, 2) & "-" & Mid(CStr(cdt1), 7, 4) & "# and #" & Mid(CStr(cdt2), 4, 2) & "-" & Mid(CStr(cdt2), 1, 2) & "-" & Mid(CStr(cdt2), 7, 4) & "# and postinginaccount = true Order by [invdate],val(invno)", mcon, 3, -1)
        If rstout.RecordCount > 0 Then
            rstout.MoveFirst()
            Do While rstout.EOF = False
                t2 = t2 + 1
                rstout.MoveNext()
            Loop
        End If
        If rstout.RecordCount > 0 Then
            rstout.MoveFirst()
        End If
        'transferin inward / outward
        If JK_ReSetProgressbar("Ledger ", "Preparing...Plz Wait...", 0, 0, "", -1) = True Then
            Exit Sub
        End If
        srno = 0
        If rsco.State = 1 Then rsco.Close()
        rsco = Nothing
        rsco = New ADODB.Recordset
        ' Credit notes and debit notes both use creditdate and creditno as their date and number
        ' fields.
        rsco.Open("select credit.* from  credit where creditdate between #" & Mid(CStr(cdt1), 4, 2) & "-" & Mid(CStr(cdt1), 1, 2) & "-" & Mid(CStr(cdt1), 7, 4) & "# and #" & Mid(CStr(cdt2), 4, 2) & "-" & Mid(CStr(cdt2), 1, 2) & "-" & Mid(CStr(cdt2), 7, 4) & "# and postinginaccount = true order by [creditdate],val(creditno)", mcon, 3, -1)
        If rsco.RecordCount > 0 Then
            rsco.MoveFirst()
            Do While rsco.EOF = False
                srno = srno + 1
                rsco.MoveNext()
            Loop
        End If
        If rsco.RecordCount > 0 Then
            rsco.MoveFirst()
        End If
        srno = 0
        If rsdbt.State = 1 Then rsdbt.Close()
        rsdbt = Nothing
        rsdbt = New ADODB.Recordset
        rsdbt.Open("select debit.* from  debit where creditdate between #" & Mid(CStr(cdt1), 4, 2) & "-" & Mid(CStr(cdt1), 1, 2) & "-" & Mid(CStr(cdt1), 7, 4) & "# and #" & Mid(CStr(cdt2), 4, 2) & "-" & Mid(CStr(cdt2), 1, 2) & "-" & Mid(CStr(cdt2), 7, 4) & "# and postinginaccount = true order by [creditdate],val(creditno)", mcon, 3, -1)
        If rsdbt.RecordCount > 0 Then
            rsdbt.MoveFirst()
            Do While rsdbt.EOF = False
                srno = srno + 1
                rsdbt.MoveNext()
            Loop
        End If
        If rsdbt.RecordCount > 0 Then
            rsdbt.MoveFirst()
        End If
        'credit/debit
        srno = 0
        If rstin.State = 1 Then rstin.Close()
        rstin = Nothing
        rstin = New ADODB.Recordset
        ' Money detail is the only detail set filtered on pcode in its outer query. The detail
        ' queries that follow return every line of any document that has a line for PC, and the
        ' daily pass then picks out PC's own lines.
        rstin.Open("select moneydetail.* from  moneydetail where mdate between #" & Mid(CStr(cdt1), 4, 2) & "-" & Mid(CStr(cdt1), 1, 2) & "-" & Mid(CStr(cdt1), 7, 4) & "# and #" & Mid(CStr(cdt2), 4, 2) & "-" & Mid(CStr(cdt2), 1, 2) & "-" & Mid(CStr(cdt2), 7, 4) & "# and pcode = " & LTrim(Str(PC)) & " order by [mdate],val(mno)", mcon, 3, -1)
        If rstin.RecordCount > 0 Then
            rstin.MoveFirst()
            Do While rstin.EOF = False
                srno = srno + 1
                rstin.MoveNext()
            Loop
        End If
        t2 = 0
        If rsmdd.State = 1 Then rsmdd.Close()
        rsmdd = Nothing
        rsmdd = New ADODB.Recordset
        ' Three levels: the inner query finds voucher numbers with a line for PC, the middle one
        ' keeps those whose voucher header mdate lies in the period, and the outer one returns all
        ' lines of those vouchers, ordered by the detail's own mdate.
        rsmdd.Open("select voucherdetail.* from  voucherdetail where mno in (select voucher.mno from  voucher where mno in (select voucherdetail.mno from  voucherdetail where pcode = " & LTrim(Str(PC)) & ") and  mdate between #" & Mid(CStr(cdt1), 4, 2) & "-" & Mid(CStr(cdt1), 1, 2) & "-" & Mid(CStr(cdt1), 7, 4) & "# and #" & Mid(CStr(cdt2), 4, 2) & "-" & Mid(CStr(cdt2), 1, 2) & "-" & Mid(CStr(cdt2), 7, 4) & "#) order by [mdate],val(mno)", mcon, 3, -1)
        If rsmdd.RecordCount > 0 Then
            rsmdd.MoveFirst()
            Do While rsmdd.EOF = False
                t2 = t2 + 1
                rsmdd.MoveNext()
            Loop
        End If
        srno = 0
        If rsmcr.State = 1 Then rsmcr.Close()
        rsmcr = Nothing
        rsmcr = New ADODB.Recordset
        ' Journal lines are gathered with the same three-level query, run against journal and
        ' journaldetail.
        rsmcr.Open("select journaldetail.* from  journaldetail where mno in (select journal.mno from  journal where mno in (select journaldetail.mno from  journaldetail where pcode = " & LTrim(Str(PC)) & ") and  mdate between #" & Mid(CStr(cdt1), 4, 2) & "-" & Mid(CStr(cdt1), 1, 2) & "-" & Mid(CStr(cdt1), 7, 4) & "# and #" & Mid(CStr(cdt2), 4, 2) & "-" & Mid(CStr(cdt2), 1, 2) & "-" & Mid(CStr(cdt2), 7, 4) & "#) order by [mdate],val(mno)", mcon, 3, -1)
        If rsmcr.RecordCount > 0 Then
            rsmcr.MoveFirst()
            Do While rsmcr.EOF = False
                t2 = t2 + 1
                rsmcr.MoveNext()
            Loop
        End If
        If rsftr.State = 1 Then rsftr.Close()
        rsftr = Nothing
        rsftr = New ADODB.Recordset
        ' Footer lines take both the party test and the date test from footerdetail itself; no
        ' header table is involved.
        rsftr.Open("select footerdetail.* from  footerdetail where mno in (select footerdetail.mno from  footerdetail where pcode = " & LTrim(Str(PC)) & " and  mdate between #" & Mid(CStr(cdt1), 4, 2) & "-" & Mid(CStr(cdt1), 1, 2) & "-" & Mid(CStr(cdt1), 7, 4) & "# and #" & Mid(CStr(cdt2), 4, 2) & "-" & Mid(CStr(cdt2), 1, 2) & "-" & Mid(CStr(cdt2), 7, 4) & "#) order by [mdate],val(mno)", mcon, 3, -1)
        If rsftr.RecordCount > 0 Then
            rsftr.MoveFirst()
        End If
        'journal
        If rsqt.State = 1 Then rsqt.Close()
        rsqt = Nothing
        rsqt = New ADODB.Recordset
        ' Mjournal lines use the same three-level shape, run against mjournal and mjournaldetail.
        rsqt.Open("select mjournaldetail.* from  mjournaldetail where mno in (select mjournal.mno from  mjournal where mno in (select mjournaldetail.mno from  mjournaldetail where pcode = " & LTrim(Str(PC)) & ") and  mdate between #" & Mid(CStr(cdt1), 4, 2) & "-" & Mid(CStr(cdt1), 1, 2) & "-" & Mid(CStr(cdt1), 7, 4) & "# and #" & Mid(CStr(cdt2), 4, 2) & "-" & Mid(CStr(cdt2), 1, 2) & "-" & Mid(CStr(cdt2), 7, 4) & "#) order by [mdate],val(mno)", mcon, 3, -1)
        If rsqt.RecordCount > 0 Then
            rsqt.MoveFirst()
        End If
        'mjournal
        If JK_ReSetProgressbar("Ledger ", "Preparing...Plz Wait...", 0, 0, "", -1) = True Then
            Exit Sub
        End If
        ' The caption and heading set here are also written to the user log at the end, with the
        ' heading cut to 200 characters.
        myform.Text = "LEDGER"
        myform.Label3.Text = "LEDGER -  " & LTrim(RTrim(pname)) & " From: " & Format$(cdt1, "long date") & Space(5) & " To: " & Format$(cdt2, "long date")
        qr(1) = "Date"
        qr(2) = "Particulars"
        qr(3) = "No."
        qr(4) = "Debit Amt."
        qr(5) = "Credit Amt."
        qr(6) = "Balance"
        qr(7) = "Narration"
        ' Row 0 receives the captions. The uniform widths set in this loop are then replaced just
        ' below for columns 1, 5 and 6.
        For srno = 0 To 6
            myform.MSHFlexGrid1.set_ColWidth(srno, 1500)
            myform.MSHFlexGrid1.set_TextMatrix(0, srno, qr(srno + 1))
        Next
        ' Alignment codes follow the flex grid constants: 1 is left-centre for date, particulars,
        ' number and narration, and 7 is right-centre for the debit, credit and balance figures.
        myform.MSHFlexGrid1.set_ColAlignment(0, 1)
        myform.MSHFlexGrid1.set_ColAlignment(1, 1)
        myform.MSHFlexGrid1.set_ColAlignment(2, 1)
        myform.MSHFlexGrid1.set_ColAlignment(3, 7)
        myform.MSHFlexGrid1.set_ColAlignment(4, 7)
        myform.MSHFlexGrid1.set_ColAlignment(5, 7)
        myform.MSHFlexGrid1.set_ColAlignment(6, 1)
        myform.MSHFlexGrid1.set_ColWidth(0, 1500)
        myform.MSHFlexGrid1.set_ColWidth(1, 3500)
        myform.MSHFlexGrid1.set_ColWidth(2, 1500)
        myform.MSHFlexGrid1.set_ColWidth(3, 1500)
        myform.MSHFlexGrid1.set_ColWidth(4, 1500)
        myform.MSHFlexGrid1.set_ColWidth(5, 2000)
        myform.MSHFlexGrid1.set_ColWidth(6, 3000)
        ' dt is the day cursor of the main loop and starts at cdt1.
        dt = cdt1
        srno = 0
        Dim mycnt As Integer
        ' mycnt is the index of the next row to write. The grid is grown by one row before each
        ' write, so one blank row always sits beyond the last filled one. The opening row goes at
        ' the current end of the grid, so any earlier content stays above it.
        mycnt = myform.MSHFlexGrid1.rows
        myform.MSHFlexGrid1.rows = myform.MSHFlexGrid1.rows + 1
        myform.MSHFlexGrid1.set_TextMatrix(mycnt, 1, "Op. Bal. :")
        ' A zero opening balance leaves the balance cell empty, whereas later rows print a zero
        ' balance as 0.00 Cr.
        If balamt > 0 Then
            ' The colour check runs only when the grid already holds more than five rows, meaning
            ' earlier output sits above. The cell turns green when the opening balance exactly
            ' equals opcl2 and light coral when it does not.
            If mycnt > 5 Then
                If opcl2 <> balamt Then
                    myform.MSHFlexGrid1.row = mycnt
                    myform.MSHFlexGrid1.col = 5
                    myform.MSHFlexGrid1.CellBackcolor = Color.LightCoral
                Else
                    myform.MSHFlexGrid1.row = mycnt
                    myform.MSHFlexGrid1.col = 5
                    myform.MSHFlexGrid1.CellBackcolor = Color.Green
                End If
            End If
            myform.MSHFlexGrid1.set_TextMatrix(mycnt, 5, Format$(balamt, "########0.00") & " Dr.")
        ElseIf balamt < 0 Then
            If mycnt > 5 Then
                ' A credit opening is compared by its absolute value. For example, a previous call
                ' that closed at 1200.00 Cr left opcl2 = 1200; an opening balamt of -1200 is
                ' compared as 1200, so the cell turns green.
                If opcl2 <> balamt * -1 Then
                    myform.MSHFlexGrid1.row = mycnt
                    myform.MSHFlexGrid1.col = 5
                    myform.MSHFlexGrid1.CellBackcolor = Color.LightCoral
                Else
                    myform.MSHFlexGrid1.row = mycnt
                    myform.MSHFlexGrid1.col = 5
                    myform.MSHFlexGrid1.CellBackcolor = Color.Green
                End If
            End If
            myform.MSHFlexGrid1.set_TextMatrix(mycnt, 5, (Format$(balamt * -1, "########0.00")) & " Cr.")
        End If
        ' Reserves the first entry row. From here on, each entry adds one row and writes at mycnt.
        mycnt = myform.MSHFlexGrid1.rows
        myform.MSHFlexGrid1.rows = myform.MSHFlexGrid1.rows + 1

        ' One pass per calendar day from cdt1 to cdt2. Within a day the sets are scanned in a
        ' fixed order: purchases, transfers in, sales, wholesale, transfers out, credit notes,
        ' debit notes, then money, journal, voucher, footer and mjournal lines. The balance shown
        ' on each row depends on that order. Every set is scanned in full each day, so the work
        ' grows with days times rows.
        Do Until dt > cdt2
            If JK_ReSetProgressbar("Ledger ", "Preparing...Plz Wait...", 0, 0, "", -1) = True Then
                Exit Sub
            End If

            If rspur.RecordCount > 0 Then
                rspur.MoveFirst()
            End If
            If rs3.State = 1 Then rs3.Close()
            rs3 = Nothing
            rs3 = New ADODB.Recordset
            temp1 = " "
            temp = " "
            ' Inward pass: i = 1 reads purchases and i = 2 reads transfers in, both keyed by sdate
            ' and sno.
            i = 1
            Do
                If rs3.State = 1 Then rs3.Close()
                rs3 = Nothing
                rs3 = New ADODB.Recordset
                If i = 1 Then
                    rs3 = rspr.Clone
                    temp = "PUR-"
                    temp1 = "purchasedetail"
                ElseIf i = 2 Then
                    rs3 = rssal.Clone
                    ' The transfer-in prefix is tinreportword, taken from the parameter table's
                    ' first row.
                    temp = rsto("tinreportword").Value + "-"  'transferin
                    temp1 = "transferindetail"
                End If
                ' A clone of a set that never opened is not open either, so this State test keeps
                ' the scan away from it.
                If rs3.State = 1 Then
                    If rs3.RecordCount > 0 Then rs3.MoveFirst()
                    Do While rs3.EOF = False
                        ' Only rows dated exactly dt are taken here; rows for other days are
                        ' picked up on their own day.
                        If CDate(rs3("sdate").Value) = dt Then
                            ' For party code 8 the amount is read from the roundedoff column.
                            If PC = 8 Then
                                xspl = "roundedoff"
                            End If
                            ' Formatting to two decimals and assigning back to a Double rounds the
                            ' amount, so 0.456 becomes 0.46. An amount that rounds to zero
                            ' produces no row.
                            amt = Format(rs3(xspl).Value, "########0.00")
                            If amt <> 0 Then
                                myform.MSHFlexGrid1.Rows = myform.MSHFlexGrid1.Rows + 1
                                myform.MSHFlexGrid1.set_TextMatrix(mycnt, 0, Format$(dt, "dd/MM/yyyy"))
                                If rspur.State = 1 Then rspur.Close()
                                rspur = Nothing
                                rspur = New ADODB.Recordset
                                ' The document's own party is looked up by its pcode for the
                                ' particulars text, which is followed by the gross amount in
                                ' brackets. If no party is found, that cell stays blank.
                                ss = "select * from party where pcode=" & rs3("pcode").Value
                                rspur.Open(ss, mcon, 3, -1)
                                If rspur.RecordCount > 0 Then
                                    myform.MSHFlexGrid1.set_TextMatrix(mycnt, 1, "By - " & LTrim(rspur("pname").Value) & "  (" & Format(rs3("gross").Value, "########0.00") & ")")
                                End If
                                myform.MSHFlexGrid1.set_TextMatrix(mycnt, 2, temp & LTrim(rs3("sno").Value))
                                ' For party 8, a positive amount on a purchase or transfer in is a
                                ' debit that raises the balance, and a negative amount is a credit
                                ' of its absolute value. msl sums the debit column and mst the
                                ' credit column. Example: from 100.00 Dr, roundedoff 0.40 gives
                                ' debit 0.40 and 100.40 Dr, while roundedoff -0.25 would instead
                                ' give credit 0.25 and 99.75 Dr.
                                If PC = 8 Then
                                    If amt > 0 Then
                                        myform.MSHFlexGrid1.set_TextMatrix(mycnt, 3, Format(amt, "#########0.00"))
                                        msl = msl + Format(amt, "#########0.00")
                                        balamt = balamt + Format(amt, "#########0.00")
                                        myform.MSHFlexGrid1.set_TextMatrix(mycnt, 4, "")
                                    Else
                                        myform.MSHFlexGrid1.set_TextMatrix(mycnt, 4, Format(amt * (-1), "#########0.00"))
                                        mst = mst + Format(amt * (-1), "#########0.00")
                                        balamt = balamt - Format(amt * (-1), "#########0.00")
                                        myform.MSHFlexGrid1.set_TextMatrix(mycnt, 3, "")
                                    End If
                                End If
                                ' A positive balance shows as Dr. A zero or negative balance shows
                                ' its absolute value as Cr, so -250.5 prints 250.50 Cr.
                                If balamt > 0 Then
                                    myform.MSHFlexGrid1.set_TextMatrix(mycnt, 5, Format$(balamt, "########0.00") & " Dr.")
                                Else
                                    myform.MSHFlexGrid1.set_TextMatrix(mycnt, 5, Format$(balamt * (-1), "########0.00") & " Cr.")
                                End If
                                myform.MSHFlexGrid1.set_TextMatrix(mycnt, 6, rs3("remarks").Value)
                                ' mycnt moves on only when a row was actually written.
                                mycnt = mycnt + 1
                            End If
                        End If
                        rs3.MoveNext()
                    Loop
                End If
                i = i + 1
            Loop While i <= 2
            ' Outward pass: i = 1 reads sales, i = 2 wholesale and i = 3 transfers out, all keyed
            ' by invdate and invno, with particulars starting To - instead of By - .
            If rs3.State = 1 Then rs3.Close()
            rs3 = Nothing
            rs3 = New ADODB.Recordset
            temp1 = " "
            temp = " "
            i = 1
            Do
                If rs3.State = 1 Then rs3.Close()
                rs3 = Nothing
                rs3 = New ADODB.Recordset
                If i = 1 Then
                    rs3 = rsvdr.Clone
                    temp = "SALE-"
                    temp1 = "saledetail"
                ElseIf i = 2 Then
                    rs3 = rsvcd.Clone
                    temp = "WHL-"
                    temp1 = "wholesaledetail"
                ElseIf i = 3 Then
                    rs3 = rstout.Clone
                    ' The transfer-out prefix is toutreportword, taken from the parameter table's
                    ' first row.
                    temp = rsto("toutreportword").Value + "-"
                    temp1 = "transferoutdetail"
                End If
                If rs3.State = 1 Then
                    If rs3.RecordCount > 0 Then
                        rs3.MoveFirst()
                    End If
                    Do While rs3.EOF = False
                        If CDate(rs3("invdate").Value) = dt Then
                            If PC = 8 Then
                                xspl = "roundedoff"
                            End If
                            ' The amount is rounded through Format in the same way as in the
                            ' inward pass, and a zero result is skipped.
                            amt = Format(rs3(xspl).Value, "########0.00")
                            If amt <> 0 Then
                                myform.MSHFlexGrid1.Rows = myform.MSHFlexGrid1.Rows + 1
                                myform.MSHFlexGrid1.set_TextMatrix(mycnt, 0, Format$(dt, "dd/MM/yyyy"))
                                If rspur.State = 1 Then rspur.Close()
                                rspur = Nothing
                                rspur = New ADODB.Recordset
                                ss = "select * from party where pcode=" & rs3("pcode").Value
                                rspur.Open(ss, mcon, 3, -1)
                                If rspur.RecordCount > 0 Then
                                    myform.MSHFlexGrid1.set_TextMatrix(mycnt, 1, "To - " & LTrim(rspur("pname").Value) & "  (" & Format(rs3("gross").Value, "########0.00") & ")")
                                End If
                                myform.MSHFlexGrid1.set_TextMatrix(mycnt, 2, temp & LTrim(rs3("invno").Value))
                                ' Signs are the reverse of the inward pass: a positive amount is a
                                ' credit that lowers the balance. Example: from 100.00 Dr,
                                ' roundedoff 0.30 gives credit 0.30 and 99.70 Dr, while -0.30
                                ' would give debit 0.30 and 100.30 Dr.
                                If PC = 8 Then
                                    If amt > 0 Then
                                        myform.MSHFlexGrid1.set_TextMatrix(mycnt, 4, Format(amt, "#########0.00"))
                                        mst = mst + Format(amt, "#########0.00")
                                        balamt = balamt - Format(amt, "#########0.00")
                                        myform.MSHFlexGrid1.set_TextMatrix(mycnt, 3, "")
                                    Else
                                        myform.MSHFlexGrid1.set_TextMatrix(mycnt, 3, Format(amt * (-1), "#########0.00"))
                                        msl = msl + Format(amt * (-1), "#########0.00")
                                        balamt = balamt + Format(amt * (-1), "#########0.00")
                                        myform.MSHFlexGrid1.set_TextMatrix(mycnt, 4, "")
                                    End If
                                End If
                                If balamt > 0 Then
                                    myform.MSHFlexGrid1.set_TextMatrix(mycnt, 5, Format$(balamt, "########0.00") & " Dr.")
                                Else
                                    myform.MSHFlexGrid1.set_TextMatrix(mycnt, 5, Format$(balamt * (-1), "########0.00") & " Cr.")
                                End If
                                myform.MSHFlexGrid1.set_TextMatrix(mycnt, 6, rs3("remarks").Value)
                                mycnt = mycnt + 1
                            End If
                        End If
                        rs3.MoveNext()
                    Loop
                End If
                i = i + 1
            Loop While i <= 3

            'credit Debit
            If rsco.State = 1 Then
                If rsco.RecordCount > 0 Then
                    rsco.MoveFirst()
                End If
                ' Credit notes are scanned on the set itself, which is rewound each day, and they
                ' follow the inward signs: a positive amount is a debit.
                Do While rsco.EOF = False
                    If CDate(rsco("creditdate").Value) = dt Then
                        If PC = 8 Then
                            xspl = "roundedoff"
                        End If
                        amt = Format(rsco(xspl).Value, "########0.00")
                        If amt <> 0 Then
                            myform.MSHFlexGrid1.Rows = myform.MSHFlexGrid1.Rows + 1
                            myform.MSHFlexGrid1.set_TextMatrix(mycnt, 0, Format$(dt, "dd/MM/yyyy"))
                            If rspur.State = 1 Then rspur.Close()
                            rspur = Nothing
                            rspur = New ADODB.Recordset
                            ss = "select * from party where pcode=" & rsco("pcode").Value
                            rspur.Open(ss, mcon, 3, -1)
                            ' Credit-note particulars give the party name and then the gross
                            ' amount without brackets, and the number is prefixed CDT - .
                            myform.MSHFlexGrid1.set_TextMatrix(mycnt, 1, "By - " & LTrim(RTrim(rspur("pname").Value)) & " " & Format(rsco("gross").Value, "#########0.00"))
                            myform.MSHFlexGrid1.set_TextMatrix(mycnt, 2, "CDT - " & LTrim(RTrim(rsco("creditno").Value)))
                            If PC = 8 Then
                                If amt > 0 Then
                                    myform.MSHFlexGrid1.set_TextMatrix(mycnt, 3, Format(amt, "#########0.00"))
                                    msl = msl + Format(amt, "##########0.00")
                                    myform.MSHFlexGrid1.set_TextMatrix(mycnt, 4, "")
                                    balamt = balamt + Format$(amt, "##########0.00")
                                Else
                                    myform.MSHFlexGrid1.set_TextMatrix(mycnt, 4, Format(amt * (-1), "#########0.00"))
                                    mst = mst + Format(amt * (-1), "#########0.00")
                                    myform.MSHFlexGrid1.set_TextMatrix(mycnt, 3, "")
                                    balamt = balamt - Format$(amt * (-1), "#########0.00")
                                End If
                            End If
                            If balamt > 0 Then
                                myform.MSHFlexGrid1.set_TextMatrix(mycnt, 5, Format$(balamt, "########0.00") & " Dr.")
                            Else
                                myform.MSHFlexGrid1.set_TextMatrix(mycnt, 5, Format$(balamt * (-1), "########0.00") & " Cr.")
                            End If
                            myform.MSHFlexGrid1.set_TextMatrix(mycnt, 6, rsco("remarks").Value)
                            mycnt = mycnt + 1
                        End If
                    End If
                    rsco.MoveNext()
                Loop
            End If
            ' Debit notes follow the outward signs: a positive amount is a credit that lowers the
            ' balance, and the number is prefixed DBT-.
            If rsdbt.State = 1 Then
                If rsdbt.RecordCount > 0 Then
                    rsdbt.MoveFirst()
                End If
                Do While rsdbt.EOF = False
                    If CDate(rsdbt("creditdate").Value) = dt Then
                        If PC = 8 Then
                            xspl = "roundedoff"
                        End If
                        amt = Format(rsdbt(xspl).Value, "########0.00")
                        If amt <> 0 Then
                            myform.MSHFlexGrid1.Rows = myform.MSHFlexGrid1.Rows + 1
                            myform.MSHFlexGrid1.set_TextMatrix(mycnt, 0, Format$(dt, "dd/MM/yyyy"))
                            If rspur.State = 1 Then rspur.Close()
                            rspur = Nothing
                            rspur = New ADODB.Recordset
                            ss = "select * from party where pcode=" & rsdbt("pcode").Value
                            rspur.Open(ss, mcon, 3, -1)
                            myform.MSHFlexGrid1.set_TextMatrix(mycnt, 1, "To - " & LTrim(RTrim(rspur("pname").Value)) & " " & Format(rsdbt("gross").Value, "#########0.00"))
                            myform.MSHFlexGrid1.set_TextMatrix(mycnt, 2, "DBT- " & LTrim(RTrim(rsdbt("creditno").Value)))
                            If PC = 8 Then
                                If amt > 0 Then
                                    myform.MSHFlexGrid1.set_TextMatrix(mycnt, 4, Format(amt, "##########0.00"))
                                    mst = mst + Format(amt, "#########0.00")
                                    myform.MSHFlexGrid1.set_TextMatrix(mycnt, 3, "")
                                    balamt = balamt - Format$(amt, "#########0.00")
                                Else
                                    myform.MSHFlexGrid1.set_TextMatrix(mycnt, 3, Format(amt * (-1), "#########0.00"))
                                    msl = msl + Format(amt * (-1), "#########0.00")
                                    myform.MSHFlexGrid1.set_TextMatrix(mycnt, 4, "")
                                    balamt = balamt + Format$(amt * (-1), "#########0.00")
                                End If
                            End If
                            If balamt > 0 Then
                                myform.MSHFlexGrid1.set_TextMatrix(mycnt, 5, Format$(balamt, "########0.00") & " Dr.")
                            Else
                                myform.MSHFlexGrid1.set_TextMatrix(mycnt, 5, Format$(balamt * (-1), "########0.00") & " Cr.")
                            End If
                            myform.MSHFlexGrid1.set_TextMatrix(mycnt, 6, rsdbt("remarks").Value)
                            mycnt = mycnt + 1
                        End If
                    End If
                    rsdbt.MoveNext()
                Loop
            End If

            ' Double-entry detail pass. Each i pairs a detail set in rs3 with temp1, the table
            ' used for the opposite-party lookup, and xcontra, the header table used for the
            ' narration. For i = 1 to 3 it also pairs a header clone in rs4.
            If rs3.State = 1 Then rs3.Close()
            rs3 = Nothing
            rs3 = New ADODB.Recordset
            temp1 = " "
            temp = " "
            xcontra = " "
            i = 1
            Do
                If rs3.State = 1 Then rs3.Close()
                rs3 = Nothing
                rs3 = New ADODB.Recordset
                ' The pairs are money with moneydetail (prefix MRT-), journal with journaldetail
                ' (JRL-) and voucher with voucherdetail (VHR-).
                If i = 1 Then
                    rs3 = rstin.Clone
                    rs4 = rsrmo.Clone
                    temp1 = "moneydetail"
                    xcontra = "Money"
                    temp = "MRT-"
                ElseIf i = 2 Then
                    rs3 = rsmcr.Clone
                    rs4 = rssr.Clone
                    temp1 = "journaldetail"
                    xcontra = "Journal"
                    temp = "JRL-"
                ElseIf i = 3 Then
                    rs3 = rsmdd.Clone
                    rs4 = rsvhr.Clone
                    temp1 = "voucherdetail"
                    xcontra = "Voucher"
                    temp = "VHR-"
                ElseIf i = 4 Then
                    rs3 = rsftr.Clone
                    If rs4.State = 1 Then rs4.Close()
                    temp1 = "footerdetail"
                    xcontra = ""
                    temp = ""
                ElseIf i = 5 Then
                    rs3 = rsqt.Clone
                    If rs4.State = 1 Then rs4.Close()
                    temp1 = "mjournaldetail"
                    xcontra = "Mjournal"
                    temp = ""
                End If
                ' The clone is only scanned when it is open; a detail query that failed is skipped
                ' for the whole day.
                If rs3.State = 1 Then
                    If rs3.RecordCount > 0 Then
                        rs3.MoveFirst()
                    End If
                    Do While rs3.EOF = False
                        If CDate(rs3("mdate").Value) = dt Then
                            ' Only PC's own lines become rows. The other lines of the same
                            ' document serve only to name the opposite party.
                            If rs3("pcode").Value = PC Then
                                myform.MSHFlexGrid1.Rows = myform.MSHFlexGrid1.Rows + 1
                                myform.MSHFlexGrid1.set_TextMatrix(mycnt, 0, Format$(dt, "dd/MM/yyyy"))
                                If i <> 4 Then
                                    myform.MSHFlexGrid1.set_TextMatrix(mycnt, 2, temp & LTrim(rs3("mno").Value))
                                Else
                                    myform.MSHFlexGrid1.set_TextMatrix(mycnt, 2, rs3("type").Value & "-" & LTrim(rs3("mno").Value))
                                End If
                                ' The left-trimmed document number keys both the opposite-party
                                ' query and the narration lookup. Single quotes are doubled before
                                ' it goes into the SQL text.
                                tstr1 = LTrim(rs3("mno").Value)
                                ' acctype is compared case-insensitively. A DR line is a debit:
                                ' dramount goes to the debit column and raises the balance. A CR
                                ' line does the same with cramount on the credit side and lowers
                                ' it. A line that is neither gets a date, number and narration but
                                ' no amount, and the balance cell repeats the current balance.
                                ' Example: from 500.00 Cr (balamt -500), a DR line of 200 gives
                                ' debit 200.00 and 300.00 Cr.
                                If UCase(rs3("acctype").Value) = "DR" Then
                                    ' For non-footer documents the opposite party is the first
                                    ' line of the other side by autoinc order; for footer lines
                                    ' the query joins on partycode and keeps lines of the same
                                    ' side.
                                    If i <> 4 Then
                                        If rs.State = 1 Then rs.Close()
                                        rs = Nothing
                                        rs = New ADODB.Recordset
                                        rs.Open("select " & temp1 & ".pcode,party.pname as p2str from  " & temp1 & " inner join party on " & temp1 & ".pcode = party.pcode where mno ='" & Replace(LTrim(tstr1), "'", "''") & "' and ucase(acctype) = 'CR' order by autoinc ", mcon, 3, -1)
                                    Else
                                        If rs.State = 1 Then rs.Close()
                                        rs = Nothing
                                        rs = New ADODB.Recordset
                                        rs.Open("select " & temp1 & ".partycode,party.pname as p2str from  " & temp1 & " inner join party on " & temp1 & ".partycode = party.pcode where mno ='" & Replace(LTrim(tstr1), "'", "''") & "' and ucase(acctype) = 'DR' order by autoinc ", mcon, 3, -1)
                                    End If
                                    ' Only the first matching line's party name is shown, even
                                    ' when several lines sit on the other side.
                                    myform.MSHFlexGrid1.set_TextMatrix(mycnt, 1, "To " & rs("p2str").Value)
                                    myform.MSHFlexGrid1.set_TextMatrix(mycnt, 4, "")
                                    ' dramount is rounded to two decimals through Format before it
                                    ' is added to msl and to the balance.
                                    msl = msl + Format(rs3("dramount").Value, "#########0.00")
                                    myform.MSHFlexGrid1.set_TextMatrix(mycnt, 3, Format(rs3("dramount").Value, "########0.00"))
                                    balamt = balamt + Format$(rs3("dramount").Value, "#########0.00")
                                ElseIf UCase(rs3("acctype").Value) = "CR" Then
                                    If i <> 4 Then
                                        If rs.State = 1 Then rs.Close()
                                        rs = Nothing
                                        rs = New ADODB.Recordset
                                        rs.Open("Select " & temp1 & ".pcode, party.pname as p2str from  " & temp1 & " inner join party on " & temp1 & ".pcode = party.pcode where mno ='" & Replace(LTrim(tstr1), "'", "''") & "' and ucase(acctype) = 'DR' order by autoinc ", mcon, 3, -1)
                                    Else
                                        If rs.State = 1 Then rs.Close()
                                        rs = Nothing
                                        rs = New ADODB.Recordset
                                        rs.Open("select " & temp1 & ".partycode,party.pname as p2str from  " & temp1 & " inner join party on " & temp1 & ".partycode = party.pcode where mno ='" & Replace(LTrim(tstr1), "'", "''") & "' and ucase(acctype) = 'CR' order by autoinc ", mcon, 3, -1)
                                    End If
                                    myform.MSHFlexGrid1.set_TextMatrix(mycnt, 1, "By " & rs("p2str").Value)
                                    myform.MSHFlexGrid1.set_TextMatrix(mycnt, 4, Format(rs3("cramount").Value, "########0.00"))
                                    ' cramount is rounded the same way before it is added to mst
                                    ' and subtracted from the balance.
                                    mst = mst + Format(rs3("cramount").Value, "#########0.00")
                                    myform.MSHFlexGrid1.set_TextMatrix(mycnt, 3, "")
                                    balamt = balamt - Format$(rs3("cramount").Value, "#########0.00")
                                End If
                                If balamt > 0 Then
                                    myform.MSHFlexGrid1.set_TextMatrix(mycnt, 5, Format$(balamt, "########0.00") & " Dr.")
                                Else
                                    myform.MSHFlexGrid1.set_TextMatrix(mycnt, 5, Format$(balamt * (-1), "########0.00") & " Cr.")
                                End If
                                ' Outside the footer case, the narration comes from the header row
                                ' in the xcontra table that has the same mno.
                                If i <> 4 Then
                                    If rsop.State = 1 Then rsop.Close()
                                    rsop = Nothing
                                    rsop = New ADODB.Recordset
                                    rsop.Open("select " & xcontra & ".* from  " & xcontra & " where mno='" & Replace(LTrim(rs3("mno").Value), "'", "''") & "'", mcon, 3, -1)
                                    If rsop.RecordCount > 0 Then
                                        myform.MSHFlexGrid1.set_TextMatrix(mycnt, 6, rsop("narration").Value)
                                        ' When the mop value read from rs4 is not "C", the
                                        ' header's mopno, mopdate, moppay, mopbank and cleardate
                                        ' fields are joined into column 8, with dates shown as
                                        ' dd/MM/yy.
                                        If rs4("mop").Value <> "C" Then
                                            myform.MSHFlexGrid1.set_TextMatrix(mycnt, 8, "No. " & LTrim(RTrim(rsop("mopno").Value)) & " Dt." & Format(rsop("mopdate").Value, "dd/MM/yy") & ", " & LTrim(RTrim(rsop("moppay").Value)) & ", " & LTrim(RTrim(rsop("mopbank").Value)) & " C. Dt." & Format(rsop("cleardate").Value, "dd/MM/yy"))
                                        End If
                                    End If
                                Else
                                    myform.MSHFlexGrid1.set_TextMatrix(mycnt, 6, rs3("remarks").Value)
                                End If
                                mycnt = mycnt + 1
                            End If
                        End If
                        rs3.MoveNext()
                    Loop
                End If
                i = i + 1
            Loop While i <= 5
            ' Per-day checkpoint: a True return stops the routine without the totals row or the
            ' user log.
            If JK_ReSetProgressbar("Ledger ", "Preparing...Plz Wait...", 0, 0, "", -1) = True Then
                Exit Sub
            End If
            ' Days advance by one, so the loop runs cdt2 − cdt1 + 1 times. If cdt2 is before cdt1,
            ' only the opening row and the totals row appear.
            dt = dt.AddDays(1)
        Loop
        mycnt = mycnt + 2
        ' After one more row is added, mycnt points at the last row, and the spare blank row above
        ' it becomes a separator whose first cell is painted blue.
        myform.MSHFlexGrid1.Rows = myform.MSHFlexGrid1.Rows + 1
        mycnt = myform.MSHFlexGrid1.Rows - 1
        myform.MSHFlexGrid1.Row = mycnt - 1
        myform.MSHFlexGrid1.Col = 0
        myform.MSHFlexGrid1.CellBackColor = Color.Blue
        myform.MSHFlexGrid1.Row = mycnt
        myform.MSHFlexGrid1.Col = 1
        myform.MSHFlexGrid1.CellBackColor = Color.Yellow
        ' The yellow cells hold the label, the credit total mst in column 4, the debit total msl
        ' in column 3 and the closing balance in column 5.
        myform.MSHFlexGrid1.set_TextMatrix(mycnt, 1, "Total : ")
        myform.MSHFlexGrid1.Row = mycnt
        myform.MSHFlexGrid1.Col = 4
        myform.MSHFlexGrid1.CellBackColor = Color.Yellow
        myform.MSHFlexGrid1.set_TextMatrix(mycnt, 4, Format$(mst, "########0.00"))
        myform.MSHFlexGrid1.Row = mycnt
        myform.MSHFlexGrid1.Col = 3
        myform.MSHFlexGrid1.CellBackColor = Color.Yellow
        myform.MSHFlexGrid1.set_TextMatrix(mycnt, 3, Format$(msl, "########0.00"))
        myform.MSHFlexGrid1.Row = mycnt
        myform.MSHFlexGrid1.Col = 5
        myform.MSHFlexGrid1.CellBackColor = Color.Yellow
        ' The closing balance follows the same Dr/Cr rule as the rows, and opcl2 receives its
        ' absolute value. For example, balamt -300 prints 300.00 Cr and sets opcl2 = 300, ready
        ' for the next call's opening check.
        If balamt > 0 Then
            myform.MSHFlexGrid1.set_TextMatrix(mycnt, 5, Format$(balamt, "########0.00") & " Dr.")
            opcl2 = balamt
        Else
            myform.MSHFlexGrid1.set_TextMatrix(mycnt, 5, Format$(balamt * (-1), "########0.00") & " Cr.")
            opcl2 = balamt * (-1)
        End If
        ' The form is shown only once the grid is complete.
        myform.Show()
        Call JK_CloseProgressbar()
        If mcon.State = 1 Then mcon.Close()
        ' Records the run in the user log with the form caption, the first 200 characters of the
        ' heading and the operator from pms.LoginOperator.
        WriteUserlog(myform.Text, Mid(myform.Label3.Text, 1, 200), constring, pms.LoginOperator, "", "", "", "", Nothing, 1, 0)
        ' Forces a garbage collection so the discarded ADODB recordset wrappers can be reclaimed.
        GC.Collect()
    End Sub


End Module
