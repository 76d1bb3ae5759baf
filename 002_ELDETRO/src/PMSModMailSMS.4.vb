' Saves and reloads the SMS/mail configuration shown on PmsFrmMailSms, moving it between the
' form's check boxes, text boxes and grids and the mailsms, mailsmssetting, Parameter2 and
' smsshortcode tables. The save routine writes the provider row, rebuilds the per-message settings
' from the grid, replaces the management phone list and inserts or updates short codes. The read
' routine fills the provider fields and message grid back from mailsms and mailsmssetting. Both
' routines share a comma-separated YES/NO encoding and a colon-joined field pair, so a format
' change in one must be mirrored in the other.
Option Strict Off
Option Explicit On
Imports System.Net.Mail

Partial Module PMSModMailSMS


    ''' <summary>
    ''' Writes every SMS/mail setting from PmsFrmMailSms to the database and ends with a
    ''' confirmation box; asReadSMSSetting261113 reads back the mailsms and mailsmssetting parts of
    ''' what is written here.
    ''' </summary>
    Sub asSaveSMSSetting261113()
        On Error GoTo PMSErrorHandler
        '26.11.13
        Dim stQry As String = String.Empty
        ' A separate connection built from G_Con's connection string carries most statements here,
        ' while the Parameter2 statements further down go through G_Con itself.
        Dim objCon As New ADODB.Connection
        objCon.ConnectionString = G_Con.ConnectionString
        objCon.Open()
        '*****************************************************************************
        Dim strMailSetting As String = String.Empty
        Dim strMGT As String = String.Empty
        Dim strACC As String = String.Empty
        Dim strCFI As String = String.Empty
        Dim strOPS As String = String.Empty
        strMailSetting = ""
        Dim rsMailSMSSet As New ADODB.Recordset
        Dim strFldValue As String = String.Empty
        Dim intI As Integer
        Dim stSentField As String = String.Empty
        Dim stPrpMGTDB As String = String.Empty
        Dim intOutFlag As Integer
        Dim strQry As String = String.Empty
        Dim stReminderType As String = String.Empty
        Dim strMSMgtPhNo As String = String.Empty
        Dim intcntr As Integer
        Dim i As Integer
        Dim intnorecs As Integer
        Dim rsSMSAuto As New ADODB.Recordset

        With PmsFrmMailSms
            If .Check5.Checked = True Then
                strMGT = "YES"
            Else
                strMGT = "NO"
            End If

            If .Check6.Checked = True Then
                strACC = "YES"
            Else
                strACC = "NO"
            End If

            If .Check7.Checked = True Then
                strCFI = "YES"
            Else
                strCFI = "NO"
            End If

            If .Check8.Checked = True Then
                strOPS = "YES"
            Else
                strOPS = "NO"
            End If

            ' The four check boxes become one string in the fixed order Check5, Check6, Check7,
            ' Check8, e.g. checked, unchecked, checked, unchecked gives "YES,NO,YES,NO"; the read
            ' routine splits it back by position 0 to 3.
            strMailSetting = strMGT & "," & strACC & "," & strCFI & "," & strOPS

            stQry = "select smsurl,smsfield from mailsms "
            rsMailSMSSet.Open(stQry, objCon, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)

            ' Text18 and TxtMgt are stored as one colon-joined value; the read routine splits on
            ' ":" and takes parts 0 and 1, so neither text should contain a colon if it is to come
            ' back unchanged.
            strFldValue = .Text18.Text & ":" & .TxtMgt.Text

            ' mailsms is handled as a single settings row: if any row exists, the update has no
            ' WHERE clause and rewrites every row; otherwise one row is inserted.
            If rsMailSMSSet.RecordCount > 0 Then
                stQry = "Update mailsms set smsurl='" & Replace(.txtSMSProviderUrl.Text, "'", "''") & "',smsfield='" & Replace(strFldValue, "'", "''") & "', smstomgt='" & strMailSetting & "'"
                objCon.Execute(stQry)
            Else
                stQry = "insert into mailsms (smsurl,smsfield,smstomgt)values('" & Replace(.txtSMSProviderUrl.Text, "'", "''") & "','" & Replace(strFldValue, "'", "''") & "','" & strMailSetting & "')"
                objCon.Execute(stQry)
            End If
            rsMailSMSSet.Close()

            ' All message settings are deleted first and then re-inserted from the grid, so
            ' mailsmssetting ends up holding exactly the grid's data rows.
            stQry = "delete * from mailsmssetting"
            objCon.Execute(stQry)

            '****************************
            'msg setting starts here
            For intI = 1 To .dgSMSMsgSetting.Rows - 1
                ' The loop starts at row 1 because row 0 of dgSMSMsgSetting is the header; the
                ' per-row variables are reset so nothing carries over from the previous row.
                stSentField = ""
                stPrpMGTDB = ""
                intOutFlag = 0
                .dgSMSMsgSetting.Row = CInt(intI)
                .dgSMSMsgSetting.Col = 0
                .dgSMSMsgSetting.RowSel = .dgSMSMsgSetting.Rows - 1
                .dgSMSMsgSetting.ColSel = 0
                ' Column 12 holds the sent flag that the read routine fills with 0 or 1; any
                ' nonzero numeric value is saved as 1, and a blank or non-numeric cell gives Val 0
                ' and is saved as 0.
                If Val(.dgSMSMsgSetting.TextMatrix(.dgSMSMsgSetting.Row, 12)) = 0 Then
                    intOutFlag = 0
                Else
                    intOutFlag = 1
                End If

                ' Column 3 is stored as seriesname, which together with columns 1 and 2 forms the
                ' key the read routine uses to find this row again.
                stSentField = .dgSMSMsgSetting.TextMatrix(intI, 3)
                ' Columns 6 to 11 are joined with commas into the six-part smstomgt value; the
                ' read routine splits it on "," and writes parts 0 to 5 back to the same columns.
                stPrpMGTDB = Replace(Trim(.dgSMSMsgSetting.TextMatrix(intI, 6)), "", "NO") & "," & Replace(Trim(.dgSMSMsgSetting.TextMatrix(intI, 7)), "", "NO") & "," & Replace(Trim(.dgSMSMsgSetting.TextMatrix(intI, 8)), "", "NO") & "," & Replace(Trim(.dgSMSMsgSetting.TextMatrix(intI, 9)), "", "NO") & "," & Replace(Trim(.dgSMSMsgSetting.TextMatrix(intI, 10)), "", "NO") & "," & Replace(Trim(.dgSMSMsgSetting.TextMatrix(intI, 11)), "", "ALL")

                ' Grid columns 1, 2, 4 and 5 map to smstype, smsformname, smsoption and
                ' smsmessagetext; single quotes are doubled so text containing an apostrophe still
                ' forms valid SQL.
                stQry = "insert into mailsmssetting (smstype,smsformname,smsoption,smsmessagetext,smsSentOption,seriesname,smstomgt) values ('" & Replace(.dgSMSMsgSetting.TextMatrix(intI, 1), "'", "''") & "','" & Replace(.dgSMSMsgSetting.TextMatrix(intI, 2), "'", "''") & "','" & Replace(.dgSMSMsgSetting.TextMatrix(intI, 4), "'", "''") & "','" & Replace(.dgSMSMsgSetting.TextMatrix(intI, 5), "'", "''") & "'," & intOutFlag & ",'" & Replace(stSentField, "'", "''") & "','" & Replace(stPrpMGTDB, "'", "''") & "')"
                objCon.Execute(stQry)
            Next

            'Parameter2 
            For intcntr = 0 To .dgSmsMgtPhNoSetting.Rows - 1
                ' Val keeps only the leading numeric part of column 1, so a non-numeric cell is
                ' stored as "0". Unlike the message grid, this loop starts at row 0.
                strMSMgtPhNo = CStr(Val(.dgSmsMgtPhNoSetting.TextMatrix(intcntr, 1)))
                ' The first number is taken without a leading comma and later ones are appended
                ' after one, e.g. rows "111" and "222" give "111,222".
                If stReminderType = "" Then
                    stReminderType = CStr(Val(.dgSmsMgtPhNoSetting.TextMatrix(intcntr, 1)))
                Else
                    stReminderType = stReminderType & "," & strMSMgtPhNo
                End If
            Next

            ' The old MGTPERSONALFORSMS entry is deleted before the insert, so at most one such
            ' row remains after each save.
            strQry = "delete *  from Parameter2 where FieldName1='MGTPERSONALFORSMS'"
            G_Con.Execute(strQry)
            strQry = ""

            strQry = "insert into parameter2(FieldName1,FiledValue2)values('MGTPERSONALFORSMS','" & stReminderType & "')"
            G_Con.Execute(strQry)
            '--------------------------
            'SMS Invoice Type Setting
            strQry = ""
            'selection from database start
            For i = 0 To .dgSMSTag.Rows - 1
                ' The short code from column 0 is trimmed and upper-cased for the lookup, while a
                ' newly added row stores it trimmed but with its case unchanged.
                strQry = "select * from smsshortcode where shortcode='" & Replace(UCase(LTrim(RTrim(.dgSMSTag.TextMatrix(i, 0)))), "'", "''") & "'"
                ' A pessimistic lock is requested so the fetched row can be edited in place
                ' through the recordset.
                rsSMSAuto.Open(strQry, objCon, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)
                intnorecs = rsSMSAuto.RecordCount
                If intnorecs > 0 Then
                    ' An existing description is written only when it is currently null, so a
                    ' description already in the table is kept.
                    If IsDBNull(rsSMSAuto.Fields("description").Value) = True Then
                        rsSMSAuto.Fields("description").Value = .dgSMSTag.TextMatrix(i, 1).Trim
                    End If

                    rsSMSAuto.Fields("type").Value = Val(.dgSMSTag.TextMatrix(i, 2))
                    'condition added 2.8.12
                    If .dgSMSTag.TextMatrix(i, 3).Trim = "" Then
                        ' A blank invoice type cell is stored as a database null rather than an
                        ' empty string.
                        rsSMSAuto.Fields("InvoiceType").Value = DBNull.Value
                    Else
                        rsSMSAuto.Fields("InvoiceType").Value = .dgSMSTag.TextMatrix(i, 3).Trim
                    End If


                    ' Only the current row's edits are sent back to the table.
                    rsSMSAuto.UpdateBatch(ADODB.AffectEnum.adAffectCurrent)
                Else
                    ' No row matched the short code, so a new row is appended and filled from the
                    ' same grid columns.
                    rsSMSAuto.AddNew()
                    rsSMSAuto.Fields("shortcode").Value = .dgSMSTag.TextMatrix(i, 0).Trim
                    If IsDBNull(rsSMSAuto.Fields("description").Value) = True Then
                        rsSMSAuto.Fields("description").Value = .dgSMSTag.TextMatrix(i, 1).Trim
                    End If
                    rsSMSAuto.Fields("type").Value = Val(.dgSMSTag.TextMatrix(i, 2))
                    'condition added 2.8.12
                    If .dgSMSTag.TextMatrix(i, 3).Trim = "" Then
                        rsSMSAuto.Fields("InvoiceType").Value = DBNull.Value
                    Else
                        rsSMSAuto.Fields("InvoiceType").Value = .dgSMSTag.TextMatrix(i, 3).Trim
                    End If

                    rsSMSAuto.Update()
                End If
                ' The recordset is closed on every pass so the same object can be reopened for the
                ' next grid row.
                If rsSMSAuto IsNot Nothing Then rsSMSAuto.Close()
            Next i

            If objCon IsNot Nothing Then objCon.Close()
        End With

        ' Also shown after errors that were logged and skipped, because the handler resumes at the
        ' statement after the failing one.
        MsgBox("SMS/Mail Setting has been updated successfully!", MsgBoxStyle.Information, "PMS MAIL/SMS")

        stQry = Nothing
        objCon = Nothing
        strMailSetting = Nothing
        strMGT = Nothing
        strACC = Nothing
        strCFI = Nothing
        strOPS = Nothing
        rsMailSMSSet = Nothing
        strFldValue = Nothing
        intI = 0
        stSentField = Nothing
        stPrpMGTDB = Nothing
        intOutFlag = 0
        strQry = Nothing
        stReminderType = Nothing
        strMSMgtPhNo = Nothing
        intcntr = 0
        i = 0
        intnorecs = 0
        rsSMSAuto = Nothing

        Exit Sub
PMSErrorHandler:

        ' The stack trace of the current error supplies a location tag: its last eight characters
        ' go into the log line.
        Dim trace As Object = New StackTrace(Err.GetException, True)
        Dim strCLN As String = CStr(Right(trace.ToString, 8))
        Dim strFunName As String = String.Empty
        ' Each pass overwrites strFunName, so only the last frame's method name is written to the
        ' log.
        For Each frame As StackFrame In trace.GetFrames()
            strFunName = CStr(frame.GetMethod.Name) & vbCrLf
        Next
        ' For lock-related messages the error is logged, the thread waits two seconds and Resume
        ' retries the failing statement; this repeats until the statement succeeds.
        If Err.Description.Contains("currently locked") Or Err.Description.Contains("Could Not update") Then
            ' WriteAllText with append set to False replaces the file, so the log holds only the
            ' most recent error.
            My.Computer.FileSystem.WriteAllText(System.Windows.Forms.Application.StartupPath & "\operation\errorlog\MailSmsSettingSaveErr.txt", "  LN: -" & strCLN & Err.Number.ToString & " -Run Time Ex:(" & Err.Description & ") Fun:" & strFunName & vbCrLf, False)
            Threading.Thread.Sleep(2000)
            Resume
        End If
        My.Computer.FileSystem.WriteAllText(System.Windows.Forms.Application.StartupPath & "\operation\errorlog\MailSmsSettingSaveErr.txt", "  LN: -" & strCLN & Err.Number.ToString & " -Run Time Ex:(" & Err.Description & ") Fun:" & strFunName & vbCrLf, False)
        ' Any other error is logged and execution continues after the failing statement.
        Resume Next
    End Sub
    ''' <summary>
    ''' Fills PmsFrmMailSms from mailsms and from matching mailsmssetting rows, using the formats
    ''' written by asSaveSMSSetting261113; the short-code and phone-number settings are not read
    ''' here.
    ''' </summary>
    Sub asReadSMSSetting261113()
        On Error GoTo PMSErrorHandler
        Dim stQry As String = String.Empty
        Dim objCon As New ADODB.Connection
        objCon.ConnectionString = G_Con.ConnectionString
        objCon.Open()

        Dim rsMailSMSSet As New ADODB.Recordset
        Dim strArrField() As String
        Dim arField1 As String = String.Empty
        Dim arField2 As String = String.Empty
        Dim strArrFields() As String
        Dim intI As Integer
        Dim stSentField As String = String.Empty
        Dim stPrpMGTDB As String = String.Empty
        Dim arrAllgsmsParty() As String

        With PmsFrmMailSms

            ' A null smstomgt is turned into '' in SQL, so smsMGT can be compared with an empty
            ' string below instead of being tested for DBNull.
            stQry = "select smsurl,smsfield,iif(smstomgt is null,'',smstomgt) as smsMGT from mailsms "
            rsMailSMSSet.Open(stQry, objCon, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)

            If rsMailSMSSet.RecordCount > 0 Then
                .txtSMSProviderUrl.Text = IIf(IsDBNull(rsMailSMSSet.Fields("smsurl").Value), "", rsMailSMSSet.Fields("smsurl").Value)

                ' smsfield is expected to hold two colon-separated parts; parts 0 and 1 go to
                ' Text18 and TxtMgt.
                strArrField = Split(rsMailSMSSet.Fields("smsfield").Value, ":")
                arField1 = strArrField(0)
                arField2 = strArrField(1)

                .Text18.Text = arField1

                .TxtMgt.Text = arField2

                ' An empty value clears all four check boxes; otherwise parts 0 to 3 set Check5 to
                ' Check8 in the same order the save routine wrote them.
                If rsMailSMSSet.Fields("smsMGT").Value = "" Then
                    .Check5.Checked = False
                    .Check6.Checked = False
                    .Check7.Checked = False
                    .Check8.Checked = False
                Else
                    strArrFields = Split(rsMailSMSSet.Fields("smsMGT").Value, ",")
                    If strArrFields(0) = "YES" Then
                        .Check5.Checked = True
                    Else
                        .Check5.Checked = False
                    End If
                    If strArrFields(1) = "YES" Then
                        .Check6.Checked = True
                    Else
                        .Check6.Checked = False
                    End If
                    If strArrFields(2) = "YES" Then
                        .Check7.Checked = True
                    Else
                        .Check7.Checked = False
                    End If
                    If strArrFields(3) = "YES" Then
                        .Check8.Checked = True
                    Else
                        .Check8.Checked = False
                    End If
                End If
            Else
                ' With no mailsms row only the three text boxes are cleared; the check boxes keep
                ' whatever state they had.
                .txtSMSProviderUrl.Text = ""
                .Text18.Text = ""
                .TxtMgt.Text = ""
            End If
            If rsMailSMSSet IsNot Nothing Then rsMailSMSSet.Close()

            '*****************************************************
            'msg setting starts here
            For intI = 1 To .dgSMSMsgSetting.Rows - 1
                ' Each grid data row from row 1 onward is matched to a stored setting by smstype,
                ' smsformname and seriesname from columns 1, 2 and 3.
                stSentField = ""
                stPrpMGTDB = ""
                stSentField = .dgSMSMsgSetting.TextMatrix(intI, 3)
                ' A null seriesname is compared as '', so a row whose column 3 is blank matches a
                ' stored setting with a null series.
                stQry = "select * from mailsmssetting where smstype='" & Replace(.dgSMSMsgSetting.TextMatrix(intI, 1), "'", "''") & "' and smsformname='" & Replace(.dgSMSMsgSetting.TextMatrix(intI, 2), "'", "''") & "' and iif(seriesname is null,'',seriesname)='" & Replace(stSentField, "'", "''") & "'"

                ' The same recordset object is reused for every row and closed at the end of each
                ' pass.
                rsMailSMSSet.Open(stQry, objCon, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
                If rsMailSMSSet.RecordCount > 0 Then
                    .dgSMSMsgSetting.TextMatrix(intI, 4) = IIf(IsDBNull(rsMailSMSSet.Fields("smsoption").Value), "", rsMailSMSSet.Fields("smsoption").Value)
                    .dgSMSMsgSetting.TextMatrix(intI, 5) = IIf(IsDBNull(rsMailSMSSet.Fields("smsmessagetext").Value), "", rsMailSMSSet.Fields("smsmessagetext").Value)
                    stPrpMGTDB = IIf(IsDBNull(rsMailSMSSet.Fields("smstomgt").Value), "", rsMailSMSSet.Fields("smstomgt").Value)
                    ' An empty stored value fills columns 6 to 10 with "NO" and column 11 with
                    ' "ALL"; a non-empty value is expected to have six comma-separated parts.
                    If stPrpMGTDB = "" Then
                        .dgSMSMsgSetting.TextMatrix(intI, 6) = "NO"
                        .dgSMSMsgSetting.TextMatrix(intI, 7) = "NO"
                        .dgSMSMsgSetting.TextMatrix(intI, 8) = "NO"
                        .dgSMSMsgSetting.TextMatrix(intI, 9) = "NO"
                        .dgSMSMsgSetting.TextMatrix(intI, 10) = "NO"
                        .dgSMSMsgSetting.TextMatrix(intI, 11) = "ALL"
                    Else
                        arrAllgsmsParty = Split(stPrpMGTDB, ",")
                        .dgSMSMsgSetting.TextMatrix(intI, 6) = arrAllgsmsParty(0)
                        .dgSMSMsgSetting.TextMatrix(intI, 7) = arrAllgsmsParty(1)
                        .dgSMSMsgSetting.TextMatrix(intI, 8) = arrAllgsmsParty(2)
                        .dgSMSMsgSetting.TextMatrix(intI, 9) = arrAllgsmsParty(3)
                        .dgSMSMsgSetting.TextMatrix(intI, 10) = arrAllgsmsParty(4)
                        .dgSMSMsgSetting.TextMatrix(intI, 11) = arrAllgsmsParty(5)
                    End If

                    ' smsSentOption 1 shows Image3 in column 0 and sets column 12 to 1; any other
                    ' value shows Image2 and sets it to 0, and the save routine reads column 12
                    ' back as the flag.
                    If rsMailSMSSet.Fields("smsSentOption").Value = 1 Then
                        .dgSMSMsgSetting.Row = intI
                        .dgSMSMsgSetting.Col = 0
                        .dgSMSMsgSetting.RowSel = .dgSMSMsgSetting.Rows - 1
                        .dgSMSMsgSetting.ColSel = 0
                        .dgSMSMsgSetting.CellPicture = .Image3.Image
                        .dgSMSMsgSetting.CellPictureAlignment = 4
                        .dgSMSMsgSetting.CellBackColor = .dgSMSMsgSetting.BackColorFixed
                        .dgSMSMsgSetting.TextMatrix(intI, 12) = 1
                    Else
                        .dgSMSMsgSetting.Row = intI
                        .dgSMSMsgSetting.Col = 0
                        .dgSMSMsgSetting.RowSel = .dgSMSMsgSetting.Rows - 1
                        .dgSMSMsgSetting.ColSel = 0
                        .dgSMSMsgSetting.CellPicture = .Image2.Image
                        .dgSMSMsgSetting.CellPictureAlignment = 4
                        .dgSMSMsgSetting.CellBackColor = .dgSMSMsgSetting.BackColorFixed
                        .dgSMSMsgSetting.TextMatrix(intI, 12) = 0
                    End If

                    ' Columns 1 to 3 of a matched row are painted with the grid's fixed back
                    ' colour; rows with no stored setting keep their existing colours and values.
                    .dgSMSMsgSetting.Row = intI
                    .dgSMSMsgSetting.Col = 1
                    .dgSMSMsgSetting.CellBackColor = .dgSMSMsgSetting.BackColorFixed
                    .dgSMSMsgSetting.Col = 2
                    .dgSMSMsgSetting.CellBackColor = .dgSMSMsgSetting.BackColorFixed
                    .dgSMSMsgSetting.Col = 3
                    .dgSMSMsgSetting.CellBackColor = .dgSMSMsgSetting.BackColorFixed


                End If

                rsMailSMSSet.Close()
            Next
            '********MSG setting ends here
            objCon.Close()
        End With

        stQry = Nothing
        objCon = Nothing
        rsMailSMSSet = Nothing
        arField1 = Nothing
        arField2 = Nothing
        strArrFields = Nothing
        intI = 0
        stSentField = Nothing
        stPrpMGTDB = Nothing

        Exit Sub
PMSErrorHandler:
        ' Same handler and log file as the save routine: lock errors are retried after two
        ' seconds, other errors are logged and skipped.
        Dim trace As Object = New StackTrace(Err.GetException, True)
        Dim strCLN As String = CStr(Right(trace.ToString, 8))
        Dim strFunName As String = String.Empty
        For Each frame As StackFrame In trace.GetFrames()
            strFunName = CStr(frame.GetMethod.Name) & vbCrLf
        Next
        If Err.Description.Contains("currently locked") Or Err.Description.Contains("Could Not update") Then
            My.Computer.FileSystem.WriteAllText(System.Windows.Forms.Application.StartupPath & "\operation\errorlog\MailSmsSettingSaveErr.txt", "  LN: -" & strCLN & Err.Number.ToString & " -Run Time Ex:(" & Err.Description & ") Fun:" & strFunName & vbCrLf, False)
            Threading.Thread.Sleep(2000)
            Resume
        End If
        My.Computer.FileSystem.WriteAllText(System.Windows.Forms.Application.StartupPath & "\operation\errorlog\MailSmsSettingSaveErr.txt", "  LN: -" & strCLN & Err.Number.ToString & " -Run Time Ex:(" & Err.Description & ") Fun:" & strFunName & vbCrLf, False)
        Resume Next
    End Sub

End Module
