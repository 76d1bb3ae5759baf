' Builds a ledger for one party in a flex grid on a caller-supplied form, covering the date range
' cdt1 to cdt2. VLedger first reads the party and its opening balance, then opens the period's
' documents. Account type 12 adds purchases, posted transfer-ins and posted debit notes. Type 13
' adds retail and wholesale sales, posted transfer-outs and posted credit notes. Every type gets
' money, journal, voucher, footer and mjournal detail. It then walks the range one day at a time
' and turns each of that day's rows into a grid line, with Op carrying the running balance and TD
' and TC the column totals. A totals line ends the grid and the view is recorded through
' WriteUserlog.
Partial Module Module2
    ''' <summary>
    ''' myform is late bound and must expose Show, Text, Label3 and MSHFlexGrid1. PC is the party
    ''' code whose ledger is built. The range comes from cdt1 and cdt2, whose text must read as
    ''' dd/MM/yyyy because the queries cut it up by character position.
    ''' </summary>
    Public Sub VLedger(ByVal myform As Object, ByRef PC As Integer)
        ' Any failing statement is skipped and execution continues with the next one. An empty
        ' recordset, a null field or an absent grid cell therefore leaves a blank cell instead of
        ' raising an error, and the lookups below are not checked one by one.
        On Error Resume Next
        Dim logdetail As Object
        Dim rst5 As New ADODB.Recordset
        Dim rst6 As New ADODB.Recordset
        Dim str1 As String = String.Empty
        Dim rst7 As New ADODB.Recordset
        Dim strname As String = String.Empty
        Dim rst1 As New ADODB.Recordset
        Dim strsql As String = String.Empty

        ' TD and TC collect the debit and credit column totals printed on the last row. i is the
        ' grid row currently being filled.
        Dim j As Integer, i As Integer, acname As String, TD As Double, flag As Boolean, oldac As Integer, tottrcam As Double
        Dim r As Integer
        Dim myrst As New ADODB.Recordset
        Dim invn As Integer, drc As Integer, ctc As Integer, cnc As Integer, mnc As Integer, jnc As Integer, trc As Integer
        Dim flagex As Integer, col As Integer, secondlinecol1 As String

        Dim srno As Integer, ifg As Integer, strcr As String = String.Empty, rst As New ADODB.Recordset
        Dim rst10 As New ADODB.Recordset, rst9 As New ADODB.Recordset, rst16 As New ADODB.Recordset, rst15 As New ADODB.Recordset
        Dim rst13 As New ADODB.Recordset, rst14 As New ADODB.Recordset, strm As String = String.Empty
        Dim cd1 As Date, TC As Double, kkk As Object, rst11 As New ADODB.Recordset, rst17 As New ADODB.Recordset, rst19 As New ADODB.Recordset
        Dim strreturntax As String = String.Empty, strcreditremark As String = String.Empty, rst18 As New ADODB.Recordset, rst20 As New ADODB.Recordset
        Dim rst21 As New ADODB.Recordset
        Dim rst2 As New ADODB.Recordset, rst3 As New ADODB.Recordset, rst4 As New ADODB.Recordset
        Dim partyno As String = String.Empty, rst8 As New ADODB.Recordset, acctype As Integer
        Dim rcc As Integer
        Dim rst22 As New ADODB.Recordset, rst23 As New ADODB.Recordset
        Dim rst12 As New ADODB.Recordset, rst24 As New ADODB.Recordset, rst25 As New ADODB.Recordset
        ' ss is used from index 1 to 7 for the seven column headings; index 0 stays empty.
        Dim ss(7) As String

        ' Each recordset is closed if open (State 1), released and recreated before it is opened,
        ' so a reused variable never keeps an old cursor. Cursor type 3 is a static cursor, which
        ' makes RecordCount available; lock type -1 leaves locking unspecified.
        If rst19.State = 1 Then rst19.Close()
        rst19 = Nothing
        rst19 = New ADODB.Recordset
        strsql = "select * from party"
        rst19.Open(strsql, G_Con, 3, -1)
        If rst24.State = 1 Then rst24.Close()
        rst24 = Nothing
        rst24 = New ADODB.Recordset
        ' The money, journal and voucher tables are loaded whole here. They are cloned later as
        ' the header source for money, journal and voucher entries. [money] is bracketed in the
        ' SQL.
        strsql = "select * from [money]"
        rst24.Open(strsql, G_Con, 3, -1)
        If rst6.State = 1 Then rst6.Close()
        rst6 = Nothing
        rst6 = New ADODB.Recordset
        strsql = "select * from voucher"
        rst6.Open(strsql, G_Con, 3, -1)
        If rst12.State = 1 Then rst12.Close()
        rst12 = Nothing
        rst12 = New ADODB.Recordset
        strsql = "select * from journal"
        rst12.Open(strsql, G_Con, 3, -1)
        If rst16.State = 1 Then rst16.Close()
        rst16 = Nothing
        rst16 = New ADODB.Recordset
        strsql = "select * from parameter"
        rst16.Open(strsql, G_Con, 3, -1)
        If rst10.State = 1 Then rst10.Close()
        rst10 = Nothing
        rst10 = New ADODB.Recordset
        strsql = "select * from sale"
        rst10.Open(strsql, G_Con, 3, -1)
        If rst14.State = 1 Then rst14.Close()
        rst14 = Nothing
        rst14 = New ADODB.Recordset
        strsql = "select * from Transferout"
        rst14.Open(strsql, G_Con, 3, -1)

        ' The form is shown before filling, and the grid is cleared down to zero rows so an
        ' earlier ledger does not carry over.
        myform.Show()
            myform.MSHFlexGrid1.ClearStructure()
            myform.MSHFlexgrid1.Rows = 0
            If rst19.State = 1 Then rst19.Close()
            rst19 = Nothing
            rst19 = New ADODB.Recordset
            ' Re-reads the party table filtered to PC. pname becomes the heading name. accounttype
            ' decides which extra sources feed the ledger: 12 and 13 add their own documents, and
            ' any other value uses only the common sources.
            strsql = "select * from party where pcode=" & PC
            rst19.Open(strsql, G_Con, 3, -1)
            If rst19.RecordCount > 0 Then
                partyno = rst19.Fields("pname").Value
                acctype = rst19.Fields("accounttype").Value
            Else
                ' With no matching party the routine stops here, before the grid structure is
                ' built.
                MsgBox("party Not Found")
                Exit Sub
            End If

        ' Op starts as the balance ReturnBalance gives for PC at cdt1 and is adjusted after every
        ' entry. Positive values print as Dr. and negative ones as Cr.
        Dim Op As Double = ReturnBalance(PC, cdt1, 1, 1, Nothing, Nothing)
        ifg = 0

        ' Type 13 loads outgoing documents dated in the range: retail sales, wholesale, posted
        ' transfer-outs and posted credit notes, each sorted by date and then number.
        If acctype = 13 Then
            If rst15.State = 1 Then rst15.Close()
            rst15 = Nothing
            rst15 = New ADODB.Recordset
            ' The date literal is built with Mid. For cdt1 as dd/MM/yyyy, characters 4-5, 1-2 and
            ' 7-10 give MM-dd-yyyy, wrapped in # for the SQL date syntax. The same pattern is
            ' repeated in every query below.
            rst15.Open("select sale.* from  sale where invdate between #" & Mid(cdt1, 4, 2) & "-" & Mid(cdt1, 1, 2) & "-" & Mid(cdt1, 7, 4) & "# and #" & Mid(cdt2, 4, 2) & "-" & Mid(cdt2, 1, 2) & "-" & Mid(cdt2, 7, 4) & "# order by [invdate],autoinc", G_Con, 3, -1)
            If rst15.RecordCount > 0 Then
                rst15.MoveFirst()
                ' Walks the recordset to EOF, counting rows into ifg. The cursor is moved back to
                ' the first row afterwards.
                Do While rst15.EOF = False
                    ifg = ifg + 1
                    rst15.MoveNext()
                Loop
            End If

            If rst15.RecordCount > 0 Then rst15.MoveFirst()
            ' ifg is zeroed before wholesale rows are counted.
            ifg = 0
            If rst13.State = 1 Then rst13.Close()
            rst13 = Nothing
            rst13 = New ADODB.Recordset
            rst13.Open("select wholesale.* from  wholesale where invdate between #" & Mid(cdt1, 4, 2) & "-" & Mid(cdt1, 1, 2) & "-" & Mid(cdt1, 7, 4) & "# and #" & Mid(cdt2, 4, 2) & "-" & Mid(cdt2, 1, 2) & "-" & Mid(cdt2, 7, 4) & "# order by [invdate],[invno]", G_Con, 3, -1)
            If rst13.RecordCount > 0 Then
                rst13.MoveFirst()
                Do While rst13.EOF = False
                    ifg = ifg + 1
                    rst13.MoveNext()
                Loop
            End If

            If rst13.RecordCount > 0 Then rst13.MoveFirst()


            flagex = 0
            If rst21.State = 1 Then rst21.Close()
            rst21 = Nothing
            rst21 = New ADODB.Recordset
            ' Only transfer-outs with postinginaccount set are loaded. val(invno) sorts numbers
            ' numerically, so 10 comes after 9 rather than after 1.
            rst21.Open("select transferout.* from  transferout where invdate between #" & Mid(cdt1, 4, 2) & "-" & Mid(cdt1, 1, 2) & "-" & Mid(cdt1, 7, 4) & "# and #" & Mid(cdt2, 4, 2) & "-" & Mid(cdt2, 1, 2) & "-" & Mid(cdt2, 7, 4) & "# and postinginaccount = true Order by [invdate],val(invno)", G_Con, 3, -1)
            If rst21.RecordCount > 0 Then
                rst21.MoveFirst()
                Do While rst21.EOF = False
                    ifg = ifg + 1
                    rst21.MoveNext()
                Loop
            End If

            If rst21.RecordCount > 0 Then rst21.MoveFirst()

            kkk = 0
            If rst23.State = 1 Then rst23.Close()
            rst23 = Nothing
            rst23 = New ADODB.Recordset
            ' Credit notes are filtered on creditdate and the posting flag, and kkk counts them
            ' the same way.
            strsql = "select credit.* from  credit where creditdate between #" & Mid(cdt1, 4, 2) & "-" & Mid(cdt1, 1, 2) & "-" & Mid(cdt1, 7, 4) & "# and #" & Mid(cdt2, 4, 2) & "-" & Mid(cdt2, 1, 2) & "-" & Mid(cdt2, 7, 4) & "# and postinginaccount = true order by [creditdate],val(creditno)"
            rst23.Open(strsql, G_Con, 3, -1)
            If rst23.RecordCount > 0 Then
                rst23.MoveFirst()
                Do While Not rst23.EOF
                    kkk = kkk + 1
                    rst23.MoveNext()
                Loop
            End If

            If rst23.RecordCount > 0 Then rst23.MoveFirst()

        ElseIf acctype = 12 Then
            invn = 0
            If rst9.State = 1 Then rst9.Close()
            rst9 = Nothing
            rst9 = New ADODB.Recordset
            rst9.Open("select purchase.* from  purchase where sdate between #" & Mid(cdt1, 4, 2) & "-" & Mid(cdt1, 1, 2) & "-" & Mid(cdt1, 7, 4) & "# and #" & Mid(cdt2, 4, 2) & "-" & Mid(cdt2, 1, 2) & "-" & Mid(cdt2, 7, 4) & "# order by [sdate]", G_Con, 3, -1)
            If rst9.RecordCount > 0 Then
                rst9.MoveFirst()
                Do While rst9.EOF = False
                    invn = invn + 1
                    rst9.MoveNext()
                Loop
            End If

            If rst9.RecordCount > 0 Then rst9.MoveFirst()

            trc = 0
            If rst17.State = 1 Then rst17.Close()
            rst17 = Nothing
            rst17 = New ADODB.Recordset
            ' Transfer-in rows are counted into invn together with purchases.
            rst17.Open("select transferin.* from  transferin where sdate between #" & Mid(cdt1, 4, 2) & "-" & Mid(cdt1, 1, 2) & "-" & Mid(cdt1, 7, 4) & "# and #" & Mid(cdt2, 4, 2) & "-" & Mid(cdt2, 1, 2) & "-" & Mid(cdt2, 7, 4) & "# and postinginaccount = true order by [sdate],val(sno)", G_Con, 3, -1)
            If rst17.RecordCount > 0 Then
                rst17.MoveFirst()
                Do While rst17.EOF = False
                    invn = invn + 1
                    rst17.MoveNext()
                Loop
            End If

            If rst17.RecordCount > 0 Then rst17.MoveFirst()

            drc = 0
            If rst11.State = 1 Then rst11.Close()
            rst11 = Nothing
            rst11 = New ADODB.Recordset
            ' Debit notes are stored with creditdate and creditno columns, and only posted ones
            ' are loaded.
            rst11.Open("select debit.* from  debit where creditdate between #" & Mid(cdt1, 4, 2) & "-" & Mid(cdt1, 1, 2) & "-" & Mid(cdt1, 7, 4) & "# and #" & Mid(cdt2, 4, 2) & "-" & Mid(cdt2, 1, 2) & "-" & Mid(cdt2, 7, 4) & "# and postinginaccount = true order by [creditdate],val(creditno)", G_Con, 3, -1)
            If rst11.RecordCount > 0 Then
                rst11.MoveFirst()
                Do While rst11.EOF = False
                    drc = drc + 1
                    rst11.MoveNext()
                Loop
            End If

            If rst11.RecordCount > 0 Then rst11.MoveFirst()
        End If
        ' The sources from here on are opened for every account type, after the type-specific
        ' ones.
        mnc = 0
        If rst.State = 1 Then rst.Close()
        rst = Nothing
        rst = New ADODB.Recordset
        ' Str puts a leading space before positive numbers and LTrim removes it, so PC = 42
        ' becomes "42". Money detail lines are filtered on pcode directly.
        rst.Open("select moneydetail.* from  moneydetail where mdate between #" & Mid(cdt1, 4, 2) & "-" & Mid(cdt1, 1, 2) & "-" & Mid(cdt1, 7, 4) & "# and #" & Mid(cdt2, 4, 2) & "-" & Mid(cdt2, 1, 2) & "-" & Mid(cdt2, 7, 4) & "# and pcode = " & LTrim(Str(PC)) & " order by [mdate],val(mno)", G_Con, 3, -1)
        If rst.RecordCount > 0 Then
            rst.MoveFirst()
            Do While rst.EOF = False
                mnc = mnc + 1
                rst.MoveNext()
            Loop
        End If
        cnc = 0
        If rst3.State = 1 Then rst3.Close()
        rst3 = Nothing
        rst3 = New ADODB.Recordset
        ' Loads every line of each voucher dated in the range that has at least one line for PC,
        ' including the other parties' lines. The day loop keeps only the lines whose pcode equals
        ' PC.
        rst3.Open("select voucherdetail.* from  voucherdetail where mno in (select voucher.mno from  voucher where mno in (select voucherdetail.mno from  voucherdetail where pcode = " & LTrim(Str(PC)) & ") and  mdate between #" & Mid(cdt1, 4, 2) & "-" & Mid(cdt1, 1, 2) & "-" & Mid(cdt1, 7, 4) & "# and #" & Mid(cdt2, 4, 2) & "-" & Mid(cdt2, 1, 2) & "-" & Mid(cdt2, 7, 4) & "#) order by [mdate],val(mno)", G_Con, 3, -1)
        If rst3.RecordCount > 0 Then
            rst3.MoveFirst()
            Do While rst3.EOF = False
                cnc = cnc + 1
                rst3.MoveNext()
            Loop
        End If
        r = 0
        If rst4.State = 1 Then rst4.Close()
        rst4 = Nothing
        rst4 = New ADODB.Recordset
        ' Journal lines are selected the same way as voucher lines, and cnc counts both kinds.
        rst4.Open("select journaldetail.* from  journaldetail where mno in (select journal.mno from  journal where mno in (select journaldetail.mno from  journaldetail where pcode = " & LTrim(Str(PC)) & ") and  mdate between #" & Mid(cdt1, 4, 2) & "-" & Mid(cdt1, 1, 2) & "-" & Mid(cdt1, 7, 4) & "# and #" & Mid(cdt2, 4, 2) & "-" & Mid(cdt2, 1, 2) & "-" & Mid(cdt2, 7, 4) & "#) order by [mdate],val(mno)", G_Con, 3, -1)
        If rst4.RecordCount > 0 Then
            rst4.MoveFirst()
            Do While rst4.EOF = False
                cnc = cnc + 1
                rst4.MoveNext()
            Loop
        End If

        If rst5.State = 1 Then rst5.Close()
        rst5 = Nothing
        rst5 = New ADODB.Recordset
        ' Footer lines are picked by mno among footer rows for PC dated in the range, so lines of
        ' other parties with the same mno come along. They are dropped later by the pcode test.
        strsql = "select footerdetail.* from  footerdetail where mno in (select footerdetail.mno from  footerdetail where pcode = " & LTrim(Str(PC)) & " and  mdate between #" & Mid(cdt1, 4, 2) & "-" & Mid(cdt1, 1, 2) & "-" & Mid(cdt1, 7, 4) & "# and #" & Mid(cdt2, 4, 2) & "-" & Mid(cdt2, 1, 2) & "-" & Mid(cdt2, 7, 4) & "#) order by [mdate],val(mno)"
        rst5.Open(strsql, G_Con, 3, -1)
        If rst5.RecordCount > 0 Then rst5.MoveFirst()

        If rst1.State = 1 Then rst1.Close()
        rst1 = Nothing
        rst1 = New ADODB.Recordset
        ' mjournal lines follow the same document-then-party selection as journal lines.
        rst1.Open("select mjournaldetail.* from  mjournaldetail where mno in (select mjournal.mno from  mjournal where mno in (select mjournaldetail.mno from  mjournaldetail where pcode = " & LTrim(Str(PC)) & ") and  mdate between #" & Mid(cdt1, 4, 2) & "-" & Mid(cdt1, 1, 2) & "-" & Mid(cdt1, 7, 4) & "# and #" & Mid(cdt2, 4, 2) & "-" & Mid(cdt2, 1, 2) & "-" & Mid(cdt2, 7, 4) & "#) order by [mdate],val(mno)", G_Con, 3, -1)
        If rst1.RecordCount > 0 Then rst1.MoveFirst()


        ' There are seven columns: 0 date, 1 particulars, 2 number, 3 debit, 4 credit, 5 balance
        ' and 6 narration. Row 0 is the fixed header, row 1 holds the opening balance, and row 2
        ' is the first spare row for entries.
        col = 7
        myform.MSHFlexgrid1.Rows = 3


        myform.MSHFlexGrid1.set_Cols(col)
        myform.MSHFlexGrid1.FixedCols = 0
        myform.MSHFlexGrid1.FixedRows = 1
        myform.Text = "LEDGER"
        ' The heading shows the trimmed party name and both range ends in the system long-date
        ' format. The same text is later cut down for the user log.
        myform.Label3.Text = "LEDGER -  " & LTrim(RTrim(partyno)) & " From: " & Format(cdt1, "long date") & Space(5) & " To: " & Format(cdt2, "long date")
        ss(1) = "Date" : ss(2) = "Particulars" : ss(3) = "No." : ss(4) = "Debit Amt." : ss(5) = "Credit Amt." : ss(6) = "Balance" : ss(7) = "Narration"
        ' Gives every column a default width of 1500 and writes heading ss(j + 1) into row 0. The
        ' particulars, credit and narration columns are widened afterwards.
        For j = 0 To 6
            myform.MSHFlexGrid1.set_ColWidth(j, 1500)
            myform.MSHFlexGrid1.set_TextMatrix(0, j, ss(j + 1))
        Next
        ' Alignment 7 right-aligns the debit, credit and balance columns.
        myform.MSHFlexGrid1.set_ColAlignment(3, 7)
        myform.MSHFlexGrid1.set_ColAlignment(4, 7)
        myform.MSHFlexGrid1.set_ColAlignment(5, 7)
        myform.MSHFlexGrid1.set_ColWidth(1, 3500)
        myform.MSHFlexGrid1.set_ColWidth(3, 1500)
        myform.MSHFlexGrid1.set_ColWidth(4, 1500)
        myform.MSHFlexGrid1.set_ColWidth(5, 2000)
        myform.MSHFlexGrid1.set_ColWidth(6, 3000)

        ' cd1 is the day being reported; it starts at cdt1 and moves forward one day per pass.
        cd1 = cdt1
        srno = 0
        myform.MSHFlexGrid1.set_TextMatrix(1, 1, "Op. Bal. :")
        ' The opening balance goes into the balance column. For example, Op = -250.5 prints
        ' "250.50 Cr.", while zero or a positive value prints as Dr.
        If Op >= 0 Then
            myform.MSHFlexGrid1.set_TextMatrix(1, 5, Format(Op, "########0.00") & " Dr.")
        ElseIf Op < 0 Then
            myform.MSHFlexGrid1.set_TextMatrix(1, 5, Format(Op * -1, "########0.00") & " Cr.")
        End If
        ' Before each entry, Rows equals i + 1, so row i exists and is empty. Each entry adds one
        ' row and then advances i, which keeps one blank row at the end.
        i = 2

        ' Each pass covers one calendar day and rescans every loaded source from the top for rows
        ' dated cd1. Output is therefore ordered by date, then by source order, then by recordset
        ' order. The work grows with days times rows. If cdt1 is after cdt2, no pass runs and only
        ' the opening and totals rows appear.
        While cdt2 >= cd1
            ' The party and parameter recordsets are moved back to their first row at the start of
            ' every day.
            If rst19.RecordCount > 0 Then rst19.MoveFirst()
            If rst16.RecordCount > 0 Then rst16.MoveFirst()
            ' Type 12: purchases and transfer-ins post to the debit column and raise the balance;
            ' debit notes post to the credit column and lower it.
            If acctype = 12 Then
                If rst20.State = 1 Then rst20.Close()
                strreturntax = " "
                strcreditremark = " "
                ' rcc 1 reads purchases, with purchasedetail and the PUR- prefix. rcc 2 reads
                ' transfer-ins, with transferindetail and a prefix word taken from parameter
                ' tinreportword. Clone(-1) gives a separate cursor over the same rows, so
                ' rewinding it leaves rst9 and rst17 where they are.
                For rcc = 1 To 2 Step 1
                    If rcc = 1 Then
                        rst20 = rst9.Clone(-1)
                        strcreditremark = "PUR-"
                        strreturntax = "purchasedetail"
                    ElseIf rcc = 2 Then
                        rst20 = rst17.Clone(-1)
                        strcreditremark = GetParameterDataTable("tinreportword", False, 0) + "-"
                        strreturntax = "transferindetail"
                    End If
                    If rst20.State = 1 Then
                        If rst20.RecordCount > 0 Then rst20.MoveFirst()
                        Do While rst20.EOF = False
                            ' CDate turns the stored value into a date so it can be compared with
                            ' cd1; rows for other days wait for their own pass.
                            If CDate(rst20.Fields("sdate").Value) = cd1 Then
                                strcr = rst20.Fields("sno").Value
                                strsql = "select sum(total+excisecstamt+kotamount-discountamount) as TSale from  " & strreturntax & "  where sno ='" & LTrim(Replace(strcr, "'", "''")) & "' and taxper in (select taxplan.taxname from  taxplan where taxplanaccount = " & LTrim(Str(PC)) & ") "

                                If rst8.State = 1 Then rst8.Close()
                                rst8 = Nothing
                                rst8 = New ADODB.Recordset
                                rst8.Open(strsql, G_Con, 3, -1)
                                ' A null sum means none of the document's lines uses one of this
                                ' account's tax plans, so the document adds no row.
                                If IsDBNull(rst8.Fields("tsale").Value) = False Then

                                    myform.MSHFlexGrid1.set_TextMatrix(i, 3, Format(rst8.Fields("tsale").Value, "########0.00"))
                                    ' The amount passes through Format before it is added, so it
                                    ' is rounded to two decimals and the totals match the printed
                                    ' figures.
                                    TD = TD + Format(rst8.Fields("tsale").Value, "#########0.00")
                                    ' Adds a grid row before filling row i, so a blank row stays
                                    ' after it.
                                    myform.MSHFlexGrid1.Rows = myform.MSHFlexGrid1.Rows + 1
                                    myform.MSHFlexGrid1.set_TextMatrix(i, 0, Format(cd1, "dd/MM/yyyy"))
                                    If rst19.State = 1 Then rst19.Close()
                                    rst19 = Nothing
                                    rst19 = New ADODB.Recordset
                                    ' Looks up the party by the document's pcode and shows its
                                    ' name, with the document gross in parentheses.
                                    strsql = "select * from party where pcode=" & rst20.Fields("pcode").Value
                                    rst19.Open(strsql, G_Con, 3, -1)
                                    myform.MSHFlexGrid1.set_TextMatrix(i, 1, "By - " & LTrim(RTrim(rst19.Fields("pname").Value)) & " (" & Format(rst20.Fields("gross").Value, "#########0.00") & " )")
                                    myform.MSHFlexGrid1.set_TextMatrix(i, 2, strcreditremark & LTrim(RTrim(rst20.Fields("sno").Value)))
                                    myform.MSHFlexGrid1.set_TextMatrix(i, 4, "")
                                    ' On the debit side the running balance rises by the posted
                                    ' amount.
                                    Op = Op + Format(rst8.Fields("tsale").Value, "#########0.00")
                                    If Op > 0 Then
                                        myform.MSHFlexGrid1.set_TextMatrix(i, 5, Format(Op, "########0.00") & " Dr.")
                                    Else
                                        myform.MSHFlexGrid1.set_TextMatrix(i, 5, Format(Op * -1, "########0.00") & " Cr.")
                                    End If
                                    ' Re-reads the header row by sno from the table that matches
                                    ' rcc; its remarks become the narration.
                                    If rcc = 1 Then
                                        If rst22.State = 1 Then rst22.Close()
                                        rst22 = Nothing
                                        rst22 = New ADODB.Recordset
                                        strsql = "select * from purchase where sno='" & Replace(rst20.Fields("sno").Value & "", "'", "''") & "'"
                                        rst22.Open(strsql, G_Con, 3, -1)
                                    ElseIf rcc = 2 Then
                                        If rst22.State = 1 Then rst22.Close()
                                        rst22 = Nothing
                                        rst22 = New ADODB.Recordset
                                        strsql = "select * from transferin where sno='" & Replace(rst20.Fields("sno").Value & "", "'", "''") & "'"
                                        rst22.Open(strsql, G_Con, 3, -1)
                                    End If
                                    myform.MSHFlexGrid1.set_TextMatrix(i, 6, rst22.Fields("remarks").Value)
                                    i = i + 1
                                End If
                            End If
                            rst20.MoveNext()
                        Loop
                    End If
                Next

                ' Posted debit notes dated cd1 go to the credit column with the DBT- prefix.
                If rst11.State = 1 Then
                    If rst11.RecordCount > 0 Then rst11.MoveFirst()
                    Do While rst11.EOF = False
                        If CDate(rst11.Fields("creditdate").Value) = cd1 Then
                            strcr = rst11.Fields("creditno").Value

                            If rst8.State = 1 Then rst8.Close()
                            rst8 = Nothing
                            rst8 = New ADODB.Recordset
                            ' Sums amount - discount over the debit note's lines whose taxtype is
                            ' a tax plan posting to PC.
                            strsql = "Select sum(amount-discount) As TSale from  debitdetail  where creditno ='" & LTrim(RTrim(Replace(strcr, "'", "''"))) & "' and taxtype in (select taxplan.taxname from  taxplan where taxplanaccount = " & LTrim(Str(PC)) & ") "
                            rst8.Open(strsql, G_Con, 3, -1)
                            If rst8.State = 1 Then
                                If IsDBNull(rst8.Fields("tsale").Value) = False Then
                                    myform.MSHFlexGrid1.set_TextMatrix(i, 4, Format(rst8.Fields("tsale").Value, "########0.00"))
                                    ' The rounded amount is added to the credit total TC.
                                    TC = TC + Format(rst8.Fields("tsale").Value, "#########0.00")
                                    myform.MSHFlexGrid1.Rows = myform.MSHFlexGrid1.Rows + 1
                                    myform.MSHFlexGrid1.set_TextMatrix(i, 0, Format(cd1, "dd/MM/yyyy"))
                                    If rst19.State = 1 Then rst19.Close()
                                    rst19 = Nothing
                                    rst19 = New ADODB.Recordset
                                    strsql = "select * from party where pcode=" & rst11.Fields("pcode").Value
                                    rst19.Open(strsql, G_Con, 3, -1)
                                    myform.MSHFlexGrid1.set_TextMatrix(i, 1, "By - " & LTrim(RTrim(rst19.Fields("pname").Value)) & " " & Format(rst11.Fields("gross").Value, "#########0.00"))
                                    myform.MSHFlexGrid1.set_TextMatrix(i, 2, "DBT - " & LTrim(RTrim(rst11.Fields("creditno").Value)))
                                    ' On the credit side the running balance falls by the amount,
                                    ' so a debit note of 300 against a balance of 1000 Dr. leaves
                                    ' 700 Dr.
                                    Op = Op - Format(rst8.Fields("tsale").Value, "#########0.00")
                                    If Op > 0 Then
                                        myform.MSHFlexGrid1.set_TextMatrix(i, 5, Format(Op, "########0.00") & " Dr.")
                                    Else
                                        myform.MSHFlexGrid1.set_TextMatrix(i, 5, Format(Op * -1, "########0.00") & " Cr.")
                                    End If
                                    myform.MSHFlexGrid1.set_TextMatrix(i, 6, rst11.Fields("remarks").Value)
                                    i = i + 1
                                End If
                            End If
                        End If
                        rst11.MoveNext()
                    Loop
                End If
            ElseIf acctype = 13 Then
                ' Type 13: sales and transfer-outs post to the credit column and lower the
                ' balance; credit notes post to the debit column and raise it.
                If rst20.State = 1 Then rst20.Close()
                strreturntax = " "
                strcreditremark = " "

                ' rcc 1 is retail sale (SALE-), 2 wholesale (WHL-), and 3 transfer-out with its
                ' prefix read from parameter toutreportword. Each one sums over its own detail
                ' table, named in strreturntax.
                For rcc = 1 To 3 Step 1
                    If rcc = 1 Then
                        rst20 = rst15.Clone(-1)
                        strcreditremark = "SALE-"
                        strreturntax = "saledetail"
                    ElseIf rcc = 2 Then
                        rst20 = rst13.Clone(-1)
                        strcreditremark = "WHL-"
                        strreturntax = "wholesaledetail"
                    ElseIf rcc = 3 Then
                        rst20 = rst21.Clone(-1)
                        strcreditremark = GetParameterDataTable("toutreportword", False, 0) + "-"
                        strreturntax = "transferoutdetail"
                    End If
                    If rst20.State = 1 Then
                        If rst20.RecordCount > 0 Then rst20.MoveFirst()
                        Do While rst20.EOF = False
                            ' Invoices match on invdate, and invno identifies the document in its
                            ' detail table.
                            If CDate(rst20.Fields("invdate").Value) = cd1 Then
                                strcr = rst20.Fields("invno").Value
                                If rst18.State = 1 Then rst18.Close()
                                rst18 = Nothing
                                rst18 = New ADODB.Recordset
                                ' Works out the tax value of the invoice's saledetail lines under
                                ' this account's plans. With afterbefore = 1 the tax is on amount
                                ' less discount, otherwise on amount alone; for amount 1000,
                                ' discount 100 and percent 5 that gives 45 or 50.
                                rst18.Open("Select sum(iif(taxplan.afterbefore=1, ((saledetail.amount - saledetail.discount) * taxplan.percent / 100), saledetail.amount * taxplan.percent / 100))  As taxv from  saledetail inner join  taxplan On saledetail.taxper = taxplan.taxname where (saledetail.taxper In (Select taxplan.taxname from taxplan where taxplanaccount = " & LTrim(Str(PC)) & ")) And saledetail.invno ='" & LTrim(RTrim(Replace(strcr, "'", "''"))) & "'", G_Con, 3, -1)
                                If rst8.State = 1 Then rst8.Close()
                                rst8 = Nothing
                                rst8 = New ADODB.Recordset
                                ' The amount posted is the sum of amount - discount over detail
                                ' lines whose taxper is one of PC's tax plans. The detail table
                                ' name is joined into the SQL from strreturntax.
                                rst8.Open("select sum(" & strreturntax & ".amount - " & strreturntax & ".discount) as TSale from  " & strreturntax & "  where invno ='" & LTrim(RTrim(Replace(strcr, "'", "''"))) & "' and taxper in (select taxplan.taxname from  taxplan where taxplanaccount =" & LTrim(Str(PC)) & ")", G_Con, 3, -1)
                                ' A null sum means no line of the invoice falls under this
                                ' account, so no row is added.
                                If IsDBNull(rst8.Fields("tsale").Value) = False Then
                                    myform.MSHFlexGrid1.set_TextMatrix(i, 4, Format(rst8.Fields("tsale").Value, "########0.00"))
                                    TC = TC + Format(rst8.Fields("tsale").Value, "#########0.00")
                                    myform.MSHFlexGrid1.Rows = myform.MSHFlexGrid1.Rows + 1
                                    myform.MSHFlexGrid1.set_TextMatrix(i, 0, Format(cd1, "dd/MM/yyyy"))
                                    If rst19.State = 1 Then rst19.Close()
                                    rst19 = Nothing
                                    rst19 = New ADODB.Recordset
                                    strsql = "select * from party where pcode=" & rst20.Fields("pcode").Value
                                    rst19.Open(strsql, G_Con, 3, -1)
                                    ' The customer name and gross in parentheses are written only
                                    ' if the party lookup finds a row.
                                    If rst19.RecordCount > 0 Then myform.MSHFlexGrid1.set_TextMatrix(i, 1, "To - " & LTrim(rst19.Fields("pname").Value) & " (" & Format(rst20.Fields("gross").Value, "########0.00") & ")")
                                    myform.MSHFlexGrid1.set_TextMatrix(i, 2, strcreditremark & LTrim(rst20.Fields("invno").Value))
                                    myform.MSHFlexGrid1.set_TextMatrix(i, 3, "")
                                    ' Sales lower the running balance: 500 posted against 200 Dr.
                                    ' leaves -300, which prints as 300.00 Cr.
                                    Op = Op - Format(rst8.Fields("tsale").Value, "#########0.00")
                                    If Op > 0 Then
                                        myform.MSHFlexGrid1.set_TextMatrix(i, 5, Format(Op, "########0.00") & " Dr.")
                                    Else
                                        myform.MSHFlexGrid1.set_TextMatrix(i, 5, Format(Op * -1, "########0.00") & " Cr.")
                                    End If
                                    ' Re-reads the matching header (sale, wholesale or
                                    ' transferout) by invno to show its remarks as the narration.
                                    If rcc = 1 Then
                                        If rst22.State = 1 Then rst22.Close()
                                        rst22 = Nothing
                                        rst22 = New ADODB.Recordset
                                        strsql = "select * from sale where invno='" & Replace(rst20.Fields("invno").Value & "", "'", "''") & "'"
                                        rst22.Open(strsql, G_Con, 3, -1)
                                    ElseIf rcc = 2 Then
                                        If rst22.State = 1 Then rst22.Close()
                                        rst22 = Nothing
                                        rst22 = New ADODB.Recordset
                                        strsql = "select * from wholesale where invno='" & Replace(rst20.Fields("invno").Value & "", "'", "''") & "'"
                                        rst22.Open(strsql, G_Con, 3, -1)
                                    ElseIf rcc = 3 Then
                                        If rst22.State = 1 Then rst22.Close()
                                        rst22 = Nothing
                                        rst22 = New ADODB.Recordset
                                        strsql = "select * from transferout where invno='" & Replace(rst20.Fields("invno").Value & "", "'", "''") & "'"
                                        rst22.Open(strsql, G_Con, 3, -1)
                                    End If
                                    myform.MSHFlexGrid1.set_TextMatrix(i, 6, rst22.Fields("remarks").Value)
                                    i = i + 1
                                End If
                            End If
                            rst20.MoveNext()
                        Loop
                    End If
                Next

                ' Posted credit notes dated cd1 go to the debit column with the CDT- prefix and
                ' raise the balance.
                If rst23.State = 1 Then
                    If rst23.RecordCount > 0 Then rst23.MoveFirst()
                    Do While rst23.EOF = False
                        If CDate(rst23.Fields("creditdate").Value) = cd1 Then
                            strcr = rst23.Fields("creditno").Value

                            If rst8.State = 1 Then rst8.Close()
                            rst8 = Nothing
                            rst8 = New ADODB.Recordset
                            ' Sums amount - discount over the credit note's lines whose taxtype is
                            ' one of PC's tax plans.
                            strsql = "Select sum(amount-discount) As TSale from  creditdetail  where creditno ='" & LTrim(RTrim(Replace(strcr, "'", "''"))) & "' and taxtype in (select taxplan.taxname from  taxplan where taxplanaccount = " & LTrim(Str(PC)) & ") "
                            rst8.Open(strsql, G_Con, 3, -1)
                            If IsDBNull(rst8.Fields("tsale").Value) = False Then
                                myform.MSHFlexGrid1.set_TextMatrix(i, 3, Format(rst8.Fields("tsale").Value, "########0.00"))
                                TD = TD + Format(rst8.Fields("tsale").Value, "#########0.00")
                                myform.MSHFlexGrid1.Rows = myform.MSHFlexGrid1.Rows + 1
                                myform.MSHFlexGrid1.set_TextMatrix(i, 0, Format(cd1, "dd/MM/yyyy"))
                                If rst19.State = 1 Then rst19.Close()
                                rst19 = Nothing
                                rst19 = New ADODB.Recordset
                                strsql = "select * from party where pcode=" & rst23.Fields("pcode").Value
                                rst19.Open(strsql, G_Con, 3, -1)
                                myform.MSHFlexGrid1.set_TextMatrix(i, 1, "By - " & LTrim(RTrim(rst19.Fields("pname").Value)) & " " & Format(rst23.Fields("gross").Value, "#########0.00"))
                                myform.MSHFlexGrid1.set_TextMatrix(i, 2, "CDT - " & LTrim(RTrim(rst23.Fields("creditno").Value)))
                                ' A credit note of 150 against -400 (400 Cr.) brings the balance
                                ' to -250, printed as 250.00 Cr.
                                Op = Op + Format(rst8.Fields("tsale").Value, "#########0.00")
                                If Op > 0 Then
                                    myform.MSHFlexGrid1.set_TextMatrix(i, 5, Format(Op, "########0.00") & " Dr.")
                                Else
                                    myform.MSHFlexGrid1.set_TextMatrix(i, 5, Format(Op * -1, "########0.00") & " Cr.")
                                End If
                                myform.MSHFlexGrid1.set_TextMatrix(i, 6, rst23.Fields("remarks").Value)
                                i = i + 1
                            End If
                        End If
                        rst23.MoveNext()
                    Loop
                End If

            End If
            ' These common sources run for every account type after the type-specific ones, on the
            ' same day.
            If rst20.State = 1 Then rst20.Close()
            strreturntax = " "
            strcreditremark = " "
            strname = " "
            ' rcc 1 is money detail (MRT-), 2 journal (JRL-), 3 voucher (VHR-), 4 footer (prefix
            ' from its own type field) and 5 mjournal (no prefix). strreturntax names the detail
            ' table used to find the contra party, and strname names the header table used for
            ' narration.
            For rcc = 1 To 5 Step 1
                If rcc = 1 Then
                    ' For rcc 1 to 3, rst22 is a clone of the full header table; for 4 and 5 it is
                    ' closed.
                    rst20 = rst.Clone(-1)
                    rst22 = rst24.Clone(-1)
                    strreturntax = "moneydetail"
                    strname = "[Money]"
                    strcreditremark = "MRT-"
                ElseIf rcc = 2 Then
                    rst20 = rst4.Clone(-1)
                    rst22 = rst12.Clone(-1)
                    strreturntax = "journaldetail"
                    strname = "Journal"
                    strcreditremark = "JRL-"
                ElseIf rcc = 3 Then
                    rst20 = rst3.Clone(-1)
                    rst22 = rst6.Clone(-1)
                    strreturntax = "voucherdetail"
                    strname = "Voucher"
                    strcreditremark = "VHR-"
                ElseIf rcc = 4 Then
                    rst20 = rst5.Clone(-1)
                    If rst22.State = 1 Then rst22.Close()
                    strreturntax = "footerdetail"
                    strname = ""
                    strcreditremark = ""
                ElseIf rcc = 5 Then
                    rst20 = rst1.Clone(-1)
                    If rst22.State = 1 Then rst22.Close()
                    strreturntax = "mjournaldetail"
                    strname = "Mjournal"
                    strcreditremark = ""
                End If
                If rst20.State = 1 Then
                    If rst20.RecordCount > 0 Then rst20.MoveFirst()
                    Do While rst20.EOF = False
                        ' A row is added only for lines dated cd1 that belong to PC; other lines
                        ' of the same document were loaded but are skipped here.
                        If CDate(rst20.Fields("mdate").Value) = cd1 Then
                            If rst20.Fields("pcode").Value = PC Then
                                myform.MSHFlexGrid1.Rows = myform.MSHFlexGrid1.Rows + 1
                                myform.MSHFlexGrid1.set_TextMatrix(i, 0, Format(cd1, "dd/MM/yyyy"))
                                ' Footer rows take their number prefix from their own type field
                                ' instead of a fixed prefix.
                                If rcc <> 4 Then
                                    myform.MSHFlexGrid1.set_TextMatrix(i, 2, strcreditremark & LTrim(rst20.Fields("mno").Value))
                                Else
                                    myform.MSHFlexGrid1.set_TextMatrix(i, 2, rst20.Fields("type").Value & "-" & LTrim(rst20.Fields("mno").Value))
                                End If

                                ' strm holds the document number used to find the other side of
                                ' the entry.
                                strm = LTrim(rst20.Fields("mno").Value)
                                ' On a DR line for PC, the contra name comes from the first CR
                                ' line (by autoinc) with the same mno in the same detail table. It
                                ' is shown as "To name", and dramount goes to the debit column and
                                ' raises the balance.
                                If UCase(rst20.Fields("acctype").Value) = "DR" Then
                                    If rcc <> 4 Then
                                        If rst7.State = 1 Then rst7.Close()
                                        rst7 = Nothing
                                        rst7 = New ADODB.Recordset
                                        ' Queries the detail table named in strreturntax for the
                                        ' first CR line with this mno and joins party on pcode to
                                        ' get the name.
                                        rst7.Open("Select " & strreturntax & ".pcode, party.pname as p2str from  " & strreturntax & " inner join party on " & strreturntax & ".pcode = party.pcode where mno ='" & LTrim(Replace(strm, "'", "''")) & "' and ucase(acctype) = 'CR' order by autoinc ", G_Con, 3, -1)
                                    Else
                                        If rst7.State = 1 Then rst7.Close()
                                        rst7 = Nothing
                                        rst7 = New ADODB.Recordset
                                        ' Footer rows join party on partycode and take the first
                                        ' DR line of the same mno, not the opposite side.
                                        rst7.Open("select " & strreturntax & ".partycode,party.pname as p2str from  " & strreturntax & " inner join party on " & strreturntax & ".partycode = party.pcode where mno ='" & LTrim(Replace(strm, "'", "''")) & "' and ucase(acctype) = 'DR' order by autoinc ", G_Con, 3, -1)
                                    End If
                                    myform.MSHFlexGrid1.set_TextMatrix(i, 1, "To " & rst7.Fields("p2str").Value)
                                    myform.MSHFlexGrid1.set_TextMatrix(i, 4, "")
                                    TD = TD + rst20.Fields("dramount").Value
                                    myform.MSHFlexGrid1.set_TextMatrix(i, 3, Format(rst20.Fields("dramount").Value, "########0.00"))
                                    Op = Op + rst20.Fields("dramount").Value
                                Else
                                    ' CR lines mirror the DR case. The contra comes from the first
                                    ' DR line (first CR line for footer rows), shown as "By name",
                                    ' and cramount goes to the credit column and lowers the
                                    ' balance. A line marked neither DR nor CR gets no amount, but
                                    ' the balance is still printed.
                                    If UCase(rst20.Fields("acctype").Value) = "CR" Then
                                        If rcc <> 4 Then
                                            If rst7.State = 1 Then rst7.Close()
                                            rst7 = Nothing
                                            rst7 = New ADODB.Recordset
                                            rst7.Open("Select " & strreturntax & ".pcode, party.pname as p2str from  " & strreturntax & " inner join party on " & strreturntax & ".pcode = party.pcode where mno ='" & LTrim(Replace(strm, "'", "''")) & "' and ucase(acctype) = 'DR' order by autoinc ", G_Con, 3, -1)
                                        Else
                                            If rst7.State = 1 Then rst7.Close()
                                            rst7 = Nothing
                                            rst7 = New ADODB.Recordset
                                            rst7.Open("select " & strreturntax & ".partycode,party.pname as p2str from  " & strreturntax & " inner join party on " & strreturntax & ".partycode = party.pcode where mno ='" & LTrim(Replace(strm, "'", "''")) & "' and ucase(acctype) = 'CR' order by autoinc ", G_Con, 3, -1)
                                        End If
                                        myform.MSHFlexGrid1.set_TextMatrix(i, 1, "By " & rst7.Fields("p2str").Value)
                                        myform.MSHFlexGrid1.set_TextMatrix(i, 4, Format(rst20.Fields("cramount").Value, "########0.00"))
                                        TC = TC + rst20.Fields("cramount").Value
                                        myform.MSHFlexGrid1.set_TextMatrix(i, 3, "")
                                        Op = Op - rst20.Fields("cramount").Value
                                    End If
                                End If
                                ' The running balance is printed after each entry. Positive values
                                ' show Dr.; zero or negative values show Cr. with the sign
                                ' removed, for example Op = -80 prints "80.00 Cr.".
                                If Op > 0 Then
                                    myform.MSHFlexGrid1.set_TextMatrix(i, 5, Format(Op, "########0.00") & " Dr.")
                                Else
                                    myform.MSHFlexGrid1.set_TextMatrix(i, 5, Format(Op * -1, "########0.00") & " Cr.")
                                End If
                                ' Narration for money, journal, voucher and mjournal entries comes
                                ' from the header table named in strname, matched by mno.
                                If rcc <> 4 Then
                                    If rst2.State = 1 Then rst2.Close()
                                    rst2 = Nothing
                                    rst2 = New ADODB.Recordset
                                    ' Quotes in mno are doubled before it is placed in the SQL
                                    ' string.
                                    rst2.Open("select " & strname & ".* from  " & strname & " where mno='" & Replace(LTrim(rst20.Fields("mno").Value), "'", "''") & "'", G_Con, 3, -1)
                                    If rst2.RecordCount > 0 Then
                                        myform.MSHFlexGrid1.set_TextMatrix(i, 6, rst2.Fields("narration").Value)
                                        If rst22.Fields("mop").Value <> "C" Then
                                            myform.MSHFlexGrid1.set_TextMatrix(i, 8, "No. " & LTrim(RTrim(rst2.Fields("mopno").Value)) & " Dt." & Format(rst2.Fields("mopdate").Value, "dd/MM/yy") & ", " & LTrim(RTrim(rst2.Fields("moppay").Value)) & ", " & LTrim(RTrim(rst2.Fields("mopbank").Value)) & " C. Dt." & Format(rst2.Fields("cleardate").Value, "dd/MM/yy"))
                                        End If
                                    End If
                                Else
                                    ' Footer entries take their narration from their own remarks
                                    ' field.
                                    myform.MSHFlexGrid1.set_TextMatrix(i, 6, rst20.Fields("remarks").Value)
                                End If
                                i = i + 1
                            End If
                        End If
                        rst20.MoveNext()
                    Loop
                End If
            Next
            ' Moves to the next day; the loop ends once cd1 passes cdt2.
            cd1 = cd1.AddDays(1)
        End While

        ' The totals row is appended after the blank spare row, and i is taken from Rows, so one
        ' empty row separates the entries from the totals.
        i = i + 2
        myform.MSHFlexGrid1.Rows = myform.MSHFlexGrid1.Rows + 1
        i = myform.MSHFlexGrid1.Rows - 1
        myform.MSHFlexGrid1.set_TextMatrix(i, 1, "Total : ")
        ' Writes the credit total TC, the debit total TD and the closing balance Op, using the
        ' same Dr./Cr. rule as the running rows.
        myform.MSHFlexGrid1.set_TextMatrix(i, 4, Format(TC, "########0.00"))
        myform.MSHFlexGrid1.set_TextMatrix(i, 3, Format(TD, "########0.00"))
        If Op > 0 Then
            myform.MSHFlexGrid1.set_TextMatrix(i, 5, Format(Op, "########0.00") & " Dr.")
        Else
            myform.MSHFlexGrid1.set_TextMatrix(i, 5, Format(Op * -1, "########0.00") & " Cr.")
        End If

        ' Records the view with the form title and the first 200 characters of the heading, under
        ' LoginOperator.
        WriteUserlog(myform.Text, Mid(myform.Label3.Text, 1, 200), logdetail, LoginOperator, "", "", "", "", Nothing, 1, 0)
    End Sub

End Module
