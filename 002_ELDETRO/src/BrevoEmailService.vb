' Sends one HTML report email, with at most one file attached, through the Brevo transactional
' email HTTP API and turns every outcome into a BrevoSendResult instead of an exception.
' BrevoProviderSettingsStore.Load builds the settings from a trimmed key compiled into the build.
' SendAsync first rejects a blank key, an address that ReportEmailValidator refuses, or a named
' attachment that does not exist, all before any network work. It then builds a JSON payload,
' posts it with the key in the api-key header, and maps non-success statuses to readable text
' through BuildApiError. Timeouts, connection errors and any other exception are caught and
' returned as failures.
Imports Newtonsoft.Json.Linq

Public Class BrevoProviderSettings
    Public Property ApiKey As String = ""

    ''' <summary>
    ''' A key made only of whitespace counts the same as no key.
    ''' </summary>
    Public Function IsConfigured() As Boolean
        Return Not String.IsNullOrWhiteSpace(ApiKey)
    End Function
End Class

Public NotInheritable Class BrevoProviderSettingsStore
    ' Keep the Brevo API key in the PMS build instead of user settings.
    Private Const BrevoApiKey As String = "YOUR_BREVO_API_KEY"

    Private Sub New()
    End Sub

    ''' <summary>
    ''' Returns a new settings object on each call, and the trim keeps stray spaces out of the
    ''' api-key header.
    ''' </summary>
    Public Shared Function Load() As BrevoProviderSettings
        Dim apiKey As String = BrevoApiKey.Trim()
        Return New BrevoProviderSettings() With {
            .ApiKey = apiKey
        }
    End Function
End Class

''' <summary>
''' When Success is True, MessageId can still be empty if the response body had no readable
''' messageId; ErrorMessage is filled only on failure.
''' </summary>
Public Class BrevoSendResult
    Public Property Success As Boolean
    Public Property MessageId As String = ""
    Public Property ErrorMessage As String = ""
End Class

Public NotInheritable Class BrevoEmailService
    Private Const SendEndpoint As String = "https://api.brevo.com/v3/smtp/email"
    Public Const BrilelioSenderName As String = "Harborline PMS Reports"
    Public Const BrilelioSenderEmail As String = "reports@harborline.example"

    Private Sub New()
    End Sub

    ''' <summary>
    ''' Uses the JSON "message" field of the error body when there is one, and otherwise the raw
    ''' response text, including when parsing throws. For example, status 400 with a body whose
    ''' message is "x" gives the 400 sentence followed by "x". For 429 the server text is dropped.
    ''' </summary>
    Private Shared Function BuildApiError(statusCode As Integer, responseText As String) As String
        Dim serverMessage As String = responseText
        Try
            Dim obj = JObject.Parse(responseText)
            If obj("message") IsNot Nothing Then serverMessage = Convert.ToString(obj("message"))
        Catch
        End Try

        Select Case statusCode
            Case 401, 403
                Return "Brevo authorization failed. Check the API key and Brevo authorized-IP settings. " & serverMessage
            Case 400
                Return "Brevo rejected the sender, recipient, or email content. " & serverMessage
            Case 429
                Return "The Brevo sending or API limit has been reached. Please try again later."
            Case Else
                Return "Brevo rejected the request (" & statusCode.ToString() & "). " & serverMessage
        End Select
    End Function

    Private Shared Function Failure(message As String) As BrevoSendResult
        Return New BrevoSendResult() With {
            .Success = False,
            .ErrorMessage = message
        }
    End Function

    ''' <summary>
    ''' An empty or blank attachmentPath means no attachment. Otherwise the whole file is read into
    ''' memory and base64-encoded, so the request carries about four bytes for every three bytes of
    ''' the file.
    ''' </summary>
    Public Shared Async Function SendAsync(provider As BrevoProviderSettings, recipientEmail As String, subject As String, htmlBody As String, Optional attachmentPath As String = "") As Task(Of BrevoSendResult)
        If provider Is Nothing OrElse Not provider.IsConfigured() Then
            Return Failure("The Brevo API key is not configured in this PMS build. Please contact the system administrator.")
        End If

        If Not ReportEmailValidator.IsValidAddress(recipientEmail) Then
            Return Failure("The report recipient email address is invalid.")
        End If

        If Not String.IsNullOrWhiteSpace(attachmentPath) AndAlso Not IO.File.Exists(attachmentPath) Then
            Return Failure("The report PDF file was not found.")
        End If

        Try
            ' This setting is process-wide, so it also applies to other connections the process
            ' makes through ServicePointManager.
            System.Net.ServicePointManager.SecurityProtocol =
                Net.SecurityProtocolType.Tls12

            Dim payload As New JObject()
            payload("sender") = New JObject(
                New JProperty("name", BrilelioSenderName),
                New JProperty("email", BrilelioSenderEmail)
            )
            ' There is a single recipient, trimmed the same way ReportEmailValidator trims before
            ' it compares.
            payload("to") = New JArray(New JObject(New JProperty("email", recipientEmail.Trim())))
            payload("subject") = subject
            payload("htmlContent") = htmlBody

            If Not String.IsNullOrWhiteSpace(attachmentPath) Then
                ' Only the file name is sent as the attachment name; the directory part is
                ' stripped.
                payload("attachment") = New JArray(New JObject(
                    New JProperty("name", IO.Path.GetFileName(attachmentPath)),
                    New JProperty("content", Convert.ToBase64String(IO.File.ReadAllBytes(attachmentPath)))
                ))
            End If

            Using client As Net.Http.HttpClient = New Net.Http.HttpClient()

                ' When this limit runs out, HttpClient raises TaskCanceledException, which is
                ' caught below and reported with the 60-second message.
                client.Timeout = TimeSpan.FromSeconds(60)

                client.DefaultRequestHeaders.Add("api-key", provider.ApiKey)
                client.DefaultRequestHeaders.Accept.Add(
                    New Net.Http.Headers.MediaTypeWithQualityHeaderValue("application/json")
                )

                Using content = New Net.Http.StringContent(payload.ToString(Newtonsoft.Json.Formatting.None), Text.Encoding.UTF8, "application/json")

                    Using response = Await client.PostAsync(SendEndpoint, content)

                        ' The body is read before the status check because both the success branch
                        ' and the error branch parse it.
                        Dim responseText = Await response.Content.ReadAsStringAsync()
                        If response.IsSuccessStatusCode Then
                            Dim messageId As String = ""
                            ' If messageId is missing or the body does not parse, a 2xx response
                            ' is still a success; Convert.ToString turns a missing token into an
                            ' empty string.
                            Try
                                messageId = Convert.ToString(JObject.Parse(responseText)("messageId"))
                            Catch
                            End Try
                            Return New BrevoSendResult() With {
                                .Success = True,
                                .MessageId = messageId
                            }
                        End If
                        Return Failure(BuildApiError(CInt(response.StatusCode), responseText))
                    End Using
                End Using
            End Using
        Catch ex As TaskCanceledException
            ' Handlers run in order, so the two specific exception types must stay ahead of the
            ' general Exception handler or they would never be reached.
            Return Failure("Brevo did not respond within 60 seconds. Please try again.")
        Catch ex As Net.Http.HttpRequestException
            Return Failure("PMS could not connect to Brevo. Check the internet connection and try again.")
        Catch ex As Exception
            Return Failure("Unable to send email: " & ex.Message)
        End Try
    End Function
End Class
