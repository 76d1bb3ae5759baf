' Builds the text of an SMS by filling a stored message template with invoice, payment, party,
' transport and daily-summary values supplied by the caller. The transaction type picks a form
' name, which is used together with the SMS category and series name to look up a template row in
' mailsmssetting through G_Con. If no series-specific template is found, a template with no series
' is used instead. Each known placeholder tag in the template is then replaced, and the company
' name and short name are read from Mytable1000.
Imports ADODB
Partial Module asMdlSMSPartyOutstanding


    ''' <summary>
    ''' Returns the filled-in message text and does not send anything; every argument after
    ''' PartyCode is optional, so callers pass only the values their template's tags need.
    ''' </summary>
    Public Function rKCreateSMSFromInvoices(ByRef SMSType As SK_ModAdjustBill.ADJ_TYPE, ByRef PartyCode As Integer, Optional ByRef SMSCategory As String = "Entry", Optional ByRef entryName As String = "", Optional ByRef invno As String = "", Optional ByRef invDate As String = "", Optional ByRef InvTime As String = "", Optional ByRef InvCashCredit As String = "", Optional ByRef PartyName As String = "", Optional ByRef GrossAmt As Double = 0, _
                                                Optional ByRef TaxAmt As Double = 0, Optional ByRef DiscountAmt As Double = 0, Optional ByRef paidAmt As Double = 0, Optional ByRef BalanceAmt As Double = 0, Optional ByRef NoOfItem As Short = 0, _
                                                Optional ByRef HeadQuarter As String = "", Optional ByRef PayBank As String = "", Optional ByRef PayMode As String = "", Optional ByRef PayModeNo As String = "", Optional ByRef AdjustedAmount As Double = 0, _
                                                Optional ByRef AdjustInvNos As String = "", Optional ByRef PartyCity As String = "", Optional ByRef PartyAddress1 As String = "", _
                                                Optional ByRef PartyAddress2 As String = "", Optional ByRef PartyAddress3 As String = "", Optional ByRef PartyPhone1 As String = "", Optional ByRef PartyPhone2 As String = "", Optional ByRef PartyPhone3 As String = "", _
                                                Optional ByRef PartyState As String = "", Optional ByRef PartyPinCode As String = "", Optional ByRef PartyBSTNo As String = "", Optional ByRef PartyCSTNo As String = "", Optional ByRef PartyFax As String = "", _
                                                Optional ByRef PartyEmail As String = "", Optional ByRef PartyDLNo As String = "", Optional ByRef PartyContactPerson As String = "", Optional ByRef PartyCurrentBalance As String = "", Optional ByRef PartyOutstandingAmt As String = "", _
                                                Optional ByRef CHDDPaybleAt As String = "", Optional ByRef CHDDDate As String = "", Optional ByRef CHDDClearDate As String = "", _
                                                Optional ByRef EntryMode As String = "ACCEPT", Optional ByRef SeriesName As String = "", _
                                                Optional ByRef FormPhoneNo As String = "", _
                                                Optional ByRef DMWDATE As String = "", Optional ByRef DMWCASHSALE As String = "", Optional ByRef DMWCREDITSALE As String = "", Optional ByRef DMWTOTSALE As String = "", Optional ByRef DMSCREDITNOTE As String = "", _
                                                Optional ByRef DMWPURCHASE As String = "", Optional ByRef DMWDEBITNOTE As String = "", Optional ByRef DMWCOLLECTION As String = "", Optional ByRef DMWEXPENSE As String = "", Optional ByRef DMWCASHCLOSING As String = "", Optional ByRef DMWCASHTOBANK As String = "", _
                                                Optional ByRef LrNo As String = "", Optional ByRef LrDt As String = "", Optional ByRef TransPort As String = "", Optional ByRef Cases As Double = 0) As String
        ' Under On Error Resume Next, a runtime error such as a failed query moves on to the next
        ' statement, so the function can still return a partial or empty body instead of raising.
        On Error Resume Next

        Dim SalePurchase As String = String.Empty

        ' Only these four transaction types map to a form name; for any other type SalePurchase
        ' stays empty and the lookup matches only rows whose upper-cased smsformname is empty.
        If SMSType = SK_ModAdjustBill.ADJ_TYPE.ADJ_SALE Then
            SalePurchase = "SALE"
        ElseIf SMSType = SK_ModAdjustBill.ADJ_TYPE.ADJ_TOUT Then
            SalePurchase = "TRANSFER OUT"
        ElseIf SMSType = SK_ModAdjustBill.ADJ_TYPE.ADJ_MRT Then
            SalePurchase = "MONEY RECEIPT"
        ElseIf SMSType = SK_ModAdjustBill.ADJ_TYPE.ADJ_VHR Then
            SalePurchase = "VOUCHER"
        End If
        Dim bytEntryType As Object
        Dim strMessage As String = String.Empty
        Dim PersonName As String = String.Empty
        PersonName = LTrim(RTrim((Mytable1000.Fields("name").Value)))

        bytEntryType = 0
        Dim strSql As String = String.Empty
        Dim rsTemp As New ADODB.Recordset
        Dim strSelectionCriteria As String = String.Empty
        strSelectionCriteria = ""

        Dim rsSMS As New ADODB.Recordset
        Dim rsSMSChild As New ADODB.Recordset


        Dim TitlePH As String = String.Empty
        Dim PH As String = String.Empty
        Dim SeriesPH As String = String.Empty



        rsTemp = New Recordset
        ' Single quotes in the category and series are doubled so they stay inside the SQL
        ' literals, and IIF turns a NULL SERIESNAME into '', so the default empty SeriesName
        ' matches rows whose series is either NULL or blank; smsSentOption=1 limits the lookup to
        ' enabled templates.
        strSql = "Select * from mailsmssetting where smstype='" & Replace(SMSCategory, "'", "''") & "' and ucase(smsformname)='" & SalePurchase & "' AND smsSentOption=1 AND IIF(SERIESNAME IS NULL,'',SERIESNAME)='" & Replace(SeriesName, "'", "''") & "'"
        ' Cursor type 3 is the ADODB static cursor, which gives a usable RecordCount for the check
        ' below.
        rsTemp.Open(strSql, G_Con, 3)

        Dim bodycontent As String = String.Empty
        Dim stitleBody As String = String.Empty

        ' When several rows match, only the first row's text is used, and a NULL message text
        ' counts as empty.
        If rsTemp.RecordCount > 0 Then
            bodycontent = IIf(IsDBNull(rsTemp.Fields("smsmessagetext").Value), "", rsTemp.Fields("smsmessagetext").Value)
        End If
        rsTemp.Close()
        ' The fallback runs when the series-specific template is missing or has empty text, so a
        ' series without its own template shares the general one for the same category and form.
        If bodycontent = "" Then
            bodycontent = ""
            stitleBody = ""
            strSql = "Select * from mailsmssetting where smstype='" & Replace(SMSCategory, "'", "''") & "' and ucase(smsformname)='" & SalePurchase & "' AND smsSentOption=1 AND (SERIESNAME IS NULL OR SERIESNAME='')"
            rsTemp.Open(strSql, G_Con, 3)
            If rsTemp.RecordCount > 0 Then
                bodycontent = IIf(IsDBNull(rsTemp.Fields("smsmessagetext").Value), "", rsTemp.Fields("smsmessagetext").Value)
            End If
            rsTemp.Close()
        End If


        ' Numeric arguments such as AdjustedAmount are turned into text by implicit conversion, so
        ' 1250.5 becomes "1250.5" with no fixed decimal places. Each tag keeps its closing
        ' bracket, which is why replacing <PAYMODE> cannot touch <PAYMODENO>. Tags not in this
        ' list stay in the text unchanged.
        bodycontent = Replace(bodycontent, "<ADJUSTAMT>", AdjustedAmount)
        bodycontent = Replace(bodycontent, "<ADJUSTINVNOS>", AdjustInvNos)
        bodycontent = Replace(bodycontent, "<BALAMT>", BalanceAmt)
        bodycontent = Replace(bodycontent, "<GROSS>", GrossAmt)
        bodycontent = Replace(bodycontent, "<HQTR>", HeadQuarter)
        bodycontent = Replace(bodycontent, "<INVNO>", invno)
        bodycontent = Replace(bodycontent, "<INVDATE>", invDate)
        bodycontent = Replace(bodycontent, "<INVTIME>", InvTime)
        bodycontent = Replace(bodycontent, "<ITEMS>", NoOfItem)
        bodycontent = Replace(bodycontent, "<PAID>", paidAmt)
        bodycontent = Replace(bodycontent, "<PARTYNAME>", PartyName)
        bodycontent = Replace(bodycontent, "<PAYBANK>", PayBank)
        bodycontent = Replace(bodycontent, "<PAYMODE>", PayMode)
        bodycontent = Replace(bodycontent, "<PAYMODENO>", PayModeNo)
        ' The MOP date shares the invoice date value, so a template can use either tag for the
        ' same date.
        bodycontent = Replace(bodycontent, "<MOPDATE>", invDate)
        bodycontent = Replace(bodycontent, "<TAXAMT>", TaxAmt)
        bodycontent = Replace(bodycontent, "<DISCOUNTAMT>", DiscountAmt)
        bodycontent = Replace(bodycontent, "<CASHCREDIT>", InvCashCredit)
        bodycontent = Replace(bodycontent, "<ENTRYNAME>", entryName)

        bodycontent = Replace(bodycontent, "<PARTYCITY>", PartyCity)
        bodycontent = Replace(bodycontent, "<PARTYADDRESS1>", PartyAddress1)
        bodycontent = Replace(bodycontent, "<PARTYADDRESS2>", PartyAddress2)
        bodycontent = Replace(bodycontent, "<PARTYADDRESS3>", PartyAddress3)
        bodycontent = Replace(bodycontent, "<PARTYPHONE1>", PartyPhone1)
        bodycontent = Replace(bodycontent, "<PARTYPHONE2>", PartyPhone2)
        bodycontent = Replace(bodycontent, "<PARTYPHONE3>", PartyPhone3)
        bodycontent = Replace(bodycontent, "<PARTYSTATE>", PartyState)
        bodycontent = Replace(bodycontent, "<PARTYBSTNO>", PartyBSTNo)
        bodycontent = Replace(bodycontent, "<PARTYCSTNO>", PartyCSTNo)
        bodycontent = Replace(bodycontent, "<PARTYFAX>", PartyFax)
        bodycontent = Replace(bodycontent, "<PARTYEMAIL>", PartyEmail)
        bodycontent = Replace(bodycontent, "<PARTYDLNO>", PartyDLNo)
        bodycontent = Replace(bodycontent, "<PARTYPINCODE>", PartyPinCode)
        bodycontent = Replace(bodycontent, "<PARTYCONTACTPERSON>", PartyContactPerson)
        ' These two tags repeat the values already used for <TAXAMT> and <DISCOUNTAMT>, which lets
        ' templates written with either naming fill in the same figures.
        bodycontent = Replace(bodycontent, "<INVOICETAXAMT>", TaxAmt)
        bodycontent = Replace(bodycontent, "<INVOICEDISCOUNTAMT>", DiscountAmt)
        bodycontent = Replace(bodycontent, "<PARTYCURRENTBAL>", PartyCurrentBalance)
        bodycontent = Replace(bodycontent, "<PARTYOUTSTANDINGAMOUNT>", PartyOutstandingAmt)

        bodycontent = Replace(bodycontent, "<CHDDPAYBLEAT>", CHDDPaybleAt)
        bodycontent = Replace(bodycontent, "<CHDDDATE>", CHDDDate)
        bodycontent = Replace(bodycontent, "<CHDDCLEARDATE>", CHDDClearDate)

        bodycontent = Replace(bodycontent, "<LRNO>", LrNo)
        bodycontent = Replace(bodycontent, "<LRDT>", LrDt)
        bodycontent = Replace(bodycontent, "<TRANS>", TransPort)
        ' Cases is a Double, so a whole count like 12 is written as "12", while a fractional value
        ' keeps its decimals.
        bodycontent = Replace(bodycontent, "<CASES>", Cases)
        ' The daily-summary values are already strings, so they appear exactly as the caller
        ' formatted them.
        bodycontent = Replace(bodycontent, "<DMWDATE>", DMWDATE)
        bodycontent = Replace(bodycontent, "<CSALE>", DMWCASHSALE)
        bodycontent = Replace(bodycontent, "<CDTSALE>", DMWCREDITSALE)
        bodycontent = Replace(bodycontent, "<TOTSALE>", DMWTOTSALE)
        bodycontent = Replace(bodycontent, "<CDTNOTE>", DMSCREDITNOTE)

        bodycontent = Replace(bodycontent, "<DMWPUR>", DMWPURCHASE)
        bodycontent = Replace(bodycontent, "<DMWDBT>", DMWDEBITNOTE)
        bodycontent = Replace(bodycontent, "<DMWCOLL>", DMWCOLLECTION)
        bodycontent = Replace(bodycontent, "<DMWEXP>", DMWEXPENSE)
        bodycontent = Replace(bodycontent, "<DMSCASHCLOS>", DMWCASHCLOSING)
        bodycontent = Replace(bodycontent, "<DMWCTOB>", DMWCASHTOBANK)
        ' The long company name is cut to its first 20 characters and then trimmed, so for example
        ' "  Acme Traders" becomes "Acme Traders".
        bodycontent = Replace(bodycontent, "<COMPNAMEBIG>", Trim(Left(Mytable1000.Fields("name").Value, 20)))

        ' A NULL or blank short name removes the <COMPANYNAME> tag entirely instead of leaving the
        ' tag text in the message.
        If IsDBNull(Mytable1000.Fields("shortname").Value) Or Trim(Mytable1000.Fields("shortname").Value) = "" Then
            bodycontent = Replace(bodycontent, "<COMPANYNAME>", "")
        Else
            bodycontent = Replace(bodycontent, "<COMPANYNAME>", Trim(Mytable1000.Fields("shortname").Value))
        End If

        ' When neither lookup finds a template, the result is an empty string, so callers can
        ' treat empty text as meaning there is nothing to send.
        rKCreateSMSFromInvoices = bodycontent

    End Function

End Module
