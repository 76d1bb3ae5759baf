''' <summary>
''' The login step between the company list and the main window. The check itself is
''' K_Mod_OPT_GROUP_FUNCTION.K_Login_Accept: it compares the operator table, writes the demo seed
''' and, when the login is accepted, creates and shows the main window as pms.MDIForm1.
''' </summary>
Module LOGINModule

    ''' <summary>
    ''' Answers of K_Login_Accept other than the operator's name.
    ''' </summary>
    Public Const LoginUnknownUser As String = "INVALID"
    Public Const LoginWrongPassword As String = "PWD"

    ''' <summary>
    ''' True when the operator was accepted and the main window is shown. An unknown user or a
    ''' wrong password is told to the user and gives False. An empty answer means the login could
    ''' not finish; when it asked for a restart of the program, this instance ends.
    ''' </summary>
    Public Function pmsAcceptLogin(ByVal frm As frmLogin, ByVal userName As String, ByVal password As String) As Boolean
        Sk_ModGlobalForDAO.asLoginDate = Today
        Sk_ModGlobalForDAO.asLoginTime = Now
        ' This instance is known by its process id (appActivities and the locks in xxx: exeprocid).
        pmsApplicationId = Process.GetCurrentProcess().Id

        Dim answer As String = K_Mod_OPT_GROUP_FUNCTION.K_Login_Accept(frm, pms.MDIForm1, Trim(userName), password)

        Select Case UCase(Trim("" & answer))
            Case LoginUnknownUser
                MsgBox("Invalid User Name !", MsgBoxStyle.Exclamation, "PMS Login")
                Return False
            Case LoginWrongPassword
                MsgBox("Invalid Password !", MsgBoxStyle.Exclamation, "PMS Login")
                Return False
            Case ""
                If pms.IsApplicationRestarting Then
                    Application.Exit()
                Else
                    MsgBox("Login could not be completed.", MsgBoxStyle.Critical, "PMS Login")
                End If
                Return False
            Case Else
                ' Its row in appActivities: the main window's tmrApplicationControl refreshes it, Exit deletes it.
                Dim applicationDetails As New clsPmsFormInformations
                applicationDetails.pmsSetApplicationDetails(pmsApplicationId, pms.LoginOperator, 0)
                Return True
        End Select
    End Function

End Module
