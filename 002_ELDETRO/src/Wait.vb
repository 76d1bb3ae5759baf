Option Strict Off
Option Explicit On

''' <summary>
''' Progress window shown during long runs: the caller sets ProgressBar1 (Minimum, Maximum,
''' Value) and the message on Command1, and hides or closes it when done.
''' </summary>
Partial Class Wait
    Inherits System.Windows.Forms.Form

    ' The caller's loop runs on the UI thread, so the window is painted once as it appears.
    Private Sub Wait_VisibleChanged(ByVal sender As Object, ByVal e As EventArgs) Handles Me.VisibleChanged
        ' Runs each time the form is shown; a hidden form can be shown again.
        If Not Me.Visible Then Exit Sub
        Me.Refresh()
    End Sub
End Class
