' Shows a status window for a Windows backup service and lets the user stop, start or install it,
' open its settings and browse its backup folder. Once a second a timer re-reads an
' AutoBackupServiceSnapshot from the application folder and copies its fields into labels, a
' progress bar, a warning strip and an activity log. The most recent snapshot is kept, and the
' button handlers decide what to do from it. Service control tries the ServiceController API
' first, then an elevated sc.exe command, and for stopping, finally the caller-supplied delegate.
Imports System.IO
Imports System.ServiceProcess

''' <summary>
''' The three delegates come from the caller and may be Nothing. Each handler checks for that before
''' calling one.
''' </summary>
Friend NotInheritable Class AutoBackupServiceMonitorForm
    Inherits Form

    ''' <summary>
    ''' Base folder passed to AutoBackupServiceSnapshot.Read. It is also where the service
    ''' executable is looked up for install and the parent of the fallback AutoBackup folder.
    ''' </summary>
    Private ReadOnly _applicationPath As String
    Private ReadOnly _startService As Func(Of Boolean)
    ''' <summary>
    ''' Stop fallback, used only after the direct stop and the elevated sc.exe stop both return
    ''' False.
    ''' </summary>
    Private ReadOnly _stopService As Func(Of Boolean)
    ''' <summary>
    ''' When Nothing, the Backup settings button does nothing.
    ''' </summary>
    Private ReadOnly _openSettings As Action
    ''' <summary>
    ''' A Windows Forms timer, since it exposes Tick. Its ticks run on the UI thread, so
    ''' RefreshStatus can set control properties directly.
    ''' </summary>
    Private ReadOnly _refreshTimer As Timer
    Private ReadOnly _statusLabel As Label
    Private ReadOnly _statusDetailLabel As Label
    Private ReadOnly _statusDot As Label
    Private ReadOnly _currentActionValue As Label
    Private ReadOnly _elapsedValue As Label
    Private ReadOnly _remainingValue As Label
    Private ReadOnly _queueValue As Label
    Private ReadOnly _lastActivityValue As Label
    Private ReadOnly _destinationValue As Label
    Private ReadOnly _safetyValue As Label
    Private ReadOnly _queueWarning As Label
    Private ReadOnly _progressBar As ProgressBar
    Private ReadOnly _progressText As Label
    Private ReadOnly _activityBox As TextBox
    Private ReadOnly _startStopButton As Button
    ''' <summary>
    ''' Nothing until the first RefreshStatus on Shown. StartStopClicked and OpenBackupFolderClicked
    ''' act on this stored reading rather than a fresh one, so it can be up to one timer interval
    ''' old.
    ''' </summary>
    Private _lastSnapshot As AutoBackupServiceSnapshot

    ''' <summary>
    ''' Builds a fixed layout with absolute coordinates. No service state is read here; the timer is
    ''' only started once the form is shown.
    ''' </summary>
    Friend Sub New(applicationPath As String, startService As Func(Of Boolean), stopService As Func(Of Boolean), openSettings As Action)
        _applicationPath = applicationPath
        _startService = startService
        _stopService = stopService
        _openSettings = openSettings

        Text = "PMS Auto Backup Status"
        StartPosition = FormStartPosition.CenterScreen
        FormBorderStyle = FormBorderStyle.FixedDialog
        MaximizeBox = False
        MinimizeBox = True
        ShowInTaskbar = True
        ClientSize = New Size(720, 646)
        BackColor = Color.FromArgb(245, 247, 250)
        Font = New Font("Segoe UI", 9.0!, FontStyle.Regular)

        ' Panels are stacked by hand: the header fills y 0–82, content starts at 82 and is 497
        ' tall, so the button panel starts at 579. Its height of 67 brings the total to 646, the
        ' ClientSize height.
        Dim headerPanel As New Panel With {
            .Location = New Point(0, 0),
            .Size = New Size(720, 82),
            .Height = 82,
            .BackColor = Color.White,
            .Padding = New Padding(20, 14, 20, 10)
        }
        Controls.Add(headerPanel)

        _statusDot = New Label With {
            .Text = "●",
            .ForeColor = Color.FromArgb(31, 157, 85),
            .Font = New Font("Segoe UI", 18.0!, FontStyle.Regular),
            .Location = New Point(20, 16),
            .Size = New Size(30, 32)
        }
        headerPanel.Controls.Add(_statusDot)

        _statusLabel = New Label With {
            .Text = "Checking Auto Backup Service...",
            .Font = New Font("Segoe UI Semibold", 13.0!, FontStyle.Bold),
            .ForeColor = Color.FromArgb(28, 38, 48),
            .Location = New Point(54, 14),
            .Size = New Size(640, 29)
        }
        headerPanel.Controls.Add(_statusLabel)

        _statusDetailLabel = New Label With {
            .Text = "Reading service and backup activity",
            .ForeColor = Color.FromArgb(90, 100, 112),
            .Location = New Point(57, 45),
            .Size = New Size(637, 23)
        }
        headerPanel.Controls.Add(_statusDetailLabel)

        Dim contentPanel As New Panel With {
            .Location = New Point(0, 82),
            .Size = New Size(720, 497),
            .Padding = New Padding(20, 15, 20, 0),
            .AutoScroll = False
        }
        Controls.Add(contentPanel)

        Dim summaryPanel As New Panel With {
            .Location = New Point(20, 15),
            .Size = New Size(680, 244),
            .BackColor = Color.White,
            .BorderStyle = BorderStyle.FixedSingle
        }
        contentPanel.Controls.Add(summaryPanel)

        ' Rows are 32 pixels apart from y 14. The last row, at 206, ends at 229, inside the
        ' 244-pixel summary panel.
        _currentActionValue = AddSummaryRow(summaryPanel, "Current action", 14, 130)
        _elapsedValue = AddSummaryRow(summaryPanel, "Elapsed time", 46, 130)
        _remainingValue = AddSummaryRow(summaryPanel, "Estimated remaining", 78, 130)
        _queueValue = AddSummaryRow(summaryPanel, "Backup queue", 110, 130)
        _lastActivityValue = AddSummaryRow(summaryPanel, "Last activity", 142, 130)
        _destinationValue = AddSummaryRow(summaryPanel, "Destination", 174, 130)
        _safetyValue = AddSummaryRow(summaryPanel, "Data safety", 206, 130)

        ' Placed at y 273, just under the summary panel, which ends at 15 + 244 = 259.
        _progressBar = New ProgressBar With {
            .Location = New Point(20, 273),
            .Size = New Size(580, 20),
            .Minimum = 0,
            .Maximum = 100,
            .Style = ProgressBarStyle.Continuous
        }
        contentPanel.Controls.Add(_progressBar)

        _progressText = New Label With {
            .Location = New Point(608, 271),
            .Size = New Size(92, 24),
            .TextAlign = ContentAlignment.MiddleRight,
            .Font = New Font("Segoe UI Semibold", 9.0!, FontStyle.Bold),
            .Text = "Waiting"
        }
        contentPanel.Controls.Add(_progressText)

        ' Hidden until RefreshStatus finds a last error or duplicate queue entries. Its colors and
        ' text are set there.
        _queueWarning = New Label With {
            .Location = New Point(20, 300),
            .Size = New Size(680, 36),
            .BackColor = Color.FromArgb(255, 246, 221),
            .ForeColor = Color.FromArgb(126, 86, 0),
            .Padding = New Padding(9, 8, 9, 5),
            .Visible = False
        }
        contentPanel.Controls.Add(_queueWarning)

        Dim activityTitle As New Label With {
            .Location = New Point(20, 344),
            .Size = New Size(680, 23),
            .Text = "Recent service activity",
            .Font = New Font("Segoe UI Semibold", 10.0!, FontStyle.Bold),
            .ForeColor = Color.FromArgb(28, 38, 48)
        }
        contentPanel.Controls.Add(activityTitle)

        _activityBox = New TextBox With {
            .Location = New Point(20, 370),
            .Size = New Size(680, 112),
            .Multiline = True,
            .ReadOnly = True,
            .ScrollBars = ScrollBars.Vertical,
            .BackColor = Color.White,
            .Font = New Font("Consolas", 8.5!, FontStyle.Regular),
            .Text = "Waiting for the service log..."
        }
        contentPanel.Controls.Add(_activityBox)

        Dim buttonPanel As New Panel With {
            .Location = New Point(0, 579),
            .Size = New Size(720, 67),
            .Height = 67,
            .BackColor = Color.White,
            .Padding = New Padding(20, 14, 20, 12)
        }
        Controls.Add(buttonPanel)

        ' The initial caption is replaced by the first RefreshStatus, which picks the caption from
        ' the service state.
        _startStopButton = CreateButton("Stop now", 20, 118, Color.FromArgb(205, 54, 54), Color.White)
        AddHandler _startStopButton.Click, AddressOf StartStopClicked
        buttonPanel.Controls.Add(_startStopButton)

        Dim settingsButton = CreateButton("Backup settings", 148, 140, Color.FromArgb(30, 120, 210), Color.White)
        AddHandler settingsButton.Click, AddressOf SettingsClicked
        buttonPanel.Controls.Add(settingsButton)

        Dim folderButton = CreateButton("Open backup folder", 298, 150, Color.FromArgb(233, 237, 242), Color.FromArgb(35, 45, 55))
        AddHandler folderButton.Click, AddressOf OpenBackupFolderClicked
        buttonPanel.Controls.Add(folderButton)

        Dim closeButton = CreateButton("Close", 588, 112, Color.FromArgb(233, 237, 242), Color.FromArgb(35, 45, 55))
        ' Closing raises FormClosed, where the refresh timer is stopped and disposed.
        AddHandler closeButton.Click, Sub() Close()
        buttonPanel.Controls.Add(closeButton)

        _refreshTimer = New Timer With {.Interval = 1000}
        AddHandler _refreshTimer.Tick, AddressOf RefreshTimerTick
        ' The first refresh runs on Shown rather than in the constructor, so the window appears
        ' before the first snapshot read.
        AddHandler Shown, AddressOf MonitorShown
        AddHandler FormClosed, AddressOf MonitorClosed
    End Sub

    ''' <summary>
    ''' Adds a caption/value label pair at the given top and returns the value label for
    ''' RefreshStatus to update. The value width comes from the parent: 680 − 130 − 14 = 536 pixels.
    ''' AutoEllipsis truncates longer text such as deep paths.
    ''' </summary>
    Private Function AddSummaryRow(parent As Control, caption As String, top As Integer, valueLeft As Integer) As Label
        Dim captionLabel As New Label With {
            .Text = caption,
            .Location = New Point(14, top),
            .Size = New Size(116, 23),
            .ForeColor = Color.FromArgb(94, 104, 116)
        }
        parent.Controls.Add(captionLabel)

        Dim valueLabel As New Label With {
            .Text = "-",
            .AutoEllipsis = True,
            .Location = New Point(valueLeft, top),
            .Size = New Size(parent.Width - valueLeft - 14, 23),
            .ForeColor = Color.FromArgb(28, 38, 48),
            .Font = New Font("Segoe UI Semibold", 9.0!, FontStyle.Bold)
        }
        parent.Controls.Add(valueLabel)
        Return valueLabel
    End Function

    ''' <summary>
    ''' All buttons share y 14 and height 38 inside the 67-pixel button panel. Only position, width
    ''' and colors vary.
    ''' </summary>
    Private Function CreateButton(caption As String, left As Integer, width As Integer, background As Color, foreground As Color) As Button
        Return New Button With {
            .Text = caption,
            .Location = New Point(left, 14),
            .Size = New Size(width, 38),
            .BackColor = background,
            .ForeColor = foreground,
            .FlatStyle = FlatStyle.Flat,
            .Cursor = Cursors.Hand,
            .Font = New Font("Segoe UI Semibold", 9.0!, FontStyle.Bold),
            .UseVisualStyleBackColor = False
        }
    End Function

    ''' <summary>
    ''' Refreshes once right away, so the placeholder text does not stay up for the first one-second
    ''' interval.
    ''' </summary>
    Private Sub MonitorShown(sender As Object, e As EventArgs)
        RefreshStatus()
        _refreshTimer.Start()
    End Sub

    ''' <summary>
    ''' Stopping and disposing the timer ends the ticks that would otherwise keep calling
    ''' RefreshStatus on the closed form.
    ''' </summary>
    Private Sub MonitorClosed(sender As Object, e As FormClosedEventArgs)
        _refreshTimer.Stop()
        _refreshTimer.Dispose()
    End Sub

    Private Sub RefreshTimerTick(sender As Object, e As EventArgs)
        RefreshStatus()
    End Sub

    ''' <summary>
    ''' Called on Shown, on every tick and at the end of StartStopClicked. It stores the snapshot
    ''' first so the button handlers see the same values the screen shows.
    ''' </summary>
    Private Sub RefreshStatus()
        _lastSnapshot = AutoBackupServiceSnapshot.Read(_applicationPath)
        Dim snapshot = _lastSnapshot

        _statusLabel.Text = snapshot.ServiceDescription
        _statusDetailLabel.Text = snapshot.ServiceDetail

        ' Three dot colors: active, installed but not active, and not installed.
        If snapshot.IsActive Then
            _statusDot.ForeColor = Color.FromArgb(31, 157, 85)
        ElseIf snapshot.Installed Then
            _statusDot.ForeColor = Color.FromArgb(205, 54, 54)
        Else
            _statusDot.ForeColor = Color.FromArgb(138, 148, 158)
        End If

        ' When the service is missing or stopped, the snapshot's CurrentAction is ignored in favor
        ' of a fixed explanation.
        If Not snapshot.Installed Then
            _currentActionValue.Text = "No backup is running (service is not installed)"
        ElseIf Not snapshot.IsActive Then
            _currentActionValue.Text = "No backup is running (service is stopped)"
        Else
            _currentActionValue.Text = If(String.IsNullOrWhiteSpace(snapshot.CurrentAction), "Waiting for activity", snapshot.CurrentAction)
        End If
        _elapsedValue.Text = snapshot.ElapsedText
        _remainingValue.Text = snapshot.EstimatedRemainingText
        _queueValue.Text = snapshot.QueueText
        _lastActivityValue.Text = snapshot.LastActivityText
        _destinationValue.Text = If(String.IsNullOrWhiteSpace(snapshot.DestinationPath), "Not available", snapshot.DestinationPath)
        _safetyValue.Text = snapshot.SafetyText
        _activityBox.Text = snapshot.RecentActivity

        ' The strip shows for either condition, and a last error takes precedence over duplicates.
        ' When neither applies it is hidden and keeps its old text.
        _queueWarning.Visible = Not String.IsNullOrWhiteSpace(snapshot.LastError) OrElse snapshot.DuplicateJobs > 0
        If Not String.IsNullOrWhiteSpace(snapshot.LastError) Then
            _queueWarning.BackColor = Color.FromArgb(255, 232, 232)
            _queueWarning.ForeColor = Color.FromArgb(145, 30, 30)
            _queueWarning.Text = "Last error: " & snapshot.LastError
        ElseIf snapshot.DuplicateJobs > 0 Then
            _queueWarning.BackColor = Color.FromArgb(255, 246, 221)
            _queueWarning.ForeColor = Color.FromArgb(126, 86, 0)
            ' N0 gives culture-formatted thousands separators, for example 1234 becomes "1,234".
            _queueWarning.Text = snapshot.DuplicateJobs.ToString("N0") & " duplicate queue entries detected. PMS will remove exact duplicates when it next saves auto-backup settings."
        End If

        If snapshot.ProgressPercent.HasValue Then
            _progressBar.Style = ProgressBarStyle.Continuous
            ' Value is clamped because ProgressBar.Value throws outside Minimum..Maximum. A
            ' reported 130 sets the bar to 100, while the text still shows "130%".
            _progressBar.Value = Math.Max(0, Math.Min(100, snapshot.ProgressPercent.Value))
            _progressText.Text = snapshot.ProgressPercent.Value.ToString() & "%"
        ElseIf snapshot.IsActive Then
            ' Active with no percentage means the work has no measurable progress, so the bar
            ' switches to an animated marquee.
            _progressBar.Style = ProgressBarStyle.Marquee
            _progressText.Text = "Working"
        Else
            _progressBar.Style = ProgressBarStyle.Continuous
            _progressBar.Value = 0
            _progressText.Text = "Stopped"
        End If

        ' The caption order must match the branch order in StartStopClicked: active, then not
        ' installed, then unsafe build, then startable.
        If snapshot.IsActive Then
            _startStopButton.Text = "Stop now"
            _startStopButton.BackColor = Color.FromArgb(205, 54, 54)
        ElseIf Not snapshot.Installed Then
            _startStopButton.Text = "Install service"
            _startStopButton.BackColor = Color.FromArgb(31, 157, 85)
        ElseIf Not snapshot.IsSafeServiceBuild Then
            _startStopButton.Text = "Update required"
            _startStopButton.BackColor = Color.FromArgb(138, 148, 158)
        Else
            _startStopButton.Text = "Start service"
            _startStopButton.BackColor = Color.FromArgb(31, 157, 85)
        End If
    End Sub

    ''' <summary>
    ''' Branches on the stored snapshot. A Nothing snapshot falls through to the start path, where
    ''' only the direct start is attempted.
    ''' </summary>
    Private Sub StartStopClicked(sender As Object, e As EventArgs)
        If _lastSnapshot IsNot Nothing AndAlso _lastSnapshot.IsActive Then
            Dim result = MessageBox.Show(
                "Stop the Auto Backup Service now?" & Environment.NewLine & Environment.NewLine &
                "The current copy will be interrupted and can run again after the service is restarted.",
                "Stop Auto Backup",
                MessageBoxButtons.YesNo,
                MessageBoxIcon.Warning)
            If result <> DialogResult.Yes Then Return

            ' Stop attempts escalate: direct ServiceController, then elevated sc.exe, then the
            ' caller's delegate. Each runs only if the previous one returned False.
            Dim stopped = TryStopServiceDirectly()
            If Not stopped Then stopped = TryRunElevatedServiceCommand("stop")
            If Not stopped AndAlso _stopService IsNot Nothing Then stopped = _stopService()
            If Not stopped Then MessageBox.Show("Windows did not stop the service. Administrator permission may be required.", "Auto Backup Service", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Else
            ' Installing is refused outright when the executable found is not a safe build. No
            ' confirmation dialog is shown in that case.
            If _lastSnapshot IsNot Nothing AndAlso Not _lastSnapshot.Installed Then
                If Not _lastSnapshot.IsSafeServiceBuild Then
                    MessageBox.Show("A safe Auto Backup Service executable (version 1.1 or later) was not found. PMS will not install an older build.", "Auto Backup Service", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Return
                End If

                Dim installResult = MessageBox.Show(
                    "Install the safe Auto Backup Service?" & Environment.NewLine & Environment.NewLine &
                    "Installation will not start a backup. Review Backup settings, then use Start service when ready.",
                    "Install Auto Backup Service",
                    MessageBoxButtons.YesNo,
                    MessageBoxIcon.Question)
                If installResult = DialogResult.Yes Then
                    ' A True result only means the installer process was launched. The installed
                    ' state appears on a later refresh.
                    If Not TryInstallService() Then
                        MessageBox.Show("The installer could not be opened. Administrator permission may be required.", "Auto Backup Service", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    End If
                End If
                Return
            End If

            If _lastSnapshot IsNot Nothing AndAlso Not _lastSnapshot.IsSafeServiceBuild Then
                MessageBox.Show("The installed Auto Backup executable is an older unsafe build. Update it to version 1.1 or later before starting.", "Auto Backup Service", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Return
            End If

            Dim started = TryStartServiceDirectly()
            ' The elevated sc.exe start is tried only when the snapshot says the service is
            ' installed.
            If Not started AndAlso _lastSnapshot IsNot Nothing AndAlso _lastSnapshot.Installed Then started = TryRunElevatedServiceCommand("start")
            If Not started Then MessageBox.Show("The service could not be started. Check the installer and Windows service permissions.", "Auto Backup Service", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End If
        ' Refreshes immediately after any action, though a requested stop or start may still be
        ' pending at this point.
        RefreshStatus()
    End Sub

    ''' <summary>
    ''' Reports success when a stop was requested or is already in effect; it does not wait for the
    ''' Stopped state. Any exception, such as a missing service or denied access, returns False so
    ''' the caller moves on to the elevated command.
    ''' </summary>
    Private Function TryStopServiceDirectly() As Boolean
        Try
            Using controller As New ServiceController("AutoBackupService")
                controller.Refresh()
                If controller.Status = ServiceControllerStatus.Stopped OrElse controller.Status = ServiceControllerStatus.StopPending Then Return True
                If controller.CanStop Then
                    controller.Stop()
                    Return True
                End If
            End Using
        Catch
        End Try
        Return False
    End Function

    ''' <summary>
    ''' Only a Stopped service is started. Paused or StopPending states return False. Start() is not
    ''' awaited, so True means "requested" or "already running".
    ''' </summary>
    Private Function TryStartServiceDirectly() As Boolean
        Try
            Using controller As New ServiceController("AutoBackupService")
                controller.Refresh()
                If controller.Status = ServiceControllerStatus.Running OrElse controller.Status = ServiceControllerStatus.StartPending Then Return True
                If controller.Status = ServiceControllerStatus.Stopped Then
                    controller.Start()
                    Return True
                End If
            End Using
        Catch
        End Try
        Return False
    End Function

    ''' <summary>
    ''' UseShellExecute with the runas verb asks Windows to elevate sc.exe. True means only that the
    ''' process launched, not that the command succeeded. Declining the elevation prompt makes
    ''' Process.Start throw, which returns False.
    ''' </summary>
    Private Function TryRunElevatedServiceCommand(commandName As String) As Boolean
        Try
            Dim info As New ProcessStartInfo("sc.exe", commandName & " AutoBackupService") With {
                .UseShellExecute = True,
                .Verb = "runas",
                .WindowStyle = ProcessWindowStyle.Hidden
            }
            Process.Start(info)
            Return True
        Catch
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Looks for InstallUtil under the Windows folder's .NET Framework directory and for the
    ''' service executable in the application folder. If either is missing it returns False without
    ''' launching anything.
    ''' </summary>
    Private Function TryInstallService() As Boolean
        Try
            Dim windowsDirectory = Environment.GetFolderPath(Environment.SpecialFolder.Windows)
            Dim installUtilPath = Path.Combine(windowsDirectory, "Microsoft.NET", "Framework", "v4.0.30319", "InstallUtil.exe")
            Dim servicePath = Path.Combine(_applicationPath, "AutoBackupServiceNet4.exe")
            If Not File.Exists(installUtilPath) OrElse Not File.Exists(servicePath) Then Return False

            ' The service path is quoted so a folder containing spaces is passed as a single
            ' argument.
            Dim info As New ProcessStartInfo(installUtilPath, "/i """ & servicePath & """") With {
                .UseShellExecute = True,
                .Verb = "runas",
                .WindowStyle = ProcessWindowStyle.Hidden
            }
            Process.Start(info)
            Return True
        Catch
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Hides the monitor while the settings delegate runs, and the Finally block restores it even
    ''' if the delegate throws. The IsDisposed check avoids calling Show on a form that was disposed
    ''' meanwhile.
    ''' </summary>
    Private Sub SettingsClicked(sender As Object, e As EventArgs)
        If _openSettings Is Nothing Then Return
        Dim monitorVisible = Visible
        Try
            If monitorVisible Then Hide()
            _openSettings()
        Catch ex As Exception
            MessageBox.Show("Backup settings could not be opened: " & ex.Message, "Auto Backup Service", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            If monitorVisible AndAlso Not IsDisposed Then
                Show()
                BringToFront()
                Activate()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Uses the snapshot's destination only if that directory exists. Otherwise it falls back to an
    ''' AutoBackup folder under the application path.
    ''' </summary>
    Private Sub OpenBackupFolderClicked(sender As Object, e As EventArgs)
        Dim folder As String = Nothing
        If _lastSnapshot IsNot Nothing Then
            folder = _lastSnapshot.DestinationPath
        End If
        If String.IsNullOrWhiteSpace(folder) OrElse Not Directory.Exists(folder) Then
            folder = Path.Combine(_applicationPath, "AutoBackup")
        End If

        Try
            ' Creating the fallback folder means Explorer always receives an existing path.
            If Not Directory.Exists(folder) Then Directory.CreateDirectory(folder)
            ' Quoting keeps a path with spaces as one Explorer argument.
            Process.Start(New ProcessStartInfo("explorer.exe", """" & folder & """") With {.UseShellExecute = True})
        Catch ex As Exception
            MessageBox.Show("Backup folder could not be opened: " & ex.Message, "Auto Backup Service", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub
End Class
