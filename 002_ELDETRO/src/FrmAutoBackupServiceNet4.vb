' Administrator-only Windows Forms screen that controls the backup service. On load it awaits
' ShowStatusOfService. Stop and Restart drive the service through ServiceController and record a
' DbStatus code in the ServiceStatus table of the DatenrService database. DisableButton reads that
' code back to decide which of Start and Stop is enabled. Restart, and Stop when no service
' process is found, write the code before calling it.
Imports System.ComponentModel
Imports System.IO
Imports System.ServiceProcess
Imports System.Security.Permissions
Imports System.Security.Principal

''' <summary>
''' The demand is checked against the current thread principal; a caller outside the Administrators
''' role gets a SecurityException.
''' </summary>
<PrincipalPermission(SecurityAction.Demand, role:="Administrators")>
Public Class FrmAutoBackupServiceNet4
    Inherits Form

    Sub New()
        InitializeComponent()
    End Sub

    Private Sub FrmAutoBackupServiceNet4_Closing(sender As Object, e As CancelEventArgs) Handles Me.Closing

    End Sub

    Private Async Sub FrmAutoBackupServiceNet4_Load(sender As Object, e As EventArgs) Handles Me.Load
        Await ShowStatusOfService()

    End Sub

    ''' <summary>
    ''' Returns the first installed service whose name matches exactly, case-sensitively, or
    ''' Nothing.
    ''' </summary>
    Private Function ControlAutoBackupService(ServiceName As String) As ServiceController

        Dim installedServices As ServiceController() = System.ServiceProcess.ServiceController.GetServices()

        For Each Service As ServiceController In installedServices
            If Service.ServiceName = ServiceName Then
                Return Service
            End If
        Next

        Return Nothing

    End Function

    Private Async Sub BtnStop_Click(sender As Object, e As EventArgs) Handles BtnStop.Click

        Dim stopFlag As Boolean = False

        If Environment.ProcessorCount <> 0 Then

            Dim serviceStatus As ServiceController = ControlAutoBackupService("AutoBackupService")

            ' The branch depends on whether a service process exists, not on the reported service
            ' status.
            If System.Diagnostics.Process.GetProcessesByName("AutoBackupServiceNet4").Length > 0 Then

                If Not serviceStatus Is Nothing Then
                    ' ServiceController.Stop sends the request and returns without waiting for the
                    ' Stopped state.
                    serviceStatus.Stop()

                    Call updateDatenrServiceDb()

                    stopFlag = True
                    Me.LblStatus.Text = "Stopped"
                    LblStatus.BackColor = Color.Red
                    Me.LblStatus.ForeColor = Color.White
                    LblStatus.Refresh()

                    ProgressBar.Visible = False
                    FlexAutoBackup.Redraw = True

                    FlexAutoBackup.Visible = True

                    Await Me.DisableButton()
                    Dim msg As String = Me.CurrentStatus()
                    MsgBox("Auto Backup Service Stopped")

                End If

            Else

                ' No process is running, so the service is not asked to stop; only DbStatus is set
                ' to 2 and the UI updated.
                If Not serviceStatus Is Nothing Then
                    Await DbOperationHandlerClass.InsUpdDelDbQueryAsync("UPDATE ServiceStatus SET DbStatus = 2", SystemTables.DatenrService)

                    Me.LblStatus.Text = "Stopped"
                    LblStatus.BackColor = Color.Red
                    Me.LblStatus.ForeColor = Color.White
                    LblStatus.Refresh()


                    FlexAutoBackup.Visible = True

                    Await Me.DisableButton()
                    Dim msg As String = Me.CurrentStatus()

                    MsgBox("Auto Backup Service Stopped")
                    stopFlag = True
                End If

            End If

            ' Applies the same hidden progress bar and visible grid after either stop branch.
            If stopFlag = True Then
                ProgressBar.Visible = False
                FlexAutoBackup.Redraw = True
                FlexAutoBackup.Visible = True
            End If

        End If

    End Sub

    Private Sub BtnStart_Click(sender As Object, e As EventArgs) Handles BtnStart.Click

    End Sub

    Private Sub BtnHide_Click(sender As Object, e As EventArgs) Handles BtnHide.Click

    End Sub

    Private Sub BtnDelete_Click(sender As Object, e As EventArgs) Handles BtnDelete.Click

    End Sub

    Private Sub BtnRestart_Click(sender As Object, e As EventArgs)

    End Sub

    Private Sub BtnShow_Click(sender As Object, e As EventArgs) Handles BtnShow.Click

    End Sub


    ''' <summary>
    ''' Reads the first column of the first ServiceStatus row, so that table needs at least one row.
    ''' A value of 0 enables Stop; any other value enables Start.
    ''' </summary>
    Private Async Function DisableButton() As Task

        Dim RetdataSet As DataSet
        Dim sqlSelectQuery As String = "SELECT * FROM ServiceStatus"
        RetdataSet = Await DbOperationHandlerClass.SelectQueryInDataSetAsync(sqlSelectQuery, SystemTables.DatenrService)

        Dim db As Integer
        db = RetdataSet.Tables(0).Rows(0).Item(0)

        If db = 0 Then
            BtnStart.Enabled = False
            BtnStop.Enabled = True
        Else
            BtnStart.Enabled = True
            BtnStop.Enabled = False
        End If

    End Function

    ''' <summary>
    ''' Stops and restarts the service, then may set DbStatus to 0 based on the value read before
    ''' the restart and on whether the job configuration file exists.
    ''' </summary>
    Private Async Sub BtnRestart_Click_1(sender As Object, e As EventArgs) Handles BtnRestart.Click


        Dim stopFlag As Boolean = False
        Dim IsBackup As Boolean
        Dim ApplicationStartUpPath As String = System.Windows.Forms.Application.StartupPath
        Dim BackUpConfigFilePath As String = ApplicationStartUpPath & "\AutoBackupServiceLocation.txt"

        ' Only the presence of AutoBackupServiceLocation.txt is checked; its contents are not read
        ' here.
        If File.Exists(BackUpConfigFilePath) Then
            IsBackup = True
        Else
            IsBackup = False
        End If

        If Environment.ProcessorCount <> 0 Then

            Dim serviceStatus As ServiceController = ControlAutoBackupService("AutoBackupService")
            Dim retDataSet As DataSet


            ' Read before this method writes 2, so the later check sees the earlier DbStatus
            ' value.
            Dim sqlSelectQuery = "SELECT DbStatus FROM ServiceStatus"
            retDataSet = Await DbOperationHandlerClass.SelectQueryInDataSetAsync(sqlSelectQuery, SystemTables.DatenrService)

            serviceStatus.Stop()
            Await DbOperationHandlerClass.InsUpdDelDbQueryAsync("UPDATE ServiceStatus SET DbStatus = 2", SystemTables.DatenrService)

            Call updateDatenrServiceDb()

            LblStatus.Text = "Stopped"
            LblStatus.BackColor = Color.Red
            LblStatus.ForeColor = Color.White
            LblStatus.Refresh()
            Await DisableButton()


            ProgressBar.Visible = False
            FlexAutoBackup.Redraw = True
            FlexAutoBackup.Visible = True

            ' Start follows the Stop request directly, with no wait for the service to reach
            ' Stopped.
            serviceStatus.Start()

            LblStatus.Text = "Running"
            LblStatus.BackColor = Color.Green
            LblStatus.ForeColor = Color.White
            LblStatus.Refresh()
            Await DisableButton()

            ProgressBar.Visible = True

            updateDatenrServiceDb()
            refreshLogGrid()

            If retDataSet.Tables(0).Rows.Count > 0 Then
                ' Previous values 1 or 2 are reset to 0 when a configuration file exists; a
                ' previous 0, or no row, leaves DbStatus at 2.
                If retDataSet.Tables(0).Rows(0).Item(0) = 2 OrElse retDataSet.Tables(0).Rows(0).Item(0) = 1 Then
                    If IsBackup = True Then

                        Await DbOperationHandlerClass.InsUpdDelDbQueryAsync("UPDATE ServiceStatus SET DbStatus = 0", SystemTables.DatenrService)

                    End If

                End If

            End If

        End If

        MsgBox("Auto Backup Service Restarted")

    End Sub


    Private Sub FlexAutoBackup_DblClick(sender As Object, e As EventArgs) Handles FlexAutoBackup.DblClick

    End Sub

End Class
