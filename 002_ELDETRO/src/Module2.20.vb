' Builds a day-by-day ledger for one account (party code PC) into the caller's MSHFlexGrid1,
' reading the data through ADO with Jet/Access-style SQL. MRV_VLedger first checks that the party
' exists and takes its opening balance from MRV_ReturnBalance. It then preloads recordsets
' filtered to the date range: account type 12 loads purchase, transferin and debit rows, type 13
' loads sale, wholesale, transferout and credit rows, and every type loads money, journal,
' voucher, footer and mjournal detail rows. Next it steps one day at a time from cdt1 to cdt2 and
' scans clones of each preloaded set for rows dated that day, so the grid comes out ordered by
' date and then by source. Each posted row moves the running balance opcl, where positive means Dr
' and negative means Cr, and adds to PT (credit column) or PT1 (debit column) for the closing
' Total row. On entry opcl2 is compared with the new opening balance to colour that cell, and on
' exit it holds the size of the closing balance.
Option Strict Off
Option Explicit On
Partial Module Module2
    ''' <summary>
    ''' myform is late-bound, so it must expose MSHFlexGrid1, Label3 and Text. cdt1 and cdt2 bound
    ''' the report inclusively. PC is the ledger party's pcode. opcl2 is read to colour the opening
    ''' balance and overwritten with the closing balance. Rows are appended to the grid and are
    ''' never cleared here.
    ''' </summary>
    Public Sub MRV_VLedger(ByRef myform As Object, ByVal constring As String, ByVal cdt1 As Date, ByVal cdt2 As Date, ByRef PC As Integer, ByRef opcl2 As Double)
        ' Every runtime error is ignored and execution resumes at the next statement. A failed
        ' query or a missing field therefore leaves the affected cell or value unchanged, and the
        ' report still finishes.
        On Error Resume Next
        Dim adate, bdate As Object
        ' A single connection serves every query in the sub and is closed only on the normal path
        ' at the end.
        Dim CON As ADODB.Connection = New ADODB.Connection()
        CON.Open(constring)
        Dim rsline As ADODB.Recordset = New ADODB.Recordset
        Dim rs1way As ADODB.Recordset = New ADODB.Recordset
        Dim mno, mtable, a, pname, pname1 As String
        Dim rowcoun, i, irecord, totalsale, totalpay As Integer
        Dim opcl As Double
        Dim mtype As Object
        Dim drm As ADODB.Recordset = New ADODB.Recordset
        Dim drcn As ADODB.Recordset = New ADODB.Recordset
        Dim djournal As ADODB.Recordset = New ADODB.Recordset
        Dim ddebit As ADODB.Recordset = New ADODB.Recordset
        Dim drs2 As ADODB.Recordset = New ADODB.Recordset
        Dim dcntr As ADODB.Recordset = New ADODB.Recordset
        Dim dpur As ADODB.Recordset = New ADODB.Recordset
        Dim dsale As ADODB.Recordset = New ADODB.Recordset
        Dim rsparty As ADODB.Recordset = New ADODB.Recordset
        Dim rsmoney As ADODB.Recordset = New ADODB.Recordset
        Dim rsvoucher As ADODB.Recordset = New ADODB.Recordset
        Dim rsjournal As ADODB.Recordset = New ADODB.Recordset
        Dim rssale As ADODB.Recordset = New ADODB.Recordset
        Dim rstransferout As ADODB.Recordset = New ADODB.Recordset
        Dim rsparameter As ADODB.Recordset = New ADODB.Recordset
        Dim icount As Double
        ' Closes any progress bar left open before showing a fresh one for this report.
        Call JK_CloseProgressbar()
        Call JK_ShowProgressbar("LEDGER ", "Preparing...", myform, 0, 0, "", False)
        ' Dates go into SQL as month-first strings between # signs, which is how Jet reads date
        ' literals whatever the machine's regional format.
        adate = Format$(cdt1, "MM/dd/yyyy")
        bdate = Format$(cdt2, "MM/dd/yyyy")
        If rsparty.State = 1 Then rsparty.Close()
        rsparty = Nothing
        rsparty = New ADODB.Recordset
        ' Whole-table loads. rsmoney, rsjournal and rsvoucher are cloned later as header sources
        ' in the money, journal and voucher pass.
        a = "select * from party"
        rsparty.Open(a, CON, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
        If rsmoney.State = 1 Then rsmoney.Close()
        rsmoney = Nothing
        rsmoney = New ADODB.Recordset
        a = "select * from [money]"
        rsmoney.Open(a, CON, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
        If rsvoucher.State = 1 Then rsvoucher.Close()
        rsvoucher = Nothing
        rsvoucher = New ADODB.Recordset
        a = "select * from voucher"
        rsvoucher.Open(a, CON, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
        If rsjournal.State = 1 Then rsjournal.Close()
        rsjournal = Nothing
        rsjournal = New ADODB.Recordset
        a = "select * from journal"
        rsjournal.Open(a, CON, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
        If rsparameter.State = 1 Then rsparameter.Close()
        rsparameter = Nothing
        rsparameter = New ADODB.Recordset
        a = "select * from parameter"
        rsparameter.Open(a, CON, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
        If rssale.State = 1 Then rssale.Close()
        rssale = Nothing
        rssale = New ADODB.Recordset
        a = "select * from sale"
        rssale.Open(a, CON, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
        If rstransferout.State = 1 Then rstransferout.Close()
        rstransferout = Nothing
        rstransferout = New ADODB.Recordset
        a = "select * from Transferout"
        rstransferout.Open(a, CON, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
        ' JK_ReSetProgressbar is polled throughout. When it returns True the sub exits at once,
        ' before the grid or the totals are complete.
        If JK_ReSetProgressbar("LEDGER ", "Preparing...", 0, 0, "", -1) Then Exit Sub
        Dim daterunning As Date
        Dim PT As Double = 0
        Dim PT1 As Double = 0
        Dim dpay As ADODB.Recordset = New ADODB.Recordset
        Dim dvoucher As ADODB.Recordset = New ADODB.Recordset
        Dim drs1 As ADODB.Recordset = New ADODB.Recordset
        Dim drec As ADODB.Recordset = New ADODB.Recordset
        Dim rs2way As ADODB.Recordset = New ADODB.Recordset
        Dim dpurdetail As ADODB.Recordset = New ADODB.Recordset
        Dim rstr As ADODB.Recordset = New ADODB.Recordset
        Dim rsdrcn As ADODB.Recordset = New ADODB.Recordset

        ' Only indexes 1 to 7 are filled. The header loop maps column i to aryhead(i + 1).
        Dim aryhead(7) As String

        If rsparty.State = 1 Then rsparty.Close()
        rsparty = Nothing
        rsparty = New ADODB.Recordset
        ' Reopens rsparty filtered to the ledger party alone. The earlier full-table load of party
        ' is discarded here.
        a = "select * from party where pcode=" & PC
        rsparty.Open(a, CON, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
        ' A static cursor makes RecordCount report the real row count, so zero here means no party
        ' has this code.
        If rsparty.RecordCount > 0 Then
            pname = rsparty.Fields("pname").Value
            mtype = rsparty.Fields("accounttype").Value
        Else
            ' Unknown party code: the user is told and nothing is drawn. The connection and
            ' progress bar are left as they are.
            MsgBox("party Not Found")
            Exit Sub
        End If
        If JK_ReSetProgressbar("LEDGER ", "Preparing...", 0, 0, "", -1) Then Exit Sub
        ' Opening balance as of cdt1. Its sign follows the same convention as the display below:
        ' positive is shown Dr., negative Cr.
        opcl = MRV_ReturnBalance(PC, constring, cdt1, 1, 1, Nothing, Nothing)
        irecord = 0
        ' accounttype decides which trading tables feed the ledger. Types other than 12 and 13 get
        ' only the money, journal, voucher, footer and mjournal entries.
        If mtype = 13 Then
            If dsale.State = 1 Then dsale.Close()
            dsale = Nothing
            dsale = New ADODB.Recordset
            ' Sales are not filtered by party. Each invoice is later reduced to the detail lines
            ' whose tax plan posts to PC, and invoices with no such lines are skipped.
            dsale.Open("select sale.* from  sale where invdate between # " & adate & "# and # " & bdate & " # order by [invdate],autoinc", CON, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
            If dsale.RecordCount > 0 Then
                dsale.MoveFirst()
                ' Walks the set to its end to count rows. The MoveFirst calls that follow put the
                ' cursor back at the first row.
                Do While Not dsale.EOF
                    irecord = irecord + 1
                    dsale.MoveNext()
                Loop
            End If
            If dsale.RecordCount > 0 Then dsale.MoveFirst()
            irecord = 0
            If dpur.State = 1 Then dpur.Close()
            dpur = Nothing
            dpur = New ADODB.Recordset
            ' Wholesale invoices in range, ordered by date and then invoice number, with no party
            ' filter, for the same reason as sales.
            dpur.Open("select wholesale.* from  wholesale where invdate between # " & adate & "# and # " & bdate & " # order by [invdate],[invno]", CON, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
            If dpur.RecordCount > 0 Then
                dpur.MoveFirst()
                Do While Not dpur.EOF
                    irecord = irecord + 1
                    dpur.MoveNext()
                Loop
            End If
            If JK_ReSetProgressbar("LEDGER ", "Preparing...", 0, 0, "", -1) Then Exit Sub
            If dpur.RecordCount > 0 Then dpur.MoveFirst()
            icount = 0
            If dcntr.State = 1 Then dcntr.Close()
            dcntr = Nothing
            dcntr = New ADODB.Recordset
            ' Only transfers flagged postinginaccount are included. val(invno) sorts invoice
            ' numbers numerically, so for example 10 comes after 9 rather than after 1.
            dcntr.Open("select transferout.* from  transferout where invdate between # " & adate & "# and # " & bdate & " # and postinginaccount = true Order by [invdate],val(invno)", CON, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
            If dcntr.RecordCount > 0 Then
                dcntr.MoveFirst()
                Do While Not dcntr.EOF
                    irecord = irecord + 1
                    dcntr.MoveNext()
                Loop
            End If
            If dcntr.RecordCount > 0 Then dcntr.MoveFirst()
            totalpay = 0
            If drec.State = 1 Then drec.Close()
            drec = Nothing
            drec = New ADODB.Recordset
            ' Credit notes in range that are flagged for posting. Their amounts later come from
            ' creditdetail lines mapped to PC's tax plan.
            a = "select credit.* from  credit where creditdate between # " & adate & "# and # " & bdate & " # and postinginaccount = true order by [creditdate],val(creditno)"
            drec.Open(a, CON, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
            If drec.RecordCount > 0 Then
                drec.MoveFirst()
                Do While Not drec.EOF
                    totalpay = totalpay + 1
                    drec.MoveNext()
                Loop
            End If
            If drec.RecordCount > 0 Then drec.MoveFirst()
            If JK_ReSetProgressbar("LEDGER ", "Preparing...", 0, 0, "", -1) Then Exit Sub
        ElseIf mtype = 12 Then
            irecord = 0
            If drs1.State = 1 Then drs1.Close()
            drs1 = Nothing
            drs1 = New ADODB.Recordset
            ' Purchases in range, ordered only by sdate. Within one day they appear in whatever
            ' order Jet returns them.
            drs1.Open("select purchase.* from  purchase where sdate between # " & adate & "# and # " & bdate & " # order by [sdate]", CON, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
            If drs1.RecordCount > 0 Then
                drs1.MoveFirst()
                Do While Not drs1.EOF
                    irecord = irecord + 1
                    drs1.MoveNext()
                Loop
            End If
            If drs1.RecordCount > 0 Then drs1.MoveFirst()
            icount = 0
            If drs2.State = 1 Then drs2.Close()
            drs2 = Nothing
            drs2 = New ADODB.Recordset
            ' Transfers in that are flagged postinginaccount, ordered by date and then by numeric
            ' sno.
            drs2.Open("select transferin.* from  transferin where sdate between # " & adate & "# and # " & bdate & " # and postinginaccount = true order by [sdate],val(sno)", CON, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
            If drs2.RecordCount > 0 Then
                drs2.MoveFirst()
                Do While Not drs2.EOF
                    irecord = irecord + 1
                    drs2.MoveNext()
                Loop
            End If
            If JK_ReSetProgressbar("LEDGER ", "Preparing...", 0, 0, "", -1) Then Exit Sub
            If drs2.RecordCount > 0 Then drs2.MoveFirst()
            totalpay = 0
            If ddebit.State = 1 Then ddebit.Close()
            ddebit = Nothing
            ddebit = New ADODB.Recordset
            ' Debit notes share the credit table's column names (creditdate, creditno). They are
            ' later posted as credits against this ledger.
            ddebit.Open("select debit.* from  debit where creditdate between # " & adate & "# and # " & bdate & " # and postinginaccount = true order by [creditdate],val(creditno)", CON, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
            If ddebit.RecordCount > 0 Then
                ddebit.MoveFirst()
                Do While Not ddebit.EOF
                    totalpay = totalpay + 1
                    ddebit.MoveNext()
                Loop
            End If
            If ddebit.RecordCount > 0 Then ddebit.MoveFirst()
        End If
        If JK_ReSetProgressbar("LEDGER ", "Preparing...", 0, 0, "", -1) Then Exit Sub
        rowcoun = 0
        If dpay.State = 1 Then dpay.Close()
        dpay = Nothing
        dpay = New ADODB.Recordset
        ' Money receipt or payment lines belonging to this party. Str puts a leading space before
        ' non-negative numbers, which LTrim removes before the value is placed in the SQL.
        dpay.Open("select moneydetail.* from  moneydetail where mdate between # " & adate & "# and # " & bdate & " # and pcode = " & LTrim(Str(PC)) & " order by [mdate],val(mno)", CON, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
        If dpay.RecordCount > 0 Then
            dpay.MoveFirst()
            Do While Not dpay.EOF
                rowcoun = rowcoun + 1
                dpay.MoveNext()
            Loop
        End If
        totalpay = 0
        If dvoucher.State = 1 Then dvoucher.Close()
        dvoucher = Nothing
        dvoucher = New ADODB.Recordset
        ' Selects every line of each voucher that has at least one line for PC and a header date
        ' in range, so other parties' lines come too. The day loop keeps only rows whose pcode
        ' equals PC.
        dvoucher.Open("select voucherdetail.* from  voucherdetail where mno in (select voucher.mno from  voucher where mno in (select voucherdetail.mno from  voucherdetail where pcode = " & LTrim(Str(PC)) & ") and  mdate between # " & adate & "# and # " & bdate & " #) order by [mdate],val(mno)", CON, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
        If dvoucher.RecordCount > 0 Then
            dvoucher.MoveFirst()
            Do While Not dvoucher.EOF
                totalpay = totalpay + 1
                dvoucher.MoveNext()
            Loop
        End If
        If JK_ReSetProgressbar("LEDGER ", "Preparing...", 0, 0, "", -1) Then Exit Sub
        totalsale = 0
        If djournal.State = 1 Then djournal.Close()
        djournal = Nothing
        djournal = New ADODB.Recordset
        ' Same nested selection for journals: all lines of journals touching PC whose header date
        ' is in range.
        djournal.Open("select journaldetail.* from  journaldetail where mno in (select journal.mno from  journal where mno in (select journaldetail.mno from  journaldetail where pcode = " & LTrim(Str(PC)) & ") and  mdate between # " & adate & "# and # " & bdate & " #) order by [mdate],val(mno)", CON, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
        If djournal.RecordCount > 0 Then
            djournal.MoveFirst()
            Do While Not djournal.EOF
                totalpay = totalpay + 1
                djournal.MoveNext()
            Loop
        End If
        If drcn.State = 1 Then drcn.Close()
        drcn = Nothing
        drcn = New ADODB.Recordset
        ' Footer lines are chosen by mno among footerdetail rows for PC within the range. Both the
        ' date and the party test sit inside the subquery.
        a = "select footerdetail.* from  footerdetail where mno in (select footerdetail.mno from  footerdetail where pcode = " & LTrim(Str(PC)) & " and  mdate between # " & adate & "# and # " & bdate & " #) order by [mdate],val(mno)"
        drcn.Open(a, CON, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
        If drcn.RecordCount > 0 Then
            drcn.MoveFirst()
        End If
        If JK_ReSetProgressbar("LEDGER ", "Preparing...", 0, 0, "", -1) Then Exit Sub
        If drm.State = 1 Then drm.Close()
        drm = Nothing
        drm = New ADODB.Recordset
        ' Same nested selection for mjournal vouchers as for journals and vouchers.
        drm.Open("select mjournaldetail.* from  mjournaldetail where mno in (select mjournal.mno from  mjournal where mno in (select mjournaldetail.mno from  mjournaldetail where pcode = " & LTrim(Str(PC)) & ") and  mdate between # " & adate & "# and # " & bdate & " #) order by [mdate],val(mno)", CON, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
        If drm.RecordCount > 0 Then
            drm.MoveFirst()
        End If
        ' Row 0 becomes the fixed header row and no column is fixed, so the date column scrolls
        ' with the rest.
        myform.MSHFlexGrid1.FixedCols = 0
        myform.MSHFlexGrid1.FixedRows = 1
        myform.Text = "LEDGER"
        ' pname still holds the ledger party's name here. It is reused below as a voucher-number
        ' prefix, so the title must be set before the day loop.
        myform.Label3.Text = "LEDGER -  " + LTrim(RTrim(pname)) & " From: " & Format$(cdt1, "long date") & Space(5) & " To: " & Format$(cdt2, "long date")
        aryhead(1) = "Date"
        aryhead(2) = "Particulars"
        aryhead(3) = "No."
        aryhead(4) = "Debit Amt."
        aryhead(5) = "Credit Amt."
        aryhead(6) = "Balance"
        aryhead(7) = "Narration"
        ' Writes headers into row 0, columns 0 to 6, taking names from aryhead 1 to 7. Every
        ' column starts at width 1500, and some are widened below.
        For i = 0 To 6
            Call myform.MSHFlexGrid1.set_ColWidth(i, 1500)
            Call myform.MSHFlexGrid1.set_TextMatrix(0, i, aryhead(i + 1))
        Next
        ' Text columns (date, particulars, number, narration) use alignment 1 and the three amount
        ' columns use 7, the flexgrid left-centre and right-centre settings.
        Call myform.MSHFlexGrid1.set_ColAlignment(0, 1)
        Call myform.MSHFlexGrid1.set_ColAlignment(1, 1)
        Call myform.MSHFlexGrid1.set_ColAlignment(2, 1)
        Call myform.MSHFlexGrid1.set_ColAlignment(3, 7)
        Call myform.MSHFlexGrid1.set_ColAlignment(4, 7)
        Call myform.MSHFlexGrid1.set_ColAlignment(5, 7)
        Call myform.MSHFlexGrid1.set_ColAlignment(6, 1)
        ' Final widths. Particulars and narration are wider because they hold party names, gross
        ' amounts and free text.
        Call myform.MSHFlexGrid1.set_ColWidth(0, 1500)
        Call myform.MSHFlexGrid1.set_ColWidth(1, 3500)
        Call myform.MSHFlexGrid1.set_ColWidth(2, 1500)
        Call myform.MSHFlexGrid1.set_ColWidth(3, 1500)
        Call myform.MSHFlexGrid1.set_ColWidth(4, 1500)
        Call myform.MSHFlexGrid1.set_ColWidth(5, 2000)
        Call myform.MSHFlexGrid1.set_ColWidth(6, 3000)
        ' daterunning advances in whole days from cdt1. Rows match only when their date equals it
        ' exactly, so cdt1 is expected to carry no time of day.
        daterunning = cdt1
        i = 0
        ' Row indexes are zero-based, so the current Rows count is the index of the row about to
        ' be added. The opening-balance row is appended after anything already in the grid.
        irecord = myform.MSHFlexGrid1.Rows
        myform.MSHFlexGrid1.Rows = myform.MSHFlexGrid1.Rows + 1
        Call myform.MSHFlexGrid1.set_TextMatrix(irecord, 1, "Op. Bal. :")
        ' Zero counts as Dr. here, giving "0.00 Dr.". Running balances below use > 0, so a zero
        ' balance there shows as "0.00 Cr.".
        If opcl >= 0 Then
            ' Colouring applies only when more than five rows already precede this one. Red means
            ' opcl2 differs from this opening balance and green means it matches.
            If irecord > 5 Then
                If opcl2 <> opcl Then
                    myform.MSHFlexGrid1.row = irecord
                    myform.MSHFlexGrid1.col = 5
                    myform.MSHFlexGrid1.CellBackcolor = Color.LightCoral
                Else
                    myform.MSHFlexGrid1.row = irecord
                    myform.MSHFlexGrid1.col = 5
                    myform.MSHFlexGrid1.CellBackcolor = Color.Green
                End If
            End If
            ' Format pattern "########0.00" always keeps two decimals and at least one integer
            ' digit, for example 1234.5 becomes "1234.50".
            Call myform.MSHFlexGrid1.set_TextMatrix(irecord, 5, Format$(opcl, "########0.00") & " Dr.")
        ElseIf opcl < 0 Then
            If irecord > 5 Then
                ' The comparison is by size only. If opcl2 holds 250 and the opening balance is
                ' -250, then -250 * -1 = 250 matches and the cell turns green.
                If opcl2 <> opcl * (-1) Then
                    myform.MSHFlexGrid1.row = irecord
                    myform.MSHFlexGrid1.col = 5
                    myform.MSHFlexGrid1.CellBackcolor = Color.LightCoral
                Else
                    myform.MSHFlexGrid1.row = irecord
                    myform.MSHFlexGrid1.col = 5
                    myform.MSHFlexGrid1.CellBackcolor = Color.Green
                End If
            End If
            Call myform.MSHFlexGrid1.set_TextMatrix(irecord, 5, Format$(opcl * (-1), "########0.00") & " Cr.")
        End If
        ' irecord now points at a fresh blank row. Each posted entry writes that row and adds one
        ' more, so a spare row always sits below the current one.
        irecord = myform.MSHFlexGrid1.Rows
        myform.MSHFlexGrid1.Rows = myform.MSHFlexGrid1.Rows + 1
        ' Outer loop over calendar days, inclusive of cdt2. Every preloaded set is rescanned from
        ' its start for each day, so the work grows with days times rows.
        Do While daterunning <= cdt2
            If JK_ReSetProgressbar("LEDGER ", "Preparing...", 0, 0, "", -1) Then Exit Sub
            ' Rewinds the filtered party and parameter sets at the start of each day.
            If rsparty.RecordCount > 0 Then rsparty.MoveFirst()
            If rsparameter.RecordCount > 0 Then rsparameter.MoveFirst()
            ' Type 12: purchases and transfers in add to the balance as debits, and debit notes
            ' reduce it as credits.
            If mtype = 12 Then
                If rs2way.State = 1 Then rs2way.Close()
                rs2way = Nothing
                rs2way = New ADODB.Recordset
                mtable = " "
                pname = " "
                ' Pass 1 reads purchases and pass 2 reads transfers in. pname becomes the No.
                ' column prefix and mtable the detail table to total.
                For i = 1 To 2
                    If rs2way.State = 1 Then rs2way.Close()
                    rs2way = Nothing
                    rs2way = New ADODB.Recordset
                    If i = 1 Then
                        ' Clone gives a separate cursor over the preloaded rows, so scanning it
                        ' leaves drs1's own position alone.
                        rs2way = drs1.Clone(ADODB.LockTypeEnum.adLockUnspecified)
                        pname = "PUR-"
                        mtable = "purchasedetail"
                    ElseIf i = 2 Then
                        rs2way = drs2.Clone(ADODB.LockTypeEnum.adLockUnspecified)
                        ' The prefix for transfer numbers comes from the tinreportword parameter
                        ' with "-" appended.
                        pname = KbModCommonForAll.GetParameterDataTable("tinreportword", False, 0) + "-"
                        mtable = "transferindetail"
                    End If
                    ' State 1 is the ADO open state. A clone of a set that never opened is
                    ' skipped.
                    If rs2way.State = 1 Then
                        If rs2way.RecordCount > 0 Then rs2way.MoveFirst()
                        Do While Not rs2way.EOF
                            ' Only rows dated daterunning are posted on this pass. Rows for other
                            ' days are picked up when the loop reaches their day.
                            If CDate(rs2way.Fields("sdate").Value) = daterunning Then
                                mno = rs2way.Fields("sno").Value
                                ' Totals line value plus excise/CST and kot amounts, less
                                ' discount, for this document's lines whose taxper names a tax
                                ' plan posting to PC.
                                a = "select sum(total+excisecstamt+kotamount-discountamount) as TSale from  " & mtable & "  where sno ='" & Replace(LTrim(mno), "'", "''") & "' and taxper in (select taxplan.taxname from  taxplan where taxplanaccount = " & LTrim(Str(PC)) & ") "
                                If rs1way.State = 1 Then rs1way.Close()
                                rs1way = Nothing
                                rs1way = New ADODB.Recordset
                                rs1way.Open(a, CON, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
                                ' SUM over zero matching lines returns Null, so documents with no
                                ' lines for this account add no grid row.
                                If Not IsDBNull(rs1way.Fields("tsale").Value) Then
                                    Call myform.MSHFlexGrid1.set_TextMatrix(irecord, 3, Format$(rs1way.Fields("tsale").Value, "########0.00"))
                                    ' Format$ rounds to two decimals before the string is
                                    ' converted back to Double, so totals add rounded figures;
                                    ' 10.456 adds as 10.46.
                                    PT1 = PT1 + Format$(rs1way.Fields("tsale").Value, "#########0.00")
                                    ' Adds the next spare row before filling the current one,
                                    ' keeping irecord always within Rows.
                                    myform.MSHFlexGrid1.Rows = myform.MSHFlexGrid1.Rows + 1
                                    Call myform.MSHFlexGrid1.set_TextMatrix(irecord, 0, Format$(daterunning, "dd/MM/yyyy"))
                                    If rsparty.State = 1 Then rsparty.Close()
                                    rsparty = Nothing
                                    rsparty = New ADODB.Recordset
                                    ' Looks up the document's own party, not the ledger party, for
                                    ' the Particulars text.
                                    a = "select * from party where pcode=" & rs2way.Fields("pcode").Value
                                    rsparty.Open(a, CON, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
                                    ' Particulars shows the supplying party and, in brackets, the
                                    ' document's gross amount, while the debit column carries only
                                    ' the portion mapped to PC.
                                    Call myform.MSHFlexGrid1.set_TextMatrix(irecord, 1, "By - " + LTrim(RTrim(rsparty.Fields("pname").Value)) & " (" & Format$(rs2way.Fields("gross").Value, "#########0.00") & " )")
                                    Call myform.MSHFlexGrid1.set_TextMatrix(irecord, 2, pname & LTrim(RTrim(rs2way.Fields("sno").Value)))
                                    Call myform.MSHFlexGrid1.set_TextMatrix(irecord, 4, "")
                                    ' Purchases increase the balance. With opcl at -100, a TSale
                                    ' of 30 gives -70, shown as "70.00 Cr.".
                                    opcl = opcl + Format$(rs1way.Fields("tsale").Value, "#########0.00")
                                    ' Strictly positive is Dr.; zero and negative show as Cr. with
                                    ' the sign removed.
                                    If opcl > 0 Then
                                        Call myform.MSHFlexGrid1.set_TextMatrix(irecord, 5, Format$(opcl, "########0.00") & " Dr.")
                                    Else
                                        Call myform.MSHFlexGrid1.set_TextMatrix(irecord, 5, Format$(opcl * (-1), "########0.00") & " Cr.")
                                    End If
                                    ' Fetches the header row again by sno to read its remarks for
                                    ' the narration column.
                                    If i = 1 Then
                                        If dpurdetail.State = 1 Then dpurdetail.Close()
                                        dpurdetail = Nothing
                                        dpurdetail = New ADODB.Recordset
                                        a = "select * from purchase where sno='" & Replace(rs2way.Fields("sno").Value & "", "'", "''") & "'"
                                        dpurdetail.Open(a, CON, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
                                    ElseIf i = 2 Then
                                        If dpurdetail.State = 1 Then dpurdetail.Close()
                                        dpurdetail = Nothing
                                        dpurdetail = New ADODB.Recordset
                                        a = "select * from transferin where sno='" & Replace(rs2way.Fields("sno").Value & "", "'", "''") & "'"
                                        dpurdetail.Open(a, CON, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
                                    End If
                                    ' Narration column 6 takes the header's remarks field.
                                    Call myform.MSHFlexGrid1.set_TextMatrix(irecord, 6, dpurdetail.Fields("remarks").Value)
                                    irecord = irecord + 1
                                End If
                            End If
                            rs2way.MoveNext()
                        Loop
                    End If
                Next
                ' Debit notes reduce the balance and go in the credit column, adding to PT.
                If ddebit.State = 1 Then
                    If ddebit.RecordCount > 0 Then ddebit.MoveFirst()
                    Do While Not ddebit.EOF
                        If CDate(ddebit.Fields("creditdate").Value) = daterunning Then
                            mno = ddebit.Fields("creditno").Value
                            If rs1way.State = 1 Then rs1way.Close()
                            rs1way = Nothing
                            rs1way = New ADODB.Recordset
                            ' Debit note value is the sum of amount minus discount over lines
                            ' whose taxtype maps to PC.
                            a = "Select sum(amount-discount) As TSale from  debitdetail  where creditno ='" & Replace(LTrim(RTrim(mno)), "'", "''") & "' and taxtype in (select taxplan.taxname from  taxplan where taxplanaccount = " & LTrim(Str(PC)) & ") "
                            rs1way.Open(a, CON, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
                            If rs1way.State = 1 Then
                                If Not IsDBNull(rs1way.Fields("tsale").Value) Then
                                    Call myform.MSHFlexGrid1.set_TextMatrix(irecord, 4, Format$(rs1way.Fields("tsale").Value, "########0.00"))
                                    PT = PT + Format$(rs1way.Fields("tsale").Value, "#########0.00")
                                    myform.MSHFlexGrid1.Rows = myform.MSHFlexGrid1.Rows + 1
                                    Call myform.MSHFlexGrid1.set_TextMatrix(irecord, 0, Format$(daterunning, "dd/MM/yyyy"))
                                    If rsparty.State = 1 Then rsparty.Close()
                                    rsparty = Nothing
                                    rsparty = New ADODB.Recordset
                                    a = "select * from party where pcode=" & ddebit.Fields("pcode").Value
                                    rsparty.Open(a, CON, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
                                    Call myform.MSHFlexGrid1.set_TextMatrix(irecord, 1, "By - " & LTrim(RTrim(rsparty.Fields("pname").Value)) & " " & Format$(ddebit.Fields("gross").Value, "#########0.00"))
                                    Call myform.MSHFlexGrid1.set_TextMatrix(irecord, 2, "DBT - " & LTrim(RTrim(ddebit.Fields("creditno").Value)))
                                    ' Subtracting moves the balance toward Cr. For example 50 less
                                    ' 80 gives -30, shown as "30.00 Cr.".
                                    opcl = opcl - Format$(rs1way.Fields("tsale").Value, "#########0.00")
                                    If opcl > 0 Then
                                        Call myform.MSHFlexGrid1.set_TextMatrix(irecord, 5, Format$(opcl, "########0.00") & " Dr.")
                                    Else
                                        Call myform.MSHFlexGrid1.set_TextMatrix(irecord, 5, Format$(opcl * (-1), "########0.00") & " Cr.")
                                    End If
                                    Call myform.MSHFlexGrid1.set_TextMatrix(irecord, 6, ddebit.Fields("remarks").Value)
                                    irecord = irecord + 1
                                End If
                            End If
                        End If
                        ddebit.MoveNext()
                    Loop
                End If
            ElseIf mtype = 13 Then
                ' Type 13: sales, wholesale and transfers out reduce the balance as credits, and
                ' credit notes add to it as debits.
                If rs2way.State = 1 Then rs2way.Close()
                rs2way = Nothing
                rs2way = New ADODB.Recordset
                mtable = " "
                pname = " "
                ' Pass 1 is sales, pass 2 wholesale and pass 3 transfers out, each with its own
                ' prefix and detail table.
                For i = 1 To 3
                    If rs2way.State = 1 Then rs2way.Close()
                    rs2way = Nothing
                    rs2way = New ADODB.Recordset
                    If i = 1 Then
                        rs2way = dsale.Clone(ADODB.LockTypeEnum.adLockUnspecified)
                        pname = "SALE-"
                        mtable = "saledetail"
                    ElseIf i = 2 Then
                        rs2way = dpur.Clone(ADODB.LockTypeEnum.adLockUnspecified)
                        pname = "WHL-"
                        mtable = "wholesaledetail"
                    ElseIf i = 3 Then
                        rs2way = dcntr.Clone(ADODB.LockTypeEnum.adLockUnspecified)
                        ' The prefix for transfer-out numbers comes from the toutreportword
                        ' parameter with "-" appended.
                        pname = KbModCommonForAll.GetParameterDataTable("toutreportword", False, 0) + "-"
                        mtable = "transferoutdetail"
                    End If
                    If rs2way.State = 1 Then
                        If rs2way.RecordCount > 0 Then rs2way.MoveFirst()
                        Do While Not rs2way.EOF
                            If CDate(rs2way.Fields("invdate").Value) = daterunning Then
                                mno = rs2way.Fields("invno").Value
                                If rs1way.State = 1 Then rs1way.Close()
                                rs1way = Nothing
                                rs1way = New ADODB.Recordset
                                rs1way.Open("Select sum(iif(taxplan.afterbefore=1, ((saledetail.amount - saledetail.discount) * taxplan.percent / 100), saledetail.amount * taxplan.percent / 100))  As taxv from  saledetail inner join  taxplan On saledetail.taxper = taxplan.taxname where (saledetail.taxper In (Select taxplan.taxname from taxplan where taxplanaccount = " & LTrim(Str(PC)) & ")) And saledetail.invno ='" & Replace(LTrim(RTrim(mno)), "'", "''") & "'", CON, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
                                ' TSale is amount minus discount over this invoice's lines in the
                                ' current detail table whose taxper maps to PC. The preceding
                                ' query's result is replaced by this one.
                                a = "select sum(" & mtable & ".amount - " & mtable & ".discount) as TSale from  " & mtable & "  where invno ='" & Replace(LTrim(RTrim(mno)), "'", "''") & "' and taxper in (select taxplan.taxname from  taxplan where taxplanaccount =" & LTrim(Str(PC)) & ")"
                                If rs1way.State = 1 Then rs1way.Close()
                                rs1way = Nothing
                                rs1way = New ADODB.Recordset
                                rs1way.Open(a, CON, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
                                ' Invoices with no line under PC's tax plans yield Null and are
                                ' skipped entirely.
                                If Not IsDBNull(rs1way.Fields("tsale").Value) Then
                                    Call myform.MSHFlexGrid1.set_TextMatrix(irecord, 4, Format$(rs1way.Fields("tsale").Value, "########0.00"))
                                    PT = PT + Format$(rs1way.Fields("tsale").Value, "#########0.00")
                                    myform.MSHFlexGrid1.Rows = myform.MSHFlexGrid1.Rows + 1
                                    Call myform.MSHFlexGrid1.set_TextMatrix(irecord, 0, Format$(daterunning, "dd/MM/yyyy"))
                                    If rsparty.State = 1 Then rsparty.Close()
                                    rsparty = Nothing
                                    rsparty = New ADODB.Recordset
                                    a = "select * from party where pcode=" & rs2way.Fields("pcode").Value
                                    rsparty.Open(a, CON, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
                                    ' Particulars is written only when the invoice's party is
                                    ' found. Otherwise the cell stays empty while the amounts are
                                    ' still posted.
                                    If rsparty.RecordCount > 0 Then
                                        Call myform.MSHFlexGrid1.set_TextMatrix(irecord, 1, "To - " & LTrim(rsparty.Fields("pname").Value) & " (" & Format$(rs2way.Fields("gross").Value, "########0.00") & ")")
                                    End If
                                    Call myform.MSHFlexGrid1.set_TextMatrix(irecord, 2, pname & LTrim(rs2way.Fields("invno").Value))
                                    Call myform.MSHFlexGrid1.set_TextMatrix(irecord, 3, "")
                                    ' Sales-side documents are credits to this account and are
                                    ' subtracted from the running balance.
                                    opcl = opcl - Format$(rs1way.Fields("tsale").Value, "#########0.00")
                                    If opcl > 0 Then
                                        Call myform.MSHFlexGrid1.set_TextMatrix(irecord, 5, Format$(opcl, "########0.00") & " Dr.")
                                    Else
                                        Call myform.MSHFlexGrid1.set_TextMatrix(irecord, 5, Format$(opcl * (-1), "########0.00") & " Cr.")
                                    End If
                                    ' Re-reads the header from sale, wholesale or transferout,
                                    ' matching the pass, to get its remarks.
                                    If i = 1 Then
                                        If dpurdetail.State = 1 Then dpurdetail.Close()
                                        dpurdetail = Nothing
                                        dpurdetail = New ADODB.Recordset
                                        a = "select * from sale where invno='" & Replace(rs2way.Fields("invno").Value & "", "'", "''") & "'"
                                        dpurdetail.Open(a, CON, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
                                    ElseIf i = 2 Then
                                        If dpurdetail.State = 1 Then dpurdetail.Close()
                                        dpurdetail = Nothing
                                        dpurdetail = New ADODB.Recordset
                                        a = "select * from wholesale where invno='" & Replace(rs2way.Fields("invno").Value & "", "'", "''") & "'"
                                        dpurdetail.Open(a, CON, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
                                    ElseIf i = 3 Then
                                        If dpurdetail.State = 1 Then dpurdetail.Close()
                                        dpurdetail = Nothing
                                        dpurdetail = New ADODB.Recordset
                                        a = "select * from transferout where invno='" & Replace(rs2way.Fields("invno").Value & "", "'", "''") & "'"
                                        dpurdetail.Open(a, CON, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
                                    End If
                                    Call myform.MSHFlexGrid1.set_TextMatrix(irecord, 6, dpurdetail.Fields("remarks").Value)
                                    irecord = irecord + 1
                                End If
                            End If
                            rs2way.MoveNext()
                        Loop
                    End If
                Next
                ' Credit notes are the debit side for type 13. They go in column 3, add to PT1 and
                ' increase the balance.
                If drec.State = 1 Then
                    If drec.RecordCount > 0 Then drec.MoveFirst()
                    Do While Not drec.EOF
                        If CDate(drec.Fields("creditdate").Value) = daterunning Then
                            mno = drec.Fields("creditno").Value
                            If rs1way.State = 1 Then rs1way.Close()
                            rs1way = Nothing
                            rs1way = New ADODB.Recordset
                            ' Credit note value is amount minus discount over creditdetail lines
                            ' whose taxtype maps to PC.
                            a = "Select sum(amount-discount) As TSale from  creditdetail  where creditno ='" & Replace(LTrim(RTrim(mno)), "'", "''") & "' and taxtype in (select taxplan.taxname from  taxplan where taxplanaccount = " & LTrim(Str(PC)) & ") "
                            rs1way.Open(a, CON, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
                            If Not IsDBNull(rs1way.Fields("tsale").Value) Then
                                Call myform.MSHFlexGrid1.set_TextMatrix(irecord, 3, Format$(rs1way.Fields("tsale").Value, "########0.00"))
                                PT1 = PT1 + Format$(rs1way.Fields("tsale").Value, "#########0.00")
                                myform.MSHFlexGrid1.Rows = myform.MSHFlexGrid1.Rows + 1
                                Call myform.MSHFlexGrid1.set_TextMatrix(irecord, 0, Format$(daterunning, "dd/MM/yyyy"))
                                If rsparty.State = 1 Then rsparty.Close()
                                rsparty = Nothing
                                rsparty = New ADODB.Recordset
                                a = "select * from party where pcode=" & drec.Fields("pcode").Value
                                rsparty.Open(a, CON, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
                                Call myform.MSHFlexGrid1.set_TextMatrix(irecord, 1, "By - " & LTrim(RTrim(rsparty.Fields("pname").Value)) & " " & Format$(drec.Fields("gross").Value, "#########0.00"))
                                Call myform.MSHFlexGrid1.set_TextMatrix(irecord, 2, "CDT - " & LTrim(RTrim(drec.Fields("creditno").Value)))
                                ' Adding the credit note moves the balance toward Dr. For example
                                ' -40 plus 60 gives 20, shown as "20.00 Dr.".
                                opcl = opcl + Format$(rs1way.Fields("tsale").Value, "#########0.00")
                                If opcl > 0 Then
                                    Call myform.MSHFlexGrid1.set_TextMatrix(irecord, 5, Format$(opcl, "########0.00") & " Dr.")
                                Else
                                    Call myform.MSHFlexGrid1.set_TextMatrix(irecord, 5, Format$(opcl * (-1), "########0.00") & " Cr.")
                                End If
                                Call myform.MSHFlexGrid1.set_TextMatrix(irecord, 6, drec.Fields("remarks").Value)
                                irecord = irecord + 1
                            End If
                        End If
                        drec.MoveNext()
                    Loop
                End If
            End If
            ' This pass runs for every account type, after the trading entries of the same day.
            If rstr.State = 1 Then rstr.Close()
            rstr = Nothing
            rstr = New ADODB.Recordset
            mtable = " "
            pname = " "
            pname1 = " "
            ' Passes 1 to 5 cover money, journal, voucher, footer and mjournal lines. pname1 names
            ' the header table read for narration.
            For i = 1 To 5
                If rstr.State = 1 Then rstr.Close()
                rstr = Nothing
                rstr = New ADODB.Recordset
                If i = 1 Then
                    rstr = dpay.Clone(ADODB.LockTypeEnum.adLockUnspecified)
                    ' rsdrcn is a clone of the matching header table. Its mop field decides
                    ' whether instrument details are shown.
                    rsdrcn = rsmoney.Clone(ADODB.LockTypeEnum.adLockUnspecified)
                    mtable = "moneydetail"
                    pname1 = "[Money]"
                    pname = "MRT-"
                ElseIf i = 2 Then
                    rstr = djournal.Clone(ADODB.LockTypeEnum.adLockUnspecified)
                    rsdrcn = rsjournal.Clone(ADODB.LockTypeEnum.adLockUnspecified)
                    mtable = "journaldetail"
                    pname1 = "Journal"
                    pname = "JRL-"
                ElseIf i = 3 Then
                    rstr = dvoucher.Clone(ADODB.LockTypeEnum.adLockUnspecified)
                    rsdrcn = rsvoucher.Clone(ADODB.LockTypeEnum.adLockUnspecified)
                    mtable = "voucherdetail"
                    pname1 = "Voucher"
                    pname = "VHR-"
                ElseIf i = 4 Then
                    ' Footer lines have no header table and take their No. prefix from their own
                    ' type field.
                    rstr = drcn.Clone(ADODB.LockTypeEnum.adLockUnspecified)
                    If rsdrcn.State = 1 Then rsdrcn.Close()
                    mtable = "footerdetail"
                    pname1 = ""
                    pname = ""
                ElseIf i = 5 Then
                    ' For mjournal the header table is Mjournal, and no prefix is added to the
                    ' number.
                    rstr = drm.Clone(ADODB.LockTypeEnum.adLockUnspecified)
                    If rsdrcn.State = 1 Then rsdrcn.Close()
                    mtable = "mjournaldetail"
                    pname1 = "Mjournal"
                    pname = ""
                End If
                If rstr.State = 1 Then
                    If rstr.RecordCount > 0 Then rstr.MoveFirst()
                    Do While Not rstr.EOF
                        ' A row posts only when its date is the current day and its line belongs
                        ' to PC. Other parties' lines of the same voucher only serve as contra
                        ' names.
                        If CDate(rstr.Fields("mdate").Value) = daterunning Then
                            If rstr.Fields("pcode").Value = PC Then
                                myform.MSHFlexGrid1.Rows = myform.MSHFlexGrid1.Rows + 1
                                Call myform.MSHFlexGrid1.set_TextMatrix(irecord, 0, Format$(daterunning, "dd/MM/yyyy"))
                                ' Pass 4 shows type and number, for example "X-12" for type X and
                                ' mno 12. The other passes show prefix plus mno.
                                If i <> 4 Then
                                    Call myform.MSHFlexGrid1.set_TextMatrix(irecord, 2, pname & LTrim(rstr.Fields("mno").Value))
                                Else
                                    Call myform.MSHFlexGrid1.set_TextMatrix(irecord, 2, rstr.Fields("type").Value & "-" & LTrim(rstr.Fields("mno").Value))
                                End If
                                mno = LTrim(rstr.Fields("mno").Value)
                                ' A DR line of PC is a debit. Its amount goes in column 3, adds to
                                ' PT1 and increases the balance.
                                If UCase(rstr.Fields("acctype").Value) = "DR" Then
                                    If i <> 4 Then
                                        If rs1way.State = 1 Then rs1way.Close()
                                        rs1way = Nothing
                                        rs1way = New ADODB.Recordset
                                        ' The contra party name comes from the voucher's CR lines
                                        ' in autoinc order. Only the first returned row is shown.
                                        rs1way.Open("Select " & mtable & ".pcode, party.pname as p2str from  " & mtable & " inner join party on " & mtable & ".pcode = party.pcode where mno ='" & Replace(LTrim(mno), "'", "''") & "' and ucase(acctype) = 'CR' order by autoinc ", CON, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
                                    Else
                                        If rs1way.State = 1 Then rs1way.Close()
                                        rs1way = Nothing
                                        rs1way = New ADODB.Recordset
                                        ' Footer lines name the party through partycode and, for a
                                        ' DR line, are joined against the DR lines of the same
                                        ' mno.
                                        rs1way.Open("select " & mtable & ".partycode,party.pname as p2str from  " & mtable & " inner join party on " & mtable & ".partycode = party.pcode where mno ='" & Replace(LTrim(mno), "'", "''") & "' and ucase(acctype) = 'DR' order by autoinc ", CON, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
                                    End If
                                    ' Shows "To" plus the first contra party. If no contra line
                                    ' exists the cell is not changed.
                                    Call myform.MSHFlexGrid1.set_TextMatrix(irecord, 1, "To " & rs1way.Fields("p2str").Value)
                                    Call myform.MSHFlexGrid1.set_TextMatrix(irecord, 4, "")
                                    ' dramount is added without rounding, unlike the
                                    ' Format$-rounded trading amounts.
                                    PT1 = PT1 + rstr.Fields("dramount").Value
                                    Call myform.MSHFlexGrid1.set_TextMatrix(irecord, 3, Format$(rstr.Fields("dramount").Value, "########0.00"))
                                    opcl = opcl + rstr.Fields("dramount").Value
                                Else
                                    ' A CR line of PC is a credit: it goes in column 4, adds to PT
                                    ' and reduces the balance. Any other acctype value posts no
                                    ' amount.
                                    If UCase(rstr.Fields("acctype").Value) = "CR" Then
                                        If i <> 4 Then
                                            If rs1way.State = 1 Then rs1way.Close()
                                            rs1way = Nothing
                                            rs1way = New ADODB.Recordset
                                            rs1way.Open("Select " & mtable & ".pcode, party.pname as p2str from  " & mtable & " inner join party on " & mtable & ".pcode = party.pcode where mno ='" & Replace(LTrim(mno), "'", "''") & "' and ucase(acctype) = 'DR' order by autoinc ", CON, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
                                        Else
                                            If rs1way.State = 1 Then rs1way.Close()
                                            rs1way = Nothing
                                            rs1way = New ADODB.Recordset
                                            rs1way.Open("select " & mtable & ".partycode,party.pname as p2str from  " & mtable & " inner join party on " & mtable & ".partycode = party.pcode where mno ='" & Replace(LTrim(mno), "'", "''") & "' and ucase(acctype) = 'CR' order by autoinc ", CON, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
                                        End If
                                        Call myform.MSHFlexGrid1.set_TextMatrix(irecord, 1, "By " & rs1way.Fields("p2str").Value)
                                        Call myform.MSHFlexGrid1.set_TextMatrix(irecord, 4, Format$(rstr.Fields("cramount").Value, "########0.00"))
                                        PT = PT + rstr.Fields("cramount").Value
                                        Call myform.MSHFlexGrid1.set_TextMatrix(irecord, 3, "")
                                        ' For example, a balance of 500 less a cramount of 200
                                        ' leaves 300, shown as "300.00 Dr.".
                                        opcl = opcl - rstr.Fields("cramount").Value
                                    End If
                                End If
                                ' The balance cell is written for every matched line, including
                                ' one whose acctype is neither DR nor CR.
                                If opcl > 0 Then
                                    Call myform.MSHFlexGrid1.set_TextMatrix(irecord, 5, Format$(opcl, "########0.00") & " Dr.")
                                Else
                                    Call myform.MSHFlexGrid1.set_TextMatrix(irecord, 5, Format$(opcl * (-1), "########0.00") & " Cr.")
                                End If
                                ' Passes other than footer take narration from the header table
                                ' named by pname1, looked up by the line's mno.
                                If i <> 4 Then
                                    If rsline.State = 1 Then rsline.Close()
                                    rsline = Nothing
                                    rsline = New ADODB.Recordset
                                    ' pname1 is placed in the SQL as the table name. [Money] is
                                    ' bracketed in the same way as the earlier whole-table load.
                                    rsline.Open("select " & pname1 & ".* from  " & pname1 & " where mno='" & Replace(LTrim(rstr.Fields("mno").Value), "'", "''") & "'", CON, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
                                    If rsline.RecordCount > 0 Then
                                        Call myform.MSHFlexGrid1.set_TextMatrix(irecord, 6, rsline.Fields("narration").Value)
                                        ' mop is read from rsdrcn. When it is not "C", column 8
                                        ' gets instrument number, date, payee and bank.
                                        If rsdrcn.Fields("mop").Value <> "C" Then
                                            ' A clear date is appended only when the header has
                                            ' one, in dd/MM/yy form.
                                            If Not IsDBNull(rsline.Fields("cleardate").Value) Then
                                                Call myform.MSHFlexGrid1.set_TextMatrix(irecord, 8, "No. " & LTrim(RTrim(rsline.Fields("mopno").Value)) & " Dt." & Format$(rsline.Fields("mopdate").Value, "dd/MM/yy") & ", " & LTrim(RTrim(rsline.Fields("moppay").Value)) & ", " & LTrim(RTrim(rsline.Fields("mopbank").Value)) & " C. Dt." & Format$(rsline.Fields("cleardate").Value, "dd/MM/yy"))
                                            Else
                                                Call myform.MSHFlexGrid1.set_TextMatrix(irecord, 8, "No. " & LTrim(RTrim(rsline.Fields("mopno").Value)) & " Dt." & Format$(rsline.Fields("mopdate").Value, "dd/MM/yy") & ", " & LTrim(RTrim(rsline.Fields("moppay").Value)) & ", " & LTrim(RTrim(rsline.Fields("mopbank").Value)))
                                            End If
                                        End If
                                    End If
                                Else
                                    ' Footer lines take their narration from their own remarks
                                    ' field.
                                    Call myform.MSHFlexGrid1.set_TextMatrix(irecord, 6, rstr.Fields("remarks").Value)
                                End If
                                irecord = irecord + 1
                            End If
                        End If
                        rstr.MoveNext()
                    Loop
                End If
            Next
            ' Polled once more per day so a long range can be stopped between days.
            If JK_ReSetProgressbar("LEDGER ", "Preparing...", 0, 0, "", -1) Then Exit Sub
            ' AddDays returns a new Date, and assigning it back moves the loop on. The loop ends
            ' once daterunning passes cdt2.
            daterunning = daterunning.AddDays(1)
        Loop
        irecord = irecord + 2
        myform.MSHFlexGrid1.Rows = myform.MSHFlexGrid1.Rows + 1
        ' The Total row is the last row of the grid. irecord is reset from Rows after one more row
        ' is added.
        irecord = myform.MSHFlexGrid1.Rows - 1
        ' Column 3 shows the sum of debits (PT1), column 4 the sum of credits (PT), and column 5
        ' the closing balance.
        Call myform.MSHFlexGrid1.set_TextMatrix(irecord, 1, "Total : ")
        Call myform.MSHFlexGrid1.set_TextMatrix(irecord, 4, Format$(PT, "########0.00"))
        Call myform.MSHFlexGrid1.set_TextMatrix(irecord, 3, Format$(PT1, "########0.00"))
        ' opcl2 receives the closing balance as a positive number. Whether it was Dr. or Cr. is
        ' visible only in the cell text.
        If opcl > 0 Then
            Call myform.MSHFlexGrid1.set_TextMatrix(irecord, 5, Format$(opcl, "########0.00") & " Dr.")
            opcl2 = opcl
        Else
            Call myform.MSHFlexGrid1.set_TextMatrix(irecord, 5, Format$(opcl * (-1), "########0.00") & " Cr.")
            opcl2 = opcl * (-1)
        End If
        ' Closes the shared connection only after every recordset read is done.
        If CON.State = 1 Then CON.Close()

        Call JK_CloseProgressbar()

        ' Logs the report run using the form caption and the first 200 characters of the title,
        ' which include the party name and date range.
        PmsUtl.WriteUserlog(myform.Text, Mid(myform.Label3.Text, 1, 200), constring, pms.LoginOperator, "", "", "", "", Nothing, 1, 0)
        ' Forces a garbage collection after the report finishes.
        GC.Collect()
    End Sub

End Module
