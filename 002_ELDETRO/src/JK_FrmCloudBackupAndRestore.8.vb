' Handles the cloud-drive trial and purchase screen of a borderless form. The free-trial button
' checks the entered license number, mobile number and password, verifies the license with a web
' service, and sends an update that grants the trial. After a grant it turns into a launch button.
' The pay-now button checks the license and opens the purchase page in the browser. Both paths add
' numbered steps to the shared emailmsg log, which btnPayNow_Click restarts, and mail it at each
' outcome; SendMailjk builds the customer notice from the fields of Mytable1000, and the Panel1
' mouse handlers drag the window through the shared bit and p2 state.
Partial Public Class JK_FrmCloudBackupAndRestore
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs in two modes keyed on btnFreeTrial.Tag: a launch mode once a trial has been granted in
    ''' this session, otherwise the full activation flow below. Each block ends with Exit Sub at its
    ''' first failed check, and an error inside one block is caught so the next block still runs.
    ''' </summary>
    Private Sub btnFreeTrial_Click(sender As Object, e As EventArgs) Handles btnFreeTrial.Click
        Try
            lbstatus_ft.Visible = False
            ' Only the exact status text "Internet Connected" lets the click go on; any other text
            ' in the status strip stops here.
            If tspInterNet.Text = "Internet Connected" Then

            Else
                MsgBox("Check Internet!", MsgBoxStyle.Information, "PMS Cloud")
                Exit Sub
            End If
            ' Tag becomes 1 only after a successful grant further down, so this is the second
            ' click. It logs entry to the drive, hides both group boxes, reruns the form's Load
            ' handler to refresh the screen, and restores the button's trial caption and colours
            ' so a later click starts a fresh activation.
            If btnFreeTrial.Tag = 1 Then            'start pms cloud drive 

                Try
                    Dim objpmsgst As New com.telsavia.pmsWebService
                    emailmsg.AppendLine("3. Enter into PMS Cloud drive. " + DateTime.Now.ToString())
                    emailmsg.AppendLine("*End*")
                    ' RegistrationNo is put in angle brackets in the subject so each mail can be
                    ' matched to its license; a send failure is ignored and does not block
                    ' entering the drive.
                    objpmsgst.SendMail("support@cloudtrial.example", "PMS Cloud Drive Trial Information (Enter into Cloud drive <" + RegistrationNo + "> )", emailmsg.ToString)
                Catch ex As Exception
                End Try
                GBfreeTrialFor.Visible = False
                GbActivateCdrive.Visible = False
                JK_FrmCloudBackupAndRestore_Load(sender, e)
                btnFreeTrial.Tag = 0
                btnFreeTrial.BackColor = Color.FromArgb(CType(CType(204, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(0, Byte), Integer))
                btnFreeTrial.FlatAppearance.BorderColor = Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(42, Byte), Integer), CType(CType(5, Byte), Integer))
                btnFreeTrial.Text = "Start &free trial for 15 days"

                Exit Sub
            End If
        Catch ex As Exception

        End Try


        Try
            ' Checks run in order: license number, then mobile, then password length, then
            ' password match; the first failure focuses the box at fault.
            If txtlicno_ft.Text.Trim() = "" Then
                MsgBox("LIC No Required!", MsgBoxStyle.Information, "PMS Cloud")
                txtlicno_ft.Focus()
                Exit Sub
            End If
            ' Length is taken on the untrimmed text and the characters are not checked to be
            ' digits, so any ten characters pass; an empty or all-space box fails on the first
            ' test.
            If txtmobile__ft.Text.Trim() = "" Or txtmobile__ft.Text.Length <> 10 Then
                MsgBox("Enter Mobile no in 10 digit!", MsgBoxStyle.Information, "PMS Cloud")
                txtmobile__ft.Focus()
                Exit Sub
            End If

            If Me.txtEpwd_ft.Text.Length < 4 Then
                MsgBox("Password length should be minimum 4 character!", MsgBoxStyle.Information, "PMS Cloud")
                Me.txtEpwd_ft.Focus()
                Exit Sub
            End If
            ' Any nonzero CompareTo result means the two entries differ, and the password is
            ' rejected.
            If Me.txtEpwd_ft.Text.CompareTo(Me.txtrepwd_ft.Text) <> 0 Then
                MsgBox("Re- enter password is incorrect!", MsgBoxStyle.Information, "PMS Cloud")
                Me.txtrepwd_ft.Focus()
                Exit Sub
            End If

        Catch ex As Exception

        End Try


        Try
            txtvalidmobileno.Text = ""
            txtvalidemail.Text = ""

            ' The license panel and trial group are shown before the service call, so the
            ' verification boxes filled next are visible whatever the outcome.
            Panellic.Visible = True
            btnRefresh.Visible = False
            GBfreeTrialFor.Visible = True
            GbActivateCdrive.Visible = False

            Dim objpmsgst As New com.telsavia.pmsWebService
            Dim objservice As New com.services.Service
            Dim ret As String = String.Empty
            Dim mobile As String = String.Empty
            Dim emailid As String = String.Empty

            If txtlicno_ft.Text.Trim() <> "" Then
                ' VerifyLICno returns a status word; the registered mobile and email it reports
                ' are copied, trimmed, into the verification boxes.
                ret = objservice.VerifyLICno(txtlicno_ft.Text.Trim(), mobile, emailid)

                txtvalidmobileno.Text = mobile.Trim()
                txtvalidemail.Text = emailid.Trim()
            End If
            ' The comparison is trimmed and case-insensitive, so "Failed" also counts. A reply
            ' other than FAILED or OK leaves the verification boxes showing with no message.
            If ret.Trim().ToUpper() = "FAILED" Then
                Try
                    emailmsg.AppendLine("2. The LIC No is invalid. " + DateTime.Now.ToString())
                    emailmsg.AppendLine("3. Trial activation filed. " + DateTime.Now.ToString())
                    objpmsgst.SendMail("support@cloudtrial.example", "PMS Cloud Drive Trial Information (Filed <" + RegistrationNo + "> )", emailmsg.ToString)
                Catch ex As Exception
                End Try
                MsgBox("Your LIC No is invalid!" + Chr(13) + "Enter your correct LIC No.", 64, "PMS Cloud")
                txtlicno_ft.Focus()
                Exit Sub
            End If

            ' ret is cleared so the verification status cannot be read as the update's reply.
            If ret.Trim().ToUpper() = "OK" Then
                ret = ""
                Dim strst As String = String.Empty

                ' A typed email is written too; otherwise the emailid column is left out.
                ' isnull(nullif(col,''),new) keeps an existing non-empty value and only fills a
                ' NULL or empty one: stored '' and typed X gives X, while stored Y keeps Y. The
                ' password is always overwritten. Single quotes are doubled so each value stays
                ' inside its SQL literal, and the validity date is the database server's GETDATE()
                ' plus 15 days.
                If txtmail_ft.Text.Trim() <> "" Then
                    strst = "update downlm set mobileno=isnull(nullif(mobileno,''),'" + Me.txtmobile__ft.Text.Trim().Replace("'", "''") + "')," _
                         + "password='" + Me.txtEpwd_ft.Text.Trim().Replace("'", "''") + "', emailid=isnull(nullif(emailid,''),'" + Me.txtmail_ft.Text.Trim().Replace("'", "''") + "'), pmsdriveReqPwd=1, allowpmsdrive=1, pmsdrivespac='1024', pmsdrivevalidupto=(SELECT (GETDATE()+15) AS DATE1) where licno='" + Me.txtlicno_ft.Text.Replace("'", "''") + "'"

                Else
                    strst = "update downlm set mobileno=isnull(nullif(mobileno,''),'" + Me.txtmobile__ft.Text.Trim().Replace("'", "''") + "')," _
                         + "password='" + Me.txtEpwd_ft.Text.Trim().Replace("'", "''") + "',  pmsdriveReqPwd=1, allowpmsdrive=1, pmsdrivespac='1024', pmsdrivevalidupto=(SELECT (GETDATE()+15) AS DATE1) where licno='" + Me.txtlicno_ft.Text.Replace("'", "''") + "'"

                End If

                ' The statement goes as text to pmsUpdateDownlm with an empty first argument; only
                ' a trimmed, case-insensitive OK counts as success.
                ret = objpmsgst.pmsUpdateDownlm("", strst)
                If ret.Trim().ToUpper() = "OK" Then
                    Try
                        emailmsg.AppendLine("2. Trial for 15 days activated successfully. " + DateTime.Now.ToString())
                        objpmsgst.SendMail("support@cloudtrial.example", "PMS Cloud Drive Trial Information (Successful <" + RegistrationNo + "> )", emailmsg.ToString)
                    Catch ex As Exception
                    End Try
                    Try
                        If mobile.Trim() <> "" Then
                            If mobile.Trim() = txtmobile__ft.Text.Trim() Then

                            Else
                                If mobile.Trim() <> "" Then
                                End If
                            End If
                        End If
                    Catch ex As Exception

                    End Try
                    ' Tag 1 makes the next click take the launch branch at the top. The button and
                    ' status label share one colour here, and the input boxes and MenuStrip7 are
                    ' disabled so the granted details stay as sent.
                    btnFreeTrial.Tag = 1
                    btnFreeTrial.Text = "&Start PMS Cloud drive"
                    btnFreeTrial.BackColor = Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(102, Byte), Integer), CType(CType(0, Byte), Integer))
                    btnFreeTrial.FlatAppearance.BorderColor = Color.FromArgb(CType(CType(2, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(2, Byte), Integer))
                    lbstatus_ft.ForeColor = Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(102, Byte), Integer), CType(CType(0, Byte), Integer))
                    lbstatus_ft.Text = "     Trial for 15 days activated successfully."
                    lbstatus_ft.Visible = True

                    txtlicno_ft.Enabled = False
                    txtmobile__ft.Enabled = False
                    txtmail_ft.Enabled = False
                    txtEpwd_ft.Enabled = False
                    txtrepwd_ft.Enabled = False
                    MenuStrip7.Enabled = False

                    Try
                        ' Txtpno1.Text is passed as the product ID shown in the customer mail; a
                        ' mail failure does not undo the grant.
                        SendMailjk("Dear sir PMS Cloud Drive Trial activation successful.", "free trial of PMS Cloud Drive activation Information", "PMS Cloud Drive", Txtpno1.Text)
                    Catch ex As Exception

                    End Try
                Else
                    Try
                        emailmsg.AppendLine("2. Trial activation filed. " + DateTime.Now.ToString())
                        objpmsgst.SendMail("support@cloudtrial.example", "PMS Cloud Drive Trial Information (Filed <" + RegistrationNo + "> )", emailmsg.ToString)
                    Catch ex As Exception
                    End Try
                    Try
                        SendMailjk("Dear sir PMS Cloud Drive Trial activation filed.", "free trial of PMS Cloud Drive failed Information", "PMS Cloud Drive", Txtpno1.Text)
                    Catch ex As Exception

                    End Try
                    ' This is the same colour as the trial button's default state; the inputs stay
                    ' enabled so the user can correct them and retry.
                    lbstatus_ft.ForeColor = Color.FromArgb(CType(CType(204, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(0, Byte), Integer))
                    lbstatus_ft.Text = "     Trial activation filed."
                    lbstatus_ft.Visible = True
                End If
            End If

        Catch ex As Exception

        End Try

    End Sub


    ''' <summary>
    ''' Builds a plain-text notice: rBody, then a fixed order line with the current time as
    ''' dd-MM-yyyy hh:mm tt (12-hour with AM/PM). A payment section names ProductName and ProductID,
    ''' a customer section follows, and the text goes with rsubject to JK_SendCustomMail.
    ''' </summary>
    Private Function SendMailjk(ByVal rBody As String, rsubject As String, ProductName As String, ProductID As String)

        Dim sMessage As List(Of String) = New List(Of String)()
        ' Each field of Mytable1000 that is not DBNull, not empty and not named rdlog (any case)
        ' becomes one line "NAME : value" with the name upper-cased; a field city holding X gives
        ' "CITY : X". The license number is added last, and the lines are joined with newlines.
        For index As Integer = 0 To Mytable1000.Fields.Count - 1
            If Not IsDBNull(Mytable1000.Fields(index).Value) AndAlso (Mytable1000.Fields(index).Value.ToString() <> String.Empty And Mytable1000.Fields(index).Name.ToLower <> "rdlog") Then
                sMessage.Add(Mytable1000.Fields(index).Name.ToUpper() + " : " & Mytable1000.Fields(index).Value)
            End If
        Next
        sMessage.Add("LIC NO : " + RegistrationNo.ToString())
        Dim result As String() = sMessage.ToArray()
        Dim msgtot As String = String.Join(vbNewLine, result)
        Dim mBody As String = String.Empty


        mBody = rBody + vbNewLine + vbNewLine

        mBody += vbNewLine + "Order ID: 0000000   , " + Format(Date.Now, "dd-MM-yyyy hh:mm tt") + vbNewLine
        mBody += vbNewLine + "----Payment Detail----" + vbNewLine
        mBody += vbNewLine + "Payment:      Trial Version"
        mBody += vbNewLine + "Product:      " + ProductName.ToString()
        mBody += vbNewLine + "Product ID:   " + ProductID.ToString()
        mBody += vbNewLine + "----Customer Detail----" + vbNewLine
        mBody += vbNewLine + msgtot
        Dim objpmsgst As New com.telsavia.pmsWebService
        objpmsgst.JK_SendCustomMail(rsubject, mBody, True, False, True, False, True)


    End Function

    ''' <summary>
    ''' Each Enter handler hides the status label, so an earlier success or failure message
    ''' disappears once the user returns to a field.
    ''' </summary>
    Private Sub txtlicno_ft_Enter(sender As Object, e As EventArgs) Handles txtlicno_ft.Enter
        On Error Resume Next
        lbstatus_ft.Visible = False
    End Sub

    Private Sub txtmobile__ft_Enter(sender As Object, e As EventArgs) Handles txtmobile__ft.Enter
        On Error Resume Next
        lbstatus_ft.Visible = False
    End Sub

    Private Sub txtmail_ft_Enter(sender As Object, e As EventArgs) Handles txtmail_ft.Enter
        On Error Resume Next
        lbstatus_ft.Visible = False
    End Sub

    Private Sub txtEpwd_ft_Enter(sender As Object, e As EventArgs) Handles txtEpwd_ft.Enter
        On Error Resume Next
        lbstatus_ft.Visible = False
    End Sub

    Private Sub txtrepwd_ft_Enter(sender As Object, e As EventArgs) Handles txtrepwd_ft.Enter
        On Error Resume Next
        lbstatus_ft.Visible = False
    End Sub

    ''' <summary>
    ''' An empty RegistrationNo is reported and stops here. Otherwise the log is restarted and the
    ''' license checked before the purchase page opens.
    ''' </summary>
    Private Sub btnPayNow_Click(sender As Object, e As EventArgs) Handles btnPayNow.Click
        If tspInterNet.Text = "Internet Connected" Then

        Else
            MsgBox("Check Internet!", MsgBoxStyle.Information, "PMS Cloud")
            Exit Sub
        End If

        If RegistrationNo = "" Then
            MsgBox("Registration No. Not Found !", MsgBoxStyle.Information, "PMS Cloud")
        Else
            Dim validity As String = String.Empty
            Dim gstrights As String = String.Empty
            '-----------save log entry - start
            Dim objpmsgst As New com.telsavia.pmsWebService
            Try

                ' Uses the same field filter and line format as SendMailjk. The log StringBuilder
                ' is replaced here, so this header starts a new log that later free-trial steps
                ' add to.
                Dim sMessage As List(Of String) = New List(Of String)()
                For index As Integer = 0 To Mytable1000.Fields.Count - 1
                    If Not IsDBNull(Mytable1000.Fields(index).Value) AndAlso (Mytable1000.Fields(index).Value.ToString() <> String.Empty And Mytable1000.Fields(index).Name.ToLower <> "rdlog") Then
                        sMessage.Add(Mytable1000.Fields(index).Name.ToUpper() + " : " & Mytable1000.Fields(index).Value)
                    End If
                Next
                sMessage.Add("LIC NO : " + RegistrationNo.ToString())
                Dim result As String() = sMessage.ToArray()
                Dim msgtot As String = "PMS CLOUD DRIVE ACTIVATION " + String.Format("Start Pay Now  {0}", String.Join(vbNewLine, result))
                emailmsg = New System.Text.StringBuilder
                emailmsg.AppendLine(msgtot)
                emailmsg.AppendLine()
                emailmsg.AppendLine()

            Catch ex As Exception
            End Try

            ' Only the exact, case-sensitive reply FAILED blocks the purchase; any other reply,
            ' including an empty one, lets it go on. Today's date is sent as dd/MM/yyyy.
            validity = objpmsgst.asWSCheckServices(10, RegistrationNo, Format(Today, "dd/MM/yyyy"), True)
            If validity = "FAILED" Then
                Try
                    emailmsg.AppendLine("1. PAY NOW FAILED " + DateTime.Now.ToString())
                    emailmsg.AppendLine("2. THE LICENSE (" + RegistrationNo.ToString() + ") IS EITHER EXPIRED OR NOT VALID. " + DateTime.Now.ToString())
                    emailmsg.AppendLine("*End*")

                    objpmsgst.SendMail("support@cloudtrial.example", "PMS CLOUD DRIVE ACTIVATION (Pay Now Failed <" + RegistrationNo + "> )", emailmsg.ToString)
                Catch ex As Exception
                End Try
                MsgBox("Your license " + RegistrationNo.ToString() + " is either expired or not valid!" + Chr(13) + "For details, you may contact to PMS central support.", MsgBoxStyle.Information, "PMS Cloud")


            Else
                Try
                    emailmsg.AppendLine("1. PAY NOW START " + DateTime.Now.ToString())
                    objpmsgst.SendMail("support@cloudtrial.example", "PMS CLOUD DRIVE ACTIVATION (Pay Now Start <" + RegistrationNo + "> )", emailmsg.ToString)
                Catch ex As Exception
                End Try

                ' The source parameter joins the license, the coupon and Txtpno1 with PZ between
                ' them: license L1, coupon C2 and value P3 give L1PZC2PZP3, and an empty coupon
                ' gives L1PZPZP3.
                Dim valueS As String = RegistrationNo + "PZ" + TxtCupCode.Text + "PZ" + Txtpno1.Text
                NavigateWebUrljk("http://cloudtrial.example/fl/CloudBuyerInfo.aspx?source=" + valueS, "")

                objpmsgst = Nothing
            End If
        End If

    End Sub

    ''' <summary>
    ''' With a browser name, the URL is passed as that program's argument, and if that launch throws
    ''' the URL is opened by itself. With no browser name, the URL alone goes to Process.Start.
    ''' Callers here pass an empty browser.
    ''' </summary>
    Private Sub NavigateWebUrljk(url As String, Optional browser As String = "")
        If browser <> "" Then
            Try
                System.Diagnostics.Process.Start(browser, url)
            Catch ex As Exception
                System.Diagnostics.Process.Start(url)
            End Try
        Else
            System.Diagnostics.Process.Start(url) 'might open using default browser
        End If
    End Sub

    Private Sub btnclose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnclose.Click
        On Error Resume Next
        Me.Close()
    End Sub

    Private Sub btnmin_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnmin.Click
        On Error Resume Next
        Me.WindowState = FormWindowState.Minimized
    End Sub

    ''' <summary>
    ''' Starts the drag: bit marks the button as held, and p2 records the cursor's offset inside
    ''' Panel1 at the moment of the press.
    ''' </summary>
    Private Sub Panel1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Panel1.MouseDown
        On Error Resume Next
        Panel1.Cursor = Cursors.Hand
        bit = 1
        p1 = Me.Location
        p2 = e.Location
    End Sub

    Private Sub Panel1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Panel1.MouseMove
        On Error Resume Next
        ' Moves the form by how far the cursor has travelled from the press point: pressed at
        ' (10,10) and now at (15,12) gives a shift of (5,2). The panel moves with the form, so the
        ' cursor returns to about (10,10) in panel coordinates, and each move adds only the new
        ' travel.
        If bit = 1 Then
            Me.Location += CType(e.Location - CType(p2, Size), Size)
        End If
    End Sub

    Private Sub Panel1_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Panel1.MouseUp
        On Error Resume Next
        ' Clearing bit ends the drag, so moves made without a held button no longer shift the
        ' form.
        bit = 0
        Panel1.Cursor = Cursors.Default
    End Sub
End Class
