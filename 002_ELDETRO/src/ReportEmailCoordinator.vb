''' <summary>
''' Runs the user-facing flow for emailing a report PDF, with ReportEmailRequest carrying the title,
''' subject, HTML body and PDF path. SendReport checks that the PDF exists and loads the saved
''' recipient for the logged-in operator. If that recipient is missing or invalid, it offers to open
''' the settings dialog. It then checks the Brevo key and hands the operator, the recipient, the
''' provider settings and the request to a confirmation form. Only that form closing with OK counts
''' as sent. Declines and errors return False, with errors shown in message boxes; only a null
''' request throws.
''' </summary>
Public Class ReportEmailRequest
    Public Property ReportTitle As String = "PMS Report"
    Public Property Subject As String = "PMS Report"
    Public Property HtmlBody As String = ""
    Public Property PdfPath As String = ""
End Class

Public NotInheritable Class ReportEmailCoordinator
    Private Sub New()
    End Sub

    ''' <summary>
    ''' A missing login becomes an empty string, which the repository rejects with
    ''' InvalidOperationException.
    ''' </summary>
    Public Shared Function CurrentUserName() As String
        Return If(pms.LoginOperator, "").Trim()
    End Function

    Public Shared Function OpenSettings(owner As IWin32Window) As DialogResult
        Using form = New FrmReportEmailSetting(CurrentUserName())
            Return form.ShowDialog(owner)
        End Using
    End Function

    Public Shared Function SendReport(owner As IWin32Window, request As ReportEmailRequest) As Boolean
        If request Is Nothing Then Throw New ArgumentNullException(NameOf(request))

        ' The file is checked here before any dialog opens, and SendAsync checks it again before
        ' reading it.
        If String.IsNullOrWhiteSpace(request.PdfPath) OrElse Not IO.File.Exists(request.PdfPath) Then
            MessageBox.Show("The report PDF file was not found.", "PMS Report Email", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Return False
        End If

        Try
            Dim userName = CurrentUserName()
            Dim preference = ReportEmailPreferenceRepository.GetForUser(userName)
            ' A saved row whose address no longer validates is handled the same as having no row.
            If preference Is Nothing OrElse Not ReportEmailValidator.IsValidAddress(preference.RecipientEmail) Then
                Dim setupAnswer = MessageBox.Show(
                    "No report email is saved for " & userName & ". Open Report Email Setting now?",
                    "PMS Report Email", MessageBoxButtons.YesNo, MessageBoxIcon.Information)
                ' Answering No, or closing the settings dialog with anything other than OK,
                ' quietly cancels the send.
                If setupAnswer <> DialogResult.Yes Then Return False
                If OpenSettings(owner) <> DialogResult.OK Then Return False
                ' The row is read again after the dialog closes with OK; on this pass only a
                ' missing row stops the flow.
                preference = ReportEmailPreferenceRepository.GetForUser(userName)
                If preference Is Nothing Then Return False
            End If

            ' This is the same key test SendAsync makes, done here before the confirmation form
            ' opens.
            Dim provider As BrevoProviderSettings = BrevoProviderSettingsStore.Load()
            If Not provider.IsConfigured() Then
                MessageBox.Show(
                    "The Brevo API key is not configured in this PMS build. Please contact the system administrator.",
                    "PMS Report Email",
                    MessageBoxButtons.OK,
                    MessageBoxIcon.Information)
                Return False
            End If

            Using confirmation = New FrmReportEmailConfirm(userName, preference.RecipientEmail, provider, request)
                Return confirmation.ShowDialog(owner) = DialogResult.OK
            End Using
        Catch ex As Exception
            MessageBox.Show("Unable to prepare report email." & Environment.NewLine & ex.Message, "PMS Report Email", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Return False
        End Try
    End Function
End Class
