' Fills a flex grid on the calling form with a sales register for a date range, built from sale
' invoices, posted transfer-out invoices, or both. One SQL query picks the rows, and qtype decides
' which query is built. Each invoice row then costs further per-row queries: return refunds,
' district, product names and linked credit notes. Day subtotals and a grand total are added into
' the grid. Columns are placed partly by fixed index, partly after mrec account columns, and
' partly by offsets from the grid's right edge, so the caller must size the grid's columns to
' match the flags passed.
Imports PmsEssacNet4v2.PmsEssac

Partial Module Module2
    ''' <summary>
    ''' Reads and writes the grid myform.MSHFlexGrid1 and returns the index of the last row it used,
    ''' so a caller can continue below it. Grid rows start at Row_Pos + 1. qtype 3 reports sales and
    ''' transfer-outs together, 1 reports sales only and 2 reports transfer-outs only. dType 1 adds
    ''' day totals. stype 1 adds a block of party and invoice detail columns. Show_refamt adds
    ''' refund and net-after-refund columns. mrec is the number of account columns that come before
    ''' the rounded-off column.
    ''' </summary>
    Public Function RG_SaleBillAll_Multi(ByVal myform As Object, ByVal constring As String, ByVal p_Dt1 As String, ByVal p_Dt2 As String, ByVal cdt1 As Date, ByVal cdt2 As Date, ByVal qtype As Object, ByVal dType As Object, ByVal stype As Object, ByVal mrec As Object, ByVal P_AcName As Object, Optional Show_refamt As Boolean = False, Optional ByVal Row_Pos As Long = 0) As Long

        ' Any statement that raises an error is skipped and execution goes on with the next one.
        ' For example, a lookup that finds no row leaves its grid cell unwritten instead of
        ' stopping the report.
        On Error Resume Next
        Dim B1, strsql, FldName, BS2, D1, sstr1, RetType, rsadjust2, rsC, rsD As Object
        Dim Rec, srno, srno1, RecSno, SDATE, BS1, BSS, [TYPE], No, amt, sss, SNO As Object
        Dim RefundAmt, NetAmt, RefundSql, TotRefund, TotNetRefund As Object
        Dim creditno, creditnoSale, z, creditamount, tempINVNO As Object
        Dim dtot_1, dtot_2, dtot_3, dtot_4, dtot_5, dtot_6 As Object
        Dim k1 As Integer

        Dim conobj As New ADODB.Connection
        ' Every query in this function, including the ones run once per row, goes through this
        ' single connection.
        conobj.Open(constring)

        Dim Rectemp1, Rectemp2, Rectemp, Rec_Temp, Rec_Temp1, RsA, RsRefund As New ADODB.Recordset
        Dim total, TotalDis, TotalTax, TCashdis, TFrght, RoundedOff, TGross, tot_8, Rgross, tot_9 As Double
        Dim RTOT_1, RTot_2, RTot_3, RTot_4, RTot_5, RTot_6, RTot_7, RTOT_8, RTot_9, RTot_10 As Double
        Dim RecordsetEmp, Rstt As New ADODB.Recordset

        ' Any # characters are removed first because each date is later wrapped in Access #
        ' delimiters inside the SQL. A value that arrives already wrapped is therefore not wrapped
        ' twice.
        p_Dt1 = Replace(p_Dt1 & "", "#", "")
        p_Dt2 = Replace(p_Dt2 & "", "#", "")

        B1 = 1
        strsql = "'S' as a1,val(mid(invno," & LTrim(RTrim(Str(B1))) & ")) as a2,"

        FldName = "SELECT * FROM parameter"
        If (Rstt.State = 1) Then Rstt.Close()
        ' A static cursor (3) is used so that RecordCount and field reads work on this one-row
        ' settings table. Only the first row is read.
        Rstt.Open(FldName, conobj, 3, -1)
        Dim SaleReportWord As String = String.Empty
        Dim ToutReportWord As String = String.Empty
        ' A non-empty report word becomes a prefix on sale invoice numbers in column 0. For
        ' example, "INV" turns invoice S001 into "INV-S001". An empty setting adds no prefix.
        If Rstt.Fields("SaleReportWord").Value <> "" Then
            SaleReportWord = Rstt.Fields("SaleReportWord").Value & "-"
        End If
        If Rstt.Fields("ToutReportWord").Value <> "" Then
            ToutReportWord = Rstt.Fields("ToutReportWord").Value & "-"
        End If

        ' BillSeriesSize is the character position where the numeric part of a sale invoice number
        ' is taken to begin.
        BS2 = Rstt.Fields("BillSeriesSize").Value
        D1 = 1

        ' The a2 sort key is the number found from that position on. With BillSeriesSize 3 and
        ' invno "AB12", mid gives "12" and val gives 12, so sale invoices sort by number rather
        ' than as text. Transfer-outs start at position 1, so their whole number is used.
        strsql = "'S' as a1, val(mid(invno," & LTrim(RTrim(Str(BS2))) & ")) as a2,"
        sstr1 = "'T' as a1, val(mid(invno," & LTrim(RTrim(Str(D1))) & ")) as a2,"

        ' qtype 3 combines sale rows and the transfer-out rows flagged postinginreport into one
        ' result. Every row in it has Type1 '1', so every fetched row becomes a grid line.
        If qtype = 3 Then 'all
            ' The union is ordered by date, then by the type column, then by the numeric a2 key.
            ' Within one day, rows therefore group by type before they are ordered by invoice
            ' number.
            FldName = "(select sale.address1 as sadd1,sale.address2 as sadd2,'1' as Type1, " + strsql + _
                 " type,invno,invdate,sale.pcode,total,prodwisetax,prodwisediscount,gross,cashdiscount,frieght,salespersonno,invoicetype,paid,remarks,roundedoff, party.pname as PName, Party.Address1 as Address1, Party.city as City,party.address2 AS ADDRESS2,party.phone1 AS PHONE1,party.phone2 AS PHONE2,party.phone3 AS PHONE3,party.contactperson AS CONTACTPERSON,party.transport AS TRANSPORT,party.cdate AS CDATE,party.cstno,party.bname, Party_1.Pname as SalesMan from (sale left join party on sale.pcode = party.pcode) Left Join Party as Party_1 on sale.salespersonno=Party_1.pcode where invdate between # " & p_Dt1 & "# and # " & p_Dt2 & "# ) " & _
                                     " union ((select transferout.address1 as sadd1, transferout.address2 as sadd2,'1' as Type1, " + sstr1 + _
                                      " type,invno,invdate,transferout.pcode,total,prodwisetax,prodwisediscount,gross,cashdiscount,frieght,salespersonno,invoicetype,paid,remarks,roundedoff, party.pname as pname, party.address1 as address1, party.city as city,party.address2 AS ADDRESS2,party.phone1 AS PHONE1,party.phone2 AS PHONE2,party.phone3 AS PHONE3,party.contactperson AS CONTACTPERSON,party.transport AS TRANSPORT,party.cdate AS CDATE,party.cstno,party.bname, Party_1.Pname as SalesMan from (transferout left join party on transferout.pcode = party.pcode)  " & _
                                      " Left Join Party as Party_1 on transferout.salespersonno = Party_1.pcode where  transferout.postinginreport=TRUE AND invdate between # " & p_Dt1 & "# and # " & p_Dt2 & "# )) order by [invdate],type,a1,a2,invno"

            If (Rectemp.State = 1) Then Rectemp.Close()
            ' Only this main result is walked forward with MoveNext. Its RecordCount is never
            ' read.
            Rectemp.Open(FldName, conobj, 2, -1)
            RetType = "'SALE','TOUT'"

        ElseIf qtype = 1 Then

            ' This is the sale invoice part of the qtype 1 union. No1 is the same numeric sort key
            ' as a2 above, starting at BillSeriesSize.
            rsadjust2 = "select sale.address1 as sadd1,sale.address2 as sadd2, '1' as Type1,sale.type,invno,invdate,sale.pcode,total,prodwisetax,prodwisediscount,gross,cashdiscount,frieght,salespersonno,invoicetype,paid,remarks,roundedoff, party.pname as pname, party.address1 as address1, party.city as city,party.address2 AS ADDRESS2,party.phone1 AS PHONE1,party.phone2 AS PHONE2,party.phone3 AS PHONE3,party.contactperson AS CONTACTPERSON,party.transport AS TRANSPORT,party.cdate AS CDATE,party.cstno,party.bname, Party_1.Pname as SalesMan,val(mid(invno," & LTrim(Str(BS2)) & ")) as No1 from (sale left join party on sale.pcode =party.pcode) Left Join Party As Party_1 on sale.salespersonno = party_1.pcode where invdate between # " & p_Dt1 & "# and # " & p_Dt2 & "# "

            ' These are adjustment rows whose target (tono) is a sale, marked Type1 '2'. The pname
            ' column holds the source number fromno. They take part in ordering and in the credit
            ' lookup below, but they are never written as grid lines.
            rsC = "select sale.address1 as sadd1,sale.address2 as sadd2,'2' as Type1,'3' as Type ,tono as invno, invdate, pcode, total,prodwisetax,prodwisediscount,adjustvalue.amount as gross,cashdiscount,frieght, salespersonno,invoicetype,paid,remarks,roundedoff, fromno as pname, '' as address1, '' as city,'' AS ADDRESS2,'' AS PHONE1,'' AS PHONE2,'' AS PHONE3,'' AS CONTACTPERSON,'' AS TRANSPORT,'' AS CDATE,''AS CSTNO,''AS BNAME, '' as SalesMan,val(mid(invno," & LTrim(Str(BS2)) & ")) as No1 from (adjustvalue left join sale on adjustvalue.tono = sale.invno) where invdate between # " & p_Dt1 & "# and # " & p_Dt2 & "#  and adjustvalue.type = 3 and adjustvalue.totype = 'Distribution' "

            ' These are adjustment rows whose source (fromno) is a sale, marked Type1 '3', with
            ' tono in the pname column. Like the Type1 '2' rows, they produce no grid line of
            ' their own.
            rsD = "select sale.address1 as sadd1,sale.address2 as sadd2,'3' as Type1,'1' as Type,fromNo as invno, invdate, pcode, total,prodwisetax,prodwisediscount,adjustvalue.amount as gross,cashdiscount,frieght, salespersonno,invoicetype,paid,remarks,roundedoff, tono as pname, '' as address1, '' as city,'' AS ADDRESS2,'' AS PHONE1,'' AS PHONE2,'' AS PHONE3,'' AS CONTACTPERSON,'' AS TRANSPORT,'' AS CDATE, ''AS CSTNO,''AS BNAME,  '' as SalesMan,val(mid(invno," & LTrim(Str(BS2)) & ")) as No1 from (adjustvalue left join sale on adjustvalue.fromno = sale.invno) where invdate between # " & p_Dt1 & "# and # " & p_Dt2 & "#  and adjustvalue.type = 1 and adjustvalue.totype = 'CreditNote' "

            ' UNION, unlike UNION ALL, drops rows that are identical in every selected column.
            FldName = rsadjust2 & " union " & rsC & " Union " & rsD

            If (Rectemp.State = 1) Then Rectemp.Close()
            ' The rows are ordered by date, then by the numeric part of the invoice number.
            Rectemp.Open(FldName & " order by invdate,No1", conobj, 2, -1)
            RetType = "'SALE'"
        ElseIf qtype = 2 Then

            ' This is the transfer-out version of the qtype 1 union. Only transferout rows with
            ' postinginreport = TRUE are included. D1 is 1, so No1 is the value of the whole
            ' invoice number.
            rsadjust2 = "select transferout.address1 as sadd1, transferout.address2 as sadd2,'1' as Type1,transferout.type,invno,invdate,transferout.pcode,total,prodwisetax,prodwisediscount,gross,cashdiscount,frieght,salespersonno,invoicetype,paid,remarks,roundedoff, party.pname as pname, party.address1 as address1, party.city as city,party.address2 AS ADDRESS2,party.phone1 AS PHONE1,party.phone2 AS PHONE2,party.phone3 AS PHONE3,party.contactperson AS CONTACTPERSON,party.transport AS TRANSPORT,party.cdate AS CDATE,party.cstno,party.bname, Party_1.Pname as SalesMan,val(mid(invno," & LTrim(Str(D1)) & ")) as No1 from (transferout left join party on transferout.pcode =party.pcode) Left Join Party As Party_1 on transferout.salespersonno = party_1.pcode where  transferout.postinginreport=TRUE AND invdate between # " & p_Dt1 & "# and # " & p_Dt2 & "# "

            rsC = "select transferout.address1 as sadd1, transferout.address2 as sadd2,'2' as Type1,'3' as Type ,tono as invno, invdate, pcode, total,prodwisetax,prodwisediscount,adjustvalue.amount as gross,cashdiscount,frieght, salespersonno,invoicetype,paid,remarks,roundedoff, fromno as pname, '' as address1, '' as city,'' AS ADDRESS2,'' AS PHONE1,'' AS PHONE2,'' AS PHONE3,'' AS CONTACTPERSON,'' AS TRANSPORT,'' AS CDATE,''AS CSTNO,''AS BNAME,  '' as SalesMan,val(mid(invno," & LTrim(Str(D1)) & ")) as No1 from (adjustvalue left join transferout on adjustvalue.tono = transferout.invno) where  transferout.postinginreport=TRUE AND invdate between # " & p_Dt1 & "# and # " & p_Dt2 & "#  and adjustvalue.type = 3 and adjustvalue.totype = 'TransferOut' "

            rsD = "select transferout.address1 as sadd1, transferout.address2 as sadd2,'3' as Type1,'1' as Type,fromNo as invno, invdate, pcode, total,prodwisetax,prodwisediscount,adjustvalue.amount as gross,cashdiscount,frieght, salespersonno,invoicetype,paid,remarks,roundedoff, tono as pname, '' as address1, '' as city,'' AS ADDRESS2,'' AS PHONE1,'' AS PHONE2,'' AS PHONE3,'' AS CONTACTPERSON,'' AS TRANSPORT,'' AS CDATE,''AS CSTNO,''AS BNAME,  '' as SalesMan,val(mid(invno," & LTrim(Str(D1)) & ")) as No1 from (adjustvalue left join transferout on adjustvalue.fromno = transferout.invno) where  transferout.postinginreport=TRUE AND invdate between # " & p_Dt1 & "# and # " & p_Dt2 & "#  and adjustvalue.type = 1 and adjustvalue.totype = 'CreditNote' "

            FldName = rsadjust2 & " union " & rsC & " Union " & rsD

            If (Rectemp.State = 1) Then Rectemp.Close()
            Rectemp.Open(FldName & " order by invdate,No1", conobj, 2, -1)
            RetType = "'TOUT'"
        End If

        ' The grid is always grown by one row before Rec moves to it, so set_TextMatrix never
        ' addresses a row past the end. The first row written is Row_Pos + 1.
        Rec = Row_Pos
        srno = 0
        ' srno1 is the last fixed column, 9. Footer cells at srno1 + mrec + n line up with the
        ' detail columns that come after the account columns.
        srno1 = 9
        RecSno = 0

        myform.MSHFlexGrid1.Rows = myform.MSHFlexGrid1.Rows + 1
        Rec = Rec + 1

        ' Each fetched row may produce a grid line and may write credit-note text onto the line
        ' above.
        While Rectemp.EOF = False

            If dType = 1 Then
                ' A change of date writes the accumulated totals of the previous day as a "Day
                ' Total" row before the new day's first invoice. SDATE starts empty, so the very
                ' first record also takes this branch and writes a row of zeros.
                If SDATE <> Format(CDate(Rectemp.Fields("invdate").Value), "dd/MM/yyyy") Then

                    SDATE = Format(CDate(Rectemp.Fields("invdate").Value), "dd/MM/yyyy")
                    myform.MSHFlexGrid1.set_TextMatrix(Rec, 2, "Day Total")
                    myform.MSHFlexGrid1.set_TextMatrix(Rec, 5, Format(total, "########0.00"))
                    myform.MSHFlexGrid1.set_TextMatrix(Rec, 6, Format(TotalDis, "########0.00"))
                    myform.MSHFlexGrid1.set_TextMatrix(Rec, 7, Format(TotalTax, "########0.00"))

                    ' The day net is total + tax − product discount. For example, 1000 + 50 − 20 =
                    ' 1030. Its column counts from the right edge and moves by two when the refund
                    ' columns are present.
                    If stype = 1 Then
                        If Show_refamt = True Then
                            myform.MSHFlexGrid1.set_TextMatrix(Rec, myform.MSHFlexGrid1.get_Cols() - 16, Format(total + TotalTax - TotalDis, "########0.00"))
                        Else
                            myform.MSHFlexGrid1.set_TextMatrix(Rec, myform.MSHFlexGrid1.get_Cols() - 14, Format(total + TotalTax - TotalDis, "########0.00"))
                        End If
                    Else
                        If Show_refamt = True Then
                            myform.MSHFlexGrid1.set_TextMatrix(Rec, myform.MSHFlexGrid1.get_Cols() - 3, Format(total + TotalTax - TotalDis, "########0.00"))
                        Else
                            myform.MSHFlexGrid1.set_TextMatrix(Rec, myform.MSHFlexGrid1.get_Cols() - 1, Format(total + TotalTax - TotalDis, "########0.00"))

                        End If
                    End If
                    ' BS1 holds the day's refunds and BSS the day's net-after-refund amounts. Both
                    ' are kept only when Show_refamt is set.
                    If Show_refamt = True Then
                        If stype = 1 Then
                            myform.MSHFlexGrid1.set_TextMatrix(Rec, myform.MSHFlexGrid1.get_Cols() - 15, Format(Val(BS1), "########0.00"))
                            myform.MSHFlexGrid1.set_TextMatrix(Rec, myform.MSHFlexGrid1.get_Cols() - 14, Format(Val(BSS), "########0.00"))
                        Else
                            myform.MSHFlexGrid1.set_TextMatrix(Rec, myform.MSHFlexGrid1.get_Cols() - 2, Format(Val(BS1), "########0.00"))
                            myform.MSHFlexGrid1.set_TextMatrix(Rec, myform.MSHFlexGrid1.get_Cols() - 1, Format(Val(BSS), "########0.00"))
                        End If
                    End If
                    myform.MSHFlexGrid1.set_TextMatrix(Rec, 8, Format(TCashdis, "########0.00"))
                    myform.MSHFlexGrid1.set_TextMatrix(Rec, 9, Format(TFrght, "########0.00"))
                    ' These five footer cells follow the account columns: rounded off, gross,
                    ' gross of invoicetype 1, gross of other types, and paid.
                    myform.MSHFlexGrid1.set_TextMatrix(Rec, srno1 + mrec + 1, Format(RoundedOff, "########0.00"))
                    myform.MSHFlexGrid1.set_TextMatrix(Rec, srno1 + mrec + 2, Format(TGross, "########0.00"))
                    myform.MSHFlexGrid1.set_TextMatrix(Rec, srno1 + mrec + 3, Format(tot_8, "########0.00"))
                    myform.MSHFlexGrid1.set_TextMatrix(Rec, srno1 + mrec + 4, Format(Rgross, "########0.00"))
                    myform.MSHFlexGrid1.set_TextMatrix(Rec, srno1 + mrec + 5, Format(tot_9, "########0.00"))

                    ' After the subtotal row is written, the grid moves to a fresh row and every
                    ' day accumulator is zeroed, so the next day starts from nothing.
                    myform.MSHFlexGrid1.Rows = myform.MSHFlexGrid1.Rows + 1
                    Rec = Rec + 1
                    total = 0
                    TotalDis = 0
                    TotalTax = 0
                    TCashdis = 0
                    TFrght = 0
                    RoundedOff = 0
                    TGross = 0
                    tot_8 = 0
                    Rgross = 0
                    tot_9 = 0
                    BS1 = 0
                    BSS = 0

                End If

            End If
            ' Only Type1 '1' rows become grid lines. Adjustment rows skip straight to the
            ' credit-note lookup.
            [TYPE] = Rectemp.Fields("Type1").Value
            No = LTrim(RTrim(Rectemp.Fields("invno").Value))
            If [TYPE] = "1" Then
                If Rectemp.Fields("type").Value = "SALE" Then

                    myform.MSHFlexGrid1.set_TextMatrix(Rec, 0, SaleReportWord & LTrim(RTrim(Rectemp.Fields("invno").Value)))
                    No = LTrim(RTrim(Rectemp.Fields("invno").Value))
                ElseIf Rectemp.Fields("type").Value = "TOUT" Then
                    myform.MSHFlexGrid1.set_TextMatrix(Rec, 0, ToutReportWord & LTrim(RTrim(Rectemp.Fields("invno").Value)))
                    ' Transfer-out numbers go through Str before trimming, while sale numbers are
                    ' trimmed as they stand.
                    No = LTrim(RTrim(Str(Rectemp.Fields("invno").Value)))
                End If
                amt = 0
                sss = ""
                ' RecSno counts the invoice lines written. The grand-total label shows it, for
                ' example "Total-42".
                RecSno = RecSno + 1
                myform.MSHFlexGrid1.set_TextMatrix(Rec, 1, Format(Rectemp.Fields("invdate").Value, "dd/MM/yy"))
                SNO = Rectemp.Fields("pcode").Value
                myform.MSHFlexGrid1.set_TextMatrix(Rec, 2, Rectemp.Fields("pname").Value)
                myform.MSHFlexGrid1.set_TextMatrix(Rec, 3, Rectemp.Fields("address1").Value)
                myform.MSHFlexGrid1.set_TextMatrix(Rec, 4, Rectemp.Fields("city").Value)
                myform.MSHFlexGrid1.set_TextMatrix(Rec, 5, Format(Rectemp.Fields("total").Value, "########0.00"))
                ' Each value is added after formatting to two decimals. The running grand totals
                ' (RTOT_*) and day totals therefore sum the same rounded figures that the cells
                ' show.
                RTOT_1 = RTOT_1 + Format(Rectemp.Fields("total").Value, "########0.00")
                total = total + Format(Rectemp.Fields("total").Value, "########0.00")
                myform.MSHFlexGrid1.set_TextMatrix(Rec, 6, Format(Rectemp.Fields("prodwisediscount").Value, "########0.00"))
                RTot_2 = RTot_2 + Format(Rectemp.Fields("prodwisediscount").Value, "########0.00")
                TotalDis = TotalDis + Format(Rectemp.Fields("prodwisediscount").Value, "########0.00")
                myform.MSHFlexGrid1.set_TextMatrix(Rec, 7, Format(Rectemp.Fields("prodwisetax").Value, "########0.00"))
                RTot_3 = RTot_3 + Format(Rectemp.Fields("prodwisetax").Value, "########0.00")
                TotalTax = TotalTax + Format(Rectemp.Fields("prodwisetax").Value, "########0.00")

                ' With stype 1, the net column sits 14 columns from the right edge, or 16 with
                ' refund columns, to leave room for the 13 detail columns. Otherwise it is the
                ' last column, or the third from last.
                If stype = 1 Then
                    '1 for netbalance

                    If Show_refamt = True Then
                        ' The net is computed from the raw fields. For example, total 1000, tax 50
                        ' and discount 20 show as 1030.00.
                        myform.MSHFlexGrid1.set_TextMatrix(Rec, myform.MSHFlexGrid1.get_Cols() - 16, Format(Rectemp.Fields("total").Value + Rectemp.Fields("prodwisetax").Value - Rectemp.Fields("prodwisediscount").Value, "########0.00"))
                    Else
                        myform.MSHFlexGrid1.set_TextMatrix(Rec, myform.MSHFlexGrid1.get_Cols() - 14, Format(Rectemp.Fields("total").Value + Rectemp.Fields("prodwisetax").Value - Rectemp.Fields("prodwisediscount").Value, "########0.00"))
                    End If
                Else

                    If Show_refamt = True Then
                        myform.MSHFlexGrid1.set_TextMatrix(Rec, myform.MSHFlexGrid1.get_Cols() - 3, Format(Rectemp.Fields("total").Value + Rectemp.Fields("prodwisetax").Value - Rectemp.Fields("prodwisediscount").Value, "########0.00"))
                    Else
                        myform.MSHFlexGrid1.set_TextMatrix(Rec, myform.MSHFlexGrid1.get_Cols() - 1, Format(Rectemp.Fields("total").Value + Rectemp.Fields("prodwisetax").Value - Rectemp.Fields("prodwisediscount").Value, "########0.00"))

                    End If
                End If

                ' The refund is the sum of amount + tax − discount over the return-detail lines
                ' whose creditno equals this invoice number. Sale returns are looked up for SALE
                ' rows and transfer-out returns for all other rows.
                If Show_refamt = True Then
                    RefundAmt = 0
                    NetAmt = 0
                    If (RsRefund.State = 1) Then RsRefund.Close()
                    If Rectemp.Fields("type").Value = "SALE" Then
                        ' Single quotes in the invoice number are doubled so that the value stays
                        ' inside the SQL string literal.
                        RefundSql = "select sum (refund) as refund from (SELECT (salesreturndetail.amount+ salesreturndetail.taxamount- salesreturndetail.discount) as refund FROM salesreturndetail where creditno='" & Replace(Rectemp.Fields("invno").Value & "", "'", "''") & "')"
                        If (RsRefund.State = 1) Then RsRefund.Close()
                        RsRefund.Open(RefundSql, conobj, 3, -1)
                    Else
                        RefundSql = "select sum (refund) as refund from (SELECT (toutreturndetail.amount+ toutreturndetail.taxamount- toutreturndetail.discount) as refund FROM toutreturndetail where creditno='" & Replace(Rectemp.Fields("invno").Value & "", "'", "''") & "')"
                        If (RsRefund.State = 1) Then RsRefund.Close()
                        RsRefund.Open(RefundSql, conobj, 3, -1)
                    End If
                    ' An aggregate over no matching lines still returns one row holding Null. That
                    ' is why the Null check, and not only RecordCount, decides between the sum and
                    ' "0.00".
                    If RsRefund.RecordCount > 0 Then
                        If Not IsDBNull(RsRefund.Fields("refund").Value) Then
                            RefundAmt = RsRefund.Fields("refund").Value
                            TotRefund = TotRefund + Val(RefundAmt)
                            BS1 = BS1 + Val(RefundAmt)
                            If stype = 1 Then
                                myform.MSHFlexGrid1.set_TextMatrix(Rec, myform.MSHFlexGrid1.get_Cols() - 15, Format(Val(RefundAmt), "########0.00"))
                            Else
                                myform.MSHFlexGrid1.set_TextMatrix(Rec, myform.MSHFlexGrid1.get_Cols() - 2, Format(Val(RefundAmt), "########0.00"))
                            End If
                        Else
                            If stype = 1 Then
                                myform.MSHFlexGrid1.set_TextMatrix(Rec, myform.MSHFlexGrid1.get_Cols() - 15, "0.00")
                            Else
                                myform.MSHFlexGrid1.set_TextMatrix(Rec, myform.MSHFlexGrid1.get_Cols() - 2, "0.00")
                            End If
                        End If
                    Else
                        If stype = 1 Then
                            myform.MSHFlexGrid1.set_TextMatrix(Rec, myform.MSHFlexGrid1.get_Cols() - 15, "0.00")
                        Else
                            myform.MSHFlexGrid1.set_TextMatrix(Rec, myform.MSHFlexGrid1.get_Cols() - 2, "0.00")
                        End If
                    End If
                End If

                srno = srno + 1
                If Show_refamt = True Then
                    If stype = 1 Then
                        ' The net after refund is built from the net cell just written to the
                        ' grid, so it uses the rounded figure that is shown. RefundAmt stays 0
                        ' when there is no refund.
                        NetAmt = myform.MSHFlexGrid1.get_TextMatrix(Rec, myform.MSHFlexGrid1.get_Cols() - 16)
                    Else
                        NetAmt = myform.MSHFlexGrid1.get_TextMatrix(Rec, myform.MSHFlexGrid1.get_Cols() - 3)
                    End If
                    If stype = 1 Then
                        ' For example, a net cell of 1030.00 with a refund of 130 shows 900.00.
                        ' The same difference is added to the day (BSS) and grand (TotNetRefund)
                        ' net totals.
                        myform.MSHFlexGrid1.set_TextMatrix(Rec, myform.MSHFlexGrid1.get_Cols() - 14, Format(Val(NetAmt) - Val(RefundAmt), "########0.00"))
                    Else
                        myform.MSHFlexGrid1.set_TextMatrix(Rec, myform.MSHFlexGrid1.get_Cols() - 1, Format(Val(NetAmt) - Val(RefundAmt), "########0.00"))
                    End If
                    TotNetRefund = TotNetRefund + Val(NetAmt) - Val(RefundAmt)
                    BSS = BSS + Val(NetAmt) - Val(RefundAmt)
                End If

                myform.MSHFlexGrid1.set_TextMatrix(Rec, 8, Format(Rectemp.Fields("cashdiscount").Value, "########0.00"))
                RTot_4 = RTot_4 + Format(Rectemp.Fields("cashdiscount").Value, "########0.00")
                TCashdis = TCashdis + Format(Rectemp.Fields("cashdiscount").Value, "########0.00")

                myform.MSHFlexGrid1.set_TextMatrix(Rec, 9, Format(Rectemp.Fields("frieght").Value, "########0.00"))
                RTot_5 = RTot_5 + Format(Rectemp.Fields("frieght").Value, "########0.00")
                TFrght = TFrght + Format(Rectemp.Fields("frieght").Value, "########0.00")


                ' srno is reset to 9, so the account columns, when present, begin at column 10.
                srno = 9

                If mrec > 0 Then
                    creditno = ""
                    creditnoSale = ""
                    creditno = Rectemp.Fields("invno").Value
                    creditnoSale = Rectemp.Fields("type").Value
                    k1 = 1
                    ' k1 and this row's invoice number and type are passed, and then column 1 of
                    ' each P_AcName row is written to the next account column, one column per row.
                    Sk_ModFooterdetail.Sk_AcValueInFooterdetail(creditno, creditnoSale, k1, P_AcName, Nothing, Nothing, Nothing, Nothing)
                    For z = LBound(P_AcName, 1) To UBound(P_AcName, 1)
                        creditamount = P_AcName(z, 1)
                        srno = srno + 1
                        myform.MSHFlexGrid1.set_TextMatrix(Rec, srno, Format(creditamount, "########0.00"))

                    Next
                End If

                ' The column trace goes like this with mrec 2 and two account rows. Rounded off
                ' goes to 12 and gross to 13. Gross then goes to 14 for invoicetype 1, or to 15
                ' otherwise. Paid goes to 16, remarks to 17 and salesman to 18.
                srno = srno + 1
                myform.MSHFlexGrid1.set_TextMatrix(Rec, srno, Format(Rectemp.Fields("roundedoff").Value, "########0.00"))
                RTot_6 = RTot_6 + Format(Rectemp.Fields("roundedoff").Value, "########0.00")
                RoundedOff = RoundedOff + Format(Rectemp.Fields("roundedoff").Value, "########0.00")
                srno = srno + 1
                myform.MSHFlexGrid1.set_TextMatrix(Rec, srno, Format(Rectemp.Fields("gross").Value, "########0.00"))
                RTot_7 = RTot_7 + Format(Rectemp.Fields("gross").Value, "########0.00")
                TGross = TGross + Format(Rectemp.Fields("gross").Value, "########0.00")

                srno = srno + 1
                ' Gross fills one of two columns depending on the invoice type. The type-1 and
                ' other-type sums go into tot_8/RTOT_8 and Rgross/RTot_9.
                If Rectemp.Fields("invoicetype").Value = 1 Then
                    myform.MSHFlexGrid1.set_TextMatrix(Rec, srno, Format(Rectemp.Fields("gross").Value, "########0.00"))
                    RTOT_8 = RTOT_8 + Format(Rectemp.Fields("gross").Value, "########0.00")
                    tot_8 = tot_8 + Format(Rectemp.Fields("gross").Value, "########0.00")
                Else
                    myform.MSHFlexGrid1.set_TextMatrix(Rec, srno + 1, Format(Rectemp.Fields("gross").Value, "########0.00"))
                    RTot_9 = RTot_9 + Format(Rectemp.Fields("gross").Value, "########0.00")
                    Rgross = Rgross + Format(Rectemp.Fields("gross").Value, "########0.00")
                End If
                ' The paid amount is shown and summed only for invoicetype 2. For every other type
                ' the column is left blank.
                srno = srno + 2
                If Rectemp.Fields("invoicetype").Value = 2 Then
                    myform.MSHFlexGrid1.set_TextMatrix(Rec, srno, Format(Rectemp.Fields("paid").Value, "########0.00"))
                    RTot_10 = RTot_10 + Format(Rectemp.Fields("paid").Value, "########0.00")
                    tot_9 = tot_9 + Format(Rectemp.Fields("paid").Value, "########0.00")
                End If

                srno = srno + 1
                myform.MSHFlexGrid1.set_TextMatrix(Rec, srno, Rectemp.Fields("remarks").Value)
                srno = srno + 1
                myform.MSHFlexGrid1.set_TextMatrix(Rec, srno, IIf(IsDBNull(Rectemp.Fields("salesman").Value), "", Rectemp.Fields("salesman").Value))
                ' This skips the credit-note, net and refund columns: 3 of them, or 5 with
                ' refunds. The detail block that follows then fills exactly the last 13 columns of
                ' the grid.
                If stype = 1 Then
                    If Show_refamt Then
                        srno = srno + 5
                    Else
                        srno = srno + 3
                    End If

                    srno = srno + 1
                    myform.MSHFlexGrid1.set_TextMatrix(Rec, srno, Rectemp.Fields("ADDRESS2").Value)
                    ' The district name is looked up for this row's party code. The code is put
                    ' into the SQL without quotes, as a number.
                    FldName = "SELECT DISTINCT(district.districtname) FROM district RIGHT JOIN party ON party.partydistrict=district.districtno WHERE PARTY.PCODE =" & Rectemp.Fields("PCODE").Value & ""
                    If (RecordsetEmp.State = 1) Then RecordsetEmp.Close()
                    RecordsetEmp.Open(FldName, conobj, 3, -1)

                    If RecordsetEmp.RecordCount > 0 Then RecordsetEmp.MoveFirst()
                    srno = srno + 1
                    ' A Null district name shows as an empty cell.
                    myform.MSHFlexGrid1.set_TextMatrix(Rec, srno, IIf(IsDBNull(RecordsetEmp.Fields("DISTRICTNAME").Value), "", RecordsetEmp.Fields("DISTRICTNAME").Value))

                    srno = srno + 1
                    myform.MSHFlexGrid1.set_TextMatrix(Rec, srno, Rectemp.Fields("PHONE1").Value)
                    srno = srno + 1
                    myform.MSHFlexGrid1.set_TextMatrix(Rec, srno, Rectemp.Fields("PHONE2").Value)
                    srno = srno + 1
                    myform.MSHFlexGrid1.set_TextMatrix(Rec, srno, Rectemp.Fields("PHONE3").Value)
                    srno = srno + 1
                    myform.MSHFlexGrid1.set_TextMatrix(Rec, srno, Rectemp.Fields("CONTACTPERSON").Value)
                    srno = srno + 1
                    myform.MSHFlexGrid1.set_TextMatrix(Rec, srno, Format(Rectemp.Fields("CDATE").Value, "dd/MM/yy"))

                    ' This lists the distinct product names on the invoice's saledetail lines,
                    ' sorted by name. Quotes in the number are doubled here as well.
                    FldName = "SELECT DISTINCT(product.pname)AS PNAME FROM product RIGHT JOIN saledetail ON saledetail.pno1=product.pno1 WHERE saledetail.INVNO='" & Replace(Rectemp.Fields("INVNO").Value & "", "'", "''") & "' ORDER BY product.pname "
                    If (RecordsetEmp.State = 1) Then RecordsetEmp.Close()
                    RecordsetEmp.Open(FldName, conobj, 3, -1)
                    ' The names are joined with commas. For example, three products give "A,B,C".
                    ' An invoice without detail lines leaves the cell empty.
                    Dim pnamestr As Object = ""
                    If RecordsetEmp.RecordCount > 0 Then
                        RecordsetEmp.MoveFirst()
                        While Not RecordsetEmp.EOF

                            If pnamestr = "" Then
                                pnamestr = RecordsetEmp.Fields("PNAME").Value

                            Else
                                pnamestr = pnamestr & "," & RecordsetEmp.Fields("PNAME").Value
                            End If
                            RecordsetEmp.MoveNext()
                        End While
                    End If
                    RecordsetEmp.Close()
                    srno = srno + 1
                    myform.MSHFlexGrid1.set_TextMatrix(Rec, srno, pnamestr)

                    srno = srno + 1
                    myform.MSHFlexGrid1.set_TextMatrix(Rec, srno, Rectemp.Fields("TRANSPORT").Value)


                    srno = srno + 1
                    myform.MSHFlexGrid1.set_TextMatrix(Rec, srno, Rectemp.Fields("CSTNO").Value)

                    srno = srno + 1
                    myform.MSHFlexGrid1.set_TextMatrix(Rec, srno, Rectemp.Fields("BNAME").Value)

                    srno = srno + 1
                    myform.MSHFlexGrid1.set_TextMatrix(Rec, srno, Rectemp.Fields("SADD1").Value)

                    srno = srno + 1
                    myform.MSHFlexGrid1.set_TextMatrix(Rec, srno, Rectemp.Fields("SADD2").Value)

                End If

                ' The grid moves to a new row once the invoice line is complete. This is why the
                ' credit-note block below writes to Rec - 1.
                myform.MSHFlexGrid1.Rows = myform.MSHFlexGrid1.Rows + 1
                Rec = Rec + 1

            End If

            ' update credit note here

            tempINVNO = Rectemp.Fields("TYPE").Value & "-" & Rectemp.Fields("invno").Value

            ' The comparison key is the row type, a dash and the invoice number, for example
            ' "SALE-S001". RetInvno values are prefixed in SQL when they lack the prefix, so both
            ' "S001" and "SALE-S001" match. Rows whose type is not SALE use the TOUT prefix.
            If Rectemp.Fields("TYPE").Value = "SALE" Then
                FldName = "SELECT creditdetail.creditno,SUM(creditdetail.amount) AS AMT FROM creditdetail WHERE  IIF(LEFT(creditdetail.RetInvno,5)='SALE-',creditdetail.RetInvno,'SALE-'+creditdetail.RetInvno) ='" & Replace(tempINVNO & "", "'", "''") & "'  GROUP BY creditdetail.creditno ORDER BY CREDITNO "
            Else
                FldName = "SELECT creditdetail.creditno,SUM(creditdetail.amount) AS AMT FROM creditdetail WHERE  IIF(LEFT(creditdetail.RetInvno,5)='TOUT-',creditdetail.RetInvno,'TOUT-'+creditdetail.RetInvno) ='" & Replace(tempINVNO & "", "'", "''") & "'  GROUP BY creditdetail.creditno ORDER BY CREDITNO "
            End If

            If (RsA.State = 1) Then RsA.Close()
            RsA.Open(FldName, conobj, 3, -1)
            sss = ""
            amt = ""
            ' Each credit note linked to the row contributes its number to sss and its summed
            ' amount to amt, both joined with ", ". For example, two notes give "C1, C2" and "100,
            ' 50".
            If RsA.RecordCount > 0 Then
                RsA.MoveFirst()
                While RsA.EOF = False
                    If sss = "" Then
                        sss = RsA.Fields("CREDITNO").Value
                    Else
                        sss = sss & ", " & RsA.Fields("CREDITNO").Value
                    End If
                    If amt = "" Then
                        amt = RsA.Fields("AMT").Value
                    Else
                        amt = amt & ", " & RsA.Fields("AMT").Value
                    End If

                    RsA.MoveNext()
                End While
            End If
            RsA.Close()
            ' The credit numbers and amounts go onto the last grid line written, two columns left
            ' of the net column. This block runs for every fetched row, adjustment rows included.
            If stype = 1 Then
                If sss <> "" Then
                    If Show_refamt = False Then
                        myform.MSHFlexGrid1.set_TextMatrix(Rec - 1, myform.MSHFlexGrid1.get_Cols() - 16, sss)
                        myform.MSHFlexGrid1.set_TextMatrix(Rec - 1, myform.MSHFlexGrid1.get_Cols() - 15, Format(amt, "########0.00"))
                    Else
                        myform.MSHFlexGrid1.set_TextMatrix(Rec - 1, myform.MSHFlexGrid1.get_Cols() - 18, sss)
                        myform.MSHFlexGrid1.set_TextMatrix(Rec - 1, myform.MSHFlexGrid1.get_Cols() - 17, Format(amt, "########0.00"))
                    End If
                End If
            Else
                If sss <> "" Then
                    If Show_refamt = False Then
                        myform.MSHFlexGrid1.set_TextMatrix(Rec - 1, myform.MSHFlexGrid1.get_Cols() - 3, sss)
                        myform.MSHFlexGrid1.set_TextMatrix(Rec - 1, myform.MSHFlexGrid1.get_Cols() - 2, Format(amt, "########0.00"))
                    Else
                        myform.MSHFlexGrid1.set_TextMatrix(Rec - 1, myform.MSHFlexGrid1.get_Cols() - 5, sss)
                        myform.MSHFlexGrid1.set_TextMatrix(Rec - 1, myform.MSHFlexGrid1.get_Cols() - 4, Format(amt, "########0.00"))
                    End If
                End If
            End If

            ' update credit note ended

            Rectemp.MoveNext()

        End While

        ' After the loop, the totals of the last day are written the same way as inside the loop,
        ' followed by a new row.
        If dType = 1 Then
            SDATE = Format(Rectemp.Fields("invdate").Value, "dd/MM/yyyy")
            myform.MSHFlexGrid1.set_TextMatrix(Rec, 2, "Day Total")
            myform.MSHFlexGrid1.set_TextMatrix(Rec, 5, Format(total, "########0.00"))
            myform.MSHFlexGrid1.set_TextMatrix(Rec, 6, Format(TotalDis, "########0.00"))
            myform.MSHFlexGrid1.set_TextMatrix(Rec, 7, Format(TotalTax, "########0.00"))

            If stype = 1 Then
                If Show_refamt = True Then
                    myform.MSHFlexGrid1.set_TextMatrix(Rec, myform.MSHFlexGrid1.get_Cols() - 16, Format(total + TotalTax - TotalDis, "########0.00"))
                Else
                    myform.MSHFlexGrid1.set_TextMatrix(Rec, myform.MSHFlexGrid1.get_Cols() - 14, Format(total + TotalTax - TotalDis, "########0.00"))
                End If

            Else
                If Show_refamt = True Then
                    myform.MSHFlexGrid1.set_TextMatrix(Rec, myform.MSHFlexGrid1.get_Cols() - 3, Format(total + TotalTax - TotalDis, "########0.00"))
                Else
                    myform.MSHFlexGrid1.set_TextMatrix(Rec, myform.MSHFlexGrid1.get_Cols() - 1, Format(total + TotalTax - TotalDis, "########0.00"))
                End If

            End If


            If Show_refamt = True Then
                If stype = 1 Then
                    myform.MSHFlexGrid1.set_TextMatrix(Rec, myform.MSHFlexGrid1.get_Cols() - 15, Format(Val(BS1), "########0.00"))
                    myform.MSHFlexGrid1.set_TextMatrix(Rec, myform.MSHFlexGrid1.get_Cols() - 14, Format(Val(BSS), "########0.00"))
                Else
                    myform.MSHFlexGrid1.set_TextMatrix(Rec, myform.MSHFlexGrid1.get_Cols() - 2, Format(Val(BS1), "########0.00"))
                    myform.MSHFlexGrid1.set_TextMatrix(Rec, myform.MSHFlexGrid1.get_Cols() - 1, Format(Val(BSS), "########0.00"))
                End If
            End If

            myform.MSHFlexGrid1.set_TextMatrix(Rec, 8, Format(TCashdis, "########0.00"))
            myform.MSHFlexGrid1.set_TextMatrix(Rec, 9, Format(TFrght, "########0.00"))
            myform.MSHFlexGrid1.set_TextMatrix(Rec, srno1 + mrec + 1, Format(RoundedOff, "########0.00"))
            myform.MSHFlexGrid1.set_TextMatrix(Rec, srno1 + mrec + 2, Format(TGross, "########0.00"))
            myform.MSHFlexGrid1.set_TextMatrix(Rec, srno1 + mrec + 3, Format(tot_8, "########0.00"))
            myform.MSHFlexGrid1.set_TextMatrix(Rec, srno1 + mrec + 4, Format(Rgross, "########0.00"))
            myform.MSHFlexGrid1.set_TextMatrix(Rec, srno1 + mrec + 5, Format(tot_9, "########0.00"))
            myform.MSHFlexGrid1.Rows = myform.MSHFlexGrid1.Rows + 1
            Rec = Rec + 1

        End If

        ' One row is left blank, and then the grand total is written using the RTOT_* sums that
        ' were never reset.
        myform.MSHFlexGrid1.Rows = myform.MSHFlexGrid1.Rows + 1
        Rec = Rec + 1
        myform.MSHFlexGrid1.set_TextMatrix(Rec, 2, "Total-" & LTrim(RTrim(Str(RecSno))))
        myform.MSHFlexGrid1.set_TextMatrix(Rec, 5, Format(RTOT_1, "########0.00"))
        myform.MSHFlexGrid1.set_TextMatrix(Rec, 6, Format(RTot_2, "########0.00"))
        myform.MSHFlexGrid1.set_TextMatrix(Rec, 7, Format(RTot_3, "########0.00"))

        If stype = 1 Then
            If Show_refamt = True Then
                ' The grand net is total + tax − discount over all invoice lines, placed in the
                ' same column as each line's net.
                myform.MSHFlexGrid1.set_TextMatrix(Rec, myform.MSHFlexGrid1.get_Cols() - 16, Format(RTOT_1 + RTot_3 - RTot_2, "########0.00"))
            Else
                myform.MSHFlexGrid1.set_TextMatrix(Rec, myform.MSHFlexGrid1.get_Cols() - 14, Format(RTOT_1 + RTot_3 - RTot_2, "########0.00"))
            End If

        Else
            If Show_refamt = True Then
                myform.MSHFlexGrid1.set_TextMatrix(Rec, myform.MSHFlexGrid1.get_Cols() - 3, Format(RTOT_1 + RTot_3 - RTot_2, "########0.00"))
            Else
                myform.MSHFlexGrid1.set_TextMatrix(Rec, myform.MSHFlexGrid1.get_Cols() - 1, Format(RTOT_1 + RTot_3 - RTot_2, "########0.00"))
            End If


        End If
        ' TotRefund and TotNetRefund hold the refund and net-after-refund sums across all days.
        If Show_refamt = True Then
            If stype = 1 Then
                myform.MSHFlexGrid1.set_TextMatrix(Rec, myform.MSHFlexGrid1.get_Cols() - 15, Format(Val(TotRefund), "########0.00"))
                myform.MSHFlexGrid1.set_TextMatrix(Rec, myform.MSHFlexGrid1.get_Cols() - 14, Format(Val(TotNetRefund), "########0.00"))
            Else
                myform.MSHFlexGrid1.set_TextMatrix(Rec, myform.MSHFlexGrid1.get_Cols() - 2, Format(Val(TotRefund), "########0.00"))
                myform.MSHFlexGrid1.set_TextMatrix(Rec, myform.MSHFlexGrid1.get_Cols() - 1, Format(Val(TotNetRefund), "########0.00"))
            End If
        End If
        myform.MSHFlexGrid1.set_TextMatrix(Rec, 8, Format(RTot_4, "########0.00"))
        myform.MSHFlexGrid1.set_TextMatrix(Rec, 9, Format(RTot_5, "########0.00"))
        srno = 9
        If mrec > 0 Then
            For z = LBound(P_AcName, 1) To UBound(P_AcName, 1)
                srno = srno + 1
            Next
        End If
        ' These footer columns fall on the same cells as the detail values only when P_AcName
        ' holds exactly mrec rows.
        myform.MSHFlexGrid1.set_TextMatrix(Rec, srno1 + mrec + 1, Format(RTot_6, "########0.00"))
        myform.MSHFlexGrid1.set_TextMatrix(Rec, srno1 + mrec + 2, Format(RTot_7, "########0.00"))
        myform.MSHFlexGrid1.set_TextMatrix(Rec, srno1 + mrec + 3, Format(RTOT_8, "########0.00"))
        myform.MSHFlexGrid1.set_TextMatrix(Rec, srno1 + mrec + 4, Format(RTot_9, "########0.00"))
        myform.MSHFlexGrid1.set_TextMatrix(Rec, srno1 + mrec + 5, Format(RTot_10, "########0.00"))
        myform.MSHFlexGrid1.Rows = myform.MSHFlexGrid1.Rows + 1
        Rec = Rec + 1
        ' A separate last row repeats the grand gross total, labelled "Total Value:".
        myform.MSHFlexGrid1.set_TextMatrix(Rec, srno1 + mrec + 3, "Total Value:")
        myform.MSHFlexGrid1.set_TextMatrix(Rec, srno1 + mrec + 4, Format(RTot_7, "########0.00"))

        dtot_1 = 0
        dtot_2 = 0
        dtot_3 = 0
        dtot_4 = 0
        dtot_5 = 0
        dtot_6 = 0

        FldName = "select sum(creditdetail.amount) as qas,sum(discount) as qas1,sum(taxamount) as qas2 from creditdetail inner join credit on creditdetail.creditno = credit.creditno WHERE (credit.creditdate between # " & p_Dt1 & "# and # " & p_Dt2 & "# ) and (status = 'B' or status='E')"
        If Rec_Temp.State = 1 Then Rec_Temp.Close()
        Rec_Temp.Open(FldName, conobj, 3, -1)

        If IsDBNull(Rec_Temp.Fields("qas").Value) = False Then
            dtot_1 = dtot_1 + Rec_Temp.Fields("qas").Value
            dtot_3 = dtot_3 + Rec_Temp.Fields("qas1").Value
            dtot_2 = dtot_2 + Rec_Temp.Fields("qas2").Value
        End If

        FldName = "select sum(creditdetail.amount) as qas,sum(discount) as qas1,sum(taxamount) as qas2 from creditdetail inner join credit on creditdetail.creditno = credit.creditno WHERE (creditdate between # " & p_Dt1 & "# and # " & p_Dt2 & "# ) and (status = 'F')"
        If Rec_Temp1.State = 1 Then Rec_Temp1.Close()
        Rec_Temp1.Open(FldName, conobj, 3, -1)

        If IsDBNull(Rec_Temp1.Fields("qas").Value) = False Then
            dtot_4 = dtot_4 + Rec_Temp1.Fields("qas").Value
            dtot_6 = dtot_6 + Rec_Temp1.Fields("qas1").Value
            dtot_5 = dtot_5 + Rec_Temp1.Fields("qas2").Value
        End If

        ' A user-log entry is written with the form caption and at most the first 200 characters
        ' of Label3's text.
        PmsUtl.WriteUserlog(myform.Text, Mid(myform.Label3.Text, 1, 200), constring, pms.LoginOperator, "", "", "", "", Nothing, 1, 0)
        ' Rec is returned as the last row the report used. The grid already has one row beyond the
        ' most recently added one.
        Return Rec

    End Function

End Module
