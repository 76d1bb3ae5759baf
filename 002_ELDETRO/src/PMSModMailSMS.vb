' Moves mail and SMS settings between the mailsms table and two settings forms. The save routines
' read form controls and write them through a DAO dynaset on pms.Db, adding a row when the table
' is empty and otherwise editing the row the dynaset opens on. The load routines read the same
' table through ADODB on G_Con and fill the form controls, optionally overriding the subject,
' message and attachment name. The password goes through pmsEncrypt on save and pmsDecrypt on
' load, so the two must stay paired. All routines but AddEmailFromParty log failures to
' MailSmsSettingSaveErr.txt, retry after two seconds on lock or update errors, and otherwise carry
' on at the next statement.
Option Strict Off
Option Explicit On


Imports System.Web.Mail
Imports System.Data.OleDb
Imports System.IO.Ports
Imports ADODB
Partial Module PMSModMailSMS

    ''' <summary>
    ''' Saves the PmsFrmMailSms settings into mailsms. The values written here are read back by
    ''' MailDefault, so any field name changed on one side must change on the other.
    ''' </summary>
    Public Sub MailSMSAccept()
        On Error GoTo Err_Renamed
        Dim count As Integer
        Dim ldynaset As Microsoft.Office.Interop.Access.Dao.Recordset
        With PmsFrmMailSms
            Dim lCondition As String = String.Empty
            lCondition = "Select * From mailsms"
            ' A dynaset is opened because it can be edited; the AddNew or Edit buffer below is
            ' committed only by Update.
            ldynaset = pms.Db.OpenRecordset(lCondition, Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
            count = ldynaset.RecordCount
            ' RecordCount is used only to tell an empty table from a non-empty one. With zero rows
            ' a new row is added; otherwise Edit changes the row the dynaset opened on, which is
            ' the first one, so a single settings row is kept and overwritten.
            If count = 0 Then
                ldynaset.AddNew()
            Else
                ldynaset.Edit()
            End If

            ldynaset.Fields("email_id").Value = .Text28.Text.Trim
            ' The trim applies to the encrypted output, not to the typed password, so leading or
            ' trailing spaces in the password are kept and encrypted.
            ldynaset.Fields("Password").Value = pmsEncrypt(.Text27.Text).Trim
            ldynaset.Fields("Smtp_Server").Value = .Text26.Text.Trim
            ldynaset.Fields("Pop_Server").Value = .Text25.Text.Trim
            ' Val reads the leading number and ignores the rest, so "587abc" is stored as "587",
            ' while an empty or non-numeric entry is stored as "0".
            ldynaset.Fields("SMTPPort").Value = Val(.Text2.Text).ToString.Trim
            ' DAO field names are not case-sensitive, so "SSL" and "ssl" refer to the same column,
            ' which holds 1 for checked and 0 for unchecked.
            If .Check2.Checked = True Then
                ldynaset.Fields("SSL").Value = 1
            Else
                ldynaset.Fields("ssl").Value = 0
            End If
            ' Option6 gives XLS and Option5 gives PDF. When neither is checked the value falls
            ' back to XLS, so the column is always set to one of these two values, which
            ' MailDefault turns into a file extension.
            If .Option6.Checked = True Then
                ldynaset.Fields("Attachtype").Value = "XLS"
            ElseIf .Option5.Checked = True Then
                ldynaset.Fields("Attachtype").Value = "PDF"
            Else
                ldynaset.Fields("Attachtype").Value = "XLS"
            End If
            ' The three default texts are stored as plain text, without trimming.
            ldynaset.Fields("defaultsubject").Value = .defaultsubjectRichTextBox.Text
            ldynaset.Fields("defaultmailtext").Value = .defaultmailRichTextBox.Text
            ldynaset.Fields("defaultfooter").Value = .defaultfooterRichTextBox.Text
            If .Check4.Checked = True Then
                ldynaset.Fields("sendfooter").Value = 1
            Else
                ldynaset.Fields("sendfooter").Value = 0
            End If
            ' Update commits the buffered changes. If an earlier field assignment failed, Resume
            ' Next in the handler still brings execution here, so the row is saved with that field
            ' unchanged.
            ldynaset.Update()
            If Not ldynaset Is Nothing Then ldynaset.Close()
        End With
        ldynaset = Nothing
        count = 0
        Exit Sub
Err_Renamed:
        ' Right(...,8) keeps the last eight characters of the stack trace text as the line marker
        ' in the log. The loop overwrites Str_errfun on each pass, so only the last frame's method
        ' name is logged.
        Dim st As New StackTrace(Err.GetException, True)
        Dim lLineNumber As String = ""
        lLineNumber = Right(st.ToString, 8)
        Dim Str_errfun As String = String.Empty
        For Each sf As StackFrame In st.GetFrames
            Str_errfun = sf.GetMethod.Name & vbNewLine
        Next
        ' For lock or update failures the log file is overwritten (append is False), the thread
        ' waits two seconds, and Resume runs the failing statement again. This repeats for as long
        ' as the same error keeps recurring.
        If Err.Description.Contains("currently locked") Or Err.Description.Contains("Could not update") Then

            My.Computer.FileSystem.WriteAllText(Application.StartupPath & "\operation\errorlog\MailSmsSettingSaveErr.txt", "  LN: -" & lLineNumber & Err.Number.ToString & " -Run Time Ex:(" & Err.Description & ") Fun:" & Str_errfun & vbNewLine, False)
            System.Threading.Thread.Sleep(2000)
            Resume
        End If
        ' Any other error is logged, replacing the previous log contents, and Resume Next skips
        ' the failing statement and continues the save.
        My.Computer.FileSystem.WriteAllText(Application.StartupPath & "\operation\errorlog\MailSmsSettingSaveErr.txt", "  LN: -" & lLineNumber & Err.Number.ToString & " -Run Time Ex:(" & Err.Description & ") Fun:" & Str_errfun & vbNewLine, False)
        Resume Next
    End Sub
    ''' <summary>
    ''' Saves the same settings as MailSMSAccept, but from JK_FormEmailSetting. It also stores the
    ''' AuthoriseNoReplyMail flag, and after the row is committed it calls
    ''' SendMailToForNoReplyActivation(1) when that flag is set.
    ''' </summary>
    Public Sub JK_MailSMSAccept()
        On Error GoTo Err_Renamed
        Dim count As Integer
        Dim ldynaset As Microsoft.Office.Interop.Access.Dao.Recordset
        With JK_FormEmailSetting
            Dim lCondition As String = String.Empty
            lCondition = "Select * From mailsms"
            ldynaset = pms.Db.OpenRecordset(lCondition, Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
            count = ldynaset.RecordCount
            If count = 0 Then
                ldynaset.AddNew()
            Else
                ldynaset.Edit()
            End If

            ldynaset.Fields("email_id").Value = .Text28.Text.Trim
            ldynaset.Fields("Password").Value = pmsEncrypt(.Text27.Text).Trim
            ldynaset.Fields("Smtp_Server").Value = .Text26.Text.Trim
            ldynaset.Fields("Pop_Server").Value = .Text25.Text.Trim
            ldynaset.Fields("SMTPPort").Value = Val(.Text2.Text).ToString.Trim
            If .Check2.Checked = True Then
                ldynaset.Fields("SSL").Value = 1
            Else
                ldynaset.Fields("ssl").Value = 0
            End If
            If .Option6.Checked = True Then
                ldynaset.Fields("Attachtype").Value = "XLS"
            ElseIf .Option5.Checked = True Then
                ldynaset.Fields("Attachtype").Value = "PDF"
            Else
                ldynaset.Fields("Attachtype").Value = "XLS"
            End If
            ldynaset.Fields("defaultsubject").Value = .defaultsubjectRichTextBox.Text
            ldynaset.Fields("defaultmailtext").Value = .defaultmailRichTextBox.Text
            ldynaset.Fields("defaultfooter").Value = .defaultfooterRichTextBox.Text
            If .Check4.Checked = True Then
                ldynaset.Fields("sendfooter").Value = 1
            Else
                ldynaset.Fields("sendfooter").Value = 0
            End If
            ' Stored as 1 or 0; JK_MailDefault reads it back into cbNoReply.
            If .cbNoReply.Checked = True Then
                ldynaset.Fields("AuthoriseNoReplyMail").Value = 1
            Else
                ldynaset.Fields("AuthoriseNoReplyMail").Value = 0
            End If
            ldynaset.Update()
            If Not ldynaset Is Nothing Then ldynaset.Close()
            ' This call comes after Update and Close, so the flag is already in the table when
            ' SendMailToForNoReplyActivation runs.
            If .cbNoReply.Checked = True Then
                SendMailToForNoReplyActivation(1)
            End If
        End With
        ldynaset = Nothing
        count = 0
        Exit Sub
Err_Renamed:
        Dim st As New StackTrace(Err.GetException, True)
        Dim lLineNumber As String = ""
        lLineNumber = Right(st.ToString, 8)
        Dim Str_errfun As String = String.Empty
        For Each sf As StackFrame In st.GetFrames
            Str_errfun = sf.GetMethod.Name & vbNewLine
        Next
        If Err.Description.Contains("currently locked") Or Err.Description.Contains("Could not update") Then

            My.Computer.FileSystem.WriteAllText(Application.StartupPath & "\operation\errorlog\MailSmsSettingSaveErr.txt", "  LN: -" & lLineNumber & Err.Number.ToString & " -Run Time Ex:(" & Err.Description & ") Fun:" & Str_errfun & vbNewLine, False)
            System.Threading.Thread.Sleep(2000)
            Resume
        End If
        My.Computer.FileSystem.WriteAllText(Application.StartupPath & "\operation\errorlog\MailSmsSettingSaveErr.txt", "  LN: -" & lLineNumber & Err.Number.ToString & " -Run Time Ex:(" & Err.Description & ") Fun:" & Str_errfun & vbNewLine, False)
        Resume Next
    End Sub
    ''' <summary>
    ''' Builds a party lookup query limited to parties with a non-blank email, along with its column
    ''' layout. It then drops the last character of P_Nbox's text when that text is not blank, for
    ''' example "abc;" becomes "abc".
    ''' </summary>
    Public Function AddEmailFromParty(ByRef P_Nbox As System.Windows.Forms.TextBox)
        ' With Resume Next, any failure in this function is ignored and the next statement runs.
        On Error Resume Next
        Dim lStr_SqlString As String = String.Empty
        Dim lOpbal As String = String.Empty
        lOpbal = "'0'"
        Dim strHeadings As String = String.Empty
        Dim strWidth As String = String.Empty
        Dim strVisible As String = String.Empty
        Dim strFormat As String = String.Empty


        ' The headings, widths and visibility flags are comma lists matched by position to the six
        ' selected columns: Pcode gets width 1000, NAME gets 3000, and so on.
        strHeadings = "PCODE,PARTY NAME,ADDRESS,CITY,EMAIL,GROUP"
        strWidth = "1000,3000,3500,3000,3000,2000"
        strVisible = "1,1,1,1,1,1"

        ' The left join keeps parties that have no matching group, with GroupName as Null. The
        ' length test removes emails that are empty, all spaces or Null, because Len of Null is
        ' Null and fails the comparison.
        lStr_SqlString = "SELECT party.Pcode AS Pcode, Party.pname AS [NAME],Party.Address1 AS [Address],Party.City AS [City], " & _
                         "Party.email AS EMail,Groupaccount.groupname as GroupName " & _
                         "from Party left Join GroupAccount on Party.Accounttype = Groupaccount.groupaccno " & _
                         " Where len(ltrim(rtrim(party.email))) > 0 order By pname"
        ' Mid from position 1 for Len-1 characters removes exactly one trailing character. The
        ' blank check keeps Len-1 from reaching -1 on empty text.
        If P_Nbox.Text.Trim <> "" Then
            P_Nbox.Text = Mid(P_Nbox.Text, 1, Len(P_Nbox.Text) - 1)
        End If
        lStr_SqlString = Nothing
        strWidth = Nothing
        strVisible = Nothing
        lOpbal = Nothing
        strFormat = Nothing
    End Function
    ''' <summary>
    ''' Builds a mobile number lookup for parties. The party column that holds mobile numbers is not
    ''' fixed; it is read from mailsms.smsfield and inserted into the SQL. SMSType chooses between
    ''' all parties and the "SALES OUTSTANDING" list.
    ''' </summary>
    Public Function AddMobileNoFromParty(ByRef P_Nbox As System.Windows.Forms.TextBox, Optional ByRef SMSType As Object = Nothing)

        On Error GoTo ErrHand
        Dim lStr_SqlString As String = String.Empty
        Dim CPcode As String = String.Empty
        Dim count As Double
        Dim RecCount As Integer
        Dim SmsField As String = String.Empty
        Dim lOpbal As String = String.Empty
        Dim RecCount_ProsTable As Integer
        Dim strHeadings As String = String.Empty
        Dim strWidth As String = String.Empty
        Dim strVisible As String = String.Empty
        Dim strFormat As String = String.Empty
        Dim rsSearch As New ADODB.Recordset
        Dim Rec_Outstanding As New ADODB.Recordset
        Dim MailSmsStructure As String = String.Empty
        MailSmsStructure = "Select * From mailsms"
        ' A static cursor is used so that RecordCount returns the real row count rather than -1.
        rsSearch.Open(MailSmsStructure, G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
        RecCount_ProsTable = rsSearch.RecordCount
        If RecCount_ProsTable > 0 Then
            ' If smsfield is Null, CStr raises an error. The handler logs it and resumes at the
            ' next statement, SmsField stays empty, and no query is built.
            SmsField = CStr(rsSearch.Fields("smsfield").Value)
            If SmsField <> "" Then
                ' SMSType is an untyped Object with Option Strict Off, so an omitted argument
                ' (Nothing) compares equal to "" and takes the all-parties branch. Any value other
                ' than "" or "SALES OUTSTANDING" builds nothing.
                If SMSType = "" Then
                    lOpbal = "'0'"
                    strHeadings = "PCODE,PARTY NAME,ADDRESS,CITY,MOBILE NO,GROUP"
                    strWidth = "1000,3000,3500,3000,3000,2000"
                    strVisible = "1,1,1,1,1,1"
                    lStr_SqlString = "SELECT party.Pcode AS Pcode, Party.pname AS [NAME],Party.Address1 AS [Address],Party.City AS [City], " &
                                     "Party." & SmsField & "  AS Mobile,Groupaccount.groupname as GroupName " &
                                     "from Party left Join GroupAccount on Party.Accounttype = Groupaccount.groupaccno " &
                                     " Where len(ltrim(rtrim(party." & SmsField & "))) > 0 order By pname"
                ElseIf SMSType = "SALES OUTSTANDING" Then
                    Dim strFetchParty As String = String.Empty
                    ' Picks parties with ACCOUNTTYPE 1 that have a non-blank value in the
                    ' configured mobile column.
                    strFetchParty = "Select PCODE FROM PARTY WHERE ACCOUNTTYPE =1 And len(ltrim(rtrim(party." & SmsField & "))) > 0 "
                    Rec_Outstanding.Open(strFetchParty, G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
                    RecCount = 0
                    RecCount = Rec_Outstanding.RecordCount
                    If RecCount > 0 Then
                        Rec_Outstanding.MoveFirst()
                        Do While Rec_Outstanding.EOF = False
                            count = 0
                            If count > 0 Then
                                ' CPcode is built as a comma-separated list for the SQL IN clause:
                                ' the first code on its own, and each later code with a comma in
                                ' front, for example 12 and then 12,15.
                                If CPcode = "" Then
                                    CPcode = CStr(Rec_Outstanding.Fields("pcode").Value)
                                Else
                                    CPcode = CPcode & "," & Rec_Outstanding.Fields("pcode").Value
                                End If
                            End If
                            Rec_Outstanding.MoveNext()
                        Loop
                    End If
                    strHeadings = "PCODE,PARTY NAME,ADDRESS,CITY,MOBILE NO,GROUP"
                    strWidth = "1000,3000,3500,3000,3000,2000"
                    strVisible = "1,1,1,1,1,1"
                    ' The same column layout and filter as the all-parties query, further limited
                    ' to the party codes collected in CPcode.
                    lStr_SqlString = "SELECT party.Pcode AS Pcode, Party.pname AS [NAME],Party.Address1 AS [Address],Party.City AS [City], " &
                                     "Party." & SmsField & "  AS Mobile,Groupaccount.groupname as GroupName " &
                                     "from Party left Join GroupAccount on Party.Accounttype = Groupaccount.groupaccno " &
                                     " Where len(ltrim(rtrim(party." & SmsField & "))) > 0 " &
                                     " And pcode in (" & CPcode & ") order By pname"
                End If
            End If
        End If
        If P_Nbox.Text.Trim <> "" Then
        End If
        CPcode = Nothing
        count = 0
        RecCount = 0
        lStr_SqlString = Nothing
        SmsField = Nothing
        RecCount_ProsTable = 0
        lOpbal = Nothing
        strHeadings = Nothing
        strWidth = Nothing
        strVisible = Nothing
        strFormat = Nothing
        rsSearch = Nothing
        Exit Function
' This handler works like the one in MailSMSAccept: it retries on lock or update errors and
' otherwise logs the error and moves to the next statement.
ErrHand:
        Dim st As New StackTrace(Err.GetException, True)
        Dim lLineNumber As String = ""
        lLineNumber = Right(st.ToString, 8)
        Dim Str_errfun As String = String.Empty
        For Each sf As StackFrame In st.GetFrames
            Str_errfun = sf.GetMethod.Name & vbNewLine
        Next
        If Err.Description.Contains("currently locked") Or Err.Description.Contains("Could not update") Then

            My.Computer.FileSystem.WriteAllText(Application.StartupPath & "\operation\errorlog\MailSmsSettingSaveErr.txt", "  LN: -" & lLineNumber & Err.Number.ToString & " -Run Time Ex:(" & Err.Description & ") Fun:" & Str_errfun & vbNewLine, False)
            System.Threading.Thread.Sleep(2000)
            Resume
        End If
        My.Computer.FileSystem.WriteAllText(Application.StartupPath & "\operation\errorlog\MailSmsSettingSaveErr.txt", "  LN: -" & lLineNumber & Err.Number.ToString & " -Run Time Ex:(" & Err.Description & ") Fun:" & Str_errfun & vbNewLine, False)
        Resume Next
    End Function
    ''' <summary>
    ''' Fills PmsFrmMailSms from mailsms, including the COM port and the default SMS option. The
    ''' parameters are untyped, and Nothing compares equal to "", so an omitted subject, message or
    ''' attachment leaves that control as it was.
    ''' </summary>
    Public Function MailDefault(Optional ByRef LbLSubject = Nothing, Optional ByRef AttachFile = Nothing, Optional ByRef MailMessage = Nothing)
        On Error GoTo ErrHand
        Dim count As Integer
        Dim rsset As ADODB.Recordset
        Dim MailSMs As PmsFrmMailSms
        MailSMs = PmsFrmMailSms
        rsset = New ADODB.Recordset
        Dim lCondition As String = String.Empty
        lCondition = "Select * From mailsms"
        rsset.Open(lCondition, G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
        count = rsset.RecordCount
        If count > 0 Then


            ' defsms equal to 1 selects Option4; any other value selects Option3.
            MailSMs.Text11.Text = rsset.Fields("comport").Value
            If rsset.Fields("defsms").Value = 1 Then
                MailSMs.Option4.Checked = True
            Else
                MailSMs.Option3.Checked = True
            End If
            MailSMs.Text3.Text = rsset.Fields("email_id").Value
            ' The controls filled here (Text3, Text4, Text12, Text1, Check1) are not the same ones
            ' MailSMSAccept reads from (Text28, Text27, Text26, Text2, Check2).
            MailSMs.Text4.Text = pmsDecrypt(rsset.Fields("Password").Value)
            MailSMs.Text12.Text = rsset.Fields("Smtp_Server").Value
            MailSMs.Text1.Text = rsset.Fields("SMTPPort").Value
            If rsset.Fields("SSL").Value = 1 Then
                MailSMs.Check1.Checked = True
            Else
                MailSMs.Check1.Checked = False
            End If
            If LbLSubject <> "" Then
                MailSMs.Text20.Text = CStr(LbLSubject)
            End If
            If MailMessage <> "" Then
                MailSMs.Text10.Text = CStr(MailMessage)
            End If
            ' The extension comes from Attachtype: "Report" becomes "Report.xls" or "Report.pdf".
            ' The comparison is case-sensitive, so any other stored value leaves Text9 unchanged.
            If AttachFile <> "" Then
                If rsset.Fields("Attachtype").Value = "XLS" Then
                    MailSMs.Text9.Text = AttachFile + ".xls"
                ElseIf rsset.Fields("Attachtype").Value = "PDF" Then
                    MailSMs.Text9.Text = AttachFile + ".pdf"
                End If
            End If
        Else
            ' When there is no settings row, only the caller's overrides are applied, and the
            ' attachment always gets ".pdf".
            If LbLSubject <> "" Then
                MailSMs.Text20.Text = CStr(LbLSubject)
            End If
            If MailMessage <> "" Then
                MailSMs.Text10.Text = CStr(MailMessage)
            End If
            If AttachFile <> "" Then
                MailSMs.Text9.Text = AttachFile + ".pdf"
            End If
        End If
        ' The recordset is closed before the references are released, so the connection G_Con
        ' stays open for other callers.
        If Not rsset Is Nothing Then
            rsset.Close()
        End If
        MailSMs = Nothing
        count = 0
        rsset = Nothing
        Exit Function
ErrHand:
        Dim st As New StackTrace(Err.GetException, True)
        Dim lLineNumber As String = ""
        lLineNumber = Right(st.ToString, 8)
        Dim Str_errfun As String = String.Empty
        For Each sf As StackFrame In st.GetFrames
            Str_errfun = sf.GetMethod.Name & vbNewLine
        Next
        ' This retry check looks for "Could Not update" with a capital N. Contains is
        ' case-sensitive, so it matches different text from the check in the save routines.
        If Err.Description.Contains("currently locked") Or Err.Description.Contains("Could Not update") Then

            My.Computer.FileSystem.WriteAllText(Application.StartupPath & "\operation\errorlog\MailSmsSettingSaveErr.txt", "  LN: -" & lLineNumber & Err.Number.ToString & " -Run Time Ex:(" & Err.Description & ") Fun:" & Str_errfun & vbNewLine, False)
            System.Threading.Thread.Sleep(2000)
            Resume
        End If
        My.Computer.FileSystem.WriteAllText(Application.StartupPath & "\operation\errorlog\MailSmsSettingSaveErr.txt", "  LN: -" & lLineNumber & Err.Number.ToString & " -Run Time Ex:(" & Err.Description & ") Fun:" & Str_errfun & vbNewLine, False)
        Resume Next
    End Function
    ''' <summary>
    ''' Works like MailDefault but fills JK_FormEmailSetting. It leaves out the COM port and default
    ''' SMS option, and it also loads AuthoriseNoReplyMail into cbNoReply.
    ''' </summary>
    Public Function JK_MailDefault(Optional ByRef LbLSubject = Nothing, Optional ByRef AttachFile = Nothing, Optional ByRef MailMessage = Nothing)
        On Error GoTo ErrHand
        Dim count As Integer
        Dim rsset As ADODB.Recordset
        Dim MailSMs As JK_FormEmailSetting
        MailSMs = JK_FormEmailSetting
        rsset = New ADODB.Recordset
        Dim lCondition As String = String.Empty
        lCondition = "Select * From mailsms"
        rsset.Open(lCondition, G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
        count = rsset.RecordCount
        If count > 0 Then
            MailSMs.Text3.Text = rsset.Fields("email_id").Value
            MailSMs.Text4.Text = pmsDecrypt(rsset.Fields("Password").Value)
            MailSMs.Text12.Text = rsset.Fields("Smtp_Server").Value
            MailSMs.Text1.Text = rsset.Fields("SMTPPort").Value
            If rsset.Fields("SSL").Value = 1 Then
                MailSMs.Check1.Checked = True
            Else
                MailSMs.Check1.Checked = False
            End If
            If LbLSubject <> "" Then
                MailSMs.Text20.Text = CStr(LbLSubject)
            End If
            If MailMessage <> "" Then
                MailSMs.Text10.Text = CStr(MailMessage)
            End If
            If AttachFile <> "" Then
                If rsset.Fields("Attachtype").Value = "XLS" Then
                    MailSMs.Text9.Text = AttachFile + ".xls"
                ElseIf rsset.Fields("Attachtype").Value = "PDF" Then
                    MailSMs.Text9.Text = AttachFile + ".pdf"
                End If
            End If
            ' MailSMSAccept can add a row without setting AuthoriseNoReplyMail, so the value may
            ' be Null. Null is checked first and treated as unchecked, because comparing Null to 0
            ' would raise an error.
            If IsDBNull(rsset.Fields("AuthoriseNoReplyMail").Value) Then
                MailSMs.cbNoReply.Checked = False
            Else
                If rsset.Fields("AuthoriseNoReplyMail").Value = 0 Then
                    MailSMs.cbNoReply.Checked = False
                Else
                    MailSMs.cbNoReply.Checked = True
                End If
            End If
        Else
            If LbLSubject <> "" Then
                MailSMs.Text20.Text = CStr(LbLSubject)
            End If
            If MailMessage <> "" Then
                MailSMs.Text10.Text = CStr(MailMessage)
            End If
            If AttachFile <> "" Then
                MailSMs.Text9.Text = AttachFile + ".pdf"
            End If
        End If
        If Not rsset Is Nothing Then
            rsset.Close()
        End If
        MailSMs = Nothing
        count = 0
        rsset = Nothing
        Exit Function
' Same logging and retry handler as MailDefault, with the same capitalised "Could Not update"
' check.
ErrHand:
        Dim st As New StackTrace(Err.GetException, True)
        Dim lLineNumber As String = ""
        lLineNumber = Right(st.ToString, 8)
        Dim Str_errfun As String = String.Empty
        For Each sf As StackFrame In st.GetFrames
            Str_errfun = sf.GetMethod.Name & vbNewLine
        Next
        If Err.Description.Contains("currently locked") Or Err.Description.Contains("Could Not update") Then

            My.Computer.FileSystem.WriteAllText(Application.StartupPath & "\operation\errorlog\MailSmsSettingSaveErr.txt", "  LN: -" & lLineNumber & Err.Number.ToString & " -Run Time Ex:(" & Err.Description & ") Fun:" & Str_errfun & vbNewLine, False)
            System.Threading.Thread.Sleep(2000)
            Resume
        End If
        My.Computer.FileSystem.WriteAllText(Application.StartupPath & "\operation\errorlog\MailSmsSettingSaveErr.txt", "  LN: -" & lLineNumber & Err.Number.ToString & " -Run Time Ex:(" & Err.Description & ") Fun:" & Str_errfun & vbNewLine, False)
        Resume Next
    End Function

End Module
