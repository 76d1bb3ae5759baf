' Builds the text of an SMS for a business entry. It picks a stored template from the
' mailsmssetting table and fills its angle-bracket placeholders. The function maps the adjustment
' type to a form name and first looks for an enabled template tied to the entry's series, falling
' back to one with no series. It then substitutes company details from Mytable1000 and the EMI
' values passed in. G_Con and Mytable1000 must already be open, with Mytable1000 on the company
' row, before the call; the function returns the finished text and does not send it.
Imports System.Data.SqlClient
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq

Partial Module asMdlSMSPartyOutstanding
    ''' <summary>
    ''' Returns the filled template, or an empty string when no matching setting exists. The
    ''' arguments are declared ByRef, but this function only reads them. Only SMSType, SMSCategory,
    ''' entryName, invno and the EMI arguments affect the result.
    ''' </summary>
    Public Function rkCreatSMSFromEmiInvoices(ByRef SMSType As SK_ModAdjustBill.ADJ_TYPE, ByRef PartyCode As Integer, Optional ByRef SMSCategory As String = "Entry", Optional ByRef entryName As String = "", Optional ByRef invno As String = "", Optional ByRef EntryMode As String = "ACCEPT", Optional ByRef EMINO As Integer = 0, Optional ByRef EMICDATE As String = "", Optional ByRef EMIPARTY As String = "", Optional ByRef EMIMOB As String = "", Optional ByRef EMISDATE As String = "", Optional ByRef EMINOS As Short = 0, Optional ByRef EMIAMTPM As Double = 0, Optional ByRef EMIPFEE As Double = 0, Optional ByRef EMIPDAY As String = "", Optional ByRef EMIINV As String = "", Optional ByRef EMITTOTAMT As Double = 0, Optional ByRef EMILOANAMT As Double = 0, Optional ByRef EMIFROMTO As String = "", Optional ByRef EMISNO As String = "", Optional ByRef EMIMONTHNM As String = "")
        ' Any failing statement is skipped and execution moves on, so database or field errors are
        ' never raised to the caller.
        On Error Resume Next
        Dim ADJUSTAMT, ADJUSTINVNOS, BALAMT, GROSS, HQTR, INVDATE, INVTIME, ITEMS, PAID, PARTYNAME,
            PAYBANK, PAYMODE, PAYMODENO, TAXAMT, DISCOUNTAMT, CASHCREDIT, PARTYCITY, PARTYADDRESS1,
            PARTYADDRESS2, PARTYADDRESS3, PARTYPHONE1, PARTYPHONE2, PARTYPHONE3, PARTYSTATE, PARTYBSTNO,
            PARTYCSTNO, PARTYFAX, PARTYEMAIL, PARTYDLNO, PARTYPINCODE, PartyContactPerson, PARTYOUTSTANDING,
            CHDDPAYBLEAT, CHDDDATE, CHDDCLEARDATE, LRNO, LRDT, TRANS, CASES, DMWDATE, CSALE, CDTSALE,
            TOTSALE, CDTNOTE, DMWPUR, DMWDBT, DMWCOLL, DMWEXP, DMSCASHCLOS, DMWCTOB As Object
        Dim rqSMSFormName As String = String.Empty
        ' The form name selects the template row. A type outside these six leaves it empty, so the
        ' query compares the upper-cased smsformname against an empty string.
        If SMSType = SK_ModAdjustBill.ADJ_TYPE.ADJ_SALE Then
            rqSMSFormName = "SALE"
        ElseIf SMSType = SK_ModAdjustBill.ADJ_TYPE.ADJ_TOUT Then
            rqSMSFormName = "TRANSFER OUT"
        ElseIf SMSType = SK_ModAdjustBill.ADJ_TYPE.ADJ_MRT Then
            rqSMSFormName = "MONEY RECEIPT"
        ElseIf SMSType = SK_ModAdjustBill.ADJ_TYPE.ADJ_VHR Then
            rqSMSFormName = "VOUCHER"
        ElseIf SMSType = SK_ModAdjustBill.ADJ_TYPE.ADJ_EMI Then
            rqSMSFormName = "EMI Entry"
        ElseIf SMSType = SK_ModAdjustBill.ADJ_TYPE.ADJ_EMIALERT Then
            rqSMSFormName = "EMI Alert"
        End If

        Dim rqFileName As String = String.Empty
        Dim rqCompName As String = String.Empty
        rqCompName = LTrim(RTrim(Mytable1000.Fields("name").Value))

        Dim rrCurrrentBal As Object = 0

        Dim rqSQL As String = String.Empty
        Dim rsss As New ADODB.Recordset
        Dim rqSrchType As String = String.Empty
        Dim rs As New ADODB.Recordset
        Dim rsitm As New ADODB.Recordset
        Dim rrBonusDate As String = String.Empty
        Dim rrSaleID As String = String.Empty
        Dim rrDbkNo As String = String.Empty
        rsss = New ADODB.Recordset
        ' The first lookup wants an enabled row (smsSentOption=1) for this category and form whose
        ' series name equals entryName. A NULL series is read as '', so an empty entryName also
        ' matches rows with no series. Single quotes in caller text are doubled to keep the
        ' literal intact.
        rqSQL = "Select * from mailsmssetting where smstype='" & Replace(SMSCategory, "'", "''") & "' and ucase(smsformname)='" & rqSMSFormName & "' AND smsSentOption=1 AND IIF(SERIESNAME IS NULL,'',SERIESNAME)='" & Replace(entryName, "'", "''") & "'"
        ' A static cursor is opened so RecordCount reports the real row count. If several rows
        ' match, the text comes from the row the recordset is positioned on after opening.
        rsss.Open(rqSQL, G_Con, ADODB.CursorTypeEnum.adOpenStatic)
        Dim rqSMSTemplate As String = String.Empty
        Dim _rqSMSTemplate As String = String.Empty
        If rsss.RecordCount > 0 Then
            rqSMSTemplate = IIf(IsDBNull(rsss.Fields("smsmessagetext").Value), "", rsss.Fields("smsmessagetext").Value)
        End If
        rsss.Close()

        ' This is the fallback. For example, if entryName is "B" and no row carries series "B",
        ' the generic row with a NULL or blank series is used instead.
        If rqSMSTemplate = "" Then
            rqSMSTemplate = ""
            _rqSMSTemplate = ""
            ' This query is the same as the first, except the series test accepts only NULL or
            ' empty series names.
            rqSQL = "Select * from mailsmssetting where smstype='" & Replace(SMSCategory, "'", "''") & "' and ucase(smsformname)='" & rqSMSFormName & "' AND smsSentOption=1 AND (SERIESNAME IS NULL OR SERIESNAME='')"
            rsss.Open(rqSQL, G_Con, ADODB.CursorTypeEnum.adOpenStatic)
            If rsss.RecordCount > 0 Then
                rqSMSTemplate = IIf(IsDBNull(rsss.Fields("smsmessagetext").Value), "", rsss.Fields("smsmessagetext").Value)
            End If
            rsss.Close()
        End If

        ' Each Replace swaps every occurrence of a literal token. Matching is case-sensitive by
        ' default, so "<gross>" would stay untouched. Tokens absent from the template leave the
        ' text unchanged.
        rqSMSTemplate = Replace(rqSMSTemplate, "<ADJUSTAMT>", ADJUSTAMT)
        rqSMSTemplate = Replace(rqSMSTemplate, "<ADJUSTINVNOS>", ADJUSTINVNOS)
        rqSMSTemplate = Replace(rqSMSTemplate, "<BALAMT>", BALAMT)
        rqSMSTemplate = Replace(rqSMSTemplate, "<GROSS>", GROSS)
        rqSMSTemplate = Replace(rqSMSTemplate, "<HQTR>", HQTR)
        rqSMSTemplate = Replace(rqSMSTemplate, "<INVNO>", invno)
        rqSMSTemplate = Replace(rqSMSTemplate, "<INVDATE>", INVDATE)
        rqSMSTemplate = Replace(rqSMSTemplate, "<INVTIME>", INVTIME)
        rqSMSTemplate = Replace(rqSMSTemplate, "<ITEMS>", ITEMS)
        rqSMSTemplate = Replace(rqSMSTemplate, "<PAID>", PAID)
        rqSMSTemplate = Replace(rqSMSTemplate, "<PARTYNAME>", PARTYNAME)
        rqSMSTemplate = Replace(rqSMSTemplate, "<PAYBANK>", PAYBANK)
        rqSMSTemplate = Replace(rqSMSTemplate, "<PAYMODE>", PAYMODE)
        rqSMSTemplate = Replace(rqSMSTemplate, "<PAYMODENO>", PAYMODENO)
        ' <MOPDATE> is filled with the same value as <INVDATE>.
        rqSMSTemplate = Replace(rqSMSTemplate, "<MOPDATE>", INVDATE)
        rqSMSTemplate = Replace(rqSMSTemplate, "<TAXAMT>", TAXAMT)
        rqSMSTemplate = Replace(rqSMSTemplate, "<DISCOUNTAMT>", DISCOUNTAMT)
        rqSMSTemplate = Replace(rqSMSTemplate, "<CASHCREDIT>", CASHCREDIT)
        rqSMSTemplate = Replace(rqSMSTemplate, "<ENTRYNAME>", entryName)
        rqSMSTemplate = Replace(rqSMSTemplate, "<PARTYCITY>", PARTYCITY)
        rqSMSTemplate = Replace(rqSMSTemplate, "<PARTYADDRESS1>", PARTYADDRESS1)
        rqSMSTemplate = Replace(rqSMSTemplate, "<PARTYADDRESS2>", PARTYADDRESS2)
        rqSMSTemplate = Replace(rqSMSTemplate, "<PARTYADDRESS3>", PARTYADDRESS3)
        rqSMSTemplate = Replace(rqSMSTemplate, "<PARTYPHONE1>", PARTYPHONE1)
        rqSMSTemplate = Replace(rqSMSTemplate, "<PARTYPHONE2>", PARTYPHONE2)
        rqSMSTemplate = Replace(rqSMSTemplate, "<PARTYPHONE3>", PARTYPHONE3)
        rqSMSTemplate = Replace(rqSMSTemplate, "<PARTYSTATE>", PARTYSTATE)
        rqSMSTemplate = Replace(rqSMSTemplate, "<PARTYBSTNO>", PARTYBSTNO)
        rqSMSTemplate = Replace(rqSMSTemplate, "<PARTYCSTNO>", PARTYCSTNO)
        rqSMSTemplate = Replace(rqSMSTemplate, "<PARTYFAX>", PARTYFAX)
        rqSMSTemplate = Replace(rqSMSTemplate, "<PARTYEMAIL>", PARTYEMAIL)
        rqSMSTemplate = Replace(rqSMSTemplate, "<PARTYDLNO>", PARTYDLNO)
        rqSMSTemplate = Replace(rqSMSTemplate, "<PARTYPINCODE>", PARTYPINCODE)
        rqSMSTemplate = Replace(rqSMSTemplate, "<PARTYCONTACTPERSON>", PartyContactPerson)
        ' <INVOICETAXAMT> and <INVOICEDISCOUNTAMT> reuse the values given to <TAXAMT> and
        ' <DISCOUNTAMT>.
        rqSMSTemplate = Replace(rqSMSTemplate, "<INVOICETAXAMT>", TAXAMT)
        rqSMSTemplate = Replace(rqSMSTemplate, "<INVOICEDISCOUNTAMT>", DISCOUNTAMT)
        ' rrCurrrentBal is set to 0 above and never changed, so this token becomes "0".
        rqSMSTemplate = Replace(rqSMSTemplate, "<PARTYCURRENTBAL>", rrCurrrentBal)
        rqSMSTemplate = Replace(rqSMSTemplate, "<PARTYOUTSTANDINGAMOUNT>", PARTYOUTSTANDING)

        rqSMSTemplate = Replace(rqSMSTemplate, "<CHDDPAYBLEAT>", CHDDPAYBLEAT)
        rqSMSTemplate = Replace(rqSMSTemplate, "<CHDDDATE>", CHDDDATE)
        rqSMSTemplate = Replace(rqSMSTemplate, "<CHDDCLEARDATE>", CHDDCLEARDATE)
        rqSMSTemplate = Replace(rqSMSTemplate, "<LRNO>", LRNO)
        rqSMSTemplate = Replace(rqSMSTemplate, "<LRDT>", LRDT)
        rqSMSTemplate = Replace(rqSMSTemplate, "<TRANS>", TRANS)
        rqSMSTemplate = Replace(rqSMSTemplate, "<CASES>", CASES)
        rqSMSTemplate = Replace(rqSMSTemplate, "<DMWDATE>", DMWDATE)
        rqSMSTemplate = Replace(rqSMSTemplate, "<CSALE>", CSALE)
        rqSMSTemplate = Replace(rqSMSTemplate, "<CDTSALE>", CDTSALE)
        rqSMSTemplate = Replace(rqSMSTemplate, "<TOTSALE>", TOTSALE)
        rqSMSTemplate = Replace(rqSMSTemplate, "<CDTNOTE>", CDTNOTE)
        rqSMSTemplate = Replace(rqSMSTemplate, "<DMWPUR>", DMWPUR)
        rqSMSTemplate = Replace(rqSMSTemplate, "<DMWDBT>", DMWDBT)
        rqSMSTemplate = Replace(rqSMSTemplate, "<DMWCOLL>", DMWCOLL)
        rqSMSTemplate = Replace(rqSMSTemplate, "<DMWEXP>", DMWEXP)
        rqSMSTemplate = Replace(rqSMSTemplate, "<DMSCASHCLOS>", DMSCASHCLOS)
        rqSMSTemplate = Replace(rqSMSTemplate, "<DMWCTOB>", DMWCTOB)
        ' Left is applied before Trim. A 25-character company name keeps its first 20 characters,
        ' and then its outer spaces are removed.
        rqSMSTemplate = Replace(rqSMSTemplate, "<COMPNAMEBIG>", Trim(Left(Mytable1000.Fields("name").Value, 20)))
        ' A NULL or blank short name clears the <COMPANYNAME> token rather than leaving it in the
        ' message.
        If IsDBNull(Mytable1000.Fields("shortname").Value) Or Trim(Mytable1000.Fields("shortname").Value) = "" Then
            rqSMSTemplate = Replace(rqSMSTemplate, "<COMPANYNAME>", "")
        Else
            rqSMSTemplate = Replace(rqSMSTemplate, "<COMPANYNAME>", Trim(Mytable1000.Fields("shortname").Value))
        End If
        ' Numeric arguments are converted to text by implicit conversion when passed to Replace.
        ' Doubles therefore follow the current culture; for example, EMIAMTPM 1500.5 becomes
        ' "1500.5" under a culture that uses a dot separator, and a whole 2000 becomes "2000".
        rqSMSTemplate = Replace(rqSMSTemplate, "<EMINO>", EMINO)
        rqSMSTemplate = Replace(rqSMSTemplate, "<EMICDATE>", EMICDATE)
        rqSMSTemplate = Replace(rqSMSTemplate, "<EMIPARTY>", EMIPARTY)
        rqSMSTemplate = Replace(rqSMSTemplate, "<EMIMOB>", EMIMOB)
        rqSMSTemplate = Replace(rqSMSTemplate, "<EMISDATE>", EMISDATE)
        ' EMINOS is a Short, so the count of instalments appears without decimals. The default of
        ' 0 shows as "0" when the caller omits it.
        rqSMSTemplate = Replace(rqSMSTemplate, "<EMINOS>", EMINOS)
        rqSMSTemplate = Replace(rqSMSTemplate, "<EMIAMTPM>", EMIAMTPM)
        rqSMSTemplate = Replace(rqSMSTemplate, "<EMIPFEE>", EMIPFEE)
        rqSMSTemplate = Replace(rqSMSTemplate, "<EMIPDAY>", EMIPDAY)
        rqSMSTemplate = Replace(rqSMSTemplate, "<EMIINV>", EMIINV)
        rqSMSTemplate = Replace(rqSMSTemplate, "<EMITTOTAMT>", EMITTOTAMT)
        rqSMSTemplate = Replace(rqSMSTemplate, "<EMILOANAMT>", EMILOANAMT)
        ' The string EMI arguments default to empty, so a template that uses these tokens gets
        ' blanks when the caller passes nothing.
        rqSMSTemplate = Replace(rqSMSTemplate, "<EMIFROMTO>", EMIFROMTO)
        rqSMSTemplate = Replace(rqSMSTemplate, "<EMISNO>", EMISNO)
        rqSMSTemplate = Replace(rqSMSTemplate, "<EMIMONTHNM>", EMIMONTHNM)


        ' If no template was found, every Replace ran on an empty string, so the caller receives
        ' "" and can treat that as "no message configured".
        Return rqSMSTemplate
    End Function
End Module
