' Runs the main MDI window's scrolling highlighted-point marquee and its shutdown. A background
' worker reports busy and idle states through HandleMarqueeWorkStateChanged. While busy, that
' handler shows a progress bar. When the worker finishes, it checks that the output file was
' rewritten, caps the marquee entries in the HTML, rebinds the display and restores the menu
' checks. A failed run clears all pending marquee state and hides the display. Scroll settings and
' company info are cached for 20 and 60 seconds so repeated calls skip the database. Closing may
' first divert to the day's business report, and the terminate routine closes forms, clears the
' operator's active-login flag and releases every connection.
Imports System.Data.OleDb
Imports System.Drawing.Printing
Imports System.IO
Imports System.Security
Imports System.Text
Imports Microsoft.Office.Interop
Imports Microsoft.Vbe.Interop.Forms
Imports pmsSmEssNet4
Imports Microsoft.Vbe.Interop
Imports System.ServiceProcess
Imports System.Web.Script.Serialization

Partial Class MDIFormNew
    Inherits System.Windows.Forms.Form

    ' Caching for marquee config to avoid repeated queries

    ' Caching for company info to avoid repeated recordset opens

    Public WithEvents K_frmSysTray As Object

    Public WithEvents Text1 As System.Windows.Forms.RichTextBox
    Public WithEvents Picture1 As System.Windows.Forms.Panel

    ''' <summary>
    ''' Maps a scroll option to its integer code 1 to 5. Any unlisted option falls back to 1
    ''' (ExpPoint), so the result is always a code that NormalizeMarqueeMode accepts.
    ''' </summary>
    Private Function ScrollModeToDbValue(ByVal scrollMode As pmsMarqueeNet4.ScrollOption.ScrollOptionEnum) As Integer
        Select Case scrollMode
            Case pmsMarqueeNet4.ScrollOption.ScrollOptionEnum.ExpPoint
                Return 1
            Case pmsMarqueeNet4.ScrollOption.ScrollOptionEnum.SoldOutPriced
                Return 2
            Case pmsMarqueeNet4.ScrollOption.ScrollOptionEnum.SoldOutPromo
                Return 3
            Case pmsMarqueeNet4.ScrollOption.ScrollOptionEnum.ShortListedCust
                Return 4
            Case pmsMarqueeNet4.ScrollOption.ScrollOptionEnum.ImportantData
                Return 5
            Case Else
                Return 1
        End Select
    End Function

    ''' <summary>
    ''' Keeps codes 1 to 5 and turns anything else into 0, for example 7 or -1 become 0.
    ''' ApplyMarqueeMenuChecks reads 0 as "no item checked", and the work-state handler reads it as
    ''' "no pending mode".
    ''' </summary>
    Private Function NormalizeMarqueeMode(ByVal mode As Integer) As Integer
        If mode >= 1 AndAlso mode <= 5 Then
            Return mode
        End If

        Return 0
    End Function

    Private Sub ApplyMarqueeMenuChecks(ByVal mode As Integer)
        Dim selectedMode As Integer

        selectedMode = NormalizeMarqueeMode(mode)
        ' All five items are cleared first, so at most one stays checked; mode 0 leaves them all
        ' unchecked.
        mnuutlscrollexp.Checked = False
        mnuutlscrollsout.Checked = False
        mnuutlscrollpout.Checked = False
        mnuutlscrollshortlist.Checked = False
        mnuimpdate.Checked = False

        If selectedMode = 1 Then
            mnuutlscrollexp.Checked = True
        ElseIf selectedMode = 2 Then
            mnuutlscrollsout.Checked = True
        ElseIf selectedMode = 3 Then
            mnuutlscrollpout.Checked = True
        ElseIf selectedMode = 4 Then
            mnuutlscrollshortlist.Checked = True
        ElseIf selectedMode = 5 Then
            mnuimpdate.Checked = True
        End If
    End Sub

    ''' <summary>
    ''' The worker calls this with isBusy True while it works and False when it finishes; the call
    ''' may come from a non-UI thread.
    ''' </summary>
    Private Sub HandleMarqueeWorkStateChanged(ByVal isBusy As Boolean, ByVal progressPercent As Integer, ByVal statusText As String)
        Dim freshMarqueeHost As System.Windows.Forms.RichTextBox
        Dim newDataToShow As Boolean

        If Me.IsDisposed Then
            Exit Sub
        End If

        If Me.InvokeRequired Then
            ' Posts the same call to the UI thread without waiting; the re-posted call comes back
            ' here and passes the InvokeRequired check.
            Me.BeginInvoke(New Action(Of Boolean, Integer, String)(AddressOf HandleMarqueeWorkStateChanged), isBusy, progressPercent, statusText)
            Exit Sub
        End If

        If isBusy Then
            marqueeWorkerBusy = True

            ' Only the first busy report of a run records the start time, the earlier output write
            ' time and the requested mode. Later progress reports must not overwrite them, or the
            ' freshness check would compare against a newer baseline.
            If Not marqueeWorkerLoadPending Then
                marqueeWorkerLoadPending = True
                marqueeWorkerStartedAtUtc = DateTime.UtcNow
                marqueeOutputWriteTimeBeforeLoadUtc = GetMarqueeOutputLastWriteTimeUtc()
                marqueePendingUiMode = NormalizeMarqueeMode(requestedMarqueeMode)
            End If

            ' Progress UI appears only when marqueeShowBusyUi is set; silent reloads still record
            ' the pending state above.
            If Not marqueeShowBusyUi Then
                Exit Sub
            End If

            ' After CloseHungMarqueeProgress, the bar is kept from reopening until the 30-second
            ' suppression time passes.
            If marqueeProgressSuppressedUntil > Now Then
                Exit Sub
            End If

            If Not marqueeProgressVisible Then
                JK_Modprogress.JK_ShowProgressbar("PMSWNET", "Preparing highlighted point data...", Me, 100, 0, "Please wait...", False)
                marqueeProgressVisible = True
                marqueeProgressShownAt = Now
            End If

            ' Clamps the percent to 0..100, so 130 shows as 100 and -5 as 0; a Nothing status text
            ' falls back to the default message.
            JK_Modprogress.JK_ReSetProgressbar("", If(statusText, "Preparing highlighted point data..."), 100, Math.Max(0, Math.Min(100, progressPercent)), "Please wait...", -1)
            Exit Sub
        End If

        marqueeWorkerBusy = False

        ' Only a run tracked from its first busy report is validated and rebound. An idle report
        ' with nothing pending skips to resetting the progress state below.
        If marqueeWorkerLoadPending Then
            ' An output file that was not rewritten counts as a failure. HandleMarqueeLoadFailure
            ' already clears state and closes the progress bar, so the rest is skipped.
            If Not HasMarqueeWorkerProducedFreshOutput() Then
                HandleMarqueeLoadFailure("The highlighted point worker completed without producing fresh marquee data.")
                Exit Sub
            End If

            marqueeWorkerLoadPending = False
            marqueeWorkerStartedAtUtc = DateTime.MinValue
            marqueeOutputWriteTimeBeforeLoadUtc = DateTime.MinValue
            ' Fresh output clears any earlier failure window.
            marqueeRuntimeFailureUntil = DateTime.MinValue
            Me.Picture1.Visible = True
            Me.WebBrowser1.Visible = True

            ' The mode captured when the run started wins over any value requestedMarqueeMode took
            ' during the run.
            If marqueePendingUiMode > 0 Then
                requestedMarqueeMode = marqueePendingUiMode
                ApplyMarqueeMenuChecks(marqueePendingUiMode)
            End If

            marqueePendingUiMode = 0

            freshMarqueeHost = WebBrowser1
            If Not TryRefreshMarqueeOutput(freshMarqueeHost) Then
                GlobalErrorHandler.LogMessage("Fresh highlighted point data was created but could not be rebound to the display.", "HandleMarqueeWorkStateChanged", "PmsMdiMainNew.vb")
            End If
        End If

        ' Progress state is reset after every completed report, whether or not a load was tracked.
        marqueeShowBusyUi = False
        marqueeProgressVisible = False
        marqueeProgressShownAt = DateTime.MinValue
        marqueeProgressSuppressedUntil = DateTime.MinValue
        newDataToShow = True

        ' Caps the entries in the HTML output; for untracked completions this is the only place
        ' the cap is applied.
        EnforceMarqueeDisplayRowsLimit()
        marqueeLastDataReloadAt = Now
        marqueeLastRefreshAt = Now
        JK_Modprogress.JK_CloseProgressbar()
        RestartPendingHighlightedPointMarquee()
    End Sub

    ''' <summary>
    ''' Hides the progress bar and sets marqueeProgressSuppressedUntil 30 seconds ahead, which the
    ''' busy branch of HandleMarqueeWorkStateChanged checks before reopening it.
    ''' </summary>
    Private Sub CloseHungMarqueeProgress()
        marqueeShowBusyUi = False
        marqueeProgressVisible = False
        marqueeProgressShownAt = DateTime.MinValue
        marqueeProgressSuppressedUntil = Now.AddSeconds(30)
        JK_Modprogress.JK_CloseProgressbar()
    End Sub

    ''' <summary>
    ''' Returns the UTC last-write time of expMarquee.txt in the application folder. It returns
    ''' DateTime.MinValue when the file is absent or cannot be read, and callers treat MinValue as
    ''' "no file".
    ''' </summary>
    Private Function GetMarqueeOutputLastWriteTimeUtc() As DateTime
        Try
            Dim htmlOutputPath As String
            htmlOutputPath = Path.Combine(My.Application.Info.DirectoryPath, "expMarquee.txt")
            If File.Exists(htmlOutputPath) Then
                Return File.GetLastWriteTimeUtc(htmlOutputPath)
            End If
        Catch
        End Try

        Return DateTime.MinValue
    End Function

    ''' <summary>
    ''' With a pre-load write time, the file must be strictly newer than it. With no pre-load time,
    ''' the write time is compared with the start time less 2 seconds: for a start at 10:00:05, a
    ''' write at 10:00:04 counts and one at 10:00:02 does not. With neither baseline, any existing
    ''' file counts.
    ''' </summary>
    Private Function HasMarqueeWorkerProducedFreshOutput() As Boolean
        Dim outputLastWriteUtc As DateTime

        outputLastWriteUtc = GetMarqueeOutputLastWriteTimeUtc()
        If outputLastWriteUtc = DateTime.MinValue Then
            Return False
        End If

        If marqueeOutputWriteTimeBeforeLoadUtc <> DateTime.MinValue Then
            Return outputLastWriteUtc > marqueeOutputWriteTimeBeforeLoadUtc
        End If

        If marqueeWorkerStartedAtUtc = DateTime.MinValue Then
            Return True
        End If

        Return outputLastWriteUtc >= marqueeWorkerStartedAtUtc.AddSeconds(-2)
    End Function

    ''' <summary>
    ''' Resets every pending flag and timestamp so the next busy report starts a new tracked run.
    ''' </summary>
    Private Sub HandleMarqueeLoadFailure(ByVal reason As String)
        If Me.IsDisposed Then
            Exit Sub
        End If

        marqueeWorkerBusy = False
        marqueeWorkerLoadPending = False
        marqueeWorkerStartedAtUtc = DateTime.MinValue
        marqueeOutputWriteTimeBeforeLoadUtc = DateTime.MinValue
        marqueePendingUiMode = 0
        marqueeModeReloadPending = False
        marqueePendingReloadMode = 0
        marqueeLastRefreshAt = DateTime.MinValue
        marqueeLastDataReloadAt = DateTime.MinValue
        ' Records a failure window five minutes ahead in marqueeRuntimeFailureUntil.
        marqueeRuntimeFailureUntil = Now.AddMinutes(5)
        CloseHungMarqueeProgress()

        ' Errors from ProcessClose are only logged, so the display reset below still runs.
        Try
            If JK_ModUserRightGlobalfunction.pmsmarquee IsNot Nothing Then
                JK_ModUserRightGlobalfunction.pmsmarquee.ProcessClose()
            End If
        Catch ex As Exception
            GlobalErrorHandler.LogMessage(ex.Message, "HandleMarqueeLoadFailure.ProcessClose", "PmsMdiMainNew.vb")
        End Try

        ' The timestamps are cleared again after ProcessClose, so they are MinValue when this
        ' method returns.
        marqueeLastRefreshAt = DateTime.MinValue
        marqueeLastDataReloadAt = DateTime.MinValue

        Me.Picture1.Visible = False
        Me.WebBrowser1.Visible = False
        If Text1 IsNot Nothing Then
            Text1.Visible = False
        End If

        ' Mode 0 unchecks every marquee menu item.
        ApplyMarqueeMenuChecks(0)
        GlobalErrorHandler.LogMessage(reason, "HandleMarqueeLoadFailure", "PmsMdiMainNew.vb")
    End Sub

    ''' <summary>
    ''' Repaints the marquee host, its panel and the form right away after the content is replaced.
    ''' Layout is suspended while invalidating, so each control gets one layout pass when it
    ''' resumes.
    ''' </summary>
    Private Sub RefreshMarqueeHostLayout()
        Dim freshMarqueeHost As System.Windows.Forms.RichTextBox

        If Me.IsDisposed Then
            Exit Sub
        End If

        If Me.Picture1 Is Nothing OrElse Me.WebBrowser1 Is Nothing Then
            Exit Sub
        End If

        freshMarqueeHost = Me.WebBrowser1

        Me.Picture1.SuspendLayout()
        freshMarqueeHost.SuspendLayout()

        ' Clears any selection so the rebound text shows no highlighted range.
        freshMarqueeHost.SelectionLength = 0
        freshMarqueeHost.Invalidate()
        freshMarqueeHost.Update()

        Me.Picture1.PerformLayout()
        Me.Picture1.Invalidate()
        Me.Picture1.Update()

        freshMarqueeHost.ResumeLayout()
        Me.Picture1.ResumeLayout()
        Me.PerformLayout()
        Me.Invalidate()
        Me.Update()
    End Sub

    ''' <summary>
    ''' Returns False without doing any work when there is no host, no pmsmarquee object, or another
    ''' refresh is already running. The flag is reset in Finally, so an exception cannot block later
    ''' refreshes.
    ''' </summary>
    Private Function TryRefreshMarqueeOutput(ByVal marqueeHost As System.Windows.Forms.RichTextBox) As Boolean
        If marqueeHost Is Nothing Then
            Return False
        End If

        If pmsmarquee Is Nothing Then
            Return False
        End If

        If marqueeRefreshInProgress Then
            Return False
        End If

        marqueeRefreshInProgress = True

        Try
            ' Caps the entries before RefreshMarquee reads the output, so the display never shows
            ' more than marqueeDisplayRecordLimit entries.
            EnforceMarqueeDisplayRowsLimit()
            pmsmarquee.RefreshMarquee(marqueeHost)
            RefreshMarqueeHostLayout()
            Return True
        Catch ex As Exception
            GlobalErrorHandler.LogMessage(ex.Message, "TryRefreshMarqueeOutput", "PmsMdiMainNew.vb")
            Return False
        Finally
            marqueeRefreshInProgress = False
        End Try
    End Function

    ''' <summary>
    ''' Reads expMarquee.html, caps its entries and rewrites the file only when something was cut.
    ''' It returns True only after a rewrite. The status label is updated on every path, and a
    ''' missing file or a read error hides it.
    ''' </summary>
    Private Function EnforceMarqueeDisplayRowsLimit() As Boolean
        Dim htmlOutputPath As String
        Dim htmlContent As String
        Dim limitedHtml As String
        Dim wasTruncated As Boolean
        Dim shownRecordCount As Integer
        Dim totalRecordCount As Integer

        htmlOutputPath = Path.Combine(My.Application.Info.DirectoryPath, "expMarquee.html")
        If Not File.Exists(htmlOutputPath) Then
            UpdateMarqueeLimitStatus(False, 0, 0)
            Return False
        End If

        Try
            htmlContent = File.ReadAllText(htmlOutputPath)
            limitedHtml = ApplyMarqueeRecordLimit(htmlContent, marqueeDisplayRecordLimit, wasTruncated, shownRecordCount, totalRecordCount)
            UpdateMarqueeLimitStatus(wasTruncated, shownRecordCount, totalRecordCount)

            If Not wasTruncated Then
                Return False
            End If

            ' Overwrites the file in place so later reloads read the capped version.
            File.WriteAllText(htmlOutputPath, limitedHtml)

            Return True
        Catch ex As Exception
            GlobalErrorHandler.LogMessage(ex.Message, "EnforceMarqueeDisplayRowsLimit", "PmsMdiMainNew.vb")
            UpdateMarqueeLimitStatus(False, 0, 0)
            Return False
        End Try
    End Function

    Private Sub UpdateMarqueeLimitStatus(ByVal isTruncated As Boolean, ByVal shownRecordCount As Integer, ByVal totalRecordCount As Integer)
        If Me.IsDisposed OrElse Text1 Is Nothing OrElse Picture1 Is Nothing Then
            Exit Sub
        End If

        ' The notice is shown only when entries were cut and the total really exceeds the limit;
        ' any other case hides it.
        If isTruncated AndAlso totalRecordCount > marqueeDisplayRecordLimit AndAlso totalRecordCount > 0 Then
            Text1.BackColor = Color.LightYellow
            Text1.BorderStyle = BorderStyle.None
            Text1.ForeColor = Color.Maroon
            Text1.Font = New System.Drawing.Font("Arial", 8.0!, FontStyle.Bold, GraphicsUnit.Point, CType(0, Byte))
            Text1.ReadOnly = True
            Text1.Multiline = False
            Text1.WordWrap = False
            Text1.ScrollBars = RichTextBoxScrollBars.None
            Text1.Text = "Showing first " & shownRecordCount.ToString() & " of " & totalRecordCount.ToString() & " records"
            Text1.Width = 235
            Text1.Height = 19
            ' Anchors the label to the panel's right edge with a 4 px margin, clamped to 0 when
            ' the panel is narrower than 239 px.
            Text1.Location = New Point(Math.Max(0, Picture1.Width - Text1.Width - 4), 2)
            Text1.Visible = True
            Text1.BringToFront()
        Else
            Text1.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Counts the entries in the first marquee element's body, split by ". || ". Text up to and
    ''' including the first separator is a prefix and is not counted, and a trailing separator adds
    ''' no empty entry. With body "Head. || A. || B. || C" and maxRecords 2, the total is 3. The
    ''' result keeps "Head. || A. || B. || " and appends " [Showing first 2 of 3 records]".
    ''' </summary>
    Private Function ApplyMarqueeRecordLimit(ByVal html As String, ByVal maxRecords As Integer, ByRef wasTruncated As Boolean, ByRef shownRecordCount As Integer, ByRef totalRecordCount As Integer) As String
        Dim marqueeOpenTag As Integer
        Dim openTagEnd As Integer
        Dim marqueeCloseTag As Integer
        Dim marqueeBody As String
        Dim firstEntryIndex As Integer
        Dim firstSeparatorIndex As Integer
        Dim currentSeparatorIndex As Integer
        Dim currentStart As Integer
        Dim prefix As String
        Dim rebuiltBody As StringBuilder
        Dim copiedCount As Integer
        Dim separatorText As String

        ' The out values are reset first, so every early return reports no truncation and zero
        ' counts. The HTML comes back unchanged when it is blank, the limit is 0 or less, the
        ' marquee tags are incomplete, or no separator exists.
        wasTruncated = False
        shownRecordCount = 0
        totalRecordCount = 0

        If String.IsNullOrWhiteSpace(html) Then
            Return html
        End If

        If maxRecords <= 0 Then
            Return html
        End If

        marqueeOpenTag = html.IndexOf("<marquee", StringComparison.OrdinalIgnoreCase)
        If marqueeOpenTag < 0 Then
            Return html
        End If

        openTagEnd = html.IndexOf(">", marqueeOpenTag, StringComparison.OrdinalIgnoreCase)
        If openTagEnd < 0 Then
            Return html
        End If

        marqueeCloseTag = html.IndexOf("</marquee>", openTagEnd, StringComparison.OrdinalIgnoreCase)
        If marqueeCloseTag < 0 Then
            Return html
        End If

        marqueeBody = html.Substring(openTagEnd + 1, marqueeCloseTag - (openTagEnd + 1))
        firstSeparatorIndex = marqueeBody.IndexOf(". || ", StringComparison.Ordinal)
        If firstSeparatorIndex < 0 Then
            Return html
        End If

        firstEntryIndex = firstSeparatorIndex + ". || ".Length
        currentStart = firstEntryIndex

        While currentStart < marqueeBody.Length
            currentSeparatorIndex = marqueeBody.IndexOf(". || ", currentStart, StringComparison.Ordinal)
            If currentSeparatorIndex < 0 Then
                totalRecordCount += 1
                Exit While
            End If

            totalRecordCount += 1
            currentStart = currentSeparatorIndex + ". || ".Length
        End While

        ' At or under the limit, shownRecordCount equals the total and the HTML is returned
        ' untouched.
        If totalRecordCount <= maxRecords Then
            shownRecordCount = totalRecordCount
            Return html
        End If

        prefix = marqueeBody.Substring(0, firstSeparatorIndex + ". || ".Length)

        rebuiltBody = New StringBuilder(marqueeBody.Length)
        rebuiltBody.Append(prefix)
        currentStart = firstEntryIndex
        copiedCount = 0

        While copiedCount < maxRecords AndAlso currentStart < marqueeBody.Length
            currentSeparatorIndex = marqueeBody.IndexOf(". || ", currentStart, StringComparison.Ordinal)
            If currentSeparatorIndex < 0 Then
                rebuiltBody.Append(marqueeBody.Substring(currentStart))
                copiedCount += 1
                Exit While
            End If

            separatorText = ". || "
            rebuiltBody.Append(marqueeBody.Substring(currentStart, currentSeparatorIndex - currentStart)).Append(separatorText)
            copiedCount += 1
            currentStart = currentSeparatorIndex + ". || ".Length
        End While

        rebuiltBody.Append(" [Showing first ").Append(maxRecords.ToString()).Append(" of ").Append(totalRecordCount.ToString()).Append(" records]")

        wasTruncated = True
        shownRecordCount = maxRecords

        ' Splices the new body between the opening tag's ">" and "</marquee>", so tag attributes
        ' and the surrounding markup stay unchanged.
        Return html.Substring(0, openTagEnd + 1) & rebuiltBody.ToString() & html.Substring(marqueeCloseTag)
    End Function

    ''' <summary>
    ''' The MDI client area is a child control of type MdiClient, so it is found by type among the
    ''' form's controls and given a fixed background and fill docking.
    ''' </summary>
    Private Sub RefreshMdiClientSurface()
        If Me.IsDisposed Then
            Exit Sub
        End If

        For Each ctl As System.Windows.Forms.Control In Me.Controls
            Dim mdiClient As MdiClient = TryCast(ctl, MdiClient)
            If mdiClient Is Nothing Then
                Continue For
            End If

            ' The background is RGB (255, 236, 214).
            mdiClient.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(214, Byte), Integer))
            mdiClient.Dock = System.Windows.Forms.DockStyle.Fill
            mdiClient.Invalidate()
            mdiClient.Update()
        Next
    End Sub

    ''' <summary>
    ''' Re-reads the parameter table when the cache was never filled (MinValue) or is 20 seconds old
    ''' or more; forceRefresh always re-reads. A failed read sets the timestamp to MinValue, so the
    ''' next call retries while the last cached value is returned.
    ''' </summary>
    Private Function GetMarqueeScrollEnabled(Optional ByVal forceRefresh As Boolean = False) As Boolean
        ' Use cache for frequent calls; only refresh from DB after 20 seconds
        If Not forceRefresh Then
            If _cachedMarqueeConfigUpdatedAt = DateTime.MinValue OrElse _
               DateDiff(DateInterval.Second, _cachedMarqueeConfigUpdatedAt, Now) >= 20 Then
                SyncMarqueeConfigCacheFromTable()
            End If
            Return _cachedMarqueeConfigEnabled
        End If

        SyncMarqueeConfigCacheFromTable()
        Return _cachedMarqueeConfigEnabled
    End Function

    Private Sub SyncMarqueeConfigCacheFromTable()
        Try
            Dim dt As DataTable
            ' Only the first row's scrollexpiry is used. No row or a null value means disabled,
            ' and no row also keeps the timestamp at MinValue so each call queries again.
            dt = pmsFillDataTable("select top 1 scrollexpiry from parameter", "")
            If dt Is Nothing OrElse dt.Rows.Count = 0 Then
                _cachedMarqueeConfigEnabled = False
                _cachedMarqueeConfigUpdatedAt = DateTime.MinValue
                Exit Sub
            End If

            Dim fieldValue As Object
            fieldValue = dt.Rows(0)("scrollexpiry")
            If fieldValue Is Nothing OrElse fieldValue Is DBNull.Value Then
                _cachedMarqueeConfigEnabled = False
            Else
                _cachedMarqueeConfigEnabled = CBool(fieldValue)
            End If

            ' Cache the config state with timestamp
            _cachedMarqueeConfigUpdatedAt = DateTime.Now
        Catch ex As Exception
            GlobalErrorHandler.LogMessage(ex.Message, "SyncMarqueeConfigCacheFromTable", "PmsMdiMainNew.vb")
            _cachedMarqueeConfigUpdatedAt = DateTime.MinValue
        End Try
    End Sub

    ''' <summary>
    ''' Cached text is served only when it is non-empty and under 60 seconds old, so an empty result
    ''' is retried on every call. The current row of the open Mytable1000 recordset is tried first,
    ''' then a query on the company table over G_Con.
    ''' </summary>
    Private Function GetCompanyInfoText(Optional ByVal forceRefresh As Boolean = False) As String
        ' Return cached value if available and not forcing refresh
        If Not forceRefresh AndAlso _cachedCompanyInfoText <> String.Empty AndAlso DateDiff(DateInterval.Second, _companyInfoCacheTime, Now) < 60 Then
            Return _cachedCompanyInfoText
        End If

        ' Cleared so a failed lookup returns empty text, not stale text.
        _cachedCompanyInfoText = String.Empty

        Try
            ' The BOF/EOF check avoids reading a field when the recordset has no current row.
            If Mytable1000 IsNot Nothing AndAlso Not Mytable1000.BOF AndAlso Not Mytable1000.EOF Then
                Dim fieldValue As Object = Nothing
                fieldValue = Mytable1000.Fields("companyinfo").Value
                If fieldValue IsNot Nothing AndAlso fieldValue IsNot DBNull.Value Then
                    _cachedCompanyInfoText = CStr(fieldValue)
                    _companyInfoCacheTime = DateTime.Now
                    Return _cachedCompanyInfoText
                End If
            End If
        Catch ex As Exception
            GlobalErrorHandler.LogMessage(ex.Message, "GetCompanyInfoText.RecordsetPath", "PmsMdiMainNew.vb")
        End Try

        Try
            ' Without an open connection the result is empty, but the timestamp is still stamped.
            If G_Con Is Nothing OrElse G_Con.State <> ADODB.ObjectStateEnum.adStateOpen Then
                _companyInfoCacheTime = DateTime.Now
                Return _cachedCompanyInfoText
            End If

            Dim rs As ADODB.Recordset = New ADODB.RecordsetClass()
            ' A static, read-only cursor is enough, because only the first row is read.
            rs.Open("select companyinfo from company", G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockReadOnly)
            If Not rs.BOF AndAlso Not rs.EOF Then
                Dim queryFieldValue As Object = rs.Fields("companyinfo").Value
                If queryFieldValue IsNot Nothing AndAlso queryFieldValue IsNot DBNull.Value Then
                    _cachedCompanyInfoText = CStr(queryFieldValue)
                End If
            End If
            ' Errors on Close are ignored so they cannot replace a value already read.
            Try
                rs.Close()
            Catch
            End Try
        Catch ex As Exception
            GlobalErrorHandler.LogMessage(ex.Message, "GetCompanyInfoText.QueryPath", "PmsMdiMainNew.vb")
        End Try

        ' Cache the result with timestamp
        _companyInfoCacheTime = DateTime.Now
        Return _cachedCompanyInfoText
    End Function

    ''' <summary>
    ''' Starts a new instance of the running executable from the application folder, without closing
    ''' the current one. If Process.Start throws, Application.Restart is used instead, which shuts
    ''' down this instance and relaunches it.
    ''' </summary>
    Private Sub RestartCurrentPmsApplication()
        Dim exePath As String

        exePath = System.Windows.Forms.Application.ExecutablePath

        Try
            Dim startInfo As New Process()

            startInfo.StartInfo.UseShellExecute = True
            startInfo.StartInfo.WindowStyle = ProcessWindowStyle.Normal
            startInfo.StartInfo.WorkingDirectory = My.Application.Info.DirectoryPath
            startInfo.StartInfo.FileName = exePath
            startInfo.StartInfo.Arguments = ""
            startInfo.Start()
        Catch
            System.Windows.Forms.Application.EnableVisualStyles()
            System.Windows.Forms.Application.SetCompatibleTextRenderingDefault(False)
            System.Windows.Forms.Application.Restart()
        End Try
    End Sub
    ' ------------------- CLOSE PMSWNET -------------------
    Private Sub MDIForm1_FormClosing(eventSender As Object, eventArgs As FormClosingEventArgs) Handles Me.FormClosing
        ' With On Error Resume Next, a failing step moves on to the next statement, so the process
        ' kills at the end still run.
        On Error Resume Next
        ' When AllowChangeUSER is set, the close goes ahead with no report, no exit handler and no
        ' process kills.
        If AllowChangeUSER Then
            Exit Sub
        End If

        ' For closes not caused by Application.Exit, the business report is shown at most once per
        ' exit. The close is cancelled and the report opened, and
        ' todaysBusinessCloseReportShownThisExit stops the next close attempt from diverting
        ' again.
        If eventArgs.CloseReason <> CloseReason.ApplicationExitCall Then
            If Not todaysBusinessCloseReportShownThisExit AndAlso ShouldShowTodaysBusinessReportOnClose() Then
                todaysBusinessCloseReportShownThisExit = True
                MarkTodaysBusinessCloseReportShown()
                eventArgs.Cancel = True
                OpenTodaysBusinessResultReport(True)
                Exit Sub
            End If
        End If

        ' User or system closes go through mnupurexit_Click, while closes raised by
        ' Application.Exit are cancelled here.
        If eventArgs.CloseReason <> CloseReason.ApplicationExitCall Then
            mnupurexit_Click(eventSender, System.EventArgs.Empty)
        Else
            eventArgs.Cancel = True
        End If
        ' Both process names are killed whichever branch ran above.
        KillProcessByNamejk("pmsLt")
        KillProcessByNamejk("pmsCommonApp")

    End Sub
    ''' <summary>
    ''' Shutdown routine. On Error Resume Next lets each step run even if an earlier one fails.
    ''' </summary>
    Private Sub MDIForm_Terminate_Renamed()
        Dim revresult As Object
        Dim registration As Access.Dao.Recordset = Nothing
        On Error Resume Next
        If AllowChangeUSER Then
            Exit Sub
        End If
        Dim frm As System.Windows.Forms.Form
        ' close all forms 13/03/25
        For Each frm In My.Application.OpenForms
            ' The progress form is closed through JK_CloseProgressbar, while every other open form
            ' gets a plain Close.
            If TypeOf frm Is JK_FrmProgressBar Then
                JK_CloseProgressbar()
            Else
                frm.Close()
            End If
        Next
        ' Clears ActiveLogin on the operator's row, found by Seek on the UserName index. The name
        ' is compared again case-insensitively, ignoring leading spaces, before the row is edited.
        If Db IsNot Nothing Then
            registration = Db.OpenRecordset("operator", Access.Dao.RecordsetTypeEnum.dbOpenTable)
            If registration IsNot Nothing Then
                With registration
                    .Index = "UserName"
                    If .RecordCount > 0 Then
                        .MoveFirst()
                        .Seek("=", LoginOperator)
                        If Not .NoMatch Then
                            If UCase$(LTrim(CStr(.Fields("Username").Value))) = UCase$(LTrim(LoginOperator)) Then
                                If .Fields("ActiveLogin").Value = True Then
                                    .Edit()
                                    .Fields("ActiveLogin").Value = False
                                    .Update()
                                End If
                            End If
                        End If
                    End If
                End With
            End If
        End If
        SafeCloseDaoRs(registration)
        revresult = MsgBox("Closing Program ?" & Chr(13) & "Please wait !", MsgBoxStyle.Critical)
        ' asTerminateProcess is called only when smsUtilityWindowId holds a positive value.
        If smsUtilityWindowId > 0 Then asTerminateProcess(smsUtilityWindowId)
        ' Releases the DAO database, the ADO and OleDb connections, then resets the DAO engine.
        SafeCloseDaoDb(Db)
        SafeCloseAdoConnection(G_Con)
        SafeCloseOleDbConnection(G_con1)
        SafeCloseAdoConnection(G_Con2)
        ResetDefaultDaoEngine()

        ' Deletes the Marquee subfolder of the application folder together with all of its
        ' contents.
        If Directory.Exists(My.Application.Info.DirectoryPath & "\Marquee") Then
            Directory.Delete(My.Application.Info.DirectoryPath & "\Marquee", True)
        End If

        ' FileClose closes any open VB file handles, and End then ends the process at once.
        FileClose()
        End
        Exit Sub
        MsgBox("Terminate: " & Err().Description)
    End Sub

End Class
