Partial Friend Class Form3107

    ''' <summary>
    ''' A right click on the form (or on a button, which passes its click here) opens the
    ''' favourites menu for Stock Hold.
    ''' </summary>
    Private Sub Form3107_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Me.MouseDown
        On Error Resume Next
        If eventArgs.Button = System.Windows.Forms.MouseButtons.Right Then
            Call asShowFavouritMenu(Me, "Stock Hold", "mnusethold_Click", "MDI")
        End If
    End Sub

End Class
