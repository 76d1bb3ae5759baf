' Talks to an e-way bill web provider for this form: it gets and caches an auth token, sends GET
' requests to a list of candidate URLs, reads JSON replies for data and error text, and stores
' each invoice's result with a QR image in a database table. fnGetEWayAuthToken returns the cached
' token from the settings row while it is still valid; otherwise it asks each base URL in turn and
' keeps the first token through SaveEWayAuthToken. TryEWayGetFromCandidates works the same way for
' other calls and returns the first non-empty body. Error text comes from EWayErrorMessage, which
' walks the JSON through CollectEWayErrorMessages, EWayTokenText and AddEWayErrorMessage.
' SaveEWayBillResponse inserts or updates the invoice row first and writes the QR bytes second;
' the recovery helpers build unique file paths and write files for later inspection.
Imports System.Data.OleDb
Imports System.IO
Imports System.Net
Imports System.Text

Partial Friend Class PrintSelectSeries
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Tries each URL in list order and stops at the first whose trimmed body is non-empty,
    ''' returning True with responseText and usedUrl set. An empty body, a WebException or any other
    ''' exception is recorded as a failure entry instead of being thrown, so later URLs still get
    ''' their turn. If every URL fails, failureDiagnostic joins the entries with a blank line
    ''' between them. An empty urls list returns False with an empty diagnostic.
    ''' </summary>
    Private Function TryEWayGetFromCandidates(ByVal operationName As String, ByVal urls As List(Of String), ByVal setting As DataRow, ByVal authToken As String, ByRef responseText As String, ByRef usedUrl As String, ByRef failureDiagnostic As String) As Boolean
        responseText = ""
        usedUrl = ""
        failureDiagnostic = ""

        Dim failures As New List(Of String)
        For Each apiUrl As String In urls
            ' Set before the attempt, so after a total failure it holds the last URL tried rather
            ' than staying blank.
            usedUrl = apiUrl
            Try
                WriteEWayApiTrace(operationName, apiUrl, "ATTEMPT", "")
                responseText = EWayGet(apiUrl, setting, EWaySettingText(setting, "AspUserId"), EWaySettingText(setting, "AspPassword"), authToken)
                ' A whitespace-only body counts as a failure and moves the loop on to the next
                ' candidate.
                If responseText.Trim() <> "" Then
                    WriteEWayApiTrace(operationName, apiUrl, "RESPONSE", "Response length=" & responseText.Length.ToString())
                    Return True
                End If
                failures.Add("URL: " & apiUrl & vbCrLf & "Result: The server returned an empty response body.")
                WriteEWayApiTrace(operationName, apiUrl, "EMPTY_RESPONSE", "")
            Catch ex As System.Net.WebException
                Dim httpStatus As String = ""
                ' ex.Response is Nothing when no response arrived, and TryCast gives Nothing when
                ' the response is not HTTP; in both cases the HTTP status line is left out of the
                ' entry.
                Dim httpResponse As System.Net.HttpWebResponse = TryCast(ex.Response, System.Net.HttpWebResponse)
                ' Numeric code followed by the server's description, e.g. "400 Bad Request".
                If httpResponse Is Nothing = False Then httpStatus = CInt(httpResponse.StatusCode).ToString() & " " & httpResponse.StatusDescription
                Dim exactServerResponse As String = EWayWebExceptionResponse(ex)
                Dim failureText As String = "URL: " & apiUrl & vbCrLf & "Network status: " & ex.Status.ToString
                If httpStatus <> "" Then failureText &= vbCrLf & "HTTP status: " & httpStatus
                failureText &= vbCrLf & "Error: " & ex.Message & vbCrLf & "Response body: " & If(exactServerResponse.Trim() = "", "<no response body>", exactServerResponse)
                failures.Add(failureText)
                ' The trace status records whether the server sent a body along with the error.
                WriteEWayApiTrace(operationName, apiUrl, If(exactServerResponse.Trim() = "", "NO_RESPONSE", "API_ERROR_RESPONSE"), ex.Status.ToString & ": " & ex.Message)
            Catch ex As Exception
                failures.Add("URL: " & apiUrl & vbCrLf & "Error type: " & ex.GetType().Name & vbCrLf & "Error: " & ex.Message)
                WriteEWayApiTrace(operationName, apiUrl, "EXCEPTION", ex.Message)
            End Try
        Next

        ' Each entry starts with "URL:", so the joined text reads as one block per candidate in
        ' the order tried.
        failureDiagnostic = String.Join(vbCrLf & vbCrLf, failures.ToArray())
        ' Cleared so that a whitespace-only body from an earlier candidate is not handed back with
        ' a False result.
        responseText = ""
        Return False
    End Function

    ''' <summary>
    ''' Case-insensitive key lookup where the first match wins. Nested values, which
    ''' JavaScriptSerializer yields as Dictionary or Object(), are serialized back to JSON text, and
    ''' scalars use ToString. A null dictionary, a missing key or a null value all give "". Example:
    ''' {"authtoken":"abc"} looked up with "AuthToken" returns "abc".
    ''' </summary>
    Private Function EWayJsonValue(ByVal dict As Dictionary(Of String, Object), ByVal key As String) As String
        If dict Is Nothing = True Then Return ""
        For Each kvp As KeyValuePair(Of String, Object) In dict
            If String.Equals(kvp.Key, key, StringComparison.OrdinalIgnoreCase) = True Then
                If kvp.Value Is Nothing Then Return ""
                If TypeOf kvp.Value Is Dictionary(Of String, Object) OrElse TypeOf kvp.Value Is Object() Then
                    Return Newtonsoft.Json.JsonConvert.SerializeObject(kvp.Value)
                End If
                Return kvp.Value.ToString()
            End If
        Next
        Return ""
    End Function

    ''' <summary>
    ''' Parses a provider reply and unwraps its "Data" member. If Data is an object, that object is
    ''' returned; if Data is a string starting with "{", it is parsed as a second JSON document;
    ''' otherwise the root is returned. Example: {"Status":1,"Data":"{\"AuthToken\":\"x\"}"} yields
    ''' a dictionary holding AuthToken "x". Any parse failure gives an empty dictionary, so callers
    ''' see missing keys rather than exceptions.
    ''' </summary>
    Private Function EWayResponseData(ByVal responseText As String) As Dictionary(Of String, Object)
        Try
            Dim serializer As New System.Web.Script.Serialization.JavaScriptSerializer()
            Dim root As Dictionary(Of String, Object) = serializer.Deserialize(Of Dictionary(Of String, Object))(responseText)
            If root Is Nothing Then Return New Dictionary(Of String, Object)

            For Each kvp As KeyValuePair(Of String, Object) In root
                If String.Equals(kvp.Key, "Data", StringComparison.OrdinalIgnoreCase) = True Then
                    If TypeOf kvp.Value Is Dictionary(Of String, Object) Then Return CType(kvp.Value, Dictionary(Of String, Object))
                    If kvp.Value Is Nothing = False AndAlso kvp.Value.ToString().Trim().StartsWith("{") = True Then
                        Return serializer.Deserialize(Of Dictionary(Of String, Object))(kvp.Value.ToString())
                    End If
                    ' Data is present but is neither an object nor JSON-object text, so the search
                    ' stops and the root is returned.
                    Exit For
                End If
            Next
            Return root
        Catch
            Return New Dictionary(Of String, Object)
        End Try
    End Function

    ''' <summary>
    ''' Returns the trimmed scalar text of the first property whose name matches any entry in names,
    ''' ignoring case. The outer loop runs over the object's properties, so property order decides
    ''' which match wins, not the order of names. A null match returns "" at once, while object or
    ''' array matches are skipped and the search goes on.
    ''' </summary>
    Private Function EWayTokenText(ByVal item As Newtonsoft.Json.Linq.JObject, ParamArray ByVal names() As String) As String
        If item Is Nothing = True Then Return ""
        For Each prop As Newtonsoft.Json.Linq.JProperty In item.Properties()
            For Each nm As String In names
                If String.Equals(prop.Name, nm, StringComparison.OrdinalIgnoreCase) = True Then
                    If prop.Value Is Nothing OrElse prop.Value.Type = Newtonsoft.Json.Linq.JTokenType.Null Then Return ""
                    If prop.Value.Type <> Newtonsoft.Json.Linq.JTokenType.Object AndAlso prop.Value.Type <> Newtonsoft.Json.Linq.JTokenType.Array Then Return prop.Value.ToString().Trim()
                End If
            Next
        Next
        Return ""
    End Function

    ''' <summary>
    ''' Adds a trimmed, non-empty message only if the list does not already hold it, ignoring case.
    ''' This way the same error reported at several nesting levels shows only once.
    ''' </summary>
    Private Sub AddEWayErrorMessage(ByVal messages As List(Of String), ByVal value As String)
        value = If(value, "").Trim()
        If value = "" Then Exit Sub
        For Each existing As String In messages
            If String.Equals(existing, value, StringComparison.OrdinalIgnoreCase) = True Then Exit Sub
        Next
        messages.Add(value)
    End Sub

    ''' <summary>
    ''' Walks the JSON tree depth-first. Arrays recurse into each element. For an object, it reads a
    ''' code and a message and adds "code - message", or the message alone when there is no code. It
    ''' then adds any scalar "error" property as its own message and visits every nested object or
    ''' array. Example: {"error":[{"ErrorCode":"E1","ErrorMessage":"Bad"}]} adds "E1 - Bad".
    ''' </summary>
    Private Sub CollectEWayErrorMessages(ByVal token As Newtonsoft.Json.Linq.JToken, ByVal messages As List(Of String))
        If token Is Nothing Then Exit Sub

        If token.Type = Newtonsoft.Json.Linq.JTokenType.Array Then
            For Each child As Newtonsoft.Json.Linq.JToken In token.Children()
                CollectEWayErrorMessages(child, messages)
            Next
            Exit Sub
        End If

        ' Scalars contribute nothing; only objects yield messages.
        If token.Type <> Newtonsoft.Json.Linq.JTokenType.Object Then Exit Sub
        Dim obj As Newtonsoft.Json.Linq.JObject = CType(token, Newtonsoft.Json.Linq.JObject)
        Dim code As String = EWayTokenText(obj, "ErrorCode", "errorCode", "error_cd", "code")
        Dim message As String = EWayTokenText(obj, "ErrorMessage", "errorMessage", "message", "ErrorDesc", "errorDesc", "error_description", "error_desc", "Description")
        ' A code with no message is dropped rather than shown alone.
        If message <> "" Then AddEWayErrorMessage(messages, If(code = "", message, code & " - " & message))

        For Each prop As Newtonsoft.Json.Linq.JProperty In obj.Properties()
            ' A scalar "error" value such as "invalid token" becomes a message. An "error" that
            ' holds an object or array falls through to the recursive branch below.
            If String.Equals(prop.Name, "error", StringComparison.OrdinalIgnoreCase) = True AndAlso prop.Value.Type <> Newtonsoft.Json.Linq.JTokenType.Object AndAlso prop.Value.Type <> Newtonsoft.Json.Linq.JTokenType.Array AndAlso prop.Value.Type <> Newtonsoft.Json.Linq.JTokenType.Null Then
                AddEWayErrorMessage(messages, prop.Value.ToString())
            ElseIf prop.Value.Type = Newtonsoft.Json.Linq.JTokenType.Object OrElse prop.Value.Type = Newtonsoft.Json.Linq.JTokenType.Array Then
                CollectEWayErrorMessages(prop.Value, messages)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Turns a reply body into text for the user. If any messages are found, they are joined one
    ''' per line. If the body is not valid JSON, or holds no recognizable messages, the raw body is
    ''' returned unchanged. fallbackMessage is used only when the body is blank.
    ''' </summary>
    Private Function EWayErrorMessage(ByVal responseText As String, ByVal fallbackMessage As String) As String
        If responseText.Trim() <> "" Then
            Try
                Dim messages As New List(Of String)
                CollectEWayErrorMessages(Newtonsoft.Json.Linq.JToken.Parse(responseText), messages)
                If messages.Count > 0 Then Return String.Join(vbCrLf, messages.ToArray())
            Catch
            End Try
            Return responseText
        Else
            Return fallbackMessage
        End If
    End Function

    ''' <summary>
    ''' Builds the failure dialog text. When there is a body, the parsed message is added only if it
    ''' differs from the trimmed body, because EWayErrorMessage returns the raw body when parsing
    ''' finds nothing, and the body itself is always appended. Example: invNo "A1", errorMessage
    ''' "X", empty body gives the header, a blank line, "Error:" and "X".
    ''' </summary>
    Private Function EWayFailureDisplayMessage(ByVal invNo As String, ByVal errorMessage As String, ByVal responseText As String) As String
        Dim msg As String = "E-Way Generate Error : " & invNo
        If responseText.Trim() <> "" Then
            If errorMessage.Trim() <> "" AndAlso String.Equals(errorMessage.Trim(), responseText.Trim(), StringComparison.Ordinal) = False Then msg &= vbCrLf & vbCrLf & "What needs correction:" & vbCrLf & errorMessage
            msg &= vbCrLf & vbCrLf & "Exact Server Response:" & vbCrLf & responseText
        ElseIf errorMessage.Trim() <> "" Then
            msg &= vbCrLf & vbCrLf & "Error:" & vbCrLf & errorMessage
        End If
        Return msg
    End Function

    ''' <summary>
    ''' Writes one full record of a failed call, including request JSON and raw reply, and places it
    ''' in GlobalErrorHandler.ErrorMessage before logging it. Any exception is swallowed, so logging
    ''' cannot disturb the caller's failure handling.
    ''' </summary>
    Private Sub LogEWayServerFailure(ByVal operationName As String, ByVal url As String, ByVal invNo As String, ByVal requestText As String, ByVal errorMessage As String, ByVal responseText As String)
        Try
            Dim detail As String = "E-Way provider failure." & vbCrLf _
             & "Operation: " & operationName & vbCrLf _
             & "Invoice No: " & invNo & vbCrLf _
             & "URL: " & url & vbCrLf _
             & "Parsed Message: " & errorMessage & vbCrLf _
             & "Request JSON: " & If(requestText.Trim() = "", "<not available>", requestText) & vbCrLf _
             & "Exact Server Response: " & If(responseText.Trim() = "", "<no response body>", responseText)
            GlobalErrorHandler.ErrorMessage = detail
            GlobalErrorHandler.LogMessage(detail, operationName, "PrintSelectSeries")
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Stores the token in the active settings table. When the table is empty, it inserts a row
    ''' with TrialMode 0. Otherwise the Update has no Where clause, so it applies to every row.
    ''' Single quotes are doubled, and the expiry is written as a #MM/dd/yyyy HH:mm:ss# date
    ''' literal.
    ''' </summary>
    Private Sub SaveEWayAuthToken(ByVal authToken As String, ByVal tokenExpiry As Date)
        Dim activeTable As String = EWayActiveSettingsTable()
        Dim rsSave As DataTable = KbModCommonForAll.pmsFillDataTable("Select * from " & activeTable, pms.ADOStrcnn)
        If rsSave.Rows.Count = 0 Then
            pmsCommon.pmsRunQuery("Insert into " & activeTable & " (AuthToken,TokenExpiry,TrialMode) values('" & authToken.Replace("'", "''") & "',#" & Format(tokenExpiry, "MM/dd/yyyy HH:mm:ss") & "#,0)")
        Else
            pmsCommon.pmsRunQuery("Update " & activeTable & " Set AuthToken='" & authToken.Replace("'", "''") & "', TokenExpiry=#" & Format(tokenExpiry, "MM/dd/yyyy HH:mm:ss") & "#")
        End If
    End Sub

    ''' <summary>
    ''' Returns a usable token, or "" after showing a message. The steps run in order: request TLS
    ''' 1.2, load and validate the setting row, then trial mode, which gives a simulated token with
    ''' a 12-hour expiry and calls no live URL. Next comes the cached token, if it has not expired,
    ''' and finally each base URL in turn. If every URL answers but none returns a token, the result
    ''' is "" with no message.
    ''' </summary>
    Public Function fnGetEWayAuthToken() As String
        Try
            ' Any failure here is ignored, and the request goes ahead with the current protocol
            ' setting.
            Net.ServicePointManager.SecurityProtocol = Net.SecurityProtocolType.Tls12
        Catch
        End Try

        Dim setting As DataRow = GetEWaySetting()
        If setting Is Nothing = True Then
            MsgBox("Unable to load E-Way credential from server. Please verify E-Invoice login/server setting.", vbInformation, "E-Way")
            Return ""
        End If

        Dim validationError As String = ValidateEWayApiSetting(setting)
        If validationError <> "" Then
            MsgBox(validationError, vbInformation, "E-Way API Setting")
            Return ""
        End If

        If IsEWayTrialMode(setting) = True Then
            Dim trialAuthInfo As String = ""
            Dim trialResponse As String = GetTrialAuthResponse(trialAuthInfo)
            Dim trialData As Dictionary(Of String, Object) = EWayResponseData(trialResponse)
            Dim trialToken As String = EWayJsonValue(trialData, "AuthToken")
            ' The trial token always gets a fixed 12-hour lifetime from the local clock, because
            ' no provider expiry exists in this mode.
            Dim trialExpiry As Date = Date.Now.AddHours(12)
            SaveEWayAuthToken(trialToken, trialExpiry)
            gEWayLastTrialAuthInfo = trialAuthInfo
            WriteEWayApiTrace("AUTH", "TRIAL-MODE", "SIMULATED", trialAuthInfo)
            File.WriteAllText(EWayTrialFolder() & "\Token.json", trialResponse)
            WriteEWayTrialMarker("Trial mode is enabled." & vbCrLf & trialAuthInfo & vbCrLf & "No live E-Way URL is called while Trial Mode remains checked.")
            Return trialToken
        End If

        ' The cached token is reused only when it is non-empty and TokenExpiry is not null and
        ' later than the local current time.
        If EWaySettingText(setting, "AuthToken") <> "" AndAlso IsDBNull(setting("TokenExpiry")) = False Then
            If CDate(setting("TokenExpiry")) > Date.Now Then Return EWaySettingText(setting, "AuthToken")
        End If

        Dim baseUrls As List(Of String) = EWayApiBaseUrls(setting)
        For Each baseUrl As String In baseUrls
            Try
                Dim apiUrl As String = EWayProviderUrl(baseUrl, setting, "ACCESSTOKEN", True)
                WriteEWayApiTrace("AUTH", apiUrl, "ATTEMPT", "")
                Dim responseText As String = EWayGet(apiUrl, setting, EWaySettingText(setting, "AspUserId"), EWaySettingText(setting, "AspPassword"), "")
                WriteEWayApiTrace("AUTH", apiUrl, "RESPONSE", "Response length=" & responseText.Length.ToString())
                ' Token.json is overwritten on each attempt, so it holds the last body received,
                ' whether or not that body contained a token.
                Directory.CreateDirectory(Application.StartupPath & "\OPERATION\EWAYBILL")
                File.WriteAllText(Application.StartupPath & "\OPERATION\EWAYBILL\Token.json", responseText)

                Dim data As Dictionary(Of String, Object) = EWayResponseData(responseText)
                Dim authToken As String = EWayJsonValue(data, "authtoken")
                If authToken = "" Then authToken = EWayJsonValue(data, "AuthToken")
                If authToken <> "" Then
                    Dim tokenExpiryText As String = EWayJsonValue(data, "TokenExpiry")
                    ' Defaults to 6 hours from now when the provider's TokenExpiry is missing or
                    ' IsDate cannot read it in the current culture.
                    Dim tokenExpiry As Date = Date.Now.AddHours(6)
                    If IsDate(tokenExpiryText) = True Then tokenExpiry = CDate(tokenExpiryText)
                    SaveEWayAuthToken(authToken, tokenExpiry)
                    Return authToken
                End If
            Catch ex As System.Net.WebException
                Dim exactServerResponse As String = EWayWebExceptionResponse(ex)
                WriteEWayApiTrace("AUTH", baseUrl, If(exactServerResponse.Trim() = "", "NO_RESPONSE", "API_ERROR_RESPONSE"), ex.Status.ToString & ": " & ex.Message)
                If exactServerResponse.Trim() <> "" Then
                    Directory.CreateDirectory(Application.StartupPath & "\OPERATION\EWAYBILL")
                    File.WriteAllText(Application.StartupPath & "\OPERATION\EWAYBILL\Token.json", exactServerResponse)
                End If
                ' The dialog appears only for a failure on the last base URL; failures on earlier
                ' URLs are only traced and the loop moves on.
                If baseUrl = baseUrls(baseUrls.Count - 1) Then MsgBox("E-Way Auth Error: " & EWayErrorMessage(exactServerResponse, ex.Message), vbInformation, "E-Way")
            Catch ex As Exception
                WriteEWayApiTrace("AUTH", baseUrl, "EXCEPTION", ex.Message)
                If baseUrl = baseUrls(baseUrls.Count - 1) Then MsgBox("E-Way Auth Error: " & ex.Message, vbInformation, "E-Way")
            End Try
        Next
        Return ""
    End Function

    ''' <summary>
    ''' Encodes the text as a 250x250 QR code in UTF-8 with ECI disabled and returns PNG bytes.
    ''' Blank text returns Nothing, which SaveEWayBillResponse turns into a Null QrCode column.
    ''' </summary>
    Private Function CreateEWayQrCodeBytes(ByVal qrText As String) As Byte()
        If qrText.Trim() = "" Then Return Nothing

        Dim writer As New ZXing.BarcodeWriter()
        writer.Format = ZXing.BarcodeFormat.QR_CODE
        writer.Options = New ZXing.QrCode.QrCodeEncodingOptions() With {
            .DisableECI = True,
            .CharacterSet = "UTF-8",
            .Width = 250,
            .Height = 250
        }

        ' The bytes are copied out of the memory stream before both Using blocks release the
        ' bitmap and the stream.
        Using bmp As New Bitmap(writer.Write(qrText))
            Using ms As New System.IO.MemoryStream()
                bmp.Save(ms, System.Drawing.Imaging.ImageFormat.Png)
                Return ms.ToArray()
            End Using
        End Using
    End Function

    ''' <summary>
    ''' Keeps one row per invoice in the table for its invoice type. A key-matching count decides
    ''' between an Update, which refreshes all fields and UpdatedOn, and an Insert, which sets
    ''' CreatedOn and UpdatedOn to the same timestamp. The QR image is written in a second statement
    ''' through an OleDb parameter, because a byte array cannot be placed in the SQL text. If the
    ''' table cannot be ensured, it returns without saving.
    ''' </summary>
    Private Sub SaveEWayBillResponse(ByVal invType As String, ByVal invNo As String, ByVal requestJson As String, ByVal responseJson As String, ByVal errorMessage As String, ByVal ewayBillNo As String, ByVal ewayBillDate As String, ByVal validUpto As String, ByVal status As String)
        Dim tableName As String = EWayBillTableName(invType)
        Dim keyField As String = EWayBillKeyField(invType)
        If EnsureEWayBillTable(invType) = False Then Exit Sub

        ' The QR encodes the bill number and is built before the Try, so an encoding failure is
        ' not logged as a database diagnostic.
        Dim qrBytes As Byte() = CreateEWayQrCodeBytes(ewayBillNo)

        Try
            Dim whereText As String = "[" & keyField & "]='" & invNo.Replace("'", "''") & "'"
            Dim countText As String = KbModCommonForAll.pmsFillDataTable("Select Count(*) As TotCount From [" & tableName & "] Where " & whereText, pms.ADOStrcnn).Rows(0).Item("TotCount").ToString()
            ' Val reads any non-numeric text as 0, which is treated as "no row".
            Dim isExists As Boolean = Val(countText) > 0
            Dim strSql As String
            Dim nowText As String = Format(Date.Now, "MM/dd/yyyy HH:mm:ss")

            If isExists = True Then
                strSql = "Update [" & tableName & "] Set [EWayBillNo]=" & EWaySqlTextValue(ewayBillNo) & ", [EWayBillDate]=" & EWaySqlTextValue(ewayBillDate) & ", [ValidUpto]=" & EWaySqlTextValue(validUpto) & ", [Status]=" & EWaySqlTextValue(status) & ", [RequestJson]=" & EWaySqlTextValue(requestJson) & ", [ResponseJson]=" & EWaySqlTextValue(responseJson) & ", [ErrorMessage]=" & EWaySqlTextValue(errorMessage) & ", [UpdatedOn]=#" & nowText & "# Where " & whereText
            Else
                strSql = "Insert Into [" & tableName & "] ([" & keyField & "],[EWayBillNo],[EWayBillDate],[ValidUpto],[Status],[RequestJson],[ResponseJson],[ErrorMessage],[CreatedOn],[UpdatedOn]) Values (" & EWaySqlTextValue(invNo) & "," & EWaySqlTextValue(ewayBillNo) & "," & EWaySqlTextValue(ewayBillDate) & "," & EWaySqlTextValue(validUpto) & "," & EWaySqlTextValue(status) & "," & EWaySqlTextValue(requestJson) & "," & EWaySqlTextValue(responseJson) & "," & EWaySqlTextValue(errorMessage) & ",#" & nowText & "#,#" & nowText & "#)"
            End If

            pmsCommon.pmsRunQuery(strSql)

            ' Writing Null when there is no bill number clears a QR image left by an earlier save
            ' for the same invoice.
            If qrBytes Is Nothing = False Then
                Using con As New OleDbConnection(pms.ADOStrcnn)
                    con.Open()
                    Using cmd As New OleDbCommand("Update [" & tableName & "] Set [QrCode]=? Where " & whereText, con)
                        cmd.Parameters.AddWithValue("@p1", qrBytes)
                        cmd.ExecuteNonQuery()
                    End Using
                End Using
            Else
                pmsCommon.pmsRunQuery("Update [" & tableName & "] Set [QrCode]=Null Where " & whereText)
            End If
        Catch ex As Exception
            ' The key condition is logged and the exception rethrown, so the caller still sees the
            ' failure.
            LogEWayDbDiagnostic("SAVE_RESPONSE", invType, invNo, tableName, keyField, ex, "KeyCondition=[" & keyField & "]='" & invNo.Replace("'", "''") & "'")
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Returns the stored bill number for the invoice, or "" when the table name is blank, the
    ''' table is missing, no row matches or the value is null. The query skips rows whose EWayBillNo
    ''' is an empty string. Database errors are logged and rethrown.
    ''' </summary>
    Private Function ExistingEWayBillNo(ByVal invType As String, ByVal invNo As String) As String
        Dim tableName As String = EWayBillTableName(invType)
        Dim keyField As String = EWayBillKeyField(invType)
        If tableName = "" OrElse Module2.MR_PMSCheckTable(tableName, pms.ADOStrcnn, True) = False Then Return ""
        Dim strSql As String = "Select EWayBillNo From [" & tableName & "] Where [" & keyField & "]='" & invNo.Replace("'", "''") & "' And EWayBillNo<>''"
        Try
            Dim rs As DataTable = KbModCommonForAll.pmsFillDataTable(strSql, pms.ADOStrcnn)
            If rs.Rows.Count = 0 OrElse IsDBNull(rs.Rows(0)("EWayBillNo")) = True Then Return ""
            Return rs.Rows(0)("EWayBillNo").ToString()
        Catch ex As Exception
            LogEWayDbDiagnostic("CHECK_EXISTING", invType, invNo, tableName, keyField, ex, strSql)
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Searches the tree for expectedCode in properties named error_cd, ErrorCode or errorCodes,
    ''' ignoring case. The value's text is split on commas and each trimmed piece is compared, so
    ''' "A1, B2" matches "B2". Nested objects and arrays are searched even when the property name
    ''' did not match.
    ''' </summary>
    Private Function EWayContainsErrorCode(ByVal token As Newtonsoft.Json.Linq.JToken, ByVal expectedCode As String) As Boolean
        If token Is Nothing = True Then Return False

        If token.Type = Newtonsoft.Json.Linq.JTokenType.Array Then
            For Each child As Newtonsoft.Json.Linq.JToken In token.Children()
                If EWayContainsErrorCode(child, expectedCode) = True Then Return True
            Next
            Return False
        End If

        If token.Type <> Newtonsoft.Json.Linq.JTokenType.Object Then Return False

        For Each prop As Newtonsoft.Json.Linq.JProperty In CType(token, Newtonsoft.Json.Linq.JObject).Properties()
            If String.Equals(prop.Name, "error_cd", StringComparison.OrdinalIgnoreCase) = True OrElse String.Equals(prop.Name, "ErrorCode", StringComparison.OrdinalIgnoreCase) = True OrElse String.Equals(prop.Name, "errorCodes", StringComparison.OrdinalIgnoreCase) = True Then
                Dim codeText As String = prop.Value.ToString()
                Dim codes() As String = codeText.Split(","c)
                For Each code As String In codes
                    If String.Equals(code.Trim(), expectedCode, StringComparison.OrdinalIgnoreCase) = True Then Return True
                Next
            End If
            If prop.Value.Type = Newtonsoft.Json.Linq.JTokenType.Object OrElse prop.Value.Type = Newtonsoft.Json.Linq.JTokenType.Array Then
                If EWayContainsErrorCode(prop.Value, expectedCode) = True Then Return True
            End If
        Next
        Return False
    End Function

    ''' <summary>
    ''' True only when the body parses as JSON and code "604" is found by the recursive search. A
    ''' blank body or invalid JSON gives False instead of throwing.
    ''' </summary>
    Private Function IsEWayDuplicateDocumentResponse(ByVal responseText As String) As Boolean
        If responseText.Trim() = "" Then Return False
        Try
            Return EWayContainsErrorCode(Newtonsoft.Json.Linq.JToken.Parse(responseText), "604")
        Catch
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Tries the invariant culture first, then the current culture, and leaves value at 0 on
    ''' failure. NumberStyles.Any accepts group separators, so "12,5" already parses as 125 in the
    ''' invariant step and the current-culture step is never reached.
    ''' </summary>
    Private Function TryEWayDecimal(ByVal valueText As String, ByRef value As Decimal) As Boolean
        value = 0
        valueText = If(valueText, "").Trim()
        If valueText = "" Then Return False
        If Decimal.TryParse(valueText, Globalization.NumberStyles.Any, Globalization.CultureInfo.InvariantCulture, value) = True Then Return True
        Return Decimal.TryParse(valueText, Globalization.NumberStyles.Any, Globalization.CultureInfo.CurrentCulture, value)
    End Function

    ''' <summary>
    ''' Builds the notice shown when the server already holds a bill. Missing gross values and the
    ''' bill number are shown as placeholders. serverDoc is trimmed so a missing type or number
    ''' leaves no stray space, but it stays blank if both are missing.
    ''' </summary>
    Private Function EWayExistingBillReviewMessage(ByVal invNo As String, ByVal reason As String, ByVal pmsGrossText As String, ByVal ewayBillNo As String, ByVal serverDocType As String, ByVal serverDocNo As String, ByVal serverGrossText As String, ByVal lookupResponse As String, ByVal detailResponse As String) As String
        Dim serverDoc As String = (serverDocType & " " & serverDocNo).Trim()
        Dim msg As String = "E-Way Bill is already uploaded. Please visit the GST E-Way Bill portal and check."
        msg &= vbCrLf & vbCrLf & "Invoice No: " & invNo
        msg &= vbCrLf & "Reason: " & reason
        msg &= vbCrLf & "PMS Gross: " & If(pmsGrossText = "", "<not available>", pmsGrossText)
        msg &= vbCrLf & "Server E-Way Bill No: " & If(ewayBillNo = "", "<not available>", ewayBillNo)
        msg &= vbCrLf & "Server Document: " & serverDoc
        msg &= vbCrLf & "Server Gross: " & If(serverGrossText = "", "<not available>", serverGrossText)
        msg &= vbCrLf & vbCrLf & "Lookup Server Response:" & vbCrLf & If(lookupResponse.Trim() = "", "<no response body>", lookupResponse)
        msg &= vbCrLf & vbCrLf & "Detail Server Response:" & vbCrLf & If(detailResponse.Trim() = "", "<no response body>", detailResponse)
        Return msg
    End Function

    ''' <summary>
    ''' Makes text usable in a file name: each invalid file-name character becomes "_", blank text
    ''' becomes NO_INVOICE, and the result is cut to 80 characters. Example: "INV/12" becomes
    ''' "INV_12".
    ''' </summary>
    Private Function EWaySafeArtifactPart(ByVal value As String) As String
        Dim part As String = If(value, "").Trim()
        Dim invalidChars() As Char = Path.GetInvalidFileNameChars()
        For Each ch As Char In invalidChars
            part = part.Replace(ch, "_"c)
        Next
        If part = "" Then part = "NO_INVOICE"
        If part.Length > 80 Then part = part.Substring(0, 80)
        Return part
    End Function

    Private Function EWayRecoveryArtifactBase(ByVal invNo As String) As String
        ' A millisecond timestamp plus the first 8 hex digits of a new GUID keep names distinct
        ' even for the same invoice within the same millisecond. The path has no extension.
        Dim baseName As String = "RecoverEWB_" & EWaySafeArtifactPart(invNo) & "_" & Date.Now.ToString("yyyyMMdd_HHmmss_fff", Globalization.CultureInfo.InvariantCulture) & "_" & Guid.NewGuid().ToString("N").Substring(0, 8)
        Return Path.Combine(Application.StartupPath, "OPERATION\EWAYBILL\RECOVERY", baseName)
    End Function

    ''' <summary>
    ''' Creates the folder if needed and writes UTF-8 without a byte-order mark, with null content
    ''' written as an empty file. Failures are traced and returned as False rather than thrown.
    ''' </summary>
    Private Function WriteEWayRecoveryArtifact(ByVal filePath As String, ByVal content As String) As Boolean
        Try
            Directory.CreateDirectory(Path.GetDirectoryName(filePath))
            File.WriteAllText(filePath, If(content, ""), New System.Text.UTF8Encoding(False))
            Return True
        Catch ex As Exception
            WriteEWayApiTrace("RECOVER-ARTIFACT", filePath, "WRITE_FAILED", ex.Message)
            Return False
        End Try
    End Function

End Class
