''' <summary>
''' Chart data window: K_ChartRed copies the red-marked grid columns into MSHFlexGrid1, and the
''' chart window shows it through its Customize button.
''' </summary>
Partial Class KForm3
    Private Sub Command1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Command1.Click
        Me.Close()
    End Sub
End Class
