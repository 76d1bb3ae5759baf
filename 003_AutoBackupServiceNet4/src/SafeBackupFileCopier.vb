Imports System.IO

''' <summary>
''' Copies one file into a backup folder as a new, uniquely named file. An existing file is never
''' overwritten or deleted; only an unfinished copy made by this call is removed again.
''' </summary>
Friend NotInheritable Class SafeBackupFileCopier
    Private Const BufferSize As Integer = 1024 * 1024

    Private Sub New()
    End Sub

    ''' <summary>
    ''' The copy is named name_yyyyMMdd_HHmmss.ext, with _1, _2 and so on when that name is taken.
    ''' For example, pms1.accdb copied twice in one second gives pms1_20240105_143000.accdb and
    ''' pms1_20240105_143000_1.accdb. isCancelled is checked before each block; progress gets the
    ''' bytes copied and the total after each block, ending with copied = total.
    ''' </summary>
    Public Shared Function Copy(ByVal source As String, ByVal destFolder As String, ByVal isCancelled As Func(Of Boolean), ByVal progress As Action(Of Long, Long)) As SafeBackupCopyResult
        Dim result As New SafeBackupCopyResult()
        Dim destFile As String = ""
        Dim copyFinished As Boolean = False
        Try
            If Not File.Exists(source) Then
                result.ErrorMessage = "Backup source file not found: " + source
                Return result
            End If
            If Not Directory.Exists(destFolder) Then
                result.ErrorMessage = "Backup folder not found: " + destFolder
                Return result
            End If

            Using input As New FileStream(source, FileMode.Open, FileAccess.Read, FileShare.ReadWrite)
                Dim total As Long = input.Length
                Using output As FileStream = CreateUniqueFile(source, destFolder, destFile)
                    Dim buffer(BufferSize - 1) As Byte
                    Dim copied As Long = 0
                    Do
                        If isCancelled IsNot Nothing AndAlso isCancelled() Then
                            result.Cancelled = True
                            Exit Do
                        End If
                        Dim count As Integer = input.Read(buffer, 0, buffer.Length)
                        If count <= 0 Then
                            Exit Do
                        End If
                        output.Write(buffer, 0, count)
                        copied += count
                        ' A source that grew while being copied reports its new size as the total.
                        If copied > total Then total = copied
                        If progress IsNot Nothing AndAlso copied < total Then progress(copied, total)
                    Loop
                    If Not result.Cancelled Then
                        output.Flush()
                        copyFinished = True
                        If progress IsNot Nothing Then progress(copied, copied)
                    End If
                End Using
            End Using
            If copyFinished Then
                result.Succeeded = True
                result.DestinationFile = destFile
            End If
        Catch ex As Exception
            result.ErrorMessage = ex.Message
        End Try
        If Not copyFinished AndAlso destFile <> "" Then
            Try
                File.Delete(destFile)
            Catch
            End Try
        End If
        Return result
    End Function

    ''' <summary>
    ''' CreateNew makes the name check and the creation one step, so a file that appears in between
    ''' is skipped rather than overwritten. The file name is taken after the last \ or /, so a
    ''' Windows-style path names the same file on either system.
    ''' </summary>
    Private Shared Function CreateUniqueFile(ByVal source As String, ByVal destFolder As String, ByRef destFile As String) As FileStream
        Dim fileName As String = source.Substring(source.LastIndexOfAny(New Char() {"\"c, "/"c}) + 1)
        Dim baseName As String = Path.GetFileNameWithoutExtension(fileName)
        Dim extension As String = Path.GetExtension(fileName)
        Dim timestamp As String = Format(Now, "yyyyMMdd_HHmmss")
        Dim collision As Integer = 0
        Do
            Dim candidate As String = baseName + "_" + timestamp + If(collision = 0, "", "_" + collision.ToString()) + extension
            candidate = Path.Combine(destFolder, candidate)
            collision += 1
            If File.Exists(candidate) Then Continue Do
            Try
                Dim stream As New FileStream(candidate, FileMode.CreateNew, FileAccess.Write, FileShare.None)
                destFile = candidate
                Return stream
            Catch ex As IOException When File.Exists(candidate)
            End Try
        Loop
    End Function
End Class
