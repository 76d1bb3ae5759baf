' Stand-in for the ADODB COM library (Microsoft ActiveX Data Objects): Connection, Properties,
' Command and Parameter over the AccessEngine stand-in (SQLite files behind Access file names).
Imports System.Runtime.InteropServices
Imports AccessEngine

Namespace ADODB

    <ComVisible(True), ProgId("ADODB.Connection")>
    Public Class Connection
        Private _cs As String = ""
        Friend Db As JetDatabase
        Private _props As Properties

        Public Property ConnectionString As String
            Get
                Return _cs
            End Get
            Set(value As String)
                _cs = If(value, "")
            End Set
        End Property

        Public Property CursorLocation As CursorLocationEnum = CursorLocationEnum.adUseServer
        Public Property Mode As ConnectModeEnum = ConnectModeEnum.adModeUnknown
        Public Property CommandTimeout As Integer = 30
        Public Property ConnectionTimeout As Integer = 15
        Public Property Attributes As Integer
        Public Property Provider As String = "Microsoft.ACE.OLEDB.12.0"
        Public Property DefaultDatabase As String = ""

        Public ReadOnly Property Version As String
            Get
                Return "6.1"
            End Get
        End Property

        Public ReadOnly Property State As Integer
            Get
                Return If(Db Is Nothing, ObjectStateEnum.adStateClosed, ObjectStateEnum.adStateOpen)
            End Get
        End Property

        ''' <summary>The engine database of an open connection (used by the DAO/ADOX/OleDb stand-ins).</summary>
        Public ReadOnly Property EngineDatabase As JetDatabase
            Get
                Return Db
            End Get
        End Property

        Public Sub Open(Optional ConnectionString As Object = Nothing, Optional UserID As Object = Nothing, Optional Password As Object = Nothing, Optional Options As Object = Nothing)
            If Db IsNot Nothing Then Throw New JetException(3705, "Operation is not allowed when the object is open.")
            If ConnectionString IsNot Nothing AndAlso Not TypeOf ConnectionString Is Reflection.Missing AndAlso CStr(ConnectionString) <> "" Then _cs = CStr(ConnectionString)
            Db = Engine.Acquire(_cs)
            _props = Nothing
        End Sub

        Public Sub Close()
            If Db Is Nothing Then Throw New JetException(3704, "Operation is not allowed when the object is closed.")
            Engine.Release(Db)
            Db = Nothing
        End Sub

        Friend Function RequireOpen() As JetDatabase
            If Db Is Nothing Then Throw New JetException(3704, "Operation is not allowed when the object is closed.")
            Return Db
        End Function

        ''' <summary>Runs SQL; a row-returning statement gives an open read-only Recordset, others a closed one.</summary>
        Public Function Execute(CommandText As String, Optional ByRef RecordsAffected As Object = Nothing, Optional Options As Integer = -1) As Recordset
            Return Recordset.Run(Me, CommandText, Nothing, RecordsAffected)
        End Function

        Public Function BeginTrans() As Integer
            RequireOpen().BeginTrans()
            Return Db.TransactionDepth
        End Function

        Public Sub CommitTrans()
            RequireOpen().CommitTrans()
        End Sub

        Public Sub RollbackTrans()
            RequireOpen().Rollback()
        End Sub

        ''' <summary>Provider properties; 7 is the Data Source, 63 the database password (read by position in the program).</summary>
        Public ReadOnly Property Properties As Properties
            Get
                If _props Is Nothing Then
                    Dim p As New Properties
                    For i = 0 To 70
                        p.Add(New [Property]("Property" & i, Nothing))
                    Next
                    p.Items(0) = New [Property]("Provider", Provider)
                    p.Items(7) = New [Property]("Data Source", If(Engine.DataSourceOf(_cs), ""))
                    p.Items(63) = New [Property]("Jet OLEDB:Database Password", If(Engine.ConnectionStringValue(_cs, "Jet OLEDB:Database Password", "Password", "pwd"), ""))
                    _props = p
                End If
                Return _props
            End Get
        End Property

        ''' <summary>Tables (TABLE_NAME, TABLE_TYPE) or, for the Jet user roster, the one user this process is.</summary>
        Public Function OpenSchema(Schema As SchemaEnum, Optional Restrictions As Object = Nothing, Optional SchemaID As Object = Nothing) As Recordset
            Dim db = RequireOpen()
            Dim dt As New DataTable
            If Schema = SchemaEnum.adSchemaProviderSpecific Then
                dt.Columns.Add("COMPUTER_NAME", GetType(String))
                dt.Columns.Add("LOGIN_NAME", GetType(String))
                dt.Columns.Add("CONNECTED", GetType(Boolean))
                dt.Columns.Add("SUSPECT_STATE", GetType(Object))
                dt.Rows.Add(Environment.MachineName, "Admin", True, DBNull.Value)
            Else
                dt.Columns.Add("TABLE_CATALOG", GetType(Object))
                dt.Columns.Add("TABLE_SCHEMA", GetType(Object))
                dt.Columns.Add("TABLE_NAME", GetType(String))
                dt.Columns.Add("TABLE_TYPE", GetType(String))
                Dim names = db.TableNames()
                For Each n In names
                    dt.Rows.Add(DBNull.Value, DBNull.Value, n, If(db.IsView(n), "VIEW", "TABLE"))
                Next
                For Each l In db.Links()
                    If Not names.Contains(l(0), StringComparer.OrdinalIgnoreCase) Then dt.Rows.Add(DBNull.Value, DBNull.Value, l(0), "LINK")
                Next
                Dim r = TryCast(Restrictions, Object())
                If r IsNot Nothing AndAlso r.Length >= 4 AndAlso r(3) IsNot Nothing AndAlso Not TypeOf r(3) Is Reflection.Missing Then
                    For Each row In dt.Select("TABLE_TYPE <> '" & CStr(r(3)).Replace("'", "''") & "'")
                        row.Delete()
                    Next
                    dt.AcceptChanges()
                End If
            End If
            Return Recordset.FromTable(dt)
        End Function

        Public Sub Cancel()
        End Sub
    End Class

    <ComVisible(True)>
    Public Class ConnectionClass
        Inherits Connection
    End Class

    Public Class [Property]
        Public Property Name As String
        Public Property Value As Object
        Public Property Type As Integer
        Public Property Attributes As Integer
        Public Sub New(name As String, value As Object)
            Me.Name = name
            Me.Value = value
        End Sub
        Public Overrides Function ToString() As String
            Return If(Value, "").ToString()
        End Function
    End Class

    Public Class Properties
        Implements IEnumerable
        Friend Items As New List(Of [Property])

        Friend Sub Add(p As [Property])
            Items.Add(p)
        End Sub

        Default Public ReadOnly Property Item(Index As Object) As [Property]
            Get
                If TypeOf Index Is String Then
                    Dim p = Items.FirstOrDefault(Function(x) String.Equals(x.Name, CStr(Index), StringComparison.OrdinalIgnoreCase))
                    If p Is Nothing Then
                        p = New [Property](CStr(Index), Nothing)
                        Items.Add(p)
                    End If
                    Return p
                End If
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

    <ComVisible(True), ProgId("ADODB.Command")>
    Public Class Command
        Private _con As Connection
        Public Property CommandText As String = ""
        Public Property CommandType As CommandTypeEnum = CommandTypeEnum.adCmdUnspecified
        Public Property CommandTimeout As Integer = 30
        Public Property Prepared As Boolean
        Public Property Name As String = ""
        Public ReadOnly Property Parameters As New Parameters

        ''' <summary>A Connection, or a connection string (opens a connection of its own).</summary>
        Public Property ActiveConnection As Object
            Get
                Return _con
            End Get
            Set(value As Object)
                If TypeOf value Is Connection OrElse value Is Nothing Then
                    _con = DirectCast(value, Connection)
                Else
                    _con = New Connection()
                    _con.Open(CStr(value))
                End If
            End Set
        End Property

        Public Function CreateParameter(Optional Name As String = "", Optional Type As DataTypeEnum = DataTypeEnum.adEmpty, Optional Direction As ParameterDirectionEnum = ParameterDirectionEnum.adParamInput, Optional Size As Integer = 0, Optional Value As Object = Nothing) As Parameter
            Return New Parameter With {.Name = Name, .Type = Type, .Direction = Direction, .Size = Size, .Value = Value}
        End Function

        ''' <summary>Runs CommandText with the ? markers bound, in order, to Parameters (or to the Parameters argument).</summary>
        Public Function Execute(Optional ByRef RecordsAffected As Object = Nothing, Optional Parameters As Object = Nothing, Optional Options As Integer = -1) As Recordset
            If _con Is Nothing Then Throw New JetException(3709, "The connection cannot be used to perform this operation. It is either closed or invalid in this context.")
            Dim values As New List(Of Object)
            Dim arr = TryCast(Parameters, Object())
            If arr IsNot Nothing Then
                values.AddRange(arr)
            ElseIf Parameters IsNot Nothing AndAlso Not TypeOf Parameters Is Reflection.Missing Then
                values.Add(Parameters)
            Else
                For Each p As Parameter In Me.Parameters
                    values.Add(p.Value)
                Next
            End If
            Dim sql = CommandText
            If CommandType = CommandTypeEnum.adCmdTable OrElse CommandType = CommandTypeEnum.adCmdTableDirect Then sql = "SELECT * FROM [" & Engine.Unbracket(sql) & "]"
            Return Recordset.Run(_con, sql, values, RecordsAffected)
        End Function

        Public Sub Cancel()
        End Sub
    End Class

    <ComVisible(True)>
    Public Class CommandClass
        Inherits Command
    End Class

    Public Class Parameter
        Implements IValueHolder
        Public Property Name As String = ""
        Public Property Type As DataTypeEnum
        Public Property Direction As ParameterDirectionEnum = ParameterDirectionEnum.adParamInput
        Public Property Size As Integer
        Public Property Value As Object
        Public Property Precision As Byte
        Public Property NumericScale As Byte
        Public Property Attributes As Integer
        Private Function HeldValue() As Object Implements IValueHolder.HeldValue
            Return Value
        End Function
    End Class

    Public Class Parameters
        Implements IEnumerable
        Private ReadOnly _items As New List(Of Parameter)

        Public Sub Append(Object_ As Object)
            _items.Add(DirectCast(Object_, Parameter))
        End Sub

        Public Sub Delete(Index As Object)
            _items.Remove(Item(Index))
        End Sub

        Public Sub Refresh()
        End Sub

        Default Public ReadOnly Property Item(Index As Object) As Parameter
            Get
                If TypeOf Index Is String Then
                    Dim p = _items.FirstOrDefault(Function(x) String.Equals(x.Name, CStr(Index), StringComparison.OrdinalIgnoreCase))
                    If p Is Nothing Then Throw New JetException(3265, "Item cannot be found in the collection corresponding to the requested name or ordinal.")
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

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return _items.GetEnumerator()
        End Function
    End Class

End Namespace
