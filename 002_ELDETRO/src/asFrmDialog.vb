Option Strict Off
Option Explicit On

''' <summary>
''' Grid pick-list of pmsDialog.asShowDialog*: the caller binds a table to dg and sets the title,
''' the return columns (lblReturnColumnIndex, e.g. "0,1,2") and the search column
''' (lblSelectedCell). Typing filters the rows on the search column (lblSearch shows the text;
''' lblAllowSearch "0" turns this off). Enter or a double click returns the current row's
''' return columns joined with "::" in lblReturnText; when the first column is a tick column
''' and rows are ticked (Space), the ticked rows are returned, joined with "|PMS|". Escape
''' returns "".
''' </summary>
Public Class asFrmDialog

    ''' <summary>Second table for searching code and text together (lblAllowSearch "2").</summary>
    Public ds1 As New DataSet

    Private Function ReturnColumns() As Integer()
        Dim cols As New List(Of Integer)
        For Each part As String In lblReturnColumnIndex.Text.Split(","c)
            If part.Trim() <> "" AndAlso Val(part) < dg.Columns.Count Then cols.Add(CInt(Val(part)))
        Next
        If cols.Count = 0 AndAlso dg.Columns.Count > 0 Then cols.Add(0)
        Return cols.ToArray()
    End Function

    Private Function RowText(ByVal row As DataGridViewRow) As String
        Dim parts As New List(Of String)
        For Each c As Integer In ReturnColumns()
            parts.Add(Convert.ToString(row.Cells(c).Value))
        Next
        Return String.Join("::", parts.ToArray())
    End Function

    Private Function HasTickColumn() As Boolean
        Return dg.Columns.Count > 0 AndAlso dg.Columns(0).ValueType Is GetType(Boolean)
    End Function

    Friend Sub ReturnSelection()
        Dim picked As New List(Of String)
        If HasTickColumn() Then
            For Each row As DataGridViewRow In dg.Rows
                If TypeOf row.Cells(0).Value Is Boolean AndAlso CBool(row.Cells(0).Value) Then picked.Add(RowText(row))
            Next
        End If
        If picked.Count = 0 AndAlso dg.CurrentRow IsNot Nothing Then picked.Add(RowText(dg.CurrentRow))
        lblReturnText.Text = String.Join("|PMS|", picked.ToArray())
        Me.DialogResult = DialogResult.OK
        Me.Hide()
    End Sub

    Private Sub CancelSelection()
        lblReturnText.Text = ""
        Me.DialogResult = DialogResult.Cancel
        Me.Hide()
    End Sub

    Protected Overrides Function ProcessCmdKey(ByRef msg As Message, ByVal keyData As Keys) As Boolean
        Select Case keyData
            Case Keys.Return
                ReturnSelection()
                Return True
            Case Keys.Escape
                CancelSelection()
                Return True
            Case Keys.Back
                If lblSearch.Text <> "" Then
                    lblSearch.Text = lblSearch.Text.Substring(0, lblSearch.Text.Length - 1)
                    ApplySearch()
                End If
                Return True
        End Select
        Return MyBase.ProcessCmdKey(msg, keyData)
    End Function

    Private Sub asFrmDialog_VisibleChanged(ByVal sender As Object, ByVal e As EventArgs) Handles Me.VisibleChanged
        ' Runs each time the form is shown; a hidden form can be shown again.
        If Not Me.Visible Then Exit Sub
        lblReturnText.Text = ""
        dg.Focus()
    End Sub

    Private Sub dg_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles dg.KeyPress
        If e.KeyChar = " "c AndAlso HasTickColumn() AndAlso dg.CurrentRow IsNot Nothing Then
            e.Handled = True
            Dim cell = dg.CurrentRow.Cells(0)
            cell.Value = Not (TypeOf cell.Value Is Boolean AndAlso CBool(cell.Value))
            Exit Sub
        End If
        If Char.IsControl(e.KeyChar) OrElse lblAllowSearch.Text = "0" Then Exit Sub
        e.Handled = True
        lblSearch.Text &= e.KeyChar
        ApplySearch()
    End Sub

    ''' <summary>Filters the bound table on the search column (its field name is kept in the column's Tag).</summary>
    Private Sub ApplySearch()
        Dim col As Integer = CInt(Val(lblSelectedCell.Text))
        If col < 0 OrElse col >= dg.Columns.Count Then Exit Sub
        Dim view As DataView = Nothing
        If TypeOf dg.DataSource Is DataTable Then view = CType(dg.DataSource, DataTable).DefaultView
        If TypeOf dg.DataSource Is DataView Then view = CType(dg.DataSource, DataView)
        If view IsNot Nothing Then
            Dim field As String = If(dg.Columns(col).DataPropertyName <> "", dg.Columns(col).DataPropertyName, Convert.ToString(dg.Columns(col).Tag))
            Dim pattern As String = lblSearch.Text.Replace("'", "''").Replace("[", "[[]").Replace("*", "[*]").Replace("%", "[%]")
            Try
                view.RowFilter = If(lblSearch.Text = "", "", "Convert([" & field.Replace("]", "\]") & "], 'System.String') LIKE '" & pattern & "*'")
            Catch
                view.RowFilter = ""
            End Try
            lblTotRec.Text = "Count: " & dg.Rows.Count.ToString()
        Else
            For Each row As DataGridViewRow In dg.Rows
                If Convert.ToString(row.Cells(col).Value).StartsWith(lblSearch.Text, StringComparison.OrdinalIgnoreCase) Then
                    dg.CurrentCell = row.Cells(col)
                    Exit For
                End If
            Next
        End If
    End Sub

    Private Sub dg_CellDoubleClick(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles dg.CellDoubleClick
        If e.RowIndex >= 0 Then ReturnSelection()
    End Sub
End Class
