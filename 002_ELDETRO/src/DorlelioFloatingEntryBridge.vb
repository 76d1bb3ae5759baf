' Adds a small toggle button to a form that starts an external analytics executable showing a live
' report for the currently selected party and product, and passes later selection changes to it.
' EnsureButton keeps one session per form and wires the button click to ToggleSession, the form's
' Resize to PositionButton and FormClosed to ReleaseSession. Schedule is fed selection changes but
' acts only after the button has opened the report. It debounces through a one-shot timer per
' DispatchKey, so only the last change within 600 ms reaches Dispatch. Timer callbacks run on
' thread-pool threads, so the shared dictionaries are guarded by one lock.
Option Strict On
Option Explicit On

Module DorlelioFloatingEntryBridge
    ''' <summary>
    ''' Guards the three dictionaries below and the session updates in EnsureButton, because timer
    ''' callbacks touch them from thread-pool threads.
    ''' </summary>
    Private ReadOnly DispatchLock As New Object()
    ''' <summary>
    ''' At most one pending one-shot timer per DispatchKey, matched case-insensitively; scheduling
    ''' again disposes and replaces the previous timer.
    ''' </summary>
    Private ReadOnly PendingTimers As New Dictionary(Of String, Threading.Timer)(StringComparer.OrdinalIgnoreCase)
    ''' <summary>
    ''' Counter per DispatchKey, raised on every schedule; a timer callback whose captured version
    ''' no longer matches has been superseded and does nothing.
    ''' </summary>
    Private ReadOnly PendingVersions As New Dictionary(Of String, Integer)(StringComparer.OrdinalIgnoreCase)
    ''' <summary>
    ''' One session per form; the entry is removed when the form closes.
    ''' </summary>
    Private ReadOnly Sessions As New Dictionary(Of Form, FloatingEntrySession)()

    ''' <summary>
    ''' Per-form state: the controls read when the report is opened manually, layout settings for
    ''' the button, the button and its tooltip, and whether the report is currently open.
    ''' </summary>
    Private Class FloatingEntrySession
        Public Owner As Form
        Public TransactionType As String
        Public CopyKey As String
        Public PartyIdControl As Control
        Public PartyNameControl As Control
        Public ProductIdControl As Control
        Public ProductNameControl As Control
        Public AnchorControl As Control
        Public HorizontalGap As Integer
        ''' <summary>
        ''' A negative value means no override, so PositionButton uses the anchor's top or 48.
        ''' </summary>
        Public TopOverride As Integer
        Public Button As Button
        Public ButtonToolTip As ToolTip
        ''' <summary>
        ''' True while the report is treated as open; scheduled updates are dropped while it is
        ''' False.
        ''' </summary>
        Public OpenedByButton As Boolean

        ''' <summary>
        ''' Combines the normalized type with the window handle, e.g. "purchase:132456", so timers
        ''' of different forms or types never collide.
        ''' </summary>
        Public ReadOnly Property DispatchKey As String
            Get
                Return TransactionType & ":" & Owner.Handle.ToInt64().ToString()
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Repeated calls for the same form only replace the control references and layout settings and
    ''' reposition the button. The transactionType of the first call therefore fixes TransactionType
    ''' and CopyKey. Returns Nothing for a missing or disposed form or on any exception.
    ''' </summary>
    Public Function EnsureButton(owner As Form, transactionType As String, partyIdControl As Control, partyNameControl As Control, productIdControl As Control, productNameControl As Control, Optional anchorControl As Control = Nothing, Optional horizontalGap As Integer = 8, Optional topOverride As Integer = -1) As Button
        Try
            Dim ownerCopy = owner
            If ownerCopy Is Nothing OrElse ownerCopy.IsDisposed Then Return Nothing

            Dim session As FloatingEntrySession = Nothing
            SyncLock DispatchLock
                If Sessions.TryGetValue(ownerCopy, session) Then
                    session.PartyIdControl = partyIdControl
                    session.PartyNameControl = partyNameControl
                    session.ProductIdControl = productIdControl
                    session.ProductNameControl = productNameControl
                    session.AnchorControl = anchorControl
                    session.HorizontalGap = horizontalGap
                    session.TopOverride = topOverride
                End If
            End SyncLock

            If session IsNot Nothing Then
                PositionButton(session)
                Return session.Button
            End If

            ' Null becomes "", then the value is trimmed and lowered, so " TransferIn " gives
            ' "transferin" and CopyKey "T"; every other value, including "", gets "P".
            Dim normalizedType = (If(transactionType, "")).Trim().ToLowerInvariant()
            Dim created As New FloatingEntrySession() With {
                .Owner = ownerCopy,
                .TransactionType = normalizedType,
                .CopyKey = If(normalizedType = "transferin", "T", "P"),
                .PartyIdControl = partyIdControl,
                .PartyNameControl = partyNameControl,
                .ProductIdControl = productIdControl,
                .ProductNameControl = productNameControl,
                .AnchorControl = anchorControl,
                .HorizontalGap = horizontalGap,
                .TopOverride = topOverride,
                .OpenedByButton = False
            }

            ' Equal size, minimum and maximum keep layout from stretching the button; the
            ' Top/Right anchor holds it against the right edge between PositionButton calls.
            created.Button = New Button() With {
                .Name = "btnFlotingReport",
                .Text = "FR",
                .Size = New Drawing.Size(36, 24),
                .MinimumSize = New Drawing.Size(36, 24),
                .MaximumSize = New Drawing.Size(36, 24),
                .TabStop = False,
                .Font = New Drawing.Font(ownerCopy.Font.FontFamily, 8.25!, Drawing.FontStyle.Bold),
                .FlatStyle = FlatStyle.Flat,
                .TextAlign = Drawing.ContentAlignment.MiddleCenter,
                .Cursor = Cursors.Hand,
                .Anchor = AnchorStyles.Top Or AnchorStyles.Right,
                .AccessibleName = "Floating Report"
            }
            created.Button.FlatAppearance.BorderSize = 1
            ApplySoftButtonAppearance(ownerCopy, created.Button, Drawing.Color.FromArgb(205, 31, 133))
            created.ButtonToolTip = New ToolTip() With {
                .InitialDelay = 350,
                .ReshowDelay = 100,
                .AutoPopDelay = 10000,
                .ShowAlways = True
            }
            RefreshButtonToolTip(created)
            ' The handlers capture this session object directly, so they keep working without a
            ' lookup in Sessions.
            AddHandler created.Button.Click, Sub(sender As Object, e As EventArgs) ToggleSession(created)
            AddHandler ownerCopy.Resize, Sub(sender As Object, e As EventArgs) PositionButton(created)
            AddHandler ownerCopy.FormClosed, Sub(sender As Object, e As FormClosedEventArgs) ReleaseSession(created)

            SyncLock DispatchLock
                Sessions(ownerCopy) = created
            End SyncLock

            ' Added first so the owner conversion in PositionButton applies, then brought to front
            ' so it draws above existing controls.
            ownerCopy.Controls.Add(created.Button)
            PositionButton(created)
            created.Button.BringToFront()
            Return created.Button
        Catch
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Entry point for selection changes. Returns silently unless the form has a session, the
    ''' report was opened by the button, and the type matches the session's type after trimming,
    ''' ignoring case.
    ''' </summary>
    Public Sub Schedule(owner As Form, transactionType As String, partyId As String, partyName As String, productId As String, productName As String)
        Try
            If owner Is Nothing OrElse owner.IsDisposed Then Return

            Dim session As FloatingEntrySession = Nothing
            SyncLock DispatchLock
                If Not Sessions.TryGetValue(owner, session) Then Return
                If Not session.OpenedByButton Then Return
                If Not String.Equals(session.TransactionType, (If(transactionType, "")).Trim(), StringComparison.OrdinalIgnoreCase) Then Return
            End SyncLock

            ' Val reads a leading number, so "" and "abc" give 0 and "12x" gives 12; nothing is
            ' sent only when both ids are zero or less, e.g. partyId "0" with productId "".
            If Val(partyId) <= 0R AndAlso Val(productId) <= 0R Then Return

            ScheduleDispatch(session, partyId, partyName, productId, productName)
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Flips between open and closed. Opening reads the product id from the product control's
    ''' AccessibleDescription but the other three values from Text. A failed Dispatch or any
    ''' exception leaves the session closed, and the button is refreshed so its tooltip matches the
    ''' state.
    ''' </summary>
    Private Sub ToggleSession(session As FloatingEntrySession)
        Try
            If session Is Nothing OrElse session.Owner Is Nothing OrElse session.Owner.IsDisposed Then Return

            If session.OpenedByButton Then
                session.OpenedByButton = False
                ' Dropping the queued timer before closing keeps a pending selection update from
                ' being sent after the close.
                CancelPendingDispatch(session.DispatchKey)
                SendClose(session.CopyKey)
            Else
                ' Set before Dispatch so a Schedule call arriving meanwhile is accepted; reset
                ' below if the launch fails.
                session.OpenedByButton = True
                If Not Dispatch(
                    session,
                    ReadControlText(session.PartyIdControl),
                    ReadControlText(session.PartyNameControl),
                    ReadAccessibleDescription(session.ProductIdControl),
                    ReadControlText(session.ProductNameControl),
                    "manual"
                ) Then
                    session.OpenedByButton = False
                End If
            End If

            RefreshButton(session)
        Catch
            If session IsNot Nothing Then
                session.OpenedByButton = False
                RefreshButton(session)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Debounce: calls at 0 ms and 300 ms produce versions 1 and 2; the first timer is disposed,
    ''' and at 900 ms only version 2 dispatches. A callback already queued from a disposed timer is
    ''' discarded by the version check.
    ''' </summary>
    Private Sub ScheduleDispatch(session As FloatingEntrySession, partyId As String, partyName As String, productId As String, productName As String)
        Dim dispatchKey = session.DispatchKey

        SyncLock DispatchLock
            Dim dispatchVersion As Integer = 1
            If PendingVersions.ContainsKey(dispatchKey) Then
                dispatchVersion = PendingVersions(dispatchKey) + 1
            End If

            PendingVersions(dispatchKey) = dispatchVersion

            Dim existingTimer As System.Threading.Timer = Nothing
            If PendingTimers.TryGetValue(dispatchKey, existingTimer) Then
                existingTimer.Dispose()
            End If

            ' Due time 600 ms with period -1 makes the timer fire once; the lambda captures the
            ' values of this call.
            PendingTimers(dispatchKey) = New System.Threading.Timer(
                Sub(state)
                    CompleteScheduledDispatch(session, dispatchKey, dispatchVersion, partyId, partyName, productId, productName)
                End Sub,
                Nothing,
                600,
                -1
            )
        End SyncLock
    End Sub

    ''' <summary>
    ''' Runs on a thread-pool thread. Under the lock it confirms it is still the newest version,
    ''' removes its own timer and version, and rechecks that the report is open; Dispatch runs
    ''' outside the lock so starting a process does not block other callers.
    ''' </summary>
    Private Sub CompleteScheduledDispatch(session As FloatingEntrySession, dispatchKey As String, dispatchVersion As Integer, partyId As String, partyName As String, productId As String, productName As String)
        Try
            SyncLock DispatchLock
                If Not PendingVersions.ContainsKey(dispatchKey) OrElse PendingVersions(dispatchKey) <> dispatchVersion Then
                    Return
                End If

                Dim existingTimer As System.Threading.Timer = Nothing
                If PendingTimers.TryGetValue(dispatchKey, existingTimer) Then
                    existingTimer.Dispose()
                    PendingTimers.Remove(dispatchKey)
                End If

                PendingVersions.Remove(dispatchKey)

                If Not session.OpenedByButton Then Return
            End SyncLock

            Dispatch(session, partyId, partyName, productId, productName, "selection_changed")
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Returns False when the executable is not found or the launch throws. Only a manual click
    ''' asks for the optional package updater, so debounced updates never start it.
    ''' </summary>
    Private Function Dispatch(session As FloatingEntrySession, partyId As String, partyName As String, productId As String, productName As String, eventName As String) As Boolean
        Try
            Dim analyticsExe = ResolveAnalyticsExe()
            If analyticsExe = "" Then
                If String.Equals(eventName, "manual", StringComparison.OrdinalIgnoreCase) Then
                    common.LaunchMissingOptionalPackageUpdater("analytics")
                End If
                Return False
            End If

            ' Every value goes through Quote before the arguments are joined with spaces.
            Dim arguments As New List(Of String) From {
                "--copy", Quote(session.CopyKey),
                "--report-view", Quote("sale-summary"),
                "--event", Quote(eventName),
                "--transaction-type", Quote(session.TransactionType),
                "--database-dir", Quote(Application.StartupPath),
                "--owner-hwnd", Quote(session.Owner.Handle.ToInt64().ToString())
            }

            ' Id flags are added only for positive ids, while the four --sale-field pairs below
            ' are always sent, raw and possibly empty.
            If Val(partyId) > 0R Then
                arguments.AddRange({"--party-id", Quote(partyId)})
            End If
            If Val(productId) > 0R Then
                arguments.AddRange({"--product-id", Quote(productId)})
            End If

            arguments.AddRange({"--sale-field", Quote("partyId=" & partyId)})
            arguments.AddRange({"--sale-field", Quote("partyName=" & partyName)})
            arguments.AddRange({"--sale-field", Quote("productId=" & productId)})
            arguments.AddRange({"--sale-field", Quote("productName=" & productName)})

            StartAnalyticsProcess(analyticsExe, arguments)
            Return True
        Catch
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Starts the executable with --close for the given copy key; does nothing if the executable is
    ''' missing.
    ''' </summary>
    Private Sub SendClose(copyKey As String)
        Try
            Dim analyticsExe = ResolveAnalyticsExe()
            If analyticsExe = "" Then Return

            StartAnalyticsProcess(analyticsExe, New List(Of String) From {
                "--copy", Quote(copyKey),
                "--close"
            })
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Runs the executable hidden, without the shell, from its own folder, and does not wait for
    ''' it; disposing the Process object releases only the local handle, not the child process.
    ''' </summary>
    Private Sub StartAnalyticsProcess(analyticsExe As String, arguments As List(Of String))
        Dim processInfo As New ProcessStartInfo() With {
            .FileName = analyticsExe,
            .WorkingDirectory = IO.Path.GetDirectoryName(analyticsExe),
            .UseShellExecute = False,
            .CreateNoWindow = True,
            .WindowStyle = ProcessWindowStyle.Hidden,
            .Arguments = String.Join(" ", arguments.ToArray())
        }

        Dim startedProcess = Diagnostics.Process.Start(processInfo)
        If startedProcess IsNot Nothing Then startedProcess.Dispose()
    End Sub

    ''' <summary>
    ''' With an anchor, the button sits left of the anchor by HorizontalGap and level with its top:
    ''' anchor at X=300, width 36 and gap 8 give left 256. Without an anchor it sits 8 pixels from
    ''' the right edge at top 48. A non-negative TopOverride replaces the top in both cases.
    ''' </summary>
    Private Sub PositionButton(session As FloatingEntrySession)
        Try
            If session Is Nothing OrElse session.Button Is Nothing OrElse session.Button.IsDisposed Then Return
            If session.Owner Is Nothing OrElse session.Owner.IsDisposed Then Return

            Dim desiredLeft As Integer
            Dim desiredTop As Integer
            If session.AnchorControl IsNot Nothing AndAlso Not session.AnchorControl.IsDisposed Then
                Dim anchorLocation = session.AnchorControl.Location
                If session.AnchorControl.Parent IsNot Nothing Then
                    ' Location is relative to the anchor's parent, so it is mapped through screen
                    ' coordinates into the owner's client area for anchors inside nested
                    ' containers.
                    anchorLocation = session.Owner.PointToClient(session.AnchorControl.Parent.PointToScreen(session.AnchorControl.Location))
                End If
                desiredLeft = anchorLocation.X - session.Button.Width - session.HorizontalGap
                desiredTop = If(session.TopOverride >= 0, session.TopOverride, anchorLocation.Y)
            Else
                desiredLeft = session.Owner.ClientSize.Width - session.Button.Width - 8
                desiredTop = If(session.TopOverride >= 0, session.TopOverride, 48)
            End If

            ' Keeps the button on the form: anchor X=20 gives 20-36-8=-24, clamped to 4.
            session.Button.Left = Math.Max(4, desiredLeft)
            session.Button.Top = Math.Max(4, desiredTop)
            session.Button.Visible = True
            session.Button.BringToFront()
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Restores text, colours and enabled state after a toggle and rebuilds the tooltip for the new
    ''' open or closed state.
    ''' </summary>
    Private Sub RefreshButton(session As FloatingEntrySession)
        Try
            If session Is Nothing OrElse session.Button Is Nothing OrElse session.Button.IsDisposed Then Return
            session.Button.Text = "FR"
            ApplySoftButtonAppearance(session.Owner, session.Button, Drawing.Color.FromArgb(205, 31, 133))
            session.Button.Enabled = True
            RefreshButtonToolTip(session)
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Builds one description used for both the accessible description and the tooltip; unknown
    ''' types read "current transaction".
    ''' </summary>
    Private Sub RefreshButtonToolTip(session As FloatingEntrySession)
        Try
            If session Is Nothing OrElse session.Button Is Nothing OrElse session.Button.IsDisposed Then Return

            Dim transactionLabel As String
            Select Case session.TransactionType
                Case "purchase"
                    transactionLabel = "purchase"
                Case "transferin"
                    transactionLabel = "transfer-in"
                Case Else
                    transactionLabel = "current transaction"
            End Select

            Dim actionText As String = If(
                session.OpenedByButton,
                "Click to close the live floating report.",
                "Click to open the live floating report."
            )

            Dim descriptionText As String =
                "Floating Report (FR)" & Environment.NewLine &
                actionText & Environment.NewLine &
                "It shows the current party and product details for this " & transactionLabel & " and updates when your selection changes."

            session.Button.AccessibleDescription = descriptionText
            If session.ButtonToolTip IsNot Nothing Then
                session.ButtonToolTip.SetToolTip(session.Button, descriptionText)
            End If
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Tints the button from the owner's background: 18% accent for the face, 27% on hover, 36%
    ''' when pressed, 38% for the border, and text at 68% accent over black.
    ''' </summary>
    Friend Sub ApplySoftButtonAppearance(owner As Control, button As Button, accentColor As Drawing.Color)
        Try
            If button Is Nothing OrElse button.IsDisposed Then Return

            Dim baseColor = Drawing.SystemColors.Control
            If owner IsNot Nothing AndAlso Not owner.IsDisposed Then
                baseColor = owner.BackColor
            End If

            ' An empty or partly transparent background falls back to the system control colour,
            ' since the blend keeps only RGB and would drop the transparency.
            If baseColor.IsEmpty OrElse baseColor.A < 255 Then
                baseColor = Drawing.SystemColors.Control
            End If

            button.UseVisualStyleBackColor = False
            button.BackColor = BlendButtonColor(baseColor, accentColor, 18)
            button.ForeColor = BlendButtonColor(Drawing.Color.Black, accentColor, 68)
            button.FlatAppearance.BorderColor = BlendButtonColor(baseColor, accentColor, 38)
            button.FlatAppearance.MouseOverBackColor = BlendButtonColor(baseColor, accentColor, 27)
            button.FlatAppearance.MouseDownBackColor = BlendButtonColor(baseColor, accentColor, 36)
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Linear mix per channel with the percent clamped to 0..100; the result is always opaque.
    ''' White with accent (205,31,133) at 18% gives R=(255*82+205*18)/100=246, G=214.68 rounded to
    ''' 215, B=233.04 rounded to 233.
    ''' </summary>
    Private Function BlendButtonColor(backgroundColor As Drawing.Color, accentColor As Drawing.Color, accentPercent As Integer) As Drawing.Color
        Dim normalizedPercent = Math.Max(0, Math.Min(100, accentPercent))
        Dim backgroundPercent = 100 - normalizedPercent

        Return Drawing.Color.FromArgb(
            CInt((backgroundColor.R * backgroundPercent + accentColor.R * normalizedPercent) / 100),
            CInt((backgroundColor.G * backgroundPercent + accentColor.G * normalizedPercent) / 100),
            CInt((backgroundColor.B * backgroundPercent + accentColor.B * normalizedPercent) / 100)
        )
    End Function

    ''' <summary>
    ''' Runs on FormClosed: cancels any pending update, closes the report if it is open, disposes
    ''' the tooltip and removes the form's session.
    ''' </summary>
    Private Sub ReleaseSession(session As FloatingEntrySession)
        Try
            If session Is Nothing Then Return

            CancelPendingDispatch(session.DispatchKey)
            If session.OpenedByButton Then SendClose(session.CopyKey)
            session.OpenedByButton = False

            If session.ButtonToolTip IsNot Nothing Then
                session.ButtonToolTip.Dispose()
                session.ButtonToolTip = Nothing
            End If

            SyncLock DispatchLock
                If session.Owner IsNot Nothing Then
                    Sessions.Remove(session.Owner)
                End If
            End SyncLock
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Removing the version as well as the timer makes a callback that is already queued fail its
    ''' check in CompleteScheduledDispatch.
    ''' </summary>
    Private Sub CancelPendingDispatch(dispatchKey As String)
        SyncLock DispatchLock
            Dim existingTimer As System.Threading.Timer = Nothing
            If PendingTimers.TryGetValue(dispatchKey, existingTimer) Then
                existingTimer.Dispose()
                PendingTimers.Remove(dispatchKey)
            End If
            PendingVersions.Remove(dispatchKey)
        End SyncLock
    End Sub

    ''' <summary>
    ''' Returns "" for a missing or disposed control or if reading the text throws, so callers never
    ''' receive Nothing.
    ''' </summary>
    Private Function ReadControlText(sourceControl As Control) As String
        Try
            If sourceControl Is Nothing OrElse sourceControl.IsDisposed Then Return ""
            Return If(sourceControl.Text, "")
        Catch
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Same contract as ReadControlText, but reads AccessibleDescription, which ToggleSession uses
    ''' for the product id.
    ''' </summary>
    Private Function ReadAccessibleDescription(sourceControl As Control) As String
        Try
            If sourceControl Is Nothing OrElse sourceControl.IsDisposed Then Return ""
            Return If(sourceControl.AccessibleDescription, "")
        Catch
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Checks the flat layout first, then the nested folder; "" means neither exists and is the
    ''' value callers test for.
    ''' </summary>
    Private Function ResolveAnalyticsExe() As String
        Dim directPath As String = IO.Path.Combine(Application.StartupPath, "Analytics", "FlotingReportSystem.exe")
        If IO.File.Exists(directPath) Then Return directPath

        Dim nestedPath As String = IO.Path.Combine(Application.StartupPath, "Analytics", "FlotingReportSystem", "FlotingReportSystem.exe")
        If IO.File.Exists(nestedPath) Then Return nestedPath

        Return ""
    End Function

    ''' <summary>
    ''' Wraps the value in double quotes and doubles any embedded quote: ab"c becomes "ab""c", and
    ''' Nothing becomes "".
    ''' </summary>
    Private Function Quote(value As String) As String
        Return """" & (If(value, "")).Replace("""", """""") & """"
    End Function
End Module
