' Writes CSV text and post-processes an exported Excel workbook through late-bound COM calls.
' BeginExcelExportFastMode saves four Excel application settings into the caller's ByRef variables
' and then switches them off; EndExcelExportFastMode must later receive those same values to put
' them back. NormalizeExportedExcelFile opens the file in a hidden Excel instance, adds a header
' and layout to the first worksheet, normalizes each column from row 5 down, then saves and quits.
' On Error Resume Next in the Excel routines lets a failing COM call pass silently and continue.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports ADODB
Imports Microsoft.Vbe.Interop
Imports System.Data.Common
Imports System.Runtime.InteropServices
Imports System.Net.Http

Partial Module modexcel

    ''' <summary>
    ''' When append is True the content is added to the end of the file; otherwise any existing file
    ''' is replaced. Both paths use the system default encoding.
    ''' </summary>
    Private Sub WriteCsvText(ByVal filePath As String, ByVal content As String, ByVal append As Boolean)
        Dim csvEncoding As System.Text.Encoding = System.Text.Encoding.Default

        If append Then
            System.IO.File.AppendAllText(filePath, content, csvEncoding)
            Exit Sub
        End If

        System.IO.File.WriteAllText(filePath, content, csvEncoding)
    End Sub

    ''' <summary>
    ''' The caller must keep the four ByRef values and pass them to EndExcelExportFastMode. If
    ''' excelApp is Nothing they are left unchanged.
    ''' </summary>
    Private Sub BeginExcelExportFastMode(ByVal excelApp As Object, ByRef previousScreenUpdating As Object, ByRef previousDisplayAlerts As Object, ByRef previousEnableEvents As Object, ByRef previousCalculation As Object)
        On Error Resume Next

        If excelApp Is Nothing Then Exit Sub

        previousScreenUpdating = excelApp.ScreenUpdating
        previousDisplayAlerts = excelApp.DisplayAlerts
        previousEnableEvents = excelApp.EnableEvents
        previousCalculation = excelApp.Calculation

        excelApp.ScreenUpdating = False
        excelApp.DisplayAlerts = False
        excelApp.EnableEvents = False
        excelApp.Calculation = -4135
    End Sub

    ''' <summary>
    ''' Settings are restored in reverse order of saving. Any value still Nothing is skipped, so
    ''' nothing is restored if Begin was never run.
    ''' </summary>
    Private Sub EndExcelExportFastMode(ByVal excelApp As Object, ByVal previousScreenUpdating As Object, ByVal previousDisplayAlerts As Object, ByVal previousEnableEvents As Object, ByVal previousCalculation As Object)
        On Error Resume Next

        If excelApp Is Nothing Then Exit Sub
        If Not IsNothing(previousCalculation) Then excelApp.Calculation = previousCalculation
        If Not IsNothing(previousEnableEvents) Then excelApp.EnableEvents = previousEnableEvents
        If Not IsNothing(previousDisplayAlerts) Then excelApp.DisplayAlerts = previousDisplayAlerts
        If Not IsNothing(previousScreenUpdating) Then excelApp.ScreenUpdating = previousScreenUpdating
    End Sub

    Public Sub NormalizeExportedExcelFile(ByVal FilePath As String, ByVal RawTitle As Object)
        On Error Resume Next

        ' An empty path or missing file returns before Excel is started.
        If Len(Trim(FilePath)) = 0 Or System.IO.File.Exists(FilePath) = False Then Exit Sub

        Dim oApp As Object = CreateObject("Excel.Application")
        Dim oBooks As Object
        Dim oWbook As Object
        Dim oSheet As Object
        Dim oRange As Object
        Dim oExtent As Object
        Dim actualColumns As Integer
        Dim actualRows As Integer
        Dim normalizedEndRow As Integer
        Dim normalizedStartRow As Integer
        Dim i As Integer

        oApp.Visible = False
        oApp.DisplayAlerts = False

        oBooks = oApp.Workbooks
        oWbook = oBooks.Open(FilePath)
        oSheet = oWbook.Worksheets.Item(1)
        oSheet.Unprotect()

        RemoveEmptyExportWorksheets(oWbook)

        oRange = oSheet.UsedRange
        actualColumns = oRange.Columns.Count
        actualRows = oRange.Rows.Count
        ' These floors keep later ranges non-empty. For example, a sheet with one used row is
        ' treated as two rows, so the layout covers rows 4 to 4.
        If actualColumns <= 0 Then actualColumns = 1
        If actualRows < 2 Then actualRows = 2

        WriteStandardExcelReportHeader(oSheet, actualColumns, RawTitle, Nothing)
        ApplyStandardExcelLayout(oSheet, actualColumns, 4, actualRows + 2)

        oExtent = oSheet.UsedRange
        ' The end row is recomputed because the header and layout may have changed the used range.
        ' The range's starting row is added, so a range starting at row 3 with 10 rows ends at row
        ' 12.
        normalizedEndRow = oExtent.Row + oExtent.Rows.Count - 1
        If normalizedEndRow < 5 Then normalizedEndRow = 5
        normalizedStartRow = 5

        For i = 1 To actualColumns
            NormalizeExcelDataColumn(oSheet, normalizedStartRow, normalizedEndRow, i)
        Next

        oWbook.Save()
        oWbook.Close(True)
        oApp.Quit()

        ' Releasing the COM references lets the hidden Excel process exit after Quit.
        Marshal.ReleaseComObject(oSheet)
        Marshal.ReleaseComObject(oWbook)
        Marshal.ReleaseComObject(oApp)
    End Sub

End Module
