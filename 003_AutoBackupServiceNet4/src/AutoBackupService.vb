' Runs as a service that copies configured database files to backup folders on a schedule read
' from a text settings file. OnStart works out the base folder from the registry or the install
' folder, resets the logs, reads the interval, starts a one-shot 60-second timer and queues an
' immediate cycle on the thread pool. Each timer tick queues RunBackupCycle, which rereads paths
' and settings, lets PmsAutoBackupConfigure decide whether the interval has passed, and copies the
' job lines through PmsAutoBackupInit and PmsAutoBackupProcess before restarting the timer. OnStop
' and the worker share a stop flag, a cycle-running flag and a reset event, so a stop cancels
' copies and waits briefly for a running cycle.
Imports System.IO
Imports System.Timers
Imports System.Threading

Public Class AutoBackupService
    ''' <summary>
    ''' Base folder with a trailing backslash, rebuilt by PmsMainPathConfigure on every cycle.
    ''' </summary>
    Dim folderPath As String = ""
    ''' <summary>
    ''' Operation subfolder under the base folder; the log folder is created inside it.
    ''' </summary>
    Dim folderPathOperation As String = ""
    ''' <summary>
    ''' Folder that holds AutoBackupServiceLocation.txt. PmsMainPathConfigure upper-cases it and
    ''' strips a \PMSAUTOBACKUP segment, so the settings file is looked for in the parent of such a
    ''' folder.
    ''' </summary>
    Dim AutoBackupServiceLocationFilePath As String = ""
    Dim InstallPath As String = AppDomain.CurrentDomain.BaseDirectory
    ''' <summary>
    ''' pmspath is the resolved base folder. pmspath1 is set only when the install folder is used as
    ''' the fallback, and is otherwise left as it was.
    ''' </summary>
    Dim pmspath As String = ""
    Dim pmspath1 As String = ""
    Dim AutoBackupServiceLogPath As String = ""
    Dim AutoBackupServiceLogFile As String = ""
    ''' <summary>
    ''' Backup interval in milliseconds, taken as minutes from field 1 of the settings file's first
    ''' line and multiplied by 60000. When it comes out as zero, InitBackupintervalAndFile falls
    ''' back to 14400000.
    ''' </summary>
    Dim BackupInterval As Integer = 0
    ''' <summary>
    ''' File count parsed from field 2 of the settings header; zero is replaced by 10.
    ''' </summary>
    Dim nooffile As Integer = 10
    ''' <summary>
    ''' Enable flag from field 3 of the settings header. While it is False, PmsAutoBackupConfigure
    ''' only reports Disabled.
    ''' </summary>
    Dim processBackup As Boolean = False
    Public logPath As String = String.Empty
    ''' <summary>
    ''' One-shot timer that InitTimer replaces. RunBackupCycle restarts it after each cycle unless a
    ''' stop was requested.
    ''' </summary>
    Dim t As System.Timers.Timer = New System.Timers.Timer()
    Dim startDate As DateTime
    ''' <summary>
    ''' Set to 1 by OnStart so that the first cycle afterwards runs the backup at once instead of
    ''' waiting a full interval; PmsAutoBackupConfigure clears it.
    ''' </summary>
    Dim serviceStarted As Integer = 0

    ''' <summary>
    ''' Integer flags so they can be read and written with Interlocked from the timer, thread-pool
    ''' and service threads. A value other than zero means a stop was requested or a cycle is in
    ''' progress.
    ''' </summary>
    Private _stopRequested As Integer
    Private _cycleRunning As Integer
    ''' <summary>
    ''' Starts signaled so that OnStop's wait returns at once when no cycle has run. It is reset
    ''' while a cycle works and set again in that cycle's Finally.
    ''' </summary>
    Private ReadOnly _cycleCompleted As New ManualResetEvent(True)
    Private _status As BackupStatusPublisher
    ''' <summary>
    ''' Job counters for the current run. They are touched only by the cycle that holds
    ''' _cycleRunning.
    ''' </summary>
    Private _completedJobs As Integer
    Private _totalJobs As Integer

    Public Sub New()
        InitializeComponent()
    End Sub

    Protected Overrides Sub OnStart(ByVal args() As String)
        Try
            ' Clears any stop flag left by an earlier OnStop in this process; otherwise
            ' QueueBackupCycle and StopWasRequested would block every cycle.
            Interlocked.Exchange(_stopRequested, 0)
            GlobalErrorHandler.InitGlobalErrorHandler()
            'the processedData.txt text file should be truncated here at service start
            'The concept is by truncating the processedData.txt at service start, the report will processed from first for specific period.
            startDate = Now
            ' The paths must be resolved first, because the log folder, processedData.txt and the
            ' status publisher are all placed under AutoBackupServiceLogPath.
            PmsMainPathConfigure()
            If (Not System.IO.Directory.Exists(folderPathOperation)) Then
                System.IO.Directory.CreateDirectory(folderPathOperation)
            End If
            logPath = Path.Combine(AutoBackupServiceLogPath, "processedData.txt")
            ' Overwrites processedData.txt with nothing, emptying it at every start.
            File.WriteAllText(logPath, String.Empty)
            AutoBackupServiceLogFile = AutoBackupServiceLogPath + "AutoBackupServiceLogFile.txt"
            ' An existing log is renamed with a ddMMyy_HHmmss prefix, so each start writes to a
            ' fresh AutoBackupServiceLogFile.txt and keeps the old one.
            If File.Exists(AutoBackupServiceLogFile) Then
                Dim newAutoBackupServiceLogFile As String = AutoBackupServiceLogPath + Format(Now, "ddMMyy_HHmmss") & "_AutoBackupServiceLogFile.txt"
                File.Move(AutoBackupServiceLogFile, newAutoBackupServiceLogFile)
            End If
            _status = New BackupStatusPublisher(AutoBackupServiceLogPath)
            _status.SetStarting()
            ' Reads the settings before the timer and the first cycle so that processBackup and
            ' BackupInterval are already set. A non-numeric interval or count makes CInt throw
            ' here, and the catch below then fails the start.
            InitBackupintervalAndFile()
            InitTimer()
            serviceStarted = 1
            ' Queues an immediate cycle instead of waiting for the first 60-second tick;
            ' serviceStarted makes that cycle ignore the interval.
            QueueBackupCycle()
        Catch ex As Exception
            If _status IsNot Nothing Then
                _status.SetError(ex.Message)
            End If
            ' Logging is wrapped separately so a failure while writing the log cannot hide the
            ' original exception, which Throw then passes back up so the start is reported as
            ' failed.
            Try
                Dim Errorstr As String = ""
                Errorstr = Format(Now, "dd/MM/yyyy hh:mm:ss tt") + " OnStart:" + ex.ToString
                WriteToTextFile(AutoBackupServiceLogFile, Errorstr, 1)
            Catch
            End Try
            Throw
        End Try
    End Sub

    Protected Overrides Sub OnStop()
        Try
            ' Sets the flag first so that running copies (through the StopWasRequested callback),
            ' the job loop and the timer restart in RunBackupCycle all see the stop.
            Interlocked.Exchange(_stopRequested, 1)
            If _status IsNot Nothing Then
                _status.SetStopping()
            End If
            If t IsNot Nothing Then
                t.Stop()
                t.Close()
            End If
            ' Waits up to 15 seconds for a running cycle to finish; after that the stop goes on
            ' whether or not the cycle has ended.
            _cycleCompleted.WaitOne(TimeSpan.FromSeconds(15))
            If _status IsNot Nothing Then
                _status.SetStopped()
            End If
        Catch ex As Exception
            If _status IsNot Nothing Then
                _status.SetError(ex.Message)
            End If
        End Try
    End Sub

    Private Sub TimerFired(sender As Object, e As ElapsedEventArgs)
        QueueBackupCycle()
    End Sub

    ''' <summary>
    ''' A stop that is already requested keeps new work from being queued, so a late timer tick does
    ''' nothing.
    ''' </summary>
    Private Sub QueueBackupCycle()
        If Not StopWasRequested() Then
            ThreadPool.QueueUserWorkItem(AddressOf RunBackupCycle)
        End If
    End Sub

    Private Sub RunBackupCycle(state As Object)
        ' Checked again on the worker thread because the stop may arrive between queueing and
        ' running.
        If StopWasRequested() Then
            Return
        End If

        ' Atomically takes the running flag from 0 to 1. If another cycle already holds it, such
        ' as the startup cycle still copying when a tick arrives, this call returns without work
        ' and without restarting the timer.
        If Interlocked.CompareExchange(_cycleRunning, 1, 0) <> 0 Then
            Return
        End If

        ' Resets the event before any work so that OnStop waits for this cycle.
        _cycleCompleted.Reset()

        Try
            ' Paths and settings are reread on every cycle, so edits to the registry or to the
            ' settings file take effect without a restart.
            PmsMainPathConfigure()
            InitBackupintervalAndFile()
            If Not StopWasRequested() Then
                PmsAutoBackupConfigure()
            End If
        Catch ex As Exception
            WriteToTextFile(AutoBackupServiceLogFile, Format(Now, "dd/MM/yyyy hh:mm:ss tt") + " :BackupCycle:" + ex.ToString, 1)
            If _status IsNot Nothing Then
                _status.SetError(ex.Message)
            End If
        Finally
            ' The event is set and the flag cleared in Finally, so a failed cycle neither blocks
            ' OnStop nor locks out later cycles.
            _cycleCompleted.Set()
            Interlocked.Exchange(_cycleRunning, 0)
            ' Because the timer is one-shot, the next check comes 60 seconds after this cycle
            ' ends. Any exception from restarting it, such as after OnStop closed it, is ignored.
            If Not StopWasRequested() AndAlso t IsNot Nothing Then
                Try
                    t.Start()
                Catch
                End Try
            End If
        End Try
    End Sub

    Private Function StopWasRequested() As Boolean
        ' CompareExchange with equal values is used as an atomic read that leaves the flag
        ' unchanged.
        Return Interlocked.CompareExchange(_stopRequested, 0, 0) <> 0
    End Function
    Sub PmsMainPathConfigure()
        Try
            ' On the first call AutoBackupServiceLogFile is still empty, so a failure logged here
            ' cannot be written, and WriteToTextFile swallows that error.
            pmspath = JK_ReadPmswPath("RegistrySetValueForMyOperator", "")
        Catch ex As Exception
            WriteToTextFile(AutoBackupServiceLogFile, Format(Now, "dd/MM/yyyy hh:mm:ss tt") + " :PmsMainPathConfigure1:" + ex.ToString, 1)
        End Try
        ' A registry lookup that finds nothing returns an empty string or Nothing, which VB also
        ' compares equal to "", and the folder the service runs from is used instead.
        If pmspath = "" Then
            pmspath = InstallPath
            pmspath1 = InstallPath
        End If
        folderPath = pmspath + "\"
        folderPathOperation = pmspath + "\Operation\"
        AutoBackupServiceLocationFilePath = pmspath + "\"
        ' Both values are upper-cased and the \PMSAUTOBACKUP segment is replaced by a single
        ' backslash, so the location file and the generated job paths point at the folder above
        ' it. Any doubled backslashes the replacement leaves are then collapsed.
        If pmspath1.ToUpper.Contains("\PMSAUTOBACKUP") Then
            pmspath1 = Replace(pmspath1.ToUpper, "\PMSAUTOBACKUP", "\")
            If AutoBackupServiceLocationFilePath.Contains("\\") Then
                pmspath1 = Replace(pmspath1.ToUpper, "\\", "\")
            End If
        End If
        If AutoBackupServiceLocationFilePath.ToUpper.Contains("\PMSAUTOBACKUP") Then
            AutoBackupServiceLocationFilePath = Replace(AutoBackupServiceLocationFilePath.ToUpper, "\PMSAUTOBACKUP", "\")
            If AutoBackupServiceLocationFilePath.Contains("\\") Then
                AutoBackupServiceLocationFilePath = Replace(AutoBackupServiceLocationFilePath.ToUpper, "\\", "\")
            End If
        End If

        ' Created here as well as in OnStart because cycles call this method again and the folder
        ' may have been removed.
        If (Not System.IO.Directory.Exists(folderPathOperation)) Then
            System.IO.Directory.CreateDirectory(folderPathOperation)
        End If
        AutoBackupServiceLogPath = folderPathOperation + "AutoBackupServiceLog\"
        If (Not System.IO.Directory.Exists(AutoBackupServiceLogPath)) Then
            System.IO.Directory.CreateDirectory(AutoBackupServiceLogPath)
        End If
    End Sub
    ''' <summary>
    ''' Writes two job records that use the same field layout the readers expect, with fields
    ''' separated by |PMS|: field 3 is the source built from pmspath1 plus pms1 or pms2, and field 4
    ''' is pmspath1\MyBackup. WriteToTextFile always appends, so changeline 0 only keeps the first
    ''' record from starting with a line break.
    ''' </summary>
    Sub CreateLocationFile()
        Dim locationstr As String = ""
        'Use pmspath1 to save backup in pmsAutoBackup folder.
        locationstr = "pmsw" + "|PMS|" + "1" + "|PMS|" + "5" + "|PMS|" + pmspath1 + "pms1" + "|PMS|" + pmspath1 + "\" + "MyBackup" + "|PMS|" + "TRUE"
        WriteToTextFile(AutoBackupServiceLocationFilePath + "AutoBackupServiceLocation.txt", locationstr, 0)
        locationstr = "pmsw" + "|PMS|" + "1" + "|PMS|" + "5" + "|PMS|" + pmspath1 + "pms2" + "|PMS|" + pmspath1 + "\" + "MyBackup" + "|PMS|" + "TRUE"
        WriteToTextFile(AutoBackupServiceLocationFilePath + "AutoBackupServiceLocation.txt", locationstr, 1)
    End Sub

    Sub PmsAutoBackupConfigure()
        Try
            ' Checked again because the caller's check and this one may be separated by a stop.
            If StopWasRequested() Then
                Return
            End If
            ' The flag comes from the settings header read just before by
            ' InitBackupintervalAndFile; a disabled setup still lets the timer keep checking.
            If Not processBackup Then
                If _status IsNot Nothing Then
                    _status.SetDisabled()
                End If
                Return
            End If
            AutoBackupServiceLogFile = AutoBackupServiceLogPath + "AutoBackupServiceLogFile.txt"
            If Not File.Exists(AutoBackupServiceLogFile) Then
            End If
            ' A missing settings file is reported as Waiting rather than as an error, and later
            ' cycles keep checking for it.
            If Not File.Exists(AutoBackupServiceLocationFilePath + "AutoBackupServiceLocation.txt") Then
                WriteToTextFile(AutoBackupServiceLogFile, "                                                    ", 1)
                WriteToTextFile(AutoBackupServiceLogFile, "-----------" + Format(Now, "dd/MM/yyyy hh:mm:ss tt") + ":PMS Auto Backup Start-----------", 1)
                If _status IsNot Nothing Then
                    _status.SetWaiting("Backup settings file was not found")
                End If
                WriteToTextFile(AutoBackupServiceLogFile, "-----------" + Format(Now, "dd/MM/yyyy hh:mm:ss tt") + ":Auto Backup Location Setting Not Found.----------", 1)
                WriteToTextFile(AutoBackupServiceLogFile, "-----------" + Format(Now, "dd/MM/yyyy hh:mm:ss tt") + ":PMS Auto Backup End-----------", 1)
                Return
            Else
                Dim NoOfLine As Integer = 0
                NoOfLine = ReturNoOfLine(AutoBackupServiceLocationFilePath + "AutoBackupServiceLocation.txt")

                If NoOfLine >= 2 Then
                    Dim AutoBackuParameter() As String = ReadAllLinesTextFile(AutoBackupServiceLocationFilePath + "AutoBackupServiceLocation.txt")
                    Dim testdate As DateTime = Now
                    ' Turns milliseconds back into minutes for the DateDiff comparison. For
                    ' example, 240 in the header gives 14400000 ms and 240 minutes, so a check 239
                    ' minutes after startDate skips while one at 240 runs.
                    Dim MinBackupInterval As Double = BackupInterval / 1000 / 60
                    ' The first cycle after OnStart always runs and only clears the flag; later
                    ' cycles compare against the start time of the last run.
                    If serviceStarted = 1 Then
                        serviceStarted = 0
                    Else
                        If DateDiff(DateInterval.Minute, startDate, testdate) < MinBackupInterval Then
                            GoTo SkipBackupProcess
                        End If
                    End If
                    WriteToTextFile(AutoBackupServiceLogFile, "                                                    ", 1)
                    WriteToTextFile(AutoBackupServiceLogFile, "-----------" + Format(Now, "dd/MM/yyyy hh:mm:ss tt") + ":PMS Auto Backup Start-----------", 1)
                    ' The header line is not counted. A file with 4 lines gives 3 jobs, and an
                    ' empty trailing line still counts as a job.
                    _totalJobs = Math.Max(0, AutoBackuParameter.Length - 1)
                    _completedJobs = 0
                    If _status IsNot Nothing Then
                        _status.BeginRun(_totalJobs)
                    End If
                    ' Starts at 1 to skip the header. A line without the |PMS| separator, such as
                    ' a blank one, falls back in PmsAutoBackupInit to pmspath as both source and
                    ' destination.
                    For i As Integer = 1 To AutoBackuParameter.Length - 1
                        ' A stop ends the loop between jobs; a copy in progress is cancelled
                        ' separately through the callback passed to the copier.
                        If StopWasRequested() Then
                            Exit For
                        End If

                        Dim CurrentStr As String = ""
                        CurrentStr = AutoBackuParameter(i)
                        ' Only jobs that report success are counted, so a failed or cancelled copy
                        ' does not stop later jobs from running.
                        If PmsAutoBackupInit(CurrentStr, i, _totalJobs) Then
                            _completedJobs += 1
                        End If
                    Next
                    ' Uses the time captured before the run, so the next interval is measured from
                    ' the start of this run, not its end.
                    startDate = testdate
                    WriteToTextFile(AutoBackupServiceLogFile, "-----------" + Format(Now, "dd/MM/yyyy hh:mm:ss tt") + ":PMS Auto Backup End-----------", 1)
                    If _status IsNot Nothing AndAlso Not StopWasRequested() Then
                        _status.SetWaiting("Waiting for the next scheduled backup")
                    End If
                    ' Return keeps the success path from falling into the SkipBackupProcess label
                    ' below.
                    Return
SkipBackupProcess:
                    WriteToTextFile(AutoBackupServiceLogFile, "-----------" + Format(Now, "dd/MM/yyyy hh:mm:ss tt") + ":Service Checked For Backup-----------", 1)
                    If _status IsNot Nothing Then
                        _status.SetWaiting("Waiting for the next scheduled backup")
                    End If
                Else
                    ' A header with no job lines is reported as Waiting with no jobs configured.
                    WriteToTextFile(AutoBackupServiceLogFile, "                                                    ", 1)
                    WriteToTextFile(AutoBackupServiceLogFile, "-----------" + Format(Now, "dd/MM/yyyy hh:mm:ss tt") + ":Service Checked For Backup-----------", 1)
                    WriteToTextFile(AutoBackupServiceLogFile, "-----------" + Format(Now, "dd/MM/yyyy hh:mm:ss tt") + ":PMS Auto Backup Start-----------", 1)
                    If _status IsNot Nothing Then
                        _status.SetWaiting("No backup jobs are configured")
                    End If
                    WriteToTextFile(AutoBackupServiceLogFile, "-----------" + Format(Now, "dd/MM/yyyy hh:mm:ss tt") + ":Auto Backup Location Setting Not Found.----------", 1)
                    WriteToTextFile(AutoBackupServiceLogFile, "-----------" + Format(Now, "dd/MM/yyyy hh:mm:ss tt") + ":PMS Auto Backup End-----------", 1)
                End If
            End If
        Catch ex As Exception
            WriteToTextFile(AutoBackupServiceLogFile, Format(Now, "dd/MM/yyyy hh:mm:ss tt") + " :PmsAutoBackupConfigure:" + ex.ToString, 1)
        End Try
    End Sub
    Sub PmsAutoBackupConfigure_25082018_1()
        Try
            AutoBackupServiceLogFile = AutoBackupServiceLogPath + "AutoBackupServiceLogFile.txt"
            If Not File.Exists(AutoBackupServiceLogFile) Then
            End If
            If Not File.Exists(AutoBackupServiceLocationFilePath + "AutoBackupServiceLocation.txt") Then
                WriteToTextFile(AutoBackupServiceLogFile, "                                                    ", 1)
                WriteToTextFile(AutoBackupServiceLogFile, "-----------" + Format(Now, "dd/MM/yyyy hh:mm:ss tt") + ":PMS Auto Backup Start-----------", 1)
                InitTimer()
                WriteToTextFile(AutoBackupServiceLogFile, "-----------" + Format(Now, "dd/MM/yyyy hh:mm:ss tt") + ":Auto Backup Location Setting Not Found.----------", 1)
                WriteToTextFile(AutoBackupServiceLogFile, "-----------" + Format(Now, "dd/MM/yyyy hh:mm:ss tt") + ":PMS Auto Backup End-----------", 1)
                Return
            Else
                Dim NoOfLine As Integer = 0
                NoOfLine = ReturNoOfLine(AutoBackupServiceLocationFilePath + "AutoBackupServiceLocation.txt")
                WriteToTextFile(AutoBackupServiceLogFile, "                                                    ", 1)
                If NoOfLine > 1 Then
                    Dim AutoBackuParameter() As String = ReadAllLinesTextFile(AutoBackupServiceLocationFilePath + "AutoBackupServiceLocation.txt")
                    WriteToTextFile(AutoBackupServiceLogFile, "-----------" + Format(Now, "dd/MM/yyyy hh:mm:ss tt") + ":PMS Auto Backup Start-----------", 1)
                    For i As Integer = 0 To AutoBackuParameter.Length - 1
                        Dim CurrentStr As String = ""
                        CurrentStr = AutoBackuParameter(i)
                        PmsAutoBackupInit(CurrentStr, i, 0)
                    Next
                    WriteToTextFile(AutoBackupServiceLogFile, "-----------" + Format(Now, "dd/MM/yyyy hh:mm:ss tt") + ":PMS Auto Backup End-----------", 1)
                ElseIf NoOfLine = 1 Then
                    Dim CurrentStr As String = ""
                    CurrentStr = ReadTextFile(AutoBackupServiceLocationFilePath + "AutoBackupServiceLocation.txt")
                    WriteToTextFile(AutoBackupServiceLogFile, "-----------" + Format(Now, "dd/MM/yyyy hh:mm:ss tt") + ":PMS Auto Backup Start-----------", 1)
                    PmsAutoBackupInit(CurrentStr, 0, 0)
                    WriteToTextFile(AutoBackupServiceLogFile, "-----------" + Format(Now, "dd/MM/yyyy hh:mm:ss tt") + ":PMS Auto Backup End-----------", 1)
                Else
                    WriteToTextFile(AutoBackupServiceLogFile, "-----------" + Format(Now, "dd/MM/yyyy hh:mm:ss tt") + ":PMS Auto Backup Start-----------", 1)
                    InitTimer()
                    WriteToTextFile(AutoBackupServiceLogFile, "-----------" + Format(Now, "dd/MM/yyyy hh:mm:ss tt") + ":Auto Backup Location Setting Not Found.----------", 1)
                    WriteToTextFile(AutoBackupServiceLogFile, "-----------" + Format(Now, "dd/MM/yyyy hh:mm:ss tt") + ":PMS Auto Backup End-----------", 1)
                End If
            End If
        Catch ex As Exception
            WriteToTextFile(AutoBackupServiceLogFile, Format(Now, "dd/MM/yyyy hh:mm:ss tt") + " :PmsAutoBackupConfigure:" + ex.ToString, 1)
        End Try
    End Sub
    ''' <summary>
    ''' Returns the line at a zero-based index. When the index is beyond the end, it returns the
    ''' last line read, or "" for an empty file; a missing file also gives "".
    ''' </summary>
    Public Function ReadTextAtSpecificLine(ByVal filename As String, ByVal searchval As Integer) As String
        If File.Exists(filename) Then
            Dim _file As IO.StreamReader
            _file = New IO.StreamReader(filename)
            Dim a As String = ""
            Dim i As Integer = 0
            ' Peek returns -1 at end of stream, which ends the loop.
            While _file.Peek >= 0
                a = _file.ReadLine()
                If searchval = i Then
                    _file.Close()
                    Return a
                End If
                i = i + 1
            End While
            _file.Close()
            Return a
        Else
            Return ""
        End If
    End Function
    ''' <summary>
    ''' Parses a settings header record: field 2 goes to nooffile through Val, which turns
    ''' non-numeric text into 0, and field 3 goes to processBackup.
    ''' </summary>
    Sub PmsAutoBackupInitMain(ByVal PmsAutoBackupStr As String, ByVal index As Integer)
        Try
            If PmsAutoBackupStr.Contains("|PMS|") Then
                Dim PmsAutoBackupStrArr() As String = Split(PmsAutoBackupStr, "|PMS|")
                Dim dbSetPassword As String = ""
                Try
                    dbSetPassword = PmsAutoBackupStrArr(0)
                Catch ex As Exception
                    WriteToTextFile(AutoBackupServiceLogFile, Format(Now, "dd/MM/yyyy hh:mm:ss tt") + " :PmsAutoBackupInit1:" + ex.ToString, 1)
                End Try
                ' Zero is replaced by 10 before the parse, so a value of 0 read from field 2 below
                ' is kept.
                If nooffile = 0 Then
                    nooffile = 10
                End If

                Try
                    nooffile = Val(PmsAutoBackupStrArr(2))
                Catch ex As Exception
                    WriteToTextFile(AutoBackupServiceLogFile, Format(Now, "dd/MM/yyyy hh:mm:ss tt") + " :PmsAutoBackupInit3:" + ex.ToString, 1)
                End Try
                Try
                    ' Lower-casing does not change the result, since Convert.ToBoolean accepts
                    ' "true" and "false" in any case. Anything else throws, and processBackup is
                    ' set to False.
                    processBackup = Convert.ToBoolean(PmsAutoBackupStrArr(3).ToLower)
                Catch ex As Exception
                    WriteToTextFile(AutoBackupServiceLogFile, Format(Now, "dd/MM/yyyy hh:mm:ss tt") + " :PmsAutoBackupInit6:" + ex.ToString, 1)
                    processBackup = False
                End Try

            End If
        Catch ex As Exception
            WriteToTextFile(AutoBackupServiceLogFile, Format(Now, "dd/MM/yyyy hh:mm:ss tt") + " :PmsAutoBackupInit3:" + ex.ToString, 1)
        End Try
    End Sub
    ''' <summary>
    ''' Runs one job record: field 3 is the file to back up and field 4 is the destination folder.
    ''' Returns True only when the copy succeeded, and the caller uses that to count completed jobs.
    ''' </summary>
    Function PmsAutoBackupInit(ByVal PmsAutoBackupStr As String, ByVal index As Integer, Optional ByVal totalJobs As Integer = 0) As Boolean
        Try
            If StopWasRequested() Then
                Return False
            End If
            Dim FileToBackup As String = ""
            Dim BackupLocation As String = ""

            If PmsAutoBackupStr.Contains("|PMS|") Then
                Dim PmsAutoBackupStrArr() As String = Split(PmsAutoBackupStr, "|PMS|")
                ' A record with fewer fields throws IndexOutOfRange here; it is logged and the
                ' value stays "", which triggers the pmspath fallback below.
                Try
                    FileToBackup = PmsAutoBackupStrArr(3)
                Catch ex As Exception
                    WriteToTextFile(AutoBackupServiceLogFile, Format(Now, "dd/MM/yyyy hh:mm:ss tt") + " :PmsAutoBackupInit4:" + ex.ToString, 1)
                End Try
                Try
                    BackupLocation = PmsAutoBackupStrArr(4)
                Catch ex As Exception
                    WriteToTextFile(AutoBackupServiceLogFile, Format(Now, "dd/MM/yyyy hh:mm:ss tt") + " :PmsAutoBackupInit5:" + ex.ToString, 1)
                End Try
            End If

            If FileToBackup = "" Then
                FileToBackup = pmspath
            Else
                If Not Directory.Exists(FileToBackup) Then
                End If
            End If
            If BackupLocation = "" Then
                BackupLocation = pmspath
            Else
                ' The destination folder is created if it is missing; the source is not checked.
                If Not Directory.Exists(BackupLocation) Then
                    System.IO.Directory.CreateDirectory(BackupLocation)
                End If
            End If
            ' A trailing backslash is always added, because PmsAutoBackupProcess joins the
            ' destination and the file name by plain concatenation for its log line.
            BackupLocation = BackupLocation + "\"
            ' Accepts a path without extension: for example, D:\Data\pms1 becomes
            ' D:\Data\pms1.accdb when that file exists, and is otherwise left unchanged.
            If Not FileToBackup.ToUpper.Contains(".ACCDB") Then
                If System.IO.File.Exists(FileToBackup + ".accdb") Then
                    FileToBackup = FileToBackup + ".accdb"
                End If
            End If

            WriteToTextFile(AutoBackupServiceLogFile, "-----------" + Format(Now, "dd/MM/yyyy hh:mm:ss tt") + ":Backup File:" + FileToBackup + "-----------", 1)
            WriteToTextFile(AutoBackupServiceLogFile, "-----------" + Format(Now, "dd/MM/yyyy hh:mm:ss tt") + ":Auto Back Up Process Start-----------", 1)
            If _status IsNot Nothing Then
                ' Math.Max keeps the larger total, so callers that pass 0 still report the total
                ' set by PmsAutoBackupConfigure.
                _status.BeginJob(index, Math.Max(totalJobs, _totalJobs), FileToBackup, BackupLocation)
            End If
            Dim IsBackupSuccess As Boolean = PmsAutoBackupProcess(FileToBackup, BackupLocation)
            If IsBackupSuccess Then
                WriteToTextFile(AutoBackupServiceLogFile, "-----------" + Format(Now, "dd/MM/yyyy hh:mm:ss tt") + ":Auto Back Up Process End-----------", 1)
            End If
            Return IsBackupSuccess
        Catch ex As Exception
            WriteToTextFile(AutoBackupServiceLogFile, Format(Now, "dd/MM/yyyy hh:mm:ss tt") + " Backup Init:" + ex.ToString, 1)
            If _status IsNot Nothing Then
                _status.SetError(ex.Message)
            End If
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Copies one file into the destination folder through SafeBackupFileCopier and turns its
    ''' result into True or False, with log and status updates. The ".accdb" check repeats here so
    ''' that direct callers get the same extension fallback.
    ''' </summary>
    Function PmsAutoBackupProcess(ByVal FileToCopy As String, ByVal Destination As String) As Boolean
        Try
            If Not FileToCopy.ToUpperInvariant().EndsWith(".ACCDB") Then
                If System.IO.File.Exists(FileToCopy + ".accdb") Then
                    FileToCopy = FileToCopy + ".accdb"
                End If
            End If

            Dim SourceFileName As String = Path.GetFileName(FileToCopy)
            WriteToTextFile(AutoBackupServiceLogFile, Format(Now, "dd/MM/yyyy hh:mm:ss tt") + " " + Destination + SourceFileName + ":File Copy Start.", 1)
            Dim lastProgress As DateTime = DateTime.MinValue
            Dim copyResult As SafeBackupCopyResult =
                SafeBackupFileCopier.Copy(
                    FileToCopy,
                    Destination,
                    AddressOf StopWasRequested,
                    Sub(copied, total)
                        ' Limits progress reports to one per 400 ms but always forwards the final
                        ' call where copied equals total. With callbacks every 100 ms, about every
                        ' fourth one reaches the status publisher.
                        If DateTime.UtcNow.Subtract(lastProgress).TotalMilliseconds >= 400 OrElse copied = total Then
                            lastProgress = DateTime.UtcNow
                            If _status IsNot Nothing Then
                                _status.ReportCopyProgress(copied, total)
                            End If
                        End If
                    End Sub)

            If copyResult.Succeeded Then
                _completedJobs += 0
                If _status IsNot Nothing Then
                    ' The caller adds to _completedJobs only after this returns, so +1 gives the
                    ' count that includes this job: the first successful job reports 1.
                    _status.CompleteJob(_completedJobs + 1, copyResult.DestinationFile)
                End If
                WriteToTextFile(AutoBackupServiceLogFile, Format(Now, "dd/MM/yyyy hh:mm:ss tt") + " " + copyResult.DestinationFile + ":File Copy Success.", 1)
                Return True
            End If

            ' A cancellation is logged but not reported as a status error, so a stop does not
            ' leave the status showing an error.
            If copyResult.Cancelled Then
                WriteToTextFile(AutoBackupServiceLogFile, Format(Now, "dd/MM/yyyy hh:mm:ss tt") + " File Copy Cancelled.", 1)
                Return False
            End If

            ' Gives a fallback text when the copier failed without a message, so the log and
            ' status always carry some reason.
            Dim errorMessage As String = If(String.IsNullOrWhiteSpace(copyResult.ErrorMessage), "Unknown copy error", copyResult.ErrorMessage)
            WriteToTextFile(AutoBackupServiceLogFile, Format(Now, "dd/MM/yyyy hh:mm:ss tt") + " Error:PmsAutoBackupProcess:" + errorMessage, 1)
            If _status IsNot Nothing Then
                _status.SetError(errorMessage)
            End If
            Return False
        Catch ex As Exception
            WriteToTextFile(AutoBackupServiceLogFile, Format(Now, "dd/MM/yyyy hh:mm:ss tt") + " Error:PmsAutoBackupProcess:" + ex.ToString, 1)
            If _status IsNot Nothing Then
                _status.SetError(ex.Message)
            End If
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Replaces the timer with a new 60-second one-shot timer. The previous timer is closed first;
    ''' a failure to close is only logged.
    ''' </summary>
    Sub InitTimer()
        Try
            t.Close()
        Catch ex As Exception
            WriteToTextFile(AutoBackupServiceLogFile, Format(Now, "dd/MM/yyyy hh:mm:ss tt") + " :InitTimer_TimerClose:" + ex.ToString, 1)
        End Try
        t = New System.Timers.Timer(60000)
        ' With AutoReset off the timer fires once per start, which together with the restart in
        ' RunBackupCycle keeps ticks from piling up during a long copy.
        t.AutoReset = False
        Try
            ' Removing before adding makes sure the handler is attached once even if this is
            ' called again on the same timer.
            RemoveHandler t.Elapsed, AddressOf TimerFired
            AddHandler t.Elapsed, AddressOf TimerFired
            t.Start()
        Catch ex As Exception
            WriteToTextFile(AutoBackupServiceLogFile, Format(Now, "dd/MM/yyyy hh:mm:ss tt") + " :InitTimer_TimerStart:" + ex.ToString, 1)
        End Try
    End Sub
    Sub InitBackupintervalAndFile()
        ' The local shadows the field, which is why the result is copied to Me.processBackup
        ' below.
        Dim processBackup As Boolean = False
        Dim NoOfLine As Integer = 0
        NoOfLine = ReturNoOfLine(AutoBackupServiceLocationFilePath + "AutoBackupServiceLocation.txt")
        WriteToTextFile(AutoBackupServiceLogFile, "                                                    ", 1)
        If NoOfLine >= 2 Then
            Dim AutoBackuParameter() As String = ReadAllLinesTextFile(AutoBackupServiceLocationFilePath + "AutoBackupServiceLocation.txt")
            Dim CurrentStr As String = ""
            CurrentStr = AutoBackuParameter(0)
            Dim dbSetPassword As String = ""
            dbSetPassword = CurrentStr
            Dim CurrentStrArr() As String = Split(dbSetPassword, "|PMS|")
            ' CInt and Convert.ToBoolean throw on bad text. Nothing here catches that, so it
            ' reaches the caller's handler before any interval is set.
            BackupInterval = CInt(CurrentStrArr(1))
            BackupInterval = BackupInterval * 60000
            nooffile = CInt(CurrentStrArr(2))
            processBackup = Convert.ToBoolean(CurrentStrArr(3))
            Me.processBackup = processBackup
            ' A disabled setup clears the interval, so the 4-hour default below is used.
            If (processBackup = False) Then
                BackupInterval = 0
            End If
        End If
        Try
            If BackupInterval = 0 Then
                BackupInterval = 14400000 '4 Hr interval = 240 min = 4 HR = 14400000 Miliseconds
            End If
        Catch ex As Exception
            WriteToTextFile(AutoBackupServiceLogFile, Format(Now, "dd/MM/yyyy hh:mm:ss tt") + " :InitTimer_BackupInterval:" + ex.ToString, 1)
        End Try
        Try
            If nooffile = 0 Then
                nooffile = 10
            End If
        Catch ex As Exception
            WriteToTextFile(AutoBackupServiceLogFile, Format(Now, "dd/MM/yyyy hh:mm:ss tt") + " :InitTimer_BackupInterval:" + ex.ToString, 1)
        End Try
    End Sub

    ''' <summary>
    ''' Returns the whole file as text, or "" when it cannot be read.
    ''' </summary>
    Shared Function ReadTextFile(ByVal Filename As String) As String
        Dim Text As String = ""
        Try
            Dim objReader As New StreamReader(Filename)
            Text = objReader.ReadToEnd()
            objReader.Close()
        Catch ex As Exception

        End Try
        Return Text
    End Function
    ''' <summary>
    ''' Unlike the other readers this one lets exceptions through, so callers check the line count
    ''' first.
    ''' </summary>
    Shared Function ReadAllLinesTextFile(ByVal Filename As String) As String()
        Dim ReadAllText As String() = System.IO.File.ReadAllLines(Filename)
        Return ReadAllText
    End Function
    ''' <summary>
    ''' Returns the number of lines, or 0 when the file is missing or unreadable, so those cases
    ''' look the same as an empty file to callers.
    ''' </summary>
    Shared Function ReturNoOfLine(ByVal Filename As String) As Integer
        Dim LoadAllText As Integer = 0
        Try
            Dim ReadAllText As String() = System.IO.File.ReadAllLines(Filename)
            LoadAllText = Val(ReadAllText.Length.ToString)
        Catch ex As Exception
            LoadAllText = 0
        End Try
        Return LoadAllText 'No of Line
    End Function
    ''' <summary>
    ''' Appends text to a file, creating it if needed, by seeking to the end before writing. A
    ''' changeline other than 0 writes a line break before the text, so each entry starts on a new
    ''' line. Returns "" on success or the exception text on failure, and callers here ignore it.
    ''' </summary>
    Function WriteToTextFile(ByVal Filename As String, ByVal stringToWrite As String, Optional ByVal changeline As Integer = 1) As String
        Try
            Dim file As FileStream = New FileStream(Filename, FileMode.OpenOrCreate, FileAccess.Write)
            Dim objWriter As New StreamWriter(file)
            objWriter.BaseStream.Seek(0, SeekOrigin.End)
            If changeline = 0 Then
                objWriter.Write((stringToWrite))
            Else
                objWriter.WriteLine("")
                objWriter.Write((stringToWrite))
            End If
            objWriter.Flush()
            file.Close()
            Return ""
        Catch ex As Exception
            Return ex.ToString
        End Try
    End Function
    ''' <summary>
    ''' Finds a path under HKEY_LOCAL_MACHINE\SOFTWARE\&lt;key&gt;[\info] by following the first
    ''' subkey at each level, then drops the last segment. For example, a chain A\B\C gives A\B.
    ''' </summary>
    Function JK_ReadPmswPath(Optional ByVal RegKeyname As String = "RegistrySetValueForMyOperator", Optional ByVal info As String = "") As String
        ''Read secound subregistry key path
        On Error GoTo L0
        Dim mykey As String
        Dim RegPath As String = ""
        If RegKeyname = "" Then
            If info = "" Then
                RegPath = "SOFTWARE\RegistrySetValueForMyOperator"
            Else
                RegPath = "SOFTWARE\RegistrySetValueForMyOperator" + "\" + info.Trim
            End If
        Else
            If info = "" Then
                RegPath = "SOFTWARE\" + RegKeyname
            Else
                RegPath = "SOFTWARE\" + RegKeyname + "\" + info.Trim
            End If
        End If
        Dim regkey As Microsoft.Win32.RegistryKey
        regkey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey(RegPath, False)
        mykey = GetSubkeyjk(regkey)
        ' When nothing is found under the info subkey, the lookup is tried again on the key
        ' without it.
        If mykey = "" Then
            If RegKeyname = "" Then
                RegPath = "SOFTWARE\RegistrySetValueForMyOperator"
            Else
                RegPath = "SOFTWARE\" + RegKeyname
            End If
            regkey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey(RegPath, False)
            mykey = GetSubkeyjk(regkey)
        End If
        JK_ReadPmswPath = mykey
        regkey.Close()
        ' With no backslash in the value, LastIndexOf returns -1 and Substring fails; Resume Next
        ' then skips the assignment, so the untrimmed value is returned.
        JK_ReadPmswPath = JK_ReadPmswPath.Substring(0, JK_ReadPmswPath.LastIndexOf("\"))
        Exit Function
L0:
        Resume Next
    End Function
    ''' <summary>
    ''' Walks down the first subkey name at each level until a key has none, joining the names with
    ''' backslashes in the ByRef retval. It returns the path relative to oShell, or Nothing when
    ''' oShell has no subkeys.
    ''' </summary>
    Function GetSubkeyjk(ByVal oShell As Microsoft.Win32.RegistryKey, Optional ByRef retval As String = Nothing) As String
        Dim sKeys() As String = oShell.GetSubKeyNames
        If sKeys.Length > 0 Then
            If retval Is Nothing Then
                retval = sKeys(0)
            Else
                retval = retval & "\" & sKeys(0)
            End If
            Dim sKey As String = sKeys(0)
            Dim oSubKey As Microsoft.Win32.RegistryKey = oShell.OpenSubKey(sKey)
            GetSubkeyjk(oSubKey, retval)
        End If
        Return retval
    End Function
End Class
