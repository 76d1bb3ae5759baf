' Part of the stand-ins for the Crystal Reports engines (CrystalDecisions.* and CRAXDDRT; this file
' is compiled into both). With no report layout to load, a report is written as plain text: its
' title and text objects, then each data source it was given as a table of tab-separated rows. The
' text is printed through System.Drawing.Printing or exported as text or as a simple PDF.
Imports System.Data
Imports System.Drawing.Printing
Imports System.IO
Imports System.Text

Friend Module PlainReport

    ''' <summary>The column names and rows of a DataTable, DataSet, DataView or ADO recordset.</summary>
    Friend Function ReadRows(ByVal source As Object) As List(Of String())
        Dim rows As New List(Of String())
        If source Is Nothing Then Return rows
        If TypeOf source Is DataSet Then
            Dim ds As DataSet = DirectCast(source, DataSet)
            If ds.Tables.Count = 0 Then Return rows
            source = ds.Tables(0)
        End If
        If TypeOf source Is DataView Then source = DirectCast(source, DataView).ToTable()
        If TypeOf source Is DataTable Then
            Dim dt As DataTable = DirectCast(source, DataTable)
            Dim head(dt.Columns.Count - 1) As String
            For c As Integer = 0 To dt.Columns.Count - 1
                head(c) = dt.Columns(c).ColumnName
            Next
            rows.Add(head)
            For Each dr As DataRow In dt.Rows
                Dim cells(dt.Columns.Count - 1) As String
                For c As Integer = 0 To dt.Columns.Count - 1
                    cells(c) = CellText(dr(c))
                Next
                rows.Add(cells)
            Next
            Return rows
        End If
        ' An ADO recordset, read late-bound from its first record to its end.
        Dim fields As Object = source.Fields
        Dim n As Integer = CInt(fields.Count)
        Dim names(n - 1) As String
        For c As Integer = 0 To n - 1
            names(c) = CStr(fields.Item(c).Name)
        Next
        rows.Add(names)
        If CBool(source.BOF) AndAlso CBool(source.EOF) Then Return rows
        source.MoveFirst()
        Do While Not CBool(source.EOF)
            Dim cells(n - 1) As String
            For c As Integer = 0 To n - 1
                cells(c) = CellText(fields.Item(c).Value)
            Next
            rows.Add(cells)
            source.MoveNext()
        Loop
        Return rows
    End Function

    Private Function CellText(ByVal v As Object) As String
        If v Is Nothing OrElse TypeOf v Is DBNull Then Return ""
        Return Convert.ToString(v).Replace(vbTab, " ").Replace(vbCr, " ").Replace(vbLf, " ")
    End Function

    ''' <summary>The report as text: each heading line, then each table under its name.</summary>
    Friend Function Compose(ByVal headings As IEnumerable(Of String), ByVal tables As IEnumerable(Of KeyValuePair(Of String, Object))) As String
        Dim sb As New StringBuilder
        For Each h As String In headings
            If Not String.IsNullOrEmpty(h) Then sb.AppendLine(h)
        Next
        For Each t In tables
            sb.AppendLine()
            sb.AppendLine("[" & t.Key & "]")
            Try
                For Each r As String() In ReadRows(t.Value)
                    sb.AppendLine(String.Join(vbTab, r))
                Next
            Catch ex As Exception
                sb.AppendLine("(data could not be read: " & ex.Message & ")")
            End Try
        Next
        Return sb.ToString()
    End Function

    ''' <summary>The text as a PDF file: Courier pages of up to 60 lines.</summary>
    Friend Function ToPdf(ByVal text As String, ByVal landscape As Boolean) As Byte()
        Dim lines As String() = text.Replace(vbCrLf, vbLf).Split(ChrW(10))
        Dim pageW As Integer = If(landscape, 842, 595), pageH As Integer = If(landscape, 595, 842)
        Const perPage As Integer = 60
        Dim pageCount As Integer = Math.Max(1, CInt(Math.Ceiling(lines.Length / perPage)))
        Dim objects As New List(Of String)
        ' 1 catalog, 2 page tree, 3 font, then a page object and a content stream for each page.
        objects.Add("<< /Type /Catalog /Pages 2 0 R >>")
        Dim kids As New StringBuilder
        For p As Integer = 0 To pageCount - 1
            kids.Append(4 + p * 2).Append(" 0 R ")
        Next
        objects.Add("<< /Type /Pages /Kids [" & kids.ToString() & "] /Count " & pageCount & " >>")
        objects.Add("<< /Type /Font /Subtype /Type1 /BaseFont /Courier /Encoding /WinAnsiEncoding >>")
        For p As Integer = 0 To pageCount - 1
            Dim content As New StringBuilder("BT /F1 9 Tf 11 TL 36 " & (pageH - 40) & " Td" & vbLf)
            For i As Integer = p * perPage To Math.Min(lines.Length, (p + 1) * perPage) - 1
                Dim s As String = lines(i).Replace(vbTab, "  ").Replace("\", "\\").Replace("(", "\(").Replace(")", "\)")
                content.Append("(").Append(s).Append(") Tj T*").Append(vbLf)
            Next
            content.Append("ET")
            objects.Add("<< /Type /Page /Parent 2 0 R /MediaBox [0 0 " & pageW & " " & pageH & "] /Resources << /Font << /F1 3 0 R >> >> /Contents " & (5 + p * 2) & " 0 R >>")
            objects.Add("<< /Length " & Latin1.GetByteCount(content.ToString()) & " >>" & vbLf & "stream" & vbLf & content.ToString() & vbLf & "endstream")
        Next
        Dim ms As New MemoryStream
        Dim offsets As New List(Of Long)
        WriteLatin1(ms, "%PDF-1.4" & vbLf)
        For i As Integer = 0 To objects.Count - 1
            offsets.Add(ms.Position)
            WriteLatin1(ms, (i + 1) & " 0 obj" & vbLf & objects(i) & vbLf & "endobj" & vbLf)
        Next
        Dim xref As Long = ms.Position
        Dim tail As New StringBuilder("xref" & vbLf & "0 " & (objects.Count + 1) & vbLf & "0000000000 65535 f " & vbLf)
        For Each o As Long In offsets
            tail.Append(o.ToString("0000000000")).Append(" 00000 n ").Append(vbLf)
        Next
        tail.Append("trailer" & vbLf & "<< /Size " & (objects.Count + 1) & " /Root 1 0 R >>" & vbLf & "startxref" & vbLf & xref & vbLf & "%%EOF" & vbLf)
        WriteLatin1(ms, tail.ToString())
        Return ms.ToArray()
    End Function

    Private ReadOnly Latin1 As Encoding = Encoding.GetEncoding(28591)

    Private Sub WriteLatin1(ByVal ms As MemoryStream, ByVal s As String)
        Dim b As Byte() = Latin1.GetBytes(s)
        ms.Write(b, 0, b.Length)
    End Sub

    ''' <summary>The bytes of an export: a PDF when asked for, otherwise the text itself.</summary>
    Friend Function Export(ByVal text As String, ByVal pdf As Boolean, ByVal landscape As Boolean) As Byte()
        If pdf Then Return ToPdf(text, landscape)
        Return Encoding.UTF8.GetBytes(text)
    End Function

    ''' <summary>Prints the text in Courier on the default printer.</summary>
    Friend Sub Print(ByVal text As String, ByVal landscape As Boolean, ByVal copies As Short)
        Dim lines As String() = text.Replace(vbCrLf, vbLf).Split(ChrW(10))
        Dim nextLine As Integer = 0
        Using doc As New PrintDocument, f As New Font("Courier New", 9)
            doc.PrinterSettings.Copies = Math.Max(1S, copies)
            doc.DefaultPageSettings.Landscape = landscape
            AddHandler doc.PrintPage,
                Sub(sender As Object, e As PrintPageEventArgs)
                    Dim y As Single = e.MarginBounds.Top
                    Do While nextLine < lines.Length AndAlso y + f.GetHeight(e.Graphics) <= e.MarginBounds.Bottom
                        e.Graphics.DrawString(lines(nextLine).Replace(vbTab, "  "), f, Brushes.Black, e.MarginBounds.Left, y)
                        y += f.GetHeight(e.Graphics)
                        nextLine += 1
                    Loop
                    e.HasMorePages = nextLine < lines.Length
                End Sub
            doc.Print()
        End Using
    End Sub

End Module
