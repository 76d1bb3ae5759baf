''' <summary>
''' Operator login for the company opened from the company list. The operator last used on this
''' computer is filled in (PmsUtl.OperatorAddStart); LOGINModule.pmsAcceptLogin checks the entry
''' and opens the main window. Tag "1" marks a return from the main window's Change User.
''' Closing the login without logging in goes back to the company list.
''' </summary>
Partial Class frmLogin

    Private _accepted As Boolean = False

    Private Sub frmLogin_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        On Error Resume Next
        _accepted = False
        lblCompany.Text = ""
        lblCompany.Text = "" & pms.Mytable1000.Fields("name").Value
        PasswordTextBox.Text = ""
        ' OperatorAddStart fills the default instance, so it runs only for that one.
        If Me Is My.Forms.m_frmLogin Then PmsUtl.OperatorAddStart()
    End Sub

    Private Sub frmLogin_Shown(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Shown
        If Trim(UsernameTextBox.Text) = "" Then
            UsernameTextBox.Focus()
        Else
            PasswordTextBox.Focus()
        End If
    End Sub

    Private Sub UsernameTextBox_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles UsernameTextBox.KeyDown
        If e.KeyCode = Keys.Enter Then
            e.SuppressKeyPress = True
            PasswordTextBox.Focus()
        End If
    End Sub

    Private Sub PasswordTextBox_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles PasswordTextBox.KeyDown
        If e.KeyCode = Keys.Enter Then
            e.SuppressKeyPress = True
            OK.PerformClick()
        End If
    End Sub

    Private Sub OK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles OK.Click
        If Trim(UsernameTextBox.Text) = "" Then
            MsgBox("Enter the User Name.", MsgBoxStyle.Exclamation, "PMS Login")
            UsernameTextBox.Focus()
            Exit Sub
        End If

        OK.Enabled = False
        Try
            _accepted = LOGINModule.pmsAcceptLogin(Me, UsernameTextBox.Text, PasswordTextBox.Text)
        Finally
            If Not IsDisposed Then OK.Enabled = True
        End Try

        If _accepted Then
            If Not IsDisposed Then Me.Hide()
        ElseIf Not IsDisposed Then
            PasswordTextBox.Text = ""
            PasswordTextBox.Focus()
        End If
    End Sub

    Private Sub Cancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Cancel.Click
        Me.Close()
    End Sub

    Private Sub frmLogin_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles Me.FormClosed
        If _accepted OrElse e.CloseReason <> CloseReason.UserClosing Then Exit Sub
        If My.Forms.m_Sk_FrmOrglist IsNot Nothing AndAlso Not My.Forms.m_Sk_FrmOrglist.IsDisposed Then
            My.Forms.m_Sk_FrmOrglist.Show()
            My.Forms.m_Sk_FrmOrglist.Activate()
        End If
    End Sub

End Class
