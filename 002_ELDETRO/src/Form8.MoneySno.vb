Partial Friend Class Form8

    ''' <summary>
    ''' A receipt number drawn into lblMoneySno becomes the entry number in Text1.
    ''' </summary>
    Private Sub lblMoneySno_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        On Error Resume Next
        If lblMoneySno.Text.Trim <> "" AndAlso Text1.Text <> lblMoneySno.Text Then Text1.Text = lblMoneySno.Text
    End Sub

End Class
