' Stand-in for the Access database engine (Jet/ACE): maps a Data Source / DAO path to a file,
' keeps one SQLite connection per file per process (shared by ADODB, DAO and OleDb) and runs
' Jet SQL on it after translation (JetSql). The file keeps its .accdb/.mdb name but holds SQLite.
Imports System.IO
Imports System.Text
Imports Mono.Data.Sqlite

Namespace AccessEngine

    ''' <summary>Error raised by the engine; Number carries the Jet error number the callers test.</summary>
    Public Class JetException
        Inherits Runtime.InteropServices.COMException
        Public ReadOnly Property Number As Integer
        Public Sub New(number As Integer, message As String, Optional inner As Exception = Nothing)
            MyBase.New(message, inner)
            Me.Number = number
            HResult = &H800A0000 Or number
        End Sub
    End Class

    Public Class ColumnInfo
        Public Name As String
        Public DeclaredType As String
        Public NotNull As Boolean
        Public DefaultValue As String
        Public PkOrder As Integer
        Public ReadOnly Property Size As Integer
            Get
                Dim m = RegularExpressions.Regex.Match(If(DeclaredType, ""), "\((\d+)")
                If m.Success Then Return CInt(m.Groups(1).Value)
                If Engine.IsTextType(DeclaredType) Then Return If(DeclaredType.ToUpperInvariant().Contains("MEMO") OrElse DeclaredType.ToUpperInvariant().Contains("LONG"), 536870910, 255)
                Return 0
            End Get
        End Property
    End Class

    Public Class IndexInfo
        Public Name As String
        Public Unique As Boolean
        Public Primary As Boolean
        Public Columns As New List(Of String)
    End Class

    ''' <summary>One open database file: the shared SQLite connection and its schema look-ups.</summary>
    Public NotInheritable Class JetDatabase
        Public ReadOnly Property Path As String
        Public ReadOnly Property Connection As SqliteConnection
        Friend RefCount As Integer
        Private _transDepth As Integer
        Private ReadOnly _translations As New Dictionary(Of String, String)
        Private _textColumns As HashSet(Of String)
        Private _attached As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
        Public ReadOnly Lock As New Object

        Friend Sub New(path As String, connection As SqliteConnection)
            Me.Path = path
            Me.Connection = connection
        End Sub

        Public ReadOnly Property TransactionDepth As Integer
            Get
                Return _transDepth
            End Get
        End Property

        ''' <summary>Translates Jet SQL for this file (cached by text).</summary>
        Public Function Translate(sql As String, Optional dao As Boolean = False) As String
            Dim key = If(dao, "D", "A") & sql
            SyncLock _translations
                Dim r As String = Nothing
                If _translations.TryGetValue(key, r) Then Return r
                Dim attach As New List(Of String)
                r = JetSql.Translate(sql, dao, AddressOf IsTextColumn, attach)
                For Each f In attach
                    Dim alias_ = AttachFile(f)
                    r = r.Replace("{{" & f & "}}", alias_)
                Next
                If _translations.Count > 5000 Then _translations.Clear()
                _translations(key) = r
                Return r
            End SyncLock
        End Function

        Private Function AttachFile(file As String) As String
            Dim p = Engine.MapPath(file)
            Dim a As String = Nothing
            If _attached.TryGetValue(p, a) Then Return a
            a = "ext" & (_attached.Count + 1)
            RawExecute("ATTACH DATABASE ? AS " & a, p)
            _attached(p) = a
            Return a
        End Function

        ''' <summary>True when every table holding a column of this name declares it as text.</summary>
        Public Function IsTextColumn(name As String) As Boolean
            If _textColumns Is Nothing Then
                Dim text As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase)
                Dim other As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase)
                For Each t In TableNames(False)
                    For Each c In Columns(t)
                        If Engine.IsTextType(c.DeclaredType) Then text.Add(c.Name) Else other.Add(c.Name)
                    Next
                Next
                text.ExceptWith(other)
                _textColumns = text
            End If
            Return _textColumns.Contains(name)
        End Function

        Public Sub SchemaChanged()
            _textColumns = Nothing
            SyncLock _translations
                _translations.Clear()
            End SyncLock
        End Sub

        Public Function CreateCommand(sql As String, params As IList(Of Object)) As SqliteCommand
            Dim cmd = Connection.CreateCommand()
            cmd.CommandText = sql
            If params IsNot Nothing Then
                For Each p In params
                    Dim sp = cmd.CreateParameter()
                    sp.Value = Engine.ToDbValue(p)
                    cmd.Parameters.Add(sp)
                Next
            End If
            Return cmd
        End Function

        ''' <summary>Runs already translated SQL; returns the rows changed.</summary>
        Public Function RawExecute(sql As String, ParamArray params As Object()) As Integer
            SyncLock Lock
                Using cmd = CreateCommand(sql, params)
                    Try
                        Return cmd.ExecuteNonQuery()
                    Catch ex As SqliteException
                        Throw Engine.MapError(ex, sql)
                    End Try
                End Using
            End SyncLock
        End Function

        ''' <summary>Runs Jet SQL (translated here); returns the rows changed.</summary>
        Public Function Execute(jet As String, Optional params As IList(Of Object) = Nothing, Optional dao As Boolean = False) As Integer
            Dim sql = Translate(jet, dao)
            If sql.Trim().Length = 0 Then Return 0
            SyncLock Lock
                Using cmd = CreateCommand(sql, params)
                    Try
                        Dim n = cmd.ExecuteNonQuery()
                        If JetSql.IsDdl(sql) Then SchemaChanged()
                        Return Math.Max(n, 0)
                    Catch ex As SqliteException
                        Throw Engine.MapError(ex, sql)
                    End Try
                End Using
            End SyncLock
        End Function

        ''' <summary>Runs Jet SQL and loads every row into a DataTable (declared types in ExtendedProperties("decl")).</summary>
        Public Function Query(jet As String, Optional params As IList(Of Object) = Nothing, Optional dao As Boolean = False, Optional translated As Boolean = False) As DataTable
            Dim sql = If(translated, jet, Translate(jet, dao))
            SyncLock Lock
                Using cmd = CreateCommand(sql, params)
                    Try
                        Using rd = cmd.ExecuteReader()
                            Return Engine.Load(rd)
                        End Using
                    Catch ex As SqliteException
                        Throw Engine.MapError(ex, sql)
                    End Try
                End Using
            End SyncLock
        End Function

        Public Function Scalar(sql As String, ParamArray params As Object()) As Object
            SyncLock Lock
                Using cmd = CreateCommand(sql, params)
                    Return cmd.ExecuteScalar()
                End Using
            End SyncLock
        End Function

        Public Function LastInsertRowId() As Long
            Return CLng(Scalar("SELECT last_insert_rowid()"))
        End Function

        Public Function TotalChanges() As Long
            Return CLng(Scalar("SELECT total_changes()"))
        End Function

        ' ---- transactions (nested ones become savepoints) ----
        Public Sub BeginTrans()
            SyncLock Lock
                If _transDepth = 0 Then RawExecute("BEGIN") Else RawExecute("SAVEPOINT jt" & _transDepth)
                _transDepth += 1
            End SyncLock
        End Sub

        Public Sub CommitTrans()
            SyncLock Lock
                If _transDepth = 0 Then Throw New JetException(3034, "You tried to commit or rollback a transaction without first beginning a transaction.")
                _transDepth -= 1
                If _transDepth = 0 Then RawExecute("COMMIT") Else RawExecute("RELEASE jt" & _transDepth)
            End SyncLock
        End Sub

        Public Sub Rollback()
            SyncLock Lock
                If _transDepth = 0 Then Throw New JetException(3034, "You tried to commit or rollback a transaction without first beginning a transaction.")
                _transDepth -= 1
                If _transDepth = 0 Then
                    RawExecute("ROLLBACK")
                Else
                    RawExecute("ROLLBACK TO jt" & _transDepth)
                    RawExecute("RELEASE jt" & _transDepth)
                End If
            End SyncLock
        End Sub

        ' ---- schema ----
        Public Function TableNames(Optional includeViews As Boolean = True) As List(Of String)
            Dim r As New List(Of String)
            Dim dt = Query("SELECT name FROM sqlite_master WHERE type IN ('table'" & If(includeViews, ",'view'", "") & ") AND name NOT LIKE 'sqlite\_%' ESCAPE '\' AND name NOT LIKE '\_\_%' ESCAPE '\' ORDER BY name", translated:=True)
            For Each row As DataRow In dt.Rows
                r.Add(CStr(row(0)))
            Next
            Return r
        End Function

        Public Function IsView(name As String) As Boolean
            Return CLng(Scalar("SELECT count(*) FROM sqlite_master WHERE type='view' AND name=? COLLATE NOCASE", name)) > 0
        End Function

        Public Function TableExists(name As String) As Boolean
            name = Engine.Unbracket(name)
            Return CLng(Scalar("SELECT count(*) FROM sqlite_master WHERE type IN ('table','view') AND name=? COLLATE NOCASE", name)) > 0 OrElse LinkOf(name) IsNot Nothing
        End Function

        Public Function Columns(table As String) As List(Of ColumnInfo)
            Dim r As New List(Of ColumnInfo)
            Dim dt = Query("PRAGMA table_info(" & Engine.Quote(Engine.Unbracket(table)) & ")", translated:=True)
            For Each row As DataRow In dt.Rows
                r.Add(New ColumnInfo With {.Name = CStr(row("name")), .DeclaredType = If(IsDBNull(row("type")), "", CStr(row("type"))),
                      .NotNull = Not IsDBNull(row("notnull")) AndAlso CLng(row("notnull")) <> 0,
                      .DefaultValue = If(IsDBNull(row("dflt_value")), Nothing, CStr(row("dflt_value"))),
                      .PkOrder = CInt(row("pk"))})
            Next
            Return r
        End Function

        Public Function Indexes(table As String) As List(Of IndexInfo)
            Dim r As New List(Of IndexInfo)
            Dim t = Engine.Unbracket(table)
            Dim cols = Columns(t)
            Dim pk = cols.Where(Function(c) c.PkOrder > 0).OrderBy(Function(c) c.PkOrder).Select(Function(c) c.Name).ToList()
            Dim dt = Query("PRAGMA index_list(" & Engine.Quote(t) & ")", translated:=True)
            Dim hasPkIndex = False
            For Each row As DataRow In dt.Rows
                Dim ix As New IndexInfo With {.Name = CStr(row("name")), .Unique = CLng(row("unique")) <> 0}
                If dt.Columns.Contains("origin") AndAlso CStr(row("origin")) = "pk" Then ix.Primary = True : ix.Name = "PrimaryKey" : hasPkIndex = True
                For Each ir As DataRow In Query("PRAGMA index_info(" & Engine.Quote(CStr(row("name"))) & ")", translated:=True).Rows
                    ix.Columns.Add(If(IsDBNull(ir("name")), "rowid", CStr(ir("name"))))
                Next
                r.Add(ix)
            Next
            If Not hasPkIndex AndAlso pk.Count > 0 Then r.Add(New IndexInfo With {.Name = "PrimaryKey", .Unique = True, .Primary = True, .Columns = pk})
            Return r
        End Function

        ' ---- linked tables (ADOX "Jet OLEDB:Create Link" / DAO TableDef.Connect) ----
        Public Function Links() As List(Of String())
            Dim r As New List(Of String())
            If CLng(Scalar("SELECT count(*) FROM sqlite_master WHERE name='__links'")) = 0 Then Return r
            For Each row As DataRow In Query("SELECT name, datasource, remote FROM __links", translated:=True).Rows
                r.Add({CStr(row(0)), CStr(row(1)), CStr(row(2))})
            Next
            Return r
        End Function

        Public Function LinkOf(name As String) As String()
            Return Links().FirstOrDefault(Function(l) String.Equals(l(0), name, StringComparison.OrdinalIgnoreCase))
        End Function

        Public Sub AddLink(name As String, datasource As String, remote As String)
            RawExecute("CREATE TABLE IF NOT EXISTS __links (name TEXT PRIMARY KEY COLLATE NOCASE, datasource TEXT, remote TEXT COLLATE NOCASE)")
            RawExecute("INSERT OR REPLACE INTO __links (name, datasource, remote) VALUES (?, ?, ?)", name, datasource, If(String.IsNullOrEmpty(remote), name, remote))
            AttachLinks()
        End Sub

        Public Sub RemoveLink(name As String)
            RawExecute("DELETE FROM __links WHERE name = ?", name)
            AttachLinks()
        End Sub

        ''' <summary>Attaches the files of the linked tables; a link under another name becomes a temp view.</summary>
        Friend Sub AttachLinks()
            SyncLock Lock
                For Each v In Query("SELECT name FROM temp.sqlite_master WHERE type='view'", translated:=True).Rows.Cast(Of DataRow)().ToList()
                    RawExecute("DROP VIEW temp." & Engine.Quote(CStr(v(0))))
                Next
                For Each a In Query("PRAGMA database_list", translated:=True).Rows.Cast(Of DataRow)().Select(Function(x) CStr(x("name"))).Where(Function(n) n.StartsWith("lnk")).ToList()
                    RawExecute("DETACH DATABASE " & a)
                Next
                Dim files As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
                For Each l In Links()
                    Dim p = Engine.MapPath(l(1))
                    If Not File.Exists(p) Then Continue For
                    Dim a As String = Nothing
                    If Not files.TryGetValue(p, a) Then
                        a = "lnk" & (files.Count + 1)
                        RawExecute("ATTACH DATABASE ? AS " & a, p)
                        files(p) = a
                    End If
                    If Not String.Equals(l(0), l(2), StringComparison.OrdinalIgnoreCase) Then
                        RawExecute("CREATE TEMP VIEW " & Engine.Quote(l(0)) & " AS SELECT * FROM " & a & "." & Engine.Quote(l(2)))
                    End If
                Next
                SchemaChanged()
            End SyncLock
        End Sub
    End Class

    ''' <summary>Path mapping, the per-file connection pool, value conversion and row loading.</summary>
    Public Module Engine
        Private ReadOnly _open As New Dictionary(Of String, JetDatabase)(StringComparer.Ordinal)
        Private _functionsRegistered As Boolean

        ''' <summary>Turns a Windows path (backslashes, any letter case) into this machine's file path.</summary>
        Public Function MapPath(path As String) As String
            If path Is Nothing Then Return Nothing
            Dim p = path.Trim().Trim(""""c).Replace("\"c, "/"c)
            If p.Length >= 2 AndAlso p(1) = ":"c Then p = p.Substring(2)
            Do While p.Contains("//") AndAlso Not p.StartsWith("//")
                p = p.Replace("//", "/")
            Loop
            If Not p.StartsWith("/") Then p = IO.Path.GetFullPath(p)
            If File.Exists(p) OrElse Directory.Exists(p) Then Return p
            ' like MONO_IOMAP=all: find each part of the path ignoring letter case
            Dim parts = p.Split("/"c)
            Dim cur = "/"
            For i = 1 To parts.Length - 1
                If parts(i) = "" Then Continue For
                Dim nxt = IO.Path.Combine(cur, parts(i))
                If Not File.Exists(nxt) AndAlso Not Directory.Exists(nxt) AndAlso Directory.Exists(cur) Then
                    Dim hit = Directory.EnumerateFileSystemEntries(cur).FirstOrDefault(Function(e) String.Equals(IO.Path.GetFileName(e), parts(i), StringComparison.OrdinalIgnoreCase))
                    If hit IsNot Nothing Then nxt = hit
                End If
                cur = nxt
            Next
            Return cur
        End Function

        ''' <summary>Reads a key of an OLE DB connection string (quotes allowed); Nothing when absent.</summary>
        Public Function ConnectionStringValue(connectionString As String, ParamArray keys As String()) As String
            If connectionString Is Nothing Then Return Nothing
            For Each part In SplitConnectionString(connectionString)
                For Each k In keys
                    If String.Equals(part.Key, k, StringComparison.OrdinalIgnoreCase) Then Return part.Value
                Next
            Next
            Return Nothing
        End Function

        Public Function SplitConnectionString(cs As String) As List(Of KeyValuePair(Of String, String))
            Dim r As New List(Of KeyValuePair(Of String, String))
            Dim i = 0
            Do While i < cs.Length
                Dim eq = cs.IndexOf("="c, i)
                If eq < 0 Then Exit Do
                Dim key = cs.Substring(i, eq - i).Trim().TrimStart(";"c).Trim()
                Dim j = eq + 1
                Do While j < cs.Length AndAlso cs(j) = " "c
                    j += 1
                Loop
                Dim value As String
                If j < cs.Length AndAlso (cs(j) = """"c OrElse cs(j) = "'"c) Then
                    Dim q = cs(j)
                    Dim e = cs.IndexOf(q, j + 1)
                    If e < 0 Then e = cs.Length
                    value = cs.Substring(j + 1, e - j - 1)
                    i = cs.IndexOf(";"c, Math.Min(e + 1, cs.Length))
                Else
                    Dim e = cs.IndexOf(";"c, j)
                    If e < 0 Then e = cs.Length
                    value = cs.Substring(j, e - j).Trim()
                    i = e
                End If
                If key <> "" Then r.Add(New KeyValuePair(Of String, String)(key, value))
                If i < 0 Then Exit Do
                i += 1
            Loop
            Return r
        End Function

        ''' <summary>The file a connection string (Data Source= / DBQ=) or a bare DAO path names.</summary>
        Public Function DataSourceOf(connectionStringOrPath As String) As String
            If connectionStringOrPath Is Nothing Then Return Nothing
            If Not connectionStringOrPath.Contains("=") Then Return connectionStringOrPath.Trim()
            Dim ds = ConnectionStringValue(connectionStringOrPath, "Data Source", "DataSource", "DBQ", "Database")
            Return ds
        End Function

        Private Sub RegisterFunctions()
            If _functionsRegistered Then Return
            _functionsRegistered = True
            For Each t In GetType(JetFunctions).GetNestedTypes()
                If t.IsSubclassOf(GetType(SqliteFunction)) Then SqliteFunction.RegisterFunction(t)
            Next
        End Sub

        ''' <summary>Opens (or shares) the SQLite connection of a file. Each call must be matched by Release.</summary>
        Public Function Acquire(connectionStringOrPath As String, Optional create As Boolean = False) As JetDatabase
            Dim ds = DataSourceOf(connectionStringOrPath)
            If String.IsNullOrWhiteSpace(ds) Then Throw New JetException(3044, "No database file was given (Data Source is empty).")
            Dim p = MapPath(ds)
            SyncLock _open
                Dim db As JetDatabase = Nothing
                If _open.TryGetValue(p, db) Then
                    If File.Exists(p) Then
                        db.RefCount += 1
                        Return db
                    End If
                    Close(db)
                End If
                If Not create AndAlso Not File.Exists(p) Then Throw New JetException(3024, "Could not find file '" & ds & "'.")
                If create AndAlso File.Exists(p) Then Throw New JetException(3204, "Database already exists.")
                If File.Exists(p) AndAlso New FileInfo(p).Length > 0 Then
                    Using fs = File.OpenRead(p)
                        Dim head(15) As Byte
                        fs.Read(head, 0, 16)
                        If Encoding.ASCII.GetString(head, 0, 15) <> "SQLite format 3" Then Throw New JetException(3343, "Unrecognized database format '" & ds & "'.")
                    End Using
                End If
                RegisterFunctions()
                Dim con As New SqliteConnection("Data Source=" & p & ";Version=3;Pooling=False")
                con.Open()
                db = New JetDatabase(p, con)
                db.RawExecute("PRAGMA busy_timeout=10000")
                db.RawExecute("PRAGMA case_sensitive_like=0")
                db.RefCount = 1
                _open(p) = db
                Try
                    If db.Links().Count > 0 Then db.AttachLinks()
                Catch
                End Try
                Return db
            End SyncLock
        End Function

        Public Sub Release(db As JetDatabase)
            If db Is Nothing Then Return
            SyncLock _open
                db.RefCount -= 1
                If db.RefCount <= 0 Then Close(db)
            End SyncLock
        End Sub

        Private Sub Close(db As JetDatabase)
            Dim cur As JetDatabase = Nothing
            If _open.TryGetValue(db.Path, cur) AndAlso cur Is db Then _open.Remove(db.Path)
            Try
                If db.TransactionDepth > 0 Then db.RawExecute("ROLLBACK")
            Catch
            End Try
            db.Connection.Close()
            db.Connection.Dispose()
        End Sub

        ''' <summary>Creates an empty database file (ADOX Catalog.Create, DAO CreateDatabase).</summary>
        Public Sub CreateFile(connectionStringOrPath As String)
            Release(Acquire(connectionStringOrPath, create:=True))
        End Sub

        ''' <summary>DAO CompactDatabase: writes a compacted copy of src to dst.</summary>
        Public Sub Compact(src As String, dst As String)
            Dim d = MapPath(DataSourceOf(dst))
            If File.Exists(d) Then Throw New JetException(3204, "Database already exists.")
            Dim db = Acquire(src)
            Try
                db.RawExecute("VACUUM main INTO ?", d)
            Finally
                Release(db)
            End Try
        End Sub

        Public Function IsTextType(decl As String) As Boolean
            Dim u = If(decl, "").ToUpperInvariant()
            Return u.Contains("CHAR") OrElse u.Contains("TEXT") OrElse u.Contains("MEMO") OrElse u.Contains("CLOB") OrElse u.Contains("STRING") OrElse u = "NOTE"
        End Function

        Public Function Quote(name As String) As String
            Return """" & Unbracket(name).Replace("""", """""") & """"
        End Function

        Public Function Unbracket(name As String) As String
            Dim n = If(name, "").Trim()
            If n.StartsWith("[") AndAlso n.EndsWith("]") Then n = n.Substring(1, n.Length - 2)
            If n.StartsWith("`") AndAlso n.EndsWith("`") Then n = n.Substring(1, n.Length - 2)
            Return n
        End Function

        ''' <summary>A value as SQLite stores it: dates as 'yyyy-MM-dd HH:mm:ss', True as -1 (as Jet does).</summary>
        Public Function ToDbValue(v As Object) As Object
            If v Is Nothing OrElse TypeOf v Is DBNull Then Return DBNull.Value
            If TypeOf v Is IValueHolder Then Return ToDbValue(DirectCast(v, IValueHolder).HeldValue())
            If TypeOf v Is DateTime Then Return FormatDate(CDate(v))
            If TypeOf v Is Boolean Then Return If(CBool(v), -1L, 0L)
            If TypeOf v Is Decimal Then Return CDbl(v)
            If TypeOf v Is [Enum] Then Return Convert.ToInt64(v)
            If TypeOf v Is Char Then Return v.ToString()
            Return v
        End Function

        Public Function FormatDate(d As DateTime) As String
            Return d.ToString("yyyy-MM-dd HH:mm:ss", Globalization.CultureInfo.InvariantCulture)
        End Function

        Private ReadOnly _isoDate As New RegularExpressions.Regex("^\d{4}-\d\d-\d\d \d\d:\d\d:\d\d$", RegularExpressions.RegexOptions.Compiled)

        ''' <summary>Loads all rows of a reader into a DataTable; unreadable values fall back to their text.</summary>
        Public Function Load(rd As SqliteDataReader) As DataTable
            Dim dt As New DataTable With {.CaseSensitive = False, .Locale = Globalization.CultureInfo.InvariantCulture}
            Dim n = rd.FieldCount
            Dim decl(n - 1) As String
            Dim names As New List(Of String)
            For i = 0 To n - 1
                Dim nm = rd.GetName(i)
                If String.IsNullOrEmpty(nm) Then nm = "Expr" & (1000 + i)
                Dim baseName = nm, k = 1
                Do While names.Contains(nm, StringComparer.OrdinalIgnoreCase)
                    nm = baseName & k : k += 1
                Loop
                names.Add(nm)
                Try
                    decl(i) = rd.GetDataTypeName(i)
                Catch
                    decl(i) = ""
                End Try
            Next
            Dim rows As New List(Of Object())
            Do While rd.Read()
                Dim vals(n - 1) As Object
                For i = 0 To n - 1
                    Dim v As Object
                    Try
                        v = rd.GetValue(i)
                    Catch
                        Try
                            v = rd.GetString(i)
                        Catch
                            v = DBNull.Value
                        End Try
                    End Try
                    If TypeOf v Is String AndAlso _isoDate.IsMatch(CStr(v)) AndAlso Not IsTextType(decl(i)) Then v = DateTime.ParseExact(CStr(v), "yyyy-MM-dd HH:mm:ss", Globalization.CultureInfo.InvariantCulture)
                    vals(i) = v
                Next
                rows.Add(vals)
            Loop
            For i = 0 To n - 1
                Dim t As Type = Nothing
                If Not String.IsNullOrEmpty(decl(i)) Then
                    ' a table column: its declared type, as Access reports it
                    t = TypeOfDecl(decl(i))
                    If t Is GetType(Integer) AndAlso rows.Any(Function(r) TypeOf r(i) Is Long AndAlso (CLng(r(i)) > Integer.MaxValue OrElse CLng(r(i)) < Integer.MinValue)) Then t = GetType(Long)
                    If t IsNot GetType(Object) Then
                        For Each r In rows
                            If r(i) Is DBNull.Value OrElse t.IsInstanceOfType(r(i)) Then Continue For
                            Dim cv = ChangeType(r(i), t)
                            If cv Is Nothing Then t = GetType(Object) : Exit For
                            r(i) = cv
                        Next
                    End If
                Else
                    For Each r In rows
                        If r(i) Is DBNull.Value Then Continue For
                        Dim vt = r(i).GetType()
                        If t Is Nothing Then
                            t = vt
                        ElseIf t IsNot vt Then
                            If IsNumericType(t) AndAlso IsNumericType(vt) Then t = GetType(Double) Else t = GetType(Object) : Exit For
                        End If
                    Next
                    If t Is Nothing Then
                        Try
                            t = rd.GetFieldType(i)
                        Catch
                        End Try
                        If t Is Nothing Then t = GetType(String)
                    End If
                    If t Is GetType(Int64) AndAlso rows.All(Function(r) r(i) Is DBNull.Value OrElse (CLng(r(i)) <= Integer.MaxValue AndAlso CLng(r(i)) >= Integer.MinValue)) Then t = GetType(Integer)
                End If
                Dim col = dt.Columns.Add(names(i), t)
                col.ExtendedProperties("decl") = decl(i)
            Next
            dt.BeginLoadData()
            For Each r In rows
                For i = 0 To n - 1
                    If r(i) IsNot DBNull.Value AndAlso dt.Columns(i).DataType IsNot GetType(Object) AndAlso r(i).GetType() IsNot dt.Columns(i).DataType Then r(i) = If(ChangeType(r(i), dt.Columns(i).DataType), DBNull.Value)
                Next
                dt.LoadDataRow(r, True)
            Next
            dt.EndLoadData()
            Return dt
        End Function

        ''' <summary>A stored value as the given .NET type; Nothing when it does not convert.</summary>
        Public Function ChangeType(v As Object, t As Type) As Object
            Try
                If t Is GetType(Boolean) Then
                    If TypeOf v Is String Then Return CBool(v)
                    Return Convert.ToDouble(v) <> 0
                End If
                If t Is GetType(DateTime) Then
                    If TypeOf v Is String Then
                        Dim d As DateTime
                        If DateTime.TryParse(CStr(v), Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None, d) Then Return d
                        Return Nothing
                    End If
                    If TypeOf v Is Double OrElse TypeOf v Is Long Then Return DateTime.FromOADate(Convert.ToDouble(v))
                End If
                If t Is GetType(Byte()) Then
                    If TypeOf v Is String Then Return Text.Encoding.UTF8.GetBytes(CStr(v))
                    Return Nothing
                End If
                If t Is GetType(Object) Then Return v
                Return Convert.ChangeType(v, t, Globalization.CultureInfo.InvariantCulture)
            Catch
                Return Nothing
            End Try
        End Function

        Public Function IsNumericType(t As Type) As Boolean
            Return t Is GetType(Integer) OrElse t Is GetType(Long) OrElse t Is GetType(Double) OrElse t Is GetType(Single) OrElse t Is GetType(Decimal) OrElse t Is GetType(Short) OrElse t Is GetType(Byte)
        End Function

        ''' <summary>The .NET type a declared (Access or SQLite) column type reads back as.</summary>
        Public Function TypeOfDecl(decl As String) As Type
            Dim u = If(decl, "").ToUpperInvariant()
            If u.Contains("BOOL") OrElse u.Contains("YESNO") OrElse u = "BIT" Then Return GetType(Boolean)
            If u.Contains("DATE") OrElse u.Contains("TIME") Then Return GetType(DateTime)
            If IsTextType(u) Then Return GetType(String)
            If u.Contains("BLOB") OrElse u.Contains("BINARY") OrElse u.Contains("OLE") Then Return GetType(Byte())
            If u.Contains("INT") OrElse u = "LONG" OrElse u = "SHORT" OrElse u = "BYTE" OrElse u.Contains("COUNTER") Then Return GetType(Integer)
            If u.Contains("CURRENCY") OrElse u.Contains("MONEY") OrElse u.Contains("DECIMAL") OrElse u.Contains("NUMERIC") Then Return GetType(Decimal)
            If u = "" Then Return GetType(Object)
            Return GetType(Double)
        End Function

        ''' <summary>Turns a SQLite error into the Jet error number the program's handlers look for.</summary>
        Public Function MapError(ex As SqliteException, sql As String) As Exception
            Dim m = ex.Message
            Dim num = 3000
            If m.Contains("UNIQUE constraint") OrElse m.Contains("PRIMARY KEY") Then
                num = 3022
            ElseIf m.Contains("no such table") Then
                num = 3078
            ElseIf m.Contains("no such column") Then
                num = 3061
            ElseIf m.Contains("syntax error") Then
                num = 3075
            ElseIf m.Contains("already exists") Then
                num = 3010
            ElseIf m.Contains("NOT NULL") Then
                num = 3314
            ElseIf m.Contains("locked") OrElse m.Contains("busy") Then
                num = 3260
            ElseIf m.Contains("duplicate column") Then
                num = 3380
            End If
            Return New JetException(num, m & " [" & sql & "]", ex)
        End Function
    End Module

    ''' <summary>Anything that carries a value (ADODB/DAO Field, Parameter) and may be passed in its place.</summary>
    Public Interface IValueHolder
        Function HeldValue() As Object
    End Interface

End Namespace
