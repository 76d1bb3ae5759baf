Option Strict Off
Option Explicit On

''' <summary>
''' Common look-up grid of the entry screens: Party holds the rows loaded for the party (or
''' product) list, DataF2 those of the F2 invoice list, and dg shows them; Enter or a double click keeps the current row
''' (DialogResult OK), Escape closes without a choice.
''' </summary>
Public Class KbFrmCommonDataGrid

    Public Party As New DataTable
    Public DataF2 As DataTable

    Private Sub KbFrmCommonDataGrid_VisibleChanged(ByVal sender As Object, ByVal e As EventArgs) Handles Me.VisibleChanged
        ' Runs each time the form is shown; a hidden form can be shown again.
        If Not Me.Visible Then Exit Sub
        If dg.DataSource Is Nothing Then dg.DataSource = Party
        dg.Focus()
    End Sub

    Protected Overrides Function ProcessCmdKey(ByRef msg As Message, ByVal keyData As Keys) As Boolean
        If keyData = Keys.Return AndAlso dg.CurrentRow IsNot Nothing Then
            Me.DialogResult = DialogResult.OK
            Me.Hide()
            Return True
        ElseIf keyData = Keys.Escape Then
            Me.DialogResult = DialogResult.Cancel
            Me.Hide()
            Return True
        End If
        Return MyBase.ProcessCmdKey(msg, keyData)
    End Function

    Private Sub dg_CellDoubleClick(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles dg.CellDoubleClick
        If e.RowIndex < 0 Then Exit Sub
        Me.DialogResult = DialogResult.OK
        Me.Hide()
    End Sub
End Class
