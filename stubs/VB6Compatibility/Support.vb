' Stand-in for Microsoft.VisualBasic.Compatibility.VB6.Support (VB6 compatibility library): the helpers the
' upgraded forms call (Format with VB6 format strings, twips/pixel conversion at the screen DPI, font changes,
' list item strings/data, CopyArray, ShowForm, GetActiveControl) and the VB6 constant enums they use.
Imports System.Globalization
Imports System.Text

Namespace Microsoft.VisualBasic.Compatibility.VB6

    Public Enum ShiftConstants As Short
        ShiftMask = 1
        CtrlMask = 2
        AltMask = 4
    End Enum

    Public Enum CtrlConstants As Short
        CtrlMask = 2
    End Enum

    Public Enum MouseButtonConstants As Short
        LeftButton = 1
        RightButton = 2
        MiddleButton = 4
    End Enum

    Public Enum FormShowConstants As Short
        Modeless = 0
        Modal = 1
    End Enum

    Public Module Support

        Private m_TwipsPerPixelX As Single
        Private m_TwipsPerPixelY As Single

        Private Sub ReadDpi()
            If m_TwipsPerPixelX <> 0 Then Exit Sub
            Dim dpiX As Single = 96, dpiY As Single = 96
            Try
                Using g As Graphics = Graphics.FromHwnd(IntPtr.Zero)
                    If g.DpiX > 0 Then dpiX = g.DpiX
                    If g.DpiY > 0 Then dpiY = g.DpiY
                End Using
            Catch
                ' no display: keep 96 dpi
            End Try
            m_TwipsPerPixelX = 1440.0F / dpiX
            m_TwipsPerPixelY = 1440.0F / dpiY
        End Sub

        Public Function TwipsPerPixelX() As Single
            ReadDpi()
            Return m_TwipsPerPixelX
        End Function

        Public Function TwipsPerPixelY() As Single
            ReadDpi()
            Return m_TwipsPerPixelY
        End Function

        Public Function TwipsToPixelsX(ByVal X As Double) As Double
            Return X / TwipsPerPixelX()
        End Function

        Public Function TwipsToPixelsY(ByVal Y As Double) As Double
            Return Y / TwipsPerPixelY()
        End Function

        Public Function PixelsToTwipsX(ByVal X As Double) As Double
            Return X * TwipsPerPixelX()
        End Function

        Public Function PixelsToTwipsY(ByVal Y As Double) As Double
            Return Y * TwipsPerPixelY()
        End Function

        ' User scale (VB6 ScaleLeft/ScaleWidth) <-> pixels of a control originally OriginalWidthInPixels wide.
        Public Function ToPixelsUserX(ByVal X As Double, ByVal ScaleLeft As Double, ByVal ScaleWidth As Double, ByVal OriginalWidthInPixels As Integer) As Double
            Return (X - ScaleLeft) * OriginalWidthInPixels / ScaleWidth
        End Function

        Public Function ToPixelsUserY(ByVal Y As Double, ByVal ScaleTop As Double, ByVal ScaleHeight As Double, ByVal OriginalHeightInPixels As Integer) As Double
            Return (Y - ScaleTop) * OriginalHeightInPixels / ScaleHeight
        End Function

        Public Function ToPixelsUserWidth(ByVal Width As Double, ByVal ScaleWidth As Double, ByVal OriginalWidthInPixels As Integer) As Double
            Return Width * OriginalWidthInPixels / ScaleWidth
        End Function

        Public Function ToPixelsUserHeight(ByVal Height As Double, ByVal ScaleHeight As Double, ByVal OriginalHeightInPixels As Integer) As Double
            Return Height * OriginalHeightInPixels / ScaleHeight
        End Function

        Public Function FromPixelsUserX(ByVal X As Double, ByVal ScaleLeft As Double, ByVal ScaleWidth As Double, ByVal OriginalWidthInPixels As Integer) As Double
            Return X * ScaleWidth / OriginalWidthInPixels + ScaleLeft
        End Function

        Public Function FromPixelsUserY(ByVal Y As Double, ByVal ScaleTop As Double, ByVal ScaleHeight As Double, ByVal OriginalHeightInPixels As Integer) As Double
            Return Y * ScaleHeight / OriginalHeightInPixels + ScaleTop
        End Function

        ' ---- fonts: a copy of the font with one attribute changed ----
        Public Function FontChangeSize(ByVal CurrentFont As Font, ByVal Size As Single) As Font
            Return New Font(CurrentFont.FontFamily, Size, CurrentFont.Style, CurrentFont.Unit, CurrentFont.GdiCharSet, CurrentFont.GdiVerticalFont)
        End Function

        Public Function FontChangeName(ByVal CurrentFont As Font, ByVal Name As String) As Font
            Return New Font(Name, CurrentFont.Size, CurrentFont.Style, CurrentFont.Unit, CurrentFont.GdiCharSet, CurrentFont.GdiVerticalFont)
        End Function

        Private Function ChangeStyle(ByVal CurrentFont As Font, ByVal flag As FontStyle, ByVal value As Boolean) As Font
            Dim st As FontStyle = CurrentFont.Style
            If value Then st = st Or flag Else st = st And Not flag
            Return New Font(CurrentFont, st)
        End Function

        Public Function FontChangeBold(ByVal CurrentFont As Font, ByVal Bold As Boolean) As Font
            Return ChangeStyle(CurrentFont, FontStyle.Bold, Bold)
        End Function

        Public Function FontChangeItalic(ByVal CurrentFont As Font, ByVal Italic As Boolean) As Font
            Return ChangeStyle(CurrentFont, FontStyle.Italic, Italic)
        End Function

        Public Function FontChangeUnderline(ByVal CurrentFont As Font, ByVal Underline As Boolean) As Font
            Return ChangeStyle(CurrentFont, FontStyle.Underline, Underline)
        End Function

        Public Function FontChangeStrikeout(ByVal CurrentFont As Font, ByVal Strikeout As Boolean) As Font
            Return ChangeStyle(CurrentFont, FontStyle.Strikeout, Strikeout)
        End Function

        Public Function FontChangeGdiCharSet(ByVal CurrentFont As Font, ByVal GdiCharSet As Byte) As Font
            Return New Font(CurrentFont.FontFamily, CurrentFont.Size, CurrentFont.Style, CurrentFont.Unit, GdiCharSet, CurrentFont.GdiVerticalFont)
        End Function

        ' ---- list items with VB6 ItemData ----
        Private Function ItemsOf(ByVal ListControl As Object) As IList
            If TypeOf ListControl Is ListBox Then Return DirectCast(ListControl, ListBox).Items
            If TypeOf ListControl Is ComboBox Then Return DirectCast(ListControl, ComboBox).Items
            Return DirectCast(CallByName(ListControl, "Items", CallType.Get), IList)
        End Function

        Public Function GetItemString(ByVal LB As Object, ByVal Index As Integer) As String
            Dim item As Object = ItemsOf(LB)(Index)
            If TypeOf item Is ListBoxItem Then Return DirectCast(item, ListBoxItem).ItemString
            If item Is Nothing Then Return ""
            Return item.ToString()
        End Function

        Public Sub SetItemString(ByVal LB As Object, ByVal Index As Integer, ByVal Item As String)
            Dim items As IList = ItemsOf(LB)
            Dim old As Object = items(Index)
            If TypeOf old Is ListBoxItem Then
                items(Index) = New ListBoxItem(Item, DirectCast(old, ListBoxItem).ItemData)
            Else
                items(Index) = Item
            End If
        End Sub

        Public Function GetItemData(ByVal LB As Object, ByVal Index As Integer) As Integer
            Dim item As Object = ItemsOf(LB)(Index)
            If TypeOf item Is ListBoxItem Then Return DirectCast(item, ListBoxItem).ItemData
            Return 0
        End Function

        Public Sub SetItemData(ByVal LB As Object, ByVal Index As Integer, ByVal ItemData As Integer)
            Dim items As IList = ItemsOf(LB)
            Dim old As Object = items(Index)
            Dim text As String
            If TypeOf old Is ListBoxItem Then
                text = DirectCast(old, ListBoxItem).ItemString
            ElseIf old Is Nothing Then
                text = ""
            Else
                text = old.ToString()
            End If
            items(Index) = New ListBoxItem(text, ItemData)
        End Sub

        Public Function CopyArray(ByVal SourceArray As Array) As Array
            If SourceArray Is Nothing Then Return Nothing
            Return DirectCast(SourceArray.Clone(), Array)
        End Function

        Public Sub ShowForm(ByVal Form As Form, Optional ByVal Modal As Integer = 0, Optional ByVal OwnerForm As Form = Nothing)
            If Modal = FormShowConstants.Modal Then
                If OwnerForm Is Nothing Then Form.ShowDialog() Else Form.ShowDialog(OwnerForm)
            Else
                If OwnerForm Is Nothing Then Form.Show() Else Form.Show(OwnerForm)
            End If
        End Sub

        Public Function GetActiveControl() As Control
            Dim f As Form = Form.ActiveForm
            If f Is Nothing Then Return Nothing
            If f.IsMdiContainer AndAlso f.ActiveMdiChild IsNot Nothing Then f = f.ActiveMdiChild
            Dim c As Control = f.ActiveControl
            While TypeOf c Is ContainerControl AndAlso DirectCast(c, ContainerControl).ActiveControl IsNot Nothing
                c = DirectCast(c, ContainerControl).ActiveControl
            End While
            Return c
        End Function

        ' ---- Format with VB6 format strings ----
        Public Function Format(ByVal Expression As Object, Optional ByVal Style As String = "", Optional ByVal DayOfWeek As FirstDayOfWeek = FirstDayOfWeek.Sunday, Optional ByVal WeekOfYear As FirstWeekOfYear = FirstWeekOfYear.Jan1) As String
            If Expression Is Nothing OrElse TypeOf Expression Is DBNull Then Return ""
            If Style Is Nothing Then Style = ""
            If TypeOf Expression Is String Then
                Dim s As String = DirectCast(Expression, String)
                If Style.Length = 0 Then Return s
                If Information.IsNumeric(s) AndAlso Not LooksLikeDateStyle(Style) Then
                    Expression = CDbl(s)
                ElseIf Information.IsDate(s) Then
                    Expression = CDate(s)
                ElseIf IsStringStyle(Style) Then
                    Return FormatString(s, Style)
                Else
                    Return s
                End If
            End If
            If Style.Length = 0 Then
                If TypeOf Expression Is Date Then Return Strings.Format(Expression)
                Return CStr(Expression)
            End If
            If IsNamedStyle(Style) Then Return Strings.Format(Expression, Style)
            If TypeOf Expression Is Date Then
                Return DirectCast(Expression, Date).ToString(DateStyleToNet(Style), CultureInfo.CurrentCulture)
            End If
            If TypeOf Expression Is Boolean Then Expression = If(CBool(Expression), -1, 0)
            If LooksLikeDateStyle(Style) AndAlso Information.IsNumeric(Expression) Then
                Return Date.FromOADate(CDbl(Expression)).ToString(DateStyleToNet(Style), CultureInfo.CurrentCulture)
            End If
            If TypeOf Expression Is Decimal Then Return DirectCast(Expression, Decimal).ToString(Style, CultureInfo.CurrentCulture)
            If Information.IsNumeric(Expression) Then Return CDbl(Expression).ToString(Style, CultureInfo.CurrentCulture)
            Return Strings.Format(Expression, Style)
        End Function

        Private ReadOnly NamedStyles As String() = {"general number", "currency", "fixed", "standard", "percent", "scientific", "yes/no", "true/false", "on/off", "general date", "long date", "medium date", "short date", "long time", "medium time", "short time"}

        Private Function IsNamedStyle(ByVal Style As String) As Boolean
            Return Array.IndexOf(NamedStyles, Style.Trim().ToLowerInvariant()) >= 0
        End Function

        Private Function IsStringStyle(ByVal Style As String) As Boolean
            Return Style.IndexOfAny(New Char() {"@"c, "&"c, "<"c, ">"c, "!"c}) >= 0
        End Function

        ' A style with d/y/m/h/n/s (outside quotes) is a date/time style; numeric styles use 0 # . , % E.
        Private Function LooksLikeDateStyle(ByVal Style As String) As Boolean
            Dim inQuote As Boolean = False
            For i As Integer = 0 To Style.Length - 1
                Dim c As Char = Char.ToLowerInvariant(Style(i))
                If c = """"c Then inQuote = Not inQuote : Continue For
                If inQuote Then Continue For
                If c = "\"c Then i += 1 : Continue For
                If "dymhns".IndexOf(c) >= 0 Then Return True
                If c = "a"c AndAlso Style.Substring(i).ToLowerInvariant().StartsWith("am") Then Return True
            Next
            Return False
        End Function

        ' VB6 string styles: @ (char or space), & (char or nothing), < lower, > upper, ! left to right.
        Private Function FormatString(ByVal s As String, ByVal Style As String) As String
            If Style.IndexOf("<"c) >= 0 Then s = s.ToLower()
            If Style.IndexOf(">"c) >= 0 Then s = s.ToUpper()
            Dim slots As Integer = 0
            For Each c As Char In Style
                If c = "@"c OrElse c = "&"c Then slots += 1
            Next
            If slots = 0 Then Return s
            Dim leftToRight As Boolean = Style.IndexOf("!"c) >= 0
            Dim sb As New StringBuilder()
            If leftToRight Then
                Dim p As Integer = 0
                For Each c As Char In Style
                    If c = "@"c OrElse c = "&"c Then
                        If p < s.Length Then
                            sb.Append(s(p)) : p += 1
                        ElseIf c = "@"c Then
                            sb.Append(" "c)
                        End If
                    ElseIf c <> "!"c AndAlso c <> "<"c AndAlso c <> ">"c Then
                        sb.Append(c)
                    End If
                Next
                Return sb.ToString()
            End If
            ' right to left: placeholders are filled from the end of the string
            Dim p2 As Integer = s.Length - 1
            For i As Integer = Style.Length - 1 To 0 Step -1
                Dim c As Char = Style(i)
                If c = "@"c OrElse c = "&"c Then
                    If p2 >= 0 Then
                        sb.Insert(0, s(p2)) : p2 -= 1
                    ElseIf c = "@"c Then
                        sb.Insert(0, " "c)
                    End If
                ElseIf c <> "<"c AndAlso c <> ">"c Then
                    sb.Insert(0, c)
                End If
            Next
            If p2 >= 0 Then sb.Insert(0, s.Substring(0, p2 + 1))
            Return sb.ToString()
        End Function

        ' Turns a VB6 date/time style into a .NET custom format: VB6 letters are case-insensitive, m after h (or
        ' before s) means minutes, n is minutes, AM/PM, A/P and AMPM select the 12-hour clock.
        Private Function DateStyleToNet(ByVal Style As String) As String
            Dim lower As String = Style.ToLowerInvariant()
            Dim twelve As Boolean = lower.Contains("am/pm") OrElse lower.Contains("a/p") OrElse lower.Contains("ampm")
            Dim sb As New StringBuilder()
            Dim lastWasHour As Boolean = False
            Dim i As Integer = 0
            While i < Style.Length
                Dim c As Char = Style(i)
                Dim lc As Char = Char.ToLowerInvariant(c)
                Dim run As Integer = 1
                While i + run < Style.Length AndAlso Char.ToLowerInvariant(Style(i + run)) = lc AndAlso "dymhns".IndexOf(lc) >= 0
                    run += 1
                End While
                Select Case lc
                    Case """"c
                        Dim j As Integer = Style.IndexOf(""""c, i + 1)
                        If j < 0 Then j = Style.Length - 1
                        sb.Append("'"c).Append(Style.Substring(i + 1, j - i - 1).Replace("'", "\'")).Append("'"c)
                        i = j + 1
                        Continue While
                    Case "\"c
                        If i + 1 < Style.Length Then sb.Append("\"c).Append(Style(i + 1))
                        i += 2
                        Continue While
                    Case "d"c
                        sb.Append(New String("d"c, Math.Min(run, 4)))
                        lastWasHour = False
                    Case "y"c
                        If run >= 3 Then sb.Append("yyyy") Else sb.Append("yy")
                        lastWasHour = False
                    Case "h"c
                        sb.Append(New String(If(twelve, "h"c, "H"c), Math.Min(run, 2)))
                        lastWasHour = True
                        i += run
                        Continue While
                    Case "n"c
                        sb.Append(New String("m"c, Math.Min(run, 2)))
                    Case "m"c
                        Dim nextIsSecond As Boolean = False
                        Dim k As Integer = i + run
                        While k < Style.Length AndAlso Not Char.IsLetter(Style(k))
                            k += 1
                        End While
                        If k < Style.Length AndAlso Char.ToLowerInvariant(Style(k)) = "s"c Then nextIsSecond = True
                        If run <= 2 AndAlso (lastWasHour OrElse nextIsSecond) Then
                            sb.Append(New String("m"c, run))
                        Else
                            sb.Append(New String("M"c, Math.Min(run, 4)))
                        End If
                    Case "s"c
                        sb.Append(New String("s"c, Math.Min(run, 2)))
                    Case "a"c
                        If lower.Substring(i).StartsWith("am/pm") Then
                            sb.Append("tt") : i += 5 : Continue While
                        ElseIf lower.Substring(i).StartsWith("ampm") Then
                            sb.Append("tt") : i += 4 : Continue While
                        ElseIf lower.Substring(i).StartsWith("a/p") Then
                            sb.Append("t") : i += 3 : Continue While
                        Else
                            sb.Append("\a")
                        End If
                    Case "/"c
                        sb.Append("/")
                    Case ":"c
                        sb.Append(":")
                    Case Else
                        If Char.IsLetter(c) OrElse c = "%"c OrElse c = "'"c Then sb.Append("\"c)
                        sb.Append(c)
                End Select
                If lc <> "h"c AndAlso Char.IsLetter(c) Then lastWasHour = False
                i += run
            End While
            Return sb.ToString()
        End Function

    End Module

    ' A list item that carries VB6 ItemData beside its text.
    Public Class ListBoxItem
        Public ItemString As String
        Public ItemData As Integer

        Public Sub New(ByVal ItemString As String, ByVal ItemData As Integer)
            Me.ItemString = ItemString
            Me.ItemData = ItemData
        End Sub

        Public Overrides Function ToString() As String
            Return ItemString
        End Function
    End Class

End Namespace
