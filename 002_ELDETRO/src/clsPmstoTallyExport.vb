' Helpers here prepare and check invoice data for e-way bills: a map from full unit names to GST
' unit codes, text and JSON normalisers, digit and GSTIN shape checks, a safe DataTable sum, and a
' validator that gathers every problem into one message. fnLoadUnitDictionary must run before
' EWayUnitCode, otherwise every unit resolves to "". CaptureEWayTaxError turns a failed tax query
' and its exception into a readable summary and a detail line, stored in Shared fields that
' ResetEWayTaxErrorContext clears. Because those fields are Shared, all instances see and
' overwrite the same last error.
Imports ELDETRO.clsPmsToTallyExport
Imports System
Imports System.Collections.Generic
Imports System.Runtime.InteropServices
Imports Microsoft.Office.Interop
Imports Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Compatibility
Imports System.Windows.Forms
Imports System.Drawing
Imports System.Data
Imports System.IO
Imports pmsCommonNet4v2.pmsCommon
Imports PmsGuidSourceNet4v2.pmsGuidSource
Imports ADODB
Imports Newtonsoft.Json
Imports System.Data.SqlClient
Partial Public Class clsPmsToTallyExport
    Dim objErrt As New TempForTrial
    Dim gsthsn As New DataSet
#Region "load unit dictionary"
    Dim json As String
    ''' <summary>
    ''' Keys are upper-case full unit names and values are the GST unit codes. It stays Nothing
    ''' until fnLoadUnitDictionary is called.
    ''' </summary>
    Dim dis As Dictionary(Of String, String)
    ''' <summary>
    ''' These Shared fields hold the last tax error written by CaptureEWayTaxError, so the last
    ''' writer wins across all instances.
    ''' </summary>
    Public Shared LastEWayTaxErrorMessage As String = ""
    Public Shared LastEWayTaxErrorDetail As String = ""
    Public Shared LastEWayTaxErrorTable As String = ""
    Public Shared LastEWayTaxErrorField As String = ""
    Public Shared LastEWayTaxErrorSql As String = ""
    Public LastEWayValidationWarning As String = ""

    ''' <summary>
    ''' A new dictionary is built on each call, so calling it again never fails on duplicate Add.
    ''' Keys are upper-case to match the normalisation in EWayUnitCode. It always returns 1.
    ''' </summary>
    Function fnLoadUnitDictionary()
        dis = New Dictionary(Of String, String)

        dis.Add("BAGS", "BAG")
        dis.Add("BALE", "BAL")
        dis.Add("BUNDLES", "BDL")
        dis.Add("BUCKLES", "BKL")
        dis.Add("BILLION OF UNITS", "BOU")
        dis.Add("BOX", "BOX")
        dis.Add("BOTTLES", "BTL")
        dis.Add("BUNCHES", "BUN")
        dis.Add("CANS", "CAN")
        dis.Add("CUBIC METERS", "CBM")
        dis.Add("CUBIC CENTIMETERS", "CCM")
        dis.Add("CENTIMETERS", "CMS")
        dis.Add("CARTONS", "CTN")
        dis.Add("DOZENS", "DOZ")
        dis.Add("DRUMS", "DRM")
        dis.Add("GREAT GROSS", "GGK")
        dis.Add("GRAMMES", "GMS")
        dis.Add("GROSS", "GRS")
        dis.Add("GROSS YARDS", "GYD")
        dis.Add("KILOGRAMS", "KGS")
        dis.Add("KILOLITRE", "KLR")
        dis.Add("KILOMETRE", "KME")
        dis.Add("LITRES", "LTR")
        dis.Add("MILILITRE", "MLT")
        dis.Add("METERS", "MTR")
        dis.Add("METRIC TON", "MTS")
        dis.Add("NUMBERS", "NOS")
        dis.Add("OTHERS", "OTH")
        dis.Add("PACKS", "PAC")
        dis.Add("PIECES", "PCS")
        dis.Add("PAIRS", "PRS")
        dis.Add("QUINTAL", "QTL")
        dis.Add("ROLLS", "ROL")
        dis.Add("SETS", "SET")
        dis.Add("SQUARE FEET", "SQF")
        dis.Add("SQUARE METERS", "SQM")
        dis.Add("SQUARE YARDS", "SQY")
        dis.Add("TABLETS", "TBS")
        dis.Add("TEN GROSS", "TGM")
        dis.Add("THOUSANDS", "THD")
        dis.Add("TONNES", "TON")
        dis.Add("TUBES", "TUB")
        dis.Add("US GALLONS", "UGS")
        dis.Add("UNITS", "UNT")
        dis.Add("YARDS", "YDS")
        Return 1
    End Function
#End Region

    Private Function EWayJsonText(value As Object) As String
        ' JsonConvert.ToString returns a quoted and escaped JSON string literal, so " ABC "
        ' becomes "ABC" with its quotes included. Nothing and DBNull give an empty quoted string.
        If value Is Nothing OrElse IsDBNull(value) Then Return JsonConvert.ToString("")
        Return JsonConvert.ToString(value.ToString().Trim())
    End Function

    Private Function EWayRowText(row As DataRow, columnName As String) As String
        ' A missing row or column returns "" instead of throwing, so the validator treats an
        ' absent column the same as a blank value.
        If row Is Nothing OrElse Not row.Table.Columns.Contains(columnName) Then Return ""
        If IsDBNull(row(columnName)) Then Return ""
        Return row(columnName).ToString().Trim()
    End Function

    Private Function EWayUnitCode(unitName As Object) As String
        If unitName Is Nothing OrElse IsDBNull(unitName) Then Return ""
        ' For example, " Pieces" becomes "PIECES" and maps to "PCS". An unknown name or an
        ' unloaded dictionary gives "", which the validator reports as a missing GST unit mapping.
        Dim key = unitName.ToString().Trim().ToUpper()
        If dis IsNot Nothing AndAlso dis.ContainsKey(key) Then Return dis(key)
        Return ""
    End Function

    ''' <summary>
    ''' The trimmed value must have exactly the given length and contain only characters that
    ''' Char.IsDigit accepts. Char.IsDigit also accepts non-ASCII decimal digits.
    ''' </summary>
    Private Function IsEWayDigits(value As String, length As Integer) As Boolean
        If value Is Nothing Then Return False
        value = value.Trim()
        If value.Length <> length Then Return False
        For Each ch As Char In value
            If Not Char.IsDigit(ch) Then Return False
        Next
        Return True
    End Function

    Private Function IsEWayAlphaNumeric(value As String) As Boolean
        If value Is Nothing OrElse value.Trim() = "" Then Return False
        For Each ch As Char In value.Trim()
            If Not Char.IsLetterOrDigit(ch) Then Return False
        Next
        Return True
    End Function

    Private Function IsEWayGstin(value As String) As Boolean
        ' Only the shape is checked: 15 letters or digits after trimming and upper-casing. There
        ' is no checksum or position pattern.
        value = If(value, "").Trim().ToUpper()
        Return value.Length = 15 AndAlso IsEWayAlphaNumeric(value)
    End Function

    ''' <summary>
    ''' The fallback is used only when the primary value is blank. An invalid non-blank primary does
    ''' not fall through to it: with a primary of "ABC" and a valid fallback, the result is "".
    ''' </summary>
    Private Function EWayTransporterId(value As Object, Optional fallbackValue As Object = Nothing) As String
        Dim transporterId = If(value IsNot Nothing AndAlso Not IsDBNull(value), value.ToString().Trim().ToUpper(), "")
        If transporterId = "" AndAlso fallbackValue IsNot Nothing AndAlso Not IsDBNull(fallbackValue) Then transporterId = fallbackValue.ToString().Trim().ToUpper()
        If IsEWayGstin(transporterId) Then Return transporterId
        Return ""
    End Function

    ''' <summary>
    ''' Compute evaluates an aggregate such as "Sum(amt)" over the rows that match the filter. An
    ''' empty table, a DBNull result when no rows match, or any exception all return 0, so a bad
    ''' expression cannot be told apart from a zero total.
    ''' </summary>
    Private Function EWaySum(dt As DataTable, expression As String, filter As String) As Decimal
        If dt Is Nothing OrElse dt.Rows.Count = 0 Then Return 0D
        Try
            Dim result As Object = dt.Compute(expression, filter)
            If result Is Nothing OrElse IsDBNull(result) Then Return 0D
            Return Convert.ToDecimal(result)
        Catch
            Return 0D
        End Try
    End Function

    Private Shared Sub ResetEWayTaxErrorContext()
        LastEWayTaxErrorMessage = ""
        LastEWayTaxErrorDetail = ""
        LastEWayTaxErrorTable = ""
        LastEWayTaxErrorField = ""
        LastEWayTaxErrorSql = ""
    End Sub

    ''' <summary>
    ''' Returns the trimmed text between the first two single quotes, or "" if there are fewer than
    ''' two. For example, "Duplicate output alias 'CGST'." gives "CGST".
    ''' </summary>
    Private Shared Function EWayQuotedValue(source As String) As String
        If String.IsNullOrEmpty(source) Then Return ""
        Dim firstQuote As Integer = source.IndexOf("'"c)
        If firstQuote < 0 Then Return ""
        Dim secondQuote As Integer = source.IndexOf("'"c, firstQuote + 1)
        If secondQuote <= firstQuote Then Return ""
        Return source.Substring(firstQuote + 1, secondQuote - firstQuote - 1).Trim()
    End Function

    ''' <summary>
    ''' Gives a best-effort table name taken from the SQL text after the first " from ". For
    ''' example, "select x from [TaxMaster] where id=1" yields "[TaxMaster]", which becomes
    ''' "TaxMaster".
    ''' </summary>
    Private Shared Function EWaySqlTableName(sql As String) As String
        If String.IsNullOrWhiteSpace(sql) Then Return ""
        ' Line breaks become spaces so that a FROM at the start or end of a line still matches "
        ' from " with spaces on both sides.
        Dim compactSql As String = sql.Replace(vbCr, " ").Replace(vbLf, " ")
        Dim fromIndex As Integer = compactSql.IndexOf(" from ", StringComparison.OrdinalIgnoreCase)
        If fromIndex < 0 Then Return ""
        Dim tableName As String = compactSql.Substring(fromIndex + 6).Trim()
        ' A leading parenthesis is dropped so that "from (Tax) ..." still yields a name.
        If tableName.StartsWith("(") Then tableName = tableName.Substring(1).Trim()
        Dim terminators As String() = {" where ", " group by ", " order by ", " inner join ", " left join ", " right join ", " join ", ")"}
        Dim firstTerminator As Integer = tableName.Length
        ' The earliest terminator found wins. If none is found, the rest of the text is kept.
        For Each terminator As Object In terminators
            Dim terminatorIndex As Integer = tableName.IndexOf(terminator, StringComparison.OrdinalIgnoreCase)
            If terminatorIndex >= 0 AndAlso terminatorIndex < firstTerminator Then firstTerminator = terminatorIndex
        Next
        tableName = tableName.Substring(0, firstTerminator).Trim()
        Return tableName.Trim("["c, "]"c)
    End Function

    ''' <summary>
    ''' The exception message is matched against known phrases in order, and the first match sets
    ''' the issue text and possibly the field name. An unmatched message is kept as the issue
    ''' unchanged.
    ''' </summary>
    Private Shared Sub CaptureEWayTaxError(sql As String, ex As Exception)
        Dim rawMessage As String = If(ex Is Nothing, "", ex.Message.Trim())
        Dim tableName As String = EWaySqlTableName(sql)
        Dim fieldName As String = ""
        Dim issue As String = rawMessage
        LastEWayTaxErrorSql = sql

        If rawMessage.IndexOf("Duplicate output alias", StringComparison.OrdinalIgnoreCase) >= 0 Then
            fieldName = EWayQuotedValue(rawMessage)
            issue = "Duplicate tax alias found."
        ElseIf rawMessage.IndexOf("is not a valid path", StringComparison.OrdinalIgnoreCase) >= 0 Then
            issue = "Linked tax database path is invalid."
        ElseIf rawMessage.IndexOf("cannot find the input table or query", StringComparison.OrdinalIgnoreCase) >= 0 Then
            Dim quotedTable As String = EWayQuotedValue(rawMessage)
            ' A table name quoted in the message replaces the one parsed from the SQL.
            If quotedTable <> "" Then tableName = quotedTable
            issue = "Tax table was not found."
        ElseIf rawMessage.IndexOf("does not recognize", StringComparison.OrdinalIgnoreCase) >= 0 _
                AndAlso rawMessage.IndexOf("valid field name or expression", StringComparison.OrdinalIgnoreCase) >= 0 Then
            fieldName = EWayQuotedValue(rawMessage)
            issue = "Tax field name is invalid."
        ElseIf rawMessage.IndexOf("No value given for one or more required parameters", StringComparison.OrdinalIgnoreCase) >= 0 Then
            issue = "Required tax field is missing."
        End If

        LastEWayTaxErrorTable = tableName
        LastEWayTaxErrorField = fieldName

        ' The short form is joined with CRLF for display. The detail form is joined with "; " and
        ' includes the exception type, the raw message and the SQL.
        Dim shortParts As New List(Of String)
        shortParts.Add("E-Way verification could not be completed because a tax setup issue was found.")
        If tableName <> "" Then shortParts.Add("Table: " & tableName)
        If fieldName <> "" Then shortParts.Add("Field: " & fieldName)
        shortParts.Add("Issue: " & issue)
        LastEWayTaxErrorMessage = String.Join(vbCrLf, shortParts.ToArray())

        Dim detailParts As New List(Of String)
        detailParts.Add("Type=" & If(ex Is Nothing, "", ex.[GetType]().Name))
        detailParts.Add("Table=" & tableName)
        If fieldName <> "" Then detailParts.Add("Field=" & fieldName)
        detailParts.Add("Issue=" & issue)
        detailParts.Add("Message=" & rawMessage)
        If Not String.IsNullOrWhiteSpace(sql) Then detailParts.Add("SQL=" & sql)
        LastEWayTaxErrorDetail = String.Join("; ", detailParts.ToArray())
    End Sub

    ''' <summary>
    ''' Returns "" when every check passes; otherwise it returns all problems found, joined with
    ''' CRLF, instead of stopping at the first one. dtInvD and dtInvTAX are read before any null
    ''' check, so they must not be Nothing.
    ''' </summary>
    Private Function ValidateEWayBillData(dtComp As DataTable, dtInv As DataTable, dtInvD As DataTable, dtInvTAX As DataTable) As String
        Dim msgs As New List(Of String)
        Dim detailsByVoucher As New Dictionary(Of String, List(Of DataRow))(StringComparer.OrdinalIgnoreCase)

        ' Detail rows are grouped by invoice number, ignoring case, so each invoice can look up
        ' its items in one step.
        For Each row As DataRow In dtInvD.Rows
            Dim voucherKey = EWayRowText(row, "invno")
            If Not detailsByVoucher.ContainsKey(voucherKey) Then
                detailsByVoucher(voucherKey) = New List(Of DataRow)()
            End If
            detailsByVoucher(voucherKey).Add(row)
        Next

        Dim taxKeys As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase)
        For Each row As DataRow In dtInvTAX.Rows
            ' Tax rows are keyed as "invno|pno1". A row with both parts blank gives "|" and is
            ' skipped.
            Dim key = EWayRowText(row, "invno") & "|" & EWayRowText(row, "pno1")
            If key <> "|" Then taxKeys.Add(key)
        Next

        ' Only the first company row is checked.
        If dtComp Is Nothing OrElse dtComp.Rows.Count = 0 Then Return "Company details not found."
        Dim comp = dtComp.Rows(0)
        If Not IsEWayGstin(EWayRowText(comp, "bstno")) Then msgs.Add("Company GSTIN is blank/invalid.")
        If Not IsEWayDigits(EWayRowText(comp, "pincode"), 6) Then msgs.Add("Company pincode is blank/invalid.")
        ' Val reads leading digits only, so "AB" gives 0 and fails, while "27X" gives 27 and
        ' passes.
        If Val(EWayRowText(comp, "statecode")) <= 0 Then msgs.Add("Company state code is blank/invalid.")
        If EWayRowText(comp, "address1") = "" Then msgs.Add("Company address is blank.")
        If EWayRowText(comp, "city") = "" Then msgs.Add("Company city is blank.")

        For Each row As DataRow In dtInv.Rows
            Dim voucher = EWayRowText(row, "invno")
            If voucher = "" Then msgs.Add("Document number is blank.")
            If Not IsDate(row("invdate")) Then msgs.Add(voucher & ": Document date is blank/invalid.")
            If Not IsEWayGstin(EWayRowText(row, "bstno")) Then msgs.Add(voucher & ": Party GSTIN is blank/invalid.")
            If Not IsEWayDigits(EWayRowText(row, "pincode"), 6) Then msgs.Add(voucher & ": Party pincode is blank/invalid.")
            If Val(EWayRowText(row, "statecode")) <= 0 Then msgs.Add(voucher & ": Party state code is blank/invalid.")
            If Val(EWayRowText(row, "gross")) <= 0 Then msgs.Add(voucher & ": Total invoice value is invalid.")
            ' Only modes 1 to 4 are accepted. Values such as 0, 5 or non-numeric text fail.
            If Val(EWayRowText(row, "TransModeNo")) < 1 OrElse Val(EWayRowText(row, "TransModeNo")) > 4 Then msgs.Add(voucher & ": Transport mode must be Road/Rail/Air/Ship.")
            If Val(EWayRowText(row, "PartyDistanceInKM")) <= 0 Then msgs.Add(voucher & ": Distance in KM is blank/invalid.")

            ' The date is checked only when filled in. It must parse and must not be later than
            ' today.
            If EWayRowText(row, "lrdate") <> "" Then
                If Not IsDate(row("lrdate")) Then
                    msgs.Add(voucher & ": Trans Doc Date is invalid.")
                ElseIf CDate(row("lrdate")).Date > Date.Today Then
                    msgs.Add(voucher & ": Trans Doc Date cannot be future date.")
                End If
            End If

            Dim transDocNo = EWayRowText(row, "lrno")
            Dim hasTransDocNo = transDocNo <> ""
            Dim hasTransDocDate = EWayRowText(row, "lrdate") <> ""
            ' An LR number and LR date must both be present or both be blank. Either one alone is
            ' reported.
            If Not hasTransDocNo AndAlso hasTransDocDate Then
                msgs.Add(voucher & ": Trans Doc Date should be blank when LR No is not entered.")
            ElseIf hasTransDocNo AndAlso Not hasTransDocDate Then
                msgs.Add(voucher & ": LR No entered but LR Date is blank.")
            End If

            Dim items As List(Of DataRow) = Nothing
            ' An invoice with no detail rows is reported once, and then the item loop runs over an
            ' empty list.
            detailsByVoucher.TryGetValue(voucher, items)
            If items Is Nothing OrElse items.Count = 0 Then msgs.Add(voucher & ": Item detail not found.")
            If items Is Nothing Then items = New List(Of DataRow)()
            For Each itemRow As DataRow In items
                Dim hsn = EWayRowText(itemRow, "ProdPack")
                If hsn = "" Then
                    msgs.Add(voucher & ": HSN code is blank for " & EWayRowText(itemRow, "pname") & ".")
                ElseIf Not IsEWayDigits(hsn, 4) AndAlso Not IsEWayDigits(hsn, 6) AndAlso Not IsEWayDigits(hsn, 8) Then
                    msgs.Add(voucher & ": HSN code must be 4/6/8 digit numeric for " & EWayRowText(itemRow, "pname") & ".")
                End If

                If Val(EWayRowText(itemRow, "Qty")) <= 0 Then msgs.Add(voucher & ": Quantity must be greater than zero for " & EWayRowText(itemRow, "pname") & ".")
                If EWayUnitCode(itemRow("unitname")) = "" Then msgs.Add(voucher & ": GST unit mapping not found for " & EWayRowText(itemRow, "unitname") & ".")

                ' Each item must have a tax row with the same invoice number and pno1. These are
                ' compared without regard to case through the taxKeys comparer.
                Dim taxKey = voucher & "|" & EWayRowText(itemRow, "pno1")
                If Not taxKeys.Contains(taxKey) Then
                    msgs.Add(voucher & ": Tax detail not found for " & EWayRowText(itemRow, "pname") & ".")
                End If
            Next
        Next

        If msgs.Count = 0 Then Return ""
        Return String.Join(vbCrLf, msgs.ToArray())
    End Function

End Class
