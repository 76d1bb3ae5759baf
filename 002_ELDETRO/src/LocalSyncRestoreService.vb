' Lists backup manifests in a destination folder and copies a chosen backup to a download folder
' after checking its size and SHA-256 against the manifest. ListEligibleManifests reads each
' top-level manifest, passes it through CreateCandidate, and sorts the survivors newest first;
' unreadable or invalid manifests are skipped silently. StageAndValidate repeats the
' CreateCandidate checks for one manifest and waits until the backup can be opened. It then copies
' the backup to a uniquely named temporary file, verifies it, and renames it into place. Failures
' come back as a result with Success False and a Message, and the Finally block removes any
' leftover output.
Imports System.IO
Imports System.Security.Cryptography
Imports System.Threading
Imports System.Xml.Serialization

''' <summary>
''' Enumerates DORLELIO-owned backup artifacts, validates them through their manifests,
''' and stages validated downloads in a holding area. It never writes live DORLELIO databases.
''' </summary>
Public NotInheritable Class LocalSyncRestoreService
    ''' <summary>
    ''' One-MiB buffer shared by the copy and hash streams.
    ''' </summary>
    Private Const CopyBufferSize As Integer = 1048576
    ''' <summary>
    ''' Manifests are found by this suffix; the backup they describe is named by the manifest's
    ''' FinalFileName in the same folder.
    ''' </summary>
    Private Const ManifestSuffix As String = ".pmsbackup.xml"

    Public Function ListEligibleManifests(destinationDirectory As String) As List(Of LocalSyncRestoreCandidate)
        Dim candidates As New List(Of LocalSyncRestoreCandidate)()
        If String.IsNullOrWhiteSpace(destinationDirectory) OrElse Not Directory.Exists(destinationDirectory) Then Return candidates

        ' Trailing separators are trimmed so the root compares equal to the Path.GetDirectoryName
        ' results checked in CreateCandidate.
        Dim canonicalRoot As String = Path.GetFullPath(destinationDirectory).TrimEnd(Path.DirectorySeparatorChar, Path.AltDirectorySeparatorChar)
        Dim manifestPaths() As String = Directory.GetFiles(canonicalRoot, "*" & ManifestSuffix, SearchOption.TopDirectoryOnly)
        For Each manifestPath As String In manifestPaths
            Try
                Dim manifest As LocalSyncBackupManifest = ReadManifest(manifestPath)
                Dim candidate As LocalSyncRestoreCandidate = CreateCandidate(canonicalRoot, manifestPath, manifest)
                If candidate IsNot Nothing Then candidates.Add(candidate)
            Catch
            End Try
        Next

        ' Right is compared with left, which gives a descending order with the newest CreatedUtc
        ' first.
        candidates.Sort(Function(left, right) right.CreatedUtc.CompareTo(left.CreatedUtc))
        Return candidates
    End Function

    ''' <summary>
    ''' The result starts as a failure and becomes Success only after the rename. isCancelled may be
    ''' Nothing, meaning never cancelled.
    ''' </summary>
    Public Function StageAndValidate(manifestPath As String, downloadDirectory As String, timeout As TimeSpan, isCancelled As Func(Of Boolean)) As LocalSyncRestoreCandidate
        Dim result As New LocalSyncRestoreCandidate()
        result.ManifestPath = manifestPath
        result.Message = "Restore candidate validation failed."

        Dim stagedPath As String = String.Empty
        Dim finalPath As String = String.Empty
        Try
            If String.IsNullOrWhiteSpace(manifestPath) OrElse Not File.Exists(manifestPath) Then
                result.Message = "DORLELIO backup manifest is unavailable."
                Return result
            End If
            ' A zero or negative timeout is rejected before any waiting or copying.
            If timeout <= TimeSpan.Zero Then
                result.Message = "Restore staging timed out."
                Return result
            End If

            Dim canonicalManifestPath As String = Path.GetFullPath(manifestPath)
            ' The root is the manifest's own folder, so the backup must sit directly beside its
            ' manifest.
            Dim canonicalRoot As String = Path.GetDirectoryName(canonicalManifestPath).TrimEnd(Path.DirectorySeparatorChar, Path.AltDirectorySeparatorChar)
            Dim manifest As LocalSyncBackupManifest = ReadManifest(canonicalManifestPath)
            Dim candidate As LocalSyncRestoreCandidate = CreateCandidate(canonicalRoot, canonicalManifestPath, manifest)
            If candidate Is Nothing Then
                result.Message = "DORLELIO backup manifest is invalid or points outside its folder."
                Return result
            End If
            ' Copies the manifest details into the result so even a failed result shows which
            ' backup was attempted, while Success stays False.
            CopyCandidateMetadata(candidate, result)

            ' Each pass checks cancellation, then whether the file opens, then the timeout, and
            ' sleeps min(500, remaining) ms but at least 1. For example, 1200 ms left sleeps 500,
            ' 300 ms sleeps 300, and 0.4 ms sleeps 1.
            Dim elapsedTimer As Stopwatch = Stopwatch.StartNew()
            ' The event is never set, so WaitOne acts only as a timed sleep.
            Using waiter As New ManualResetEvent(False)
                Do
                    If IsCancellationRequested(isCancelled) Then
                        result.Message = "Restore staging cancelled."
                        Return result
                    End If
                    If CanOpenForRead(candidate.BackupPath) Then Exit Do
                    If elapsedTimer.Elapsed >= timeout Then
                        result.Message = "Restore staging timed out while waiting for the synchronized file."
                        Return result
                    End If
                    Dim remaining As TimeSpan = timeout - elapsedTimer.Elapsed
                    Dim delayMilliseconds As Integer = CInt(Math.Min(500.0, Math.Max(1.0, remaining.TotalMilliseconds)))
                    waiter.WaitOne(delayMilliseconds)
                Loop
            End Using

            ' Checked again because the wait may have ended just after a cancel was requested.
            If IsCancellationRequested(isCancelled) Then
                result.Message = "Restore staging cancelled."
                Return result
            End If

            Directory.CreateDirectory(Path.GetFullPath(downloadDirectory))
            finalPath = GetAvailablePath(Path.GetFullPath(downloadDirectory), candidate.FinalFileName)
            ' The temporary name is the final path plus a 32-hex GUID and ".dorlelio-downloading",
            ' in the same folder, so File.Move later only renames it.
            stagedPath = finalPath & "." & Guid.NewGuid().ToString("N") & ".dorlelio-downloading"
            CopyWithCancellation(candidate.BackupPath, stagedPath, isCancelled)

            Dim stagedInfo As New FileInfo(stagedPath)
            ' The length check comes first because it is cheap and rejects a truncated copy
            ' without hashing it.
            If stagedInfo.Length <> candidate.Length Then
                result.Message = "Staged restore size does not match the DORLELIO manifest."
                Return result
            End If
            Dim stagedHash As String = ComputeSha256(stagedPath)
            If Not String.Equals(stagedHash, candidate.Sha256, StringComparison.OrdinalIgnoreCase) Then
                result.Message = "Staged restore checksum does not match the DORLELIO manifest."
                Return result
            End If

            File.Move(stagedPath, finalPath)
            ' Cleared so the Finally block no longer targets the moved file's old name.
            stagedPath = String.Empty
            result.Success = True
            result.StagedPath = finalPath
            result.Message = "Validated backup staged for restore."
            Return result
        Catch ex As OperationCanceledException
            result.Message = "Restore staging cancelled."
            Return result
        Catch ex As Exception
            result.Message = ex.Message
            Return result
        Finally
            ' The temporary file is always removed, and the final path is removed only when
            ' staging did not succeed.
            DeleteIfExists(stagedPath)
            If Not result.Success Then DeleteIfExists(finalPath)
        End Try
    End Function

    ''' <summary>
    ''' Returns Nothing when the manifest is missing or has a blank or path-bearing file name, a
    ''' negative length, or a malformed hash. It also returns Nothing when the resolved backup is
    ''' not directly inside the root or does not exist. "sub\x.bak" fails here because GetFileName
    ''' returns "x.bak".
    ''' </summary>
    Private Shared Function CreateCandidate(canonicalRoot As String, manifestPath As String, manifest As LocalSyncBackupManifest) As LocalSyncRestoreCandidate
        If manifest Is Nothing OrElse String.IsNullOrWhiteSpace(manifest.FinalFileName) Then Return Nothing
        If Not String.Equals(Path.GetFileName(manifest.FinalFileName), manifest.FinalFileName, StringComparison.Ordinal) Then Return Nothing
        If manifest.Length < 0 OrElse Not IsSha256(manifest.Sha256) Then Return Nothing

        Dim backupPath As String = Path.GetFullPath(Path.Combine(canonicalRoot, manifest.FinalFileName))
        ' Catches names that GetFileName keeps unchanged, such as "..": it resolves to the parent
        ' folder, whose directory differs from the root.
        If Not String.Equals(Path.GetDirectoryName(backupPath), canonicalRoot, StringComparison.OrdinalIgnoreCase) Then Return Nothing
        If Not File.Exists(backupPath) Then Return Nothing

        Return New LocalSyncRestoreCandidate() With {
            .Success = True,
            .ManifestPath = Path.GetFullPath(manifestPath),
            .BackupPath = backupPath,
            .OriginalSourceFileName = If(String.IsNullOrWhiteSpace(manifest.OriginalSourceFileName), manifest.SourceFileName, manifest.OriginalSourceFileName),
            .FinalFileName = manifest.FinalFileName,
            .Length = manifest.Length,
            .Sha256 = manifest.Sha256,
            .CreatedUtc = manifest.CreatedUtc,
            .Message = "Eligible DORLELIO backup."
        }
    End Function

    ''' <summary>
    ''' Copies every field except Success, Message and StagedPath, which StageAndValidate sets
    ''' itself.
    ''' </summary>
    Private Shared Sub CopyCandidateMetadata(source As LocalSyncRestoreCandidate, destination As LocalSyncRestoreCandidate)
        destination.ManifestPath = source.ManifestPath
        destination.BackupPath = source.BackupPath
        destination.OriginalSourceFileName = source.OriginalSourceFileName
        destination.FinalFileName = source.FinalFileName
        destination.Length = source.Length
        destination.Sha256 = source.Sha256
        destination.CreatedUtc = source.CreatedUtc
    End Sub

    ''' <summary>
    ''' CreateNew makes the copy fail if the temporary file already exists. Cancellation is checked
    ''' before each 1 MiB read. Flush(True) pushes the data to disk before the length and hash
    ''' checks reopen the file.
    ''' </summary>
    Private Shared Sub CopyWithCancellation(sourcePath As String, destinationPath As String, isCancelled As Func(Of Boolean))
        Using source As New FileStream(sourcePath, FileMode.Open, FileAccess.Read, FileShare.Read, CopyBufferSize, FileOptions.SequentialScan)
            Using destination As New FileStream(destinationPath, FileMode.CreateNew, FileAccess.Write, FileShare.None, CopyBufferSize, FileOptions.SequentialScan)
                Dim buffer(CopyBufferSize - 1) As Byte
                Do
                    If IsCancellationRequested(isCancelled) Then Throw New OperationCanceledException()
                    Dim bytesRead As Integer = source.Read(buffer, 0, buffer.Length)
                    If bytesRead = 0 Then Exit Do
                    destination.Write(buffer, 0, bytesRead)
                Loop
                destination.Flush(True)
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' Returns False when the file is missing, or is locked or denied, for example while a sync
    ''' client still holds write access. Other exceptions propagate to StageAndValidate's handler.
    ''' </summary>
    Private Shared Function CanOpenForRead(filePath As String) As Boolean
        Try
            Using probe As New FileStream(filePath, FileMode.Open, FileAccess.Read, FileShare.Read, 1, FileOptions.SequentialScan)
                Return probe.CanRead
            End Using
        Catch ex As IOException
            Return False
        Catch ex As UnauthorizedAccessException
            Return False
        End Try
    End Function

    Private Shared Function GetAvailablePath(directoryPath As String, fileName As String) As String
        Dim candidatePath As String = Path.Combine(directoryPath, fileName)
        If Not File.Exists(candidatePath) Then Return candidatePath
        ' Used only when the name is taken, and gives name_yyyyMMdd_HHmmss_xxxxxxxx.ext with the
        ' local time and the first 8 GUID hex characters.
        Return Path.Combine(directoryPath, Path.GetFileNameWithoutExtension(fileName) & "_" & DateTime.Now.ToString("yyyyMMdd_HHmmss") & "_" & Guid.NewGuid().ToString("N").Substring(0, 8) & Path.GetExtension(fileName))
    End Function

    Private Shared Function IsSha256(value As String) As Boolean
        ' Requires exactly 64 characters, each a hexadecimal digit in either case.
        If String.IsNullOrWhiteSpace(value) OrElse value.Length <> 64 Then Return False
        For Each c As Char In value
            If Not ((c >= "0"c AndAlso c <= "9"c) OrElse (c >= "A"c AndAlso c <= "F"c) OrElse (c >= "a"c AndAlso c <= "f"c)) Then Return False
        Next
        Return True
    End Function

    Private Shared Function ComputeSha256(filePath As String) As String
        Using sha As SHA256 = SHA256.Create()
            Using stream As New FileStream(filePath, FileMode.Open, FileAccess.Read, FileShare.Read, CopyBufferSize, FileOptions.SequentialScan)
                ' BitConverter gives uppercase pairs separated by dashes; removing the dashes
                ' leaves 64 uppercase characters, which are compared case-insensitively with the
                ' manifest value.
                Return BitConverter.ToString(sha.ComputeHash(stream)).Replace("-", String.Empty)
            End Using
        End Using
    End Function

    ''' <summary>
    ''' Deserialization errors propagate: the listing skips such manifests, and staging reports the
    ''' exception message.
    ''' </summary>
    Private Shared Function ReadManifest(manifestPath As String) As LocalSyncBackupManifest
        Dim serializer As New XmlSerializer(GetType(LocalSyncBackupManifest))
        Using manifestStream As New FileStream(manifestPath, FileMode.Open, FileAccess.Read, FileShare.Read)
            Return DirectCast(serializer.Deserialize(manifestStream), LocalSyncBackupManifest)
        End Using
    End Function

    Private Shared Function IsCancellationRequested(isCancelled As Func(Of Boolean)) As Boolean
        Return isCancelled IsNot Nothing AndAlso isCancelled()
    End Function

    ''' <summary>
    ''' Ignores blank paths and swallows delete errors, so cleanup in the Finally block cannot
    ''' replace the result being returned.
    ''' </summary>
    Private Shared Sub DeleteIfExists(filePath As String)
        If String.IsNullOrWhiteSpace(filePath) Then Return
        Try
            If File.Exists(filePath) Then File.Delete(filePath)
        Catch
        End Try
    End Sub
End Class
