' Saves and edits the SMS/mail settings shown on JK_FormSmsSetting. Management contacts move
' between text boxes and the dgSmsMgtPhNoSetting grid, and JK_CheckDupMgtParty checks a name
' before it is added. JK_SaveSMSSetting261113 is the save entry point: it writes the mailsms
' header row, clears mailsmssetting and has JK_SaveSMSSettingdgSMSmsgSetting re-insert one row per
' message grid row. It then stores the management numbers in Parameter2 and adds or updates short
' codes in smsshortcode. All methods read the form's controls directly, and the save methods open
' their own ADODB connections from pms.G_Con's connection string.
Imports System.Data.OleDb
Imports ADODB
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports CrystalDecisions.Windows.Forms
Imports System.Drawing.Printing
Imports System.Windows.Forms
Partial Module PMSModMailSMS
    ''' <summary>
    ''' Takes the grid row that holds the current cell and copies its name (column 0) and number
    ''' (column 1) back into the entry boxes. It then removes the row so the entry can be edited and
    ''' added again. Because of On Error Resume Next, a missing current cell or an empty value skips
    ''' that step rather than raising an error.
    ''' </summary>
    Public Sub JK_UpdateRecordFromGrid()

        On Error Resume Next
        Dim LastRow As Integer 'E0833-SMS Setting Box Changes
        With JK_FormSmsSetting
            LastRow = .dgSmsMgtPhNoSetting.CurrentCell.RowIndex
            .Txtmgtperson.Text = .dgSmsMgtPhNoSetting.Item(0, LastRow).Value
            .txtmgtPersonNo.Text = .dgSmsMgtPhNoSetting.Item(1, LastRow).Value
            .dgSmsMgtPhNoSetting.Rows.RemoveAt(LastRow)
            .Txtmgtperson.Focus()
        End With
        LastRow = Nothing
    End Sub
    ''' <summary>
    ''' Returns True as soon as a row's trimmed column 0 equals the trimmed name in Txtmgtperson.
    ''' With an empty grid the loop never runs and the result stays False. Errors are ignored, so a
    ''' failing row comparison does not stop the call.
    ''' </summary>
    Public Function JK_CheckDupMgtParty() As Boolean 'E0833-SMS Setting Box Changes
        On Error Resume Next
        Dim MgtPerson As String = String.Empty
        Dim i As Integer
        With JK_FormSmsSetting
            JK_CheckDupMgtParty = False
            MgtPerson = .Txtmgtperson.Text.Trim()
            For i = 0 To .dgSmsMgtPhNoSetting.RowCount - 1
                If .dgSmsMgtPhNoSetting.Item(0, i).Value.ToString().Trim() = MgtPerson Then
                    JK_CheckDupMgtParty = True
                    Exit For
                End If
            Next
        End With
        MgtPerson = Nothing
        i = 0
    End Function

    ''' <summary>
    ''' Inserts one mailsmssetting row for each row of the given grid, reading columns 0 to 15 by
    ''' position, so the grid's column order must match. It deletes nothing itself, because
    ''' JK_SaveSMSSetting261113 clears the table before calling it. Any exception ends the loop, so
    ''' rows after a failing one are not saved.
    ''' </summary>
    Public Sub JK_SaveSMSSettingdgSMSmsgSetting(ByVal s As DataGridView)   '04/10/14 Requirement-SMS/Mail setting Option
        Dim Cn As New Connection
        Cn.ConnectionString = pms.G_Con.ConnectionString
        Cn.Open()


        Dim stringSql As String = String.Empty
        Dim SeriesName As String = String.Empty 'E0833-SMS Setting Box Changes
        Dim SmsToMgt As String = String.Empty
        Dim RowCnt As Integer = 0
        Dim InstantMsg As Byte = 0
        Dim SenderName As String = String.Empty
        Dim EntityId As String = String.Empty
        Dim TemplateId As String = String.Empty
        Try
            ' Per-row values are reset at the top of each pass so nothing carries over from the
            ' previous row.
            For RowCnt = 0 To s.RowCount - 1 'E0833-SMS Setting Box Changes
                SeriesName = "" 'E0833-SMS Setting Box Changes
                SmsToMgt = ""
                InstantMsg = 0 'E0833-SMS Setting Box Changes
                ' Column 12 gives 1 only when its text is YES in any case: "yes" gives 1, while
                ' "No" or an empty cell gives 0.
                InstantMsg = IIf(IIf(s.Rows(RowCnt).Cells(12).Value = Nothing, "", s.Rows(RowCnt).Cells(12).Value).ToString().ToUpper() = "YES", 1, 0) ' E0833-SMS Setting Box Changes
                Dim SMSsetting As Integer = 0
                ' A zero or non-numeric column 0 value compares equal to False and gives 0. Any
                ' non-zero number gives 1.
                If Val(s.Rows(RowCnt).Cells(0).Value) = False Then
                    SMSsetting = 0
                Else
                    SMSsetting = 1
                End If
                SeriesName = IIf(s.Rows(RowCnt).Cells(3).Value Is Nothing, "", s.Rows(RowCnt).Cells(3).Value)
                SenderName = IIf(s.Rows(RowCnt).Cells(13).Value Is Nothing, "", s.Rows(RowCnt).Cells(13).Value)
                EntityId = IIf(s.Rows(RowCnt).Cells(14).Value Is Nothing, "", s.Rows(RowCnt).Cells(14).Value)
                TemplateId = If(s.Rows(RowCnt).Cells(15).Value Is Nothing, "", s.Rows(RowCnt).Cells(15).Value)
                ' Trims columns 6 to 11 and joins them with commas into one field. For example,
                ' YES, NO, NO, NO, NO, ALL give "YES,NO,NO,NO,NO,ALL".
                SmsToMgt = Replace(Trim(IIf(s.Rows(RowCnt).Cells(6).Value Is Nothing, "", s.Rows(RowCnt).Cells(6).Value)), "", "NO") & "," &
                    Replace(Trim(IIf(s.Rows(RowCnt).Cells(7).Value Is Nothing, "", s.Rows(RowCnt).Cells(7).Value)), "", "NO") & "," &
                    Replace(Trim(IIf(s.Rows(RowCnt).Cells(8).Value Is Nothing, "", s.Rows(RowCnt).Cells(8).Value)), "", "NO") & "," &
                    Replace(Trim(IIf(s.Rows(RowCnt).Cells(9).Value Is Nothing, "", s.Rows(RowCnt).Cells(9).Value)), "", "NO") & "," &
                    Replace(Trim(IIf(s.Rows(RowCnt).Cells(10).Value Is Nothing, "", s.Rows(RowCnt).Cells(10).Value)), "", "NO") & "," &
                    Replace(Trim(IIf(s.Rows(RowCnt).Cells(11).Value Is Nothing, "", s.Rows(RowCnt).Cells(11).Value)), "", "ALL")
                Dim SmsType As String = IIf(s.Rows(RowCnt).Cells(1).Value Is Nothing, "", s.Rows(RowCnt).Cells(1).Value)
                Dim SmsFormName As String = IIf(s.Rows(RowCnt).Cells(2).Value Is Nothing, "", s.Rows(RowCnt).Cells(2).Value)
                Dim SmsOption As String = IIf(s.Rows(RowCnt).Cells(4).Value Is Nothing, "", s.Rows(RowCnt).Cells(4).Value)
                Dim TextMessage As String = IIf(s.Rows(RowCnt).Cells(5).Value Is Nothing, "", s.Rows(RowCnt).Cells(5).Value)
                ' SMSsetting and InstantMsg are numbers and go in unquoted. Every string column is
                ' quoted, with its apostrophes doubled.
                stringSql = "insert into mailsmssetting (smstype,smsformname,smsoption,smsmessagetext,smsSentOption,seriesname,smstomgt,Instantsms,SenderName,EntityId,TemplateId) values " & _
                    "('" & Replace(SmsType, "'", "''") & "','" & Replace(SmsFormName, "'", "''") & "','" & Replace(SmsOption, "'", "''") & "','" & Replace(TextMessage, "'", "''") & "'," & SMSsetting & "," & _
                    "'" & Replace(SeriesName, "'", "''") & "','" & Replace(SmsToMgt, "'", "''") & "'," & InstantMsg & ",'" & Replace(SenderName, "'", "''") & "','" & Replace(EntityId, "'", "''") & "','" & Replace(TemplateId, "'", "''") & "'   )"
                Cn.Execute(stringSql)
            Next
        Catch ex As System.Exception
            ' The exception is caught and discarded, and no message or log entry is written.
            ex = ex
        End Try
    End Sub
    ''' <summary>
    ''' Saves the whole settings form in a fixed order: the mailsms row, then the message grid, then
    ''' the management numbers, then the short codes. Any runtime error jumps to err_Renamed, which
    ''' logs it and then either retries or continues with the next statement.
    ''' </summary>
    Public Sub JK_SaveSMSSetting261113() 'E0833-SMS Setting Box Changes
        On Error GoTo err_Renamed
        Dim stringSql As String = String.Empty
        Dim con As New Connection
        con.ConnectionString = pms.G_Con.ConnectionString
        con.Open()

        Dim str As String = String.Empty
        Dim strMay As String = String.Empty
        Dim strObbevio As String = String.Empty 'E0833-SMS Setting Box Changes
        Dim strCc As String = String.Empty
        Dim strBcc As String = String.Empty
        str = ""
        Dim rs As New Recordset
        Dim strTestSMSmessage As String = String.Empty
        Dim i As Integer
        Dim SmsType As String = String.Empty
        Dim SmsFormName As String = String.Empty
        Dim InstantMsg As Byte = 0
        Dim j As Integer
        Dim SmsOption As String = String.Empty
        Dim TextMessage As String = String.Empty
        Dim SMsSentOption As String = String.Empty
        Dim strSql As String = String.Empty
        Dim ToMgtPers As String = String.Empty 'E0833-SMS Setting Box Changes
        Dim ToMgtPersNo As String = String.Empty
        Dim k As Integer, TagRow As Integer, m As Integer
        Dim rsCheck As New Recordset
        With JK_FormSmsSetting
            ' Check5 to Check8 become four YES/NO flags, which are stored in mailsms.smstomgt. For
            ' example, ticking only Check5 gives "YES,NO,NO,NO".
            If .Check5.Checked = True Then
                strMay = "YES"
            Else
                strMay = "NO"
            End If

            If .Check6.Checked = True Then
                strObbevio = "YES"
            Else
                strObbevio = "NO"
            End If
            If .Check7.Checked = True Then
                strCc = "YES"
            Else
                strCc = "NO"
            End If
            If .Check8.Checked = True Then
                strBcc = "YES"
            Else
                strBcc = "NO"
            End If
            str = strMay & "," & strObbevio & "," & strCc & "," & strBcc
            stringSql = "select smsurl,smsfield from mailsms "
            ' The static cursor is used only to learn whether mailsms already has a row.
            rs.Open(stringSql, con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)

            ' The test SMS field stores the two text boxes joined by a colon, so "abc" and "xyz"
            ' give "abc:xyz".
            strTestSMSmessage = .Text18.Text & ":" & .TxtMgt.Text
            If rs.RecordCount > 0 Then
                ' The update has no WHERE clause, so every existing mailsms row receives the same
                ' values.
                stringSql = "Update mailsms set smsurl='" & Replace(.txtSMSProviderUrl.Text, "'", "''") & "',smsfield='" & Replace(strTestSMSmessage, "'", "''") & "', smstomgt='" & str & "'" '04/10/14 Requirement-SMS/Mail setting Option
                con.Execute(stringSql)
            Else
                stringSql = "insert into mailsms (smsurl,smsfield,smstomgt)" & "values('" & Replace(.txtSMSProviderUrl.Text, "'", "''") & "','" & Replace(strTestSMSmessage, "'", "''") & "','" & str & "')" '04/10/14 Requirement-SMS/Mail setting Option
                con.Execute(stringSql)
            End If
            rs.Close()

            ' All message settings are deleted and rebuilt from dgSMSmsgSetting, so rows removed
            ' from the grid also disappear from the table.
            stringSql = "delete * from mailsmssetting"
            con.Execute(stringSql)
            JK_SaveSMSSettingdgSMSmsgSetting(JK_FormSmsSetting.dgSMSmsgSetting)

            ' Save MgtPerson for SMS *********************************************************
            For k = 0 To .dgSmsMgtPhNoSetting.RowCount - 1
                ' Only column 1 (the number) is kept, and it passes through Val, so its numeric
                ' form is stored. The first row starts the list and later rows are appended after
                ' a comma, so rows 111 and 222 give "111,222".
                ToMgtPersNo = Val(.dgSmsMgtPhNoSetting.Item(1, k).Value())
                If (ToMgtPers = "") Then
                    ToMgtPers = Val(.dgSmsMgtPhNoSetting.Item(1, k).Value())
                Else
                    ToMgtPers = ToMgtPers + "," + ToMgtPersNo
                End If
            Next
            ' The MGTPERSONALFORSMS row in Parameter2 is replaced by a delete followed by an
            ' insert, using the shared pms.G_Con connection rather than con. An empty grid stores
            ' an empty string.
            strSql = "delete *  from Parameter2 where FieldName1='" & "MGTPERSONALFORSMS" & "'"
            pms.G_Con.Execute(strSql)
            strSql = ""
            strSql = "insert into parameter2(FieldName1,FiledValue2)" & "values('" & "MGTPERSONALFORSMS" & "','" & ToMgtPers & "')"
            pms.G_Con.Execute(strSql)

            ' Save Tag for SMS *********************************************************
            strSql = ""
            For TagRow = 0 To .dgSMSTag.RowCount - 1
                ' The short code is matched after trimming and upper-casing, with its apostrophes
                ' doubled.
                strSql = "select * from smsshortcode where shortcode='" & Replace(UCase(LTrim(RTrim(.dgSMSTag.Item(0, TagRow).Value))), "'", "''") & "'"
                rsCheck.Open(strSql, con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockPessimistic)
                m = rsCheck.RecordCount
                If (m > 0) Then
                    ' An existing description is kept, and only a NULL one is filled from column
                    ' 1. Type and InvoiceType are always overwritten, and an empty column 3 stores
                    ' NULL.
                    If IsDBNull(rsCheck.Fields("description").Value) = True Then
                        rsCheck.Fields("description").Value = .dgSMSTag.Item(1, TagRow).Value.ToString().Trim()
                    End If
                    rsCheck.Fields("type").Value = Val(.dgSMSTag.Item(2, TagRow).Value)
                    If .dgSMSTag.Item(3, TagRow).Value.ToString().Trim() = "" Then
                        rsCheck.Fields("InvoiceType").Value = DBNull.Value
                    Else
                        rsCheck.Fields("InvoiceType").Value = .dgSMSTag.Item(3, TagRow).Value.ToString().Trim()
                    End If
                    rsCheck.UpdateBatch(AffectEnum.adAffectCurrent)
                Else
                    ' A short code that is not found is added using its trimmed text as entered,
                    ' without upper-casing.
                    rsCheck.AddNew()
                    rsCheck.Fields("shortcode").Value = .dgSMSTag.Item(0, TagRow).Value.ToString().Trim()
                    If IsDBNull(rsCheck.Fields("description").Value) = True Then
                        rsCheck.Fields("description").Value = Convert.ToString(.dgSMSTag.Item(1, TagRow).Value).Trim()
                    End If
                    rsCheck.Fields("type").Value = Val(.dgSMSTag.Item(2, TagRow).Value)
                    If .dgSMSTag.Item(3, TagRow).Value.ToString().Trim() = "" Then
                        rsCheck.Fields("InvoiceType").Value = DBNull.Value
                    Else
                        rsCheck.Fields("InvoiceType").Value = .dgSMSTag.Item(3, TagRow).Value.ToString().Trim()
                    End If
                    rsCheck.Update()
                End If
                ' The recordset is closed on every pass so the next Open on the same object can
                ' succeed.
                If Not (rsCheck Is Nothing) Then rsCheck.Close()
            Next

            If Not (con Is Nothing) Then con.Close()
        End With

        ' The handler's Resume Next also leads here, so this message appears even after a step has
        ' failed and been logged.
        MsgBox("SMS/Mail Setting has been updated successfully!", MsgBoxStyle.Information, "PMS MAIL/SMS")

        stringSql = Nothing
        con = Nothing
        str = Nothing
        strMay = Nothing
        strObbevio = Nothing
        strCc = Nothing
        strBcc = Nothing
        rs = Nothing
        strTestSMSmessage = Nothing
        i = Nothing
        SmsType = Nothing
        SmsFormName = Nothing
        j = Nothing
        strSql = Nothing
        ToMgtPers = Nothing
        ToMgtPersNo = Nothing
        k = Nothing
        TagRow = Nothing
        m = Nothing
        rsCheck = Nothing
        Exit Sub
err_Renamed:
        ' Builds a stack trace from the current error so it can be written to the log.
        Dim v As Object = New StackTrace(Err.GetException(), True)
        ' The last eight characters of the trace text are logged after "LN:".
        Dim line As String = Microsoft.VisualBasic.Strings.Right(v.ToString, 8)
        Dim strFunName As String = String.Empty
        ' Each frame overwrites strFunName, so it ends up holding only the last frame's method
        ' name.
        For Each sf As StackFrame In v.GetFrames
            strFunName = sf.GetMethod.Name & vbNewLine
        Next
        ' For a lock or update-conflict message, the error is logged and Resume retries the
        ' failing statement after a two-second pause. This repeats for as long as the same error
        ' recurs.
        If Err.Description.Contains("currently locked") Or Err.Description.Contains("Could Not update") Then
            My.Computer.FileSystem.WriteAllText(Application.StartupPath & "\operation\errorlog\MailSmsSettingSaveErr.txt", "  LN: -" & line & Err.Number.ToString & " -Run Time Ex:(" & Err.Description & ") Fun:" & strFunName & vbNewLine, False)
            System.Threading.Thread.Sleep(2000)
            Resume
        End If
        ' Any other error is logged and execution carries on at the next statement. The log file
        ' is rewritten each time, so it holds only the latest entry.
        My.Computer.FileSystem.WriteAllText(Application.StartupPath & "\operation\errorlog\MailSmsSettingSaveErr.txt", "  LN: -" & line & Err.Number.ToString & " -Run Time Ex:(" & Err.Description & ") Fun:" & strFunName & vbNewLine, False)
        Resume Next
    End Sub
End Module
