' Prints the return-detail section for one credit number to output file 1 as fixed-column printer
' text, and handles its own page breaks. The function picks the detail table from tblname and
' walks every row for that credit number. For each row it looks up the product and unit rows to
' get the name and packing, and the tax plan row to get the tax label, then prints one item row
' and, when rate2 is positive, an extra invoice-rate line. After every printed line it runs the
' same overflow check against the page settings in pms.Mytable900. On overflow it pads the page,
' prints a continuation marker and calls PageBreake4444 to print a new header. The caller passes
' in the lines already used on the page and gets back the updated count.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports System.data.OleDb
Partial Module ModDos

    ''' <summary>
    ''' Returns the line count on the current page after the section is printed. Because nextpage is
    ''' passed ByVal, its increments only affect the continuation markers printed later in this call
    ''' and never reach the caller.
    ''' </summary>
    Public Function RG_PurDetailPrint4444(ByVal InvNo As String, ByVal nextpage As Integer, ByVal Pcode1 As Long, ByVal invDate As Date, ByVal invoiceline As Integer, ByVal tblname As String) As Object
        Dim i As Object
        Dim unit As Object
        Dim pcode As Object
        Dim prodcode As Object
        Dim cmpcode As Object
        Dim unitname As Object
        Dim subhead As Object
        Dim pname As Object
        Dim expdate As Object
        Dim pack1 As Object
        Dim pack2 As Object
        Dim rate As Object
        Dim mrp As Object
        Dim packs_Renamed As Object
        Dim QtyS As Object
        Dim qt As Object
        Dim Qtyfr As Object
        Dim scm_taxtype As Object
        Dim FooterLabel As Object
        Dim k As Object
        Dim taxtype As Object
        Dim Line As Object
        Dim footer As String = String.Empty
        Dim Msg As String = String.Empty
        Dim MyStr As String = String.Empty
        Dim MyStr1 As String = String.Empty
        Dim LocalStr As String = String.Empty
        Dim Line1 As String = String.Empty
        Dim Line2 As String = String.Empty
        Dim linecount As Object

        Dim rsUnit As New ADODB.Recordset
        Dim rs As New ADODB.Recordset
        Dim rsunit1 As New ADODB.Recordset
        Dim rsPurReturn4444 As New ADODB.Recordset

        ' invoiceline is the number of lines the caller has already printed on this page, so every
        ' overflow check starts from it.
        linecount = invoiceline

        ' A tblname of exactly "TIN" reads TinReturnDetail, and any other value reads
        ' PurReturnDetail. Cursor type 3 (static) makes RecordCount usable below. InvNo is
        ' left-trimmed and has its single quotes doubled before it goes into the SQL text.
        If tblname = "TIN" Then
            rsPurReturn4444.Open("select TinReturnDetail.* from TinReturnDetail where creditno ='" & Replace(LTrim(InvNo), "'", "''") & "'", pms.G_Con, 3)
        Else
            rsPurReturn4444.Open("select PurReturnDetail.* from PurReturnDetail where creditno ='" & Replace(LTrim(InvNo), "'", "''") & "'", pms.G_Con, 3)
        End If

        pcode = 0
        ' With no detail rows nothing is printed and invoiceline comes back unchanged.
        If rsPurReturn4444.RecordCount > 0 Then
            rsPurReturn4444.MoveFirst()
            k = 0
            ' Output uses Print, not PrintLine. A new line begins only when TAB targets a column
            ' left of the current position, so each row's first TAB(1) or TAB(4) starts a fresh
            ' line.
            Print(1, TAB(1), Chr(18), "  ")
            pcode = pcode + 1
            linecount = linecount + 1
            ' Overflow check, repeated after every printed line. With pagelength 66, footersize 10
            ' and linecount 54, the sum 54+10+2 reaches 66, so the loop pads 66-56=10 blank lines.
            ' The marker and the spacer then bring the count to 66. A pagelength of 0 turns
            ' pagination off.
            If ((linecount + pms.Mytable900.Fields("footersize").Value + 2 >= pms.Mytable900.Fields("pagelength").Value) And (pms.Mytable900.Fields("pagelength").Value > 0)) Then
                For i = 1 To pms.Mytable900.Fields("pagelength").Value - (linecount + 2)
                    Print(1, TAB(1), Chr(18), " ")
                    linecount = linecount + 1
                Next
                Print(1, TAB(50), "Pg: ", nextpage, " Cont.. on Pg: ", nextpage + 1)
                linecount = linecount + 1
                Print(1, TAB(60), "  ")
                linecount = linecount + 1
                unitname = 0
                ' PageBreake4444 prints the header for the new page and returns how many lines it
                ' used, and that number becomes the new linecount.
                unitname = PageBreake4444(InvNo, pms.Mytable900.Fields("PageHeaderSize").Value, nextpage, Pcode1, invDate, 0, "")
                linecount = 0
                linecount = linecount + unitname
                nextpage = nextpage + 1
            End If

            ' Chr(15) selects condensed print, and ESC "-1" / ESC "-0" switch underline on and off
            ' around the section title.
            Print(1, TAB(1), Chr(15) & Chr(27) & "-1Breakage/Expiry/Price Diff. & Returns" & Chr(27) & "-0")
            pcode = pcode + 1
            linecount = linecount + 1
            If ((linecount + pms.Mytable900.Fields("footersize").Value + 2 >= pms.Mytable900.Fields("pagelength").Value) And (pms.Mytable900.Fields("pagelength").Value > 0)) Then
                For i = 1 To pms.Mytable900.Fields("pagelength").Value - (linecount + 2)
                    Print(1, TAB(1), Chr(18), " ")
                    linecount = linecount + 1
                Next
                Print(1, TAB(50), "Pg: ", nextpage, " Cont.. on Pg: ", nextpage + 1)
                linecount = linecount + 1
                Print(1, TAB(60), "  ")
                linecount = linecount + 1
                unitname = 0
                unitname = PageBreake4444(InvNo, pms.Mytable900.Fields("PageHeaderSize").Value, nextpage, Pcode1, invDate, 0, "")
                linecount = 0
                linecount = linecount + unitname
                nextpage = nextpage + 1
            End If

            ' The header tab stops (4, 25, 35, 42, 52, 60, 66, 74, 82, 90, 100) match the stops
            ' used for each item row, so the columns line up.
            Print(1, TAB(4), Chr(15) & "Product Name")
            Print(1, TAB(25), "Packing")
            LocalStr = RSet("Qty.", 5)
            Print(1, TAB(35), LocalStr)
            Print(1, TAB(42), "Batch No")
            Print(1, TAB(52), "Expiry")
            LocalStr = RSet("RATE", 5)
            Print(1, TAB(60), LocalStr)
            Msg = RSet("Scheme", 7)
            Print(1, TAB(66), Msg)
            MyStr = RSet("Dis%", 6)
            Print(1, TAB(74), MyStr)
            Msg = LSet("Tax", 7)
            Print(1, TAB(82), Msg)
            MyStr1 = RSet("AMOUNT", 9)
            Print(1, TAB(90), MyStr1)
            Msg = RSet("MRP", 7)
            Print(1, TAB(100), Msg)
            pcode = pcode + 1
            linecount = linecount + 1
            If ((linecount + pms.Mytable900.Fields("footersize").Value + 2 >= pms.Mytable900.Fields("pagelength").Value) And (pms.Mytable900.Fields("pagelength").Value > 0)) Then
                For i = 1 To pms.Mytable900.Fields("pagelength").Value - (linecount + 2)
                    Print(1, TAB(1), Chr(18), " ")
                    linecount = linecount + 1
                Next
                Print(1, TAB(50), "Pg: ", nextpage, " Cont.. on Pg: ", nextpage + 1)
                linecount = linecount + 1
                Print(1, TAB(60), "  ")
                linecount = linecount + 1
                unitname = 0
                unitname = PageBreake4444(InvNo, pms.Mytable900.Fields("PageHeaderSize").Value, nextpage, Pcode1, invDate, 0, "")
                linecount = 0
                linecount = linecount + unitname
                nextpage = nextpage + 1
            End If

            Do While rsPurReturn4444.EOF = False
                ' The status code becomes the row prefix that the footer legend explains, with F
                ' shown as R:. Any other status leaves Line as it was set for the previous row.
                If rsPurReturn4444.Fields("status").Value = "F" Then
                    Line = "R:"
                ElseIf rsPurReturn4444.Fields("status").Value = "B" Then
                    Line = "B:"
                ElseIf rsPurReturn4444.Fields("status").Value = "E" Then
                    Line = "E:"
                ElseIf rsPurReturn4444.Fields("status").Value = "P" Then
                    Line = "P:"
                End If
                prodcode = rsPurReturn4444.Fields("pno1").Value
                If rsunit1.State = 1 Then rsunit1.Close()
                ' Every detail row's pno1 needs a matching product row, because its fields are
                ' read without a RecordCount check.
                rsunit1.Open("select * from product where pno1=" & prodcode, pms.G_Con, 3)

                unit = rsunit1.Fields("unit").Value
                cmpcode = rsunit1.Fields("pno").Value
                cmpcode = rsunit1.Fields("company").Value

                If rsUnit.State = 1 Then rsUnit.Close()
                ' If no unit row matches, subhead keeps the value from the previous row.
                rsUnit.Open("select * from unit where unitno=" & unit, pms.G_Con, 3)
                If rsUnit.RecordCount > 0 Then
                    subhead = rsUnit.Fields("subhead1").Value
                End If
                pname = Mid(RTrim(rsunit1.Fields("pname").Value), 1, 18)
                expdate = rsPurReturn4444.Fields("expdate").Value
                pack1 = rsunit1.Fields("pack1").Value
                pack2 = rsunit1.Fields("pack2").Value
                rate = rsPurReturn4444.Fields("rate1").Value
                mrp = rsPurReturn4444.Fields("mrp").Value
                ' Packing is built only when the pack option is on, otherwise the previous row's
                ' text is reused. With pack1 10, pack2 15 and subhead "TABLETS" it prints
                ' "10x15TAB". With pack2 0 it prints "10TABLE", taking up to 5 subhead characters.
                If pms.Mytable900.Fields("pack").Value = True Then
                    If pack2 = 0 Then
                        packs_Renamed = LTrim(RTrim(Str(pack1))) & Mid(subhead, 1, 5)
                    ElseIf pack1 = 0 Then
                        packs_Renamed = LTrim(RTrim(Str(pack2))) & Mid(subhead, 1, 5)
                    Else
                        packs_Renamed = LTrim(RTrim(Str(pack1))) & "x" & LTrim(RTrim(Str(pack2))) & Mid(subhead, 1, 3)
                    End If
                End If
                LocalStr = RSet(Format(LTrim(RTrim(Str(mrp))), "######0.00"), 5)
                QtyS = LTrim(RTrim(Str(rsPurReturn4444.Fields("quantity").Value)))
                qt = qt + rsPurReturn4444.Fields("quantity").Value
                ' A non-zero free quantity joins the quantity, so 10 and 2 print "10+2". RSet to 5
                ' keeps only the leftmost characters when the text is longer, so "100+20" prints
                ' as "100+2".
                If rsPurReturn4444.Fields("quantityfree").Value Then
                    LocalStr = RSet(LTrim(RTrim(Str(rsPurReturn4444.Fields("quantityfree").Value))), 5)
                    QtyS = LTrim(RTrim(Str(rsPurReturn4444.Fields("quantity").Value))) & "+" & LTrim(RTrim(Str(rsPurReturn4444.Fields("quantityfree").Value)))
                    Qtyfr = Qtyfr + rsPurReturn4444.Fields("quantityfree").Value
                End If
                ' Expiry prints as MM/YY, and the batch number is cut to 9 characters.
                Print(1, TAB(4), Chr(15) + Line, pname)
                Print(1, TAB(25), packs_Renamed)
                LocalStr = RSet(QtyS, 5)
                Print(1, TAB(35), LocalStr)
                Print(1, TAB(42), Mid(rsPurReturn4444.Fields("batchno").Value, 1, 9))
                Print(1, TAB(52), Format(expdate, "MM/YY"))
                LocalStr = RSet(pms.DecimalUpto24Num(rsPurReturn4444.Fields("rate1").Value), 5)
                Print(1, TAB(60), LocalStr)
                Msg = RSet(LTrim(RTrim(rsPurReturn4444.Fields("scheme").Value)), 7)
                Print(1, TAB(66), Msg)
                MyStr = " "
                MyStr = RSet(Format(rsPurReturn4444.Fields("discountper").Value, "#######0.00"), 6)
                Print(1, TAB(74), MyStr)
                MyStr = " "
                ' The tax label is the tax plan's printname when it is non-blank, else the row's
                ' own taxtype. If the query finds no row, FooterLabel keeps the previous row's
                ' label.
                scm_taxtype = LTrim(RTrim(rsPurReturn4444.Fields("taxtype").Value))
                If rs.State = 1 Then rs.Close()
                rs.Open("select printname from taxplan='" & Replace(scm_taxtype, "'", "''") & "'", pms.G_Con, 3)
                If rs.RecordCount > 0 Then
                    If Len(LTrim(RTrim(rs.Fields("printname").Value))) > 0 Then
                        FooterLabel = LTrim(RTrim(rs.Fields("printname").Value))
                    Else
                        FooterLabel = LTrim(RTrim(rsPurReturn4444.Fields("taxtype").Value))
                    End If
                End If
                ' LSet pads or cuts the label to exactly 7 characters, so the AMOUNT column at tab
                ' 90 stays aligned.
                Msg = LSet(FooterLabel, 7)
                Print(1, TAB(82), Msg)
                MyStr1 = RSet(Format(LTrim(RTrim(rsPurReturn4444.Fields("amount").Value)), "#######0.00"), 9)
                Print(1, TAB(90), MyStr1)
                ' k accumulates the row amounts and becomes the section total printed in the
                ' footer.
                k = k + rsPurReturn4444.Fields("amount").Value
                Msg = RSet(Format(LTrim(RTrim(rsPurReturn4444.Fields("mrp").Value)), "####0.00"), 7)
                Print(1, TAB(100), Msg)
                ' A positive rate2 adds a second line starting at column 39. It goes through its
                ' own overflow check because it takes up a physical line.
                If rsPurReturn4444.Fields("rate2").Value > 0 Then
                    Print(1, TAB(39), "Invoice Rate = " + pms.DecimalUpto24Num(Str(rsPurReturn4444.Fields("rate2").Value)))
                    pcode = pcode + 1
                    linecount = linecount + 1
                    If ((linecount + pms.Mytable900.Fields("footersize").Value + 2 >= pms.Mytable900.Fields("pagelength").Value) And (pms.Mytable900.Fields("pagelength").Value > 0)) Then
                        For i = 1 To pms.Mytable900.Fields("pagelength").Value - (linecount + 2)
                            Print(1, TAB(1), Chr(18), " ")
                            linecount = linecount + 1
                        Next
                        Print(1, TAB(50), "Pg: ", nextpage, " Cont.. on Pg: ", nextpage + 1)
                        linecount = linecount + 1
                        Print(1, TAB(60), "  ")
                        linecount = linecount + 1
                        unitname = 0
                        unitname = PageBreake4444(InvNo, pms.Mytable900.Fields("PageHeaderSize").Value, nextpage, Pcode1, invDate, 0, "")
                        linecount = 0
                        linecount = linecount + unitname
                        nextpage = nextpage + 1
                    End If
                End If

                ' The cursor moves on before the item row's line is counted. The overflow check
                ' can therefore print a new page header before the next row.
                rsPurReturn4444.MoveNext()
                pcode = pcode + 1
                linecount = linecount + 1
                If ((linecount + pms.Mytable900.Fields("footersize").Value + 2 >= pms.Mytable900.Fields("pagelength").Value) And (pms.Mytable900.Fields("pagelength").Value > 0)) Then
                    For i = 1 To pms.Mytable900.Fields("pagelength").Value - (linecount + 2)
                        Print(1, TAB(1), Chr(18), " ")
                        linecount = linecount + 1
                    Next
                    Print(1, TAB(50), "Pg: ", nextpage, " Cont.. on Pg: ", nextpage + 1)
                    linecount = linecount + 1
                    Print(1, TAB(60), "  ")
                    linecount = linecount + 1
                    unitname = 0
                    unitname = PageBreake4444(InvNo, pms.Mytable900.Fields("PageHeaderSize").Value, nextpage, Pcode1, invDate, 0, "")
                    linecount = 0
                    linecount = linecount + unitname
                    nextpage = nextpage + 1
                End If
            Loop
            ' The total is right-aligned in 11 characters, so 1234.5 prints as "    1234.50" at
            ' column 86 on the underlined legend line.
            footer = RSet(Format(k, "#######0.00"), 11)
            Print(1, TAB(1), Chr(15) & Chr(27) & "-1R:=>Sale Return  B:=>Breakage  E:=>Expired  P:=>Price Diff.   Total:=", TAB(86), footer & Chr(27) & "-0")
            pcode = pcode + 1
            linecount = linecount + 1
            If ((linecount + pms.Mytable900.Fields("footersize").Value + 2 >= pms.Mytable900.Fields("pagelength").Value) And (pms.Mytable900.Fields("pagelength").Value > 0)) Then
                For i = 1 To pms.Mytable900.Fields("pagelength").Value - (linecount + 2)
                    Print(1, TAB(1), Chr(18), " ")
                    linecount = linecount + 1
                Next
                Print(1, TAB(50), "Pg: ", nextpage, " Cont.. on Pg: ", nextpage + 1)
                linecount = linecount + 1
                Print(1, TAB(60), "  ")
                linecount = linecount + 1
                unitname = 0
                unitname = PageBreake4444(InvNo, pms.Mytable900.Fields("PageHeaderSize").Value, nextpage, Pcode1, invDate, 0, "")
                linecount = 0
                linecount = linecount + unitname
                nextpage = nextpage + 1
            End If

        End If
        ' The caller continues printing from this count. After any page break it holds the header
        ' size plus the lines printed since that break.
        Return linecount
    End Function

End Module
