' Checks internet reachability by asking a request object whether the fixed probe address answers
' in time. The parameterless constructor supplies the HTTP implementation, and the task-based
' check runs the blocking one on the thread pool.
Option Strict On
Option Explicit On

Public NotInheritable Class BrilelioInternetProbe

    Public Shared ReadOnly ProbeUri As New Uri("https://probe.example/")

    Private ReadOnly _request As IBrilelioInternetRequest

    Public Sub New()
        Me.New(New BrilelioHttpInternetRequest())
    End Sub

    Public Sub New(request As IBrilelioInternetRequest)
        If request Is Nothing Then Throw New ArgumentNullException("request")
        _request = request
    End Sub

    Public Function IsInternetAvailable(timeoutMilliseconds As Integer) As Boolean
        ' Clamps the timeout to 250–5000 ms: 100 becomes 250, 8000 becomes 5000, and negatives
        ' become 250.
        Dim effectiveTimeout As Integer = Math.Max(250, Math.Min(timeoutMilliseconds, 5000))
        Return _request.CanReach(ProbeUri, effectiveTimeout)
    End Function

    Public Function CheckAsync(timeoutMilliseconds As Integer) As Task(Of Boolean)
        Return Task.Run(Function() IsInternetAvailable(timeoutMilliseconds))
    End Function

End Class
