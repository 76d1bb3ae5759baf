Imports System.Data.SqlClient

Imports VB = Microsoft.VisualBasic
Imports System.IO.Directory
Imports System.Math


Partial Module Module2
    Public Function GroupV2Ledger(ByRef Form11 As Object, ByRef constring As Object, ByRef UseReportDateUniv As Object, ByRef p_Dt1 As Object, ByRef p_Dt2 As Object, ByRef cdt1 As Date, ByRef cdt2 As Date, ByRef acc As Object, ByRef I As Object, ByRef qtype As Object, ByRef P_TCOM1 As Object, ByRef LoginOperator As Object, Optional ByRef RptMenuPath As String = "", Optional ByRef RptLegend As String = "") As Object

        ' Any runtime error, such as a missing field, a null value or a failed query, moves on to
        ' the next statement. A failed step therefore leaves variables and grid cells holding
        ' their earlier values instead of stopping the report.
        On Error Resume Next
        Dim cn As New ADODB.Connection

        ' Every recordset below is opened on this single connection, which stays open until all
        ' parties are done.
        cn.Open(constring)
        Dim rsCustomer As ADODB.Recordset = New ADODB.Recordset
        Dim j1 As Integer
        ' Interest built up since the last posted row. Each date adds one day's interest, and the
        ' branches that post purchases, sales, credit notes and account entries reset it to zero.
        Dim clbl As Double ''27/12/2018
        ' Running sum of each date's interest figure across all parties and dates.
        Dim AmtDR As Double
        Dim rsTransferOut As ADODB.Recordset = New ADODB.Recordset
        Dim rsSale As ADODB.Recordset = New ADODB.Recordset
        Dim rsWholeSale As ADODB.Recordset = New ADODB.Recordset
        Dim TimeArr(7) As String
        Dim Rptmenuname As String = String.Empty
        Dim qstr As Object
        Dim rs As New ADODB.Recordset
        Dim Amt As Double
        Dim vTaxType As String = String.Empty
        Dim rsParty As ADODB.Recordset = New ADODB.Recordset
        Dim rsPartyName As ADODB.Recordset = New ADODB.Recordset
        ' Set or counted up when a detail line yields a nonzero tax figure, and tested before a
        ' trade document row is written to the grid.
        Dim CrDr As Double
        Dim detailtable As String = String.Empty

        Dim q, q1, q2, qs1, qs2, vRcnt1, vRcnt2, vRcnt, vRcnt7, vRcnt8 As Integer
        Dim rsJournal As ADODB.Recordset = New ADODB.Recordset
        Dim rsJournalDetail As ADODB.Recordset = New ADODB.Recordset
        Dim rsVoucher As ADODB.Recordset = New ADODB.Recordset
        Dim rsVoucherDetail As ADODB.Recordset = New ADODB.Recordset
        Dim rsFooterDetail As ADODB.Recordset = New ADODB.Recordset
        Dim rsMJournalDetail As ADODB.Recordset = New ADODB.Recordset

        Dim rsTransferIn As ADODB.Recordset = New ADODB.Recordset
        Dim rsCredit As ADODB.Recordset = New ADODB.Recordset
        Dim rsDebit As ADODB.Recordset = New ADODB.Recordset
        Dim rsPurchase As ADODB.Recordset = New ADODB.Recordset
        Dim rsMoney As ADODB.Recordset = New ADODB.Recordset
        Dim rsParameter As ADODB.Recordset = New ADODB.Recordset

        Dim rsMoneyDetail As ADODB.Recordset = New ADODB.Recordset
        Dim rsSearchKey As ADODB.Recordset = New ADODB.Recordset

        Dim qtyfree As Double
        Dim MainTable As String = String.Empty
        Dim taxtype As String = String.Empty
        Dim taxamount As Double
        Dim amt1, amt2, Vfree1, Disc1, CST1 As Double
        ' Passed as the second argument to ReturnTaxBalance. It is never assigned here, so it
        ' holds the default Date value.
        Dim nd1 As Date ''7/3/2019
        ''7/3/2019
        Dim rsNarration As ADODB.Recordset = New ADODB.Recordset
        Dim vNarration As String = String.Empty

        ' The master money, journal and voucher tables are loaded whole. Later each one is rewound
        ' and aliased as rsSearchKey while its matching detail lines are printed.
        qstr = "select * from [money]"
        If rsMoney.State = 1 Then rsMoney.Close()
        ' Cursor type 3 is a static cursor, so RecordCount is known after opening. The two -1
        ' arguments leave the lock type and command type unspecified.
        rsMoney.Open(qstr, cn, 3, -1, -1)

        qstr = "select * from journal"
        If rsJournal.State = 1 Then rsJournal.Close()
        rsJournal.Open(qstr, cn, 3, -1, -1)

        qstr = "select * from voucher"
        If rsVoucher.State = 1 Then rsVoucher.Close()
        rsVoucher.Open(qstr, cn, 3, -1, -1)

        ' The parameter table supplies the report words for transfer-in and transfer-out
        ' references, read from its current, first record.
        qstr = "select * from parameter"
        If rsParameter.State = 1 Then rsParameter.Close()
        rsParameter.Open(qstr, cn, 3, -1, -1)

        Dim CDt As String = String.Empty
        Dim Bdt As Date

        ' tot1 is the party's running balance (positive means Dr), tot3 the sum of the debit
        ' column and tot2 the sum of the credit column. All three are reset for each party.
        Dim tot1 As Double = 0
        Dim tot2 As Double = 0
        Dim tot3 As Double = 0
        '23/03/2018
        Dim rsMulti2 As ADODB.Recordset = New ADODB.Recordset
        ' Holds the contra party name for an account entry: the first detail line of the same
        ' document on the opposite side.
        Dim rsMulti As ADODB.Recordset = New ADODB.Recordset
        Dim mcount As Integer
        Dim Qtybilled As Double
        Dim Qtyfree1 As Double
        Dim CST As Double
        Dim Rate1 As Double
        Dim Disc As Single
        Dim mrperate As Double
        Dim mRate As Double
        Dim TaxCal1 As Double
        ' Reused for the detail lines of each trade document and closed after that document is
        ' handled.
        Dim rsPDTL As ADODB.Recordset = New ADODB.Recordset
        '********************

        If rsParty.State = 1 Then rsParty.Close()
        ' LTrim removes the leading space that Str puts before a positive number, so acc = 5 gives
        ' " 5" and then "5" in the SQL.
        rsParty.Open("select party.* from  party where PARTY.PCODE IN(" & P_TCOM1 &
            ") AND accounttype = " & LTrim(Str(acc)), cn, 3, -1, -1)
        If rsParty.RecordCount > 0 Then rsParty.MoveFirst()
        ' One pass per party: a name row, an opening balance row, one row per posted entry, and a
        ' closing row, followed by a spare row.
        Do While rsParty.EOF <> True
            tot1 = 0
            tot2 = 0
            tot3 = 0
            ' The party code. It filters the account detail queries and is passed to TaxCal and
            ' ReturnTaxBalance.
            mcount = rsParty.Fields("pcode").Value
            Form11.MSHFlexGrid1.Rows = Form11.MSHFlexGrid1.Rows + 1
            Form11.MSHFlexGrid1.Row = I
            Form11.MSHFlexGrid1.Col = 1
            ' Row and Col must be set before CellBackColor, because the colour applies to the
            ' current cell.
            Form11.MSHFlexGrid1.CellBackColor = Color.Yellow
            Form11.MSHFlexGrid1.set_TextMatrix(I, 1, rsParty.Fields("pname").Value)
            I = I + 1
            '********************
            '******************** Transaction from sale here with same procedure

            rsSale = New ADODB.Recordset
            ' Sales are filtered only by date, not by party, so every sale in the range is
            ' examined later. The # marks delimit date literals in the Access-style SQL.
            rsSale.Open("select sale.* from  sale where invdate between # " & p_Dt1 & "# and # " & p_Dt2 & "#  order by [invdate],autoinc", cn, 3, -1, -1)
            If rsSale.RecordCount > 0 Then
                rsSale.MoveFirst()
                ' Walks to the end counting rows and then rewinds, leaving the cursor on the first
                ' record.
                Do While rsSale.EOF <> True
                    q2 = q2 + 1
                    rsSale.MoveNext()
                Loop
            End If
            If rsSale.RecordCount > 0 Then rsSale.MoveFirst()

            q2 = 0

            rsWholeSale = New ADODB.Recordset
            rsWholeSale.Open("select wholesale.* from  wholesale where invdate between # " & p_Dt1 & "# and # " & p_Dt2 & "#  order by [invdate],[invno]", cn, 3, -1, -1)
            If rsWholeSale.RecordCount > 0 Then
                rsWholeSale.MoveFirst()
                Do While rsWholeSale.EOF <> True
                    q2 = q2 + 1
                    rsWholeSale.MoveNext()
                Loop
            End If
            If rsWholeSale.RecordCount > 0 Then rsWholeSale.MoveFirst()
            qs1 = 0
            rsTransferOut = New ADODB.Recordset
            ' Only transfers flagged postinginaccount are loaded. val(invno) orders invoice
            ' numbers numerically, so "9" sorts before "10".
            rsTransferOut.Open("select transferout.* from  transferout where invdate between # " & p_Dt1 & "# and # " & p_Dt2 & "#  and postinginaccount = true Order by [invdate],val(invno)", cn, 3, -1, -1)
            If rsTransferOut.RecordCount > 0 Then
                rsTransferOut.MoveFirst()
                Do While rsTransferOut.EOF <> True
                    q2 = q2 + 1
                    rsTransferOut.MoveNext()
                Loop
            End If
            If rsTransferOut.RecordCount > 0 Then rsTransferOut.MoveFirst()
            qs2 = 0
            rsPurchase = New ADODB.Recordset
            ' Purchases and transfers in are dated by sdate and keyed by sno, unlike the invdate
            ' and invno used by sales.
            rsPurchase.Open("select purchase.* from  purchase where sdate between # " & p_Dt1 &
                                        "# and # " & p_Dt2 & "#  Order by [sdate],val(sno)", cn, 3, -1, -1)
            If rsPurchase.RecordCount > 0 Then
                rsPurchase.MoveFirst()
                Do While rsPurchase.EOF <> True
                    qs2 = qs2 + 1
                    rsPurchase.MoveNext()
                Loop
            End If
            If rsPurchase.RecordCount > 0 Then rsPurchase.MoveFirst()
            q1 = 0
            rsTransferIn = New ADODB.Recordset
            rsTransferIn.Open("select transferin.* from  transferin where sdate between # " & p_Dt1 & "# and # " & p_Dt2 & "#  and postinginaccount = true Order by [sdate],val(sno)", cn, 3, -1, -1)
            If rsTransferIn.RecordCount > 0 Then
                rsTransferIn.MoveFirst()
                Do While rsTransferIn.EOF <> True
                    q1 = q1 + 1
                    rsTransferIn.MoveNext()
                Loop
            End If
            If rsTransferIn.RecordCount > 0 Then rsTransferIn.MoveFirst()
            vRcnt2 = 0
            rsCredit = New ADODB.Recordset
            ' Credit and debit notes both use creditdate and creditno. Only notes flagged
            ' postinginaccount are loaded.
            rsCredit.Open("select credit.* from  credit where creditdate between # " & p_Dt1 & "# and # " & p_Dt2 & "#  and postinginaccount = true order by [creditdate],val(creditno)", cn, 3, -1, -1)
            If rsCredit.RecordCount > 0 Then
                rsCredit.MoveFirst()
                Do While rsCredit.EOF <> True
                    vRcnt2 = vRcnt2 + 1
                    rsCredit.MoveNext()
                Loop
            End If
            If rsCredit.RecordCount > 0 Then rsCredit.MoveFirst()
            vRcnt1 = 0
            rsDebit = New ADODB.Recordset
            rsDebit.Open("select debit.* from  debit where creditdate between # " & p_Dt1 & "# and # " & p_Dt2 & "#  and postinginaccount = true order by [creditdate],val(creditno)", cn, 3, -1, -1)
            If rsDebit.RecordCount > 0 Then
                rsDebit.MoveFirst()
                Do While rsDebit.EOF <> True
                    vRcnt1 = vRcnt1 + 1
                    rsDebit.MoveNext()
                Loop
            End If
            If rsDebit.RecordCount > 0 Then rsDebit.MoveFirst()
            vRcnt = 0
            rsMoneyDetail = New ADODB.Recordset
            ' Money receipt lines are the only account source filtered directly by this party's
            ' pcode.
            rsMoneyDetail.Open("select moneydetail.* from  moneydetail where mdate between # " & p_Dt1 & "# and # " & p_Dt2 & "#  and pcode = " & LTrim(Str(mcount)) & " order by [mdate],val(mno)", cn, 3, -1, -1)
            If rsMoneyDetail.RecordCount > 0 Then
                rsMoneyDetail.MoveFirst()
                Do While rsMoneyDetail.EOF <> True
                    vRcnt = vRcnt + 1
                    rsMoneyDetail.MoveNext()
                Loop
            End If
            If rsMoneyDetail.RecordCount > 0 Then rsMoneyDetail.MoveFirst()
            vRcnt7 = 0
            '********************************************************* Journal And Voucher Detail
            rsVoucherDetail = New ADODB.Recordset
            ' The inner query finds vouchers having any line for this party, and the outer query
            ' returns all their lines in the date range. Lines for other parties are therefore
            ' loaded too, and the scan below keeps only this party's own lines.
            rsVoucherDetail.Open("select voucherdetail.* from  voucherdetail where mno in (select voucher.mno from  voucher where mno in (select voucherdetail.mno from  voucherdetail where pcode = " & LTrim(Str(mcount)) & ") and  mdate between # " & p_Dt1 & "# and # " & p_Dt2 & "# ) order by [mdate],val(mno)", cn, 3, -1, -1)
            If rsVoucherDetail.RecordCount > 0 Then
                rsVoucherDetail.MoveFirst()
                Do While rsVoucherDetail.EOF <> True
                    vRcnt7 = vRcnt7 + 1
                    rsVoucherDetail.MoveNext()
                Loop
            End If
            If rsVoucherDetail.RecordCount > 0 Then rsVoucherDetail.MoveFirst()
            vRcnt8 = 0
            rsJournalDetail = New ADODB.Recordset
            ' Same nested selection as vouchers, applied to journal entries.
            rsJournalDetail.Open("select journaldetail.* from  journaldetail where mno in (select journal.mno from  journal where mno in (select journaldetail.mno from  journaldetail where pcode = " & LTrim(Str(mcount)) & ") and  mdate between # " & p_Dt1 & "# and # " & p_Dt2 & "# ) order by [mdate],val(mno)", cn, 3, -1, -1)
            If rsJournalDetail.RecordCount > 0 Then
                rsJournalDetail.MoveFirst()
                Do While rsJournalDetail.EOF <> True
                    vRcnt7 = vRcnt7 + 1
                    rsJournalDetail.MoveNext()
                Loop
            End If
            If rsJournalDetail.RecordCount > 0 Then rsJournalDetail.MoveFirst()
            rsFooterDetail = New ADODB.Recordset
            ' Footer lines are selected by document numbers that have a line for this party within
            ' the date range, using footerdetail's own mdate.
            rsFooterDetail.Open("select footerdetail.* from  footerdetail where mno in (select footerdetail.mno from  footerdetail where pcode = " & LTrim(Str(mcount)) & " and  mdate between # " & p_Dt1 & "# and # " & p_Dt2 & "# ) order by [mdate],val(mno)", cn, 3, -1, -1)

            If rsFooterDetail.RecordCount > 0 Then rsFooterDetail.MoveFirst()
            rsMJournalDetail = New ADODB.Recordset
            ' Same nested selection as vouchers, applied to mjournal entries.
            rsMJournalDetail.Open("select mjournaldetail.* from  mjournaldetail where mno in (select mjournal.mno from  mjournal where mno in (select mjournaldetail.mno from  mjournaldetail where pcode = " & LTrim(Str(mcount)) & ") and  mdate between # " & p_Dt1 & "# and # " & p_Dt2 & "# ) order by [mdate],val(mno)", cn, 3, -1, -1)
            If rsMJournalDetail.RecordCount > 0 Then rsMJournalDetail.MoveFirst()
            '************************************************************************************************************************************ From Here
            q = 7
            ' Bdt is the date currently being printed. Each trade and account recordset is
            ' rescanned in full for every date.
            Bdt = cdt1
            Dim vRcnt6 As Integer = 0

            Form11.MSHFlexGrid1.Rows = Form11.MSHFlexGrid1.Rows + 1
            Form11.MSHFlexGrid1.set_TextMatrix(I, 1, "Op. Bal. :")

            ' The opening balance is taken as of the day before cdt1, so entries dated cdt1 are
            ' not counted twice.
            tot1 = ReturnTaxBalance(mcount, nd1, cdt1.AddDays(-1), Nothing, Nothing)

            ' A negative balance is shown as a positive credit: tot1 = -250 prints "250.00 Cr.",
            ' and tot1 = 0 prints "0.00 Dr.".
            If tot1 >= 0 Then
                Form11.MSHFlexGrid1.set_TextMatrix(I, 5, Format(tot1, "########0.00") & " Dr.")
            ElseIf tot1 < 0 Then
                Form11.MSHFlexGrid1.set_TextMatrix(I, 5, Format(tot1 * (-1), "########0.00") & " Cr.")
            End If
            I = I + 1
            ' Interest starts from zero at the opening balance of each party.
            clbl = 0

            ' Inclusive range: cdt1 = 1st and cdt2 = 3rd gives three passes.
            Do Until Bdt > cdt2
                rs = New ADODB.Recordset
                Rptmenuname = " "
                detailtable = " "

                ' Inward documents: j1 = 1 for purchases and j1 = 2 for transfers in. Both post to
                ' the debit side.
                j1 = 1
                Do
                    If j1 = 1 Then
                        rs = rsPurchase
                        Rptmenuname = "PUR-"
                        detailtable = "purchasedetail"
                    ElseIf j1 = 2 Then
                        rs = rsTransferIn
                        ' The transfer-in prefix comes from the parameter table with a dash
                        ' appended, for example a word "TIN" gives "TIN-".
                        Rptmenuname = rsParameter.Fields("tinreportword").Value + "-"
                        detailtable = "transferindetail"
                    End If
                    ' A recordset that failed to open is skipped rather than scanned.
                    If rs.State = 1 Then
                        If rs.RecordCount > 0 Then rs.MoveFirst()
                        Do While rs.EOF <> True
                            ' CDate must match Bdt exactly, so a stored value that carries a time
                            ' of day does not match any date in the loop.
                            If CDate(rs.Fields("sdate").Value) = Bdt Then
                                Amt = 0
                                rsPDTL = New ADODB.Recordset
                                ' Single quotes in the number are doubled for the SQL literal, so
                                ' A'1 becomes 'A''1'.
                                rsPDTL.Open("select " & detailtable & ".* from  " & detailtable & " where sno ='" & Replace(LTrim(rs.Fields("sno").Value), "'", "''") & "'", cn, 3, -1, -1)
                                If rsPDTL.RecordCount > 0 Then
                                    rsPDTL.MoveFirst()
                                    Do While rsPDTL.EOF <> True


                                        TaxCal1 = 0
                                        Qtybilled = rsPDTL.Fields("qtybilled").Value
                                        Qtyfree1 = rsPDTL.Fields("qtyfree").Value
                                        Rate1 = rsPDTL.Fields("purchaserate").Value
                                        Disc = rsPDTL.Fields("discountper").Value

                                        mRate = 0
                                        ' The original MRP takes priority, and the current mrp is
                                        ' used only when orgmrp is zero: orgmrp 0 and mrp 45 gives
                                        ' 45.
                                        mRate = rsPDTL.Fields("orgmrp").Value
                                        If mRate <> 0 Then
                                            mrperate = mRate
                                        Else
                                            mrperate = rsPDTL.Fields("mrp").Value
                                        End If
                                        ' Val turns each text field into a number, so Excise "2.5"
                                        ' and CstSuffered "1" give 3.5, passed to TaxCal as its
                                        ' seventh argument.
                                        CST = Val(rsPDTL.Fields("Excise").Value) + Val(rsPDTL.Fields("CstSuffered").Value)
                                        vTaxType = rsPDTL.Fields("taxper").Value
                                        '*********************************************************Tax Cal
                                        TaxCal1 = TaxCal(Rate1, mrperate, Qtybilled, Qtyfree1, Disc, vTaxType, CST,
                                                         mcount, 0, 0, 0, 0, 0)

                                        '*********************
                                        If TaxCal1 <> 0 Then
                                            ' Only nonzero tax figures are added to Amt and set
                                            ' CrDr.
                                            CrDr = 1
                                            Amt = Amt + TaxCal1
                                        End If
                                        rsPDTL.MoveNext()
                                    Loop
                                End If
                                ' The document row is written while CrDr is positive.
                                If CrDr > 0 Then
                                    Form11.MSHFlexGrid1.Rows = Form11.MSHFlexGrid1.Rows + 1
                                    Form11.MSHFlexGrid1.set_TextMatrix(I, 0, Format(Bdt, "dd/MM/yyyy"))
                                    ' The particulars name comes from the document's own party
                                    ' code, not from the ledger party.
                                    qstr = "select * from party where pcode=" & rs.Fields("pcode").Value
                                    rsPartyName = New ADODB.Recordset
                                    rsPartyName.Open(qstr, cn, 3, -1, -1)
                                    ' The document's gross value is shown in brackets beside the
                                    ' name, for example "By- ABC ( 1200.00 )".
                                    Form11.MSHFlexGrid1.set_TextMatrix(I, 1, "By- " & LTrim(RTrim(rsPartyName.Fields("pname").Value)) & " ( " & Format((rs.Fields("gross").Value), "#########0.00") & " )")
                                    Form11.MSHFlexGrid1.set_TextMatrix(I, 2, Rptmenuname & LTrim(RTrim(rs.Fields("invno").Value)))
                                    Form11.MSHFlexGrid1.set_TextMatrix(I, 3, Format((Amt), "########0.00"))
                                    ' Inward tax goes to the debit column: it adds to tot3 and
                                    ' increases the running balance.
                                    tot3 = tot3 + Amt
                                    Form11.MSHFlexGrid1.set_TextMatrix(I, 4, "")
                                    tot1 = tot1 + Amt
                                    ' Unlike the opening row, a zero balance here prints as "0.00
                                    ' Cr.".
                                    If tot1 > 0 Then
                                        Form11.MSHFlexGrid1.set_TextMatrix(I, 5, Format(tot1, "########0.00") & " Dr.")
                                    Else
                                        Form11.MSHFlexGrid1.set_TextMatrix(I, 5, Format((tot1 * (-1)), "########0.00") & " Cr.")
                                    End If
                                    Form11.MSHFlexGrid1.set_TextMatrix(I, 6, rs.Fields("remarks").Value)

                                    ' Moving to the next row and clearing clbl means interest is
                                    ' counted again from this posting.
                                    I = I + 1
                                    clbl = 0
                                    If IsNothing(rsPartyName) = False Then
                                        If rsPartyName.State = 1 Then
                                            rsPartyName.Close()
                                            rsPDTL = Nothing
                                        End If
                                    End If
                                End If
                                ' The detail recordset is closed after every matched document,
                                ' whether or not it was posted.
                                If IsNothing(rsPDTL) = False Then
                                    If rsPDTL.State = 1 Then rsPDTL.Close() : rsPDTL = Nothing
                                End If
                            End If
                            rs.MoveNext()
                        Loop
                    End If
                    j1 = j1 + 1
                Loop While j1 <= 2

                ' Outward documents: j1 = 1 for sales, 2 for wholesales and 3 for transfers out.
                ' All are keyed by invno and post to the credit side.
                rs = New ADODB.Recordset
                Rptmenuname = " "
                detailtable = " "
                j1 = 1
                Do
                    If j1 = 1 Then
                        rs = rsSale
                        Rptmenuname = "SALE-"
                        detailtable = "saledetail"
                    ElseIf j1 = 2 Then
                        rs = rsWholeSale
                        Rptmenuname = "WHL-"
                        detailtable = "wholesaledetail"
                    ElseIf j1 = 3 Then
                        rs = rsTransferOut
                        ' The transfer-out prefix is read from the parameter table, as with
                        ' transfers in.
                        Rptmenuname = rsParameter.Fields("toutreportword").Value + "-"
                        detailtable = "transferoutdetail"
                    End If

                    If rs.State = 1 Then
                        If rs.RecordCount > 0 Then rs.MoveFirst()
                        Do While rs.EOF <> True
                            If CDate(rs.Fields("invdate").Value) = Bdt Then
                                Amt = 0
                                rsPDTL = New ADODB.Recordset
                                qstr = "select " & detailtable & ".* from  " & detailtable & " where invno ='" & Replace(LTrim(rs.Fields("invno").Value), "'", "''") & "'"
                                rsPDTL.Open(qstr, cn, 3, -1, -1)

                                If rsPDTL.RecordCount > 0 Then
                                    rsPDTL.MoveFirst()
                                    Do While rsPDTL.EOF <> True
                                        TaxCal1 = 0
                                        mRate = 0

                                        mRate = rsPDTL.Fields("orgmrp").Value
                                        If mRate <> 0 Then
                                            mrperate = mRate
                                        Else
                                            mrperate = rsPDTL.Fields("mrp").Value
                                        End If
                                        amt1 = 0.0 : amt2 = 0.0 : Vfree1 = 0.0 : Disc1 = 0.0 : CST1 = 0.0 : taxtype = ""

                                        amt1 = rsPDTL.Fields("rate").Value
                                        amt2 = rsPDTL.Fields("quantity").Value
                                        Vfree1 = rsPDTL.Fields("freequantity").Value
                                        Disc1 = rsPDTL.Fields("discountper").Value
                                        CST1 = rsPDTL.Fields("orgrate").Value
                                        taxtype = rsPDTL.Fields("taxper").Value

                                        '*********************************************************Tax Cal
                                        TaxCal1 = TaxCal(amt1, mrperate, amt2, Vfree1, Disc1, taxtype, 0, mcount, 0, 0, CST1, 0, 0)
                                        '*********************
                                        If TaxCal1 <> 0 Then
                                            CrDr = 1
                                            Amt = Amt + TaxCal1
                                        End If
                                        rsPDTL.MoveNext()
                                    Loop
                                End If
                                If CrDr > 0 Then
                                    Form11.MSHFlexGrid1.Rows = Form11.MSHFlexGrid1.Rows + 1
                                    Form11.MSHFlexGrid1.set_TextMatrix(I, 0, Format(Bdt, "dd/MM/yyyy"))
                                    qstr = "select * from party where pcode=" & rs.Fields("pcode").Value
                                    rsPartyName = New ADODB.Recordset
                                    rsPartyName.Open(qstr, cn, 3, -1, -1)
                                    ' Outward rows use "To - " where inward rows use "By- ".
                                    Form11.MSHFlexGrid1.set_TextMatrix(I, 1, "To - " & LTrim(RTrim(rsPartyName.Fields("pname").Value)) & " ( " & Format((rs.Fields("gross").Value), "#########0.00") & " )")
                                    Form11.MSHFlexGrid1.set_TextMatrix(I, 2, Rptmenuname & LTrim(RTrim(rs.Fields("invno").Value)))
                                    ' Outward tax goes to the credit column: it adds to tot2 and
                                    ' lowers the running balance.
                                    Form11.MSHFlexGrid1.set_TextMatrix(I, 4, Format((Amt), "########0.00"))
                                    tot2 = tot2 + Amt
                                    Form11.MSHFlexGrid1.set_TextMatrix(I, 3, "")
                                    tot1 = tot1 - Amt
                                    If tot1 > 0 Then
                                        Form11.MSHFlexGrid1.set_TextMatrix(I, 5, Format(tot1, "########0.00") & " Dr.")
                                    Else
                                        Form11.MSHFlexGrid1.set_TextMatrix(I, 5, Format((tot1 * (-1)), "########0.00") & " Cr.")
                                    End If
                                    Form11.MSHFlexGrid1.set_TextMatrix(I, 6, rs.Fields("remarks").Value)
                                    I = I + 1
                                    clbl = 0
                                    If IsNothing(rsPartyName) = False Then
                                        If rsPartyName.State = 1 Then rsPartyName.Close() : rsPDTL = Nothing
                                    End If
                                End If
                                If IsNothing(rsPDTL) = False Then
                                    If rsPDTL.State = 1 Then rsPDTL.Close() : rsPDTL = Nothing
                                End If
                            End If
                            rs.MoveNext()
                        Loop
                    End If
                    j1 = j1 + 1
                Loop While j1 <= 3
                ' Credit notes are rescanned from the first record for every date.
                If rsCredit.RecordCount > 0 Then rsCredit.MoveFirst()
                '***************************  Credit 
                Do While rsCredit.EOF <> True
                    If CDate(rsCredit.Fields("creditdate").Value) = Bdt Then

                        ' Amt, taxamount and CrDr start at zero for each matched credit note.
                        Amt = 0 : taxamount = 0 : CrDr = 0
                        rsPDTL = New ADODB.Recordset
                        rsPDTL.Open("select creditdetail.* from  creditdetail where creditno ='" & Replace(LTrim(RTrim(rsCredit.Fields("creditno").Value)), "'", "''") & "'", cn, 3, -1, -1)
                        If rsPDTL.RecordCount > 0 Then

                            rsPDTL.MoveFirst()
                            Do While rsPDTL.EOF <> True
                                mRate = 0
                                mRate = rsPDTL.Fields("orgmrp").Value
                                If mRate <> 0 Then
                                    mrperate = mRate
                                Else
                                    mrperate = rsPDTL.Fields("mrp").Value
                                End If
                                amt1 = 0.0 : amt2 = 0.0 : Vfree1 = 0.0 : Disc1 = 0.0 : CST1 = 0.0 : taxtype = ""
                                amt1 = rsPDTL.Fields("rate1").Value
                                amt2 = rsPDTL.Fields("quantity").Value
                                Vfree1 = rsPDTL.Fields("quantityfree").Value
                                Disc1 = rsPDTL.Fields("discountper").Value
                                CST1 = rsPDTL.Fields("orgrate").Value
                                ' Credit note lines take the rate from rate1 and the tax type from
                                ' taxtype, not from rate and taxper.
                                taxtype = rsPDTL.Fields("taxtype").Value

                                ''*************************************  Calculation Tax
                                taxamount = TaxCal(amt1, mrperate, amt2, Vfree1, Disc1, taxtype, 0,
                                                   mcount, 0, 0, 0, 0, 0)
                                ''******************************************************************************************
                                If taxamount <> 0 Then
                                    ' CrDr counts the lines with nonzero tax, and the note is
                                    ' posted when that count is positive.
                                    CrDr = CrDr + 1
                                    Amt = Amt + taxamount
                                End If

                                rsPDTL.MoveNext()
                            Loop
                        End If

                        If CrDr > 0 Then
                            Form11.MSHFlexGrid1.Rows = Form11.MSHFlexGrid1.Rows + 1
                            Form11.MSHFlexGrid1.set_TextMatrix(I, 0, Format(Bdt, "dd/MM/yyyy"))
                            qstr = "select * from party where pcode=" & rsCredit.Fields("pcode").Value
                            rsPartyName = New ADODB.Recordset
                            rsPartyName.Open(qstr, cn, 3, -1, -1)
                            Form11.MSHFlexGrid1.set_TextMatrix(I, 1, "By - " & LTrim(RTrim(rsPartyName.Fields("pname").Value)) & " ( " & Format((rsCredit.Fields("gross").Value), "#########0.00") & " )")
                            Form11.MSHFlexGrid1.set_TextMatrix(I, 2, "CDT - " & LTrim(RTrim(rsCredit.Fields("creditno").Value)))
                            ' The debit column always shows the magnitude, but tot1 takes the
                            ' signed Amt. Amt = -40 prints "40.00", adds 40 to tot3 and lowers
                            ' tot1 by 40.
                            If Amt > 0 Then
                                Form11.MSHFlexGrid1.set_TextMatrix(I, 3, Format(Amt, "########0.00"))
                                tot3 = tot3 + Amt
                            Else
                                Form11.MSHFlexGrid1.set_TextMatrix(I, 3, Format((Amt * -1), "########0.00"))
                                tot3 = tot3 + (Amt * -1)
                            End If
                            Form11.MSHFlexGrid1.set_TextMatrix(I, 4, "")
                            tot1 = tot1 + Amt
                            If tot1 > 0 Then
                                Form11.MSHFlexGrid1.set_TextMatrix(I, 5, Format(tot1, "########0.00") & " Dr.")
                            Else
                                Form11.MSHFlexGrid1.set_TextMatrix(I, 5, Format((tot1 * (-1)), "########0.00") & " Cr.")
                            End If
                            ' Credit note rows show the note's own remarks in column 6.
                            Form11.MSHFlexGrid1.set_TextMatrix(I, 6, rsCredit.Fields("remarks").Value)
                            I = I + 1
                            clbl = 0
                            If IsNothing(rsPartyName) = False Then
                                If rsPartyName.State = 1 Then rsPartyName.Close() : rsPDTL = Nothing
                            End If
                        End If
                        If IsNothing(rsPDTL) = False Then
                            If rsPDTL.State = 1 Then rsPDTL.Close() : rsPDTL = Nothing
                        End If

                    End If
                    rsCredit.MoveNext()
                Loop

                If rsDebit.RecordCount > 0 Then rsDebit.MoveFirst()
                '*************************************   Debit Note
                Do While rsDebit.EOF <> True
                    If CDate(rsDebit.Fields("creditdate").Value) = Bdt Then

                        ' Amt and taxamount are reset for each matched debit note.
                        Amt = 0 : taxamount = 0
                        rsPDTL = New ADODB.Recordset
                        ' Debit note lines are looked up in debitdetail by creditno, the same key
                        ' name the credit notes use.
                        rsPDTL.Open("select debitdetail.* from  debitdetail where creditno ='" & Replace(LTrim(RTrim(rsDebit.Fields("creditno").Value)), "'", "''") & "'", cn, 3, -1, -1)
                        If rsPDTL.RecordCount > 0 Then
                            rsPDTL.MoveFirst()
                            Do While rsPDTL.EOF <> True
                                mRate = 0
                                mRate = rsPDTL.Fields("orgmrp").Value
                                If mRate <> 0 Then
                                    mrperate = mRate
                                Else
                                    mrperate = rsPDTL.Fields("mrp").Value
                                End If
                                amt1 = 0.0 : amt2 = 0.0 : Vfree1 = 0.0 : Disc1 = 0.0 : CST1 = 0.0 : taxtype = ""
                                amt1 = rsPDTL.Fields("rate1").Value
                                amt2 = rsPDTL.Fields("quantity").Value
                                Vfree1 = rsPDTL.Fields("quantityfree").Value
                                Disc1 = rsPDTL.Fields("discountper").Value
                                CST1 = rsPDTL.Fields("orgrate").Value
                                taxtype = rsPDTL.Fields("taxtype").Value

                                ''*************************************  Calculation Tax
                                taxamount = TaxCal(amt1, mrperate, amt2, Vfree1, Disc1, taxtype, 0,
                                                   mcount, 0, 0, 0, 0, 0)
                                '******************************************************************************************
                                If taxamount <> 0 Then
                                    CrDr = CrDr + 1
                                    Amt = Amt + taxamount
                                End If

                                rsPDTL.MoveNext()
                            Loop
                        End If
                        If CrDr > 0 Then
                            Form11.MSHFlexGrid1.Rows = Form11.MSHFlexGrid1.Rows + 1
                            Form11.MSHFlexGrid1.set_TextMatrix(I, 0, Format(Bdt, "dd/MM/yyyy"))
                            qstr = "select * from party where pcode=" & rsDebit.Fields("pcode").Value
                            rsPartyName = New ADODB.Recordset
                            rsPartyName.Open(qstr, cn, 3, -1, -1)
                            Form11.MSHFlexGrid1.set_TextMatrix(I, 1, "To - " & LTrim(RTrim(rsPartyName.Fields("pname").Value)) & " ( " & Format((rsDebit.Fields("gross").Value), "#########0.00") & " )")
                            Form11.MSHFlexGrid1.set_TextMatrix(I, 2, "DBT - " & LTrim(RTrim(rsDebit.Fields("creditno").Value)))
                            ' The credit column shows the magnitude: Amt = 40 or -40 both print
                            ' "40.00" and add 40 to tot2, while tot1 moves by the signed amount.
                            If Amt > 0 Then
                                Form11.MSHFlexGrid1.set_TextMatrix(I, 4, Format(Amt, "########0.00"))
                                tot2 = tot2 + Amt
                            Else
                                Form11.MSHFlexGrid1.set_TextMatrix(I, 4, Format((Amt * -1), "########0.00"))
                                tot2 = tot2 + (Amt * -1)
                            End If
                            Form11.MSHFlexGrid1.set_TextMatrix(I, 3, "")
                            ' A debit note lowers the running balance by its signed total.
                            tot1 = tot1 - Amt
                            If tot1 > 0 Then
                                Form11.MSHFlexGrid1.set_TextMatrix(I, 5, Format(tot1, "########0.00") & " Dr.")
                            Else
                                Form11.MSHFlexGrid1.set_TextMatrix(I, 5, Format((tot1 * (-1)), "########0.00") & " Cr.")
                            End If
                            Form11.MSHFlexGrid1.set_TextMatrix(I, 6, rsDebit.Fields("remarks").Value)
                            I = I + 1
                            If IsNothing(rsPartyName) = False Then
                                If rsPartyName.State = 1 Then rsPartyName.Close() : rsPDTL = Nothing
                            End If
                        End If
                        If IsNothing(rsPDTL) = False Then
                            If rsPDTL.State = 1 Then rsPDTL.Close() : rsPDTL = Nothing
                        End If
                    End If
                    rsDebit.MoveNext()
                Loop
                ' Account entries: j1 = 1 money, 2 journal, 3 voucher, 4 footer and 5 mjournal.
                ' Each entry posts its own dramount or cramount.
                rs = New ADODB.Recordset
                detailtable = " " : Rptmenuname = " " : MainTable = " "
                j1 = 1
                Do
                    If j1 = 1 Then
                        rs = rsMoneyDetail
                        ' The master table is rewound so rsSearchKey points at its first record
                        ' when the mode of payment is read below.
                        If rsMoney.State = 1 Then If rsMoney.RecordCount > 0 Then rsMoney.MoveFirst()
                        ' rsSearchKey and rsMoney name the same object, so moving or closing one
                        ' affects the other.
                        rsSearchKey = rsMoney
                        detailtable = "moneydetail"
                        MainTable = "Money"
                        Rptmenuname = "MRT-"
                    ElseIf j1 = 2 Then
                        rs = rsJournalDetail
                        If rsJournal.State = 1 Then If rsJournal.RecordCount > 0 Then rsJournal.MoveFirst()
                        rsSearchKey = rsJournal
                        detailtable = "journaldetail"
                        MainTable = "Journal"
                        Rptmenuname = "JRL-"
                    ElseIf j1 = 3 Then
                        rs = rsVoucherDetail
                        If rsVoucher.State = 1 Then If rsVoucher.RecordCount > 0 Then rsVoucher.MoveFirst()
                        rsSearchKey = rsVoucher
                        detailtable = "voucherdetail"
                        MainTable = "Voucher"
                        Rptmenuname = "VHR-"
                    ElseIf j1 = 4 Then
                        rs = rsFooterDetail
                        ' Closing rsSearchKey closes whichever master recordset it last referred
                        ' to, because both names point at one object.
                        If rsSearchKey.State = 1 Then rsSearchKey.Close()
                        detailtable = "footerdetail"
                        MainTable = ""
                        Rptmenuname = ""
                    ElseIf j1 = 5 Then
                        rs = rsMJournalDetail
                        If rsSearchKey.State = 1 Then rsSearchKey.Close()
                        detailtable = "mjournaldetail"
                        ' Narration for mjournal lines is read from the mjournal table, while
                        ' footer lines, with an empty MainTable, use their own remarks.
                        MainTable = "Mjournal"
                        Rptmenuname = ""
                    End If

                    If rs.State = 1 Then
                        If rs.RecordCount > 0 Then rs.MoveFirst()
                        Do While rs.EOF <> True
                            ' Only this party's own lines on the current date are printed. The
                            ' other lines loaded with each document serve only as contra names.
                            If CDate(rs.Fields("mdate").Value) = Bdt Then
                                If rs.Fields("pcode").Value = mcount Then
                                    Form11.MSHFlexGrid1.Rows = Form11.MSHFlexGrid1.Rows + 1
                                    Form11.MSHFlexGrid1.set_TextMatrix(I, 0, Format(Bdt, "dd/MM/yyyy"))
                                    ' Footer references use the line's type field as the prefix,
                                    ' for example "JV-12", while the other sources use the fixed
                                    ' prefixes set above.
                                    If j1 <> 4 Then

                                        Form11.MSHFlexGrid1.set_TextMatrix(I, 2, Rptmenuname & LTrim(rs.Fields("mno").Value)) ''mno
                                    Else
                                        Form11.MSHFlexGrid1.set_TextMatrix(I, 2, rs.Fields("type").Value & "-" & LTrim(rs.Fields("mno").Value)) ''mno

                                    End If
                                    ' Holds the document number used to find the contra line. It
                                    ' was named for narration but stores mno.
                                    vNarration = LTrim(rs.Fields("mno").Value)  ''07.03.2019   '01.06.2019
                                    ' For a DR line, the first CR line of the same document names
                                    ' the contra party.
                                    If UCase(rs.Fields("acctype").Value) = "DR" Then
                                        If j1 <> 4 Then

                                            rsMulti = New ADODB.Recordset
                                            rsMulti.Open("select " & detailtable & ".pcode,party.pname as p2str from  " & detailtable &
                                            " inner join party on " & detailtable & ".pcode = party.pcode where mno ='" &
                                            Replace(LTrim(vNarration), "'", "''") & "' and ucase(acctype) = 'CR' order by autoinc ", cn, 3, -1, -1)
                                        Else
                                            ' Footer lines join on partycode and look up the same
                                            ' side as the current line, the reverse of the other
                                            ' four sources.
                                            rsMulti = New ADODB.Recordset
                                            rsMulti.Open("select " & detailtable & ".partycode,party.pname as p2str from  " & detailtable &
                                            " inner join party on " & detailtable & ".partycode = party.pcode where mno ='" &
                                            Replace(LTrim(vNarration), "'", "''") & "' and ucase(acctype) = 'DR' order by autoinc ", cn, 3, -1, -1)

                                        End If
                                        ' Only the first matching contra line is shown. With
                                        ' several contra lines, the others are not named.
                                        Form11.MSHFlexGrid1.set_TextMatrix(I, 1, "To " & rsMulti.Fields("p2str").Value)
                                        Form11.MSHFlexGrid1.set_TextMatrix(I, 4, "")  ''07.06.2019
                                        ' A DR entry adds dramount to the debit total and to the
                                        ' running balance.
                                        tot3 = tot3 + rs.Fields("dramount").Value
                                        Form11.MSHFlexGrid1.set_TextMatrix(I, 3, Format(rs.Fields("dramount").Value, "########0.00"))
                                        tot1 = tot1 + rs.Fields("dramount").Value
                                    ElseIf UCase(rs.Fields("acctype").Value) = "CR" Then
                                        If j1 <> 4 Then

                                            rsMulti = New ADODB.Recordset
                                            rsMulti.Open("select " & detailtable & ".pcode,party.pname as p2str from  " & detailtable & " inner join party on " & detailtable &
                                           ".pcode = party.pcode where mno ='" & Replace(LTrim(vNarration), "'", "''") & "' and ucase(acctype) = 'DR' order by autoinc ", cn, 3, -1, -1)
                                        Else
                                            rsMulti = New ADODB.Recordset
                                            rsMulti.Open("select " & detailtable & ".partycode,party.pname as p2str from  " & detailtable & " inner join party on " & detailtable &
                                           ".partycode = party.pcode where mno ='" & Replace(LTrim(vNarration), "'", "''") & "' and ucase(acctype) = 'CR' order by autoinc ", cn, 3, -1, -1)

                                        End If
                                        ' For a CR line, the contra name comes from the first DR
                                        ' line of the same document.
                                        Form11.MSHFlexGrid1.set_TextMatrix(I, 1, "By " & rsMulti.Fields("p2str").Value)
                                        Form11.MSHFlexGrid1.set_TextMatrix(I, 4, Format(rs.Fields("cramount").Value, "########0.00"))
                                        ' A CR entry adds cramount to the credit total and lowers
                                        ' the running balance.
                                        tot2 = tot2 + rs.Fields("cramount").Value
                                        ''******07.06.2019
                                        Form11.MSHFlexGrid1.set_TextMatrix(I, 3, "")
                                        ''*****
                                        tot1 = tot1 - rs.Fields("cramount").Value
                                        If rsMulti.State = 1 Then rsMulti.Close()
                                    End If

                                    ' Running balance after this entry, shown as Dr when positive
                                    ' and as a positive Cr figure otherwise.
                                    If tot1 > 0 Then
                                        Form11.MSHFlexGrid1.set_TextMatrix(I, 5, Format(tot1, "########0.00") & " Dr.")
                                    Else
                                        Form11.MSHFlexGrid1.set_TextMatrix(I, 5, Format((tot1 * (-1)), "########0.00") & " Cr.")
                                    End If
                                    ' Money, journal, voucher and mjournal rows take their
                                    ' narration from the master record with the same mno.
                                    If j1 <> 4 Then

                                        rsNarration = New ADODB.Recordset
                                        rsNarration.Open("select " & MainTable & ".* from  " & MainTable &
                                                         " where mno='" & Replace(LTrim(rs.Fields("mno").Value), "'", "''") & "'", cn, 3, -1, -1)

                                        If rsNarration.RecordCount > 0 Then
                                            Form11.MSHFlexGrid1.set_TextMatrix(I, 6, rsNarration.Fields("narration").Value)

                                            ' The mode of payment is read from rsSearchKey's
                                            ' current record, the first record after the rewind,
                                            ' and not from the narration record. Any value other
                                            ' than "C" adds the payment details.
                                            If rsSearchKey.Fields("mop").Value <> "C" Then

                                                ' Column 8 gets the payment number and date, paying
                                                ' party, bank and clearing date, with both dates
                                                ' formatted dd/MM/yy.
                                                Form11.MSHFlexGrid1.set_TextMatrix(I, 8, "No. " & LTrim(RTrim(rsNarration.Fields(
                                                                                   "mopno").Value)) & " Dt." & Format(rsNarration.Fields("mopdate").Value, "dd/MM/yy") & ", " &
                                                LTrim(RTrim(rsNarration.Fields("moppay").Value)) & ", " & LTrim(RTrim(rsNarration.Fields("mopbank").Value)) & " C. Dt." & Format(rsNarration.Fields("cleardate").Value, "dd/MM/yy"))
                                            End If

                                        End If
                                        If rsNarration.State = 1 Then rsNarration.Close()
                                    Else
                                        ' Footer rows have no master table, so the line's own
                                        ' remarks are shown instead.
                                        Form11.MSHFlexGrid1.set_TextMatrix(I, 6, rs.Fields("remarks").Value)
                                    End If

                                    ' The row advance and the clbl reset apply only to lines that
                                    ' belong to this party and this date.
                                    I = I + 1
                                    clbl = 0

                                End If
                            End If
                            rs.MoveNext()
                        Loop
                    End If
                    j1 = j1 + 1
                Loop While j1 <= 5
                ' The party's annual interest rate, taken as a percentage, is read into qtyfree.
                qtyfree = rsParty.Fields("interestrate").Value


                ' The rate, daily interest and balance with interest are written onto the last row
                ' written so far, which may be a transaction row from an earlier date or the
                ' opening balance row.
                Form11.MSHFlexGrid1.set_TextMatrix(I - 1, 7, rsParty.Fields("interestrate").Value)

                ' One day's simple interest on the current balance is added to the interest
                ' carried since the last posting. tot1 = 36500 at 12 gives 36500 * 12 / 36500 =
                ' 12.00, and two dates with no posting in between give 24.00.
                clbl = clbl + (tot1 * qtyfree / (100 * 365))
                ' Keeps a total of each date's interest figure across all parties.
                AmtDR = AmtDR + clbl
                If clbl > 0 Then
                    Form11.MSHFlexGrid1.set_TextMatrix(I - 1, 8, Format(clbl, "######0.00") & "Dr")
                Else  ''30/12/2018
                    Form11.MSHFlexGrid1.set_TextMatrix(I - 1, 8, Format(clbl, "######0.00") & "Cr")
                End If
                ' Column 9 shows the balance plus interest: tot1 = 1000 with clbl = 2 prints
                ' "1002.00Dr".
                If tot1 > 0 Then
                    Form11.MSHFlexGrid1.set_TextMatrix(I - 1, 9, Format(tot1 + clbl, "######0.00") & "Dr")
                Else  ''30/12/2018
                    Form11.MSHFlexGrid1.set_TextMatrix(I - 1, 9, Format((tot1 + clbl) * (-1), "######0.00") & "Cr")
                End If

                ' Move to the next calendar day. The loop ends once Bdt passes cdt2.
                Bdt = Bdt.AddDays(1)

            Loop
            ' Closing row: name cell, debit total, credit total and balance cell are all
            ' highlighted yellow.
            Form11.MSHFlexGrid1.Rows = Form11.MSHFlexGrid1.Rows + 1
            Form11.MSHFlexGrid1.Row = I
            Form11.MSHFlexGrid1.Col = 1
            Form11.MSHFlexGrid1.CellBackColor = Color.Yellow
            ' cdt2 is turned into text by the default Date-to-String conversion, so its format
            ' follows the current culture.
            Form11.MSHFlexGrid1.set_TextMatrix(I, 1, "Cl. Bal. As on : " & cdt2)
            Form11.MSHFlexGrid1.Row = I
            Form11.MSHFlexGrid1.Col = 4
            Form11.MSHFlexGrid1.CellBackColor = Color.Yellow
            ' Column 4 holds the party's total credits and column 3 its total debits for the
            ' period.
            Form11.MSHFlexGrid1.set_TextMatrix(I, 4, Format(tot2, "########0.00"))
            Form11.MSHFlexGrid1.Row = I
            Form11.MSHFlexGrid1.Col = 3
            Form11.MSHFlexGrid1.CellBackColor = Color.Yellow
            Form11.MSHFlexGrid1.set_TextMatrix(I, 3, Format(tot3, "########0.00"))
            Form11.MSHFlexGrid1.Row = I
            Form11.MSHFlexGrid1.Col = 5
            Form11.MSHFlexGrid1.CellBackColor = Color.Yellow

            ' As with the opening row, a zero closing balance prints as "0.00 Dr.".
            If tot1 >= 0 Then
                Form11.MSHFlexGrid1.set_TextMatrix(I, 5, Format(tot1, "########0.00") & " Dr.")
            Else
                Form11.MSHFlexGrid1.set_TextMatrix(I, 5, Format(tot1 * (-1), "########0.00") & " Cr.")
            End If

            ' Per-party recordsets are closed and released here. Each is opened again as a new
            ' object for the next party.
            If IsNothing(rsSale) = False Then
                If rsSale.State = 1 Then rsSale.Close() : rsSale = Nothing
            End If
            If IsNothing(rsWholeSale) = False Then
                If rsWholeSale.State = 1 Then rsWholeSale.Close() : rsWholeSale = Nothing
            End If
            If IsNothing(rsTransferOut) = False Then
                If rsTransferOut.State = 1 Then rsTransferOut.Close() : rsTransferOut = Nothing
            End If
            If IsNothing(rsPurchase) = False Then
                If rsPurchase.State = 1 Then rsPurchase.Close() : rsPurchase = Nothing
            End If
            If IsNothing(rsTransferIn) = False Then
                If rsTransferIn.State = 1 Then rsTransferIn.Close() : rsTransferIn = Nothing
            End If
            If IsNothing(rsCredit) = False Then
                If rsCredit.State = 1 Then rsCredit.Close() : rsCredit = Nothing
            End If
            If IsNothing(rsDebit) = False Then
                If rsDebit.State = 1 Then rsDebit.Close() : rsDebit = Nothing
            End If
            If IsNothing(rsMoneyDetail) = False Then
                If rsMoneyDetail.State = 1 Then rsMoneyDetail.Close() : rsMoneyDetail = Nothing
            End If
            If IsNothing(rsVoucherDetail) = False Then
                If rsVoucherDetail.State = 1 Then rsVoucherDetail.Close() : rsVoucherDetail = Nothing
            End If
            If IsNothing(rsJournalDetail) = False Then
                If rsJournalDetail.State = 1 Then rsJournalDetail.Close() : rsJournalDetail = Nothing
            End If
            If IsNothing(rsFooterDetail) = False Then
                If rsFooterDetail.State = 1 Then rsFooterDetail.Close() : rsFooterDetail = Nothing
            End If
            If IsNothing(rsMJournalDetail) = False Then
                If rsMJournalDetail.State = 1 Then rsMJournalDetail.Close() : rsMJournalDetail = Nothing
            End If
            ' The extra increment leaves one spare row between one party's closing row and the
            ' next party's name row.
            rsParty.MoveNext()
            I = I + 1
        Loop
        ' The shared connection is closed only after every party has been written.
        If cn.State = 1 Then cn.Close() : cn = Nothing

        ' The returned row is the same value left in the caller's I.
        GroupV2Ledger = I
        ' The form caption and the first 200 characters of Label3's text are passed to
        ' WriteUserlog with the connection string and operator.
        WriteUserlog(Form11.Text, Mid(Form11.Label3.Text, 1, 200), constring, LoginOperator, "", "", "", "", Nothing, 1, 0)
    End Function
End Module
