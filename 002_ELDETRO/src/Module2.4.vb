' Computes an account's balance as its stored opening balance plus the debits and credits posted
' to it between two dates. ReturnRoundBalance opens its own ADO connection. It finds the party and
' company rows, either from recordsets the caller passes in or by querying. It then runs one
' aggregate query per source table and nets the totals. Dates are cut from their text form into
' #month-day-year# literals for every query, and each query total goes through Format and back
' through Val, so it is rounded to two decimals before netting.
Partial Module Module2


    ''' <summary>
    ''' Returns the net balance for account acc between cdtt and cdtt2, with debits counted
    ''' positive. The two optional recordsets let a caller pass party and company tables it has
    ''' already loaded; when they are omitted, both tables are queried here. No return type is
    ''' declared, so the result is Object: a plain number on the early path, two-decimal text on the
    ''' main path, and Nothing when no party row matches acc.
    ''' </summary>
    Public Function ReturnRoundBalance(ByVal acc As Integer, ByVal cdtt As Date, ByVal cdtt2 As Date, Optional ByVal xMytablep333 As ADODB.Recordset = Nothing, Optional ByVal xMytablec11000 As ADODB.Recordset = Nothing)


        ' Any runtime error, such as a failed query or a missing field, does not stop the
        ' function. Execution goes on at the next statement and the function returns whatever
        ' totals it managed to compute, rather than raising the error to the caller.
        On Error Resume Next
        Dim tempstring As Object
        Dim String3 As Object
        Dim xsaletot As Object
        Dim xpurtot As Object
        Dim xsalretot As Object
        Dim xpurretot As Object
        Dim xdebittot As Object
        Dim xtrntot, xtrntotin, xtrntotout As Object
        Dim xfooterdrtot, xfootercrtot, xopnsaletot, xopnpurtot As Object
        Dim xmoneytotin, xmoneytotout As Object
        Dim xvoutchertotin, xvouchertotout As Object
        Dim xjournaltotin, xjouranltotout As Object
        Dim xmjournaltotin, xmjournaltotout As Object
        Dim xfooterdebittot, xfootercredittot As Object
        ' A private connection is opened for this call from the shared connection string. Every
        ' query below runs on it, and it is closed before each of the two returns that assign a
        ' result.
        Dim db7 As New ADODB.Connection
        Dim strConnection As String
        strConnection = pms.ADOStrcnn
        db7.Open(strConnection)
        Dim cn As Date
        Dim ct As Date
        Dim xopntotrev, xopntotexp, xopnbal, xtrnbal, xstk, sp As Double
        Dim rsfooteroutonyear, rsfooterinonyear, rsmjournaloutonyear, rsmjournalinonyear, rsjournaloutonyear, rsjournalinonyear As New ADODB.Recordset
        Dim rsvoucheroutonyear, rsvoucherinonyear, rsmoneyoutonyear, rsmoneyinonyear, rsdebitonyear, rsfooterdrcr As New ADODB.Recordset
        Dim rswholesaleonyear, rstrninonyear, rstrnoutonyear, rspuronyear, rssalonyear, rscreditonyear As New ADODB.Recordset
        Dim rsPartyWise, rsCompany As New ADODB.Recordset
        ' The accumulators start at zero; sp will hold the party's opening balance.
        xopntotexp = 0.0
        xopnbal = 0.0
        xtrnbal = 0.0
        xstk = 0.0
        xopntotrev = 0.0
        xsaletot = 0
        sp = 0.0

        ' When the caller supplies the party table, a clone is used instead of a new query. The
        ' filter narrows the clone to rows whose pcode equals acc; for example, acc 12 gives the
        ' filter "pcode =12".
        If Not IsNothing(xMytablep333) Then
            rsPartyWise = Nothing
            rsPartyWise = New ADODB.Recordset
            rsPartyWise = xMytablep333.Clone(ADODB.LockTypeEnum.adLockUnspecified)
            rsPartyWise.Filter = "pcode =" & acc
        Else
            ' Otherwise the party row is fetched directly. The static cursor is used so that
            ' RecordCount below reports the real number of rows.
            tempstring = "select * from party where pcode=" & acc & " order by pname"
            rsPartyWise = Nothing
            rsPartyWise = New ADODB.Recordset
            rsPartyWise.Open(tempstring, db7, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
        End If
        ' The company table is loaded the same way but with no filter. Only yearfrom of the
        ' current row, which is the first row after cloning or opening, is read later.
        If Not IsNothing(xMytablec11000) Then
            rsCompany = Nothing
            rsCompany = New ADODB.Recordset
            rsCompany = xMytablec11000.Clone(ADODB.LockTypeEnum.adLockUnspecified)
        Else
            tempstring = "select * from company"
            rsCompany = Nothing
            rsCompany = New ADODB.Recordset
            rsCompany.Open(tempstring, db7, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
        End If
        ' Everything below runs only when a party row exists for acc. With none, no result is
        ' assigned and the caller receives Nothing.
        If rsPartyWise.RecordCount > 0 Then

            ct = cdtt2
            ' yearfrom is used only to decide whether the requested end date falls before the
            ' company's year start.
            cn = rsCompany.Fields("yearfrom").Value
            ' The opening balance is debit opening minus credit opening, so a positive sp means a
            ' debit balance. For example, dropening 500 and cropening 200 give 300.
            sp = CDbl(rsPartyWise.Fields("dropening").Value) - CDbl(rsPartyWise.Fields("cropening").Value)
            ' If the year start is after cdtt2, no transactions are summed and the opening balance
            ' alone is returned. It comes back as a raw number, not formatted text. For example,
            ' yearfrom 1 April with cdtt2 31 March returns sp unchanged.
            If cn > cdtt2 Then
                xopntotrev = sp
                If db7.State = ADODB.ObjectStateEnum.adStateOpen Then
                    db7.Close()
                    db7 = Nothing
                End If
                ReturnRoundBalance = xopntotrev
                Exit Function

            Else

                ' From here the range runs from cdtt to cdtt2; yearfrom plays no further part.
                cn = cdtt
                ' String3 names the column summed in the sale, purchase, transfer, wholesale,
                ' credit and debit queries, and it is assigned only when acc is 8.
                If acc = 8 Then
                    String3 = "roundedoff"
                End If

                ' The date literal is built by slicing the date's text form: characters 4-5, then
                ' 1-2, then 7-10. This gives month-day-year when the date prints as dd/MM/yyyy;
                ' for example, 05/04/2024 becomes #04-05-2024#, which Access SQL reads as 5 April
                ' 2024. These document-table sums cover every row in the range and have no pcode
                ' condition.
                tempstring = "select sum(sale." + String3 + ") as billtot from  sale where invdate between " + _
                             "#" + Mid(cn, 4, 2) + "-" + Mid(cn, 1, 2) + "-" + Mid(cn, 7, 4) + "#" + _
                             " and " + "#" + Mid(ct, 4, 2) + "-" + Mid(ct, 1, 2) + "-" + Mid(ct, 7, 4) + "# "
                rssalonyear = Nothing
                rssalonyear = New ADODB.Recordset
                rssalonyear.Open(tempstring, db7, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)

                ' Purchases are dated by sdate, while sales are dated by invdate.
                tempstring = "select sum(purchase." + String3 + ") as billtot from  purchase where sdate between " + _
                             "#" + Mid(cn, 4, 2) + "-" + Mid(cn, 1, 2) + "-" + Mid(cn, 7, 4) + "#" + _
                             " and " + "#" + Mid(ct, 4, 2) + "-" + Mid(ct, 1, 2) + "-" + Mid(ct, 7, 4) + "# "
                rspuronyear = Nothing
                rspuronyear = New ADODB.Recordset
                rspuronyear.Open(tempstring, db7, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)



                ' Transfers in both directions count only rows with postinginaccount true; the
                ' sale, purchase and wholesale queries have no such condition.
                tempstring = "select sum(transferout." + String3 + ") as billtot from  transferout where invdate between " + _
                             "#" + Mid(cn, 4, 2) + "-" + Mid(cn, 1, 2) + "-" + Mid(cn, 7, 4) + "#" + _
                             " and " + "#" + Mid(ct, 4, 2) + "-" + Mid(ct, 1, 2) + "-" + Mid(ct, 7, 4) + "# and postinginaccount = true"
                rstrnoutonyear = Nothing
                rstrnoutonyear = New ADODB.Recordset
                rstrnoutonyear.Open(tempstring, db7, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)

                tempstring = "select sum(transferin." + String3 + ") as billtot from  transferin where sdate between " + _
                         "#" + Mid(cn, 4, 2) + "-" + Mid(cn, 1, 2) + "-" + Mid(cn, 7, 4) + "#" + _
                         " and " + "#" + Mid(ct, 4, 2) + "-" + Mid(ct, 1, 2) + "-" + Mid(ct, 7, 4) + "# and postinginaccount = true"
                rstrninonyear = Nothing
                rstrninonyear = New ADODB.Recordset
                rstrninonyear.Open(tempstring, db7, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)

                ' The wholesale total ends up in xsalretot and is subtracted together with sales.
                tempstring = "select sum(wholesale." + String3 + ") as billtot from  wholesale where invdate between " + _
                         "#" + Mid(cn, 4, 2) + "-" + Mid(cn, 1, 2) + "-" + Mid(cn, 7, 4) + "#" + _
                         " and " + "#" + Mid(ct, 4, 2) + "-" + Mid(ct, 1, 2) + "-" + Mid(ct, 7, 4) + "#"
                rswholesaleonyear = Nothing
                rswholesaleonyear = New ADODB.Recordset
                rswholesaleonyear.Open(tempstring, db7, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
                If acc = 8 Then
                    String3 = "roundedoff"
                End If

                ' Credit and debit documents are both dated by creditdate and both require
                ' postinginaccount. The credit sum feeds xpurretot, which is added, and the debit
                ' sum feeds xdebittot, which is subtracted.
                tempstring = "select sum(credit." + String3 + ") as purtot from credit where creditdate between " + _
                             "#" + Mid(cn, 4, 2) + "-" + Mid(cn, 1, 2) + "-" + Mid(cn, 7, 4) + "#" + _
                             " and " + "#" + Mid(ct, 4, 2) + "-" + Mid(ct, 1, 2) + "-" + Mid(ct, 7, 4) + "# and postinginaccount = true"
                rscreditonyear = Nothing
                rscreditonyear = New ADODB.Recordset
                rscreditonyear.Open(tempstring, db7, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)

                tempstring = "select sum(debit." + String3 + ") as purtot from  debit where creditdate between " + _
                                         "#" + Mid(cn, 4, 2) + "-" + Mid(cn, 1, 2) + "-" + Mid(cn, 7, 4) + "#" + _
                                         " and " + "#" + Mid(ct, 4, 2) + "-" + Mid(ct, 1, 2) + "-" + Mid(ct, 7, 4) + "# and postinginaccount = true"
                rsdebitonyear = Nothing
                rsdebitonyear = New ADODB.Recordset
                rsdebitonyear.Open(tempstring, db7, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)

                ' A sum over no rows comes back as Null, which is mapped to 0. Otherwise Format
                ' renders the sum as text with two decimals, so 1234.567 becomes "1234.57", and
                ' Val turns it back into a number in the final sum.
                If IsDBNull(rssalonyear.Fields("billtot").Value) Then
                    xsaletot = 0
                Else
                    xsaletot = Format(rssalonyear.Fields("billtot").Value, "#########0.00")
                End If
                If IsDBNull(rspuronyear.Fields("billtot").Value) Then
                    xpurtot = 0
                Else
                    xpurtot = Format(rspuronyear.Fields("billtot").Value, "##########0.00")
                End If
                xsalretot = 0
                If IsDBNull(rswholesaleonyear.Fields("billtot").Value) Then
                    xsalretot = 0
                Else
                    xsalretot = Format(rswholesaleonyear.Fields("billtot").Value, "#########0.00")
                End If
                xpurretot = 0
                If IsDBNull(rscreditonyear.Fields("purtot").Value) Then
                    xpurretot = 0
                Else
                    xpurretot = Format(rscreditonyear.Fields("purtot").Value, "##########0.00")
                End If
                xdebittot = 0
                If IsDBNull(rsdebitonyear.Fields("purtot").Value) Then
                    xdebittot = 0
                Else
                    xdebittot = Format(rsdebitonyear.Fields("purtot").Value, "##########0.00")
                End If
                xtrntot = 0
                If IsDBNull(rstrnoutonyear.Fields("billtot").Value) Then
                    xtrntotout = 0
                Else
                    xtrntotout = Format(rstrnoutonyear.Fields("billtot").Value, "##########0.00")
                End If
                If IsDBNull(rstrninonyear.Fields("billtot").Value) Then
                    xtrntotin = 0
                Else
                    xtrntotin = Format(rstrninonyear.Fields("billtot").Value, "#########0.00")
                End If

                xfooterdrtot = 0
                xfootercrtot = 0
                xopnsaletot = 0
                xopnpurtot = 0
                ' The detail-table queries differ from those above: they filter by pcode = acc,
                ' and the date test is applied to the header table through the mno subquery. Str
                ' puts a leading space before a non-negative number, which LTrim removes. Each
                ' cramount sum goes into an in total and each dramount sum into an out total.
                tempstring = "select sum(moneydetail.cramount) as mfromtot" & _
                             " from  moneydetail where mno in (select [money].mno from  [money]" & _
                             " where mdate between " & "#" & Mid(cn, 4, 2) & "-" & Mid(cn, 1, 2) & "-" & Mid(cn, 7, 4) & "#" & _
                              " and " & "#" & Mid(ct, 4, 2) & "-" & Mid(ct, 1, 2) & "-" & Mid(ct, 7, 4) & "#" & ") and pcode = " & LTrim(Str(acc))
                rsmoneyinonyear = Nothing
                rsmoneyinonyear = New ADODB.Recordset
                rsmoneyinonyear.Open(tempstring, db7, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)

                tempstring = "select sum(moneydetail.dramount) as mtotot" & _
                                        " from  moneydetail where mno in (select [money].mno from  [money]" & _
                                        " where mdate between " & "#" & Mid(cn, 4, 2) & "-" & Mid(cn, 1, 2) & "-" & Mid(cn, 7, 4) & "#" & _
                             " and " & "#" & Mid(ct, 4, 2) & "-" & Mid(ct, 1, 2) & "-" & Mid(ct, 7, 4) & "#" & ") and pcode = " & LTrim(Str(acc))
                rsmoneyoutonyear = Nothing
                rsmoneyoutonyear = New ADODB.Recordset
                rsmoneyoutonyear.Open(tempstring, db7, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)

                tempstring = "select sum(voucherdetail.cramount) as vfromtot" & _
                             " from  voucherdetail where mno in (select voucher.mno from  voucher" & _
                             " where mdate between " & "#" & Mid(cn, 4, 2) & "-" & Mid(cn, 1, 2) & "-" & Mid(cn, 7, 4) & "#" & _
                                " and " & "#" & Mid(ct, 4, 2) & "-" & Mid(ct, 1, 2) & "-" & Mid(ct, 7, 4) & "#" & ") and pcode = " & LTrim(Str(acc))
                rsvoucherinonyear = Nothing
                rsvoucherinonyear = New ADODB.Recordset
                rsvoucherinonyear.Open(tempstring, db7, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)

                tempstring = "select sum(voucherdetail.dramount) as vtotot" & _
                             " from  voucherdetail where mno in (select voucher.mno from  voucher" & _
                             " where mdate between " & "#" & Mid(cn, 4, 2) & "-" & Mid(cn, 1, 2) & "-" & Mid(cn, 7, 4) & "#" & _
                                 " and " & "#" & Mid(ct, 4, 2) & "-" & Mid(ct, 1, 2) & "-" & Mid(ct, 7, 4) & "#" & ") and pcode = " & LTrim(Str(acc))
                rsvoucheroutonyear = Nothing
                rsvoucheroutonyear = New ADODB.Recordset
                rsvoucheroutonyear.Open(tempstring, db7, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)

                tempstring = "select sum(journaldetail.cramount) as vfromtot" & _
                             " from  journaldetail where mno in (select journal.mno from  journal" & _
                             " where mdate between " & "#" & Mid(cn, 4, 2) & "-" & Mid(cn, 1, 2) & "-" & Mid(cn, 7, 4) & "#" & _
                                 " and " & "#" & Mid(ct, 4, 2) & "-" & Mid(ct, 1, 2) & "-" & Mid(ct, 7, 4) & "#" & ") and pcode = " & LTrim(Str(acc))
                rsjournalinonyear = Nothing
                rsjournalinonyear = New ADODB.Recordset
                rsjournalinonyear.Open(tempstring, db7, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)

                tempstring = "select sum(journaldetail.dramount) as vtotot" & _
                             " from  journaldetail where mno in (select journal.mno from  journal" & _
                             " where mdate between " & "#" & Mid(cn, 4, 2) & "-" & Mid(cn, 1, 2) & "-" & Mid(cn, 7, 4) & "#" & _
                                 " and " & "#" & Mid(ct, 4, 2) & "-" & Mid(ct, 1, 2) & "-" & Mid(ct, 7, 4) & "#" & ") and pcode = " & LTrim(Str(acc))
                rsjournaloutonyear = Nothing
                rsjournaloutonyear = New ADODB.Recordset
                rsjournaloutonyear.Open(tempstring, db7, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)

                tempstring = "select sum(mjournaldetail.cramount) as vfromtot" & _
                             " from  mjournaldetail where mno in (select mjournal.mno from  mjournal" & _
                             " where mdate between " & "#" & Mid(cn, 4, 2) & "-" & Mid(cn, 1, 2) & "-" & Mid(cn, 7, 4) & "#" & _
                             " and " & "#" & Mid(ct, 4, 2) & "-" & Mid(ct, 1, 2) & "-" & Mid(ct, 7, 4) & "#" & ") and pcode = " & LTrim(Str(acc))
                rsmjournalinonyear = Nothing
                rsmjournalinonyear = New ADODB.Recordset
                rsmjournalinonyear.Open(tempstring, db7, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)

                tempstring = "select sum(mjournaldetail.dramount) as vtotot" & _
                                            " from  mjournaldetail where mno in (select mjournal.mno from  mjournal" & _
                                            " where mdate between " & "#" & Mid(cn, 4, 2) & "-" & Mid(cn, 1, 2) & "-" & Mid(cn, 7, 4) & "#" & _
                             " and " & "#" & Mid(ct, 4, 2) & "-" & Mid(ct, 1, 2) & "-" & Mid(ct, 7, 4) & "#" & ") and pcode = " & LTrim(Str(acc))
                rsmjournaloutonyear = Nothing
                rsmjournaloutonyear = New ADODB.Recordset
                rsmjournaloutonyear.Open(tempstring, db7, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)

                ' For footerdetail, the subquery reads mdate from footerdetail itself rather than
                ' from a separate header table.
                tempstring = "select sum(footerdetail.cramount) as vfromtot" & _
                             " from  footerdetail where mno in (select footerdetail.mno from  footerdetail" & _
                             " where mdate between " & "#" & Mid(cn, 4, 2) & "-" & Mid(cn, 1, 2) & "-" & Mid(cn, 7, 4) & "#" & _
                                " and " & "#" & Mid(ct, 4, 2) & "-" & Mid(ct, 1, 2) & "-" & Mid(ct, 7, 4) & "#" & ") and pcode = " & LTrim(Str(acc))
                rsfooterinonyear = Nothing
                rsfooterinonyear = New ADODB.Recordset
                rsfooterinonyear.Open(tempstring, db7, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)

                tempstring = "select sum(footerdetail.dramount) as vtotot" & _
                             " from  footerdetail where mno in (select footerdetail.mno from  footerdetail" & _
                             " where mdate between " & "#" & Mid(cn, 4, 2) & "-" & Mid(cn, 1, 2) & "-" & Mid(cn, 7, 4) & "#" & _
                               " and " & "#" & Mid(ct, 4, 2) & "-" & Mid(ct, 1, 2) & "-" & Mid(ct, 7, 4) & "#" & ") and pcode = " & LTrim(Str(acc))
                rsfooteroutonyear = Nothing
                rsfooteroutonyear = New ADODB.Recordset
                rsfooteroutonyear.Open(tempstring, db7, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)

                ' The ten detail sums get the same handling as above: Null becomes zero and any
                ' other value becomes two-decimal text.
                If IsDBNull(rsmoneyinonyear.Fields("mfromtot").Value) Then
                    xmoneytotin = 0
                Else
                    xmoneytotin = Format(rsmoneyinonyear.Fields("mfromtot").Value, "##########0.00")
                End If
                If IsDBNull(rsvoucherinonyear.Fields("vfromtot").Value) Then
                    xvoutchertotin = 0
                Else
                    xvoutchertotin = Format(rsvoucherinonyear.Fields("vfromtot").Value, "#########0.00")
                End If
                If IsDBNull(rsmoneyoutonyear.Fields("mtotot").Value) Then
                    xmoneytotout = 0
                Else
                    xmoneytotout = Format(rsmoneyoutonyear.Fields("mtotot").Value, "##########0.00")
                End If
                If IsDBNull(rsvoucheroutonyear.Fields("vtotot").Value) Then
                    xvouchertotout = 0
                Else
                    xvouchertotout = Format(rsvoucheroutonyear.Fields("vtotot").Value, "#########0.00")
                End If
                If IsDBNull(rsjournalinonyear.Fields("vfromtot").Value) Then
                    xjournaltotin = 0
                Else
                    xjournaltotin = Format(rsjournalinonyear.Fields("vfromtot").Value, "#########0.00")
                End If
                If IsDBNull(rsmjournalinonyear.Fields("vfromtot").Value) Then
                    xmjournaltotin = 0
                Else
                    xmjournaltotin = Format(rsmjournalinonyear.Fields("vfromtot").Value, "#########0.00")
                End If
                ' xfooterdebittot receives the footer cramount sum, and xfootercredittot below
                ' receives the dramount sum. The final formula places each one by the column it
                ' came from, not by its name.
                If IsDBNull(rsfooterinonyear.Fields("vfromtot").Value) Then
                    xfooterdebittot = 0
                Else
                    xfooterdebittot = Format(rsfooterinonyear.Fields("vfromtot").Value, "#########0.00")
                End If
                If IsDBNull(rsjournaloutonyear.Fields("vtotot").Value) Then
                    xjouranltotout = 0
                Else
                    xjouranltotout = Format(rsjournaloutonyear.Fields("vtotot").Value, "##########0.00")
                End If
                If IsDBNull(rsmjournaloutonyear.Fields("vtotot").Value) Then
                    xmjournaltotout = 0
                Else
                    xmjournaltotout = Format(rsmjournaloutonyear.Fields("vtotot").Value, "#########0.00")
                End If
                If IsDBNull(rsfooteroutonyear.Fields("vtotot").Value) Then
                    xfootercredittot = 0
                Else
                    xfootercredittot = Format(rsfooteroutonyear.Fields("vtotot").Value, "#########0.00")
                End If

                ' The balance is the debit side minus the credit side. The debit side is every
                ' dramount sum, the opening balance sp, purchases, credit documents and transfers
                ' in. The credit side is every cramount sum, sales, wholesale, transfers out and
                ' debit documents; the other terms were set to zero above. Example: sp 100,
                ' dramount sums 50, purchases 200, credit documents 30 and transfers in 20 total
                ' 400. Cramount sums 60, sales 150, wholesale 40, transfers out 10 and debit
                ' documents 25 total 285. The result is 115.
                xopntotrev = Val(xmoneytotout) + Val(xvouchertotout) + Val(xjouranltotout) + Val(xmjournaltotout) + Val(xfootercredittot) + Val(xfooterdrtot) + Val(xfootercrtot) + Val(sp) + Val(xpurretot) + Val(xpurtot) + Val(xtrntotin) - (Val(xmoneytotin) + Val(xvoutchertotin) + Val(xjournaltotin) + Val(xmjournaltotin) + Val(xfooterdebittot) + Val(xsaletot) + Val(xsalretot) + Val(xtrntotout) + Val(xtrntot) + Val(xdebittot))
                If db7.State = ADODB.ObjectStateEnum.adStateOpen Then
                    db7.Close()
                    db7 = Nothing
                End If
                ' The main path returns two-decimal text, so 115 becomes "115.00", whereas the
                ' early return gives a plain number.
                ReturnRoundBalance = Format(xopntotrev, "#########0.00")

            End If
        End If
    End Function


End Module
