' Provides two helpers: one splits stored document numbers into a series prefix and a numeric
' counter, and the other normalises a scheme entry typed into a control as two positive quantities
' joined by a plus sign. The splitting routine first maps a document kind to its table, number
' column, date column and billseries type. It then reads the prefix width from billseries, builds
' an optional WHERE filter and runs one UPDATE through pmsRunQuery. Both routines use On Error
' with Resume Next, so a failing statement is skipped instead of being raised to the caller.
Imports pmsClosing
Imports System.Data.OleDb
Imports Microsoft.Vbe.Interop.Forms
Imports Newtonsoft.Json.Linq
Imports System.IO.Compression
Imports Newtonsoft.Json
Imports Microsoft.Office.Interop
Imports System.Drawing.Printing
Imports System.Web.Script.Serialization
Imports System.Security.Cryptography
Imports System.Security.Cryptography.Pkcs
Imports System.Net.Http
Imports System.Net.Http.Headers
Imports System.Reflection
Imports System.Data.Common
Imports PMSWNET.KbModCommonForAll
Imports Microsoft.Office.Interop.Word
Imports PMSWNET.Utility
Imports PMSWNET.pmsCommon
Imports PMSWNET.pmsGST
Imports PMSWNET.pmsRM
Imports PMSWNET.pms
Partial Module pms
    ' Operation of a user-log line (WriteUserlog's EntryMode: 1 new, 2 edit, 3 delete).
    Public Enum AuditLogOpr
        opr_new = 1
        opr_Updated = 2
        opr_Deleted = 3
    End Enum

    ''' <summary>
    ''' Each member selects the table, number column, date column and billseries type used by
    ''' as_breakInvoiceINSeriesAndCSNO. Credit and debit use creditno/creditdate, journal, money
    ''' receipt and voucher use mno/mdate, and the other members keep invno/invdate.
    ''' </summary>
    Enum enmTableTypeForInvoiceBreaking
        BreakInvoice_SALE
        BreakInvoice_TRANSFEROUT
        BreakInvoice_SAMPLE
        BreakInvoice_SALE_CHALLAN
        BreakInvoice_CREDIT
        BreakInvoice_DEBIT
        BreakInvoice_JOURNAL
        BreakInvoice_MONEY_RECIEPT
        BreakInvoice_VOUCHER
        BreakInvoice_QUOTATION

    End Enum
    ''' <summary>
    ''' Returns pmsRunQuery's result for the UPDATE. A date left at #1/1/1001# counts as not given,
    ''' a non-blank invno overrides every other filter, and with no filter at all every row of the
    ''' table is rewritten.
    ''' </summary>
    Function as_breakInvoiceINSeriesAndCSNO(ByVal tblType As enmTableTypeForInvoiceBreaking, Optional ByVal invno As String = "",
                                            Optional ByVal FromDate As Date = #1/1/1001#,
                                            Optional ByVal ToDate As Date = #1/1/1001#, Optional ByVal SeriesName As String = "") As Integer
        On Error GoTo eDesc
5:      Dim tMaxDate As Date = Nothing
        Dim lSql1 As String = String.Empty
10:     Dim lTableName As String = String.Empty
        Dim PrimaryField As String = String.Empty
        Dim DateField As String = String.Empty
        Dim billtype As String = String.Empty

15:     PrimaryField = "invno"
        DateField = "invdate"
        billtype = ""
25:     Select Case tblType
            Case enmTableTypeForInvoiceBreaking.BreakInvoice_SALE
30:             lTableName = "sale"
                billtype = "SALE"
            Case enmTableTypeForInvoiceBreaking.BreakInvoice_TRANSFEROUT
35:             lTableName = "transferout"
                billtype = "TOUT"
            Case enmTableTypeForInvoiceBreaking.BreakInvoice_SAMPLE
40:             lTableName = "sample"
                billtype = "SAMP"
            Case enmTableTypeForInvoiceBreaking.BreakInvoice_SALE_CHALLAN
45:             lTableName = "pack"
                billtype = "PACK"
            Case enmTableTypeForInvoiceBreaking.BreakInvoice_CREDIT
50:             lTableName = "credit"
                billtype = "CDT"
                PrimaryField = "creditno"
                DateField = "creditdate"
            Case enmTableTypeForInvoiceBreaking.BreakInvoice_DEBIT
55:             lTableName = "debit"
                PrimaryField = "creditno"
                DateField = "creditdate"
                billtype = "DBT"
            Case enmTableTypeForInvoiceBreaking.BreakInvoice_JOURNAL
60:             lTableName = "journal"
                PrimaryField = "mno"
                DateField = "mdate"
                billtype = "JRL"
            Case enmTableTypeForInvoiceBreaking.BreakInvoice_MONEY_RECIEPT
65:             lTableName = "[money]"
                PrimaryField = "mno"
                DateField = "mdate"
                billtype = "MRT"
            Case enmTableTypeForInvoiceBreaking.BreakInvoice_VOUCHER
70:             lTableName = "voucher"
                PrimaryField = "mno"
                DateField = "mdate"
                billtype = "VHR"
            Case enmTableTypeForInvoiceBreaking.BreakInvoice_QUOTATION
75:             lTableName = "quotation"
                ' Quotations look up the SALE series, so they share the sale prefix width.
                billtype = "SALE"
        End Select
        Dim SQLMain As String = String.Empty
        SQLMain = "select * from billseries where billtype='" & billtype & "'"
        Dim dtbillseries As New DataTable
        dtbillseries = pmsFillDataTable(SQLMain, "")
        Dim seriessize As Integer = 0
        ' With no billseries row for the type, seriessize stays 0, so the whole number becomes the
        ' counter and seriesname is set to an empty string.
        If dtbillseries.Rows.Count > 0 Then
            seriessize = Val(dtbillseries.Rows(0).Item("seriessize").ToString())
        End If
        dtbillseries.Dispose()
20:     Dim strSQL As String = String.Empty
        strSQL = ""
270:    Dim TransDateValue1 As Integer
        Dim TransDateValue2 As Integer
280:    If Format(FromDate, "dd/MM/yyyy") <> "01/01/1001" Then
            TransDateValue1 = 1
        End If
285:    If Format(ToDate, "dd/MM/yyyy") <> "01/01/1001" Then
            TransDateValue2 = 1
        End If
        ' Dates are written as Access-style #MM/dd/yyyy# literals. Giving both dates produces a
        ' BETWEEN, and giving only one produces an open-ended bound on that side.
        If (TransDateValue1 = 1 And TransDateValue2 = 1) Then
            If strSQL = "" Then
                strSQL = " where " & DateField & " between #" & Format(FromDate, "MM/dd/yyyy") & "# and #" & Format(ToDate, "MM/dd/yyyy") & "#"
            Else
                strSQL = strSQL & " and " & DateField & " between #" & Format(FromDate, "MM/dd/yyyy") & "# and #" & Format(ToDate, "MM/dd/yyyy") & "#"
            End If
        ElseIf TransDateValue1 = 1 And TransDateValue2 = 0 Then
            If strSQL = "" Then
                strSQL = " where " & DateField & " >=#" & Format(FromDate, "MM/dd/yyyy") & "#"
            Else
                strSQL = lSql1 & " and " & DateField & " >=#" & Format(FromDate, "MM/dd/yyyy") & "#"
            End If
        ElseIf TransDateValue1 = 0 And TransDateValue2 = 1 Then
            If strSQL = "" Then
                strSQL = " where " & DateField & " <=#" & Format(ToDate, "MM/dd/yyyy") & "#"
            Else
                strSQL = strSQL & " and " & DateField & " <=#" & Format(tMaxDate, "MM/dd/yyyy") & "#"
            End If
        Else
            strSQL = ""
        End If
295:    If Trim(SeriesName) <> "" Then
            ' Compares the first seriessize characters of the trimmed number with the trimmed
            ' name, doubling single quotes so the name stays inside the SQL literal.
            If strSQL = "" Then
                strSQL = " WHERE LEFT(ltrim(rtrim(" & PrimaryField & "))," & seriessize & ")='" & Replace(Trim(SeriesName), "'", "''") & "'"
            Else
                strSQL = strSQL & " and LEFT(ltrim(rtrim(" & PrimaryField & "))," & seriessize & ")='" & Replace(Trim(SeriesName), "'", "''") & "'"
            End If
        End If
        If Trim(invno) <> "" Then
            ' Replaces strSQL rather than extending it, so a single document number discards the
            ' date and series conditions.
            strSQL = " where " & PrimaryField & "='" & Replace(invno, "'", "''") & "' "
        End If
        Dim updationfieldname As String = String.Empty
        Dim updationfieldname1 As String = String.Empty
        ' Example with seriessize 3 and number "ABC00125": Mid from position 4 gives "00125", Val
        ' makes it 125, Str gives " 125" and the trims store "125" in csno, while the seriesname
        ' expression stores "ABC".
        updationfieldname = "csno= LTrim(RTrim(Str(Val(Mid(" & PrimaryField & "," & seriessize + 1 & ", Len(" & PrimaryField & "))))))"
        If seriessize > 0 Then
            updationfieldname1 = ",seriesname=LTrim(RTrim(Left(" & PrimaryField & ", " & seriessize & ")))"
        Else
            updationfieldname1 = ",seriesname=''"
        End If
        SQLMain = "Update " & lTableName & " set " & updationfieldname & " " & updationfieldname1 & " " & strSQL
        ' If the query throws, the error handler resumes after this line, and the function returns
        ' 0.
        Dim ir As Integer = pmsRunQuery(SQLMain)
        as_breakInvoiceINSeriesAndCSNO = ir
        Exit Function
eDesc:
        Resume Next
    End Function
    ''' <summary>
    ''' target is late-bound and must expose a Text property, which is rewritten in place. The
    ''' function never assigns its own return value, so it returns Nothing.
    ''' </summary>
    Public Function SchemeCheck(ByRef target) As Object
        On Error GoTo eDesc
5:      Dim lStr As String
        Dim pos As Integer
        Dim l As Integer
        Dim SchemeStr As String = String.Empty
        Dim ScheQty1 As Integer
        Dim ScheQty2 As Integer
        Dim NewValue = target
15:     ScheQty2 = 0
        ScheQty1 = 0
20:     SchemeStr = target.Text

25:     If SchemeStr = "" Then Exit Function
        ' pos marks the first plus sign. The text before it becomes ScheQty2 and the text after it
        ' becomes ScheQty1, each read with Val, so "10 + 2" is normalised to "10+2".
        pos = InStr(SchemeStr, "+")
30:     l = SchemeStr.Trim.Length
        ' Without a plus sign, pos is 0 and Mid receives a negative length and throws. Resume Next
        ' skips this line, so ScheQty2 stays 0 and the text is cleared below.
        ScheQty2 = Val(Mid(SchemeStr, 1, pos - 1))
35:     ScheQty1 = Val(Mid(SchemeStr, pos + 1, l))

40:     If ScheQty2 > 0 And ScheQty1 > 0 Then
45:         target.Text = ScheQty2.ToString.Trim + "+" + ScheQty1.ToString.Trim
        Else
            ' A zero, negative or non-numeric quantity on either side clears the control's text.
            target.Text = ""
        End If
50:     l = 0
        pos = 0
        lStr = Nothing
        ScheQty1 = 0
        ScheQty2 = 0
        NewValue = Nothing

55:     Exit Function
eDesc:
        Resume Next
    End Function
End Module
