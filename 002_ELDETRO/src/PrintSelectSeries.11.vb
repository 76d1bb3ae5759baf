' Provides the E-Way bill plumbing for the print form: Access-style schema checks and column
' upgrades, settings loading, URL and header building, HTTP calls, trial-mode simulation and
' logging. GetEWaySetting is the entry point for settings: it returns the local EWayApiSetting row
' in trial mode, otherwise it fetches the row from the credential service, normalizes it and
' overlays the locally cached AuthToken and TokenExpiry. The settings row then drives
' EWayProviderUrl/EWayProviderGetUrls and ApplyEWayProviderHeaders, which EWayPostJson and EWayGet
' use to call the provider. Failures are written both to EWayApiTrace.log under the startup folder
' and to the global error log.
Imports System.Data.OleDb
Imports System.IO
Imports System.Net
Imports System.Text
Imports Newtonsoft.Json
Imports PmsCommonNet4v2

Partial Friend Class PrintSelectSeries
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Asks the OLE DB provider's "Columns" schema, restricted by table and column name (catalog
    ''' and schema left open), whether a matching row exists. Any failure, including a failed
    ''' connection, yields False.
    ''' </summary>
    Private Function EWayColumnExists(ByVal tableName As String, ByVal columnName As String) As Boolean
        Try
            Using cn As New OleDbConnection(pms.ADOStrcnn)
                cn.Open()
                Dim schema As DataTable = cn.GetSchema("Columns", New String() {Nothing, Nothing, tableName, columnName})
                Return schema.Rows.Count > 0
            End Using
        Catch
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Returns the provider's DATA_TYPE code for the column, read as text and converted with Val.
    ''' Returns -1 both when the column is absent and when the schema read fails, so callers cannot
    ''' tell the two apart.
    ''' </summary>
    Private Function EWayColumnDataType(ByVal tableName As String, ByVal columnName As String) As Integer
        Try
            Using cn As New OleDbConnection(pms.ADOStrcnn)
                cn.Open()
                Dim schema As DataTable = cn.GetSchema("Columns", New String() {Nothing, Nothing, tableName, columnName})
                If schema.Rows.Count = 0 Then Return -1
                Return CInt(Val(schema.Rows(0)("DATA_TYPE").ToString()))
            End Using
        Catch
            Return -1
        End Try
    End Function

    ''' <summary>
    ''' Adds the column only when the schema check reports it missing. Because EWayColumnExists
    ''' returns False on a schema error, an unreadable schema also leads to an ALTER TABLE attempt.
    ''' </summary>
    Private Sub EnsureEWayColumn(ByVal tableName As String, ByVal columnName As String, ByVal columnDefinition As String)
        If Not EWayColumnExists(tableName, columnName) Then
            pmsCommon.pmsRunQuery("ALTER TABLE [" & tableName & "] ADD COLUMN [" & columnName & "] " & columnDefinition)
        End If
    End Sub

    ''' <summary>
    ''' Leaves the column alone when its type cannot be read (-1) or is already code 130 or 202. Any
    ''' other reported type is changed to Text(columnSize), for example Text(50) when 50 is passed.
    ''' </summary>
    Private Sub EnsureEWayTextColumnType(ByVal tableName As String, ByVal columnName As String, ByVal columnSize As Integer)
        Dim dataType As Integer = EWayColumnDataType(tableName, columnName)
        If dataType = -1 Then Return
        If dataType = 130 OrElse dataType = 202 Then Return

        pmsCommon.pmsRunQuery("ALTER TABLE [" & tableName & "] ALTER COLUMN [" & columnName & "] Text(" & columnSize.ToString() & ")")
    End Sub

    ''' <summary>
    ''' Builds one diagnostic line from the invoice, table and key field and the exception message.
    ''' It also looks up the key field's current type code, which opens another connection on the
    ''' error path. The SQL text has its line breaks flattened so the trace entry stays on one line.
    ''' </summary>
    Private Sub LogEWayDbDiagnostic(ByVal operationName As String, ByVal invType As String, ByVal invNo As String, ByVal tableName As String, ByVal keyField As String, ByVal ex As Exception, Optional ByVal sqlText As String = "")
        Dim detail As String = "InvType=" & invType & "; InvNo=" & invNo & "; Table=" & tableName & "; KeyField=" & keyField &
            "; KeyFieldType=" & EWayColumnDataType(tableName, keyField).ToString() &
            "; Message=" & ex.Message
        If sqlText <> "" Then detail &= "; SQL=" & sqlText.Replace(vbCr, " ").Replace(vbLf, " ")
        ' "DB" is passed as the url argument; WriteEWayApiTrace cannot parse it as a Uri and
        ' records it unchanged.
        WriteEWayApiTrace(operationName, "DB", "EXCEPTION", detail)
        LogEWayException(operationName, "DB", ex)
    End Sub

    ''' <summary>
    ''' Produces a Jet SQL literal: Nothing or whitespace becomes the bare keyword Null, and single
    ''' quotes are doubled. For example, O'Neil becomes 'O''Neil'. Note that non-blank values are
    ''' quoted without trimming.
    ''' </summary>
    Private Function EWaySqlTextValue(ByVal value As String) As String
        If value Is Nothing OrElse value.Trim() = "" Then Return "Null"
        Return "'" & value.Replace("'", "''") & "'"
    End Function

    ''' <summary>
    ''' Matches the invoice type case-insensitively through ToUpper. Any type other than the three
    ''' known ones returns "", so callers should check for an empty table name.
    ''' </summary>
    Private Function EWayBillTableName(ByVal invType As String) As String
        Select Case invType.ToUpper()
            Case "SALE"
                Return "SaleEWayBill"
            Case "CREDIT NOTE"
                Return "CreditEWayBill"
            Case "DEBIT NOTE"
                Return "DebitEWayBill"
            Case Else
                Return ""
        End Select
    End Function

    ''' <summary>
    ''' Credit and debit notes share the creditno key, while sales use invno. An unknown type
    ''' returns "".
    ''' </summary>
    Private Function EWayBillKeyField(ByVal invType As String) As String
        Select Case invType.ToUpper()
            Case "SALE"
                Return "invno"
            Case "CREDIT NOTE", "DEBIT NOTE"
                Return "creditno"
            Case Else
                Return ""
        End Select
    End Function

    ''' <summary>
    ''' Nothing and DBNull both encode to "". Everything else is percent-encoded through ToString;
    ''' for example "A/B 1" becomes "A%2FB%201".
    ''' </summary>
    Private Function EWayUrlEncode(ByVal value As Object) As String
        If value Is Nothing OrElse IsDBNull(value) Then Return ""
        Return Uri.EscapeDataString(value.ToString())
    End Function

    ''' <summary>
    ''' Returns Nothing only when the settings table cannot be ensured. When the table is empty, it
    ''' returns a new row with TrialMode set to False; that row is never added to the table or
    ''' saved.
    ''' </summary>
    Private Function GetEWayLocalSetting() As DataRow
        If Not EnsureEWayApiSettingTable() Then Return Nothing

        Dim dt As DataTable = pmsFillDataTable("Select * from EWayApiSetting", pms.ADOStrcnn)
        If dt.Rows.Count > 0 Then Return dt.Rows(0)

        Dim row As DataRow = dt.NewRow()
        row("TrialMode") = False
        Return row
    End Function

    ''' <summary>
    ''' Returns False with a reason instead of throwing. Every exception, including JSON
    ''' deserialization errors, ends up in errorMessage.
    ''' </summary>
    Private Function TryGetEWayServerSetting(ByRef setting As DataRow, ByRef errorMessage As String) As Boolean
        setting = Nothing
        errorMessage = ""

        Try
            If String.IsNullOrWhiteSpace(RegistrationNo) Then
                errorMessage = "RegistrationNo is blank."
                Return False
            End If

            ' The API user is loaded lazily, once, and kept in the shared GstApiUser field for
            ' later calls.
            If GstApiUser Is Nothing Then
                GstApiUser = PmsGstValidationDll.mdlCommon.fnLodeGstApiUser()
            End If

            Dim url = apiUrl & "/api/GetData/" & RegistrationNo
            Dim getdata = clsGstValidationDll.APIRespoinsGetData(GstApiUser, url)
            ' An empty reply is treated as a login problem: the credential login form is opened
            ' for "EINV" and the fetch is retried exactly once.
            If String.IsNullOrWhiteSpace(getdata) Then
                clsGstValidationDll.openFrmLoginGstapi("EINV")
                getdata = clsGstValidationDll.APIRespoinsGetData(GstApiUser, url)
            End If

            If String.IsNullOrWhiteSpace(getdata) Then
                errorMessage = "Credential service did not return E-Way settings."
                Return False
            End If

            ' The JSON is expected to be a table. Only the first row is used, after it has been
            ' normalized to the standard column names.
            Dim dt = JsonConvert.DeserializeObject(Of DataTable)(getdata)
            If dt Is Nothing OrElse dt.Rows.Count = 0 Then
                errorMessage = "Credential settings are unavailable."
                Return False
            End If

            setting = dt.Rows(0)
            NormalizeEWaySetting(setting)
            Return True
        Catch ex As Exception
            errorMessage = "Unable to load E-Way settings: " & ex.Message
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Trial mode returns the local row without contacting the server. Otherwise a server failure
    ''' returns Nothing, and the reason in error1 is dropped. When a local row exists, only its
    ''' non-blank AuthToken and non-null TokenExpiry are copied onto the server row, so a cached
    ''' token survives a fresh settings download.
    ''' </summary>
    Private Function GetEWaySetting() As DataRow
        Dim localSetting = GetEWayLocalSetting()
        If localSetting IsNot Nothing AndAlso IsEWayTrialMode(localSetting) Then
            Return localSetting
        End If

        Dim serverSetting As DataRow = Nothing
        Dim error1 As String = ""
        If Not TryGetEWayServerSetting(serverSetting, error1) Then
            Return Nothing
        End If

        If localSetting Is Nothing Then
            Return serverSetting
        End If

        If serverSetting.Table.Columns.Contains("AuthToken") AndAlso EWaySettingText(localSetting, "AuthToken") <> "" Then
            serverSetting("AuthToken") = EWaySettingText(localSetting, "AuthToken")
        End If

        If serverSetting.Table.Columns.Contains("TokenExpiry") AndAlso localSetting.Table.Columns.Contains("TokenExpiry") AndAlso Not IsDBNull(localSetting("TokenExpiry")) Then
            serverSetting("TokenExpiry") = localSetting("TokenExpiry")
        End If

        Return serverSetting
    End Function

    ''' <summary>
    ''' Always returns the fixed table name, whatever the mode.
    ''' </summary>
    Private Function EWayActiveSettingsTable() As String
        Return "EWayApiSetting"
    End Function

    ''' <summary>
    ''' Tries each candidate in the order given and compares names case-insensitively. The first
    ''' candidate that matches any column wins, and the table's actual column name is returned.
    ''' Candidates that differ only in case therefore find the same column.
    ''' </summary>
    Private Function FindEWaySourceColumn(ByVal row As DataRow, ByVal ParamArray candidateNames() As String) As String
        If row Is Nothing OrElse row.Table Is Nothing Then Return ""

        For Each candidateName In candidateNames
            For Each column As DataColumn In row.Table.Columns
                If String.Equals(column.ColumnName, candidateName, StringComparison.OrdinalIgnoreCase) Then
                    Return column.ColumnName
                End If
            Next
        Next

        Return ""
    End Function

    ''' <summary>
    ''' Mutates the schema of the row's table: any missing standard column is added as String. Then
    ''' each blank standard field is filled from the first matching alternate column, trimmed. For
    ''' example, a blank Password is taken from a Passwd column when one exists. Fields that already
    ''' have a value are never overwritten.
    ''' </summary>
    Private Sub NormalizeEWaySetting(ByVal row As DataRow)
        If row Is Nothing OrElse row.Table Is Nothing Then Return

        If Not row.Table.Columns.Contains("Password") Then row.Table.Columns.Add("Password", GetType(String))
        If Not row.Table.Columns.Contains("UserName") Then row.Table.Columns.Add("UserName", GetType(String))
        If Not row.Table.Columns.Contains("GSTIN") Then row.Table.Columns.Add("GSTIN", GetType(String))
        If Not row.Table.Columns.Contains("AspUserId") Then row.Table.Columns.Add("AspUserId", GetType(String))
        If Not row.Table.Columns.Contains("AspPassword") Then row.Table.Columns.Add("AspPassword", GetType(String))
        If Not row.Table.Columns.Contains("AuthToken") Then row.Table.Columns.Add("AuthToken", GetType(String))
        If Not row.Table.Columns.Contains("TokenExpiry") Then row.Table.Columns.Add("TokenExpiry", GetType(String))

        If IsDBNull(row("Password")) OrElse row("Password").ToString().Trim() = "" Then
            Dim sourceColumn = FindEWaySourceColumn(row, "Passwd", "passwd", "Password", "password")
            If sourceColumn <> "" AndAlso Not IsDBNull(row(sourceColumn)) Then
                row("Password") = row(sourceColumn).ToString().Trim()
            End If
        End If

        If IsDBNull(row("UserName")) OrElse row("UserName").ToString().Trim() = "" Then
            Dim sourceColumn = FindEWaySourceColumn(row, "UserName", "userName", "user_name", "username")
            If sourceColumn <> "" AndAlso Not IsDBNull(row(sourceColumn)) Then
                row("UserName") = row(sourceColumn).ToString().Trim()
            End If
        End If

        If IsDBNull(row("GSTIN")) OrElse row("GSTIN").ToString().Trim() = "" Then
            Dim sourceColumn = FindEWaySourceColumn(row, "GSTIN", "gstin", "Gstin")
            If sourceColumn <> "" AndAlso Not IsDBNull(row(sourceColumn)) Then
                row("GSTIN") = row(sourceColumn).ToString().Trim()
            End If
        End If

        If IsDBNull(row("AspUserId")) OrElse row("AspUserId").ToString().Trim() = "" Then
            Dim sourceColumn = FindEWaySourceColumn(row, "AspUserId", "aspUserId", "AspUserID", "aspuserid")
            If sourceColumn <> "" AndAlso Not IsDBNull(row(sourceColumn)) Then
                row("AspUserId") = row(sourceColumn).ToString().Trim()
            End If
        End If

        If IsDBNull(row("AspPassword")) OrElse row("AspPassword").ToString().Trim() = "" Then
            Dim sourceColumn = FindEWaySourceColumn(row, "AspPassword", "aspPassword", "aspPassword", "asppassword")
            If sourceColumn <> "" AndAlso Not IsDBNull(row(sourceColumn)) Then
                row("AspPassword") = row(sourceColumn).ToString().Trim()
            End If
        End If

        If IsDBNull(row("AuthToken")) OrElse row("AuthToken").ToString().Trim() = "" Then
            Dim sourceColumn = FindEWaySourceColumn(row, "AuthToken", "authToken", "authtoken")
            If sourceColumn <> "" AndAlso Not IsDBNull(row(sourceColumn)) Then
                row("AuthToken") = row(sourceColumn).ToString().Trim()
            End If
        End If

        If IsDBNull(row("TokenExpiry")) OrElse row("TokenExpiry").ToString().Trim() = "" Then
            Dim sourceColumn = FindEWaySourceColumn(row, "TokenExpiry", "tokenExpiry", "tokenexpiry")
            If sourceColumn <> "" AndAlso Not IsDBNull(row(sourceColumn)) Then
                row("TokenExpiry") = row(sourceColumn).ToString().Trim()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Missing column, DBNull and Nothing row all read as "". Other values are returned trimmed.
    ''' </summary>
    Private Function EWaySettingText(ByVal row As DataRow, ByVal columnName As String) As String
        If row Is Nothing OrElse Not row.Table.Columns.Contains(columnName) OrElse IsDBNull(row(columnName)) Then
            Return ""
        End If

        Return row(columnName).ToString().Trim()
    End Function

    ''' <summary>
    ''' Trial mode skips validation entirely. Otherwise the result lists one line per blank required
    ''' field, joined with CRLF, and an empty string means the settings are usable.
    ''' </summary>
    Private Function ValidateEWayApiSetting(ByVal setting As DataRow) As String
        If IsEWayTrialMode(setting) Then Return ""

        Dim errors As New List(Of String)

        If EWaySettingText(setting, "UserName") = "" Then errors.Add("E-Way User Name is blank.")
        If EWaySettingText(setting, "Password") = "" Then errors.Add("E-Way Password is blank.")
        If EWaySettingText(setting, "GSTIN") = "" Then errors.Add("GSTIN is blank.")
        If EWaySettingText(setting, "AspUserId") = "" Then errors.Add("ASP User ID is blank.")
        If EWaySettingText(setting, "AspPassword") = "" Then errors.Add("ASP Password is blank.")

        If errors.Count = 0 Then Return ""
        Return String.Join(vbCrLf, errors.ToArray())
    End Function

    ''' <summary>
    ''' The row argument is not consulted. Trial mode depends only on the developer flag check and
    ''' the session-wide gEWaySessionTrialMode field.
    ''' </summary>
    Private Function IsEWayTrialMode(ByVal row As DataRow) As Boolean
        Return EWayDeveloperFlagExists() AndAlso gEWaySessionTrialMode
    End Function

    ''' <summary>
    ''' Always returns exactly one base address: the sandbox host in trial mode, the live host
    ''' otherwise.
    ''' </summary>
    Private Function EWayApiBaseUrls(ByVal setting As DataRow) As List(Of String)
        Dim urls As New List(Of String)

        If IsEWayTrialMode(setting) Then
            urls.Add("https://gstsandbox.charteredinfo.com")
        Else
            urls.Add("https://einvapi.charteredinfo.com")
        End If

        Return urls
    End Function

    ''' <summary>
    ''' Only trial mode builds on baseUrl, using the versioned sandbox path. Live mode returns a
    ''' fixed host and path whatever baseUrl is, and isAuth selects the auth endpoint rather than
    ''' the ewayapi one.
    ''' </summary>
    Private Function EWayProviderUrl(ByVal baseUrl As String, ByVal setting As DataRow, ByVal action As String, ByVal isAuth As Boolean) As String
        If IsEWayTrialMode(setting) Then
            If isAuth Then
                Return baseUrl & "/ewaybillapi/dec/v1.03/auth?action=" & action
            End If

            Return baseUrl & "/ewaybillapi/dec/v1.03/ewayapi?action=" & action
        End If

        If isAuth Then
            Return "https://einvapi.charteredinfo.com/v1.03/dec/auth?action=" & action
        End If

        Return "https://einvapi.charteredinfo.com/v1.03/dec/ewayapi?action=" & action
    End Function

    ''' <summary>
    ''' Returns candidate GET URLs in order: an action query form with the action upper-cased, then
    ''' a path form, then an optional legacy path form. For example, action GetEwayBill, query
    ''' ewbNo=1 and legacy GetEWB give ...ewayapi?action=GETEWAYBILL&amp;ewbNo=1,
    ''' ...ewayapi/GetEwayBill?ewbNo=1 and ...ewayapi/GetEWB?ewbNo=1.
    ''' </summary>
    Private Function EWayProviderGetUrls(ByVal baseUrl As String, ByVal setting As DataRow, ByVal actionName As String, ByVal queryText As String, Optional ByVal legacyPathActionName As String = "") As List(Of String)
        Dim providerBase As String

        If IsEWayTrialMode(setting) Then
            providerBase = baseUrl.TrimEnd("/"c) & "/ewaybillapi/dec/v1.03/ewayapi"
        Else
            providerBase = "https://einvapi.charteredinfo.com/v1.03/dec/ewayapi"
        End If

        Dim actionQuery = If(queryText = "", "", "&" & queryText)
        Dim directQuery = If(queryText = "", "", "?" & queryText)
        Dim urls As New List(Of String)
        urls.Add(providerBase & "?action=" & Uri.EscapeDataString(actionName.ToUpperInvariant()) & actionQuery)
        urls.Add(providerBase & "/" & actionName & directQuery)

        ' The legacy path is skipped when it is blank or when it equals the action name ignoring
        ' case, so no URL is listed twice.
        If legacyPathActionName.Trim() <> "" AndAlso Not String.Equals(legacyPathActionName, actionName, StringComparison.OrdinalIgnoreCase) Then
            urls.Add(providerBase & "/" & legacyPathActionName & directQuery)
        End If

        Return urls
    End Function

    ''' <summary>
    ''' Creates the folder on every call; this does nothing when it already exists, so callers can
    ''' write into it immediately.
    ''' </summary>
    Private Function EWayTrialFolder() As String
        Dim folderPath = Application.StartupPath & "\OPERATION\EWAYBILL"
        Directory.CreateDirectory(folderPath)
        Return folderPath
    End Function

    Private Function EWayTrialPassFilePath(ByVal fileName As String) As String
        Return Path.Combine(EWayTrialFolder(), fileName)
    End Function

    ''' <summary>
    ''' Overwrites the readme on each call and swallows any file error.
    ''' </summary>
    Private Sub WriteEWayTrialMarker(ByVal message As String)
        Try
            File.WriteAllText(EWayTrialFolder() & "\TRIAL_MODE_README.txt", message)
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' The simulated token expires 12 hours from now. Its expiry is formatted month-first, whereas
    ''' the simulated generate dates are day-first.
    ''' </summary>
    Private Function BuildTrialAuthResponse() As String
        Dim payload As New Dictionary(Of String, Object)()
        Dim data As New Dictionary(Of String, Object)()
        data("AuthToken") = "TRIAL_EWAY_AUTH_TOKEN"
        data("TokenExpiry") = Format(DateTime.Now.AddHours(12), "MM/dd/yyyy HH:mm:ss")
        data("message") = "Trial mode simulated auth response."
        payload("Status") = "1"
        payload("Data") = data
        Return JsonConvert.SerializeObject(payload, Formatting.Indented)
    End Function

    ''' <summary>
    ''' A Token_pass.json file in the trial folder overrides the built-in response. sourceMessage
    ''' tells the caller which source was used.
    ''' </summary>
    Private Function GetTrialAuthResponse(ByRef sourceMessage As String) As String
        Dim configuredPath = EWayTrialPassFilePath("Token_pass.json")
        If File.Exists(configuredPath) Then
            sourceMessage = "Auth response loaded from " & configuredPath & vbCrLf & "Trial mode tip: if you create/update this file, trial auth will use it."
            Return File.ReadAllText(configuredPath)
        End If

        sourceMessage = "Auth response generated by built-in trial simulator." & vbCrLf &
                        "Trial mode tip: create file " & configuredPath & " to override auth response."
        Return BuildTrialAuthResponse()
    End Function

    ''' <summary>
    ''' Strips spaces, slashes, backslashes and colons, then keeps the last 12 characters. For
    ''' example, "SA/12 345/6789012345" becomes SA123456789012345 (17 characters) and then
    ''' 456789012345, giving bill number TRIAL456789012345. An empty result is replaced by the
    ''' current timestamp.
    ''' </summary>
    Private Function BuildTrialGenerateResponse(ByVal invNo As String) As String
        Dim cleanInvNo As String = invNo.Replace(" ", "").Replace("/", "").Replace("\", "").Replace(":", "")
        If cleanInvNo = "" Then cleanInvNo = Format(DateTime.Now, "yyyyMMddHHmmss")
        If cleanInvNo.Length > 12 Then cleanInvNo = cleanInvNo.Substring(cleanInvNo.Length - 12)

        Dim payload As New Dictionary(Of String, Object)()
        Dim data As New Dictionary(Of String, Object)()
        data("ewayBillNo") = "TRIAL" & cleanInvNo
        data("ewayBillDate") = Format(DateTime.Now, "dd/MM/yyyy HH:mm:ss")
        data("validUpto") = Format(DateTime.Now.AddDays(1), "dd/MM/yyyy HH:mm:ss")
        data("status") = "ACT"
        data("message") = "Trial mode simulated generate response."
        payload("Status") = "1"
        payload("Data") = data
        Return JsonConvert.SerializeObject(payload, Formatting.Indented)
    End Function

    ''' <summary>
    ''' Looks for a response in three places, in order: an invoice-specific pass file, the common
    ''' ResEWB_pass.json, then the simulator. In the specific file name, slashes, backslashes and
    ''' colons become underscores, so SA/12 maps to ResEWB_SA_12_pass.json.
    ''' </summary>
    Private Function GetTrialGenerateResponse(ByVal invNo As String, ByRef sourceMessage As String) As String
        Dim specificPath = EWayTrialPassFilePath("ResEWB_" & invNo.Replace("/", "_").Replace("\", "_").Replace(":", "_") & "_pass.json")
        If File.Exists(specificPath) Then
            sourceMessage = "Generate response loaded from " & specificPath & vbCrLf & "Trial mode tip: if you create/update this file, this invoice will use it."
            Return File.ReadAllText(specificPath)
        End If

        Dim commonPath = EWayTrialPassFilePath("ResEWB_pass.json")
        If File.Exists(commonPath) Then
            sourceMessage = "Generate response loaded from " & commonPath & vbCrLf & "Trial mode tip: if invoice-specific pass file is missing, this common file will be used."
            Return File.ReadAllText(commonPath)
        End If

        sourceMessage = "Generate response created by built-in trial simulator." & vbCrLf &
                        "Trial mode tip: create file " & specificPath & " for this invoice or " & commonPath & " for common override."
        Return BuildTrialGenerateResponse(invNo)
    End Function

    ''' <summary>
    ''' Blank values are skipped, so the header is never sent empty. CR and LF are removed so a
    ''' value cannot spill into another header line. Set replaces any earlier value for the same
    ''' name.
    ''' </summary>
    Private Sub ApplyEWayHeader(ByVal request As HttpWebRequest, ByVal name As String, ByVal value As String)
        If String.IsNullOrWhiteSpace(value) Then Return
        request.Headers.Set(name, value.Replace(vbCr, "").Replace(vbLf, ""))
    End Sub

    ''' <summary>
    ''' With no auth token, the E-Way password is sent as ewbpwd, which is the form used for the
    ''' auth request. With a token, authtoken is sent instead and the password is omitted.
    ''' </summary>
    Private Sub ApplyEWayProviderHeaders(ByVal request As HttpWebRequest, ByVal setting As DataRow, ByVal aspUserId As String, ByVal aspPassword As String, Optional ByVal authToken As String = "")
        ApplyEWayHeader(request, "aspid", aspUserId)
        ApplyEWayHeader(request, "password", aspPassword)
        ApplyEWayHeader(request, "gstin", EWaySettingText(setting, "GSTIN"))
        ApplyEWayHeader(request, "username", EWaySettingText(setting, "UserName"))

        If authToken = "" Then
            ApplyEWayHeader(request, "ewbpwd", EWaySettingText(setting, "Password"))
        Else
            ApplyEWayHeader(request, "authtoken", authToken)
        End If
    End Sub

    ''' <summary>
    ''' POSTs the JSON as UTF-8 with 30-second connect and read timeouts and returns the body as
    ''' text. ContentLength is the encoded byte count, not the character count. Errors are logged
    ''' and then rethrown unchanged, so HTTP error bodies must be read by the caller through
    ''' EWayWebExceptionResponse.
    ''' </summary>
    Private Function EWayPostJson(ByVal url As String, ByVal json As String, ByVal setting As DataRow, ByVal aspUserId As String, ByVal aspPassword As String, ByVal authToken As String) As String
        Try
            Dim request As HttpWebRequest = CType(WebRequest.Create(url), HttpWebRequest)
            request.Method = "POST"
            request.ContentType = "application/json"
            ApplyEWayProviderHeaders(request, setting, aspUserId, aspPassword, authToken)
            request.Timeout = 30000
            request.ReadWriteTimeout = 30000

            Dim data() As Byte = Encoding.UTF8.GetBytes(json)
            request.ContentLength = data.Length
            Using s As Stream = request.GetRequestStream()
                s.Write(data, 0, data.Length)
            End Using

            Using response As HttpWebResponse = CType(request.GetResponse(), HttpWebResponse)
                Using reader As New StreamReader(response.GetResponseStream(), Encoding.UTF8)
                    Return reader.ReadToEnd()
                End Using
            End Using
        Catch ex As Exception
            LogEWayException("EWayPostJson", url, ex)
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Writes the context, URL, exception type, message and first inner exception to the global
    ''' error log. A failure while logging is swallowed so that it never hides the original error.
    ''' </summary>
    Private Sub LogEWayException(ByVal context As String, ByVal url As String, ByVal ex As Exception)
        Try
            Dim innerText As String = ""
            If ex.InnerException IsNot Nothing Then
                innerText = ex.InnerException.GetType().Name & ": " & ex.InnerException.Message
            End If

            Dim message As String = context & " failed." & vbCrLf &
                                    "Url: " & url & vbCrLf &
                                    "Type: " & ex.GetType().Name & vbCrLf &
                                    "Message: " & ex.Message

            If innerText <> "" Then message &= vbCrLf & "Inner: " & innerText
            GlobalErrorHandler.LogMessage(message, context, "PrintSelectSeries")
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Appends one pipe-separated line per call. The URL is cut at its path, dropping the query
    ''' string; a value that is not an absolute URI, such as "DB", is kept as given. Any file error
    ''' is ignored.
    ''' </summary>
    Private Sub WriteEWayApiTrace(ByVal operationName As String, ByVal url As String, ByVal result As String, Optional ByVal detail As String = "")
        Try
            Dim safeUrl As String = url
            Try
                safeUrl = New Uri(url).GetLeftPart(UriPartial.Path)
            Catch
            End Try

            Dim folder As String = Application.StartupPath & "\OPERATION\EWAYBILL"
            Directory.CreateDirectory(folder)
            Dim singleLineDetail As String = detail.Replace(vbCr, " ").Replace(vbLf, " ")
            File.AppendAllText(folder & "\EWayApiTrace.log",
                               Format(DateTime.Now, "yyyy-MM-dd HH:mm:ss") & " | " &
                               operationName & " | " &
                               result & " | " &
                               safeUrl & " | " &
                               singleLineDetail & Environment.NewLine)
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Prefers the provider's last tax error message held on the export class. Only when that is
    ''' blank does it fall back to a generic text that includes the exception message.
    ''' </summary>
    Private Function FriendlyEWayVerifyExceptionMessage(ByVal ex As Exception) As String
        Dim providerMessage As String = clsPmsToTallyExport.LastEWayTaxErrorMessage.Trim()
        If providerMessage <> "" Then Return providerMessage

        Return "E-Way verification could not be completed." & vbCrLf &
               "Issue: " & ex.Message
    End Function

    ''' <summary>
    ''' Same headers, timeouts and log-then-rethrow behaviour as EWayPostJson, but with no request
    ''' body. The authToken argument defaults to "", which sends the password header instead.
    ''' </summary>
    Private Function EWayGet(ByVal url As String, ByVal setting As DataRow, ByVal aspUserId As String, ByVal aspPassword As String, Optional ByVal authToken As String = "") As String
        Try
            Dim request As HttpWebRequest = CType(WebRequest.Create(url), HttpWebRequest)
            request.Method = "GET"
            request.ContentType = "application/json"
            ApplyEWayProviderHeaders(request, setting, aspUserId, aspPassword, authToken)
            request.Timeout = 30000
            request.ReadWriteTimeout = 30000

            Using response As HttpWebResponse = CType(request.GetResponse(), HttpWebResponse)
                Using reader As New StreamReader(response.GetResponseStream(), Encoding.UTF8)
                    Return reader.ReadToEnd()
                End Using
            End Using
        Catch ex As Exception
            LogEWayException("EWayGet", url, ex)
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Reads the error body that a WebException carries for non-success HTTP replies, and disposes
    ''' that response. It returns "" when there is no response or stream, or when reading fails.
    ''' </summary>
    Private Function EWayWebExceptionResponse(ByVal ex As WebException) As String
        Try
            If ex.Response Is Nothing Then Return ""

            Using response As WebResponse = ex.Response
                Using stream As Stream = response.GetResponseStream()
                    If stream Is Nothing Then Return ""

                    Using reader As New StreamReader(stream, Encoding.UTF8)
                        Return reader.ReadToEnd()
                    End Using
                End Using
            End Using
        Catch
            Return ""
        End Try
    End Function

End Class
