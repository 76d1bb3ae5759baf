' Prints the detail section of a credit note to print channel 1 as fixed-column text. It reads the
' return lines from salesreturndetail or toutreturndetail and the column layout from one
' distributionparameter row. CreditDetailPrint4444Custom prints optional header padding, a title
' line and a product header. Then, for each return line, it builds (column position, text) pairs,
' sorts them by position and prints only those that match a header column from
' ProdColumnHeaderCustom. It keeps the number of lines used on the current page in lrcolumn,
' starting from the caller's invoiceline; when that count plus the footer reserve reaches the page
' length, it pads the page, prints a continuation note and calls PageBreake4444 to start the next
' page. Totals and the footer from FooterDosGeneralCustom_Extra follow the lines, and the final
' line count is returned; page geometry comes from the module-level Mytable900 recordset, which
' must be open and positioned on a row before the call.
Option Strict Off
Option Explicit On
Imports ADODB
Imports pmsCommonNet4v2.prjClass


Partial Module ModDos
    ''' <summary>
    ''' InvNo selects the credit note, and its leading spaces are trimmed before the lookup.
    ''' nextpage is passed by value, so the page numbers advanced here are not seen by the caller;
    ''' only the returned line count is. Pcode1 and invDate are only forwarded to PageBreake4444 for
    ''' new page headers, and mytempsale only to the footer routine. tblname equal to TRANSFEROUT
    ''' selects the transfer-out return table, and any other value selects sales returns.
    ''' </summary>
    Public Function CreditDetailPrint4444Custom(ByVal InvNo As String, ByVal nextpage As Integer, ByVal Pcode1 As Long, ByVal invDate As Date, ByVal invoiceline As Integer, ByVal RecordNamePrintdistpara As String, ByVal mytempsale As ADODB.Recordset, ByVal tblname As String)

        ' These working variables are late-bound Object values. The accumulators among them
        ' (Totalqty, TotalNetSaleQty, totalfreeqty, totalamount, TotalNetSaleAmount) start as
        ' Nothing, which late-bound addition treats as zero, so the first row's value becomes the
        ' running total.
        Dim arrsize, lrcolumn, myitemno, PagebreakFinalColumn, productsize, ColHeader, prodcode, lCPosition As Object
        Dim CCNT, CCNT1, Lp3, Lp4, Lp5 As Object
        Dim sno, StatusPrint, pno1, unit, prodcode1, company, unitName As Object
        Dim MyExpiry, myPack, pkg2, mysalerate, comprate, MyBatchAligned, packstr As Object
        Dim myBatch, mybatchprintsize, myqty, Totalqty, TotalNetSaleQty, totalfreeqty, MyschemeRate, MyPackAligned As Object
        Dim mytaxvar, myTaxprint, MyexpFormattedLeft, totalamount, TotalNetSaleAmount, ratefinal1 As Object
        Dim MyAddcredi1, MyProductsize, MySalesizeAlign, myAfterSalesize, printct, pagewordstringtempo As Object
        Dim i, k, j, k2, temp, finalposition, starting As Object
        Dim totalitem, totalfreeqty1, j1, i1 As Object
        Dim rs As ADODB.Recordset = New ADODB.Recordset
        Dim rsprod As ADODB.Recordset = New ADODB.Recordset
        Dim pagewordstring444 As String = String.Empty
        ' Fixed field widths used with RSet and LSet: qtySize 7 for MRP, net rate, trade rate and
        ' sale rate; QtySize1 10 for combined quantity text; QtySize2 9 for amounts; qtySize3 6
        ' for discount percent; printqtysize1 5 for separate qty and free columns.
        Dim qtySize As Integer = 7
        Dim qtyfreedisplay As String = String.Empty
        Dim QtySize1 As Integer = 10
        Dim MyAmountAligned As String = String.Empty
        Dim QtySize2 As Integer = 9
        Dim MyDiscPercentAligned As String = String.Empty
        Dim qtySize3 As Integer = 6
        Dim MySrAligned As String = String.Empty
        Dim printqtysize1 As Integer = 5
        Dim qtyfreedisplaytemp As String = String.Empty
        Dim qtySize4 As Integer = 11
        Dim salestring123 As String = String.Empty
        Dim qtySize5 As Integer = 11
        Dim qtyfreedisplayfill As String = String.Empty
        Dim qtySize7 As Integer = 13
        ' ColPosition(n) and ColumnItemName(n) hold the print column and text of the nth enabled
        ' field of a row, filled from index 1 up to sno. ColumnHeaderPosition and ColumnHeaderName
        ' hold the header layout filled by ProdColumnHeaderCustom, and only their first
        ' productsize entries are read. No loop here uses index 0.
        Dim ColumnHeaderPosition(20) As Integer
        Dim ColumnHeaderName(20) As String
        Dim ColPosition(20) As Integer
        Dim ColumnItemName(20) As String
        ' Totals line layout, with the same pairing as ColPosition/ColumnItemName but holding at
        ' most two entries: the item count and the quantity.
        Dim ColPosition1(10) As Integer
        Dim ColumnItemName1(10) As String
        Dim mysize As Integer
        Dim mymfgsize As Integer
        Dim mypacksize As Integer
        Dim mytempprintsize As Integer
        Dim Rsdef As ADODB.Recordset = New ADODB.Recordset
        Dim rsp As ADODB.Recordset = New ADODB.Recordset

        ' With arrsize 0, each of these arrays has exactly one element; they are passed unchanged
        ' to FooterDosGeneralCustom_Extra.
        arrsize = 0
        Dim CCNT1ar(arrsize) As String
        Dim RateTypear(arrsize) As Double
        Dim rate1ar(arrsize) As Double
        ' lrcolumn is the count of lines already used on the current page; it starts at the
        ' caller's line position and is the value the function returns.
        lrcolumn = invoiceline
        myitemno = 0
        ' A pagebreakline of 0 would give no column for the continuation note, so column 50 is
        ' used instead.
        If Mytable900.Fields("pagebreakline").Value = 0 Then
            PagebreakFinalColumn = 50
        Else
            PagebreakFinalColumn = Mytable900.Fields("pagebreakline").Value
        End If
        ' Loads the print layout row named by RecordNamePrintdistpara; single quotes are doubled
        ' so that a name containing an apostrophe still forms valid SQL.
        Rsdef.Open("select * from distributionparameter WHERE recordname ='" & Replace(RecordNamePrintdistpara, "'", "''") & "'", G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
        ' Without a layout row nothing is printed, and the function ends before any return value
        ' is set.
        If Rsdef.RecordCount > 0 Then
            Rsdef.MoveFirst()
        Else
            Exit Function
        End If
        ' The detail table is chosen by tblname, but both tables are filtered by the same creditno
        ' column and read through the same field names below, so they must share that layout.
        If tblname = "TRANSFEROUT" Then

            rsp.Open("select toutreturndetail.* from toutreturndetail" & _
            " where creditno ='" & Replace(LTrim(InvNo), "'", "''") & "'", G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
        Else
            rsp.Open("select salesreturndetail.* from salesreturndetail" & _
            " where creditno ='" & Replace(LTrim(InvNo), "'", "''") & "'", G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
        End If


        'prodcodecolumn
        productsize = 0
        ' productsize is the number of header columns. It stays 0 when the credit note has no
        ' lines.
        If rsp.RecordCount > 0 Then
            productsize = ProdColumnHeaderCustom(ColumnHeaderPosition, ColumnHeaderName, RecordNamePrintdistpara)
        End If
        'preline for the page no

        ColHeader = 0
        ' All printing, including headers, totals and footer, is inside this check, so a credit
        ' note with no detail lines prints nothing and the function returns invoiceline unchanged.
        If rsp.RecordCount > 0 Then
            rsp.MoveFirst()

            ' prodcode keeps the credit number of the first line and is handed to the footer
            ' routine at the end.
            prodcode = rsp.Fields("creditno").Value
            lCPosition = 0

            Dim DISCPERF(), Newtaxrate(), taxamount() As Single
            Dim RsTaxPlans As ADODB.Recordset

            If Rsdef.Fields("headersize").Value <= 0 Then
                GoTo 11
            End If

            ' Prints headersize blank lines, each starting with Chr(18), and counts each one as a
            ' line on the page; a non-positive headersize skips this padding.
            For CCNT = 1 To Rsdef.Fields("headersize").Value


                Print(1, TAB(1), Chr(18), "  ")
                ColHeader = ColHeader + 1
                lrcolumn = lrcolumn + 1
                ' This page-break rule is repeated after every printed block. A break happens when
                ' the lines used plus the footer size plus 2 reach the page length, and never when
                ' pagelength is 0. For example, with pagelength 66, footersize 10 and lrcolumn 54,
                ' 54+10+2 = 66 triggers it: the loop pads 66-(54+2) = 10 blank lines, bringing
                ' lrcolumn to 64, and the two lines that follow bring it to 66.
                If (lrcolumn + Mytable900.Fields("footersize").Value + 2) >= Mytable900.Fields("pagelength").Value And Mytable900.Fields("pagelength").Value > 0 Then
                    For CCNT1 = 1 To Mytable900.Fields("pagelength").Value - (lrcolumn + 2)
                        Print(1, TAB(1), Chr(18), " ")
                        lrcolumn = lrcolumn + 1
                    Next
                    ' Here the continuation note is tabbed to the raw pagebreakline value, while
                    ' the later blocks use PagebreakFinalColumn, which substitutes 50 for 0.
                    Print(1, TAB(Mytable900.Fields("pagebreakline").Value), "Pg: ", nextpage, " Cont.. on Pg: ", nextpage + 1)
                    lrcolumn = lrcolumn + 1

                    Print(1, TAB(PagebreakFinalColumn), "  ")
                    lrcolumn = lrcolumn + 1


                    Lp3 = 0
                    ' PageBreake4444 prints the next page's header and returns how many lines it
                    ' used; the line count restarts from that number and the page number advances
                    ' by one.
                    Lp3 = PageBreake4444(InvNo, Mytable900.Fields("PageHeaderSize").Value, nextpage, Pcode1, invDate, 0, "")
                    lrcolumn = 0
                    lrcolumn = lrcolumn + Lp3

                    nextpage = nextpage + 1

                End If
            Next CCNT
11:

            ' The optional title line from the layout is printed only when it is not blank.
            If Len(LTrim(RTrim(Rsdef.Fields("line1").Value))) > 0 Then

                Print(1, TAB(1), Rsdef.Fields("line1").Value)

                ColHeader = ColHeader + 1
                lrcolumn = lrcolumn + 1
                If (lrcolumn + Mytable900.Fields("footersize").Value + 2) >= Mytable900.Fields("pagelength").Value And Mytable900.Fields("pagelength").Value > 0 Then
                    For CCNT1 = 1 To Mytable900.Fields("pagelength").Value - (lrcolumn + 2)
                        Print(1, TAB(1), Chr(18), " ")
                        lrcolumn = lrcolumn + 1
                    Next
                    Print(1, TAB(PagebreakFinalColumn), "Pg: ", nextpage, " Cont.. on Pg: ", nextpage + 1)
                    lrcolumn = lrcolumn + 1
                    Print(1, TAB(PagebreakFinalColumn), "  ")
                    lrcolumn = lrcolumn + 1
                    Lp3 = 0
                    Lp3 = PageBreake4444(InvNo, Mytable900.Fields("PageHeaderSize").Value, nextpage, Pcode1, invDate, 0, "")
                    lrcolumn = 0
                    lrcolumn = lrcolumn + Lp3

                    nextpage = nextpage + 1
                End If


            End If
            ' When productheader is off, the product header is skipped and printing goes straight
            ' to the detail lines.
            If Rsdef.Fields("productheader").Value = False Then
                GoTo 5
            End If


            ' pheadertype 1 in the layout row selects the text header built from the header
            ' arrays; the value 2 is read from Mytable900 instead and selects the graphics header.
            ' In any other case Lp4 stays unset and adds nothing to the counts.
            If Rsdef.Fields("pheadertype").Value = 1 Then
                Lp4 = CreditPrintDosGeneral4444HalfPageHead_SReturn(rsp.Fields("creditno").Value, ColumnHeaderPosition, ColumnHeaderName, Mytable900)
            ElseIf Mytable900.Fields("pheadertype").Value = 2 Then
                Lp4 = HalfPageHeadGraphics(rsp.Fields("creditno").Value, ColumnHeaderPosition, ColumnHeaderName)
            End If

            ' Header lines count toward ColHeader and the page line count, so a long header can
            ' itself trigger a page break.
            ColHeader = ColHeader + Lp4
            lrcolumn = lrcolumn + Lp4
            If (lrcolumn + Mytable900.Fields("footersize").Value + 2) >= Mytable900.Fields("pagelength").Value And Mytable900.Fields("pagelength").Value > 0 Then
                For CCNT1 = 1 To Mytable900.Fields("pagelength").Value - (lrcolumn + 2)
                    Print(1, TAB(1), Chr(18), " ")
                    lrcolumn = lrcolumn + 1
                Next
                Print(1, TAB(PagebreakFinalColumn), "Pg: ", nextpage, " Cont.. on Pg: ", nextpage + 1)
                lrcolumn = lrcolumn + 1
                Print(1, TAB(PagebreakFinalColumn), "  ")
                lrcolumn = lrcolumn + 1
                Lp3 = 0
                Lp3 = PageBreake4444(InvNo, Mytable900.Fields("PageHeaderSize").Value, nextpage, Pcode1, invDate, 0, "")
                lrcolumn = 0
                lrcolumn = lrcolumn + Lp3

                nextpage = nextpage + 1
            End If
5:
            ' Each iteration handles one credit line: its fields are gathered into
            ' ColPosition/ColumnItemName, sorted and printed, then the line is counted and the
            ' page-break check runs.
            While (rsp.EOF = False)
                ' sno counts the fields collected for this row and is reset for each row, so every
                ' row refills the arrays from slot 1.
                sno = 0

                ' Status codes F, B, E and P map to the labels shown in the short column.
                If rsp.Fields("status").Value = "F" Then
                    StatusPrint = "Sale Return"
                ElseIf rsp.Fields("status").Value = "B" Then
                    StatusPrint = "Breakage"
                ElseIf rsp.Fields("status").Value = "E" Then
                    StatusPrint = "Expired"
                ElseIf rsp.Fields("status").Value = "P" Then
                    StatusPrint = "Price Diff."
                End If

                ''product code
                pno1 = rsp.Fields("pno1").Value
                If rsprod.State = ObjectStateEnum.adStateOpen Then rsprod.Close()
                ' The product and unit lookups run again for each row. The recordsets are closed
                ' first because an ADO Recordset cannot be opened again while it is open. The
                ' product row is read without a RecordCount check, so pno1 must exist in product.
                rsprod.Open("select * from product where pno1=" & pno1, G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockReadOnly)

                unit = rsprod.Fields("unit").Value
                prodcode1 = rsprod.Fields("pno").Value
                company = rsprod.Fields("company").Value
                If rs.State = ObjectStateEnum.adStateOpen Then rs.Close()
                rs.Open("select * from unit where unitno=" & unit, G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockReadOnly)
                ' unitName is only updated when the unit row exists.
                If rs.RecordCount > 0 Then
                    unitName = rs.Fields("subhead1").Value

                End If

                ' Each enabled field below follows the same pattern: advance sno, record the
                ' configured column from the layout row, and store the formatted text in that
                ' slot.
                If Rsdef.Fields("short").Value = True Then
                    sno = sno + 1
                    ColPosition(sno) = CInt(Rsdef.Fields("shortcol").Value)
                    ColumnItemName(sno) = StatusPrint
                End If
                'snocolcheck or not
                If Rsdef.Fields("sno").Value = True Then
                    sno = sno + 1
                    ColPosition(sno) = CInt(Rsdef.Fields("snocol").Value)
                    ' The serial number is the 1-based position of the row in this credit note
                    ' followed by a dot; the third line prints as 3.
                    ColumnItemName(sno) = LTrim(Str(myitemno + 1)) & "."
                End If
                mysize = CInt(Rsdef.Fields("productprintsize").Value)
                If Rsdef.Fields("product").Value = True Then ''productcolumncheck or not

                    ' When the productprintname parameter is on, the product's print name is used
                    ' if it is not blank, otherwise pname; when the parameter is off, pname is
                    ' used.
                    If KbModCommonForAll.GetParameterDataTable("productprintname", False, 0) = False Then

                        sno = sno + 1
                        ColPosition(sno) = CInt(Rsdef.Fields("productcol").Value)
                        ' The name is cut to mysize-1 characters before AlignLeft to width mysize,
                        ' so with productprintsize 20 a 25-character name keeps its first 19
                        ' characters.
                        ColumnItemName(sno) = AlignLeft(Mid(RTrim(rsprod.Fields("pname").Value), 1, mysize - 1), mysize)
                    Else

                        If Len(RTrim(LTrim(rsprod.Fields("ProductPrintName").Value))) > 0 Then
                            sno = sno + 1
                            ColPosition(sno) = CInt(Rsdef.Fields("productcol").Value)
                            ColumnItemName(sno) = AlignLeft(Mid(RTrim(rsprod.Fields("ProductPrintName").Value), 1, mysize - 1), mysize)
                        Else
                            sno = sno + 1
                            ColPosition(sno) = CInt(Rsdef.Fields("productcol").Value)
                            ColumnItemName(sno) = AlignLeft(Mid(RTrim(rsprod.Fields("pname").Value), 1, mysize - 1), mysize)
                        End If
                    End If

                End If

                ' Expiry and MRP come from the return line, while the pack sizes come from the
                ' product row.
                MyExpiry = rsp.Fields("expdate").Value
                myPack = rsprod.Fields("pack1").Value
                'packtype
                pkg2 = rsprod.Fields("pack2").Value
                mysalerate = rsp.Fields("rate1").Value
                comprate = rsp.Fields("mrp").Value
                MyBatchAligned = " "
                ' Manufacturer text is taken only when it is not blank; otherwise the mfg column
                ' prints a single space.
                If Len(LTrim(RTrim(rsprod.Fields("mfg").Value))) > 0 Then
                    mymfgsize = CInt(Rsdef.Fields("mfgprintsize").Value)

                    MyBatchAligned = AlignLeft(Mid(LTrim(RTrim(rsprod.Fields("mfg").Value)), 1, mymfgsize), mymfgsize)


                End If
                If Rsdef.Fields("mfg").Value = True Then
                    sno = sno + 1
                    ColPosition(sno) = CInt(Rsdef.Fields("mfgcol").Value)
                    ColumnItemName(sno) = MyBatchAligned
                End If
                ' With pack2 at 0, the pack text is pack1 plus up to 5 characters of the unit
                ' name. With pack1 at 0, it is pack2 plus up to 5 characters. With both set, it is
                ' pack1 x pack2 plus up to 3 characters, so 10 and 15 with unit Strip give
                ' 10x15Str. Str adds a leading space to positive numbers, hence the trims.
                If Rsdef.Fields("pack").Value = True Then
                    If pkg2 = 0 Then
                        packstr = LTrim(RTrim(Str(myPack))) & Mid(unitName, 1, 5)
                    ElseIf myPack = 0 Then
                        packstr = LTrim(RTrim(Str(pkg2))) & Mid(unitName, 1, 5)
                    Else
                        packstr = LTrim(RTrim(Str(myPack))) & "x" & LTrim(RTrim(Str(pkg2))) & Mid(unitName, 1, 3)

                    End If
                End If

                If Rsdef.Fields("pack").Value = True Then

                    sno = sno + 1
                    ColPosition(sno) = CInt(Rsdef.Fields("packcol").Value)
                    mypacksize = CInt(Rsdef.Fields("packprintsize").Value)
                    ' The pack text is truncated to packprintsize and aligned to the same width.
                    ColumnItemName(sno) = AlignLeft(Mid(packstr, 1, CInt(Rsdef.Fields("packprintsize").Value)), mypacksize)


                End If
                If Rsdef.Fields("mrp").Value = True Then
                    ' MRP is formatted with the pattern ######0.00 and right-aligned in qtySize
                    ' (7) characters; RSet keeps only the leftmost 7 characters if the formatted
                    ' value is longer.
                    pagewordstring444 = RSet(Format(LTrim(RTrim(Str(comprate))), "######0.00"), qtySize)
                    sno = sno + 1
                    ColPosition(sno) = CInt(Rsdef.Fields("mrpcol").Value)
                    ColumnItemName(sno) = pagewordstring444
                End If
                myBatch = " "
                mybatchprintsize = Rsdef.Fields("batchprintsize").Value

                ' With the Multidiscount parameter off, batchtoprint is preferred and batchno is
                ' used only when batchtoprint is blank; with the parameter on, batchno is printed.
                If KbModCommonForAll.GetParameterDataTable("Multidiscount", False, 0) = False Then
                    If Len(Trim(rsp.Fields("batchtoprint").Value)) = 0 Then
                        myBatch = rsp.Fields("batchno").Value
                    Else
                        myBatch = rsp.Fields("batchtoprint").Value
                    End If
                ElseIf KbModCommonForAll.GetParameterDataTable("Multidiscount", False, 0) = True Then
                    myBatch = rsp.Fields("batchno").Value
                End If

                If Rsdef.Fields("batch").Value = True Then
                    sno = sno + 1
                    ColPosition(sno) = CInt(Rsdef.Fields("batchcol").Value)
                    mytempprintsize = CInt(Rsdef.Fields("batchprintsize").Value)
                    ' The batch text is cut and padded to batchprintsize.
                    ColumnItemName(sno) = AlignLeft(Mid(myBatch, 1, mytempprintsize), mytempprintsize)
                End If
                MySrAligned = RSet(Format(LTrim(RTrim(Str(comprate))), "######0.00"), printqtysize1)
                myqty = LTrim(RTrim(Str(rsp.Fields("quantity").Value)))
                Totalqty = Totalqty + rsp.Fields("quantity").Value
                ' qtyfreelot selects the quantity layout. 1 or 3 puts quantity and free quantity
                ' in one qty column, 2 prints them in separate qty and free columns, and any other
                ' value prints no quantity column.
                If Rsdef.Fields("qtyfreelot").Value = 1 Or Rsdef.Fields("qtyfreelot").Value = 3 Then
                    qtyfreedisplay = RSet(LTrim(RTrim(Str(rsp.Fields("quantity").Value))), QtySize1)
                    If Rsdef.Fields("qty").Value = True Then

                        sno = sno + 1
                        ColPosition(sno) = CInt(Rsdef.Fields("qtycol").Value)

                    End If
                    ' TotalNetSaleQty sums quantity only, without free quantity, and feeds the
                    ' total quantity entry at the end.
                    TotalNetSaleQty = TotalNetSaleQty + rsp.Fields("quantity").Value

                    ' For a nonzero free quantity the text becomes quantity+free, so 10 and 2 give
                    ' 10+2 right-aligned in 10 characters. When the layout's qtysize is 13, the
                    ' +free part goes into qtyfreedisplayfill instead, and the printed text keeps
                    ' only the quantity.
                    If rsp.Fields("quantityfree").Value <> 0 Then
                        If Rsdef.Fields("qtysize").Value = 13 Then
                            qtyfreedisplayfill = RSet(LTrim(qtyfreedisplayfill) & "+" & LTrim(RTrim(Str(rsp.Fields("quantityfree").Value))), qtySize7)
                        Else
                            qtyfreedisplay = RSet(LTrim(qtyfreedisplay) & "+" & LTrim(RTrim(Str(rsp.Fields("quantityfree").Value))), QtySize1)
                        End If

                        ' Free quantity counts toward totalfreeqty only when the free flag is on.
                        If Rsdef.Fields("free").Value = True Then
                            totalfreeqty = totalfreeqty + rsp.Fields("quantityfree").Value
                        End If
                    End If
                    If Rsdef.Fields("qtyfreelot").Value = 3 Then
                        qtyfreedisplay = RSet(LTrim(qtyfreedisplay) & LTrim(RTrim(MyschemeRate)), QtySize1)
                    End If

                    ' qtyalign L left-aligns and R (or any other value) right-aligns in QtySize1
                    ' characters; C centres within the text's current length.
                    If UCase(LTrim(RTrim(Rsdef.Fields("qtyalign").Value))) = "L" Then
                        qtyfreedisplay = LSet(LTrim(RTrim(qtyfreedisplay)), QtySize1)
                    ElseIf UCase(LTrim(RTrim(Rsdef.Fields("qtyalign").Value))) = "C" Then
                        qtyfreedisplay = AlignCentre(LTrim(RTrim(qtyfreedisplay)), Len(qtyfreedisplay))
                    Else
                        qtyfreedisplay = RSet(LTrim(RTrim(qtyfreedisplay)), QtySize1)
                    End If
                    MyPackAligned = " " + unitName

                    ' With qtywithpack on, the unit name follows the trimmed quantity text after
                    ' one space.
                    If Rsdef.Fields("qtywithpack").Value = False Then

                        ColumnItemName(sno) = qtyfreedisplay
                    Else
                        ColumnItemName(sno) = LTrim(RTrim(qtyfreedisplay)) + MyPackAligned
                    End If
                ElseIf Rsdef.Fields("qtyfreelot").Value = 2 Then
                    MySrAligned = ""
                    MySrAligned = RSet(LTrim(RTrim(Str(rsp.Fields("quantity").Value))), printqtysize1)
                    If Rsdef.Fields("qty").Value = True Then

                        sno = sno + 1
                        ColPosition(sno) = CInt(Rsdef.Fields("qtycol").Value)
                        If UCase(LTrim(RTrim(Rsdef.Fields("qtyalign").Value))) = "L" Then
                            MySrAligned = LSet(LTrim(RTrim(MySrAligned)), printqtysize1)
                        ElseIf UCase(LTrim(RTrim(Rsdef.Fields("qtyalign").Value))) = "C" Then
                            MySrAligned = AlignCentre(LTrim(RTrim(MySrAligned)), Len(MySrAligned))
                        Else
                            MySrAligned = RSet(LTrim(RTrim(MySrAligned)), printqtysize1)
                        End If

                        ColumnItemName(sno) = MySrAligned
                    End If

                    TotalNetSaleQty = TotalNetSaleQty + rsp.Fields("quantity").Value
                    ' In layout 2 the free column is filled and totalled only when the free flag
                    ' is on, using the same alignment rules in printqtysize1 characters.
                    If Rsdef.Fields("free").Value = True Then
                        sno = sno + 1
                        ColPosition(sno) = CInt(Rsdef.Fields("freecol").Value)
                        MySrAligned = ""
                        MySrAligned = LTrim(RTrim(Str(rsp.Fields("quantityfree").Value)))
                        totalfreeqty = totalfreeqty + rsp.Fields("quantityfree").Value
                        If UCase(LTrim(RTrim(Rsdef.Fields("qtyalign").Value))) = "L" Then
                            MySrAligned = LSet(LTrim(RTrim(MySrAligned)), printqtysize1)
                        ElseIf UCase(LTrim(RTrim(Rsdef.Fields("qtyalign").Value))) = "C" Then
                            MySrAligned = AlignCentre(LTrim(RTrim(MySrAligned)), Len(MySrAligned))
                        Else
                            MySrAligned = RSet(LTrim(RTrim(MySrAligned)), printqtysize1)
                        End If

                        ColumnItemName(sno) = MySrAligned
                    End If
                End If

                ' Discount percent is added for every row without any layout flag, at
                ' discountratecol, formatted with the pattern #0.00 in 6 characters.
                MyDiscPercentAligned = RSet(Format(LTrim(RTrim(Str(rsp.Fields("discountper").Value))), "#0.00"), qtySize3)
                sno = sno + 1
                ColPosition(sno) = CInt(Rsdef.Fields("discountratecol").Value)
                ColumnItemName(sno) = MyDiscPercentAligned


                mytaxvar = LTrim(RTrim(rsp.Fields("taxtype").Value))
                ' A new recordset is opened for each row to find the tax plan. Its printname
                ' replaces the tax type when it is not blank, and when no plan matches, myTaxprint
                ' keeps its earlier value.
                RsTaxPlans = New ADODB.Recordset
                RsTaxPlans.Open("select printname from taxplan where taxname='" & Replace(mytaxvar, "'", "''") & "'", G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockReadOnly)


                If RsTaxPlans.RecordCount > 0 Then
                    If Len(LTrim(RTrim(RsTaxPlans.Fields("printname").Value))) > 0 Then
                        myTaxprint = LTrim(RTrim(RsTaxPlans.Fields("printname").Value))
                    Else
                        myTaxprint = LTrim(RTrim(rsp.Fields("taxtype").Value))
                    End If
                End If
                If Rsdef.Fields("taxrate").Value = True Then
                    sno = sno + 1
                    ColPosition(sno) = CInt(Rsdef.Fields("taxratecol").Value)
                    ' ItemAlignSize receives the configured tax width and alignment from the
                    ' layout row.
                    ColumnItemName(sno) = ItemAlignSize(myTaxprint, Rsdef.Fields("taxprintsize").Value, Rsdef.Fields("taxalign").Value)
                End If
                ' Scheme text prints inside square brackets, so scheme 10+1 prints as [10+1]; an
                ' empty scheme prints a single space.
                If rsp.Fields("scheme").Value <> "" Then
                    MyschemeRate = "[" & LTrim(RTrim(rsp.Fields("scheme").Value)) & "]"
                Else
                    MyschemeRate = " "

                End If

                If Rsdef.Fields("leakage").Value = True Then
                    sno = sno + 1
                    ColPosition(sno) = CInt(Rsdef.Fields("leakagecol").Value)
                    ColumnItemName(sno) = MyschemeRate
                End If

                If Rsdef.Fields("expdate").Value = True Then
                    ' The expiry date uses the format string from the layout row, so its printed
                    ' width depends on that format.
                    MyexpFormattedLeft = Format(MyExpiry, RTrim(Rsdef.Fields("expdateformat").Value))
                    sno = sno + 1
                    ColPosition(sno) = CInt(Rsdef.Fields("expdatecol").Value)
                    ColumnItemName(sno) = MyexpFormattedLeft
                End If

                ' The amount is right-aligned in 9 characters and added to totalamount whether or
                ' not its column is shown; netamount and TotalNetSaleAmount below work the same
                ' way.
                MyAmountAligned = RSet(Format(LTrim(RTrim(Str(rsp.Fields("amount").Value))), "########0.00"), QtySize2)
                If Rsdef.Fields("amountrate").Value = True Then

                    sno = sno + 1
                    ColPosition(sno) = CInt(Rsdef.Fields("amountratecol").Value)

                    ColumnItemName(sno) = MyAmountAligned
                End If

                totalamount = totalamount + rsp.Fields("amount").Value

                pagewordstring444 = ""
                pagewordstring444 = RSet(Format(LTrim(RTrim(Str(rsp.Fields("netrate").Value))), "########0.00"), qtySize)

                If Rsdef.Fields("netsalerate").Value = True Then

                    sno = sno + 1
                    ColPosition(sno) = CInt(Rsdef.Fields("netsaleratecol").Value)
                    ColumnItemName(sno) = pagewordstring444

                End If

                MyAmountAligned = RSet(Format(LTrim(RTrim(Str(rsp.Fields("netamount").Value))), "########0.00"), QtySize2)

                If Rsdef.Fields("netsaleamount").Value = True Then

                    sno = sno + 1
                    ColPosition(sno) = CInt(Rsdef.Fields("netsaleamountcol").Value)

                    ColumnItemName(sno) = MyAmountAligned
                End If

                TotalNetSaleAmount = TotalNetSaleAmount + (rsp.Fields("netamount").Value)

                If Rsdef.Fields("traderate").Value = True Then

                    sno = sno + 1
                    ColPosition(sno) = CInt(Rsdef.Fields("traderatecol").Value)

                    Dim Rstraderate As New ADODB.Recordset
                    ' The trade rate is looked up in stock by product number and batch; when no
                    ' stock row matches, 0 is printed.
                    Rstraderate.Open("select traderate from stock where pno1=" & rsp.Fields("pno1").Value & " and batchno='" & Replace(rsp.Fields("batchno").Value & "", "'", "''") & "'", G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
                    ratefinal1 = 0
                    If Rstraderate.RecordCount > 0 Then
                        ratefinal1 = DecimalUpto24Num(Rstraderate.Fields("traderate").Value)

                    End If
                    pagewordstring444 = RSet(ratefinal1, qtySize)

                    ColumnItemName(sno) = pagewordstring444
                End If
                If Rsdef.Fields("salerate").Value = True Then

                    sno = sno + 1
                    ColPosition(sno) = CInt(Rsdef.Fields("saleratecol").Value)

                    ' MyProductsize is set to 7 just above, so only the <= 7 branch runs: the sale
                    ' rate goes through DecimalUpto24Num and is right-aligned in qtySize (7)
                    ' characters.
                    MyAddcredi1 = 1
                    MyProductsize = 7
                    MySalesizeAlign = "L"
                    myAfterSalesize = DecimalUpto24Num(LTrim(RTrim(Str(rsp.Fields("rate1").Value))))

                    If MyProductsize <= 5 Then
                        MySrAligned = RSet(myAfterSalesize, printqtysize1)
                        ColumnItemName(sno) = MySrAligned
                    ElseIf MyProductsize <= 6 Then
                        MyDiscPercentAligned = RSet(myAfterSalesize, qtySize3)
                        ColumnItemName(sno) = MyDiscPercentAligned
                    ElseIf MyProductsize <= 7 Then
                        pagewordstring444 = RSet(myAfterSalesize, qtySize)
                        ColumnItemName(sno) = pagewordstring444
                    ElseIf MyProductsize <= 8 Then
                        pagewordstringtempo = RSet(myAfterSalesize, printct)
                        ColumnItemName(sno) = pagewordstringtempo
                    ElseIf MyProductsize <= 9 Then
                        MyAmountAligned = RSet(myAfterSalesize, QtySize2)
                        ColumnItemName(sno) = MyAmountAligned
                    Else
                        salestring123 = myAfterSalesize

                        If UCase(MySalesizeAlign) = "L" Then
                            salestring123 = LSet(salestring123, qtySize5)
                        ElseIf UCase(MySalesizeAlign) = "R" Then
                            salestring123 = RSet(salestring123, qtySize5)
                        ElseIf UCase(MySalesizeAlign) = "C" Then
                            salestring123 = AlignCentre(salestring123, Len(salestring123))

                        End If
                        ColumnItemName(sno) = salestring123

                    End If
                End If
                ' This exchange sort orders the fields by column position, moving each text with
                ' its position, so the fields print from left to right. For positions 30, 5, 18:
                ' at i=2 the first two swap, giving 5, 30, 18; at i=3, 18 swaps with 30, giving 5,
                ' 18, 30.
                For i = 1 To sno


                    For k = 1 To i - 1


                        If ColPosition(i) < ColPosition(k) Then
                            k2 = ColPosition(i)
                            ColPosition(i) = ColPosition(k)
                            ColPosition(k) = k2

                            temp = ColumnItemName(i)
                            ColumnItemName(i) = ColumnItemName(k)
                            ColumnItemName(k) = temp
                        End If

                    Next k

                Next i

                ''dynamicheader

                PrintStyle("")
                ' Fields print in header order. For each header column, the first field whose
                ' position equals that column is printed there, and the jump to 8 moves on to the
                ' next header. A field whose column matches no header position is not printed.
                For i = 1 To productsize

                    For j = 1 To sno

                        ' With hline on, each field is preceded by a vertical bar, and
                        ' finalposition records where the closing bar goes: the column plus the
                        ' text length plus 1.
                        If ColumnHeaderPosition(i) = ColPosition(j) Then
                            If Rsdef.Fields("hline").Value = False Then
                                Print(1, TAB(ColumnHeaderPosition(i)), ColumnItemName(j))
                            Else
                                Print(1, TAB(ColumnHeaderPosition(i)), "|", ColumnItemName(j))

                            End If
                            finalposition = ColumnHeaderPosition(i) + Len(ColumnItemName(j)) + 1
                            GoTo 8
                        End If
                    Next
8:
                Next

                ' The closing bar after the last printed field is printed only when hline is on.
                If Rsdef.Fields("hline").Value = False Then
                    GoTo 2
                End If
                Print(1, TAB(finalposition), "|")
2:
                ' With page2 on, the same row is printed a second time, shifted right by page2pos
                ' columns.
                If (Rsdef.Fields("page2").Value = True) Then

                    starting = Rsdef.Fields("page2pos").Value

                    For i = 1 To productsize
                        For j = 1 To sno
                            If ColumnHeaderPosition(i) = ColPosition(j) Then
                                If Rsdef.Fields("hline").Value = False Then
                                    Print(1, TAB(starting + ColumnHeaderPosition(i)), ColumnItemName(j))

                                Else
                                    Print(1, TAB(starting + ColumnHeaderPosition(i)), "|", ColumnItemName(j))
                                End If

                                finalposition = ColumnHeaderPosition(starting + i) + Len(ColumnItemName(j)) + 1
                                GoTo 9
                            End If
                        Next
9:
                    Next
                    If Rsdef.Fields("hline").Value = False Then
                        GoTo 3
                    End If
                    Print(1, TAB(finalposition), "|")
3:
                End If

                ''preline for the page no

                myitemno = myitemno + 1
                rsp.MoveNext()


                ColHeader = ColHeader + 1

                lrcolumn = lrcolumn + 1

                If (lrcolumn + Mytable900.Fields("footersize").Value + 2) >= Mytable900.Fields("pagelength").Value And Mytable900.Fields("pagelength").Value > 0 Then
                    For CCNT1 = 1 To Mytable900.Fields("pagelength").Value - (lrcolumn + 2)
                        Print(1, TAB(1), Chr(18), " ")
                        lrcolumn = lrcolumn + 1
                    Next

                    Print(1, TAB(PagebreakFinalColumn), "Pg: ", nextpage, " Cont.. on Pg: ", nextpage + 1)
                    lrcolumn = lrcolumn + 1

                    Print(1, TAB(PagebreakFinalColumn), "  ")
                    lrcolumn = lrcolumn + 1
                    ' store & shift the printing control to new page

                    Lp3 = 0
                    Lp3 = PageBreake4444(InvNo, Mytable900.Fields("PageHeaderSize").Value, nextpage, Pcode1, invDate, 0, "")

                    lrcolumn = 0
                    lrcolumn = lrcolumn + Lp3

                    nextpage = nextpage + 1
                End If
            End While


            ''start'dynamic total print

            totalitem = 0
            ' On the totals line, the item-count label from noofitemprint is followed by the
            ' number of rows printed, at noofitemcol.
            If Len(LTrim(RTrim(Rsdef.Fields("noofitemprint").Value))) > 0 Then
                totalitem = totalitem + 1
                ColPosition1(totalitem) = CInt(Rsdef.Fields("noofitemcol").Value)
                ColumnItemName1(totalitem) = Rsdef.Fields("noofitemprint").Value + " " + LTrim(Str(myitemno))
            End If

            ' The total quantity is placed at the qty column and follows the same qtyalign rules
            ' as the detail rows.
            If Rsdef.Fields("totalqty").Value = True Then
                qtyfreedisplay = RSet(Str(TotalNetSaleQty), QtySize1)

                totalitem = totalitem + 1
                ColPosition1(totalitem) = CInt(Rsdef.Fields("qtycol").Value)

                If UCase(LTrim(RTrim(Rsdef.Fields("qtyalign").Value))) = "L" Then
                    qtyfreedisplay = LSet(Str(TotalNetSaleQty), QtySize1)
                    ColumnItemName1(totalitem) = qtyfreedisplay
                ElseIf UCase(LTrim(RTrim(Rsdef.Fields("qtyalign").Value))) = "C" Then
                    ColumnItemName1(totalitem) = AlignCentre(LTrim(RTrim(qtyfreedisplay)), Len(qtyfreedisplay))
                Else
                    ColumnItemName1(totalitem) = qtyfreedisplay
                End If
            End If
            ' The free total is combined with the last totals entry and written over it, so it
            ' shares that entry's column instead of adding a new one.
            If Rsdef.Fields("totalfree").Value = True Then

                totalfreeqty1 = ColumnItemName1(totalitem) + totalfreeqty

                qtyfreedisplay = RSet(Str(totalfreeqty1), QtySize1)

                If UCase(LTrim(RTrim(Rsdef.Fields("qtyalign").Value))) = "L" Then
                    qtyfreedisplay = LSet(Str(totalfreeqty1), QtySize1)
                    ColumnItemName1(totalitem) = qtyfreedisplay
                ElseIf UCase(LTrim(RTrim(Rsdef.Fields("qtyalign").Value))) = "C" Then
                    ColumnItemName1(totalitem) = AlignCentre(LTrim(RTrim(qtyfreedisplay)), Len(qtyfreedisplay))
                Else
                    qtyfreedisplay = RSet(Str(totalfreeqty1), QtySize1)
                    ColumnItemName1(totalitem) = qtyfreedisplay
                End If

            End If
            ' There are at most two totals entries, and this pass leaves them in ascending column
            ' order.
            For j1 = 1 To totalitem

                For i1 = 1 To totalitem - 1

                    If ColPosition1(i1) > ColPosition1(j1) Then
                        k2 = ColPosition1(j1)
                        ColPosition1(j1) = ColPosition1(i1)
                        ColPosition1(i1) = k2
                        temp = ColumnItemName1(j1)
                        ColumnItemName1(j1) = ColumnItemName1(i1)
                        ColumnItemName1(i1) = temp
                    End If

                Next i1

            Next j1
            ' The totals line is printed, and counted as one line, only when it has at least one
            ' entry.
            If totalitem > 0 Then
                PrintStyle("")
            End If
            For j1 = 1 To totalitem
                Print(1, TAB(ColPosition1(j1)), ColumnItemName1(j1))
            Next
            If totalitem > 0 Then
                ColHeader = ColHeader + 1
                lrcolumn = lrcolumn + 1
            End If

            If (lrcolumn + Mytable900.Fields("footersize").Value + 2) >= Mytable900.Fields("pagelength").Value And Mytable900.Fields("pagelength").Value > 0 Then
                For CCNT1 = 1 To Mytable900.Fields("pagelength").Value - (lrcolumn + 2)
                    Print(1, TAB(1), Chr(18), " ")
                    lrcolumn = lrcolumn + 1
                Next
                Print(1, TAB(PagebreakFinalColumn), "Pg: ", nextpage, " Cont.. on Pg: ", nextpage + 1)
                lrcolumn = lrcolumn + 1
                Print(1, TAB(PagebreakFinalColumn), "  ")
                lrcolumn = lrcolumn + 1
                Lp3 = 0
                Lp3 = PageBreake4444(InvNo, Mytable900.Fields("PageHeaderSize").Value, nextpage, Pcode1, invDate, 0, "")
                lrcolumn = 0
                lrcolumn = lrcolumn + Lp3

                nextpage = nextpage + 1
            End If

            ' The footer routine receives one-element arrays and zero amounts, together with the
            ' first credit number and mytempsale, and returns in Lp5 the number of lines it
            ' printed.
            ReDim DISCPERF(0)
            ReDim Newtaxrate(0)
            ReDim taxamount(0)
            Lp5 = FooterDosGeneralCustom_Extra(CCNT1ar, RateTypear, rate1ar, prodcode, DISCPERF, Newtaxrate, taxamount, 0, 0, 0, mytempsale, Mytable900)

            ColHeader = ColHeader + Lp5
            lrcolumn = lrcolumn + Lp5
            If (lrcolumn + Mytable900.Fields("footersize").Value + 2) >= Mytable900.Fields("pagelength").Value And Mytable900.Fields("pagelength").Value > 0 Then
                For CCNT1 = 1 To Mytable900.Fields("pagelength").Value - (lrcolumn + 2)
                    Print(1, TAB(1), Chr(18), " ")
                    lrcolumn = lrcolumn + 1
                Next

                Print(1, TAB(Mytable900.Fields("pagebreakline").Value), "Pg: ", nextpage, " Cont.. on Pg: ", nextpage + 1)
                lrcolumn = lrcolumn + 1


                Print(1, TAB(PagebreakFinalColumn), "  ")
                lrcolumn = lrcolumn + 1

                Lp3 = 0
                Lp3 = PageBreake4444(InvNo, Mytable900.Fields("PageHeaderSize").Value, nextpage, Pcode1, invDate, 0, "")

                lrcolumn = 0
                lrcolumn = lrcolumn + Lp3

                nextpage = nextpage + 1

            End If

            ' The footer is padded with blank lines up to footersize after the footer routine's
            ' own lines; a non-positive footersize skips this padding.
            If Rsdef.Fields("footersize").Value <= 0 Then
                GoTo 40
            End If
            For CCNT = 1 To Rsdef.Fields("footersize").Value - Lp5
                Print(1, TAB(1), Chr(18), "  ")
                ColHeader = ColHeader + Lp5
                lrcolumn = lrcolumn + Lp5
                If (lrcolumn + Mytable900.Fields("footersize").Value + 2) >= Mytable900.Fields("pagelength").Value And Mytable900.Fields("pagelength").Value > 0 Then
                    For CCNT1 = 1 To Mytable900.Fields("pagelength").Value - (lrcolumn + 2)
                        Print(1, TAB(1), Chr(18), " ")
                        lrcolumn = lrcolumn + 1
                    Next
                    Print(1, TAB(Mytable900.Fields("pagebreakline").Value), "Pg: ", nextpage, " Cont.. on Pg: ", nextpage + 1)
                    lrcolumn = lrcolumn + 1
                    Print(1, TAB(PagebreakFinalColumn), "  ")
                    lrcolumn = lrcolumn + 1
                    Lp3 = 0
                    Lp3 = PageBreake4444(InvNo, Mytable900.Fields("PageHeaderSize").Value, nextpage, Pcode1, invDate, 0, "")
                    lrcolumn = 0
                    lrcolumn = lrcolumn + Lp3
                    nextpage = nextpage + 1
                End If

            Next CCNT
40:
        End If

        ' The returned line count lets the caller continue from the current position on the last
        ' page printed.
        Return lrcolumn


    End Function


End Module
