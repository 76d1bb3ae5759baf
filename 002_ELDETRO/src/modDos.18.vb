' Prints the credit-note (returns) section of an invoice to print file 1 as fixed-column text with
' printer control codes, and returns the line position on the current page. It reads the return
' detail rows for one credit number from one of two tables, chosen by tblname. For each row it
' looks up the product, unit and tax plan rows and prints one detail line, plus an extra
' invoice-rate line when rate2 is set. A heading, column titles and a closing legend with the
' summed amount frame these lines. After every printed line it checks the running line count
' against page length and footer size from Mytable900, and when the page is full it pads, prints a
' continuation marker and calls PageBreake4444 to start a new page.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Compatibility
Imports ADODB
Partial Module ModDos

    Function CreditDetailPrint4444(ByVal InvNo As String, ByVal nextpage As Integer, ByVal Pcode1 As Long, ByVal invDate As Date, ByVal invoiceline As Integer, ByVal tblname As String) As Object

        Dim Dtemp As String = String.Empty
        Dim i As Object
        Dim Amt As String = String.Empty
        Dim LineCounter As Object
        ' LineCounter starts at the caller's current line on the page, so page-break checks
        ' include what the invoice has already printed.
        LineCounter = invoiceline
        Dim RsTaxPlan As ADODB.Recordset
        RsTaxPlan = New ADODB.Recordset
        Dim Rs As ADODB.Recordset
        Rs = New ADODB.Recordset
        Dim rsunit As ADODB.Recordset
        rsunit = New ADODB.Recordset
        Dim rssale As ADODB.Recordset
        rssale = New ADODB.Recordset
        With rssale
            ' Transfer-out credits read toutreturndetail and any other table name reads
            ' salesreturndetail. The credit number is left-trimmed and its single quotes are
            ' doubled so it fits inside the SQL string literal.
            If tblname = "TRANSFEROUT" Then
                .Open("select toutreturndetail.* from toutreturndetail where creditno ='" & Replace(VB.LTrim(InvNo), "'", "''") & "'", G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
            Else
                .Open("select salesreturndetail.* from salesreturndetail where creditno ='" & Replace(VB.LTrim(InvNo), "'", "''") & "'", G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
            End If
        End With
        Dim LineNo As Object
        LineNo = 0
        Dim totalf As Object
        Dim pno As Object
        Dim unitno As Object
        Dim nm As Object
        Dim company As Object
        Dim pname As Object
        Dim ED As Object
        Dim pack1 As Object
        Dim pack2 As Object
        Dim Packing As Object
        Dim Saleqty As Object
        Dim bno As String = String.Empty
        Dim rate As Object
        Dim mrp As Object
        Dim DisPer As String = String.Empty
        Dim TaxPer As String = String.Empty
        Dim Sch As String = String.Empty
        Dim tmpval As String = String.Empty
        Dim subhead As Object
        Dim sumfreeqty As Object
        Dim sumqty As Object
        Dim tmp As Object
        Dim tmp11 As Object
        With rssale
            ' With no return rows nothing is printed, and the function hands back invoiceline
            ' unchanged.
            If .RecordCount > 0 Then
                .MoveFirst()
                Dim brkper As Object
                brkper = 0
                ' On ESC/P printers Chr(18) cancels condensed mode and Chr(15) selects it. Each
                ' Print starts with TAB(1) while the column is past 1, so each call begins a new
                ' output line.
                Print(1, VB.TAB(1), Chr(18), "  ")
                LineNo += 1
                LineCounter += 1
                ' Page-full test. With pagelength 66 and footersize 6, a break happens once
                ' LineCounter reaches 58. The loop then pads 66 - (58 + 2) = 6 blank lines, and
                ' the two marker lines bring the count to exactly 66. A pagelength of 0 switches
                ' breaking off.
                If ((LineCounter + Mytable900.Fields("footersize").Value + 2) >= Mytable900.Fields("pagelength").Value) And (Mytable900.Fields("pagelength").Value > 0) Then
                    For i = 1 To (Mytable900.Fields("pagelength").Value - (LineCounter + 2))
                        Print(1, VB.TAB(1), Chr(18), " ")
                        LineCounter += 1
                    Next i
                    ' The continuation marker shows the current page number and the next one.
                    Print(1, VB.TAB(50), "Pg: ", nextpage, " Cont.. on Pg: ", nextpage + 1)
                    LineCounter += 1
                    Print(1, VB.TAB(60), "  ")
                    LineCounter += 1
                    totalf = 0
                    ' PageBreake4444 prints the next page's header and returns how many lines it
                    ' used, and that count becomes the new line position.
                    totalf = PageBreake4444(InvNo, Mytable900.Fields("PageHeaderSize").Value, nextpage, Pcode1, invDate, 0, "")
                    LineCounter = 0
                    LineCounter += totalf
                    ' nextpage is passed ByVal, so the new page number lives only within this
                    ' call, and the caller gets back just the line count.
                    nextpage = nextpage + 1
                End If

                ' ESC "-" "1" turns underlining on and ESC "-" "0" turns it off, so only the
                ' section title is underlined.
                Print(1, VB.TAB(1), Chr(15) & Chr(27) & "-" & "1" & "Breakage/Expiry/Price Diff. & Returns" & Chr(27) & "-" & "0")
                LineNo += 1
                LineCounter += 1
                ' The title line counts toward the page and can trigger the same break as the
                ' blank line before it.
                If ((LineCounter + Mytable900.Fields("footersize").Value + 2) >= Mytable900.Fields("pagelength").Value) And (Mytable900.Fields("pagelength").Value > 0) Then
                    For i = 1 To (Mytable900.Fields("pagelength").Value - (LineCounter + 2))
                        Print(1, VB.TAB(1), Chr(18), " ")
                        LineCounter += 1
                    Next i
                    Print(1, VB.TAB(50), "Pg: ", nextpage, " Cont.. on Pg: ", nextpage + 1)
                    LineCounter += 1
                    Print(1, VB.TAB(60), "  ")
                    LineCounter += 1
                    totalf = 0
                    totalf = PageBreake4444(InvNo, Mytable900.Fields("PageHeaderSize").Value, nextpage, Pcode1, invDate, 0, "")
                    LineCounter = 0
                    LineCounter += totalf
                    nextpage = nextpage + 1
                End If
                ' These column titles use the same TAB positions and padded widths as the detail
                ' line printed in the loop, so headings sit over their values.
                Print(1, VB.TAB(4), Chr(15) & "Product Name")
                Print(1, VB.TAB(25), "Packing")
                ' RSet right-aligns text in a fixed width and keeps only the leftmost characters
                ' of a longer string.
                tmpval = RSet("Qty.", 5)
                Print(1, VB.TAB(35), tmpval)
                Print(1, VB.TAB(42), "Batch No")
                Print(1, VB.TAB(52), "Expiry")
                tmpval = RSet("RATE", 5)
                Print(1, VB.TAB(60), tmpval)
                Sch = RSet("Scheme", 7)
                Print(1, VB.TAB(66), Sch)
                DisPer = RSet("Dis%", 6)
                Print(1, VB.TAB(74), DisPer)
                Sch = VB.LSet("Tax", 7)
                Print(1, VB.TAB(82), Sch)
                Amt = RSet("AMOUNT", 9)
                Print(1, VB.TAB(90), Amt)
                Sch = RSet("MRP", 7)
                Print(1, VB.TAB(100), Sch)
                LineNo += 1
                LineCounter += 1
                ' The column-title line is counted before the first detail row is printed.
                If ((LineCounter + Mytable900.Fields("footersize").Value + 2) >= Mytable900.Fields("pagelength").Value) And (Mytable900.Fields("pagelength").Value > 0) Then
                    For i = 1 To (Mytable900.Fields("pagelength").Value - (LineCounter + 2))
                        Print(1, VB.TAB(1), Chr(18), " ")
                        LineCounter += 1
                    Next i
                    Print(1, VB.TAB(50), "Pg: ", nextpage, " Cont.. on Pg: ", nextpage + 1)
                    LineCounter += 1
                    Print(1, VB.TAB(60), "  ")
                    LineCounter += 1
                    totalf = 0
                    totalf = PageBreake4444(InvNo, Mytable900.Fields("PageHeaderSize").Value, nextpage, Pcode1, invDate, 0, "")
                    LineCounter = 0
                    LineCounter += totalf
                    nextpage = nextpage + 1
                End If
                Do While .EOF = False
                    ' The status code becomes a one-letter prefix on the product name, and the
                    ' legend line at the end explains these letters. Any other status leaves the
                    ' prefix from the previous row in place.
                    If .Fields("status").Value = "F" Then
                        tmp = "R:"
                    ElseIf .Fields("status").Value = "B" Then
                        tmp = "B:"
                    ElseIf .Fields("status").Value = "E" Then
                        tmp = "E:"
                    ElseIf .Fields("status").Value = "P" Then
                        tmp = "P:"
                    End If
                    pno = .Fields("pno1").Value
                    If rsunit.State = 1 Then rsunit.Close()
                    ' The product is looked up by the row's pno1 value, which is concatenated
                    ' unquoted as a number. That product row supplies the unit, name, company and
                    ' pack sizes.
                    rsunit.Open("select * from product where pno1=" & pno, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
                    unitno = rsunit.Fields("unit").Value
                    nm = rsunit.Fields("pno").Value
                    company = rsunit.Fields("company").Value
                    If Rs.State = 1 Then Rs.Close()
                    Rs.Open("select * from unit where unitno=" & unitno, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
                    ' When the unit row is missing, subhead keeps its value from the previous
                    ' product.
                    If Rs.RecordCount > 0 Then
                        subhead = Rs.Fields("subhead1").Value
                    End If
                    ' The name is cut to 18 characters so it ends before the Packing column at 25.
                    pname = Mid(VB.RTrim(rsunit.Fields("pname").Value), 1, 18)
                    ED = .Fields("expdate").Value
                    pack1 = rsunit.Fields("pack1").Value
                    pack2 = rsunit.Fields("pack2").Value
                    rate = .Fields("rate1").Value
                    mrp = .Fields("mrp").Value

                    ' Packing is built only when the pack flag is on. Examples: pack1 10, pack2 0
                    ' and subhead "Strip" give "10Strip". pack1 10, pack2 15 and subhead "Tablets"
                    ' give "10x15Tab". Str puts a leading space before positive numbers, and the
                    ' trims remove it.
                    If Mytable900.Fields("pack").Value = True Then
                        If pack2 = 0 Then
                            Packing = VB.LTrim(VB.RTrim(Str(pack1))) & Mid(subhead, 1, 5)
                        ElseIf pack1 = 0 Then
                            Packing = VB.LTrim(VB.RTrim(Str(pack2))) & Mid(subhead, 1, 5)
                        Else
                            Packing = VB.LTrim(VB.RTrim(Str(pack1))) & "x" & VB.LTrim(VB.RTrim(Str(pack2))) & Mid(subhead, 1, 3)
                        End If
                    End If
                    tmpval = RSet(Format(VB.LTrim(VB.RTrim(Str(mrp))), "######0.00"), 5)
                    Saleqty = VB.LTrim(VB.RTrim(Str(.Fields("quantity").Value)))
                    sumqty = sumqty + .Fields("quantity").Value
                    ' A non-zero free quantity is shown joined to the sold quantity, so 5 sold and
                    ' 1 free print as "5+1".
                    If .Fields("quantityfree").Value Then
                        tmpval = RSet(VB.LTrim(VB.RTrim(Str(.Fields("quantityfree").Value))), 5)
                        Saleqty = VB.LTrim(VB.RTrim(Str(.Fields("quantity").Value))) & "+" & VB.LTrim(VB.RTrim(Str(.Fields("quantityfree").Value)))
                        sumfreeqty = sumfreeqty + .Fields("quantityfree").Value
                    End If

                    Print(1, VB.TAB(4), Chr(15) + tmp, pname)
                    Print(1, VB.TAB(25), Packing)
                    ' The quantity text is right-aligned in 5 columns, so a longer text such as
                    ' "100+10" is cut to "100+1".
                    tmpval = RSet(Saleqty, 5)
                    Print(1, VB.TAB(35), tmpval)
                    Print(1, VB.TAB(42), Mid(.Fields("batchno").Value, 1, 9))
                    Print(1, VB.TAB(52), Format(ED, "MM/YY"))
                    tmpval = RSet(DecimalUpto24Num(.Fields("rate1").Value), 5)
                    Print(1, VB.TAB(60), tmpval)
                    Sch = RSet(VB.LTrim(VB.RTrim(.Fields("scheme").Value)), 7)
                    Print(1, VB.TAB(66), Sch)
                    ' DisPer is reset around its use, so each row's discount text comes only from
                    ' that row's discountper.
                    DisPer = " "
                    DisPer = RSet(Format(.Fields("discountper").Value, "#######0.00"), 6)
                    Print(1, VB.TAB(74), DisPer)
                    DisPer = " "
                    tmp11 = VB.LTrim(VB.RTrim(.Fields("taxtype").Value))
                    If RsTaxPlan.State = 1 Then RsTaxPlan.Close()
                    RsTaxPlan.Open("select printname from taxplan='" & Replace(tmp11, "'", "''") & "'", G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
                    Dim Printname As Object
                    ' A matching tax plan row with a blank print name falls back to the detail
                    ' row's own trimmed tax type.
                    If RsTaxPlan.RecordCount > 0 Then
                        If Len(VB.LTrim(VB.RTrim(RsTaxPlan.Fields("printname").Value))) > 0 Then
                            Printname = VB.LTrim(VB.RTrim(RsTaxPlan.Fields("printname").Value))
                        Else
                            Printname = VB.LTrim(VB.RTrim(.Fields("taxtype").Value))
                        End If
                    End If
                    Sch = VB.LSet(Printname, 7)
                    Print(1, VB.TAB(82), Sch)
                    Amt = RSet(Format(VB.LTrim(VB.RTrim(.Fields("amount").Value)), "#######0.00"), 9)
                    Print(1, VB.TAB(90), Amt)
                    ' brkper adds up the amount of every printed row and becomes the total shown
                    ' on the legend line.
                    brkper = brkper + .Fields("amount").Value
                    Sch = RSet(VB.Format(VB.LTrim(VB.RTrim(.Fields("mrp").Value)), "####0.00"), 7)
                    Print(1, VB.TAB(100), Sch)
                    ' The print position is already past column 39, so TAB(39) moves to a new line
                    ' and the invoice rate prints under the detail row. That is why it gets its
                    ' own line count and break check.
                    If .Fields("rate2").Value > 0 Then
                        Print(1, VB.TAB(39), "Invoice Rate = " + DecimalUpto24Num(Str(.Fields("rate2").Value)))
                        LineNo += 1
                        LineCounter += 1
                        If ((LineCounter + Mytable900.Fields("footersize").Value + 2) >= Mytable900.Fields("pagelength").Value) And (Mytable900.Fields("pagelength").Value > 0) Then
                            For i = 1 To (Mytable900.Fields("pagelength").Value - (LineCounter + 2))
                                Print(1, VB.TAB(1), Chr(18), " ")
                                LineCounter += 1
                            Next i
                            Print(1, VB.TAB(50), "Pg: ", nextpage, " Cont.. on Pg: ", nextpage + 1)
                            LineCounter += 1
                            Print(1, VB.TAB(60), "  ")
                            LineCounter += 1
                            totalf = 0
                            totalf = PageBreake4444(InvNo, Mytable900.Fields("PageHeaderSize").Value, nextpage, Pcode1, invDate, 0, "")
                            LineCounter = 0
                            LineCounter += totalf
                            nextpage = nextpage + 1
                        End If
                    End If

                    ' The cursor advances before the detail line is counted, and EOF then ends the
                    ' loop after the last row.
                    .MoveNext()

                    LineNo += 1
                    LineCounter += 1
                    ' Each detail row takes one line. A break here means the next row starts after
                    ' PageBreake4444's header.
                    If ((LineCounter + Mytable900.Fields("footersize").Value + 2) >= Mytable900.Fields("pagelength").Value) And (Mytable900.Fields("pagelength").Value > 0) Then
                        For i = 1 To (Mytable900.Fields("pagelength").Value - (LineCounter + 2))
                            Print(1, VB.TAB(1), Chr(18), " ")
                            LineCounter += 1
                        Next i
                        Print(1, VB.TAB(50), "Pg: ", nextpage, " Cont.. on Pg: ", nextpage + 1)
                        LineCounter += 1
                        Print(1, VB.TAB(60), "  ")
                        LineCounter += 1
                        totalf = 0
                        totalf = PageBreake4444(InvNo, Mytable900.Fields("PageHeaderSize").Value, nextpage, Pcode1, invDate, 0, "")
                        LineCounter = 0
                        LineCounter += totalf
                        nextpage = nextpage + 1
                    End If
                Loop
                ' The total is formatted with two decimals and right-aligned in 11 characters, and
                ' it is underlined together with the legend text.
                Dtemp = RSet(Format(brkper, "#######0.00"), 11)
                Print(1, VB.TAB(1), Chr(15) & Chr(27) & "-" & "1" & "R:=>Sale Return  B:=>Breakage  E:=>Expired  P:=>Price Diff.   Total:=", VB.TAB(86), Dtemp & Chr(27) & "-" & "0")
                LineNo += 1
                LineCounter += 1
                ' The legend line can also fill the page, in which case the returned count is the
                ' fresh page's header size.
                If ((LineCounter + Mytable900.Fields("footersize").Value + 2) >= Mytable900.Fields("pagelength").Value) And (Mytable900.Fields("pagelength").Value > 0) Then
                    For i = 1 To (Mytable900.Fields("pagelength").Value - (LineCounter + 2))
                        Print(1, VB.TAB(1), Chr(18), " ")
                        LineCounter += 1
                    Next i
                    Print(1, VB.TAB(50), "Pg: ", nextpage, " Cont.. on Pg: ", nextpage + 1)
                    LineCounter += 1
                    Print(1, VB.TAB(60), "  ")
                    LineCounter += 1
                    totalf = 0
                    totalf = PageBreake4444(InvNo, Mytable900.Fields("PageHeaderSize").Value, nextpage, Pcode1, invDate, 0, "")
                    LineCounter = 0
                    LineCounter += totalf
                    nextpage = nextpage + 1
                End If
            End If
        End With
        ' The caller uses this line position to continue printing on the same page.
        Return LineCounter
    End Function


End Module
