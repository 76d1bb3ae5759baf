' Shows a progress window on its own STA thread and lets worker code update it from any thread by
' posting calls to that window. JK_ShowProgressbar builds the form and starts its message loop,
' JK_ReSetProgressbar feeds it counts and texts, and JK_CloseProgressbar closes and disposes it
' and clears the shared JK_FrmProgress reference. Repaints are throttled: after each one the
' minimum gap grows by one second up to three, label texts are resent only when they change, and
' reaching 100% forces a repaint. A separate path checks connectivity in the background and then
' reads an XML list of display images and their values into two parallel lists.
Imports System.ComponentModel
Imports ADODB
Imports System.Net
Imports System.Xml.Linq
Imports System.IO
Imports System.Threading


Module JK_Modprogress
    ''' <summary>
    ''' The one current progress form. It is replaced on each show and set to Nothing on close, so
    ''' callers must check it for Nothing.
    ''' </summary>
    Public JK_FrmProgress As JK_FrmProgressBar
    ''' <summary>
    ''' Reset to 0 on each show; JK_ReSetProgressbar overwrites it only when given a non-negative
    ''' count, so its default of -1 means keep the current value.
    ''' </summary>
    Public RecordEfected As Long = 0
    ''' <summary>
    ''' Parallel to PrgDisplayTimejk: index i of each list holds an image file name and the text of
    ''' its XML element. Both lists are cleared and refilled together.
    ''' </summary>
    Public PrgDisplayFilejk As New System.Collections.ArrayList
    Public PrgDisplayTimejk As New System.Collections.ArrayList
    Public AllowDwnPrgImg As Boolean = False
    Private WithEvents bgw As New BackgroundWorker
    Private WithEvents bgwnet As New BackgroundWorker
    ''' <summary>
    ''' Started once when the module initialises; its ticks are milliseconds since then and are only
    ''' compared with each other.
    ''' </summary>
    Private ReadOnly progressUpdateStopwatch As Stopwatch = Stopwatch.StartNew()
    Private lastUiProgressPercent As Integer = -1
    Private lastUiProgressTick As Long = 0
    ''' <summary>
    ''' Minimum gap between throttled refreshes. It starts at 1000 ms and grows by 1000 after each
    ''' refresh up to maxUiRefreshIntervalMs, giving 1000, 2000, 3000, 3000 and so on.
    ''' </summary>
    Private nextUiRefreshIntervalMs As Integer = 1000
    Private Const maxUiRefreshIntervalMs As Integer = 3000
    ''' <summary>
    ''' Last texts pushed to the three labels, compared ordinally so unchanged text is not sent
    ''' again; cleared on show and on close.
    ''' </summary>
    Private lastUiTitle As String = String.Empty
    Private lastUiMessage As String = String.Empty
    Private lastUiDetailMessage As String = String.Empty
    ''' <summary>
    ''' Remote XML list; its file name matches the local copy read from Operation\PrgImage.
    ''' </summary>
    Dim SourceFile As String = "http://images.example/fl/dfile/download/PrgImage/CustomImage.xml"
    ''' <summary>
    ''' Base address each listed image name is appended to; DownloadFileCallBack2 adds a trailing
    ''' slash if one is missing.
    ''' </summary>
    Dim SourcePath As String = "http://images.example/fl/dfile/download/PrgImage/"

    ''' <summary>
    ''' Runs an action on the form's own thread. From another thread BeginInvoke posts it and
    ''' returns without waiting; on the form thread it runs inline. With no live form nothing runs,
    ''' and exceptions, such as a form disposed between the check and the post, are swallowed.
    ''' </summary>
    Private Sub RunOnProgressForm(action As Action)
        Try
            If action Is Nothing OrElse JK_FrmProgress Is Nothing OrElse JK_FrmProgress.IsDisposed Then
                Exit Sub
            End If
            If JK_FrmProgress.InvokeRequired Then
                JK_FrmProgress.BeginInvoke(action)
            Else
                action()
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Turns a count into a whole percent clamped to 0-100; a zero or negative maximum gives 0.
    ''' </summary>
    Private Function GetProgressPercent(ByVal maxLenth As Integer, ByVal currentLenth As Integer) As Integer
        Try
            If maxLenth <= 0 Then
                Return 0
            End If
            ' Decimal arithmetic keeps 100 * current from overflowing Integer. For example, 37 of
            ' 120 gives 30.83, rounded to 31; Math.Round rounds halves to even, so 1 of 8 (12.5)
            ' gives 12.
            Dim fetchPer As Integer = CInt(Math.Round(((100D) * currentLenth) / maxLenth, 0))
            ' Negative counts and counts beyond the maximum are clamped so ProgressBar.Value never
            ' leaves its 0-100 range.
            If fetchPer < 0 Then Return 0
            If fetchPer > 100 Then Return 100
            Return fetchPer
        Catch ex As Exception
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Computes the percent on the calling thread and posts the bar and label update to the form
    ''' thread, with the computed value captured in the lambda.
    ''' </summary>
    Private Sub UpdateProgressDisplay(ByVal maxLenth As Integer, ByVal currentLenth As Integer)
        Dim fetchPer As Integer = GetProgressPercent(maxLenth, currentLenth)
        RunOnProgressForm(Sub()
            ' Checked again inside the lambda because the form may be closed between posting and
            ' running.
            If JK_FrmProgress Is Nothing OrElse JK_FrmProgress.IsDisposed Then
                Exit Sub
            End If
            JK_FrmProgress.CurentPrgVal = fetchPer
            ' Minimum and Maximum are set before Value, so the assignment falls inside the range.
            JK_FrmProgress.ProgressBar1.Minimum = 0
            JK_FrmProgress.ProgressBar1.Maximum = 100
            JK_FrmProgress.ProgressBar1.Value = fetchPer
            JK_FrmProgress.LabPercent.Text = fetchPer.ToString() + "%"
            ' The percent label shows only in determinate mode; with no maximum the bar keeps its
            ' current style, such as the marquee set at show time.
            JK_FrmProgress.LabPercent.Visible = (maxLenth > 0)
            If maxLenth > 0 Then
                ' Switches a marquee bar to continuous once a maximum is known.
                JK_FrmProgress.ProgressBar1.Style = ProgressBarStyle.Continuous
            End If
        End Sub)
    End Sub

    ''' <summary>
    ''' A forced refresh always passes; otherwise at least nextUiRefreshIntervalMs must have passed
    ''' since the last refresh. The percent argument plays no part in the decision. Example: with
    ''' the last refresh at 5000 ms and a 2000 ms gap, a call at 6500 ms is skipped and a call at
    ''' 7000 ms passes.
    ''' </summary>
    Private Function ShouldRefreshProgressUi(ByVal progressPercent As Integer, ByVal forceRefresh As Boolean) As Boolean
        If forceRefresh Then
            Return True
        End If
        Dim elapsedMs As Long = progressUpdateStopwatch.ElapsedMilliseconds
        If elapsedMs - lastUiProgressTick < nextUiRefreshIntervalMs Then
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' Records when a refresh happened and widens the next gap by one second, capped at three, so
    ''' long jobs repaint less often.
    ''' </summary>
    Private Sub MarkProgressUiRefresh(ByVal progressPercent As Integer)
        lastUiProgressPercent = progressPercent
        lastUiProgressTick = progressUpdateStopwatch.ElapsedMilliseconds
        ' The test comes before the addition, so steps of 1000 stop at exactly 3000.
        If nextUiRefreshIntervalMs < maxUiRefreshIntervalMs Then
            nextUiRefreshIntervalMs += 1000
        End If
    End Sub

    ''' <summary>
    ''' Restores the first-refresh state, so a new window starts with a one-second gap and treats
    ''' every non-empty text as new.
    ''' </summary>
    Private Sub ResetProgressUiCache()
        lastUiProgressPercent = -1
        lastUiProgressTick = 0
        nextUiRefreshIntervalMs = 1000
        lastUiTitle = String.Empty
        lastUiMessage = String.Empty
        lastUiDetailMessage = String.Empty
    End Sub

    ''' <summary>
    ''' Closes and disposes a given form on its own thread. When called from another thread it posts
    ''' itself through BeginInvoke and returns at once, so the close happens later. Already disposed
    ''' forms and errors from racing with the form thread are ignored.
    ''' </summary>
    Private Sub CloseAndDisposeProgressForm(ByVal progressForm As JK_FrmProgressBar)
        If progressForm Is Nothing Then
            Exit Sub
        End If

        Try
            If progressForm.IsDisposed Then
                Exit Sub
            End If

            If progressForm.InvokeRequired Then
                progressForm.BeginInvoke(Sub()
                    CloseAndDisposeProgressForm(progressForm)
                End Sub)
                Exit Sub
            End If

            progressForm.Close()
            progressForm.Dispose()
        Catch ex As ObjectDisposedException
        Catch ex As InvalidOperationException
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Trims a message. A single-line message that starts with the backup prefix is broken after
    ''' that prefix, so the label gets two lines and aligns left. Blank input comes back unchanged,
    ''' and text that already has line breaks is only trimmed.
    ''' </summary>
    Private Function FormatProgressMessage(ByVal prgMsg As String) As String
        Try
            If String.IsNullOrWhiteSpace(prgMsg) Then
                Return prgMsg
            End If

            Dim formattedMessage As String = prgMsg.Trim()
            If formattedMessage.IndexOf(vbCrLf, StringComparison.Ordinal) >= 0 OrElse formattedMessage.IndexOf(vbLf, StringComparison.Ordinal) >= 0 Then
                Return formattedMessage
            End If

            If formattedMessage.StartsWith("Only Data Backup At ", StringComparison.OrdinalIgnoreCase) Then
                ' For example, "Only Data Backup At X" becomes "Only Data Backup At", a line
                ' break, then "X".
                Return "Only Data Backup At" & vbCrLf & formattedMessage.Substring("Only Data Backup At ".Length)
            End If

            Return formattedMessage
        Catch ex As Exception
            Return prgMsg
        End Try
    End Function


    ''' <summary>
    ''' Runs the current form's message loop on the calling thread and blocks until the form closes.
    ''' </summary>
    Public Sub ShowWait()
        ShowWait(JK_FrmProgress)
    End Sub

    ''' <summary>
    ''' Thread entry for the progress window. Application.Run starts a message loop on this thread
    ''' that lasts until the form closes, so the form belongs to this thread and other threads must
    ''' post to it. The disposal check is repeated just before Run because another thread may close
    ''' the form in the meantime.
    ''' </summary>
    Private Sub ShowWait(ByVal progressForm As JK_FrmProgressBar)
        Try
            If progressForm Is Nothing OrElse progressForm.IsDisposed Then
                Exit Sub
            End If
            ' Turns off cross-thread control checks for the whole process, so direct control
            ' writes elsewhere in this module do not raise.
            Control.CheckForIllegalCrossThreadCalls = False
            Application.EnableVisualStyles()
            Application.SetCompatibleTextRenderingDefault(False)
            If progressForm.IsDisposed Then
                Exit Sub
            End If
            Application.Run(progressForm)
        Catch ex As ObjectDisposedException
        Catch ex As InvalidOperationException
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Builds a new progress form and fills its labels, then starts its message loop on a new STA
    ''' thread and returns without waiting. A positive MaxPrgLenth gives a 0-100 bar with a percent
    ''' label; zero gives a marquee bar. An empty title, message or detail hides its label.
    ''' </summary>
    Public Function JK_ShowProgressbar(ByVal PrgTitle As String, ByVal PrgMsg As String, Optional ByVal OwnerForm As Object = Nothing, Optional ByVal MaxPrgLenth As Integer = 0, Optional ByVal CurrPrgCount As Integer = 0, Optional ByVal PrgMsgDetail As String = "", Optional ByVal NextButtonVisible As Boolean = False)
        Control.CheckForIllegalCrossThreadCalls = False
        Try
            ' Each call creates a fresh form and resets the throttle and text caches to match it.
            JK_FrmProgress = New JK_FrmProgressBar()
            ResetProgressUiCache()
            JK_FrmProgress.TopMost = True
            If Not OwnerForm Is Nothing Then
                JK_FrmProgress.StartPosition = FormStartPosition.CenterParent
            Else
                JK_FrmProgress.StartPosition = FormStartPosition.CenterScreen
            End If
            JK_FrmProgress.CloseProgressBarjk = False
            JK_FrmProgress.btnNext.Visible = NextButtonVisible
            RecordEfected = 0
            JK_FrmProgress.LabPercent.Visible = False
            If MaxPrgLenth > 0 Then
                JK_FrmProgress.LabPercent.Text = "0%"
                JK_FrmProgress.LabPercent.Visible = True
                JK_FrmProgress.MaxPrgLenthjk = MaxPrgLenth
                JK_FrmProgress.CurentPrgLenthjk = CurrPrgCount
                JK_FrmProgress.ProgressBar1.Minimum = 0
                JK_FrmProgress.ProgressBar1.Maximum = 100
            Else
                JK_FrmProgress.ProgressBar1.Style = ProgressBarStyle.Marquee
                JK_FrmProgress.ProgressBar1.MarqueeAnimationSpeed = 70
            End If
            If PrgTitle.Trim <> "" Then
                JK_FrmProgress.LabHead.Visible = True
                JK_FrmProgress.LabHead.Text = ""
                JK_FrmProgress.LabHead.Text = PrgTitle.Trim
            Else
                JK_FrmProgress.LabHead.Visible = False
            End If
            If PrgMsg.Trim <> "" Then
                JK_FrmProgress.LabMsg.Visible = True
                JK_FrmProgress.LabMsg.Text = ""
                ' Formatting may add a line break, so the layout is recomputed and multi-line text
                ' aligns left.
                JK_FrmProgress.LabMsg.Text = FormatProgressMessage(PrgMsg)
                JK_FrmProgress.ApplyProgressMessageLayout()
            Else
                JK_FrmProgress.LabMsg.Visible = False
            End If
            If PrgMsgDetail.Trim <> "" Then
                JK_FrmProgress.LabMsgDetail.Visible = True
                JK_FrmProgress.LabMsgDetail.Text = ""
                JK_FrmProgress.LabMsgDetail.Text = PrgMsgDetail.Trim
            Else
                JK_FrmProgress.LabMsgDetail.Visible = False
            End If
            If Not OwnerForm Is Nothing Then
                ' OwnerForm must be a Form; any other type makes the cast throw, and the Try
                ' swallows it after the labels are already set.
                JK_FrmProgress.Owner = CType(OwnerForm, Form)
                JK_FrmProgress.Focus()
            End If
        Catch ex As Exception
        End Try
        Try
            ' The worker is newly created, so its IsBusy is False and the window thread is always
            ' started.
            bgw = New BackgroundWorker
            bgw.WorkerReportsProgress = True
            bgw.WorkerSupportsCancellation = True
            If Not bgw.IsBusy = True Then
                ' The form is copied into a local, so the thread shows this form even if
                ' JK_FrmProgress is replaced before the thread runs.
                Dim progressForm As JK_FrmProgressBar = JK_FrmProgress
                Dim newThread = New System.Threading.Thread(Sub() ShowWait(progressForm))
                ' Windows Forms windows need a single-threaded apartment thread.
                newThread.SetApartmentState(ApartmentState.STA)
                newThread.Start()
                newThread = Nothing
                ' The first determinate update is posted, and marking it raises the gap to two
                ' seconds, so the next JK_ReSetProgressbar repaint waits that long unless it
                ' reaches 100%.
                If MaxPrgLenth > 0 Then
                    UpdateProgressDisplay(MaxPrgLenth, CurrPrgCount)
                    MarkProgressUiRefresh(GetProgressPercent(MaxPrgLenth, CurrPrgCount))
                End If
            End If
        Catch ex As Exception
        End Try
    End Function

    ''' <summary>
    ''' Argument for bgw's DoWork: a maximum and a current count from which a percent is computed.
    ''' </summary>
    Public Class ArgumentType
        Public maxLenth As Integer
        Public currentLenth As Integer
    End Class

    ''' <summary>
    ''' Computes a percent from an ArgumentType, reports it through ProgressChanged, and also
    ''' returns it as text in e.Result, which RunWorkerCompleted parses back. A pending cancel ends
    ''' the work with no result.
    ''' </summary>
    Private Sub bgw_DoWork(sender As System.Object, e As System.ComponentModel.DoWorkEventArgs) Handles bgw.DoWork
        Try
            Dim myval As ArgumentType
            ' sender is typed Object, so CancellationPending and ReportProgress are resolved
            ' late-bound on the worker.
            If sender.CancellationPending Then
                e.Cancel = True
            Else
                myval = e.Argument
                Dim fetchPer As Integer = 0

                Try
                    If myval.maxLenth > 0 Then
                        ' A zero maximum leaves the percent at 0; for example, 30 of 120 gives 25.
                        fetchPer = CInt(Math.Round((((100) * myval.currentLenth) / myval.maxLenth), 0))
                    End If
                Catch ex As Exception
                End Try
                sender.ReportProgress(fetchPer)
                e.Result = fetchPer.ToString

            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Writes a reported percent to the bar and CurentPrgVal, marshalling through Invoke when the
    ''' bar belongs to another thread; the direct branch caps values above 100 at 100.
    ''' </summary>
    Private Sub bgw_ProgressChanged(sender As System.Object, e As System.ComponentModel.ProgressChangedEventArgs) Handles bgw.ProgressChanged
        Try
            Control.CheckForIllegalCrossThreadCalls = False
            If JK_FrmProgress.ProgressBar1.InvokeRequired Then
                JK_FrmProgress.ProgressBar1.Invoke(Sub()
                                                     JK_FrmProgress.ProgressBar1.Value = e.ProgressPercentage
                                                     JK_FrmProgress.CurentPrgVal = e.ProgressPercentage
                                                 End Sub)
            Else
                If e.ProgressPercentage <= 100 Then
                    JK_FrmProgress.ProgressBar1.Value = e.ProgressPercentage
                    JK_FrmProgress.CurentPrgVal = e.ProgressPercentage
                Else
                    JK_FrmProgress.ProgressBar1.Value = 100
                    JK_FrmProgress.CurentPrgVal = 100
                End If
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Shows the worker's outcome. Cancellation changes nothing, an error replaces the message
    ''' text, and a result is parsed back from its string form into the percent label, the bar and
    ''' CurentPrgVal. Except after cancellation or an empty result, the form is then focused and
    ''' pending messages are pumped.
    ''' </summary>
    Private Sub bgw_RunWorkerCompleted(sender As System.Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgw.RunWorkerCompleted
        Control.CheckForIllegalCrossThreadCalls = False
        Try
            If e.Cancelled Then
                Exit Sub
            ElseIf Not IsNothing(e.Error) Then
                JK_FrmProgress.LabMsg.Text = e.Error.Message
            Else
                If IsNothing(e.Result) Then Exit Sub
                If JK_FrmProgress.LabPercent.InvokeRequired Then
                    JK_FrmProgress.LabPercent.Invoke(Sub()
                                                         JK_FrmProgress.LabPercent.Text = CInt(e.Result).ToString + "%"
                                                         JK_FrmProgress.ProgressBar1.Value = CInt(e.Result)
                                                         JK_FrmProgress.CurentPrgVal = CInt(e.Result)
                                                     End Sub)
                Else
                    ' Above 100 only the label and CurentPrgVal are capped; the bar keeps its
                    ' previous value.
                    If CInt(e.Result) <= 100 Then
                        JK_FrmProgress.LabPercent.Text = CInt(e.Result).ToString + "%"
                        JK_FrmProgress.ProgressBar1.Value = CInt(e.Result)
                        JK_FrmProgress.CurentPrgVal = CInt(e.Result)
                    Else
                        JK_FrmProgress.LabPercent.Text = "100%"
                        JK_FrmProgress.CurentPrgVal = 100
                        JK_FrmProgress.CurentPrgVal = 100
                    End If
                End If
            End If
            ' Focus and DoEvents run on the form's thread, posted there if needed, so the window
            ' repaints after the update.
            If JK_FrmProgress.InvokeRequired Then
                JK_FrmProgress.BeginInvoke(Sub()
                                               JK_FrmProgress.Focus()
                                               Application.DoEvents()
                                           End Sub)
            Else
                JK_FrmProgress.Focus()
                Application.DoEvents()
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Updates the open window and returns True when there is no window, or when the window is
    ''' flagged to close, in which case it closes it first; otherwise it returns False. Zero
    ''' arguments keep earlier values: a count or maximum of 0 falls back to the form's stored
    ''' value, and empty texts leave their labels alone. Repaints are throttled, but reaching 100%
    ''' always repaints.
    ''' </summary>
    Public Function JK_ReSetProgressbar(Optional ByVal PrgTitle As String = "", Optional ByVal PrgMsg As String = "", Optional ByVal MaxPrgLenth As Integer = 0, Optional ByVal CurrPrgCount As Integer = 0, Optional ByVal PrgMsgDetail As String = "", Optional ByVal PrgRecordEfected As Long = -1) As Boolean
        Control.CheckForIllegalCrossThreadCalls = False
        Try
            Dim MaxPrgLenthToUse As Integer = 0
            Dim CurrPrgCountToUse As Integer = 0
            Try
                ' Any error while reading the form is treated like no form and returns True.
                If IsNothing(JK_FrmProgress) = True Then
                    Return True
                Else
                    If JK_FrmProgress.CloseProgressBarjk = True Then
                        JK_CloseProgressbar()
                        Return True
                    End If
                End If
            Catch ex As Exception
                Return True
            End Try
            Try
                ' A negative argument, including the default -1, keeps the current RecordEfected.
                If PrgRecordEfected >= 0 Then
                    RecordEfected = PrgRecordEfected
                End If
            Catch ex As Exception
            End Try
            Try
                Dim progressPercent As Integer
                ' Positive arguments replace and store the form's values, and zero arguments reuse
                ' the stored ones. Example: with a stored maximum of 200 and count of 50, a call
                ' with maximum 0 and count 80 uses 80 of 200, giving 40%. Negative values match no
                ' earlier test, so they reach the last branch, which reuses both stored values.
                If MaxPrgLenth > 0 And CurrPrgCount > 0 Then
                    MaxPrgLenthToUse = MaxPrgLenth
                    CurrPrgCountToUse = CurrPrgCount
                    JK_FrmProgress.MaxPrgLenthjk = MaxPrgLenth
                    JK_FrmProgress.CurentPrgLenthjk = CurrPrgCount
                ElseIf MaxPrgLenth > 0 And CurrPrgCount = 0 Then
                    MaxPrgLenthToUse = MaxPrgLenth
                    CurrPrgCountToUse = JK_FrmProgress.CurentPrgLenthjk
                    JK_FrmProgress.MaxPrgLenthjk = MaxPrgLenth
                ElseIf MaxPrgLenth = 0 And CurrPrgCount > 0 Then
                    MaxPrgLenthToUse = JK_FrmProgress.MaxPrgLenthjk
                    CurrPrgCountToUse = CurrPrgCount
                    JK_FrmProgress.CurentPrgLenthjk = CurrPrgCount
                Else
                    MaxPrgLenthToUse = JK_FrmProgress.MaxPrgLenthjk
                    CurrPrgCountToUse = JK_FrmProgress.CurentPrgLenthjk
                End If
                Dim titleText As String = If(PrgTitle Is Nothing, String.Empty, PrgTitle.Trim())
                ' A Nothing message stays Nothing, which VB compares equal to "", so
                ' messageChanged comes out False.
                Dim messageText As String = FormatProgressMessage(PrgMsg)
                Dim detailText As String = If(PrgMsgDetail Is Nothing, String.Empty, PrgMsgDetail.Trim())
                progressPercent = GetProgressPercent(MaxPrgLenthToUse, CurrPrgCountToUse)
                ' A text counts as changed only if it is non-empty and differs from the last one
                ' sent, so passing "" never clears a label.
                Dim titleChanged As Boolean = titleText <> "" AndAlso Not String.Equals(lastUiTitle, titleText, StringComparison.Ordinal)
                Dim messageChanged As Boolean = messageText <> "" AndAlso Not String.Equals(lastUiMessage, messageText, StringComparison.Ordinal)
                Dim detailChanged As Boolean = detailText <> "" AndAlso Not String.Equals(lastUiDetailMessage, detailText, StringComparison.Ordinal)
                ' When the throttle refuses, every label write and the bar update are skipped and
                ' the caches stay unchanged, so a skipped text is sent on a later refresh only if
                ' it is passed again.
                If ShouldRefreshProgressUi(progressPercent, progressPercent >= 100) Then
                    If titleChanged Then
                        ' The cache is updated at once, before the posted write runs on the form
                        ' thread.
                        lastUiTitle = titleText
                        RunOnProgressForm(Sub()
                            JK_FrmProgress.LabHead.Visible = True
                            JK_FrmProgress.LabHead.Text = titleText
                        End Sub)
                    End If

                    If messageChanged Then
                        lastUiMessage = messageText
                        RunOnProgressForm(Sub()
                            JK_FrmProgress.LabMsg.Visible = True
                            JK_FrmProgress.LabMsg.Text = messageText
                        End Sub)
                    End If

                    If detailChanged Then
                        lastUiDetailMessage = detailText
                        RunOnProgressForm(Sub()
                            JK_FrmProgress.LabMsgDetail.Visible = True
                            JK_FrmProgress.LabMsgDetail.Text = detailText
                        End Sub)
                    End If

                    UpdateProgressDisplay(MaxPrgLenthToUse, CurrPrgCountToUse)
                    MarkProgressUiRefresh(progressPercent)
                End If
            Catch ex As Exception
            End Try
        Catch ex As Exception
        End Try
        Return False
    End Function

    ''' <summary>
    ''' ADO fetch-progress handler. It shows "n Of total Rows Fetched..." as detail text, for
    ''' example "500 Of 2000 Rows Fetched...", with the bar based on MaxProgress. It closes the
    ''' recordset when JK_ReSetProgressbar returns True, meaning the window is gone or flagged to
    ''' close. On Error Resume Next ignores any failure along the way.
    ''' </summary>
    Public Sub Rsd_FetchProgress(ByVal Progress As Integer, ByVal MaxProgress As Integer, ByRef adStatus As ADODB.EventStatusEnum, ByVal pRecordSet As ADODB.Recordset)
        On Error Resume Next
        If JK_ReSetProgressbar("", "", MaxProgress, Progress, Progress & " Of " & pRecordSet.RecordCount & " Rows Fetched...") Then pRecordSet.Close()
    End Sub
    ''' <summary>
    ''' Leaves the window alone on success. On any other status it shows the error description as
    ''' detail text, passing zeros so the stored counts are kept.
    ''' </summary>
    Public Sub Rsd_FetchComplete(ByVal pError As ErrObject, ByRef adStatus As ADODB.EventStatusEnum, ByVal pRecordSet As ADODB.Recordset)
        On Error Resume Next

        If adStatus = ADODB.EventStatusEnum.adStatusOK Then Exit Sub
        JK_ReSetProgressbar("", "", 0, 0, pError.Description)
    End Sub

    ''' <summary>
    ''' Runs the form's closing routine and requests cancellation of the form's BackgroundWorker1
    ''' and of this module's bgw when busy and cancellable. It then closes and disposes the form on
    ''' its own thread and clears JK_FrmProgress. The reference is captured first and cleared only
    ''' if it still points to that form, so a window shown meanwhile is kept. The caches are reset
    ''' on every path, including failure.
    ''' </summary>
    Public Sub JK_CloseProgressbar()
        Dim progressForm As JK_FrmProgressBar = JK_FrmProgress
        Try
            Control.CheckForIllegalCrossThreadCalls = False
            If progressForm Is Nothing Then
                ResetProgressUiCache()
                Exit Sub
            End If
            Try
                With progressForm
                    If .IsDisposed Then
                        ' Exit Try skips worker cancellation for an already disposed form, but the
                        ' close and reset below still run.
                        Exit Try
                    End If
                    .JK_FrmProgressBar_Closing()
                    If Not .BackgroundWorker1 Is Nothing _
                       AndAlso .BackgroundWorker1.IsBusy _
                       AndAlso .BackgroundWorker1.WorkerSupportsCancellation = True Then
                        .BackgroundWorker1.CancelAsync()
                    End If
                End With
            Catch ex As Exception
            End Try
            If Not bgw Is Nothing _
               AndAlso bgw.IsBusy _
               AndAlso bgw.WorkerSupportsCancellation = True Then
                bgw.CancelAsync()
            End If
            ' Off the form thread this only posts the close, so the window can stay open briefly
            ' after this method returns.
            CloseAndDisposeProgressForm(progressForm)
            If ReferenceEquals(JK_FrmProgress, progressForm) Then
                JK_FrmProgress = Nothing
            End If
            ResetProgressUiCache()
        Catch ex As Exception
            CloseAndDisposeProgressForm(progressForm)
            If ReferenceEquals(JK_FrmProgress, progressForm) Then
                JK_FrmProgress = Nothing
            End If
            ResetProgressUiCache()
        End Try
    End Sub
    ''' <summary>
    ''' Starts the background connectivity check unless one is already running; the image list is
    ''' read when the check completes.
    ''' </summary>
    Public Sub ShowPrgCustomImage()
        Try
            If Not bgwnet.IsBusy Then
                bgwnet.RunWorkerAsync()
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Tests internet access by requesting a well-known public page. Any exception, including a
    ''' timeout, yields False, which bgwnet_RunWorkerCompleted receives.
    ''' </summary>
    Private Sub bgwnet_DoWork(sender As System.Object, e As System.ComponentModel.DoWorkEventArgs) Handles bgwnet.DoWork
        Dim url As Uri = New Uri("http://www.google.com/")
        Dim req As WebRequest = WebRequest.Create(url)
        Try
            Dim resp As WebResponse = req.GetResponse()
            resp.Close()
            req = Nothing
            e.Result = True
        Catch ex As Exception
            e.Result = False
        End Try
    End Sub

    ''' <summary>
    ''' With a connection it goes to DownloadPrgCustomImage; without one it reads the local XML copy
    ''' into the display lists. On Error Resume Next covers a result that cannot be read as Boolean.
    ''' </summary>
    Private Sub bgwnet_RunWorkerCompleted(sender As System.Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgwnet.RunWorkerCompleted
        On Error Resume Next

        If CBool(e.Result) = True Then
            AllowDwnPrgImg = False
            DownloadPrgCustomImage()
        Else
            AllowDwnPrgImg = False
            DownloadFileCallBack()
        End If
    End Sub

    ''' <summary>
    ''' Makes sure the local Operation\PrgImage folder exists and prepares a WebClient with progress
    ''' and completion handlers; DownloadFileCallBack2 is its completion handler. The loop pumps
    ''' messages while the client reports busy.
    ''' </summary>
    Public Sub DownloadPrgCustomImage()
        Try
            Dim DestinationFilePath As String = My.Application.Info.DirectoryPath & "\Operation\PrgImage\CustomImage.xml"
            If Not IO.Directory.Exists(My.Application.Info.DirectoryPath & "\Operation\PrgImage\") Then IO.Directory.CreateDirectory(My.Application.Info.DirectoryPath & "\Operation\PrgImage\")
            Dim client As WebClient = New WebClient()
            Dim uri As Uri = New Uri(SourceFile)
            AddHandler client.DownloadProgressChanged, New DownloadProgressChangedEventHandler(AddressOf DownloadProgressCallback)
            AddHandler client.DownloadFileCompleted, New System.ComponentModel.AsyncCompletedEventHandler(AddressOf DownloadFileCallBack2)
            While client.IsBusy
                Application.DoEvents()
            End While
        Catch ex As Exception

        End Try
    End Sub

    Private Sub DownloadProgressCallback(ByVal sender As Object, ByVal e As DownloadProgressChangedEventArgs)
        On Error Resume Next

        Dim pro As Integer = e.ProgressPercentage
        Control.CheckForIllegalCrossThreadCalls = False
    End Sub

    ''' <summary>
    ''' Reads the local XML list and treats each element not named CustomImage as an image file
    ''' name. A HEAD request gets the server's size, and the file is downloaded when that size
    ''' differs from the local one. The name and the element's trimmed value are then appended at
    ''' the same index of the two display lists. A failure for one file leaves it out and moves on
    ''' to the next.
    ''' </summary>
    Private Sub DownloadFileCallBack2(sender As Object, e As System.ComponentModel.AsyncCompletedEventArgs)
        Dim xx As XDocument = Nothing
        ' Both lists are cleared before loading, so a missing or unreadable XML file leaves them
        ' empty.
        PrgDisplayFilejk.Clear()
        PrgDisplayTimejk.Clear()
        Try
            xx = XDocument.Load(My.Application.Info.DirectoryPath & "\Operation\PrgImage\CustomImage.xml")
        Catch ex As Exception
            Exit Sub
        End Try
        ' SourcePath is a module field, so the slash is added once and kept.
        If Not SourcePath.EndsWith("/") Then
            SourcePath &= "/"
        End If
        ' Descendants walks elements at every depth, not only the root's children.
        Dim name = xx.Descendants()
        Dim nodes = From updater In name Select updater
        For Each b As XElement In nodes
            If b.Name.ToString().Equals("CustomImage", StringComparison.OrdinalIgnoreCase) Then
            Else
                Dim fileName As String = b.Name.ToString().Trim()
                Dim downloadUrl As String = SourcePath & fileName
                Dim localPath As String = Path.Combine(My.Application.Info.DirectoryPath, "Operation\PrgImage", fileName)

                Try
                    Dim remoteSize As Long = 0
                    Dim req As HttpWebRequest = CType(HttpWebRequest.Create(downloadUrl), HttpWebRequest)
                    req.Method = "HEAD"
                    Using resp As HttpWebResponse = CType(req.GetResponse(), HttpWebResponse)
                        remoteSize = resp.ContentLength
                    End Using
                    ' A missing local file counts as size 0, so it is fetched whenever the server
                    ' reports a non-zero length. A server that sends no length gives -1, which
                    ' never equals a local size.
                    Dim localSize As Long = If(File.Exists(localPath), New FileInfo(localPath).Length, 0)
                    If remoteSize <> localSize Then
                        Using c As New WebClient()
                            ' DownloadFileAsync returns at once; the loop pumps messages until the
                            ' client finishes, so Using does not dispose it in the middle of the
                            ' download.
                            c.DownloadFileAsync(New Uri(downloadUrl), localPath)
                            While c.IsBusy
                                Application.DoEvents()
                            End While
                        End Using
                    End If
                    PrgDisplayFilejk.Add(fileName)
                    PrgDisplayTimejk.Add(b.Value.ToString.Trim)
                Catch wex As WebException
                    ' Not-found and other web errors both leave this entry out of the lists.
                    If wex.Response IsNot Nothing AndAlso CType(wex.Response, HttpWebResponse).StatusCode = HttpStatusCode.NotFound Then
                    Else
                    End If
                Catch ex As Exception
                End Try
            End If
        Next
    End Sub

    ''' <summary>
    ''' Offline variant. It loads the local XML list without contacting the server and fills the two
    ''' display lists with the name and untrimmed value of each element not named CustomImage. With
    ''' no readable file, the lists stay empty.
    ''' </summary>
    Private Sub DownloadFileCallBack()
        Dim xx As XDocument = Nothing
        Dim xxcust As XDocument = Nothing
        PrgDisplayFilejk.Clear()
        PrgDisplayTimejk.Clear()
        Try
            xx = XDocument.Load(My.Application.Info.DirectoryPath & "\Operation\PrgImage\CustomImage.xml")
        Catch ex As Exception
            If xx Is Nothing Then Exit Sub
        End Try
        Dim name = xx.Descendants()
        Dim nodes = From updater In name Select updater
        Dim nameip = nodes
        For Each b As XElement In nameip
            ' Lower-casing both sides makes the test case-insensitive, like the OrdinalIgnoreCase
            ' test in DownloadFileCallBack2.
            If b.Name.ToString().ToLower() = "CustomImage".ToLower() Then
            Else
                PrgDisplayFilejk.Add(b.Name.ToString())
                PrgDisplayTimejk.Add(b.Value.ToString())
            End If
        Next
    End Sub
End Module
