Option Strict Off
Option Explicit On

''' <summary>
''' Data master editor: up to six tables shown in Frame1-Frame6 / MSHFlexGrid1-6 and the
''' buttons cmdEdit(0-5), laid out by SV_ModDataMaster_271011. A cell is edited in the editor
''' SV_EditCellData lays over it (txtEdit text, txtEditNum numbers, txtDate dates, cboBool
''' yes/no, cboList1 look-ups); Enter stores the value through SV_SetCellData, Escape drops it.
''' </summary>
Partial Class SV_frmDataMaster_271011

    Private Sub HideEditors()
        For Each c As Control In New Control() {txtEdit, txtEditNum, txtDate, cboBool, cboList1}
            c.Visible = False
        Next
    End Sub

    Private Sub Editor_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles txtEdit.KeyDown, txtEditNum.KeyDown, txtDate.KeyDown, cboBool.KeyDown, cboList1.KeyDown
        If e.KeyCode = Keys.Return Then
            e.Handled = True
            e.SuppressKeyPress = True
            SV_ModDataMaster_271011.SV_SetCellData()
            HideEditors()
        ElseIf e.KeyCode = Keys.Escape Then
            e.Handled = True
            HideEditors()
        End If
    End Sub

    Private Sub txtEditNum_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles txtEditNum.KeyPress
        If Not (Char.IsDigit(e.KeyChar) OrElse Char.IsControl(e.KeyChar) OrElse e.KeyChar = "."c OrElse e.KeyChar = "-"c) Then e.Handled = True
    End Sub
End Class
