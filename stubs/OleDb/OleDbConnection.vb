' Stand-in for System.Data.OleDb (the OLE DB provider for Access files; Mono's throws
' NotImplementedException): OleDbConnection over the AccessEngine stand-in. This source is
' compiled into the program, so its OleDb names bind here without change at the call sites.
Imports System.Data.Common
Imports AccessEngine

Namespace Global.System.Data.OleDb

    Public NotInheritable Class OleDbConnection
        Inherits DbConnection
        Implements ICloneable

        Private _cs As String = ""
        Private _state As ConnectionState = ConnectionState.Closed
        Friend Db As JetDatabase

        Public Sub New()
        End Sub

        Public Sub New(connectionString As String)
            _cs = If(connectionString, "")
        End Sub

        Public Overrides Property ConnectionString As String
            Get
                Return _cs
            End Get
            Set(value As String)
                If _state <> ConnectionState.Closed Then Throw New InvalidOperationException("Not allowed to change the 'ConnectionString' property. The connection's current state is open.")
                _cs = If(value, "")
            End Set
        End Property

        Public Overrides ReadOnly Property Database As String
            Get
                Return ""
            End Get
        End Property

        Public Overrides ReadOnly Property DataSource As String
            Get
                Return If(Engine.DataSourceOf(_cs), "")
            End Get
        End Property

        Public ReadOnly Property Provider As String
            Get
                Return If(Engine.ConnectionStringValue(_cs, "Provider"), "")
            End Get
        End Property

        Public Overrides ReadOnly Property ServerVersion As String
            Get
                Return "12.00.0000"
            End Get
        End Property

        Public Overrides ReadOnly Property ConnectionTimeout As Integer
            Get
                Return 15
            End Get
        End Property

        Public Overrides ReadOnly Property State As ConnectionState
            Get
                Return _state
            End Get
        End Property

        Public Overrides Sub Open()
            If _state <> ConnectionState.Closed Then Throw New InvalidOperationException("The connection was not closed. The connection's current state is open.")
            Try
                Db = Engine.Acquire(_cs)
            Catch ex As JetException
                Throw New OleDbException(ex)
            End Try
            _state = ConnectionState.Open
            OnStateChange(New StateChangeEventArgs(ConnectionState.Closed, ConnectionState.Open))
        End Sub

        Public Overrides Sub Close()
            If _state = ConnectionState.Closed Then Return
            Engine.Release(Db)
            Db = Nothing
            _state = ConnectionState.Closed
            OnStateChange(New StateChangeEventArgs(ConnectionState.Open, ConnectionState.Closed))
        End Sub

        Friend Function RequireOpen() As JetDatabase
            If _state <> ConnectionState.Open OrElse Db Is Nothing Then Throw New InvalidOperationException("ExecuteReader requires an open and available Connection. The connection's current state is closed.")
            Return Db
        End Function

        Protected Overrides Sub Dispose(disposing As Boolean)
            If disposing Then Close()
            MyBase.Dispose(disposing)
        End Sub

        Public Overrides Sub ChangeDatabase(databaseName As String)
            Throw New NotSupportedException()
        End Sub

        Protected Overrides Function BeginDbTransaction(isolationLevel As IsolationLevel) As DbTransaction
            Return BeginTransaction(isolationLevel)
        End Function

        Public Shadows Function BeginTransaction() As OleDbTransaction
            Return BeginTransaction(IsolationLevel.ReadCommitted)
        End Function

        Public Shadows Function BeginTransaction(isolationLevel As IsolationLevel) As OleDbTransaction
            RequireOpen().BeginTrans()
            Return New OleDbTransaction(Me, isolationLevel)
        End Function

        Public Shadows Function CreateCommand() As OleDbCommand
            Return New OleDbCommand With {.Connection = Me}
        End Function

        Protected Overrides Function CreateDbCommand() As DbCommand
            Return CreateCommand()
        End Function

        Public Function Clone() As Object Implements ICloneable.Clone
            Return New OleDbConnection(_cs)
        End Function

        ''' <summary>Nothing is pooled: every file has one shared engine connection.</summary>
        Public Shared Sub ReleaseObjectPool()
        End Sub

        Public Sub ResetState()
        End Sub

        ''' <summary>Tables, Columns, Primary_Keys and Indexes of the file, with OLE DB's column names.</summary>
        Public Function GetOleDbSchemaTable(schema As Guid, restrictions As Object()) As DataTable
            Dim db = RequireOpen()
            Dim r = Function(i As Integer) As String
                        If restrictions Is Nothing OrElse restrictions.Length <= i OrElse restrictions(i) Is Nothing OrElse IsDBNull(restrictions(i)) Then Return Nothing
                        Return CStr(restrictions(i))
                    End Function
            Dim dt As New DataTable(schema.ToString())
            Dim names = db.TableNames()
            Dim eq = Function(a As String, b As String) b Is Nothing OrElse String.Equals(a, b, StringComparison.OrdinalIgnoreCase)
            If schema = OleDbSchemaGuid.Tables Then
                For Each c In {"TABLE_CATALOG", "TABLE_SCHEMA", "TABLE_NAME", "TABLE_TYPE", "TABLE_GUID", "DESCRIPTION", "TABLE_PROPID", "DATE_CREATED", "DATE_MODIFIED"}
                    dt.Columns.Add(c, If(c.StartsWith("DATE"), GetType(DateTime), GetType(String)))
                Next
                Dim all = names.Select(Function(n) New String() {n, If(db.IsView(n), "VIEW", "TABLE")}).ToList()
                For Each l In db.Links()
                    If Not names.Contains(l(0), StringComparer.OrdinalIgnoreCase) Then all.Add({l(0), "LINK"})
                Next
                For Each t In all
                    If eq(t(0), r(2)) AndAlso eq(t(1), r(3)) Then dt.Rows.Add(DBNull.Value, DBNull.Value, t(0), t(1), DBNull.Value, DBNull.Value, DBNull.Value, DateTime.Now, DateTime.Now)
                Next
            ElseIf schema = OleDbSchemaGuid.Columns Then
                For Each c In {"TABLE_CATALOG", "TABLE_SCHEMA", "TABLE_NAME", "COLUMN_NAME", "COLUMN_GUID", "COLUMN_PROPID"}
                    dt.Columns.Add(c, GetType(String))
                Next
                dt.Columns.Add("ORDINAL_POSITION", GetType(Long))
                dt.Columns.Add("COLUMN_HASDEFAULT", GetType(Boolean))
                dt.Columns.Add("COLUMN_DEFAULT", GetType(String))
                dt.Columns.Add("COLUMN_FLAGS", GetType(Long))
                dt.Columns.Add("IS_NULLABLE", GetType(Boolean))
                dt.Columns.Add("DATA_TYPE", GetType(Integer))
                dt.Columns.Add("CHARACTER_MAXIMUM_LENGTH", GetType(Long))
                dt.Columns.Add("NUMERIC_PRECISION", GetType(Integer))
                dt.Columns.Add("NUMERIC_SCALE", GetType(Short))
                dt.Columns.Add("DESCRIPTION", GetType(String))
                For Each t In names.Where(Function(n) eq(n, r(2)))
                    Dim k = 1
                    For Each c In db.Columns(t)
                        If eq(c.Name, r(3)) Then
                            Dim ty = OleDbParameter.TypeOfDecl(c.DeclaredType)
                            dt.Rows.Add(DBNull.Value, DBNull.Value, t, c.Name, DBNull.Value, DBNull.Value, k, c.DefaultValue IsNot Nothing, If(c.DefaultValue, CObj(DBNull.Value)), 0, Not c.NotNull, CInt(ty),
                                        If(ty = OleDbType.WChar, CObj(CLng(c.Size)), DBNull.Value), DBNull.Value, DBNull.Value, DBNull.Value)
                        End If
                        k += 1
                    Next
                Next
            ElseIf schema = OleDbSchemaGuid.Primary_Keys Then
                For Each c In {"TABLE_CATALOG", "TABLE_SCHEMA", "TABLE_NAME", "COLUMN_NAME", "COLUMN_GUID", "COLUMN_PROPID"}
                    dt.Columns.Add(c, GetType(String))
                Next
                dt.Columns.Add("ORDINAL", GetType(Long))
                dt.Columns.Add("PK_NAME", GetType(String))
                For Each t In names.Where(Function(n) eq(n, r(2)))
                    Dim pk = db.Indexes(t).FirstOrDefault(Function(i) i.Primary)
                    If pk Is Nothing Then Continue For
                    For k = 0 To pk.Columns.Count - 1
                        dt.Rows.Add(DBNull.Value, DBNull.Value, t, pk.Columns(k), DBNull.Value, DBNull.Value, k + 1, "PrimaryKey")
                    Next
                Next
            ElseIf schema = OleDbSchemaGuid.Indexes Then
                For Each c In {"TABLE_CATALOG", "TABLE_SCHEMA", "TABLE_NAME", "INDEX_CATALOG", "INDEX_SCHEMA", "INDEX_NAME"}
                    dt.Columns.Add(c, GetType(String))
                Next
                dt.Columns.Add("PRIMARY_KEY", GetType(Boolean))
                dt.Columns.Add("UNIQUE", GetType(Boolean))
                dt.Columns.Add("CLUSTERED", GetType(Boolean))
                dt.Columns.Add("ORDINAL_POSITION", GetType(Long))
                dt.Columns.Add("COLUMN_NAME", GetType(String))
                For Each t In names.Where(Function(n) eq(n, r(4)))
                    For Each ix In db.Indexes(t)
                        If Not eq(ix.Name, r(2)) Then Continue For
                        For k = 0 To ix.Columns.Count - 1
                            dt.Rows.Add(DBNull.Value, DBNull.Value, t, DBNull.Value, DBNull.Value, ix.Name, ix.Primary, ix.Unique, False, k + 1, ix.Columns(k))
                        Next
                    Next
                Next
            Else
                Throw New ArgumentException("The schema is not supported by this stand-in: " & schema.ToString())
            End If
            Return dt
        End Function

        Public Overrides Function GetSchema() As DataTable
            Return GetSchema("MetaDataCollections")
        End Function

        Public Overrides Function GetSchema(collectionName As String) As DataTable
            Return GetSchema(collectionName, Nothing)
        End Function

        Public Overrides Function GetSchema(collectionName As String, restrictionValues As String()) As DataTable
            Select Case collectionName.ToLowerInvariant()
                Case "tables" : Return GetOleDbSchemaTable(OleDbSchemaGuid.Tables, restrictionValues)
                Case "columns" : Return GetOleDbSchemaTable(OleDbSchemaGuid.Columns, restrictionValues)
                Case "indexes" : Return GetOleDbSchemaTable(OleDbSchemaGuid.Indexes, restrictionValues)
            End Select
            Dim dt As New DataTable("MetaDataCollections")
            dt.Columns.Add("CollectionName", GetType(String))
            For Each n In {"Tables", "Columns", "Indexes"}
                dt.Rows.Add(n)
            Next
            Return dt
        End Function
    End Class

    Public NotInheritable Class OleDbTransaction
        Inherits DbTransaction
        Private _con As OleDbConnection
        Private ReadOnly _level As IsolationLevel

        Friend Sub New(con As OleDbConnection, level As IsolationLevel)
            _con = con
            _level = level
        End Sub

        Public Shadows ReadOnly Property Connection As OleDbConnection
            Get
                Return _con
            End Get
        End Property

        Protected Overrides ReadOnly Property DbConnection As DbConnection
            Get
                Return _con
            End Get
        End Property

        Public Overrides ReadOnly Property IsolationLevel As IsolationLevel
            Get
                Return _level
            End Get
        End Property

        Public Overrides Sub Commit()
            If _con Is Nothing Then Throw New InvalidOperationException("This OleDbTransaction has completed; it is no longer usable.")
            _con.RequireOpen().CommitTrans()
            _con = Nothing
        End Sub

        Public Overrides Sub Rollback()
            If _con Is Nothing Then Throw New InvalidOperationException("This OleDbTransaction has completed; it is no longer usable.")
            _con.RequireOpen().Rollback()
            _con = Nothing
        End Sub

        Protected Overrides Sub Dispose(disposing As Boolean)
            If disposing AndAlso _con IsNot Nothing AndAlso _con.State = ConnectionState.Open Then
                Try
                    _con.Db.Rollback()
                Catch
                End Try
                _con = Nothing
            End If
            MyBase.Dispose(disposing)
        End Sub
    End Class

    Public NotInheritable Class OleDbConnectionStringBuilder
        Inherits DbConnectionStringBuilder

        Public Sub New()
        End Sub

        Public Sub New(connectionString As String)
            Me.ConnectionString = connectionString
        End Sub

        Private Function GetText(key As String) As String
            Dim v As Object = Nothing
            If TryGetValue(key, v) Then Return CStr(v)
            Return ""
        End Function

        Public Property Provider As String
            Get
                Return GetText("Provider")
            End Get
            Set(value As String)
                Me("Provider") = value
            End Set
        End Property

        Public Property DataSource As String
            Get
                Return GetText("Data Source")
            End Get
            Set(value As String)
                Me("Data Source") = value
            End Set
        End Property

        Public Property FileName As String
            Get
                Return GetText("File Name")
            End Get
            Set(value As String)
                Me("File Name") = value
            End Set
        End Property

        Public Property PersistSecurityInfo As Boolean
            Get
                Return String.Equals(GetText("Persist Security Info"), "True", StringComparison.OrdinalIgnoreCase)
            End Get
            Set(value As Boolean)
                Me("Persist Security Info") = value
            End Set
        End Property

        Public Property OleDbServices As Integer
            Get
                Dim s = GetText("OLE DB Services")
                Return If(s = "", -13, CInt(s))
            End Get
            Set(value As Integer)
                Me("OLE DB Services") = value
            End Set
        End Property
    End Class

    Public NotInheritable Class OleDbError
        Public ReadOnly Property Message As String
        Public ReadOnly Property NativeError As Integer
        Public ReadOnly Property Source As String = "Microsoft Access Database Engine"
        Public ReadOnly Property SQLState As String = "3000"

        Friend Sub New(message As String, nativeError As Integer)
            Me.Message = message
            Me.NativeError = nativeError
            SQLState = nativeError.ToString()
        End Sub

        Public Overrides Function ToString() As String
            Return Message
        End Function
    End Class

    Public NotInheritable Class OleDbErrorCollection
        Implements ICollection
        Private ReadOnly _items As New List(Of OleDbError)

        Friend Sub New(items As IEnumerable(Of OleDbError))
            _items.AddRange(items)
        End Sub

        Default Public ReadOnly Property Item(index As Integer) As OleDbError
            Get
                Return _items(index)
            End Get
        End Property

        Public ReadOnly Property Count As Integer Implements ICollection.Count
            Get
                Return _items.Count
            End Get
        End Property

        Private ReadOnly Property SyncRoot As Object Implements ICollection.SyncRoot
            Get
                Return Me
            End Get
        End Property

        Private ReadOnly Property IsSynchronized As Boolean Implements ICollection.IsSynchronized
            Get
                Return False
            End Get
        End Property

        Public Sub CopyTo(array As Array, index As Integer) Implements ICollection.CopyTo
            DirectCast(_items, ICollection).CopyTo(array, index)
        End Sub

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return _items.GetEnumerator()
        End Function
    End Class

    ''' <summary>An engine error; Errors(0).NativeError is the Access error number (3022 duplicate key ...).</summary>
    <Serializable>
    Public NotInheritable Class OleDbException
        Inherits DbException
        Public ReadOnly Property Errors As OleDbErrorCollection

        Friend Sub New(ex As JetException)
            MyBase.New(ex.Message, ex)
            HResult = -2147467259
            Errors = New OleDbErrorCollection({New OleDbError(ex.Message, ex.Number)})
        End Sub

        Public Overrides ReadOnly Property ErrorCode As Integer
            Get
                Return HResult
            End Get
        End Property
    End Class

    Public NotInheritable Class OleDbSchemaGuid
        Private Sub New()
        End Sub
        Public Shared ReadOnly Tables As New Guid("c8b52229-5cf3-11ce-ade5-00aa0044773d")
        Public Shared ReadOnly Columns As New Guid("c8b52214-5cf3-11ce-ade5-00aa0044773d")
        Public Shared ReadOnly Primary_Keys As New Guid("c8b5222c-5cf3-11ce-ade5-00aa0044773d")
        Public Shared ReadOnly Indexes As New Guid("c8b5221e-5cf3-11ce-ade5-00aa0044773d")
        Public Shared ReadOnly Views As New Guid("c8b5222f-5cf3-11ce-ade5-00aa0044773d")
        Public Shared ReadOnly Procedures As New Guid("c8b52224-5cf3-11ce-ade5-00aa0044773d")
    End Class

    Public Enum OleDbType
        Empty = 0
        SmallInt = 2
        [Integer] = 3
        [Single] = 4
        [Double] = 5
        Currency = 6
        [Date] = 7
        BSTR = 8
        IDispatch = 9
        [Error] = 10
        [Boolean] = 11
        [Variant] = 12
        IUnknown = 13
        [Decimal] = 14
        TinyInt = 16
        UnsignedTinyInt = 17
        UnsignedSmallInt = 18
        UnsignedInt = 19
        BigInt = 20
        UnsignedBigInt = 21
        Filetime = 64
        Guid = 72
        Binary = 128
        [Char] = 129
        WChar = 130
        Numeric = 131
        DBDate = 133
        DBTime = 134
        DBTimeStamp = 135
        PropVariant = 138
        VarNumeric = 139
        VarChar = 200
        LongVarChar = 201
        VarWChar = 202
        LongVarWChar = 203
        VarBinary = 204
        LongVarBinary = 205
    End Enum

End Namespace
