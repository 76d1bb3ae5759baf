''' <summary>
''' Pick list of JKBindDataGrid. Enter or a double-click returns the ReturnColl cell of the current
''' row in GetdataGrid_Value (and the FocusColl cell in GetdataGrid_Value1); Esc closes it with
''' EscPressed set.
''' </summary>
Partial Class JK_FrmCommonDataGrid
    Private Sub PickRow()
        If DataGridView1.CurrentRow Is Nothing Then Exit Sub
        GetdataGrid_Value = Convert.ToString(DataGridView1.CurrentRow.Cells(ReturnColl).Value)
        GetdataGrid_Value1 = Convert.ToString(DataGridView1.CurrentRow.Cells(FocusColl).Value)
        EscPressed = False
        Me.DialogResult = DialogResult.OK
    End Sub

    Private Sub JK_FrmCommonDataGrid_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Enter Then
            e.Handled = True
            PickRow()
        ElseIf e.KeyCode = Keys.Escape Then
            e.Handled = True
            EscPressed = True
            Me.DialogResult = DialogResult.Cancel
        End If
    End Sub

    Private Sub DataGridView1_CellDoubleClick(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles DataGridView1.CellDoubleClick
        If e.RowIndex >= 0 Then PickRow()
    End Sub
End Class
