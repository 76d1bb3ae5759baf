' Stand-in for the ADOX COM library (Microsoft ADO Ext. for DDL and Security): Catalog, Tables,
' Table, Columns, Column and their properties over the AccessEngine stand-in. A table appended
' with "Jet OLEDB:Create Link" becomes a link to a table of another file.
Imports System.Runtime.InteropServices
Imports AccessEngine

Namespace ADOX

    Public Enum DataTypeEnum
        adEmpty = 0
        adTinyInt = 16
        adSmallInt = 2
        adInteger = 3
        adBigInt = 20
        adUnsignedTinyInt = 17
        adUnsignedSmallInt = 18
        adUnsignedInt = 19
        adUnsignedBigInt = 21
        adSingle = 4
        adDouble = 5
        adCurrency = 6
        adDecimal = 14
        adNumeric = 131
        adBoolean = 11
        adDate = 7
        adDBDate = 133
        adDBTime = 134
        adDBTimeStamp = 135
        adBSTR = 8
        adChar = 129
        adVarChar = 200
        adLongVarChar = 201
        adWChar = 130
        adVarWChar = 202
        adLongVarWChar = 203
        adBinary = 128
        adVarBinary = 204
        adLongVarBinary = 205
        adGUID = 72
    End Enum

    Public Enum ColumnAttributesEnum
        adColFixed = 1
        adColNullable = 2
    End Enum

    <ComVisible(True), ProgId("ADOX.Catalog")>
    Public Class Catalog
        Private _con As ADODB.Connection

        ''' <summary>The connection (set with a Connection or a connection string).</summary>
        Public Property ActiveConnection As Object
            Get
                Return _con
            End Get
            Set(value As Object)
                let_ActiveConnection(value)
            End Set
        End Property

        Public Sub let_ActiveConnection(pVal As Object)
            If pVal Is Nothing OrElse TypeOf pVal Is ADODB.Connection Then
                _con = DirectCast(pVal, ADODB.Connection)
            Else
                _con = New ADODB.Connection()
                _con.Open(CStr(pVal))
            End If
        End Sub

        Friend Function Db() As JetDatabase
            If _con Is Nothing OrElse _con.EngineDatabase Is Nothing Then Throw New JetException(3709, "The connection cannot be used to perform this operation. It is either closed or invalid in this context.")
            Return _con.EngineDatabase
        End Function

        ''' <summary>Creates a new, empty database file and connects to it.</summary>
        Public Function Create(ConnectString As String) As Object
            Engine.CreateFile(ConnectString)
            let_ActiveConnection(ConnectString)
            Return _con
        End Function

        Public ReadOnly Property Tables As Tables
            Get
                Return New Tables(Me)
            End Get
        End Property
    End Class

    <ComVisible(True)>
    Public Class CatalogClass
        Inherits Catalog
    End Class

    Public Class Tables
        Implements IEnumerable
        Private ReadOnly _cat As Catalog

        Friend Sub New(cat As Catalog)
            _cat = cat
        End Sub

        Private Function Names() As List(Of String)
            Dim e = _cat.Db()
            Dim n = e.TableNames()
            For Each l In e.Links()
                If Not n.Contains(l(0), StringComparer.OrdinalIgnoreCase) Then n.Add(l(0))
            Next
            Return n
        End Function

        Default Public ReadOnly Property Item(Item_ As Object) As Table
            Get
                Dim n As String
                If TypeOf Item_ Is String Then
                    n = Names().FirstOrDefault(Function(x) String.Equals(x, Engine.Unbracket(CStr(Item_)), StringComparison.OrdinalIgnoreCase))
                    If n Is Nothing Then Throw New JetException(3265, "Item cannot be found in the collection corresponding to the requested name or ordinal.")
                Else
                    n = Names()(CInt(Item_))
                End If
                Return Table.Existing(_cat, n)
            End Get
        End Property

        Public ReadOnly Property Count As Integer
            Get
                Return Names().Count
            End Get
        End Property

        ''' <summary>Creates the table from its columns, or the link its Jet OLEDB link properties describe.</summary>
        Public Sub Append(Item As Object)
            Dim t = DirectCast(Item, Table)
            Dim e = _cat.Db()
            Dim link = DirectCast(t.Properties("Jet OLEDB:Create Link"), [Property]).Value
            If link IsNot Nothing AndAlso CBool(link) Then
                e.AddLink(t.Name, CStr(DirectCast(t.Properties("Jet OLEDB:Link Datasource"), [Property]).Value), CStr(If(DirectCast(t.Properties("Jet OLEDB:Remote Table Name"), [Property]).Value, t.Name)))
            Else
                If t.Columns.Count = 0 Then Throw New JetException(3264, "No field defined--cannot append table.")
                Dim auto = t.Columns.Items.Any(Function(c) c.IsAutoIncrement)
                e.Execute("CREATE TABLE " & Engine.Quote(t.Name) & " (" & String.Join(", ", t.Columns.Items.Select(Function(c) Engine.Quote(c.Name) & " " & c.Ddl())) & ")")
            End If
            t.ParentCatalog = _cat
            e.SchemaChanged()
        End Sub

        Public Sub Delete(Item As Object)
            Dim e = _cat.Db()
            Dim n = If(TypeOf Item Is Table, DirectCast(Item, Table).Name, CStr(Item))
            If e.LinkOf(n) IsNot Nothing Then e.RemoveLink(n) Else e.Execute("DROP TABLE " & Engine.Quote(n))
            e.SchemaChanged()
        End Sub

        Public Sub Refresh()
        End Sub

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return Names().Select(Function(n) Table.Existing(_cat, n)).GetEnumerator()
        End Function
    End Class

    <ComVisible(True), ProgId("ADOX.Table")>
    Public Class Table
        Public Property Name As String = ""
        Public Property ParentCatalog As Catalog
        Public ReadOnly Property Columns As New Columns
        Public ReadOnly Property Properties As New Properties
        Private _type As String = "TABLE"

        Public Sub let_ParentCatalog(ppvObject As Object)
            ParentCatalog = DirectCast(ppvObject, Catalog)
        End Sub

        Public ReadOnly Property Type As String
            Get
                Return _type
            End Get
        End Property

        Public ReadOnly Property DateCreated As Object
            Get
                Return Now
            End Get
        End Property

        Public ReadOnly Property DateModified As Object
            Get
                Return Now
            End Get
        End Property

        Friend Shared Function Existing(cat As Catalog, name As String) As Table
            Dim e = cat.Db()
            Dim t As New Table With {.Name = name, .ParentCatalog = cat}
            Dim l = e.LinkOf(name)
            If l IsNot Nothing Then
                t._type = "LINK"
                t.Properties("Jet OLEDB:Create Link") = True
                t.Properties("Jet OLEDB:Link Datasource") = l(1)
                t.Properties("Jet OLEDB:Remote Table Name") = l(2)
                t.Properties("Jet OLEDB:Link Provider String") = ""
            Else
                If e.IsView(name) Then t._type = "VIEW"
                For Each c In e.Columns(name)
                    t.Columns.Items.Add(New Column With {.Name = c.Name, .Type = AdoxType(c.DeclaredType), .DefinedSize = c.Size})
                Next
            End If
            Return t
        End Function

        Friend Shared Function AdoxType(decl As String) As DataTypeEnum
            Dim u = If(decl, "").ToUpperInvariant()
            If u.Contains("MEMO") OrElse u.Contains("LONGTEXT") Then Return DataTypeEnum.adLongVarWChar
            If Engine.IsTextType(u) Then Return DataTypeEnum.adVarWChar
            If u.Contains("BOOL") OrElse u.Contains("YESNO") OrElse u = "BIT" Then Return DataTypeEnum.adBoolean
            If u.Contains("DATE") OrElse u.Contains("TIME") Then Return DataTypeEnum.adDate
            If u.Contains("SMALLINT") OrElse u = "SHORT" Then Return DataTypeEnum.adSmallInt
            If u.Contains("TINYINT") OrElse u = "BYTE" Then Return DataTypeEnum.adUnsignedTinyInt
            If u.Contains("INT") OrElse u = "LONG" OrElse u.Contains("COUNTER") Then Return DataTypeEnum.adInteger
            If u.Contains("CURRENCY") Then Return DataTypeEnum.adCurrency
            If u.Contains("DECIMAL") OrElse u.Contains("NUMERIC") Then Return DataTypeEnum.adNumeric
            If u.Contains("BLOB") OrElse u.Contains("BINARY") Then Return DataTypeEnum.adLongVarBinary
            If u.Contains("SINGLE") Then Return DataTypeEnum.adSingle
            Return DataTypeEnum.adDouble
        End Function
    End Class

    <ComVisible(True)>
    Public Class TableClass
        Inherits Table
    End Class

    Public Class Columns
        Implements IEnumerable
        Friend ReadOnly Items As New List(Of Column)

        ''' <summary>Adds a Column object, or a new column by name, type and size.</summary>
        Public Sub Append(Item As Object, Optional Type As DataTypeEnum = DataTypeEnum.adVarWChar, Optional DefinedSize As Integer = 0)
            If TypeOf Item Is Column Then
                Items.Add(DirectCast(Item, Column))
            Else
                Items.Add(New Column With {.Name = CStr(Item), .Type = Type, .DefinedSize = DefinedSize})
            End If
        End Sub

        Default Public ReadOnly Property Item(Item_ As Object) As Column
            Get
                If TypeOf Item_ Is String Then
                    Dim c = Items.FirstOrDefault(Function(x) String.Equals(x.Name, CStr(Item_), StringComparison.OrdinalIgnoreCase))
                    If c Is Nothing Then Throw New JetException(3265, "Item cannot be found in the collection corresponding to the requested name or ordinal.")
                    Return c
                End If
                Return Items(CInt(Item_))
            End Get
        End Property

        Public ReadOnly Property Count As Integer
            Get
                Return Items.Count
            End Get
        End Property

        Public Sub Delete(Item As Object)
            Items.Remove(Me.Item(Item))
        End Sub

        Public Sub Refresh()
        End Sub

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return Items.GetEnumerator()
        End Function
    End Class

    <ComVisible(True), ProgId("ADOX.Column")>
    Public Class Column
        Public Property Name As String = ""
        Public Property Type As DataTypeEnum = DataTypeEnum.adVarWChar
        Public Property DefinedSize As Integer
        Public Property Attributes As Integer
        Public Property Precision As Integer
        Public Property NumericScale As Byte
        Public Property ParentCatalog As Catalog
        Public ReadOnly Property Properties As New Properties

        Public Sub let_ParentCatalog(ppvObject As Object)
            ParentCatalog = DirectCast(ppvObject, Catalog)
        End Sub

        Friend ReadOnly Property IsAutoIncrement As Boolean
            Get
                Dim v = DirectCast(Properties("Autoincrement"), [Property]).Value
                Return v IsNot Nothing AndAlso CBool(v)
            End Get
        End Property

        ''' <summary>The column type as SQLite DDL (text columns COLLATE NOCASE; Autoincrement as the rowid key).</summary>
        Friend Function Ddl() As String
            If IsAutoIncrement Then Return "INTEGER PRIMARY KEY AUTOINCREMENT"
            Dim t As String
            Select Case Type
                Case DataTypeEnum.adVarWChar, DataTypeEnum.adVarChar, DataTypeEnum.adWChar, DataTypeEnum.adChar, DataTypeEnum.adBSTR
                    t = "TEXT(" & If(DefinedSize > 0, DefinedSize, 255) & ") COLLATE NOCASE"
                Case DataTypeEnum.adLongVarWChar, DataTypeEnum.adLongVarChar : t = "MEMO COLLATE NOCASE"
                Case DataTypeEnum.adInteger, DataTypeEnum.adUnsignedInt : t = "INTEGER"
                Case DataTypeEnum.adSmallInt, DataTypeEnum.adUnsignedSmallInt : t = "SMALLINT"
                Case DataTypeEnum.adTinyInt, DataTypeEnum.adUnsignedTinyInt : t = "TINYINT"
                Case DataTypeEnum.adBigInt, DataTypeEnum.adUnsignedBigInt : t = "BIGINT"
                Case DataTypeEnum.adSingle : t = "SINGLE"
                Case DataTypeEnum.adCurrency : t = "CURRENCY"
                Case DataTypeEnum.adDecimal, DataTypeEnum.adNumeric : t = "DECIMAL"
                Case DataTypeEnum.adBoolean : t = "BOOLEAN"
                Case DataTypeEnum.adDate, DataTypeEnum.adDBDate, DataTypeEnum.adDBTime, DataTypeEnum.adDBTimeStamp : t = "DATETIME"
                Case DataTypeEnum.adBinary, DataTypeEnum.adVarBinary, DataTypeEnum.adLongVarBinary : t = "BLOB"
                Case Else : t = "DOUBLE"
            End Select
            Return t
        End Function
    End Class

    <ComVisible(True)>
    Public Class ColumnClass
        Inherits Column
    End Class

    Public Class [Property]
        Public Property Name As String = ""
        Public Property Value As Object
        Public Property Type As Integer
        Public Property Attributes As Integer
        Public Overrides Function ToString() As String
            Return If(Value, "").ToString()
        End Function
    End Class

    ''' <summary>Provider properties of a table or column by name ("Jet OLEDB:Link Datasource", "Autoincrement" ...).</summary>
    Public Class Properties
        Implements IEnumerable
        Private ReadOnly _items As New List(Of [Property])

        Default Public Property Item(Item_ As Object) As Object
            Get
                If TypeOf Item_ Is String Then
                    Dim p = _items.FirstOrDefault(Function(x) String.Equals(x.Name, CStr(Item_), StringComparison.OrdinalIgnoreCase))
                    If p Is Nothing Then
                        p = New [Property] With {.Name = CStr(Item_)}
                        _items.Add(p)
                    End If
                    Return p
                End If
                Return _items(CInt(Item_))
            End Get
            Set(value As Object)
                DirectCast(Item(Item_), [Property]).Value = If(TypeOf value Is [Property], DirectCast(value, [Property]).Value, value)
            End Set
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

End Namespace
