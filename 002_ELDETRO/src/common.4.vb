' Computes a party account's debit and credit totals up to the day before a given date, summing
' postings from the start of the company's financial year. It returns the two totals joined by the
' marker "|PMS|". ReturnBalance_Closing reads the company and party rows and starts from the
' party's opening debit minus its opening credit. It then adds trading figures by account type
' (sales, transfers, purchases, debit and credit notes) and, for account codes 2, 3, 4, 6 and 7,
' extra totals taken over all parties. A found account then gets its debit and credit amounts from
' the money, voucher, journal, footer and mjournal detail tables. All queries run on the shared
' connection G_Con as Access-style SQL with #month-day-year# date literals.
Partial Module common
    ''' <summary>
    ''' acc is the party code (pcode), and cdtt is the cutoff date, which is not itself counted. The
    ''' party branch includes sales and transfers out when showsale and showtout equal 1, but the
    ''' account-3 branch leaves them out only when they equal 0. So a value such as 2 includes them
    ''' for account 3 and excludes them for a party account. If no party row matches acc, the result
    ''' is never assigned and the function returns Nothing.
    ''' </summary>
    Public Function ReturnBalance_Closing(ByVal acc As Integer, ByVal cdtt As Date, Optional ByVal showsale As Object = 1, Optional ByVal showtout As Object = 1) As Object
        ' Any runtime error, such as a failed query or reading a field of an empty recordset, is
        ' skipped and execution continues at the next statement. A failing total therefore leaves
        ' its variable at its earlier value, usually 0.
        On Error Resume Next
        Dim sql As String = String.Empty
        Dim baltype As Integer
        Dim driid As Double = 0
        Dim seid As Double = 0
        Dim mfid As Double = 0
        Dim openamt As Double = 0
        Dim doamt As Double = 0
        Dim achamt As Double = 0
        Dim dochamt As Double = 0
        Dim billtot As Double = 0
        Dim puractot As Double = 0
        Dim debitot As Double = 0
        Dim credittot As Double = 0
        Dim transferin As Double = 0
        Dim transferout As Double = 0
        Dim dbtot As Double = 0
        Dim acsdate As Date
        Dim acedate As Date
        Dim ag As Double = 0
        Dim openticked As Double
        Dim donew As Double = 0
        Dim dis1 As Double
        Dim dis2 As Double
        Dim at1 As Double
        Dim at2 As Double
        Dim closingbalance As Double
        Dim adj1 As Double
        Dim adj2 As Double
        Dim expen As Double = 0
        Dim adj3 As Double = 0
        Dim adj4 As Double
        Dim adj5 As Double
        Dim rsdt As New ADODB.Recordset
        Dim rsdt1 As New ADODB.Recordset
        Dim rsdt2 As New ADODB.Recordset
        Dim rspur1 As New ADODB.Recordset
        Dim rspur2 As New ADODB.Recordset
        Dim rspur As New ADODB.Recordset
        Dim rsdt3 As New ADODB.Recordset
        Dim rst As New ADODB.Recordset
        Dim rst2 As New ADODB.Recordset
        Dim rstot As New ADODB.Recordset
        Dim rscr As New ADODB.Recordset
        Dim rssl As New ADODB.Recordset
        Dim rsc As New ADODB.Recordset
        Dim rsm As New ADODB.Recordset
        Dim rspl As New ADODB.Recordset
        Dim rspln As New ADODB.Recordset
        Dim rsjl As New ADODB.Recordset
        Dim rsjln As New ADODB.Recordset
        Dim rsfl As New ADODB.Recordset
        Dim rsfln As New ADODB.Recordset
        Dim rsml As New ADODB.Recordset
        Dim rsmln As New ADODB.Recordset
        Dim rs As New ADODB.Recordset
        Dim rss As New ADODB.Recordset
        Dim rscn As New ADODB.Recordset
        Dim qrystr As String = String.Empty


        doamt = 0
        openamt = 0
        debitot = 0
        credittot = 0
        mfid = 0
        billtot = 0
        openticked = 0
        ' The first company row supplies yearfrom, the start of every date range below.
        sql = "select * from company"
        rs.Open(sql, G_Con, ADODB.CursorTypeEnum.adOpenStatic)
        ' acc is an Integer, so it is concatenated unquoted into the numeric pcode comparison here
        ' and in the queries below.
        sql = "select * from party where pcode=" & acc
        rsc.Open(sql, G_Con, ADODB.CursorTypeEnum.adOpenStatic)
        ' A static cursor gives an exact RecordCount; with no matching party everything below is
        ' skipped.
        If rsc.RecordCount > 0 Then
            baltype = rsc.Fields("accounttype").Value
            ' Ranges end the day before cdtt and BETWEEN is inclusive, so postings dated cdtt
            ' itself are left out and the totals describe the account as that day began.
            acedate = cdtt.AddDays(-1)
            acsdate = rs.Fields("yearfrom").Value
            ' Net opening balance with debit positive: dropening 500 and cropening 200 give 300.
            ' It is added to the debit side later, so a larger opening credit lowers that side and
            ' can make it negative.
            openticked = rsc.Fields("dropening").Value - rsc.Fields("cropening").Value
            Dim openstr As String = String.Empty
            Dim closestr As String = String.Empty
            Dim tb As String = String.Empty
            ' The raw opening columns as text, kept for the early return when no period has
            ' elapsed.
            openstr = rsc.Fields("dropening").Value
            closestr = rsc.Fields("cropening").Value
            ' tb joins the two values with the literal |PMS| marker, the same layout as the final
            ' result.
            tb = openstr & "|PMS|" & closestr
            ' Account code 4 also carries the value of opening stock, summed over all products
            ' regardless of party.
            If acc = 4 Then
                qrystr = ""
                ' Free quantity is valued at the purchase rate too: quantity 10, free 2 and rate 5
                ' contribute 60.
                qrystr = "Select sum((quantity+quantityfree) *purchaserate) As ss2 from prodstockopening "
                rsdt.Open(qrystr, G_Con, ADODB.CursorTypeEnum.adOpenStatic)
                If IsNumeric(rsdt.Fields("ss2").Value) = True Then
                    ' Format rounds to two decimals and returns text, which is converted back to
                    ' Double on assignment. Every sum below gets the same rounding: 1234.567
                    ' becomes 1234.57.
                    openticked += Format(rsdt.Fields("ss2").Value, "#########0.00")
                End If
            End If
            ' When cdtt is on or before the year start, no posting can fall in the range, so the
            ' unadjusted opening debit and credit are returned. The stock value from account 4 is
            ' not part of this tb, because tb was built before the stock value was added.
            If acsdate >= cdtt Then
                mfid = openticked
                ReturnBalance_Closing = tb
                Exit Function
            End If
            ' Account types 1 and 2 get per-party trading totals. Despite the variable names,
            ' sales, transfers out and debit notes go to the debit side, while purchases,
            ' transfers in and credit notes go to the credit side.
            If rsc.Fields("accounttype").Value = 1 Or rsc.Fields("accounttype").Value = 2 Then
                'Sale und Purchase Return
                If showsale = 1 Then
                    ' The recordset is closed if open (State 1) and replaced, because ADODB Open
                    ' fails on a recordset that is already open.
                    If rsdt1 IsNot Nothing Then
                        If rsdt1.State = 1 Then rsdt1.Close()
                        rsdt1 = Nothing
                    End If
                    rsdt1 = New ADODB.Recordset
                    qrystr = ""
                    ' The Date is turned into text by the current culture and cut by position,
                    ' assuming day at 1-2, month at 4-5 and year at 7-10. The parts are rearranged
                    ' into a #mm-dd-yyyy# literal, so a culture with another date layout produces
                    ' wrong bounds. Every query below repeats this pattern.
                    qrystr = "Select sum(sale.gross) As billtot from sale" & _
                         " where invdate between #" & Mid(acsdate, 4, 2) & "-" & Mid(acsdate, 1, 2) & "-" & Mid(acsdate, 7, 4) & "#" & _
                         " And #" & Mid(acedate, 4, 2) & "-" & Mid(acedate, 1, 2) & "-" & Mid(acedate, 7, 4) & "#" & _
                         " And pcode = " & LTrim(Str$(acc))
                    rsdt1.Open(qrystr, G_Con, ADODB.CursorTypeEnum.adOpenStatic)
                Else
                    If rsdt1 IsNot Nothing Then
                        If rsdt1.State = 1 Then rsdt1.Close()
                        rsdt1 = Nothing
                    End If
                    rsdt1 = New ADODB.Recordset
                    qrystr = ""
                    ' With showsale not equal to 1, a placeholder with the same billtot column is
                    ' opened so the reading code below works unchanged. It yields 0 or no rows, so
                    ' sales add nothing.
                    qrystr = "Select 0 As billtot from sale" & _
                         " where invno='0' and pcode = " & acc.ToString.Trim

                    rsdt1.Open(qrystr, G_Con, ADODB.CursorTypeEnum.adOpenStatic)
                End If
                'transfer out
                If showtout = 1 Then

                    If rsdt2 IsNot Nothing Then
                        If rsdt2.State = 1 Then rsdt2.Close()
                        rsdt2 = Nothing
                    End If
                    rsdt2 = New ADODB.Recordset
                    qrystr = ""
                    ' Only transfers flagged postinginaccount are counted; the sum becomes dbtot
                    ' on the debit side.
                    qrystr = "select sum(transferout.gross) as billtot from transferout" & _
                         " where invdate between #" & Mid(acsdate, 4, 2) & "-" & Mid(acsdate, 1, 2) & "-" & Mid(acsdate, 7, 4) & "#" & _
                         " and #" & Mid(acedate, 4, 2) & "-" & Mid(acedate, 1, 2) & "-" & Mid(acedate, 7, 4) & "#" & _
                         " and postinginaccount = true and pcode = " & acc.ToString.Trim
                    rsdt2.Open(qrystr, G_Con, ADODB.CursorTypeEnum.adOpenStatic)
                Else
                    If rsdt2 IsNot Nothing Then
                        If rsdt2.State = 1 Then rsdt2.Close()
                        rsdt2 = Nothing
                    End If
                    rsdt2 = New ADODB.Recordset
                    qrystr = ""
                    ' Placeholder for showtout not equal to 1, so transfers out add nothing.
                    qrystr = "select 0 as billtot from transferout" & _
                         " where invno='0'  and postinginaccount = true and pcode = " & LTrim(Str$(acc))
                    rsdt2.Open(qrystr, G_Con, ADODB.CursorTypeEnum.adOpenStatic)
                End If

                If rspur1 IsNot Nothing Then
                    If rspur1.State = 1 Then rspur1.Close()
                End If
                If rspur2 IsNot Nothing Then
                    If rspur2.State = 1 Then rspur2.Close()
                End If
                If rspur IsNot Nothing Then
                    If rspur.State = 1 Then rspur.Close()
                End If
                If rsdt3 IsNot Nothing Then
                    If rsdt3.State = 1 Then rsdt3.Close()
                End If
                qrystr = ""
                ' Purchase invoice totals for the party; this sum lands in the variable named
                ' transferin and is credited.
                qrystr = "select sum(purchase.invamt) as purtot from purchase" & _
                     " where sdate between #" & Mid(acsdate, 4, 2) & "-" & Mid(acsdate, 1, 2) & "-" & Mid(acsdate, 7, 4) & "#" & _
                     " and #" & Mid(acedate, 4, 2) & "-" & Mid(acedate, 1, 2) & "-" & Mid(acedate, 7, 4) & "#" & _
                     " and pcode = " & acc.ToString.Trim
                rspur1.Open(qrystr, G_Con, ADODB.CursorTypeEnum.adOpenStatic)
                'purchase return
                qrystr = ""
                ' Posted stock transfers in for the party; this sum lands in the variable named
                ' transferout and is credited.
                qrystr = "select sum(transferin.invamt) as purtot from transferin" & _
                     " where sdate between #" & Mid(acsdate, 4, 2) & "-" & Mid(acsdate, 1, 2) & "-" & Mid(acsdate, 7, 4) & "#" & _
                     " and #" & Mid(acedate, 4, 2) & "-" & Mid(acedate, 1, 2) & "-" & Mid(acedate, 7, 4) & "#" & _
                     " and postinginaccount = true and pcode = " & LTrim(Str$(acc))
                rspur2.Open(qrystr, G_Con, ADODB.CursorTypeEnum.adOpenStatic)

                qrystr = ""
                ' Posted credit notes for the party, read into ag on the credit side.
                qrystr = "select sum(credit.gross) as purtot from credit" & _
                     " where creditdate between #" & Mid(acsdate, 4, 2) & "-" & Mid(acsdate, 1, 2) & "-" & Mid(acsdate, 7, 4) & "#" & _
                     " and #" & Mid(acedate, 4, 2) & "-" & Mid(acedate, 1, 2) & "-" & Mid(acedate, 7, 4) & "#" & _
                     " and pcode = " & acc.ToString.Trim & " and postinginaccount = true"
                rspur.Open(qrystr, G_Con, ADODB.CursorTypeEnum.adOpenStatic)

                qrystr = ""
                ' Posted debit notes, filtered on their creditdate column, read into puractot on
                ' the debit side.
                qrystr = "select sum(debit.gross) as purtot from debit" & _
                     " where creditdate between #" & Mid(acsdate, 4, 2) & "-" & Mid(acsdate, 1, 2) & "-" & Mid(acsdate, 7, 4) & "#" & _
                     " and #" & Mid(acedate, 4, 2) & "-" & Mid(acedate, 1, 2) & "-" & Mid(acedate, 7, 4) & "#" & _
                     " and postinginaccount = true and pcode = " & acc.ToString.Trim
                rsdt3.Open(qrystr, G_Con, ADODB.CursorTypeEnum.adOpenStatic)

                ' SUM over no rows gives NULL, which is mapped to 0 here and in each matching
                ' check below.
                If IsDBNull(rsdt1.Fields("billtot").Value) Then
                    billtot = 0
                Else
                    billtot = Format(rsdt1.Fields("billtot").Value, "#########0.00")
                End If
                If IsDBNull(rspur.Fields("purtot").Value) Then
                    ag = 0
                Else
                    ag = Format(rspur.Fields("purtot").Value, "#########0.00")
                End If
                If IsDBNull(rsdt3.Fields("purtot").Value) Then
                    puractot = 0
                Else
                    puractot = Format(rsdt3.Fields("purtot").Value, "#########0.00")
                End If
                If IsDBNull(rsdt2.Fields("billtot").Value) Then
                    dbtot = 0
                Else
                    dbtot = Format(rsdt2.Fields("billtot").Value, "#########0.00")
                End If
                If IsDBNull(rspur1.Fields("purtot").Value) Then
                    transferin = 0
                Else
                    transferin = Format(rspur1.Fields("purtot").Value, "#########0.00")
                End If
                If IsDBNull(rspur2.Fields("purtot").Value) Then
                    transferout = 0
                Else
                    transferout = Format(rspur2.Fields("purtot").Value, "#########0.00")
                End If
            End If
            ' At most one of the account-code branches below runs. Codes 2, 3, 6 and 7 add totals
            ' over all parties, with no pcode filter, on top of anything the account-type branch
            ' added.
            expen = 0
            adj4 = 0
            If acc = 2 Then
                'debitinvamount-dprod W Dis
                If rst.State = 1 Then rst.Close()
                qrystr = ""
                ' Account 2 is debited with purchase value net of product discount, plus excise
                ' and kot amounts, for every purchase in the range, held as expen.
                qrystr = "select sum(purchase.total+purchase.exciseamt+purchase.kotamt-purchase.proddis) as puractot from purchase" & _
                " where sdate between #" & Mid(acsdate, 4, 2) & "-" & Mid(acsdate, 1, 2) & "-" & Mid(acsdate, 7, 4) & "#" & _
                " and #" & Mid(acedate, 4, 2) & "-" & Mid(acedate, 1, 2) & "-" & Mid(acedate, 7, 4) & "#"
                rst.Open(qrystr, G_Con, ADODB.CursorTypeEnum.adOpenStatic)
                If Not IsDBNull(rst.Fields("puractot").Value) Then
                    expen = Format(rst.Fields("puractot").Value, "#########0.00")
                End If
                'debittransferin+tdis
                If rst2 IsNot Nothing Then
                    If rst2.State = 1 Then rst2.Close()
                End If
                qrystr = ""
                ' The same figure for posted transfers in is added to account 2's debit side as
                ' adj3.
                qrystr = "select sum(transferin.total+transferin.exciseamt+transferin.kotamt-transferin.proddis) as puractot from transferin" & _
                " where sdate between #" & Mid(acsdate, 4, 2) & "-" & Mid(acsdate, 1, 2) & "-" & Mid(acsdate, 7, 4) & "#" & _
                " and #" & Mid(acedate, 4, 2) & "-" & Mid(acedate, 1, 2) & "-" & Mid(acedate, 7, 4) & "# and postinginaccount = true "
                rst2.Open(qrystr, G_Con, ADODB.CursorTypeEnum.adOpenStatic)
                If Not IsDBNull(rst2.Fields("puractot").Value) Then
                    adj3 = Format(rst2.Fields("puractot").Value, "#########0.00")
                End If
            Else
                If acc = 6 Then
                    'D & C
                    'debitinvamount -dprod 
                    If rstot IsNot Nothing Then
                        If rstot.State = 1 Then rstot.Close()
                    End If
                    qrystr = ""
                    ' Account 6 takes posted debit notes net of discount over all parties into
                    ' adj1 on the credit side.
                    qrystr = "select sum(debit.amount-debit.lessdiscount) as puractot from debit" & _
                    " where creditdate between #" & Mid(acsdate, 4, 2) & "-" & Mid(acsdate, 1, 2) & "-" & Mid(acsdate, 7, 4) & "#" & _
                    " and #" & Mid(acedate, 4, 2) & "-" & Mid(acedate, 1, 2) & "-" & Mid(acedate, 7, 4) & "# and postinginaccount = true "
                    rstot.Open(qrystr, G_Con, ADODB.CursorTypeEnum.adOpenStatic)
                    If Not IsDBNull(rstot.Fields("puractot").Value) Then
                        adj1 = Format(rstot.Fields("puractot").Value, "#########0.00")
                    End If
                    'credittransferin+tdis
                    If rstot IsNot Nothing Then
                        If rstot.State = 1 Then rstot.Close()
                    End If
                    qrystr = ""
                    ' The purchase otheradj total is run on the same recordset after closing it.
                    ' When this sum is not NULL it is assigned to adj1; otherwise adj1 keeps the
                    ' debit-note figure.
                    qrystr = "select sum(purchase.otheradj) as puractot from purchase" & _
                    " where sdate between #" & Mid(acsdate, 4, 2) & "-" & Mid(acsdate, 1, 2) & "-" & Mid(acsdate, 7, 4) & "#" & _
                    " and #" & Mid(acedate, 4, 2) & "-" & Mid(acedate, 1, 2) & "-" & Mid(acedate, 7, 4) & "# "
                    rstot.Open(qrystr, G_Con, ADODB.CursorTypeEnum.adOpenStatic)
                    If Not IsDBNull(rstot.Fields("puractot").Value) Then
                        ' The sign is dropped either way: a sum of -80 or 80 gives 80.
                        If rstot.Fields("puractot").Value > 0 Then
                            adj1 = Format(rstot.Fields("puractot").Value, "#########0.00")
                        Else
                            adj1 = Format(rstot.Fields("puractot").Value * -1, "#########0.00")
                        End If
                    End If
                Else
                    If acc = 7 Then
                        'cxr
                        'creditinvamount-dprod 
                        If rscr IsNot Nothing Then
                            If rscr.State = 1 Then rscr.Close()
                        End If
                        qrystr = ""
                        ' Account 7 is debited with posted credit notes net of discount over all
                        ' parties, held as adj2.
                        qrystr = "select sum(credit.amount - credit.lessdiscount) as saleactot from credit" & _
                        " where creditdate between #" & Mid(acsdate, 4, 2) & "-" & Mid(acsdate, 1, 2) & "-" & Mid(acsdate, 7, 4) & "#" & _
                        " and #" & Mid(acedate, 4, 2) & "-" & Mid(acedate, 1, 2) & "-" & Mid(acedate, 7, 4) & "# and postinginaccount = true"
                        rscr.Open(qrystr, G_Con, ADODB.CursorTypeEnum.adOpenStatic)
                        If Not IsDBNull(rscr.Fields("saleactot").Value) Then
                            adj2 = Format(rscr.Fields("saleactot").Value, "#########0.00")
                        End If
                    Else
                        If acc = 3 Then
                            'OA
                            'out sale invamount-disc
                            If showsale = 0 Then
                                If rssl IsNot Nothing Then
                                    If rssl.State = 1 Then rssl.Close()
                                End If
                                qrystr = ""
                                qrystr = "select 0 as saleactot from sale" & _
                                " where invdate between #" & Mid(acsdate, 4, 2) & "-" & Mid(acsdate, 1, 2) & "-" & Mid(acsdate, 7, 4) & "#" & _
                                " and #" & Mid(acedate, 4, 2) & "-" & Mid(acedate, 1, 2) & "-" & Mid(acedate, 7, 4) & "#"
                                rssl.Open(qrystr, G_Con, ADODB.CursorTypeEnum.adOpenStatic)
                            Else
                                If rssl IsNot Nothing Then
                                    If rssl.State = 1 Then rssl.Close()
                                End If
                                qrystr = ""
                                qrystr = "select sum(sale.total-sale.prodwisediscount) as saleactot from sale" & _
                                " where invdate between #" & Mid(acsdate, 4, 2) & "-" & Mid(acsdate, 1, 2) & "-" & Mid(acsdate, 7, 4) & "#" & _
                                " and #" & Mid(acedate, 4, 2) & "-" & Mid(acedate, 1, 2) & "-" & Mid(acedate, 7, 4) & "#"
                                rssl.Open(qrystr, G_Con, ADODB.CursorTypeEnum.adOpenStatic)
                            End If
                            If Not IsDBNull(rssl.Fields("saleactot").Value) Then
                                adj4 = Format(rssl.Fields("saleactot").Value, "#########0.00")
                            End If
                            ' showtout works the same way for posted transfers out, giving adj5 on
                            ' the credit side.
                            If showtout = 0 Then
                                If rscn IsNot Nothing Then
                                    If rscn.State = 1 Then rscn.Close()
                                End If
                                qrystr = ""
                                qrystr = "select 0 as saleactot from transferout" & _
                                " where invdate between #" & Mid(acsdate, 4, 2) & "-" & Mid(acsdate, 1, 2) & "-" & Mid(acsdate, 7, 4) & "#" & _
                                " and #" & Mid(acedate, 4, 2) & "-" & Mid(acedate, 1, 2) & "-" & Mid(acedate, 7, 4) & "# and postinginaccount = true "
                                rscn.Open(qrystr, G_Con, ADODB.CursorTypeEnum.adOpenStatic)
                            Else
                                If rscn IsNot Nothing Then
                                    If rscn.State = 1 Then rscn.Close()
                                End If
                                qrystr = ""
                                qrystr = "select sum(transferout.total-prodwisediscount) as saleactot from transferout" & _
                                " where invdate between #" & Mid(acsdate, 4, 2) & "-" & Mid(acsdate, 1, 2) & "-" & Mid(acsdate, 7, 4) & "#" & _
                                " and #" & Mid(acedate, 4, 2) & "-" & Mid(acedate, 1, 2) & "-" & Mid(acedate, 7, 4) & "# and postinginaccount = true "
                                rscn.Open(qrystr, G_Con, ADODB.CursorTypeEnum.adOpenStatic)
                            End If
                            If Not IsDBNull(rscn.Fields("saleactot").Value) Then
                                adj5 = Format(rscn.Fields("saleactot").Value, "#########0.00")
                            End If
                        End If
                    End If
                End If
            End If
            ' The ten ledger recordsets are closed if open and recreated before the queries that
            ' every found account runs.
            If rsm IsNot Nothing Then
                If rsm.State = 1 Then rsm.Close()
            End If
            If rspl IsNot Nothing Then
                If rspl.State = 1 Then rspl.Close()
            End If
            If rspln IsNot Nothing Then
                If rspln.State = 1 Then rspln.Close()
            End If
            If rsjl IsNot Nothing Then
                If rsjl.State = 1 Then rsjl.Close()
            End If
            If rsjln IsNot Nothing Then
                If rsjln.State = 1 Then rsjln.Close()
            End If
            If rsfl IsNot Nothing Then
                If rsfl.State = 1 Then rsfl.Close()
            End If
            If rsfln IsNot Nothing Then
                If rsfln.State = 1 Then rsfln.Close()
            End If
            If rsml IsNot Nothing Then
                If rsml.State = 1 Then rsml.Close()
            End If
            If rsmln IsNot Nothing Then
                If rsmln.State = 1 Then rsmln.Close()
            End If
            If rss IsNot Nothing Then
                If rss.State = 1 Then rss.Close()
            End If

            rsm = New ADODB.Recordset
            rspl = New ADODB.Recordset
            rspln = New ADODB.Recordset
            rsjl = New ADODB.Recordset
            rsjln = New ADODB.Recordset
            rsfl = New ADODB.Recordset
            rsfln = New ADODB.Recordset
            rsml = New ADODB.Recordset
            rsmln = New ADODB.Recordset
            rss = New ADODB.Recordset
            'But First Get Money In their respective Accounts
            'Also Consider Sundry A/C Dr and Money in Two Description

            qrystr = ""
            ' Money entries: credit amounts go into driid (credit side) and debit amounts, from
            ' the next query, into achamt (debit side). The WHERE on [money].mdate drops detail
            ' rows with no header, since their NULL date fails BETWEEN.
            qrystr = "select sum(moneydetail.cramount) as mfromtot from moneydetail left join [money] on moneydetail.mno = [money].mno" & _
                    " where ([money].mdate between #" & Mid(acsdate, 4, 2) & "-" & Mid(acsdate, 1, 2) & "-" & Mid(acsdate, 7, 4) & "#" & _
                    " and #" & Mid(acedate, 4, 2) & "-" & Mid(acedate, 1, 2) & "-" & Mid(acedate, 7, 4) & "#)" & _
                " and moneydetail.pcode = " & acc.ToString.Trim
            rsm.Open(qrystr, G_Con, ADODB.CursorTypeEnum.adOpenStatic)

            qrystr = ""
            qrystr = "select sum(moneydetail.dramount) as mtotot from moneydetail left join [money] on moneydetail.mno = [money].mno " & _
                    " where ([money].mdate between #" & Mid(acsdate, 4, 2) & "-" & Mid(acsdate, 1, 2) & "-" & Mid(acsdate, 7, 4) & "#" & _
                    " and #" & Mid(acedate, 4, 2) & "-" & Mid(acedate, 1, 2) & "-" & Mid(acedate, 7, 4) & "#)" & _
                " and moneydetail.pcode = " & acc.ToString.Trim

            rspl.Open(qrystr, G_Con, ADODB.CursorTypeEnum.adOpenStatic)

            'Cash In Voucher Table on the Basis of Debit/Credit

            qrystr = ""
            ' Voucher entries: credit amounts go into donew and debit amounts into seid.
            qrystr = "select sum(voucherdetail.cramount) as vfromtot from voucherdetail left join voucher on voucherdetail.mno = voucher.mno" & _
                    " where (voucher.mdate between #" & Mid(acsdate, 4, 2) & "-" & Mid(acsdate, 1, 2) & "-" & Mid(acsdate, 7, 4) & "#" & _
                    " and #" & Mid(acedate, 4, 2) & "-" & Mid(acedate, 1, 2) & "-" & Mid(acedate, 7, 4) & "#)" & _
                " and voucherdetail.pcode = " & acc.ToString.Trim

            rspln.Open(qrystr, G_Con, ADODB.CursorTypeEnum.adOpenStatic)

            qrystr = ""
            qrystr = "select sum(voucherdetail.dramount) as vtotot from voucherdetail left join voucher on voucherdetail.mno = voucher.mno" & _
                    " where (voucher.mdate between #" & Mid(acsdate, 4, 2) & "-" & Mid(acsdate, 1, 2) & "-" & Mid(acsdate, 7, 4) & "#" & _
                    " and #" & Mid(acedate, 4, 2) & "-" & Mid(acedate, 1, 2) & "-" & Mid(acedate, 7, 4) & "#)" & _
                " and voucherdetail.pcode = " & acc.ToString.Trim

            rsjl.Open(qrystr, G_Con, ADODB.CursorTypeEnum.adOpenStatic)

            'Cash In Journal Table on the Basis of Debit/Credit

            qrystr = ""
            ' Journal entries: credit amounts go into dochamt and debit amounts into at2.
            qrystr = "select sum(journaldetail.cramount) as vfromtot from journaldetail left join journal on journaldetail.mno = journal.mno" & _
                    " where (journal.mdate between #" & Mid(acsdate, 4, 2) & "-" & Mid(acsdate, 1, 2) & "-" & Mid(acsdate, 7, 4) & "#" & _
                " and #" & Mid(acedate, 4, 2) & "-" & Mid(acedate, 1, 2) & "-" & Mid(acedate, 7, 4) & "#) and journaldetail.pcode = " & acc.ToString.Trim

            rsjln.Open(qrystr, G_Con, ADODB.CursorTypeEnum.adOpenStatic)

            qrystr = ""
            qrystr = "select sum(journaldetail.dramount) as vtotot from journaldetail left join journal on journaldetail.mno = journal.mno" & _
                    " where (journal.mdate between #" & Mid(acsdate, 4, 2) & "-" & Mid(acsdate, 1, 2) & "-" & Mid(acsdate, 7, 4) & "#" & _
                " and #" & Mid(acedate, 4, 2) & "-" & Mid(acedate, 1, 2) & "-" & Mid(acedate, 7, 4) & "#) and journaldetail.pcode = " & acc.ToString.Trim

            rsfl.Open(qrystr, G_Con, ADODB.CursorTypeEnum.adOpenStatic)


            qrystr = ""
            ' Footer entries carry their own mdate column, so no join is needed: credit amounts go
            ' into at1 and debit amounts into dis1.
            qrystr = "select sum(footerdetail.cramount) as vfromtot from footerdetail" & _
                    " where (mdate between #" & Mid(acsdate, 4, 2) & "-" & Mid(acsdate, 1, 2) & "-" & Mid(acsdate, 7, 4) & "#" & _
                " and #" & Mid(acedate, 4, 2) & "-" & Mid(acedate, 1, 2) & "-" & Mid(acedate, 7, 4) & "#) and footerdetail.pcode = " & acc.ToString.Trim

            rsfln.Open(qrystr, G_Con, ADODB.CursorTypeEnum.adOpenStatic)

            qrystr = ""
            qrystr = "select sum(footerdetail.dramount) as vtotot from footerdetail" & _
                    " where (mdate between #" & Mid(acsdate, 4, 2) & "-" & Mid(acsdate, 1, 2) & "-" & Mid(acsdate, 7, 4) & "#" & _
                " and #" & Mid(acedate, 4, 2) & "-" & Mid(acedate, 1, 2) & "-" & Mid(acedate, 7, 4) & "#) and footerdetail.pcode = " & acc.ToString.Trim

            rsml.Open(qrystr, G_Con, ADODB.CursorTypeEnum.adOpenStatic)

            qrystr = ""
            ' mjournal entries: credit amounts go into dis2 and debit amounts into closingbalance,
            ' which despite its name is one debit term among many.
            qrystr = "select sum(mjournaldetail.cramount) as vfromtot from mjournaldetail left join mjournal on mjournaldetail.mno = mjournal.mno" & _
                    " where (mjournal.mdate between #" & Mid(acsdate, 4, 2) & "-" & Mid(acsdate, 1, 2) & "-" & Mid(acsdate, 7, 4) & "#" & _
                " and #" & Mid(acedate, 4, 2) & "-" & Mid(acedate, 1, 2) & "-" & Mid(acedate, 7, 4) & "#) and mjournaldetail.pcode = " & acc.ToString.Trim

            rsmln.Open(qrystr, G_Con, ADODB.CursorTypeEnum.adOpenStatic)

            qrystr = ""
            qrystr = "select sum(mjournaldetail.dramount) as vtotot from mjournaldetail left join mjournal on mjournaldetail.mno = mjournal.mno" & _
                    " where (mjournal.mdate between #" & Mid(acsdate, 4, 2) & "-" & Mid(acsdate, 1, 2) & "-" & Mid(acsdate, 7, 4) & "#" & _
                " and #" & Mid(acedate, 4, 2) & "-" & Mid(acedate, 1, 2) & "-" & Mid(acedate, 7, 4) & "#) and mjournaldetail.pcode = " & acc.ToString.Trim

            rss.Open(qrystr, G_Con, ADODB.CursorTypeEnum.adOpenStatic)

            ' Each alias is read from the recordset that ran its query, and recordset names do not
            ' follow the tables. For example, rspl holds money debits, and rsjl and rspln hold
            ' voucher figures. To change a query, follow its alias, not the recordset name.
            If IsDBNull(rsm.Fields("mfromtot").Value) Then
                driid = 0
            Else
                driid = Format(rsm.Fields("mfromtot").Value, "#########0.00")
            End If
            If IsDBNull(rspln.Fields("vfromtot").Value) Then
                donew = 0
            Else
                donew = Format(rspln.Fields("vfromtot").Value, "#########0.00")
            End If
            If IsDBNull(rspl.Fields("mtotot").Value) Then
                achamt = 0
            Else
                achamt = Format(rspl.Fields("mtotot").Value, "#########0.00")
            End If
            If IsDBNull(rsjl.Fields("vtotot").Value) Then
                seid = 0
            Else
                seid = Format(rsjl.Fields("vtotot").Value, "#########0.00")
            End If
            If IsDBNull(rsjln.Fields("vfromtot").Value) Then
                dochamt = 0
            Else
                dochamt = Format(rsjln.Fields("vfromtot").Value, "#########0.00")
            End If
            If IsDBNull(rsfl.Fields("vtotot").Value) Then
                at2 = 0
            Else
                at2 = Format(rsfl.Fields("vtotot").Value, "#########0.00")
            End If
            If IsDBNull(rsfln.Fields("vfromtot").Value) Then
                at1 = 0
            Else
                at1 = Format(rsfln.Fields("vfromtot").Value, "#########0.00")
            End If
            If IsDBNull(rsml.Fields("vtotot").Value) Then
                dis1 = 0
            Else
                ' This format string has one extra digit placeholder, which leaves the rounding at
                ' two decimals.
                dis1 = Format(rsml.Fields("vtotot").Value, "##########0.00")
            End If
            If IsDBNull(rsmln.Fields("vfromtot").Value) Then
                dis2 = 0
            Else
                dis2 = Format(rsmln.Fields("vfromtot").Value, "#########0.00")
            End If
            If IsDBNull(rss.Fields("vtotot").Value) Then
                closingbalance = 0
            Else
                closingbalance = Format(rss.Fields("vtotot").Value, "##########0.00")
            End If
            mfid = Val(achamt) + Val(seid) + Val(at2) + Val(dis1) + Val(closingbalance) + Val(billtot) + Val(dbtot) + Val(openticked) + Val(puractot) + Val(expen) + Val(adj3) + Val(adj2) - (Val(driid) + Val(donew) + Val(dochamt) + Val(at1) + Val(dis2) + Val(transferin) + Val(transferout) + Val(adj5) + Val(adj4) + Val(ag) + Val(adj1))
            openstr = CStr(closestr = tb = "")
            ' Debit side: ledger debit amounts, sales, transfers out, debit notes, the net opening
            ' balance and the account-code debit figures. Val turns each Double into text and
            ' back, and the sum is stored as text in the current number format.
            openstr = Val(achamt) + Val(seid) + Val(at2) + Val(dis1) + Val(closingbalance) + Val(billtot) + Val(dbtot) + Val(openticked) + Val(puractot) + Val(expen) + Val(adj3) + Val(adj2)
            ' Credit side: ledger credit amounts, purchases, transfers in, credit notes and the
            ' account-code credit figures.
            closestr = Val(driid) + Val(donew) + Val(dochamt) + Val(at1) + Val(dis2) + Val(transferin) + Val(transferout) + Val(adj5) + Val(adj4) + Val(ag) + Val(adj1)
            ' Worked example: opening net 300, sales 1200 and money credited 400 give a debit of
            ' 1500 and a credit of 400, returned as "1500|PMS|400". The result holds both sides
            ' rather than their difference.
            tb = openstr & "|PMS|" & closestr
            ' The resets below touch only locals and drop recordset references; they leave tb
            ' unchanged.
            baltype = 0
            acsdate = Nothing
            acedate = Nothing
            sql = Nothing
            doamt = 0
            openamt = 0
            debitot = 0
            credittot = 0
            mfid = 0
            dbtot = 0
            puractot = 0
            adj3 = 0
            adj2 = 0
            transferin = 0
            transferout = 0
            adj5 = 0
            adj4 = 0
            ag = 0
            adj1 = 0
            openticked = 0
            billtot = 0
            dis1 = 0
            seid = 0
            achamt = 0
            at2 = 0
            closingbalance = 0
            expen = 0
            at1 = 0
            donew = 0
            driid = 0
            dochamt = 0
            dis2 = 0
            rsdt = Nothing
            rsdt1 = Nothing
            rsdt2 = Nothing
            rspur1 = Nothing
            rspur2 = Nothing
            rspur = Nothing
            rsdt3 = Nothing
            rst = Nothing
            rst2 = Nothing
            rstot = Nothing
            rscr = Nothing
            rssl = Nothing
            rscn = Nothing
            rsm = Nothing
            rspl = Nothing
            rspln = Nothing
            rsjl = Nothing
            rsjln = Nothing
            rsfl = Nothing
            rsfln = Nothing
            rsml = Nothing
            rsmln = Nothing
            rs = Nothing
            rss = Nothing
            rsc = Nothing
            openstr = Nothing
            closestr = Nothing
            qrystr = Nothing
            ' Returns the joined pair; the early return above uses the same layout with the raw
            ' opening columns.
            ReturnBalance_Closing = tb
        End If
    End Function

End Module
