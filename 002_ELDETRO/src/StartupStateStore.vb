' Keeps a small JSON record of startup work per task key so later runs can skip repeated work, and
' uses it to cache database parent validations and which ACCDB password candidate opened a file.
' StartupStateStore reads and writes the whole document file. StartupWorkRegistry holds one
' in-process copy and, for each change, locks across threads and processes, reloads the file,
' applies the change and saves it. The two cache modules build keys of the form name|normalized
' path and store their results through the registry.
Option Strict On
Option Explicit On

Imports System.Collections.Generic
Imports System.IO
Imports System.Diagnostics
Imports System.Text
Imports System.Threading
Imports Newtonsoft.Json

''' <summary>
''' One task outcome: Version must match the caller's version to count, and Status is "Completed" or
''' "Failed" as written by the registry.
''' </summary>
Friend NotInheritable Class StartupTaskRecord
    Public Property Version As Integer
    Public Property Status As String
    Public Property Value As String
    Public Property CompletedUtc As DateTime?
    Public Property FailedUtc As DateTime?
    Public Property ErrorMessage As String
End Class

''' <summary>
''' The whole persisted file: task keys map to records and are compared case-insensitively.
''' </summary>
Friend NotInheritable Class StartupStateDocument
    Public Property SchemaVersion As Integer = 1
    Public Property Entries As Dictionary(Of String, StartupTaskRecord) = _
        New Dictionary(Of String, StartupTaskRecord)(StringComparer.OrdinalIgnoreCase)
End Class

''' <summary>
''' Static helpers only; the private constructor stops instances from being created.
''' </summary>
Friend NotInheritable Class StartupStateStore
    Private Const StateFileName As String = "startup-state-v1.json"
    Private Const BackupFileName As String = "startup-state-v1.bak"

    Private Sub New()
    End Sub

    ''' <summary>
    ''' Falls back to the temp folder when the local application data folder resolves to blank, so a
    ''' path is still produced.
    ''' </summary>
    Friend Shared ReadOnly Property StateFilePath As String
        Get
            Dim root = Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData)
            If String.IsNullOrWhiteSpace(root) Then
                root = Path.GetTempPath()
            End If
            Return Path.Combine(root, "ELDETRO", "StartupState", StateFileName)
        End Get
    End Property

    ''' <summary>
    ''' Returns an empty document, never Nothing, when the file is missing, blank or deserializes to
    ''' null.
    ''' </summary>
    Friend Shared Function LoadDocument() As StartupStateDocument
        Dim filePath As String = StartupStateStore.StateFilePath
        If Not File.Exists(filePath) Then
            Return New StartupStateDocument()
        End If

        Try
            Dim json As String = File.ReadAllText(filePath, Encoding.UTF8)
            If String.IsNullOrWhiteSpace(json) Then
                Return New StartupStateDocument()
            End If

            Dim document As StartupStateDocument = JsonConvert.DeserializeObject(Of StartupStateDocument)(json)
            If document Is Nothing Then
                Return New StartupStateDocument()
            End If

            ' Rebuilding the dictionary enforces the case-insensitive comparer whatever instance
            ' the deserializer produced; keys that differ only by case make the constructor throw,
            ' which the Catch below treats as a corrupt file.
            If document.Entries Is Nothing Then
                document.Entries = New Dictionary(Of String, StartupTaskRecord)(StringComparer.OrdinalIgnoreCase)
            Else
                document.Entries = New Dictionary(Of String, StartupTaskRecord)(
                    document.Entries,
                    StringComparer.OrdinalIgnoreCase
                )
            End If

            Return document
        Catch
            PreserveCorruptFile(filePath)
            Return New StartupStateDocument()
        End Try
    End Function

    ''' <summary>
    ''' Writes the whole document; callers in the registry hold both the thread lock and the named
    ''' mutex around load, change and save.
    ''' </summary>
    Friend Shared Sub SaveDocument(document As StartupStateDocument)
        If document Is Nothing Then
            Throw New ArgumentNullException(NameOf(document))
        End If
        If document.Entries Is Nothing Then
            document.Entries = New Dictionary(Of String, StartupTaskRecord)(StringComparer.OrdinalIgnoreCase)
        End If

        Dim filePath As String = StartupStateStore.StateFilePath
        Dim directoryPath As String = Path.GetDirectoryName(filePath)
        Directory.CreateDirectory(directoryPath)

        ' Including the process id in the temp name keeps two processes from writing the same temp
        ' file.
        Dim tempFilePath As String = $"{filePath}.{Process.GetCurrentProcess().Id}.tmp"
        Dim backupFilePath As String = Path.Combine(directoryPath, BackupFileName)
        Dim json As String = JsonConvert.SerializeObject(document, Formatting.Indented)

        Try
            File.WriteAllText(tempFilePath, json, New UTF8Encoding(False))

            ' File.Replace swaps the new content in and keeps the previous file as the .bak
            ' backup.
            If File.Exists(filePath) Then
                Try
                    File.Replace(tempFilePath, filePath, backupFilePath, True)
                Catch
                    ' If Replace fails, the content is copied over the target instead, with no
                    ' backup.
                    File.Copy(tempFilePath, filePath, True)
                    File.Delete(tempFilePath)
                End Try
            Else
                ' First save: the temp file simply becomes the state file.
                File.Move(tempFilePath, filePath)
            End If
        Finally
            ' Removes a leftover temp file if any step above threw; cleanup errors are ignored so
            ' the original exception still surfaces.
            Try
                If File.Exists(tempFilePath) Then
                    File.Delete(tempFilePath)
                End If
            Catch
            End Try
        End Try
    End Sub

    ''' <summary>
    ''' Moves an unreadable state file out of the way so the next save starts clean while the bad
    ''' content is kept for inspection.
    ''' </summary>
    Private Shared Sub PreserveCorruptFile(path As String)
        Try
            If Not File.Exists(path) Then
                Return
            End If

            ' The suffix is the UTC time down to milliseconds, so repeated failures produce
            ' distinct names.
            Dim corruptPath As String = path & ".corrupt-" & DateTime.UtcNow.ToString("yyyyMMddHHmmssfff")
            File.Move(path, corruptPath)
        Catch
        End Try
    End Sub
End Class

''' <summary>
''' Serves task state from a lazily loaded in-process copy and persists each change through a
''' read-modify-write under a named mutex, so records written by other processes are kept rather
''' than overwritten.
''' </summary>
Friend Module StartupWorkRegistry
    Private Const CompletedStatus As String = "Completed"
    Private Const FailedStatus As String = "Failed"
    Private Const RegistryMutexTimeoutMs As Integer = 1000

    ''' <summary>
    ''' In-process copy; replaced by the freshly saved document after each successful write.
    ''' </summary>
    Private RegistryDocument As StartupStateDocument
    Private RegistryLoaded As Boolean
    Private ReadOnly RegistrySyncRoot As New Object()
    ''' <summary>
    ''' Named system mutex shared by every process using the same name; RegistrySyncRoot guards
    ''' threads inside this process.
    ''' </summary>
    Private ReadOnly RegistryMutex As New Mutex(False, "ELDETRO.StartupWorkRegistry.v1")

    ''' <summary>
    ''' Reads only the in-process copy, so changes made by another process after loading are seen
    ''' only once this process persists its own change. A record counts only when its version
    ''' matches and its status is Completed.
    ''' </summary>
    Friend Function TryGetCompletedValue(taskKey As String, taskVersion As Integer, ByRef value As String) As Boolean
        value = String.Empty
        If String.IsNullOrWhiteSpace(taskKey) Then
            Return False
        End If

        SyncLock RegistrySyncRoot
            EnsureLoaded()

            Dim stateRecord As StartupTaskRecord = Nothing
            ' Keys are trimmed here and in every writer, so " X " and "x" find the same entry.
            If Not RegistryDocument.Entries.TryGetValue(taskKey.Trim(), stateRecord) OrElse stateRecord Is Nothing Then
                Return False
            End If
            ' A version mismatch reads as not done, so raising a caller's version constant forces
            ' the work to rerun.
            If stateRecord.Version <> taskVersion Then
                Return False
            End If
            If Not String.Equals(stateRecord.Status, CompletedStatus, StringComparison.OrdinalIgnoreCase) Then
                Return False
            End If

            value = If(stateRecord.Value, String.Empty)
            Return True
        End SyncLock
    End Function

    Friend Function IsCompleted(taskKey As String, taskVersion As Integer) As Boolean
        Dim ignoredValue As String = String.Empty
        Return TryGetCompletedValue(taskKey, taskVersion, ignoredValue)
    End Function

    ''' <summary>
    ''' Overwrites any earlier record for the key, clearing failure details.
    ''' </summary>
    Friend Sub MarkCompleted(taskKey As String, taskVersion As Integer, Optional value As String = "")
        If String.IsNullOrWhiteSpace(taskKey) Then
            Return
        End If

        Dim stateRecord = New StartupTaskRecord With {
            .Version = taskVersion,
            .Status = CompletedStatus,
            .Value = If(value, String.Empty),
            .CompletedUtc = DateTime.UtcNow,
            .FailedUtc = Nothing,
            .ErrorMessage = String.Empty
        }
        PersistRecord(taskKey.Trim(), stateRecord, False)
    End Sub

    ''' <summary>
    ''' Stores a failure; TryGetCompletedValue then reports the task as not done.
    ''' </summary>
    Friend Sub MarkFailed(taskKey As String, taskVersion As Integer, Optional errorMessage As String = "")
        If String.IsNullOrWhiteSpace(taskKey) Then
            Return
        End If

        If errorMessage Is Nothing Then
            errorMessage = String.Empty
        End If
        ' Caps the stored message at 500 characters to keep the file small.
        If errorMessage.Length > 500 Then
            errorMessage = errorMessage.Substring(0, 500)
        End If

        Dim stateRecord = New StartupTaskRecord With {
            .Version = taskVersion,
            .Status = FailedStatus,
            .Value = String.Empty,
            .CompletedUtc = Nothing,
            .FailedUtc = DateTime.UtcNow,
            .ErrorMessage = errorMessage
        }
        PersistRecord(taskKey.Trim(), stateRecord, False)
    End Sub

    ''' <summary>
    ''' Removing the record makes the next check report the task as not done.
    ''' </summary>
    Friend Sub Invalidate(taskKey As String)
        If String.IsNullOrWhiteSpace(taskKey) Then
            Return
        End If
        PersistRecord(taskKey.Trim(), Nothing, True)
    End Sub

    ''' <summary>
    ''' Removes every record for taskName whose key holds targetPath in any segment after the name,
    ''' first in memory and then in the file under the mutex.
    ''' </summary>
    Friend Sub InvalidatePathTasks(taskName As String, targetPath As String)
        If String.IsNullOrWhiteSpace(taskName) OrElse String.IsNullOrWhiteSpace(targetPath) Then
            Return
        End If

        Dim normalizedPath = NormalizePath(targetPath)
        If normalizedPath.Length = 0 Then
            Return
        End If

        SyncLock RegistrySyncRoot
            EnsureLoaded()
            ' The in-memory removal happens before the mutex wait, so it stays in effect for this
            ' process even if the wait times out.
            RemoveMatchingPathTasks(RegistryDocument, taskName.Trim(), normalizedPath)

            Dim lockAcquired = False
            Try
                Try
                    lockAcquired = RegistryMutex.WaitOne(RegistryMutexTimeoutMs)
                Catch ex As AbandonedMutexException
                    lockAcquired = True
                End Try
                If Not lockAcquired Then
                    Return
                End If

                ' Saves only when the latest file actually held a matching key, avoiding needless
                ' writes.
                Dim latestDocument As StartupStateDocument = StartupStateStore.LoadDocument()
                If RemoveMatchingPathTasks(latestDocument, taskName.Trim(), normalizedPath) Then
                    StartupStateStore.SaveDocument(latestDocument)
                End If
                RegistryDocument = latestDocument
            Catch
            Finally
                If lockAcquired Then
                    Try
                        RegistryMutex.ReleaseMutex()
                    Catch
                    End Try
                End If
            End Try
        End SyncLock
    End Sub

    ''' <summary>
    ''' Example: "AccdbPassword" and "C:\Data\x.accdb\" give "AccdbPassword|C:\DATA\X.ACCDB".
    ''' </summary>
    Friend Function BuildPathTaskKey(taskName As String, targetPath As String) As String
        Return taskName.Trim() & "|" & NormalizePath(targetPath)
    End Function

    ''' <summary>
    ''' Makes equivalent spellings of one path compare equal: full path, no trailing separators,
    ''' uppercase.
    ''' </summary>
    Friend Function NormalizePath(targetPath As String) As String
        If String.IsNullOrWhiteSpace(targetPath) Then
            Return String.Empty
        End If

        Try
            ' Relative paths resolve against the current directory, so the same relative text can
            ' map to different keys.
            Return Path.GetFullPath(targetPath.Trim()).TrimEnd(Path.DirectorySeparatorChar, Path.AltDirectorySeparatorChar).ToUpperInvariant()
        Catch
            ' Paths GetFullPath rejects still yield a key, just without resolution.
            Return targetPath.Trim().ToUpperInvariant()
        End Try
    End Function

    ''' <summary>
    ''' Loads once per process; callers hold RegistrySyncRoot, so two threads cannot both load.
    ''' </summary>
    Private Sub EnsureLoaded()
        If RegistryLoaded Then
            Return
        End If

        RegistryDocument = StartupStateStore.LoadDocument()
        RegistryLoaded = True
    End Sub

    ''' <summary>
    ''' Returns True when at least one key was removed. Example: taskName "DatabaseParentValidation"
    ''' and path "C:\C.ACCDB" remove "DatabaseParentValidation|C:\M.ACCDB|C:\C.ACCDB", because its
    ''' third segment matches.
    ''' </summary>
    Private Function RemoveMatchingPathTasks(document As StartupStateDocument, taskName As String, normalizedPath As String) As Boolean
        If document Is Nothing OrElse document.Entries Is Nothing Then
            Return False
        End If

        Dim keyPrefix = taskName & "|"
        Dim matchingKeys As New List(Of String)

        For Each key In document.Entries.Keys
            If Not key.StartsWith(keyPrefix, StringComparison.OrdinalIgnoreCase) Then
                Continue For
            End If

            ' Segment 0 is the task name, so matching starts at index 1 and any later path
            ' position counts.
            Dim keySegments = key.Split("|"c)
            For segmentIndex As Integer = 1 To keySegments.Length - 1
                If String.Equals(keySegments(segmentIndex), normalizedPath, StringComparison.OrdinalIgnoreCase) Then
                    matchingKeys.Add(key)
                    Exit For
                End If
            Next
        Next

        For Each matchingKey In matchingKeys
            document.Entries.Remove(matchingKey)
        Next

        Return matchingKeys.Count > 0
    End Function

    ''' <summary>
    ''' removeRecord True deletes the key and ignores record; otherwise record is stored under the
    ''' key.
    ''' </summary>
    Private Sub PersistRecord(taskKey As String, record As StartupTaskRecord, removeRecord As Boolean)
        SyncLock RegistrySyncRoot
            EnsureLoaded()

            ' Updates the in-process copy first, so later reads in this process see the change
            ' even if the file write below is skipped.
            If removeRecord Then
                RegistryDocument.Entries.Remove(taskKey)
            Else
                RegistryDocument.Entries(taskKey) = record
            End If

            Dim lockAcquired = False
            Try
                Try
                    ' Waits at most one second for other processes; on timeout nothing is written
                    ' to the file.
                    lockAcquired = RegistryMutex.WaitOne(RegistryMutexTimeoutMs)
                Catch ex As AbandonedMutexException
                    lockAcquired = True
                End Try
                If Not lockAcquired Then
                    Return
                End If

                ' Reapplies the change to the file's current contents so entries added by other
                ' processes since this process loaded are preserved.
                Dim latestDocument As StartupStateDocument = StartupStateStore.LoadDocument()
                If removeRecord Then
                    latestDocument.Entries.Remove(taskKey)
                Else
                    latestDocument.Entries(taskKey) = record
                End If

                StartupStateStore.SaveDocument(latestDocument)
                RegistryDocument = latestDocument
            Catch
            Finally
                If lockAcquired Then
                    Try
                        RegistryMutex.ReleaseMutex()
                    Catch
                    End Try
                End If
            End Try
        End SyncLock
    End Sub
End Module

#Region "Database Parent Validation Cache"

Friend Module DatabaseParentValidationCache
    Private Const ParentValidationTaskName As String = "DatabaseParentValidation"
    Private Const ParentValidationTaskVersion As Integer = 1

    ''' <summary>
    ''' Returns False whenever either connection string yields no data source, so such pairs are
    ''' never treated as validated.
    ''' </summary>
    Friend Function IsCompleted(masterConnectionString As String, childConnectionString As String) As Boolean
        Dim taskKey As String = BuildTaskKey(masterConnectionString, childConnectionString)
        If taskKey.Length = 0 Then
            Return False
        End If
        Return StartupWorkRegistry.IsCompleted(taskKey, ParentValidationTaskVersion)
    End Function

    Friend Sub Remember(masterConnectionString As String, childConnectionString As String)
        Dim taskKey As String = BuildTaskKey(masterConnectionString, childConnectionString)
        If taskKey.Length = 0 Then
            Return
        End If
        StartupWorkRegistry.MarkCompleted(taskKey, ParentValidationTaskVersion, "Valid")
    End Sub

    Friend Sub InvalidateForDatabase(dbPath As String)
        StartupWorkRegistry.InvalidatePathTasks(ParentValidationTaskName, dbPath)
    End Sub

    ''' <summary>
    ''' Key layout: name|master path|child path, with both paths normalized, which lets
    ''' InvalidateForDatabase match either database.
    ''' </summary>
    Private Function BuildTaskKey(masterConnectionString As String, childConnectionString As String) As String
        Dim masterPath As String = GetDataSource(masterConnectionString)
        Dim childPath As String = GetDataSource(childConnectionString)
        If masterPath.Length = 0 OrElse childPath.Length = 0 Then
            Return String.Empty
        End If

        Return ParentValidationTaskName & "|" &
               StartupWorkRegistry.NormalizePath(masterPath) & "|" &
               StartupWorkRegistry.NormalizePath(childPath)
    End Function

    ''' <summary>
    ''' Reads the Data Source entry through the OLE DB builder; unparsable strings give an empty
    ''' result.
    ''' </summary>
    Private Function GetDataSource(connectionString As String) As String
        If String.IsNullOrWhiteSpace(connectionString) Then
            Return String.Empty
        End If

        Try
            Dim builder As New OleDb.OleDbConnectionStringBuilder(connectionString)
            Return If(builder.DataSource, String.Empty)
        Catch
            Return String.Empty
        End Try
    End Function
End Module

#End Region

#Region "ACCDB Password Startup Cache"

''' <summary>
''' A password paired with the alias that records where it came from; a null password is stored as
''' empty.
''' </summary>
Friend NotInheritable Class AccdbPasswordCandidate
    Friend Sub New(candidateAlias As String, candidatePassword As String)
        Me.AliasName = candidateAlias
        Me.Password = If(candidatePassword, String.Empty)
    End Sub

    Friend ReadOnly Property AliasName As String
    Friend ReadOnly Property Password As String
End Class

''' <summary>
''' Remembers per database which password candidate worked, in a process dictionary and in the
''' registry, where only the alias and a SHA-256 hash of the password are stored.
''' </summary>
Friend Module AccdbPasswordCache
    Private Const PasswordTaskName As String = "AccdbPassword"
    Private Const PasswordTaskVersion As Integer = 1

    Private ReadOnly PasswordSyncRoot As New Object()
    ''' <summary>
    ''' Per-process cache keyed by normalized path; holds the plain password for reuse within this
    ''' run.
    ''' </summary>
    Private ReadOnly ProcessPasswords As New Dictionary(Of String, AccdbPasswordCandidate)(StringComparer.OrdinalIgnoreCase)

    ''' <summary>
    ''' Builds the ordered try list: empty inputs are skipped, repeated passwords keep their first
    ''' alias, and "Blank" is always last.
    ''' </summary>
    Friend Function CreateCandidates(preferredPassword As String,
                                     currentPassword As String,
                                     newPassword As String,
                                     alternatePassword As String,
                                     legacyPassword As String,
                                     oldAccdbPassword As String,
                                     oldPassword As String) As List(Of AccdbPasswordCandidate)
        Dim candidates As New List(Of AccdbPasswordCandidate)

        AddCandidate(candidates, "Preferred", preferredPassword, False)
        AddCandidate(candidates, "Current", currentPassword, False)
        AddCandidate(candidates, "New", newPassword, False)
        AddCandidate(candidates, "Alternate", alternatePassword, False)
        AddCandidate(candidates, "Legacy", legacyPassword, False)
        AddCandidate(candidates, "OldAccdb", oldAccdbPassword, False)
        AddCandidate(candidates, "Old", oldPassword, False)
        AddCandidate(candidates, "Blank", String.Empty, True)

        Return candidates
    End Function

    ''' <summary>
    ''' Order of lookup: process cache, then the stored alias|hash checked against the supplied
    ''' candidates. A process cache hit returns that password even if it is not among the
    ''' candidates.
    ''' </summary>
    Friend Function TryGetPassword(dbPath As String, candidates As IEnumerable(Of AccdbPasswordCandidate), ByRef password As String, ByRef aliasName As String) As Boolean
        password = String.Empty
        aliasName = String.Empty

        Dim normalizedPath As String = StartupWorkRegistry.NormalizePath(dbPath)
        If normalizedPath = String.Empty Then
            Return False
        End If
        SyncLock PasswordSyncRoot
            Dim rememberedCandidate As AccdbPasswordCandidate = Nothing
            ' Process cache hit; no hashing or registry access needed.
            If ProcessPasswords.TryGetValue(normalizedPath, rememberedCandidate) Then
                password = rememberedCandidate.Password
                aliasName = rememberedCandidate.AliasName
                Return True
            End If
        End SyncLock

        Dim taskValue As String = String.Empty
        ' A missing, failed or wrong-version record means nothing is remembered.
        If Not StartupWorkRegistry.TryGetCompletedValue(BuildTaskKey(dbPath), PasswordTaskVersion, taskValue) Then
            Return False
        End If

        Dim separatorIndex As Integer = taskValue.IndexOf("|"c)
        ' Rejects values with no separator, an empty alias (index 0) or an empty hash (separator
        ' last). Example: "Current|" plus 64 hex characters has its separator at index 7 and
        ' passes.
        If separatorIndex <= 0 OrElse separatorIndex >= taskValue.Length - 1 Then
            Invalidate(dbPath)
            Return False
        End If

        Dim storedAlias As String = taskValue.Substring(0, separatorIndex)
        Dim storedHash As String = taskValue.Substring(separatorIndex + 1)

        ' First pass needs both alias and hash to match, so the remembered candidate wins over
        ' another alias with the same password.
        For Each candidate In candidates
            If String.Equals(candidate.AliasName, storedAlias, StringComparison.OrdinalIgnoreCase) AndAlso
               String.Equals(HashPassword(candidate.Password), storedHash, StringComparison.OrdinalIgnoreCase) Then
                SyncLock PasswordSyncRoot
                    ProcessPasswords(normalizedPath) = candidate
                End SyncLock
                password = candidate.Password
                aliasName = candidate.AliasName
                Return True
            End If
        Next

        ' Second pass accepts a hash match under a different alias and rewrites the record with
        ' the new alias.
        For Each candidate In candidates
            If String.Equals(HashPassword(candidate.Password), storedHash, StringComparison.OrdinalIgnoreCase) Then
                Remember(dbPath, candidate)
                password = candidate.Password
                aliasName = candidate.AliasName
                Return True
            End If
        Next

        ' No candidate hashes to the stored value, so the record is dropped and the caller must
        ' try candidates again.
        Invalidate(dbPath)
        Return False
    End Function

    ''' <summary>
    ''' Caches in process and persists alias|hash; an empty path stores nothing.
    ''' </summary>
    Friend Sub Remember(dbPath As String, candidate As AccdbPasswordCandidate)
        If candidate Is Nothing Then
            Return
        End If

        Dim normalizedPath As String = StartupWorkRegistry.NormalizePath(dbPath)
        If normalizedPath = String.Empty Then
            Return
        End If

        SyncLock PasswordSyncRoot
            ProcessPasswords(normalizedPath) = candidate
        End SyncLock

        Dim taskValue As String = candidate.AliasName & "|" & HashPassword(candidate.Password)
        StartupWorkRegistry.MarkCompleted(BuildTaskKey(dbPath), PasswordTaskVersion, taskValue)
    End Sub

    ''' <summary>
    ''' Clears the process entry and records a failure, so the next lookup reports nothing
    ''' remembered.
    ''' </summary>
    Friend Sub MarkFailed(dbPath As String, Optional errorMessage As String = "")
        Dim normalizedPath As String = StartupWorkRegistry.NormalizePath(dbPath)
        SyncLock PasswordSyncRoot
            ProcessPasswords.Remove(normalizedPath)
        End SyncLock
        StartupWorkRegistry.MarkFailed(BuildTaskKey(dbPath), PasswordTaskVersion, errorMessage)
    End Sub

    Friend Sub Invalidate(dbPath As String)
        Dim normalizedPath As String = StartupWorkRegistry.NormalizePath(dbPath)
        SyncLock PasswordSyncRoot
            ProcessPasswords.Remove(normalizedPath)
        End SyncLock
        StartupWorkRegistry.Invalidate(BuildTaskKey(dbPath))
    End Sub

    Private Function BuildTaskKey(dbPath As String) As String
        Return StartupWorkRegistry.BuildPathTaskKey(PasswordTaskName, dbPath)
    End Function

    ''' <summary>
    ''' Only the call with allowEmpty True can add an empty password, which is why "Blank" appears
    ''' exactly once.
    ''' </summary>
    Private Sub AddCandidate(candidates As List(Of AccdbPasswordCandidate), aliasName As String, password As String, allowEmpty As Boolean)
        password = If(password, String.Empty)

        If Not allowEmpty AndAlso password.Length = 0 Then
            Return
        End If

        ' Duplicate passwords compare case-sensitively; a later alias with the same password is
        ' dropped.
        For Each candidate In candidates
            If String.Equals(candidate.Password, password, StringComparison.Ordinal) Then
                Return
            End If
        Next

        candidates.Add(New AccdbPasswordCandidate(aliasName, password))
    End Sub

    ''' <summary>
    ''' Returns the SHA-256 of the UTF-8 bytes as 64 uppercase hex characters; the comparisons that
    ''' use it ignore case.
    ''' </summary>
    Private Function HashPassword(password As String) As String
        Using sha As Security.Cryptography.SHA256 = Security.Cryptography.SHA256.Create()
            Dim bytes() As Byte = Encoding.UTF8.GetBytes(If(password, String.Empty))
            Return BitConverter.ToString(sha.ComputeHash(bytes)).Replace("-", String.Empty)
        End Using
    End Function
End Module

#End Region
