' Builds a running ledger for one account code, PC, over the range cdt1 to cdt2 in the grid of the
' form passed in. It mixes amounts worked out line by line from purchase, transfer-in, sale,
' wholesale, transfer-out, credit-note and debit-note documents with direct postings from money,
' journal, voucher, footer and multi-journal detail rows. V2TaxLedger first opens every source
' filtered to the range. It then walks the range one day at a time, rescanning each source in a
' fixed order, so rows within a day are grouped by source. Each posted row moves Mysubtotal, which
' starts from the ReturnTaxBalance opening figure, and a last highlighted row holds the debit
' total, credit total and closing balance. Shared module state (G_Con, cdt1, cdt2, Mytable1000,
' Wait) must be ready before the call.
Option Strict Off
Option Explicit On

Partial Module Module2

    ''' <summary>
    ''' myform is late bound under Option Strict Off, so whatever is passed must expose Show, Text,
    ''' Label3 and an MSHFlexGrid1 grid at run time. PC is the account code that every per-account
    ''' filter uses, and posting rows are compared with it directly.
    ''' </summary>
    Public Sub V2TaxLedger(ByVal myform As Object, ByRef PC As Integer)
        ' Any failing statement is skipped and execution goes on with the next one, so a null
        ' field, a missing column or an empty recordset leaves a blank cell or the variable's
        ' previous value instead of stopping the report.
        On Error Resume Next
        Dim b As Object
        ' VB names ignore case, so RsMaster is the same variable the multi-journal block later
        ' opens as rsmaster.
        Dim RsMaster As New ADODB.Recordset
        Dim rsSearch As New ADODB.Recordset
        Dim tempr As String = String.Empty
        Dim tomonieyin As String = String.Empty
        Dim tempdate As Date
        Dim scheme As String = String.Empty
        Dim Tcspan As String = String.Empty
        Dim tempstr As String = String.Empty
        Dim sqlstr As String = String.Empty
        Dim npname As String = String.Empty
        ' rsMainDetail holds a clone of whichever source is being scanned in the current block,
        ' and rsMainDetail1 holds the detail lines of one document from that source.
        Dim rsMainDetail As New ADODB.Recordset
        Dim rsMainDetail1 As New ADODB.Recordset
        ' rsmstr receives a clone of the header table for the money, journal or voucher block, and
        ' is closed for the footer and multi-journal blocks.
        Dim rsmstr As New ADODB.Recordset
        Dim rsmainDetailSpecial As New ADODB.Recordset
        Dim rsmastertax As New ADODB.Recordset
        Dim rsmastercst As New ADODB.Recordset
        Dim rsMainmstr As New ADODB.Recordset
        Dim rssearch1 As New ADODB.Recordset
        Dim rssearch11 As New ADODB.Recordset
        Dim rssearch15 As New ADODB.Recordset
        Dim rsMain As New ADODB.Recordset
        Dim rs4 As New ADODB.Recordset
        Dim rs5 As New ADODB.Recordset
        Dim rs6 As New ADODB.Recordset
        ' tkr sums every amount put in the debit column and tcr every amount put in the credit
        ' column; both are written only in the final totals row.
        Dim tkr As Double
        Dim tcr As Double
        Dim dispercent As Double
        Dim orgcost As Double
        Dim i As Integer, sno As Integer
        Dim idx As Integer
        Dim totalrec As Object
        Dim rec As Object
        Dim DrQty As Double
        Dim p1 As Integer
        Dim A, m, l As Integer
        Dim N As Double
        Dim acc, add As Double
        Dim avl As Double
        Dim TempSubgross As Double
        Dim tempvalueforscheme As Double
        Dim tempDRPC As Double
        Dim TempTax As Double
        Dim totcdrrate As Double
        Dim DrAmt As Double
        Dim ExSP As Double
        Dim ExCharge As Double
        Dim OtherCharge As Double
        Dim Quantity As Double
        Dim Free As Double
        Dim PurRate As Double
        Dim DisPer As Double
        ' Kept as a String because the taxper and taxtype field values are passed through to
        ' TaxCal unchanged.
        Dim Tax As String
        ' Declared with indexes 0 to 7; only 1 to 7 are filled, and the heading loop maps index p1
        ' + 1 to grid column p1.
        Dim Heading(7) As String
        Dim invalue As Double
        Dim cnt1 As Integer

        ' Cursor type 3 is a static cursor, which makes RecordCount available, and lock type -1
        ' leaves locking unspecified; every Open in this method uses the same pair.
        If rsMain.State = 1 Then rsMain.Close() : rsMain = Nothing
        rsMain = New ADODB.Recordset
        sqlstr = "select * from party"
        rsMain.Open(sqlstr, G_Con, 3, -1)

        ' The whole money and voucher header tables are loaded once and cloned into rsmstr when
        ' the money or voucher block runs.
        If rsMainmstr.State = 1 Then rsMainmstr.Close() : rsMainmstr = Nothing
        rsMainmstr = New ADODB.Recordset
        sqlstr = "select * from [money]"
        rsMainmstr.Open(sqlstr, G_Con, 3, -1)
        If rssearch11.State = 1 Then rssearch11.Close() : rssearch11 = Nothing
        rssearch11 = New ADODB.Recordset
        sqlstr = "select * from voucher"
        rssearch11.Open(sqlstr, G_Con, 3, -1)

        ' Despite its name, rsmastertax holds the journal header table, cloned for the journal
        ' block.
        If rsmastertax.State = 1 Then rsmastertax.Close() : rsmastertax = Nothing
        rsmastertax = New ADODB.Recordset
        sqlstr = "select * from journal"
        rsmastertax.Open(sqlstr, G_Con, 3, -1)

        ' The parameter table is read only for the tinreportword and toutreportword prefixes that
        ' label transfer rows.
        If rsmastercst.State = 1 Then rsmastercst.Close() : rsmastercst = Nothing
        rsmastercst = New ADODB.Recordset
        sqlstr = "select * from parameter"
        rsmastercst.Open(sqlstr, G_Con, 3, -1)

        Dim rssearch2 As New ADODB.Recordset
        Dim rssearch3 As New ADODB.Recordset
        Dim tempdr As Double
        Dim rssearch5 As New ADODB.Recordset
        Dim rssearch6 As New ADODB.Recordset
        tkr = 0
        tcr = 0

        Dim rssearch7 As New ADODB.Recordset
        Dim rssearch8 As New ADODB.Recordset
        Dim rssearch9 As New ADODB.Recordset
        ' tempdate briefly holds the start of the year from Mytable1000 so the opening balance can
        ' be taken from there; it is reset to cdt1 before the day loop.
        tempdate = CDate(Mytable1000.Fields("yearfrom").Value)
        ' The opening balance is whatever ReturnTaxBalance gives for this account from the year
        ' start to the day before cdt1, so postings inside the range are never counted twice.
        Dim Mysubtotal As Double = ReturnTaxBalance(PC, tempdate, cdt1.AddDays(-1), Nothing, Nothing)
        ' The form is shown before the grid is filled, and every row is then written straight into
        ' the visible grid.
        myform.Show()

        ' The grid is cleared of structure and rows so a repeated call starts from an empty grid.
        myform.MSHFlexGrid1.ClearStructure()
        myform.MSHFlexGrid1.Rows = 0

        totalrec = 0

        ' totalrec has just been set to 0, so this branch runs every time. Maximum is the number
        ' of days in the range plus 2, because ToOADate counts whole days: a 30-day range with
        ' equal times gives 29 + 2 = 31.
        If totalrec = 0 Then
            Wait.ProgressBar1.Minimum = 0
            Wait.ProgressBar1.Maximum = cdt2.ToOADate - cdt1.ToOADate + 2
            Wait.Command1.Text = "LEDGER PROCESSING ........"
            Wait.Show() 'modeless
        End If
        i = 1
        If rssearch3.State = 1 Then rssearch3.Close() : rssearch3 = Nothing
        rssearch3 = New ADODB.Recordset
        ' Mid takes the day, month and year from cdt1's dd/MM/yyyy text form and rebuilds them as
        ' MM-dd-yyyy inside #...#, the month-first literal the SQL expects. val(sno) orders
        ' numbers numerically, so sno 10 comes after 9 rather than after 1.
        rssearch3.Open("select purchase.* from  purchase where sdate between #" & Mid(cdt1, 4, 2) & "-" & Mid(cdt1, 1, 2) & "-" & Mid(cdt1, 7, 4) & "# and #" & Mid(cdt2, 4, 2) & "-" & Mid(cdt2, 1, 2) & "-" & Mid(cdt2, 7, 4) & "# order by [sdate],val(sno)", G_Con, 3, -1)
        ' The loop only counts the purchase rows into i and leaves the cursor at EOF, so MoveFirst
        ' below rewinds it.
        If rssearch3.RecordCount > 0 Then
            rssearch3.MoveFirst()
            While rssearch3.EOF = False
                i = i + 1
                rssearch3.MoveNext()


            End While

        End If
        If rssearch3.RecordCount > 0 Then rssearch3.MoveFirst()
        sno = 0


        If rssearch9.State = 1 Then rssearch9.Close() : rssearch9 = Nothing
        rssearch9 = New ADODB.Recordset
        ' Transfer-ins, and later transfer-outs, credit notes and debit notes, are kept only when
        ' postinginaccount is true; purchases, sales and wholesale have no such filter.
        rssearch9.Open("select transferin.* from  transferin where sdate between #" & Mid(cdt1, 4, 2) & "-" & Mid(cdt1, 1, 2) & "-" & Mid(cdt1, 7, 4) & "# and #" & Mid(cdt2, 4, 2) & "-" & Mid(cdt2, 1, 2) & "-" & Mid(cdt2, 7, 4) & "# and postinginaccount = true Order by [sdate],val(sno)", G_Con, 3, -1)
        If rssearch9.RecordCount > 0 Then

            rssearch9.MoveFirst()
            While rssearch9.EOF = False
                totalrec = totalrec + 1
                rssearch9.MoveNext()


            End While
        End If
        If rssearch9.RecordCount > 0 Then rssearch9.MoveFirst()

        If rssearch2.State = 1 Then rssearch2.Close() : rssearch2 = Nothing
        rssearch2 = New ADODB.Recordset
        ' Sales are ordered by invdate and then autoinc, which sets their order within a day in
        ' the grid.
        rssearch2.Open("select sale.* from  sale where invdate between #" & Mid(cdt1, 4, 2) & "-" & Mid(cdt1, 1, 2) & "-" & Mid(cdt1, 7, 4) & "# and #" & Mid(cdt2, 4, 2) & "-" & Mid(cdt2, 1, 2) & "-" & Mid(cdt2, 7, 4) & "# order by [invdate],autoinc", G_Con, 3, -1)
        If rssearch2.RecordCount > 0 Then
            rssearch2.MoveFirst()
            While rssearch2.EOF = False
                totalrec = totalrec + 1
                rssearch2.MoveNext()
            End While
        End If
        If rssearch2.RecordCount > 0 Then rssearch2.MoveFirst()
        totalrec = 0
        If rssearch5.State = 1 Then rssearch5.Close() : rssearch5 = Nothing
        rssearch5 = New ADODB.Recordset
        ' Wholesale invoices are ordered by invno as text, so within one day "10" sorts before
        ' "9".
        rssearch5.Open("select wholesale.* from  wholesale where invdate between #" & Mid(cdt1, 4, 2) & "-" & Mid(cdt1, 1, 2) & "-" & Mid(cdt1, 7, 4) & "# and #" & Mid(cdt2, 4, 2) & "-" & Mid(cdt2, 1, 2) & "-" & Mid(cdt2, 7, 4) & "# order by [invdate],[invno]", G_Con, 3, -1)
        If rssearch5.RecordCount > 0 Then
            rssearch5.MoveFirst()
            While rssearch5.EOF = False
                totalrec = totalrec + 1
                rssearch5.MoveNext()
            End While
        End If

        If rssearch5.RecordCount > 0 Then rssearch5.MoveFirst()

        sno = 0


        If rssearch8.State = 1 Then rssearch8.Close() : rssearch8 = Nothing
        rssearch8 = New ADODB.Recordset
        ' The transfer-out headers follow the same date and postinginaccount filter as
        ' transfer-ins, but are keyed by invdate and invno like sales.
        rssearch8.Open("select transferout.* from  transferout where invdate between #" & Mid(cdt1, 4, 2) & "-" & Mid(cdt1, 1, 2) & "-" & Mid(cdt1, 7, 4) & "# and #" & Mid(cdt2, 4, 2) & "-" & Mid(cdt2, 1, 2) & "-" & Mid(cdt2, 7, 4) & "# and postinginaccount = true Order by [invdate],val(invno)", G_Con, 3, -1)
        If rssearch8.RecordCount > 0 Then

            rssearch8.MoveFirst()
            While rssearch8.EOF = False
                totalrec = totalrec + 1

                rssearch8.MoveNext()


            End While

        End If
        If rssearch8.RecordCount > 0 Then rssearch8.MoveFirst()


        rec = 0
        If rsmainDetailSpecial.State = 1 Then rsmainDetailSpecial.Close() : rsmainDetailSpecial = Nothing
        rsmainDetailSpecial = New ADODB.Recordset

        ' The credit-note headers are loaded here, and their creditdetail lines are fetched per
        ' note inside the day loop.
        rsmainDetailSpecial.Open("select credit.* from  credit where creditdate between #" & Mid(cdt1, 4, 2) & "-" & Mid(cdt1, 1, 2) & "-" & Mid(cdt1, 7, 4) & "# and #" & Mid(cdt2, 4, 2) & "-" & Mid(cdt2, 1, 2) & "-" & Mid(cdt2, 7, 4) & "# and postinginaccount = true order by [creditdate],val(creditno)", G_Con, 3, -1)
        If rsmainDetailSpecial.RecordCount > 0 Then
            rsmainDetailSpecial.MoveFirst()
            While rsmainDetailSpecial.EOF = False
                rec = rec + 1
                rsmainDetailSpecial.MoveNext()
            End While
        End If

        If rsmainDetailSpecial.RecordCount > 0 Then rsmainDetailSpecial.MoveFirst()

        sno = 0
        If rssearch7.State = 1 Then rssearch7.Close() : rssearch7 = Nothing
        rssearch7 = New ADODB.Recordset
        ' The debit-note header table uses the same creditdate and creditno column names as the
        ' credit table, so both blocks can share the same field reads.
        rssearch7.Open("select debit.* from  debit where creditdate between #" & Mid(cdt1, 4, 2) & "-" & Mid(cdt1, 1, 2) & "-" & Mid(cdt1, 7, 4) & "# and #" & Mid(cdt2, 4, 2) & "-" & Mid(cdt2, 1, 2) & "-" & Mid(cdt2, 7, 4) & "# and postinginaccount = true order by [creditdate],val(creditno)", G_Con, 3, -1)
        If rssearch7.RecordCount > 0 Then

            rssearch7.MoveFirst()
            While rssearch7.EOF = False
                sno = sno + 1

                rssearch7.MoveNext()


            End While

        End If
        If rssearch7.RecordCount > 0 Then rssearch7.MoveFirst()

        sno = 0
        If rssearch6.State = 1 Then rssearch6.Close() : rssearch6 = Nothing
        rssearch6 = New ADODB.Recordset
        ' The moneydetail lines are filtered straight to pcode = PC. Str puts a leading space
        ' before a positive number and LTrim strips it: Str(42) gives " 42" and LTrim makes it
        ' "42".
        rssearch6.Open("select moneydetail.* from  moneydetail where mdate between #" & Mid(cdt1, 4, 2) & "-" & Mid(cdt1, 1, 2) & "-" & Mid(cdt1, 7, 4) & "# and #" & Mid(cdt2, 4, 2) & "-" & Mid(cdt2, 1, 2) & "-" & Mid(cdt2, 7, 4) & "# and pcode = " & LTrim(Str(PC)) & " order by [mdate],val(mno)", G_Con, 3, -1)
        If rssearch6.RecordCount > 0 Then

            rssearch6.MoveFirst()
            While rssearch6.EOF = False
                sno = sno + 1


                rssearch6.MoveNext()


            End While

        End If
        If rssearch6.RecordCount > 0 Then rssearch6.MoveFirst()

        sno = 0
        If rssearch1.State = 1 Then rssearch1.Close() : rssearch1 = Nothing
        rssearch1 = New ADODB.Recordset
        ' The subqueries return every detail line of each voucher that has at least one line for
        ' PC and a date in range. Lines for other accounts stay in the set, and the day loop skips
        ' them through its pcode check.
        rssearch1.Open("select voucherdetail.* from  voucherdetail where mno in (select voucher.mno from  voucher where mno in (select voucherdetail.mno from  voucherdetail where pcode = " & LTrim(Str(PC)) & ") and  mdate between #" & Mid(cdt1, 4, 2) & "-" & Mid(cdt1, 1, 2) & "-" & Mid(cdt1, 7, 4) & "# and #" & Mid(cdt2, 4, 2) & "-" & Mid(cdt2, 1, 2) & "-" & Mid(cdt2, 7, 4) & "#) order by [mdate],val(mno)", G_Con, 3, -1)

        If rssearch1.RecordCount > 0 Then

            rssearch1.MoveFirst()
            While rssearch1.EOF = False
                sno = sno + 1


                rssearch1.MoveNext()


            End While

        End If
        If rssearch1.RecordCount > 0 Then rssearch1.MoveFirst()


        sno = 0
        If rssearch15.State = 1 Then rssearch15.Close() : rssearch15 = Nothing
        rssearch15 = New ADODB.Recordset
        ' This query keeps the same shape as the voucher query: full journals that touch PC in the
        ' range.
        rssearch15.Open("select journaldetail.* from  journaldetail where mno in (select journal.mno from  journal where mno in (select journaldetail.mno from  journaldetail where pcode = " & LTrim(Str(PC)) & ") and  mdate between #" & Mid(cdt1, 4, 2) & "-" & Mid(cdt1, 1, 2) & "-" & Mid(cdt1, 7, 4) & "# and #" & Mid(cdt2, 4, 2) & "-" & Mid(cdt2, 1, 2) & "-" & Mid(cdt2, 7, 4) & "#) order by [mdate],val(mno)", G_Con, 3, -1)

        If rssearch15.RecordCount > 0 Then

            rssearch15.MoveFirst()
            While rssearch15.EOF = False
                sno = sno + 1


                rssearch15.MoveNext()


            End While

        End If
        If rssearch15.RecordCount > 0 Then rssearch15.MoveFirst()

        If rssearch.State = 1 Then rssearch.Close() : rssearch = Nothing
        rssearch = New ADODB.Recordset
        ' In this query the inner select applies both the pcode and mdate filters on footerdetail
        ' itself, and the outer select returns every footer line that shares those mno values.
        rssearch.Open("select footerdetail.* from  footerdetail where mno in (select footerdetail.mno from  footerdetail where pcode = " & LTrim(Str(PC)) & " and  mdate between #" & Mid(cdt1, 4, 2) & "-" & Mid(cdt1, 1, 2) & "-" & Mid(cdt1, 7, 4) & "# and #" & Mid(cdt2, 4, 2) & "-" & Mid(cdt2, 1, 2) & "-" & Mid(cdt2, 7, 4) & "#) order by [mdate],val(mno)", G_Con, 3, -1)
        If rssearch.RecordCount > 0 Then rssearch.MoveFirst()

        ' MULTI JOURNAL
        If rsmaster.State = 1 Then rsmaster.Close() : rsmaster = Nothing
        rsmaster = New ADODB.Recordset
        ' The multi-journal query keeps the same shape as the journal and voucher queries, read
        ' from mjournal and mjournaldetail.
        rsmaster.Open("select mjournaldetail.* from  mjournaldetail where mno in (select mjournal.mno from  mjournal where mno in (select mjournaldetail.mno from  mjournaldetail where pcode = " & LTrim(Str(PC)) & ") and  mdate between #" & Mid(cdt1, 4, 2) & "-" & Mid(cdt1, 1, 2) & "-" & Mid(cdt1, 7, 4) & "# and #" & Mid(cdt2, 4, 2) & "-" & Mid(cdt2, 1, 2) & "-" & Mid(cdt2, 7, 4) & "#) order by [mdate],val(mno)", G_Con, 3, -1)
        If rsmaster.RecordCount > 0 Then rsmaster.MoveFirst()

        Dim mycolgrid As Integer = 7

        ' Three rows give the fixed header row 0, opening-balance row 1 and row 2, the first free
        ' row; the grid always stays one row ahead of cnt1.
        myform.MSHFlexGrid1.Rows = 3
        myform.MSHFlexGrid1.set_Cols(mycolgrid)
        myform.MSHFlexGrid1.FixedCols = 0
        myform.MSHFlexGrid1.FixedRows = 1

        If rs4.State = 1 Then rs4.Close() : rs4 = Nothing
        rs4 = New ADODB.Recordset
        ' If no party row matches PC, npname stays empty and the title shows only the date range.
        rs4.Open("select pname from party where pcode = " & LTrim(Str(Val(PC))), G_Con, 3, -1)
        i = 0
        i = rs4.RecordCount

        If i > 0 Then
            npname = rs4.Fields("pname").Value
        End If
        myform.Text = "LEDGER"
        ' The title shows the trimmed account name and both ends of the range in long-date form.
        myform.Label3.Text = "LEDGER" & " -  " & LTrim(RTrim(npname)) & " From:" & " " & Format(cdt1, "long date") & Space(5) & " To:" & " " & Format(cdt2, "long date")

        Heading(1) = "Date"
        Heading(2) = "Particulars"
        Heading(3) = "No."


        Heading(4) = "Debit Amt."
        Heading(5) = "Credit Amt."
        Heading(6) = "Balance"
        Heading(7) = "Narration"
        ' The headings go into row 0, the fixed row; the 1500 widths set here are overwritten
        ' below.
        For p1 = 0 To 6
            myform.MSHFlexGrid1.set_ColWidth(p1, 1500)
            myform.MSHFlexGrid1.set_TextMatrix(0, p1, Heading(p1 + 1))
        Next
        ' In grid alignment codes, 1 is left-centre and 7 is right-centre, so the number, debit,
        ' credit and balance columns line up on the right.
        myform.MSHFlexGrid1.set_ColAlignment(0, 1)
        myform.MSHFlexGrid1.set_ColAlignment(1, 1)
        myform.MSHFlexGrid1.set_ColAlignment(2, 1)
        myform.MSHFlexGrid1.set_ColAlignment(3, 7)
        myform.MSHFlexGrid1.set_ColAlignment(4, 7)
        myform.MSHFlexGrid1.set_ColAlignment(5, 7)
        myform.MSHFlexGrid1.set_ColAlignment(6, 1)


        ' These widths are the ones that stay: Particulars 3500, Balance 2000, Narration 3000, the
        ' rest 1500.
        myform.MSHFlexGrid1.set_ColWidth(0, 1500)
        myform.MSHFlexGrid1.set_ColWidth(1, 3500)
        myform.MSHFlexGrid1.set_ColWidth(2, 1500)
        myform.MSHFlexGrid1.set_ColWidth(3, 1500)
        myform.MSHFlexGrid1.set_ColWidth(4, 1500)
        myform.MSHFlexGrid1.set_ColWidth(5, 2000)
        myform.MSHFlexGrid1.set_ColWidth(6, 3000)



        Tax = String.Empty


        ' From here tempdate is the day being processed, and it steps by one day up to cdt2.
        tempdate = cdt1

        idx = 0

        myform.MSHFlexGrid1.set_TextMatrix(1, 1, "Op. Bal. :")


        ' The balance is never shown negative. A value of zero or more is printed with Dr., and a
        ' negative one is negated and printed with Cr., so -1250.5 shows as "1250.50 Cr.".
        If Mysubtotal >= 0 Then
            myform.MSHFlexGrid1.set_TextMatrix(1, 5, Format(Mysubtotal, "########0.00") & " " & "Dr.")
        ElseIf Mysubtotal < 0 Then
            myform.MSHFlexGrid1.set_TextMatrix(1, 5, Format(Mysubtotal * -1, "########0.00") & " " & "Cr.")
        End If

        ' cnt1 is the next grid row to write; each posting first adds a grid row, then writes at
        ' cnt1 and moves it on.
        cnt1 = 2
        ' The range includes both ends. A row matches only when its stored date equals tempdate
        ' exactly, time included, and tempdate keeps whatever time part cdt1 has. Every day
        ' rescans each whole source, so the work grows with days times rows.
        Do Until tempdate > cdt2

            If rsMain.RecordCount > 0 Then rsMain.MoveFirst()
            If rsMainDetail.State = 1 Then rsMainDetail.Close()
            tempstr = " "
            Tcspan = " "
            ' Pass 1 is purchases and pass 2 transfer-ins; both post to the debit side with "By
            ' -".
            For A = 1 To 2


                If A = 1 Then

                    ' Clone gives a separate cursor over the same rows, so this pass can rewind
                    ' and walk it without moving rssearch3 itself.
                    rsMainDetail = rssearch3.Clone()
                    tempstr = "purchasedetail"
                    Tcspan = "PUR-"

                ElseIf A = 2 Then

                    rsMainDetail = rssearch9.Clone()
                    tempstr = "transferindetail"
                    ' The transfer-in number gets its prefix from the parameter table instead of a
                    ' fixed string.
                    Tcspan = rsmastercst.Fields("tinreportword").Value + "-"

                End If
                TempTax = 0
                If rsMainDetail.State = 1 Then
                    If rsMainDetail.RecordCount > 0 Then rsMainDetail.MoveFirst()

                    While rsMainDetail.EOF = False

                        ' DrAmt is reset for each header, so a header dated on another day leaves
                        ' it at 0 and produces no row.
                        DrAmt = 0


                        If CDate(rsMainDetail.Fields("sdate").Value) = tempdate Then
                            If rsMainDetail1.State = 1 Then rsMainDetail1.Close() : rsMainDetail1 = Nothing
                            rsMainDetail1 = New ADODB.Recordset
                            ' The header's sno selects its detail lines in the table named by
                            ' tempstr; embedded quotes are doubled, and only leading spaces are
                            ' trimmed.
                            rsMainDetail1.Open("select " & tempstr & ".* from  " & tempstr & " where sno ='" & Replace(LTrim(rsMainDetail.Fields("sno").Value), "'", "''") & "'", G_Con, 3, -1)
                            If rsMainDetail1.RecordCount > 0 Then rsMainDetail1.MoveFirst()
                            While rsMainDetail1.EOF = False

                                Mytable70.Index = "taxplan1"
                                invalue = rsMainDetail1.Fields("total").Value
                                DisPer = rsMainDetail1.Fields("discountamount").Value
                                dispercent = 0
                                tempDRPC = 0
                                totcdrrate = invalue
                                dispercent = totcdrrate


                                TempTax = 0
                                TempSubgross = 0
                                tempvalueforscheme = 0
                                DrQty = 0


                                orgcost = 0
                                orgcost = rsMainDetail1.Fields("orgmrp").Value

                                ' A nonzero orgmrp takes priority; otherwise the plain mrp is used
                                ' as the value passed to TaxCal.
                                If orgcost <> 0 Then
                                    avl = orgcost
                                Else
                                    avl = Val(rsMainDetail1.Fields("mrp").Value)
                                End If

                                Quantity = 0
                                Free = 0
                                PurRate = 0
                                DisPer = 0
                                ExCharge = 0
                                OtherCharge = 0
                                Tax = ""

                                Quantity = rsMainDetail1.Fields("qtybilled").Value
                                Free = rsMainDetail1.Fields("qtyfree").Value
                                PurRate = rsMainDetail1.Fields("purchaserate").Value
                                DisPer = rsMainDetail1.Fields("discountper").Value
                                ExCharge = rsMainDetail1.Fields("excise").Value
                                OtherCharge = rsMainDetail1.Fields("cstsuffered").Value

                                Tax = rsMainDetail1.Fields("taxper").Value


                                ' The purchase rate, MRP, billed and free quantities, discount
                                ' percent, tax value and excise plus cstsuffered go to TaxCal.
                                ' Each line result is rounded to two places through Format before
                                ' it is added, so 10.006 counts as 10.01.
                                TempTax = TaxCal(PurRate, avl, Quantity, Free, DisPer, Tax, ExCharge + OtherCharge, PC, 0, 0, 0, 0, 0)
                                DrAmt = DrAmt + Format(TempTax, "#########0.00")

                                rsMainDetail1.MoveNext()
                            End While

                        End If


                        ' Only a positive total for the document makes a grid row; zero or
                        ' negative totals are left out of the ledger and the balance.
                        If DrAmt > 0 Then

                            myform.MSHFlexGrid1.Rows = myform.MSHFlexGrid1.Rows + 1
                            myform.MSHFlexGrid1.set_TextMatrix(cnt1, 0, Format(tempdate, "dd/MM/yyyy"))
                            sqlstr = "select * from party where pcode=" & rsMainDetail.Fields("pcode").Value
                            If rsMain.State = 1 Then rsMain.Close() : rsMain = Nothing
                            rsMain = New ADODB.Recordset
                            rsMain.Open(sqlstr, G_Con, 3, -1)

                            ' The Particulars column shows the counter-party name and the
                            ' document's invamt in brackets, not the amount posted.
                            myform.MSHFlexGrid1.set_TextMatrix(cnt1, 1, "By - " & LTrim(RTrim(rsMain.Fields("pname").Value)) & " ( " & Format(rsMainDetail.Fields("invamt").Value, "#########0.00") & " )")

                            myform.MSHFlexGrid1.set_TextMatrix(cnt1, 2, Tcspan + LTrim(RTrim(rsMainDetail.Fields("sno").Value)))
                            myform.MSHFlexGrid1.set_TextMatrix(cnt1, 3, Format(DrAmt, "########0.00"))
                            ' Both the debit total and the balance take the rounded amount, so the
                            ' totals row agrees with the sum of the printed cells.
                            tkr = tkr + Format(DrAmt, "########0.00")
                            Mysubtotal = Mysubtotal + Format(DrAmt, "########0.00")

                            ' Inside the loop the test is strictly greater than zero, so a balance
                            ' of exactly zero prints as "0.00 Cr." here, while the opening and
                            ' closing rows print it with Dr.
                            If Mysubtotal > 0 Then
                                myform.MSHFlexGrid1.set_TextMatrix(cnt1, 5, Format(Mysubtotal, "########0.00") & " " & "Dr.")
                            Else
                                myform.MSHFlexGrid1.set_TextMatrix(cnt1, 5, Format(Mysubtotal * -1, "########0.00") & " " & "Cr.")
                            End If
                            myform.MSHFlexGrid1.set_TextMatrix(cnt1, 6, rsMainDetail.Fields("remarks").Value)
                            cnt1 = cnt1 + 1

                        End If

                        rsMainDetail.MoveNext()

                    End While
                End If
                ' Closing the clone does not close the original recordset, so the next day can
                ' clone it again.
                If rsMainDetail.State = 1 Then rsMainDetail.Close()
                tempstr = " "
                Tcspan = " "

            Next


            If rsMainDetail.State = 1 Then rsMainDetail.Close()
            tempstr = " "
            Tcspan = " "
            ' Pass 1 is sales, pass 2 wholesale and pass 3 transfer-outs; all three post to the
            ' credit side with "To -".
            For A = 1 To 3


                If A = 1 Then

                    rsMainDetail = rssearch2.Clone()
                    tempstr = "saledetail"
                    Tcspan = "SALE-"

                ElseIf A = 2 Then

                    rsMainDetail = rssearch5.Clone()
                    tempstr = "wholesaledetail"
                    Tcspan = "WHL-"

                ElseIf A = 3 Then

                    rsMainDetail = rssearch8.Clone()
                    tempstr = "transferoutdetail"
                    Tcspan = rsmastercst.Fields("toutreportword").Value + "-"

                End If
                If rsMainDetail.State = 1 Then
                    If rsMainDetail.RecordCount > 0 Then rsMainDetail.MoveFirst()

                    While rsMainDetail.EOF = False

                        DrAmt = 0


                        If CDate(rsMainDetail.Fields("invdate").Value) = tempdate Then
                            If rsMainDetail1.State = 1 Then rsMainDetail1.Close() : rsMainDetail1 = Nothing
                            rsMainDetail1 = New ADODB.Recordset
                            ' Sale-side detail lines are keyed by invno, not sno.
                            rsMainDetail1.Open("select " & tempstr & ".* from  " & tempstr & " where invno ='" & Replace(LTrim(rsMainDetail.Fields("invno").Value), "'", "''") & "'", G_Con, 3, -1)
                            If rsMainDetail1.RecordCount > 0 Then rsMainDetail1.MoveFirst()
                            While rsMainDetail1.EOF = False

                                orgcost = 0
                                orgcost = rsMainDetail1.Fields("orgmrp").Value

                                If orgcost <> 0 Then
                                    avl = orgcost
                                Else
                                    avl = rsMainDetail1.Fields("mrp").Value
                                End If


                                Quantity = 0
                                Free = 0
                                PurRate = 0
                                DisPer = 0
                                ExCharge = 0
                                OtherCharge = 0
                                Tax = ""
                                ExSP = 0
                                Quantity = rsMainDetail1.Fields("quantity").Value
                                Free = rsMainDetail1.Fields("freequantity").Value
                                PurRate = rsMainDetail1.Fields("rate").Value
                                DisPer = rsMainDetail1.Fields("discountper").Value
                                ExCharge = rsMainDetail1.Fields("disfornet").Value
                                OtherCharge = rsMainDetail1.Fields("discountrs").Value
                                Tax = rsMainDetail1.Fields("taxper").Value
                                ExSP = rsMainDetail1.Fields("orgrate").Value

                                ' The argument layout differs from the purchase call: the seventh
                                ' slot is 0, disfornet plus discountrs goes in the tenth, and
                                ' orgrate in the eleventh.
                                TempTax = TaxCal(PurRate, avl, Quantity, Free, DisPer, Tax, 0, PC, 0, ExCharge + OtherCharge, ExSP, 0, 0)
                                DrAmt = DrAmt + Format(TempTax, "##########0.00")

                                rsMainDetail1.MoveNext()
                            End While

                        End If


                        ' As on the purchase side, only a positive summed amount is posted.
                        If DrAmt > 0 Then

                            myform.MSHFlexGrid1.Rows = myform.MSHFlexGrid1.Rows + 1
                            myform.MSHFlexGrid1.set_TextMatrix(cnt1, 0, Format(tempdate, "dd/MM/yyyy"))
                            sqlstr = "select * from party where pcode=" & rsMainDetail.Fields("pcode").Value
                            If rsMain.State = 1 Then rsMain.Close() : rsMain = Nothing
                            rsMain = New ADODB.Recordset
                            rsMain.Open(sqlstr, G_Con, 3, -1)


                            ' The bracketed figure is the document's gross field.
                            myform.MSHFlexGrid1.set_TextMatrix(cnt1, 1, "To - " & LTrim(RTrim(rsMain.Fields("pname").Value)) & " ( " & Format(rsMainDetail.Fields("gross").Value, "#########0.00") & " )")

                            myform.MSHFlexGrid1.set_TextMatrix(cnt1, 2, Tcspan + LTrim(RTrim(rsMainDetail.Fields("invno").Value)))
                            myform.MSHFlexGrid1.set_TextMatrix(cnt1, 4, Format(DrAmt, "########0.00"))

                            tcr = tcr + Format(DrAmt, "########0.00")

                            ' The debit cell is cleared so a credit row shows its amount only in
                            ' column 4.
                            myform.MSHFlexGrid1.set_TextMatrix(cnt1, 3, "")
                            ' Credits lower the balance; a sale of 200.00 against a 150.00 Dr.
                            ' balance leaves -50, shown as "50.00 Cr.".
                            Mysubtotal = Mysubtotal - Format(DrAmt, "########0.00")

                            If Mysubtotal > 0 Then
                                myform.MSHFlexGrid1.set_TextMatrix(cnt1, 5, Format(Mysubtotal, "########0.00") & " " & "Dr.")
                            Else
                                myform.MSHFlexGrid1.set_TextMatrix(cnt1, 5, Format(Mysubtotal * -1, "########0.00") & " " & "Cr.")
                            End If
                            myform.MSHFlexGrid1.set_TextMatrix(cnt1, 6, rsMainDetail.Fields("remarks").Value)
                            cnt1 = cnt1 + 1

                        End If

                        rsMainDetail.MoveNext()
                    End While
                End If
                If rsMainDetail.State = 1 Then rsMainDetail.Close()
                tempstr = " "
                Tcspan = " "

            Next

            ' CREDIT NOTES
            If rsmainDetailSpecial.State = 1 Then
                ' Credit notes are scanned whole for each day and post to the debit side with the
                ' CDT prefix.
                If rsmainDetailSpecial.RecordCount > 0 Then rsmainDetailSpecial.MoveFirst()
                While rsmainDetailSpecial.EOF = False
                    If CDate(rsmainDetailSpecial.Fields("creditdate").Value) = tempdate Then
                        DrAmt = 0
                        tempdr = 0
                        If rsMainDetail1.State = 1 Then rsMainDetail1.Close() : rsMainDetail1 = Nothing
                        rsMainDetail1 = New ADODB.Recordset

                        ' Only detail lines whose taxtype is a taxplan name linked to this account
                        ' are fetched, which ties each credit-note line to the ledger being built.
                        rsMainDetail1.Open("select creditdetail.* from  creditdetail where creditno ='" & Replace(LTrim(rsmainDetailSpecial.Fields("creditno").Value), "'", "''") & "' and taxtype in (" & "select distinct taxplan.taxname from taxplan where account = " & LTrim(Str(PC)) & " )", G_Con, 3, -1)

                        If rsMainDetail1.RecordCount > 0 Then rsMainDetail1.MoveFirst()
                        While rsMainDetail1.EOF = False
                            ' Status F, B or E works out a per-unit base from rate1, spread over
                            ' paid and free units by the scheme; status P uses the difference
                            ' rate2 - rate1.
                            If rsMainDetail1.Fields("status").Value = "F" Or rsMainDetail1.Fields("status").Value = "B" Or rsMainDetail1.Fields("status").Value = "E" Then

                                scheme = rsMainDetail1.Fields("scheme").Value
                                If scheme = "" Then
                                    tempDRPC = rsMainDetail1.Fields("rate1").Value * rsMainDetail1.Fields("quantity").Value
                                Else


                                    ' The scheme text has the form "paid+free". For "10+2", m = 3,
                                    ' l = 4, acc = 10, add = 2 and N = 12.
                                    m = InStr(scheme, "+")
                                    l = Len(LTrim(RTrim(scheme)))
                                    acc = Val(Mid(scheme, 1, m - 1))
                                    add = Val(Mid(scheme, m + 1, l))

                                    N = acc + add
                                    If N <> 0 Then
                                        ' With rate1 100 and quantity 12, tempDRPC = 10 * 100 / 12
                                        ' * 12 = 1000, the value of the ten paid units spread over
                                        ' all twelve.
                                        tempDRPC = (acc * rsMainDetail1.Fields("rate1").Value) / N * rsMainDetail1.Fields("quantity").Value
                                    Else
                                        tempDRPC = 0
                                    End If
                                End If

                                ' This turns the spread value back into a per-unit figure: 1000 /
                                ' 12 = 83.33 in the example above.
                                TempTax = tempDRPC / rsMainDetail1.Fields("quantity").Value
                            ElseIf rsMainDetail1.Fields("status").Value = "P" Then

                                TempTax = rsMainDetail1.Fields("rate2").Value - rsMainDetail1.Fields("rate1").Value

                            End If

                            orgcost = 0


                            orgcost = rsMainDetail1.Fields("orgmrp").Value

                            If orgcost <> 0 Then
                                avl = orgcost
                            Else
                                avl = rsMainDetail1.Fields("mrp").Value
                            End If


                            Quantity = 0
                            Free = 0
                            PurRate = 0
                            DisPer = 0
                            ExCharge = 0
                            OtherCharge = 0
                            Tax = ""
                            ExSP = 0

                            Quantity = rsMainDetail1.Fields("quantity").Value
                            Free = rsMainDetail1.Fields("quantityfree").Value
                            DisPer = rsMainDetail1.Fields("discountper").Value

                            Tax = rsMainDetail1.Fields("taxtype").Value

                            ' TempTax takes the first argument, where the purchase call passes a
                            ' purchase rate; the discount and extra-charge slots are all 0.
                            tempdr = TaxCal(TempTax, avl, Quantity, Free, DisPer, Tax, 0, PC, 0, 0, 0, 0, 0)

                            ' Only lines with a nonzero result are counted in sno and added to the
                            ' note's total.
                            If tempdr <> 0 Then
                                sno = sno + 1
                                DrAmt = DrAmt + Format(tempdr, "#########0.00")
                            End If

                            rsMainDetail1.MoveNext()

                        End While

                        ' A row is added only when some line counted and the note's total is
                        ' nonzero; a negative total is posted as well.
                        If sno > 0 And Not DrAmt = 0 Then

                            myform.MSHFlexGrid1.Rows = myform.MSHFlexGrid1.Rows + 1
                            myform.MSHFlexGrid1.set_TextMatrix(cnt1, 0, Format(tempdate, "dd/MM/yyyy"))
                            sqlstr = "select * from party where pcode=" & rsmainDetailSpecial.Fields("pcode").Value
                            If rsMain.State = 1 Then rsMain.Close() : rsMain = Nothing
                            rsMain = New ADODB.Recordset
                            rsMain.Open(sqlstr, G_Con, 3, -1)

                            myform.MSHFlexGrid1.set_TextMatrix(cnt1, 1, "By - " & LTrim(RTrim(rsMain.Fields("pname").Value)) & " ( " & Format(rsmainDetailSpecial.Fields("gross").Value, "#########0.00") & " )")

                            ' The No. column gets the CDT prefix and the trimmed credit-note
                            ' number.
                            myform.MSHFlexGrid1.set_TextMatrix(cnt1, 2, "CDT - " + LTrim(RTrim(rsmainDetailSpecial.Fields("creditno").Value)))
                            myform.MSHFlexGrid1.set_TextMatrix(cnt1, 3, Format(DrAmt, "########0.00"))
                            tkr = tkr + Format(DrAmt, "########0.00")
                            myform.MSHFlexGrid1.set_TextMatrix(cnt1, 4, "")
                            ' Credit notes raise the balance just as purchases do.
                            Mysubtotal = Mysubtotal + Format(DrAmt, "########0.00")

                            If Mysubtotal > 0 Then
                                myform.MSHFlexGrid1.set_TextMatrix(cnt1, 5, Format(Mysubtotal, "########0.00") & " " & "Dr.")
                            Else
                                myform.MSHFlexGrid1.set_TextMatrix(cnt1, 5, Format(Mysubtotal * -1, "########0.00") & " " & "Cr.")
                            End If
                            myform.MSHFlexGrid1.set_TextMatrix(cnt1, 6, rsmainDetailSpecial.Fields("remarks").Value)
                            cnt1 = cnt1 + 1
                        End If
                    End If
                    rsmainDetailSpecial.MoveNext()
                End While
            End If

            ' DEBIT NOTES

            If rssearch7.State = 1 Then
                If rssearch7.RecordCount > 0 Then rssearch7.MoveFirst()
                While rssearch7.EOF = False
                    If CDate(rssearch7.Fields("creditdate").Value) = tempdate Then
                        DrAmt = 0
                        tempdr = 0
                        ' sno is reset for each debit note, so the row condition below counts only
                        ' this note's lines.
                        sno = 0

                        If rsMainDetail1.State = 1 Then rsMainDetail1.Close() : rsMainDetail1 = Nothing
                        rsMainDetail1 = New ADODB.Recordset
                        ' Debit-note lines use the same taxplan filter as credit notes, read from
                        ' debitdetail.
                        rsMainDetail1.Open("select debitdetail.* from  debitdetail where creditno ='" & Replace(LTrim(rssearch7.Fields("creditno").Value), "'", "''") & "' and taxtype in (" & "select distinct taxplan.taxname from taxplan where account = " & LTrim(Str(PC)) & " )", G_Con, 3, -1)

                        If rsMainDetail1.RecordCount > 0 Then rsMainDetail1.MoveFirst()
                        While rsMainDetail1.EOF = False
                            If rsMainDetail1.Fields("status").Value = "F" Or rsMainDetail1.Fields("status").Value = "B" Or rsMainDetail1.Fields("status").Value = "E" Then

                                scheme = rsMainDetail1.Fields("scheme").Value
                                If scheme = "" Then
                                    ' Here the rate and quantity reads are wrapped in Val, so
                                    ' numeric text fields convert before the arithmetic.
                                    tempDRPC = Val(rsMainDetail1.Fields("rate1").Value) * Val(rsMainDetail1.Fields("quantity").Value)
                                Else


                                    m = InStr(scheme, "+")
                                    l = Len(LTrim(RTrim(scheme)))
                                    acc = Val(Mid(scheme, 1, m - 1))
                                    add = Val(Mid(scheme, m + 1, l))

                                    N = acc + add
                                    If N <> 0 Then
                                        ' The formula is the same as for credit notes: the paid
                                        ' units' share of rate1 times quantity, over the paid plus
                                        ' free count.
                                        tempDRPC = acc * Val(rsMainDetail1.Fields("rate1").Value) / N * Val(rsMainDetail1.Fields("quantity").Value)
                                    Else
                                        tempDRPC = 0
                                    End If
                                End If

                                TempTax = tempDRPC / Val(rsMainDetail1.Fields("quantity").Value)
                            ElseIf rsMainDetail1.Fields("status").Value = "P" Then

                                TempTax = Val(rsMainDetail1.Fields("rate2").Value) - Val(rsMainDetail1.Fields("rate1").Value)

                            End If
                            orgcost = 0

                            orgcost = Val(rsMainDetail1.Fields("orgmrp").Value.ToString)

                            If orgcost <> 0 Then
                                avl = orgcost
                            Else
                                avl = rsMainDetail1.Fields("mrp").Value
                            End If


                            Quantity = 0
                            Free = 0
                            PurRate = 0
                            DisPer = 0
                            ExCharge = 0
                            OtherCharge = 0
                            Tax = ""
                            ExSP = 0

                            Quantity = rsMainDetail1.Fields("quantity").Value
                            Free = rsMainDetail1.Fields("quantityfree").Value
                            DisPer = rsMainDetail1.Fields("discountper").Value

                            Tax = rsMainDetail1.Fields("taxtype").Value

                            tempdr = TaxCal(TempTax, avl, Quantity, Free, DisPer, Tax, 0, PC, 0, 0, 0, 0, 0)

                            If tempdr <> 0 Then
                                sno = sno + 1
                                DrAmt = DrAmt + Format(tempdr, "#########0.00")
                            End If

                            rsMainDetail1.MoveNext()

                        End While

                        ' Debit notes post on the credit side with "To -" and the DBT prefix.
                        If sno > 0 And Not DrAmt = 0 Then

                            myform.MSHFlexGrid1.Rows = myform.MSHFlexGrid1.Rows + 1
                            myform.MSHFlexGrid1.set_TextMatrix(cnt1, 0, Format(tempdate, "dd/MM/yyyy"))
                            sqlstr = "select * from party where pcode=" & rssearch7.Fields("pcode").Value
                            If rsMain.State = 1 Then rsMain.Close() : rsMain = Nothing
                            rsMain = New ADODB.Recordset
                            rsMain.Open(sqlstr, G_Con, 3, -1)

                            myform.MSHFlexGrid1.set_TextMatrix(cnt1, 1, "To - " & LTrim(RTrim(rsMain.Fields("pname").Value)) & " ( " & Format(rssearch7.Fields("gross").Value, "#########0.00") & " )")

                            myform.MSHFlexGrid1.set_TextMatrix(cnt1, 2, "DBT - " + LTrim(RTrim(rssearch7.Fields("creditno").Value)))
                            myform.MSHFlexGrid1.set_TextMatrix(cnt1, 4, Format(DrAmt, "########0.00"))
                            myform.MSHFlexGrid1.set_TextMatrix(cnt1, 3, "")
                            tcr = tcr + Format(DrAmt, "########0.00")
                            ' Debit notes lower the balance and add to tcr.
                            Mysubtotal = Mysubtotal - Format(DrAmt, "########0.00")

                            If Mysubtotal > 0 Then
                                myform.MSHFlexGrid1.set_TextMatrix(cnt1, 5, Format(Mysubtotal, "########0.00") & " " & "Dr.")
                            Else
                                myform.MSHFlexGrid1.set_TextMatrix(cnt1, 5, Format(Mysubtotal * -1, "########0.00") & " " & "Cr.")
                            End If
                            myform.MSHFlexGrid1.set_TextMatrix(cnt1, 6, rssearch7.Fields("remarks").Value)
                            cnt1 = cnt1 + 1

                        End If
                    End If
                    rssearch7.MoveNext()

                End While
            End If


            If rsMainDetail.State = 1 Then rsMainDetail.Close()
            tempstr = " "
            Tcspan = " "
            tomonieyin = " "
            ' The five passes are money, journal, voucher, footer and multi-journal. tomonieyin
            ' names the header table read for narration, and Tcspan the number prefix.
            For A = 1 To 5


                If A = 1 Then
                    rsMainDetail = rssearch6.Clone()
                    rsmstr = rsMainmstr.Clone()
                    tempstr = "moneydetail"
                    tomonieyin = "[Money]"

                    Tcspan = "MRT-"

                ElseIf A = 2 Then
                    rsMainDetail = rssearch15.Clone()
                    rsmstr = rsmastertax.Clone()
                    tempstr = "journaldetail"
                    tomonieyin = "Journal"

                    Tcspan = "JRL-"

                ElseIf A = 3 Then
                    rsMainDetail = rssearch1.Clone()
                    rsmstr = rssearch11.Clone()
                    tempstr = "voucherdetail"
                    tomonieyin = "Voucher"

                    Tcspan = "VHR-"

                ElseIf A = 4 Then
                    rsMainDetail = rssearch.Clone()
                    ' The footer pass has no header table, so its narration comes from the row's
                    ' own remarks and its No. column from the row's type field.
                    If rsmstr.State = 1 Then rsmstr.Close()
                    tempstr = "footerdetail"
                    tomonieyin = ""

                    Tcspan = ""
                ElseIf A = 5 Then
                    rsMainDetail = rsmaster.Clone()
                    If rsmstr.State = 1 Then rsmstr.Close()
                    tempstr = "mjournaldetail"
                    tomonieyin = "Mjournal"

                    Tcspan = ""

                End If

                If rsMainDetail.State = 1 Then
                    If rsMainDetail.RecordCount > 0 Then rsMainDetail.MoveFirst()

                    While rsMainDetail.EOF = False

                        ' Only lines for this account on this day post; the other lines of the
                        ' same document take part only as contra entries.
                        If CDate(rsMainDetail.Fields("mdate").Value) = tempdate Then
                            If rsMainDetail.Fields("pcode").Value = PC Then
                                myform.MSHFlexGrid1.Rows = myform.MSHFlexGrid1.Rows + 1
                                myform.MSHFlexGrid1.set_TextMatrix(cnt1, 0, Format(tempdate, "dd/MM/yyyy"))
                                If A <> 4 Then
                                    ' Except for footer rows, the No. column is the block prefix
                                    ' plus mno; the multi-journal prefix is empty, so its rows
                                    ' show the bare number.
                                    myform.MSHFlexGrid1.set_TextMatrix(cnt1, 2, Tcspan & LTrim(rsMainDetail.Fields("mno").Value))
                                Else
                                    myform.MSHFlexGrid1.set_TextMatrix(cnt1, 2, rsMainDetail.Fields("type").Value & "-" & LTrim(rsMainDetail.Fields("mno").Value))
                                End If
                                tempr = LTrim(rsMainDetail.Fields("mno").Value)

                                ' A DR line names its counter-party from the first CR line of the
                                ' same mno, ordered by autoinc, so with several contra lines only
                                ' the earliest is shown. Footer rows join on partycode and look at
                                ' the same DR side.
                                If UCase(rsMainDetail.Fields("acctype").Value) = "DR" Then
                                    If A <> 4 Then

                                        If rs5.State = 1 Then rs5.Close() : rs5 = Nothing
                                        rs5 = New ADODB.Recordset
                                        rs5.Open("select " & tempstr & ".pcode,party.pname as p2str from  " & tempstr & " inner join party on " & tempstr & ".pcode = party.pcode where mno ='" & Replace(LTrim(tempr), "'", "''") & "' and ucase(acctype) = 'CR' order by autoinc ", G_Con, 3, -1)
                                    Else

                                        If rs5.State = 1 Then rs5.Close() : rs5 = Nothing
                                        rs5 = New ADODB.Recordset
                                        rs5.Open("select " & tempstr & ".partycode,party.pname as p2str from  " & tempstr & " inner join party on " & tempstr & ".partycode = party.pcode where mno ='" & Replace(LTrim(tempr), "'", "''") & "' and ucase(acctype) = 'DR' order by autoinc ", G_Con, 3, -1)
                                    End If

                                    ' rs5's first row gives the contra party name after "To".
                                    myform.MSHFlexGrid1.set_TextMatrix(cnt1, 1, "To " & rs5.Fields("p2str").Value)
                                    myform.MSHFlexGrid1.set_TextMatrix(cnt1, 4, "")
                                    ' dramount, rounded to two places, goes in the debit column
                                    ' and into both tkr and the balance.
                                    tkr = tkr + Format(rsMainDetail.Fields("dramount").Value, "#########0.00")
                                    myform.MSHFlexGrid1.set_TextMatrix(cnt1, 3, Format(rsMainDetail.Fields("dramount").Value, "########0.00"))

                                    Mysubtotal = Mysubtotal + Format(rsMainDetail.Fields("dramount").Value, "#########0.00")
                                Else
                                    ' A line whose acctype is neither DR nor CR still gets a date,
                                    ' number and balance, but no amount or particulars.
                                    If UCase(rsMainDetail.Fields("acctype").Value) = "CR" Then
                                        If A <> 4 Then

                                            If rs5.State = 1 Then rs5.Close() : rs5 = Nothing
                                            rs5 = New ADODB.Recordset
                                            rs5.Open("select " & tempstr & ".pcode,party.pname as p2str from  " & tempstr & " inner join party on " & tempstr & ".pcode = party.pcode where mno ='" & Replace(LTrim(tempr), "'", "''") & "' and ucase(acctype) = 'DR' order by autoinc ", G_Con, 3, -1)
                                        Else

                                            If rs5.State = 1 Then rs5.Close() : rs5 = Nothing
                                            rs5 = New ADODB.Recordset
                                            rs5.Open("select " & tempstr & ".partycode,party.pname as p2str from  " & tempstr & " inner join party on " & tempstr & ".partycode = party.pcode where mno ='" & Replace(LTrim(tempr), "'", "''") & "' and ucase(acctype) = 'CR' order by autoinc ", G_Con, 3, -1)
                                        End If

                                        ' A CR line is written "By" the first DR contra party, and
                                        ' its cramount lowers the balance.
                                        myform.MSHFlexGrid1.set_TextMatrix(cnt1, 1, "By " & rs5.Fields("p2str").Value)
                                        myform.MSHFlexGrid1.set_TextMatrix(cnt1, 4, Format(rsMainDetail.Fields("cramount").Value, "########0.00"))

                                        tcr = tcr + Format(rsMainDetail.Fields("cramount").Value, "#########0.00")
                                        myform.MSHFlexGrid1.set_TextMatrix(cnt1, 3, "")
                                        Mysubtotal = Mysubtotal - Format(rsMainDetail.Fields("cramount").Value, "#########0.00")
                                    End If
                                End If

                                ' The balance cell uses the same strict greater-than-zero rule as
                                ' the other in-loop rows.
                                If Mysubtotal > 0 Then
                                    myform.MSHFlexGrid1.set_TextMatrix(cnt1, 5, Format(Mysubtotal, "########0.00") & " " & "Dr.")
                                Else
                                    myform.MSHFlexGrid1.set_TextMatrix(cnt1, 5, Format(Mysubtotal * -1, "########0.00") & " " & "Cr.")
                                End If
                                ' Except for footer rows, the narration is read from the header
                                ' table named in tomonieyin, matched on the same mno.
                                If A <> 4 Then
                                    If rs6.State = 1 Then rs6.Close() : rs6 = Nothing
                                    rs6 = New ADODB.Recordset
                                    rs6.Open("select " & tomonieyin & ".* from  " & tomonieyin & " where mno='" & Replace(LTrim(rsMainDetail.Fields("mno").Value), "'", "''") & "'", G_Con, 3, -1)
                                    If rs6.RecordCount > 0 Then
                                        myform.MSHFlexGrid1.set_TextMatrix(cnt1, 6, rs6.Fields("narration").Value)
                                        ' When the header recordset's mop field is not "C", a
                                        ' detail string is built from mopno, mopdate, moppay,
                                        ' mopbank and cleardate, with short dd/MM/yy dates.
                                        If rsmstr.Fields("mop").Value <> "C" Then
                                            myform.MSHFlexGrid1.set_TextMatrix(cnt1, 8, "No. " & LTrim(RTrim(rs6.Fields("mopno").Value)) & " Dt." & Format(rs6.Fields("mopdate").Value, "dd/MM/yy") & ", " & LTrim(RTrim(rs6.Fields("moppay").Value)) & ", " & LTrim(RTrim(rs6.Fields("mopbank").Value)) & " C. Dt." & Format(rs6.Fields("cleardate").Value, "dd/MM/yy"))
                                        End If
                                    End If
                                Else
                                    ' Footer rows take their narration from their own remarks
                                    ' field.
                                    myform.MSHFlexGrid1.set_TextMatrix(cnt1, 6, rsMainDetail.Fields("remarks").Value)
                                End If


                                cnt1 = cnt1 + 1
                            End If
                        End If
                        rsMainDetail.MoveNext()

                    End While
                End If
            Next
            ' AddDays keeps the time part, so the equality tests compare the same time-of-day
            ' every day.
            tempdate = tempdate.AddDays(1)
        Loop
        cnt1 = cnt1 + 2
        ' One more row is added for the totals. The grid was already one row ahead of cnt1, so the
        ' second-last row stays blank as a spacer.
        myform.MSHFlexGrid1.Rows = myform.MSHFlexGrid1.Rows + 1

        ' With no postings, Rows goes from 3 to 4, so cnt1 = 3 is the totals row and row 2 is the
        ' blank spacer coloured blue in column 0.
        cnt1 = myform.MSHFlexGrid1.Rows - 1
        myform.MSHFlexGrid1.Row = cnt1 - 1
        myform.MSHFlexGrid1.Col = 0
        myform.MSHFlexGrid1.CellBackColor = Drawing.Color.Blue

        myform.MSHFlexGrid1.Row = cnt1
        myform.MSHFlexGrid1.Col = 1
        myform.MSHFlexGrid1.CellBackColor = Drawing.Color.Yellow
        ' Only the label, debit, credit and balance cells of the totals row are coloured, each by
        ' moving Row and Col before setting CellBackColor.
        myform.MSHFlexGrid1.set_TextMatrix(cnt1, 1, "Total : ")

        myform.MSHFlexGrid1.Row = cnt1
        myform.MSHFlexGrid1.Col = 4
        myform.MSHFlexGrid1.CellBackColor = Drawing.Color.Yellow
        ' tcr and tkr are the sums of the rounded amounts in the period, without the opening
        ' balance.
        myform.MSHFlexGrid1.set_TextMatrix(cnt1, 4, Format(tcr, "########0.00"))
        myform.MSHFlexGrid1.Row = cnt1
        myform.MSHFlexGrid1.Col = 3
        myform.MSHFlexGrid1.CellBackColor = Drawing.Color.Yellow
        myform.MSHFlexGrid1.set_TextMatrix(cnt1, 3, Format(tkr, "########0.00"))

        myform.MSHFlexGrid1.Row = cnt1
        myform.MSHFlexGrid1.Col = 5
        myform.MSHFlexGrid1.CellBackColor = Drawing.Color.Yellow
        ' The closing balance uses greater than or equal to zero like the opening row, so zero
        ' shows as Dr. here.
        If Mysubtotal >= 0 Then
            myform.MSHFlexGrid1.set_TextMatrix(cnt1, 5, Format(Mysubtotal, "########0.00") & " " & "Dr.")
        Else
            myform.MSHFlexGrid1.set_TextMatrix(cnt1, 5, Format(Mysubtotal * -1, "########0.00") & " " & "Cr.")
        End If

        ' The modeless progress form opened before the scan is closed once the grid is complete.
        Wait.Close()
        ' Exit Sub keeps a normal run from reaching the logging line below.
        Exit Sub
err_Renamed:
        ' Writes a user-log entry with the form caption, the first 200 characters of the title
        ' label, b and the current LoginOperator.
        Call PmsUtl.WriteUserlog(myform.Text, Mid(myform.Label3.Text, 1, 200), b, LoginOperator, "", "", "", "", Nothing, 1, 0)
    End Sub

End Module
