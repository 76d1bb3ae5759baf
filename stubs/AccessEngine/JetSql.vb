' Stand-in for the Access database engine (Jet/ACE): translates the Jet SQL dialect the program
' writes into SQLite SQL (date literals, DELETE *, TOP n, string joins, True = -1, Jet functions,
' UPDATE/DELETE with JOIN, SELECT INTO, IN 'file', Jet DDL types). Values in the program's own
' SQL text stay as given.
Imports System.Globalization
Imports System.Text
Imports System.Text.RegularExpressions

Namespace AccessEngine

    Public Module JetSql

        Friend Enum TK
            WS
            Word
            Ident   ' [bracketed] or `quoted`
            Str
            Num
            Op
            Param
        End Enum

        Friend Class Tok
            Public Kind As TK
            Public Text As String
            Public Sub New(k As TK, t As String)
                Kind = k : Text = t
            End Sub
            Public Function IsWord(ParamArray w As String()) As Boolean
                If Kind <> TK.Word Then Return False
                For Each x In w
                    If String.Equals(Text, x, StringComparison.OrdinalIgnoreCase) Then Return True
                Next
                Return False
            End Function
            Public Function IsOp(o As String) As Boolean
                Return Kind = TK.Op AndAlso Text = o
            End Function
            Public Overrides Function ToString() As String
                Return Text
            End Function
        End Class

        Private ReadOnly TextFunctions As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase) From {
            "trim", "ltrim", "rtrim", "ucase", "lcase", "upper", "lower", "mid", "left", "right", "jleft", "jright",
            "format", "jformat", "str", "cstr", "chr", "space", "string", "replace", "substr", "jstring"}

        Private ReadOnly Renames As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase) From {
            {"left", "jleft"}, {"right", "jright"}, {"isnull", "jisnull"}, {"format", "jformat"}, {"first", "jfirst"},
            {"last", "jlast"}, {"string", "jstring"}, {"instr", "jinstr"}, {"int", "jint"}}

        Private ReadOnly KeywordNames As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase) From {
            "group", "order", "index", "transaction", "check", "default", "column", "references", "limit", "table", "values", "case", "key", "action"}

        Private ReadOnly TextTypes As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase) From {
            "text", "varchar", "char", "memo", "longtext", "nvarchar", "nchar", "character", "ntext", "string", "note", "longchar"}

        Public Function IsDdl(sql As String) As Boolean
            Return Regex.IsMatch(sql, "^\s*(CREATE|ALTER|DROP|ATTACH|DETACH)\b", RegexOptions.IgnoreCase) OrElse sql.IndexOf("CREATE TABLE", StringComparison.OrdinalIgnoreCase) >= 0
        End Function

        ' ---------------- tokenizer ----------------
        Friend Function Tokenize(sql As String) As List(Of Tok)
            Dim r As New List(Of Tok)
            Dim i = 0, n = sql.Length
            Do While i < n
                Dim c = sql(i)
                If Char.IsWhiteSpace(c) Then
                    Dim j = i
                    Do While j < n AndAlso Char.IsWhiteSpace(sql(j)) : j += 1 : Loop
                    r.Add(New Tok(TK.WS, sql.Substring(i, j - i))) : i = j
                ElseIf c = "'"c OrElse c = """"c Then
                    Dim sb As New StringBuilder
                    Dim j = i + 1
                    Do While j < n
                        If sql(j) = c Then
                            If j + 1 < n AndAlso sql(j + 1) = c Then sb.Append(c) : j += 2 : Continue Do
                            Exit Do
                        End If
                        sb.Append(sql(j)) : j += 1
                    Loop
                    r.Add(New Tok(TK.Str, "'" & sb.ToString().Replace("'", "''") & "'")) : i = Math.Min(j + 1, n)
                ElseIf c = "["c OrElse c = "`"c Then
                    Dim e = sql.IndexOf(If(c = "["c, "]"c, "`"c), i + 1)
                    If e < 0 Then e = n - 1
                    r.Add(New Tok(TK.Ident, "[" & sql.Substring(i + 1, e - i - 1) & "]")) : i = e + 1
                ElseIf c = "#"c Then
                    Dim e = sql.IndexOf("#"c, i + 1)
                    Dim d As String = Nothing
                    If e > i AndAlso e - i < 40 Then d = DateLiteral(sql.Substring(i + 1, e - i - 1))
                    If d IsNot Nothing Then
                        r.Add(New Tok(TK.Str, "'" & d & "'")) : i = e + 1
                    Else
                        r.Add(New Tok(TK.Op, "#")) : i += 1
                    End If
                ElseIf Char.IsDigit(c) OrElse (c = "."c AndAlso i + 1 < n AndAlso Char.IsDigit(sql(i + 1))) Then
                    Dim j = i
                    Do While j < n AndAlso (Char.IsDigit(sql(j)) OrElse sql(j) = "."c) : j += 1 : Loop
                    If j < n AndAlso (sql(j) = "e"c OrElse sql(j) = "E"c) AndAlso j + 1 < n AndAlso (Char.IsDigit(sql(j + 1)) OrElse ((sql(j + 1) = "+"c OrElse sql(j + 1) = "-"c) AndAlso j + 2 < n AndAlso Char.IsDigit(sql(j + 2)))) Then
                        j += 2
                        Do While j < n AndAlso Char.IsDigit(sql(j)) : j += 1 : Loop
                    End If
                    If j < n AndAlso (Char.IsLetter(sql(j)) OrElse sql(j) = "_"c) Then
                        Do While j < n AndAlso (Char.IsLetterOrDigit(sql(j)) OrElse sql(j) = "_"c) : j += 1 : Loop
                        r.Add(New Tok(TK.Word, sql.Substring(i, j - i)))
                    Else
                        r.Add(New Tok(TK.Num, sql.Substring(i, j - i)))
                    End If
                    i = j
                ElseIf Char.IsLetter(c) OrElse c = "_"c OrElse c = "@"c OrElse c = "$"c Then
                    Dim j = i + 1
                    Do While j < n AndAlso (Char.IsLetterOrDigit(sql(j)) OrElse sql(j) = "_"c OrElse sql(j) = "$"c) : j += 1 : Loop
                    r.Add(New Tok(TK.Word, sql.Substring(i, j - i))) : i = j
                ElseIf c = "?"c Then
                    r.Add(New Tok(TK.Param, "?")) : i += 1
                Else
                    Dim two = If(i + 1 < n, sql.Substring(i, 2), "")
                    If two = "<>" OrElse two = "<=" OrElse two = ">=" OrElse two = "!=" OrElse two = "||" OrElse two = "==" Then
                        r.Add(New Tok(TK.Op, two)) : i += 2
                    Else
                        r.Add(New Tok(TK.Op, c.ToString())) : i += 1
                    End If
                End If
            Loop
            Return r
        End Function

        ''' <summary>The text of a Jet #date# literal as 'yyyy-MM-dd HH:mm:ss' (m/d/y first, d/m/y when that is no date).</summary>
        Public Function DateLiteral(s As String) As String
            s = s.Trim()
            If s.Length = 0 Then Return Nothing
            Dim m = Regex.Match(s, "^(\d{1,4})[/\-.](\d{1,2}|[A-Za-z]{3,9})[/\-.](\d{1,4})(?:[ T]+(.+))?$")
            Dim d As DateTime
            If m.Success Then
                Dim a = CInt(m.Groups(1).Value), c = CInt(m.Groups(3).Value)
                Dim bTxt = m.Groups(2).Value
                Dim b As Integer
                If Not Integer.TryParse(bTxt, b) Then
                    b = Array.FindIndex(CultureInfo.InvariantCulture.DateTimeFormat.AbbreviatedMonthNames, Function(x) x <> "" AndAlso bTxt.StartsWith(x, StringComparison.OrdinalIgnoreCase)) + 1
                    If b = 0 Then Return Nothing
                    If m.Groups(1).Value.Length = 4 Then Return Nothing
                    Dim y0 = FixYear(c, m.Groups(3).Value.Length)
                    If a < 1 OrElse a > DateTime.DaysInMonth(y0, b) Then Return Nothing
                    d = New DateTime(y0, b, a)
                ElseIf m.Groups(1).Value.Length >= 3 Then
                    If Not ValidDate(a, b, c) Then Return Nothing
                    d = New DateTime(a, b, c)
                Else
                    Dim y = FixYear(c, m.Groups(3).Value.Length)
                    If ValidDate(y, a, b) Then
                        d = New DateTime(y, a, b)
                    ElseIf ValidDate(y, b, a) Then
                        d = New DateTime(y, b, a)
                    Else
                        Return Nothing
                    End If
                End If
                If m.Groups(4).Success Then
                    Dim t As DateTime
                    If Not DateTime.TryParse("2000-01-01 " & m.Groups(4).Value, CultureInfo.InvariantCulture, DateTimeStyles.None, t) Then Return Nothing
                    d = d.Add(t.TimeOfDay)
                End If
                Return Engine.FormatDate(d)
            End If
            If Regex.IsMatch(s, "^\d{1,2}:\d\d(:\d\d)?(\s*[AaPp][Mm])?$") Then
                Dim t As DateTime
                If DateTime.TryParse("2000-01-01 " & s, CultureInfo.InvariantCulture, DateTimeStyles.None, t) Then Return Engine.FormatDate(New DateTime(1899, 12, 30).Add(t.TimeOfDay))
                Return Nothing
            End If
            If Regex.IsMatch(s, "^[\w ,:/\-.]+$") AndAlso Regex.IsMatch(s, "\d") AndAlso DateTime.TryParse(s, CultureInfo.InvariantCulture, DateTimeStyles.AllowWhiteSpaces, d) Then Return Engine.FormatDate(d)
            Return Nothing
        End Function

        Private Function FixYear(y As Integer, digits As Integer) As Integer
            If digits <= 2 Then Return If(y < 30, 2000 + y, 1900 + y)
            Return y
        End Function

        Private Function ValidDate(y As Integer, m As Integer, d As Integer) As Boolean
            Return y >= 1 AndAlso y <= 9999 AndAlso m >= 1 AndAlso m <= 12 AndAlso d >= 1 AndAlso d <= DateTime.DaysInMonth(y, m)
        End Function

        ' ---------------- helpers over the token list ----------------
        Private Function NextI(t As List(Of Tok), i As Integer) As Integer
            Dim j = i + 1
            Do While j < t.Count AndAlso t(j).Kind = TK.WS : j += 1 : Loop
            Return j
        End Function

        Private Function PrevI(t As List(Of Tok), i As Integer) As Integer
            Dim j = i - 1
            Do While j >= 0 AndAlso t(j).Kind = TK.WS : j -= 1 : Loop
            Return j
        End Function

        Private Function At(t As List(Of Tok), i As Integer) As Tok
            If i < 0 OrElse i >= t.Count Then Return New Tok(TK.WS, "")
            Return t(i)
        End Function

        Private Function MatchClose(t As List(Of Tok), open As Integer) As Integer
            Dim depth = 0
            For j = open To t.Count - 1
                If t(j).IsOp("(") Then depth += 1
                If t(j).IsOp(")") Then
                    depth -= 1
                    If depth = 0 Then Return j
                End If
            Next
            Return t.Count - 1
        End Function

        Private Function MatchOpen(t As List(Of Tok), close As Integer) As Integer
            Dim depth = 0
            For j = close To 0 Step -1
                If t(j).IsOp(")") Then depth += 1
                If t(j).IsOp("(") Then
                    depth -= 1
                    If depth = 0 Then Return j
                End If
            Next
            Return 0
        End Function

        Private Function Join(t As IEnumerable(Of Tok)) As String
            Dim sb As New StringBuilder
            For Each x In t
                sb.Append(x.Text)
            Next
            Return sb.ToString()
        End Function

        Private Function IsName(x As Tok) As Boolean
            Return x.Kind = TK.Ident OrElse (x.Kind = TK.Word AndAlso Not x.Text.StartsWith("@"))
        End Function

        ' ---------------- translation ----------------
        ''' <summary>Jet SQL to SQLite SQL. isText tells whether a column name is text; files named by IN 'file' are added to attach.</summary>
        Public Function Translate(sql As String, dao As Boolean, isText As Func(Of String, Boolean), attach As List(Of String)) As String
            If sql Is Nothing Then Return ""
            Dim t = Tokenize(sql)
            ' a trailing ; is dropped (Jet allows one)
            Dim last = PrevI(t, t.Count)
            If last >= 0 AndAlso t(last).IsOp(";") Then t.RemoveRange(last, t.Count - last)
            Dim first = NextI(t, -1)
            Dim f0 = At(t, first)

            If f0.IsWord("PARAMETERS") Then
                ' PARAMETERS p1 Text, p2 Long; SELECT ...
                Dim semi = t.FindIndex(Function(x) x.IsOp(";"))
                If semi > 0 Then t.RemoveRange(0, semi + 1)
                first = NextI(t, -1) : f0 = At(t, first)
            End If

            If f0.IsWord("CREATE", "ALTER") Then Return TranslateDdl(t, first, dao, isText, attach)

            RewriteTokens(t, dao, isText, attach)
            ' Jet compares text without case also where a function wraps the column (Trim(name) = 'abc'),
            ' which keeps no column collation in SQLite: the literal carries it.
            For i = 0 To t.Count - 1
                If t(i).Kind = TK.Str AndAlso Regex.IsMatch(t(i).Text, "[A-Za-z]") AndAlso Not At(t, PrevI(t, i)).IsWord("as") Then t(i).Text &= " COLLATE NOCASE"
            Next

            If f0.IsWord("SELECT") Then SelectInto(t, first)
            If f0.IsWord("UPDATE") Then UpdateJoin(t, first)
            If f0.IsWord("DELETE") Then DeleteJoin(t, first)
            Return Join(t).Trim()
        End Function

        Private Sub RewriteTokens(t As List(Of Tok), dao As Boolean, isText As Func(Of String, Boolean), attach As List(Of String))
            Dim i = 0
            Do While i < t.Count
                Dim x = t(i)
                Dim pn = PrevI(t, i), nn = NextI(t, i)
                Dim p = At(t, pn), nx = At(t, nn)
                Select Case x.Kind
                    Case TK.Word
                        Dim w = x.Text.ToLowerInvariant()
                        If KeywordNames.Contains(w) AndAlso Not nx.IsOp("(") AndAlso (p.IsOp(".") OrElse nx.IsOp(".") OrElse p.IsWord("from", "join", "into", "update", "table") OrElse
                                ((w = "group" OrElse w = "order") AndAlso Not nx.IsWord("by"))) Then
                            ' a table or column named with an SQLite keyword ([group], operator.group)
                            x.Kind = TK.Ident : x.Text = "[" & x.Text & "]"
                        ElseIf w = "order" AndAlso nx.IsWord("by") Then
                            ' Jet ignores an ORDER BY before UNION; SQLite refuses it (only the last member may sort)
                            Dim depth = 0
                            For j = i To t.Count - 1
                                If t(j).IsOp("(") Then depth += 1
                                If t(j).IsOp(")") Then depth -= 1
                                If depth < 0 Then Exit For
                                If depth = 0 AndAlso t(j).IsWord("union") Then
                                    For q = i To j - 1 : t(q).Text = If(q = i, " ", "") : Next
                                    Exit For
                                End If
                            Next
                        ElseIf w = "@" AndAlso nx.IsWord("@identity") Then
                            x.Text = "last_insert_rowid()" : nx.Text = ""
                        ElseIf w.StartsWith("@") Then
                            If Not dao Then x.Kind = TK.Param : x.Text = "?"
                        ElseIf p.IsOp(".") Then
                            ' a qualified column name stays
                        ElseIf w = "distinctrow" Then
                            x.Text = "" : If At(t, i + 1).Kind = TK.WS Then t(i + 1).Text = ""
                        ElseIf (w = "true" OrElse w = "yes" AndAlso (p.IsOp("=") OrElse p.IsOp("<>"))) AndAlso Not nx.IsOp("(") Then
                            x.Kind = TK.Num : x.Text = "-1"
                        ElseIf (w = "false" OrElse w = "no" AndAlso (p.IsOp("=") OrElse p.IsOp("<>"))) AndAlso Not nx.IsOp("(") Then
                            x.Kind = TK.Num : x.Text = "0"
                        ElseIf w = "mod" Then
                            x.Kind = TK.Op : x.Text = "%"
                        ElseIf w = "delete" Then
                            ' DELETE * FROM / DELETE t.* FROM
                            If nx.IsOp("*") Then
                                nx.Text = ""
                            ElseIf IsName(nx) AndAlso At(t, NextI(t, nn)).IsOp(".") AndAlso At(t, NextI(t, NextI(t, nn))).IsOp("*") Then
                                Dim k = NextI(t, NextI(t, nn))
                                For q = nn To k
                                    t(q).Text = If(q = nn, "/*" & t(q).Text & "*/", "")
                                Next
                            End If
                        ElseIf w = "top" AndAlso (p.IsWord("select", "distinct", "all")) AndAlso nx.Kind = TK.Num Then
                            Dim nTop = nx.Text
                            x.Text = "" : nx.Text = ""
                            Dim k = NextI(t, nn)
                            If At(t, k).IsWord("percent") Then t(k).Text = ""
                            InsertLimit(t, i, nTop)
                        ElseIf nx.IsOp("(") AndAlso (w = "date" OrElse w = "time") AndAlso At(t, NextI(t, nn)).IsOp(")") Then
                            x.Text = "j" & w
                        ElseIf nx.IsOp("(") AndAlso Renames.ContainsKey(w) Then
                            x.Text = Renames(w)
                        ElseIf w = "val" AndAlso nx.IsOp("(") Then
                            ' Val(x) = '1' compares a number with text in SQLite: make the literal a number
                            Dim c = MatchClose(t, nn)
                            Dim o = At(t, NextI(t, c)), lit = At(t, NextI(t, NextI(t, c)))
                            If o.Kind = TK.Op AndAlso {"=", "<>", "<", ">", "<=", ">="}.Contains(o.Text) AndAlso lit.Kind = TK.Str Then
                                Dim v = lit.Text.Substring(1, lit.Text.Length - 2).Trim()
                                Dim d As Double
                                If Double.TryParse(v, NumberStyles.Float, CultureInfo.InvariantCulture, d) Then lit.Kind = TK.Num : lit.Text = d.ToString("R", CultureInfo.InvariantCulture)
                            End If
                        ElseIf w = "in" AndAlso nx.Kind = TK.Str AndAlso IsName(p) Then
                            ' t IN 'file': the table of another file
                            Dim file = nx.Text.Substring(1, nx.Text.Length - 2).Replace("''", "'")
                            If file <> "" Then
                                attach.Add(file)
                                p.Text = "{{" & file & "}}." & If(p.Kind = TK.Ident, p.Text, "[" & p.Text & "]")
                                x.Text = "" : nx.Text = ""
                            End If
                        End If
                    Case TK.Op
                        If x.Text = "&" Then
                            x.Text = "||"
                        ElseIf x.Text = "+" AndAlso IsStringJoin(t, pn, nn, isText) Then
                            x.Text = "||"
                        ElseIf x.Text = "(" AndAlso nx.IsWord("select") Then
                            ' (SELECT ...) UNION (SELECT ...): SQLite takes no brackets around union members
                            Dim c = MatchClose(t, i)
                            If p.IsWord("union", "all") OrElse At(t, NextI(t, c)).IsWord("union") Then
                                x.Text = " " : t(c).Text = " "
                            End If
                        End If
                    Case TK.Str
                        If dao AndAlso p.IsWord("like") Then x.Text = x.Text.Replace("*", "%").Replace("?", "_")
                End Select
                i += 1
            Loop
        End Sub

        Private Function IsStringJoin(t As List(Of Tok), pn As Integer, nn As Integer, isText As Func(Of String, Boolean)) As Boolean
            Dim l = TextSide(t, pn, True, isText), r = TextSide(t, nn, False, isText)
            If l = 2 OrElse r = 2 Then Return True
            Return l > 0 AndAlso r > 0
        End Function

        ' 0 = not text, 1 = text, 2 = a text literal that is no number
        Private Function TextSide(t As List(Of Tok), i As Integer, left As Boolean, isText As Func(Of String, Boolean)) As Integer
            Dim x = At(t, i)
            If x.Kind = TK.Str Then
                Dim v = x.Text.Substring(1, x.Text.Length - 2)
                Dim d As Double
                Return If(Double.TryParse(v, NumberStyles.Float, CultureInfo.InvariantCulture, d), 1, 2)
            End If
            If left Then
                If x.IsOp(")") Then
                    Dim o = MatchOpen(t, i)
                    Dim f = At(t, PrevI(t, o))
                    Return If(f.Kind = TK.Word AndAlso TextFunctions.Contains(f.Text), 1, 0)
                End If
                If IsName(x) Then Return If(isText IsNot Nothing AndAlso isText(Engine.Unbracket(x.Text)), 1, 0)
                Return 0
            End If
            If IsName(x) Then
                Dim n1 = At(t, NextI(t, i))
                If n1.IsOp("(") Then Return If(TextFunctions.Contains(x.Text), 1, 0)
                If n1.IsOp(".") Then
                    Dim c = At(t, NextI(t, NextI(t, i)))
                    Return If(IsName(c) AndAlso isText IsNot Nothing AndAlso isText(Engine.Unbracket(c.Text)), 1, 0)
                End If
                Return If(isText IsNot Nothing AndAlso isText(Engine.Unbracket(x.Text)), 1, 0)
            End If
            Return 0
        End Function

        ''' <summary>Puts LIMIT n at the end of the SELECT that starts before token i.</summary>
        Private Sub InsertLimit(t As List(Of Tok), i As Integer, n As String)
            Dim depth = 0
            For j = i To t.Count - 1
                If t(j).IsOp("(") Then depth += 1
                If t(j).IsOp(")") Then
                    If depth = 0 Then t(j).Text = " LIMIT " & n & ")" : Return
                    depth -= 1
                End If
                If depth = 0 AndAlso t(j).IsWord("union") Then t(j).Text = "LIMIT " & n & " UNION" : Return
            Next
            t.Add(New Tok(TK.WS, " LIMIT " & n))
        End Sub

        ''' <summary>SELECT ... INTO t FROM ... becomes CREATE TABLE t AS SELECT ... FROM ...</summary>
        Private Sub SelectInto(t As List(Of Tok), first As Integer)
            Dim depth = 0
            For j = first To t.Count - 1
                If t(j).IsOp("(") Then depth += 1
                If t(j).IsOp(")") Then depth -= 1
                If depth = 0 AndAlso t(j).IsWord("from") Then Return
                If depth = 0 AndAlso t(j).IsWord("into") Then
                    Dim nn = NextI(t, j)
                    Dim name = t(nn).Text
                    For q = j To nn
                        t(q).Text = ""
                    Next
                    t(first).Text = "CREATE TABLE " & name & " AS SELECT"
                    Return
                End If
            Next
        End Sub

        Private Class JoinParts
            Public Tables As New List(Of String())   ' name, alias
            Public Conds As New List(Of String)
        End Class

        ''' <summary>Reads "a INNER JOIN (b ...) ON cond ..." into its tables and ON conditions.</summary>
        Private Function ParseJoin(seg As List(Of Tok)) As JoinParts
            Dim r As New JoinParts
            Dim i = 0
            Dim cond As List(Of Tok) = Nothing
            Dim flush = Sub()
                            If cond Is Nothing Then Return
                            Dim s = Join(cond).Trim()
                            Do While s.Count(Function(c) c = ")"c) > s.Count(Function(c) c = "("c) AndAlso s.EndsWith(")")
                                s = s.Substring(0, s.Length - 1).Trim()
                            Loop
                            Do While s.Count(Function(c) c = "("c) > s.Count(Function(c) c = ")"c) AndAlso s.StartsWith("(")
                                s = s.Substring(1).Trim()
                            Loop
                            If s <> "" Then r.Conds.Add(s)
                            cond = Nothing
                        End Sub
            Do While i < seg.Count
                Dim x = seg(i)
                If x.IsWord("inner", "left", "right", "outer", "join", "cross") Then
                    flush()
                ElseIf x.IsWord("on") Then
                    flush()
                    cond = New List(Of Tok)
                ElseIf cond IsNot Nothing Then
                    cond.Add(x)
                ElseIf IsName(x) Then
                    Dim name = x.Text
                    Dim k = NextI(seg, i)
                    If At(seg, k).IsOp(".") Then name &= "." & At(seg, NextI(seg, k)).Text : k = NextI(seg, NextI(seg, k))
                    Dim alias_ As String = Nothing
                    If At(seg, k).IsWord("as") Then k = NextI(seg, k)
                    If IsName(At(seg, k)) AndAlso Not At(seg, k).IsWord("inner", "left", "right", "join", "on", "outer", "cross") Then alias_ = At(seg, k).Text : i = k Else i = PrevI(seg, k)
                    r.Tables.Add({name, alias_})
                End If
                i += 1
            Loop
            flush()
            Return r
        End Function

        ''' <summary>UPDATE a INNER JOIN b ON c SET a.x = b.y WHERE w → UPDATE a SET x = b.y FROM b WHERE (c) AND (w).</summary>
        Private Sub UpdateJoin(t As List(Of Tok), first As Integer)
            Dim depth = 0, setI = -1, whereI = -1
            For j = first To t.Count - 1
                If t(j).IsOp("(") Then depth += 1
                If t(j).IsOp(")") Then depth -= 1
                If depth = 0 AndAlso setI < 0 AndAlso t(j).IsWord("set") Then setI = j
                If depth = 0 AndAlso setI >= 0 AndAlso whereI < 0 AndAlso t(j).IsWord("where") Then whereI = j
            Next
            If setI < 0 Then Return
            Dim seg = t.GetRange(first + 1, setI - first - 1)
            If Not seg.Any(Function(x) x.IsWord("join")) AndAlso Not seg.Any(Function(x) x.IsOp(",")) Then
                StripSetQualifiers(t, setI, If(whereI < 0, t.Count, whereI))
                Return
            End If
            Dim jp = ParseJoin(seg)
            If jp.Tables.Count = 0 Then Return
            ' the target is the table the first SET column names
            Dim target = jp.Tables(0)
            Dim a = NextI(t, setI)
            If At(t, NextI(t, a)).IsOp(".") Then
                Dim q = Engine.Unbracket(t(a).Text)
                Dim hit = jp.Tables.FirstOrDefault(Function(tb) String.Equals(Engine.Unbracket(If(tb(1), tb(0))), q, StringComparison.OrdinalIgnoreCase) OrElse String.Equals(Engine.Unbracket(tb(0)), q, StringComparison.OrdinalIgnoreCase))
                If hit IsNot Nothing Then target = hit
            End If
            StripSetQualifiers(t, setI, If(whereI < 0, t.Count, whereI))
            Dim setText = Join(t.GetRange(setI + 1, If(whereI < 0, t.Count, whereI) - setI - 1)).Trim()
            Dim whereText = If(whereI < 0, "", Join(t.GetRange(whereI + 1, t.Count - whereI - 1)).Trim())
            Dim others = jp.Tables.Where(Function(tb) tb IsNot target).Select(Function(tb) tb(0) & If(tb(1) IsNot Nothing, " AS " & tb(1), ""))
            Dim conds = jp.Conds.Select(Function(c) "(" & c & ")").ToList()
            If whereText <> "" Then conds.Add("(" & whereText & ")")
            Dim sql = "UPDATE " & target(0) & If(target(1) IsNot Nothing, " AS " & target(1), "") & " SET " & setText &
                      If(others.Any(), " FROM " & String.Join(", ", others), "") & If(conds.Count > 0, " WHERE " & String.Join(" AND ", conds), "")
            t.Clear()
            t.Add(New Tok(TK.WS, sql))
        End Sub

        Private Sub StripSetQualifiers(t As List(Of Tok), setI As Integer, endI As Integer)
            ' SET t.col = ... : SQLite names the column bare
            Dim depth = 0
            Dim expectCol = True
            For j = setI + 1 To endI - 1
                Dim x = t(j)
                If x.IsOp("(") Then depth += 1
                If x.IsOp(")") Then depth -= 1
                If depth = 0 AndAlso x.IsOp(",") Then expectCol = True : Continue For
                If x.Kind = TK.WS OrElse x.Text = "" Then Continue For
                If expectCol AndAlso IsName(x) Then
                    Dim d = NextI(t, j)
                    If At(t, d).IsOp(".") Then
                        x.Text = "" : t(d).Text = ""
                        For q = j + 1 To d - 1
                            t(q).Text = ""
                        Next
                    End If
                End If
                expectCol = False
            Next
        End Sub

        ''' <summary>DELETE FROM a INNER JOIN b ON c WHERE w → DELETE FROM a WHERE rowid IN (SELECT a.rowid FROM a INNER JOIN b ON c WHERE w).</summary>
        Private Sub DeleteJoin(t As List(Of Tok), first As Integer)
            Dim fromI = t.FindIndex(Function(x) x.IsWord("from"))
            If fromI < 0 Then Return
            Dim depth = 0, whereI = -1
            For j = fromI To t.Count - 1
                If t(j).IsOp("(") Then depth += 1
                If t(j).IsOp(")") Then depth -= 1
                If depth = 0 AndAlso t(j).IsWord("where") Then whereI = j : Exit For
            Next
            Dim seg = t.GetRange(fromI + 1, If(whereI < 0, t.Count, whereI) - fromI - 1)
            If Not seg.Any(Function(x) x.IsWord("join")) Then Return
            Dim jp = ParseJoin(seg)
            If jp.Tables.Count = 0 Then Return
            ' DELETE t.* FROM ... names the table (kept as a comment by RewriteTokens)
            Dim qual As String = Nothing
            For j = first + 1 To fromI - 1
                If t(j).Text.StartsWith("/*") Then qual = t(j).Text.Substring(2, t(j).Text.Length - 4)
            Next
            Dim target = jp.Tables(0)
            If qual IsNot Nothing Then
                Dim hit = jp.Tables.FirstOrDefault(Function(tb) String.Equals(Engine.Unbracket(If(tb(1), tb(0))), Engine.Unbracket(qual), StringComparison.OrdinalIgnoreCase) OrElse String.Equals(Engine.Unbracket(tb(0)), Engine.Unbracket(qual), StringComparison.OrdinalIgnoreCase))
                If hit IsNot Nothing Then target = hit
            End If
            Dim rest = Join(t.GetRange(fromI + 1, t.Count - fromI - 1))
            Dim sql = "DELETE FROM " & target(0) & " WHERE rowid IN (SELECT " & If(target(1), target(0)) & ".rowid FROM " & rest & ")"
            t.Clear()
            t.Add(New Tok(TK.WS, sql))
        End Sub

        ''' <summary>A DAO query with a PARAMETERS clause: declared receives the names, order the name of each ? put in their place.</summary>
        Public Function NamedParameters(sql As String, declared As List(Of String), order As List(Of String)) As String
            Dim t = Tokenize(sql)
            Dim first = NextI(t, -1)
            If At(t, first).IsWord("PARAMETERS") Then
                Dim semi = t.FindIndex(Function(x) x.IsOp(";"))
                If semi < 0 Then semi = t.Count - 1
                Dim depth = 0
                Dim expectName = True
                For j = first + 1 To semi - 1
                    Dim x = t(j)
                    If x.Kind = TK.WS Then Continue For
                    If x.IsOp("(") Then depth += 1
                    If x.IsOp(")") Then depth -= 1
                    If depth = 0 AndAlso x.IsOp(",") Then expectName = True : Continue For
                    If expectName AndAlso IsName(x) Then declared.Add(Engine.Unbracket(x.Text)) : expectName = False
                Next
                t.RemoveRange(0, semi + 1)
            End If
            For i = 0 To t.Count - 1
                Dim x = t(i)
                If (x.Kind = TK.Ident OrElse x.Kind = TK.Word) AndAlso Not At(t, PrevI(t, i)).IsOp(".") AndAlso Not At(t, NextI(t, i)).IsOp(".") Then
                    Dim n = Engine.Unbracket(x.Text)
                    Dim hit = declared.FirstOrDefault(Function(d) String.Equals(d, n, StringComparison.OrdinalIgnoreCase))
                    If hit IsNot Nothing Then
                        x.Kind = TK.Param : x.Text = "?"
                        order.Add(hit)
                    End If
                End If
            Next
            Return Join(t).Trim()
        End Function

        ' ---------------- DDL ----------------
        Private Function TranslateDdl(t As List(Of Tok), first As Integer, dao As Boolean, isText As Func(Of String, Boolean), attach As List(Of String)) As String
            Dim w1 = At(t, NextI(t, first))
            RewriteTokens(t, dao, isText, attach)
            If t(first).IsWord("ALTER") AndAlso w1.IsWord("TABLE") Then
                Dim nameI = NextI(t, NextI(t, first))
                Dim actI = NextI(t, nameI)
                Dim act = At(t, actI)
                If act.IsWord("ALTER") OrElse (act.IsWord("ADD", "DROP") AndAlso At(t, NextI(t, actI)).IsWord("CONSTRAINT", "PRIMARY")) Then
                    Return "SELECT 0 WHERE 0"   ' SQLite columns take any type; constraints stay as they are
                End If
                If act.IsWord("ADD") Then
                    Dim colStart = NextI(t, actI)
                    If At(t, colStart).IsWord("COLUMN") Then colStart = NextI(t, colStart)
                    Dim head = "ALTER TABLE " & t(nameI).Text & " ADD COLUMN "
                    Dim parts As New List(Of String)
                    Dim depth = 0
                    Dim cur As New List(Of Tok)
                    For j = colStart To t.Count - 1
                        If t(j).IsOp("(") Then depth += 1
                        If t(j).IsOp(")") Then depth -= 1
                        If depth = 0 AndAlso t(j).IsOp(",") Then parts.Add(ColumnDef(cur)) : cur = New List(Of Tok) : Continue For
                        cur.Add(t(j))
                    Next
                    parts.Add(ColumnDef(cur))
                    Return String.Join("; ", parts.Select(Function(p) head & p))
                End If
                Return Join(t).Trim()
            End If
            If t(first).IsWord("CREATE") AndAlso w1.IsWord("TABLE") Then
                Dim open = t.FindIndex(Function(x) x.IsOp("("))
                If open < 0 Then Return Join(t).Trim()
                Dim close = MatchClose(t, open)
                Dim hasTablePk = False
                Dim parts As New List(Of String)
                Dim depth = 0
                Dim cur As New List(Of Tok)
                For j = open + 1 To close - 1
                    If t(j).IsOp("(") Then depth += 1
                    If t(j).IsOp(")") Then depth -= 1
                    If depth = 0 AndAlso t(j).IsOp(",") Then parts.Add(ColumnDef(cur)) : cur = New List(Of Tok) : Continue For
                    cur.Add(t(j))
                Next
                parts.Add(ColumnDef(cur))
                hasTablePk = parts.Any(Function(p) Regex.IsMatch(p, "^\s*(CONSTRAINT\s+\S+\s+)?PRIMARY\s+KEY", RegexOptions.IgnoreCase))
                If hasTablePk OrElse parts.Where(Function(p) p.Contains("PRIMARY KEY")).Count() > 1 Then
                    For k = 0 To parts.Count - 1
                        parts(k) = parts(k).Replace(" PRIMARY KEY AUTOINCREMENT", "")
                    Next
                End If
                Return Join(t.GetRange(0, open)).Trim() & " (" & String.Join(", ", parts.Select(Function(p) p.Trim())) & ")" & Join(t.GetRange(close + 1, t.Count - close - 1))
            End If
            If t(first).IsWord("CREATE") Then
                ' CREATE [UNIQUE] INDEX ... WITH PRIMARY / DISALLOW NULL / IGNORE NULL
                Dim s = Join(t).Trim()
                Dim prim = Regex.IsMatch(s, "\bWITH\s+PRIMARY\b", RegexOptions.IgnoreCase)
                s = Regex.Replace(s, "\s+WITH\s+(PRIMARY|DISALLOW\s+NULL|IGNORE\s+NULL)\b.*$", "", RegexOptions.IgnoreCase)
                If prim AndAlso Not Regex.IsMatch(s, "^\s*CREATE\s+UNIQUE", RegexOptions.IgnoreCase) Then s = Regex.Replace(s, "^\s*CREATE\s+", "CREATE UNIQUE ", RegexOptions.IgnoreCase)
                Return s
            End If
            Return Join(t).Trim()
        End Function

        ''' <summary>One Jet column definition in SQLite: COUNTER becomes an autonumber key, text columns get COLLATE NOCASE.</summary>
        Private Function ColumnDef(cur As List(Of Tok)) As String
            Dim i0 = NextI(cur, -1)
            If i0 >= cur.Count Then Return ""
            If cur(i0).IsWord("CONSTRAINT", "PRIMARY", "UNIQUE", "FOREIGN", "CHECK") Then Return Join(cur).Trim()
            Dim ti = NextI(cur, i0)
            Dim ty = At(cur, ti)
            If ty.IsWord("COUNTER", "AUTOINCREMENT", "IDENTITY", "AUTONUMBER") Then
                ty.Text = "INTEGER PRIMARY KEY AUTOINCREMENT"
                Dim k = NextI(cur, ti)
                If At(cur, k).IsOp("(") Then
                    Dim c = MatchClose(cur, k)
                    For q = k To c
                        cur(q).Text = ""
                    Next
                End If
                Dim s = Join(cur)
                s = Regex.Replace(s, "\bAUTOINCREMENT\b(.*)\bPRIMARY\s+KEY\b", "AUTOINCREMENT$1", RegexOptions.IgnoreCase)
                s = Regex.Replace(s, "\bNOT\s+NULL\b", "", RegexOptions.IgnoreCase)
                Return s.Trim()
            End If
            If ty.Kind = TK.Word AndAlso TextTypes.Contains(ty.Text) AndAlso Not cur.Any(Function(x) x.IsWord("COLLATE")) Then
                Dim k = NextI(cur, ti)
                If At(cur, k).IsOp("(") Then k = MatchClose(cur, k) Else k = ti
                cur(k).Text &= " COLLATE NOCASE"
            End If
            Dim r = Join(cur)
            r = Regex.Replace(r, "\bWITH\s+COMP(RESSION)?\b", "", RegexOptions.IgnoreCase)
            Return r.Trim()
        End Function
    End Module

End Namespace
