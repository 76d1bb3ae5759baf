' Works out the running balance of one tax account over a date range. It starts from the party's
' opening amount and adds the tax on every purchase, sale, transfer, credit-note and debit-note
' line whose tax name is linked to the account in taxplan. It then adds the account's debit and
' credit totals from money, voucher, journal and mjournal entries. The party row and company row
' come from caller-supplied recordsets or fresh queries on one ADO connection. The date filters,
' TaxCal results and ledger sums are combined into one signed figure, returned as text with two
' decimals.
Imports ADODB
Imports System.Data.SqlClient
Partial Module Module2
    ''' <summary>
    ''' acc is the party code of the tax account and cdtt and cdtt2 bound the period. Supplying the
    ''' two optional recordsets (party and company tables) avoids re-querying them on every call.
    ''' The result is a two-decimal formatted string, or Nothing when no party row matches acc.
    ''' </summary>
    Public Function ReturnTaxBalance(acc As Integer, cdtt As Date, cdtt2 As Date, Optional xMytablep333 As Recordset = Nothing, Optional xMytablec11000 As Recordset = Nothing) As Object
        ' Runtime errors are skipped statement by statement rather than raised, so a failing query
        ' or a bad field does not reach the caller; the balance reflects whatever sums were
        ' reached.
        On Error Resume Next

        Dim table1 As New Recordset
        Dim openingbalance As Date
        Dim tablefirst As New Recordset
        Dim mytax As Object
        Dim CRamount As Object
        Dim mypur As Object
        Dim dramount As Object
        Dim balance As Double
        Dim openamount As Double
        Dim mydate As Date
        Dim cramountnarr As Object
        Dim ty As String
        Dim cramountandtax As Object
        Dim neworgrate As Object
        Dim myorgrate As Object
        Dim mydis As Object

        Dim ROF As Object

        Dim vfromtot As Object
        Dim vtotot As Object
        Dim mfromtot As Object
        Dim mtotot As Object
        Dim jfromtot As Object
        Dim jtotot As Object
        Dim mjfromtot As Object
        Dim MJtotot As Object
        Dim bankpay As Object
        Dim bankrec As Object

        Dim myitem As Object
        Dim taxinput As Object
        Dim taxoutput As Double
        Dim taxadjusted As Double

        Dim scheme As Double
        Dim scheme1 As Object
        Dim scheme2 As Object
        Dim myscheme As Object
        Dim myscheme2 As Double
        Dim myscheme1 As Double

        Dim ivalc As Object
        Dim mtc As Object

        Dim mrpapbsed As Object
        Dim ivalcsed As Object
        Dim mtcsed As Object
        Dim mrpapbstc As Object
        Dim ivalcstc As Object
        Dim mtcstc As Object

        Dim cramountc11000 As Object

        ' One connection serves every query below, and it is closed only on the two paths that
        ' return a balance.
        Dim cn As New Connection
        Dim CnPath As String

        CnPath = ADOStrcnn

        cn.Open(CnPath)

        Dim tablearun As New Recordset
        Dim Tablearun2 As New Recordset
        Dim taxaraho As Object
        Dim count As Integer
        Dim mysql As Object
        Dim mysql2 As String

        Dim mynewsale As Double

        Dim mynewpur As Double

        Dim tablechange As Double
        Dim tablechangermrp As Object
        Dim Tablechangeitem As Object
        Dim remqty As Double
        Dim remqtysed As Double
        ' Totals start at zero so each call accumulates independently; variables never assigned
        ' here (such as tablechangermrp or mynewsale) keep their defaults.
        taxadjusted = 0
        tablechange = 0
        remqty = 0
        taxoutput = 0
        balance = 0
        myitem = 0
        openamount = 0

        Dim tabledebititem As New Recordset

        Dim tablecreditstc As New Recordset

        Dim tablemoneycr As New Recordset
        Dim tablemoneydr As New Recordset
        Dim tablejournalcr As New Recordset
        Dim tablejournaldr As New Recordset
        Dim tablemjournalcr As New Recordset
        Dim tablemjournaldr As New Recordset
        Dim tablesupp As New Recordset

        Dim transferin As Object
        Dim TRANFEROUT As Object

        Dim cramount2Y As Double
        Dim cramount3Y As Double
        Dim cramount2 As Object
        Dim cramount3 As Object

        Dim mysuplementary As New Recordset

        ' When the caller passes the party table, a clone is filtered to this code, so the
        ' caller's own recordset keeps its filter and position.
        If Not IsNothing(xMytablep333) Then
            tablefirst = Nothing
            tablefirst = New Recordset
            tablefirst = xMytablep333.Clone(LockTypeEnum.adLockUnspecified)
            tablefirst.Filter = "pcode =" & acc
        Else
            mysql = "select * from party where pcode=" & acc & " order by pname"
            tablefirst = Nothing
            tablefirst = New Recordset
            tablefirst.Open(mysql, cn, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
        End If


        ' The company table supplies yearfrom; a clone of the caller's copy is used when given,
        ' otherwise it is read from the database.
        If Not IsNothing(xMytablec11000) Then
            table1 = Nothing
            table1 = New Recordset

            table1 = xMytablec11000.Clone(LockTypeEnum.adLockUnspecified)
        Else
            mysql = "select * from company"
            table1 = Nothing
            table1 = New Recordset

            table1.Open(mysql, cn, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
        End If

        ' With no matching party the function leaves before assigning a result, so the caller
        ' receives Nothing rather than a number.
        If tablefirst.RecordCount <= 0 Then

            Exit Function
        End If
        mydate = cdtt2
        openingbalance = table1.Fields("yearfrom").Value
        ' Opening is debit minus credit, so a debit opening of 500 and credit opening of 200 give
        ' 300, and a larger credit opening gives a negative start.
        openamount = CDbl(tablefirst.Fields("dropening").Value) - CDbl(tablefirst.Fields("cropening").Value)


        ' If the financial year begins after the end of the requested period, no movements can
        ' count, so only the opening amount is returned.
        If openingbalance > cdtt2 Then
            balance = openamount

            If cn.State = ObjectStateEnum.adStateOpen Then
                cn.Close()
                cn = Nothing
            End If
            ReturnTaxBalance = Format(balance, "#########0.00")

            Exit Function
        End If

        ' From here mydate holds the period start and cdtt2 the end; both are used as strings in
        ' the SQL below.
        mydate = cdtt
        taxinput = 0
        cramount2 = 0
        remqty = 0

        ' The date literal is built by taking characters 4-5, 1-2 and 7-10 of the date's string
        ' form and rearranging them into month-day-year inside # delimiters. This relies on the
        ' date converting to a day-first dd/mm/yyyy string. Only lines whose taxper is a tax name
        ' planned against this account are selected.
        mysql = "select purchasedetail.* from  purchasedetail" & " where sno in (select purchase.sno from  purchase" & " where sdate between #" & Mid(mydate, 4, 2) & "-" & Mid(mydate, 1, 2) & "-" & Mid(mydate, 7, 4) & "#" & " and #" & Mid(cdtt2, 4, 2) & "-" & Mid(cdtt2, 1, 2) & "-" & Mid(cdtt2, 7, 4) & "#) and  taxper in (select distinct taxplan.taxname from taxplan where account = " & LTrim(Str(acc)) & " )"
        tablearun = Nothing
        tablearun = New Recordset
        tablearun.Open(mysql, cn, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified) 'Purchase detail() items with discount amount 


        Do While tablearun.EOF = False
            ty = tablearun.Fields("taxper").Value

            mypur = 0
            ' Tax is worked on orgmrp when it is nonzero, otherwise on mrp; the same choice is
            ' repeated in every detail loop below.
            mypur = tablearun.Fields("orgmrp").Value
            If mypur <> 0 Then
                taxaraho = mypur
            Else
                taxaraho = tablearun.Fields("mrp").Value
            End If


            ' For inward lines the seventh TaxCal argument is excise plus CST suffered, and the
            ' trailing discount and rate arguments are zero. Each line's result is added to the
            ' input-tax total.
            remqty = TaxCal(tablearun.Fields("purchaserate").Value, taxaraho, tablearun.Fields("qtybilled").Value, tablearun.Fields("qtyfree").Value, tablearun.Fields("discountper").Value,
                            ty, CDbl(tablearun.Fields("excise").Value) + CDbl(tablearun.Fields("cstsuffered").Value), acc, 0, 0, 0, 0, 0)

            taxinput = taxinput + Val(remqty)

            tablearun.MoveNext()


        Loop


        remqty = 0
        ' Stock transfers in count as input tax just like purchases, but only those marked for
        ' posting in accounts.
        mysql = "select transferindetail.* from  transferindetail" & " where sno in (select transferin.sno from  transferin" & " where sdate between #" & Mid(mydate, 4, 2) & "-" & Mid(mydate, 1, 2) & "-" & Mid(mydate, 7, 4) & "#" & " and #" & Mid(cdtt2, 4, 2) & "-" & Mid(cdtt2, 1, 2) & "-" & Mid(cdtt2, 7, 4) & "# and postinginaccount=true ) and  taxper in (select distinct taxplan.taxname from taxplan where account = " & LTrim(Str(acc)) & " )"
        tablearun = Nothing
        tablearun = New Recordset

        tablearun.Open(mysql, cn, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)

        Do While tablearun.EOF = False
            ty = tablearun.Fields("taxper").Value

            mypur = 0
            mypur = tablearun.Fields("orgmrp").Value
            If mypur <> 0 Then
                taxaraho = mypur
            Else
                taxaraho = tablearun.Fields("mrp").Value
            End If

            remqty = TaxCal(tablearun.Fields("purchaserate").Value, taxaraho, tablearun.Fields("qtybilled").Value, tablearun.Fields("qtyfree").Value, tablearun.Fields("discountper").Value,
                            ty, CDbl(tablearun.Fields("excise").Value) + CDbl(tablearun.Fields("cstsuffered").Value), acc, 0, 0, 0, 0, 0)

            taxinput = taxinput + Val(remqty)

            tablearun.MoveNext()


        Loop

        cramount2 = 0
        remqty = 0
        ' Sale lines feed myitem, the output-tax total, which is subtracted in the final balance.
        mysql = "select saledetail.* from  saledetail" & " where invno in (select sale.invno from  sale" & " where invdate between #" & Mid(mydate, 4, 2) & "-" & Mid(mydate, 1, 2) & "-" & Mid(mydate, 7, 4) & "#" & " and #" & Mid(cdtt2, 4, 2) & "-" & Mid(cdtt2, 1, 2) & "-" & Mid(cdtt2, 7, 4) & "# ) and  taxper in (select distinct taxplan.taxname from taxplan where account = " & LTrim(Str(acc)) & " )"
        Tablearun2 = Nothing
        Tablearun2 = New Recordset

        Tablearun2.Open(mysql, cn, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
        Do While Tablearun2.EOF = False

            mypur = 0
            mypur = Tablearun2.Fields("orgmrp").Value
            If mypur <> 0 Then
                taxaraho = mypur
            Else
                taxaraho = Tablearun2.Fields("mrp").Value
            End If

            ' For outward lines the seventh argument is mynewsale, which this function leaves at
            ' zero. The tenth is the line's net discount plus rupee discount, and the eleventh is
            ' its original rate.
            remqty = TaxCal(Tablearun2.Fields("rate").Value, taxaraho, Tablearun2.Fields("quantity").Value, Tablearun2.Fields("freequantity").Value, Tablearun2.Fields("discountper").Value,
                             Tablearun2.Fields("taxper").Value, mynewsale, acc, 0, CDbl(Tablearun2.Fields("disfornet").Value) + CDbl(Tablearun2.Fields("discountrs").Value), Tablearun2.Fields("orgrate").Value, 0, 0)

            myitem = myitem + Val(remqty)
            Tablearun2.MoveNext()

        Loop

        remqty = 0
        ' Posted transfers out are treated like sales and add to the same output-tax total.
        mysql = "select transferoutdetail.* from  transferoutdetail" & " where invno in (select transferout.invno from  transferout" & " where invdate between #" & Mid(mydate, 4, 2) & "-" & Mid(mydate, 1, 2) & "-" & Mid(mydate, 7, 4) & "#" & " and #" & Mid(cdtt2, 4, 2) & "-" & Mid(cdtt2, 1, 2) & "-" & Mid(cdtt2, 7, 4) & "# and postinginaccount=true) and  taxper in (select distinct taxplan.taxname from taxplan where account = " & LTrim(Str(acc)) & " )"
        Tablearun2 = Nothing
        Tablearun2 = New Recordset

        Tablearun2.Open(mysql, cn, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
        Do While Tablearun2.EOF = False

            mypur = 0
            mypur = Tablearun2.Fields("orgmrp").Value
            If mypur <> 0 Then
                taxaraho = mypur
            Else
                taxaraho = Tablearun2.Fields("mrp").Value
            End If

            remqty = TaxCal(Tablearun2.Fields("rate").Value, taxaraho, Tablearun2.Fields("quantity").Value, Tablearun2.Fields("freequantity").Value, Tablearun2.Fields("discountper").Value,
          Tablearun2.Fields("taxper").Value, mynewsale, acc, 0, CDbl(Tablearun2.Fields("disfornet").Value) + CDbl(Tablearun2.Fields("discountrs").Value), Tablearun2.Fields("orgrate").Value, 0, 0)


            myitem = myitem + Val(remqty)
            Tablearun2.MoveNext()

        Loop


        cramount3 = 0
        ivalc = 0

        ' Credit-note lines are matched on taxtype rather than taxper, and only notes marked for
        ' posting in accounts are read.
        mysql = "select creditdetail.*  from  creditdetail where creditno in (select credit.creditno  from  credit" & " where creditdate between #" & Mid(cdtt, 4, 2) & "-" & Mid(cdtt, 1, 2) & "-" & Mid(cdtt, 7, 4) & "#" & " and #" & Mid(cdtt2, 4, 2) & "-" & Mid(cdtt2, 1, 2) & "-" & Mid(cdtt2, 7, 4) & "# and postinginaccount = true ) and taxtype in (select distinct taxplan.taxname from taxplan where account = " & LTrim(Str(acc)) & " )"
        Tablearun2 = Nothing
        Tablearun2 = New Recordset

        Tablearun2.Open(mysql, cn, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)

        Do While Tablearun2.EOF = False
            ' For status F, B or E the taxable rate comes from rate1, spread over any free-goods
            ' scheme. For status P it is the difference rate2 minus rate1. Any other status leaves
            ' mynewpur unchanged from the previous line.
            If Tablearun2.Fields("status").Value = "F" Or Tablearun2.Fields("status").Value = "B" Or Tablearun2.Fields("status").Value = "E" Then

                rr = Tablearun2.Fields("scheme").Value
                If rr = "" Then
                    scheme = CDbl(Tablearun2.Fields("rate1").Value) * CDbl(Tablearun2.Fields("quantity").Value)
                Else


                    ' A scheme such as "10+2" splits at the plus into paid 10 and free 2. With
                    ' rate1 120 and quantity 5 this gives (10 × 120 / 12) × 5 = 500, so the
                    ' per-unit rate becomes 500 / 5 = 100. When paid plus free is zero the scheme
                    ' value is zero.
                    scheme1 = InStr(rr, "+")

                    scheme2 = Len(LTrim(RTrim(rr)))

                    myscheme1 = Format(Val(Mid(rr, 1, scheme1 - 1)), "########0.00")
                    myscheme2 = Format(Val(Mid(rr, scheme1 + 1, scheme2)), "#######0.00")
                    myscheme = myscheme1 + myscheme2
                    If myscheme <> 0 Then
                        scheme = ((myscheme1 * CDbl(Tablearun2.Fields("rate1").Value)) / myscheme) * CDbl(Tablearun2.Fields("quantity").Value)
                    Else
                        scheme = 0
                    End If

                End If

                ' Dividing by quantity turns the scheme total back into a per-unit rate. An empty
                ' scheme therefore yields rate1 itself.
                mynewpur = scheme / CDbl(Tablearun2.Fields("quantity").Value)
            ElseIf Tablearun2.Fields("status").Value = "P" Then
                ' For example rate2 120 and rate1 100 make the taxable rate 20.
                mynewpur = CDbl(Tablearun2.Fields("rate2").Value) - CDbl(Tablearun2.Fields("rate1").Value)
            End If

            mypur = 0

            mypur = Tablearun2.Fields("orgmrp").Value
            If mypur <> 0 Then
                taxaraho = mypur
            Else
                taxaraho = Tablearun2.Fields("mrp").Value
            End If

            ivalc = 0
            ivalc = TaxCal(mynewpur, taxaraho, Tablearun2.Fields("quantity").Value, Tablearun2.Fields("quantityfree").Value,
                           Tablearun2.Fields("discountper").Value, Tablearun2.Fields("taxtype").Value, 0, acc, 0, 0, 0, 0, 0)


            If ivalc <> 0 Then
                ' Each line's tax is rounded to two decimals before being summed, so the total can
                ' differ slightly from rounding the raw sum.
                cramount3 = cramount3 + Format(ivalc, "#########0.00")
            End If


            Tablearun2.MoveNext()

        Loop


        mtc = 0
        ivalc = 0

        ' Debit-note lines follow the same status and scheme rules as credit notes, but their tax
        ' goes into mtc, which is subtracted in the final balance.
        mysql = "select debitdetail.*  from  debitdetail where creditno in (select debit.creditno  from  debit" & " where creditdate between #" & Mid(cdtt, 4, 2) & "-" & Mid(cdtt, 1, 2) & "-" & Mid(cdtt, 7, 4) & "#" & " and #" & Mid(cdtt2, 4, 2) & "-" & Mid(cdtt2, 1, 2) & "-" & Mid(cdtt2, 7, 4) & "# and postinginaccount = true ) and taxtype in (select distinct taxplan.taxname from taxplan where account = " & LTrim(Str(acc)) & " )"
        Tablearun2 = Nothing
        Tablearun2 = New Recordset

        Tablearun2.Open(mysql, cn, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
        count = 0
        Do While Tablearun2.EOF = False
            If Tablearun2.Fields("status").Value = "F" Or Tablearun2.Fields("status").Value = "B" Or Tablearun2.Fields("status").Value = "E" Then

                rr = Tablearun2.Fields("scheme").Value
                If rr = "" Then
                    scheme = CDbl(Tablearun2.Fields("rate1").Value) * CDbl(Tablearun2.Fields("quantity").Value)
                Else


                    scheme1 = InStr(rr, "+")

                    scheme2 = Len(LTrim(RTrim(rr)))
                    ' Unlike the credit-note loop, the paid and free parts here are not passed
                    ' through Format first; Val already yields plain numbers.
                    myscheme1 = Val(Mid(rr, 1, scheme1 - 1))
                    myscheme2 = Val(Mid(rr, scheme1 + 1, scheme2))
                    myscheme = myscheme1 + myscheme2
                    If myscheme <> 0 Then
                        scheme = ((myscheme1 * CDbl(Tablearun2.Fields("rate1").Value)) / myscheme) * CDbl(Tablearun2.Fields("quantity").Value)
                    Else
                        scheme = 0
                    End If

                End If

                mynewpur = scheme / CDbl(Tablearun2.Fields("quantity").Value)


            ElseIf Tablearun2.Fields("status").Value = "P" Then
                mynewpur = CDbl(Tablearun2.Fields("rate2").Value) - CDbl(Tablearun2.Fields("rate1").Value)
            End If



            mypur = 0

            mypur = Tablearun2.Fields("orgmrp").Value
            If mypur <> 0 Then
                taxaraho = mypur
            Else
                taxaraho = Tablearun2.Fields("mrp").Value
            End If

            ivalc = TaxCal(mynewpur, taxaraho, Tablearun2.Fields("quantity").Value, Tablearun2.Fields("quantityfree").Value,
                           Tablearun2.Fields("discountper").Value, Tablearun2.Fields("taxtype").Value, 0, acc, 0, 0, 0, 0, 0)


            If ivalc <> 0 Then
                ' The per-line rounding matches the credit-note loop, so both note totals are
                ' built the same way.
                mtc = mtc + Format(ivalc, "#########0.00")
            End If


            Tablearun2.MoveNext()

        Loop

        ivalcsed = 0
        mtcsed = 0
        CRamount = 0

        ' Each ledger is read as two single-row aggregate queries, one for credits and one for
        ' debits, restricted to entries for this party within the period.
        mysql = "select sum(moneydetail.cramount) as mfromtot from  moneydetail" & " where mno in (select [money].mno from  [money]" & " where mdate between #" & Mid(cdtt, 4, 2) & "-" & Mid(cdtt, 1, 2) & "-" & Mid(cdtt, 7, 4) & "#" & " and #" & Mid(cdtt2, 4, 2) & "-" & Mid(cdtt2, 1, 2) & "-" & Mid(cdtt2, 7, 4) & "#" & ") and pcode = " & LTrim(Str(acc))
        tablemoneycr = Nothing
        tablemoneycr = New Recordset

        tablemoneycr.Open(mysql, cn, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
        mysql = "select sum(moneydetail.dramount) as mtotot from  moneydetail" & " where mno in (select [money].mno from  [money]" & " where mdate between #" & Mid(cdtt, 4, 2) & "-" & Mid(cdtt, 1, 2) & "-" & Mid(cdtt, 7, 4) & "#" & " and #" & Mid(cdtt2, 4, 2) & "-" & Mid(cdtt2, 1, 2) & "-" & Mid(cdtt2, 7, 4) & "#" & ") and pcode = " & LTrim(Str(acc))
        tablemoneydr = Nothing
        tablemoneydr = New Recordset

        tablemoneydr.Open(mysql, cn, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)

        ' The voucher credit sum lands in tabledebititem and the voucher debit sum in
        ' tablecreditstc. The reads below go by the aliases vfromtot and vtotot, not by these
        ' names.
        mysql = "select sum(voucherdetail.cramount) as vfromtot from  voucherdetail" & " where mno in (select voucher.mno from  voucher" & " where mdate between #" & Mid(cdtt, 4, 2) & "-" & Mid(cdtt, 1, 2) & "-" & Mid(cdtt, 7, 4) & "#" & " and #" & Mid(cdtt2, 4, 2) & "-" & Mid(cdtt2, 1, 2) & "-" & Mid(cdtt2, 7, 4) & "#" & ") and pcode = " & LTrim(Str(acc))
        tabledebititem = Nothing
        tabledebititem = New Recordset

        tabledebititem.Open(mysql, cn, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)

        mysql = "select sum(voucherdetail.dramount) as vtotot from  voucherdetail" & " where mno in (select voucher.mno from  voucher" & " where mdate between #" & Mid(cdtt, 4, 2) & "-" & Mid(cdtt, 1, 2) & "-" & Mid(cdtt, 7, 4) & "#" & " and #" & Mid(cdtt2, 4, 2) & "-" & Mid(cdtt2, 1, 2) & "-" & Mid(cdtt2, 7, 4) & "#" & ") and pcode = " & LTrim(Str(acc))
        tablecreditstc = Nothing
        tablecreditstc = New Recordset

        tablecreditstc.Open(mysql, cn, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)


        ' Journal and mjournal queries reuse the voucher aliases vfromtot for credits and vtotot
        ' for debits, and the field reads below depend on those exact aliases.
        mysql = "select sum(journaldetail.cramount) as vfromtot from  journaldetail" & " where mno in (select journal.mno from  journal" & " where mdate between #" & Mid(cdtt, 4, 2) & "-" & Mid(cdtt, 1, 2) & "-" & Mid(cdtt, 7, 4) & "#" & " and #" & Mid(cdtt2, 4, 2) & "-" & Mid(cdtt2, 1, 2) & "-" & Mid(cdtt2, 7, 4) & "#" & ") and pcode = " & LTrim(Str(acc))
        tablejournalcr = Nothing
        tablejournalcr = New Recordset

        tablejournalcr.Open(mysql, cn, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)

        mysql = "select sum(journaldetail.dramount) as vtotot from  journaldetail" & " where mno in (select journal.mno from  journal" & " where mdate between #" & Mid(cdtt, 4, 2) & "-" & Mid(cdtt, 1, 2) & "-" & Mid(cdtt, 7, 4) & "#" & " and #" & Mid(cdtt2, 4, 2) & "-" & Mid(cdtt2, 1, 2) & "-" & Mid(cdtt2, 7, 4) & "#" & ") and pcode = " & LTrim(Str(acc))
        tablejournaldr = Nothing
        tablejournaldr = New Recordset

        tablejournaldr.Open(mysql, cn, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)

        mysql = "select sum(mjournaldetail.cramount) as vfromtot from  mjournaldetail" & " where mno in (select mjournal.mno from  mjournal" & " where mdate between #" & Mid(cdtt, 4, 2) & "-" & Mid(cdtt, 1, 2) & "-" & Mid(cdtt, 7, 4) & "#" & " and #" & Mid(cdtt2, 4, 2) & "-" & Mid(cdtt2, 1, 2) & "-" & Mid(cdtt2, 7, 4) & "#" & ") and pcode = " & LTrim(Str(acc))
        tablemjournalcr = Nothing
        tablemjournalcr = New Recordset

        tablemjournalcr.Open(mysql, cn, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)

        mysql = "select sum(mjournaldetail.dramount) as vtotot from  mjournaldetail" & " where mno in (select mjournal.mno from  mjournal" & " where mdate between #" & Mid(cdtt, 4, 2) & "-" & Mid(cdtt, 1, 2) & "-" & Mid(cdtt, 7, 4) & "#" & " and #" & Mid(cdtt2, 4, 2) & "-" & Mid(cdtt2, 1, 2) & "-" & Mid(cdtt2, 7, 4) & "#" & ") and pcode = " & LTrim(Str(acc))
        tablemjournaldr = Nothing
        tablemjournaldr = New Recordset

        tablemjournaldr.Open(mysql, cn, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)


        ' SUM returns Null when no rows match, so each total falls back to zero; otherwise it
        ' becomes a two-decimal string that Val converts back in the balance.
        If IsDBNull(tablemoneycr.Fields("mfromtot").Value) Then
            mfromtot = 0
        Else
            mfromtot = Format(tablemoneycr.Fields("mfromtot").Value, "##########0.00")
        End If

        If IsDBNull(tabledebititem.Fields("vfromtot").Value) Then
            vfromtot = 0
        Else
            vfromtot = Format(tabledebititem.Fields("vfromtot").Value, "############0.00")
        End If

        If IsDBNull(tablemoneydr.Fields("mtotot").Value) Then
            mtotot = 0
        Else
            mtotot = Format(tablemoneydr.Fields("mtotot").Value, "############0.00")
        End If

        If IsDBNull(tablecreditstc.Fields("vtotot").Value) Then
            vtotot = 0
        Else
            vtotot = Format(tablecreditstc.Fields("vtotot").Value, "#########0.00")
        End If

        If IsDBNull(tablejournalcr.Fields("vfromtot").Value) Then
            jfromtot = 0
        Else
            jfromtot = Format(tablejournalcr.Fields("vfromtot").Value, "##########0.00")
        End If

        If IsDBNull(tablejournaldr.Fields("vtotot").Value) Then
            jtotot = 0
        Else
            jtotot = Format(tablejournaldr.Fields("vtotot").Value, "############0.00")
        End If

        If IsDBNull(tablemjournalcr.Fields("vfromtot").Value) Then
            mjfromtot = 0
        Else
            mjfromtot = Format(tablemjournalcr.Fields("vfromtot").Value, "############0.00")
        End If

        If IsDBNull(tablemjournaldr.Fields("vtotot").Value) Then
            MJtotot = 0
        Else
            MJtotot = Format(tablemjournaldr.Fields("vtotot").Value, "############0.00")
        End If

        ' Debit side: ledger debits, opening amount, credit-note tax and input tax. Credit side:
        ' ledger credits, output tax and debit-note tax. For example, opening 1000, money debits
        ' 200, input tax 300 and output tax 500 give 1000 + 200 + 300 − 500 = 1000.
        balance = Val(mtotot) + Val(vtotot) + Val(jtotot) + Val(MJtotot) + Val(tablechangermrp) + Val(Tablechangeitem) + Val(openamount) + Val(CRamount) +
                  Val(cramount3) + Val(taxinput) - (Val(mfromtot) + Val(vfromtot) + Val(jfromtot) + Val(mjfromtot) + Val(myitem) + Val(ivalcstc) +
                       Val(mtcstc) + Val(mtcsed) + Val(ivalcsed) + Val(mtc))

        ' The connection is released only if it actually opened, since a failed Open is skipped
        ' under the error mode above.
        If cn.State = ObjectStateEnum.adStateOpen Then
            cn.Close()
            cn = Nothing
        End If
        ' The result is returned as text with at least one integer digit and two decimals, so
        ' callers convert it back to a number before further arithmetic.
        ReturnTaxBalance = Format(balance, "##########0.00")


    End Function
End Module
