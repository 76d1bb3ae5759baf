' Routes the program's report memory (remembered selections, date ranges, confirmed actions and a
' red/yellow/green mode) to an engine class loaded at run time from a separate assembly and called
' only through reflection. The module is the entry point: each call fetches the single bridge
' lazily through GetEngine and usually swallows exceptions, returning a neutral result when the
' engine is absent. The current mode is mirrored in a small text file under the local application
' data folder, and GetMode reconciles the engine with that file before answering. The date dialog
' helpers run in the order PrepareDateDialog, OpenDateDialog, then RememberDateDialog or
' BeginDateDialogAutoReplay, passing state through properties on the dialog. PmsMemoryLegacyBridge
' turns each typed call into a reflective invocation with a freshly built scope object.
Option Explicit On
Option Infer On

Imports System.Diagnostics
Imports System.IO
Imports System.Reflection

Public Module PmsMemoryIntegration
    Private Const SharedModeFileName As String = "assistance-mode.txt"
    ''' <summary>
    ''' Cached bridge; it stays Nothing when loading failed, and _engineAttempted makes that outcome
    ''' final for the process, so the assembly is probed at most once.
    ''' </summary>
    Private _engine As PmsMemoryLegacyBridge
    Private _engineAttempted As Boolean
    Private ReadOnly IntegrationLock As New Object

    Public Function IsPilotEnabled() As Boolean
        Try
            ' Both conditions must hold; any exception during either check reads as disabled
            ' rather than propagating.
            Return GlobalErrorHandler.IsErrorLogAAvailable() AndAlso
                   GetEngine() IsNot Nothing
        Catch
            Return False
        End Try
    End Function

    ''' <summary>
    ''' The shared file wins over the engine. For example, if the file says "green" and the engine
    ''' reports yellow, the engine is switched to GreenAuto and GreenAuto is returned. If the file
    ''' is missing or holds an unknown word, the engine's mode is written out so the file exists
    ''' afterward. With no engine, or on any error, YellowAssist is returned.
    ''' </summary>
    Public Function GetMode() As PmsMemoryMode
        Try
            Dim engine = GetEngine()
            If engine Is Nothing Then Return PmsMemoryMode.YellowAssist
            Dim sharedMode As PmsMemoryMode
            Dim currentMode = engine.GetMode()
            If TryReadSharedMode(sharedMode) Then
                If sharedMode <> currentMode Then engine.SetMode(sharedMode)
                Return sharedMode
            End If
            WriteSharedMode(currentMode)
            Return currentMode
        Catch
            Return PmsMemoryMode.YellowAssist
        End Try
    End Function

    ''' <summary>
    ''' The engine is updated first and the file second, so with no engine nothing is written and
    ''' the file keeps its old value.
    ''' </summary>
    Public Sub SetMode(mode As PmsMemoryMode)
        Try
            Dim engine = GetEngine()
            If engine Is Nothing Then Return
            engine.SetMode(mode)
            WriteSharedMode(mode)
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Writes only when ErrorLogM.txt already exists in the startup folder, so that file's presence
    ''' switches diagnostics on.
    ''' </summary>
    Friend Sub LogMemoryDiagnostic(eventName As String, message As String)
        Try
            Dim errorLogPath = Path.Combine(Application.StartupPath, "ErrorLogM.txt")
            If Not File.Exists(errorLogPath) Then Return
            ' Line breaks become spaces so each entry stays on one log line; a Nothing message is
            ' logged as empty.
            Dim safeMessage = (If(message, String.Empty)).Replace(vbCr, " ").Replace(vbLf, " ")
            ' A 2000-character message is cut to its first 1800 characters plus "...".
            If safeMessage.Length > 1800 Then safeMessage = safeMessage.Substring(0, 1800) & "..."
            GlobalErrorHandler.LogMessage("PMS Memory | " & safeMessage,
                                          If(String.IsNullOrWhiteSpace(eventName), "Memory", eventName.Trim()),
                                          "PmsMemoryIntegration.vb")
        Catch
        End Try
    End Sub

    Public ReadOnly Property MemoryFilePath As String
        Get
            Try
                Dim engine = GetEngine()
                Return If(engine Is Nothing, String.Empty, engine.FilePath)
            Catch
                Return String.Empty
            End Try
        End Get
    End Property

    ''' <summary>
    ''' Recording is not gated by mode, so selections are still stored in RedObserve; only the
    ''' restore side checks the mode.
    ''' </summary>
    Public Sub RememberSelection(memoryId As String, openingPath As String, fieldId As String, value As String)
        Try
            Dim engine = GetEngine()
            If engine Is Nothing Then Return
            engine.RememberSelection(memoryId, openingPath, fieldId, value)
        Catch
        End Try
    End Sub

    Public Sub RecordOpen(memoryId As String, openingPath As String)
        Try
            Dim engine = GetEngine()
            If engine Is Nothing Then Return
            engine.RecordOpen(memoryId, openingPath)
        Catch
        End Try
    End Sub

    Public Function TryRestoreSelection(memoryId As String, openingPath As String,
                                        fieldId As String, ByRef value As String) As Boolean
        ' Cleared before the Try so every False path leaves the caller with an empty string.
        value = String.Empty
        Try
            Dim engine = GetEngine()
            ' RedObserve blocks restoring even though recording continues; calling GetMode here
            ' also resyncs the shared mode file.
            If engine Is Nothing OrElse GetMode() = PmsMemoryMode.RedObserve Then Return False
            Return engine.TryRestoreSelection(memoryId, openingPath, fieldId, value)
        Catch
            Return False
        End Try
    End Function

    Public Sub RememberDateRange(memoryId As String, openingPath As String,
                                 fromDate As Date, toDate As Date)
        Try
            Dim engine = GetEngine()
            If engine Is Nothing Then Return
            engine.RememberDateRange(memoryId, openingPath, fromDate, toDate)
        Catch
        End Try
    End Sub

    Public Function TryRestoreDateRange(memoryId As String, openingPath As String,
                                        ByRef fromDate As Date, ByRef toDate As Date,
                                        ByRef explanation As String) As Boolean
        ' Outputs are reset to Date.MinValue and empty so callers see defined values when nothing
        ' is restored.
        fromDate = Date.MinValue
        toDate = Date.MinValue
        explanation = String.Empty
        Try
            Dim engine = GetEngine()
            If engine Is Nothing OrElse GetMode() = PmsMemoryMode.RedObserve Then Return False
            Return engine.TryRestoreDateRange(memoryId, openingPath, fromDate, toDate, explanation)
        Catch
            Return False
        End Try
    End Function

    Public Sub RememberAction(memoryId As String, openingPath As String, actionId As String)
        Try
            Dim engine = GetEngine()
            If engine Is Nothing Then Return
            engine.RememberAction(memoryId, openingPath, actionId)
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Only GreenAuto allows an action to count as remembered; in YellowAssist values are restored
    ''' but actions are not replayed.
    ''' </summary>
    Public Function IsGreenActionRemembered(memoryId As String, openingPath As String, actionId As String) As Boolean
        Try
            Dim engine = GetEngine()
            Return engine IsNot Nothing AndAlso
                   GetMode() = PmsMemoryMode.GreenAuto AndAlso
                   engine.HasRememberedAction(memoryId, openingPath, actionId)
        Catch
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Returns Nothing when the owner or action is missing or the action is not remembered in green
    ''' mode; otherwise the controller is already started when returned and the caller keeps the
    ''' reference.
    ''' </summary>
    Friend Function CreateGreenAutoReplay(owner As Form, memoryId As String, openingPath As String,
                                          actionId As String, actionName As String,
                                          replayAction As Action) As PmsMemoryAutoReplayController
        Try
            If owner Is Nothing OrElse replayAction Is Nothing Then Return Nothing
            If Not IsGreenActionRemembered(memoryId, openingPath, actionId) Then Return Nothing
            Dim controller As New PmsMemoryAutoReplayController(owner, actionName, replayAction)
            controller.Start()
            Return controller
        Catch
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' A blank memory id falls back to "report.date-range", and a blank opening path is taken from
    ''' the call stack. Memory is enabled only when the path looks like a report path or a report
    ''' form is on the stack.
    ''' </summary>
    Public Sub PrepareDateDialog(dialog As SK_FrmDateDialog,
                                 Optional memoryId As String = "report.date-range",
                                 Optional openingPath As String = "")
        If dialog Is Nothing Then Return
        If String.IsNullOrWhiteSpace(memoryId) Then memoryId = "report.date-range"
        If String.IsNullOrWhiteSpace(openingPath) Then openingPath = ResolveOpeningPath()
        dialog.PmsMemoryEnabled = IsReportOpeningPath(openingPath) OrElse IsReportCallStack()
        dialog.PmsMemoryId = memoryId.Trim()
        dialog.PmsMemoryOpeningPath = openingPath.Trim()
        ' Clearing the explanation keeps BeginDateDialogAutoReplay inactive until OpenDateDialog
        ' has actually restored a range.
        dialog.PmsMemoryAppliedExplanation = String.Empty
    End Sub

    Friend Sub OpenDateDialog(dialog As SK_FrmDateDialog)
        ' Dialogs that PrepareDateDialog left disabled are ignored entirely.
        If dialog Is Nothing OrElse Not dialog.PmsMemoryEnabled Then Return
        Try
            If String.IsNullOrWhiteSpace(dialog.PmsMemoryId) OrElse String.IsNullOrWhiteSpace(dialog.PmsMemoryOpeningPath) Then
                PrepareDateDialog(dialog)
            End If

            Dim engine = GetEngine()
            If engine Is Nothing Then Return
            ' The open is recorded before the mode check, so opens still count in RedObserve.
            engine.RecordOpen(dialog.PmsMemoryId, dialog.PmsMemoryOpeningPath)
            ' These two flags are the preconditions RememberDateDialog checks, limiting it to one
            ' save per opened session.
            dialog.PmsMemorySessionOpen = True
            dialog.PmsMemoryRemembered = False

            Dim mode = GetMode()
            If mode = PmsMemoryMode.RedObserve Then Return

            Dim fromDate As Date
            Dim toDate As Date
            Dim explanation As String = String.Empty
            If Not engine.TryRestoreDateRange(dialog.PmsMemoryId, dialog.PmsMemoryOpeningPath, fromDate, toDate, explanation) Then Return

            ' Each restored date is clamped into its picker's range, because assigning a
            ' DateTimePicker value outside MinDate and MaxDate throws.
            fromDate = ClampDate(fromDate, dialog.DateTimePicker1.MinDate, dialog.DateTimePicker1.MaxDate)
            toDate = ClampDate(toDate, dialog.DateTimePicker2.MinDate, dialog.DateTimePicker2.MaxDate)
            ' If clamping leaves the range reversed, the end is pulled up to the start; for
            ' example 10/04 to 05/04 becomes 10/04 to 10/04.
            If toDate < fromDate Then toDate = fromDate

            dialog.DateTimePicker1.Value = fromDate
            dialog.DateTimePicker2.Value = toDate
            ' The masked boxes get dd/MM/yyyy text, which RememberDateDialog later reads back with
            ' IsDate and CDate.
            dialog.MaskedTextBox1.Text = Format(fromDate, "dd/MM/yyyy")
            dialog.MaskedTextBox2.Text = Format(toDate, "dd/MM/yyyy")
            ' A non-empty explanation is the signal BeginDateDialogAutoReplay waits for.
            dialog.PmsMemoryAppliedExplanation = "Memory restored " & explanation
        Catch
        End Try
    End Sub

    Friend Sub RememberDateDialog(dialog As SK_FrmDateDialog)
        ' Saves only for an enabled dialog whose session was opened and not yet saved.
        If dialog Is Nothing OrElse Not dialog.PmsMemoryEnabled OrElse Not dialog.PmsMemorySessionOpen OrElse dialog.PmsMemoryRemembered Then Return
        If dialog.JK_Close Then Return
        If Convert.ToString(dialog.AccessibleDescription) = "1" Then Return
        Try
            ' Both boxes must parse as dates; times are dropped and a reversed range is discarded
            ' without saving.
            If Not IsDate(dialog.MaskedTextBox1.Text) OrElse Not IsDate(dialog.MaskedTextBox2.Text) Then Return
            Dim fromDate = CDate(dialog.MaskedTextBox1.Text).Date
            Dim toDate = CDate(dialog.MaskedTextBox2.Text).Date
            If toDate < fromDate Then Return
            Dim engine = GetEngine()
            If engine Is Nothing Then Return
            engine.RememberDateRange(dialog.PmsMemoryId, dialog.PmsMemoryOpeningPath, fromDate, toDate)
            ' The action id matches the one BeginDateDialogAutoReplay looks up, so one
            ' confirmation in green mode makes later openings of the same scope replay.
            engine.RememberAction(dialog.PmsMemoryId, dialog.PmsMemoryOpeningPath, "date-confirm-enter")
            dialog.PmsMemoryRemembered = True
        Catch
        End Try
    End Sub

    Friend Sub BeginDateDialogAutoReplay(dialog As SK_FrmDateDialog)
        ' Starts at most one replay per dialog, and only after OpenDateDialog restored dates in
        ' this opening; the assigned result stays Nothing outside green mode.
        If dialog Is Nothing OrElse Not dialog.PmsMemoryEnabled OrElse dialog.PmsMemoryAutoReplay IsNot Nothing Then Return
        If String.IsNullOrWhiteSpace(dialog.PmsMemoryAppliedExplanation) Then Return

        dialog.PmsMemoryAutoReplay = CreateGreenAutoReplay(
            dialog,
            dialog.PmsMemoryId,
            dialog.PmsMemoryOpeningPath,
            "date-confirm-enter",
            "continue",
            AddressOf dialog.PmsMemoryTryAutoComplete)
    End Sub

    ''' <summary>
    ''' Walks outward from the caller (frame 1 skips this method itself) and returns the first frame
    ''' not filtered by ShouldSkipFrame as "TypeFullName.MethodName". For example, a click handler
    ''' Button1_Click on Ns.Form11New gives "Ns.Form11New.Button1_Click". The method is held as
    ''' Object, so DeclaringType and Name are resolved late-bound.
    ''' </summary>
    Public Function ResolveOpeningPath() As String
        Try
            Dim trace As New StackTrace(1, False)
            For Each frame As StackFrame In trace.GetFrames()
                Dim method As Object = frame.GetMethod()
                If method Is Nothing OrElse method.DeclaringType Is Nothing Then Continue For
                Dim typeName As String = method.DeclaringType.FullName
                Dim methodName As String = method.Name
                If ShouldSkipFrame(typeName, methodName) Then Continue For
                Return typeName & "." & methodName
            Next
        Catch
        End Try
        ' Fallback when no frame qualifies or the walk fails; it matches none of the prefixes in
        ' IsReportOpeningPath.
        Return "PMS.Reports.UnknownOpeningPath"
    End Function

    Public Function IsReportOpeningPath(openingPath As String) As Boolean
        If String.IsNullOrWhiteSpace(openingPath) Then Return False
        Dim value = openingPath.Trim()
        ' Case-insensitive: "Form11New." may appear anywhere, while the other three markers must
        ' start the trimmed path.
        Return value.IndexOf("Form11New.", StringComparison.OrdinalIgnoreCase) >= 0 OrElse
               value.StartsWith("pmsdisplayNew|", StringComparison.OrdinalIgnoreCase) OrElse
               value.StartsWith("Reports/", StringComparison.OrdinalIgnoreCase) OrElse
               value.StartsWith("Report/", StringComparison.OrdinalIgnoreCase)
    End Function

    ''' <summary>
    ''' True when any frame on the stack belongs to one of the listed report classes, however deep
    ''' the call.
    ''' </summary>
    Public Function IsReportCallStack() As Boolean
        Try
            Dim trace As New StackTrace(1, False)
            For Each frame As StackFrame In trace.GetFrames()
                Dim method As Object = frame.GetMethod()
                If method IsNot Nothing AndAlso
                   method.DeclaringType IsNot Nothing AndAlso
                   IsReportSurfaceType(method.DeclaringType.FullName) Then
                    Return True
                End If
            Next
        Catch
        End Try
        Return False
    End Function

    Private Function IsReportSurfaceType(typeName As String) As Boolean
        If String.IsNullOrWhiteSpace(typeName) Then Return False
        Dim separatorIndex = typeName.LastIndexOf("."c)
        ' Only the short class name is compared, so the namespace does not matter.
        Dim className = If(separatorIndex >= 0, typeName.Substring(separatorIndex + 1), typeName)
        Select Case className.ToUpperInvariant()
            Case "FORM11", "FORM11NEW", "FORM111", "FORM111NEW", "EXTRA1", "EXTRA1NEW", "PMSDISPLAYMFGNEW", "PMSDISPLAYRNEW"
                Return True
        End Select
        Return False
    End Function

    ''' <summary>
    ''' Filters out framework frames, this memory layer, the date dialog and the listed helper types
    ''' and methods. What remains is the screen that started the dialog rather than the code that
    ''' opens it.
    ''' </summary>
    Private Function ShouldSkipFrame(typeName As String, methodName As String) As Boolean
        If String.IsNullOrWhiteSpace(typeName) Then Return True
        If typeName.StartsWith("System.", StringComparison.Ordinal) Then Return True
        If typeName.StartsWith("Microsoft.", StringComparison.Ordinal) Then Return True
        ' This also drops the frames of PrepareDateDialog and the other module members, which live
        ' in PmsMemoryIntegration.
        If typeName.IndexOf("PmsMemory", StringComparison.OrdinalIgnoreCase) >= 0 Then Return True
        If typeName.IndexOf("SK_FrmDateDialog", StringComparison.OrdinalIgnoreCase) >= 0 Then Return True
        If typeName.IndexOf("SK_FrmCusparty", StringComparison.OrdinalIgnoreCase) >= 0 Then Return True

        Dim separatorIndex = typeName.LastIndexOf("."c)
        Dim className = If(separatorIndex >= 0, typeName.Substring(separatorIndex + 1), typeName)
        If className.Equals("cusParty", StringComparison.OrdinalIgnoreCase) Then Return True

        If methodName.Equals("Sk_CallDateDialog", StringComparison.OrdinalIgnoreCase) Then Return True
        If methodName.Equals("Sk_CallDateDialogSQLClient", StringComparison.OrdinalIgnoreCase) Then Return True
        If methodName.Equals("Sk_LoadCusparty", StringComparison.OrdinalIgnoreCase) Then Return True
        If methodName.Equals("Get_Dialog", StringComparison.OrdinalIgnoreCase) Then Return True
        Return False
    End Function

    ''' <summary>
    ''' Assumes minimum is not after maximum; values equal to a bound pass through unchanged.
    ''' </summary>
    Private Function ClampDate(value As Date, minimum As Date, maximum As Date) As Date
        If value < minimum Then Return minimum
        If value > maximum Then Return maximum
        Return value
    End Function

    Private Function GetEngine() As PmsMemoryLegacyBridge
        ' The fast path skips the lock once loading has been attempted; inside the lock the flag
        ' is rechecked so only one thread runs TryCreate.
        If _engineAttempted Then Return _engine
        SyncLock IntegrationLock
            If Not _engineAttempted Then
                Try
                    _engine = PmsMemoryLegacyBridge.TryCreate()
                Catch
                    _engine = Nothing
                Finally
                    ' Set in Finally so a thrown exception also counts as an attempt; a failed
                    ' load is never retried and later calls get Nothing.
                    _engineAttempted = True
                End Try
            End If
        End SyncLock
        Return _engine
    End Function

    Private Function SharedModeFilePath() As String
        ' Same folder the bridge uses for report-memory.json, so the mode file sits beside the
        ' memory data.
        Return Path.Combine(
            Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData),
            "Brilelio",
            "PmsMemorySystem",
            SharedModeFileName)
    End Function

    Private Function TryReadSharedMode(ByRef mode As PmsMemoryMode) As Boolean
        Try
            ' Only the words red, yellow or green are accepted, after trimming and lowercasing.
            ' Anything else, or a missing file, returns False with mode untouched, which makes
            ' GetMode rewrite the file from the engine.
            Select Case File.ReadAllText(SharedModeFilePath()).Trim().ToLowerInvariant()
                Case "red"
                    mode = PmsMemoryMode.RedObserve
                Case "yellow"
                    mode = PmsMemoryMode.YellowAssist
                Case "green"
                    mode = PmsMemoryMode.GreenAuto
                Case Else
                    Return False
            End Select
            Return True
        Catch
            Return False
        End Try
    End Function

    Private Sub WriteSharedMode(mode As PmsMemoryMode)
        Try
            Dim modeFilePath = SharedModeFilePath()
            ' The folder is created first because File.WriteAllText does not create missing
            ' directories.
            Directory.CreateDirectory(Path.GetDirectoryName(modeFilePath))
            ' Any mode other than red or green is stored as "yellow".
            Dim value = "yellow"
            If mode = PmsMemoryMode.RedObserve Then value = "red"
            If mode = PmsMemoryMode.GreenAuto Then value = "green"
            File.WriteAllText(modeFilePath, value)
        Catch
        End Try
    End Sub
End Module

''' <summary>
''' Holds one engine instance from the separately loaded assembly and reaches every engine type and
''' member by name. This project therefore needs no compile-time reference to that assembly.
''' </summary>
Friend NotInheritable Class PmsMemoryLegacyBridge
    Private ReadOnly engine As Object
    Private ReadOnly engineType As Type
    Private ReadOnly scopeType As Type
    Private ReadOnly modeType As Type

    Private Sub New(legacyAssembly As Assembly)
        ' throwOnError is True, so a missing type makes construction throw, which TryCreate turns
        ' into Nothing.
        engineType = legacyAssembly.GetType("Pms.Memory.Legacy.ReportMemoryEngine", True, False)
        scopeType = legacyAssembly.GetType("Pms.Memory.Legacy.ReportMemoryScope", True, False)
        modeType = legacyAssembly.GetType("Pms.Memory.Legacy.ReportMemoryMode", True, False)

        Dim optionsType = legacyAssembly.GetType("Pms.Memory.Legacy.ReportMemoryOptions", True, False)
        Dim options = Activator.CreateInstance(optionsType)
        Dim memoryDirectory = Path.Combine(
            Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData),
            "Brilelio",
            "PmsMemorySystem")
        optionsType.GetProperty("FilePath").SetValue(options, Path.Combine(memoryDirectory, "report-memory.json"), Nothing)
        ' The default mode is the engine enum member with numeric value 1; the week start and
        ' financial year month are fixed here too.
        optionsType.GetProperty("DefaultMode").SetValue(options, [Enum].ToObject(modeType, 1), Nothing)
        optionsType.GetProperty("WeekStartsOn").SetValue(options, DayOfWeek.Monday, Nothing)
        optionsType.GetProperty("FinancialYearStartsInMonth").SetValue(options, 4, Nothing)
        ' The engine is constructed with the options object as its single argument.
        engine = Activator.CreateInstance(engineType, New Object() {options})
    End Sub

    Friend Shared Function TryCreate() As PmsMemoryLegacyBridge
        Try
            Dim baseDirectory = AppDomain.CurrentDomain.BaseDirectory
            Dim moduleDirectory = Path.GetDirectoryName(GetType(PmsMemoryLegacyBridge).Assembly.Location)
            ' Probed in this order: Analytics\PmsMemorySystem and the root of the application base
            ' folder, then the same two under this assembly's folder.
            Dim candidates = {
                Path.Combine(baseDirectory, "Analytics", "PmsMemorySystem", "Pms.Memory.Legacy.dll"),
                Path.Combine(baseDirectory, "Pms.Memory.Legacy.dll"),
                Path.Combine(moduleDirectory, "Analytics", "PmsMemorySystem", "Pms.Memory.Legacy.dll"),
                Path.Combine(moduleDirectory, "Pms.Memory.Legacy.dll")
            }
            For Each candidatePath In candidates
                If File.Exists(candidatePath) Then
                    ' The first existing file wins; if loading or constructing from it throws, the
                    ' Catch returns Nothing without trying the remaining candidates.
                    Return New PmsMemoryLegacyBridge(Assembly.LoadFrom(candidatePath))
                End If
            Next
        Catch
        End Try
        Return Nothing
    End Function

    Friend ReadOnly Property FilePath As String
        Get
            Return Convert.ToString(engineType.GetProperty("FilePath").GetValue(engine, Nothing))
        End Get
    End Property

    Friend Function GetMode() As PmsMemoryMode
        ' The engine's enum is converted through its integer value, so both enums must share
        ' numeric values; SetMode converts the same way in the other direction.
        Dim value = Invoke("GetMode", New Object() {True})
        Return CType(Convert.ToInt32(value), PmsMemoryMode)
    End Function

    Friend Sub SetMode(mode As PmsMemoryMode)
        Invoke("SetMode", New Object() {[Enum].ToObject(modeType, CInt(mode)), True})
    End Sub

    Friend Sub RecordOpen(memoryId As String, openingPath As String)
        Invoke("RecordOpen", New Object() {CreateScope(memoryId, openingPath)})
    End Sub

    Friend Sub RememberSelection(memoryId As String, openingPath As String, fieldId As String, value As String)
        Invoke("RememberSelection", New Object() {CreateScope(memoryId, openingPath), fieldId, value})
    End Sub

    Friend Function TryRestoreSelection(memoryId As String, openingPath As String, fieldId As String, ByRef value As String) As Boolean
        ' The array is kept in a variable because InvokeMember writes ByRef outputs back into it;
        ' slot 2 carries the restored value.
        Dim arguments As Object() = {CreateScope(memoryId, openingPath), fieldId, String.Empty}
        Dim result = Convert.ToBoolean(Invoke("TryRestoreSelection", arguments))
        value = Convert.ToString(arguments(2))
        Return result
    End Function

    Friend Sub RememberDateRange(memoryId As String, openingPath As String, fromDate As Date, toDate As Date)
        ' Both dates are truncated to midnight, and today's date is passed as a further argument.
        Invoke("RememberDateRange", New Object() {CreateScope(memoryId, openingPath), fromDate.Date, toDate.Date, Date.Today})
    End Sub

    Friend Function TryRestoreDateRange(memoryId As String, openingPath As String, ByRef fromDate As Date, ByRef toDate As Date, ByRef explanation As String) As Boolean
        ' Today's date goes in slot 1, and slots 2 to 4 receive the restored start, end and
        ' explanation after the call.
        Dim arguments As Object() = {CreateScope(memoryId, openingPath), Date.Today, Date.MinValue, Date.MinValue, String.Empty}
        Dim result = Convert.ToBoolean(Invoke("TryRestoreDateRange", arguments))
        fromDate = CDate(arguments(2))
        toDate = CDate(arguments(3))
        explanation = Convert.ToString(arguments(4))
        Return result
    End Function

    Friend Sub RememberAction(memoryId As String, openingPath As String, actionId As String)
        Invoke("RememberAction", New Object() {CreateScope(memoryId, openingPath), actionId})
    End Sub

    Friend Function HasRememberedAction(memoryId As String, openingPath As String, actionId As String) As Boolean
        Return Convert.ToBoolean(Invoke("HasRememberedAction", New Object() {CreateScope(memoryId, openingPath), actionId}))
    End Function

    ''' <summary>
    ''' A new scope object is built on every call from the memory id and opening path.
    ''' </summary>
    Private Function CreateScope(memoryId As String, openingPath As String) As Object
        Return Activator.CreateInstance(scopeType, New Object() {memoryId, openingPath})
    End Function

    ''' <summary>
    ''' Binds only to public instance methods. Exceptions thrown inside the engine arrive wrapped by
    ''' reflection and are absorbed by the module's Catch blocks.
    ''' </summary>
    Private Function Invoke(methodName As String, arguments As Object()) As Object
        Return engineType.InvokeMember(
            methodName,
            BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.InvokeMethod,
            Nothing,
            engine,
            arguments)
    End Function
End Class
