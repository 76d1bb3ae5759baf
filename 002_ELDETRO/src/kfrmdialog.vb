''' <summary>
''' Replace prompt of the backup and restore routines (KFullBackup): the caller puts the question
''' in Label1 and shows or hides Command2/Command4. The answer is left in K_FileReplace:
''' 1 Yes, 2 Yes to all (later files are overwritten without asking), 3 No, 4 Cancel.
''' </summary>
Public Class kfrmdialog

    Private Sub Command1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Command1.Click
        K_FileReplace = 1 : Me.Close()
    End Sub

    Private Sub Command2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Command2.Click
        K_FileReplace = 2 : Me.Close()
    End Sub

    Private Sub Command3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Command3.Click
        K_FileReplace = 3 : Me.Close()
    End Sub

    Private Sub Command4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Command4.Click
        K_FileReplace = 4 : Me.Close()
    End Sub

End Class
