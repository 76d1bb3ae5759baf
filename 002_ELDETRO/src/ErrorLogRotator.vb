' Appends text to a log file, first renaming the file to a timestamped archive when the append
' would push it past a byte limit, then deleting the oldest archives beyond a count. A shared lock
' serializes writers within the process, and a named mutex built from the full path serializes
' them across processes. If the mutex cannot be created, rotation runs unguarded; if the wait
' times out, rotation is skipped. Either way, and even when rotation fails, the append is still
' attempted.
Imports System.IO
Imports System.Security.Cryptography
Imports System.Text
Imports System.Text.RegularExpressions
Imports System.Threading

Friend NotInheritable Class ErrorLogRotator
    ''' <summary>
    ''' 20 MiB, which is 20,971,520 bytes.
    ''' </summary>
    Friend Const DefaultMaximumBytes As Long = 20 * 1024 * 1024
    ''' <summary>
    ''' Zero is accepted and makes pruning delete every matching archive.
    ''' </summary>
    Friend Const DefaultMaximumArchives As Integer = 5

    Private Const CoordinationWaitMilliseconds As Integer = 1000

    Private Shared ReadOnly RotationSync As New Object()
    Private Shared ReadOnly Utf8WithoutBom As New UTF8Encoding(False)

    Private Sub New()
    End Sub

    Friend Shared Sub AppendAllText(logPath As String, text As String)
        AppendAllText(logPath, text, DefaultMaximumBytes, DefaultMaximumArchives)
    End Sub

    Friend Shared Sub AppendAllText(logPath As String, text As String, maximumBytes As Long, maximumArchives As Integer)
        If String.IsNullOrWhiteSpace(logPath) Then Throw New ArgumentException("A log path is required.", NameOf(logPath))
        If maximumBytes <= 0 Then Throw New ArgumentOutOfRangeException(NameOf(maximumBytes))
        If maximumArchives < 0 Then Throw New ArgumentOutOfRangeException(NameOf(maximumArchives))
        ' A null entry is written as nothing, but it can still trigger rotation of an already full
        ' file.
        If text Is Nothing Then text = String.Empty

        SyncLock RotationSync
            Dim coordinationMutex As Mutex = Nothing
            Dim coordinationAvailable As Boolean = False
            Dim coordinationHeld As Boolean = TryAcquireCoordinationMutex(logPath, coordinationMutex, coordinationAvailable)
            Try
                ' Rotates only while holding the mutex, or when no mutex could be made at all. A
                ' timed-out wait skips rotation so two processes never rename the same file.
                If coordinationHeld OrElse Not coordinationAvailable Then
                    Try
                        TryRotate(logPath, text, maximumBytes, maximumArchives)
                    Catch
                    End Try
                End If
                ' TryRotate counts bytes as UTF-8 without BOM, which matches this overload's
                ' default encoding.
                File.AppendAllText(logPath, text)
            Finally
                If coordinationHeld AndAlso coordinationMutex IsNot Nothing Then
                    Try
                        coordinationMutex.ReleaseMutex()
                    Catch
                    End Try
                End If

                ' Disposed whether or not it was acquired, so no handle outlives the call.
                If coordinationMutex IsNot Nothing Then coordinationMutex.Dispose()
            End Try
        End SyncLock
    End Sub

    ''' <summary>
    ''' Returns whether the mutex is owned. The ByRef flag tells the caller whether a mutex exists
    ''' at all, which separates a timeout from a creation failure.
    ''' </summary>
    Private Shared Function TryAcquireCoordinationMutex(logPath As String, ByRef coordinationMutex As Mutex, ByRef coordinationAvailable As Boolean) As Boolean
        Try
            coordinationMutex = New Mutex(False, BuildMutexName(logPath))
            coordinationAvailable = True

            Try
                ' False after the one-second timeout.
                Return coordinationMutex.WaitOne(CoordinationWaitMilliseconds)
            Catch ex As AbandonedMutexException
                'The coordination mutex remains usable even if an earlier owner could
                'not release it normally. Re-acquire it and keep serializing writes.
                Return True
            End Try
        Catch
            ' Creation failed, so the caller falls back to unguarded rotation.
            If coordinationMutex IsNot Nothing Then coordinationMutex.Dispose()

            coordinationMutex = Nothing
            coordinationAvailable = False
            Return False
        End Try

    End Function

    Private Shared Function BuildMutexName(logPath As String) As String
        ' Upper-casing maps paths that differ only in case to one mutex. Hashing gives a fixed
        ' 64-hex-character name with no path separators.
        Dim fullPath As String = Path.GetFullPath(logPath).ToUpperInvariant()
        Using sha256 As SHA256 = SHA256.Create()
            Dim hash = sha256.ComputeHash(Utf8WithoutBom.GetBytes(fullPath))
            Return "Local\ELDETRO_ErrorLog_" & BitConverter.ToString(hash).Replace("-", String.Empty)
        End Using
    End Function

    Private Shared Sub TryRotate(logPath As String, text As String, maximumBytes As Long, maximumArchives As Integer)
        If Not File.Exists(logPath) Then Exit Sub

        Dim currentLength As Long = New FileInfo(logPath).Length
        ' An empty file is never rotated, so one oversized entry still lands in the active file.
        If currentLength <= 0 Then Exit Sub

        Dim appendBytes As Long = Utf8WithoutBom.GetByteCount(text)
        ' The first test keeps the sum from overflowing. Example: 20,971,000 bytes on disk plus a
        ' 600-byte entry exceeds 20,971,520, so the file rotates.
        If appendBytes <= Long.MaxValue - currentLength AndAlso
           currentLength + appendBytes <= maximumBytes Then Exit Sub

        Dim archivePath As String = BuildArchivePath(logPath)
        Try
            ' If the rename fails, pruning is skipped and the text is appended to the oversized
            ' file.
            File.Move(logPath, archivePath)
        Catch
            Exit Sub
        End Try

        Try
            PruneArchives(logPath, maximumArchives)
        Catch
        End Try
    End Sub

    Private Shared Function BuildArchivePath(logPath As String) As String
        Dim directoryPath As String = Path.GetDirectoryName(logPath)
        If String.IsNullOrEmpty(directoryPath) Then directoryPath = Directory.GetCurrentDirectory()

        Dim baseName As String = Path.GetFileNameWithoutExtension(logPath)
        Dim extension As String = Path.GetExtension(logPath)
        ' Local time at one-second resolution. Archives made within the same second get _1, _2 and
        ' so on.
        Dim timestamp As String = DateTime.Now.ToString("yyyyMMdd_HHmmss")
        Dim archivePath As String = Path.Combine(directoryPath, baseName & "_" & timestamp & extension)
        Dim collision As Integer = 1

        Do While File.Exists(archivePath)
            archivePath = Path.Combine(directoryPath, baseName & "_" & timestamp & "_" & collision.ToString() & extension)
            collision += 1
        Loop

        Return archivePath
    End Function

    Private Shared Sub PruneArchives(activePath As String, maximumArchives As Integer)
        Dim directoryPath As String = Path.GetDirectoryName(activePath)
        If String.IsNullOrEmpty(directoryPath) Then directoryPath = Directory.GetCurrentDirectory()

        Dim baseName As String = Path.GetFileNameWithoutExtension(activePath)
        Dim extension As String = Path.GetExtension(activePath)
        ' Matches the base name, an underscore, eight digits, an underscore, six digits, an
        ' optional underscore and number, then the extension, so that unrelated files sharing the
        ' prefix are left alone.
        Dim archivePattern As String = "^" & Regex.Escape(baseName) & "_\d{8}_\d{6}(?:_\d+)?" & Regex.Escape(extension) & "$"
        Dim archives As New List(Of FileInfo)()

        For Each candidate In Directory.GetFiles(directoryPath, baseName & "_*" & extension)
            If Regex.IsMatch(Path.GetFileName(candidate), archivePattern, RegexOptions.IgnoreCase) Then
                archives.Add(New FileInfo(candidate))
            End If
        Next

        ' Sorts newest first by last write time, so the oldest archives come last.
        archives.Sort(Function(left, right) right.LastWriteTimeUtc.CompareTo(left.LastWriteTimeUtc))
        ' Keeps the first maximumArchives entries. With seven archives and a limit of five,
        ' indexes 5 and 6 are deleted.
        For archiveIndex As Integer = maximumArchives To archives.Count - 1
            Try
                archives(archiveIndex).Delete()
            Catch
            End Try
        Next
    End Sub
End Class
