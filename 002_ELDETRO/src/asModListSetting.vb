Imports System.Data.OleDb

''' <summary>
''' The pick-list browsers read their columns from parameter2.fieldvalue3 as parts split by
''' "|PMS|": 0 fields, 1 headings, 2 widths, 3 alignments, then parts of each browser's own
''' (order, cursor column, font, filter). The setting windows edit parts 0-3 in a grid (a field
''' shows when ticked, in grid order) and keep the later parts.
''' </summary>
Module asModListSetting
    Public Const asSpecSep As String = "|PMS|"

    ''' <summary>
    ''' Fills g with the setting saved under FieldName (or DefaultSpec when none is saved), followed
    ''' by the unticked fields of AllFields ("field=heading" items split by "~"). Returns all parts.
    ''' </summary>
    Public Function asLoadListSetting(ByVal g As DataGridView, ByVal FieldName As String, ByVal DefaultSpec As String, ByVal AllFields As String) As String()
        Dim dt As DataTable = pmsFillParamTable("Select fieldvalue3 From parameter2 Where FieldName1 = ?", FieldName)
        Dim Spec As String = DefaultSpec
        If dt.Rows.Count > 0 AndAlso (dt.Rows(0)(0) & "") <> "" Then Spec = dt.Rows(0)(0) & ""
        Dim p() As String = Split(Spec, asSpecSep)
        ReDim Preserve p(Math.Max(UBound(p), 3))
        Dim tb As New DataTable
        tb.Columns.Add("Show", GetType(Boolean)) : tb.Columns.Add("Field") : tb.Columns.Add("Heading")
        tb.Columns.Add("Width", GetType(Double)) : tb.Columns.Add("Align", GetType(Integer))
        Dim f() As String = Split(p(0), ","), hd() As String = Split(p(1), ","), wd() As String = Split(p(2), ","), al() As String = Split(p(3), ",")
        Dim Shown As New List(Of String)
        For i As Integer = 0 To UBound(f)
            If f(i).Trim = "" Then Continue For
            tb.Rows.Add(True, f(i).Trim, Item(hd, i), Val(Item(wd, i)), Val(Item(al, i)))
            Shown.Add(f(i).Trim.ToUpper)
        Next
        For Each it As String In Split(AllFields, "~")
            Dim kv() As String = Split(it, "=")
            If Not Shown.Contains(kv(0).Trim.ToUpper) Then tb.Rows.Add(False, kv(0), kv(1), 10, 1)
        Next
        g.DataSource = tb
        g.Columns("Field").ReadOnly = True
        g.Columns("Field").Width = 220
        g.Columns("Heading").Width = 120
        Return p
    End Function

    Private Function Item(ByVal a() As String, ByVal i As Integer) As String
        Return If(i <= UBound(a), a(i), "")
    End Function

    ''' <summary>Writes the ticked fields of g as parts 0-3, with Parts(4..) after them.</summary>
    Public Sub asSaveListSetting(ByVal g As DataGridView, ByVal FieldName As String, ByVal Parts() As String)
        g.EndEdit()
        Dim f As New List(Of String), hd As New List(Of String), wd As New List(Of String), al As New List(Of String)
        For Each r As DataRow In CType(g.DataSource, DataTable).Rows
            If r("Show") IsNot DBNull.Value AndAlso r("Show") Then
                f.Add(r("Field")) : hd.Add(Replace(r("Heading") & "", ",", " ")) : wd.Add(Val(r("Width") & "")) : al.Add(Val(r("Align") & ""))
            End If
        Next
        Parts(0) = String.Join(",", f) : Parts(1) = String.Join(",", hd) : Parts(2) = String.Join(",", wd) : Parts(3) = String.Join(",", al)
        Dim Spec As String = String.Join(asSpecSep, Parts)
        Using Cn As New OleDbConnection(ADOStrcnn)
            Cn.Open()
            Dim Cmd As New OleDbCommand("Update parameter2 Set fieldvalue3 = ? Where FieldName1 = ?", Cn)
            Cmd.Parameters.AddWithValue("?", Spec) : Cmd.Parameters.AddWithValue("?", FieldName)
            If Cmd.ExecuteNonQuery() = 0 Then
                Cmd = New OleDbCommand("Insert Into parameter2 (FieldName1, fieldvalue3) Values (?, ?)", Cn)
                Cmd.Parameters.AddWithValue("?", FieldName) : Cmd.Parameters.AddWithValue("?", Spec)
                Cmd.ExecuteNonQuery()
            End If
        End Using
        GetParameter2DataTable("FieldName1='" & FieldName & "'", True)
    End Sub
End Module
