' Writes exceptions and informational messages to text logs in the application's startup folder,
' where marker files turn features on: ErrorLogA.txt or ErrorLogM.txt attaches the exception
' handlers, ErrorLogM.txt also shows a message box per entry, and errorlogT.txt enables a timing
' tracker. InitGlobalErrorHandler should run first; it applies the size rule once and then
' RefreshDiagnosticState reads the markers, caches them and adds or removes the handlers. Every
' exception source funnels into LogExceptionCore, which filters known noise, formats a JSON-like
' block and appends it through ErrorLogRotator under a shared lock. The tracker calls Ts, Tp and
' Te match entries by a key built from the thread id and caller frames, write timed lines, and can
' replay SendKeys text on a pool thread.
Imports System.Threading
Imports System.Text
Module GlobalErrorHandler
    ''' <summary>
    ''' Serializes every append to ErrorLog.txt and ELDETRO.txt in this process; both the exception
    ''' path and LogMessage take it.
    ''' </summary>
    Private ReadOnly logSyncRoot As New Object()
    Private ReadOnly errorLogAAvailabilitySyncRoot As New Object()

    ''' <summary>
    ''' Cache of whether ErrorLogA.txt existed; filled by RefreshDiagnosticState or lazily by
    ''' IsErrorLogAAvailable, and only re-read when RefreshDiagnosticState runs again.
    ''' </summary>
    Private errorLogAAvailabilityChecked As Boolean = False
    Private errorLogAAvailable As Boolean = False

    ''' <summary>
    ''' Per-thread re-entrancy flag: file or UI work inside the handler can raise its own
    ''' first-chance exceptions, which would otherwise re-enter LogExceptionCore on the same thread.
    ''' </summary>
    <ThreadStatic>
    Private handlingFirstChanceException As Boolean

    Private handlerStateSyncRoot As New Object()
    ''' <summary>
    ''' Keeps the three delegates from being added twice, which would make each event call the
    ''' handler twice and log the entry twice.
    ''' </summary>
    Private handlersAttached As Boolean = False
    ''' <summary>
    ''' Integer rather than Boolean so Interlocked.Exchange can flip it atomically; 0 means the size
    ''' rule has not run yet.
    ''' </summary>
    Private startupLogSizeRuleChecked As Integer = 0
    ''' <summary>
    ''' 1073741824 bytes is 1 GiB (2^30); ErrorLog.txt must exceed this before the startup rule
    ''' removes the marker files.
    ''' </summary>
    Private Const MaximumEnabledErrorLogBytes As Long = 1073741824L
    ''' <summary>
    ''' Serves both as the default pause before each replayed keystroke and as the upper cap on
    ''' repeat counts.
    ''' </summary>
    Private Const DefaultTrackerKeyboardDelayMs As Integer = 100

    ''' <summary>
    ''' Overwritten with the message of the latest exception that passes the suppression filter, on
    ''' whichever thread raised it, including the two messages that are later skipped for writing.
    ''' </summary>
    Public ErrorMessage As String = String.Empty

    Public Function BuildErrorMessageParam() As String
        ' CleanExternalParamText flattens line breaks and turns any embedded "|PMS|" or "|" into
        ' slashes, so the prefix appears exactly once; e.g. "a|b" & vbCrLf & "c" becomes "|PMS|a/b
        ' c".
        Return "|PMS|" & CleanExternalParamText(ErrorMessage)
    End Function

    Public Sub InitGlobalErrorHandler()
        ' Order matters: the size rule may delete marker files, and the refresh afterward must see
        ' the state after those deletions.
        ApplyStartupLogSizeRuleOnce()
        RefreshDiagnosticState()
    End Sub

    Private Sub ApplyStartupLogSizeRuleOnce()
        ' Exchange returns the previous value, so only the first caller ever sees 0; later or
        ' concurrent calls return at once.
        If Interlocked.Exchange(startupLogSizeRuleChecked, 1) <> 0 Then Return

        Try
            Dim logRoot As String = GetErrorLogRootPath()
            Dim errorLogPath As String = System.IO.Path.Combine(logRoot, "ErrorLog.txt")

            If Not System.IO.File.Exists(errorLogPath) Then Return
            ' A file of exactly 1073741824 bytes is left alone; one byte more deletes both
            ' markers, so the following refresh finds neither and the exception handlers stay
            ' detached.
            If New System.IO.FileInfo(errorLogPath).Length <= MaximumEnabledErrorLogBytes Then Return

            Dim errorLogInfoPath As String = System.IO.Path.Combine(logRoot, "ErrorLogM.txt")
            Dim errorLogDebugPath As String = System.IO.Path.Combine(logRoot, "ErrorLogA.txt")

            If System.IO.File.Exists(errorLogInfoPath) Then System.IO.File.Delete(errorLogInfoPath)
            If System.IO.File.Exists(errorLogDebugPath) Then System.IO.File.Delete(errorLogDebugPath)
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Can be called again at runtime to pick up markers created or deleted since; the file checks
    ''' happen outside the lock, and only the state changes run inside it.
    ''' </summary>
    Public Sub RefreshDiagnosticState()
        Dim logRoot As String = GetErrorLogRootPath()
        ' Either marker enables the handlers, but only ErrorLogA.txt feeds the errorLogAAvailable
        ' cache.
        Dim infoActive As Boolean = System.IO.File.Exists(System.IO.Path.Combine(logRoot, "ErrorLogA.txt"))
        Dim debugActive As Boolean = System.IO.File.Exists(System.IO.Path.Combine(logRoot, "ErrorLogM.txt"))

        ' Recomputed on every refresh; when the tracker file is absent trackerOn is False and Ts,
        ' Tp and Te return immediately.
        trackerFile = System.IO.Path.Combine(logRoot, "errorlogT.txt")
        trackerOn = System.IO.File.Exists(trackerFile)

        SyncLock handlerStateSyncRoot
            errorLogAAvailable = infoActive
            errorLogAAvailabilityChecked = True

            ' Handlers are attached only when going from no marker to some marker and removed only
            ' when both are gone; in all other cases the attachment is left unchanged.
            If (infoActive OrElse debugActive) AndAlso Not handlersAttached Then
                AddHandler AppDomain.CurrentDomain.FirstChanceException, AddressOf LogException
                AddHandler Application.ThreadException, AddressOf OnThreadException
                AddHandler AppDomain.CurrentDomain.UnhandledException, AddressOf OnUnhandledException
                handlersAttached = True
            ElseIf Not infoActive AndAlso Not debugActive AndAlso handlersAttached Then
                RemoveHandler AppDomain.CurrentDomain.FirstChanceException, AddressOf LogException
                RemoveHandler Application.ThreadException, AddressOf OnThreadException
                RemoveHandler AppDomain.CurrentDomain.UnhandledException, AddressOf OnUnhandledException
                handlersAttached = False
            End If
        End SyncLock
    End Sub

    ''' <summary>
    ''' Wraps the exception in FirstChanceExceptionEventArgs so all three sources share one routine;
    ''' False skips the known-noise filter because these exceptions were never caught.
    ''' </summary>
    Public Sub OnThreadException(sender As Object, e As System.Threading.ThreadExceptionEventArgs)
        LogExceptionCore(sender, New System.Runtime.ExceptionServices.FirstChanceExceptionEventArgs(e.Exception), False)
    End Sub

    Public Sub OnUnhandledException(sender As Object, e As UnhandledExceptionEventArgs)
        ' ExceptionObject can be a non-Exception thrown object; such objects are ignored and not
        ' logged.
        If TypeOf e.ExceptionObject Is Exception Then
            LogExceptionCore(sender, New System.Runtime.ExceptionServices.FirstChanceExceptionEventArgs(DirectCast(e.ExceptionObject, Exception)), False)
        End If
    End Sub

    ' Generic Error Handler for All Forms
    Public Sub LogException(sender As Object, e As System.Runtime.ExceptionServices.FirstChanceExceptionEventArgs)
        ' Passing True applies IsHandledExternalFirstChanceException, because first-chance events
        ' also fire for exceptions that code catches later.
        LogExceptionCore(sender, e, True)
    End Sub

    Private Sub LogExceptionCore(sender As Object, e As System.Runtime.ExceptionServices.FirstChanceExceptionEventArgs, suppressHandledExternalException As Boolean)
        If e Is Nothing OrElse e.Exception Is Nothing Then Return
        ' The noise filter runs before the re-entrancy check, so filtered exceptions never touch
        ' the flag or ErrorMessage.
        If suppressHandledExternalException AndAlso IsHandledExternalFirstChanceException(e.Exception) Then Return

        ' 🚀 Prevent multiple handlers logging the same error
        If handlingFirstChanceException Then Return
        ' Set before any work that could throw; the Finally block clears it so the thread can log
        ' its next exception.
        handlingFirstChanceException = True

        Try
            Dim errorLogRoot As String = GetErrorLogRootPath()
            Dim logFilePath As String = System.IO.Path.Combine(errorLogRoot, "ErrorLog.txt")
            Dim timestamp As String = DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss")

            ' 🔹 Extract Exception Details
            Dim exceptionText As String = e.Exception.Message
            ErrorMessage = exceptionText
            Dim source As String = If(e.Exception.Source, "Unknown Source")
            ' TargetSite can be Nothing, for example when the method information is not available,
            ' hence the fallback text.
            Dim methodSignature As String = If(e.Exception.TargetSite?.ToString(), "Unknown Method")

            ' 🚀 Extract Stack Trace Properly
            Dim traceText As String = ""
            Try
                ' Captures the stack of the thread running the handler, this module's own frames
                ' included, with file and line details when symbols are present; the exception's
                ' own StackTrace is used only if this text ends up empty.
                Dim trace As Object = New StackTrace(True) ' ✅ Ensures full stack trace is captured
                Dim frames As Object = CType(trace, StackTrace).GetFrames()

                If frames IsNot Nothing Then
                    For Each frame As StackFrame In frames
                        If frame IsNot Nothing Then
                            Dim method As Object = frame.GetMethod()
                            Dim methodName As Object = If(method?.Name, "UnknownMethod")
                            Dim typeName As Object = If(method?.DeclaringType?.FullName, "UnknownType")
                            ' Without symbol files GetFileName is empty, so the frame shows
                            ' "UnknownFile" with line and column 0.
                            Dim fileName As String = If(String.IsNullOrWhiteSpace(frame.GetFileName()), "UnknownFile", System.IO.Path.GetFileName(frame.GetFileName()))
                            Dim lineNumber As Object = frame.GetFileLineNumber()
                            Dim colNumber As Object = frame.GetFileColumnNumber()

                            ' Each frame becomes one line, e.g. "ELDETRO.Form1.Button1_Click (in
                            ' Form1.vb:42:9)".
                            traceText &= $"{typeName}.{methodName} (in {fileName}:{lineNumber}:{colNumber}){vbCrLf}"
                        End If
                    Next
                End If

                ' ✅ Fallback to Exception's StackTrace if empty
                If String.IsNullOrWhiteSpace(traceText) Then
                    traceText = If(e.Exception.StackTrace, "No Stack Trace Available")
                End If

            Catch ex As Exception
                ' A failure while walking frames replaces the trace with its own message instead
                ' of dropping the entry.
                traceText = "Stack trace extraction failed: " & ex.Message
            End Try

            ' ✅ Ensure at least the Exception’s original StackTrace is logged if everything else failed
            If String.IsNullOrWhiteSpace(traceText) Then
                ' Only reached when the stack walk produced whitespace and the inner fallback also
                ' left nothing usable.
                traceText = If(e.Exception.StackTrace, "No Stack Trace Available")
            End If

            ' 📝 Format Log Entry
            Dim logEntry As String =
            "{" & vbCrLf &
            """timestamp"":""" & timestamp & """," & vbCrLf &
            """message"":""" & exceptionText.Replace("""", "'") & """," & vbCrLf &
            """source"":""" & source & """," & vbCrLf &
            """target"":""" & methodSignature & """," & vbCrLf &
            """stackTrace"":""" & traceText.Replace("""", "'").Replace(vbCrLf, " \ " & vbCrLf) & """" & vbCrLf &
            "}" & vbCrLf

            ' 🚀 Ignore Specific Known Errors Before Logging
            If exceptionText <> "Unknown error." AndAlso exceptionText <> "Only TrueType fonts are supported. This is not a TrueType font." Then
                ' 🚀 Show MessageBox ONLY if ErrorLogM.txt exists
                Try
                    ' Entries whose message is "Unknown error." or the TrueType font message are
                    ' neither shown nor written.
                    Dim criticalErrorLog As String = System.IO.Path.Combine(errorLogRoot, "ErrorLogM.txt")
                    If System.IO.File.Exists(criticalErrorLog) Then
                        ' The message box is modal on the thread that raised the exception and
                        ' blocks it until the user closes it.
                        MessageBox.Show(logEntry, "Application Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End If
                Catch ex As Exception
                    ' 🔇 Silent fail - do not interrupt user experience
                End Try

                ' Write to file with lock
                Try
                    SyncLock logSyncRoot
                        ' Routed through ErrorLogRotator under the same lock LogMessage uses for
                        ' ErrorLog.txt, so JSON blocks from both paths do not interleave within
                        ' this process.
                        ErrorLogRotator.AppendAllText(logFilePath, logEntry)
                    End SyncLock
                Catch ex As Exception
                    ' 🔇 Silent fail - logging should not break the app
                End Try
            End If

        Finally
            ' Runs even when a write or message box fails, so the thread's re-entrancy flag never
            ' stays set.
            handlingFirstChanceException = False
        End Try
    End Sub

    Private Function IsHandledExternalFirstChanceException(exception As Exception) As Boolean
        ' Four known patterns are suppressed, each requiring the exception kind or message plus a
        ' marker in its text or stack; every other first-chance exception is logged.
        If ExceptionTreeHasHResult(exception, -2147221164) AndAlso
           (ExceptionTreeContains(exception, "PmsUserRightsNet4.SK_FrmMulticolSelectionJK") OrElse
            ExceptionTreeContains(exception, "ELDETRO.Sk_FrmCpanel")) Then
            Return True
        End If

        ' Failed loads of generated XmlSerializers assemblies raised from the serializer's own
        ' loading step.
        If TypeOf exception Is System.IO.FileLoadException AndAlso
           exception.Message.IndexOf(".XmlSerializers", StringComparison.OrdinalIgnoreCase) >= 0 AndAlso
           ExceptionStackContains(exception, "System.Xml.Serialization.TempAssembly.LoadGeneratedAssembly") Then
            Return True
        End If

        If TypeOf exception Is ArgumentException AndAlso
           String.Equals(exception.Message, "Object cannot be stored in an array of this type.", StringComparison.Ordinal) AndAlso
           ExceptionStackContains(exception, "PmsGuidSourceNet4.pms.GatherInformation") Then
            Return True
        End If

        If TypeOf exception Is FormatException AndAlso
           String.Equals(exception.Message, "String was not recognized as a valid DateTime.", StringComparison.Ordinal) AndAlso
           ExceptionStackContains(exception, "PmsGuidSourceNet4.pms.JK_LoadGuidInformation") Then
            Return True
        End If

        ' Anything that matches none of the patterns above goes on to be logged.
        Return False
    End Function

    Private Function ExceptionTreeHasHResult(exception As Exception, hresult As Integer) As Boolean
        Dim current As Exception = exception
        ' Walks the outer exception first and then each InnerException in turn until one carries
        ' the HResult.
        Do While current IsNot Nothing
            If current.HResult = hresult Then Return True
            current = current.InnerException
        Loop
        Return False
    End Function

    Private Function ExceptionTreeContains(exception As Exception, marker As String) As Boolean
        If exception Is Nothing Then Return False
        ' ToString includes the type, message, inner exceptions and stack, so the marker can match
        ' anywhere in that text.
        Return exception.ToString().IndexOf(marker, StringComparison.Ordinal) >= 0
    End Function

    Private Function ExceptionStackContains(exception As Exception, marker As String) As Boolean
        Dim text As String = exception.StackTrace
        ' When StackTrace is empty the full ToString text is searched instead, so a marker in the
        ' message can still match.
        If String.IsNullOrEmpty(text) Then text = exception.ToString()
        Return text.IndexOf(marker, StringComparison.Ordinal) >= 0
    End Function

    ''' <summary>
    ''' Always writes a plain line to OPERATION\ELDETRO.txt and a JSON block to ErrorLog.txt,
    ''' whether or not marker files exist; only the popup depends on ErrorLogM.txt.
    ''' </summary>
    Public Sub LogMessage(exceptionMessage As String, functionName As String, formName As String)
        Dim baseDirectory As String = GetErrorLogRootPath()
        Dim operationPath As String = System.IO.Path.Combine(baseDirectory, "OPERATION")
        Dim filePath As String = System.IO.Path.Combine(operationPath, "ELDETRO.txt")
        Dim errorLogFilePath As String = System.IO.Path.Combine(baseDirectory, "ErrorLog.txt")
        Dim criticalErrorLog As String = System.IO.Path.Combine(baseDirectory, "ErrorLogM.txt")

        ' Ensure directory exists
        If Not System.IO.Directory.Exists(operationPath) Then
            ' Creating the folder happens outside any Try, so a failure here propagates to the
            ' caller before anything is written.
            System.IO.Directory.CreateDirectory(operationPath)
        End If

        ' Get Date & Time
        Dim timestamp As String = DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss")

        ' Format log entry
        Dim plainTextLogEntry As String = $"{timestamp}: {formName} : {functionName} : {exceptionMessage}"

        ' ✅ Write to ELDETRO.txt first (No JSON) with Thread-Safety
        Try
            ' The lock only orders writers inside this process; FileShare.None below also keeps
            ' other handles off the file while the line is written.
            SyncLock logSyncRoot
                ' FileShare.None blocks other handles to ELDETRO.txt while the line is written.
                Using fileStream As New System.IO.FileStream(filePath, System.IO.FileMode.Append, System.IO.FileAccess.Write, System.IO.FileShare.None)
                    Using writer As New System.IO.StreamWriter(fileStream)
                        writer.WriteLine(plainTextLogEntry)
                    End Using
                End Using
            End SyncLock
        Catch ex As Exception
            ' 🔴 If ELDETRO.txt fails, log error directly to prevent loss
            System.IO.File.AppendAllText(filePath, $"[ERROR WHILE LOGGING ELDETRO] {DateTime.Now}: {ex.Message}: {functionName}: {formName}: {exceptionMessage}" & Environment.NewLine)
        End Try

        ' ✅ Format JSON log entry for ErrorLog.txt
        Dim jsonLogEntry As String =
        "{" & vbCrLf &
        "  ""level"": ""INFO""," & vbCrLf &
        $"  ""timestamp"": ""{timestamp}""," & vbCrLf &
        $"  ""form"": ""{formName}""," & vbCrLf &
        $"  ""function"": ""{functionName}""," & vbCrLf &
        $"  ""message"": ""{exceptionMessage.Replace("""", "'")}""" & vbCrLf &
        "}" & vbCrLf

        ' ✅ Write to ErrorLog.txt with Thread-Safety
        Try
            SyncLock logSyncRoot
                ' Same lock and same rotator path as LogExceptionCore, so INFO blocks and
                ' exception blocks land whole in one file.
                ErrorLogRotator.AppendAllText(errorLogFilePath, jsonLogEntry)
            End SyncLock
        Catch ex As Exception
            ' ❌ NO MessageBox for ErrorLog issues (to avoid annoying the user)
        End Try

        ' ✅ Show MessageBox ONLY if "ErrorLogM.txt" exists
        If System.IO.File.Exists(criticalErrorLog) Then
            Try
                ' Shows the plain single-line entry, not the JSON form.
                MessageBox.Show($"{plainTextLogEntry}", "Log Info", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Catch ex As Exception
                ' ❌ Silent failure (to avoid disrupting workflow)
            End Try
        End If
    End Sub

    ' Keyboard Event Tracker

    Private Class TrackItem
        ''' <summary>
        ''' One item records a span opened by Ts and stays in activeItems until Te closes it for the
        ''' same key.
        ''' </summary>
        Public Text As String
        Public StartTime As DateTime
        Public Watch As Stopwatch
        Public ThreadId As Integer
    End Class

    Private ReadOnly trackerSyncRoot As New Object()
    ''' <summary>
    ''' Case-insensitive keys; a second Ts with the same key replaces the open item, and the earlier
    ''' start is lost.
    ''' </summary>
    Private ReadOnly activeItems As New Dictionary(Of String, TrackItem)(StringComparer.OrdinalIgnoreCase)
    Private ReadOnly trackerRandomSyncRoot As New Object()
    ''' <summary>
    ''' Random is not safe for concurrent use, so every draw goes through trackerRandomSyncRoot.
    ''' </summary>
    Private ReadOnly trackerRandom As New Random()

    Private trackerOn As Boolean = False
    Private trackerFile As String = Nothing

    Public Sub Ts(Optional text As String = "", Optional keyboardEvents As Object = Nothing)
        If Not trackerOn Then Return

        If String.IsNullOrEmpty(text) Then text = "START"

        ' The key comes from the thread id and the caller's frames, so Tp and Te match only when
        ' called from the same method chain on the same thread; e.g. Ts and Te both in Form1_Load
        ' on thread 1 share "1|ELDETRO.Form1.Form1_Load|...".
        Dim key As String = BuildCurrentKey()
        Dim startTime As DateTime = DateTime.Now

        Dim item As New TrackItem()
        item.Text = If(text, "")
        item.StartTime = startTime
        item.Watch = Stopwatch.StartNew()
        item.ThreadId = Thread.CurrentThread.ManagedThreadId

        SyncLock trackerSyncRoot
            activeItems(key) = item
        End SyncLock

        ' The line is written outside the dictionary lock; WriteTrackerLine takes the lock again
        ' just for the append.
        WriteTrackerLine("START", key, item, text)
        RunTrackerKeyboardEvents(keyboardEvents)
    End Sub

    Public Sub Tp(Optional text As String = "", Optional keyboardEvents As Object = Nothing)
        If Not trackerOn Then Return

        Dim key As String = BuildCurrentKey()
        Dim item As TrackItem = Nothing

        SyncLock trackerSyncRoot
            ' With no open item for this key no line is written, but the keyboard events still
            ' run.
            If Not activeItems.TryGetValue(key, item) Then
                RunTrackerKeyboardEvents(keyboardEvents)
                Return
            End If
        End SyncLock

        WriteTrackerLine("POINT", key, item, text)
        RunTrackerKeyboardEvents(keyboardEvents)
    End Sub

    Public Sub Te(Optional text As String = "", Optional keyboardEvents As Object = Nothing)
        If Not trackerOn Then Return

        If String.IsNullOrEmpty(text) Then text = "END"

        Dim key As String = BuildCurrentKey()
        Dim item As TrackItem = Nothing

        SyncLock trackerSyncRoot
            If Not activeItems.TryGetValue(key, item) Then
                RunTrackerKeyboardEvents(keyboardEvents)
                Return
            End If
            ' Removing the entry lets the same call site open a fresh span with Ts later.
            activeItems.Remove(key)
        End SyncLock

        ' The watch is stopped before formatting so the logged ElapsedMs reflects the moment Te
        ' was called.
        item.Watch.Stop()
        WriteTrackerLine("END", key, item, text)
        RunTrackerKeyboardEvents(keyboardEvents)
    End Sub

    Private Sub RunTrackerKeyboardEvents(keyboardEvents As Object)
        If keyboardEvents Is Nothing Then Return

        Try
            Dim events As New List(Of String)()

            ' String is checked before IEnumerable because a string is itself enumerable and would
            ' otherwise be split into single characters.
            If TypeOf keyboardEvents Is String Then
                events.Add(CStr(keyboardEvents))
            ElseIf TypeOf keyboardEvents Is IEnumerable Then
                For Each rawItem As Object In CType(keyboardEvents, IEnumerable)
                    If rawItem IsNot Nothing Then events.Add(rawItem.ToString())
                Next
            Else
                events.Add(keyboardEvents.ToString())
            End If

            If events.Count = 0 Then Return

            ' Queued to the thread pool so the caller never waits for the sleeps or SendWait; all
            ' events from one call run in order on one worker.
            ThreadPool.QueueUserWorkItem(AddressOf RunTrackerKeyboardEventsWorker, events)
        Catch
        End Try
    End Sub

    Private Sub RunTrackerKeyboardEventsWorker(state As Object)
        Try
            Dim events As List(Of String) = TryCast(state, List(Of String))

            If events Is Nothing Then Return

            For Each eventText As String In events
                RunTrackerKeyboardEvent(eventText)
            Next
        Catch
        End Try
    End Sub

    Private Sub RunTrackerKeyboardEvent(keyboardEventText As String)
        If String.IsNullOrWhiteSpace(keyboardEventText) Then Return

        Try
            Dim text As String = keyboardEventText.Trim()
            Dim delayMs As Integer = DefaultTrackerKeyboardDelayMs

            ' Accepted form is "keys:delay"; e.g. "{ENTER}*3:250" gives a 250 ms delay and leaves
            ' "{ENTER}*3", while a non-numeric or negative suffix keeps the whole text and the 100
            ' ms default.
            Dim lastColon As Integer = text.LastIndexOf(":"c)

            If lastColon > 0 AndAlso lastColon < text.Length - 1 Then
                Dim delayText As String = text.Substring(lastColon + 1).Trim()
                Dim parsedDelay As Integer = 0

                If Integer.TryParse(delayText, parsedDelay) AndAlso parsedDelay >= 0 Then
                    text = text.Substring(0, lastColon).Trim()
                    delayMs = parsedDelay
                End If
            End If

            If text.Length = 0 Then Return

            ' ByRef: the repeat suffix is stripped from text when it parses, hence the second
            ' length check.
            Dim repeatCount As Integer = ExtractKeyboardRepeatCount(text)
            If text.Length = 0 Then Return

            If repeatCount < 1 Then repeatCount = 1

            For i As Integer = 1 To repeatCount
                ' The delay comes before every send, including the first, so "a*3:50" waits 50 ms
                ' before each of three presses.
                If delayMs > 0 Then Thread.Sleep(delayMs)
                SendKeys.SendWait(text)
            Next
        Catch
        End Try
    End Sub

    Private Function ExtractKeyboardRepeatCount(ByRef sendText As String) As Integer
        Try
            Dim lastStar As Integer = sendText.LastIndexOf("*"c)
            ' A star at position 0 or as the last character does not count as a modifier, and the
            ' text is sent unchanged once.
            If lastStar <= 0 OrElse lastStar >= sendText.Length - 1 Then Return 1

            Dim modifier As String = sendText.Substring(lastStar + 1).Trim()
            Dim text As String = sendText.Substring(0, lastStar).Trim()
            Dim repeatCount As Integer = 0

            ' Numeric counts are clamped to 1 through 100; e.g. "a*500" repeats 100 times and
            ' "a*0" once.
            If Integer.TryParse(modifier, repeatCount) Then
                sendText = text
                If repeatCount < 1 Then Return 1
                If repeatCount > DefaultTrackerKeyboardDelayMs Then Return DefaultTrackerKeyboardDelayMs
                Return repeatCount
            End If

            ' Range form R(min,max) picks a random count inclusive of max; e.g. "{TAB}*R(2,5)"
            ' gives 2 to 5, and R(0,200) becomes 1 to 100.
            If modifier.StartsWith("R(", StringComparison.OrdinalIgnoreCase) AndAlso modifier.EndsWith(")") Then
                Dim rangeText As String = modifier.Substring(2, modifier.Length - 3)
                Dim rangeParts() As String = rangeText.Split(","c)

                If rangeParts.Length = 2 Then
                    Dim minCount As Integer = 0
                    Dim maxCount As Integer = 0

                    If Integer.TryParse(rangeParts(0).Trim(), minCount) AndAlso
                       Integer.TryParse(rangeParts(1).Trim(), maxCount) Then
                        If minCount < 1 Then minCount = 1
                        If maxCount < minCount Then maxCount = minCount
                        If maxCount > DefaultTrackerKeyboardDelayMs Then maxCount = DefaultTrackerKeyboardDelayMs

                        sendText = text

                        SyncLock trackerRandomSyncRoot
                            Return trackerRandom.Next(minCount, maxCount + 1)
                        End SyncLock
                    End If
                End If
            End If
        Catch
        End Try

        ' Unparsed modifiers leave sendText untouched, so the star and its suffix are sent as
        ' literal keys.
        Return 1
    End Function

    Private Function BuildCurrentKey() As String
        Dim key As String

        Try
            ' Skipping two frames drops BuildCurrentKey and the Ts, Tp or Te call; False skips
            ' file information to keep this cheap.
            Dim st As New StackTrace(2, False)
            Dim frames As Object = st.GetFrames()
            Dim sb As New StringBuilder()
            sb.Append(Thread.CurrentThread.ManagedThreadId.ToString())

            Dim validFrames As Integer = 0

            If frames IsNot Nothing Then
                For i As Integer = 0 To CInt(frames.Length - 1)
                    Dim method As Object = frames(i).GetMethod()

                    If method IsNot Nothing Then
                        Dim typeName As String = ""
                        If method.DeclaringType IsNot Nothing Then typeName = CStr(method.DeclaringType.FullName)
                        ' Framework and module frames are skipped so the key reflects the
                        ' application's own call chain.
                        If IsSystemTrackerFrame(typeName) Then Continue For

                        sb.Append("|").Append(typeName).Append(".").Append(method.Name)
                        validFrames += 1
                        ' At most four application frames go into the key, which keeps it short
                        ' but can let different deeper chains share a key.
                        If validFrames >= 4 Then Exit For
                    End If
                Next
            End If

            ' A stack of nothing but skipped frames still yields a distinct per-thread key such as
            ' "5|unknown".
            If validFrames = 0 Then sb.Append("|unknown")

            key = sb.ToString()
        Catch
            ' Any failure in the stack walk falls back to the same thread-only key form.
            key = Thread.CurrentThread.ManagedThreadId.ToString() & "|unknown"
        End Try

        Return key
    End Function

    Private Function IsSystemTrackerFrame(typeName As String) As Boolean
        If String.IsNullOrEmpty(typeName) Then Return True
        ' This module's own name is filtered so the tracker entry points never appear in a key.
        If typeName = "ELDETRO.GlobalErrorHandler" Then Return True
        If typeName.StartsWith("System.", StringComparison.Ordinal) Then Return True
        If typeName.StartsWith("Microsoft.", StringComparison.Ordinal) Then Return True
        If typeName.StartsWith("MS.", StringComparison.Ordinal) Then Return True
        If typeName.StartsWith("My.", StringComparison.Ordinal) Then Return True
        Return False
    End Function

    Private Sub WriteTrackerLine(eventName As String, key As String, item As TrackItem, text As String)
        Try
            If String.IsNullOrEmpty(trackerFile) Then Return

            Dim now As DateTime = DateTime.Now
            ' On START the watch has only just started, so the elapsed column is left blank rather
            ' than printed.
            Dim elapsed As Long = CLng(item.Watch.Elapsed.TotalMilliseconds)

            Dim sb As New System.Text.StringBuilder()
            Dim elapsedText As String = ""
            If eventName <> "START" Then elapsedText = "ElapsedMs=" & elapsed.ToString()

            ' Fixed-width columns keep the pipe-separated fields aligned when reading the log.
            sb.Append(now.ToString("HH:mm:ss.fff").PadRight(12))
            sb.Append(" | ").Append(elapsedText.PadRight(16))
            sb.Append(" | ").Append(eventName.PadRight(5))
            sb.Append(" | Text=").Append(CleanTrackerText(text).PadRight(45))
            sb.Append(" | Start=").Append(item.StartTime.ToString("HH:mm:ss.fff"))
            sb.Append(" | Current=").Append(now.ToString("HH:mm:ss.fff"))
            ' Pipes inside the key become slashes so they cannot be confused with column
            ' separators; "7|A.B|C.D" prints as "7/A.B/C.D".
            sb.Append(" | Key=").Append(CleanTrackerText(key))

            SyncLock trackerSyncRoot
                ' Reuses trackerSyncRoot so appends from different threads do not interleave
                ' within this process.
                System.IO.File.AppendAllText(trackerFile, sb.ToString() & Environment.NewLine)
            End SyncLock
        Catch
        End Try
    End Sub

    Private Function CleanTrackerText(text As String) As String
        If text Is Nothing Then Return ""
        Return text.Replace(vbCr, " ").Replace(vbLf, " ").Replace("|", "/")
    End Function

    Private Function CleanExternalParamText(text As String) As String
        If text Is Nothing Then Return ""

        Return text.Replace(vbCr, " ").Replace(vbLf, " ").Replace("|PMS|", "/PMS/").Replace("|", "/")
    End Function

    ' 🚀 Function to Check ErrorLogA.txt Availability
    Public Function IsErrorLogAAvailable() As Boolean
        ' Fast path without the lock; the lock below makes sure only one caller does the first
        ' file check.
        If errorLogAAvailabilityChecked Then
            Return errorLogAAvailable
        End If

        SyncLock errorLogAAvailabilitySyncRoot
            If Not errorLogAAvailabilityChecked Then
                errorLogAAvailable = System.IO.File.Exists(System.IO.Path.Combine(GetErrorLogRootPath(), "ErrorLogA.txt"))
                errorLogAAvailabilityChecked = True
            End If
        End SyncLock

        Return errorLogAAvailable
    End Function

    Private Function GetErrorLogRootPath() As String
        Try
            ' Every marker and log file lives under the startup folder.
            Return Application.StartupPath
        Catch
            Return Application.StartupPath
        End Try
    End Function

End Module
