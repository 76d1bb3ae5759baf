Option Strict Off
Option Explicit On
Imports System.IO
''' <summary>
''' The DataGridView forms of the Sk_ModSplitgrid layout routines and the modexcel exports. A
''' layout is kept in table Report in the same form: captions joined by ":RDCW:", widths joined by
''' commas, "|P|M|S|", then the OLE back colours of the first data row. Columns are taken in
''' display order; a hidden column is saved with width 0.
''' </summary>
Module JK_ModExcelForGridView

    ''' <summary>Folder that the grid exports are written to.</summary>
    Public ReadOnly Property PmsReportDirectory As String
        Get
            Return WArea
        End Get
    End Property

    Private Function OrderedCols(ByVal P_Tgt As DataGridView) As List(Of DataGridViewColumn)
        Return P_Tgt.Columns.Cast(Of DataGridViewColumn).OrderBy(Function(c) c.DisplayIndex).ToList()
    End Function

    Private Function CellOle(ByVal P_Tgt As DataGridView, ByVal col As DataGridViewColumn) As Integer
        Dim c As Color = Color.Empty
        If P_Tgt.Rows.Count > 0 Then c = P_Tgt.Rows(0).Cells(col.Index).Style.BackColor
        If c.IsEmpty Then Return 16777215
        Return ColorTranslator.ToOle(c)
    End Function

    ' Red and white come back as the named colours, which the forms compare against.
    Private Function OleColor(ByVal ole As Integer) As Color
        If ole = 255 Then Return Color.Red
        If ole = 16777215 Then Return Color.White
        Return ColorTranslator.FromOle(ole)
    End Function

    Private Function ReportKey(ByVal P_REPORT As Object) As String
        Dim s As String = Trim(CStr(P_REPORT))
        If Len(s) > 119 Then s = Left(s, 119)
        Return s
    End Function

    Private Function ReportCmd(ByVal P_Con As ADODB.Connection, ByVal sql As String, ByVal ParamArray vals() As Object) As ADODB.Command
        Dim cmd As New ADODB.Command
        cmd.ActiveConnection = P_Con
        cmd.CommandText = sql
        For Each v As Object In vals
            cmd.Parameters.Append(cmd.CreateParameter("p", ADODB.DataTypeEnum.adVarWChar, ADODB.ParameterDirectionEnum.adParamInput, 255, v))
        Next
        Return cmd
    End Function

    ''' <summary>
    ''' Saves P_Tgt's layout for P_REPORT. Nothing is saved unless some column is marked red. With
    ''' MakeNewOne the user names a new setting; otherwise X_RptName (default the report name) is
    ''' replaced after a Yes.
    ''' </summary>
    Function Sk_SaveReportDefColPosOnDgv(ByRef P_REPORT As Object, ByRef P_Tgt As DataGridView, ByRef P_Con As ADODB.Connection,
                                         Optional ByVal X_RptName As String = "", Optional ByVal MakeNewOne As Boolean = False)
        On Error Resume Next
        Dim names As New List(Of String), widths As New List(Of String), colors As New List(Of String)
        Dim HasRed As Boolean
        For Each col As DataGridViewColumn In OrderedCols(P_Tgt)
            names.Add(col.HeaderText)
            widths.Add(If(col.Visible, col.Width, 0))
            colors.Add(CellOle(P_Tgt, col))
            If CellOle(P_Tgt, col) = 255 Then HasRed = True
        Next
        If Not HasRed Then
            MsgBox("To Add Column On Report Customization Setting," & vbCrLf &
                  "Press Enter Key On Any Cell To Save That Column On Current Setting That Will Be Reddish Top Cell. !!!",
                  MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "PMS")
            Exit Function
        End If
        Dim StrNob As String = ReportKey(P_REPORT)
        If StrNob = "" Or names.Count = 0 Then Exit Function
        If X_RptName = "" Then X_RptName = StrNob
        Dim rs As ADODB.Recordset
        Dim found As Boolean
        Const WhereSql As String = " From Report Where reportname = ? and iif(isnull(xreportname),reportname,xreportname)=?"
        Do
            If MakeNewOne Then
                X_RptName = InputBox("Enter New Custom Setting Name", "PMS", X_RptName)
                If X_RptName = "" Then Exit Function
            End If
            rs = ReportCmd(P_Con, "Select reportname" & WhereSql, StrNob, Trim(X_RptName)).Execute()
            found = Not rs.EOF
            rs.Close()
            If found And MakeNewOne Then
                MsgBox(X_RptName & " Setting already saved. " & vbCrLf & "Enter New Custom Setting Name !!!", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "PMS")
            Else
                Exit Do
            End If
        Loop
        Dim pos As String = String.Join(":RDCW:", names)
        Dim wid As String = String.Join(",", widths) & "|P|M|S|" & String.Join(",", colors)
        If found Then
            If MsgBox(StrNob & " Setting already saved. " & vbCrLf & "Would you like to replace with current setting?",
                      MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "PMS") = MsgBoxResult.No Then Exit Function
            ReportCmd(P_Con, "Update Report Set DefColPos = ?, DefColWidth = ? Where reportname = ? and iif(isnull(xreportname),reportname,xreportname)=?",
                      pos, wid, StrNob, Trim(X_RptName)).Execute()
        Else
            rs = P_Con.Execute("Select max(val(Sno)) As Sn From Report")
            Dim NewSno As Integer = Val(rs.Fields("Sn").Value & "") + 1
            rs.Close()
            ReportCmd(P_Con, "Insert Into Report (Sno, reportname, xreportname, DefColPos, DefColWidth) Values (?, ?, ?, ?, ?)",
                      CStr(NewSno), StrNob, Trim(X_RptName), pos, wid).Execute()
        End If
    End Function

    ''' <summary>Applies the first saved setting of P_REPORT to P_Tgt.</summary>
    Function Sk_GetReportDefColPosOnDgv(ByRef P_REPORT As Object, ByRef P_Tgt As DataGridView, ByRef P_Con As ADODB.Connection)
        On Error Resume Next
        Dim rs As ADODB.Recordset = ReportCmd(P_Con, "Select DefColPos, DefColWidth From Report Where reportname = ?", ReportKey(P_REPORT)).Execute()
        If Not rs.EOF Then ApplyLayout(P_Tgt, rs.Fields("DefColPos").Value & "", rs.Fields("DefColWidth").Value & "", -1)
        rs.Close()
    End Function

    ''' <summary>
    ''' Applies the setting X_REPORT (default the report name) of P_REPORT. With applySetting 1
    ''' only the columns saved red are shown, and they are painted white.
    ''' </summary>
    Function JK_GetReportDefColPosCustomizeOnDgv(ByRef P_REPORT As Object, ByRef P_Tgt As DataGridView, ByRef P_Con As ADODB.Connection,
                                                 Optional ByVal applySetting As Integer = 1, Optional ByVal X_REPORT As String = "")
        On Error Resume Next
        Dim key As String = ReportKey(P_REPORT)
        If X_REPORT = "" Then X_REPORT = key
        Dim rs As ADODB.Recordset = ReportCmd(P_Con, "Select DefColPos, DefColWidth From Report Where reportname = ? and iif(isnull(xreportname),reportname,xreportname)=?",
                                              key, Trim(X_REPORT)).Execute()
        If Not rs.EOF Then ApplyLayout(P_Tgt, rs.Fields("DefColPos").Value & "", rs.Fields("DefColWidth").Value & "", applySetting)
        rs.Close()
    End Function

    ' applySetting -1: plain restore; 1: red columns only; other: every width, red shown white.
    Private Sub ApplyLayout(ByVal P_Tgt As DataGridView, ByVal StrDefColPos As String, ByVal StrDefColWidth As String, ByVal applySetting As Integer)
        On Error Resume Next
        Dim parts() As String = Split(StrDefColWidth, "|P|M|S|")
        Dim ColSno() As String = Split(StrDefColPos, ":RDCW:")
        Dim ColWdth() As String = Split(parts(0), ",")
        Dim ColClr() As String = Split(If(parts.Length > 1, parts(1), ""), ",")
        For x As Integer = 0 To UBound(ColSno)
            Dim cols As List(Of DataGridViewColumn) = OrderedCols(P_Tgt)
            For j As Integer = x To cols.Count - 1
                If UCase(Trim(cols(j).HeaderText)) = UCase(Trim(ColSno(x))) Then
                    cols(j).DisplayIndex = x
                    Exit For
                End If
            Next
        Next
        Dim ordered As List(Of DataGridViewColumn) = OrderedCols(P_Tgt)
        For x As Integer = 0 To Math.Min(UBound(ColWdth), ordered.Count - 1)
            Dim col As DataGridViewColumn = ordered(x)
            Dim clr As String = If(x <= UBound(ColClr), Trim(ColClr(x)), "")
            Dim w As Integer = Val(ColWdth(x))
            If applySetting = 1 And clr <> "255" Then w = 0
            col.Visible = w > 0
            If w > 0 Then col.Width = w
            If P_Tgt.Rows.Count > 0 Then
                If clr = "" Or (applySetting <> -1 And clr = "255") Then clr = "16777215"
                P_Tgt.Rows(0).Cells(col.Index).Style.BackColor = OleColor(Val(clr))
            End If
        Next
    End Sub

    ' The columns to export: those marked red in the first row, else every visible column.
    Private Function ExportCols(ByVal dg As DataGridView) As List(Of DataGridViewColumn)
        Dim cols As List(Of DataGridViewColumn) = OrderedCols(dg).Where(Function(c) c.Visible).ToList()
        Dim red As List(Of DataGridViewColumn) = cols.Where(Function(c) CellOle(dg, c) = 255).ToList()
        Return If(red.Count > 0, red, cols)
    End Function

    ' The rows to export: the selected rows when the selection spans more than one, else all.
    Private Function ExportRows(ByVal dg As DataGridView) As List(Of DataGridViewRow)
        Dim sel As List(Of DataGridViewRow) = dg.SelectedCells.Cast(Of DataGridViewCell).Select(Function(c) c.OwningRow).Distinct().OrderBy(Function(r) r.Index).ToList()
        If sel.Count > 1 Then Return sel.Where(Function(r) Not r.IsNewRow).ToList()
        Return dg.Rows.Cast(Of DataGridViewRow).Where(Function(r) Not r.IsNewRow).ToList()
    End Function

    Private Function CellText(ByVal r As DataGridViewRow, ByVal c As DataGridViewColumn) As String
        Return r.Cells(c.Index).FormattedValue & ""
    End Function

    Private Function GridTitle(ByVal dg As DataGridView) As String
        Dim f As Form = dg.FindForm
        If f Is Nothing Then Return ""
        Dim l() As Control = f.Controls.Find("lblGSTR", True)
        If l.Length > 0 AndAlso l(0).Text.Trim <> "" Then Return l(0).Text.Replace("&&", "&")
        Return f.Text
    End Function

    Private Sub OpenExport(ByVal path As String)
        On Error Resume Next
        Process.Start(path)
    End Sub

    ''' <summary>
    ''' Writes the grid to book1.csv in PmsReportDirectory for Excel and opens it: the title on the
    ''' rows before StRow1, the captions on StRow1 from column StCol1, then the data.
    ''' </summary>
    Public Sub JK_CopyToExcelOnDgv(ByRef target As DataGridView, Optional ByRef StRow1 As Object = 2, Optional ByRef StCol1 As Object = 1,
                                   Optional ByRef RTitle As Object = Nothing, Optional ByRef myform As Object = Nothing)
        Try
            Dim cols As List(Of DataGridViewColumn) = ExportCols(target)
            Dim pad As String = New String(","c, Math.Max(0, Val(StCol1 & "") - 1))
            Dim q As Func(Of String, String) = Function(s) """" & s.Replace("""", """""") & """"
            Dim sb As New System.Text.StringBuilder
            Dim title As String = If(RTitle Is Nothing OrElse CStr(RTitle) = "", GridTitle(target), CStr(RTitle))
            For i As Integer = 1 To Val(StRow1 & "") - 1
                sb.AppendLine(pad & If(i = 1, q(title), ""))
            Next
            sb.AppendLine(pad & String.Join(",", cols.Select(Function(c) q(c.HeaderText))))
            For Each r As DataGridViewRow In ExportRows(target)
                sb.AppendLine(pad & String.Join(",", cols.Select(Function(c) q(CellText(r, c)))))
            Next
            Dim path As String = PmsReportDirectory & "\book1.csv"
            File.WriteAllText(path, sb.ToString, System.Text.Encoding.Default)
            OpenExport(path)
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information, "PMS")
        End Try
    End Sub

    Private Function HtmlTable(ByVal dg As DataGridView) As String
        Dim e As Func(Of String, String) = AddressOf System.Net.WebUtility.HtmlEncode
        Dim cols As List(Of DataGridViewColumn) = ExportCols(dg)
        Dim sb As New System.Text.StringBuilder
        sb.AppendLine("<HTML><TITLE>" & e(GridTitle(dg)) & "</TITLE><BODY>")
        sb.AppendLine("<TABLE Align=center CELLSPACING=0 BORDER=1 CELLPADDING=3 style=""FONT-SIZE: smaller""><tr>")
        For Each c As DataGridViewColumn In cols
            sb.Append("<td><b>" & e(c.HeaderText) & "</b></td>")
        Next
        sb.AppendLine("</tr>")
        For Each r As DataGridViewRow In ExportRows(dg)
            sb.Append("<tr>")
            For Each c As DataGridViewColumn In cols
                sb.Append("<td>" & e(CellText(r, c)) & "</td>")
            Next
            sb.AppendLine("</tr>")
        Next
        sb.AppendLine("</TABLE></BODY></HTML>")
        Return sb.ToString
    End Function

    ''' <summary>Writes the grid as an HTML table to exword.doc, which Word opens, and opens it.</summary>
    Public Sub ExportToWordOnDgv(Optional ByVal target As DataGridView = Nothing)
        On Error Resume Next
        Dim path As String = PmsReportDirectory & "\exword.doc"
        File.WriteAllText(path, HtmlTable(target))
        OpenExport(path)
    End Sub

    ''' <summary>Writes the grid as an HTML table to exhtml.htm and opens it.</summary>
    Public Sub ExportToHTMLKOnDgv(Optional ByRef target As DataGridView = Nothing)
        On Error Resume Next
        Dim path As String = PmsReportDirectory & "\exhtml.htm"
        File.WriteAllText(path, HtmlTable(target))
        OpenExport(path)
    End Sub

    ''' <summary>
    ''' Writes the grid as text pages of a PDF (Courier, P_Font points, default 8; P_Orientation 2
    ''' landscape) to book1.pdf and opens it. P_RptName and the other flags of JK_ExportToPDF are
    ''' not used: the title heads each page, and with P_NoofPages the page number ends it.
    ''' </summary>
    Public Sub JK_ExportToPDFOnDgv(ByVal P_RptName As String, ByVal P_Tgt As DataGridView, ByVal P_ReportTitle As String, Optional ByVal P_CompanyHeader As Long = 0, Optional ByVal P_ReportHeader As Long = 0, Optional ByVal P_PageFooter As Long = 0, Optional ByVal P_NoofPages As Long = 0, Optional ByVal P_ReportDateTime As Long = 0, Optional ByVal P_ReportDatetimeLocation As String = "", Optional ByVal P_Font As Long = 0, Optional ByVal P_Orientation As Long = 0, Optional ByVal FileType As Short = 0)
        Try
            If P_Tgt.Columns.Count = 0 Then
                MsgBox("Please Open Report First !", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "PMS")
                Exit Sub
            End If
            Dim cols As List(Of DataGridViewColumn) = ExportCols(P_Tgt)
            Dim rows As List(Of DataGridViewRow) = ExportRows(P_Tgt)
            ' Each column is as wide as its longest text, at most 40 characters.
            Dim w As New List(Of Integer)
            For Each c As DataGridViewColumn In cols
                Dim m As Integer = Len(c.HeaderText)
                For Each r As DataGridViewRow In rows
                    m = Math.Max(m, Len(CellText(r, c)))
                Next
                w.Add(Math.Min(m, 40))
            Next
            Dim fmt As Func(Of IEnumerable(Of String), String) =
                Function(vals) String.Join(" ", vals.Select(Function(v, i) If(IsNumeric(v), Left(v, w(i)).PadLeft(w(i)), Left(v, w(i)).PadRight(w(i)))))
            Dim head As String = fmt(cols.Select(Function(c) c.HeaderText))
            Dim body As New List(Of String)
            For Each r As DataGridViewRow In rows
                body.Add(fmt(cols.Select(Function(c) CellText(r, c))))
            Next
            Dim size As Integer = If(P_Font > 0, P_Font, 8)
            Dim pw As Integer = If(P_Orientation = 2, 842, 595), ph As Integer = If(P_Orientation = 2, 595, 842)
            Dim perPage As Integer = Math.Max(1, (ph - 72) \ (size + 2) - 5)
            Dim pages As New List(Of List(Of String))
            For i As Integer = 0 To Math.Max(0, body.Count - 1) Step perPage
                Dim pg As New List(Of String) From {P_ReportTitle, "", head, New String("-"c, Len(head))}
                pg.AddRange(body.Skip(i).Take(perPage))
                If P_NoofPages <> 0 Then pg.Add("") : pg.Add("Page : " & (pages.Count + 1))
                pages.Add(pg)
            Next
            Dim path As String = PmsReportDirectory & "\book1.pdf"
            File.WriteAllBytes(path, TextPdf(pages, pw, ph, size))
            OpenExport(path)
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information, "PMS")
        End Try
    End Sub

    ' One Courier text page per list of lines (PdfPig's document builder, standard font).
    Private Function TextPdf(ByVal pages As List(Of List(Of String)), ByVal pw As Integer, ByVal ph As Integer, ByVal size As Integer) As Byte()
        Dim doc As New UglyToad.PdfPig.Writer.PdfDocumentBuilder()
        Dim font = doc.AddStandard14Font(UglyToad.PdfPig.Fonts.Standard14Fonts.Standard14Font.Courier)
        For Each pg As List(Of String) In pages
            Dim page = doc.AddPage(pw, ph)
            Dim y As Double = ph - 36 - size
            For Each l As String In pg
                If l <> "" Then page.AddText(l, size, New UglyToad.PdfPig.Core.PdfPoint(36, y), font)
                y -= size + 2
            Next
        Next
        Return doc.Build()
    End Function
End Module
