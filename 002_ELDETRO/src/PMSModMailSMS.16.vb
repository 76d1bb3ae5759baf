' Prints business documents to PDF and sends a one-time mail authorisation letter.
' PrintDialogPrint_PDF reads the distribution settings for a record and chooses a print helper
' executable. It builds a delimited argument string for the document type, starts the helper
' hidden and returns the expected PDF file name without waiting for it.
' SendMailToForNoReplyActivation runs only until a NOREPLYACTIVATE row in PARAMETER2 holds 1. It
' takes SMTP settings from the web service and the letter details from the first company row,
' sends the letter through SendMailNoReply, then writes the flag so later calls exit early.
Imports System.Data.OleDb
Imports System.Text
Imports System.Net.Mail
Imports PMSWNET.com.telsavia.pmsWebService

Partial Module PMSModMailSMS

    Public Function PrintDialogPrint_PDF(ByVal Tag As String, ByVal invno As String, ByVal recordName As String) As String
        Dim ret As String
        If recordName = "" Then Return ""
        ' Tag is upper-cased so the comparisons below match it whatever its case. An unrecognised
        ' Tag leaves PDFfile empty, so the caller gets an empty string back.
        Tag = Tag.ToUpper
        Dim invno1 As String = String.Empty
        invno1 = invno
        Dim IsDistribution As Integer = 0
        Dim RemarksStyle As String = String.Empty
        Dim PrinterType As String = String.Empty
        Dim PrinterName As String = String.Empty
        Dim dtDistribution As DataTable = New DataTable
        ' Doubling apostrophes keeps a name such as O'Neil inside the SQL string literal.
        dtDistribution = KbModCommonForAll.pmsFillDataTable("Select * from distributionparameter WHERE recordName='" & recordName.Replace("'", "''") & "'", pms.G_Con.ConnectionString)
        If dtDistribution IsNot Nothing Then
            If dtDistribution.Rows.Count > 0 Then
                ' A distribution row counts only when RemarksStyle is non-null. headline10
                ' supplies the printer name passed to ResolveIsolatedNetPrintHelperPath below.
                If Not IsDBNull(dtDistribution.Rows(0)("RemarksStyle")) Then
                    IsDistribution = 1
                    RemarksStyle = dtDistribution.Rows(0)("RemarksStyle")
                    If Not IsDBNull(dtDistribution.Rows(0)("headline10")) Then PrinterName = dtDistribution.Rows(0)("headline10").ToString
                End If
            End If
        End If
        ' With no usable distribution settings nothing is launched, and the caller sees the same
        ' empty result as for an unknown Tag.
        If IsDistribution = 0 Then
            Return ""
        End If
        Dim PrintProcess As New Process
retry:
        ' Rnd() is in [0,1), so 99999*Rnd()+1 lies in [1,100000) and Int yields 1 to 99999.
        Dim rno As Long = Int(99999 * Rnd() + 1)
        ' Example: rno = 42 on the 7th of the month gives "\T427.txt". Str$ pads positive numbers
        ' with a leading space, which LTrim removes.
        pms.PFile = "\T" & LTrim(Str$(rno)) & LTrim(Today.Day) & ".txt"
        ' Dir returns "" only when no such file exists in the startup folder. Otherwise a new
        ' random number is drawn until the name is free.
        If Dir(Application.StartupPath + pms.PFile, FileAttribute.Normal) <> "" Then GoTo retry
        ' pms.PFile is a module-wide field, so the chosen name is copied here before it is
        ' embedded in the helper arguments.
        Dim orgPFile As String = pms.PFile

        Dim PrintHelper As String = Application.StartupPath + "\pmsprtwn.exe"
        Dim PDFfile As String = String.Empty

        Dim PRntPRtwn() As DataRow
        ' Either parameter flag set to 1 forces PmsPrtwnNet4v2.exe whatever the printer type.
        PRntPRtwn = KbModCommonForAll.GetParameter2DataTable("(FieldName1='WINDOWCR13PRINT' Or FieldName1='NEWWINDOSPRINT') And FieldValue1=1", False, 0, False)
        Dim PRtwnFound As Integer = PRntPRtwn.Length
        If PRtwnFound > 0 Then
            PrintHelper = Application.StartupPath + "\PmsPrtwnNet4v2.exe"
        Else
            ' The last two characters of RemarksStyle pick the helper. For example, "ABC02" gives
            ' "02" and selects PmsPrtwnNet4v2.exe, and any other suffix selects pmsprtwn.exe.
            PrinterType = Microsoft.VisualBasic.Right(RemarksStyle, 2)
            If PrinterType = "02" Then
                PrintHelper = Application.StartupPath + "\PmsPrtwnNet4v2.exe"
            Else
                PrintHelper = Application.StartupPath + "\pmsprtwn.exe"
            End If
        End If
        ' The final helper path is whatever ResolveIsolatedNetPrintHelperPath returns for the
        ' startup folder, the printer name and the path chosen above.
        PrintHelper = ResolveIsolatedNetPrintHelperPath(Application.StartupPath, PrinterName, PrintHelper)

        ' Every non-word character becomes an underscore, so "INV/24-01" becomes "INV_24_01" and
        ' is usable in a file name.
        Dim fName As String = System.Text.RegularExpressions.Regex.Replace(invno1.ToString(), "[^\w]", "_")
        If Tag = "SALE" Then
            ' Every branch uses the same layout. Leading spaces and @-separated header fields
            ' (document keyword, number, record, table names, temp file) are followed by
            ' |PMS|-delimited fields carrying the record, number, PREVIEW, operator and connection
            ' string. Only the keyword, the table names and the file prefix differ between
            ' branches.
            ret = "             @DISTRIBUTION@" & invno1 & "@" & recordName & "@1@sale@saledetail@" & orgPFile & "@|PMS|" & recordName & "|PMS|" & invno & "|PMS||PMS||PMS|1|PMS|PREVIEW|PMS||PMS|PMS1|PMS|" & pms.LoginOperator & "|PMS|" + pms.ADOStrcnn & "|PMS||PMS||PMS|1"
            PDFfile = Application.StartupPath + "\operation\maildoc\SALE_" & fName & ".pdf"
            PDFfile = "SALE_" & fName & ".pdf"
        ElseIf Tag = "TRANSFER OUT" Then
            ret = "             @TRANSFEROUT@" & invno1 & "@" & recordName & "@1@transferout@transferoutdetail@" & orgPFile & "@|PMS|" & recordName & "|PMS|" & invno & "|PMS||PMS||PMS|1|PMS|PREVIEW|PMS||PMS|PMS1|PMS|" & pms.LoginOperator & "|PMS|" + pms.ADOStrcnn & "|PMS||PMS||PMS|1"
            PDFfile = "TOUT_" & fName & ".pdf"
        ElseIf Tag = "SALEIMPEXP" Then
            ret = "             @SAMPLE@" & invno1 & "@" & recordName & "@1@sample@sampledetail@" & orgPFile & "@|PMS|" & recordName & "|PMS|" & invno & "|PMS||PMS||PMS|1|PMS|PREVIEW|PMS||PMS|PMS1|PMS|" & pms.LoginOperator & "|PMS|" + pms.ADOStrcnn & "|PMS||PMS||PMS|1"
            PDFfile = "SAMPLE_" & fName & ".pdf"
        ElseIf Tag = "PURCHASE" Then
            ret = "             @PURCHASE@" & invno1 & "@" & recordName & "@1@purchase@purchasedetail@" & orgPFile & "@|PMS|" & recordName & "|PMS|" & invno & "|PMS||PMS||PMS|1|PMS|PREVIEW|PMS||PMS|PMS1|PMS|" & pms.LoginOperator & "|PMS|" + pms.ADOStrcnn & "|PMS||PMS||PMS|1"
            PDFfile = "PUR_" & fName & ".pdf"
        ElseIf Tag = "TRANSFER IN" Then
            ret = "             @TRANSFERIN@" & invno1 & "@" & recordName & "@1@transferin@transferindetail@" & orgPFile & "@|PMS|" & recordName & "|PMS|" & invno & "|PMS||PMS||PMS|1|PMS|PREVIEW|PMS||PMS|PMS1|PMS|" & pms.LoginOperator & "|PMS|" + pms.ADOStrcnn & "|PMS||PMS||PMS|1"
            PDFfile = "TIN_" & fName & ".pdf"
        ElseIf Tag = "CREDIT NOTE" Then
            ret = "             @CREDITNOTE@" & invno1 & "@" & recordName & "@1@credit@creditdetail@" & orgPFile & "@|PMS|" & recordName & "|PMS|" & invno & "|PMS||PMS||PMS|1|PMS|PREVIEW|PMS||PMS|PMS1|PMS|" & pms.LoginOperator & "|PMS|" + pms.ADOStrcnn & "|PMS||PMS||PMS|1"
            PDFfile = "CREDIT_" & fName & ".pdf"
        ElseIf Tag = "DEBIT NOTE" Then
            ret = "             @DEBITNOTE@" & invno1 & "@" & recordName & "@1@debit@debitdetail@" & orgPFile & "@|PMS|" & recordName & "|PMS|" & invno & "|PMS||PMS||PMS|1|PMS|PREVIEW|PMS||PMS|PMS1|PMS|" & pms.LoginOperator & "|PMS|" + pms.ADOStrcnn & "|PMS||PMS||PMS|1"
            PDFfile = "DEBIT_" & fName & ".pdf"
        ElseIf Tag = "PACKINGSLIP" Then
            ret = "             @PACKINGSLIP@" & invno1 & "@" & recordName & "@1@pack@packdetail@" & orgPFile & "@|PMS|" & recordName & "|PMS|" & invno & "|PMS||PMS||PMS|1|PMS|PREVIEW|PMS||PMS|PMS1|PMS|" & pms.LoginOperator & "|PMS|" + pms.ADOStrcnn & "|PMS||PMS||PMS|1"
            PDFfile = "PACK_" & fName & ".pdf"
        ElseIf Tag = "QUOTATION" Then
            ret = "             @QUOTATION@" & invno1 & "@" & recordName & "@1@Quotation@Quotationdetail@" & orgPFile & "@|PMS|" & recordName & "|PMS|" & invno & "|PMS||PMS||PMS|1|PMS|PREVIEW|PMS||PMS|PMS1|PMS|" & pms.LoginOperator & "|PMS|" + pms.ADOStrcnn & "|PMS||PMS||PMS|1"
            PDFfile = "QUOTATION_" & fName & ".pdf"
        ElseIf Tag = "COMPANY ORDER" Then
            ret = "             @ORDERFORM@" & invno1 & "@" & recordName & "@1@companyorder@companyorderdetail@" & orgPFile & "@|PMS|" & recordName & "|PMS|" & invno & "|PMS||PMS||PMS|1|PMS|PREVIEW|PMS||PMS|PMS1|PMS|" & pms.LoginOperator & "|PMS|" + pms.ADOStrcnn & "|PMS||PMS||PMS|1"
            PDFfile = "ORDERFORM_" & fName & ".pdf"
        ElseIf Tag = "MONEY RECEIPT" Then
            ret = "           @MONEYRECEIPT@" & invno1 & "@" & recordName & "@1@money@moneydetail@" & orgPFile & "@|PMS|" & recordName & "|PMS|" & invno & "|PMS||PMS||PMS|1|PMS|PREVIEW|PMS||PMS|PMS1|PMS|" & pms.LoginOperator & "|PMS|" + pms.ADOStrcnn & "|PMS||PMS||PMS|1"
            PDFfile = Application.StartupPath + "\operation\maildoc\MONEY_" & fName & ".pdf"
            PDFfile = "MONEY_" & fName & ".pdf"
        ElseIf Tag = "ORDER IN" Then
            ret = "           @SALEORDER@" & invno1 & "@" & recordName & "@1@OrderIn@OrderIndetail@" & orgPFile & "@|PMS|" & recordName & "|PMS|" & invno & "|PMS||PMS||PMS|1|PMS|PREVIEW|PMS||PMS|PMS1|PMS|" & pms.LoginOperator & "|PMS|" + pms.ADOStrcnn & "|PMS||PMS||PMS|1"
            PDFfile = "SALEORDER_" & fName & ".pdf"
        ElseIf Tag = "VOUCHER" Then
            ret = "           @VOUCHER@" & invno1 & "@" & recordName & "@1@voucher@voucherdetail@" & orgPFile & "@|PMS|" & recordName & "|PMS|" & invno & "|PMS||PMS||PMS|1|PMS|PREVIEW|PMS||PMS|PMS1|PMS|" & pms.LoginOperator & "|PMS|" + pms.ADOStrcnn & "|PMS||PMS||PMS|1"
            PDFfile = "VOUCHER_" & fName & ".pdf"
        End If

        ' Error-handler parameters are appended after the document fields, so they always come
        ' last in the argument string.
        ret += GlobalErrorHandler.BuildErrorMessageParam()

        ' The helper runs hidden through the shell with no output redirection, so nothing it
        ' prints reaches this process.
        Dim ProcessInfo As New System.Diagnostics.ProcessStartInfo(PrintHelper, ret)
        ProcessInfo.WindowStyle = ProcessWindowStyle.Hidden
        ProcessInfo.UseShellExecute = True
        ProcessInfo.RedirectStandardOutput = False
        ProcessInfo.CreateNoWindow = True

        ' The process is not waited on, so the helper may still be running when the file name is
        ' returned.
        Process.Start(ProcessInfo)

        ' Only the bare prefixed name such as "PUR_INV_24_01.pdf" is returned, without a folder.
        Return PDFfile
    End Function
    Public Sub SendMailToForNoReplyActivation(NoReplyValue As Integer)
        ' A zero argument makes the whole routine a no-op.
        If NoReplyValue = 0 Then Return
        ' UCASE makes the flag lookup match however FIELDNAME1 is capitalised.
        Dim str As String = "SELECT * FROM PARAMETER2 WHERE UCASE(FIELDNAME1)='NOREPLYACTIVATE'"
        Dim dt As New DataTable
        Using adapter As New OleDbDataAdapter(str, pms.ADOStrcnn)
            adapter.Fill(dt)
        End Using
        Dim Findactivate As Boolean = False
        If dt.Rows.Count > 0 Then
            ' A stored value of 1 means the letter was already sent, and the Exit Sub below stops
            ' any resend.
            If Convert.ToInt16(dt.Rows(0)("fieldvalue1")) = 1 Then Findactivate = True
        End If
        If Findactivate = True Then Exit Sub
        str = "select * from company "
        dt = New DataTable
        Using adapter As New OleDbDataAdapter(str, pms.ADOStrcnn)
            adapter.Fill(dt)
        End Using
        Dim clientEmailId As String
        ' Only the first company row is used. With no rows clientEmailId stays Nothing, which
        ' compares equal to "" and skips the client send below.
        If dt.Rows.Count > 0 Then clientEmailId = dt.Rows(0).Item("email").ToString
        Dim pmsws As New ELDETRO.com.telsavia.pmsWebService
        Dim credArr() As String
        ' The web service returns one "::"-joined string whose fields are, in order, sender, host,
        ' port, password and SSL flag. Val turns the port and flag into numbers, giving 0 for
        ' non-numeric text.
        credArr = Split(pmsws.GetNoReplyCredentials(), "::")
        Dim FromAdd As String = credArr(0)
        Dim Password As String = credArr(3)
        Dim Port As Integer = Val(credArr(2))
        Dim Host As String = credArr(1)
        Dim SSL As Integer = Val(credArr(4))
        Call JK_Modprogress.JK_ShowProgressbar("Mail Setting", "Please Wait...", Nothing, 0, 0, "", False)
        Dim pdfAttachment As String
        ' The attachment path is built from WArea. SendMailNoReply attaches it because the path is
        ' non-blank.
        pdfAttachment = WArea + "\MailAuthorisation.pdf"
        Dim Matter As String
        ' Matter starts as Nothing, which concatenates as an empty string, so the letter begins
        ' with a newline.
        Matter = Matter & vbNewLine & "To,"
        Matter = Matter & vbNewLine & "The Managing Director,"
        Matter = Matter & vbNewLine & "M/S Northbay Systems Limited,"
        Matter = Matter & vbNewLine & "12, Sample Plaza, Station Road,"
        Matter = Matter & vbNewLine & "Sample City, Sample State 000000"
        Matter = Matter & vbNewLine & vbNewLine
        Matter = Matter & vbNewLine & "Sir,"
        Matter = Matter & vbNewLine & "I Accept to send the mail for my business activities through noreply@northbay.example with the mail footer containing my detail info e.g. "
        Matter = Matter & vbNewLine & dt.Rows(0).Item("name").ToString & ", " & dt.Rows(0).Item("address1").ToString & ", " & dt.Rows(0).Item("state").ToString & ", " & dt.Rows(0).Item("email").ToString
        Matter = Matter & vbNewLine & vbNewLine & "I own all responsibility by sending mail through noreply@northbay.example"
        Matter = Matter & vbNewLine & vbNewLine & vbNewLine & "Thanks and Regards"
        Matter = Matter & vbNewLine & dt.Rows(0).Item("name").ToString
        Matter = Matter & vbNewLine & dt.Rows(0).Item("address1").ToString
        ' The second address line is added only when it has non-blank text.
        If dt.Rows(0).Item("address2").ToString.Trim.Length > 0 Then
            Matter = Matter & vbNewLine & dt.Rows(0).Item("address2").ToString
        End If
        Matter = Matter & vbNewLine & dt.Rows(0).Item("city").ToString & ", " & dt.Rows(0).Item("state").ToString & "-" & dt.Rows(0).Item("pincode").ToString
        Matter = Matter & vbNewLine & "Phone: " & dt.Rows(0).Item("phone1").ToString
        Matter = Matter & vbNewLine & "Email id: " & dt.Rows(0).Item("email").ToString.ToLower
        Dim MailStatus As String
        If clientEmailId <> "" Then
            ' Each send has its own Try, so a failure for one recipient does not stop the sends to
            ' the others.
            Try
                Call JK_Modprogress.JK_ReSetProgressbar("Mail Setting", "Please Wait...", 0, 0, "Sending Mail To " & clientEmailId, -1)
                MailStatus = SendMailNoReply(FromAdd, clientEmailId, Matter, "NBS No-Reply Authorisation Confirmation", pdfAttachment, Password, Host, Port, SSL)
            Catch ex As Exception
            End Try
        End If
        Try
            Call JK_Modprogress.JK_ReSetProgressbar("Mail Setting", "Please Wait...", 0, 0, "Sending Mail To help@northbay.example", -1)
            MailStatus = SendMailNoReply(FromAdd, "help@northbay.example", Matter, "NBS No-Reply Authorisation Confirmation", pdfAttachment, Password, Host, Port, SSL)
        Catch ex As Exception
        End Try
        Try
            Call JK_Modprogress.JK_ReSetProgressbar("Mail Setting", "Please Wait...", 0, 0, "Sending Mail To corp@northbay.example", -1)
            MailStatus = SendMailNoReply(FromAdd, "corp@northbay.example", Matter, "NBS No-Reply Authorisation Confirmation", pdfAttachment, Password, Host, Port, SSL)
        Catch ex As Exception
        End Try
        Try
            Call JK_Modprogress.JK_ReSetProgressbar("Mail Setting", "Please Wait...", 0, 0, "Sending Mail To tech@northbay.example", -1)
            MailStatus = SendMailNoReply(FromAdd, "tech@northbay.example", Matter, "NBS No-Reply Authorisation Confirmation", pdfAttachment, Password, Host, Port, SSL)
        Catch ex As Exception
        End Try
        Call JK_Modprogress.JK_ReSetProgressbar("Mail Setting", "Please Wait...", 0, 0, "Finalizing...", -1)
        ' The old flag row is deleted before the insert so that exactly one NOREPLYACTIVATE row
        ' remains, holding 1. Both commands need pms.G_OleCon to be open already.
        str = "delete from parameter2 where UCASE(FIELDNAME1)='NOREPLYACTIVATE'"
        Using insertCmd As New OleDbCommand()
            insertCmd.CommandText = str : insertCmd.Connection = pms.G_OleCon : insertCmd.CommandType = CommandType.Text : insertCmd.ExecuteNonQuery()
        End Using
        Call JK_Modprogress.JK_ReSetProgressbar("Mail Setting", "Please Wait...", 0, 0, "Finalizing...", -1)
        ' The flag is written even when sends reported FAILED, so the check at the top ends every
        ' later call early.
        str = "INSERT INTO PARAMETER2 (FIELDNAME1,FIELDVALUE1)VALUES('NOREPLYACTIVATE',1)"
        Using insertCmd As New OleDbCommand()
            insertCmd.CommandText = str : insertCmd.Connection = pms.G_OleCon : insertCmd.CommandType = CommandType.Text : insertCmd.ExecuteNonQuery()
        End Using
        ' The progress bar opened at the start is closed only here, after the flag is stored.
        Call JK_Modprogress.JK_CloseProgressbar()
    End Sub
    Private Function SendMailNoReply(ByVal MailFrom As String, ByVal MailTo As String, ByVal MailMatter As String, ByVal MailSubject As String, ByVal AttFileName As String, ByVal Password As String, ByVal Host As String, ByVal Port As Integer, ByVal SSL As Integer) As String
        Dim ret As String
        Try
            ' The constructor already adds MailTo. Clearing and re-adding leaves exactly that one
            ' recipient.
            Dim msg As New MailMessage(MailFrom, MailTo)
            msg.To.Clear()
            msg.To.Add(MailTo)
            Dim SmtpMail As SmtpClient
            With msg
                .Subject = MailSubject
                .Body = MailMatter
                ' Blank or whitespace-only attachment paths are skipped. A non-blank path that
                ' cannot be opened raises an exception and gives "FAILED".
                If LTrim(RTrim(AttFileName)) <> "" Then
                    .Attachments.Add(New System.Net.Mail.Attachment(AttFileName))
                End If
            End With
            msg.Priority = MailPriority.Normal
            SmtpMail = New SmtpClient()
            With SmtpMail
                ' The sender address doubles as the SMTP user name.
                .Credentials = New System.Net.NetworkCredential(MailFrom, Password)
                .Host = Host
                .Port = Port
                ' Only an SSL value of exactly 1 enables SSL, and any other number sends without
                ' it.
                If SSL = 1 Then .EnableSsl = True Else .EnableSsl = False
            End With
            ' Any exception from building or sending the message is turned into "FAILED", so
            ' callers get a status string instead of an exception.
            SmtpMail.Send(msg)
            ret = "OK"
        Catch ex As Exception
            ret = "FAILED"
        End Try
        Return ret
    End Function

End Module
