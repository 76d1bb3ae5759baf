' Probes a URL with an HTTP HEAD request that follows redirects, and reports whether any server
' answered within the timeout.
Imports System.Net

Public NotInheritable Class BrilelioHttpInternetRequest
    Implements IBrilelioInternetRequest

    Public Function CanReach(target As Uri, timeoutMilliseconds As Integer) As Boolean Implements IBrilelioInternetRequest.CanReach
        Try
            Dim request As HttpWebRequest = DirectCast(WebRequest.Create(target), HttpWebRequest)
            request.Method = "HEAD"
            request.AllowAutoRedirect = True
            request.Timeout = timeoutMilliseconds
            request.ReadWriteTimeout = timeoutMilliseconds
            request.UserAgent = "PMS-Internet-Check"

            Using response As WebResponse = request.GetResponse()
                Return response IsNot Nothing
            End Using
        Catch ex As WebException
            ' An HTTP error status still arrives with a response, so it counts as reachable; a
            ' timeout or name-resolution failure carries no response.
            Return ex.Response IsNot Nothing
        Catch
            Return False
        End Try
    End Function
End Class
