''' <summary>
''' First page of the financial year closing wizard: Next goes to the backup page.
''' </summary>
Partial Class pmsClosingPage1

    Private Sub btnNext_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnNext.Click
        On Error Resume Next
        Me.Hide()
        pmsClosingPage2.Show()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

End Class
