' Builds a party ledger in a form's flex grid over a date range. It writes an opening-balance row,
' then one row per posted line for the party, day by day, from five detail tables, and ends with a
' totals row. The routine opens its own connection and loads each source's rows for the period
' once. It then walks the calendar and re-scans clones of those recordsets for each date. A
' running balance starts from MRV_ReturnOpeningStockValueTotal and changes row by row. The ByRef
' opcl2 carries a closing balance in and out, so consecutive calls can colour each opening balance
' by whether it matches the previous closing.
Partial Module Module2


    ''' <summary>
    ''' myform is late-bound and must expose Label1, Label3, Text and MSHFlexGrid1. Rows are
    ''' appended below whatever the grid already holds, while the row 0 headings are overwritten. PC
    ''' is the party code, and cdt1 and cdt2 bound the dates inclusively. opcl2 is read as the
    ''' expected opening magnitude and is replaced by the closing magnitude, with its sign dropped,
    ''' when the routine reaches its end.
    ''' </summary>
    Public Sub MRV_V6Ledger(ByRef myform As Object, ByVal constring As String, ByVal cdt1 As Date, ByVal cdt2 As Date, ByRef PC As Integer, ByRef opcl2 As Double)
        ' Every runtime error resumes at the next statement. A failed query, or a read from an
        ' empty recordset, just leaves the affected cell or variable unchanged instead of stopping
        ' the ledger.
        On Error Resume Next
        Dim cn As New ADODB.Connection
        Dim c As New ADODB.Recordset
        Dim PChk As New ADODB.Recordset
        Dim p As New ADODB.Recordset
        Dim s As String
        Dim mno As String
        Dim voutype, vdate, mstr As String
        Dim i, ii, cnt1, cnt2, cnt3, PsLst As Integer
        Dim vno As Integer
        Dim prc2cnt As Integer
        Dim cvt(), c2str As String
        Dim prc As New ADODB.Recordset, ptc As New ADODB.Recordset, pjc As New ADODB.Recordset
        Dim oprc, optc, opjc As Object
        Dim optc1, oprc1, opjc1 As Object
        Dim prc1 As New ADODB.Recordset, ptc1 As New ADODB.Recordset, pjc1 As New ADODB.Recordset
        Dim oprc2, oprc3, oprc4 As String, cnt7, cnt8 As Integer
        Dim prc2 As New ADODB.Recordset, ptc2 As New ADODB.Recordset, pfc2 As New ADODB.Recordset
        Dim prc3 As New ADODB.Recordset
        Dim oprc6, oprc5 As Integer
        Dim oprc8, oprc7 As String
        Dim pname As Object, [type] As Object
        Dim [cdate] As Date
        Dim newrow As Integer = 0
        Dim cnt As Integer, op1 As Double
        Dim op As Object
        Dim tp1, tp2, tp3, tp4, mstr1 As String
        Dim pac1, p1, p2 As String
        Dim oprc0 As Object
        Dim ff As New ADODB.Recordset, ft As New ADODB.Recordset, ffc As New ADODB.Recordset
        Dim c3str, c4str, c5str, c6str, c7str, c8str, tp5, tp6 As String

        cn.Open(constring)

        JK_Modprogress.JK_CloseProgressbar()
        ' Closing before showing keeps a single progress bar on screen for this run.
        JK_Modprogress.JK_ShowProgressbar("Ledger ", "Preparing...Plz Wait...", myform, 0, 0, "", False)

        If prc.State = 1 Then prc.Close()
        prc = Nothing
        prc = New ADODB.Recordset
        s = "select * from party"
        ' Cursor type 3 is a static cursor, which makes RecordCount usable in the checks below.
        ' Lock type -1 leaves locking unspecified.
        prc.Open(s, cn, 3, -1)

        If ptc.State = 1 Then ptc.Close()
        ptc = Nothing
        ptc = New ADODB.Recordset
        s = "select * from [money]"
        ptc.Open(s, cn, 3, -1)

        If pjc.State = 1 Then pjc.Close()
        pjc = Nothing
        pjc = New ADODB.Recordset
        s = "select * from voucher"
        pjc.Open(s, cn, 3, -1)

        If ptc1.State = 1 Then ptc1.Close()
        ptc1 = Nothing
        ptc1 = New ADODB.Recordset
        s = "select * from journal"
        ptc1.Open(s, cn, 3, -1)

        If ft.State = 1 Then ft.Close()
        ft = Nothing
        ft = New ADODB.Recordset
        s = "select * from company"
        ft.Open(s, cn, 3, -1)


        Dim ic As Integer = 0
        Dim rmain As Double = 0, ryper As Double = 0, itmss As Double = 0
        Dim itmsy As Double = 0, itmcy As Double, itmo As Double = 0, itmoy As Double = 0, itmrs As Double = 0

        Dim fs1 As New ADODB.Recordset, fs2 As New ADODB.Recordset, ps1 As New ADODB.Recordset
        Dim ft1 As New ADODB.Recordset, pname1 As New ADODB.Recordset, ret() As String, ft2 As New ADODB.Recordset
        ret = New String(7) {}
        Dim hdr As Integer = 0
        Dim tbl, tbl0, tbl1 As String, itmc, prc9 As New ADODB.Recordset
        Dim vcn, tno As Integer, h As String, vou As String
        Dim p3c5 As New ADODB.Recordset, p3c6 As New ADODB.Recordset, p3c7 As New ADODB.Recordset, p3c8 As New ADODB.Recordset
        Dim p3c1 As New ADODB.Recordset, p3c2 As New ADODB.Recordset, p3c3 As New ADODB.Recordset, p3c4 As New ADODB.Recordset
        Dim p3c1cnt, p3c2cnt, p3c3cnt, p3c4cnt As Integer
        Dim p3c5cnt, p3c6cnt, p3c7cnt, p3c8cnt As Integer

        If prc.State = 1 Then prc.Close()
        prc = Nothing
        prc = New ADODB.Recordset

        ' Reloads prc with only the requested party. A code with no row ends the routine with a
        ' message before the grid is touched.
        s = "select * from party where pcode=" & PC
        prc.Open(s, cn, 3, -1)
        If prc.RecordCount > 0 Then
            pname = prc.Fields("pname").Value
            [type] = prc.Fields("accounttype").Value
        Else
            MsgBox("party Not Found")
            Exit Sub
        End If


        Dim cfdt As Date
        ' The company recordset is at its first row, so that row supplies the financial-year
        ' start.
        cfdt = ft.Fields("yearfrom").Value

        Dim opsv As Double
        Dim strdate As String = Format(cdt1, "MM/dd/yyyy")
        Dim enddate As String = Format(cdt2, "MM/dd/yyyy")

        Dim yf As DateTime = ft.Fields("yearfrom").Value
        Dim oedate As Date = cdt1.AddDays(-1)

        ' The opening balance runs from the year start to the day before cdt1, using mode 1; for
        ' example, cdt1 of 01/04 gives an end date of 31/03. Throughout the routine a positive
        ' balance is treated as debit and a negative one as credit.
        opsv = MRV_ReturnOpeningStockValueTotal(constring, yf, oedate, 1)


        oprc0 = 0
        op = 0
        If fs1.State = 1 Then fs1.Close()
        fs1 = Nothing
        fs1 = New ADODB.Recordset
        ' Mid on a Date works on its string form. Taking that form as dd/MM/yyyy, characters 4-5,
        ' 1-2 and 7-10 are rearranged into an Access #MM-dd-yyyy# literal, so 05/04/2024 becomes
        ' #04-05-2024#. Rows come ordered by date, then by numeric mno.
        s = "select moneydetail.* from  moneydetail where mdate between #" & Mid(cdt1, 4, 2) & "-" & Mid(cdt1, 1, 2) & "-" & Mid(cdt1, 7, 4) & "# and #" & Mid(cdt2, 4, 2) & "-" & Mid(cdt2, 1, 2) & "-" & Mid(cdt2, 7, 4) & "# and pcode = " & LTrim(Str(PC)) & " order by [mdate],val(mno)"
        fs1.Open(s, cn, 3, -1)
        If fs1.RecordCount > 0 Then
            fs1.MoveFirst()
            Do While fs1.EOF = False
                op = op + 1
                fs1.MoveNext()
            Loop
            fs1.MoveFirst()
        End If
        cnt = 0
        If prc3.State = 1 Then prc3.Close()
        prc3 = Nothing
        prc3 = New ADODB.Recordset
        ' Selects every line of each voucher that has at least one line for this party and a
        ' header date in range. The other parties' lines are therefore loaded too; later only the
        ' party's own lines are listed, and the rest serve the contra lookup.
        prc3.Open("select voucherdetail.* from  voucherdetail where mno in (select voucher.mno from  voucher where mno in (select voucherdetail.mno from  voucherdetail where pcode = " & LTrim(Str(PC)) & ") and  mdate between #" & Mid(cdt1, 4, 2) & "-" & Mid(cdt1, 1, 2) & "-" & Mid(cdt1, 7, 4) & "# and #" & Mid(cdt2, 4, 2) & "-" & Mid(cdt2, 1, 2) & "-" & Mid(cdt2, 7, 4) & "#) order by [mdate],val(mno)", cn, 3, -1)
        If prc3.RecordCount > 0 Then
            prc3.MoveFirst()
            Do While prc3.EOF = False
                cnt = cnt + 1
                prc3.MoveNext()
            Loop
            prc3.MoveFirst()
        End If


        Dim rsi1, rsi2, rsi3, rsi4 As Integer

        rsi1 = 0

        If prc1.State = 1 Then prc1.Close()
        prc1 = Nothing
        prc1 = New ADODB.Recordset
        ' Journal lines are loaded with the same shape as the voucher query, and cnt keeps
        ' counting across both sets.
        prc1.Open("select journaldetail.* from  journaldetail where mno in (select journal.mno from  journal where mno in (select journaldetail.mno from  journaldetail where pcode = " & LTrim(Str(PC)) & ") and  mdate between #" & Mid(cdt1, 4, 2) & "-" & Mid(cdt1, 1, 2) & "-" & Mid(cdt1, 7, 4) & "# and #" & Mid(cdt2, 4, 2) & "-" & Mid(cdt2, 1, 2) & "-" & Mid(cdt2, 7, 4) & "#) order by [mdate],val(mno)", cn, 3, -1)
        If prc1.RecordCount > 0 Then
            prc1.MoveFirst()
            Do While prc1.EOF = False
                cnt = cnt + 1
                prc1.MoveNext()
            Loop
            prc1.MoveFirst()
        End If

        If ps1.State = 1 Then ps1.Close()
        ps1 = Nothing
        ps1 = New ADODB.Recordset
        ' Footer lines differ: the date filter applies to footerdetail itself inside the subquery,
        ' with no separate header table involved.
        ps1.Open("select footerdetail.* from  footerdetail where mno in (select footerdetail.mno from  footerdetail where pcode = " & LTrim(Str(PC)) & " and  mdate between #" & Mid(cdt1, 4, 2) & "-" & Mid(cdt1, 1, 2) & "-" & Mid(cdt1, 7, 4) & "# and #" & Mid(cdt2, 4, 2) & "-" & Mid(cdt2, 1, 2) & "-" & Mid(cdt2, 7, 4) & "#) order by [mdate],val(mno)", cn, 3, -1)
        If ps1.RecordCount > 0 Then
            ps1.MoveFirst()
        End If

        ' A True return from the progress check ends the routine at once.
        If JK_Modprogress.JK_ReSetProgressbar("Ledger ", "Preparing...Plz Wait...", 0, 0, "", True) = True Then
            Exit Sub
        End If

        If prc2.State = 1 Then prc2.Close()
        prc2 = Nothing
        prc2 = New ADODB.Recordset
        ' Mjournal lines follow the journal pattern. These recordsets stay open and are only
        ' cloned per day below, so each source is queried once per run.
        prc2.Open("select mjournaldetail.* from  mjournaldetail where mno in (select mjournal.mno from  mjournal where mno in (select mjournaldetail.mno from  mjournaldetail where pcode = " & LTrim(Str(PC)) & ") and  mdate between #" & Mid(cdt1, 4, 2) & "-" & Mid(cdt1, 1, 2) & "-" & Mid(cdt1, 7, 4) & "# and #" & Mid(cdt2, 4, 2) & "-" & Mid(cdt2, 1, 2) & "-" & Mid(cdt2, 7, 4) & "#) order by [mdate],val(mno)", cn, 3, -1)
        If prc2.RecordCount > 0 Then
            prc2.MoveFirst()
        End If


        myform.Label1.Text = "LEDGER"

        '****************Add Form Heading ***********************
        ret(1) = "Date"
        ' The loop reads ret(ic + 1), so ret(1) to ret(7) become the headings of grid columns 0 to
        ' 6.
        ret(2) = "Particulars"
        ret(3) = "No."
        ret(4) = "Debit Amt."
        ret(5) = "Credit Amt."
        ret(6) = "Balance"
        ret(7) = "Narration"
        For ic = 0 To 6
            myform.MSHFlexGrid1.set_ColWidth(ic, 1500)
            myform.MSHFlexGrid1.set_TextMatrix(0, ic, ret(ic + 1))
        Next

        ' In the flex grid's constants, 1 is left-centre and 7 is right-centre, so the amount
        ' columns 3 to 5 are right-aligned.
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


        If prc.RecordCount > 0 Then
            prc.MoveFirst()
        End If
        '********************* OPENING BALANCE ****************
        [cdate] = cdt1

        i = 0
        itmss = 0
        itmsy = 0

        ' prc2cnt is kept as the index of the grid's last, still-blank row. Each time a row is
        ' filled the grid grows by one and prc2cnt moves on, so the next write lands on an empty
        ' row.
        prc2cnt = myform.MSHFlexGrid1.rows
        myform.MSHFlexGrid1.rows = myform.MSHFlexGrid1.rows + 1
        myform.MSHFlexGrid1.set_TextMatrix(prc2cnt, 1, "Op. Bal. :")

        ' A zero opening balance leaves the balance cell blank.
        If (opsv > 0) Then

            ' Colouring happens only when the grid already held more than five rows, for example a
            ' ledger appended above. The cell turns green if opcl2 equals this opening magnitude
            ' and light coral otherwise, so 1500 Dr. against an opcl2 of 1500 is green.
            If prc2cnt > 5 Then
                If (opcl2 <> opsv) Then
                    myform.MSHFlexGrid1.row = prc2cnt
                    myform.MSHFlexGrid1.col = 5
                    myform.MSHFlexGrid1.CellBackcolor = Color.LightCoral
                Else
                    myform.MSHFlexGrid1.row = prc2cnt
                    myform.MSHFlexGrid1.col = 5
                    myform.MSHFlexGrid1.CellBackcolor = Color.Green
                End If
            End If
            myform.MSHFlexGrid1.set_TextMatrix(prc2cnt, 5, Format(opsv, "########0.00") + " Dr.")

        ElseIf (opsv < 0) Then

            If prc2cnt > 5 Then
                ' For a credit opening the magnitude is compared, since opcl2 holds no sign.
                If (opcl2 <> (opsv * -1)) Then
                    myform.MSHFlexGrid1.row = prc2cnt
                    myform.MSHFlexGrid1.col = 5
                    myform.MSHFlexGrid1.CellBackcolor = Color.LightCoral

                Else
                    myform.MSHFlexGrid1.row = prc2cnt
                    myform.MSHFlexGrid1.col = 5
                    myform.MSHFlexGrid1.CellBackcolor = Color.Green
                End If
            End If

            myform.MSHFlexGrid1.set_TextMatrix(prc2cnt, 5, Format((opsv * -1), "########0.00") + " Cr.")

        End If
        ' Adds the blank row that the first dated entry will fill.
        prc2cnt = myform.MSHFlexGrid1.rows
        myform.MSHFlexGrid1.rows = myform.MSHFlexGrid1.rows + 1

        ' Visits every calendar day from cdt1 to cdt2 inclusive, including days with no entries.
        ' Each day rescans all loaded rows of the five sources, so the work grows with days times
        ' rows.
        Do While ([cdate] <= cdt2)

            If JK_Modprogress.JK_ReSetProgressbar("Ledger ", "Preparing...Plz Wait...", 0, 0, "", True) = True Then
                Exit Sub
            End If


            cnt7 = 0
            cnt8 = 0
            ' Modes 2 and 3 give per-day amounts for the current date. They are held in Integer
            ' variables, so any fractional part does not survive into the postings.
            cnt7 = MRV_ReturnOpeningStockValueTotal(constring, [cdate], [cdate], 2)
            cnt8 = MRV_ReturnOpeningStockValueTotal(constring, [cdate], [cdate], 3)
            If cnt7 <> 0 Or cnt8 <> 0 Then


                ' A day with either amount non-zero gets its own row ahead of that day's ledger
                ' lines.
                myform.MSHFlexGrid1.set_TextMatrix(prc2cnt, 0, Format([cdate], "dd/MM/yyyy"))

                myform.MSHFlexGrid1.Rows = myform.MSHFlexGrid1.Rows + 1

                ' The mode-2 amount counts as a debit. A positive value goes to column 3 and a
                ' negative one's magnitude to column 4; either way the magnitude raises the
                ' balance and the debit total itmss.
                If (cnt7 >= 0) Then
                    myform.MSHFlexGrid1.set_TextMatrix(prc2cnt, 3, Format(cnt7, "########0.00"))
                    opsv = opsv + cnt7
                    itmss = itmss + cnt7
                ElseIf cnt7 < 0 Then
                    myform.MSHFlexGrid1.set_TextMatrix(prc2cnt, 4, Format(cnt7 * -1, "########0.00"))
                    opsv = opsv + (cnt7 * -1)
                    itmss = itmss + (cnt7 * -1)
                End If

                ' The mode-3 magnitude lands in column 4, lowers the balance and adds to the
                ' credit total itmsy. For example, an opening of 1000 with mode-2 200 and mode-3
                ' 50 prints 1150.00 Dr.
                If (cnt8 >= 0) Then
                    myform.MSHFlexGrid1.set_TextMatrix(prc2cnt, 4, Format(cnt8, "########0.00"))
                    opsv = opsv - cnt8
                    itmsy = itmsy + cnt8
                ElseIf cnt8 < 0 Then
                    myform.MSHFlexGrid1.set_TextMatrix(prc2cnt, 4, Format(cnt8 * -1, "########0.00"))
                    opsv = opsv - (cnt8 * -1)
                    itmsy = itmsy + (cnt8 * -1)
                End If

                ' On these rows a zero balance prints as 0.00 Dr. On ledger lines and the total
                ' row, zero prints as 0.00 Cr.
                If (opsv >= 0) Then
                    myform.MSHFlexGrid1.set_TextMatrix(prc2cnt, 5, Format(opsv, "########0.00") + " Dr.")
                ElseIf opsv < 0 Then
                    myform.MSHFlexGrid1.set_TextMatrix(prc2cnt, 5, Format(opsv * -1, "########0.00") + " Cr.")
                End If


                prc2cnt = prc2cnt + 1
            End If

            If ptc2.State = 1 Then ptc2.Close()
            ptc2 = Nothing
            ptc2 = New ADODB.Recordset

            tbl = " "
            tbl0 = " "
            tbl1 = " "
            ' vcn picks the source on each pass: 1 money, 2 journal, 3 voucher, 4 footer, 5
            ' mjournal. Within a date, all money rows therefore come before journal rows, and so
            ' on.
            vcn = 1
            Do
                If ptc2.State = 1 Then ptc2.Close()
                ptc2 = Nothing
                ptc2 = New ADODB.Recordset
                If vcn = 1 Then
                    ' Clones give fresh cursors over rows already loaded, so the base recordsets
                    ' serve every day unchanged. tbl names the detail table for the contra lookup,
                    ' tbl1 the header table for narration, and tbl0 the number prefix.
                    ptc2 = fs1.Clone()
                    pjc1 = ptc.Clone()
                    tbl = "moneydetail"
                    tbl1 = "[Money]"
                    tbl0 = "MRT-"
                ElseIf vcn = 2 Then
                    ptc2 = prc1.Clone()
                    pjc1 = ptc1.Clone()
                    tbl = "journaldetail"
                    tbl1 = "Journal"
                    tbl0 = "JRL-"
                ElseIf vcn = 3 Then
                    ptc2 = prc3.Clone()
                    pjc1 = pjc.Clone()
                    tbl = "voucherdetail"
                    tbl1 = "Voucher"
                    tbl0 = "VHR-"
                ElseIf vcn = 4 Then
                    ' Footer lines have no header table, so pjc1 is closed and their number comes
                    ' from their own type field instead of a prefix.
                    ptc2 = ps1.Clone()
                    If pjc1.State = 1 Then pjc1.Close()
                    tbl = "footerdetail"
                    tbl1 = ""
                    tbl0 = ""
                ElseIf vcn = 5 Then
                    ptc2 = prc2.Clone()
                    If pjc1.State = 1 Then pjc1.Close()
                    tbl = "mjournaldetail"
                    tbl1 = "Mjournal"
                    tbl0 = ""
                End If
                ' A source whose recordset isn't open is skipped for the day.
                If ptc2.State = 1 Then
                    If ptc2.RecordCount > 0 Then ptc2.MoveFirst()
                    Do While ptc2.EOF = False
                        ' Only lines dated on the current day and belonging to this party become
                        ' rows.
                        If CDate(ptc2.Fields("mdate").Value) = [cdate] Then
                            If ptc2.Fields("pcode").Value = PC Then
                                myform.MSHFlexGrid1.Rows = myform.MSHFlexGrid1.Rows + 1
                                myform.MSHFlexGrid1.set_TextMatrix(prc2cnt, 0, Format([cdate], "dd/MM/yyyy"))
                                If vcn <> 4 Then
                                    myform.MSHFlexGrid1.set_TextMatrix(prc2cnt, 2, tbl0 & LTrim(ptc2.Fields("mno").Value))
                                Else
                                    myform.MSHFlexGrid1.set_TextMatrix(prc2cnt, 2, ptc2.Fields("type").Value & "-" & LTrim(ptc2.Fields("mno").Value))
                                End If
                                mno = LTrim(ptc2.Fields("mno").Value)

                                ' A debit line shows "To" plus the first credit party (by autoinc)
                                ' with the same mno, and a credit line shows "By" plus the first
                                ' debit party. With no such line, the particulars cell stays
                                ' empty.
                                If UCase(ptc2.Fields("acctype").Value) = "DR" Then
                                    If vcn <> 4 Then
                                        If p.State = 1 Then p.Close()
                                        p = Nothing
                                        p = New ADODB.Recordset
                                        p.Open("select " & tbl & ".pcode,party.pname as p2str from  " & tbl & " inner join party on " & tbl & ".pcode = party.pcode where mno ='" & Replace(LTrim(mno), "'", "''") & "' and ucase(acctype) = 'CR' order by autoinc ", cn, 3, -1)
                                    Else
                                        If p.State = 1 Then p.Close()
                                        p = Nothing
                                        p = New ADODB.Recordset
                                        ' Footer lines carry the other party in partycode, so the
                                        ' lookup joins on that field and matches the same acctype
                                        ' as the current line.
                                        p.Open("select " & tbl & ".partycode,party.pname as p2str from  " & tbl & " inner join party on " & tbl & ".partycode = party.pcode where mno ='" & Replace(LTrim(mno), "'", "''") & "' and ucase(acctype) = 'DR' order by autoinc ", cn, 3, -1)
                                    End If
                                    myform.MSHFlexGrid1.set_TextMatrix(prc2cnt, 1, "To " & p.Fields("p2str").Value)
                                    myform.MSHFlexGrid1.set_TextMatrix(prc2cnt, 4, "")

                                    ' Debit amounts add to itmss and raise the balance; credit
                                    ' amounts below add to itmsy and lower it. A line whose
                                    ' acctype is neither DR nor CR still gets a row with date and
                                    ' number but no amount.
                                    itmss = itmss + ptc2.Fields("dramount").Value
                                    myform.MSHFlexGrid1.set_TextMatrix(prc2cnt, 3, Format(ptc2.Fields("dramount").Value, "########0.00"))
                                    opsv = opsv + ptc2.Fields("dramount").Value

                                Else
                                    If UCase(ptc2.Fields("acctype").Value) = "CR" Then
                                        If vcn <> 4 Then
                                            If p.State = 1 Then p.Close()
                                            p = Nothing
                                            p = New ADODB.Recordset
                                            p.Open("select " & tbl & ".pcode,party.pname as p2str from  " & tbl & " inner join party on " & tbl & ".pcode = party.pcode where mno ='" & Replace(LTrim(mno), "'", "''") & "' and ucase(acctype) = 'DR' order by autoinc ", cn, 3, -1)
                                        Else
                                            If p.State = 1 Then p.Close()
                                            p = Nothing
                                            p = New ADODB.Recordset
                                            p.Open("select " & tbl & ".partycode,party.pname as p2str from  " & tbl & " inner join party on " & tbl & ".partycode = party.pcode where mno ='" & Replace(LTrim(mno), "'", "''") & "' and ucase(acctype) = 'CR' order by autoinc ", cn, 3, -1)
                                        End If


                                        myform.MSHFlexGrid1.set_TextMatrix(prc2cnt, 1, "By " & p.Fields("p2str").Value)
                                        myform.MSHFlexGrid1.set_TextMatrix(prc2cnt, 4, Format(ptc2.Fields("cramount").Value, "########0.00"))

                                        itmsy = itmsy + ptc2.Fields("cramount").Value
                                        myform.MSHFlexGrid1.set_TextMatrix(prc2cnt, 3, "")
                                        opsv = opsv - ptc2.Fields("cramount").Value
                                    End If
                                End If


                                ' The balance after this line: positive shows Dr., while zero or
                                ' negative shows the magnitude as Cr. For example, 1150 less a
                                ' 1400 credit prints 250.00 Cr.
                                If (opsv > 0) Then
                                    myform.MSHFlexGrid1.set_TextMatrix(prc2cnt, 5, Format(opsv, "########0.00") + " Dr.")
                                Else
                                    myform.MSHFlexGrid1.set_TextMatrix(prc2cnt, 5, Format(opsv * -1, "########0.00") + " Cr.")
                                End If

                                If vcn <> 4 Then
                                    If c.State = 1 Then c.Close()
                                    c = Nothing
                                    c = New ADODB.Recordset
                                    ' The header row with the same mno supplies the narration for
                                    ' column 6.
                                    c.Open("select " & tbl1 & ".* from  " & tbl1 & " where mno='" & Replace(LTrim(ptc2.Fields("mno").Value), "'", "''") & "'", cn, 3, -1)
                                    If c.RecordCount > 0 Then
                                        myform.MSHFlexGrid1.set_TextMatrix(prc2cnt, 6, c.Fields("narration").Value)
                                        ' When mop is anything other than C, column 8 gets the
                                        ' instrument details: number, date, payee, bank and
                                        ' clearing date, with dates in dd/MM/yy form.
                                        If pjc1.Fields("mop").Value <> "C" Then
                                            myform.MSHFlexGrid1.set_TextMatrix(prc2cnt, 8, "No. " & LTrim(RTrim(c.Fields("mopno").Value)) & " Dt." & Format(c.Fields("mopdate").Value, "dd/MM/yy") & ", " & LTrim(RTrim(c.Fields("moppay").Value)) & ", " & LTrim(RTrim(c.Fields("mopbank").Value)) & " C. Dt." & Format(c.Fields("cleardate").Value, "dd/MM/yy"))
                                        End If
                                    End If
                                Else
                                    ' Footer lines use their own remarks as narration.
                                    myform.MSHFlexGrid1.set_TextMatrix(prc2cnt, 6, ptc2.Fields("remarks").Value)
                                End If
                                ' Moves on to the blank row added for this line.
                                prc2cnt = prc2cnt + 1


                            End If

                        End If
                        ptc2.MoveNext()

                    Loop

                End If
                vcn = vcn + 1
            Loop While vcn <= 5

            If JK_Modprogress.JK_ReSetProgressbar("Ledger ", "Preparing...Plz Wait...", 0, 0, "", True) = True Then
                Exit Sub
            End If

            [cdate] = [cdate].AddDays(1)
        Loop


        ' This +2 is overridden below. The total goes on one newly added last row, leaving the
        ' previous blank row as a gap above it.
        prc2cnt = prc2cnt + 2
        myform.MSHFlexGrid1.Rows = myform.MSHFlexGrid1.Rows + 1

        prc2cnt = myform.MSHFlexGrid1.Rows - 1

        ' The gap row's first cell is painted blue as a separator.
        myform.MSHFlexGrid1.Row = prc2cnt - 1
        myform.MSHFlexGrid1.Col = 0
        myform.MSHFlexGrid1.CellBackColor = Color.Blue

        myform.MSHFlexGrid1.set_TextMatrix(prc2cnt, 1, "Total : ")

        myform.MSHFlexGrid1.Row = prc2cnt
        myform.MSHFlexGrid1.Col = 1
        myform.MSHFlexGrid1.CellBackColor = Color.Yellow

        ' Totals include both the per-day mode-2 and mode-3 amounts and the ledger lines: credits
        ' in column 4, debits in column 3 and the closing balance in column 5.
        myform.MSHFlexGrid1.set_TextMatrix(prc2cnt, 4, Format(itmsy, "########0.00"))
        myform.MSHFlexGrid1.Row = prc2cnt
        myform.MSHFlexGrid1.Col = 4
        myform.MSHFlexGrid1.CellBackColor = Color.Yellow
        myform.MSHFlexGrid1.set_TextMatrix(prc2cnt, 3, Format(itmss, "########0.00"))

        myform.MSHFlexGrid1.Row = prc2cnt
        myform.MSHFlexGrid1.Col = 3
        myform.MSHFlexGrid1.CellBackColor = Color.Yellow

        myform.MSHFlexGrid1.Row = prc2cnt
        myform.MSHFlexGrid1.Col = 5
        myform.MSHFlexGrid1.CellBackColor = Color.Yellow



        ' The closing balance is also returned through opcl2 as a magnitude. For example, -300
        ' prints 300.00 Cr. and sets opcl2 to 300, ready to compare with the next call's opening.
        If opsv > 0 Then
            myform.MSHFlexGrid1.set_TextMatrix(prc2cnt, 5, Format(opsv, "########0.00") + " Dr.")
            opcl2 = opsv
        Else
            myform.MSHFlexGrid1.set_TextMatrix(prc2cnt, 5, Format(opsv * -1, "########0.00") + " Cr.")
            opcl2 = (opsv * -1)
        End If

        JK_Modprogress.JK_CloseProgressbar()

        If cn.State = 1 Then cn.Close()
        ' Logs the run with the form's caption and at most the first 200 characters of Label3.
        PmsUtl.WriteUserlog(myform.Text, Mid(myform.Label3.Text, 1, 200), constring, pms.LoginOperator, "", "", "", "", Nothing, 1, 0)
        ' A full garbage collection runs before returning, reclaiming the released recordset
        ' wrappers.
        GC.Collect()
    End Sub


End Module
