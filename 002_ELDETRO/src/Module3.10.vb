' Estimates how many printed pages a grid report will take. The columns of the selection or of the
' whole grid are packed left to right into bands, each as wide in characters as one page line, and
' the row-1 colour of each column is recorded. Then the rows of every band are counted down the
' page. Extra lines are added for highlighted rows, magenta columns, horizontal rules and line
' spacing, and a new page starts whenever the count reaches the usable page length left after
' headers and footers. The result is the page total over all bands, and the scan leaves the grid's
' current row and column moved.
Option Strict Off
Option Explicit On

Imports vb = Microsoft.VisualBasic
Imports Microsoft.Office.Interop
Imports Microsoft.VisualBasic.FileIO
Partial Module Module3
    Function SK_NoofPrintPages(ByRef P_Tgt As Object, ByRef P_NormalCon As Object, ByRef P_AllColSel As Object, ByRef P_CHeader As Object, ByRef P_RHeader As Object, ByRef P_PageNo As Object, ByRef P_CHeaderText As Object, ByRef P_RHeaderText As Object, ByRef P_PageLength As Object, ByRef P_LineSpacing As Object, ByRef P_VLine As Object, ByRef P_Hline As Object, ByRef P_Papersize As Object, ByRef P_Collate As Object, Optional ByRef P_FromPage As Integer = 0, Optional ByRef P_ToPage As Integer = 0, Optional ByRef P_CompanyHeader As String = "", Optional ByRef P_CURROW As Integer = 1, Optional ByRef P_Rowsel As Integer = 1) As Object
        ' Errors are not raised: a failing grid call or split is skipped, and counting goes on
        ' with whatever values are already held.
        On Error Resume Next
        ''********* NO OF PRINT PAGES
        Dim K, J, JJ, IP, i, j1, J2, JJ1 As Object
        Dim J3, j4 As Object
        Dim FGRow, FGText As Object
        Dim PN, AR1() As String
        Dim PN1, AR11() As String
        Dim PN2, AR12() As String
        Dim CR, CC1, CR1, CC2, CR2, CC3, CR3, CC4, CR4 As Object
        Dim CCSUM, CCOL

        Dim CPW As Object
        Dim CPW1 As Object


        Dim FromPage As Object
        Dim ToPage As Object

        Dim PageC1, PageC2, Z4 As Object

        Dim RowCount1 As Object
        Dim RowCount2 As Object

        Dim CHead As Object
        Dim RHead As Object
        Dim PLen As Object
        Dim LSpace As Object
        Dim VLine As Object
        Dim Hline As Object
        Dim ColColn As Object
        Dim IColColn As Object

        Dim CSpaces As Object
        Dim RSpaces As Object
        Dim PageLength As Object
        Dim CompHead As Object
        Dim CompFoot As Object
        Dim PrintPN As Object
        Dim CommaStr As Object
        Dim CharSum As Object

        Dim PTP As Object
        Dim PFP As Object

        Dim ColAA As Object
        Dim ColBB As Object
        Dim ColFrom As Object
        Dim PPS1 As Object

        Dim PageD As Object
        Dim PageR As Object

        Dim RSpaces1 As Object
        Dim CSpaces1 As Object

        Dim ColAA1 As String
        Dim ColBB1 As String
        Dim ColCC1 As String
        Dim T1 As Object
        Dim T2 As Object
        Dim TT3 As Object
        Dim TT4 As Object
        Dim T5 As Object


        Dim FixPageSize As Object

        Dim FieldWidth1 As Object
        Dim FieldWidth2 As Object

        Dim A1, A2, A3 As Object
        Dim AR1x()
        Dim AR2X()

        Dim PPS As Object
        Dim TPPS As Object

        Dim K_STR As Object
        ' FixPageSize is the line width in characters: a nonzero P_NormalCon picks the wider
        ' 120/190 pair, and a P_Papersize up to 80 picks the narrow width of the pair.
        If Val(P_NormalCon) > 0 Then
            If P_Papersize <= 80 Then
                FixPageSize = 120
            End If
            If P_Papersize > 80 Then
                FixPageSize = 190
            End If
        Else
            If P_Papersize <= 80 Then
                FixPageSize = 80
            End If
            If P_Papersize > 80 Then
                FixPageSize = 132
            End If
        End If

        ' Mode 2 uses the current selection: rows P_CURROW to P_Rowsel and columns Col to ColSel.
        ' A selection spanning a single row or a single column falls back to all data rows or all
        ' columns. Other modes take rows 1 to Rows-1 and every column.
        If Val(P_AllColSel) = 2 Then
            FGRow = P_CURROW
            FGText = P_Rowsel
            ColAA = P_Tgt.col 'COL
            ColBB = P_Tgt.ColSel 'COLSEL
            K = 0
            If Val(FGRow) = Val(FGText) Then
                FGRow = 1
                FGText = P_Tgt.Rows - 1
            End If
            If Val(ColAA) = Val(ColBB) Then
                ColAA = 0
                ColBB = P_Tgt.cols - 1
            End If
        Else
            K = 0
            FGRow = 1
            FGText = P_Tgt.Rows - 1
            ColAA = 0
            ColBB = P_Tgt.cols - 1
        End If
        ' In modes 1 and 2, a red row-1 cell in the range sets K. After that only red columns are
        ' measured, and magenta columns add lines below.
        If Val(P_AllColSel) = 1 Or Val(P_AllColSel) = 2 Then
            For J = ColAA To ColBB Step 1
                P_Tgt.row = 1
                P_Tgt.col = J
                If P_Tgt.CellBackColor = RGB(255, 0, 0) Then
                    K = 5
                    Exit For
                End If
            Next
        End If


        PPS = 0
        For J = ColAA To ColBB Step 1
            P_Tgt.row = 1
            P_Tgt.col = J
            ' Every column counts toward the width when K is 0; otherwise only red ones do.
            If K = 0 Or P_Tgt.CellBackColor = RGB(255, 0, 0) Then
                FieldWidth1 = P_Tgt.ColWidth(J)
                If FieldWidth1 < -1 Then
                    FieldWidth1 = 1000
                End If
                ' The width in characters is twips divided by 135, truncated, plus one: a
                ' 1350-twip column gives 11. A width below -1 is treated as 1000 twips.
                FieldWidth2 = FieldWidth1 / 135
                FieldWidth2 = Int(Val(FieldWidth2))
                FieldWidth2 = FieldWidth2 + 1
                TPPS = Val(TPPS) + Val(FieldWidth2)
                ' When the running width lands exactly on the page width, the band ends with this
                ' column. When it overshoots, the band ends at the previous column and this column
                ' opens the next band with its own width. Bands are kept as "from-to" pairs in
                ' CommaStr.
                If Val(TPPS) = Val(FixPageSize) Then
                    PPS1 = J
                    PFP = Val(ColFrom) & "-" & Val(PPS1)
                    ColFrom = J + 1
                    TPPS = 0
                    PPS = 0
                    If CommaStr = "" Then
                        CommaStr = PFP
                    Else
                        CommaStr = CommaStr & "," & PFP
                    End If
                ElseIf Val(TPPS) > Val(FixPageSize) Then
                    PPS1 = J - 1
                    PFP = Val(ColFrom) & "-" & Val(PPS1)
                    ColFrom = J
                    TPPS = Val(FieldWidth2)
                    PPS = 0
                    If CommaStr = "" Then
                        CommaStr = PFP
                    Else
                        CommaStr = CommaStr & "," & PFP
                    End If
                End If

                ' With vertical lines on, the same test runs again on the updated total, so it can
                ' only fire when a single column's width alone reaches the page width.
                If Val(P_VLine) > 0 Then
                    If Val(TPPS) = Val(FixPageSize) Then
                        PPS1 = J
                        PFP = Val(ColFrom) & "-" & Val(PPS1)
                        ColFrom = J + 1
                        TPPS = 0
                        PPS = 0
                        If CommaStr = "" Then
                            CommaStr = PFP
                        Else
                            CommaStr = CommaStr & "," & PFP
                        End If
                    ElseIf Val(TPPS) > Val(FixPageSize) Then
                        PPS1 = J - 1
                        PFP = Val(ColFrom) & "-" & Val(PPS1)
                        ColFrom = J
                        TPPS = Val(FieldWidth2)
                        PPS = 0
                        If CommaStr = "" Then
                            CommaStr = PFP
                        Else
                            CommaStr = CommaStr & "," & PFP
                        End If
                    End If

                End If
                ' One label per column in the range goes into CharSum in column order, so AR2X
                ' below is indexed by position from the range's first column.
                ColAA1 = "RED"
            Else

                If P_Tgt.CellBackColor = RGB(255, 0, 255) Then
                    ColAA1 = "MAGENTA"
                Else
                    ColAA1 = "DEFAULT"
                End If

            End If
            If CharSum = "" Then
                CharSum = ColAA1
            Else
                CharSum = CharSum & "," & ColAA1
            End If


            PPS = Val(PPS) + 1

        Next
        ' After the loop J is one past the last column, so this closes the final band. Example:
        ' page width 80 and three 30-character columns give bands 0-1 and 2-2.
        PPS1 = J - 1
        PFP = Val(ColFrom) & "-" & Val(PPS1)
        TPPS = 0
        PPS = 0
        If CommaStr = "" Then
            CommaStr = PFP
        Else
            CommaStr = CommaStr & "," & PFP
        End If

        CompHead = 0
        CompFoot = 0

        ' Header lines are counted as follows: each non-blank line of the company header text plus
        ' one, then one or two lines for the report header depending on whether its text exceeds
        ' the line width, then one more line always. A page number adds one footer line.
        If Val(P_CHeader) > 0 Then
            Z4 = Split(P_CHeaderText, Chr(13))
            For J = LBound(Z4) To UBound(Z4)
                If LTrim(RTrim(Z4(J))) <> "" Then
                    CompHead = Val(CompHead) + 1
                End If
            Next J
            CompHead = Val(CompHead) + 1
        End If
        If Val(P_RHeader) > 0 Then
            If Len(P_RHeaderText) > Val(FixPageSize) Then
                CompHead = Val(CompHead) + 2
            Else
                CompHead = Val(CompHead) + 1
            End If
        End If
        CompHead = Val(CompHead) + 1
        If Val(P_PageNo) > 0 Then
            CompFoot = Val(CompFoot) + 1
        End If
        ' This gives the usable body lines per page, with four more lines held back. Example: page
        ' length 72, three company header lines and a short report header give 6 header lines, and
        ' page numbers give 1 footer line, leaving 61.
        PageLength = Val(P_PageLength) - Val(CompHead) - Val(CompFoot) - 4
        AR1x = Split(CommaStr, ",")
        PageC1 = 0
        PageC2 = 0
        ToPage = P_ToPage
        AR2X = Split(CharSum, ",")
        ' Each column band prints as its own run of pages, so every band starts a new page and
        ' counts all selected rows again.
        For i = LBound(AR1x) To UBound(AR1x)
            AR11 = Split(AR1x(i), "-")
            JJ = Val(AR11(0))
            JJ1 = Val(AR11(1))
            J3 = 0
            PageC1 = Val(PageC1) + 1
            For j4 = FGRow To FGText Step 1
                ' Row highlight is read from the first non-fixed column; a blue row takes one
                ' extra line before the row itself.
                P_Tgt.col = P_Tgt.FixedCols
                P_Tgt.row = j4
                j1 = 0
                If P_Tgt.CellBackColor = RGB(0, 0, 255) Then
                    J3 = J3 + 1
                    If Val(J3) = Val(PageLength) Then
                        J3 = 0
                        PageC1 = Val(PageC1) + 1
                    End If
                End If

                PN = ""
                PN1 = 0
                CR = ""
                CC1 = 0
                ' PN1 marks that this band holds a magenta column while red filtering is on; such
                ' a band costs one more line per row.
                For IP = JJ To JJ1 Step 1
                    If AR2X(IP) = "MAGENTA" And K > 0 Then
                        PN1 = 5
                    End If
                Next
                J3 = J3 + 1
                ' Whenever the line counter reaches PageLength, a page is added and counting
                ' restarts. The first time this happens with page numbers on, PageLength drops by
                ' one for all later pages; PageC2 makes that happen once per call.
                If Val(J3) = Val(PageLength) Then
                    If Val(P_PageNo) > 0 Then
                        If Val(PageC2) = 0 Then
                            PageC2 = 5
                            PageLength = Val(PageLength) - 1
                        End If
                    End If
                    J3 = 0
                    PageC1 = Val(PageC1) + 1
                End If
                If Val(PN1) > 0 And K > 0 Then
                    J3 = J3 + 1
                    If Val(J3) = Val(PageLength) Then
                        If Val(P_PageNo) > 0 Then
                            If Val(PageC2) = 0 Then
                                PageC2 = 5
                                PageLength = Val(PageLength) - 1
                            End If
                        End If
                        J3 = 0
                        PageC1 = Val(PageC1) + 1
                    End If
                End If

                ' Horizontal rules and line spacing each add their lines per row, tested against
                ' the page limit with the same equality check.
                If Val(P_Hline) > 0 Then
                    J3 = J3 + 1
                    If Val(J3) = Val(PageLength) Then
                        If Val(P_PageNo) > 0 Then
                            If Val(PageC2) = 0 Then
                                PageC2 = 5
                                PageLength = Val(PageLength) - 1
                            End If
                        End If
                        J3 = 0
                        PageC1 = Val(PageC1) + 1
                    End If
                End If

                If Val(P_LineSpacing) > 0 Then
                    J3 = J3 + Val(P_LineSpacing)
                    If Val(J3) = Val(PageLength) Then
                        If Val(P_PageNo) > 0 Then
                            If Val(PageC2) = 0 Then
                                PageC2 = 5
                                PageLength = Val(PageLength) - 1
                            End If
                        End If
                        J3 = 0
                        PageC1 = Val(PageC1) + 1
                    End If
                End If

            Next j4

            ' A partly filled last page was already counted when the band or the last break
            ' started it. Here only the once-only page-number shrink of PageLength can still apply
            ' before the next band.
            If Val(J3) > 0 Then
                If Val(P_PageNo) > 0 Then
                    If Val(PageC2) = 0 Then
                        PageC2 = 5
                        PageLength = Val(PageLength) - 1
                    End If
                End If
                J3 = 0
            End If

        Next i
        ' Returns the total pages over all bands; with an empty row range, each band still counts
        ' one page.
        SK_NoofPrintPages = Val(PageC1)
    End Function
End Module
