Imports System.Data.OleDb

''' <summary>
''' The small masters that are edited as one grid (HSN, transport, sale plan, scheme, job status,
''' property, target) are saved by replacing their rows: the rows that match Where are deleted
''' and the grid's rows are inserted again, in one transaction.
''' </summary>
Module pmsModGridMaster
    ''' <summary>Loads a master for editing in grid g; Heads names the columns in order.</summary>
    Public Function pmsLoadGridMaster(ByVal g As DataGridView, ByVal Sql As String, ByVal Heads As String, ParamArray ByVal Values() As Object) As DataTable
        Dim dt As DataTable = pmsFillParamTable(Sql, Values)
        For Each c As DataColumn In dt.Columns
            c.ReadOnly = False
            c.AllowDBNull = True
        Next
        g.DataSource = dt
        Dim h() As String = Split(Heads, ",")
        For i As Integer = 0 To Math.Min(h.Length, g.Columns.Count) - 1
            g.Columns(i).HeaderText = h(i)
        Next
        Return dt
    End Function

    ''' <summary>Rows of Sql on the company file, its ? parameters taken from Values in order.</summary>
    Public Function pmsFillParamTable(ByVal Sql As String, ParamArray ByVal Values() As Object) As DataTable
        Dim dt As New DataTable
        Using Cn As New OleDbConnection(ADOStrcnn)
            Cn.Open()
            Dim Cmd As New OleDbCommand(Sql, Cn)
            For Each v In Values
                Cmd.Parameters.AddWithValue("?", v)
            Next
            Using Rd As OleDbDataReader = Cmd.ExecuteReader()
                dt.Load(Rd)
            End Using
        End Using
        Return dt
    End Function

    Public Sub pmsSaveGridMaster(ByVal dt As DataTable, ByVal TableName As String, Optional ByVal ConStr As String = "", Optional ByVal Where As String = "", Optional ByVal WhereValues() As Object = Nothing)
        If ConStr = "" Then ConStr = ADOStrcnn
        ' A row still being typed in the grid joins the table only when its edit ends (the grid's blank new row stays out).
        For Each v As DataRowView In dt.DefaultView.Cast(Of DataRowView)().ToList()
            If v.IsNew Then
                If dt.Columns.Cast(Of DataColumn)().Any(Function(c) IsDBNull(c.DefaultValue) AndAlso Not IsDBNull(v(c.ColumnName))) Then v.EndEdit()
            ElseIf v.IsEdit Then
                v.EndEdit()
            End If
        Next
        Dim Cols As New List(Of String)
        For Each c As DataColumn In dt.Columns
            Cols.Add("[" & c.ColumnName & "]")
        Next
        Using Cn As New OleDbConnection(ConStr)
            Cn.Open()
            Dim Tr As OleDbTransaction = Cn.BeginTransaction()
            Try
                Dim Del As New OleDbCommand("DELETE FROM [" & TableName & "]" & IIf(Where = "", "", " WHERE " & Where), Cn, Tr)
                If WhereValues IsNot Nothing Then
                    For Each v In WhereValues
                        Del.Parameters.AddWithValue("?", v)
                    Next
                End If
                Del.ExecuteNonQuery()
                Dim Ins As String = "INSERT INTO [" & TableName & "] (" & String.Join(",", Cols) & ") VALUES (" & String.Join(",", Enumerable.Repeat("?", Cols.Count)) & ")"
                For Each r As DataRow In dt.Rows
                    If r.RowState = DataRowState.Deleted Then Continue For
                    Dim Cmd As New OleDbCommand(Ins, Cn, Tr)
                    For Each c As DataColumn In dt.Columns
                        Cmd.Parameters.AddWithValue("?", r(c))
                    Next
                    Cmd.ExecuteNonQuery()
                Next
                Tr.Commit()
                dt.AcceptChanges()
            Catch
                Tr.Rollback()
                Throw
            End Try
        End Using
    End Sub
End Module
