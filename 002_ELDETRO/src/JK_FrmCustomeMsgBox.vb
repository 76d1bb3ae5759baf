''' <summary>
''' Message box of ShowCustomeMsgBoxJK. The caption slots fill Button4 (first) to Button1 (fourth)
''' from left to right; the pressed button's number, 1 for Button4 up to 4 for Button1, is left in
''' lblOpr, and Esc leaves 0. lblFocus names the button that has the focus, which AutoAccept
''' presses when its seconds run out.
''' </summary>
Partial Class JK_FrmCustomeMsgBox
    Private AutoLeft As Integer

    Private Function ButtonNo(ByVal n As Integer) As Button
        Return {Button4, Button3, Button2, Button1}(Math.Max(1, Math.Min(4, n)) - 1)
    End Function

    Private Sub JK_FrmCustomeMsgBox_Shown(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Shown
        lblOpr.Text = "0"
        ButtonNo(Val(lblFocus.Text)).Focus()
    End Sub

    Private Sub Button_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button1.Click, Button2.Click, Button3.Click, Button4.Click
        lblOpr.Text = CStr(5 - Val(Mid(CType(sender, Button).Name, 7)))
        Me.DialogResult = DialogResult.OK
    End Sub

    Private Sub JK_FrmCustomeMsgBox_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then
            lblOpr.Text = "0"
            Me.DialogResult = DialogResult.Cancel
        End If
    End Sub

    ''' <summary>Presses button FocusOnButtonNo (of the Count shown) after Seconds.</summary>
    Public Sub StartAutoAccept(ByVal Seconds As Integer, ByVal FocusOnButtonNo As Integer, ByVal Count As Integer)
        lblFocus.Text = CStr(Math.Max(1, Math.Min(Math.Max(1, Count), FocusOnButtonNo)))
        AutoLeft = Seconds
        AutoTimer.Start()
    End Sub

    Public Sub StopAutoAccept()
        AutoTimer.Stop()
    End Sub

    Private Sub AutoTimer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles AutoTimer.Tick
        AutoLeft -= 1
        If AutoLeft > 0 Then Exit Sub
        AutoTimer.Stop()
        ButtonNo(Val(lblFocus.Text)).PerformClick()
    End Sub
End Class
