''' <summary>
''' Message window that lists the computers still running the program on the network
''' (IsOpenCurrentAccdbOnNetwork, IsRunOther): DataGridView1 shows COMPUTER_NAME and
''' PROGRAMME_COUNT, DataGridView2 the total row. ansOk is True only when btnok closed it;
''' btnCanc ("Ok Anyway") and the window's close box leave it False.
''' </summary>
Public Class pmsFrmCommanMsgDisplay

    Public ansOk As Boolean

    Private Sub pmsFrmCommanMsgDisplay_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        ansOk = False
    End Sub

    Private Sub btnok_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnok.Click
        ansOk = True : Me.Close()
    End Sub

    Private Sub btnCanc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCanc.Click
        ansOk = False : Me.Close()
    End Sub

End Class
