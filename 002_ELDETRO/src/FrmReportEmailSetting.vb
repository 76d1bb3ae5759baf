' Lets a user view, validate, save and test-send the email address that receives their reports,
' stored per user through ReportEmailPreferenceRepository. The constructor builds the controls
' first and then LoadValues fills them, so LoadValues and UpdateTestButton can rely on
' RecipientText, StatusLabel and TestButton already existing. Both Save and Send Test Email go
' through SaveValues, so a test is sent only to an address that has passed validation and been
' saved. Provider settings are loaded from BrevoProviderSettingsStore each time they are needed,
' and the test button is enabled only when those settings report they are configured.
Imports System.Net

Public Class FrmReportEmailSetting

    Private ReadOnly _userName As String

    Public Sub New(userName As String)
        MyBase.New()
        ' A null user name becomes an empty string and surrounding spaces are removed, so " admin
        ' " and "admin" use the same stored preference and the user label never receives Nothing.
        _userName = If(userName, "").Trim()
        BuildScreen()
        LoadValues()
    End Sub

    Private Sub BuildScreen()
        Me.Text = "Report Email Setting"
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.StartPosition = FormStartPosition.CenterParent
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Font = New Drawing.Font("Segoe UI", 9)
        Me.ClientSize = New Drawing.Size(530, 320)

        Dim heading As New Label() With {.Text = "Report delivery email", .Left = 22, .Top = 18, .Width = 350, .Height = 26, .Font = New Drawing.Font(Me.Font, Drawing.FontStyle.Bold)}
        Dim userLabel As New Label() With {.Text = "PMS user", .Left = 22, .Top = 58, .Width = 155}
        Dim user As New Label() With {.Text = _userName, .Left = 186, .Top = 58, .Width = 315, .Font = New Drawing.Font(Me.Font, Drawing.FontStyle.Bold)}
        Dim recipientLabel As New Label() With {.Text = "Send reports to", .Left = 22, .Top = 94, .Width = 155}
        RecipientText = New TextBox() With {.Left = 186, .Top = 90, .Width = 315}
        StatusLabel = New Label() With {.Left = 186, .Top = 122, .Width = 315, .Height = 36, .ForeColor = Drawing.Color.DimGray}

        Me.Controls.AddRange(New Control() {heading, userLabel, user, recipientLabel, RecipientText, StatusLabel})

        Dim provider As New GroupBox() With {.Text = "Report email provider", .Left = 18, .Top = 162, .Width = 494, .Height = 96}
        Dim paramsLabel As New Label() With {.Text = "Sender (fixed)", .Left = 14, .Top = 30, .Width = 145}
        ' The sender shown is fixed display text; nothing in this form reads it from the provider
        ' settings.
        Dim sender As New Label() With {.Text = "Sample PMS Reports <reports@pms-reports.example>", .Left = 168, .Top = 27, .Width = 305, .Height = 22, .Font = New Drawing.Font(Me.Font, Drawing.FontStyle.Bold)}
        Dim configNote As New Label() With {.Text = "The Brevo API key is configured in the PMS build and is never shown here.", .Left = 168, .Top = 58, .Width = 305, .Height = 28, .ForeColor = Drawing.Color.DimGray}
        provider.Controls.Add(paramsLabel)
        provider.Controls.Add(sender)
        provider.Controls.Add(configNote)
        Me.Controls.Add(provider)

        ' One shared top coordinate keeps the three buttons on one row just below the provider
        ' group box, which ends at 162 + 96 = 258.
        Dim y As Integer = 270
        TestButton = New Button() With {.Text = "Send Test Email", .Left = 186, .Top = y, .Width = 125, .Height = 30}
        Dim saveButton As New Button() With {.Text = "Save", .Left = 321, .Top = y, .Width = 85, .Height = 30}
        Dim cancelBtn As New Button() With {.Text = "Cancel", .Left = 416, .Top = y, .Width = 85, .Height = 30, .DialogResult = DialogResult.Cancel}
        AddHandler TestButton.Click, AddressOf TestButton_Click
        AddHandler saveButton.Click, AddressOf SaveButton_Click
        Me.Controls.AddRange(New Control() {TestButton, saveButton, cancelBtn})
        ' Enter saves rather than sending a test, and Escape closes with DialogResult.Cancel
        ' without saving.
        Me.AcceptButton = saveButton
        Me.CancelButton = cancelBtn
    End Sub

    Private Sub LoadValues()
        Try
            Dim pref As ReportEmailPreference = ReportEmailPreferenceRepository.GetForUser(_userName)
            If pref IsNot Nothing Then
                RecipientText.Text = pref.RecipientEmail
                ' An empty LastTestedOn means the saved address has never been test-sent;
                ' otherwise the time is shown with a two-digit day, abbreviated month, 12-hour
                ' clock and AM/PM marker.
                StatusLabel.Text = If(pref.LastTestedOn.HasValue, "Last test sent: " & pref.LastTestedOn.Value.ToString("dd MMM yyyy hh:mm tt"), "Saved email has not been test-sent yet.")
            Else
                StatusLabel.Text = "Enter the email address that should receive this user's reports."
            End If
            ' Called here so the test button reflects configuration as soon as the form opens; any
            ' exception during loading, including from this call, is reported and the form still
            ' opens with whatever was filled.
            UpdateTestButton()
        Catch ex As Exception
            MessageBox.Show("Unable to load report email settings." & Environment.NewLine & ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub

    Private Sub UpdateTestButton()
        ' Settings are loaded afresh on each call instead of cached, so the button follows the
        ' current stored configuration after every test attempt.
        Dim provider As BrevoProviderSettings = BrevoProviderSettingsStore.Load()
        TestButton.Enabled = provider.IsConfigured()
        TestButton.Text = If(provider.IsConfigured(), "Send Test Email", "Test unavailable")
    End Sub

    Private Function SaveValues() As Boolean
        ' Validation happens before anything is written, so an invalid address never reaches the
        ' repository and focus returns to the box for correction.
        If Not ReportEmailValidator.IsValidAddress(RecipientText.Text) Then
            MessageBox.Show("Enter a valid report email address.", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            RecipientText.Focus()
            Return False
        End If

        ReportEmailPreferenceRepository.Save(_userName, RecipientText.Text)
        Return True
    End Function

    Private Sub SaveButton_Click(sender As Object, e As EventArgs)
        Try
            ' A validation failure returns without setting DialogResult, leaving the dialog open;
            ' repository errors are caught below and likewise keep it open.
            If Not SaveValues() Then Return
            Me.DialogResult = DialogResult.OK
            Me.Close()
        Catch ex As Exception
            MessageBox.Show("Unable to save report email settings." & Environment.NewLine & ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub

    Private Async Sub TestButton_Click(sender As Object, e As EventArgs)
        Try
            ' Saving first means the address tested is the one stored, and an invalid address is
            ' refused with the same message Save shows.
            If Not SaveValues() Then Return

            Dim provider As BrevoProviderSettings = BrevoProviderSettingsStore.Load()
            ' Checked again because configuration is read fresh at this point, independent of the
            ' state the button was given earlier.
            If Not provider.IsConfigured() Then
                MessageBox.Show("The Brevo API key is not configured in this PMS build. Please contact the system administrator.", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return
            End If

            TestButton.Enabled = False
            TestButton.Text = "Sending..."
            Me.UseWaitCursor = True

            ' The user name is HTML-encoded before it goes into the markup, so a name such as a<b
            ' appears as the text a&lt;b instead of altering the email body.
            Dim html As String = "<p>This is a test email from PMS.</p><p>Report delivery is configured for <strong>" & WebUtility.HtmlEncode(_userName) & "</strong>.</p>"
            Dim result As BrevoSendResult = Await BrevoEmailService.SendAsync(provider, RecipientText.Text, "PMS report email test", html, "")

            If result.Success Then
                ' Only a successful send records the test; the status text then uses the local
                ' clock rather than re-reading the stored value.
                ReportEmailPreferenceRepository.MarkTested(_userName)
                StatusLabel.Text = "Last test sent: " & DateTime.Now.ToString("dd MMM yyyy hh:mm tt")
                MessageBox.Show("Test email accepted by Brevo and queued for delivery.", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
                MessageBox.Show(result.ErrorMessage, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        Catch ex As Exception
            MessageBox.Show("Unable to send the test email." & Environment.NewLine & ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            Me.UseWaitCursor = False
            ' The Finally also runs after the early returns above, and UpdateTestButton restores
            ' both the enabled state and the text from the current configuration instead of
            ' re-enabling the button unconditionally.
            UpdateTestButton()
        End Try
    End Sub
End Class
