Option Strict Off
Option Explicit On

''' <summary>
''' Asks for the filter text of a report column (ModFunctions): Ok keeps Text1, Cancel or Escape
''' empties it, which the caller takes as no filter.
''' </summary>
Public Class Sk_Frmcreteria

    Private Sub Sk_Frmcreteria_VisibleChanged(ByVal sender As Object, ByVal e As EventArgs) Handles Me.VisibleChanged
        ' Runs each time the form is shown; a hidden form can be shown again.
        If Not Me.Visible Then Exit Sub
        Text1.Focus()
        Text1.SelectAll()
    End Sub

    Private Sub Accept()
        Me.DialogResult = DialogResult.OK
        Me.Hide()
    End Sub

    Private Sub CancelEntry()
        Text1.Text = ""
        Me.DialogResult = DialogResult.Cancel
        Me.Hide()
    End Sub

    Private Sub Sk_Frmcreteria_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Return Then
            e.Handled = True
            e.SuppressKeyPress = True
            Accept()
        ElseIf e.KeyCode = Keys.Escape Then
            e.Handled = True
            CancelEntry()
        End If
    End Sub

    Private Sub Command1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Command1.Click
        Accept()
    End Sub

    Private Sub Command2_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Command2.Click
        CancelEntry()
    End Sub
End Class
