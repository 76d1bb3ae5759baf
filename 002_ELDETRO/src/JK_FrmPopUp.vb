' Runs a small popup form that records the user's choice as text in Label3 ("0" for cancel or
' Escape, "1" or "2" for the two options) and then calls PmsUtl.JK_SetValueForPopUp with a key
' code. Cancelling passes 27, the Escape code, while picking an option passes 0. Command2 cancels
' by calling the KeyDown handler directly instead of repeating its logic. The Enter and Leave
' handlers switch Option1, Option2 and Command2 between a lime focus colour and a light green
' resting colour. CreateParams gives the window a drop shadow.
Imports System.ComponentModel

Partial Friend Class JK_FrmPopUp
	Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Win32 window class style bit that is ORed into ClassStyle so the system draws a shadow under
    ''' the form.
    ''' </summary>
    Private Const CS_DROPSHADOW As Integer = &H20000

    ''' <summary>
    ''' Builds a KeyEventArgs with Escape plus the Shift modifier; KeyCode masks off modifier bits
    ''' and yields Escape, so the Escape branch runs and passes 27.
    ''' </summary>
    Private Sub Command2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command2.Click
        Label3.Text = "0"
        JK_FrmPopUp_KeyDown(Me, New System.Windows.Forms.KeyEventArgs(Keys.Escape Or Keys.Shift))
	End Sub
	
    Private Sub JK_FrmPopUp_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        On Error Resume Next

        ' The numeric Keys value of the pressed key; for Escape this is 27.
        Dim KeyAscii As Short = CShort(eventArgs.KeyCode)
        ' Only Escape has any effect. The Label3 reset and the call both sit on the single-line
        ' If, so every other key is ignored.
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then Label3.Text = "0" : PmsUtl.JK_SetValueForPopUp(KeyAscii)
    End Sub

    Protected Overrides ReadOnly Property CreateParams() As CreateParams
        Get
            ' Starts from the base parameters and ORs in the style, so class styles already set
            ' are kept.
            Dim cp As CreateParams = MyBase.CreateParams
            cp.ClassStyle = (cp.ClassStyle Or CS_DROPSHADOW)
            Return cp
        End Get
    End Property

    Private Sub JK_FrmPopUp_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Any error raised while resizing is silently skipped.
        On Error Resume Next
        ResizeLoginFormjk(Me, False, 0, 0)
    End Sub
	
    Private Sub Option1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Option1.Click
        On Error Resume Next

        Label3.Text = "1"
        ' Passes 0 rather than 27, so the call can tell a selection from a cancel; Label3 holds
        ' which option was picked.
        Dim KeyAscii As Short = 0 : PmsUtl.JK_SetValueForPopUp(KeyAscii)
    End Sub

    Private Sub Option2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Option2.Click
        On Error Resume Next

        Label3.Text = "2"
        Dim KeyAscii As Short = 0 : PmsUtl.JK_SetValueForPopUp(KeyAscii)
    End Sub
	
    Private Sub Option1_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Option1.Enter
        On Error Resume Next

        ' sender is typed Object, so Select and BackColor are late-bound calls on the focused
        ' control.
        sender.Select() : sender.BackColor = System.Drawing.Color.Lime
    End Sub

    Private Sub Option1_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Option1.Leave
        On Error Resume Next

        ' RGB 192,255,192 is the resting colour that every Leave handler here restores.
        sender.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
    End Sub
	 
    Private Sub Option2_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Option2.Enter
        On Error Resume Next

        sender.Select() : sender.BackColor = System.Drawing.Color.Lime
    End Sub

    Private Sub Option2_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Option2.Leave
        On Error Resume Next

        sender.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
    End Sub
 
    Private Sub Command2_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Command2.Enter
        On Error Resume Next

        sender.Select() : sender.BackColor = System.Drawing.Color.Lime
    End Sub

    Private Sub Command2_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Command2.Leave
        On Error Resume Next

        sender.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
    End Sub

End Class
