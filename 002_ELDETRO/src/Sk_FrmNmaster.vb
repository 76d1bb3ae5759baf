Option Strict Off
Option Explicit On

Imports AxMSHierarchicalFlexGridLib
''' <summary>
''' Narration pick list (Sk_ModNmaster.NMasterCall / SK_GetNarration fill MSHFlexGrid1). Typing
''' searches (the text shows in Label1), Enter picks the current narration (TextBox1 = 1),
''' Escape closes without one (TextBox1 = 0). F3 edits the narration in place (Text2: Enter
''' saves, Escape cancels, Up/Down save and move), Delete removes it, Ctrl+Z undoes the last
''' edit.
''' </summary>
Partial Class Sk_FrmNmaster

    Private Sub Sk_FrmNmaster_VisibleChanged(ByVal sender As Object, ByVal e As EventArgs) Handles Me.VisibleChanged
        ' Runs each time the form is shown; a hidden form can be shown again.
        If Not Me.Visible Then Exit Sub
        TextBox1.Text = "0"
        Text2.Visible = False
        MSHFlexGrid1.Focus()
    End Sub

    Private Sub Finish(ByVal picked As Boolean)
        TextBox1.Text = If(picked AndAlso MSHFlexGrid1.Row >= 1 AndAlso MSHFlexGrid1.Rows > 1, "1", "0")
        Me.Hide()
    End Sub

    Private Sub MSHFlexGrid1_KeyDownEvent(ByVal eventSender As Object, ByVal eventArgs As DMSHFlexGridEvents_KeyDownEvent) Handles MSHFlexGrid1.KeyDownEvent
        Select Case eventArgs.keyCode
            Case Keys.Return
                Finish(True)
            Case Keys.Escape
                Finish(False)
            Case Keys.F3
                Sk_ModNmaster.EditNmasterNDetail()
            Case Keys.Delete
                Sk_ModNmaster.DeleteNmasterNDetail()
            Case Keys.Z
                If eventArgs.shift = 2 Then Sk_ModNmaster.SK_NM_UndoNmasteredit()
        End Select
    End Sub

    Private Sub MSHFlexGrid1_KeyPressEvent(ByVal eventSender As Object, ByVal eventArgs As DMSHFlexGridEvents_KeyPressEvent) Handles MSHFlexGrid1.KeyPressEvent
        Dim ch As Char = ChrW(eventArgs.keyAscii)
        If ch = ChrW(8) Then
            Sk_ModNmaster.SetnmastersearchText()
        ElseIf Not Char.IsControl(ch) Then
            Label1.Text &= ch
        Else
            Exit Sub
        End If
        If Label1.Text <> "" Then Sk_ModNmaster.SK_Resetgridtext1(MSHFlexGrid1, Label1.Text)
    End Sub

    Private Sub MSHFlexGrid1_DblClick(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles MSHFlexGrid1.DblClick
        If MSHFlexGrid1.MouseRow >= 1 Then Finish(True)
    End Sub

    Private Sub Text2_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Text2.KeyDown
        Select Case e.KeyCode
            Case Keys.Return
                e.Handled = True
                e.SuppressKeyPress = True
                Sk_ModNmaster.UpdateNmasterNDetail()
            Case Keys.Escape
                e.Handled = True
                Sk_ModNmaster.CancelupdateNmasterNDetail()
            Case Keys.Down
                e.Handled = True
                Sk_ModNmaster.EditdownNmasterNdetail()
            Case Keys.Up
                e.Handled = True
                Sk_ModNmaster.EditUpNmasterNdetail()
        End Select
    End Sub
End Class
