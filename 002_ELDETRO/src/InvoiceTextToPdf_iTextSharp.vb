' Turns data into printable documents along two paths. A plain-text path reads a file, strips
' terminal escape sequences, centres and wraps each line to a fixed width, and writes the lines as
' an HTML page; ConvertInvoiceTxtToPdf calls these three steps in order. The main path,
' PrintSaleEWayBillPdf, collects distinct document numbers and reads the matching e-way rows,
' company, header, item and tax tables through the shared connection string pms.ADOStrcnn. It then
' builds one HTML page per document, runs a headless browser to print that HTML to PDF, and opens
' the result. Small helpers turn Nothing or DBNull into empty text or zero, and every value is
' HTML-encoded before it enters the markup.
Option Strict Off
Option Explicit On

Module InvoiceTextToPdf_iTextSharp


    ' =========================================================================
    ' STEP 1: Load and Clean Raw Text
    ' =========================================================================
    Public Function LoadCleanText(ByVal filePath As String) As String
        ' The replacements run in a fixed order. The full bracketed pattern must come before the
        ' two-character ESC pattern. Otherwise a sequence such as ESC[1m would lose only ESC and
        ' '[', leaving '1m' in the text. A missing file makes ReadAllText throw, and nothing here
        ' catches it.
        Dim rawText As String = System.IO.File.ReadAllText(filePath)

        ' Remove ANSI/VT100 escape sequences (e.g., ESC[1m, ESC[?25h, ESC[K)
        rawText = System.Text.RegularExpressions.Regex.Replace(rawText, "\x1B\[[0-9;]*[a-zA-Z]", "")

        ' Remove specific control characters like Esc[0m
        rawText = System.Text.RegularExpressions.Regex.Replace(rawText, "\x1B.", "")

        ' Remove stray or garbled tokens like [W0], [W1]
        rawText = System.Text.RegularExpressions.Regex.Replace(rawText, "\bW[01]\b", "", System.Text.RegularExpressions.RegexOptions.IgnoreCase)

        ' The W0/W1 pattern is bounded by \b and ignores case. In '[W0]' only W0 goes, leaving
        ' '[]', and w1 also matches. A longer word such as XW0 is kept because there is no word
        ' boundary between X and W.
        Return rawText
    End Function

    ' =========================================================================
    ' STEP 2: Format Lines and Handle Wrapping
    ' =========================================================================
    Public Function FormatLines(ByVal text As String, Optional ByVal maxWidth As Integer = 100) As List(Of String)
        Dim result As New List(Of String)()
        ' Splitting on LF alone leaves a trailing CR on lines from CRLF text. The later Trim()
        ' removes that CR.
        Dim lines As String() = text.Split(New Char() {vbLf})

        For Each line In lines
            ' Clean pipe-like boundaries and trim
            Dim cleaned As String = System.Text.RegularExpressions.Regex.Replace(line, "\s*!+\s*", " | ")
            ' The previous substitution turned each run of '!' and the spaces around it into ' |
            ' '. This pass collapses only directly adjacent pipes, so '||' becomes '|', while
            ' pipes separated by spaces remain.
            cleaned = System.Text.RegularExpressions.Regex.Replace(cleaned, "\|+", "|")
            ' Trim('|') runs before the whitespace trim, so it strips only pipes at the very ends.
            ' For '! Total !', the substitution gives ' | Total | ', and both trims together leave
            ' '| Total |'.
            cleaned = cleaned.Trim("|"c).Trim()

            If cleaned = "" Then
                ' Blank lines are kept as unpadded empty strings, which preserves vertical
                ' spacing. Every non-empty line leaves this loop exactly maxWidth characters long.
                result.Add("")
            Else
                ' LastIndexOf(' ', maxWidth) searches backwards from index maxWidth, so a space
                ' sitting exactly at maxWidth is still a break point. With no space at all, the
                ' text is cut hard at maxWidth. Because cleaned is trimmed before every pass,
                ' index 0 is never a space, so each pass shortens the text.
                While cleaned.Length > maxWidth
                    Dim wrapAt As Integer = cleaned.LastIndexOf(" "c, maxWidth)
                    If wrapAt = -1 Then wrapAt = maxWidth
                    Dim part As String = cleaned.Substring(0, wrapAt).Trim()
                    ' Padding left to (maxWidth + length) \ 2 centres the part. With maxWidth 100
                    ' and a 40-character part, PadLeft(70) adds 30 spaces and PadRight(100) adds
                    ' the other 30. For 41 characters, the left gets 29 and the right 30.
                    result.Add(part.PadLeft((maxWidth + part.Length) \ 2).PadRight(maxWidth))
                    cleaned = cleaned.Substring(wrapAt).Trim()
                End While
                result.Add(cleaned.PadLeft((maxWidth + cleaned.Length) \ 2).PadRight(maxWidth))
            End If
        Next

        Return result
    End Function


    ' =========================================================================
    ' STEP 3: Render lines to an HTML document
    ' =========================================================================
    Public Sub RenderToPdf(ByVal lines As List(Of String), ByVal outputPath As String)
        Dim html As New System.Text.StringBuilder()
        ' white-space:pre-wrap keeps the padding spaces from FormatLines and the line breaks from
        ' AppendLine. Together with a monospace font, this preserves the centred layout.
        html.AppendLine("<html><head><meta charset='utf-8'><style>body{font-family:Consolas,monospace;font-size:12px;white-space:pre-wrap;margin:24px;}</style></head><body>")
        For Each line In lines
            ' Lines made only of three whitespace-separated integers, such as '1 0 1' or '12 3
            ' 45', are dropped. The regex also covers the literal '1 0 1' test. Trim is needed
            ' because FormatLines pads every line.
            If line.Trim() = "1 0 1" OrElse System.Text.RegularExpressions.Regex.IsMatch(line.Trim(), "^\d+\s+\d+\s+\d+$") Then
                Continue For
            End If
            ' Encoding makes characters such as < and & in the text show literally instead of
            ' being read as markup.
            html.AppendLine(System.Net.WebUtility.HtmlEncode(line))
        Next
        html.AppendLine("</body></html>")
        ' What is written here is HTML markup in UTF-8, saved to outputPath whatever its
        ' extension.
        System.IO.File.WriteAllText(outputPath, html.ToString(), System.Text.Encoding.UTF8)
    End Sub

    ' =========================================================================
    ' Master Wrapper Function
    ' =========================================================================
    Public Sub ConvertInvoiceTxtToPdf(ByVal inputTxtPath As String, ByVal outputPdfPath As String)
        ' Step 1: Load clean text
        Dim cleanText As Object = LoadCleanText(inputTxtPath)

        ' Step 2: Format and wrap lines
        Dim cleanedLines As Object = FormatLines(cleanText)

        ' Step 3: Render to HTML
        RenderToPdf(cleanedLines, outputPdfPath)
    End Sub

    ''' <summary>
    ''' Matching ignores case and surrounding spaces. Any other value, including an empty string,
    ''' falls back to the sale table, while Nothing throws on Trim.
    ''' </summary>
    Private Function EWayPrintTableName(ByVal invType As String) As String
        Select Case invType.Trim().ToUpperInvariant()
            Case "SALE"
                Return "SaleEWayBill"
            Case "CREDIT NOTE"
                Return "CreditEWayBill"
            Case "DEBIT NOTE"
                Return "DebitEWayBill"
            Case Else
                Return "SaleEWayBill"
        End Select
    End Function

    ''' <summary>
    ''' Only 'SALE' maps to invno. Every other value maps to creditno, including unrecognised ones
    ''' that EWayPrintTableName sends to the sale table.
    ''' </summary>
    Private Function EWayPrintKeyField(ByVal invType As String) As String
        If invType.Trim().ToUpperInvariant() = "SALE" Then
            Return "invno"
        End If
        Return "creditno"
    End Function

    Private Function EWayPrintText(ByVal value As Object) As String
        ' Both Nothing and DBNull become '', so callers can concatenate the result or compare it
        ' with '' without further checks.
        If value Is Nothing OrElse IsDBNull(value) Then Return ""
        Return value.ToString().Trim()
    End Function

    Private Function EWayPrintDecimal(ByVal value As Object) As Decimal
        If value Is Nothing OrElse IsDBNull(value) Then Return 0D
        Dim amt As Decimal
        ' If parsing fails, TryParse leaves amt at zero, so unparseable text also gives 0. Parsing
        ' follows the current culture's number format.
        Decimal.TryParse(value.ToString(), amt)
        Return amt
    End Function

    Private Function EWayModeText(ByVal value As String) As String
        ' Codes 1 to 4 become mode names. Any other value, including an empty one, is returned
        ' trimmed as it stands.
        Select Case value.Trim()
            Case "1"
                Return "Road"
            Case "2"
                Return "Rail"
            Case "3"
                Return "Air"
            Case "4"
                Return "Ship"
            Case Else
                Return value.Trim()
        End Select
    End Function

    Private Function EWayHtml(ByVal value As String) As String
        Return System.Net.WebUtility.HtmlEncode(value)
    End Function

    Private Function EWayImgBase64(ByVal value As Object) As String
        If value Is Nothing OrElse IsDBNull(value) Then Return ""

        ' CType throws InvalidCastException if the column holds anything other than a byte array.
        ' An empty array yields '', which BuildEWayBillHtml treats as no QR image.
        Dim imgBytes() As Byte = CType(value, Byte())
        If imgBytes Is Nothing OrElse imgBytes.Length = 0 Then Return ""

        Return Convert.ToBase64String(imgBytes)
    End Function

    Private Function EWayAmount(ByVal value As Decimal) As String
        ' '0.##' keeps at most two decimals and drops trailing zeros: 12.50 prints as 12.5, 12.346
        ' as 12.35, and 0 as 0.
        Return Format(value, "0.##")
    End Function

    ''' <summary>
    ''' invNoCsv is spliced into the IN clause as it stands, so it must already be a comma-separated
    ''' list of quoted literals; PrintSaleEWayBillPdf builds it that way. The credit and debit
    ''' queries alias their number and date to invno and invdate, so BuildEWayBillHtml reads all
    ''' three kinds by the same names. Only the sale query returns InvoiceType. The left joins keep
    ''' a header row even when its party or transport is missing, with those fields as DBNull.
    ''' </summary>
    Private Function EWayBuildInvoiceHeaderTable(ByVal invNoCsv As String, ByVal printType As String) As DataTable
        Dim dt As New DataTable()
        Dim sSQL As String = String.Empty

        If printType.Trim().ToUpperInvariant() = "SALE" Then
            sSQL = "Select S.invno, s.invdate, P.pname, P.bstno, P.address1, P.address2, P.pincode, P.city, P.state, P.statecode, S.TransModeNo , S.PartyDistanceInKM, s.transport, s.Lrno, s.Lrdate, s.vehicleno, billseries.InvoiceType, s.gross, TransportMaster.TransGstin, TransportMaster.transId " &
                    "from (((sale As S  " &
                    "left join party As P On S.pcode=P.pcode) left join billseries On S.seriesname= billseries.seriesname)  " &
                    "left join TransportMaster On ltrim(rtrim(S.Transport))=ltrim(rtrim(TransportMaster.Transportname))) where invno In (" & invNoCsv & ")"
        ElseIf printType.Trim().ToUpperInvariant() = "CREDIT NOTE" Then
            sSQL = "Select c.creditno As [invno], c.creditdate As [invdate], P.pname, P.bstno, P.address1, P.address2, P.pincode, P.city, P.state, P.statecode, c.TransModeNo, c.PartyDistanceInKM, c.gross, c.Lrno, c.Lrdate, c.vehicleno, c.transport, TransportMaster.TransGstin, TransportMaster.transId " &
                    "from ((credit As c left join party As P On c.pcode=P.pcode) " &
                    "left join TransportMaster On ltrim(rtrim(c.Transport))=ltrim(rtrim(TransportMaster.Transportname))) where creditno In (" & invNoCsv & ")"
        Else
            sSQL = "Select d.creditno As [invno], d.creditdate As [invdate], P.pname, P.bstno, P.address1, P.address2, P.pincode, P.city, P.state, P.statecode, d.TransModeNo, d.PartyDistanceInKM, d.gross, d.Lrno, d.Lrdate, d.vehicleno, d.transport, TransportMaster.TransGstin, TransportMaster.transId " &
                    "from ((debit As d left join party As P On d.pcode=P.pcode) " &
                    "left join TransportMaster On ltrim(rtrim(d.Transport))=ltrim(rtrim(TransportMaster.Transportname))) where d.creditno In (" & invNoCsv & ")"
        End If

        ' The adapter opens and closes its own connection around Fill. Query errors propagate to
        ' the caller's Try block.
        Dim da As New System.Data.OleDb.OleDbDataAdapter(sSQL, pms.ADOStrcnn)
        da.Fill(dt)
        Return dt
    End Function

    ''' <summary>
    ''' The taxplan.orderby = 1 filter is in the WHERE clause, so items whose tax code has no
    ''' matching taxplan row are left out rather than returned with nulls. Sale quantity adds free
    ''' quantity, while credit and debit use quantity alone. Every row carries invno so
    ''' BuildEWayBillHtml can group items by document.
    ''' </summary>
    Private Function EWayBuildInvoiceDetailTable(ByVal invNoCsv As String, ByVal printType As String) As DataTable
        Dim dt As New DataTable()
        Dim sSQL As String = String.Empty

        If printType.Trim().ToUpperInvariant() = "SALE" Then
            sSQL = "Select P.pno1, P.pname, P.ProdPack, (S.quantity + S.freequantity) As Qty, S.taxper, Unit.unitname, taxplan.percent, S.invno " &
                    "from (((saledetail As S left join product As P On S.pno1=P.pno1) left join unit On P.unit=unit.unitno) LEFT JOIN TAXPLAN On S.taxper=taxplan.taxname) " &
                    "where S.invno In (" & invNoCsv & ") And taxplan.orderby=1"
        ElseIf printType.Trim().ToUpperInvariant() = "CREDIT NOTE" Then
            sSQL = "Select P.pno1, P.pname, P.ProdPack, c.quantity As Qty, c.taxtype, Unit.unitname, taxplan.percent, c.creditno As [invno] " &
                    "from (((Creditdetail As c left join product As P On c.pno1=P.pno1) left join unit On P.unit=unit.unitno) LEFT JOIN TAXPLAN On c.taxtype=taxplan.taxname)" &
                    " where c.creditno In (" & invNoCsv & ") And taxplan.orderby=1"
        Else
            sSQL = "Select P.pno1, P.pname, P.ProdPack, d.quantity As Qty, d.taxtype, Unit.unitname, taxplan.percent, d.creditno As [invno] " &
                    "from (((debitdetail As d left join product As P On d.pno1=P.pno1) left join unit On P.unit=unit.unitno) LEFT JOIN TAXPLAN On d.taxtype=taxplan.taxname)" &
                    " where d.creditno In (" & invNoCsv & ") And taxplan.orderby=1"
        End If

        Dim da As New System.Data.OleDb.OleDbDataAdapter(sSQL, pms.ADOStrcnn)
        da.Fill(dt)
        Return dt
    End Function

    ''' <summary>
    ''' The three branches differ only in the type string they pass, and any unrecognised type is
    ''' passed as 'DEBIT NOTE'. Six empty tables go in, but only invDt is returned.
    ''' BuildEWayBillHtml reads invno, pno1, 'ON AMT(T)', CGST, SGST, IGST and CESS from it.
    ''' </summary>
    Private Function EWayBuildInvoiceTaxTable(ByVal invNoCsv As String, ByVal printType As String) As DataTable
        Dim invDt As New DataTable()
        Dim taxSummary As New DataTable()
        Dim discSummary As New DataTable()
        Dim addlSaleSummary As New DataTable()
        Dim extraSummary As New DataTable()
        Dim roundoffSummary As New DataTable()
        Dim oleConn As New System.Data.OleDb.OleDbConnection(pms.ADOStrcnn)
        Dim myTally As New clsPmsToTallyExport()

        If printType.Trim().ToUpperInvariant() = "SALE" Then
            myTally.PmsTaxGlobalMod("SALE", oleConn, invNoCsv, "", -1, 1, 1, 1, 1, 1, 1, invDt, taxSummary, discSummary, addlSaleSummary, extraSummary, roundoffSummary)
        ElseIf printType.Trim().ToUpperInvariant() = "CREDIT NOTE" Then
            myTally.PmsTaxGlobalMod("CREDIT NOTE", oleConn, invNoCsv, "", -1, 1, 1, 1, 1, 1, 1, invDt, taxSummary, discSummary, addlSaleSummary, extraSummary, roundoffSummary)
        Else
            myTally.PmsTaxGlobalMod("DEBIT NOTE", oleConn, invNoCsv, "", -1, 1, 1, 1, 1, 1, 1, invDt, taxSummary, discSummary, addlSaleSummary, extraSummary, roundoffSummary)
        End If

        Return invDt
    End Function

    Private Function EWayDocumentTypeFromInvoiceType(ByVal printType As String, ByVal invoiceType As Object) As String
        If printType.Trim().ToUpperInvariant() = "SALE" Then
            ' Val turns '' into 0. That covers a missing column passed as Nothing, which therefore
            ' prints 'Bill of Supply'; only a value of 1 gives 'Tax Invoice'.
            If Val(EWayPrintText(invoiceType)) = 1 Then Return "Tax Invoice"
            Return "Bill of Supply"
        ElseIf printType.Trim().ToUpperInvariant() = "CREDIT NOTE" Then
            Return "Credit Note"
        Else
            Return "Debit Note"
        End If
    End Function

    ''' <summary>
    ''' Indexes the detail and tax tables once, then emits one .page div per entry in rows, in that
    ''' order. The first row of dtComp supplies the sender on every page. The header, item and tax
    ''' data are matched to each e-way row by its document number as text.
    ''' </summary>
    Private Function BuildEWayBillHtml(ByVal rows As List(Of DataRow), ByVal dtComp As DataTable, ByVal dtInv As DataTable, ByVal dtInvD As DataTable, ByVal dtInvTAX As DataTable, ByVal printType As String) As String
        Dim html As New System.Text.StringBuilder()
        html.AppendLine("<html><head><meta charset='utf-8'>")
        html.AppendLine("<title>Sale E-Way Bill</title>")
        html.AppendLine("<style>")
        html.AppendLine("body{font-family:Segoe UI,Arial,sans-serif;background:#f3f5f7;margin:0;padding:18px;color:#111;}")
        html.AppendLine(".page{background:#fff;border:2px solid #1d1d1d;width:920px;margin:0 auto 20px auto;padding:16px 16px 22px 16px;box-sizing:border-box;page-break-after:always;}")
        ' Each page prints on its own sheet, and the last page does not force a blank sheet after
        ' it.
        html.AppendLine(".page:last-child{page-break-after:auto;}")
        html.AppendLine(".top{display:flex;justify-content:space-between;align-items:flex-start;border-bottom:1px solid #444;padding-bottom:10px;margin-bottom:10px;}")
        html.AppendLine(".title{font-size:52px;font-weight:700;color:#0d9c3b;line-height:1;margin-top:18px;}")
        html.AppendLine(".qrbox{text-align:center;width:180px;}")
        html.AppendLine(".qrbox img{max-width:140px;max-height:140px;border:1px solid #444;padding:4px;background:#fff;}")
        html.AppendLine(".sec-h{background:#0d9c3b;color:#fff;font-size:17px;font-weight:700;padding:4px 8px;margin-top:10px;}")
        html.AppendLine("table{border-collapse:collapse;width:100%;}")
        html.AppendLine(".addr-table{table-layout:fixed;}")
        html.AppendLine("td,th{border:1px solid #b9b9b9;padding:6px 7px;vertical-align:top;font-size:14px;}")
        html.AppendLine("th{background:#e5f8e6;font-weight:700;}")
        html.AppendLine(".addr-head{background:#0d9c3b;color:#fff;font-weight:700;}")
        html.AppendLine(".addr-cell{width:50%;word-break:break-word;overflow-wrap:anywhere;}")
        html.AppendLine(".center{text-align:center;}")
        html.AppendLine(".right{text-align:right;}")
        html.AppendLine(".small{font-size:12px;}")
        html.AppendLine(".custom-footer{text-align:left;font-size:13px;font-weight:700;color:#333;margin-top:210px;padding-top:6px;border-top:1px solid #b9b9b9;}")
        html.AppendLine(".custom-footer a{color:#333;text-decoration:none;}")
        html.AppendLine("</style></head><body>")

        ' Items are grouped per document number with case-insensitive keys, so lookups by the
        ' e-way row's InvNo ignore case. Within each list, items stay in dtInvD order.
        Dim itemsByInvoice As New Dictionary(Of String, List(Of DataRow))(StringComparer.OrdinalIgnoreCase)
        For Each r As DataRow In dtInvD.Rows
            Dim invNo As String = EWayPrintText(r("invno"))
            If Not itemsByInvoice.ContainsKey(invNo) Then itemsByInvoice(invNo) = New List(Of DataRow)()
            itemsByInvoice(invNo).Add(r)
        Next

        ' The tax table feeds two indexes. One keeps the first row per document and product pair.
        ' The other keeps per-document totals in five slots: taxable, CGST, SGST, IGST and CESS.
        Dim taxByInvoiceProd As New Dictionary(Of String, DataRow)(StringComparer.OrdinalIgnoreCase)
        Dim taxTotalByInvoice As New Dictionary(Of String, Decimal())(StringComparer.OrdinalIgnoreCase)
        For Each r As DataRow In dtInvTAX.Rows
            Dim invNo As String = EWayPrintText(r("invno"))
            If invNo <> "" Then
                ' New Decimal(4) {} allocates five zeroed elements, indexes 0 to 4. For document
                ' A1 with taxable amounts 100 and 50 on two rows, slot 0 ends at 150.
                If Not taxTotalByInvoice.ContainsKey(invNo) Then taxTotalByInvoice(invNo) = New Decimal(4) {}
                taxTotalByInvoice(invNo)(0) += EWayPrintDecimal(r("ON AMT(T)"))
                taxTotalByInvoice(invNo)(1) += EWayPrintDecimal(r("CGST"))
                taxTotalByInvoice(invNo)(2) += EWayPrintDecimal(r("SGST"))
                taxTotalByInvoice(invNo)(3) += EWayPrintDecimal(r("IGST"))
                taxTotalByInvoice(invNo)(4) += EWayPrintDecimal(r("CESS"))
            End If

            ' The key is 'invno|pno1', and only the first row per key is kept. If a product has
            ' several tax rows, its item line shows the first row's values while the totals above
            ' sum them all. When both fields are empty the key is '|', and that row is skipped.
            Dim key As String = invNo & "|" & EWayPrintText(r("pno1"))
            If key <> "|" AndAlso Not taxByInvoiceProd.ContainsKey(key) Then
                taxByInvoiceProd.Add(key, r)
            End If
        Next

        For Each row In rows
            Dim invNo As String = EWayPrintText(row("InvNo"))
            ' Apostrophes are doubled for the DataTable filter expression. A document with no
            ' header row produces no page at all.
            Dim invRows() As DataRow = dtInv.Select("invno='" & invNo.Replace("'", "''") & "'")
            If invRows.Length = 0 Then Continue For

            Dim inv As DataRow = invRows(0)
            ' PrintSaleEWayBillPdf has already checked that the company table has at least one row
            ' before this runs.
            Dim comp As DataRow = dtComp.Rows(0)
            Dim eWayBillNo As String = EWayPrintText(row("EWayBillNo"))
            Dim eWayBillDate As String = EWayPrintText(row("EWayBillDate"))
            Dim validUpto As String = EWayPrintText(row("ValidUpto"))
            Dim qrBase64 As String = ""
            ' If the column is absent or the bytes are empty, qrBase64 stays '' and the page
            ' prints a placeholder.
            If row.Table.Columns.Contains("QrCode") Then qrBase64 = EWayImgBase64(row("QrCode"))
            Dim taxableTotal As Decimal = 0D
            Dim cgstTotal As Decimal = 0D
            Dim sgstTotal As Decimal = 0D
            Dim igstTotal As Decimal = 0D
            Dim cessTotal As Decimal = 0D
            ' Documents without tax rows keep all five totals at zero.
            If taxTotalByInvoice.ContainsKey(invNo) Then
                taxableTotal = taxTotalByInvoice(invNo)(0)
                cgstTotal = taxTotalByInvoice(invNo)(1)
                sgstTotal = taxTotalByInvoice(invNo)(2)
                igstTotal = taxTotalByInvoice(invNo)(3)
                cessTotal = taxTotalByInvoice(invNo)(4)
            End If

            html.AppendLine("<div class='page'>")
            html.AppendLine("<div class='top'>")
            html.AppendLine("<div class='title'>E-Way Bill</div>")
            html.AppendLine("<div class='qrbox'>")
            If qrBase64 <> "" Then
                ' The image is embedded as a base64 data URI, so the HTML needs no separate files
                ' and can be deleted once converted.
                html.AppendLine("<div class='small'>QR Code</div><img src='data:image/png;base64," & qrBase64 & "' />")
            Else
                html.AppendLine("<div class='small'>QR Code not available</div>")
            End If
            html.AppendLine("</div></div>")

            html.AppendLine("<div class='sec-h'>1. E-WAY BILL Details</div>")
            html.AppendLine("<table>")
            html.AppendLine("<tr><td><b>eWay Bill No:</b> " & EWayHtml(eWayBillNo) & "</td><td><b>Generated Date:</b> " & EWayHtml(eWayBillDate) & "</td><td><b>Valid Upto:</b> " & EWayHtml(validUpto) & "</td></tr>")
            html.AppendLine("<tr><td><b>Mode:</b> " & EWayHtml(EWayModeText(EWayPrintText(inv("TransModeNo")))) & "</td><td><b>Approx Distance:</b> " & EWayHtml(EWayPrintText(inv("PartyDistanceInKM"))) & " KM</td><td><b>Status:</b> " & EWayHtml(EWayPrintText(row("Status"))) & "</td></tr>")
            ' InvoiceType is read only when the header query produced that column. The document
            ' date always prints as dd/MM/yyyy.
            html.AppendLine("<tr><td><b>Type:</b> " & EWayHtml(EWayDocumentTypeFromInvoiceType(printType, If(inv.Table.Columns.Contains("InvoiceType"), inv("InvoiceType"), Nothing))) & "</td><td><b>Document Details:</b> " & EWayHtml(invNo & " / " & Format(inv("invdate"), "dd/MM/yyyy")) & "</td><td><b>Transaction Type:</b> Regular</td></tr>")
            html.AppendLine("</table>")

            html.AppendLine("<div class='sec-h'>2. Address Details</div>")
            html.AppendLine("<table class='addr-table'>")
            html.AppendLine("<tr><td class='addr-head'>From</td><td class='addr-head'>To</td></tr>")
            html.AppendLine("<tr>")
            ' From is always the company, and To is the party on the header row. Every value
            ' passes through EWayPrintText and then EWayHtml, so DBNull prints empty and markup
            ' characters are escaped.
            html.AppendLine("<td class='addr-cell'><b>GSTIN:</b> " & EWayHtml(EWayPrintText(comp("bstno"))) & "<br>" & EWayHtml(EWayPrintText(comp("name"))) & "<br>" & EWayHtml(EWayPrintText(comp("address1"))) & "<br>" & EWayHtml(EWayPrintText(comp("address2"))) & "<br>" & EWayHtml(EWayPrintText(comp("city"))) & " - " & EWayHtml(EWayPrintText(comp("pincode"))) & "<br><b>State:</b> " & EWayHtml(EWayPrintText(comp("state"))) & "</td>")
            html.AppendLine("<td class='addr-cell'><b>GSTIN:</b> " & EWayHtml(EWayPrintText(inv("bstno"))) & "<br>" & EWayHtml(EWayPrintText(inv("pname"))) & "<br>" & EWayHtml(EWayPrintText(inv("address1"))) & "<br>" & EWayHtml(EWayPrintText(inv("address2"))) & "<br>" & EWayHtml(EWayPrintText(inv("city"))) & " - " & EWayHtml(EWayPrintText(inv("pincode"))) & "<br><b>State:</b> " & EWayHtml(EWayPrintText(inv("state"))) & "</td>")
            html.AppendLine("</tr></table>")

            html.AppendLine("<div class='sec-h'>3. Goods Details</div>")
            html.AppendLine("<table>")
            html.AppendLine("<tr><th>HSN Code</th><th>Product Name &amp; Desc</th><th>Quantity</th><th>Taxable Amount Rs.</th><th>CGST</th><th>SGST</th><th>IGST</th><th>Cess</th><th>Cess Non.Advol</th></tr>")

            ' A document with no detail rows still gets a page, with a single row spanning all
            ' nine columns.
            If Not itemsByInvoice.ContainsKey(invNo) OrElse itemsByInvoice(invNo).Count = 0 Then
                html.AppendLine("<tr><td colspan='9' class='center'>Item details not available</td></tr>")
            Else
                For Each itm As DataRow In itemsByInvoice(invNo)
                    Dim key As String = invNo & "|" & EWayPrintText(itm("pno1"))
                    Dim tax As DataRow = If(taxByInvoiceProd.ContainsKey(key), taxByInvoiceProd(key), Nothing)
                    Dim taxableAmount As Decimal = 0D
                    Dim cgstPer As Decimal = 0D
                    Dim sgstPer As Decimal = 0D
                    Dim igstPer As Decimal = 0D
                    Dim cessPer As Decimal = 0D

                    If tax IsNot Nothing Then
                        ' The cgstPer-style variables hold the tax row's CGST, SGST, IGST and CESS
                        ' column values as returned. An item with no matching tax row prints
                        ' zeros.
                        taxableAmount = EWayPrintDecimal(tax("ON AMT(T)"))
                        cgstPer = EWayPrintDecimal(tax("CGST"))
                        sgstPer = EWayPrintDecimal(tax("SGST"))
                        igstPer = EWayPrintDecimal(tax("IGST"))
                        cessPer = EWayPrintDecimal(tax("CESS"))
                    End If

                    html.AppendLine("<tr>")
                    html.AppendLine("<td>" & EWayHtml(EWayPrintText(itm("ProdPack"))) & "</td>")
                    html.AppendLine("<td>" & EWayHtml(EWayPrintText(itm("pname"))) & "</td>")
                    ' Quantity and unit are joined and then trimmed, so a missing unit leaves just
                    ' the number.
                    html.AppendLine("<td class='right'>" & EWayHtml((EWayPrintText(itm("Qty")) & " " & EWayPrintText(itm("unitname"))).Trim()) & "</td>")
                    html.AppendLine("<td class='right'>" & EWayAmount(taxableAmount) & "</td>")
                    html.AppendLine("<td class='right'>" & EWayAmount(cgstPer) & "</td>")
                    html.AppendLine("<td class='right'>" & EWayAmount(sgstPer) & "</td>")
                    html.AppendLine("<td class='right'>" & EWayAmount(igstPer) & "</td>")
                    html.AppendLine("<td class='right'>" & EWayAmount(cessPer) & "</td>")
                    ' This column is always a literal 0, as are the Cess Non.Advol and Other cells
                    ' in the totals row.
                    html.AppendLine("<td class='right'>0</td>")
                    html.AppendLine("</tr>")
                Next
            End If

            html.AppendLine("<tr><th>Tot. Tax'ble Amt</th><th>CGST Amt</th><th>SGST Amt</th><th>IGST Amt</th><th>Cess Amt</th><th>Cess Non.Advol Amt</th><th>Other Amt</th><th colspan='2'>Tot. Inv. Amt</th></tr>")
            ' The total invoice amount comes from the header's gross column, not from the summed
            ' tax figures beside it.
            html.AppendLine("<tr><td class='right'>" & EWayAmount(taxableTotal) & "</td><td class='right'>" & EWayAmount(cgstTotal) & "</td><td class='right'>" & EWayAmount(sgstTotal) & "</td><td class='right'>" & EWayAmount(igstTotal) & "</td><td class='right'>" & EWayAmount(cessTotal) & "</td><td class='right'>0</td><td class='right'>0</td><td colspan='2' class='right'>" & EWayAmount(EWayPrintDecimal(inv("gross"))) & "</td></tr>")
            html.AppendLine("</table>")

            ' Section 4 appears only when a transport name or LR number is present. IsDate rejects
            ' DBNull, so a missing Lrdate prints no date.
            If EWayPrintText(inv("transport")) <> "" OrElse EWayPrintText(inv("Lrno")) <> "" Then
                html.AppendLine("<div class='sec-h'>4. Transportation Details</div>")
                html.AppendLine("<table><tr><td><b>Transport ID &amp; Name:</b> " & EWayHtml(EWayPrintText(inv("transport"))) & "</td><td><b>Transport Doc No. &amp; Date:</b> " & EWayHtml((EWayPrintText(inv("Lrno")) & " " & If(IsDate(inv("Lrdate")), Format(inv("Lrdate"), "dd/MM/yyyy"), "")).Trim()) & "</td></tr></table>")
            End If

            html.AppendLine("<div class='sec-h'>5. Vehicle Details</div>")
            html.AppendLine("<table>")
            html.AppendLine("<tr><th>Mode</th><th>Vehicle / Transport Doc. No. &amp; Date</th><th>From</th><th>Entered Date</th><th>Entered By</th><th>CEWB No.</th><th>Multi Veh. Info</th></tr>")
            ' Trim(' ', '/') drops the separator when one side is empty: vehicle 'V1' with no Lrno
            ' gives 'V1 / ', trimmed to 'V1'. The From cell shows the company city, and Entered By
            ' shows the company's bstno.
            html.AppendLine("<tr><td>" & EWayHtml(EWayModeText(EWayPrintText(inv("TransModeNo")))) & "</td><td>" & EWayHtml((EWayPrintText(inv("vehicleno")) & " / " & EWayPrintText(inv("Lrno"))).Trim(" "c, "/"c)) & "</td><td>" & EWayHtml(EWayPrintText(comp("city"))) & "</td><td>" & EWayHtml(eWayBillDate) & "</td><td>" & EWayHtml(EWayPrintText(comp("bstno"))) & "</td><td></td><td></td></tr>")
            html.AppendLine("</table>")
            ' Every page ends with the same fixed footer line, which carries no document data.
            html.AppendLine("<div class='custom-footer'><a href='https://www.softwarevendor.example' target='_blank'>Generated and Designed by PMS</a> | 5550100100</div>")

            html.AppendLine("</div>")
        Next

        html.AppendLine("</body></html>")
        Return html.ToString()
    End Function

    ''' <summary>
    ''' Checks four fixed install paths in list order and returns the first that exists, or '' if
    ''' none does.
    ''' </summary>
    Private Function FindPdfBrowserExecutable() As String
        Dim candidates() As String = {
            "C:\Program Files\Microsoft\Edge\Application\msedge.exe",
            "C:\Program Files (x86)\Microsoft\Edge\Application\msedge.exe",
            "C:\Program Files\Google\Chrome\Application\chrome.exe",
            "C:\Program Files (x86)\Google\Chrome\Application\chrome.exe"
        }

        For Each candidate As String In candidates
            If System.IO.File.Exists(candidate) Then
                Return candidate
            End If
        Next

        Return ""
    End Function

    ''' <summary>
    ''' Returns True only when a non-empty file exists at pdfPath after the browser run. Any
    ''' exception, including a failed start, yields False.
    ''' </summary>
    Private Function ConvertHtmlToPdfWithBrowser(ByVal htmlPath As String, ByVal pdfPath As String) As Boolean
        Try
            Dim browserPath As String = FindPdfBrowserExecutable()
            If browserPath = "" Then Return False

            ' Deleting any old file first ensures the later existence check can only see output
            ' from this run.
            If System.IO.File.Exists(pdfPath) Then
                System.IO.File.Delete(pdfPath)
            End If

            ' The browser receives the HTML as a file URI. Both that URI and the PDF path are
            ' wrapped in double quotes so paths with spaces survive as single arguments.
            Dim htmlUri As String = New System.Uri(htmlPath).AbsoluteUri
            Dim psi As New System.Diagnostics.ProcessStartInfo()
            psi.FileName = browserPath
            psi.Arguments = "--headless --disable-gpu --no-pdf-header-footer --print-to-pdf-no-header --print-to-pdf=""" & pdfPath & """ """ & htmlUri & """"
            psi.UseShellExecute = False
            psi.CreateNoWindow = True
            psi.WindowStyle = Diagnostics.ProcessWindowStyle.Hidden

            Using proc As System.Diagnostics.Process = System.Diagnostics.Process.Start(psi)
                If proc Is Nothing Then Return False
                ' The wait lasts at most 30 seconds and its result is ignored. Disposing the
                ' Process object only releases the handle; it does not stop the browser.
                proc.WaitForExit(30000)
            End Using

            ' Polls every 500 ms for a non-empty file, because output may appear after the process
            ' exits. DateDiff counts whole seconds, so this phase lasts about 15 to 16 seconds,
            ' and the worst case for the method is roughly 46 seconds.
            Dim started As Date = Now
            Do While DateDiff(DateInterval.Second, started, Now) <= 15
                If System.IO.File.Exists(pdfPath) Then
                    Dim pdfFile As New System.IO.FileInfo(pdfPath)
                    If pdfFile.Length > 0 Then Return True
                End If
                Threading.Thread.Sleep(500)
            Loop

            Return False
        Catch
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Returns the PDF path on success and '' on every failure. Most failures also show a message
    ''' box, but an empty or all-blank invNoCsv returns '' silently.
    ''' </summary>
    Public Function PrintSaleEWayBillPdf(ByVal invNoCsv As String, Optional ByVal invType As String = "Sale") As String
        Try
            Dim invList As New List(Of String)()
            ' Tokens are trimmed, blanks are dropped, and duplicates are removed by case-sensitive
            ' comparison, keeping first-seen order. For example, ' 7, 9,7,,' gives 7 then 9.
            For Each tokenVal In invNoCsv.Split(","c)
                Dim invNo As String = tokenVal.Trim()
                If invNo <> "" AndAlso Not invList.Contains(invNo) Then
                    invList.Add(invNo)
                End If
            Next

            If invList.Count = 0 Then Return ""

            Dim eWayTable As String = EWayPrintTableName(invType)
            Dim keyField As String = EWayPrintKeyField(invType)
            Dim invNos As New List(Of String)()
            For Each invNo In invList
                ' Each number becomes a single-quoted SQL literal with embedded apostrophes
                ' doubled. This same list feeds every IN clause below.
                invNos.Add("'" & invNo.Replace("'", "''") & "'")
            Next

            ' The column and table names come from the invType helpers. The key is aliased to
            ' InvNo, so later lookups use one name whatever the type.
            Dim eWaySql As String = "Select [" & keyField & "] As InvNo, EWayBillNo, EWayBillDate, ValidUpto, Status, QrCode From [" & eWayTable & "] Where [" & keyField & "] In (" & String.Join(",", invNos.ToArray()) & ")"
            Dim dtEWayBill As DataTable = KbModCommonForAll.pmsFillDataTable(eWaySql, pms.ADOStrcnn)
            If dtEWayBill.Rows.Count = 0 Then
                MsgBox("E-Way Bill print data not found for selected invoice(s).", vbInformation, "Sale EWay Bill")
                Return ""
            End If

            Dim rows As New List(Of DataRow)()
            For Each invNo In invList
                ' Rows follow the input order rather than database order. Only the first e-way row
                ' per number is kept, and numbers without one are skipped.
                Dim matches() As DataRow = dtEWayBill.Select("InvNo='" & invNo.Replace("'", "''") & "'")
                If matches.Length = 0 Then Continue For
                rows.Add(matches(0))
            Next

            If rows.Count = 0 Then
                MsgBox("Selected invoice(s) do not have usable E-Way Bill print data.", vbInformation, "Sale EWay Bill")
                Return ""
            End If

            Dim companySql As String = "Select [name], bstno, pincode, address1, address2, city, state, statecode from company"
            Dim dtCompany As DataTable = KbModCommonForAll.pmsFillDataTable(companySql, pms.ADOStrcnn)
            Dim dtInvoice As DataTable = EWayBuildInvoiceHeaderTable(String.Join(",", invNos.ToArray()), invType)
            Dim dtInvDetail As DataTable = EWayBuildInvoiceDetailTable(String.Join(",", invNos.ToArray()), invType)
            Dim dtInvTax As DataTable = EWayBuildInvoiceTaxTable(String.Join(",", invNos.ToArray()), invType)

            ' Missing detail or tax rows are tolerated here, because BuildEWayBillHtml prints
            ' placeholders or zeros in their place.
            If dtCompany.Rows.Count = 0 OrElse dtInvoice.Rows.Count = 0 Then
                MsgBox("E-Way Bill print source data not found in company/invoice tables.", vbInformation, "Sale EWay Bill")
                Return ""
            End If

            ' Output goes under the application's startup folder. CreateDirectory also creates any
            ' missing intermediate folders.
            Dim exportDir As String = System.Windows.Forms.Application.StartupPath & "\OPERATION\EWAYBILL\Print"
            If Not System.IO.Directory.Exists(exportDir) Then System.IO.Directory.CreateDirectory(exportDir)

            ' A timestamp to the second names both files, so two prints in the same second share
            ' paths. The conversion deletes any earlier PDF at that path first. The prefix is the
            ' same for every invType.
            Dim outPrefix As String = "SaleEWayBill_" & Format(Now, "yyyyMMdd_HHmmss")
            Dim htmlPath As String = exportDir & "\" & outPrefix & ".html"
            Dim pdfPath As String = exportDir & "\" & outPrefix & ".pdf"

            ' The HTML must be on disk because the browser reads it through a file URI.
            System.IO.File.WriteAllText(htmlPath, BuildEWayBillHtml(rows, dtCompany, dtInvoice, dtInvDetail, dtInvTax, invType), System.Text.Encoding.UTF8)

            ' On success, the intermediate HTML is removed, a custom message box reports
            ' completion, and the PDF opens through shell execute in its associated viewer.
            If ConvertHtmlToPdfWithBrowser(htmlPath, pdfPath) Then
                If System.IO.File.Exists(htmlPath) Then System.IO.File.Delete(htmlPath)
                JK_ModCustomeMsgBox.ShowCustomeMsgBoxJK("Your E-way bill PDF has been generate successfully", "&OK", "E-Way Bill PDF", "", CShort("1"), JK_ModCustomeMsgBox.enmMsgBoxStyle.MsgInfo, 0, Nothing, Nothing, "", False, 3)
                Process.Start(New ProcessStartInfo(pdfPath) With {.UseShellExecute = True})
                Return pdfPath
            End If

            ' On conversion failure, the HTML file is removed as well, and only a message is
            ' shown.
            If System.IO.File.Exists(htmlPath) Then System.IO.File.Delete(htmlPath)
            MsgBox("Sale EWay Bill PDF could not be generated. Microsoft Edge or Google Chrome headless PDF support is required.", vbInformation, "Sale EWay Bill")
            Return ""
        Catch ex As Exception
            ' Any exception from the queries, helpers, file writes or casts ends up here. It is
            ' shown in a message box and turned into an empty return.
            MsgBox("Sale EWay Bill print error: " & ex.Message, vbInformation, "Sale EWay Bill")
            Return ""
        End Try
    End Function

End Module
