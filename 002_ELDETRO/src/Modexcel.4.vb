' Formats an exported worksheet into a standard report layout with a merged title row 3, a
' relabelled and styled header row, an autofilter over the data, frozen panes and autofit columns.
' The last data row comes from the argument or from the used range, and TrimTrailingExcelRows then
' trims it. A separate helper deletes trailing worksheets that hold no values. Both routines run
' under On Error Resume Next, so a failing COM call is skipped silently.
Option Strict Off
Option Explicit On
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports Microsoft.Office.Interop
Imports pmsCommonNet4v2.DevExpGridExportHelper

Partial Module modexcel
    Public Sub ApplyStandardExcelLayout(ByVal WS As Object, ByVal TotalColumns As Object, Optional ByVal HeaderRow As Object = 4, Optional ByVal LastDataRow As Object = 0)
        On Error Resume Next
        Dim ColumnCount As Integer
        Dim StartRow As Integer
        Dim HeaderTitle As String
        Dim WorkSheetUsedRange As Object
        Dim DataEndRow As Integer
        Dim ColumnIndex As Integer

        ' Val turns the loosely typed arguments into numbers; a non-positive column count becomes
        ' 1 and a non-positive header row falls back to 4.
        ColumnCount = Val(TotalColumns)
        StartRow = Val(HeaderRow)
        If ColumnCount <= 0 Then ColumnCount = 1
        If StartRow <= 0 Then StartRow = 4
        HeaderTitle = String.Empty

        WorkSheetUsedRange = WS.UsedRange
        DataEndRow = Val(LastDataRow)
        If DataEndRow <= 0 Then
            ' For example, a used range starting at row 2 with 50 rows gives row 51.
            DataEndRow = WorkSheetUsedRange.Row + WorkSheetUsedRange.Rows.Count - 1
        End If
        ' This keeps the range from ending above the header.
        If DataEndRow < StartRow Then DataEndRow = StartRow
        DataEndRow = TrimTrailingExcelRows(WS, StartRow, DataEndRow, ColumnCount)

        With WS.Range(WS.cells(3, 1), WS.cells(3, ColumnCount))
            .Merge()
            ' -4108 is Excel's xlCenter constant.
            .HorizontalAlignment = -4108
            .VerticalAlignment = -4108
            .Font.Bold() = True
            .Font.Size() = 11
            .Interior.ColorIndex() = 2
            .Font.ColorIndex() = 1
            WS.Rows(3).RowHeight() = 24
        End With

        With WS.Range(WS.cells(StartRow, 1), WS.cells(StartRow, ColumnCount))
            For ColumnIndex = 1 To ColumnCount
                Dim HeaderText As String = CleanExcelHeaderText(WS.cells(StartRow, ColumnIndex).Value2)
                WS.cells(StartRow, ColumnIndex).Value2 = GetCustomerExcelHeader(HeaderText)
                ' The test uses the cleaned original text, before the customer label replaces it,
                ' and formats the data below as whole numbers.
                If UCase(HeaderText) = "NO" OrElse UCase(HeaderText) = "NO." Then
                    WS.Range(WS.cells(StartRow + 1, ColumnIndex), WS.cells(DataEndRow, ColumnIndex)).NumberFormat = "0"
                End If
            Next
            .Font.Bold() = True
            .HorizontalAlignment = -4108
            .VerticalAlignment = -4108
            .WrapText = True
            .Interior.ColorIndex() = 2
            .Font.ColorIndex() = 1
            .BorderAround(1)
            WS.Rows(StartRow).RowHeight() = 28
        End With

        With WS.Range(WS.cells(StartRow, 1), WS.cells(DataEndRow, ColumnCount))
            .AutoFilter()
        End With

        WS.Activate()
        ' Splitting at the header row freezes every row through the header.
        WS.Application.ActiveWindow.SplitRow() = StartRow
        WS.Application.ActiveWindow.FreezePanes() = True

        WS.cells.EntireColumn.AutoFit()
    End Sub

    Private Sub RemoveEmptyExportWorksheets(ByVal workbook As Object)
        On Error Resume Next
        Dim worksheetIndex As Integer
        Dim Worksheet As Object
        Dim worksheetRange As Object
        Dim usedRowCount As Integer

        worksheetIndex = workbook.Worksheets.Count
        ' Walking backwards keeps unvisited indexes stable after a deletion, and the first sheet
        ' is never removed.
        Do While worksheetIndex > 1
            Worksheet = workbook.Worksheets.Item(worksheetIndex)
            worksheetRange = Worksheet.UsedRange
            ' CountA counts non-empty cells, not rows.
            usedRowCount = workbook.Application.WorksheetFunction.CountA(worksheetRange)
            If usedRowCount = 0 Then
                Worksheet.Delete()
            End If
            System.Runtime.InteropServices.Marshal.ReleaseComObject(Worksheet)
            worksheetIndex = worksheetIndex - 1
        Loop
    End Sub

End Module
