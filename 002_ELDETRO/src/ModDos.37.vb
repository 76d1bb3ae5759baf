' Prints the detail body and footer of a purchase-return credit note, or of a TIN return when
' tblname is "TIN", to printer file 1 as fixed-column text. It reads the column layout from a
' distributionparameter record and the page geometry from the module-level Mytable900 record. The
' detail rows are loaded by credit number, and then several things may be printed: optional blank
' header lines, an optional line1 text and an optional product column heading. Each detail row
' becomes a list of (column, text) pairs, sorted by column and printed against the heading
' positions that ProdColumnHeaderCustom fills in. After every printed block the same overflow
' check pads the page, prints a continuation note, lets PageBreake4444 print the next page heading
' and restarts the line count from its result. The footer totals line,
' FooterDosGeneralCustom_Extra and footer padding come last, and the function returns the running
' line count.
Imports System.Data.OleDb
Imports ADODB
Imports Newtonsoft.Json
Imports MMMTax
Partial Module ModDos


    ''' <summary>
    ''' Returns the line count on the current page after printing, starting from invoiceline;
    ''' nextpage is the page number shown in the continuation note and is advanced on each break.
    ''' The function has no declared return type, so it returns Object; when no layout record
    ''' matches RecordNamePrintdistpara it leaves without assigning a result, and when the credit
    ''' note has no detail rows it returns invoiceline unchanged.
    ''' </summary>
    Public Function RG_PurReturn4444Custom(ByVal InvNo As String, ByVal nextpage As Integer, ByVal Pcode1 As Long, ByVal invDate As Date, invoiceline As Integer, ByVal RecordNamePrintdistpara As String, ByVal mytempsale As ADODB.Recordset, ByVal tblname As String)
        Dim rsp As New ADODB.Recordset
        Dim rspmt As New ADODB.Recordset
        Dim prNo As String = String.Empty
        ' Fixed field widths for RSet/LSet padding; RSet right-aligns text in a field of that
        ' width and keeps only the leftmost characters of longer text, e.g. RSet("12.50", 7) gives
        ' "  12.50".
        Dim cidW As Integer = 7
        Dim qty As String = String.Empty
        Dim qtyW As Integer = 10
        Dim lfree As String = String.Empty
        Dim lfreeW As Integer = 9
        Dim disc As String = String.Empty
        Dim discW As Integer = 6
        Dim price As String = String.Empty
        Dim priceW As Integer = 5
        Dim tqty As String = String.Empty
        Dim tqtyW As Integer = 11
        Dim tamt As String = String.Empty
        Dim tamtW As Integer = 11
        Dim tamt1 As String = String.Empty
        Dim tamt1W As Integer = 13
        ' head/headval hold the printed heading columns from ProdColumnHeaderCustom,
        ' nhead/nheadval the (column, text) pairs of the current row, and shead/sheadval the
        ' footer pairs. All are used from index 1. A row adds at most 18 pairs and the footer at
        ' most 2, so the bounds of 20 and 10 hold them.
        Dim head(20) As Integer
        Dim headval(20) As String
        Dim nhead(20) As Integer
        Dim nheadval(20) As String
        Dim shead(10) As Integer
        Dim sheadval(10) As String
        Dim propsize As Integer, mfgsize As Integer, packsize As Integer, batchsize As Integer
        ' Declared without a type, so these are Object and every operation on them, including the
        ' running totals, is late-bound.
        Dim i, I1, J, J1, k, i0, i2, j5, J2, J3
        Dim Fchk, Fcol, sno, cno, pageline, atline, headsize, FooterLine, pageno, pcno1
        Dim LineNo, nWait, bilno, naration, retType
        Dim Amount() As String, billamount() As Double, salamount() As Double
        Dim MyRatio1() As Single, MyRatio2() As Single, MyRatio3() As Single
        Dim Unit, PNo1, PartyNo, Subhead1, Company
        Dim Expdate, MRP, Pack1, Pack2, Mfg, Batch, Rate1, cstamt, FullPack, EDate, Qty1
        Dim qty1to2, Qty2, QtyFree, amt, netamt, FooterSize
        Dim taxName, taxName1, long_per, SpcString
        Dim PrnFlag, nstart, pAlign, PrnString1, PackStr, PackW
        Dim rsdp As ADODB.Recordset
        rsdp = New ADODB.Recordset
        Dim rsUnit1 As New ADODB.Recordset


        ' One-element arrays handed to FooterDosGeneralCustom_Extra together with the ratio arrays
        ' sized below.
        i = 0
        ReDim Amount(i)
        ReDim billamount(i)
        ReDim salamount(i)
        LineNo = invoiceline
        sno = 0
        ' pageline is the TAB column for the continuation note; a pagebreakline of 0 falls back to
        ' column 50.
        If Mytable900.Fields("pagebreakline").Value = 0 Then
            pageline = 50
        Else : pageline = Mytable900.Fields("pagebreakline").Value
        End If
        ' Single quotes are doubled so the record name stays inside the SQL literal; cursor type 3
        ' is a static cursor, which gives a usable RecordCount.
        rsdp.Open("select * from distributionparameter WHERE recordname ='" & Replace(RecordNamePrintdistpara, "'", "''") & "'", G_Con, 3)
        If rsdp.RecordCount > 0 Then
            rsdp.MoveFirst()
        Else
            ' Jumps past the assignment of the return value, so the caller gets no line count when
            ' the layout name is unknown.
            GoTo ExitHandle2
        End If


        ' Both return tables are read by the same creditno column; only the table name changes.
        If tblname = "TIN" Then
            rsUnit1.Open("select TinReturnDetail.* from TinReturnDetail where creditno ='" & Replace(LTrim(InvNo), "'", "''") & "'", G_Con, 3)
        Else
            rsUnit1.Open("select PurReturnDetail.* from PurReturnDetail where creditno ='" & Replace(LTrim(InvNo), "'", "''") & "'", G_Con, 3)
        End If

        Fchk = 0
        ' Fchk is used below as the count of heading columns placed in head, and stays 0 when
        ' there are no rows.
        If rsUnit1.RecordCount > 0 Then Fchk = ProdColumnHeaderCustom(head, headval, RecordNamePrintdistpara)
        Fcol = 0

        If rsUnit1.RecordCount > 0 Then
            rsUnit1.MoveFirst()
            ' The credit number of the first row is kept for the footer routine.
            bilno = rsUnit1.Fields("creditno").Value

            nWait = 0
            ' headersize blank lines are printed before the body; zero or less skips them.
            If rsdp.Fields("headersize").Value <= 0 Then GoTo nxt1

            For i0 = 1 To rsdp.Fields("headersize").Value
                ' Each Print begins with TAB to a column; when the print position is already past
                ' that column, TAB moves to the next line, which is how each call starts a new
                ' printed line.
                Print(1, TAB(1), Chr(18), "  ")
                Fcol = Fcol + 1
                LineNo = LineNo + 1
                ' The break fires once the line count plus the footer size plus 2 reaches the page
                ' length, and a pagelength of 0 disables it. For example, with pagelength 66 and
                ' footersize 10 it fires at LineNo 54. It then pads 66 - 56 = 10 blank lines, and
                ' with the two note lines the count reaches exactly 66.
                If LineNo + Mytable900.Fields("footersize").Value + 2 >= Mytable900.Fields("pagelength").Value And Mytable900.Fields("pagelength").Value > 0 Then
                    For I1 = 1 To Mytable900.Fields("pagelength").Value - (LineNo + 2)
                        Print(1, TAB(1), Chr(18), " ")
                        LineNo = LineNo + 1
                    Next
                    Print(1, TAB(Mytable900.Fields("pagebreakline").Value), "Pg: ", nextpage, " Cont.. on Pg: ", nextpage + 1)
                    LineNo = LineNo + 1
                    Print(1, TAB(pageline), "  ")
                    LineNo = LineNo + 1
                    pageno = 0
                    ' PageBreake4444 prints the heading of the next page; its result is taken as
                    ' the number of lines used, so counting restarts from it.
                    pageno = PageBreake4444(InvNo, Mytable900.Fields("PageHeaderSize").Value, nextpage, Pcode1, invDate, 0, "")
                    LineNo = 0
                    LineNo = LineNo + pageno
                    nextpage = nextpage + 1
                End If
            Next
nxt1:
            ' line1 is an optional free-text line from the layout, printed only when it is not
            ' blank.
            If Len(LTrim(RTrim(rsdp.Fields("line1").Value))) > 0 Then
                Print(1, TAB(1), rsdp.Fields("line1").Value)

                Fcol = Fcol + 1
                LineNo = LineNo + 1
                If LineNo + Mytable900.Fields("footersize").Value + 2 >= Mytable900.Fields("pagelength").Value And Mytable900.Fields("pagelength").Value > 0 Then
                    For I1 = 1 To Mytable900.Fields("pagelength").Value - (LineNo + 2)
                        Print(1, TAB(1), Chr(18), " ")

                        LineNo = LineNo + 1
                    Next
                    Print(1, TAB(pageline), "Pg: ", nextpage, " Cont.. on Pg: ", nextpage + 1)
                    LineNo = LineNo + 1
                    Print(1, TAB(pageline), "  ")
                    LineNo = LineNo + 1
                    pageno = 0
                    pageno = PageBreake4444(InvNo, Mytable900.Fields("PageHeaderSize").Value, nextpage, Pcode1, invDate, 0, "")
                    LineNo = 0
                    LineNo = LineNo + pageno
                    nextpage = nextpage + 1
                End If
            End If

            ' Without a product heading the row loop starts straight away.
            If rsdp.Fields("productheader").Value = False Then GoTo nxt

            ' The heading routine returns how many lines it printed, and that count feeds the same
            ' overflow check.
            If rsdp.Fields("pheadertype").Value = 1 Then
                headsize = CreditPrintDosGeneral4444HalfPageHead_SReturn(rsUnit1.Fields("creditno").Value, head, headval, Mytable900)
            ElseIf Mytable900.Fields("pheadertype").Value = 2 Then
                headsize = HalfPageHeadGraphics(rsUnit1.Fields("creditno").Value, head, headval)
            End If
            Fcol = Fcol + headsize
            LineNo = LineNo + headsize
            If LineNo + Mytable900.Fields("footersize").Value + 2 >= Mytable900.Fields("pagelength").Value And Mytable900.Fields("pagelength").Value > 0 Then
                For I1 = 1 To Mytable900.Fields("pagelength").Value - (LineNo + 2)
                    Print(1, TAB(1), Chr(18), " ")

                    LineNo = LineNo + 1
                Next
                Print(1, TAB(pageline), "Pg: ", nextpage, " Cont.. on Pg: ", nextpage + 1)
                LineNo = LineNo + 1
                Print(1, TAB(pageline), "  ")
                LineNo = LineNo + 1
                pageno = 0
                pageno = PageBreake4444(InvNo, Mytable900.Fields("PageHeaderSize").Value, nextpage, Pcode1, invDate, 0, "")
                LineNo = 0
                LineNo = LineNo + pageno
                nextpage = nextpage + 1
            End If

nxt:

            While Not rsUnit1.EOF


                ' J counts the pairs collected for this row and restarts at 0 for each detail
                ' line.
                J = 0
                ' Maps the row's status code to the label printed in the short column.
                If rsUnit1.Fields("status").Value = "F" Then
                    retType = "Sale Return"
                ElseIf rsUnit1.Fields("status").Value = "B" Then
                    retType = "Breakage"
                ElseIf rsUnit1.Fields("status").Value = "E" Then
                    retType = "Expired"
                ElseIf rsUnit1.Fields("status").Value = "P" Then
                    retType = "Price Diff."
                End If

                PNo1 = rsUnit1.Fields("pno1").Value
                If rspmt.State = 1 Then rspmt.Close()
                ' The product record supplies the unit, name, print name, manufacturer and pack
                ' sizes for this row.
                rspmt.Open("select * from product where pno1=" & PNo1, G_Con, 3)

                Unit = rspmt.Fields("unit").Value
                PartyNo = rspmt.Fields("pno").Value
                Company = rspmt.Fields("company").Value

                If rsp.State = 1 Then rsp.Close()
                ' Subhead1 is the unit label, used as the suffix of the pack text and of the
                ' quantity when qtywithpack is set.
                rsp.Open("select * from unit where unitno=" & Unit, G_Con, 3)
                If rsp.RecordCount > 0 Then
                    Subhead1 = rsp.Fields("subhead1").Value
                End If

                ' Each enabled layout flag below appends one pair: the column from the layout's
                ' ...col field and the text for this row.
                If rsdp.Fields("short").Value = True Then

                    J = J + 1
                    nhead(J) = rsdp.Fields("shortcol").Value
                    nheadval(J) = retType
                End If
                If rsdp.Fields("sno").Value = True Then
                    J = J + 1
                    nhead(J) = rsdp.Fields("snocol").Value
                    ' Serial numbers are 1-based with a trailing dot, e.g. "1." for the first row.
                    nheadval(J) = LTrim(Str(sno + 1)) & "."
                End If
                propsize = rsdp.Fields("productprintsize").Value
                If rsdp.Fields("product").Value = True Then
                    ' When the productprintname parameter is on and the product has a non-blank
                    ' print name, that name is printed; otherwise pname is. The name is cut to
                    ' propsize - 1 characters and padded to propsize, so with propsize 20 at most
                    ' 19 characters print and at least one space follows.
                    If GetParameterDataTable("productprintname", False, 0) = False Then
                        J = J + 1
                        nhead(J) = rsdp.Fields("productcol").Value
                        nheadval(J) = AlignLeft(Mid(RTrim(rspmt.Fields("pname").Value), 1, propsize - 1), propsize)
                    Else
                        If (Len(RTrim(LTrim(rspmt.Fields("ProductPrintName").Value))) > 0) Then
                            J = J + 1
                            nhead(J) = rsdp.Fields("productcol").Value
                            nheadval(J) = AlignLeft(Mid(RTrim(rspmt.Fields("ProductPrintName").Value), 1, propsize - 1), propsize)
                        Else
                            J = J + 1
                            nhead(J) = rsdp.Fields("productcol").Value
                            nheadval(J) = AlignLeft(Mid(RTrim(rspmt.Fields("pname").Value), 1, propsize - 1), propsize)
                        End If
                    End If
                End If
                Expdate = rsUnit1.Fields("expdate").Value

                Pack1 = rspmt.Fields("pack1").Value
                Pack2 = rspmt.Fields("pack2").Value
                Rate1 = rsUnit1.Fields("rate1").Value
                ' cstamt holds the row's mrp field; it feeds both the MRP column and price.
                cstamt = rsUnit1.Fields("mrp").Value

                ' Mfg stays a single space when the product has no manufacturer text; otherwise it
                ' is trimmed, cut and padded to mfgprintsize.
                Mfg = " "
                If Len(LTrim(RTrim(rspmt.Fields("mfg").Value))) > 0 Then
                    mfgsize = rsdp.Fields("mfgprintsize").Value
                    Mfg = AlignLeft(Mid(LTrim(RTrim(rspmt.Fields("mfg").Value)), 1, mfgsize), mfgsize)
                End If
                If rsdp.Fields("mfg").Value = True Then
                    J = J + 1
                    nhead(J) = rsdp.Fields("mfgcol").Value
                    nheadval(J) = Mfg
                End If
                If rsdp.Fields("pack").Value = True Then
                    ' Pack text uses whichever pack size is non-zero, or both joined by "x". Pack1
                    ' 10 and Pack2 0 with unit "TAB" gives "10TAB", and 10 and 15 give "10x15TAB"
                    ' with at most 3 unit characters. Str puts a leading space before positive
                    ' numbers, hence the trims.
                    If Pack2 = 0 Then
                        FullPack = LTrim(RTrim(Str(Pack1))) & Mid(Subhead1, 1, 5)
                    ElseIf Pack1 = 0 Then
                        FullPack = LTrim(RTrim(Str(Pack2))) & Mid(Subhead1, 1, 5)
                    Else
                        FullPack = LTrim(RTrim(Str(Pack1))) & "x" & LTrim(RTrim(Str(Pack2))) & Mid(Subhead1, 1, 3)
                    End If
                End If
                If rsdp.Fields("pack").Value = True Then
                    J = J + 1
                    nhead(J) = rsdp.Fields("packcol").Value
                    packsize = rsdp.Fields("packprintsize").Value
                    nheadval(J) = AlignLeft(Mid(FullPack, 1, rsdp.Fields("packprintsize").Value), packsize)
                End If
                If rsdp.Fields("mrp").Value = True Then
                    ' The MRP is right-aligned in a cidW (7) wide field.
                    prNo = RSet(Format(LTrim(RTrim(Str(cstamt))), "######0.00"), cidW)
                    J = J + 1
                    nhead(J) = rsdp.Fields("mrpcol").Value
                    nheadval(J) = prNo
                End If

                ' MRP here carries the batch text, not a price: batchtoprint when Multidiscount is
                ' off and batchtoprint is non-blank, otherwise batchno.
                MRP = " "
                Batch = rsdp.Fields("batchprintsize").Value


                If GetParameterDataTable("Multidiscount", False, 0) = False Then
                    If Len(Trim(rsUnit1.Fields("batchtoprint").Value)) = 0 Then
                        MRP = rsUnit1.Fields("batchno").Value
                    Else
                        MRP = rsUnit1.Fields("batchtoprint").Value
                    End If
                ElseIf GetParameterDataTable("Multidiscount", False, 0) = True Then
                    MRP = rsUnit1.Fields("batchno").Value
                End If

                If rsdp.Fields("batch").Value = True Then
                    J = J + 1
                    nhead(J) = rsdp.Fields("batchcol").Value
                    batchsize = rsdp.Fields("batchprintsize").Value
                    nheadval(J) = AlignLeft(Mid(MRP, 1, batchsize), batchsize)
                End If

                price = RSet(Format(LTrim(RTrim(Str(cstamt))), "######0.00"), priceW)
                Qty1 = LTrim(RTrim(Str(rsUnit1.Fields("quantity").Value)))

                qty1to2 = qty1to2 + rsUnit1.Fields("quantity").Value

                ' qtyfreelot picks the quantity layout: 1 and 3 put quantity and free goods in one
                ' column, and 2 prints them in separate qty and free columns. Any other value
                ' prints neither.
                If rsdp.Fields("qtyfreelot").Value = 1 Or rsdp.Fields("qtyfreelot").Value = 3 Then
                    ' Quantity 10 with 2 free becomes "10+2", right-aligned to 10 characters; when
                    ' qtysize is 13 the "+2" part goes into tamt1 instead of qty.
                    qty = RSet(LTrim(RTrim(Str(rsUnit1.Fields("quantity").Value))), qtyW)
                    If rsdp.Fields("qty").Value = True Then
                        J = J + 1
                        nhead(J) = rsdp.Fields("qtycol").Value
                    End If
                    Qty2 = Qty2 + rsUnit1.Fields("quantity").Value
                    If rsUnit1.Fields("quantityfree").Value <> 0 Then
                        If rsdp.Fields("qtysize").Value = 13 Then
                            tamt1 = RSet(LTrim(tamt1) & "+" & LTrim(RTrim(Str(rsUnit1.Fields("quantityfree").Value))), tamt1W)
                        Else
                            qty = RSet(LTrim(qty) & "+" & LTrim(RTrim(Str(rsUnit1.Fields("quantityfree").Value))), qtyW)
                        End If
                        ' Free quantities reach the QtyFree total only when the free column is
                        ' enabled.
                        If rsdp.Fields("free").Value = True Then
                            QtyFree = QtyFree + rsUnit1.Fields("quantityfree").Value
                        End If
                    End If

                    ' Mode 3 also appends the scheme text held in long_per to the quantity.
                    If rsdp.Fields("qtyfreelot").Value = 3 Then
                        qty = RSet(LTrim(qty) & LTrim(RTrim(long_per)), qtyW)
                    End If

                    ' qtyalign "L" left-aligns and "C" centres within the current length; any
                    ' other value right-aligns to qtyW.
                    If UCase(LTrim(RTrim(rsdp.Fields("qtyalign").Value))) = "L" Then

                        qty = LSet(LTrim(RTrim(qty)), qtyW)
                    ElseIf UCase(LTrim(RTrim(rsdp.Fields("qtyalign").Value))) = "C" Then

                        qty = AlignCentre(LTrim(RTrim(qty)), Len(qty))
                    Else
                        qty = RSet(LTrim(RTrim(qty)), qtyW)
                    End If


                    SpcString = " " + Subhead1
                    ' With qtywithpack the unit label follows the quantity, e.g. "10+2 TAB".
                    If rsdp.Fields("qtywithpack").Value = False Then
                        nheadval(J) = qty
                    Else
                        nheadval(J) = LTrim(RTrim(qty)) + SpcString
                    End If

                ElseIf rsdp.Fields("qtyfreelot").Value = 2 Then
                    ' In mode 2 the price variable is reused as scratch text for the quantity and
                    ' free columns, both padded to priceW (5).
                    price = ""
                    price = RSet(LTrim(RTrim(Str(rsUnit1.Fields("quantity").Value))), priceW)
                    If rsdp.Fields("qty").Value = True Then
                        J = J + 1
                        nhead(J) = rsdp.Fields("qtycol").Value
                        If UCase(LTrim(RTrim(rsdp.Fields("qtyalign").Value))) = "L" Then

                            price = LSet(LTrim(RTrim(price)), priceW)
                        ElseIf UCase(LTrim(RTrim(rsdp.Fields("qtyalign").Value))) = "C" Then

                            price = AlignCentre(LTrim(RTrim(price)), Len(price))
                        Else
                            price = RSet(LTrim(RTrim(price)), priceW)
                        End If
                        nheadval(J) = price
                    End If
                    Qty2 = Qty2 + rsUnit1.Fields("quantity").Value
                    If rsdp.Fields("free").Value = True Then
                        J = J + 1
                        nhead(J) = rsdp.Fields("freecol").Value
                        price = ""
                        price = LTrim(RTrim(Str(rsUnit1.Fields("quantityfree").Value)))
                        QtyFree = QtyFree + rsUnit1.Fields("quantityfree").Value

                        If UCase(LTrim(RTrim(rsdp.Fields("qtyalign").Value))) = "L" Then

                            price = LSet(LTrim(RTrim(price)), priceW)
                        ElseIf UCase(LTrim(RTrim(rsdp.Fields("qtyalign").Value))) = "C" Then

                            price = AlignCentre(LTrim(RTrim(price)), Len(price))
                        Else
                            price = RSet(LTrim(RTrim(price)), priceW)
                        End If
                        nheadval(J) = price
                    End If

                End If


                ' The discount percent column is added for every row regardless of a layout flag,
                ' in a 6-wide field with two decimals.
                disc = RSet(Format(LTrim(RTrim(Str(rsUnit1.Fields("discountper").Value))), "#0.00"), discW)
                J = J + 1
                nhead(J) = rsdp.Fields("discountratecol").Value
                nheadval(J) = disc

                taxName = LTrim(RTrim(rsUnit1.Fields("taxtype").Value))
                Dim rs2 As New ADODB.Recordset
                ' The tax plan's print name is preferred, and the row's tax type is used when the
                ' print name is blank.
                rs2.Open("select printname from taxplan where taxname='" & Replace(taxName, "'", "''") & "'", G_Con, 3)
                If rs2.RecordCount > 0 Then
                    If Len(LTrim(RTrim(rs2.Fields("printname").Value))) > 0 Then
                        taxName1 = LTrim(RTrim(rs2.Fields("printname").Value))
                    Else
                        taxName1 = LTrim(RTrim(rsUnit1.Fields("taxtype").Value))
                    End If
                End If
                If rsdp.Fields("taxrate").Value = True Then
                    J = J + 1
                    nhead(J) = rsdp.Fields("taxratecol").Value
                    nheadval(J) = ItemAlignSize(taxName1, rsdp.Fields("taxprintsize").Value, rsdp.Fields("taxalign").Value)
                End If

                ' A non-empty scheme prints as "[scheme]"; otherwise a single space keeps the
                ' column.
                If rsUnit1.Fields("scheme").Value <> "" Then
                    long_per = "[" + LTrim(RTrim(rsUnit1.Fields("scheme").Value)) + "]"
                Else
                    long_per = " "
                End If


                If rsdp.Fields("leakage").Value = True Then
                    J = J + 1
                    nhead(J) = rsdp.Fields("leakagecol").Value
                    nheadval(J) = long_per
                End If

                If rsdp.Fields("expdate").Value = True Then
                    ' The expiry date uses the format string stored in the layout's expdateformat.
                    EDate = Format(Expdate, RTrim(rsdp.Fields("expdateformat").Value))
                    J = J + 1
                    nhead(J) = rsdp.Fields("expdatecol").Value
                    nheadval(J) = EDate
                End If
                ' lfree is reused as the text of the line amount, right-aligned to 9 characters
                ' with two decimals.
                lfree = RSet(Format(LTrim(RTrim(Str(rsUnit1.Fields("amount").Value))), "########0.00"), lfreeW)

                If rsdp.Fields("amountrate").Value = True Then
                    J = J + 1
                    nhead(J) = rsdp.Fields("amountratecol").Value
                    nheadval(J) = lfree
                End If
                ' amt and netamt accumulate the line amount and net amount over all rows.
                amt = amt + rsUnit1.Fields("amount").Value
                prNo = ""
                prNo = RSet(Format(LTrim(RTrim(Str(rsUnit1.Fields("netrate").Value))), "########0.00"), cidW)

                If rsdp.Fields("netsalerate").Value = True Then

                    J = J + 1
                    nhead(J) = rsdp.Fields("netsaleratecol").Value
                    nheadval(J) = prNo
                End If
                lfree = RSet(Format(LTrim(RTrim(Str(rsUnit1.Fields("netamount").Value))), "########0.00"), lfreeW)

                If rsdp.Fields("netsaleamount").Value = True Then
                    J = J + 1
                    nhead(J) = rsdp.Fields("netsaleamountcol").Value
                    nheadval(J) = lfree
                End If
                netamt = netamt + rsUnit1.Fields("netamount").Value

                If rsdp.Fields("traderate").Value = True Then
                    J = J + 1
                    nhead(J) = rsdp.Fields("traderatecol").Value
                    Dim rstrade As New ADODB.Recordset
                    ' Trade rate comes from the stock row of the same product and batch; appending
                    ' "" makes the batch number a string before quotes are doubled.
                    rstrade.Open("select traderate from stock where pno1=" & rsUnit1.Fields("pno1").Value & " and batchno='" & Replace(rsUnit1.Fields("batchno").Value & "", "'", "''") & "'", G_Con, 3)
                    ' Rows with no matching stock record print a trade rate of 0.
                    Dim traderate As Object = 0
                    If rstrade.RecordCount > 0 Then traderate = DecimalUpto24Num(rstrade.Fields("traderate").Value)
                    prNo = RSet(traderate, cidW)
                    nheadval(J) = prNo
                End If

                If rsdp.Fields("salerate").Value = True Then
                    J = J + 1
                    nhead(J) = rsdp.Fields("saleratecol").Value
                    PrnFlag = 1
                    nstart = 7
                    pAlign = "L"
                    ' With nstart set to 7 the sale rate is right-aligned to cidW (7) characters.
                    PrnString1 = DecimalUpto24Num(LTrim(RTrim(Str(rsUnit1.Fields("rate1").Value))))
                    If nstart <= 5 Then
                        price = RSet(PrnString1, priceW)
                        nheadval(J) = price
                    ElseIf nstart <= 6 Then
                        disc = RSet(PrnString1, discW)
                        nheadval(J) = disc
                    ElseIf nstart <= 7 Then
                        prNo = RSet(PrnString1, cidW)
                        nheadval(J) = prNo
                    ElseIf nstart <= 8 Then
                        PackStr = RSet(PrnString1, PackW)
                        nheadval(J) = PackStr
                    ElseIf nstart <= 9 Then
                        lfree = RSet(PrnString1, lfreeW)
                        nheadval(J) = lfree
                    Else
                        tamt = PrnString1
                        If UCase(pAlign) = "L" Then
                            tamt = LSet(tamt, tamtW)
                        Else
                            If UCase(pAlign) = "R" Then
                                tamt = RSet(tamt, tamtW)
                            Else
                                If UCase(pAlign) = "C" Then
                                    tamt = AlignCentre(tamt, Len(tamt))
                                End If
                            End If
                        End If
                        nheadval(J) = tamt
                    End If
                End If
                ' Sorts the row's pairs by column, moving each text with its column. For example,
                ' columns 30, 5, 12 become 5, 12, 30, so values print left to right and TAB never
                ' has to move backwards within the line.
                For i2 = 1 To J

                    For J1 = 1 To i2 - 1

                        If (nhead(i2) < nhead(J1)) Then
                            k = nhead(i2)
                            nhead(i2) = nhead(J1)
                            nhead(J1) = k
                            naration = nheadval(i2)
                            nheadval(i2) = nheadval(J1)
                            nheadval(J1) = naration


                        End If
                    Next
                Next
                PrintStyle("")
                ' For each heading column in turn, the first pair with the same column is printed.
                ' Pairs whose column has no heading are not printed, and headings with no pair
                ' print nothing.
                For i2 = 1 To Fchk

                    For j5 = 1 To J
                        If head(i2) = nhead(j5) Then
                            If rsdp.Fields("hline").Value = False Then
                                Print(1, TAB(head(i2)), nheadval(j5))
                            Else
                                Print(1, TAB(head(i2)), "|", nheadval(j5))
                            End If
                            ' atline is the column just past the last printed value, where the
                            ' closing bar goes; e.g. column 40 and a 7-character value give 48.
                            atline = head(i2) + Len(nheadval(j5)) + 1
                            Exit For
                        End If
                    Next
                Next

                If rsdp.Fields("hline").Value = False Then
                Else
                    Print(1, TAB(atline), "|")
                End If

                ' page2 prints a second copy of the row on the same line, shifted right by
                ' page2pos columns.
                If rsdp.Fields("page2").Value = True Then


                    pcno1 = rsdp.Fields("page2pos").Value

                    For i2 = 1 To Fchk

                        For j5 = 1 To J
                            If head(i2) = nhead(j5) Then
                                If rsdp.Fields("hline").Value = False Then
                                    Print(1, TAB(pcno1 + head(i2)), nheadval(j5))
                                Else
                                    Print(1, TAB(pcno1 + head(i2)), "|", nheadval(j5))
                                End If
                                atline = pcno1 + head(i2) + Len(nheadval(j5)) + 1
                                Exit For
                            End If
                        Next
                    Next

                    If rsdp.Fields("hline").Value = False Then
                    Else
                        Print(1, TAB(atline), "|")
                    End If
                End If
                ' sno counts printed rows and gives the item count in the footer.
                sno = sno + 1
                rsUnit1.MoveNext()
                Fcol = Fcol + 1
                LineNo = LineNo + 1
                If LineNo + Mytable900.Fields("footersize").Value + 2 >= Mytable900.Fields("pagelength").Value And Mytable900.Fields("pagelength").Value > 0 Then
                    For I1 = 1 To Mytable900.Fields("pagelength").Value - (LineNo + 2)
                        Print(1, TAB(1), Chr(18), " ")

                        LineNo = LineNo + 1

                    Next
                    Print(1, TAB(pageline), "Pg: ", nextpage, " Cont.. on Pg: ", nextpage + 1)
                    LineNo = LineNo + 1
                    Print(1, TAB(pageline), "  ")
                    LineNo = LineNo + 1
                    pageno = 0
                    pageno = PageBreake4444(InvNo, Mytable900.Fields("PageHeaderSize").Value, nextpage, Pcode1, invDate, 0, "")
                    LineNo = 0
                    LineNo = LineNo + pageno
                    nextpage = nextpage + 1
                End If

            End While

            FooterLine = 0
            ' The item-count entry is the layout's label, a space and the row count, e.g. the
            ' label followed by "12" for twelve rows.
            If Len(LTrim(RTrim(rsdp.Fields("noofitemprint").Value))) > 0 Then
                FooterLine = FooterLine + 1
                shead(FooterLine) = rsdp.Fields("noofitemcol").Value
                sheadval(FooterLine) = rsdp.Fields("noofitemprint").Value + " " + LTrim(Str(sno))
            End If

            ' The quantity total goes under the qty column and is aligned the same way as the row
            ' quantities.
            If rsdp.Fields("totalqty").Value = True Then

                qty = RSet(Str(Qty2), qtyW)


                FooterLine = FooterLine + 1
                shead(FooterLine) = rsdp.Fields("qtycol").Value
                If UCase(LTrim(RTrim(rsdp.Fields("qtyalign").Value))) = "L" Then

                    qty = LSet(Str(Qty2), qtyW)
                    sheadval(FooterLine) = qty
                ElseIf UCase(LTrim(RTrim(rsdp.Fields("qtyalign").Value))) = "C" Then

                    sheadval(FooterLine) = AlignCentre(LTrim(RTrim(qty)), Len(qty))
                Else
                    sheadval(FooterLine) = qty
                End If
            End If

            ' Adds QtyFree to the value held in the last footer entry and writes it back with the
            ' same alignment. For example, a total quantity of 40 with 5 free prints 45.
            If rsdp.Fields("totalfree").Value = True Then
                cno = sheadval(FooterLine) + QtyFree
                qty = RSet(Str(cno), qtyW)
                If UCase(LTrim(RTrim(rsdp.Fields("qtyalign").Value))) = "L" Then
                    qty = LSet(Str(cno), qtyW)
                    sheadval(FooterLine) = qty
                ElseIf UCase(LTrim(RTrim(rsdp.Fields("qtyalign").Value))) = "C" Then

                    sheadval(FooterLine) = AlignCentre(LTrim(RTrim(qty)), Len(qty))
                Else
                    qty = RSet(Str(cno), qtyW)
                    sheadval(FooterLine) = qty
                End If


            End If

            ' Orders the footer pairs by column so they print left to right on one line.
            For J2 = 1 To FooterLine

                For J3 = 1 To FooterLine - 1
                    If shead(J3) > shead(J2) Then
                        k = shead(J2)
                        shead(J2) = shead(J3)
                        shead(J3) = k
                        naration = sheadval(J2)
                        sheadval(J2) = sheadval(J3)
                        sheadval(J3) = naration


                    End If
                Next
            Next

            If FooterLine > 0 Then
                PrintStyle("")
            End If


            For J2 = 1 To FooterLine
                Print(1, TAB(shead(J2)), sheadval(J2))
            Next


            ' The footer totals take one line only when at least one entry was printed.
            If FooterLine > 0 Then
                Fcol = Fcol + 1
                LineNo = LineNo + 1
            End If

            If LineNo + Mytable900.Fields("footersize").Value + 2 >= Mytable900.Fields("pagelength").Value And Mytable900.Fields("pagelength").Value > 0 Then
                For I1 = 1 To Mytable900.Fields("pagelength").Value - (LineNo + 2)
                    Print(1, TAB(1), Chr(18), " ")

                    LineNo = LineNo + 1

                Next
                Print(1, TAB(pageline), "Pg: ", nextpage, " Cont.. on Pg: ", nextpage + 1)
                LineNo = LineNo + 1
                Print(1, TAB(pageline), "  ")
                LineNo = LineNo + 1
                pageno = 0
                pageno = PageBreake4444(InvNo, Mytable900.Fields("PageHeaderSize").Value, nextpage, Pcode1, invDate, 0, "")
                LineNo = 0
                LineNo = LineNo + pageno
                nextpage = nextpage + 1
            End If



            ' FooterDosGeneralCustom_Extra prints the closing footer; its result is taken as the
            ' lines it used.
            ReDim MyRatio1(0), MyRatio2(0), MyRatio3(0)
            FooterSize = FooterDosGeneralCustom_Extra(Amount, billamount, salamount, _
            bilno, MyRatio1, MyRatio2, MyRatio3, 0, 0, 0, mytempsale, Mytable900)

            Fcol = Fcol + FooterSize
            LineNo = LineNo + FooterSize
            If LineNo + Mytable900.Fields("footersize").Value + 2 >= Mytable900.Fields("pagelength").Value And Mytable900.Fields("pagelength").Value > 0 Then
                For I1 = 1 To Mytable900.Fields("pagelength").Value - (LineNo + 2)
                    Print(1, TAB(1), Chr(18), " ")
                    LineNo = LineNo + 1
                Next
                Print(1, TAB(Mytable900.Fields("pagebreakline").Value), "Pg: ", nextpage, " Cont.. on Pg: ", nextpage + 1)
                LineNo = LineNo + 1
                Print(1, TAB(pageline), "  ")
                LineNo = LineNo + 1
                pageno = 0
                pageno = PageBreake4444(InvNo, Mytable900.Fields("PageHeaderSize").Value, nextpage, Pcode1, invDate, 0, "")
                LineNo = 0
                LineNo = LineNo + pageno
                nextpage = nextpage + 1
            End If


            ' The remaining footer lines of the layout's footersize are filled with blank lines; a
            ' footersize of zero or less skips this.
            If rsdp.Fields("footersize").Value <= 0 Then GoTo ExitHandle
            For i0 = 1 To rsdp.Fields("footersize").Value - FooterSize
                Print(1, TAB(1), Chr(18), "  ")
                Fcol = Fcol + FooterSize
                LineNo = LineNo + FooterSize
                If LineNo + Mytable900.Fields("footersize").Value + 2 >= Mytable900.Fields("pagelength").Value And Mytable900.Fields("pagelength").Value > 0 Then
                    For I1 = 1 To Mytable900.Fields("pagelength").Value - (LineNo + 2)
                        Print(1, TAB(1), Chr(18), " ")
                        LineNo = LineNo + 1
                    Next
                    Print(1, TAB(Mytable900.Fields("pagebreakline").Value), "Pg: ", nextpage, " Cont.. on Pg: ", nextpage + 1)
                    LineNo = LineNo + 1
                    Print(1, TAB(pageline), "  ")
                    LineNo = LineNo + 1
                    pageno = 0
                    pageno = PageBreake4444(InvNo, Mytable900.Fields("PageHeaderSize").Value, nextpage, Pcode1, invDate, 0, "")
                    LineNo = 0
                    LineNo = LineNo + pageno
                    nextpage = nextpage + 1
                End If
            Next
        End If
ExitHandle:
        ' The running line count is returned so the caller can continue on the same page.
        RG_PurReturn4444Custom = LineNo

' Reached directly only when no layout record was found, so no result has been assigned.
ExitHandle2:

    End Function


End Module
