' Opens browser help pages, either for a mapped topic or for a URL built from the names of the
' focused control and its parent controls. F1 reaches ShowCurrentHelp by three routes. One is each
' form's KeyDown event, with KeyPreview turned on. Another is the HelpRequested event. The third
' is a process-wide low-level keyboard hook that queues the request onto a form's UI thread.
' Initialize must run before help works. It registers a GlobalHelpMessageFilter, the Idle sweep
' and the hook once each, and every later call only attaches handlers to open forms. Shared state
' is the set of hooked window handles plus the hook handle and its delegate. Base URLs come from
' app settings, with built-in defaults.
Imports System.Configuration
Imports System.Runtime.InteropServices
Imports System.Text

Friend Module GlobalHelpLauncher

    ''' <summary>
    ''' App setting keys read by GetConfiguredBaseUrl. A configured value is trimmed and loses its
    ''' trailing slashes before use.
    ''' </summary>
    Private Const HelpPathBaseUrlSettingKey As String = "GlobalHelpPathBaseUrl"
    Private Const LegacyHelpBaseUrlSettingKey As String = "GlobalLegacyHelpBaseUrl"
    ''' <summary>
    ''' Fallback base URLs, used when the setting is missing, blank or unreadable.
    ''' </summary>
    Private Const DefaultHelpPathBaseUrl As String = "http://help.vendor.example/pwin"
    Private Const DefaultLegacyHelpBaseUrl As String = "http://help.vendor.example/WindowsApp/Pms_Gst_Exe/HtmlPublic"
    ''' <summary>
    ''' Win32 ids for the low-level keyboard hook type and for the key-down and system-key-down
    ''' messages that the hook callback reacts to.
    ''' </summary>
    Private Const WhKeyboardLl As Integer = 13
    Private Const WmKeyDown As Integer = &H100
    Private Const WmSysKeyDown As Integer = &H104

    ''' <summary>
    ''' These flags stop a second Initialize call from adding another message filter or another Idle
    ''' handler.
    ''' </summary>
    Private helpFilterRegistered As Boolean
    Private idleHookRegistered As Boolean
    ''' <summary>
    ''' Window handles of forms that already have the F1 handlers, so a form is wired only once.
    ''' Nothing in this module removes entries.
    ''' </summary>
    Private ReadOnly hookedForms As New HashSet(Of IntPtr)()
    ''' <summary>
    ''' The delegate given to SetWindowsHookEx is kept in a field so the garbage collector cannot
    ''' reclaim it while native code still calls it.
    ''' </summary>
    Private keyboardHookProc As LowLevelKeyboardProc
    ''' <summary>
    ''' Zero means no hook is installed. InitializeKeyboardHook checks it so the hook is set only
    ''' once.
    ''' </summary>
    Private keyboardHookHandle As IntPtr = IntPtr.Zero

    ''' <summary>
    ''' Carries the URL to open and a one-line diagnostic from BuildHelpContext to ShowCurrentHelp.
    ''' </summary>
    Private NotInheritable Class HelpContext
        Public Property HelpUrl As String
        Public Property StatusText As String
    End Class

    Private Delegate Function LowLevelKeyboardProc(ByVal nCode As Integer, ByVal wParam As IntPtr, ByVal lParam As IntPtr) As IntPtr

    ''' <summary>
    ''' The layout matches the Win32 KBDLLHOOKSTRUCT, so Marshal.PtrToStructure can read the hook's
    ''' lParam. Only vkCode is used.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential)>
    Private Structure KbdLlHookStruct
        Public vkCode As UInt32
        Public scanCode As UInt32
        Public flags As UInt32
        Public time As UInt32
        Public dwExtraInfo As IntPtr
    End Structure

    <DllImport("user32.dll", EntryPoint:="SetWindowsHookEx", SetLastError:=True)>
    Private Function SetWindowsHookEx(ByVal idHook As Integer, ByVal lpfn As LowLevelKeyboardProc, ByVal hMod As IntPtr, ByVal dwThreadId As UInt32) As IntPtr
    End Function

    <DllImport("user32.dll", EntryPoint:="CallNextHookEx", SetLastError:=True)>
    Private Function CallNextHookEx(ByVal hhk As IntPtr, ByVal nCode As Integer, ByVal wParam As IntPtr, ByVal lParam As IntPtr) As IntPtr
    End Function

    <DllImport("user32.dll", EntryPoint:="GetForegroundWindow", SetLastError:=True)>
    Private Function GetForegroundWindow() As IntPtr
    End Function

    <DllImport("user32.dll", EntryPoint:="GetWindowThreadProcessId", SetLastError:=True)>
    Private Function GetWindowThreadProcessId(ByVal hWnd As IntPtr, ByRef lpdwProcessId As Integer) As UInt32
    End Function

    <DllImport("kernel32.dll", EntryPoint:="GetModuleHandle", CharSet:=CharSet.Auto, SetLastError:=True)>
    Private Function GetModuleHandle(ByVal lpModuleName As String) As IntPtr
    End Function

    ''' <summary>
    ''' After the first call, this only sweeps open forms again. The first call registers the filter
    ''' and the Idle handler, installs the hook and then sweeps.
    ''' </summary>
    Public Sub Initialize()
        If helpFilterRegistered Then
            EnsureGlobalHelpHooks()
            Return
        End If

        Application.AddMessageFilter(New GlobalHelpMessageFilter())
        helpFilterRegistered = True

        If Not idleHookRegistered Then
            AddHandler Application.Idle, AddressOf OnApplicationIdle
            idleHookRegistered = True
        End If

        ' The hook is installed before the first sweep, so F1 is caught even in a form that has no
        ' handlers yet.
        InitializeKeyboardHook()
        EnsureGlobalHelpHooks()
    End Sub

    ''' <summary>
    ''' Help errors are logged and swallowed, so a bad mapping or a failed browser launch never
    ''' reaches the caller.
    ''' </summary>
    Public Sub ShowHelpTopic(ByVal topic As GlobalHelpTopic)
        Try
            Initialize()
            Dim helpUrl As String = ResolveTopicUrl(topic)
            GlobalErrorHandler.LogMessage("Opening mapped help topic " & topic.ToString() & " -> " & helpUrl, "ShowHelpTopic", "GlobalHelpLauncher.vb")
            OpenUrl(helpUrl)
        Catch ex As Exception
            GlobalErrorHandler.LogMessage("Open mapped help topic failed: " & ex.Message, "ShowHelpTopic", "GlobalHelpLauncher.vb")
        End Try
    End Sub

    ''' <summary>
    ''' A legacy id with no mapping falls back to PmsEntrySectionHelp instead of doing nothing.
    ''' </summary>
    Public Sub ShowLegacyTopicId(ByVal legacyTopicId As Integer)
        Dim topic As GlobalHelpTopic
        If GlobalHelpTopicRegistry.TryResolveTopicFromLegacyTopicId(legacyTopicId, topic) Then
            ShowHelpTopic(topic)
        Else
            ShowHelpTopic(GlobalHelpTopic.PmsEntrySectionHelp)
        End If
    End Sub

    ''' <summary>
    ''' Passing Nothing means the help target is whatever currently has focus in the application.
    ''' </summary>
    Public Sub ShowCurrentHelp(Optional ByVal sourceControl As Control = Nothing)
        Try
            Initialize()
            Dim helpContext As HelpContext = BuildHelpContext(sourceControl)
            GlobalErrorHandler.LogMessage(helpContext.StatusText, "ShowCurrentHelp", "GlobalHelpLauncher.vb")
            OpenUrl(helpContext.HelpUrl)
        Catch ex As Exception
            GlobalErrorHandler.LogMessage("Global F1 help failed: " & ex.Message, "ShowCurrentHelp", "GlobalHelpLauncher.vb")
        End Try
    End Sub

    ''' <summary>
    ''' With no source, or with a Form as the source, the deepest focused control is looked up. The
    ''' target form is then the source form or the focused control's form. Any other control is
    ''' itself taken as the focused control, and its FindForm result is the target.
    ''' </summary>
    Private Function BuildHelpContext(ByVal sourceControl As Control) As HelpContext
        Dim focusedControl As Control = Nothing
        Dim targetForm As Form = Nothing

        If sourceControl Is Nothing OrElse TypeOf sourceControl Is Form Then
            focusedControl = ResolveFocusedControl()
            targetForm = TryCast(sourceControl, Form)
            If targetForm Is Nothing Then targetForm = ResolveOwningForm(focusedControl)
        Else
            focusedControl = sourceControl
            targetForm = ResolveOwningForm(sourceControl)
        End If

        If focusedControl Is Nothing AndAlso sourceControl IsNot Nothing AndAlso Not TypeOf sourceControl Is Form Then
            focusedControl = sourceControl
        End If

        ' When nothing is focused and there is no source, ResolveOwningForm(Nothing) returns
        ' Form.ActiveForm, so the status line can still name a form.
        If targetForm Is Nothing Then targetForm = ResolveOwningForm(focusedControl)

        ' Example: a TextBox named "txtAmount" in panel "pnlMain" on form "FrmSales" gives the
        ' segments frmsales, pnlmain and txtamount. The URL is then
        ' base/frmsales/pnlmain/txtamount/.
        Dim exactPathSegments As List(Of String) = BuildExactPathSegments(focusedControl)
        Dim statusParts As New List(Of String)()
        statusParts.Add("Current help context")
        statusParts.Add("Active Form : " & GetDisplayName(targetForm))
        statusParts.Add("Focused Control : " & GetDisplayName(focusedControl))
        statusParts.Add("Focused Type : " & GetControlTypeName(focusedControl))
        statusParts.Add("Path : " & GetPathText(exactPathSegments))
        statusParts.Add("Help URL : " & BuildExactHelpUrl(exactPathSegments))

        Return New HelpContext() With {
            .HelpUrl = BuildExactHelpUrl(exactPathSegments),
            .StatusText = String.Join(" | ", statusParts.ToArray())
        }
    End Function

    ''' <summary>
    ''' Climbs the Parent chain from the focused control. The stack reverses that order, so the
    ''' outermost container comes first. Blank names are skipped, and a name equal to an earlier one
    ''' is dropped, so the path never repeats a segment.
    ''' </summary>
    Private Function BuildExactPathSegments(ByVal focusedControl As Control) As List(Of String)
        Dim segments As New List(Of String)()
        Dim seenSegments As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase)
        Dim controlStack As New Stack(Of Control)()

        Dim currentControl As Control = focusedControl
        While currentControl IsNot Nothing
            controlStack.Push(currentControl)
            currentControl = currentControl.Parent
        End While

        While controlStack.Count > 0
            AddNormalizedSegment(segments, seenSegments, GetFocusPathSegment(controlStack.Pop()))
        End While

        Return segments
    End Function

    ''' <summary>
    ''' A blank URL is ignored. UseShellExecute hands the URL to the shell, which opens it in the
    ''' default browser instead of trying to run it as an executable.
    ''' </summary>
    Private Sub OpenUrl(ByVal helpUrl As String)
        If String.IsNullOrWhiteSpace(helpUrl) Then Return

        Dim startInfo As New ProcessStartInfo(helpUrl)
        startInfo.UseShellExecute = True
        Process.Start(startInfo)
    End Sub

    ''' <summary>
    ''' Takes the active form, or else the first open form that contains focus. For an MDI
    ''' container, it moves into the active child only when that child actually holds focus.
    ''' </summary>
    Private Function ResolveFocusedControl() As Control
        Dim activeForm As Form = Form.ActiveForm
        If activeForm Is Nothing Then
            For Each openForm As Form In Application.OpenForms
                If openForm IsNot Nothing AndAlso openForm.ContainsFocus Then
                    activeForm = openForm
                    Exit For
                End If
            Next
        End If

        If activeForm Is Nothing Then Return Nothing
        If activeForm.IsMdiContainer AndAlso activeForm.ActiveMdiChild IsNot Nothing Then
            If activeForm.ActiveMdiChild.ContainsFocus Then
                activeForm = activeForm.ActiveMdiChild
            End If
        End If

        Return GetDeepFocusedControl(activeForm)
    End Function

    ''' <summary>
    ''' Follows the ActiveControl chain of container controls first. Otherwise it descends into the
    ''' first child that contains focus. A control with no focused child is returned as the deepest
    ''' one.
    ''' </summary>
    Private Function GetDeepFocusedControl(ByVal rootControl As Control) As Control
        If rootControl Is Nothing Then Return Nothing

        Dim containerControl As ContainerControl = TryCast(rootControl, ContainerControl)
        If containerControl IsNot Nothing AndAlso containerControl.ActiveControl IsNot Nothing Then
            Return GetDeepFocusedControl(containerControl.ActiveControl)
        End If

        For Each childControl As Control In rootControl.Controls
            If childControl IsNot Nothing AndAlso childControl.ContainsFocus Then
                Return GetDeepFocusedControl(childControl)
            End If
        Next

        Return rootControl
    End Function

    ''' <summary>
    ''' For a control that is not on any form, FindForm can return Nothing.
    ''' </summary>
    Private Function ResolveOwningForm(ByVal sourceControl As Control) As Form
        If sourceControl Is Nothing Then Return Form.ActiveForm
        Return sourceControl.FindForm()
    End Function

    ''' <summary>
    ''' Runs on every Idle event, so forms opened after Initialize get the F1 handlers without any
    ''' explicit call.
    ''' </summary>
    Private Sub OnApplicationIdle(ByVal sender As Object, ByVal e As EventArgs)
        EnsureGlobalHelpHooks()
    End Sub

    Private Sub EnsureGlobalHelpHooks()
        For Each openForm As Form In Application.OpenForms
            AttachGlobalHelpHandlers(openForm)
        Next
    End Sub

    ''' <summary>
    ''' A call from another thread is re-posted to the form's own thread. An
    ''' InvalidOperationException from InvokeRequired or BeginInvoke, such as one thrown while the
    ''' handle is being torn down, makes the call skip the form quietly.
    ''' </summary>
    Private Sub AttachGlobalHelpHandlers(ByVal targetForm As Form)
        If targetForm Is Nothing OrElse targetForm.IsDisposed OrElse targetForm.Disposing Then Return

        Try
            If targetForm.InvokeRequired Then
                targetForm.BeginInvoke(New Action(Of Form)(AddressOf AttachGlobalHelpHandlers), targetForm)
                Return
            End If
        Catch ex As InvalidOperationException
            Return
        End Try

        ' The window handle is the dedupe key, so a form without a handle is skipped now and
        ' picked up by a later Idle sweep.
        If Not targetForm.IsHandleCreated Then Return

        Dim formHandle As IntPtr
        Try
            formHandle = targetForm.Handle
        Catch ex As InvalidOperationException
            Return
        End Try

        ' Without this check, each Idle sweep would add another pair of handlers, and one F1 press
        ' would open several browser windows.
        If hookedForms.Contains(formHandle) Then Return

        hookedForms.Add(formHandle)
        ' KeyPreview lets the form see F1 before the focused child control does, so one form-level
        ' handler covers every control on it.
        targetForm.KeyPreview = True
        AddHandler targetForm.KeyDown, AddressOf HandleGlobalHelpKeyDown
        AddHandler targetForm.HelpRequested, AddressOf HandleGlobalHelpRequested
    End Sub

    ''' <summary>
    ''' Only a bare F1 counts, so Shift+F1 or Ctrl+F1 pass through untouched. Marking the key
    ''' handled and suppressed keeps it from also reaching the focused control.
    ''' </summary>
    Private Sub HandleGlobalHelpKeyDown(ByVal sender As Object, ByVal e As KeyEventArgs)
        If e Is Nothing OrElse e.KeyCode <> Keys.F1 OrElse e.Modifiers <> Keys.None Then Return

        Dim sourceForm As Form = TryCast(sender, Form)
        GlobalErrorHandler.LogMessage("Global help key captured from form " & GetDisplayName(sourceForm), "HandleGlobalHelpKeyDown", "GlobalHelpLauncher.vb")
        ShowCurrentHelp(sourceForm)
        e.Handled = True
        e.SuppressKeyPress = True
    End Sub

    ''' <summary>
    ''' Setting Handled stops the request from bubbling to parent controls and opening help a second
    ''' time.
    ''' </summary>
    Private Sub HandleGlobalHelpRequested(ByVal sender As Object, ByVal hlpevent As HelpEventArgs)
        Dim sourceControl As Control = TryCast(sender, Control)
        GlobalErrorHandler.LogMessage("Global help request raised by " & GetDisplayName(sourceControl), "HandleGlobalHelpRequested", "GlobalHelpLauncher.vb")
        ShowCurrentHelp(sourceControl)
        If hlpevent IsNot Nothing Then hlpevent.Handled = True
    End Sub

    ''' <summary>
    ''' Thread id 0 makes the hook cover all input on the desktop. If setup fails, this is only
    ''' logged, and the form-level handlers stay as the only F1 route.
    ''' </summary>
    Private Sub InitializeKeyboardHook()
        If keyboardHookHandle <> IntPtr.Zero Then Return

        keyboardHookProc = AddressOf KeyboardHookCallback
        Dim moduleHandle As IntPtr = GetModuleHandle(Process.GetCurrentProcess().MainModule.ModuleName)
        keyboardHookHandle = SetWindowsHookEx(WhKeyboardLl, keyboardHookProc, moduleHandle, 0UI)

        If keyboardHookHandle = IntPtr.Zero Then
            GlobalErrorHandler.LogMessage("Low-level keyboard hook setup failed.", "InitializeKeyboardHook", "GlobalHelpLauncher.vb")
        End If
    End Sub

    ''' <summary>
    ''' A negative nCode must be passed straight on. Returning a non-zero value swallows the
    ''' key-down, so F1 is consumed only while one of this process's windows is in the foreground.
    ''' Key-up messages always pass on.
    ''' </summary>
    Private Function KeyboardHookCallback(ByVal nCode As Integer, ByVal wParam As IntPtr, ByVal lParam As IntPtr) As IntPtr
        If nCode >= 0 Then
            Dim messageId As Integer = wParam.ToInt32()
            If messageId = WmKeyDown OrElse messageId = WmSysKeyDown Then
                Dim hookData As KbdLlHookStruct = Marshal.PtrToStructure(Of KbdLlHookStruct)(lParam)
                If hookData.vkCode = CUInt(Keys.F1) AndAlso Control.ModifierKeys = Keys.None AndAlso IsCurrentAppForegroundWindow() Then
                    QueueGlobalHelpFromKeyboardHook()
                    Return New IntPtr(1)
                End If
            End If
        End If

        Return CallNextHookEx(keyboardHookHandle, nCode, wParam, lParam)
    End Function

    ''' <summary>
    ''' Compares the process that owns the foreground window with this process. A zero foreground
    ''' handle counts as not ours.
    ''' </summary>
    Private Function IsCurrentAppForegroundWindow() As Boolean
        Dim foregroundHwnd As IntPtr = GetForegroundWindow()
        If foregroundHwnd = IntPtr.Zero Then Return False

        Dim foregroundProcessId As Integer
        GetWindowThreadProcessId(foregroundHwnd, foregroundProcessId)
        Return foregroundProcessId = Process.GetCurrentProcess().Id
    End Function

    ''' <summary>
    ''' The help request is posted with BeginInvoke instead of running inside the hook callback, so
    ''' the callback returns at once. If no form is active, the first visible open form carries the
    ''' call. The request is dropped when that form has no handle.
    ''' </summary>
    Private Sub QueueGlobalHelpFromKeyboardHook()
        Dim activeForm As Form = Form.ActiveForm
        If activeForm Is Nothing Then
            For Each openForm As Form In Application.OpenForms
                If openForm IsNot Nothing AndAlso openForm.Visible Then
                    activeForm = openForm
                    Exit For
                End If
            Next
        End If

        If activeForm Is Nothing OrElse Not activeForm.IsHandleCreated Then Return

        activeForm.BeginInvoke(CType(
            Sub()
                GlobalErrorHandler.LogMessage("Low-level F1 captured.", "QueueGlobalHelpFromKeyboardHook", "GlobalHelpLauncher.vb")
                ShowCurrentHelp(Nothing)
            End Sub, MethodInvoker))
    End Sub

    ''' <summary>
    ''' Shows the normalized Name, so a control with an empty Name is shown as empty text, not as
    ''' "unknown".
    ''' </summary>
    Private Function GetDisplayName(ByVal controlValue As Control) As String
        If controlValue Is Nothing Then Return "unknown"
        Return GetFocusPathSegment(controlValue)
    End Function

    Private Function GetControlTypeName(ByVal controlValue As Control) As String
        If controlValue Is Nothing Then Return "unknown"
        Return controlValue.GetType().FullName
    End Function

    Private Function GetPathText(ByVal segments As List(Of String)) As String
        If segments Is Nothing OrElse segments.Count = 0 Then Return "unknown"
        Return String.Join(" -> ", segments.ToArray())
    End Function

    ''' <summary>
    ''' An empty path gives the base URL with a trailing slash. Otherwise, the segments are joined
    ''' with "/" and a slash is added at the end.
    ''' </summary>
    Private Function BuildExactHelpUrl(ByVal pathSegments As List(Of String)) As String
        Dim baseUrl As String = GetConfiguredBaseUrl(HelpPathBaseUrlSettingKey, DefaultHelpPathBaseUrl)
        If pathSegments Is Nothing OrElse pathSegments.Count = 0 Then
            Return EnsureTrailingSlash(baseUrl)
        End If

        Return EnsureTrailingSlash(baseUrl) & String.Join("/", pathSegments.ToArray()) & "/"
    End Function

    ''' <summary>
    ''' The registry page is appended to the legacy base URL. An unmapped topic opens the legacy
    ''' base itself.
    ''' </summary>
    Private Function ResolveTopicUrl(ByVal topic As GlobalHelpTopic) As String
        Dim legacyBaseUrl As String = GetConfiguredBaseUrl(LegacyHelpBaseUrlSettingKey, DefaultLegacyHelpBaseUrl)
        Dim topicPage As String = Nothing
        If GlobalHelpTopicRegistry.TryGetTopicPage(topic, topicPage) Then
            Return EnsureTrailingSlash(legacyBaseUrl) & topicPage
        End If

        Return EnsureTrailingSlash(legacyBaseUrl)
    End Function

    ''' <summary>
    ''' A read error is logged and the default is used. Either result comes back trimmed, with no
    ''' trailing slash, ready for EnsureTrailingSlash.
    ''' </summary>
    Private Function GetConfiguredBaseUrl(ByVal settingKey As String, ByVal defaultValue As String) As String
        Try
            Dim configuredValue As String = ConfigurationManager.AppSettings(settingKey)
            If Not String.IsNullOrWhiteSpace(configuredValue) Then
                Return configuredValue.Trim().TrimEnd("/"c)
            End If
        Catch ex As Exception
            GlobalErrorHandler.LogMessage("Help URL config read failed: " & ex.Message, "GetConfiguredBaseUrl", "GlobalHelpLauncher.vb")
        End Try

        Return defaultValue.Trim().TrimEnd("/"c)
    End Function

    ''' <summary>
    ''' A blank base yields an empty string, which OpenUrl then ignores.
    ''' </summary>
    Private Function EnsureTrailingSlash(ByVal baseUrl As String) As String
        If String.IsNullOrWhiteSpace(baseUrl) Then Return String.Empty
        Return baseUrl.TrimEnd("/"c) & "/"
    End Function

    Private Sub AddNormalizedSegment(ByVal segments As List(Of String), ByVal seenSegments As HashSet(Of String), ByVal rawSegment As String)
        Dim normalizedSegment As String = NormalizeSegment(rawSegment)
        If String.IsNullOrWhiteSpace(normalizedSegment) Then Return
        If seenSegments.Contains(normalizedSegment) Then Return

        seenSegments.Add(normalizedSegment)
        segments.Add(normalizedSegment)
    End Sub

    Private Function GetFocusPathSegment(ByVal controlValue As Control) As String
        If controlValue Is Nothing Then Return String.Empty
        Return GetPreferredSegmentFromRaw(controlValue.Name)
    End Function

    Private Function GetPreferredSegmentFromRaw(ByVal rawValue As String) As String
        Return NormalizeSegment((If(rawValue, String.Empty)).Trim())
    End Function

    ''' <summary>
    ''' Lower-cases the text, keeps letters and digits, collapses each run of other characters into
    ''' one hyphen, and trims hyphens from the ends. Example: "txt Amount_1" becomes "txt-amount-1",
    ''' and "__Main__" becomes "main".
    ''' </summary>
    Private Function NormalizeSegment(ByVal rawValue As String) As String
        If String.IsNullOrWhiteSpace(rawValue) Then Return String.Empty

        Dim builder As New StringBuilder()
        Dim lastWasHyphen As Boolean = False

        For Each currentChar As Char In rawValue.Trim().ToLowerInvariant()
            If Char.IsLetterOrDigit(currentChar) Then
                builder.Append(currentChar)
                lastWasHyphen = False
            ElseIf Not lastWasHyphen Then
                builder.Append("-"c)
                lastWasHyphen = True
            End If
        Next

        Return builder.ToString().Trim("-"c)
    End Function

End Module
