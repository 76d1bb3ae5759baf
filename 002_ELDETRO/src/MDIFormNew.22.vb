' Wires up the main form's Advance button and memory-mode control, and makes sure a reachable
' local SQL Server exists before the Advance tool is launched. The click handler finds
' Launch-OfflineDb.cmd by probing folders relative to the startup path.
' EnsureOfflineSqlServerReady then probes candidate server names, trying to start each one's
' Windows service, and writes the first name that accepts a connection into the tool's appsettings
' files. If no server answers, it validates or downloads an installer, runs it elevated and polls
' .\SQLEXPRESS for up to three minutes; after that it falls back to a Retry/Cancel loop behind a
' manual download page. Every long wait runs on the UI thread and pumps Application.DoEvents so
' the windows keep painting.
Imports PMSWNET.Shared
Imports PMSWNET.SharedVariables
Imports System.Net
Imports System.Text
Imports System.Text.RegularExpressions
Imports System.ComponentModel
Imports System.Threading
Imports System.IO
Imports PmsRmAppNet4V2.DataBaseClass
Imports pmsCommonNet4v2
Partial Class MDIFormNew
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Applies the chosen mode, then reads it back into the control so the control shows the mode
    ''' the integration actually kept. On Error Resume Next lets execution continue past a failure
    ''' in either step.
    ''' </summary>
    Private Sub PmsMemoryModeChanged(mode As PmsMemoryMode)
        On Error Resume Next
        PmsMemoryIntegration.SetMode(mode)
        pmsMemoryModeControl.Mode = PmsMemoryIntegration.GetMode()
    End Sub
    ''' <summary>
    ''' Re-runs button placement each time the subscribed layout event fires, so the button follows
    ''' changes to menu size or visibility.
    ''' </summary>
    Private Sub PmsAdvanceMenuLayoutChanged(sender As Object, e As EventArgs)
        PositionPmsAdvanceButtonNearFrequent()
    End Sub

    ''' <summary>
    ''' Places the button just after the Frequent item, else the Favorite item, else the last
    ''' available menu item. It is centred vertically on MainMenu1 and clamped between the menu's
    ''' left edge and the client area's right edge, less any memory-mode host.
    ''' </summary>
    Private Sub PositionPmsAdvanceButtonNearFrequent()
        If PmsAdvanceButton Is Nothing OrElse MainMenu1 Is Nothing Then Exit Sub

        ' Vertical centring: a menu Height of 24 and a button Height of 20 give Top + 2. Math.Max
        ' stops a button taller than the menu from rising above the menu's top.
        Dim localY As Integer = MainMenu1.Top + Math.Max(0, (MainMenu1.Height - PmsAdvanceButton.Height) \ 2)

        ' When the memory-mode host is shown, its width plus a 10 px gap is reserved so the button
        ' never overlaps it.
        Dim rightMargin As Integer = 0
        If pmsMemoryModeHost IsNot Nothing AndAlso pmsMemoryModeHost.Available Then
            rightMargin = pmsMemoryModeHost.Width + 10
        End If
        ' This right-edge position, with a 10 px margin, is kept only when no anchor item is found
        ' below.
        Dim xRight As Integer = Me.ClientSize.Width - PmsAdvanceButton.Width - 10 - rightMargin

        ' Visible is tested on the first two candidates and Available on the fallback, so hidden
        ' or overflowed items are never used as the anchor.
        Dim anchorItem As System.Windows.Forms.ToolStripItem = Nothing
        If mnuFrequent IsNot Nothing AndAlso mnuFrequent.Visible Then
            anchorItem = mnuFrequent
        ElseIf mnuFavorite IsNot Nothing AndAlso mnuFavorite.Visible Then
            anchorItem = mnuFavorite
        Else
            anchorItem = MainMenu1.Items.Cast(Of System.Windows.Forms.ToolStripItem)() _
            .Where(Function(it) it.Available).LastOrDefault()
        End If

        If anchorItem IsNot Nothing Then
            ' Item bounds are relative to the menu strip, so adding MainMenu1.Left converts them
            ' to form client coordinates, followed by a 6 px gap.
            xRight = MainMenu1.Left + anchorItem.Bounds.Right + 6
        End If

        ' Clamp window: if the form is so narrow that maxX falls below minX, maxX is raised to
        ' minX and the left edge wins. Example: ClientSize.Width 300, button 80 and host 100 give
        ' maxX = 300 - 80 - 6 - 110 = 104, so an anchor ending at 150 yields 156, which is clamped
        ' to 104.
        Dim minX As Integer = MainMenu1.Left + 2
        Dim maxX As Integer = Me.ClientSize.Width - PmsAdvanceButton.Width - 6 - rightMargin
        If maxX < minX Then maxX = minX
        If xRight < minX Then xRight = minX
        If xRight > maxX Then xRight = maxX

        PmsAdvanceButton.Location = New Point(xRight, localY)
        ' The button sits inside the menu strip's vertical band, so it is brought to the front to
        ' stay drawn above the strip.
        PmsAdvanceButton.BringToFront()
    End Sub


    ''' <summary>
    ''' The clip region is built from the current Width and Height, so it must be rebuilt on every
    ''' resize.
    ''' </summary>
    Private Sub PmsAdvanceButton_Resize(sender As Object, e As EventArgs)
        ApplyRoundedButtonRegion(PmsAdvanceButton, 7)
    End Sub

    ''' <summary>
    ''' Hover highlight; MouseLeave restores pmsAdvanceColorBorder.
    ''' </summary>
    Private Sub PmsAdvanceButton_MouseEnter(sender As Object, e As EventArgs)
        PmsAdvanceButton.FlatAppearance.BorderColor = Color.FromArgb(4, 58, 111)
    End Sub

    Private Sub PmsAdvanceButton_MouseLeave(sender As Object, e As EventArgs)
        PmsAdvanceButton.FlatAppearance.BorderColor = pmsAdvanceColorBorder
    End Sub

    ''' <summary>
    ''' Starts PMS Advance through Launch-OfflineDb.cmd of the PmsAdvance folder (the places
    ''' common.IsPmsAdvanceOfflineLauncherAvailable looks in), once its offline SQL Server is ready.
    ''' </summary>
    Private Sub PmsAdvanceButton_Click(sender As Object, e As EventArgs)
        ' The startup folder is tried first, then up to three parent levels, then bin\Release
        ' variants. The first existing launcher wins, so the array order sets precedence.
        Try
            Dim launcherPath As String = String.Empty
            For Each advanceFolder As String In {"PmsAdvance", "..\PmsAdvance", "..\..\PmsAdvance", "..\..\..\PmsAdvance",
                                                 "..\bin\Release\PmsAdvance", "..\..\bin\Release\PmsAdvance", "..\..\..\bin\Release\PmsAdvance"}
                ' GetFullPath collapses the ..\ segments, so launcherPath and the folder derived
                ' from it are absolute.
                Dim candidate As String = Path.GetFullPath(Path.Combine(Application.StartupPath, advanceFolder, "Launch-OfflineDb.cmd"))
                If File.Exists(candidate) Then
                    launcherPath = candidate
                    Exit For
                End If
            Next

            If launcherPath = String.Empty Then
                ' A True result from common.LaunchMissingOptionalPackageUpdater ends the click
                ' without showing the not-installed message.
                If common.LaunchMissingOptionalPackageUpdater("pmsadvance") Then Exit Sub
                MessageBox.Show("PMS Advance offline feature is not installed yet on this system." & vbCrLf & vbCrLf &
                                "Please keep full 'PmsAdvance' folder near PMS EXE and try again.", "PMS Advance",
                                MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If

            ' The launcher's folder also serves as the publish folder that holds appsettings.json
            ' and the installer file. The launcher starts only after a connectable server has been
            ' confirmed and saved, and it runs with that folder as its working directory.
            Dim publishFolder As String = Path.GetDirectoryName(launcherPath)
            If Not EnsureOfflineSqlServerReady(publishFolder) Then Exit Sub
            Process.Start(New ProcessStartInfo(launcherPath) With {.WorkingDirectory = publishFolder, .UseShellExecute = True})
        Catch ex As Exception
            MessageBox.Show("Unable to open PMS Advance." & vbCrLf & ex.Message, "PMS Advance", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Clips the button to a rounded rectangle whose corner radius is at least 1. Each corner is a
    ''' 90° arc in a d x d box, drawn clockwise from the top-left, and the -1 keeps the right and
    ''' bottom arcs inside the pixel bounds. Example: a 100x30 button with radius 7 uses 14x14 boxes
    ''' at x 0 and 85 and y 0 and 15. Zero-size buttons are skipped.
    ''' </summary>
    Private Sub ApplyRoundedButtonRegion(targetButton As System.Windows.Forms.Button, radius As Integer)
        If targetButton Is Nothing Then Exit Sub
        If targetButton.Width <= 0 OrElse targetButton.Height <= 0 Then Exit Sub

        Dim r As Integer = Math.Max(1, radius)
        Dim d As Integer = r * 2
        Dim buttonBounds As New System.Drawing.Rectangle(0, 0, targetButton.Width, targetButton.Height)

        Using roundedPath As New System.Drawing.Drawing2D.GraphicsPath()
            roundedPath.StartFigure()
            roundedPath.AddArc(buttonBounds.X, buttonBounds.Y, d, d, 180, 90)
            roundedPath.AddArc(buttonBounds.Right - d - 1, buttonBounds.Y, d, d, 270, 90)
            roundedPath.AddArc(buttonBounds.Right - d - 1, buttonBounds.Bottom - d - 1, d, d, 0, 90)
            roundedPath.AddArc(buttonBounds.X, buttonBounds.Bottom - d - 1, d, d, 90, 90)
            roundedPath.CloseFigure()
            targetButton.Region = New System.Drawing.Region(roundedPath)
        End Using
    End Sub

    ''' <summary>
    ''' Runs in three stages: use a server that already works, otherwise install SQL Express and
    ''' poll for it, otherwise hand over to the manual Retry/Cancel loop. Returns True only after a
    ''' connectable server has been written to the settings files.
    ''' </summary>
    Private Function EnsureOfflineSqlServerReady(publishFolder As String) As Boolean
        Dim selectedServer As String = String.Empty
        If TryResolveWorkingSqlServer(publishFolder, selectedServer) Then
            UpdateOfflineServerInSettings(publishFolder, selectedServer)
            Return True
        End If

        Dim installFailure As String = String.Empty
        Dim restartRequired As Boolean = False
        If Not InstallSqlExpressFromPmsAdvance(publishFolder, installFailure, restartRequired) Then
            ' The install could not run at all (no profile, a failed download or validation, or a
            ' failing exit code), so the reason goes straight to the manual fallback.
            Return OpenManualSqlExpressDownloadFallback(publishFolder, installFailure)
        End If

        ' The installer is always run with INSTANCENAME SQLEXPRESS, so that is the only instance
        ' polled afterwards.
        Dim fallbackInstanceServer As String = ".\SQLEXPRESS"
        ' Polls every 2 seconds for up to 3 minutes, and each pass also tries to start the
        ' service. TryStartSqlServiceForInstance can itself block for up to 45 seconds on a pass.
        Dim waitUntil As DateTime = DateTime.Now.AddMinutes(3)
        While DateTime.Now < waitUntil
            TryStartSqlServiceForInstance(fallbackInstanceServer)
            If CanConnectToSqlServer(fallbackInstanceServer) Then
                UpdateOfflineServerInSettings(publishFolder, fallbackInstanceServer)
                Return True
            End If
            Thread.Sleep(2000)
            Application.DoEvents()
        End While

        ' When setup returned 3010 and no connection came up in time, the user is asked to restart
        ' instead of being sent to the download page.
        If restartRequired Then
            MessageBox.Show(
                "SQL Server setup requires a system restart. Please restart Windows once and click PMS Advance again.",
                "PMS Advance Setup",
                MessageBoxButtons.OK,
                MessageBoxIcon.Warning)
            Return False
        End If

        Return OpenManualSqlExpressDownloadFallback(publishFolder,
                                                    "SQL Server setup finished, but a working SQL connection could not be verified.")
    End Function

    ''' <summary>
    ''' Builds an ordered candidate list with no duplicates: the configured OfflineServer first,
    ''' then common local names, then instances found from installed services. Returns the first
    ''' candidate that accepts a connection, after trying to start its service. '(local)' and
    ''' 'localhost' normalise to '.', so they are dropped as duplicates. On failure selectedServer
    ''' is set to empty.
    ''' </summary>
    Private Function TryResolveWorkingSqlServer(publishFolder As String, ByRef selectedServer As String) As Boolean
        Dim candidates As New List(Of String)()
        AddSqlServerCandidate(candidates, ResolveOfflineSqlServer(publishFolder))
        AddSqlServerCandidate(candidates, ".\SQLEXPRESS")
        AddSqlServerCandidate(candidates, ".\SQLEXPRESS17")
        AddSqlServerCandidate(candidates, ".")
        AddSqlServerCandidate(candidates, "(local)")
        AddSqlServerCandidate(candidates, "localhost")
        For Each serviceServer In GetSqlServersFromServices()
            AddSqlServerCandidate(candidates, serviceServer)
        Next

        For Each candidate In candidates
            Dim testServer As String = NormalizeSqlServerName(candidate)
            If String.IsNullOrWhiteSpace(testServer) Then Continue For

            TryStartSqlServiceForInstance(testServer)
            If CanConnectToSqlServer(testServer) Then
                selectedServer = testServer
                Return True
            End If
        Next

        selectedServer = ""
        Return False
    End Function

    ''' <summary>
    ''' Names are normalised before comparing, so 'localhost\SQLEXPRESS' and '.\SQLEXPRESS' count as
    ''' one entry. The comparison ignores case, blank names are dropped, and insertion order is kept
    ''' because it is the probing order.
    ''' </summary>
    Private Sub AddSqlServerCandidate(candidates As List(Of String), serverName As String)
        Dim normalized As String = NormalizeSqlServerName(serverName)
        If String.IsNullOrWhiteSpace(normalized) Then Return
        For Each existing In candidates
            If String.Equals(existing, normalized, StringComparison.OrdinalIgnoreCase) Then Return
        Next
        candidates.Add(normalized)
    End Sub

    ''' <summary>
    ''' Maps installed SQL Server services to server names: the default service MSSQLSERVER becomes
    ''' '.', and a service named MSSQL$NAME becomes '.\NAME'. If enumeration throws, whatever was
    ''' collected before the error is returned.
    ''' </summary>
    Private Function GetSqlServersFromServices() As List(Of String)
        Dim servers As New List(Of String)()
        Try
            For Each svc As System.ServiceProcess.ServiceController In System.ServiceProcess.ServiceController.GetServices()
                If String.Equals(svc.ServiceName, "MSSQLSERVER", StringComparison.OrdinalIgnoreCase) Then
                    servers.Add(".")
                ElseIf svc.ServiceName.StartsWith("MSSQL$", StringComparison.OrdinalIgnoreCase) Then
                    ' Substring(6) drops the six characters of the 'MSSQL$' prefix.
                    Dim instance As String = svc.ServiceName.Substring(6).Trim()
                    If Not String.IsNullOrWhiteSpace(instance) AndAlso Not instance.StartsWith("MICROSOFT##", StringComparison.OrdinalIgnoreCase) Then
                        servers.Add(".\" & instance)
                    End If
                End If
            Next
        Catch
            ' Ignore service enumeration errors.
        End Try
        Return servers
    End Function

    ''' <summary>
    ''' Reads OfflineServer from appsettings.json with a regex instead of a JSON parser. A missing
    ''' file, missing key, blank value or read error all give '.\SQLEXPRESS'. The captured text is
    ''' still JSON-escaped ('.\\SQLEXPRESS'), and NormalizeSqlServerName collapses the doubled
    ''' backslash.
    ''' </summary>
    Private Function ResolveOfflineSqlServer(publishFolder As String) As String
        Dim defaultServer As String = ".\SQLEXPRESS"
        Dim appSettingsPath As String = Path.Combine(publishFolder, "appsettings.json")
        If Not File.Exists(appSettingsPath) Then Return defaultServer

        Try
            Dim content As String = File.ReadAllText(appSettingsPath)
            Dim settingsMatch As Match = Regex.Match(content, """OfflineServer""\s*:\s*""([^""]+)""", RegexOptions.IgnoreCase)
            If settingsMatch.Success Then
                Dim configuredServer As String = settingsMatch.Groups(1).Value.Trim()
                If Not String.IsNullOrWhiteSpace(configuredServer) Then
                    Return NormalizeSqlServerName(configuredServer)
                End If
            End If
        Catch
            ' Ignore settings read errors and use default server.
        End Try

        Return defaultServer
    End Function

    ''' <summary>
    ''' Produces the canonical form used for every comparison, service lookup and settings write. It
    ''' trims the name, collapses a doubled backslash left by JSON escaping, and rewrites '(local)'
    ''' or 'localhost', alone or before a backslash, to '.'. Example: 'LocalHost\\SQLEXPRESS'
    ''' becomes '.\SQLEXPRESS'. Null or blank input returns an empty string, which callers treat as
    ''' skip.
    ''' </summary>
    Private Function NormalizeSqlServerName(serverName As String) As String
        Dim normalized As String = If(serverName, "").Trim()
        If String.IsNullOrWhiteSpace(normalized) Then Return ""

        normalized = normalized.Replace("\\", "\")

        If String.Equals(normalized, "(local)", StringComparison.OrdinalIgnoreCase) _
            OrElse String.Equals(normalized, "localhost", StringComparison.OrdinalIgnoreCase) Then
            Return "."
        End If

        If normalized.StartsWith("(local)\", StringComparison.OrdinalIgnoreCase) Then
            Return ".\" & normalized.Substring("(local)\".Length)
        End If

        If normalized.StartsWith("localhost\", StringComparison.OrdinalIgnoreCase) Then
            Return ".\" & normalized.Substring("localhost\".Length)
        End If

        Return normalized
    End Function

    ''' <summary>
    ''' Writes the chosen server to both appsettings.json and appsettings.Development.json in the
    ''' publish folder. A file that does not exist is skipped.
    ''' </summary>
    Private Sub UpdateOfflineServerInSettings(publishFolder As String, serverName As String)
        Dim normalizedServer As String = NormalizeSqlServerName(serverName)
        If String.IsNullOrWhiteSpace(normalizedServer) Then Return

        UpdateOfflineServerInFile(Path.Combine(publishFolder, "appsettings.json"), normalizedServer)
        UpdateOfflineServerInFile(Path.Combine(publishFolder, "appsettings.Development.json"), normalizedServer)
    End Sub

    Private Sub UpdateOfflineServerInFile(settingsPath As String, serverName As String)
        If Not File.Exists(settingsPath) Then Return

        Try
            Dim content As String = File.ReadAllText(settingsPath)
            ' Backslashes are doubled so the value is valid inside a JSON string, e.g.
            ' '.\SQLEXPRESS' is written as '.\\SQLEXPRESS'. A .NET regex replacement treats only
            ' '$' as special, so the backslashes are written literally.
            Dim jsonServerValue As String = serverName.Replace("\", "\\")
            Dim pattern As String = """OfflineServer""\s*:\s*""[^""]*"""
            ' Only an existing OfflineServer key is rewritten, and every match in the file is
            ' replaced; a file without the key is left as it is. Errors are swallowed so that a
            ' settings file that cannot be written does not stop the launch.
            If Regex.IsMatch(content, pattern, RegexOptions.IgnoreCase) Then
                content = Regex.Replace(
                    content,
                    pattern,
                    """OfflineServer"": """ & jsonServerValue & """",
                    RegexOptions.IgnoreCase)
                File.WriteAllText(settingsPath, content)
            End If
        Catch
            ' Ignore settings update errors.
        End Try
    End Sub

    ''' <summary>
    ''' Probes master with Windows authentication and a 3-second timeout. Any exception, including a
    ''' login failure, counts as not reachable.
    ''' </summary>
    Private Function CanConnectToSqlServer(serverName As String) As Boolean
        Try
            Dim normalizedServer As String = NormalizeSqlServerName(serverName)
            If String.IsNullOrWhiteSpace(normalizedServer) Then Return False

            Dim connectionString As String =
                "Server=" & normalizedServer & ";Database=master;Integrated Security=True;Encrypt=False;TrustServerCertificate=True;Connection Timeout=3;"
            Using sqlConnection As New System.Data.SqlClient.SqlConnection(connectionString)
                sqlConnection.Open()
            End Using
            Return True
        Catch
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Maps the server name to its Windows service and starts it if stopped, then waits up to 45
    ''' seconds for Running; a StartPending service is only waited on. Returns False if the service
    ''' is missing or cannot be started. The callers shown ignore the result and rely on the
    ''' connection probe.
    ''' </summary>
    Private Function TryStartSqlServiceForInstance(serverName As String) As Boolean
        Dim serviceName As String = ResolveSqlServiceName(NormalizeSqlServerName(serverName))
        If String.IsNullOrWhiteSpace(serviceName) Then Return False

        Try
            Using service As New System.ServiceProcess.ServiceController(serviceName)
                Select Case service.Status
                    Case System.ServiceProcess.ServiceControllerStatus.Running
                        Return True
                    Case System.ServiceProcess.ServiceControllerStatus.StartPending
                    Case Else
                        service.Start()
                End Select

                ' WaitForStatus throws when the timeout expires, and the Catch turns that into
                ' False.
                service.WaitForStatus(System.ServiceProcess.ServiceControllerStatus.Running, TimeSpan.FromSeconds(45))
                Return service.Status = System.ServiceProcess.ServiceControllerStatus.Running
            End Using
        Catch
            Return False
        End Try
    End Function

    ''' <summary>
    ''' '.', or a name without an instance part, maps to MSSQLSERVER. Only the text after the first
    ''' backslash is used as the instance, so '.\SQLEXPRESS' gives 'MSSQL$SQLEXPRESS'. A trailing
    ''' backslash, as in 'HOST\', falls back to MSSQLSERVER.
    ''' </summary>
    Private Function ResolveSqlServiceName(serverName As String) As String
        Dim normalized As String = NormalizeSqlServerName(serverName)
        If String.IsNullOrWhiteSpace(normalized) Then Return ""

        If normalized = "." Then Return "MSSQLSERVER"

        Dim instanceName As String = ""
        Dim slashIndex As Integer = normalized.IndexOf("\"c)
        If slashIndex >= 0 AndAlso slashIndex < normalized.Length - 1 Then
            instanceName = normalized.Substring(slashIndex + 1).Trim().TrimStart("\"c)
        End If

        If String.IsNullOrWhiteSpace(instanceName) Then
            Return "MSSQLSERVER"
        End If

        Return "MSSQL$" & instanceName
    End Function

    ''' <summary>
    ''' Chooses an installer profile for the detected Windows version and reuses the file in the
    ''' publish folder if it validates, otherwise downloads it. It then validates again and runs a
    ''' quiet, elevated install of the SQLEXPRESS engine instance. failureReason is filled on every
    ''' False path, and restartRequired is True only for exit code 3010.
    ''' </summary>
    Private Function InstallSqlExpressFromPmsAdvance(publishFolder As String,
                                                     ByRef failureReason As String,
                                                     ByRef restartRequired As Boolean) As Boolean
        failureReason = String.Empty
        restartRequired = False

        Try
            Dim windowsInfo = PmsAdvanceSqlInstallerCatalog.DetectCurrentOperatingSystem()
            Dim installerProfile = PmsAdvanceSqlInstallerCatalog.SelectInstaller(windowsInfo)
            If installerProfile Is Nothing Then
                failureReason = "No approved automatic SQL Express installer is available for this Windows version or architecture."
                Return False
            End If

            Dim installerPath As String = Path.Combine(publishFolder, installerProfile.FileName)
            Dim validationReason As String = String.Empty
            If Not PmsAdvanceSqlInstallerVerifier.Validate(installerPath, installerProfile, validationReason) Then
                If Not DownloadSqlExpressInstaller(publishFolder, installerPath, installerProfile, failureReason) Then
                    Return False
                End If
            End If

            ' This second validation runs whether the file was already present or was just
            ' downloaded, and its reason is the one reported to the caller.
            If Not PmsAdvanceSqlInstallerVerifier.Validate(installerPath, installerProfile, validationReason) Then
                failureReason = validationReason
                Return False
            End If

            ' Quiet setup with a progress UI that installs only the database engine as instance
            ' SQLEXPRESS. The service runs as NETWORK SERVICE, the local Administrators group
            ' becomes sysadmin, and TCP and named pipes are enabled.
            Dim arguments As String =
                "/QS /ACTION=Install /FEATURES=SQLEngine /INSTANCENAME=""SQLEXPRESS"" /SQLSVCACCOUNT=""NT AUTHORITY\NETWORK SERVICE"" " &
                        "/SQLSYSADMINACCOUNTS=""BUILTIN\Administrators"" /TCPENABLED=1 /NPENABLED=1 /IACCEPTSQLSERVERLICENSETERMS /UpdateEnabled=False"
            Dim exitCode As Integer = RunElevatedProcess(installerPath, arguments, publishFolder)
            ' 3010 counts as success that still needs a restart; every other non-zero code is a
            ' failure.
            restartRequired = (exitCode = 3010)

            If exitCode = 0 OrElse exitCode = 3010 Then
                Return True
            End If

            failureReason = "SQL installer failed with exit code " & exitCode.ToString() & "."
            Return False
        Catch ex As Exception
            failureReason = "Unable to install SQL Server Express: " & ex.Message
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Downloads to installerPath plus '.download' and moves the file into place only after
    ''' PmsAdvanceSqlInstallerVerifier accepts it, so an interrupted or rejected download never
    ''' occupies the final path. The HTTPS URL is tried before the HTTP one, and each attempt's
    ''' error is collected so both are reported together. The cursor is restored in Finally on every
    ''' path.
    ''' </summary>
    Private Function DownloadSqlExpressInstaller(publishFolder As String,
                                                installerPath As String,
                                                installerProfile As PmsAdvanceSqlInstallerProfile,
                                                ByRef failureReason As String) As Boolean
        Dim previousCursor As Cursor = Cursor.Current
        Try
            If String.IsNullOrWhiteSpace(publishFolder) Then Throw New Exception("PMS Advance folder path is empty.")
            If installerProfile Is Nothing Then Throw New Exception("SQL installer metadata is unavailable.")
            If Not Directory.Exists(publishFolder) Then
                Directory.CreateDirectory(publishFolder)
            End If

            Cursor.Current = Cursors.WaitCursor
            Dim temporaryInstallerPath As String = installerPath & ".download"
            If File.Exists(temporaryInstallerPath) Then
                File.Delete(temporaryInstallerPath)
            End If

            ' ServicePointManager is process-wide, so this protocol choice also applies to every
            ' later web request in the application.
            ServicePointManager.SecurityProtocol = SecurityProtocolType.Tls11 Or SecurityProtocolType.Tls12
            Dim attemptFailures As New StringBuilder()
            Dim downloadCandidates As String() = {installerProfile.HttpsUrl, installerProfile.HttpUrl}
            Dim downloadSucceeded As Boolean = False
            For Each downloadUrl In downloadCandidates
                Try
                    If File.Exists(temporaryInstallerPath) Then File.Delete(temporaryInstallerPath)
                    DownloadFileWithProgress(downloadUrl, temporaryInstallerPath)
                    Dim validationReason As String = String.Empty
                    If Not PmsAdvanceSqlInstallerVerifier.Validate(temporaryInstallerPath, installerProfile, validationReason) Then
                        Throw New Exception(validationReason)
                    End If
                    downloadSucceeded = True
                    Exit For
                Catch ex As Exception
                    attemptFailures.AppendLine(downloadUrl & " -> " & ex.Message)
                End Try
            Next

            ' A failed attempt can leave a partial temporary file, so it is deleted before the
            ' combined error is raised.
            If Not downloadSucceeded OrElse Not File.Exists(temporaryInstallerPath) Then
                If File.Exists(temporaryInstallerPath) Then File.Delete(temporaryInstallerPath)
                Throw New FileNotFoundException("A verified SQL installer could not be downloaded." & vbCrLf & attemptFailures.ToString(), temporaryInstallerPath)
            End If

            ' File.Move cannot overwrite an existing file, so an older installer that failed
            ' validation is deleted first.
            If File.Exists(installerPath) Then
                File.Delete(installerPath)
            End If
            File.Move(temporaryInstallerPath, installerPath)

            failureReason = String.Empty
            Return True
        Catch ex As Exception
            failureReason = "Unable to download " & If(installerProfile Is Nothing, "SQL Server Express", installerProfile.DisplayName) & "." & vbCrLf & ex.Message
            Return False
        Finally
            Cursor.Current = previousCursor
        End Try
    End Function

    ''' <summary>
    ''' Opens manualSqlExpressDownloadPageUrl in the default browser, then loops on a Retry/Cancel
    ''' dialog. Each Retry re-runs the full server probe and saves any server it finds, while Cancel
    ''' returns False. If the browser cannot be opened, that error and the URL are added to the
    ''' first message. After the first unsuccessful Retry the message is replaced with a shorter
    ''' one.
    ''' </summary>
    Private Function OpenManualSqlExpressDownloadFallback(publishFolder As String, failureReason As String) As Boolean
        Dim browserFailure As String = String.Empty
        Try
            Dim psi As New ProcessStartInfo(manualSqlExpressDownloadPageUrl)
            psi.UseShellExecute = True
            Process.Start(psi)
        Catch ex As Exception
            browserFailure = vbCrLf & vbCrLf &
                "The browser could not be opened: " & ex.Message & vbCrLf &
                manualSqlExpressDownloadPageUrl
        End Try

        Dim dialogMessage As String = failureReason & vbCrLf & vbCrLf &
                "Microsoft's latest SQL Express download page has been opened." & vbCrLf &
                "The latest SQL Express may not support older Windows versions." & vbCrLf &
                "Install SQL Express, then click Retry. Click Cancel to stop." & browserFailure

        Do
            Dim response As DialogResult = MessageBox.Show(
                dialogMessage,
                "PMS Advance Setup",
                MessageBoxButtons.RetryCancel,
                MessageBoxIcon.Warning)
            ' Any result other than Retry ends the loop, so closing the dialog counts as Cancel.
            If response <> DialogResult.Retry Then Return False

            Dim detectedServer As String = String.Empty
            If TryResolveWorkingSqlServer(publishFolder, detectedServer) Then
                UpdateOfflineServerInSettings(publishFolder, detectedServer)
                Return True
            End If

            dialogMessage = "A working SQL Server instance was not found yet." & vbCrLf & vbCrLf &
                            "Complete SQL Express installation and click Retry, or click Cancel to stop."
        Loop
    End Function

    ''' <summary>
    ''' Shows a modeless progress window, starts WebClient.DownloadFileAsync, then pumps DoEvents
    ''' every 100 ms until the completed handler sets downloadCompleted. WebClient raises its events
    ''' on the captured UI context, so the handlers can update the labels directly. Any download
    ''' error is rethrown after the window has been closed.
    ''' </summary>
    Private Sub DownloadFileWithProgress(downloadUrl As String, destinationPath As String)
        Dim progressWindow As New Form()
        Dim titleLabel As New Label()
        Dim statusLabel As New Label()
        Dim percentLabel As New Label()
        Dim downloadBar As New ProgressBar()

        Dim downloadCompleted As Boolean = False
        Dim downloadError As Exception = Nothing

        progressWindow.Text = "PMS Advance Setup"
        progressWindow.FormBorderStyle = Windows.Forms.FormBorderStyle.FixedDialog
        progressWindow.StartPosition = FormStartPosition.CenterParent
        progressWindow.ClientSize = New Size(430, 145)
        progressWindow.MaximizeBox = False
        progressWindow.MinimizeBox = False
        ' With no ControlBox the user cannot close the window mid-download; the Finally below
        ' closes it.
        progressWindow.ControlBox = False
        progressWindow.ShowInTaskbar = False

        titleLabel.AutoSize = False
        titleLabel.Location = New Point(16, 16)
        titleLabel.Size = New Size(398, 24)
        titleLabel.Font = New Font("Segoe UI Semibold", 9.75, FontStyle.Bold)
        titleLabel.Text = "Downloading SQL Express setup for PMS Advance..."

        statusLabel.AutoSize = False
        statusLabel.Location = New Point(16, 45)
        statusLabel.Size = New Size(398, 32)
        statusLabel.Font = New Font("Segoe UI", 9.0, FontStyle.Regular)
        statusLabel.Text = "Please wait. This is a one-time download."

        downloadBar.Location = New Point(16, 84)
        downloadBar.Size = New Size(398, 18)
        downloadBar.Minimum = 0
        downloadBar.Maximum = 100
        downloadBar.Style = ProgressBarStyle.Continuous

        percentLabel.AutoSize = False
        percentLabel.Location = New Point(16, 108)
        percentLabel.Size = New Size(398, 20)
        percentLabel.Font = New Font("Segoe UI", 8.5, FontStyle.Regular)
        percentLabel.TextAlign = ContentAlignment.MiddleRight
        percentLabel.Text = "Starting download..."

        progressWindow.Controls.Add(titleLabel)
        progressWindow.Controls.Add(statusLabel)
        progressWindow.Controls.Add(downloadBar)
        progressWindow.Controls.Add(percentLabel)

        Try
            Using downloadClient As New WebClient()
                downloadClient.Headers.Add("User-Agent", "PMS Advance Setup")

                AddHandler downloadClient.DownloadProgressChanged,
                    Sub(sender As Object, e As DownloadProgressChangedEventArgs)
                        ' Kept within the bar's 0 to 100 range.
                        downloadBar.Value = Math.Max(0, Math.Min(100, e.ProgressPercentage))
                        ' Sizes are shown only when the total length is known. Whole megabytes
                        ' come from integer division, so 52428800 bytes shows as 50 MB.
                        If e.TotalBytesToReceive > 0 Then
                            percentLabel.Text = e.ProgressPercentage.ToString() & "%  (" &
                                                (e.BytesReceived \ 1048576).ToString() & " MB / " &
                                                (e.TotalBytesToReceive \ 1048576).ToString() & " MB)"
                        Else
                            percentLabel.Text = e.ProgressPercentage.ToString() & "%"
                        End If
                    End Sub

                AddHandler downloadClient.DownloadFileCompleted,
                    Sub(sender As Object, e As AsyncCompletedEventArgs)
                        ' The error is stored before the flag is set, so the wait loop sees it as
                        ' soon as it exits.
                        downloadError = e.Error
                        downloadCompleted = True
                    End Sub

                progressWindow.Show(Me)
                Application.DoEvents()

                downloadClient.DownloadFileAsync(New Uri(downloadUrl), destinationPath)

                While Not downloadCompleted
                    Application.DoEvents()
                    Thread.Sleep(100)
                End While
            End Using
        Finally
            If progressWindow IsNot Nothing AndAlso Not progressWindow.IsDisposed Then
                progressWindow.Close()
                progressWindow.Dispose()
            End If
        End Try

        If downloadError IsNot Nothing Then
            ' Rethrowing lets DownloadSqlExpressInstaller record this as a failed attempt and move
            ' on to the next URL.
            Throw downloadError
        End If
    End Sub

    ''' <summary>
    ''' Starts the file with the runas verb, which triggers the Windows elevation prompt. It then
    ''' shows a marquee window and polls HasExited every 250 ms while pumping DoEvents, and returns
    ''' the exit code. Declining the prompt makes Process.Start throw, and
    ''' InstallSqlExpressFromPmsAdvance reports that as a failure.
    ''' </summary>
    Private Function RunElevatedProcess(fileName As String, arguments As String, workingDirectory As String) As Integer
        Dim startInfo As New ProcessStartInfo()
        startInfo.FileName = fileName
        startInfo.Arguments = arguments
        startInfo.WorkingDirectory = workingDirectory
        startInfo.UseShellExecute = True
        startInfo.Verb = "runas"
        startInfo.WindowStyle = ProcessWindowStyle.Normal

        Dim progressWindow As Form = CreateSqlExpressInstallProgressForm()

        Using setupProcess As Process = Process.Start(startInfo)
            If setupProcess Is Nothing Then
                Throw New Exception("Failed to start setup process.")
            End If

            Try
                progressWindow.Show(Me)
                Application.DoEvents()

                While Not setupProcess.HasExited
                    Application.DoEvents()
                    Thread.Sleep(250)
                End While
            Finally
                If progressWindow IsNot Nothing AndAlso Not progressWindow.IsDisposed Then
                    progressWindow.Close()
                    progressWindow.Dispose()
                End If
            End Try

            Return setupProcess.ExitCode
        End Using
    End Function

    ''' <summary>
    ''' Builds the install window without showing it. The caller owns the window and must Close and
    ''' Dispose it. The marquee style is used because setup reports no progress back.
    ''' </summary>
    Private Function CreateSqlExpressInstallProgressForm() As Form
        Dim progressWindow As New Form()
        Dim titleLabel As New Label()
        Dim statusLabel As New Label()
        Dim waitLabel As New Label()
        Dim installBar As New ProgressBar()

        progressWindow.Text = "PMS Advance Setup"
        progressWindow.FormBorderStyle = Windows.Forms.FormBorderStyle.FixedDialog
        progressWindow.StartPosition = FormStartPosition.CenterParent
        progressWindow.ClientSize = New Size(460, 150)
        progressWindow.MaximizeBox = False
        progressWindow.MinimizeBox = False
        progressWindow.ControlBox = False
        progressWindow.ShowInTaskbar = False

        titleLabel.AutoSize = False
        titleLabel.Location = New Point(16, 16)
        titleLabel.Size = New Size(428, 24)
        titleLabel.Font = New Font("Segoe UI Semibold", 9.75, FontStyle.Bold)
        titleLabel.Text = "Installing SQL Express for PMS Advance..."

        statusLabel.AutoSize = False
        statusLabel.Location = New Point(16, 45)
        statusLabel.Size = New Size(428, 36)
        statusLabel.Font = New Font("Segoe UI", 9.0, FontStyle.Regular)
        statusLabel.Text = "Please allow Windows permission if asked. SQL setup may take a few minutes to appear."

        installBar.Location = New Point(16, 88)
        installBar.Size = New Size(428, 18)
        installBar.Minimum = 0
        installBar.Maximum = 100
        installBar.Style = ProgressBarStyle.Marquee
        installBar.MarqueeAnimationSpeed = 30

        waitLabel.AutoSize = False
        waitLabel.Location = New Point(16, 114)
        waitLabel.Size = New Size(428, 20)
        waitLabel.Font = New Font("Segoe UI", 8.5, FontStyle.Regular)
        waitLabel.TextAlign = ContentAlignment.MiddleRight
        waitLabel.Text = "PMS Advance will continue automatically after setup completes."

        progressWindow.Controls.Add(titleLabel)
        progressWindow.Controls.Add(statusLabel)
        progressWindow.Controls.Add(installBar)
        progressWindow.Controls.Add(waitLabel)

        Return progressWindow
    End Function

End Class
