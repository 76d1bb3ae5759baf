' Prepares the launch of a messaging helper and loads an operator's party restriction. The first
' routine checks that pmsUtility.exe sits in the application folder and reads the current row of
' the mailsms table. It joins the mail settings with "::" and adds the registration, company name,
' operator and server, separated by "|PMS|", to build a command string. When the helper is absent
' or no messaging applies, it sets asMdlXML.smsUtilityWindowId to 0 and returns. The second
' routine reads the PARAMETER2 row for the login party code and stores its value and a count in
' Sk_Mod_Req_Globalfunction globals.
Partial Friend Class MDIFormOld
    Inherits Form

    Public Sub pmsOpenSMSUtility()
        Dim blnExists As Boolean = False
        Dim intFso As Object
        ' Without a registration number all three messaging flags are cleared, so control later
        ' reaches the unregistered branch and exits early.
        If asMdlXML.RegistrationNo = "" Then
            asMdlXML.UseMAIL = False : asMdlXML.UseSMS = False : asMdlXML.UseIEMAIL = False
        End If

        ' A late-bound FileSystemObject checks for the helper; if it is missing, the window id is
        ' zeroed and nothing else runs.
        intFso = CreateObject("Scripting.FileSystemObject")
        'if the file exist only then perform the opration
        If intFso.FileExists(My.Application.Info.DirectoryPath & "\pmsUtility.exe") = True Then
            blnExists = True
        End If
        intFso = Nothing

        If blnExists = False Then
            asMdlXML.smsUtilityWindowId = 0
            Exit Sub
        End If

        Dim asSmsServer As String = String.Empty
        Dim intSmsrCount As Short
        Dim asSmsAddress As String = String.Empty
        Dim asSmsSubject As String = String.Empty
        Dim asIeMailAddress As String = String.Empty
        Dim intIeMailCount As Short
        Dim asIeMailSubject As String = String.Empty

        ' SMS takes priority, so when it is on, the mail branch is skipped even if mail flags are
        ' also set.
        If asMdlXML.UseSMS = True Then
            asSmsServer = "" : Dim RSMailSMS As Microsoft.Office.Interop.Access.Dao.Recordset = pms.Db.OpenRecordset("select *  from mailsms", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset) : intSmsrCount = RSMailSMS.RecordCount
            ' A null smsurl leaves the server empty, so that segment of the command string is
            ' blank.
            If intSmsrCount > 0 Then If IsDBNull(RSMailSMS.Fields("smsurl").Value) = False Then asSmsServer = RSMailSMS.Fields("smsurl").Value
            ' The subject is Email_Id::Password::SMTP_Server::SMTPPort::SSL::SENDFOOTER. After
            ' ">>SMS|PMS|" the string carries five values: registration, company name, operator,
            ' server and subject, separated by "|PMS|".
            asSmsSubject = RSMailSMS.Fields("Email_Id").Value & "::" & RSMailSMS.Fields("Password").Value & "::" & RSMailSMS.Fields("SMTP_Server").Value & "::" & RSMailSMS.Fields("SMTPPort").Value & "::" & RSMailSMS.Fields("SSL").Value & "::" & RSMailSMS.Fields("SENDFOOTER").Value : asSmsAddress = My.Application.Info.DirectoryPath & "\pmsUtility.exe >>SMS" & "|" & "PMS" & "|" & asMdlXML.RegistrationNo & "|" & "PMS" & "|" & pms.Mytable1000.Fields("NAME").Value & "|" & "PMS" & "|" & pms.LoginOperator & "|" & "PMS" & "|" & asSmsServer & "|" & "PMS" & "|" & asSmsSubject
            Call asWriteLogForPmsUtility("OPENED PMSUTILITY EXE", False)
            RSMailSMS.Close() : Me.Activate()
        Else
            If asMdlXML.RegistrationNo <> "" Then
                If asMdlXML.UseMAIL = True Or asMdlXML.UseIEMAIL = True Then
                    asIeMailAddress = "" : Dim RSMailSMS As Microsoft.Office.Interop.Access.Dao.Recordset = pms.Db.OpenRecordset("select *  from mailsms", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset) : intIeMailCount = RSMailSMS.RecordCount
                    If intIeMailCount > 0 Then If IsDBNull(RSMailSMS.Fields("smsurl").Value) = False Then asIeMailAddress = RSMailSMS.Fields("smsurl").Value
                    ' Unlike the SMS branch, a null SENDFOOTER becomes 0 here, so the last "::"
                    ' segment is never empty.
                    asIeMailSubject = RSMailSMS.Fields("Email_Id").Value & "::" & RSMailSMS.Fields("Password").Value & "::" & RSMailSMS.Fields("SMTP_Server").Value & "::" & RSMailSMS.Fields("SMTPPort").Value & "::" & RSMailSMS.Fields("SSL").Value & "::" & CStr(IIf(IsDBNull(RSMailSMS.Fields("SENDFOOTER").Value) = True, 0, RSMailSMS.Fields("SENDFOOTER").Value)) : asSmsAddress = My.Application.Info.DirectoryPath & "\pmsUtility.exe >>SMS" & "|" & "PMS" & "|" & asMdlXML.RegistrationNo & "|" & "PMS" & "|" & pms.Mytable1000.Fields("NAME").Value & "|" & "PMS" & "|" & pms.LoginOperator & "|" & "PMS" & "|" & asIeMailAddress & "|" & "PMS" & "|" & asIeMailSubject
                    RSMailSMS.Close() : Me.Activate()
                Else
                    ' The program is registered but neither mail option is on, so the window id is
                    ' reset just as when the helper is missing.
                    asMdlXML.smsUtilityWindowId = 0
                    Me.Activate()
                    Exit Sub
                End If
            Else
                asMdlXML.smsUtilityWindowId = 0
                Me.Activate()
                Exit Sub
            End If
        End If
    End Sub

    Sub pmsoperatorwisepartyselection()
        ' Errors are skipped statement by statement instead of being raised to the caller.
        On Error Resume Next
        Dim asvalue1 As String = String.Empty
        Dim quer As String = String.Empty

        asvalue1 = ""
        ' Val then Str turns the login code into numeric text, and Str adds a leading space to
        ' positive numbers, so "12" becomes " 12".
        quer = "SELECT * FROM PARAMETER2 WHERE UCASE(FIELDNAME1)='OPRPARTY' AND FIELDVALUE1=" & Str(Val(PmsUtl.LoginPcode()))

        Dim Rsdb As New ADODB.Recordset
        Rsdb.Open(quer, pms.G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
        ' The globals are cleared before the lookup, so a missing row or empty value leaves an
        ' empty value and a count of 0.
        Sk_Mod_Req_Globalfunction.asOperatorWisePartyForSaleTOUTPack = ""
        Sk_Mod_Req_Globalfunction.asOperatorWisePartyForSaleTOUTPackCount = 0

        If Rsdb.RecordCount > 0 Then
            asvalue1 = IIf(IsDBNull(Rsdb.Fields("filedvalue2").Value) = True, "", Rsdb.Fields("filedvalue2").Value)
            If asvalue1 <> "" Then
                Sk_Mod_Req_Globalfunction.asOperatorWisePartyForSaleTOUTPack = asvalue1
                ' The count only tells one party from several: "A1,B2,C3" gives 2 and "A1" gives
                ' 1.
                If InStr(asvalue1, ",") > 0 Then
                    Sk_Mod_Req_Globalfunction.asOperatorWisePartyForSaleTOUTPackCount = 2
                Else
                    Sk_Mod_Req_Globalfunction.asOperatorWisePartyForSaleTOUTPackCount = 1
                End If
            End If
        End If
        Exit Sub
    End Sub
End Class
