' Fills a ledger grid on the passed form for the party codes in PmLed. One static recordset is
' opened per transaction table. Every day from cdt1 to cdt2 is then walked, and each recordset is
' rescanned for that day's rows in a fixed order: purchases and transfers in, debit notes, sales,
' wholesale and transfers out, credit notes, then money, journal, voucher, footer and mjournal
' details. Each match appends a grid row and moves the shared ByRef running balance and the two
' side totals. A total row closes the grid, the totals are added into the GTOTAL and ptotal
' arrays, and a user log entry is written.
Partial Module Module2
    Public Sub LedgerMaster(ByRef myform As Object, ByRef constring As Object, ByRef p_Dt1 As Object, ByRef p_Dt2 As Object, ByRef cdt1 As Date, ByRef cdt2 As Date, ByRef P_TPROD1 As Object, ByRef I As Object, ByRef balance As Double, ByRef PmLed As Object, ByRef GTOTAL As Object, ByRef ptotal As Object, ByRef LoginOperator As Object, Optional ByRef RptMenuPath As String = "", Optional ByRef RptLegend As String = "")
        ' Any runtime error skips to the next statement. A lookup that finds no row therefore
        ' leaves its cell unwritten, and the scan carries on instead of stopping the report.
        On Error Resume Next
        Dim mnostr As String = String.Empty
        Dim str As String = String.Empty
        Dim vchstr As String = String.Empty
        Dim vhr As Integer
        Dim j As Integer
        Dim k As Integer
        Dim Prefixstr As String = String.Empty
        Dim prefix As String = String.Empty
        Dim namestr As String = String.Empty
        Dim Itemstr As String = String.Empty
        Dim Sstr As String = String.Empty
        Dim cn As New ADODB.Connection
        ' pms.ADOStrcnn receives the same connection string before this method opens its own
        ' connection cn, which every recordset below shares.
        pms.ADOStrcnn = constring
        cn.Open(constring)
        Dim p_blnfirstloop As String = String.Empty
        Dim tempdate As Date
        Dim TotalSaleAmt As Double = 0
        Dim TotalCreditAmt As Double = 0
        Dim ree As ADODB.Recordset = New ADODB.Recordset
        ' The first PARAMETER row supplies tinreportword and toutreportword. These serve as the
        ' transfer-in and transfer-out prefixes in column 2 and as labels inside the adjustment
        ' lists in column 7. ree is never moved, so it stays on that row for the whole run.
        Sstr = "SELECT * FROM PARAMETER"
        ree.Open(Sstr, cn, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
        ' Each source table gets its own recordset so that its cursor is independent during the
        ' day loop. r5, r8, r12 and r13 are reused for per-row lookups and are closed and reopened
        ' for every query.
        Dim r8 As ADODB.Recordset = New ADODB.Recordset
        Dim r4 As ADODB.Recordset = New ADODB.Recordset
        Dim r7 As ADODB.Recordset = New ADODB.Recordset
        Dim R1 As ADODB.Recordset = New ADODB.Recordset
        Dim r12 As ADODB.Recordset = New ADODB.Recordset
        Dim r13 As ADODB.Recordset = New ADODB.Recordset
        Dim r12arr(15) As String
        Dim rs As ADODB.Recordset = New ADODB.Recordset
        Dim r5 As ADODB.Recordset = New ADODB.Recordset
        Dim r9 As ADODB.Recordset = New ADODB.Recordset
        Dim r16 As ADODB.Recordset = New ADODB.Recordset
        Dim r2 As ADODB.Recordset = New ADODB.Recordset
        Dim r3 As ADODB.Recordset = New ADODB.Recordset
        Dim r17 As ADODB.Recordset = New ADODB.Recordset
        Dim r6 As ADODB.Recordset = New ADODB.Recordset
        Dim R181 As ADODB.Recordset = New ADODB.Recordset
        Dim R10 As ADODB.Recordset = New ADODB.Recordset
        Dim r11 As ADODB.Recordset = New ADODB.Recordset

        ' Each table is queried once for the whole p_Dt1..p_Dt2 range, using Access-style # date
        ' literals. PmLed is pasted directly after IN, so it must already be a parenthesised list
        ' such as (12,15). Static cursors give a usable RecordCount and allow MoveFirst, which the
        ' day loop needs to rewind every recordset on each day. The ORDER BY clause decides the
        ' order of rows within one day.
        Sstr = "select sale.* from sale where invdate between # " & p_Dt1 & "# and # " & p_Dt2 & "#  and pcode in  " & PmLed & " order by [invdate],autoinc"
        r9.Open(Sstr, cn, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)

        Sstr = "select wholesale.* from wholesale where invdate between # " & p_Dt1 & "# and # " & p_Dt2 & "#  and pcode IN " & PmLed & " order by [invdate],[invno]"
        r16.Open(Sstr, cn, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)

        ' Credit notes, like debit notes, transfers out and transfers in, are limited to rows
        ' whose postinginaccount is true. Sales, wholesale, purchases and the money, journal,
        ' voucher, footer and mjournal details carry no such filter.
        Sstr = "select credit.* from credit where creditdate between # " & p_Dt1 & "# and # " & p_Dt2 & "#  and pcode in  " & PmLed & " and postinginaccount = true order by [creditdate],val(creditno)"
        r2.Open(Sstr, cn, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)

        Sstr = "select debit.* from debit where creditdate between # " & p_Dt1 & "# and # " & p_Dt2 & "#  and postinginaccount = true and pcode in  " & PmLed & " order by [creditdate],val(creditno)"
        r3.Open(Sstr, cn, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)

        Sstr = "select transferout.* from transferout where invdate between # " & p_Dt1 & "# and # " & p_Dt2 & "#  and postinginaccount = true and pcode in  " & PmLed & " Order by [invdate],autoinc"
        r17.Open(Sstr, cn, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)

        ' The detail tables sort by mdate and then val(mno), so rows of one day come out in
        ' numeric order of their voucher number rather than text order.
        Sstr = "select moneydetail.* from moneydetail where mdate between # " & p_Dt1 & "# and # " & p_Dt2 & "#  and pcode in  " & PmLed & " order by [mdate],val(mno)"
        r4.Open(Sstr, cn, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)

        Sstr = "select voucherdetail.* from voucherdetail where mdate between # " & p_Dt1 & "# and # " & p_Dt2 & "#  and pcode in  " & PmLed & " order by [mdate],val(mno)"
        r7.Open(Sstr, cn, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)

        Sstr = "select journaldetail.* from journaldetail where mdate between # " & p_Dt1 & "# and # " & p_Dt2 & "#  and pcode in  " & PmLed & " order by [mdate],val(mno)"
        r6.Open(Sstr, cn, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)

        Sstr = "select footerdetail.* from footerdetail where mdate between # " & p_Dt1 & "# and # " & p_Dt2 & "#  and pcode in  " & PmLed & " order by [mdate],val(mno)"
        R181.Open(Sstr, cn, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)

        Sstr = "select mjournaldetail.* from mjournaldetail where mdate between # " & p_Dt1 & "# and # " & p_Dt2 & "#  and pcode in  " & PmLed & " order by [mdate],val(mno)"
        R10.Open(Sstr, cn, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)

        Sstr = "select purchase.* from purchase where sdate between # " & p_Dt1 & "# and # " & p_Dt2 & "#  and pcode in  " & PmLed & " order by [sdate],val(sno)"
        R1.Open(Sstr, cn, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)

        Sstr = "select transferin.* from transferin where sdate between # " & p_Dt1 & "# and # " & p_Dt2 & "#  and postinginaccount = true and pcode in  " & PmLed & " order by [sdate],val(sno)"
        r11.Open(Sstr, cn, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)

        ' There is one pass per calendar day from cdt1 to cdt2 inclusive. Rows are matched by
        ' exact Date equality with tempdate, so a stored value whose time part differs from
        ' tempdate's is skipped. Each day rescans every recordset in full, so the work grows with
        ' days times rows. When cdt1 is after cdt2, no ledger rows are emitted, only the total row
        ' and the blank row after it.
        tempdate = cdt1
        k = 0
        While tempdate <= cdt2
            Itemstr = " "
            namestr = " "
            j = 1
            ' j picks the source. 1 is purchases (R1) and 2 is transfers in (r11); both post on
            ' the credit side and lower the balance. rs only aliases the chosen recordset, so
            ' moving rs moves R1 or r11 itself.
            Do Until j > 2

                If j = 1 Then
                    rs = New ADODB.Recordset
                    rs = R1
                    namestr = "PUR-"
                    Itemstr = "purchasedetail"
                    prefix = "purchase"

                ElseIf j = 2 Then
                    rs = New ADODB.Recordset
                    rs = r11
                    namestr = ree.Fields("tinreportword").Value + "-"
                    Itemstr = "transferindetail"
                    prefix = "transferin"
                End If

                ' The recordset is rewound because the previous day's scan left it at EOF. The
                ' RecordCount guard skips MoveFirst on an empty recordset, whose EOF already ends
                ' the loop at once.
                If rs.RecordCount > 0 Then rs.MoveFirst()
                Do Until rs.EOF

                    If CDate(rs.Fields("sdate").Value) = tempdate Then
                        myform.MSHFlexGrid1.rows = myform.MSHFlexGrid1.rows + 1
                        myform.MSHFlexGrid1.TextMatrix(I, 0) = Format(tempdate, "dd/MM/yyyy")
                        ' Column 1 takes its name from the party with pcode 2, not from the row's
                        ' own pcode. r5 is closed first when open (State 1), because opening an
                        ' already open recordset fails.
                        Sstr = "SELECT PARTY.* FROM PARTY WHERE PARTY.PCODE=2"
                        If r5.State = 1 Then r5.Close()
                        r5.Open(Sstr, cn, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
                        ' Column 1 shows the gross and the invoice number, column 2 the prefix
                        ' plus sno, and column 4 the invoice amount. Str gives positive numbers a
                        ' leading space, hence the trimming.
                        myform.MSHFlexGrid1.TextMatrix(I, 1) = "By - " & LTrim(RTrim(r5.Fields("pname").Value)) & " (" & Format(rs.Fields("gross").Value, "#########0.00") & ", Inv-" + rs.Fields("invno").Value + " )"
                        myform.MSHFlexGrid1.TextMatrix(I, 2) = namestr & LTrim(RTrim(Str(rs.Fields("sno").Value)))
                        myform.MSHFlexGrid1.TextMatrix(I, 4) = Format(rs.Fields("invamt").Value, "########0.00")
                        TotalSaleAmt = TotalSaleAmt + rs.Fields("invamt").Value
                        myform.MSHFlexGrid1.TextMatrix(I, 3) = ""
                        ' On the credit side, invamt is subtracted. For example, an opening
                        ' balance of 500 and invamt of 200 leave 300, shown as "300.00 Dr.". A
                        ' further 450 leaves -150, shown as "150.00 Cr.", because the sign is
                        ' dropped and the suffix carries it. Exactly 0 falls to the else branch
                        ' and prints "0.00 Cr.".
                        balance = balance - rs.Fields("invamt").Value
                        If balance > 0 Then
                            myform.MSHFlexGrid1.TextMatrix(I, 5) = Format(balance, "########0.00") & " Dr."
                        Else
                            myform.MSHFlexGrid1.TextMatrix(I, 5) = Format(balance * -1, "########0.00") & " Cr."
                        End If
                        ' The header row of the source table is read again by sno to get remarks
                        ' and type. A type of PUR picks the purchase summary for column 9, and any
                        ' other value picks the transfer-in one. Single quotes inside sno are
                        ' doubled so they remain part of the quoted value.
                        Sstr = "select * from " & prefix & " where sno in('" & Replace(rs.Fields("SNO").Value & "", "'", "''") & "')"
                        If r5.State = 1 Then r5.Close()
                        r5.Open(Sstr, cn, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
                        myform.MSHFlexGrid1.TextMatrix(I, 6) = r5.Fields("remarks").Value
                        vchstr = ""
                        If r5.Fields("type").Value = "PUR" Then
                            vchstr = Sk_InvSummaryAsString(rs.Fields("sno").Value, "Purchase")
                        Else
                            vchstr = Sk_InvSummaryAsString(rs.Fields("sno").Value, "Transferin")
                        End If
                        myform.MSHFlexGrid1.TextMatrix(I, 9) = vchstr
                        vhr = 0
                        vchstr = "( "
                        ' Within this loop, only purchases build an adjustment list. It covers
                        ' adjustvalue rows of type 4 (label VHR/) and type 21 (label JRL/) whose
                        ' totype is Purchase and whose tono is this sno, each printing its fromno
                        ' and amount. Here the label appears once per group, not per row. Two type
                        ' 4 rows give "( VHR/12, Amt.300,45, Amt.20, )".
                        If namestr = "PUR-" Then
                            Sstr = "select adjustvalue.* from adjustvalue where type = 4 and totype = 'Purchase' and tono ='" & Replace(LTrim(rs.Fields("sno").Value), "'", "''") & "'"
                            r8.Open(Sstr, cn, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
                            If r8.RecordCount > 0 Then
                                r8.MoveFirst()
                                vchstr = vchstr + "VHR/"
                                vhr = vhr + 1
                                Do While Not r8.EOF
                                    vchstr = vchstr + LTrim(RTrim(r8.Fields("fromno").Value)) & ", Amt." & LTrim(RTrim(Str(r8.Fields("amount").Value))) & ","
                                    r8.MoveNext()
                                Loop
                            End If
                            ' r8 is closed after every query so it can be reopened for the next
                            ' group. vhr counts the groups that returned at least one row.
                            r8.Close()


                            Sstr = "select adjustvalue.* from adjustvalue where type = 21 and totype = 'Purchase' and tono ='" & Replace(LTrim(rs.Fields("sno").Value), "'", "''") & "'"
                            r8.Open(Sstr, cn, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
                            If r8.RecordCount > 0 Then
                                r8.MoveFirst()
                                vchstr = vchstr + "JRL/"
                                vhr = vhr + 1
                                Do While Not r8.EOF
                                    vchstr = vchstr + LTrim(RTrim(r8.Fields("fromno").Value)) & ", Amt." & LTrim(RTrim(Str(r8.Fields("amount").Value))) & ","
                                    r8.MoveNext()
                                Loop
                            End If
                            r8.Close()

                        End If
                        ' Column 7 is written only when some group matched, so a row with no
                        ' adjustments keeps an empty cell instead of a bare opening bracket.
                        If vhr > 0 Then
                            vchstr = vchstr + " )"
                            myform.MSHFlexGrid1.TextMatrix(I, 7) = vchstr
                        End If


                        I = I + 1
                    End If

                    rs.MoveNext()
                Loop
                j = j + 1
            Loop

            ' Debit notes (r3, dated by creditdate) post on the debit side. Gross goes to column
            ' 3, is added to TotalCreditAmt and raises the balance; for example, 300 Dr. plus a
            ' gross of 40 gives "340.00 Dr.". Column 1 names the party with pcode 6, and no
            ' adjustment list is built for these rows.
            If r3.RecordCount > 0 Then r3.MoveFirst()
            Do Until r3.EOF

                If CDate(r3.Fields("creditdate").Value) = tempdate Then
                    myform.MSHFlexGrid1.rows = myform.MSHFlexGrid1.rows + 1
                    myform.MSHFlexGrid1.TextMatrix(I, 0) = Format(tempdate, "dd/MM/yyyy")
                    Sstr = "select party.* from party where party.pcode=6"
                    If r5.State = 1 Then r5.Close()
                    r5.Open(Sstr, cn, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
                    myform.MSHFlexGrid1.TextMatrix(I, 1) = "To -  " & LTrim(RTrim(r5.Fields("pname").Value)) & " " & Format(r3.Fields("gross").Value, "#########0.00")
                    myform.MSHFlexGrid1.TextMatrix(I, 2) = "DBT - " & LTrim(RTrim(r3.Fields("creditno").Value))
                    myform.MSHFlexGrid1.TextMatrix(I, 3) = Format(r3.Fields("gross").Value, "########0.00")
                    TotalCreditAmt = TotalCreditAmt + r3.Fields("gross").Value
                    myform.MSHFlexGrid1.TextMatrix(I, 4) = ""
                    balance = balance + r3.Fields("gross").Value
                    If balance > 0 Then
                        myform.MSHFlexGrid1.TextMatrix(I, 5) = Format(balance, "########0.00") & " Dr."
                    Else
                        myform.MSHFlexGrid1.TextMatrix(I, 5) = Format(balance * -1, "########0.00") & " Cr."
                    End If
                    myform.MSHFlexGrid1.TextMatrix(I, 6) = r3.Fields("remarks").Value
                    I = I + 1
                End If

                r3.MoveNext()
            Loop
            Itemstr = " "
            namestr = " "
            j = 1
            ' The second group loop has j 1 for sales (r9), 2 for wholesale (r16) and 3 for
            ' transfers out (r17), all dated by invdate. All three are on the debit side: gross
            ' goes to column 3, TotalCreditAmt and the balance. The transfer-out prefix comes from
            ' toutreportword.
            Do Until j > 3

                If j = 1 Then
                    rs = r9
                    namestr = "SALE-"
                    Itemstr = "saledetail"
                    prefix = "sale"

                ElseIf j = 2 Then
                    rs = r16
                    namestr = "WHL-"
                    Itemstr = "wholesaledetail"
                    prefix = "sale"

                ElseIf j = 3 Then
                    rs = r17
                    namestr = ree.Fields("toutreportword").Value + "-"
                    Itemstr = "transferoutdetail"
                    prefix = "transferout"

                End If

                If rs.RecordCount > 0 Then rs.MoveFirst()
                Do Until rs.EOF

                    If CDate(rs.Fields("invdate").Value) = tempdate Then
                        myform.MSHFlexGrid1.rows = myform.MSHFlexGrid1.rows + 1
                        myform.MSHFlexGrid1.TextMatrix(I, 0) = Format(tempdate, "dd/MM/yyyy")

                        Sstr = "select party.* from party where party.pcode=3"
                        If r5.State = 1 Then r5.Close()
                        r5.Open(Sstr, cn, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
                        ' The name of the party with pcode 3 is written only when that party is
                        ' found; otherwise column 1 stays blank for this row.
                        If r5.RecordCount > 0 Then
                            myform.MSHFlexGrid1.TextMatrix(I, 1) = "To- " & LTrim(r5.Fields("pname").Value) & " (" & Format(rs.Fields("gross").Value, "########0.00") & ")"
                        End If
                        myform.MSHFlexGrid1.TextMatrix(I, 2) = namestr & LTrim(rs.Fields("invno").Value)
                        myform.MSHFlexGrid1.TextMatrix(I, 4) = ""
                        myform.MSHFlexGrid1.TextMatrix(I, 3) = Format(rs.Fields("gross").Value, "########0.00")
                        TotalCreditAmt = TotalCreditAmt + rs.Fields("gross").Value
                        balance = balance + rs.Fields("gross").Value
                        If balance > 0 Then
                            myform.MSHFlexGrid1.TextMatrix(I, 5) = Format(balance, "########0.00") & " Dr."
                        Else
                            myform.MSHFlexGrid1.TextMatrix(I, 5) = Format(balance * -1, "########0.00") & " Cr."
                        End If
                        ' The header is looked up by invno in the table named by prefix. A type of
                        ' SALE selects the sale summary for column 9, and any other value selects
                        ' the transfer-out summary.
                        Sstr = "select * from " & prefix & " where invno in ('" & Replace(rs.Fields("invno").Value & "", "'", "''") & "')"
                        If r5.State = 1 Then r5.Close()
                        r5.Open(Sstr, cn, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
                        myform.MSHFlexGrid1.TextMatrix(I, 6) = r5.Fields("remarks").Value
                        vchstr = ""
                        If r5.Fields("type").Value = "SALE" Then
                            vchstr = Sk_InvSummaryAsString(rs.Fields("invno").Value, "sale")
                        Else
                            vchstr = Sk_InvSummaryAsString(rs.Fields("invno").Value, "Transferout")
                        End If
                        myform.MSHFlexGrid1.TextMatrix(I, 9) = vchstr
                        vhr = 0
                        vchstr = "("
                        ' Only SALE- rows get an adjustment list here. The first query takes
                        ' adjustments of type 1 or 11 that start from this invoice (fromno) and
                        ' prints their tono. The label is chosen per row: type 1 is OCR/ when
                        ' totype is Credit and CDT/ otherwise, and type 11 is MRT/. One type 1 row
                        ' to note 7 for 50 gives "(CDT/7, Amt.50,)".
                        If namestr = "SALE-" Then
                            Sstr = "select adjustvalue.* from adjustvalue where (type = 1 or type = 11) and fromno ='" & Replace(LTrim(rs.Fields("invno").Value), "'", "''") & "'"
                            r8.Open(Sstr, cn, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
                            If r8.RecordCount > 0 Then
                                r8.MoveFirst()
                                vhr = vhr + 1
                                Do While Not r8.EOF
                                    If r8.Fields("type").Value = 1 Then
                                        If r8.Fields("totype").Value = "Credit" Then
                                            vchstr = vchstr + "OCR/"
                                        Else
                                            vchstr = vchstr + "CDT/"
                                        End If
                                    ElseIf r8.Fields("type").Value = 11 Then
                                        vchstr = vchstr + "MRT/"
                                    End If

                                    vchstr = vchstr + LTrim(RTrim(Str(r8.Fields("tono").Value))) & ", Amt." & LTrim(RTrim(Str(r8.Fields("amount").Value))) & ","
                                    r8.MoveNext()
                                Loop
                            End If
                            r8.Close()

                            ' The second query takes type 3, 20 or 15 adjustments with totype
                            ' Distribution that end at this invoice (tono). It prints their fromno
                            ' labelled CDT/, JRL/ or MRT/ respectively, and both groups share one
                            ' bracketed string.
                            Sstr = "select adjustvalue.* from adjustvalue where (type = 3 or type = 20 or type = 15) and totype = 'Distribution' and tono ='" & Replace(LTrim(rs.Fields("invno").Value), "'", "''") & "'"
                            r8.Open(Sstr, cn, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
                            If r8.RecordCount > 0 Then
                                r8.MoveFirst()
                                vhr = vhr + 1
                                Do While Not r8.EOF
                                    If r8.Fields("type").Value = 3 Then
                                        vchstr = vchstr + "CDT/"
                                    ElseIf r8.Fields("type").Value = 15 Then
                                        vchstr = vchstr + "MRT/"
                                    ElseIf r8.Fields("type").Value = 20 Then
                                        vchstr = vchstr + "JRL/"
                                    End If

                                    vchstr = vchstr + LTrim(RTrim(r8.Fields("fromno").Value)) & ", Amt." & LTrim(RTrim(Str(r8.Fields("amount").Value))) & ","
                                    r8.MoveNext()
                                Loop
                            End If
                            r8.Close()

                        End If
                        If vhr > 0 Then
                            vchstr = vchstr + ")"
                            myform.MSHFlexGrid1.TextMatrix(I, 7) = vchstr
                        End If
                        I = I + 1
                    End If
                    rs.MoveNext()
                Loop
                j = j + 1

            Loop


            ' Credit notes (r2, dated by creditdate) post on the credit side. Gross goes to column
            ' 4 and TotalSaleAmt and is subtracted from the balance, so a negative gross raises
            ' the balance. Column 1 names the party with pcode 7.
            If r2.RecordCount > 0 Then r2.MoveFirst()
            Do Until r2.EOF

                If CDate(r2.Fields("creditdate").Value) = tempdate Then
                    myform.MSHFlexGrid1.rows = myform.MSHFlexGrid1.rows + 1
                    myform.MSHFlexGrid1.TextMatrix(I, 0) = Format(tempdate, "dd/MM/yyyy")
                    Sstr = "SELECT PARTY.* FROM PARTY WHERE PCODE =7"
                    If r5.State = 1 Then r5.Close()
                    r5.Open(Sstr, cn, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
                    myform.MSHFlexGrid1.TextMatrix(I, 1) = "By - " + r5.Fields("pname").Value + "  (" + Format(r2.Fields("gross").Value, "########0.00") + ")"
                    myform.MSHFlexGrid1.TextMatrix(I, 2) = "CDT - " & LTrim(RTrim(r2.Fields("creditno").Value))
                    If r2.Fields("gross").Value > 0 Then
                        myform.MSHFlexGrid1.TextMatrix(I, 4) = Format(r2.Fields("gross").Value, "########0.00")
                    Else
                        myform.MSHFlexGrid1.TextMatrix(I, 4) = Format(r2.Fields("gross").Value, "########0.00")
                    End If
                    TotalSaleAmt = TotalSaleAmt + r2.Fields("gross").Value
                    myform.MSHFlexGrid1.TextMatrix(I, 3) = ""
                    balance = balance - r2.Fields("gross").Value
                    If balance > 0 Then
                        myform.MSHFlexGrid1.TextMatrix(I, 5) = Format(balance, "########0.00") & " Dr."
                    Else
                        myform.MSHFlexGrid1.TextMatrix(I, 5) = Format(balance * -1, "########0.00") & " Cr."
                    End If
                    myform.MSHFlexGrid1.TextMatrix(I, 6) = r2.Fields("remarks").Value
                    ' The credit note's list gathers six groups in order. First come type 1 rows
                    ' ending at this note (SALE/ with fromno) and type 21 CreditNote rows ending
                    ' here (JRL/ with fromno). Then come type 3 rows starting from this note to
                    ' Distribution (SALE/), TransferOut (toutreportword), Opening (O-Dist/) and
                    ' Journal (JRL/), each printed with tono.
                    vhr = 0
                    vchstr = "("
                    Sstr = "select adjustvalue.* from adjustvalue where type = 1 and tono ='" & Replace(LTrim(r2.Fields("creditno").Value), "'", "''") & "'"
                    r8.Open(Sstr, cn, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
                    If r8.RecordCount > 0 Then
                        r8.MoveFirst()
                        vhr = vhr + 1
                        Do While Not r8.EOF
                            If r8.Fields("type").Value = 1 Then
                                vchstr = vchstr + "SALE/"
                            End If
                            vchstr = vchstr + LTrim(RTrim(r8.Fields("fromno").Value)) & ", Amt." & LTrim(RTrim(Str(r8.Fields("amount").Value))) & ","
                            r8.MoveNext()
                        Loop
                    End If
                    r8.Close()
                    Sstr = "select adjustvalue.* from adjustvalue where type = 21 and totype = 'CreditNote' and tono ='" & Replace(LTrim(r2.Fields("creditno").Value), "'", "''") & "'"
                    r8.Open(Sstr, cn, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
                    If r8.RecordCount > 0 Then
                        r8.MoveFirst()
                        vhr = vhr + 1
                        Do While Not r8.EOF
                            If r8.Fields("type").Value = 21 Then
                                vchstr = vchstr + "JRL/"
                            End If
                            vchstr = vchstr + LTrim(RTrim(r8.Fields("fromno").Value)) & ", Amt." & LTrim(RTrim(Str(r8.Fields("amount").Value))) & ","
                            r8.MoveNext()
                        Loop
                    End If
                    r8.Close()

                    Sstr = "select adjustvalue.* from adjustvalue where (type = 3) and totype = 'Distribution' and fromno ='" & Replace(LTrim(r2.Fields("creditno").Value), "'", "''") & "'"
                    r8.Open(Sstr, cn, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
                    If r8.RecordCount > 0 Then
                        r8.MoveFirst()
                        vhr = vhr + 1
                        Do While Not r8.EOF
                            If r8.Fields("type").Value = 3 Then
                                vchstr = vchstr + "SALE/"
                            End If
                            vchstr = vchstr + LTrim(RTrim(r8.Fields("tono").Value)) & ", Amt." & LTrim(RTrim(Str(r8.Fields("amount").Value))) & ","
                            r8.MoveNext()
                        Loop
                    End If
                    r8.Close()

                    Sstr = "select adjustvalue.* from adjustvalue where (type = 3) and totype = 'TransferOut' and fromno ='" & Replace(LTrim(r2.Fields("creditno").Value), "'", "''") & "'"
                    r8.Open(Sstr, cn, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
                    If r8.RecordCount > 0 Then
                        r8.MoveFirst()
                        vhr = vhr + 1
                        Do While Not r8.EOF
                            If r8.Fields("type").Value = 3 Then
                                vchstr = vchstr + ree.Fields("toutreportword").Value + "/"
                            End If
                            vchstr = vchstr + LTrim(RTrim(r8.Fields("tono").Value)) & ", Amt." & LTrim(RTrim(Str(r8.Fields("amount").Value))) & ","
                            r8.MoveNext()
                        Loop
                    End If
                    r8.Close()
                    Sstr = "select adjustvalue.* from adjustvalue where (type = 3) and totype = 'Opening' and fromno ='" & Replace(LTrim(r2.Fields("creditno").Value), "'", "''") & "'"
                    r8.Open(Sstr, cn, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
                    If r8.RecordCount > 0 Then
                        r8.MoveFirst()
                        vhr = vhr + 1
                        Do While Not r8.EOF
                            If r8.Fields("type").Value = 3 Then
                                vchstr = vchstr + "O-Dist/"
                            End If
                            vchstr = vchstr + LTrim(RTrim(r8.Fields("tono").Value)) & ", Amt." & LTrim(RTrim(Str(r8.Fields("amount").Value))) & ","
                            r8.MoveNext()
                        Loop
                    End If
                    r8.Close()

                    Sstr = "select adjustvalue.* from adjustvalue where (type = 3) and totype = 'Journal' and fromno ='" & Replace(LTrim(r2.Fields("creditno").Value), "'", "''") & "'"
                    r8.Open(Sstr, cn, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
                    If r8.RecordCount > 0 Then
                        r8.MoveFirst()
                        vhr = vhr + 1
                        Do While Not r8.EOF
                            If r8.Fields("type").Value = 3 Then
                                vchstr = vchstr + "JRL/"
                            End If
                            vchstr = vchstr + LTrim(RTrim(r8.Fields("tono").Value)) & ", Amt." & LTrim(RTrim(Str(r8.Fields("amount").Value))) & ","
                            r8.MoveNext()
                        Loop
                    End If
                    r8.Close()
                    If vhr > 0 Then
                        vchstr = vchstr + ")"
                        myform.MSHFlexGrid1.TextMatrix(I, 7) = vchstr
                    End If
                    I = I + 1
                End If

                r2.MoveNext()
            Loop
            ' The third group loop covers the double-entry details: j 1 is money (r4), 2 journal
            ' (r6), 3 voucher (r7), 4 footer (R181) and 5 mjournal (R10). Itemstr names the detail
            ' table used for the contra-party lookup, str the header table holding narration and
            ' payment details, and namestr the column 2 prefix. namestr also selects the
            ' adjustment groups.
            Itemstr = " "
            namestr = " "
            str = " "
            j = 1
            Do Until j > 5

                If j = 1 Then
                    rs = r4
                    Itemstr = "moneydetail"
                    str = "[Money]"
                    namestr = "MRT-"

                ElseIf j = 2 Then
                    rs = r6
                    Itemstr = "journaldetail"
                    str = "Journal"
                    namestr = "JRL-"

                ElseIf j = 3 Then
                    rs = r7
                    Itemstr = "voucherdetail"
                    str = "Voucher"
                    namestr = "VHR-"

                ElseIf j = 4 Then
                    ' Footer rows have no prefix. Column 2 is built from their own type field, and
                    ' they use partycode and their own remarks instead of pcode and a header
                    ' table.
                    rs = R181
                    Itemstr = "footerdetail"
                    str = ""
                    namestr = ""

                ElseIf j = 5 Then
                    ' Mjournal rows get an empty prefix, so column 2 shows the bare mno and no
                    ' adjustment list is built for them.
                    rs = R10
                    Itemstr = "mjournaldetail"
                    str = "Mjournal"
                    namestr = ""

                End If

                If rs.RecordCount > 0 Then rs.MoveFirst()
                Do Until rs.EOF

                    If CDate(rs.Fields("mdate").Value) = tempdate Then
                        myform.MSHFlexGrid1.rows = myform.MSHFlexGrid1.rows + 1
                        myform.MSHFlexGrid1.TextMatrix(I, 0) = Format(tempdate, "dd/MM/yyyy")

                        If j <> 4 Then
                            myform.MSHFlexGrid1.TextMatrix(I, 2) = namestr & LTrim(rs.Fields("mno").Value)
                        Else
                            myform.MSHFlexGrid1.TextMatrix(I, 2) = rs.Fields("type").Value & "-" & LTrim(rs.Fields("mno").Value)
                        End If
                        ' mnostr holds the left-trimmed voucher number used to find the other side
                        ' of the same voucher.
                        mnostr = LTrim(rs.Fields("mno").Value)

                        ' The side comes from acctype, compared case-insensitively. For DR,
                        ' dramount is added on the debit side, and column 1 names the first row by
                        ' autoinc in the same detail table with this mno and acctype CR, joined to
                        ' party for its name. Footer rows instead look for acctype DR through
                        ' partycode.
                        If UCase(rs.Fields("acctype").Value) = "DR" Then
                            If j <> 4 Then
                                Sstr = "select " & Itemstr & ".pcode,party.pname as p2str from " & Itemstr & " inner join party on " & Itemstr & ".pcode = party.pcode where mno ='" & Replace(LTrim(mnostr), "'", "''") & "' and ucase(acctype) = 'CR' order by autoinc "
                            Else
                                Sstr = "select " & Itemstr & ".partycode,party.pname as p2str from " & Itemstr & " inner join party on " & Itemstr & ".partycode = party.pcode where mno ='" & Replace(LTrim(mnostr), "'", "''") & "' and ucase(acctype) = 'DR' order by autoinc "
                            End If
                            ' r12 is read straight after Open. If the voucher has no row on the
                            ' other side, the read raises an error that is skipped, and column 1
                            ' stays blank while the amount is still posted.
                            r12.Open(Sstr, cn, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
                            myform.MSHFlexGrid1.TextMatrix(I, 1) = "To " + r12.Fields("p2str").Value
                            myform.MSHFlexGrid1.TextMatrix(I, 4) = ""
                            TotalCreditAmt = TotalCreditAmt + rs.Fields("dramount").Value

                            myform.MSHFlexGrid1.TextMatrix(I, 3) = Format(rs.Fields("dramount").Value, "########0.00")
                            balance = balance + rs.Fields("dramount").Value
                            r12.Close()
                        Else
                            ' For CR the mirror case applies: the first DR row of the same mno
                            ' names the party after "By", and cramount goes to column 4 and
                            ' TotalSaleAmt and is subtracted. A row whose acctype is neither DR
                            ' nor CR posts no amount but still shows the current balance in column
                            ' 5.
                            If UCase(rs.Fields("acctype").Value) = "CR" Then
                                If j <> 4 Then
                                    Sstr = "select " & Itemstr & ".pcode,party.pname as p2str from " & Itemstr & " inner join party on " & Itemstr & ".pcode = party.pcode where mno ='" & Replace(LTrim(mnostr), "'", "''") & "' and ucase(acctype) = 'DR' order by autoinc "
                                Else
                                    Sstr = "select " & Itemstr & ".partycode,party.pname as p2str from " & Itemstr & " inner join party on " & Itemstr & ".partycode = party.pcode where mno ='" & Replace(LTrim(mnostr), "'", "''") & "' and ucase(acctype) = 'CR' order by autoinc "
                                End If
                                r12.Open(Sstr, cn, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
                                myform.MSHFlexGrid1.TextMatrix(I, 1) = "By " & r12.Fields("p2str").Value
                                myform.MSHFlexGrid1.TextMatrix(I, 4) = Format(rs.Fields("cramount").Value, "########0.00")
                                TotalSaleAmt = TotalSaleAmt + rs.Fields("cramount").Value
                                myform.MSHFlexGrid1.TextMatrix(I, 3) = ""
                                balance = balance - rs.Fields("cramount").Value
                                r12.Close()
                            End If
                        End If

                        If balance > 0 Then
                            myform.MSHFlexGrid1.TextMatrix(I, 5) = Format(balance, "########0.00") & " Dr."
                        Else
                            myform.MSHFlexGrid1.TextMatrix(I, 5) = Format(balance * -1, "########0.00") & " Cr."
                        End If
                        If j <> 4 Then
                            ' For all but footer rows, the header table named by str is read by
                            ' mno. A non-null narration goes to column 6. When mop is anything
                            ' other than C, column 8 gets mopno, mopdate, moppay, mopbank and
                            ' cleardate, with dates formatted as dd/MM/yy.
                            Sstr = "select " & str & ".* from " & str & " where mno='" & Replace(LTrim(rs.Fields("mno").Value), "'", "''") & "'"
                            r13.Open(Sstr, cn, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
                            If r13.RecordCount > 0 Then
                                If Not IsDBNull(r13.Fields("narration").Value) Then
                                    myform.MSHFlexGrid1.TextMatrix(I, 6) = r13.Fields("narration").Value

                                End If
                                If r13.Fields("mop").Value <> "C" Then
                                    myform.MSHFlexGrid1.TextMatrix(I, 8) = "No. " + LTrim(RTrim(r13.Fields("mopno").Value)) + " Dt." + Format(r13.Fields("mopdate").Value, "dd/MM/yy") + ", " + LTrim(RTrim(r13.Fields("moppay").Value)) + ", " + LTrim(RTrim(r13.Fields("mopbank").Value)) + " C. Dt." + Format(r13.Fields("cleardate").Value, "dd/MM/yy")
                                End If
                            End If
                            r13.Close()
                        Else
                            ' Footer rows take column 6 from their own remarks field.
                            myform.MSHFlexGrid1.TextMatrix(I, 6) = rs.Fields("remarks").Value
                        End If
                        vhr = 0
                        vchstr = "("
                        ' Money receipts (MRT-) list type 15 adjustments starting from this mno,
                        ' each with tono. These go to Distribution (SALE/), Opening (OPS/),
                        ' TransferOut (toutreportword) and Journal (JRL/). Then come type 11 rows
                        ' ending at this mno, labelled SALE/ with fromno; these are the same rows
                        ' a sale lists as MRT/ from its own side.
                        If namestr = "MRT-" Then
                            Sstr = "select adjustvalue.* from adjustvalue where (type = 15 ) and totype = 'Distribution' and fromno ='" & Replace(LTrim(rs.Fields("mno").Value), "'", "''") & "'"
                            r8.Open(Sstr, cn, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
                            If r8.RecordCount > 0 Then
                                r8.MoveFirst()
                                vhr = vhr + 1
                                Do While Not r8.EOF
                                    If r8.Fields("type").Value = 15 Then
                                        vchstr = vchstr + "SALE/"
                                    End If
                                    vchstr = vchstr + LTrim(RTrim(r8.Fields("tono").Value)) & ", Amt." & LTrim(RTrim(Str(r8.Fields("amount").Value))) & ","
                                    r8.MoveNext()
                                Loop
                            End If
                            r8.Close()
                            Sstr = "select adjustvalue.* from adjustvalue where (type = 15 ) and totype = 'Opening' and fromno ='" & Replace(LTrim(rs.Fields("mno").Value), "'", "''") & "'"
                            r8.Open(Sstr, cn, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
                            If r8.RecordCount > 0 Then
                                r8.MoveFirst()
                                vhr = vhr + 1
                                Do While Not r8.EOF
                                    If r8.Fields("type").Value = 15 Then
                                        vchstr = vchstr + "OPS/"
                                    End If
                                    vchstr = vchstr + LTrim(RTrim(r8.Fields("tono").Value)) & ", Amt." & LTrim(RTrim(Str(r8.Fields("amount").Value))) & ","
                                    r8.MoveNext()
                                Loop
                            End If
                            r8.Close()

                            Sstr = "select adjustvalue.* from adjustvalue where (type = 15 ) and totype = 'TransferOut' and fromno ='" & Replace(LTrim(rs.Fields("mno").Value), "'", "''") & "'"
                            r8.Open(Sstr, cn, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
                            If r8.RecordCount > 0 Then
                                r8.MoveFirst()
                                vhr = vhr + 1
                                Do While Not r8.EOF
                                    If r8.Fields("type").Value = 15 Then
                                        vchstr = vchstr + ree.Fields("toutreportword").Value + "/"
                                    End If
                                    vchstr = vchstr + LTrim(RTrim(r8.Fields("tono").Value)) & ", Amt." & LTrim(RTrim(Str(r8.Fields("amount").Value))) & ","
                                    r8.MoveNext()
                                Loop
                            End If
                            r8.Close()

                            Sstr = "select adjustvalue.* from adjustvalue where (type = 15 ) and totype = 'Journal' and fromno ='" & Replace(LTrim(rs.Fields("mno").Value), "'", "''") & "'"
                            r8.Open(Sstr, cn, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
                            If r8.RecordCount > 0 Then
                                r8.MoveFirst()
                                vhr = vhr + 1
                                Do While Not r8.EOF
                                    If r8.Fields("type").Value = 15 Then
                                        vchstr = vchstr + "JRL/"
                                    End If
                                    vchstr = vchstr + LTrim(RTrim(r8.Fields("tono").Value)) & ", Amt." & LTrim(RTrim(Str(r8.Fields("amount").Value))) & ","
                                    r8.MoveNext()
                                Loop
                            End If
                            r8.Close()
                            Sstr = "select adjustvalue.* from adjustvalue where (type = 11)  and tono ='" & Replace(LTrim(rs.Fields("mno").Value), "'", "''") & "'"
                            r8.Open(Sstr, cn, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
                            If r8.RecordCount > 0 Then
                                r8.MoveFirst()
                                vhr = vhr + 1
                                Do While Not r8.EOF
                                    If r8.Fields("type").Value = 11 Then
                                        vchstr = vchstr + "SALE/"
                                    End If
                                    vchstr = vchstr + LTrim(RTrim(r8.Fields("fromno").Value)) & ", Amt." & LTrim(RTrim(Str(r8.Fields("amount").Value))) & ","
                                    r8.MoveNext()
                                Loop
                            End If
                            r8.Close()
                        ElseIf namestr = "VHR-" Then
                            Sstr = "select adjustvalue.* from adjustvalue where (type = 4 ) and totype = 'Purchase' and fromno ='" & Replace(LTrim(rs.Fields("mno").Value), "'", "''") & "'"
                            r8.Open(Sstr, cn, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
                            If r8.RecordCount > 0 Then
                                r8.MoveFirst()
                                vhr = vhr + 1
                                Do While Not r8.EOF
                                    If r8.Fields("type").Value = 4 Then
                                        vchstr = vchstr + "PUR/"
                                    End If
                                    vchstr = vchstr + LTrim(RTrim(r8.Fields("tono").Value)) & ", Amt." & LTrim(RTrim(Str(r8.Fields("amount").Value))) & ","
                                    r8.MoveNext()
                                Loop
                            End If
                            r8.Close()

                            Sstr = "select adjustvalue.* from adjustvalue where (type = 4 ) and totype = 'TransferIn' and fromno ='" & Replace(LTrim(rs.Fields("mno").Value), "'", "''") & "'"
                            r8.Open(Sstr, cn, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
                            If r8.RecordCount > 0 Then
                                r8.MoveFirst()
                                vhr = vhr + 1
                                Do While Not r8.EOF
                                    If r8.Fields("type").Value = 4 Then
                                        vchstr = vchstr + ree.Fields("tinreportword").Value + "/"
                                    End If
                                    vchstr = vchstr + LTrim(RTrim(r8.Fields("tono").Value)) & ", Amt." & LTrim(RTrim(Str(r8.Fields("amount").Value))) & ","
                                    r8.MoveNext()
                                Loop
                            End If
                            r8.Close()

                            Sstr = "select adjustvalue.* from adjustvalue where (type = 4 ) and totype = 'Journal' and fromno ='" & Replace(LTrim(rs.Fields("mno").Value), "'", "''") & "'"
                            r8.Open(Sstr, cn, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
                            If r8.RecordCount > 0 Then
                                r8.MoveFirst()
                                vhr = vhr + 1
                                Do While Not r8.EOF
                                    If r8.Fields("type").Value = 4 Then
                                        vchstr = vchstr + "JRL/"
                                    End If
                                    vchstr = vchstr + LTrim(RTrim(r8.Fields("tono").Value)) & ", Amt." & LTrim(RTrim(Str(r8.Fields("amount").Value))) & ","
                                    r8.MoveNext()
                                Loop
                            End If
                            r8.Close()
                            Sstr = "select adjustvalue.* from adjustvalue where (type = 4 ) and totype = 'Opening' and fromno ='" & Replace(LTrim(rs.Fields("mno").Value), "'", "''") & "'"
                            r8.Open(Sstr, cn, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
                            If r8.RecordCount > 0 Then
                                r8.MoveFirst()
                                vhr = vhr + 1
                                Do While Not r8.EOF
                                    If r8.Fields("type").Value = 4 Then
                                        vchstr = vchstr + "OPUR/"
                                    End If
                                    vchstr = vchstr + LTrim(RTrim(r8.Fields("tono").Value)) & ", Amt." & LTrim(RTrim(Str(r8.Fields("amount").Value))) & ","
                                    r8.MoveNext()
                                Loop
                            End If
                            r8.Close()
                        ElseIf namestr = "JRL-" Then
                            Sstr = "select adjustvalue.* from adjustvalue where (type = 21 ) and totype = 'Purchase' and fromno ='" & Replace(LTrim(rs.Fields("mno").Value), "'", "''") & "'"
                            r8.Open(Sstr, cn, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
                            If r8.RecordCount > 0 Then
                                r8.MoveFirst()
                                vhr = vhr + 1
                                Do While Not r8.EOF
                                    If r8.Fields("type").Value = 21 Then
                                        vchstr = vchstr + "PUR/"
                                    End If
                                    vchstr = vchstr + LTrim(RTrim(r8.Fields("tono").Value)) & ", Amt." & LTrim(RTrim(Str(r8.Fields("amount").Value))) & ","
                                    r8.MoveNext()
                                Loop
                            End If
                            r8.Close()

                            Sstr = "select adjustvalue.* from adjustvalue where (type = 21 ) and totype = 'TransferIn' and fromno ='" & Replace(LTrim(rs.Fields("mno").Value), "'", "''") & "'"
                            r8.Open(Sstr, cn, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
                            If r8.RecordCount > 0 Then
                                r8.MoveFirst()
                                vhr = vhr + 1
                                Do While Not r8.EOF
                                    If r8.Fields("type").Value = 21 Then
                                        vchstr = vchstr + ree.Fields("tinreportword").Value + "/"
                                    End If
                                    vchstr = vchstr + LTrim(RTrim(r8.Fields("tono").Value)) & ", Amt." & LTrim(RTrim(Str(r8.Fields("amount").Value))) & ","
                                    r8.MoveNext()
                                Loop
                            End If
                            r8.Close()

                            Sstr = "select adjustvalue.* from adjustvalue where (type = 21 ) and totype = 'OpeningCR' and fromno ='" & Replace(LTrim(rs.Fields("mno").Value), "'", "''") & "'"
                            r8.Open(Sstr, cn, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
                            If r8.RecordCount > 0 Then
                                r8.MoveFirst()
                                vhr = vhr + 1
                                Do While Not r8.EOF
                                    If r8.Fields("type").Value = 21 Then
                                        vchstr = vchstr + "OCR/"
                                    End If
                                    vchstr = vchstr + LTrim(RTrim(r8.Fields("tono").Value)) & ", Amt." & LTrim(RTrim(Str(r8.Fields("amount").Value))) & ","
                                    r8.MoveNext()
                                Loop
                            End If
                            r8.Close()
                            Sstr = "select adjustvalue.* from adjustvalue where (type = 21 ) and totype = 'CreditNote' and fromno ='" & Replace(LTrim(rs.Fields("mno").Value), "'", "''") & "'"
                            r8.Open(Sstr, cn, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
                            If r8.RecordCount > 0 Then
                                r8.MoveFirst()
                                vhr = vhr + 1
                                Do While Not r8.EOF
                                    If r8.Fields("type").Value = 21 Then
                                        vchstr = vchstr + "CDT/"
                                    End If
                                    vchstr = vchstr + LTrim(RTrim(r8.Fields("tono").Value)) & ", Amt." & LTrim(RTrim(Str(r8.Fields("amount").Value))) & ","
                                    r8.MoveNext()
                                Loop
                            End If
                            r8.Close()

                            Sstr = "select adjustvalue.* from adjustvalue where (type = 21 ) and totype = 'Journal' and fromno ='" & Replace(LTrim(rs.Fields("mno").Value), "'", "''") & "'"
                            r8.Open(Sstr, cn, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
                            If r8.RecordCount > 0 Then
                                r8.MoveFirst()
                                vhr = vhr + 1
                                Do While Not r8.EOF
                                    If r8.Fields("type").Value = 21 Then
                                        vchstr = vchstr + "JRL/"
                                    End If
                                    vchstr = vchstr + LTrim(RTrim(r8.Fields("tono").Value)) & ", Amt." & LTrim(RTrim(Str(r8.Fields("amount").Value))) & ","
                                    r8.MoveNext()
                                Loop
                            End If
                            r8.Close()
                            Sstr = "select adjustvalue.* from adjustvalue where (type = 20 ) and totype = 'Distribution' and fromno ='" & Replace(LTrim(rs.Fields("mno").Value), "'", "''") & "'"
                            r8.Open(Sstr, cn, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
                            If r8.RecordCount > 0 Then
                                r8.MoveFirst()
                                vhr = vhr + 1
                                Do While Not r8.EOF
                                    If r8.Fields("type").Value = 20 Then
                                        vchstr = vchstr + "SALE/"
                                    End If
                                    vchstr = vchstr + LTrim(RTrim(r8.Fields("tono").Value)) & ", Amt." & LTrim(RTrim(Str(r8.Fields("amount").Value))) & ","
                                    r8.MoveNext()
                                Loop
                            End If
                            r8.Close()
                            Sstr = "select adjustvalue.* from adjustvalue where type = 20  and totype = 'Opening' and fromno ='" & Replace(LTrim(rs.Fields("mno").Value), "'", "''") & "'"
                            r8.Open(Sstr, cn, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
                            If r8.RecordCount > 0 Then
                                r8.MoveFirst()
                                vhr = vhr + 1
                                Do While Not r8.EOF
                                    If r8.Fields("type").Value = 20 Then
                                        vchstr = vchstr + "O-Dist/"
                                    End If
                                    vchstr = vchstr + LTrim(RTrim(r8.Fields("tono").Value)) & ", Amt." & LTrim(RTrim(Str(r8.Fields("amount").Value))) & ","
                                    r8.MoveNext()
                                Loop
                            End If
                            r8.Close()

                            Sstr = "select adjustvalue.* from adjustvalue where (type = 20 ) and totype = 'TransferOut' and fromno ='" & Replace(LTrim(rs.Fields("mno").Value), "'", "''") & "'"
                            r8.Open(Sstr, cn, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
                            If r8.RecordCount > 0 Then
                                r8.MoveFirst()
                                vhr = vhr + 1
                                Do While Not r8.EOF
                                    If r8.Fields("type").Value = 20 Then
                                        vchstr = vchstr + ree.Fields("toutreportword").Value + "/"
                                    End If
                                    vchstr = vchstr + LTrim(RTrim(r8.Fields("tono").Value)) & ", Amt." & LTrim(RTrim(Str(r8.Fields("amount").Value))) & ","
                                    r8.MoveNext()
                                Loop
                            End If
                            r8.Close()

                            Sstr = "select adjustvalue.* from adjustvalue where (type = 20 ) and totype = 'Journal' and fromno ='" & Replace(LTrim(rs.Fields("mno").Value), "'", "''") & "'"
                            r8.Open(Sstr, cn, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
                            If r8.RecordCount > 0 Then
                                r8.MoveFirst()
                                vhr = vhr + 1
                                Do While Not r8.EOF
                                    If r8.Fields("type").Value = 20 Then
                                        vchstr = vchstr + "JRL/"
                                    End If
                                    vchstr = vchstr + LTrim(RTrim(r8.Fields("tono").Value)) & ", Amt." & LTrim(RTrim(Str(r8.Fields("amount").Value))) & ","
                                    r8.MoveNext()
                                Loop
                            End If
                            r8.Close()

                            ' This query names its columns, since only tono, amount and type are
                            ' read below.
                            Sstr = "select tono,amount,type,totype from adjustvalue where (type = 4)  and totype = 'Journal' and tono ='" & Replace(LTrim(rs.Fields("mno").Value), "'", "''") & "'"
                            r8.Open(Sstr, cn, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
                            If r8.RecordCount > 0 Then
                                r8.MoveFirst()
                                vhr = vhr + 1
                                Do While Not r8.EOF
                                    If r8.Fields("type").Value = 4 Then
                                        vchstr = vchstr + "VHR/"
                                    End If
                                    vchstr = vchstr + LTrim(RTrim(r8.Fields("tono").Value)) & ", Amt." & LTrim(RTrim(Str(r8.Fields("amount").Value))) & ","
                                    r8.MoveNext()
                                Loop
                            End If
                            r8.Close()

                        End If
                        ' Footer and mjournal rows always leave vhr at 0, because their empty
                        ' namestr matches none of the branches above.
                        If vhr > 0 Then
                            vchstr = vchstr + ")"
                            myform.MSHFlexGrid1.TextMatrix(I, 7) = vchstr
                        End If
                        I = I + 1
                    End If
                    rs.MoveNext()
                Loop
                j = j + 1
            Loop
            ' Next day. Each group scan rewinds its recordset, so nothing carries between days
            ' except balance, the two totals and I.
            tempdate = tempdate.AddDays(1)
        End While
        I = I + 1
        myform.MSHFlexGrid1.rows = myform.MSHFlexGrid1.rows + 1
        I = myform.MSHFlexGrid1.rows - 1
        myform.MSHFlexGrid1.row = I - 1
        myform.MSHFlexGrid1.col = 0
        myform.MSHFlexGrid1.CellBackColor = Color.Blue
        myform.MSHFlexGrid1.row = I
        myform.MSHFlexGrid1.col = 1
        myform.MSHFlexGrid1.CellBackColor = Color.Yellow
        myform.MSHFlexGrid1.TextMatrix(I, 1) = "Total : "
        myform.MSHFlexGrid1.row = I
        myform.MSHFlexGrid1.col = 3
        myform.MSHFlexGrid1.CellBackColor = Color.Yellow
        ' The column 4 figure is the sum of all credit-side amounts and the column 3 figure the
        ' sum of all debit-side amounts, matching the columns the rows used. Across calls, slot 0
        ' of GTOTAL and ptotal collects credit-side sums and slot 1 debit-side sums.
        myform.MSHFlexGrid1.TextMatrix(I, 4) = Format(TotalSaleAmt, "########0.00")
        GTOTAL(0) = GTOTAL(0) + TotalSaleAmt
        ptotal(0) = ptotal(0) + TotalSaleAmt
        myform.MSHFlexGrid1.row = I
        myform.MSHFlexGrid1.col = 4
        myform.MSHFlexGrid1.CellBackColor = Color.Yellow
        myform.MSHFlexGrid1.TextMatrix(I, 3) = Format(TotalCreditAmt, "########0.00")
        GTOTAL(1) = GTOTAL(1) + TotalCreditAmt
        ptotal(1) = ptotal(1) + TotalCreditAmt
        myform.MSHFlexGrid1.row = I
        myform.MSHFlexGrid1.col = 5
        myform.MSHFlexGrid1.CellBackColor = Color.Yellow
        ' The closing balance is shown unsigned with Dr. or Cr., as on each row, but slot 2
        ' receives it signed in both branches. Closing balances of 300 and -120 from two calls
        ' therefore add 180 to slot 2.
        If balance > 0 Then
            myform.MSHFlexGrid1.TextMatrix(I, 5) = Format(balance, "########0.00") & " Dr."
            GTOTAL(2) = GTOTAL(2) + balance
            ptotal(2) = ptotal(2) + balance
        Else
            myform.MSHFlexGrid1.TextMatrix(I, 5) = Format(balance * -1, "########0.00") & " Cr."
            GTOTAL(2) = GTOTAL(2) + balance
            ptotal(2) = ptotal(2) + balance
        End If


        myform.MSHFlexGrid1.rows = myform.MSHFlexGrid1.rows + 1
        I = I + 1
        balance = 0
        TotalSaleAmt = 0
        TotalCreditAmt = 0
        ' The form's Text, the first 200 characters of Label3's text, the connection string and
        ' LoginOperator are passed to PmsUtl.WriteUserlog; the remaining arguments are fixed
        ' values.
        PmsUtl.WriteUserlog(myform.Text, Mid(myform.Label3.Text, 1, 200), constring, LoginOperator, "", "", "", "", Nothing, 1, 0)
    End Sub
End Module
