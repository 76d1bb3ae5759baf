' Decides which single panel the cloud backup form shows on load. It hides every status panel,
' then checks connectivity. If offline, it shows the no-internet box and hands off to Timer1,
' which re-checks every five seconds. When online, it makes sure the local AutoBackup folders
' exist, fills in the licence fields, prefills any saved cloud password, then asks the web service
' for the drive status. The returned status string picks one panel. The flag
' common.pmsInternetConnected is written by both the load handler and the timer handler.
Imports System.ServiceProcess
Imports System.IO
Imports System.Data.SqlClient
Imports PmsGstValidation


Partial Public Class JK_FrmCloudBackupAndRestore
  Inherits Form

  Private Async Sub JK_FrmCloudBackupAndRestore_Load(sender As Object, e As EventArgs) Handles MyBase.Load
    ' Runs before the panel reset and outside any Try block.
    Call InstallLocalSyncBackupTab()
    Try
      ' Fresh Load — hide stale panels so only the correct one is shown below.
      GbnoInternet.Visible = False
      GBfreeTrialFor.Visible = False
      GbLicenseExpired.Visible = False
      GBRenewal.Visible = False
      GBoxChangePwd.Visible = False
      GroupBoxPwdVerify.Visible = False
      GbapplyPwdProtection.Visible = False
      GbremovePwdProtection.Visible = False
      GroupBoxotpverification.Visible = False
      Panel3.Visible = False
      btnRefresh.Visible = False
      ' Every later branch gives Panellic this same size and location, so it stays the fixed host
      ' for the status boxes.
      Panellic.Size = New Size(957, 465)
      Panellic.Location = New Point(0, 47)
      Panellic.Visible = True
    Catch ex As Exception
    End Try

    Try
      lbinternetCon.Text = "Checking cloudserver.example..."
      ' The await hands control back to the message loop, so the form can be closed before this
      ' resumes. The IsDisposed check then stops any further work on controls.
      Dim isConnected As Boolean = Await _brilelioInternetProbe.CheckAsync(1800)
      ' This shared flag is read again below and is refreshed by Timer1_Tick on each retry.
      common.pmsInternetConnected = isConnected
      If IsDisposed Then Exit Sub
      If common.pmsInternetConnected = False Then
        GbnoInternet.Size = New Size(757, 374)
        GbnoInternet.Location = New Point(103, 33)
        GbnoInternet.Visible = True
        PictureBox4.Visible = True
        lbinternetCon.Text = "Internet unavailable - retry"
        ' Forces the offline message to paint at once.
        Application.DoEvents()
      End If
    Catch
    End Try
    If common.pmsInternetConnected = False Then
      ' Internet not available — retry every 5s
      Timer1.Interval = 5000
      ' Exiting here skips the folder setup and the service call until Timer1 sees the connection
      ' return.
      Timer1.Start()
      Exit Sub
    End If


    Try
      'checking cloud drive folder and creating if does not exist'
      If Directory.Exists(Application.StartupPath & "\AutoBackup") = False Then
        ' Each folder is created only when it is missing, so repeated loads leave existing backups
        ' alone.
        Directory.CreateDirectory(Application.StartupPath & "\AutoBackup")
      End If
      If Directory.Exists(Application.StartupPath & "\AutoBackup\upload") = False Then
        Directory.CreateDirectory(Application.StartupPath & "\AutoBackup\Upload")
      End If
      If Directory.Exists(Application.StartupPath & "\AutoBackup\download") = False Then
        Directory.CreateDirectory(Application.StartupPath & "\AutoBackup\download")
      End If
      TxtLicenseNo.Text = asMdlXML.RegistrationNo
      lblRegNo.Text = asMdlXML.RegistrationNo
      lblPassword.Text = pms.D_pwd
      lblMasterFileDB.Text = "pms"
      Try
        ' Errors here are swallowed so that panel setup can still go on.
        StatusLoadjk()
      Catch ex As Exception
      End Try

      If common.pmsInternetConnected = False Then
        GBoxChangePwd.Visible = False
        GbapplyPwdProtection.Visible = False
        GbremovePwdProtection.Visible = False
        GbActivateCdrive.Visible = False
        GbLicenseExpired.Visible = False
        GroupBoxPwdVerify.Visible = False
        GroupBoxotpverification.Visible = False
        Panellic.Size = New Size(957, 465)
        Panellic.Location = New Point(0, 47)
        GbnoInternet.Size = New Size(757, 374)
        GbnoInternet.Location = New Point(103, 33)
        Panellic.Visible = True
        btnRefresh.Visible = False
        GbnoInternet.Visible = True
        PictureBox4.Visible = False
        lbinternetCon.Text = "Internet Is Not Available."
        Application.DoEvents()
        Exit Sub
      Else

        Try
          Panel3.Visible = False
          btnRefresh.Visible = False
          Panellic.Size = New Size(957, 465)
          Panellic.Location = New Point(0, 47)
          Panellic.Visible = True
          GbnoInternet.Visible = True
          ' This message is painted by DoEvents before the blocking web service call below, so the
          ' user sees progress while the UI thread waits.
          lbinternetCon.Text = "Verifying your PMS Cloud Drive..."
          PictureBox4.Visible = True
          Application.DoEvents()

        Catch ex As Exception
        End Try

        'autofilling the saved pwd if any in the appsettings'
        Try
          Dim _MyAppSetting As New MyAppSettingClassjk
          Dim FinalCloudPwd As String = String.Empty

          Try
            ' If the lookup fails, FinalCloudPwd stays empty and the checkbox and password box are
            ' left untouched.
            FinalCloudPwd = _MyAppSetting.GetSettingPropertyValuejk("CloudDrivePwd")
          Catch ex As Exception
          End Try

          If FinalCloudPwd <> String.Empty Then

            chkSavePwd.CheckState = CheckState.Checked
            txtpwd_pv.Text = FinalCloudPwd

          End If

        Catch ex As Exception
        End Try

      End If

    Catch ex As Exception
    End Try

    'checking whether pmscloud is active or trial'
    Try
      Dim stCheckStatus As String = "FAILED"
      Dim wsObj As New com.dynodesoft.pmsWebService
      Dim dtoexpdate As String

      ' Starts as today's date in dd/MM/yyyy form and is passed to the service. The same variable
      ' is later shown as the expiry date.
      dtoexpdate = Format(DateAndTime.Today, "dd/MM/yyyy")

      stCheckStatus = wsObj.JK_WSCheckpmsdriveServices(asMdlXML.RegistrationNo, dtoexpdate, True)

      Try
        Panel3.Visible = False
        btnRefresh.Visible = False
        Panellic.Size = New Size(957, 465)
        Panellic.Location = New Point(0, 47)
        Panellic.Visible = True
        GbnoInternet.Visible = False
      Catch ex As Exception
      End Try

      If stCheckStatus = "OK" Then

        If dtoexpdate.Trim <> "" Then
          ' The warning threshold is 15 days. For example, a date 10 days away gives DateDiff 10,
          ' which is not above 15, so the red "expires on" text is shown. A date 30 days away
          ' shows the plain "active until" text.
          If DateDiff(DateInterval.Day, Date.Now, CDate(dtoexpdate)) > 15 Then
            Label29.Text = "PMS Cloud Drive active until " & dtoexpdate & "."
          Else
            Label29.Text = "PMS Cloud Drive expires on " & dtoexpdate & "."
            Label29.ForeColor = Color.FromArgb(234, 12, 12)
          End If
        Else
          Label29.Text = ""
        End If

        ' An OK status asks for the cloud password before going on. The licence number is
        ' prefilled and the cursor is placed in the password box.
        GroupBoxPwdVerify.Size = New Size(757, 374)
        GroupBoxPwdVerify.Location = New Point(103, 33)
        GroupBoxPwdVerify.Visible = True
        txtlicno_pv.Text = asMdlXML.RegistrationNo
        txtpwd_pv.Focus()

      ElseIf stCheckStatus = "DIRECT" Then

        If dtoexpdate.Trim <> "" Then
          If DateDiff(DateInterval.Day, Date.Now, CDate(dtoexpdate)) > 15 Then
            Label29.Text = "PMS Cloud Drive active until " & dtoexpdate & "."
          Else
            Label29.Text = "PMS Cloud Drive expires on " & dtoexpdate & "."
            Label29.ForeColor = Color.FromArgb(234, 12, 12)
          End If
        Else
          Label29.Text = ""
        End If

        ' A DIRECT status skips the password step and opens the main Panel3 straight away, then
        ' loads status, file names, the restore grid and credentials.
        Panel3.Visible = True
        Panellic.Visible = False
        btnRefresh.Visible = True

        Try
          TabControl1.SelectedIndex = 0
          StatusLoadjk()
          KFullBackup.JK_FileNameAdd()
          FillDataInRestoreGrid(True)
          asLoadCredentials()
        Catch ex As Exception
          Try
            ' If any of those loads fails, the form falls back to the message panel showing the
            ' exception text, followed by a message box.
            Panel3.Visible = False
            Panellic.Size = New Size(957, 465)
            Panellic.Location = New Point(0, 47)
            Panellic.Visible = True
            btnRefresh.Visible = False
            GbnoInternet.Visible = True
            lbinternetCon.AutoSize = True
            lbinternetCon.Text = ex.Message
            Application.DoEvents()
            PictureBox4.Visible = True
          Catch ex5 As Exception
          End Try
          MsgBox(ex.Message)
        End Try

      ElseIf stCheckStatus = "FAILED" Then

        ' A FAILED status shows the licence-expired box with the registration number filled in.
        GbLicenseExpired.Size = New Size(757, 374)
        GbLicenseExpired.Location = New Point(103, 33)
        GbLicenseExpired.Visible = True
        txtErrLicno.Text = asMdlXML.RegistrationNo

      ElseIf stCheckStatus = "TRIAL" Then

        ShowFirstTimeCloudDrivePresentation()

      ElseIf stCheckStatus = "RENEWAL" Then

        ShowRenewalCloudDrivePresentation()

      Else
        ' Any other status string is shown word for word in the no-internet panel.
        Try
          Panel3.Visible = False
          Panellic.Size = New Size(957, 465)
          Panellic.Location = New Point(0, 47)
          Panellic.Visible = True
          btnRefresh.Visible = False
          GbnoInternet.Visible = True
          lbinternetCon.Text = stCheckStatus.ToString
          Application.DoEvents()
          PictureBox4.Visible = True
        Catch ex6 As Exception
        End Try
      End If

    Catch ex As Exception

      ' Exceptions from the service call or from any branch end up here. They show a "not
      ' responding" message and then the exception in a message box.
      Try
        Panel3.Visible = False
        Panellic.Size = New Size(957, 465)
        Panellic.Location = New Point(0, 47)
        Panellic.Visible = True
        btnRefresh.Visible = False
        GbnoInternet.Visible = True
        lbinternetCon.Text = "PMS Cloud server is not responding"

        Application.DoEvents()
        PictureBox4.Visible = True

      Catch ex1 As Exception
      End Try
      MsgBox(ex.Message)

    End Try


  End Sub

  Private Async Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
    ' Stopping first keeps ticks from piling up while the check is awaited. The timer is started
    ' again only when the connection is still down.
    Timer1.Stop()
    Try
      Dim isConnected As Boolean = Await _brilelioInternetProbe.CheckAsync(1800)
      common.pmsInternetConnected = isConnected
      ' The form may have closed during the await.
      If IsDisposed Then Exit Sub
      If common.pmsInternetConnected Then
        ' Internet restored — reload the form properly
        JK_CloudBackupAndRestore_Load(Me)
      Else
        GbnoInternet.Visible = True
        lbinternetCon.Text = "Internet unavailable - retry"
        Timer1.Interval = 5000
        Timer1.Start()
      End If
    Catch
      ' A failed check counts as offline and schedules another try in five seconds.
      lbinternetCon.Text = "Internet unavailable - retry"
      Timer1.Interval = 5000
      Timer1.Start()
    End Try
  End Sub

End Class
