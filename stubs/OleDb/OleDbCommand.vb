' Stand-in for System.Data.OleDb (the OLE DB provider for Access files): OleDbCommand,
' OleDbParameter(Collection) and OleDbDataReader over the AccessEngine stand-in. Parameters
' bind by position, as OLE DB does with Access (? or @name markers).
Imports System.Data.Common
Imports AccessEngine

Namespace Global.System.Data.OleDb

    Public NotInheritable Class OleDbCommand
        Inherits DbCommand
        Implements ICloneable

        Private _con As OleDbConnection
        Private _tran As OleDbTransaction
        Private ReadOnly _params As New OleDbParameterCollection

        Public Sub New()
        End Sub

        Public Sub New(cmdText As String)
            CommandText = cmdText
        End Sub

        Public Sub New(cmdText As String, connection As OleDbConnection)
            CommandText = cmdText
            _con = connection
        End Sub

        Public Sub New(cmdText As String, connection As OleDbConnection, transaction As OleDbTransaction)
            CommandText = cmdText
            _con = connection
            _tran = transaction
        End Sub

        Public Overrides Property CommandText As String = ""
        Public Overrides Property CommandTimeout As Integer = 30
        Public Overrides Property CommandType As CommandType = CommandType.Text
        Public Overrides Property DesignTimeVisible As Boolean = True
        Public Overrides Property UpdatedRowSource As UpdateRowSource = UpdateRowSource.Both

        Public Shadows Property Connection As OleDbConnection
            Get
                Return _con
            End Get
            Set(value As OleDbConnection)
                _con = value
            End Set
        End Property

        Protected Overrides Property DbConnection As DbConnection
            Get
                Return _con
            End Get
            Set(value As DbConnection)
                _con = DirectCast(value, OleDbConnection)
            End Set
        End Property

        Public Shadows Property Transaction As OleDbTransaction
            Get
                Return _tran
            End Get
            Set(value As OleDbTransaction)
                _tran = value
            End Set
        End Property

        Protected Overrides Property DbTransaction As DbTransaction
            Get
                Return _tran
            End Get
            Set(value As DbTransaction)
                _tran = DirectCast(value, OleDbTransaction)
            End Set
        End Property

        Public Shadows ReadOnly Property Parameters As OleDbParameterCollection
            Get
                Return _params
            End Get
        End Property

        Protected Overrides ReadOnly Property DbParameterCollection As DbParameterCollection
            Get
                Return _params
            End Get
        End Property

        Public Shadows Function CreateParameter() As OleDbParameter
            Return New OleDbParameter()
        End Function

        Protected Overrides Function CreateDbParameter() As DbParameter
            Return CreateParameter()
        End Function

        Private Function Db() As JetDatabase
            If _con Is Nothing Then Throw New InvalidOperationException("ExecuteReader: Connection property has not been initialized.")
            Return _con.RequireOpen()
        End Function

        Private Function Sql() As String
            If CommandType = CommandType.TableDirect Then Return "SELECT * FROM [" & Engine.Unbracket(CommandText) & "]"
            If CommandType = CommandType.StoredProcedure Then Return "SELECT * FROM [" & Engine.Unbracket(CommandText) & "]"
            Return CommandText
        End Function

        Private Function Values() As List(Of Object)
            Return _params.Items.Where(Function(p) p.Direction <> ParameterDirection.ReturnValue AndAlso p.Direction <> ParameterDirection.Output).Select(Function(p) p.BindValue()).ToList()
        End Function

        Private Function IsRowSource(translated As String) As Boolean
            Return Text.RegularExpressions.Regex.IsMatch(translated, "^\s*(\(\s*)*(SELECT|PRAGMA|WITH|VALUES)\b", Text.RegularExpressions.RegexOptions.IgnoreCase)
        End Function

        Public Overrides Function ExecuteNonQuery() As Integer
            Dim d = Db()
            Try
                If IsRowSource(d.Translate(Sql())) Then
                    d.Query(Sql(), Values())
                    Return -1
                End If
                Return d.Execute(Sql(), Values())
            Catch ex As JetException
                Throw New OleDbException(ex)
            End Try
        End Function

        Public Overrides Function ExecuteScalar() As Object
            Dim d = Db()
            Try
                If Not IsRowSource(d.Translate(Sql())) Then
                    d.Execute(Sql(), Values())
                    Return Nothing
                End If
                Dim dt = d.Query(Sql(), Values())
                If dt.Rows.Count = 0 OrElse dt.Columns.Count = 0 Then Return Nothing
                Return dt.Rows(0)(0)
            Catch ex As JetException
                Throw New OleDbException(ex)
            End Try
        End Function

        Public Shadows Function ExecuteReader() As OleDbDataReader
            Return ExecuteReader(CommandBehavior.Default)
        End Function

        ''' <summary>Reads every row at once (the shared engine connection keeps no statement open).</summary>
        Public Shadows Function ExecuteReader(behavior As CommandBehavior) As OleDbDataReader
            Dim d = Db()
            Try
                If Not IsRowSource(d.Translate(Sql())) Then
                    Dim n = d.Execute(Sql(), Values())
                    Return New OleDbDataReader(New RowSet(), n, Nothing, Nothing)
                End If
                Dim rs = RowSet.Open(d, Sql(), Values(), readOnly_:=True)
                Dim closeCon = If((behavior And CommandBehavior.CloseConnection) <> 0, _con, Nothing)
                Return New OleDbDataReader(rs, -1, closeCon, If(rs.TableName Is Nothing, Nothing, d.Columns(rs.TableName)))
            Catch ex As JetException
                Throw New OleDbException(ex)
            End Try
        End Function

        Protected Overrides Function ExecuteDbDataReader(behavior As CommandBehavior) As DbDataReader
            Return ExecuteReader(behavior)
        End Function

        Public Overrides Sub Prepare()
        End Sub

        Public Overrides Sub Cancel()
        End Sub

        Public Sub ResetCommandTimeout()
            CommandTimeout = 30
        End Sub

        Public Function Clone() As Object Implements ICloneable.Clone
            Dim c As New OleDbCommand(CommandText, _con, _tran) With {.CommandType = CommandType, .CommandTimeout = CommandTimeout}
            For Each p In _params.Items
                c.Parameters.Add(DirectCast(p.Clone(), OleDbParameter))
            Next
            Return c
        End Function
    End Class

    Public NotInheritable Class OleDbParameter
        Inherits DbParameter
        Implements ICloneable

        Private _type As OleDbType = OleDbType.VarWChar
        Private _typeSet As Boolean

        Public Sub New()
        End Sub

        Public Sub New(name As String, value As Object)
            ParameterName = name
            Me.Value = value
        End Sub

        Public Sub New(name As String, dataType As OleDbType)
            ParameterName = name
            OleDbType = dataType
        End Sub

        Public Sub New(name As String, dataType As OleDbType, size As Integer)
            Me.New(name, dataType)
            Me.Size = size
        End Sub

        Public Sub New(name As String, dataType As OleDbType, size As Integer, srcColumn As String)
            Me.New(name, dataType, size)
            SourceColumn = srcColumn
        End Sub

        Public Overrides Property Direction As ParameterDirection = ParameterDirection.Input
        Public Overrides Property IsNullable As Boolean
        Public Overrides Property ParameterName As String = ""
        Public Overrides Property Size As Integer
        Public Overrides Property SourceColumn As String = ""
        Public Overrides Property SourceColumnNullMapping As Boolean
        Public Overrides Property SourceVersion As DataRowVersion = DataRowVersion.Current
        Public Overrides Property Value As Object
        Public Shadows Property Precision As Byte
        Public Shadows Property Scale As Byte

        Public Property OleDbType As OleDbType
            Get
                If Not _typeSet AndAlso Value IsNot Nothing Then Return TypeOfValue(Value)
                Return _type
            End Get
            Set(value As OleDbType)
                _type = value
                _typeSet = True
            End Set
        End Property

        Public Overrides Property DbType As DbType
            Get
                Select Case OleDbType
                    Case OleDbType.Integer : Return DbType.Int32
                    Case OleDbType.SmallInt : Return DbType.Int16
                    Case OleDbType.BigInt : Return DbType.Int64
                    Case OleDbType.Double : Return DbType.Double
                    Case OleDbType.Single : Return DbType.Single
                    Case OleDbType.Currency : Return DbType.Currency
                    Case OleDbType.Decimal, OleDbType.Numeric : Return DbType.Decimal
                    Case OleDbType.Date, OleDbType.DBDate, OleDbType.DBTimeStamp : Return DbType.DateTime
                    Case OleDbType.Boolean : Return DbType.Boolean
                    Case OleDbType.UnsignedTinyInt : Return DbType.Byte
                    Case OleDbType.Binary, OleDbType.VarBinary, OleDbType.LongVarBinary : Return DbType.Binary
                End Select
                Return DbType.String
            End Get
            Set(value As DbType)
                Select Case value
                    Case DbType.Int32 : OleDbType = OleDbType.Integer
                    Case DbType.Int16 : OleDbType = OleDbType.SmallInt
                    Case DbType.Int64 : OleDbType = OleDbType.BigInt
                    Case DbType.Double : OleDbType = OleDbType.Double
                    Case DbType.Single : OleDbType = OleDbType.Single
                    Case DbType.Currency : OleDbType = OleDbType.Currency
                    Case DbType.Decimal : OleDbType = OleDbType.Decimal
                    Case DbType.Date, DbType.DateTime : OleDbType = OleDbType.Date
                    Case DbType.Boolean : OleDbType = OleDbType.Boolean
                    Case DbType.Byte : OleDbType = OleDbType.UnsignedTinyInt
                    Case DbType.Binary : OleDbType = OleDbType.LongVarBinary
                    Case Else : OleDbType = OleDbType.VarWChar
                End Select
            End Set
        End Property

        Public Overrides Sub ResetDbType()
            _typeSet = False
        End Sub

        ''' <summary>The value as the parameter's type stores it (a date given as text becomes a date, as OLE DB converts it).</summary>
        Friend Function BindValue() As Object
            Dim v = Value
            If v Is Nothing OrElse IsDBNull(v) Then Return DBNull.Value
            ' A number bound as a whole-number type is stored as one (Val's 1.0 under OleDbType.Integer went in as "1.0").
            If _typeSet AndAlso (TypeOf v Is Double OrElse TypeOf v Is Single OrElse TypeOf v Is Decimal) AndAlso (_type = OleDbType.Integer OrElse _type = OleDbType.SmallInt OrElse _type = OleDbType.BigInt) Then Return CLng(v)
            If _typeSet AndAlso TypeOf v Is String Then
                Dim s = CStr(v)
                Try
                    Select Case _type
                        Case OleDbType.Date, OleDbType.DBDate, OleDbType.DBTimeStamp
                            Dim d As DateTime
                            If DateTime.TryParse(s, Globalization.CultureInfo.CurrentCulture, Globalization.DateTimeStyles.None, d) Then Return d
                            Dim jd = JetFunctions.ToDate(s)
                            If jd.HasValue Then Return jd.Value
                            Throw New InvalidCastException(s)
                        Case OleDbType.Integer, OleDbType.SmallInt, OleDbType.BigInt, OleDbType.TinyInt, OleDbType.UnsignedTinyInt
                            If s.Trim() <> "" Then Return CLng(CDbl(s))
                        Case OleDbType.Double, OleDbType.Single, OleDbType.Currency, OleDbType.Decimal, OleDbType.Numeric
                            If s.Trim() <> "" Then Return CDbl(s)
                        Case OleDbType.Boolean
                            Return CBool(s)
                    End Select
                Catch ex As InvalidCastException
                    Throw New OleDbException(New JetException(3464, "Data type mismatch in criteria expression.", ex))
                End Try
            End If
            Return v
        End Function

        Friend Shared Function TypeOfValue(v As Object) As OleDbType
            If TypeOf v Is Integer Then Return OleDbType.Integer
            If TypeOf v Is Short Then Return OleDbType.SmallInt
            If TypeOf v Is Long Then Return OleDbType.BigInt
            If TypeOf v Is Double Then Return OleDbType.Double
            If TypeOf v Is Single Then Return OleDbType.Single
            If TypeOf v Is Decimal Then Return OleDbType.Decimal
            If TypeOf v Is DateTime Then Return OleDbType.Date
            If TypeOf v Is Boolean Then Return OleDbType.Boolean
            If TypeOf v Is Byte() Then Return OleDbType.LongVarBinary
            If TypeOf v Is Byte Then Return OleDbType.UnsignedTinyInt
            Return OleDbType.VarWChar
        End Function

        Friend Shared Function TypeOfDecl(decl As String) As OleDbType
            Dim t = Engine.TypeOfDecl(decl)
            If t Is GetType(String) Then Return OleDbType.WChar
            If t Is GetType(Boolean) Then Return OleDbType.Boolean
            If t Is GetType(DateTime) Then Return OleDbType.Date
            If t Is GetType(Integer) Then Return If(If(decl, "").ToUpperInvariant().Contains("SMALL") OrElse If(decl, "").ToUpperInvariant() = "SHORT", OleDbType.SmallInt, OleDbType.Integer)
            If t Is GetType(Decimal) Then Return If(If(decl, "").ToUpperInvariant().Contains("CURRENCY"), OleDbType.Currency, OleDbType.Numeric)
            If t Is GetType(Byte()) Then Return OleDbType.Binary
            Return OleDbType.Double
        End Function

        Public Function Clone() As Object Implements ICloneable.Clone
            Dim p As New OleDbParameter(ParameterName, Value) With {.Direction = Direction, .IsNullable = IsNullable, .Size = Size, .SourceColumn = SourceColumn, .SourceVersion = SourceVersion, .SourceColumnNullMapping = SourceColumnNullMapping}
            If _typeSet Then p.OleDbType = _type
            Return p
        End Function

        Public Overrides Function ToString() As String
            Return ParameterName
        End Function
    End Class

    Public NotInheritable Class OleDbParameterCollection
        Inherits DbParameterCollection
        Friend ReadOnly Items As New List(Of OleDbParameter)

        Public Overloads Function Add(value As OleDbParameter) As OleDbParameter
            Items.Add(value)
            Return value
        End Function

        Public Overloads Function Add(parameterName As String, oleDbType As OleDbType) As OleDbParameter
            Return Add(New OleDbParameter(parameterName, oleDbType))
        End Function

        Public Overloads Function Add(parameterName As String, oleDbType As OleDbType, size As Integer) As OleDbParameter
            Return Add(New OleDbParameter(parameterName, oleDbType, size))
        End Function

        Public Overloads Function Add(parameterName As String, oleDbType As OleDbType, size As Integer, sourceColumn As String) As OleDbParameter
            Return Add(New OleDbParameter(parameterName, oleDbType, size, sourceColumn))
        End Function

        Public Overloads Function Add(parameterName As String, value As Object) As OleDbParameter
            Return Add(New OleDbParameter(parameterName, value))
        End Function

        Public Overloads Overrides Function Add(value As Object) As Integer
            Items.Add(DirectCast(value, OleDbParameter))
            Return Items.Count - 1
        End Function

        Public Function AddWithValue(parameterName As String, value As Object) As OleDbParameter
            Return Add(New OleDbParameter(parameterName, value))
        End Function

        Public Overrides Sub AddRange(values As Array)
            For Each v In values
                Add(v)
            Next
        End Sub

        Public Overrides Sub Clear()
            Items.Clear()
        End Sub

        Public Overrides Function Contains(value As Object) As Boolean
            Return Items.Contains(TryCast(value, OleDbParameter))
        End Function

        Public Overrides Function Contains(value As String) As Boolean
            Return IndexOf(value) >= 0
        End Function

        Public Overrides Sub CopyTo(array As Array, index As Integer)
            DirectCast(Items, ICollection).CopyTo(array, index)
        End Sub

        Public Overrides ReadOnly Property Count As Integer
            Get
                Return Items.Count
            End Get
        End Property

        Public Overrides Function GetEnumerator() As IEnumerator
            Return Items.GetEnumerator()
        End Function

        Protected Overrides Function GetParameter(index As Integer) As DbParameter
            Return Items(index)
        End Function

        Protected Overrides Function GetParameter(parameterName As String) As DbParameter
            Dim i = IndexOf(parameterName)
            If i < 0 Then Throw New IndexOutOfRangeException("An OleDbParameter with ParameterName '" & parameterName & "' is not contained by this OleDbParameterCollection.")
            Return Items(i)
        End Function

        Public Overrides Function IndexOf(value As Object) As Integer
            Return Items.IndexOf(TryCast(value, OleDbParameter))
        End Function

        Public Overrides Function IndexOf(parameterName As String) As Integer
            Return Items.FindIndex(Function(p) String.Equals(p.ParameterName, parameterName, StringComparison.OrdinalIgnoreCase))
        End Function

        Public Overrides Sub Insert(index As Integer, value As Object)
            Items.Insert(index, DirectCast(value, OleDbParameter))
        End Sub

        Public Overrides ReadOnly Property IsFixedSize As Boolean
            Get
                Return False
            End Get
        End Property

        Public Overrides ReadOnly Property IsReadOnly As Boolean
            Get
                Return False
            End Get
        End Property

        Public Overrides ReadOnly Property IsSynchronized As Boolean
            Get
                Return False
            End Get
        End Property

        Public Overrides Sub Remove(value As Object)
            Items.Remove(DirectCast(value, OleDbParameter))
        End Sub

        Public Overrides Sub RemoveAt(index As Integer)
            Items.RemoveAt(index)
        End Sub

        Public Overrides Sub RemoveAt(parameterName As String)
            Items.RemoveAt(IndexOf(parameterName))
        End Sub

        Protected Overrides Sub SetParameter(index As Integer, value As DbParameter)
            Items(index) = DirectCast(value, OleDbParameter)
        End Sub

        Protected Overrides Sub SetParameter(parameterName As String, value As DbParameter)
            Items(IndexOf(parameterName)) = DirectCast(value, OleDbParameter)
        End Sub

        Public Overrides ReadOnly Property SyncRoot As Object
            Get
                Return Me
            End Get
        End Property

        Default Public Shadows Property Item(index As Integer) As OleDbParameter
            Get
                Return Items(index)
            End Get
            Set(value As OleDbParameter)
                Items(index) = value
            End Set
        End Property

        Default Public Shadows Property Item(parameterName As String) As OleDbParameter
            Get
                Return DirectCast(GetParameter(parameterName), OleDbParameter)
            End Get
            Set(value As OleDbParameter)
                Items(IndexOf(parameterName)) = value
            End Set
        End Property
    End Class

    ''' <summary>Rows read by OleDbCommand.ExecuteReader, held in memory.</summary>
    Public NotInheritable Class OleDbDataReader
        Inherits DbDataReader

        Private ReadOnly _rs As RowSet
        Private ReadOnly _cols As List(Of DataColumn)
        Private _i As Integer = -1
        Private _closed As Boolean
        Private ReadOnly _affected As Integer
        Private ReadOnly _closeCon As OleDbConnection
        Private ReadOnly _tableCols As List(Of ColumnInfo)

        Friend Sub New(rs As RowSet, affected As Integer, closeCon As OleDbConnection, tableCols As List(Of ColumnInfo))
            _rs = rs
            _affected = affected
            _closeCon = closeCon
            _tableCols = tableCols
            _cols = Enumerable.Range(0, rs.FieldCount()).Select(Function(i) rs.Column(i)).ToList()
        End Sub

        Private Function Row() As DataRow
            If _closed Then Throw New InvalidOperationException("Invalid attempt to read when reader is closed.")
            If _i < 0 OrElse _i >= _rs.Rows.Count Then Throw New InvalidOperationException("No data exists for the row/column.")
            Return _rs.Rows(_i)
        End Function

        Public Overrides Function Read() As Boolean
            If _closed Then Throw New InvalidOperationException("Invalid attempt to call Read when reader is closed.")
            _i += 1
            Return _i < _rs.Rows.Count
        End Function

        Public Overrides Function NextResult() As Boolean
            _i = _rs.Rows.Count
            Return False
        End Function

        Public Overrides ReadOnly Property FieldCount As Integer
            Get
                Return _cols.Count
            End Get
        End Property

        Public Overrides ReadOnly Property HasRows As Boolean
            Get
                Return _rs.Rows.Count > 0
            End Get
        End Property

        Public Overrides ReadOnly Property IsClosed As Boolean
            Get
                Return _closed
            End Get
        End Property

        Public Overrides ReadOnly Property RecordsAffected As Integer
            Get
                Return _affected
            End Get
        End Property

        Public Overrides ReadOnly Property Depth As Integer
            Get
                Return 0
            End Get
        End Property

        Public Overrides Sub Close()
            If _closed Then Return
            _closed = True
            If _closeCon IsNot Nothing Then _closeCon.Close()
        End Sub

        Public Overrides Function GetName(ordinal As Integer) As String
            Return _cols(ordinal).ColumnName
        End Function

        Public Overrides Function GetOrdinal(name As String) As Integer
            Dim i = _cols.FindIndex(Function(c) String.Equals(c.ColumnName, name, StringComparison.OrdinalIgnoreCase))
            If i < 0 Then Throw New IndexOutOfRangeException(name)
            Return i
        End Function

        Public Overrides Function GetFieldType(ordinal As Integer) As Type
            Dim t = _cols(ordinal).DataType
            Return If(t Is GetType(Object), GetType(String), t)
        End Function

        Public Overrides Function GetDataTypeName(ordinal As Integer) As String
            Return "DBTYPE_" & OleDbParameter.TypeOfDecl(_rs.DeclaredType(_cols(ordinal))).ToString().ToUpperInvariant()
        End Function

        Public Overrides Function GetValue(ordinal As Integer) As Object
            Return Row()(_cols(ordinal))
        End Function

        Public Overrides Function GetValues(values As Object()) As Integer
            Dim n = Math.Min(values.Length, _cols.Count)
            For i = 0 To n - 1
                values(i) = GetValue(i)
            Next
            Return n
        End Function

        Public Overrides Function IsDBNull(ordinal As Integer) As Boolean
            Return TypeOf GetValue(ordinal) Is DBNull
        End Function

        Default Public Overrides ReadOnly Property Item(ordinal As Integer) As Object
            Get
                Return GetValue(ordinal)
            End Get
        End Property

        Default Public Overrides ReadOnly Property Item(name As String) As Object
            Get
                Return GetValue(GetOrdinal(name))
            End Get
        End Property

        Public Overrides Function GetBoolean(ordinal As Integer) As Boolean
            Return Convert.ToBoolean(GetValue(ordinal))
        End Function

        Public Overrides Function GetByte(ordinal As Integer) As Byte
            Return Convert.ToByte(GetValue(ordinal))
        End Function

        Public Overrides Function GetBytes(ordinal As Integer, dataOffset As Long, buffer As Byte(), bufferOffset As Integer, length As Integer) As Long
            Dim b = DirectCast(GetValue(ordinal), Byte())
            If buffer Is Nothing Then Return b.Length
            Dim n = CInt(Math.Max(0, Math.Min(length, b.Length - dataOffset)))
            Array.Copy(b, dataOffset, buffer, bufferOffset, n)
            Return n
        End Function

        Public Overrides Function GetChar(ordinal As Integer) As Char
            Return Convert.ToChar(GetValue(ordinal))
        End Function

        Public Overrides Function GetChars(ordinal As Integer, dataOffset As Long, buffer As Char(), bufferOffset As Integer, length As Integer) As Long
            Dim s = CStr(GetValue(ordinal))
            If buffer Is Nothing Then Return s.Length
            Dim n = CInt(Math.Max(0, Math.Min(length, s.Length - dataOffset)))
            s.CopyTo(CInt(dataOffset), buffer, bufferOffset, n)
            Return n
        End Function

        Public Overrides Function GetDateTime(ordinal As Integer) As DateTime
            Return Convert.ToDateTime(GetValue(ordinal))
        End Function

        Public Overrides Function GetDecimal(ordinal As Integer) As Decimal
            Return Convert.ToDecimal(GetValue(ordinal))
        End Function

        Public Overrides Function GetDouble(ordinal As Integer) As Double
            Return Convert.ToDouble(GetValue(ordinal))
        End Function

        Public Overrides Function GetFloat(ordinal As Integer) As Single
            Return Convert.ToSingle(GetValue(ordinal))
        End Function

        Public Overrides Function GetGuid(ordinal As Integer) As Guid
            Dim v = GetValue(ordinal)
            Return If(TypeOf v Is Guid, DirectCast(v, Guid), New Guid(CStr(v)))
        End Function

        Public Overrides Function GetInt16(ordinal As Integer) As Short
            Return Convert.ToInt16(GetValue(ordinal))
        End Function

        Public Overrides Function GetInt32(ordinal As Integer) As Integer
            Return Convert.ToInt32(GetValue(ordinal))
        End Function

        Public Overrides Function GetInt64(ordinal As Integer) As Long
            Return Convert.ToInt64(GetValue(ordinal))
        End Function

        Public Overrides Function GetString(ordinal As Integer) As String
            Return Convert.ToString(GetValue(ordinal))
        End Function

        Public Overrides Function GetEnumerator() As IEnumerator
            Return New DbEnumerator(Me, False)
        End Function

        ''' <summary>Column descriptions, with base table and key columns for OleDbCommandBuilder.</summary>
        Public Overrides Function GetSchemaTable() As DataTable
            Dim dt As New DataTable("SchemaTable")
            dt.Columns.Add("ColumnName", GetType(String))
            dt.Columns.Add("ColumnOrdinal", GetType(Integer))
            dt.Columns.Add("ColumnSize", GetType(Integer))
            dt.Columns.Add("NumericPrecision", GetType(Short))
            dt.Columns.Add("NumericScale", GetType(Short))
            dt.Columns.Add("DataType", GetType(Type))
            dt.Columns.Add("ProviderType", GetType(Integer))
            dt.Columns.Add("IsLong", GetType(Boolean))
            dt.Columns.Add("AllowDBNull", GetType(Boolean))
            dt.Columns.Add("IsReadOnly", GetType(Boolean))
            dt.Columns.Add("IsRowVersion", GetType(Boolean))
            dt.Columns.Add("IsUnique", GetType(Boolean))
            dt.Columns.Add("IsKey", GetType(Boolean))
            dt.Columns.Add("IsAutoIncrement", GetType(Boolean))
            dt.Columns.Add("BaseSchemaName", GetType(String))
            dt.Columns.Add("BaseCatalogName", GetType(String))
            dt.Columns.Add("BaseTableName", GetType(String))
            dt.Columns.Add("BaseColumnName", GetType(String))
            dt.Columns.Add("IsAliased", GetType(Boolean))
            dt.Columns.Add("IsExpression", GetType(Boolean))
            dt.Columns.Add("IsHidden", GetType(Boolean))
            dt.Columns.Add("IsIdentity", GetType(Boolean))
            dt.Columns.Add("BaseServerName", GetType(String))
            For i = 0 To _cols.Count - 1
                Dim c = _cols(i)
                Dim ci = If(_tableCols Is Nothing, Nothing, _tableCols.FirstOrDefault(Function(x) String.Equals(x.Name, c.ColumnName, StringComparison.OrdinalIgnoreCase)))
                Dim isKey = ci IsNot Nothing AndAlso ci.PkOrder > 0
                Dim auto = isKey AndAlso If(ci.DeclaredType, "").ToUpperInvariant().Contains("INT") AndAlso _tableCols.Where(Function(x) x.PkOrder > 0).Count() = 1
                dt.Rows.Add(c.ColumnName, i, If(ci Is Nothing, 255, If(ci.Size > 0, ci.Size, 8)), DBNull.Value, DBNull.Value, GetFieldType(i), CInt(OleDbParameter.TypeOfDecl(_rs.DeclaredType(c))),
                            ci IsNot Nothing AndAlso ci.Size > 65535, ci Is Nothing OrElse Not ci.NotNull, ci Is Nothing OrElse auto, False, isKey, isKey, auto,
                            DBNull.Value, DBNull.Value, If(ci Is Nothing, CObj(DBNull.Value), _rs.TableName), If(ci Is Nothing, CObj(DBNull.Value), ci.Name), False, ci Is Nothing, False, auto, DBNull.Value)
            Next
            Return dt
        End Function
    End Class

End Namespace
