Option Strict Off
Option Explicit On

Imports System.IO
Imports System.Text
Imports System.Windows.Forms

' The shared entry-field helpers that every screen calls as DateFormatDll.Module1.X (or unqualified
' through Imports DateFormatDll / DateFormatDll.Module1): key handling, text selection, blank mask
' dates, the code after the last space of a list entry, and the grid export to Excel.
Namespace Global.DateFormatDll

    Public Module Module1

        ''' <summary>
        ''' Forward key handling of an entry field. Enter (13) moves focus to the next control in the
        ''' tab order of the field's form, the way a Tab would, and the key is consumed. Any other key
        ''' is left as typed. Takes the KeyPressEventArgs of a KeyPress handler or the KeyEventArgs of
        ''' a KeyDown handler; the result is the key code left for the caller (0 once Enter is used).
        ''' </summary>
        Public Function KeyF(ByVal eventArgs As Object) As Integer
            If TypeOf eventArgs Is KeyPressEventArgs Then
                Dim e As KeyPressEventArgs = DirectCast(eventArgs, KeyPressEventArgs)
                If AscW(e.KeyChar) <> 13 Then Return AscW(e.KeyChar)
                e.Handled = True
                MoveFocus(True)
                Return 0
            ElseIf TypeOf eventArgs Is KeyEventArgs Then
                Dim e As KeyEventArgs = DirectCast(eventArgs, KeyEventArgs)
                If e.KeyCode <> Keys.Return Then Return e.KeyCode
                ' The KeyPress that follows would reach the next field and move on a second time.
                e.Handled = True
                e.SuppressKeyPress = True
                MoveFocus(True)
                Return 0
            End If
            Return 0
        End Function

        ''' <summary>
        ''' Backward key handling of an entry field, called from KeyDown: the Up arrow moves focus to
        ''' the previous control in the tab order. Lists, combo boxes, grids and multi-line boxes keep
        ''' the arrow for their own rows. Down is left to the callers, several of which send it on as
        ''' Tab after Keyb. Other keys, and argument types without a key code, are left alone.
        ''' </summary>
        Public Function Keyb(ByVal eventArgs As Object) As Integer
            If Not TypeOf eventArgs Is KeyEventArgs Then Return 0
            Dim e As KeyEventArgs = DirectCast(eventArgs, KeyEventArgs)
            If e.Modifiers <> Keys.None Then Return e.KeyCode
            If e.KeyCode <> Keys.Up Then Return e.KeyCode
            Dim ctl As Control = FocusedControl()
            If ctl Is Nothing OrElse KeepsArrows(ctl) Then Return e.KeyCode
            e.Handled = True
            MoveFocus(False)
            Return 0
        End Function

        ''' <summary>
        ''' Key filter of whole-number boxes: digits, Backspace, Tab and Enter pass; any other key
        ''' code gives 0, which the caller uses to discard the key.
        ''' </summary>
        Public Function KeyValidateFixNum(ByVal keyAscii As Integer) As Integer
            If keyAscii >= 48 AndAlso keyAscii <= 57 Then Return keyAscii
            If keyAscii = 8 OrElse keyAscii = 9 OrElse keyAscii = 13 Then Return keyAscii
            Return 0
        End Function

        ''' <summary>
        ''' Selects the whole text of a box when it gets focus, so typing replaces the old value.
        ''' </summary>
        Public Sub TextSelect(ByVal ctl As Object)
            On Error Resume Next
            If ctl Is Nothing Then Exit Sub
            If TypeOf ctl Is TextBoxBase Then
                DirectCast(ctl, TextBoxBase).SelectAll()
            ElseIf TypeOf ctl Is ComboBox Then
                DirectCast(ctl, ComboBox).SelectAll()
            Else
                ' Other boxes (stand-ins of the old controls) expose SelStart/SelLength.
                ctl.SelStart = 0
                ctl.SelLength = Len(CStr(ctl.Text))
            End If
        End Sub

        ''' <summary>
        ''' True when a masked date box holds no digit at all, only its literals (/ - . :) and
        ''' prompt or blank characters, e.g. "__/__/____" or "  /  /". A partly typed date is not
        ''' blank.
        ''' </summary>
        Public Function IsMaskDateBlank(ByVal ctl As Object) As Boolean
            Return MaskIsBlank(ControlText(ctl))
        End Function

        ''' <summary>
        ''' The same blank test for expiry-date boxes, whose mask is MM/YY or, with UseDateInDMY,
        ''' DD/MM/YYYY. The literals differ only in number, so the test is the same for both.
        ''' </summary>
        Public Function IsMaskDateBlankExp(ByVal ctl As Object, Optional ByVal UseDateInDMY As Boolean = False) As Boolean
            Return MaskIsBlank(ControlText(ctl))
        End Function

        ''' <summary>
        ''' List entries end with their code after the last space, e.g. "RAM TRADERS 145" gives "145".
        ''' Returns the text after the last space of the control's text ("" when it has none).
        ''' </summary>
        Public Function Cutting(ByVal ctl As Object) As String
            Return Cutting1(ControlText(ctl))
        End Function

        ''' <summary>
        ''' Cutting on a plain string: the program's RCutting.
        ''' </summary>
        Public Function Cutting1(ByVal text As String) As String
            Return Convert.ToString(Global.ELDETRO.SK_G_Mod_Globalfunction.RCutting(text))
        End Function

        ''' <summary>
        ''' Writes the grid (flex grid or DataGridView) to an Excel workbook file under the program's
        ''' Export folder, opens it with the program the system has for it, and returns its path.
        ''' </summary>
        Public Function ExportToExcel(ByVal grid As Object) As String
            Return WriteWorkbook(grid, Nothing)
        End Function

        ''' <summary>
        ''' As ExportToExcel, with the company's name, address, phones and tax numbers from the
        ''' company recordset (Mytable1000) in the first rows, above the grid.
        ''' </summary>
        Public Function ExportToExcelWithCompInfo(ByVal grid As Object, ByVal companyRs As Object) As String
            Return WriteWorkbook(grid, companyRs)
        End Function

#Region "helpers"

        Private Function FocusedControl() As Control
            Dim frm As Form = Form.ActiveForm
            If frm IsNot Nothing AndAlso frm.IsMdiContainer AndAlso frm.ActiveMdiChild IsNot Nothing Then frm = frm.ActiveMdiChild
            Dim ctl As Control = Nothing
            If frm IsNot Nothing Then ctl = Innermost(frm.ActiveControl)
            If ctl IsNot Nothing AndAlso ctl.Focused Then Return ctl
            For Each f As Form In Application.OpenForms
                Dim c As Control = FindFocused(f)
                If c IsNot Nothing Then Return c
            Next
            Return ctl
        End Function

        Private Function Innermost(ByVal ctl As Control) As Control
            Do While TypeOf ctl Is ContainerControl AndAlso DirectCast(ctl, ContainerControl).ActiveControl IsNot Nothing
                ctl = DirectCast(ctl, ContainerControl).ActiveControl
            Loop
            Return ctl
        End Function

        Private Function FindFocused(ByVal parent As Control) As Control
            If parent.Focused Then Return parent
            If Not parent.ContainsFocus Then Return Nothing
            For Each c As Control In parent.Controls
                Dim found As Control = FindFocused(c)
                If found IsNot Nothing Then Return found
            Next
            Return Nothing
        End Function

        Private Sub MoveFocus(ByVal forward As Boolean)
            Dim ctl As Control = FocusedControl()
            If ctl Is Nothing Then Exit Sub
            ' A box inside a user control or a flex-grid editor belongs to the form around it.
            Dim frm As Control = ctl.FindForm()
            If frm Is Nothing Then frm = ctl.TopLevelControl
            If frm Is Nothing Then Exit Sub
            frm.SelectNextControl(ctl, forward, True, True, True)
        End Sub

        Private Function KeepsArrows(ByVal ctl As Control) As Boolean
            If TypeOf ctl Is ComboBox OrElse TypeOf ctl Is ListBox OrElse TypeOf ctl Is ListView OrElse
               TypeOf ctl Is TreeView OrElse TypeOf ctl Is DataGridView OrElse TypeOf ctl Is UpDownBase OrElse
               TypeOf ctl Is DateTimePicker OrElse TypeOf ctl Is RadioButton Then Return True
            If TypeOf ctl Is TextBoxBase AndAlso DirectCast(ctl, TextBoxBase).Multiline Then Return True
            Return False
        End Function

        Private Function ControlText(ByVal ctl As Object) As String
            On Error Resume Next
            If ctl Is Nothing Then Return String.Empty
            If TypeOf ctl Is String Then Return DirectCast(ctl, String)
            If TypeOf ctl Is Control Then Return DirectCast(ctl, Control).Text
            Return CStr(ctl.Text)
        End Function

        Private Function MaskIsBlank(ByVal text As String) As Boolean
            If text Is Nothing Then Return True
            For Each ch As Char In text
                If Char.IsLetterOrDigit(ch) Then Return False
            Next
            Return True
        End Function

        Private Function WriteWorkbook(ByVal grid As Object, ByVal companyRs As Object) As String
            Dim rows As New List(Of List(Of String))
            If companyRs IsNot Nothing Then
                For Each line As String In CompanyLines(companyRs)
                    rows.Add(New List(Of String) From {line})
                Next
                rows.Add(New List(Of String))
            End If
            rows.AddRange(GridRows(grid))

            Dim folder As String = Path.Combine(Application.StartupPath, "Export")
            Directory.CreateDirectory(folder)
            Dim file As String = Path.Combine(folder, "Export_" & Now.ToString("yyyyMMdd_HHmmss") & ".xml")
            Dim sb As New StringBuilder()
            sb.AppendLine("<?xml version=""1.0"" encoding=""utf-8""?>")
            sb.AppendLine("<?mso-application progid=""Excel.Sheet""?>")
            sb.AppendLine("<Workbook xmlns=""urn:schemas-microsoft-com:office:spreadsheet"" xmlns:ss=""urn:schemas-microsoft-com:office:spreadsheet"">")
            sb.AppendLine("<Worksheet ss:Name=""Sheet1""><Table>")
            For Each r As List(Of String) In rows
                sb.Append("<Row>")
                For Each v As String In r
                    sb.Append("<Cell><Data ss:Type=""").Append(If(IsPlainNumber(v), "Number", "String")).Append(""">")
                    sb.Append(Security.SecurityElement.Escape(v)).Append("</Data></Cell>")
                Next
                sb.AppendLine("</Row>")
            Next
            sb.AppendLine("</Table></Worksheet></Workbook>")
            System.IO.File.WriteAllText(file, sb.ToString(), New UTF8Encoding(False))

            Try
                Process.Start(New ProcessStartInfo(file) With {.UseShellExecute = True})
            Catch
                ' No program is registered for the file; it stays in the Export folder.
            End Try
            Return file
        End Function

        Private Function GridRows(ByVal grid As Object) As List(Of List(Of String))
            Dim result As New List(Of List(Of String))
            If grid Is Nothing Then Return result
            If TypeOf grid Is DataGridView Then
                Dim dg As DataGridView = DirectCast(grid, DataGridView)
                Dim cols As New List(Of DataGridViewColumn)
                For Each c As DataGridViewColumn In dg.Columns
                    If c.Visible Then cols.Add(c)
                Next
                cols.Sort(Function(a, b) a.DisplayIndex.CompareTo(b.DisplayIndex))
                Dim header As New List(Of String)
                For Each c As DataGridViewColumn In cols
                    header.Add(c.HeaderText)
                Next
                result.Add(header)
                For Each r As DataGridViewRow In dg.Rows
                    If r.IsNewRow OrElse Not r.Visible Then Continue For
                    Dim line As New List(Of String)
                    For Each c As DataGridViewColumn In cols
                        line.Add(Convert.ToString(r.Cells(c.Index).FormattedValue))
                    Next
                    result.Add(line)
                Next
            Else
                ' Flex grid: every row, fixed ones included, cell by cell through TextMatrix.
                Dim rowCount As Integer = CInt(grid.Rows)
                Dim colCount As Integer = CInt(grid.Cols)
                For r As Integer = 0 To rowCount - 1
                    Dim line As New List(Of String)
                    For c As Integer = 0 To colCount - 1
                        line.Add(Convert.ToString(grid.TextMatrix(r, c)))
                    Next
                    result.Add(line)
                Next
            End If
            Return result
        End Function

        Private Function CompanyLines(ByVal rs As Object) As List(Of String)
            Dim lines As New List(Of String)
            lines.Add(FieldText(rs, "name"))
            lines.Add(FieldText(rs, "address1"))
            lines.Add(FieldText(rs, "address2"))
            lines.Add(JoinNonBlank(" - ", FieldText(rs, "city"), FieldText(rs, "pincode")))
            lines.Add(JoinNonBlank(", ", FieldText(rs, "phone1"), FieldText(rs, "phone2"), FieldText(rs, "phone3")))
            Dim tax As String = JoinNonBlank("   ", Labelled("GSTIN: ", FieldText(rs, "bstno")), Labelled("DL No: ", FieldText(rs, "dlno")))
            lines.Add(tax)
            lines.RemoveAll(Function(s) s.Trim() = "")
            Return lines
        End Function

        Private Function FieldText(ByVal rs As Object, ByVal name As String) As String
            Try
                Dim v As Object = rs.Fields(name).Value
                If v Is Nothing OrElse IsDBNull(v) Then Return String.Empty
                Return CStr(v).Trim()
            Catch
                Return String.Empty
            End Try
        End Function

        Private Function Labelled(ByVal label As String, ByVal value As String) As String
            Return If(value = "", "", label & value)
        End Function

        Private Function JoinNonBlank(ByVal sep As String, ByVal ParamArray parts() As String) As String
            Return String.Join(sep, parts.Where(Function(p) p <> ""))
        End Function

        Private Function IsPlainNumber(ByVal v As String) As Boolean
            If String.IsNullOrEmpty(v) Then Return False
            ' Codes such as "007" keep their zeros as text.
            If v.Length > 1 AndAlso v.StartsWith("0") AndAlso Not v.StartsWith("0.") Then Return False
            Dim d As Double
            Return Double.TryParse(v, Globalization.NumberStyles.Float, Globalization.CultureInfo.InvariantCulture, d)
        End Function

#End Region

    End Module

    ''' <summary>
    ''' The same helpers as an object, for the code that holds them in DateFormatDllClass1_definst.
    ''' </summary>
    Public Class Class1

        Public Function KeyF(ByVal eventArgs As Object) As Integer
            Return Module1.KeyF(eventArgs)
        End Function

        Public Function Keyb(ByVal eventArgs As Object) As Integer
            Return Module1.Keyb(eventArgs)
        End Function

        Public Sub TextSelect(ByVal ctl As Object)
            Module1.TextSelect(ctl)
        End Sub

        Public Function IsMaskDateBlank(ByVal ctl As Object) As Boolean
            Return Module1.IsMaskDateBlank(ctl)
        End Function

        Public Function Cutting(ByVal ctl As Object) As String
            Return Module1.Cutting(ctl)
        End Function

        ''' <summary>
        ''' The program's customer list window (its default instance).
        ''' </summary>
        Public ReadOnly Property cusParty As Object
            Get
                Return CallByName(Global.ELDETRO.My.MyProject.Forms, "cusParty", CallType.Get)
            End Get
        End Property

    End Class

End Namespace
