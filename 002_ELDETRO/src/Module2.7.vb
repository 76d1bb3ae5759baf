' Works out a running tax-account balance up to, but not including, a given date, using ADO
' recordsets over an Access-style database. ReturnBalanceTaxSumm opens its own connection, takes
' the company's year-start date and the opening balances of every accounttype 20 party, and then
' sums tax and ledger amounts between the year start and the day before the given date. Inflows
' and outflows are combined into one Double. Callers can pass already-loaded party and company
' recordsets to save two queries. Otherwise the function reads those tables itself.
Imports ADODB

Partial Module Module2



    ''' <summary>
    ''' Returns Nothing when no party row matches acc. It returns the opening figure alone when the
    ''' year start is on or after cdtt, and the computed balance otherwise. acc only selects the
    ''' party row. The sums are not limited to that party: every query covers all records or all
    ''' accounttype 20 parties.
    ''' </summary>
    Function ReturnBalanceTaxSumm(ByVal acc As Integer, ByVal cdtt As Date, Optional ByVal xMytablep333 As ADODB.Recordset = Nothing, Optional ByVal xMytablec11000 As ADODB.Recordset = Nothing) As Object
        ' Any failing statement below is skipped and the next one runs, so a failed query or field
        ' read does not stop the function.
        On Error Resume Next
        Dim tt As Object
        Dim xcn As New ADODB.Connection
        xcn.Open(ADOStrcnn)
        Dim gdt As Date
        Dim cdt1 As Date
        Dim bg As New ADODB.Recordset
        Dim bt As New ADODB.Recordset
        Dim by As New ADODB.Recordset
        Dim cb As New ADODB.Recordset
        Dim ch As New ADODB.Recordset
        Dim cn As New ADODB.Recordset
        Dim ct As New ADODB.Recordset
        Dim cx As New ADODB.Recordset
        Dim cy As New ADODB.Recordset
        Dim da As New ADODB.Recordset
        Dim db As New ADODB.Recordset
        Dim dg As New ADODB.Recordset
        Dim [do] As New ADODB.Recordset
        Dim dr As New ADODB.Recordset
        Dim ds As New ADODB.Recordset
        Dim dt As Double
        Dim cvt As Double
        Dim ctds As Double
        Dim ktds As Double
        Dim cptax As Double
        Dim ebills As Object
        Dim opbalance As Object

        dt = 0.0
        cvt = 0.0
        ctds = 0.0
        ktds = 0.0
        cptax = 0.0
        ebills = 0
        opbalance = 0


        ' With a caller-supplied party recordset, a clone is filtered to the acc code, so the
        ' caller's recordset is not repositioned. Without one, a static-cursor query gives a
        ' RecordCount that can be trusted.
        If IsNothing(xMytablep333) = False Then
            ds = Nothing
            ds = New ADODB.Recordset
            ds = xMytablep333.Clone(LockTypeEnum.adLockUnspecified)
            ds.Filter = "pcode =" & acc
        Else
            tt = "select * from party where pcode=" & acc & " order by pname"
            ds = Nothing
            ds = New ADODB.Recordset
            ds.Open(tt, xcn, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)

        End If

        ' The company recordset supplies only yearfrom, read from its current row, which is the
        ' first row of a fresh clone or query.
        If IsNothing(xMytablec11000) = False Then
            dr = Nothing
            dr = New ADODB.Recordset


            dr = xMytablec11000.Clone(LockTypeEnum.adLockUnspecified)
        Else
            tt = "select * from company"
            dr = Nothing
            dr = New ADODB.Recordset

            dr.Open(tt, xcn, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)

        End If

        ' An unmatched acc returns Nothing before any totals are queried.
        If ds.RecordCount <= 0 Then Return Nothing
        Dim bact As Object

        Dim crbills As Object
        Dim jbills As Object
        Dim ddbills As Object
        Dim gcbills As Object
        Dim jcbills As Object
        Dim dcbills As Object
        Dim mcbills As Object
        Dim mfcbills As Object
        Dim vcbills As Object
        Dim vfcbills As Object
        Dim jvcbills As Object
        Dim jvfcbills As Object
        Dim opbill As Object
        Dim tbal As Double


        bact = ds("accounttype").Value
        ' The end date is one day before cdtt, so transactions dated on cdtt itself are left out
        ' of the balance.
        cdt1 = cdtt.AddDays(-1)  ''end date

        ' gdt is the start of every date range below.
        gdt = dr("yearfrom").Value

        ' Opening balance is debit opening minus credit opening, summed over all accounttype 20
        ' parties. It stays 0 if the sum is Null because no such party exists.
        tt = "select sum(dropening-cropening) as op1 from  party where accounttype = 20"
        bg = Nothing
        bg = New ADODB.Recordset
        bg.Open(tt, xcn, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)

        If IsDBNull(bg("op1").Value) = False Then opbalance = bg("op1").Value
        ' When the year starts on or after cdtt, there is no earlier period to add, so only the
        ' opening figure is returned after closing the connection.
        If gdt >= cdtt Then
            Dim tempbal As Double
            tempbal = opbalance
            If xcn.State = 1 Then
                xcn.Close()
                xcn = Nothing
            End If
            Return tempbal
        End If
        opbill = 0
        gcbills = 0
        mcbills = 0




        ' Each date literal relies on the Date converting to text as day at characters 1-2, month
        ' at 4-5 and year at 7-10. These are reordered to month-day-year between # delimiters, for
        ' example dd/MM/yyyy text becoming MM-dd-yyyy. Sales tax is summed for the whole range,
        ' with no posting condition.
        tt = "select sum(sale.prodwisetax) as billtot from  sale where invdate between #" & Mid(gdt, 4, 2) & "-" & Mid(gdt, 1, 2) & "-" & Mid(gdt, 7, 4) & "# and #" & Mid(cdt1, 4, 2) & "-" & Mid(cdt1, 1, 2) & "-" & Mid(cdt1, 7, 4) & "# "
        bt = Nothing
        bt = New ADODB.Recordset
        bt.Open(tt, xcn, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)


        ' Transfer-out, debit, transfer-in and credit totals count only rows flagged
        ' postinginaccount = true. Sale and purchase totals have no such flag.
        tt = "select sum(transferout.prodwisetax) as billtot from  transferout where invdate between #" & Mid(gdt, 4, 2) & "-" & Mid(gdt, 1, 2) & "-" & Mid(gdt, 7, 4) & "# and #" & Mid(cdt1, 4, 2) & "-" & Mid(cdt1, 1, 2) & "-" & Mid(cdt1, 7, 4) & "# and postinginaccount = true "
        by = Nothing
        by = New ADODB.Recordset
        by.Open(tt, xcn, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)

        tt = "select sum(debit.prodtax) as purtot from  debit where creditdate between #" & Mid(gdt, 4, 2) & "-" & Mid(gdt, 1, 2) & "-" & Mid(gdt, 7, 4) & "# and #" & Mid(cdt1, 4, 2) & "-" & Mid(cdt1, 1, 2) & "-" & Mid(cdt1, 7, 4) & "# and postinginaccount = true "
        cb = Nothing
        cb = New ADODB.Recordset
        cb.Open(tt, xcn, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)


        tt = "select sum(purchase.prodtax) as purtot from  purchase where sdate between #" & Mid(gdt, 4, 2) & "-" & Mid(gdt, 1, 2) & "-" & Mid(gdt, 7, 4) & "# and #" & Mid(cdt1, 4, 2) & "-" & Mid(cdt1, 1, 2) & "-" & Mid(cdt1, 7, 4) & "# "
        ch = Nothing
        ch = New ADODB.Recordset
        ch.Open(tt, xcn, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)


        tt = "select sum(transferin.prodtax) as purtot from  transferin where sdate between #" & Mid(gdt, 4, 2) & "-" & Mid(gdt, 1, 2) & "-" & Mid(gdt, 7, 4) & "# and #" & Mid(cdt1, 4, 2) & "-" & Mid(cdt1, 1, 2) & "-" & Mid(cdt1, 7, 4) & "# and postinginaccount = true "
        [do] = Nothing
        [do] = New ADODB.Recordset
        [do].Open(tt, xcn, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)


        tt = "select sum(credit.prodtax) as purtot from  credit where creditdate between #" & Mid(gdt, 4, 2) & "-" & Mid(gdt, 1, 2) & "-" & Mid(gdt, 7, 4) & "# and #" & Mid(cdt1, 4, 2) & "-" & Mid(cdt1, 1, 2) & "-" & Mid(cdt1, 7, 4) & "# and postinginaccount = true"
        cn = Nothing
        cn = New ADODB.Recordset
        cn.Open(tt, xcn, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)


        ' Money, voucher and journal totals take detail lines whose header date falls in the
        ' range. They are limited to accounttype 20 parties, the same set the opening balance
        ' uses.
        tt = "select sum(moneydetail.cramount) as mfromtot from  moneydetail where mno in (select [money].mno from  [money] where mdate between #" & Mid(gdt, 4, 2) & "-" & Mid(gdt, 1, 2) & "-" & Mid(gdt, 7, 4) & "# and #" & Mid(cdt1, 4, 2) & "-" & Mid(cdt1, 1, 2) & "-" & Mid(cdt1, 7, 4) & "#) and pcode in (select party.pcode from  party where accounttype=20)"
        ct = Nothing
        ct = New ADODB.Recordset
        ct.Open(tt, xcn, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)


        tt = "select sum(moneydetail.dramount) as mtotot from  moneydetail where mno in (select [money].mno from  [money] where mdate between #" & Mid(gdt, 4, 2) & "-" & Mid(gdt, 1, 2) & "-" & Mid(gdt, 7, 4) & "# and #" & Mid(cdt1, 4, 2) & "-" & Mid(cdt1, 1, 2) & "-" & Mid(cdt1, 7, 4) & "#) and pcode in (select party.pcode from  party where accounttype=20)"
        cx = Nothing
        cx = New ADODB.Recordset
        cx.Open(tt, xcn, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)


        tt = "select sum(voucherdetail.cramount) as vfromtot from  voucherdetail where mno in (select voucher.mno from  voucher where mdate between #" & Mid(gdt, 4, 2) & "-" & Mid(gdt, 1, 2) & "-" & Mid(gdt, 7, 4) & "# and #" & Mid(cdt1, 4, 2) & "-" & Mid(cdt1, 1, 2) & "-" & Mid(cdt1, 7, 4) & "#) and pcode in (select party.pcode from  party where accounttype=20)"
        cy = Nothing
        cy = New ADODB.Recordset
        cy.Open(tt, xcn, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)


        tt = "select sum(voucherdetail.dramount) as vtotot from  voucherdetail where mno in (select voucher.mno from  voucher where mdate between #" & Mid(gdt, 4, 2) & "-" & Mid(gdt, 1, 2) & "-" & Mid(gdt, 7, 4) & "# and #" & Mid(cdt1, 4, 2) & "-" & Mid(cdt1, 1, 2) & "-" & Mid(cdt1, 7, 4) & "#) and pcode in (select party.pcode from  party where accounttype=20)"
        da = Nothing
        da = New ADODB.Recordset
        da.Open(tt, xcn, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)


        tt = "select sum(journaldetail.cramount) as vfromtot from  journaldetail where mno in (select journal.mno from  journal where mdate between #" & Mid(gdt, 4, 2) & "-" & Mid(gdt, 1, 2) & "-" & Mid(gdt, 7, 4) & "# and #" & Mid(cdt1, 4, 2) & "-" & Mid(cdt1, 1, 2) & "-" & Mid(cdt1, 7, 4) & "#) and pcode in (select party.pcode from  party where accounttype=20)"
        db = Nothing
        db = New ADODB.Recordset
        db.Open(tt, xcn, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)


        tt = "select sum(journaldetail.dramount) as vtotot from  journaldetail where mno in (select journal.mno from  journal where mdate between #" & Mid(gdt, 4, 2) & "-" & Mid(gdt, 1, 2) & "-" & Mid(gdt, 7, 4) & "# and #" & Mid(cdt1, 4, 2) & "-" & Mid(cdt1, 1, 2) & "-" & Mid(cdt1, 7, 4) & "#) and pcode in (select party.pcode from  party where accounttype=20)"
        dg = Nothing
        dg = New ADODB.Recordset
        dg.Open(tt, xcn, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)


        ' A SUM over no rows gives Null, which becomes 0. A non-null total is turned into
        ' two-decimal text with no thousands separator, so Val can read it back later. For
        ' example, 1234.567 becomes "1234.57".
        If IsDBNull(bt("billtot").Value) = True Then
            ebills = 0
        Else
            ebills = Format(bt("billtot").Value, "#########0.00")
        End If

        If IsDBNull(by("billtot").Value) = True Then
            crbills = 0
        Else
            crbills = Format(by("billtot").Value, "#########0.00")
        End If

        If IsDBNull(cb("purtot").Value) = True Then
            jbills = 0
        Else
            jbills = Format(cb("purtot").Value, "#########0.00")
        End If

        If IsDBNull(ch("purtot").Value) = True Then
            ddbills = 0
        Else
            ddbills = Format(ch("purtot").Value, "#########0.00")
        End If

        If IsDBNull([do]("purtot").Value) = True Then
            dcbills = 0
        Else
            dcbills = Format([do]("purtot").Value, "#########0.00")
        End If

        If IsDBNull(cn("purtot").Value) = True Then
            mcbills = 0
        Else
            mcbills = Format(cn("purtot").Value, "#########0.00")
        End If

        If IsDBNull(ct("mfromtot").Value) = True Then
            mfcbills = 0
        Else
            ' This pattern has one more leading # than the others, which only affects width and
            ' not the two-decimal result.
            mfcbills = Format(ct("mfromtot").Value, "##########0.00")
        End If

        If IsDBNull(cy("vfromtot").Value) = True Then
            vfcbills = 0
        Else
            vfcbills = Format(cy("vfromtot").Value, "#########0.00")
        End If

        If IsDBNull(cx("mtotot").Value) = True Then
            vcbills = 0
        Else
            vcbills = Format(cx("mtotot").Value, "#########0.00")
        End If

        If IsDBNull(da("vtotot").Value) = True Then
            jvcbills = 0
        Else
            jvcbills = Format(da("vtotot").Value, "#########0.00")
        End If

        If IsDBNull(db("vfromtot").Value) = True Then
            jvfcbills = 0
        Else
            jvfcbills = Format(db("vfromtot").Value, "#########0.00")
        End If

        If IsDBNull(dg("vtotot").Value) = True Then
            jcbills = 0
        Else
            jcbills = Format(dg("vtotot").Value, "#########0.00")
        End If


        ' Purchase, transfer-in and credit tax are added, along with money credits, voucher debits
        ' and journal debits. Sale, transfer-out and debit tax are subtracted, along with money
        ' debits, voucher credits and journal credits. For example, opening 100, purchase tax 50
        ' and sale tax 80, with all else 0, give 100 + 50 - 80 = 70.
        tbal = Val(opbalance) + Val(ddbills) + Val(dcbills) + Val(mcbills) + Val(mfcbills) + Val(jvcbills) + Val(jcbills) - (Val(ebills) + Val(crbills) + Val(jbills) + Val(vcbills) + Val(vfcbills) + Val(jvfcbills))
        ' State 1 is adStateOpen. The connection belongs to this call and is closed before the
        ' result is returned.
        If xcn.State = 1 Then
            xcn.Close()
            xcn = Nothing
        End If
        Return tbal
    End Function


End Module
