' Stand-in for the DAO library (Microsoft.Office.Interop.Access.Dao): TableDefs, TableDef, Index,
' QueryDefs, QueryDef, Parameters, Properties and Containers, read from and written to the
' SQLite schema of the file (links to other files through the AccessEngine link table).
Imports AccessEngine

Namespace Global.Microsoft.Office.Interop.Access.Dao

    Public Class TableDefs
        Implements IEnumerable
        Private ReadOnly _db As Database

        Friend Sub New(db As Database)
            _db = db
        End Sub

        Private Function Names() As List(Of String)
            Dim e = _db.Engine
            Dim n = e.TableNames()
            For Each l In e.Links()
                If Not n.Contains(l(0), StringComparer.OrdinalIgnoreCase) Then n.Add(l(0))
            Next
            Return n
        End Function

        Default Public ReadOnly Property Item(Index As Object) As TableDef
            Get
                If TypeOf Index Is String Then
                    Dim n = Names().FirstOrDefault(Function(x) String.Equals(x, Engine.Unbracket(CStr(Index)), StringComparison.OrdinalIgnoreCase))
                    If n Is Nothing Then Throw New JetException(3265, "Item not found in this collection.")
                    Return New TableDef(_db, n, True)
                End If
                Return New TableDef(_db, Names()(CInt(Index)), True)
            End Get
        End Property

        Public ReadOnly Property Count As Integer
            Get
                Return Names().Count
            End Get
        End Property

        ''' <summary>Creates the table (or the link, when Connect is set) described by the TableDef.</summary>
        Public Sub Append(Object_ As Object)
            Dim td = DirectCast(Object_, TableDef)
            Dim e = _db.Engine
            If td.Connect <> "" Then
                e.AddLink(td.Name, Engine.ConnectionStringValue(td.Connect, "DATABASE"), If(td.SourceTableName = "", td.Name, td.SourceTableName))
            Else
                If td.PendingFields.Count = 0 Then Throw New JetException(3264, "No field defined--cannot append TableDef or Index.")
                e.Execute("CREATE TABLE " & Engine.Quote(td.Name) & " (" & String.Join(", ", td.PendingFields.Select(Function(f) Engine.Quote(f.Name) & " " & f.Ddl())) & ")")
                For Each ix In td.PendingIndexes
                    TableDef.CreateIndexIn(e, td.Name, ix)
                Next
            End If
            td.Existing = True
            e.SchemaChanged()
        End Sub

        Public Sub Delete(Name As String)
            Dim e = _db.Engine
            If e.LinkOf(Name) IsNot Nothing Then e.RemoveLink(Name) Else e.Execute("DROP TABLE " & Engine.Quote(Name))
            e.SchemaChanged()
        End Sub

        Public Sub Refresh()
        End Sub

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return Names().Select(Function(n) New TableDef(_db, n, True)).GetEnumerator()
        End Function
    End Class

    Public Class TableDef
        Private ReadOnly _db As Database
        Private _name As String
        Friend Existing As Boolean
        Friend ReadOnly PendingFields As New List(Of Field)
        Friend ReadOnly PendingIndexes As New List(Of Index)
        Private _connect As String
        Private _source As String
        Public Property Attributes As Integer
        Public Property ValidationRule As String = ""
        Public Property ValidationText As String = ""

        Friend Sub New(db As Database, name As String, existing As Boolean)
            _db = db
            _name = name
            Me.Existing = existing
            If existing Then
                Dim l = db.Engine.LinkOf(name)
                If l IsNot Nothing Then
                    _connect = ";DATABASE=" & l(1)
                    _source = l(2)
                    Attributes = TableDefAttributeEnum.dbAttachedTable
                End If
            End If
        End Sub

        Public Property Name As String
            Get
                Return _name
            End Get
            Set(value As String)
                If Existing AndAlso _db.Engine.LinkOf(_name) Is Nothing Then _db.Engine.Execute("ALTER TABLE " & Engine.Quote(_name) & " RENAME TO " & Engine.Quote(value))
                _name = value
            End Set
        End Property

        Public Property Connect As String
            Get
                Return If(_connect, "")
            End Get
            Set(value As String)
                _connect = value
            End Set
        End Property

        Public Property SourceTableName As String
            Get
                Return If(_source, "")
            End Get
            Set(value As String)
                _source = value
            End Set
        End Property

        ''' <summary>Points the link at its (possibly changed) Connect file again.</summary>
        Public Sub RefreshLink()
            If Connect = "" Then Throw New JetException(3219, "Invalid operation.")
            _db.Engine.AddLink(_name, Engine.ConnectionStringValue(Connect, "DATABASE"), If(SourceTableName = "", _name, SourceTableName))
        End Sub

        Public ReadOnly Property Fields As Fields
            Get
                If Not Existing Then Return New Fields(PendingFields)
                Dim e = _db.Engine
                Dim list As New List(Of Field)
                Dim k = 0
                For Each c In e.Columns(_name)
                    Dim f As New Field With {.Name = c.Name, .Type = CShort(Field.DaoType(c.DeclaredType, Nothing)), .Size = c.Size, .Required = c.NotNull, .DefaultValue = If(c.DefaultValue, ""), .OrdinalPosition = CShort(k)}
                    If c.PkOrder > 0 AndAlso c.DeclaredType.ToUpperInvariant().Contains("INT") Then f.Attributes = f.Attributes Or FieldAttributeEnum.dbAutoIncrField
                    list.Add(f)
                    k += 1
                Next
                Dim fs As New Fields(list)
                fs.OnAppend = Sub(f) e.Execute("ALTER TABLE " & Engine.Quote(_name) & " ADD COLUMN " & Engine.Quote(f.Name) & " " & f.Ddl().Replace(" PRIMARY KEY AUTOINCREMENT", ""))
                Return fs
            End Get
        End Property

        Public ReadOnly Property Indexes As Indexes
            Get
                If Not Existing Then Return New Indexes(PendingIndexes, Nothing)
                Dim e = _db.Engine
                Dim list = e.Indexes(_name).Select(Function(i) New Index With {.Name = i.Name, .Primary = i.Primary, .Unique = i.Unique,
                    .FieldList = i.Columns.Select(Function(c) New Field With {.Name = c}).ToList()}).ToList()
                Return New Indexes(list, Sub(ix) CreateIndexIn(e, _name, ix))
            End Get
        End Property

        Friend Shared Sub CreateIndexIn(e As JetDatabase, table As String, ix As Index)
            Dim nm = If(String.Equals(ix.Name, "PrimaryKey", StringComparison.OrdinalIgnoreCase) OrElse e.Scalar("SELECT name FROM sqlite_master WHERE type='index' AND name=? COLLATE NOCASE", ix.Name) IsNot Nothing, table & "_" & ix.Name, ix.Name)
            e.Execute("CREATE " & If(ix.Unique OrElse ix.Primary, "UNIQUE ", "") & "INDEX " & Engine.Quote(nm) & " ON " & Engine.Quote(table) & " (" & String.Join(", ", ix.FieldList.Select(Function(f) Engine.Quote(f.Name))) & ")")
        End Sub

        Public Function CreateField(Optional Name As Object = Nothing, Optional Type As Object = Nothing, Optional Size As Object = Nothing) As Field
            Return New Field With {.Name = If(Name Is Nothing, "", CStr(Name)), .Type = If(Type Is Nothing, CShort(DataTypeEnum.dbText), CShort(Type)), .Size = If(Size Is Nothing, 0, CInt(Size))}
        End Function

        Public Function CreateIndex(Optional Name As Object = Nothing) As Index
            Return New Index With {.Name = If(Name Is Nothing, "", CStr(Name))}
        End Function

        Public Function CreateProperty(Optional Name As Object = Nothing, Optional Type As Object = Nothing, Optional Value As Object = Nothing, Optional DDL As Object = Nothing) As [Property]
            Return New [Property] With {.Name = CStr(Name), .Value = Value}
        End Function

        Public Function OpenRecordset(Optional Type As Object = Nothing, Optional Options As Object = Nothing) As Recordset
            Return _db.OpenRecordset(_name, Type, Options)
        End Function

        Public ReadOnly Property RecordCount As Integer
            Get
                Return CInt(_db.Engine.Scalar("SELECT count(*) FROM " & Engine.Quote(_name)))
            End Get
        End Property

        Public ReadOnly Property Updatable As Boolean
            Get
                Return True
            End Get
        End Property

        Public ReadOnly Property DateCreated As Object
            Get
                Return IO.File.GetCreationTime(_db.Engine.Path)
            End Get
        End Property

        Public ReadOnly Property LastUpdated As Object
            Get
                Return IO.File.GetLastWriteTime(_db.Engine.Path)
            End Get
        End Property

        Public ReadOnly Property Properties As Properties
            Get
                Return New Properties(_db)
            End Get
        End Property
    End Class

    Public Class Index
        Public Property Name As String = ""
        Public Property Primary As Boolean
        Public Property Unique As Boolean
        Public Property Required As Boolean
        Public Property IgnoreNulls As Boolean
        Public Property Clustered As Boolean
        Public ReadOnly Property Foreign As Boolean
            Get
                Return False
            End Get
        End Property
        Friend FieldList As New List(Of Field)

        Public ReadOnly Property Fields As Fields
            Get
                Return New Fields(FieldList)
            End Get
        End Property

        Public Function CreateField(Optional Name As Object = Nothing, Optional Type As Object = Nothing, Optional Size As Object = Nothing) As Field
            Return New Field With {.Name = If(Name Is Nothing, "", CStr(Name))}
        End Function

        Public Function CreateProperty(Optional Name As Object = Nothing, Optional Type As Object = Nothing, Optional Value As Object = Nothing, Optional DDL As Object = Nothing) As [Property]
            Return New [Property] With {.Name = CStr(Name), .Value = Value}
        End Function
    End Class

    Public Class Indexes
        Implements IEnumerable
        Private ReadOnly _items As List(Of Index)
        Private ReadOnly _onAppend As Action(Of Index)

        Friend Sub New(items As List(Of Index), onAppend As Action(Of Index))
            _items = items
            _onAppend = onAppend
        End Sub

        Default Public ReadOnly Property Item(Index As Object) As Index
            Get
                If TypeOf Index Is String Then
                    Dim ix = _items.FirstOrDefault(Function(i) String.Equals(i.Name, CStr(Index), StringComparison.OrdinalIgnoreCase))
                    If ix Is Nothing Then Throw New JetException(3265, "Item not found in this collection.")
                    Return ix
                End If
                Return _items(CInt(Index))
            End Get
        End Property

        Public ReadOnly Property Count As Integer
            Get
                Return _items.Count
            End Get
        End Property

        Public Sub Append(Object_ As Object)
            Dim ix = DirectCast(Object_, Index)
            If _onAppend IsNot Nothing Then _onAppend(ix)
            _items.Add(ix)
        End Sub

        Public Sub Refresh()
        End Sub

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return _items.GetEnumerator()
        End Function
    End Class

    Public Class QueryDef
        Private ReadOnly _db As Database
        Private _sql As String = ""
        Private _params As Parameters
        Public Property Name As String = ""
        Public Property RecordsAffected As Integer
        Public Property Connect As String = ""
        Public Property ReturnsRecords As Boolean = True
        Public Property ODBCTimeout As Short = 60
        Public Property MaxRecords As Integer

        Friend Sub New(db As Database)
            _db = db
        End Sub

        Public Property SQL As String
            Get
                Return _sql
            End Get
            Set(value As String)
                _sql = If(value, "")
                Dim declared As New List(Of String)
                JetSql.NamedParameters(_sql, declared, New List(Of String))
                _params = New Parameters(declared)
            End Set
        End Property

        Public ReadOnly Property Parameters As Parameters
            Get
                If _params Is Nothing Then SQL = _sql
                Return _params
            End Get
        End Property

        Public ReadOnly Property Type As Short
            Get
                Return CShort(If(Text.RegularExpressions.Regex.IsMatch(Bound(New List(Of Object)), "^\s*SELECT", Text.RegularExpressions.RegexOptions.IgnoreCase), QueryDefTypeEnum.dbQSelect, QueryDefTypeEnum.dbQAction))
            End Get
        End Property

        ''' <summary>The SQL with each parameter name put as ?, and the values in that order.</summary>
        Private Function Bound(values As List(Of Object)) As String
            Dim order As New List(Of String)
            Dim s = JetSql.NamedParameters(_sql, Parameters.Cast(Of Parameter)().Select(Function(p) p.Name).ToList(), order)
            For Each n In order
                values.Add(Parameters(n).Value)
            Next
            Return s
        End Function

        Public Sub Execute(Optional Options As Object = Nothing)
            Dim values As New List(Of Object)
            Dim s = Bound(values)
            RecordsAffected = _db.Engine.Execute(s, values, dao:=True)
            _db.RecordsAffected = RecordsAffected
        End Sub

        Public Function OpenRecordset(Optional Type As Object = Nothing, Optional Options As Object = Nothing, Optional LockEdit As Object = Nothing) As Recordset
            Dim values As New List(Of Object)
            Dim s = Bound(values)
            Return Recordset.Open(_db, s, If(Type Is Nothing, RecordsetTypeEnum.dbOpenDynaset, Type), Options, values)
        End Function

        Public Sub Close()
        End Sub

        Public Function CreateProperty(Optional Name As Object = Nothing, Optional Type As Object = Nothing, Optional Value As Object = Nothing, Optional DDL As Object = Nothing) As [Property]
            Return New [Property] With {.Name = CStr(Name), .Value = Value}
        End Function
    End Class

    Public Class QueryDefs
        Implements IEnumerable
        Private ReadOnly _db As Database

        Friend Sub New(db As Database)
            _db = db
        End Sub

        Default Public ReadOnly Property Item(Index As Object) As QueryDef
            Get
                If TypeOf Index Is String Then
                    Dim q = _db.Named.FirstOrDefault(Function(x) String.Equals(x.Name, CStr(Index), StringComparison.OrdinalIgnoreCase))
                    If q Is Nothing Then Throw New JetException(3265, "Item not found in this collection.")
                    Return q
                End If
                Return _db.Named(CInt(Index))
            End Get
        End Property

        Public ReadOnly Property Count As Integer
            Get
                Return _db.Named.Count
            End Get
        End Property

        Public Sub Append(Object_ As Object)
            Dim q = DirectCast(Object_, QueryDef)
            If Not _db.Named.Contains(q) Then _db.Named.Add(q)
        End Sub

        Public Sub Delete(Name As String)
            _db.Named.RemoveAll(Function(x) String.Equals(x.Name, Name, StringComparison.OrdinalIgnoreCase))
        End Sub

        Public Sub Refresh()
        End Sub

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return _db.Named.GetEnumerator()
        End Function
    End Class

    Public Class Parameter
        Implements IValueHolder
        Public Property Name As String = ""
        Public Property Value As Object
        Public Property Type As Short
        Public Property Direction As Short
        Private Function HeldValue() As Object Implements IValueHolder.HeldValue
            Return Value
        End Function
    End Class

    Public Class Parameters
        Implements IEnumerable
        Private ReadOnly _items As List(Of Parameter)

        Friend Sub New(names As List(Of String))
            _items = names.Select(Function(n) New Parameter With {.Name = n}).ToList()
        End Sub

        Default Public ReadOnly Property Item(Index As Object) As Parameter
            Get
                If TypeOf Index Is String Then
                    Dim p = _items.FirstOrDefault(Function(x) String.Equals(x.Name, CStr(Index), StringComparison.OrdinalIgnoreCase))
                    If p Is Nothing Then p = New Parameter With {.Name = CStr(Index)} : _items.Add(p) ' Jet takes a name that is no column as a parameter
                    Return p
                End If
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
            Return _items.GetEnumerator()
        End Function
    End Class

    Public Class [Property]
        Friend Store As JetDatabase
        Private _value As Object
        Public Property Name As String = ""
        Public Property Type As Integer
        Public Property Inherited As Boolean

        Public Property Value As Object
            Get
                Return _value
            End Get
            Set(value As Object)
                _value = value
                If Store IsNot Nothing Then Properties.Save(Store, Name, value)
            End Set
        End Property

        Public Overrides Function ToString() As String
            Return If(_value, "").ToString()
        End Function
    End Class

    ''' <summary>User-defined database properties, kept in the file's __props table.</summary>
    Public Class Properties
        Implements IEnumerable
        Private ReadOnly _db As Database

        Friend Sub New(db As Database)
            _db = db
        End Sub

        Friend Shared Sub Save(e As JetDatabase, name As String, value As Object)
            e.RawExecute("CREATE TABLE IF NOT EXISTS __props (name TEXT PRIMARY KEY COLLATE NOCASE, value)")
            e.RawExecute("INSERT OR REPLACE INTO __props (name, value) VALUES (?, ?)", name, value)
        End Sub

        Private Function Items() As List(Of [Property])
            Dim e = _db.Engine
            Dim r As New List(Of [Property])
            If CLng(e.Scalar("SELECT count(*) FROM sqlite_master WHERE name='__props'")) = 0 Then Return r
            For Each row As DataRow In e.Query("SELECT name, value FROM __props", translated:=True).Rows
                Dim p As New [Property] With {.Name = CStr(row(0))}
                p.Value = row(1)
                p.Store = e
                r.Add(p)
            Next
            Return r
        End Function

        Default Public ReadOnly Property Item(Index As Object) As [Property]
            Get
                Dim all = Items()
                If TypeOf Index Is String Then
                    Dim p = all.FirstOrDefault(Function(x) String.Equals(x.Name, CStr(Index), StringComparison.OrdinalIgnoreCase))
                    If p Is Nothing Then Throw New JetException(3270, "Property not found.")
                    Return p
                End If
                Return all(CInt(Index))
            End Get
        End Property

        Public ReadOnly Property Count As Integer
            Get
                Return Items().Count
            End Get
        End Property

        Public Sub Append(Object_ As Object)
            Dim p = DirectCast(Object_, [Property])
            If Items().Any(Function(x) String.Equals(x.Name, p.Name, StringComparison.OrdinalIgnoreCase)) Then Throw New JetException(3367, "Cannot append. An object with that name already exists in the collection.")
            Save(_db.Engine, p.Name, p.Value)
            p.Store = _db.Engine
        End Sub

        Public Sub Delete(Name As String)
            _db.Engine.RawExecute("DELETE FROM __props WHERE name = ?", Name)
        End Sub

        Public Sub Refresh()
        End Sub

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return Items().GetEnumerator()
        End Function
    End Class

    Public Class Containers
        Private ReadOnly _db As Database
        Friend Sub New(db As Database)
            _db = db
        End Sub
        Default Public ReadOnly Property Item(Index As Object) As Container
            Get
                Return New Container(_db, CStr(Index))
            End Get
        End Property
    End Class

    Public Class Container
        Private ReadOnly _db As Database
        Public ReadOnly Property Name As String
        Friend Sub New(db As Database, name As String)
            _db = db
            Me.Name = name
        End Sub
        Public ReadOnly Property Documents As Documents
            Get
                Return New Documents(_db)
            End Get
        End Property
    End Class

    Public Class Documents
        Private ReadOnly _db As Database
        Friend Sub New(db As Database)
            _db = db
        End Sub
        Default Public ReadOnly Property Item(Index As Object) As Document
            Get
                Return New Document(_db, CStr(Index))
            End Get
        End Property
    End Class

    Public Class Document
        Private ReadOnly _db As Database
        Public ReadOnly Property Name As String
        Friend Sub New(db As Database, name As String)
            _db = db
            Me.Name = name
        End Sub
        Public ReadOnly Property Properties As Properties
            Get
                Return New Properties(_db)
            End Get
        End Property
    End Class

End Namespace
