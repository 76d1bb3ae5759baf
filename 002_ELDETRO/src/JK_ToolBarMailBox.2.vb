' A form that gathers mail settings from the database and turns a grid held in tar into an
' attachment when the user presses send. JK_FrmLoad first runs JK_LoadMailcredential, which fills
' the private credential and default fields. It then runs JK_LoadMailSetting, which fills the
' subject, body and footer boxes and can override the attachment kind set by the first call.
' btnsend_Click checks the recipient and subject and calls JK_MakeAttachmentForMail. It then
' builds local subject, body and footer values from the boxes or the stored defaults and steps the
' progress bar to completion.
Imports System.Drawing.Drawing2D
Imports System.ComponentModel
Imports Ionic.Zip
Imports System.Windows.Forms.ComponentModel.Com2Interop
Imports System.IO

Partial Public Class JK_ToolBarMailBox
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Filled by JK_LoadMailcredential from the first MailSMS row, and set to empty strings when
    ''' that table has no rows.
    ''' </summary>
    Private txtEmail_Id As String
    Private txtPassword As String
    Private txtSMTP_Server As String
    Private txtPOP_Server As String
    Private txtSMTPPort As String
    Private txtdefaultsubject As String
    Private txtdefaultmailtext As String
    Private txtdefaultfooter As String
    ''' <summary>
    ''' Attachment kind: 2 gives an .Xls label with the Excel icon and 3 gives .Pdf. Set from
    ''' AttachType first and possibly overwritten by the mailtextsetting row.
    ''' </summary>
    Private attachment As Integer
    ''' <summary>
    ''' Holds 1 only when the SSL column equals 1, otherwise 0.
    ''' </summary>
    Private SSL As Integer
    Private InstantMail As Boolean

    ''' <summary>
    ''' Its runtime type chooses the report routine: an AxMSHFlexGrid goes to one routine and any
    ''' other object goes to the DataGridView variant.
    ''' </summary>
    Public tar As Object
    ''' <summary>
    ''' Must be assigned before JK_LoadMailSetting runs, because its Replace calls on the title are
    ''' not null-guarded.
    ''' </summary>
    Public ReportTitlejk As String

    Private Const cs_dropshadow As Integer = 131072
    ''' <summary>
    ''' Adds the cs_dropshadow bit to the window class style, so the flag takes effect when the
    ''' form's handle is created.
    ''' </summary>
    Protected Overrides ReadOnly Property CreateParams() As CreateParams
        Get
            Dim cp As CreateParams = MyBase.CreateParams
            cp.ClassStyle = cp.ClassStyle Or JK_ToolBarMailBox.cs_dropshadow
            Return cp
        End Get
    End Property

    ''' <summary>
    ''' The order matters: the credential load sets attachment and chefooter first, then the
    ''' mail-text load can replace both from its own row.
    ''' </summary>
    Private Sub JK_FrmLoad()
        On Error Resume Next
        JK_LoadMailcredential()
        JK_LoadMailSetting()
        StatusLoadjk()
    End Sub
    Private Sub StatusLoadjk()
        On Error Resume Next
        ' Lets the interface paint the connection indicator before the form continues.
        pmsMDIInterNetConnection(tspInterNet)
        Application.DoEvents()
    End Sub

    Private Sub JK_LoadMailSetting(Optional ByVal invoicetype As String = "")
        ' This is a shared static setting, so it turns off cross-thread checks for every control
        ' in the process, not only this form.
        System.Windows.Forms.Control.CheckForIllegalCrossThreadCalls = False
        On Error GoTo Errhand
        Dim sql As String
        Dim CN_mail As New ADODB.Connection
        CN_mail.ConnectionString = pms.G_Con.ConnectionString

        CN_mail.Open()
        Dim rsMessage As New ADODB.Recordset
        Dim cmdMessage As New ADODB.Command
        ' With a transaction name, the row is chosen by that name through the positional ?
        ' parameter. Without one, the active row with p_type 3 is used.
        If invoicetype <> "" Then
            sql = "select * from mailtextsetting where [transaction]=? and p_type=3"
            cmdMessage.Parameters.Append(cmdMessage.CreateParameter("transaction", ADODB.DataTypeEnum.adVarWChar, ADODB.ParameterDirectionEnum.adParamInput, 255, Trim(invoicetype)))
        Else
            sql = "select * from mailtextsetting where [active]=-1 and p_type =3"
        End If
        cmdMessage.ActiveConnection = CN_mail
        cmdMessage.CommandText = sql

        ' A static cursor gives a real RecordCount, which the check below depends on; a
        ' forward-only cursor would report -1.
        rsMessage.Open(cmdMessage, , ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)

        If rsMessage.RecordCount > 0 Then
            txtcemsetting.Text = IIf(IsDBNull(rsMessage.Fields("transaction").Value), "", rsMessage.Fields("transaction").Value)
            txtsubject.Text = IIf(IsDBNull(rsMessage.Fields("subject").Value), "", rsMessage.Fields("subject").Value)
            txtcemail.Text = IIf(IsDBNull(rsMessage.Fields("mailtext").Value), "", rsMessage.Fields("mailtext").Value)
            txtfooter.Text = IIf(IsDBNull(rsMessage.Fields("footer").Value), "", rsMessage.Fields("footer").Value)
            chefooter.Checked = IIf(IsDBNull(rsMessage.Fields("sendfooter").Value), "", rsMessage.Fields("sendfooter").Value)
            ' A null attachment column gives "2", which converts to the Integer 2, so Excel naming
            ' is the fallback.
            attachment = IIf(IsDBNull(rsMessage.Fields("attachment").Value), "2", rsMessage.Fields("attachment").Value)
            ' InstantMail is False for null or 0 and True for any other value.
            InstantMail = IIf(IsDBNull(rsMessage.Fields("InstantMail").Value), False, IIf(rsMessage.Fields("InstantMail").Value = 0, False, True))
        Else
            txtsubject.Text = ""
            txtcemail.Text = ""
            txtfooter.Text = ""
            chefooter.Checked = False
            InstantMail = False
        End If

        ' Example: a title of "Sales && Stock||" becomes "Sales & Stock", so with attachment 2 the
        ' label reads six spaces followed by "Sales & Stock.Xls".
        If attachment = 2 Then
            Label9.Image = My.Resources.excelExport
            Label9.Text = "      " & ReportTitlejk.Replace("||", "").Replace("&&", "&").Trim & ".Xls"
        Else
            Label9.Image = My.Resources.pdfexport
            Label9.Text = "      " & ReportTitlejk.Replace("||", "").Replace("&&", "&").Trim & ".Pdf"
        End If

        If Not rsMessage Is Nothing Then rsMessage.Close()
        If Not CN_mail Is Nothing Then CN_mail.Close()

        sql = Nothing
        CN_mail = Nothing
        rsMessage = Nothing
        Exit Sub
Errhand:
        ' The log line joins the last 8 characters of the stack trace text with the error number.
        ' stackfunction ends up holding only the method name of the final frame, because each pass
        ' overwrites it.
        Dim st As Object = New StackTrace(Err.GetException(), True)
        Dim LastLine = Strings.Right(st.ToString, 8)
        Dim stackfunction As String = ""
        For Each frame As StackFrame In st.GetFrames()
            stackfunction = frame.GetMethod.Name & vbNewLine
        Next
        ' Lock or update conflicts are logged, followed by a 2-second wait, and then Resume runs
        ' the failing statement again; this loops until it succeeds. Any other error is logged and
        ' Resume Next skips the statement. The log file is overwritten each time because append is
        ' False.
        If Err.Description.Contains("currently locked") = True Or Err.Description.Contains("Could Not update") = True Then
            My.Computer.FileSystem.WriteAllText(Application.StartupPath & "\operation\errorlog\MailSmsSettingSaveErr.txt", "  LN: -" & LastLine & Err.Number.ToString & " -Run Time Ex:(" & Err.Description & ") Fun:" & stackfunction & vbNewLine, False)
            Threading.Thread.Sleep(2000)
            Resume
        End If
        My.Computer.FileSystem.WriteAllText(Application.StartupPath & "\operation\errorlog\MailSmsSettingSaveErr.txt", "  LN: -" & LastLine & Err.Number.ToString & " -Run Time Ex:(" & Err.Description & ") Fun:" & stackfunction & vbNewLine, False)
        Resume Next
    End Sub

    Private Sub JK_LoadMailcredential()
        On Error GoTo Errhand
        Dim sql As String
        Dim CN As New ADODB.Connection
        CN.ConnectionString = pms.G_Con.ConnectionString

        CN.Open()
        Dim rsMessage As New ADODB.Recordset
        sql = ""
        sql = "select * from MailSMS"
        rsMessage = New ADODB.Recordset
        ' Only the first row of MailSMS is read, so extra rows have no effect.
        rsMessage.Open(sql, CN, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)

        If rsMessage.RecordCount > 0 Then
            txtEmail_Id = IIf(IsDBNull(rsMessage.Fields("Email_Id").Value), "", rsMessage.Fields("Email_Id").Value)
            ' The stored password passes through pmsDecrypt only when it is not null.
            txtPassword = IIf(IsDBNull(rsMessage.Fields("Password").Value), "", pmsDecrypt(rsMessage.Fields("Password").Value))
            txtSMTP_Server = IIf(IsDBNull(rsMessage.Fields("SMTP_Server").Value), "", rsMessage.Fields("SMTP_Server").Value)
            txtPOP_Server = IIf(IsDBNull(rsMessage.Fields("POP_Server").Value), "", rsMessage.Fields("POP_Server").Value)
            txtSMTPPort = IIf(IsDBNull(rsMessage.Fields("SMTPPort").Value), "", rsMessage.Fields("SMTPPort").Value)
            ' Any AttachType other than "XLS" or "PDF" falls back to 2.
            If rsMessage.Fields("AttachType").Value = "XLS" Then
                attachment = 2
            ElseIf rsMessage.Fields("AttachType").Value = "PDF" Then
                attachment = 3
            Else
                attachment = 2
            End If
            If rsMessage.Fields("SSL").Value = 1 Then
                SSL = 1
            Else
                SSL = 0
            End If
            txtdefaultsubject = IIf(IsDBNull(rsMessage.Fields("defaultsubject").Value), "", rsMessage.Fields("defaultsubject").Value)
            txtdefaultmailtext = IIf(IsDBNull(rsMessage.Fields("defaultmailtext").Value), "", rsMessage.Fields("defaultmailtext").Value)
            txtdefaultfooter = IIf(IsDBNull(rsMessage.Fields("defaultfooter").Value), "", rsMessage.Fields("defaultfooter").Value)
            ' This sets the footer checkbox early, and JK_LoadMailSetting overwrites it when a
            ' mailtextsetting row is found.
            If rsMessage.Fields("sendfooter").Value = 1 Then
                chefooter.Checked = True
            Else
                chefooter.Checked = False
            End If
        Else
            txtEmail_Id = ""
            txtPassword = ""
            txtSMTP_Server = ""
            txtPOP_Server = ""
            txtSMTPPort = ""
            txtdefaultsubject = ""
            txtdefaultmailtext = ""
            txtdefaultfooter = ""
        End If

        If Not rsMessage Is Nothing Then rsMessage.Close()
        If Not CN Is Nothing Then CN.Close()

        sql = Nothing
        CN = Nothing
        rsMessage = Nothing
        Exit Sub
Errhand:
        Dim st As Object = New StackTrace(Err.GetException(), True)
        Dim LastLine = Strings.Right(st.ToString, 8)
        Dim stackfunction As String = ""
        For Each frame As StackFrame In st.GetFrames()
            stackfunction = frame.GetMethod.Name & vbNewLine
        Next
        ' Same retry rule as in JK_LoadMailSetting: lock or update conflicts wait and repeat the
        ' statement, while other errors are logged and skipped.
        If Err.Description.Contains("currently locked") = True Or Err.Description.Contains("Could Not update") = True Then
            My.Computer.FileSystem.WriteAllText(Application.StartupPath & "\operation\errorlog\MailSmsSettingSaveErr.txt", "  LN: -" & LastLine & Err.Number.ToString & " -Run Time Ex:(" & Err.Description & ") Fun:" & stackfunction & vbNewLine, False)
            Threading.Thread.Sleep(2000)
            Resume
        End If
        My.Computer.FileSystem.WriteAllText(Application.StartupPath & "\operation\errorlog\MailSmsSettingSaveErr.txt", "  LN: -" & LastLine & Err.Number.ToString & " -Run Time Ex:(" & Err.Description & ") Fun:" & stackfunction & vbNewLine, False)
        Resume Next
    End Sub

    Private Sub Label16_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label16.Click
        On Error Resume Next
        Me.Close()
    End Sub

    Public Sub JK_MakeAttachmentForMail()
        On Error GoTo Errhand
        Dim Title As String = ""
        ' A doubled ampersand is collapsed so the report title shows a single "&".
        Title = Me.ReportTitlejk.Replace("&&", "&")
        If TypeOf tar Is AxMSHierarchicalFlexGridLib.AxMSHFlexGrid Then
            JK_FormattedGridPrintPreview("grid_WithFormat.rpt", tar, Title, 1, 1, 0, 1, 0, "", 0, 1)
        Else
            JK_FormattedGridPrintPreviewOnDgv("grid_WithFormat.rpt", tar, Title, 1, 1, 0, 1, 0, "", 0, 1)
        End If
        Exit Sub
Errhand:
        MsgBox(Err.Description, vbInformation, "PMS")
        Resume Next
    End Sub

    ''' <summary>
    ''' Copied into the local attachfile during send.
    ''' </summary>
    Private attFileName As String
    ''' <summary>
    ''' Deleted and cleared in the send error path.
    ''' </summary>
    Private ufile As String
    Private Sub btnsend_Click(sender As Object, e As EventArgs) Handles btnsend.Click
        On Error GoTo Errhand
        If txtto.Text = "" Then
            MsgBox("Please Enter Email Id !")
            txtto.Focus()
            Exit Sub
        End If
        If txtto.Text <> "" Then
            Dim Tome() As String = txtto.Text.Trim.Split(",")
            For itn As Integer = 0 To Tome.Length - 1
                If InStr(Trim(Tome(itn)), "@") = 0 Then
                    MsgBox("Sorry! Invalid Email Id")
                    txtto.Focus()
                    Exit Sub
                End If
            Next
        End If

        If txtsubject.Text = "" Then
            MsgBox("Please Enter Subject For Mail !")
            txtsubject.Focus()
            Exit Sub
        End If

        ' The label and marquee are painted through Refresh and DoEvents before the blocking
        ' attachment call, so the user sees the wait message.
        Label10.Visible = True
        Label10.Text = "Please Wait Attachment File Creating....."
        Label10.Refresh()
        tProgressBar1.Style = ProgressBarStyle.Marquee
        Application.DoEvents()
        Threading.Thread.Sleep(400)
        JK_MakeAttachmentForMail()
        Label10.Text = "Please Wait Attachment File Uploading....."
        Label10.Refresh()
        Dim cc As String = ""
        Dim bcc As String = ""
        cc = txtcc.Text
        bcc = txtbcc.Text
        Dim MsgType As String = "SMS"
        Dim SMSnumberformat As String = ""
        Dim smstext1 As String = ""
        Dim femail As String = ""
        Dim subject As String = ""
        Dim cemail As String = ""
        Dim footer As String = ""
        Dim attachfile As String = ""

        MsgType = "MAIL"
        femail = txtto.Text
        ' The subject box is required above, so the default subject is reached only if the text is
        ' all spaces.
        If txtsubject.Text.Trim <> "" Then
            subject = txtsubject.Text.Trim
        Else
            subject = txtdefaultsubject
        End If

        ' A non-empty footer box replaces the stored default footer field, and that change
        ' persists for later clicks on this form.
        If txtfooter.Text.Trim <> "" Then
            txtdefaultfooter = txtfooter.Text
        End If
        If chefooter.Checked = True And txtdefaultfooter.Trim <> "" Then
            ' The body is the trimmed body box or, when that is blank, the stored default text.
            If txtcemail.Text.Trim <> "" Then
                cemail = txtcemail.Text.Trim
            Else
                cemail = txtdefaultmailtext
            End If
        Else
            If txtcemail.Text.Trim <> "" Then
                cemail = txtcemail.Text.Trim
            Else
                cemail = txtdefaultmailtext
            End If
        End If

        footer = txtfooter.Text
        attachfile = attFileName
        Dim ObjXMLFileACP As New pmsCommonNet4.xmlUtility
        Label10.Text = "Mail Sent."
        Application.DoEvents()
        Label10.Visible = False
        tProgressBar1.Style = ProgressBarStyle.Continuous
        ' Each progress value is followed by DoEvents so the bar repaints at 50 and then at 100.
        tProgressBar1.Value = 50
        Application.DoEvents()
        tProgressBar1.Value = 100
        Application.DoEvents()
        MsgBox("Mail has been Sent Successfully.", vbInformation, "PMS")
        Exit Sub
Errhand:
        Label10.Text = "Mail Sending Failed."
        Label10.Refresh()
        Threading.Thread.Sleep(400)
        Label10.Visible = False
        MsgBox(Err.Description, vbInformation, "PMS")
        ' The error path resets the progress bar to 0 and clears ufile, so a later click starts
        ' from an empty path.
        IO.File.Delete(ufile)
        ufile = ""
        tProgressBar1.Style = ProgressBarStyle.Continuous
        tProgressBar1.Value = 0
        Application.DoEvents()
    End Sub

End Class
