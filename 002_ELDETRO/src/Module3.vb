' Provides three report-output helpers: one picks a print helper executable, one builds a
' mobile-number suffix for WhatsApp, and one writes a flex grid to a paged plain-text print file.
' GridPrintAll reads the grid one cell at a time, making each cell current so its back colour can
' be read. It writes fixed-width columns and printer control codes to print.txt in WArea through
' file number 1. It counts heading and footer lines against pagelen to find page breaks, and
' repeats the headings on each new page. After the file is written it resets the pms.dclick
' entries.
Option Strict Off
Option Explicit On
Imports Microsoft.VisualBasic.Compatibility
Imports System.IO
Imports VB = Microsoft.VisualBasic
Partial Module Module3


    Dim objErr As New clsPmsErrorLog


    ''' <summary>
    ''' Redirects only when the current helper's file name is PmsPrtwnNet4v2.exe (compared
    ''' case-insensitively) and the report has a file name. Both the helper and the report must then
    ''' exist in the PmsPrtwnNet4v2Runtime folder under startupPath; otherwise currentHelperPath is
    ''' returned unchanged.
    ''' </summary>
    Public Function ResolveIsolatedNetPrintHelperPath(startupPath As String, reportFileName As String, currentHelperPath As String) As String
        On Error Resume Next
        Dim resolvedHelperPath As String = currentHelperPath

        If String.Compare(System.IO.Path.GetFileName(currentHelperPath), "PmsPrtwnNet4v2.exe", True) <> 0 Then
            Return resolvedHelperPath
        End If

        ' GetFileName drops any directory, so only the report's bare name is looked for in the
        ' runtime folder. A path that ends in a separator gives an empty name, and the helper is
        ' not redirected.
        Dim cleanReportFile As String = System.IO.Path.GetFileName(reportFileName)
        If cleanReportFile = String.Empty Then
            Return resolvedHelperPath
        End If

        Dim runtimeFolder As String = System.IO.Path.Combine(startupPath, "PmsPrtwnNet4v2Runtime")
        Dim runtimeHelperPath As String = System.IO.Path.Combine(runtimeFolder, "PmsPrtwnNet4v2.exe")
        Dim runtimeReportPath As String = System.IO.Path.Combine(runtimeFolder, cleanReportFile)

        If System.IO.File.Exists(runtimeHelperPath) AndAlso System.IO.File.Exists(runtimeReportPath) Then
            resolvedHelperPath = runtimeHelperPath
        End If

        Return resolvedHelperPath
    End Function

    ''' <summary>
    ''' Keeps only the digits, then the last ten of them. Example: "+91 98765-43210" gives
    ''' "919876543210", which becomes "9876543210" and returns "|PMS|WAMOBILE=9876543210". Fewer
    ''' than ten digits returns an empty string.
    ''' </summary>
    Private Function BuildWhatsAppMobileParam(ByVal rawMobile As String) As String
        On Error Resume Next
        Dim cleanMobile As String = String.Empty
        Dim iLen As Integer = Len(rawMobile)
        For intI = 1 To iLen
            Dim chr As String = Mid(rawMobile, intI, 1)
            If chr >= "0" And chr <= "9" Then
                cleanMobile = cleanMobile & chr
            End If
        Next

        If Len(cleanMobile) > 10 Then
            cleanMobile = Right(cleanMobile, 10)
        End If

        If Len(cleanMobile) = 10 Then
            Return "|PMS|WAMOBILE=" & cleanMobile
        End If

        Return String.Empty
    End Function


    ''' <summary>
    ''' Writes every grid row to print.txt and returns 1 when it reaches the end. tar must hold an
    ''' AxMSHFlexGrid. printmode 1 sends Chr(18) for normal pitch and 2 sends Chr(15) for condensed
    ''' pitch. footer together with note = 1 prints the remarks at each page foot. linespace adds
    ''' linespace-1 blank lines after each row.
    ''' </summary>
    Function GridPrintAll(ByRef comphead As Boolean, ByRef rhead As Boolean, ByRef printmode As Short, ByRef footer As Boolean, ByRef note As Short, ByRef remarks As String, ByRef pagelen As Short, ByRef linespace As Short, ByRef pageno As Boolean, ByRef tar As Object) As Integer
        On Error Resume Next
        Dim extent, j, clm, strt, k, incr, sp1, slen As Object
        Dim chDBrk As String = ""
        Dim column, sp2, prototype, spaces As Short
        Dim r, i, Wid, row, col, prow, pcol, crw, rwbr, lineWid, ccl, ctr As Long
        Dim frow, x As Integer
        Dim dstr, fstr, nstr, xstr As String
        Dim lstr As String
        Dim grdate As Object
        Dim prvfmt, extln As Long
        Dim fmtvar As Object
        Dim sv As Short
        Dim Row_Renamed As Integer
        Dim cmptyp, hh As Integer
        Dim nttyp As Short
        On Error Resume Next
        Dim namestring As New VB6.FixedLengthString(11)
        Dim Adstr As New VB6.FixedLengthString(6)
        Dim cd As New VB6.FixedLengthString(4)
        Dim notefile As String = ""
        Dim ciShade, isPrnTrue As Short
        Dim rw, cl As Long
        ciShade = 0
        isPrnTrue = 1
        Dim Font_Renamed As New VB6.FixedLengthString(80)
        Dim newGrid, expGrid As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid
        Dim ifForm As System.Windows.Forms.Form
        newGrid = tar
        rw = newGrid.Rows
        cl = newGrid.Cols
        ifForm = newGrid.FindForm
        ' Remarks longer than 70 characters are split at the first space at or after position 70
        ' into two footer lines, nstr and xstr. Shorter remarks go wholly into nstr.
        slen = Len(remarks)
        If slen > 0 Then
            If slen > 70 Then
                sp1 = InStr(70, remarks, " ")
                nstr = Mid(remarks, 1, sp1 - 1)
                xstr = Mid(remarks, sp1 + 1, Len(remarks))
            Else
                nstr = remarks
                xstr = " "
            End If
        Else
            nstr = "  "
            xstr = " "
        End If
        ' Closes file number 1 in case it is still open. Output mode then truncates any earlier
        ' print.txt.
        FileClose(1)
        FileOpen(1, WArea & "\print.txt", OpenMode.Output)
        row = 0
        Print(1, Chr(18))
        prvfmt = 1
        ' prvfmt is set to 1 just above, so Wid is always 80 here.
        If prvfmt = 1 Then
            Wid = 80
        Else
            Wid = 136
        End If
        ' The company heading plus its rule is counted as five lines. GridPrintHead's return value
        ' is added as the report heading's line count.
        If comphead = True Then
            CompanyHeadDosGeneralReport(prvfmt)
            PrintLine(1, Tab(1), New String("-", Wid))
            row = row + 5
        End If
        If rhead = True Then
            r = GridPrintHead(ifForm, prvfmt)
            row = row + r
        End If
        If footer = True Then
            If note = 1 Then
                row = row + 2
            End If
        End If
        If printmode = 1 Then
            Print(1, Chr(18))
        ElseIf printmode = 2 Then
            Print(1, Chr(15))
        End If
        Print(1, "  ")
        row = row + 2
        ' row now becomes the number of body lines per page. Example: 5 company lines, 3 heading
        ' lines, 2 footer lines and 2 more gives 12, so a pagelen of 66 leaves 66 - 16 = 50.
        row = pagelen - (row + 4)
        extln = 0
        prow = 1
        ' crw counts from 1, so grid row crw-1 is printed. crw = 1 is grid row 0, which is treated
        ' as the column headings.
        For crw = 1 To rw
            pcol = 1
            For ccl = 0 To cl - 1
                col = ccl
                ' CellBackColor describes only the current cell, so Row and Col must be set before
                ' the colour tests below.
                newGrid.Row = CInt(crw - 1)
                newGrid.Col = CInt(col)
                ' A blue cell turns the whole row into a rule. Its width is 1 plus each column's
                ' character width plus 1, so three 1350-wide columns give 1 + 3×11 = 34. The GoTo
                ' also skips the blank lines and the page-break check for that row.
                If newGrid.CellBackColor.Equals(Color.Blue) Then
                    lineWid = 1
                    For ctr = 0 To cl - 1
                        lineWid = lineWid + Int(newGrid.get_ColWidth(CInt(ctr)) / 135) + 1
                    Next
                    PrintLine(1, Tab(1), New String("-", lineWid))
                    GoTo NextRow
                Else
                    fmtvar = 0
                    ' Yellow cells are printed between an ESC G and an ESC H control pair.
                    If newGrid.CellBackColor.Equals(Color.Yellow) Then
                        fmtvar = 1
                    End If
                    ' Converts column width to characters at 135 per character, so a width of 1350
                    ' gives 10.
                    spaces = Int(newGrid.get_ColWidth(CInt(col)) / 135)
                    lstr = newGrid.get_TextMatrix(CInt(crw - 1), CInt(col))
                    ' The text is right-justified into an 11-character field; RSet cuts longer
                    ' text to 11 characters.
                    If newGrid.get_ColAlignment(CInt(col)) = MSHierarchicalFlexGridLib.AlignmentSettings.flexAlignRightCenter Then
                        namestring.Value = RSet(LTrim(RTrim(lstr)), Len(namestring.Value))
                        ' On the heading row, the trimmed text is tabbed to pcol + spaces - slen
                        ' so that it ends at the column edge. Example: spaces 10 and "Amount" give
                        ' slen 6 and a tab to pcol + 4.
                        If crw = 1 Then
                            slen = Len(Left(LTrim(namestring.Value), spaces))
                            If fmtvar = 1 Then
                                Print(1, Tab(pcol + (spaces - slen)), Chr(27) & "G" & Left(LTrim(namestring.Value), spaces) & Chr(27) & "H")
                            Else
                                Print(1, Tab(pcol + (spaces - slen)), Left(LTrim(namestring.Value), spaces))
                            End If
                        Else
                            If fmtvar = 1 Then
                                ' Data rows print the rightmost spaces characters of the
                                ' 11-character field. Right returns all 11 characters when the
                                ' column is wider than that.
                                Print(1, Tab(pcol), Chr(27) & "G" & Right(namestring.Value, spaces))
                                Print(1, Chr(27) & "H")
                            Else
                                Print(1, Tab(pcol), Right(namestring.Value, spaces))
                            End If
                        End If
                    ElseIf newGrid.get_ColAlignment(CInt(col)) = MSHierarchicalFlexGridLib.AlignmentSettings.flexAlignRightTop Then
                        ' This alignment uses a 6-character field, and the text is not trimmed
                        ' before RSet.
                        Adstr.Value = RSet(lstr, Len(Adstr.Value))
                        If crw = 1 Then
                            slen = Len(Left(LTrim(Adstr.Value), spaces))
                            If fmtvar = 1 Then
                                Print(1, Tab(pcol + (spaces - slen)), Chr(27) & "G" & Left(LTrim(Adstr.Value), spaces))
                                Print(1, Chr(27) & "H")
                            Else
                                Print(1, Tab(pcol + (spaces - slen)), Left(LTrim(Adstr.Value), spaces))
                            End If
                        Else
                            If fmtvar = 1 Then
                                Print(1, Tab(pcol), Chr(27) & "G" & Right(Adstr.Value, spaces))
                                Print(1, Chr(27) & "H")
                            Else
                                Print(1, Tab(pcol), Right(Adstr.Value, spaces))
                            End If
                        End If
                    ElseIf newGrid.get_ColAlignment(CInt(col)) = MSHierarchicalFlexGridLib.AlignmentSettings.flexAlignRightBottom Then
                        ' This alignment uses a 4-character field. Its heading is printed from
                        ' pcol without the right-edge offset used above.
                        cd.Value = RSet(LTrim(RTrim(lstr)), Len(cd.Value))
                        If crw = 1 Then
                            If fmtvar = 1 Then
                                Print(1, Tab(pcol), Chr(27) & "G" & Left(LTrim(cd.Value), spaces))
                                Print(1, Chr(27) & "H")
                            Else
                                Print(1, Tab(pcol), Left(LTrim(cd.Value), spaces))
                            End If
                        Else
                            If fmtvar = 1 Then
                                Print(1, Tab(pcol), Chr(27) & "G" & Right(cd.Value, spaces))
                                Print(1, Chr(27) & "H")
                            Else
                                Print(1, Tab(pcol), Right(cd.Value, spaces))
                            End If
                        End If
                    Else
                        ' All other alignments print the text left-justified from pcol, cut to the
                        ' column width.
                        If fmtvar = 1 Then
                            lstr = Mid(newGrid.get_TextMatrix(CInt(crw - 1), CInt(col)), 1, spaces)
                            Print(1, Tab(pcol), Chr(27) & "G" & lstr)
                            Print(1, Chr(27) & "H")
                        Else
                            lstr = Mid(newGrid.get_TextMatrix(CInt(crw - 1), CInt(col)), 1, spaces)
                            Print(1, Tab(pcol), lstr)
                        End If
                    End If
                    ' Each cell is written with Print, not PrintLine, so a row stays on one line.
                    ' A later Tab to a position left of the current one starts a new line.
                    If fmtvar = 1 Then
                        pcol = pcol + (spaces + 3)
                    Else
                        pcol = pcol + (spaces + 1)
                    End If
                    If newGrid.CellBackColor.Equals(Color.Yellow) Then
                        fmtvar = 0
                    End If
                End If
            Next
            If crw = 1 Then
                PrintLine(1, Tab(1), Chr(18) & New String("-", Wid))
                If printmode = 1 Then
                    Print(1, Chr(18))
                ElseIf printmode = 2 Then
                    Print(1, Chr(15))
                End If
            End If
            ' Each blank line here adds to extln, so the page-break test counts the spacing lines
            ' as well as the grid rows.
            For incr = 1 To linespace - 1
                extln = extln + 1
                PrintLine(1, Tab(1), " ")
            Next
            ' Breaks the page when the rows printed plus the extra blank lines reach a multiple of
            ' the body length, but never after the last row. Example: with a body of 50 lines and
            ' linespace 2, row 25 gives extln 25, and (25 + 25) Mod 50 = 0.
            If ((crw + extln) Mod row = 0) And crw < rw Then
                Print(1, Chr(18))
                PrintLine(1, Tab(1), New String("-", Wid))
                pcol = 1
                If footer = True Then
                    If note = 1 Then
                        PrintLine(1, nstr)
                        PrintLine(1, xstr)
                    End If
                End If
                If pageno = True Then
                    ' The page number and " Contd..." are printed at columns Wid-20 and Wid-10 of
                    ' the outgoing page's foot.
                    PrintLine(1, Tab(Wid - 20), "Page : " & prow, Tab(Wid - 10), " Contd...")
                End If
                ' Four bare line feeds separate the pages; no form feed is sent.
                For i = 1 To 4
                    Print(1, Chr(10))
                Next i
                prow = prow + 1
                PrintLine(1, Tab(Wid - 10), " Contd...")
                If comphead = True Then
                    CompanyHeadDosGeneralReport(prvfmt)
                    PrintLine(1, Tab(1), New String("-", Wid))
                End If
                If rhead = True Then
                    r = GridPrintHead(ifForm, prvfmt)
                End If
                If printmode = 1 Then
                    Print(1, Chr(18))
                ElseIf printmode = 2 Then
                    Print(1, Chr(15))
                End If
                ' Reprints grid row 0 as the heading on the new page, without emphasis. A trailing
                ' space is added to each heading before it is justified.
                For j = 0 To cl - 1
                    newGrid.Row = 0
                    newGrid.Col = j
                    spaces = Int(newGrid.get_ColWidth(CInt(j)) / 135)
                    lstr = newGrid.get_TextMatrix(0, CInt(j))
                    lstr = Mid(newGrid.get_TextMatrix(0, CInt(j)), 1, spaces) & " "
                    If newGrid.get_ColAlignment(CInt(j)) = MSHierarchicalFlexGridLib.AlignmentSettings.flexAlignRightCenter Then
                        namestring.Value = RSet(lstr, Len(namestring.Value))
                        slen = Len(Left(LTrim(namestring.Value), spaces))
                        Print(1, Tab(pcol + (spaces - slen)), Left(LTrim(namestring.Value), spaces))
                    Else
                        If newGrid.get_ColAlignment(CInt(j)) = MSHierarchicalFlexGridLib.AlignmentSettings.flexAlignRightTop Then
                            Adstr.Value = RSet(lstr, Len(Adstr.Value))
                            slen = Len(Left(LTrim(Adstr.Value), spaces))
                            Print(1, Tab(pcol + (spaces - slen)), Left(LTrim(Adstr.Value), spaces))
                        Else
                            If newGrid.get_ColAlignment(CInt(j)) = MSHierarchicalFlexGridLib.AlignmentSettings.flexAlignRightBottom Then
                                cd.Value = RSet(lstr, Len(cd.Value))
                                slen = Len(Left(LTrim(cd.Value), spaces))
                                Print(1, Tab(pcol + (spaces - slen)), Left(LTrim(cd.Value), spaces))
                            Else
                                lstr = Mid(newGrid.get_TextMatrix(0, CInt(j)), 1, spaces) & " "
                                Print(1, Tab(pcol), lstr)
                            End If
                        End If
                    End If
                    pcol = pcol + (spaces + 1)
                Next
                PrintLine(1, Tab(1), Chr(18) & New String("-", Wid))
                If printmode = 1 Then
                    Print(1, Chr(18))
                ElseIf printmode = 2 Then
                    Print(1, Chr(15))
                End If
            End If
NextRow:
        Next
        ' Sets pms.dclick entries 1 to pms.GrdPrint back to -1 once every row has been written.
        For ccl = 1 To pms.GrdPrint
            pms.dclick(ccl) = -1
        Next ccl
        ' Closes the last page with a rule, the footer remarks and the page number; the page
        ' number is printed without "Contd...".
        PrintLine(1, Tab(1), Chr(18) & New String("-", Wid))
        PrintLine(1, Chr(18))
        If footer = True Then
            PrintLine(1, nstr)
            PrintLine(1, xstr)
        End If
        If pageno = True Then
            PrintLine(1, Tab(Wid - 10), "Page : " & prow)
        End If
        For i = 1 To 4
            Print(1, Chr(10))
        Next i
        FileClose(1)
        GridPrintAll = 1
    End Function


End Module
