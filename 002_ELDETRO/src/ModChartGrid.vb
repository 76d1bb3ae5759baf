' Adds yellow subtotal rows and a grand-total row to an MSHFlexGrid grouped by a key column, and
' removes a column by shifting cell text left. SubTotalK first scans the rows for changes in the
' key column. It records in the module-level SubArr where each summary row goes, adjusted for rows
' already inserted, then calls InsertRowK for each position. Last, it sums each listed column per
' group into those rows. RemoveColK either trims the final column or shifts text left, shrinking
' the grid only when FStotal is 1.
Option Strict Off
Option Explicit On
Imports ADODB
Partial Module ModChartGrid
	''' <summary>
	''' Holds row positions as strings, filled by SubTotalK; each call resizes it from zero and
	''' overwrites earlier entries, and its last slot stays unused.
	''' </summary>
	Public SubArr() As String
    '--
    Public Sub SubTotalK(ByRef target As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid, ByRef BaseK As Object, ByRef SDesc As Object, ByRef StotK As Object, Optional ByRef Fsele As Object = Nothing)
        On Error Resume Next
        Dim I, J, Subtotk, K, COL, FtCnt, FtLineCount As Integer 'Subtotal loop variable, Column Number variable
        Dim StCat As String = String.Empty
        Dim GrTotal, Subtot As Double 'Variables for subtotal and grand total
        Dim SrStart, SrEnd As Integer
        Dim SubCK() As String
        Dim SubList As Object
        ' Without Fsele the whole non-fixed body is totalled; otherwise the range runs from the
        ' current row through RowSel, so Row must not exceed RowSel.
        If IsNothing(Fsele) Then ''13/05/2017
            SrStart = target.FixedRows
            SrEnd = target.Rows
        Else
            SrStart = target.Row
            SrEnd = target.RowSel + 1
        End If
        ' Makes sure StotK ends with a comma, so Split yields a trailing empty item that the
        ' column loop skips by stopping at UBound-1.
        If InStr(Len(StotK), StotK, ",") = 0 Then
            StotK &= ","
        End If
        With target
            StCat = .TextMatrix(SrStart, BaseK)
            ' Example: fixed row 0 and keys A,A,B,B in rows 1-4; the change at row 3 stores 2, and
            ' the end stores 5 and 6, each shifted by the rows inserted before it.
            For I = SrStart + 1 To SrEnd ''8/OCT/2015
                If I < SrEnd Then
                    If StCat <> .TextMatrix(I, BaseK) Then
                        Subtotk += 1
                        ReDim Preserve SubArr(Subtotk)
                        If Subtotk = 1 Then
                            SubArr(Subtotk - 1) = I - 1
                        ElseIf Subtotk > 1 Then
                            SubArr(Subtotk - 1) = I - 2 + Subtotk
                        End If
                        StCat = .TextMatrix(I, BaseK)
                    End If
                Else
                    ' Reaching SrEnd closes the last group and adds one more slot for the
                    ' grand-total row.
                    Subtotk += 1
                    ReDim Preserve SubArr(Subtotk)
                    SubArr(Subtotk - 1) = I - 2 + Subtotk

                    Subtotk += 1
                    ReDim Preserve SubArr(Subtotk) ''26/12/2013
                    SubArr(Subtotk - 1) = I - 2 + Subtotk
                End If

            Next

            For I = LBound(SubArr) To UBound(SubArr) - 1 ''13/05/2017
                InsertRowK(target, SubArr(I), True, False, System.Drawing.ColorTranslator.ToOle(System.Drawing.Color.Yellow), 0)
            Next

            SubCK = Split(StotK, ",")

            For K = 0 To UBound(SubCK) - 1

                For I = LBound(SubArr) To UBound(SubArr) - 1 ''13/05/2017
                    ' Continuing the example, group A sums rows 1-2 and writes to row 3, group B
                    ' sums rows 4-5 and writes to row 6, and Total goes to row 7; J carries over
                    ' between groups because a finished For leaves it one past its end.
                    If I = 0 Then
                        For J = SrStart To SubArr(I)
                            ' Val turns blank or non-numeric cells into zero.
                            Subtot = Val(Subtot) + Val(.TextMatrix(J, SubCK(K)))
                        Next
                        .TextMatrix(J, BaseK) = "S.Total " & .TextMatrix(J - 1, BaseK)
                        .TextMatrix(J, SubCK(K)) = Format(Subtot, "#######0.00")
                        GrTotal = Val(GrTotal) + Subtot
                        Subtot = 0
                    ElseIf I > 0 And I < UBound(SubArr) - 1 Then
                        For J = J + 1 To SubArr(I)
                            Subtot = Val(Subtot) + Val(.TextMatrix(J, SubCK(K)))
                        Next
                        .TextMatrix(J, BaseK) = "S.Total " & .TextMatrix(J - 1, BaseK)
                        .TextMatrix(J, SubCK(K)) = Format(Subtot, "#######0.00")
                        GrTotal = Val(GrTotal) + Subtot
                        Subtot = 0
                    Else ''13/05/2017
                        ' GrTotal is cleared here so each listed column gets its own grand total.
                        .TextMatrix(J + 1, BaseK) = "Total"
                        .TextMatrix(J + 1, SubCK(K)) = Format(GrTotal, "#######0.00")
                        GrTotal = 0
                    End If

                Next

            Next

            SubList.Add(SubArr)
            Call MsgBox("Sub Total Done", MsgBoxStyle.Information)
        End With
        SubList = Nothing
        GrTotal = Nothing
        Subtot = Nothing
        J = Nothing
        K = Nothing
        SubCK = Nothing
        I = Nothing
        Subtotk = Nothing
        StCat = Nothing
        SrEnd = Nothing
        SrStart = Nothing
    End Sub
    Public Sub RemoveColK(ByRef target As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid, ByRef indk As Short, Optional ByRef FStotal As Object = 0)
        On Error Resume Next
        Dim Row, COL As Integer
        Dim CurCol As Integer = target.Col
        ' For the last column, drop it and select the new last column; this needs at least two
        ' columns.
        If indk = target.Cols - 1 And target.Cols > 1 Then
            target.Cols = target.Cols - 1
            target.Col = target.Cols - 1
            target.Focus()
        Else
            ' Column 0 is never shifted. Example: with four columns and indk 1, column 1 takes
            ' column 2's text, column 2 takes column 3's, and column 3 keeps its own; fixed rows
            ' shift too.
            If indk > 0 Then
                For COL = indk To target.Cols - 1
                    If COL < target.Cols - 1 Then
                        For Row = 0 To target.Rows - 1
                            target.TextMatrix(Row, COL) = target.TextMatrix(Row, COL + 1)
                        Next
                    End If
                Next
                ' Only with FStotal 1 is the column count cut and the selection moved left;
                ' otherwise the last column's text is left duplicated.
                If FStotal = 1 Then
                    target.Cols = target.Cols - 1
                    target.Col = CurCol - 1
                    target.Focus()
                End If
            End If
        End If
        Row = Nothing
        COL = Nothing
        CurCol = Nothing
    End Sub
End Module
