' Builds a party ledger in the passed form's flex grid for the party code typed in Text73. The
' period runs from the financial year start up to the date in MaskEdBox6. PartyLedgerReplcin_out
' opens one date-filtered DAO recordset per source: purchases, transfers in and out, debit and
' credit notes, sales, wholesale, money receipts, vouchers and journals. It writes an opening
' balance row from the party record, then walks the period one day at a time and scans every
' recordset for rows dated that day. Each matching row becomes a grid line and moves the running
' balance Obi, while Amt and DrAmt gather the totals written on a final total row. Name, remark
' and narration lookups depend on the shared pms table indexes set at the start.
Option Strict Off
Option Explicit On
Imports Microsoft.Office.Interop
Partial Module SK_ModReplaceInOut
    ''' <summary>
    ''' The form is late bound under Option Strict Off, so Text73, MaskEdBox6 and AxMSHFlexGrid1 are
    ''' resolved at run time and any form passed in must expose controls with exactly these names.
    ''' </summary>
    Public Sub PartyLedgerReplcin_out(ByVal frmReplcin_out As Object)
        ' Any statement that raises a runtime error is skipped and execution resumes at the next
        ' one. A failed field read or lookup leaves its grid cell unwritten instead of stopping
        ' the whole ledger.
        On Error Resume Next
        Dim rs As Access.Dao.Recordset
        Dim naration As String = String.Empty
        Dim ichkTable As Integer
        Dim prefix As String = String.Empty
        Dim tbl As String = String.Empty
        Dim erow1 As Integer
        Dim lrow As Integer
        Dim rsParty As Access.Dao.Recordset
        Dim iCol As Integer
        Dim iCols As Integer
        Dim rsTIn As Access.Dao.Recordset
        Dim rtrin As Integer
        Dim Prec As Integer
        Dim rsJournal As Access.Dao.Recordset
        Dim rjournal As Integer
        Dim rVoucher As Integer
        Dim recMR As Integer
        Dim rsTOut As Access.Dao.Recordset
        Dim rtrout As Integer
        Dim rsDebitNote As Access.Dao.Recordset
        Dim recDN As Integer
        Dim rsCreditNote As Access.Dao.Recordset
        Dim recCN As Integer
        Dim rsSale_Whole As Access.Dao.Recordset
        Dim crec As Integer
        Dim rsSale As Access.Dao.Recordset
        Dim strpname As Object
        Dim strpcode As String = String.Empty
        ' Each Seek below relies on these indexes. Mytable3 is searched by party code, Mytable and
        ' Mytable1201 by sno, Mytable5 and Mytable1101 by invno, and mytable9, mytable11 and
        ' mytable888 by mno.
        pms.Mytable3.Index = "party1"
        pms.mytable9.Index = "money1"
        pms.mytable11.Index = "voucher1"
        pms.mytable888.Index = "journal1"
        pms.Mytable.Index = "purchase1"
        pms.Mytable1101.Index = "sale1"
        pms.Mytable5.Index = "sale1"
        pms.Mytable1201.Index = "purchase1"
        pms.Mytable1300.Index = "credit1"
        Dim strTemp As String = String.Empty
        Dim datein As Date
        Dim Amt As Double = 0
        Dim DrAmt As Double = 0
        Dim rsMoneyRec, rsVoucher, rsPur As Access.Dao.Recordset
        ' Declared with upper bound 7, so it holds indices 0 to 7. The headers are stored in 1 to
        ' 7 and index 0 stays unused.
        Dim xiCols(7) As String
        strpcode = frmReplcin_out.Text73.Text
        ' An empty party code ends the routine before any table is touched.
        If strpcode = "" Then Exit Sub
        ' Val reads only the leading numeric part of the text: "12ab" gives 12 and "abc" gives 0.
        Dim pcode As Integer = CInt(Val(frmReplcin_out.Text73.Text))
        pms.Mytable3.Seek("=", pcode)
        ' A failed seek only shows a message. Execution continues, and the account type test below
        ' reads whatever record Mytable3 is on.
        If pms.Mytable3.NoMatch = False Then
            strpname = pms.Mytable3.Fields("pname").Value
        Else
            MsgBox("party Not Found")
        End If
        Dim Obi As Double
        Dim rsCredit_Debit, tblMaster As Access.Dao.Recordset
        ' These branches are empty, so no ledger is built for account types 12, 13 and 20 or for
        ' party codes 8, 9 and 10. Only the final Else fills the grid.
        If pms.Mytable3.Fields("accounttype").Value = 12 Or pms.Mytable3.Fields("accounttype").Value = 13 Then
        ElseIf pms.Mytable3.Fields("accounttype").Value = 20 Then
        ElseIf pcode = 8 Then
        ElseIf pcode = 9 Then
        ElseIf pcode = 10 Then
            Exit Sub
        Else
            pms.cdt1 = pms.Mytable1000.Fields("yearfrom").Value
            ' cdt2 is forced into dd/MM/yyyy text because the queries below cut it apart by
            ' character position.
            pms.cdt2 = Format(CDate(frmReplcin_out.MaskEdBox6.Text), "dd/MM/yyyy")
            frmReplcin_out.AxMSHFlexGrid1.Visible = True
            ' Mid picks characters 4-5, 1-2 and 7-10 out of a dd/MM/yyyy string and rebuilds them
            ' as an Access #MM-dd-yyyy# literal. Every query here assumes both cdt1 and cdt2 hold
            ' text in that layout.
            rsSale = pms.Db.OpenRecordset("select sale.* from sale where invdate between #" & Mid(pms.cdt1, 4, 2) & "-" & Mid(pms.cdt1, 1, 2) & "-" & Mid(pms.cdt1, 7, 4) & "# and #" & Mid(pms.cdt2, 4, 2) & "-" & Mid(pms.cdt2, 1, 2) & "-" & Mid(pms.cdt2, 7, 4) & "# and pcode = " & pcode.ToString.Trim & " order by [invdate],[invno]", Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
            ' Each counting loop walks its recordset to EOF and leaves the cursor there. That is
            ' why every scan in the day loop calls MoveFirst before reading.
            If rsSale.RecordCount > 0 Then
                rsSale.MoveFirst()
                Do While rsSale.EOF = False
                    crec += 1
                    rsSale.MoveNext()
                Loop
            End If
            crec = 0
            rsSale_Whole = pms.Db.OpenRecordset("select wholesale.* from wholesale where invdate between #" & Mid(pms.cdt1, 4, 2) & "-" & Mid(pms.cdt1, 1, 2) & "-" & Mid(pms.cdt1, 7, 4) & "# and #" & Mid(pms.cdt2, 4, 2) & "-" & Mid(pms.cdt2, 1, 2) & "-" & Mid(pms.cdt2, 7, 4) & "# and pcode = " & pcode.ToString.Trim & " order by [invdate],[invno]", Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
            If rsSale_Whole.RecordCount > 0 Then
                rsSale_Whole.MoveFirst()
                Do While rsSale_Whole.EOF = False
                    crec += 1
                    rsSale_Whole.MoveNext()
                Loop
            End If
            recCN = 0
            rsCreditNote = pms.Db.OpenRecordset("select credit.* from credit where creditdate between #" & Mid(pms.cdt1, 4, 2) & "-" & Mid(pms.cdt1, 1, 2) & "-" & Mid(pms.cdt1, 7, 4) & "# and #" & Mid(pms.cdt2, 4, 2) & "-" & Mid(pms.cdt2, 1, 2) & "-" & Mid(pms.cdt2, 7, 4) & "# and pcode = " & pcode.ToString.Trim & " order by [creditdate],[creditno]", Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
            If rsCreditNote.RecordCount > 0 Then
                rsCreditNote.MoveFirst()
                Do While rsCreditNote.EOF = False
                    recCN += 1
                    rsCreditNote.MoveNext()
                Loop
            End If
            recDN = 0
            rsDebitNote = pms.Db.OpenRecordset("select debit.* from debit where creditdate between #" & Mid(pms.cdt1, 4, 2) & "-" & Mid(pms.cdt1, 1, 2) & "-" & Mid(pms.cdt1, 7, 4) & "# and #" & Mid(pms.cdt2, 4, 2) & "-" & Mid(pms.cdt2, 1, 2) & "-" & Mid(pms.cdt2, 7, 4) & "# and pcode = " & pcode.ToString.Trim & " order by [creditdate],[creditno]", Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
            If rsDebitNote.RecordCount > 0 Then
                rsDebitNote.MoveFirst()
                Do While rsDebitNote.EOF = False
                    recDN += 1
                    rsDebitNote.MoveNext()
                Loop
            End If
            rtrout = 0
            ' Only transfers flagged postinginaccount are taken, so other transfers never reach
            ' the ledger. The same filter applies to transfer-in below.
            rsTOut = pms.Db.OpenRecordset("select transferout.* from transferout where invdate between #" & Mid(pms.cdt1, 4, 2) & "-" & Mid(pms.cdt1, 1, 2) & "-" & Mid(pms.cdt1, 7, 4) & "# and #" & Mid(pms.cdt2, 4, 2) & "-" & Mid(pms.cdt2, 1, 2) & "-" & Mid(pms.cdt2, 7, 4) & "# and postinginaccount = true and pcode = " & pcode.ToString.Trim & " Order by [invdate],[invno]", Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
            If rsTOut.RecordCount > 0 Then
                rsTOut.MoveFirst()
                Do While rsTOut.EOF = False
                    crec += 1
                    rsTOut.MoveNext()
                Loop
            End If
            recMR = 0
            rsMoneyRec = pms.Db.OpenRecordset("select moneydetail.* from moneydetail where mdate between #" & Mid(pms.cdt1, 4, 2) & "-" & Mid(pms.cdt1, 1, 2) & "-" & Mid(pms.cdt1, 7, 4) & "# and #" & Mid(pms.cdt2, 4, 2) & "-" & Mid(pms.cdt2, 1, 2) & "-" & Mid(pms.cdt2, 7, 4) & "# and pcode = " & pcode.ToString.Trim & " order by [mdate],[mno]", Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
            If rsMoneyRec.RecordCount > 0 Then
                rsMoneyRec.MoveFirst()
                Do While rsMoneyRec.EOF = False
                    recMR += 1
                    rsMoneyRec.MoveNext()
                Loop
            End If
            rVoucher = 0
            ' Returns every detail line of each voucher that has at least one line for this party
            ' and whose master mdate falls in the period. Counterpart lines come too, which is why
            ' the day loop filters on pcode again.
            rsVoucher = pms.Db.OpenRecordset("select voucherdetail.* from voucherdetail where mno in (select voucher.mno from voucher where mno in (select voucherdetail.mno from voucherdetail where pcode = " & (pcode.ToString.Trim) & ") and  mdate between #" & Mid(pms.cdt1, 4, 2) & "-" & Mid(pms.cdt1, 1, 2) & "-" & Mid(pms.cdt1, 7, 4) & "# and #" & Mid(pms.cdt2, 4, 2) & "-" & Mid(pms.cdt2, 1, 2) & "-" & Mid(pms.cdt2, 7, 4) & "#) order by [mdate],[mno]", Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
            If rsVoucher.RecordCount > 0 Then
                rsVoucher.MoveFirst()
                Do While rsVoucher.EOF = False
                    rVoucher += 1
                    rsVoucher.MoveNext()
                Loop
            End If
            rjournal = 0
            ' Same shape as the voucher query, run against the journal master and detail tables.
            rsJournal = pms.Db.OpenRecordset("select journaldetail.* from journaldetail where mno in (select journal.mno from journal where mno in (select journaldetail.mno from journaldetail where pcode = " & (pcode.ToString.Trim) & ") and  mdate between #" & Mid(pms.cdt1, 4, 2) & "-" & Mid(pms.cdt1, 1, 2) & "-" & Mid(pms.cdt1, 7, 4) & "# and #" & Mid(pms.cdt2, 4, 2) & "-" & Mid(pms.cdt2, 1, 2) & "-" & Mid(pms.cdt2, 7, 4) & "#) order by [mdate],[mno]", Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
            If rsJournal.RecordCount > 0 Then
                rsJournal.MoveFirst()
                Do While rsJournal.EOF = False
                    rVoucher += 1
                    rsJournal.MoveNext()
                Loop
            End If
            Prec = 0
            rsPur = pms.Db.OpenRecordset("select purchase.* from purchase where sdate between #" & Mid(pms.cdt1, 4, 2) & "-" & Mid(pms.cdt1, 1, 2) & "-" & Mid(pms.cdt1, 7, 4) & "# and #" & Mid(pms.cdt2, 4, 2) & "-" & Mid(pms.cdt2, 1, 2) & "-" & Mid(pms.cdt2, 7, 4) & "# and pcode = " & pcode.ToString.Trim & " order by [sdate],[sno]", Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
            If rsPur.RecordCount > 0 Then
                rsPur.MoveFirst()
                Do While rsPur.EOF = False
                    Prec = Prec + 1
                    rsPur.MoveNext()
                Loop
            End If
            rtrin = 0
            rsTIn = pms.Db.OpenRecordset("select transferin.* from transferin where sdate between #" & Mid(pms.cdt1, 4, 2) & "-" & Mid(pms.cdt1, 1, 2) & "-" & Mid(pms.cdt1, 7, 4) & "# and #" & Mid(pms.cdt2, 4, 2) & "-" & Mid(pms.cdt2, 1, 2) & "-" & Mid(pms.cdt2, 7, 4) & "# and postinginaccount = true and pcode = " & pcode.ToString.Trim & " order by [sdate],[sno]", Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
            If rsTIn.RecordCount > 0 Then
                rsTIn.MoveFirst()
                Do While rsTIn.EOF = False
                    Prec = Prec + 1
                    rsTIn.MoveNext()
                Loop
            End If
            ' Row 0 holds headers and row 1 the opening balance. Row 2 is the first entry row, and
            ' the grid grows by one row before each entry is written.
            iCols = 7
            frmReplcin_out.AxMSHFlexGrid1.Rows = 3
            frmReplcin_out.AxMSHFlexGrid1.set_Cols(iCols)
            frmReplcin_out.AxMSHFlexGrid1.FixedCols = 0
            If rsSale.RecordCount > 0 Then
                rsSale.MoveFirst()
            End If
            If rsMoneyRec.RecordCount > 0 Then
                rsMoneyRec.MoveFirst()
            End If
            If rsVoucher.RecordCount > 0 Then
                rsVoucher.MoveFirst()
            End If
            If rsPur.RecordCount > 0 Then
                rsPur.MoveFirst()
            End If
            xiCols(1) = "Date"
            xiCols(2) = "Particulars"
            xiCols(3) = "No."
            xiCols(4) = "Debit Amt."
            xiCols(5) = "Credit Amt."
            xiCols(6) = "Balance"
            xiCols(7) = "Narration"
            ' Grid column iCol takes header xiCols(iCol + 1), because the header array starts at
            ' 1.
            For iCol = 0 To 6
                frmReplcin_out.AxMSHFlexGrid1.set_ColWidth(iCol, 1500)
                frmReplcin_out.AxMSHFlexGrid1.set_TextMatrix(0, iCol, xiCols(iCol + 1))
            Next
            ' In MSHFlexGrid, alignment 1 is left-centre and 7 is right-centre. The three amount
            ' columns 3 to 5 are right aligned.
            frmReplcin_out.AxMSHFlexGrid1.set_ColAlignment(0, 1)
            frmReplcin_out.AxMSHFlexGrid1.set_ColAlignment(1, 1)
            frmReplcin_out.AxMSHFlexGrid1.set_ColAlignment(2, 1)
            frmReplcin_out.AxMSHFlexGrid1.set_ColAlignment(3, 7)
            frmReplcin_out.AxMSHFlexGrid1.set_ColAlignment(4, 7)
            frmReplcin_out.AxMSHFlexGrid1.set_ColAlignment(5, 7)
            frmReplcin_out.AxMSHFlexGrid1.set_ColAlignment(6, 1)
            ' These widths, in twips, replace the uniform 1500 set in the header loop.
            frmReplcin_out.AxMSHFlexGrid1.set_ColWidth(0, 1500)
            frmReplcin_out.AxMSHFlexGrid1.set_ColWidth(1, 3500)
            frmReplcin_out.AxMSHFlexGrid1.set_ColWidth(2, 1500)
            frmReplcin_out.AxMSHFlexGrid1.set_ColWidth(3, 1500)
            frmReplcin_out.AxMSHFlexGrid1.set_ColWidth(4, 1500)
            frmReplcin_out.AxMSHFlexGrid1.set_ColWidth(5, 2000)
            frmReplcin_out.AxMSHFlexGrid1.set_ColWidth(6, 3000)
            ' The opening balance is the party's debit opening minus its credit opening. It is not
            ' adjusted for anything, since the period starts at the year start.
            rsParty = pms.Db.OpenRecordset("select sum(dropening-cropening) as pp1 from party where pcode = " & pcode.ToString.Trim, Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
            If IsDBNull(rsParty.Fields("pp1").Value) = False Then
                ' Formatting to two decimals and reading back with Val rounds the opening to two
                ' places. A Null sum gives 0.
                Obi = Val(Format$(Val(rsParty.Fields("pp1").Value), "########0.00"))
            Else : Obi = 0
            End If

            datein = pms.cdt1
            lrow = 0
            frmReplcin_out.AxMSHFlexGrid1.set_TextMatrix(1, 1, "Op. Bal. :")
            ' Non-negative openings are shown as Dr and negative ones as Cr with the sign dropped.
            ' For example, an opening debit of 500 and credit of 800 gives -300, shown as "300.00
            ' Cr.". Zero here shows "0.00 Dr.", while the entry rows below show a zero balance as
            ' Cr.
            If Obi >= 0 Then
                frmReplcin_out.AxMSHFlexGrid1.set_TextMatrix(1, 5, Format(Obi, "########0.00") & " Dr.")
            ElseIf Obi < 0 Then
                frmReplcin_out.AxMSHFlexGrid1.set_TextMatrix(1, 5, Format(Obi * -1, "########0.00") & " Cr.")
            End If
            erow1 = 2
            ' Visits every day from cdt1 through cdt2 inclusive. Within a day, rows appear in a
            ' fixed order: purchases, transfers in, debit notes, sales, wholesale, transfers out,
            ' credit notes, money receipts, vouchers, journals. Every recordset is rescanned in
            ' full for every day.
            Do While datein <= pms.cdt2
                ' Resets the party index before the fixed-code Seek calls on Mytable3 later in
                ' this day.
                pms.Mytable3.Index = "party1"
                rsCredit_Debit = Nothing
                tbl = " "
                prefix = " "
                ' Purchases and transfers in share one row layout. Each pass swaps in its
                ' recordset, number prefix and master table for the remarks lookup.
                For ichkTable = 1 To 2
                    If ichkTable = 1 Then
                        rsCredit_Debit = rsPur
                        prefix = "PUR-"
                        tbl = "purchasedetail"
                        tblMaster = pms.Mytable
                    ElseIf ichkTable = 2 Then
                        rsCredit_Debit = rsTIn
                        prefix = GetParameterDataTable("tinreportword", False, 0) + "-"
                        tbl = "transferindetail"
                        tblMaster = pms.Mytable1201
                    End If
                    If rsCredit_Debit.RecordCount > 0 Then
                        rsCredit_Debit.MoveFirst()
                    End If
                    Do While rsCredit_Debit.EOF = False
                        ' Rows are picked by exact date equality with datein, so a date stored
                        ' with a time part never matches any day.
                        If rsCredit_Debit.Fields("sdate").Value = datein Then
                            frmReplcin_out.AxMSHFlexGrid1.Rows = frmReplcin_out.AxMSHFlexGrid1.Rows + 1
                            frmReplcin_out.AxMSHFlexGrid1.set_TextMatrix(erow1, 0, Format(datein, "dd/MM/yyyy"))
                            ' The "By" text always uses the party record with code 2, not the
                            ' supplier on the row.
                            pms.Mytable3.Seek("=", 2)
                            frmReplcin_out.AxMSHFlexGrid1.set_TextMatrix(erow1, 1, "By - " & pms.Mytable3.Fields("pname").Value.ToString.Trim & " (" & Format(Val(rsCredit_Debit.Fields("gross").Value.ToString), "#########0.00") & " )")
                            frmReplcin_out.AxMSHFlexGrid1.set_TextMatrix(erow1, 2, prefix & LTrim(RTrim(rsCredit_Debit.Fields("sno").Value)))
                            frmReplcin_out.AxMSHFlexGrid1.set_TextMatrix(erow1, 4, Format(Val(rsCredit_Debit.Fields("invamt").Value.ToString), "########0.00"))
                            Amt = Amt + Val(rsCredit_Debit.Fields("invamt").Value.ToString)

                            frmReplcin_out.AxMSHFlexGrid1.set_TextMatrix(erow1, 3, "")
                            ' Purchases lower the balance. For example, Obi 1000 less invamt 250
                            ' gives "750.00 Dr.", while Obi 100 less 250 gives -150, shown as
                            ' "150.00 Cr.".
                            Obi = Obi - Val(rsCredit_Debit.Fields("invamt").Value.ToString)
                            ' Only a strictly positive balance is Dr, so an exact zero prints
                            ' "0.00 Cr.".
                            If Obi > 0 Then
                                frmReplcin_out.AxMSHFlexGrid1.set_TextMatrix(erow1, 5, Format(Obi, "########0.00") & " Dr.")
                            Else
                                frmReplcin_out.AxMSHFlexGrid1.set_TextMatrix(erow1, 5, Format(Obi * -1, "########0.00") & " Cr.")
                            End If
                            ' Looks up the master record by the row's sno to copy its remarks into
                            ' the last column.
                            tblMaster.Seek("=", rsCredit_Debit.Fields("sno").Value)
                            frmReplcin_out.AxMSHFlexGrid1.set_TextMatrix(erow1, 6, tblMaster.Fields("remarks").Value)
                            erow1 = erow1 + 1
                        End If
                        rsCredit_Debit.MoveNext()
                    Loop
                Next
                ' For debit notes, the "To" text uses the party record with code 6. The gross is
                ' added to DrAmt and raises the balance.
                If rsDebitNote.RecordCount > 0 Then
                    rsDebitNote.MoveFirst()
                End If
                Do While rsDebitNote.EOF = False
                    If rsDebitNote.Fields("creditdate").Value = datein Then
                        frmReplcin_out.AxMSHFlexGrid1.Rows = frmReplcin_out.AxMSHFlexGrid1.Rows + 1
                        frmReplcin_out.AxMSHFlexGrid1.set_TextMatrix(erow1, 0, Format(datein, "dd/MM/yyyy"))
                        pms.Mytable3.Seek("=", 6)
                        frmReplcin_out.AxMSHFlexGrid1.set_TextMatrix(erow1, 1, "To -  " & pms.Mytable3.Fields("pname").Value.ToString.Trim & " " & Format(Val(rsDebitNote.Fields("gross").Value.ToString), "#########0.00"))
                        frmReplcin_out.AxMSHFlexGrid1.set_TextMatrix(erow1, 2, "DBT - " & Val(rsDebitNote.Fields("creditno").Value.ToString))
                        frmReplcin_out.AxMSHFlexGrid1.set_TextMatrix(erow1, 4, Format(Val(rsDebitNote.Fields("gross").Value.ToString), "########0.00"))
                        DrAmt = DrAmt + Val(rsDebitNote.Fields("gross").Value.ToString)

                        frmReplcin_out.AxMSHFlexGrid1.set_TextMatrix(erow1, 3, "")
                        Obi = Obi + Val(rsDebitNote.Fields("gross").Value.ToString)
                        If Obi > 0 Then
                            frmReplcin_out.AxMSHFlexGrid1.set_TextMatrix(erow1, 5, Format(Obi, "########0.00") & " Dr.")
                        Else
                            frmReplcin_out.AxMSHFlexGrid1.set_TextMatrix(erow1, 5, Format(Obi * -1, "########0.00") & " Cr.")
                        End If
                        frmReplcin_out.AxMSHFlexGrid1.set_TextMatrix(erow1, 6, rsDebitNote.Fields("remarks").Value)
                        erow1 = erow1 + 1
                    End If
                    rsDebitNote.MoveNext()
                Loop
                rsCredit_Debit = Nothing
                tbl = " "
                prefix = " "
                ' Sales, wholesale and transfers out share one row layout and all raise the
                ' balance.
                For ichkTable = 1 To 3
                    If ichkTable = 1 Then
                        rsCredit_Debit = rsSale
                        prefix = "Whole-"
                        tbl = "saledetail"
                        tblMaster = pms.Mytable5
                    ElseIf ichkTable = 2 Then
                        rsCredit_Debit = rsSale_Whole
                        prefix = "WHL-"
                        tbl = "wholesaledetail"
                        ' Wholesale remarks are looked up in Mytable5, the same master used for
                        ' ordinary sales.
                        tblMaster = pms.Mytable5
                    ElseIf ichkTable = 3 Then
                        rsCredit_Debit = rsTOut
                        prefix = GetParameterDataTable("toutreportword", False, 0) + "-"
                        tbl = "transferoutdetail"
                        tblMaster = pms.Mytable1101
                    End If
                    If rsCredit_Debit.RecordCount > 0 Then
                        rsCredit_Debit.MoveFirst()
                    End If
                    Do While rsCredit_Debit.EOF = False
                        If rsCredit_Debit.Fields("invdate").Value = datein Then
                            frmReplcin_out.AxMSHFlexGrid1.Rows = frmReplcin_out.AxMSHFlexGrid1.Rows + 1
                            frmReplcin_out.AxMSHFlexGrid1.set_TextMatrix(erow1, 0, Format(datein, "dd/MM/yyyy"))
                            ' The "To" text uses the party record with code 3. The Particulars
                            ' cell is written only when that seek succeeds.
                            pms.Mytable3.Seek("=", 3)
                            If pms.Mytable3.NoMatch = False Then
                                frmReplcin_out.AxMSHFlexGrid1.set_TextMatrix(erow1, 1, "To - " & pms.Mytable3.Fields("pname").Value.ToString.Trim & " (" & Format(Val(rsCredit_Debit.Fields("gross").Value.ToString), "########0.00") & ")")
                            End If
                            frmReplcin_out.AxMSHFlexGrid1.set_TextMatrix(erow1, 2, prefix & rsCredit_Debit.Fields("invno").Value.ToString.Trim)

                            frmReplcin_out.AxMSHFlexGrid1.set_TextMatrix(erow1, 4, "")

                            frmReplcin_out.AxMSHFlexGrid1.set_TextMatrix(erow1, 3, Format(Val(rsCredit_Debit.Fields("gross").Value.ToString), "########0.00"))
                            ' Gross is used here without Val. A non-numeric value raises an error,
                            ' and the statement is skipped under Resume Next.
                            DrAmt = DrAmt + rsCredit_Debit.Fields("gross").Value
                            Obi = Obi + rsCredit_Debit.Fields("gross").Value
                            If Obi > 0 Then
                                frmReplcin_out.AxMSHFlexGrid1.set_TextMatrix(erow1, 5, Format(Obi, "########0.00") & " Dr.")
                            Else
                                frmReplcin_out.AxMSHFlexGrid1.set_TextMatrix(erow1, 5, Format(Obi * -1, "########0.00") & " Cr.")
                            End If
                            ' Looks up remarks by invno in whichever master table this pass
                            ' selected.
                            tblMaster.Seek("=", rsCredit_Debit.Fields("invno").Value)
                            frmReplcin_out.AxMSHFlexGrid1.set_TextMatrix(erow1, 6, tblMaster.Fields("remarks").Value)
                            erow1 = erow1 + 1
                        End If
                        rsCredit_Debit.MoveNext()
                    Loop
                Next
                ' For credit notes, the "By" text uses the party record with code 7. The gross is
                ' added to Amt and lowers the balance, and remarks come from the credit row
                ' itself.
                If rsCreditNote.RecordCount > 0 Then
                    rsCreditNote.MoveFirst()
                End If
                Do While rsCreditNote.EOF = False
                    If rsCreditNote.Fields("creditdate").Value = datein Then
                        frmReplcin_out.AxMSHFlexGrid1.Rows = frmReplcin_out.AxMSHFlexGrid1.Rows + 1
                        frmReplcin_out.AxMSHFlexGrid1.set_TextMatrix(erow1, 0, Format(datein, "dd/MM/yyyy"))
                        pms.Mytable3.Seek("=", 7)
                        frmReplcin_out.AxMSHFlexGrid1.set_TextMatrix(erow1, 1, "By - " + pms.Mytable3.Fields("pname").Value + "  (" + Format(Val(rsCreditNote.Fields("gross").Value.ToString), "########0.00") + ")")
                        frmReplcin_out.AxMSHFlexGrid1.set_TextMatrix(erow1, 2, "CDT - " & rsCreditNote.Fields("creditno").Value.ToString.Trim)

                        frmReplcin_out.AxMSHFlexGrid1.set_TextMatrix(erow1, 4, Format(Val(rsCreditNote.Fields("gross").Value.ToString), "########0.00"))
                        Amt = Amt + Val(rsCreditNote.Fields("gross").Value.ToString)

                        frmReplcin_out.AxMSHFlexGrid1.set_TextMatrix(erow1, 3, "")
                        Obi = Obi - Val(rsCreditNote.Fields("gross").Value.ToString)
                        If Obi > 0 Then
                            frmReplcin_out.AxMSHFlexGrid1.set_TextMatrix(erow1, 5, Format(Obi, "########0.00") & " Dr.")
                        Else
                            frmReplcin_out.AxMSHFlexGrid1.set_TextMatrix(erow1, 5, Format(Obi * -1, "########0.00") & " Cr.")
                        End If
                        frmReplcin_out.AxMSHFlexGrid1.set_TextMatrix(erow1, 6, rsCreditNote.Fields("remarks").Value)
                        erow1 = erow1 + 1
                    End If
                    rsCreditNote.MoveNext()
                Loop
                rsCredit_Debit = Nothing
                tbl = " "
                prefix = " "
                ' Money receipts, vouchers and journals share one layout. tbl names the detail
                ' table that the counterpart query below searches.
                For ichkTable = 1 To 3
                    If ichkTable = 1 Then
                        rsCredit_Debit = rsMoneyRec
                        tblMaster = pms.mytable9
                        tbl = "moneydetail"
                        prefix = "MRT-"
                    ElseIf ichkTable = 2 Then
                        rsCredit_Debit = rsVoucher
                        tblMaster = pms.mytable11
                        tbl = "voucherdetail"
                        prefix = "VHR-"
                    ElseIf ichkTable = 3 Then
                        rsCredit_Debit = rsJournal
                        tblMaster = pms.mytable888
                        tbl = "journaldetail"
                        prefix = "JRL-"
                    End If
                    If rsCredit_Debit.RecordCount > 0 Then
                        rsCredit_Debit.MoveFirst()
                    End If
                    Do While rsCredit_Debit.EOF = False
                        If rsCredit_Debit.Fields("mdate").Value = datein Then
                            ' The voucher and journal recordsets also hold the other parties'
                            ' lines of each entry, so only this party's line is posted.
                            If rsCredit_Debit.Fields("pcode").Value = pcode Then
                                frmReplcin_out.AxMSHFlexGrid1.Rows = frmReplcin_out.AxMSHFlexGrid1.Rows + 1
                                frmReplcin_out.AxMSHFlexGrid1.set_TextMatrix(erow1, 0, Format(datein, "dd/MM/yyyy"))
                                frmReplcin_out.AxMSHFlexGrid1.set_TextMatrix(erow1, 2, prefix & rsCredit_Debit.Fields("mno").Value.ToString.Trim)
                                naration = rsCredit_Debit.Fields("mno").Value.ToString.Trim
                                ' A DR line of this party is shown against the party on the CR
                                ' side of the same entry number. The line's dramount is added to
                                ' DrAmt and raises the balance.
                                If UCase(rsCredit_Debit.Fields("acctype").Value) = "DR" Then
                                    ' Single quotes in mno are doubled to keep the SQL string
                                    ' literal intact. Only the first matching counterpart name is
                                    ' read, even when an entry has several CR lines.
                                    rs = pms.Db.OpenRecordset("select party.pname as p2str from party where pcode in (select " & tbl & ".pcode from " & tbl & " where mno ='" & Replace(LTrim(naration), "'", "''") & "' and ucase(acctype) = 'CR')", Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
                                    frmReplcin_out.AxMSHFlexGrid1.set_TextMatrix(erow1, 1, "To " + rs.Fields("p2str").Value)
                                    frmReplcin_out.AxMSHFlexGrid1.set_TextMatrix(erow1, 4, "")
                                    DrAmt = DrAmt + rsCredit_Debit.Fields("dramount").Value
                                    frmReplcin_out.AxMSHFlexGrid1.set_TextMatrix(erow1, 3, Format(Val(rsCredit_Debit.Fields("dramount").Value.ToString), "########0.00"))
                                    Obi = Obi + rsCredit_Debit.Fields("dramount").Value
                                Else
                                    ' A CR line mirrors the DR case: it is shown against the
                                    ' DR-side party, adds cramount to Amt and lowers the balance.
                                    ' An acctype that is neither DR nor CR posts no amount but
                                    ' still gets a date, number and balance.
                                    If UCase(rsCredit_Debit.Fields("acctype").Value) = "CR" Then
                                        rs = pms.Db.OpenRecordset("select party.pname as p2str from party where pcode in (select " & tbl & ".pcode from " & tbl & " where mno ='" & Replace(LTrim(naration), "'", "''") & "' and ucase(acctype) = 'DR')", Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
                                        frmReplcin_out.AxMSHFlexGrid1.set_TextMatrix(erow1, 1, "By " + rs.Fields("p2str").Value)
                                        frmReplcin_out.AxMSHFlexGrid1.set_TextMatrix(erow1, 4, Format(Val(rsCredit_Debit.Fields("cramount").Value.ToString), "########0.00"))
                                        Amt = Amt + Val(rsCredit_Debit.Fields("cramount").Value.ToString)
                                        frmReplcin_out.AxMSHFlexGrid1.set_TextMatrix(erow1, 3, "")
                                        Obi = Obi - Val(rsCredit_Debit.Fields("cramount").Value.ToString)
                                    End If
                                End If
                                If Obi > 0 Then
                                    frmReplcin_out.AxMSHFlexGrid1.set_TextMatrix(erow1, 5, Format(Obi, "########0.00") & " Dr.")
                                Else
                                    frmReplcin_out.AxMSHFlexGrid1.set_TextMatrix(erow1, 5, Format(Obi * -1, "########0.00") & " Cr.")
                                End If
                                ' Copies the narration from the master record found by mno in the
                                ' master table picked for this pass.
                                tblMaster.Seek("=", rsCredit_Debit.Fields("mno").Value)
                                frmReplcin_out.AxMSHFlexGrid1.set_TextMatrix(erow1, 6, tblMaster.Fields("narration").Value)
                                erow1 = erow1 + 1
                            End If
                        End If
                        rsCredit_Debit.MoveNext()
                    Loop
                Next
                ' The balance in Obi carries over to the next day, so each row shows the balance
                ' as of that row.
                datein = datein.AddDays(1)
            Loop
            ' The two-row step is overwritten at once: the grid gets one more row and the total
            ' goes on the last one. For example, with two entries on rows 2 and 3, Rows goes from
            ' 5 to 6 and the total sits on row 5.
            erow1 = erow1 + 2
            frmReplcin_out.AxMSHFlexGrid1.Rows = frmReplcin_out.AxMSHFlexGrid1.Rows + 1
            erow1 = frmReplcin_out.AxMSHFlexGrid1.Rows - 1
            frmReplcin_out.AxMSHFlexGrid1.Row = erow1 - 1
            frmReplcin_out.AxMSHFlexGrid1.Col = 0
            ' The row just above the total is a blank spare row, and its first cell is coloured
            ' blue. Setting Row and Col first selects the cell that CellBackColor applies to.
            frmReplcin_out.AxMSHFlexGrid1.CellBackColor = Color.Blue
            frmReplcin_out.AxMSHFlexGrid1.Row = erow1
            frmReplcin_out.AxMSHFlexGrid1.Col = 1
            frmReplcin_out.AxMSHFlexGrid1.CellBackColor = Color.Yellow
            frmReplcin_out.AxMSHFlexGrid1.set_TextMatrix(erow1, 1, "Total : ")

            frmReplcin_out.AxMSHFlexGrid1.Row = erow1
            frmReplcin_out.AxMSHFlexGrid1.Col = 3
            frmReplcin_out.AxMSHFlexGrid1.CellBackColor = Color.Yellow
            ' Credit total Amt goes under Credit Amt. (column 4) and debit total DrAmt under Debit
            ' Amt. (column 3).
            frmReplcin_out.AxMSHFlexGrid1.set_TextMatrix(erow1, 4, Format(Amt, "########0.00"))
            frmReplcin_out.AxMSHFlexGrid1.Row = erow1
            frmReplcin_out.AxMSHFlexGrid1.Col = 4
            frmReplcin_out.AxMSHFlexGrid1.CellBackColor = Color.Yellow
            frmReplcin_out.AxMSHFlexGrid1.set_TextMatrix(erow1, 3, Format(DrAmt, "########0.00"))
            frmReplcin_out.AxMSHFlexGrid1.Row = erow1
            frmReplcin_out.AxMSHFlexGrid1.Col = 5
            frmReplcin_out.AxMSHFlexGrid1.CellBackColor = Color.Yellow
            ' The closing balance uses the same sign rule as the entry rows, so a zero close shows
            ' "0.00 Cr.".
            If Obi > 0 Then
                frmReplcin_out.AxMSHFlexGrid1.set_TextMatrix(erow1, 5, Format(Obi, "########0.00") & " Dr.")
            Else
                frmReplcin_out.AxMSHFlexGrid1.set_TextMatrix(erow1, 5, Format(Obi * -1, "########0.00") & " Cr.")
            End If
            ' The grid is raised above overlapping controls and given focus, so the finished
            ' ledger is in front of the user.
            frmReplcin_out.AxMSHFlexGrid1.Focus()
            frmReplcin_out.AxMSHFlexGrid1.BringToFront()
            frmReplcin_out.AxMSHFlexGrid1.Focus()
        End If
    End Sub
End Module
