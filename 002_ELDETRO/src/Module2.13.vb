' Builds a profit-and-loss figure by rebuilding the Balancesheet table and then reading it back.
' Groups from groupaccount whose accountbook is 'P' are copied in as 'G' rows. For each group,
' every party of that account type gets an 'L' row holding its debit, credit and closing balance
' for the period cdt1 to cdt2. Those amounts come from sales, purchase, note and detail-table
' sums, or from helpers such as ReturnTax and ReturnSalePurchaseBalance. A second pass walks five
' top-level group numbers in a fixed order and splits their balances, together with opening and
' closing stock, into two running sums whose difference is returned. The table is emptied at the
' start of every call, and rows may be added to the Form11 grid as a side effect.
Partial Module Module2
    ''' <summary>
    ''' Returns btot minus atot as two-decimal text inside an Object. openstock is added to atot,
    ''' and closingstock is added to btot and also seeds the balance of party 4. Every query filters
    ''' on the module dates cdt1 and cdt2. If no 'P' group exists, the function returns before
    ''' writing any ledger row and leaves its result as Nothing.
    ''' </summary>
    Public Function ReturnProfitLossAc(ByRef ccdt As Date, ByRef ccdtt2 As Date, ByRef openstock As Object, ByRef closingstock As Object) As Object
        ' Under On Error Resume Next, any failing query, field read or conversion is skipped
        ' silently and execution continues on the next line. A recordset whose Open failed stays
        ' closed, which is why every sum below is read only when State is 1.
        On Error Resume Next
        Dim tbadd As Object
        Dim itmod, gros, pntp, prn, li21, qry3, totgen As Object
        Dim tamt, tamt2 As Double
        Dim tgrosx, cgrosx, balx, tot2 As Double
        Dim ttot, Lcexp, cexp, clexp As Double
        Dim pval As Double
        Dim tdt, tdt1, stkdate As Date
        ' Each recordset is created once and reused for every party. The State = 1 checks before
        ' each Open close any earlier result, since ADO raises an error when Open is called on a
        ' recordset that is already open.
        Dim mjovcr As New ADODB.Recordset
        Dim mjovdr As New ADODB.Recordset
        Dim mcr As New ADODB.Recordset
        Dim mdr As New ADODB.Recordset
        Dim debitnote As New ADODB.Recordset
        Dim purchase2 As New ADODB.Recordset
        Dim sale3 As New ADODB.Recordset
        Dim sale2 As New ADODB.Recordset
        Dim sale1 As New ADODB.Recordset
        Dim jovcr As New ADODB.Recordset
        Dim jovdr As New ADODB.Recordset
        Dim vchcr As New ADODB.Recordset
        Dim vchdr As New ADODB.Recordset
        Dim pcrs2 As New ADODB.Recordset
        Dim qrycr As New ADODB.Recordset
        Dim pcrs5 As New ADODB.Recordset
        Dim zrs1 As New ADODB.Recordset
        Dim j As Integer
        Dim PD1 As Integer
        Dim pcode As Integer
        Dim prt As String = ""
        Dim pcst As String = ""
        Dim pnm As String = ""
        Dim prt2 As String = ""

        tbadd = "select * from company"

        If pcrs2.State = 1 Then pcrs2.Close()
        ' Cursor type 3 is a static cursor, so RecordCount is exact and MoveFirst works. Lock type
        ' -1 leaves locking unspecified, and this pairing is used for every read-only lookup in
        ' the method.
        pcrs2.Open(tbadd, G_Con, 3, -1)
        tot2 = 0
        Dim yrv As Date
        ' If the company table has no row, this read fails and is skipped, leaving yrv at its
        ' default date.
        yrv = pcrs2.Fields("yearfrom").Value

        Dim list As New ADODB.Recordset
        Dim list2 As New ADODB.Recordset
        Dim list3 As New ADODB.Recordset
        Dim list4 As New ADODB.Recordset
        Dim rgroup As New ADODB.Recordset
        Dim netitm As New ADODB.Recordset
        Dim cst As New ADODB.Recordset
        Dim qrydr As New ADODB.Recordset
        Dim purchase1 As New ADODB.Recordset
        Dim creditnote As New ADODB.Recordset

        Dim siz(10) As String

        If list2.State = 1 Then list2.Close()
        ' Only groups whose accountbook is 'P' take part, and ordering by groupname sets the order
        ' in which their rows are inserted into Balancesheet.
        list2.Open("select groupaccount.* from  groupaccount where accountbook = 'P' order by groupname", G_Con, 3, -1)
        If list2.RecordCount > 0 Then
            list2.MoveFirst()
        End If
        ' tfromtot and ttottot gather the negative and positive party balances across all groups,
        ' while NETGROSS and RCl gather debit and credit across all groups. All four start at zero
        ' once per call and are never reset inside the group loop.
        Dim tfromtot As Double = 0
        Dim ttottot As Double = 0
        Dim NETGROSS As Double = 0
        Dim RCl As Double = 0
        totgen = 0
        ' Every row of Balancesheet is deleted before the rebuild, so after the call the table
        ' holds only this run's groups and ledgers. The delete goes through Db while all reads and
        ' writes go through G_Con.
        qry3 = "delete * from Balancesheet"
        Db.Execute(qry3)
        If list3.State = 1 Then list3.Close()
        ' Lock type 2 is pessimistic locking, which allows the AddNew and Update calls that write
        ' the group rows.
        list3.Open("select balancesheet.* from  balancesheet", G_Con, 3, 2)
        If list3.RecordCount > 0 Then
            list3.MoveFirst()
        End If
        li21 = 1
        If list2.RecordCount > 0 Then
            list2.MoveFirst()
            Do While list2.EOF = False
                ' Each group becomes a 'G' row with ShowRec set to True, copying its name, number,
                ' type, parent and book from groupaccount.
                list3.AddNew()
                list3.Fields("groupname").Value = list2.Fields("groupname").Value
                list3.Fields("groupaccno").Value = list2.Fields("groupaccno").Value
                list3.Fields("grouptype").Value = list2.Fields("grouptype").Value
                list3.Fields("groupunder").Value = list2.Fields("groupunder").Value
                list3.Fields("accountbook").Value = list2.Fields("accountbook").Value
                list3.Fields("ShowRec").Value = True
                list3.Fields("Gtype").Value = "G"
                list3.Update()
                li21 = li21 + 1
                list2.MoveNext()
            Loop
            If list2.RecordCount > 0 Then
                list2.MoveFirst()
            End If
        Else
            ' With no matching group the function leaves at once, before any party is processed or
            ' any total is computed.
            Exit Function
        End If

        ' lsort keeps the number of inserted groups plus one, after which li21 is reset to 1.
        Dim lsort As Object = li21
        li21 = 1
        If list3.State = 1 Then list3.Close()
        ' The table is reopened with optimistic locking (3) so that debit, credit and clbalance
        ' can be written back to each group row. A static cursor works on the set of rows present
        ' when it opens, which here is only the 'G' rows just inserted.
        list3.Open("select balancesheet.* from  balancesheet", G_Con, 3, 3)
        If list3.RecordCount > 0 Then
            list3.MoveFirst()
        End If
        Dim totcols As Double
        Dim totcol As Double
        ' One pass runs per group row. The group number chooses either the fixed branch for 20 or
        ' a scan of that group's parties, and the group's totals are written back to its row at
        ' the end of the pass.
        Do While list3.EOF = False
            gros = list3.Fields("groupaccno").Value
            pnm = list3.Fields("groupname").Value
            itmod = list3.Fields("grouptype").Value
            ' gros is the group's account number, and parties are matched to it through
            ' party.accounttype.
            Select Case gros

                Case 20
                    ' Group 20 writes no ledger rows. Its group totals are zeroed and tamt is 0,
                    ' so the values carried into NETGROSS, RCl, totcol and the balance split are
                    ' whatever tgrosx, cgrosx, balx and pval hold when this branch runs.
                    totcols = 0
                    totcol = 0
                    cexp = 0
                    Lcexp = 0
                    ttot = 0
                    clexp = 0
                    PD1 = 1
                    tdt = cdt1
                    tdt1 = cdt2
                    tamt2 = 0
                    tamt = 0
                    ' Format with "#########0.00" returns text rounded to two decimals, and adding
                    ' that text to a Double converts it back. Every accumulation in the method
                    ' therefore rounds each term first; for example 12.3456 becomes "12.35" and
                    ' adds 12.35. The count of leading # signs does not change the value produced.
                    tamt2 = tamt2 + Format(tamt, "#########0.00")
                    tgrosx = tgrosx + Format(tamt2, "#########0.00")
                    balx = balx + Format(tamt2, "#########0.00")
                    tot2 = tot2 + Format(tamt2, "########0.00")
                    tamt2 = 0
                    tamt = 0
                    tamt2 = tamt2 + Format(tamt, "##########0.00")
                    cgrosx = cgrosx + Format(tamt2 * -1, "##########0.00")
                    balx = balx - Format(tamt2 * -1, "#########0.00")
                    tot2 = tot2 - Format(tamt2 * -1, "##########0.00")
                    ttot = ttot + Format(pval, "#########0.00")
                    totgen = totgen + Format(pval, "#########0.00")
                    NETGROSS = NETGROSS + Format(tgrosx, "##########0.00")
                    RCl = RCl + Format(cgrosx, "##########0.00")
                    totcols = totcols + Format(cgrosx, "#########0.00")
                    totcol = totcol + Format(tgrosx, "#########0.00")
                    ' A positive balance goes to cexp and ttottot, and a zero or negative one goes
                    ' to Lcexp and tfromtot as its magnitude. clexp gains balx in both cases, so
                    ' party balances of 50 and -20 leave clexp at 30, cexp at 50 and Lcexp at 20.
                    If balx > 0 Then
                        ttottot = ttottot + Format(balx, "##########0.00")
                        cexp = cexp + Format(balx, "#########0.00")
                        clexp = clexp + Format(balx, "########0.00")
                    Else
                        tfromtot = tfromtot + Format(balx * -1, "#########0.00")
                        Lcexp = Lcexp + Format(balx * -1, "#########0.00")
                        clexp = clexp - Format(balx * -1, "#########0.00")
                    End If

                Case Else
                    If rgroup.State = 1 Then rgroup.Close()
                    ' Selects the parties whose accounttype equals the group number, ordered by
                    ' pname, which fixes the order of the 'L' rows appended below. LTrim removes
                    ' the leading space that Str puts before a positive number.
                    rgroup.Open("select party.* from  party where accounttype = " & LTrim(Str(gros)) & " order by pname", G_Con, 3, -1)
                    If netitm.State = 1 Then netitm.Close()
                    ' netitm is opened on the non-group rows with optimistic locking only so that
                    ' this group's ledger rows can be appended; the rows it returns are not read
                    ' here.
                    netitm.Open("select balancesheet.* from  balancesheet where gtype <> 'G'", G_Con, 3, 3)
                    ' These six totals restart for each group. NETGROSS and RCl do not, so the
                    ' debit and credit stored on a group row are running totals over every group
                    ' visited so far.
                    totcols = 0
                    totcol = 0
                    cexp = 0
                    Lcexp = 0
                    ttot = 0
                    clexp = 0
                    If rgroup.RecordCount > 0 Then
                        rgroup.MoveFirst()
                    End If
                    Do While rgroup.EOF = False
                        ' Per-party figures: tgrosx collects the debit side, cgrosx the credit
                        ' side, and balx their difference. PD1 = 0 means the detail-table sums
                        ' further down will still be applied.
                        cgrosx = 0
                        tgrosx = 0
                        balx = 0
                        PD1 = 0

                        ' pcode identifies the party in every query below and selects the special
                        ' branches for parties 4, 8, 9 and 10.
                        pcode = rgroup.Fields("pcode").Value

                        ' The party row is fetched again by pcode to read its account type and
                        ' name.
                        tbadd = "select * from party where pcode=" & pcode
                        If pcrs5.State = 1 Then pcrs5.Close()
                        pcrs5.Open(tbadd, G_Con, 3, -1)
                        pcst = " "
                        If pcrs5.RecordCount > 0 Then

                            ' pntp decides how balx is seeded. Types 12 and 13 take it from
                            ' ReturnSalePurchaseBalance over cdt1 to cdt2, party 4 takes
                            ' closingstock, and every other party starts at 0.
                            pntp = pcrs5.Fields("accounttype").Value
                            pval = 0
                            If pntp = 20 Then

                            ElseIf pntp = 12 Then
                                balx = ReturnSalePurchaseBalance(pcode, cdt1, cdt2)
                            ElseIf pntp = 13 Then
                                balx = ReturnSalePurchaseBalance(pcode, cdt1, cdt2)
                            ElseIf pcode = 8 Then
                            ElseIf pcode = 9 Then
                            ElseIf pcode = 10 Then
                            ElseIf pcode = 4 Then
                                balx = Format(closingstock, "#########0.00")
                            End If
                            ' pval keeps this seeded balance, rounded, and is later added to ttot
                            ' and totgen; amounts added to balx afterwards do not change it.
                            pval = Format(balx, "#########0.00")
                            prt = pcrs5.Fields("pname").Value

                        Else
                            ' When the party row is missing, a message box is shown and pntp, prt
                            ' and pval keep the values left by the previous party.
                            MsgBox("party Not Found")
                        End If
                        Select Case pntp
                            ' For account type 20, the mode-1 result of ReturnTax goes to the
                            ' debit side and the mode-2 result is negated onto the credit side, so
                            ' balx ends as mode 1 plus mode 2. For example, results 100 and -30
                            ' give debit 100, credit 30 and balance 70. PD1 = 1 keeps the
                            ' detail-table sums from being added.
                            Case 20
                                ''tax
                                PD1 = 1
                                tdt = cdt1
                                tdt1 = cdt2
                                tamt2 = 0
                                tamt = ReturnTax(pcode, tdt, tdt1, 1, Nothing, Nothing)
                                tamt2 = tamt2 + Format(tamt, "#########0.00")
                                tgrosx = tgrosx + Format(tamt2, "#########0.00")
                                balx = balx + Format(tamt2, "#########0.00")
                                tot2 = tot2 + Format(tamt2, "#########0.00")
                                tamt2 = 0
                                tamt = ReturnTax(pcode, tdt, tdt1, 2, Nothing, Nothing)
                                tamt2 = tamt2 + Format(tamt, "#########0.00")
                                cgrosx = cgrosx + Format(tamt2 * -1, "#########0.00")
                                balx = balx - Format(tamt2 * -1, "#########0.00")
                                tot2 = tot2 - Format(tamt2 * -1, "#########0.00")
                        End Select

                        ' All detail and transaction recordsets are closed before the branch, so
                        ' each party starts with none open, and any sum not reopened for this
                        ' party is skipped by its State check.
                        If qrydr.State = 1 Then qrydr.Close()
                        If qrycr.State = 1 Then qrycr.Close()
                        If vchdr.State = 1 Then vchdr.Close()
                        If vchcr.State = 1 Then vchcr.Close()
                        If jovdr.State = 1 Then jovdr.Close()
                        If jovcr.State = 1 Then jovcr.Close()
                        If sale1.State = 1 Then sale1.Close()
                        If sale2.State = 1 Then sale2.Close()
                        If sale3.State = 1 Then sale3.Close()
                        If purchase1.State = 1 Then purchase1.Close()
                        If purchase2.State = 1 Then purchase2.Close()
                        If creditnote.State = 1 Then creditnote.Close()
                        If debitnote.State = 1 Then debitnote.Close()

                        ' Party 4 opens no detail sums. Its balance is the seeded closingstock
                        ' plus the sales, purchase and note sums that every party receives below.
                        If pcode = 4 Then
                            If qrydr.State = 1 Then qrydr.Close()
                            If qrycr.State = 1 Then qrycr.Close()
                            If vchdr.State = 1 Then vchdr.Close()
                            If vchcr.State = 1 Then vchcr.Close()
                            If jovdr.State = 1 Then jovdr.Close()
                            If jovcr.State = 1 Then jovcr.Close()
                            If sale1.State = 1 Then sale1.Close()
                            If sale2.State = 1 Then sale2.Close()
                            If sale3.State = 1 Then sale3.Close()
                            If purchase1.State = 1 Then purchase1.Close()
                            If purchase2.State = 1 Then purchase2.Close()
                            If creditnote.State = 1 Then creditnote.Close()
                            If debitnote.State = 1 Then debitnote.Close()
                        ElseIf pcode = 8 Then
                            PD1 = 1
                            tdt = cdt1
                            tdt1 = cdt2
                            tamt2 = 0
                            tamt = ReturnRound(pcode, tdt, tdt1, 1, Nothing, Nothing)
                            tamt2 = tamt2 + Format(tamt, "#########0.00")
                            tgrosx = tgrosx + Format(tamt2, "##########0.00")
                            balx = balx + Format(tamt2, "#########0.00")
                            tot2 = tot2 + Format(tamt2, "#########0.00")
                            tamt2 = 0
                            tamt = ReturnRound(pcode, tdt, tdt1, 2, Nothing, Nothing)
                            tamt2 = tamt2 + Format(tamt, "#########0.00")
                            cgrosx = cgrosx + Format(tamt2 * -1, "#########0.00")
                            balx = balx - Format(tamt2 * -1, "#########0.00")
                            tot2 = tot2 - Format(tamt2 * -1, "#########0.00")
                        ElseIf pcode = 9 Then
                            PD1 = 1
                            tdt = cdt1
                            tdt1 = cdt2
                            tamt2 = 0
                            tamt = ReturnDiscount(pcode, tdt, tdt1, 1, Nothing, Nothing)
                            tamt2 = tamt2 + Format(tamt, "##########0.00")
                            tgrosx = tgrosx + Format(tamt2, "#########0.00")
                            balx = balx + Format(tamt2, "#########0.00")
                            tot2 = tot2 + Format(tamt2, "#########0.00")
                            tamt2 = 0
                            tamt = ReturnDiscount(pcode, tdt, tdt1, 2, Nothing, Nothing)
                            tamt2 = tamt2 + Format(tamt, "###########0.00")
                            cgrosx = cgrosx + Format(tamt2 * -1, "##########0.00")
                            balx = balx - Format(tamt2 * -1, "#########0.00")
                            tot2 = tot2 - Format(tamt2 * -1, "#########0.00")
                        ElseIf pcode = 10 Then
                            PD1 = 1
                            tdt = cdt1
                            tdt1 = cdt2
                            tamt2 = 0
                            tamt = ReturnFreight(pcode, tdt, tdt1, 1, Nothing, Nothing)
                            tamt2 = tamt2 + Format(tamt, "#########0.00")
                            tgrosx = tgrosx + Format(tamt2, "#########0.00")
                            balx = balx + Format(tamt2, "#########0.00")
                            tot2 = tot2 + Format(tamt2, "#########0.00")
                            tamt2 = 0
                            tamt = ReturnFreight(pcode, tdt, tdt1, 2, Nothing, Nothing)
                            tamt2 = tamt2 + Format(tamt, "##########0.00")
                            cgrosx = cgrosx + Format(tamt2 * -1, "#########0.00")
                            balx = balx - Format(tamt2 * -1, "#########0.00")
                            tot2 = tot2 - Format(tamt2 * -1, "##########0.00")

                        ElseIf pntp = 12 Then

                        ElseIf pntp = 13 Then
                        Else
                            ' Every other party gets ten sums over cdt1 to cdt2, taken from
                            ' moneydetail, voucherdetail, journaldetail, mjournaldetail and
                            ' footerdetail. The recordsets whose names end in dr sum cramount as
                            ' mtotfrom, and those ending in cr sum dramount as mtotto.
                            If qrydr.State = 1 Then qrydr.Close()
                            If qrycr.State = 1 Then qrycr.Close()
                            If vchdr.State = 1 Then vchdr.Close()
                            If vchcr.State = 1 Then vchcr.Close()
                            If jovdr.State = 1 Then jovdr.Close()
                            If jovcr.State = 1 Then jovcr.Close()
                            If mdr.State = 1 Then mdr.Close()
                            If mcr.State = 1 Then mcr.Close()

                            If mjovdr.State = 1 Then mjovdr.Close()
                            If mjovcr.State = 1 Then mjovcr.Close()
                            ' Each date literal is built from characters 4-5, 1-2 and 7-10 of the
                            ' date's text, turning a day/month/year string into month-day-year
                            ' between # signs. This relies on the date's text being in
                            ' day/month/year order with two-digit day and month.
                            qrydr.Open("select sum(moneydetail.cramount) as mtotfrom from  moneydetail where mdate between #" & Mid(cdt1, 4, 2) & "-" & Mid(cdt1, 1, 2) & "-" & Mid(cdt1, 7, 4) & "# and #" & Mid(cdt2, 4, 2) & "-" & Mid(cdt2, 1, 2) & "-" & Mid(cdt2, 7, 4) & "# and pcode = " & LTrim(Str(pcode)), G_Con, 3, -1)
                            qrycr.Open("select sum(moneydetail.dramount) as mtotto from  moneydetail where mdate between #" & Mid(cdt1, 4, 2) & "-" & Mid(cdt1, 1, 2) & "-" & Mid(cdt1, 7, 4) & "# and #" & Mid(cdt2, 4, 2) & "-" & Mid(cdt2, 1, 2) & "-" & Mid(cdt2, 7, 4) & "# and pcode = " & LTrim(Str(pcode)), G_Con, 3, -1)
                            vchdr.Open("select sum(voucherdetail.cramount) as mtotfrom from  voucherdetail where mdate between #" & Mid(cdt1, 4, 2) & "-" & Mid(cdt1, 1, 2) & "-" & Mid(cdt1, 7, 4) & "# and #" & Mid(cdt2, 4, 2) & "-" & Mid(cdt2, 1, 2) & "-" & Mid(cdt2, 7, 4) & "# and pcode = " & LTrim(Str(pcode)), G_Con, 3, -1)
                            vchcr.Open("select sum(voucherdetail.dramount) as mtotto from  voucherdetail where mdate between #" & Mid(cdt1, 4, 2) & "-" & Mid(cdt1, 1, 2) & "-" & Mid(cdt1, 7, 4) & "# and #" & Mid(cdt2, 4, 2) & "-" & Mid(cdt2, 1, 2) & "-" & Mid(cdt2, 7, 4) & "# and pcode = " & LTrim(Str(pcode)), G_Con, 3, -1)
                            jovdr.Open("select sum(journaldetail.cramount) as mtotfrom from  journaldetail where mdate between #" & Mid(cdt1, 4, 2) & "-" & Mid(cdt1, 1, 2) & "-" & Mid(cdt1, 7, 4) & "# and #" & Mid(cdt2, 4, 2) & "-" & Mid(cdt2, 1, 2) & "-" & Mid(cdt2, 7, 4) & "# and pcode = " & LTrim(Str(pcode)), G_Con, 3, -1)
                            jovcr.Open("select sum(journaldetail.dramount) as mtotto from  journaldetail where mdate between #" & Mid(cdt1, 4, 2) & "-" & Mid(cdt1, 1, 2) & "-" & Mid(cdt1, 7, 4) & "# and #" & Mid(cdt2, 4, 2) & "-" & Mid(cdt2, 1, 2) & "-" & Mid(cdt2, 7, 4) & "# and pcode = " & LTrim(Str(pcode)), G_Con, 3, -1)
                            mdr.Open("select sum(mjournaldetail.cramount) as mtotfrom from  mjournaldetail where mdate between #" & Mid(cdt1, 4, 2) & "-" & Mid(cdt1, 1, 2) & "-" & Mid(cdt1, 7, 4) & "# and #" & Mid(cdt2, 4, 2) & "-" & Mid(cdt2, 1, 2) & "-" & Mid(cdt2, 7, 4) & "# and pcode = " & LTrim(Str(pcode)), G_Con, 3, -1)
                            mcr.Open("select sum(mjournaldetail.dramount) as mtotto from  mjournaldetail where mdate between #" & Mid(cdt1, 4, 2) & "-" & Mid(cdt1, 1, 2) & "-" & Mid(cdt1, 7, 4) & "# and #" & Mid(cdt2, 4, 2) & "-" & Mid(cdt2, 1, 2) & "-" & Mid(cdt2, 7, 4) & "# and pcode = " & LTrim(Str(pcode)), G_Con, 3, -1)
                            mjovdr.Open("select sum(footerdetail.cramount) as mtotfrom from  footerdetail where mdate between #" & Mid(cdt1, 4, 2) & "-" & Mid(cdt1, 1, 2) & "-" & Mid(cdt1, 7, 4) & "# and #" & Mid(cdt2, 4, 2) & "-" & Mid(cdt2, 1, 2) & "-" & Mid(cdt2, 7, 4) & "# and pcode = " & LTrim(Str(pcode)), G_Con, 3, -1)
                            mjovcr.Open("select sum(footerdetail.dramount) as mtotto from  footerdetail where mdate between #" & Mid(cdt1, 4, 2) & "-" & Mid(cdt1, 1, 2) & "-" & Mid(cdt1, 7, 4) & "# and #" & Mid(cdt2, 4, 2) & "-" & Mid(cdt2, 1, 2) & "-" & Mid(cdt2, 7, 4) & "# and pcode = " & LTrim(Str(pcode)), G_Con, 3, -1)

                        End If

                        If sale1.State = 1 Then sale1.Close()
                        If sale2.State = 1 Then sale2.Close()
                        If sale3.State = 1 Then sale3.Close()
                        If purchase1.State = 1 Then purchase1.Close()
                        If purchase2.State = 1 Then purchase2.Close()
                        If creditnote.State = 1 Then creditnote.Close()
                        If debitnote.State = 1 Then debitnote.Close()
                        ' Sales, purchases and notes are summed for every party, whatever branch
                        ' ran above. The sources are gross from sale, wholesale and transferout,
                        ' invamt from purchase and transferin, and gross from credit and debit;
                        ' the transfer and note tables count only rows with postinginaccount true.
                        sale1.Open("select sum(sale.gross) as saletot from  sale where invdate between #" & Mid(cdt1, 4, 2) & "-" & Mid(cdt1, 1, 2) & "-" & Mid(cdt1, 7, 4) & "# and #" & Mid(cdt2, 4, 2) & "-" & Mid(cdt2, 1, 2) & "-" & Mid(cdt2, 7, 4) & "# and pcode = " & LTrim(Str(pcode)), G_Con, 3, -1)
                        sale2.Open("select sum(wholesale.gross) as saletot from  wholesale where invdate between #" & Mid(cdt1, 4, 2) & "-" & Mid(cdt1, 1, 2) & "-" & Mid(cdt1, 7, 4) & "# and #" & Mid(cdt2, 4, 2) & "-" & Mid(cdt2, 1, 2) & "-" & Mid(cdt2, 7, 4) & "# and pcode = " & LTrim(Str(pcode)), G_Con, 3, -1)
                        sale3.Open("select sum(transferout.gross) as saletot from  transferout where invdate between #" & Mid(cdt1, 4, 2) & "-" & Mid(cdt1, 1, 2) & "-" & Mid(cdt1, 7, 4) & "# and #" & Mid(cdt2, 4, 2) & "-" & Mid(cdt2, 1, 2) & "-" & Mid(cdt2, 7, 4) & "# and postinginaccount = true and pcode = " & LTrim(Str(pcode)), G_Con, 3, -1)

                        purchase1.Open("select sum(purchase.invamt) as purtot from  purchase where sdate between #" & Mid(cdt1, 4, 2) & "-" & Mid(cdt1, 1, 2) & "-" & Mid(cdt1, 7, 4) & "# and #" & Mid(cdt2, 4, 2) & "-" & Mid(cdt2, 1, 2) & "-" & Mid(cdt2, 7, 4) & "# and pcode = " & LTrim(Str(pcode)), G_Con, 3, -1)
                        purchase2.Open("select sum(transferin.invamt) as purtot from  transferin where sdate between #" & Mid(cdt1, 4, 2) & "-" & Mid(cdt1, 1, 2) & "-" & Mid(cdt1, 7, 4) & "# and #" & Mid(cdt2, 4, 2) & "-" & Mid(cdt2, 1, 2) & "-" & Mid(cdt2, 7, 4) & "# and postinginaccount = true and pcode = " & LTrim(Str(pcode)), G_Con, 3, -1)
                        creditnote.Open("select sum(credit.gross) as credittot from  credit where creditdate between #" & Mid(cdt1, 4, 2) & "-" & Mid(cdt1, 1, 2) & "-" & Mid(cdt1, 7, 4) & "# and #" & Mid(cdt2, 4, 2) & "-" & Mid(cdt2, 1, 2) & "-" & Mid(cdt2, 7, 4) & "# and pcode = " & LTrim(Str(pcode)) & " and postinginaccount = true", G_Con, 3, -1)
                        debitnote.Open("select sum(debit.gross) as credittot from  debit where creditdate between #" & Mid(cdt1, 4, 2) & "-" & Mid(cdt1, 1, 2) & "-" & Mid(cdt1, 7, 4) & "# and #" & Mid(cdt2, 4, 2) & "-" & Mid(cdt2, 1, 2) & "-" & Mid(cdt2, 7, 4) & "# and postinginaccount = true and pcode = " & LTrim(Str(pcode)), G_Con, 3, -1)
                        ' Only parties still at PD1 = 0 take the detail-table sums. The dramount
                        ' sums (mtotto) go to debit and raise balx, while the cramount sums
                        ' (mtotfrom) go to credit and lower it.
                        If PD1 = 0 Then

                            If qrycr.State = 1 Then
                                If qrycr.RecordCount > 0 Then

                                    ' A SUM over no matching rows returns one row holding Null, so
                                    ' the IsDBNull test, not RecordCount, is what skips periods
                                    ' with no entries.
                                    If IsDBNull(qrycr.Fields("mtotto").Value) = False Then
                                        tgrosx = tgrosx + Format(qrycr.Fields("mtotto").Value, "#########0.00")
                                        balx = balx + Format(qrycr.Fields("mtotto").Value, "##########0.00")
                                        tot2 = tot2 + Format(qrycr.Fields("mtotto").Value, "#########0.00")
                                    End If
                                End If
                            End If
                            If qrydr.State = 1 Then
                                If qrydr.RecordCount > 0 Then
                                    If IsDBNull(qrydr.Fields("mtotfrom").Value) = False Then
                                        cgrosx = cgrosx + Format(qrydr.Fields("mtotfrom").Value, "#########0.00")
                                        balx = balx - Format(qrydr.Fields("mtotfrom").Value, "#########0.00")
                                        tot2 = tot2 - Format(qrydr.Fields("mtotfrom").Value, "#########0.00")
                                    End If
                                End If
                            End If
                            If vchcr.State = 1 Then
                                If vchcr.RecordCount > 0 Then
                                    If IsDBNull(vchcr.Fields("mtotto").Value) = False Then
                                        tgrosx = tgrosx + Format(vchcr.Fields("mtotto").Value, "#########0.00")
                                        balx = balx + Format(vchcr.Fields("mtotto").Value, "##########0.00")
                                        tot2 = tot2 + Format(vchcr.Fields("mtotto").Value, "#########0.00")
                                    End If
                                End If
                            End If
                            If vchdr.State = 1 Then
                                If vchdr.RecordCount > 0 Then
                                    If IsDBNull(vchdr.Fields("mtotfrom").Value) = False Then
                                        cgrosx = cgrosx + Format(vchdr.Fields("mtotfrom").Value, "#########0.00")
                                        balx = balx - Format(vchdr.Fields("mtotfrom").Value, "#########0.00")
                                        tot2 = tot2 - Format(vchdr.Fields("mtotfrom").Value, "#########0.00")
                                    End If
                                End If
                            End If
                            If jovcr.State = 1 Then
                                If jovcr.RecordCount > 0 Then
                                    If IsDBNull(jovcr.Fields("mtotto").Value) = False Then
                                        tgrosx = tgrosx + Format(jovcr.Fields("mtotto").Value, "#########0.00")
                                        balx = balx + Format(jovcr.Fields("mtotto").Value, "#########0.00")
                                        tot2 = tot2 + Format(jovcr.Fields("mtotto").Value, "##########0.00")
                                    End If
                                End If
                            End If
                            If jovdr.State = 1 Then
                                If jovdr.RecordCount > 0 Then
                                    If IsDBNull(jovdr.Fields("mtotfrom").Value) = False Then
                                        cgrosx = cgrosx + Format(jovdr.Fields("mtotfrom").Value, "#########0.00")
                                        balx = balx - Format(jovdr.Fields("mtotfrom").Value, "#########0.00")
                                        tot2 = tot2 - Format(jovdr.Fields("mtotfrom").Value, "#########0.00")
                                    End If
                                End If
                            End If
                            If mcr.State = 1 Then
                                If mcr.RecordCount > 0 Then
                                    If IsDBNull(mcr.Fields("mtotto").Value) = False Then
                                        tgrosx = tgrosx + Format(mcr.Fields("mtotto").Value, "#########0.00")
                                        balx = balx + Format(mcr.Fields("mtotto").Value, "#########0.00")
                                        tot2 = tot2 + Format(mcr.Fields("mtotto").Value, "#########0.00")
                                    End If
                                End If
                            End If
                            If mdr.State = 1 Then
                                If mdr.RecordCount > 0 Then
                                    If IsDBNull(mdr.Fields("mtotfrom").Value) = False Then
                                        cgrosx = cgrosx + Format(mdr.Fields("mtotfrom").Value, "#########0.00")
                                        balx = balx - Format(mdr.Fields("mtotfrom").Value, "##########0.00")
                                        tot2 = tot2 - Format(mdr.Fields("mtotfrom").Value, "#########0.00")
                                    End If
                                End If
                            End If
                            If mjovcr.State = 1 Then
                                If mjovcr.RecordCount > 0 Then
                                    If IsDBNull(mjovcr.Fields("mtotto").Value) = False Then
                                        tgrosx = tgrosx + Format(mjovcr.Fields("mtotto").Value, "#########0.00")
                                        balx = balx + Format(mjovcr.Fields("mtotto").Value, "#########0.00")
                                        tot2 = tot2 + Format(mjovcr.Fields("mtotto").Value, "##########0.00")
                                    End If
                                End If
                            End If
                            If mjovdr.State = 1 Then
                                If mjovdr.RecordCount > 0 Then
                                    If IsDBNull(mjovdr.Fields("mtotfrom").Value) = False Then
                                        cgrosx = cgrosx + Format(mjovdr.Fields("mtotfrom").Value, "#########0.00")
                                        balx = balx - Format(mjovdr.Fields("mtotfrom").Value, "#########0.00")
                                        tot2 = tot2 - Format(mjovdr.Fields("mtotfrom").Value, "#########0.00")
                                    End If
                                End If
                            End If

                        End If
                        ' Sales, wholesale and posted transfers out raise both debit and balance.
                        If sale1.State = 1 Then
                            If sale1.RecordCount > 0 Then
                                If IsDBNull(sale1.Fields("saletot").Value) = False Then
                                    tgrosx = tgrosx + Format(sale1.Fields("saletot").Value, "#########0.00")
                                    balx = balx + Format(sale1.Fields("saletot").Value, "##########0.00")
                                    tot2 = tot2 + Format(sale1.Fields("saletot").Value, "#########0.00")
                                End If
                            End If
                        End If
                        If sale2.State = 1 Then
                            If sale2.RecordCount > 0 Then
                                If IsDBNull(sale2.Fields("saletot").Value) = False Then
                                    tgrosx = tgrosx + Format(sale2.Fields("saletot").Value, "###########0.00")
                                    balx = balx + Format(sale2.Fields("saletot").Value, "##########0.00")
                                    tot2 = tot2 + Format(sale2.Fields("saletot").Value, "#########0.00")
                                End If
                            End If
                        End If
                        If sale3.State = 1 Then
                            If sale3.RecordCount > 0 Then
                                If IsDBNull(sale3.Fields("saletot").Value) = False Then
                                    tgrosx = tgrosx + Format(sale3.Fields("saletot").Value, "#########0.00")
                                    balx = balx + Format(sale3.Fields("saletot").Value, "#########0.00")
                                    tot2 = tot2 + Format(sale3.Fields("saletot").Value, "##########0.00")
                                End If
                            End If
                        End If
                        ' Purchases, posted transfers in and credit notes raise credit and lower
                        ' the balance, while debit notes raise debit. For example, sales 500,
                        ' purchase 200, credit note 50 and debit note 20 give debit 520, credit
                        ' 250 and balx 270 on top of any seed.
                        If purchase1.State = 1 Then
                            If purchase1.RecordCount > 0 Then
                                If IsDBNull(purchase1.Fields("purtot").Value) = False Then
                                    cgrosx = cgrosx + Format(purchase1.Fields("purtot").Value, "##########0.00")
                                    balx = balx - Format(purchase1.Fields("purtot").Value, "#########0.00")
                                    tot2 = tot2 - Format(purchase1.Fields("purtot").Value, "#########0.00")
                                End If
                            End If
                        End If
                        If purchase2.State = 1 Then
                            If purchase2.RecordCount > 0 Then
                                If IsDBNull(purchase2.Fields("purtot").Value) = False Then
                                    cgrosx = cgrosx + Format(purchase2.Fields("purtot").Value, "#########0.00")
                                    balx = balx - Format(purchase2.Fields("purtot").Value, "#########0.00")
                                    tot2 = tot2 - Format(purchase2.Fields("purtot").Value, "########0.00")
                                End If
                            End If
                        End If
                        If creditnote.State = 1 Then
                            If creditnote.RecordCount > 0 Then
                                If IsDBNull(creditnote.Fields("credittot").Value) = False Then
                                    cgrosx = cgrosx + Format(creditnote.Fields("credittot").Value, "#########0.00")
                                    balx = balx - Format(creditnote.Fields("credittot").Value, "#########0.00")
                                    tot2 = tot2 - Format(creditnote.Fields("credittot").Value, "#########0.00")
                                End If
                            End If
                        End If
                        If debitnote.State = 1 Then
                            If debitnote.RecordCount > 0 Then
                                If IsDBNull(debitnote.Fields("credittot").Value) = False Then
                                    tgrosx = tgrosx + Format(debitnote.Fields("credittot").Value, "##########0.00")
                                    balx = balx + Format(debitnote.Fields("credittot").Value, "##########0.00")
                                    tot2 = tot2 + Format(debitnote.Fields("credittot").Value, "##########0.00")
                                End If
                            End If
                        End If


                        ' Party figures roll up into the totals: pval into ttot and totgen, debit
                        ' into NETGROSS and totcol, and credit into RCl and totcols.
                        ttot = ttot + Format(pval, "#########0.00")
                        totgen = totgen + Format(pval, "##########0.00")
                        NETGROSS = NETGROSS + Format(tgrosx, "#########0.00")
                        RCl = RCl + Format(cgrosx, "#########0.00")
                        totcols = totcols + Format(cgrosx, "#########0.00")
                        totcol = totcol + Format(tgrosx, "##########0.00")
                        If balx > 0 Then
                            ttottot = ttottot + Format(balx, "#########0.00")
                            cexp = cexp + Format(balx, "#########0.00")
                            clexp = clexp + Format(balx, "#########0.00")
                        Else
                            tfromtot = tfromtot + Format(balx * -1, "#########0.00")
                            Lcexp = Lcexp + Format(balx * -1, "##########0.00")
                            clexp = clexp - Format(balx * -1, "#########0.00")
                        End If

                        ' Each party becomes an 'L' row whose groupaccno is the party's pcode and
                        ' whose groupunder is the group number, which is how later queries find a
                        ' group's ledgers. Debit, credit and clbalance are stored from two-decimal
                        ' text.
                        netitm.AddNew()
                        netitm.Fields("groupaccno").Value = rgroup.Fields("pcode").Value
                        netitm.Fields("groupname").Value = rgroup.Fields("pname").Value
                        netitm.Fields("debit").Value = Format(tgrosx, "#########0.00")
                        netitm.Fields("credit").Value = Format(cgrosx, "#########0.00")

                        netitm.Fields("clbalance").Value = Format(balx, "##########0.00")
                        netitm.Fields("groupunder").Value = list3.Fields("groupaccno").Value

                        netitm.Fields("gtype").Value = "L"


                        ' showrec is set only when the owning group has showdetail true; otherwise
                        ' it keeps the table's default value.
                        If list3.Fields("showdetail").Value = True Then netitm.Fields("showrec").Value = True

                        netitm.Update()
                        stkdate = cdt1
                        j = 0

                        rgroup.MoveNext()
                    Loop

            End Select
            ' The group row receives the running NETGROSS and RCl plus this group's own clexp
            ' before the cursor moves to the next group.
            list3.Fields("debit").Value = Format(NETGROSS, "#########0.00")
            list3.Fields("credit").Value = Format(RCl, "#########0.00")

            list3.Fields("clbalance").Value = clexp
            list3.Update()

            list3.MoveNext()
        Loop

        Dim btot As Double
        Dim atot As Double
        Dim supertot As Double
        Dim li14, li15 As Integer
        Dim cntx As Integer
        li15 = 1
        btot = 0
        atot = 0

        If list2.State = 1 Then list2.Close()

        Dim alev2 As Integer
        alev2 = 1
        li14 = 1
        Dim alev As Integer

        alev = 1
        ' alev 1 to 5 reopens list3 read-only on groupaccno 13, 12, 10, 11 and 15, in that order.
        ' Because ledger rows store the party's pcode in groupaccno, an 'L' row can also match the
        ' number.
        Do While alev <= 5
            If alev = 1 Then

                If list3.State = 1 Then list3.Close()
                list3.Open("select balancesheet.* from  balancesheet where groupaccno = 13", G_Con, 3, -1)


                alev2 = alev2 + 1
                ' The opening stock is added to atot once per call, before group 13 is examined.
                atot = atot + Format(openstock, "##########0.00")
            ElseIf alev = 2 Then
                If list3.State = 1 Then list3.Close()
                list3.Open("select balancesheet.* from  balancesheet where groupaccno = 12", G_Con, 3, -1)
                ' When the row counter li14 reaches two short of the Form11 grid's row count, one
                ' row is appended so the grid stays ahead of the counter. Only the row count
                ' changes; no cell is written.
                If li14 = Form11.MSHFlexGrid1.Rows - 2 Then

                    Form11.MSHFlexGrid1.Rows = Form11.MSHFlexGrid1.Rows + 1

                End If
                ' The closing stock is added to btot once per call, before group 12 is examined.
                btot = btot + Format(closingstock, "##########0.00")
                li14 = li14 + 1
            ElseIf alev = 3 Then
                If list3.State = 1 Then list3.Close()
                list3.Open("select balancesheet.* from  balancesheet where groupaccno = 10", G_Con, 3, -1)

            ElseIf alev = 4 Then
                If list3.State = 1 Then list3.Close()
                list3.Open("select balancesheet.* from  balancesheet where groupaccno = 11", G_Con, 3, -1)

            ElseIf alev = 5 Then
                If list3.State = 1 Then list3.Close()
                list3.Open("select balancesheet.* from  balancesheet where groupaccno = 15", G_Con, 3, -1)
            End If
            If list3.RecordCount > 0 Then
                list3.MoveFirst()
            End If
            Do While list3.EOF = False


                cntx = 0
                ' The test on gtype 'G' and groupunder 0 drops ledger rows and any group nested
                ' under another. supertot then combines BsheetVal for the group with its stored
                ' clbalance, each rounded.
                If list3.Fields("groupunder").Value = 0 And list3.Fields("gtype").Value = "G" Then
                    prn = list3.Fields("groupaccno").Value
                    supertot = 0
                    supertot = supertot + Format(BsheetVal(prn), "##########0.00")
                    supertot = supertot + Format(list3.Fields("clbalance").Value, "#########0.00")

                    If netitm.State = 1 Then netitm.Close()
                    ' netitm now holds the group's ledger rows with a nonzero balance and is used
                    ' only to count lines when showdetail is set.
                    netitm.Open("select balancesheet.* from  balancesheet where gtype = 'L' and groupunder = " & LTrim(Str(prn)) & " and clbalance <> 0 ", G_Con, 3, -1)
                    ' This test adds clbalance to supertot a second time, so clbalance counts
                    ' twice when choosing a side. For BsheetVal 100 and clbalance -40, supertot is
                    ' 60 and the test value is 20, so the group goes to the atot side.
                    If supertot + list3.Fields("clbalance").Value <> 0 Then


                        ' For 'L' groups, a test value of zero or less adds the magnitude of
                        ' supertot to btot and advances li14, growing the grid if needed. A
                        ' positive value adds the magnitude to atot and advances alev2.
                        If list3.Fields("grouptype").Value = "L" Then
                            If supertot + list3.Fields("clbalance").Value <= 0 Then
                                If li14 = Form11.MSHFlexGrid1.Rows - 2 Then

                                    Form11.MSHFlexGrid1.Rows = Form11.MSHFlexGrid1.Rows + 1

                                End If
                                cntx = 1
                                If supertot >= 0 Then
                                    btot = btot + Format(supertot, "#########0.00")
                                Else
                                    btot = btot + Format(supertot * -1, "#########0.00")
                                End If


                                li14 = li14 + 1
                            Else
                                cntx = 0
                                If supertot >= 0 Then
                                    atot = atot + Format(supertot, "##########0.00")
                                Else
                                    atot = atot + Format(supertot * -1, "#########0.00")
                                End If

                                alev2 = alev2 + 1
                            End If
                            ' li15 counts one line per group plus one per listed ledger when
                            ' showdetail is true; it does not affect the returned value.
                            li15 = li15 + 1
                            If list3.Fields("showdetail").Value = True Then
                                If netitm.RecordCount > 0 Then
                                    netitm.MoveFirst()
                                    Do While netitm.EOF = False

                                        li15 = li15 + 1
                                        netitm.MoveNext()
                                    Loop
                                End If
                            End If
                        Else

                            ' Groups of any other type use the same split by the doubled clbalance
                            ' test, but never advance li14 or touch the grid.
                            If supertot + list3.Fields("clbalance").Value <= 0 Then
                                cntx = 0

                                If supertot >= 0 Then
                                    btot = btot + Format(supertot, "#########0.00")
                                Else
                                    btot = btot + Format(supertot * -1, "##########0.00")
                                End If

                            Else

                                cntx = 1
                                If supertot >= 0 Then
                                    atot = atot + Format(supertot, "#########0.00")
                                Else
                                    atot = atot + Format(supertot * -1, "##########0.00")
                                End If

                                alev2 = alev2 + 1
                            End If
                            ' For group 4, the magnitude of closingstock is added to supertot only
                            ' after atot or btot has already taken supertot.
                            If list3.Fields("groupaccno").Value = 4 Then
                                If closingstock >= 0 Then
                                    supertot = supertot + Format(closingstock, "#########0.00")
                                Else
                                    supertot = supertot + Format(closingstock * -1, "##########0.00")

                                End If

                            End If
                            li15 = li15 + 1
                            If list3.Fields("showdetail").Value = True Then
                                If netitm.RecordCount > 0 Then
                                    netitm.MoveFirst()
                                    Do While netitm.EOF = False
                                        li15 = li15 + 1
                                        netitm.MoveNext()
                                    Loop
                                End If
                            End If


                        End If
                        ' Child groups whose groupunder is this group are visited only to count
                        ' lines. An 'L' or 'A' child with a nonzero clbalance adds one to li15,
                        ' plus one for each of its ledger rows when its showdetail is true. Child
                        ' balances never enter atot or btot.
                        If list4.State = 1 Then list4.Close()
                        list4.Open("select balancesheet.* from  balancesheet where gtype = 'G' and groupunder = " & LTrim(Str(prn)), G_Con, 3, -1)
                        If list4.RecordCount > 0 Then
                            list4.MoveFirst()
                            Do While list4.EOF = False
                                If netitm.State = 1 Then netitm.Close()
                                netitm.Open("select balancesheet.* from  balancesheet where gtype = 'L' and groupunder = " & LTrim(Str(list4.Fields("groupaccno").Value)) & " and clbalance <> 0 ", G_Con, 3, -1)

                                If list4.Fields("grouptype").Value = "L" And list4.Fields("clbalance").Value <> 0 Then
                                    li15 = li15 + 1
                                    If list4.Fields("showdetail").Value = True Then
                                        If netitm.RecordCount > 0 Then
                                            netitm.MoveFirst()
                                            Do While netitm.EOF = False

                                                li15 = li15 + 1
                                                netitm.MoveNext()
                                            Loop
                                        End If
                                    End If
                                ElseIf list4.Fields("grouptype").Value = "A" And list4.Fields("clbalance").Value <> 0 Then
                                    li15 = li15 + 1
                                    If list4.Fields("showdetail").Value = True Then
                                        If netitm.RecordCount > 0 Then
                                            netitm.MoveFirst()
                                            Do While netitm.EOF = False

                                                li15 = li15 + 1
                                                netitm.MoveNext()
                                            Loop
                                        End If
                                    End If
                                End If
                                list4.MoveNext()
                            Loop
                        End If
                    End If
                End If
                list3.MoveNext()
            Loop

            alev = alev + 1
        Loop



        ' The result is btot minus atot as two-decimal text on both paths. A btot of 1500 and an
        ' atot of 1200 give "300.00", and the reverse gives "-300.00".
        If btot > atot Then
            ReturnProfitLossAc = Format(btot - atot, "##########0.00")
        Else
            ReturnProfitLossAc = Format(btot - atot, "##########0.00")
        End If

    End Function
End Module
