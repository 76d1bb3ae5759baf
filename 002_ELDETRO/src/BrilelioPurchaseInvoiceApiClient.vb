' Sends an invoice file to a remote document-extraction HTTP service and turns its JSON reply into
' typed objects. CreateConfigured is the only way to build a client because the constructor is
' private. It resolves the base URL and API key from environment variables, falling back to
' embedded constants, checks the URL and fixes the endpoint path. ExtractAsync hashes the file to
' form an idempotency key, posts the file as multipart form data over one shared HttpClient, and
' hands the body and status code to the parser. The parser fills the response and issue objects,
' and IsError then combines the HTTP status with the body's own status field.
Imports System.IO
Imports System.Net.Http
Imports Newtonsoft.Json.Linq

Public NotInheritable Class BrilelioPurchaseInvoiceApiClient
    Private Const ApiUrlEnvironmentName As String = "BRILELIO_DOCUMENT_API_URL"
    Private Const ApiKeyEnvironmentName As String = "BRILELIO_DOCUMENT_API_KEY"
    Private Const EmbeddedApiBaseUrl As String = "https://ocr1.invoice-service.example"
    Private Const EmbeddedApiKeyBase64Part1 As String = "<API_KEY_BASE64_PART1>"
    Private Const EmbeddedApiKeyBase64Part2 As String = "<API_KEY_BASE64_PART2>"
    ''' <summary>
    ''' One HttpClient is shared by every instance, so its 310-second timeout applies to all
    ''' extraction requests in the process.
    ''' </summary>
    Private Shared ReadOnly Http As HttpClient = CreateHttpClient()
    Private ReadOnly _endpoint As Uri
    Private ReadOnly _apiKey As String

    Private Sub New(endpoint As Uri, apiKey As String)
        _endpoint = endpoint
        _apiKey = apiKey
    End Sub

    ''' <summary>
    ''' A setting counts as unset when it is Nothing, empty or whitespace, and then the embedded
    ''' constant is used. Throws InvalidOperationException if the URL is not absolute, is plain HTTP
    ''' to a non-loopback host, or no key can be found.
    ''' </summary>
    Public Shared Function CreateConfigured() As BrilelioPurchaseInvoiceApiClient
        Dim apiUrl = ReadEnvironmentSetting(ApiUrlEnvironmentName)
        If String.IsNullOrWhiteSpace(apiUrl) Then apiUrl = EmbeddedApiBaseUrl
        If String.IsNullOrWhiteSpace(apiUrl) Then
            Throw New InvalidOperationException("Brilelio Document Intelligence URL is not configured.")
        End If

        Dim baseUri As Uri = Nothing
        ' Forcing exactly one trailing slash matters for relative resolution. A base path ending
        ' in "/base" would have "base" replaced by "api/v1/...", while "/base/" keeps it and
        ' appends after it.
        If Not Uri.TryCreate(apiUrl.Trim().TrimEnd("/"c) & "/", UriKind.Absolute, baseUri) Then
            Throw New InvalidOperationException("Brilelio Document Intelligence URL is invalid.")
        End If

        ' Plain HTTP is accepted only when the host is loopback, such as a local test server.
        If baseUri.Scheme <> Uri.UriSchemeHttps AndAlso Not baseUri.IsLoopback Then
            Throw New InvalidOperationException("Brilelio Document Intelligence must use HTTPS.")
        End If

        Dim apiKey = ReadEnvironmentSetting(ApiKeyEnvironmentName)
        If String.IsNullOrWhiteSpace(apiKey) Then apiKey = DecodeEmbeddedApiKey()
        If String.IsNullOrWhiteSpace(apiKey) Then
            Throw New InvalidOperationException("Brilelio Document Intelligence API key is not configured. Set BRILELIO_DOCUMENT_API_KEY.")
        End If

        ' The Or keeps any protocols already enabled and adds TLS 1.2, but it changes the
        ' process-wide setting for every connection, not just this client.
        If baseUri.Scheme = Uri.UriSchemeHttps Then
            Net.ServicePointManager.SecurityProtocol = Net.ServicePointManager.SecurityProtocol Or
                                                       Net.SecurityProtocolType.Tls12
        End If

        Dim endpoint As New Uri(baseUri, "api/v1/purchase-invoices/extract")
        Return New BrilelioPurchaseInvoiceApiClient(endpoint, apiKey.Trim())
    End Function

    ''' <summary>
    ''' Returns 64 lowercase hex characters with the dashes removed. Files with identical content
    ''' give the same value whatever their names.
    ''' </summary>
    Private Shared Function ComputeFileHash(fileName As String) As String
        Using stream As New FileStream(fileName, FileMode.Open, FileAccess.Read, FileShare.Read)
            Using sha As Security.Cryptography.SHA256 = Security.Cryptography.SHA256.Create()
                Return BitConverter.ToString(sha.ComputeHash(stream)).Replace("-", "").ToLowerInvariant()
            End Using
        End Using
    End Function

    ''' <summary>
    ''' Malformed base64 returns "" instead of throwing, so CreateConfigured reports the key as not
    ''' configured.
    ''' </summary>
    Private Shared Function DecodeEmbeddedApiKey() As String
        Try
            Dim encodedApiKey As String =
                EmbeddedApiKeyBase64Part1 + EmbeddedApiKeyBase64Part2
            Return Text.Encoding.UTF8.GetString(Convert.FromBase64String(encodedApiKey))
        Catch ex As FormatException
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Checks the process scope, then user, then machine, and the first non-whitespace value wins.
    ''' Returns Nothing when no scope has the variable.
    ''' </summary>
    Private Shared Function ReadEnvironmentSetting(name As String) As String
        Dim value = Environment.GetEnvironmentVariable(name)
        If String.IsNullOrWhiteSpace(value) Then
            value = Environment.GetEnvironmentVariable(name, EnvironmentVariableTarget.User)
        End If
        If String.IsNullOrWhiteSpace(value) Then
            value = Environment.GetEnvironmentVariable(name, EnvironmentVariableTarget.Machine)
        End If
        Return value
    End Function

    Private Shared Function CreateHttpClient() As HttpClient
        Dim client As New HttpClient()
        client.Timeout = TimeSpan.FromSeconds(310)
        Return client
    End Function

    ''' <summary>
    ''' The file is opened twice, once to hash and once to upload, so it must stay readable and
    ''' unchanged in between. Non-2xx replies are not thrown; they are parsed and surface through
    ''' IsError. Cancellation or the client timeout ends the call with an exception instead.
    ''' </summary>
    Public Async Function ExtractAsync(fileName As String, cancellationToken As Threading.CancellationToken) As Task(Of BrilelioPurchaseInvoiceApiResponse)
        ' The same file content always yields the same Idempotency-Key, so resending a file reuses
        ' the key. The multipart "clientReference" field carries the display name instead.
        Dim clientReference = "pms-" & ComputeFileHash(fileName)
        Dim displayName = Path.GetFileNameWithoutExtension(fileName)
        ' For example, a 130-character base name is cut to its first 100 characters.
        If displayName.Length > 100 Then displayName = displayName.Substring(0, 100)

        Using request As New HttpRequestMessage(HttpMethod.Post, _endpoint)
            ' TryAddWithoutValidation puts the key in as given, without HttpClient parsing the
            ' header value.
            request.Headers.TryAddWithoutValidation("X-Api-Key", _apiKey)
            request.Headers.TryAddWithoutValidation("Idempotency-Key", clientReference)

            Using requestContent As New MultipartFormDataContent()
                Using fileStream As New FileStream(fileName, FileMode.Open, FileAccess.Read, FileShare.Read)
                    Using fileContent As New StreamContent(fileStream)
                        requestContent.Add(fileContent, "file", Path.GetFileName(fileName))
                        requestContent.Add(New StringContent(displayName, Text.Encoding.UTF8), "clientReference")
                        request.Content = requestContent

                        ' ResponseContentRead buffers the whole body before SendAsync completes,
                        ' so the following read works on data already received.
                        Using response = Await Http.SendAsync(request, HttpCompletionOption.ResponseContentRead, cancellationToken)
                            Dim responseJson = Await response.Content.ReadAsStringAsync()
                            ' Parse throws FormatException on an empty body, and Json.NET throws
                            ' when the body is not a JSON object.
                            Return BrilelioPurchaseInvoiceApiParser.Parse(responseJson, CInt(response.StatusCode))
                        End Using
                    End Using
                End Using
            End Using
        End Using
    End Function
End Class

''' <summary>
''' String properties default to "" so callers need no null checks. Data stays Nothing when "data"
''' is missing or is not a JSON object.
''' </summary>
Public NotInheritable Class BrilelioPurchaseInvoiceApiResponse
    Public Property HttpStatus As Integer
    Public Property RequestId As String = ""
    Public Property Status As String = ""
    Public Property Data As JObject
    Public Property Issues As New List(Of BrilelioPurchaseInvoiceApiIssue)
    Public Property ErrorCode As String = ""
    Public Property ErrorMessage As String = ""

    Public ReadOnly Property IsError As Boolean
        Get
            ' For example, HTTP 200 with status "error" is an error, and HTTP 422 is an error
            ' whatever the status field says.
            Return HttpStatus < 200 OrElse HttpStatus >= 300 OrElse Status = "error"
        End Get
    End Property
End Class

Public NotInheritable Class BrilelioPurchaseInvoiceApiIssue
    Public Property Code As String = ""
    Public Property Path As String = ""
    Public Property Message As String = ""
End Class

Public NotInheritable Class BrilelioPurchaseInvoiceApiParser
    Private Sub New()
    End Sub

    Public Shared Function Parse(responseJson As String, httpStatus As Integer) As BrilelioPurchaseInvoiceApiResponse
        If String.IsNullOrWhiteSpace(responseJson) Then
            Throw New FormatException("Brilelio Document Intelligence returned an empty response.")
        End If

        Dim root = JObject.Parse(responseJson)
        Dim response As New BrilelioPurchaseInvoiceApiResponse With {
            .HttpStatus = httpStatus,
            .RequestId = JsonText(root, "requestId"),
            .Status = JsonText(root, "status"),
            .Data = TryCast(root("data"), JObject),
            .ErrorCode = JsonText(root, "error.code"),
            .ErrorMessage = JsonText(root, "error.message")
        }

        ' A missing or non-array "issues" leaves Issues as an empty list.
        Dim issues = TryCast(root("issues"), JArray)
        If issues IsNot Nothing Then
            For Each issueToken In issues
                Dim issueObject = TryCast(issueToken, JObject)
                ' Array entries that are not objects, such as bare strings, are skipped without
                ' error.
                If issueObject Is Nothing Then Continue For
                response.Issues.Add(New BrilelioPurchaseInvoiceApiIssue With {
                    .Code = JsonText(issueObject, "code"),
                    .Path = JsonText(issueObject, "path"),
                    .Message = JsonText(issueObject, "message")
                })
            Next
        End If

        Return response
    End Function

    ''' <summary>
    ''' A missing or JSON-null token gives "". A string gives its raw value without quotes, and an
    ''' object or array gives its JSON text, trimmed in both cases.
    ''' </summary>
    Private Shared Function JsonText(token As JToken, path As String) As String
        Dim value = token.SelectToken(path)
        If value Is Nothing OrElse value.Type = JTokenType.Null Then Return ""
        Return value.ToString().Trim()
    End Function
End Class
