' Fills a caller-supplied grid with one party's ledger for a date range: an opening balance, one
' row per posted entry with a running Dr./Cr. balance, and a totals row. The party is looked up
' first, and some account types and party codes leave the grid untouched. Every source table is
' queried once into a recordset. A day-by-day loop then rescans each recordset and emits the rows
' dated that day in a fixed group order. The routine relies on module-level tables, the database
' handle and the cdt1/cdt2 range fields, all shared with the rest of Module2.
Imports Microsoft.Office.Interop.Access

Partial Module Module2

    ''' <summary>
    ''' All parameters are late-bound Objects. Empty strings for the two dates select defaults, and
    ''' TargetGrid must expose the flex-grid style members used below (rows, set_cols,
    ''' set_TextMatrix, set_ColAlignment, set_ColWidth, row, col, CellBackColor).
    ''' </summary>
    Public Sub PartyLedgerOnGrid(ByRef P_PCODE As Object, ByRef P_StartDt As Object, ByRef P_EndDt As Object, ByRef TargetGrid As Object)
        ' Any statement that raises an error is skipped and execution resumes at the next one. A
        ' missing field, an empty lookup or a failed Seek therefore leaves a cell blank instead of
        ' stopping the ledger.
        On Error Resume Next
        Dim myPhotoName As Object
        Dim RsSno, RsAdjust As Dao.Recordset
        Dim Selstr As String = String.Empty
        Dim Col As Integer
        Dim i As Integer
        Dim k As Integer
        Dim j As Integer
        Dim drcount, drcount1, drcount2, drcount3, drcount4, drcount5, drcount6, drcount7, drcount8, drcount9 As Integer
        Dim RsP1, RsP2 As Dao.Recordset
        Dim TranNo As String = String.Empty
        Dim TranNo1 As String = String.Empty
        Dim ReportWord As String = String.Empty
        Dim TransType As String = String.Empty
        Dim RsPp1 As Dao.Recordset
        Dim RsPp2 As Dao.Recordset
        Dim RsPp3 As Dao.Recordset
        Dim RsPp4 As Dao.Recordset
        Dim RsPp5 As Dao.Recordset
        Dim RsPp6 As Dao.Recordset
        Dim RsPp7 As Dao.Recordset
        Dim RsPp8 As Dao.Recordset
        Dim RsPp9 As Dao.Recordset
        Dim GMStr As String = String.Empty
        Dim t1, t2 As Date
        Dim DebitAmt As Double
        Dim CreditAmt As Double
        Dim RsMo As Dao.Recordset
        Dim RsMo1 As Dao.Recordset
        Dim RsMo2 As Dao.Recordset
        Dim vType(8) As String
        Dim ss As Integer

        ' Seek on a table-type recordset uses the current index, so each lookup table is given the
        ' key it is later searched by: party code, voucher number, invoice or bill number.
        Mytable3.Index = "party1"
        mytable9.Index = "money1"
        mytable11.Index = "voucher1"
        mytable888.Index = "journal1"
        Mytable.Index = "purchase1"
        Mytable1101.Index = "sale1"
        Mytable5.Index = "sale1"
        Mytable1201.Index = "purchase1"
        Mytable1300.Index = "credit1"
        Dim Stx As String = String.Empty
        Dim j1, j2 As Integer
        Dim dt As Date
        Dim TtotDramt As Double
        Dim TtotCramt As Double
        Dim M3 As Dao.Recordset

        ' The ledger party must exist. With no match the routine returns before the grid is
        ' touched. GMStr is overwritten later and only serves here as a read of the name.
        Mytable3.Seek("=", P_PCODE)
        If Mytable3.NoMatch = False Then
            GMStr = Mytable3.Fields("pname").Value
        Else
            Exit Sub
        End If
        Dim op1 As Double
        Dim RsNo As Dao.Recordset
        Dim RsSal As Dao.Recordset
        Dim RsP As Dao.Recordset
        Dim RsCdt As Dao.Recordset
        Dim RsWholeSale As Dao.Recordset
        Dim RsDebit As Dao.Recordset 'debitnote
        Dim RsTOut As Dao.Recordset
        Dim RsTokenout As Dao.Recordset
        Dim SRsTokenout As Dao.Recordset
        Dim SRsWholeSaleTokenout As Dao.Recordset
        Dim RsJournal As Dao.Recordset
        Dim SRsWholeSaleToken As Dao.Recordset
        Dim SRsWholeSaleBorder As Dao.Recordset
        Dim X1 As Dao.Recordset
        Dim Y1 As Dao.Recordset
        Dim RsFoot As Dao.Recordset
        Dim RsMJournal As Dao.Recordset

        ' These account types and party codes produce no ledger at all. The routine exits with the
        ' grid unchanged.
        If Mytable3.Fields("accounttype").Value = 12 Or Mytable3.Fields("accounttype").Value = 13 Then
            Exit Sub
        ElseIf Mytable3.Fields("accounttype").Value = 20 Then
            Exit Sub
        ElseIf P_PCODE = 8 Then
            Exit Sub
        ElseIf P_PCODE = 9 Then
            Exit Sub
        ElseIf P_PCODE = 10 Then
            Exit Sub
        End If

        ' cdt1 and cdt2 are not locals, so the chosen range stays set after the call. The start
        ' falls back to the yearfrom field of the current Mytable1000 record.
        If P_StartDt <> "" Then
            cdt1 = P_StartDt
        Else
            cdt1 = Mytable1000.Fields("yearfrom").Value
        End If
        ' The default end is today, written as dd/MM/yyyy text so it can be cut apart with Mid
        ' exactly like a caller-supplied date.
        If P_EndDt <> "" Then
            cdt2 = P_EndDt
        Else
            cdt2 = Format(Now(), "dd/MM/yyyy")
        End If
        ' The grid is shown before it is filled.
        TargetGrid.Visible = True
        ' Each query turns the dd/MM/yyyy text into an Access #MM-dd-yyyy# literal. Mid(…,4,2)
        ' takes the month, Mid(…,1,2) the day and Mid(…,7,4) the year, so "DD/MM/YYYY" becomes
        ' #MM-DD-YYYY#. Input in any other layout yields a wrong or invalid literal. BETWEEN
        ' includes both ends.
        RsWholeSale = Db.OpenRecordset("select sale.* from  sale where invdate between #" & Mid(cdt1, 4, 2) & "-" & Mid(cdt1, 1, 2) & "-" & Mid(cdt1, 7, 4) & "# and #" & Mid(cdt2, 4, 2) & "-" & Mid(cdt2, 1, 2) & "-" & Mid(cdt2, 7, 4) & "# and pcode = " & LTrim(Str(P_PCODE)) & " order by [invdate],[invno]")
        ' Walking to EOF leaves the cursor at the end. Every later scan therefore starts with its
        ' own MoveFirst guarded by RecordCount > 0.
        If RsWholeSale.RecordCount > 0 Then
            RsWholeSale.MoveFirst()
            Do While RsWholeSale.EOF = False
                drcount = drcount + 1
                RsWholeSale.MoveNext()
            Loop
        End If

        drcount = 0
        ' Wholesale bills for the party use the same date window and ordering as retail sales.
        ' They are scanned later as the second group of debit rows.
        SRsWholeSaleBorder = Db.OpenRecordset("select wholesale.* from  wholesale where invdate between #" & Mid(cdt1, 4, 2) & "-" & Mid(cdt1, 1, 2) & "-" & Mid(cdt1, 7, 4) & "# and #" & Mid(cdt2, 4, 2) & "-" & Mid(cdt2, 1, 2) & "-" & Mid(cdt2, 7, 4) & "# and pcode = " & LTrim(Str(P_PCODE)) & " order by [invdate],[invno]")
        If SRsWholeSaleBorder.RecordCount > 0 Then
            SRsWholeSaleBorder.MoveFirst()
            Do While SRsWholeSaleBorder.EOF = False
                drcount = drcount + 1
                SRsWholeSaleBorder.MoveNext()
            Loop
        End If

        drcount7 = 0
        ' Credit notes for the party are selected by creditdate. Each one later becomes a credit
        ' row.
        RsCdt = Db.OpenRecordset("select credit.* from  credit where creditdate between #" & Mid(cdt1, 4, 2) & "-" & Mid(cdt1, 1, 2) & "-" & Mid(cdt1, 7, 4) & "# and #" & Mid(cdt2, 4, 2) & "-" & Mid(cdt2, 1, 2) & "-" & Mid(cdt2, 7, 4) & "# and pcode = " & LTrim(Str(P_PCODE)) & " order by [creditdate],[creditno]")
        If RsCdt.RecordCount > 0 Then
            RsCdt.MoveFirst()
            Do While RsCdt.EOF = False
                drcount7 = drcount7 + 1
                RsCdt.MoveNext()
            Loop
        End If

        drcount6 = 0
        ' Debit notes live in their own table but share the creditdate and creditno column names
        ' used by credit notes.
        RsDebit = Db.OpenRecordset("select debit.* from  debit where creditdate between #" & Mid(cdt1, 4, 2) & "-" & Mid(cdt1, 1, 2) & "-" & Mid(cdt1, 7, 4) & "# and #" & Mid(cdt2, 4, 2) & "-" & Mid(cdt2, 1, 2) & "-" & Mid(cdt2, 7, 4) & "# and pcode = " & LTrim(Str(P_PCODE)) & " order by [creditdate],[creditno]")
        If RsDebit.RecordCount > 0 Then
            RsDebit.MoveFirst()
            Do While RsDebit.EOF = False
                drcount6 = drcount6 + 1
                RsDebit.MoveNext()
            Loop
        End If

        drcount5 = 0
        ' Only transfer-outs flagged postinginaccount are included, so unposted transfers never
        ' reach the ledger.
        RsTOut = Db.OpenRecordset("select transferout.* from  transferout where invdate between #" & Mid(cdt1, 4, 2) & "-" & Mid(cdt1, 1, 2) & "-" & Mid(cdt1, 7, 4) & "# and #" & Mid(cdt2, 4, 2) & "-" & Mid(cdt2, 1, 2) & "-" & Mid(cdt2, 7, 4) & "# and postinginaccount = true and pcode = " & LTrim(Str(P_PCODE)) & " Order by [invdate],[invno]")
        If RsTOut.RecordCount > 0 Then
            RsTOut.MoveFirst()
            Do While RsTOut.EOF = False
                drcount = drcount + 1
                RsTOut.MoveNext()
            Loop
        End If

        drcount1 = 0
        ' Money lines are selected directly by the party's pcode. The day loop still re-checks
        ' pcode, so every group obeys the same rule.
        RsP1 = Db.OpenRecordset("select moneydetail.* from  moneydetail where mdate between #" & Mid(cdt1, 4, 2) & "-" & Mid(cdt1, 1, 2) & "-" & Mid(cdt1, 7, 4) & "# and #" & Mid(cdt2, 4, 2) & "-" & Mid(cdt2, 1, 2) & "-" & Mid(cdt2, 7, 4) & "# and pcode = " & LTrim(Str(P_PCODE)) & " order by [mdate],[mno]")
        If RsP1.RecordCount > 0 Then
            RsP1.MoveFirst()
            Do While RsP1.EOF = False
                drcount1 = drcount1 + 1
                RsP1.MoveNext()
            Loop
        End If

        drcount2 = 0
        ' The nested subquery returns every line of each voucher that has at least one line for
        ' this party and whose header date is in range. The other lines are kept because the day
        ' loop reads the counter-party name from them.
        RsP2 = Db.OpenRecordset("select voucherdetail.* from  voucherdetail where mno in (select voucher.mno from  voucher where mno in (select voucherdetail.mno from  voucherdetail where pcode = " & LTrim(Str(P_PCODE)) & ") and  mdate between #" & Mid(cdt1, 4, 2) & "-" & Mid(cdt1, 1, 2) & "-" & Mid(cdt1, 7, 4) & "# and #" & Mid(cdt2, 4, 2) & "-" & Mid(cdt2, 1, 2) & "-" & Mid(cdt2, 7, 4) & "#) order by [mdate],[mno]")
        If RsP2.RecordCount > 0 Then
            RsP2.MoveFirst()
            Do While RsP2.EOF = False
                drcount2 = drcount2 + 1
                RsP2.MoveNext()
            Loop
        End If

        drcount3 = 0
        ' Journals are selected the same way as vouchers: all lines of any journal touching the
        ' party within the date window.
        RsP = Db.OpenRecordset("select journaldetail.* from  journaldetail where mno in (select journal.mno from  journal where mno in (select journaldetail.mno from  journaldetail where pcode = " & LTrim(Str(P_PCODE)) & ") and  mdate between #" & Mid(cdt1, 4, 2) & "-" & Mid(cdt1, 1, 2) & "-" & Mid(cdt1, 7, 4) & "# and #" & Mid(cdt2, 4, 2) & "-" & Mid(cdt2, 1, 2) & "-" & Mid(cdt2, 7, 4) & "#) order by [mdate],[mno]")
        If RsP.RecordCount > 0 Then
            RsP.MoveFirst()
            Do While RsP.EOF = False
                drcount2 = drcount2 + 1
                RsP.MoveNext()
            Loop
        End If

        ' Footer lines filter on pcode and mdate inside the subquery. Ordering by val(mno) sorts
        ' numbers numerically, so "10" follows "9".
        RsFoot = Db.OpenRecordset("select footerdetail.* from  footerdetail where mno in (select footerdetail.mno from  footerdetail where pcode = " & LTrim(Str(P_PCODE)) & " and  mdate between #" & Mid(cdt1, 4, 2) & "-" & Mid(cdt1, 1, 2) & "-" & Mid(cdt1, 7, 4) & "# and #" & Mid(cdt2, 4, 2) & "-" & Mid(cdt2, 1, 2) & "-" & Mid(cdt2, 7, 4) & "#) order by [mdate],val(mno)")

        If RsFoot.RecordCount > 0 Then
            RsFoot.MoveFirst()
        End If

        ' Same shape as the journal query, against mjournal tables, with numeric ordering of mno.
        RsMJournal = Db.OpenRecordset("select mjournaldetail.* from  mjournaldetail where mno in (select mjournal.mno from  mjournal where mno in (select mjournaldetail.mno from  mjournaldetail where pcode = " & LTrim(Str(P_PCODE)) & ") and  mdate between #" & Mid(cdt1, 4, 2) & "-" & Mid(cdt1, 1, 2) & "-" & Mid(cdt1, 7, 4) & "# and #" & Mid(cdt2, 4, 2) & "-" & Mid(cdt2, 1, 2) & "-" & Mid(cdt2, 7, 4) & "#) order by [mdate],val(mno)")
        If RsMJournal.RecordCount > 0 Then
            RsMJournal.MoveFirst()
        End If

        drcount4 = 0
        ' Purchases and transfer-ins use sdate and sno. They become the first credit rows of each
        ' day.
        RsMo = Db.OpenRecordset("select purchase.* from  purchase where sdate between #" & Mid(cdt1, 4, 2) & "-" & Mid(cdt1, 1, 2) & "-" & Mid(cdt1, 7, 4) & "# and #" & Mid(cdt2, 4, 2) & "-" & Mid(cdt2, 1, 2) & "-" & Mid(cdt2, 7, 4) & "# and pcode = " & LTrim(Str(P_PCODE)) & " order by [sdate],[sno]")
        If RsMo.RecordCount > 0 Then
            RsMo.MoveFirst()
            Do While RsMo.EOF = False
                drcount4 = drcount4 + 1
                RsMo.MoveNext()
            Loop
        End If

        drcount5 = 0
        ' Transfer-ins, like transfer-outs, are limited to rows flagged postinginaccount.
        RsMo1 = Db.OpenRecordset("select transferin.* from  transferin where sdate between #" & Mid(cdt1, 4, 2) & "-" & Mid(cdt1, 1, 2) & "-" & Mid(cdt1, 7, 4) & "# and #" & Mid(cdt2, 4, 2) & "-" & Mid(cdt2, 1, 2) & "-" & Mid(cdt2, 7, 4) & "# and postinginaccount = true and pcode = " & LTrim(Str(P_PCODE)) & " order by [sdate],[sno]")
        If RsMo1.RecordCount > 0 Then
            RsMo1.MoveFirst()
            Do While RsMo1.EOF = False
                drcount4 = drcount4 + 1
                RsMo1.MoveNext()
            Loop
        End If

        ' The grid has eight columns, 0 to 7: date, particulars, number, debit, credit, balance,
        ' narration and adjustment detail.
        Col = 8

        ' Three rows give a header row 0, an opening-balance row 1 and a first entry row 2.
        ' Because each entry adds a row before writing row j, one spare blank row always trails
        ' the entries.
        TargetGrid.rows = 3
        TargetGrid.set_cols(Col)

        TargetGrid.FixedCols = 0

        ' These rewinds are not needed for correctness, because each group rewinds its recordset
        ' again before every daily scan.
        If RsWholeSale.RecordCount > 0 Then RsWholeSale.MoveFirst()
        If RsP1.RecordCount > 0 Then RsP1.MoveFirst()
        If RsP2.RecordCount > 0 Then RsP2.MoveFirst()
        If RsMo.RecordCount > 0 Then RsMo.MoveFirst()

        ' vType is filled from index 1, so header column i takes vType(i + 1).
        vType(1) = "Date"
        vType(2) = "Particulars"
        vType(3) = "No."
        vType(4) = "Debit Amt."
        vType(5) = "Credit Amt."
        vType(6) = "Balance"
        vType(7) = "Narration"
        vType(8) = "Adj. Detail"

        ' The width of 1500 set here is a placeholder that the set_ColWidth calls below override
        ' for every column.
        For i = 0 To 7
            TargetGrid.ColWidth(i) = 1500
            TargetGrid.set_TextMatrix(0, i, vType(i + 1))
        Next i


        ' Columns 3 to 5 hold amounts and the balance and get alignment code 7. All text columns
        ' get code 1.
        TargetGrid.set_ColAlignment(0, 1)
        TargetGrid.set_ColAlignment(1, 1)
        TargetGrid.set_ColAlignment(2, 1)
        TargetGrid.set_ColAlignment(3, 7)
        TargetGrid.set_ColAlignment(4, 7)
        TargetGrid.set_ColAlignment(5, 7)
        TargetGrid.set_ColAlignment(6, 1)
        TargetGrid.set_ColAlignment(7, 1)

        TargetGrid.set_ColWidth(0, 1500)
        TargetGrid.set_ColWidth(1, 3500)
        TargetGrid.set_ColWidth(2, 1500)
        TargetGrid.set_ColWidth(3, 1500)
        TargetGrid.set_ColWidth(4, 1500)
        TargetGrid.set_ColWidth(5, 2000)
        TargetGrid.set_ColWidth(6, 3000)
        TargetGrid.set_ColWidth(7, 3000)

        ' The opening balance comes from ReturnBalance for the party as at cdt1. It seeds op1, the
        ' running balance. A positive value is a debit balance.
        op1 = ReturnBalance(P_PCODE, cdt1, 1, 1, Nothing, Nothing)

        ' The day cursor starts at the range start. Assigning the text to a Date depends on it
        ' converting under the current culture.
        dt = cdt1

        j = 0

        ' The opening row writes only columns 1 and 5.
        TargetGrid.set_TextMatrix(1, 1, "Op. Bal. : ")
        ' The opening row treats zero as Dr. Later rows test op1 > 0, so a running balance of
        ' exactly zero prints as "0.00 Cr.". A negative balance is shown positive with Cr., for
        ' example -250 shows "250.00 Cr.".
        If (op1 >= 0) Then
            TargetGrid.set_TextMatrix(1, 5, Format(op1, "########0.00") + " Dr.")
        ElseIf op1 < 0 Then
            TargetGrid.set_TextMatrix(1, 5, Format(op1 * -1, "########0.00") + " Cr.")
        End If
        ' Entries start at row 2, below the header and opening-balance rows.
        j = 2
        ' Each pass handles one calendar day. Every recordset is rescanned from its first record
        ' and only rows dated dt are emitted. This orders the ledger by date, with a fixed group
        ' order within a day. The cost grows with days × rows: a 365-day range with 200 sale bills
        ' reads the sale recordset 73,000 times.
        Do While dt <= cdt2

            ' The party index is restored each day because Mytable3 is repositioned below by Seek
            ' on fixed party codes.
            Mytable3.Index = "party1"
            Dim SRs As Dao.Recordset = Nothing
            Stx = " "
            GMStr = " "
            ' Pass 1 covers purchases and pass 2 transfer-ins. Each pass sets the source
            ' recordset, the number prefix and the table used to look up remarks.
            For k = 1 To 2
                If k = 1 Then
                    SRs = RsMo
                    GMStr = "PUR-"
                    Stx = "purchasedetail"
                    RsNo = Mytable
                ElseIf k = 2 Then
                    SRs = RsMo1
                    GMStr = GetParameterDataTable("tinreportword", False, 0) + "-"
                    Stx = "transferindetail"
                    RsNo = Mytable1201
                End If

                ' Rewinding is required because the previous day's scan left this recordset at
                ' EOF.
                If SRs.RecordCount > 0 Then SRs.MoveFirst()
                Do While SRs.EOF = False
                    ' The comparison is by whole date, so only rows on the current day qualify.
                    ' Rows outside the window never match.
                    If SRs.Fields("sdate").Value = dt Then
                        TargetGrid.rows = TargetGrid.rows + 1
                        TargetGrid.set_TextMatrix(j, 0, Format(dt, "dd/MM/yyyy"))
                        ' The particulars cell names party code 2 rather than the ledger party.
                        ' This moves Mytable3 off the ledger party, whose record is not read
                        ' again.
                        Mytable3.Seek("=", 2)
                        TargetGrid.set_TextMatrix(j, 1, "By - " + LTrim(RTrim(Mytable3.Fields("pname").Value)) + " (" + Format(Val(SRs.Fields("gross").Value), "#########0.00") + " )")
                        TargetGrid.set_TextMatrix(j, 2, GMStr + LTrim(RTrim(SRs.Fields("sno").Value)))
                        ' Purchases go to the credit column 4 as invamt, while the gross figure
                        ' appears only inside the particulars text.
                        TargetGrid.set_TextMatrix(j, 4, Format(Val(SRs.Fields("invamt").Value.ToString()), "########0.00"))
                        TtotCramt = TtotCramt + SRs.Fields("invamt").Value
                        TargetGrid.set_TextMatrix(j, 3, "")
                        ' A credit lowers the running balance. With op1 at 1000 and invamt 400,
                        ' the row shows "600.00 Dr.".
                        op1 = op1 - SRs.Fields("invamt").Value
                        If op1 > 0 Then
                            TargetGrid.set_TextMatrix(j, 5, Format(Val(op1), "########0.00") & " Dr.")
                        Else
                            TargetGrid.set_TextMatrix(j, 5, Format(Val(op1 * -1), "########0.00") & " Cr.")
                        End If
                        ' Remarks come from the purchase-side table chosen for this pass, sought
                        ' by the bill's sno. If no row matches, the cell receives the remarks of
                        ' whatever record the table is on.
                        RsNo.Seek("=", SRs.Fields("sno").Value)
                        TargetGrid.set_TextMatrix(j, 6, RsNo.Fields("remarks").Value)
                        j = j + 1
                    End If

                    SRs.MoveNext()
                Loop
            Next k

            ' Debit notes are debits against the party. They use the gross amount and name party
            ' code 6 in the particulars.
            If RsDebit.RecordCount > 0 Then RsDebit.MoveFirst()
            Do While RsDebit.EOF = False
                ' RsDebit's date column is named creditdate even though these are debit notes.
                If RsDebit.Fields("creditdate").Value = dt Then
                    TargetGrid.rows = TargetGrid.rows + 1
                    TargetGrid.set_TextMatrix(j, 0, Format(dt, "dd/MM/yyyy"))
                    ' The particulars cell names party code 6.
                    Mytable3.Seek("=", 6)
                    TargetGrid.set_TextMatrix(j, 1, "To -  " + LTrim(RTrim(Mytable3.Fields("pname").Value)) + " " + Format(Val(RsDebit.Fields("gross").Value.ToString()), "#########0.00"))
                    TargetGrid.set_TextMatrix(j, 2, "DBT - " + LTrim(RTrim(Str(RsDebit.Fields("creditno").Value))))
                    TargetGrid.set_TextMatrix(j, 3, Format(Val(RsDebit.Fields("gross").Value.ToString()), "########0.00"))
                    TtotDramt = TtotDramt + RsDebit.Fields("gross").Value
                    TargetGrid.set_TextMatrix(j, 4, "")
                    op1 = op1 + RsDebit.Fields("gross").Value
                    If op1 > 0 Then
                        TargetGrid.set_TextMatrix(j, 5, Format(op1, "########0.00") + " Dr.")
                    Else
                        TargetGrid.set_TextMatrix(j, 5, Format(op1 * -1, "########0.00") + " Cr.")
                    End If
                    TargetGrid.set_TextMatrix(j, 6, RsDebit.Fields("remarks").Value)
                    j = j + 1

                End If
                RsDebit.MoveNext()
            Loop

            ' Sale-side passes: 1 retail sales, 2 wholesale bills, 3 transfer-outs. Every one
            ' posts gross to the debit column 3 and names party code 3.
            GMStr = " "
            Stx = " "
            ' Passes 1 and 2 both look up remarks in Mytable5, and pass 3 looks them up in
            ' Mytable1101.
            For k = 1 To 3
                If k = 1 Then
                    SRs = RsWholeSale
                    GMStr = "SALE-"
                    Stx = "saledetail"
                    RsNo = Mytable5
                ElseIf k = 2 Then
                    SRs = SRsWholeSaleBorder
                    GMStr = "WHL-"
                    Stx = "wholesaledetail"
                    RsNo = Mytable5
                ElseIf k = 3 Then
                    SRs = RsTOut
                    GMStr = GetParameterDataTable("toutreportword", False, 0) + "-"
                    Stx = "transferoutdetail"
                    RsNo = Mytable1101
                End If

                ' The recordset is rewound before each daily scan, as in the purchase passes.
                If SRs.RecordCount > 0 Then SRs.MoveFirst()
                Do While SRs.EOF = False
                    ' Sale-side tables are matched on invdate and numbered by invno, unlike the
                    ' sdate/sno purchase side.
                    If SRs.Fields("invdate").Value = dt Then
                        TargetGrid.rows = TargetGrid.rows + 1
                        TargetGrid.set_TextMatrix(j, 0, Format(dt, "dd/MM/yyyy"))
                        ' Only this lookup guards against a missing party. Without a match the
                        ' particulars cell is left empty while the rest of the row is still
                        ' written.
                        Mytable3.Seek("=", 3)
                        If Mytable3.NoMatch = False Then
                            TargetGrid.set_TextMatrix(j, 1, "To - " + LTrim(Mytable3.Fields("pname").Value) + " (" + Format(Val(SRs.Fields("gross").Value.ToString()), "########0.00") + ")")
                        End If

                        ' The number cell joins the pass prefix to invno.
                        TargetGrid.set_TextMatrix(j, 2, GMStr + LTrim(SRs.Fields("invno").Value))
                        TargetGrid.set_TextMatrix(j, 4, "")
                        ' Gross is both shown and accumulated. A sale of 250 on a balance of 600
                        ' Dr. gives 850 Dr.
                        TargetGrid.set_TextMatrix(j, 3, Format(Val(SRs.Fields("gross").Value.ToString()), "########0.00"))
                        TtotDramt = TtotDramt + SRs.Fields("gross").Value
                        op1 = op1 + SRs.Fields("gross").Value
                        If op1 > 0 Then
                            TargetGrid.set_TextMatrix(j, 5, Format(op1, "########0.00") + " Dr.")
                        Else
                            TargetGrid.set_TextMatrix(j, 5, Format(op1 * -1, "########0.00") + " Cr.")
                        End If
                        ' The invoice number is the key under the sale1 index set at the top.
                        RsNo.Seek("=", SRs.Fields("invno").Value)
                        TargetGrid.set_TextMatrix(j, 6, RsNo.Fields("remarks").Value)
                        j = j + 1
                    End If
                    SRs.MoveNext()
                Loop
            Next k

            ' Credit notes reduce the balance by their gross amount and name party code 7.
            If RsCdt.RecordCount > 0 Then RsCdt.MoveFirst()
            Do While RsCdt.EOF = False
                ' Credit notes are matched on creditdate.
                If RsCdt.Fields("creditdate").Value = dt Then
                    TargetGrid.rows = TargetGrid.rows + 1
                    TargetGrid.set_TextMatrix(j, 0, Format(dt, "dd/MM/yyyy"))
                    ' The particulars cell names party code 7.
                    Mytable3.Seek("=", 7)
                    TargetGrid.set_TextMatrix(j, 1, "By - " & Mytable3.Fields("pname").Value & "  (" & Format(Val(RsCdt.Fields("gross").Value.ToString()), "########0.00") + ")")
                    TargetGrid.set_TextMatrix(j, 2, "CDT- " + LTrim(RTrim(Str(RsCdt.Fields("creditno").Value))))
                    ' Credit notes post gross to the credit column 4.
                    TargetGrid.set_TextMatrix(j, 4, Format(Val(RsCdt.Fields("gross").Value.ToString()), "########0.00"))
                    TtotCramt = TtotCramt + RsCdt.Fields("gross").Value
                    TargetGrid.TextMatrix(j, 3) = ""
                    ' The credit note's gross lowers the running balance.
                    op1 = op1 - RsCdt.Fields("gross").Value
                    If op1 > 0 Then
                        TargetGrid.set_TextMatrix(j, 5, Format(op1, "########0.00") + " Dr.")
                    Else
                        TargetGrid.set_TextMatrix(j, 5, Format(op1 * -1, "########0.00") + " Cr.")
                    End If
                    TargetGrid.set_TextMatrix(j, 6, RsCdt.Fields("remarks").Value)
                    j = j + 1
                End If
                RsCdt.MoveNext()
            Loop

            ' Detail-line passes: 1 money, 2 journal, 3 voucher, 4 footer, 5 mjournal. Stx names
            ' the detail table for the counter-party query. TranNo names the header table that
            ' holds narration. GMStr is the number prefix and also selects which adjustment
            ' lookups run.
            SRs = Nothing
            Stx = " "
            GMStr = " "
            TranNo = " "
            ' The passes run in the order 1 to 5, so within a day money rows come first and
            ' mjournal rows last.
            For k = 1 To 5
                If k = 1 Then
                    SRs = RsP1
                    RsNo = mytable9
                    Stx = "moneydetail"
                    TranNo = "Money"
                    GMStr = "MRT-"
                ElseIf k = 2 Then
                    SRs = RsP
                    RsNo = mytable888
                    Stx = "journaldetail"
                    TranNo = "Journal"
                    GMStr = "JRL-"
                ElseIf k = 3 Then
                    SRs = RsP2
                    RsNo = mytable11
                    Stx = "voucherdetail"
                    TranNo = "Voucher"
                    GMStr = "VHR-"
                ElseIf k = 4 Then
                    ' Footer lines have no header table, prefix or remarks table. They take their
                    ' prefix from their own type field and their remarks from the line itself.
                    SRs = RsFoot
                    RsNo = Nothing
                    Stx = "footerdetail"
                    TranNo = ""
                    GMStr = ""
                ElseIf k = 5 Then
                    SRs = RsMJournal
                    RsNo = Nothing
                    Stx = "mjournaldetail"
                    TranNo = "Mjournal"
                    GMStr = ""
                End If

                ' The recordset is rewound before each daily scan.
                If SRs.RecordCount > 0 Then SRs.MoveFirst()
                Do While SRs.EOF = False
                    ' Besides the date, the line must belong to this party. The voucher, journal
                    ' and mjournal recordsets also hold the other lines of the same document.
                    If SRs.Fields("mdate").Value = dt Then
                        ' Other lines of the same document are skipped here but are read later
                        ' through the counter-party query.
                        If SRs.Fields("pcode").Value = P_PCODE Then
                            TargetGrid.rows = TargetGrid.rows + 1
                            TargetGrid.set_TextMatrix(j, 0, Format(dt, "dd/MM/yyyy"))
                            ' Footer rows use their own type value as the prefix, for example type
                            ' "X" and mno 7 give "X-7".
                            If Not (k = 4) Then
                                TargetGrid.set_TextMatrix(j, 2, GMStr + LTrim(SRs.Fields("mno").Value))
                            Else
                                TargetGrid.set_TextMatrix(j, 2, SRs.Fields("type").Value & "-" & LTrim(SRs.Fields("mno").Value))
                            End If

                            ' The document number is kept for the counter-party query. The same
                            ' variable is reused afterwards to build the adjustment text.
                            Selstr = LTrim(SRs.Fields("mno").Value)

                            ' A DR line is a debit to the party. The particulars cell shows "To"
                            ' and the name of the first CR line of the same document, in autoinc
                            ' order.
                            If UCase(SRs.Fields("acctype").Value) = "DR" Then
                                If Not (k = 4) Then
                                    ' Only the first record of Y1 is read. With no opposite-side
                                    ' line the name cell stays empty under the error handler.
                                    Y1 = Db.OpenRecordset("select " & Stx & ".pcode,party.pname as p2str from  " & Stx & " inner join party on " & Stx & ".pcode = party.pcode where mno ='" & LTrim(Selstr) & "' and ucase(acctype) = 'CR' order by autoinc ")
                                Else
                                    ' Footer lines key the party through partycode rather than
                                    ' pcode, and this query keeps the same side as the current
                                    ' line.
                                    Y1 = Db.OpenRecordset("select " & Stx & ".partycode,party.pname as p2str from  " & Stx & " inner join party on " & Stx & ".partycode = party.pcode where mno ='" & LTrim(Selstr) & "' and ucase(acctype) = 'DR' order by autoinc ")
                                End If
                                ' The particulars cell reads "To" followed by the counter-party
                                ' name taken from Y1.
                                TargetGrid.set_TextMatrix(j, 1, "To " + Y1.Fields("p2str").Value)
                                TargetGrid.set_TextMatrix(j, 4, "")
                                TtotDramt = TtotDramt + SRs.Fields("dramount").Value
                                TargetGrid.set_TextMatrix(j, 3, Format(Val(SRs.Fields("dramount").Value.ToString()), "########0.00"))
                                op1 = op1 + SRs.Fields("dramount").Value
                            Else
                                ' Any acctype other than DR or CR adds no amount and leaves op1
                                ' unchanged. The row is still added with the current balance.
                                If UCase(SRs.Fields("acctype").Value) = "CR" Then
                                    If Not (k = 4) Then
                                        Y1 = Db.OpenRecordset("Select " & Stx & ".pcode, party.pname as p2str from  " & Stx & " inner join party on " & Stx & ".pcode = party.pcode where mno ='" & LTrim(Selstr) & "' and ucase(acctype) = 'DR' order by autoinc ")
                                    Else
                                        Y1 = Db.OpenRecordset("select " & Stx & ".partycode,party.pname as p2str from  " & Stx & " inner join party on " & Stx & ".partycode = party.pcode where mno ='" & LTrim(Selstr) & "' and ucase(acctype) = 'CR' order by autoinc ")
                                    End If

                                    ' For a CR line the particulars cell shows "By" and the first
                                    ' DR line's party name.
                                    TargetGrid.set_TextMatrix(j, 1, "By " & Y1.Fields("p2str").Value)
                                    TargetGrid.set_TextMatrix(j, 4, Format(Val(SRs.Fields("cramount").Value.ToString()), "########0.00"))
                                    TtotCramt = TtotCramt + SRs.Fields("cramount").Value
                                    TargetGrid.set_TextMatrix(j, 3, "")
                                    op1 = op1 - SRs.Fields("cramount").Value
                                End If
                            End If
                            ' The balance is written for every matched line, whatever its side.
                            If op1 > 0 Then
                                TargetGrid.set_TextMatrix(j, 5, Format(op1, "########0.00") + " Dr.")
                            Else
                                TargetGrid.set_TextMatrix(j, 5, Format(op1 * -1, "########0.00") + " Cr.")
                            End If

                            ' Narration comes from the header table named by TranNo, matched on
                            ' mno. Footer rows skip this and use their own remarks.
                            If Not (k = 4) Then
                                ' The header table is the one named by TranNo for this pass.
                                X1 = Db.OpenRecordset("select " & TranNo & ".* from  " & TranNo & " where mno='" & LTrim(SRs.Fields("mno").Value) & "'")
                                If X1.RecordCount > 0 Then
                                    TargetGrid.set_TextMatrix(j, 6) = X1.Fields("narration").Value
                                    ' Mop "C" rows get no instrument details. For other modes the
                                    ' number, dates, payee and bank are joined into one string.
                                    If X1.Fields("mop").Value <> "C" Then
                                        TargetGrid.set_TextMatrix(j, 8, "No. " + LTrim(RTrim(X1.Fields("mopno").Value)) + " Dt." + Format(X1.Fields("mopdate").Value, "dd/MM/yy") + ", " + LTrim(RTrim(X1.Fields("moppay").Value)) + ", " + LTrim(RTrim(X1.Fields("mopbank").Value)) + " C. Dt." + Format(X1.Fields("cleardate").Value, "dd/MM/yy"))
                                    End If
                                End If
                            Else
                                ' Footer rows write their own remarks to the narration column.
                                TargetGrid.set_TextMatrix(j, 6, SRs.Fields("remarks").Value)
                            End If
                            ' i counts the adjustment queries that returned rows. Selstr is
                            ' restarted as an opening bracket.
                            i = 0
                            Selstr = "("
                            ' Only money, voucher and journal rows have adjustment lookups. Footer
                            ' and mjournal rows leave column 7 empty.
                            If GMStr = "MRT-" Then
                                ' Each lookup appends "prefix number, Amt.amount," per matching
                                ' adjustvalue row. One distribution to tono 12 for 500 gives
                                ' "(SALE/12, Amt.500,)". The type test inside the loop repeats the
                                ' query filter, so every returned row gets the prefix.
                                RsAdjust = Db.OpenRecordset("select adjustvalue.* from  adjustvalue where (type = 15 ) and totype = 'Distribution' and fromno ='" & LTrim(SRs.Fields("mno").Value) & "'")
                                If RsAdjust.RecordCount > 0 Then
                                    RsAdjust.MoveFirst()
                                    i = i + 1
                                    Do While RsAdjust.EOF = False
                                        If RsAdjust.Fields("type").Value = 15 Then
                                            Selstr = Selstr + "SALE/"
                                        End If
                                        Selstr = Selstr + LTrim(RTrim(RsAdjust.Fields("tono").Value)) + ", Amt." + LTrim(RTrim(Str(RsAdjust.Fields("amount").Value))) + ","
                                        RsAdjust.MoveNext()
                                    Loop
                                End If

                                ' Type-15 adjustments against opening balances are prefixed OPS/.
                                ' The loop continues appending to the same bracket.
                                RsAdjust = Db.OpenRecordset("select adjustvalue.* from  adjustvalue where (type = 15 ) and totype = 'Opening' and fromno ='" & LTrim(SRs.Fields("mno").Value) & "'")
                                If RsAdjust.RecordCount > 0 Then
                                    RsAdjust.MoveFirst()
                                    i = i + 1
                                    Do While RsAdjust.EOF = False
                                        If RsAdjust.Fields("type").Value = 15 Then
                                            Selstr = Selstr + "OPS/"
                                        End If
                                        Selstr = Selstr + LTrim(RTrim(RsAdjust.Fields("tono").Value)) + ", Amt." + LTrim(RTrim(Str(RsAdjust.Fields("amount").Value))) + ","
                                        RsAdjust.MoveNext()
                                    Loop
                                End If

                                RsAdjust = Db.OpenRecordset("select adjustvalue.* from  adjustvalue where (type = 15 ) and totype = 'TransferOut' and fromno ='" & LTrim(SRs.Fields("mno").Value) & "'")
                                If RsAdjust.RecordCount > 0 Then
                                    RsAdjust.MoveFirst()
                                    i = i + 1
                                    Do While RsAdjust.EOF = False
                                        If RsAdjust.Fields("type").Value = 15 Then
                                            Selstr = Selstr + GetParameterDataTable("toutreportword", False, 0) + "/"
                                        End If
                                        Selstr = Selstr + LTrim(RTrim(RsAdjust.Fields("tono").Value)) + ", Amt." + LTrim(RTrim(Str(RsAdjust.Fields("amount").Value))) + ","
                                        RsAdjust.MoveNext()
                                    Loop
                                End If

                                RsAdjust = Db.OpenRecordset("select adjustvalue.* from  adjustvalue where (type = 15 ) and totype = 'Journal' and fromno ='" & LTrim(SRs.Fields("mno").Value) & "'")
                                If RsAdjust.RecordCount > 0 Then
                                    RsAdjust.MoveFirst()
                                    i = i + 1
                                    Do While RsAdjust.EOF = False
                                        If RsAdjust.Fields("type").Value = 15 Then
                                            Selstr = Selstr + "JRL/"
                                        End If
                                        Selstr = Selstr + LTrim(RTrim(RsAdjust.Fields("tono").Value)) + ", Amt." + LTrim(RTrim(Str(RsAdjust.Fields("amount").Value))) + ","
                                        RsAdjust.MoveNext()
                                    Loop
                                End If

                                ' This lookup runs the other way: type-11 rows whose tono is this
                                ' receipt. It shows their fromno, so adjustments made from sales
                                ' against the receipt are listed too.
                                RsAdjust = Db.OpenRecordset("select adjustvalue.* from  adjustvalue where (type = 11)  and tono ='" & LTrim(SRs.Fields("mno").Value) & "'")
                                If RsAdjust.RecordCount > 0 Then
                                    RsAdjust.MoveFirst()
                                    i = i + 1
                                    Do While RsAdjust.EOF = False
                                        If RsAdjust.Fields("type").Value = 11 Then
                                            Selstr = Selstr + "SALE/"
                                        End If
                                        Selstr = Selstr + LTrim(RTrim(RsAdjust.Fields("fromno").Value)) + ", Amt." + LTrim(RTrim(Str(RsAdjust.Fields("amount").Value))) + ","
                                        RsAdjust.MoveNext()
                                    Loop
                                End If
                            ElseIf GMStr = "VHR-" Then
                                ' Voucher lookups use type 4 against purchases, transfer-ins,
                                ' journals and opening balances. Each target gets its own prefix.
                                RsAdjust = Db.OpenRecordset("select adjustvalue.* from  adjustvalue where (type = 4 ) and totype = 'Purchase' and fromno ='" & LTrim(SRs.Fields("mno").Value) & "'")
                                If RsAdjust.RecordCount > 0 Then
                                    RsAdjust.MoveFirst()
                                    i = i + 1
                                    Do While RsAdjust.EOF = False
                                        If RsAdjust.Fields("type").Value = 4 Then
                                            Selstr = Selstr + "PUR/"
                                        End If
                                        Selstr = Selstr + LTrim(RTrim(RsAdjust.Fields("tono").Value)) + ", Amt." + LTrim(RTrim(Str(RsAdjust.Fields("amount").Value))) + ","
                                        RsAdjust.MoveNext()
                                    Loop
                                End If

                                RsAdjust = Db.OpenRecordset("select adjustvalue.* from  adjustvalue where (type = 4 ) and totype = 'TransferIn' and fromno ='" & LTrim(SRs.Fields("mno").Value) & "'")
                                If RsAdjust.RecordCount > 0 Then
                                    RsAdjust.MoveFirst()
                                    i = i + 1
                                    Do While RsAdjust.EOF = False
                                        If RsAdjust.Fields("type").Value = 4 Then
                                            Selstr = Selstr + GetParameterDataTable("tinreportword", False, 0) + "/"
                                        End If
                                        Selstr = Selstr + LTrim(RTrim(RsAdjust.Fields("tono").Value)) + ", Amt." + LTrim(RTrim(Str(RsAdjust.Fields("amount").Value))) + ","
                                        RsAdjust.MoveNext()
                                    Loop
                                End If

                                RsAdjust = Db.OpenRecordset("select adjustvalue.* from  adjustvalue where (type = 4 ) and totype = 'Journal' and fromno ='" & LTrim(SRs.Fields("mno").Value) & "'")
                                If RsAdjust.RecordCount > 0 Then
                                    RsAdjust.MoveFirst()
                                    i = i + 1
                                    Do While RsAdjust.EOF = False
                                        If RsAdjust.Fields("type").Value = 4 Then
                                            Selstr = Selstr + "JRL/"
                                        End If
                                        Selstr = Selstr + LTrim(RTrim(RsAdjust.Fields("tono").Value)) + ", Amt." + LTrim(RTrim(Str(RsAdjust.Fields("amount").Value))) + ","
                                        RsAdjust.MoveNext()
                                    Loop
                                End If

                                RsAdjust = Db.OpenRecordset("select adjustvalue.* from  adjustvalue where (type = 4 ) and totype = 'Opening' and fromno ='" & LTrim(SRs.Fields("mno").Value) & "'")
                                If RsAdjust.RecordCount > 0 Then
                                    RsAdjust.MoveFirst()
                                    i = i + 1
                                    Do While RsAdjust.EOF = False
                                        If RsAdjust.Fields("type").Value = 4 Then
                                            Selstr = Selstr + "OPUR/"
                                        End If
                                        Selstr = Selstr + LTrim(RTrim(RsAdjust.Fields("tono").Value)) + ", Amt." + LTrim(RTrim(Str(RsAdjust.Fields("amount").Value))) + ","
                                        RsAdjust.MoveNext()
                                    Loop
                                End If
                            ElseIf GMStr = "JRL-" Then
                                ' Journal rows gather type-21 adjustments first, against
                                ' purchases, transfer-ins, opening credits, credit notes and
                                ' journals. Type-20 distribution, opening and transfer-out rows
                                ' follow.
                                RsAdjust = Db.OpenRecordset("select adjustvalue.* from  adjustvalue where (type = 21 ) and totype = 'Purchase' and fromno ='" & LTrim(SRs.Fields("mno").Value) & "'")
                                If RsAdjust.RecordCount > 0 Then
                                    RsAdjust.MoveFirst()
                                    i = i + 1
                                    Do While RsAdjust.EOF = False
                                        If RsAdjust.Fields("type").Value = 21 Then
                                            Selstr = Selstr + "PUR/"
                                        End If
                                        Selstr = Selstr + LTrim(RTrim(RsAdjust.Fields("tono").Value)) + ", Amt." + LTrim(RTrim(Str(RsAdjust.Fields("amount").Value))) + ","
                                        RsAdjust.MoveNext()
                                    Loop
                                End If

                                RsAdjust = Db.OpenRecordset("select adjustvalue.* from  adjustvalue where (type = 21 ) and totype = 'TransferIn' and fromno ='" & LTrim(SRs.Fields("mno").Value) & "'")
                                If RsAdjust.RecordCount > 0 Then
                                    RsAdjust.MoveFirst()
                                    i = i + 1
                                    Do While RsAdjust.EOF = False
                                        If RsAdjust.Fields("type").Value = 21 Then
                                            Selstr = Selstr + GetParameterDataTable("tinreportword", False, 0) + "/"
                                        End If
                                        Selstr = Selstr + LTrim(RTrim(RsAdjust.Fields("tono").Value)) + ", Amt." + LTrim(RTrim(Str(RsAdjust.Fields("amount").Value))) + ","
                                        RsAdjust.MoveNext()
                                    Loop
                                End If

                                RsAdjust = Db.OpenRecordset("select adjustvalue.* from  adjustvalue where (type = 21 ) and totype = 'OpeningCR' and fromno ='" & LTrim(SRs.Fields("mno").Value) & "'")
                                If RsAdjust.RecordCount > 0 Then
                                    RsAdjust.MoveFirst()
                                    i = i + 1
                                    Do While RsAdjust.EOF = False
                                        If RsAdjust.Fields("type").Value = 21 Then
                                            Selstr = Selstr + "OCR/"
                                        End If
                                        Selstr = Selstr + LTrim(RTrim(RsAdjust.Fields("tono").Value)) + ", Amt." + LTrim(RTrim(Str(RsAdjust.Fields("amount").Value))) + ","
                                        RsAdjust.MoveNext()
                                    Loop
                                End If

                                RsAdjust = Db.OpenRecordset("select adjustvalue.* from  adjustvalue where (type = 21 ) and totype = 'CreditNote' and fromno ='" & LTrim(SRs.Fields("mno").Value) & "'")
                                If RsAdjust.RecordCount > 0 Then
                                    RsAdjust.MoveFirst()
                                    i = i + 1
                                    Do While RsAdjust.EOF = False
                                        If RsAdjust.Fields("type").Value = 21 Then
                                            Selstr = Selstr + "CDT/"
                                        End If
                                        Selstr = Selstr + LTrim(RTrim(RsAdjust.Fields("tono").Value)) + ", Amt." + LTrim(RTrim(Str(RsAdjust.Fields("amount").Value))) + ","
                                        RsAdjust.MoveNext()
                                    Loop
                                End If

                                RsAdjust = Db.OpenRecordset("select adjustvalue.* from  adjustvalue where (type = 21 ) and totype = 'Journal' and fromno ='" & LTrim(SRs.Fields("mno").Value) & "'")
                                If RsAdjust.RecordCount > 0 Then
                                    RsAdjust.MoveFirst()
                                    i = i + 1
                                    Do While RsAdjust.EOF = False
                                        If RsAdjust.Fields("type").Value = 21 Then
                                            Selstr = Selstr + "JRL/"
                                        End If
                                        Selstr = Selstr + LTrim(RTrim(RsAdjust.Fields("tono").Value)) + ", Amt." + LTrim(RTrim(Str(RsAdjust.Fields("amount").Value))) + ","
                                        RsAdjust.MoveNext()
                                    Loop
                                End If

                                ' Type 20 switches to the distribution side, again keyed on fromno
                                ' equal to this journal's number.
                                RsAdjust = Db.OpenRecordset("select adjustvalue.* from  adjustvalue where (type = 20 ) and totype = 'Distribution' and fromno ='" & LTrim(SRs.Fields("mno").Value) & "'")
                                If RsAdjust.RecordCount > 0 Then
                                    RsAdjust.MoveFirst()
                                    i = i + 1
                                    Do While RsAdjust.EOF = False
                                        If RsAdjust.Fields("type").Value = 20 Then
                                            Selstr = Selstr + "SALE/"
                                        End If
                                        Selstr = Selstr + LTrim(RTrim(RsAdjust.Fields("tono").Value)) + ", Amt." + LTrim(RTrim(Str(RsAdjust.Fields("amount").Value))) + ","
                                        RsAdjust.MoveNext()
                                    Loop
                                End If

                                ' Opening distribution adjustments get the prefix O-Dist/.
                                RsAdjust = Db.OpenRecordset("select adjustvalue.* from  adjustvalue where type = 20  and totype = 'Opening' and fromno ='" & LTrim(SRs.Fields("mno").Value) & "'")
                                If RsAdjust.RecordCount > 0 Then
                                    RsAdjust.MoveFirst()
                                    i = i + 1
                                    Do While RsAdjust.EOF = False
                                        If RsAdjust.Fields("type").Value = 20 Then
                                            Selstr = Selstr + "O-Dist/"
                                        End If
                                        Selstr = Selstr + LTrim(RTrim(RsAdjust.Fields("tono").Value)) + ", Amt." + LTrim(RTrim(Str(RsAdjust.Fields("amount").Value))) + ","
                                        RsAdjust.MoveNext()
                                    Loop
                                End If

                                RsAdjust = Db.OpenRecordset("select adjustvalue.* from  adjustvalue where (type = 20 ) and totype = 'TransferOut' and fromno ='" & LTrim(SRs.Fields("mno").Value) & "'")
                                If RsAdjust.RecordCount > 0 Then
                                    RsAdjust.MoveFirst()
                                    i = i + 1
                                    Do While RsAdjust.EOF = False
                                        If RsAdjust.Fields("type").Value = 20 Then
                                            Selstr = Selstr + GetParameterDataTable("toutreportword", False, 0) + "/"
                                        End If
                                        Selstr = Selstr + LTrim(RTrim(RsAdjust.Fields("tono").Value)) + ", Amt." + LTrim(RTrim(Str(RsAdjust.Fields("amount").Value))) + ","
                                        RsAdjust.MoveNext()
                                    Loop
                                End If

                                ' This last lookup finds type-4 journal adjustments whose tono is
                                ' this journal's number and prefixes them VHR/.
                                RsAdjust = Db.OpenRecordset("select tono,amount,type,totype from  adjustvalue where (type = 4)  and totype = 'Journal' and tono ='" & LTrim(SRs.Fields("mno").Value) & "'")
                                If RsAdjust.RecordCount > 0 Then
                                    RsAdjust.MoveFirst()
                                    i = i + 1
                                    Do While RsAdjust.EOF = False
                                        If RsAdjust.Fields("type").Value = 4 Then
                                            Selstr = Selstr + "VHR/"
                                        End If
                                        Selstr = Selstr + LTrim(RTrim(RsAdjust.Fields("tono").Value)) + ", Amt." + LTrim(RTrim(Str(RsAdjust.Fields("amount").Value))) + ","
                                        RsAdjust.MoveNext()
                                    Loop
                                End If

                            End If
                            ' Column 7 is written only when at least one lookup found rows. It is
                            ' then closed with ")", so the text keeps its trailing comma before
                            ' the bracket.
                            If i > 0 Then
                                Selstr = Selstr + ")"
                                TargetGrid.set_TextMatrix(j, 7, Selstr)
                            End If
                            j = j + 1
                        End If
                    End If
                    SRs.MoveNext()
                Loop
            Next k

            ' Days advance one at a time. A range whose start is after its end runs no pass and
            ' yields only the opening and total rows.
            dt = dt.AddDays(1)

        Loop
        ' The +2 is superseded two lines below, where j is recomputed from the row count.
        j = j + 2
        TargetGrid.rows = TargetGrid.rows + 1
        ' The total sits on the newly added last row, with the spare blank row above it. After two
        ' entries rows grows from 5 to 6, the total lands on row 5 and row 4 stays blank.
        j = TargetGrid.rows - 1
        ' Only column 0 of the blank separator row is coloured.
        TargetGrid.row = j - 1
        TargetGrid.col = 0
        ' CellBackColor affects the single cell selected by row and col, so each coloured cell
        ' needs its own row/col pair.
        TargetGrid.CellBackColor = Color.Blue
        TargetGrid.row = j
        TargetGrid.col = 1
        TargetGrid.CellBackColor = Color.Yellow
        ' The label goes in the particulars column of the total row.
        TargetGrid.set_TextMatrix(j, 1, "Total : ")
        TargetGrid.row = j
        TargetGrid.col = 3
        TargetGrid.CellBackColor = Color.Yellow
        ' Credits total in column 4 and debits in column 3, matching the entry rows. The colouring
        ' just before each write selects a different column than the one being written.
        TargetGrid.set_TextMatrix(j, 4, Format(TtotCramt, "########0.00"))
        TargetGrid.row = j
        TargetGrid.col = 4
        TargetGrid.CellBackColor = Color.Yellow
        TargetGrid.set_TextMatrix(j, 3, Format(TtotDramt, "########0.00"))
        TargetGrid.row = j
        TargetGrid.col = 5
        TargetGrid.CellBackColor = Color.Yellow
        ' The closing balance equals the opening balance plus all debits minus all credits shown.
        ' A zero balance prints as Cr., as in the entry rows.
        If (op1 > 0) Then
            TargetGrid.set_TextMatrix(j, 5, Format(op1, "########0.00") + " Dr.")
        Else
            TargetGrid.set_TextMatrix(j, 5, Format(op1 * -1, "########0.00") + " Cr.")
        End If

        ' The grid is sent behind sibling controls and then given focus.
        TargetGrid.sendtoback()

        TargetGrid.focus()
        ' The log entry records the text of Form11 and the first 200 characters of its Label3
        ' caption. myPhotoName is never assigned here, so it is passed as Nothing.
        WriteUserlog(Form11.Text, Mid(Form11.Label3.Text, 1, 200), myPhotoName, LoginOperator, "", "", "", "", Nothing, 1, 0)

    End Sub

End Module
