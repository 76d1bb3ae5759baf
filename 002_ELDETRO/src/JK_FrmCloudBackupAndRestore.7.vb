' Manages password protection on a license for the cloud drive, and the screens for starting,
' paying for and renewing it, as part of the backup and restore form. Applying and removing
' protection follow the same pattern. The request handler checks the license with two web services
' and keeps a locally generated OTP in txtotp. Each accept handler first offers the typed text to
' the server as a password, and only then compares it with that OTP. The presentation methods size
' and show one group box inside Panellic and hide the others, and the first-time and renewal
' screens both finish by building the same QR payment layout; System.Text supplies the
' StringBuilder held in emailmsg.
Imports System.Text

Partial Public Class JK_FrmCloudBackupAndRestore
    Inherits Form

    ''' <summary>
    ''' Apply flow. The typed text is first sent to the server as a password, with 1 as the second
    ''' argument, which goes with the "applied" messages. The OTP comparison further down runs only
    ''' when the server does not answer "OK" or the call throws.
    ''' </summary>
    Private Sub btnaccept_apwdp_Click(sender As Object, e As EventArgs) Handles btnaccept_apwdp.Click
        Try
            lbstatus_apwdp.Visible = False
            ' Input shorter than four characters ends the handler here. This Try guards only this
            ' check, and otherwise execution continues into the next Try.
            If txtotp_apwdp.Text.Length < 4 Then
                MsgBox("Password or OTP length should be minimum 4 character.", MsgBoxStyle.Information, "PMS Cloud")
                Exit Sub
            End If
        Catch ex As Exception
        End Try
        Try

            ' Text here has at least four characters, so this catches an entry made only of
            ' spaces. Exit Try leaves the outer block, which ends the handler.
            If txtotp_apwdp.Text.Trim = "" Then
                MsgBox("Enter OTP or Password First.", MsgBoxStyle.Information, "PMS Cloud")
                txtotp_apwdp.Focus()
                Exit Try
            End If
            Try
                If txtlicno_apwdp.Text.Trim <> "" Then
                    Try
                        Dim iresult
                        Dim mWS As New com.telsavia.pmsWebService

                        ' Password attempt with the trimmed license number and typed text. On "OK"
                        ' the expected OTP in txtotp is also cleared, so a later accept asks for a
                        ' new OTP first; the status is then reloaded and the handler returns. Any
                        ' other answer drops silently through to the OTP path.
                        iresult = mWS.JK_WSPasswordProtectionUpdate(txtlicno_apwdp.Text.Trim, 1, txtotp_apwdp.Text.Trim)
                        If iresult = "OK" Then
                            lbstatus_apwdp.ForeColor = Color.FromArgb(0, 102, 0)
                            lbstatus_apwdp.Text = "     Password protection applied successfully."
                            lbstatus_apwdp.Visible = True
                            txtotp.Text = ""
                            txtotp_apwdp.Text = ""
                            Try
                                StatusLoadjk()
                            Catch ex As Exception

                            End Try
                            Exit Sub
                        End If

                    Catch ex As Exception
                        ' A service failure is shown, but the handler goes on, and the OTP path
                        ' below still runs.
                        MsgBox(ex.Message.ToString, MsgBoxStyle.Exclamation)
                    End Try
                Else
                    MsgBox("Enter License No.", MsgBoxStyle.Information, "PMS Cloud")
                    txtlicno_apwdp.Focus()
                    Exit Sub
                End If
            Catch ex As Exception

            End Try

            ' txtotp holds the OTP stored by a request handler. It is empty when none was
            ' requested, after a successful update, or once the attempt limit has cleared it.
            If txtotp.Text = "" Then
                MsgBox("Request for OTP First." & vbCr & "Either OTP Invalid or Expired", MsgBoxStyle.Information, "PMS Cloud")
                Exit Try
            End If
            ' Tag counts OTP attempts. Starting from zero, attempts one to three compare normally.
            ' On the fourth, Tag becomes 4 and txtotp is cleared, so the comparison fails because
            ' the typed text has at least four characters. A fifth attempt then stops at the
            ' empty-OTP message above.
            txtotp_apwdp.Tag = Val(txtotp_apwdp.Tag) + 1
            If Val(txtotp_apwdp.Tag) > 3 Then
                txtotp.Text = ""
            End If

            ' The typed text is compared untrimmed and case-sensitively with the stored OTP.
            If txtotp_apwdp.Text = txtotp.Text Then
                If txtlicno_apwdp.Text.Trim <> "" Then

                    Try
                        Dim iresult

                        Dim mWS As New com.telsavia.pmsWebService

                        ' The OTP was already checked locally, so the server gets the license
                        ' number, the same 1 as above and an empty third argument. Unlike the
                        ' password path, a non-"OK" answer is shown in red, and the status is
                        ' reloaded in either case.
                        iresult = mWS.JK_WSPasswordProtectionUpdate(txtlicno_apwdp.Text.Trim, 1, "")
                        If iresult = "OK" Then
                            lbstatus_apwdp.ForeColor = Color.FromArgb(0, 102, 0)
                            lbstatus_apwdp.Text = "     Password protection applied successfully."
                            lbstatus_apwdp.Visible = True
                            txtotp.Text = ""
                            txtotp_apwdp.Text = ""
                        Else
                            lbstatus_apwdp.ForeColor = Color.FromArgb(204, 51, 0)
                            lbstatus_apwdp.Text = "     Password protection not applied."
                            lbstatus_apwdp.Visible = True
                        End If
                        Try
                            StatusLoadjk()
                        Catch ex As Exception

                        End Try
                    Catch ex As Exception
                        MsgBox(ex.Message.ToString, MsgBoxStyle.Exclamation)
                    End Try
                Else
                    MsgBox("Enter License No.", MsgBoxStyle.Information, "PMS Cloud")
                    txtlicno_apwdp.Focus()
                    Exit Try
                End If
            Else
                MsgBox("Either OTP Invalid or Expired.", MsgBoxStyle.Information, "PMS Cloud")
                Exit Try
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Starts the remove flow. After a connectivity check it switches the panel to the
    ''' remove-protection group and resets the attempt counter. It then validates the license with
    ''' two services and, on success, stores a new OTP in txtotp and shows the masked contacts.
    ''' </summary>
    Private Sub btnRequestOTP_rpwdp_Click(sender As Object, e As EventArgs) Handles btnRequestOTP_rpwdp.Click
        Try
            lbstatus_rpwdp.Visible = False
            ' Connectivity is judged only by the exact caption of tspInterNet, and any other
            ' caption stops the handler here.
            If tspInterNet.Text = "Internet Connected" Then
            Else
                MsgBox("Check Internet!", MsgBoxStyle.Information, "PMS Cloud System")
                Exit Sub
            End If


            lbmnosentotp_rpwdp.Text = ""
            lbemailsentotp_rpwdp.Text = ""
            txtvalidmobileno.Text = ""
            txtvalidemail.Text = ""

            Panellic.Visible = True
            btnRefresh.Visible = False
            GbremovePwdProtection.Visible = True
            GbapplyPwdProtection.Visible = False
            GBRenewal.Visible = False
            GBoxChangePwd.Visible = False
            GbActivateCdrive.Visible = False
            GbLicenseExpired.Visible = False
            GroupBoxPwdVerify.Visible = False
            GroupBoxotpverification.Visible = False
            lbmnosentotp_rpwdp.Visible = False
            lbemailsentotp_rpwdp.Visible = False
            ' Resets the counter that btnaccept_rpwdp_Click reads, so each new request allows
            ' three comparisons again.
            txtotp_rpwdp.Tag = 0

            If txtlicno_rpwdp.Text.Trim = "" Then
                MsgBox("LIC No Required!", MsgBoxStyle.Information, "PMS Cloud")
                txtlicno_rpwdp.Focus()
                Exit Sub
            End If

            Dim mws As New com.telsavia.pmsWebService
            Dim mWSCloud As New com.services.Service

            Dim lresult As String = String.Empty
            Dim smblno As String = String.Empty
            Dim semail As String = String.Empty


            If txtlicno_rpwdp.Text.Trim <> "" Then

                ' First gate: any answer other than "OK" from this check stops the flow with the
                ' activation or renewal message. Today's date is sent as dd/MM/yyyy.
                lresult = mws.asWSCheckServices(7, txtlicno_rpwdp.Text.Trim, Format(Today, "dd/MM/yyyy"), True)
                If lresult = "OK" Then
                Else
                    MsgBox("Access problem found!" & vbCr & "PMS Cloud Drive either not activated or needs to renewal for this license no." & vbCr & "For this contact to PMS Central Support.", MsgBoxStyle.Information, "PMS Cloud")
                    Exit Sub
                End If

            End If

            If txtlicno_rpwdp.Text.Trim <> "" Then

                ' Second gate. lresult is overwritten, and smblno and semail are read back right
                ' after the call as the contacts on record. "FAILED" means the license is unknown.
                ' A result other than "OK" or "FAILED" passes the checks below without creating an
                ' OTP.
                lresult = mWSCloud.VerifyLICno(txtlicno_rpwdp.Text.Trim, smblno, semail)
                txtvalidmobileno.Text = smblno.Trim
                txtvalidemail.Text = semail.Trim

            End If


            If lresult.Trim.ToUpper = "FAILED" Then
                MsgBox("Your LIC No is invalid!" & vbCr & "Enter your correct LIC No.", MsgBoxStyle.Information, "PMS Cloud Drive")
                txtlicno_rpwdp.Focus()
                Exit Sub
            End If

            ' With neither contact on record there is nowhere to send an OTP, so the flow stops
            ' before one is generated.
            If smblno.Trim = "" And semail.Trim = "" Then
                MsgBox("Ask PMS To Update Mobile No OR Email Id ", MsgBoxStyle.Information, "PMS Cloud Drive")
                txtlicno_rpwdp.Focus()
                Exit Sub
            End If
            ' The old OTP is dropped before the result check, so a request that goes no further
            ' also invalidates any earlier OTP.
            txtotp.Text = ""
            If lresult.Trim.ToUpper = "OK" Then
                txtotp.Text = generateOTP()
                If smblno.Trim <> "" Then
                    ' Masks all but the last three characters. For example, "9876543210" (10
                    ' characters) becomes seven asterisks followed by "210".
                    lbmnosentotp_rpwdp.Text = "An OTP has sent to  " & StrDup(smblno.Length - 3, "*") & smblno.Substring(smblno.Length - 3)
                    lbmnosentotp_rpwdp.Visible = True
                End If

                If semail.Trim <> "" Then
                    lbemailsentotp_rpwdp.Text = "An OTP has sent to  " & StrDup(Split(semail.Trim, "@")(0).Length - 1, "*") & semail.Substring(Split(semail.Trim, "@")(0).Length - 1)
                    lbemailsentotp_rpwdp.Visible = True
                End If

                If smblno.Trim <> "" And semail.Trim <> "" Then
                    MsgBox("PMS has sent a SMS with a four digit OTP to verify in your mobile and email.", MsgBoxStyle.Information, "PMS Cloud System")
                Else
                    If smblno.Trim <> "" Then
                        MsgBox("PMS has sent a SMS with a four digit OTP to verify in your mobile.", MsgBoxStyle.Information, "Brilelio")
                    Else
                        If semail.Trim <> "" Then
                            MsgBox("PMS has sent a SMS with a four digit OTP to verify in your email. ", MsgBoxStyle.Information, "Brilelio")
                        End If
                    End If
                End If

                ' The proxy used for the service check is disposed here. The layout below then
                ' gives Panellic and the remove group the same bounds the other screens use.
                mws.Dispose()

                Panellic.Visible = True
                btnRefresh.Visible = False
                Panellic.Size = New Size(957, 465)
                Panellic.Location = New Point(0, 47)

                GbremovePwdProtection.Size = New Size(757, 374)
                GbremovePwdProtection.Location = New Point(103, 33)
                GbremovePwdProtection.Visible = True

                txtotp_rpwdp.Focus()
            End If

        Catch ex As Exception
            MsgBox(ex.Message.ToString, MsgBoxStyle.Information, "PMS Cloud System")
        End Try
    End Sub

    ''' <summary>
    ''' Remove flow, mirroring btnaccept_apwdp_Click but with 0 as the second argument and "removed"
    ''' messages. A password the server accepts ends it at once. Otherwise the typed text must match
    ''' txtotp within three attempts, counted in txtotp_rpwdp.Tag.
    ''' </summary>
    Private Sub btnaccept_rpwdp_Click(sender As Object, e As EventArgs) Handles btnaccept_rpwdp.Click
        Try
            lbstatus_rpwdp.Visible = False

            If txtotp_rpwdp.Text.Length < 4 Then
                MsgBox("Password or OTP length should be minimum 4 character.", MsgBoxStyle.Information, "PMS Cloud")
                Exit Sub
            End If
        Catch ex As Exception

        End Try
        Try
            If txtotp_rpwdp.Text.Trim = "" Then
                MsgBox("Enter OTP or Password First.", MsgBoxStyle.Information, "PMS Cloud")
                txtotp_rpwdp.Focus()
                Exit Try
            End If

            Try
                If txtlicno_rpwdp.Text.Trim <> "" Then
                    Try
                        Dim iresult
                        Dim mWS As New com.telsavia.pmsWebService

                        iresult = mWS.JK_WSPasswordProtectionUpdate(txtlicno_rpwdp.Text.Trim, 0, txtotp_rpwdp.Text.Trim)
                        If iresult = "OK" Then
                            lbstatus_rpwdp.ForeColor = Color.FromArgb(0, 102, 0)
                            lbstatus_rpwdp.Text = "     Password protection removed successfully."
                            lbstatus_rpwdp.Visible = True
                            txtotp.Text = ""
                            txtotp_rpwdp.Text = ""
                            Try
                                StatusLoadjk()
                            Catch ex As Exception

                            End Try
                            Exit Sub
                        End If

                    Catch ex As Exception
                        MsgBox(ex.Message.ToString, MsgBoxStyle.Exclamation)
                    End Try
                Else
                    MsgBox("Enter License No.", MsgBoxStyle.Information, "PMS Cloud")
                    txtlicno_rpwdp.Focus()
                    Exit Sub
                End If
            Catch ex As Exception

            End Try

            ' Unlike the apply path, this checks a trimmed txtotp, so a value made only of spaces
            ' counts as no OTP.
            If txtotp.Text.Trim = "" Then
                MsgBox("Request for OTP First." & vbCr & "Either OTP Invalid or Expired", MsgBoxStyle.Information, "PMS Cloud")
                Exit Try
            End If
            txtotp_rpwdp.Tag = Val(txtotp_rpwdp.Tag) + 1
            If Val(txtotp_rpwdp.Tag) > 3 Then
                txtotp.Text = ""
            End If

            If txtotp_rpwdp.Text = txtotp.Text Then
                If txtlicno_rpwdp.Text.Trim <> "" Then

                    Try
                        Dim iresult

                        Dim mWS As New com.telsavia.pmsWebService

                        ' Server update after a local OTP match. The status turns green for "OK"
                        ' and red otherwise, and StatusLoadjk reloads the shown state in both
                        ' cases, with its errors ignored.
                        iresult = mWS.JK_WSPasswordProtectionUpdate(txtlicno_rpwdp.Text.Trim, 0, "")
                        If iresult = "OK" Then
                            lbstatus_rpwdp.ForeColor = Color.FromArgb(0, 102, 0)
                            lbstatus_rpwdp.Text = "     Password protection removed successfully."
                            lbstatus_rpwdp.Visible = True
                            txtotp.Text = ""
                            txtotp_rpwdp.Text = ""
                        Else
                            lbstatus_rpwdp.ForeColor = Color.FromArgb(204, 51, 0)
                            lbstatus_rpwdp.Text = "     Password protection not removed."
                            lbstatus_rpwdp.Visible = True
                        End If
                        Try
                            StatusLoadjk()
                        Catch ex As Exception

                        End Try
                    Catch ex As Exception
                        MsgBox(ex.Message.ToString, MsgBoxStyle.Exclamation)
                    End Try
                Else
                    MsgBox("Enter License No.", MsgBoxStyle.Information, "PMS Cloud")
                    txtlicno_rpwdp.Focus()
                    Exit Try
                End If
            Else
                MsgBox("Either OTP Invalid or Expired.", MsgBoxStyle.Information, "PMS Cloud")
                Exit Try
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Hides the last result as soon as the user enters an input, so an old success or failure
    ''' message does not sit beside new input. On Error Resume Next ignores any failure; the other
    ''' three Enter handlers work the same way.
    ''' </summary>
    Private Sub txtlicno_rpwdp_Enter(sender As Object, e As EventArgs) Handles txtlicno_rpwdp.Enter
        On Error Resume Next
        lbstatus_rpwdp.Visible = False
    End Sub

    Private Sub txtotp_rpwdp_Enter(sender As Object, e As EventArgs) Handles txtotp_rpwdp.Enter
        On Error Resume Next
        lbstatus_rpwdp.Visible = False
    End Sub

    ''' <summary>
    ''' Turns a payment group into a QR layout. The legacy pay button is hidden and disabled, the
    ''' price label is moved and rewritten, and a picture box and two labels are added. Child
    ''' controls are found by names built from controlPrefix; for example, "Renewal" gives
    ''' picRenewalPaymentQr. Repeated calls therefore reuse them instead of adding copies, and
    ''' different prefixes keep the screens apart. Any exception is swallowed, which can leave the
    ''' layout partly applied.
    ''' </summary>
    Private Sub ConfigureCloudDriveQrPayment(paymentGroup As GroupBox, priceLabel As Label, legacyPayButton As Button, controlPrefix As String)
        Try
            legacyPayButton.Visible = False
            legacyPayButton.Enabled = False

            paymentGroup.Size = New Size(443, 170)

            priceLabel.Location = New Point(21, 24)
            priceLabel.Size = New Size(238, 82)
            priceLabel.Font = New Font("Arial", 11.25, FontStyle.Regular)
            priceLabel.Text = "Cloud Drive Price: Rs 1460" & vbCrLf & "Annual Renewal Charge: Rs 650" & vbCrLf & "Scan QR code to pay"

            Dim paymentPictureName As String = "pic" & controlPrefix & "PaymentQr"
            ' Controls(name) gives Nothing when no child has that name, and TryCast gives Nothing
            ' for a control of another type. In either case a new picture box is created and
            ' added.
            Dim paymentPicture As PictureBox = TryCast(paymentGroup.Controls(paymentPictureName), PictureBox)
            If paymentPicture Is Nothing Then
                paymentPicture = New PictureBox()
                paymentPicture.Name = paymentPictureName
                paymentPicture.Location = New Point(282, 18)
                paymentPicture.Size = New Size(138, 138)
                paymentPicture.BorderStyle = BorderStyle.FixedSingle
                paymentPicture.SizeMode = PictureBoxSizeMode.StretchImage
                paymentGroup.Controls.Add(paymentPicture)
            End If
            ' The previous image is disposed before it is replaced, so repeated calls do not pile
            ' up undisposed bitmaps. New Bitmap makes a separate copy of the resource image for
            ' this picture box.
            If paymentPicture.Image IsNot Nothing Then
                paymentPicture.Image.Dispose()
            End If
            paymentPicture.Image = New Bitmap(My.Resources.Resources.cloud_payment_qr)

            Dim paymentInfoName As String = "lbl" & controlPrefix & "PaymentInfo"
            Dim paymentInfo As Label = TryCast(paymentGroup.Controls(paymentInfoName), Label)
            If paymentInfo Is Nothing Then
                paymentInfo = New Label()
                paymentInfo.Name = paymentInfoName
                paymentInfo.Location = New Point(21, 112)
                paymentInfo.Size = New Size(238, 40)
                paymentInfo.Font = New Font("Arial", 9.75, FontStyle.Regular)
                paymentInfo.ForeColor = Color.FromArgb(64, 64, 64)
                paymentGroup.Controls.Add(paymentInfo)
            End If
            paymentInfo.Text = "After payment, contact central support for renewal confirmation."

            Dim scanLabelName As String = "lbl" & controlPrefix & "ScanQr"
            Dim scanLabel As Label = TryCast(paymentGroup.Controls(scanLabelName), Label)
            If scanLabel Is Nothing Then
                scanLabel = New Label()
                scanLabel.Name = scanLabelName
                scanLabel.Location = New Point(282, 154)
                scanLabel.Size = New Size(138, 16)
                scanLabel.Font = New Font("Arial", 8.25, FontStyle.Bold)
                scanLabel.TextAlign = ContentAlignment.MiddleCenter
                scanLabel.ForeColor = Color.FromArgb(18, 122, 32)
                paymentGroup.Controls.Add(scanLabel)
            End If
            scanLabel.Text = "Scan & Pay"
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Connects the renewal screen's group, price label and pay button to the QR layout under the
    ''' "Renewal" prefix.
    ''' </summary>
    Private Sub ConfigureRenewalQrPayment()
        ConfigureCloudDriveQrPayment(GroupBox1, Label80, btnRenewalPay, "Renewal")
    End Sub

    ''' <summary>
    ''' Builds the first-time activation screen. Other groups are hidden, and the trial box and
    ''' button are placed at fixed points above the pay box. GbActivateCdrive gets the shared
    ''' 757×374 bounds inside Panellic, and the QR layout is applied before the group is shown.
    ''' </summary>
    Private Sub ShowFirstTimeCloudDrivePresentation()
        Panel3.Visible = False
        GBfreeTrialFor.Visible = False
        GBRenewal.Visible = False
        LbexoiredStatus.Visible = False

        Label81.Text = "Start PMS Cloud Drive"

        GboxTrial.Location = New Point(25, 85)
        GboxTrial.Size = New Size(443, 67)
        GboxTrial.Visible = True

        btnTrial.Visible = True
        btnTrial.Enabled = True

        GboxPay.Location = New Point(25, 155)
        btnPayNow.Visible = False

        GroupBox4.Location = New Point(120, 20)
        GroupBox4.Size = New Size(496, 335)

        Panellic.Size = New Size(957, 465)
        Panellic.Location = New Point(0, 47)
        Panellic.Visible = True
        btnRefresh.Visible = False


        GbActivateCdrive.Size = New Size(757, 374)
        GbActivateCdrive.Location = New Point(103, 33)
        ConfigureCloudDriveQrPayment(GboxPay, Label85, btnPayNow, "FirstTime")
        GbActivateCdrive.Visible = True
    End Sub

    ''' <summary>
    ''' Renewal counterpart: hides the activation and trial parts, shows GBRenewal at the same
    ''' bounds, then applies the QR layout under the "Renewal" prefix.
    ''' </summary>
    Private Sub ShowRenewalCloudDrivePresentation()
        Panel3.Visible = False
        GBfreeTrialFor.Visible = False
        GbActivateCdrive.Visible = False
        GboxTrial.Visible = False
        btnPayNow.Visible = False
        Label87.Text = "Kindly Renew Your Cloud Drive"
        Panellic.Size = New Size(957, 465)
        Panellic.Location = New Point(0, 47)
        Panellic.Visible = True
        btnRefresh.Visible = False


        GBRenewal.Size = New Size(757, 374)
        GBRenewal.Location = New Point(103, 33)
        GBRenewal.Visible = True
        ConfigureRenewalQrPayment()
    End Sub

    Private Sub RenewalToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RenewalToolStripMenuItem.Click, RenewalToolStripMenuItem3.Click
        ShowRenewalCloudDrivePresentation()
    End Sub

    Private Sub txtlicno_apwdp_Enter(sender As Object, e As EventArgs) Handles txtlicno_apwdp.Enter
        On Error Resume Next
        lbstatus_apwdp.Visible = False
    End Sub

    Private Sub txtotp_apwdp_Enter(sender As Object, e As EventArgs) Handles txtotp_apwdp.Enter
        On Error Resume Next
        lbstatus_apwdp.Visible = False
    End Sub

    ''' <summary>
    ''' Shows the activation group at the shared bounds but skips the setup done in
    ''' ShowFirstTimeCloudDrivePresentation, so the trial and pay controls keep whatever state they
    ''' last had.
    ''' </summary>
    Private Sub ToolStripMenuItem3_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem3.Click
        On Error Resume Next
        Panellic.Visible = True
        btnRefresh.Visible = False
        Panellic.Size = New Size(957, 465)
        Panellic.Location = New Point(0, 47)

        GBfreeTrialFor.Visible = False
        GbActivateCdrive.Visible = True

        GbActivateCdrive.Size = New Size(757, 374)
        GbActivateCdrive.Location = New Point(103, 33)

        GbActivateCdrive.Visible = True
    End Sub

    ''' <summary>
    ''' Requests a trial. It collects the fields of Mytable1000 as "NAME : value" lines, adds the
    ''' license number, mails the text through the web service and switches to the free-trial group.
    ''' Under On Error Resume Next a failed mail call does not stop the switch to the trial screen.
    ''' </summary>
    Private Sub btnTrial_Click(sender As Object, e As EventArgs) Handles btnTrial.Click
        On Error Resume Next

        Dim lstrListFr1000 As New List(Of String)

        For I As Integer = 0 To Mytable1000.Fields.Count - 1
            If Not IsDBNull(Mytable1000.Fields(I).Value) Then
                ' Null and empty values are skipped. The name goes into the line uppercased, and
                ' the rdlog match ignores case.
                If Mytable1000.Fields(I).Value.ToString <> String.Empty And Mytable1000.Fields(I).Name.ToLower <> "rdlog" Then
                    lstrListFr1000.Add(Mytable1000.Fields(I).Name.ToUpper & " : " & Mytable1000.Fields(I).Value)
                End If
            End If
        Next

        lstrListFr1000.Add("LIC NO : " & RegistrationNo.ToString)
        Dim lstrLists As String() = lstrListFr1000.ToArray

        Dim lstrMailBody As String

        lstrMailBody = "PMS CLOUD DRIVE FOR " & Format("Start free trial for 15 days  {0}", String.Join(vbNewLine, lstrLists))

        ' emailmsg is replaced on each click, so each request mails only its own text. The start
        ' time uses the current culture's date format.
        emailmsg = New StringBuilder
        emailmsg.AppendLine(lstrMailBody)
        emailmsg.AppendLine()
        emailmsg.AppendLine()
        emailmsg.AppendLine("1. FREE TRIAL START " & Date.Now.ToString)

        Dim mWS As New com.telsavia.pmsWebService
        mWS.SendMail("trialdesk@mail.example", "PMS Cloud Drive Trial Information (Start free trial <" & RegistrationNo & "> )", emailmsg.ToString)

        ' The trial group is shown filled in with the registration number and uses the same
        ' 757×374 bounds inside Panellic.
        txtlicno_ft.Text = RegistrationNo
        Panellic.Visible = True
        btnRefresh.Visible = False
        Panellic.Size = New Size(957, 465)
        Panellic.Location = New Point(0, 47)

        GBfreeTrialFor.Visible = True
        GbActivateCdrive.Visible = False
        GBfreeTrialFor.Size = New Size(757, 374)
        GBfreeTrialFor.Location = New Point(103, 33)
        GBfreeTrialFor.Visible = True
    End Sub


End Class
