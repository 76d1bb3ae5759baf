' Gathers a one-time, read-only picture of the backup Windows service for display. Read fills a
' new instance in a fixed order: service state, the executable's file version, the job list, a
' key=value status file, then the service's text log. Each reader catches its own failures, so a
' partial snapshot still comes back. Order matters. When the status file carries ProtocolVersion
' 1, it sets StatusProtocolAvailable, and the log reader then leaves CurrentAction and
' CompletedJobs alone. The status file can replace ProcessStartTime, which the log reader uses to
' skip older entries. The read-only properties turn these fields into display text, progress and
' estimates measured against the local clock.
Imports System.Globalization
Imports System.IO
Imports System.ServiceProcess
Imports System.Text
Imports System.Text.RegularExpressions

Friend NotInheritable Class AutoBackupServiceSnapshot
    ''' <summary>
    ''' Matched case-insensitively against installed services in ReadServiceState.
    ''' </summary>
    Friend Const ServiceName As String = "AutoBackupService"

    ''' <summary>
    ''' Finds a day/month/four-digit-year stamp with a 12-hour time and AM/PM anywhere in a log
    ''' line; LogTimestampFormat then parses the matched text.
    ''' </summary>
    Private Shared ReadOnly TimestampPattern As New Regex(
        "\d{2}/\d{2}/\d{4}\s+\d{2}:\d{2}:\d{2}\s+(?:AM|PM)",
        RegexOptions.IgnoreCase Or RegexOptions.Compiled)
    ''' <summary>
    ''' Parsed with the invariant culture, so the first field is the day and the hour must be in
    ''' 12-hour form.
    ''' </summary>
    Private Const LogTimestampFormat As String = "dd/MM/yyyy hh:mm:ss tt"

    Friend Property Installed As Boolean
    ''' <summary>
    ''' Nothing when the service is not installed or the service list could not be read.
    ''' </summary>
    Friend Property Status As ServiceControllerStatus?
    ''' <summary>
    ''' Latest start time among running service processes, replaced by RunStartedUtc when the status
    ''' file is accepted; drives elapsed text, estimates and log filtering.
    ''' </summary>
    Friend Property ProcessStartTime As DateTime?
    Friend Property CurrentAction As String
    Friend Property DestinationPath As String
    Friend Property LastActivity As DateTime?
    ''' <summary>
    ''' From the status file, or in legacy mode counted from "Process End" log lines; TotalJobs
    ''' starts as the configured line count.
    ''' </summary>
    Friend Property CompletedJobs As Integer
    Friend Property TotalJobs As Integer
    Friend Property UniqueJobs As Integer
    Friend Property DuplicateJobs As Integer
    Friend Property RecentActivity As String
    ''' <summary>
    ''' True only when the status file declared ProtocolVersion 1; switches progress and action text
    ''' from log parsing to the reported values.
    ''' </summary>
    Friend Property StatusProtocolAvailable As Boolean
    Friend Property ReportedState As String
    Friend Property SourcePath As String
    Friend Property LastError As String
    Friend Property SafetyMode As String
    Friend Property BytesCopied As Long
    Friend Property BytesTotal As Long
    Friend Property StatusUpdatedUtc As DateTime?
    Friend Property ServiceExecutableVersion As Version

    Friend ReadOnly Property IsSafeServiceBuild As Boolean
        Get
            Return ServiceExecutableVersion IsNot Nothing AndAlso
                ServiceExecutableVersion.CompareTo(New Version(1, 1, 0, 0)) >= 0
        End Get
    End Property

    ''' <summary>
    ''' Only Running, StartPending and ContinuePending count; StopPending, Paused and the others do
    ''' not.
    ''' </summary>
    Friend ReadOnly Property IsActive As Boolean
        Get
            Return Status.HasValue AndAlso
                (Status.Value = ServiceControllerStatus.Running OrElse
                 Status.Value = ServiceControllerStatus.StartPending OrElse
                 Status.Value = ServiceControllerStatus.ContinuePending)
        End Get
    End Property

    ''' <summary>
    ''' Installation is checked before status, so an uninstalled service never reports a state;
    ''' other states such as Paused fall back to the enum name.
    ''' </summary>
    Friend ReadOnly Property ServiceDescription As String
        Get
            If Not Installed Then
                Return "Auto Backup Service is not installed"
            ElseIf Not Status.HasValue Then
                Return "Auto Backup Service status is unavailable"
            Else
                Select Case Status.Value
                    Case ServiceControllerStatus.StartPending
                        Return "Auto Backup Service is starting and processing backups"
                    Case ServiceControllerStatus.Running
                        Return "Auto Backup Service is running"
                    Case ServiceControllerStatus.StopPending
                        Return "Auto Backup Service is stopping"
                    Case ServiceControllerStatus.Stopped
                        Return "Auto Backup Service is stopped"
                    Case Else
                        Return "Auto Backup Service: " & Status.Value.ToString()
                End Select
            End If
        End Get
    End Property

    ''' <summary>
    ''' The first matching case wins. Uninstalled text depends on the executable version. With live
    ''' status, an error outranks a Disabled state. In legacy mode, StartPending is checked first,
    ''' then activity within the last 15 seconds.
    ''' </summary>
    Friend ReadOnly Property ServiceDetail As String
        Get
            If Not Installed Then
                If IsSafeServiceBuild Then
                    Return "Safe service v" & ServiceExecutableVersion.ToString() & " is ready to install. Installation will not start a backup."
                End If
                Return "A safe Auto Backup Service executable (version 1.1 or later) is required before installation."
            End If

            If StatusProtocolAvailable Then
                If Not String.IsNullOrWhiteSpace(LastError) Then
                    Return "The service reported an error. No existing backup data was deleted."
                ElseIf String.Equals(ReportedState, "Disabled", StringComparison.OrdinalIgnoreCase) Then
                    Return "Enable Auto Backup in Backup settings before starting the service."
                End If
                Return "Live progress is reported directly by the safe Auto Backup Service."
            End If

            If Status.HasValue AndAlso Status.Value = ServiceControllerStatus.StartPending Then
                Return "Windows shows Starting while the legacy service works through its initial backup queue."
            End If

            If IsActive AndAlso LastActivity.HasValue AndAlso _
                (DateTime.Now.Subtract(LastActivity.Value).TotalSeconds < 15) Then
                Return "Live activity is being read from the Auto Backup Service log."
            End If

            If IsActive Then
                Return "The service is waiting for the next scheduled backup or preparing the next item."
            Else
                Return "Use Start service to enable scheduled automatic backups."
            End If
        End Get
    End Property

    ''' <summary>
    ''' Actions over 58 characters are cut to 55 plus "...", so a 60-character action becomes 58
    ''' characters before the elapsed time is appended.
    ''' </summary>
    Friend ReadOnly Property ShortCurrentAction As String
        Get
            Dim action As String = CurrentAction
            If String.IsNullOrWhiteSpace(action) Then Return String.Empty

            If action.Length > 58 Then action = action.Substring(0, 55) & "..."
            If ProcessStartTime.HasValue Then
                action &= "  •  " & FormatDuration(DateTime.Now.Subtract(ProcessStartTime.Value))
            End If
            Return action
        End Get
    End Property

    Friend ReadOnly Property ElapsedText As String
        Get
            If Not ProcessStartTime.HasValue OrElse Not IsActive Then Return "-"
            Return FormatDuration(DateTime.Now.Subtract(ProcessStartTime.Value))
        End Get
    End Property

    ''' <summary>
    ''' Uses live byte progress when available, otherwise the average time per completed log entry;
    ''' inactive services show "-".
    ''' </summary>
    Friend ReadOnly Property EstimatedRemainingText As String
        Get
            If Not IsActive Then Return "-"

            If StatusProtocolAvailable AndAlso ProcessStartTime.HasValue AndAlso _
                ProgressPercent.HasValue AndAlso ProgressPercent.Value > 0 AndAlso _
                ProgressPercent.Value < 100 Then
                ' Clamped to at least one second so a run that has only just started still gives a
                ' non-zero base.
                Dim elapsed As Double = _
                    Math.Max(1.0, DateTime.Now.Subtract(ProcessStartTime.Value).TotalSeconds)
                ' Remaining = elapsed × (100 − p) / p; for example 120 s at 25% gives 120 × 75 /
                ' 25 = 360 s, shown as "About 6m 0s".
                Dim byteEstimate As Double = elapsed * (100.0 - ProgressPercent.Value) / ProgressPercent.Value
                Return "About " & FormatDuration(TimeSpan.FromSeconds(byteEstimate)) & " (live byte progress)"
            End If

            ' Requires at least one completed job to divide by and some jobs still left; otherwise
            ' the estimate is not attempted.
            If Not ProcessStartTime.HasValue OrElse _
                CompletedJobs <= 0 OrElse TotalJobs <= CompletedJobs Then
                Return "Calculating..."
            End If

            Dim elapsedWork As TimeSpan = DateTime.Now.Subtract(ProcessStartTime.Value)
            ' For example 600 s with 4 of 10 done gives 150 s per entry × 6 = 900 s, shown as
            ' "About 15m 0s".
            Dim secondsPerLegacyEntry As Double = elapsedWork.TotalSeconds / CompletedJobs
            Dim remaining As TimeSpan = TimeSpan.FromSeconds(secondsPerLegacyEntry * (TotalJobs - CompletedJobs))
            Return "About " & FormatDuration(remaining) & " (based on completed log entries)"
        End Get
    End Property

    Friend ReadOnly Property QueueText As String
        Get
            If TotalJobs = 0 Then Return "No configured jobs found"

            Dim text As String
            ' During a run the counts are progress; otherwise they describe the configuration
            ' file.
            If IsActive AndAlso ProcessStartTime.HasValue Then
                text = CompletedJobs.ToString("N0") & " completed in this run / " & _
                    TotalJobs.ToString("N0") & " queued"
            Else
                text = TotalJobs.ToString("N0") & " configured job entries / " & _
                    UniqueJobs.ToString("N0") & " unique"
            End If

            ' DuplicateJobs comes only from ReadConfiguration, so the suffix can appear beside
            ' TotalJobs taken from the status file.
            If DuplicateJobs > 0 Then text &= " (" & DuplicateJobs.ToString("N0") & " duplicate)"
            Return text
        End Get
    End Property

    Friend ReadOnly Property LastActivityText As String
        Get
            If Not LastActivity.HasValue Then Return "No recent log entry"
            Return LastActivity.Value.ToString("dd MMM yyyy, hh:mm:ss tt")
        End Get
    End Property

    ''' <summary>
    ''' Nothing when inactive or with no jobs. The current file's byte fraction counts only with
    ''' live status, and the result is truncated and clamped to 0–100.
    ''' </summary>
    Friend ReadOnly Property ProgressPercent As Integer?
        Get
            If Not IsActive OrElse TotalJobs <= 0 Then Return Nothing
            Dim currentFileFraction As Double = 0
            If StatusProtocolAvailable AndAlso BytesTotal > 0 Then
                currentFileFraction = Math.Min(1.0, CDbl(BytesCopied) / CDbl(BytesTotal))
            End If
            ' For example 3 completed of 8 with half the current file copied gives 3.5 × 100 / 8 =
            ' 43.75, truncated to 43.
            Return Math.Max(0, Math.Min(100, _
                CInt(Fix(((CompletedJobs + currentFileFraction) * 100.0) / TotalJobs))))
        End Get
    End Property

    Friend ReadOnly Property SafetyText As String
        Get
            ' A reported SafetyMode takes precedence over the executable version check.
            If String.Equals(SafetyMode, "NonDestructiveNoAutomaticDeletion", StringComparison.OrdinalIgnoreCase) Then
                Return "Non-destructive: unique copies; no automatic deletion or overwrite"
            ElseIf IsSafeServiceBuild Then
                Return "Safe v" & ServiceExecutableVersion.ToString() & _
                    ": unique copies; no automatic deletion or overwrite"
            Else
                Return "Legacy service: automatic deletion safety is not confirmed"
            End If
        End Get
    End Property

    Friend Shared Function Read(ByVal applicationPath As String) As AutoBackupServiceSnapshot
        ' Defaults are set before any reader runs, so these texts remain if the matching files are
        ' absent.
        Dim snapshot As New AutoBackupServiceSnapshot() With {.CurrentAction = String.Empty,
            .DestinationPath = String.Empty,
            .RecentActivity = "No Auto Backup Service activity has been logged yet."}

        ' Service state must come first: it sets ProcessStartTime, which the status file may
        ' replace and the log reader needs to filter old lines.
        snapshot.ReadServiceState()
        snapshot.ReadServiceExecutableVersion(Path.Combine(applicationPath, "AutoBackupServiceNet4.exe"))
        ' Configuration is read before the status file so a positive TotalJobs reported there can
        ' override the configured count.
        snapshot.ReadConfiguration(Path.Combine(applicationPath, "AutoBackupServiceLocation.txt"))
        snapshot.ReadStructuredStatus(Path.Combine(applicationPath,
            "Operation", "AutoBackupServiceLog", "AutoBackupServiceStatus.txt"))
        ' The log runs last: it checks StatusProtocolAvailable, and a dated line there overwrites
        ' LastActivity taken from UpdatedUtc.
        snapshot.ReadServiceLog(Path.Combine(applicationPath,
            "Operation", "AutoBackupServiceLog", "AutoBackupServiceLogFile.txt"))
        Return snapshot
    End Function

    ''' <summary>
    ''' Any failure, a missing file, or an unparseable FileVersion leaves ServiceExecutableVersion
    ''' as Nothing, which makes IsSafeServiceBuild False.
    ''' </summary>
    Private Sub ReadServiceExecutableVersion(ByVal executablePath As String)
        Try
            If Not File.Exists(executablePath) Then Return

            Dim rawVersion As String = FileVersionInfo.GetVersionInfo(executablePath).FileVersion
            Dim parsedVersion As Version = Nothing
            If Version.TryParse(rawVersion, parsedVersion) Then
                Me.ServiceExecutableVersion = parsedVersion
            End If
        Catch
        End Try
    End Sub

    Private Sub ReadServiceState()
        Installed = False
        Status = Nothing

        Try
            For Each service As ServiceController In ServiceController.GetServices()
                ' Each controller is disposed as the loop moves on; the matched one is refreshed
                ' and read before Exit For leaves its Using block.
                Using service
                    If String.Equals(service.ServiceName, ServiceName, StringComparison.OrdinalIgnoreCase) Then
                        service.Refresh()
                        Status = service.Status
                        Installed = True
                        Exit For
                    End If
                End Using
            Next
        Catch
            Installed = False
            Status = Nothing
        End Try

        ' Process start times are looked up only for an installed service.
        If Not Installed Then Return

        Try
            ' Several processes with this name may exist; the newest start time is kept.
            For Each runningProcess As Process In Process.GetProcessesByName("AutoBackupServiceNet4")
                Using runningProcess
                    Try
                        Dim startedAt As DateTime = runningProcess.StartTime
                        If Not ProcessStartTime.HasValue OrElse startedAt > ProcessStartTime.Value Then
                            ProcessStartTime = startedAt
                        End If
                    Catch
                    End Try
                End Using
            Next
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Reads the last 256 KB as key=value lines with case-insensitive keys. A later duplicate key
    ''' overwrites an earlier one. Nothing is applied unless ProtocolVersion is exactly "1".
    ''' </summary>
    Private Sub ReadStructuredStatus(ByVal statusPath As String)
        If Not File.Exists(statusPath) Then Return

        Try
            Dim values As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
            For Each rawLine As String In ReadSharedText(statusPath, 256 * 1024).Split(
                     New String() {vbCrLf, vbLf}, StringSplitOptions.RemoveEmptyEntries)
                ' Splits at the first "=", so values may themselves contain "="; lines with no key
                ' are skipped.
                Dim separator As Integer = rawLine.IndexOf("="c)
                If separator <= 0 Then Continue For
                values(rawLine.Substring(0, separator).Trim()) = _
                    rawLine.Substring(separator + 1).Trim()
            Next

            Dim protocolVersion As String = Nothing
            ' Without a matching protocol version the method returns before any field is set,
            ' leaving the log-based legacy path in charge.
            If Not values.TryGetValue("ProtocolVersion", protocolVersion) OrElse _
                protocolVersion <> "1" Then Return

            StatusProtocolAvailable = True
            ' Missing keys become empty strings, so DestinationPath from the configuration is
            ' replaced even when the status file omits it.
            ReportedState = GetStatusValue(values, "State")
            CurrentAction = GetStatusValue(values, "Action")
            SourcePath = GetStatusValue(values, "SourcePath")
            DestinationPath = GetStatusValue(values, "DestinationPath")
            LastError = GetStatusValue(values, "LastError")
            SafetyMode = GetStatusValue(values, "SafetyMode")

            Dim numericText As String = Nothing
            Dim numericValue As Long
            If values.TryGetValue("BytesCopied", numericText) AndAlso _
                Long.TryParse(numericText, NumberStyles.Integer, _
                    CultureInfo.InvariantCulture, numericValue) Then BytesCopied = numericValue
            If values.TryGetValue("BytesTotal", numericText) AndAlso _
                Long.TryParse(numericText, NumberStyles.Integer, _
                    CultureInfo.InvariantCulture, numericValue) Then BytesTotal = numericValue
            ' CompletedJobs is passed ByRef as a property, so a failed parse writes 0 back;
            ' negative values are clamped to 0.
            If values.TryGetValue("CompletedJobs", numericText) AndAlso _
                Integer.TryParse(numericText, CompletedJobs) Then CompletedJobs = _
                    Math.Max(0, CompletedJobs)
            ' Zero or negative counts keep the configured line count from ReadConfiguration.
            If values.TryGetValue("TotalJobs", numericText) Then
                Dim queuedJobs As Integer
                If Integer.TryParse(numericText, queuedJobs) AndAlso queuedJobs > 0 Then
                    TotalJobs = queuedJobs
                End If
            End If

            Dim statusTime As DateTime
            ' With RoundtripKind, a "Z" or offset gives a definite kind. A text without one stays
            ' Unspecified, which ToLocalTime treats as UTC.
            If values.TryGetValue("RunStartedUtc", numericText) AndAlso _
                DateTime.TryParse(numericText, CultureInfo.InvariantCulture, _
                    DateTimeStyles.RoundtripKind, statusTime) Then
                ProcessStartTime = statusTime.ToLocalTime()
            End If

            If values.TryGetValue("UpdatedUtc", numericText) AndAlso _
                DateTime.TryParse(numericText, CultureInfo.InvariantCulture, _
                    DateTimeStyles.RoundtripKind, statusTime) Then
                StatusUpdatedUtc = statusTime
                LastActivity = statusTime.ToLocalTime()
            End If
        Catch ex As Exception
            RecentActivity = "The live service status is temporarily unavailable: " & ex.Message
        End Try
    End Sub

    Private Shared Function GetStatusValue(
            ByVal values As Dictionary(Of String, String), ByVal key As String) As String
        Dim value As String = Nothing
        If values.TryGetValue(key, value) Then Return value
        Return String.Empty
    End Function

    ''' <summary>
    ''' Reads up to the last 4 MB and counts every non-blank line as a job, except a first line with
    ''' exactly four "|PMS|" fields. Duplicates are whole lines compared case-insensitively; for
    ''' example five lines, two alike ignoring case, give 5 total, 4 unique and 1 duplicate.
    ''' </summary>
    Private Sub ReadConfiguration(ByVal configPath As String)
        If Not File.Exists(configPath) Then Return

        Try
            Dim lines() As String = ReadSharedText(configPath, 4 * 1024 * 1024).Split(
                New String() {vbCrLf, vbLf}, StringSplitOptions.RemoveEmptyEntries)
            Dim uniqueLines As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase)

            For index As Integer = 0 To lines.Length - 1
                Dim line As String = lines(index).Trim()
                If line.Length = 0 Then Continue For

                Dim fields() As String = line.Split(New String() {"|PMS|"}, StringSplitOptions.None)
                If index = 0 AndAlso fields.Length = 4 Then Continue For

                TotalJobs += 1
                uniqueLines.Add(line)
                ' Lines with at least six fields supply a destination from the fifth field; the
                ' last such line wins.
                If fields.Length >= 6 AndAlso Not String.IsNullOrWhiteSpace(fields(4)) Then
                    DestinationPath = fields(4).Trim()
                End If
            Next

            UniqueJobs = uniqueLines.Count
            DuplicateJobs = Math.Max(0, TotalJobs - UniqueJobs)
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Reads up to the last 4 MB, keeps the last eight non-blank lines as recent activity, and in
    ''' legacy mode derives the current action and completed count from marker text.
    ''' </summary>
    Private Sub ReadServiceLog(ByVal logPath As String)
        If Not File.Exists(logPath) Then Return

        Try
            Dim content As String = ReadSharedText(logPath, 4 * 1024 * 1024)
            Dim logLines() As String = content.Split(
                    New String() {vbCrLf, vbLf}, StringSplitOptions.RemoveEmptyEntries)
            Dim recent As New Queue(Of String)()
            Dim copyIsOpen As Boolean = False

            For Each rawLine As String In logLines
                Dim line As String = rawLine.Trim()
                If line.Length = 0 Then Continue For

                Dim logDate As DateTime
                Dim hasDate As Boolean = TryGetTimestamp(line, logDate)

                ' Dated lines stamped more than 2 seconds before the run start are ignored;
                ' undated lines are always kept.
                If ProcessStartTime.HasValue AndAlso hasDate AndAlso _
                    logDate < ProcessStartTime.Value.AddSeconds(-2) Then
                    Continue For
                End If

                ' Ends as the timestamp of the last kept dated line, overriding the status file's
                ' UpdatedUtc.
                If hasDate Then LastActivity = logDate

                ' Markers are tested in this order and the first match wins; a line holding both a
                ' copy-start marker and "error" counts as a copy start.
                If line.IndexOf("Auto Back Up Process End", _
                        StringComparison.OrdinalIgnoreCase) >= 0 Then
                    ' Without a known start time, end markers are not counted, since every line
                    ' would be included.
                    If Not StatusProtocolAvailable AndAlso ProcessStartTime.HasValue Then
                        CompletedJobs += 1
                    End If
                    copyIsOpen = False
                ElseIf line.IndexOf(":File Copy Start.", _
                        StringComparison.OrdinalIgnoreCase) >= 0 Then
                    If Not StatusProtocolAvailable Then _
                        CurrentAction = "Copying " & GetLogSubject(line, ":File Copy Start.")
                    copyIsOpen = True
                ElseIf line.IndexOf(":File Copy Success.", _
                        StringComparison.OrdinalIgnoreCase) >= 0 Then
                    If Not StatusProtocolAvailable Then _
                        CurrentAction = "Copied " & GetLogSubject(line, ":File Copy Success.")
                    copyIsOpen = False
                ElseIf line.IndexOf("error", StringComparison.OrdinalIgnoreCase) >= 0 OrElse _
                        line.IndexOf("failed", StringComparison.OrdinalIgnoreCase) >= 0 Then
                    If Not StatusProtocolAvailable Then _
                        CurrentAction = "Attention required: " & CleanLogLine(line)
                    copyIsOpen = False
                End If

                ' Every kept line enters the rolling window, marked or not, so older entries drop
                ' out once there are more than eight.
                recent.Enqueue(CleanLogLine(line))
                While recent.Count > 8
                    recent.Dequeue()
                End While
            Next

            ' Legacy mode only: an active service with no open copy and no log line for over 10
            ' seconds is shown as waiting.
            If Not StatusProtocolAvailable AndAlso _
                IsActive AndAlso Not copyIsOpen AndAlso _
                (LastActivity.HasValue AndAlso DateTime.Now.Subtract(LastActivity.Value).TotalSeconds > 10) Then
                CurrentAction = "Waiting for the next scheduled backup"
            End If

            If recent.Count > 0 Then RecentActivity = String.Join(Environment.NewLine, recent.ToArray())
        Catch ex As Exception
            RecentActivity = "The service log is temporarily unavailable: " & ex.Message
        End Try
    End Sub

    ''' <summary>
    ''' Opens with read, write and delete sharing so a file the service holds open can still be
    ''' read.
    ''' </summary>
    Private Shared Function ReadSharedText(
            ByVal filePath As String, ByVal maximumBytes As Integer) As String
        Using stream As New FileStream(filePath, FileMode.Open, FileAccess.Read,
                FileShare.ReadWrite Or FileShare.Delete)
            ' Longer files are read from the last maximumBytes only; for example a 5 MB log with a
            ' 4 MB cap skips the first 1 MB.
            If stream.Length > maximumBytes Then stream.Seek(-maximumBytes, SeekOrigin.End)

            Using reader As New StreamReader(stream, Encoding.UTF8, True)
                Dim content As String = reader.ReadToEnd()
                ' After seeking, the first line is usually partial, so text up to the first line
                ' feed is dropped unless that feed is the last character.
                If stream.Length > maximumBytes Then
                    Dim firstCompleteLine As Integer = content.IndexOf(CChar(vbLf))
                    If firstCompleteLine >= 0 AndAlso firstCompleteLine < content.Length - 1 Then
                        content = content.Substring(firstCompleteLine + 1)
                    End If
                End If
                Return content
            End Using
        End Using
    End Function

    ''' <summary>
    ''' Only the first stamp in the line is tried; a match that fails exact parsing, such as a month
    ''' above 12, makes the line undated.
    ''' </summary>
    Private Shared Function TryGetTimestamp(
            ByVal line As String, ByRef value As DateTime) As Boolean
        Dim timestampMatch As Match = TimestampPattern.Match(line)
        If Not timestampMatch.Success Then Return False
        Return DateTime.TryParseExact(timestampMatch.Value, LogTimestampFormat,
            CultureInfo.InvariantCulture, DateTimeStyles.None, value)
    End Function

    ''' <summary>
    ''' Takes the text before the marker and after any timestamp, trimmed of spaces, dashes and
    ''' colons; an empty result becomes "backup data".
    ''' </summary>
    Private Shared Function GetLogSubject(
            ByVal line As String, ByVal suffix As String) As String
        Dim index As Integer = line.IndexOf(suffix, StringComparison.OrdinalIgnoreCase)
        Dim subject As String = If(index >= 0, line.Substring(0, index), line)
        Dim timestampMatch As Match = TimestampPattern.Match(subject)
        If timestampMatch.Success Then subject = subject.Substring(timestampMatch.Index + timestampMatch.Length)
        subject = subject.Trim(" "c, "-"c, ":"c)
        If subject.Length = 0 Then Return "backup data"

        Try
            ' Access database paths are reduced to the file name; if Path.GetFileName throws, the
            ' full subject is returned.
            If subject.EndsWith(".accdb", StringComparison.OrdinalIgnoreCase) Then
                Return Path.GetFileName(subject)
            End If
        Catch
        End Try

        Return subject
    End Function

    Private Shared Function CleanLogLine(ByVal line As String) As String
        ' For example " -- text -- " becomes "text": outer spaces, then dashes, then the inner
        ' spaces.
        Return line.Trim().Trim("-"c).Trim()
    End Function

    ''' <summary>
    ''' Whole hours plus the minutes part (90 minutes gives "1h 30m", 26 h 5 m gives "26h 5m").
    ''' Under an hour it shows minutes and seconds. Negative spans fall to the last branch and clamp
    ''' to "0s".
    ''' </summary>
    Private Shared Function FormatDuration(ByVal duration As TimeSpan) As String
        If duration.TotalHours >= 1 Then
            Return CInt(Math.Floor(duration.TotalHours)).ToString() & "h " & _
                duration.Minutes.ToString() & "m"
        ElseIf duration.TotalMinutes >= 1 Then
            Return CInt(Math.Floor(duration.TotalMinutes)).ToString() & "m " & _
                duration.Seconds.ToString() & "s"
        End If

        Return Math.Max(0, duration.Seconds).ToString() & "s"
    End Function
End Class
