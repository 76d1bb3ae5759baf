' Makes sure the updater executable beside the application matches the SHA-256 given in a JSON
' manifest before an update starts, and replaces it with a verified download when it does not.
' EnsureCurrent fetches the manifest from the first URL that answers and searches it recursively
' for the updater entry. If the installed file's hash differs, it downloads into a staging file
' with up to three attempts and swaps the result into place, restoring a backup if the swap fails.
' A borderless topmost progress form runs on the calling thread throughout, and message pumping
' keeps it painted during blocking work. Failures are appended to a log under AUPatch and mostly
' reduced to a boolean: whether an updater file is available at the end.
Imports System.ComponentModel
Imports System.IO
Imports System.Net
Imports System.Net.Cache
Imports System.Security.Cryptography
Imports System.Threading
Imports System.Web.Script.Serialization

Friend Module PmsUpdaterPreflight
    ''' <summary>
    ''' The URLs are tried in order and the first one that returns the manifest is kept, because the
    ''' updater's relative download path is resolved against that same URL.
    ''' </summary>
    Private ReadOnly ManifestUrls() As String = {
        "https://updates.example/fl/dfile/download/PMSW/updater_sharabalFile.json",
        "http://mirror.example/fl/dfile/download/PMSW/updater_sharabalFile.json"
    }

    ''' <summary>
    ''' EnsureCurrent sets this to the existing updater path, or Nothing, before any network work,
    ''' and updates it after a successful install; between calls it keeps its last value.
    ''' </summary>
    Private _preparedUpdaterPath As String
    Friend ReadOnly Property PreparedUpdaterPath As String
        Get
            Return _preparedUpdaterPath
        End Get
    End Property

    ''' <summary>
    ''' Returns True when an updater executable is usable afterwards. A missing manifest, entry,
    ''' hash or path is not an error: each such case falls back to whether the existing file is
    ''' present.
    ''' </summary>
    Friend Function EnsureCurrent(owner As IWin32Window) As Boolean
        Dim updaterPath As String = Path.Combine(My.Application.Info.DirectoryPath, "PmsUpdater.exe")
        ' This is recorded first so the catch block can still report the existing updater if
        ' anything later throws.
        _preparedUpdaterPath = If(File.Exists(updaterPath), updaterPath, Nothing)

        Dim progress As New UpdaterPreflightProgress()
        Try
            progress.Show(owner)
            progress.SetIndeterminate("Checking the updater on the server...")
            ' The form lives on this thread, so DoEvents lets it paint before the blocking
            ' manifest request.
            Application.DoEvents()

            ' TLS 1.2 is added to the protocols already enabled for the whole process, and none
            ' are removed.
            ServicePointManager.SecurityProtocol = ServicePointManager.SecurityProtocol Or SecurityProtocolType.Tls12
            Dim manifestJson As String = Nothing
            Dim manifestUrl As String = Nothing

            ' A failure on one URL (timeout, DNS or HTTP error) is swallowed and the next URL is
            ' tried; if every URL fails, manifestJson stays Nothing.
            For Each candidateUrl As String In ManifestUrls
                Try
                    Using client As New TimeoutWebClient()
                        client.CachePolicy = New RequestCachePolicy(RequestCacheLevel.NoCacheNoStore)
                        ' The ticks query gives each request a distinct URL, which works with the
                        ' no-store policy to avoid getting a cached, stale manifest.
                        manifestJson = client.DownloadString(candidateUrl & "?t=" & DateTime.UtcNow.Ticks.ToString())
                        manifestUrl = candidateUrl
                        Exit For
                    End Using
                Catch
                End Try
            Next

            If String.IsNullOrWhiteSpace(manifestJson) Then
                Return File.Exists(updaterPath)
            End If

            ' JavaScriptSerializer returns nested Dictionary(Of String, Object) values for JSON
            ' objects and arrays for JSON lists; FindUpdaterEntry walks that structure.
            Dim manifest = New JavaScriptSerializer().DeserializeObject(manifestJson)
            Dim updaterEntry = FindUpdaterEntry(manifest)
            If updaterEntry Is Nothing Then Return File.Exists(updaterPath)

            Dim expectedHash As Object = Nothing
            Dim downloadPath As Object = Nothing
            If Not updaterEntry.TryGetValue("Sha256", expectedHash) OrElse Not updaterEntry.TryGetValue("DownloadPath", downloadPath) Then
                Return File.Exists(updaterPath)
            End If

            Dim normalizedHash = NormalizeHash(Convert.ToString(expectedHash))
            Dim relativePath = Convert.ToString(downloadPath)
            ' A SHA-256 hex digest is 64 characters once dashes are removed. A value of any other
            ' length marks the entry as unusable.
            If normalizedHash.Length <> 64 OrElse String.IsNullOrWhiteSpace(relativePath) Then
                Return File.Exists(updaterPath)
            End If

            progress.SetIndeterminate("Verifying the installed updater...")
            Application.DoEvents()
            ' SafeHashMatches turns read errors into False, so an installed updater that is locked
            ' or unreadable leads to a redownload instead of an exception.
            If File.Exists(updaterPath) AndAlso SafeHashMatches(updaterPath, normalizedHash) Then
                Return True
            End If

            ' Each attempt stages into this same fixed file, which is deleted before the attempt
            ' begins.
            Dim updateRoot As String = Path.Combine(My.Application.Info.DirectoryPath, "AUPatch", "UpdaterPreflight")
            Directory.CreateDirectory(updateRoot)
            Dim stagedPath As String = Path.Combine(updateRoot, "PmsUpdater.preflight.exe")
            Dim uri As New Uri(manifestUrl)
            ' Backslashes are converted so that Uri resolves the path relative to the manifest's
            ' folder. For example, bin\PmsUpdater.exe becomes bin/PmsUpdater.exe next to the
            ' manifest, while a path with a leading slash resolves from the host root.
            Dim downloadUri As New Uri(uri, relativePath.Replace("\"c, "/"c))
            ' A False result means the downloads completed but none verified, so the existing
            ' updater is kept if it is present. A thrown exception goes to the catch block
            ' instead.
            If Not DownloadAndVerifyWithRetry(downloadUri, stagedPath, normalizedHash, progress) Then
                _preparedUpdaterPath = If(File.Exists(updaterPath), updaterPath, Nothing)
                Return Not String.IsNullOrWhiteSpace(_preparedUpdaterPath)
            End If

            InstallVerifiedFile(stagedPath, updaterPath, normalizedHash)
            _preparedUpdaterPath = updaterPath
            progress.SetProgress("Updater is ready. Starting update...", 100)
            Application.DoEvents()
            ' The short pause keeps the 100% state visible before the Finally block closes the
            ' form.
            Thread.Sleep(250)
            Return True
        Catch ex As Exception
            ' The exception is logged and reduced to whether the prepared path still points at an
            ' existing file.
            WriteFailure(ex)
            Return Not String.IsNullOrWhiteSpace(_preparedUpdaterPath) AndAlso File.Exists(_preparedUpdaterPath)
        Finally
            ' The form is closed and disposed on every exit path, including the early Returns
            ' inside the Try.
            progress.Close()
            progress.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' A fixed-layout status window. SetIndeterminate and SetProgress change its text and bar and
    ''' force an immediate repaint, because the caller keeps the UI thread busy.
    ''' </summary>
    Private NotInheritable Class UpdaterPreflightProgress
        Inherits System.Windows.Forms.Form

        Private ReadOnly headerPanel As New Panel()
        Private ReadOnly productLogo As New PictureBox()
        Private ReadOnly brandLabel As New Label()
        Private ReadOnly brandSubLabel As New Label()
        Private ReadOnly headingLabel As New Label()
        Private ReadOnly statusLabel As New Label()
        Private ReadOnly progressBar As New ProgressBar()
        Private ReadOnly percentLabel As New Label()
        Private ReadOnly hintLabel As New Label()

        Private Shared ReadOnly AccentColor As Color = Color.FromArgb(246, 91, 81)
        Private Shared ReadOnly HeadingColor As Color = Color.FromArgb(238, 82, 24)
        Private Shared ReadOnly PrimaryTextColor As Color = Color.FromArgb(55, 55, 55)
        Private Shared ReadOnly SecondaryTextColor As Color = Color.FromArgb(105, 105, 105)

        Friend Sub New()
            Me.Text = "Preparing Software Update"
            Me.ClientSize = New System.Drawing.Size(520, 230)
            Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
            Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
            Me.ControlBox = False
            Me.ShowInTaskbar = False
            Me.TopMost = True
            Me.BackColor = Color.FromArgb(218, 218, 218)
            ' The one-pixel padding shows the gray back color around the white fill panel, which
            ' draws a thin frame on the otherwise borderless form.
            Me.Padding = New System.Windows.Forms.Padding(1)
            Me.Font = New Font("Segoe UI", 9.0!, FontStyle.Regular, GraphicsUnit.Point)

            Dim contentPanel As New Panel() With {
                .BackColor = Color.White,
                .Dock = DockStyle.Fill
            }
            Me.Controls.Add(contentPanel)

            headerPanel.BackColor = AccentColor
            headerPanel.Dock = DockStyle.Top
            headerPanel.Height = 68

            productLogo.BackColor = Color.Transparent
            productLogo.Image = My.Resources.pms_lg_png
            productLogo.Location = New System.Drawing.Point(22, 10)
            productLogo.Size = New System.Drawing.Size(48, 48)
            productLogo.SizeMode = PictureBoxSizeMode.Zoom
            productLogo.TabStop = False

            brandLabel.AutoSize = False
            brandLabel.BackColor = Color.Transparent
            brandLabel.Font = New Font("Segoe UI", 12.0!, FontStyle.Bold, GraphicsUnit.Point)
            brandLabel.ForeColor = Color.White
            brandLabel.Location = New System.Drawing.Point(80, 13)
            brandLabel.Size = New System.Drawing.Size(410, 25)
            brandLabel.Text = "NORTHWIND LABS"
            brandLabel.TextAlign = ContentAlignment.MiddleLeft

            brandSubLabel.AutoSize = False
            brandSubLabel.BackColor = Color.Transparent
            brandSubLabel.Font = New Font("Segoe UI", 8.25!, FontStyle.Regular, GraphicsUnit.Point)
            brandSubLabel.ForeColor = Color.White
            brandSubLabel.Location = New System.Drawing.Point(82, 37)
            brandSubLabel.Size = New System.Drawing.Size(408, 19)
            brandSubLabel.Text = "PMS SOFTWARE UPDATE"
            brandSubLabel.TextAlign = ContentAlignment.MiddleLeft

            headerPanel.Controls.Add(productLogo)
            headerPanel.Controls.Add(brandLabel)
            headerPanel.Controls.Add(brandSubLabel)

            headingLabel.AutoSize = False
            headingLabel.Font = New Font("Segoe UI", 11.25!, FontStyle.Bold, GraphicsUnit.Point)
            headingLabel.ForeColor = HeadingColor
            headingLabel.Location = New System.Drawing.Point(24, 82)
            headingLabel.Size = New System.Drawing.Size(472, 26)
            headingLabel.Text = "Preparing your software update"
            headingLabel.TextAlign = ContentAlignment.MiddleCenter

            statusLabel.AutoEllipsis = True
            statusLabel.Font = New Font("Segoe UI", 9.5!, FontStyle.Regular, GraphicsUnit.Point)
            statusLabel.ForeColor = PrimaryTextColor
            statusLabel.SetBounds(24, 112, 472, 25)
            statusLabel.TextAlign = ContentAlignment.MiddleLeft

            progressBar.SetBounds(24, 145, 420, 22)

            percentLabel.Font = New Font("Segoe UI", 9.0!, FontStyle.Bold, GraphicsUnit.Point)
            percentLabel.ForeColor = HeadingColor
            percentLabel.SetBounds(451, 145, 45, 22)
            percentLabel.TextAlign = ContentAlignment.MiddleRight

            hintLabel.Font = New Font("Segoe UI", 8.25!, FontStyle.Regular, GraphicsUnit.Point)
            hintLabel.ForeColor = SecondaryTextColor
            hintLabel.SetBounds(24, 180, 472, 23)
            hintLabel.Text = "Please keep PMS open while the updater is prepared."
            hintLabel.TextAlign = ContentAlignment.MiddleCenter

            ' The header is docked to the top and added first; the other controls are placed
            ' absolutely below its 68-pixel height.
            contentPanel.Controls.Add(headerPanel)
            contentPanel.Controls.Add(headingLabel)
            contentPanel.Controls.Add(statusLabel)
            contentPanel.Controls.Add(progressBar)
            contentPanel.Controls.Add(percentLabel)
            contentPanel.Controls.Add(hintLabel)
        End Sub

        Friend Sub SetIndeterminate(message As String)
            statusLabel.Text = message
            progressBar.Style = ProgressBarStyle.Marquee
            progressBar.MarqueeAnimationSpeed = 25
            percentLabel.Text = String.Empty
            ' Refresh repaints the form at once instead of waiting for the message loop to run.
            Me.Refresh()
        End Sub

        Friend Sub SetProgress(message As String, value As Integer)
            ' The value is clamped because ProgressBar.Value throws outside its range, which
            ' defaults to 0 to 100. For example, -5 becomes 0 and 120 becomes 100.
            Dim safeValue As Integer = Math.Max(0, Math.Min(100, value))
            statusLabel.Text = message
            progressBar.Style = ProgressBarStyle.Continuous
            progressBar.Value = safeValue
            percentLabel.Text = safeValue.ToString() & "%"
            Me.Refresh()
        End Sub
    End Class

    ''' <summary>
    ''' Sets a 30-second Timeout on every request this client creates, plus a 30-second
    ''' ReadWriteTimeout when the request is HTTP.
    ''' </summary>
    Private NotInheritable Class TimeoutWebClient
        Inherits WebClient

        Protected Overrides Function GetWebRequest(address As Uri) As WebRequest
            Dim request = MyBase.GetWebRequest(address)
            request.Timeout = 30 * 1000
            Dim httpRequest = TryCast(request, HttpWebRequest)
            If httpRequest IsNot Nothing Then
                httpRequest.ReadWriteTimeout = 30 * 1000
            End If
            Return request
        End Function
    End Class

    ''' <summary>
    ''' Tries up to three times, each time from a freshly deleted staging file, and returns True on
    ''' the first hash match. After the loop, only the third attempt counts: if it produced a
    ''' non-empty file, the result is False; if it threw before finishing, the function throws. For
    ''' example, mismatch, timeout, mismatch gives False, while mismatch, mismatch, timeout throws.
    ''' </summary>
    Private Function DownloadAndVerifyWithRetry(uri As Uri, destination As String, expectedHash As String, progress As UpdaterPreflightProgress) As Boolean
        Dim lastException As Exception = Nothing
        Dim downloadCompleted As Boolean = False

        For attempt As Integer = 1 To 3
            Try
                TryDeleteTemporaryFile(destination)
                ' The flag is reset on each attempt so it describes only the current one.
                downloadCompleted = False
                progress.SetProgress("Downloading the latest updater (attempt " & attempt.ToString() & " of 3)...", 0)
                DownloadWithProgress(AddCacheBuster(uri), destination, progress)
                ' This is set before hashing and only records that the attempt produced a
                ' non-empty file, not that the file verified.
                downloadCompleted = File.Exists(destination) AndAlso New FileInfo(destination).Length > 0
                progress.SetIndeterminate("Verifying the downloaded updater...")
                Application.DoEvents()
                If SafeHashMatches(destination, expectedHash) Then Return True
                lastException = New InvalidDataException("Downloaded PmsUpdater.exe SHA-256 does not match the server manifest.")
                WriteFailure(lastException)
            Catch ex As Exception
                lastException = ex
                WriteFailure(ex)
            End Try
        Next

        If downloadCompleted Then
            ' The update should not be blocked by a corrupt updater-only attachment.
            WriteFailure(New InvalidDataException("SHA-256 verification failed after 3 attempts; continuing with the last completed download as requested.", lastException))
            Return False
        End If

        ' Any partial file is removed before the exception reaches EnsureCurrent's catch block.
        TryDeleteTemporaryFile(destination)
        Throw New InvalidDataException("PmsUpdater.exe could not be downloaded and SHA-256 verified after 3 attempts.", lastException)
    End Function

    Private Function AddCacheBuster(uri As Uri) As Uri
        ' When the URI already has a query, the parameter is joined with "&" so the existing query
        ' is kept.
        Dim separator As String = If(String.IsNullOrEmpty(uri.Query), "?", "&")
        Return New Uri(uri.AbsoluteUri & separator & "t=" & DateTime.UtcNow.Ticks.ToString())
    End Function

    ''' <summary>
    ''' Depth-first search. A dictionary's own Name is checked before its values, and lists are
    ''' searched in order; the first dictionary whose Name equals PmsUpdater.exe, ignoring case, is
    ''' returned. Strings are excluded because String is enumerable over its characters. Returns
    ''' Nothing when there is no match.
    ''' </summary>
    Private Function FindUpdaterEntry(token As Object) As Dictionary(Of String, Object)
        If token Is Nothing Then Return Nothing
        Dim dictionary = TryCast(token, Dictionary(Of String, Object))
        If dictionary IsNot Nothing Then
            Dim name As Object = Nothing
            If dictionary.TryGetValue("Name", name) AndAlso String.Equals(Convert.ToString(name), "PmsUpdater.exe", StringComparison.OrdinalIgnoreCase) Then
                Return dictionary
            End If
            For Each value As Object In dictionary.Values
                Dim match = FindUpdaterEntry(value)
                If match IsNot Nothing Then Return match
            Next
        Else
            Dim enumerable = TryCast(token, IEnumerable)
            If enumerable IsNot Nothing AndAlso Not TypeOf token Is String Then
                For Each item As Object In enumerable
                    Dim match = FindUpdaterEntry(item)
                    If match IsNot Nothing Then Return match
                Next
            End If
        End If
        Return Nothing
    End Function

    ''' <summary>
    ''' Starts the asynchronous download, then polls every 20 ms, pumping messages so the form
    ''' repaints and events posted to this thread can run, until the completion handler sets the
    ''' flag.
    ''' </summary>
    Private Sub DownloadWithProgress(uri As Uri, destination As String, progress As UpdaterPreflightProgress)
        Using client As New TimeoutWebClient()
            Dim completed As Boolean = False
            Dim failure As Exception = Nothing

            AddHandler client.DownloadProgressChanged,
                Sub(sender As Object, e As DownloadProgressChangedEventArgs)
                    progress.SetProgress("Downloading the latest updater...", e.ProgressPercentage)
                End Sub
            AddHandler client.DownloadFileCompleted,
                Sub(sender As Object, e As AsyncCompletedEventArgs)
                    failure = e.Error
                    If e.Cancelled Then failure = New IOException("Updater download was cancelled.")
                    completed = True
                End Sub
            client.DownloadFileAsync(uri, destination)

            While Not completed
                Application.DoEvents()
                Thread.Sleep(20)
            End While

            ' An error or cancellation captured in the completion handler is raised here on the
            ' calling thread, where the retry loop catches it.
            If failure IsNot Nothing Then Throw failure
        End Using
    End Sub

    ''' <summary>
    ''' The staged file is copied to a uniquely named sibling and verified before the target is
    ''' touched. File.Replace then keeps the old file as a backup, and any later failure moves that
    ''' backup back. Finally deletes both temporary names, so a successful install leaves no backup.
    ''' </summary>
    Private Sub InstallVerifiedFile(stagedPath As String, targetPath As String, expectedHash As String)
        Dim uniqueSuffix As String = Guid.NewGuid().ToString("N")
        Dim replacementPath As String = targetPath & ".incoming." & uniqueSuffix
        Dim backupPath As String = targetPath & ".preflight-backup." & uniqueSuffix
        File.Copy(stagedPath, replacementPath, True)
        If Not HashMatches(replacementPath, expectedHash) Then
            Throw New InvalidDataException("Staged updater verification failed.")
        End If

        Try
            If File.Exists(targetPath) Then
                If File.Exists(backupPath) Then File.Delete(backupPath)
                ' The final True makes File.Replace ignore errors when merging file metadata onto
                ' the replacement.
                File.Replace(replacementPath, targetPath, backupPath, True)
            Else
                File.Move(replacementPath, targetPath)
            End If

            If Not HashMatches(targetPath, expectedHash) Then
                Throw New InvalidDataException("Installed updater verification failed.")
            End If
        Catch
            ' Rollback is possible only when File.Replace has created a backup; when File.Move was
            ' used there was no prior file, so nothing is restored.
            If File.Exists(backupPath) Then
                Try
                    If File.Exists(targetPath) Then File.Delete(targetPath)
                    File.Move(backupPath, targetPath)
                Catch rollbackException As Exception
                    WriteFailure(New IOException("Updater rollback could not restore the previous executable.", rollbackException))
                End Try
            End If
            ' The original exception is rethrown; a failed rollback is only logged.
            Throw
        Finally
            TryDeleteTemporaryFile(replacementPath)
            TryDeleteTemporaryFile(backupPath)
        End Try
    End Sub

    ''' <summary>
    ''' Cleanup failures are logged instead of thrown, so they never hide the outcome of the main
    ''' operation.
    ''' </summary>
    Private Sub TryDeleteTemporaryFile(path As String)
        If String.IsNullOrWhiteSpace(path) Then Return
        Try
            If File.Exists(path) Then File.Delete(path)
        Catch ex As Exception
            WriteFailure(New IOException("Non-critical updater preflight cleanup failed: " & path, ex))
        End Try
    End Sub

    Private Function HashMatches(path As String, expectedHash As String) As Boolean
        If Not File.Exists(path) Then Return False
        Using sha As SHA256 = SHA256.Create(), stream = File.Open(path, FileMode.Open, FileAccess.Read, FileShare.Read)
            ' BitConverter produces uppercase pairs such as "AB-CD"; with dashes removed and a
            ' case-insensitive comparison, the manifest hash may be written in either case.
            Dim actualHash = BitConverter.ToString(sha.ComputeHash(stream)).Replace("-", String.Empty)
            Return String.Equals(actualHash, expectedHash, StringComparison.OrdinalIgnoreCase)
        End Using
    End Function

    Private Function SafeHashMatches(path As String, expectedHash As String) As Boolean
        Try
            Return HashMatches(path, expectedHash)
        Catch ex As Exception
            WriteFailure(New IOException("SHA-256 verification could not read: " & path, ex))
            Return False
        End Try
    End Function

    Private Function NormalizeHash(value As String) As String
        ' Nothing becomes an empty string, which then fails the 64-character length check in
        ' EnsureCurrent.
        Return If(value, String.Empty).Replace("-", String.Empty).Trim()
    End Function

    ''' <summary>
    ''' Appends a timestamp in local sortable "s" format followed by the full exception text. Every
    ''' error is swallowed, so logging from catch blocks can never throw.
    ''' </summary>
    Private Sub WriteFailure(ex As Exception)
        Try
            Dim log As String = Path.Combine(My.Application.Info.DirectoryPath, "AUPatch")
            Directory.CreateDirectory(log)
            File.AppendAllText(Path.Combine(log, "PmsUpdaterPreflight.log"), DateTime.Now.ToString("s") & " " & ex.ToString() & Environment.NewLine)
        Catch
        End Try
    End Sub
End Module
