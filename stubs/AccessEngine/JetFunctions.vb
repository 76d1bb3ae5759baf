' Stand-in for the Access database engine (Jet/ACE): the VB/Jet functions Jet SQL calls
' (Val, Nz, Format, Mid, Left, Right, InStr, DateValue, DateAdd, DateDiff, Year, Now, First, Last ...),
' registered as SQLite functions. Dates travel as 'yyyy-MM-dd HH:mm:ss', True as -1.
Imports System.Globalization
Imports System.Text
Imports Mono.Data.Sqlite

Namespace AccessEngine

    Public NotInheritable Class JetFunctions
        Private Sub New()
        End Sub

        Private Shared ReadOnly Inv As CultureInfo = CultureInfo.InvariantCulture

        ' ---------------- conversions ----------------
        Public Shared Function IsNull(o As Object) As Boolean
            Return o Is Nothing OrElse TypeOf o Is DBNull
        End Function

        Public Shared Function ToDate(o As Object) As DateTime?
            If IsNull(o) Then Return Nothing
            If TypeOf o Is DateTime Then Return CDate(o)
            If TypeOf o Is Double OrElse TypeOf o Is Long OrElse TypeOf o Is Integer Then Return DateTime.FromOADate(Convert.ToDouble(o))
            Dim s = o.ToString().Trim()
            Dim d As DateTime
            If DateTime.TryParseExact(s, {"yyyy-MM-dd HH:mm:ss", "yyyy-MM-dd", "yyyy-MM-dd HH:mm:ss.FFFFFFF", "yyyy-MM-ddTHH:mm:ss"}, Inv, DateTimeStyles.None, d) Then Return d
            Dim lit = JetSql.DateLiteral(s)
            If lit IsNot Nothing Then Return DateTime.ParseExact(lit, "yyyy-MM-dd HH:mm:ss", Inv)
            If DateTime.TryParse(s, CultureInfo.CurrentCulture, DateTimeStyles.None, d) Then Return d
            Return Nothing
        End Function

        Public Shared Function ToNum(o As Object) As Double?
            If IsNull(o) Then Return Nothing
            If TypeOf o Is Long OrElse TypeOf o Is Double OrElse TypeOf o Is Integer Then Return Convert.ToDouble(o)
            Dim d As Double
            If Double.TryParse(o.ToString().Trim(), NumberStyles.Float Or NumberStyles.AllowThousands, Inv, d) Then Return d
            Dim dt = ToDate(o)
            If dt.HasValue Then Return dt.Value.ToOADate()
            Return Nothing
        End Function

        Private Shared Function Str_(o As Object) As String
            If IsNull(o) Then Return Nothing
            If TypeOf o Is Double Then Return CDbl(o).ToString("R", Inv)
            Return o.ToString()
        End Function

        Private Shared Function DateOut(d As DateTime?) As Object
            If Not d.HasValue Then Return DBNull.Value
            Return Engine.FormatDate(d.Value)
        End Function

        Private Shared Function Num(d As Double) As Object
            If d = Math.Floor(d) AndAlso Math.Abs(d) < 9.0E+18 Then Return CLng(d)
            Return d
        End Function

        Private Shared Function Bool(b As Boolean) As Object
            Return If(b, -1L, 0L)
        End Function

        Private Shared Function Truth(o As Object) As Boolean
            If IsNull(o) Then Return False
            Dim n = ToNum(o)
            If n.HasValue Then Return n.Value <> 0
            Return String.Equals(o.ToString(), "true", StringComparison.OrdinalIgnoreCase)
        End Function

        ''' <summary>VB Val: the number at the start of the text (spaces ignored).</summary>
        Public Shared Function Val(o As Object) As Object
            If IsNull(o) Then Return DBNull.Value
            If TypeOf o Is Long OrElse TypeOf o Is Double Then Return o
            Return Num(Conversion.Val(o.ToString()))
        End Function

        ''' <summary>VB/Access Format with Access date codes (m = month, n = minute).</summary>
        Public Shared Function Format(o As Object, fmt As String) As Object
            If IsNull(o) Then Return DBNull.Value
            If String.IsNullOrEmpty(fmt) Then Return Str_(o)
            Dim named = NamedDateFormat(fmt)
            Dim isDateFmt = named IsNot Nothing OrElse Text.RegularExpressions.Regex.IsMatch(fmt, "^[dmyhnsqwAMPamp/:\-\.\s,]+$") AndAlso Text.RegularExpressions.Regex.IsMatch(fmt, "[dmyhn]", Text.RegularExpressions.RegexOptions.IgnoreCase)
            Dim dt As DateTime? = Nothing
            If TypeOf o Is DateTime OrElse (TypeOf o Is String AndAlso isDateFmt) Then dt = ToDate(o)
            If dt.HasValue AndAlso (isDateFmt OrElse TypeOf o Is DateTime) Then
                Return dt.Value.ToString(If(named, DotNetDateFormat(fmt)), Inv)
            End If
            Dim n = ToNum(o)
            If n.HasValue AndAlso Not (TypeOf o Is String AndAlso ToDate(o).HasValue AndAlso Not IsNumericText(o.ToString())) Then
                Select Case fmt.ToLowerInvariant()
                    Case "fixed" : Return n.Value.ToString("0.00", Inv)
                    Case "standard" : Return n.Value.ToString("#,##0.00", Inv)
                    Case "percent" : Return (n.Value * 100).ToString("0.00", Inv) & "%"
                    Case "general number" : Return n.Value.ToString(Inv)
                    Case "currency" : Return n.Value.ToString("C", CultureInfo.CurrentCulture)
                    Case "yes/no" : Return If(n.Value <> 0, "Yes", "No")
                    Case "true/false" : Return If(n.Value <> 0, "True", "False")
                End Select
                If isDateFmt Then Return DateTime.FromOADate(n.Value).ToString(If(named, DotNetDateFormat(fmt)), Inv)
                Return n.Value.ToString(fmt, Inv)
            End If
            If fmt = ">" Then Return o.ToString().ToUpperInvariant()
            If fmt = "<" Then Return o.ToString().ToLowerInvariant()
            Return o.ToString()
        End Function

        Private Shared Function IsNumericText(s As String) As Boolean
            Dim d As Double
            Return Double.TryParse(s, NumberStyles.Float, Inv, d)
        End Function

        Private Shared Function NamedDateFormat(fmt As String) As String
            Select Case fmt.ToLowerInvariant()
                Case "short date" : Return "dd/MM/yyyy"
                Case "medium date" : Return "dd-MMM-yy"
                Case "long date" : Return "dddd, MMMM dd, yyyy"
                Case "general date" : Return "dd/MM/yyyy HH:mm:ss"
                Case "short time" : Return "HH:mm"
                Case "medium time" : Return "hh:mm tt"
                Case "long time" : Return "hh:mm:ss tt"
            End Select
            Return Nothing
        End Function

        ''' <summary>Access date pattern → .NET pattern.</summary>
        Public Shared Function DotNetDateFormat(fmt As String) As String
            Dim sb As New StringBuilder
            Dim i = 0
            Dim lastTime = False
            Do While i < fmt.Length
                Dim c = fmt(i)
                Dim j = i
                Do While j < fmt.Length AndAlso Char.ToLowerInvariant(fmt(j)) = Char.ToLowerInvariant(c) : j += 1 : Loop
                Dim run = j - i
                Dim lc = Char.ToLowerInvariant(c)
                If fmt.Substring(i).StartsWith("am/pm", StringComparison.OrdinalIgnoreCase) Then
                    sb.Append("tt") : i += 5 : Continue Do
                End If
                If fmt.Substring(i).StartsWith("a/p", StringComparison.OrdinalIgnoreCase) Then
                    sb.Append("t") : i += 3 : Continue Do
                End If
                Select Case lc
                    Case "m"c
                        Dim rest = fmt.Substring(j).TrimStart(":"c, " "c)
                        Dim minute = (lastTime OrElse rest.StartsWith("s", StringComparison.OrdinalIgnoreCase)) AndAlso run <= 2
                        sb.Append(New String(If(minute, "m"c, "M"c), run))
                        lastTime = False
                    Case "n"c
                        sb.Append(New String("m"c, Math.Min(run, 2)))
                    Case "h"c
                        sb.Append(New String(If(fmt.IndexOf("am/pm", StringComparison.OrdinalIgnoreCase) >= 0, "h"c, "H"c), Math.Min(run, 2)))
                        lastTime = True
                    Case "d"c, "y"c, "s"c
                        sb.Append(New String(lc, run))
                        If lc <> "s"c Then lastTime = False
                    Case "q"c
                        sb.Append("'?'")
                    Case Else
                        If Char.IsLetter(c) Then sb.Append("'" & fmt.Substring(i, run) & "'") Else sb.Append(fmt.Substring(i, run).Replace("/", "'/'").Replace(":", "':'"))
                End Select
                i = j
            Loop
            Return sb.ToString()
        End Function

        ' ---------------- registered functions ----------------
        <SqliteFunction(Name:="val", Arguments:=1, FuncType:=FunctionType.Scalar)>
        Public Class FVal : Inherits SqliteFunction
            Public Overrides Function Invoke(a() As Object) As Object
                Return Val(a(0))
            End Function
        End Class

        <SqliteFunction(Name:="nz", Arguments:=-1, FuncType:=FunctionType.Scalar)>
        Public Class FNz : Inherits SqliteFunction
            Public Overrides Function Invoke(a() As Object) As Object
                If Not IsNull(a(0)) Then Return a(0)
                Return If(a.Length > 1, a(1), "")
            End Function
        End Class

        <SqliteFunction(Name:="jformat", Arguments:=-1, FuncType:=FunctionType.Scalar)>
        Public Class FFormat : Inherits SqliteFunction
            Public Overrides Function Invoke(a() As Object) As Object
                Return Format(a(0), If(a.Length > 1 AndAlso Not IsNull(a(1)), a(1).ToString(), ""))
            End Function
        End Class

        <SqliteFunction(Name:="mid", Arguments:=-1, FuncType:=FunctionType.Scalar)>
        Public Class FMid : Inherits SqliteFunction
            Public Overrides Function Invoke(a() As Object) As Object
                If IsNull(a(0)) Then Return DBNull.Value
                Dim s = Str_(a(0))
                Dim st = CInt(ToNum(a(1)).GetValueOrDefault(1)) - 1
                If st >= s.Length OrElse st < 0 Then Return ""
                If a.Length > 2 AndAlso Not IsNull(a(2)) Then Return s.Substring(st, Math.Max(0, Math.Min(CInt(ToNum(a(2)).GetValueOrDefault(0)), s.Length - st)))
                Return s.Substring(st)
            End Function
        End Class

        <SqliteFunction(Name:="jleft", Arguments:=2, FuncType:=FunctionType.Scalar)>
        Public Class FLeft : Inherits SqliteFunction
            Public Overrides Function Invoke(a() As Object) As Object
                If IsNull(a(0)) Then Return DBNull.Value
                Dim s = Str_(a(0))
                Return s.Substring(0, Math.Max(0, Math.Min(CInt(ToNum(a(1)).GetValueOrDefault(0)), s.Length)))
            End Function
        End Class

        <SqliteFunction(Name:="jright", Arguments:=2, FuncType:=FunctionType.Scalar)>
        Public Class FRight : Inherits SqliteFunction
            Public Overrides Function Invoke(a() As Object) As Object
                If IsNull(a(0)) Then Return DBNull.Value
                Dim s = Str_(a(0))
                Dim n = Math.Max(0, Math.Min(CInt(ToNum(a(1)).GetValueOrDefault(0)), s.Length))
                Return s.Substring(s.Length - n)
            End Function
        End Class

        <SqliteFunction(Name:="len", Arguments:=1, FuncType:=FunctionType.Scalar)>
        Public Class FLen : Inherits SqliteFunction
            Public Overrides Function Invoke(a() As Object) As Object
                If IsNull(a(0)) Then Return DBNull.Value
                Return CLng(Str_(a(0)).Length)
            End Function
        End Class

        <SqliteFunction(Name:="ucase", Arguments:=1, FuncType:=FunctionType.Scalar)>
        Public Class FUCase : Inherits SqliteFunction
            Public Overrides Function Invoke(a() As Object) As Object
                If IsNull(a(0)) Then Return DBNull.Value
                Return Str_(a(0)).ToUpperInvariant()
            End Function
        End Class

        <SqliteFunction(Name:="lcase", Arguments:=1, FuncType:=FunctionType.Scalar)>
        Public Class FLCase : Inherits SqliteFunction
            Public Overrides Function Invoke(a() As Object) As Object
                If IsNull(a(0)) Then Return DBNull.Value
                Return Str_(a(0)).ToLowerInvariant()
            End Function
        End Class

        <SqliteFunction(Name:="jinstr", Arguments:=-1, FuncType:=FunctionType.Scalar)>
        Public Class FInStr : Inherits SqliteFunction
            Public Overrides Function Invoke(a() As Object) As Object
                Dim start = 1
                Dim s1 As Object = a(0), s2 As Object = If(a.Length > 1, a(1), Nothing)
                If a.Length >= 3 Then start = CInt(ToNum(a(0)).GetValueOrDefault(1)) : s1 = a(1) : s2 = a(2)
                If IsNull(s1) OrElse IsNull(s2) Then Return DBNull.Value
                Dim h = Str_(s1), n = Str_(s2)
                If start > h.Length + 1 Then Return 0L
                Return CLng(h.IndexOf(n, Math.Max(start - 1, 0), StringComparison.OrdinalIgnoreCase) + 1)
            End Function
        End Class

        <SqliteFunction(Name:="instrrev", Arguments:=2, FuncType:=FunctionType.Scalar)>
        Public Class FInStrRev : Inherits SqliteFunction
            Public Overrides Function Invoke(a() As Object) As Object
                If IsNull(a(0)) OrElse IsNull(a(1)) Then Return DBNull.Value
                Return CLng(Str_(a(0)).LastIndexOf(Str_(a(1)), StringComparison.OrdinalIgnoreCase) + 1)
            End Function
        End Class

        <SqliteFunction(Name:="str", Arguments:=1, FuncType:=FunctionType.Scalar)>
        Public Class FStr : Inherits SqliteFunction
            Public Overrides Function Invoke(a() As Object) As Object
                Dim n = ToNum(a(0))
                If Not n.HasValue Then Return DBNull.Value
                Return If(n.Value >= 0, " ", "") & n.Value.ToString(Inv)
            End Function
        End Class

        <SqliteFunction(Name:="cstr", Arguments:=1, FuncType:=FunctionType.Scalar)>
        Public Class FCStr : Inherits SqliteFunction
            Public Overrides Function Invoke(a() As Object) As Object
                If IsNull(a(0)) Then Return DBNull.Value
                Return Str_(a(0))
            End Function
        End Class

        <SqliteFunction(Name:="cdbl", Arguments:=1, FuncType:=FunctionType.Scalar)>
        Public Class FCDbl : Inherits SqliteFunction
            Public Overrides Function Invoke(a() As Object) As Object
                Dim n = ToNum(a(0))
                Return If(n.HasValue, CObj(n.Value), DBNull.Value)
            End Function
        End Class

        <SqliteFunction(Name:="ccur", Arguments:=1, FuncType:=FunctionType.Scalar)>
        Public Class FCCur : Inherits SqliteFunction
            Public Overrides Function Invoke(a() As Object) As Object
                Dim n = ToNum(a(0))
                Return If(n.HasValue, CObj(Math.Round(n.Value, 4)), DBNull.Value)
            End Function
        End Class

        <SqliteFunction(Name:="csng", Arguments:=1, FuncType:=FunctionType.Scalar)>
        Public Class FCSng : Inherits SqliteFunction
            Public Overrides Function Invoke(a() As Object) As Object
                Dim n = ToNum(a(0))
                Return If(n.HasValue, CObj(CDbl(CSng(n.Value))), DBNull.Value)
            End Function
        End Class

        <SqliteFunction(Name:="cint", Arguments:=1, FuncType:=FunctionType.Scalar)>
        Public Class FCInt : Inherits SqliteFunction
            Public Overrides Function Invoke(a() As Object) As Object
                Dim n = ToNum(a(0))
                Return If(n.HasValue, CObj(CLng(Math.Round(n.Value))), DBNull.Value)
            End Function
        End Class

        <SqliteFunction(Name:="clng", Arguments:=1, FuncType:=FunctionType.Scalar)>
        Public Class FCLng : Inherits SqliteFunction
            Public Overrides Function Invoke(a() As Object) As Object
                Dim n = ToNum(a(0))
                Return If(n.HasValue, CObj(CLng(Math.Round(n.Value))), DBNull.Value)
            End Function
        End Class

        <SqliteFunction(Name:="cbyte", Arguments:=1, FuncType:=FunctionType.Scalar)>
        Public Class FCByte : Inherits SqliteFunction
            Public Overrides Function Invoke(a() As Object) As Object
                Dim n = ToNum(a(0))
                Return If(n.HasValue, CObj(CLng(Math.Round(n.Value))), DBNull.Value)
            End Function
        End Class

        <SqliteFunction(Name:="cbool", Arguments:=1, FuncType:=FunctionType.Scalar)>
        Public Class FCBool : Inherits SqliteFunction
            Public Overrides Function Invoke(a() As Object) As Object
                If IsNull(a(0)) Then Return DBNull.Value
                Return Bool(Truth(a(0)))
            End Function
        End Class

        <SqliteFunction(Name:="cdate", Arguments:=1, FuncType:=FunctionType.Scalar)>
        Public Class FCDate : Inherits SqliteFunction
            Public Overrides Function Invoke(a() As Object) As Object
                Return DateOut(ToDate(a(0)))
            End Function
        End Class

        <SqliteFunction(Name:="datevalue", Arguments:=1, FuncType:=FunctionType.Scalar)>
        Public Class FDateValue : Inherits SqliteFunction
            Public Overrides Function Invoke(a() As Object) As Object
                Dim d = ToDate(a(0))
                Return DateOut(If(d.HasValue, d.Value.Date, d))
            End Function
        End Class

        <SqliteFunction(Name:="timevalue", Arguments:=1, FuncType:=FunctionType.Scalar)>
        Public Class FTimeValue : Inherits SqliteFunction
            Public Overrides Function Invoke(a() As Object) As Object
                Dim d = ToDate(a(0))
                Return DateOut(If(d.HasValue, New DateTime(1899, 12, 30).Add(d.Value.TimeOfDay), d))
            End Function
        End Class

        <SqliteFunction(Name:="now", Arguments:=0, FuncType:=FunctionType.Scalar)>
        Public Class FNow : Inherits SqliteFunction
            Public Overrides Function Invoke(a() As Object) As Object
                Return DateOut(DateTime.Now)
            End Function
        End Class

        <SqliteFunction(Name:="jdate", Arguments:=0, FuncType:=FunctionType.Scalar)>
        Public Class FDate : Inherits SqliteFunction
            Public Overrides Function Invoke(a() As Object) As Object
                Return DateOut(DateTime.Today)
            End Function
        End Class

        <SqliteFunction(Name:="jtime", Arguments:=0, FuncType:=FunctionType.Scalar)>
        Public Class FTime : Inherits SqliteFunction
            Public Overrides Function Invoke(a() As Object) As Object
                Return DateOut(New DateTime(1899, 12, 30).Add(DateTime.Now.TimeOfDay))
            End Function
        End Class

        <SqliteFunction(Name:="dateserial", Arguments:=3, FuncType:=FunctionType.Scalar)>
        Public Class FDateSerial : Inherits SqliteFunction
            Public Overrides Function Invoke(a() As Object) As Object
                If IsNull(a(0)) OrElse IsNull(a(1)) OrElse IsNull(a(2)) Then Return DBNull.Value
                Return DateOut(DateAndTime.DateSerial(CInt(ToNum(a(0))), CInt(ToNum(a(1))), CInt(ToNum(a(2)))))
            End Function
        End Class

        <SqliteFunction(Name:="dateadd", Arguments:=3, FuncType:=FunctionType.Scalar)>
        Public Class FDateAdd : Inherits SqliteFunction
            Public Overrides Function Invoke(a() As Object) As Object
                Dim d = ToDate(a(2)), n = ToNum(a(1))
                If Not d.HasValue OrElse Not n.HasValue OrElse IsNull(a(0)) Then Return DBNull.Value
                Return DateOut(DateAndTime.DateAdd(a(0).ToString(), n.Value, d.Value))
            End Function
        End Class

        <SqliteFunction(Name:="datediff", Arguments:=-1, FuncType:=FunctionType.Scalar)>
        Public Class FDateDiff : Inherits SqliteFunction
            Public Overrides Function Invoke(a() As Object) As Object
                Dim d1 = ToDate(a(1)), d2 = ToDate(a(2))
                If Not d1.HasValue OrElse Not d2.HasValue OrElse IsNull(a(0)) Then Return DBNull.Value
                Return DateAndTime.DateDiff(a(0).ToString(), d1.Value, d2.Value)
            End Function
        End Class

        <SqliteFunction(Name:="datepart", Arguments:=-1, FuncType:=FunctionType.Scalar)>
        Public Class FDatePart : Inherits SqliteFunction
            Public Overrides Function Invoke(a() As Object) As Object
                Dim d = ToDate(a(1))
                If Not d.HasValue OrElse IsNull(a(0)) Then Return DBNull.Value
                Return CLng(DateAndTime.DatePart(a(0).ToString(), d.Value))
            End Function
        End Class

        <SqliteFunction(Name:="year", Arguments:=1, FuncType:=FunctionType.Scalar)>
        Public Class FYear : Inherits SqliteFunction
            Public Overrides Function Invoke(a() As Object) As Object
                Dim d = ToDate(a(0))
                Return If(d.HasValue, CObj(CLng(d.Value.Year)), DBNull.Value)
            End Function
        End Class

        <SqliteFunction(Name:="month", Arguments:=1, FuncType:=FunctionType.Scalar)>
        Public Class FMonth : Inherits SqliteFunction
            Public Overrides Function Invoke(a() As Object) As Object
                Dim d = ToDate(a(0))
                Return If(d.HasValue, CObj(CLng(d.Value.Month)), DBNull.Value)
            End Function
        End Class

        <SqliteFunction(Name:="day", Arguments:=1, FuncType:=FunctionType.Scalar)>
        Public Class FDay : Inherits SqliteFunction
            Public Overrides Function Invoke(a() As Object) As Object
                Dim d = ToDate(a(0))
                Return If(d.HasValue, CObj(CLng(d.Value.Day)), DBNull.Value)
            End Function
        End Class

        <SqliteFunction(Name:="hour", Arguments:=1, FuncType:=FunctionType.Scalar)>
        Public Class FHour : Inherits SqliteFunction
            Public Overrides Function Invoke(a() As Object) As Object
                Dim d = ToDate(a(0))
                Return If(d.HasValue, CObj(CLng(d.Value.Hour)), DBNull.Value)
            End Function
        End Class

        <SqliteFunction(Name:="minute", Arguments:=1, FuncType:=FunctionType.Scalar)>
        Public Class FMinute : Inherits SqliteFunction
            Public Overrides Function Invoke(a() As Object) As Object
                Dim d = ToDate(a(0))
                Return If(d.HasValue, CObj(CLng(d.Value.Minute)), DBNull.Value)
            End Function
        End Class

        <SqliteFunction(Name:="weekday", Arguments:=-1, FuncType:=FunctionType.Scalar)>
        Public Class FWeekday : Inherits SqliteFunction
            Public Overrides Function Invoke(a() As Object) As Object
                Dim d = ToDate(a(0))
                Return If(d.HasValue, CObj(CLng(d.Value.DayOfWeek) + 1), DBNull.Value)
            End Function
        End Class

        <SqliteFunction(Name:="monthname", Arguments:=-1, FuncType:=FunctionType.Scalar)>
        Public Class FMonthName : Inherits SqliteFunction
            Public Overrides Function Invoke(a() As Object) As Object
                Dim n = ToNum(a(0))
                If Not n.HasValue Then Return DBNull.Value
                Dim abbrev = a.Length > 1 AndAlso Truth(a(1))
                Return If(abbrev, Inv.DateTimeFormat.AbbreviatedMonthNames, Inv.DateTimeFormat.MonthNames)(CInt(n.Value) - 1)
            End Function
        End Class

        <SqliteFunction(Name:="jisnull", Arguments:=1, FuncType:=FunctionType.Scalar)>
        Public Class FIsNull : Inherits SqliteFunction
            Public Overrides Function Invoke(a() As Object) As Object
                Return Bool(IsNull(a(0)))
            End Function
        End Class

        <SqliteFunction(Name:="isnumeric", Arguments:=1, FuncType:=FunctionType.Scalar)>
        Public Class FIsNumeric : Inherits SqliteFunction
            Public Overrides Function Invoke(a() As Object) As Object
                If IsNull(a(0)) Then Return Bool(False)
                If TypeOf a(0) Is Long OrElse TypeOf a(0) Is Double Then Return Bool(True)
                Dim d As Double
                Return Bool(Double.TryParse(a(0).ToString().Trim(), NumberStyles.Any, Inv, d))
            End Function
        End Class

        <SqliteFunction(Name:="isdate", Arguments:=1, FuncType:=FunctionType.Scalar)>
        Public Class FIsDate : Inherits SqliteFunction
            Public Overrides Function Invoke(a() As Object) As Object
                Return Bool(Not (TypeOf a(0) Is Long OrElse TypeOf a(0) Is Double) AndAlso ToDate(a(0)).HasValue)
            End Function
        End Class

        <SqliteFunction(Name:="space", Arguments:=1, FuncType:=FunctionType.Scalar)>
        Public Class FSpace : Inherits SqliteFunction
            Public Overrides Function Invoke(a() As Object) As Object
                Return New String(" "c, Math.Max(0, CInt(ToNum(a(0)).GetValueOrDefault(0))))
            End Function
        End Class

        <SqliteFunction(Name:="jstring", Arguments:=2, FuncType:=FunctionType.Scalar)>
        Public Class FString : Inherits SqliteFunction
            Public Overrides Function Invoke(a() As Object) As Object
                If IsNull(a(1)) Then Return DBNull.Value
                Dim ch = If(TypeOf a(1) Is Long, ChrW(CInt(a(1))), Str_(a(1))(0))
                Return New String(ch, Math.Max(0, CInt(ToNum(a(0)).GetValueOrDefault(0))))
            End Function
        End Class

        <SqliteFunction(Name:="chr", Arguments:=1, FuncType:=FunctionType.Scalar)>
        Public Class FChr : Inherits SqliteFunction
            Public Overrides Function Invoke(a() As Object) As Object
                If IsNull(a(0)) Then Return DBNull.Value
                Return ChrW(CInt(ToNum(a(0)).GetValueOrDefault(0))).ToString()
            End Function
        End Class

        <SqliteFunction(Name:="asc", Arguments:=1, FuncType:=FunctionType.Scalar)>
        Public Class FAsc : Inherits SqliteFunction
            Public Overrides Function Invoke(a() As Object) As Object
                If IsNull(a(0)) OrElse Str_(a(0)).Length = 0 Then Return DBNull.Value
                Return CLng(AscW(Str_(a(0))(0)))
            End Function
        End Class

        <SqliteFunction(Name:="strcomp", Arguments:=-1, FuncType:=FunctionType.Scalar)>
        Public Class FStrComp : Inherits SqliteFunction
            Public Overrides Function Invoke(a() As Object) As Object
                If IsNull(a(0)) OrElse IsNull(a(1)) Then Return DBNull.Value
                Dim textMode = a.Length < 3 OrElse ToNum(a(2)).GetValueOrDefault(0) <> 0
                Return CLng(Math.Sign(String.Compare(Str_(a(0)), Str_(a(1)), If(textMode, StringComparison.OrdinalIgnoreCase, StringComparison.Ordinal))))
            End Function
        End Class

        <SqliteFunction(Name:="sgn", Arguments:=1, FuncType:=FunctionType.Scalar)>
        Public Class FSgn : Inherits SqliteFunction
            Public Overrides Function Invoke(a() As Object) As Object
                Dim n = ToNum(a(0))
                Return If(n.HasValue, CObj(CLng(Math.Sign(n.Value))), DBNull.Value)
            End Function
        End Class

        <SqliteFunction(Name:="fix", Arguments:=1, FuncType:=FunctionType.Scalar)>
        Public Class FFix : Inherits SqliteFunction
            Public Overrides Function Invoke(a() As Object) As Object
                Dim n = ToNum(a(0))
                Return If(n.HasValue, Num(Math.Truncate(n.Value)), DBNull.Value)
            End Function
        End Class

        <SqliteFunction(Name:="jint", Arguments:=1, FuncType:=FunctionType.Scalar)>
        Public Class FInt : Inherits SqliteFunction
            Public Overrides Function Invoke(a() As Object) As Object
                Dim n = ToNum(a(0))
                Return If(n.HasValue, Num(Math.Floor(n.Value)), DBNull.Value)
            End Function
        End Class

        <SqliteFunction(Name:="sqr", Arguments:=1, FuncType:=FunctionType.Scalar)>
        Public Class FSqr : Inherits SqliteFunction
            Public Overrides Function Invoke(a() As Object) As Object
                Dim n = ToNum(a(0))
                Return If(n.HasValue, CObj(Math.Sqrt(n.Value)), DBNull.Value)
            End Function
        End Class

        <SqliteFunction(Name:="switch", Arguments:=-1, FuncType:=FunctionType.Scalar)>
        Public Class FSwitch : Inherits SqliteFunction
            Public Overrides Function Invoke(a() As Object) As Object
                For i = 0 To a.Length - 2 Step 2
                    If Truth(a(i)) Then Return a(i + 1)
                Next
                Return DBNull.Value
            End Function
        End Class

        <SqliteFunction(Name:="choose", Arguments:=-1, FuncType:=FunctionType.Scalar)>
        Public Class FChoose : Inherits SqliteFunction
            Public Overrides Function Invoke(a() As Object) As Object
                Dim n = CInt(ToNum(a(0)).GetValueOrDefault(0))
                If n < 1 OrElse n >= a.Length Then Return DBNull.Value
                Return a(n)
            End Function
        End Class

        <SqliteFunction(Name:="jfirst", Arguments:=1, FuncType:=FunctionType.Aggregate)>
        Public Class FFirst : Inherits SqliteFunction
            Public Overrides Sub [Step](a() As Object, stepNumber As Integer, ByRef contextData As Object)
                If stepNumber = 1 Then contextData = New Object() {a(0)}
            End Sub
            Public Overrides Function Final(contextData As Object) As Object
                Return If(contextData Is Nothing, DBNull.Value, DirectCast(contextData, Object())(0))
            End Function
        End Class

        <SqliteFunction(Name:="jlast", Arguments:=1, FuncType:=FunctionType.Aggregate)>
        Public Class FLast : Inherits SqliteFunction
            Public Overrides Sub [Step](a() As Object, stepNumber As Integer, ByRef contextData As Object)
                contextData = New Object() {a(0)}
            End Sub
            Public Overrides Function Final(contextData As Object) As Object
                Return If(contextData Is Nothing, DBNull.Value, DirectCast(contextData, Object())(0))
            End Function
        End Class
    End Class

End Namespace
