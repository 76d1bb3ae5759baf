' Builds and queues a notification email for a posted transaction such as a sale, purchase, note,
' receipt, order or letter. The transaction type selects a template row from mailtextsetting, and
' the account settings come from the first row of mailsms. The template's send option is checked
' against the entry mode. Placeholders in the subject, body and footer are then filled from the
' caller's values and the company record in Mytable1000. Depending on the attachment setting, a
' PDF or CSV file may be built, and everything is handed to asSMSXMLFile. The code relies on
' shared module state: G_Con and ADOStrcnn for data access, UseIEMAIL for import/export mail, and
' Instant_Sms, which this routine sets.
Imports ADODB
Imports System.Windows.Forms
Imports System.Drawing.Printing
Imports System.Security.Principal
Imports System.Runtime.InteropServices
Imports System
Imports Microsoft.VisualBasic
Imports System.Management
Imports System.Net.NetworkInformation
Imports System.Data.OleDb
Imports System.Web
Imports System.Net.Mail
Imports CrystalDecisions
Imports CrystalDecisions.CrystalReports
Imports CrystalDecisions.CrystalReports.Engine
Imports Microsoft.Office.Interop
Imports Microsoft.Office.Interop.Word
Imports Microsoft.Office.Interop.Access
Imports Microsoft.Office.Interop.Access.Dao
Imports System.Xml.XPath
Imports DrawingRectangle = System.Drawing.Rectangle
Imports PMSWNET.SK_ModAdjustBill.ADJ_TYPE


Partial Module PMSModMailSMS

    ''' <summary>
    ''' Every argument after PartyCode only feeds placeholder text or the attachment choice; forInv
    ''' is passed through to the CSV builder. The result is never assigned, so callers get Nothing
    ''' and treat this as a procedure. Under On Error Resume Next a failing query, missing column or
    ''' conversion just moves on to the next line, leaving earlier defaults in place.
    ''' </summary>
    Public Function asSendMAILFromInvoices(ByRef SMSType As SK_ModAdjustBill.ADJ_TYPE, ByRef PartyCode As Integer, Optional ByRef SMSCategory As String = "Entry", Optional ByRef EntryName As String = "", Optional ByRef invno As String = "", Optional ByRef invDate As String = "", Optional ByRef InvTime As String = "", Optional ByRef InvCashCredit As String = "", Optional ByRef PartyName As String = "", Optional ByRef GrossAmt As Double = 0, Optional ByRef TaxAmt As Double = 0, Optional ByRef DiscountAmt As Double = 0, Optional ByRef paidAmt As Double = 0, Optional ByRef BalanceAmt As Double = 0, Optional ByRef NoOfItem As Short = 0, Optional ByRef HeadQuarter As String = "", Optional ByRef PayBank As String = "", Optional ByRef PayMode As String = "", Optional ByRef PayModeNo As String = "", Optional ByRef AdjustedAmount As Double = 0, Optional ByRef AdjustInvNos As String = "", Optional ByRef PartyCity As String = "", Optional ByRef PartyAddress1 As String = "", Optional ByRef PartyAddress2 As String = "", Optional ByRef PartyAddress3 As String = "", Optional ByRef PartyPhone1 As String = "", Optional ByRef PartyPhone2 As String = "", Optional ByRef PartyPhone3 As String = "", Optional ByRef PartyState As String = "", Optional ByRef PartyPinCode As String = "", Optional ByRef PartyBSTNo As String = "", Optional ByRef PartyCSTNo As String = "", Optional ByRef PartyFax As String = "", Optional ByRef PartyEmail As String = "", Optional ByRef PartyDLNo As String = "", Optional ByRef PartyContactPerson As String = "", Optional ByRef PartyCurrentBalance As String = "", Optional ByRef PartyOutstandingAmt As String = "", Optional ByRef CHDDPaybleAt As String = "", Optional ByRef CHDDDate As String = "", Optional ByRef CHDDClearDate As String = "", Optional ByRef EntryMode As String = "ACCEPT", Optional ByRef MAILTYPE As String = "MAIL", Optional ByRef LetterAttFile As String = "", Optional ByRef ProDuctName As String = "Product", Optional ByRef Remarks As String = "", Optional ByRef Qty As String = "", Optional forInv As Integer = 0)
        ' Any runtime error from here on is skipped rather than raised, so a bad settings row can
        ' silently stop or alter the mail without notice.
        On Error Resume Next
        Dim SMSDetail As String = String.Empty
        Dim Mailcat As String = String.Empty
        ' SMSDetail is the key matched against mailtextsetting.transaction and passed to the
        ' attachment builders. A type not listed here leaves it empty, so the template lookup
        ' below runs with an empty transaction name.
        If SMSType = ADJ_TYPE.ADJ_SALE Then
            SMSDetail = "SALE"
            Mailcat = "SALE"
        ElseIf SMSType = ADJ_TYPE.ADJ_PUR Then
            SMSDetail = "PURCHASE"
            Mailcat = "PURCHASE"
        ElseIf SMSType = ADJ_TYPE.ADJ_TOUT Then
            SMSDetail = "TRANSFER OUT"
            Mailcat = "TOUT"
        ElseIf SMSType = ADJ_TYPE.ADJ_TIN Then
            SMSDetail = "TRANSFER IN"
            Mailcat = "TIN"
        ElseIf SMSType = ADJ_TYPE.ADJ_CDT Then
            SMSDetail = "CREDIT NOTE"
            Mailcat = "CREDITNOTE"
        ElseIf SMSType = ADJ_TYPE.ADJ_DBT Then
            SMSDetail = "DEBIT NOTE"
            Mailcat = "DEBITNOTE"
        ElseIf SMSType = ADJ_TYPE.ADJ_MRT Then
            SMSDetail = "MONEY RECEIPT"
            Mailcat = "MONEY"
        ElseIf SMSType = ADJ_TYPE.ADJ_VHR Then
            SMSDetail = "VOUCHER"
            Mailcat = "VOUCHER"
        ElseIf SMSType = ADJ_TYPE.ADJ_COMPANYORDER Then
            SMSDetail = "COMPANY ORDER"
            Mailcat = "COMPANYORDER"
        ElseIf SMSType = ADJ_TYPE.ADJ_ORDERIN Then
            SMSDetail = "ORDER IN"
            Mailcat = "ORDERIN"
        ElseIf SMSType = ADJ_TYPE.ADJ_QUOTATION Then
            SMSDetail = "QUOTATION"
            Mailcat = "QUOTATION"
        ElseIf SMSType = ADJ_TYPE.ADJ_SALEIMPEXP Then
            ' This is the only mixed-case key. The import/export check below compares it through
            ' UCase, so either spelling matches there.
            SMSDetail = "SaleImpExp"
            Mailcat = "SALE"
        ElseIf SMSType = ADJ_TYPE.ADJ_LMASTER Then
            SMSDetail = "LETTER MASTER"
            Mailcat = "LETTERMASTER"
        End If
        Dim AttFile As String = String.Empty
        AttFile = ""
        ' The import/export attachment is built before the party email is checked, so the file is
        ' created even when the function stops at the next test.
        If UseIEMAIL = True Then
            If UCase(SMSDetail) = UCase("SALEIMPEXP") Then
                AttFile = dmCreateSaleInvoiceFile(invno, ADOStrcnn)
            End If
        End If
        ' With no party address there is nobody to mail, so nothing further is read or sent.
        If Trim(PartyEmail) = "" Then
            Exit Function
        End If
        Dim emailid As String = String.Empty
        Dim pass As String = String.Empty
        Dim smtpServer As String = String.Empty
        Dim SMTPPORT As Integer
        Dim defaultsubject As String = String.Empty
        Dim defaultmailtext As String = String.Empty
        Dim defaultfooter As String = String.Empty
        emailid = ""
        pass = ""
        smtpServer = ""
        SMTPPORT = 0
        defaultsubject = ""
        defaultmailtext = ""
        defaultfooter = ""
        Dim sendfooter As Int16 = 0
        Dim GAttach As Int16 = 0
        Dim StrCmd As String = String.Empty
        Dim nor As Integer = 0
        Dim rs As New ADODB.Recordset
        StrCmd = "Select * from mailsms"
        ' Only the first row of mailsms is read; any further rows are ignored.
        rs.Open(StrCmd, G_Con, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        If rs.RecordCount > 0 Then
            If Not IsDBNull(rs!email_id.Value) Then
                emailid = rs!email_id.Value
            End If
            If Not IsDBNull(rs!password.Value) Then
                pass = rs!password.Value
            End If
            If Not IsDBNull(rs!smtp_server.Value) Then
                smtpServer = rs!smtp_server.Value
            End If
            If Not IsDBNull(rs!smtpport.Value) Then
                SMTPPORT = rs!smtpport.Value
            End If
            If Not IsDBNull(rs!defaultsubject.Value) Then
                defaultsubject = rs!defaultsubject.Value
            End If
            If Not IsDBNull(rs!defaultmailtext.Value) Then
                defaultmailtext = rs!defaultmailtext.Value
            End If
            If Not IsDBNull(rs!defaultfooter.Value) Then
                defaultfooter = rs!defaultfooter.Value
            End If
            If Not IsDBNull(rs!sendfooter.Value) Then
                sendfooter = rs!sendfooter.Value
            End If
            ' A nonzero AuthoriseNoReplyMail lets sending go ahead without the company's own
            ' account details and, when it equals 1, adds a company signature later.
            If Not IsDBNull(rs!AuthoriseNoReplyMail.Value) Then
                nor = rs!AuthoriseNoReplyMail.Value
            End If
        End If
        rs.Close()
        ' Without the no-reply option, all four account values must be present; a zero port counts
        ' as missing.
        If nor = 0 Then
            If emailid = "" Or pass = "" Or smtpServer = "" Or SMTPPORT = 0 Then
                Exit Function
            End If
        End If
        Dim AddSubject As String = String.Empty
        Dim AddMailText As String = String.Empty
        Dim AddFooter As String = String.Empty
        Dim mailsendoption As String = String.Empty
        Dim printrecordname As String = String.Empty
        rs = New ADODB.Recordset
        ' Active is accepted as 1 or -1, so both numeric and boolean true flags qualify. Only the
        ' first matching row is used.
        StrCmd = "Select * from mailtextsetting where transaction='" & SMSDetail & "' AND ([active]=1 or [active]=-1) and (mailsendoption <>NULL OR mailsendoption<>'' OR  mailsendoption<>'NEVER')"
        rs.Open(StrCmd, G_Con, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Dim body1 As String = String.Empty
        Dim body As String = String.Empty
        If rs.RecordCount > 0 Then
            AddSubject = IIf(IsDBNull(rs!subject.Value), "", rs!subject.Value)
            ' The body and footer are upper-cased so that lower-case placeholders still match the
            ' upper-case tokens below. As a side effect, the whole body and footer go out in
            ' capitals. The subject keeps its case, so its tokens must already be written in
            ' capitals.
            AddMailText = UCase(IIf(IsDBNull(rs!mailtext.Value), "", rs!mailtext.Value))
            AddFooter = UCase(IIf(IsDBNull(rs!footer.Value), "", rs!footer.Value))
            mailsendoption = UCase(IIf(IsDBNull(rs!mailsendoption.Value), "", rs!mailsendoption.Value))
            GAttach = IIf(IsDBNull(rs!attachment.Value), 0, rs!attachment.Value)
            printrecordname = IIf(IsDBNull(rs!printrecordname.Value), 0, rs!printrecordname.Value)

            ' The template can switch the footer on even when the global sendfooter is 0, but it
            ' cannot switch it off when the global flag is set.
            If rs!sendfooter.Value > 0 Then
                sendfooter = 1
            End If
            ' Instant_Sms is shared state read elsewhere; it is set here from the template row and
            ' is not used again in this routine.
            Instant_Sms = IIf(IsDBNull(rs!Instantmail.Value), 0, rs!Instantmail.Value)
        End If
        ' A template without its own footer falls back to the global default footer. That text was
        ' not upper-cased, so its tokens must already be in capitals to be replaced.
        If AddFooter = "" Then
            AddFooter = defaultfooter
        End If
        ' When neither the settings nor the template ask for a footer, it is cleared, including
        ' any default just taken.
        If sendfooter = 0 Then
            AddFooter = ""
        End If
        ' An empty option also covers the case where no template row matched, so an unconfigured
        ' transaction type sends nothing.
        If mailsendoption = UCase("NEVER") Or mailsendoption = "" Then
            Exit Function
        Else
            If mailsendoption = "" Then
                mailsendoption = "BOTH"
            End If
            ' ENTRY mode needs BOTH or ENTRY, and MODIFY mode needs BOTH or MODIFY. Any other
            ' mode, including the default ACCEPT, passes for every option except NEVER.
            If UCase(EntryMode) = "ENTRY" Then
                If mailsendoption = "BOTH" Or mailsendoption = "ENTRY" Then
                Else
                    Exit Function
                End If
            ElseIf UCase(EntryMode) = "MODIFY" Then
                If mailsendoption = "BOTH" Or mailsendoption = "MODIFY" Then
                Else
                    Exit Function
                End If
            End If
        End If

        ' Numeric arguments are turned into text by implicit conversion. For example, GrossAmt
        ' 1250.5 replaces <GROSS> with 1250.5, and NoOfItem 3 replaces <ITEMS> with 3.
        AddSubject = Replace(AddSubject, "<ADJUSTAMT>", AdjustedAmount)
        AddSubject = Replace(AddSubject, "<ADJUSTINVNOS>", AdjustInvNos)
        AddSubject = Replace(AddSubject, "<BALAMT>", BalanceAmt)
        AddSubject = Replace(AddSubject, "<GROSS>", GrossAmt)
        AddSubject = Replace(AddSubject, "<HQTR>", HeadQuarter)
        AddSubject = Replace(AddSubject, "<INVNO>", invno)
        AddSubject = Replace(AddSubject, "<INVDATE>", invDate)
        AddSubject = Replace(AddSubject, "<INVTIME>", InvTime)
        AddSubject = Replace(AddSubject, "<ITEMS>", NoOfItem)
        AddSubject = Replace(AddSubject, "<PAID>", paidAmt)
        AddSubject = Replace(AddSubject, "<PARTYNAME>", PartyName)
        AddSubject = Replace(AddSubject, "<PAYBANK>", PayBank)
        AddSubject = Replace(AddSubject, "<PAYMODE>", PayMode)
        AddSubject = Replace(AddSubject, "<PAYMODENO>", PayModeNo)
        ' <MOPDATE> reuses the invoice date; no separate payment date is passed in.
        AddSubject = Replace(AddSubject, "<MOPDATE>", invDate)
        AddSubject = Replace(AddSubject, "<TAXAMT>", TaxAmt)
        AddSubject = Replace(AddSubject, "<DISCOUNTAMT>", DiscountAmt)
        AddSubject = Replace(AddSubject, "<CASHCREDIT>", InvCashCredit)
        AddSubject = Replace(AddSubject, "<ENTRYNAME>", EntryName)
        AddSubject = Replace(AddSubject, "<PARTYCITY>", PartyCity)
        AddSubject = Replace(AddSubject, "<PARTYADDRESS1>", PartyAddress1)
        AddSubject = Replace(AddSubject, "<PARTYADDRESS2>", PartyAddress2)
        AddSubject = Replace(AddSubject, "<PARTYADDRESS3>", PartyAddress3)
        AddSubject = Replace(AddSubject, "<PARTYPHONE1>", PartyPhone1)
        AddSubject = Replace(AddSubject, "<PARTYPHONE2>", PartyPhone2)
        AddSubject = Replace(AddSubject, "<PARTYPHONE3>", PartyPhone3)
        AddSubject = Replace(AddSubject, "<PARTYSTATE>", PartyState)
        AddSubject = Replace(AddSubject, "<PARTYBSTNO>", PartyBSTNo)
        AddSubject = Replace(AddSubject, "<PARTYCSTNO>", PartyCSTNo)
        AddSubject = Replace(AddSubject, "<PARTYFAX>", PartyFax)
        AddSubject = Replace(AddSubject, "<PARTYEMAIL>", PartyEmail)
        AddSubject = Replace(AddSubject, "<PARTYDLNO>", PartyDLNo)
        AddSubject = Replace(AddSubject, "<PARTYPINCODE>", PartyPinCode)
        AddSubject = Replace(AddSubject, "<PARTYCONTACTPERSON>", PartyContactPerson)
        AddSubject = Replace(AddSubject, "<INVOICETAXAMT>", TaxAmt)
        AddSubject = Replace(AddSubject, "<INVOICEDISCOUNTAMT>", DiscountAmt)
        AddSubject = Replace(AddSubject, "<PARTYCURRENTBAL>", PartyCurrentBalance)
        AddSubject = Replace(AddSubject, "<PARTYOUTSTANDINGAMOUNT>", PartyOutstandingAmt)
        AddSubject = Replace(AddSubject, "<CHDDPAYBLEAT>", CHDDPaybleAt)
        AddSubject = Replace(AddSubject, "<CHDDDATE>", CHDDDate)
        AddSubject = Replace(AddSubject, "<CHDDCLEARDATE>", CHDDClearDate)
        ' The company name is the short name of the current Mytable1000 record, or its full NAME
        ' when the short name is null.
        AddSubject = Replace(AddSubject, "<COMPANYNAME>", IIf(IsDBNull(Mytable1000.Fields("shortname").Value), Mytable1000.Fields("NAME").Value, Mytable1000.Fields("shortname").Value))
        ' After substitution, any leftover angle brackets are dropped. An unknown token such as
        ' <XYZ> therefore shows as XYZ, and a substituted value containing < or > loses those
        ' characters too. For example, subject "Bill <INVNO> for <PARTYNAME>" with invno S/102 and
        ' PartyName ABC becomes "Bill S/102 for ABC".
        AddSubject = Replace(AddSubject, "<", "")
        AddSubject = Replace(AddSubject, ">", "")

        ' The body uses the same token set as the subject, applied to the upper-cased text.
        AddMailText = Replace(AddMailText, "<ADJUSTAMT>", AdjustedAmount)
        AddMailText = Replace(AddMailText, "<ADJUSTINVNOS>", AdjustInvNos)
        AddMailText = Replace(AddMailText, "<BALAMT>", BalanceAmt)
        AddMailText = Replace(AddMailText, "<GROSS>", GrossAmt)
        AddMailText = Replace(AddMailText, "<HQTR>", HeadQuarter)
        AddMailText = Replace(AddMailText, "<INVNO>", invno)
        AddMailText = Replace(AddMailText, "<INVDATE>", invDate)
        AddMailText = Replace(AddMailText, "<INVTIME>", InvTime)
        AddMailText = Replace(AddMailText, "<ITEMS>", NoOfItem)
        AddMailText = Replace(AddMailText, "<PAID>", paidAmt)
        AddMailText = Replace(AddMailText, "<PARTYNAME>", PartyName)
        AddMailText = Replace(AddMailText, "<PAYBANK>", PayBank)
        AddMailText = Replace(AddMailText, "<PAYMODE>", PayMode)
        AddMailText = Replace(AddMailText, "<PAYMODENO>", PayModeNo)
        AddMailText = Replace(AddMailText, "<MOPDATE>", invDate)
        AddMailText = Replace(AddMailText, "<TAXAMT>", TaxAmt)
        AddMailText = Replace(AddMailText, "<DISCOUNTAMT>", DiscountAmt)
        AddMailText = Replace(AddMailText, "<CASHCREDIT>", InvCashCredit)
        AddMailText = Replace(AddMailText, "<ENTRYNAME>", EntryName)
        AddMailText = Replace(AddMailText, "<PARTYCITY>", PartyCity)
        AddMailText = Replace(AddMailText, "<PARTYADDRESS1>", PartyAddress1)
        AddMailText = Replace(AddMailText, "<PARTYADDRESS2>", PartyAddress2)
        AddMailText = Replace(AddMailText, "<PARTYADDRESS3>", PartyAddress3)
        AddMailText = Replace(AddMailText, "<PARTYPHONE1>", PartyPhone1)
        AddMailText = Replace(AddMailText, "<PARTYPHONE2>", PartyPhone2)
        AddMailText = Replace(AddMailText, "<PARTYPHONE3>", PartyPhone3)
        AddMailText = Replace(AddMailText, "<PARTYSTATE>", PartyState)
        AddMailText = Replace(AddMailText, "<PARTYBSTNO>", PartyBSTNo)
        AddMailText = Replace(AddMailText, "<PARTYCSTNO>", PartyCSTNo)
        AddMailText = Replace(AddMailText, "<PARTYFAX>", PartyFax)
        AddMailText = Replace(AddMailText, "<PARTYEMAIL>", PartyEmail)
        AddMailText = Replace(AddMailText, "<PARTYDLNO>", PartyDLNo)
        AddMailText = Replace(AddMailText, "<PARTYPINCODE>", PartyPinCode)
        AddMailText = Replace(AddMailText, "<PARTYCONTACTPERSON>", PartyContactPerson)
        AddMailText = Replace(AddMailText, "<INVOICETAXAMT>", TaxAmt)
        AddMailText = Replace(AddMailText, "<INVOICEDISCOUNTAMT>", DiscountAmt)
        AddMailText = Replace(AddMailText, "<PARTYCURRENTBAL>", PartyCurrentBalance)
        AddMailText = Replace(AddMailText, "<PARTYOUTSTANDINGAMOUNT>", PartyOutstandingAmt)
        AddMailText = Replace(AddMailText, "<CHDDPAYBLEAT>", CHDDPaybleAt)
        AddMailText = Replace(AddMailText, "<CHDDDATE>", CHDDDate)
        AddMailText = Replace(AddMailText, "<CHDDCLEARDATE>", CHDDClearDate)
        AddMailText = Replace(AddMailText, "<COMPANYNAME>", IIf(IsDBNull(Mytable1000.Fields("shortname").Value), Mytable1000.Fields("NAME").Value, Mytable1000.Fields("shortname").Value))
        AddMailText = Replace(AddMailText, "<", "")
        AddMailText = Replace(AddMailText, ">", "")

        ' The footer supports the same tokens plus <PRODUCTNAME>, <REMARKS> and <QTY>, which are
        ' not replaced in the subject or body.
        AddFooter = Replace(AddFooter, "<ADJUSTAMT>", AdjustedAmount)
        AddFooter = Replace(AddFooter, "<ADJUSTINVNOS>", AdjustInvNos)
        AddFooter = Replace(AddFooter, "<BALAMT>", BalanceAmt)
        AddFooter = Replace(AddFooter, "<GROSS>", GrossAmt)
        AddFooter = Replace(AddFooter, "<HQTR>", HeadQuarter)
        AddFooter = Replace(AddFooter, "<INVNO>", invno)
        AddFooter = Replace(AddFooter, "<INVDATE>", invDate)
        AddFooter = Replace(AddFooter, "<INVTIME>", InvTime)
        AddFooter = Replace(AddFooter, "<ITEMS>", NoOfItem)
        AddFooter = Replace(AddFooter, "<PAID>", paidAmt)
        AddFooter = Replace(AddFooter, "<PARTYNAME>", PartyName)
        AddFooter = Replace(AddFooter, "<PAYBANK>", PayBank)
        AddFooter = Replace(AddFooter, "<PAYMODE>", PayMode)
        AddFooter = Replace(AddFooter, "<PAYMODENO>", PayModeNo)
        AddFooter = Replace(AddFooter, "<MOPDATE>", invDate)
        AddFooter = Replace(AddFooter, "<TAXAMT>", TaxAmt)
        AddFooter = Replace(AddFooter, "<DISCOUNTAMT>", DiscountAmt)
        AddFooter = Replace(AddFooter, "<CASHCREDIT>", InvCashCredit)
        AddFooter = Replace(AddFooter, "<ENTRYNAME>", EntryName)
        AddFooter = Replace(AddFooter, "<PARTYCITY>", PartyCity)
        AddFooter = Replace(AddFooter, "<PARTYADDRESS1>", PartyAddress1)
        AddFooter = Replace(AddFooter, "<PARTYADDRESS2>", PartyAddress2)
        AddFooter = Replace(AddFooter, "<PARTYADDRESS3>", PartyAddress3)
        AddFooter = Replace(AddFooter, "<PARTYPHONE1>", PartyPhone1)
        AddFooter = Replace(AddFooter, "<PARTYPHONE2>", PartyPhone2)
        AddFooter = Replace(AddFooter, "<PARTYPHONE3>", PartyPhone3)
        AddFooter = Replace(AddFooter, "<PARTYSTATE>", PartyState)
        AddFooter = Replace(AddFooter, "<PARTYBSTNO>", PartyBSTNo)
        AddFooter = Replace(AddFooter, "<PARTYCSTNO>", PartyCSTNo)
        AddFooter = Replace(AddFooter, "<PARTYFAX>", PartyFax)
        AddFooter = Replace(AddFooter, "<PARTYEMAIL>", PartyEmail)
        AddFooter = Replace(AddFooter, "<PARTYDLNO>", PartyDLNo)
        AddFooter = Replace(AddFooter, "<PARTYPINCODE>", PartyPinCode)
        AddFooter = Replace(AddFooter, "<PARTYCONTACTPERSON>", PartyContactPerson)
        AddFooter = Replace(AddFooter, "<INVOICETAXAMT>", TaxAmt)
        AddFooter = Replace(AddFooter, "<INVOICEDISCOUNTAMT>", DiscountAmt)
        AddFooter = Replace(AddFooter, "<PARTYCURRENTBAL>", PartyCurrentBalance)
        AddFooter = Replace(AddFooter, "<PARTYOUTSTANDINGAMOUNT>", PartyOutstandingAmt)
        AddFooter = Replace(AddFooter, "<CHDDPAYBLEAT>", CHDDPaybleAt)
        AddFooter = Replace(AddFooter, "<CHDDDATE>", CHDDDate)
        AddFooter = Replace(AddFooter, "<CHDDCLEARDATE>", CHDDClearDate)
        AddFooter = Replace(AddFooter, "<PRODUCTNAME>", ProDuctName)
        AddFooter = Replace(AddFooter, "<REMARKS>", Remarks)
        AddFooter = Replace(AddFooter, "<QTY>", Qty)
        AddFooter = Replace(AddFooter, "<COMPANYNAME>", IIf(IsDBNull(Mytable1000.Fields("shortname").Value), Mytable1000.Fields("NAME").Value, Mytable1000.Fields("shortname").Value))
        ' Bracket stripping runs before the signature is added below, so the company's address and
        ' email are not affected by it.
        AddFooter = Replace(AddFooter, "<", "")
        AddFooter = Replace(AddFooter, ">", "")

        Dim Outputfilename As String = String.Empty
        Outputfilename = ""
        If nor = 1 Then
            AddFooter = AddFooter & vbCrLf & vbCrLf & vbCrLf
            AddFooter = AddFooter & Mytable1000.Fields("name").Value & ", " & Mytable1000.Fields("address1").Value.ToString & ", " & Mytable1000.Fields("state").Value.ToString & ", " & Mytable1000.Fields("email").Value.ToString
        End If
        ' MAIL is the default type; MAILIMPEXP sends the pre-built import/export file. Any other
        ' MAILTYPE sends nothing.
        If MAILTYPE = "MAIL" Then
            ' For ordinary transactions, an attachment is built only when the template names a
            ' print record and the attachment flag is set. A value of 2 makes a PDF, 1 makes a
            ' CSV, and -1 attaches nothing.
            If UCase(SMSDetail) <> UCase("LETTER MASTER") And LetterAttFile = "" Then
                If (GAttach = 1 Or GAttach = -1 Or GAttach = 2) And printrecordname <> "" Then
                    If GAttach = 2 Then
                        Outputfilename = PrintDialogPrint_PDF(SMSDetail, invno, printrecordname)
                    ElseIf GAttach = 1 Then
                        Outputfilename = PmsUtl.dm_CreateInvoiceCSVFile(invno, SMSDetail, forInv)
                    Else
                        Outputfilename = ""
                    End If
                End If
            Else
                Outputfilename = LetterAttFile
                If GAttach = 2 Then
                    Outputfilename = PrintDialogPrint_PDF(SMSDetail, invno, printrecordname)
                ElseIf GAttach = 1 Then
                    Outputfilename = PmsUtl.dm_CreateInvoiceCSVFile(invno, SMSDetail, forInv)
                Else
                    Outputfilename = ""
                End If
            End If

            ' The mail goes only to the party address with no copy recipient. The party name and
            ' transaction name are passed along with the filled text and the attachment path.
            Dim email As String = PartyEmail
            Dim CCEmail As String = ""
            Dim sendmod As String = "MAIL"

            '///for Complete mail body
            asSMSXMLFile(email, CCEmail, AddSubject, AddMailText, AddFooter, Outputfilename, sendmod, PartyName, SMSDetail)
        ElseIf MAILTYPE = "MAILIMPEXP" Then
            ' Import/export mail is queued only when the sale import/export file was created at
            ' the start. It carries that file, uses the IEMAIL mode, and leaves the party name and
            ' transaction name blank.
            If UseIEMAIL = True Then
                If AttFile <> "" Then
                    Dim email As String = PartyEmail
                    Dim CCEmail As String = ""
                    Dim sendmod As String = "IEMAIL"
                    '///for Complete mail body
                    asSMSXMLFile(email, CCEmail, AddSubject, AddMailText, AddFooter, AttFile, sendmod, "", "")
                End If
            End If
        End If

    End Function


End Module
