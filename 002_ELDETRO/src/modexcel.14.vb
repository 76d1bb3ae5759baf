Partial Module modexcel

    ''' <summary>
    ''' Exports the grid (or the selected rows) to a new, visible Excel workbook, or to a CSV file
    ''' when ToCsv is set. AutoSave writes FileName.csv into FolderPath without asking; otherwise
    ''' the user picks the CSV file. WithHeader puts the window's title above the grid.
    ''' </summary>
    Public Sub CopyToExcel(ByRef target As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid, Optional ByRef StRow1 As Object = 2, Optional ByRef StCol1 As Object = 1,
                           Optional ByRef RTitle As Object = Nothing, Optional ByVal frm As Object = Nothing, Optional ByVal ToCsv As Boolean = False,
                           Optional ByVal FolderPath As String = "", Optional ByVal AutoSave As Boolean = False, Optional ByVal FileName As String = "",
                           Optional ByVal WithHeader As Boolean = False)
        Dim FromRow As Integer = 1, ToRow As Integer = target.Rows - 1
        If target.Row <> target.RowSel Then
            FromRow = Math.Min(target.Row, target.RowSel) : ToRow = Math.Max(target.Row, target.RowSel)
        End If
        Dim Cols As New List(Of Integer)
        For c As Integer = 0 To target.Cols - 1
            If target.get_ColWidth(c) > 0 Then Cols.Add(c)
        Next
        Dim Title As String = ""
        If RTitle IsNot Nothing Then Title = CStr(RTitle) Else If frm IsNot Nothing Then Title = CStr(frm.Text)
        Dim HeadRows As Integer = IIf(WithHeader And Title <> "", 1, 0)
        Dim Arr(ToRow - FromRow + 1 + HeadRows, Cols.Count - 1) As Object
        If HeadRows = 1 Then Arr(0, 0) = Title
        For j As Integer = 0 To Cols.Count - 1
            Arr(HeadRows, j) = target.get_TextMatrix(0, Cols(j))
            Dim IsDate As Boolean = IsGridDateColumn(target, Cols(j), target.get_TextMatrix(0, Cols(j)))
            For r As Integer = FromRow To ToRow
                If ToCsv Then
                    Arr(r - FromRow + 1 + HeadRows, j) = target.get_TextMatrix(r, Cols(j))
                Else
                    Arr(r - FromRow + 1 + HeadRows, j) = GetExcelExportValue(target.get_TextMatrix(r, Cols(j)), target.get_TextMatrix(0, Cols(j)), IsDate)
                End If
            Next r
        Next j

        If ToCsv Then
            Dim CsvFile As String
            If AutoSave Then
                CsvFile = System.IO.Path.Combine(FolderPath, FileName & ".csv")
            Else
                Dim Dlg As New SaveFileDialog
                Dlg.Filter = "CSV (*.csv)|*.csv"
                Dlg.FileName = IIf(FileName = "", "ExcelRpt", FileName) & ".csv"
                If Dlg.ShowDialog() <> DialogResult.OK Then Exit Sub
                CsvFile = Dlg.FileName
            End If
            Dim Sb As New System.Text.StringBuilder
            For r As Integer = 0 To UBound(Arr, 1)
                For j As Integer = 0 To UBound(Arr, 2)
                    If j > 0 Then Sb.Append(",")
                    Sb.Append("""" & Replace(CStr(IIf(IsNothing(Arr(r, j)), "", Arr(r, j))), """", """""") & """")
                Next j
                Sb.AppendLine()
            Next r
            System.IO.File.WriteAllText(CsvFile, Sb.ToString())
        Else
            Dim ExcelApp = CreateObject("Excel.Application")
            ExcelApp.Workbooks.Add()
            Dim ExcelSheet = ExcelApp.ActiveWorkbook.Sheets(1)
            ExcelSheet.Range(ExcelSheet.Cells(StRow1, StCol1), ExcelSheet.Cells(StRow1 + UBound(Arr, 1), StCol1 + UBound(Arr, 2))).Value = Arr
            ExcelSheet.Rows(StRow1 + HeadRows).Font.Bold = True
            ExcelApp.Visible = True
        End If
    End Sub
End Module
