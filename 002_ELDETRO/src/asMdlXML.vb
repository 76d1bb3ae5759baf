Imports System.IO
Imports System.Xml

''' <summary>
''' Registration number and the SMS / mail channels of the program. RegistrationNo comes from the
''' licence object and stays empty on an unregistered copy. The Use* flags follow the parameter2
''' rows the settings forms write (USESMS, USEMAIL, USEIEMAIL, USEEMILAN). Messages are not sent
''' here: asSMSXMLFile queues each one as an XML file that the separate pmsUtility program sends.
''' </summary>
Module asMdlXML

    Public RegistrationNo As String = String.Empty
    Public UseSMS As Boolean = False
    Public UseMAIL As Boolean = False
    Public UseIEMAIL As Boolean = False
    Public UseEMilan As Boolean = False
    ''' <summary>
    ''' Process id of the running pmsUtility window; 0 when none is tracked.
    ''' </summary>
    Public smsUtilityWindowId As Integer = 0

    ' Options of the SMS template in use, read by PMSModMailSMS from smsTemplate / the mail setting.
    Public Instant_Sms As Byte = 0
    Public SenderName As String = String.Empty
    Public EntityId As String = String.Empty
    Public TemplateId As String = String.Empty

    ''' <summary>
    ''' Reads the registration number from the licence object, creating it when needed. Any failure
    ''' leaves RegistrationNo empty, which the program treats as unregistered.
    ''' </summary>
    Public Sub asGetRegistrationNo()
        Try
            If JK_ModUserRightGlobalfunction.pmslic Is Nothing Then
                JK_ModUserRightGlobalfunction.pmslic = New PmsGuidSourceNet4.main
                JK_ModUserRightGlobalfunction.pmslic.main(pms.G_Con, "")
            End If
            RegistrationNo = Trim("" & JK_ModUserRightGlobalfunction.pmslic.getLicenceNo)
        Catch ex As Exception
            RegistrationNo = String.Empty
        End Try
    End Sub

    Public Sub asVerifyUseSMS()
        UseSMS = asIsParameter2On("USESMS")
    End Sub

    Public Sub asVerifyUseMAIL()
        UseMAIL = asIsParameter2On("USEMAIL")
    End Sub

    Public Sub asVerifyUseIE_MAIL()
        UseIEMAIL = asIsParameter2On("USEIEMAIL")
    End Sub

    ''' <summary>
    ''' True only when the parameter2 row of that name holds 1; a missing row or any other value
    ''' gives False. The cached parameter2 table matches names without regard to case.
    ''' </summary>
    Private Function asIsParameter2On(ByVal fieldName As String) As Boolean
        Try
            Dim rows() As DataRow = KbModCommonForAll.GetParameter2DataTable("FieldName1='" & fieldName & "'", False, 0, False)
            If rows.Length = 0 Then Return False
            Return Val(rows(0).Item("FieldValue1").ToString()) = 1
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Ends the process with that id; a process that is already gone is ignored.
    ''' </summary>
    Public Sub asTerminateProcess(ByVal processId As Integer)
        If processId <= 0 Then Exit Sub
        Try
            Using p As Process = Process.GetProcessById(processId)
                p.Kill()
            End Using
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Queues one message for pmsUtility as OPERATION\SMSMAIL\OUTBOX\&lt;time&gt;.xml beside the
    ''' program. sendMode is SMS, PROM (promotional SMS), MAIL or IEMAIL. For SMS the text is the
    ''' second argument; for mail it is the cc list and the subject, body, footer and attachment
    ''' follow. Returns the queued file, or an empty string when it could not be written.
    ''' </summary>
    Public Function asSMSXMLFile(ByVal toAddress As String, ByVal textOrCc As String, ByVal subject As String, ByVal mailText As String, ByVal footer As String, ByVal attachment As String, ByVal sendMode As String, Optional ByVal partyName As String = "", Optional ByVal moduleName As String = "") As String
        Try
            If String.IsNullOrWhiteSpace(toAddress) Then Return String.Empty
            Dim outbox As String = Path.Combine(My.Application.Info.DirectoryPath, "OPERATION", "SMSMAIL", "OUTBOX")
            Directory.CreateDirectory(outbox)
            Dim queued As String = Path.Combine(outbox, Format(Now, "yyyyMMddHHmmssfff") & "_" & Guid.NewGuid().ToString("N").Substring(0, 6) & ".xml")
            Dim isSms As Boolean = (UCase(sendMode) = "SMS" OrElse UCase(sendMode) = "PROM")

            Dim doc As New XmlDocument()
            Dim root As XmlElement = doc.CreateElement("PMSSMS")
            doc.AppendChild(root)
            Dim item As XmlElement = doc.CreateElement(If(isSms, "SMS", "MAIL"))
            root.AppendChild(item)
            asAddNode(doc, item, "TO", toAddress)
            If isSms Then
                asAddNode(doc, item, "TEXT", textOrCc)
            Else
                asAddNode(doc, item, "CC", textOrCc)
                asAddNode(doc, item, "SUBJECT", subject)
                asAddNode(doc, item, "MATTER", mailText)
                asAddNode(doc, item, "FOOTER", footer)
                asAddNode(doc, item, "ATTACHMENT", attachment)
            End If
            asAddNode(doc, item, "TYPE", UCase(sendMode))
            asAddNode(doc, item, "PARTY", partyName)
            asAddNode(doc, item, "MODULE", moduleName)
            asAddNode(doc, item, "INSTANT", CStr(Instant_Sms))
            asAddNode(doc, item, "SENDERNAME", SenderName)
            asAddNode(doc, item, "ENTITYID", EntityId)
            asAddNode(doc, item, "TEMPLATEID", TemplateId)
            asAddNode(doc, item, "REGNO", RegistrationNo)
            asAddNode(doc, item, "OPERATOR", pms.LoginOperator)
            asAddNode(doc, item, "COMPUTER", My.Computer.Name)
            asAddNode(doc, item, "DATETIME", Format(Now, "dd/MM/yyyy HH:mm:ss"))
            asAddNode(doc, item, "STATUS", "PENDING")
            doc.Save(queued)
            Return queued
        Catch ex As Exception
            Return String.Empty
        End Try
    End Function

    Private Sub asAddNode(ByVal doc As XmlDocument, ByVal parent As XmlElement, ByVal name As String, ByVal value As String)
        Dim node As XmlElement = doc.CreateElement(name)
        node.InnerText = If(value, String.Empty)
        parent.AppendChild(node)
    End Sub

    ''' <summary>
    ''' The attachment of an invoice mail is the PDF of that print record, looked up as
    ''' OPERATION\SMSMAIL\ATTACHMENT\&lt;record&gt;_&lt;invoice&gt;.pdf (slashes in the invoice number
    ''' become dashes). No print is made here: without that file the mail goes without attachment.
    ''' </summary>
    Public Function RG_PrepareAttachmentFile(ByVal invoiceNo As String, ByVal tranCode As String, ByVal printRecord As String) As String
        Try
            Dim attachmentName As String = printRecord & "_" & Replace(Replace(invoiceNo, "/", "-"), "\", "-") & ".pdf"
            Dim attachment As String = Path.Combine(My.Application.Info.DirectoryPath, "OPERATION", "SMSMAIL", "ATTACHMENT", attachmentName)
            If File.Exists(attachment) Then Return attachment
        Catch ex As Exception
        End Try
        Return String.Empty
    End Function

End Module
