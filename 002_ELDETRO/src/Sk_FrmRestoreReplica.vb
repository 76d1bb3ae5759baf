Option Strict Off
Option Explicit On
Partial Class Sk_FrmRestoreReplica
    ' Text1 = 1 when the user picks the current row of the replica list (Restore, Enter or double click).
    Private Sub Pick()
        If MSHFlexGrid1.Row < 1 Then Exit Sub
        Text1.Text = "1"
        Me.Hide()
    End Sub

    Private Sub Command1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Command1.Click
        Pick()
    End Sub

    Private Sub MSHFlexGrid1_DblClick(ByVal sender As Object, ByVal e As EventArgs) Handles MSHFlexGrid1.DblClick
        Pick()
    End Sub

    Private Sub MSHFlexGrid1_KeyPressEvent(ByVal sender As Object, ByVal e As AxMSHierarchicalFlexGridLib.DMSHFlexGridEvents_KeyPressEvent) Handles MSHFlexGrid1.KeyPressEvent
        If e.keyAscii = 13 Then Pick()
    End Sub

    Private Sub Command2_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Command2.Click
        Text1.Text = "0"
        Me.Hide()
    End Sub
End Class
