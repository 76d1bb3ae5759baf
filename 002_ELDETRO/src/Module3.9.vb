' Renders the contents of a grid-like object P_Tgt as paginated plain text and returns it as one
' string whose lines are joined by the marker "|P|M|S|". It first picks a page width in
' characters, chooses the row and column span to print, and splits the columns into ranges whose
' summed widths fit that width. It then counts the header and footer lines to work out how many
' body lines fit in P_PageLength. For each column range it builds column headings, walks the rows
' padding each cell to its width, and closes a page whenever the line count reaches the limit,
' keeping only pages numbered from P_FromPage to P_ToPage. Cell colours steer the layout: red
' columns, magenta continuation lines, yellow wrapped cells, blue blank lines and cyan heading
' rows.
Option Strict Off
Option Explicit On
Partial Module Module3

    ''' <summary>
    ''' P_Tgt is late-bound and must expose Row, Col, ColSel, Rows, get_Cols, FixedCols,
    ''' get_ColWidth, get_ColAlignment, get_TextMatrix, CellBackColor and CellForeColor. Several
    ''' ByRef arguments are written back to the caller: P_FromPage becomes 1 when passed 0, P_ToPage
    ''' is rewritten during paging when passed 0, and P_RHeaderText receives padding and a "|~|"
    ''' prefix when it fits on one line.
    ''' </summary>
    Public Function SK_PrintTextPages(ByRef P_Tgt As Object, ByRef P_NormalCon As Object, ByRef P_AllColSel As Object, ByRef P_CHeader As Object, ByRef P_RHeader As Object, ByRef P_PageNo As Object, ByRef P_CHeaderText As Object, ByRef P_RHeaderText As Object, ByRef P_PageLength As Object, ByRef P_LineSpacing As Object, ByRef P_VLine As Object, ByRef P_Hline As Object, ByRef P_Papersize As Object, ByRef P_Collate As Object, Optional ByRef P_FromPage As Integer = 0, Optional ByRef P_ToPage As Integer = 0, Optional ByRef P_YellowTxt1 As String = "", Optional ByRef P_YellowTxt2 As String = "", Optional ByRef P_CURROW As Integer = 1, Optional ByRef P_Rowsel As Integer = 1) As Object

        ' Any runtime error moves on to the next statement, so a failing grid call leaves the
        ' affected variable with its previous value and output continues instead of raising.
        On Error Resume Next
        ' A start page of 0 means the first page; because the argument is ByRef, the caller's
        ' variable also becomes 1.
        If P_FromPage = 0 Then
            P_FromPage = 1
        End If
        ' All locals are late-bound Object. Under Option Strict Off, an unassigned one compares
        ' equal to "" and Val returns 0 for it, and the first-item checks such as ColRanges = ""
        ' and SK_PrintTextPages = "" rely on that.
        Dim lTotalWidth, FromRow, ToRow, FromCol, ToCol, RedMode, cursel, TotWidth As Object
        Dim ColWidth, ColChrs, ColLen, RunWidth, EndCol, ColRange, StartCol, ColCount, ColRanges, ColType, ColTypes As Object
        Dim HeadLines, FootLines, RangeNo, CHeadArr, SpaceDiff, LeftPad, HeaderText As Object
        Dim RHead80, RHeadLen, RChar, RHeadLeft, RightPad, RHeadRight, RHeadText As Object
        Dim HeadRows, RowNo, PageLines, SpaceLines, RangeArr, CurPage, ContdFlag, OrgToPage, TypeArr, RangeParts As Object
        Dim LineCount, PageText, ColHead, VLineRow, DashLine, CellText, HeadRow, ColChars, LastChars As Object
        Dim Ctaxt, TxtLen, RowMark, RowText, MagFlag, MagText, LastWidth, ColNo, ColRatio, DataText, MagWidth As Object
        Dim tDiff, lnLen, SpCount, BlankCount As Object

        ' A nonzero P_NormalCon selects the wider pair of widths (120 or 190); otherwise the width
        ' is 80 or 132. A P_Papersize of 80 or less picks the narrower width of each pair.
        If Val(P_NormalCon) > 0 Then
            If P_Papersize <= 80 Then
                lTotalWidth = 120
            End If
            If P_Papersize > 80 Then
                lTotalWidth = 190
            End If
        Else
            If P_Papersize <= 80 Then
                lTotalWidth = 80
            End If
            If P_Papersize > 80 Then
                lTotalWidth = 132
            End If
        End If
        ' Mode 2 prints only the selection: rows P_CURROW to P_Rowsel and columns Col to ColSel. A
        ' selection one row tall is widened to all data rows, and one a single column wide is
        ' widened to all columns, so a single-cell selection prints the whole grid.
        If Val(P_AllColSel) = 2 Then
            FromRow = P_CURROW
            ToRow = P_Rowsel
            FromCol = P_Tgt.Col
            ToCol = P_Tgt.ColSel
            RedMode = 0
            If Val(FromRow) = Val(ToRow) Then
                FromRow = 1
                ToRow = P_Tgt.Rows - 1
            End If
            If Val(FromCol) = Val(ToCol) Then
                FromCol = 0
                ToCol = P_Tgt.get_Cols - 1
            End If
        Else
            ' Any other mode prints every data row from 1 and every column from 0.
            RedMode = 0
            FromRow = 1
            ToRow = P_Tgt.Rows - 1
            FromCol = 0
            ToCol = P_Tgt.get_Cols - 1
        End If

        ' In modes 1 and 2, a red background in row 1 of any column in the span turns on red mode
        ' (RedMode 5). In that mode only red columns and fixed columns are laid out as page
        ' columns.
        If Val(P_AllColSel) = 1 Or Val(P_AllColSel) = 2 Then
            For cursel = FromCol To ToCol Step 1
                P_Tgt.Row = 1
                P_Tgt.Col = cursel
                If P_Tgt.CellBackColor.Equals(Color.Red) Then
                    RedMode = 5
                    Exit For
                End If
            Next cursel
        End If

        ' This loop splits the span into page-wide column ranges. Each laid-out column adds
        ' width/135 characters to RunWidth. For example, on an 80-character page with columns 2700
        ' wide (20 characters), columns 0 to 3 sum to exactly 80, so range "0-3" closes and the
        ' next starts at 4. A column that would push the sum past the page width closes the range
        ' before itself and starts the next range with its own width. The division is not rounded
        ' here, so fractional widths accumulate.
        TotWidth = 0
        For cursel = FromCol To ToCol Step 1
            P_Tgt.Row = 1
            P_Tgt.Col = cursel
            If RedMode = 0 Or P_Tgt.CellBackColor.Equals(Color.Red) Or cursel <= P_Tgt.FixedCols - 1 Then
                ColWidth = P_Tgt.get_ColWidth(cursel)
                ' A width of -1 or less is treated as 1000, which is about 7.4 characters in this
                ' pass.
                If ColWidth <= -1 Then
                    ColWidth = 1000
                End If
                ColChrs = ColWidth / 135
                ColLen = ColChrs
                RunWidth = Val(RunWidth) + Val(ColLen)
                If Val(RunWidth) = Val(lTotalWidth) Then
                    EndCol = cursel
                    ' Ranges are stored as "start-end" text joined by commas, for example
                    ' "0-3,4-9". The printing stage splits them back apart.
                    ColRange = CStr(Val(StartCol)) & "-" & CStr(Val(EndCol))
                    StartCol = cursel + 1
                    RunWidth = 0
                    ColCount = 0
                    If ColRanges = "" Then
                        ColRanges = ColRange
                    Else
                        ColRanges = ColRanges & "," & ColRange
                    End If
                ElseIf Val(RunWidth) > Val(lTotalWidth) Then
                    EndCol = cursel - 1
                    ColRange = CStr(Val(StartCol)) & "-" & CStr(Val(EndCol))
                    StartCol = cursel
                    RunWidth = Val(ColLen)
                    ColCount = 0
                    If ColRanges = "" Then
                        ColRanges = ColRange
                    Else
                        ColRanges = ColRanges & "," & ColRange
                    End If
                End If
                If Val(P_VLine) > 0 Then
                    If Val(RunWidth) = Val(lTotalWidth) Then
                        EndCol = cursel
                        ColRange = CStr(Val(StartCol)) & "-" & CStr(Val(EndCol))
                        StartCol = cursel + 1
                        RunWidth = 0
                        ColCount = 0
                        If ColRanges = "" Then
                            ColRanges = ColRange
                        Else
                            ColRanges = ColRanges & "," & ColRange
                        End If
                    ElseIf Val(RunWidth) > Val(lTotalWidth) Then
                        EndCol = cursel - 1
                        ColRange = CStr(Val(StartCol)) & "-" & CStr(Val(EndCol))
                        StartCol = cursel
                        RunWidth = Val(ColLen)
                        ColCount = 0
                        If ColRanges = "" Then
                            ColRanges = ColRange
                        Else
                            ColRanges = ColRanges & "," & ColRange
                        End If
                    End If
                End If
                ' Every column that passed the inclusion test is tagged RED, whatever its colour,
                ' so all columns are RED when RedMode is 0. Excluded columns become MAGENTA or
                ' DEFAULT according to their row-1 background.
                ColType = "RED"
            Else
                If P_Tgt.CellBackColor.Equals(Color.Magenta) Then
                    ColType = "MAGENTA"
                Else
                    ColType = "DEFAULT"
                End If
            End If
            ' ColTypes holds one comma-separated tag per column, from FromCol onward. It is later
            ' split into TypeArr and indexed by column number.
            If ColTypes = "" Then
                ColTypes = ColType
            Else
                ColTypes = ColTypes & "," & ColType
            End If
            ColCount = ColCount + 1
        Next cursel
        ' After the loop, cursel is one past ToCol, so the open range ends at ToCol. It is
        ' appended unconditionally, even when the last boundary closed exactly on ToCol.
        EndCol = cursel - 1
        ColRange = CStr(Val(StartCol)) & "-" & CStr(Val(EndCol))
        RunWidth = 0
        ColCount = 0
        If ColRanges = "" Then
            ColRanges = ColRange
        Else
            ColRanges = ColRanges & "," & ColRange
        End If
        ' HeadLines and FootLines count the non-body lines on a page, so the body line budget can
        ' be derived from them.
        HeadLines = 0
        FootLines = 0
        If Val(P_PageNo) > 0 And Val(RangeNo) > 0 Then
            HeadLines = Val(HeadLines) + 1
        End If

        ' The caption text is split on carriage returns. Each nonblank line is trimmed and centred
        ' by prefixing half the spare width; for example, a 20-character line on an 80-character
        ' page gets Fix(60/2) = 30 leading spaces. Each kept line adds one header line.
        If Val(P_CHeader) > 0 Then
            CHeadArr = Split(P_CHeaderText, vbCr, , CompareMethod.Binary)
            For cursel = LBound(CHeadArr) To UBound(CHeadArr)
                If LTrim(RTrim(LTrim(RTrim(CHeadArr(cursel))))) <> "" Then
                    CHeadArr(cursel) = LTrim(RTrim(CHeadArr(cursel)))
                    SpaceDiff = 0
                    LeftPad = 0
                    SpaceDiff = Val(lTotalWidth) - Val(Len(Trim(CHeadArr(cursel))))
                    LeftPad = Val(SpaceDiff) / 2
                    LeftPad = Fix(Val(LeftPad))
                    If HeaderText = "" Then
                        HeaderText = Space(Val(LeftPad)) & CHeadArr(cursel)
                    Else
                        HeaderText = HeaderText & "|P|M|S|" & Space(Val(LeftPad)) & CHeadArr(cursel)
                    End If
                    HeadLines = Val(HeadLines) + 1
                End If
            Next cursel
            If HeaderText = "" Then
                ' A full-width dash rule follows the caption lines and counts as a header line,
                ' even when every caption line was blank.
                HeaderText = New String("-"c, Val(lTotalWidth))
            Else
                HeaderText = HeaderText & "|P|M|S|" & New String("-"c, Val(lTotalWidth))
            End If
            HeadLines = Val(HeadLines) + 1
        End If

        ' The report header is centred the same way. If it is longer than the page width, it is
        ' split at a space into two centred lines, each prefixed with "|~|", and it counts as two
        ' header lines.
        If Val(P_RHeader) > 0 Then
            If Len(P_RHeaderText) > Val(lTotalWidth) Then
                RHead80 = Left(P_RHeaderText, 80)
                RHeadLen = Len(RHead80)
                RHeadLen = Len(P_RHeaderText)
                ' The loop scans backwards for a space. Mid on the 80-character RHead80 returns
                ' empty beyond its length, so only a space within the first 80 characters can
                ' become the split point. The text up to that space forms the first line and the
                ' remainder forms the second.
                For cursel = RHeadLen To 1 Step -1
                    RChar = Mid(RHead80, cursel, 1)
                    If RChar = " " Then
                        RHeadLeft = Left(P_RHeaderText, cursel)
                        RHeadLeft = LTrim(RTrim(RHeadLeft))
                        SpaceDiff = 0
                        LeftPad = 0
                        RightPad = 0
                        SpaceDiff = Val(lTotalWidth) - Val(Len(RHeadLeft))
                        LeftPad = Val(SpaceDiff) / 2
                        LeftPad = Fix(Val(LeftPad))
                        RightPad = Val(SpaceDiff) - Val(LeftPad)
                        RHeadLeft = Space(Val(LeftPad)) & RHeadLeft
                        RHeadRight = Right(P_RHeaderText, Len(P_RHeaderText) - cursel)
                        RHeadRight = LTrim(RTrim(RHeadRight))
                        SpaceDiff = 0
                        LeftPad = 0
                        RightPad = 0
                        SpaceDiff = Val(lTotalWidth) - Val(Len(RHeadRight))
                        LeftPad = Val(SpaceDiff) / 2
                        LeftPad = Fix(Val(LeftPad))
                        RightPad = Val(SpaceDiff) - Val(LeftPad)
                        RHeadRight = Space(Val(LeftPad)) & RHeadRight
                        Exit For
                    End If
                Next cursel
                RHeadLeft = "|~|" & RHeadLeft
                RHeadRight = "|~|" & RHeadRight
                RHeadText = LTrim(RTrim(RHeadLeft)) & "|P|M|S|" & LTrim(RTrim(RHeadRight))
                HeadLines = Val(HeadLines) + 2
            Else
                SpaceDiff = 0
                LeftPad = 0
                RightPad = 0
                SpaceDiff = Val(lTotalWidth) - Val(Len(P_RHeaderText))
                LeftPad = Val(SpaceDiff) / 2
                LeftPad = Fix(Val(LeftPad))
                RightPad = Val(SpaceDiff) - Val(LeftPad)
                ' When the header fits on one line, the padded and prefixed text is written back
                ' into the ByRef P_RHeaderText, so the caller's variable sees the change.
                P_RHeaderText = Space(Val(LeftPad)) & P_RHeaderText
                P_RHeaderText = "|~|" & P_RHeaderText
                RHeadText = P_RHeaderText
                HeadLines = Val(HeadLines) + 1
            End If
            If HeaderText = "" Then
                HeaderText = RHeadText
            Else
                HeaderText = HeaderText & "|P|M|S|" & RHeadText
            End If
        End If
        ' A ten-space blank line ends the header block in every case and counts as one header
        ' line.
        If HeaderText = "" Then
            HeaderText = Space(10)
        Else
            HeaderText = HeaderText & "|P|M|S|" & Space(10)
        End If
        HeadLines = Val(HeadLines) + 1
        ' The first row from row 1 whose column-0 text colour is cyan marks the last heading row.
        ' Rows 0 through that row print as headings on every page, and its row number is added to
        ' the header line count. With no cyan row, HeadRows stays 0 and only row 0 is a heading.
        HeadRows = 0
        For RowNo = 1 To P_Tgt.Rows - 1 Step 1
            P_Tgt.Row = RowNo
            P_Tgt.Col = 0
            If P_Tgt.CellForeColor.Equals(Color.Cyan) Then
                HeadRows = RowNo
                Exit For
            End If
        Next RowNo
        If HeadRows > 0 Then
            HeadLines = Val(HeadLines) + HeadRows
        End If
        ' The page number takes one footer line.
        If Val(P_PageNo) > 0 Then
            FootLines = Val(FootLines) + 1
        End If
        ' Body lines per page equal the page length minus header and footer lines, minus 4 more.
        ' For example, length 66 with 4 header lines and 1 footer line leaves 57. The first
        ' numbered page then removes one more line for the "Contd..." line on later pages.
        PageLines = Val(P_PageLength) - Val(HeadLines) - Val(FootLines) - 4
        cursel = 0

        ' This builds P_LineSpacing blank lines in advance, used between rows when vertical lines
        ' are off.
        Do While Not cursel >= Val(P_LineSpacing)
            If SpaceLines = "" Then
                SpaceLines = Space(10)
            Else
                SpaceLines = SpaceLines & "|P|M|S|" & Space(10)
            End If
            cursel = cursel + 1
        Loop
        ' Each column range prints as its own run of pages. CurPage keeps counting across ranges,
        ' so page numbers stay continuous.
        RangeArr = Split(ColRanges, ",", , CompareMethod.Binary)
        CurPage = 0
        ContdFlag = 0
        ' OrgToPage keeps the caller's end page. When that was 0, P_ToPage is kept one ahead of
        ' CurPage, so every page passes the page filter and footers other than the final one can
        ' show "Contd...".
        OrgToPage = P_ToPage
        TypeArr = Split(ColTypes, ",", , CompareMethod.Binary)
        For RangeNo = LBound(RangeArr) To UBound(RangeArr)
            ' RangeParts(0) and RangeParts(1) are the first and last column numbers of this range.
            RangeParts = Split(RangeArr(RangeNo), "-", , CompareMethod.Binary)
            FromCol = Val(RangeParts(0))
            ToCol = Val(RangeParts(1))
            LineCount = 0
            PageText = ""
            CurPage = Val(CurPage) + 1
            ColHead = ""
            VLineRow = ""
            DashLine = ""
            CellText = ""
            If Val(OrgToPage) = 0 Then
                P_ToPage = Val(CurPage) + 1
            End If
            ' The cyan heading row is looked up again for each range.
            HeadRows = 0
            For RowNo = 1 To P_Tgt.Rows - 1 Step 1
                P_Tgt.Row = RowNo
                P_Tgt.Col = 0
                If P_Tgt.CellForeColor.Equals(Color.Cyan) Then
                    HeadRows = RowNo
                    Exit For
                End If
            Next RowNo
            ' This builds the heading block: one line per heading row, with cells padded to their
            ' widths and lines joined by the separator. DashLine is reset for each heading row, so
            ' afterwards it holds one rule as wide as the summed cell widths.
            For HeadRow = 0 To HeadRows Step 1
                DashLine = ""
                For cursel = FromCol To ToCol Step 1
                    P_Tgt.Row = 1
                    P_Tgt.Col = cursel
                    ' Only columns tagged RED get a heading cell; when red mode is off, that is
                    ' every column.
                    If RedMode = 0 Or TypeArr(cursel) = "RED" Then
                        ColWidth = P_Tgt.get_ColWidth(cursel)
                        If ColWidth <= -1 Then
                            ColWidth = 1000
                        End If
                        ' Here the character width is truncated and then increased by one. For
                        ' example, width 1350 gives Int(10)+1 = 11 characters, and 1000 gives 7+1
                        ' = 8.
                        ColChrs = ColWidth / 135
                        ColLen = Int(Val(ColChrs))
                        ColLen = ColLen + 1
                        ColChars = Val(ColLen)
                        ' LastChars keeps the width of the most recent heading column and is later
                        ' used to indent magenta continuation text.
                        LastChars = ColChars
                        Ctaxt = LTrim(RTrim(P_Tgt.get_TextMatrix(HeadRow, cursel)))
                        TxtLen = Len(Ctaxt)
                        If DashLine = "" Then
                            DashLine = New String("-"c, ColChars)
                        Else
                            DashLine = DashLine & New String("-"c, ColChars)
                        End If
                        ' With vertical lines on, one character of each cell goes to the leading
                        ' bar, so the text area shrinks by one.
                        If Val(P_VLine) > 0 Then
                            ColChars = ColChars - 1
                        End If
                        ' Columns whose alignment value is 7 are padded on the left and end with
                        ' one space; for example, an area of 8 with "42" gives five spaces, "42",
                        ' then a space. Other alignments pad on the right. Text as long as the
                        ' area or longer is cut to area-1 characters plus a space, so the cell
                        ' width stays fixed.
                        If P_Tgt.get_ColAlignment(cursel) = 7 Then
                            If TxtLen >= ColChars Then
                                CellText = Left(Ctaxt, ColChars - 1) & Space(1)
                            Else
                                CellText = Space(ColChars - TxtLen - 1) & Ctaxt & Space(1)
                            End If
                        Else
                            If TxtLen >= ColChars Then
                                CellText = Left(Ctaxt, ColChars - 1) & Space(1)
                            Else
                                CellText = Ctaxt & Space(ColChars - TxtLen)
                            End If
                        End If
                        ' Cells with a yellow background are wrapped in the two caller-given
                        ' strings, but only when both are nonblank. For headings, the colour is
                        ' read from row 1 of the column.
                        If LTrim(RTrim(P_YellowTxt1)) <> "" And LTrim(RTrim(P_YellowTxt2)) <> "" Then
                            P_Tgt.Row = 1
                            P_Tgt.Col = cursel
                            If P_Tgt.CellBackColor.Equals(Color.Yellow) Then
                                CellText = P_YellowTxt1 & CellText & P_YellowTxt2
                            End If
                        End If
                        If Val(P_VLine) > 0 Then
                            CellText = "|" & CellText
                        End If
                        ' VLineRow builds a blank line with bars at the cell boundaries. It is
                        ' used as spacing between rows when vertical lines are on.
                        If Val(P_VLine) > 0 Then
                            If VLineRow = "" Then
                                VLineRow = "|" & Space(ColChars)
                            Else
                                VLineRow = VLineRow & "|" & Space(ColChars)
                            End If
                        End If
                        If ColHead = "" Then
                            ColHead = CellText
                        Else
                            ColHead = ColHead & CellText
                        End If
                    End If
                Next cursel
                ' Each heading line ends with the separator, so appending DashLine puts the rule
                ' on its own line under the headings.
                ColHead = ColHead & "|P|M|S|"
            Next HeadRow
            ColHead = ColHead & DashLine
            ' Body rows start after the heading rows. For example, with FromRow 1 and HeadRows 2,
            ' headings are rows 0 to 2 and printing begins at row 3.
            For cursel = FromRow + HeadRows To ToRow Step 1
                P_Tgt.Col = P_Tgt.FixedCols
                P_Tgt.Row = cursel
                RowMark = 0
                ' A blue background in the first non-fixed column puts a blank line before that
                ' row. The blank line counts toward the page and may itself complete a page.
                If P_Tgt.CellBackColor.Equals(Color.Blue) Then
                    If PageText = "" Then
                        PageText = Space(10)
                    Else
                        PageText = PageText & "|P|M|S|" & Space(10)
                    End If
                    LineCount = LineCount + 1
                    ' The page close is repeated after each kind of line. Headings and header text
                    ' are prepended; once page numbers are on, a "Contd..." line tops later pages.
                    ' The "Page n" footer and two blank lines are appended. The page is kept only
                    ' if its number lies between P_FromPage and P_ToPage; skipped pages are still
                    ' counted, so numbering stays continuous.
                    If Val(LineCount) = Val(PageLines) Then
                        PageText = ColHead & "|P|M|S|" & PageText
                        If HeaderText <> "" Then
                            PageText = HeaderText & "|P|M|S|" & PageText
                        End If
                        If Val(ContdFlag) > 0 Then
                            tDiff = "Contd..."
                            lnLen = Len(tDiff) + 5
                            ' The text is right-aligned so it ends five characters before the page
                            ' width. For example, on an 80-character page, "Contd..." (8
                            ' characters) gets 80-13 = 67 leading spaces.
                            tDiff = Space(Val(lTotalWidth) - Val(lnLen)) & tDiff
                            PageText = tDiff & "|P|M|S|" & PageText
                        End If
                        If Val(P_PageNo) > 0 Then
                            tDiff = "Page " & CStr(Val(CurPage))
                            If Val(CurPage) < Val(P_ToPage) Then
                                tDiff = tDiff & "  Contd..."
                            End If
                            lnLen = Len(tDiff) + 5
                            tDiff = Space(Val(lTotalWidth) - Val(lnLen)) & tDiff
                            PageText = PageText & "|P|M|S|" & tDiff
                            ' The first numbered page sets ContdFlag and removes one body line
                            ' from later pages to hold their "Contd..." line.
                            If Val(ContdFlag) = 0 Then
                                ContdFlag = 5
                                PageLines = Val(PageLines) - 1
                            End If
                        End If
                        PageText = PageText & "|P|M|S|" & Space(10) & "|P|M|S|" & Space(10)
                        If Val(CurPage) >= Val(P_FromPage) And Val(CurPage) <= Val(P_ToPage) Then
                            ' The function's own name serves as the accumulating result. It starts
                            ' unassigned, which compares equal to "", and later pages are joined
                            ' to it with the separator.
                            If SK_PrintTextPages = "" Then
                                SK_PrintTextPages = PageText
                            Else
                                SK_PrintTextPages = SK_PrintTextPages & "|P|M|S|" & PageText
                            End If
                        End If
                        LineCount = 0
                        CurPage = Val(CurPage) + 1
                        PageText = ""
                        If Val(OrgToPage) = 0 Then
                            P_ToPage = Val(CurPage) + 1
                        End If
                    End If
                End If
                RowText = ""
                MagFlag = 0
                MagText = ""
                LastWidth = 0
                ' This builds one body row over the range's columns, using the same width and
                ' padding rules as the headings.
                For ColNo = FromCol To ToCol Step 1
                    ColWidth = P_Tgt.get_ColWidth(ColNo)
                    If ColWidth <= -1 Then
                        ColWidth = 1000
                    End If
                    ColRatio = ColWidth / 135
                    ColChars = Int(Val(ColRatio))
                    ColChars = ColChars + 1
                    ' Each laid-out column contributes a cell. LastWidth records that cell's
                    ' width, plus one when horizontal lines are on.
                    If RedMode = 0 Or TypeArr(ColNo) = "RED" Then
                        Ctaxt = LTrim(RTrim(P_Tgt.get_TextMatrix(cursel, ColNo)))
                        TxtLen = Len(Trim(Ctaxt))
                        If Val(P_VLine) > 0 Then
                            ColChars = ColChars - 1
                        End If
                        If P_Tgt.get_ColAlignment(ColNo) = 7 Then
                            If TxtLen >= ColChars Then
                                DataText = Left(Ctaxt, ColChars - 1) & Space(1)
                            Else
                                DataText = Space(ColChars - TxtLen - 1) & Ctaxt & Space(1)
                            End If
                        Else
                            If TxtLen >= ColChars Then
                                DataText = Left(Ctaxt, ColChars - 1) & Space(1)
                            Else
                                DataText = Ctaxt & Space(ColChars - TxtLen)
                            End If
                        End If
                        If LTrim(RTrim(P_YellowTxt1)) <> "" And LTrim(RTrim(P_YellowTxt2)) <> "" Then
                            P_Tgt.Row = cursel
                            P_Tgt.Col = ColNo
                            If P_Tgt.CellBackColor.Equals(Color.Yellow) Then
                                DataText = P_YellowTxt1 & DataText & P_YellowTxt2
                            End If
                        End If
                        If Val(P_VLine) > 0 Then
                            DataText = "|" & DataText
                        End If
                        If RowText = "" Then
                            RowText = DataText
                        Else
                            RowText = RowText & DataText
                        End If
                        If Val(P_Hline) > 0 Then
                            LastWidth = ColChars + 1
                        Else
                            LastWidth = ColChars
                        End If
                    Else
                        ' In red mode, a magenta column's text goes into MagText, a continuation
                        ' line indented by LastChars+1 spaces that prints under the row. If the
                        ' page width minus LastChars plus 2 exceeds the column's character count,
                        ' up to that count of characters is kept; otherwise ColChars-LastChars-2
                        ' characters are kept. Each magenta column replaces MagText, so the last
                        ' one in the range wins.
                        If TypeArr(ColNo) = "MAGENTA" Then
                            If RedMode > 0 Then
                                P_Tgt.Col = ColNo
                                MagWidth = LastWidth
                                Ctaxt = LTrim(RTrim(P_Tgt.get_TextMatrix(cursel, ColNo)))
                                TxtLen = Len(Trim(Ctaxt))
                                If Val(P_VLine) > 0 Then
                                    MagWidth = MagWidth - 1
                                End If
                                If lTotalWidth - LastChars + 2 > ColChars Then
                                    DataText = Space(LastChars + 1) & Left(Ctaxt, ColChars) & Space(1)
                                Else
                                    DataText = Space(LastChars + 1) & Left(Ctaxt, ColChars - LastChars - 2) & Space(1)
                                End If
                                If Val(P_VLine) > 0 Then
                                    DataText = "|" & DataText
                                End If
                                MagText = DataText
                                MagFlag = 5
                            End If
                        End If
                    End If
                    If RedMode > 0 And P_Tgt.CellBackColor.Equals(Color.Red) Then
                        If MagText = "" Then
                            MagText = Space(ColChars)
                        Else
                            MagText = MagText & Space(ColChars)
                        End If
                    End If
                Next ColNo
                ' The row line is appended and counted, and the page is closed if it is now full.
                If PageText = "" Then
                    PageText = RowText
                Else
                    PageText = PageText & "|P|M|S|" & RowText
                End If
                LineCount = LineCount + 1
                If Val(LineCount) = Val(PageLines) Then
                    PageText = ColHead & "|P|M|S|" & PageText
                    If HeaderText <> "" Then
                        PageText = HeaderText & "|P|M|S|" & PageText
                    End If
                    If Val(ContdFlag) > 0 Then
                        tDiff = "Contd..."
                        lnLen = Len(tDiff) + 5
                        tDiff = Space(Val(lTotalWidth) - Val(lnLen)) & tDiff
                        PageText = tDiff & "|P|M|S|" & PageText
                    End If
                    If Val(P_PageNo) > 0 Then
                        tDiff = "Page " & CStr(Val(CurPage))
                        If Val(CurPage) < Val(P_ToPage) Then
                            tDiff = tDiff & "  Contd..."
                        End If
                        lnLen = Len(tDiff) + 5
                        tDiff = Space(Val(lTotalWidth) - Val(lnLen)) & tDiff
                        PageText = PageText & "|P|M|S|" & tDiff
                        If Val(ContdFlag) = 0 Then
                            ContdFlag = 5
                            PageLines = Val(PageLines) - 1
                        End If
                    End If
                    PageText = PageText & "|P|M|S|" & Space(10) & "|P|M|S|" & Space(10)
                    If Val(CurPage) >= Val(P_FromPage) And Val(CurPage) <= Val(P_ToPage) Then
                        If SK_PrintTextPages = "" Then
                            SK_PrintTextPages = PageText
                        Else
                            SK_PrintTextPages = SK_PrintTextPages & "|P|M|S|" & PageText
                        End If
                    End If
                    PageText = ""
                    LineCount = 0
                    CurPage = Val(CurPage) + 1
                    If Val(OrgToPage) = 0 Then
                        P_ToPage = Val(CurPage) + 1
                    End If
                End If
                ' When a continuation line was built, it follows the row and counts as one body
                ' line.
                If Val(MagFlag) > 0 And RedMode > 0 Then
                    If PageText = "" Then
                        PageText = MagText
                    Else
                        PageText = PageText & "|P|M|S|" & MagText
                    End If
                    LineCount = LineCount + 1
                    If Val(LineCount) = Val(PageLines) Then
                        PageText = ColHead & "|P|M|S|" & PageText
                        If HeaderText <> "" Then
                            PageText = HeaderText & "|P|M|S|" & PageText
                        End If
                        If Val(ContdFlag) > 0 Then
                            tDiff = "Contd..."
                            lnLen = Len(tDiff) + 5
                            tDiff = Space(Val(lTotalWidth) - Val(lnLen)) & tDiff
                            PageText = tDiff & "|P|M|S|" & PageText
                        End If
                        If Val(P_PageNo) > 0 Then
                            tDiff = "Page " & CStr(Val(CurPage))
                            If Val(CurPage) < Val(P_ToPage) Then
                                tDiff = tDiff & "  Contd..."
                            End If
                            lnLen = Len(tDiff) + 5
                            tDiff = Space(Val(lTotalWidth) - Val(lnLen)) & tDiff
                            PageText = PageText & "|P|M|S|" & tDiff
                            If Val(ContdFlag) = 0 Then
                                ContdFlag = 5
                                PageLines = Val(PageLines) - 1
                            End If
                        End If
                        PageText = PageText & "|P|M|S|" & Space(10) & "|P|M|S|" & Space(10)
                        If Val(CurPage) >= Val(P_FromPage) And Val(CurPage) <= Val(P_ToPage) Then
                            If SK_PrintTextPages = "" Then
                                SK_PrintTextPages = PageText
                            Else
                                SK_PrintTextPages = SK_PrintTextPages & "|P|M|S|" & PageText
                            End If
                        End If
                        PageText = ""
                        LineCount = 0
                        CurPage = Val(CurPage) + 1
                        If Val(OrgToPage) = 0 Then
                            P_ToPage = Val(CurPage) + 1
                        End If
                    End If
                End If
                ' With horizontal lines on, a dash rule as wide as the heading rule follows each
                ' row. It is skipped right after a page close (LineCount 0), so a page never opens
                ' with a rule.
                If Val(P_Hline) > 0 And Val(LineCount) > 0 Then
                    If PageText = "" Then
                        PageText = DashLine
                    Else
                        PageText = PageText & "|P|M|S|" & DashLine
                    End If
                    LineCount = LineCount + 1
                    If Val(LineCount) = Val(PageLines) Then
                        PageText = ColHead & "|P|M|S|" & PageText
                        If HeaderText <> "" Then
                            PageText = HeaderText & "|P|M|S|" & PageText
                        End If
                        If Val(ContdFlag) > 0 Then
                            tDiff = "Contd..."
                            lnLen = Len(tDiff) + 5
                            tDiff = Space(Val(lTotalWidth) - Val(lnLen)) & tDiff
                            PageText = tDiff & "|P|M|S|" & PageText
                        End If
                        If Val(P_PageNo) > 0 Then
                            tDiff = "Page " & CStr(Val(CurPage))
                            If Val(CurPage) < Val(P_ToPage) Then
                                tDiff = tDiff & "  Contd..."
                            End If
                            lnLen = Len(tDiff) + 5
                            tDiff = Space(Val(lTotalWidth) - Val(lnLen)) & tDiff
                            PageText = PageText & "|P|M|S|" & tDiff
                            If Val(ContdFlag) = 0 Then
                                ContdFlag = 5
                                PageLines = Val(PageLines) - 1
                            End If
                        End If
                        PageText = PageText & "|P|M|S|" & Space(10) & "|P|M|S|" & Space(10)
                        If Val(CurPage) >= Val(P_FromPage) And Val(CurPage) <= Val(P_ToPage) Then
                            If SK_PrintTextPages = "" Then
                                SK_PrintTextPages = PageText
                            Else
                                SK_PrintTextPages = SK_PrintTextPages & "|P|M|S|" & PageText
                            End If
                        End If
                        PageText = ""
                        LineCount = 0
                        CurPage = Val(CurPage) + 1
                        If Val(OrgToPage) = 0 Then
                            P_ToPage = Val(CurPage) + 1
                        End If
                    End If
                End If
                ' Line spacing adds P_LineSpacing blank lines after each row, using bar lines when
                ' vertical lines are on, and it is skipped right after a page close. The lines are
                ' added as one block, and the page-full test checks for equality only after the
                ' whole block is counted.
                If Val(P_LineSpacing) > 0 And Val(LineCount) > 0 Then
                    If Val(P_VLine) > 0 Then
                        SpaceLines = ""
                        SpCount = 0
                        Do While Not SpCount >= Val(P_LineSpacing)
                            If SpaceLines = "" Then
                                SpaceLines = VLineRow
                            Else
                                SpaceLines = SpaceLines & "|P|M|S|" & VLineRow
                            End If
                            SpCount = SpCount + 1
                        Loop
                        If SpaceLines <> "" Then
                            PageText = PageText & "|P|M|S|" & SpaceLines
                        End If
                    Else
                        If SpaceLines <> "" Then
                            PageText = PageText & "|P|M|S|" & SpaceLines
                        End If
                    End If
                    LineCount = LineCount + Val(P_LineSpacing)
                    If Val(LineCount) = Val(PageLines) Then
                        PageText = ColHead & "|P|M|S|" & PageText
                        If HeaderText <> "" Then
                            PageText = HeaderText & "|P|M|S|" & PageText
                        End If
                        If Val(ContdFlag) > 0 Then
                            tDiff = "Contd..."
                            lnLen = Len(tDiff) + 5
                            tDiff = Space(Val(lTotalWidth) - Val(lnLen)) & tDiff
                            PageText = tDiff & "|P|M|S|" & PageText
                        End If
                        If Val(P_PageNo) > 0 Then
                            tDiff = "Page " & CStr(Val(CurPage))
                            If Val(CurPage) < Val(P_ToPage) Then
                                tDiff = tDiff & "  Contd..."
                            End If
                            lnLen = Len(tDiff) + 5
                            tDiff = Space(Val(lTotalWidth) - Val(lnLen)) & tDiff
                            PageText = PageText & "|P|M|S|" & tDiff
                            If Val(ContdFlag) = 0 Then
                                ContdFlag = 5
                                PageLines = Val(PageLines) - 1
                            End If
                        End If
                        PageText = PageText & "|P|M|S|" & Space(10) & "|P|M|S|" & Space(10)
                        If Val(CurPage) >= Val(P_FromPage) And Val(CurPage) <= Val(P_ToPage) Then
                            If SK_PrintTextPages = "" Then
                                SK_PrintTextPages = PageText
                            Else
                                SK_PrintTextPages = SK_PrintTextPages & "|P|M|S|" & PageText
                            End If
                        End If
                        PageText = ""
                        LineCount = 0
                        CurPage = Val(CurPage) + 1
                        If Val(OrgToPage) = 0 Then
                            P_ToPage = Val(CurPage) + 1
                        End If
                    End If
                End If
            Next cursel
            ' After the last row of a range, a partly filled page is closed with a full-width dash
            ' rule, headings, header and footer. Its page number gets "Contd..." only when more
            ' ranges follow and the page is below P_ToPage.
            If Val(LineCount) > 0 Then
                PageText = PageText & "|P|M|S|" & New String("-"c, Val(lTotalWidth))
                PageText = ColHead & "|P|M|S|" & PageText
                If HeaderText <> "" Then
                    PageText = HeaderText & "|P|M|S|" & PageText
                End If
                If Val(ContdFlag) > 0 Then
                    tDiff = "Contd..."
                    lnLen = Len(tDiff) + 5
                    tDiff = Space(Val(lTotalWidth) - Val(lnLen)) & tDiff
                    PageText = tDiff & "|P|M|S|" & PageText
                End If
                If Val(P_PageNo) > 0 Then
                    tDiff = "Page " & CStr(Val(CurPage))
                    If Val(CurPage) < Val(P_ToPage) Then
                        If RangeNo = UBound(RangeArr) Then
                            tDiff = tDiff
                        Else
                            tDiff = tDiff & "  Contd..."
                        End If
                    Else
                        tDiff = tDiff
                    End If
                    lnLen = Len(tDiff) + 5
                    tDiff = Space(Val(lTotalWidth) - Val(lnLen)) & tDiff
                    PageText = PageText & "|P|M|S|" & tDiff
                    If Val(ContdFlag) = 0 Then
                        ContdFlag = 5
                        PageLines = Val(PageLines) - 1
                    End If
                End If
                ' Except after the last range, the page is padded with blank lines up to
                ' PageLines, so the next range's output follows a full-length page.
                If RangeNo < UBound(RangeArr) Then
                    If Val(PageLines) > Val(LineCount) Then
                        BlankCount = Val(PageLines) - Val(LineCount)
                        cursel = 0
                        Do While Not cursel >= Val(BlankCount)
                            PageText = PageText & "|P|M|S|" & Space(10)
                            cursel = cursel + 1
                        Loop
                    End If
                End If
                PageText = PageText & "|P|M|S|" & Space(10)
                ' The closing page passes through the same page filter. CurPage is not advanced
                ' here; the next range advances it as it starts.
                If Val(CurPage) >= Val(P_FromPage) And Val(CurPage) <= Val(P_ToPage) Then
                    If SK_PrintTextPages = "" Then
                        SK_PrintTextPages = PageText
                    Else
                        SK_PrintTextPages = SK_PrintTextPages & "|P|M|S|" & PageText
                    End If
                End If
                PageText = ""
                LineCount = 0
            End If

        Next RangeNo

    End Function
End Module
