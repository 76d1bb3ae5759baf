Partial Friend Class Form331

    ''' <summary>
    ''' A commitment number in Text1 is looked up and, when found, loaded for modify
    ''' (Module331.CommittEditRead).
    ''' </summary>
    Private Sub Text1_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text1.TextChanged
        On Error Resume Next
        CommittEditRead(Me)
    End Sub

End Class
