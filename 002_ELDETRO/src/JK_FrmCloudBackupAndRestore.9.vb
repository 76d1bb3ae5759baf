' Runs the startup and refresh of a cloud backup form. It prepares local AutoBackup folders, fills
' in licence details and waits for any running internet check to finish. It then asks a web
' service what state the cloud drive is in. The reply decides which panel the user sees: a
' password prompt, the full backup and restore tabs, or a licence-expired, trial, renewal or error
' screen. Shared values such as RegistrationNo, D_pwd, isBKIntRunning and pmsInternetConnected are
' read here but not set.
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports System.IO
Imports PMSWNET.For_New_Feature_Information_Window
Imports System.IO.Compression
Imports PMSWNET.com.telsavia
Imports Ionic
Imports System.Runtime.CompilerServices

Partial Public Class JK_FrmCloudBackupAndRestore
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Holds a cloud file's size, date and time as text, each starting as an empty string.
    ''' </summary>
    Private Class CloudFileInfo
        Public Size As String = ""
        Public LastDate As String = ""
        Public LastTime As String = ""
    End Class

    ''' <summary>
    ''' Fills the form passed as sender rather than Me, so the caller chooses which instance is set
    ''' up. Most UI steps sit in their own Try with an empty Catch, so a failing step is skipped and
    ''' the next one still runs. Only failures in the service section below reach a message box.
    ''' </summary>
    Private Sub JK_CloudBackupAndRestore_Load(sender As JK_FrmCloudBackupAndRestore)
        Try
            ' Makes sure AutoBackup and its upload and download subfolders exist under the program
            ' folder before anything else uses them.
            If Not System.IO.Directory.Exists(Application.StartupPath + "\AutoBackup") Then
                System.IO.Directory.CreateDirectory(Application.StartupPath + "\AutoBackup")
            End If
            If Not System.IO.Directory.Exists(Application.StartupPath + "\AutoBackup\upload") Then
                System.IO.Directory.CreateDirectory(Application.StartupPath + "\AutoBackup\Upload")
            End If
            If Not System.IO.Directory.Exists(Application.StartupPath + "\AutoBackup\download") Then
                System.IO.Directory.CreateDirectory(Application.StartupPath + "\AutoBackup\download")
            End If
            sender.TxtLicenseNo.Text = RegistrationNo
            sender.lblRegNo.Text = RegistrationNo
            sender.lblPassword.Text = D_pwd
            sender.lblMasterFileDB.Text = "pms"

            ' A failure in StatusLoadjk is swallowed so the form still opens.
            Try
                StatusLoadjk()
            Catch ex As Exception
            End Try

            ' Pumps window messages until other code clears isBKIntRunning, so
            ' pmsInternetConnected is read only after that work has finished.
            While isBKIntRunning
                Application.DoEvents()
            End While

            ' Offline case: hides every licence and password box, shows only the no-internet
            ' message, and returns.
            If pmsInternetConnected = False Then
                sender.GBoxChangePwd.Visible = False
                sender.GbapplyPwdProtection.Visible = False
                sender.GbremovePwdProtection.Visible = False
                sender.GbActivateCdrive.Visible = False
                sender.GbLicenseExpired.Visible = False
                sender.GroupBoxPwdVerify.Visible = False
                sender.GroupBoxotpverification.Visible = False

                sender.Panellic.Size = New System.Drawing.Size(957, 465)
                sender.Panellic.Location = New System.Drawing.Point(0, 47)
                sender.GbnoInternet.Size = New System.Drawing.Size(757, 374)
                sender.GbnoInternet.Location = New System.Drawing.Point(103, 33)
                sender.Panellic.Visible = True
                sender.btnRefresh.Visible = False
                sender.GbnoInternet.Visible = True
                sender.PictureBox4.Visible = False
                sender.lbinternetCon.Text = "Internet Is Not Available."
                Application.DoEvents()

                ' Exit Sub leaves the whole method, so no service call is made while offline.
                Exit Sub
            Else
                Try
                    sender.Panel3.Visible = False
                    sender.btnRefresh.Visible = False
                    sender.Panellic.Size = New System.Drawing.Size(957, 465)
                    sender.Panellic.Location = New System.Drawing.Point(0, 47)
                    sender.Panellic.Visible = True
                    sender.GbnoInternet.Visible = True
                    ' Online case: shows a progress message with PictureBox4 while the service
                    ' call below runs. DoEvents paints it before the blocking call.
                    sender.lbinternetCon.Text = "Verifying your PMS Cloud Drive..."
                    sender.PictureBox4.Visible = True
                    Application.DoEvents()
                Catch ex As Exception
                End Try

                Try
                    Dim clsMyAppSetting As New MyAppSettingClassjk
                    Dim cvar As String = String.Empty
                    Try
                        ' A saved value under the setting CloudDrivePwd pre-fills the password box
                        ' and ticks chkSavePwd. A missing setting or a read error leaves cvar
                        ' empty and the box untouched.
                        cvar = clsMyAppSetting.GetSettingPropertyValuejk("CloudDrivePwd")
                    Catch ex As Exception
                    End Try

                    If cvar <> String.Empty Then
                        sender.chkSavePwd.CheckState = CheckState.Checked
                        sender.txtpwd_pv.Text = cvar
                    End If
                Catch ex As Exception
                End Try
            End If
        Catch ex As Exception
        End Try

        Try
            Dim ret As String = "FAILED"
            Dim clsWS As New com.dynodesoft.pmsWebService
            ' Starts as today's date in dd/MM/yyyy form. The same variable is passed to the
            ' service and is afterwards shown as the drive's expiry.
            Dim expiryD As String = Format(Today, "dd/MM/yyyy")
            ret = clsWS.JK_WSCheckpmsdriveServices(RegistrationNo, expiryD, True)
            ' Hides the progress message once the service has answered, whatever the answer.
            Try
                sender.Panel3.Visible = False
                sender.btnRefresh.Visible = False
                sender.Panellic.Size = New System.Drawing.Size(957, 465)
                sender.Panellic.Location = New System.Drawing.Point(0, 47)
                sender.Panellic.Visible = True
                sender.GbnoInternet.Visible = False
            Catch ex As Exception

            End Try

            ' OK means a password step is needed, so the verification box is shown with the
            ' registration number filled in and focus on the password field.
            If ret = "OK" Then
                If (expiryD.Trim <> "") Then
                    ' CDate converts the string expiryD with the current
                    ' culture; a dd/MM/yyyy value reads correctly only where that culture puts day
                    ' before month. An expiry 20 days ahead gives 20 and a plain notice, while 10
                    ' days gives 10 and the red "expires on" text.
                    If DateDiff(DateInterval.Day, DateTime.Now, CDate(expiryD)) > 15 Then
                        sender.Label29.Text = "PMS Cloud Drive active until " & expiryD & "."
                    Else
                        sender.Label29.Text = "PMS Cloud Drive expires on " & expiryD & "."
                        sender.Label29.ForeColor = Color.FromArgb(234, 12, 12)
                    End If
                Else
                    sender.Label29.Text = ""
                End If
                sender.GroupBoxPwdVerify.Size = New System.Drawing.Size(757, 374)
                sender.GroupBoxPwdVerify.Location = New System.Drawing.Point(103, 33)
                sender.GroupBoxPwdVerify.Visible = True
                sender.txtlicno_pv.Text = RegistrationNo
                sender.txtpwd_pv.Focus()
                Exit Sub
            ElseIf ret = "DIRECT" Then
                ' Uses the same 15-day rule as the OK branch to choose between the plain and the
                ' red expiry text.
                If (expiryD.Trim <> "") Then
                    If DateDiff(DateInterval.Day, DateTime.Now, CDate(expiryD)) > 15 Then
                        sender.Label29.Text = "PMS Cloud Drive active until " & expiryD & "."
                    Else
                        sender.Label29.Text = "PMS Cloud Drive expires on " & expiryD & "."
                        sender.Label29.ForeColor = Color.FromArgb(234, 12, 12)
                    End If
                Else
                    sender.Label29.Text = ""
                End If

                sender.Panel3.Visible = True
                sender.Panellic.Visible = False
                sender.btnRefresh.Visible = True
                Try
                    sender.TabControl1.SelectedIndex = 0

                    StatusLoadjk()

                    KFullBackup.JK_FileNameAdd()
                    FillDataInRestoreGrid(True)
                    asLoadCredentials()
                Catch ex As Exception
                    Try
                        sender.Panel3.Visible = False
                        sender.btnRefresh.Visible = False
                        sender.Panellic.Size = New System.Drawing.Size(957, 465)
                        sender.Panellic.Location = New System.Drawing.Point(0, 47)
                        sender.Panellic.Visible = True
                        sender.GbnoInternet.Visible = True
                        sender.lbinternetCon.AutoSize = True
                        sender.lbinternetCon.Text = ex.Message
                        Application.DoEvents()
                        sender.PictureBox4.Visible = True
                    Catch ex1 As Exception
                    End Try
                    MsgBox(ex.Message)
                End Try
            ElseIf ret = "FAILED" Then
                ' FAILED shows the licence-expired box with the registration number filled in.
                sender.GbLicenseExpired.Size = New System.Drawing.Size(757, 374)
                sender.GbLicenseExpired.Location = New System.Drawing.Point(103, 33)
                sender.GbLicenseExpired.Visible = True
                sender.txtErrLicno.Text = RegistrationNo
            ElseIf ret = "TRIAL" Then
                ShowFirstTimeCloudDrivePresentation()
            ElseIf ret = "RENEWAL" Then
                ShowRenewalCloudDrivePresentation()
            Else
                ' Any other reply is shown to the user as is in the message panel, with
                ' PictureBox4 visible.
                Try
                    sender.Panel3.Visible = False
                    sender.btnRefresh.Visible = False
                    sender.Panellic.Size = New System.Drawing.Size(957, 465)
                    sender.Panellic.Location = New System.Drawing.Point(0, 47)
                    sender.Panellic.Visible = True
                    sender.GbnoInternet.Visible = True
                    sender.lbinternetCon.Text = ret.ToString()
                    Application.DoEvents()
                    sender.PictureBox4.Visible = True
                Catch ex As Exception
                End Try
            End If
        Catch ex As Exception
            ' Reached when the service call or the branch handling throws. Shows a not-responding
            ' message and then the exception text.
            Try
                sender.Panel3.Visible = False
                btnRefresh.Visible = False
                sender.Panellic.Size = New System.Drawing.Size(957, 465)
                sender.Panellic.Location = New System.Drawing.Point(0, 47)
                sender.Panellic.Visible = True
                sender.GbnoInternet.Visible = True
                sender.lbinternetCon.Text = "Server not responding..."
                Application.DoEvents()
                sender.PictureBox4.Visible = True
            Catch ex1 As Exception
            End Try
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Toggles the Panelmore information panel and swaps the arrow image and tooltip to match its
    ''' new state. On Error Resume Next lets any failing step be skipped without stopping the
    ''' toggle.
    ''' </summary>
    Private Sub Label90_Click(sender As System.Object, e As System.EventArgs) Handles Label90.Click
        On Error Resume Next
        If Panelmore.Visible = False Then
            Panelmore.Size = New Size(490, 242)
            Panelmore.Location = New Point(1, 53)
            Panelmore.BringToFront()
            Panelmore.Visible = True
            Label90.BackgroundImage = My.Resources.lessArrow
            ToolTip1.SetToolTip(Label90, "Click to hide PMS Cloud Drive information.")
        Else
            Panelmore.Visible = False
            Label90.BackgroundImage = My.Resources.moreArrow
            ToolTip1.SetToolTip(Label90, "Click to read more about PMS Cloud Drive.")
        End If
    End Sub

    ''' <summary>
    ''' Resets every shown counter to 0 and reloads only the selected tab's data: tab 0 reloads
    ''' status, file names and the restore grid; tab 1 reloads the upload list and its size; tab 2
    ''' reloads the clean grid. Credentials are reloaded for every tab.
    ''' </summary>
    Private Sub btnRefresh_Click(sender As System.Object, e As System.EventArgs) Handles btnRefresh.Click
        On Error Resume Next
        ' Takes the licence number from the text box, not from RegistrationNo, so an edited value
        ' is what gets shown.
        Me.lblRegNo.Text = Me.TxtLicenseNo.Text
        Me.lblPassword.Text = D_pwd
        Me.lblMasterFileDB.Text = "pms"

        Me.cbSelect.CheckState = CheckState.Unchecked
        Me.lblTotalFiles.Text = "0"
        Me.lblTotalFailed.Text = "0"
        Me.lblTotalIgnored.Text = "0"
        Me.lblTotalUploaded.Text = "0"
        Me.lblUploadingSize.Text = "0"
        Me.lblUploadingSize1.Text = "0"
        Me.lblUploadingSize3.Text = "0"
        Me.lblTotalFiles3.Text = "0"
        Me.lblTotalFailed3.Text = "0"
        Me.lblTotalIgnored3.Text = "0"
        Me.lblTotalUploaded3.Text = "0"
        If (Me.TabControl1.SelectedIndex = 0) Then
            StatusLoadjk()
            KFullBackup.JK_FileNameAdd()
            FillDataInRestoreGrid(False)
        ElseIf (Me.TabControl1.SelectedIndex = 1) Then
            asLoadData()
            asUploadingSize()
            StatusLoadjk()
        ElseIf (Me.TabControl1.SelectedIndex = 2) Then
            StatusLoadjk()
            FillDataInCleanTabGrid()
        End If
        asLoadCredentials()
    End Sub

    ''' <summary>
    ''' The forgot-password link reuses the change-password handler and passes empty event
    ''' arguments.
    ''' </summary>
    Private Sub btnForgotpwd_LinkClicked(sender As System.Object, e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles btnForgotpwd.LinkClicked
        On Error Resume Next

        ChangePasswordToolStripMenuItem_Click(sender, EventArgs.Empty)
    End Sub

End Class
