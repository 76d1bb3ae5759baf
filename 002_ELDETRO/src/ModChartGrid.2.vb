' Computes a sum, maximum, minimum, count or average over the block of cells selected in an
' MSHFlexGrid and writes the results into a new row below the block, a new column to its right, or
' both. One procedure branches first on the operation name, then on the destination, then on which
' way the selection was dragged. Row and Col give the anchor cell, and RowSel and ColSel give the
' opposite corner. New blank rows and columns come from InsertRowK and InsertColK, and BSort
' orders values for maximum and minimum. Results are stored as text through TextMatrix, and
' nothing is returned to the caller.
Option Strict Off
Option Explicit On

Imports AxMSHierarchicalFlexGridLib
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports System.Environment
Partial Module ModChartGrid
    ''' <summary>
    ''' Ftype names the operation and DestK the destination. Both are compared after
    ''' ToString.ToUpper, so "sum" and "Sum" behave alike, and a value matching none of the branches
    ''' leaves the grid untouched. Hdata is written only on the SUM/COLUMN path, as the header of
    ''' the new column, and only when HforCol is True. The parameters are ByRef, but none of them is
    ''' assigned here, so the work shows up only as changes to target.
    ''' </summary>
    Public Sub SelectedSummery(ByRef target As AxMSHFlexGrid, ByRef Ftype As Object, ByRef DestK As Object, Optional ByRef Hdata As Object = Nothing, Optional ByRef Rdata As Object = Nothing, Optional ByRef HforCol As Boolean = False, Optional ByRef RforRow As Boolean = False)
        ' With On Error Resume Next, a failing statement is skipped and execution moves to the
        ' next one. A TextMatrix index outside the grid, for example, does not stop the procedure,
        ' so a result row or column can be left only partly filled instead of an exception
        ' reaching the caller.
        On Error Resume Next
        ' r and c hold the anchor cell (Row, Col), and rn and mSum hold the opposite corner
        ' (RowSel, ColSel). They are copied from the grid at the start of each branch. sumcol is
        ' the column after which the SUM column pass inserts its totals. d1 and m1 are the outer
        ' and inner loop indices; which of them walks rows and which walks columns changes between
        ' the ROW and COLUMN paths.
        Dim rn, r, c2, m1, meancol, d1, RSelect, CSelect, B, c, sumcol, i As Integer
        ' J has two jobs. In MAX and MIN it is the last filled index of gstr, where -1 means
        ' empty. In COUNT and AVERAGE it holds the number of selected rows or columns, which is
        ' written out directly or used as the divisor.
        Dim J As Integer = -1
        ' sumR is the running total for one line of cells. Each addition reads it back through
        ' Val, and it is reset to 0 after each result is written, so the next row or column starts
        ' from zero.
        Dim sumR As Object
        Dim Eq, GrantTotal As Boolean
        Dim mSum, m2 As Integer
        Dim Meanrow() As String
        With target
            ' Only a block of more than one cell is summarised. When the anchor and the opposite
            ' corner are the same cell, the whole procedure does nothing.
            If .Row <> .RowSel Or .Col <> .ColSel Then
                ' The operation is chosen from the upper-cased text of Ftype. SUM, MAX, MIN, COUNT
                ' and AVERAGE are the only recognised names, and each one then branches on DestK
                ' in the same way.
                If Ftype.ToString.ToUpper = "SUM" Then
                    ' ROW totals each selected column down its rows and writes one value per
                    ' column into a new row under the block.
                    If DestK.ToString.ToUpper = "ROW" Then
                        ' The four direction tests are tried in order and the first match wins.
                        ' Each test uses >= or <=, so a selection one row tall or one column wide
                        ' satisfies two tests and is handled by the earlier one. Example: Row =
                        ' RowSel = 5, Col = 2, ColSel = 4 takes this first branch, the
                        ' down-and-right case.
                        If .RowSel >= .Row And .ColSel >= .Col Then
                            ' The corners are copied before InsertRowK changes the grid, so the
                            ' write index rn + 1 is fixed against the block as it was selected.
                            r = .Row
                            c = .Col
                            sumcol = .Cols - 1
                            rn = .RowSel
                            mSum = .ColSel
                            ' A blank row is opened after the lower edge of the block. In this
                            ' quadrant that edge is RowSel, because the selection was dragged
                            ' downwards. Each column total is then written into row rn + 1.
                            ' Example: rows 3 to 6 selected gives rn = 6, and the totals go to row
                            ' 7.
                            Call InsertRowK(target, rn, True, False, Nothing, 0)
                            ' These loops read .Col, .ColSel, .Row and .RowSel live, after
                            ' InsertRowK has run. They therefore cover whatever selection the grid
                            ' reports at that moment, not the copied corners.
                            For d1 = .Col To .ColSel
                                For m1 = .Row To .RowSel
                                    ' Val reads the leading number of the text and ignores the
                                    ' rest. An empty cell adds 0, "12kg" adds 12, and "1,200" adds
                                    ' 1 because Val stops at the comma. Example: a column holding
                                    ' 4, an empty cell and 6 totals 10.
                                    sumR = Val(sumR) + Val(.TextMatrix(m1, d1))
                                Next
                                ' The total is written back as text through CStr, which formats
                                ' the number for the current culture. sumR is then reset so the
                                ' next column does not inherit this column's total.
                                .TextMatrix(rn + 1, d1) = CStr(sumR)
                                sumR = 0
                                Eq = True
                            Next
                        ' Dragged up and to the left: the anchor (Row, Col) is the bottom-right
                        ' corner of the block. The new row therefore goes after .Row, and the
                        ' loops run from RowSel up to Row and from ColSel to Col, which is
                        ' ascending order in this quadrant.
                        ElseIf .RowSel <= .Row And .ColSel <= .Col Then
                            r = .Row
                            c = .Col
                            sumcol = .Cols - 1
                            rn = .RowSel
                            mSum = .ColSel
                            ' The row is inserted after the anchor row because it is the lower
                            ' edge here. Example: anchor row 8 with RowSel 5 puts the totals in
                            ' row 9.
                            Call InsertRowK(target, .Row, True, False, Nothing, 0)
                            For d1 = .ColSel To .Col
                                For m1 = rn To .Row
                                    sumR = Val(sumR) + Val(.TextMatrix(m1, d1))
                                Next
                                ' Totals land in r + 1, directly under the anchor row, using r as
                                ' copied before the insertion.
                                .TextMatrix(r + 1, d1) = CStr(sumR)
                                sumR = 0
                                Eq = True
                            Next
                        ' Dragged down and to the left: rows run from the anchor r down through
                        ' rn, columns run from ColSel up to Col, and the new row again follows
                        ' RowSel, the lower edge.
                        ElseIf .RowSel >= .Row And .ColSel <= .Col Then
                            r = .Row
                            c = .Col
                            sumcol = .Cols - 1
                            rn = .RowSel
                            mSum = .ColSel
                            ' RowSel is the lower edge in this quadrant, so the new row follows rn
                            ' and the totals are written to rn + 1.
                            Call InsertRowK(target, rn, True, False, Nothing, 0)
                            For d1 = .ColSel To .Col
                                For m1 = r To rn
                                    sumR = Val(sumR) + Val(.TextMatrix(m1, d1))
                                Next
                                .TextMatrix(rn + 1, d1) = CStr(sumR)
                                sumR = 0
                                Eq = True
                            Next
                        ' Dragged up and to the right: the anchor row is the lower edge. The row
                        ' is inserted after r, the cells are summed from rn up to r, and the
                        ' columns run from Col to ColSel.
                        ElseIf .RowSel <= .Row And .ColSel >= .Col Then
                            r = .Row
                            c = .Col
                            sumcol = .Cols - 1
                            rn = .RowSel
                            mSum = .ColSel
                            Call InsertRowK(target, r, True, False, Nothing, 0)
                            For d1 = .Col To .ColSel
                                For m1 = rn To r
                                    sumR = Val(sumR) + Val(.TextMatrix(m1, d1))
                                Next
                                .TextMatrix(r + 1, d1) = CStr(sumR)
                                sumR = 0
                                Eq = True
                            Next
                        End If
                    ElseIf DestK.ToString.ToUpper = "COLUMN" Then
                        If .RowSel >= .Row And .ColSel >= .Col Then
                            r = .Row
                            c = .Col
                            ' sumcol is the right edge of the block, which is ColSel in this
                            ' quadrant, and the totals go into sumcol + 1. Example: columns 2 to 5
                            ' selected gives sumcol = 5, so the totals go in column 6.
                            sumcol = .ColSel
                            rn = .RowSel
                            mSum = .ColSel
                            ' InsertColK receives sumcol, and the loop then writes into sumcol +
                            ' 1, the column immediately after it. Every SUM column call passes 1
                            ' as the last argument.
                            Call InsertColK(target, sumcol, "", Nothing, 1)
                            For d1 = r To rn
                                For m1 = c To mSum
                                    ' Indices are (row, column), so d1 fixes the row while m1
                                    ' walks across it. Example: a row holding 2, 3 and "x" totals
                                    ' 5, because Val("x") is 0.
                                    sumR = Val(sumR) + Val(.TextMatrix(d1, m1))
                                Next
                                .TextMatrix(d1, sumcol + 1) = CStr(sumR)
                                sumR = 0
                                Eq = True
                            Next
                        ElseIf .RowSel <= .Row And .ColSel <= .Col Then
                            r = .Row
                            c = .Col
                            ' When the selection is dragged left, the anchor column Col is the
                            ' right edge, so sumcol is set from .Col rather than .ColSel.
                            sumcol = .Col
                            rn = .RowSel
                            mSum = .ColSel
                            Call InsertColK(target, sumcol, "", Nothing, 1)
                            ' Step -1 is needed because r >= rn here. An ascending For from a
                            ' larger bound to a smaller one runs zero times, so no totals would be
                            ' written. Example: r = 9 and rn = 6 visits rows 9, 8, 7 and 6.
                            For d1 = r To rn Step -1
                                For m1 = c To mSum Step -1
                                    sumR = Val(sumR) + Val(.TextMatrix(d1, m1))
                                Next
                                .TextMatrix(d1, sumcol + 1) = CStr(sumR)
                                sumR = 0
                                Eq = True
                            Next
                        ' Dragged down and left: rows ascend from r to rn, and columns descend
                        ' from c, the right edge, to mSum. The new column follows c.
                        ElseIf .RowSel >= .Row And .ColSel <= .Col Then
                            r = .Row
                            c = .Col
                            sumcol = .Col
                            rn = .RowSel
                            mSum = .ColSel
                            Call InsertColK(target, sumcol, "", Nothing, 1)
                            For d1 = r To rn
                                For m1 = c To mSum Step -1
                                    sumR = Val(sumR) + Val(.TextMatrix(d1, m1))
                                Next
                                .TextMatrix(d1, sumcol + 1) = CStr(sumR)
                                sumR = 0
                                Eq = True
                            Next
                        ' Dragged up and right: rows descend from r to rn, columns ascend from c
                        ' to mSum, and ColSel is the right edge the new column follows.
                        ElseIf .RowSel <= .Row And .ColSel >= .Col Then
                            r = .Row
                            c = .Col
                            sumcol = .ColSel
                            rn = .RowSel
                            mSum = .ColSel
                            Call InsertColK(target, sumcol, "", Nothing, 1)
                            For d1 = r To rn Step -1
                                For m1 = c To mSum
                                    sumR = Val(sumR) + Val(.TextMatrix(d1, m1))
                                Next
                                .TextMatrix(d1, sumcol + 1) = CStr(sumR)
                                sumR = 0
                                Eq = True
                            Next
                        End If
                        ' When HforCol is True, the text of Hdata becomes row 0 of the new column,
                        ' giving the totals column a heading. Only this SUM/COLUMN path reads
                        ' HforCol and Hdata.
                        If HforCol = True Then
                            .TextMatrix(0, sumcol + 1) = CStr(Hdata)
                        End If
                    ElseIf DestK.ToString.ToUpper = "BOTH" Then
                        ' These copied corners serve the row pass only. The column pass below
                        ' copies them again from the grid after the row has been inserted.
                        r = .Row
                        c = .Col
                        sumcol = .Cols - 1
                        rn = .RowSel
                        mSum = .ColSel
                        If .RowSel >= .Row And .ColSel >= .Col Then
                            ' The row pass is the same as the ROW branch: a blank row after the
                            ' lower edge, then one total per selected column.
                            Call InsertRowK(target, rn, True, False, Nothing, 0)
                            For d1 = .Col To .ColSel
                                For m1 = .Row To .RowSel
                                    sumR = Val(sumR) + Val(.TextMatrix(m1, d1))
                                Next
                                .TextMatrix(rn + 1, d1) = CStr(sumR)
                                sumR = 0
                                Eq = True
                            Next
                        ElseIf .RowSel <= .Row And .ColSel <= .Col Then
                            Call InsertRowK(target, .Row, True, False, Nothing, 0)
                            For d1 = .ColSel To .Col
                                For m1 = rn To .Row
                                    sumR = Val(sumR) + Val(.TextMatrix(m1, d1))
                                Next
                                .TextMatrix(r + 1, d1) = CStr(sumR)
                                sumR = 0
                                Eq = True
                            Next
                        ElseIf .RowSel >= .Row And .ColSel <= .Col Then
                            Call InsertRowK(target, rn, True, False, Nothing, 0)
                            For d1 = .ColSel To .Col
                                For m1 = r To rn
                                    sumR = Val(sumR) + Val(.TextMatrix(m1, d1))
                                Next
                                .TextMatrix(rn + 1, d1) = CStr(sumR)
                                sumR = 0
                                Eq = True
                            Next
                        ElseIf .RowSel <= .Row And .ColSel >= .Col Then
                            Call InsertRowK(target, r, True, False, Nothing, 0)
                            For d1 = .Col To .ColSel
                                For m1 = rn To r
                                    sumR = Val(sumR) + Val(.TextMatrix(m1, d1))
                                Next
                                .TextMatrix(r + 1, d1) = CStr(sumR)
                                sumR = 0
                                Eq = True
                            Next
                        End If

                        ' The direction is decided again from the grid's current Row, RowSel, Col
                        ' and ColSel, read after InsertRowK has run. r, c, rn and mSum are
                        ' refreshed from these values before the column is inserted.
                        If .RowSel >= .Row And .ColSel >= .Col Then
                            r = .Row
                            c = .Col
                            sumcol = .ColSel
                            rn = .RowSel
                            mSum = .ColSel
                            Call InsertColK(target, sumcol, "", Nothing, 1)
                            For d1 = r To rn
                                For m1 = c To mSum
                                    sumR = Val(sumR) + Val(.TextMatrix(d1, m1))
                                Next
                                ' The column pass covers only rows r to rn. Any row outside that
                                ' range, such as the new totals row when it lies outside the
                                ' refreshed selection, gets no value in the new column.
                                .TextMatrix(d1, sumcol + 1) = CStr(sumR)
                                sumR = 0
                                Eq = True
                            Next
                        ElseIf .RowSel <= .Row And .ColSel <= .Col Then
                            r = .Row
                            c = .Col
                            sumcol = .Col
                            rn = .RowSel
                            mSum = .ColSel
                            ' Dragged up and left: the new column follows the anchor column, and
                            ' the loops step downwards from the anchor to the opposite corner.
                            Call InsertColK(target, sumcol, "", Nothing, 1)
                            For d1 = r To rn Step -1
                                For m1 = c To mSum Step -1
                                    sumR = Val(sumR) + Val(.TextMatrix(d1, m1))
                                Next
                                .TextMatrix(d1, sumcol + 1) = CStr(sumR)
                                sumR = 0
                                Eq = True
                            Next
                        ElseIf .RowSel >= .Row And .ColSel <= .Col Then
                            r = .Row
                            c = .Col
                            sumcol = .Col
                            rn = .RowSel
                            mSum = .ColSel
                            Call InsertColK(target, sumcol, "", Nothing, 1)
                            For d1 = r To rn
                                For m1 = c To mSum Step -1
                                    sumR = Val(sumR) + Val(.TextMatrix(d1, m1))
                                Next
                                .TextMatrix(d1, sumcol + 1) = CStr(sumR)
                                sumR = 0
                                Eq = True
                            Next
                        ElseIf .RowSel <= .Row And .ColSel >= .Col Then
                            r = .Row
                            c = .Col
                            sumcol = .ColSel
                            rn = .RowSel
                            mSum = .ColSel
                            Call InsertColK(target, sumcol, "", Nothing, 1)
                            For d1 = r To rn Step -1
                                For m1 = c To mSum
                                    sumR = Val(sumR) + Val(.TextMatrix(d1, m1))
                                Next
                                .TextMatrix(d1, sumcol + 1) = CStr(sumR)
                                sumR = 0
                                Eq = True
                            Next
                        End If

                    End If
                ElseIf Ftype.ToString.ToUpper = "MAX" Then
                    Dim istr As Integer
                    Dim gstr() As String
                    Dim CheckFldType As Integer
                    If DestK.ToString.ToUpper = "ROW" Then
                        If .RowSel >= .Row And .ColSel >= .Col Then
                            J = -1
                            r = .Row
                            c = .Col
                            sumcol = .Cols - 1
                            rn = .RowSel
                            mSum = .ColSel
                            Call InsertRowK(target, rn, True, False, Nothing, 0)
                            ' CheckFldType is 1 when the current column is treated as date-shaped
                            ' text and 0 when it is treated as numbers. The detection loop that
                            ' follows recomputes it for each column.
                            CheckFldType = 0

                            For d1 = .Col To .ColSel
                                For m1 = .Row To .RowSel
                                    ' In a Like pattern each # matches one digit, so a cell passes
                                    ' only if it is exactly two digits, a slash, two digits, a
                                    ' slash and four digits. The loop stops at the first matching
                                    ' cell, so one such cell anywhere in the column switches the
                                    ' whole column to text handling, including the cells that do
                                    ' not match.
                                    If .TextMatrix(m1, d1) Like "##/##/####" Then
                                        CheckFldType = 1
                                        Exit For
                                    Else
                                        CheckFldType = 0
                                    End If
                                Next

                                ' A second pass over the same cells fills gstr, adding one slot
                                ' per cell in the order the cells are visited.
                                For m1 = .Row To .RowSel
                                    J = J + 1
                                    ' ReDim Preserve keeps the stored values while raising the
                                    ' upper bound to J. After n cells, gstr holds indices 0 to n -
                                    ' 1.
                                    ReDim Preserve gstr(0 To J)

                                    If CheckFldType = 1 Then
                                        gstr(J) = .TextMatrix(m1, d1)
                                    Else
                                        ' In numeric mode the cell goes through Val, and the
                                        ' resulting Double is stored as its string form. "007"
                                        ' becomes "7" and an empty cell becomes "0" before
                                        ' sorting.
                                        gstr(J) = Val(.TextMatrix(m1, d1))
                                    End If
                                Next

                                ' Date-shaped text is sorted with BSort mode 2 and the last
                                ' element is taken. Numbers are sorted with mode 0 and the first
                                ' element is taken. Arrays are reference types, so the order BSort
                                ' leaves in gstr is what these reads see.
                                If CheckFldType = 1 Then
                                    Call BSort(gstr, 0, 2)
                                    .TextMatrix(rn + 1, d1) = gstr(UBound(gstr))
                                ElseIf CheckFldType = 0 Then
                                    Call BSort(gstr, 0, 0)
                                    .TextMatrix(rn + 1, d1) = gstr(LBound(gstr))
                                End If

                                ' Shrinking gstr back to one slot and setting J to -1 prepares the
                                ' array for the next column. The first ReDim Preserve of that
                                ' column then overwrites the leftover slot 0, so no value carries
                                ' over.
                                ReDim gstr(0 To 0)
                                J = -1
                            Next
                        ' Dragged up and to the left: the row goes after r, and both loops use
                        ' Step -1 from the anchor back to RowSel and ColSel, with the bounds read
                        ' live from the grid after the insertion.
                        ElseIf .RowSel <= .Row And .ColSel <= .Col Then
                            J = -1
                            r = .Row
                            c = .Col
                            sumcol = .Cols - 1
                            rn = .RowSel
                            mSum = .ColSel
                            Call InsertRowK(target, r, True, False, Nothing, 0)

                            For d1 = .Col To .ColSel Step -1
                                For m1 = .Row To .RowSel Step -1
                                    If .TextMatrix(m1, d1) Like "##/##/####" Then
                                        CheckFldType = 1
                                        Exit For
                                    Else
                                        CheckFldType = 0
                                    End If
                                Next

                                For m1 = .Row To .RowSel Step -1
                                    J = J + 1
                                    ReDim Preserve gstr(0 To J)

                                    If CheckFldType = 1 Then
                                        gstr(J) = .TextMatrix(m1, d1)
                                    Else
                                        gstr(J) = Val(.TextMatrix(m1, d1))
                                    End If
                                Next
                                If CheckFldType = 1 Then
                                    Call BSort(gstr, 0, 2)
                                    ' The result is written to r + 1, directly under the anchor
                                    ' row, which is the lower edge of the block in this quadrant.
                                    .TextMatrix(r + 1, d1) = gstr(UBound(gstr))
                                ElseIf CheckFldType = 0 Then
                                    Call BSort(gstr, 0, 0)
                                    .TextMatrix(r + 1, d1) = gstr(LBound(gstr))
                                End If

                                ReDim gstr(0 To 0)
                                J = -1

                            Next
                        ' Dragged down and to the left: columns are walked from Col down to
                        ' ColSel, rows ascend, and the result row follows RowSel.
                        ElseIf .RowSel >= .Row And .ColSel <= .Col Then
                            J = -1
                            r = .Row
                            c = .Col
                            sumcol = .Cols - 1
                            rn = .RowSel
                            mSum = .ColSel

                            Call InsertRowK(target, rn, True, False, Nothing, 0)


                            For d1 = .Col To .ColSel Step -1
                                For m1 = .Row To .RowSel
                                    If .TextMatrix(m1, d1) Like "##/##/####" Then
                                        CheckFldType = 1
                                        Exit For
                                    Else
                                        CheckFldType = 0
                                    End If
                                Next

                                For m1 = .Row To .RowSel
                                    J = J + 1
                                    ReDim Preserve gstr(0 To J)

                                    If CheckFldType = 1 Then
                                        gstr(J) = .TextMatrix(m1, d1)
                                    Else
                                        gstr(J) = Val(.TextMatrix(m1, d1))
                                    End If
                                Next
                                If CheckFldType = 1 Then
                                    Call BSort(gstr, 0, 2)
                                    .TextMatrix(rn + 1, d1) = gstr(UBound(gstr))
                                ElseIf CheckFldType = 0 Then
                                    Call BSort(gstr, 0, 0)
                                    .TextMatrix(rn + 1, d1) = gstr(LBound(gstr))
                                End If
                                ReDim gstr(0 To 0)
                                J = -1

                            Next
                        ' Dragged up and to the right: columns ascend, rows descend from Row to
                        ' RowSel, and the new row follows the anchor row r.
                        ElseIf .RowSel <= .Row And .ColSel >= .Col Then
                            J = -1
                            r = .Row
                            c = .Col
                            sumcol = .Cols - 1
                            rn = .RowSel
                            mSum = .ColSel
                            Call InsertRowK(target, r, True, False, Nothing, 0)
                            For d1 = .Col To .ColSel
                                For m1 = .Row To .RowSel Step -1
                                    If .TextMatrix(m1, d1) Like "##/##/####" Then
                                        CheckFldType = 1
                                        Exit For
                                    Else
                                        CheckFldType = 0
                                    End If
                                Next

                                For m1 = .Row To .RowSel Step -1
                                    J = J + 1
                                    ReDim Preserve gstr(0 To J)

                                    If CheckFldType = 1 Then
                                        gstr(J) = .TextMatrix(m1, d1)
                                    Else
                                        gstr(J) = Val(.TextMatrix(m1, d1))
                                    End If
                                Next
                                If CheckFldType = 1 Then

                                    Call BSort(gstr, 0, 2)
                                    .TextMatrix(r + 1, d1) = gstr(UBound(gstr))
                                ElseIf CheckFldType = 0 Then
                                    Call BSort(gstr, 0, 0)
                                    .TextMatrix(r + 1, d1) = gstr(LBound(gstr))
                                End If

                                ReDim gstr(0 To 0)
                                J = -1

                            Next
                        End If
                    ElseIf DestK.ToString.ToUpper = "COLUMN" Then
                        If .RowSel >= .Row And .ColSel >= .Col Then
                            J = -1
                            r = .Row
                            c = .Col
                            sumcol = .Cols - 1
                            rn = .RowSel
                            mSum = .ColSel

                            ' The new column is placed after mSum, the right edge when the
                            ' selection was dragged right. The last argument to InsertColK is 0
                            ' here, whereas the SUM column calls pass 1.
                            Call InsertColK(target, mSum, "", Nothing, 0)
                            CheckFldType = 0


                            ' Rows form the outer loop and columns the inner one, the reverse of
                            ' ROW, so the date test decides per row: one matching cell in a row
                            ' makes that whole row text.
                            For d1 = .Row To .RowSel
                                For m1 = .Col To .ColSel
                                    If .TextMatrix(d1, m1) Like "##/##/####" Then
                                        CheckFldType = 1
                                        Exit For
                                    Else
                                        CheckFldType = 0
                                    End If
                                Next

                                For m1 = .Col To .ColSel
                                    J = J + 1
                                    ReDim Preserve gstr(0 To J)

                                    If CheckFldType = 1 Then
                                        gstr(J) = .TextMatrix(d1, m1)
                                    Else
                                        gstr(J) = Val(.TextMatrix(d1, m1))
                                    End If
                                Next

                                If CheckFldType = 1 Then
                                    Call BSort(gstr, 0, 2)
                                    ' Each row's date result goes into column mSum + 1 of the same
                                    ' row, taken from the upper end of the mode 2 ordering.
                                    .TextMatrix(d1, mSum + 1) = gstr(UBound(gstr))
                                ElseIf CheckFldType = 0 Then
                                    Call BSort(gstr, 0, 0)
                                    .TextMatrix(d1, mSum + 1) = gstr(LBound(gstr))
                                End If
                                ReDim gstr(0 To 0)
                                J = -1
                            Next
                        ' Dragged up and left: the anchor column c is the right edge. The column
                        ' is inserted after c, results go to c + 1, and both loops step downwards.
                        ElseIf .RowSel <= .Row And .ColSel <= .Col Then
                            J = -1
                            r = .Row
                            c = .Col
                            sumcol = .Cols - 1
                            rn = .RowSel
                            mSum = .ColSel

                            Call InsertColK(target, c, "", Nothing, 0)


                            For d1 = .Row To .RowSel Step -1
                                For m1 = .Col To .ColSel Step -1
                                    If .TextMatrix(d1, m1) Like "##/##/####" Then
                                        CheckFldType = 1
                                        Exit For
                                    Else
                                        CheckFldType = 0
                                    End If
                                Next

                                For m1 = .Col To .ColSel Step -1
                                    J = J + 1
                                    ReDim Preserve gstr(0 To J)

                                    If CheckFldType = 1 Then
                                        gstr(J) = .TextMatrix(d1, m1)
                                    Else
                                        gstr(J) = Val(.TextMatrix(d1, m1))
                                    End If
                                Next

                                If CheckFldType = 1 Then
                                    Call BSort(gstr, 0, 2)
                                    ' Results land in c + 1, the column opened right after the
                                    ' anchor column.
                                    .TextMatrix(d1, c + 1) = gstr(UBound(gstr))
                                ElseIf CheckFldType = 0 Then
                                    Call BSort(gstr, 0, 0)
                                    .TextMatrix(d1, c + 1) = gstr(LBound(gstr))
                                End If
                                ReDim gstr(0 To 0)
                                J = -1
                            Next
                        ElseIf .RowSel >= .Row And .ColSel <= .Col Then
                            J = -1
                            r = .Row
                            c = .Col
                            sumcol = .Cols - 1
                            rn = .RowSel
                            mSum = .ColSel

                            Call InsertColK(target, mSum, "", Nothing, 0)


                            For d1 = .Row To .RowSel Step -1
                                For m1 = .Col To .ColSel
                                    If .TextMatrix(d1, m1) Like "##/##/####" Then
                                        CheckFldType = 1
                                        Exit For
                                    Else
                                        CheckFldType = 0
                                    End If
                                Next

                                For m1 = .Col To .ColSel
                                    J = J + 1
                                    ReDim Preserve gstr(0 To J)

                                    If CheckFldType = 1 Then
                                        gstr(J) = .TextMatrix(d1, m1)
                                    Else
                                        gstr(J) = Val(.TextMatrix(d1, m1))
                                    End If
                                Next

                                If CheckFldType = 1 Then
                                    Call BSort(gstr, 0, 2)
                                    .TextMatrix(d1, mSum + 1) = gstr(UBound(gstr))
                                ElseIf CheckFldType = 0 Then
                                    Call BSort(gstr, 0, 0)
                                    .TextMatrix(d1, mSum + 1) = gstr(LBound(gstr))
                                End If
                                ReDim gstr(0 To 0)
                                J = -1
                            Next
                        ElseIf .RowSel <= .Row And .ColSel >= .Col Then
                            J = -1
                            r = .Row
                            c = .Col
                            sumcol = .Cols - 1
                            rn = .RowSel
                            mSum = .ColSel

                            Call InsertColK(target, c, "", Nothing, 0)


                            For d1 = .Row To .RowSel
                                For m1 = .Col To .ColSel Step -1
                                    If .TextMatrix(d1, m1) Like "##/##/####" Then
                                        CheckFldType = 1
                                        Exit For
                                    Else
                                        CheckFldType = 0
                                    End If
                                Next

                                For m1 = .Col To .ColSel Step -1
                                    J = J + 1
                                    ReDim Preserve gstr(0 To J)

                                    If CheckFldType = 1 Then
                                        gstr(J) = .TextMatrix(d1, m1)
                                    Else
                                        gstr(J) = Val(.TextMatrix(d1, m1))
                                    End If
                                Next

                                If CheckFldType = 1 Then
                                    Call BSort(gstr, 0, 2)
                                    .TextMatrix(d1, c + 1) = gstr(UBound(gstr))
                                ElseIf CheckFldType = 0 Then
                                    Call BSort(gstr, 0, 0)
                                    .TextMatrix(d1, c + 1) = gstr(LBound(gstr))
                                End If
                                ReDim gstr(0 To 0)
                                J = -1
                            Next
                        End If
                    ElseIf DestK.ToString.ToUpper = "BOTH" Then
                        If .RowSel >= .Row And .ColSel >= .Col Then
                            J = -1
                            r = .Row
                            c = .Col
                            sumcol = .Cols - 1
                            rn = .RowSel
                            mSum = .ColSel
                            Call InsertRowK(target, rn, True, False, Nothing, 0)


                            For d1 = .Col To .ColSel
                                For m1 = .Row To .RowSel
                                    J = J + 1
                                    ReDim Preserve gstr(0 To J)

                                    gstr(J) = Val(.TextMatrix(m1, d1))
                                Next
                                ' Here the second argument to BSort is Nothing rather than 0, and
                                ' the value written is gstr(UBound(gstr)), the last element after
                                ' sorting.
                                Call BSort(gstr, Nothing, 0)
                                .TextMatrix(rn + 1, d1) = gstr(UBound(gstr))
                                ReDim gstr(0 To 0)
                                J = -1
                            Next
                        ElseIf .RowSel <= .Row And .ColSel <= .Col Then
                            J = -1
                            r = .Row
                            c = .Col
                            sumcol = .Cols - 1
                            rn = .RowSel
                            mSum = .ColSel
                            ' Dragged up and left: the row goes after the anchor row r, and the
                            ' loops read the live selection backwards with Step -1.
                            Call InsertRowK(target, r, True, False, Nothing, 0)


                            For d1 = .Col To .ColSel Step -1
                                For m1 = .Row To .RowSel Step -1
                                    J = J + 1
                                    ReDim Preserve gstr(0 To J)

                                    gstr(J) = Val(.TextMatrix(m1, d1))
                                Next

                                Call BSort(gstr, Nothing, 0)
                                .TextMatrix(r + 1, d1) = gstr(UBound(gstr))
                                ReDim gstr(0 To 0)
                                J = -1
                            Next
                        ElseIf .RowSel >= .Row And .ColSel <= .Col Then
                            J = -1
                            r = .Row
                            c = .Col
                            sumcol = .Cols - 1
                            rn = .RowSel
                            mSum = .ColSel
                            Call InsertRowK(target, rn, True, False, Nothing, 0)

                            For d1 = .Col To .ColSel Step -1
                                For m1 = .Row To .RowSel
                                    J = J + 1
                                    ReDim Preserve gstr(0 To J)

                                    gstr(J) = Val(.TextMatrix(m1, d1))
                                Next

                                Call BSort(gstr, Nothing, 0)
                                .TextMatrix(rn + 1, d1) = gstr(UBound(gstr))
                                ReDim gstr(0 To 0)
                                J = -1
                            Next
                        ElseIf .RowSel <= .Row And .ColSel >= .Col Then
                            J = -1
                            r = .Row
                            c = .Col
                            sumcol = .Cols - 1
                            rn = .RowSel
                            mSum = .ColSel
                            Call InsertRowK(target, r, True, False, Nothing, 0)

                            For d1 = .Col To .ColSel
                                For m1 = .Row To .RowSel Step -1
                                    J = J + 1
                                    ReDim Preserve gstr(0 To J)

                                    gstr(J) = Val(.TextMatrix(m1, d1))
                                Next

                                Call BSort(gstr, Nothing, 0)
                                .TextMatrix(r + 1, d1) = gstr(UBound(gstr))
                                ReDim gstr(0 To 0)
                                J = -1
                            Next
                        End If

                        ' Second half of BOTH: the direction is tested again on the selection as
                        ' it stands after the row insertion. A new column is then added using the
                        ' same per-row Val, sort and take-last steps.
                        If .RowSel >= .Row And .ColSel >= .Col Then
                            J = -1
                            r = .Row
                            c = .Col
                            sumcol = .Cols - 1
                            rn = .RowSel
                            mSum = .ColSel
                            Call InsertColK(target, mSum, "", Nothing, 0)


                            For d1 = .Row To .RowSel
                                For m1 = .Col To .ColSel
                                    J = J + 1
                                    ReDim Preserve gstr(0 To J)

                                    gstr(J) = Val(.TextMatrix(d1, m1))
                                Next

                                Call BSort(gstr, Nothing, 0)
                                .TextMatrix(d1, mSum + 1) = gstr(UBound(gstr))
                                ReDim gstr(0 To 0)
                                J = -1
                            Next
                        ElseIf .RowSel <= .Row And .ColSel <= .Col Then
                            J = -1
                            r = .Row
                            c = .Col
                            sumcol = .Cols - 1
                            rn = .RowSel
                            mSum = .ColSel
                            ' In this quadrant the column is inserted after c, the anchor column,
                            ' and results go to c + 1. This InsertColK call passes 1 as its last
                            ' argument, while the first quadrant passes 0.
                            Call InsertColK(target, c, "", Nothing, 1)


                            For d1 = .Row To .RowSel Step -1
                                For m1 = .Col To .ColSel Step -1
                                    J = J + 1
                                    ReDim Preserve gstr(0 To J)

                                    gstr(J) = Val(.TextMatrix(d1, m1))
                                Next

                                Call BSort(gstr, Nothing, 0)
                                .TextMatrix(d1, c + 1) = gstr(UBound(gstr))
                                ReDim gstr(0 To 0)
                                J = -1
                            Next

                        ElseIf .RowSel >= .Row And .ColSel <= .Col Then
                            J = -1
                            r = .Row
                            c = .Col
                            sumcol = .Cols - 1
                            rn = .RowSel
                            mSum = .ColSel
                            Call InsertColK(target, c, "", Nothing, 1)


                            For d1 = .Row To .RowSel
                                For m1 = .Col To .ColSel Step -1
                                    J = J + 1
                                    ReDim Preserve gstr(0 To J)

                                    gstr(J) = Val(.TextMatrix(d1, m1))
                                Next

                                Call BSort(gstr, Nothing, 0)
                                .TextMatrix(d1, c + 1) = gstr(UBound(gstr))
                                ReDim gstr(0 To 0)
                                J = -1
                            Next

                        ElseIf .RowSel <= .Row And .ColSel >= .Col Then
                            J = -1
                            r = .Row
                            c = .Col
                            sumcol = .Cols - 1
                            rn = .RowSel
                            mSum = .ColSel
                            Call InsertColK(target, mSum, "", Nothing, 0)


                            For d1 = .Row To .RowSel Step -1
                                For m1 = .Col To .ColSel
                                    J = J + 1
                                    ReDim Preserve gstr(0 To J)

                                    gstr(J) = Val(.TextMatrix(d1, m1))
                                Next

                                Call BSort(gstr, Nothing, 0)
                                .TextMatrix(d1, mSum + 1) = gstr(UBound(gstr))
                                ReDim gstr(0 To 0)
                                J = -1
                            Next
                        End If
                    End If

                ElseIf Ftype.ToString.ToUpper = "MIN" Then
                    Dim istr As Integer
                    Dim gstr() As String
                    Dim CheckFldType As Integer

                    If DestK.ToString.ToUpper = "ROW" Then
                        If .RowSel >= .Row And .ColSel >= .Col Then
                            J = -1
                            r = .Row
                            c = .Col
                            sumcol = .Cols - 1
                            rn = .RowSel
                            mSum = .ColSel
                            Call InsertRowK(target, rn, True, False, Nothing, 0)
                            CheckFldType = 0

                            For d1 = .Col To .ColSel
                                For m1 = .Row To .RowSel
                                    If .TextMatrix(m1, d1) Like "##/##/####" Then
                                        CheckFldType = 1
                                        Exit For
                                    Else
                                        CheckFldType = 0
                                    End If
                                Next

                                For m1 = .Row To .RowSel
                                    J = J + 1
                                    ReDim Preserve gstr(0 To J)

                                    If CheckFldType = 1 Then
                                        gstr(J) = .TextMatrix(m1, d1)
                                    Else
                                        gstr(J) = Val(.TextMatrix(m1, d1))
                                    End If
                                Next
                                If CheckFldType = 1 Then
                                    Call BSort(gstr, 0, 2)
                                    ' For date-shaped text the first element after mode 2 sorting
                                    ' is written, the end MAX leaves unused in this mode.
                                    .TextMatrix(rn + 1, d1) = gstr(LBound(gstr))
                                ElseIf CheckFldType = 0 Then
                                    Call BSort(gstr, 0, 0)
                                    ' For numbers the last element after mode 0 sorting is
                                    ' written. A column of identical values gives that same value
                                    ' whichever end is read.
                                    .TextMatrix(rn + 1, d1) = gstr(UBound(gstr))
                                End If
                                ReDim gstr(0 To 0)
                                J = -1
                            Next
                        ElseIf .RowSel <= .Row And .ColSel <= .Col Then
                            J = -1
                            r = .Row
                            c = .Col
                            sumcol = .Cols - 1
                            rn = .RowSel
                            mSum = .ColSel
                            ' Dragged up and left: the row is inserted after r, and each column's
                            ' result goes into r + 1.
                            Call InsertRowK(target, r, True, False, Nothing, 0)

                            For d1 = .Col To .ColSel Step -1
                                For m1 = .Row To .RowSel Step -1
                                    If .TextMatrix(m1, d1) Like "##/##/####" Then
                                        CheckFldType = 1
                                        Exit For
                                    Else
                                        CheckFldType = 0
                                    End If
                                Next

                                For m1 = .Row To .RowSel Step -1
                                    J = J + 1
                                    ReDim Preserve gstr(0 To J)

                                    If CheckFldType = 1 Then
                                        gstr(J) = .TextMatrix(m1, d1)
                                    Else
                                        gstr(J) = Val(.TextMatrix(m1, d1))
                                    End If
                                Next
                                If CheckFldType = 1 Then
                                    Call BSort(gstr, 0, 2)
                                    .TextMatrix(r + 1, d1) = gstr(LBound(gstr))
                                ElseIf CheckFldType = 0 Then
                                    Call BSort(gstr, 0, 0)
                                    .TextMatrix(r + 1, d1) = gstr(UBound(gstr))
                                End If

                                ReDim gstr(0 To 0)
                                J = -1

                            Next
                        ElseIf .RowSel >= .Row And .ColSel <= .Col Then
                            J = -1
                            r = .Row
                            c = .Col
                            sumcol = .Cols - 1
                            rn = .RowSel
                            mSum = .ColSel
                            ' Dragged down and left: the row follows RowSel, and columns are
                            ' walked from Col down to ColSel.
                            Call InsertRowK(target, rn, True, False, Nothing, 0)

                            For d1 = .Col To .ColSel Step -1
                                For m1 = .Row To .RowSel
                                    If .TextMatrix(m1, d1) Like "##/##/####" Then
                                        CheckFldType = 1
                                        Exit For
                                    Else
                                        CheckFldType = 0
                                    End If
                                Next

                                For m1 = .Row To .RowSel
                                    J = J + 1
                                    ReDim Preserve gstr(0 To J)

                                    If CheckFldType = 1 Then
                                        gstr(J) = .TextMatrix(m1, d1)
                                    Else
                                        gstr(J) = Val(.TextMatrix(m1, d1))
                                    End If
                                Next
                                If CheckFldType = 1 Then
                                    Call BSort(gstr, 0, 2)
                                    .TextMatrix(rn + 1, d1) = gstr(LBound(gstr))
                                ElseIf CheckFldType = 0 Then
                                    Call BSort(gstr, 0, 0)
                                    .TextMatrix(rn + 1, d1) = gstr(UBound(gstr))
                                End If
                                ReDim gstr(0 To 0)
                                J = -1

                            Next
                        ElseIf .RowSel <= .Row And .ColSel >= .Col Then
                            J = -1
                            r = .Row
                            c = .Col
                            sumcol = .Cols - 1
                            rn = .RowSel
                            mSum = .ColSel
                            ' Dragged up and right: the row follows the anchor row r, and the rows
                            ' are read from Row back to RowSel.
                            Call InsertRowK(target, r, True, False, Nothing, 0)

                            For d1 = .Col To .ColSel
                                For m1 = .Row To .RowSel Step -1
                                    If .TextMatrix(m1, d1) Like "##/##/####" Then
                                        CheckFldType = 1
                                        Exit For
                                    Else
                                        CheckFldType = 0
                                    End If
                                Next

                                For m1 = .Row To .RowSel Step -1
                                    J = J + 1
                                    ReDim Preserve gstr(0 To J)

                                    If CheckFldType = 1 Then
                                        gstr(J) = .TextMatrix(m1, d1)
                                    Else
                                        gstr(J) = Val(.TextMatrix(m1, d1))
                                    End If
                                Next
                                If CheckFldType = 1 Then

                                    Call BSort(gstr, 0, 2)
                                    .TextMatrix(r + 1, d1) = gstr(LBound(gstr))
                                ElseIf CheckFldType = 0 Then
                                    Call BSort(gstr, 0, 0)
                                    .TextMatrix(r + 1, d1) = gstr(UBound(gstr))
                                End If

                                ReDim gstr(0 To 0)
                                J = -1

                            Next
                        End If
                    ElseIf DestK.ToString.ToUpper = "COLUMN" Then
                        If .RowSel >= .Row And .ColSel >= .Col Then
                            J = -1
                            r = .Row
                            c = .Col
                            sumcol = .Cols - 1
                            rn = .RowSel
                            mSum = .ColSel

                            Call InsertColK(target, mSum, "", Nothing, 0)
                            CheckFldType = 0


                            For d1 = .Row To .RowSel
                                For m1 = .Col To .ColSel
                                    If .TextMatrix(d1, m1) Like "##/##/####" Then
                                        CheckFldType = 1
                                        Exit For
                                    Else
                                        CheckFldType = 0
                                    End If
                                Next

                                For m1 = .Col To .ColSel
                                    J = J + 1
                                    ReDim Preserve gstr(0 To J)

                                    If CheckFldType = 1 Then
                                        gstr(J) = .TextMatrix(d1, m1)
                                    Else
                                        gstr(J) = Val(.TextMatrix(d1, m1))
                                    End If
                                Next

                                If CheckFldType = 1 Then
                                    Call BSort(gstr, 0, 2)
                                    .TextMatrix(d1, mSum + 1) = gstr(LBound(gstr))
                                ElseIf CheckFldType = 0 Then
                                    Call BSort(gstr, 0, 0)
                                    .TextMatrix(d1, mSum + 1) = gstr(UBound(gstr))
                                End If
                                ReDim gstr(0 To 0)
                                J = -1
                            Next
                        ElseIf .RowSel <= .Row And .ColSel <= .Col Then
                            J = -1
                            r = .Row
                            c = .Col
                            sumcol = .Cols - 1
                            rn = .RowSel
                            mSum = .ColSel

                            ' Dragged up and left: the column is inserted after c, the right edge
                            ' here, and results go to c + 1.
                            Call InsertColK(target, c, "", Nothing, 0)

                            For d1 = .Row To .RowSel Step -1
                                For m1 = .Col To .ColSel Step -1
                                    If .TextMatrix(d1, m1) Like "##/##/####" Then
                                        CheckFldType = 1
                                        Exit For
                                    Else
                                        CheckFldType = 0
                                    End If
                                Next

                                For m1 = .Col To .ColSel Step -1
                                    J = J + 1
                                    ReDim Preserve gstr(0 To J)

                                    If CheckFldType = 1 Then
                                        gstr(J) = .TextMatrix(d1, m1)
                                    Else
                                        gstr(J) = Val(.TextMatrix(d1, m1))
                                    End If
                                Next

                                If CheckFldType = 1 Then
                                    Call BSort(gstr, 0, 2)
                                    .TextMatrix(d1, c + 1) = gstr(LBound(gstr))
                                ElseIf CheckFldType = 0 Then
                                    Call BSort(gstr, 0, 0)
                                    .TextMatrix(d1, c + 1) = gstr(UBound(gstr))
                                End If
                                ReDim gstr(0 To 0)
                                J = -1
                            Next
                        ElseIf .RowSel >= .Row And .ColSel <= .Col Then
                            J = -1
                            r = .Row
                            c = .Col
                            sumcol = .Cols - 1
                            rn = .RowSel
                            mSum = .ColSel

                            Call InsertColK(target, mSum, "", Nothing, 0)

                            For d1 = .Row To .RowSel Step -1
                                For m1 = .Col To .ColSel
                                    If .TextMatrix(d1, m1) Like "##/##/####" Then
                                        CheckFldType = 1
                                        Exit For
                                    Else
                                        CheckFldType = 0
                                    End If
                                Next

                                For m1 = .Col To .ColSel
                                    J = J + 1
                                    ReDim Preserve gstr(0 To J)

                                    If CheckFldType = 1 Then
                                        gstr(J) = .TextMatrix(d1, m1)
                                    Else
                                        gstr(J) = Val(.TextMatrix(d1, m1))
                                    End If
                                Next

                                If CheckFldType = 1 Then
                                    Call BSort(gstr, 0, 2)
                                    .TextMatrix(d1, mSum + 1) = gstr(LBound(gstr))
                                ElseIf CheckFldType = 0 Then
                                    Call BSort(gstr, 0, 0)
                                    .TextMatrix(d1, mSum + 1) = gstr(UBound(gstr))
                                End If
                                ReDim gstr(0 To 0)
                                J = -1
                            Next
                        ElseIf .RowSel <= .Row And .ColSel >= .Col Then
                            J = -1
                            r = .Row
                            c = .Col
                            sumcol = .Cols - 1
                            rn = .RowSel
                            mSum = .ColSel

                            Call InsertColK(target, c, "", Nothing, 0)

                            For d1 = .Row To .RowSel
                                For m1 = .Col To .ColSel Step -1
                                    If .TextMatrix(d1, m1) Like "##/##/####" Then
                                        CheckFldType = 1
                                        Exit For
                                    Else
                                        CheckFldType = 0
                                    End If
                                Next

                                For m1 = .Col To .ColSel Step -1
                                    J = J + 1
                                    ReDim Preserve gstr(0 To J)

                                    If CheckFldType = 1 Then
                                        gstr(J) = .TextMatrix(d1, m1)
                                    Else
                                        gstr(J) = Val(.TextMatrix(d1, m1))
                                    End If
                                Next

                                If CheckFldType = 1 Then
                                    Call BSort(gstr, 0, 2)
                                    .TextMatrix(d1, c + 1) = gstr(LBound(gstr))
                                ElseIf CheckFldType = 0 Then
                                    Call BSort(gstr, 0, 0)
                                    .TextMatrix(d1, c + 1) = gstr(UBound(gstr))
                                End If
                                ReDim gstr(0 To 0)
                                J = -1
                            Next
                        End If
                    ElseIf DestK.ToString.ToUpper = "BOTH" Then
                        If .RowSel >= .Row And .ColSel >= .Col Then
                            J = -1
                            r = .Row
                            c = .Col
                            sumcol = .Cols - 1
                            rn = .RowSel
                            mSum = .ColSel
                            Call InsertRowK(target, rn, True, False, Nothing, 0)


                            For d1 = .Col To .ColSel
                                For m1 = .Row To .RowSel
                                    J = J + 1
                                    ReDim Preserve gstr(0 To J)

                                    gstr(J) = Val(.TextMatrix(m1, d1))
                                Next
                                Call BSort(gstr, 0, 0)
                                .TextMatrix(rn + 1, d1) = gstr(UBound(gstr))
                                ReDim gstr(0 To 0)
                                J = -1
                            Next
                        ElseIf .RowSel <= .Row And .ColSel <= .Col Then
                            J = -1
                            r = .Row
                            c = .Col
                            sumcol = .Cols - 1
                            rn = .RowSel
                            mSum = .ColSel
                            Call InsertRowK(target, r, True, False, Nothing, 0)


                            For d1 = .Col To .ColSel Step -1
                                For m1 = .Row To .RowSel Step -1
                                    J = J + 1
                                    ReDim Preserve gstr(0 To J)

                                    gstr(J) = Val(.TextMatrix(m1, d1))
                                Next

                                Call BSort(gstr, 0, 0)
                                .TextMatrix(r + 1, d1) = gstr(UBound(gstr))
                                ReDim gstr(0 To 0)
                                J = -1
                            Next
                        ElseIf .RowSel >= .Row And .ColSel <= .Col Then
                            J = -1
                            r = .Row
                            c = .Col
                            sumcol = .Cols - 1
                            rn = .RowSel
                            mSum = .ColSel
                            Call InsertRowK(target, rn, True, False, Nothing, 0)

                            For d1 = .Col To .ColSel Step -1
                                For m1 = .Row To .RowSel
                                    J = J + 1
                                    ReDim Preserve gstr(0 To J)

                                    gstr(J) = Val(.TextMatrix(m1, d1))
                                Next

                                Call BSort(gstr, 0, 0)
                                .TextMatrix(rn + 1, d1) = gstr(UBound(gstr))
                                ReDim gstr(0 To 0)
                                J = -1
                            Next
                        ElseIf .RowSel <= .Row And .ColSel >= .Col Then
                            J = -1
                            r = .Row
                            c = .Col
                            sumcol = .Cols - 1
                            rn = .RowSel
                            mSum = .ColSel
                            Call InsertRowK(target, r, True, False, Nothing, 0)

                            For d1 = .Col To .ColSel
                                For m1 = .Row To .RowSel Step -1
                                    J = J + 1
                                    ReDim Preserve gstr(0 To J)

                                    gstr(J) = Val(.TextMatrix(m1, d1))
                                Next

                                Call BSort(gstr, 0, 0)
                                .TextMatrix(r + 1, d1) = gstr(UBound(gstr))
                                ReDim gstr(0 To 0)
                                J = -1
                            Next
                        End If

                        ' Column half of MIN/BOTH, which tests the direction again on the
                        ' selection as the grid reports it after the row was inserted.
                        If .RowSel >= .Row And .ColSel >= .Col Then
                            J = -1
                            r = .Row
                            c = .Col
                            sumcol = .Cols - 1
                            rn = .RowSel
                            mSum = .ColSel
                            Call InsertColK(target, mSum, "", Nothing, 0)


                            For d1 = .Row To .RowSel
                                For m1 = .Col To .ColSel
                                    J = J + 1
                                    ReDim Preserve gstr(0 To J)

                                    gstr(J) = Val(.TextMatrix(d1, m1))
                                Next

                                Call BSort(gstr, 0, 0)
                                .TextMatrix(d1, mSum + 1) = gstr(UBound(gstr))
                                ReDim gstr(0 To 0)
                                J = -1
                            Next
                        ElseIf .RowSel <= .Row And .ColSel <= .Col Then
                            J = -1
                            r = .Row
                            c = .Col
                            sumcol = .Cols - 1
                            rn = .RowSel
                            mSum = .ColSel
                            Call InsertColK(target, c, "", Nothing, 1)


                            For d1 = .Row To .RowSel Step -1
                                For m1 = .Col To .ColSel Step -1
                                    J = J + 1
                                    ReDim Preserve gstr(0 To J)

                                    gstr(J) = Val(.TextMatrix(d1, m1))
                                Next

                                Call BSort(gstr, 0, 0)
                                .TextMatrix(d1, c + 1) = gstr(UBound(gstr))
                                ReDim gstr(0 To 0)
                                J = -1
                            Next

                        ElseIf .RowSel >= .Row And .ColSel <= .Col Then
                            J = -1
                            r = .Row
                            c = .Col
                            sumcol = .Cols - 1
                            rn = .RowSel
                            mSum = .ColSel
                            Call InsertColK(target, c, "", Nothing, 1)


                            For d1 = .Row To .RowSel
                                For m1 = .Col To .ColSel Step -1
                                    J = J + 1
                                    ReDim Preserve gstr(0 To J)

                                    gstr(J) = Val(.TextMatrix(d1, m1))
                                Next

                                Call BSort(gstr, 0, 0)
                                .TextMatrix(d1, c + 1) = gstr(UBound(gstr))
                                ReDim gstr(0 To 0)
                                J = -1
                            Next
                        ElseIf .RowSel <= .Row And .ColSel >= .Col Then
                            J = -1
                            r = .Row
                            c = .Col
                            sumcol = .Cols - 1
                            rn = .RowSel
                            mSum = .ColSel
                            Call InsertColK(target, mSum, "", Nothing, 0)


                            For d1 = .Row To .RowSel Step -1
                                For m1 = .Col To .ColSel
                                    J = J + 1
                                    ReDim Preserve gstr(0 To J)

                                    gstr(J) = Val(.TextMatrix(d1, m1))
                                Next

                                Call BSort(gstr, 0, 0)
                                .TextMatrix(d1, mSum + 1) = gstr(UBound(gstr))
                                ReDim gstr(0 To 0)
                                J = -1
                            Next
                        End If
                    End If

                ElseIf Ftype.ToString.ToUpper = "COUNT" Then
                    If DestK.ToString.ToUpper = "ROW" Then
                        If .RowSel >= .Row And .ColSel >= .Col Then
                            J = 0
                            r = .Row
                            c = .Col
                            sumcol = .Cols - 1
                            rn = .RowSel
                            mSum = .ColSel
                            Call InsertRowK(target, rn, True, False, Nothing, 0)
                            ' J = RowSel - Row + 1 is the inclusive row span. Example: rows 3 to 7
                            ' give 7 - 3 + 1 = 5.
                            J = .RowSel - .Row + 1
                            For d1 = c To mSum
                                ' Str puts a leading space before a non-negative number, so the
                                ' cell reads " 5" rather than "5". Reading the cell back with Val
                                ' still gives 5.
                                .TextMatrix(rn + 1, d1) = Str(J)
                            Next
                        ElseIf .RowSel <= .Row And .ColSel <= .Col Then
                            J = 0
                            r = .Row
                            c = .Col
                            sumcol = .Cols - 1
                            rn = .RowSel
                            mSum = .ColSel
                            Call InsertRowK(target, r, True, False, Nothing, 0)
                            ' Dragged upwards, the anchor row is the larger index, so the span is
                            ' Row - RowSel + 1. Rows 7 back to 3 again give 5, and the row goes
                            ' after r.
                            J = .Row - .RowSel + 1
                            For d1 = c To mSum Step -1
                                .TextMatrix(r + 1, d1) = Str(J)
                            Next
                        ElseIf .RowSel >= .Row And .ColSel <= .Col Then
                            J = 0
                            r = .Row
                            c = .Col
                            sumcol = .Cols - 1
                            rn = .RowSel
                            mSum = .ColSel
                            Call InsertRowK(target, rn, True, False, Nothing, 0)
                            ' Same span formula as the first quadrant, since RowSel >= Row. The
                            ' column loop steps down from c to mSum because ColSel <= Col.
                            J = .RowSel - .Row + 1
                            For d1 = c To mSum Step -1
                                .TextMatrix(rn + 1, d1) = Str(J)
                            Next
                        ElseIf .RowSel <= .Row And .ColSel >= .Col Then
                            J = 0
                            r = .Row
                            c = .Col
                            sumcol = .Cols - 1
                            rn = .RowSel
                            mSum = .ColSel
                            Call InsertRowK(target, r, True, False, Nothing, 0)
                            ' Dragged up and right: span Row - RowSel + 1, new row after r, and
                            ' columns walked upwards from c to mSum.
                            J = .Row - .RowSel + 1
                            For d1 = c To mSum
                                .TextMatrix(r + 1, d1) = Str(J)
                            Next
                        End If
                    ElseIf DestK.ToString.ToUpper = "COLUMN" Then
                        If .RowSel >= .Row And .ColSel >= .Col Then
                            J = 0
                            r = .Row
                            c = .Col
                            sumcol = .Cols - 1
                            rn = .RowSel
                            mSum = .ColSel
                            Call InsertColK(target, mSum, "", Nothing, 0)
                            ' Example: columns 2 to 4 selected give 4 - 2 + 1 = 3, written as " 3"
                            ' in column 5 of each selected row.
                            J = .ColSel - .Col + 1
                            For d1 = r To rn
                                .TextMatrix(d1, mSum + 1) = Str(J)
                            Next
                        ElseIf .RowSel <= .Row And .ColSel <= .Col Then
                            J = 0
                            r = .Row
                            c = .Col
                            sumcol = .Cols - 1
                            rn = .RowSel
                            mSum = .ColSel
                            ' Dragged left: the anchor column c is the right edge, so the column
                            ' goes after c and the span is Col - ColSel + 1.
                            Call InsertColK(target, c, "", Nothing, 1)
                            J = .Col - .ColSel + 1
                            For d1 = r To rn Step -1
                                .TextMatrix(d1, c + 1) = Str(J)
                            Next
                        ElseIf .RowSel >= .Row And .ColSel <= .Col Then
                            J = 0
                            r = .Row
                            c = .Col
                            sumcol = .Cols - 1
                            rn = .RowSel
                            mSum = .ColSel
                            Call InsertColK(target, mSum, "", Nothing, 0)
                            J = .ColSel - .Col + 1
                            For d1 = r To rn Step -1
                                .TextMatrix(d1, mSum + 1) = Str(J)
                            Next
                        ElseIf .RowSel <= .Row And .ColSel >= .Col Then
                            J = 0
                            r = .Row
                            c = .Col
                            sumcol = .Cols - 1
                            rn = .RowSel
                            mSum = .ColSel
                            Call InsertColK(target, c, "", Nothing, 1)
                            J = .Col - .ColSel + 1
                            For d1 = r To rn
                                .TextMatrix(d1, c + 1) = Str(J)
                            Next
                        End If
                    ElseIf DestK.ToString.ToUpper = "BOTH" Then
                        If .RowSel >= .Row And .ColSel >= .Col Then
                            J = 0
                            r = .Row
                            c = .Col
                            sumcol = .Cols - 1
                            rn = .RowSel
                            mSum = .ColSel
                            Call InsertRowK(target, rn, True, False, Nothing, 0)
                            J = .RowSel - .Row + 1
                            For d1 = c To mSum
                                .TextMatrix(rn + 1, d1) = Str(J)
                            Next
                        ElseIf .RowSel <= .Row And .ColSel <= .Col Then
                            J = 0
                            r = .Row
                            c = .Col
                            sumcol = .Cols - 1
                            rn = .RowSel
                            mSum = .ColSel
                            Call InsertRowK(target, r, True, False, Nothing, 0)
                            J = .Row - .RowSel + 1
                            For d1 = c To mSum Step -1
                                .TextMatrix(r + 1, d1) = Str(J)
                            Next
                        ElseIf .RowSel >= .Row And .ColSel <= .Col Then
                            J = 0
                            r = .Row
                            c = .Col
                            sumcol = .Cols - 1
                            rn = .RowSel
                            mSum = .ColSel
                            Call InsertRowK(target, rn, True, False, Nothing, 0)
                            J = .RowSel - .Row + 1
                            For d1 = c To mSum Step -1
                                .TextMatrix(rn + 1, d1) = Str(J)
                            Next
                        ElseIf .RowSel <= .Row And .ColSel >= .Col Then
                            J = 0
                            r = .Row
                            c = .Col
                            sumcol = .Cols - 1
                            rn = .RowSel
                            mSum = .ColSel
                            Call InsertRowK(target, r, True, False, Nothing, 0)
                            J = .Row - .RowSel + 1
                            For d1 = c To mSum
                                .TextMatrix(r + 1, d1) = Str(J)
                            Next
                        End If

                        ' Column half of COUNT/BOTH, choosing its direction from the selection the
                        ' grid reports after the row insertion.
                        If .RowSel >= .Row And .ColSel >= .Col Then
                            J = 0
                            r = .Row
                            c = .Col
                            sumcol = .Cols - 1
                            rn = .RowSel
                            mSum = .ColSel
                            Call InsertColK(target, mSum, "", Nothing, 0)
                            J = .ColSel - .Col + 1
                            For d1 = r To rn
                                .TextMatrix(d1, mSum + 1) = Str(J)
                            Next
                        ElseIf .RowSel <= .Row And .ColSel <= .Col Then
                            J = 0
                            r = .Row
                            c = .Col
                            sumcol = .Cols - 1
                            rn = .RowSel
                            mSum = .ColSel
                            Call InsertColK(target, c, "", Nothing, 1)
                            J = .Col - .ColSel + 1
                            For d1 = r To rn Step -1
                                .TextMatrix(d1, c + 1) = Str(J)
                            Next

                        ElseIf .RowSel >= .Row And .ColSel <= .Col Then
                            J = 0
                            r = .Row
                            c = .Col
                            sumcol = .Cols - 1
                            rn = .RowSel
                            mSum = .ColSel
                            Call InsertColK(target, mSum, "", Nothing, 0)
                            J = .ColSel - .Col + 1
                            For d1 = r To rn Step -1
                                .TextMatrix(d1, mSum + 1) = Str(J)
                            Next
                        ElseIf .RowSel <= .Row And .ColSel >= .Col Then
                            J = 0
                            r = .Row
                            c = .Col
                            sumcol = .Cols - 1
                            rn = .RowSel
                            mSum = .ColSel
                            Call InsertColK(target, c, "", Nothing, 1)
                            J = .Col - .ColSel + 1
                            For d1 = r To rn
                                .TextMatrix(d1, c + 1) = Str(J)
                            Next
                        End If
                    End If
                ElseIf Ftype.ToString.ToUpper = "AVERAGE" Then
                    If DestK.ToString.ToUpper = "ROW" Then
                        If .RowSel >= .Row And .ColSel >= .Col Then
                            J = 0
                            r = .Row
                            c = .Col
                            sumcol = .Cols - 1
                            rn = .RowSel
                            mSum = .ColSel
                            Call InsertRowK(target, rn, True, False, Nothing, 0)
                            ' J is the row span used as the divisor. RowSel >= Row in this branch,
                            ' so J is at least 1.
                            J = .RowSel - .Row + 1
                            For d1 = c To mSum
                                For m1 = r To rn
                                    sumR = Val(sumR) + Val(.TextMatrix(m1, d1))
                                Next
                                ' sumR / Val(J) is a floating-point division, and CStr writes the
                                ' result with default Double formatting, so a total of 50 over 3
                                ' rows is stored as a long repeating fraction.
                                .TextMatrix(rn + 1, d1) = CStr(sumR / Val(J))
                                sumR = 0
                            Next
                        ElseIf .RowSel <= .Row And .ColSel <= .Col Then
                            J = 0
                            r = .Row
                            c = .Col
                            sumcol = .Cols - 1
                            rn = .RowSel
                            mSum = .ColSel
                            Call InsertRowK(target, r, True, False, Nothing, 0)
                            ' Dragged upwards: the divisor is Row - RowSel + 1, the rows are
                            ' summed from r down to rn, and the averages are written to r + 1.
                            J = .Row - .RowSel + 1
                            For d1 = c To mSum Step -1
                                For m1 = r To rn Step -1
                                    sumR = Val(sumR) + Val(.TextMatrix(m1, d1))
                                Next
                                .TextMatrix(r + 1, d1) = CStr(sumR / Val(J))
                                sumR = 0
                            Next
                        ElseIf .RowSel >= .Row And .ColSel <= .Col Then
                            J = 0
                            r = .Row
                            c = .Col
                            sumcol = .Cols - 1
                            rn = .RowSel
                            mSum = .ColSel
                            Call InsertRowK(target, rn, True, False, Nothing, 0)
                            ' Dragged down and left: the divisor is the downward row span, and
                            ' columns are walked from c down to mSum.
                            J = .RowSel - .Row + 1
                            For d1 = c To mSum Step -1
                                For m1 = r To rn
                                    sumR = Val(sumR) + Val(.TextMatrix(m1, d1))
                                Next
                                .TextMatrix(rn + 1, d1) = CStr(sumR / Val(J))
                                sumR = 0
                            Next
                        ElseIf .RowSel <= .Row And .ColSel >= .Col Then
                            J = 0
                            r = .Row
                            c = .Col
                            sumcol = .Cols - 1
                            rn = .RowSel
                            mSum = .ColSel
                            Call InsertRowK(target, r, True, False, Nothing, 0)
                            ' Dragged up and right: rows are summed from r down to rn, divided by
                            ' Row - RowSel + 1, and written under the anchor row.
                            J = .Row - .RowSel + 1
                            For d1 = c To mSum
                                For m1 = r To rn Step -1
                                    sumR = Val(sumR) + Val(.TextMatrix(m1, d1))
                                Next
                                .TextMatrix(r + 1, d1) = CStr(sumR / Val(J))
                                sumR = 0
                            Next
                        End If
                    ElseIf DestK.ToString.ToUpper = "COLUMN" Then
                        If .RowSel >= .Row And .ColSel >= .Col Then
                            J = 0
                            r = .Row
                            c = .Col
                            sumcol = .Cols - 1
                            rn = .RowSel
                            mSum = .ColSel
                            Call InsertColK(target, mSum, "", Nothing, 0)
                            ' Example: columns 3 to 6 give J = 4, so a row holding 8, 4, an empty
                            ' cell and 4 averages 16 / 4 = 4.
                            J = .ColSel - .Col + 1
                            For d1 = r To rn
                                For m1 = c To mSum
                                    sumR = Val(sumR) + Val(.TextMatrix(d1, m1))
                                Next
                                .TextMatrix(d1, mSum + 1) = CStr(sumR / Val(J))
                                sumR = 0
                            Next
                        ElseIf .RowSel <= .Row And .ColSel <= .Col Then
                            J = 0
                            r = .Row
                            c = .Col
                            sumcol = .Cols - 1
                            rn = .RowSel
                            mSum = .ColSel
                            ' Dragged up and left: the column is inserted after c, the divisor is
                            ' Col - ColSel + 1, and the averages go to c + 1.
                            Call InsertColK(target, c, "", Nothing, 1)
                            J = .Col - .ColSel + 1
                            For d1 = r To rn Step -1
                                For m1 = c To mSum Step -1
                                    sumR = Val(sumR) + Val(.TextMatrix(d1, m1))
                                Next
                                .TextMatrix(d1, c + 1) = CStr(sumR / Val(J))
                                sumR = 0
                            Next
                        ElseIf .RowSel >= .Row And .ColSel <= .Col Then
                            J = 0
                            r = .Row
                            c = .Col
                            sumcol = .Cols - 1
                            rn = .RowSel
                            mSum = .ColSel
                            Call InsertColK(target, mSum, "", Nothing, 0)
                            J = .ColSel - .Col + 1
                            For d1 = r To rn Step -1
                                For m1 = c To mSum
                                    sumR = Val(sumR) + Val(.TextMatrix(d1, m1))
                                Next
                                .TextMatrix(d1, mSum + 1) = CStr(sumR / Val(J))
                                sumR = 0
                            Next
                        ElseIf .RowSel <= .Row And .ColSel >= .Col Then
                            J = 0
                            r = .Row
                            c = .Col
                            sumcol = .Cols - 1
                            rn = .RowSel
                            mSum = .ColSel
                            Call InsertColK(target, c, "", Nothing, 1)
                            J = .Col - .ColSel + 1
                            For d1 = r To rn
                                For m1 = c To mSum Step -1
                                    sumR = Val(sumR) + Val(.TextMatrix(d1, m1))
                                Next
                                .TextMatrix(d1, c + 1) = CStr(sumR / Val(J))
                                sumR = 0
                            Next
                        End If
                    ElseIf DestK.ToString.ToUpper = "BOTH" Then
                        If .RowSel >= .Row And .ColSel >= .Col Then
                            J = 0
                            r = .Row
                            c = .Col
                            sumcol = .Cols - 1
                            rn = .RowSel
                            mSum = .ColSel
                            ' The row pass is the same as the ROW branch: divisor RowSel - Row +
                            ' 1, with results in rn + 1.
                            Call InsertRowK(target, rn, True, False, Nothing, 0)
                            J = .RowSel - .Row + 1
                            For d1 = c To mSum
                                For m1 = r To rn
                                    sumR = Val(sumR) + Val(.TextMatrix(m1, d1))
                                Next
                                .TextMatrix(rn + 1, d1) = CStr(sumR / Val(J))
                                sumR = 0
                            Next
                        ElseIf .RowSel <= .Row And .ColSel <= .Col Then
                            J = 0
                            r = .Row
                            c = .Col
                            sumcol = .Cols - 1
                            rn = .RowSel
                            mSum = .ColSel
                            Call InsertRowK(target, r, True, False, Nothing, 0)
                            J = .Row - .RowSel + 1
                            For d1 = c To mSum Step -1
                                For m1 = r To rn Step -1
                                    sumR = Val(sumR) + Val(.TextMatrix(m1, d1))
                                Next
                                .TextMatrix(r + 1, d1) = CStr(sumR / Val(J))
                                sumR = 0
                            Next
                        ElseIf .RowSel >= .Row And .ColSel <= .Col Then
                            J = 0
                            r = .Row
                            c = .Col
                            sumcol = .Cols - 1
                            rn = .RowSel
                            mSum = .ColSel
                            Call InsertRowK(target, rn, True, False, Nothing, 0)
                            J = .RowSel - .Row + 1
                            For d1 = c To mSum Step -1
                                For m1 = r To rn
                                    sumR = Val(sumR) + Val(.TextMatrix(m1, d1))
                                Next
                                .TextMatrix(rn + 1, d1) = CStr(sumR / Val(J))
                                sumR = 0
                            Next
                        ElseIf .RowSel <= .Row And .ColSel >= .Col Then
                            J = 0
                            r = .Row
                            c = .Col
                            sumcol = .Cols - 1
                            rn = .RowSel
                            mSum = .ColSel
                            Call InsertRowK(target, r, True, False, Nothing, 0)
                            J = .Row - .RowSel + 1
                            For d1 = c To mSum
                                For m1 = r To rn Step -1
                                    sumR = Val(sumR) + Val(.TextMatrix(m1, d1))
                                Next
                                .TextMatrix(r + 1, d1) = CStr(sumR / Val(J))
                                sumR = 0
                            Next
                        End If

                        ' Column half of AVERAGE/BOTH, run after the row insertion and choosing
                        ' its direction from the selection the grid then reports.
                        If .RowSel >= .Row And .ColSel >= .Col Then
                            J = 0
                            r = .Row
                            c = .Col
                            sumcol = .Cols - 1
                            rn = .RowSel
                            mSum = .ColSel
                            Call InsertColK(target, mSum, "", Nothing, 0)
                            J = .ColSel - .Col + 1
                            For d1 = r To rn
                                For m1 = c To mSum
                                    sumR = Val(sumR) + Val(.TextMatrix(d1, m1))
                                Next
                                ' Each selected row's average is written to mSum + 1, the column
                                ' just opened after the right edge.
                                .TextMatrix(d1, mSum + 1) = CStr(sumR / Val(J))
                                sumR = 0
                            Next
                        ElseIf .RowSel <= .Row And .ColSel <= .Col Then
                            J = 0
                            r = .Row
                            c = .Col
                            sumcol = .Cols - 1
                            rn = .RowSel
                            mSum = .ColSel
                            ' Dragged up and left: the column follows c, the divisor is the column
                            ' span Col - ColSel + 1, and rows and columns are both walked
                            ' downwards.
                            Call InsertColK(target, c, "", Nothing, 1)
                            J = .Col - .ColSel + 1
                            For d1 = r To rn Step -1
                                For m1 = c To mSum Step -1
                                    sumR = Val(sumR) + Val(.TextMatrix(d1, m1))
                                Next
                                .TextMatrix(d1, c + 1) = CStr(sumR / Val(J))
                                sumR = 0
                            Next
                        ElseIf .RowSel >= .Row And .ColSel <= .Col Then
                            J = 0
                            r = .Row
                            c = .Col
                            sumcol = .Cols - 1
                            rn = .RowSel
                            mSum = .ColSel
                            Call InsertColK(target, mSum, "", Nothing, 0)
                            J = .ColSel - .Col + 1
                            For d1 = r To rn Step -1
                                For m1 = c To mSum
                                    sumR = Val(sumR) + Val(.TextMatrix(d1, m1))
                                Next
                                .TextMatrix(d1, mSum + 1) = CStr(sumR / Val(J))
                                sumR = 0
                            Next
                        ElseIf .RowSel <= .Row And .ColSel >= .Col Then
                            J = 0
                            r = .Row
                            c = .Col
                            sumcol = .Cols - 1
                            rn = .RowSel
                            mSum = .ColSel
                            Call InsertColK(target, c, "", Nothing, 1)
                            J = .Col - .ColSel + 1
                            For d1 = r To rn
                                For m1 = c To mSum Step -1
                                    sumR = Val(sumR) + Val(.TextMatrix(d1, m1))
                                Next
                                .TextMatrix(d1, c + 1) = CStr(sumR / Val(J))
                                sumR = 0
                            Next
                        End If
                    End If
                End If
            End If
        End With
    End Sub
End Module
