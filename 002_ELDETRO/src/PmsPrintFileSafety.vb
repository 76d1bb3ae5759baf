' Moves a freshly written print file from the print root into the OPERATION\PRINTING folder, under
' a name that no older job holds, and creates collision-free names for new print files.
' CreateUniquePrintFileName builds a timestamp-plus-GUID name that is absent from both folders.
' TryStageNewPrintFile first tries a plain move with retries, moving any same-named file aside as
' a .previous copy. If every move fails, it copies the file to a fresh unique name and checks that
' the source size did not change. Both retry loops share the attempt and delay constants, and
' BuildUniqueSiblingPath supplies every fallback name.
Imports System
Imports System.Globalization
Imports System.IO
Imports System.Threading

''' <summary>
''' Prevents a dispatcher/printer service from accidentally printing
''' a same-minute queue file that is already being written or a queued file
''' from an older print request.
''' </summary>
Friend NotInheritable Class PmsPrintFileSafety
    ''' <summary>
    ''' With the 100 ms delay, each retry loop pauses at most 24 times, about 2.4 seconds, before
    ''' giving up.
    ''' </summary>
    Private Const FileOperationAttempts As Integer = 25
    Private Const FileOperationRetryDelayMilliseconds As Integer = 100

    Private Sub New()
    End Sub

    ''' <summary>
    ''' Returns a name relative to the print root with one leading backslash; e.g. prefix T and
    ''' extension "prn" give "\T" followed by 17 UTC timestamp digits, "_", 32 hex digits and
    ''' ".prn". A blank prefix or extension falls back to T and .txt, and exhausted attempts or any
    ''' exception return an empty string.
    ''' </summary>
    Public Shared Function CreateUniquePrintFileName(printRoot As String,
                                                     Optional prefix As String = "T",
                                                     Optional extension As String = ".txt") As String
        Try
            If String.IsNullOrWhiteSpace(prefix) Then
                prefix = "T"
            End If

            If String.IsNullOrWhiteSpace(extension) Then
                extension = ".txt"
            ElseIf Not extension.StartsWith(".", StringComparison.Ordinal) Then
                extension = "." & extension
            End If

            Dim root As String = If(printRoot, String.Empty).Trim()
            Dim printingFolder As String = Path.Combine(root, "OPERATION", "PRINTING")

            For attempt As Integer = 1 To FileOperationAttempts
                Dim candidateName As String = prefix &
                    DateTime.UtcNow.ToString("yyyyMMddHHmmssfff", CultureInfo.InvariantCulture) &
                    "_" & Guid.NewGuid().ToString("N") & extension

                Dim rootPath As String = Path.Combine(root, candidateName)
                Dim printingPath As String = Path.Combine(printingFolder, candidateName)

                ' The name must be free both where the file will be written and where staging will
                ' later move it.
                If Not File.Exists(rootPath) AndAlso Not File.Exists(printingPath) Then
                    Return "\" & candidateName
                End If
            Next
        Catch
        End Try

        Return String.Empty
    End Function

    ''' <summary>
    ''' On True, stagedRelativePrintFile is "\" plus the staged file name, which lives in
    ''' OPERATION\PRINTING rather than in the print root; on False, errorMessage says why and the
    ''' staged name stays empty.
    ''' </summary>
    Public Shared Function TryStageNewPrintFile(printRoot As String,
                                                relativePrintFile As String,
                                                ByRef stagedRelativePrintFile As String,
                                                ByRef errorMessage As String) As Boolean
        stagedRelativePrintFile = String.Empty
        errorMessage = String.Empty

        If String.IsNullOrWhiteSpace(printRoot) Then
            errorMessage = "The PMS print folder is not available."
            Return False
        End If

        If String.IsNullOrWhiteSpace(relativePrintFile) Then
            errorMessage = "The prepared print filename is empty."
            Return False
        End If

        Dim sourceFileName As String
        Dim sourceFullPath As String
        Try
            ' Leading separators are trimmed so Path.Combine keeps printRoot; any subfolder in the
            ' name is used for the source path but dropped from the destination.
            Dim cleanRelativePrintFile As String =
                relativePrintFile.Trim().TrimStart(Path.DirectorySeparatorChar, Path.AltDirectorySeparatorChar)
            sourceFileName = Path.GetFileName(cleanRelativePrintFile)
            sourceFullPath = Path.Combine(printRoot, cleanRelativePrintFile)
        Catch ex As Exception
            errorMessage = "The prepared print filename is invalid: " & relativePrintFile & ". " & ex.Message
            Return False
        End Try

        If String.IsNullOrWhiteSpace(sourceFileName) Then
            errorMessage = "The prepared print filename is invalid: " & relativePrintFile
            Return False
        End If

        Dim printingFolder As String = Path.Combine(printRoot, "OPERATION", "PRINTING")
        If Not File.Exists(sourceFullPath) Then
            errorMessage = "The new print file was not found: " & sourceFullPath
            Return False
        End If

        Try
            Directory.CreateDirectory(printingFolder)
        Catch ex As Exception
            errorMessage = "PMS could not open the printing folder '" & printingFolder & "': " & ex.Message
            Return False
        End Try

        Dim destinationFullPath As String = Path.Combine(printingFolder, sourceFileName)
        ' A same-named file already waiting is renamed to name.previous.ext, replacing an older
        ' .previous file, so it cannot be printed under the new job's name. If that rename is
        ' blocked, the new file takes a unique .job_ name instead.
        If File.Exists(destinationFullPath) Then
            Dim previousFullPath As String =
                Path.Combine(printingFolder, Path.GetFileNameWithoutExtension(destinationFullPath) & ".previous" & Path.GetExtension(destinationFullPath))
            Try
                If File.Exists(previousFullPath) Then
                    File.Delete(previousFullPath)
                End If
                File.Move(destinationFullPath, previousFullPath)
            Catch ex As IOException
                destinationFullPath = BuildUniqueSiblingPath(destinationFullPath, ".job_")
            Catch ex As UnauthorizedAccessException
                destinationFullPath = BuildUniqueSiblingPath(destinationFullPath, ".job_")
            End Try
        End If

        Dim lastError As Exception = Nothing

        ' Each attempt re-checks the destination because it may appear between attempts. IO and
        ' access errors are retried after a pause, while any other exception stops staging at
        ' once.
        For attempt As Integer = 1 To FileOperationAttempts
            Try
                If File.Exists(destinationFullPath) Then
                    destinationFullPath = BuildUniqueSiblingPath(destinationFullPath, ".job_")
                End If
                File.Move(sourceFullPath, destinationFullPath)
                If File.Exists(destinationFullPath) Then
                    stagedRelativePrintFile = "\" & Path.GetFileName(destinationFullPath)
                    Return True
                End If
            Catch ex As IOException
                lastError = ex
            Catch ex As UnauthorizedAccessException
                lastError = ex
            Catch ex As Exception
                errorMessage = "PMS could not prepare the new print file '" & sourceFullPath & "': " & ex.Message
                Return False
            End Try

            If attempt < FileOperationAttempts Then
                Thread.Sleep(FileOperationRetryDelayMilliseconds)
            End If
        Next

        ' This is reached only when all moves failed; the copy goes to a fresh .job_ name, and
        ' CreateNew refuses to open an existing file.
        Dim pendingFullPath As String = BuildUniqueSiblingPath(destinationFullPath, ".job_")

        For attempt As Integer = 1 To FileOperationAttempts
            Try
                Dim sourceSize As Long = New FileInfo(sourceFullPath).Length

                ' FileShare.ReadWrite lets the source be read while another process still holds it
                ' open for writing.
                Using sourceStream As New FileStream(sourceFullPath,
                                                     FileMode.Open,
                                                     FileAccess.Read,
                                                     FileShare.ReadWrite)
                    Using pendingStream As New FileStream(pendingFullPath,
                                                          FileMode.CreateNew,
                                                          FileAccess.Write,
                                                          FileShare.None)
                        sourceStream.CopyTo(pendingStream)
                        pendingStream.Flush()
                    End Using
                End Using

                Dim sourceFinalSize As Long = New FileInfo(sourceFullPath).Length
                Dim stagedSize As Long = New FileInfo(pendingFullPath).Length

                ' The copy is kept only if the source length was the same before and after copying
                ' and matches the copy. E.g. a source that grows from 800 to 1200 bytes mid-copy
                ' is discarded and retried under a new name.
                If sourceSize = sourceFinalSize AndAlso stagedSize = sourceFinalSize Then
                    stagedRelativePrintFile = "\" & Path.GetFileName(pendingFullPath)
                    Return True
                End If

                Try
                    File.Delete(pendingFullPath)
                Catch
                End Try

                pendingFullPath = BuildUniqueSiblingPath(destinationFullPath, ".job_")
            Catch ex As IOException
                lastError = ex
                If File.Exists(pendingFullPath) Then
                    Try
                        File.Delete(pendingFullPath)
                    Catch
                    End Try
                End If
                pendingFullPath = BuildUniqueSiblingPath(destinationFullPath, ".job_")
            Catch ex As UnauthorizedAccessException
                lastError = ex
            End Try

            If attempt < FileOperationAttempts Then
                Thread.Sleep(FileOperationRetryDelayMilliseconds)
            End If
        Next

        ' Neither the move nor the copy succeeded; the last IO or access error message is appended
        ' when one was recorded.
        errorMessage = "PMS could not place the new print file in '" & printingFolder & "'."
        If lastError IsNot Nothing AndAlso Not String.IsNullOrWhiteSpace(lastError.Message) Then
            errorMessage &= " " & lastError.Message
        End If
        errorMessage &= " Printing was cancelled so that an older file cannot be printed. Please close any program using the file and try again."
        Return False
    End Function

    ''' <summary>
    ''' Keeps the folder and extension and inserts the marker, timestamp and GUID; e.g. "A.txt" with
    ''' ".job_" becomes "A.job_", 17 digits, "_", 32 hex digits and ".txt". It loops until the name
    ''' does not exist.
    ''' </summary>
    Private Shared Function BuildUniqueSiblingPath(originalPath As String, marker As String) As String
        Dim directoryName As String = Path.GetDirectoryName(originalPath)
        Dim fileWithoutExtension As String = Path.GetFileNameWithoutExtension(originalPath)
        Dim extension As String = Path.GetExtension(originalPath)

        Do
            Dim candidateName As String = fileWithoutExtension & marker &
                DateTime.UtcNow.ToString("yyyyMMddHHmmssfff", CultureInfo.InvariantCulture) &
                "_" & Guid.NewGuid().ToString("N") & extension
            Dim candidatePath As String = Path.Combine(directoryName, candidateName)
            If Not File.Exists(candidatePath) Then
                Return candidatePath
            End If
        Loop
    End Function
End Class
