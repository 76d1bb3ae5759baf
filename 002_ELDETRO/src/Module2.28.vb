' Computes an account's running balance over a date range. It starts from the party's opening
' balance, adds tax worked out line by line from purchase, transfer, sale, credit and debit note
' details, and then adds the summed debit and credit entries from the money, voucher, journal and
' mjournal tables. One function opens its own ADODB connection from the given connection string.
' It reads the party and company rows either from recordsets the caller supplies or by query, then
' runs one query per source table over the same date window. Debit-side totals are added,
' credit-side totals are subtracted, and the result is returned as text with two decimals.
Imports ADODB
Imports CrystalDecisions.CrystalReports.Engine
Imports System.Data.OleDb
Imports Microsoft.Office.Interop
Imports AxMSHFlexGridArray.MSHFlexGridArray
Imports Microsoft.VisualBasic.FileIO

Partial Module Module2

    ''' <summary>
    ''' Takes the account code acc, a connection string and a from/to date pair. cdtt2 is the end of
    ''' the window, and cdtt becomes its start unless cdtt2 falls before the company's year start.
    ''' The optional recordsets let a caller that already holds the party and company tables skip
    ''' two queries. The result is an Object holding the text produced by Format, for example
    ''' "380.00", so callers receive a string rather than a Double.
    ''' </summary>
    Public Function MRV_ReturnTaxBalance(ByVal acc As Integer, ByVal constring As String, ByVal cdtt As Date, ByVal cdtt2 As Date, Optional ByVal xMytablep333 As Recordset = Nothing, Optional ByVal xMytablec11000 As Recordset = Nothing)
        ' With errors resumed, a failing query or field read does not stop the function; that step
        ' is skipped, and later steps run with whatever values the variables already hold.
        On Error Resume Next
        Dim cn As New ADODB.Connection
        cn.Open(constring)

        Dim finyearfrom1 As Date
        Dim workdate1 As Date

        Dim rstran As New Recordset
        Dim rs5 As New Recordset
        Dim slno224 As Integer

        Dim purchaseamt As Double
        Dim balamt As Double
        Dim pballamt As Double
        Dim scramt As Double
        Dim om As Double

        Dim ser As Double
        Dim rate111 As Double
        Dim rate11 As Double
        Dim ptaxper As String

        Dim rs22555 As New Recordset
        Dim rs22666 As New Recordset
        Dim rs22333 As New Recordset
        Dim rs223333 As New Recordset
        Dim rsmj As New Recordset
        Dim rsmjtot As New Recordset
        Dim rsctr As New Recordset
        Dim rsdtr As New Recordset
        Dim rsmas As New Recordset
        Dim rsparty As New Recordset
        Dim rs11000 As New Recordset
        Dim rssale As New Recordset

        Dim lstr As Object
        Dim saleamt1 As Object
        Dim openingamt As Object
        Dim purr As Object
        Dim ptva As Object
        Dim taxamt As Object
        Dim pucode As Object
        Dim creditnote As Object
        Dim debitnote As Object
        Dim mcrn As Object
        Dim intpos, bareqty, caseperqty As Object
        Dim rtra As Double
        Dim rtc As Double
        Dim xrate As Double

        Dim payemntreceipt As Object
        Dim percenretailer As Object
        Dim modviatwo As Object

        Dim mfromtot As Object
        Dim mtotot As Object
        Dim vfromtot As Object
        Dim vtotot As Object
        Dim jfromtot As Object
        Dim jtotot As Object
        Dim mjfromtot As Object
        Dim mjtotot As Object

        Dim purchasereturnamt As Object
        Dim transferoutamt As Object
        Dim roundedoff As Object
        Dim saleamt3 As Object

        purchaseamt = 0.0
        balamt = 0.0
        pballamt = 0.0
        scramt = 0.0
        om = 0.0

        saleamt1 = 0 : openingamt = 0

        ' Clone gives an independent cursor, so filtering to pcode = acc here does not move or
        ' filter the caller's recordset. RecordCount below then counts only the filtered rows.
        If Not IsNothing(xMytablep333) Then
            rsparty = Nothing
            rsparty = New Recordset
            rsparty = xMytablep333.Clone()

            rsparty.Filter = "pcode =" & acc
        Else

            lstr = "select * from party where pcode=" & acc & " order by pname"
            rsparty = Nothing
            rsparty = New Recordset
            rsparty.Open(lstr, cn, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)

        End If

        ' The company recordset is cloned unfiltered; only the yearfrom field of its current row
        ' is read below.
        If Not IsNothing(xMytablec11000) Then
            rs11000 = Nothing
            rs11000 = New Recordset
            rs11000 = xMytablec11000.Clone()

        Else

            lstr = "select * from company"
            rs11000 = Nothing
            rs11000 = New Recordset
            rs11000.Open(lstr, cn, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)

        End If


        ' When no party row exists for acc, the function returns before assigning its result, so
        ' it yields no value.
        If Not rsparty.RecordCount > 0 Then
            Exit Function

        End If

        workdate1 = cdtt2
        finyearfrom1 = CDate(rs11000.Fields("yearfrom").Value)

        ' Opening balance is debit opening minus credit opening, for example 800 - 300 = 500. A
        ' positive value counts on the debit side of the final sum.
        openingamt = rsparty.Fields("dropening").Value - rsparty.Fields("cropening").Value

        ' When the requested end date precedes the company's year start, every transaction query
        ' is skipped. Only the opening balance is returned, formatted to two decimals, and the
        ' connection is closed first.
        If finyearfrom1 > cdtt2 Then
            om = openingamt
            If cn.State = ObjectStateEnum.adStateOpen Then
                cn.Close()
                cn = Nothing
            End If
            MRV_ReturnTaxBalance = Format(om, "#########0.00")
            Exit Function
        End If

        ' From here the window starts at the caller's cdtt rather than the year start, yet the
        ' opening balance is still added in the final sum whatever cdtt is.
        finyearfrom1 = CDate(cdtt)

        purr = 0 : ptva = 0
        taxamt = 0

        'purchase
        lstr = "select purchasedetail.* from  purchasedetail where sno in (select purchase.sno from  purchase where sdate between #" & Mid(CStr(finyearfrom1), 4, 2) & "-" & Mid(CStr(finyearfrom1), 1, 2) & "-" & Mid(CStr(finyearfrom1), 7, 4) & "# and #" & Mid(CStr(workdate1), 4, 2) & "-" & Mid(CStr(workdate1), 1, 2) & "-" & Mid(CStr(workdate1), 7, 4) & "#) and  taxper in (select distinct taxplan.taxname from taxplan where account = " & LTrim(Str(acc)) & " )"

        ' The query above builds Access date literals by slicing CStr of each date: characters
        ' 4-5, 1-2 and 7-10 are placed as mm-dd-yyyy. That gives the intended date only when the
        ' short date text is day/month/year with two-digit day and month. The same slicing is
        ' repeated in every query below.
        rs5 = Nothing
        rs5 = New Recordset
        rs5.Open(lstr, cn, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)

        ' Only detail lines whose taxper matches a taxname in taxplan rows for this account are
        ' returned, so lines under other tax names never reach TaxCal.
        While Not rs5.EOF

            ptaxper = rs5.Fields("taxper").Value

            pucode = 0
            ' A nonzero orgmrp takes precedence, and mrp is used only when orgmrp is zero; every
            ' loop below makes the same choice.
            pucode = rs5.Fields("orgmrp").Value
            If pucode <> 0 Then
                rate11 = pucode
            Else

                rate11 = rs5.Fields("mrp").Value
            End If

            ' Excise and CST suffered are passed as one summed argument. The positions that the
            ' sale loops fill with discount and original rate are passed as zero here.
            taxamt = pms.TaxCal(rs5.Fields("purchaserate").Value, rate11, rs5.Fields("qtybilled").Value, rs5.Fields("qtyfree").Value, rs5.Fields("discountper").Value, ptaxper, rs5.Fields("excise").Value + rs5.Fields("cstsuffered").Value, acc, 0, 0, 0, 0, 0)

            ' Val converts whatever TaxCal returns to a Double before it is added to the
            ' purchase-side total purr.
            purr = purr + Val(taxamt)

            rs5.MoveNext()
        End While
        taxamt = 0

        'transferin

        lstr = "select transferindetail.* from  transferindetail where sno in (select transferin.sno from  transferin where sdate between #" & Mid(CStr(finyearfrom1), 4, 2) & "-" & Mid(CStr(finyearfrom1), 1, 2) & "-" & Mid(CStr(finyearfrom1), 7, 4) & "# and #" & Mid(CStr(workdate1), 4, 2) & "-" & Mid(CStr(workdate1), 1, 2) & "-" & Mid(CStr(workdate1), 7, 4) & "# and postinginaccount=true ) and  taxper in (select distinct taxplan.taxname from taxplan where account = " & LTrim(Str(acc)) & " )"

        ' Transfer-in lines use the same calculation as purchases and accumulate into the same
        ' purr total, but only for headers with postinginaccount set.
        rs5 = Nothing
        rs5 = New Recordset
        rs5.Open(lstr, cn, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)

        While Not rs5.EOF

            ptaxper = rs5.Fields("taxper").Value

            pucode = 0
            pucode = rs5.Fields("orgmrp").Value

            If pucode <> 0 Then
                rate11 = pucode
            Else

                rate11 = rs5.Fields("mrp").Value
            End If

            taxamt = pms.TaxCal(rs5.Fields("purchaserate").Value, rate11, rs5.Fields("qtybilled").Value, rs5.Fields("qtyfree").Value, rs5.Fields("discountper").Value, ptaxper, rs5.Fields("excise").Value + rs5.Fields("cstsuffered").Value, acc, 0, 0, 0, 0, 0)

            purr = purr + Val(taxamt)

            rs5.MoveNext()

        End While
        'purchase ends

        ptva = 0
        taxamt = 0

        '------------------------------------normal sale-------------------

        lstr = "select saledetail.* from  saledetail where invno in (select sale.invno from  sale where invdate between #" & Mid(CStr(finyearfrom1), 4, 2) & "-" & Mid(CStr(finyearfrom1), 1, 2) & "-" & Mid(CStr(finyearfrom1), 7, 4) & "# and #" & Mid(CStr(workdate1), 4, 2) & "-" & Mid(CStr(workdate1), 1, 2) & "-" & Mid(CStr(workdate1), 7, 4) & "# ) and  taxper in (select distinct taxplan.taxname from taxplan where account = " & LTrim(Str(acc)) & " )"

        ' Sale lines accumulate into saleamt1, which is subtracted in the final balance, on the
        ' opposite side from the purchase total purr.
        rssale = Nothing
        rssale = New Recordset
        rssale.Open(lstr, cn, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)

        While Not rssale.EOF

            pucode = 0
            pucode = rssale.Fields("orgmrp").Value
            If pucode <> 0 Then
                rate11 = pucode
            Else

                rate11 = rssale.Fields("mrp").Value
            End If

            ' ser is never assigned in this function, so the seventh argument is always 0 for
            ' sales. The tenth argument is disfornet plus discountrs, and the eleventh is orgrate.
            taxamt = pms.TaxCal(rssale.Fields("rate").Value, rate11, rssale.Fields("quantity").Value, rssale.Fields("freequantity").Value, rssale.Fields("discountper").Value, rssale.Fields("taxper").Value, ser, acc, 0, rssale.Fields("disfornet").Value + rssale.Fields("discountrs").Value, rssale.Fields("orgrate").Value, 0, 0)

            saleamt1 = saleamt1 + (Val(taxamt))

            rssale.MoveNext()
        End While
        taxamt = 0

        '-------------transferout

        lstr = "select transferoutdetail.* from  transferoutdetail where invno in (select transferout.invno from  transferout where invdate between #" & Mid(CStr(finyearfrom1), 4, 2) & "-" & Mid(CStr(finyearfrom1), 1, 2) & "-" & Mid(CStr(finyearfrom1), 7, 4) & "# and #" & Mid(CStr(workdate1), 4, 2) & "-" & Mid(CStr(workdate1), 1, 2) & "-" & Mid(CStr(workdate1), 7, 4) & "# and postinginaccount=true) and  taxper in (select distinct taxplan.taxname from taxplan where account = " & LTrim(Str(acc)) & " )"

        ' Transfer-out lines are treated exactly like sales and add to saleamt1, again limited to
        ' headers with postinginaccount set.
        rssale = Nothing
        rssale = New Recordset
        rssale.Open(lstr, cn, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)

        While Not rssale.EOF

            pucode = 0
            pucode = rssale.Fields("orgmrp").Value
            If pucode <> 0 Then
                rate11 = pucode
            Else

                rate11 = rssale.Fields("mrp").Value
            End If

            taxamt = pms.TaxCal(rssale.Fields("rate").Value, rate11, rssale.Fields("quantity").Value, rssale.Fields("freequantity").Value, rssale.Fields("discountper").Value, rssale.Fields("taxper").Value, ser, acc, 0, rssale.Fields("disfornet").Value + rssale.Fields("discountrs").Value, rssale.Fields("orgrate").Value, 0, 0)
            saleamt1 = saleamt1 + (Val(taxamt))

            rssale.MoveNext()
        End While

        'creditnote debitnote

        creditnote = 0
        mcrn = 0

        ' Credit note lines are matched on taxtype rather than taxper, and only for posted credit
        ' headers inside the window. Their tax is added on the debit side of the final balance.
        lstr = "select creditdetail.*  from  creditdetail where creditno in (select credit.creditno  from  credit where creditdate between #" & Mid(CStr(finyearfrom1), 4, 2) & "-" & Mid(CStr(finyearfrom1), 1, 2) & "-" & Mid(CStr(finyearfrom1), 7, 4) & "# and #" & Mid(CStr(workdate1), 4, 2) & "-" & Mid(CStr(workdate1), 1, 2) & "-" & Mid(CStr(workdate1), 7, 4) & "# and postinginaccount = true ) and taxtype in (select distinct taxplan.taxname from taxplan where account = " & LTrim(Str(acc)) & " )"
        rssale = Nothing
        rssale = New Recordset
        rssale.Open(lstr, cn, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)

        While Not rssale.EOF

            ' Statuses F, B and E derive a per-unit rate from rate1 and an optional scheme, while
            ' status P uses the difference rate2 - rate1.
            If rssale.Fields("status").Value = "F" Or rssale.Fields("status").Value = "B" Or rssale.Fields("status").Value = "E" Then
                common.rr = rssale.Fields("scheme").Value
                If common.rr = "" Then
                    xrate = (rssale.Fields("rate1").Value) * (rssale.Fields("quantity").Value)
                Else

                    ' A scheme is read as two numbers joined by a plus sign, split at the first
                    ' "+". The text before it gives rtra and the text after it gives rtc, each
                    ' rounded to two decimals through Format.
                    intpos = InStr(common.rr, "+")
                    bareqty = Len(LTrim(RTrim(common.rr)))
                    rtra = Format(Val(Mid(common.rr, 1, intpos - 1)), "########0.00")
                    rtc = Format(Val(Mid(common.rr, intpos + 1, bareqty)), "#######0.00")
                    caseperqty = rtra + rtc
                    If caseperqty <> 0 Then
                        ' rate1 is scaled by the share that rtra makes of rtra + rtc. For example,
                        ' scheme 10+2, rate1 12 and quantity 5 give xrate = 10*12/12*5 = 50. A 0+0
                        ' scheme gives 0 instead of dividing by zero.
                        xrate = (((rtra * (rssale.Fields("rate1").Value)) / caseperqty) * (rssale.Fields("quantity").Value))
                    Else
                        xrate = 0
                    End If

                End If

                ' Dividing back by quantity leaves a per-unit rate of rate1 * rtra / (rtra + rtc),
                ' which is 50 / 5 = 10 in the example. Without a scheme it is simply rate1.
                rate111 = (xrate) / (rssale.Fields("quantity").Value)
            Else

                If rssale.Fields("status").Value = "P" Then
                    rate111 = (rssale.Fields("rate2").Value) - (rssale.Fields("rate1").Value)
                End If

            End If

            pucode = 0
            pucode = rssale.Fields("orgmrp").Value
            If pucode <> 0 Then
                rate11 = pucode
            Else

                rate11 = rssale.Fields("mrp").Value
            End If

            mcrn = 0
            ' The derived rate replaces the line's own rate as the first TaxCal argument.
            ' quantityfree is passed as the free quantity, and excise and the discount extras are
            ' passed as zero.
            mcrn = pms.TaxCal(rate111, rate11, rssale.Fields("quantity").Value, rssale.Fields("quantityfree").Value, rssale.Fields("discountper").Value, rssale.Fields("taxtype").Value, 0, acc, 0, 0, 0, 0, 0)

            If mcrn <> 0 Then

                ' Each nonzero note amount is rounded to two decimals by Format before it is
                ' added, so the total is a sum of rounded values. The string from Format is turned
                ' back into a number by the late-bound addition to creditnote.
                creditnote = creditnote + Format(mcrn, "#########0.00")

            End If


            rssale.MoveNext()
        End While

        'debit note
        '-------------------------
        debitnote = 0
        mcrn = 0

        ' Debit notes repeat the credit note calculation on debitdetail and debit, matched on
        ' creditno and creditdate, and their total is subtracted in the final balance.
        lstr = "select debitdetail.*  from  debitdetail where creditno in (select debit.creditno  from  debit where creditdate between #" & Mid(CStr(finyearfrom1), 4, 2) & "-" & Mid(CStr(finyearfrom1), 1, 2) & "-" & Mid(CStr(finyearfrom1), 7, 4) & "# and #" & Mid(CStr(workdate1), 4, 2) & "-" & Mid(CStr(workdate1), 1, 2) & "-" & Mid(CStr(workdate1), 7, 4) & "# and postinginaccount = true ) and taxtype in (select distinct taxplan.taxname from taxplan where account = " & LTrim(Str(acc)) & " )"
        rssale = Nothing
        rssale = New Recordset
        rssale.Open(lstr, cn, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)

        slno224 = 0

        While Not rssale.EOF

            If rssale.Fields("status").Value = "F" Or rssale.Fields("status").Value = "B" Or rssale.Fields("status").Value = "E" Then
                common.rr = rssale.Fields("scheme").Value
                If common.rr = "" Then
                    xrate = (rssale.Fields("rate1").Value) * (rssale.Fields("quantity").Value)
                Else

                    intpos = InStr(common.rr, "+")
                    bareqty = Len(LTrim(RTrim(common.rr)))
                    ' Unlike the credit note loop, rtra and rtc are not rounded through Format
                    ' here, so a scheme with more than two decimals can give a slightly different
                    ' rate.
                    rtra = Val(Mid(common.rr, 1, intpos - 1))
                    rtc = Val(Mid(common.rr, intpos + 1, bareqty))
                    caseperqty = rtra + rtc
                    If caseperqty <> 0 Then
                        xrate = (((rtra * (rssale.Fields("rate1").Value)) / caseperqty) * (rssale.Fields("quantity").Value))
                    Else
                        xrate = 0
                    End If

                End If


                rate111 = (xrate) / (rssale.Fields("quantity").Value)
            Else

                If rssale.Fields("status").Value = "P" Then
                    rate111 = (rssale.Fields("rate2").Value) - (rssale.Fields("rate1").Value)
                End If

            End If

            pucode = 0
            pucode = rssale.Fields("orgmrp").Value
            If pucode <> 0 Then
                rate11 = pucode
            Else

                rate11 = rssale.Fields("mrp").Value
            End If

            mcrn = pms.TaxCal(rate111, rate11, rssale.Fields("quantity").Value, rssale.Fields("quantityfree").Value, rssale.Fields("discountper").Value, rssale.Fields("taxtype").Value, 0, acc, 0, 0, 0, 0, 0)

            If mcrn <> 0 Then

                ' As with credit notes, each nonzero amount is rounded to two decimals before it
                ' is summed.
                debitnote = debitnote + Format(mcrn, "#########0.00")

            End If
            rssale.MoveNext()
        End While

        ' These three terms stay 0 and enter the final sum only as zeros.
        payemntreceipt = 0 : percenretailer = 0 : modviatwo = 0

        ' Each of the eight aggregate queries below sums one amount column for pcode = acc over
        ' the window. cramount goes into a "from" total and dramount into a "to" total, for money,
        ' voucher, journal and mjournal entries. The square brackets quote the money table name in
        ' the SQL.
        lstr = "select sum(moneydetail.cramount) as mfromtot from  moneydetail where mno in (select [money].mno from  [money] where mdate between #" & Mid(CStr(finyearfrom1), 4, 2) & "-" & Mid(CStr(finyearfrom1), 1, 2) & "-" & Mid(CStr(finyearfrom1), 7, 4) & "# and #" & Mid(CStr(workdate1), 4, 2) & "-" & Mid(CStr(workdate1), 1, 2) & "-" & Mid(CStr(workdate1), 7, 4) & "#) and pcode = " & LTrim(Str(acc))
        rs22555 = Nothing
        rs22555 = New Recordset
        rs22555.Open(lstr, cn, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)

        lstr = "select sum(moneydetail.dramount) as mtotot from  moneydetail where mno in (select [money].mno from  [money] where mdate between #" & Mid(CStr(finyearfrom1), 4, 2) & "-" & Mid(CStr(finyearfrom1), 1, 2) & "-" & Mid(CStr(finyearfrom1), 7, 4) & "# and #" & Mid(CStr(workdate1), 4, 2) & "-" & Mid(CStr(workdate1), 1, 2) & "-" & Mid(CStr(workdate1), 7, 4) & "#) and pcode = " & LTrim(Str(acc))
        rs22666 = Nothing
        rs22666 = New Recordset
        rs22666.Open(lstr, cn, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)

        lstr = "select sum(voucherdetail.cramount) as vfromtot from  voucherdetail where mno in (select voucher.mno from  voucher where mdate between #" & Mid(CStr(finyearfrom1), 4, 2) & "-" & Mid(CStr(finyearfrom1), 1, 2) & "-" & Mid(CStr(finyearfrom1), 7, 4) & "# and #" & Mid(CStr(workdate1), 4, 2) & "-" & Mid(CStr(workdate1), 1, 2) & "-" & Mid(CStr(workdate1), 7, 4) & "#) and pcode = " & LTrim(Str(acc))
        rs22333 = Nothing
        rs22333 = New Recordset
        rs22333.Open(lstr, cn, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)


        lstr = "select sum(voucherdetail.dramount) as vtotot from  voucherdetail where mno in (select voucher.mno from  voucher where mdate between #" & Mid(CStr(finyearfrom1), 4, 2) & "-" & Mid(CStr(finyearfrom1), 1, 2) & "-" & Mid(CStr(finyearfrom1), 7, 4) & "# and #" & Mid(CStr(workdate1), 4, 2) & "-" & Mid(CStr(workdate1), 1, 2) & "-" & Mid(CStr(workdate1), 7, 4) & "#) and pcode = " & LTrim(Str(acc))
        rs223333 = Nothing
        rs223333 = New Recordset
        rs223333.Open(lstr, cn, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)

        ' The journal and mjournal queries reuse the vfromtot and vtotot aliases; the values stay
        ' separate because each query is opened into its own recordset.
        lstr = "select sum(journaldetail.cramount) as vfromtot from  journaldetail where mno in (select journal.mno from  journal where mdate between #" & Mid(CStr(finyearfrom1), 4, 2) & "-" & Mid(CStr(finyearfrom1), 1, 2) & "-" & Mid(CStr(finyearfrom1), 7, 4) & "# and #" & Mid(CStr(workdate1), 4, 2) & "-" & Mid(CStr(workdate1), 1, 2) & "-" & Mid(CStr(workdate1), 7, 4) & "#) and pcode = " & LTrim(Str(acc))
        rsmj = Nothing
        rsmj = New Recordset
        rsmj.Open(lstr, cn, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)

        lstr = "select sum(journaldetail.dramount) as vtotot from  journaldetail where mno in (select journal.mno from  journal where mdate between #" & Mid(CStr(finyearfrom1), 4, 2) & "-" & Mid(CStr(finyearfrom1), 1, 2) & "-" & Mid(CStr(finyearfrom1), 7, 4) & "# and #" & Mid(CStr(workdate1), 4, 2) & "-" & Mid(CStr(workdate1), 1, 2) & "-" & Mid(CStr(workdate1), 7, 4) & "#) and pcode = " & LTrim(Str(acc))
        rsmjtot = Nothing
        rsmjtot = New Recordset
        rsmjtot.Open(lstr, cn, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)

        lstr = "select sum(mjournaldetail.cramount) as vfromtot from  mjournaldetail where mno in (select mjournal.mno from  mjournal where mdate between #" & Mid(CStr(finyearfrom1), 4, 2) & "-" & Mid(CStr(finyearfrom1), 1, 2) & "-" & Mid(CStr(finyearfrom1), 7, 4) & "# and #" & Mid(CStr(workdate1), 4, 2) & "-" & Mid(CStr(workdate1), 1, 2) & "-" & Mid(CStr(workdate1), 7, 4) & "#) and pcode = " & LTrim(Str(acc))
        rsctr = Nothing
        rsctr = New Recordset
        rsctr.Open(lstr, cn, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)

        lstr = "select sum(mjournaldetail.dramount) as vtotot from  mjournaldetail where mno in (select mjournal.mno from  mjournal where mdate between #" & Mid(CStr(finyearfrom1), 4, 2) & "-" & Mid(CStr(finyearfrom1), 1, 2) & "-" & Mid(CStr(finyearfrom1), 7, 4) & "# and #" & Mid(CStr(workdate1), 4, 2) & "-" & Mid(CStr(workdate1), 1, 2) & "-" & Mid(CStr(workdate1), 7, 4) & "#) and pcode = " & LTrim(Str(acc))
        rsdtr = Nothing
        rsdtr = New Recordset
        rsdtr.Open(lstr, cn, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)


        ' SUM over no matching rows returns Null, which is mapped to 0 here. Otherwise the total
        ' is rounded to two decimals as text, and Val turns it back into a number in the final
        ' sum.
        If IsDBNull(rs22555.Fields("mfromtot").Value) Then
            mfromtot = 0
        Else
            mfromtot = Format(rs22555.Fields("mfromtot").Value, "##########0.00")
        End If
        If IsDBNull(rs22333.Fields("vfromtot").Value) Then
            vfromtot = 0
        Else
            vfromtot = Format(rs22333.Fields("vfromtot").Value, "############0.00")
        End If

        If IsDBNull(rs22666.Fields("mtotot").Value) Then
            mtotot = 0
        Else
            mtotot = Format(rs22666.Fields("mtotot").Value, "############0.00")
        End If


        If IsDBNull(rs223333.Fields("vtotot").Value) Then
            vtotot = 0
        Else
            vtotot = Format(rs223333.Fields("vtotot").Value, "#########0.00")
        End If

        If IsDBNull(rsmj.Fields("vfromtot").Value) Then
            jfromtot = 0
        Else
            jfromtot = Format(rsmj.Fields("vfromtot").Value, "##########0.00")
        End If
        If IsDBNull(rsmjtot.Fields("vtotot").Value) Then
            jtotot = 0
        Else
            jtotot = Format(rsmjtot.Fields("vtotot").Value, "############0.00")
        End If

        If IsDBNull(rsctr.Fields("vfromtot").Value) Then
            mjfromtot = 0
        Else
            mjfromtot = Format(rsctr.Fields("vfromtot").Value, "############0.00")
        End If
        If IsDBNull(rsdtr.Fields("vtotot").Value) Then
            mjtotot = 0
        Else
            mjtotot = Format(rsdtr.Fields("vtotot").Value, "############0.00")
        End If

        ' Balance equals the debit-side totals minus the credit-side totals. For example, opening
        ' 500, purr 120, creditnote 30 and dramount totals of 200 sum to 850. Against them,
        ' cramount totals of 300, saleamt1 150 and debitnote 20 sum to 470. The result is 850 -
        ' 470 = 380.
        om = Val(mtotot) + Val(vtotot) + Val(jtotot) + Val(mjtotot) + Val(purchasereturnamt) + Val(transferoutamt) + Val(openingamt) + Val(modviatwo) + Val(creditnote) + Val(purr) - (Val(mfromtot) + Val(vfromtot) + Val(jfromtot) + Val(mjfromtot) + Val(saleamt1) + Val(roundedoff) + Val(saleamt3) + Val(percenretailer) + Val(payemntreceipt) + Val(debitnote))

        ' The connection is closed only if it actually reached the open state.
        If cn.State = ObjectStateEnum.adStateOpen Then
            cn.Close()
            cn = Nothing
        End If

        ' The Format pattern yields a string with exactly two decimals and no thousands
        ' separators, so 380 becomes "380.00" and a credit balance keeps its minus sign.
        MRV_ReturnTaxBalance = Format(om, "##########0.00")

    End Function

End Module
