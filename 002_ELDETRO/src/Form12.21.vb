Option Strict Off
Option Explicit On
Partial Friend Class Form12
    Inherits System.Windows.Forms.Form

    ' Posting In Account: Enter moves on (the remarks hand focus to it).
    Private Sub Check1_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Check1.KeyPress
        On Error Resume Next
        DateFormatDll.Module1.KeyF(eventArgs)
    End Sub

    ' The adjustment frame (Frame2): Combo7 the adjustment type, Combo6 the bill to adjust. Its
    ' boxes are those Form305's credit adjustment fills (Text15 date, Text27 amount, Text34 paid,
    ' Text46 rest, Text47 the amount to adjust); here the bill is a sale invoice.
    Private Sub Combo6_GotFocus(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Combo6.GotFocus
        On Error Resume Next
        Call DropCombo(Combo6, 0)
    End Sub

    Private Sub Combo6_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Combo6.KeyPress
        On Error Resume Next
        DateFormatDll.Module1.KeyF(eventArgs)
    End Sub

    ' Ctrl+A goes to the adjusted bills (List19); Shift+Esc cancels the adjustment frame.
    Private Sub Combo6_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Combo6.KeyDown
        On Error Resume Next
        If eventArgs.Control And eventArgs.KeyCode = System.Windows.Forms.Keys.A Then
            List19.Focus()
            List19.SetSelected(0, True)
        End If
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape And eventArgs.Shift Then
            Command2.Focus()
            Frame2.Visible = False
        End If
    End Sub

    Private Sub Combo6_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Combo6.SelectedIndexChanged
        On Error Resume Next
        pms.Mytable5.Index = "sale1"
        Text15.Mask = ""
        Text15.Text = ""
        Text15.Mask = "##/##/####"
        Text27.Text = ""
        Text34.Text = ""
        Text46.Text = ""
        Text47.Text = ""
        pms.Mytable5.Seek("=", Combo6.Text.Trim)
        If pms.Mytable5.NoMatch = False Then
            Text15.Text = Format(pms.Mytable5.Fields("invdate").Value, "dd/MM/yyyy")
            Text27.Text = Format(pms.Mytable5.Fields("gross").Value, "########0.00")
            Text34.Text = Format(pms.Mytable5.Fields("paid").Value, "########0.00")
            Text46.Text = Format(pms.Mytable5.Fields("gross").Value - pms.Mytable5.Fields("paid").Value, "########0.00")
            Text47.Text = Format(Val(Text46.Text), "########0.00")
        Else
            MsgBox("Bill Not Found")
        End If
    End Sub

    Private Sub Combo7_GotFocus(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Combo7.GotFocus
        On Error Resume Next
        Combo7.SelectAll()
    End Sub

    Private Sub Combo7_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Combo7.KeyPress
        On Error Resume Next
        DateFormatDll.Module1.KeyF(eventArgs)
    End Sub

End Class
