' Generates e-way bills for invoices through a remote API and records the outcome, and also offers
' a settings dialog and an IRN/QR store for e-invoices. fnGenerateEWayBill posts the invoice JSON
' to each configured base URL in turn. When a reply carries no bill number, or the post fails, it
' goes to HandleEWayDuplicateDocumentResponse. That method calls TryRecoverExistingEWayBill, which
' looks up the bill already filed for the same document and links it only after the gross and
' document fields agree. Results use 1 for a bill linked, 0 for a failure handled and -1 for "not
' a duplicate, keep going". Every message box is placed between SuspendProgressWindowForDialog and
' ResumeProgressWindowAfterDialog.
Imports System.ComponentModel
Imports System.IO.StringReader
Imports System.Net
Imports System.Web.Script.Serialization
Imports zxing
Imports ZXing.Common

Partial Friend Class PrintSelectSeries
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns True only once the server's existing bill has been saved against this invoice. Every
    ''' False path sets reviewMessage, writes a stage-specific file under recoveryArtifactBase and
    ''' logs the failure. The match needs docType, docNo and totInvValue from the request JSON, a
    ''' lookup by document, then a detail fetch by bill number.
    ''' </summary>
    Private Function TryRecoverExistingEWayBill(generateResponseText As String, requestJson As String, invType As String,
                                                invNo As String, setting As DataRow, authToken As String,
                                                baseUrl As String, ByRef reviewMessage As String) As Boolean
        ' Cleared first so that the True path, which never assigns it, leaves it empty.
        reviewMessage = ""

        ' The request JSON is what was posted for generation, so its docType, docNo and
        ' totInvValue are the PMS-side values that the server's bill is compared against later.
        Dim requestData = EWayResponseData(requestJson)
        Dim pmsDocType = EWayJsonValue(requestData, "docType").Trim()
        Dim pmsDocNo = EWayJsonValue(requestData, "docNo").Trim()
        Dim pmsGross As Decimal
        Dim pmsGrossText = EWayJsonValue(requestData, "totInvValue").Trim()

        ' Matching by document needs all three values, and the gross must parse as a decimal.
        ' Without them no lookup is tried and the review message carries only the raw gross text.
        If pmsDocType = "" OrElse pmsDocNo = "" OrElse Not TryEWayDecimal(pmsGrossText, pmsGross) Then
            reviewMessage = EWayExistingBillReviewMessage(invNo, _
                "PMS document type, number, or gross is unavailable for safe matching.", _
                pmsGrossText, "", "", "", "", "", "")
            Return False
        End If

        Dim lookupResponse As String = ""
        Dim detailResponse As String = ""
        Dim lookupBaseUrl As String = ""
        Dim detailBaseUrl As String = ""
        ' A path prefix shared by every artifact written below. Suffixes such as _lookup.json,
        ' _detail_failure.txt and _SUCCESS.txt mark the stage that produced each file.
        Dim recoveryArtifactBase = EWayRecoveryArtifactBase(invNo)

        Try
            ' Query values are URL-escaped, so a document number like "INV/12" reaches the server
            ' intact. A second, differently spelled method name is passed along with the first.
            Dim lookupUrls = EWayProviderGetUrls(baseUrl, setting, "GetEwayBillGeneratedByConsignor", _
                                               "docType=" & Uri.EscapeDataString(pmsDocType) & _
                                               "&docNo=" & Uri.EscapeDataString(pmsDocNo), _
                                               "GetEwayBillGeneratedByConsigner")

            Dim lookupFailure As String = ""
            ' The code below reads lookupResponse, lookupBaseUrl and lookupFailure as results of
            ' this call. lookupFailure holds the combined attempt errors when no candidate URL
            ' succeeded.
            Dim existingBillFound = TryEWayGetFromCandidates("RECOVER-BY-DOC " & invNo, lookupUrls, setting, _
                                                             authToken, lookupResponse, lookupBaseUrl, lookupFailure)

            If Not existingBillFound Then
                WriteEWayRecoveryArtifact(recoveryArtifactBase & "_lookup_failure.txt", lookupFailure)
                reviewMessage = EWayExistingBillReviewMessage(invNo, _
                    "The existing E-Way Bill lookup failed on every supported TaxPro URL.", _
                    pmsGrossText, "", "", "", "", lookupFailure, "")
                LogEWayServerFailure("EWayRecoverByDocument", lookupBaseUrl, invNo, requestJson, _
                                     "All E-Way Bill lookup URL forms failed.", lookupFailure)
                Return False
            End If

            ' The raw lookup reply is kept on disk before parsing, so it survives a parse failure
            ' in the following lines.
            WriteEWayRecoveryArtifact(recoveryArtifactBase & "_lookup.json", lookupResponse)
            Dim lookupData = EWayResponseData(lookupResponse)
            Dim ewayBillNo = EWayJsonValue(lookupData, "ewayBillNo").Trim()
            ' The bill number may come back under either key, so ewbNo is tried when ewayBillNo is
            ' empty.
            If ewayBillNo = "" Then ewayBillNo = EWayJsonValue(lookupData, "ewbNo").Trim()

            If ewayBillNo = "" Then
                reviewMessage = EWayExistingBillReviewMessage(invNo, _
                    "The server did not return the existing E-Way Bill number.", _
                    pmsGrossText, "", "", "", "", lookupResponse, "")
                LogEWayServerFailure("EWayRecoverByDocument", lookupBaseUrl, invNo, requestJson, _
                                     "Existing E-Way Bill number was not returned.", lookupResponse)
                Return False
            End If

            ' Details are fetched by bill number, because the lookup reply alone is not used to
            ' verify the gross. Here no alternate method name is given.
            Dim detailUrls = EWayProviderGetUrls(baseUrl, setting, "GetEwayBill", _
                                                "ewbNo=" & Uri.EscapeDataString(ewayBillNo), "")
            Dim detailFailure As String = ""
            If Not TryEWayGetFromCandidates("RECOVER-DETAIL " & invNo, detailUrls, setting, authToken, _
                                            detailResponse, detailBaseUrl, detailFailure) Then
                WriteEWayRecoveryArtifact(recoveryArtifactBase & "_detail_failure.txt", detailFailure)
                ' If the detail fetch fails, the document fields from the lookup reply go into the
                ' review message so a person can still compare them by hand.
                Dim lookupDocType As String = ""
                Dim lookupDocNo As String = ""
                Dim lookupTotInvValue As String = ""
                lookupDocType = EWayJsonValue(lookupData, "docType").Trim()
                lookupDocNo = EWayJsonValue(lookupData, "docNo").Trim()
                lookupTotInvValue = EWayJsonValue(lookupData, "totInvValue").Trim()
                reviewMessage = EWayExistingBillReviewMessage(invNo, _
                    "The E-Way Bill number was found, but its full details could not be fetched for safe gross verification.", _
                    pmsGrossText, ewayBillNo, lookupDocType, lookupDocNo, lookupTotInvValue, _
                    lookupResponse, detailFailure)
                LogEWayServerFailure("EWayRecoverDetail", detailBaseUrl, invNo, requestJson, _
                                     "All E-Way Bill detail URL forms failed.", _
                                     "Lookup: " & lookupResponse & vbCrLf & "Detail attempts: " & detailFailure)
                Return False
            End If

            WriteEWayRecoveryArtifact(recoveryArtifactBase & "_detail.json", detailResponse)
            Dim detailData = EWayResponseData(detailResponse)
            Dim serverDocType = EWayJsonValue(detailData, "docType").Trim()
            Dim serverDocNo = EWayJsonValue(detailData, "docNo").Trim()
            Dim serverGrossText = EWayJsonValue(detailData, "totInvValue").Trim()
            Dim serverGross As Decimal
            Dim mismatchReason As String = ""

            ' Checks run in a fixed order and the first failure wins: gross unusable, gross
            ' mismatch, document number, document type. Gross is mandatory, but an empty server
            ' docNo or docType is accepted. Both grosses are rounded to 2 places away from zero,
            ' so PMS 1180.005 becomes 1180.01 and matches a server value of 1180.01, while 1180.00
            ' would not match.
            If Not TryEWayDecimal(serverGrossText, serverGross) Then
                mismatchReason = _
                    "The server did not return a usable total invoice value. PMS did not link it automatically."
            ElseIf Decimal.Round(serverGross, 2, MidpointRounding.AwayFromZero) <> _
                   Decimal.Round(pmsGross, 2, MidpointRounding.AwayFromZero) Then
                mismatchReason = "PMS Gross and server Gross do not match. PMS did not link it automatically."
            ElseIf serverDocNo <> "" AndAlso Not String.Equals(serverDocNo, pmsDocNo, StringComparison.OrdinalIgnoreCase) Then
                mismatchReason = "The server document number does not match the PMS invoice number."
            ElseIf serverDocType <> "" AndAlso Not String.Equals(serverDocType, pmsDocType, StringComparison.OrdinalIgnoreCase) Then
                mismatchReason = "The server document type does not match the PMS document type."
            End If

            If mismatchReason <> "" Then
                ' The mismatch file and reviewMessage hold the same text, which includes both raw
                ' server replies.
                WriteEWayRecoveryArtifact(recoveryArtifactBase & "_mismatch.txt", _
                    EWayExistingBillReviewMessage(invNo, mismatchReason, pmsGrossText, ewayBillNo, _
                                                  serverDocType, serverDocNo, serverGrossText, lookupResponse, detailResponse))
                reviewMessage = EWayExistingBillReviewMessage(invNo, mismatchReason, pmsGrossText, _
                                                              ewayBillNo, serverDocType, serverDocNo, _
                                                              serverGrossText, lookupResponse, detailResponse)
                LogEWayServerFailure("EWayRecoverAmountMismatch", detailBaseUrl, invNo, requestJson, _
                                     mismatchReason, "Lookup: " & lookupResponse & vbCrLf & "Detail: " & detailResponse)
                Return False
            End If

            ' Date and validity come from the detail reply first and fall back to the lookup
            ' reply. A missing status is stored as "ACT".
            Dim ewayBillDate = EWayJsonValue(detailData, "ewayBillDate")
            If ewayBillDate = "" Then ewayBillDate = EWayJsonValue(lookupData, "ewayBillDate")
            Dim validUpto = EWayJsonValue(detailData, "validUpto")
            If validUpto = "" Then validUpto = EWayJsonValue(lookupData, "validUpto")
            Dim status = EWayJsonValue(detailData, "status")
            If status = "" Then status = "ACT"

            ' The detail reply, not the original generate reply, is stored as the response body,
            ' with an empty error text.
            SaveEWayBillResponse(invType, invNo, requestJson, detailResponse, "", ewayBillNo, _
                                 ewayBillDate, validUpto, status)
            WriteEWayApiTrace("RECOVER-SAVE " & invNo, detailBaseUrl, "MATCHED", _
                              "E-Way Bill " & ewayBillNo & "; PMS Gross=" & pmsGrossText & _
                              "; Server Gross=" & serverGrossText)
            Dim recoveryRecordPath As String = recoveryArtifactBase & "_SUCCESS.txt"
            Dim successMessage As String = "Existing E-Way Bill recovered and linked successfully." & vbCrLf & vbCrLf & _
                "Invoice No: " & invNo & vbCrLf & _
                "PMS Document: " & pmsDocType & " " & pmsDocNo & vbCrLf & _
                "PMS Gross: " & pmsGrossText & vbCrLf & _
                "Server E-Way Bill No: " & ewayBillNo & vbCrLf & _
                "Server Document: " & (serverDocType & " " & serverDocNo).Trim() & vbCrLf & _
                "Server Gross: " & serverGrossText & vbCrLf & _
                "Recovery Record: " & recoveryRecordPath & vbCrLf & vbCrLf & _
                "Generate Server Response:" & vbCrLf & _
                If(generateResponseText.Trim() = "", "<no response body>", generateResponseText) & vbCrLf & vbCrLf & _
                "Lookup Server Response:" & vbCrLf & lookupResponse & vbCrLf & vbCrLf & _
                "Detail Server Response:" & vbCrLf & detailResponse
            ' The bill is already saved at this point, so failing to write the success record only
            ' adds a warning and still returns True.
            If Not WriteEWayRecoveryArtifact(recoveryRecordPath, successMessage) Then
                successMessage &= vbCrLf & vbCrLf & "Warning: The unique recovery record file could not be written."
            End If
            ' The progress window is suspended so the modal box can show, and it is resumed
            ' afterwards. The same pairing surrounds every MsgBox in this class.
            SuspendProgressWindowForDialog()
            MsgBox(successMessage, MsgBoxStyle.Information, "E-Way Recovery")
            ResumeProgressWindowAfterDialog()
            Return True
        Catch ex As WebException
            Dim failureBody As String = EWayWebExceptionResponse(ex)
            If detailResponse = "" Then detailResponse = failureBody
            WriteEWayRecoveryArtifact(recoveryArtifactBase & "_exception.txt", _
                                      ex.ToString() & vbCrLf & vbCrLf & "Lookup:" & vbCrLf & lookupResponse & vbCrLf & vbCrLf & "Detail:" & vbCrLf & detailResponse)
            reviewMessage = EWayExistingBillReviewMessage(invNo, _
                "The existing E-Way Bill could not be verified from the server. " & ex.Message, _
                pmsGrossText, "", "", "", "", lookupResponse, detailResponse)
            LogEWayServerFailure("EWayRecover", lookupBaseUrl, invNo, requestJson, ex.Message, _
                                 "Lookup: " & lookupResponse & vbCrLf & "Detail: " & detailResponse)
            Return False
        Catch ex As Exception
            WriteEWayRecoveryArtifact(recoveryArtifactBase & "_exception.txt", _
                                      ex.ToString() & vbCrLf & vbCrLf & "Lookup:" & vbCrLf & lookupResponse & vbCrLf & vbCrLf & "Detail:" & vbCrLf & detailResponse)
            reviewMessage = EWayExistingBillReviewMessage(invNo, _
                "The existing E-Way Bill could not be verified safely. " & ex.Message, _
                pmsGrossText, "", "", "", "", lookupResponse, detailResponse)
            LogEWayServerFailure("EWayRecover", lookupBaseUrl, invNo, requestJson, ex.Message, _
                                 "Lookup: " & lookupResponse & vbCrLf & "Detail: " & detailResponse)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Returns -1 when responseText is not a duplicate-document reply, so the caller goes on with
    ''' its own failure handling. Returns 1 when the existing bill was recovered and linked. Returns
    ''' 0 when it could not be linked; the failure is then saved as FAILED, logged and shown.
    ''' </summary>
    Private Function HandleEWayDuplicateDocumentResponse(responseText As String, requestJson As String,
                                                        invType As String, invNo As String, setting As DataRow,
                                                        authToken As String, baseUrl As String) As Integer
        If Not IsEWayDuplicateDocumentResponse(responseText) Then Return -1

        Dim reviewMessage As String = ""
        If TryRecoverExistingEWayBill(responseText, requestJson, invType, invNo, setting, authToken, _
                                      baseUrl, reviewMessage) Then
            Return 1
        End If

        ' Falls back to the fixed text when no error message can be extracted from the reply.
        Dim duplicateMessage = EWayErrorMessage(responseText, "E-Way Bill is already uploaded.")
        SaveEWayBillResponse(invType, invNo, requestJson, responseText, duplicateMessage, "", "", "", "FAILED")
        LogEWayServerFailure("EWayGenerateDuplicate604", baseUrl, invNo, requestJson, duplicateMessage, responseText)
        ' Fallback text for when recovery left no review message.
        If reviewMessage = "" Then
            reviewMessage = "E-Way Bill is already uploaded. Please visit the GST E-Way Bill portal and check."
        End If
        ' The original generate reply is always appended, so the user sees both the recovery
        ' reasoning and the raw server answer.
        reviewMessage &= vbCrLf & vbCrLf & _
                         "Generate Server Response:" & vbCrLf & responseText
        SuspendProgressWindowForDialog()
        MsgBox(reviewMessage, MsgBoxStyle.Information, "E-Way")
        ResumeProgressWindowAfterDialog()
        Return 0
    End Function

    ''' <summary>
    ''' Returns 1 when the invoice ends up with a bill: already stored, simulated in trial mode,
    ''' generated, or recovered as a duplicate. Returns 0 otherwise.
    ''' </summary>
    Public Function fnGenerateEWayBill(json As String, invType As String, invNo As String) As Integer
        ' An invoice that already has a stored bill number returns at once with no server call, so
        ' repeated calls for it do not generate twice.
        If ExistingEWayBillNo(invType, invNo) <> "" Then Return 1

        Dim setting = GetEWaySetting()
        ' The token is fetched before the settings row is read a second time. The row used below
        ' therefore reflects the settings table as it stands after the token call.
        Dim token = fnGetEWayAuthToken()
        If setting Is Nothing OrElse token = "" Then Return 0
        setting = GetEWaySetting()

        ' Trial mode makes no network call. The simulated reply is saved through the same
        ' SaveEWayBillResponse path as a live one and also copied to the trial folder.
        If IsEWayTrialMode(setting) Then
            Dim trialAuthInfo As String = ""
            Dim responseText = GetTrialGenerateResponse(invNo, trialAuthInfo)
            ' '/', '\' and ':' in the invoice number become '_' for the file name, so "INV/23:1"
            ' gives "ResEWB_INV_23_1_TRIAL.json".
            Dim trialFileName As String = "ResEWB_" & invNo.Replace("/", "_").Replace("\", "_").Replace(":", "_") & "_TRIAL.json"
            Dim responseData = EWayResponseData(responseText)
            Dim ewayBillNo As String = EWayJsonValue(responseData, "ewayBillNo")
            SaveEWayBillResponse(invType, invNo, json, responseText, "", ewayBillNo, _
                                 EWayJsonValue(responseData, "ewayBillDate"), EWayJsonValue(responseData, "validUpto"), _
                                 If(EWayJsonValue(responseData, "status") = "", "ACT", EWayJsonValue(responseData, "status")))
            System.IO.File.WriteAllText(EWayTrialFolder() & "\" & trialFileName, responseText)
            WriteEWayApiTrace("GENERATE " & invNo, "TRIAL-MODE", "SIMULATED", trialAuthInfo)
            WriteEWayTrialMarker("Trial mode is enabled." & vbCrLf & gEWayLastTrialAuthInfo & vbCrLf & trialAuthInfo & vbCrLf & _
                                 "Uncheck Trial Mode to resume live production requests.")
            SuspendProgressWindowForDialog()
            Dim trialAlertMessage As String = ("Trial Mode active." & vbCrLf & "Auth:" & vbCrLf & _
                               gEWayLastTrialAuthInfo & vbCrLf & vbCrLf & _
                               "Generate:" & vbCrLf & trialAuthInfo & vbCrLf & vbCrLf & _
                               "Trial response saved for invoice " & invNo & ".")
            MsgBox(trialAlertMessage, MsgBoxStyle.Information, "E-Way")
            ResumeProgressWindowAfterDialog()
            Return 1
        End If

        ' Only an exception moves on to the next base URL. Any reply that parses returns from
        ' inside the loop, whether it has a bill number or not.
        Dim apiUrls = EWayApiBaseUrls(setting)
        For Each baseUrl In apiUrls
            Dim response As String = ""
            Dim generateUrl As String = baseUrl
            Try
                generateUrl = EWayProviderUrl(baseUrl, setting, "GENEWAYBILL", False)
                WriteEWayApiTrace("GENERATE " & invNo, generateUrl, "ATTEMPT", "")
                response = EWayPostJson(generateUrl, json, setting, _
                                        EWaySettingText(setting, "AspUserId"), _
                                        EWaySettingText(setting, "AspPassword"), token)
                WriteEWayApiTrace("GENERATE " & invNo, generateUrl, "RESPONSE", "Response length=" & response.Length.ToString())
                ' CreateDirectory does nothing if the folder exists. The reply file uses the same
                ' name sanitising as trial mode and overwrites any earlier reply for the invoice.
                System.IO.Directory.CreateDirectory(Application.StartupPath + "\OPERATION\EWAYBILL")
                System.IO.File.WriteAllText(Application.StartupPath + "\OPERATION\EWAYBILL\ResEWB_" & invNo.Replace("/", "_").Replace("\", "_").Replace(":", "_") & ".json", response)
                Dim data = EWayResponseData(response)
                Dim ewayBillNo As String = EWayJsonValue(data, "ewayBillNo")
                If ewayBillNo = "" Then ewayBillNo = EWayJsonValue(data, "ewbNo")
                If ewayBillNo <> "" Then
                    SaveEWayBillResponse(invType, invNo, json, response, "", ewayBillNo, _
                                         EWayJsonValue(data, "ewayBillDate"), EWayJsonValue(data, "validUpto"), _
                                         If(EWayJsonValue(data, "status") = "", "ACT", EWayJsonValue(data, "status")))
                    Return 1
                Else
                    Dim errorMessage = EWayErrorMessage(response, "The E-Way server did not return an E-Way Bill number.")
                    ' Duplicate-document handling runs before the generic failure is recorded. A
                    ' result of -1 falls through to save FAILED and show the server error.
                    Dim duplicateResult = HandleEWayDuplicateDocumentResponse(response, json, invType, _
                                                                              invNo, setting, token, baseUrl)
                    If duplicateResult >= 0 Then Return duplicateResult

                    SaveEWayBillResponse(invType, invNo, json, response, errorMessage, "", "", "", "FAILED")
                    LogEWayServerFailure("EWayGenerate", generateUrl, invNo, json, errorMessage, response)
                    SuspendProgressWindowForDialog()
                    MsgBox(EWayFailureDisplayMessage(invNo, errorMessage, response), MsgBoxStyle.Information, "E-Way")
                    ResumeProgressWindowAfterDialog()
                    Return 0
                End If
            Catch ex As WebException
                ' An HTTP error can still carry an API error body, so the same duplicate check is
                ' applied to it. The body is written to disk only when it is non-blank.
                response = EWayWebExceptionResponse(ex)
                WriteEWayApiTrace("GENERATE " & invNo, generateUrl, If(response.Trim() = "", "NO_RESPONSE", "API_ERROR_RESPONSE"), _
                                 ex.Status.ToString() & ": " & ex.Message)
                If response.Trim() <> "" Then
                    System.IO.Directory.CreateDirectory(Application.StartupPath + "\OPERATION\EWAYBILL")
                    System.IO.File.WriteAllText(Application.StartupPath + "\OPERATION\EWAYBILL\ResEWB_" & invNo.Replace("/", "_").Replace("\", "_").Replace(":", "_") & ".json", response)
                End If
                Dim duplicateResult = HandleEWayDuplicateDocumentResponse(response, json, invType, _
                                                                          invNo, setting, token, baseUrl)
                If duplicateResult >= 0 Then Return duplicateResult

                ' A failure is saved and shown only after the last base URL. Earlier URLs fail
                ' silently and the loop goes on.
                If baseUrl = apiUrls(apiUrls.Count - 1) Then
                    Dim errorMessage = EWayErrorMessage(response, ex.Message)
                    SaveEWayBillResponse(invType, invNo, json, response, errorMessage, "", "", "", "FAILED")
                    LogEWayServerFailure("EWayGenerate", generateUrl, invNo, json, errorMessage, response)
                    SuspendProgressWindowForDialog()
                    MsgBox(EWayFailureDisplayMessage(invNo, errorMessage, response), MsgBoxStyle.Information, "E-Way")
                    ResumeProgressWindowAfterDialog()
                End If
            Catch ex As Exception
                If baseUrl = apiUrls(apiUrls.Count - 1) Then
                    Dim errorMessage = EWayErrorMessage(response, ex.Message)
                    SaveEWayBillResponse(invType, invNo, json, response, errorMessage, "", "", "", "FAILED")
                    LogEWayServerFailure("EWayGenerate", generateUrl, invNo, json, errorMessage, response)
                    SuspendProgressWindowForDialog()
                    MsgBox(EWayFailureDisplayMessage(invNo, errorMessage, response), MsgBoxStyle.Information, "E-Way")
                    ResumeProgressWindowAfterDialog()
                End If
            End Try
        Next

        ' Reached only when every base URL threw, or when the list is empty.
        Return 0
    End Function

    ''' <summary>
    ''' Builds a SQL-style list from column 2 of each row whose column 0 checkbox is ticked. Ticked
    ''' rows "A1" and "B2" give 'A1','B2'. The result is an empty string when nothing is ticked.
    ''' </summary>
    Private Function SelectedInvoiceListForEWay() As String
        Dim invoiceList As String = ""

        For rowIndex = 0 To DataGridView1.RowCount - 1
            If DataGridView1.Rows(rowIndex).Cells(0).Value = True Then
                If invoiceList = "" Then
                    invoiceList = "'" & DataGridView1.Rows(rowIndex).Cells(2).Value.ToString & "'"
                Else
                    invoiceList += ",'" & DataGridView1.Rows(rowIndex).Cells(2).Value.ToString & "'"
                End If
            End If
        Next

        Return invoiceList
    End Function

    Private Sub OpenEWayApiSetting()
        ' The dialog is not shown if the settings table cannot be ensured.
        If Not EnsureEWayApiSettingTable() Then Exit Sub

        Dim frmApi As New Form With {.Text = "E-Way Login", .StartPosition = FormStartPosition.CenterParent,
            .Size = New Size(460, 300), .FormBorderStyle = FormBorderStyle.FixedDialog,
            .MaximizeBox = False, .MinimizeBox = False}

        Dim lbl As New Label With {.Text = "E-Way API Setting", .AutoSize = True,
            .Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold), .Location = New Point(145, 18)}
        frmApi.Controls.Add(lbl)

        ' Each label text is also the dictionary key for its textbox. The textbox Name drops the
        ' spaces, so "Token Exp" becomes TokenExp.
        Dim fieldNames() = {"User Name", "E-Way Password", "GSTIN", "AuthToken", "Token Exp", "BackupUrl2"}
        Dim txtBoxes As New Dictionary(Of String, TextBox)

        For i = 0 To fieldNames.Length - 1
            ' Rows are 25 pixels apart, so the six fields sit from y=55 to y=180, above the Trial
            ' Mode box at 207.
            Dim y = 55 + i * 25
            Dim lb As New Label With {.Text = fieldNames(i), .AutoSize = True, .Location = New Point(35, y)}
            Dim tb As New TextBox With {.Location = New Point(145, y - 3), .Size = New Size(250, 20),
                .Name = fieldNames(i).Replace(" ", "")}
            ' Token fields are display-only. Their values come from the stored row, but Save
            ' writes the AuthToken box anew.
            If fieldNames(i) = "AuthToken" OrElse fieldNames(i) = "Token Exp" Then
                tb.ReadOnly = True
                tb.Enabled = False
            End If
            If fieldNames(i) = "E-Way Password" Then tb.UseSystemPasswordChar = True
            frmApi.Controls.Add(lb)
            frmApi.Controls.Add(tb)
            txtBoxes.Add(fieldNames(i), tb)
        Next

        ' The Trial Mode checkbox can only be seen and checked when the developer flag exists.
        Dim developerFlagAvailable As Boolean = EWayDeveloperFlagExists()
        Dim chkTrialMode As New CheckBox With {.Text = "Trial Mode", .AutoSize = True,
            .Location = New Point(145, 207), .Visible = developerFlagAvailable, .Checked = False}
        frmApi.Controls.Add(chkTrialMode)

        Dim btnSaveApi As New Button With {.Text = "Save", .BackColor = Color.Lime,
            .Location = New Point(145, 235), .Size = New Size(80, 25)}
        Dim btnCloseApi As New Button With {.Text = "Close", .BackColor = Color.Red,
            .Location = New Point(245, 235), .Size = New Size(80, 25)}
        frmApi.Controls.Add(btnSaveApi)
        frmApi.Controls.Add(btnCloseApi)

        ' Only the first row of EWayApiSetting is read into the boxes.
        Dim tbl = KbModCommonForAll.pmsFillDataTable("Select * from EWayApiSetting", pms.ADOStrcnn)
        If tbl.Rows.Count <> 0 Then
            txtBoxes("GSTIN").Text = EWaySettingText(tbl.Rows(0), "GSTIN")
            txtBoxes("User Name").Text = EWaySettingText(tbl.Rows(0), "UserName")
            txtBoxes("E-Way Password").Text = EWaySettingText(tbl.Rows(0), "Password")
            txtBoxes("AuthToken").Text = EWaySettingText(tbl.Rows(0), "AuthToken")
            txtBoxes("Token Exp").Text = EWaySettingText(tbl.Rows(0), "TokenExpiry")
            txtBoxes("BackupUrl2").Text = EWaySettingText(tbl.Rows(0), "BackupUrl2")
            ' Trial mode is not read from the table. The checkbox mirrors the in-memory session
            ' flag.
            chkTrialMode.Checked = developerFlagAvailable AndAlso gEWaySessionTrialMode
        End If

        ' Keeps the box hidden and unchecked even when the table had no row.
        If Not developerFlagAvailable Then
            chkTrialMode.Checked = False
            chkTrialMode.Visible = False
        End If

        If chkTrialMode.Checked Then
            If txtBoxes("GSTIN").Text.Trim() = "" Then txtBoxes("GSTIN").Text = "SANDBOX_GSTIN"
            If txtBoxes("User Name").Text.Trim() = "" Then txtBoxes("User Name").Text = "SANDBOX_USER"
            If txtBoxes("E-Way Password").Text.Trim() = "" Then txtBoxes("E-Way Password").Text = "SANDBOX_PASSWORD"
        End If

        ' Toggling the box changes the session flag at once, even if the dialog is then closed
        ' without Save.
        AddHandler chkTrialMode.CheckedChanged,
            Sub()
                gEWaySessionTrialMode = developerFlagAvailable AndAlso chkTrialMode.Checked
            End Sub

        AddHandler btnCloseApi.Click, Sub() frmApi.Close()
        ' Blank GSTIN, user name and password are filled with fixed defaults. The AuthToken box is
        ' set to GetRandomString(40, 100) on every save, whether it was blank or not.
        AddHandler btnSaveApi.Click,
            Sub()
                If txtBoxes("GSTIN").Text.Trim() = "" Then txtBoxes("GSTIN").Text = "123456793809"
                If txtBoxes("AuthToken").Text.Trim() = "" Then
                    txtBoxes("AuthToken").Text = GetRandomString(40, 100)
                Else
                    txtBoxes("AuthToken").Text = GetRandomString(40, 100)
                End If
                If txtBoxes("User Name").Text.Trim() = "" Then txtBoxes("User Name").Text = "123456793809"
                If txtBoxes("E-Way Password").Text.Trim() = "" Then txtBoxes("E-Way Password").Text = "123456793809"
                gEWaySessionTrialMode = developerFlagAvailable AndAlso chkTrialMode.Checked
                ' tbl was loaded when the dialog opened. An empty table gets a positional insert
                ' with '-' in the columns not edited here; otherwise every row whose GSTIN is not
                ' '-' is updated. Single quotes in the inputs are doubled before concatenation.
                If tbl.Rows.Count = 0 Then
                    pmsCommon.pmsRunQuery("Insert into EWayApiSetting values('" & txtBoxes("GSTIN").Text.Replace("'", "''") & "','-','" & txtBoxes("User Name").Text.Replace("'", "''") & "','" & txtBoxes("E-Way Password").Text.Replace("'", "''") & "','" & txtBoxes("AuthToken").Text.Replace("'", "''") & "','" & txtBoxes("Token Exp").Text.Replace("'", "''") & "','-','" & txtBoxes("BackupUrl2").Text.Replace("'", "''") & "','-', '')")
                Else
                    pmsCommon.pmsRunQuery("Update EWayApiSetting set GSTIN='" & txtBoxes("GSTIN").Text.Replace("'", "''") & "',UserName='" & txtBoxes("User Name").Text.Replace("'", "''") & "',Password='" & txtBoxes("E-Way Password").Text.Replace("'", "''") & "',AuthToken='" & txtBoxes("AuthToken").Text.Replace("'", "''") & "',TokenExpiry='" & txtBoxes("Token Exp").Text.Replace("'", "''") & "',BackupUrl2='" & txtBoxes("BackupUrl2").Text.Replace("'", "''") & "' where GSTIN<>'-'")
                End If
                frmApi.Close()
            End Sub

        ' Modal with this form as owner; it returns once one of the button handlers closes it.
        frmApi.ShowDialog(Me)
    End Sub

    ''' <summary>
    ''' Writes IRN and ack data to the main invoice table through pmsRunQuery. It then updates or
    ''' inserts the matching e-invoice row over its own OleDb connection, with the QR image bound as
    ''' a parameter. Returns 1 on every path that does not throw.
    ''' </summary>
    Private Function SaveIrnToDatabase(InvType As String, Invno As String, Irn As String, AckNo As String, AckDt As String, Optional qrImageBytes As Byte() = Nothing) As Integer
        ' Quotes are doubled because every value is concatenated into SQL text below.
        Invno = Replace(Invno, "'", "''")
        Irn = Replace(Irn, "'", "''")
        AckNo = Replace(AckNo, "'", "''")
        AckDt = Replace(AckDt, "'", "''")

        Dim cmd As New OleDb.OleDbCommand
        Dim strQUery As String = ""
        Dim cn As New OleDb.OleDbConnection(pms.ADOStrcnn)

        Dim nRow As Integer

        cn.Open()

        cmd.Connection = cn
        cmd.CommandType = CommandType.Text

        ' InvType picks the tables and key column. An unrecognised type builds no query and still
        ' returns 1.
        If InvType = "Sale" Then
            pmsCommon.pmsRunQuery("Update Sale Set  IRN ='" & Irn & "' ,AckNo='" & AckNo & "', AckDt='" & AckDt & "'  Where invno ='" & Invno & "'")
            ' Whether the side-table row exists decides between UPDATE and INSERT.
            nRow = PmsGstValidationDll.mdlCommon.pmsFillTable("Select invno from saleEinvoice where invno ='" & Invno & "'", "").Rows.Count
            If nRow <> 0 Then
                strQUery = "Update SaleEinvoice Set  IRN ='" & Irn & "',AckNo='" & AckNo & "', AckDt='" & AckDt & "'"
                If qrImageBytes IsNot Nothing Then
                    ' The QrCode column is touched only when bytes are supplied, so an update
                    ' without an image keeps the stored QR.
                    strQUery &= ",QrCode=(@image)"
                End If
                strQUery &= "  Where invno ='" & Invno & "'"
            Else
                If qrImageBytes IsNot Nothing Then
                    strQUery = "insert into SaleEinvoice (invno,IRN,AckNo,AckDt,QrCode) values('" & Invno & "','" & Irn & "','" & AckNo & "','" & AckDt & "',(@image))"
                Else
                    strQUery = "insert into SaleEinvoice (invno,IRN,AckNo,AckDt) values('" & Invno & "','" & Irn & "','" & AckNo & "','" & AckDt & "')"
                End If

            End If
        ElseIf InvType = "Credit Note" Then
            ' Credit notes use the same pattern, keyed on creditno in Credit and creditEinvoice.
            pmsCommon.pmsRunQuery("Update Credit Set  IRN ='" & Irn & "' ,AckNo='" & AckNo & "', AckDt='" & AckDt & "'  Where creditno ='" & Invno & "'")
            nRow = PmsGstValidationDll.mdlCommon.pmsFillTable("Select creditno from creditEinvoice where creditno ='" & Invno & "'", "").Rows.Count
            If nRow <> 0 Then
                strQUery = "Update creditEinvoice Set  IRN ='" & Irn & "',AckNo='" & AckNo & "', AckDt='" & AckDt & "'"
                If qrImageBytes IsNot Nothing Then
                    strQUery &= ",QrCode=(@image)"
                End If
                strQUery &= "  Where creditno ='" & Invno & "'"
            Else
                If qrImageBytes IsNot Nothing Then
                    strQUery = "insert into creditEinvoice (creditno,IRN,AckNo,AckDt,QrCode) values('" & Invno & "','" & Irn & "','" & AckNo & "','" & AckDt & "',(@image))"
                Else
                    strQUery = "insert into creditEinvoice (creditno,IRN,AckNo,AckDt) values('" & Invno & "','" & Irn & "','" & AckNo & "','" & AckDt & "')"
                End If

            End If
        ElseIf InvType = "Debit Note" Then
            ' Ensure DebitEinvoice table exists before any INSERT
            EnsureDebitEinvoiceTable(cn)
            ' The Debit table gets the IRN fields, but DebitEinvoice stores only creditno and
            ' QrCode. An existing row with no image leaves strQUery empty, so nothing runs on this
            ' connection.
            pmsCommon.pmsRunQuery("Update Debit Set  IRN ='" & Irn & "' ,AckNo='" & AckNo & "', AckDt='" & AckDt & "'  Where creditno ='" & Invno & "'")
            nRow = PmsGstValidationDll.mdlCommon.pmsFillTable("Select creditno from DebitEinvoice where creditno ='" & Invno & "'", "").Rows.Count
            If nRow <> 0 Then
                If qrImageBytes IsNot Nothing Then
                    strQUery = "Update DebitEinvoice Set QrCode=(@image) Where creditno ='" & Invno & "'"
                End If
            Else
                If qrImageBytes IsNot Nothing Then
                    strQUery = "insert into DebitEinvoice (creditno,QrCode) values('" & Invno & "',(@image))"
                Else
                    strQUery = "insert into DebitEinvoice (creditno) values('" & Invno & "')"
                End If
            End If
        End If

        ' The single parameter is added only when an image was given, which matches the queries
        ' that reference @image.
        If strQUery <> "" Then
            If qrImageBytes IsNot Nothing Then
                cmd.Parameters.AddWithValue("@image", qrImageBytes)
            End If
            cmd.CommandText = strQUery
            cmd.ExecuteNonQuery()
        End If

        cn.Close()
        Return 1
    End Function

End Class
