' Stand-in for the ADODB COM library (Microsoft ActiveX Data Objects): Recordset, Fields and Field
' over the AccessEngine stand-in. A recordset holds its rows in memory; one opened on a single
' table writes AddNew/Update/Delete back to that table.
Imports System.Runtime.InteropServices
Imports System.Text
Imports Microsoft.VisualBasic.CompilerServices
Imports AccessEngine

Namespace ADODB

    <ComVisible(True), ProgId("ADODB.Recordset")>
    Public Class Recordset
        Friend RS As RowSet
        Private _open As Boolean
        Private _con As Connection
        Private _fields As Fields
        Private _pending As RowSet            ' columns appended before Open (a recordset built in code)

        Public Property Source As Object
        Public Property CursorType As CursorTypeEnum = CursorTypeEnum.adOpenForwardOnly
        Public Property LockType As LockTypeEnum = LockTypeEnum.adLockReadOnly
        Public Property CursorLocation As CursorLocationEnum = CursorLocationEnum.adUseServer
        Public Property MaxRecords As Integer
        Public Property CacheSize As Integer = 1
        Public Property PageSize As Integer = 10
        Public Property Index As String = ""

        Friend Shared Function FromTable(dt As DataTable) As Recordset
            Dim r As New Recordset
            r.RS = New RowSet With {.Table = dt, .IsReadOnly = True}
            r.RS.ApplyView()
            r._open = True
            r.LockType = LockTypeEnum.adLockReadOnly
            Return r
        End Function

        ''' <summary>Runs SQL on a connection: rows give an open read-only Recordset, other statements a closed one.</summary>
        Friend Shared Function Run(con As Connection, sql As String, params As IList(Of Object), ByRef affected As Object) As Recordset
            Dim db = con.RequireOpen()
            Dim r As New Recordset With {._con = con, .Source = sql}
            Dim translated = db.Translate(sql)
            If IsRowSource(translated) Then
                r.RS = RowSet.Open(db, sql, params, readOnly_:=True)
                r._open = True
                affected = -1
            Else
                affected = db.Execute(sql, params)
            End If
            Return r
        End Function

        Friend Shared Function IsRowSource(translatedSql As String) As Boolean
            Return Text.RegularExpressions.Regex.IsMatch(translatedSql, "^\s*(\(\s*)*(SELECT|PRAGMA|WITH|VALUES)\b", Text.RegularExpressions.RegexOptions.IgnoreCase)
        End Function

        Public Property ActiveConnection As Object
            Get
                Return _con
            End Get
            Set(value As Object)
                If value Is Nothing OrElse TypeOf value Is Connection Then
                    _con = DirectCast(value, Connection)
                ElseIf TypeOf value Is String Then
                    _con = New Connection()
                    _con.Open(CStr(value))
                End If
            End Set
        End Property

        Public Sub Open(Optional Source As Object = Nothing, Optional ActiveConnection As Object = Nothing, Optional CursorType As CursorTypeEnum = CursorTypeEnum.adOpenUnspecified, Optional LockType As LockTypeEnum = LockTypeEnum.adLockUnspecified, Optional Options As Integer = -1)
            If _open Then Throw New JetException(3705, "Operation is not allowed when the object is open.")
            If IsGiven(Source) Then Me.Source = Source
            If IsGiven(ActiveConnection) Then Me.ActiveConnection = ActiveConnection
            If CursorType <> CursorTypeEnum.adOpenUnspecified Then Me.CursorType = CursorType
            If LockType <> LockTypeEnum.adLockUnspecified Then Me.LockType = LockType
            If TypeOf Me.Source Is Command Then
                Dim cmd = DirectCast(Me.Source, Command)
                Dim r = cmd.Execute()
                RS = r.RS : _con = CType(cmd.ActiveConnection, Connection) : _open = r._open
                ' The recordset's own lock decides, as in ADO: a Command's rows opened with a write lock take AddNew/Update.
                If RS IsNot Nothing Then RS.IsReadOnly = (Me.LockType = LockTypeEnum.adLockReadOnly)
                Return
            End If
            If Not IsGiven(Me.Source) OrElse CStr(Me.Source) = "" Then
                ' a recordset built in code from appended fields
                RS = If(_pending, New RowSet())
                RS.ApplyView()
                _pending = Nothing
                _open = True
                Return
            End If
            If _con Is Nothing Then Throw New JetException(3709, "The connection cannot be used to perform this operation. It is either closed or invalid in this context.")
            Dim db = _con.RequireOpen()
            Dim src = CStr(Me.Source)
            If Options = CommandTypeEnum.adCmdTable OrElse Options = CommandTypeEnum.adCmdTableDirect Then src = "SELECT * FROM [" & Engine.Unbracket(src) & "]"
            Dim translated = db.Translate(src)
            If Not IsRowSource(translated) AndAlso Text.RegularExpressions.Regex.IsMatch(translated, "^\s*(INSERT|UPDATE|DELETE|CREATE|ALTER|DROP)\b", Text.RegularExpressions.RegexOptions.IgnoreCase) Then
                db.Execute(src)
                Return
            End If
            RS = RowSet.Open(db, src, readOnly_:=Me.LockType = LockTypeEnum.adLockReadOnly AndAlso LockType = LockTypeEnum.adLockReadOnly)
            _fields = Nothing
            _open = True
        End Sub

        Private Shared Function IsGiven(o As Object) As Boolean
            Return o IsNot Nothing AndAlso Not TypeOf o Is Reflection.Missing AndAlso Not TypeOf o Is DBNull
        End Function

        Friend Function Rows() As RowSet
            If Not _open OrElse RS Is Nothing Then Throw New JetException(3704, "Operation is not allowed when the object is closed.")
            Return RS
        End Function

        Public Sub Close()
            If Not _open Then Throw New JetException(3704, "Operation is not allowed when the object is closed.")
            If RS IsNot Nothing AndAlso RS.EditMode <> 0 Then RS.CancelUpdate()
            _open = False
            RS = Nothing
            _fields = Nothing
        End Sub

        Public ReadOnly Property State As Integer
            Get
                Return If(_open, ObjectStateEnum.adStateOpen, ObjectStateEnum.adStateClosed)
            End Get
        End Property

        Public ReadOnly Property Fields As Fields
            Get
                If _fields Is Nothing OrElse (RS IsNot Nothing AndAlso _fields.Owner IsNot Me) Then _fields = New Fields(Me)
                Return _fields
            End Get
        End Property

        Friend Function PendingColumns() As RowSet
            If _pending Is Nothing Then _pending = New RowSet()
            Return _pending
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
                Dim r = Rows()
                r.FetchAll()
                Return r.Rows.Count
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
            Rows().MoveFirst()
        End Sub

        Public Sub MoveLast()
            Rows().MoveLast()
        End Sub

        Public Sub MoveNext()
            Rows().MoveNext()
        End Sub

        Public Sub MovePrevious()
            Rows().MovePrevious()
        End Sub

        Public Sub Move(NumRecords As Integer, Optional Start As Object = Nothing)
            Dim r = Rows()
            If IsGiven(Start) Then
                If TypeOf Start Is DataRow Then r.MoveTo(DirectCast(Start, DataRow)) Else If CInt(Start) = BookmarkEnum.adBookmarkFirst Then r.MoveFirst() Else If CInt(Start) = BookmarkEnum.adBookmarkLast Then r.MoveLast()
            End If
            r.Move(NumRecords)
        End Sub

        Public Sub AddNew(Optional FieldList As Object = Nothing, Optional Values As Object = Nothing)
            Dim r = Rows()
            r.AddNew()
            If IsGiven(FieldList) Then
                SetFields(FieldList, Values)
                r.Update()
            End If
        End Sub

        ''' <summary>ADO needs no Edit; a DAO-style call just leaves the record ready for changes.</summary>
        Public Sub Edit()
            Rows()
        End Sub

        Private Sub SetFields(FieldList As Object, Values As Object)
            If TypeOf FieldList Is Array AndAlso Not TypeOf FieldList Is String Then
                Dim f = DirectCast(FieldList, Array), v = DirectCast(Values, Array)
                For i = 0 To f.Length - 1
                    Fields(f.GetValue(i)).Value = v.GetValue(i)
                Next
            Else
                Fields(FieldList).Value = Values
            End If
        End Sub

        Public Sub Update(Optional Fields As Object = Nothing, Optional Values As Object = Nothing)
            Dim r = Rows()
            If IsGiven(Fields) Then SetFields(Fields, Values)
            r.Update()
        End Sub

        Public Sub UpdateBatch(Optional AffectRecords As AffectEnum = AffectEnum.adAffectAll)
            Rows().Update()
        End Sub

        Public Sub CancelUpdate()
            Rows().CancelUpdate()
        End Sub

        Public Sub CancelBatch(Optional AffectRecords As AffectEnum = AffectEnum.adAffectAll)
            Rows().CancelUpdate()
        End Sub

        Public Sub Delete(Optional AffectRecords As AffectEnum = AffectEnum.adAffectCurrent)
            Dim r = Rows()
            If AffectRecords = AffectEnum.adAffectCurrent Then
                r.Delete()
            Else
                r.MoveFirst()
                Do While r.Rows.Count > 0
                    r.Position = 0
                    r.Delete()
                Loop
            End If
        End Sub

        Public ReadOnly Property EditMode As EditModeEnum
            Get
                Select Case Rows().EditMode
                    Case 1 : Return EditModeEnum.adEditInProgress
                    Case 2 : Return EditModeEnum.adEditAdd
                End Select
                Return EditModeEnum.adEditNone
            End Get
        End Property

        ''' <summary>A criteria string, or adFilterNone (0) to show every row again.</summary>
        Public Property Filter As Object
            Get
                Return Rows().Filter
            End Get
            Set(value As Object)
                Dim r = Rows()
                If value Is Nothing OrElse TypeOf value Is FilterGroupEnum OrElse (Not TypeOf value Is String AndAlso IsNumeric(value)) Then
                    r.Filter = ""
                Else
                    r.Filter = CStr(value)
                End If
            End Set
        End Property

        Public Property Sort As String
            Get
                Return Rows().Sort
            End Get
            Set(value As String)
                Rows().Sort = value
            End Set
        End Property

        Public Sub Find(Criteria As String, Optional SkipRecords As Integer = 0, Optional SearchDirection As SearchDirectionEnum = SearchDirectionEnum.adSearchForward, Optional Start As Object = Nothing)
            Dim r = Rows()
            Dim from = r.Position
            If IsGiven(Start) AndAlso TypeOf Start Is DataRow Then from = r.Rows.IndexOf(DirectCast(Start, DataRow))
            Dim forward = SearchDirection <> SearchDirectionEnum.adSearchBackward
            from += If(forward, SkipRecords, -SkipRecords)
            Dim i = r.FindRow(Criteria, from, forward)
            If i >= 0 Then
                r.MoveTo(r.Rows(i))
            ElseIf forward Then
                r.Position = r.Rows.Count
            Else
                r.Position = -1
            End If
        End Sub

        Public Function Clone(Optional LockType As LockTypeEnum = LockTypeEnum.adLockUnspecified) As Recordset
            Dim c As New Recordset With {._con = _con, .Source = Source, .CursorType = CursorType, .LockType = Me.LockType}
            c.RS = Rows().Clone()
            c._open = True
            Return c
        End Function

        Public Sub Requery(Optional Options As Integer = -1)
            Rows().Reload()
        End Sub

        Public Sub Resync(Optional AffectRecords As AffectEnum = AffectEnum.adAffectAll, Optional ResyncValues As Integer = 2)
            Rows().Reload()
        End Sub

        Public Function Supports(CursorOptions As CursorOptionEnum) As Boolean
            Return True
        End Function

        ''' <summary>1-based position; -2 at BOF, -3 at EOF.</summary>
        Public Property AbsolutePosition As Integer
            Get
                Dim r = Rows()
                If r.BOF AndAlso r.Rows.Count > 0 Then Return -2
                If r.EOF Then Return -3
                Return r.Position + 1
            End Get
            Set(value As Integer)
                Dim r = Rows()
                r.MoveFirst()
                r.Move(value - 1)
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

        ''' <summary>The rows from the current one on as text (columns by tabs, rows by CR), leaving the cursor at EOF.</summary>
        Public Function GetString(Optional StringFormat As StringFormatEnum = StringFormatEnum.adClipString, Optional NumRows As Integer = -1, Optional ColumnDelimeter As String = vbTab, Optional RowDelimeter As String = vbCr, Optional NullExpr As String = "") As String
            Dim r = Rows()
            Dim sb As New StringBuilder
            Dim n = 0
            Do While Not r.EOF AndAlso (NumRows < 0 OrElse n < NumRows)
                For i = 0 To r.FieldCount - 1
                    If i > 0 Then sb.Append(ColumnDelimeter)
                    Dim v = r.GetValue(r.Column(i))
                    sb.Append(If(IsDBNull(v), NullExpr, CStr(v)))
                Next
                sb.Append(RowDelimeter)
                r.MoveNext()
                n += 1
            Loop
            Return sb.ToString()
        End Function

        Public Function GetRows(Optional Rows As Integer = -1, Optional Start As Object = Nothing, Optional Fields As Object = Nothing) As Object
            Dim r = Me.Rows()
            Dim list As New List(Of Object())
            Do While Not r.EOF AndAlso (Rows < 0 OrElse list.Count < Rows)
                list.Add(Enumerable.Range(0, r.FieldCount).Select(Function(i) r.GetValue(r.Column(i))).ToArray())
                r.MoveNext()
            Loop
            Dim a(r.FieldCount - 1, list.Count - 1) As Object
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

    Public Class Fields
        Implements IEnumerable
        Friend ReadOnly Owner As Recordset

        Friend Sub New(owner As Recordset)
            Me.Owner = owner
        End Sub

        Private Function Rows() As RowSet
            If Owner.RS Is Nothing Then Return Owner.PendingColumns()
            Return Owner.RS
        End Function

        Default Public Property Item(Index As Object) As Field
            Get
                Dim r = Rows()
                Return New Field(r, r.ResolveColumn(Index))
            End Get
            Set(value As Field)
                Item(Index).Value = value.Value
            End Set
        End Property

        Public ReadOnly Property Count As Integer
            Get
                Return Rows().FieldCount()
            End Get
        End Property

        ''' <summary>Adds a column to a recordset built in code (before Open).</summary>
        Public Sub Append(Name As String, Type As DataTypeEnum, Optional DefinedSize As Integer = 0, Optional Attrib As FieldAttributeEnum = FieldAttributeEnum.adFldUnspecified, Optional FieldValue As Object = Nothing)
            Dim c = Rows().Table.Columns.Add(Name, Field.NetType(Type))
            c.ExtendedProperties("adotype") = Type
            c.ExtendedProperties("size") = DefinedSize
        End Sub

        Public Sub Delete(Index As Object)
            Rows().Table.Columns.Remove(Rows().ResolveColumn(Index))
        End Sub

        Public Sub Refresh()
        End Sub

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Dim r = Rows()
            Return Enumerable.Range(0, r.FieldCount).Select(Function(i) New Field(r, r.Column(i))).GetEnumerator()
        End Function
    End Class

    Public Class Field
        Implements IConvertible, IValueHolder
        Private ReadOnly _rs As RowSet
        Private ReadOnly _col As DataColumn

        Friend Sub New(rs As RowSet, col As DataColumn)
            _rs = rs
            _col = col
        End Sub

        Public Property Value As Object
            Get
                Return _rs.GetValue(_col)
            End Get
            Set(value As Object)
                _rs.SetValue(_col, value)
            End Set
        End Property

        Public ReadOnly Property Name As String
            Get
                Return _col.ColumnName
            End Get
        End Property

        Public ReadOnly Property OriginalValue As Object
            Get
                Return Value
            End Get
        End Property

        Public ReadOnly Property UnderlyingValue As Object
            Get
                Return Value
            End Get
        End Property

        Public ReadOnly Property Type As DataTypeEnum
            Get
                If _col.ExtendedProperties.ContainsKey("adotype") Then Return CType(_col.ExtendedProperties("adotype"), DataTypeEnum)
                Return AdoType(_rs.DeclaredType(_col), _col.DataType)
            End Get
        End Property

        Public ReadOnly Property DefinedSize As Integer
            Get
                If _col.ExtendedProperties.ContainsKey("size") Then Return CInt(_col.ExtendedProperties("size"))
                Dim m = Text.RegularExpressions.Regex.Match(_rs.DeclaredType(_col), "\((\d+)")
                If m.Success Then Return CInt(m.Groups(1).Value)
                Select Case Type
                    Case DataTypeEnum.adVarWChar : Return 255
                    Case DataTypeEnum.adLongVarWChar : Return 536870910
                    Case DataTypeEnum.adInteger, DataTypeEnum.adSingle : Return 4
                    Case DataTypeEnum.adSmallInt : Return 2
                    Case DataTypeEnum.adUnsignedTinyInt, DataTypeEnum.adBoolean : Return 1
                End Select
                Return 8
            End Get
        End Property

        Public ReadOnly Property ActualSize As Integer
            Get
                Dim v = Value
                If IsDBNull(v) Then Return 0
                If TypeOf v Is String Then Return CStr(v).Length
                Return DefinedSize
            End Get
        End Property

        Public ReadOnly Property Attributes As Integer
            Get
                Return FieldAttributeEnum.adFldUpdatable Or FieldAttributeEnum.adFldIsNullable Or FieldAttributeEnum.adFldMayBeNull
            End Get
        End Property

        Public ReadOnly Property Precision As Byte
            Get
                Return If(Type = DataTypeEnum.adDouble, CByte(15), CByte(10))
            End Get
        End Property

        Public ReadOnly Property NumericScale As Byte
            Get
                Return 0
            End Get
        End Property

        Public ReadOnly Property Properties As New Properties

        ''' <summary>A piece of a long text or binary value.</summary>
        Public Function GetChunk(Length As Integer) As Object
            Dim v = Value
            If IsDBNull(v) Then Return v
            If TypeOf v Is Byte() Then
                Dim b = DirectCast(v, Byte())
                Return b.Take(Length).ToArray()
            End If
            Dim s = CStr(v)
            Return s.Substring(0, Math.Min(Length, s.Length))
        End Function

        Public Sub AppendChunk(Data As Object)
            Dim v = Value
            If TypeOf Data Is Byte() Then
                Value = If(TypeOf v Is Byte(), DirectCast(v, Byte()).Concat(DirectCast(Data, Byte())).ToArray(), Data)
            Else
                Value = If(IsDBNull(v), "", CStr(v)) & CStr(Data)
            End If
        End Sub

        Friend Shared Function AdoType(decl As String, t As Type) As DataTypeEnum
            Dim u = If(decl, "").ToUpperInvariant()
            If u <> "" Then
                If u.Contains("MEMO") OrElse u.Contains("LONGTEXT") OrElse u.Contains("LONGCHAR") OrElse u = "NOTE" Then Return DataTypeEnum.adLongVarWChar
                If Engine.IsTextType(u) Then Return DataTypeEnum.adVarWChar
                If u.Contains("BOOL") OrElse u.Contains("YESNO") OrElse u = "BIT" OrElse u = "LOGICAL" Then Return DataTypeEnum.adBoolean
                If u.Contains("DATE") OrElse u.Contains("TIME") Then Return DataTypeEnum.adDate
                If u.Contains("SMALLINT") OrElse u = "SHORT" OrElse u = "INTEGER2" Then Return DataTypeEnum.adSmallInt
                If u.Contains("TINYINT") OrElse u = "BYTE" Then Return DataTypeEnum.adUnsignedTinyInt
                If u.Contains("BIGINT") Then Return DataTypeEnum.adBigInt
                If u.Contains("INT") OrElse u = "LONG" OrElse u.Contains("COUNTER") OrElse u.Contains("AUTOINCREMENT") Then Return DataTypeEnum.adInteger
                If u.Contains("CURRENCY") OrElse u.Contains("MONEY") Then Return DataTypeEnum.adCurrency
                If u.Contains("DECIMAL") OrElse u.Contains("NUMERIC") Then Return DataTypeEnum.adNumeric
                If u.Contains("SINGLE") OrElse u = "FLOAT4" OrElse u = "REAL4" Then Return DataTypeEnum.adSingle
                If u.Contains("DOUB") OrElse u.Contains("FLOA") OrElse u.Contains("REAL") OrElse u = "NUMBER" Then Return DataTypeEnum.adDouble
                If u.Contains("BLOB") OrElse u.Contains("BINARY") OrElse u.Contains("OLE") OrElse u.Contains("IMAGE") Then Return DataTypeEnum.adLongVarBinary
            End If
            If t Is GetType(String) Then Return DataTypeEnum.adVarWChar
            If t Is GetType(Integer) Then Return DataTypeEnum.adInteger
            If t Is GetType(Long) Then Return DataTypeEnum.adBigInt
            If t Is GetType(Short) Then Return DataTypeEnum.adSmallInt
            If t Is GetType(Byte) Then Return DataTypeEnum.adUnsignedTinyInt
            If t Is GetType(Double) Then Return DataTypeEnum.adDouble
            If t Is GetType(Single) Then Return DataTypeEnum.adSingle
            If t Is GetType(Decimal) Then Return DataTypeEnum.adCurrency
            If t Is GetType(DateTime) Then Return DataTypeEnum.adDate
            If t Is GetType(Boolean) Then Return DataTypeEnum.adBoolean
            If t Is GetType(Byte()) Then Return DataTypeEnum.adLongVarBinary
            Return DataTypeEnum.adVariant
        End Function

        Friend Shared Function NetType(t As DataTypeEnum) As Type
            Select Case t
                Case DataTypeEnum.adBSTR, DataTypeEnum.adChar, DataTypeEnum.adVarChar, DataTypeEnum.adLongVarChar, DataTypeEnum.adWChar, DataTypeEnum.adVarWChar, DataTypeEnum.adLongVarWChar
                    Return GetType(String)
                Case DataTypeEnum.adInteger, DataTypeEnum.adUnsignedInt : Return GetType(Integer)
                Case DataTypeEnum.adSmallInt, DataTypeEnum.adUnsignedSmallInt : Return GetType(Short)
                Case DataTypeEnum.adTinyInt, DataTypeEnum.adUnsignedTinyInt : Return GetType(Byte)
                Case DataTypeEnum.adBigInt, DataTypeEnum.adUnsignedBigInt : Return GetType(Long)
                Case DataTypeEnum.adSingle : Return GetType(Single)
                Case DataTypeEnum.adDouble : Return GetType(Double)
                Case DataTypeEnum.adCurrency, DataTypeEnum.adDecimal, DataTypeEnum.adNumeric : Return GetType(Decimal)
                Case DataTypeEnum.adDate, DataTypeEnum.adDBDate, DataTypeEnum.adDBTime, DataTypeEnum.adDBTimeStamp : Return GetType(DateTime)
                Case DataTypeEnum.adBoolean : Return GetType(Boolean)
                Case DataTypeEnum.adBinary, DataTypeEnum.adVarBinary, DataTypeEnum.adLongVarBinary : Return GetType(Byte())
            End Select
            Return GetType(Object)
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
