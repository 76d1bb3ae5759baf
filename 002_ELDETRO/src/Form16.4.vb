' Handles entry in Form16's text boxes (date fields bounded by the financial year in Mytable1000,
' an amount field and a party-name field with master lookups) and adds a GST lookup button beside
' Text14. A lookup runs in a fixed order: InitializeGstBrowserButton creates the button,
' GstBrowserButton_Click starts the request through GstBrowserInterop and starts a polling timer,
' GstBrowserResultTimer_Tick reads and checks the result, and ApplyGstBrowserResult copies it into
' the fields. The click and tick handlers share the request id, result path, start time and timer
' through form fields, and StopGstBrowserResultTimer ends every lookup by releasing the timer and
' re-enabling the button.
Option Strict Off
Option Explicit On
Imports System.ComponentModel
Imports DateFormatDll

Partial Friend Class Form16
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Accepts a blank date mask or a valid date, then checks the date against a window around the
    ''' financial year; each failure keeps focus here by setting eventArgs.Cancel.
    ''' </summary>
    Private Sub Text16_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text16.Validating
        ' Any runtime error, such as a failed conversion of a year field, moves on to the next
        ' statement instead of raising.
        On Error Resume Next
        Dim Cancel As Boolean

        If Not IsDate(Text16.Text) Then
            ' A blank mask is allowed to pass; any other text that is not a date cancels the
            ' leave.
            Cancel = IsMaskDateBlank(Text16)
            If Not Cancel Then
                eventArgs.Cancel = True
                Text16.Focus()
            End If
        Else
            Text16.Text = DateFormat(Text16)
        End If

        ' Both range checks are skipped for a blank entry, because removing the slashes and spaces
        ' leaves an empty string.
        Dim YEAR_FRDATE As Date
        YEAR_FRDATE = Nothing
        If Text16.Text.Replace("/", "").Trim = "" Then
        Else
            ' The lower bound is yearfrom minus ten years, so for yearfrom 01/04/2024 any date
            ' before 01/04/2014 is rejected.
            YEAR_FRDATE = Convert.ToDateTime(Mytable1000.Fields!yearfrom.Value).AddYears(-10)
            ' With Option Strict Off, the text is converted to a Date for this comparison.
            If Text16.Text < YEAR_FRDATE Then
                MsgBox("The  Date Must Be Three Year Before  Financial Year")
                eventArgs.Cancel = True
                Text16.Focus()
            End If
        End If

        If Text16.Text.Replace("/", "").Trim = "" Then
        Else
            ' The upper bound is yearto plus three years, so for yearto 31/03/2025 any date after
            ' 31/03/2028 is rejected.
            YEAR_FRDATE = Convert.ToDateTime(Mytable1000.Fields!yearto.Value).AddYears(3)
            If Text16.Text > YEAR_FRDATE Then
                MsgBox("The  Date Must Be Three Year After  Financial Year")
                eventArgs.Cancel = True
                Text16.Focus()
            End If
        End If

        ' This resets only the local flag; the eventArgs.Cancel value set above is unchanged.
        Cancel = False
    End Sub

    Private Sub Text17_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text17.Enter
        On Error Resume Next
        Text17.BackColor = System.Drawing.Color.Lime
        Text17.SelectAll()
    End Sub

    ''' <summary>
    ''' PageDown and PageUp without Shift jump to fixed fields, and the Up arrow sends Shift+Tab to
    ''' move to the previous control in tab order.
    ''' </summary>
    Private Sub Text17_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text17.KeyDown
        On Error Resume Next
        If eventArgs.KeyCode = Keys.PageDown And eventArgs.Shift = False Then TxtBillingOn.Focus()
        If eventArgs.KeyCode = Keys.PageUp And eventArgs.Shift = False Then Text1.Focus()
        If eventArgs.KeyCode = Keys.Up Then SendKeys.Send("+{Tab}")
    End Sub

    ''' <summary>
    ''' Enter behaves like Tab, so the user can move through the fields with Return.
    ''' </summary>
    Private Sub Text17_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text17.KeyPress
        On Error Resume Next
        If Asc(eventArgs.KeyChar) = System.Windows.Forms.Keys.Return Then
            SendKeys.Send("{tab}")
        End If
    End Sub

    Private Sub Text17_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text17.Leave
        On Error Resume Next
        Text17.BackColor = System.Drawing.Color.White
    End Sub

    ''' <summary>
    ''' Blank text passes, and non-numeric text or a negative value cancels the leave; an accepted
    ''' number is rewritten with two decimals, so 12.5 becomes 12.50 and 0 becomes 0.00.
    ''' </summary>
    Private Sub Text17_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text17.Validating
        On Error Resume Next
        If Not IsNumeric(Text17.Text) Then
            If Text17.Text.Trim.Length > 0 Then eventArgs.Cancel = True
        Else
            If Val(Text17.Text) < 0 Then
                eventArgs.Cancel = True
            Else
                Text17.Text = Format(Val(Text17.Text), "########0.00")
            End If
        End If
    End Sub

    Private Sub Text18_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text18.Enter
        On Error Resume Next
        Text18.SelectAll()
        Text18.BackColor = System.Drawing.Color.Lime
    End Sub

    Private Sub Text18_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text18.KeyDown
        On Error Resume Next
        If eventArgs.KeyCode = Keys.PageDown And eventArgs.Shift = False Then TxtBillingOn.Focus()
        If eventArgs.KeyCode = Keys.PageUp And eventArgs.Shift = False Then Text1.Focus()
        If eventArgs.KeyCode = Keys.Up Then SendKeys.Send("+{Tab}")
    End Sub

    Private Sub Text18_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text18.KeyPress
        On Error Resume Next
        If Asc(eventArgs.KeyChar) = System.Windows.Forms.Keys.Return Then SendKeys.Send("{tab}")
    End Sub

    Private Sub Text18_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text18.Leave
        On Error Resume Next
        Text18.BackColor = System.Drawing.Color.White
    End Sub

    ''' <summary>
    ''' Same pattern as Text16, but the window runs from ten years before yearfrom up to yearto
    ''' itself.
    ''' </summary>
    Private Sub Text18_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text18.Validating
        On Error Resume Next
        If Not IsDate(Text18.Text) Then
            Dim Cancel As Boolean = IsMaskDateBlank(Text18)
            If Not Cancel Then
                eventArgs.Cancel = True
                Text18.Focus()
            End If
        Else
            Text18.Text = DateFormat(Text18)
        End If

        Dim YEAR_FRDATE As Date
        YEAR_FRDATE = Nothing
        If Text18.Text.Replace("/", "").Trim = "" Then
        Else
            ' AddYears(0) keeps the bound at yearto, so any date after the end of the financial
            ' year is rejected.
            YEAR_FRDATE = Convert.ToDateTime(Mytable1000.Fields!yearto.Value).AddYears(0)
            If Text18.Text > YEAR_FRDATE Then
                MsgBox("               PLEASE !!!" & Chr(13) & "Date In Range Of Financial Year.")
                eventArgs.Cancel = True
                Text18.Focus()
            End If
        End If

        If Text18.Text.Replace("/", "").Trim = "" Then
        Else
            YEAR_FRDATE = Convert.ToDateTime(Mytable1000.Fields!yearfrom.Value).AddYears(-10)
            If Text18.Text < YEAR_FRDATE Then
                MsgBox("The Opening Date Must Be Ten Year Before  Financial Year")
                eventArgs.Cancel = True
                Text18.Focus()
            End If
        End If
    End Sub

    Private Sub Text19_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text19.Enter
        On Error Resume Next
        Text19.BackColor = System.Drawing.Color.Lime
        Text19.SelectAll()
    End Sub

    Private Sub Text19_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text19.KeyDown
        On Error Resume Next
        If eventArgs.KeyCode = Keys.PageDown And eventArgs.Shift = False Then TxtType.Focus()
        If eventArgs.KeyCode = Keys.PageUp And eventArgs.Shift = False Then TxtMsrInfo.Focus()
        If eventArgs.KeyCode = Keys.Up Then SendKeys.Send("+{Tab}")

        ' Because And binds tighter than Or, this matches F2 with or without modifiers, Insert, or
        ' Ctrl+D, and each of these opens the master lookup for Text19.
        If eventArgs.KeyCode = Keys.F2 And eventArgs.Shift = True Or eventArgs.KeyCode = Keys.F2 Or eventArgs.KeyCode = Keys.F2 And eventArgs.Control = True Or eventArgs.KeyCode = Keys.F2 And eventArgs.Alt = True Or eventArgs.KeyCode = Keys.Insert Or eventArgs.KeyCode = Keys.D And eventArgs.Control = True Then
            Call GetNMaster(eventArgs.KeyCode, eventArgs, Me, Text19)
        End If
        ' Shift+F2 also meets the condition above, so it runs GetNMaster first and then this
        ' narration call.
        If eventArgs.KeyCode = Keys.F2 And eventArgs.Shift = True Then
            Call SK_GetNarration_PMS("party", "bname", Text19, Text19.SelectedText.Length, 0)
        End If

        ' Escape jumps straight to Text27.
        If eventArgs.KeyCode = Keys.Escape Then Text27.Focus()
    End Sub

    Private Sub Text19_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text19.KeyPress
        On Error Resume Next
        ' Lowercase letters a to z (codes 97 to 122) are turned into capitals as they are typed,
        ' so g is stored as G; all other characters pass through unchanged.
        If Not (Asc(eventArgs.KeyChar) >= 97 And Asc(eventArgs.KeyChar) <= 122) Then
        Else
            eventArgs.KeyChar = eventArgs.KeyChar.ToString().ToUpper()
        End If
        If Asc(eventArgs.KeyChar) = System.Windows.Forms.Keys.Return Then SendKeys.Send("{tab}")
    End Sub

    Private Sub Text19_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text19.Leave
        On Error Resume Next
        Text19.BackColor = System.Drawing.Color.White
    End Sub
    Private Sub Text2_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text2.Enter
        On Error Resume Next
        Text2.BackColor = System.Drawing.Color.Lime
        ' The text is selected on entry only while Sk_FrmMList is hidden.
        If Sk_FrmMList.Visible = False Then Text2.SelectAll()
    End Sub

    ''' <summary>
    ''' Safe to call more than once: if the button already exists, only its visibility is synced
    ''' with the marker; otherwise it is built only when the marker is enabled.
    ''' </summary>
    Private Sub InitializeGstBrowserButton()
        If Not (Me.gstBrowserButton Is Nothing) Then
            Me.gstBrowserButton.Visible = GstBrowserInterop.IsEnabledByHumanMarker()
            Return
        End If
        If Not GstBrowserInterop.IsEnabledByHumanMarker() Then
            Return
        End If

        ' Text14 gives up 25 pixels (a 23-pixel button plus a 2-pixel gap) but never shrinks below
        ' 80, so a 200-pixel box becomes 175 and the button sits 2 pixels to its right.
        Me.Text14.Width = Math.Max(80, Me.Text14.Width - 23 - 2)
        ' CausesValidation False lets a click run without firing Validating on the focused box,
        ' and TabStop False keeps the button out of keyboard navigation.
        Me.gstBrowserButton = New Button() With {
            .Name = "btnGstBrowserLookup",
            .Location = New System.Drawing.Point(Me.Text14.Right + 2, Me.Text14.Top),
            .Size = New System.Drawing.Size(23, Me.Text14.Height),
            .BackColor = System.Drawing.Color.FromArgb(90, 175, 245),
            .FlatStyle = System.Windows.Forms.FlatStyle.Popup,
            .CausesValidation = False,
            .TabStop = False,
            .Cursor = Cursors.Hand,
            .Visible = True
        }
        Me.ToolTip1.SetToolTip(Me.gstBrowserButton, "Check cache first; if needed open official GST website. CAPTCHA is entered by a human.")
        AddHandler Me.gstBrowserButton.Click, AddressOf GstBrowserButton_Click
        AddHandler Me.gstBrowserButton.Paint, AddressOf GstBrowserButton_Paint
        ' The button is placed in Panel4 and brought to the front so that it draws above the
        ' narrowed Text14.
        Me.Panel4.Controls.Add(Me.gstBrowserButton)
        Me.gstBrowserButton.BringToFront()
    End Sub

    ''' <summary>
    ''' Draws a white globe icon: an outer ellipse, two half-arcs that form a meridian, and a
    ''' horizontal equator through the middle.
    ''' </summary>
    Private Sub GstBrowserButton_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs)
        e.Graphics.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
        ' The rectangle is inset by 4 and 3 pixels and sized to leave a margin on every side of
        ' the button face.
        Dim rect As New System.Drawing.Rectangle(4, 3, Me.gstBrowserButton.Width - 9, Me.gstBrowserButton.Height - 7)
        Using pen As New System.Drawing.Pen(System.Drawing.Color.White, 1.5F)
            e.Graphics.DrawEllipse(pen, rect)
            e.Graphics.DrawArc(pen, rect.X + 4, rect.Y, rect.Width - 8, rect.Height, 90, 180)
            e.Graphics.DrawArc(pen, rect.X + 4, rect.Y, rect.Width - 8, rect.Height, 270, 180)
            e.Graphics.DrawLine(pen, rect.Left + 1, rect.Top + (rect.Height \ 2), rect.Right - 1, rect.Top + (rect.Height \ 2))
        End Using
    End Sub

    Private Sub GstBrowserButton_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        ' The marker is checked again on every click, so the button hides itself if the feature
        ' has been turned off since the form was built.
        If Not GstBrowserInterop.IsEnabledByHumanMarker() Then
            Me.gstBrowserButton.Visible = False
            Return
        End If

        ' A blank GSTIN is allowed and leaves the user to type it on the website; a non-blank one
        ' must pass IsValidGstNo first.
        Dim gstNo As Object = Me.Text14.Text.Trim().ToUpperInvariant()
        Dim hasGstNo As Object = Not String.IsNullOrWhiteSpace(gstNo)
        If hasGstNo AndAlso Not IsValidGstNo(gstNo) Then
            MessageBox.Show("Enter a valid 15-character GSTIN before opening the browser.", "GST lookup", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Me.Text14.Focus()
            Return
        End If

        If hasGstNo Then
            Me.TxtPartyType.Text = "REGULAR(REGISTERED)"
            ' Characters 3 to 12 of a GSTIN (Substring(2, 10)) are the PAN, which follows the
            ' two-digit state code.
            Me.Txtpancadno.Text = gstNo.Substring(2, 10)
        End If

        ' The GUID in N format is 32 hex digits without hyphens; the tick handler uses it to
        ' accept only the result that belongs to this request.
        Dim requestId As Object = Guid.NewGuid().ToString("N")
        Me.gstBrowserRequestId = requestId
        Me.gstBrowserResultPath = GstBrowserInterop.CreateResultPath(requestId)
        Me.gstBrowserRequestStartedAt = Date.Now
        Dim message As String = String.Empty
        Dim started As Boolean = GstBrowserInterop.StartGstLookup(gstNo, requestId, Me.gstBrowserResultPath, message)
        ' If the lookup cannot start, no timer is created and the button stays enabled; a blank
        ' message is not shown.
        If Not started Then
            If Not String.IsNullOrWhiteSpace(message) Then
                MessageBox.Show(message, "GST lookup", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
            Return
        End If
        ' The button stays disabled until StopGstBrowserResultTimer runs, which blocks a second
        ' lookup while one is pending.
        Me.gstBrowserButton.Enabled = False

        ' A leftover timer is stopped and disposed so that only one poller ever reads the result
        ' path.
        If Not Me.gstBrowserResultTimer Is Nothing Then
            Me.gstBrowserResultTimer.Stop()
            Me.gstBrowserResultTimer.Dispose()
        End If

        ' A Windows Forms timer ticks on the UI thread, so the tick handler can update controls
        ' directly; it polls every 700 ms.
        Me.gstBrowserResultTimer = New Timer() With {
            .Interval = 700
        }
        AddHandler Me.gstBrowserResultTimer.Tick, AddressOf GstBrowserResultTimer_Tick
        Me.gstBrowserResultTimer.Start()
        Me.ToolTip1.SetToolTip(Me.gstBrowserButton, If(hasGstNo, "GST lookup is running. If the official site opens, enter CAPTCHA yourself and click Search.", "GST website is open. Enter GSTIN and CAPTCHA yourself, then click Search."))
    End Sub

    Private Sub GstBrowserResultTimer_Tick(ByVal sender As Object, ByVal e As System.EventArgs)
        ' The lookup is abandoned 30 minutes after the click that started it.
        If Date.Now.Subtract(Me.gstBrowserRequestStartedAt).TotalMinutes > 30 Then
            StopGstBrowserResultTimer()
            MessageBox.Show("GST lookup timed out. You can click the browser icon to try again.", "GST lookup", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return
        End If

        Dim result As GstBrowserResult = Nothing
        Dim readError As String = String.Empty
        ' A false return with an empty readError means the result is not ready yet, so polling
        ' continues; a non-empty error ends the lookup.
        If Not GstBrowserInterop.TryReadResult(Me.gstBrowserResultPath, result, readError) Then
            If readError <> String.Empty Then
                StopGstBrowserResultTimer()
                MessageBox.Show(readError, "GST lookup", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
            Return
        End If

        ' Once a result has been read, polling stops whether the result is accepted or rejected.
        StopGstBrowserResultTimer()
        If Not String.Equals(result.Status, "completed", StringComparison.OrdinalIgnoreCase) OrElse result.Taxpayer Is Nothing Then
            ' A null message from the result falls back to a fixed text.
            MessageBox.Show(If(result.Message, "GST lookup did not complete."), "GST lookup", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Return
        End If

        ' The result must match on every point: the current request id, the taxpayer-search
        ' workflow, the GSTIN now in Text14 (checked only when Text14 is non-blank), a valid GSTIN
        ' with a valid checksum, the portal verification flag, and an official HTTPS source.
        Dim expectedGstNo As String = Me.Text14.Text.Trim().ToUpperInvariant()
        Dim requestedGstNo As String = If(result.Taxpayer.Gstin, String.Empty).Trim().ToUpperInvariant()
        If Not String.Equals(result.RequestId, Me.gstBrowserRequestId, StringComparison.OrdinalIgnoreCase) OrElse
           Not String.Equals(result.WorkflowId, "in-gst-taxpayer-search", StringComparison.OrdinalIgnoreCase) OrElse
           (expectedGstNo <> String.Empty AndAlso Not String.Equals(requestedGstNo, expectedGstNo, StringComparison.OrdinalIgnoreCase)) OrElse
           Not IsValidGstNo(requestedGstNo) OrElse Not result.Taxpayer.ChecksumValid OrElse Not result.VerifiedByGovernmentPortal OrElse
           Not IsOfficialGstVerificationUrl(result.VerificationSourceUrl) Then
            MessageBox.Show("PMS Online Bridge returned a GST result that does not match this request.", "GST lookup", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Return
        End If

        ApplyGstBrowserResult(result)
        ' FromCache only chooses the wording of the message; cached and live results are applied
        ' the same way.
        Dim sourceLabel As Object = If(result.FromCache, "PmsPortalData public cache", "official GST website")
        MessageBox.Show("GST information filled from " & sourceLabel & ". Please review it before saving the account.", "GST lookup", MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

    Private Shared Function IsOfficialGstVerificationUrl(ByVal sourceUrl As String) As Boolean
        Dim result As Uri = Nothing
        If Not Uri.TryCreate(sourceUrl, UriKind.Absolute, result) Then Return False
        Return result.Scheme.Equals(Uri.UriSchemeHttps, StringComparison.OrdinalIgnoreCase) AndAlso
               result.Host.Equals("services.gst.gov.in", StringComparison.OrdinalIgnoreCase)
    End Function

    ''' <summary>
    ''' Setting the field to Nothing after disposal stops the next click from disposing the same
    ''' timer again.
    ''' </summary>
    Private Sub StopGstBrowserResultTimer()
        If Not Me.gstBrowserResultTimer Is Nothing Then
            Me.gstBrowserResultTimer.Stop()
            Me.gstBrowserResultTimer.Dispose()
            Me.gstBrowserResultTimer = Nothing
        End If

        If Not Me.gstBrowserButton Is Nothing Then
            Me.gstBrowserButton.Enabled = True
            Me.ToolTip1.SetToolTip(Me.gstBrowserButton, "Check cache first; if needed open official GST website. CAPTCHA is entered by a human.")
        End If
    End Sub

    ''' <summary>
    ''' The fields are filled through late binding on an Object, allowed by Option Strict Off; blank
    ''' values from the result leave the existing field text in place.
    ''' </summary>
    Private Sub ApplyGstBrowserResult(ByVal result As GstBrowserResult)
        Dim taxpayer As Object = result.Taxpayer
        ' The flag stays raised while the fields are written, and the Finally block clears it even
        ' if a write throws.
        Me.isApplyingGstBrowserResult = True
        Try
            Me.TxtPartyType.Text = GetPmsGstRegistrationType(taxpayer.TaxpayerType)
            If Not String.IsNullOrWhiteSpace(taxpayer.Pan) Then
                Me.Txtpancadno.Text = taxpayer.Pan.Trim().ToUpperInvariant()
            End If
            If Not String.IsNullOrWhiteSpace(taxpayer.StateCode) Then
                Me.txtstateno.Text = taxpayer.StateCode.Trim()
            End If

            ' The trade name is used when present, falling back to the legal name, and it fills
            ' both Text2 and Text34.
            Dim partyName As Object = If(String.IsNullOrWhiteSpace(taxpayer.TradeName), taxpayer.LegalName, taxpayer.TradeName)
            If Not String.IsNullOrWhiteSpace(partyName) Then
                Me.Text2.Text = partyName.Trim()
                Me.Text34.Text = partyName.Trim()
            End If

            If Not String.IsNullOrWhiteSpace(taxpayer.PrincipalPlaceOfBusiness) Then
                ApplyOfficialGstAddress(taxpayer.PrincipalPlaceOfBusiness, taxpayer.StateCode)
            End If

            ' Text14 is written last with the normalized GSTIN from the result.
            Me.Text14.Text = taxpayer.Gstin.Trim().ToUpperInvariant()
        Finally
            Me.isApplyingGstBrowserResult = False
        End Try
    End Sub

    ''' <summary>
    ''' Searches the type text case-insensitively, checking composition before uin, so Composition
    ''' gives COMPOSITION(REGISTERED) and UIN Holder gives UIN.
    ''' </summary>
    Private Shared Function GetPmsGstRegistrationType(ByVal taxpayerType As String) As String
        If Not String.IsNullOrWhiteSpace(taxpayerType) Then
            If taxpayerType.IndexOf("composition", StringComparison.OrdinalIgnoreCase) >= 0 Then Return "COMPOSITION(REGISTERED)"
            If taxpayerType.IndexOf("uin", StringComparison.OrdinalIgnoreCase) >= 0 Then Return "UIN"
        End If

        ' Blank, null or any other type text defaults to a regular registration.
        Return "REGULAR(REGISTERED)"
    End Function

End Class
