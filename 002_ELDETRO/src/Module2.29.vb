' Works out a party's balance for one account code over a date range against an ADODB database.
' The party row and the company row come from recordsets the caller passes in, which are cloned,
' or from fresh queries on a connection opened from the connection string. If the company's year
' start lies after the range end, only the party's opening debit minus credit is returned.
' Otherwise a series of SUM queries over trading and ledger tables is run for the range, and
' debit-side totals are added to the opening figure while credit-side totals are subtracted. On
' Error Resume Next lets execution continue past any failing statement.
Partial Module Module2
    ''' <summary>
    ''' Returns Object: the raw opening difference in the early-exit case, or a string formatted to
    ''' two decimals after the full calculation. If no party row is found, the result is left at its
    ''' default of Nothing. The two optional recordsets let a caller that repeats this for many
    ''' accounts avoid re-reading the party and company tables.
    ''' </summary>
    Public Function MRV_ReturnRoundBalance(ByVal constring As String, ByVal acc As Integer, ByVal cdtt As Date, ByVal cdtt2 As Date, Optional ByVal xMytablep333 As ADODB.Recordset = Nothing, Optional ByVal xMytablec11000 As ADODB.Recordset = Nothing) As Object
        ' Any statement that raises is skipped and the next one runs, so a failed open or field
        ' read leaves the affected total at whatever value it already held.
        On Error Resume Next
        ' D holds the opening balance, name holds the column summed in the bill tables, and selqry
        ' holds the SQL text reused for every query.
        Dim D, name, selqry As Object
        Dim CNN As New ADODB.Connection
        CNN.Open(constring)
        Dim crdat1, crdat2 As Date
        ' These Double accumulators are reset below; only stot carries the final result.
        Dim diff, rtot, ptot, stot, tot1 As Double
        Dim RcTmp22 As New ADODB.Recordset
        Dim RcTmp As New ADODB.Recordset
        Dim RcTmp5 As New ADODB.Recordset
        Dim RcTmp6 As New ADODB.Recordset
        Dim RcTmp1 As New ADODB.Recordset
        Dim RcTmp20 As New ADODB.Recordset
        Dim RcTmp27 As New ADODB.Recordset
        Dim RcTmp28 As New ADODB.Recordset
        Dim RcTmp121 As New ADODB.Recordset
        Dim RcTmp15 As New ADODB.Recordset
        Dim RcTmp12 As New ADODB.Recordset
        Dim RcTmp11 As New ADODB.Recordset
        Dim RcTmp9 As New ADODB.Recordset
        Dim RcTmp10 As New ADODB.Recordset
        Dim RcTmp8 As New ADODB.Recordset
        Dim RcTmp111 As New ADODB.Recordset
        Dim RcTmp112 As New ADODB.Recordset
        Dim RcTmp3 As New ADODB.Recordset
        Dim RcTmp4 As New ADODB.Recordset
        Dim rc11000 As New ADODB.Recordset
        ' These are Object because they hold either 0 or the string returned by Format; Val turns
        ' them back into numbers in the final sum.
        Dim saletot, purtot, wsaletot, crtot, drtot, rotot, rotot1, trintot As Object
        Dim rcpen1, rcpen2, rcpen3, rcpen4 As Object
        Dim vtot1, vtot2, mtot1, mtot2, jtot1, jtot2 As Object
        Dim rcpen11, rcpen13, rcpen14, rcpen18 As Object

        rtot = 0.0R
        stot = 0.0R
        tot1 = 0.0R
        diff = 0.0R
        ptot = 0.0R
        saletot = 0
        D = 0
        ' With a caller-supplied party recordset, a clone is filtered to this account instead of
        ' querying, and the filter is set on the clone rather than on the caller's recordset.
        If Not IsNothing(xMytablep333) Then
            RcTmp22 = Nothing
            RcTmp22 = New ADODB.Recordset
            RcTmp22 = xMytablep333.Clone(ADODB.LockTypeEnum.adLockUnspecified)
            RcTmp22.Filter = "pcode =" & acc
        Else
            ' Without one, only this account's party rows are fetched; the static cursor gives a
            ' usable RecordCount for the check below.
            selqry = "select * from party where pcode=" & acc & " order by pname"
            RcTmp22 = Nothing
            RcTmp22 = New ADODB.Recordset
            RcTmp22.Open(selqry, CNN, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
        End If

        ' The company recordset is used only for its yearfrom field, read from the current row.
        If Not IsNothing(xMytablec11000) Then
            rc11000 = Nothing
            rc11000 = New ADODB.Recordset
            rc11000 = xMytablec11000.Clone(ADODB.LockTypeEnum.adLockUnspecified)
        Else

            selqry = "select * from company"
            rc11000 = Nothing
            rc11000 = New ADODB.Recordset
            rc11000.Open(selqry, CNN, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
        End If
        ' Nothing is computed for an account with no party row.
        If RcTmp22.RecordCount > 0 Then
            crdat2 = cdtt2
            crdat1 = rc11000.Fields("yearfrom").Value
            ' Opening balance as debit minus credit, e.g. dropening 500 and cropening 200 give D =
            ' 300.
            D = RcTmp22.Fields("dropening").Value - RcTmp22.Fields("cropening").Value
            ' When the financial year starts after the range end, no transactions can fall inside
            ' the range, so the opening figure alone is returned, unformatted.
            If crdat1 > cdtt2 Then
                stot = D
                ' State 1 is adStateOpen, so only an open connection is closed.
                If CNN.State = 1 Then
                    CNN.Close()
                    CNN = Nothing
                End If
                MRV_ReturnRoundBalance = stot
            Else
                ' The range start used in every query is the caller's cdtt; yearfrom served only
                ' for the comparison above.
                crdat1 = cdtt
                ' The bill tables are summed on the column named here, which is set only for
                ' account code 8.
                If acc = 8 Then
                    name = "roundedoff"
                End If
                ' Each date literal is built by cutting the date's text form, characters 4-5, then
                ' 1-2, then 7-10, so text in dd/mm/yyyy form becomes #mm-dd-yyyy# for the BETWEEN
                ' clause, which is inclusive at both ends.
                selqry = "select sum(sale." + name + ") as billtot from  sale where invdate between " + "#" + Mid(crdat1, 4, 2) + "-" + Mid(crdat1, 1, 2) + "-" + Mid(crdat1, 7, 4) + "#" + " and " + "#" + Mid(crdat2, 4, 2) + "-" + Mid(crdat2, 1, 2) + "-" + Mid(crdat2, 7, 4) + "# "
                RcTmp = Nothing
                RcTmp = New ADODB.Recordset
                RcTmp.Open(selqry, CNN, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
                ' Purchases are dated by sdate rather than invdate.
                selqry = "select sum(purchase." + name + ") as billtot from  purchase where sdate between " + "#" + Mid(crdat1, 4, 2) + "-" + Mid(crdat1, 1, 2) + "-" + Mid(crdat1, 7, 4) + "#" + " and " + "#" + Mid(crdat2, 4, 2) + "-" + Mid(crdat2, 1, 2) + "-" + Mid(crdat2, 7, 4) + "# "
                RcTmp1 = Nothing
                RcTmp1 = New ADODB.Recordset
                RcTmp1.Open(selqry, CNN, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
                ' Transfers out count only when postinginaccount is true; their total later goes
                ' to rotot1.
                selqry = "select sum(transferout." + name + ") as billtot from  transferout where invdate between " + "#" + Mid(crdat1, 4, 2) + "-" + Mid(crdat1, 1, 2) + "-" + Mid(crdat1, 7, 4) + "#" + " and " + "#" + Mid(crdat2, 4, 2) + "-" + Mid(crdat2, 1, 2) + "-" + Mid(crdat2, 7, 4) + "# and postinginaccount = true"
                RcTmp8 = Nothing
                RcTmp8 = New ADODB.Recordset
                RcTmp8.Open(selqry, CNN, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
                ' Transfers in also count only when posted to accounts.
                selqry = "select sum(transferin." + name + ") as billtot from  transferin where sdate between " + "#" + Mid(crdat1, 4, 2) + "-" + Mid(crdat1, 1, 2) + "-" + Mid(crdat1, 7, 4) + "#" + " and " + "#" + Mid(crdat2, 4, 2) + "-" + Mid(crdat2, 1, 2) + "-" + Mid(crdat2, 7, 4) + "# and postinginaccount = true"
                RcTmp6 = Nothing
                RcTmp6 = New ADODB.Recordset
                RcTmp6.Open(selqry, CNN, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
                ' Wholesale has no posting condition, unlike the transfer, credit and debit
                ' tables.
                selqry = "select sum(wholesale." + name + ") as billtot from  wholesale where invdate between " + "#" + Mid(crdat1, 4, 2) + "-" + Mid(crdat1, 1, 2) + "-" + Mid(crdat1, 7, 4) + "#" + " and " + "#" + Mid(crdat2, 4, 2) + "-" + Mid(crdat2, 1, 2) + "-" + Mid(crdat2, 7, 4) + "#"
                RcTmp111 = Nothing
                RcTmp111 = New ADODB.Recordset
                RcTmp111.Open(selqry, CNN, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
                If acc = 8 Then
                    name = "roundedoff"
                End If
                ' Credit and debit notes are both dated by creditdate and alias their sums as
                ' purtot.
                selqry = "select sum(credit." + name + ") as purtot from credit where creditdate between " + "#" + Mid(crdat1, 4, 2) + "-" + Mid(crdat1, 1, 2) + "-" + Mid(crdat1, 7, 4) + "#" + " and " + "#" + Mid(crdat2, 4, 2) + "-" + Mid(crdat2, 1, 2) + "-" + Mid(crdat2, 7, 4) + "# and postinginaccount = true"
                RcTmp112 = Nothing
                RcTmp112 = New ADODB.Recordset
                RcTmp112.Open(selqry, CNN, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
                selqry = "select sum(debit." + name + ") as purtot from  debit where creditdate between " + "#" + Mid(crdat1, 4, 2) + "-" + Mid(crdat1, 1, 2) + "-" + Mid(crdat1, 7, 4) + "#" + " and " + "#" + Mid(crdat2, 4, 2) + "-" + Mid(crdat2, 1, 2) + "-" + Mid(crdat2, 7, 4) + "# and postinginaccount = true"
                RcTmp15 = Nothing
                RcTmp15 = New ADODB.Recordset
                RcTmp15.Open(selqry, CNN, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
                ' A SUM over no matching rows yields Null, which is mapped to 0; otherwise Format
                ' gives a two-decimal string, e.g. 1234.5 becomes "1234.50".
                If IsDBNull(RcTmp.Fields("billtot").Value) Then
                    saletot = 0
                Else
                    saletot = Format(RcTmp.Fields("billtot").Value, "#########0.00")
                End If

                If IsDBNull(RcTmp1.Fields("billtot").Value) Then
                    purtot = 0
                Else
                    purtot = Format(RcTmp1.Fields("billtot").Value, "##########0.00")
                End If
                wsaletot = 0
                If IsDBNull(RcTmp111.Fields("billtot").Value) Then
                    wsaletot = 0
                Else
                    wsaletot = Format(RcTmp111.Fields("billtot").Value, "#########0.00")
                End If

                crtot = 0
                If IsDBNull(RcTmp112.Fields("purtot").Value) Then
                    crtot = 0
                Else
                    crtot = Format(RcTmp112.Fields("purtot").Value, "##########0.00")
                End If
                drtot = 0
                If IsDBNull(RcTmp15.Fields("purtot").Value) Then
                    drtot = 0
                Else
                    drtot = Format(RcTmp15.Fields("purtot").Value, "##########0.00")
                End If
                ' rotot stays 0 and still appears in the final subtraction; the transfer-out sum
                ' is held in rotot1.
                rotot = 0
                If IsDBNull(RcTmp8.Fields("billtot").Value) Then
                    rotot1 = 0
                Else
                    rotot1 = Format(RcTmp8.Fields("billtot").Value, "##########0.00")
                End If
                If IsDBNull(RcTmp6.Fields("billtot").Value) Then
                    trintot = 0
                Else

                    trintot = Format(RcTmp6.Fields("billtot").Value, "#########0.00")

                End If
                ' rcpen1 and rcpen2 are never assigned a query result, so they add 0 to the final
                ' sum.
                rcpen1 = 0
                rcpen2 = 0
                rcpen3 = 0
                rcpen4 = 0
                ' Money credit total for this party: detail lines whose header mno falls in the
                ' range. LTrim removes the leading space Str adds to positive numbers.
                selqry = "select sum(moneydetail.cramount) as mfromtot from  moneydetail where mno in (select [money].mno from  [money] where mdate between #" & Mid(crdat1, 4, 2) & "-" & Mid(crdat1, 1, 2) & "-" & Mid(crdat1, 7, 4) & "# and #" & Mid(crdat2, 4, 2) & "-" & Mid(crdat2, 1, 2) & "-" & Mid(crdat2, 7, 4) & "#) and pcode = " & LTrim(Str(acc))
                RcTmp4 = Nothing
                RcTmp4 = New ADODB.Recordset
                RcTmp4.Open(selqry, CNN, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
                ' Same selection as above, summing debit amounts.
                selqry = "select sum(moneydetail.dramount) as mtotot from  moneydetail where mno in (select [money].mno from  [money] where mdate between #" & Mid(crdat1, 4, 2) & "-" & Mid(crdat1, 1, 2) & "-" & Mid(crdat1, 7, 4) & "# and #" & Mid(crdat2, 4, 2) & "-" & Mid(crdat2, 1, 2) & "-" & Mid(crdat2, 7, 4) & "#) and pcode = " & LTrim(Str(acc))
                RcTmp3 = Nothing
                RcTmp3 = New ADODB.Recordset
                RcTmp3.Open(selqry, CNN, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
                ' Voucher headers and details follow the same header-date, detail-party pattern.
                selqry = "select sum(voucherdetail.cramount) as vfromtot from  voucherdetail where mno in (select voucher.mno from  voucher where mdate between #" & Mid(crdat1, 4, 2) & "-" & Mid(crdat1, 1, 2) & "-" & Mid(crdat1, 7, 4) & "# and #" & Mid(crdat2, 4, 2) & "-" & Mid(crdat2, 1, 2) & "-" & Mid(crdat2, 7, 4) & "#) and pcode = " & LTrim(Str(acc))
                RcTmp121 = Nothing
                RcTmp121 = New ADODB.Recordset
                RcTmp121.Open(selqry, CNN, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
                selqry = "select sum(voucherdetail.dramount) as vtotot from  voucherdetail where mno in (select voucher.mno from  voucher where mdate between #" & Mid(crdat1, 4, 2) & "-" & Mid(crdat1, 1, 2) & "-" & Mid(crdat1, 7, 4) & "# and #" & Mid(crdat2, 4, 2) & "-" & Mid(crdat2, 1, 2) & "-" & Mid(crdat2, 7, 4) & "#) and pcode = " & LTrim(Str(acc))
                RcTmp28 = Nothing
                RcTmp28 = New ADODB.Recordset
                RcTmp28.Open(selqry, CNN, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
                ' Journal credit and debit sums, queried the same way.
                selqry = "select sum(journaldetail.cramount) as vfromtot from  journaldetail where mno in (select journal.mno from  journal where mdate between #" & Mid(crdat1, 4, 2) & "-" & Mid(crdat1, 1, 2) & "-" & Mid(crdat1, 7, 4) & "# and #" & Mid(crdat2, 4, 2) & "-" & Mid(crdat2, 1, 2) & "-" & Mid(crdat2, 7, 4) & "#) and pcode = " & LTrim(Str(acc))
                RcTmp27 = Nothing
                RcTmp27 = New ADODB.Recordset
                RcTmp27.Open(selqry, CNN, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
                selqry = "select sum(journaldetail.dramount) as vtotot from  journaldetail where mno in (select journal.mno from  journal where mdate between #" & Mid(crdat1, 4, 2) & "-" & Mid(crdat1, 1, 2) & "-" & Mid(crdat1, 7, 4) & "# and #" & Mid(crdat2, 4, 2) & "-" & Mid(crdat2, 1, 2) & "-" & Mid(crdat2, 7, 4) & "#) and pcode = " & LTrim(Str(acc))
                RcTmp9 = Nothing
                RcTmp9 = New ADODB.Recordset
                RcTmp9.Open(selqry, CNN, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
                ' mjournal credit and debit sums, queried the same way.
                selqry = "select sum(mjournaldetail.cramount) as vfromtot from  mjournaldetail where mno in (select mjournal.mno from  mjournal where mdate between #" & Mid(crdat1, 4, 2) & "-" & Mid(crdat1, 1, 2) & "-" & Mid(crdat1, 7, 4) & "# and #" & Mid(crdat2, 4, 2) & "-" & Mid(crdat2, 1, 2) & "-" & Mid(crdat2, 7, 4) & "#) and pcode = " & LTrim(Str(acc))
                RcTmp10 = Nothing
                RcTmp10 = New ADODB.Recordset
                RcTmp10.Open(selqry, CNN, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
                selqry = "select sum(mjournaldetail.dramount) as vtotot from  mjournaldetail where mno in (select mjournal.mno from  mjournal where mdate between #" & Mid(crdat1, 4, 2) & "-" & Mid(crdat1, 1, 2) & "-" & Mid(crdat1, 7, 4) & "# and #" & Mid(crdat2, 4, 2) & "-" & Mid(crdat2, 1, 2) & "-" & Mid(crdat2, 7, 4) & "#) and pcode = " & LTrim(Str(acc))
                RcTmp11 = Nothing
                RcTmp11 = New ADODB.Recordset
                RcTmp11.Open(selqry, CNN, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
                ' For the footer entries, the subquery reads mno and mdate from footerdetail
                ' itself rather than from a separate header table.
                selqry = "select sum(footerdetail.cramount) as vfromtot from  footerdetail where mno in (select footerdetail.mno from  footerdetail where mdate between #" & Mid(crdat1, 4, 2) & "-" & Mid(crdat1, 1, 2) & "-" & Mid(crdat1, 7, 4) & "# and #" & Mid(crdat2, 4, 2) & "-" & Mid(crdat2, 1, 2) & "-" & Mid(crdat2, 7, 4) & "#) and pcode = " & LTrim(Str(acc))
                RcTmp12 = Nothing
                RcTmp12 = New ADODB.Recordset
                RcTmp12.Open(selqry, CNN, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
                selqry = "select sum(footerdetail.dramount) as vtotot from  footerdetail where mno in (select footerdetail.mno from  footerdetail where mdate between #" & Mid(crdat1, 4, 2) & "-" & Mid(crdat1, 1, 2) & "-" & Mid(crdat1, 7, 4) & "# and #" & Mid(crdat2, 4, 2) & "-" & Mid(crdat2, 1, 2) & "-" & Mid(crdat2, 7, 4) & "#) and pcode = " & LTrim(Str(acc))
                RcTmp20 = Nothing
                RcTmp20 = New ADODB.Recordset
                RcTmp20.Open(selqry, CNN, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)

                ' The variables do not follow the table names: vtot2 holds money credits, mtot1
                ' money debits, vtot1 and mtot2 voucher credits and debits, jtot1 and jtot2
                ' journal, rcpen11 and rcpen13 mjournal, and rcpen18 and rcpen14 footer.
                If IsDBNull(RcTmp4.Fields("mfromtot").Value) Then
                    vtot2 = 0
                Else
                    vtot2 = Format(RcTmp4.Fields("mfromtot").Value, "##########0.00")
                End If
                If IsDBNull(RcTmp121.Fields("vfromtot").Value) Then
                    vtot1 = 0
                Else
                    vtot1 = Format(RcTmp121.Fields("vfromtot").Value, "#########0.00")
                End If
                If IsDBNull(RcTmp3.Fields("mtotot").Value) Then
                    mtot1 = 0
                Else
                    mtot1 = Format(RcTmp3.Fields("mtotot").Value, "##########0.00")
                End If
                If IsDBNull(RcTmp28.Fields("vtotot").Value) Then
                    mtot2 = 0
                Else
                    mtot2 = Format(RcTmp28.Fields("vtotot").Value, "#########0.00")
                End If
                If IsDBNull(RcTmp27.Fields("vfromtot").Value) Then
                    jtot1 = 0
                Else
                    jtot1 = Format(RcTmp27.Fields("vfromtot").Value, "#########0.00")
                End If
                If IsDBNull(RcTmp10.Fields("vfromtot").Value) Then
                    rcpen11 = 0
                Else
                    rcpen11 = Format(RcTmp10.Fields("vfromtot").Value, "#########0.00")
                End If
                If IsDBNull(RcTmp12.Fields("vfromtot").Value) Then
                    rcpen18 = 0
                Else
                    rcpen18 = Format(RcTmp12.Fields("vfromtot").Value, "#########0.00")
                End If
                If IsDBNull(RcTmp9.Fields("vtotot").Value) Then
                    jtot2 = 0
                Else
                    jtot2 = Format(RcTmp9.Fields("vtotot").Value, "##########0.00")
                End If
                If IsDBNull(RcTmp11.Fields("vtotot").Value) Then
                    rcpen13 = 0
                Else
                    rcpen13 = Format(RcTmp11.Fields("vtotot").Value, "#########0.00")
                End If
                If IsDBNull(RcTmp20.Fields("vtotot").Value) Then
                    rcpen14 = 0
                Else
                    rcpen14 = Format(RcTmp20.Fields("vtotot").Value, "#########0.00")
                End If
                ' Debit side: the opening D, all ledger debit sums, credit notes, purchases and
                ' transfers in. Credit side: all ledger credit sums, sales, wholesale, transfers
                ' out and debit notes. For example, D 300, purtot 100 and mtot1 50 against saletot
                ' 250 and vtot2 20 give 450 - 270 = 180.
                stot = Val(mtot1) + Val(mtot2) + Val(jtot2) + Val(rcpen13) + Val(rcpen14) + Val(rcpen1) + Val(rcpen2) + Val(D) + Val(crtot) + Val(purtot) + Val(trintot) - (Val(vtot2) + Val(vtot1) + Val(jtot1) + Val(rcpen11) + Val(rcpen18) + Val(saletot) + Val(wsaletot) + Val(rotot1) + Val(rotot) + Val(drtot))
                ' The connection is closed only on the paths that reach a result.
                If CNN.State = 1 Then
                    CNN.Close()
                    CNN = Nothing
                End If
                ' The result is returned as text with two decimals, e.g. 180 becomes "180.00" and
                ' a negative balance keeps its minus sign.
                MRV_ReturnRoundBalance = Format(stot, "#########0.00")
            End If
        End If
    End Function
End Module
