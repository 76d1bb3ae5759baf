' Writes the rows of a hierarchical flex grid to a plain-text report, print.txt in WArea, with the
' character-printer control codes embedded in the text. GridPrintDouble chooses which columns to
' print and keeps that choice in the shared dclick array, with its count in the shared GrdPrint.
' Cell background colours steer the layout: red in grid row 1 selects a column, blue in column 0
' turns a row into a dashed rule, and yellow prints a cell in emphasised text. The routine breaks
' pages by counting lines, and on each new page it calls CompanyHeadDosGeneralReport and
' GridPrintHead again and reprints grid row 0. The function clears dclick and GrdPrint before it
' returns.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Compatibility
Partial Module Module3
	
    ''' <summary>
    ''' Prints a company heading when comphead is set and a report heading when rhead is set.
    ''' printmode 1 or 2 selects the character pitch, footer and note control the two remark lines,
    ''' pagelen is the page height in lines, and linespace is the count of lines each grid row
    ''' takes. The function returns 1 once the file is closed.
    ''' </summary>
    Public Function GridPrintDouble(ByRef comphead As Boolean, ByRef rhead As Boolean, ByRef printmode As Short, ByRef footer As Boolean, ByRef note As Short, ByRef remarks As String, ByRef pagelen As Short, ByRef linespace As Object, ByRef pageno As Boolean, ByRef tar As Object) As Object
		' Any failing grid property, file call or string call is skipped and the routine goes on,
		' so partial output can still be written.
		On Error Resume Next
		On Error Resume Next
        Dim rw As Object
        Dim cl As Object
        Dim strg1 As Object
        Dim val1 As Object
        Dim i As Object
        Dim j As Object
        Dim k As Object
        Dim indwid As Object
        Dim total As Object
        Dim byte1 As Object
        Dim byte2 As Object
        Dim compwid As Object
        Dim colno As Object
        Dim rowno As Object
        Dim dblwid As Object
        Dim decpt As Object
        Dim pgno As Object
        Dim strlen As Object
        Dim compression As Object
        Dim col1 As Object
        Dim prno As Object
        Dim nline As Object
        Dim m As Object
        Dim str1 As Object
        Dim rows As Object
        Dim y As Object
        Dim pagewid As Object
        Dim pagenumber As Object
        Dim linenumber As Object
        Dim printwidth As Object
        Dim noline As Object
        Dim z As Object
        Dim p As Object
        Dim vary As Object
        Dim w As Object
        Dim dt As Object
        Dim rmkslen As Object
        Dim rmrk1 As Object
        Dim ksp As Object
        Dim rmrk2 As Object
        Dim coldblbit As Object
        Dim celldblbit As Object
        Dim varcol As Object
        Dim varcol2 As Object
        Dim charlen As Object
        Dim charlen2 As Object
        Dim k1 As Object
        Dim variable As Object
        Dim cellno As Object
        Dim item As Object
        Dim item1 As String = String.Empty

        ' Right-aligned columns are padded into these buffers: 10 characters for alignment 7, 6
        ' for alignment 6 and 4 for alignment 8. RSet keeps only the leftmost characters of a
        ' longer value, so the value is cut to the buffer width.
        Dim strval15 As VB6.FixedLengthString = New VB6.FixedLengthString(10)
        Dim strval07 As VB6.FixedLengthString = New VB6.FixedLengthString(6)
        Dim strval8 As VB6.FixedLengthString = New VB6.FixedLengthString(4)
        Dim cellalign As Short
        Dim celllen As Short
        Dim pandm As Short
        Dim tar1 As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid
        ' The caller passes the grid as Object; the typed reference gives access to Rows,
        ' TextMatrix, ColWidth and the cell properties.
        tar1 = tar
        cellalign = 0
        pandm = 1
        Dim j1 As Object
        Dim fm As System.Windows.Forms.Form
        Dim varstring As New VB6.FixedLengthString(80)
        rows = tar1.Rows
        j1 = tar1.Cols
        fm = tar1.FindForm
        rmkslen = Len(remarks)
        ' Long remarks are split at the first space at or after position 70. For example, if that
        ' space is at 74, rmrk1 holds characters 1 to 73 and rmrk2 holds everything from 75 on.
        If rmkslen > 0 Then

            If rmkslen > 70 Then
                ksp = InStr(70, remarks, " ")
                rmrk1 = Mid(remarks, 1, ksp - 1)
                rmrk2 = Mid(remarks, ksp + 1, Len(remarks))
            Else
                rmrk1 = remarks
                rmrk2 = " "
            End If
        Else
            rmrk1 = "  "
            rmrk2 = " "
        End If

        ' File number 1 is closed first, because opening a number that is still open raises an
        ' error.
        FileClose(1)
        FileOpen(1, WArea & "\print.txt", OpenMode.Output)
        total = 0

        ' Chr(18) and Chr(15) are the ESC/P codes that cancel and select condensed print.
        Print(1, Chr(18))
        printwidth = 1
        ' printwidth is fixed at 1, so noline, the width of the dashed rules and the page-footer
        ' position, is 80.
        If printwidth = 1 Then
            noline = 80
        Else
            noline = 136
        End If

        ' total first counts the heading lines: 4 for the company heading, whatever GridPrintHead
        ' returns, and 2 for the remark lines.
        If comphead = True Then
            CompanyHeadDosGeneralReport(printwidth)
            PrintLine(1, TAB(1), New String("-", noline))
            total = total + 4
        End If

        If rhead = True Then
            item = GridPrintHead(fm, printwidth)
            total = total + item
        End If

        If footer = True Then
            If note = 1 Then
                total = total + 2
            End If
        End If
        If printmode = 1 Then
            Print(1, Chr(18))
        ElseIf printmode = 2 Then
            Print(1, Chr(15))
        End If

        Print(1, "  ")
        total = total + 2
        ' total becomes the number of body lines per page. For example, with pagelen 66, company
        ' heading 4, GridPrintHead returning 3, a note 2 and the 2 added here, total = 66 - (11 +
        ' 4) = 51.
        total = pagelen - (total + 4)
        linenumber = 0
        GrdPrint = 0

        ' Fixed columns are always printed, and they come first in dclick, the 1-based list of
        ' grid column indexes to print.
        For i = 0 To tar1.FixedCols - 1
            GrdPrint = GrdPrint + 1
            dclick(GrdPrint) = i
        Next

        ' Setting Row and Col selects the cell whose CellBackColor is read. Any column whose row-1
        ' cell is red is added after the fixed columns.
        For i = 0 To tar1.Cols - 1
            tar1.Row = 1
            tar1.Col = i
            If tar1.CellBackColor.Equals(Color.Red) Then
                GrdPrint = GrdPrint + 1
                dclick(GrdPrint) = i
            End If
        Next
        pagenumber = 1
        ' Y counts from 1, so grid row Y - 1 is printed. Y = 1 is the header row 0, which is laid
        ' out differently.
        For Y = 1 To rows
            col1 = 1
            For strlen = 1 To GrdPrint
                colno = dclick(strlen)
                cl = 1
                variable = 0
                ' Only column 0 is checked. A blue cell there turns the whole row into a
                ' separator.
                For cl = 0 To 0
                    tar1.Row = Y - 1
                    tar1.Col = cl

                    If tar1.CellBackColor.Equals(Color.Blue) Then
                        variable = 1
                    End If
                Next

                If variable = 1 Then
                    For i = 1 To GrdPrint
                        rw = dclick(i)
                        tar1.Row = Y - 1
                        tar1.Col = rw
                        ' The rule is as wide as all the printed columns together, each being
                        ' celllen + 1 characters.
                        col1 = col1 + Int(tar1.ColWidth(rw) / 135) + 1
                    Next
                    PrintLine(1, TAB(1), New String("-", col1))
                    ' A separator row jumps past the extra spacing lines and the page-break check.
                    GoTo NextRow
                End If
                tar1.Row = Y - 1
                tar1.Col = colno
                variable = 0
                If tar1.CellBackColor.Equals(Color.Yellow) Then
                    variable = 1
                End If
                ' Column width in twips becomes a character count at 135 twips per character. For
                ' example, 1350 twips gives 10 characters.
                celllen = Int(tar1.ColWidth(colno) / 135)
                str1 = tar1.TextMatrix(Y - 1, colno)
                ' Alignments 6, 7 and 8 are the flex grid's right-aligned settings. In the header,
                ' the trimmed text is moved right by TAB: "Amount" in an 8-character cell prints
                ' at col1 + 2. In data rows, the rightmost celllen characters of the padded buffer
                ' are printed: "125.50" in 8 gives "  125.50".
                If tar1.ColAlignment(colno) = 7 Then
                    strval15.Value = RSet(str1, Len(strval15.Value))
                    If Y = 1 Then
                        val1 = Len(VB.Left(VB.LTrim(strval15.Value), celllen))
                        If variable = 1 Then
                            ' ESC G and ESC H around the text switch double-strike on and off in
                            ' ESC/P.
                            Print(1, TAB(col1 + (celllen - val1)), Chr(27) & Chr(71) & VB.Left(VB.LTrim(strval15.Value), celllen) & Chr(27) & Chr(72))
                        Else
                            Print(1, TAB(col1 + (celllen - val1)), VB.Left(VB.LTrim(strval15.Value), celllen))
                        End If
                    Else
                        If variable = 1 Then
                            Print(1, TAB(col1), Chr(27) & Chr(71) & VB.Right(strval15.Value, celllen) & Chr(27) & Chr(72))
                        Else
                            Print(1, TAB(col1), VB.Right(strval15.Value, celllen))
                        End If
                    End If
                ElseIf tar1.ColAlignment(colno) = 6 Then
                    strval07.Value = RSet(str1, Len(strval07.Value))
                    If Y = 1 Then
                        val1 = Len(VB.Left(VB.LTrim(strval07.Value), celllen))

                        If variable = 1 Then
                            Print(1, TAB(col1 + (celllen - val1)), Chr(27) & Chr(71) & VB.Left(VB.LTrim(strval07.Value), celllen) & Chr(27) & Chr(72))
                        Else
                            Print(1, TAB(col1 + (celllen - val1)), Left(VB.LTrim(strval07.Value), celllen))
                        End If
                    Else
                        If variable = 1 Then
                            Print(1, TAB(col1), Chr(27) & Chr(71) & VB.Right(strval07.Value, celllen) & Chr(27) & Chr(72))
                        Else
                            Print(1, TAB(col1), VB.Right(strval07.Value, celllen))
                        End If
                    End If
                ElseIf tar1.ColAlignment(colno) = 8 Then
                    strval8.Value = RSet(str1, Len(strval8.Value))
                    If Y = 1 Then
                        val1 = Len(VB.Left(VB.LTrim(strval8.Value), celllen))
                        If variable = 1 Then
                            Print(1, TAB(col1 + (celllen - val1)), Chr(27) & Chr(71) & VB.Left(VB.LTrim(strval8.Value), celllen) & Chr(27) & Chr(72))
                        Else
                            Print(1, TAB(col1 + (celllen - val1)), Left(VB.LTrim(strval8.Value), celllen))
                        End If
                    Else
                        If variable = 1 Then
                            Print(1, TAB(col1), Chr(27) & Chr(71) & VB.Right(strval8.Value, celllen) & Chr(27) & Chr(72))
                        Else
                            Print(1, TAB(col1), VB.Right(strval8.Value, celllen))
                        End If
                    End If
                Else
                    ' Other alignments are left-aligned, cut to celllen and followed by one space.
                    str1 = Mid(tar1.TextMatrix(Y - 1, colno), 1, celllen) & " "
                    If variable = 1 Then
                        Print(1, TAB(col1), Chr(27) & Chr(71) & str1 & Chr(27) & Chr(72))
                    Else
                        Print(1, TAB(col1), str1)
                    End If
                End If
                ' The next column starts one character past this cell, or three characters past it
                ' when the cell is emphasised.
                If variable = 1 Then
                    col1 = col1 + (celllen + 3)
                Else
                    col1 = col1 + (celllen + 1)
                End If
                If tar1.CellBackColor.Equals(Color.Yellow) Then
                    variable = 0
                End If
            Next
            ' A rule under the header row, prefixed with Chr(18), then the chosen pitch is
            ' restored.
            If Y = 1 Then
                PrintLine(1, TAB(1), (Chr(18) & New String("-", noline)))
                If printmode = 1 Then
                    Print(1, Chr(18))
                ElseIf printmode = 2 Then
                    Print(1, Chr(15))
                End If
            End If
            ' Each row takes linespace lines. The blank lines are counted in linenumber, so the
            ' page check includes them.
            For z = 1 To linespace - 1
                linenumber = linenumber + 1
                PrintLine(1, TAB(1), " ")
            Next
            ' A page breaks when the lines printed so far are an exact multiple of total, and
            ' never after the last row. With linespace 1 and total 51, the first break follows Y =
            ' 51.
            If ((Y + linenumber) Mod total = 0) And (Y < rows) Then
                PrintLine(1, TAB(1), (Chr(18) & New String("-", noline)))
                col1 = 1
                Print(1, Chr(18))
                If footer = True Then
                    If note = 1 Then
                        PrintLine(1, rmrk1)
                        PrintLine(1, rmrk2)
                    End If
                End If
                ' The page number is printed near the right edge, with "Contd..." after it, and
                ' four line feeds end the sheet.
                PrintLine(1, TAB(noline - 20), "Page : " & pagenumber, TAB(noline - 10), " Contd...")

                For i = 1 To 4
                    Print(1, Chr(10))
                Next
                ' The new page opens with "Contd..." and then the headings for that page.
                PrintLine(1, TAB(noline - 10), " Contd...")

                pagenumber = pagenumber + 1
                If comphead = True Then
                    CompanyHeadDosGeneralReport(printwidth)
                    PrintLine(1, TAB(1), New String("-", noline))
                End If
                If rhead = True Then
                    item = GridPrintHead(fm, printwidth)
                End If
                If printmode = 1 Then
                    Print(1, Chr(18))
                ElseIf printmode = 2 Then
                    Print(1, Chr(15))
                End If
                Print(1, "  ")
                ' Grid row 0 is reprinted as the column header, using the same right-justify rule
                ' as Y = 1 but without emphasis.
                For j = 1 To GrdPrint
                    cellno = dclick(j)
                    tar1.Row = 0
                    tar1.Col = cellno
                    celllen = Int(tar1.ColWidth(cellno) / 135)
                    str1 = tar1.TextMatrix(0, cellno)
                    str1 = Mid(tar1.TextMatrix(0, cellno), 1, celllen) & " "

                    If tar1.ColAlignment(cellno) = 7 Then
                        strval15.Value = RSet(str1, Len(strval15.Value))
                        val1 = Len(VB.Left(VB.LTrim(strval15.Value), celllen))
                        Print(1, TAB(col1 + (celllen - val1)), VB.Left(VB.LTrim(strval15.Value), celllen))
                    ElseIf tar1.ColAlignment(cellno) = 6 Then
                        strval07.Value = RSet(str1, Len(strval07.Value))
                        val1 = Len(VB.Left(VB.LTrim(strval07.Value), celllen))
                        Print(1, TAB(col1 + (celllen - val1)), VB.Left(VB.LTrim(strval07.Value), celllen))
                    ElseIf tar1.ColAlignment(cellno) = 8 Then
                        strval8.Value = RSet(str1, Len(strval8.Value))
                        val1 = Len(VB.Left(VB.LTrim(strval8.Value), celllen))
                        Print(1, TAB(col1 + (celllen - val1)), VB.Left(VB.LTrim(strval8.Value), celllen))
                    Else
                        str1 = Mid(tar1.TextMatrix(0, cellno), 1, celllen) & " "
                        Print(1, TAB(col1), str1)
                    End If

                    col1 = col1 + (celllen + 1)
                Next
                PrintLine(1, TAB(1), New String("-", noline))
                If printmode = 1 Then
                    Print(1, Chr(18))
                ElseIf printmode = 2 Then
                    Print(1, Chr(15))
                End If
            End If
NextRow:
        Next
        ' After the last row come the closing rule, the remark lines when footer is set (whatever
        ' note is), and the final page number.
        PrintLine(1, TAB(1), (Chr(18) & New String("-", noline)))
        Print(1, Chr(18))
        If footer = True Then
            PrintLine(1, rmrk1)
            PrintLine(1, rmrk2)
        End If
        PrintLine(1, TAB(noline - 10), "Page : " & pagenumber)
        For i = 1 To 4
            Print(1, Chr(10))
        Next

        FileClose(1)

        ' The shared column list is cleared so the next call rebuilds it from the grid colours.
        For strlen = 1 To GrdPrint
            dclick(strlen) = -1
        Next
        GrdPrint = 0
        GridPrintDouble = 1
    End Function
End Module
