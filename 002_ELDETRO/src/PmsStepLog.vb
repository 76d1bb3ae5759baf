Option Strict Off
Option Explicit On
''' <summary>
''' Step logs of long menu jobs (product opening, invoice number change): one text file per job
''' under the OPERATION folder beside the program, one time-stamped line per step.
''' </summary>
Module PmsStepLog
    ''' <summary>
    ''' Writes Text as a line of OPERATION\FileName.txt. StartNew = 1 begins the file afresh (the
    ''' first step of a run); any other value appends. A log that cannot be written is skipped, so
    ''' the job itself goes on.
    ''' </summary>
    Public Sub pmsCreateLogFile(ByVal FileName As String, ByVal Text As String, Optional ByVal StartNew As Integer = 0)
        Try
            Dim folder As String = IO.Path.Combine(Application.StartupPath, "OPERATION")
            If Not IO.Directory.Exists(folder) Then IO.Directory.CreateDirectory(folder)
            Dim path As String = IO.Path.Combine(folder, FileName & ".txt")
            Dim line As String = Format(Now, "dd/MM/yyyy HH:mm:ss") & " : " & Text & vbCrLf
            If StartNew = 1 Then
                IO.File.WriteAllText(path, line)
            Else
                IO.File.AppendAllText(path, line)
            End If
        Catch
        End Try
    End Sub
End Module
