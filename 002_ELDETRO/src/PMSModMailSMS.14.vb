' Builds and queues an email to a party after a transaction is entered, using the templates and
' SMTP settings stored in the mailsms and mailtextsetting tables. The transaction type chosen by
' the caller sets the template row to look up and the code used when an attachment is prepared.
' The subject, body and footer are filled by replacing angle-bracket placeholders with the values
' passed in. The finished message goes to asMdlXML.asSMSXMLFile, either with an attachment built
' from a print record or with an export file built for the SaleImpExp type. Runtime errors go to a
' log file and then processing resumes.
Imports ADODB
Imports System.Web.Script.Serialization

Partial Module PMSModMailSMS
    ''' <summary>
    ''' Most optional parameters only feed placeholder replacement, so a caller that leaves one out
    ''' gets an empty string or 0 in its place. PartyEmail is the recipient, and MAILTYPE chooses
    ''' between the normal mail path and the export-file path.
    ''' </summary>
    Public Function rKSendMAILFromInvoices(SMSType As SK_ModAdjustBill.ADJ_TYPE, PartyCode As Long, Optional SMSCategory As String = "Entry", Optional entryName As String = "", Optional InvNo As String = "", Optional invDate As String = "", Optional InvTime As String = "", Optional InvCashCredit As String = "", Optional PartyName As String = "", Optional GrossAmt As Double = 0.0, Optional TaxAmt As Double = 0.0, Optional DiscountAmt As Double = 0.0, Optional paidAmt As Double = 0.0, Optional BalanceAmt As Double = 0.0, Optional NoOfItem As Integer = 0, Optional HeadQuarter As String = "", Optional PayBank As String = "", Optional PayMode As String = "", Optional PayModeNo As String = "", Optional AdjustedAmount As Double = 0.0, Optional AdjustInvNos As String = "", Optional PartyCity As String = "", Optional PartyAddress1 As String = "", Optional PartyAddress2 As String = "", Optional PartyAddress3 As String = "", Optional PartyPhone1 As String = "", Optional PartyPhone2 As String = "", Optional PartyPhone3 As String = "", Optional PartyState As String = "", Optional PartyPinCode As String = "", Optional PartyBSTNo As String = "", Optional PartyCSTNo As String = "", Optional PartyFax As String = "", Optional PartyEmail As String = "", Optional PartyDLNo As String = "", Optional PartyContactPerson As String = "", Optional PartyCurrentBalance As String = "", Optional PartyOutstandingAmt As String = "", Optional CHDDPaybleAt As String = "", Optional CHDDDate As String = "", Optional CHDDClearDate As String = "", Optional EntryMode As String = "ACCEPT", Optional MAILTYPE As String = "MAIL", Optional LetterAttFile As String = "")
        ' Any runtime error jumps to ErrorHandler. Apart from lock retries, that handler uses
        ' Resume Next, so the failing statement is skipped and the rest of the function still
        ' runs.
        On Error GoTo ErrorHandler

        Dim tranname As String = String.Empty
        Dim trancode As String = String.Empty

        ' Maps the transaction type to two strings. tranname selects the template row in
        ' mailtextsetting, and trancode is passed on when an attachment is built. ADJ_SALEIMPEXP
        ' shares trancode "SALE" with ordinary sales but has its own template name. Any type not
        ' listed leaves both strings empty.
        If SMSType = SK_ModAdjustBill.ADJ_TYPE.ADJ_SALE Then
            tranname = "SALE" : trancode = "SALE"
        ElseIf SMSType = SK_ModAdjustBill.ADJ_TYPE.ADJ_PUR Then
            tranname = "PURCHASE" : trancode = "PURCHASE"
        ElseIf SMSType = SK_ModAdjustBill.ADJ_TYPE.ADJ_TOUT Then
            tranname = "TRANSFER OUT" : trancode = "TOUT"
        ElseIf SMSType = SK_ModAdjustBill.ADJ_TYPE.ADJ_TIN Then
            tranname = "TRANSFER IN" : trancode = "TIN"
        ElseIf SMSType = SK_ModAdjustBill.ADJ_TYPE.ADJ_CDT Then
            tranname = "CREDIT NOTE" : trancode = "CREDITNOTE"
        ElseIf SMSType = SK_ModAdjustBill.ADJ_TYPE.ADJ_DBT Then
            tranname = "DEBIT NOTE" : trancode = "DEBITNOTE"
        ElseIf SMSType = SK_ModAdjustBill.ADJ_TYPE.ADJ_MRT Then
            tranname = "MONEY RECEIPT" : trancode = "MONEY"
        ElseIf SMSType = SK_ModAdjustBill.ADJ_TYPE.ADJ_VHR Then
            tranname = "VOUCHER" : trancode = "VOUCHER"
        ElseIf SMSType = SK_ModAdjustBill.ADJ_TYPE.ADJ_COMPANYORDER Then
            tranname = "COMPANY ORDER" : trancode = "COMPANYORDER"
        ElseIf SMSType = SK_ModAdjustBill.ADJ_TYPE.ADJ_ORDERIN Then
            tranname = "ORDER IN" : trancode = "ORDERIN"
        ElseIf SMSType = SK_ModAdjustBill.ADJ_TYPE.ADJ_QUOTATION Then
            tranname = "QUOTATION" : trancode = "QUOTATION"
        ElseIf SMSType = SK_ModAdjustBill.ADJ_TYPE.ADJ_SALEIMPEXP Then
            tranname = "SaleImpExp" : trancode = "SALE"
        ElseIf SMSType = SK_ModAdjustBill.ADJ_TYPE.ADJ_LMASTER Then
            tranname = "LETTER MASTER" : trancode = "LETTERMASTER"
        End If


        ' Path of the export file for the SaleImpExp type. It stays empty in every other case, and
        ' the MAILIMPEXP branch below depends on that.
        Dim currfilenameIEMAIL As String = ""
        currfilenameIEMAIL = ""
        If UseIEMAIL = True Then
            ' tranname is "SaleImpExp", so UCase gives "SALEIMPEXP" and this branch is taken only
            ' for ADJ_SALEIMPEXP. The file is created before the email check below, so it is built
            ' even when the party has no address.
            If UCase(tranname) = "SALEIMPEXP" Then
                currfilenameIEMAIL = dmCreateSaleInvoiceFile(InvNo, ADOStrcnn)

            End If
        End If

        ' A blank or whitespace-only address ends the function at once, with no message queued and
        ' nothing logged.
        If PartyEmail.Trim = "" Then
            Exit Function
        End If

        Dim strSmsEmailId As String = String.Empty
        Dim strSmsPassword As String = String.Empty
        Dim strSmsSMTPServer As String = String.Empty
        Dim intSmsSMTPPort As Integer
        Dim strSmsDefaultSubject As String = String.Empty
        Dim strSmsDefaultMailText As String = String.Empty
        Dim strSmsDefaultFooter As String = String.Empty

        ' Global footer flag from mailsms. A template row can switch it on further down but cannot
        ' switch it off.
        Dim smsSendFooter As Integer = 0

        strSmsEmailId = "" : strSmsPassword = "" : strSmsSMTPServer = "" : intSmsSMTPPort = 0 : strSmsDefaultSubject = "" : strSmsDefaultMailText = "" : strSmsDefaultFooter = ""

        Dim attachmentname As Integer = 0

        Dim printrecordofAttachment As String = String.Empty
        Dim mdbquery As String = String.Empty

        Dim myrecordset As New Recordset

        ' Reads the global mail settings. Only the row the recordset opens on is used, so extra
        ' rows in mailsms are ignored.
        mdbquery = "Select * from mailsms"
        ' A static cursor gives RecordCount an actual count, which the check below needs.
        myrecordset.Open(mdbquery, G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)

        If myrecordset.RecordCount > 0 Then

            If Not IsDBNull(myrecordset("email_id").Value) Then strSmsEmailId = myrecordset("email_id").Value
            If Not IsDBNull(myrecordset("password").Value) Then strSmsPassword = myrecordset("password").Value
            If Not IsDBNull(myrecordset("smtp_server").Value) Then strSmsSMTPServer = myrecordset("smtp_server").Value
            If Not IsDBNull(myrecordset("smtpport").Value) Then intSmsSMTPPort = myrecordset("smtpport").Value
            If Not IsDBNull(myrecordset("defaultsubject").Value) Then strSmsDefaultSubject = myrecordset("defaultsubject").Value
            If Not IsDBNull(myrecordset("defaultmailtext").Value) Then strSmsDefaultMailText = myrecordset("defaultmailtext").Value
            If Not IsDBNull(myrecordset("defaultfooter").Value) Then strSmsDefaultFooter = myrecordset("defaultfooter").Value
            If Not IsDBNull(myrecordset("sendfooter").Value) Then smsSendFooter = myrecordset("sendfooter").Value

        End If
        myrecordset.Close()

        ' Stops unless the sender address, password, server and a non-zero port are all
        ' configured. An empty mailsms table also ends here, because the defaults stay empty or
        ' zero.
        If strSmsEmailId = "" Or strSmsPassword = "" Or strSmsSMTPServer = "" Or intSmsSMTPPort = 0 Then Exit Function


        Dim strSMSMailSubject As String = String.Empty
        Dim strSMSMailDefaultText As String = String.Empty
        Dim strSMSMailFooter As String = String.Empty
        Dim strSMSMailSendOption As String = String.Empty
        Dim strPrintRecordName As String = String.Empty

        ' Looks up the active template for this transaction name. tranname comes only from the
        ' fixed strings above, so the quoting inside the SQL text holds. An unmapped type searches
        ' for transaction=''.
        mdbquery = "Select * from mailtextsetting where transaction='" & tranname & "' AND [active]=1 and (mailsendoption <>NULL OR mailsendoption<>'' OR  mailsendoption<>'NEVER')"
        myrecordset.Open(mdbquery, G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)

        Dim textAddress As String = String.Empty 'FaxNo
        Dim textMessage As String = String.Empty

        ' If no template row matches, subject, body and footer stay empty and the attachment flag
        ' stays 0, but the code still goes on to send.
        If myrecordset.RecordCount > 0 Then

            ' The subject keeps its case. Replace compares in binary mode, so subject placeholders
            ' must be written in upper case to match.
            strSMSMailSubject = IIf(IsDBNull(myrecordset.Fields("subject").Value), "", myrecordset.Fields("subject").Value)
            ' The body and footer are upper-cased before replacement. Placeholders typed in any
            ' case therefore match, but the whole literal text of the message is also sent in
            ' capitals.
            strSMSMailDefaultText = UCase(IIf(IsDBNull(myrecordset.Fields("mailtext").Value), "", myrecordset.Fields("mailtext").Value))
            strSMSMailFooter = UCase(IIf(IsDBNull(myrecordset.Fields("footer").Value), "", myrecordset.Fields("footer").Value))
            strSMSMailSendOption = UCase(IIf(IsDBNull(myrecordset.Fields("mailsendoption").Value), "", myrecordset.Fields("mailsendoption").Value))
            ' A value of 1 means the template asks for an attachment built from the print record
            ' named in printrecordname.
            attachmentname = IIf(IsDBNull(myrecordset.Fields("attachment").Value), 0, myrecordset.Fields("attachment").Value)

            printrecordofAttachment = IIf(IsDBNull(myrecordset.Fields("printrecordname").Value), 0, myrecordset.Fields("printrecordname").Value)

            ' Example: if the global sendfooter is 0 and the template's is 2, smsSendFooter
            ' becomes 1 and the footer is sent. A template value of 0 leaves the global setting as
            ' it is.
            If myrecordset.Fields("sendfooter").Value > 0 Then smsSendFooter = 1

        End If

        ' An empty template footer falls back to the global default footer. If the footer flag is
        ' 0, the next line clears the footer whatever its source.
        If strSMSMailFooter = "" Then strSMSMailFooter = strSmsDefaultFooter
        If smsSendFooter = 0 Then strSMSMailFooter = ""

        'Special Fields

        strSMSMailSubject = Replace(strSMSMailSubject, "<ADJUSTAMT>", AdjustedAmount)
        ' Fills the subject placeholders. Numeric arguments are turned into text by implicit
        ' conversion, so a GrossAmt of 1250.0 appears as 1250 and 1250.5 as 1250.5. <MOPDATE>
        ' reuses invDate, and <INVOICETAXAMT> and <INVOICEDISCOUNTAMT> repeat the tax and discount
        ' values. The closing bracket keeps <PAYMODE> from touching <PAYMODENO>, and <TAXAMT> from
        ' touching <INVOICETAXAMT>.
        strSMSMailSubject = Replace(strSMSMailSubject, "<ADJUSTINVNOS>", AdjustInvNos)
        strSMSMailSubject = Replace(strSMSMailSubject, "<BALAMT>", BalanceAmt)
        strSMSMailSubject = Replace(strSMSMailSubject, "<GROSS>", GrossAmt)
        strSMSMailSubject = Replace(strSMSMailSubject, "<HQTR>", HeadQuarter)
        strSMSMailSubject = Replace(strSMSMailSubject, "<INVNO>", InvNo)
        strSMSMailSubject = Replace(strSMSMailSubject, "<INVDATE>", invDate)
        strSMSMailSubject = Replace(strSMSMailSubject, "<INVTIME>", InvTime)
        strSMSMailSubject = Replace(strSMSMailSubject, "<ITEMS>", NoOfItem)
        strSMSMailSubject = Replace(strSMSMailSubject, "<PAID>", paidAmt)
        strSMSMailSubject = Replace(strSMSMailSubject, "<PARTYNAME>", PartyName)
        strSMSMailSubject = Replace(strSMSMailSubject, "<PAYBANK>", PayBank)
        strSMSMailSubject = Replace(strSMSMailSubject, "<PAYMODE>", PayMode)
        strSMSMailSubject = Replace(strSMSMailSubject, "<PAYMODENO>", PayModeNo)
        strSMSMailSubject = Replace(strSMSMailSubject, "<MOPDATE>", invDate)
        strSMSMailSubject = Replace(strSMSMailSubject, "<TAXAMT>", TaxAmt)
        strSMSMailSubject = Replace(strSMSMailSubject, "<DISCOUNTAMT>", DiscountAmt)
        strSMSMailSubject = Replace(strSMSMailSubject, "<CASHCREDIT>", InvCashCredit)
        strSMSMailSubject = Replace(strSMSMailSubject, "<ENTRYNAME>", entryName)
        strSMSMailSubject = Replace(strSMSMailSubject, "<PARTYCITY>", PartyCity)
        strSMSMailSubject = Replace(strSMSMailSubject, "<PARTYADDRESS1>", PartyAddress1)
        strSMSMailSubject = Replace(strSMSMailSubject, "<PARTYADDRESS2>", PartyAddress2)
        strSMSMailSubject = Replace(strSMSMailSubject, "<PARTYADDRESS3>", PartyAddress3)
        strSMSMailSubject = Replace(strSMSMailSubject, "<PARTYPHONE1>", PartyPhone1)
        strSMSMailSubject = Replace(strSMSMailSubject, "<PARTYPHONE2>", PartyPhone2)
        strSMSMailSubject = Replace(strSMSMailSubject, "<PARTYPHONE3>", PartyPhone3)
        strSMSMailSubject = Replace(strSMSMailSubject, "<PARTYSTATE>", PartyState)
        strSMSMailSubject = Replace(strSMSMailSubject, "<PARTYBSTNO>", PartyBSTNo)
        strSMSMailSubject = Replace(strSMSMailSubject, "<PARTYCSTNO>", PartyCSTNo)
        strSMSMailSubject = Replace(strSMSMailSubject, "<PARTYFAX>", PartyFax)
        strSMSMailSubject = Replace(strSMSMailSubject, "<PARTYEMAIL>", PartyEmail)
        strSMSMailSubject = Replace(strSMSMailSubject, "<PARTYDLNO>", PartyDLNo)
        strSMSMailSubject = Replace(strSMSMailSubject, "<PARTYPINCODE>", PartyPinCode)
        strSMSMailSubject = Replace(strSMSMailSubject, "<PARTYCONTACTPERSON>", PartyContactPerson)
        strSMSMailSubject = Replace(strSMSMailSubject, "<INVOICETAXAMT>", TaxAmt)
        strSMSMailSubject = Replace(strSMSMailSubject, "<INVOICEDISCOUNTAMT>", DiscountAmt)
        strSMSMailSubject = Replace(strSMSMailSubject, "<PARTYCURRENTBAL>", PartyCurrentBalance)
        strSMSMailSubject = Replace(strSMSMailSubject, "<PARTYOUTSTANDINGAMOUNT>", PartyOutstandingAmt)
        strSMSMailSubject = Replace(strSMSMailSubject, "<CHDDPAYBLEAT>", CHDDPaybleAt)
        strSMSMailSubject = Replace(strSMSMailSubject, "<CHDDDATE>", CHDDDate)
        strSMSMailSubject = Replace(strSMSMailSubject, "<CHDDCLEARDATE>", CHDDClearDate)
        ' The company name comes from the current record of Mytable1000. It uses shortname and
        ' falls back to NAME when shortname is DBNull, so that recordset must already be open and
        ' positioned.
        strSMSMailSubject = Replace(strSMSMailSubject, "<COMPANYNAME>", IIf(IsDBNull(Mytable1000.Fields("shortname").Value), Mytable1000.Fields("NAME").Value, Mytable1000.Fields("shortname").Value))

        ' The body gets the same placeholder set as the subject. Any placeholder added to one of
        ' the three lists has to be added to the other two, or it will stay literal in that part
        ' of the message.
        strSMSMailDefaultText = Replace(strSMSMailDefaultText, "<ADJUSTAMT>", AdjustedAmount)
        strSMSMailDefaultText = Replace(strSMSMailDefaultText, "<ADJUSTINVNOS>", AdjustInvNos)
        strSMSMailDefaultText = Replace(strSMSMailDefaultText, "<BALAMT>", BalanceAmt)
        strSMSMailDefaultText = Replace(strSMSMailDefaultText, "<GROSS>", GrossAmt)
        strSMSMailDefaultText = Replace(strSMSMailDefaultText, "<HQTR>", HeadQuarter)
        strSMSMailDefaultText = Replace(strSMSMailDefaultText, "<INVNO>", InvNo)
        strSMSMailDefaultText = Replace(strSMSMailDefaultText, "<INVDATE>", invDate)
        strSMSMailDefaultText = Replace(strSMSMailDefaultText, "<INVTIME>", InvTime)
        strSMSMailDefaultText = Replace(strSMSMailDefaultText, "<ITEMS>", NoOfItem)
        strSMSMailDefaultText = Replace(strSMSMailDefaultText, "<PAID>", paidAmt)
        strSMSMailDefaultText = Replace(strSMSMailDefaultText, "<PARTYNAME>", PartyName)
        strSMSMailDefaultText = Replace(strSMSMailDefaultText, "<PAYBANK>", PayBank)
        strSMSMailDefaultText = Replace(strSMSMailDefaultText, "<PAYMODE>", PayMode)
        strSMSMailDefaultText = Replace(strSMSMailDefaultText, "<PAYMODENO>", PayModeNo)
        strSMSMailDefaultText = Replace(strSMSMailDefaultText, "<MOPDATE>", invDate)
        strSMSMailDefaultText = Replace(strSMSMailDefaultText, "<TAXAMT>", TaxAmt)
        strSMSMailDefaultText = Replace(strSMSMailDefaultText, "<DISCOUNTAMT>", DiscountAmt)
        strSMSMailDefaultText = Replace(strSMSMailDefaultText, "<CASHCREDIT>", InvCashCredit)
        strSMSMailDefaultText = Replace(strSMSMailDefaultText, "<ENTRYNAME>", entryName)
        strSMSMailDefaultText = Replace(strSMSMailDefaultText, "<PARTYCITY>", PartyCity)
        strSMSMailDefaultText = Replace(strSMSMailDefaultText, "<PARTYADDRESS1>", PartyAddress1)
        strSMSMailDefaultText = Replace(strSMSMailDefaultText, "<PARTYADDRESS2>", PartyAddress2)
        strSMSMailDefaultText = Replace(strSMSMailDefaultText, "<PARTYADDRESS3>", PartyAddress3)
        strSMSMailDefaultText = Replace(strSMSMailDefaultText, "<PARTYPHONE1>", PartyPhone1)
        strSMSMailDefaultText = Replace(strSMSMailDefaultText, "<PARTYPHONE2>", PartyPhone2)
        strSMSMailDefaultText = Replace(strSMSMailDefaultText, "<PARTYPHONE3>", PartyPhone3)
        strSMSMailDefaultText = Replace(strSMSMailDefaultText, "<PARTYSTATE>", PartyState)
        strSMSMailDefaultText = Replace(strSMSMailDefaultText, "<PARTYBSTNO>", PartyBSTNo)
        strSMSMailDefaultText = Replace(strSMSMailDefaultText, "<PARTYCSTNO>", PartyCSTNo)
        strSMSMailDefaultText = Replace(strSMSMailDefaultText, "<PARTYFAX>", PartyFax)
        strSMSMailDefaultText = Replace(strSMSMailDefaultText, "<PARTYEMAIL>", PartyEmail)
        strSMSMailDefaultText = Replace(strSMSMailDefaultText, "<PARTYDLNO>", PartyDLNo)
        strSMSMailDefaultText = Replace(strSMSMailDefaultText, "<PARTYPINCODE>", PartyPinCode)
        strSMSMailDefaultText = Replace(strSMSMailDefaultText, "<PARTYCONTACTPERSON>", PartyContactPerson)
        strSMSMailDefaultText = Replace(strSMSMailDefaultText, "<INVOICETAXAMT>", TaxAmt)
        strSMSMailDefaultText = Replace(strSMSMailDefaultText, "<INVOICEDISCOUNTAMT>", DiscountAmt)
        strSMSMailDefaultText = Replace(strSMSMailDefaultText, "<PARTYCURRENTBAL>", PartyCurrentBalance)
        strSMSMailDefaultText = Replace(strSMSMailDefaultText, "<PARTYOUTSTANDINGAMOUNT>", PartyOutstandingAmt)
        strSMSMailDefaultText = Replace(strSMSMailDefaultText, "<CHDDPAYBLEAT>", CHDDPaybleAt)
        strSMSMailDefaultText = Replace(strSMSMailDefaultText, "<CHDDDATE>", CHDDDate)
        strSMSMailDefaultText = Replace(strSMSMailDefaultText, "<CHDDCLEARDATE>", CHDDClearDate)
        strSMSMailDefaultText = Replace(strSMSMailDefaultText, "<COMPANYNAME>", IIf(IsDBNull(Mytable1000.Fields("shortname").Value), Mytable1000.Fields("NAME").Value, Mytable1000.Fields("shortname").Value))

        ' The footer gets the same replacements. Replacing an empty footer, for example when
        ' sending footers is turned off, just returns it empty.
        strSMSMailFooter = Replace(strSMSMailFooter, "<ADJUSTAMT>", AdjustedAmount)
        strSMSMailFooter = Replace(strSMSMailFooter, "<ADJUSTINVNOS>", AdjustInvNos)
        strSMSMailFooter = Replace(strSMSMailFooter, "<BALAMT>", BalanceAmt)
        strSMSMailFooter = Replace(strSMSMailFooter, "<GROSS>", GrossAmt)
        strSMSMailFooter = Replace(strSMSMailFooter, "<HQTR>", HeadQuarter)
        strSMSMailFooter = Replace(strSMSMailFooter, "<INVNO>", InvNo)
        strSMSMailFooter = Replace(strSMSMailFooter, "<INVDATE>", invDate)
        strSMSMailFooter = Replace(strSMSMailFooter, "<INVTIME>", InvTime)
        strSMSMailFooter = Replace(strSMSMailFooter, "<ITEMS>", NoOfItem)
        strSMSMailFooter = Replace(strSMSMailFooter, "<PAID>", paidAmt)
        strSMSMailFooter = Replace(strSMSMailFooter, "<PARTYNAME>", PartyName)
        strSMSMailFooter = Replace(strSMSMailFooter, "<PAYBANK>", PayBank)
        strSMSMailFooter = Replace(strSMSMailFooter, "<PAYMODE>", PayMode)
        strSMSMailFooter = Replace(strSMSMailFooter, "<PAYMODENO>", PayModeNo)
        strSMSMailFooter = Replace(strSMSMailFooter, "<MOPDATE>", invDate)
        strSMSMailFooter = Replace(strSMSMailFooter, "<TAXAMT>", TaxAmt)
        strSMSMailFooter = Replace(strSMSMailFooter, "<DISCOUNTAMT>", DiscountAmt)
        strSMSMailFooter = Replace(strSMSMailFooter, "<CASHCREDIT>", InvCashCredit)
        strSMSMailFooter = Replace(strSMSMailFooter, "<ENTRYNAME>", entryName)
        strSMSMailFooter = Replace(strSMSMailFooter, "<PARTYCITY>", PartyCity)
        strSMSMailFooter = Replace(strSMSMailFooter, "<PARTYADDRESS1>", PartyAddress1)
        strSMSMailFooter = Replace(strSMSMailFooter, "<PARTYADDRESS2>", PartyAddress2)
        strSMSMailFooter = Replace(strSMSMailFooter, "<PARTYADDRESS3>", PartyAddress3)
        strSMSMailFooter = Replace(strSMSMailFooter, "<PARTYPHONE1>", PartyPhone1)
        strSMSMailFooter = Replace(strSMSMailFooter, "<PARTYPHONE2>", PartyPhone2)
        strSMSMailFooter = Replace(strSMSMailFooter, "<PARTYPHONE3>", PartyPhone3)
        strSMSMailFooter = Replace(strSMSMailFooter, "<PARTYSTATE>", PartyState)
        strSMSMailFooter = Replace(strSMSMailFooter, "<PARTYBSTNO>", PartyBSTNo)
        strSMSMailFooter = Replace(strSMSMailFooter, "<PARTYCSTNO>", PartyCSTNo)
        strSMSMailFooter = Replace(strSMSMailFooter, "<PARTYFAX>", PartyFax)
        strSMSMailFooter = Replace(strSMSMailFooter, "<PARTYEMAIL>", PartyEmail)
        strSMSMailFooter = Replace(strSMSMailFooter, "<PARTYDLNO>", PartyDLNo)
        strSMSMailFooter = Replace(strSMSMailFooter, "<PARTYPINCODE>", PartyPinCode)
        strSMSMailFooter = Replace(strSMSMailFooter, "<PARTYCONTACTPERSON>", PartyContactPerson)
        strSMSMailFooter = Replace(strSMSMailFooter, "<INVOICETAXAMT>", TaxAmt)
        strSMSMailFooter = Replace(strSMSMailFooter, "<INVOICEDISCOUNTAMT>", DiscountAmt)
        strSMSMailFooter = Replace(strSMSMailFooter, "<PARTYCURRENTBAL>", PartyCurrentBalance)
        strSMSMailFooter = Replace(strSMSMailFooter, "<PARTYOUTSTANDINGAMOUNT>", PartyOutstandingAmt)
        strSMSMailFooter = Replace(strSMSMailFooter, "<CHDDPAYBLEAT>", CHDDPaybleAt)
        strSMSMailFooter = Replace(strSMSMailFooter, "<CHDDDATE>", CHDDDate)
        strSMSMailFooter = Replace(strSMSMailFooter, "<CHDDCLEARDATE>", CHDDClearDate)
        strSMSMailFooter = Replace(strSMSMailFooter, "<COMPANYNAME>", IIf(IsDBNull(Mytable1000.Fields("shortname").Value), Mytable1000.Fields("NAME").Value, Mytable1000.Fields("shortname").Value))

        Dim imgAttachmentFile As String = String.Empty
        imgAttachmentFile = ""

        'Email Attachment Option

        If MAILTYPE = "MAIL" Then

            ' For every type except the letter master, an attachment is built only when the
            ' template asks for one and names a print record. Otherwise the mail goes out with an
            ' empty attachment path.
            If UCase(tranname) <> "LETTER MASTER" Then
                If attachmentname = 1 And printrecordofAttachment <> "" Then
                    ' Builds the attachment from the invoice number, the transaction code and the
                    ' print record named in the template, and keeps the returned file path.
                    imgAttachmentFile = asMdlXML.RG_PrepareAttachmentFile(InvNo, trancode, printrecordofAttachment)
                End If

            Else
                ' Letter master mails take their attachment path straight from the caller instead
                ' of preparing one.
                imgAttachmentFile = LetterAttFile

            End If
            ' Queues the message with the recipient, subject, body, footer and attachment path.
            ' The second argument stays empty on this path.
            asMdlXML.asSMSXMLFile(PartyEmail, "", strSMSMailSubject, strSMSMailDefaultText, strSMSMailFooter, imgAttachmentFile, "MAIL")

        ElseIf MAILTYPE = "MAILIMPEXP" Then

            ' The export path sends only when UseIEMAIL is on and the file from the top of the
            ' function was created. Because that file exists only for ADJ_SALEIMPEXP, any other
            ' type sent with MAILIMPEXP produces no mail.
            If UseIEMAIL = True Then
                If currfilenameIEMAIL <> "" Then
                    asMdlXML.asSMSXMLFile(PartyEmail, "", strSMSMailSubject, strSMSMailDefaultText, strSMSMailFooter, currfilenameIEMAIL, "IEMAIL")
                End If
            End If

        End If

        ' Clears the settings values read from mailsms before leaving. Nothing after this point
        ' reads them.
        strSmsEmailId = Nothing
        strSmsPassword = Nothing
        strSmsSMTPServer = Nothing
        intSmsSMTPPort = Nothing
        strSmsDefaultSubject = Nothing
        strSmsDefaultMailText = Nothing
        strSmsDefaultFooter = Nothing
        smsSendFooter = Nothing

        ' Exits here so a normal run does not fall into the error handler.
        Exit Function
ErrorHandler:

        ' The True argument asks for file and line information, so the stack trace text can carry
        ' a source line.
        Dim st As Object = New StackTrace(Err.GetException, True)
        ' Takes the last eight characters of the trace text as a short line marker for the log
        ' entry.
        Dim StrLineNo As String = Right(st.ToString, 8)

        Dim sf As StackFrame
        Dim Str As String = String.Empty
        ' Str is assigned anew on each pass rather than appended to, so after the loop it holds
        ' the name from the last frame enumerated.
        For Each sf In st.GetFrames
            Str = sf.GetMethod.Name & vbNewLine
        Next

        ' Errors whose description mentions a lock or a failed update are logged. The code then
        ' waits two seconds and uses Resume to retry the same statement, with no limit on the
        ' number of retries.
        If Err.Description.Contains("currently locked") Or Err.Description.Contains("Could Not update") Then
            ' WriteAllText with append set to False overwrites the log file, so it only ever holds
            ' the most recent error entry.
            My.Computer.FileSystem.WriteAllText(Application.StartupPath & "\operation\errorlog\MailSmsSettingSaveErr.txt", "  LN: -" & StrLineNo & Err.Number.ToString & " -Run Time Ex:(" & Err.Description & ") Fun:" & Str & vbNewLine, False)
            Threading.Thread.Sleep(2000)
            Resume
        End If
        ' Every other error is written to the same overwritten log file. Resume Next then
        ' continues with the statement after the one that failed, so a partly built message may
        ' still be sent.
        My.Computer.FileSystem.WriteAllText(Application.StartupPath & "\operation\errorlog\MailSmsSettingSaveErr.txt", "  LN: -" & StrLineNo & Err.Number.ToString & " -Run Time Ex:(" & Err.Description & ") Fun:" & Str & vbNewLine, False)
        Resume Next

    End Function
End Module
