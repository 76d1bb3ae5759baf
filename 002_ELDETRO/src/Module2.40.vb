' Builds an on-screen ledger for party code PC in myform's MSHFlexGrid1 over the period cdt1 to
' cdt2. V5Ledger first loads every document and account detail table it needs for the period. It
' then steps through each day and rescans every set for rows of that day, adding one grid row per
' posting in a fixed order of sources. A running balance, seeded from ReturnFreightBalance, is
' updated after every posting and shown with a Dr. or Cr. suffix, while tot and tot1 add up the
' debit and credit columns for the closing total row. The grid must be sized and headed before the
' day loop, because each posting grows Rows by one and writes at index i.
Imports ADODB
Imports PmsCommonNet4V2.PMSCommon


Partial Module Module2
    ''' <summary>
    ''' PC is only read, never reassigned, although it is passed ByRef. myform is late-bound, so its
    ''' grid and labels are reached by name at run time.
    ''' </summary>
    Public Sub V5Ledger(ByVal myform As Object, ByRef PC As Integer)
        ' With this in force, any failing statement is skipped and the next one runs, so a missing
        ' field, a closed recordset or an empty lookup leaves the variable or grid cell as it was
        ' instead of ending the report.
        On Error Resume Next
        Dim textfile As Object
        Dim rsadv As New ADODB.Recordset
        Dim rspsale As New ADODB.Recordset
        Dim fname As [String] = [String].Empty
        Dim acc As [String] = [String].Empty
        Dim amt As Double
        ' Holds the name of the column read from stock documents. It starts empty and is given a
        ' name only when PC is 10, so those document sources feed the ledger only for that
        ' account.
        Dim freight As [String] = [String].Empty
        Dim stype As Integer
        Dim i As Integer
        Dim j As Integer
        Dim k As Integer
        Dim m As Integer
        Dim jrlcount As Integer
        Dim vchcount As Integer
        Dim moncount As Integer
        Dim crdcount As Integer
        Dim toutcount As Integer
        Dim salecount As Integer
        Dim accounttype As Integer
        ' Reused as the prefix put before each document number in the "No." column, for example
        ' "PUR-" or "SALE-".
        Dim ordby As [String] = [String].Empty
        ' Names the detail table of the current source; it is spliced into the counterpart-party
        ' queries in the account loop.
        Dim tablename As [String] = [String].Empty
        Dim rsmjournal As New ADODB.Recordset
        Dim rsfooter As New ADODB.Recordset
        Dim rsjournaldetail As New ADODB.Recordset
        Dim rs12 As New ADODB.Recordset
        Dim rs11 As New ADODB.Recordset
        Dim rs1tracking As New ADODB.Recordset
        Dim rs2tracking As New ADODB.Recordset
        Dim rswholesale As New ADODB.Recordset
        Dim rspurchase As New ADODB.Recordset
        Dim rssale As New ADODB.Recordset
        Dim partyname As [String] = [String].Empty
        Dim strsql As [String] = [String].Empty
        Dim rs1party As New ADODB.Recordset
        Dim rs2party As New ADODB.Recordset
        Dim rs11party As New ADODB.Recordset
        Dim rs12party As New ADODB.Recordset
        Dim rsadjl As New ADODB.Recordset
        Dim rsmadjl As New ADODB.Recordset
        Dim rs1parameter As New ADODB.Recordset
        ' Each recordset here is closed if open (State 1), replaced with a fresh object and opened
        ' as a static cursor on G_Con, so RecordCount and Clone are usable later.
        If rs1party.State = 1 Then rs1party.Close()
        rs1party = Nothing
        rs1party = New ADODB.Recordset
        strsql = "select * from party"
        rs1party.Open(strsql, G_Con, CursorTypeEnum.adOpenStatic)

        If rs2party.State = 1 Then rs2party.Close()
        rs2party = Nothing
        rs2party = New ADODB.Recordset
        ' The table name is bracketed because MONEY is a reserved word in Access SQL; acc uses the
        ' same bracketed form further down.
        strsql = "select * from [money]"
        rs2party.Open(strsql, G_Con, CursorTypeEnum.adOpenStatic)

        If rs11party.State = 1 Then rs11party.Close()
        rs11party = Nothing
        rs11party = New ADODB.Recordset
        strsql = "select * from voucher"
        rs11party.Open(strsql, G_Con, CursorTypeEnum.adOpenStatic)

        If rs12party.State = 1 Then rs12party.Close()
        rs12party = Nothing
        rs12party = New ADODB.Recordset
        strsql = "select * from journal"
        rs12party.Open(strsql, G_Con, CursorTypeEnum.adOpenStatic)


        ' Only the first parameter row is read later, for the report words used as transfer-in and
        ' transfer-out number prefixes.
        If rs1parameter.State = 1 Then rs1parameter.Close()
        rs1parameter = Nothing
        rs1parameter = New ADODB.Recordset
        strsql = "select * from parameter"
        rs1parameter.Open(strsql, G_Con, CursorTypeEnum.adOpenStatic)

        Dim typlab As [String] = [String].Empty
        Dim dat As Date
        Dim tot1 As Double = 0
        Dim tot As Double = 0
        Dim invdate As Date
        Dim rs1 As New ADODB.Recordset
        Dim rs2 As New ADODB.Recordset
        Dim rshmfg12 As New ADODB.Recordset
        Dim rshmfg1 As New ADODB.Recordset
        Dim rshmfg2 As New ADODB.Recordset
        ' Indexes 1 to 7 hold the column captions, and slot 0 stays empty, so the header loop
        ' reads Data1(k + 1) for grid column k.
        Dim Data1(7) As [String]

        ' The grid is emptied before anything is looked up, so an unknown party leaves an empty
        ' grid on a shown form.
        myform.Show()
        myform.MSHFlexGrid1.ClearStructure()
        myform.MSHFlexGrid1.Rows = 0

        '********** LEDGER ACCOUNTS
        If rs1party.State = 1 Then rs1party.Close()
        rs1party = Nothing
        rs1party = New ADODB.Recordset
        ' This reuses rs1party, which first held the whole party table, to fetch only the selected
        ' party's name for the titles.
        strsql = "select * from party where pcode=" & PC
        rs1party.Open(strsql, G_Con, CursorTypeEnum.adOpenStatic)
        If rs1party.RecordCount > 0 Then
            partyname = rs1party.Fields("pname").Value
            accounttype = rs1party.Fields("accounttype").Value
        Else
            ' The sub exits here before any grid rows, labels or log entry are written.
            MsgBox("party Not Found")
            Exit Sub
        End If

        ' The opening balance runs from the financial year start in Mytable1000's current row to
        ' the day before cdt1. A positive result is later shown as Dr. and a negative one as Cr.
        invdate = Mytable1000.Fields("yearfrom").Value
        Dim rsporec As Double = ReturnFreightBalance(PC, invdate, cdt1.AddDays(-1), Nothing, Nothing)

        myform.MSHFlexGrid1.ClearStructure()

        If myform.MSHFlexGrid1.Visible = False Then myform.MSHFlexGrid1.Visible = True
        salecount = 0
        If rssale.State = 1 Then rssale.Close()
        rssale = Nothing
        rssale = New ADODB.Recordset
        ' Each date literal is rebuilt from the text of cdt1 and cdt2 by taking characters 4-5,
        ' 1-2 and 7-10. So text in dd/MM/yyyy form becomes #MM-dd-yyyy#, the month-first order
        ' that Access date literals expect.
        strsql = "select sale.* from  sale where invdate between #" & Mid(cdt1, 4, 2) & "-" & Mid(cdt1, 1, 2) & "-" & Mid(cdt1, 7, 4) & "# and #" & Mid(cdt2, 4, 2) & "-" & Mid(cdt2, 1, 2) & "-" & Mid(cdt2, 7, 4) & "# order by [invdate],autoinc"
        rssale.Open(strsql, G_Con, CursorTypeEnum.adOpenStatic)
        ' These counting loops walk the recordset to EOF and then rewind it. The day loop only
        ' works through Clones, or rewinds first, so cursor position here does not affect what is
        ' shown.
        If rssale.RecordCount > 0 Then
            rssale.MoveFirst()
            Do While rssale.EOF <> True
                salecount = salecount + 1
                rssale.MoveNext()
            Loop
        End If
        If rssale.RecordCount > 0 Then rssale.MoveFirst()

        If rspurchase.State = 1 Then rspurchase.Close()
        rspurchase = Nothing
        rspurchase = New ADODB.Recordset
        ' Purchases are selected by sdate, which is also the field the day loop matches them on.
        rspurchase.Open("select purchase.* from  purchase where sdate between #" & Mid(cdt1, 4, 2) & "-" & Mid(cdt1, 1, 2) & "-" & Mid(cdt1, 7, 4) & "# and #" & Mid(cdt2, 4, 2) & "-" & Mid(cdt2, 1, 2) & "-" & Mid(cdt2, 7, 4) & "# order by [invdate],autoinc", G_Con, CursorTypeEnum.adOpenStatic)
        If rspurchase.RecordCount > 0 Then
            rspurchase.MoveFirst()
            Do While rspurchase.EOF <> True
                rspurchase.MoveNext()
            Loop
        End If
        If rspurchase.RecordCount > 0 Then rspurchase.MoveFirst()
        salecount = 0
        If rswholesale.State = 1 Then rswholesale.Close()
        rswholesale = Nothing
        rswholesale = New ADODB.Recordset
        rswholesale.Open("select wholesale.* from  wholesale where invdate between #" & Mid(cdt1, 4, 2) & "-" & Mid(cdt1, 1, 2) & "-" & Mid(cdt1, 7, 4) & "# and #" & Mid(cdt2, 4, 2) & "-" & Mid(cdt2, 1, 2) & "-" & Mid(cdt2, 7, 4) & "# order by [invdate],[invno]", G_Con, CursorTypeEnum.adOpenStatic)
        If rswholesale.RecordCount > 0 Then
            rswholesale.MoveFirst()
            Do While rswholesale.EOF <> True
                salecount = salecount + 1
                rswholesale.MoveNext()
            Loop
        End If
        If rswholesale.RecordCount > 0 Then rswholesale.MoveFirst()
        toutcount = 0
        If rs2tracking.State = 1 Then rs2tracking.Close()
        rs2tracking = Nothing
        rs2tracking = New ADODB.Recordset
        ' Transfers, credit notes and debit notes are limited to rows flagged postinginaccount, so
        ' unflagged ones never reach the ledger.
        rs2tracking.Open("select transferout.* from  transferout where invdate between #" & Mid(cdt1, 4, 2) & "-" & Mid(cdt1, 1, 2) & "-" & Mid(cdt1, 7, 4) & "# and #" & Mid(cdt2, 4, 2) & "-" & Mid(cdt2, 1, 2) & "-" & Mid(cdt2, 7, 4) & "# and postinginaccount = true Order by [invdate],val(invno)", G_Con, CursorTypeEnum.adOpenStatic)
        If rs2tracking.RecordCount > 0 Then
            rs2tracking.MoveFirst()
            Do While rs2tracking.EOF <> True
                salecount = salecount + 1
                rs2tracking.MoveNext()
            Loop
        End If
        If rs2tracking.RecordCount > 0 Then rs2tracking.MoveFirst()

        If rs1tracking.State = 1 Then rs1tracking.Close()
        rs1tracking = Nothing
        rs1tracking = New ADODB.Recordset
        rs1tracking.Open("select transferin.* from  transferin where sdate between #" & Mid(cdt1, 4, 2) & "-" & Mid(cdt1, 1, 2) & "-" & Mid(cdt1, 7, 4) & "# and #" & Mid(cdt2, 4, 2) & "-" & Mid(cdt2, 1, 2) & "-" & Mid(cdt2, 7, 4) & "# and postinginaccount = true Order by [sdate],autoinc", G_Con, CursorTypeEnum.adOpenStatic)
        If rs1tracking.RecordCount > 0 Then
            rs1tracking.MoveFirst()
            Do While rs1tracking.EOF <> True
                rs1tracking.MoveNext()
            Loop
        End If
        If rs1tracking.RecordCount > 0 Then rs1tracking.MoveFirst()

        crdcount = 0
        If rs11.State = 1 Then rs11.Close()
        rs11 = Nothing
        rs11 = New ADODB.Recordset
        ' Credit and debit notes share the column names creditdate and creditno, and are told
        ' apart only by their table.
        rs11.Open("select credit.* from  credit where creditdate between #" & Mid(cdt1, 4, 2) & "-" & Mid(cdt1, 1, 2) & "-" & Mid(cdt1, 7, 4) & "# and #" & Mid(cdt2, 4, 2) & "-" & Mid(cdt2, 1, 2) & "-" & Mid(cdt2, 7, 4) & "# and postinginaccount = true order by [creditdate],val(creditno)", G_Con, CursorTypeEnum.adOpenStatic)
        If rs11.RecordCount > 0 Then
            rs11.MoveFirst()
            Do While rs11.EOF <> True
                crdcount = crdcount + 1
                rs11.MoveNext()
            Loop
        End If
        If rs11.RecordCount > 0 Then rs11.MoveFirst()
        If rs12.State = 1 Then rs12.Close()
        rs12 = Nothing
        rs12 = New ADODB.Recordset
        rs12.Open("select debit.* from  debit where creditdate between #" & Mid(cdt1, 4, 2) & "-" & Mid(cdt1, 1, 2) & "-" & Mid(cdt1, 7, 4) & "# and #" & Mid(cdt2, 4, 2) & "-" & Mid(cdt2, 1, 2) & "-" & Mid(cdt2, 7, 4) & "# and postinginaccount = true order by [creditdate],val(creditno)", G_Con, CursorTypeEnum.adOpenStatic)
        If rs12.RecordCount > 0 Then
            rs12.MoveFirst()
            Do While rs12.EOF <> True
                rs12.MoveNext()
            Loop
        End If
        If rs12.RecordCount > 0 Then rs12.MoveFirst()
        moncount = 0
        If rs1.State = 1 Then rs1.Close()
        rs1 = Nothing
        rs1 = New ADODB.Recordset
        ' Money receipt lines are restricted to PC directly. The voucher, journal and mjournal
        ' queries below instead take every line of any entry that has a PC line, so counterpart
        ' lines are also loaded.
        rs1.Open("select moneydetail.* from  moneydetail where mdate between #" & Mid(cdt1, 4, 2) & "-" & Mid(cdt1, 1, 2) & "-" & Mid(cdt1, 7, 4) & "# and #" & Mid(cdt2, 4, 2) & "-" & Mid(cdt2, 1, 2) & "-" & Mid(cdt2, 7, 4) & "# and pcode = " & LTrim(Str(PC)) & " order by [mdate],val(mno)", G_Con, CursorTypeEnum.adOpenStatic)
        If rs1.RecordCount > 0 Then
            rs1.MoveFirst()
            Do While rs1.EOF <> True
                moncount = moncount + 1
                rs1.MoveNext()
            Loop
        End If
        vchcount = 0
        If rs2.State = 1 Then rs2.Close()
        rs2 = Nothing
        rs2 = New ADODB.Recordset
        ' The inner subquery finds voucher numbers with a line for PC, the middle one keeps those
        ' whose voucher header date falls in the period, and the outer one returns all their
        ' lines.
        rs2.Open("select voucherdetail.* from  voucherdetail where mno in (select voucher.mno from  voucher where mno in (select voucherdetail.mno from  voucherdetail where pcode = " & LTrim(Str(PC)) & ") and  mdate between #" & Mid(cdt1, 4, 2) & "-" & Mid(cdt1, 1, 2) & "-" & Mid(cdt1, 7, 4) & "# and #" & Mid(cdt2, 4, 2) & "-" & Mid(cdt2, 1, 2) & "-" & Mid(cdt2, 7, 4) & "#) order by [mdate],val(mno)", G_Con, CursorTypeEnum.adOpenStatic)
        If rs2.RecordCount > 0 Then
            rs2.MoveFirst()
            Do While rs2.EOF <> True
                vchcount = vchcount + 1
                rs2.MoveNext()
            Loop
        End If
        jrlcount = 0
        If rsjournaldetail.State = 1 Then rsjournaldetail.Close()
        rsjournaldetail = Nothing
        rsjournaldetail = New ADODB.Recordset
        rsjournaldetail.Open("select journaldetail.* from  journaldetail where mno in (select journal.mno from  journal where mno in (select journaldetail.mno from  journaldetail where pcode = " & LTrim(Str(PC)) & ") and  mdate between #" & Mid(cdt1, 4, 2) & "-" & Mid(cdt1, 1, 2) & "-" & Mid(cdt1, 7, 4) & "# and #" & Mid(cdt2, 4, 2) & "-" & Mid(cdt2, 1, 2) & "-" & Mid(cdt2, 7, 4) & "#) order by [mdate],val(mno)", G_Con, CursorTypeEnum.adOpenStatic)
        If rsjournaldetail.RecordCount > 0 Then
            rsjournaldetail.MoveFirst()
            Do While rsjournaldetail.EOF <> True
                vchcount = vchcount + 1
                rsjournaldetail.MoveNext()
            Loop
        End If
        If rsfooter.State = 1 Then rsfooter.Close()
        rsfooter = Nothing
        rsfooter = New ADODB.Recordset
        ' Footer lines are chosen by voucher numbers that have a PC line dated in the period,
        ' using the detail row's own mdate rather than a header table.
        rsfooter.Open("select footerdetail.* from  footerdetail where mno in (select footerdetail.mno from  footerdetail where pcode = " & LTrim(Str(PC)) & " and  mdate between #" & Mid(cdt1, 4, 2) & "-" & Mid(cdt1, 1, 2) & "-" & Mid(cdt1, 7, 4) & "# and #" & Mid(cdt2, 4, 2) & "-" & Mid(cdt2, 1, 2) & "-" & Mid(cdt2, 7, 4) & "#) order by [mdate],val(mno)", G_Con, CursorTypeEnum.adOpenStatic)
        If rsfooter.RecordCount > 0 Then rsfooter.MoveFirst()
        If rsmjournal.State = 1 Then rsmjournal.Close()
        rsmjournal = Nothing
        rsmjournal = New ADODB.Recordset
        rsmjournal.Open("select mjournaldetail.* from  mjournaldetail where mno in (select mjournal.mno from  mjournal where mno in (select mjournaldetail.mno from  mjournaldetail where pcode = " & LTrim(Str(PC)) & ") and  mdate between #" & Mid(cdt1, 4, 2) & "-" & Mid(cdt1, 1, 2) & "-" & Mid(cdt1, 7, 4) & "# and #" & Mid(cdt2, 4, 2) & "-" & Mid(cdt2, 1, 2) & "-" & Mid(cdt2, 7, 4) & "#) order by [mdate],val(mno)", G_Con, CursorTypeEnum.adOpenStatic)
        If rsmjournal.RecordCount > 0 Then rsmjournal.MoveFirst()

        ' There are seven columns (0 to 6) and three starting rows: header, opening balance, and
        ' one spare row that each posting fills after adding the next.
        m = 7
        myform.MSHFlexGrid1.Rows = 3
        myform.MSHFlexGrid1.set_Cols(m)
        myform.MSHFlexGrid1.FixedCols = 0
        myform.MSHFlexGrid1.FixedRows = 1
        myform.Text = "LEDGER -  " & LTrim(RTrim(partyname))
        myform.Label1.Text = "LEDGER"
        myform.Label2.Text = LTrim(RTrim(partyname))
        ' The long heading is also written to the user log at the end, cut to its first 200
        ' characters.
        myform.Label3.Text = "LEDGER -  " & LTrim(RTrim(partyname)) & " From: " & Format(cdt1, "long date") & Space(5) & " To: " & Format(cdt2, "long date")
        Data1(1) = "Date"
        Data1(2) = "Particulars"
        Data1(3) = "No."
        Data1(4) = "Debit Amt."
        Data1(5) = "Credit Amt."
        Data1(6) = "Balance"
        Data1(7) = "Narration"
        For k = 0 To 6
            myform.MSHFlexGrid1.set_ColWidth(k, 1500)
            myform.MSHFlexGrid1.set_TextMatrix(0, k, Data1(k + 1))
        Next
        ' Alignment 1 is left-centre and 7 is right-centre in the MSHFlexGrid alignment constants,
        ' so the three amount columns (3 to 5) align right.
        myform.MSHFlexGrid1.set_ColAlignment(0, 1)
        myform.MSHFlexGrid1.set_ColAlignment(1, 1)
        myform.MSHFlexGrid1.set_ColAlignment(2, 1)
        myform.MSHFlexGrid1.set_ColAlignment(3, 7)
        myform.MSHFlexGrid1.set_ColAlignment(4, 7)
        myform.MSHFlexGrid1.set_ColAlignment(5, 7)
        myform.MSHFlexGrid1.set_ColAlignment(6, 1)
        ' These widths override the uniform 1500 set in the header loop; only the last assignment
        ' to a column counts.
        myform.MSHFlexGrid1.set_ColWidth(0, 1500)
        myform.MSHFlexGrid1.set_ColWidth(1, 3500)
        myform.MSHFlexGrid1.set_ColWidth(2, 1500)
        myform.MSHFlexGrid1.set_ColWidth(3, 1500)
        myform.MSHFlexGrid1.set_ColWidth(4, 1500)
        myform.MSHFlexGrid1.set_ColWidth(5, 2000)
        myform.MSHFlexGrid1.set_ColWidth(6, 3000)

        dat = cdt1
        j = 0
        ' Row 1 carries the opening balance in the Balance column. An opening balance of exactly
        ' zero leaves that cell blank, unlike the running rows.
        myform.MSHFlexGrid1.set_TextMatrix(1, 1, "Op. Bal. :")
        If rsporec > 0 Then
            myform.MSHFlexGrid1.set_TextMatrix(1, 5, Format(rsporec, "########0.00") & " Dr.")
        ElseIf rsporec < 0 Then
            myform.MSHFlexGrid1.set_TextMatrix(1, 5, Format(rsporec * -1, "########0.00") & " Cr.")
        End If
        ' Postings start at row 2, and i always points at the next row to fill.
        i = 2
        ' One pass per calendar day from cdt1 through cdt2 inclusive. Every source is rescanned in
        ' full each day, so run time grows with days times rows.
        Do While dat <= cdt2
            If rs1party.RecordCount > 0 Then rs1party.MoveFirst()
            If rshmfg1.State = 1 Then rshmfg1.Close()

            tablename = " "
            ordby = " "
            ' Inward documents come first each day: purchases, then transfers in. Both are matched
            ' on sdate and numbered from sno.
            For stype = 1 To 2
                If stype = 1 Then
                    rshmfg1 = rspurchase.Clone()
                    tablename = "purchasedetail"
                    ordby = "PUR-"
                ElseIf stype = 2 Then
                    rshmfg1 = rs1tracking.Clone()
                    tablename = "transferindetail"
                    ' The transfer-in prefix is the parameter table's report word followed by a
                    ' hyphen.
                    ordby = rs1parameter.Fields("tinreportword").Value + "-"
                End If
                If rshmfg1.State = 1 Then
                    If rshmfg1.RecordCount > 0 Then rshmfg1.MoveFirst()
                    Do While rshmfg1.EOF <> True
                        If CDate(rshmfg1.Fields("sdate").Value) = dat Then
                            ' The misspelt column name is kept as written for purchase, transfer,
                            ' sale and wholesale rows, while credit notes read "freight".
                            If PC = 10 Then freight = "frieght"
                            ' The field is rounded to two decimals through its formatted text
                            ' before being assigned, for example 12.3456 becomes "12.35" and then
                            ' 12.35.
                            amt = Format(rshmfg1.Fields(freight).Value, "########0.00")
                            ' Documents with no freight amount add no row.
                            If amt <> 0 Then
                                myform.MSHFlexGrid1.Rows = myform.MSHFlexGrid1.Rows + 1
                                myform.MSHFlexGrid1.set_TextMatrix(i, 0, Format(dat, "dd/MM/yyyy"))
                                ' Each posting re-queries party by the document's own pcode to
                                ' name the other party. The selected party's name was captured
                                ' earlier, so overwriting rs1party is harmless to the titles.
                                If rs1party.State = 1 Then rs1party.Close()
                                rs1party = Nothing
                                rs1party = New ADODB.Recordset
                                strsql = "select * from party where pcode=" & rshmfg1.Fields("pcode").Value
                                rs1party.Open(strsql, G_Con, CursorTypeEnum.adOpenStatic)
                                ' The particulars show the document party and its gross amount,
                                ' for example "To - name  (1500.00)". If the party is missing, the
                                ' cell stays empty.
                                If rs1party.RecordCount > 0 Then myform.MSHFlexGrid1.set_TextMatrix(i, 1, "To - " & LTrim(rs1party.Fields("pname").Value) & "  (" & Format(rshmfg1.Fields("gross").Value, "########0.00") & ")")
                                myform.MSHFlexGrid1.set_TextMatrix(i, 2, ordby & LTrim(rshmfg1.Fields("sno").Value))
                                ' For inward documents a positive amount is a debit (column 3,
                                ' added to tot, raising the balance) and a negative one is a
                                ' credit of its absolute value (column 4, added to tot1, lowering
                                ' the balance).
                                If PC = 10 Then
                                    If amt > 0 Then
                                        myform.MSHFlexGrid1.set_TextMatrix(i, 3, Format(amt, "#########0.00"))
                                        tot = tot + Format(amt, "#########0.00")
                                        rsporec = rsporec + amt
                                    Else
                                        myform.MSHFlexGrid1.set_TextMatrix(i, 4, Format(amt * -1, "########0.00"))
                                        tot1 = tot1 + Format(amt * -1, "#########0.00")
                                        rsporec = rsporec - Format(amt * -1, "#########0.00")
                                    End If
                                End If
                                ' The balance column shows the magnitude with Dr. when positive
                                ' and Cr. otherwise, so an exact zero prints "0.00 Cr.". Example:
                                ' opening 100, purchase freight 25 gives "125.00 Dr.", then sale
                                ' freight 150 gives "25.00 Cr.".
                                If rsporec > 0 Then
                                    myform.MSHFlexGrid1.set_TextMatrix(i, 5, Format(rsporec, "########0.00") & " Dr.")
                                Else
                                    myform.MSHFlexGrid1.set_TextMatrix(i, 5, Format(rsporec * -1, "########0.00") & " Cr.")
                                End If
                                myform.MSHFlexGrid1.set_TextMatrix(i, 6, rshmfg1.Fields("remarks").Value)
                                i = i + 1
                            End If
                        End If
                        rshmfg1.MoveNext()
                    Loop
                End If
            Next

            If rshmfg1.State = 1 Then rshmfg1.Close()

            tablename = " "
            ordby = " "
            ' Outward documents follow: retail sales, wholesale, then transfers out, all matched
            ' on invdate and numbered from invno.
            For stype = 1 To 3
                If stype = 1 Then
                    rshmfg1 = rssale.Clone()
                    tablename = "saledetail"
                    ordby = "SALE-"
                ElseIf stype = 2 Then
                    rshmfg1 = rswholesale.Clone()
                    tablename = "wholesaledetail"
                    ordby = "WHL-"
                ElseIf stype = 3 Then
                    rshmfg1 = rs2tracking.Clone()
                    tablename = "transferoutdetail"
                    ' The transfer-out prefix comes from the parameter table, in the same way as
                    ' the transfer-in prefix.
                    ordby = rs1parameter.Fields("toutreportword").Value + "-"
                End If
                If rshmfg1.State = 1 Then
                    If rshmfg1.RecordCount > 0 Then rshmfg1.MoveFirst()
                    Do While rshmfg1.EOF <> True
                        If CDate(rshmfg1.Fields("invdate").Value) = dat Then
                            If PC = 10 Then freight = "frieght"
                            amt = Format(rshmfg1.Fields(freight).Value, "########0.00")
                            If amt <> 0 Then
                                myform.MSHFlexGrid1.Rows = myform.MSHFlexGrid1.Rows + 1
                                myform.MSHFlexGrid1.set_TextMatrix(i, 0, Format(dat, "dd/MM/yyyy"))
                                If rs1party.State = 1 Then rs1party.Close()
                                rs1party = Nothing
                                rs1party = New ADODB.Recordset
                                strsql = "select * from party where pcode=" & rshmfg1.Fields("pcode").Value
                                rs1party.Open(strsql, G_Con, CursorTypeEnum.adOpenStatic)
                                If rs1party.RecordCount > 0 Then myform.MSHFlexGrid1.set_TextMatrix(i, 1, "To - " & LTrim(rs1party.Fields("pname").Value) & "  (" & Format(rshmfg1.Fields("gross").Value, "########0.00") & ")")
                                myform.MSHFlexGrid1.set_TextMatrix(i, 2, ordby & LTrim(rshmfg1.Fields("invno").Value))
                                If PC = 10 Then
                                    ' The signs are reversed from the inward case: a positive
                                    ' outward amount is a credit that lowers the balance, and the
                                    ' opposite column is blanked.
                                    If amt > 0 Then
                                        myform.MSHFlexGrid1.set_TextMatrix(i, 4, Format(amt, "#########0.00"))
                                        tot1 = tot1 + Format(amt, "#########0.00")
                                        rsporec = rsporec - Format(amt, "#########0.00")
                                        myform.MSHFlexGrid1.set_TextMatrix(i, 3, "")
                                    Else
                                        myform.MSHFlexGrid1.set_TextMatrix(i, 3, Format(amt * -1, "########0.00"))
                                        tot = tot + Format(amt * -1, "#########0.00")
                                        rsporec = rsporec + Format(amt * -1, "#########0.00")
                                        myform.MSHFlexGrid1.set_TextMatrix(i, 4, "")
                                    End If
                                End If
                                If rsporec > 0 Then
                                    myform.MSHFlexGrid1.set_TextMatrix(i, 5, Format(rsporec, "########0.00") & " Dr.")
                                Else
                                    myform.MSHFlexGrid1.set_TextMatrix(i, 5, Format(rsporec * -1, "########0.00") & " Cr.")
                                End If
                                myform.MSHFlexGrid1.set_TextMatrix(i, 6, rshmfg1.Fields("remarks").Value)
                                i = i + 1
                            End If
                        End If
                        rshmfg1.MoveNext()
                    Loop
                End If
            Next

            ' Credit notes are posted like inward documents: positive freight is a debit. Their
            ' particulars start with "By -" and their numbers with "CDT-".
            If rs11.State = 1 Then
                If rs11.RecordCount > 0 Then rs11.MoveFirst()
                Do While rs11.EOF <> True
                    If CDate(rs11.Fields("creditdate").Value) = dat Then
                        If PC = 10 Then freight = "freight"
                        amt = Format(rs11.Fields(freight).Value, "########0.00")
                        If amt <> 0 Then
                            myform.MSHFlexGrid1.Rows = myform.MSHFlexGrid1.Rows + 1
                            myform.MSHFlexGrid1.set_TextMatrix(i, 0, Format(dat, "dd/MM/yyyy"))
                            If rs1party.State = 1 Then rs1party.Close()
                            rs1party = Nothing
                            rs1party = New ADODB.Recordset
                            strsql = "select * from party where pcode=" & rs11.Fields("pcode").Value
                            rs1party.Open(strsql, G_Con, CursorTypeEnum.adOpenStatic)
                            If rs1party.RecordCount > 0 Then myform.MSHFlexGrid1.set_TextMatrix(i, 1, "By - " & LTrim(rs1party.Fields("pname").Value) & "  (" & Format(rs11.Fields("gross").Value, "########0.00") & ")")
                            myform.MSHFlexGrid1.set_TextMatrix(i, 2, "CDT-" & LTrim(rs11.Fields("creditno").Value))
                            If PC = 10 Then
                                If amt > 0 Then
                                    myform.MSHFlexGrid1.set_TextMatrix(i, 3, Format(amt, "#########0.00"))
                                    tot = tot + Format(amt, "#########0.00")
                                    rsporec = rsporec + Format(amt, "#########0.00")
                                Else
                                    myform.MSHFlexGrid1.set_TextMatrix(i, 4, Format(amt * -1, "########0.00"))
                                    tot1 = tot1 + Format(amt * -1, "#########0.00")
                                    rsporec = rsporec - Format(amt * -1, "#########0.00")
                                End If
                            End If
                            If rsporec > 0 Then
                                myform.MSHFlexGrid1.set_TextMatrix(i, 5, Format(rsporec, "########0.00") & " Dr.")
                            Else
                                myform.MSHFlexGrid1.set_TextMatrix(i, 5, Format(rsporec * -1, "########0.00") & " Cr.")
                            End If
                            myform.MSHFlexGrid1.set_TextMatrix(i, 6, rs11.Fields("remarks").Value)
                            i = i + 1
                        End If
                    End If
                    rs11.MoveNext()
                Loop
            End If
            ' Debit notes read otheradj instead of freight and post like outward documents: a
            ' positive amount is a credit. They are numbered "DBT-".
            If rs12.State = 1 Then
                If rs12.RecordCount > 0 Then rs12.MoveFirst()
                Do While rs12.EOF <> True
                    If CDate(rs12.Fields("creditdate").Value) = dat Then
                        If PC = 10 Then freight = "otheradj"
                        amt = Format(rs12.Fields(freight).Value, "########0.00")
                        If amt <> 0 Then
                            myform.MSHFlexGrid1.Rows = myform.MSHFlexGrid1.Rows + 1
                            myform.MSHFlexGrid1.set_TextMatrix(i, 0, Format(dat, "dd/MM/yyyy"))
                            If rs1party.State = 1 Then rs1party.Close()
                            rs1party = Nothing
                            rs1party = New ADODB.Recordset
                            strsql = "select * from party where pcode=" & rs12.Fields("pcode").Value
                            rs1party.Open(strsql, G_Con, CursorTypeEnum.adOpenStatic)
                            If rs1party.RecordCount > 0 Then myform.MSHFlexGrid1.set_TextMatrix(i, 1, "To - " & LTrim(rs1party.Fields("pname").Value) & "  (" & Format(rs12.Fields("gross").Value, "########0.00") & ")")
                            myform.MSHFlexGrid1.set_TextMatrix(i, 2, "DBT-" & LTrim(rs12.Fields("creditno").Value))
                            If PC = 10 Then
                                If amt > 0 Then
                                    myform.MSHFlexGrid1.set_TextMatrix(i, 4, Format(amt, "#########0.00"))
                                    tot1 = tot1 + Format(amt, "#########0.00")
                                    rsporec = rsporec - Format(amt, "#########0.00")
                                Else
                                    myform.MSHFlexGrid1.set_TextMatrix(i, 3, Format(amt * -1, "########0.00"))
                                    tot = tot + Format(amt * -1, "#########0.00")
                                    ' The wider format mask still yields a two-decimal value, so
                                    ' the rounding matches the other lines.
                                    rsporec = rsporec + Format(amt * -1, "##########0.00")
                                End If
                            End If
                            If rsporec > 0 Then
                                myform.MSHFlexGrid1.set_TextMatrix(i, 5, Format(rsporec, "########0.00") & " Dr.")
                            Else
                                myform.MSHFlexGrid1.set_TextMatrix(i, 5, Format(rsporec * -1, "########0.00") & " Cr.")
                            End If
                            myform.MSHFlexGrid1.set_TextMatrix(i, 6, rs12.Fields("remarks").Value)
                            i = i + 1
                        End If
                    End If
                    rs12.MoveNext()
                Loop
            End If
            If rshmfg1.State = 1 Then rshmfg1.Close()
            tablename = " "
            ordby = " "
            acc = " "
            ' The account entries close each day: money receipts, journals, vouchers, footer
            ' entries and mjournals. rshmfg1 walks the detail lines, rshmfg2 holds a copy of the
            ' matching header table, and acc names the header table for the narration lookup.
            For stype = 1 To 5
                If stype = 1 Then
                    rshmfg1 = rs1.Clone()
                    rshmfg2 = rs2party.Clone()
                    tablename = "moneydetail"
                    acc = "[Money]"
                    ordby = "MRT-"
                ElseIf stype = 2 Then
                    rshmfg1 = rsjournaldetail.Clone()
                    rshmfg2 = rs12party.Clone()
                    tablename = "journaldetail"
                    acc = "Journal"
                    ordby = "JRL-"
                ElseIf stype = 3 Then
                    rshmfg1 = rs2.Clone()
                    rshmfg2 = rs11party.Clone()
                    tablename = "voucherdetail"
                    acc = "Voucher"
                    ordby = "VHR-"
                ElseIf stype = 4 Then
                    ' Footer entries have no header table and no fixed prefix; their number is
                    ' built from each line's type field instead.
                    rshmfg1 = rsfooter.Clone()
                    If rshmfg2.State = 1 Then rshmfg2.Close()
                    tablename = "footerdetail"
                    acc = ""
                    ordby = ""
                ElseIf stype = 5 Then
                    rshmfg1 = rsmjournal.Clone()
                    If rshmfg2.State = 1 Then rshmfg2.Close()
                    tablename = "mjournaldetail"
                    acc = "Mjournal"
                    ordby = ""
                End If
                If rshmfg1.State = 1 Then
                    If rshmfg1.RecordCount > 0 Then rshmfg1.MoveFirst()
                    Do While rshmfg1.EOF <> True
                        ' Only lines dated on the current day and belonging to PC become rows,
                        ' which drops the counterpart lines the voucher and journal queries also
                        ' returned.
                        If CDate(rshmfg1.Fields("mdate").Value) = dat Then
                            If rshmfg1.Fields("pcode").Value = PC Then
                                myform.MSHFlexGrid1.Rows = myform.MSHFlexGrid1.Rows + 1
                                myform.MSHFlexGrid1.set_TextMatrix(i, 0, Format(dat, "dd/MM/yyyy"))
                                If stype <> 4 Then
                                    myform.MSHFlexGrid1.set_TextMatrix(i, 2, ordby & LTrim(rshmfg1.Fields("mno").Value))
                                Else
                                    ' A footer line shows as its type, a hyphen and mno, for
                                    ' example type "RC" and mno 12 give "RC-12".
                                    myform.MSHFlexGrid1.set_TextMatrix(i, 2, rshmfg1.Fields("type").Value & "-" & LTrim(rshmfg1.Fields("mno").Value))
                                End If
                                ' mno is kept as text and quoted in the lookups below, with single
                                ' quotes doubled so a quote inside a number does not break the
                                ' SQL.
                                fname = LTrim(rshmfg1.Fields("mno").Value)
                                ' A DR line for PC is a debit. Its counterpart is the first CR
                                ' line of the same entry by autoinc, and dramount goes to column
                                ' 3, to tot and onto the balance.
                                If UCase(rshmfg1.Fields("acctype").Value) = "DR" Then
                                    If stype <> 4 Then
                                        If rspsale.State = 1 Then rspsale.Close()
                                        rspsale = Nothing
                                        rspsale = New ADODB.Recordset
                                        rspsale.Open("select " & tablename & ".pcode,party.pname as p2str from  " & tablename & " inner join party on " & tablename & ".pcode = party.pcode where mno ='" & Replace(LTrim(fname), "'", "''") & "' and ucase(acctype) = 'CR' order by autoinc ", G_Con, CursorTypeEnum.adOpenStatic)
                                    Else
                                        If rspsale.State = 1 Then rspsale.Close()
                                        rspsale = Nothing
                                        rspsale = New ADODB.Recordset
                                        ' Footer lines name the counterpart through partycode and
                                        ' look for the same DR side, not the opposite side used by
                                        ' the other entry types.
                                        rspsale.Open("select " & tablename & ".partycode,party.pname as p2str from  " & tablename & " inner join party on " & tablename & ".partycode = party.pcode where mno ='" & Replace(LTrim(fname), "'", "''") & "' and ucase(acctype) = 'DR' order by autoinc ", G_Con, CursorTypeEnum.adOpenStatic)
                                    End If
                                    ' Only the first counterpart row is shown, even when an entry
                                    ' has several.
                                    myform.MSHFlexGrid1.set_TextMatrix(i, 1, "To " + rspsale.Fields("p2str").Value)
                                    myform.MSHFlexGrid1.set_TextMatrix(i, 4, "")
                                    ' dramount is rounded to two decimals through Format before it
                                    ' is added, so tot and the balance sum the same figures the
                                    ' grid displays.
                                    tot = tot + Format(rshmfg1.Fields("dramount").Value, "##########0.00")
                                    myform.MSHFlexGrid1.set_TextMatrix(i, 3, Format(rshmfg1.Fields("dramount").Value, "########0.00"))
                                    rsporec = rsporec + Format(rshmfg1.Fields("dramount").Value, "##########0.00")
                                Else
                                    ' A CR line is the mirror case: the counterpart comes from the
                                    ' DR lines, and cramount goes to column 4 and tot1 and is
                                    ' taken off the balance. A line whose acctype is neither DR
                                    ' nor CR gets a date and number but no amount, and the balance
                                    ' is repeated unchanged.
                                    If UCase(rshmfg1.Fields("acctype").Value) = "CR" Then
                                        If stype <> 4 Then
                                            If rspsale.State = 1 Then rspsale.Close()
                                            rspsale = Nothing
                                            rspsale = New ADODB.Recordset
                                            rspsale.Open("Select " & tablename & ".pcode, party.pname as p2str from  " & tablename & " inner join party on " & tablename & ".pcode = party.pcode where mno ='" & Replace(LTrim(fname), "'", "''") & "' and ucase(acctype) = 'DR' order by autoinc ", G_Con, CursorTypeEnum.adOpenStatic)
                                        Else
                                            If rspsale.State = 1 Then rspsale.Close()
                                            rspsale = Nothing
                                            rspsale = New ADODB.Recordset
                                            rspsale.Open("select " & tablename & ".partycode,party.pname as p2str from  " & tablename & " inner join party on " & tablename & ".partycode = party.pcode where mno ='" & Replace(LTrim(fname), "'", "''") & "' and ucase(acctype) = 'CR' order by autoinc ", G_Con, CursorTypeEnum.adOpenStatic)
                                        End If
                                        myform.MSHFlexGrid1.set_TextMatrix(i, 1, "By " & rspsale.Fields("p2str").Value)
                                        myform.MSHFlexGrid1.set_TextMatrix(i, 4, Format(rshmfg1.Fields("cramount").Value, "########0.00"))
                                        tot1 = tot1 + Format(rshmfg1.Fields("cramount").Value, "#########0.00")
                                        myform.MSHFlexGrid1.set_TextMatrix(i, 3, "")
                                        rsporec = rsporec - Format(rshmfg1.Fields("cramount").Value, "#########0.00")
                                    End If
                                End If
                                If rsporec > 0 Then
                                    myform.MSHFlexGrid1.set_TextMatrix(i, 5, Format(rsporec, "########0.00") & " Dr.")
                                Else
                                    myform.MSHFlexGrid1.set_TextMatrix(i, 5, Format(rsporec * -1, "########0.00") & " Cr.")
                                End If
                                ' For money, journal and voucher entries the narration comes from
                                ' the header table named by acc, matched on mno.
                                If stype <> 4 Then
                                    If rsadv.State = 1 Then rsadv.Close()
                                    rsadv = Nothing
                                    rsadv = New ADODB.Recordset
                                    rsadv.Open("select " & acc & ".* from  " & acc & " where mno='" & Replace(LTrim(rshmfg1.Fields("mno").Value), "'", "''") & "'", G_Con, CursorTypeEnum.adOpenStatic)
                                    If rsadv.RecordCount > 0 Then
                                        myform.MSHFlexGrid1.set_TextMatrix(i, 6, rsadv.Fields("narration").Value)
                                        If rshmfg2.Fields("mop").Value <> "C" Then myform.MSHFlexGrid1.set_TextMatrix(i, 8, "No. " + LTrim(RTrim(rsadv.Fields("mopno").Value)) + " Dt." + Format(rsadv.Fields("mopdate").Value, "dd/MM/yy") + ", " + LTrim(RTrim(rsadv.Fields("moppay").Value)) + ", " + LTrim(RTrim(rsadv.Fields("mopbank").Value)) + " C. Dt." + Format(rsadv.Fields("cleardate").Value, "dd/MM/yy"))
                                    End If
                                Else
                                    ' Footer lines carry their own remarks, so no header lookup is
                                    ' done.
                                    myform.MSHFlexGrid1.set_TextMatrix(i, 6, rshmfg1.Fields("remarks").Value)
                                End If
                                i = i + 1
                            End If
                        End If
                        rshmfg1.MoveNext()
                    Loop
                End If
            Next
            ' Advancing one day at a time means days with no postings add no rows.
            dat = dat.AddDays(1)
        Loop
        ' Because a spare row always follows the last posting, adding one more row puts the total
        ' one row below a blank line. Example: two postings take Rows from 3 to 5 (rows 2 and 3
        ' filled), and the new Rows of 6 puts the total on row 5.
        i = i + 2
        myform.MSHFlexGrid1.Rows = myform.MSHFlexGrid1.Rows + 1
        i = myform.MSHFlexGrid1.Rows - 1
        ' Cell colours apply to the current Row and Col, so each colour is set by moving the
        ' cursor first. Here the blank row above the total gets a blue first cell.
        myform.MSHFlexGrid1.Row = i - 1
        myform.MSHFlexGrid1.Col = 0
        myform.MSHFlexGrid1.CellBackColor = Color.Blue
        myform.MSHFlexGrid1.set_TextMatrix(i, 1, "Total : ")
        myform.MSHFlexGrid1.Row = i
        myform.MSHFlexGrid1.Col = 1
        myform.MSHFlexGrid1.CellBackColor = Color.Yellow
        ' The total row holds tot1, the credit column sum, in column 4 and tot, the debit column
        ' sum, in column 3, each highlighted in yellow.
        myform.MSHFlexGrid1.set_TextMatrix(i, 4, Format(tot1, "########0.00"))
        myform.MSHFlexGrid1.Row = i
        myform.MSHFlexGrid1.Col = 4
        myform.MSHFlexGrid1.CellBackColor = Color.Yellow
        myform.MSHFlexGrid1.set_TextMatrix(i, 3, Format(tot, "########0.00"))
        myform.MSHFlexGrid1.Row = i
        myform.MSHFlexGrid1.Col = 3
        myform.MSHFlexGrid1.CellBackColor = Color.Yellow
        myform.MSHFlexGrid1.Row = i
        myform.MSHFlexGrid1.Col = 5
        myform.MSHFlexGrid1.CellBackColor = Color.Yellow

        ' The closing balance uses the same Dr./Cr. rule as the running rows and equals the
        ' opening balance plus tot minus tot1.
        If rsporec > 0 Then
            myform.MSHFlexGrid1.set_TextMatrix(i, 5, Format(rsporec, "########0.00") & " Dr.")
        Else
            myform.MSHFlexGrid1.set_TextMatrix(i, 5, Format(rsporec * -1, "########0.00") & " Cr.")
        End If

        ' After the grid is built, the form title and at most the first 200 characters of the
        ' heading are passed to the user log with the signed-in operator.
        PmsUtl.WriteUserlog(myform.Text, Mid(myform.Label3.Text, 1, 200), textfile, LoginOperator, "", "", "", "", Nothing, 1, 0)
    End Sub
End Module
