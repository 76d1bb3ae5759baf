' Records how long each startup stage takes and writes the results to a log file under the
' application folder. The stopwatch starts in the constructor. Each Mark call records the time
' since the previous mark and the running total. Complete adds a final stage, stops the watch and
' writes one report. The new report replaces the previous one through a temporary file.
Imports System.Diagnostics
Imports System.IO
Imports System.Text

Friend NotInheritable Class PmsStartupTiming

    Private ReadOnly _watch As Stopwatch
    Private ReadOnly _entries As StringBuilder
    ''' <summary>
    ''' Elapsed time at the previous mark, so each stage is measured from the last Mark call rather
    ''' than from startup.
    ''' </summary>
    Private _lastElapsedMilliseconds As Long

    Public Sub New()
        _watch = Stopwatch.StartNew()
        _entries = New StringBuilder()
    End Sub

    Friend Sub Mark(ByVal stageName As String)
        Try
            Dim elapsedMilliseconds As Long = _watch.ElapsedMilliseconds
            ' Example: marks at 120 ms and 450 ms give stages of 120 ms and 330 ms, because this
            ' field starts at zero and the first stage equals the total.
            Dim stageMilliseconds As Long = elapsedMilliseconds - _lastElapsedMilliseconds
            _lastElapsedMilliseconds = elapsedMilliseconds

            _entries.AppendLine(stageName & "=" & stageMilliseconds.ToString() &
                                " ms; total=" & elapsedMilliseconds.ToString() & " ms")
        Catch
        End Try
    End Sub

    Friend Sub Complete()
        Try
            Mark("Remaining startup work")
            _watch.Stop()

            Dim timingDirectory As String =
                Path.Combine(Application.StartupPath, "OPERATION", "ErrorLog")
            Dim timingPath As String = Path.Combine(timingDirectory, "StartupTiming.latest.log")
            Dim tempPath As String = timingPath & ".new"

            Directory.CreateDirectory(timingDirectory)
            Dim content As StringBuilder = New StringBuilder()
            content.AppendLine("PMS startup timing")
            content.AppendLine("RecordedUtc=" & DateTime.UtcNow.ToString("O"))
            content.AppendLine("ProcessId=" & Process.GetCurrentProcess().Id.ToString())
            content.Append(_entries.ToString())
            content.AppendLine("Complete=" & _watch.ElapsedMilliseconds.ToString() & " ms")
            ' The report is written to the .new file first and then swapped in, so a failed write
            ' leaves the earlier log in place. UTF8Encoding(False) omits the byte-order mark.
            File.WriteAllText(tempPath, content.ToString(), New UTF8Encoding(False))

            If File.Exists(timingPath) Then
                File.Replace(tempPath, timingPath, Nothing, True)
            Else
                File.Move(tempPath, timingPath)
            End If
        Catch
        End Try
    End Sub

End Class
