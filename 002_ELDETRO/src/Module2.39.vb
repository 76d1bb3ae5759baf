' Builds a ledger report for one party in a flex grid on the passed form, covering the range cdt1
' to cdt2. V4Ledger loads the party and takes an opening balance from ReturnDiscountBalance. It
' then opens one recordset per source table, each filtered to the range: purchases, transfers in
' and out, sales, wholesale, credit and debit notes, money, journal, voucher, footer and mjournal
' lines. Next it walks the range one day at a time. For each day it scans the sources in a fixed
' order and appends one grid row per matching entry, carrying a running balance and separate debit
' and credit totals. A totals row and a user-log entry finish the report. The range, the
' connection G_Con and Mytable1000 are read from module-level state and not passed in.
Imports ADODB
Partial Module Module2

    ''' <summary>
    ''' myform is late-bound, so it must expose Show, Text, Label3 and MSHFlexGrid1 at run time. PC
    ''' is the party code whose ledger is built; although it is passed ByRef, it is only read here.
    ''' </summary>
    Public Sub V4Ledger(ByVal myform As Object, ByRef PC As Integer)
        ' With this in force, any statement that raises a run-time error is skipped and the next
        ' one runs. A failed query or a missing field does not stop the report; only the State and
        ' RecordCount checks below decide what is read.
        On Error Resume Next
        Dim Dg As String = String.Empty
        Dim rs1 As New ADODB.Recordset
        Dim rs2 As New ADODB.Recordset
        Dim Qry As String = String.Empty
        Dim Msg As Object
        Dim i, j, K, P, l, NC, Acc As Integer
        Dim v, m, X, Y, Z, G, H, NoOfPur As Integer
        Dim bil As String = String.Empty
        Dim Obal As Double
        Dim voucheraccount As String = String.Empty
        Dim coloumnString As String = String.Empty
        Dim rs3 As New ADODB.Recordset
        Dim rs4 As New ADODB.Recordset
        Dim rs5 As New ADODB.Recordset
        Dim rs6 As New ADODB.Recordset
        Dim rs7 As New ADODB.Recordset
        Dim rs8 As New ADODB.Recordset
        Dim rs9 As New ADODB.Recordset
        Dim rs10 As New ADODB.Recordset
        Dim rs11 As New ADODB.Recordset
        Dim rs12 As New ADODB.Recordset
        Dim fieldname2 As String = String.Empty
        Dim fieldname3 As String = String.Empty
        Dim AM As Double
        Dim rs13 As New ADODB.Recordset
        Dim rs14 As New ADODB.Recordset
        Dim rs15 As New ADODB.Recordset
        Dim rs16 As New ADODB.Recordset
        Dim rs17 As New ADODB.Recordset
        Dim rs18 As New ADODB.Recordset
        Dim rs19 As New ADODB.Recordset
        Dim rs20 As New ADODB.Recordset
        Dim rs21 As New ADODB.Recordset
        Dim rs22 As New ADODB.Recordset
        If rs16.State = 1 Then rs16.Close()
        rs16 = Nothing
        rs16 = New ADODB.Recordset
        Qry = "select * from party"
        ' Cursor type 3 is a static cursor, which is what lets the RecordCount checks below report
        ' the real row count. Lock type -1 leaves locking unspecified. rs17, rs18 and rs15 are
        ' cloned later as rs31 in the money/journal/voucher pass, and rs22 supplies the transfer
        ' number prefixes from its current row.
        rs16.Open(Qry, G_Con, 3, -1)
        If rs17.State = 1 Then rs17.Close()
        rs17 = Nothing
        rs17 = New ADODB.Recordset
        Qry = "select * from [money]"
        rs17.Open(Qry, G_Con, 3, -1)
        If rs18.State = 1 Then rs18.Close()
        rs18 = Nothing
        rs18 = New ADODB.Recordset
        Qry = "select * from voucher"
        rs18.Open(Qry, G_Con, 3, -1)
        If rs15.State = 1 Then rs15.Close()
        rs15 = Nothing
        rs15 = New ADODB.Recordset
        Qry = "select * from journal"
        rs15.Open(Qry, G_Con, 3, -1)
        If rs22.State = 1 Then rs22.Close()
        rs22 = Nothing
        rs22 = New ADODB.Recordset
        Qry = "select * from parameter"
        rs22.Open(Qry, G_Con, 3, -1)
        Dim Tbil As String = String.Empty
        Dim Agsum, Amtsum As Double
        Agsum = 0
        Amtsum = 0
        Dim rs23 As New ADODB.Recordset
        Dim rs24 As New ADODB.Recordset
        Dim rs25 As New ADODB.Recordset
        Dim StrDate As Date
        Dim rs31 As New ADODB.Recordset


        ' Reopens the party set for PC alone to get the report title name. rs16 is reused later
        ' for a per-row party name lookup.
        If rs16.State = 1 Then rs16.Close()
        rs16 = Nothing
        rs16 = New ADODB.Recordset
        Qry = "select * from party where pcode=" & PC
        rs16.Open(Qry, G_Con, 3, -1)
        ' An unknown party code ends the procedure before the form is shown or the grid is
        ' touched.
        If rs16.RecordCount > 0 Then
            Dg = rs16.Fields("pname").Value
            Acc = rs16.Fields("accounttype").Value
        Else
            MsgBox("party Not Found")

            Exit Sub
        End If
        ' The opening-balance period starts at yearfrom from Mytable1000 and ends the day before
        ' cdt1, so Obal is the balance brought forward into the range.
        StrDate = Mytable1000.Fields("yearfrom").Value

        ' From here on, Obal is the running balance: each ledger row adds its debit to it or
        ' subtracts its credit from it.
        Obal = ReturnDiscountBalance(PC, StrDate, cdt1.AddDays(-1), Nothing, Nothing)
        myform.Show()
        ' Dropping the structure and all rows clears any ledger left from an earlier call before
        ' the new layout is set.
        myform.MSHFlexGrid1.ClearStructure()
        myform.MSHFlexGrid1.Rows = 0


        NC = 0

        If rs25.State = 1 Then rs25.Close()
        rs25 = Nothing
        rs25 = New ADODB.Recordset
        ' Mid reads the string form of cdt1 and cdt2, taking characters 1-2, 4-5 and 7-10 as day,
        ' month and year. This assumes a dd/MM/yyyy form and reorders it into the month-first
        ' #MM-dd-yyyy# literal the SQL text uses. The range is inclusive at both ends.
        rs25.Open("select sale.* from  sale where invdate between #" & Mid(cdt1, 4, 2) & "-" & Mid(cdt1, 1, 2) & "-" & Mid(cdt1, 7, 4) & "# and #" & Mid(cdt2, 4, 2) & "-" & Mid(cdt2, 1, 2) & "-" & Mid(cdt2, 7, 4) & "# order by [invdate],autoinc", G_Con, 3, -1)
        ' Each range query is followed by a loop that counts its rows, then a rewind to the first
        ' record so the set is ready for scanning.
        If rs25.RecordCount > 0 Then
            rs25.MoveFirst()
            Do While rs25.EOF = False
                NC = NC + 1
                rs25.MoveNext()
            Loop
        End If
        If rs25.RecordCount > 0 Then
            rs25.MoveFirst()
        End If
        If rs13.State = 1 Then rs13.Close()
        rs13 = Nothing
        rs13 = New ADODB.Recordset
        ' val(sno) sorts the purchase numbers numerically, so 9 comes before 10 rather than after
        ' it as text.
        rs13.Open("select purchase.* from  purchase where sdate between #" & Mid(cdt1, 4, 2) & "-" & Mid(cdt1, 1, 2) & "-" & Mid(cdt1, 7, 4) & "# and #" & Mid(cdt2, 4, 2) & "-" & Mid(cdt2, 1, 2) & "-" & Mid(cdt2, 7, 4) & "# order by [sdate],val(sno)", G_Con, 3, -1)
        If rs13.RecordCount > 0 Then
            rs13.MoveFirst()
            Do While rs13.EOF = False
                NoOfPur = NoOfPur + 1
                rs13.MoveNext()
            Loop
        End If
        If rs13.RecordCount > 0 Then
            rs13.MoveFirst()
        End If
        NC = 0
        If rs21.State = 1 Then rs21.Close()
        rs21 = Nothing
        rs21 = New ADODB.Recordset
        rs21.Open("select wholesale.* from  wholesale where invdate between #" & Mid(cdt1, 4, 2) & "-" & Mid(cdt1, 1, 2) & "-" & Mid(cdt1, 7, 4) & "# and #" & Mid(cdt2, 4, 2) & "-" & Mid(cdt2, 1, 2) & "-" & Mid(cdt2, 7, 4) & "# order by [invdate],[invno]", G_Con, 3, -1)
        If rs21.RecordCount > 0 Then
            rs21.MoveFirst()
            Do While rs21.EOF = False
                NC = NC + 1
                rs21.MoveNext()
            Loop
        End If
        If rs21.RecordCount > 0 Then
            rs21.MoveFirst()
        End If
        K = 0
        If rs20.State = 1 Then rs20.Close()
        rs20 = Nothing
        rs20 = New ADODB.Recordset
        ' Only transfers flagged postinginaccount are read; the transfer-in, credit and debit
        ' queries below apply the same filter.
        rs20.Open("select transferout.* from  transferout where invdate between #" & Mid(cdt1, 4, 2) & "-" & Mid(cdt1, 1, 2) & "-" & Mid(cdt1, 7, 4) & "# and #" & Mid(cdt2, 4, 2) & "-" & Mid(cdt2, 1, 2) & "-" & Mid(cdt2, 7, 4) & "# and postinginaccount = true Order by [invdate],autoinc", G_Con, 3, -1)
        If rs20.RecordCount > 0 Then
            rs20.MoveFirst()
            Do While rs20.EOF = False
                NC = NC + 1
                rs20.MoveNext()
            Loop
        End If
        If rs20.RecordCount > 0 Then
            rs20.MoveFirst()
        End If
        P = 0
        If rs19.State = 1 Then rs19.Close()
        rs19 = Nothing
        rs19 = New ADODB.Recordset
        rs19.Open("select transferin.* from  transferin where sdate between #" & Mid(cdt1, 4, 2) & "-" & Mid(cdt1, 1, 2) & "-" & Mid(cdt1, 7, 4) & "# and #" & Mid(cdt2, 4, 2) & "-" & Mid(cdt2, 1, 2) & "-" & Mid(cdt2, 7, 4) & "# and postinginaccount = true Order by [sdate],val(sno)", G_Con, 3, -1)
        If rs19.RecordCount > 0 Then
            rs19.MoveFirst()
            Do While rs19.EOF = False
                P = P + 1
                rs19.MoveNext()
            Loop
        End If
        If rs19.RecordCount > 0 Then
            rs19.MoveFirst()
        End If
        X = 0
        If rs14.State = 1 Then rs14.Close()
        rs14 = Nothing
        rs14 = New ADODB.Recordset
        rs14.Open("select credit.* from  credit where creditdate between #" & Mid(cdt1, 4, 2) & "-" & Mid(cdt1, 1, 2) & "-" & Mid(cdt1, 7, 4) & "# and #" & Mid(cdt2, 4, 2) & "-" & Mid(cdt2, 1, 2) & "-" & Mid(cdt2, 7, 4) & "# and postinginaccount = true order by [creditdate],val(creditno)", G_Con, 3, -1)
        If rs14.RecordCount > 0 Then
            rs14.MoveFirst()
            Do While rs14.EOF = False
                X = X + 1
                rs14.MoveNext()
            Loop
        End If
        If rs14.RecordCount > 0 Then
            rs14.MoveFirst()
        End If
        Y = 0
        If rs6.State = 1 Then rs6.Close()
        rs6 = Nothing
        rs6 = New ADODB.Recordset
        rs6.Open("select debit.* from  debit where creditdate between #" & Mid(cdt1, 4, 2) & "-" & Mid(cdt1, 1, 2) & "-" & Mid(cdt1, 7, 4) & "# and #" & Mid(cdt2, 4, 2) & "-" & Mid(cdt2, 1, 2) & "-" & Mid(cdt2, 7, 4) & "# and postinginaccount = true order by [creditdate],val(creditno)", G_Con, 3, -1)
        If rs6.RecordCount > 0 Then
            rs6.MoveFirst()
            Do While rs6.EOF = False
                Y = Y + 1
                rs6.MoveNext()
            Loop
        End If
        If rs6.RecordCount > 0 Then
            rs6.MoveFirst()
        End If
        Z = 0
        If rs1.State = 1 Then rs1.Close()
        rs1 = Nothing
        rs1 = New ADODB.Recordset
        ' Money lines are filtered directly by PC, because each moneydetail row carries its own
        ' party code.
        rs1.Open("select moneydetail.* from  moneydetail where mdate between #" & Mid(cdt1, 4, 2) & "-" & Mid(cdt1, 1, 2) & "-" & Mid(cdt1, 7, 4) & "# and #" & Mid(cdt2, 4, 2) & "-" & Mid(cdt2, 1, 2) & "-" & Mid(cdt2, 7, 4) & "# and pcode = " & LTrim(Str(PC)) & " order by [mdate],val(mno)", G_Con, 3, -1)
        If rs1.RecordCount > 0 Then
            rs1.MoveFirst()
            Do While rs1.EOF = False
                Z = Z + 1
                rs1.MoveNext()
            Loop
        End If
        G = 0
        If rs23.State = 1 Then rs23.Close()
        rs23 = Nothing
        rs23 = New ADODB.Recordset
        ' The inner subquery finds voucher numbers with at least one line for PC; the middle one
        ' keeps those dated in range. The outer select then returns every line of those vouchers,
        ' including other parties' lines, which the day loop filters back to PC.
        rs23.Open("select voucherdetail.* from  voucherdetail where mno in (select voucher.mno from  voucher where mno in (select voucherdetail.mno from  voucherdetail where pcode = " & LTrim(Str(PC)) & ") and  mdate between #" & Mid(cdt1, 4, 2) & "-" & Mid(cdt1, 1, 2) & "-" & Mid(cdt1, 7, 4) & "# and #" & Mid(cdt2, 4, 2) & "-" & Mid(cdt2, 1, 2) & "-" & Mid(cdt2, 7, 4) & "#) order by [mdate],val(mno)", G_Con, 3, -1)
        If rs23.RecordCount > 0 Then
            rs23.MoveFirst()
            Do While rs23.EOF = False
                G = G + 1
                rs23.MoveNext()
            Loop
        End If
        H = 0
        If rs3.State = 1 Then rs3.Close()
        rs3 = Nothing
        rs3 = New ADODB.Recordset
        ' Same three-level shape as the voucher query; its rows are also counted into G.
        rs3.Open("select journaldetail.* from  journaldetail where mno in (select journal.mno from  journal where mno in (select journaldetail.mno from  journaldetail where pcode = " & LTrim(Str(PC)) & ") and  mdate between #" & Mid(cdt1, 4, 2) & "-" & Mid(cdt1, 1, 2) & "-" & Mid(cdt1, 7, 4) & "# and #" & Mid(cdt2, 4, 2) & "-" & Mid(cdt2, 1, 2) & "-" & Mid(cdt2, 7, 4) & "#) order by [mdate],val(mno)", G_Con, 3, -1)
        If rs3.RecordCount > 0 Then
            rs3.MoveFirst()
            Do While rs3.EOF = False
                G = G + 1
                rs3.MoveNext()
            Loop
        End If

        If rs11.State = 1 Then rs11.Close()
        rs11 = Nothing
        rs11 = New ADODB.Recordset
        ' Footer lines are selected by voucher number where some footerdetail line has PC and a
        ' date in range. The date is tested on footerdetail itself because no header table is
        ' joined.
        rs11.Open("select footerdetail.* from  footerdetail where mno in (select footerdetail.mno from  footerdetail where pcode = " & LTrim(Str(PC)) & " and  mdate between #" & Mid(cdt1, 4, 2) & "-" & Mid(cdt1, 1, 2) & "-" & Mid(cdt1, 7, 4) & "# and #" & Mid(cdt2, 4, 2) & "-" & Mid(cdt2, 1, 2) & "-" & Mid(cdt2, 7, 4) & "#) order by [mdate],val(mno)", G_Con, 3, -1)
        If rs11.RecordCount > 0 Then
            rs11.MoveFirst()
        End If
        If rs24.State = 1 Then rs24.Close()
        rs24 = Nothing
        rs24 = New ADODB.Recordset
        ' Same shape as the voucher and journal queries, applied to the mjournal tables.
        rs24.Open("select mjournaldetail.* from  mjournaldetail where mno in (select mjournal.mno from  mjournal where mno in (select mjournaldetail.mno from  mjournaldetail where pcode = " & LTrim(Str(PC)) & ") and  mdate between #" & Mid(cdt1, 4, 2) & "-" & Mid(cdt1, 1, 2) & "-" & Mid(cdt1, 7, 4) & "# and #" & Mid(cdt2, 4, 2) & "-" & Mid(cdt2, 1, 2) & "-" & Mid(cdt2, 7, 4) & "#) order by [mdate],val(mno)", G_Con, 3, -1)
        If rs24.RecordCount > 0 Then
            rs24.MoveFirst()
        End If

        l = 7

        ' Row 0 holds headings, row 1 the opening balance, and row 2 is the first entry. Each
        ' entry grows Rows by one before writing at j, so one spare row always stays beyond the
        ' last entry.
        myform.MSHFlexGrid1.Rows = 3
        myform.MSHFlexGrid1.set_Cols(l)
        myform.MSHFlexGrid1.FixedCols = 0
        myform.MSHFlexGrid1.FixedRows = 1
        myform.Text = "LEDGER"
        myform.Label3.Text = "LEDGER -  " & LTrim(RTrim(Dg)) & " From: " & Format(cdt1, "long date") & Space(5) & " To: " & Format(cdt2, "long date")

        ' Heading is filled from index 1, so the loop writes Heading(v+1) into column v for v from
        ' 0 to 6.
        Dim Heading(7) As String
        Heading(1) = "Date"
        Heading(2) = "Particulars"
        Heading(3) = "No."
        Heading(4) = "Debit Amt."
        Heading(5) = "Credit Amt."
        Heading(6) = "Balance"
        Heading(7) = "Narration"
        v = 0
        Do Until v > 6
            myform.MSHFlexGrid1.set_ColWidth(v, 1500)
            myform.MSHFlexGrid1.set_TextMatrix(0, v, Heading(v + 1))
            v = v + 1
        Loop
        ' Alignment 1 is left-centre and 7 is right-centre, which right-aligns only the debit,
        ' credit and balance columns.
        myform.MSHFlexGrid1.set_ColAlignment(0, 1)
        myform.MSHFlexGrid1.set_ColAlignment(1, 1)
        myform.MSHFlexGrid1.set_ColAlignment(2, 1)
        myform.MSHFlexGrid1.set_ColAlignment(3, 7)
        myform.MSHFlexGrid1.set_ColAlignment(4, 7)
        myform.MSHFlexGrid1.set_ColAlignment(5, 7)
        myform.MSHFlexGrid1.set_ColAlignment(6, 1)
        ' These widths override the uniform 1500 set in the heading loop.
        myform.MSHFlexGrid1.set_ColWidth(0, 1500)
        myform.MSHFlexGrid1.set_ColWidth(1, 3500)
        myform.MSHFlexGrid1.set_ColWidth(2, 1500)
        myform.MSHFlexGrid1.set_ColWidth(3, 1500)
        myform.MSHFlexGrid1.set_ColWidth(4, 1500)
        myform.MSHFlexGrid1.set_ColWidth(5, 2000)
        myform.MSHFlexGrid1.set_ColWidth(6, 3000)
        Dim DDt As Date
        DDt = cdt1
        m = 0
        myform.MSHFlexGrid1.set_TextMatrix(1, 1, "Op. Bal. :")
        ' A positive balance is shown as Dr. and a negative one as its magnitude with Cr. A zero
        ' opening balance leaves the cell empty.
        If Obal > 0 Then
            myform.MSHFlexGrid1.set_TextMatrix(1, 5, Format(Obal, "########0.00") & " " & "Dr.")
        ElseIf Obal < 0 Then
            myform.MSHFlexGrid1.set_TextMatrix(1, 5, Format(Obal * -1, "########0.00") & " " & "Cr.")
        End If
        ' j is the next grid row to write; it advances only after an entry has been written.
        j = 2
        ' Each day rescans every source set from its first record. Over a 30-day range, each
        ' recordset is walked 30 times, and the rows within a day keep the source order below.
        Do While DDt <= cdt2


            If rs16.RecordCount > 0 Then
                rs16.MoveFirst()
            End If

            If rs12.State = 1 Then rs12.Close()
            bil = " "
            fieldname3 = " "
            ' First pass, purchase side: i = 1 reads purchases with prefix PUR-, and i = 2 reads
            ' transfers in with a prefix from the parameter table.
            For i = 1 To 2
                If i = 1 Then
                    ' Clone gives rs12 its own cursor over the same records, so moving or closing
                    ' rs12 leaves rs13 and rs19 where they were.
                    rs12 = rs13.Clone(LockTypeEnum.adLockUnspecified)
                    bil = "purchasedetail"
                    fieldname3 = "PUR-"
                ElseIf i = 2 Then
                    rs12 = rs19.Clone(LockTypeEnum.adLockUnspecified)
                    bil = "transferindetail"
                    fieldname3 = rs22.Fields("tinreportword").Value + "-"
                End If
                If rs12.State = 1 Then
                    If rs12.RecordCount > 0 Then
                        rs12.MoveFirst()
                    End If
                    Do While rs12.EOF = False


                        If CDate(rs12.Fields("sdate").Value) = DDt Then

                            ' fieldname2 is assigned only when PC equals 9, so in that case the
                            ' amount read is the row's cash discount.
                            If PC = 9 Then
                                fieldname2 = "cashdiscountamount"
                            End If
                            ' Passing the value through Format and back into a Double rounds it to
                            ' two decimals; 12.3456 becomes 12.35.
                            AM = Format(rs12.Fields(fieldname2).Value, "########0.00")
                            ' Entries with a zero amount produce no grid row at all.
                            If AM <> 0 Then
                                myform.MSHFlexGrid1.Rows = myform.MSHFlexGrid1.Rows + 1
                                myform.MSHFlexGrid1.set_TextMatrix(j, 0, Format(DDt, "dd/MM/yyyy"))
                                If rs16.State = 1 Then rs16.Close()
                                rs16 = Nothing
                                rs16 = New ADODB.Recordset
                                ' The lookup uses the entry's own pcode, so the particulars show
                                ' the other party's name with the bill's gross amount in brackets.
                                Qry = "select * from party where pcode=" & rs12.Fields("pcode").Value
                                rs16.Open(Qry, G_Con, 3, -1)
                                If rs16.RecordCount > 0 Then
                                    myform.MSHFlexGrid1.set_TextMatrix(j, 1, "By - " & LTrim(rs16.Fields("pname").Value) & "  " & "(" & Format(rs12.Fields("gross").Value, "########0.00") & ")")

                                End If
                                myform.MSHFlexGrid1.set_TextMatrix(j, 2, fieldname3 & LTrim(rs12.Fields("sno").Value))

                                ' On this side, a positive amount is a credit and a negative one
                                ' is a debit of its magnitude. For example, Obal 100 with AM 25
                                ' writes 25.00 as credit and leaves Obal at 75.
                                If PC = 9 Then
                                    If AM > 0 Then
                                        myform.MSHFlexGrid1.set_TextMatrix(j, 4, Format(AM, "##########0.00"))
                                        Agsum = Agsum + Format(Val(AM), "#########0.00")
                                        Obal = Obal - Format(Val(AM), "#########0.00")
                                    Else
                                        myform.MSHFlexGrid1.set_TextMatrix(j, 3, Format(AM * -1, "#########0.00"))
                                        Amtsum = Amtsum + Format(Val(AM) * -1, "#########0.00")
                                        Obal = Obal + Format(Val(AM) * -1, "#########0.00")
                                    End If
                                End If

                                ' Zero falls to the else branch, so a nil balance reads 0.00 Cr.
                                If Obal > 0 Then
                                    myform.MSHFlexGrid1.set_TextMatrix(j, 5, Format(Val(Obal), "########0.00") & " " & "Dr.")
                                Else
                                    myform.MSHFlexGrid1.set_TextMatrix(j, 5, Format(Val(Obal * -1), "########0.00") & " " & "Cr.")
                                End If

                                myform.MSHFlexGrid1.set_TextMatrix(j, 6, rs12.Fields("remarks").Value)

                                j = j + 1


                            End If


                        End If
                        rs12.MoveNext()
                    Loop

                End If

            Next

            ' rs12 is closed before it is pointed at the next clone; a closed clone does not
            ' affect the set it came from.
            If rs12.State = 1 Then rs12.Close()
            bil = " "
            fieldname3 = " "
            ' Second pass, sales side: i = 1 is retail sales, i = 2 is wholesale and i = 3 is
            ' transfers out, each with its own number prefix.
            For i = 1 To 3
                If i = 1 Then
                    rs12 = rs25.Clone(LockTypeEnum.adLockUnspecified)
                    bil = "saledetail"
                    fieldname3 = "SALE-"
                ElseIf i = 2 Then
                    rs12 = rs21.Clone(LockTypeEnum.adLockUnspecified)
                    bil = "wholesaledetail"
                    fieldname3 = "WHL-"
                ElseIf i = 3 Then
                    rs12 = rs20.Clone(LockTypeEnum.adLockUnspecified)
                    bil = "transferoutdetail"
                    fieldname3 = rs22.Fields("toutreportword").Value + "-"
                End If
                If rs12.State = 1 Then
                    If rs12.RecordCount > 0 Then
                        rs12.MoveFirst()
                    End If
                    Do While rs12.EOF = False


                        If CDate(rs12.Fields("invdate").Value) = DDt Then

                            If PC = 9 Then
                                fieldname2 = "cashdiscount"
                            End If
                            ' The discount field here is named cashdiscount, unlike
                            ' cashdiscountamount on the purchase side.
                            AM = Format(rs12.Fields(fieldname2).Value, "########0.00")
                            If AM <> 0 Then
                                myform.MSHFlexGrid1.Rows = myform.MSHFlexGrid1.Rows + 1
                                myform.MSHFlexGrid1.set_TextMatrix(j, 0, Format(DDt, "dd/MM/yyyy"))
                                If rs16.State = 1 Then rs16.Close()
                                rs16 = Nothing
                                rs16 = New ADODB.Recordset
                                Qry = "select * from party where pcode=" & rs12.Fields("pcode").Value
                                rs16.Open(Qry, G_Con, 3, -1)
                                If rs16.RecordCount > 0 Then
                                    myform.MSHFlexGrid1.set_TextMatrix(j, 1, "To - " & LTrim(rs16.Fields("pname").Value) & "  " & "(" & Format(rs12.Fields("gross").Value, "########0.00") & ")")

                                End If
                                myform.MSHFlexGrid1.set_TextMatrix(j, 2, fieldname3 & LTrim(rs12.Fields("invno").Value))

                                ' This mirrors the purchase side: a positive amount is a debit
                                ' that raises Obal. For example, Obal 100 with AM 40 writes 40.00
                                ' as debit and gives 140.00 Dr.
                                If PC = 9 Then
                                    If AM > 0 Then
                                        myform.MSHFlexGrid1.set_TextMatrix(j, 3, Format(AM, "##########0.00"))
                                        Amtsum = Amtsum + Format(Val(AM), "#########0.00")
                                        Obal = Obal + Format(Val(AM), "#########0.00")
                                        ' The unused amount column is blanked explicitly for each
                                        ' sales-side row.
                                        myform.MSHFlexGrid1.set_TextMatrix(j, 4, "")
                                    Else
                                        myform.MSHFlexGrid1.set_TextMatrix(j, 4, Format((Val(AM) * -1), "#########0.00"))
                                        Agsum = Agsum + Format(AM * -1, "#########0.00")
                                        Obal = Obal - Format((Val(AM) * -1), "##########0.00")
                                        myform.MSHFlexGrid1.set_TextMatrix(j, 3, "")
                                    End If
                                End If
                                If Obal > 0 Then
                                    myform.MSHFlexGrid1.set_TextMatrix(j, 5, Format(Val(Obal), "########0.00") & " " & "Dr.")
                                Else
                                    myform.MSHFlexGrid1.set_TextMatrix(j, 5, Format(Val(Obal * -1), "########0.00") & " " & "Cr.")
                                End If

                                myform.MSHFlexGrid1.set_TextMatrix(j, 6, rs12.Fields("remarks").Value)

                                j = j + 1


                            End If


                        End If
                        rs12.MoveNext()
                    Loop
                End If

            Next

            ' Credit notes are scanned on rs14 itself rather than a clone, and it is rewound at
            ' the start of each day.
            If rs14.State = 1 Then

                If rs14.RecordCount > 0 Then
                    rs14.MoveFirst()
                End If
                Do While rs14.EOF = False
                    If CDate(rs14.Fields("creditdate").Value) = DDt Then

                        If PC = 9 Then
                            ' Credit notes keep their discount in cashdiscountamt and are treated
                            ' like purchases: a positive amount is a credit.
                            fieldname2 = "cashdiscountamt"
                        End If
                        AM = Format(rs14.Fields(fieldname2).Value, "########0.00")
                        If AM <> 0 Then
                            myform.MSHFlexGrid1.Rows = myform.MSHFlexGrid1.Rows + 1
                            myform.MSHFlexGrid1.set_TextMatrix(j, 0, Format(DDt, "dd/MM/yyyy"))

                            If rs16.State = 1 Then rs16.Close()
                            rs16 = Nothing
                            rs16 = New ADODB.Recordset
                            Qry = "select * from party where pcode=" & rs14.Fields("pcode").Value
                            rs16.Open(Qry, G_Con, 3, -1)
                            If rs16.RecordCount > 0 Then
                                myform.MSHFlexGrid1.set_TextMatrix(j, 1, "By - " & LTrim(rs16.Fields("pname").Value) & "  " & "(" & Format(rs14.Fields("gross").Value, "########0.00") & ")")
                            End If
                            myform.MSHFlexGrid1.set_TextMatrix(j, 2, "CDT-" & LTrim(rs14.Fields("creditno").Value))

                            If PC = 9 Then
                                If AM > 0 Then
                                    myform.MSHFlexGrid1.set_TextMatrix(j, 4, Format(AM, "#########0.00"))
                                    Agsum = Agsum + Format(AM, "#########0.00")
                                    Obal = Obal - Format(AM, "##########0.00")
                                Else
                                    myform.MSHFlexGrid1.set_TextMatrix(j, 3, Format(AM * -1, "##########0.00"))
                                    Amtsum = Amtsum + Format(AM * -1, "##########0.00")
                                    Obal = Obal + Format(AM * -1, "#########0.00")
                                End If
                            End If

                            If Obal > 0 Then
                                myform.MSHFlexGrid1.set_TextMatrix(j, 5, Format(Obal, "########0.00") & " " & "Dr.")
                            Else
                                myform.MSHFlexGrid1.set_TextMatrix(j, 5, Format(Obal * -1, "########0.00") & " " & "Cr.")
                            End If

                            myform.MSHFlexGrid1.set_TextMatrix(j, 6, rs14.Fields("remarks").Value)

                            j = j + 1


                        End If


                    End If
                    rs14.MoveNext()
                Loop

            End If
            ' Third pass, account entries. rs12 holds the detail lines, and rs31 holds a clone of
            ' the matching header table for money, journal and voucher; for footer and mjournal,
            ' rs31 is closed.
            If rs12.State = 1 Then rs12.Close()
            bil = " "
            fieldname3 = " "
            coloumnString = " "
            ' coloumnString names the header table used for the narration lookup, and bil names
            ' the detail table used for the counterparty lookup.
            For i = 1 To 5
                If i = 1 Then
                    rs12 = rs1.Clone(LockTypeEnum.adLockUnspecified)
                    rs31 = rs17.Clone(LockTypeEnum.adLockUnspecified)
                    bil = "moneydetail"
                    coloumnString = "[Money]"
                    fieldname3 = "MRT-"
                ElseIf i = 2 Then
                    rs12 = rs3.Clone(LockTypeEnum.adLockUnspecified)
                    rs31 = rs15.Clone(LockTypeEnum.adLockUnspecified)
                    bil = "journaldetail"
                    coloumnString = "Journal"
                    fieldname3 = "JRL-"
                ElseIf i = 3 Then
                    rs12 = rs23.Clone(LockTypeEnum.adLockUnspecified)
                    rs31 = rs18.Clone(LockTypeEnum.adLockUnspecified)
                    bil = "voucherdetail"
                    coloumnString = "Voucher"
                    fieldname3 = "VHR-"
                ElseIf i = 4 Then
                    rs12 = rs11.Clone(LockTypeEnum.adLockUnspecified)
                    If rs31.State = 1 Then rs31.Close()
                    bil = "footerdetail"
                    coloumnString = ""
                    fieldname3 = ""
                ElseIf i = 5 Then
                    rs12 = rs24.Clone(LockTypeEnum.adLockUnspecified)
                    If rs31.State = 1 Then rs31.Close()
                    bil = "mjournaldetail"
                    coloumnString = "Mjournal"
                    fieldname3 = ""
                End If
                If rs12.State = 1 Then
                    If rs12.RecordCount > 0 Then
                        rs12.MoveFirst()
                    End If
                    Do While rs12.EOF = False


                        ' Voucher, journal and mjournal sets hold every line of each voucher, so
                        ' both the date and PC are tested to keep only this party's own lines.
                        If CDate(rs12.Fields("mdate").Value) = DDt Then

                            If rs12.Fields("pcode").Value = PC Then
                                myform.MSHFlexGrid1.Rows = myform.MSHFlexGrid1.Rows + 1
                                myform.MSHFlexGrid1.set_TextMatrix(j, 0, Format(DDt, "dd/MM/yyyy"))
                                ' Footer lines take their number prefix from their own type field
                                ' instead of a fixed prefix.
                                If i <> 4 Then
                                    myform.MSHFlexGrid1.set_TextMatrix(j, 2, fieldname3 & LTrim(rs12.Fields("mno").Value))
                                Else

                                    myform.MSHFlexGrid1.set_TextMatrix(j, 2, rs12.Fields("type").Value & "-" & LTrim(rs12.Fields("mno").Value))

                                End If
                                voucheraccount = LTrim(rs12.Fields("mno").Value)
                                ' For a DR line, the counterparty is the first CR line of the same
                                ' voucher number in autoinc order. Footer lines join on partycode
                                ' instead and search the same side (DR).
                                If UCase(rs12.Fields("acctype").Value) = "DR" Then
                                    If i <> 4 Then
                                        If rs2.State = 1 Then rs2.Close()
                                        rs2 = Nothing
                                        rs2 = New ADODB.Recordset
                                        ' Doubling single quotes keeps a voucher number that
                                        ' contains an apostrophe inside the SQL string literal.
                                        rs2.Open("select " & bil & ".pcode,party.pname as p2str from  " & bil & " inner join party on " & bil & ".pcode = party.pcode where mno ='" & Replace(LTrim(voucheraccount), "'", "''") & "' and ucase(acctype) = 'CR' order by autoinc ", G_Con, 3, -1)
                                    Else
                                        If rs2.State = 1 Then rs2.Close()
                                        rs2 = Nothing
                                        rs2 = New ADODB.Recordset
                                        rs2.Open("select " & bil & ".partycode,party.pname as p2str from  " & bil & " inner join party on " & bil & ".partycode = party.pcode where mno ='" & Replace(LTrim(voucheraccount), "'", "''") & "' and ucase(acctype) = 'DR' order by autoinc ", G_Con, 3, -1)
                                    End If
                                    myform.MSHFlexGrid1.set_TextMatrix(j, 1, "To " & rs2.Fields("p2str").Value)
                                    myform.MSHFlexGrid1.set_TextMatrix(j, 4, "")
                                    ' A DR line adds dramount to the debit column, the debit total
                                    ' Amtsum and the running balance.
                                    Amtsum = Amtsum + Format(rs12.Fields("dramount").Value, "#########0.00")
                                    myform.MSHFlexGrid1.set_TextMatrix(j, 3, Format(rs12.Fields("dramount").Value, "########0.00"))
                                    Obal = Obal + Format(rs12.Fields("dramount").Value, "#########0.00")
                                Else
                                    ' For a CR line, the counterparty is the first DR line of the
                                    ' same voucher, and footer lines search CR. Lines whose
                                    ' acctype is neither DR nor CR get a date and number but no
                                    ' amounts.
                                    If UCase(rs12.Fields("acctype").Value) = "CR" Then
                                        If i <> 4 Then
                                            If rs2.State = 1 Then rs2.Close()
                                            rs2 = Nothing
                                            rs2 = New ADODB.Recordset
                                            rs2.Open("Select " & bil & ".pcode, party.pname as p2str from  " & bil & " inner join party on " & bil & ".pcode = party.pcode where mno ='" & Replace(LTrim(voucheraccount), "'", "''") & "' and ucase(acctype) = 'DR' order by autoinc ", G_Con, 3, -1)
                                        Else
                                            If rs2.State = 1 Then rs2.Close()
                                            rs2 = Nothing
                                            rs2 = New ADODB.Recordset
                                            rs2.Open("select " & bil & ".partycode,party.pname as p2str from  " & bil & " inner join party on " & bil & ".partycode = party.pcode where mno ='" & Replace(LTrim(voucheraccount), "'", "''") & "' and ucase(acctype) = 'CR' order by autoinc ", G_Con, 3, -1)
                                        End If
                                        myform.MSHFlexGrid1.set_TextMatrix(j, 1, "By " & rs2.Fields("p2str").Value)
                                        myform.MSHFlexGrid1.set_TextMatrix(j, 4, Format(rs12.Fields("cramount").Value, "########0.00"))
                                        ' A CR line adds cramount to the credit column and the
                                        ' credit total Agsum, and subtracts it from the running
                                        ' balance.
                                        Agsum = Agsum + Format(rs12.Fields("cramount").Value, "##########0.00")
                                        myform.MSHFlexGrid1.set_TextMatrix(j, 3, "")
                                        Obal = Obal - Format(rs12.Fields("cramount").Value, "#########0.00")
                                    End If
                                End If

                                If Obal > 0 Then
                                    myform.MSHFlexGrid1.set_TextMatrix(j, 5, Format(Obal, "########0.00") & " " & "Dr.")
                                Else
                                    myform.MSHFlexGrid1.set_TextMatrix(j, 5, Format(Obal * -1, "########0.00") & " " & "Cr.")
                                End If
                                ' For everything except footer lines, the narration comes from the
                                ' header table named in coloumnString, matched on the same voucher
                                ' number. Footer lines use their own remarks.
                                If i <> 4 Then
                                    If rs10.State = 1 Then rs10.Close()
                                    rs10 = Nothing
                                    rs10 = New ADODB.Recordset
                                    ' [Money] is kept in brackets so the table name is read as a
                                    ' name in the SQL text.
                                    rs10.Open("select " & coloumnString & ".* from  " & coloumnString & " where mno='" & Replace(LTrim(rs12.Fields("mno").Value), "'", "''") & "'", G_Con, 3, -1)
                                    If rs10.RecordCount > 0 Then
                                        myform.MSHFlexGrid1.set_TextMatrix(j, 6, rs10.Fields("narration").Value)
                                        If rs31.Fields("mop").Value <> "C" Then
                                            myform.MSHFlexGrid1.set_TextMatrix(j, 8, "No. " & LTrim(RTrim(rs10.Fields("mopno").Value)) & " Dt." & Format(rs10.Fields("mopdate").Value, "dd/MM/yy") & ", " & LTrim(RTrim(rs10.Fields("moppay").Value)) & ", " & LTrim(RTrim(rs10.Fields("mopbank").Value)) & " C. Dt." & Format(rs10.Fields("cleardate").Value, "dd/MM/yy"))

                                        End If

                                    End If
                                Else
                                    myform.MSHFlexGrid1.set_TextMatrix(j, 6, rs12.Fields("remarks").Value)
                                End If

                                j = j + 1


                            End If


                        End If
                        rs12.MoveNext()
                    Loop
                End If

            Next
            ' The day loop ends once DDt passes cdt2.
            DDt = DDt.AddDays(1)
        Loop
        ' The totals go on a newly added last row, leaving the spare row above it blank. With
        ' entries in rows 2 to 6, Rows goes from 8 to 9, totals land in row 8, and row 7 stays
        ' empty.
        j = j + 2
        myform.MSHFlexGrid1.Rows = myform.MSHFlexGrid1.Rows + 1
        j = myform.MSHFlexGrid1.Rows - 1
        ' The blank separator row is marked by colouring its first cell.
        myform.MSHFlexGrid1.Row = j - 1
        myform.MSHFlexGrid1.Col = 0
        myform.MSHFlexGrid1.CellBackColor = Color.Blue
        myform.MSHFlexGrid1.set_TextMatrix(j, 1, "Total : ")
        ' CellBackColor applies to the cell at the current Row and Col, so each Row/Col pair must
        ' be set before the colour it targets.
        myform.MSHFlexGrid1.Row = j
        myform.MSHFlexGrid1.Col = 1

        myform.MSHFlexGrid1.CellBackColor = Color.Yellow
        ' Agsum is the credit total shown in column 4, and Amtsum is the debit total shown in
        ' column 3.
        myform.MSHFlexGrid1.set_TextMatrix(j, 4, Format(Agsum, "########0.00"))
        myform.MSHFlexGrid1.Row = j
        myform.MSHFlexGrid1.Col = 4

        myform.MSHFlexGrid1.CellBackColor = Color.Yellow
        myform.MSHFlexGrid1.Row = j
        myform.MSHFlexGrid1.Col = 3

        myform.MSHFlexGrid1.CellBackColor = Color.Yellow
        myform.MSHFlexGrid1.set_TextMatrix(j, 3, Format(Amtsum, "########0.00"))
        myform.MSHFlexGrid1.Row = j
        myform.MSHFlexGrid1.Col = 5

        myform.MSHFlexGrid1.CellBackColor = Color.Yellow
        ' The closing balance uses the same Dr./Cr. convention as each row, with zero shown as Cr.
        If Obal > 0 Then
            myform.MSHFlexGrid1.set_TextMatrix(j, 5, Format(Obal, "########0.00") & " " & "Dr.")
        Else
            myform.MSHFlexGrid1.set_TextMatrix(j, 5, Format(Obal * -1, "########0.00") & " " & "Cr.")
        End If
        ' The log entry records the form title and at most the first 200 characters of the report
        ' caption.
        PmsUtl.WriteUserlog(myform.Text, Mid(myform.Label3.Text, 1, 200), Msg, LoginOperator, "", "", "", "", Nothing, 1, 0)

    End Sub


End Module
