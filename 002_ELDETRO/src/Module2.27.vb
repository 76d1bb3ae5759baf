' Computes a party's ledger balance as of a given date. It takes the opening balance and adds
' every debit-side total, then subtracts every credit-side total posted from the company's year
' start up to the day before that date. MRV_ReturnBalance opens its own ADODB connection from the
' passed string and loads the party and company rows, or clones recordsets the caller supplies. It
' then sums sales, transfers, purchases, credit and debit notes, and money, voucher, journal,
' footer and mjournal detail lines with aggregate Access SQL. Party codes 2, 3, 4, 6 and 7 also
' pull extra totals across all parties, and money and voucher lines adjusted against unposted
' transfers are left out through exclusion lists read from pms.G_Con. On the main path, the
' recordsets it opened and the connection are closed before the computed balance is returned.
Imports pmsCls
Imports ADODB
Imports System.Data.SqlClient
Imports Microsoft.Office.Interop.Access

Imports System.Web

Imports Newtonsoft.Json

Partial Module Module2


    ''' <summary>
    ''' Returns a Double where a positive value means debits exceed credits, or leaves the result as
    ''' Nothing when no party row matches acc. acc is the party code matched against pcode and cdtt
    ''' is the date whose opening balance is wanted. showsale and showtout equal to 1 bring sales
    ''' and transfer-out totals into the balance. Passing already loaded party and company
    ''' recordsets saves two queries per call. None of the ByRef arguments is assigned inside the
    ''' function.
    ''' </summary>
    Public Function MRV_ReturnBalance(ByRef acc As Integer, ByVal constring As String, ByRef cdtt As Date, Optional ByRef showsale As Object = 1, Optional ByRef showtout As Object = 1, Optional ByVal xMytablep333 As ADODB.Recordset = Nothing, Optional ByVal xMytablec11000 As ADODB.Recordset = Nothing) As Object
        ' With Resume Next, a failing query or field read is skipped and execution carries on. A
        ' variable whose query failed therefore keeps its previous value, which is zero for the
        ' Double totals declared here, and still enters the final sum.
        On Error Resume Next
        Dim gcndc As New ADODB.Connection
        ' This connection serves every query in the function except the two adjustment lookups,
        ' which run through pms.G_Con instead.
        gcndc.Open(constring)
        Dim mact As Integer
        Dim mgod As Date, mcdtt As Date
        Dim msql As String
        Dim slced, bslced, ploss As Double, srclod, sropd As Double, phyop, phyiw, sramts, ramts As Double, abes, sales As Double, js2 As New ADODB.Recordset, js3 As New ADODB.Recordset

        Dim crb As New ADODB.Recordset, drb As New ADODB.Recordset, r As String, rb As New ADODB.Recordset, drate As New ADODB.Recordset
        Dim slhistt As New ADODB.Recordset, cthist As New ADODB.Recordset, dthist As New ADODB.Recordset, emhist As New ADODB.Recordset, ewhist As New ADODB.Recordset, salehist As New ADODB.Recordset, sreturnhist As New ADODB.Recordset, transferinhist As New ADODB.Recordset, transferouthist As New ADODB.Recordset, prhist As New ADODB.Recordset, Tripsheet As New ADODB.Recordset, Tripsheetfree As New ADODB.Recordset
        Dim chetyp As String = ""
        Dim creditnote As New ADODB.Recordset, debitnote As New ADODB.Recordset, billwisecredit As New ADODB.Recordset, billwisedebit As New ADODB.Recordset, rectt As New ADODB.Recordset, payt As New ADODB.Recordset, rectv As New ADODB.Recordset, payv As New ADODB.Recordset
        Dim rectj As New ADODB.Recordset, payj As New ADODB.Recordset, rectfj As New ADODB.Recordset, payfj As New ADODB.Recordset, rectm As New ADODB.Recordset, paym As New ADODB.Recordset

        Dim openbal As Double, totql As Double
        Dim des As String, chind As Integer, dramt As Double, cramt As Double
        Dim qcon As Double, vmax As Long, vmobno As String, gpromax As String, gromax As Long, gad As String, balamt As Double, bst As String, remstr As String, grt As Double, roff As Double
        Dim vchksix As String = ""
        Dim js As New ADODB.Recordset
        Dim n As String, gst As String, vt As String, dt As String, fr As String, gstno As String, slc(4) As Double, slc1(4) As Double, gstamt, exgamt, saletot, vatamt, tcess, rate As Double, exgcalcamt, cstcalcamt, chargeamt As Double
        Dim nc As String, rep As Integer, rno As Integer, corgname As String, nstr As String, cstno As String, pestr As String, repstr As String, sql As String
        Dim ibn As String, snm As String, cship As String, gsno As String, gsamt As Double, gsper As Double, ogsamt As Double, gmg As String, gby As String
        Dim adt1 As Date, adt2 As Date, adt3 As Date, adt4 As Date
        Dim odebitj As New ADODB.Recordset, opagentt As New ADODB.Recordset, xsubamt As Double, xadd As Double, xrtamt As Double
        Dim prob As New ADODB.Recordset, transferobps As New Recordset, xrtdes As Double
        Dim flagchq As Boolean = False, debval As Double = 0, custid As String = ""
        Dim cstax As Double, tamt As Double
        Dim bsalevatamt As Double = 0, bsalets As Double = 0, graws As Double = 0.0


        Dim pamt As Double = 0.0, salts As Double = 0.0
        Dim qc As String = ""

        Dim pdiscount As Double
        Dim dtxpag99 As New Recordset, dtxprt99 As New Recordset
        Dim rsagent, rsagent1 As Recordset, su7 As Double = 0.0, dK1 As Double, dk2 As Double
        Dim xnewfrtamt As Double, fcess As Double, xdramt As Double, xcramt As Double
        pdiscount = 0.0
        openbal = 0 : cramt = 0 : dramt = 0 : slced = 0 : phyiw = 0 : ploss = 0.0 : sales = 0.0 : ramts = 0.0 : bslced = 0.0
        Dim xsaletot As Double, xprodwisedeductamt As Double, xpurtot As Double, xprodwisediscountamt As Double, xcgstamt As Double, xpurexciseamt As Double, xbilldisamt As Double, xprodwisechargeamt As Double, xprodwisededuct As Double, xdiscountamt As Double, xvatamt As Double, xgrossamt As Double, xrtgrossamt As Double
        Dim rsratemaster As Recordset
        xsaletot = 0.0 : xprodwisedeductamt = 0.0 : xpurtot = 0.0 : xdiscountamt = 0.0 : xvatamt = 0.0 : xgrossamt = 0.0 : xrtgrossamt = 0.0 : xprodwisediscountamt = 0 : xcgstamt = 0.0 : xpurexciseamt = 0.0 : xbilldisamt = 0.0 : xprodwisechargeamt = 0.0 : xprodwisededuct = 0.0
        Dim xMytablec415 As Recordset, rsc11000 As Recordset = Nothing, rsp333 As Recordset = Nothing

        If Not IsNothing(xMytablep333) Then
            ' The party recordset is cloned and the pcode filter is set on the clone, so the
            ' function works with the one matching party row through its own recordset object.
            rsp333 = Nothing : rsp333 = New Recordset : rsp333 = xMytablep333.Clone(LockTypeEnum.adLockUnspecified)
            rsp333.Filter = "pcode =" & acc
        Else
            ' Without a supplied recordset, the party row is fetched directly by code; the ORDER
            ' BY has no effect on a single-code match beyond ordering duplicates.
            msql = "select * from party where pcode=" & acc & " order by pname"
            rsp333 = Nothing : rsp333 = New Recordset

            rsp333.Open(msql, gcndc, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
        End If

        If Not IsNothing(xMytablec11000) Then
            ' The company recordset is used only for its current row's yearfrom, which marks the
            ' first day of the period summed below.
            rsc11000 = Nothing : rsc11000 = New Recordset : rsc11000 = xMytablec11000.Clone(LockTypeEnum.adLockUnspecified)
        Else
            msql = "select * from company"
            rsc11000 = Nothing : rsc11000 = New Recordset

            rsc11000.Open(msql, gcndc, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
        End If

        ' An unknown party code leaves through Exit Function before any return value is assigned,
        ' so the caller receives Nothing instead of a number.
        If rsp333.RecordCount <= 0 Then
            Exit Function
        End If
        mact = rsp333.Fields("accounttype").Value

        ' Totals run up to the day before cdtt, so the result is the opening balance at the start
        ' of cdtt, and transactions dated cdtt itself are not counted. Access BETWEEN includes
        ' both bounds, so yearfrom and cdtt minus one day are both inside the range.
        mcdtt = cdtt.AddDays(-1)


        mgod = CDate(rsc11000.Fields("yearfrom").Value)
        ' The opening balance is debit minus credit. A party with a 1500 debit opening and a 400
        ' credit opening starts at 1100.
        bslced = rsp333.Fields("dropening").Value - rsp333.Fields("cropening").Value
        ' For party code 4, the value of opening stock is added to the opening balance: quantity
        ' plus free quantity, times purchase rate, over all stock rows.
        If acc = 4 Then
            js2 = Nothing : js2 = New Recordset
            js2.Open("Select sum((quantity+quantityfree) *purchaserate) As ss2 from prodstockopening ", gcndc, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
            If IsNumeric(js2.Fields("ss2").Value) Then
                ' IsNumeric skips a null sum when no stock rows exist. Format rounds to two
                ' decimals as text, which is converted back to Double on assignment; the same
                ' pattern repeats for every total below.
                bslced += Format(js2.Fields("ss2").Value, "#########0.00")
            End If
        End If
        ' When the year start falls on or after cdtt there is no earlier period to sum, so only
        ' the opening figure is returned.
        If mgod >= cdtt Then
            sropd = bslced
            MRV_ReturnBalance = sropd
        Else

            ' Account types 1 and 2 bring in this party's own document totals. Sales, transfers
            ' out and debit notes go on the debit side; purchases, transfers in and credit notes
            ' go on the credit side (see the final sum).
            If rsp333.Fields("accounttype").Value = 1 Or rsp333.Fields("accounttype").Value = 2 Then

                If showsale = 1 Then
                    slhistt = Nothing : slhistt = New Recordset
                    ' Each date literal is built by cutting the date's text form. A string laid
                    ' out as dd/mm/yyyy becomes #mm-dd-yyyy# for Access, so this requires the
                    ' system short date to be day-first with two-digit day and month and a
                    ' four-digit year.
                    slhistt.Open("Select sum(sale.gross) As billtot from sale where invdate between #" & Mid(mgod, 4, 2) & "-" & Mid(mgod, 1, 2) & "-" & Mid(mgod, 7, 4) & "# And #" & Mid(mcdtt, 4, 2) & "-" & Mid(mcdtt, 1, 2) & "-" & Mid(mcdtt, 7, 4) & "# And pcode = " & LTrim(Str(acc)), gcndc, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
                Else
                    ' When showsale is not 1, the query selects a constant zero instead of
                    ' summing, so sales drop out of the balance. The code-3 branch further down
                    ' tests showsale = 0 instead, so a value such as 2 includes sales there but
                    ' excludes them here.
                    slhistt = Nothing : slhistt = New Recordset
                    slhistt.Open("Select 0 As billtot from sale where invno='0' and pcode = " & LTrim(Str(acc)), gcndc, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
                End If

                ' Only transfers out flagged postinginaccount enter the ledger. When showtout is
                ' not 1, their contribution is a constant zero.
                If showtout = 1 Then
                    transferouthist = Nothing : transferouthist = New Recordset
                    transferouthist.Open("select sum(transferout.gross) as billtot from transferout where invdate between #" & Mid(mgod, 4, 2) & "-" & Mid(mgod, 1, 2) & "-" & Mid(mgod, 7, 4) & "# and #" & Mid(mcdtt, 4, 2) & "-" & Mid(mcdtt, 1, 2) & "-" & Mid(mcdtt, 7, 4) & "# and postinginaccount = true and pcode = " & LTrim(Str(acc)), gcndc, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)

                Else
                    transferouthist = Nothing : transferouthist = New Recordset
                    transferouthist.Open("select 0 as billtot from transferout where invno='0'  and postinginaccount = true and pcode = " & LTrim(Str(acc)), gcndc, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
                End If


                ' These recordset variables get fresh objects before use, so nothing from an
                ' earlier open state carries into the queries below.
                prhist = Nothing : prhist = New Recordset
                sreturnhist = Nothing : sreturnhist = New Recordset
                cthist = Nothing : cthist = New Recordset
                If crb.State = 1 Then crb.Close()
                '************* AUDIT QUERY CHANGES
                prhist.Open("select sum(purchase.invamt) as purtot from purchase where sdate between #" & Mid(mgod, 4, 2) & "-" & Mid(mgod, 1, 2) & "-" & Mid(mgod, 7, 4) & "# and #" & Mid(mcdtt, 4, 2) & "-" & Mid(mcdtt, 1, 2) & "-" & Mid(mcdtt, 7, 4) & "# and pcode = " & LTrim(Str(acc)), gcndc, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
                ' Purchases and transfers in are summed from invamt by sdate. Only transfers in
                ' flagged postinginaccount are counted, while purchases carry no posting filter.
                sreturnhist.Open("select sum(transferin.invamt) as purtot from transferin where sdate between #" & Mid(mgod, 4, 2) & "-" & Mid(mgod, 1, 2) & "-" & Mid(mgod, 7, 4) & "# and #" & Mid(mcdtt, 4, 2) & "-" & Mid(mcdtt, 1, 2) & "-" & Mid(mcdtt, 7, 4) & "# and postinginaccount = true and pcode = " & LTrim(Str(acc)), gcndc, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
                ' Credit and debit notes are both filtered on creditdate and counted only when
                ' posted to accounts.
                creditnote.Open("select sum(credit.gross) as purtot from credit where creditdate between #" & Mid(mgod, 4, 2) & "-" & Mid(mgod, 1, 2) & "-" & Mid(mgod, 7, 4) & "# and #" & Mid(mcdtt, 4, 2) & "-" & Mid(mcdtt, 1, 2) & "-" & Mid(mcdtt, 7, 4) & "# and pcode = " & LTrim(Str(acc)) & " and postinginaccount = true", gcndc, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
                debitnote.Open("select sum(debit.gross) as purtot from debit where creditdate between #" & Mid(mgod, 4, 2) & "-" & Mid(mgod, 1, 2) & "-" & Mid(mgod, 7, 4) & "# and #" & Mid(mcdtt, 4, 2) & "-" & Mid(mcdtt, 1, 2) & "-" & Mid(mcdtt, 7, 4) & "# and postinginaccount = true and pcode = " & LTrim(Str(acc)), gcndc, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)

                ' Each null sum, meaning no matching rows, becomes zero. bsalets takes sales,
                ' xprodwisechargeamt takes credit notes, graws takes debit notes, bsalevatamt
                ' takes transfers out, xrtgrossamt takes purchases and xbilldisamt takes transfers
                ' in.
                If IsDBNull(slhistt.Fields("billtot").Value) Then
                    bsalets = 0.0
                Else
                    bsalets = Format(slhistt.Fields("billtot").Value, "#########0.00")
                End If
                If IsDBNull(creditnote.Fields("purtot").Value) Then
                    xprodwisechargeamt = 0.0
                Else
                    xprodwisechargeamt = Format(creditnote.Fields("purtot").Value, "#########0.00")
                End If

                If IsDBNull(debitnote.Fields("purtot").Value) Then
                    graws = 0.0
                Else
                    graws = Format(debitnote.Fields("purtot").Value, "#########0.00")
                End If
                If IsDBNull(transferouthist.Fields("billtot").Value) Then
                    bsalevatamt = 0.0
                Else
                    bsalevatamt = Format(transferouthist.Fields("billtot").Value, "#########0.00")
                End If
                If IsDBNull(prhist.Fields("purtot").Value) Then
                    xrtgrossamt = 0.0
                Else
                    xrtgrossamt = Format(prhist.Fields("purtot").Value, "#########0.00")
                End If
                If IsDBNull(sreturnhist.Fields("purtot").Value) Then
                    xbilldisamt = 0.0
                Else
                    xbilldisamt = Format(sreturnhist.Fields("purtot").Value, "#########0.00")
                End If

            End If


            ' Cleared so that only the branch chosen for acc below can make these company-wide
            ' figures non-zero. gsamt, xsubamt and xrtamt are not reset and keep their default
            ' zero unless their own branch sets them.
            xcgstamt = 0 : xpurtot = 0
            ' Code 2 takes purchase and posted transfer-in totals across all parties, with no
            ' pcode filter. Each total is goods value plus excise and kot amounts, less product
            ' discount, and both land on the debit side.
            If acc = 2 Then

                slhistt = Nothing : slhistt = New Recordset
                '*************** AUDIT QUERY CHANGES
                slhistt.Open("select sum(purchase.total+purchase.exciseamt+purchase.kotamt-purchase.proddis) as puractot from purchase where sdate between #" & Mid(mgod, 4, 2) & "-" & Mid(mgod, 1, 2) & "-" & Mid(mgod, 7, 4) & "# and #" & Mid(mcdtt, 4, 2) & "-" & Mid(mcdtt, 1, 2) & "-" & Mid(mcdtt, 7, 4) & "#", gcndc, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
                ' The purchase figure goes to xcgstamt and the transfer-in figure to gsamt; a null
                ' sum leaves the variable at zero.
                If Not IsDBNull(slhistt.Fields("puractot").Value) Then xcgstamt = Format(slhistt.Fields("puractot").Value, "#########0.00")

                '**************** AUDIT QUERY UPGRADATION
                slhistt = Nothing : slhistt = New Recordset
                slhistt.Open("select sum(transferin.total+transferin.exciseamt+transferin.kotamt-transferin.proddis) as puractot from transferin where sdate between #" & Mid(mgod, 4, 2) & "-" & Mid(mgod, 1, 2) & "-" & Mid(mgod, 7, 4) & "# and #" & Mid(mcdtt, 4, 2) & "-" & Mid(mcdtt, 1, 2) & "-" & Mid(mcdtt, 7, 4) & "# and postinginaccount = true ", gcndc, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
                If Not IsDBNull(slhistt.Fields("puractot").Value) Then gsamt = Format(slhistt.Fields("puractot").Value, "#########0.00")

            ElseIf acc = 6 Then
                odebitj = Nothing : odebitj = New Recordset

                ' Code 6 first sums posted debit notes, net of discount, across all parties into
                ' xrtamt.
                odebitj.Open("select sum(debit.amount-debit.lessdiscount) as puractot from debit where creditdate between #" & Mid(mgod, 4, 2) & "-" & Mid(mgod, 1, 2) & "-" & Mid(mgod, 7, 4) & "# and #" & Mid(mcdtt, 4, 2) & "-" & Mid(mcdtt, 1, 2) & "-" & Mid(mcdtt, 7, 4) & "# and postinginaccount = true ", gcndc, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
                If Not IsDBNull(odebitj.Fields("puractot").Value) Then xrtamt = Format(odebitj.Fields("puractot").Value, "#########0.00")
                odebitj = Nothing : odebitj = New Recordset
                ' The purchase otheradj sum then replaces that figure whenever it is not null, and
                ' is forced non-negative. A sum of -250.5 is stored as 250.50, and xrtamt ends on
                ' the credit side either way.
                odebitj.Open("select sum(purchase.otheradj) as puractot from purchase where sdate between #" & Mid(mgod, 4, 2) & "-" & Mid(mgod, 1, 2) & "-" & Mid(mgod, 7, 4) & "# and #" & Mid(mcdtt, 4, 2) & "-" & Mid(mcdtt, 1, 2) & "-" & Mid(mcdtt, 7, 4) & "# ", gcndc, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
                If Not IsDBNull(odebitj.Fields("puractot").Value) Then
                    If odebitj.Fields("puractot").Value > 0 Then
                        xrtamt = Format(odebitj.Fields("puractot").Value, "#########0.00")
                    Else
                        xrtamt = Format(odebitj.Fields("puractot").Value * -1, "#########0.00")
                    End If

                End If


            ElseIf acc = 7 Then

                opagentt = Nothing : opagentt = New Recordset
                ' Code 7 sums posted credit notes, net of discount, across all parties into
                ' xsubamt, which is added on the debit side.
                opagentt.Open("select sum(credit.amount - credit.lessdiscount) as saleactot from credit where creditdate between #" & Mid(mgod, 4, 2) & "-" & Mid(mgod, 1, 2) & "-" & Mid(mgod, 7, 4) & "# and #" & Mid(mcdtt, 4, 2) & "-" & Mid(mcdtt, 1, 2) & "-" & Mid(mcdtt, 7, 4) & "# and postinginaccount = true", gcndc, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
                If Not IsDBNull(opagentt.Fields("saleactot").Value) Then xsubamt = Format(opagentt.Fields("saleactot").Value, "#########0.00")
            ElseIf acc = 3 Then
                ' Code 3 sums the sales value net of product-wise discount across all parties into
                ' xpurtot, a credit-side figure. showsale = 0 swaps in a query that selects zero
                ' instead.
                If showsale = 0 Then
                    prob = Nothing : prob = New Recordset
                    prob.Open("select 0 as saleactot from sale where invdate between #" & Mid(mgod, 4, 2) & "-" & Mid(mgod, 1, 2) & "-" & Mid(mgod, 7, 4) & "# and #" & Mid(mcdtt, 4, 2) & "-" & Mid(mcdtt, 1, 2) & "-" & Mid(mcdtt, 7, 4) & "#", gcndc, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
                Else
                    prob = Nothing : prob = New Recordset
                    prob.Open("select sum(sale.total-sale.prodwisediscount) as saleactot from sale where invdate between #" & Mid(mgod, 4, 2) & "-" & Mid(mgod, 1, 2) & "-" & Mid(mgod, 7, 4) & "# and #" & Mid(mcdtt, 4, 2) & "-" & Mid(mcdtt, 1, 2) & "-" & Mid(mcdtt, 7, 4) & "#", gcndc, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
                End If

                If Not IsDBNull(prob.Fields("saleactot").Value) Then xpurtot = Format(prob.Fields("saleactot").Value, "#########0.00")

                ' Posted transfers out, net of product-wise discount, go to ploss, also on the
                ' credit side. showtout = 0 gives zero instead.
                If showtout = 0 Then
                    transferobps = Nothing : transferobps = New Recordset
                    transferobps.Open("select 0 as saleactot from transferout where invdate between #" & Mid(mgod, 4, 2) & "-" & Mid(mgod, 1, 2) & "-" & Mid(mgod, 7, 4) & "# and #" & Mid(mcdtt, 4, 2) & "-" & Mid(mcdtt, 1, 2) & "-" & Mid(mcdtt, 7, 4) & "# and postinginaccount = true ", gcndc, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
                Else
                    transferobps = Nothing : transferobps = New Recordset
                    transferobps.Open("select sum(transferout.total-prodwisediscount) as saleactot from transferout where invdate between #" & Mid(mgod, 4, 2) & "-" & Mid(mgod, 1, 2) & "-" & Mid(mgod, 7, 4) & "# and #" & Mid(mcdtt, 4, 2) & "-" & Mid(mcdtt, 1, 2) & "-" & Mid(mcdtt, 7, 4) & "# and postinginaccount = true ", gcndc, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
                End If

                If Not IsDBNull(transferobps.Fields("saleactot").Value) Then ploss = Format(transferobps.Fields("saleactot").Value, "#########0.00")
            End If

            Dim cmd1 As New ADODB.Recordset
            Dim porno1, porno2 As Object
            ' Each exclusion list is seeded with '0' so the NOT IN clauses below are never empty,
            ' which keeps the SQL valid when no adjustment rows exist. Because of the seed, the
            ' empty-string branches in the loops are not reached.
            porno1 = "'0'" : porno2 = "'0'"

            cmd1 = Nothing : cmd1 = New ADODB.Recordset
            ' Collects the fromno entry numbers of adjustments made against transfers out that are
            ' not posted to accounts; the UNION also contributes a literal 0 row. The query runs
            ' on pms.G_Con, not on the connection opened from constring.
            msql = "SELECT 0  AS FROMNO FROM ADJUSTVALUE UNION SELECT adjustvalue.fromno " _
                           & "FROM adjustvalue LEFT JOIN transferout ON transferout.invno=adjustvalue.tono WHERE " _
                           & "transferout.postinginaccount=false and UCASE(adjustvalue.totype)='TRANSFEROUT'"


            cmd1.Open(msql, pms.G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
            ' Each fromno is wrapped in quotes with any embedded single quote doubled. Rows 0, 5
            ' and 12 would turn the list into '0','0','5','12', in whatever order the query
            ' returns them.
            If cmd1.RecordCount > 0 Then cmd1.MoveFirst()
            While Not cmd1.EOF
                If porno1 = "" Then
                    porno1 = "'" & Replace(cmd1.Fields("FROMNO").Value & "", "'", "''") & "'"
                Else
                    porno1 = porno1 & ",'" & Replace(cmd1.Fields("FROMNO").Value & "", "'", "''") & "'"
                End If

                cmd1.MoveNext()

            End While
            cmd1 = Nothing : cmd1 = New ADODB.Recordset

            ' Builds the same kind of list for adjustments against transfers in that are not
            ' posted; it is applied to voucher lines below.
            msql = " SELECT 0  AS FROMNO FROM ADJUSTVALUE UNION SELECT adjustvalue.fromno " _
                       & "FROM adjustvalue LEFT JOIN TRANSFERIN ON TRANSFERIN.invno=adjustvalue.tono WHERE " _
                       & "TRANSFERIN.postinginaccount=false and UCASE(adjustvalue.totype)='TRANSFERIN'"


            cmd1.Open(msql, pms.G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
            If cmd1.RecordCount > 0 Then cmd1.MoveFirst()
            While Not cmd1.EOF
                If porno2 = "" Then
                    porno2 = "'" & Replace(cmd1.Fields("FROMNO").Value & "", "'", "''") & "'"
                Else
                    porno2 = porno2 & ",'" & Replace(cmd1.Fields("FROMNO").Value & "", "'", "''") & "'"
                End If

                cmd1.MoveNext()

            End While


            ' Money detail lines for this party in the period, excluding the entry numbers listed
            ' above. Credit amounts lower the balance and debit amounts raise it.
            rectt.Open("select sum(moneydetail.cramount) as mfromtot from moneydetail left join [money] on moneydetail.mno = [money].mno where ([money].mdate between #" & Mid(mgod, 4, 2) & "-" & Mid(mgod, 1, 2) & "-" & Mid(mgod, 7, 4) & "# and #" & Mid(mcdtt, 4, 2) & "-" & Mid(mcdtt, 1, 2) & "-" & Mid(mcdtt, 7, 4) & "#) and moneydetail.mno not in(" & porno1 & ") and moneydetail.pcode = " & LTrim(Str(acc)), gcndc, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
            payt.Open("select sum(moneydetail.dramount) as mtotot from moneydetail left join [money] on moneydetail.mno = [money].mno  where ([money].mdate between #" & Mid(mgod, 4, 2) & "-" & Mid(mgod, 1, 2) & "-" & Mid(mgod, 7, 4) & "# and #" & Mid(mcdtt, 4, 2) & "-" & Mid(mcdtt, 1, 2) & "-" & Mid(mcdtt, 7, 4) & "#)and moneydetail.mno not in(" & porno1 & ") and moneydetail.pcode = " & LTrim(Str(acc)), gcndc, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
            ' Voucher lines are filtered by the transfer-in exclusion list. The journal, footer
            ' and mjournal lines that follow have no adjustment filter, and footer details carry
            ' their own mdate, so no header join is needed there.
            rectv.Open("select sum(voucherdetail.cramount) as vfromtot from voucherdetail left join voucher on voucherdetail.mno = voucher.mno where (voucher.mdate between #" & Mid(mgod, 4, 2) & "-" & Mid(mgod, 1, 2) & "-" & Mid(mgod, 7, 4) & "# and #" & Mid(mcdtt, 4, 2) & "-" & Mid(mcdtt, 1, 2) & "-" & Mid(mcdtt, 7, 4) & "#)AND VOUCHERDETAIL.MNO NOT IN (" & porno2 & ") and voucherdetail.pcode = " & LTrim(Str(acc)), gcndc, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
            payv.Open("select sum(voucherdetail.dramount) as vtotot from voucherdetail left join voucher on voucherdetail.mno = voucher.mno where (voucher.mdate between #" & Mid(mgod, 4, 2) & "-" & Mid(mgod, 1, 2) & "-" & Mid(mgod, 7, 4) & "# and #" & Mid(mcdtt, 4, 2) & "-" & Mid(mcdtt, 1, 2) & "-" & Mid(mcdtt, 7, 4) & "#) AND VOUCHERDETAIL.MNO NOT IN (" & porno2 & ") and voucherdetail.pcode = " & LTrim(Str(acc)), gcndc, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)

            rectj.Open("select sum(journaldetail.cramount) as vfromtot from journaldetail left join journal on journaldetail.mno = journal.mno where (journal.mdate between #" & Mid(mgod, 4, 2) & "-" & Mid(mgod, 1, 2) & "-" & Mid(mgod, 7, 4) & "# and #" & Mid(mcdtt, 4, 2) & "-" & Mid(mcdtt, 1, 2) & "-" & Mid(mcdtt, 7, 4) & "#) and journaldetail.pcode = " & LTrim(Str(acc)), gcndc, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
            payj.Open("select sum(journaldetail.dramount) as vtotot from journaldetail left join journal on journaldetail.mno = journal.mno where (journal.mdate between #" & Mid(mgod, 4, 2) & "-" & Mid(mgod, 1, 2) & "-" & Mid(mgod, 7, 4) & "# and #" & Mid(mcdtt, 4, 2) & "-" & Mid(mcdtt, 1, 2) & "-" & Mid(mcdtt, 7, 4) & "#) and journaldetail.pcode = " & LTrim(Str(acc)), gcndc, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
            rectfj.Open("select sum(footerdetail.cramount) as vfromtot from footerdetail where (mdate between #" & Mid(mgod, 4, 2) & "-" & Mid(mgod, 1, 2) & "-" & Mid(mgod, 7, 4) & "# and #" & Mid(mcdtt, 4, 2) & "-" & Mid(mcdtt, 1, 2) & "-" & Mid(mcdtt, 7, 4) & "#) and footerdetail.pcode = " & LTrim(Str(acc)), gcndc, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
            payfj.Open("select sum(footerdetail.dramount) as vtotot from footerdetail where (mdate between #" & Mid(mgod, 4, 2) & "-" & Mid(mgod, 1, 2) & "-" & Mid(mgod, 7, 4) & "# and #" & Mid(mcdtt, 4, 2) & "-" & Mid(mcdtt, 1, 2) & "-" & Mid(mcdtt, 7, 4) & "#) and footerdetail.pcode = " & LTrim(Str(acc)), gcndc, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)


            '******** AUDIT QUERY UPGRADTION ********

            rectm.Open("select sum(mjournaldetail.cramount) as vfromtot from mjournaldetail left join mjournal on mjournaldetail.mno = mjournal.mno where (mjournal.mdate between #" & Mid(mgod, 4, 2) & "-" & Mid(mgod, 1, 2) & "-" & Mid(mgod, 7, 4) & "# and #" & Mid(mcdtt, 4, 2) & "-" & Mid(mcdtt, 1, 2) & "-" & Mid(mcdtt, 7, 4) & "#) and mjournaldetail.pcode = " & LTrim(Str(acc)), gcndc, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
            ' The ten detail sums are read next. xadd takes money credits and rate takes money
            ' debits; xrtdes and xdiscountamt take voucher credits and debits; xnewfrtamt and
            ' xvatamt take journal credits and debits; cstax and fcess take footer credits and
            ' debits; xdramt and xcramt take mjournal credits and debits.
            paym.Open("select sum(mjournaldetail.dramount) as vtotot from mjournaldetail left join mjournal on mjournaldetail.mno = mjournal.mno where (mjournal.mdate between #" & Mid(mgod, 4, 2) & "-" & Mid(mgod, 1, 2) & "-" & Mid(mgod, 7, 4) & "# and #" & Mid(mcdtt, 4, 2) & "-" & Mid(mcdtt, 1, 2) & "-" & Mid(mcdtt, 7, 4) & "#) and mjournaldetail.pcode = " & LTrim(Str(acc)), gcndc, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
            '**************************************
            If IsDBNull(rectt.Fields("mfromtot").Value) Then
                ' A null sum, which occurs when the party has no lines of that kind in the period,
                ' becomes zero so the final arithmetic never meets DBNull.
                xadd = 0.0
            Else
                xadd = Format(rectt.Fields("mfromtot").Value, "#########0.00")
            End If
            If IsDBNull(rectv.Fields("vfromtot").Value) Then
                xrtdes = 0.0
            Else
                xrtdes = Format(rectv.Fields("vfromtot").Value, "#########0.00")
            End If
            If IsDBNull(payt.Fields("mtotot").Value) Then
                rate = 0.0
            Else
                rate = Format(payt.Fields("mtotot").Value, "#########0.00")
            End If
            If IsDBNull(payv.Fields("vtotot").Value) Then
                xdiscountamt = 0.0
            Else
                xdiscountamt = Format(payv.Fields("vtotot").Value, "#########0.00")
            End If
            If IsDBNull(rectj.Fields("vfromtot").Value) Then
                xnewfrtamt = 0.0
            Else
                xnewfrtamt = Format(rectj.Fields("vfromtot").Value, "#########0.00")
            End If
            If IsDBNull(payj.Fields("vtotot").Value) Then
                xvatamt = 0.0
            Else
                xvatamt = Format(payj.Fields("vtotot").Value, "#########0.00")
            End If
            If IsDBNull(rectfj.Fields("vfromtot").Value) Then
                cstax = 0.0
            Else
                cstax = Format(rectfj.Fields("vfromtot").Value, "#########0.00")
            End If
            If IsDBNull(payfj.Fields("vtotot").Value) Then
                fcess = 0.0
            Else
                fcess = Format(payfj.Fields("vtotot").Value, "##########0.00")
            End If
            If IsDBNull(rectm.Fields("vfromtot").Value) Then
                xdramt = 0.0
            Else
                xdramt = Format(rectm.Fields("vfromtot").Value, "#########0.00")
            End If
            If IsDBNull(paym.Fields("vtotot").Value) Then
                xcramt = 0.0
            Else
                xcramt = Format(paym.Fields("vtotot").Value, "##########0.00")
            End If
            ' The balance is the opening figure plus every debit-side total, minus every
            ' credit-side total. For example, an opening of 1100 with sales of 500, money debits
            ' of 200, money credits of 300 and credit notes of 100 gives 1100 + 500 + 200 - (300 +
            ' 100) = 1400, a net debit.
            sropd = Val(rate) + Val(xdiscountamt) + Val(xvatamt) + Val(fcess) + Val(xcramt) + Val(bsalets) + Val(bsalevatamt) + Val(bslced) _
                                       + Val(graws) + Val(xcgstamt) + Val(gsamt) + Val(xsubamt) _
                                       - (Val(xadd) + Val(xrtdes) + Val(xnewfrtamt) + Val(cstax) + Val(xdramt) + Val(xrtgrossamt) + Val(xbilldisamt) + Val(ploss) + Val(xpurtot) + Val(xprodwisechargeamt) + Val(xrtamt))


            ' Each recordset is closed only when its State is 1 (open) and is then released.
            ' Recordsets whose query never ran are just released.
            If Not IsNothing(rectt) Then
                If rectt.State = 1 Then rectt.Close()
                rectt = Nothing
            End If
            If Not IsNothing(payt) Then
                If payt.State = 1 Then payt.Close()
                payt = Nothing
            End If
            If Not IsNothing(rectv) Then
                If rectv.State = 1 Then rectv.Close()
                rectv = Nothing
            End If
            If Not IsNothing(payv) Then
                If payv.State = 1 Then payv.Close()
                payv = Nothing
            End If
            If Not IsNothing(rectj) Then
                If rectj.State = 1 Then rectj.Close()
                rectj = Nothing
            End If
            If Not IsNothing(payj) Then
                If payj.State = 1 Then payj.Close()
                payj = Nothing
            End If
            If Not IsNothing(rectfj) Then
                If rectfj.State = 1 Then rectfj.Close()
                rectfj = Nothing
            End If
            If Not IsNothing(payfj) Then
                If payfj.State = 1 Then payfj.Close()
                payfj = Nothing
            End If
            If Not IsNothing(rectm) Then
                If rectm.State = 1 Then rectm.Close()
                rectm = Nothing
            End If
            If Not IsNothing(paym) Then
                If paym.State = 1 Then paym.Close()
                paym = Nothing
            End If
            If Not IsNothing(prhist) Then
                If prhist.State = 1 Then prhist.Close()
                prhist = Nothing
            End If
            If Not IsNothing(sreturnhist) Then
                If sreturnhist.State = 1 Then sreturnhist.Close()
                sreturnhist = Nothing
            End If
            If Not IsNothing(transferouthist) Then
                If transferouthist.State = 1 Then transferouthist.Close()
                transferouthist = Nothing
            End If
            If Not IsNothing(slhistt) Then
                If slhistt.State = 1 Then slhistt.Close()
                slhistt = Nothing
            End If
            If Not IsNothing(prob) Then
                If prob.State = 1 Then prob.Close()
                prob = Nothing
            End If
            If Not IsNothing(transferobps) Then
                If transferobps.State = 1 Then transferobps.Close()
                transferobps = Nothing
            End If
            If Not IsNothing(opagentt) Then
                If opagentt.State = 1 Then opagentt.Close()
                opagentt = Nothing
            End If
            If Not IsNothing(odebitj) Then
                If odebitj.State = 1 Then odebitj.Close()
                odebitj = Nothing
            End If
            If Not IsNothing(cthist) Then
                If cthist.State = 1 Then cthist.Close()
                cthist = Nothing
            End If
            If Not IsNothing(creditnote) Then
                If creditnote.State = 1 Then creditnote.Close()
                creditnote = Nothing
            End If
            If Not IsNothing(debitnote) Then
                If debitnote.State = 1 Then debitnote.Close()
                debitnote = Nothing
            End If
            If Not IsNothing(dthist) Then
                If dthist.State = 1 Then dthist.Close()
                dthist = Nothing
            End If
            If Not IsNothing(cthist) Then
                If cthist.State = 1 Then cthist.Close()
                cthist = Nothing
            End If
            If Not IsNothing(js2) Then
                If js2.State = 1 Then js2.Close()
                js2 = Nothing
            End If
            If Not IsNothing(js3) Then
                If js3.State = 1 Then js3.Close()
                js3 = Nothing
            End If
            If Not IsNothing(crb) Then
                If crb.State = 1 Then crb.Close()
            End If

            If Not IsNothing(drb) Then
                If drb.State = 1 Then drb.Close()
                drb = Nothing
            End If
            If Not IsNothing(drate) Then
                If drate.State = 1 Then drate.Close()
                drate = Nothing
            End If
            ' These are the local party and company recordsets, either queried or cloned at the
            ' start, and they are closed like the rest.
            If Not IsNothing(rsc11000) Then
                If rsc11000.State = 1 Then rsc11000.Close()
                rsc11000 = Nothing
            End If
            If Not IsNothing(rsp333) Then
                If rsp333.State = 1 Then rsp333.Close()
                rsp333 = Nothing
            End If


            ' The connection is closed only after every recordset opened on it, and the variable
            ' is released whether or not it was open.
            If Not IsNothing(gcndc) Then

                If gcndc.State = 1 Then
                    gcndc.Close()
                    gcndc = Nothing
                Else
                    gcndc = Nothing
                End If
            End If

            ' Assigning to the function name sets the return value, so the Double in sropd comes
            ' back to the caller as the Object result.
            MRV_ReturnBalance = sropd

        End If
    End Function

End Module
