' Prepares exported worksheet columns by spotting date columns, from a header or from a sample of
' the cell data, and storing their cells as literal text. NormalizeExportedDateColumn first asks
' IsExcelDateHeader and, only if that fails, IsLikelyDateColumnFromData, which counts cells that
' TryGetDateFromSerial or TryGetDateFromText accept. PrepareExcelDateColumn only sets text format
' on a column whose header matches. TrimTrailingExcelRows uses IsExcelRowBlank to delete empty
' rows under the header. Worksheets arrive as late-bound Object values, so their members are
' resolved at run time.
Option Strict Off

Imports VB = Microsoft.VisualBasic
Imports Microsoft.Office.Interop
Imports System.Runtime.InteropServices
Imports System.Globalization

Partial Module modexcel

    ''' <summary>
    ''' Converts each non-blank cell of a date column to text, so Excel stops treating its value as
    ''' a date.
    ''' </summary>
    Private Sub NormalizeExportedDateColumn(ByVal WS As Object, ByVal StartRow As Object, ByVal EndRow As Object, ByVal ColumnNumber As Object, ByVal HeaderText As Object)
        ' Any failing COM call on a cell skips to the next statement, so one bad cell does not
        ' stop the loop.
        On Error Resume Next
        Dim StartRowI, EndRowI, ColumnNumberI, RowI, ColumnI As Integer
        Dim ColumnContent As Object
        Dim ColumnAsTextString As String

        ' AndAlso means the data is sampled only when the header is not a known date header.
        If IsExcelDateHeader(HeaderText) = False AndAlso IsLikelyDateColumnFromData(WS, StartRow, EndRow, ColumnNumber) = False Then
            Exit Sub
        End If

        StartRowI = Val(StartRow)
        EndRowI = Val(EndRow)
        ColumnNumberI = Val(ColumnNumber)

        If StartRowI <= 0 Or EndRowI < StartRowI Or ColumnNumberI <= 0 Then
            Exit Sub
        End If

        For RowI = StartRowI To EndRowI
            ColumnContent = WS.cells(RowI, ColumnNumberI).Value2

            If IsNothing(ColumnContent) = True Then GoTo TryNext
            If IsDBNull(ColumnContent) = True Then GoTo TryNext

            ' The text format is applied before the value is rewritten. Value2 gives the raw
            ' serial for a cell Excel holds as a date, so that cell becomes its serial digits as
            ' text, while a cell holding the text "05/03/2024" keeps that spelling.
            WS.Range(WS.cells(RowI, ColumnNumberI), WS.cells(RowI, ColumnNumberI)).NumberFormat = "@"
            ColumnAsTextString = Trim(CStr(ColumnContent))

            If Len(ColumnAsTextString) = 0 Then GoTo TryNext

            ' The leading apostrophe makes Excel store the entry as text and hide the apostrophe
            ' from view.
            WS.cells(RowI, ColumnNumberI).Value = "'" & ColumnAsTextString

TryNext:
        Next RowI

    End Sub

    ''' <summary>
    ''' FromOADate raises an error for serials outside its range. On Error Resume Next turns that
    ''' error into a False result.
    ''' </summary>
    Private Function TryGetDateFromSerial(ByVal serialDate As Double, ByRef dateValue As DateTime) As Boolean
        On Error Resume Next

        dateValue = DateTime.FromOADate(serialDate)
        If Err.Number <> 0 Then
            Err.Clear()
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' Only day-first and year-first patterns are accepted, read with en-GB culture, so
    ''' "05/03/2024" is 5 March. Two-digit years follow that culture's calendar cutoff.
    ''' </summary>
    Private Function TryGetDateFromText(ByVal rawText As String, ByRef dateValue As DateTime) As Boolean
        Dim indianFormats As String()

        On Error Resume Next

        rawText = Trim(rawText)
        If Len(rawText) = 0 Then Return False

        indianFormats = {"dd/MM/yyyy", "dd-MM-yyyy", "dd/MM/yy", "dd-MM-yy", "dd/MM/yyyy HH:mm", _
                         "dd-MM-yyyy HH:mm", "dd/MM/yyyy HH:mm:ss", "dd-MM-yyyy HH:mm:ss", "d/M/yyyy", _
                         "d-M-yyyy", "d-M-yy", "d/M/yy", "yyyy-MM-dd", "yyyy/MM/dd"}

        If DateTime.TryParseExact(rawText, indianFormats, CultureInfo.GetCultureInfo("en-GB"), DateTimeStyles.None, dateValue) Then
            Return True
        End If

        If DateTime.TryParseExact(rawText, indianFormats, CultureInfo.GetCultureInfo("en-GB"), DateTimeStyles.AssumeUniversal, dateValue) Then
            Return True
        End If

        Return False
    End Function

    Private Function IsLikelyDateColumnFromData(ByVal WS As Object, ByVal StartRow As Object, ByVal EndRow As Object, ByVal ColumnNumber As Object) As Boolean
        Dim StartRowI, EndRowI, ColumnNumberI, RowI As Integer
        Dim SampleEndRow, NonBlankCount, DateLikeCount As Integer
        Dim PotentialDateValue As Object
        Dim CellText As String
        Dim IsDateLike As Boolean
        Dim SerialDate As Double
        Dim ParsedDate As DateTime

        StartRowI = Val(StartRow)
        EndRowI = Val(EndRow)
        ColumnNumberI = Val(ColumnNumber)

        If StartRowI <= 0 Or EndRowI < StartRowI Or ColumnNumberI <= 0 Then Return False

        ' Scans at most 121 rows, StartRowI through StartRowI+120, to keep large exports cheap.
        SampleEndRow = Math.Min(EndRowI, StartRowI + 120)
        NonBlankCount = 0
        DateLikeCount = 0

        For RowI = StartRowI To SampleEndRow
            PotentialDateValue = WS.cells(RowI, ColumnNumberI).Value2

            If IsNothing(PotentialDateValue) = True Then GoTo ContinueScan
            If IsDBNull(PotentialDateValue) = True Then GoTo ContinueScan

            CellText = Trim(CStr(PotentialDateValue))
            If Len(CellText) = 0 Then GoTo ContinueScan

            NonBlankCount += 1
            IsDateLike = False

            If IsNumeric(CellText) Then
                SerialDate = 0
                If Double.TryParse(CellText, NumberStyles.Float, CultureInfo.InvariantCulture, SerialDate) Then
                    ' Numbers below 22000 are never counted as dates, so a column of values like
                    ' 12 or 500 does not qualify.
                    If SerialDate >= 22000 Then
                        If TryGetDateFromSerial(SerialDate, ParsedDate) Then IsDateLike = True
                    End If
                End If
            Else
                If TryGetDateFromText(CellText, ParsedDate) Then IsDateLike = True
            End If

            If IsDateLike = True Then
                DateLikeCount += 1
            End If
ContinueScan:
        Next RowI

        ' A column with no non-blank cells in the sample is not a date column.
        If NonBlankCount <= 0 Then Return False
        ' Small samples need at least two date-like cells: 3 of 4 qualifies, 1 of 1 does not.
        If NonBlankCount <= 4 Then Return DateLikeCount >= 2

        ' Otherwise at least half must be date-like. Because / gives a Double, 6 of 12 gives 0.5
        ' and qualifies.
        Return (DateLikeCount / NonBlankCount) >= 0.5
    End Function

    Public Function IsExcelDateHeader(ByVal HeaderText As Object) As Boolean
        ' The match is exact after cleaning and upper-casing, so a header such as "DATE OF ISSUE"
        ' is not a date header.
        Select Case UCase(CleanExcelHeaderText(HeaderText))
            Case "DATE", "EXP DATE", "EXPIRY DATE"
                Return True
            Case Else
                Return False
        End Select
    End Function

    Public Sub PrepareExcelDateColumn(ByVal WS As Object, ByVal StartRow As Object, ByVal EndRow As Object, ByVal ColumnNumber As Object, ByVal HeaderText As Object)
        On Error Resume Next
        Dim StartRowI, EndRowI, ColumnNumberI, RowI, ColumnI As Integer

        If IsExcelDateHeader(HeaderText) = False Then Exit Sub

        StartRowI = Val(StartRow)
        EndRowI = Val(EndRow)
        ColumnNumberI = Val(ColumnNumber)

        If StartRowI <= 0 Or EndRowI < StartRowI Or ColumnNumberI <= 0 Then Exit Sub

        ' One range assignment formats the whole column span at once.
        WS.Range(WS.cells(StartRowI, ColumnNumberI), WS.cells(EndRowI, ColumnNumberI)).NumberFormat = "@"

    End Sub

    Private Function IsExcelIdentifierHeader(ByVal HeaderText As String) As Boolean
        Select Case UCase(CleanExcelHeaderText(HeaderText))
            Case "ITEM NO", "ITEM NO.", "PRODUCT NO", "PRODUCT NO.", "PRODUCT CODE", "ITEM CODE"
                Return True
        End Select

        Return False
    End Function

    Private Function IsExcelRowBlank(ByVal WS As Object, ByVal RowNumber As Integer, ByVal LastColumn As Integer) As Boolean
        Dim ColumnI As Integer
        Dim CellValue As Object

        For ColumnI = 1 To LastColumn
            CellValue = WS.cells(RowNumber, ColumnI).Value2
            ' A cell holding 0 still counts as content, since its text form "0" has length 1.
            If IsNothing(CellValue) = False AndAlso IsDBNull(CellValue) = False AndAlso Len(Trim(CellValue)) > 0 Then
                Return False
            End If
        Next ColumnI

        Return True
    End Function

    Private Function TrimTrailingExcelRows(ByVal WS As Object, ByVal HeaderRow As Integer, ByVal LastRow As Integer, ByVal LastColumn As Integer) As Integer
        Dim LastDataRow As Integer

        LastDataRow = LastRow
        ' Works upward from LastRow and stops at the first non-blank row. It never deletes
        ' HeaderRow or rows above it. With header 1, LastRow 10 and rows 8–10 blank, rows 10, 9
        ' and 8 are deleted and 7 is returned.
        Do While LastDataRow > HeaderRow AndAlso IsExcelRowBlank(WS, LastDataRow, LastColumn)
            ' Deleting from the bottom up leaves the numbers of the rows still to be checked
            ' unchanged.
            WS.Rows(LastDataRow).Delete()
            LastDataRow = LastDataRow - 1
        Loop

        Return LastDataRow
    End Function

End Module
