' Persists the sync configuration as one XML file and keeps a history of completed runs, one XML
' file per record, under month folders. Every write goes to a .tmp file that is flushed to disk
' and then moved or replaced into place, so the target name only ever receives a fully written
' document. Load falls back to a default configuration when the file is missing or unreadable.
' ReadLatestHistory scans every stored record to pick the newest one for a provider.
Imports System.IO
Imports System.Xml.Serialization

Public NotInheritable Class LocalSyncSettingsStore
    Private ReadOnly _settingsPath As String
    Private ReadOnly _historyRoot As String

    Public Sub New(ByVal settingsPath As String, ByVal historyRoot As String)
        If String.IsNullOrWhiteSpace(settingsPath) Then
            Throw New ArgumentException("Settings path is required.", NameOf(settingsPath))
        End If
        If String.IsNullOrWhiteSpace(historyRoot) Then
            Throw New ArgumentException("History root is required.", NameOf(historyRoot))
        End If
        ' Both roots are stored as full paths so that later Combine and GetDirectoryName results
        ' do not depend on the current directory.
        _settingsPath = Path.GetFullPath(settingsPath)
        _historyRoot = Path.GetFullPath(historyRoot)
    End Sub

    Public Function Load() As LocalSyncConfiguration
        If Not File.Exists(_settingsPath) Then Return New LocalSyncConfiguration()

        Try
            Dim serializer As New XmlSerializer(GetType(LocalSyncConfiguration))
            Using input As New FileStream(_settingsPath, FileMode.Open, FileAccess.Read, FileShare.Read)
                Dim configuration As LocalSyncConfiguration = DirectCast(serializer.Deserialize(input), LocalSyncConfiguration)
                If configuration Is Nothing Then Return New LocalSyncConfiguration()
                Return configuration
            End Using
        Catch
            ' Any open or deserialize failure moves the bad file aside before defaults are
            ' returned, so a later Save cannot overwrite it.
            PreserveInvalidSettings()
            Return New LocalSyncConfiguration()
        End Try
    End Function

    Public Sub Save(ByVal configuration As LocalSyncConfiguration)
        If configuration Is Nothing Then Throw New ArgumentNullException(NameOf(configuration))

        Dim settingsDirectory = Path.GetDirectoryName(_settingsPath)
        Directory.CreateDirectory(settingsDirectory)
        Dim temporaryPath = _settingsPath & ".tmp"

        ' A stale .tmp left by an interrupted save would make the CreateNew open below fail, so it
        ' is removed first.
        DeleteIfExists(temporaryPath)
        Try
            Dim serializer As New XmlSerializer(GetType(LocalSyncConfiguration))
            Using output As New FileStream(temporaryPath, FileMode.CreateNew, FileAccess.Write, FileShare.None)
                serializer.Serialize(output, configuration)
                output.Flush(True)
            End Using

            If File.Exists(_settingsPath) Then
                ' File.Replace swaps the existing file in one step; Move handles the first save
                ' because Replace needs the destination to exist.
                File.Replace(temporaryPath, _settingsPath, Nothing)
            Else
                File.Move(temporaryPath, _settingsPath)
            End If
        Finally
            ' After a successful swap the .tmp is gone, so this only cleans up when serialization
            ' or the swap failed.
            DeleteIfExists(temporaryPath)
        End Try
    End Sub

    Public Function AppendHistory(ByVal record As LocalSyncHistoryRecord) As String
        If record Is Nothing Then Throw New ArgumentNullException(NameOf(record))

        ' An unset CompletedUtc (DateTime.MinValue) is filed under the current UTC month; the
        ' yyyyMM folder name is four year digits followed by two month digits.
        Dim completedUtc = If(record.CompletedUtc = DateTime.MinValue, DateTime.UtcNow, record.CompletedUtc)
        Dim monthDirectory = Path.Combine(_historyRoot, completedUtc.ToString("yyyyMM"))
        Directory.CreateDirectory(monthDirectory)

        ' Each record gets a fresh 32-character GUID name, so separate appends into the same month
        ' folder get distinct file names.
        Dim recordPath = Path.Combine(monthDirectory, Guid.NewGuid().ToString("N") & ".xml")
        Dim temporaryPath = recordPath & ".tmp"
        Try
            Dim serializer As New XmlSerializer(GetType(LocalSyncHistoryRecord))
            Using output As New FileStream(temporaryPath, FileMode.CreateNew, FileAccess.Write, FileShare.None)
                serializer.Serialize(output, record)
                output.Flush(True)
            End Using

            File.Move(temporaryPath, recordPath)
            Return recordPath
        Finally
            DeleteIfExists(temporaryPath)
        End Try
    End Function

    Public Function ReadLatestHistory(ByVal providerId As String) As LocalSyncHistoryRecord
        If String.IsNullOrWhiteSpace(providerId) OrElse Not Directory.Exists(_historyRoot) Then
            Return Nothing
        End If

        Dim latest As LocalSyncHistoryRecord = Nothing
        ' Reads every record in all month folders. Unreadable files are skipped. When two records
        ' have equal CompletedUtc, the first one enumerated is kept because the comparison is
        ' strictly greater.
        For Each historyPath In Directory.GetFiles(_historyRoot, "*.xml", SearchOption.AllDirectories)
            Try
                Dim serializer As New XmlSerializer(GetType(LocalSyncHistoryRecord))
                Dim record As LocalSyncHistoryRecord
                Using input As New FileStream(historyPath, FileMode.Open, FileAccess.Read, FileShare.Read)
                    record = DirectCast(serializer.Deserialize(input), LocalSyncHistoryRecord)
                End Using

                If record Is Nothing OrElse Not String.Equals(record.ProviderId, providerId, StringComparison.OrdinalIgnoreCase) Then Continue For
                If latest Is Nothing OrElse record.CompletedUtc > latest.CompletedUtc Then latest = record
            Catch
                Continue For
            End Try
        Next

        Return latest
    End Function

    Private Sub PreserveInvalidSettings()
        Try
            If Not File.Exists(_settingsPath) Then Return
            ' The suffix uses local time to the millisecond, so the bad file is renamed to the
            ' settings path plus .invalid- and seventeen digits.
            Dim invalidPath = _settingsPath & ".invalid-" & DateTime.Now.ToString("yyyyMMddHHmmssfff")
            File.Move(_settingsPath, invalidPath)
        Catch
            ' Preserve the primary load defect rather than masking it.
        End Try
    End Sub

    Private Shared Sub DeleteIfExists(ByVal filePath As String)
        Try
            If File.Exists(filePath) Then File.Delete(filePath)
        Catch
            Return
        End Try
    End Sub
End Class
