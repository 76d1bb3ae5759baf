' Sorts an MSHFlexGrid and copies its text. SortK asks ReturnSortBaseK whether the current cell
' looks like a date, a number or text. It then hands dates to K_CustomDateSort, hands multi-row
' selections to SelectionSort, or runs the grid's own sort on column BaseK. ListIndFindK turns a
' list box selection into a comma string, and the two Default routines copy grid text into a
' two-dimensional array and back, cell by cell. Every routine runs under On Error Resume Next, so
' a failing statement is skipped and the routine carries on.
Option Strict Off
Option Explicit On
Imports AxMSHierarchicalFlexGridLib
Partial Module ModChartGrid

    Public Function ReturnSortBaseK(ByRef target As AxMSHFlexGrid, ByRef ColK As Object) As Object
        On Error Resume Next
        ' Like treats # as a single digit, so "03/11/2021" and "03/11/21" count as dates but
        ' "3/11/2021" does not. Only the current cell's text is tested.
        If target.Text Like "##/##/####" Or target.Text Like "##/##/##" Then
            ReturnSortBaseK = 1
        ElseIf target.ColAlignment(ColK) = 7 Or IsNumeric(target.Text) Then
            ReturnSortBaseK = 2
        Else
            ReturnSortBaseK = 3
        End If
    End Function
    Public Function ListIndFindK(ByRef target As ListBox) As Object
        On Error Resume Next
        Dim i As Integer
        Dim listIndFind As String
        listIndFind = String.Empty
        ' An empty list leaves the return value unset, while a list with nothing selected returns
        ' an empty string.
        If target.Items.Count > 0 Then
            For i = 0 To target.Items.Count - 1
                If target.GetSelected(i) Then
                    ' With items 1 and 3 selected, the result is "1,3,", ending in a comma.
                    listIndFind = listIndFind & CStr(i) & ","
                End If
            Next i
            ListIndFindK = listIndFind
        End If
        listIndFind = vbNullString
        i = 0
    End Function
    Public Sub SortK(ByRef target As Object, ByRef BaseK As Object, ByRef SDesc As Object, ByRef FStot As Boolean)
        On Error Resume Next
        Dim Mtype As Object
        Mtype = ReturnSortBaseK(target, BaseK)
        ' An SDesc other than 0 or 1 matches no branch, so nothing is sorted.
        If Mtype = 1 And SDesc = 0 Then
            ' The direction flag is inverted for dates: SDesc 0 passes 1 and SDesc 1 passes 0.
            K_CustomDateSort(target, BaseK, 1)
        ElseIf Mtype = 1 And SDesc = 1 Then
            K_CustomDateSort(target, BaseK, 0)
        ElseIf Mtype = 2 And SDesc = 0 Then
            ' A selection spanning several rows goes to SelectionSort; a single-row selection uses
            ' the grid's own Sort on column BaseK.
            If target.row <> target.RowSel Then
                SelectionSort(target, 3, False)
            ElseIf target.row = target.RowSel Then
                target.col = BaseK
                ' Sorts 3 and 4 are numeric ascending and descending, so FStot reverses direction:
                ' SDesc 0 with FStot True sorts descending.
                If FStot Then
                    target.sort = 4
                Else
                    target.sort = 3
                End If
            End If
        ElseIf Mtype = 2 And SDesc = 1 Then
            If target.row <> target.RowSel Then
                SelectionSort(target, 4, False)
            ElseIf target.row = target.RowSel Then
                target.col = BaseK
                If FStot Then
                    target.sort = 3
                Else
                    target.sort = 4
                End If
            End If
        ElseIf Mtype = 3 And SDesc = 1 Then
            ' Text uses the case-insensitive string sorts, 5 ascending and 6 descending, and
            ' passes True to SelectionSort where numbers pass False.
            If target.row <> target.RowSel Then
                SelectionSort(target, 6, True)
            ElseIf target.row = target.RowSel Then
                target.col = BaseK
                target.sort = 6
            End If
        ElseIf Mtype = 3 And SDesc = 0 Then
            If target.row <> target.RowSel Then
                SelectionSort(target, 5, True)
            ElseIf target.row = target.RowSel Then
                target.col = BaseK
                target.sort = 5
            End If
        End If
        Mtype = vbNullString
    End Sub
    Public Sub DefaultDataInArrayK(ByRef target As AxMSHFlexGrid)
        On Error Resume Next
        Dim i As Integer
        Dim J As Integer
        Dim RowFrm As Integer
        Dim RowTo As Integer
        Dim TotCol As Integer
        Dim FxRow As Integer
        Dim FxCol As Integer

        FxRow = (target.FixedRows)
        FxCol = (target.FixedCols) + 1

        TotCol = target.Cols

        ' With 1 fixed row, 10 rows and a single-row selection, the range is rows 1 to 9. A
        ' selection from row 2 down to 5 gives rows 1 to 5.
        If target.FixedRows > 0 And target.row = target.RowSel Then
            RowFrm = 1

            RowTo = target.Rows - 1
        ElseIf target.FixedRows = 0 And target.row = target.RowSel Then
            RowFrm = 0
            RowTo = target.Rows - 1
        ElseIf target.FixedRows > 0 And target.row <> target.RowSel And target.row < target.RowSel Then
            RowFrm = 1

            RowTo = target.RowSel
        ElseIf target.FixedRows = 0 And target.row <> target.RowSel And target.row > target.RowSel Then
            RowFrm = 0
            RowTo = target.row
        End If

        ' The array spans every row and column, fixed ones included, whatever range was chosen
        ' above.
        Dim TempArr(target.Rows - 1, target.Cols - 1) As Object

        For i = LBound(TempArr, 1) To UBound(TempArr, 1)
            For J = LBound(TempArr, 2) To UBound(TempArr, 2)
                TempArr(i, J) = target.get_TextMatrix(i, J)
            Next J
        Next i

        i = 0
        J = 0
        RowFrm = 0
        RowTo = 0
        TotCol = 0
        FxRow = 0
        FxCol = 0
    End Sub
   
    Public Sub DefaultDataInGridK(ByRef target As AxMSHFlexGrid)
        On Error Resume Next
        Dim i As Integer
        Dim J As Integer
        Dim RowFrm As Integer
        Dim RowTo As Integer
        Dim TotCol As Integer
        Dim FxRow As Integer
        Dim FxCol As Integer
        Dim TempArr(,) As String

        FxRow = (target.FixedRows)
        FxCol = (target.FixedCols)
        TotCol = target.Cols
        target.Rows = 2
        ' Rows is set to 2 first, then sized to the array's upper row bound plus the fixed-row
        ' count.
        target.Rows = UBound(TempArr, 1) + FxRow

        If target.FixedRows > 0 And target.row = target.RowSel Then
            RowFrm = 1

            RowTo = target.Rows - 1
        ElseIf target.FixedRows = 0 And target.row = target.RowSel Then
            RowFrm = 0
            RowTo = target.Rows - 1
        ElseIf target.FixedRows > 0 And target.row <> target.RowSel And target.row < target.RowSel Then
            RowFrm = 1

            RowTo = target.RowSel
        ElseIf target.FixedRows = 0 And target.row <> target.RowSel And target.row > target.RowSel Then
            RowFrm = 0
            RowTo = target.row
        End If
        ' Each element goes to the cell with the same row and column index, so fixed rows are
        ' written too.
        For i = LBound(TempArr, 1) To UBound(TempArr, 1)
            For J = LBound(TempArr, 2) To UBound(TempArr, 2)
                target.set_TextMatrix(i, J, TempArr(i, J))
            Next J
        Next i

        i = 0
        J = 0
        RowFrm = 0
        RowTo = 0


        TempArr = Nothing
        TotCol = 0
        FxCol = 0
        FxRow = 0
    End Sub
End Module
