''' <summary>
''' Confirmation dialog that shows the report title and the recipient address and, on Send, passes
''' the caller's provider settings and report request to BrevoEmailService.SendAsync. The
''' constructor stores its arguments before calling BuildScreen, because building the screen reads
''' the request title and the recipient while creating labels. Change Email opens
''' FrmReportEmailSetting for the same user and, if that dialog returns OK, re-reads the stored
''' preference so a later send goes to the new address. The form ends with DialogResult.OK only
''' after the service reports success, and Cancel ends it with DialogResult.Cancel.
''' </summary>
Public Class FrmReportEmailConfirm

    Private ReadOnly _userName As String
    Private ReadOnly _provider As BrevoProviderSettings
    Private ReadOnly _request As ReportEmailRequest
    ''' <summary>
    ''' Not ReadOnly because ChangeButton_Click replaces it, and SendButton_Click reads it at click
    ''' time, so a changed address is the one the report goes to.
    ''' </summary>
    Private _recipientEmail As String

    Public Sub New(userName As String, recipientEmail As String, provider As BrevoProviderSettings, request As ReportEmailRequest)
        MyBase.New()
        _userName = userName
        _recipientEmail = recipientEmail
        _provider = provider
        _request = request
        BuildScreen()
    End Sub

    Private Sub BuildScreen()
        Me.Text = "Send Report by Email"
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.StartPosition = FormStartPosition.CenterParent
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        ' With the control box hidden, the title bar has no close button, so the dialog is left
        ' through Cancel or a successful send.
        Me.ControlBox = False
        Me.Font = New Drawing.Font("Segoe UI", 9)
        Me.ClientSize = New Drawing.Size(520, 225)

        Dim mailIcon As New PictureBox() With {.Left = 22, .Top = 25, .Width = 48, .Height = 48, .SizeMode = PictureBoxSizeMode.Zoom}
        ' A failure loading the icon resource is swallowed so the dialog still opens, with an
        ' empty picture box.
        Try
            mailIcon.Image = My.Resources.Resources.mailPng
        Catch
        End Try

        Dim heading As New Label() With {.Text = "Send this report by email?", .Left = 88, .Top = 24, .Width = 390, .Height = 28, .Font = New Drawing.Font("Segoe UI", 11, FontStyle.Bold)}
        Dim reportTitle As New Label() With {.Text = _request.ReportTitle, .Left = 88, .Top = 57, .Width = 405, .Height = 26, .ForeColor = Drawing.Color.FromArgb(21, 66, 129)}
        Dim recipientLabel As New Label() With {.Text = "Send to", .Left = 88, .Top = 94, .Width = 70}
        RecipientValue = New Label() With {.Text = _recipientEmail, .Left = 158, .Top = 92, .Width = 335, .Height = 24, .Font = New Drawing.Font(Me.Font, FontStyle.Bold)}
        Dim note As New Label() With {.Text = "The current report PDF will be attached.", .Left = 88, .Top = 125, .Width = 405, .ForeColor = Drawing.Color.DimGray}

        SendButton = New Button() With {.Text = "Send", .Left = 218, .Top = 169, .Width = 86, .Height = 32, .BackColor = Drawing.Color.FromArgb(28, 136, 105), .ForeColor = Drawing.Color.White, .FlatStyle = FlatStyle.Flat}
        ChangeButton = New Button() With {.Text = "Change Email", .Left = 314, .Top = 169, .Width = 100, .Height = 32}
        CancelButtonPms = New Button() With {.Text = "Cancel", .Left = 424, .Top = 169, .Width = 76, .Height = 32, .DialogResult = DialogResult.Cancel}
        AddHandler SendButton.Click, AddressOf SendButton_Click
        AddHandler ChangeButton.Click, AddressOf ChangeButton_Click

        Me.Controls.AddRange(New Control() {mailIcon, heading, reportTitle, recipientLabel, RecipientValue, note, SendButton, ChangeButton, CancelButtonPms})
        ' Enter triggers Send and Escape triggers Cancel, whose DialogResult of Cancel closes the
        ' modal dialog without a handler.
        Me.AcceptButton = SendButton
        Me.CancelButton = CancelButtonPms
    End Sub

    Private Sub ChangeButton_Click(sender As Object, e As EventArgs)
        Using frm As New FrmReportEmailSetting(_userName)
            If frm.ShowDialog(Me) = DialogResult.OK Then
                ' The address is re-read from the repository rather than taken from the child
                ' form, which has already saved it there; if no preference comes back, the
                ' previous address stays.
                Dim pref As ReportEmailPreference = ReportEmailPreferenceRepository.GetForUser(_userName)
                If pref IsNot Nothing Then
                    _recipientEmail = pref.RecipientEmail
                    RecipientValue.Text = _recipientEmail
                End If
            End If
        End Using
    End Sub

    Private Async Sub SendButton_Click(sender As Object, e As EventArgs)
        ' All three buttons are disabled before the await so a second send cannot start and Cancel
        ' cannot dismiss the dialog while the request is in progress.
        SendButton.Enabled = False
        ChangeButton.Enabled = False
        CancelButtonPms.Enabled = False
        SendButton.Text = "Sending..."
        Me.UseWaitCursor = True
        Try
            Dim result As BrevoSendResult = Await BrevoEmailService.SendAsync(_provider, _recipientEmail, _request.Subject, _request.HtmlBody, _request.PdfPath)

            If result.Success Then
                MessageBox.Show("Report accepted by Brevo and queued for delivery to " & _recipientEmail & ".", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Me.DialogResult = DialogResult.OK
                Me.Close()
            Else
                ' A failed result leaves the dialog open with the service's error text, so the
                ' user can change the address or retry.
                MessageBox.Show(result.ErrorMessage, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        Catch ex As Exception
            MessageBox.Show("Unable to send the report." & Environment.NewLine & ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            Me.UseWaitCursor = False
            ' After Close the form may already be disposed, so control state is restored only
            ' while it is still alive; after a failure this restore lets the user try again.
            If Not Me.IsDisposed Then
                SendButton.Text = "Send"
                SendButton.Enabled = True
                ChangeButton.Enabled = True
                CancelButtonPms.Enabled = True
            End If
        End Try
    End Sub
End Class
