' Reads a comma-separated list of sale invoice numbers and writes them as a Tally import XML file
' of sales vouchers in the application's OPERATION\TALLYXML folder.
' dmCreateTallyXmlForSalesVoucher uses SplitInvoiceList to parse the list and fetches the invoice
' headers in one parameterized query. For each invoice it then gathers the tax split from
' PmsTaxGlobalMod, optional line items, cash discount, other adjustments and freight into ledger
' entries. A ROUNDED OFF entry settles the difference between two running totals. The file is
' streamed in stages: it is first emptied, then each voucher is appended as soon as it is built,
' then a final append closes the envelope.
Imports Newtonsoft.Json
Imports System.Xml
Imports System.Security.Cryptography.Xml
Imports Newtonsoft.Json.Linq
Imports System.Text
Imports System.IO.Directory
Imports System.IO
Imports System.Net.Mail
Imports System.IO.Compression
Imports System.Collections.Generic
Imports PMSWNET.pmsEinvoiceDesk
Partial Public Class clsPmsToTallyExport

    ''' <summary>
    ''' Returns 0 when no invoice matches or more than 3000 are selected, and -1 when the tax lookup
    ''' for an invoice comes back empty. Otherwise it returns the number of header rows fetched,
    ''' which also counts invoices skipped for zero gross. ProgBar and tssProPer go together:
    ''' tssProPer is used without its own check whenever ProgBar is given, so a caller passing the
    ''' bar must also pass the label. isInventory decides whether line items are exported as
    ''' inventory entries or the base amount is posted to a sales ledger.
    ''' </summary>
    Public Function dmCreateTallyXmlForSalesVoucher(ByVal invList As String, Optional ByVal isInventory As Boolean = False, Optional ByVal ShowSuccessAlert As Boolean = True, Optional ByVal ProgBar As ToolStripProgressBar = Nothing, Optional ByVal tssProPer As ToolStripStatusLabel = Nothing) As Integer
        ' Every runtime error jumps to pmsError, which logs it and resumes at the statement after
        ' the failing one. A bad value therefore does not stop the export; the statement that
        ' raised the error is simply skipped.
        On Error GoTo pmsError
        Dim dttbl As New DataTable
        Dim cmnDt As New DataTable
        Dim subDt As New DataTable
        Dim Adp As New OleDb.OleDbDataAdapter
        Dim mselQuery As String = String.Empty
        Dim mCompanyName As String = String.Empty
        Dim sb As New StringBuilder
        ' The company name comes from the first row of the company table and stays empty if that
        ' table has no rows. It is written into SVCURRENTCOMPANY in the request header, so every
        ' voucher in the file is addressed to that one company.
        Adp = New OleDb.OleDbDataAdapter("select name from company ", ADOStrcnn)
        Adp.Fill(cmnDt)
        If cmnDt.Rows.Count > 0 Then
            mCompanyName = cmnDt.Rows(0).Item("name").ToString
        End If
        Dim mXmlFileName As String = String.Empty
        Dim tmpDt As New DataTable
        ' CreateDirectory builds every missing level of the path, so OPERATION is created too if
        ' it does not exist yet.
        If Directory.Exists(Application.StartupPath & "\OPERATION\TALLYXML") = False Then
            Directory.CreateDirectory(Application.StartupPath & "\OPERATION\TALLYXML")
        End If

        ' One "?" placeholder is generated for each parsed invoice number. For example, the list
        ' 'S1','S2' yields "In (?,?)". OleDb binds "?" placeholders by position and ignores
        ' parameter names, so the values added below must follow the same order and count.
        mselQuery = "select S.invno,S.invdate,S.gross,S.pcode,S.cashdiscount,S.frieght," _
            & "S.remarks,S.prodwisetax,S.roundedoff,P.pname,S.total,S.roundedoff,S.prodwisediscount,S.cashdiscountper,S.OtherAdj" _
            & " from sale as S left join Party as P On S.pcode = P.pcode where S.invno In (" & String.Join(",", Enumerable.Repeat("?", SplitInvoiceList(invList).Count)) & ")"

        Adp = New OleDb.OleDbDataAdapter(mselQuery, ADOStrcnn)
        ' The list is parsed a second time here. Both parses must yield the same items, or the
        ' placeholder count above and the parameters added here would no longer match.
        Dim invItems As List(Of String) = SplitInvoiceList(invList)
        For prmIdx As Integer = 0 To invItems.Count - 1
            Adp.SelectCommand.Parameters.AddWithValue("@invno" & prmIdx, invItems(prmIdx))
        Next
        ' The query has no ORDER BY, so rows arrive in whatever order the provider returns them.
        ' Both the file name and the voucher order depend on that order.
        Adp.Fill(dttbl)
        ' Nothing has been written to disk yet at this point, so an empty selection leaves no file
        ' behind.
        If dttbl.Rows.Count = 0 Then
            Return 0
        End If
        ' The limit is checked after the fetch but before the first file write. Exit Function then
        ' returns the function's default value of 0, and no XML file is created.
        If dttbl.Rows.Count > 3000 Then
            Dim mMsg As String
            Dim mBtnText As String
            mMsg = "Invoices Selection Limit is 3000 " & vbCr & "Please Select Less Than 3000 Invoices."
            mBtnText = " &OK"
            ShowCustomeMsgBoxJK(mMsg, mBtnText, "Limit Reached.", "", "1", enmMsgBoxStyle.MsgInfo, 0, Nothing, Nothing, "", False, 3)
            Exit Function
        End If
        ' A separate connection object with the same connection string is handed to
        ' PmsTaxGlobalMod for each invoice's tax lookup.
        Dim cnStringToExport As New OleDb.OleDbConnection
        cnStringToExport.ConnectionString = ADOStrcnn
        Dim myTaxName As String = String.Empty
        Dim myPOstingInAcName As String = ""
        ' The file name combines the first and last fetched invoice numbers. For example, rows
        ' S101 through S150 give SALE_S101_S150.xml. A later export of the same range writes to
        ' the same file.
        mXmlFileName = "SALE_" & dttbl.Rows(0).Item("Invno").ToString & "_" & dttbl.Rows(dttbl.Rows.Count - 1).Item("Invno").ToString & ".xml"
        ' The StringBuilder is still empty here, and append is False, so this call creates the
        ' file or truncates an existing one. It must run before any append below, or old content
        ' would stay at the start of the file.
        My.Computer.FileSystem.WriteAllText(Application.StartupPath & "\OPERATION\TALLYXML\" & mXmlFileName, sb.ToString.Replace("'", Chr(34)), False)
        ' The envelope header and the opening REQUESTDATA tag stay in sb until the first voucher
        ' is appended. If every invoice is skipped, they reach the disk only with the final
        ' closing append.
        sb.Append("<ENVELOPE> " & vbCrLf)
        '<ENVELOPE>
        sb.Append("<HEADER>" & vbCrLf)
        sb.Append("<TALLYREQUEST>Import Data</TALLYREQUEST>" & vbCrLf)
        sb.Append("</HEADER>" & vbCrLf)
        sb.Append("<BODY>" & vbCrLf)
        sb.Append("<IMPORTDATA>" & vbCrLf)
        sb.Append("<REQUESTDESC>" & vbCrLf)
        sb.Append("<REPORTNAME>All Masters</REPORTNAME>" & vbCrLf)
        sb.Append("<STATICVARIABLES>" & vbCrLf)
        sb.Append("<SVCURRENTCOMPANY>" & mCompanyName & "</SVCURRENTCOMPANY>" & vbCrLf)
        sb.Append("</STATICVARIABLES>" & vbCrLf)
        sb.Append("</REQUESTDESC>" & vbCrLf)
        sb.Append("<REQUESTDATA>" & vbCrLf)

        ' The maximum is the full row count, and the value is moved to the loop index after each
        ' written voucher. Skipped invoices do not advance the bar.
        If Not ProgBar Is Nothing Then
            ProgBar.Visible = True
            tssProPer.Visible = True
            ProgBar.Maximum = dttbl.Rows.Count
        End If
        For i = 0 To dttbl.Rows.Count - 1
            ' An invoice with zero gross produces nothing: no tax lookup, no voucher and no
            ' progress update. It is still included in the count this function returns.
            If Val(dttbl.Rows(i).Item("gross").ToString) = 0 Then
                Continue For
            End If
            ' TotalCreditAmount adds up the amounts written with a leading minus: party gross,
            ' cash discount and debit adjustments. TotalTaxAmt adds up the positive amounts: base,
            ' taxes, credit adjustments and freight. Their difference later becomes the ROUNDED
            ' OFF amount.
            Dim TotalCreditAmount As Double = 0
            Dim ToatlRoundOffAmt As Double = 0
            Dim TotalTaxAmt As Double = 0

            Dim tmpdttbl1 As New DataTable
            ' One row is added per usable tax triple. It holds the ledger name, amount, rate and
            ' posting account. The columns are added without a type, so they default to String.
            Dim subDTTax As New DataTable
            subDTTax.Columns.Add("TaxName")
            subDTTax.Columns.Add("TaxAmt")
            subDTTax.Columns.Add("TaxPer")
            subDTTax.Columns.Add("PosstingAc")
            ' The invoice number is passed wrapped in single quotes. Only the first row of the
            ' returned table is read below.
            PmsTaxGlobalMod("SALE", cnStringToExport, "'" & dttbl.Rows(i).Item("invno").ToString & "'", "", -1, 1, 1, 1, 1, 1, 1, Nothing, Nothing, Nothing, Nothing, Nothing, tmpdttbl1)

            If tmpdttbl1.Rows.Count > 0 Then
                ' Columns are read in groups of three. The first column carries the account code
                ' in its name, the second holds the amount and the third the rate. The counter is
                ' raised by 2 inside the loop on top of the For step of 1, so each pass moves on
                ' by three; with six columns, the passes start at 0 and 3. The column count must
                ' be a multiple of three for the tax + 1 and tax + 2 lookups to stay in range.
                For tax = 0 To tmpdttbl1.Columns.Count - 1
                    ' If Val of any of the three values in a triple is 0, the whole triple is
                    ' skipped. A tax with a zero rate or a zero amount therefore produces no
                    ' ledger entry.
                    If Val(tmpdttbl1.Rows(0)(tax).ToString) = 0 Or Val(tmpdttbl1.Rows(0)(tax + 1).ToString) = 0 Or Val(tmpdttbl1.Rows(0)(tax + 2).ToString) = 0 Then
                        tax = tax + 2
                        Continue For
                    End If
                    myTaxName = ""
                    Dim myRow As DataRow = subDTTax.NewRow
                    Dim tmpactcod As Long
                    ' The text before the first underscore of the column name is converted to a
                    ' Long. For example, a column named 12_ABC yields 12. A non-numeric prefix
                    ' raises a conversion error, which the error handler logs before continuing.
                    tmpactcod = Split(tmpdttbl1.Columns(tax).ColumnName, "_").GetValue(0)
                    myTaxName = dmGetTaxName(tmpactcod)
                    myPOstingInAcName = fnGetPostingInAccountName(tmpactcod, 1)
                    If myTaxName <> "" Then
                        myRow.Item("TaxName") = myTaxName
                    Else
                        ' When dmGetTaxName returns nothing, the name of the amount column is used
                        ' as the tax ledger name instead.
                        myRow.Item("TaxName") = tmpdttbl1.Columns(tax + 1).ColumnName
                    End If
                    If myPOstingInAcName = "" Then
                        ' Each tax row gets its own posting account, falling back to SALES A/C
                        ' when none is found.
                        myRow.Item("PosstingAc") = "SALES A/C"
                    Else
                        myRow.Item("PosstingAc") = myPOstingInAcName
                    End If
                    myRow.Item("TaxAmt") = tmpdttbl1.Rows(0).Item(tax + 1)
                    myRow.Item("TaxPer") = tmpdttbl1.Rows(0).Item(tax + 2)
                    subDTTax.Rows.Add(myRow)
                    tax = tax + 2
                Next
            Else
                ' An empty tax table ends the entire export with -1, not just this invoice.
                ' Vouchers already appended stay in the file, and the closing envelope tags are
                ' not written.
                MessageBox.Show("Unable To Create Tally XML..." & vbCrLf & "Please Refresh Your Database..." & vbCrLf & "GO TO 'F6-> RefreshTaxAccountDatabase.'" & vbCrLf & " And Try Again!")
                Return -1
            End If

            ' The variable is declared before the invoice loop. It therefore holds the posting
            ' account of the last tax triple handled, whether in this invoice or an earlier one.
            ' It is empty only if no triple has been handled yet. In non-inventory mode it names
            ' the ledger that receives the base amount.
            If myPOstingInAcName = "" Then
                myPOstingInAcName = "SALES A/C"
            End If

            ' The variable is set again from total and prodwisediscount further down, after the
            ' party entry has been written.
            ToatlRoundOffAmt = 0

            ' Chr(34) supplies the double quotes around attribute values. The voucher's REMOTEID
            ' and GUID are both "SalesVoucher-" followed by the invoice number, so exporting the
            ' same invoice again yields the same identifiers.
            sb.Append("<TALLYMESSAGE xmlns:UDF =" & Chr(34) & "TallyUDF" & Chr(34) & ">" & vbCrLf) 'Tally Message Open 1
            sb.Append("<VOUCHER REMOTEID=" & Chr(34) & "SalesVoucher-" & dttbl.Rows(i).Item("invno").ToString & Chr(34) & " VCHTYPE=" & Chr(34) & "Sales" & Chr(34) & " ACTION=" & Chr(34) & "Create" & Chr(34) & ">" & vbCrLf)
            sb.Append("<OLDAUDITENTRYIDS.LIST TYPE=" & Chr(34) & "Number" & Chr(34) & ">" & vbCrLf)
            sb.Append("<OLDAUDITENTRYIDS>-1</OLDAUDITENTRYIDS>" & vbCrLf)
            sb.Append("</OLDAUDITENTRYIDS.LIST>" & vbCrLf)
            ' The invoice date is formatted as an eight-digit year-month-day string. The same
            ' value is reused for DATE, REFERENCEDATE and VCHSTATUSDATE.
            sb.Append("<DATE>" & Format(dttbl.Rows(i).Item("invdate"), "yyyyMMdd") & "</DATE>" & vbCrLf)
            sb.Append("<REFERENCEDATE>" & Format(dttbl.Rows(i).Item("invdate"), "yyyyMMdd") & "</REFERENCEDATE>" & vbCrLf)
            sb.Append("<VCHSTATUSDATE>" & Format(dttbl.Rows(i).Item("invdate"), "yyyyMMdd") & "</VCHSTATUSDATE>" & vbCrLf)
            sb.Append("<GUID>SalesVoucher-" & dttbl.Rows(i).Item("invno").ToString & "</GUID>" & vbCrLf)
            sb.Append("<VATDEALERTYPE>Consumer</VATDEALERTYPE>" & vbCrLf)
            ' Ampersands are escaped and angle brackets are dropped, so "A&B <X>" becomes "A&amp;B
            ' X". Party names below are treated the same way.
            sb.Append("<NARRATION>" & Replace(Replace(Replace(dttbl.Rows(i).Item("remarks").ToString, "&", "&amp;"), "<", ""), ">", "") & "</NARRATION>" & vbCrLf)
            sb.Append("<COUNTRYOFRESIDENCE>India</COUNTRYOFRESIDENCE>" & vbCrLf)
            ' The party name comes through a LEFT JOIN, so it is empty when the party code has no
            ' match. The same escaped name is written to PARTYNAME, PARTYLEDGERNAME,
            ' BASICBUYERNAME, BASICBASEPARTYNAME and the party ledger entry.
            sb.Append("<PARTYNAME>" & Replace(Replace(Replace(dttbl.Rows(i).Item("pname").ToString, "&", "&amp;"), "<", ""), ">", "") & "</PARTYNAME>" & vbCrLf)
            sb.Append("<VOUCHERTYPENAME>Sales</VOUCHERTYPENAME>" & vbCrLf)
            sb.Append("<PARTYLEDGERNAME>" & Replace(Replace(Replace(dttbl.Rows(i).Item("pname").ToString, "&", "&amp;"), "<", ""), ">", "") & "</PARTYLEDGERNAME>" & vbCrLf)
            ' The raw invoice number is written, unescaped, as voucher number, reference and
            ' voucher key.
            sb.Append("<VOUCHERNUMBER>" & dttbl.Rows(i).Item("invno").ToString & "</VOUCHERNUMBER>" & vbCrLf)
            sb.Append("<BASICBUYERNAME>" & Replace(Replace(Replace(dttbl.Rows(i).Item("pname").ToString, "&", "&amp;"), "<", ""), ">", "") & "</BASICBUYERNAME>" & vbCrLf)
            sb.Append("<CMPGSTREGISTRATIONTYPE>Regular</CMPGSTREGISTRATIONTYPE>" & vbCrLf)
            sb.Append("<REFERENCE>" & dttbl.Rows(i).Item("invno").ToString & "</REFERENCE>" & vbCrLf)
            ' The state, shipping and payment fields from here to VCHENTRYMODE are fixed text.
            ' They are written the same way for every voucher, whatever the invoice holds.
            sb.Append("<CONSIGNEESTATENAME>Bihar</CONSIGNEESTATENAME>" & vbCrLf)
            sb.Append("<CMPGSTSTATE>Bihar</CMPGSTSTATE>" & vbCrLf)
            sb.Append("<BASICBASEPARTYNAME>" & Replace(Replace(Replace(dttbl.Rows(i).Item("pname").ToString, "&", "&amp;"), "<", ""), ">", "") & "</BASICBASEPARTYNAME>" & vbCrLf)
            sb.Append("<NUMBERINGSTYLE>Auto Retain</NUMBERINGSTYLE>" & vbCrLf)
            sb.Append("<CSTFORMISSUETYPE>&#4; Not Applicable</CSTFORMISSUETYPE>" & vbCrLf)
            sb.Append("<CSTFORMRECVTYPE>&#4; Not Applicable</CSTFORMRECVTYPE>" & vbCrLf)
            sb.Append("<FBTPAYMENTTYPE>Default</FBTPAYMENTTYPE>" & vbCrLf)
            sb.Append("<PERSISTEDVIEW>Invoice Voucher View</PERSISTEDVIEW>" & vbCrLf)
            sb.Append("<VCHSTATUSTAXADJUSTMENT>Default</VCHSTATUSTAXADJUSTMENT>" & vbCrLf)
            sb.Append("<VCHSTATUSVOUCHERTYPE>Sales</VCHSTATUSVOUCHERTYPE>" & vbCrLf)
            sb.Append("<BASICSHIPPEDBY>Train</BASICSHIPPEDBY>" & vbCrLf)
            sb.Append("<BASICSHIPDOCUMENTNO>13</BASICSHIPDOCUMENTNO>" & vbCrLf)
            sb.Append("<BASICFINALDESTINATION>Haydrabad</BASICFINALDESTINATION>" & vbCrLf)
            sb.Append("<BASICDUEDATEOFPYMT>Cash</BASICDUEDATEOFPYMT>" & vbCrLf)
            sb.Append("<VCHGSTCLASS>&#4; Not Applicable</VCHGSTCLASS>" & vbCrLf)
            ' From here to GSTADVADJDETAILS the voucher flags and empty lists are constant. They
            ' do not depend on the invoice data.
            sb.Append("<VCHENTRYMODE>Item Invoice</VCHENTRYMODE>" & vbCrLf)
            sb.Append("<VOUCHERTYPEORIGNAME>Sales</VOUCHERTYPEORIGNAME>" & vbCrLf)
            sb.Append("<DIFFACTUALQTY>No</DIFFACTUALQTY>" & vbCrLf)
            sb.Append("<ISMSTFROMSYNC>No</ISMSTFROMSYNC>" & vbCrLf)
            sb.Append("<ISDELETED>No</ISDELETED>" & vbCrLf)
            sb.Append("<ISSECURITYONWHENENTERED>No</ISSECURITYONWHENENTERED>" & vbCrLf)
            sb.Append("<ASORIGINAL>No</ASORIGINAL>" & vbCrLf)
            sb.Append("<AUDITED>No</AUDITED>" & vbCrLf)
            sb.Append("<ISCOMMONPARTY>No</ISCOMMONPARTY>" & vbCrLf)
            sb.Append("<FORJOBCOSTING>No</FORJOBCOSTING>" & vbCrLf)
            sb.Append("<ISOPTIONAL>No</ISOPTIONAL>" & vbCrLf)
            sb.Append("<USEFOREXCISE>No</USEFOREXCISE>" & vbCrLf)
            sb.Append("<ISFORJOBWORKIN>No</ISFORJOBWORKIN>" & vbCrLf)
            sb.Append("<ALLOWCONSUMPTION>No</ALLOWCONSUMPTION>" & vbCrLf)
            sb.Append("<USEFORINTEREST>No</USEFORINTEREST>" & vbCrLf)
            sb.Append("<USEFORGAINLOSS>No</USEFORGAINLOSS>" & vbCrLf)
            sb.Append("<USEFORGODOWNTRANSFER>No</USEFORGODOWNTRANSFER>" & vbCrLf)
            sb.Append("<USEFORCOMPOUND>No</USEFORCOMPOUND>" & vbCrLf)
            sb.Append("<USEFORSERVICETAX>No</USEFORSERVICETAX>" & vbCrLf)
            sb.Append("<ISREVERSECHARGEAPPLICABLE>No</ISREVERSECHARGEAPPLICABLE>" & vbCrLf)
            sb.Append("<ISSYSTEM>No</ISSYSTEM>" & vbCrLf)
            sb.Append("<ISFETCHEDONLY>No</ISFETCHEDONLY>" & vbCrLf)
            sb.Append("<ISGSTOVERRIDDEN>No</ISGSTOVERRIDDEN>" & vbCrLf)
            sb.Append("<ISCANCELLED>No</ISCANCELLED>" & vbCrLf)
            sb.Append("<ISONHOLD>No</ISONHOLD>" & vbCrLf)
            sb.Append("<ISSUMMARY>No</ISSUMMARY>" & vbCrLf)
            sb.Append("<ISECOMMERCESUPPLY>No</ISECOMMERCESUPPLY>" & vbCrLf)
            sb.Append("<ISBOENOTAPPLICABLE>No</ISBOENOTAPPLICABLE>" & vbCrLf)
            sb.Append("<ISGSTSECSEVENAPPLICABLE>No</ISGSTSECSEVENAPPLICABLE>" & vbCrLf)
            sb.Append("<IGNOREEINVVALIDATION>No</IGNOREEINVVALIDATION>" & vbCrLf)
            sb.Append("<CMPGSTISOTHTERRITORYASSESSEE>No</CMPGSTISOTHTERRITORYASSESSEE>" & vbCrLf)
            sb.Append("<PARTYGSTISOTHTERRITORYASSESSEE>No</PARTYGSTISOTHTERRITORYASSESSEE>" & vbCrLf)
            sb.Append("<IRNJSONEXPORTED>No</IRNJSONEXPORTED>" & vbCrLf)
            sb.Append("<IRNCANCELLED>No</IRNCANCELLED>" & vbCrLf)
            sb.Append("<IGNOREGSTCONFLICTINMIG>No</IGNOREGSTCONFLICTINMIG>" & vbCrLf)
            sb.Append("<ISOPBALTRANSACTION>No</ISOPBALTRANSACTION>" & vbCrLf)
            sb.Append("<IGNOREGSTFORMATVALIDATION>No</IGNOREGSTFORMATVALIDATION>" & vbCrLf)
            sb.Append("<ISELIGIBLEFORITC>Yes</ISELIGIBLEFORITC>" & vbCrLf)
            sb.Append("<UPDATESUMMARYVALUES>No</UPDATESUMMARYVALUES>" & vbCrLf)
            sb.Append("<ISEWAYBILLAPPLICABLE>No</ISEWAYBILLAPPLICABLE>" & vbCrLf)
            sb.Append("<ISDELETEDRETAINED>No</ISDELETEDRETAINED>" & vbCrLf)
            sb.Append("<ISNULL>No</ISNULL>" & vbCrLf)
            sb.Append("<ISEXCISEVOUCHER>No</ISEXCISEVOUCHER>" & vbCrLf)
            sb.Append("<EXCISETAXOVERRIDE>No</EXCISETAXOVERRIDE>" & vbCrLf)
            sb.Append("<USEFORTAXUNITTRANSFER>No</USEFORTAXUNITTRANSFER>" & vbCrLf)
            sb.Append("<ISEXER1NOPOVERWRITE>No</ISEXER1NOPOVERWRITE>" & vbCrLf)
            sb.Append("<ISEXF2NOPOVERWRITE>No</ISEXF2NOPOVERWRITE>" & vbCrLf)
            sb.Append("<ISEXER3NOPOVERWRITE>No</ISEXER3NOPOVERWRITE>" & vbCrLf)
            sb.Append("<IGNOREPOSVALIDATION>No</IGNOREPOSVALIDATION>" & vbCrLf)
            sb.Append("<EXCISEOPENING>No</EXCISEOPENING>" & vbCrLf)
            sb.Append("<USEFORFINALPRODUCTION>No</USEFORFINALPRODUCTION>" & vbCrLf)
            sb.Append("<ISTDSOVERRIDDEN>No</ISTDSOVERRIDDEN>" & vbCrLf)
            sb.Append("<ISTCSOVERRIDDEN>No</ISTCSOVERRIDDEN>" & vbCrLf)
            sb.Append("<ISTDSTCSCASHVCH>No</ISTDSTCSCASHVCH>" & vbCrLf)
            sb.Append("<INCLUDEADVPYMTVCH>No</INCLUDEADVPYMTVCH>" & vbCrLf)
            sb.Append("<ISSUBWORKSCONTRACT>No</ISSUBWORKSCONTRACT>" & vbCrLf)
            sb.Append("<ISVATOVERRIDDEN>No</ISVATOVERRIDDEN>" & vbCrLf)
            sb.Append("<IGNOREORIGVCHDATE>No</IGNOREORIGVCHDATE>" & vbCrLf)
            sb.Append("<ISVATPAIDATCUSTOMS>No</ISVATPAIDATCUSTOMS>" & vbCrLf)
            sb.Append("<ISDECLAREDTOCUSTOMS>No</ISDECLAREDTOCUSTOMS>" & vbCrLf)
            sb.Append("<VATADVANCEPAYMENT>No</VATADVANCEPAYMENT>" & vbCrLf)
            sb.Append("<VATADVPAY>No</VATADVPAY>" & vbCrLf)
            sb.Append("<ISCSTDELCAREDGOODSSALES>No</ISCSTDELCAREDGOODSSALES>" & vbCrLf)
            sb.Append("<ISVATRESTAXINV>No</ISVATRESTAXINV>" & vbCrLf)
            sb.Append("<ISSERVICETAXOVERRIDDEN>No</ISSERVICETAXOVERRIDDEN>" & vbCrLf)
            sb.Append("<ISISDVOUCHER>No</ISISDVOUCHER>" & vbCrLf)
            sb.Append("<ISEXCISEOVERRIDDEN>No</ISEXCISEOVERRIDDEN>" & vbCrLf)
            sb.Append("<ISEXCISESUPPLYVCH>No</ISEXCISESUPPLYVCH>" & vbCrLf)
            sb.Append("<GSTNOTEXPORTED>No</GSTNOTEXPORTED>" & vbCrLf)
            sb.Append("<IGNOREGSTINVALIDATION>No</IGNOREGSTINVALIDATION>" & vbCrLf)
            sb.Append("<ISGSTREFUND>No</ISGSTREFUND>" & vbCrLf)
            sb.Append("<OVRDNEWAYBILLAPPLICABILITY>No</OVRDNEWAYBILLAPPLICABILITY>" & vbCrLf)
            sb.Append("<ISVATPRINCIPALACCOUNT>No</ISVATPRINCIPALACCOUNT>" & vbCrLf)
            sb.Append("<VCHSTATUSISVCHNUMUSED>No</VCHSTATUSISVCHNUMUSED>" & vbCrLf)
            sb.Append("<VCHGSTSTATUSISINCLUDED>No</VCHGSTSTATUSISINCLUDED>" & vbCrLf)
            sb.Append("<VCHGSTSTATUSISUNCERTAIN>Yes</VCHGSTSTATUSISUNCERTAIN>" & vbCrLf)
            sb.Append("<VCHGSTSTATUSISEXCLUDED>No</VCHGSTSTATUSISEXCLUDED>" & vbCrLf)
            sb.Append("<VCHGSTSTATUSISAPPLICABLE>Yes</VCHGSTSTATUSISAPPLICABLE>" & vbCrLf)
            sb.Append("<VCHGSTSTATUSISGSTR2BRECONCILED>No</VCHGSTSTATUSISGSTR2BRECONCILED>" & vbCrLf)
            sb.Append("<VCHGSTSTATUSISGSTR2BONLYINPORTAL>No</VCHGSTSTATUSISGSTR2BONLYINPORTAL>" & vbCrLf)
            sb.Append("<VCHGSTSTATUSISGSTR2BONLYINBOOKS>No</VCHGSTSTATUSISGSTR2BONLYINBOOKS>" & vbCrLf)
            sb.Append("<VCHGSTSTATUSISGSTR2BMISMATCH>No</VCHGSTSTATUSISGSTR2BMISMATCH>" & vbCrLf)
            sb.Append("<VCHGSTSTATUSISGSTR2BINDIFFPERIOD>No</VCHGSTSTATUSISGSTR2BINDIFFPERIOD>" & vbCrLf)
            sb.Append("<VCHGSTSTATUSISRETEFFDATEOVERRDN>No</VCHGSTSTATUSISRETEFFDATEOVERRDN>" & vbCrLf)
            sb.Append("<VCHGSTSTATUSISOVERRDN>No</VCHGSTSTATUSISOVERRDN>" & vbCrLf)
            sb.Append("<VCHGSTSTATUSISSTATINDIFFDATE>No</VCHGSTSTATUSISSTATINDIFFDATE>" & vbCrLf)
            sb.Append("<VCHGSTSTATUSISRETINDIFFDATE>No</VCHGSTSTATUSISRETINDIFFDATE>" & vbCrLf)
            sb.Append("<VCHGSTSTATUSMAINSECTIONEXCLUDED>No</VCHGSTSTATUSMAINSECTIONEXCLUDED>" & vbCrLf)
            sb.Append("<VCHGSTSTATUSISBRANCHTRANSFEROUT>No</VCHGSTSTATUSISBRANCHTRANSFEROUT>" & vbCrLf)
            sb.Append("<VCHGSTSTATUSISSYSTEMSUMMARY>No</VCHGSTSTATUSISSYSTEMSUMMARY>" & vbCrLf)
            sb.Append("<VCHSTATUSISUNREGISTEREDRCM>No</VCHSTATUSISUNREGISTEREDRCM>" & vbCrLf)
            sb.Append("<VCHSTATUSISOPTIONAL>No</VCHSTATUSISOPTIONAL>" & vbCrLf)
            sb.Append("<VCHSTATUSISCANCELLED>No</VCHSTATUSISCANCELLED>" & vbCrLf)
            sb.Append("<VCHSTATUSISDELETED>No</VCHSTATUSISDELETED>" & vbCrLf)
            sb.Append("<VCHSTATUSISOPENINGBALANCE>No</VCHSTATUSISOPENINGBALANCE>" & vbCrLf)
            sb.Append("<VCHSTATUSISFETCHEDONLY>No</VCHSTATUSISFETCHEDONLY>" & vbCrLf)
            sb.Append("<PAYMENTLINKHASMULTIREF>No</PAYMENTLINKHASMULTIREF>" & vbCrLf)
            sb.Append("<ISSHIPPINGWITHINSTATE>No</ISSHIPPINGWITHINSTATE>" & vbCrLf)
            sb.Append("<ISOVERSEASTOURISTTRANS>No</ISOVERSEASTOURISTTRANS>" & vbCrLf)
            sb.Append("<ISDESIGNATEDZONEPARTY>No</ISDESIGNATEDZONEPARTY>" & vbCrLf)
            sb.Append("<HASCASHFLOW>No</HASCASHFLOW>" & vbCrLf)
            sb.Append("<ISPOSTDATED>No</ISPOSTDATED>" & vbCrLf)
            sb.Append("<USETRACKINGNUMBER>No</USETRACKINGNUMBER>" & vbCrLf)
            sb.Append("<ISINVOICE>Yes</ISINVOICE>" & vbCrLf)
            sb.Append("<MFGJOURNAL>No</MFGJOURNAL>" & vbCrLf)
            sb.Append("<HASDISCOUNTS>No</HASDISCOUNTS>" & vbCrLf)
            sb.Append("<ASPAYSLIP>No</ASPAYSLIP>" & vbCrLf)
            sb.Append("<ISCOSTCENTRE>No</ISCOSTCENTRE>" & vbCrLf)
            sb.Append("<ISSTXNONREALIZEDVCH>No</ISSTXNONREALIZEDVCH>" & vbCrLf)
            sb.Append("<ISEXCISEMANUFACTURERON>No</ISEXCISEMANUFACTURERON>" & vbCrLf)
            sb.Append("<ISBLANKCHEQUE>No</ISBLANKCHEQUE>" & vbCrLf)
            sb.Append("<ISVOID>No</ISVOID>" & vbCrLf)
            sb.Append("<ORDERLINESTATUS>No</ORDERLINESTATUS>" & vbCrLf)
            sb.Append("<VATISAGNSTCANCSALES>No</VATISAGNSTCANCSALES>" & vbCrLf)
            sb.Append("<VATISPURCEXEMPTED>No</VATISPURCEXEMPTED>" & vbCrLf)
            sb.Append("<ISVATRESTAXINVOICE>No</ISVATRESTAXINVOICE>" & vbCrLf)
            sb.Append("<VATISASSESABLECALCVCH>No</VATISASSESABLECALCVCH>" & vbCrLf)
            sb.Append("<ISVATDUTYPAID>Yes</ISVATDUTYPAID>" & vbCrLf)
            sb.Append("<ISDELIVERYSAMEASCONSIGNEE>No</ISDELIVERYSAMEASCONSIGNEE>" & vbCrLf)
            sb.Append("<ISDISPATCHSAMEASCONSIGNOR>No</ISDISPATCHSAMEASCONSIGNOR>" & vbCrLf)
            sb.Append("<ISDELETEDVCHRETAINED>No</ISDELETEDVCHRETAINED>" & vbCrLf)
            sb.Append("<CHANGEVCHMODE>No</CHANGEVCHMODE>" & vbCrLf)
            sb.Append("<RESETIRNQRCODE>No</RESETIRNQRCODE>" & vbCrLf)
            sb.Append("<VOUCHERKEY>" & dttbl.Rows(i).Item("invno").ToString & "</VOUCHERKEY>" & vbCrLf)
            sb.Append("<VOUCHERNUMBERSERIES>Default</VOUCHERNUMBERSERIES>" & vbCrLf)
            sb.Append("<EWAYBILLDETAILS.LIST></EWAYBILLDETAILS.LIST>" & vbCrLf)
            sb.Append("<EXCLUDEDTAXATIONS.LIST></EXCLUDEDTAXATIONS.LIST>" & vbCrLf)
            sb.Append("<OLDAUDITENTRIES.LIST></OLDAUDITENTRIES.LIST>" & vbCrLf)
            sb.Append("<ACCOUNTAUDITENTRIES.LIST></ACCOUNTAUDITENTRIES.LIST>" & vbCrLf)
            sb.Append("<AUDITENTRIES.LIST></AUDITENTRIES.LIST>" & vbCrLf)
            sb.Append("<DUTYHEADDETAILS.LIST></DUTYHEADDETAILS.LIST>" & vbCrLf)
            sb.Append("<GSTADVADJDETAILS.LIST></GSTADVADJDETAILS.LIST>" & vbCrLf)

            ' In inventory mode, each saledetail row becomes an ALLINVENTORYENTRIES.LIST block and
            ' no sales ledger entry is written. Otherwise a single empty inventory element stands
            ' in for the line items.
            If isInventory = True Then
                ' Product and unit are joined with LEFT JOIN, so a line whose product or unit is
                ' missing still appears, with an empty name or unit. The invoice number is bound
                ' to the single "?" placeholder.
                mselQuery = "SELECT PD.pno1, PRD.pname, PD.Rate, PD.quantity,PD.freequantity, PD.amount, PD.discount, PD.batchno, PD.taxper, PD.HSNCODE, unit.unitname FROM ((saledetail AS PD INNER JOIN sale AS P ON PD.invno = P.invno) LEFT JOIN product AS PRD ON PD.pno1 = PRD.pno1) LEFT JOIN unit ON PRD.unit = unit.unitno where p.invno=?"
                subDt = New DataTable
                Adp = New OleDb.OleDbDataAdapter(mselQuery, ADOStrcnn)
                Adp.SelectCommand.Parameters.AddWithValue("@invno", dttbl.Rows(i).Item("INVNO").ToString)
                Adp.Fill(subDt)
                If subDt.Rows.Count > 0 Then
                    For pcod = 0 To subDt.Rows.Count - 1
                        Dim UnitName As String = ""
                        UnitName = subDt.Rows(pcod).Item("unitname").ToString
                        Dim TotalDiscountAmount As Double = 0.0
                        ' These values are assigned straight from the row. A null in discount,
                        ' amount, batchno or quantity raises a conversion error, which the handler
                        ' logs before resuming at the next statement.
                        Dim DiscountAmount As Double = subDt.Rows(pcod).Item("discount")
                        ' Amount is the line value net of its discount. This net figure is written
                        ' to the item, the batch allocation and the accounting allocation.
                        Dim Amount As Double = subDt.Rows(pcod).Item("amount") - DiscountAmount
                        Dim BatchNo As String = subDt.Rows(pcod).Item("batchno")
                        Dim qty As Double = subDt.Rows(pcod).Item("quantity")
                        ' The discount is written as a percentage of the net amount. For example,
                        ' amount 1000 with discount 100 gives Amount 900 and a percentage of 100 ×
                        ' 100 / 900 ≈ 11.11. A zero discount leaves the percentage at 0 and skips
                        ' the division.
                        If DiscountAmount > 0 Then
                            TotalDiscountAmount = (DiscountAmount * 100) / Amount
                        End If

                        ' Stock Item Details 
                        sb.Append("<ALLINVENTORYENTRIES.LIST>" & vbCrLf)
                        sb.Append("<STOCKITEMNAME>" & subDt.Rows(pcod).Item("pname").ToString & "</STOCKITEMNAME>" & vbCrLf)
                        sb.Append("<GSTOVRDNISREVCHARGEAPPL>&#4; Not Applicable</GSTOVRDNISREVCHARGEAPPL>" & vbCrLf)
                        sb.Append("<GSTOVRDNSTOREDNATURE/>" & vbCrLf)
                        sb.Append("<GSTOVRDNTYPEOFSUPPLY>Goods</GSTOVRDNTYPEOFSUPPLY>" & vbCrLf)
                        sb.Append("<GSTRATEINFERAPPLICABILITY>As per Masters/Company</GSTRATEINFERAPPLICABILITY>" & vbCrLf)
                        sb.Append("<GSTHSNINFERAPPLICABILITY>As per Masters/Company</GSTHSNINFERAPPLICABILITY>" & vbCrLf)
                        sb.Append("<ISDEEMEDPOSITIVE>No</ISDEEMEDPOSITIVE>" & vbCrLf)
                        sb.Append("<ISGSTASSESSABLEVALUEOVERRIDDEN>No</ISGSTASSESSABLEVALUEOVERRIDDEN>" & vbCrLf)
                        sb.Append("<STRDISGSTAPPLICABLE>No</STRDISGSTAPPLICABLE>" & vbCrLf)
                        sb.Append("<CONTENTNEGISPOS>No</CONTENTNEGISPOS>" & vbCrLf)
                        sb.Append("<ISLASTDEEMEDPOSITIVE>No</ISLASTDEEMEDPOSITIVE>" & vbCrLf)
                        sb.Append("<ISAUTONEGATE>No</ISAUTONEGATE>" & vbCrLf)
                        sb.Append("<ISCUSTOMSCLEARANCE>No</ISCUSTOMSCLEARANCE>" & vbCrLf)
                        sb.Append("<ISTRACKCOMPONENT>No</ISTRACKCOMPONENT>" & vbCrLf)
                        sb.Append("<ISTRACKPRODUCTION>No</ISTRACKPRODUCTION>" & vbCrLf)
                        sb.Append("<ISPRIMARYITEM>No</ISPRIMARYITEM>" & vbCrLf)
                        sb.Append("<ISSCRAP>No</ISSCRAP>" & vbCrLf)
                        ' The rate is written with its unit after a slash. For example, rate 50
                        ' with unit PCS gives 50/PCS. A missing unit leaves just "50/".
                        sb.Append("<RATE>" & subDt.Rows(pcod).Item("rate").ToString & "/" & UnitName & "</RATE>" & vbCrLf)
                        sb.Append("<DISCOUNT>" & TotalDiscountAmount & "</DISCOUNT>" & vbCrLf)
                        sb.Append("<AMOUNT>" & Amount & "</AMOUNT>" & vbCrLf)
                        ' Item quantities are written with a leading space and the unit name after
                        ' them. Free quantity is left out at this level.
                        sb.Append("<ACTUALQTY> " & qty & " " & UnitName & "</ACTUALQTY>" & vbCrLf)
                        sb.Append("<BILLEDQTY> " & qty & " " & UnitName & "</BILLEDQTY>" & vbCrLf)
                        ' Batch Allocation
                        sb.Append("<BATCHALLOCATIONS.LIST>" & vbCrLf)
                        ' Every batch is allocated to the fixed godown Main Location, under the
                        ' line's batch number.
                        sb.Append("<GODOWNNAME>Main Location</GODOWNNAME>" & vbCrLf)
                        sb.Append("<BATCHNAME>" & BatchNo & "</BATCHNAME>" & vbCrLf)
                        sb.Append("<INDENTNO>&#4; Not Applicable</INDENTNO>" & vbCrLf)
                        sb.Append("<ORDERNO>&#4; Not Applicable</ORDERNO>" & vbCrLf)
                        sb.Append("<TRACKINGNUMBER>&#4; Not Applicable</TRACKINGNUMBER>" & vbCrLf)
                        sb.Append("<DYNAMICCSTISCLEARED>No</DYNAMICCSTISCLEARED>" & vbCrLf)
                        sb.Append("<AMOUNT>" & Amount & "</AMOUNT>" & vbCrLf)
                        ' The batch's actual quantity includes the free quantity, while the billed
                        ' quantity does not. For example, quantity 10 with 2 free gives ACTUALQTY
                        ' 12 and BILLEDQTY 10.
                        sb.Append("<ACTUALQTY> " & qty + subDt.Rows(pcod).Item("freequantity") & " " & UnitName & "</ACTUALQTY>" & vbCrLf)
                        sb.Append("<BILLEDQTY> " & qty & " " & UnitName & "</BILLEDQTY>" & vbCrLf)
                        sb.Append("<ADDITIONALDETAILS.LIST></ADDITIONALDETAILS.LIST>" & vbCrLf)
                        sb.Append("<VOUCHERCOMPONENTLIST.LIST></VOUCHERCOMPONENTLIST.LIST>" & vbCrLf)
                        sb.Append("</BATCHALLOCATIONS.LIST>" & vbCrLf)
                        ' Accounting Allocations 
                        sb.Append("<ACCOUNTINGALLOCATIONS.LIST>" & vbCrLf)
                        sb.Append("<OLDAUDITENTRYIDS.LIST TYPE=" & Chr(34) & "Number" & Chr(34) & ">" & vbCrLf)
                        sb.Append("<OLDAUDITENTRYIDS>-1</OLDAUDITENTRYIDS>" & vbCrLf)
                        sb.Append("</OLDAUDITENTRYIDS.LIST>" & vbCrLf)

                        ' Each line's accounting allocation goes to the fixed ledger name Sale
                        ' with the net line amount. It does not use the posting account looked up
                        ' from the tax data.
                        sb.Append("<LEDGERNAME>Sale</LEDGERNAME>" & vbCrLf)
                        sb.Append("<GSTCLASS>&#4; Not Applicable</GSTCLASS>" & vbCrLf)
                        sb.Append("<ISDEEMEDPOSITIVE>No</ISDEEMEDPOSITIVE>" & vbCrLf)
                        sb.Append("<LEDGERFROMITEM>No</LEDGERFROMITEM>" & vbCrLf)
                        sb.Append("<REMOVEZEROENTRIES>No</REMOVEZEROENTRIES>" & vbCrLf)
                        sb.Append("<ISPARTYLEDGER>No</ISPARTYLEDGER>" & vbCrLf)
                        sb.Append("<GSTOVERRIDDEN>No</GSTOVERRIDDEN>" & vbCrLf)
                        sb.Append("<ISGSTASSESSABLEVALUEOVERRIDDEN>No</ISGSTASSESSABLEVALUEOVERRIDDEN>" & vbCrLf)
                        sb.Append("<STRDISGSTAPPLICABLE>No</STRDISGSTAPPLICABLE>" & vbCrLf)
                        sb.Append("<STRDGSTISPARTYLEDGER>No</STRDGSTISPARTYLEDGER>" & vbCrLf)
                        sb.Append("<STRDGSTISDUTYLEDGER>No</STRDGSTISDUTYLEDGER>" & vbCrLf)
                        sb.Append("<CONTENTNEGISPOS>No</CONTENTNEGISPOS>" & vbCrLf)
                        sb.Append("<ISLASTDEEMEDPOSITIVE>No</ISLASTDEEMEDPOSITIVE>" & vbCrLf)
                        sb.Append("<ISCAPVATTAXALTERED>No</ISCAPVATTAXALTERED>" & vbCrLf)
                        sb.Append("<ISCAPVATNOTCLAIMED>No</ISCAPVATNOTCLAIMED>" & vbCrLf)

                        sb.Append("<AMOUNT>" & Amount & "</AMOUNT>" & vbCrLf)

                        sb.Append("<SERVICETAXDETAILS.LIST></SERVICETAXDETAILS.LIST>" & vbCrLf)
                        sb.Append("<BANKALLOCATIONS.LIST></BANKALLOCATIONS.LIST>" & vbCrLf)
                        sb.Append("<BILLALLOCATIONS.LIST></BILLALLOCATIONS.LIST>" & vbCrLf)
                        sb.Append("<INTERESTCOLLECTION.LIST></INTERESTCOLLECTION.LIST>" & vbCrLf)
                        sb.Append("<OLDAUDITENTRIES.LIST></OLDAUDITENTRIES.LIST>" & vbCrLf)
                        sb.Append("<ACCOUNTAUDITENTRIES.LIST></ACCOUNTAUDITENTRIES.LIST>" & vbCrLf)
                        sb.Append("<AUDITENTRIES.LIST></AUDITENTRIES.LIST>" & vbCrLf)
                        sb.Append("<INPUTCRALLOCS.LIST></INPUTCRALLOCS.LIST>" & vbCrLf)
                        sb.Append("<DUTYHEADDETAILS.LIST></DUTYHEADDETAILS.LIST>" & vbCrLf)
                        sb.Append("<EXCISEDUTYHEADDETAILS.LIST></EXCISEDUTYHEADDETAILS.LIST>" & vbCrLf)
                        sb.Append("<RATEDETAILS.LIST></RATEDETAILS.LIST>" & vbCrLf)
                        sb.Append("<SUMMARYALLOCS.LIST></SUMMARYALLOCS.LIST>" & vbCrLf)
                        sb.Append("<CENVATDUTYALLOCATIONS.LIST></CENVATDUTYALLOCATIONS.LIST>" & vbCrLf)
                        sb.Append("<STPYMTDETAILS.LIST></STPYMTDETAILS.LIST>" & vbCrLf)
                        sb.Append("<EXCISEPAYMENTALLOCATIONS.LIST></EXCISEPAYMENTALLOCATIONS.LIST>" & vbCrLf)
                        sb.Append("<TAXBILLALLOCATIONS.LIST></TAXBILLALLOCATIONS.LIST>" & vbCrLf)
                        sb.Append("<TAXOBJECTALLOCATIONS.LIST></TAXOBJECTALLOCATIONS.LIST>" & vbCrLf)
                        sb.Append("<TDSEXPENSEALLOCATIONS.LIST></TDSEXPENSEALLOCATIONS.LIST>" & vbCrLf)
                        sb.Append("<VATSTATUTORYDETAILS.LIST></VATSTATUTORYDETAILS.LIST>" & vbCrLf)
                        sb.Append("<COSTTRACKALLOCATIONS.LIST></COSTTRACKALLOCATIONS.LIST>" & vbCrLf)
                        sb.Append("<REFVOUCHERDETAILS.LIST></REFVOUCHERDETAILS.LIST>" & vbCrLf)
                        sb.Append("<INVOICEWISEDETAILS.LIST></INVOICEWISEDETAILS.LIST>" & vbCrLf)
                        sb.Append("<VATITCDETAILS.LIST></VATITCDETAILS.LIST>" & vbCrLf)
                        sb.Append("<ADVANCETAXDETAILS.LIST></ADVANCETAXDETAILS.LIST>" & vbCrLf)
                        sb.Append("<TAXTYPEALLOCATIONS.LIST></TAXTYPEALLOCATIONS.LIST>" & vbCrLf)
                        sb.Append("</ACCOUNTINGALLOCATIONS.LIST>" & vbCrLf)

                        'Accounting Allocation Ends 
                        sb.Append("<DUTYHEADDETAILS.LIST></DUTYHEADDETAILS.LIST>" & vbCrLf)
                        ' One RATEDETAILS block is written per duty head. Each carries only the
                        ' head's name and no rate value.
                        sb.Append("<RATEDETAILS.LIST>" & vbCrLf)
                        sb.Append("<GSTRATEDUTYHEAD>CGST</GSTRATEDUTYHEAD>" & vbCrLf)
                        sb.Append("</RATEDETAILS.LIST>" & vbCrLf)
                        sb.Append("<RATEDETAILS.LIST>" & vbCrLf)
                        sb.Append("<GSTRATEDUTYHEAD>SGST/UTGST</GSTRATEDUTYHEAD>" & vbCrLf)
                        sb.Append("</RATEDETAILS.LIST>" & vbCrLf)
                        sb.Append("<RATEDETAILS.LIST>" & vbCrLf)
                        sb.Append("<GSTRATEDUTYHEAD>IGST</GSTRATEDUTYHEAD>" & vbCrLf)
                        sb.Append("</RATEDETAILS.LIST>" & vbCrLf)
                        sb.Append("<RATEDETAILS.LIST>" & vbCrLf)
                        sb.Append("<GSTRATEDUTYHEAD>Cess</GSTRATEDUTYHEAD>" & vbCrLf)
                        sb.Append("</RATEDETAILS.LIST>" & vbCrLf)
                        sb.Append("<RATEDETAILS.LIST>" & vbCrLf)
                        sb.Append("<GSTRATEDUTYHEAD>State Cess</GSTRATEDUTYHEAD>" & vbCrLf)
                        sb.Append("</RATEDETAILS.LIST>" & vbCrLf)

                        sb.Append("<SUPPLEMENTARYDUTYHEADDETAILS.LIST></SUPPLEMENTARYDUTYHEADDETAILS.LIST>" & vbCrLf)
                        sb.Append("<TAXOBJECTALLOCATIONS.LIST></TAXOBJECTALLOCATIONS.LIST>" & vbCrLf)
                        sb.Append("<REFVOUCHERDETAILS.LIST></REFVOUCHERDETAILS.LIST>" & vbCrLf)
                        sb.Append("<EXCISEALLOCATIONS.LIST></EXCISEALLOCATIONS.LIST>" & vbCrLf)
                        sb.Append("<EXPENSEALLOCATIONS.LIST></EXPENSEALLOCATIONS.LIST>" & vbCrLf)
                        sb.Append("</ALLINVENTORYENTRIES.LIST>" & vbCrLf)
                    Next
                End If
            Else
                ' The self-closing element takes the place of all item entries when isInventory is
                ' False.
                sb.Append("<ALLINVENTORYENTRIES.LIST/>" & vbCrLf)
            End If

            sb.Append("<CONTRITRANS.LIST></CONTRITRANS.LIST>" & vbCrLf)
            sb.Append("<EWAYBILLERRORLIST.LIST></EWAYBILLERRORLIST.LIST>" & vbCrLf)
            sb.Append("<IRNERRORLIST.LIST></IRNERRORLIST.LIST>" & vbCrLf)
            sb.Append("<HARYANAVAT.LIST></HARYANAVAT.LIST>" & vbCrLf)
            sb.Append("<SUPPLEMENTARYDUTYHEADDETAILS.LIST></SUPPLEMENTARYDUTYHEADDETAILS.LIST>" & vbCrLf)
            sb.Append("<INVOICEDELNOTES.LIST></INVOICEDELNOTES.LIST>" & vbCrLf)
            sb.Append("<INVOICEORDERLIST.LIST></INVOICEORDERLIST.LIST>" & vbCrLf)
            sb.Append("<INVOICEINDENTLIST.LIST></INVOICEINDENTLIST.LIST>" & vbCrLf)
            sb.Append("<ATTENDANCEENTRIES.LIST></ATTENDANCEENTRIES.LIST>" & vbCrLf)
            sb.Append("<ORIGINVOICEDETAILS.LIST></ORIGINVOICEDETAILS.LIST>" & vbCrLf)
            sb.Append("<INVOICEEXPORTLIST.LIST></INVOICEEXPORTLIST.LIST>" & vbCrLf)

            ' In the party ledger entry, ISDEEMEDPOSITIVE is Yes and the gross is written with a
            ' leading minus. For example, gross 1180 is written as -1180. That gross also seeds
            ' TotalCreditAmount.
            sb.Append("<LEDGERENTRIES.LIST>" & vbCrLf)
            sb.Append("<OLDAUDITENTRYIDS.LIST TYPE=" & Chr(34) & "Number" & Chr(34) & ">" & vbCrLf)
            sb.Append("<OLDAUDITENTRYIDS>-1</OLDAUDITENTRYIDS>" & vbCrLf)
            sb.Append("</OLDAUDITENTRYIDS.LIST>" & vbCrLf)
            sb.Append("<LEDGERNAME>" & Replace(Replace(Replace(dttbl.Rows(i).Item("pname").ToString, "&", "&amp;"), "<", ""), ">", "") & "</LEDGERNAME>" & vbCrLf)
            sb.Append("<GSTCLASS />" & vbCrLf)
            sb.Append("<ISDEEMEDPOSITIVE>Yes</ISDEEMEDPOSITIVE>" & vbCrLf)
            sb.Append("<LEDGERFROMITEM>No</LEDGERFROMITEM>" & vbCrLf)
            sb.Append("<REMOVEZEROENTRIES>No</REMOVEZEROENTRIES>" & vbCrLf)
            sb.Append("<ISPARTYLEDGER>Yes</ISPARTYLEDGER>" & vbCrLf)
            sb.Append("<ISLASTDEEMEDPOSITIVE>Yes</ISLASTDEEMEDPOSITIVE>" & vbCrLf)
            sb.Append("<ISCAPVATTAXALTERED>No</ISCAPVATTAXALTERED>" & vbCrLf)
            sb.Append("<ISCAPVATNOTCLAIMED>No</ISCAPVATNOTCLAIMED>" & vbCrLf)
            sb.Append("<AMOUNT>-" & dttbl.Rows(i).Item("gross") & "</AMOUNT> " & vbCrLf)
            TotalCreditAmount = Val(dttbl.Rows(i).Item("gross").ToString)
            sb.Append("<SERVICETAXDETAILS.LIST /> " & vbCrLf)
            sb.Append("<BANKALLOCATIONS.LIST />" & vbCrLf)
            sb.Append("<BILLALLOCATIONS.LIST />" & vbCrLf)
            sb.Append("<INTERESTCOLLECTION.LIST />" & vbCrLf)
            sb.Append("<OLDAUDITENTRIES.LIST />" & vbCrLf)
            sb.Append("<ACCOUNTAUDITENTRIES.LIST />" & vbCrLf)
            sb.Append("<AUDITENTRIES.LIST />" & vbCrLf)
            sb.Append("<INPUTCRALLOCS.LIST />" & vbCrLf)
            sb.Append("<DUTYHEADDETAILS.LIST />" & vbCrLf)
            sb.Append("<EXCISEDUTYHEADDETAILS.LIST />" & vbCrLf)
            sb.Append("<RATEDETAILS.LIST />" & vbCrLf)
            sb.Append("<SUMMARYALLOCS.LIST />" & vbCrLf)
            sb.Append("<STPYMTDETAILS.LIST />" & vbCrLf)
            sb.Append("<EXCISEPAYMENTALLOCATIONS.LIST />" & vbCrLf)
            sb.Append("<TAXBILLALLOCATIONS.LIST />" & vbCrLf)
            sb.Append("<TAXOBJECTALLOCATIONS.LIST />" & vbCrLf)
            sb.Append("<TDSEXPENSEALLOCATIONS.LIST />" & vbCrLf)
            sb.Append("<VATSTATUTORYDETAILS.LIST />" & vbCrLf)
            sb.Append("<COSTTRACKALLOCATIONS.LIST />" & vbCrLf)
            sb.Append("<REFVOUCHERDETAILS.LIST />" & vbCrLf)
            sb.Append("<INVOICEWISEDETAILS.LIST />" & vbCrLf)
            sb.Append("<VATITCDETAILS.LIST />" & vbCrLf)
            sb.Append("<ADVANCETAXDETAILS.LIST />" & vbCrLf)
            sb.Append("</LEDGERENTRIES.LIST>" & vbCrLf)

            ' Freight starts from the invoice's freight column. It may grow below when OtherAdj
            ' has no footer rows to post against.
            Dim Frieght As Double = Val(dttbl.Rows(i).Item("frieght").ToString)
            ' The base amount is total minus the product-wise discount. For example, total 1000
            ' with prodwisediscount 50 gives 950. It seeds TotalTaxAmt in both modes, even though
            ' only non-inventory mode writes a ledger entry for it.
            ToatlRoundOffAmt = dttbl.Rows(i).Item("total") - (Val(dttbl.Rows(i).Item("prodwisediscount")))
            TotalTaxAmt = ToatlRoundOffAmt

            ' Without inventory entries, the base amount is posted as one positive entry under the
            ' looked-up posting account. AMOUNT and VATEXPAMOUNT carry the same value.
            If Not isInventory = True Then
                sb.Append("<LEDGERENTRIES.LIST>" & vbCrLf)
                sb.Append("<OLDAUDITENTRYIDS.LIST TYPE=" & Chr(34) & "Number" & Chr(34) & ">" & vbCrLf)
                sb.Append("<OLDAUDITENTRYIDS>-1</OLDAUDITENTRYIDS>" & vbCrLf)
                sb.Append("</OLDAUDITENTRYIDS.LIST>" & vbCrLf)
                sb.Append("<ROUNDTYPE>Normal Rounding</ROUNDTYPE>" & vbCrLf)
                sb.Append("<LEDGERNAME>" & myPOstingInAcName & "</LEDGERNAME>" & vbCrLf)
                sb.Append("<GSTCLASS />" & vbCrLf)
                sb.Append("<ISDEEMEDPOSITIVE>No</ISDEEMEDPOSITIVE>" & vbCrLf)
                sb.Append("<LEDGERFROMITEM>No</LEDGERFROMITEM>" & vbCrLf)
                sb.Append("<REMOVEZEROENTRIES>No</REMOVEZEROENTRIES>" & vbCrLf)
                sb.Append("<ISPARTYLEDGER>Yes</ISPARTYLEDGER>" & vbCrLf)
                sb.Append("<ISLASTDEEMEDPOSITIVE>Yes</ISLASTDEEMEDPOSITIVE>" & vbCrLf)
                sb.Append("<ISCAPVATTAXALTERED>No</ISCAPVATTAXALTERED>" & vbCrLf)
                sb.Append("<ISCAPVATNOTCLAIMED>No</ISCAPVATNOTCLAIMED>" & vbCrLf)
                sb.Append("<ROUNDLIMIT>1</ROUNDLIMIT>" & vbCrLf)
                sb.Append("<AMOUNT>" & ToatlRoundOffAmt & "</AMOUNT> " & vbCrLf)
                sb.Append("<VATEXPAMOUNT>" & ToatlRoundOffAmt & "</VATEXPAMOUNT>" & vbCrLf)

                sb.Append("<SERVICETAXDETAILS.LIST />" & vbCrLf)
                sb.Append("<BANKALLOCATIONS.LIST />" & vbCrLf)
                sb.Append("<BILLALLOCATIONS.LIST />" & vbCrLf)
                sb.Append("<INTERESTCOLLECTION.LIST />" & vbCrLf)
                sb.Append("<OLDAUDITENTRIES.LIST />" & vbCrLf)
                sb.Append("<ACCOUNTAUDITENTRIES.LIST />" & vbCrLf)
                sb.Append("<AUDITENTRIES.LIST />" & vbCrLf)
                sb.Append("<INPUTCRALLOCS.LIST />" & vbCrLf)
                sb.Append("<DUTYHEADDETAILS.LIST />" & vbCrLf)
                sb.Append("<EXCISEDUTYHEADDETAILS.LIST />" & vbCrLf)
                sb.Append("<RATEDETAILS.LIST />" & vbCrLf)
                sb.Append("<SUMMARYALLOCS.LIST />" & vbCrLf)
                sb.Append("<STPYMTDETAILS.LIST />" & vbCrLf)
                sb.Append("<EXCISEPAYMENTALLOCATIONS.LIST />" & vbCrLf)
                sb.Append("<TAXBILLALLOCATIONS.LIST />" & vbCrLf)
                sb.Append("<TAXOBJECTALLOCATIONS.LIST />" & vbCrLf)
                sb.Append("<TDSEXPENSEALLOCATIONS.LIST />" & vbCrLf)
                sb.Append("<VATSTATUTORYDETAILS.LIST />" & vbCrLf)
                sb.Append("<COSTTRACKALLOCATIONS.LIST />" & vbCrLf)
                sb.Append("<REFVOUCHERDETAILS.LIST />" & vbCrLf)
                sb.Append("<INVOICEWISEDETAILS.LIST />" & vbCrLf)
                sb.Append("<VATITCDETAILS.LIST />" & vbCrLf)
                sb.Append("<ADVANCETAXDETAILS.LIST />" & vbCrLf)
                sb.Append("</LEDGERENTRIES.LIST>" & vbCrLf)
            End If

            ' Each collected tax row becomes a ledger entry named after the tax, with its rate in
            ' BASICRATEOFINVOICETAX and its amount written as positive. Each amount is added to
            ' TotalTaxAmt.
            If subDTTax.Rows.Count > 0 Then
                For tax = 0 To subDTTax.Rows.Count - 1

                    sb.Append("<LEDGERENTRIES.LIST>" & vbCrLf)
                    sb.Append("<OLDAUDITENTRYIDS.LIST TYPE=" & Chr(34) & "Number" & Chr(34) & ">" & vbCrLf)
                    sb.Append("<OLDAUDITENTRYIDS>-1</OLDAUDITENTRYIDS>" & vbCrLf)
                    sb.Append("</OLDAUDITENTRYIDS.LIST>" & vbCrLf)
                    sb.Append("<BASICRATEOFINVOICETAX.LIST TYPE=" & Chr(34) & "Number" & Chr(34) & ">" & vbCrLf)
                    sb.Append("<BASICRATEOFINVOICETAX>" & subDTTax.Rows(tax).Item("TaxPer") & "</BASICRATEOFINVOICETAX>" & vbCrLf)
                    sb.Append("</BASICRATEOFINVOICETAX.LIST>" & vbCrLf)
                    sb.Append("<ROUNDTYPE>Normal Rounding</ROUNDTYPE>" & vbCrLf)
                    sb.Append("<LEDGERNAME>" & subDTTax.Rows(tax).Item("TaxName").ToString & "</LEDGERNAME>" & vbCrLf)
                    sb.Append("<GSTCLASS />" & vbCrLf)
                    sb.Append("<ISDEEMEDPOSITIVE>No</ISDEEMEDPOSITIVE>" & vbCrLf)
                    sb.Append("<LEDGERFROMITEM>No</LEDGERFROMITEM>" & vbCrLf)
                    sb.Append("<REMOVEZEROENTRIES>No</REMOVEZEROENTRIES>" & vbCrLf)
                    sb.Append("<ISPARTYLEDGER>Yes</ISPARTYLEDGER>" & vbCrLf)
                    sb.Append("<ISLASTDEEMEDPOSITIVE>Yes</ISLASTDEEMEDPOSITIVE>" & vbCrLf)
                    sb.Append("<ISCAPVATTAXALTERED>No</ISCAPVATTAXALTERED>" & vbCrLf)
                    sb.Append("<ISCAPVATNOTCLAIMED>No</ISCAPVATNOTCLAIMED>" & vbCrLf)
                    sb.Append("<ROUNDLIMIT>1</ROUNDLIMIT>" & vbCrLf)
                    sb.Append("<AMOUNT>" & subDTTax.Rows(tax).Item("TaxAmt").ToString & "</AMOUNT> " & vbCrLf)
                    TotalTaxAmt = TotalTaxAmt + Val(subDTTax.Rows(tax).Item("TaxAmt").ToString)
                    sb.Append("<VATEXPAMOUNT>" & subDTTax.Rows(tax).Item("TaxAmt").ToString & "</VATEXPAMOUNT>" & vbCrLf)

                    sb.Append("<SERVICETAXDETAILS.LIST />" & vbCrLf)
                    sb.Append("<BANKALLOCATIONS.LIST />" & vbCrLf)
                    sb.Append("<BILLALLOCATIONS.LIST />" & vbCrLf)
                    sb.Append("<INTERESTCOLLECTION.LIST />" & vbCrLf)
                    sb.Append("<OLDAUDITENTRIES.LIST />" & vbCrLf)
                    sb.Append("<ACCOUNTAUDITENTRIES.LIST />" & vbCrLf)
                    sb.Append("<AUDITENTRIES.LIST />" & vbCrLf)
                    sb.Append("<INPUTCRALLOCS.LIST />" & vbCrLf)
                    sb.Append("<DUTYHEADDETAILS.LIST />" & vbCrLf)
                    sb.Append("<EXCISEDUTYHEADDETAILS.LIST />" & vbCrLf)
                    sb.Append("<RATEDETAILS.LIST />" & vbCrLf)
                    sb.Append("<SUMMARYALLOCS.LIST />" & vbCrLf)
                    sb.Append("<STPYMTDETAILS.LIST />" & vbCrLf)
                    sb.Append("<EXCISEPAYMENTALLOCATIONS.LIST />" & vbCrLf)
                    sb.Append("<TAXBILLALLOCATIONS.LIST />" & vbCrLf)
                    sb.Append("<TAXOBJECTALLOCATIONS.LIST />" & vbCrLf)
                    sb.Append("<TDSEXPENSEALLOCATIONS.LIST />" & vbCrLf)
                    sb.Append("<VATSTATUTORYDETAILS.LIST />" & vbCrLf)
                    sb.Append("<COSTTRACKALLOCATIONS.LIST />" & vbCrLf)
                    sb.Append("<REFVOUCHERDETAILS.LIST />" & vbCrLf)
                    sb.Append("<INVOICEWISEDETAILS.LIST />" & vbCrLf)
                    sb.Append("<VATITCDETAILS.LIST />" & vbCrLf)
                    sb.Append("<ADVANCETAXDETAILS.LIST />" & vbCrLf)
                    sb.Append("</LEDGERENTRIES.LIST>" & vbCrLf)
                Next
            End If

            ' A non-zero cash discount is posted to DISCOUNT A/C with a leading minus and added to
            ' TotalCreditAmount. For example, a discount of 20 writes AMOUNT -20 and raises the
            ' credit total by 20.
            If Val(dttbl.Rows(i).Item("cashdiscount").ToString) <> 0 Then
                Dim TTotCashDis As Decimal = Val(dttbl.Rows(i).Item("cashdiscount").ToString)
                Dim TotalCashDisAount As Decimal = TTotCashDis
                TotalCreditAmount = TotalCreditAmount + TotalCashDisAount

                sb.Append("<LEDGERENTRIES.LIST>" & vbCrLf)
                sb.Append("<OLDAUDITENTRYIDS.LIST TYPE=" & Chr(34) & "Number" & Chr(34) & ">" & vbCrLf)
                sb.Append("<OLDAUDITENTRYIDS>-1</OLDAUDITENTRYIDS>" & vbCrLf)
                sb.Append("</OLDAUDITENTRYIDS.LIST>" & vbCrLf)
                sb.Append("<BASICRATEOFINVOICETAX.LIST TYPE=" & Chr(34) & "Number" & Chr(34) & ">" & vbCrLf)
                sb.Append("<BASICRATEOFINVOICETAX></BASICRATEOFINVOICETAX>")
                sb.Append("</BASICRATEOFINVOICETAX.LIST>" & vbCrLf)
                sb.Append("<LEDGERNAME>DISCOUNT A/C</LEDGERNAME>" & vbCrLf)
                sb.Append("<GSTCLASS />" & vbCrLf)
                sb.Append("<ISDEEMEDPOSITIVE>No</ISDEEMEDPOSITIVE>" & vbCrLf)
                sb.Append("<LEDGERFROMITEM>No</LEDGERFROMITEM>" & vbCrLf)
                sb.Append("<REMOVEZEROENTRIES>No</REMOVEZEROENTRIES>" & vbCrLf)
                sb.Append("<ISPARTYLEDGER>Yes</ISPARTYLEDGER>" & vbCrLf)
                sb.Append("<ISLASTDEEMEDPOSITIVE>Yes</ISLASTDEEMEDPOSITIVE>" & vbCrLf)
                sb.Append("<ISCAPVATTAXALTERED>No</ISCAPVATTAXALTERED>" & vbCrLf)
                sb.Append("<ISCAPVATNOTCLAIMED>No</ISCAPVATNOTCLAIMED>" & vbCrLf)
                sb.Append("<AMOUNT>-" & TotalCashDisAount & "</AMOUNT> " & vbCrLf)
                sb.Append("<VATEXPAMOUNT>-" & TotalCashDisAount & "</VATEXPAMOUNT>" & vbCrLf)

                sb.Append("<SERVICETAXDETAILS.LIST />" & vbCrLf)
                sb.Append("<BANKALLOCATIONS.LIST />" & vbCrLf)
                sb.Append("<BILLALLOCATIONS.LIST />" & vbCrLf)
                sb.Append("<INTERESTCOLLECTION.LIST />" & vbCrLf)
                sb.Append("<OLDAUDITENTRIES.LIST />" & vbCrLf)
                sb.Append("<ACCOUNTAUDITENTRIES.LIST />" & vbCrLf)
                sb.Append("<AUDITENTRIES.LIST />" & vbCrLf)
                sb.Append("<INPUTCRALLOCS.LIST />" & vbCrLf)
                sb.Append("<DUTYHEADDETAILS.LIST />" & vbCrLf)
                sb.Append("<EXCISEDUTYHEADDETAILS.LIST />" & vbCrLf)
                sb.Append("<RATEDETAILS.LIST />" & vbCrLf)
                sb.Append("<SUMMARYALLOCS.LIST />" & vbCrLf)
                sb.Append("<STPYMTDETAILS.LIST />" & vbCrLf)
                sb.Append("<EXCISEPAYMENTALLOCATIONS.LIST />" & vbCrLf)
                sb.Append("<TAXBILLALLOCATIONS.LIST />" & vbCrLf)
                sb.Append("<TAXOBJECTALLOCATIONS.LIST />" & vbCrLf)
                sb.Append("<TDSEXPENSEALLOCATIONS.LIST />" & vbCrLf)
                sb.Append("<VATSTATUTORYDETAILS.LIST />" & vbCrLf)
                sb.Append("<COSTTRACKALLOCATIONS.LIST />" & vbCrLf)
                sb.Append("<REFVOUCHERDETAILS.LIST />" & vbCrLf)
                sb.Append("<INVOICEWISEDETAILS.LIST />" & vbCrLf)
                sb.Append("<VATITCDETAILS.LIST />" & vbCrLf)
                sb.Append("<ADVANCETAXDETAILS.LIST />" & vbCrLf)
                sb.Append("</LEDGERENTRIES.LIST>" & vbCrLf)
            End If

            ' When OtherAdj is non-zero, the footer rows of type SALE for this invoice are
            ' fetched. Each row becomes a ledger entry named after its party.
            If Val(dttbl.Rows(i).Item("OtherAdj").ToString) <> 0 Then
                mselQuery = "SELECT A.PCODE ,B.PNAME, A.DRAMOUNT,A.CRAMOUNT FROM FOOTERDETAIL AS A LEFT JOIN PARTY AS B ON A.PCODE=B.PCODE WHERE A.TYPE='SALE' AND A.MNO=?"
                Adp = New OleDb.OleDbDataAdapter(mselQuery, ADOStrcnn)
                Adp.SelectCommand.Parameters.AddWithValue("@mno", dttbl.Rows(i).Item("invno").ToString)
                Dim dtOthAdjTbl As New DataTable
                Adp.Fill(dtOthAdjTbl)
                If dtOthAdjTbl.Rows.Count > 0 Then
                    For Each dtrowOth As DataRow In dtOthAdjTbl.Rows
                        sb.Append("<LEDGERENTRIES.LIST>" & vbCrLf)
                        sb.Append("<OLDAUDITENTRYIDS.LIST TYPE=" & Chr(34) & "Number" & Chr(34) & ">" & vbCrLf)
                        sb.Append("<OLDAUDITENTRYIDS>-1</OLDAUDITENTRYIDS>" & vbCrLf)
                        sb.Append("</OLDAUDITENTRYIDS.LIST>" & vbCrLf)
                        sb.Append("<ROUNDTYPE>Normal Rounding</ROUNDTYPE>" & vbCrLf)
                        sb.Append("<LEDGERNAME>" & Replace(Replace(Replace(dtrowOth.Item("PNAME").ToString, "&", "&amp;"), "<", ""), ">", "") & "</LEDGERNAME>" & vbCrLf)
                        sb.Append("<GSTCLASS />" & vbCrLf)
                        sb.Append("<ISDEEMEDPOSITIVE>No</ISDEEMEDPOSITIVE>" & vbCrLf)
                        sb.Append("<LEDGERFROMITEM>No</LEDGERFROMITEM>" & vbCrLf)
                        sb.Append("<REMOVEZEROENTRIES>No</REMOVEZEROENTRIES>" & vbCrLf)
                        sb.Append("<ISPARTYLEDGER>Yes</ISPARTYLEDGER>" & vbCrLf)
                        sb.Append("<ISLASTDEEMEDPOSITIVE>Yes</ISLASTDEEMEDPOSITIVE>" & vbCrLf)
                        sb.Append("<ISCAPVATTAXALTERED>No</ISCAPVATTAXALTERED>" & vbCrLf)
                        sb.Append("<ISCAPVATNOTCLAIMED>No</ISCAPVATNOTCLAIMED>" & vbCrLf)
                        sb.Append("<ROUNDLIMIT>1</ROUNDLIMIT>" & vbCrLf)
                        ' A non-zero debit is written with a leading minus; otherwise the credit
                        ' is written as positive. If a row has both, only the debit appears in the
                        ' XML, yet both totals below are updated.
                        If Val(dtrowOth.Item("DRAMOUNT")) <> 0 Then
                            sb.Append("<AMOUNT>-" & Val(dtrowOth.Item("DRAMOUNT").ToString) & "</AMOUNT> " & vbCrLf)
                        Else
                            sb.Append("<AMOUNT>" & Val(dtrowOth.Item("CRAMOUNT").ToString) & "</AMOUNT> " & vbCrLf)
                        End If
                        ' Both branches add the signed credit to the total. For example, a credit
                        ' of -5 gives TotalTaxAmt - (-5 × -1), which is TotalTaxAmt - 5. The debit
                        ' and freight branches below work the same way.
                        If Val(dtrowOth.Item("CRAMOUNT").ToString) < 0 Then
                            TotalTaxAmt = TotalTaxAmt - Val(dtrowOth.Item("CRAMOUNT").ToString) * -1
                        Else
                            TotalTaxAmt = TotalTaxAmt + Val(dtrowOth.Item("CRAMOUNT").ToString)
                        End If
                        If Val(dtrowOth.Item("DRAMOUNT").ToString) < 0 Then
                            TotalCreditAmount = TotalCreditAmount - Val(dtrowOth.Item("DRAMOUNT").ToString) * -1
                        Else
                            TotalCreditAmount = TotalCreditAmount + Val(dtrowOth.Item("DRAMOUNT").ToString)
                        End If


                        sb.Append("<SERVICETAXDETAILS.LIST />" & vbCrLf)
                        sb.Append("<BANKALLOCATIONS.LIST />" & vbCrLf)
                        sb.Append("<BILLALLOCATIONS.LIST />" & vbCrLf)
                        sb.Append("<INTERESTCOLLECTION.LIST />" & vbCrLf)
                        sb.Append("<OLDAUDITENTRIES.LIST />" & vbCrLf)
                        sb.Append("<ACCOUNTAUDITENTRIES.LIST />" & vbCrLf)
                        sb.Append("<AUDITENTRIES.LIST />" & vbCrLf)
                        sb.Append("<INPUTCRALLOCS.LIST />" & vbCrLf)
                        sb.Append("<DUTYHEADDETAILS.LIST />" & vbCrLf)
                        sb.Append("<EXCISEDUTYHEADDETAILS.LIST />" & vbCrLf)
                        sb.Append("<RATEDETAILS.LIST />" & vbCrLf)
                        sb.Append("<SUMMARYALLOCS.LIST />" & vbCrLf)
                        sb.Append("<STPYMTDETAILS.LIST />" & vbCrLf)
                        sb.Append("<EXCISEPAYMENTALLOCATIONS.LIST />" & vbCrLf)
                        sb.Append("<TAXBILLALLOCATIONS.LIST />" & vbCrLf)
                        sb.Append("<TAXOBJECTALLOCATIONS.LIST />" & vbCrLf)
                        sb.Append("<TDSEXPENSEALLOCATIONS.LIST />" & vbCrLf)
                        sb.Append("<VATSTATUTORYDETAILS.LIST />" & vbCrLf)
                        sb.Append("<COSTTRACKALLOCATIONS.LIST />" & vbCrLf)
                        sb.Append("<REFVOUCHERDETAILS.LIST />" & vbCrLf)
                        sb.Append("<INVOICEWISEDETAILS.LIST />" & vbCrLf)
                        sb.Append("<VATITCDETAILS.LIST />" & vbCrLf)
                        sb.Append("<ADVANCETAXDETAILS.LIST />" & vbCrLf)
                        sb.Append("</LEDGERENTRIES.LIST>" & vbCrLf)
                    Next
                Else
                    ' If there are no footer rows, the adjustment is folded into freight instead.
                    ' For example, freight 30 with OtherAdj 10 posts 40 to FREIGHT A/C.
                    Frieght = Frieght + Val(dttbl.Rows(i).Item("OtherAdj").ToString)
                End If
            End If
            ' Non-zero freight, including any adjustment folded into it, is posted as a positive
            ' entry to FREIGHT A/C and added to TotalTaxAmt.
            If Not Frieght = 0 Then

                If Frieght < 0 Then
                    TotalTaxAmt = TotalTaxAmt - Frieght * -1
                Else
                    TotalTaxAmt = TotalTaxAmt + Frieght
                End If

                sb.Append("<LEDGERENTRIES.LIST>" & vbCrLf)
                sb.Append("<OLDAUDITENTRYIDS.LIST TYPE=" & Chr(34) & "Number" & Chr(34) & ">" & vbCrLf)
                sb.Append("<OLDAUDITENTRYIDS>-1</OLDAUDITENTRYIDS>" & vbCrLf)
                sb.Append("</OLDAUDITENTRYIDS.LIST>" & vbCrLf)
                sb.Append("<ROUNDTYPE>Normal Rounding</ROUNDTYPE>" & vbCrLf)
                sb.Append("<LEDGERNAME>FREIGHT A/C</LEDGERNAME>" & vbCrLf)
                sb.Append("<GSTCLASS />" & vbCrLf)
                sb.Append("<ISDEEMEDPOSITIVE>No</ISDEEMEDPOSITIVE>" & vbCrLf)
                sb.Append("<LEDGERFROMITEM>No</LEDGERFROMITEM>" & vbCrLf)
                sb.Append("<REMOVEZEROENTRIES>No</REMOVEZEROENTRIES>" & vbCrLf)
                sb.Append("<ISPARTYLEDGER>Yes</ISPARTYLEDGER>" & vbCrLf)
                sb.Append("<ISLASTDEEMEDPOSITIVE>Yes</ISLASTDEEMEDPOSITIVE>" & vbCrLf)
                sb.Append("<ISCAPVATTAXALTERED>No</ISCAPVATTAXALTERED>" & vbCrLf)
                sb.Append("<ISCAPVATNOTCLAIMED>No</ISCAPVATNOTCLAIMED>" & vbCrLf)
                sb.Append("<ROUNDLIMIT>1</ROUNDLIMIT>" & vbCrLf)
                sb.Append("<AMOUNT>" & Frieght & "</AMOUNT> " & vbCrLf)
                sb.Append("<VATEXPAMOUNT>" & Frieght & "</VATEXPAMOUNT>" & vbCrLf)

                sb.Append("<SERVICETAXDETAILS.LIST />" & vbCrLf)
                sb.Append("<BANKALLOCATIONS.LIST />" & vbCrLf)
                sb.Append("<BILLALLOCATIONS.LIST />" & vbCrLf)
                sb.Append("<INTERESTCOLLECTION.LIST />" & vbCrLf)
                sb.Append("<OLDAUDITENTRIES.LIST />" & vbCrLf)
                sb.Append("<ACCOUNTAUDITENTRIES.LIST />" & vbCrLf)
                sb.Append("<AUDITENTRIES.LIST />" & vbCrLf)
                sb.Append("<INPUTCRALLOCS.LIST />" & vbCrLf)
                sb.Append("<DUTYHEADDETAILS.LIST />" & vbCrLf)
                sb.Append("<EXCISEDUTYHEADDETAILS.LIST />" & vbCrLf)
                sb.Append("<RATEDETAILS.LIST />" & vbCrLf)
                sb.Append("<SUMMARYALLOCS.LIST />" & vbCrLf)
                sb.Append("<STPYMTDETAILS.LIST />" & vbCrLf)
                sb.Append("<EXCISEPAYMENTALLOCATIONS.LIST />" & vbCrLf)
                sb.Append("<TAXBILLALLOCATIONS.LIST />" & vbCrLf)
                sb.Append("<TAXOBJECTALLOCATIONS.LIST />" & vbCrLf)
                sb.Append("<TDSEXPENSEALLOCATIONS.LIST />" & vbCrLf)
                sb.Append("<VATSTATUTORYDETAILS.LIST />" & vbCrLf)
                sb.Append("<COSTTRACKALLOCATIONS.LIST />" & vbCrLf)
                sb.Append("<REFVOUCHERDETAILS.LIST />" & vbCrLf)
                sb.Append("<INVOICEWISEDETAILS.LIST />" & vbCrLf)
                sb.Append("<VATITCDETAILS.LIST />" & vbCrLf)
                sb.Append("<ADVANCETAXDETAILS.LIST />" & vbCrLf)
                sb.Append("</LEDGERENTRIES.LIST>" & vbCrLf)
            End If

            ' The round-off amount is the credit total minus the positive-entry total. For
            ' example, gross 1181 against a base of 1000 plus taxes of 90 and 90 gives 1181 - 1180
            ' = 1. The result goes through a string with at most nine decimals and back to Double,
            ' which turns tiny floating-point residues into exact zero.
            Dim maxrofdf As Double = TotalCreditAmount - TotalTaxAmt
            maxrofdf = Format(maxrofdf, "0.00#######")
            ' The stored roundedoff column only decides whether the entry appears; the amount
            ' written always comes from the computed difference. A non-zero stored value with a
            ' zero difference writes an entry of 0, and a non-zero difference writes an entry even
            ' when nothing is stored.
            If Val(dttbl.Rows(i).Item("roundedoff").ToString) <> 0 Or maxrofdf <> 0 Then

                sb.Append("<LEDGERENTRIES.LIST>" & vbCrLf)
                sb.Append("<OLDAUDITENTRYIDS.LIST TYPE=" & Chr(34) & "Number" & Chr(34) & ">" & vbCrLf)
                sb.Append("<OLDAUDITENTRYIDS>-1</OLDAUDITENTRYIDS>" & vbCrLf)
                sb.Append("</OLDAUDITENTRYIDS.LIST>" & vbCrLf)
                sb.Append("<ROUNDTYPE>Normal Rounding</ROUNDTYPE>" & vbCrLf)
                sb.Append("<LEDGERNAME>ROUNDED OFF</LEDGERNAME>" & vbCrLf)
                sb.Append("<GSTCLASS />" & vbCrLf)
                sb.Append("<ISDEEMEDPOSITIVE>No</ISDEEMEDPOSITIVE>" & vbCrLf)
                sb.Append("<LEDGERFROMITEM>No</LEDGERFROMITEM>" & vbCrLf)
                sb.Append("<REMOVEZEROENTRIES>No</REMOVEZEROENTRIES>" & vbCrLf)
                sb.Append("<ISPARTYLEDGER>Yes</ISPARTYLEDGER>" & vbCrLf)
                sb.Append("<ISLASTDEEMEDPOSITIVE>Yes</ISLASTDEEMEDPOSITIVE>" & vbCrLf)
                sb.Append("<ISCAPVATTAXALTERED>No</ISCAPVATTAXALTERED>" & vbCrLf)
                sb.Append("<ISCAPVATNOTCLAIMED>No</ISCAPVATNOTCLAIMED>" & vbCrLf)
                sb.Append("<ROUNDLIMIT>1</ROUNDLIMIT>" & vbCrLf)

                sb.Append("<AMOUNT>" & maxrofdf & "</AMOUNT> " & vbCrLf)
                sb.Append("<VATEXPAMOUNT>" & maxrofdf & "</VATEXPAMOUNT>" & vbCrLf)

                sb.Append("<SERVICETAXDETAILS.LIST />" & vbCrLf)
                sb.Append("<BANKALLOCATIONS.LIST />" & vbCrLf)
                sb.Append("<BILLALLOCATIONS.LIST />" & vbCrLf)
                sb.Append("<INTERESTCOLLECTION.LIST />" & vbCrLf)
                sb.Append("<OLDAUDITENTRIES.LIST />" & vbCrLf)
                sb.Append("<ACCOUNTAUDITENTRIES.LIST />" & vbCrLf)
                sb.Append("<AUDITENTRIES.LIST />" & vbCrLf)
                sb.Append("<INPUTCRALLOCS.LIST />" & vbCrLf)
                sb.Append("<DUTYHEADDETAILS.LIST />" & vbCrLf)
                sb.Append("<EXCISEDUTYHEADDETAILS.LIST />" & vbCrLf)
                sb.Append("<RATEDETAILS.LIST />" & vbCrLf)
                sb.Append("<SUMMARYALLOCS.LIST />" & vbCrLf)
                sb.Append("<STPYMTDETAILS.LIST />" & vbCrLf)
                sb.Append("<EXCISEPAYMENTALLOCATIONS.LIST />" & vbCrLf)
                sb.Append("<TAXBILLALLOCATIONS.LIST />" & vbCrLf)
                sb.Append("<TAXOBJECTALLOCATIONS.LIST />" & vbCrLf)
                sb.Append("<TDSEXPENSEALLOCATIONS.LIST />" & vbCrLf)
                sb.Append("<VATSTATUTORYDETAILS.LIST />" & vbCrLf)
                sb.Append("<COSTTRACKALLOCATIONS.LIST />" & vbCrLf)
                sb.Append("<REFVOUCHERDETAILS.LIST />" & vbCrLf)
                sb.Append("<INVOICEWISEDETAILS.LIST />" & vbCrLf)
                sb.Append("<VATITCDETAILS.LIST />" & vbCrLf)
                sb.Append("<ADVANCETAXDETAILS.LIST />" & vbCrLf)
                sb.Append("</LEDGERENTRIES.LIST>" & vbCrLf)
            End If

            ' The voucher ends with a fixed set of empty lists before VOUCHER and TALLYMESSAGE are
            ' closed.
            sb.Append("<GST.LIST></GST.LIST>" & vbCrLf)
            sb.Append("<PAYROLLMODEOFPAYMENT.LIST></PAYROLLMODEOFPAYMENT.LIST>" & vbCrLf)
            sb.Append("<ATTDRECORDS.LIST></ATTDRECORDS.LIST>" & vbCrLf)
            sb.Append("<GSTEWAYCONSIGNORADDRESS.LIST></GSTEWAYCONSIGNORADDRESS.LIST>" & vbCrLf)
            sb.Append("<GSTEWAYCONSIGNEEADDRESS.LIST></GSTEWAYCONSIGNEEADDRESS.LIST>" & vbCrLf)
            sb.Append("<TEMPGSTRATEDETAILS.LIST></TEMPGSTRATEDETAILS.LIST>" & vbCrLf)
            sb.Append("<TEMPGSTADVADJUSTED.LIST></TEMPGSTADVADJUSTED.LIST>" & vbCrLf)

            sb.Append("</VOUCHER>" & vbCrLf)
            sb.Append("</TALLYMESSAGE>" & vbCrLf) ' 1 TallyMessage End

            ' Each finished voucher is appended to the file, after which the builder is replaced,
            ' so only one voucher is held in memory at a time. Every single quote in the chunk
            ' becomes a double quote, including those in names and narration; for example, A'B is
            ' written as A"B.
            My.Computer.FileSystem.WriteAllText(Application.StartupPath & "\OPERATION\TALLYXML\" & mXmlFileName, sb.ToString.Replace("'", Chr(34)), True)
            sb = New Text.StringBuilder
            If Not ProgBar Is Nothing Then
                ' The bar shows the index of the last written row. It is reset to 0 at the end.
                ProgBar.Value = i
            End If
        Next


        ' The closing tags go out in one last append, with the same quote replacement as the
        ' voucher chunks.
        sb.Append("</REQUESTDATA>" & vbCrLf)
        sb.Append("</IMPORTDATA>" & vbCrLf)
        sb.Append("</BODY>" & vbCrLf)
        sb.Append("</ENVELOPE>" & vbCrLf) ' </ENVELOPE> End

        My.Computer.FileSystem.WriteAllText(Application.StartupPath & "\OPERATION\TALLYXML\" & mXmlFileName, sb.ToString.Replace("'", Chr(34)), True)
        If ShowSuccessAlert = True Then
            ' The second button is the default, so pressing Enter dismisses the dialog without
            ' opening the folder. Answering Yes hands the folder path to Process.Start.
            Dim Msgrlt As DialogResult = MessageBox.Show("XML Created Successfully at location" & vbCr & ":-" & Application.StartupPath & "\OPERATION\TALLYXML\" & mXmlFileName & vbCr & vbCr & "Do you want to open file location?", "", MessageBoxButtons.YesNo, MessageBoxIcon.Information, MessageBoxDefaultButton.Button2)

            If Msgrlt = Windows.Forms.DialogResult.Yes Then
                System.Diagnostics.Process.Start(Application.StartupPath & "\OPERATION\TALLYXML")
            End If
        End If
        ' The progress controls are cleared and hidden only when a bar was supplied. This relies
        ' on tssProPer being supplied along with it.
        If Not ProgBar Is Nothing Then
            tssProPer.Text = ""
            tssProPer.Visible = False
            ProgBar.Value = 0
            ProgBar.Visible = False
        End If
        ' The return value is the number of fetched rows, including zero-gross invoices that
        ' produced no voucher.
        dmCreateTallyXmlForSalesVoucher = dttbl.Rows.Count
        Exit Function
pmsError:
        ' The error is logged under the clsPmsToTallyExportErr tag. Resume Next then continues
        ' after the faulting statement, so the loop, file writes and returns that follow still
        ' run.
        objErrt.pmsRuntimeExceptionTracker(Err, "clsPmsToTallyExportErr", True)
        Resume Next
    End Function

    ''' <summary>
    ''' Turns a raw list into bare invoice numbers for parameter binding. For example, " 'A1', "B2"
    ''' , ,C3,'O''K' " yields A1, B2, C3 and O'K. A Nothing input gives an empty list. The string is
    ''' split on commas before any quotes are removed, so a quoted value containing a comma is cut
    ''' into pieces that keep their stray quotes.
    ''' </summary>
    Private Function SplitInvoiceList(ByVal invList As String) As List(Of String)
        Dim items As New List(Of String)
        If invList Is Nothing Then
            Return items
        End If
        For Each part As String In invList.Split(","c)
            Dim item As String = part.Trim()
            ' A value enclosed in single quotes loses them, and any doubled single quote inside
            ' collapses to one, which undoes SQL-literal style quoting. A lone quote character is
            ' shorter than 2 and is kept as it is.
            If item.Length >= 2 AndAlso item.StartsWith("'") AndAlso item.EndsWith("'") Then
                item = item.Substring(1, item.Length - 2).Replace("''", "'")
            ElseIf item.Length >= 2 AndAlso item.StartsWith(Chr(34)) AndAlso item.EndsWith(Chr(34)) Then
                ' Double quotes are only stripped; nothing inside them is unescaped.
                item = item.Substring(1, item.Length - 2)
            ElseIf item = "" Then
                ' Blank entries after trimming are dropped, so "A,,B" yields two items. A quoted
                ' empty value such as '' becomes an empty string and is still added.
                Continue For
            End If
            items.Add(item)
        Next
        Return items
    End Function


End Class
