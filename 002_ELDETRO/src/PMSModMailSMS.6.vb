' Builds a transaction SMS from a configured template and sends it to the party and to configured
' staff and management numbers. The mailsms table names the party phone column to use. The
' mailsmssetting table supplies the template text, the entry or modify option, the recipient flags
' and the sender details, first for the given series and then for a row with no series.
' Placeholders are filled from the caller's values and the company record, and each send goes
' through asMdlXML.asSMSXMLFile. Errors are logged and the code then continues at the next
' statement, or retries the failing statement when the record is locked.
Option Strict Off
Option Explicit On
Partial Module PMSModMailSMS
    ''' <summary>
    ''' Returns the finished message text only when ReturnSMSText is True. On every other path the
    ''' result is never assigned, so the function returns Nothing. Most optional parameters are
    ''' inserted as-is into the matching placeholder, so callers pass only what their template uses.
    ''' </summary>
    Public Function asSendSMSFromInvoices(ByVal SMSType As SK_ModAdjustBill.ADJ_TYPE, ByVal PartyCode As Integer, Optional ByVal SMSCategory As String = "Entry", Optional ByVal EntryName As String = "", Optional ByVal invno As String = "", Optional ByVal invDate As String = "", Optional ByVal InvTime As String = "", Optional ByVal InvCashCredit As String = "", Optional ByVal PartyName As String = "", Optional ByVal GrossAmt As Double = 0, Optional ByVal TaxAmt As Double = 0, Optional ByVal DiscountAmt As Double = 0, Optional ByVal paidAmt As Double = 0, Optional ByVal BalanceAmt As Double = 0, Optional ByVal NoOfItem As Short = 0, Optional ByVal HeadQuarter As String = "", Optional ByVal PayBank As String = "", Optional ByVal PayMode As String = "", Optional ByVal PayModeNo As String = "", Optional ByVal AdjustedAmount As Double = 0, Optional ByVal AdjustInvNos As String = "", Optional ByVal PartyCity As String = "", Optional ByVal PartyAddress1 As String = "", Optional ByVal PartyAddress2 As String = "", Optional ByVal PartyAddress3 As String = "", Optional ByVal PartyPhone1 As String = "", Optional ByVal PartyPhone2 As String = "", Optional ByVal PartyPhone3 As String = "", Optional ByVal PartyState As String = "", Optional ByVal PartyPinCode As String = "", Optional ByVal PartyBSTNo As String = "", Optional ByVal PartyCSTNo As String = "", Optional ByVal PartyFax As String = "", Optional ByVal PartyEmail As String = "", Optional ByVal PartyDLNo As String = "", Optional ByVal PartyContactPerson As String = "", Optional ByVal PartyCurrentBalance As String = "", Optional ByVal PartyOutstandingAmt As String = "", Optional ByVal CHDDPaybleAt As String = "", Optional ByVal CHDDDate As String = "", Optional ByVal CHDDClearDate As String = "", Optional ByVal EntryMode As String = "ACCEPT", Optional ByVal SeriesName As String = "", Optional ByVal FormPhoneNo As String = "", Optional ByVal DMWDATE As String = "", Optional ByVal DMWCASHSALE As String = "", Optional ByVal DMWCREDITSALE As String = "", Optional ByVal DMWTOTSALE As String = "", Optional ByVal DMSCREDITNOTE As String = "", Optional ByVal DMWPURCHASE As String = "", Optional ByVal DMWDEBITNOTE As String = "", Optional ByVal DMWCOLLECTION As String = "", Optional ByVal DMWEXPENSE As String = "", Optional ByVal DMWCASHCLOSING As String = "", Optional ByVal DMWCASHTOBANK As String = "", Optional ByVal LrNo As String = "", Optional ByVal LrDt As String = "", Optional ByVal TransPort As String = "", Optional ByVal Cases As Double = 0, Optional ByVal Saddress As String = "", Optional ByVal ReturnSMSText As Boolean = False, Optional ByVal CallSource As Integer = 0, Optional ByVal PrdName As String = "", Optional ByVal PrdNameQty As String = "", Optional ByVal PrdNameQtyFree As String = "", Optional ByVal Remarks As String = "", Optional ByVal PrdNameTotalQty As String = "", Optional ByVal PrdNameTotalQtyRpl As String = "") As Object
        Dim SMSTEXT As String
        Dim SMSoption As String
        On Error GoTo ErrHandler
        Dim MgtCellField As String = String.Empty
        Dim AdjTag As Integer
        Dim SMSCompanyName As String = String.Empty

        ' Global SMS switch: when it is off, nothing is queried or sent.
        If asMdlXML.UseSMS = False Then
            Exit Function
        End If

        'SMSType=adj_sale,adj_pur,adj_Tout,adj_Tin,adj_CDT,adj_DBT,adj_MRT,adj_VHR,adj_companyorder,adj_orderin,adj_quotation,adj_dmwreport

        Dim STRSMSMODULENAME As String
        STRSMSMODULENAME = String.Empty


        ' Maps the adjustment type to the form name that is compared with ucase(smsformname). A
        ' type not listed leaves the name empty, so only setting rows with an empty form name can
        ' match.
        If SMSType = SK_ModAdjustBill.ADJ_TYPE.ADJ_SALE Then
            STRSMSMODULENAME = "SALE"
        ElseIf SMSType = SK_ModAdjustBill.ADJ_TYPE.ADJ_PUR Then
            STRSMSMODULENAME = "PURCHASE"
        ElseIf SMSType = SK_ModAdjustBill.ADJ_TYPE.ADJ_TOUT Then
            STRSMSMODULENAME = "TRANSFER OUT"
        ElseIf SMSType = SK_ModAdjustBill.ADJ_TYPE.ADJ_TIN Then
            STRSMSMODULENAME = "TRANSFER IN"
        ElseIf SMSType = SK_ModAdjustBill.ADJ_TYPE.ADJ_CDT Then
            STRSMSMODULENAME = "CREDIT NOTE"
        ElseIf SMSType = SK_ModAdjustBill.ADJ_TYPE.ADJ_DBT Then
            STRSMSMODULENAME = "DEBIT NOTE"
        ElseIf SMSType = SK_ModAdjustBill.ADJ_TYPE.ADJ_MRT Then
            STRSMSMODULENAME = "MONEY RECEIPT"
        ElseIf SMSType = SK_ModAdjustBill.ADJ_TYPE.ADJ_VHR Then
            STRSMSMODULENAME = "VOUCHER"
        ElseIf SMSType = SK_ModAdjustBill.ADJ_TYPE.ADJ_COMPANYORDER Then
            STRSMSMODULENAME = "COMPANY ORDER"
        ElseIf SMSType = SK_ModAdjustBill.ADJ_TYPE.ADJ_ORDERIN Then
            STRSMSMODULENAME = "ORDER IN"
        ElseIf SMSType = SK_ModAdjustBill.ADJ_TYPE.ADJ_QUOTATION Then
            STRSMSMODULENAME = "QUOTATION"
        ElseIf SMSType = SK_ModAdjustBill.ADJ_TYPE.ADJ_DMWREPORT Then
            STRSMSMODULENAME = "DWM REPORT"
        ElseIf SMSType = SK_ModAdjustBill.ADJ_TYPE.ADJ_PACK Then
            STRSMSMODULENAME = "PACK"
        End If

        Dim CellNo As String = String.Empty

        SMSCompanyName = Mytable1000.Fields("name").Value.ToString.Trim
        AdjTag = 0

        Dim strsql As String = String.Empty
        Dim CellField As String = String.Empty
        Dim TrSql As New ADODB.Recordset
        Dim SmsTo As String = String.Empty
        SmsTo = ""
        Dim CellTo As String = String.Empty
        Dim Cellfrom As String = String.Empty
        Dim STRSMSENTRYNAME As String = String.Empty
        Dim STRSMSDIVISIONNAME As String = String.Empty
        Dim STRSMSTOMSR As String = String.Empty
        Dim STRSMSTOASM As String = String.Empty
        Dim STRSMSTORSM As String = String.Empty
        Dim STRSMSTODSM As String = String.Empty
        Dim STRSMSTOMGT As String = String.Empty
        Dim STRSMSCASHCREDIT As String = String.Empty

        CellTo = ""
        Cellfrom = ""
        STRSMSENTRYNAME = ""
        STRSMSDIVISIONNAME = ""
        STRSMSTOMSR = ""
        STRSMSTOASM = ""
        STRSMSTORSM = ""
        STRSMSTODSM = ""
        STRSMSTOMGT = ""
        STRSMSCASHCREDIT = ""

        ' Only the first mailsms row is read. smsfield tells which party column holds the mobile
        ' number, and smsMgt is a comma list whose first four parts are split out below.
        strsql = "Select smsfield,iif(smstomgt is null,'',smstomgt) as smsMgt from mailsms"
        TrSql.Open(strsql, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
        If TrSql.RecordCount > 0 Then
            If Not IsDBNull(TrSql.Fields("smsfield").Value) Then
                CellField = TrSql.Fields("smsfield").Value
            End If
            SmsTo = TrSql.Fields("smsMgt").Value
        End If
        If TrSql IsNot Nothing Then TrSql.Close()

        Dim arr() As String
        ' Expects at least four comma-separated parts in the smsMgt value.
        If SmsTo <> "" Then
            arr = Split(SmsTo, ",")
            CellTo = arr(0)
            Cellfrom = arr(1)
            STRSMSENTRYNAME = arr(2)
            STRSMSDIVISIONNAME = arr(3)
        End If
        TrSql = Nothing
        ' With no phone column configured there is no number to send to, so the function stops
        ' here.
        If CellField = "" Then
            Exit Function
        End If


        Dim rsGetParty As New ADODB.Recordset
        Dim rsSender As New ADODB.Recordset
        Dim drl As Integer
        Dim sql As String = String.Empty
        Dim MgtCellNo As String = String.Empty

        ' smsfield is read as "column:label". The part before the colon is the party column read
        ' through Mytable3. The part after it is compared with PHONE1, PHONE2 or PHONE3 to pick
        ' the management phone column further down.
        Dim arrSplit() As String = Split(CellField, ":")
        Dim strCellField As String = String.Empty

        CellField = arrSplit(0)
        strCellField = arrSplit(1)

        Dim msrno As Integer = 0

        ' Positions Mytable3 on the party by its code through the party1 index. The cell number
        ' and msrno are copied now because the staff lookups below seek Mytable3 to other rows.
        Mytable3.Index = "party1"
        Mytable3.Seek("=", PartyCode)

        If Not (Mytable3.NoMatch) Then
            If CellField <> "" Then CellNo = Mytable3.Fields.Item(CellField).Value
            msrno = Mytable3.Fields.Item("msrno").Value
        End If

        Dim STRMODULENAME As String = String.Empty
        STRMODULENAME = ""

        TrSql = New ADODB.Recordset


        ' First looks for a template tied to this series. Quotes in the category and series are
        ' doubled before they go into the SQL text, and smsSentOption=1 limits the search to
        ' enabled settings. Only the first matching row is used.
        strsql = "Select * from mailsmssetting where smstype='" & Replace(SMSCategory, "'", "''") & "' and ucase(smsformname)='" & STRSMSMODULENAME & "' AND smsSentOption=1 AND IIF(SERIESNAME IS NULL,'',SERIESNAME)='" & Replace(SeriesName, "'", "''") & "'"
        TrSql.Open(strsql, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
        If TrSql.RecordCount > 0 Then
            SMSTEXT = IIf(IsDBNull(TrSql.Fields("smsmessagetext").Value), "", TrSql.Fields("smsmessagetext").Value)
            SMSoption = UCase(IIf(IsDBNull(TrSql.Fields("smsoption").Value), "", TrSql.Fields("smsoption").Value))
            STRMODULENAME = UCase(IIf(IsDBNull(TrSql.Fields("smstomgt").Value), "", TrSql.Fields("smstomgt").Value))
            ' These values are written to asMdlXML module state instead of being passed to the
            ' send call. If no row matches, the values from an earlier call stay in place.
            asMdlXML.Instant_Sms = CByte(IIf(IsDBNull(TrSql.Fields("Instantsms").Value), 0, TrSql.Fields("Instantsms").Value))
            asMdlXML.SenderName = CStr(IIf(IsDBNull(TrSql.Fields("SenderName").Value), 0, TrSql.Fields("SenderName").Value))
            asMdlXML.EntityId = CStr(IIf(IsDBNull(TrSql.Fields("EntityId").Value), 0, TrSql.Fields("EntityId").Value))
            asMdlXML.TemplateId = CStr(IIf(IsDBNull(TrSql.Fields("TemplateId").Value), 0, TrSql.Fields("TemplateId").Value))
        End If
        If TrSql IsNot Nothing Then TrSql.Close()

        ' smstomgt holds six positional comma-separated flags: MSR, ASM, RSM, DSM, management mode
        ' and cash/credit filter. For example, "YES,NO,NO,NO,BOTH,ALL" texts the MSR and sends in
        ' BOTH mode with no cash/credit filter.
        If STRMODULENAME <> "" Then
            Dim arr1() As String = Split(STRMODULENAME, ",")

            STRSMSTOMSR = arr1(0)
            STRSMSTOASM = arr1(1)
            STRSMSTORSM = arr1(2)
            STRSMSTODSM = arr1(3)
            STRSMSTOMGT = arr1(4)
            STRSMSCASHCREDIT = arr1(5)

        End If


        ' An empty option is treated as BOTH, so the template fires on entry and on modify.
        If SMSoption = "" Then SMSoption = "BOTH"

        ' When no series-specific text is found, this falls back to the row with no series (NULL
        ' or empty). The option is cleared again so that the fallback row decides it.
        If SMSTEXT = "" Then

            SMSTEXT = ""
            SMSoption = ""

            strsql = "Select * from mailsmssetting where smstype='" & Replace(SMSCategory, "'", "''") & "' and ucase(smsformname)='" & STRSMSMODULENAME & "' AND smsSentOption=1 AND (SERIESNAME IS NULL OR SERIESNAME='')"
            TrSql.Open(strsql, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
            If TrSql.RecordCount > 0 Then
                SMSTEXT = IIf(IsDBNull(TrSql.Fields("smsmessagetext").Value), "", TrSql.Fields("smsmessagetext").Value)
                SMSoption = UCase(IIf(IsDBNull(TrSql.Fields("smsoption").Value), "", TrSql.Fields("smsoption").Value))
                STRMODULENAME = UCase(IIf(IsDBNull(TrSql.Fields("smstomgt").Value), "", TrSql.Fields("smstomgt").Value))
                asMdlXML.Instant_Sms = CByte(IIf(IsDBNull(TrSql.Fields("Instantsms").Value), 0, TrSql.Fields("Instantsms").Value))
                asMdlXML.SenderName = CStr(IIf(IsDBNull(TrSql.Fields("SenderName").Value), 0, TrSql.Fields("SenderName").Value))
                asMdlXML.EntityId = CStr(IIf(IsDBNull(TrSql.Fields("EntityId").Value), 0, TrSql.Fields("EntityId").Value))
                asMdlXML.TemplateId = CStr(IIf(IsDBNull(TrSql.Fields("TemplateId").Value), 0, TrSql.Fields("TemplateId").Value))
            End If
            If TrSql IsNot Nothing Then TrSql.Close()

            If SMSoption = "" Then SMSoption = "BOTH"

            If STRMODULENAME <> "" Then
                Dim arr1() As String = Split(STRMODULENAME, ",")

                STRSMSTOMSR = arr1(0)
                STRSMSTOASM = arr1(1)
                STRSMSTORSM = arr1(2)
                STRSMSTODSM = arr1(3)
                STRSMSTOMGT = arr1(4)
                STRSMSCASHCREDIT = arr1(5)

            End If

        End If


        ' A missing template means there is no message, so nothing is sent.
        If SMSTEXT = "" Then
            Exit Function
        End If

        ' CallSource 1 forces BOTH, which lets the message through the entry/modify filter below
        ' whatever the setting says.
        If CallSource = 1 Then SMSoption = "BOTH"

        ' Applies the setting's entry or modify choice. For example, option MODIFY with EntryMode
        ' "entry" exits here. The default EntryMode "ACCEPT" matches neither branch, so it passes
        ' regardless of the option.
        If UCase(EntryMode) = "ENTRY" Then
            If SMSoption = "BOTH" Or SMSoption = "ENTRY" Then
            Else
                Exit Function
            End If
        ElseIf UCase(EntryMode) = "MODIFY" Then
            If SMSoption = "BOTH" Or SMSoption = "MODIFY" Then
            Else
                Exit Function
            End If
        End If


        ' At least one destination is needed: the party's number or a number typed on the form.
        If CellNo = "" And FormPhoneNo = "" Then
            Exit Function
        End If


        ' When there is no form number, the party cell must be exactly 10 characters after
        ' trimming. When a form number is given, the party cell is checked again at each send
        ' below.
        If FormPhoneNo.Trim.Length = 0 Then
            If CellNo.Trim.Length <> 10 Then
                Exit Function
            End If
        End If

        Dim vMP1Cell As String = String.Empty
        Dim vMP2Cell As String = String.Empty
        Dim vMP3Cell As String = String.Empty
        Dim vMP4Cell As String = String.Empty
        vMP1Cell = ""
        vMP2Cell = ""
        vMP3Cell = ""
        vMP4Cell = ""


        ' Walks the sales hierarchy from the party's MSR up through ASM, RSM and DSM with left
        ' joins. Each person's party code is then looked up in Mytable3, and the same phone column
        ' is read for them. A NULL column value becomes an empty string.
        If msrno > 0 Then
            strsql = ""
            strsql = "SELECT msr.pcode AS msrPCode, asm.pcode AS asmPCode, rsm.pcode AS rsmPCode, dsm.pcode AS dsmPCode FROM ((msr LEFT JOIN asm ON msr.asmno = asm.asmno) " & _
                     " LEFT JOIN rsm ON asm.rsmno = rsm.rsmno) LEFT JOIN dsm ON rsm.dsmno = dsm.dsmno  where msr.msrno=" & msrno

            TrSql.Open(strsql, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
            If TrSql.RecordCount > 0 Then
                If TrSql.Fields("msrPcode").Value > 0 Then
                    Mytable3.Index = "party1"
                    Mytable3.Seek("=", TrSql.Fields("msrPcode").Value)
                    If Not (Mytable3.NoMatch) Then
                        vMP1Cell = IIf(IsDBNull(Mytable3.Fields.Item(CellField).Value), "", Mytable3.Fields.Item(CellField).Value)
                    End If
                End If
                If TrSql.Fields("asmPcode").Value > 0 Then
                    Mytable3.Index = "party1"
                    Mytable3.Seek("=", TrSql.Fields("asmPcode").Value)
                    If Not (Mytable3.NoMatch) Then
                        vMP2Cell = IIf(IsDBNull(Mytable3.Fields.Item(CellField).Value), "", Mytable3.Fields.Item(CellField).Value)
                    End If
                End If
                If TrSql.Fields("rsmPcode").Value > 0 Then
                    Mytable3.Index = "party1"
                    Mytable3.Seek("=", TrSql.Fields("rsmPcode").Value)
                    If Not (Mytable3.NoMatch) Then
                        vMP3Cell = IIf(IsDBNull(Mytable3.Fields.Item(CellField).Value), "", Mytable3.Fields.Item(CellField).Value)
                    End If
                End If
                If TrSql.Fields("dsmPcode").Value > 0 Then
                    Mytable3.Index = "party1"
                    Mytable3.Seek("=", TrSql.Fields("dsmPcode").Value)
                    If Not (Mytable3.NoMatch) Then
                        vMP4Cell = IIf(IsDBNull(Mytable3.Fields.Item(CellField).Value), "", Mytable3.Fields.Item(CellField).Value)
                    End If
                End If
            End If
        End If


        ' Fills the template placeholders. The trailing 1 is the Start argument, which keeps the
        ' whole string, so every occurrence is replaced. Numeric values are converted with default
        ' formatting, so a GrossAmt of 1250.5 becomes "1250.5". Each placeholder ends with ">", so
        ' for example "<PAYMODE>" cannot match inside "<PAYMODENO>".
        SMSTEXT = Replace(SMSTEXT, "<ADJUSTAMT>", AdjustedAmount, 1)
        SMSTEXT = Replace(SMSTEXT, "<ADJUSTINVNOS>", AdjustInvNos, 1)
        SMSTEXT = Replace(SMSTEXT, "<BALAMT>", BalanceAmt, 1)
        SMSTEXT = Replace(SMSTEXT, "<GROSS>", GrossAmt, 1)
        SMSTEXT = Replace(SMSTEXT, "<HQTR>", HeadQuarter, 1)
        SMSTEXT = Replace(SMSTEXT, "<INVNO>", invno, 1)
        SMSTEXT = Replace(SMSTEXT, "<INVDATE>", invDate, 1)
        SMSTEXT = Replace(SMSTEXT, "<INVTIME>", InvTime, 1)
        SMSTEXT = Replace(SMSTEXT, "<ITEMS>", NoOfItem, 1)
        SMSTEXT = Replace(SMSTEXT, "<PAID>", paidAmt, 1)
        SMSTEXT = Replace(SMSTEXT, "<PARTYNAME>", PartyName, 1)
        SMSTEXT = Replace(SMSTEXT, "<PAYBANK>", PayBank, 1)
        SMSTEXT = Replace(SMSTEXT, "<PAYMODE>", PayMode, 1)
        SMSTEXT = Replace(SMSTEXT, "<PAYMODENO>", PayModeNo, 1)
        ' MOPDATE is filled from the invoice date; there is no separate parameter for it.
        SMSTEXT = Replace(SMSTEXT, "<MOPDATE>", invDate, 1)
        SMSTEXT = Replace(SMSTEXT, "<TAXAMT>", TaxAmt, 1)
        SMSTEXT = Replace(SMSTEXT, "<DISCOUNTAMT>", DiscountAmt, 1)
        SMSTEXT = Replace(SMSTEXT, "<CASHCREDIT>", InvCashCredit)

        SMSTEXT = Replace(SMSTEXT, "<ENTRYNAME>", EntryName)

        SMSTEXT = Replace(SMSTEXT, "<PARTYCITY>", PartyCity)
        SMSTEXT = Replace(SMSTEXT, "<PARTYADDRESS1>", PartyAddress1)
        SMSTEXT = Replace(SMSTEXT, "<PARTYADDRESS2>", PartyAddress2)
        SMSTEXT = Replace(SMSTEXT, "<PARTYADDRESS3>", PartyAddress3)
        SMSTEXT = Replace(SMSTEXT, "<PARTYPHONE1>", PartyPhone1)
        SMSTEXT = Replace(SMSTEXT, "<PARTYPHONE2>", PartyPhone2)
        SMSTEXT = Replace(SMSTEXT, "<PARTYPHONE3>", PartyPhone3)
        SMSTEXT = Replace(SMSTEXT, "<PARTYSTATE>", PartyState)
        SMSTEXT = Replace(SMSTEXT, "<PARTYBSTNO>", PartyBSTNo)
        SMSTEXT = Replace(SMSTEXT, "<PARTYCSTNO>", PartyCSTNo)
        SMSTEXT = Replace(SMSTEXT, "<PARTYFAX>", PartyFax)
        SMSTEXT = Replace(SMSTEXT, "<PARTYEMAIL>", PartyEmail)
        SMSTEXT = Replace(SMSTEXT, "<PARTYDLNO>", PartyDLNo)
        SMSTEXT = Replace(SMSTEXT, "<PARTYPINCODE>", PartyPinCode)
        SMSTEXT = Replace(SMSTEXT, "<PARTYCONTACTPERSON>", PartyContactPerson)
        ' These two placeholders are aliases of TAXAMT and DISCOUNTAMT and take the same values.
        SMSTEXT = Replace(SMSTEXT, "<INVOICETAXAMT>", TaxAmt)
        SMSTEXT = Replace(SMSTEXT, "<INVOICEDISCOUNTAMT>", DiscountAmt)
        SMSTEXT = Replace(SMSTEXT, "<PARTYCURRENTBAL>", PartyCurrentBalance)
        SMSTEXT = Replace(SMSTEXT, "<PARTYOUTSTANDINGAMOUNT>", PartyOutstandingAmt)
        SMSTEXT = Replace(SMSTEXT, "<CHDDPAYBLEAT>", CHDDPaybleAt)
        SMSTEXT = Replace(SMSTEXT, "<CHDDDATE>", CHDDDate)
        SMSTEXT = Replace(SMSTEXT, "<CHDDCLEARDATE>", CHDDClearDate)
        SMSTEXT = Replace(SMSTEXT, "<LRNO>", LrNo)
        SMSTEXT = Replace(SMSTEXT, "<LRDT>", LrDt)
        SMSTEXT = Replace(SMSTEXT, "<TRANS>", TransPort)
        SMSTEXT = Replace(SMSTEXT, "<CASES>", Cases)
        SMSTEXT = Replace(SMSTEXT, "<SADDRESS>", Saddress)

        SMSTEXT = Replace(SMSTEXT, "<DMWDATE>", DMWDATE, 1)
        SMSTEXT = Replace(SMSTEXT, "<CSALE>", DMWCASHSALE, 1)
        SMSTEXT = Replace(SMSTEXT, "<CDTSALE>", DMWCREDITSALE, 1)
        SMSTEXT = Replace(SMSTEXT, "<TOTSALE>", DMWTOTSALE, 1)
        SMSTEXT = Replace(SMSTEXT, "<CDTNOTE>", DMSCREDITNOTE, 1)
        SMSTEXT = Replace(SMSTEXT, "<DMWPUR>", DMWPURCHASE, 1)
        SMSTEXT = Replace(SMSTEXT, "<DMWDBT>", DMWDEBITNOTE, 1)
        SMSTEXT = Replace(SMSTEXT, "<DMWCOLL>", DMWCOLLECTION, 1)
        SMSTEXT = Replace(SMSTEXT, "<DMWEXP>", DMWEXPENSE, 1)
        SMSTEXT = Replace(SMSTEXT, "<DMSCASHCLOS>", DMWCASHCLOSING, 1)
        SMSTEXT = Replace(SMSTEXT, "<DMWCTOB>", DMWCASHTOBANK, 1)

        ' COMPNAMEBIG uses at most the first 20 characters of the company name, with surrounding
        ' spaces trimmed.
        SMSTEXT = Replace(SMSTEXT, "<COMPNAMEBIG>", Trim(Left(Mytable1000.Fields("name").Value, 20)))

        SMSTEXT = Replace(SMSTEXT, "<PRDNAME>", PrdName)
        SMSTEXT = Replace(SMSTEXT, "<PRDNAME+QTY>", PrdNameQty)
        SMSTEXT = Replace(SMSTEXT, "<PRDNAME+QTY+FREE>", PrdNameQtyFree)
        SMSTEXT = Replace(SMSTEXT, "<REMARKS>", Remarks)
        SMSTEXT = Replace(SMSTEXT, "<PRDNAME+TOTALQTY>", PrdNameTotalQty)
        SMSTEXT = Replace(SMSTEXT, "<PRDNAME+TOTAL+QTY+RPL>", PrdNameTotalQtyRpl)
        'Comapny Name
        If IsDBNull(Mytable1000.Fields("shortname").Value) Or Trim(Mytable1000.Fields("shortname").Value) = "" Then
            SMSTEXT = Replace(SMSTEXT, "<COMPANYNAME>", "")
        Else
            SMSTEXT = Replace(SMSTEXT, "<COMPANYNAME>", Trim(Mytable1000.Fields("shortname").Value))
        End If
        ' Removes every remaining angle bracket. An unknown placeholder therefore stays as its
        ' bare name, and any "<" or ">" inside the substituted values also disappears.
        SMSTEXT = Replace(SMSTEXT, "<", "")
        SMSTEXT = Replace(SMSTEXT, ">", "")

        'Return SMS Text
        If ReturnSMSText = True Then
            asSendSMSFromInvoices = SMSTEXT
            Exit Function
        End If

        ' The form number is sent as-is, without a length check. It is skipped when it equals the
        ' party cell, because later branches may text that number.
        If FormPhoneNo <> "" Then
            If FormPhoneNo <> CellNo Then
                asMdlXML.asSMSXMLFile(FormPhoneNo, SMSTEXT, "", "", "", "", "SMS", PartyName, STRSMSMODULENAME)
            End If
        End If

        ' Each hierarchy level is texted only when its flag is exactly "YES" and its number is
        ' exactly 10 characters long.
        If STRSMSTOMSR = "YES" Then
            If vMP1Cell <> "" And Len(vMP1Cell) = 10 Then
                asMdlXML.asSMSXMLFile(vMP1Cell, SMSTEXT, "", "", "", "", "SMS", PartyName, STRSMSMODULENAME)
            End If
        End If
        If STRSMSTOASM = "YES" Then
            If vMP2Cell <> "" And Len(vMP2Cell) = 10 Then
                asMdlXML.asSMSXMLFile(vMP2Cell, SMSTEXT, "", "", "", "", "SMS", PartyName, STRSMSMODULENAME)
            End If
        End If
        If STRSMSTORSM = "YES" Then
            If vMP3Cell <> "" And Len(vMP3Cell) = 10 Then
                asMdlXML.asSMSXMLFile(vMP3Cell, SMSTEXT, "", "", "", "", "SMS", PartyName, STRSMSMODULENAME)
            End If
        End If
        If STRSMSTODSM = "YES" Then
            If vMP4Cell <> "" And Len(vMP4Cell) = 10 Then
                asMdlXML.asSMSXMLFile(vMP4Cell, SMSTEXT, "", "", "", "", "SMS", PartyName, STRSMSMODULENAME)
            End If
        End If

        ' BOTH mode texts the party cell, then every management number. The label from smsfield
        ' picks the lowercase phone column to read from the party table.
        If STRSMSTOMGT = "BOTH" Then
            If Trim(CellNo) <> "" And Len(CellNo) = 10 Then

                asMdlXML.asSMSXMLFile(CellNo, SMSTEXT, "", "", "", "", "SMS", PartyName, STRSMSMODULENAME)

            End If
            If strCellField = "PHONE1" Then
                MgtCellField = "phone1"
            ElseIf strCellField = "PHONE2" Then
                MgtCellField = "phone2"
            ElseIf strCellField = "PHONE3" Then
                MgtCellField = "phone3"
            End If

            ' The MGTPERSONALFORSMS parameter row holds a list of party codes in FiledValue2.
            ' Everything except digits, commas, hyphens and spaces is removed before the list goes
            ' into the IN clause. Only the first matching parameter row is used.
            Dim dr1() As DataRow = GetParameter2DataTable("FieldName1='MGTPERSONALFORSMS'", False, 0, False)
            drl = dr1.Length
            If drl > 0 Then
                sql = ""
                sql = "select " & MgtCellField & " from party where pcode in(" & System.Text.RegularExpressions.Regex.Replace(dr1(0)("FiledValue2").ToString, "[^0-9,\- ]", "") & ")"
                rsSender.Open(sql, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
                ' Every listed management party whose number in that column is exactly 10
                ' characters receives the same message.
                While Not rsSender.EOF
                    MgtCellNo = rsSender.Fields(MgtCellField).Value
                    If Len(MgtCellNo) = 10 Then
                        asMdlXML.asSMSXMLFile(MgtCellNo, SMSTEXT, "", "", "", "", "SMS", PartyName, STRSMSMODULENAME)
                    End If
                    rsSender.MoveNext()
                End While
                If rsSender IsNot Nothing Then rsSender.Close()
            End If
        End If


        ' YES mode texts management only. The party branches below fire only when the mode is NO.
        If STRSMSTOMGT = "YES" Then
            If strCellField = "PHONE1" Then
                MgtCellField = "phone1"
            ElseIf strCellField = "PHONE2" Then
                MgtCellField = "phone2"
            ElseIf strCellField = "PHONE3" Then
                MgtCellField = "phone3"
            End If
            Dim dr1() As DataRow = GetParameter2DataTable("FieldName1='MGTPERSONALFORSMS'", False, 0, False)
            drl = dr1.Length
            If drl > 0 Then
                sql = ""
                sql = "select " & MgtCellField & " from party where pcode in(" & System.Text.RegularExpressions.Regex.Replace(dr1(0)("FiledValue2").ToString, "[^0-9,\- ]", "") & ")"
                rsSender.Open(sql, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
                While Not rsSender.EOF
                    MgtCellNo = rsSender.Fields(MgtCellField).Value
                    If Len(MgtCellNo) = 10 Then
                        asMdlXML.asSMSXMLFile(MgtCellNo, SMSTEXT, "", "", "", "", "SMS", PartyName, STRSMSMODULENAME)
                    End If
                    rsSender.MoveNext()
                End While
                If rsSender IsNot Nothing Then rsSender.Close()
            End If
        End If
        ' For category "ENTRY", the cash/credit flag restricts party delivery to matching
        ' invoices. For example, flag CASH with a CREDIT invoice exits here. This check runs after
        ' the staff and management sends, so those recipients are still texted.
        If SMSCategory = "ENTRY" And STRSMSCASHCREDIT = "CASH" Then
            If InvCashCredit = "CREDIT" Then
                Exit Function
            End If
        ElseIf SMSCategory = "ENTRY" And STRSMSCASHCREDIT = "CREDIT" Then
            If InvCashCredit = "CASH" Then
                Exit Function
            End If
        End If
        ' In NO mode the party cell is texted only when the cash/credit flag is CASH, CREDIT or
        ' ALL. An empty or other flag sends nothing to the party.
        If STRSMSTOMGT = "NO" And STRSMSCASHCREDIT = "CASH" Then
            If Trim(CellNo) <> "" And Len(CellNo) = 10 Then
                asMdlXML.asSMSXMLFile(CellNo, SMSTEXT, "", "", "", "", "SMS", PartyName, STRSMSMODULENAME)
            End If
        ElseIf STRSMSTOMGT = "NO" And STRSMSCASHCREDIT = "CREDIT" Then
            If Trim(CellNo) <> "" And Len(CellNo) = 10 Then
                asMdlXML.asSMSXMLFile(CellNo, SMSTEXT, "", "", "", "", "SMS", PartyName, STRSMSMODULENAME)
            End If
        ElseIf STRSMSTOMGT = "NO" And STRSMSCASHCREDIT = "ALL" Then
            If Trim(CellNo) <> "" And Len(CellNo) = 10 Then
                asMdlXML.asSMSXMLFile(CellNo, SMSTEXT, "", "", "", "", "SMS", PartyName, STRSMSMODULENAME)
            End If
        End If
        MgtCellField = Nothing
        AdjTag = 0
        SMSCompanyName = Nothing
        CellTo = Nothing
        Cellfrom = Nothing
        STRSMSENTRYNAME = Nothing
        STRSMSDIVISIONNAME = Nothing
        STRSMSTOMSR = Nothing
        STRSMSTOASM = Nothing
        STRSMSTORSM = Nothing
        STRSMSTODSM = Nothing
        STRSMSTOMGT = Nothing
        STRSMSCASHCREDIT = Nothing


        Exit Function

' Logs the error and carries on. The log file is overwritten on each error rather than appended
' to.
ErrHandler:
        Dim objST As New StackTrace(Err.GetException, True)
        ' Takes the last 8 characters of the stack trace text, which is used as a location marker
        ' in the log.
        Dim stackFrameID As String = Right(objST.ToString, 8)

        Dim stackFrameName As String = String.Empty
        ' Each pass overwrites the name, so only the last frame's method name ends up in the
        ' message.
        For Each stackFrame As StackFrame In objST.GetFrames()
            stackFrameName = stackFrame.GetMethod.Name & vbNewLine
        Next

        Dim StrLogMessage As String = "  LN: -" & stackFrameID & Err.Number.ToString & " -Run Time Ex:(" & Err.Description & ") Fun:" & stackFrameName & vbNewLine

        ' Lock or update conflicts wait two seconds and then Resume re-runs the failing statement.
        ' This repeats for as long as the same message comes back.
        If Err.Description.Contains("currently locked") Or Err.Description.Contains("Could Not update") Then
            My.Computer.FileSystem.WriteAllText(Application.StartupPath & "\operation\errorlog\MailSmsSettingSaveErr.txt", StrLogMessage, False)
            Threading.Thread.Sleep(2000)
            Resume
        End If
        My.Computer.FileSystem.WriteAllText(Application.StartupPath & "\operation\errorlog\MailSmsSettingSaveErr.txt", StrLogMessage, False)
        ' Every other error skips the failing statement, so the function continues with whatever
        ' values it already has.
        Resume Next
    End Function
End Module
