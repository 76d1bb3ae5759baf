''' <summary>
''' Small notice window at the bottom right of the screen: lblTitle heads it and the caller puts
''' its list into pnlContainer.
''' </summary>
Partial Class pmsFrmTrayInfo
    Private Sub btnClose_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub
End Class
