Option Strict Off
Option Explicit On

''' <summary>
''' Quantity in cases (Text1), packs (Text2) and loose units (Text3) for PmsUtl.SKP_ReturnCpack,
''' with the case, pack and loose rates (Text7, Text6, Text5) when rate entry by level is on.
''' Enter moves through the boxes and accepts from the last one; Escape sets Text4 to 0, which
''' the caller takes as cancelled.
''' </summary>
Public Class SK_FrmRNPD

    Private Function EntryBoxes() As TextBox()
        Dim list As New List(Of TextBox) From {Text1, Text2, Text3}
        If Text7.Visible Then list.AddRange(New TextBox() {Text7, Text6, Text5})
        Return list.ToArray()
    End Function

    Private Sub SK_FrmRNPD_VisibleChanged(ByVal sender As Object, ByVal e As EventArgs) Handles Me.VisibleChanged
        ' Runs each time the form is shown; a hidden form can be shown again.
        If Not Me.Visible Then Exit Sub
        Label4.Visible = Text7.Visible
        Text1.Focus()
        Text1.SelectAll()
    End Sub

    Private Sub Box_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Text1.KeyDown, Text2.KeyDown, Text3.KeyDown, Text5.KeyDown, Text6.KeyDown, Text7.KeyDown
        If e.KeyCode = Keys.Escape Then
            e.Handled = True
            Text4.Text = "0"
            Me.DialogResult = DialogResult.Cancel
            Me.Hide()
        ElseIf e.KeyCode = Keys.Return Then
            e.Handled = True
            e.SuppressKeyPress = True
            Dim boxes As TextBox() = EntryBoxes()
            Dim i As Integer = Array.IndexOf(boxes, sender)
            If i >= 0 AndAlso i < boxes.Length - 1 Then
                boxes(i + 1).Focus()
                boxes(i + 1).SelectAll()
            Else
                If Val(Text4.Text) <= 0 Then Text4.Text = "5"
                Me.DialogResult = DialogResult.OK
                Me.Hide()
            End If
        End If
    End Sub

    Private Sub Box_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles Text1.KeyPress, Text2.KeyPress, Text3.KeyPress, Text5.KeyPress, Text6.KeyPress, Text7.KeyPress
        Dim box As TextBox = CType(sender, TextBox)
        If Not (Char.IsDigit(e.KeyChar) OrElse Char.IsControl(e.KeyChar) OrElse (e.KeyChar = "."c AndAlso Not box.Text.Contains("."))) Then e.Handled = True
    End Sub
End Class
