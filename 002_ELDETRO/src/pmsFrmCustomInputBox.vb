Option Strict Off
Option Explicit On
Partial Class pmsFrmCustomInputBox
    ' ShowInputBox disposes the box after ShowDialog and its callers then read txtInputBox1 from a fresh
    ' default instance, so the typed values are carried over to the next instance.
    Private Shared LastInput1 As String = ""
    Private Shared LastInput2 As String = ""

    Private Sub btnOk_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnOk.Click
        Me.Close()
    End Sub

    ' Escape leaves without input.
    Private Sub pmsFrmCustomInputBox_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then
            txtInputBox1.Text = ""
            txtInputBox2.Text = ""
            Me.Close()
        End If
    End Sub

    Private Sub pmsFrmCustomInputBox_Shown(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Shown
        If pnlInput1.Visible Then txtInputBox1.Focus() Else btnOk.Focus()
    End Sub

    Private Sub pmsFrmCustomInputBox_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles Me.FormClosed
        LastInput1 = txtInputBox1.Text
        LastInput2 = txtInputBox2.Text
    End Sub
End Class
