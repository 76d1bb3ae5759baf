Option Strict Off
Option Explicit On

''' <summary>
''' Error tracker files under OPERATION\errorlog: a runtime error is written to
''' &lt;fileName&gt;.txt, and a tracker file is deleted once the guarded work has finished.
''' </summary>
Public Class clsPmsErrorLog
    Private Shared Function TrackerFolder() As String
        Return Application.StartupPath & "\OPERATION\errorlog\"
    End Function

    ''' <summary>
    ''' Writes line, error number, description and the failing method of err to
    ''' OPERATION\errorlog\&lt;fileName&gt;.txt (appended or replaced). Failures are swallowed.
    ''' </summary>
    Public Function pmsRuntimeExceptionTracker(ByRef err As ErrObject, fileName As String, isAppend As Boolean) As Integer
        Try
            Dim trace As New StackTrace(err.GetException(), True)
            Dim lineNumber As String = Right(trace.ToString, 8)
            Dim prevMethod As String = String.Empty
            Dim frames = trace.GetFrames
            If frames IsNot Nothing AndAlso frames.Length > 0 Then prevMethod = frames(0).GetMethod().Name & vbCrLf
            If Not IO.Directory.Exists(TrackerFolder()) Then IO.Directory.CreateDirectory(TrackerFolder())
            My.Computer.FileSystem.WriteAllText(TrackerFolder() & fileName & ".txt", "LN: -" & lineNumber & err.Number.ToString & " -Run Time Ex:(" & err.Description & ") Fun:" & prevMethod & vbCrLf, isAppend)
        Catch ex As Exception
        End Try
        Return 0
    End Function

    ''' <summary>Deletes OPERATION\errorlog\&lt;fileName&gt;.txt if present.</summary>
    Public Sub pmsDeleteExceptionTrackerFilejk(ByVal fileName As String)
        Try
            Dim target As String = TrackerFolder() & fileName & ".txt"
            If IO.File.Exists(target) Then IO.File.Delete(target)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>Same as pmsDeleteExceptionTrackerFilejk (the other brand's callers).</summary>
    Public Sub dorlelioDeleteExceptionTrackerFilejk(ByVal fileName As String)
        pmsDeleteExceptionTrackerFilejk(fileName)
    End Sub
End Class
