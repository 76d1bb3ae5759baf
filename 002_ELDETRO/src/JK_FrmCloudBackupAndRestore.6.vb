' Provides the form's handlers for changing the cloud-drive password, applying and removing
' password protection, and the home and "more" panels, all by switching which group box sits
' inside the shared Panellic container. Each menu handler hides the other group boxes, sizes
' Panellic and the chosen box, and fills the licence number from RegistrationNo. The OTP request
' handlers check the licence with two web services, store a generated OTP in the hidden txtotp
' box, and show masked contact details. The accept handler compares the typed OTP with txtotp
' before sending the new password. txtotp is shared by the change-password and apply-protection
' flows, so a new request in either flow replaces the OTP the other flow would check.
Imports System.Net.Mail
Imports System.Net.Security
Imports System.Security.Cryptography.X509Certificates
Imports DateFormatDll

Partial Public Class JK_FrmCloudBackupAndRestore
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Declared WithEvents so the Handles clauses below, such as lbmore.Click and
    ''' btnRequestOTP_apwdp.Click, can bind to these controls.
    ''' </summary>
    Public WithEvents lbstatus_apwdp As System.Windows.Forms.Label
    Public WithEvents txtotp_apwdp As System.Windows.Forms.TextBox
    Public WithEvents txtlicno_apwdp As System.Windows.Forms.TextBox
    Public WithEvents btnRequestOTP_apwdp As System.Windows.Forms.Button
    Public WithEvents lbmnosentotp_apwdp As System.Windows.Forms.Label
    Public WithEvents lbemailsentotp_apwdp As System.Windows.Forms.Label
    Public WithEvents lbmore As System.Windows.Forms.Button

    ''' <summary>
    ''' On Error Resume Next means any error raised by KeyF is ignored and the keystroke continues
    ''' with whatever KeyF left in e.
    ''' </summary>
    Private Sub txtlicno_pv_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtlicno_pv.KeyPress
        On Error Resume Next
        KeyF(e)
    End Sub

    ''' <summary>
    ''' Serves both change-password menu items: it hides every other view so only GBoxChangePwd
    ''' shows inside Panellic.
    ''' </summary>
    Private Sub ChangePasswordToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ChangePasswordToolStripMenuItem.Click, ChangePasswordToolStripMenuItem3.Click
        Panel3.Visible = False
        GBRenewal.Visible = False
        GBoxChangePwd.Visible = False
        GroupBoxPwdVerify.Visible = False
        GbapplyPwdProtection.Visible = False
        GbremovePwdProtection.Visible = False
        GroupBoxotpverification.Visible = False
        ' The same Panellic size and location and the same 757x374 box at (103,33) are set by
        ' every menu handler, so all views fill the same area.
        Panellic.Size = New Size(957, 465)
        Panellic.Location = New Point(0, 47)

        GBoxChangePwd.Size = New Size(757, 374)
        GBoxChangePwd.Location = New Point(103, 33)
        Panellic.Visible = True
        btnRefresh.Visible = False
        lbemailsentotp_cpw.Visible = False
        lbmnosentotp_cpw.Visible = False
        LbStatus_cpwd.Visible = False
        GBoxChangePwd.Visible = True
        ' Pre-fills the licence number so the user only has to press Request OTP, which gets
        ' focus.
        txtlicno_cpwd.Text = RegistrationNo
        btnRequestOTP_cpwd.Focus()
    End Sub

    ''' <summary>
    ''' Runs the licence checks in order: the service check, then contact lookup, then OTP
    ''' generation. Any failing step shows a message and exits before txtotp is filled.
    ''' </summary>
    Private Sub btnRequestOTP_cpwd_Click(sender As Object, e As EventArgs) Handles btnRequestOTP_cpwd.Click
        Try
            LbStatus_cpwd.Visible = False
            ' Goes only by the status-strip text; any other text stops here without contacting a
            ' service.
            If tspInterNet.Text = "Internet Connected" Then
            Else
                MsgBox("Check Internet!", MsgBoxStyle.Information, "PMS Cloud System")
                Exit Sub
            End If
            ' Clears the contact details left from an earlier request, so stale values are not
            ' shown if a later step exits early.
            lbmnosentotp_cpw.Text = ""
            lbemailsentotp_cpw.Text = ""
            txtvalidmobileno.Text = ""
            txtvalidemail.Text = ""
            Panellic.Visible = True
            btnRefresh.Visible = False

            GBoxChangePwd.Visible = True
            GBRenewal.Visible = False
            GbapplyPwdProtection.Visible = False
            GbremovePwdProtection.Visible = False
            GbActivateCdrive.Visible = False
            GbLicenseExpired.Visible = False
            GroupBoxPwdVerify.Visible = False
            GroupBoxotpverification.Visible = False
            lbmnosentotp_cpw.Visible = False
            lbemailsentotp_cpw.Visible = False
            ' Resets the attempt counter that btnaccept_cpwd_Click increments, giving each new OTP
            ' a fresh set of tries.
            txtotp_cpwd.Tag = 0
            If txtlicno_cpwd.Text.Trim = "" Then
                MsgBox("LIC No Required!", MsgBoxStyle.Information, "PMS Cloud Drive")
                txtlicno_cpwd.Focus()
                Exit Sub
            End If
            ' obj serves the service check and objoldwebservice the licence and contact lookup.
            Dim obj As New com.dynodesoft.pmsWebService
            Dim objoldwebservice As New com.services.Service
            Dim validate As String = String.Empty
            Dim tempvalidmno As String = String.Empty
            Dim tempvalidemail As String = String.Empty
            If txtlicno_cpwd.Text.Trim <> "" Then
                ' Anything other than "OK" from the service check stops the request with the
                ' access message.
                validate = obj.asWSCheckServices(7, txtlicno_cpwd.Text.Trim, Format(Today, "dd/MM/yyyy"), True)
                If validate = "OK" Then
                Else
                    MsgBox("Access problem found!" & Chr(13) & "PMS Cloud Drive either not activated or needs to renewal for this license no." & Chr(13) & "For this contact to PMS Central Support.", MsgBoxStyle.Information, "PMS Cloud")
                    Exit Sub
                End If
            End If

            ' VerifyLICno overwrites validate and returns the mobile number and email through its
            ' ByRef arguments, which are copied into the hidden txtvalid fields.
            If txtlicno_cpwd.Text.Trim <> "" Then
                validate = objoldwebservice.VerifyLICno(txtlicno_cpwd.Text.Trim, tempvalidmno, tempvalidemail)
                txtvalidmobileno.Text = tempvalidmno.Trim
                txtvalidemail.Text = tempvalidemail.Trim
            End If
            ' A "FAILED" reply stops the request. Any reply other than "FAILED" or "OK" passes
            ' this check but skips the OTP block below, so the request ends with txtotp empty and
            ' no message.
            If validate.Trim.ToUpper = "FAILED" Then
                MsgBox("Your LIC No is invalid!" & Chr(13) & "Enter your correct LIC No.", MsgBoxStyle.Information, "PMS Cloud Drive")
                txtlicno_cpwd.Focus()
                Exit Sub
            End If

            ' At least one contact channel is required. With both empty there is nowhere to show
            ' the OTP, so the request stops.
            If tempvalidmno.Trim = "" And tempvalidemail.Trim = "" Then
                MsgBox("Ask PMS To Update Mobile No OR Email Id ", MsgBoxStyle.Information, "PMS Cloud Drive")
                txtlicno_cpwd.Focus()
                Exit Sub
            End If
            ' Clears the shared OTP before generating a new one, so an earlier code cannot be
            ' accepted once a new request has reached this point.
            txtotp.Text = ""
            ' The generated code is kept in the hidden txtotp box, and btnaccept_cpwd_Click
            ' compares the user's entry against it.
            If validate.Trim.ToUpper = "OK" Then
                txtotp.Text = generateOTP()
                If tempvalidmno.Trim <> "" Then
                    ' Masks all but the last three characters. For example, "9876543210" (10
                    ' characters) gives 7 stars plus "210".
                    lbmnosentotp_cpw.Text = "An OTP has sent to  " & StrDup(tempvalidmno.Length - 3, "*") & tempvalidmno.Substring(tempvalidmno.Length - 3)
                    lbmnosentotp_cpw.Visible = True
                End If
                If tempvalidemail.Trim <> "" Then
                    lbemailsentotp_cpw.Text = "An OTP has sent to  " & StrDup(Split(tempvalidemail.Trim, "@")(0).Length - 1, "*") & tempvalidemail.Substring(Split(tempvalidemail.Trim, "@")(0).Length - 1)
                    lbemailsentotp_cpw.Visible = True
                End If
                ' The message names whichever channels were non-empty; only the both-channels case
                ' uses the "PMS Cloud System" caption.
                If tempvalidmno.Trim <> "" And tempvalidemail.Trim <> "" Then
                    MsgBox("PMS has sent a SMS with a four digit OTP to verify in your mobile and email.", MsgBoxStyle.Information, "PMS Cloud System")
                ElseIf tempvalidmno.Trim <> "" Then
                    MsgBox("PMS has sent a SMS with a four digit OTP to verify in your mobile.", MsgBoxStyle.Information, "Brilelio")
                ElseIf tempvalidemail.Trim <> "" Then
                    MsgBox("PMS has sent a SMS with a four digit OTP to verify in your email. ", MsgBoxStyle.Information, "Brilelio")
                End If
                ' After the OTP is issued, the layout is reapplied and focus moves to the
                ' new-password field so the user can continue.
                obj.Dispose()
                Panellic.Visible = True
                btnRefresh.Visible = False
                Panellic.Size = New Size(957, 465)
                Panellic.Location = New Point(0, 47)
                GBoxChangePwd.Size = New Size(757, 374)
                GBoxChangePwd.Location = New Point(103, 33)

                GBoxChangePwd.Visible = True
                txtpwdnew_cpwd.Focus()
            End If

        Catch ex As Exception
            ' Any exception from the services or the string handling above is shown as a message
            ' instead of ending the handler.
            MsgBox(ex.Message.ToString, MsgBoxStyle.Information, "PMS Cloud System")
        End Try
    End Sub

    ''' <summary>
    ''' Shows the password-verify view, pre-filling the licence number and, if one was saved, the
    ''' password.
    ''' </summary>
    Private Sub HomeToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles HomeToolStripMenuItem.Click, homeToolStripMenuItem3.Click
        Try
            TxtLicenseNo.Text = RegistrationNo
            lblRegNo.Text = RegistrationNo
            ' lblMasterFileDB is always set to "pms" here, whatever database was shown before.
            lblPassword.Text = D_pwd
            lblMasterFileDB.Text = "pms"
            txtpwd_pv.Text = ""
            ' The inner Try blocks swallow failures from StatusLoadjk and from reading settings,
            ' so the verify view is still laid out and shown below.
            Try
                StatusLoadjk()
            Catch ex As Exception

            End Try

            Try
                ' A non-empty "CloudDrivePwd" setting ticks chkSavePwd and fills the password box.
                ' An empty or unreadable setting leaves the box cleared and the checkbox
                ' unchanged.
                Dim tprdklast As New MyAppSettingClassjk
                Dim lastpwdtpd As String = String.Empty
                Try
                    lastpwdtpd = tprdklast.GetSettingPropertyValuejk("CloudDrivePwd")
                Catch ex As Exception

                End Try
                If Not lastpwdtpd = String.Empty Then
                    chkSavePwd.CheckState = CheckState.Checked
                    txtpwd_pv.Text = lastpwdtpd
                End If

            Catch ex As Exception

            End Try
        Catch ex As Exception
        End Try

        ' Hides the other views before GroupBoxPwdVerify is sized and shown, so the views never
        ' overlap.
        GBoxChangePwd.Visible = False
        GBRenewal.Visible = False
        GroupBoxPwdVerify.Visible = False
        GbapplyPwdProtection.Visible = False
        GbremovePwdProtection.Visible = False
        Panel3.Visible = False

        Panellic.Size = New Size(957, 465)
        Panellic.Location = New Point(0, 47)
        GroupBoxPwdVerify.Size = New Size(757, 374)
        GroupBoxPwdVerify.Location = New Point(103, 33)

        Panellic.Visible = True
        btnRefresh.Visible = False
        GroupBoxPwdVerify.Visible = True
        GroupBoxotpverification.Visible = False
        ' Puts focus on the password box because the licence number is already filled in.
        txtlicno_pv.Text = RegistrationNo
        txtpwd_pv.Focus()


    End Sub

    ''' <summary>
    ''' Shows the remove-protection view, resets its OTP and status labels, and focuses its Request
    ''' OTP button.
    ''' </summary>
    Private Sub RemovePasswordProtectionToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RemovePasswordProtectionToolStripMenuItem.Click, RemovePasswordProtectionToolStripMenuItem3.Click
        Panel3.Visible = False
        GBRenewal.Visible = False
        GBoxChangePwd.Visible = False
        GroupBoxPwdVerify.Visible = False
        GbapplyPwdProtection.Visible = False
        GbremovePwdProtection.Visible = False
        GroupBoxotpverification.Visible = False
        Panellic.Size = New Size(957, 465)
        Panellic.Location = New Point(0, 47)


        ' Uses the same size and position as the other views inside Panellic.
        GbremovePwdProtection.Size = New Size(757, 374)
        GbremovePwdProtection.Location = New Point(103, 33)
        Panellic.Visible = True
        btnRefresh.Visible = False
        lbemailsentotp_rpwdp.Visible = False
        lbmnosentotp_rpwdp.Visible = False
        lbstatus_rpwdp.Visible = False

        GbremovePwdProtection.Visible = True
        txtlicno_rpwdp.Text = RegistrationNo
        btnRequestOTP_rpwdp.Focus()
    End Sub

    ''' <summary>
    ''' Shows the apply-protection view in the same way and hides its status and OTP labels from an
    ''' earlier visit.
    ''' </summary>
    Private Sub ApplyPasswordProtectionToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ApplyPasswordProtectionToolStripMenuItem.Click, ApplyPasswordProtectionToolStripMenuItem3.Click
        Panel3.Visible = False
        GBRenewal.Visible = False
        GBoxChangePwd.Visible = False
        GroupBoxPwdVerify.Visible = False
        GbapplyPwdProtection.Visible = False
        GbremovePwdProtection.Visible = False
        GroupBoxotpverification.Visible = False
        Panellic.Size = New Size(957, 465)
        Panellic.Location = New Point(0, 47)

        GbapplyPwdProtection.Size = New Size(757, 374)
        GbapplyPwdProtection.Location = New Point(103, 33)
        Panellic.Visible = True
        btnRefresh.Visible = False
        lbemailsentotp_apwdp.Visible = False
        lbmnosentotp_apwdp.Visible = False
        lbstatus_apwdp.Visible = False

        GbapplyPwdProtection.Visible = True
        txtlicno_apwdp.Text = RegistrationNo
        btnRequestOTP_apwdp.Focus()

    End Sub
    ''' <summary>
    ''' Toggles the information panel pnlmore and switches the arrow image and tooltip to match.
    ''' </summary>
    Private Sub lbmore_Click(sender As Object, e As EventArgs) Handles lbmore.Click
        On Error Resume Next
        If pnlmore.Visible = False Then
            ' The expired-status label is hidden while pnlmore is open, and its Tag records that
            ' it was visible so it can be restored.
            If LbexoiredStatus.Visible = True Then
                LbexoiredStatus.Visible = False
                LbexoiredStatus.Tag = "1"
            End If
            pnlmore.Size = New Size(490, 242)
            pnlmore.Location = New Point(1, 53)
            pnlmore.BringToFront()
            pnlmore.Visible = True
            lbmore.BackgroundImage = My.Resources.lessArrow
            ToolTip1.SetToolTip(lbmore, "Click to hide PMS Cloud Drive information.")
            Return
        End If
        ' The Tag stays "1" after restoring, so the label reappears on every later close.
        If LbexoiredStatus.Tag = "1" Then LbexoiredStatus.Visible = True
        pnlmore.Visible = False
        lbmore.BackgroundImage = My.Resources.moreArrow
        ToolTip1.SetToolTip(lbmore, "Click to read more about PMS Cloud Drive.")
    End Sub

    ''' <summary>
    ''' Checks the new password, then the OTP with a three-try limit, then sends the change to the
    ''' web service.
    ''' </summary>
    Private Sub btnaccept_cpwd_Click(sender As Object, e As EventArgs) Handles btnaccept_cpwd.Click
        Try
            LbStatus_cpwd.Visible = False
            ' Needs at least 4 characters and a matching re-entry. Exit Sub inside the Try leaves
            ' the whole handler, not just the block.
            If txtpwdnew_cpwd.Text.Length < 4 Then
                MsgBox("Password length should be minimum 4 character.", MsgBoxStyle.Information, "PMS Cloud")
                Exit Sub
            End If
            If txtpwdnew_cpwd.Text.CompareTo(txtrepwd_cpwd.Text) <> 0 Then
                MsgBox("Re- enter password is incorrect.", MsgBoxStyle.Information, "PMS Cloud")
                Exit Sub
            End If
        Catch ex As Exception
        End Try
        ' An empty typed OTP is rejected first. An empty txtotp means no OTP was requested, or it
        ' was cleared by success or too many tries.
        Try
            If txtotp_cpwd.Text.Trim = "" Then
                MsgBox("Enter OTP First.", MsgBoxStyle.Information, "PMS Cloud")
                txtotp_cpwd.Focus()
                Exit Sub
            End If
            If txtotp.Text = "" Then
                MsgBox("Request for OTP First." & Chr(13) & "Either OTP Invalid or Expired", MsgBoxStyle.Information, "PMS Cloud")
                Exit Sub
            End If
            ' Counts attempts in the box's Tag. With Tag reset to 0 on request, tries 1 to 3 are
            ' compared. On the fourth, Tag becomes 4 and txtotp is cleared, so the compare fails,
            ' and later clicks hit the "Request for OTP First" check.
            txtotp_cpwd.Tag = Val(txtotp_cpwd.Tag) + 1
            If Val(txtotp_cpwd.Tag) > 3 Then txtotp.Text = ""
            If txtotp_cpwd.Text = txtotp.Text Then
                If txtlicno_cpwd.Text.Trim <> "" Then
                    Try
                        Dim objweb As New com.dynodesoft.pmsWebService
                        ' The new password is sent trimmed, while the length check above used the
                        ' untrimmed text.
                        Dim _result = objweb.JK_WSChangepmsdrivePwd(txtlicno_cpwd.Text.Trim, txtpwdnew_cpwd.Text.Trim)
                        If _result = "OK" Then
                            LbStatus_cpwd.ForeColor = Color.FromArgb(0, 102, 0)
                            LbStatus_cpwd.Text = "     Password changed successfully."
                            LbStatus_cpwd.Visible = True
                            txtpwdnew_cpwd.Text = ""
                            txtrepwd_cpwd.Text = ""
                            ' Clearing txtotp on success means the same code cannot change the
                            ' password again.
                            txtotp.Text = ""
                            txtotp_cpwd.Text = ""
                        Else
                            LbStatus_cpwd.ForeColor = Color.FromArgb(204, 51, 0)
                            LbStatus_cpwd.Text = "     Password not changed."
                            LbStatus_cpwd.Visible = True
                        End If
                        ' The status is reloaded whether or not the change succeeded, and any
                        ' error from it is ignored.
                        Try
                            StatusLoadjk()
                        Catch ex As Exception

                        End Try

                    Catch ex As Exception
                        MsgBox(ex.Message.ToString, MsgBoxStyle.Exclamation)
                    End Try
                End If
            Else
                MsgBox("Either OTP Invalid or Expired.", MsgBoxStyle.Information, "PMS Cloud")
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' These Enter handlers hide the last result as soon as the user edits any field, so an old
    ''' success or failure message does not stay on screen.
    ''' </summary>
    Private Sub txtlicno_cpwd_Enter(sender As Object, e As EventArgs) Handles txtlicno_cpwd.Enter
        On Error Resume Next
        LbStatus_cpwd.Visible = False
    End Sub

    Private Sub txtpwdnew_cpwd_Enter(sender As Object, e As EventArgs) Handles txtpwdnew_cpwd.Enter
        On Error Resume Next
        LbStatus_cpwd.Visible = False
    End Sub

    Private Sub txtrepwd_cpwd_Enter(sender As Object, e As EventArgs) Handles txtrepwd_cpwd.Enter
        On Error Resume Next
        LbStatus_cpwd.Visible = False
    End Sub

    Private Sub txtotp_cpwd_Enter(sender As Object, e As EventArgs) Handles txtotp_cpwd.Enter
        On Error Resume Next
        LbStatus_cpwd.Visible = False
    End Sub

    ''' <summary>
    ''' Same sequence as btnRequestOTP_cpwd_Click, but it uses the apply-protection controls and
    ''' writes the OTP to the shared txtotp box.
    ''' </summary>
    Private Sub btnRequestOTP_apwdp_Click(sender As Object, e As EventArgs) Handles btnRequestOTP_apwdp.Click
        Try
            lbstatus_apwdp.Visible = False
            If tspInterNet.Text = "Internet Connected" Then
            Else
                MsgBox("Check Internet!", MsgBoxStyle.Information, "PMS Cloud System")
                Exit Sub
            End If
            lbmnosentotp_apwdp.Text = ""
            lbemailsentotp_apwdp.Text = ""
            txtvalidmobileno.Text = ""
            txtvalidemail.Text = ""
            Panellic.Visible = True
            btnRefresh.Visible = False
            GbapplyPwdProtection.Visible = True
            GBoxChangePwd.Visible = False
            GBRenewal.Visible = False
            GbremovePwdProtection.Visible = False
            GbActivateCdrive.Visible = False
            GbLicenseExpired.Visible = False
            GroupBoxPwdVerify.Visible = False
            GroupBoxotpverification.Visible = False
            lbmnosentotp_apwdp.Visible = False
            lbemailsentotp_apwdp.Visible = False
            ' Resets this flow's attempt counter on its own OTP box.
            txtotp_apwdp.Tag = 0
            If txtlicno_apwdp.Text.Trim = "" Then
                MsgBox("LIC No Required!", MsgBoxStyle.Information, "PMS Cloud")
                txtlicno_apwdp.Focus()
                Exit Sub
            End If
            Dim obj As New com.dynodesoft.pmsWebService
            Dim objoldwebservice As New com.services.Service
            Dim validate As String = String.Empty
            Dim tempvalidmno As String = String.Empty
            Dim tempvalidemail As String = String.Empty
            If txtlicno_apwdp.Text.Trim <> "" Then
                ' Identical service check and message to the change-password request.
                validate = obj.asWSCheckServices(7, txtlicno_apwdp.Text.Trim, Format(Today, "dd/MM/yyyy"), True)
                If validate = "OK" Then
                Else
                    MsgBox("Access problem found!" & Chr(13) & "PMS Cloud Drive either not activated or needs to renewal for this license no." & Chr(13) & "For this contact to PMS Central Support.", MsgBoxStyle.Information, "PMS Cloud")
                    Exit Sub
                End If
            End If
            If txtlicno_apwdp.Text.Trim <> "" Then
                ' Fills txtvalidmobileno and txtvalidemail, the same hidden fields used by the
                ' change-password flow.
                validate = objoldwebservice.VerifyLICno(txtlicno_apwdp.Text.Trim, tempvalidmno, tempvalidemail)
                txtvalidmobileno.Text = tempvalidmno.Trim
                txtvalidemail.Text = tempvalidemail.Trim
            End If
            If validate.Trim.ToUpper = "FAILED" Then
                MsgBox("Your LIC No is invalid!" & Chr(13) & "Enter your correct LIC No.", MsgBoxStyle.Information, "PMS Cloud Drive")
                txtlicno_apwdp.Focus()
                Exit Sub
            End If

            If tempvalidmno.Trim = "" And tempvalidemail.Trim = "" Then
                MsgBox("Ask PMS To Update Mobile No OR Email Id ", MsgBoxStyle.Information, "PMS Cloud Drive")
                txtlicno_apwdp.Focus()
                Exit Sub
            End If

            ' Clearing and refilling the shared txtotp replaces any OTP issued in the
            ' change-password view.
            txtotp.Text = ""
            If validate.Trim.ToUpper = "OK" Then
                txtotp.Text = generateOTP()
                If tempvalidmno.Trim <> "" Then
                    ' Same masking as the change-password request: "9876543210" shows as 7 stars
                    ' plus "210".
                    lbmnosentotp_apwdp.Text = "An OTP has sent to  " & StrDup(tempvalidmno.Length - 3, "*") & tempvalidmno.Substring(tempvalidmno.Length - 3)
                    lbmnosentotp_apwdp.Visible = True
                End If
                If tempvalidemail.Trim <> "" Then
                    lbemailsentotp_apwdp.Text = "An OTP has sent to  " & StrDup(Split(tempvalidemail.Trim, "@")(0).Length - 1, "*") & tempvalidemail.Substring(Split(tempvalidemail.Trim, "@")(0).Length - 1)
                    lbemailsentotp_apwdp.Visible = True
                End If
                If tempvalidmno.Trim <> "" And tempvalidemail.Trim <> "" Then
                    MsgBox("PMS has sent a SMS with a four digit OTP to verify in your mobile and email.", MsgBoxStyle.Information, "PMS Cloud System")
                ElseIf tempvalidmno.Trim <> "" Then
                    MsgBox("PMS has sent a SMS with a four digit OTP to verify in your mobile.", MsgBoxStyle.Information, "Brilelio")
                ElseIf tempvalidemail.Trim <> "" Then
                    MsgBox("PMS has sent a SMS with a four digit OTP to verify in your email. ", MsgBoxStyle.Information, "Brilelio")
                End If
                ' Re-sizes and shows the apply-protection box after the OTP is issued.
                obj.Dispose()
                Panellic.Visible = True
                btnRefresh.Visible = False

                Panellic.Size = New Size(957, 465)
                Panellic.Location = New Point(0, 47)
                GbapplyPwdProtection.Size = New Size(757, 374)
                GbapplyPwdProtection.Location = New Point(103, 33)
                GbapplyPwdProtection.Visible = True

                ' Focus goes to the OTP entry box, whereas the change-password flow focuses the
                ' new-password box.
                txtotp_apwdp.Focus()
            End If

        Catch ex As Exception
            MsgBox(ex.Message.ToString, MsgBoxStyle.Information, "PMS Cloud System")
        End Try

    End Sub


End Class
