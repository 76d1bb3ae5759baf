''' <summary>
''' Second page of the financial year closing wizard: the full backup of the data folder
''' (CreateFullBackup), then Next goes to the closing page.
''' </summary>
Partial Class pmsClosingPage2

    Private Sub btnBackup_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnBackup.Click
        On Error Resume Next
        Dim browse As String = String.Empty
        Dim copyTo As String = String.Empty
        ' 001 = copied, 002 = a backup is already there, 003 = no folder chosen.
        Select Case CreateFullBackup(FolderBrowserDialog1, browse, lbxStatus, ProgBar1, lblBackLocation, copyTo)
            Case "001", "002"
                backupcomplite = 1
        End Select
    End Sub

    Private Sub btnBack_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnBack.Click
        On Error Resume Next
        Me.Hide()
        pmsClosingPage1.Show()
    End Sub

    Private Sub btnNext_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnNext.Click
        On Error Resume Next
        Me.Hide()
        pmsClosingPage3.Show()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

End Class
