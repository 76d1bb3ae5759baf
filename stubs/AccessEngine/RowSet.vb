' Stand-in for the Access database engine (Jet/ACE): the cursor behind ADODB and DAO recordsets.
' Rows are loaded into memory; a single-table recordset carries each row's SQLite rowid, and
' AddNew/Edit/Update/Delete write back to that table by rowid.
Imports System.Globalization
Imports Microsoft.VisualBasic.CompilerServices
Imports System.Text.RegularExpressions

Namespace AccessEngine

    Public Class RowSet
        Public Const RowIdColumn As String = "__rowid"

        Public Property Db As JetDatabase
        Public Property Table As DataTable
        Public Property Rows As List(Of DataRow)
        Public Property Position As Integer
        ''' <summary>The table written back to; Nothing for a read-only or joined result.</summary>
        Public Property TableName As String
        Public Property IsReadOnly As Boolean
        Public Property Sql As String
        Public Property Params As IList(Of Object)
        ''' <summary>Loads more rows at the end (DAO table cursors); returns True when it added any.</summary>
        Public Property Fetcher As Func(Of RowSet, Boolean)
        Public Property EditMode As Integer          ' 0 none, 1 edit, 2 add
        Public Property LastModified As DataRow
        Private _filter As String = ""
        Private _sort As String = ""
        Private _newRow As DataRow
        Private _orig As Object()
        Private ReadOnly _changed As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase)
        Private _hole As Boolean
        Private _tableColumns As HashSet(Of String)

        Private Shared ReadOnly SingleTable As New Regex("^\s*SELECT(\s+|(?=\*))(?!DISTINCT\b)(?<list>.*?)\s+FROM\s+(?<t>\[[^\]]+\]|""[^""]+""|[\w$]+)(\s+(AS\s+)?(?<a>(?!WHERE\b|ORDER\b|LIMIT\b|GROUP\b)[\w$]+))?\s*($|(?<rest>(WHERE|ORDER\s+BY|LIMIT)\b.*))$", RegexOptions.IgnoreCase Or RegexOptions.Singleline)

        Public Sub New()
            Table = New DataTable With {.CaseSensitive = False, .Locale = CultureInfo.InvariantCulture}
            Rows = New List(Of DataRow)
        End Sub

        ''' <summary>Runs a Jet SELECT (or opens a table by name) and loads its rows.</summary>
        Public Shared Function Open(db As JetDatabase, source As String, Optional params As IList(Of Object) = Nothing, Optional dao As Boolean = False, Optional readOnly_ As Boolean = False) As RowSet
            Dim rs As New RowSet With {.Db = db, .Params = params, .IsReadOnly = readOnly_}
            Dim src = source.Trim()
            If Not Regex.IsMatch(src, "^\s*(\(\s*)*(SELECT|TRANSFORM|PARAMETERS|WITH|PRAGMA)\b", RegexOptions.IgnoreCase) AndAlso Not Regex.IsMatch(src, "^\s*(INSERT|UPDATE|DELETE|CREATE|ALTER|DROP)\b", RegexOptions.IgnoreCase) Then
                src = "SELECT * FROM " & If(src.StartsWith("["), src, "[" & src & "]")
            End If
            Dim sql = db.Translate(src, dao)
            Dim m = SingleTable.Match(sql)
            If m.Success AndAlso Not Regex.IsMatch(m.Groups("rest").Value, "\b(GROUP\s+BY|UNION|HAVING)\b", RegexOptions.IgnoreCase) AndAlso Not Regex.IsMatch(m.Groups("list").Value, "\b(sum|count|max|min|avg|jfirst|jlast)\s*\(|\b(SELECT|FROM)\b", RegexOptions.IgnoreCase) Then
                Dim t = Engine.Unbracket(m.Groups("t").Value.Trim(""""c))
                If Not db.IsView(t) AndAlso db.TableExists(t) Then
                    Dim q = If(m.Groups("a").Success, m.Groups("a").Value, Engine.Quote(t))
                    rs.TableName = t
                    sql = Regex.Replace(sql, "^\s*SELECT(\s+|(?=\*))", "SELECT " & q & ".rowid AS " & RowIdColumn & ", ", RegexOptions.IgnoreCase)
                End If
            End If
            rs.Sql = sql
            rs.Reload()
            Return rs
        End Function

        ''' <summary>Runs the query again (ADO Requery / DAO Requery).</summary>
        Public Sub Reload()
            If Db Is Nothing OrElse Sql Is Nothing Then Return
            Table = Db.Query(Sql, Params, translated:=True)
            ApplyView()
        End Sub

        Public ReadOnly Property Updatable As Boolean
            Get
                Return Not IsReadOnly AndAlso (Db Is Nothing OrElse (TableName IsNot Nothing AndAlso Table.Columns.Contains(RowIdColumn)))
            End Get
        End Property

        ' ---------------- fields ----------------
        Public Function FieldCount() As Integer
            Return Table.Columns.Count - If(Table.Columns.Contains(RowIdColumn), 1, 0)
        End Function

        Public Function Column(index As Integer) As DataColumn
            Dim k = 0
            For Each c As DataColumn In Table.Columns
                If c.ColumnName = RowIdColumn Then Continue For
                If k = index Then Return c
                k += 1
            Next
            Throw New JetException(3265, "Item not found in this collection.")
        End Function

        Public Function ColumnIndex(name As String) As Integer
            Dim k = 0
            For Each c As DataColumn In Table.Columns
                If c.ColumnName = RowIdColumn Then Continue For
                If String.Equals(c.ColumnName, name, StringComparison.OrdinalIgnoreCase) Then Return k
                k += 1
            Next
            ' a qualified name (t.col) as Access returns it for joins
            Dim dot = name.LastIndexOf("."c)
            If dot > 0 Then Return ColumnIndex(Engine.Unbracket(name.Substring(dot + 1)))
            Return -1
        End Function

        Public Function ResolveColumn(index As Object) As DataColumn
            If TypeOf index Is IValueHolder Then index = DirectCast(index, IValueHolder).HeldValue()
            If TypeOf index Is String Then
                Dim i = ColumnIndex(Engine.Unbracket(CStr(index)))
                If i < 0 Then Throw New JetException(3265, "Item '" & CStr(index) & "' not found in this collection.")
                Return Column(i)
            End If
            Return Column(CInt(index))
        End Function

        Public Function DeclaredType(c As DataColumn) As String
            Return If(TryCast(c.ExtendedProperties("decl"), String), "")
        End Function

        Public Function CurrentRow() As DataRow
            If EditMode = 2 Then Return _newRow
            If _hole OrElse Position < 0 OrElse Position >= Rows.Count Then Throw New JetException(3021, "Either BOF or EOF is True, or the current record has been deleted. Requested operation requires a current record.")
            Return Rows(Position)
        End Function

        Public Function GetValue(c As DataColumn) As Object
            Return CurrentRow()(c)
        End Function

        Public Sub SetValue(c As DataColumn, value As Object)
            If TypeOf value Is IValueHolder Then value = DirectCast(value, IValueHolder).HeldValue()
            If EditMode = 0 Then BeginEdit()
            Dim row = CurrentRow()
            row(c) = ConvertFor(c, value)
            _changed.Add(c.ColumnName)
        End Sub

        Private Shared Function ConvertFor(c As DataColumn, value As Object) As Object
            If value Is Nothing OrElse TypeOf value Is DBNull Then Return DBNull.Value
            Dim t = c.DataType
            If t Is GetType(Object) OrElse t.IsInstanceOfType(value) Then Return value
            Try
                If t Is GetType(DateTime) AndAlso TypeOf value Is String Then
                    Dim d = JetFunctions.ToDate(value)
                    Dim parsed As DateTime
                    If DateTime.TryParse(CStr(value), CultureInfo.CurrentCulture, DateTimeStyles.None, parsed) Then Return parsed
                    If d.HasValue Then Return d.Value
                End If
                If t Is GetType(Boolean) Then Return Conversions.ToBoolean(value)
                If t Is GetType(String) Then Return Conversions.ToString(value)
                If t Is GetType(Integer) AndAlso TypeOf value Is Double Then Return CInt(value)
                If Engine.IsNumericType(t) AndAlso TypeOf value Is String Then Return Convert.ChangeType(Conversions.ToDouble(value), t, CultureInfo.InvariantCulture)
                Return Convert.ChangeType(value, t, CultureInfo.InvariantCulture)
            Catch ex As Exception When TypeOf ex Is InvalidCastException OrElse TypeOf ex Is FormatException OrElse TypeOf ex Is OverflowException
                Throw New JetException(3421, "Data type conversion error. (" & c.ColumnName & ")", ex)
            End Try
        End Function

        ' ---------------- navigation ----------------
        Public ReadOnly Property EOF As Boolean
            Get
                If Position >= Rows.Count AndAlso Not _hole Then FetchMore()
                Return Rows.Count = 0 OrElse Position >= Rows.Count
            End Get
        End Property

        Public ReadOnly Property BOF As Boolean
            Get
                Return Rows.Count = 0 OrElse Position < 0
            End Get
        End Property

        Private Function FetchMore() As Boolean
            If Fetcher Is Nothing Then Return False
            Return Fetcher(Me)
        End Function

        Public Sub FetchAll()
            If Fetcher Is Nothing Then Return
            Do While Fetcher(Me)
            Loop
        End Sub

        Public Sub MoveFirst()
            EndEditImplicit()
            _hole = False
            Position = 0
            If Rows.Count = 0 Then FetchMore()
        End Sub

        Public Sub MoveLast()
            EndEditImplicit()
            FetchAll()
            _hole = False
            Position = Rows.Count - 1
            If Rows.Count = 0 Then Position = 0
        End Sub

        Public Sub MoveNext()
            EndEditImplicit()
            If _hole Then
                _hole = False
            Else
                If Position >= Rows.Count AndAlso Not FetchMore() Then Throw New JetException(3021, "Either BOF or EOF is True, or the current record has been deleted. Requested operation requires a current record.")
                Position += 1
            End If
            If Position >= Rows.Count Then FetchMore()
        End Sub

        Public Sub MovePrevious()
            EndEditImplicit()
            _hole = False
            If Position < 0 Then Throw New JetException(3021, "Either BOF or EOF is True, or the current record has been deleted. Requested operation requires a current record.")
            Position -= 1
        End Sub

        Public Sub Move(n As Integer)
            EndEditImplicit()
            _hole = False
            Position = Math.Max(-1, Position + n)
            Do While Position >= Rows.Count AndAlso FetchMore()
            Loop
            If Position > Rows.Count Then Position = Rows.Count
        End Sub

        Public Sub MoveTo(row As DataRow)
            Dim i = Rows.IndexOf(row)
            If i < 0 Then Throw New JetException(3159, "Not a valid bookmark.")
            _hole = False
            Position = i
        End Sub

        ''' <summary>ADO leaves a pending edit when the cursor moves: it is saved first.</summary>
        Public Property SaveOnMove As Boolean = True

        Private Sub EndEditImplicit()
            If EditMode <> 0 Then
                If SaveOnMove Then Update() Else CancelUpdate()
            End If
        End Sub

        ' ---------------- filter / sort / find ----------------
        Public Property Filter As String
            Get
                Return _filter
            End Get
            Set(value As String)
                _filter = If(value, "")
                ApplyView()
            End Set
        End Property

        Public Property Sort As String
            Get
                Return _sort
            End Get
            Set(value As String)
                _sort = If(value, "")
                ApplyView()
            End Set
        End Property

        ''' <summary>Jet criteria (#m/d/y# dates, * ? wildcards) as a DataTable expression.</summary>
        Public Shared Function Criteria(expr As String) As String
            If String.IsNullOrWhiteSpace(expr) Then Return ""
            Dim s = Regex.Replace(expr, "(?i)\bTrue\b", "True")
            s = Regex.Replace(s, "(?i)(\blike\s+'[^']*)\?", "$1_")
            s = Regex.Replace(s, "(?i)\blike\s+'([^']*)'", Function(m) "LIKE '" & m.Groups(1).Value.Replace("%", "*") & "'")
            s = Regex.Replace(s, "(?i)\b(jleft|left)\s*\(", "SUBSTRING(")
            Return s
        End Function

        Public Sub ApplyView()
            If _filter = "" AndAlso _sort = "" Then
                Rows = Table.Rows.Cast(Of DataRow)().ToList()
            Else
                Dim sorted = Table.Select(Criteria(_filter), _sort)
                Rows = sorted.ToList()
            End If
            Position = 0
            _hole = False
            EditMode = 0
        End Sub

        ''' <summary>The index of the first row at or after start (or before, going back) that meets the criteria; -1 if none.</summary>
        Public Function FindRow(criteria As String, start As Integer, forward As Boolean) As Integer
            FetchAll()
            Dim hits = New HashSet(Of DataRow)(Table.Select(RowSet.Criteria(criteria)))
            If forward Then
                For i = Math.Max(0, start) To Rows.Count - 1
                    If hits.Contains(Rows(i)) Then Return i
                Next
            Else
                For i = Math.Min(Rows.Count - 1, start) To 0 Step -1
                    If hits.Contains(Rows(i)) Then Return i
                Next
            End If
            Return -1
        End Function

        ' ---------------- editing ----------------
        Public Sub BeginEdit()
            If Not Updatable Then Throw New JetException(3027, "Cannot update. Database or object is read-only.")
            Dim r = CurrentRow()
            _orig = r.ItemArray
            _changed.Clear()
            EditMode = 1
        End Sub

        Public Sub AddNew()
            If Not Updatable Then Throw New JetException(3027, "Cannot update. Database or object is read-only.")
            If EditMode <> 0 Then EndEditImplicit()
            _newRow = Table.NewRow()
            _changed.Clear()
            ' the table's own defaults, as Access shows them before the record is saved
            If Db IsNot Nothing AndAlso TableName IsNot Nothing Then
                For Each ci In Db.Columns(TableName)
                    If ci.DefaultValue Is Nothing Then Continue For
                    Dim i = ColumnIndex(ci.Name)
                    If i < 0 Then Continue For
                    Try
                        Dim v = Db.Scalar("SELECT " & ci.DefaultValue)
                        _newRow(Column(i)) = ConvertFor(Column(i), v)
                    Catch
                    End Try
                Next
            End If
            EditMode = 2
        End Sub

        Public Sub CancelUpdate()
            If EditMode = 1 AndAlso _orig IsNot Nothing AndAlso Position >= 0 AndAlso Position < Rows.Count Then Rows(Position).ItemArray = _orig
            _newRow = Nothing
            _orig = Nothing
            _changed.Clear()
            EditMode = 0
        End Sub

        Private Function TableColumns() As HashSet(Of String)
            If _tableColumns Is Nothing Then
                _tableColumns = New HashSet(Of String)(Db.Columns(TableName).Select(Function(c) c.Name), StringComparer.OrdinalIgnoreCase)
            End If
            Return _tableColumns
        End Function

        ''' <summary>Saves the pending AddNew/Edit. stayOnNew: the added row becomes current (ADO), else the cursor stays (DAO).</summary>
        Public Sub Update(Optional stayOnNew As Boolean = True)
            If EditMode = 0 Then Return
            If EditMode = 2 Then
                Dim row = _newRow
                If Db IsNot Nothing Then
                    Dim cols = _changed.Where(Function(c) TableColumns().Contains(c)).ToList()
                    Dim vals = cols.Select(Function(c) row(Table.Columns(c))).ToList()
                    Dim sql = If(cols.Count = 0, "INSERT INTO " & Engine.Quote(TableName) & " DEFAULT VALUES",
                                 "INSERT INTO " & Engine.Quote(TableName) & " (" & String.Join(", ", cols.Select(Function(c) Engine.Quote(c))) & ") VALUES (" & String.Join(", ", cols.Select(Function(c) "?")) & ")")
                    Db.RawExecute(sql, vals.ToArray())
                    Dim id = Db.LastInsertRowId()
                    RefreshRow(row, id)
                End If
                Table.Rows.Add(row)
                row.AcceptChanges()
                Rows.Add(row)
                LastModified = row
                _newRow = Nothing
                EditMode = 0
                _hole = False
                If stayOnNew Then Position = Rows.Count - 1
            Else
                Dim row = Rows(Position)
                If Db IsNot Nothing AndAlso _changed.Count > 0 Then
                    Dim cols = _changed.Where(Function(c) TableColumns().Contains(c)).ToList()
                    If cols.Count > 0 Then
                        Dim vals = cols.Select(Function(c) row(Table.Columns(c))).ToList()
                        vals.Add(row(RowIdColumn))
                        Db.RawExecute("UPDATE " & Engine.Quote(TableName) & " SET " & String.Join(", ", cols.Select(Function(c) Engine.Quote(c) & " = ?")) & " WHERE rowid = ?", vals.ToArray())
                    End If
                End If
                row.AcceptChanges()
                LastModified = row
                EditMode = 0
                _orig = Nothing
            End If
            _changed.Clear()
        End Sub

        ''' <summary>Reads a saved row back (defaults, autonumbers) by rowid.</summary>
        Private Sub RefreshRow(row As DataRow, id As Long)
            Dim own = New List(Of DataColumn)
            For Each c As DataColumn In Table.Columns
                If c.ColumnName <> RowIdColumn AndAlso TableColumns().Contains(c.ColumnName) Then own.Add(c)
            Next
            If own.Count > 0 Then
                Dim dt = Db.Query("SELECT " & String.Join(", ", own.Select(Function(c) Engine.Quote(c.ColumnName))) & " FROM " & Engine.Quote(TableName) & " WHERE rowid = ?", New Object() {id}, translated:=True)
                If dt.Rows.Count > 0 Then
                    For i = 0 To own.Count - 1
                        Try
                            row(own(i)) = ConvertFor(own(i), dt.Rows(0)(i))
                        Catch
                        End Try
                    Next
                End If
            End If
            If Table.Columns.Contains(RowIdColumn) Then row(RowIdColumn) = ConvertFor(Table.Columns(RowIdColumn), id)
        End Sub

        Public Sub Delete()
            If EditMode = 2 Then CancelUpdate() : Return
            If Not Updatable Then Throw New JetException(3027, "Cannot update. Database or object is read-only.")
            Dim row = CurrentRow()
            If Db IsNot Nothing Then Db.RawExecute("DELETE FROM " & Engine.Quote(TableName) & " WHERE rowid = ?", row(RowIdColumn))
            Rows.RemoveAt(Position)
            Table.Rows.Remove(row)
            EditMode = 0
            _hole = True
        End Sub

        ''' <summary>Adds rows loaded later (a further page of a table cursor) at the end.</summary>
        Public Sub AppendRows(src As DataTable)
            For Each sr As DataRow In src.Rows
                Dim row = Table.NewRow()
                For Each c As DataColumn In Table.Columns
                    If Not src.Columns.Contains(c.ColumnName) Then Continue For
                    Dim v = sr(c.ColumnName)
                    row(c) = If(v Is DBNull.Value OrElse c.DataType Is GetType(Object) OrElse c.DataType.IsInstanceOfType(v), v, If(Engine.ChangeType(v, c.DataType), DBNull.Value))
                Next
                Table.Rows.Add(row)
                row.AcceptChanges()
                Rows.Add(row)
            Next
        End Sub

        ''' <summary>A second cursor over the same rows (ADO Clone, DAO Clone).</summary>
        Public Function Clone() As RowSet
            Dim r As New RowSet With {.Db = Db, .Table = Table, .TableName = TableName, .IsReadOnly = IsReadOnly, .Sql = Sql, .Params = Params, .Fetcher = Fetcher}
            r._filter = _filter
            r._sort = _sort
            r.Rows = New List(Of DataRow)(Rows)
            r.Position = 0
            Return r
        End Function
    End Class

End Namespace
