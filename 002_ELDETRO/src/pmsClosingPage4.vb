''' <summary>
''' Last page of the financial year closing wizard, shown by the closing page when it has ended.
''' </summary>
Partial Class pmsClosingPage4

    Private Sub btnFinish_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnFinish.Click
        Me.Close()
    End Sub

End Class
