' Computes an account's running balance over a date window by combining its stored opening balance
' with summed amounts from discount-bearing trade tables and double-entry ledger tables in an
' Access-style database. The single function opens its own ADO connection and takes the party and
' company rows either from caller-supplied recordsets, cloned so the caller's cursor is untouched,
' or by querying them directly. It first checks the company's year start against the window end.
' It then runs twelve aggregate queries, turns each Null sum into 0, and adds debit-side totals
' minus credit-side totals to the opening balance.
Imports ADODB
Imports System.Data.SqlClient
Imports ICSharpCode.SharpZipLib.Core
Imports ICSharpCode.SharpZipLib.Zip
Imports System.Net.Mail
Imports System.Drawing.Printing
Imports System.Math
Imports Microsoft.Office.Interop


Partial Module Module2
    ''' <summary>
    ''' Returns the balance as a two-decimal string, or the bare opening balance when the financial
    ''' year starts after cdtt2. It returns Nothing when no party row matches acc. The optional
    ''' recordsets let a caller looping over many accounts skip re-reading the party and company
    ''' tables each time.
    ''' </summary>
    Function MRV_ReturnDiscountBalance(ByVal constring As String, _
                                       ByVal acc As Integer, ByVal cdtt As Date, ByVal cdtt2 As Date, Optional ByVal xMytablep333 As ADODB.Recordset = Nothing, Optional ByVal xMytablec11000 As ADODB.Recordset = Nothing)
        ' Errors are skipped rather than raised, so a failed query or a missing field does not
        ' stop the function. Execution continues with whatever values the variables already hold.
        On Error Resume Next
        Dim cn, ct As Date, sql As String
        Dim coprbal, copr, ctotdr As Object
        Dim fld As String
        Dim cashdiscount, cashdiscountret, transfercrdisc, cashdiscountpur As Object
        Dim salesr, wholesaler As Object
        Dim creditamt, cramountproj As Object
        Dim mfromtot, vfromtot, mtotot, vtotot, jfromtot, jtotot, ffromtot, ftotot, mjfromtot, mjtotot As Object
        ' Accumulates the final signed balance. It is a Double so that the Val results can be
        ' summed without string conversion.
        Dim pcramt As Double
        Dim conn As New ADODB.Connection
        ' The connection is opened before either source branch is chosen because the aggregate
        ' queries below always need it, even when both lookup recordsets are supplied.
        conn.Open(constring)
        Dim rs23 As New ADODB.Recordset, rs26 As New ADODB.Recordset, rs27 As New ADODB.Recordset, rs28 As New ADODB.Recordset, rs30 As New ADODB.Recordset, rs32 As New ADODB.Recordset
        Dim rs34 As New ADODB.Recordset, rs35 As New ADODB.Recordset, rs36 As New ADODB.Recordset, rs37 As New ADODB.Recordset, rs38 As New ADODB.Recordset, rs39 As New ADODB.Recordset, rs40 As New ADODB.Recordset, rs41 As New ADODB.Recordset, rs42 As New ADODB.Recordset, rs43 As New ADODB.Recordset
        Dim MasterNos As New ADODB.Recordset, comp As New ADODB.Recordset

        salesr = 0
        coprbal = 0
        ' With a supplied party recordset, a clone is filtered instead of the original. The clone
        ' has its own filter and position, so the caller's recordset keeps its full row set and
        ' cursor.
        If Not IsNothing(xMytablep333) Then
            MasterNos = Nothing
            MasterNos = New ADODB.Recordset
            MasterNos = xMytablep333.Clone(LockTypeEnum.adLockUnspecified)
            ' Restricts the clone to rows whose pcode equals acc. A RecordCount of zero afterwards
            ' means the account does not exist.
            MasterNos.Filter = "pcode =" & acc
        Else
            ' Fallback path: the party row is fetched directly. The order by has no effect when
            ' pcode matches a single row.
            sql = "select * from party where pcode=" & acc & " order by pname"
            MasterNos = Nothing
            MasterNos = New ADODB.Recordset
            MasterNos.Open(sql, conn, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
        End If

        ' The company recordset is cloned without a filter; only its current row's yearfrom is
        ' read below.
        If Not IsNothing(xMytablec11000) Then
            comp = Nothing
            comp = New ADODB.Recordset
            comp = xMytablec11000.Clone(LockTypeEnum.adLockUnspecified)
        Else
            sql = "select * from company"
            comp = Nothing
            comp = New ADODB.Recordset
            comp.Open(sql, conn, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)

        End If
        ' When no party row matches, the whole body is skipped and the function returns its
        ' default value.
        If MasterNos.RecordCount > 0 Then
            ct = cdtt2
            ' cn briefly holds the financial-year start so it can be compared with the window end
            ' before being reused as the window start.
            cn = comp.Fields("yearfrom").Value

            ' Opening balance as debit minus credit, e.g. dropening 500 and cropening 200 give
            ' 300. A positive value is a debit balance, matching the sign of the final formula.
            coprbal = MasterNos.Fields("dropening").Value - MasterNos.Fields("cropening").Value

            ' If the year begins after the requested end date, no transactions can fall in range,
            ' so only the opening balance is returned. The connection is closed first on this
            ' path.
            If cn > cdtt2 Then
                pcramt = coprbal
                If conn.State = 1 Then
                    conn.Close()
                    conn = Nothing
                End If
                ' pcramt is a Double here, so this path returns an unformatted number rather than
                ' the two-decimal string used below.
                MRV_ReturnDiscountBalance = pcramt
            Else
                ' From here on, every query uses the caller's start date, not the company year
                ' start.
                cn = cdtt

                ' The discount column name used by the sale, transferout and wholesale sums is
                ' assigned only when acc is 9.
                If acc = 9 Then
                    fld = "cashdiscount"
                End If
                ' Each date is converted to text and re-sliced with Mid into a #mm-dd-yyyy#
                ' literal. This assumes the text form is dd/mm/yyyy, taking characters 4-5 as
                ' month, 1-2 as day and 7-10 as year. The same slicing is repeated in every query
                ' below.
                sql = "select sum(sale." & fld & ") as billtot from  sale where invdate between #" & Mid(cn, 4, 2) & "-" & Mid(cn, 1, 2) & "-" & Mid(cn, 7, 4) & "# and #" & Mid(ct, 4, 2) & "-" & Mid(ct, 1, 2) & "-" & Mid(ct, 7, 4) & "# "
                rs23 = Nothing
                rs23 = New ADODB.Recordset
                rs23.Open(sql, conn, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)



                ' Purchase cash discounts filter on sdate rather than invdate. This total ends up
                ' on the credit side of the balance.
                sql = "select sum(purchase.cashdiscountamount) as billtot from  purchase where sdate between #" & Mid(cn, 4, 2) & "-" & Mid(cn, 1, 2) & "-" & Mid(cn, 7, 4) & "# and #" & Mid(ct, 4, 2) & "-" & Mid(ct, 1, 2) & "-" & Mid(ct, 7, 4) & "# "
                rs26 = Nothing
                rs26 = New ADODB.Recordset
                rs26.Open(sql, conn, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)



                ' Only transfer-out rows flagged postinginaccount are counted. Their discount is
                ' added on the debit side.
                sql = "select sum(transferout." & fld & ") as billtot from  transferout where invdate between #" & Mid(cn, 4, 2) & "-" & Mid(cn, 1, 2) & "-" & Mid(cn, 7, 4) & "# and #" & Mid(ct, 4, 2) & "-" & Mid(ct, 1, 2) & "-" & Mid(ct, 7, 4) & "# and postinginaccount = true"
                rs28 = Nothing
                rs28 = New ADODB.Recordset
                rs28.Open(sql, conn, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)


                ' Transfer-in discounts, also limited to posted rows, go into the cashdiscount
                ' variable and are subtracted.
                sql = "select sum(transferin.cashdiscountamount) as billtot from  transferin where sdate between #" & Mid(cn, 4, 2) & "-" & Mid(cn, 1, 2) & "-" & Mid(cn, 7, 4) & "# and #" & Mid(ct, 4, 2) & "-" & Mid(ct, 1, 2) & "-" & Mid(ct, 7, 4) & "# and postinginaccount = true"
                rs27 = Nothing
                rs27 = New ADODB.Recordset
                rs27.Open(sql, conn, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)



                ' Wholesale discounts have no posting flag filter, unlike the transfer and credit
                ' queries.
                sql = "select sum(wholesale." & fld & ") as billtot from  wholesale where invdate between #" & Mid(cn, 4, 2) & "-" & Mid(cn, 1, 2) & "-" & Mid(cn, 7, 4) & "# and #" & Mid(ct, 4, 2) & "-" & Mid(ct, 1, 2) & "-" & Mid(ct, 7, 4) & "#"
                rs30 = Nothing
                rs30 = New ADODB.Recordset
                rs30.Open(sql, conn, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)


                ' Discounts on credit notes use the cashdiscountamt column and creditdate, and are
                ' subtracted in the final formula.
                sql = "select sum(credit.cashdiscountamt) as billtot from  credit where creditdate between #" & Mid(cn, 4, 2) & "-" & Mid(cn, 1, 2) & "-" & Mid(cn, 7, 4) & "# and #" & Mid(ct, 4, 2) & "-" & Mid(ct, 1, 2) & "-" & Mid(ct, 7, 4) & "# and postinginaccount = true"
                rs32 = Nothing
                rs32 = New ADODB.Recordset
                rs32.Open(sql, conn, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)

                ' Sum over zero rows yields Null, which is mapped to 0. Otherwise the value is
                ' formatted with no group separators, so Val below reads the whole number back.
                If IsDBNull(rs23.Fields("billtot").Value) Then
                    salesr = 0
                Else : salesr = Format(rs23.Fields("billtot").Value, "#########0.00")
                End If
                If IsDBNull(rs30.Fields("billtot").Value) Then
                    wholesaler = 0
                Else : wholesaler = Format(rs30.Fields("billtot").Value, "#########0.00")
                End If
                If IsDBNull(rs28.Fields("billtot").Value) Then
                    transfercrdisc = 0

                Else : transfercrdisc = Format(rs28.Fields("billtot").Value, "##########0.00")
                End If
                If IsDBNull(rs32.Fields("billtot").Value) Then
                    cashdiscountret = 0
                Else : cashdiscountret = Format(rs32.Fields("billtot").Value, "##########0.00")
                End If
                If IsDBNull(rs26.Fields("billtot").Value) Then
                    cashdiscountpur = 0
                Else : cashdiscountpur = Format(rs26.Fields("billtot").Value, "#########0.00")
                End If
                ' The transferin total lands in cashdiscount, not in transfercrdisc, which holds
                ' the transferout total.
                If IsDBNull(rs27.Fields("billtot").Value) Then
                    cashdiscount = 0
                Else : cashdiscount = Format(rs27.Fields("billtot").Value, "#########0.00")
                End If
                '--------------------------------------------
                cramountproj = 0
                ' These placeholders stay 0 and are included in the final formula, so they do not
                ' change the result.
                creditamt = 0
                copr = 0
                ctotdr = 0

                '------------------------------------------------------------------------------------
                sql = "select sum(moneydetail.cramount) as mfromtot from  moneydetail where mno in (select [money].mno from  [money] where mdate between #" & Mid(cn, 4, 2) & "-" & Mid(cn, 1, 2) & "-" & Mid(cn, 7, 4) & "# and #" & Mid(ct, 4, 2) & "-" & Mid(ct, 1, 2) & "-" & Mid(ct, 7, 4) & "#) and pcode = " & LTrim(Str(acc))
                '------------------------------------------------------------------
                rs41 = Nothing
                rs41 = New ADODB.Recordset
                ' Each ledger pair sums cramount and dramount from a detail table for this pcode,
                ' over headers whose mdate falls in the window. The money pair fills mfromtot and
                ' mtotot.
                rs41.Open(sql, conn, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
                '---------------------------------------------------------------------------------
                sql = "select sum(moneydetail.dramount) as mtotot from  moneydetail where mno in (select [money].mno from  [money] where mdate between #" & Mid(cn, 4, 2) & "-" & Mid(cn, 1, 2) & "-" & Mid(cn, 7, 4) & "# and #" & Mid(ct, 4, 2) & "-" & Mid(ct, 1, 2) & "-" & Mid(ct, 7, 4) & "#) and pcode = " & LTrim(Str(acc))
                '------------------------------------------------------------------------------------------
                rs42 = Nothing
                rs42 = New ADODB.Recordset
                rs42.Open(sql, conn, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)

                '------------------------------------------------------------------------------------
                sql = "select sum(voucherdetail.cramount) as vfromtot from  voucherdetail where mno in (select voucher.mno from  voucher where mdate between #" & Mid(cn, 4, 2) & "-" & Mid(cn, 1, 2) & "-" & Mid(cn, 7, 4) & "# and #" & Mid(ct, 4, 2) & "-" & Mid(ct, 1, 2) & "-" & Mid(ct, 7, 4) & "#) and pcode = " & LTrim(Str(acc))
                '----------------------------------------------------------------
                rs34 = Nothing
                ' Voucher credit total. Its alias vfromtot is reused by the journal, footer and
                ' mjournal queries, so each result is read from its own recordset by that alias.
                rs34 = New ADODB.Recordset
                rs34.Open(sql, conn, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
                '------------------------------------------------------------------------------------
                sql = "select sum(voucherdetail.dramount) as vtotot from  voucherdetail where mno in (select voucher.mno from  voucher where mdate between #" & Mid(cn, 4, 2) & "-" & Mid(cn, 1, 2) & "-" & Mid(cn, 7, 4) & "# and #" & Mid(ct, 4, 2) & "-" & Mid(ct, 1, 2) & "-" & Mid(ct, 7, 4) & "#) and pcode = " & LTrim(Str(acc))
                '-----------------------------------------------------------------------
                rs35 = Nothing
                rs35 = New ADODB.Recordset
                rs35.Open(sql, conn, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
                ' Journal credit and debit totals go to rs36 and rs37, later read as jfromtot and
                ' jtotot.
                sql = "select sum(journaldetail.cramount) as vfromtot from  journaldetail where mno in (select journal.mno from  journal where mdate between #" & Mid(cn, 4, 2) & "-" & Mid(cn, 1, 2) & "-" & Mid(cn, 7, 4) & "# and #" & Mid(ct, 4, 2) & "-" & Mid(ct, 1, 2) & "-" & Mid(ct, 7, 4) & "#) and pcode = " & LTrim(Str(acc))
                '-----------------------------------------------------------------------
                rs36 = Nothing
                rs36 = New ADODB.Recordset
                rs36.Open(sql, conn, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
                sql = "select sum(journaldetail.dramount) as vtotot from  journaldetail where mno in (select journal.mno from  journal where mdate between #" & Mid(cn, 4, 2) & "-" & Mid(cn, 1, 2) & "-" & Mid(cn, 7, 4) & "# and #" & Mid(ct, 4, 2) & "-" & Mid(ct, 1, 2) & "-" & Mid(ct, 7, 4) & "#) and pcode = " & LTrim(Str(acc))
                '-----------------------------------------------------------------------
                rs37 = Nothing
                rs37 = New ADODB.Recordset
                rs37.Open(sql, conn, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
                ' The footer detail subquery selects mno from footerdetail itself, filtering by
                ' mdate on the detail rows.
                sql = "select sum(footerdetail.cramount) as vfromtot from  footerdetail where mno in (select footerdetail.mno from  footerdetail where mdate between #" & Mid(cn, 4, 2) & "-" & Mid(cn, 1, 2) & "-" & Mid(cn, 7, 4) & "# and #" & Mid(ct, 4, 2) & "-" & Mid(ct, 1, 2) & "-" & Mid(ct, 7, 4) & "#) and pcode = " & LTrim(Str(acc))
                '-----------------------------------------------------------------------
                rs39 = Nothing
                rs39 = New ADODB.Recordset
                rs39.Open(sql, conn, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
                sql = "select sum(footerdetail.dramount) as vtotot from  footerdetail where mno in (select footerdetail.mno from  footerdetail where mdate between #" & Mid(cn, 4, 2) & "-" & Mid(cn, 1, 2) & "-" & Mid(cn, 7, 4) & "# and #" & Mid(ct, 4, 2) & "-" & Mid(ct, 1, 2) & "-" & Mid(ct, 7, 4) & "#) and pcode = " & LTrim(Str(acc))
                '-----------------------------------------------------------------------
                rs40 = Nothing
                rs40 = New ADODB.Recordset
                rs40.Open(sql, conn, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
                ' mjournal credit and debit totals are kept in rs38 and rs43, which are not in
                ' numeric order with the other recordsets.
                sql = "select sum(mjournaldetail.cramount) as vfromtot from  mjournaldetail where mno in (select mjournal.mno from  mjournal where mdate between #" & Mid(cn, 4, 2) & "-" & Mid(cn, 1, 2) & "-" & Mid(cn, 7, 4) & "# and #" & Mid(ct, 4, 2) & "-" & Mid(ct, 1, 2) & "-" & Mid(ct, 7, 4) & "#) and pcode = " & LTrim(Str(acc))
                '-----------------------------------------------------------------------
                rs38 = Nothing
                rs38 = New ADODB.Recordset
                rs38.Open(sql, conn, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
                sql = "select sum(mjournaldetail.dramount) as vtotot from  mjournaldetail where mno in (select mjournal.mno from  mjournal where mdate between #" & Mid(cn, 4, 2) & "-" & Mid(cn, 1, 2) & "-" & Mid(cn, 7, 4) & "# and #" & Mid(ct, 4, 2) & "-" & Mid(ct, 1, 2) & "-" & Mid(ct, 7, 4) & "#) and pcode = " & LTrim(Str(acc))
                '-----------------------------------------------------------------------
                rs43 = Nothing
                rs43 = New ADODB.Recordset
                rs43.Open(sql, conn, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)

                ' Same Null-to-zero rule as the discount sums, applied to each of the ten ledger
                ' totals.
                If IsDBNull(rs41.Fields("mfromtot").Value) Then
                    mfromtot = 0
                Else : mfromtot = Format(rs41.Fields("mfromtot").Value, "#########0.00")
                End If
                If IsDBNull(rs34.Fields("vfromtot").Value) Then
                    vfromtot = 0
                Else : vfromtot = Format(rs34.Fields("vfromtot").Value, "##########0.00")
                End If
                If IsDBNull(rs42.Fields("mtotot").Value) Then
                    mtotot = 0
                Else : mtotot = Format(rs42.Fields("mtotot").Value, "#########0.00")
                End If
                If IsDBNull(rs35.Fields("vtotot").Value) Then
                    vtotot = 0
                Else : vtotot = Format(rs35.Fields("vtotot").Value, "#########0.00")
                End If
                If IsDBNull(rs36.Fields("vfromtot").Value) Then
                    jfromtot = 0
                Else : jfromtot = Format(rs36.Fields("vfromtot").Value, "#########0.00")
                End If
                If IsDBNull(rs37.Fields("vtotot").Value) Then
                    jtotot = 0
                Else : jtotot = Format(rs37.Fields("vtotot").Value, "#########0.00")
                End If
                If IsDBNull(rs39.Fields("vfromtot").Value) Then
                    ffromtot = 0
                Else : ffromtot = Format(rs39.Fields("vfromtot").Value, "########0.00")
                End If
                If IsDBNull(rs40.Fields("vtotot").Value) Then
                    ftotot = 0
                Else : ftotot = Format(rs40.Fields("vtotot").Value, "#########0.00")
                End If
                If IsDBNull(rs38.Fields("vfromtot").Value) Then
                    mjfromtot = 0
                Else : mjfromtot = Format(rs38.Fields("vfromtot").Value, "#########0.00")
                End If
                If IsDBNull(rs43.Fields("vtotot").Value) Then
                    mjtotot = 0
                Else : mjtotot = Format(rs43.Fields("vtotot").Value, "#########0.00")
                End If

                ' Debit side: all dramount totals, opening balance, sales, wholesale and
                ' transferout discounts. Credit side: all cramount totals plus credit-note,
                ' purchase and transfer-in discounts. Example: opening 300, sales discount 40 and
                ' money debits 100, less money credits 50 and purchase discount 10, gives 380.
                pcramt = (Val(mtotot) + Val(vtotot) + Val(jtotot) + Val(ftotot) + Val(mjtotot) + Val(coprbal) + Val(cramountproj) + Val(salesr) + Val(wholesaler) + Val(transfercrdisc)) - (Val(mfromtot) + Val(vfromtot) + Val(jfromtot) + Val(ffromtot) + Val(mjfromtot) + Val(copr) + Val(ctotdr) + Val(creditamt) + Val(cashdiscountret) + Val(cashdiscountpur) + Val(cashdiscount))

                ' State 1 is adStateOpen. The connection is released only on this path and on the
                ' early-return path.
                If conn.State = 1 Then
                    conn.Close()
                    conn = Nothing
                End If

                ' Formatting turns the Double back into a two-decimal string, so 380 is returned
                ' as "380.00".
                MRV_ReturnDiscountBalance = Format(pcramt, "#########0.00")
            End If
        End If
    End Function
End Module
