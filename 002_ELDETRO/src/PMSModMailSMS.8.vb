' Saves and deletes e-mail text settings in the mailtextsetting table, reading every value from
' controls on two settings forms (PmsFrmMailSms and JK_FormEmailSetting). Each public routine
' opens its own ADODB connection with the connection string of PMS.G_Con. It replaces the rows for
' the chosen transaction by deleting them and inserting one new row, then closes the connection.
' Invoice settings are written with p_type 1 and report settings with p_type 3, and the delete
' filters in the JK routines keep the two kinds apart. All text reaches the SQL strings through
' MailSettingSqlText, and each public routine has the same handler, which logs to a file and then
' either retries or skips the failing statement.
Option Strict Off
Option Explicit On
Imports ADODB

Module PMSModMailSMS
    ''' <summary>
    ''' Doubles each single quote so the value can sit inside a quoted SQL literal, e.g. it's
    ''' becomes it''s; all other characters pass through unchanged.
    ''' </summary>
    Private Function MailSettingSqlText(ByVal value As String) As String
        Return Replace(value, "'", "''")
    End Function

    ''' <summary>
    ''' Saves the invoice mail setting from PmsFrmMailSms: it deletes every row for the selected
    ''' transaction, whatever its p_type, then inserts a single p_type 1 row.
    ''' </summary>
    Public Sub mkm_Savemailsetting()
        On Error GoTo SaveErr

        Dim PmsSQLStr As String = String.Empty

        ' A separate connection built from the global connection's string, so these statements run
        ' on their own connection and not on PMS.G_Con.
        Dim PmsSaveCon As Connection
        PmsSaveCon = New ADODB.Connection
        PmsSaveCon.ConnectionString = PMS.G_Con.ConnectionString
        PmsSaveCon.Open()

        With PmsFrmMailSms

            ' Removes all existing rows for the trimmed transaction name, so after the insert
            ' below the table holds only the row from this save for that name.
            PmsSQLStr = "delete * from mailtextsetting where [transaction]='" & MailSettingSqlText(Trim(.invoicetypeComboBox.Text)) & "'"
            PmsSaveCon.Execute(PmsSQLStr)
            PmsSQLStr = ""

            'If Invoice mail setting's record
            If Trim(.recordNameCombo.Text) <> "" Then

                ' printrecordname is included only when a record name is chosen; otherwise the
                ' column is left out of the insert and gets whatever the table supplies.
                PmsSQLStr = "insert into mailtextsetting ([transaction],mailsendoption,[subject],mailtext,[footer],sendfooter,attachment,active,p_type,printrecordname)values('" & _
              MailSettingSqlText(Trim(.invoicetypeComboBox.Text)) & "','" & MailSettingSqlText(Trim(.mailoptionComboBox.Text)) & "','" & MailSettingSqlText(.subjectRichTextBox.Text) & "', '" & MailSettingSqlText(.matterRichTextBox.Text) & "','" & _
              MailSettingSqlText(.footerRichTextBox.Text) & "'," & Val(.footerCheck.Checked) & ", " & Val(.attachmentCheck.Checked) & "," & _
              Val(.activeCheck.Checked) & ",1,'" & MailSettingSqlText(.recordNameCombo.Text) & "')"
            Else

                PmsSQLStr = "insert into mailtextsetting ([transaction],mailsendoption,[subject],mailtext,[footer],sendfooter,attachment,active,p_type)values('" & _
              MailSettingSqlText(Trim(.invoicetypeComboBox.Text)) & "','" & MailSettingSqlText(Trim(.mailoptionComboBox.Text)) & "','" & MailSettingSqlText(.subjectRichTextBox.Text) & "', '" & MailSettingSqlText(.matterRichTextBox.Text) & "','" & _
              MailSettingSqlText(.footerRichTextBox.Text) & "'," & Val(.footerCheck.Checked) & ", " & Val(.attachmentCheck.Checked) & "," & _
              Val(.activeCheck.Checked) & ",1)"
            End If

            PmsSaveCon.Execute(PmsSQLStr)

            If Not PmsSaveCon Is Nothing Then

                PmsSaveCon.Close()

            End If

        End With

        MsgBox("Invoice Mail Setting has been saved successfully!", MsgBoxStyle.Information, "PMS MAIL/SMS")
        PmsSQLStr = Nothing : PmsSaveCon = Nothing

        Exit Sub

' Shared handler: builds a stack trace with file and line info from the caught exception and keeps
' its last 8 characters in e. ErrorFunction ends up with only the method name of the final frame,
' because each loop pass overwrites it.
SaveErr:
        Dim st As New StackTrace(Err.GetException, True)
        Dim e = Strings.Right(st.ToString, 8)

        Dim ErrorFunction As String = String.Empty

        For Each stI As StackFrame In st.GetFrames()
            ErrorFunction = stI.GetMethod().Name & vbCrLf
        Next

        ' String.Contains is case-sensitive, so only these exact phrases count as lock errors. For
        ' them the log is written, the thread waits 2 seconds and Resume reruns the failing
        ' statement, repeating for as long as the error recurs.
        If Err.Description.Contains("currently locked") Or Err.Description.Contains("Could Not update") Then
            My.Computer.FileSystem.WriteAllText(Application.StartupPath & "\operation\errorlog\MailSmsSettingSaveErr.txt", PMS.StrGateErr & "  LN: -" & e & Err.Number.ToString & " -Run Time Ex:(" & Err.Description & ") Fun:" & ErrorFunction & vbCrLf, False) : Threading.Thread.Sleep(2000) : Resume
        End If

        ' WriteAllText with append set to False overwrites the file, so the log holds only the
        ' latest error.
        My.Computer.FileSystem.WriteAllText(Application.StartupPath & "\operation\errorlog\MailSmsSettingSaveErr.txt", PMS.StrGateErr & "  LN: -" & e & Err.Number.ToString & " -Run Time Ex:(" & Err.Description & ") Fun:" & ErrorFunction & vbCrLf, False)
        ' Resume Next continues after the failing statement, so the later steps, including the
        ' success message, still run.
        Resume Next
    End Sub

    ''' <summary>
    ''' Saves the invoice mail setting from JK_FormEmailSetting as a p_type 1 row. Unlike
    ''' mkm_Savemailsetting, it adds the Instantmail flag and stores the chosen download format in
    ''' the attachment column.
    ''' </summary>
    Public Sub JK_Savemailsetting()

        On Error GoTo SaveErr

        Dim PmsSQLStr As String = String.Empty
        ' Held as a Byte so it is concatenated into the SQL as the digit 0 or 1.
        Dim JK_InstantMailValue As Byte = 0
        Dim DownloadType As Integer = 0
        Dim PmsSaveCon As Connection
        PmsSaveCon = New ADODB.Connection
        PmsSaveCon.ConnectionString = PMS.G_Con.ConnectionString
        PmsSaveCon.Open()

        With JK_FormEmailSetting
            ' Stored as 1 only when the box is fully checked; the unchecked and indeterminate
            ' states both give 0.
            If .che_InstantMail.CheckState = CheckState.Checked Then
                JK_InstantMailValue = 1
            Else
                JK_InstantMailValue = 0
            End If

            'here pType 3 is not delteing

            PmsSQLStr = "delete * from mailtextsetting where UCASE([transaction])='" & MailSettingSqlText(UCase(.invoicetypeComboBox.Text.Trim())) & "' and p_type <> 3"

            ' The delete upper-cases both sides, so case differences in the stored transaction
            ' name do not matter. It also spares p_type 3 rows, so report settings with the same
            ' name survive an invoice save.
            PmsSaveCon.Execute(PmsSQLStr)
            Threading.Thread.Sleep(400)
            PmsSQLStr = ""

            'If Invoice mail setting's record
            If .radimspdf.Checked = True Then
                ' Format codes: the PDF option gives 2, CSV gives 1, and neither selected gives 0.
                DownloadType = 2
            Else
                If .radcsv.Checked = True Then
                    DownloadType = 1
                Else
                    DownloadType = 0
                End If
            End If
            ' printrecordname is written only for a non-blank record name; the text is trimmed for
            ' this test but inserted untrimmed.
            If (.recordNameCombo.Text.Trim() <> "") Then

                PmsSQLStr = "insert into mailtextsetting ([transaction],mailsendoption,[subject],mailtext,[footer],sendfooter,attachment,active,p_type,printrecordname,Instantmail)values('" & _
              MailSettingSqlText(.invoicetypeComboBox.Text.Trim()) & "','" & MailSettingSqlText(.mailoptionComboBox.Text.Trim()) & "','" & MailSettingSqlText(.subjectRichTextBox.Text) & "', '" & MailSettingSqlText(.matterRichTextBox.Text) & "','" & _
              MailSettingSqlText(.footerRichTextBox.Text) & "'," & Val(.footerCheck.Checked) & ", " & Val(DownloadType) & "," & _
              Val(.activeCheck.Checked) & ",1,'" & MailSettingSqlText(.recordNameCombo.Text) & "'," & JK_InstantMailValue & ")"


            Else

                PmsSQLStr = "insert into mailtextsetting ([transaction],mailsendoption,[subject],mailtext,[footer],sendfooter,attachment,active,p_type,Instantmail)values('" & _
              MailSettingSqlText(Trim(.invoicetypeComboBox.Text)) & "','" & MailSettingSqlText(Trim(.mailoptionComboBox.Text)) & "','" & MailSettingSqlText(.subjectRichTextBox.Text) & "', '" & MailSettingSqlText(.matterRichTextBox.Text) & "','" & _
              MailSettingSqlText(.footerRichTextBox.Text) & "'," & Val(.footerCheck.Checked) & ", " & Val(DownloadType) & "," & _
              Val(.activeCheck.Checked) & ",1," & JK_InstantMailValue & ")"
            End If

            PmsSaveCon.Execute(PmsSQLStr)

            If Not PmsSaveCon Is Nothing Then

                PmsSaveCon.Close()

            End If

        End With

        MsgBox("Invoice Mail Setting has been saved successfully!", MsgBoxStyle.Information, "PMS MAIL/SMS")
        PmsSQLStr = Nothing : PmsSaveCon = Nothing

        Exit Sub

SaveErr:
        Dim st As New StackTrace(Err.GetException, True)
        Dim e = Strings.Right(st.ToString, 8)

        Dim ErrorFunction As String = String.Empty

        For Each stI As StackFrame In st.GetFrames()
            ErrorFunction = stI.GetMethod().Name & vbCrLf
        Next

        If Err.Description.Contains("currently locked") Or Err.Description.Contains("Could Not update") Then
            My.Computer.FileSystem.WriteAllText(Application.StartupPath & "\operation\errorlog\MailSmsSettingSaveErr.txt", PMS.StrGateErr & "  LN: -" & e & Err.Number.ToString & " -Run Time Ex:(" & Err.Description & ") Fun:" & ErrorFunction & vbCrLf, False) : Threading.Thread.Sleep(2000) : Resume
        End If

        My.Computer.FileSystem.WriteAllText(Application.StartupPath & "\operation\errorlog\MailSmsSettingSaveErr.txt", PMS.StrGateErr & "  LN: -" & e & Err.Number.ToString & " -Run Time Ex:(" & Err.Description & ") Fun:" & ErrorFunction & vbCrLf, False)
        Resume Next
    End Sub

    ''' <summary>
    ''' Saves a report mail setting from the third set of controls on JK_FormEmailSetting as a
    ''' p_type 3 row, with mailsendoption fixed to BOTH.
    ''' </summary>
    Public Sub JK_SavemailsettingForReport()
        On Error GoTo SaveErr

        Dim PmsSQLStr As String = String.Empty
        Dim JK_InstantMailValue As Byte = 0
        ' The initial 2 is always replaced below by 2 or 3.
        Dim DownloadType As Byte = 2
        Dim PmsSaveCon As Connection
        PmsSaveCon = New ADODB.Connection
        PmsSaveCon.ConnectionString = PMS.G_Con.ConnectionString
        PmsSaveCon.Open()

        With JK_FormEmailSetting
            ' Turning on instant mail first sets active to 0 on every p_type 3 row, so all other
            ' report settings stop being active; the current transaction's row is then replaced
            ' anyway.
            If .che_InstantMail3.CheckState = CheckState.Checked Then
                JK_InstantMailValue = 1
                PmsSQLStr = "update mailtextsetting set [active]=0 where p_type=3"
                PmsSaveCon.BeginTrans()
                PmsSaveCon.Execute(PmsSQLStr)
                PmsSaveCon.CommitTrans()
                Threading.Thread.Sleep(400)
            Else
                JK_InstantMailValue = 0
            End If
            ' Report format codes: Radxls gives 2, otherwise 3; the invoice codes 0 and 1 are not
            ' used here.
            If .Radxls.Checked = True Then
                DownloadType = 2
            Else
                DownloadType = 3
            End If
            PmsSQLStr = ""
            PmsSQLStr = "delete * from mailtextsetting where UCASE([transaction])='" & MailSettingSqlText(UCase(.invoicetypeComboBox3.Text.Trim())) & "' and p_type=3"
            ' Each statement runs in its own transaction on PmsSaveCon and commits at once, so a
            ' failed insert does not undo the earlier update or delete.
            PmsSaveCon.BeginTrans()
            PmsSaveCon.Execute(PmsSQLStr)
            PmsSaveCon.CommitTrans()
            Threading.Thread.Sleep(400)
            PmsSQLStr = ""
            ' active comes from activeCheck3, so with instant mail on, this new row is the only
            ' p_type 3 row that can stay active.
            PmsSQLStr = "insert into mailtextsetting ([transaction],mailsendoption,[subject],mailtext,[footer],sendfooter,attachment,active,p_type,Instantmail)values('" & _
            MailSettingSqlText(Trim(.invoicetypeComboBox3.Text)) & "','" & "BOTH" & "','" & MailSettingSqlText(.subjectRichTextBox3.Text) & "', '" & MailSettingSqlText(.matterRichTextBox3.Text) & "','" & _
            MailSettingSqlText(.footerRichTextBox3.Text) & "'," & Val(.footerCheck3.Checked) & ", " & Val(DownloadType) & "," & _
            Val(.activeCheck3.Checked) & ",3," & JK_InstantMailValue & ")"
            PmsSaveCon.BeginTrans()
            PmsSaveCon.Execute(PmsSQLStr)
            PmsSaveCon.CommitTrans()
            pms.G_Con.CommitTrans()
            Threading.Thread.Sleep(400)
            MsgBox("Report Mail Setting has been saved successfully!", MsgBoxStyle.Information, "PMS MAIL/SMS")

            If Not PmsSaveCon Is Nothing Then
                PmsSaveCon.Close()
            End If
        End With


        PmsSQLStr = Nothing : PmsSaveCon = Nothing

        Exit Sub

SaveErr:
        Dim st As New StackTrace(Err.GetException, True)
        Dim e = Strings.Right(st.ToString, 8)

        Dim ErrorFunction As String = String.Empty

        For Each stI As StackFrame In st.GetFrames()
            ErrorFunction = stI.GetMethod().Name & vbCrLf
        Next

        If Err.Description.Contains("currently locked") Or Err.Description.Contains("Could Not update") Then
            My.Computer.FileSystem.WriteAllText(Application.StartupPath & "\operation\errorlog\MailSmsSettingSaveErr.txt", PMS.StrGateErr & "  LN: -" & e & Err.Number.ToString & " -Run Time Ex:(" & Err.Description & ") Fun:" & ErrorFunction & vbCrLf, False) : Threading.Thread.Sleep(2000) : Resume
        End If

        My.Computer.FileSystem.WriteAllText(Application.StartupPath & "\operation\errorlog\MailSmsSettingSaveErr.txt", PMS.StrGateErr & "  LN: -" & e & Err.Number.ToString & " -Run Time Ex:(" & Err.Description & ") Fun:" & ErrorFunction & vbCrLf, False)
        Resume Next
    End Sub

    ''' <summary>
    ''' Removes only the p_type 3 report setting for the transaction named in invoicetypeComboBox3,
    ''' leaving invoice rows with the same name in place. It then clears that box once the message
    ''' is dismissed.
    ''' </summary>
    Public Sub JK_DeleteSelectedmailsettingForReport()
        On Error GoTo SaveErr

        Dim PmsSQLStr As String = String.Empty
        Dim PmsSaveCon As Connection
        PmsSaveCon = New ADODB.Connection
        PmsSaveCon.ConnectionString = PMS.G_Con.ConnectionString
        PmsSaveCon.Open()

        With JK_FormEmailSetting
            PmsSQLStr = "delete * from mailtextsetting where UCASE([transaction])='" & MailSettingSqlText(UCase(.invoicetypeComboBox3.Text.Trim())) & "' and p_type=3"
            PmsSaveCon.BeginTrans()
            PmsSaveCon.Execute(PmsSQLStr)
            PmsSaveCon.CommitTrans()
            Threading.Thread.Sleep(1000)
            MsgBox("Report Mail Setting has been deleted successfully!", MsgBoxStyle.Information, "PMS MAIL/SMS")
            .invoicetypeComboBox3.Text = ""
        End With

        If Not PmsSaveCon Is Nothing Then
            PmsSaveCon.Close()
        End If

        PmsSQLStr = Nothing : PmsSaveCon = Nothing

        Exit Sub

' Same logging and retry handler as the other routines, writing to the same log file.
SaveErr:
        Dim st As New StackTrace(Err.GetException, True)
        Dim e = Strings.Right(st.ToString, 8)

        Dim ErrorFunction As String = String.Empty

        For Each stI As StackFrame In st.GetFrames()
            ErrorFunction = stI.GetMethod().Name & vbCrLf
        Next

        If Err.Description.Contains("currently locked") Or Err.Description.Contains("Could Not update") Then
            My.Computer.FileSystem.WriteAllText(Application.StartupPath & "\operation\errorlog\MailSmsSettingSaveErr.txt", PMS.StrGateErr & "  LN: -" & e & Err.Number.ToString & " -Run Time Ex:(" & Err.Description & ") Fun:" & ErrorFunction & vbCrLf, False) : Threading.Thread.Sleep(2000) : Resume
        End If

        My.Computer.FileSystem.WriteAllText(Application.StartupPath & "\operation\errorlog\MailSmsSettingSaveErr.txt", PMS.StrGateErr & "  LN: -" & e & Err.Number.ToString & " -Run Time Ex:(" & Err.Description & ") Fun:" & ErrorFunction & vbCrLf, False)
        Resume Next
    End Sub
End Module
