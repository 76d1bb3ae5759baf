Option Strict Off
Option Explicit On

''' <summary>
''' Title bar skin for borderless windows: lblTitle carries the caption, dragging the bar moves
''' the window and the X button closes it.
''' </summary>
Public Class JK_FormSkin

    Private dragStart As Point
    Private dragging As Boolean

    Private Sub Title_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs) Handles pnlTitle.MouseDown, lblTitle.MouseDown
        If e.Button <> MouseButtons.Left OrElse Me.FindForm() Is Nothing Then Exit Sub
        dragging = True
        dragStart = Control.MousePosition - New Size(Me.FindForm().Location)
    End Sub

    Private Sub Title_MouseMove(ByVal sender As Object, ByVal e As MouseEventArgs) Handles pnlTitle.MouseMove, lblTitle.MouseMove
        If dragging AndAlso Me.FindForm() IsNot Nothing Then Me.FindForm().Location = Control.MousePosition - New Size(dragStart)
    End Sub

    Private Sub Title_MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs) Handles pnlTitle.MouseUp, lblTitle.MouseUp
        dragging = False
    End Sub

    Private Sub cmdClose_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdClose.Click
        If Me.FindForm() IsNot Nothing Then Me.FindForm().Close()
    End Sub
End Class
