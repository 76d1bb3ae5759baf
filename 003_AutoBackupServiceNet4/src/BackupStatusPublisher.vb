Imports System.Globalization
Imports System.IO
Imports System.Text

''' <summary>
''' Writes AutoBackupServiceStatus.txt in the service log folder, read by the program's Auto Backup
''' Service monitor. The file is rewritten whole on each change as key=value lines, starting with
''' ProtocolVersion=1. Write errors are swallowed, so publishing status can never end a backup or
''' hide the error that a caller is reporting.
''' </summary>
Friend NotInheritable Class BackupStatusPublisher
    Friend Const StatusFileName As String = "AutoBackupServiceStatus.txt"
    Friend Const SafetyMode As String = "NonDestructiveNoAutomaticDeletion"

    Private ReadOnly _sync As New Object()
    Private ReadOnly _statusPath As String
    Private _state As String = ""
    Private _action As String = ""
    Private _sourcePath As String = ""
    Private _destinationPath As String = ""
    Private _lastError As String = ""
    Private _bytesCopied As Long
    Private _bytesTotal As Long
    Private _completedJobs As Integer
    Private _totalJobs As Integer
    Private _runStartedUtc As DateTime?

    Public Sub New(ByVal logDir As String)
        _statusPath = Path.Combine(logDir, StatusFileName)
    End Sub

    Public Sub SetStarting()
        SyncLock _sync
            _lastError = ""
            SetState("Starting", "Starting the Auto Backup Service")
        End SyncLock
    End Sub

    Public Sub SetStopping()
        SyncLock _sync
            SetState("Stopping", "Stopping the Auto Backup Service")
        End SyncLock
    End Sub

    Public Sub SetStopped()
        SyncLock _sync
            SetState("Stopped", "Auto Backup Service stopped")
        End SyncLock
    End Sub

    Public Sub SetDisabled()
        SyncLock _sync
            SetState("Disabled", "Auto Backup is disabled in the backup settings")
        End SyncLock
    End Sub

    Public Sub SetWaiting(ByVal message As String)
        SyncLock _sync
            SetState("Waiting", message)
        End SyncLock
    End Sub

    ''' <summary>
    ''' The error stays in LastError until the next run or start, so a later job that succeeds does
    ''' not hide it.
    ''' </summary>
    Public Sub SetError(ByVal message As String)
        SyncLock _sync
            _lastError = message
            SetState("Error", "Error: " + message)
        End SyncLock
    End Sub

    Public Sub BeginRun(ByVal totalJobs As Integer)
        SyncLock _sync
            _runStartedUtc = DateTime.UtcNow
            _totalJobs = totalJobs
            _completedJobs = 0
            _bytesCopied = 0
            _bytesTotal = 0
            _lastError = ""
            SetState("Running", "Backup started for " + totalJobs.ToString() + " job(s)")
        End SyncLock
    End Sub

    Public Sub BeginJob(ByVal index As Integer, ByVal totalJobs As Integer, ByVal sourcePath As String, ByVal destFolder As String)
        SyncLock _sync
            _totalJobs = totalJobs
            _sourcePath = sourcePath
            _destinationPath = destFolder
            _bytesCopied = 0
            _bytesTotal = 0
            SetState("Running", "Copying " + Path.GetFileName(sourcePath) + " (" + index.ToString() + " of " + totalJobs.ToString() + ")")
        End SyncLock
    End Sub

    Public Sub ReportCopyProgress(ByVal copied As Long, ByVal total As Long)
        SyncLock _sync
            _bytesCopied = copied
            _bytesTotal = total
            Write()
        End SyncLock
    End Sub

    ''' <summary>
    ''' The byte counts are cleared, because the monitor adds the part-copied file to the completed
    ''' jobs and a finished file would otherwise count twice.
    ''' </summary>
    Public Sub CompleteJob(ByVal completedJobs As Integer, ByVal destinationFile As String)
        SyncLock _sync
            _completedJobs = completedJobs
            _destinationPath = destinationFile
            _bytesCopied = 0
            _bytesTotal = 0
            SetState("Running", "Copied " + Path.GetFileName(destinationFile))
        End SyncLock
    End Sub

    Private Sub SetState(ByVal state As String, ByVal action As String)
        _state = state
        _action = action
        Write()
    End Sub

    Private Sub Write()
        Try
            Dim text As New StringBuilder()
            AddLine(text, "ProtocolVersion", "1")
            AddLine(text, "State", _state)
            AddLine(text, "Action", _action)
            AddLine(text, "SourcePath", _sourcePath)
            AddLine(text, "DestinationPath", _destinationPath)
            AddLine(text, "LastError", _lastError)
            AddLine(text, "SafetyMode", SafetyMode)
            AddLine(text, "BytesCopied", _bytesCopied.ToString(CultureInfo.InvariantCulture))
            AddLine(text, "BytesTotal", _bytesTotal.ToString(CultureInfo.InvariantCulture))
            AddLine(text, "CompletedJobs", _completedJobs.ToString(CultureInfo.InvariantCulture))
            AddLine(text, "TotalJobs", _totalJobs.ToString(CultureInfo.InvariantCulture))
            AddLine(text, "RunStartedUtc", If(_runStartedUtc.HasValue, _runStartedUtc.Value.ToString("o", CultureInfo.InvariantCulture), ""))
            AddLine(text, "UpdatedUtc", DateTime.UtcNow.ToString("o", CultureInfo.InvariantCulture))
            ' Written beside the target and then swapped in, so the monitor never reads half a file.
            Dim tempPath As String = _statusPath + ".tmp"
            File.WriteAllText(tempPath, text.ToString(), New UTF8Encoding(False))
            If File.Exists(_statusPath) Then
                File.Replace(tempPath, _statusPath, Nothing)
            Else
                File.Move(tempPath, _statusPath)
            End If
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Line breaks inside a value, as in some exception messages, become spaces so each key stays
    ''' on one line.
    ''' </summary>
    Private Shared Sub AddLine(ByVal text As StringBuilder, ByVal key As String, ByVal value As String)
        If value Is Nothing Then value = ""
        text.Append(key).Append("=").Append(value.Replace(vbCr, " ").Replace(vbLf, " ")).Append(vbCrLf)
    End Sub
End Class
