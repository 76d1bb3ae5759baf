Option Strict Off
Option Explicit On
Partial Module PMSModMailSMS
    ' The default message tags (RkAddSmsShortCode, JK_AddSmsShortCode, JK_AddMailShortCode): records
    ' split by ":", fields by ",": tag, description, type, InvoiceType.
    Private Const DefaultShortCodes As String = "<ADJUSTAMT>,For Adjust amount In the invoice.,1,:<ADJUSTINVNOS>,For total nos of the invoice which has been adjusted.,1,:<BALAMT>,For balance amount of the invoice.,1,:<GROSS>,For gross amount of invoice.,1,:<HQTR>,For Headquarter of the party.,1,:<INVDATE>,For invoice date in the transaction.,1,:<INVNO>,For invoice no of the transaction.,1,:<ITEMS>,For total nos of the item of the transaction.,1,:<PAID>,For paid amount of the transaction.,1,:<PARTYNAME>,For party name of the current transaction.,1,:<PAYBANK>,For bank name in case of account transaction.,1,:<PAYMODE>,For mode of payment of account. E.g. Cash/Cheque etc.,1,:<PAYMODENO>,For no of the mode of payment if that is not cash.,1,:<CASHCREDIT>,For invoice that either it is in cash or credit.,1,:<ENTRYNAME>,For invoice entry/report etc form name e.g. SALE/PURCHASE/TOUT/TIN/SALE REPORT/STOCK REPORT etc.,1,:<INVTIME>,For Invoice Time,1,:<PARTYCITY>,For city name of the party for which any invoice is being made,1,:<PARTYADDRESS1>,For address 1 of  the party for which any invoice is being made,1,:<PARTYADDRESS2>,For address 2 of  the party for which any invoice is being made,1,:<PARTYADDRESS3>,For address 3 of  the party for which any invoice is being made,1,:<PARTYPHONE1>,For phone 1 of  the party for which any invoice is being made,1,:<PARTYPHONE2>,For phone 2 of  the party for which any invoice is being made,1,:<PARTYPHONE3>,For phone 3 of  the party for which any invoice is being made,1,:<PARTYSTATE>,For state name of the party for which any invoice is being made,1,:<PARTYBSTNO>,For BST (VAT) no of the party for which any invoice is being made,1,:<PARTYCSTNO>,For CST no of the party for which any invoice is being made,1,:<PARTYFAX>,For FAX no of the party for which any invoice is being made,1,:<PARTYEMAIL>,For EMAIL id of the party for which any invoice is being made,1,:<PARTYDLNO>,For DL NO of the party for which any invoice is being made,1,:<PARTYPINCODE>,For PINCODE of the party for which any invoice is being made,1,:<PARTYCONTACTPERSON>,For contact person of the party for which any invoice is being made,1,:<INVOICETAXAMT>,For tax amount of the invocie.,1,:<INVOICEDISCOUNTAMT>,For discount amount of the invocie.,1,:<PARTYCURRENTBAL>,For Party currrent Balance amount.,1,:<PARTYOUTSTANDINGAMOUNT>,For Party Outstanding Amount.,1,:<CHDDPAYBLEAT>,For Check where it will be payeble.,1,:<CHDDDATE>,For Issue Date of CH/DD.,1,:<CHDDCLEARDATE>,For Clear Date of CH/DD.,1,:<COMPANYNAME>,For Company Name.,1,:<DMWDATE>,DMW DATE RANGE,1,DWM:<CSALE>,DMW CASH SALE AMOUNT,1,DWM:<CDTSALE>,DMW CREDIT SALE AMOUNT,1,DWM:<TOTSALE>,DWM TOTAL SALE AMOUNT,1,DWM:<CDTNOTE>,DMW CREIDT NOTE AMOUNT,1,DWM:<DMWPUR>,DMW PURCHASE AMOUNT,1,DWM:<DMWDBT>,DMW DEBIT NOTE AMOUNT,1,DWM:<DMWCOLL>,DMW COLLECTION AMOUNT,1,DWM:<DMWEXP>,DMW EXPENSE AMOUNT,1,DWM:<DMSCASHCLOS>,DMW CASH CLOSING AMOUNT,1,DWM:<DMWCTOB>,DMW CASH TO BANK AMOUNT,1,DWM:<INVDUEDT>,INVOICE WISE DUE DATE,1,:<DUEDAYS1>,INVOICE INVDATE WISE DUEDAYS,1,:<DUEDAYS2>,INVOICE DUEDATE WISE DUEDAYS,1,:<LRNO>,TRANSPORT LR NO,1,:<LRDT>,TRANSPORT LR DATE,1,:<TRANS>,TRANSPORT NAME,1,:<CASES>,TRANSPORT - NO OF CASES,1,:<DLRNO>,LR DISPATCH NO,1,:<DLRDT>,LR DISPATCH DATE,1,:<DINVTYP>,LR DISPATCH INVOICE TYPE,1,:<DINVNO>,LR DISPATCH INVOICE NO,1,:<DINVDT>,LR DISPATCH INVOICE DATE,1,:<DCNM>,LR DISPATCH COURIER NAME,1,:<DCNO>,LR DISPATCH CONSIGNMENT NO,1,:<DCRDT>,LR DISPATCH COURIER DATE,1,:<DNOCS>,LR DISPATCH NO OF CASES,1,:<SADDRESS>,For address 1 of  the sale for which any invoice is being made,1,:<EMINO>,EMI NO,1,:<EMICDATE>,EMI CREATION DATE,1,:<EMIPARTY>,EMI PARTY NAME,1,:<EMIMOB>,EMI MOBILE NO,1,:<EMISDATE>,EMI START MONTH,1,:<EMINOS>,NO OF EMI,1,:<EMIAMTPM>,EMI AMOUNT PER MONTH,1,:<EMIPFEE>,EMI PROCESSING FEE,1,:<EMIPDAY>,EMI PAID DAY FOR EVERY MONTH,1,:<EMIINV>,EMI INVOICE NO,1,:<EMITTOTAMT>,EMI TOTAL AMOUNT TO BE PAID,1,:<EMILOANAMT>,TOTAL LOAN AMOUNT,1,:<EMIFROMTO>,EMI FROM MONTH TO TO MONTH,1,:<EMISNO>,EMI MONTH NO (1/2/3��),1,:<EMIMONTHNM>,EMI MONTH NAME,1,:<COMPNAMEBIG>,COMPANY BIG NAME,1,:<COMPANYNAME>,COMPANY SHORT NAME,1,"

    ' Adds each default tag that Tag lacks (column 0, compared trimmed and case-insensitively) to
    ' Tag and to each of Others at the same row; rows already there are left as they are.
    Private Sub AddShortCodes(ByVal Tag As DataGridView, ByVal ParamArray Others() As DataGridView)
        For Each rec As String In Split(DefaultShortCodes, ":")
            Dim f() As String = Split(rec, ",")
            Dim have As Boolean = False
            For Each r As DataGridViewRow In Tag.Rows
                If UCase(Trim(r.Cells(0).Value & "")) = UCase(f(0)) Then have = True : Exit For
            Next
            If have Then Continue For
            For Each g As DataGridView In {Tag}.Concat(Others)
                Dim n As Integer = g.Rows.Add()
                For c As Integer = 0 To 3
                    g(c, n).Value = f(c)
                Next
            Next
        Next
    End Sub

    ''' <summary>Adds the missing default tags to the SMS setting window's tag grids.</summary>
    Public Sub JK_AddSmsShortCode()
        AddShortCodes(JK_FormSmsSetting.dgSMSTag, JK_FormSmsSetting.DataGridView1)
    End Sub

    ''' <summary>Adds the missing default tags to the mail setting window's tag grids.</summary>
    Public Sub JK_AddMailShortCode()
        AddShortCodes(JK_FormEmailSetting.dgSMSTag, JK_FormEmailSetting.DataGridView1, JK_FormEmailSetting.dgSMSTag3)
    End Sub
End Module
