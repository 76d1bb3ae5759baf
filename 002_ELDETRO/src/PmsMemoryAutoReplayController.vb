''' <summary>
''' Shows a countdown banner near the top-right of a form and runs a supplied action when the
''' countdown reaches zero, unless the user interacts first. Start adds the banner, hooks the form's
''' events and installs an application-wide message filter. A one-second timer then counts down from
''' 3, while any key press, mouse click or wheel message aimed at the form or its child controls, or
''' the form losing activation, calls Cancel. Both the cancel path and the completion path end in
''' Dispose, which unhooks everything and removes the banner, so an instance runs at most once.
''' Completed and WasCancelled report which outcome happened.
''' </summary>
Friend NotInheritable Class PmsMemoryAutoReplayController
    Implements IDisposable, IMessageFilter

    ''' <summary>
    ''' Windows message ids for key-down and character messages; key releases are not listed, so
    ''' only pressing a key counts as interaction.
    ''' </summary>
    Private Const WmKeyDown As Integer = &H100
    Private Const WmChar As Integer = &H102
    Private Const WmSysKeyDown As Integer = &H104

    ''' <summary>
    ''' Mouse button-down and wheel messages; move and button-up messages are not listed, so moving
    ''' the pointer over the form does not stop the countdown.
    ''' </summary>
    Private Const WmLeftButtonDown As Integer = &H201
    Private Const WmRightButtonDown As Integer = &H204
    Private Const WmMiddleButtonDown As Integer = &H207
    Private Const WmMouseWheel As Integer = &H20A
    Private Const WmXButtonDown As Integer = &H20B

    Private ReadOnly owner As Form
    Private ReadOnly actionName As String
    Private ReadOnly replayAction As Action
    Private ReadOnly countdownTimer As New Timer()
    Private ReadOnly banner As New Label()

    ''' <summary>
    ''' Seconds still shown on the banner; Start sets it to 3 and each tick lowers it by one.
    ''' </summary>
    Private remainingSeconds As Integer
    ''' <summary>
    ''' Tracks whether Application currently holds this instance as a filter, so it is removed only
    ''' once.
    ''' </summary>
    Private inputFilterInstalled As Boolean
    Private disposed As Boolean
    Private active As Boolean
    ''' <summary>
    ''' The two outcome flags never both become True: Cancel returns once Completed is set, and a
    ''' tick after Cancel finds active already False.
    ''' </summary>
    Private wasCancelledValue As Boolean
    Private completedValue As Boolean

    Friend Sub New(ByVal ownerForm As Form, ByVal learnedActionName As String, ByVal actionToRun As Action)
        If ownerForm Is Nothing Then
            Throw New ArgumentNullException(NameOf(ownerForm))
        End If
        If actionToRun Is Nothing Then
            Throw New ArgumentNullException(NameOf(actionToRun))
        End If

        owner = ownerForm
        ' A blank or missing name falls back to "continue", so the banner reads, for example, "AI
        ' will continue in 3 — interact to stop".
        actionName = If(String.IsNullOrWhiteSpace(learnedActionName), "continue", learnedActionName.Trim())
        replayAction = actionToRun

        ' With the interval at 1000 ms and remainingSeconds starting at 3, the action runs on the
        ' third tick, about three seconds after Start.
        countdownTimer.Interval = 1000
        AddHandler countdownTimer.Tick, AddressOf CountdownTimerTick

        banner.AutoSize = False
        banner.Height = 28
        banner.TextAlign = ContentAlignment.MiddleCenter
        banner.Font = New Font("Segoe UI Semibold", 9.0F, FontStyle.Bold)
        banner.ForeColor = Color.White
        banner.BackColor = Color.FromArgb(42, 128, 66)
        banner.BorderStyle = BorderStyle.FixedSingle
        ' Turning mnemonics off makes an ampersand in the action name show literally instead of
        ' underlining the next letter.
        banner.UseMnemonic = False
    End Sub

    Friend ReadOnly Property WasCancelled As Boolean
        Get
            Return wasCancelledValue
        End Get
    End Property

    Friend ReadOnly Property Completed As Boolean
        Get
            Return completedValue
        End Get
    End Property

    Friend Sub Start()
        ' These guards make Start a no-op while running or after any outcome, so repeated calls
        ' cannot add a second banner or filter.
        If disposed OrElse active OrElse WasCancelled OrElse Completed Then
            Return
        End If
        ' A hidden or disposed owner gets no banner, and the countdown never starts; both outcome
        ' flags stay False.
        If owner.IsDisposed OrElse Not owner.Visible Then
            Return
        End If

        remainingSeconds = 3
        active = True

        PositionBanner()
        owner.Controls.Add(banner)
        banner.BringToFront()
        UpdateCountdownText()

        ' Deactivate is unhooked in StopListeningForInput; the other three handlers are unhooked
        ' in Dispose.
        AddHandler owner.Resize, AddressOf OwnerResize
        AddHandler owner.Deactivate, AddressOf OwnerDeactivate
        AddHandler owner.FormClosed, AddressOf OwnerFormClosed
        AddHandler owner.VisibleChanged, AddressOf OwnerVisibleChanged

        ' The filter sees messages for every window on this thread, which is why PreFilterMessage
        ' checks the target handle.
        Application.AddMessageFilter(Me)
        inputFilterInstalled = True
        countdownTimer.Start()
    End Sub

    Friend Sub Cancel()
        ' Cancel only acts during a running countdown, so a completed replay is never reported as
        ' cancelled.
        If disposed OrElse Not active OrElse Completed Then
            Return
        End If

        wasCancelledValue = True
        Dispose()
    End Sub

    Public Function PreFilterMessage(ByRef message As Message) As Boolean Implements IMessageFilter.PreFilterMessage
        If active AndAlso IsUserInteractionMessage(message.Msg) AndAlso IsMessageForOwner(message.HWnd) Then
            Cancel()
        End If
        ' Returning False lets the keystroke or click reach its control as usual; it only stops
        ' the countdown.
        Return False
    End Function

    Private Sub CountdownTimerTick(ByVal sender As Object, ByVal e As EventArgs)
        If Not active Then
            Return
        End If

        ' Trace: Start sets 3; the first tick shows 2, the second shows 1, and the third reaches 0
        ' and falls through to run the action.
        remainingSeconds -= 1
        If remainingSeconds > 0 Then
            UpdateCountdownText()
            Return
        End If

        ' Input listening is stopped before the action runs, so keys pressed during the action
        ' cannot mark the replay as cancelled.
        completedValue = True
        active = False
        StopListeningForInput()
        countdownTimer.Stop()
        banner.Text = "AI continuing..."
        ' Refresh paints the final text at once, because the action then runs on this same thread
        ' before the message loop can repaint.
        banner.Refresh()

        Dim actionToRun As Action = replayAction
        Dispose()

        ' Any exception from the action is swallowed, so Completed stays True even when the action
        ' failed.
        Try
            actionToRun.Invoke()
        Catch
        End Try
    End Sub

    Private Sub UpdateCountdownText()
        banner.Text = "AI will " & actionName & " in " & remainingSeconds.ToString() & " — interact to stop"
    End Sub

    Private Sub PositionBanner()
        ' Example: a client width of 800 gives width 310 and left 484. A width of 100 gives width
        ' 120 (the minimum) and left 4.
        Dim maximumWidth = Math.Max(120, owner.ClientSize.Width - 12)
        banner.Width = Math.Min(310, maximumWidth)
        banner.Left = Math.Max(4, owner.ClientSize.Width - banner.Width - 6)
        banner.Top = 4
    End Sub

    Private Sub OwnerResize(ByVal sender As Object, ByVal e As EventArgs)
        If Not disposed Then
            PositionBanner()
        End If
    End Sub

    ''' <summary>
    ''' Switching to another window counts as interaction and cancels the countdown.
    ''' </summary>
    Private Sub OwnerDeactivate(ByVal sender As Object, ByVal e As EventArgs)
        Cancel()
    End Sub

    ''' <summary>
    ''' Closing or hiding the form ends the controller without setting either outcome flag.
    ''' </summary>
    Private Sub OwnerFormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs)
        Dispose()
    End Sub

    Private Sub OwnerVisibleChanged(ByVal sender As Object, ByVal e As EventArgs)
        If Not owner.Visible Then
            Dispose()
        End If
    End Sub

    Private Function IsMessageForOwner(ByVal windowHandle As IntPtr) As Boolean
        If windowHandle = owner.Handle Then
            Return True
        End If

        ' FromChildHandle maps the handle to a managed control, or returns Nothing. FindForm then
        ' accepts any control hosted on the owner, such as a text box inside a panel.
        Dim sourceControl = Control.FromChildHandle(windowHandle)
        If sourceControl Is Nothing Then
            Return False
        End If

        If sourceControl Is owner Then
            Return True
        End If

        Return sourceControl.FindForm() Is owner
    End Function

    Private Shared Function IsUserInteractionMessage(ByVal messageId As Integer) As Boolean
        Select Case messageId
            Case WmKeyDown, WmChar, WmSysKeyDown, WmLeftButtonDown, WmRightButtonDown _
                    , WmMiddleButtonDown, WmMouseWheel, WmXButtonDown
                Return True
        End Select
        Return False
    End Function

    Private Sub StopListeningForInput()
        If inputFilterInstalled Then
            Application.RemoveMessageFilter(Me)
            inputFilterInstalled = False
        End If
        ' Deactivate is removed here as well, so the completion path stops cancelling on focus
        ' loss before the action runs.
        RemoveHandler owner.Deactivate, AddressOf OwnerDeactivate
    End Sub

    Private Sub RemoveBanner()
        If banner.Parent IsNot Nothing Then
            banner.Parent.Controls.Remove(banner)
        End If
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        If disposed Then
            Return
        End If

        ' Setting disposed first makes repeat calls return at once. The timer stops before its
        ' handler is removed, so no tick arrives mid-teardown.
        disposed = True
        active = False
        countdownTimer.Stop()
        StopListeningForInput()
        RemoveHandler countdownTimer.Tick, AddressOf CountdownTimerTick
        RemoveHandler owner.Resize, AddressOf OwnerResize
        RemoveHandler owner.FormClosed, AddressOf OwnerFormClosed
        RemoveHandler owner.VisibleChanged, AddressOf OwnerVisibleChanged
        RemoveBanner()
        ' The timer and banner belong to this instance and are disposed; the owner form is only
        ' unhooked.
        countdownTimer.Dispose()
        banner.Dispose()
    End Sub
End Class
