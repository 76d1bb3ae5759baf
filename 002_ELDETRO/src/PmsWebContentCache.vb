' Keeps a local copy of a fixed public home page so it can be shown without waiting on the
' network. TryRefreshAsync downloads the page. TryWrite stores it only when the address and
' content pass the checks, adds a base tag and clears any failure marker. TryRead returns the
' stored page with a flag that is set once the file is at least CacheLifetime old.
' PrepareForLocalDisplay blanks frames, images and reload calls before display. A failure marker
' written by RecordRefreshFailure makes ShouldDelayAutomaticRefresh return True until the marker
' also ages past CacheLifetime.
Imports System.IO
Imports System.Net.Http
Imports System.Text
Imports System.Text.RegularExpressions

Friend NotInheritable Class PmsWebContentCache

    Private Const CacheFileName As String = "pms-public-home.html"
    Private Const FailureFileName As String = "pms-public-home.failure"
    Private Const PublicHomeAddress As String = "https://pmswin.vendor.example/"
    Private Const TransparentPixelAddress As String =
        "data:image/gif;base64,R0lGODlhAQABAIAAAAAAAP///ywAAAAAAQABAAACAUwAOw=="

    ''' <summary>
    ''' Serves both as the age at which a cached page counts as expired and as how long a recorded
    ''' refresh failure holds back automatic refreshes.
    ''' </summary>
    Friend Shared ReadOnly CacheLifetime As TimeSpan = TimeSpan.FromDays(7)

    Private Sub New()
    End Sub

    ''' <summary>
    ''' Per-user cache location under the local application data folder; the failure marker file
    ''' lives in the same directory.
    ''' </summary>
    Friend Shared ReadOnly Property CacheFilePath As String
        Get
            Return Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData),
                                 "Brilelio Software", "PMS", "WebCache", CacheFileName)
        End Get
    End Property

    Private Shared ReadOnly Property FailureFilePath As String
        Get
            Return Path.Combine(Path.GetDirectoryName(CacheFilePath), FailureFileName)
        End Get
    End Property

    ''' <summary>
    ''' Returns True only when the file exists, can be read and passes IsUsableHtml. An expired page
    ''' is still returned, so the caller decides whether to refresh. On any exception both outputs
    ''' are reset to their defaults.
    ''' </summary>
    Friend Shared Function TryRead(ByRef html As String, ByRef isExpired As Boolean) As Boolean
        html = String.Empty
        isExpired = False

        Try
            Dim cachePath As String = CacheFilePath

            If Not File.Exists(cachePath) Then
                Return False
            End If

            Dim cachedHtml As String = File.ReadAllText(cachePath, Encoding.UTF8)

            If Not IsUsableHtml(cachedHtml) Then
                Return False
            End If

            html = cachedHtml
            ' The comparison uses <=, so with a seven-day lifetime a file last written exactly
            ' seven days ago already counts as expired.
            isExpired = File.GetLastWriteTimeUtc(cachePath) <= DateTime.UtcNow.Subtract(CacheLifetime)
            Return True
        Catch
            html = String.Empty
            isExpired = False
            Return False
        End Try
    End Function

    ''' <summary>
    ''' The page is written to a .new file and swapped into place, so a partial write never replaces
    ''' an existing cache. If any step throws, the temporary file is deleted when present and False
    ''' is returned.
    ''' </summary>
    Friend Shared Function TryWrite(ByVal html As String, ByVal sourceUri As Uri) As Boolean
        If Not IsTrustedPublicHomeUri(sourceUri) OrElse Not IsUsableHtml(html) Then
            Return False
        End If

        Dim cachePath As String = CacheFilePath
        Dim directoryPath As String = Path.GetDirectoryName(cachePath)
        Dim tempPath As String = cachePath & ".new"

        Try
            Directory.CreateDirectory(directoryPath)

            Dim cachedHtml As String = EnsureBaseAddress(html, sourceUri)
            File.WriteAllText(tempPath, cachedHtml, New UTF8Encoding(False))

            If File.Exists(cachePath) Then
                File.Replace(tempPath, cachePath, Nothing, True)
            Else
                File.Move(tempPath, cachePath)
            End If

            ClearRefreshFailure()
            Return True
        Catch
            Try
                If File.Exists(tempPath) Then File.Delete(tempPath)

            Catch
            End Try

            Return False
        End Try
    End Function

    ''' <summary>
    ''' Returns True while the failure marker is younger than CacheLifetime. An older marker is
    ''' deleted and False is returned. If the marker cannot be checked or deleted, the method also
    ''' returns True and the refresh stays held back.
    ''' </summary>
    Friend Shared Function ShouldDelayAutomaticRefresh() As Boolean
        Try
            If Not File.Exists(FailureFilePath) Then Return False

            If File.GetLastWriteTimeUtc(FailureFilePath) > DateTime.UtcNow.Subtract(CacheLifetime) Then
                Return True
            End If

            File.Delete(FailureFilePath)
        Catch
            Return True
        End Try

        Return False
    End Function

    Friend Shared Sub RecordRefreshFailure()
        Try
            Dim directoryPath As String = Path.GetDirectoryName(FailureFilePath)
            Directory.CreateDirectory(directoryPath)
            ' Only the file's last write time is read back, by ShouldDelayAutomaticRefresh; the
            ' timestamp text inside the file is not parsed anywhere here.
            File.WriteAllText(FailureFilePath, DateTime.UtcNow.ToString("O", Globalization.CultureInfo.InvariantCulture),
                              New UTF8Encoding(False))
        Catch
        End Try
    End Sub

    Friend Shared Sub ClearRefreshFailure()
        Try
            If File.Exists(FailureFilePath) Then File.Delete(FailureFilePath)

        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Returns an empty string for unusable input or on a regex exception. Only src values in
    ''' double or single quotes are rewritten: iframe sources become about:blank and image sources
    ''' become an inline transparent GIF.
    ''' </summary>
    Friend Shared Function PrepareForLocalDisplay(ByVal html As String) As String
        If Not IsUsableHtml(html) Then Return String.Empty

        Try
            Dim preparedHtml As String =
                Regex.Replace(html, "(<iframe\b[^>]*\bsrc\s*=\s*[""'])[^""']*([""'])",
                              "$1about:blank$2", RegexOptions.IgnoreCase)

            preparedHtml =
                Regex.Replace(preparedHtml, "(<img\b[^>]*\bsrc\s*=\s*[""'])[^""']*([""'])",
                              "$1" & TransparentPixelAddress & "$2", RegexOptions.IgnoreCase)

            ' A literal window.location.reload(); call becomes a navigation to the public home
            ' address, so the page loads from the network instead of reloading the local copy.
            preparedHtml =
                Regex.Replace(preparedHtml, "window\.location\.reload\s*\(\s*\)\s*;",
                              "window.location.href='" & PublicHomeAddress & "';", RegexOptions.IgnoreCase)

            Return preparedHtml
        Catch
            Return String.Empty
        End Try
    End Function

    ''' <summary>
    ''' Accepts an absolute https address on the fixed host whose path is empty or the root. The
    ''' query string is not inspected, so a root address with a query also passes.
    ''' </summary>
    Friend Shared Function IsTrustedPublicHomeUri(ByVal candidateUri As Uri) As Boolean
        If candidateUri Is Nothing OrElse Not candidateUri.IsAbsoluteUri Then Return False
        If Not String.Equals(candidateUri.Scheme, Uri.UriSchemeHttps, StringComparison.OrdinalIgnoreCase) Then Return False
        If Not String.Equals(candidateUri.Host, "pmswin.vendor.example", StringComparison.OrdinalIgnoreCase) Then Return False

        Dim absolutePath As String = If(candidateUri.AbsolutePath, String.Empty).Trim()

        Return absolutePath = String.Empty OrElse absolutePath = "/"
    End Function

    ''' <summary>
    ''' Input counts as usable when it has at least 256 characters and contains "&lt;html" or
    ''' "&lt;!doctype html" anywhere, ignoring case.
    ''' </summary>
    Private Shared Function IsUsableHtml(ByVal html As String) As Boolean
        If String.IsNullOrWhiteSpace(html) OrElse html.Length < 256 Then Return False

        Return html.IndexOf("<html", StringComparison.OrdinalIgnoreCase) >= 0 OrElse
               html.IndexOf("<!doctype html", StringComparison.OrdinalIgnoreCase) >= 0
    End Function

    Private Shared Function EnsureBaseAddress(ByVal html As String, ByVal sourceUri As Uri) As String
        If html.IndexOf("<base", StringComparison.OrdinalIgnoreCase) >= 0 Then Return html

        Dim baseTag As String = "<base href=""" &
            sourceUri.GetLeftPart(UriPartial.Authority).TrimEnd("/"c) & "/"">"
        Dim headIndex As Integer = html.IndexOf("<head", StringComparison.OrdinalIgnoreCase)

        If headIndex >= 0 Then
            Dim headEndIndex As Integer = html.IndexOf(">", headIndex)

            If headEndIndex >= 0 Then Return html.Insert(headEndIndex + 1, baseTag)
        End If

        Return baseTag & html
    End Function

    ''' <summary>
    ''' Downloads with a five-second timeout, follows redirects and stores the result through
    ''' TryWrite. Returns False when the source or the final post-redirect address is rejected, the
    ''' status is not a success, or the content type is present but not text/html. It also returns
    ''' False on any exception.
    ''' </summary>
    Friend Shared Async Function TryRefreshAsync(ByVal sourceUri As Uri) As Task(Of Boolean)
        If Not IsTrustedPublicHomeUri(sourceUri) Then Return False

        Try
            Using cacheHandler As New HttpClientHandler() With {
                .AllowAutoRedirect = True,
                .AutomaticDecompression = Net.DecompressionMethods.GZip Or Net.DecompressionMethods.Deflate
            }

                Using httpClient As New HttpClient(cacheHandler)

                    httpClient.Timeout = TimeSpan.FromSeconds(5)
                    httpClient.DefaultRequestHeaders.UserAgent.ParseAdd("PMS-WebCache/1.0")

                    Using response As HttpResponseMessage =
                        Await httpClient.GetAsync(sourceUri, HttpCompletionOption.ResponseContentRead)

                        If Not response.IsSuccessStatusCode Then Return False

                        If response.RequestMessage Is Nothing OrElse
                           Not IsTrustedPublicHomeUri(response.RequestMessage.RequestUri) Then
                            Return False
                        End If

                        If response.Content.Headers.ContentType IsNot Nothing AndAlso
                           Not String.Equals(response.Content.Headers.ContentType.MediaType,
                                              "text/html", StringComparison.OrdinalIgnoreCase) Then
                            Return False
                        End If

                        Dim html As String = Await response.Content.ReadAsStringAsync()
                        ' The original sourceUri, not the redirected address, is passed on and
                        ' supplies the base tag.
                        Return TryWrite(html, sourceUri)
                    End Using
                End Using
            End Using
        Catch
            Return False
        End Try
    End Function

End Class
