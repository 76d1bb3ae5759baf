' Loads saved e-mail settings into two settings forms. Each routine opens its own ADODB connection
' from G_Con's connection string and reads the mailtextsetting row for the transaction named in
' the form's invoicetypeComboBox. It then reads the MailSMS row of account, server and
' default-text values, copying each column into a form control. Where no row is found, the
' matching controls are blanked or reset. The invoice type must already be chosen on the form,
' since the first query reads it; errors are logged to one shared file and either retried or
' skipped.
Imports System.ComponentModel
Imports System.Net.Mail
Imports ADODB.CursorEnum
Imports ADODB.CursorOptionEnum
Imports ADODB.ObjectStateEnum
Imports ADODB.LockTypeEnum
Imports ADODB.ConnectionClass
Imports ADODB.CursorLocationEnum
Partial Module PMSModMailSMS
    ''' <summary>
    ''' Only the first row of each query is read, so if several mailtextsetting rows share a
    ''' transaction name, the others are ignored.
    ''' </summary>
    Public Sub synemex_getmailsetting()
        ' Any runtime error, including a failed open, jumps to err_gstpmssetting below, which
        ' either retries or skips the failing statement.
        On Error GoTo err_gstpmssetting
        Dim strsql As String = String.Empty
        Dim con As New ADODB.Connection
        ' A separate connection object is opened from G_Con's connection string, so closing con at
        ' the end leaves G_Con untouched.
        con.ConnectionString = G_Con.ConnectionString
        con.Open()
        Dim rs As New ADODB.Recordset
        With PmsFrmMailSms
            ' Single quotes in the chosen transaction are doubled so the name stays inside the SQL
            ' literal; for example Cash's Sale becomes Cash''s Sale.
            strsql = "select * from mailtextsetting where [transaction]='" & Replace(Trim(.invoicetypeComboBox.Text), "'", "''") & "'"
            ' Cursor type 3 is a static cursor, which gives a real RecordCount for the test below;
            ' a forward-only cursor can report -1.
            rs.Open(strsql, con, 3)
            If (rs.RecordCount > 0) Then
                .invoicetypeComboBox.Text = IIf(IsDBNull(rs.Fields("transaction").Value), "", rs.Fields("transaction").Value)
                ' A NULL send option selects the first list entry; otherwise the stored text is
                ' put straight into the combo.
                If IsDBNull(rs!mailsendoption.Value) Then
                    .mailoptionComboBox.SelectedIndex = 0
                Else
                    .mailoptionComboBox.Text = rs!mailsendoption.Value
                End If
                .recordNameCombo.Text = IIf(IsDBNull(rs.Fields("printrecordname").Value), "", rs.Fields("printrecordname").Value)
                .subjectRichTextBox.Text = IIf(IsDBNull(rs.Fields("subject").Value), "", rs.Fields("subject").Value)
                .matterRichTextBox.Text = IIf(IsDBNull(rs.Fields("mailtext").Value), "", rs.Fields("mailtext").Value)
                .footerRichTextBox.Text = IIf(IsDBNull(rs.Fields("footer").Value), "", rs.Fields("footer").Value)
                .footerCheck.Checked = IIf(IsDBNull(rs.Fields("sendfooter").Value), "", rs.Fields("sendfooter").Value)
                .attachmentCheck.Checked = IIf(IsDBNull(rs.Fields("attachment").Value), "", rs.Fields("attachment").Value)
                .activeCheck.Checked = IIf(IsDBNull(rs.Fields("active").Value), "", rs.Fields("active").Value)
            Else
                ' With no saved row, only the transaction-specific controls are reset, and
                ' invoicetypeComboBox keeps the user's choice.
                .recordNameCombo.SelectedIndex = -1
                .mailoptionComboBox.SelectedIndex = 0
                .subjectRichTextBox.Text = ""
                .matterRichTextBox.Text = ""
                .footerRichTextBox.Text = ""
                .footerCheck.Checked = False
                .attachmentCheck.Checked = False
                .activeCheck.Checked = False
            End If
            ' The recordset is closed so the same object can be reopened on MailSMS.
            If Not rs Is Nothing Then
                rs.Close()
            End If
            strsql = ""
            ' MailSMS is read with no filter, and only its first row is used, as one account
            ' record for all transactions.
            strsql = "select * from MailSMS"
            rs.Open(strsql, con, 3)
            If (rs.RecordCount > 0) Then
                .Text28.Text = IIf(IsDBNull(rs.Fields("Email_Id").Value), "", rs.Fields("Email_Id").Value)
                ' IIf evaluates both of its arguments, so pmsDecrypt is called on the Password
                ' value even when it is NULL; only non-NULL results reach Text27.
                .Text27.Text = IIf(IsDBNull(rs.Fields("Password").Value), "", pmsDecrypt(rs.Fields("Password").Value))
                .Text26.Text = IIf(IsDBNull(rs.Fields("SMTP_Server").Value), "", rs.Fields("SMTP_Server").Value)
                .Text25.Text = IIf(IsDBNull(rs.Fields("POP_Server").Value), "", rs.Fields("POP_Server").Value)
                .Text2.Text = IIf(IsDBNull(rs.Fields("SMTPPort").Value), "", rs.Fields("SMTPPort").Value)
                ' AttachType drives the two option buttons: XLS checks Option6, PDF checks
                ' Option5, and any other value leaves both clear.
                If rs.Fields("AttachType").Value = "XLS" Then
                    .Option6.Checked = True
                    .Option5.Checked = False
                ElseIf rs.Fields("AttachType").Value = "PDF" Then
                    .Option6.Checked = False
                    .Option5.Checked = True
                Else
                    .Option6.Checked = False
                    .Option5.Checked = False
                End If
                ' SSL and, below, sendfooter are compared with 1, so only the value 1 checks
                ' Check2 or Check4; 0 or any other number clears them.
                If rs.Fields("SSL").Value = 1 Then
                    .Check2.Checked = True
                Else
                    .Check2.Checked = False
                End If
                .defaultsubjectRichTextBox.Text = IIf(IsDBNull(rs.Fields("defaultsubject").Value), "", rs.Fields("defaultsubject").Value)
                .defaultmailRichTextBox.Text = IIf(IsDBNull(rs.Fields("defaultmailtext").Value), "", rs.Fields("defaultmailtext").Value)
                .defaultfooterRichTextBox.Text = IIf(IsDBNull(rs.Fields("defaultfooter").Value), "", rs.Fields("defaultfooter").Value)
                If rs.Fields("sendfooter").Value = 1 Then
                    .Check4.Checked = True
                Else
                    .Check4.Checked = False
                End If
            Else
                ' With no MailSMS row, every account, server and default-text control is blanked.
                .Text25.Text = ""
                .Text26.Text = ""
                .Text27.Text = ""
                .Text28.Text = ""
                .Text2.Text = ""
                .Check2.Checked = False
                .Option6.Checked = False
                .Option5.Checked = False
                .defaultfooterRichTextBox.Text = ""
                .defaultmailRichTextBox.Text = ""
                .defaultsubjectRichTextBox.Text = ""
                .Check4.Checked = False
            End If
            If Not con Is Nothing Then
                con.Close()
            End If
        End With
        strsql = Nothing
        con = Nothing
        rs = Nothing


        Exit Sub
err_gstpmssetting:
        ' The exception's stack trace is built with file information, and the last 8 characters of
        ' its text are kept as Str_LineNo for the log.
        Dim st As Object = New StackTrace(Err.GetException, True)
        Dim Str_LineNo As String = Microsoft.VisualBasic.Right(st.ToString, 8)
        Dim strFunName As String = String.Empty
        ' Each pass overwrites strFunName, so only the last frame's method name reaches the log.
        For Each s As StackFrame In st.GetFrames
            strFunName = s.GetMethod.Name & vbCrLf
        Next

        ' Contains is case-sensitive, so only these exact spellings count as a lock. For them, the
        ' handler logs the error, waits 2000 ms and uses Resume to rerun the failing statement. No
        ' retry count is kept, so this repeats for as long as the error recurs.
        If Err.Description.Contains("currently locked") Or Err.Description.Contains("Could Not update") Then


            ' Append is False, so each write replaces the file, and it holds only the most recent
            ' error.
            My.Computer.FileSystem.WriteAllText(Application.StartupPath & "\operation\errorlog\MailSmsSettingSaveErr.txt", " " & " LN: -" & Str_LineNo & Err.Number.ToString & " -Run Time Ex:(" & Err.Description & ")" & " Fun:" & strFunName & vbCrLf, False)

            System.Threading.Thread.Sleep(2000)
            Resume
        Else
            My.Computer.FileSystem.WriteAllText(Application.StartupPath & "\operation\errorlog\MailSmsSettingSaveErr.txt", " " & " LN: -" & Str_LineNo & Err.Number.ToString & " -Run Time Ex:(" & Err.Description & ")" & " Fun:" & strFunName & vbCrLf, False)
            ' Resume Next continues with the statement after the one that failed, so the remaining
            ' controls are still filled after an error.
            Resume Next
        End If
    End Sub

    ''' <summary>
    ''' Same loading as synemex_getmailsetting, with these differences: rows with p_type 3 are
    ''' skipped, attachment is a code driving three radio buttons, and InstantMail is also loaded.
    ''' </summary>
    Public Sub JK_getmailsetting()
        On Error GoTo err_gstpmssetting
        Dim strsql As String = String.Empty
        Dim int_attachment As Integer = 0
        Dim con As New ADODB.Connection
        con.ConnectionString = G_Con.ConnectionString
        con.Open()
        Dim rs As New ADODB.Recordset
        With JK_FormEmailSetting
            ' Rows with p_type 3 are left out, so a transaction whose only row has p_type 3 takes
            ' the reset branch as if nothing were saved.
            strsql = "select * from mailtextsetting where [transaction]='" & Replace(Trim(.invoicetypeComboBox.Text), "'", "''") & "' and p_type <> 3"
            rs.Open(strsql, con, 3)
            If (rs.RecordCount > 0) Then
                .invoicetypeComboBox.Text = IIf(IsDBNull(rs.Fields("transaction").Value), "", rs.Fields("transaction").Value)
                If IsDBNull(rs!mailsendoption.Value) Then
                    .mailoptionComboBox.SelectedIndex = 0
                Else
                    .mailoptionComboBox.Text = rs!mailsendoption.Value
                End If
                .recordNameCombo.Text = IIf(IsDBNull(rs.Fields("printrecordname").Value), "", rs.Fields("printrecordname").Value)
                .subjectRichTextBox.Text = IIf(IsDBNull(rs.Fields("subject").Value), "", rs.Fields("subject").Value)
                .matterRichTextBox.Text = IIf(IsDBNull(rs.Fields("mailtext").Value), "", rs.Fields("mailtext").Value)
                .footerRichTextBox.Text = IIf(IsDBNull(rs.Fields("footer").Value), "", rs.Fields("footer").Value)
                .footerCheck.Checked = IIf(IsDBNull(rs.Fields("sendfooter").Value), "", rs.Fields("sendfooter").Value)
                ' A NULL attachment gives "0", which converts to 0. As a worked case, 2 checks
                ' radimspdf, 1 checks radcsv, and 0 or any other number checks radnone.
                int_attachment = IIf(IsDBNull(rs.Fields("attachment").Value), "0", rs.Fields("attachment").Value)
                If int_attachment = 2 Then
                    .radimspdf.Checked = True
                ElseIf int_attachment = 1 Then
                    .radcsv.Checked = True
                Else
                    .radnone.Checked = True
                End If
                .activeCheck.Checked = IIf(IsDBNull(rs.Fields("active").Value), "", rs.Fields("active").Value)
                ' The nested IIf maps NULL or 0 to unchecked and any other value to checked.
                .che_InstantMail.Checked = IIf(IsDBNull(rs.Fields("InstantMail").Value), False, IIf(rs.Fields("InstantMail").Value = 0, False, True))
            Else
                .recordNameCombo.SelectedIndex = -1
                .mailoptionComboBox.SelectedIndex = 0
                .subjectRichTextBox.Text = ""
                .matterRichTextBox.Text = ""
                .footerRichTextBox.Text = ""
                .footerCheck.Checked = False
                ' In the reset branch the attachment choice falls back to radnone rather than
                ' leaving all three radio buttons clear.
                .radnone.Checked = True
                .activeCheck.Checked = False
                .che_InstantMail.Checked = False
            End If
            If Not rs Is Nothing Then
                rs.Close()
            End If

            strsql = ""
            strsql = "select * from MailSMS"
            ' A new Recordset object is created for the MailSMS query instead of reopening the
            ' closed one.
            rs = New ADODB.Recordset
            rs.Open(strsql, con, 3)
            If (rs.RecordCount > 0) Then
                .Text28.Text = IIf(IsDBNull(rs.Fields("Email_Id").Value), "", rs.Fields("Email_Id").Value)
                .Text27.Text = IIf(IsDBNull(rs.Fields("Password").Value), "", pmsDecrypt(rs.Fields("Password").Value))
                .Text26.Text = IIf(IsDBNull(rs.Fields("SMTP_Server").Value), "", rs.Fields("SMTP_Server").Value)
                .Text25.Text = IIf(IsDBNull(rs.Fields("POP_Server").Value), "", rs.Fields("POP_Server").Value)
                .Text2.Text = IIf(IsDBNull(rs.Fields("SMTPPort").Value), "", rs.Fields("SMTPPort").Value)
                If rs.Fields("AttachType").Value = "XLS" Then
                    .Option6.Checked = True
                    .Option5.Checked = False
                ElseIf rs.Fields("AttachType").Value = "PDF" Then
                    .Option6.Checked = False
                    .Option5.Checked = True
                Else
                    .Option6.Checked = False
                    .Option5.Checked = False
                End If
                If rs.Fields("SSL").Value = 1 Then
                    .Check2.Checked = True
                Else
                    .Check2.Checked = False
                End If
                .defaultsubjectRichTextBox.Text = IIf(IsDBNull(rs.Fields("defaultsubject").Value), "", rs.Fields("defaultsubject").Value)
                .defaultmailRichTextBox.Text = IIf(IsDBNull(rs.Fields("defaultmailtext").Value), "", rs.Fields("defaultmailtext").Value)
                .defaultfooterRichTextBox.Text = IIf(IsDBNull(rs.Fields("defaultfooter").Value), "", rs.Fields("defaultfooter").Value)

                If rs.Fields("sendfooter").Value = 1 Then
                    .Check4.Checked = True
                Else
                    .Check4.Checked = False
                End If
            Else
                .Text25.Text = ""
                .Text26.Text = ""
                .Text27.Text = ""
                .Text28.Text = ""
                .Text2.Text = ""
                .Check2.Checked = False
                .Option6.Checked = False
                .Option5.Checked = False
                .defaultfooterRichTextBox.Text = ""
                .defaultmailRichTextBox.Text = ""
                .defaultsubjectRichTextBox.Text = ""
                .Check4.Checked = False
            End If
            ' Here the second recordset is closed before the connection, so both are released
            ' before the references are cleared.
            If Not rs Is Nothing Then
                rs.Close()
            End If
            If Not con Is Nothing Then
                con.Close()
            End If
        End With
        strsql = Nothing
        con = Nothing
        rs = Nothing


        Exit Sub
err_gstpmssetting:
        Dim st As Object = New StackTrace(Err.GetException, True)
        Dim Str_LineNo As String = Microsoft.VisualBasic.Right(st.ToString, 8)
        Dim strFunName As String = String.Empty
        For Each s As StackFrame In st.GetFrames
            strFunName = s.GetMethod.Name & vbCrLf
        Next

        ' Lock or update messages are retried after 2000 ms with Resume, and nothing limits the
        ' number of retries; any other error is logged and skipped.
        If Err.Description.Contains("currently locked") Or Err.Description.Contains("Could Not update") Then


            My.Computer.FileSystem.WriteAllText(Application.StartupPath & "\operation\errorlog\MailSmsSettingSaveErr.txt", " " & " LN: -" & Str_LineNo & Err.Number.ToString & " -Run Time Ex:(" & Err.Description & ")" & " Fun:" & strFunName & vbCrLf, False)

            System.Threading.Thread.Sleep(2000)
            Resume
        Else
            My.Computer.FileSystem.WriteAllText(Application.StartupPath & "\operation\errorlog\MailSmsSettingSaveErr.txt", " " & " LN: -" & Str_LineNo & Err.Number.ToString & " -Run Time Ex:(" & Err.Description & ")" & " Fun:" & strFunName & vbCrLf, False)
            ' Skipping the failed statement means, for example, that a failed con.Open still lets
            ' the later statements run against a closed connection, and each of those fails in
            ' turn and is logged.
            Resume Next
        End If
    End Sub

End Module
