Partial Friend Class Form888

    ''' <summary>
    ''' A new journal number drawn into lblJournalSno (see P_ModJournal.JournalLoad) becomes the
    ''' entry number in Text1.
    ''' </summary>
    Private Sub lblJournalSno_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        On Error Resume Next
        If lblJournalSno.Text.Trim <> "" AndAlso Text1.Text <> lblJournalSno.Text Then Text1.Text = lblJournalSno.Text
    End Sub

End Class
