Partial Class SK_FrmReplaceInOut
    ' Close button of the Replace Out page (Alt+C / Alt+R).
    Private Sub Command12_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command12.Click
        On Error Resume Next
        Me.Close()
    End Sub
End Class
