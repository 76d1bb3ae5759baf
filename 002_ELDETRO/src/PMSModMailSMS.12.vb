' Builds one SMS for a saved document by filling a message template from the database with the
' values passed in. It then hands the finished text to asSMSXMLFile once for each qualifying phone
' number. Control passes from the global UseSMS switch, to the mailsms row that names the party
' phone column, to a mailsmssetting template row chosen by category, form name and series, and
' finally to the sales hierarchy and management list that decide the recipients. Any early exit
' stops all further sending, and the function sets no return value. Runtime errors are written to
' a text log, and lock conflicts are retried after a pause.
Imports ADODB

Partial Module PMSModMailSMS

    ''' <summary>
    ''' None of the ByRef parameters is assigned, so callers' variables come back unchanged.
    ''' PartyCode picks the party, SMSType and SMSCategory pick the template, EntryMode and
    ''' InvCashCredit gate sending, and FormPhoneNo adds a direct recipient. Most of the other
    ''' optional values only fill template tags.
    ''' </summary>
    Public Function rkSendSMSFromInvoices(ByRef SMSType As SK_ModAdjustBill.ADJ_TYPE, ByRef PartyCode As Integer, Optional ByRef SMSCategory As String = "Entry", Optional ByRef EntryName As String = "", Optional ByRef invno As String = "", Optional ByRef invDate As String = "", Optional ByRef InvTime As String = "", Optional ByRef InvCashCredit As String = "", Optional ByRef PartyName As String = "", Optional ByRef GrossAmt As Double = 0, Optional ByRef paidAmt As Double = 0, Optional ByRef BalanceAmt As Double = 0, Optional ByRef NoOfItem As Short = 0, Optional ByRef PartyPhone1 As String = "", Optional ByRef INVDUEDATE As String = "", Optional ByRef DUEDAYS1 As String = "", Optional ByRef DUEDAYS2 As String = "", Optional ByRef FormPhoneNo As String = "", Optional ByRef DLRNO As String = "", Optional ByRef DLRDT As String = "", Optional ByRef DINVTYP As String = "", Optional ByRef DINVNO As String = "", Optional ByRef DINVDT As String = "", Optional ByRef DCNM As String = "", Optional ByRef DCNO As String = "", Optional ByRef DCRDT As String = "", Optional ByRef DNOCS As String = "", Optional ByRef EntryMode As String = "ACCEPT", Optional ByRef EMINO As Integer = 0, Optional ByRef EMICDATE As String = "", Optional ByRef EMIPARTY As String = "", Optional ByRef EMIMOB As String = "", Optional ByRef EMISDATE As String = "", Optional ByRef EMINOS As Short = 0, Optional ByRef EMIAMTPM As Double = 0, Optional ByRef EMIPFEE As Double = 0, Optional ByRef EMIPDAY As String = "", Optional ByRef EMIINV As String = "", Optional ByRef EMITTOTAMT As Double = 0, Optional ByRef EMILOANAMT As Double = 0, Optional ByRef EMIFROMTO As String = "", Optional ByRef EMISNO As String = "")
        ' Every runtime error jumps to ErrPart, which either reruns the failing statement or
        ' resumes at the next one, so a failure part way through does not stop later sends.
        On Error GoTo ErrPart
        Dim cmpName As String = String.Empty
        Dim CompAdd1 As String = String.Empty
        Dim CompAdd2 As String = String.Empty
        Dim compCST As String = String.Empty

        Dim CHDDpayableAt As String = String.Empty
        Dim CHDDDate As String = String.Empty
        Dim CHDDClearDate As String = String.Empty
        Dim mLRNo As String = String.Empty
        Dim mLRDt As String = String.Empty
        Dim mTRANS As String = String.Empty
        Dim mNOOFCases As String = String.Empty
        Dim MDMWDATE As String = String.Empty
        Dim MCASHSALE As String = String.Empty
        Dim MCREDITSAL As String = String.Empty
        Dim MTOTSALE As String = String.Empty
        Dim MCRNOTE As String = String.Empty
        Dim MDMWPUR As String = String.Empty
        Dim MDMWDBT As String = String.Empty
        Dim MDMWCOLL As String = String.Empty
        Dim MDMWEXPN As String = String.Empty
        Dim MDMWCLSCAS As String = String.Empty
        Dim MDMWCTOB As String = String.Empty
        Dim PartyCurrentBalance As String = String.Empty
        Dim PartyOutStanding As String = String.Empty
        Dim PartySTAddress As String = String.Empty
        Dim PartySTCity As String = String.Empty
        Dim PartySTPhone1 As String = String.Empty
        Dim PartySTPhone2 As String = String.Empty
        Dim PartySTFax As String = String.Empty
        Dim PartySTEmail As String = String.Empty
        Dim PartySTState As String = String.Empty
        Dim PartySTBST As String = String.Empty
        Dim PartySTCST As String = String.Empty
        Dim PartySTDLNO As String = String.Empty
        Dim PartySTPinCode As String = String.Empty
        Dim PartySTContactPerson As String = String.Empty
        Dim ADJUSTINVNO As String = String.Empty
        Dim ADJUSTAMT As String = String.Empty
        Dim paybank As String = String.Empty
        Dim paymode As String = String.Empty
        Dim paymodeno As String = String.Empty
        Dim compShortName As String = String.Empty
        Dim newSMSText As String = String.Empty
        Dim InvTaxAmt As String = String.Empty
        Dim InvDiscountAmt As String = String.Empty
        Dim TOFixedPhone As String = String.Empty
        ' Leaves before any database access when SMS is switched off globally.
        If UseSMS = False Then
            Exit Function
        End If
        Dim invType As String = String.Empty
        ' Maps the document type to the uppercase form name compared with smsformname. For
        ' example, ADJ_CDT gives "CREDIT NOTE". A type not listed leaves invType empty, so both
        ' template queries then match only rows whose form name is empty.
        If SMSType = ADJ_TYPE.ADJ_SALE Then
            invType = "SALE"
        ElseIf SMSType = ADJ_TYPE.ADJ_PUR Then
            invType = "PURCHASE"
        ElseIf SMSType = ADJ_TYPE.ADJ_TOUT Then
            invType = "TRANSFER OUT"
        ElseIf SMSType = ADJ_TYPE.ADJ_TIN Then
            invType = "TRANSFER IN"
        ElseIf SMSType = ADJ_TYPE.ADJ_CDT Then
            invType = "CREDIT NOTE"
        ElseIf SMSType = ADJ_TYPE.ADJ_DBT Then
            invType = "DEBIT NOTE"
        ElseIf SMSType = ADJ_TYPE.ADJ_MRT Then
            invType = "MONEY RECEIPT"
        ElseIf SMSType = ADJ_TYPE.ADJ_VHR Then
            invType = "VOUCHER"
        ElseIf SMSType = ADJ_TYPE.ADJ_COMPANYORDER Then
            invType = "COMPANY ORDER"
        ElseIf SMSType = ADJ_TYPE.ADJ_ORDERIN Then
            invType = "ORDER IN"
        ElseIf SMSType = ADJ_TYPE.ADJ_QUOTATION Then
            invType = "QUOTATION"
        ElseIf SMSType = ADJ_TYPE.ADJ_DMWREPORT Then
            invType = "DWM REPORT"
        ElseIf SMSType = ADJ_TYPE.ADJ_DISPATCH Then
            invType = "LRDISPATCH"
        ElseIf SMSType = ADJ_TYPE.ADJ_EMI Then
            invType = "EMI Entry"
        ElseIf SMSType = ADJ_TYPE.ADJ_EMIALERT Then
            invType = "EMI Alert"
        End If

        Dim SRName As String = String.Empty
        cmpName = Mytable1000.Fields.Item("name").Value.ToString.Trim
        newSMSText = 0
        Dim strFieldSet As String = String.Empty
        Dim SmsTo As String = String.Empty
        Dim MRec As New ADODB.Recordset
        Dim TOMgt As String = String.Empty
        Dim MgtName As String = String.Empty
        Dim MgtPhone1 As String = String.Empty
        Dim MgtPhone2 As String = String.Empty
        Dim MgtWhatsApp As String = String.Empty
        Dim TOName As String = String.Empty
        Dim TOPhone1 As String = String.Empty
        Dim TOPhone2 As String = String.Empty
        Dim TOWhatsApp As String = String.Empty
        Dim TOOther As String = String.Empty
        Dim TOPorter As String = String.Empty
        MgtName = ""
        MgtPhone1 = ""
        MgtPhone2 = ""
        MgtWhatsApp = ""
        TOName = ""
        TOPhone1 = ""
        TOPhone2 = ""
        TOWhatsApp = ""
        TOOther = ""
        TOPorter = ""
        ' Only the first mailsms row is read. smsfield is expected as two parts around a colon:
        ' the first names the party column holding the SMS number, and the second picks the phone
        ' column for the management list. A null smstomgt is turned into an empty string.
        strFieldSet = "Select smsfield,iif(smstomgt is null,'',smstomgt) as smsMgt from mailsms"
        ' A static cursor gives an accurate RecordCount, which the check below depends on.
        MRec.Open(strFieldSet, G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)

        If MRec.RecordCount > 0 Then
            If Not IsDBNull(MRec.Fields.Item("smsfield").Value) Then
                SmsTo = MRec.Fields.Item("smsfield").Value
            End If
            TOMgt = MRec.Fields.Item("smsMgt").Value
        End If
        MRec.Close()
        Dim ArrMgt() As String

        ' A non-empty smstomgt needs at least four comma-separated parts. Otherwise the index
        ' fails and ErrPart resumes at the next line.
        If TOMgt <> "" Then
            ArrMgt = Split(TOMgt, ",")
            MgtName = ArrMgt(0)
            MgtPhone1 = ArrMgt(1)
            MgtPhone2 = ArrMgt(2)
            MgtWhatsApp = ArrMgt(3)
        End If
        MRec = Nothing
        ' Without a configured phone column nobody can be addressed, so nothing is sent.
        If SmsTo = "" Then
            Exit Function
        End If
        Dim rstOption As New ADODB.Recordset
        Dim rstOption1 As New ADODB.Recordset
        Dim RecordCount As Short
        Dim SqlStr As String = String.Empty
        Dim PhoneNo As String = String.Empty
        Dim ArrSMS() As String
        ' Example: "phone2:PHONE2" gives SmsTo "phone2" and SmsField "PHONE2". Without a colon,
        ' ArrSMS(1) is out of range and SmsField stays empty after ErrPart resumes.
        ArrSMS = Split(SmsTo, ":")
        Dim SmsField As String = String.Empty
        SmsTo = ArrSMS(0)
        SmsField = ArrSMS(1)
        Dim msrNo As Integer = 0
        ' Seeks the party by code on the party1 index. SRName becomes the party's number from the
        ' SmsTo column, and msrNo links the party to the hierarchy queried further down. When no
        ' party matches, both keep their empty or zero defaults.
        Mytable3.Index = "party1"
        Mytable3.Seek("=", PartyCode)
        If Mytable3.NoMatch = False Then
            SRName = Mytable3.Fields.Item(SmsTo).Value
            msrNo = Mytable3.Fields.Item("msrno").Value
        End If
        Dim TOSMSTo As String = String.Empty
        MRec = New ADODB.Recordset
        ' First template lookup: it filters on the category (with quotes doubled for SQL), the
        ' form name, enabled rows only (smsSentOption=1), and SERIESNAME compared with
        ' compShortName after nulls become empty. Only the first matching row is read.
        strFieldSet = "Select * from mailsmssetting where smstype='" & Replace(SMSCategory, "'", "''") & "' and ucase(smsformname)='" & invType & "' AND smsSentOption=1 AND IIF(SERIESNAME IS NULL,'',SERIESNAME)='" & compShortName & "'"
        MRec.Open(strFieldSet, G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
        Dim SMSText As String = String.Empty
        Dim TOSMSSENT As String = String.Empty

        If MRec.RecordCount > 0 Then
            SMSText = IIf(IsDBNull(MRec.Fields.Item("smsmessagetext").Value), "", MRec.Fields.Item("smsmessagetext").Value)
            TOSMSSENT = UCase(IIf(IsDBNull(MRec.Fields.Item("smsoption").Value), "", MRec.Fields.Item("smsoption").Value))
            TOSMSTo = UCase(IIf(IsDBNull(MRec.Fields.Item("smstomgt").Value), "", MRec.Fields.Item("smstomgt").Value))
        End If
        MRec.Close()
        ' The recipient flags arrive as six comma-separated values, uppercased. Positions 0 to 3
        ' switch on the msr, asm, rsm and dsm phones, position 4 controls the party and
        ' management-list sends, and position 5 drives the cash/credit filter. Example:
        ' "YES,NO,NO,NO,BOTH,ALL" sends to the msr phone, the party and the management list.
        If TOSMSTo <> "" Then
            ArrSMS = Split(TOSMSTo, ",")
            TOName = ArrSMS(0)
            TOPhone1 = ArrSMS(1)
            TOPhone2 = ArrSMS(2)
            TOWhatsApp = ArrSMS(3)
            TOOther = ArrSMS(4)
            TOPorter = ArrSMS(5)
        End If
        ' An empty send option means the template applies on both entry and modification.
        If TOSMSSENT = "" Then
            TOSMSSENT = "BOTH"
        End If

        ' Fallback when the series-specific lookup found no text: the query is repeated for rows
        ' with no series. The option is reset so that the BOTH default is reapplied below. TOSMSTo
        ' is not reset, so flags from the first lookup survive unless this row supplies its own.
        If SMSText = "" Then
            SMSText = ""
            TOSMSSENT = ""
            strFieldSet = "Select * from mailsmssetting where smstype='" & Replace(SMSCategory, "'", "''") & "' and ucase(smsformname)='" & invType & "' AND smsSentOption=1 AND (SERIESNAME IS NULL OR SERIESNAME='')"
            MRec.Open(strFieldSet, G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
            If MRec.RecordCount > 0 Then
                SMSText = IIf(IsDBNull(MRec.Fields.Item("smsmessagetext").Value), "", MRec.Fields.Item("smsmessagetext").Value)
                TOSMSSENT = UCase(IIf(IsDBNull(MRec.Fields.Item("smsoption").Value), "", MRec.Fields.Item("smsoption").Value))
                TOSMSTo = UCase(IIf(IsDBNull(MRec.Fields.Item("smstomgt").Value), "", MRec.Fields.Item("smstomgt").Value))
            End If
            MRec.Close()
            If TOSMSSENT = "" Then
                TOSMSSENT = "BOTH"
            End If
            If TOSMSTo <> "" Then
                ArrSMS = Split(TOSMSTo, ",")
                TOName = ArrSMS(0)
                TOPhone1 = ArrSMS(1)
                TOPhone2 = ArrSMS(2)
                TOWhatsApp = ArrSMS(3)
                TOOther = ArrSMS(4)
                TOPorter = ArrSMS(5)
            End If
        End If
        ' Empty text after both lookups means no message is defined for this document type and
        ' category.
        If SMSText = "" Then
            Exit Function
        End If
        ' EntryMode "ENTRY" needs option BOTH or ENTRY, and "MODIFY" needs BOTH or MODIFY. Any
        ' other mode, such as the default "ACCEPT", passes without checking the option.
        If UCase(EntryMode) = "ENTRY" Then
            If TOSMSSENT = "BOTH" Or TOSMSSENT = "ENTRY" Then
            Else
                Exit Function
            End If
        ElseIf UCase(EntryMode) = "MODIFY" Then
            If TOSMSSENT = "BOTH" Or TOSMSSENT = "MODIFY" Then
            Else
                Exit Function
            End If
        Else

        End If

        ' At least one recipient is required: either a form-supplied number or, when none is
        ' given, a party number exactly 10 characters long after trimming. Example: an empty
        ' FormPhoneNo with SRName "12345" exits here, while any FormPhoneNo lets an empty or short
        ' SRName through.
        If SRName = "" And FormPhoneNo = "" Then
            Exit Function
        Else
            If FormPhoneNo.Trim.Length = 0 Then
                If SRName.Trim.Length <> 10 Then
                    Exit Function
                End If
            End If

        End If
        Dim SMSPno As String = String.Empty
        Dim MGTPno As String = String.Empty
        Dim RSMPhone As String = String.Empty
        Dim DSMPhone As String = String.Empty

        SMSPno = ""
        MGTPno = ""
        RSMPhone = ""
        DSMPhone = ""

        ' Walks up from the party's msr through left joins to asm, rsm and dsm. For each pcode
        ' above zero, it reads that party's number from the same SmsTo column. Each number stays
        ' empty when the link or the party is missing.
        If msrNo > 0 Then
            strFieldSet = ""
            strFieldSet = "SELECT msr.pcode AS msrPCode, asm.pcode AS asmPCode, rsm.pcode AS rsmPCode, dsm.pcode AS dsmPCode FROM ((msr LEFT JOIN asm ON msr.asmno = asm.asmno)  LEFT JOIN rsm ON asm.rsmno = rsm.rsmno) LEFT JOIN dsm ON rsm.dsmno = dsm.dsmno  where msr.msrno=" & msrNo
            MRec.Open(strFieldSet, G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
            If MRec.RecordCount > 0 Then
                If MRec.Fields.Item("msrPcode").Value > 0 Then
                    Mytable3.Index = "party1"
                    Mytable3.Seek("=", MRec.Fields.Item("msrPcode").Value)
                    If Mytable3.NoMatch = False Then
                        SMSPno = IIf(IsDBNull(Mytable3.Fields.Item(SmsTo).Value), "", Mytable3.Fields.Item(SmsTo).Value)
                    End If
                End If
                If MRec.Fields.Item("asmPcode").Value > 0 Then
                    Mytable3.Index = "party1"
                    Mytable3.Seek("=", MRec.Fields.Item("asmPcode").Value)
                    If Mytable3.NoMatch = False Then
                        MGTPno = IIf(IsDBNull(Mytable3.Fields.Item(SmsTo).Value), "", Mytable3.Fields.Item(SmsTo).Value)
                    End If
                End If
                If MRec.Fields.Item("rsmPcode").Value > 0 Then
                    Mytable3.Index = "party1"
                    Mytable3.Seek("=", MRec.Fields.Item("rsmPcode").Value)
                    If Mytable3.NoMatch = False Then
                        RSMPhone = IIf(IsDBNull(Mytable3.Fields.Item(SmsTo).Value), "", Mytable3.Fields.Item(SmsTo).Value)
                    End If
                End If
                If MRec.Fields.Item("dsmPcode").Value > 0 Then
                    Mytable3.Index = "party1"
                    Mytable3.Seek("=", MRec.Fields.Item("dsmPcode").Value)
                    If Mytable3.NoMatch = False Then
                        DSMPhone = IIf(IsDBNull(Mytable3.Fields.Item(SmsTo).Value), "", Mytable3.Fields.Item(SmsTo).Value)
                    End If
                End If
            End If
        End If

        ' Fills tags by plain text replacement. Every tag is closed by angle brackets, so none is
        ' a substring of another and the order of replacements does not change the result. Numbers
        ' are converted with default formatting; for example, GrossAmt 1250.5 becomes "1250.5".
        ' Tags absent from the template are simply ignored.
        SMSText = Replace(SMSText, "<ADJUSTAMT>", ADJUSTAMT)
        SMSText = Replace(SMSText, "<ADJUSTINVNOS>", ADJUSTINVNO)
        SMSText = Replace(SMSText, "<BALAMT>", BalanceAmt)
        SMSText = Replace(SMSText, "<GROSS>", GrossAmt)
        SMSText = Replace(SMSText, "<HQTR>", compCST)
        SMSText = Replace(SMSText, "<INVNO>", invno)
        SMSText = Replace(SMSText, "<INVDATE>", invDate)
        SMSText = Replace(SMSText, "<INVTIME>", InvTime)
        SMSText = Replace(SMSText, "<ITEMS>", NoOfItem)
        SMSText = Replace(SMSText, "<PAID>", paidAmt)
        SMSText = Replace(SMSText, "<PARTYNAME>", PartyName)
        SMSText = Replace(SMSText, "<PAYBANK>", paybank)
        SMSText = Replace(SMSText, "<PAYMODE>", paymode)
        SMSText = Replace(SMSText, "<PAYMODENO>", paymodeno)
        ' <MOPDATE> reuses the invoice date rather than a separate payment date.
        SMSText = Replace(SMSText, "<MOPDATE>", invDate)
        SMSText = Replace(SMSText, "<TAXAMT>", InvTaxAmt)
        SMSText = Replace(SMSText, "<DISCOUNTAMT>", InvDiscountAmt)
        SMSText = Replace(SMSText, "<CASHCREDIT>", InvCashCredit)
        SMSText = Replace(SMSText, "<ENTRYNAME>", EntryName)

        SMSText = Replace(SMSText, "<PARTYCITY>", PartySTCity)
        SMSText = Replace(SMSText, "<PARTYADDRESS1>", CompAdd1)
        SMSText = Replace(SMSText, "<PARTYADDRESS2>", CompAdd2)
        SMSText = Replace(SMSText, "<PARTYADDRESS3>", PartySTAddress)
        SMSText = Replace(SMSText, "<PARTYPHONE1>", PartyPhone1)
        SMSText = Replace(SMSText, "<PARTYPHONE2>", PartySTPhone1)
        SMSText = Replace(SMSText, "<PARTYPHONE3>", PartySTPhone2)
        SMSText = Replace(SMSText, "<PARTYSTATE>", PartySTState)
        SMSText = Replace(SMSText, "<PARTYBSTNO>", PartySTBST)
        SMSText = Replace(SMSText, "<PARTYCSTNO>", PartySTCST)
        SMSText = Replace(SMSText, "<PARTYFAX>", PartySTFax)
        SMSText = Replace(SMSText, "<PARTYEMAIL>", PartySTEmail)
        SMSText = Replace(SMSText, "<PARTYDLNO>", PartySTDLNO)
        SMSText = Replace(SMSText, "<PARTYPINCODE>", PartySTPinCode)
        SMSText = Replace(SMSText, "<PARTYCONTACTPERSON>", PartySTContactPerson)


        SMSText = Replace(SMSText, "<INVOICETAXAMT>", InvTaxAmt)
        SMSText = Replace(SMSText, "<INVOICEDISCOUNTAMT>", InvDiscountAmt)
        SMSText = Replace(SMSText, "<PARTYCURRENTBAL>", PartyCurrentBalance)
        SMSText = Replace(SMSText, "<PARTYOUTSTANDINGAMOUNT>", PartyOutStanding)
        SMSText = Replace(SMSText, "<CHDDPAYBLEAT>", CHDDpayableAt)
        SMSText = Replace(SMSText, "<CHDDDATE>", CHDDDate)
        SMSText = Replace(SMSText, "<CHDDCLEARDATE>", CHDDClearDate)

        SMSText = Replace(SMSText, "<LRNO>", mLRNo)
        SMSText = Replace(SMSText, "<LRDT>", mLRDt)
        SMSText = Replace(SMSText, "<TRANS>", mTRANS)
        SMSText = Replace(SMSText, "<CASES>", mNOOFCases)
        SMSText = Replace(SMSText, "<DMWDATE>", MDMWDATE)
        SMSText = Replace(SMSText, "<CSALE>", MCASHSALE)
        SMSText = Replace(SMSText, "<CDTSALE>", MCREDITSAL)
        SMSText = Replace(SMSText, "<TOTSALE>", MTOTSALE)
        SMSText = Replace(SMSText, "<CDTNOTE>", MCRNOTE)
        SMSText = Replace(SMSText, "<DMWPUR>", MDMWPUR)
        SMSText = Replace(SMSText, "<DMWDBT>", MDMWDBT)
        SMSText = Replace(SMSText, "<DMWCOLL>", MDMWCOLL)
        SMSText = Replace(SMSText, "<DMWEXP>", MDMWEXPN)
        SMSText = Replace(SMSText, "<DMSCASHCLOS>", MDMWCLSCAS)
        SMSText = Replace(SMSText, "<DMWCTOB>", MDMWCTOB)
        SMSText = Replace(SMSText, "<INVDUEDT>", INVDUEDATE)
        SMSText = Replace(SMSText, "<DUEDAYS1>", DUEDAYS1)
        SMSText = Replace(SMSText, "<DUEDAYS2>", DUEDAYS2)
        ' <COMPNAMEBIG> takes the first 20 characters of the company name. The Trim applies to the
        ' whole message and removes leading and trailing spaces left by earlier replacements.
        SMSText = Replace(SMSText, "<COMPNAMEBIG>", Left(Mytable1000.Fields.Item("name").Value, 20)).Trim()

        ' <COMPANYNAME> uses the trimmed short name, or is removed when that field is null or
        ' blank.
        If IsDBNull(Mytable1000.Fields.Item("shortname").Value) Or Mytable1000.Fields.Item("shortname").Value.ToString.Trim = "" Then
            SMSText = Replace(SMSText, "<COMPANYNAME>", "")
        Else
            SMSText = Replace(SMSText, "<COMPANYNAME>", Mytable1000.Fields.Item("shortname").Value.ToString.Trim())
        End If

        SMSText = Replace(SMSText, "<DLRNO>", DLRNO)
        SMSText = Replace(SMSText, "<DLRDT>", DLRDT)
        SMSText = Replace(SMSText, "<DINVTYP>", DINVTYP)
        SMSText = Replace(SMSText, "<DINVNO>", DINVNO)
        SMSText = Replace(SMSText, "<DINVDT>", DINVDT)
        SMSText = Replace(SMSText, "<DCNM>", DCNM)
        SMSText = Replace(SMSText, "<DCNO>", DCNO)
        SMSText = Replace(SMSText, "<DCRDT>", DCRDT)
        SMSText = Replace(SMSText, "<DNOCS>", DNOCS)

        SMSText = Replace(SMSText, "<EMINO>", EMINO)
        SMSText = Replace(SMSText, "<EMICDATE>", EMICDATE)
        SMSText = Replace(SMSText, "<EMIPARTY>", EMIPARTY)
        SMSText = Replace(SMSText, "<EMIMOB>", EMIMOB)
        SMSText = Replace(SMSText, "<EMISDATE>", EMISDATE)
        SMSText = Replace(SMSText, "<EMINOS>", EMINOS)
        SMSText = Replace(SMSText, "<EMIAMTPM>", EMIAMTPM)
        SMSText = Replace(SMSText, "<EMIPFEE>", EMIPFEE)
        SMSText = Replace(SMSText, "<EMIPDAY>", EMIPDAY)
        SMSText = Replace(SMSText, "<EMIINV>", EMIINV)
        SMSText = Replace(SMSText, "<EMITTOTAMT>", EMITTOTAMT)
        SMSText = Replace(SMSText, "<EMILOANAMT>", EMILOANAMT)
        SMSText = Replace(SMSText, "<EMIFROMTO>", EMIFROMTO)
        SMSText = Replace(SMSText, "<EMISNO>", EMISNO)

        ' The form number is skipped when it equals the party number, because the party may
        ' receive the same text later through the TOOther or TOPorter branches.
        If FormPhoneNo <> "" Then
            If FormPhoneNo <> SRName Then
                asSMSXMLFile(FormPhoneNo, SMSText, "", "", "", "", "SMS", "", "")
            End If
        End If
        ' Each hierarchy phone is sent only when its flag is YES and the number is exactly 10
        ' characters. A YES flag with no stored number sends nothing.
        If TOName = "YES" Then
            If SMSPno <> "" And Len(SMSPno) = 10 Then
                asSMSXMLFile(SMSPno, SMSText, "", "", "", "", "SMS", "", "")
            End If
        End If
        If TOPhone1 = "YES" Then
            If MGTPno <> "" And Len(MGTPno) = 10 Then
                asSMSXMLFile(MGTPno, SMSText, "", "", "", "", "SMS", "", "")
            End If
        End If

        If TOPhone2 = "YES" Then
            If RSMPhone <> "" And Len(RSMPhone) = 10 Then
                asSMSXMLFile(RSMPhone, SMSText, "", "", "", "", "SMS", "", "")
            End If
        End If
        If TOWhatsApp = "YES" Then
            If DSMPhone <> "" And Len(DSMPhone) = 10 Then
                asSMSXMLFile(DSMPhone, SMSText, "", "", "", "", "SMS", "", "")
            End If
        End If

        ' BOTH sends to the party number and to the management list, while YES below sends to the
        ' management list only.
        If TOOther = "BOTH" Then

            If Trim(SRName) <> "" And Len(SRName) = 10 Then
                asSMSXMLFile(SRName, SMSText, "", "", "", "", "SMS", "", "")
            End If

            ' Maps SmsField to the lowercase party column read in the management query. Any other
            ' value leaves TOFixedPhone empty.
            If SmsField = "PHONE1" Then
                TOFixedPhone = "phone1"
            ElseIf SmsField = "PHONE2" Then
                TOFixedPhone = "phone2"
            ElseIf SmsField = "PHONE3" Then
                TOFixedPhone = "phone3"
            End If
            Dim dtArr As DataRow()
            ' FiledValue2 of the first MGTPERSONALFORSMS parameter row holds comma-separated party
            ' codes, which are placed directly into the IN clause. For example, "12,40" selects
            ' parties 12 and 40.
            dtArr = GetParameter2DataTable("FieldName1='MGTPERSONALFORSMS'", False, 0, False)
            RecordCount = dtArr.Length
            If RecordCount > 0 Then
                SqlStr = ""
                SqlStr = "select " & TOFixedPhone & " from party where pcode in(" & dtArr(0)("FiledValue2").ToString & ")"
                rstOption1.Open(SqlStr, G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
                ' Each listed party whose number is exactly 10 characters gets the message; other
                ' lengths are skipped silently.
                While rstOption1.EOF = False
                    PhoneNo = rstOption1.Fields.Item(TOFixedPhone).Value

                    If Len(PhoneNo) = 10 Then
                        asSMSXMLFile(PhoneNo, SMSText, "", "", "", "", "SMS", "", "")
                    End If
                    rstOption1.MoveNext()
                End While
                If Not rstOption1 Is Nothing Then rstOption1.Close()
            End If
        End If

        ' Same management-list send as the BOTH branch, but without messaging the party itself.
        If TOOther = "YES" Then
            If SmsField = "PHONE1" Then
                TOFixedPhone = "phone1"
            ElseIf SmsField = "PHONE2" Then
                TOFixedPhone = "phone2"
            ElseIf SmsField = "PHONE3" Then
                TOFixedPhone = "phone3"
            End If
            Dim dtArr As DataRow()
            dtArr = GetParameter2DataTable("FieldName1='MGTPERSONALFORSMS'", False, 0, False)
            RecordCount = dtArr.Length
            If RecordCount > 0 Then
                SqlStr = ""
                SqlStr = "select " & TOFixedPhone & " from party where pcode in(" & dtArr(0)("FiledValue2").ToString & ")"
                rstOption1.Open(SqlStr, G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
                While rstOption1.EOF = False
                    PhoneNo = rstOption1.Fields.Item(TOFixedPhone).Value

                    If Len(PhoneNo) = 10 Then
                        asSMSXMLFile(PhoneNo, SMSText, "", "", "", "", "SMS", "", "")
                    End If
                    rstOption1.MoveNext()
                End While
                If Not rstOption1 Is Nothing Then rstOption1.Close()
            End If
        End If

        ' For the ENTRY category, the sixth flag filters by payment type: CASH stops here for
        ' credit invoices, and CREDIT stops here for cash invoices. The check runs after the form,
        ' hierarchy and management sends, so it only withholds the party message below.
        If SMSCategory = "ENTRY" And TOPorter = "CASH" Then
            If InvCashCredit = "CREDIT" Then
                Exit Function
            End If
        ElseIf SMSCategory = "ENTRY" And TOPorter = "CREDIT" Then
            If InvCashCredit = "CASH" Then
                Exit Function
            End If
        End If

        ' With TOOther NO, the party gets the message for TOPorter CASH, CREDIT or ALL, provided
        ' it passed the filter above and the untrimmed number is 10 characters. Any other TOPorter
        ' value sends nothing to the party here.
        If TOOther = "NO" And TOPorter = "CASH" Then
            If SRName.Trim <> "" And SRName.Length = 10 Then
                asSMSXMLFile(SRName, SMSText, "", "", "", "", "SMS", "", "")
            End If
        ElseIf TOOther = "NO" And TOPorter = "CREDIT" Then
            If SRName.Trim <> "" And SRName.Length = 10 Then
                asSMSXMLFile(SRName, SMSText, "", "", "", "", "SMS", "", "")
            End If
        ElseIf TOOther = "NO" And TOPorter = "ALL" Then
            If SRName.Trim <> "" And SRName.Length = 10 Then
                asSMSXMLFile(SRName, SMSText, "", "", "", "", "SMS", "", "")
            End If
        End If
        ' Clears the locals before leaving. The normal path ends with Exit Function, so control
        ' never falls into ErrPart.
        TOFixedPhone = Nothing
        MDMWCTOB = Nothing
        MDMWCLSCAS = Nothing
        MDMWEXPN = Nothing
        MDMWCOLL = Nothing
        MDMWDBT = Nothing
        MDMWPUR = Nothing
        MCRNOTE = Nothing
        MTOTSALE = Nothing
        MCREDITSAL = Nothing
        MCASHSALE = Nothing
        MDMWDATE = Nothing
        mNOOFCases = Nothing
        mTRANS = Nothing
        mLRDt = Nothing
        mLRNo = Nothing
        CHDDClearDate = Nothing
        CHDDDate = Nothing
        CHDDpayableAt = Nothing
        PartySTPinCode = Nothing
        PartySTDLNO = Nothing
        PartySTEmail = Nothing
        PartySTFax = Nothing
        PartySTCST = Nothing
        PartySTBST = Nothing
        PartySTState = Nothing
        PartySTPhone2 = Nothing
        PartyOutStanding = Nothing
        PartyCurrentBalance = Nothing
        PartySTContactPerson = Nothing
        CompAdd2 = Nothing
        CompAdd1 = Nothing
        PartySTCity = Nothing
        InvDiscountAmt = Nothing
        InvTaxAmt = Nothing
        paymodeno = Nothing
        paymode = Nothing
        paybank = Nothing
        compCST = Nothing
        ADJUSTINVNO = Nothing
        ADJUSTAMT = Nothing
        compShortName = Nothing
        newSMSText = Nothing
        cmpName = Nothing
        Exit Function
ErrPart:
        ' showStr keeps the last eight characters of the stack trace text. The loop overwrites Fun
        ' on each pass, so it ends holding only the last frame's method name.
        Dim st As New StackTrace(Err.GetException, True)
        Dim showStr As String = Right(st.ToString, 8)
        Dim Fun As String = String.Empty
        For Each sf As StackFrame In st.GetFrames
            Fun = sf.GetMethod.Name & vbCrLf
        Next
        ' Lock or update conflicts are logged, then after a two-second pause Resume reruns the
        ' failing statement. This repeats for as long as the conflict lasts.
        If Err.Description.Contains("currently locked") Or Err.Description.Contains("Could Not update") Then
            ' Passing False to WriteAllText overwrites the log, so the file keeps only the most
            ' recent error.
            My.Computer.FileSystem.WriteAllText(Application.StartupPath & "\operation\errorlog\MailSmsSettingSaveErr.txt", "  LN: -" & showStr & Err.Number.ToString & " -Run Time Ex:(" & Err.Description & ") Fun:" & Fun & vbCrLf, False)
            System.Threading.Thread.Sleep(2000)
            Resume
        End If
        ' Any other error is logged, and execution continues with the statement after the failing
        ' one, using whatever values the routine already holds.
        My.Computer.FileSystem.WriteAllText(Application.StartupPath & "\operation\errorlog\MailSmsSettingSaveErr.txt", "  LN: -" & showStr & Err.Number.ToString & " -Run Time Ex:(" & Err.Description & ") Fun:" & Fun & vbCrLf, False)
        Resume Next
    End Function

End Module
