' Computes a net debit-minus-credit balance for one account over a date range by querying the
' database through ADO, using Jet/Access SQL syntax (`#...#` date literals, `val()`). The account
' type stored on the party row decides which trading documents count. Type 12 books purchase and
' inward-transfer totals as debits and debit-note totals as credits. Type 13 books sale, wholesale
' and outward-transfer totals as credits and credit-note totals as debits, in each case only for
' detail lines whose tax plan names this account. Money receipt, voucher and journal lines posted
' to the account then add their own debit or credit amounts, and the running net is returned.
Imports System.Data.SqlClient
Imports Microsoft.Office.Interop
Imports pmsCommonNet4v2
Imports PmsGuidSourceNet4v2
Imports Microsoft.VisualBasic.PowerPacks
Imports PmsEngToHinConverterNet4v2


Partial Module Module2
    ''' <summary>
    ''' `PC` is the party code, and `cdtt`/`cdtt2` bound the inclusive date range. None of the ByRef
    ''' arguments is changed. The result is the sum of debits minus credits, so a positive value
    ''' means a net debit. The return type is undeclared (Object), and the function returns Nothing
    ''' when no party matches `PC`.
    ''' </summary>
    Public Function ReturnSalePurchaseBalance(ByRef PC As Integer, ByRef cdtt As Date, ByRef cdtt2 As Date)
        ' Any failing query or field read is skipped silently and execution continues with the
        ' next statement, so a failed step simply contributes nothing to the total.
        On Error Resume Next
        Dim Ds1 As New ADODB.Connection
        Ds1.Open(pms.ADOStrcnn)
        Dim Ts0 As String = String.Empty
        Dim Ts1 As New ADODB.Recordset
        Dim Ts2 As New ADODB.Recordset
        Dim Ts2N As String
        Dim Ts3 As Integer
        Dim Ts4 As Integer
        Dim T2d2 As New ADODB.Recordset
        Dim T3d As New ADODB.Recordset
        Dim k4 As New ADODB.Recordset
        Dim k5 As New ADODB.Recordset
        Dim K6 As New ADODB.Recordset
        Dim K7 As New ADODB.Recordset
        Dim SIVNO As String = String.Empty
        Dim ts As String = String.Empty
        Dim AccType As String = String.Empty
        Dim ADt As Date
        Dim RCrAmount As Double = 0
        Dim RDrAmount As Double = 0
        Dim o2c As Double
        Dim T1T As New ADODB.Recordset
        Dim k9 As New ADODB.Recordset
        Dim K8 As New ADODB.Recordset
        Dim K3 As New ADODB.Recordset
        Dim Scd As New ADODB.Recordset
        Dim o9 As New ADODB.Recordset
        Dim RSS As New ADODB.Recordset
        Dim ptype As Object
        ts = "select * from parameter"
        k9 = Nothing
        k9 = New ADODB.Recordset
        ' Cursor type 3 is a static cursor and -1 an unspecified lock. A static cursor is what
        ' makes `RecordCount` reliable in the emptiness checks that follow every Open. The
        ' parameter row supplies the report words used as prefixes for transfer documents.
        k9.Open(ts, Ds1, 3, -1)
        ts = "select * from party where pcode=" & PC
        o9 = Nothing
        o9 = New ADODB.Recordset
        o9.Open(ts, Ds1, 3, -1)
        ' An unknown party code ends the function before any totals are built.
        If o9.RecordCount > 0 Then
            Ts0 = o9!pname
            ptype = o9!accounttype
        Else
            Exit Function
        End If
        ' Only types 13 and 12 open trading documents. Any other type skips straight to the money,
        ' voucher and journal lines, so its balance comes from those alone.
        If ptype = 13 Then
            RSS = Nothing
            RSS = New ADODB.Recordset
            ' Each date is turned into a string and rearranged by character position: positions
            ' 4-5, then 1-2, then 7-10. A `dd/mm/yyyy` string therefore becomes an `mm-dd-yyyy`
            ' literal. This depends on the current culture printing dates with a two-digit day and
            ' month and a four-digit year.
            RSS.Open("select sale.* from  sale where invdate between #" & Mid(cdtt, 4, 2) & "-" & Mid(cdtt, 1, 2) & "-" & Mid(cdtt, 7, 4) & "# and #" & Mid(cdtt2, 4, 2) & "-" & Mid(cdtt2, 1, 2) & "-" & Mid(cdtt2, 7, 4) & "# order by [invdate],autoinc", Ds1, 3, -1)
            If RSS.RecordCount > 0 Then RSS.MoveFirst()

            T2d2 = Nothing
            T2d2 = New ADODB.Recordset
            T2d2.Open("select wholesale.* from  wholesale where invdate between #" & Mid(cdtt, 4, 2) & "-" & Mid(cdtt, 1, 2) & "-" & Mid(cdtt, 7, 4) & "# and #" & Mid(cdtt2, 4, 2) & "-" & Mid(cdtt2, 1, 2) & "-" & Mid(cdtt2, 7, 4) & "# order by [invdate],[invno]", Ds1, 3, -1)
            If T2d2.RecordCount > 0 Then T2d2.MoveFirst()


            k5 = Nothing
            k5 = New ADODB.Recordset
            ' Unlike sales and wholesale, outward transfers and credit notes count only when
            ' flagged for posting into accounts.
            k5.Open("select transferout.* from  transferout where invdate between #" & Mid(cdtt, 4, 2) & "-" & Mid(cdtt, 1, 2) & "-" & Mid(cdtt, 7, 4) & "# and #" & Mid(cdtt2, 4, 2) & "-" & Mid(cdtt2, 1, 2) & "-" & Mid(cdtt2, 7, 4) & "# and postinginaccount = true Order by [invdate],val(invno)", Ds1, 3, -1)
            If k5.RecordCount > 0 Then k5.MoveFirst()
            K7 = Nothing
            K7 = New ADODB.Recordset
            K7.Open("select credit.* from  credit where creditdate between #" & Mid(cdtt, 4, 2) & "-" & Mid(cdtt, 1, 2) & "-" & Mid(cdtt, 7, 4) & "# and #" & Mid(cdtt2, 4, 2) & "-" & Mid(cdtt2, 1, 2) & "-" & Mid(cdtt2, 7, 4) & "# and postinginaccount = true order by [creditdate],val(creditno)", Ds1, 3, -1)
            If K7.RecordCount > 0 Then K7.MoveFirst()
        ElseIf ptype = 12 Then
            T1T = Nothing
            T1T = New ADODB.Recordset
            ' Purchases are filtered on `sdate`, while debit notes share the
            ' `creditdate`/`creditno` columns used by credit notes.
            T1T.Open("select purchase.* from  purchase where sdate between #" & Mid(cdtt, 4, 2) & "-" & Mid(cdtt, 1, 2) & "-" & Mid(cdtt, 7, 4) & "# and #" & Mid(cdtt2, 4, 2) & "-" & Mid(cdtt2, 1, 2) & "-" & Mid(cdtt2, 7, 4) & "# order by [sdate]", Ds1, 3, -1)
            If T1T.RecordCount > 0 Then T1T.MoveFirst()
            Scd = Nothing
            Scd = New ADODB.Recordset
            Scd.Open("select transferin.* from  transferin where sdate between #" & Mid(cdtt, 4, 2) & "-" & Mid(cdtt, 1, 2) & "-" & Mid(cdtt, 7, 4) & "# and #" & Mid(cdtt2, 4, 2) & "-" & Mid(cdtt2, 1, 2) & "-" & Mid(cdtt2, 7, 4) & "# and postinginaccount = true order by [sdate],val(sno)", Ds1, 3, -1)
            If Scd.RecordCount > 0 Then Scd.MoveFirst()
            K8 = Nothing
            K8 = New ADODB.Recordset
            K8.Open("select debit.* from  debit where creditdate between #" & Mid(cdtt, 4, 2) & "-" & Mid(cdtt, 1, 2) & "-" & Mid(cdtt, 7, 4) & "# and #" & Mid(cdtt2, 4, 2) & "-" & Mid(cdtt2, 1, 2) & "-" & Mid(cdtt2, 7, 4) & "# and postinginaccount = true order by [creditdate],val(creditno)", Ds1, 3, -1)
            If K8.RecordCount > 0 Then K8.MoveFirst()
        End If

        K3 = Nothing
        K3 = New ADODB.Recordset
        ' Money receipt lines are filtered by party and date directly on the detail table.
        K3.Open("select moneydetail.* from  moneydetail where mdate between #" & Mid(cdtt, 4, 2) & "-" & Mid(cdtt, 1, 2) & "-" & Mid(cdtt, 7, 4) & "# and #" & Mid(cdtt2, 4, 2) & "-" & Mid(cdtt2, 1, 2) & "-" & Mid(cdtt2, 7, 4) & "# and pcode = " & LTrim(Str(PC)) & " order by [mdate],val(mno)", Ds1, 3, -1)
        If K3.RecordCount > 0 Then K3.MoveFirst()

        k4 = Nothing
        k4 = New ADODB.Recordset
        ' Vouchers are picked when any of their lines names the party and the voucher header date
        ' is in range. All lines of those vouchers are returned, and the loop at the end keeps
        ' only the party's own rows.
        k4.Open("select voucherdetail.* from  voucherdetail where mno in (select voucher.mno from  voucher where mno in (select voucherdetail.mno from  voucherdetail where pcode = " & LTrim(Str(PC)) & ") and  mdate between #" & Mid(cdtt, 4, 2) & "-" & Mid(cdtt, 1, 2) & "-" & Mid(cdtt, 7, 4) & "# and #" & Mid(cdtt2, 4, 2) & "-" & Mid(cdtt2, 1, 2) & "-" & Mid(cdtt2, 7, 4) & "#) order by [mdate],val(mno)", Ds1, 3, -1)
        If k4.RecordCount > 0 Then k4.MoveFirst()

        ts = "select journaldetail.* from  journaldetail where mno in (select journal.mno from  journal where mno in (select journaldetail.mno from  journaldetail where pcode = " & LTrim(Str(PC)) & ") and  mdate between #" & Mid(cdtt, 4, 2) & "-" & Mid(cdtt, 1, 2) & "-" & Mid(cdtt, 7, 4) & "# and #" & Mid(cdtt2, 4, 2) & "-" & Mid(cdtt2, 1, 2) & "-" & Mid(cdtt2, 7, 4) & "#) order by [mdate],val(mno)"
        K6 = Nothing
        K6 = New ADODB.Recordset
        K6.Open(ts, Ds1, 3, -1)
        If K6.RecordCount > 0 Then K6.MoveFirst()

        T3d = Nothing
        T3d = New ADODB.Recordset
        T3d.Open("select footerdetail.* from  footerdetail where mno in (select footerdetail.mno from  footerdetail where pcode = " & LTrim(Str(PC)) & " and  mdate between #" & Mid(cdtt, 4, 2) & "-" & Mid(cdtt, 1, 2) & "-" & Mid(cdtt, 7, 4) & "# and #" & Mid(cdtt2, 4, 2) & "-" & Mid(cdtt2, 1, 2) & "-" & Mid(cdtt2, 7, 4) & "#) order by [mdate],val(mno)", Ds1, 3, -1)
        If T3d.RecordCount > 0 Then T3d.MoveFirst()

        Ts2 = Nothing
        Ts2 = New ADODB.Recordset
        Ts2.Open("select mjournaldetail.* from  mjournaldetail where mno in (select mjournal.mno from  mjournal where mno in (select mjournaldetail.mno from  mjournaldetail where pcode = " & LTrim(Str(PC)) & ") and  mdate between #" & Mid(cdtt, 4, 2) & "-" & Mid(cdtt, 1, 2) & "-" & Mid(cdtt, 7, 4) & "# and #" & Mid(cdtt2, 4, 2) & "-" & Mid(cdtt2, 1, 2) & "-" & Mid(cdtt2, 7, 4) & "#) order by [mdate],val(mno)", Ds1, 3, -1)
        If Ts2.RecordCount > 0 Then Ts2.MoveFirst()

        ADt = cdtt
        Ts4 = 0


        If ptype = 12 Then
            'For purchase
            Dim RsA As ADODB.Recordset = Nothing
            RsA = New ADODB.Recordset
            Ts2N = " "
            AccType = " "
            ' Pass 1 walks purchases and pass 2 inward transfers. Both are clones, so the original
            ' recordsets keep their positions.
            For Ts3 = 1 To 2

                If Ts3 = 1 Then
                    RsA = T1T.Clone(-1)
                    AccType = "PUR-"

                    Ts2N = "purchasedetail"
                ElseIf Ts3 = 2 Then
                    RsA = Scd.Clone(-1)
                    AccType = k9!tinreportword + "-"

                    Ts2N = "transferindetail"
                End If

                If RsA.RecordCount > 0 Then RsA.MoveFirst()
                Do While Not RsA.EOF
                    SIVNO = RsA!sno
                    Dim Ts3BL As ADODB.Recordset = Nothing

                    Ts3BL = New ADODB.Recordset

                    ' The document value is `total + excisecstamt + kotamount - discountamount`,
                    ' summed over lines whose tax name belongs to a tax plan whose account is
                    ' `PC`. For example, 100 + 5 + 0 - 10 on one line gives 95.
                    ts = "select sum(total+excisecstamt+kotamount-discountamount) as TSale from  " & Ts2N & "  left join product on " & Ts2N & ".pno1=product.pno1  where  sno ='" & Replace(LTrim(SIVNO), "'", "''") & "' and taxper in (select    taxplan.taxname from  taxplan where taxplanaccount = " & LTrim(Str(PC)) & ") "

                    Ts3BL.Open(ts, Ds1, 3, -1)

                    ' SUM returns NULL when no line matches, and that case adds nothing. `Format`
                    ' rounds to two decimals as a string (10.456 becomes "10.46"), which is
                    ' converted back to a number when added.
                    If Not IsDBNull(Ts3BL!tsale) Then
                        RDrAmount = RDrAmount + Format(Ts3BL!tsale, "#########0.00")
                        ts = "select * from party where pcode=" & RsA!pcode
                        o9 = Nothing
                        o9 = New ADODB.Recordset
                        o9.Open(ts, Ds1, 3, -1)
                        o2c = o2c + Format(Ts3BL!tsale, "#########0.00")
                    End If
                    RsA.MoveNext()
                Loop
            Next
            ' Debit notes reduce the purchase side, so their totals go to credit and are
            ' subtracted from the net.
            If K8.RecordCount > 0 Then K8.MoveFirst()
            Do While Not K8.EOF
                SIVNO = K8!creditno
                Dim Ts3BL As ADODB.Recordset = Nothing

                Ts3BL = New ADODB.Recordset
                ' Only goods lines count here: product type 'G', empty, or missing. Services and
                ' other product types are excluded. The left join keeps lines with no product row,
                ' leaving their type NULL.
                Ts3BL.Open("Select sum(amount-discount) as TSale from  debitdetail LEFT join product on debitdetail.pno1=product.pno1  where (Product.producttype ='G' or Product.producttype ='' or Product.producttype is NULL ) and creditno ='" & Replace(LTrim(RTrim(SIVNO)), "'", "''") & "' and taxtype in (select taxplan.taxname from  taxplan where taxplanaccount = " & LTrim(Str(PC)) & ") ", Ds1, 3, -1)
                If Not IsDBNull(Ts3BL!tsale) Then
                    RCrAmount = RCrAmount + Format(Ts3BL!tsale, "#########0.00")

                    ts = "select * from party where pcode=" & K8!pcode
                    o9 = Nothing
                    o9 = New ADODB.Recordset
                    o9.Open(ts, Ds1, 3, -1)
                    o2c = o2c - Format(Ts3BL!tsale, "#########0.00")
                End If
                K8.MoveNext()
            Loop
        ElseIf ptype = 13 Then
            Dim RsA As ADODB.Recordset = Nothing
            RsA = New ADODB.Recordset
            Ts2N = " "
            AccType = " "
            ' Pass 1 walks sales, pass 2 wholesale and pass 3 outward transfers. These are the
            ' recordsets themselves, not clones, so their cursors are moved to the end.
            For Ts3 = 1 To 3

                If Ts3 = 1 Then
                    RsA = RSS
                    AccType = "SALE-"

                    Ts2N = "saledetail"
                ElseIf Ts3 = 2 Then
                    RsA = T2d2
                    AccType = "WHL-"

                    Ts2N = "wholesaledetail"
                ElseIf Ts3 = 3 Then
                    RsA = k5
                    AccType = k9!toutreportword + "-"

                    Ts2N = "transferoutdetail"
                End If

                If RsA.RecordCount > 0 Then RsA.MoveFirst()
                Do While Not RsA.EOF
                    SIVNO = RsA!invno
                    Dim Ts3BL As ADODB.Recordset = Nothing
                    Ts3BL = New ADODB.Recordset

                    ' Sales-side value is `amount - discount` per line, restricted to tax names
                    ' whose plan account is `PC`. The invoice number is trimmed on both sides and
                    ' single quotes are doubled to keep the literal intact.
                    ts = "Select sum(" & Ts2N & ".amount - " & Ts2N & ".discount) as TSale from  " & Ts2N & "  where invno ='" & Replace(LTrim(RTrim(SIVNO)), "'", "''") & "' and taxper in (select taxplan.taxname from  taxplan where taxplanaccount =" & LTrim(Str(PC)) & ")"

                    Ts3BL.Open(ts, Ds1, 3, -1)

                    If Not IsDBNull(Ts3BL!tsale) Then
                        RCrAmount = RCrAmount + Format(Ts3BL!tsale, "#########0.00")
                        ts = "select * from party where pcode=" & RsA!pcode
                        o9 = Nothing
                        o9 = New ADODB.Recordset
                        o9.Open(ts, Ds1, 3, -1)
                        ' Sales-side totals are credits, so they lower the net balance.
                        o2c = o2c - Format(Ts3BL!tsale, "#########0.00")
                    End If
                    RsA.MoveNext()
                Loop
            Next

            ' Credit notes reverse sales, so their totals are booked as debits and raise the net.
            If K7.RecordCount > 0 Then K7.MoveFirst()
            Do While Not K7.EOF
                SIVNO = K7!creditno
                Dim Ts3BL As ADODB.Recordset = Nothing

                Ts3BL = New ADODB.Recordset
                Ts3BL.Open("Select sum(amount-discount) as TSale from  creditdetail  where creditno ='" & Replace(LTrim(RTrim(SIVNO)), "'", "''") & "' and taxtype in (select taxplan.taxname from  taxplan where taxplanaccount = " & LTrim(Str(PC)) & ") ", Ds1, 3, -1)
                If Not IsDBNull(Ts3BL!tsale) Then
                    RDrAmount = RDrAmount + Format(Ts3BL!tsale, "#########0.00")

                    ts = "select * from party where pcode=" & K7!pcode
                    o9 = Nothing
                    o9 = New ADODB.Recordset
                    o9.Open(ts, Ds1, 3, -1)
                    o2c = o2c + Format(Ts3BL!tsale, "#########0.00")
                End If
                K7.MoveNext()
            Loop
        End If

        Dim RsT As ADODB.Recordset = Nothing

        RsT = New ADODB.Recordset
        Ts2N = " "
        AccType = " "
        ' Three passes cover money receipt, voucher and journal lines, in that order. Each pass
        ' adds to the totals built by the trading-document section.
        For Ts3 = 1 To 3
            If Ts3 = 1 Then
                RsT = K3
                Ts2N = "moneydetail"
                AccType = "MRT-"
            ElseIf Ts3 = 2 Then
                RsT = k4
                Ts2N = "voucherdetail"
                AccType = "VHR-"
            ElseIf Ts3 = 3 Then
                RsT = K6
                Ts2N = "journaldetail"
                AccType = "JRL-"
            ElseIf Ts3 = 4 Then
                RsT = T3d
                Ts2N = "footerdetail"
                AccType = ""
            ElseIf Ts3 = 5 Then
                RsT = Ts2
                Ts2N = "mjournaldetail"
                AccType = ""
            End If

            If RsT.RecordCount > 0 Then RsT.MoveFirst()
            Do While Not RsT.EOF

                ' Voucher and journal recordsets hold every line of the matching documents,
                ' including other parties' lines. This check keeps only the account's own entries.
                If RsT!pcode = PC Then
                    SIVNO = LTrim(RsT!mno)
                    ' The side is decided case-insensitively from `acctype`. A debit adds
                    ' `Dramount` and a credit subtracts `cramount`, and any other value is
                    ' ignored. For example, DR 500 and CR 200 give +300.
                    If UCase(RsT.Fields("acctype").Value) = "DR" Then
                        RDrAmount = RDrAmount + Format(RsT!Dramount, "##########0.00")
                        o2c = o2c + Format(RsT!Dramount, "#########0.00")
                    ElseIf UCase(RsT.Fields("acctype").Value) = "CR" Then
                        RCrAmount = RCrAmount + Format(RsT!cramount, "#########0.00")
                        o2c = o2c - Format(RsT!cramount, "#########0.00")
                    End If
                End If
                RsT.MoveNext()
            Loop
        Next


        ' Only the net is returned; the separate debit and credit totals stay local.
        ReturnSalePurchaseBalance = o2c
    End Function

End Module
