Option Strict Off
Option Explicit On

''' <summary>
''' Lr dispatch (courier) entry: Text1 holds the dispatch number, Text101 its date and MSHFlexGrid1
''' one line per invoice sent. Module33111 fills and saves the form in the mode held in Menu33111.
''' </summary>
Partial Class Form33111
    Inherits System.Windows.Forms.Form

    Private Sub Command1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Command1.Click
        Call LrDispatchAdd()
        ' The form is made ready for the next number in the same mode.
        Call LrDispatchLoad()
    End Sub

    ' Enter in the number box loads that entry; LrDispatchEditRead picks Accept or Modify.
    Private Sub Text1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Text1.KeyDown
        If e.KeyCode = System.Windows.Forms.Keys.Return Then
            RkResizeMshflexgridlrdispatch()
            Call LrDispatchEditRead()
        End If
    End Sub

    ' The characters RkkeyvalidateSpecialcharactor refuses are kept out of the text boxes.
    Private Sub TextBoxes_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Text2.KeyPress, Text3.KeyPress, Text5.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If RkkeyvalidateSpecialcharactor(KeyAscii) = 0 Then e.Handled = True
    End Sub
End Class
