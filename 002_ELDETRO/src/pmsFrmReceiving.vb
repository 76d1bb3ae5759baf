' Stand-in for the lost Collection Receiving Entry window (Account > Collection Receiving Entry). Nothing in
' the repository says what it holds or which table it writes, so it tells the user so and closes.
Public Class pmsFrmReceiving
    Inherits System.Windows.Forms.Form

    Protected Overrides Sub OnShown(ByVal e As EventArgs)
        MyBase.OnShown(e)
        MsgBox("Collection Receiving Entry is not part of this build.", MsgBoxStyle.Information, "PMS")
        Close()
    End Sub
End Class
