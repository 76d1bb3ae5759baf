' Sends invoice JSON to an e-invoice API to obtain an IRN, and runs batch e-way bill generation
' for the checked rows of the grid. fnJenreateIRN first checks the auth token and loads API
' credentials as a one-row DataTable into the shared dtSetting. It then posts the JSON, writes the
' raw reply to OPERATION\EInvoice\ResIRN.json, and stores the IRN, acknowledgement and a PNG QR
' image through SaveIrnToDatabase under the shared GInvno. EWayBillFunction validates the
' selection, then builds JSON with clsPmsToTallyExport for each checked invoice that has no e-way
' bill yet, saves it under OPERATION\EWAYBILL and passes it to fnGenerateEWayBill, counting
' passed, failed and skipped rows. Message boxes raised during processing are bracketed by
' SuspendProgressWindowForDialog and ResumeProgressWindowAfterDialog.
Imports System.IO
Imports System.Net
Imports System.Text
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq

Partial Class PrintSelectSeries
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns 1 when an IRN is stored, whether new or already issued, and 0 on token failure or a
    ''' rejected request. InvType is only passed through to SaveIrnToDatabase, and the invoice
    ''' number comes from GInvno rather than the JSON, so GInvno must hold the right invoice before
    ''' the call.
    ''' </summary>
    Public Function fnJenreateIRN(json As String, Optional InvType As String = "Sale")
        ' Any runtime error jumps to errHandler, which logs it, shows it and then resumes at the
        ' statement after the one that failed.
        On Error GoTo errHandler
        Dim strResponse As String
        '------------------------------------------------------------------
        '------------API URL and User Info---------------------------------
        '------------------------------------------------------------------
        'For API we need to External Server/Internet connection to send JSON REQUEST for generate IRN

        Dim apiaURLString As String = apiUrl & "/api/GetData/" & asMdlXML.RegistrationNo

        Dim ValResponseJsonString = fnGetAuthToken()

        ' A return of 0 from fnGetAuthToken is treated as bad credentials, and the method stops
        ' before any request is sent.
        If ValResponseJsonString = 0 Then
            SuspendProgressWindowForDialog()
            MsgBox("Please Enter Valid user_name And Password !")
            ResumeProgressWindowAfterDialog()
            Return 0
        End If

        Dim ValResponseJsonStringHTML = clsGstValidationDll.APIRespoinsGetData(GstApiUser, apiaURLString)

        ' dtSetting is shared state and only its first row is read below, so an empty reply makes
        ' the Rows(0) lookups raise and go to errHandler.
        dtSetting = JsonConvert.DeserializeObject(Of DataTable)(ValResponseJsonStringHTML)

        Dim UrlLink As String = "https://gstsandbox.charteredinfo.com/eicore/dec/v1.03/Invoice?"

        ' The credentials, GSTIN and auth token travel as query string values taken from that
        ' first row; the posted body carries only the invoice JSON.
        UrlLink = "https://einvapi.charteredinfo.com/eicore/dec/v1.03/Invoice?" & "aspid=" & dtSetting.Rows(0).Item("AspUserId") & "&password=" & dtSetting.Rows(0).Item("AspPassword") & "&Gstin=" & dtSetting.Rows(0).Item("GSTIN") & "&AuthToken=" & dtSetting.Rows(0).Item("AuthToken") & "&user_name=" & dtSetting.Rows(0).Item("UserName") & "&QrCodeSize=250&[ParseIrnResp=0]"

        ' --- Send the POST Request ---
        Dim request As HttpWebRequest = HttpWebRequest.Create(UrlLink)
        request.Method = "POST"
        request.ContentType = "application/json"
        Dim buffer As Byte() = Encoding.UTF8.GetBytes(json)
        ' ContentLength must be the UTF-8 byte count, not the string length; for example "₹5" is 2
        ' characters but 4 bytes.
        request.ContentLength = buffer.Length
        Dim requestStream As Stream = request.GetRequestStream()
        requestStream.Write(buffer, 0, buffer.Length)
        requestStream.Close()

        ' HttpWebRequest raises a WebException for HTTP error statuses, which sends control to
        ' errHandler instead of the Else branch below.
        Dim response As HttpWebResponse = request.GetResponse()
        strResponse = JsonConvert.SerializeObject(response)

        ' --- Get the response ---
        Dim responseStream As Stream = response.GetResponseStream()
        Dim responseReader As New System.IO.StreamReader(responseStream, Encoding.UTF8)
        strResponse = responseReader.ReadToEnd()

        ' --- to save IRN responce to install path --- 
        Dim ResIRNFilePath As String = Application.StartupPath & "\OPERATION\EInvoice"
        If Not System.IO.Directory.Exists(ResIRNFilePath) Then System.IO.Directory.CreateDirectory(ResIRNFilePath)
        ' The same file name is reused on every call, so only the latest reply stays on disk.
        System.IO.File.WriteAllText(ResIRNFilePath & "\ResIRN.json", strResponse)

        ' --- Release Resources ---
        response.Close()
        responseReader.Close()

        ' --- Post Response Handlings ---
        Dim jsonResponse As String
        Dim scriptserializer As New System.Web.Script.Serialization.JavaScriptSerializer()
        Dim dic As Dictionary(Of String, Object) = scriptserializer.Deserialize(Of Dictionary(Of String, Object))(strResponse)
        ' Status 1 means success. Data is itself a JSON string, so it is deserialized a second
        ' time to reach AckNo, AckDt, Irn and SignedQRCode.
        If dic("Status") = 1 Then
            jsonResponse = dic("Data")
            Dim SerialResponse As New System.Web.Script.Serialization.JavaScriptSerializer()
            Dim DicResponse As Dictionary(Of String, Object) = scriptserializer.Deserialize(Of Dictionary(Of String, Object))(jsonResponse)
            Dim respAckNo As String = DicResponse("AckNo")
            Dim respAckDate As String = DicResponse("AckDt")
            Dim respIRN As String = DicResponse("Irn")
            Dim respSignedQRCode As String = DicResponse("SignedQRCode")

            Dim inv_VchId As String = GInvno
            'Encode Sined QR 
            Dim _options As New ZXing.QrCode.QrCodeEncodingOptions()
            _options.DisableECI = True
            _options.CharacterSet = "UTF-8"
            _options.Width = 0
            _options.Height = 0
            Dim bw As New ZXing.BarcodeWriter()
            Dim op As New ZXing.Common.EncodingOptions()
            bw.Options = _options
            bw.Format = ZXing.BarcodeFormat.QR_CODE
            ' ZXing renders the signed QR payload to a bitmap, which is re-encoded as PNG bytes
            ' and saved with the IRN.
            Dim sRenderedImageBitMapQRCodeString = bw.Write(respSignedQRCode)
            Dim simgQRCodeImageBytes As Byte()
            Dim simgQRCodeBitMap = New Bitmap(sRenderedImageBitMapQRCodeString)
            Dim m As New MemoryStream()
            simgQRCodeBitMap.Save(m, System.Drawing.Imaging.ImageFormat.Png)
            simgQRCodeImageBytes = m.ToArray()
            SaveIrnToDatabase(InvType, inv_VchId, respIRN, respAckNo, respAckDate, simgQRCodeImageBytes)
            m.Close()

        Else
            ' On failure the reply is re-parsed as a JObject so the ErrorDetails and InfoDtls
            ' arrays can be null-checked before indexing.
            Dim responseJObj As JObject = JObject.Parse(strResponse)
            If responseJObj("ErrorDetails") IsNot Nothing AndAlso responseJObj("ErrorDetails").HasValues Then
                Dim errorForDuplicate As String = responseJObj("ErrorDetails")(0)("ErrorCode").ToString()

                ' Error code "2150" with a non-empty InfoDtls is handled as an IRN that already
                ' exists. The first entry's Desc supplies Irn, AckNo and AckDt, which are saved
                ' without a QR image and reported as success.
                If errorForDuplicate = "2150" AndAlso responseJObj("InfoDtls") IsNot Nothing AndAlso responseJObj("InfoDtls").HasValues Then
                    Dim descObj = responseJObj("InfoDtls")(0)("Desc")
                    If descObj IsNot Nothing Then
                        SaveIrnToDatabase(InvType, GInvno, descObj("Irn").ToString(), descObj("AckNo").ToString(), descObj("AckDt").ToString())

                        SuspendProgressWindowForDialog()
                        MsgBox("Invoice No : " + GInvno + vbCrLf + "Duplicate IRN mila. Existing IRN details database me save kar di gayi hain.")
                        ResumeProgressWindowAfterDialog()
                        Return 1
                    End If
                End If
            End If

            SuspendProgressWindowForDialog()
            ' Any other failure shows the raw ErrorDetails JSON and returns 0.
            MsgBox("Invoice No : " + GInvno + vbCrLf + JsonConvert.SerializeObject(dic("ErrorDetails")))
            ResumeProgressWindowAfterDialog()
            Return 0
        End If

        Return 1

errHandler:
        objErrt.pmsRuntimeExceptionTracker(Err, "fnJenreateIRN", True)
        SuspendProgressWindowForDialog()
        MsgBox(" fnJenreateIRN Error : " + GInvno + vbCrLf + Err.Description)
        ResumeProgressWindowAfterDialog()
        Resume Next
    End Function

    ''' <summary>
    ''' Acts only when the print type is Sale, Credit Note or Debit Note, compared
    ''' case-insensitively; any other type does nothing.
    ''' </summary>
    Private Sub EWayBillFunction()
        On Error GoTo errHandler
        Dim Lastcondition As String = String.Empty
        Dim clsPmsToTallyExport As clsPmsToTallyExport = New clsPmsToTallyExport
        Dim Failed As Integer = 0
        Dim Passed As Integer = 0
        Dim Skipped As Integer = 0
        Dim EWaybillValidationWarnings As New List(Of String)

        If cmb_PrintType.Text.ToUpper = "SALE" Or cmb_PrintType.Text.ToUpper = "CREDIT NOTE" Or cmb_PrintType.Text.ToUpper = "DEBIT NOTE" Then
            Lastcondition = SelectedInvoiceListForEWay()
            If Lastcondition = "" Then
                MsgBox("No Selection Found !", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Multi Task: EWay Bill")
                Exit Sub
            End If

            Dim EWayType As String = cmb_PrintType.Text.Trim
            ' If EnsureEWayBillTable returns False, nothing is generated.
            If Not EnsureEWayBillTable(EWayType) Then Exit Sub
            If Not IsNothing(MdiParent) Then MdiParent.Tag = EWayType

            ' Server-side validation runs over the selected invoices and the pms.cdt1 to pms.cdt2
            ' range. Any result other than "Ok" is shown as the message, and generation stops.
            Dim ValResponseJsonString As String = clsGstValidationDll.ValidateData(Lastcondition, pms.cdt1, pms.cdt2, MdiParent, "Sale")
            If ValResponseJsonString <> "Ok" Then
                MsgBox(ValResponseJsonString, MsgBoxStyle.Information, "E-Way Validation")
                Exit Sub
            End If

            JK_ShowProgressbar("E-Way", "Generating E-Way Bill....", Me, 0, 0, "", False)
            tssMsg.Text = "Wait... Working..."
            tspProg.Visible = True
            tssProgPer.Visible = True
            tspProg.Minimum = 0
            ' Maximum equals RowCount because the value is set to gr + 1 after every row, checked
            ' or not.
            tspProg.Maximum = DataGridView1.RowCount
            Dim gr As Integer
            For gr = 0 To DataGridView1.RowCount - 1

                ' Column 0 holds the selection checkbox and column 2 the invoice or challan
                ' number.
                If DataGridView1.Item(0, gr).Value = True Then 'invno/challanno
                    Dim sInvNo As String = DataGridView1.Item(2, gr).Value.ToString

                    ' An invoice that already has an e-way bill number is counted as skipped and
                    ' not sent again.
                    If ExistingEWayBillNo(EWayType, sInvNo) <> "" Then
                        Skipped += 1
                    Else
                        Dim JsonString As String = ""
                        ' Quotes the number as an SQL literal with doubled apostrophes, so O'12
                        ' becomes 'O''12'.
                        Dim sInv As String = "'" & sInvNo.Replace("'", "''") & "'"
                        Dim retVal As Integer = clsPmsToTallyExport.dmEWAYBILLjsonFormat(sInv, Nothing, Nothing, Nothing, EWayType, JsonString, False, False)
                        ' Warnings accumulate across rows. Once any exist, the whole list is shown
                        ' again after each later invoice.
                        AddEWayValidationWarnings(EWaybillValidationWarnings, clsPmsToTallyExport.LastEWayValidationWarning)
                        If EWaybillValidationWarnings.Count > 0 Then ShowEWayValidationWarning(String.Join(vbCrLf, EWaybillValidationWarnings.ToArray()))

                        If retVal > 0 AndAlso JsonString <> "" Then
                            Dim JsonFilePath As String = Application.StartupPath & "\OPERATION\EWAYBILL"
                            If Not Directory.Exists(JsonFilePath) Then Directory.CreateDirectory(JsonFilePath)
                            ' Characters not allowed in file names are replaced, so invoice A/12:3
                            ' is saved as GenEWB_A_12_3.json.
                            File.WriteAllText(Application.StartupPath & "\OPERATION\EWAYBILL\GenEWB_" & sInvNo.Replace("/", "_").Replace("\", "_").Replace(":", "_") & ".json", JsonString)
                            ' Only a return of 1 counts as passed; any other result, or a failed
                            ' JSON build, counts as failed.
                            If fnGenerateEWayBill(JsonString, EWayType, sInvNo) = 1 Then
                                Passed += 1
                            Else
                                Failed += 1
                            End If
                        Else
                            Failed += 1
                        End If
                    End If
                End If

                tspProg.Value = gr + 1
                ' With 8 rows, the third row gives (3*100)/8 = 37.5, which Math.Round turns into
                ' 38%.
                Dim progVal As Integer = Math.Round(((gr + 1) * 100) / DataGridView1.RowCount)
                tssProgPer.Text = progVal.ToString & "% Completed."
                ' DoEvents lets the status bar repaint while the loop keeps the UI thread busy.
                Application.DoEvents()
            Next
            ' The Ctrl+F3 key handler is replayed only when at least one bill was generated.
            If Passed > 0 Then DataGridView1_KeyDown(Nothing, New KeyEventArgs(Keys.Control Or Keys.F3))
            SuspendProgressWindowForDialog()
            MsgBox("E-Way Bill Generated: " & Passed.ToString & vbCrLf & "Failed: " & Failed.ToString & vbCrLf & "Skipped Already Generated: " & Skipped.ToString, MsgBoxStyle.Information, "Multi Task: EWay Bill")
            ResumeProgressWindowAfterDialog()
            tspProg.Visible = False
            tssProgPer.Text = ""
            tssProgPer.Visible = False
            DataGridView1.Columns(0).Visible = True
            JK_CloseProgressbar()
            ' Warnings stay on screen after the run; with none, the warning display and status
            ' text are cleared.
            If EWaybillValidationWarnings.Count > 0 Then
                ShowEWayValidationWarning(String.Join(vbCrLf, EWaybillValidationWarnings.ToArray()))
            Else
                ClearEWayValidationWarning()
                tssMsg.Text = ""
            End If
        End If
        Exit Sub

errHandler:
        ' Closes the progress bar first so the error message is not hidden behind it.
        JK_CloseProgressbar()
        objErrt.pmsRuntimeExceptionTracker(Err, "EWayBillFunction", True)
        ' Inside the handler, errors are ignored so that a failure while gathering diagnostics
        ' does not stop the logging and message.
        On Error Resume Next
        Dim sCurrentInvoiceNo As String = ""
        For errRow As Integer = 0 To DataGridView1.RowCount - 1
            ' The invoice logged is the first checked row, which may not be the row being
            ' processed when the error occurred.
            If DataGridView1.Item(0, errRow).Value = True Then 'invno/challanno
                sCurrentInvoiceNo = DataGridView1.Item(2, errRow).Value.ToString
                Exit For
            End If
        Next
        Dim diagEx As New Exception(Err.Description)
        LogEWayDbDiagnostic("EWAY_FUNCTION", cmb_PrintType.Text.Trim, sCurrentInvoiceNo, EWayBillTableName(cmb_PrintType.Text.Trim), EWayBillKeyField(cmb_PrintType.Text.Trim), diagEx, "")
        SuspendProgressWindowForDialog()
        MsgBox("E-Way function Error: " & Err.Description, MsgBoxStyle.Information, "E-Way")
        ResumeProgressWindowAfterDialog()
    End Sub

End Class
