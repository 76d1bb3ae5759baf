' Drives the GST e-invoice and e-way bill actions of the invoice selection form. Turning the
' e-invoice option on sets TLS 1.2, checks internet and the registration's API authorization, and
' reveals the setting and verify buttons. Verify gathers the checked grid rows into a quoted
' invoice list for the GST validation library; for e-way it also builds the JSON through the
' export class and writes a trace when that fails. A lazily created globe button starts an
' external browser workflow with or without a chosen JSON file, and a share button puts the latest
' export files on the clipboard before opening WhatsApp.
Imports System.ComponentModel
Imports System.IO
Imports System.Runtime.CompilerServices
Partial Class PrintSelectSeries
    Inherits System.Windows.Forms.Form

#Region "----E-WAY-Bill-----"
    Private Sub rbEInv_CheckedChanged(sender As Object, e As EventArgs) Handles rbEInv.CheckedChanged

        EInvPanelHide(sender.text)
        ' The DataSource is detached before Rows.Clear because a bound DataGridView does not allow
        ' its rows to be cleared directly.
        DataGridView1.DataSource = Nothing
        DataGridView1.Rows.Clear()
        Dim Sql_Str As String = ""
        Dim strApiSts As String = ""
        ' TLS 1.2 is set for the whole process before any API call; if the OS refuses it the user
        ' is warned but the handler carries on.
        Try
            'For Tls Secure Channel Error (|The request was aborted: Could not create SSL/TLS secure channel.| )
            System.Net.ServicePointManager.SecurityProtocol = Net.SecurityProtocolType.Tls12
        Catch ex As Exception
            strApiSts = "This Version of Windows Does not Support GST Security Protocol. Please update your Windows (Recommended Windows 10 or latest)."
            MsgBox(strApiSts)
            strApiSts = ""
        End Try
        ' This handler also fires when the option is unchecked; only the checked branch contacts
        ' the server.
        If sender.Checked = True Then
            ' The registration number is fetched once and kept on asMdlXML, so later toggles reuse
            ' it.
            If IsNothing(asMdlXML.RegistrationNo) OrElse asMdlXML.RegistrationNo.Equals("") Then
                Dim obj As Object = New PmsGuidSourceNet4.main()
                Call obj.main(pms.G_Con)
                asMdlXML.RegistrationNo = obj.getLicenceNo
            End If
            JK_Modprogress.JK_ShowProgressbar("E-Invoice", "Checking Internet...", Me, 0, 0, "", False)
            If common.pmsCheckInternetConnection() = False Then
                strApiSts = "Your Internet Connection Is Not Working. Please Check Internet Connection.Do you want continue?"
                ' Having no internet is not fatal: OK continues to the auth call, while Cancel
                ' reverts the selection to Printbtn and closes the progress bar first.
                If DialogResult.Cancel = MessageBox.Show(strApiSts, "E-Invoice", MessageBoxButtons.OKCancel, MessageBoxIcon.Information) Then
                    rbEInv.Checked = False : Printbtn.Checked = True : JK_Modprogress.JK_CloseProgressbar() : Exit Sub
                End If
            End If
            JK_Modprogress.JK_CloseProgressbar()

            Try
                ' The auth call maps 1 to "ok", 0 to not authorized and -1 to expired; any other
                ' code leaves the status empty, which the check below also treats as failure.
                Dim response As Integer = clsGstValidationDll.APIRespoinsGet(apiUrl + "/api/Auth/" + asMdlXML.RegistrationNo, "GET", Nothing)
                If response = 1 Then
                    strApiSts = "ok"
                ElseIf response = 0 Then
                    strApiSts = "You are not Authorize." + vbNewLine + "Please connect to Service Provider."
                ElseIf response = -1 Then
                    strApiSts = "Einvoice Linces is Expaird." + vbNewLine + "Please Connect your Service Provider."
                End If
            Catch ex As Exception
                strApiSts = "Server Not Respond. " & ex.Message
            End Try
            ' Unchecking rbEInv here re-enters this handler through its else branch, so the
            ' colour, label and buttons are reset there.
            If strApiSts <> "ok" Then MsgBox(strApiSts, MsgBoxStyle.Information) : rbEInv.Checked = False : Printbtn.Checked = True : Exit Sub
            cmb_PrintType.Text = "Sale"
            ' The caption is shown without the & mnemonic marker, e.g. "&E-Invoice" becomes
            ' "E-Invoice".
            lblSign.Text = sender.Text.Replace("&", "")
            sender.backcolor = Color.Cyan
            Text3.Focus()
            btnSetting.Visible = True : btnVerfy.Visible = True
        Else
            cmb_PrintType.Text = ""
            lblSign.Text = ""
            sender.backcolor = Color.FromArgb(255, 224, 192)
            btnSetting.Visible = False : btnVerfy.Visible = False
        End If
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles btnSetting.Click
        ' Settings are only reachable for the operator named "Programmer".
        If pms.LoginOperator <> "Programmer" Then MsgBox("Please Login As Programmer.") : Exit Sub
        ' E-way opens the local setting form only when the setting table is ensured and the
        ' developer flag exists; otherwise it falls back to the same library login form as
        ' e-invoice, which alone requires internet first.
        If rbEWay.Checked Then
            If EnsureEWayApiSettingTable() Then
                If EWayDeveloperFlagExists() Then
                    OpenEWayApiSetting()
                Else
                    clsGstValidationDll.openFrmLoginGstapi("EINV")
                End If
            End If
        Else
            If common.pmsCheckInternetConnection() = False Then MsgBox("Your Internet Connection Is Not Working. Please Check Internet Connection.") : Exit Sub
            clsGstValidationDll.openFrmLoginGstapi("EINV")
        End If
    End Sub

    Private Sub btnVerfy_Click(sender As Object, e As EventArgs) Handles btnVerfy.Click
        ' Any warning from an earlier run is cleared before the new verification starts.
        ClearEWayValidationWarning()
        JK_Modprogress.JK_ShowProgressbar(If(rbEWay.Checked, "E-Way", "E-Invoice"), "Verfying Data....", Me, 0, 0, "", False)
        If rbEWay.Checked Then
            Dim InvoiceNos As String = SelectedInvoiceListForEWay()
            ' Every early exit closes the progress bar before showing its message so it is not
            ' left open.
            If InvoiceNos = "" Then JK_Modprogress.JK_CloseProgressbar() : MsgBox("No Selection Found !", MsgBoxStyle.Information, "E-Way") : Exit Sub
            ' The print type is stored in the MDI parent's Tag just before that parent is passed
            ' to ValidateData.
            If Not IsNothing(Me.MdiParent) Then Me.MdiParent.Tag = cmb_PrintType.Text.Trim
            Dim Rslt As String = clsGstValidationDll.ValidateData(InvoiceNos, pms.cdt1, pms.cdt2, Me.MdiParent, "Sale")
            ' ValidateData signals success with the exact string "Ok"; any other text is shown as
            ' the validation message.
            If Rslt <> "Ok" Then JK_Modprogress.JK_CloseProgressbar() : MsgBox(Rslt, MsgBoxStyle.Information, "E-Way Validation") : Exit Sub
            Dim Exporter As New clsPmsToTallyExport
            Dim EWayPrintType As String = ""
            Try
                ' Only a positive return from the JSON builder counts as verified; a pending
                ' validation warning then replaces the success message.
                If Exporter.dmEWAYBILLjsonFormat(InvoiceNos, Nothing, Nothing, Nothing, cmb_PrintType.Text.Trim, EWayPrintType, True, False) > 0 Then
                    If String.IsNullOrWhiteSpace(Exporter.LastEWayValidationWarning) Then
                        MsgBox("Data SuccessFull Verfyed.")
                    Else
                        ShowEWayValidationWarning(Exporter.LastEWayValidationWarning)
                    End If
                End If
            Catch ex As Exception
                ' The trace prefers the export class's shared tax error detail over the exception,
                ' e.g. "InvType=Sale; InvNoList='A1','B7'; Type=...; Message=...".
                Dim TraceData As New List(Of String)()
                TraceData.Add("InvType=" & cmb_PrintType.Text.Trim)
                TraceData.Add("InvNoList=" & InvoiceNos)
                If clsPmsToTallyExport.LastEWayTaxErrorDetail.Trim <> "" Then
                    TraceData.Add(clsPmsToTallyExport.LastEWayTaxErrorDetail.Trim)
                Else
                    TraceData.Add("Type=" & ex.GetType().Name)
                    TraceData.Add("Message=" & ex.Message)
                End If
                WriteEWayApiTrace("VERIFY " & cmb_PrintType.Text.Trim, "DB", "EXCEPTION", String.Join("; ", TraceData.ToArray()))
                JK_Modprogress.JK_CloseProgressbar()
                MsgBox(FriendlyEWayVerifyExceptionMessage(ex), MsgBoxStyle.Information, "E-Way Validation")
                Exit Sub
            End Try
            JK_Modprogress.JK_CloseProgressbar()
        Else
            ' Column 0 holds the checkbox and column 2 the invoice number; checked rows A1 and B7
            ' yield 'A1','B7'.
            Dim InvoiceNos As String = ""
            For i As Integer = 0 To DataGridView1.RowCount - 1
                If DataGridView1.Rows(i).Cells(0).Value = True Then
                    If InvoiceNos = "" Then
                        InvoiceNos = "'" + DataGridView1.Rows(i).Cells(2).Value.ToString + "'"
                    Else : InvoiceNos = InvoiceNos + ",'" + DataGridView1.Rows(i).Cells(2).Value.ToString + "'"
                    End If
                End If
            Next i
            If InvoiceNos = "" Then
                JK_Modprogress.JK_CloseProgressbar() : MsgBox("No Selection Found !", MsgBoxStyle.Information, "E-Invoice") : Exit Sub
            End If
            If Not IsNothing(Me.MdiParent) Then Me.MdiParent.Tag = cmb_PrintType.Text.Trim
            Dim Rslt As String = clsGstValidationDll.ValidateData(InvoiceNos, pms.cdt1, pms.cdt2, Me.MdiParent, "Sale")
            ' The e-invoice path validates only and builds no JSON.
            If Rslt = "Ok" Then
                MsgBox("Data SuccessFull Verfyed.")
            Else
                MsgBox(Rslt)
            End If
            JK_Modprogress.JK_CloseProgressbar()
        End If
    End Sub
#End Region

#Region "----Invoice Compliance Browser Action----"

    ''' <summary>
    ''' Load and both mode radios all call the same initializer so the browser button's visibility
    ''' follows the current mode.
    ''' </summary>
    Private Sub PrintSelectSeries_OnlineBridge_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        InitializeInvoiceComplianceBrowserButton()
    End Sub

    Private Sub PrintSelectSeries_OnlineBridgeModeChanged(sender As Object, e As EventArgs) Handles rbEWay.CheckedChanged,
                                                                                                   rbEInv.CheckedChanged
        InitializeInvoiceComplianceBrowserButton()
    End Sub

    Private Sub InitializeInvoiceComplianceBrowserButton()
        ' The button is created and wired only once and kept in the field; later calls only
        ' refresh Visible.
        If invoiceComplianceBrowserButton Is Nothing Then
            invoiceComplianceBrowserButton = New Button() With {
                .Name = "btnInvoiceComplianceBrowser",
                .AccessibleName = "Open official E-Way Bill or E-Invoice browser workflow",
                .Size = New System.Drawing.Size(23, 25),
                .Location = New System.Drawing.Point(177, 4),
                .BackColor = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(175, Byte), Integer), CType(CType(245, Byte), Integer)),
                .FlatStyle = System.Windows.Forms.FlatStyle.Popup,
                .CausesValidation = False,
                .TabStop = False,
                .Cursor = System.Windows.Forms.Cursors.Hand
            }
            ToolTip1.SetToolTip(invoiceComplianceBrowserButton, "Selected rows: official JSON upload. No selection: official online uploaded/generated records. Login, OTP, CAPTCHA and final submission remain human-controlled.")
            AddHandler invoiceComplianceBrowserButton.Click, AddressOf InvoiceComplianceBrowserButton_Click
            AddHandler invoiceComplianceBrowserButton.Paint, AddressOf InvoiceComplianceBrowserButton_Paint
            Panel6.Controls.Add(invoiceComplianceBrowserButton)
            invoiceComplianceBrowserButton.BringToFront()
        End If
        ' It is visible only when the marker check passes and one of the two modes is selected.
        invoiceComplianceBrowserButton.Visible = GstBrowserInterop.IsEnabledByHumanMarker() AndAlso (rbEWay.Checked OrElse rbEInv.Checked)
    End Sub

    Private Sub InvoiceComplianceBrowserButton_Paint(sender As Object, e As PaintEventArgs)
        e.Graphics.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
        ' A 14x14 circle drawn at (4,4) inside the 23x25 button; two half arcs of an 8-wide
        ' ellipse form the meridian and a line at y=11 forms the equator.
        Dim globeBounds As Rectangle = New Rectangle(4, 4, 14, 14)
        Using globePen As Pen = New Pen(Color.White, 1.4F)
            e.Graphics.DrawEllipse(globePen, globeBounds)
            e.Graphics.DrawArc(globePen, globeBounds.X + 3, globeBounds.Y, globeBounds.Width - 6, globeBounds.Height, 90, 180)
            e.Graphics.DrawArc(globePen, globeBounds.X + 3, globeBounds.Y, globeBounds.Width - 6, globeBounds.Height, 270, 180)
            e.Graphics.DrawLine(globePen, globeBounds.Left, globeBounds.Top + (globeBounds.Height \ 2), globeBounds.Right, globeBounds.Top + (globeBounds.Height \ 2))
        End Using
    End Sub

    Private Sub InvoiceComplianceBrowserButton_Click(sender As Object, e As EventArgs)
        ' The marker is checked again on click; if it no longer passes, the initializer hides the
        ' button and nothing starts.
        If Not GstBrowserInterop.IsEnabledByHumanMarker() Then
            InitializeInvoiceComplianceBrowserButton()
            Return
        End If
        ' Any mode other than e-invoice is treated as e-way.
        Dim workflowType As String = If(rbEInv.Checked, "E-INVOICE", "E-WAY")
        Dim anySelected As Boolean = False
        ' The scan stops at the first checked row; the new-row placeholder, cell-less rows and
        ' values that cannot convert to Boolean are skipped.
        For Each row As DataGridViewRow In DataGridView1.Rows
            If row.IsNewRow OrElse row.Cells.Count = 0 Then Continue For
            Try
                If row.Cells(0).Value IsNot Nothing AndAlso Convert.ToBoolean(row.Cells(0).Value) = True Then
                    anySelected = True
                    Exit For
                End If
            Catch convertEx As FormatException
                ' Skip rows that do not contain a valid checkbox value.
            Catch castEx As InvalidCastException
                ' Skip rows that do not contain a checkbox value.
            End Try
        Next
        If Not anySelected Then
            ' No rows checked: open the online uploaded/generated records flow
            Dim jobId As String = Guid.NewGuid().ToString("N")
            Dim resultPath As String = GstBrowserInterop.CreateResultPath(jobId)
            Dim startError As String = String.Empty
            ' The last argument is True for the no-file records flow; a warning appears only when
            ' starting fails and an error text was returned, so a failure with empty text is
            ' silent.
            If Not GstBrowserInterop.StartInvoiceComplianceWorkflow(workflowType, String.Empty, Path.Combine(Application.StartupPath, "OPERATION"), jobId, resultPath, startError, True) _
                AndAlso startError <> String.Empty Then
                MessageBox.Show(startError, "Optional browser workflow", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        Else
            ' Rows checked: upload JSON
            Using open As New OpenFileDialog()
                open.Title = "Select existing E-Way/E-Invoice JSON payload"
                open.Filter = "JSON payload (*.json)|*.json"
                open.CheckFileExists = True
                open.InitialDirectory = Path.Combine(Application.StartupPath, "OPERATION")
                ' Cancelling the file dialog ends the click without starting a workflow.
                If open.ShowDialog(Me) <> DialogResult.OK Then Return
                Dim jobId As String = Guid.NewGuid().ToString("N")
                Dim resultPath As String = GstBrowserInterop.CreateResultPath(jobId)
                Dim startError As String = String.Empty
                If Not GstBrowserInterop.StartInvoiceComplianceWorkflow(workflowType, open.FileName, Path.Combine(Application.StartupPath, "OPERATION"), jobId, resultPath, startError, False) _
                    AndAlso startError <> String.Empty Then
                    MessageBox.Show(startError, "Optional browser workflow", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                End If
            End Using
        End If
    End Sub

#End Region

    Private Async Sub btnWhatsAppExport_Click(sender As Object, e As EventArgs) Handles btnWhatsAppExport.Click
        Dim exportedFiles = LatestExportFiles()
        If exportedFiles.Count = 0 Then
            MessageBox.Show("No files are available from the latest export.", "WhatsApp Share", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return
        End If

        Dim phoneText = txtWhatsAppExportNo.Text.Trim()
        ' An empty normalized number from non-blank input means it was invalid; a blank box is
        ' allowed and leaves chat selection to the user.
        Dim mobileNo = NormalizeWhatsAppMobile(phoneText)
        If phoneText <> String.Empty AndAlso mobileNo = String.Empty Then
            txtWhatsAppExportNo.BackColor = Color.MistyRose
            MessageBox.Show("Enter a valid 10-digit WhatsApp number, or leave it blank to choose a chat manually.", "WhatsApp Share", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            txtWhatsAppExportNo.Focus()
            Return
        End If

        Try
            ' The files go on the clipboard as a file-drop list so pasting into a chat attaches
            ' them.
            Dim fileDrop As New Specialized.StringCollection()
            fileDrop.AddRange(exportedFiles.ToArray())
            Clipboard.Clear()
            Clipboard.SetFileDropList(fileDrop)

            ' With the desktop app and a number, it waits 3.5 s, activates the window titled
            ' WhatsApp, waits 0.7 s and sends Ctrl+V, ignoring failures; without a number the user
            ' pastes; if the desktop app did not open, the web version is opened instead.
            Dim openedDesktop = TryOpenWhatsAppDesktop(mobileNo)
            If openedDesktop AndAlso mobileNo <> String.Empty Then
                ' Awaiting the delays keeps the form responsive while the app starts.
                Await Task.Delay(3500)
                Try
                    AppActivate("WhatsApp")
                    Await Task.Delay(700)
                    SendKeys.SendWait("^v")
                Catch
                End Try
            ElseIf Not openedDesktop Then
                OpenWhatsAppWeb(mobileNo)
            End If
        Catch ex As Exception
            MessageBox.Show("WhatsApp share could not be prepared." & vbCrLf & ex.Message, "WhatsApp Share", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub

End Class
Public Class TempForTrial
    ''' <summary>
    ''' Writes one error-log line to OPERATION\errorlog\&lt;fileName&gt;.txt, appended or
    ''' overwritten per isAppend, and swallows any failure while doing so.
    ''' </summary>
    Function pmsRuntimeExceptionTracker(ByRef err As ErrObject, fileName As String, isAppend As Boolean) As Integer
        Try
            ' The stack trace is built from the error's exception with file information requested.
            Dim trace As Object = New StackTrace(err.GetException(), True)
            ' The last eight characters of the trace text are logged as the line part.
            Dim lineNumber As String = Right(trace.ToString, 8)
            Dim prevMethod As String = String.Empty
            ' Each iteration overwrites prevMethod, so only the last frame's method name is
            ' logged.
            For Each fr As StackFrame In trace.GetFrames
                prevMethod = fr.GetMethod().Name & vbCrLf
            Next
            My.Computer.FileSystem.WriteAllText(Application.StartupPath & "\OPERATION\errorlog\" & fileName & ".txt", "LN: -" & lineNumber & err.Number.ToString & " -Run Time Ex:(" & err.Description & ") Fun:" & prevMethod & vbCrLf, isAppend)
        Catch ex As Exception
        End Try
    End Function
End Class
