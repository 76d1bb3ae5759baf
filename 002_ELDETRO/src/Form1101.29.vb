' Handles key presses in the time text box, passing the event arguments to a shared key routine
' when Enter is pressed.
Option Strict Off
Option Explicit On
Partial Friend Class Form1101
    Inherits System.Windows.Forms.Form
    Private Sub txtTime_KeyPress(eventSender As System.Object, eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtTime.KeyPress
        On Error Resume Next

        ' Character code 13 is Enter; no other key reaches the shared routine.
        If Asc(eventArgs.KeyChar) = 13 Then DateFormatDll.Module1.KeyF(eventArgs)
        eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
    End Sub
End Class
