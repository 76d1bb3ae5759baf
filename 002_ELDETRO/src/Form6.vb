''' <summary>
''' Password window of InitialPassFunc: Ok hands the typed password to CheckPassApp, which
''' closes this window when the password is accepted and clears Text1 when it is not.
''' </summary>
Public Class Form6

    Private Sub Command1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Command1.Click
        CheckPassApp(Text1.Text)
    End Sub

    Private Sub Command2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Command2.Click
        Me.Close()
    End Sub

End Class
