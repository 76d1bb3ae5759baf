' Copies one file into a destination folder with verification, writes an XML sidecar describing
' the copy, and prunes old copies. CopyVerifiedWithMetadata streams the source into a hidden
' temporary file and compares SHA-256 hashes of the source and the copy. It then moves the copy to
' its final name and writes the sidecar. If any step fails, the Finally block tries to remove
' whatever partial output exists, so a backup is not left without its sidecar. ApplyRetention
' later relies only on those sidecars to decide which backups exist and which are oldest.
Imports System.IO
Imports System.Security.Cryptography
Imports System.Xml.Serialization

Public NotInheritable Class LocalSyncVerifiedCopyEngine
    ''' <summary>
    ''' 1 MiB, used for the copy buffer and for the stream buffers when copying and hashing.
    ''' </summary>
    Private Const CopyBufferSize As Integer = 1048576

    Public Function CopyVerified(ByVal sourcePath As String,
                                 ByVal destinationDirectory As String,
                                 ByVal finalFileName As String,
                                 ByVal isCancelled As Func(Of Boolean),
                                 ByVal progress As Action(Of Long, Long)) As LocalSyncCopyResult
        ' Convenience overload: it passes no provider or license metadata, this machine's name,
        ' and leaves the original name to default to the source's own name.
        Return CopyVerifiedWithMetadata(sourcePath,
                                        destinationDirectory,
                                        finalFileName,
                                        isCancelled,
                                        progress,
                                        String.Empty,
                                        String.Empty,
                                        Environment.MachineName,
                                        "")
    End Function

    Public Function CopyVerifiedWithMetadata(ByVal sourcePath As String,
                                             ByVal destinationDirectory As String,
                                             ByVal finalFileName As String,
                                             ByVal isCancelled As Func(Of Boolean),
                                             ByVal progress As Action(Of Long, Long),
                                             ByVal providerId As String,
                                             ByVal licenseNo As String,
                                             ByVal computerName As String,
                                             Optional ByVal originalSourceFileName As String = "") As LocalSyncCopyResult
        Dim result As New LocalSyncCopyResult With {
            .SourcePath = sourcePath,
            .Message = "Copy failed."
        }
        Dim temporaryManifest As String = String.Empty
        Dim destinationPath As String = String.Empty
        Dim manifestPath As String = String.Empty
        ' These flags drive cleanup in Finally. A moved backup is deleted only if its sidecar was
        ' not completed, and the sidecar path is deleted whenever it was not completed.
        Dim hasCopiedReport As Boolean = False
        Dim hasFinalManifest As Boolean = False

        Try
            If IsCancellationRequested(isCancelled) Then
                result.Message = "Copy cancelled."
                Return result
            End If

            If String.IsNullOrWhiteSpace(sourcePath) OrElse Not File.Exists(sourcePath) Then
                result.Message = "Source file is unavailable."
                Return result
            End If

            If String.IsNullOrWhiteSpace(destinationDirectory) Then
                result.Message = "Destination folder is required."
                Return result
            End If

            ' A name containing any directory part, for example sub\a.bak, gives a different
            ' GetFileName result and is rejected.
            If String.IsNullOrWhiteSpace(finalFileName) OrElse
               Not String.Equals(Path.GetFileName(finalFileName), finalFileName, StringComparison.Ordinal) Then
                result.Message = "Destination filename is invalid."
                Return result
            End If

            Dim normalizedDestinationDirectory = Path.GetFullPath(destinationDirectory). _
                TrimEnd(Path.DirectorySeparatorChar, Path.AltDirectorySeparatorChar)
            Directory.CreateDirectory(normalizedDestinationDirectory)

            ' If the requested name or its sidecar already exists, a unique name is chosen
            ' instead, so an existing backup is not overwritten.
            destinationPath = GetAvailableDestinationPath(normalizedDestinationDirectory, finalFileName)
            ' The in-progress copy gets a dot-prefixed name with a GUID and a .pms-uploading
            ' extension, so it does not clash with another run or match the *.pmsbackup.xml
            ' pattern that retention scans.
            temporaryManifest = Path.Combine(normalizedDestinationDirectory,
                                             "." & Path.GetFileName(destinationPath) & "." & Guid.NewGuid().ToString("N") & ".pms-uploading")

            ' The length is read once up front and passed to every progress call as the total;
            ' bytesCopied is the running sum.
            Dim totalBytes = New FileInfo(sourcePath).Length
            Dim bytesCopied As Long = 0
            Using input As New FileStream(sourcePath,
                                          FileMode.Open,
                                          FileAccess.Read,
                                          FileShare.Read,
                                          CopyBufferSize,
                                          FileOptions.SequentialScan),
                   output As New FileStream(temporaryManifest,
                                          FileMode.CreateNew,
                                          FileAccess.Write,
                                          FileShare.None,
                                          CopyBufferSize,
                                          FileOptions.SequentialScan)
                Dim buffer(CopyBufferSize - 1) As Byte
                Do
                    ' Cancellation is checked before each read of up to 1 MiB and surfaces as
                    ' OperationCanceledException, which the handler below turns into a cancelled
                    ' result.
                    If IsCancellationRequested(isCancelled) Then
                        Throw New OperationCanceledException()
                    End If

                    Dim bytesRead = input.Read(buffer, 0, buffer.Length)
                    If bytesRead = 0 Then Exit Do
                    output.Write(buffer, 0, bytesRead)
                    bytesCopied += bytesRead
                    If progress IsNot Nothing Then progress(bytesCopied, totalBytes)
                Loop

                ' Flush(True) asks the operating system to write its buffers to disk before the
                ' hash check and the rename.
                output.Flush(True)
            End Using

            ' Both files are hashed again from the start, so the check compares the whole stored
            ' copy against the source as it is at this point.
            Dim sourceHash = ComputeSha256(sourcePath)
            Dim temporaryHash = ComputeSha256(temporaryManifest)
            If Not String.Equals(sourceHash, temporaryHash, StringComparison.OrdinalIgnoreCase) Then
                result.Message = "Copied file checksum does not match the source."
                ' On a mismatch, Finally removes the temporary file, so neither a backup nor a
                ' sidecar is left.
                Return result
            End If

            File.Move(temporaryManifest, destinationPath)
            ' Clearing the path means Finally no longer targets the temporary name once the file
            ' has been renamed.
            temporaryManifest = String.Empty
            hasCopiedReport = True

            ' The length is taken from the moved file, and the recorded hash is the source hash,
            ' which equals the copy's hash at this point.
            Dim manifest As New LocalSyncBackupManifest With {
                .SourceFileName = Path.GetFileName(sourcePath),
                .OriginalSourceFileName = If(String.IsNullOrWhiteSpace(originalSourceFileName),
                                             Path.GetFileName(sourcePath),
                                             Path.GetFileName(originalSourceFileName)),
                .FinalFileName = Path.GetFileName(destinationPath),
                .Length = New FileInfo(destinationPath).Length,
                .Sha256 = sourceHash,
                .ProviderId = If(providerId, String.Empty),
                .LicenseNo = If(licenseNo, String.Empty),
                .ComputerName = If(computerName, String.Empty),
                .CreatedUtc = DateTime.UtcNow
            }

            ' The sidecar name is the final backup name plus .pmsbackup.xml, which is the pattern
            ' ApplyRetention searches for.
            manifestPath = destinationPath & ".pmsbackup.xml"
            WriteManifest(manifestPath, manifest)
            hasFinalManifest = True

            result.Success = True
            result.DestinationPath = destinationPath
            result.ManifestPath = manifestPath
            result.BytesCopied = manifest.Length
            result.Sha256 = sourceHash
            result.Message = "Copied to synchronized folder."
            Return result
        Catch ex As OperationCanceledException
            result.Message = "Copy cancelled."
            Return result
        Catch ex As Exception
            ' Other failures, including I/O errors and a name that already exists when Move runs,
            ' come back as the exception message with Success left False.
            result.Message = ex.Message
            Return result
        Finally
            DeleteIfExists(temporaryManifest)
            If hasCopiedReport AndAlso Not hasFinalManifest Then
                DeleteIfExists(destinationPath)
            End If
            If Not hasFinalManifest Then DeleteIfExists(manifestPath)
        End Try
    End Function

    Public Sub ApplyRetention(ByVal destinationDirectory As String, ByVal retentionCount As Integer)
        ' A count below 1 turns pruning off entirely instead of deleting every backup.
        If retentionCount < 1 Then Return
        If String.IsNullOrWhiteSpace(destinationDirectory) OrElse Not Directory.Exists(destinationDirectory) Then Return

        Dim normalizedDirectory = Path.GetFullPath(destinationDirectory). _
            TrimEnd(Path.DirectorySeparatorChar, Path.AltDirectorySeparatorChar)
        Dim records As New List(Of ManifestRecord)()
        For Each manifestPath In Directory.GetFiles(normalizedDirectory, "*.pmsbackup.xml", SearchOption.TopDirectoryOnly)
            Try
                Dim manifest = ReadManifest(manifestPath)
                ' The backup path comes from FinalFileName in the sidecar. A name that resolves
                ' outside this folder, for example one starting with ..\, fails the parent-folder
                ' comparison and is skipped.
                Dim backupPath = Path.GetFullPath(Path.Combine(normalizedDirectory, manifest.FinalFileName))
                If Not String.Equals(Path.GetDirectoryName(backupPath), normalizedDirectory, StringComparison.OrdinalIgnoreCase) Then
                    Continue For
                End If

                If Not File.Exists(backupPath) Then Continue For
                records.Add(New ManifestRecord With {
                    .Manifest = manifest,
                    .ManifestPath = manifestPath,
                    .BackupPath = backupPath
                })
            Catch
                ' Retention must not remove files whose sidecars cannot be verified.
            End Try
        Next

        ' Sorted oldest first by CreatedUtc. With five valid records and a count of 3, deleteCount
        ' is 2, and the two oldest backups and their sidecars are removed.
        records.Sort(Function(left, right) left.Manifest.CreatedUtc.CompareTo(right.Manifest.CreatedUtc))
        Dim deleteCount = Math.Max(0, records.Count - retentionCount)
        For index = 0 To deleteCount - 1
            ' Each pruned backup is deleted together with the sidecar that described it.
            DeleteIfExists(records(index).BackupPath)
            DeleteIfExists(records(index).ManifestPath)
        Next
    End Sub

    Private Shared Function GetAvailableDestinationPath(ByVal destinationDirectory As String, ByVal requestedFileName As String) As String
        Dim candidatePath = Path.Combine(destinationDirectory, requestedFileName)
        If Not File.Exists(candidatePath) AndAlso Not File.Exists(candidatePath & ".pmsbackup.xml") Then
            Return candidatePath
        End If

        Dim nameWithoutExtension = Path.GetFileNameWithoutExtension(requestedFileName)
        Dim extension = Path.GetExtension(requestedFileName)
        ' The suffix is local time to the second plus the first 8 hex digits of a GUID. report.bak
        ' therefore becomes report_, then the stamp, an underscore, eight hex digits, and .bak.
        Dim suffix = "_" & DateTime.Now.ToString("yyyyMMdd_HHmmss") & "_" & Guid.NewGuid().ToString("N").Substring(0, 8)
        Return Path.Combine(destinationDirectory, nameWithoutExtension & suffix & extension)
    End Function

    Private Shared Function ComputeSha256(ByVal filePath As String) As String
        Using hashAlgorithm = SHA256.Create(), input As New FileStream(filePath,
                                                                       FileMode.Open,
                                                                       FileAccess.Read,
                                                                       FileShare.Read,
                                                                       CopyBufferSize,
                                                                       FileOptions.SequentialScan)
            ' ComputeHash returns 32 bytes; BitConverter renders them as dash-separated uppercase
            ' hex, and removing the dashes leaves 64 characters.
            Return BitConverter.ToString(hashAlgorithm.ComputeHash(input)).Replace("-", String.Empty)
        End Using
    End Function

    ''' <summary>
    ''' Uses the same temp-then-move pattern as the copy, so the sidecar's final name is only
    ''' created by moving a fully written file.
    ''' </summary>
    Private Shared Sub WriteManifest(ByVal manifestPath As String, ByVal manifest As LocalSyncBackupManifest)
        Dim temporaryManifestPath = manifestPath & ".tmp"
        DeleteIfExists(temporaryManifestPath)

        Try
            Dim serializer As New XmlSerializer(GetType(LocalSyncBackupManifest))
            Using output As New FileStream(temporaryManifestPath, FileMode.CreateNew, FileAccess.Write, FileShare.None)
                serializer.Serialize(output, manifest)
                output.Flush(True)
            End Using

            ' If this throws, the caller's cleanup removes the backup it has just moved, because
            ' its sidecar flag is still unset.
            File.Move(temporaryManifestPath, manifestPath)
        Finally
            DeleteIfExists(temporaryManifestPath)
        End Try
    End Sub

    Private Shared Function ReadManifest(ByVal manifestPath As String) As LocalSyncBackupManifest
        Dim serializer As New XmlSerializer(GetType(LocalSyncBackupManifest))
        Using input As New FileStream(manifestPath, FileMode.Open, FileAccess.Read, FileShare.Read)
            Return DirectCast(serializer.Deserialize(input), LocalSyncBackupManifest)
        End Using
    End Function

    Private Shared Function IsCancellationRequested(ByVal isCancelled As Func(Of Boolean)) As Boolean
        Return isCancelled IsNot Nothing AndAlso isCancelled()
    End Function

    Private Shared Sub DeleteIfExists(ByVal filePath As String)
        ' Empty paths are ignored because the copy method passes String.Empty for steps that never
        ' ran.
        If String.IsNullOrWhiteSpace(filePath) Then Return
        Try
            If File.Exists(filePath) Then File.Delete(filePath)
        Catch
            ' Leave a detectable incomplete file rather than masking the primary error.
        End Try
    End Sub

    ''' <summary>
    ''' Pairs a parsed sidecar with its own path and the resolved backup path, so sorting and
    ''' deletion work from one list.
    ''' </summary>
    Private Class ManifestRecord
        Public Property Manifest As LocalSyncBackupManifest
        Public Property ManifestPath As String
        Public Property BackupPath As String
    End Class
End Class
