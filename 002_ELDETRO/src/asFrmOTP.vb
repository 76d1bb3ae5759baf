''' <summary>
''' OTP window of asShowOTP: Text1 the registration number, Text2 the request code, Label6 the
''' masked licence text, Text3 the code the user types. The window only collects Text3; it
''' checks nothing itself, and lblRetVal (read back by asShowOTP) stays "0".
''' </summary>
Public Class asFrmOTP

    Private Sub Command1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Command1.Click
        Me.Hide()
    End Sub

    Private Sub Command2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Command2.Click
        lblRetVal.Text = "0"
        Me.Hide()
    End Sub

End Class
