' Stand-in for the DAO library (Microsoft Office Access database engine objects,
' Microsoft.Office.Interop.Access.Dao) over the AccessEngine stand-in: DBEngine, Workspace,
' Database, Recordset (table cursors with Index/Seek, dynasets, snapshots), TableDef, Index,
' QueryDef, Field and Property.
Imports System.Runtime.InteropServices
Imports Microsoft.VisualBasic.CompilerServices
Imports AccessEngine

Namespace Global.Microsoft.Office.Interop.Access.Dao

    <ComVisible(True), ProgId("DAO.DBEngine.120")>
    Public Class DBEngine
        ' DAO has one engine per process: every New DBEngine shares the default workspace.
        Private Shared ReadOnly _workspaces As New Workspaces

        Public ReadOnly Property Workspaces As Workspaces
            Get
                Return _workspaces
            End Get
        End Property

        Public Property SystemDB As String = ""
        Public Property DefaultUser As String = "admin"
        Public Property DefaultPassword As String = ""
        Public Property LoginTimeout As Integer = 20

        Public ReadOnly Property Version As String
            Get
                Return "12.0"
            End Get
        End Property

        Public Function OpenDatabase(Name As String, Optional Options As Object = Nothing, Optional [ReadOnly] As Object = Nothing, Optional Connect As Object = Nothing) As Database
            Return _workspaces(0).OpenDatabase(Name, Options, [ReadOnly], Connect)
        End Function

        Public Function CreateDatabase(Name As String, Optional Locale As Object = Nothing, Optional [Option] As Object = Nothing) As Database
            Return _workspaces(0).CreateDatabase(Name, Locale, [Option])
        End Function

        ''' <summary>Writes a compacted copy of SrcName to DstName (DstName must not exist).</summary>
        Public Sub CompactDatabase(SrcName As String, DstName As String, Optional DstLocale As Object = Nothing, Optional Options As Object = Nothing, Optional SrcLocale As Object = Nothing)
            Engine.Compact(SrcName, DstName)
        End Sub

        ''' <summary>SQLite files need no repair; the file is checked and an error raised if it is damaged.</summary>
        Public Sub RepairDatabase(Name As String)
            Dim db = Engine.Acquire(Name)
            Try
                Dim r = CStr(db.Scalar("PRAGMA quick_check"))
                If r <> "ok" Then Throw New JetException(3343, "Unrecognized database format '" & Name & "'. " & r)
            Finally
                Engine.Release(db)
            End Try
        End Sub

        Public Sub BeginTrans()
            _workspaces(0).BeginTrans()
        End Sub

        Public Sub CommitTrans(Optional Option_ As Integer = 0)
            _workspaces(0).CommitTrans()
        End Sub

        Public Sub Rollback()
            _workspaces(0).Rollback()
        End Sub

        Public Sub Idle(Optional Action As Object = Nothing)
        End Sub

        Public Function CreateWorkspace(Name As String, UserName As String, Password As String, Optional UseType As Object = Nothing) As Workspace
            Dim w As New Workspace With {.Name = Name}
            _workspaces.Items.Add(w)
            Return w
        End Function
    End Class

    <ComVisible(True)>
    Public Class DBEngineClass
        Inherits DBEngine
    End Class

    Public Class Workspaces
        Implements IEnumerable
        Friend ReadOnly Items As New List(Of Workspace) From {New Workspace With {.Name = "#Default Workspace#"}}

        Default Public ReadOnly Property Item(Index As Object) As Workspace
            Get
                If TypeOf Index Is String Then Return Items.First(Function(w) String.Equals(w.Name, CStr(Index), StringComparison.OrdinalIgnoreCase))
                Return Items(CInt(Index))
            End Get
        End Property

        Public ReadOnly Property Count As Integer
            Get
                Return Items.Count
            End Get
        End Property

        Public Sub Refresh()
        End Sub

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return Items.GetEnumerator()
        End Function
    End Class

    Public Class Workspace
        Public Property Name As String = ""
        Public Property UserName As String = "admin"
        Public Property IsolateODBCTrans As Short
        Friend ReadOnly Open As New List(Of Database)

        Public ReadOnly Property Databases As Databases
            Get
                Return New Databases(Open)
            End Get
        End Property

        Public Function OpenDatabase(Name As String, Optional Options As Object = Nothing, Optional [ReadOnly] As Object = Nothing, Optional Connect As Object = Nothing) As Database
            Dim d As New Database(Me, Engine.Acquire(Name), Name)
            Open.Add(d)
            Return d
        End Function

        Public Function CreateDatabase(Name As String, Optional Locale As Object = Nothing, Optional [Option] As Object = Nothing) As Database
            Engine.CreateFile(Name)
            Return OpenDatabase(Name)
        End Function

        ''' <summary>Closes every database opened in this workspace.</summary>
        Public Sub Close()
            For Each d In Open.ToList()
                d.Close()
            Next
        End Sub

        Public Sub BeginTrans()
            For Each d In Open.Select(Function(x) x.Engine).Distinct()
                d.BeginTrans()
            Next
        End Sub

        Public Sub CommitTrans(Optional Options As Integer = 0)
            For Each d In Open.Select(Function(x) x.Engine).Distinct()
                If d.TransactionDepth > 0 Then d.CommitTrans()
            Next
        End Sub

        Public Sub Rollback()
            For Each d In Open.Select(Function(x) x.Engine).Distinct()
                If d.TransactionDepth > 0 Then d.Rollback()
            Next
        End Sub
    End Class

    Public Class Databases
        Implements IEnumerable
        Private ReadOnly _items As List(Of Database)
        Friend Sub New(items As List(Of Database))
            _items = items
        End Sub
        Default Public ReadOnly Property Item(Index As Object) As Database
            Get
                Return _items(CInt(Index))
            End Get
        End Property
        Public ReadOnly Property Count As Integer
            Get
                Return _items.Count
            End Get
        End Property
        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return _items.GetEnumerator()
        End Function
    End Class

    Public Class Database
        Private _db As JetDatabase
        Private ReadOnly _ws As Workspace
        Public ReadOnly Property Name As String
        Public Property RecordsAffected As Integer
        Public Property Connect As String = ""
        Public Property QueryTimeout As Short = 60

        Friend Sub New(ws As Workspace, db As JetDatabase, name As String)
            _ws = ws
            _db = db
            Me.Name = name
        End Sub

        Public ReadOnly Property Engine As JetDatabase
            Get
                If _db Is Nothing Then Throw New JetException(3420, "Object invalid or no longer set.")
                Return _db
            End Get
        End Property

        Public ReadOnly Property Version As String
            Get
                Return "12.0"
            End Get
        End Property

        Public ReadOnly Property Updatable As Boolean
            Get
                Return True
            End Get
        End Property

        Public Sub Close()
            If _db Is Nothing Then Return
            AccessEngine.Engine.Release(_db)
            _db = Nothing
            _ws.Open.Remove(Me)
        End Sub

        ''' <summary>Opens a table (table cursor by default for a local table) or runs a query (dynaset).</summary>
        Public Function OpenRecordset(Name As String, Optional Type As Object = Nothing, Optional Options As Object = Nothing, Optional LockEdit As Object = Nothing) As Recordset
            Return Recordset.Open(Me, Name, Type, Options, Nothing)
        End Function

        Public Sub Execute(Query As String, Optional Options As Object = Nothing)
            RecordsAffected = Engine.Execute(Query, dao:=True)
        End Sub

        Public ReadOnly Property TableDefs As TableDefs
            Get
                Return New TableDefs(Me)
            End Get
        End Property

        Public ReadOnly Property QueryDefs As QueryDefs
            Get
                Return New QueryDefs(Me)
            End Get
        End Property

        Friend ReadOnly Named As New List(Of QueryDef)
        Friend ReadOnly OpenSets As New List(Of Recordset)

        ''' <summary>The recordsets opened on this database and not closed yet.</summary>
        Public ReadOnly Property Recordsets As Recordsets
            Get
                Return New Recordsets(OpenSets)
            End Get
        End Property

        Public Function CreateQueryDef(Optional Name As Object = Nothing, Optional SQLText As Object = Nothing) As QueryDef
            Dim q As New QueryDef(Me) With {.Name = If(Name Is Nothing, "", CStr(Name)), .SQL = If(SQLText Is Nothing, "", CStr(SQLText))}
            If q.Name <> "" Then Named.Add(q)
            Return q
        End Function

        Public Function CreateTableDef(Optional Name As Object = Nothing, Optional Attributes As Object = Nothing, Optional SourceTableName As Object = Nothing, Optional Connect As Object = Nothing) As TableDef
            ' COM-style callers pass Missing.Value for an argument they leave out.
            If TypeOf Attributes Is System.Reflection.Missing Then Attributes = Nothing
            If TypeOf SourceTableName Is System.Reflection.Missing Then SourceTableName = Nothing
            If TypeOf Connect Is System.Reflection.Missing Then Connect = Nothing
            Return New TableDef(Me, If(Name Is Nothing, "", CStr(Name)), False) With {
                .Attributes = If(Attributes Is Nothing, 0, CInt(Attributes)),
                .SourceTableName = If(SourceTableName Is Nothing, "", CStr(SourceTableName)),
                .Connect = If(Connect Is Nothing, "", CStr(Connect))}
        End Function

        Public Function CreateProperty(Optional Name As Object = Nothing, Optional Type As Object = Nothing, Optional Value As Object = Nothing, Optional DDL As Object = Nothing) As [Property]
            Return New [Property] With {.Name = If(Name Is Nothing, "", CStr(Name)), .Type = If(Type Is Nothing, 0, CInt(Type)), .Value = Value}
        End Function

        ''' <summary>Database properties, kept in the file's __props table.</summary>
        Public ReadOnly Property Properties As Properties
            Get
                Return New Properties(Me)
            End Get
        End Property

        Public ReadOnly Property Containers As Containers
            Get
                Return New Containers(Me)
            End Get
        End Property

        ''' <summary>The password is not kept (the stand-in files hold none).</summary>
        Public Sub NewPassword(bstrOld As String, bstrNew As String)
        End Sub

        Public Sub BeginTrans()
            Engine.BeginTrans()
        End Sub

        Public Sub CommitTrans(Optional Options As Integer = 0)
            Engine.CommitTrans()
        End Sub

        Public Sub Rollback()
            Engine.Rollback()
        End Sub
    End Class

    ''' <summary>DAO recordset: a table cursor (Index/Seek, rows read page by page in index order) or a dynaset/snapshot in memory.</summary>
    Public Class Recordset
        Private Const PageSize As Integer = 500
        Friend RS As RowSet
        Friend Owner As Database
        Private _isTable As Boolean
        Private _table As String
        Private _index As String = ""
        Private _indexCols As New List(Of String)
        Private _loadedAt As Long = -1
        Private _type As Integer
        Public Property NoMatch As Boolean
        Public Property Filter As String = ""
        Public Property Sort As String = ""
        Public Property Name As String = ""
        Public Property LockEdits As Boolean = True
        Public Property CacheSize As Integer

        Friend Shared Function Open(db As Database, name As String, type As Object, options As Object, params As IList(Of Object)) As Recordset
            Dim e = db.Engine
            Dim r As New Recordset With {.Owner = db, .Name = name}
            db.OpenSets.Add(r)
            Dim t = If(type Is Nothing OrElse TypeOf type Is System.Reflection.Missing, -1, CInt(type))
            Dim isSql = Text.RegularExpressions.Regex.IsMatch(name, "^\s*(\(\s*)*(SELECT|TRANSFORM|PARAMETERS)\b", Text.RegularExpressions.RegexOptions.IgnoreCase)
            Dim tableName = Engine.Unbracket(name)
            If Not isSql AndAlso Not e.TableExists(tableName) Then Throw New JetException(3078, "The Microsoft Access database engine cannot find the input table or query '" & tableName & "'.")
            If Not isSql AndAlso (t = RecordsetTypeEnum.dbOpenTable OrElse (t = -1 AndAlso e.LinkOf(tableName) Is Nothing AndAlso Not e.IsView(tableName))) Then
                r._isTable = True
                r._table = tableName
                r._type = RecordsetTypeEnum.dbOpenTable
                Return r
            End If
            r._type = If(t = -1, RecordsetTypeEnum.dbOpenDynaset, t)
            Dim ro = r._type = RecordsetTypeEnum.dbOpenSnapshot OrElse r._type = RecordsetTypeEnum.dbOpenForwardOnly OrElse (options IsNot Nothing AndAlso TypeOf options IsNot System.Reflection.Missing AndAlso (CInt(options) And RecordsetOptionEnum.dbReadOnly) <> 0)
            r.RS = RowSet.Open(e, name, params, dao:=True, readOnly_:=ro)
            r.RS.SaveOnMove = False
            Return r
        End Function

        ' ---- table cursor ----
        Private Function OrderCols() As List(Of String)
            Return If(_indexCols.Count > 0, _indexCols, New List(Of String))
        End Function

        Private Function OrderBy() As String
            Return String.Join(", ", OrderCols().Select(Function(c) Engine.Quote(c)).Concat({"rowid"}))
        End Function

        ''' <summary>Starts the table cursor at the first row in index order, or at the first row whose key is at or after keys.</summary>
        Private Sub LoadTable(Optional keys As IList(Of Object) = Nothing)
            Dim e = Owner.Engine
            Dim where = ""
            Dim ps As New List(Of Object)
            If keys IsNot Nothing AndAlso keys.Count > 0 Then
                Dim cols = OrderCols().Take(keys.Count).ToList()
                where = " WHERE (" & String.Join(", ", cols.Select(Function(c) Engine.Quote(c))) & ") >= (" & String.Join(", ", cols.Select(Function(c) "?")) & ")"
                If cols.Count = 1 Then where = " WHERE " & Engine.Quote(cols(0)) & " >= ?"
                ps.AddRange(keys.Take(cols.Count))
            End If
            Dim baseSql = "SELECT rowid AS " & RowSet.RowIdColumn & ", * FROM " & Engine.Quote(_table)
            Dim cur As New RowSet With {.Db = e, .TableName = _table}
            cur.Sql = baseSql & where & " ORDER BY " & OrderBy() & " LIMIT " & PageSize
            cur.Params = ps
            cur.Reload()
            cur.SaveOnMove = False
            Dim lastCount = cur.Table.Rows.Count
            Dim more = lastCount >= PageSize
            cur.Fetcher = Function(x As RowSet) As Boolean
                             If Not more OrElse x.Rows.Count = 0 Then Return False
                             Dim lastRow = x.Rows(x.Rows.Count - 1)
                             Dim cols = OrderCols()
                             Dim cond = AfterCondition(cols, 0)
                             Dim vals As New List(Of Object)
                             For Each c In cols
                                 vals.Add(lastRow(c))
                                 vals.Add(lastRow(c))
                                 vals.Add(lastRow(c))
                             Next
                             vals.Add(lastRow(RowSet.RowIdColumn))
                             Dim w2 = If(where = "", " WHERE ", where & " AND ") & cond
                             Dim page = e.Query(baseSql & w2 & " ORDER BY " & OrderBy() & " LIMIT " & PageSize, ps.Concat(vals).ToList(), translated:=True)
                             more = page.Rows.Count >= PageSize
                             If page.Rows.Count = 0 Then Return False
                             x.AppendRows(page)
                             Return True
                         End Function
            RS = cur
            _loadedAt = e.TotalChanges()
        End Sub

        ' rows after the last one read, in (index columns, rowid) order; NULL sorts first
        Private Shared Function AfterCondition(cols As List(Of String), i As Integer) As String
            If i >= cols.Count Then Return "rowid > ?"
            Dim c = Engine.Quote(cols(i))
            Return "((" & c & " > ? OR (? IS NULL AND " & c & " IS NOT NULL)) OR (" & c & " IS ? AND " & AfterCondition(cols, i + 1) & "))"
        End Function

        Private Function Rows() As RowSet
            If _isTable AndAlso RS Is Nothing Then LoadTable()
            If RS Is Nothing Then Throw New JetException(3420, "Object invalid or no longer set.")
            Return RS
        End Function

        Private Sub RefreshIfStale()
            If _isTable AndAlso (RS Is Nothing OrElse (RS.EditMode = 0 AndAlso Owner.Engine.TotalChanges() <> _loadedAt)) Then LoadTable()
        End Sub

        ''' <summary>The index the table cursor follows and Seek searches (an index name, or PrimaryKey).</summary>
        Public Property Index As String
            Get
                Return _index
            End Get
            Set(value As String)
                If Not _isTable Then Throw New JetException(3251, "Operation is not supported for this type of object.")
                Dim ix = FindIndex(Owner.Engine, _table, value)
                If ix Is Nothing Then Throw New JetException(3800, "'" & value & "' is not an index in this table.")
                _index = value
                _indexCols = ix.Columns
                RS = Nothing
            End Set
        End Property

        Friend Shared Function FindIndex(e As JetDatabase, table As String, name As String) As IndexInfo
            Dim all = e.Indexes(table)
            Return If(all.FirstOrDefault(Function(i) String.Equals(i.Name, name, StringComparison.OrdinalIgnoreCase)),
                   If(all.FirstOrDefault(Function(i) String.Equals(i.Name, table & "_" & name, StringComparison.OrdinalIgnoreCase)),
                      If(String.Equals(name, "PrimaryKey", StringComparison.OrdinalIgnoreCase), all.FirstOrDefault(Function(i) i.Primary), Nothing)))
        End Function

        ''' <summary>Finds the first row whose index key equals the keys ("=", ">=", ">"; "<", "<=" search back from the end).</summary>
        Public Sub Seek(Comparison As String, Key1 As Object, Optional Key2 As Object = Nothing, Optional Key3 As Object = Nothing, Optional Key4 As Object = Nothing, Optional Key5 As Object = Nothing, Optional Key6 As Object = Nothing, Optional Key7 As Object = Nothing, Optional Key8 As Object = Nothing, Optional Key9 As Object = Nothing, Optional Key10 As Object = Nothing, Optional Key11 As Object = Nothing, Optional Key12 As Object = Nothing, Optional Key13 As Object = Nothing)
            If Not _isTable OrElse _indexCols.Count = 0 Then Throw New JetException(3019, "Operation invalid without a current index.")
            If RS IsNot Nothing AndAlso RS.EditMode <> 0 Then RS.CancelUpdate()
            Dim keys = New Object() {Key1, Key2, Key3, Key4, Key5, Key6, Key7, Key8, Key9, Key10, Key11, Key12, Key13}.
                Take(_indexCols.Count).Select(Function(k) If(TypeOf k Is IValueHolder, DirectCast(k, IValueHolder).HeldValue(), k)).ToList()
            Do While keys.Count > 1 AndAlso keys(keys.Count - 1) Is Nothing
                keys.RemoveAt(keys.Count - 1)
            Loop
            Dim e = Owner.Engine
            Dim cols = _indexCols.Take(keys.Count).ToList()
            Dim dbKeys = keys.Select(Function(k) Engine.ToDbValue(k)).ToList()
            Dim op = Comparison.Trim()
            Select Case op
                Case "=", ">=", ">"
                    Dim cond = String.Join(" AND ", cols.Select(Function(c) Engine.Quote(c) & " " & If(op = ">", ">=", op) & " ?"))
                    If cols.Count > 1 Then cond = "(" & String.Join(", ", cols.Select(Function(c) Engine.Quote(c))) & ") " & If(op = ">", ">", op) & " (" & String.Join(", ", cols.Select(Function(c) "?")) & ")"
                    If cols.Count = 1 AndAlso op = ">" Then cond = Engine.Quote(cols(0)) & " > ?"
                    Dim hit = e.Scalar("SELECT rowid FROM " & Engine.Quote(_table) & " WHERE " & cond & " ORDER BY " & OrderBy() & " LIMIT 1", dbKeys.ToArray())
                    NoMatch = hit Is Nothing OrElse IsDBNull(hit)
                    LoadTable(dbKeys)
                    If Not NoMatch Then
                        Dim i = RS.Rows.FindIndex(Function(r) Convert.ToInt64(r(RowSet.RowIdColumn)) = Convert.ToInt64(hit))
                        Do While i < 0 AndAlso RS.Fetcher(RS)
                            i = RS.Rows.FindIndex(Function(r) Convert.ToInt64(r(RowSet.RowIdColumn)) = Convert.ToInt64(hit))
                        Loop
                        If i >= 0 Then RS.MoveTo(RS.Rows(i)) Else NoMatch = True
                    End If
                    If NoMatch Then RS.Position = RS.Rows.Count
                Case "<", "<="
                    LoadTable()
                    RS.FetchAll()
                    Dim cond = "(" & String.Join(", ", cols.Select(Function(c) Engine.Quote(c))) & ") " & op & " (" & String.Join(", ", cols.Select(Function(c) "?")) & ")"
                    Dim hit = e.Scalar("SELECT rowid FROM " & Engine.Quote(_table) & " WHERE " & cond & " ORDER BY " & String.Join(", ", OrderCols().Select(Function(c) Engine.Quote(c) & " DESC")) & ", rowid DESC LIMIT 1", dbKeys.ToArray())
                    NoMatch = hit Is Nothing OrElse IsDBNull(hit)
                    If Not NoMatch Then RS.MoveTo(RS.Rows.First(Function(r) Convert.ToInt64(r(RowSet.RowIdColumn)) = Convert.ToInt64(hit))) Else RS.Position = RS.Rows.Count
                Case Else
                    Throw New JetException(3001, "Invalid argument.")
            End Select
        End Sub

        ' ---- common ----
        Public ReadOnly Property Fields As Fields
            Get
                Return New Fields(Me)
            End Get
        End Property

        Friend Function Cursor() As RowSet
            Return Rows()
        End Function

        Default Public Property Item(Index As Object) As Object
            Get
                Return Fields(Index)
            End Get
            Set(value As Object)
                Fields(Index).Value = value
            End Set
        End Property

        Public ReadOnly Property RecordCount As Integer
            Get
                If _isTable Then Return CInt(Owner.Engine.Scalar("SELECT count(*) FROM " & Engine.Quote(_table)))
                Return Rows().Rows.Count
            End Get
        End Property

        Public ReadOnly Property Type As Short
            Get
                Return CShort(_type)
            End Get
        End Property

        Public ReadOnly Property Updatable As Boolean
            Get
                Return Rows().Updatable
            End Get
        End Property

        Public ReadOnly Property EOF As Boolean
            Get
                Return Rows().EOF
            End Get
        End Property

        Public ReadOnly Property BOF As Boolean
            Get
                Return Rows().BOF
            End Get
        End Property

        Public Sub MoveFirst()
            RefreshIfStale()
            Dim r = Rows()
            If r.Rows.Count = 0 AndAlso r.Fetcher Is Nothing Then Throw New JetException(3021, "No current record.")
            r.MoveFirst()
            If r.Rows.Count = 0 Then Throw New JetException(3021, "No current record.")
        End Sub

        Public Sub MoveLast(Optional Options As Object = Nothing)
            RefreshIfStale()
            Dim r = Rows()
            r.MoveLast()
            If r.Rows.Count = 0 Then Throw New JetException(3021, "No current record.")
        End Sub

        Public Sub MoveNext()
            Rows().MoveNext()
        End Sub

        Public Sub MovePrevious()
            Rows().MovePrevious()
        End Sub

        Public Sub Move(Rows As Integer, Optional StartBookmark As Object = Nothing)
            Dim r = Me.Rows()
            If StartBookmark IsNot Nothing AndAlso TypeOf StartBookmark Is DataRow Then r.MoveTo(DirectCast(StartBookmark, DataRow))
            r.Move(Rows)
        End Sub

        Public Sub AddNew()
            Rows().AddNew()
        End Sub

        Public Sub Edit()
            Rows().BeginEdit()
        End Sub

        Public Sub Update(Optional UpdateType As Integer = 1, Optional Force As Boolean = False)
            Dim r = Rows()
            If r.EditMode = 0 Then Throw New JetException(3020, "Update or CancelUpdate without AddNew or Edit.")
            r.Update(stayOnNew:=False)
        End Sub

        Public Sub CancelUpdate(Optional UpdateType As Integer = 1)
            Rows().CancelUpdate()
        End Sub

        Public Sub Delete()
            Rows().Delete()
        End Sub

        Public ReadOnly Property EditMode As Short
            Get
                Return CShort(If(RS Is Nothing, 0, RS.EditMode))
            End Get
        End Property

        Public Sub Close()
            If RS IsNot Nothing AndAlso RS.EditMode <> 0 Then RS.CancelUpdate()
            RS = Nothing
            _isTable = False
            If Owner IsNot Nothing Then Owner.OpenSets.Remove(Me)
        End Sub

        Public ReadOnly Property StillExecuting As Boolean
            Get
                Return False
            End Get
        End Property

        Public Sub Requery(Optional NewQueryDef As Object = Nothing)
            If _isTable Then LoadTable() Else Rows().Reload()
        End Sub

        Private Sub Find(criteria As String, start As Integer, forward As Boolean)
            Dim r = Rows()
            Dim i = r.FindRow(criteria, start, forward)
            NoMatch = i < 0
            If Not NoMatch Then r.MoveTo(r.Rows(i))
        End Sub

        Public Sub FindFirst(Criteria As String)
            Find(Criteria, 0, True)
        End Sub

        Public Sub FindNext(Criteria As String)
            Find(Criteria, Rows().Position + 1, True)
        End Sub

        Public Sub FindLast(Criteria As String)
            Rows().FetchAll()
            Find(Criteria, Rows().Rows.Count - 1, False)
        End Sub

        Public Sub FindPrevious(Criteria As String)
            Find(Criteria, Rows().Position - 1, False)
        End Sub

        ''' <summary>A new recordset over these rows with Filter and Sort applied.</summary>
        Public Function OpenRecordset(Optional Type As Object = Nothing, Optional Options As Object = Nothing) As Recordset
            Dim r = Rows()
            r.FetchAll()
            Dim c As New Recordset With {.Owner = Owner, .Name = Name, ._type = RecordsetTypeEnum.dbOpenDynaset}
            c.RS = r.Clone()
            c.RS.Fetcher = Nothing
            c.RS.SaveOnMove = False
            If Sort <> "" OrElse Filter <> "" Then
                c.RS.Sort = Sort
                c.RS.Filter = Filter
            End If
            Return c
        End Function

        Public Function Clone() As Recordset
            Dim c As New Recordset With {.Owner = Owner, .Name = Name, ._type = _type, ._isTable = _isTable, ._table = _table, ._index = _index, ._indexCols = _indexCols}
            c.RS = Rows().Clone()
            c.RS.SaveOnMove = False
            Return c
        End Function

        Public Property AbsolutePosition As Integer
            Get
                Dim r = Rows()
                If r.EOF OrElse r.BOF Then Return -1
                Return r.Position
            End Get
            Set(value As Integer)
                Dim r = Rows()
                r.MoveFirst()
                r.Move(value)
            End Set
        End Property

        Public Property PercentPosition As Single
            Get
                Dim r = Rows()
                r.FetchAll()
                If r.Rows.Count = 0 Then Return 0
                Return CSng(100.0 * r.Position / r.Rows.Count)
            End Get
            Set(value As Single)
                Dim r = Rows()
                r.FetchAll()
                r.MoveFirst()
                r.Move(CInt(value / 100.0 * r.Rows.Count))
            End Set
        End Property

        Public Property Bookmark As Object
            Get
                Return Rows().CurrentRow()
            End Get
            Set(value As Object)
                Rows().MoveTo(DirectCast(value, DataRow))
            End Set
        End Property

        Public ReadOnly Property LastModified As Object
            Get
                Return Rows().LastModified
            End Get
        End Property

        Public ReadOnly Property Bookmarkable As Boolean
            Get
                Return True
            End Get
        End Property

        Public Function GetRows(Optional NumRows As Object = Nothing) As Object
            Dim r = Rows()
            Dim n = If(NumRows Is Nothing, 1, CInt(NumRows))
            Dim list As New List(Of Object())
            Do While Not r.EOF AndAlso list.Count < n
                list.Add(Enumerable.Range(0, r.FieldCount).Select(Function(i) r.GetValue(r.Column(i))).ToArray())
                r.MoveNext()
            Loop
            Dim a(r.FieldCount - 1, Math.Max(list.Count, 1) - 1) As Object
            For j = 0 To list.Count - 1
                For i = 0 To r.FieldCount - 1
                    a(i, j) = list(j)(i)
                Next
            Next
            Return a
        End Function
    End Class

    <ComVisible(True)>
    Public Class RecordsetClass
        Inherits Recordset
    End Class

    Public Class Recordsets
        Implements IEnumerable
        Private ReadOnly _items As List(Of Recordset)
        Friend Sub New(items As List(Of Recordset))
            _items = items
        End Sub
        Default Public ReadOnly Property Item(Index As Object) As Recordset
            Get
                Return _items(CInt(Index))
            End Get
        End Property
        Public ReadOnly Property Count As Integer
            Get
                Return _items.Count
            End Get
        End Property
        Public Sub Refresh()
        End Sub
        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return _items.ToList().GetEnumerator()
        End Function
    End Class

    Public Class Fields
        Implements IEnumerable
        Private ReadOnly _rs As Recordset
        Private ReadOnly _schema As List(Of Field)

        Friend Sub New(rs As Recordset)
            _rs = rs
        End Sub

        Friend Sub New(schema As List(Of Field))
            _schema = schema
        End Sub

        Default Public Property Item(Index As Object) As Field
            Get
                If _schema IsNot Nothing Then
                    If TypeOf Index Is String Then
                        Dim f = _schema.FirstOrDefault(Function(x) String.Equals(x.Name, CStr(Index), StringComparison.OrdinalIgnoreCase))
                        If f Is Nothing Then Throw New JetException(3265, "Item not found in this collection.")
                        Return f
                    End If
                    Return _schema(CInt(Index))
                End If
                Dim r = _rs.Cursor()
                Return New Field(r, r.ResolveColumn(Index))
            End Get
            Set(value As Field)
                Item(Index).Value = value.Value
            End Set
        End Property

        Public ReadOnly Property Count As Integer
            Get
                If _schema IsNot Nothing Then Return _schema.Count
                Return _rs.Cursor().FieldCount()
            End Get
        End Property

        Public Sub Append(Object_ As Object)
            If _schema Is Nothing Then Throw New JetException(3219, "Invalid operation.")
            Dim f = DirectCast(Object_, Field)
            If OnAppend IsNot Nothing Then OnAppend(f)
            _schema.Add(f)
        End Sub

        Friend OnAppend As Action(Of Field)

        Public Sub Delete(Name As String)
            If _schema IsNot Nothing Then _schema.RemoveAll(Function(f) String.Equals(f.Name, Name, StringComparison.OrdinalIgnoreCase))
        End Sub

        Public Sub Refresh()
        End Sub

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            If _schema IsNot Nothing Then Return _schema.GetEnumerator()
            Dim r = _rs.Cursor()
            Return Enumerable.Range(0, r.FieldCount).Select(Function(i) New Field(r, r.Column(i))).GetEnumerator()
        End Function
    End Class

    ''' <summary>A recordset field (bound to the current row) or a schema field of a TableDef/Index.</summary>
    Public Class Field
        Implements IConvertible, IValueHolder
        Private ReadOnly _rs As RowSet
        Private ReadOnly _col As DataColumn
        Private _name As String = ""
        Private _type As Integer
        Private _size As Integer
        Private _value As Object = DBNull.Value

        Public Sub New()
        End Sub

        Friend Sub New(rs As RowSet, col As DataColumn)
            _rs = rs
            _col = col
        End Sub

        Public Property Name As String
            Get
                Return If(_col IsNot Nothing, _col.ColumnName, _name)
            End Get
            Set(value As String)
                _name = value
            End Set
        End Property

        Public Property Value As Object
            Get
                If _rs IsNot Nothing Then Return _rs.GetValue(_col)
                Return _value
            End Get
            Set(value As Object)
                If _rs IsNot Nothing Then _rs.SetValue(_col, value) Else _value = value
            End Set
        End Property

        Public Property Type As Short
            Get
                If _col IsNot Nothing Then Return CShort(DaoType(_rs.DeclaredType(_col), _col.DataType))
                Return CShort(_type)
            End Get
            Set(value As Short)
                _type = value
            End Set
        End Property

        Public Property Size As Integer
            Get
                If _col IsNot Nothing Then
                    Dim m = Text.RegularExpressions.Regex.Match(_rs.DeclaredType(_col), "\((\d+)")
                    If m.Success Then Return CInt(m.Groups(1).Value)
                    Return If(Type = DataTypeEnum.dbText, 255, If(Type = DataTypeEnum.dbMemo, 0, 8))
                End If
                Return _size
            End Get
            Set(value As Integer)
                _size = value
            End Set
        End Property

        Public Property Attributes As Integer = FieldAttributeEnum.dbUpdatableField Or FieldAttributeEnum.dbVariableField
        Public Property Required As Boolean
        Public Property AllowZeroLength As Boolean = True
        Public Property DefaultValue As Object = ""
        Public Property OrdinalPosition As Short
        Public Property ValidationRule As String = ""

        Public ReadOnly Property SourceTable As String
            Get
                Return If(_rs IsNot Nothing, If(_rs.TableName, ""), "")
            End Get
        End Property

        Public ReadOnly Property SourceField As String
            Get
                Return Name
            End Get
        End Property

        Public ReadOnly Property OriginalValue As Object
            Get
                Return Value
            End Get
        End Property

        Public Function CreateProperty(Optional Name As Object = Nothing, Optional Type As Object = Nothing, Optional Value As Object = Nothing, Optional DDL As Object = Nothing) As [Property]
            Return New [Property] With {.Name = CStr(Name), .Value = Value}
        End Function

        ''' <summary>The length of a long text or binary value (what GetChunk reads).</summary>
        Public Function FieldSize() As Integer
            Dim v = Value
            If TypeOf v Is Byte() Then Return DirectCast(v, Byte()).Length
            If IsDBNull(v) OrElse v Is Nothing Then Return 0
            Return CStr(v).Length
        End Function

        Public Function GetChunk(Offset As Integer, Bytes As Integer) As Object
            Dim v = Value
            If TypeOf v Is Byte() Then Return DirectCast(v, Byte()).Skip(Offset).Take(Bytes).ToArray()
            If IsDBNull(v) Then Return v
            Dim s = CStr(v)
            Return s.Substring(Math.Min(Offset, s.Length), Math.Min(Bytes, Math.Max(0, s.Length - Offset)))
        End Function

        Public Sub AppendChunk(Val As Object)
            Dim v = Value
            If TypeOf Val Is Byte() Then
                Value = If(TypeOf v Is Byte(), DirectCast(v, Byte()).Concat(DirectCast(Val, Byte())).ToArray(), Val)
            Else
                Value = If(IsDBNull(v), "", CStr(v)) & CStr(Val)
            End If
        End Sub

        ''' <summary>The column type as SQLite DDL (with COLLATE NOCASE for text, as the schema files have it).</summary>
        Friend Function Ddl() As String
            Dim auto = (Attributes And FieldAttributeEnum.dbAutoIncrField) <> 0
            If auto Then Return "INTEGER PRIMARY KEY AUTOINCREMENT"
            Dim t As String
            Select Case CInt(Type)
                Case DataTypeEnum.dbText, DataTypeEnum.dbChar : t = "TEXT(" & If(Size > 0, Size, 255) & ") COLLATE NOCASE"
                Case DataTypeEnum.dbMemo : t = "MEMO COLLATE NOCASE"
                Case DataTypeEnum.dbLong : t = "INTEGER"
                Case DataTypeEnum.dbInteger : t = "SMALLINT"
                Case DataTypeEnum.dbByte : t = "TINYINT"
                Case DataTypeEnum.dbBoolean : t = "BOOLEAN"
                Case DataTypeEnum.dbCurrency : t = "CURRENCY"
                Case DataTypeEnum.dbSingle : t = "SINGLE"
                Case DataTypeEnum.dbDate, DataTypeEnum.dbTime, DataTypeEnum.dbTimeStamp : t = "DATETIME"
                Case DataTypeEnum.dbDecimal, DataTypeEnum.dbNumeric : t = "DECIMAL"
                Case DataTypeEnum.dbBigInt : t = "BIGINT"
                Case DataTypeEnum.dbBinary, DataTypeEnum.dbLongBinary, DataTypeEnum.dbVarBinary : t = "BLOB"
                Case Else : t = "DOUBLE"
            End Select
            If Required Then t &= " NOT NULL"
            If DefaultValue IsNot Nothing AndAlso CStr(DefaultValue) <> "" Then t &= " DEFAULT (" & CStr(DefaultValue) & ")"
            Return t
        End Function

        Friend Shared Function DaoType(decl As String, t As Type) As DataTypeEnum
            Dim u = If(decl, "").ToUpperInvariant()
            If u <> "" Then
                If u.Contains("MEMO") OrElse u.Contains("LONGTEXT") OrElse u.Contains("LONGCHAR") OrElse u = "NOTE" Then Return DataTypeEnum.dbMemo
                If Engine.IsTextType(u) Then Return DataTypeEnum.dbText
                If u.Contains("BOOL") OrElse u.Contains("YESNO") OrElse u = "BIT" OrElse u = "LOGICAL" Then Return DataTypeEnum.dbBoolean
                If u.Contains("DATE") OrElse u.Contains("TIME") Then Return DataTypeEnum.dbDate
                If u.Contains("SMALLINT") OrElse u = "SHORT" Then Return DataTypeEnum.dbInteger
                If u.Contains("TINYINT") OrElse u = "BYTE" Then Return DataTypeEnum.dbByte
                If u.Contains("BIGINT") Then Return DataTypeEnum.dbBigInt
                If u.Contains("INT") OrElse u = "LONG" OrElse u.Contains("COUNTER") Then Return DataTypeEnum.dbLong
                If u.Contains("CURRENCY") OrElse u.Contains("MONEY") Then Return DataTypeEnum.dbCurrency
                If u.Contains("DECIMAL") OrElse u.Contains("NUMERIC") Then Return DataTypeEnum.dbDecimal
                If u.Contains("SINGLE") Then Return DataTypeEnum.dbSingle
                If u.Contains("BLOB") OrElse u.Contains("BINARY") OrElse u.Contains("OLE") Then Return DataTypeEnum.dbLongBinary
                Return DataTypeEnum.dbDouble
            End If
            If t Is GetType(String) Then Return DataTypeEnum.dbText
            If t Is GetType(Integer) Then Return DataTypeEnum.dbLong
            If t Is GetType(Long) Then Return DataTypeEnum.dbBigInt
            If t Is GetType(DateTime) Then Return DataTypeEnum.dbDate
            If t Is GetType(Boolean) Then Return DataTypeEnum.dbBoolean
            If t Is GetType(Decimal) Then Return DataTypeEnum.dbCurrency
            If t Is GetType(Byte()) Then Return DataTypeEnum.dbLongBinary
            Return DataTypeEnum.dbDouble
        End Function

        Public Overrides Function ToString() As String
            Dim v = Value
            Return If(IsDBNull(v) OrElse v Is Nothing, "", Convert.ToString(v))
        End Function

        Private Function HeldValue() As Object Implements IValueHolder.HeldValue
            Return Value
        End Function

        ' ---- operators: rs!col compares and computes as its value does (late-bound code) ----
        Public Shared Operator =(a As Field, b As Object) As Object
            Return Operators.CompareObjectEqual(a.Value, V(b), False)
        End Operator
        Public Shared Operator =(a As Object, b As Field) As Object
            Return Operators.CompareObjectEqual(V(a), b.Value, False)
        End Operator
        Public Shared Operator =(a As Field, b As Field) As Object
            Return Operators.CompareObjectEqual(a.Value, b.Value, False)
        End Operator
        Public Shared Operator <>(a As Field, b As Object) As Object
            Return Operators.CompareObjectNotEqual(a.Value, V(b), False)
        End Operator
        Public Shared Operator <>(a As Object, b As Field) As Object
            Return Operators.CompareObjectNotEqual(V(a), b.Value, False)
        End Operator
        Public Shared Operator <>(a As Field, b As Field) As Object
            Return Operators.CompareObjectNotEqual(a.Value, b.Value, False)
        End Operator
        Public Shared Operator <(a As Field, b As Object) As Object
            Return Operators.CompareObjectLess(a.Value, V(b), False)
        End Operator
        Public Shared Operator <(a As Object, b As Field) As Object
            Return Operators.CompareObjectLess(V(a), b.Value, False)
        End Operator
        Public Shared Operator <(a As Field, b As Field) As Object
            Return Operators.CompareObjectLess(a.Value, b.Value, False)
        End Operator
        Public Shared Operator >(a As Field, b As Object) As Object
            Return Operators.CompareObjectGreater(a.Value, V(b), False)
        End Operator
        Public Shared Operator >(a As Object, b As Field) As Object
            Return Operators.CompareObjectGreater(V(a), b.Value, False)
        End Operator
        Public Shared Operator >(a As Field, b As Field) As Object
            Return Operators.CompareObjectGreater(a.Value, b.Value, False)
        End Operator
        Public Shared Operator <=(a As Field, b As Object) As Object
            Return Operators.CompareObjectLessEqual(a.Value, V(b), False)
        End Operator
        Public Shared Operator <=(a As Object, b As Field) As Object
            Return Operators.CompareObjectLessEqual(V(a), b.Value, False)
        End Operator
        Public Shared Operator <=(a As Field, b As Field) As Object
            Return Operators.CompareObjectLessEqual(a.Value, b.Value, False)
        End Operator
        Public Shared Operator >=(a As Field, b As Object) As Object
            Return Operators.CompareObjectGreaterEqual(a.Value, V(b), False)
        End Operator
        Public Shared Operator >=(a As Object, b As Field) As Object
            Return Operators.CompareObjectGreaterEqual(V(a), b.Value, False)
        End Operator
        Public Shared Operator >=(a As Field, b As Field) As Object
            Return Operators.CompareObjectGreaterEqual(a.Value, b.Value, False)
        End Operator
        Public Shared Operator +(a As Field, b As Object) As Object
            Return Operators.AddObject(a.Value, V(b))
        End Operator
        Public Shared Operator +(a As Object, b As Field) As Object
            Return Operators.AddObject(V(a), b.Value)
        End Operator
        Public Shared Operator +(a As Field, b As Field) As Object
            Return Operators.AddObject(a.Value, b.Value)
        End Operator
        Public Shared Operator -(a As Field, b As Object) As Object
            Return Operators.SubtractObject(a.Value, V(b))
        End Operator
        Public Shared Operator -(a As Object, b As Field) As Object
            Return Operators.SubtractObject(V(a), b.Value)
        End Operator
        Public Shared Operator -(a As Field, b As Field) As Object
            Return Operators.SubtractObject(a.Value, b.Value)
        End Operator
        Public Shared Operator *(a As Field, b As Object) As Object
            Return Operators.MultiplyObject(a.Value, V(b))
        End Operator
        Public Shared Operator *(a As Object, b As Field) As Object
            Return Operators.MultiplyObject(V(a), b.Value)
        End Operator
        Public Shared Operator *(a As Field, b As Field) As Object
            Return Operators.MultiplyObject(a.Value, b.Value)
        End Operator
        Public Shared Operator /(a As Field, b As Object) As Object
            Return Operators.DivideObject(a.Value, V(b))
        End Operator
        Public Shared Operator /(a As Object, b As Field) As Object
            Return Operators.DivideObject(V(a), b.Value)
        End Operator
        Public Shared Operator /(a As Field, b As Field) As Object
            Return Operators.DivideObject(a.Value, b.Value)
        End Operator
        Public Shared Operator \(a As Field, b As Object) As Object
            Return Operators.IntDivideObject(a.Value, V(b))
        End Operator
        Public Shared Operator \(a As Object, b As Field) As Object
            Return Operators.IntDivideObject(V(a), b.Value)
        End Operator
        Public Shared Operator \(a As Field, b As Field) As Object
            Return Operators.IntDivideObject(a.Value, b.Value)
        End Operator
        Public Shared Operator Mod(a As Field, b As Object) As Object
            Return Operators.ModObject(a.Value, V(b))
        End Operator
        Public Shared Operator Mod(a As Object, b As Field) As Object
            Return Operators.ModObject(V(a), b.Value)
        End Operator
        Public Shared Operator Mod(a As Field, b As Field) As Object
            Return Operators.ModObject(a.Value, b.Value)
        End Operator
        Public Shared Operator ^(a As Field, b As Object) As Object
            Return Operators.ExponentObject(a.Value, V(b))
        End Operator
        Public Shared Operator ^(a As Object, b As Field) As Object
            Return Operators.ExponentObject(V(a), b.Value)
        End Operator
        Public Shared Operator ^(a As Field, b As Field) As Object
            Return Operators.ExponentObject(a.Value, b.Value)
        End Operator
        Public Shared Operator &(a As Field, b As Object) As Object
            Return Operators.ConcatenateObject(a.Value, V(b))
        End Operator
        Public Shared Operator &(a As Object, b As Field) As Object
            Return Operators.ConcatenateObject(V(a), b.Value)
        End Operator
        Public Shared Operator &(a As Field, b As Field) As Object
            Return Operators.ConcatenateObject(a.Value, b.Value)
        End Operator
        Public Shared Operator And(a As Field, b As Object) As Object
            Return Operators.AndObject(a.Value, V(b))
        End Operator
        Public Shared Operator And(a As Object, b As Field) As Object
            Return Operators.AndObject(V(a), b.Value)
        End Operator
        Public Shared Operator And(a As Field, b As Field) As Object
            Return Operators.AndObject(a.Value, b.Value)
        End Operator
        Public Shared Operator Or(a As Field, b As Object) As Object
            Return Operators.OrObject(a.Value, V(b))
        End Operator
        Public Shared Operator Or(a As Object, b As Field) As Object
            Return Operators.OrObject(V(a), b.Value)
        End Operator
        Public Shared Operator Or(a As Field, b As Field) As Object
            Return Operators.OrObject(a.Value, b.Value)
        End Operator
        Public Shared Operator -(a As Field) As Object
            Return Operators.NegateObject(a.Value)
        End Operator
        Public Shared Operator Not(a As Field) As Object
            Return Operators.NotObject(a.Value)
        End Operator
        Public Shared Operator IsTrue(a As Field) As Boolean
            Return Conversions.ToBoolean(a.Value)
        End Operator
        Public Shared Operator IsFalse(a As Field) As Boolean
            Return Not Conversions.ToBoolean(a.Value)
        End Operator
        Private Shared Function V(o As Object) As Object
            Return If(TypeOf o Is IValueHolder, DirectCast(o, IValueHolder).HeldValue(), o)
        End Function

        ' ---- IConvertible: rs!col converts as its value does ----
        Private Function GetTypeCode() As TypeCode Implements IConvertible.GetTypeCode
            Return Convert.GetTypeCode(Value)
        End Function
        Private Function ToBoolean(p As IFormatProvider) As Boolean Implements IConvertible.ToBoolean
            Return Convert.ToBoolean(Value, p)
        End Function
        Private Function ToChar(p As IFormatProvider) As Char Implements IConvertible.ToChar
            Return Convert.ToChar(Value, p)
        End Function
        Private Function ToSByte(p As IFormatProvider) As SByte Implements IConvertible.ToSByte
            Return Convert.ToSByte(Value, p)
        End Function
        Private Function ToByte(p As IFormatProvider) As Byte Implements IConvertible.ToByte
            Return Convert.ToByte(Value, p)
        End Function
        Private Function ToInt16(p As IFormatProvider) As Short Implements IConvertible.ToInt16
            Return Convert.ToInt16(Value, p)
        End Function
        Private Function ToUInt16(p As IFormatProvider) As UShort Implements IConvertible.ToUInt16
            Return Convert.ToUInt16(Value, p)
        End Function
        Private Function ToInt32(p As IFormatProvider) As Integer Implements IConvertible.ToInt32
            Return Convert.ToInt32(Value, p)
        End Function
        Private Function ToUInt32(p As IFormatProvider) As UInteger Implements IConvertible.ToUInt32
            Return Convert.ToUInt32(Value, p)
        End Function
        Private Function ToInt64(p As IFormatProvider) As Long Implements IConvertible.ToInt64
            Return Convert.ToInt64(Value, p)
        End Function
        Private Function ToUInt64(p As IFormatProvider) As ULong Implements IConvertible.ToUInt64
            Return Convert.ToUInt64(Value, p)
        End Function
        Private Function ToSingle(p As IFormatProvider) As Single Implements IConvertible.ToSingle
            Return Convert.ToSingle(Value, p)
        End Function
        Private Function ToDouble(p As IFormatProvider) As Double Implements IConvertible.ToDouble
            Return Convert.ToDouble(Value, p)
        End Function
        Private Function ToDecimal(p As IFormatProvider) As Decimal Implements IConvertible.ToDecimal
            Return Convert.ToDecimal(Value, p)
        End Function
        Private Function ToDateTime(p As IFormatProvider) As DateTime Implements IConvertible.ToDateTime
            Return Convert.ToDateTime(Value, p)
        End Function
        Private Function ToString1(p As IFormatProvider) As String Implements IConvertible.ToString
            Return ToString()
        End Function
        Private Function ToType(t As Type, p As IFormatProvider) As Object Implements IConvertible.ToType
            If t Is GetType(Object) Then Return Value
            Return Convert.ChangeType(Value, t, p)
        End Function
    End Class

End Namespace
