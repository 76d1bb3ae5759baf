Partial Friend Class SK_FrmOrder

    ''' <summary>
    ''' Close: after confirmation the window closes (FormClosing releases the order number).
    ''' </summary>
    Private Sub Command3_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command3.Click
        On Error Resume Next
        Dim title As String = Command3.Text.Trim
        If MsgBox(Space(4) + Mid(title, 2, title.Length) + " !!! " + Chr(13) + "Close This Window.", MsgBoxStyle.OkCancel + MsgBoxStyle.Question) = MsgBoxResult.Ok Then
            AutoValidate = Windows.Forms.AutoValidate.Disable
            Me.Close()
        End If
    End Sub

End Class
