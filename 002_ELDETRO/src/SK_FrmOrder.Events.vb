Option Strict Off
Option Explicit On
Partial Friend Class SK_FrmOrder
    ' The footer buttons behave as Command1 (Delete) does: orange while focused, green after, Esc back to the
    ' order number, right click for the favourites menu.
    Private Sub CommandButton_Enter(eventSender As Object, eventArgs As EventArgs) Handles Command2.Enter, Command3.Enter, Command4.Enter, Command5.Enter, Command7.Enter
        On Error Resume Next
        CType(eventSender, Button).BackColor = ColorTranslator.FromOle(&H80FF&)
    End Sub
    Private Sub CommandButton_Leave(eventSender As Object, eventArgs As EventArgs) Handles Command2.Leave, Command3.Leave, Command4.Leave, Command5.Leave, Command7.Leave
        On Error Resume Next
        CType(eventSender, Button).BackColor = ColorTranslator.FromOle(&HFF00)
    End Sub
    Private Sub CommandButton_KeyDown(eventSender As Object, eventArgs As KeyEventArgs) Handles Command2.KeyDown, Command3.KeyDown, Command4.KeyDown
        On Error Resume Next
        If eventArgs.KeyCode = Keys.Escape Then Text1.Focus()
    End Sub
    Private Sub CommandButton_MouseDown(eventSender As Object, eventArgs As MouseEventArgs) Handles Command2.MouseDown, Command3.MouseDown, Command4.MouseDown, Command5.MouseDown, Command6.MouseDown, Command7.MouseDown, Command10.MouseDown
        On Error Resume Next
        If eventArgs.Button = MouseButtons.Right Then asShowFavouritMenu(Me, "Purchase Order Entry", "mnupurorderform_Click", "MDI")
    End Sub
    ' Up from the criteria Ok moves back, as the form's fields do through Keyb.
    Private Sub Command5_KeyDown(eventSender As Object, eventArgs As KeyEventArgs) Handles Command5.KeyDown
        On Error Resume Next
        Keyb(eventArgs)
    End Sub

    ' Ok of the order criteria (Frame3): builds the suggested order grid from the ticked criteria.
    Private Sub Command5_Click(eventSender As Object, eventArgs As EventArgs) Handles Command5.Click
        On Error Resume Next
        Call Sk_GetOrderProduct(Me)
    End Sub
    ' The "2" beside the supplier opens party entry for it, as the account screen's party button does.
    Private Sub Command7_Click(eventSender As Object, eventArgs As EventArgs) Handles Command7.Click
        On Error Resume Next
        pms.PartyCre = 1
        pms.globalPartyCtr = Text2
        pms.MDIForm1.mnupartyent_Click(Nothing, New System.EventArgs())
    End Sub
End Class
