Option Strict Off
Option Explicit On
Partial Class Sk_FrmRetConvQty
    ' Text2 holds the quantity to return in converted units; Enter accepts it, Escape leaves with Text2.Tag = 15 (nothing taken).
    Private Sub Sk_FrmRetConvQty_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        Text2.Tag = ""
        Text2.SelectAll()
    End Sub

    Private Sub Sk_FrmRetConvQty_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Enter Then
            Me.Hide()
        ElseIf e.KeyCode = Keys.Escape Then
            Text2.Tag = 15
            Me.Hide()
        End If
    End Sub

    Private Sub Sk_FrmRetConvQty_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing
        If e.CloseReason = CloseReason.UserClosing And Me.Visible Then Text2.Tag = 15
    End Sub
End Class
