' Computes a discount balance for one party code over a date range by summing discount amounts
' from the sale, purchase, transfer, wholesale and credit tables, plus debit or credit amounts
' from the money, voucher, journal, footer and mjournal detail tables. ReturnDiscount opens its
' own ADO connection, checks that the party exists, and checks that the start date is not before
' the company's year start. It then runs one set of aggregate queries, chosen by DC. Each
' aggregate returns a single row: a DBNull sum becomes 0, and any other sum is kept as a
' two-decimal string that Val turns back into a number for the final add-and-subtract.
Imports ADODB

Partial Module Module2

    ''' <summary>
    ''' acc is the party code, cdtt and cdtt2 bound the date range, and DC chooses between the two
    ''' query sets (1 or 2). The optional recordsets let a caller pass preloaded party and company
    ''' rows instead of having them queried here. The result is a two-decimal string, or 0 when the
    ''' start date precedes the company year start.
    ''' </summary>
    Function ReturnDiscount(ByVal acc As Integer, ByVal cdtt As Date, ByVal cdtt2 As Date, ByVal DC As Object, Optional ByVal xMytablep333 As ADODB.Recordset = Nothing, Optional ByVal xMytablec11000 As ADODB.Recordset = Nothing) As Object

        ' Any runtime error is skipped and execution carries on with the next statement, so a
        ' failed Open or field read does not stop the function.
        On Error Resume Next
        ' These letter-named Objects hold the individual sums as formatted strings until the final
        ' calculation; y, ai, as, bg, bt and by are only ever set to zero.
        Dim a, b, c, e, f, g, h, i, l, m, n, o, p, q, r, s, t, v, w, x, y, ai, [as], bg, bt, by As Object
        Dim ch As New ADODB.Connection

        ' This one connection is shared by every query below and is closed before the two
        ' value-returning exits.
        Dim cn As String = pms.ADOStrcnn
        ch.Open(cn)
        Dim ct, cx As Date
        Dim cy, da, db, dg, [do] As Double

        ' c is never changed after this, so it contributes 0 to the total and is the value
        ' returned by the early year-start exit.
        da = 0
        db = 0
        dg = 0
        b = 0
        c = 0

        ' Each query gets its own recordset so that every aggregate row stays readable until the
        ' final sum.
        Dim dr, ds, dt, er, ex, fn, fo, id, [if], ii, [in], [is], it, md, mm, [on], [or], pb As New ADODB.Recordset

        If Not IsNothing(xMytablep333) Then
            ds = Nothing
            ds = New ADODB.Recordset
            ' Clone gives a separate cursor over the caller's data, so applying the pcode filter
            ' here leaves the caller's recordset filter unchanged.
            ds = xMytablep333.Clone(LockTypeEnum.adLockUnspecified)
            ds.Filter = "pcode =" & acc
        Else
            e = "select * from party where pcode=" & acc & " order by pname"
            ds = Nothing
            ds = New ADODB.Recordset
            ' Cursor type 3 is a static cursor, which gives RecordCount a real count for the party
            ' check; -1 leaves the lock type unspecified.
            ds.Open(e, ch, 3, -1)
        End If

        If Not IsNothing(xMytablec11000) Then
            dr = Nothing
            dr = New ADODB.Recordset
            ' Only the current (first) company record is read, and only for its yearfrom field.
            dr = xMytablec11000.Clone(LockTypeEnum.adLockUnspecified)
        Else
            e = "select * from company"
            dr = Nothing
            dr = New ADODB.Recordset
            dr.Open(e, ch, 3, -1)
        End If

        ' If no party row matches acc, the function returns here without assigning a result.
        If ds.RecordCount <= 0 Then Exit Function

        cx = cdtt2
        ct = dr.Fields("yearfrom").Value

        ' If yearfrom is 01/04/2023 and cdtt is 15/03/2023, the range starts before the company
        ' year, so the function returns 0 without running any queries.
        If ct > cdtt Then
            [do] = c
            If ch.State = ObjectStateEnum.adStateOpen Then
                ch.Close()
                ch = Nothing
            End If
            ReturnDiscount = [do]
            Exit Function
        End If

        ' From here on, ct holds the range start and cx holds the range end, and both are turned
        ' into date literals in every query.
        ct = cdtt
        ' f names the discount column used in the sale, transferout, wholesale and DC 1 transferin
        ' queries, and it is only set when acc is 9.
        If acc = 9 Then
            f = "cashdiscount"
        End If
        ' DC 1 sums positive sale, transferout and wholesale discounts, negative purchase,
        ' transferin and credit discounts, and the party's debit amounts. DC 2 flips every sign
        ' test and uses credit amounts instead.
        If DC = 1 Then
            ' The date literal rearranges the string form of the date by character position: for a
            ' string such as 05/04/2023, the pieces give #04-05-2023#, which puts the month first.
            e = "select sum(sale." + f + ") as billtot from  sale where invdate between " + "#" + Mid(ct, 4, 2) + "-" + Mid(ct, 1, 2) + "-" + Mid(ct, 7, 4) + "#" + " and " + "#" + Mid(cx, 4, 2) + "-" + Mid(cx, 1, 2) + "-" + Mid(cx, 7, 4) + "# and " + f + " > 0 "
            fn = Nothing
            fn = New ADODB.Recordset
            fn.Open(e, ch, 3, -1)
            'add back purchase discount contra : excess of discount received

            e = "select sum(purchase.cashdiscountamount) as billtot from  purchase where sdate between #" & Mid(ct, 4, 2) & "-" & Mid(ct, 1, 2) & "-" & Mid(ct, 7, 4) & "# and #" & Mid(cx, 4, 2) & "-" & Mid(cx, 1, 2) & "-" & Mid(cx, 7, 4) & "# and cashdiscountamount < 0 "
            ' The purchase sum here covers only negative amounts, and it is subtracted in the
            ' final total, so its size is effectively added.
            er = Nothing
            er = New ADODB.Recordset
            er.Open(e, ch, 3, -1)
            'add back transferout head or amount discount contra : excess of discount provided to parties

            e = "select sum(transferout." + f + ") as billtot from  transferout where invdate between " + "#" + Mid(ct, 4, 2) + "-" + Mid(ct, 1, 2) + "-" + Mid(ct, 7, 4) + "#" + " and " + "#" + Mid(cx, 4, 2) + "-" + Mid(cx, 1, 2) + "-" + Mid(cx, 7, 4) + "# and " + f + " > 0 and postinginaccount = true"
            ' Transfer and credit rows count only when postinginaccount is true, while the sale,
            ' wholesale and purchase queries have no such test.
            fo = Nothing
            fo = New ADODB.Recordset
            fo.Open(e, ch, 3, -1)

            'add back transferin head or amount discount contra : excess of discount provided to parties

            e = "select sum(transferin." + f + ") as billtot from  transferin where sdate between " + "#" + Mid(ct, 4, 2) + "-" + Mid(ct, 1, 2) + "-" + Mid(ct, 7, 4) + "#" + " and " + "#" + Mid(cx, 4, 2) + "-" + Mid(cx, 1, 2) + "-" + Mid(cx, 7, 4) + "# and cashdiscountamount < 0 and postinginaccount = true"
            dt = Nothing
            dt = New ADODB.Recordset
            dt.Open(e, ch, 3, -1)

            'add back wholesale head or amount discount
            e = "select sum(wholesale." + f + ") as billtot from  wholesale where invdate between " + "#" + Mid(ct, 4, 2) + "-" + Mid(ct, 1, 2) + "-" + Mid(ct, 7, 4) + "#" + " and " + "#" + Mid(cx, 4, 2) + "-" + Mid(cx, 1, 2) + "-" + Mid(cx, 7, 4) + "# and " + f + " > 0 "
            id = Nothing
            id = New ADODB.Recordset
            id.Open(e, ch, 3, -1)
            'add back credit similar to sale
            e = "select sum(credit.cashdiscountamt) as billtot from  credit where creditdate between #" & Mid(ct, 4, 2) & "-" & Mid(ct, 1, 2) & "-" & Mid(ct, 7, 4) & "# and #" & Mid(cx, 4, 2) & "-" & Mid(cx, 1, 2) & "-" & Mid(cx, 7, 4) & "# and cashdiscountamt < 0 and postinginaccount = true"
            ex = Nothing
            ex = New ADODB.Recordset
            ex.Open(e, ch, 3, -1)
            'add back moneyrefrence normal
            e = "select sum(moneydetail.dramount) as mtotot from  moneydetail where mno in (select [money].mno from  [money] where mdate between #" & Mid(ct, 4, 2) & "-" & Mid(ct, 1, 2) & "-" & Mid(ct, 7, 4) & "# and #" & Mid(cx, 4, 2) & "-" & Mid(cx, 1, 2) & "-" & Mid(cx, 7, 4) & "#) and pcode = " & LTrim(Str(acc))
            ' Only these ledger-detail queries filter by pcode; the discount-table queries above
            ' sum across every party.
            md = Nothing
            md = New ADODB.Recordset
            md.Open(e, ch, 3, -1)
            'add back voucherrefrence normal
            e = "select sum(voucherdetail.dramount) as vtotot from  voucherdetail where mno in (select voucher.mno from  voucher where mdate between #" & Mid(ct, 4, 2) & "-" & Mid(ct, 1, 2) & "-" & Mid(ct, 7, 4) & "# and #" & Mid(cx, 4, 2) & "-" & Mid(cx, 1, 2) & "-" & Mid(cx, 7, 4) & "#) and pcode = " & LTrim(Str(acc))
            mm = Nothing
            mm = New ADODB.Recordset
            mm.Open(e, ch, 3, -1)
            'add back journal normal
            e = "select sum(journaldetail.dramount) as vtotot from  journaldetail where mno in (select journal.mno from  journal where mdate between #" & Mid(ct, 4, 2) & "-" & Mid(ct, 1, 2) & "-" & Mid(ct, 7, 4) & "# and #" & Mid(cx, 4, 2) & "-" & Mid(cx, 1, 2) & "-" & Mid(cx, 7, 4) & "#) and pcode = " & LTrim(Str(acc))
            [on] = Nothing
            [on] = New ADODB.Recordset
            [on].Open(e, ch, 3, -1)
            'add back footer
            e = "select sum(footerdetail.dramount) as vtotot from  footerdetail where mno in (select footerdetail.mno from  footerdetail where mdate between #" & Mid(ct, 4, 2) & "-" & Mid(ct, 1, 2) & "-" & Mid(ct, 7, 4) & "# and #" & Mid(cx, 4, 2) & "-" & Mid(cx, 1, 2) & "-" & Mid(cx, 7, 4) & "#) and pcode = " & LTrim(Str(acc))
            ' Unlike the other ledger subqueries, this one reads mdate from footerdetail itself
            ' rather than from a header table.
            [or] = Nothing
            [or] = New ADODB.Recordset
            [or].Open(e, ch, 3, -1)
            'add back mjournal
            e = "select sum(mjournaldetail.dramount) as vtotot from  mjournaldetail where mno in (select mjournal.mno from  mjournal where mdate between #" & Mid(ct, 4, 2) & "-" & Mid(ct, 1, 2) & "-" & Mid(ct, 7, 4) & "# and #" & Mid(cx, 4, 2) & "-" & Mid(cx, 1, 2) & "-" & Mid(cx, 7, 4) & "#) and pcode = " & LTrim(Str(acc))
            pb = Nothing
            pb = New ADODB.Recordset
            pb.Open(e, ch, 3, -1)
            ' SUM over no matching rows gives NULL, which becomes 0 here; otherwise Format keeps
            ' two decimals, so 1234.5 becomes "1234.50".
            If IsDBNull(md.Fields("mtotot").Value) Then
                g = 0
            Else
                g = Format(md.Fields("mtotot").Value, "#########0.00")
            End If

            If IsDBNull(mm.Fields("vtotot").Value) Then
                h = 0
            Else
                h = Format(mm.Fields("vtotot").Value, "#########0.00")
            End If

            If IsDBNull([on].Fields("vtotot").Value) Then
                i = 0
            Else
                i = Format([on].Fields("vtotot").Value, "#########0.00")
            End If

            If IsDBNull([or].Fields("vtotot").Value) Then
                l = 0
            Else
                l = Format([or].Fields("vtotot").Value, "#########0.00")
            End If

            If IsDBNull(pb.Fields("vtotot").Value) Then
                m = 0
            Else
                m = Format(pb.Fields("vtotot").Value, "#########0.00")
            End If

        ElseIf DC = 2 Then
            ' This is the mirror of the DC 1 sale query, summing only negative discounts for the
            ' range.
            e = "select sum(sale." + f + ") as billtot from  sale where invdate between " + "#" + Mid(ct, 4, 2) + "-" + Mid(ct, 1, 2) + "-" + Mid(ct, 7, 4) + "#" + " and " + "#" + Mid(cx, 4, 2) + "-" + Mid(cx, 1, 2) + "-" + Mid(cx, 7, 4) + "# and " + f + " < 0 "
            fn = Nothing
            fn = New ADODB.Recordset
            fn.Open(e, ch, 3, -1)
            'removing loss account component since its not same as below
            e = "select sum(purchase.cashdiscountamount) as billtot from  purchase where sdate between #" & Mid(ct, 4, 2) & "-" & Mid(ct, 1, 2) & "-" & Mid(ct, 7, 4) & "# and #" & Mid(cx, 4, 2) & "-" & Mid(cx, 1, 2) & "-" & Mid(cx, 7, 4) & "# and cashdiscountamount > 0 "
            er = Nothing
            er = New ADODB.Recordset
            er.Open(e, ch, 3, -1)

            e = "select sum(transferout." + f + ") as billtot from  transferout where invdate between " + "#" + Mid(ct, 4, 2) + "-" + Mid(ct, 1, 2) + "-" + Mid(ct, 7, 4) + "#" + " and " + "#" + Mid(cx, 4, 2) + "-" + Mid(cx, 1, 2) + "-" + Mid(cx, 7, 4) + "# and " + f + " < 0 and postinginaccount = true"
            fo = Nothing
            fo = New ADODB.Recordset
            fo.Open(e, ch, 3, -1)

            e = "select sum(transferin.cashdiscountamount) as billtot from  transferin where sdate between #" & Mid(ct, 4, 2) & "-" & Mid(ct, 1, 2) & "-" & Mid(ct, 7, 4) & "# and #" & Mid(cx, 4, 2) & "-" & Mid(cx, 1, 2) & "-" & Mid(cx, 7, 4) & "# and cashdiscountamount > 0 and postinginaccount = true"
            dt = Nothing
            dt = New ADODB.Recordset
            dt.Open(e, ch, 3, -1)

            e = "select sum(wholesale." + f + ") as billtot from  wholesale where invdate between " + "#" + Mid(ct, 4, 2) + "-" + Mid(ct, 1, 2) + "-" + Mid(ct, 7, 4) + "#" + " and " + "#" + Mid(cx, 4, 2) + "-" + Mid(cx, 1, 2) + "-" + Mid(cx, 7, 4) + "# and " + f + " < 0 "
            id = Nothing
            id = New ADODB.Recordset
            id.Open(e, ch, 3, -1)
            'add back credit similar to sale
            e = "select sum(credit.cashdiscountamt) as billtot from  credit where creditdate between #" & Mid(ct, 4, 2) & "-" & Mid(ct, 1, 2) & "-" & Mid(ct, 7, 4) & "# and #" & Mid(cx, 4, 2) & "-" & Mid(cx, 1, 2) & "-" & Mid(cx, 7, 4) & "# and cashdiscountamt > 0 and postinginaccount = true"
            ex = Nothing
            ex = New ADODB.Recordset
            ex.Open(e, ch, 3, -1)

            ' In DC 2, the party's credit amounts are collected into n, o, p, q and r, which are
            ' all subtracted in the final total.
            e = "select sum(moneydetail.cramount) as mfromtot from  moneydetail where mno in (select [money].mno from  [money] where mdate between #" & Mid(ct, 4, 2) & "-" & Mid(ct, 1, 2) & "-" & Mid(ct, 7, 4) & "# and #" & Mid(cx, 4, 2) & "-" & Mid(cx, 1, 2) & "-" & Mid(cx, 7, 4) & "#) and pcode = " & LTrim(Str(acc))
            [if] = Nothing
            [if] = New ADODB.Recordset
            [if].Open(e, ch, 3, -1)

            e = "select sum(voucherdetail.cramount) as vfromtot from  voucherdetail where mno in (select voucher.mno from  voucher where mdate between #" & Mid(ct, 4, 2) & "-" & Mid(ct, 1, 2) & "-" & Mid(ct, 7, 4) & "# and #" & Mid(cx, 4, 2) & "-" & Mid(cx, 1, 2) & "-" & Mid(cx, 7, 4) & "#) and pcode = " & LTrim(Str(acc))
            ii = Nothing
            ii = New ADODB.Recordset
            ii.Open(e, ch, 3, -1)

            e = "select sum(journaldetail.cramount) as vfromtot from  journaldetail where mno in (select journal.mno from  journal where mdate between #" & Mid(ct, 4, 2) & "-" & Mid(ct, 1, 2) & "-" & Mid(ct, 7, 4) & "# and #" & Mid(cx, 4, 2) & "-" & Mid(cx, 1, 2) & "-" & Mid(cx, 7, 4) & "#) and pcode = " & LTrim(Str(acc))
            [in] = Nothing
            [in] = New ADODB.Recordset
            [in].Open(e, ch, 3, -1)
            ' As in DC 1, the footer subquery filters on footerdetail's own mdate.
            e = "select sum(footerdetail.cramount) as vfromtot from  footerdetail where mno in (select footerdetail.mno from  footerdetail where mdate between #" & Mid(ct, 4, 2) & "-" & Mid(ct, 1, 2) & "-" & Mid(ct, 7, 4) & "# and #" & Mid(cx, 4, 2) & "-" & Mid(cx, 1, 2) & "-" & Mid(cx, 7, 4) & "#) and pcode = " & LTrim(Str(acc))
            [is] = Nothing
            [is] = New ADODB.Recordset
            [is].Open(e, ch, 3, -1)

            'add back mjournal from
            e = "select sum(mjournaldetail.cramount) as vfromtot from  mjournaldetail where mno in (select mjournal.mno from  mjournal where mdate between #" & Mid(ct, 4, 2) & "-" & Mid(ct, 1, 2) & "-" & Mid(ct, 7, 4) & "# and #" & Mid(cx, 4, 2) & "-" & Mid(cx, 1, 2) & "-" & Mid(cx, 7, 4) & "#) and pcode = " & LTrim(Str(acc))
            it = Nothing
            it = New ADODB.Recordset
            it.Open(e, ch, 3, -1)

            ' These conversions follow the same DBNull-to-zero rule as the debit sums in the DC 1
            ' branch.
            If IsDBNull([if].Fields("mfromtot").Value) Then
                n = 0
            Else
                n = Format([if].Fields("mfromtot").Value, "#########0.00")
            End If

            If IsDBNull(ii.Fields("vfromtot").Value) Then
                o = 0
            Else
                o = Format(ii.Fields("vfromtot").Value, "#########0.00")
            End If

            If IsDBNull([in].Fields("vfromtot").Value) Then
                p = 0
            Else
                p = Format([in].Fields("vfromtot").Value, "#########0.00")
            End If

            If IsDBNull([is].Fields("vfromtot").Value) Then
                q = 0
            Else
                q = Format([is].Fields("vfromtot").Value, "#########0.00")
            End If


            If IsDBNull(it.Fields("vfromtot").Value) Then
                r = 0
            Else
                r = Format(it.Fields("vfromtot").Value, "########0.00")
            End If
        End If

        ' Both branches open fn, id, fo, ex, er and dt, so these six aggregates are read once here
        ' for either choice of DC.
        If IsDBNull(fn.Fields("billtot").Value) Then
            b = 0
        Else
            b = Format(fn.Fields("billtot").Value, "##########0.00")
        End If


        If IsDBNull(id.Fields("billtot").Value) Then
            s = 0
        Else
            s = Format(id.Fields("billtot").Value, "#########0.00")
        End If

        If IsDBNull(fo.Fields("billtot").Value) Then
            t = 0
        Else
            t = Format(fo.Fields("billtot").Value, "#########0.00")
        End If

        ' v, w and x come from the credit, purchase and transferin sums, and they sit on the
        ' subtracted side of the total.
        If IsDBNull(ex.Fields("billtot").Value) Then
            v = 0
        Else
            v = Format(ex.Fields("billtot").Value, "#########0.00")
        End If

        If IsDBNull(er.Fields("billtot").Value) Then
            w = 0
        Else
            w = Format(er.Fields("billtot").Value, "#########0.00")
        End If

        If IsDBNull(dt.Fields("billtot").Value) Then
            x = 0
        Else
            x = Format(dt.Fields("billtot").Value, "#########0.00")
        End If

        ' These zeros fill fixed slots in the sum so they contribute nothing; bt and by do not
        ' appear in it at all.
        y = 0
        ai = 0
        [as] = 0
        bg = 0
        bt = 0
        by = 0


        ' Debit or sale-side sums are added and the rest subtracted: with DC 1, g=100, h=50, b=20,
        ' v=-10 and w=-5, the result is 100+50+20-(-10-5) = 185.
        [do] = Val(g) + Val(h) + Val(i) + Val(l) + Val(m) + Val(c) + Val(y) + Val(b) + Val(s) + Val(t) - (Val(n) + Val(o) + Val(p) + Val(q) + Val(r) + Val([as]) + Val(bg) + Val(ai) + Val(v) + Val(w) + Val(x))
        ' The connection is closed only after every recordset has been read, because all of them
        ' were opened on it.
        If ch.State = ObjectStateEnum.adStateOpen Then
            ch.Close()
            ch = Nothing
        End If

        ' The total is returned as a string with two decimals, so 185 becomes "185.00".
        ReturnDiscount = Format([do], "########0.00")

    End Function

End Module
