Partial Module modexcel

    ''' <summary>
    ''' Draws report figures in the chart window: source is a report grid (its selected rows, or all
    ''' rows when one row is selected) or the 2-D array K_ChartRed returns (row 0 headings). Each
    ''' row is a data point and each column after the first a series; text cells count as 0. The
    ''' chart is titled Title and kfrmchart is shown. The remaining arguments are the callers'
    ''' fixed chart options, which this chart does not vary.
    ''' </summary>
    Public Sub ShowChartK(ByVal source As Object, ByVal chart As AxMSChart20Lib.AxMSChart, ByVal menuItem As Object, ByVal Title As String, ByVal opt1 As Boolean, ByVal opt2 As Boolean, ByVal opt3 As Boolean, ByVal opt4 As String, ByVal opt5 As Boolean, ByVal opt6 As Integer, ByVal opt7 As Integer, ByVal opt8 As Integer)
        On Error Resume Next
        Dim cells(,) As String
        If IsArray(source) Then
            Dim a As Object = source
            ReDim cells(UBound(a, 1) - 1, UBound(a, 2))
            For r As Integer = 1 To UBound(a, 1)
                For c As Integer = 0 To UBound(a, 2)
                    cells(r - 1, c) = CStr(a(r, c))
                Next
            Next
        Else
            Dim g As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid = source
            Dim r1 As Integer = Math.Min(g.Row, g.RowSel)
            Dim r2 As Integer = Math.Max(g.Row, g.RowSel)
            If r1 = r2 Then r1 = g.FixedRows : r2 = g.Rows - 1
            ReDim cells(r2 - r1, g.Cols - 1)
            For r As Integer = r1 To r2
                For c As Integer = 0 To g.Cols - 1
                    cells(r - r1, c) = g.get_TextMatrix(r, c)
                Next
            Next
        End If
        Dim rows As Integer = cells.GetLength(0)
        Dim series As Integer = Math.Max(1, cells.GetLength(1) - 1)
        chart.RowCount = CShort(Math.Max(1, rows))
        chart.ColumnCount = CShort(series)
        For r As Integer = 0 To rows - 1
            For c As Integer = 1 To series
                chart.Row = CShort(r + 1)
                chart.Column = CShort(c)
                chart.Data = CStr(Val(Replace(cells(r, Math.Min(c, cells.GetLength(1) - 1)), ",", "")))
            Next
        Next
        chart.TitleText = Title
        kfrmchart.Text = Title
        kfrmchart.Show()
    End Sub

End Module
