Option Strict Off
Option Explicit On
Partial Module ModChartGrid
    ''' <summary>
    ''' Sorts only the selected rows (Row to RowSel) on the current column. SortCode follows the
    ''' grid's Sort codes: 3/4 numeric ascending/descending, 5/6 text ascending/descending; IsText
    ''' compares the text without regard to case.
    ''' </summary>
    Public Sub SelectionSort(ByRef target As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid, ByVal SortCode As Integer, ByVal IsText As Boolean)
        Dim t As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid = target
        Dim key As Integer = t.Col
        SortRowRange(t, Math.Min(t.Row, t.RowSel), Math.Max(t.Row, t.RowSel),
                     Function(r) If(IsText, CObj(UCase(t.get_TextMatrix(r, key))), CObj(Val(t.get_TextMatrix(r, key)))), SortCode = 4 Or SortCode = 6)
    End Sub

    ''' <summary>
    ''' Sorts the selected rows by the date in column BaseK: ASCDESC 0 newest first, else oldest
    ''' first. A cell that is not a date sorts as the earliest.
    ''' </summary>
    Public Sub DateWiseSortK(ByRef target As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid, ByVal BaseK As Integer, ByVal Fsele As Object, ByVal ASCDESC As Object)
        Dim t As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid = target
        SortRowRange(t, Math.Min(t.Row, t.RowSel), Math.Max(t.Row, t.RowSel),
                     Function(r) If(IsDate(t.get_TextMatrix(r, BaseK)), CObj(CDate(t.get_TextMatrix(r, BaseK))), CObj(Date.MinValue)), Val(ASCDESC) = 0)
    End Sub

    ' Reorders the text of rows r1 to r2 by the given key, keeping equal keys in their order.
    Private Sub SortRowRange(ByVal target As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid, ByVal r1 As Integer, ByVal r2 As Integer, ByVal key As Func(Of Integer, Object), ByVal Desc As Boolean)
        Dim rows As New List(Of String())
        Dim keys As New List(Of Object)
        For r As Integer = r1 To r2
            Dim cells(target.Cols - 1) As String
            For c As Integer = 0 To target.Cols - 1
                cells(c) = target.get_TextMatrix(r, c)
            Next
            rows.Add(cells)
            keys.Add(key(r))
        Next
        Dim order As IEnumerable(Of Integer) = Enumerable.Range(0, rows.Count)
        order = If(Desc, order.OrderByDescending(Function(i) keys(i)), order.OrderBy(Function(i) keys(i))).ToList()
        Dim n As Integer = r1
        For Each i As Integer In order
            For c As Integer = 0 To target.Cols - 1
                target.set_TextMatrix(n, c, rows(i)(c))
            Next
            n += 1
        Next
    End Sub

    ''' <summary>True when RowNo and ColNo name a cell of tar.</summary>
    Function CheckValidRowCol(ByRef tar As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid, ByVal RowNo As Integer, ByVal ColNo As Integer) As Boolean
        Return RowNo >= 0 And RowNo < tar.Rows And ColNo >= 0 And ColNo < tar.Cols
    End Function

    ''' <summary>
    ''' Works out the operands that FuncToData1 left in AutoFuncVar from left to right, each
    ''' operator applying to the result so far, with no precedence: "A1+B2*2" is (A1+B2)*2. An
    ''' operand is a number or a cell such as A1 or AB12. Returns the value as text, or "INV" for
    ''' a reference outside the grid.
    ''' </summary>
    Function FuncExcute2(ByRef target As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid) As String
        Dim res As Double, v As Double
        Dim Op As String = "+"
        Dim s As String
        Dim RowNo, ColNo As Integer
        For i As Integer = 0 To UBound(AutoFuncVar)
            s = UCase(Trim(AutoFuncVar(i).ValK & ""))
            If IsNumeric(s) Then
                v = Val(s)
            Else
                If s Like "[A-Z]#*" Then
                    RowNo = Val(Mid(s, 2))
                    ColNo = ReturnColNo(Mid(s, 1, 1))
                    If target.FixedRows = 0 Then RowNo -= 1
                ElseIf s Like "[A-Z][A-Z]#*" Then
                    RowNo = Val(Mid(s, 3))
                    ColNo = ReturnColNo(Mid(s, 1, 2))
                Else
                    Return "INV"
                End If
                If Not CheckValidRowCol(target, RowNo, ColNo) Then Return "INV"
                v = Val(target.get_TextMatrix(RowNo, ColNo))
            End If
            Select Case Op
                Case "+" : res += v
                Case "-" : res -= v
                Case "*" : res *= v
                Case "/" : res /= v
            End Select
            If AutoFuncVar(i).OptK IsNot Nothing AndAlso AutoFuncVar(i).OptK.Length > 0 Then Op = AutoFuncVar(i).OptK(0)
        Next
        Return CStr(res)
    End Function
End Module
