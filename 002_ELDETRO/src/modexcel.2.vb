' Prepares values and labels for spreadsheet export. It maps short column headers to readable
' labels and sets a Crystal report's title text. Most of the code stops date values from being
' turned back into date serials by writing them as apostrophe-prefixed text. Whether a value is a
' date is decided in several ways: strict day-first text parsing, a cell's number format, the
' grid's column or field type, and the header name checked through IsExcelDateHeader.
Imports System.Globalization
Imports System.Runtime.InteropServices
Imports ADODB

Partial Module modexcel

    ''' <summary>
    ''' Matches the cleaned header in upper case, so "sale amt" becomes "Sale Amount". Unknown
    ''' headers come back as the cleaned text, not the raw value. Several codes share one label,
    ''' such as "ITEM NO." and "ITEM CODE" both giving "Item Code".
    ''' </summary>
    Public Function GetCustomerExcelHeader(ByVal RawHeader As Object) As String
        On Error Resume Next
        Dim HeaderText As String = CleanExcelHeaderText(RawHeader)
        Select Case UCase(HeaderText)
            Case "DATE" : Return "Date"
            Case "CASH SALE" : Return "Cash Sale"
            Case "CREDIT SALE" : Return "Credit Sale"
            Case "TOTAL SALE" : Return "Total Sale"
            Case "SALE AMT" : Return "Sale Amount"
            Case "BACK COLL" : Return "Back Collection"
            Case "CREDIT NOTE" : Return "Credit Note"
            Case "PURCHASE" : Return "Purchase"
            Case "DEBIT NOTE" : Return "Debit Note"
            Case "COLLECTION" : Return "Collection"
            Case "EXPENSE" : Return "Expense"
            Case "CASH CLOSING" : Return "Cash Closing"
            Case "CASH TO BANK" : Return "Cash to Bank"
            Case "CASH AMT" : Return "Cash Amount"
            Case "CHQ AMT" : Return "Cheque Amount"
            Case "CARD AMT" : Return "Card Amount"
            Case "ECS AMT" : Return "ECS Amount"
            Case "DRAFT AMT" : Return "Draft Amount"
            Case "WALLET AMT" : Return "Wallet Amount"
            Case "UPI AMT" : Return "UPI Amount"
            Case "INV NO" : Return "Invoice Number"
            Case "ITEM NO", "ITEM NO." : Return "Item Code"
            Case "PRODUCT NO", "PRODUCT NO." : Return "Product Code"
            Case "PRODUCT CODE" : Return "Product Code"
            Case "ITEM CODE" : Return "Item Code"
            Case "PARTY / PRODUCT" : Return "Party / Product"
            Case "BATCH NAME" : Return "Batch Name"
            Case "IN QTY" : Return "In Quantity"
            Case "IN FREE" : Return "In Free"
            Case "IN RPL" : Return "In Replacement"
            Case "IN TOTAL" : Return "In Total"
            Case "OUT QTY" : Return "Out Quantity"
            Case "OUT FREE" : Return "Out Free"
            Case "OUT RPL" : Return "Out Replacement"
            Case "OUT TOTAL" : Return "Out Total"
            Case "RATE" : Return "Rate"
            Case "PUR RATE" : Return "Purchase Rate"
            Case "SALE RATE" : Return "Sale Rate"
            Case "INST RATE" : Return "Institution Rate"
            Case "NET RATE" : Return "Net Rate"
            Case "TRADE RATE" : Return "Trade Rate"
            Case "PUR EVAL" : Return "Purchase Value"
            Case "SALE EVAL" : Return "Sale Value"
            Case "INST EVAL" : Return "Institution Value"
            Case "NET EVAL" : Return "Net Value"
            Case "TRADE EVAL" : Return "Trade Value"
            Case "MRP EVAL" : Return "MRP Value"
            Case "QTY IN CASE" : Return "Quantity per Case"
            Case "EXP DATE" : Return "Expiry Date"
            Case "PUR TAX" : Return "Purchase Tax"
            Case "SALE TAX" : Return "Sale Tax"
            Case "BALANCE" : Return "Balance"
            Case "AMT" : Return "Amount"
            Case "REMARKS" : Return "Remarks"
            Case "GODOWN" : Return "Godown"
            Case "B_T_PRINT" : Return "BT Print"
            Case "PROD DETAIL" : Return "Product Details"
            Case "PRODUCT NAME" : Return "Product Name"
            Case "COMPANY" : Return "Company"
            Case Else : Return HeaderText
        End Select
    End Function

    ''' <summary>
    ''' Writes the standard display title into the named text object, which defaults to "Text6".
    ''' Errors are resumed, so if the object is missing the report's text is left as it was.
    ''' </summary>
    Public Sub ApplyCrystalExportHeader(ByVal rpt As CrystalDecisions.CrystalReports.Engine.ReportDocument, ByVal RawTitle As Object, Optional ByVal TextObjectName As String = "Text6")
        On Error Resume Next
        Dim txtHead As CrystalDecisions.CrystalReports.Engine.TextObject
        txtHead = rpt.ReportDefinition.ReportObjects(TextObjectName)
        txtHead.Text = GetStandardExcelDisplayTitle(RawTitle, Nothing)
    End Sub

    Public Sub NormalizeExcelDataColumn(ByVal WS As Object, ByVal StartRow As Object, ByVal EndRow As Object, ByVal ColumnNumber As Object)
        On Error Resume Next
        ' Val turns non-numeric arguments into 0, and the guard below then rejects them.
        Dim FirstRow As Integer = Val(StartRow)
        Dim LastRow As Integer = Val(EndRow)
        Dim ColNo As Integer = Val(ColumnNumber)
        Dim Row As Integer
        Dim CellValue As Object
        Dim DateText As String
        Dim HasDateText As Boolean

        If FirstRow <= 0 Or LastRow < FirstRow Or ColNo <= 0 Then Exit Sub

        ' Works in place on a late-bound worksheet, one cell at a time in a single column, from
        ' FirstRow to LastRow inclusive.
        For Row = FirstRow To LastRow
            With WS.cells(Row, ColNo)
                CellValue = .Value2
                If IsNothing(CellValue) OrElse IsDBNull(CellValue) Then Continue For

                DateText = String.Empty
                ' Value2 gives real dates as plain serial numbers, which the strict check rejects
                ' as numeric. The fallback below then uses the displayed .Text when the cell's
                ' format looks like a date.
                HasDateText = TryGetStrictExcelDateText(CellValue, DateText)
                If Not HasDateText AndAlso IsExcelDateNumberFormat(.NumberFormat) Then
                    DateText = .Text
                    HasDateText = Len(Trim(DateText)) > 0
                End If

                If HasDateText Then
                    ' The format is set to text before the value is written, and the leading
                    ' apostrophe is added. Without both, Excel would parse "05/03/2024" back into
                    ' a date serial.
                    .NumberFormat = "@"
                    .Value = "'" & DateText
                End If
            End With
        Next
    End Sub

    ''' <summary>
    ''' Succeeds for DateTime values, which are converted with VB's implicit string conversion. Text
    ''' succeeds only if it exactly matches one of the day-first formats below. The returned text is
    ''' the trimmed input without its leading apostrophe, so "'5-3-24" gives "5-3-24".
    ''' </summary>
    Public Function TryGetStrictExcelDateText(ByVal cellValue As Object, ByRef dateText As String) As Boolean
        On Error Resume Next
        dateText = String.Empty
        If IsNothing(cellValue) OrElse IsDBNull(cellValue) Then Return False

        Dim ci As CultureInfo = CultureInfo.GetCultureInfo("en-GB")
        Dim parsedDate As DateTime
        If TypeOf cellValue Is DateTime Then
            dateText = cellValue
            Return True
        End If

        ' Stripping a leading apostrophe lets text that is already protected be recognised again.
        ' Purely numeric text such as "45000" is rejected, so serial numbers are never taken as
        ' date text here.
        Dim rawText As String = Trim(cellValue).TrimStart("'"c)
        If Len(rawText) = 0 OrElse IsNumeric(rawText) Then Return False

        Dim formats As String() = {
            "dd/MM/yyyy", "dd-MM-yyyy", "dd/MM/yy", "dd-MM-yy",
            "d/M/yyyy", "d-M-yyyy", "d/M/yy", "d-M-yy",
            "dd/MM/yyyy HH:mm", "dd-MM-yyyy HH:mm", "dd/MM/yyyy HH:mm:ss", "dd-MM-yyyy HH:mm:ss"
        }

        ' Year-first text such as "2024-03-05" matches none of these formats and fails.
        ' "05/03/2024 10:30" matches "dd/MM/yyyy HH:mm", and the text is kept exactly as given.
        If DateTime.TryParseExact(rawText, formats, ci, DateTimeStyles.None, parsedDate) Then
            dateText = rawText
            Return True
        End If

        Return False
    End Function

    ''' <summary>
    ''' Null and DBNull values pass through unchanged. Date-looking text comes back prefixed with an
    ''' apostrophe. A number is changed only when the column is known to hold dates, or its header
    ''' looks like a date header.
    ''' </summary>
    Public Function GetExcelExportValue(ByVal sourceValue As Object, Optional ByVal HeaderText As Object = Nothing, Optional ByVal SourceIsDateColumn As Boolean = False) As Object
        On Error Resume Next
        If IsNothing(sourceValue) OrElse IsDBNull(sourceValue) Then Return sourceValue

        Dim DateText As String = String.Empty
        If TryGetStrictExcelDateText(sourceValue, DateText) Then Return "'" & DateText

        If (SourceIsDateColumn OrElse IsExcelDateHeader(HeaderText)) AndAlso IsNumeric(sourceValue) Then
            Dim SerialDate As Double = CDbl(sourceValue)
            Dim DateValue As DateTime
            ' The 20000 to 60000 window covers roughly the mid-1950s to the mid-2060s. Quantities
            ' such as 12 or 150 in a date column therefore stay numbers, while 45000 becomes
            ' "'15/03/2023".
            If SerialDate >= 20000 AndAlso SerialDate <= 60000 AndAlso TryGetExcelSerialDateText(SerialDate, DateValue, DateText) Then
                Return "'" & DateText
            End If
        End If
        Return sourceValue
    End Function

    ''' <summary>
    ''' Reads DataSource by late binding, then looks up the column by HeaderText in a DataTable, a
    ''' DataView's table or an ADO Recordset. columnIndex is only checked for being negative. Any
    ''' case not settled by a typed column falls back to the header test.
    ''' </summary>
    Public Function IsGridDateColumn(ByVal grid As Object, ByVal columnIndex As Integer, Optional ByVal HeaderText As Object = Nothing) As Boolean
        On Error Resume Next
        If IsNothing(grid) OrElse columnIndex < 0 Then Return IsExcelDateHeader(HeaderText)

        Dim dataSource As Object = Nothing
        dataSource = CallByName(grid, "DataSource", CallType.Get)
        If IsNothing(dataSource) Then Return IsExcelDateHeader(HeaderText)

        Dim sourceTable As DataTable = TryCast(dataSource, DataTable)
        If Not IsNothing(sourceTable) Then
            If Not IsNothing(HeaderText) AndAlso sourceTable.Columns.Contains(CStr(HeaderText)) Then
                Return sourceTable.Columns(CStr(HeaderText)).DataType Is GetType(DateTime)
            End If
        End If

        Dim sourceView As DataView = TryCast(dataSource, DataView)
        If Not IsNothing(sourceView) AndAlso Not IsNothing(sourceView.Table) Then
            If Not IsNothing(HeaderText) AndAlso sourceView.Table.Columns.Contains(CStr(HeaderText)) Then
                Return sourceView.Table.Columns(CStr(HeaderText)).DataType Is GetType(DateTime)
            End If
        End If

        Dim dataRecordset As Recordset = TryCast(dataSource, Recordset)
        If Not IsNothing(dataRecordset) Then
            Dim sourceField As Field = Nothing
            ' If the field is missing, Fields raises an error. The error is resumed, so
            ' sourceField stays Nothing and the header test decides.
            If Not IsNothing(HeaderText) Then sourceField = dataRecordset.Fields(CStr(HeaderText))
            If Not IsNothing(sourceField) Then
                Return sourceField.Type = DataTypeEnum.adDate OrElse sourceField.Type = DataTypeEnum.adDBDate OrElse sourceField.Type = DataTypeEnum.adDBTime OrElse sourceField.Type = DataTypeEnum.adDBTimeStamp
            End If
        End If

        Return IsExcelDateHeader(HeaderText)
    End Function

    ''' <summary>
    ''' Checks the column's ValueType first, through a late-bound grid.Columns. If that property is
    ''' missing, the error is resumed, ValueType stays Nothing, and the data-source check runs
    ''' instead.
    ''' </summary>
    Public Function IsDataGridDateColumn(ByVal grid As Object, ByVal columnIndex As Integer, Optional ByVal HeaderText As Object = Nothing) As Boolean
        On Error Resume Next
        If IsNothing(grid) OrElse columnIndex < 0 Then Return IsExcelDateHeader(HeaderText)

        Dim ValueType As Type = CType(grid.Columns(columnIndex).ValueType, Type)
        If Not IsNothing(ValueType) AndAlso ValueType Is GetType(DateTime) Then Return True

        Return IsGridDateColumn(grid, columnIndex, HeaderText)
    End Function

    ''' <summary>
    ''' An explicit date flag takes priority, and only without it is the header name used.
    ''' </summary>
    Private Function ShouldApplyExcelDateProtection(ByVal HeaderText As Object, Optional ByVal SourceIsDateColumn As Boolean = False) As Boolean
        If SourceIsDateColumn Then Return True
        Return IsExcelDateHeader(HeaderText)
    End Function

    ''' <summary>
    ''' A format counts as a date if it contains "dd", "mm" or "yy" after lower-casing, so
    ''' "dd-mmm-yy" qualifies and "0.00" does not. Quotes are removed first, so quoted literal text
    ''' is counted too. A time-only format such as "hh:mm" also qualifies through "mm".
    ''' </summary>
    Private Function IsExcelDateNumberFormat(ByVal numberFormat As String) As Boolean
        Dim formatText As String = LCase(numberFormat).Replace("""", String.Empty)
        If formatText.Contains("dd") OrElse formatText.Contains("mm") OrElse formatText.Contains("yy") Then Return True
        Return False
    End Function

    Private Function TryGetExcelSerialDateText(ByVal serialDate As Double, ByRef dateValue As DateTime, ByRef dateText As String) As Boolean
        On Error Resume Next
        ' FromOADate throws for serials outside its supported range. The error is resumed, checked
        ' here, and reported as False.
        dateValue = DateTime.FromOADate(serialDate)
        If Err.Number <> 0 Then
            Err.Clear()
            Return False
        End If

        ' Always formats as "dd/MM/yyyy" in en-GB, so the result matches the day-first text
        ' accepted by the strict parser.
        dateText = dateValue.ToString("dd/MM/yyyy", CultureInfo.GetCultureInfo("en-GB"))
        Return True
    End Function

End Module
