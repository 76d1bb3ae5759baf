' Generates e-invoice IRNs for the grid rows the user has ticked, for sales, credit notes or debit
' notes. EInvFunction validates the selection, then for each ticked row without an IRN it asks
' clsPmsToTallyExport for the request JSON, saves a copy under OPERATION\EInvoice and submits it
' through fnJenreateIRN. After the loop it refreshes the form and reports how many IRNs were
' created. fnGetAuthToken gets a portal token: it reuses an unexpired one from the remote settings
' service, or requests a new one and posts it back to that service. The remaining helpers read a
' cached developer flag and create or extend the E-Way setting and bill tables.
Imports System.IO
Imports System.Net
Imports System.Runtime.InteropServices
Imports Microsoft.Office.Interop
Imports Microsoft.VisualBasic.Compatibility
Imports Microsoft.VisualBasic.CompilerServices
Imports Newtonsoft.Json
Partial Friend Class PrintSelectSeries
    Inherits System.Windows.Forms.Form

#Region "E Invoice Function"
    ''' <summary>
    ''' Runs only one branch, chosen by the upper-cased print type. Each branch follows the same
    ''' order: gather the ticked rows, run the blocking checks, submit row by row, then refresh. Any
    ''' other print type skips straight to clearing the status text and closing the progress bar.
    ''' </summary>
    Private Sub EInvFunction()
        ' Counts only rows for which fnJenreateIRN returned 1. It starts at 0, so the summary
        ' message appears only when at least one submission succeeded.
        Dim TotIRNGenrated As Integer
        On Error GoTo ErrorHandler1
        ' The progress bar opens before any work, so every exit path below calls
        ' JK_CloseProgressbar, including the early Exit Sub branches.
        Call JK_ShowProgressbar("E-Invoice", "Generating IRN....", Me, 0, 0, "", False)
        tssMsg.Text = "Wait... Working..."
        Dim strInvnoSale As String = String.Empty
        Dim strInvnoCreditNote As String = String.Empty
        Dim strInvnoDebitNote As String = String.Empty
        Dim IRNGenrated As Integer = 0
        Dim IRNGenratedSale As Integer = 0
        Dim IRNGenratedCreditNote As Integer = 0
        Dim ExportType As String = "SMS"
        Dim objPms2Tally As New clsPmsToTallyExport

        Dim strJSON As String = ""
        If cmb_PrintType.Text.ToUpper() = "SALE" Then


            ' The first pass builds a single-quoted, comma-separated list of column 2 values from
            ' rows whose column 0 checkbox is ticked. For example, ticked rows 101 and 105 give
            ' '101','105', and that whole list is passed to ValidateData.
            For i As Integer = 0 To DataGridView1.RowCount - 1
                If DataGridView1.Rows(i).Cells(0).Value = True Then
                    If strInvnoSale = "" Then
                        strInvnoSale = "'" & DataGridView1.Rows(i).Cells(2).Value.ToString & "'"
                    Else
                        strInvnoSale = strInvnoSale & ",'" & DataGridView1.Rows(i).Cells(2).Value.ToString & "'"
                    End If
                End If
            Next

            Dim eInvoiceValidationMessage As String = ""
            ' This check is a hard stop: the user gets only an OK button and the whole run is
            ' abandoned, unlike the ValidateData result below.
            If Not ValidateSelectedEInvoiceIdentifiers("Sale", eInvoiceValidationMessage) Then
                SuspendProgressWindowForDialog()
                MessageBox.Show(eInvoiceValidationMessage, "E-Invoice Data Correction Required", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                ResumeProgressWindowAfterDialog()
                Call JK_CloseProgressbar()
                Exit Sub
            End If
            ' If the tax-account table cannot be ensured, the run ends here with no further dialog
            ' from this method.
            If Not EnsureEInvoiceTaxAccountTableExists("Sale") Then
                Call JK_CloseProgressbar()
                Exit Sub
            End If

            Dim strValidationMesgSale As String
            ' The document type is put in the parent form's Tag before ValidateData, which is
            ' handed MdiParent. The guard avoids a null reference when the form is not hosted in
            ' an MDI parent.
            If Not IsNothing(MdiParent) Then
                MdiParent.Tag = "Sale"
            End If
            ' Any reply other than the exact text "Ok" is treated as a validation message. For
            ' sales, the user may still choose Yes and carry on with submission.
            strValidationMesgSale = clsGstValidationDll.ValidateData(strInvnoSale, cdt1, cdt2, MdiParent, "Sale")
            If strValidationMesgSale <> "Ok" Then
                SuspendProgressWindowForDialog()
                ' Each dialog is wrapped in SuspendProgressWindowForDialog and
                ' ResumeProgressWindowAfterDialog. The No path resumes first, then closes the
                ' progress bar.
                If MessageBox.Show(strValidationMesgSale & "\n Something is Wrong \n Do you Want to Continue", "Warning", MessageBoxButtons.YesNo, MessageBoxIcon.Error) = System.Windows.Forms.DialogResult.No Then
                    ResumeProgressWindowAfterDialog()
                    Call JK_CloseProgressbar()
                    Exit Sub
                End If
                ResumeProgressWindowAfterDialog()
            End If
            ' The second pass reuses strInvnoSale to hold only the current row's quoted number.
            ' For sales, column 7 holds any IRN already generated, and a non-empty value skips the
            ' row so it is not submitted twice.
            For i As Integer = 0 To DataGridView1.RowCount - 1
                If DataGridView1.Rows(i).Cells(0).Value = True Then
                    strInvnoSale = ""
                    strInvnoSale = "'" & DataGridView1.Rows(i).Cells(2).Value.ToString & "'"
                    Dim strGenratedIRN As String = DataGridView1.Rows(i).Cells(7).Value.ToString
                    If strGenratedIRN <> "" Then ' IRN Genrated Then Goto Next
                        Continue For
                    End If
                    If strInvnoSale <> "" Then
                        ' GInvno is a shared field holding the number without quotes. For example,
                        ' '101' becomes 101 and names the saved file Genrate101.json.
                        GInvno = strInvnoSale.Replace("'", "")
                        strJSON = ""
                        ' strJSON is cleared before the call so that an empty value afterwards
                        ' means no JSON was built for this row, not leftover text from the
                        ' previous row.
                        objPms2Tally.MRV_EInvoicingSystemFormB(Me, strInvnoSale, strJSON, "Sale")
                        If strJSON <> "" Then
                            Dim ePath As String
                            ePath = Application.StartupPath & "\OPERATION"
                            If Not System.IO.Directory.Exists(ePath) Then
                                System.IO.Directory.CreateDirectory(ePath)
                            End If
                            ePath = Application.StartupPath & "\OPERATION\EInvoice"
                            If Not System.IO.Directory.Exists(ePath) Then
                                System.IO.Directory.CreateDirectory(ePath)
                            End If
                            ' The request JSON is written before submission, so it stays on disk
                            ' even if the call below fails. WriteAllText overwrites the file from
                            ' an earlier run for the same number.
                            System.IO.File.WriteAllText(ePath & "\Genrate" & GInvno & ".json", strJSON)
                            ' Only a return of exactly 1 counts toward the total; other values
                            ' leave the count unchanged.
                            If fnJenreateIRN(strJSON, "Sale") = 1 Then
                                TotIRNGenrated = TotIRNGenrated + 1
                            End If
                        Else
                            SuspendProgressWindowForDialog()
                            ' When no JSON was built, the row is reported and the loop moves on to
                            ' the next ticked row.
                            MsgBox(strInvnoSale & ":- Something is Wrong " & Chr(13) & Chr(10) & "Please Run TaxMaintenance/Resolve Problem.")
                            ResumeProgressWindowAfterDialog()
                        End If
                    End If
                End If
            Next

            ' After the loops, this string is non-empty exactly when at least one row was ticked.
            ' In that case the OK button handler is called directly with placeholder arguments.
            If strInvnoSale <> "" Then
                BtnOk_Click(New Object, New System.EventArgs)
            End If

            If TotIRNGenrated > 0 Then
                If rbEInv.Checked = True Then ExportType = "SALE"
                ' Raises the grid's Ctrl+F3 key handler in code, with Nothing as the sender, once
                ' at least one IRN was generated.
                DataGridView1_KeyDown(Nothing, New System.Windows.Forms.KeyEventArgs(Keys.F3 Or Keys.Control))
                SuspendProgressWindowForDialog()
                Dim b As MsgBoxResult = MsgBox("Total " & TotIRNGenrated.ToString & " EInvoice IRN has been generated." & vbCrLf & " For Print Go to Print Option.")
                ResumeProgressWindowAfterDialog()
                Dim IRNDelete As Boolean = False
            End If
            ' This runs whether or not any IRN was created: it hides the progress strip and shows
            ' the checkbox column again.
            tspProg.Visible = False
            tssProgPer.Text = ""
            tssProgPer.Visible = False
            DataGridView1.Columns(0).Visible = True

        ElseIf cmb_PrintType.Text.ToUpper() = "CREDIT NOTE" Then

            ' Same gathering pass as for sales, here over credit-note numbers in column 2.
            For i As Integer = 0 To DataGridView1.RowCount - 1
                If DataGridView1.Rows(i).Cells(0).Value = True Then
                    If strInvnoCreditNote = "" Then
                        strInvnoCreditNote = "'" & DataGridView1.Rows(i).Cells(2).Value.ToString & "'"
                    Else
                        strInvnoCreditNote = strInvnoCreditNote & ",'" & DataGridView1.Rows(i).Cells(2).Value.ToString & "'"
                    End If
                End If
            Next
            Dim eInvoiceValidationMessage As String = ""
            If Not ValidateSelectedEInvoiceIdentifiers("Credit Note", eInvoiceValidationMessage) Then
                SuspendProgressWindowForDialog()
                MessageBox.Show(eInvoiceValidationMessage, "E-Invoice Data Correction Required", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                ResumeProgressWindowAfterDialog()
                Call JK_CloseProgressbar()
                Exit Sub
            End If
            If Not EnsureEInvoiceTaxAccountTableExists("Credit Note") Then
                Call JK_CloseProgressbar()
                Exit Sub
            End If

            Dim strValidationMesgSale As String
            If Not IsNothing(MdiParent) Then
                MdiParent.Tag = "Credit Note"
            End If
            ' ValidateData is given the type "Sale" here as well; the credit-note type reaches it
            ' only through MdiParent.Tag set above.
            strValidationMesgSale = clsGstValidationDll.ValidateData(strInvnoCreditNote, cdt1, cdt2, MdiParent, "Sale")
            ' Unlike sales and debit notes, a failed validation for credit notes cannot be
            ' overridden: the message is shown and the run ends.
            If strValidationMesgSale <> "Ok" Then
                SuspendProgressWindowForDialog()
                MsgBox(strValidationMesgSale)
                ResumeProgressWindowAfterDialog()
                Call JK_CloseProgressbar()
                Exit Sub
            End If
            For i As Integer = 0 To DataGridView1.RowCount - 1
                If DataGridView1.Rows(i).Cells(0).Value = True Then
                    strInvnoCreditNote = ""
                    strInvnoCreditNote = "'" & DataGridView1.Rows(i).Cells(2).Value.ToString & "'"
                    ' For credit notes the existing-IRN value is read from column 6, not column 7
                    ' as for sales.
                    Dim strGenratedIRN As String = DataGridView1.Rows(i).Cells(6).Value.ToString
                    If strGenratedIRN <> "" Then ' IRN Genrated Then Goto Next
                        Continue For
                    End If
                    If strInvnoCreditNote <> "" Then
                        GInvno = strInvnoCreditNote.Replace("'", "")
                        strJSON = ""
                        ' Same per-row flow as for sales: build the JSON, save it, submit it with
                        ' the "Credit Note" type and count successes.
                        objPms2Tally.MRV_EInvoicingSystemFormB(Me, strInvnoCreditNote, strJSON, "Credit Note")
                        If strJSON <> "" Then
                            Dim ePath As String
                            ePath = Application.StartupPath & "\OPERATION"
                            If Not System.IO.Directory.Exists(ePath) Then
                                System.IO.Directory.CreateDirectory(ePath)
                            End If
                            ePath = Application.StartupPath & "\OPERATION\EInvoice"
                            If Not System.IO.Directory.Exists(ePath) Then
                                System.IO.Directory.CreateDirectory(ePath)
                            End If
                            System.IO.File.WriteAllText(ePath & "\Genrate" & GInvno & ".json", strJSON)
                            If fnJenreateIRN(strJSON, "Credit Note") = 1 Then
                                TotIRNGenrated = TotIRNGenrated + 1
                            End If
                        Else
                            SuspendProgressWindowForDialog()
                            MsgBox(strInvnoCreditNote & ":- Something is Wrong " & Chr(13) & Chr(10) & "Please Run TaxMaintenance/Resolve Problem.")
                            ResumeProgressWindowAfterDialog()
                        End If
                    End If
                End If
            Next

            ' Non-empty only when at least one credit note was ticked, which triggers the refresh
            ' through the OK handler.
            If strInvnoCreditNote <> "" Then
                BtnOk_Click(New Object, New System.EventArgs)
            End If
            If TotIRNGenrated > 0 Then
                If rbEInv.Checked = True Then ExportType = "CREDIT NOTE"
                DataGridView1_KeyDown(Nothing, New System.Windows.Forms.KeyEventArgs(Keys.F3 Or Keys.Control))
                SuspendProgressWindowForDialog()
                Dim b As MsgBoxResult = MsgBox("Total " & TotIRNGenrated.ToString & " EInvoice IRN has been generated." & vbCrLf & " For Print Go to Print Option.")
                ResumeProgressWindowAfterDialog()
                Dim IRNDelete As Boolean = False
            End If
            tspProg.Visible = False
            tssProgPer.Text = ""
            tssProgPer.Visible = False
            DataGridView1.Columns(0).Visible = True

        ElseIf cmb_PrintType.Text.ToUpper() = "DEBIT NOTE" Then
            ' Debit notes repeat the sales flow: quoted list, blocking identifier check, table
            ' check, then a validation the user can override.
            For i As Integer = 0 To DataGridView1.RowCount - 1
                If DataGridView1.Rows(i).Cells(0).Value = True Then
                    If strInvnoDebitNote = "" Then
                        strInvnoDebitNote = "'" & DataGridView1.Rows(i).Cells(2).Value.ToString & "'"
                    Else
                        strInvnoDebitNote = strInvnoDebitNote & ",'" & DataGridView1.Rows(i).Cells(2).Value.ToString & "'"
                    End If
                End If
            Next
            Dim eInvoiceValidationMessage As String = ""
            If Not ValidateSelectedEInvoiceIdentifiers("Debit Note", eInvoiceValidationMessage) Then
                SuspendProgressWindowForDialog()
                MessageBox.Show(eInvoiceValidationMessage, "E-Invoice Data Correction Required", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                ResumeProgressWindowAfterDialog()
                Call JK_CloseProgressbar()
                Exit Sub
            End If
            If Not EnsureEInvoiceTaxAccountTableExists("Debit Note") Then
                Call JK_CloseProgressbar()
                Exit Sub
            End If

            Dim strValidationMesgSale As String
            If Not IsNothing(MdiParent) Then
                MdiParent.Tag = "Debit Note"
            End If
            ' The type passed is "Sale", with "Debit Note" carried in MdiParent.Tag, as in the
            ' credit-note branch.
            strValidationMesgSale = clsGstValidationDll.ValidateData(strInvnoDebitNote, cdt1, cdt2, MdiParent, "Sale")
            If strValidationMesgSale <> "Ok" Then
                SuspendProgressWindowForDialog()
                ' Answering Yes carries on with submission despite the message; No closes the
                ' progress bar and stops.
                If MessageBox.Show(strValidationMesgSale & "\n Something is Wrong \n Do you Want to Continue", "Warning", MessageBoxButtons.YesNo, MessageBoxIcon.Error) = System.Windows.Forms.DialogResult.No Then
                    ResumeProgressWindowAfterDialog()
                    Call JK_CloseProgressbar()
                    Exit Sub
                End If
                ResumeProgressWindowAfterDialog()
            End If
            For i As Integer = 0 To DataGridView1.RowCount - 1
                If DataGridView1.Rows(i).Cells(0).Value = True Then
                    strInvnoDebitNote = ""
                    strInvnoDebitNote = "'" & DataGridView1.Rows(i).Cells(2).Value.ToString & "'"
                    ' As for credit notes, column 6 holds any IRN already generated for a debit
                    ' note.
                    Dim strGenratedIRN As String = DataGridView1.Rows(i).Cells(6).Value.ToString
                    If strGenratedIRN <> "" Then ' IRN Genrated Then Goto Next
                        Continue For
                    End If
                    If strInvnoDebitNote <> "" Then
                        GInvno = strInvnoDebitNote.Replace("'", "")
                        strJSON = ""
                        objPms2Tally.MRV_EInvoicingSystemFormB(Me, strInvnoDebitNote, strJSON, "Debit Note")
                        If strJSON <> "" Then
                            Dim ePath As String
                            ePath = Application.StartupPath & "\OPERATION"
                            If Not System.IO.Directory.Exists(ePath) Then
                                System.IO.Directory.CreateDirectory(ePath)
                            End If
                            ePath = Application.StartupPath & "\OPERATION\EInvoice"
                            If Not System.IO.Directory.Exists(ePath) Then
                                System.IO.Directory.CreateDirectory(ePath)
                            End If
                            System.IO.File.WriteAllText(ePath & "\Genrate" & GInvno & ".json", strJSON)
                            If fnJenreateIRN(strJSON, "Debit Note") = 1 Then
                                TotIRNGenrated = TotIRNGenrated + 1
                            End If
                        Else
                            SuspendProgressWindowForDialog()
                            MsgBox(strInvnoDebitNote & ":- Something is Wrong " & Chr(13) & Chr(10) & "Please Run TaxMaintenance/Resolve Problem.")
                            ResumeProgressWindowAfterDialog()
                        End If
                    End If
                End If
            Next

            ' Triggers the OK handler refresh whenever any debit note was ticked, even if no
            ' submission succeeded.
            If strInvnoDebitNote <> "" Then
                BtnOk_Click(New Object, New System.EventArgs)
            End If
            If TotIRNGenrated > 0 Then
                If rbEInv.Checked = True Then ExportType = "DEBIT NOTE"
                DataGridView1_KeyDown(Nothing, New System.Windows.Forms.KeyEventArgs(Keys.F3 Or Keys.Control))
                SuspendProgressWindowForDialog()
                Dim b As MsgBoxResult = MsgBox("Total " & TotIRNGenrated.ToString & " EInvoice IRN has been generated." & vbCrLf & " For Print Go to Print Option.")
                ResumeProgressWindowAfterDialog()
            End If
            tspProg.Visible = False
            tssProgPer.Text = ""
            tssProgPer.Visible = False
            DataGridView1.Columns(0).Visible = True
        End If
        ' Common tail for every print type: clears the status text and closes the progress bar
        ' opened at the start.
        tssMsg.Text = ""
        Call JK_CloseProgressbar()
        Exit Sub
' After logging and showing the error, Resume Next carries on with the statement after the one
' that failed. For example, a failed WriteAllText still goes on to fnJenreateIRN for that row.
ErrorHandler1:
        objErrt.pmsRuntimeExceptionTracker(Err, "fnGetAuthToken", True)
        MsgBox(" E Inv function Error: " & Err.Description)
        Resume Next
    End Sub
    ''' <summary>
    ''' Returns 1 when a usable token exists or a new one was stored, and 0 when the portal or the
    ''' settings service rejects it. It returns Nothing when no settings row can be fetched even
    ''' after the login prompt.
    ''' </summary>
    Public Function fnGetAuthToken() As Object
        On Error Resume Next
        On Error GoTo ErrorHandler
        Dim strResponse As String
        ' Settings come from the remote GetData endpoint keyed by the registration number, and
        ' replace the shared dtSetting table.
        Dim APIMethod1 As String = apiUrl & "/api/GetData/" & asMdlXML.RegistrationNo
        dtSetting = New DataTable
        Dim jsonString As String = clsGstValidationDll.APIRespoinsGetData(GstApiUser, APIMethod1)
        dtSetting = JsonConvert.DeserializeObject(Of DataTable)(jsonString)
        ' With no settings row, the login form for "EINV" is opened once and the fetch is tried
        ' again. A second empty result ends the function.
        If dtSetting.Rows.Count = 0 Then
            clsGstValidationDll.openFrmLoginGstapi("EINV")
            jsonString = clsGstValidationDll.APIRespoinsGetData(GstApiUser, APIMethod1)
            dtSetting = JsonConvert.DeserializeObject(Of DataTable)(jsonString)
        End If
        If dtSetting.Rows.Count = 0 Then
            Exit Function
        End If
        ' A stored expiry reuses the cached token only if it is non-null, non-empty and later than
        ' now. For example, expiry 18:00 checked at 17:30 returns 1 with no portal call.
        If Not IsDBNull(dtSetting.Rows(0).Item("TokenExpiry")) Then
            If Not dtSetting.Rows(0).Item("TokenExpiry") = "" Then
                If dtSetting.Rows(0).Item("TokenExpiry") > Date.Now Then
                    fnGetAuthToken = 1
                    Exit Function
                End If
            End If
        End If

        Dim url As String
        ' The credentials and GSTIN for the portal auth request are read from the first settings
        ' row.
        url = "https://einvapi.charteredinfo.com/eivital/dec/v1.04/auth?aspid=" & dtSetting.Rows(0).Item("AspUserId") & "&password=" & dtSetting.Rows(0).Item("AspPassword") & "&Gstin=" & dtSetting.Rows(0).Item("GSTIN") & "&user_name=" & dtSetting.Rows(0).Item("UserName") & "&eInvPwd=" & dtSetting.Rows(0).Item("Passwd") & ""
        Dim request As HttpWebRequest = DirectCast(WebRequest.Create(url), HttpWebRequest)
        request.Method = "GET"
        request.ContentType = "application/json"

        Dim response As HttpWebResponse = DirectCast(request.GetResponse(), HttpWebResponse)
        strResponse = JsonConvert.SerializeObject(response)
        Dim stream As System.IO.Stream = response.GetResponseStream()
        Dim reader As New System.IO.StreamReader(stream, System.Text.Encoding.UTF8)


        ' The body read here replaces the serialized response object assigned above, and it is
        ' what gets saved and parsed.
        strResponse = reader.ReadToEnd()
        Dim ePath As String = Application.StartupPath & "\OPERATION\EInvoice"
        If Not System.IO.Directory.Exists(ePath) Then
            System.IO.Directory.CreateDirectory(ePath)
        End If
        ' The raw auth reply is saved as Token.json, overwriting the previous one on each new
        ' token request.
        System.IO.File.WriteAllText(ePath & "\Token.json", strResponse)

        response.Close()
        reader.Close()

        Dim strJSONResponse As String = strResponse
        Dim serializer As New System.Web.Script.Serialization.JavaScriptSerializer()
        ' A Status of 1 means success. The Data part is serialized back to text with Newtonsoft
        ' and parsed again to read AuthToken and TokenExpiry.
        Dim result3 As Dictionary(Of String, Object) = serializer.Deserialize(Of Dictionary(Of String, Object))(strResponse)
        If result3("Status") = 1 Then
            strResponse = Newtonsoft.Json.JsonConvert.SerializeObject(result3("Data"))
            Dim resultData As Dictionary(Of String, Object) = serializer.Deserialize(Of Dictionary(Of String, Object))(strResponse)
            Dim strPara() As String = {"", ""}
            strPara(0) = resultData("AuthToken")
            strPara(1) = resultData("TokenExpiry")

            ' The new token and its expiry are posted to the values endpoint for this registration
            ' number. A reply of 1 confirms they were stored, so the next call can reuse them
            ' until expiry.
            APIMethod1 = apiUrl & "/api/values/" & asMdlXML.RegistrationNo
            jsonString = clsGstValidationDll.APIRespoinsGet(APIMethod1, "POST", strPara)
            If jsonString = 1 Then
                Return 1
            Else
                MsgBox("*Token not save in Server")
                Return 0
            End If
        Else
            ' On a non-success status, the portal's ErrorDetails are shown as JSON and 0 is
            ' returned.
            MsgBox(Newtonsoft.Json.JsonConvert.SerializeObject(result3("ErrorDetails")))
            Return 0
        End If
        fnGetAuthToken = 1
        Exit Function
' Errors are logged and shown, then execution resumes at the next statement, so the function may
' go on to return 1 after a failed step.
ErrorHandler:
        objErrt.pmsRuntimeExceptionTracker(Err, "fnGetAuthToken", True)
        MsgBox("fnGetAuthToken Error : " & Err.Description)
        Resume Next
    End Function

    Private Sub EnsureDebitEinvoiceTable(cn As OleDb.OleDbConnection)
    End Sub

    ''' <summary>
    ''' The result is cached in shared globals. The first call checks for errorlogA.txt in the
    ''' startup folder or in OPERATION\errorlog, and later calls return the cached value even if
    ''' those files change.
    ''' </summary>
    Private Function EWayDeveloperFlagExists() As Boolean
        If Not gEWayDeveloperModeLoaded Then
            gEWayDeveloperMode = System.IO.File.Exists(Application.StartupPath & "\errorlogA.txt") OrElse System.IO.File.Exists(Application.StartupPath & "\OPERATION\errorlog\errorlogA.txt")
            gEWayDeveloperModeLoaded = True
        End If
        Return gEWayDeveloperMode
    End Function

    ''' <summary>
    ''' A missing table is created with its full column list. An existing table goes through
    ''' EnsureEWayColumn per column, so older databases gain the newer fields. Returns True only if
    ''' every step finishes without an exception.
    ''' </summary>
    Private Function EnsureEWayApiSettingTable() As Boolean
        Try
            If Not MR_PMSCheckTable("EWayApiSetting", ADOStrcnn, True) Then
                pmsRunQuery("CREATE TABLE [EWayApiSetting] ([GSTIN] Text(20), [UserName] Text(100), [Password] Text(100), [AspUserId] Text(100), [AspPassword] Text(100), [AuthToken] Memo, [TokenExpiry] DateTime, [BackupUrl2] Text(255), [TrialMode] YesNo)")
            Else
                EnsureEWayColumn("EWayApiSetting", "GSTIN", "Text(20)")
                EnsureEWayColumn("EWayApiSetting", "UserName", "Text(100)")
                EnsureEWayColumn("EWayApiSetting", "Password", "Text(100)")
                EnsureEWayColumn("EWayApiSetting", "AspUserId", "Text(100)")
                EnsureEWayColumn("EWayApiSetting", "AspPassword", "Text(100)")
                EnsureEWayColumn("EWayApiSetting", "AuthToken", "Memo")
                EnsureEWayColumn("EWayApiSetting", "TokenExpiry", "DateTime")
                EnsureEWayColumn("EWayApiSetting", "BackupUrl2", "Text(255)")
                EnsureEWayColumn("EWayApiSetting", "TrialMode", "YesNo")
            End If

            ' The test-setting table has a shorter schema, without AspUserId, AspPassword or
            ' BackupUrl2.
            If Not MR_PMSCheckTable("EWayApiTestSetting", ADOStrcnn, True) Then
                pmsRunQuery("CREATE TABLE [EWayApiTestSetting] ([GSTIN] Text(20), [UserName] Text(100), [Password] Text(100), [AuthToken] Memo, [TokenExpiry] DateTime, [TrialMode] YesNo)")
            Else
                EnsureEWayColumn("EWayApiTestSetting", "GSTIN", "Text(20)")
                EnsureEWayColumn("EWayApiTestSetting", "UserName", "Text(100)")
                EnsureEWayColumn("EWayApiTestSetting", "Password", "Text(100)")
                EnsureEWayColumn("EWayApiTestSetting", "AuthToken", "Memo")
                EnsureEWayColumn("EWayApiTestSetting", "TokenExpiry", "DateTime")
                EnsureEWayColumn("EWayApiTestSetting", "TrialMode", "YesNo")
            End If
            Return True
        Catch ex As Exception
            MsgBox("Unable to prepare E-Way API setting table." & vbCrLf & ex.Message, MsgBoxStyle.Information, "E-Way")
            Return False
        End Try
    End Function

    ''' <summary>
    ''' The table and key column names come from the invoice type. If either is empty, False is
    ''' returned before the database is touched.
    ''' </summary>
    Private Function EnsureEWayBillTable(invType As String) As Boolean
        Try
            Dim tableName As String = EWayBillTableName(invType)
            Dim keyField As String = EWayBillKeyField(invType)
            If tableName = "" Or keyField = "" Then Return False

            If Not MR_PMSCheckTable(tableName, ADOStrcnn, True) Then
                ' One table per invoice type stores the E-Way bill number, dates, status, request
                ' and response JSON, error text and QR image, keyed by the document number.
                pmsRunQuery("CREATE TABLE [" & tableName & "] ([" & keyField & "] Text(50), [EWayBillNo] Text(30), [EWayBillDate] Text(50), [ValidUpto] Text(50), [Status] Text(20), [RequestJson] Memo, [ResponseJson] Memo, [ErrorMessage] Memo, [QrCode] LongBinary, [CreatedOn] DateTime, [UpdatedOn] DateTime)")
            Else
                EnsureEWayColumn(tableName, keyField, "Text(50)")
                ' For existing tables the key column is also checked with EnsureEWayTextColumnType
                ' at length 50, so its text size is handled as well as its presence.
                EnsureEWayTextColumnType(tableName, keyField, 50)
                EnsureEWayColumn(tableName, "EWayBillNo", "Text(30)")
                EnsureEWayColumn(tableName, "EWayBillDate", "Text(50)")
                EnsureEWayColumn(tableName, "ValidUpto", "Text(50)")
                EnsureEWayColumn(tableName, "Status", "Text(20)")
                EnsureEWayColumn(tableName, "RequestJson", "Memo")
                EnsureEWayColumn(tableName, "ResponseJson", "Memo")
                EnsureEWayColumn(tableName, "ErrorMessage", "Memo")
                EnsureEWayColumn(tableName, "QrCode", "LongBinary")
                EnsureEWayColumn(tableName, "CreatedOn", "DateTime")
                EnsureEWayColumn(tableName, "UpdatedOn", "DateTime")
            End If
            Return True
        Catch ex As Exception
            MsgBox("Unable to prepare E-Way Bill table." & vbCrLf & ex.Message, MsgBoxStyle.Information, "E-Way")
            Return False
        End Try
    End Function

#End Region
End Class
