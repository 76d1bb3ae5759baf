' Builds a one-party ledger for the days from cdt1 to cdt2 into the MSHFlexGrid of a late-bound
' form, with a progress bar shown while it works. The method first loads each source table's rows
' for the whole date range into static ADODB recordsets, once each. It takes the opening balance
' from MRV_ReturnFreightBalance. It then walks the range one day at a time, scanning a clone of
' every recordset for rows on that day and appending one grid row per entry: date, particulars,
' number, debit, credit, running balance and narration. The running balance opcl is shared by all
' the scans, so the scan order fixes the order of rows within a day. A totals row closes the grid,
' and the absolute closing balance is passed back through opcl2, which the method compares against
' its opening balance when opcl2 is passed in.
Imports Newtonsoft.Json
Imports ELDETRO.ALVALIOIcllDLL
Imports zxing
Imports zxing.common
Imports zxing.qrcode

Partial Module Module2
    ''' <summary>
    ''' PC is compared with the pcode column of party and of the detail tables. opcl2 is read to
    ''' colour the opening-balance cell and is overwritten with the positive closing figure. myform
    ''' is late-bound, so it must expose Text, Label1 to Label3 and MSHFlexGrid1; a missing member
    ''' only shows up at run time.
    ''' </summary>
    Public Sub MRV_V5Ledger(ByRef myform As Object, ByVal constring As String, ByVal cdt1 As Date, ByVal cdt2 As Date, ByRef PC As Integer, ByRef opcl2 As Double)
        ' With On Error Resume Next, any failing statement is skipped and the next line runs, for
        ' example a query naming a field the table lacks. The State and RecordCount tests that
        ' follow are what stop a failed Open from being read further.
        On Error Resume Next

        Dim sr As New ADODB.Recordset
        Dim sr2 As New ADODB.Recordset
        Dim pr As New ADODB.Recordset
        Dim cn As New ADODB.Connection
        ' One connection serves every query in the method and is closed at the end of the normal
        ' path, just before the user log is written.
        cn.Open(constring)
        Dim sqlstr As String
        Dim tempsqlstr, tableS1, tableS2 As String
        Dim S2str, tbstr, MSS3 As String
        Dim a As Double
        Dim totaldb As Double
        Dim temppc As Double
        Dim opcl, toplamt As Double
        Dim totacc As Double
        Dim i, rw, col, ctr, X, Y, Z, Sac, SST As Integer
        Dim s, q, w, v, temprc As Integer

        Dim rs As New ADODB.Recordset
        Dim rst As New ADODB.Recordset  'wholesaledetail
        Dim rs2 As New ADODB.Recordset  'transferoutdetail
        Dim rs1 As New ADODB.Recordset
        Dim rs11 As New ADODB.Recordset 'transferindetail
        Dim rscr As New ADODB.Recordset  'credit
        Dim rsdr As New ADODB.Recordset  'debit
        Dim rsmd As New ADODB.Recordset
        Dim rsm As New ADODB.Recordset 'moneydetail
        Dim rst1 As New ADODB.Recordset 'mjournaldetail
        Dim rs3 As New ADODB.Recordset  'journaldetail
        Dim rs4 As New ADODB.Recordset  'voucherdetail
        Dim rscp As New ADODB.Recordset
        Dim rsftd As New ADODB.Recordset   'footerdetail
        Dim rsCo As New ADODB.Recordset
        Dim rsp, rsMitem, rsmain, rsAmt, rsPty As New ADODB.Recordset
        Dim rsMoney, rsVoucher, rsJournal As New ADODB.Recordset

        Dim Err As String
        Dim STR1 As String
        Dim Str2 As String
        Dim pname As String
        Dim acctype As Integer
        Dim frtamt As String, Frt_Ledger As Double
        Dim ano As String
        Dim ldt, ardt, trdt As Date
        Dim itn As String
        Dim st, tlst As String
        Dim tld, rvd As String
        ' Any progress bar left over from an earlier run is closed before a fresh one is shown for
        ' this ledger.
        JK_CloseProgressbar()

        JK_ShowProgressbar("Ledger ", "Preparing...Plz Wait...", myform, 0, 0, "", False)
        If rsCo.State = 1 Then rsCo.Close()
        rsCo = Nothing
        rsCo = New ADODB.Recordset
        ' The Company row supplies yearfrom, which is the start of the opening-balance period.
        tempsqlstr = "select * from Company"
        ' Open mode 3 gives a static cursor and -1 leaves the lock type unspecified. A static
        ' cursor reports a real RecordCount, and every later "RecordCount > 0" test depends on
        ' that.
        rsCo.Open(tempsqlstr, cn, 3, -1)

        If rsp.State = 1 Then rsp.Close()
        rsp = Nothing
        rsp = New ADODB.Recordset
        tempsqlstr = "select * from party"
        rsp.Open(tempsqlstr, cn, 3, -1)

        If rsMoney.State = 1 Then rsMoney.Close()
        rsMoney = Nothing
        rsMoney = New ADODB.Recordset
        tempsqlstr = "select * from [money]"
        rsMoney.Open(tempsqlstr, cn, 3, -1)

        If rsVoucher.State = 1 Then rsVoucher.Close()
        rsVoucher = Nothing
        rsVoucher = New ADODB.Recordset
        tempsqlstr = "select * from voucher"
        rsVoucher.Open(tempsqlstr, cn, 3, -1)

        If rsJournal.State = 1 Then rsJournal.Close()
        rsJournal = Nothing
        rsJournal = New ADODB.Recordset
        tempsqlstr = "select * from journal"
        rsJournal.Open(tempsqlstr, cn, 3, -1)

        If rsmain.State = 1 Then rsmain.Close()
        rsmain = Nothing
        rsmain = New ADODB.Recordset
        ' The parameter row supplies the tinreportword and toutreportword prefixes used in the
        ' number column for transfer rows.
        tempsqlstr = "select * from parameter"
        rsmain.Open(tempsqlstr, cn, 3, -1)

        Dim n As Integer
        Dim toldate, indate As Date
        Dim debit, credit As Double
        Dim opbal, clbal, opo, Cgross As Double
        Dim allitemdesc(7) As String

        Dim rsis, rsid, rst3 As New ADODB.Recordset
        On Error Resume Next

        ' opcl carries the running balance from the opening figure through every row. totacc
        ' collects the debits and Frt_Ledger the credits, for rows inside the range only, so
        ' neither includes the opening balance.
        opcl = 0
        toplamt = 0
        temppc = 0
        Frt_Ledger = 0
        '''''''''1)party Code & Name
        If rsp.State = 1 Then rsp.Close()
        rsp = Nothing
        rsp = New ADODB.Recordset
        ' The party whose pcode equals PC provides the name for the captions. If there is no such
        ' party, a message box is shown and the method returns before touching the grid.
        tempsqlstr = "select * from party where pcode=" & PC & ""
        rsp.Open(tempsqlstr, cn, 3, -1)
        If rsp.RecordCount > 0 Then
            tlst = rsp.Fields("pname").Value
            acctype = rsp.Fields("accounttype").Value
        Else
            MsgBox("party Not Found")
            Exit Sub
        End If


        '''''Op. Balance
        ldt = rsCo.Fields("yearfrom").Value
        ' The opening balance covers the company's yearfrom through the day before cdt1. A
        ' positive result is shown as a debit balance and a negative one as a credit balance.
        opcl = MRV_ReturnFreightBalance(constring, PC, ldt, cdt1.AddDays(-1), Nothing, Nothing)
        i = 0

        If rsAmt.State = 1 Then rsAmt.Close()
        rsAmt = Nothing
        rsAmt = New ADODB.Recordset
        ' Each date filter rebuilds cdt1 and cdt2 from their text form, taking characters 4-5 as
        ' the month, 1-2 as the day and 7-10 as the year. Text laid out as DD/MM/YYYY becomes a
        ' #MM-DD-YYYY# literal, so the filter only works when dates convert to day-first text.
        ' Sales are not filtered by party here; rows are picked later by date and by a nonzero
        ' amount.
        sqlstr = "select sale.* from  sale where invdate between #" & Mid(cdt1, 4, 2) & "-" & Mid(cdt1, 1, 2) & "-" & Mid(cdt1, 7, 4) & "# and #" & Mid(cdt2, 4, 2) & "-" & Mid(cdt2, 1, 2) & "-" & Mid(cdt2, 7, 4) & "# order by [invdate],autoinc"
        rsAmt.Open(sqlstr, cn, 3, -1)
        If rsAmt.RecordCount > 0 Then
            rsAmt.MoveFirst()
            ' This loop walks every row just to count it into i, and the cursor is then put back
            ' on the first row.
            Do While Not rsAmt.EOF
                i = i + 1
                rsAmt.MoveNext()
            Loop
        End If
        If rsAmt.RecordCount > 0 Then rsAmt.MoveFirst()

        'purchase
        If rsPty.State = 1 Then rsPty.Close()
        rsPty = Nothing
        rsPty = New ADODB.Recordset
        ' Purchases are filtered on sdate but ordered by invdate. The day loop matches them on
        ' sdate.
        rsPty.Open("select purchase.* from  purchase where sdate between #" & Mid(cdt1, 4, 2) & "-" & Mid(cdt1, 1, 2) & "-" & Mid(cdt1, 7, 4) & "# and #" & Mid(cdt2, 4, 2) & "-" & Mid(cdt2, 1, 2) & "-" & Mid(cdt2, 7, 4) & "# order by [invdate],autoinc", cn, 3, -1)
        If rsPty.RecordCount > 0 Then
            rsPty.MoveFirst()
            Do While Not rsPty.EOF
                rsPty.MoveNext()
            Loop
        End If
        If rsPty.RecordCount > 0 Then rsPty.MoveFirst()
        i = 0
        If rst.State = 1 Then rst.Close()
        rst = Nothing
        rst = New ADODB.Recordset
        ' Wholesale rows are ordered by invoice number within a day, and their grid rows appear in
        ' that order.
        sqlstr = "select wholesale.* from  wholesale where invdate between #" & Mid(cdt1, 4, 2) & "-" & Mid(cdt1, 1, 2) & "-" & Mid(cdt1, 7, 4) & "# and #" & Mid(cdt2, 4, 2) & "-" & Mid(cdt2, 1, 2) & "-" & Mid(cdt2, 7, 4) & "# order by [invdate],[invno]"
        rst.Open(sqlstr, cn, 3, -1)
        If rst.RecordCount > 0 Then
            rst.MoveFirst()
            Do While Not rst.EOF
                i = i + 1
                rst.MoveNext()
            Loop
        End If

        ' If JK_ReSetProgressbar returns True, the method ends here, before any grid row is
        ' written and without changing opcl2.
        If JK_ReSetProgressbar("Ledger ", "Preparing...Plz Wait...", 0, 0, "", -1) = True Then
            Exit Sub
        End If

        If rst.RecordCount > 0 Then rst.MoveFirst()
        'transferout
        n = 0
        If rs2.State = 1 Then rs2.Close()
        rs2 = Nothing
        rs2 = New ADODB.Recordset
        ' Transfers out and in, and credit and debit notes, are limited to rows with
        ' postinginaccount set. val() sorts their numbers numerically, so number 9 comes before
        ' number 10 on the same day.
        sqlstr = "select transferout.* from  transferout where invdate between #" & Mid(cdt1, 4, 2) & "-" & Mid(cdt1, 1, 2) & "-" & Mid(cdt1, 7, 4) & "# and #" & Mid(cdt2, 4, 2) & "-" & Mid(cdt2, 1, 2) & "-" & Mid(cdt2, 7, 4) & "# and postinginaccount = true Order by [invdate],val(invno)"
        rs2.Open(sqlstr, cn, 3, -1)
        If rs2.RecordCount > 0 Then
            rs2.MoveFirst()
            Do While Not rs2.EOF
                i = i + 1
                rs2.MoveNext()
            Loop
        End If
        If rs2.RecordCount > 0 Then rs2.MoveFirst()

        'transferin
        If rs11.State = 1 Then rs11.Close()
        rs11 = Nothing
        rs11 = New ADODB.Recordset
        ' Transfers in are dated by sdate, like purchases, and are scanned together with purchases
        ' in the day loop.
        sqlstr = "select transferin.* from  transferin where sdate between #" & Mid(cdt1, 4, 2) & "-" & Mid(cdt1, 1, 2) & "-" & Mid(cdt1, 7, 4) & "# and #" & Mid(cdt2, 4, 2) & "-" & Mid(cdt2, 1, 2) & "-" & Mid(cdt2, 7, 4) & "# and postinginaccount = true Order by [sdate],autoinc"
        rs11.Open(sqlstr, cn, 3, -1)
        If rs11.RecordCount > 0 Then
            rs11.MoveFirst()
            Do While Not rs11.EOF
                rs11.MoveNext()
            Loop
        End If
        If rs11.RecordCount > 0 Then rs11.MoveFirst()
        'crr
        n = 0
        If rscr.State = 1 Then rscr.Close()
        rscr = Nothing
        rscr = New ADODB.Recordset
        sqlstr = "select credit.* from  credit where creditdate between #" & Mid(cdt1, 4, 2) & "-" & Mid(cdt1, 1, 2) & "-" & Mid(cdt1, 7, 4) & "# and #" & Mid(cdt2, 4, 2) & "-" & Mid(cdt2, 1, 2) & "-" & Mid(cdt2, 7, 4) & "# and postinginaccount = true order by [creditdate],val(creditno)"
        rscr.Open(sqlstr, cn, 3, -1)
        If rscr.RecordCount > 0 Then
            rscr.MoveFirst()
            Do While Not rscr.EOF
                n = n + 1
                rscr.MoveNext()
            Loop
        End If
        If rscr.RecordCount > 0 Then rscr.MoveFirst()

        'debit
        If rsdr.State = 1 Then rsdr.Close()
        rsdr = Nothing
        rsdr = New ADODB.Recordset
        ' Debit notes are stored with the same creditdate and creditno column names as credit
        ' notes.
        sqlstr = "select debit.* from  debit where creditdate between #" & Mid(cdt1, 4, 2) & "-" & Mid(cdt1, 1, 2) & "-" & Mid(cdt1, 7, 4) & "# and #" & Mid(cdt2, 4, 2) & "-" & Mid(cdt2, 1, 2) & "-" & Mid(cdt2, 7, 4) & "# and postinginaccount = true order by [creditdate],val(creditno)"
        rsdr.Open(sqlstr, cn, 3, -1)
        If rsdr.RecordCount > 0 Then
            rsdr.MoveFirst()
            Do While Not rsdr.EOF
                rsdr.MoveNext()
            Loop
        End If
        If rsdr.RecordCount > 0 Then rsdr.MoveFirst()

        'Moneydetail
        s = 0
        If rsm.State = 1 Then rsm.Close()
        rsm = Nothing
        rsm = New ADODB.Recordset
        ' moneydetail is the only detail table filtered by party directly. Its rows are still
        ' checked again on mdate and pcode in the day loop.
        sqlstr = "select moneydetail.* from  moneydetail where mdate between #" & Mid(cdt1, 4, 2) & "-" & Mid(cdt1, 1, 2) & "-" & Mid(cdt1, 7, 4) & "# and #" & Mid(cdt2, 4, 2) & "-" & Mid(cdt2, 1, 2) & "-" & Mid(cdt2, 7, 4) & "# and pcode = " & LTrim(Str(PC)) & " order by [mdate],val(mno)"
        rsm.Open(sqlstr, cn, 3, -1)
        If rsm.RecordCount > 0 Then
            rsm.MoveFirst()
            Do While Not rsm.EOF
                s = s + 1
                rsm.MoveNext()
            Loop
        End If

        'voucherdetail
        q = 0
        If rs4.State = 1 Then rs4.Close()
        rs4 = Nothing
        rs4 = New ADODB.Recordset
        ' Voucher detail is loaded as whole vouchers: every line of any voucher that has a line
        ' for this party and a header mdate in range. Lines for other parties stay in the set but
        ' are skipped by the pcode test in the day loop. Contra names are fetched by a separate
        ' query per line.
        sqlstr = "select voucherdetail.* from  voucherdetail where mno in (select voucher.mno from  voucher where mno in (select voucherdetail.mno from  voucherdetail where pcode = " & LTrim(Str(PC)) & ") and  mdate between #" & Mid(cdt1, 4, 2) & "-" & Mid(cdt1, 1, 2) & "-" & Mid(cdt1, 7, 4) & "# and #" & Mid(cdt2, 4, 2) & "-" & Mid(cdt2, 1, 2) & "-" & Mid(cdt2, 7, 4) & "#) order by [mdate],val(mno)"
        rs4.Open(sqlstr, cn, 3, -1)
        If rs4.RecordCount > 0 Then
            rs4.MoveFirst()
            Do While Not rs4.EOF
                q = q + 1
                rs4.MoveNext()
            Loop
        End If

        'journaldetail
        If JK_ReSetProgressbar("Ledger ", "Preparing...Plz Wait...", 0, 0, "", -1) = True Then
            Exit Sub
        End If
        w = 0
        If rs3.State = 1 Then rs3.Close()
        rs3 = Nothing
        rs3 = New ADODB.Recordset
        ' Journal detail is loaded the same way: whole journals that contain a line for PC within
        ' the range.
        sqlstr = "select journaldetail.* from  journaldetail where mno in (select journal.mno from  journal where mno in (select journaldetail.mno from  journaldetail where pcode = " & LTrim(Str(PC)) & ") and  mdate between #" & Mid(cdt1, 4, 2) & "-" & Mid(cdt1, 1, 2) & "-" & Mid(cdt1, 7, 4) & "# and #" & Mid(cdt2, 4, 2) & "-" & Mid(cdt2, 1, 2) & "-" & Mid(cdt2, 7, 4) & "#) order by [mdate],val(mno)"
        rs3.Open(sqlstr, cn, 3, -1)
        If rs3.RecordCount > 0 Then
            rs3.MoveFirst()
            Do While Not rs3.EOF
                w = w + 1
                rs3.MoveNext()
            Loop
        End If

        'footerdetail
        v = 0
        If rsftd.State = 1 Then rsftd.Close()
        rsftd = Nothing
        rsftd = New ADODB.Recordset
        ' Footer detail is filtered on its own pcode and mdate, then widened to every line sharing
        ' those mno values.
        sqlstr = "select footerdetail.* from  footerdetail where mno in (select footerdetail.mno from  footerdetail where pcode = " & LTrim(Str(PC)) & " and  mdate between #" & Mid(cdt1, 4, 2) & "-" & Mid(cdt1, 1, 2) & "-" & Mid(cdt1, 7, 4) & "# and #" & Mid(cdt2, 4, 2) & "-" & Mid(cdt2, 1, 2) & "-" & Mid(cdt2, 7, 4) & "#) order by [mdate],val(mno)"
        rsftd.Open(sqlstr, cn, 3, -1)
        If rsftd.RecordCount > 0 Then
            rsftd.MoveFirst()
        End If

        'mjournaldetail
        If rst1.State = 1 Then rst1.Close()
        rst1 = Nothing
        rst1 = New ADODB.Recordset
        ' mjournal detail follows the voucher and journal pattern, with the date taken from the
        ' mjournal header.
        sqlstr = "select mjournaldetail.* from  mjournaldetail where mno in (select mjournal.mno from  mjournal where mno in (select mjournaldetail.mno from  mjournaldetail where pcode = " & LTrim(Str(PC)) & ") and  mdate between #" & Mid(cdt1, 4, 2) & "-" & Mid(cdt1, 1, 2) & "-" & Mid(cdt1, 7, 4) & "# and #" & Mid(cdt2, 4, 2) & "-" & Mid(cdt2, 1, 2) & "-" & Mid(cdt2, 7, 4) & "#) order by [mdate],val(mno)"
        rst1.Open(sqlstr, cn, 3, -1)
        If rst1.RecordCount > 0 Then
            rst1.MoveFirst()
        End If
        ' The captions carry the trimmed party name. Label3 also states the period, and it is the
        ' text the user log records at the end.
        myform.Text = "LEDGER - " & " " & LTrim(RTrim(tlst))

        myform.Label1.Text = "LEDGER"
        myform.Label2.Text = LTrim(RTrim(tlst))
        myform.Label3.Text = "LEDGER" & " - " & " " & LTrim(RTrim(tlst)) & " From: " & Format(cdt1, "long date") & Space(5) & " To: " & Format(cdt2, "long date")

        allitemdesc(1) = "Date"
        allitemdesc(2) = "Particulars"
        allitemdesc(3) = "No."
        allitemdesc(4) = "Debit Amt."
        allitemdesc(5) = "Credit Amt."
        allitemdesc(6) = "Balance"
        allitemdesc(7) = "Narration"

        ' Row 0 gets the seven headings. The 1500 width set here is replaced for every column just
        ' below.
        For s = 0 To 6
            myform.MSHFlexGrid1.set_ColWidth(s, 1500)
            myform.MSHFlexGrid1.set_TextMatrix(0, s, allitemdesc(s + 1))
        Next
        ' Alignment 7 right-aligns the debit, credit and balance columns, and alignment 1
        ' left-aligns the text columns.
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

        a = 0
        rw = 0
        col = 0
        ctr = 0
        X = 0
        Z = 0
        ' ldt is reused: it held yearfrom for the opening balance and now becomes the day cursor
        ' of the main loop.
        ldt = cdt1
        opbal = 0
        opo = 0

        ' Despite its name, col holds a grid row index. Each entry is written at col, col then
        ' moves down one, and Rows grows by one alongside it.
        col = myform.MSHFlexGrid1.rows
        myform.MSHFlexGrid1.rows = myform.MSHFlexGrid1.rows + 1


        ' The opening row shows this label and, in the balance column, the absolute balance
        ' followed by Dr. or Cr. An opening balance of exactly zero leaves that cell blank,
        ' because neither branch below runs.
        myform.MSHFlexGrid1.set_TextMatrix(col, 1, "Op. Bal. :")
        On Error Resume Next
        '''''Op. Balance
        If opcl > 0 Then
            ' The colour check only runs when the new row index is above 5, meaning the grid
            ' already held more than five rows. opcl2 holds a positive figure, so it is compared
            ' with opcl for a debit and with -opcl for a credit. A mismatch is coloured light
            ' coral and a match green; for example, opcl = -250 with opcl2 = 250 gives green.
            If col > 5 Then
                If opcl2 <> opcl Then
                    myform.MSHFlexGrid1.row = col
                    myform.MSHFlexGrid1.col = 5
                    myform.MSHFlexGrid1.CellBackcolor = Color.LightCoral
                Else
                    myform.MSHFlexGrid1.row = col
                    myform.MSHFlexGrid1.col = 5
                    myform.MSHFlexGrid1.CellBackcolor = Color.Green
                End If
            End If
            myform.MSHFlexGrid1.set_TextMatrix(col, 5, Format(opcl, "########0.00") & " Dr.")
        ElseIf opcl < 0 Then
            If col > 5 Then
                If opcl2 <> opcl * -1 Then
                    myform.MSHFlexGrid1.row = col
                    myform.MSHFlexGrid1.col = 5
                    myform.MSHFlexGrid1.CellBackcolor = Color.LightCoral
                Else
                    myform.MSHFlexGrid1.row = col
                    myform.MSHFlexGrid1.col = 5
                    myform.MSHFlexGrid1.CellBackcolor = Color.Green
                End If
            End If
            myform.MSHFlexGrid1.set_TextMatrix(col, 5, Format((opcl * -1), "########0.00") & " Cr.")
        End If

        ' A fresh row is reserved for the first entry. Rows stays one ahead of col, so one blank
        ' row remains after the last entry, just above the totals.
        col = myform.MSHFlexGrid1.rows
        myform.MSHFlexGrid1.rows = myform.MSHFlexGrid1.rows + 1

        ' The loop makes one pass per calendar day from cdt1 to cdt2 inclusive, and each pass
        ' rescans every loaded recordset in full. Within a day the rows come out as purchases,
        ' transfers in, sales, wholesale, transfers out, credit notes, debit notes, then money,
        ' journal, voucher, footer and mjournal lines.
        Do While ldt <= cdt2
            ' The result of this call is not checked. The check at the end of each pass decides
            ' whether to stop.
            JK_ReSetProgressbar("Ledger ", "Preparing...Plz Wait...", 0, 0, "", -1)
            If rsp.RecordCount > 0 Then rsp.MoveFirst()
            If rs1.State = 1 Then rs1.Close()
            rs1 = Nothing
            rs1 = New ADODB.Recordset


            STR1 = " "
            Str2 = " "
            ' Purchases and transfers in share one loop: temprc chooses the recordset, the
            ' detail-table name in STR1 and the number prefix in Str2.
            For temprc = 1 To 2

                If rs1.State = 1 Then rs1.Close()
                rs1 = Nothing
                rs1 = New ADODB.Recordset

                If temprc = 1 Then
                    ' Clone gives a separate cursor over the same rows, so scanning rs1 does not
                    ' move rsPty.
                    rs1 = rsPty.Clone(-1)
                    STR1 = "purchasedetail"
                    Str2 = "PUR-"
                ElseIf temprc = 2 Then
                    rs1 = rs11.Clone(-1)
                    STR1 = "transferindetail"
                    ' The transfer-in prefix is the tinreportword value from the parameter row
                    ' followed by a hyphen.
                    Str2 = rsmain.Fields("tinreportword").Value + "-"
                End If
                If rs1.State = 1 Then
                    If rs1.RecordCount > 0 Then rs1.MoveFirst()
                    Do While Not rs1.EOF
                        ' Rows are compared with the current day by exact Date value. A stored
                        ' time of day would keep a row from matching any day.
                        If rs1.Fields("sdate").Value = ldt Then
                            ' frtamt is given a field name, frieght, only when PC is 10. The same
                            ' test decides below whether the amount goes to the debit or credit
                            ' column.
                            If PC = 10 Then
                                frtamt = "frieght"
                            End If
                            ' Format rounds the amount to two decimals, and the text is converted
                            ' back to Double. A value such as 0.004 therefore becomes 0 and the
                            ' row is skipped by the next test.
                            totaldb = Format(rs1.Fields(frtamt).Value, "########0.00")
                            If totaldb <> 0 Then
                                myform.MSHFlexGrid1.Rows = myform.MSHFlexGrid1.Rows + 1
                                myform.MSHFlexGrid1.set_TextMatrix(col, 0, Format(ldt, "dd/MM/yyyy"))

                                If rsp.State = 1 Then rsp.Close()
                                rsp = Nothing
                                rsp = New ADODB.Recordset

                                ' The party of each document is fetched by that document's own
                                ' pcode, replacing rsp. Its name and the document gross go into
                                ' Particulars with a To prefix.
                                tempsqlstr = "select * from party where pcode=" & rs1.Fields("pcode").Value
                                rsp.Open(tempsqlstr, cn, 3, -1)

                                If rsp.RecordCount > 0 Then
                                    myform.MSHFlexGrid1.set_TextMatrix(col, 1, "To - " & LTrim(rsp.Fields("pname").Value) & "  (" & Format(rs1.Fields("gross").Value, "########0.00") & ")")
                                End If
                                myform.MSHFlexGrid1.set_TextMatrix(col, 2, Str2 & LTrim(rs1.Fields("sno").Value))
                                If PC = 10 Then
                                    ' For purchases and transfers in, a positive amount is a
                                    ' debit: it goes to column 3, totacc and opcl. A negative
                                    ' amount is shown as a positive credit in column 4, added to
                                    ' Frt_Ledger and subtracted from opcl.
                                    If totaldb > 0 Then
                                        myform.MSHFlexGrid1.set_TextMatrix(col, 3, Format(totaldb, "#########0.00"))
                                        totacc = totacc + Format(totaldb, "#########0.00")
                                        opcl = opcl + Format(totaldb, "#########0.00")
                                    Else
                                        myform.MSHFlexGrid1.set_TextMatrix(col, 4, Format(totaldb * (-1), "########0.00"))
                                        Frt_Ledger = Frt_Ledger + Format(totaldb * (-1), "#########0.00")
                                        opcl = opcl - Format(totaldb * (-1), "#########0.00")
                                    End If
                                End If

                                ' The running balance shows opcl as Dr. when it is above zero and
                                ' as Cr. otherwise, so a balance of exactly zero reads 0.00 Cr.
                                If opcl > 0 Then
                                    myform.MSHFlexGrid1.set_TextMatrix(col, 5, Format(opcl, "########0.00") & " Dr.")
                                Else
                                    myform.MSHFlexGrid1.set_TextMatrix(col, 5, Format(opcl * (-1), "########0.00") & " Cr.")
                                End If
                                ' The document's remarks field fills the narration column.
                                myform.MSHFlexGrid1.set_TextMatrix(col, 6, rs1.Fields("remarks").Value)
                                col = col + 1


                            End If
                        End If
                        rs1.MoveNext()
                    Loop
                End If
            Next temprc


            'sales
            For i = 1 To 1
                If rs1.State = 1 Then rs1.Close()
                rs1 = Nothing
                rs1 = New ADODB.Recordset


                STR1 = " "
                Str2 = " "
                ' Sale, wholesale and transfer-out rows share one loop inside a For i loop that
                ' runs once. i held the row count from above and is overwritten here.
                For temprc = 1 To 3

                    If rs1.State = 1 Then rs1.Close()
                    rs1 = Nothing
                    rs1 = New ADODB.Recordset

                    If temprc = 1 Then
                        rs1 = rsAmt.Clone(-1)
                        STR1 = "saledetail"
                        Str2 = "SALE-"
                    ElseIf temprc = 2 Then
                        rs1 = rst.Clone(-1)
                        STR1 = "wholesaledetail"
                        Str2 = "WHL-"
                    ElseIf temprc = 3 Then
                        rs1 = rs2.Clone(-1)
                        STR1 = "transferoutdetail"
                        ' The transfer-out prefix comes from toutreportword in the parameter row.
                        Str2 = rsmain.Fields("toutreportword").Value + "-"
                    End If
                    If rs1.State = 1 Then
                        If rs1.RecordCount > 0 Then rs1.MoveFirst()
                        Do While Not rs1.EOF
                            If rs1.Fields("invdate").Value = ldt Then
                                If PC = 10 Then
                                    frtamt = "frieght"
                                End If

                                totaldb = Format(rs1.Fields(frtamt).Value, "########0.00")
                                If totaldb <> 0 Then
                                    myform.MSHFlexGrid1.Rows = myform.MSHFlexGrid1.Rows + 1
                                    myform.MSHFlexGrid1.set_TextMatrix(col, 0, Format(ldt, "dd/MM/yyyy"))

                                    If rsp.State = 1 Then rsp.Close()
                                    rsp = Nothing
                                    rsp = New ADODB.Recordset

                                    tempsqlstr = "select * from party where pcode=" & rs1.Fields("pcode").Value
                                    rsp.Open(tempsqlstr, cn, 3, -1)

                                    If rsp.RecordCount > 0 Then
                                        myform.MSHFlexGrid1.set_TextMatrix(col, 1, "To - " & LTrim(rsp.Fields("pname").Value) & "  (" & Format(rs1.Fields("gross").Value, "########0.00") & ")")
                                    End If
                                    myform.MSHFlexGrid1.set_TextMatrix(col, 2, Str2 & LTrim(rs1.Fields("invno").Value))
                                    If PC = 10 Then
                                        ' Sales-side documents take the opposite sign to
                                        ' purchases: a positive amount is a credit, and the other
                                        ' amount column is cleared. For example, opcl 100 Dr. plus
                                        ' a sale of 30 leaves 70.00 Dr.; a further sale of 90
                                        ' leaves -20, shown as 20.00 Cr.
                                        If totaldb > 0 Then
                                            myform.MSHFlexGrid1.set_TextMatrix(col, 4, Format(totaldb, "#########0.00"))
                                            Frt_Ledger = Frt_Ledger + Format(totaldb, "#########0.00")
                                            opcl = opcl - Format(totaldb, "#########0.00")
                                            myform.MSHFlexGrid1.set_TextMatrix(col, 3, "")
                                        Else
                                            myform.MSHFlexGrid1.set_TextMatrix(col, 3, Format(totaldb * (-1), "########0.00"))
                                            totacc = totacc + Format(totaldb * (-1), "#########0.00")
                                            opcl = opcl + Format(totaldb * (-1), "#########0.00")
                                            myform.MSHFlexGrid1.set_TextMatrix(col, 4, "")
                                        End If
                                    End If

                                    If opcl > 0 Then
                                        myform.MSHFlexGrid1.set_TextMatrix(col, 5, Format(opcl, "########0.00") & " Dr.")
                                    Else
                                        myform.MSHFlexGrid1.set_TextMatrix(col, 5, Format(opcl * (-1), "########0.00") & " Cr.")
                                    End If
                                    myform.MSHFlexGrid1.set_TextMatrix(col, 6, rs1.Fields("remarks").Value)
                                    col = col + 1


                                End If
                            End If
                            rs1.MoveNext()
                        Loop
                    End If
                Next temprc
            Next i
            'Credit note
            If rscr.State = 1 Then
                If rscr.RecordCount > 0 Then rscr.MoveFirst()

                Do While Not rscr.EOF
                    If rscr.Fields("creditdate").Value = ldt Then
                        If PC = 10 Then
                            ' Credit notes read their amount from the freight field, which is
                            ' spelled differently from the frieght field of sales and purchases. A
                            ' positive value is a debit, and Particulars start with By.
                            frtamt = "freight"
                        End If
                        totaldb = Format(rscr.Fields(frtamt).Value, "########0.00")
                        If totaldb <> 0 Then
                            myform.MSHFlexGrid1.Rows = myform.MSHFlexGrid1.Rows + 1
                            myform.MSHFlexGrid1.set_TextMatrix(col, 0, Format(ldt, "dd/MM/yyyy"))
                            If rsp.State = 1 Then rsp.Close()
                            rsp = Nothing
                            rsp = New ADODB.Recordset

                            tempsqlstr = "select * from party where pcode=" & rscr.Fields("pcode").Value
                            rsp.Open(tempsqlstr, cn, 3, -1)
                            If rsp.RecordCount > 0 Then
                                myform.MSHFlexGrid1.set_TextMatrix(col, 1, "By - " & LTrim(rsp.Fields("pname").Value) & "  (" & Format(rscr.Fields("gross").Value, "########0.00") & ")")
                            End If

                            ' The number column gets a fixed CDT- prefix followed by creditno.
                            myform.MSHFlexGrid1.set_TextMatrix(col, 2, "CDT" & "-" & LTrim(rscr.Fields("creditno").Value))
                            If PC = 10 Then
                                If totaldb > 0 Then
                                    myform.MSHFlexGrid1.set_TextMatrix(col, 3, Format(totaldb, "#########0.00"))
                                    totacc = totacc + Format(totaldb, "#########0.00")
                                    opcl = opcl + Format(totaldb, "#########0.00")
                                Else
                                    myform.MSHFlexGrid1.set_TextMatrix(col, 4, Format(totaldb * (-1), "########0.00"))
                                    Frt_Ledger = Frt_Ledger + Format(totaldb * (-1), "#########0.00")
                                    opcl = opcl - Format(totaldb * (-1), "#########0.00")
                                End If
                            End If
                            If opcl > 0 Then
                                myform.MSHFlexGrid1.set_TextMatrix(col, 5, Format(opcl, "########0.00") & " Dr.")
                            Else
                                myform.MSHFlexGrid1.set_TextMatrix(col, 5, Format(opcl * (-1), "########0.00") & " Cr.")
                            End If
                            myform.MSHFlexGrid1.set_TextMatrix(col, 6, rscr.Fields("remarks").Value)
                            col = col + 1


                        End If
                    End If
                    rscr.MoveNext()
                Loop
            End If

            'debit
            If rsdr.State = 1 Then
                If rsdr.RecordCount > 0 Then rsdr.MoveFirst()

                Do While Not rsdr.EOF
                    If rsdr.Fields("creditdate").Value = ldt Then
                        If PC = 10 Then
                            ' Debit notes read otheradj instead, with the number prefixed DBT-. A
                            ' positive value is a credit, the reverse of credit notes.
                            frtamt = "otheradj"
                        End If
                        totaldb = Format(rsdr.Fields(frtamt).Value, "########0.00")
                        If totaldb <> 0 Then
                            myform.MSHFlexGrid1.Rows = myform.MSHFlexGrid1.Rows + 1
                            myform.MSHFlexGrid1.set_TextMatrix(col, 0, Format(ldt, "dd/MM/yyyy"))
                            If rsp.State = 1 Then rsp.Close()
                            rsp = Nothing
                            rsp = New ADODB.Recordset

                            tempsqlstr = "select * from party where pcode=" & rsdr.Fields("pcode").Value
                            rsp.Open(tempsqlstr, cn, 3, -1)
                            If rsp.RecordCount > 0 Then
                                myform.MSHFlexGrid1.set_TextMatrix(col, 1, "To - " & LTrim(rsp.Fields("pname").Value) & "  (" & Format(rsdr.Fields("gross").Value, "########0.00") & ")")
                            End If
                            myform.MSHFlexGrid1.set_TextMatrix(col, 2, "DBT" & "-" & LTrim(rsdr.Fields("creditno").Value))

                            If PC = 10 Then
                                If totaldb > 0 Then
                                    myform.MSHFlexGrid1.set_TextMatrix(col, 4, Format(totaldb, "#########0.00"))
                                    Frt_Ledger = Frt_Ledger + Format(totaldb, "#########0.00")
                                    opcl = opcl - Format(totaldb, "#########0.00")
                                Else
                                    myform.MSHFlexGrid1.set_TextMatrix(col, 3, Format(totaldb * (-1), "########0.00"))
                                    totacc = totacc + Format(totaldb * (-1), "#########0.00")
                                    opcl = opcl + Format(totaldb * (-1), "##########0.00")

                                End If
                            End If
                            If opcl > 0 Then
                                myform.MSHFlexGrid1.set_TextMatrix(col, 5, Format(opcl, "########0.00") & " Dr.")
                            Else
                                myform.MSHFlexGrid1.set_TextMatrix(col, 5, Format(opcl * (-1), "########0.00") & " Cr.")
                            End If
                            myform.MSHFlexGrid1.set_TextMatrix(col, 6, rsdr.Fields("remarks").Value)
                            col = col + 1


                        End If
                    End If
                    rsdr.MoveNext()
                Loop
            End If

            temprc = 0
            If rs1.State = 1 Then rs1.Close()
            rs1 = Nothing
            rs1 = New ADODB.Recordset


            STR1 = " "
            Str2 = " "
            tld = " "
            ' The five voucher-style sources share one loop. For temprc 1-3 the matching header
            ' table is also cloned into rsmd and named in tld for the narration lookup. Footer (4)
            ' and mjournal (5) close rsmd, and footer lines take their narration from their own
            ' remarks.
            For temprc = 1 To 5

                If rs1.State = 1 Then rs1.Close()
                rs1 = Nothing
                rs1 = New ADODB.Recordset

                If temprc = 1 Then
                    rs1 = rsm.Clone(-1)
                    rsmd = rsMoney.Clone(-1)
                    STR1 = "moneydetail"
                    tld = "[Money]"
                    Str2 = "MRT-"
                ElseIf temprc = 2 Then
                    rs1 = rs3.Clone(-1)
                    rsmd = rsJournal.Clone(-1)
                    STR1 = "journaldetail"
                    tld = "Journal"
                    Str2 = "JRL-"
                ElseIf temprc = 3 Then
                    rs1 = rs4.Clone(-1)
                    rsmd = rsVoucher.Clone(-1)
                    STR1 = "voucherdetail"
                    tld = "Voucher"
                    Str2 = "VHR-"
                ElseIf temprc = 4 Then
                    rs1 = rsftd.Clone(-1)
                    If rsmd.State = 1 Then rsmd.Close()
                    STR1 = "footerdetail"
                    tld = ""
                    Str2 = ""
                ElseIf temprc = 5 Then
                    rs1 = rst1.Clone(-1)
                    If rsmd.State = 1 Then rsmd.Close()
                    STR1 = "mjournaldetail"
                    tld = "Mjournal"
                    Str2 = ""
                End If

                If rs1.State = 1 Then
                    If rs1.RecordCount > 0 Then rs1.MoveFirst()
                    Do While Not rs1.EOF
                        If rs1.Fields("mdate").Value = ldt Then
                            ' These lines are kept only when their own pcode equals PC. No amount
                            ' test is made, so a line with a zero amount still gets a row.
                            If rs1.Fields("pcode").Value = PC Then

                                myform.MSHFlexGrid1.Rows = myform.MSHFlexGrid1.Rows + 1
                                myform.MSHFlexGrid1.set_TextMatrix(col, 0, Format(ldt, "dd/MM/yyyy"))

                                ' Footer lines show their type field before the mno, while the
                                ' other sources use the fixed prefix in Str2.
                                If temprc <> 4 Then
                                    myform.MSHFlexGrid1.set_TextMatrix(col, 2, Str2 & LTrim(rs1.Fields("mno").Value))
                                Else
                                    myform.MSHFlexGrid1.set_TextMatrix(col, 2, rs1.Fields("type").Value & "-" & LTrim(rs1.Fields("mno").Value))
                                End If

                                itn = LTrim(rs1.Fields("mno").Value)
                                ' acctype decides the side. A DR line adds dramount to column 3,
                                ' totacc and opcl. A CR line puts cramount in column 4, subtracts
                                ' it from opcl and adds it to Frt_Ledger. A line with any other
                                ' acctype still gets a row with date, number and balance, but no
                                ' amount or particulars.
                                If UCase(rs1.Fields("acctype").Value) = "DR" Then
                                    If temprc <> 4 Then
                                        If sr2.State = 1 Then sr2.Close()
                                        sr2 = Nothing
                                        sr2 = New ADODB.Recordset
                                        ' The contra party is the first line, by autoinc, of the
                                        ' same mno whose acctype is CR, and its name fills
                                        ' Particulars after To. Quotes in mno are doubled before
                                        ' the value goes into the SQL string.
                                        sr2.Open("select " & STR1 & ".pcode,party.pname as p2str from  " & STR1 & " inner join party on " & STR1 & ".pcode = party.pcode where mno ='" & Replace(LTrim(itn), "'", "''") & "' and ucase(acctype) = 'CR' order by autoinc ", cn, 3, -1)
                                    Else
                                        If sr2.State = 1 Then sr2.Close()
                                        sr2 = Nothing
                                        sr2 = New ADODB.Recordset
                                        ' Footer lines keep the party in partycode, and this join
                                        ' looks for lines of the same acctype, DR here, rather
                                        ' than the opposite one.
                                        sr2.Open("select " & STR1 & ".partycode,party.pname as p2str from  " & STR1 & " inner join party on " & STR1 & ".partycode = party.pcode where mno ='" & Replace(LTrim(itn), "'", "''") & "' and ucase(acctype) = 'DR' order by autoinc ", cn, 3, -1)
                                    End If
                                    ' If the contra query returns no line, reading p2str raises an
                                    ' error, On Error Resume Next skips the assignment, and
                                    ' Particulars stays empty.
                                    myform.MSHFlexGrid1.set_TextMatrix(col, 1, "To " & sr2.Fields("p2str").Value)
                                    myform.MSHFlexGrid1.set_TextMatrix(col, 4, "")
                                    totacc = totacc + Format(rs1.Fields("dramount").Value, "##########0.00")
                                    myform.MSHFlexGrid1.set_TextMatrix(col, 3, Format(rs1.Fields("dramount").Value, "########0.00"))
                                    opcl = opcl + Format(rs1.Fields("dramount").Value, "##########0.00")
                                Else
                                    If UCase(rs1.Fields("acctype").Value) = "CR" Then
                                        If temprc <> 4 Then
                                            If sr2.State = 1 Then sr2.Close()
                                            sr2 = Nothing
                                            sr2 = New ADODB.Recordset
                                            ' For a CR line the contra is the first DR line of the
                                            ' same mno, and its name follows By.
                                            sr2.Open("Select " & STR1 & ".pcode, party.pname as p2str from  " & STR1 & " inner join party on " & STR1 & ".pcode = party.pcode where mno ='" & Replace(LTrim(itn), "'", "''") & "' and ucase(acctype) = 'DR' order by autoinc ", cn, 3, -1)
                                        Else
                                            If sr2.State = 1 Then sr2.Close()
                                            sr2 = Nothing
                                            sr2 = New ADODB.Recordset
                                            sr2.Open("select " & STR1 & ".partycode,party.pname as p2str from  " & STR1 & " inner join party on " & STR1 & ".partycode = party.pcode where mno ='" & Replace(LTrim(itn), "'", "''") & "' and ucase(acctype) = 'CR' order by autoinc ", cn, 3, -1)
                                        End If
                                        myform.MSHFlexGrid1.set_TextMatrix(col, 1, "By " & sr2.Fields("p2str").Value)
                                        myform.MSHFlexGrid1.set_TextMatrix(col, 4, Format(rs1.Fields("cramount").Value, "########0.00"))
                                        opcl = opcl - Format(rs1.Fields("cramount").Value, "#########0.00")
                                        Frt_Ledger = Frt_Ledger + Format(rs1.Fields("cramount").Value, "#########0.00")
                                        myform.MSHFlexGrid1.set_TextMatrix(col, 3, "")

                                    End If
                                End If
                                If opcl > 0 Then
                                    myform.MSHFlexGrid1.set_TextMatrix(col, 5, Format(opcl, "########0.00") & " Dr.")
                                Else
                                    myform.MSHFlexGrid1.set_TextMatrix(col, 5, Format(opcl * (-1), "########0.00") & " Cr.")
                                End If

                                ' The narration comes from the header row with the same mno, in
                                ' the table named by tld. Footer lines use their own remarks
                                ' instead.
                                If temprc <> 4 Then
                                    If rs.State = 1 Then rs.Close()
                                    rs = Nothing
                                    rs = New ADODB.Recordset
                                    rs.Open("select " & tld & ".* from  " & tld & " where mno='" & Replace(LTrim(rs1.Fields("mno").Value), "'", "''") & "'", cn, 3, -1)
                                    If rs.RecordCount > 0 Then
                                        myform.MSHFlexGrid1.set_TextMatrix(col, 6, rs.Fields("narration").Value)
                                        ' When the mop field in rsmd's current row is not C,
                                        ' column 8 receives the instrument number and date, payee,
                                        ' bank and clear date, all read from the header row in rs.
                                        If rsmd.Fields("mop").Value <> "C" Then
                                            myform.MSHFlexGrid1.set_TextMatrix(col, 8, "No. " & LTrim(RTrim(rs.Fields("mopno").Value)) & " Dt." & Format(rs.Fields("mopdate").Value, "dd/MM/yy") & ", " & LTrim(RTrim(rs.Fields("moppay").Value)) & ", " & LTrim(RTrim(rs.Fields("mopbank").Value)) & " C. Dt." & Format(rs.Fields("cleardate").Value, "dd/MM/yy"))
                                        End If
                                    End If
                                Else
                                    myform.MSHFlexGrid1.set_TextMatrix(col, 6, rs1.Fields("remarks").Value)
                                End If

                                col = col + 1
                            End If
                        End If
                        rs1.MoveNext()
                    Loop
                End If


            Next temprc

            ' If this returns True, the method stops after the current day. The rows already
            ' written stay, and the totals row and the opcl2 update are skipped.
            If JK_ReSetProgressbar("Ledger ", "Preparing...Plz Wait...", 0, 0, "", -1) = True Then
                Exit Sub
            End If
            ' AddDays moves to the next calendar day. If cdt1 is after cdt2, the loop body never
            ' runs, and only the opening row and the totals appear.
            ldt = ldt.AddDays(1)
        Loop
        ' The col + 2 value is replaced at once. The totals row is always the last grid row, one
        ' below the blank row the entry loop leaves.
        col = col + 2
        myform.MSHFlexGrid1.rows = myform.MSHFlexGrid1.rows + 1
        col = myform.MSHFlexGrid1.rows - 1

        ' The first cell of that blank row is coloured blue as a separator, and cells in the
        ' totals row are coloured yellow.
        myform.MSHFlexGrid1.row = col - 1
        myform.MSHFlexGrid1.col = 0
        myform.MSHFlexGrid1.CellBackColor = Color.Blue
        myform.MSHFlexGrid1.set_TextMatrix(col, 1, "Total : ")

        myform.MSHFlexGrid1.row = col
        myform.MSHFlexGrid1.col = 1
        myform.MSHFlexGrid1.CellBackColor = Color.Yellow

        ' Column 4 totals every credit posted in the range and column 3 every debit. Neither
        ' includes the opening balance, so closing = opening + column 3 - column 4; for example,
        ' 100 Dr. + 50 - 200 gives -50, shown as 50.00 Cr.
        myform.MSHFlexGrid1.set_TextMatrix(col, 4, Format(Frt_Ledger, "########0.00"))
        myform.MSHFlexGrid1.row = col
        myform.MSHFlexGrid1.col = 4
        myform.MSHFlexGrid1.CellBackColor = Color.Yellow

        myform.MSHFlexGrid1.set_TextMatrix(col, 3, Format(totacc, "########0.00"))
        myform.MSHFlexGrid1.row = col
        myform.MSHFlexGrid1.col = 3
        myform.MSHFlexGrid1.CellBackColor = Color.Yellow

        myform.MSHFlexGrid1.row = col
        myform.MSHFlexGrid1.col = 5
        myform.MSHFlexGrid1.CellBackColor = Color.Yellow


        ' The closing balance is written with Dr. or Cr., and its absolute value goes back in
        ' opcl2. The sign itself is not returned, so 50 Dr. and 50 Cr. both give opcl2 = 50.
        If opcl > 0 Then
            myform.MSHFlexGrid1.set_TextMatrix(col, 5, Format(opcl, "########0.00") & " Dr.")
            opcl2 = opcl
        Else
            myform.MSHFlexGrid1.set_TextMatrix(col, 5, Format((opcl * (-1)), "########0.00") & " Cr.")
            opcl2 = opcl * (-1)
        End If
        ' The progress bar and then the connection are closed here, at the end of the normal path.
        JK_CloseProgressbar()

        If cn.State = 1 Then
            cn.Close()
        End If

        ' The user log records the form caption and the first 200 characters of Label3, which
        ' names the party and the period.
        Call PmsUtl.WriteUserlog(myform.Text, Mid(myform.Label3.Text, 1, 200), constring, pms.LoginOperator, "", "", "", "", Nothing, 1, 0)

        ' Forces a full garbage collection after the many recordsets created in the method have
        ' been released.
        GC.Collect()

    End Sub
End Module
