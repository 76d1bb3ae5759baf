' Builds a Tally import envelope of Debit Note vouchers from the debit rows named in snoList,
' writes it under the application's OPERATION\TALLYXML folder, and returns how many rows were
' exported. For each note it calls PmsTaxGlobalMod to fill a one-row tax table, turns that row's
' column triples into tax ledger lines, then emits party, purchase return, tax and rounding ledger
' entries. Company name and financial-year bounds come from the shared pms object, and pms.cdt1
' and pms.cdt2 are overwritten. If any note yields no tax row, a message is shown and the function
' returns 0 without writing a file.
Imports System.Data.OleDb
Imports Newtonsoft.Json
Imports System.Text
Imports System.Xml
Imports System.IO
Partial Public Class clsPmsToTallyExport
#Region "15072021"
    ''' <summary>
    ''' snoList is pasted verbatim into the SQL IN clause, so the caller must pass a ready
    ''' comma-separated list of literals. When ProgBar is passed, tssProPer must be passed too,
    ''' because only ProgBar is checked before both are reset at the end.
    ''' </summary>
    Public Function pmsCreateXmlForDebitNote_15072021(ByVal snoList As String, Optional ByVal isInventory As Boolean = False, Optional ByVal ShowSuccessAlert As Boolean = True, Optional ByVal ProgBar As ToolStripProgressBar = Nothing, Optional ByVal tssProPer As ToolStripStatusLabel = Nothing) As Integer
        Dim dt As New DataTable
        Dim dt2 As New DataTable
        Dim dt4 As New DataTable
        Dim dt5 As New DataTable
        Dim da As New OleDbDataAdapter
        Dim sql As String = String.Empty
        Dim compname As String = String.Empty
        Dim sb As New StringBuilder
        ' The first company row supplies SVCURRENTCOMPANY; with no rows the element is written
        ' empty.
        da = New OleDbDataAdapter("select name from company ", pms.ADOStrcnn)
        da.Fill(dt4)
        If dt4.Rows.Count > 0 Then
            compname = dt4.Rows(0).Item("name").ToString
        End If
        Dim FileName As String = String.Empty
        Dim connn As New OleDbConnection
        connn.ConnectionString = pms.ADOStrcnn
        Dim dtTax1, dtTax11 As DataTable
        Dim rTaxRow As DataRow
        ' Each bound is moved one day outward and then clamped back, so the net result is cdt1
        ' equal to yearfrom and cdt2 equal to yearto.
        pms.cdt1 = CDate(pms.Mytable1000.Fields("yearfrom").Value).AddDays(-1)
        pms.cdt2 = CDate(pms.Mytable1000.Fields("yearto").Value).AddDays(1)
        If pms.cdt1 < pms.Mytable1000.Fields("yearfrom").Value Then
            pms.cdt1 = pms.Mytable1000.Fields("yearfrom").Value
        End If
        If pms.cdt2 > pms.Mytable1000.Fields("yearto").Value Then
            pms.cdt2 = pms.Mytable1000.Fields("yearto").Value
        End If
        ' Left joins keep a debit row even when its party or state is missing, leaving pname and
        ' STATENAME empty in that case.
        sql = "select S.creditno,S.creditdate,S.gross,S.pcode,S.lessdiscount,S.remarks,S.roundedoff,P.pname,S.Amount,SM.STATENAME from ((debit as S left join Party as P On S.pcode = P.pcode) LEFT JOIN STATEMASTER SM ON  P.STATECODE = SM.STATECODE) where S.creditno In (" & snoList & ")"
        da = New OleDbDataAdapter(sql, pms.ADOStrcnn)
        da.Fill(dt)
        dtTax1 = New DataTable
        dtTax11 = New DataTable
        dtTax11.Columns.Add("TaxName")
        dtTax11.Columns.Add("TaxAmt")
        dtTax11.Columns.Add("TaxPer")
        ' The file name uses the first and last creditno in the order the query returns them,
        ' since there is no ORDER BY; an empty result throws here before any XML is built.
        FileName = "DEBIT_NOTE_" & dt.Rows(0).Item("CREDITNO").ToString() & "_" & dt.Rows(dt.Rows.Count - 1).Item("CREDITNO").ToString() & ".xml"
        sb.Append("<ENVELOPE> " & vbCrLf)
        sb.Append("<HEADER> " & vbCrLf)
        sb.Append("<TALLYREQUEST>Import Data</TALLYREQUEST> " & vbCrLf)
        sb.Append("</HEADER> " & vbCrLf)
        sb.Append("<BODY> " & vbCrLf)
        sb.Append("<IMPORTDATA> " & vbCrLf)
        sb.Append("<REQUESTDESC> " & vbCrLf)
        sb.Append("<REPORTNAME>Vouchers</REPORTNAME> " & vbCrLf)
        sb.Append("<STATICVARIABLES> " & vbCrLf)
        sb.Append("<SVCURRENTCOMPANY>" & compname & "</SVCURRENTCOMPANY> " & vbCrLf)
        sb.Append("</STATICVARIABLES> " & vbCrLf)
        sb.Append("</REQUESTDESC> " & vbCrLf)
        sb.Append("<REQUESTDATA> " & vbCrLf)
        ' Each debit row becomes one TALLYMESSAGE holding a single voucher.
        For i As Integer = 0 To dt.Rows.Count - 1
            ' Tax tables are recreated for every note so tax lines from the previous note do not
            ' carry over.
            dtTax1 = New DataTable
            dtTax11 = New DataTable
            dtTax11.Columns.Add("TaxName")
            dtTax11.Columns.Add("TaxAmt")
            dtTax11.Columns.Add("TaxPer")
            ' The single creditno is wrapped in quotes and passed alone, so dtTax1 holds the tax
            ' figures of this note only.
            PmsTaxGlobalMod("DEBIT", connn, "'" & dt.Rows(i).Item("creditno").ToString & "'", "", -1, 1, 1, 1, 1, 1, 1, Nothing, Nothing, Nothing, Nothing, Nothing, dtTax1)
            If dtTax1.Rows.Count > 0 Then
                ' Columns are read in triples (s, s+1, s+2): the manual s = s + 2 plus the loop's
                ' own step gives a stride of three, so the column count must be a multiple of
                ' three. A triple is kept only if all three values are nonzero by Val; for example
                ' values 100, 9, 9 under columns X, CGST, Y give TaxName CGST, TaxAmt 9, TaxPer 9.
                For s As Integer = 0 To dtTax1.Columns.Count - 1
                    If Val(dtTax1.Rows(0).Item(s).ToString) = 0 Or Val(dtTax1.Rows(0).Item(s + 1).ToString) = 0 Or Val(dtTax1.Rows(0).Item(s + 2).ToString) = 0 Then
                        s = s + 2
                        Continue For
                    Else
                        rTaxRow = dtTax11.NewRow
                        rTaxRow("TaxName") = dtTax1.Columns(s + 1).ColumnName
                        rTaxRow("TaxAmt") = dtTax1.Rows(0).Item(s + 1)
                        rTaxRow("TaxPer") = dtTax1.Rows(0).Item(s + 2)
                        dtTax11.Rows.Add(rTaxRow)
                        s = s + 2
                    End If
                Next
            Else
                ' Exit Function here returns 0 because the result was never assigned, and the
                ' partial XML is discarded.
                MessageBox.Show("Unable To Create Tally XML..." & vbCrLf & "Please Refresh Your Database..." & vbCrLf & "GO TO 'F6-> RefreshTaxAccountDatabase.'" & vbCrLf & " And Try Again!")
                Exit Function
            End If
            sb.Append("<TALLYMESSAGE xmlns:UDF=""TallyUDF"">" & vbCrLf)
            ' REMOTEID and VOUCHERNUMBER both carry creditno, while the GUID and ALTERID lines
            ' below are fixed text written identically for every voucher.
            sb.Append("<VOUCHER REMOTEID=""" & dt.Rows(i).Item("creditno") & """ VCHTYPE=""" & "Debit Note" & """ ACTION=""" & "Create" & """>" & vbCrLf)
            ' Format$ with yyyyMMdd yields the eight-digit date form used in both DATE and
            ' EFFECTIVEDATE.
            sb.Append("<DATE>" & Format$((dt.Rows(i).Item("creditdate")), "yyyyMMdd") & "</DATE> " & vbCrLf)
            sb.Append("<GUID>11d181c8-0b00-400f-a6b8-e9fae87323e1-0000000d</GUID> " & vbCrLf)
            sb.Append("<VOUCHERTYPENAME>Credit Note</VOUCHERTYPENAME> " & vbCrLf)
            sb.Append("<VOUCHERNUMBER>" & dt.Rows(i).Item("creditno").ToString & "</VOUCHERNUMBER> " & vbCrLf)
            sb.Append("<PARTYLEDGERNAME>" & dt.Rows(i).Item("pname").ToString & "</PARTYLEDGERNAME> " & vbCrLf)
            sb.Append("<STATADJUSTMENTTYPE>Others</STATADJUSTMENTTYPE> " & vbCrLf)
            sb.Append("<CSTFORMISSUETYPE/> " & vbCrLf)
            sb.Append("<CSTFORMRECVTYPE/> " & vbCrLf)
            sb.Append("<FBTPAYMENTTYPE>Default</FBTPAYMENTTYPE> " & vbCrLf)
            sb.Append("<VCHGSTCLASS/> " & vbCrLf)
            sb.Append("<DIFFACTUALQTY>No</DIFFACTUALQTY> " & vbCrLf)
            sb.Append("<AUDITED>No</AUDITED> " & vbCrLf)
            sb.Append("<FORJOBCOSTING>No</FORJOBCOSTING> " & vbCrLf)
            sb.Append("<ISOPTIONAL>No</ISOPTIONAL> " & vbCrLf)
            sb.Append("<EFFECTIVEDATE>" & Format$((dt.Rows(i).Item("creditdate")), "yyyyMMdd") & "</EFFECTIVEDATE> " & vbCrLf)
            sb.Append("<USEFORINTEREST>No</USEFORINTEREST> " & vbCrLf)
            sb.Append("<USEFORGAINLOSS>No</USEFORGAINLOSS> " & vbCrLf)
            sb.Append("<USEFORGODOWNTRANSFER>No</USEFORGODOWNTRANSFER> " & vbCrLf)
            sb.Append("<USEFORCOMPOUND>No</USEFORCOMPOUND> " & vbCrLf)
            sb.Append("<ALTERID>21</ALTERID> " & vbCrLf)
            sb.Append("<EXCISEOPENING>No</EXCISEOPENING> " & vbCrLf)
            sb.Append("<USEFORFINALPRODUCTION>No</USEFORFINALPRODUCTION> " & vbCrLf)
            sb.Append("<ISCANCELLED>No</ISCANCELLED> " & vbCrLf)
            sb.Append("<HASCASHFLOW>No</HASCASHFLOW> " & vbCrLf)
            sb.Append("<ISPOSTDATED>No</ISPOSTDATED> " & vbCrLf)
            sb.Append("<USETRACKINGNUMBER>No</USETRACKINGNUMBER> " & vbCrLf)
            sb.Append("<ISINVOICE>No</ISINVOICE> " & vbCrLf)
            sb.Append("<MFGJOURNAL>No</MFGJOURNAL> " & vbCrLf)
            sb.Append("<HASDISCOUNTS>No</HASDISCOUNTS> " & vbCrLf)
            sb.Append("<ASPAYSLIP>No</ASPAYSLIP> " & vbCrLf)
            sb.Append("<ISCOSTCENTRE>No</ISCOSTCENTRE> " & vbCrLf)
            sb.Append("<ISDELETED>No</ISDELETED> " & vbCrLf)
            sb.Append("<ASORIGINAL>No</ASORIGINAL> " & vbCrLf)
            ' Party ledger entry, marked as the party ledger and not deemed positive.
            sb.Append("<ALLLEDGERENTRIES.LIST> " & vbCrLf)
            sb.Append("<LEDGERNAME>" & dt.Rows(i).Item("pname").ToString & "</LEDGERNAME> " & vbCrLf)
            sb.Append("<GSTCLASS/> " & vbCrLf)
            sb.Append("<ISDEEMEDPOSITIVE>No</ISDEEMEDPOSITIVE> " & vbCrLf)
            sb.Append("<LEDGERFROMITEM>No</LEDGERFROMITEM> " & vbCrLf)
            sb.Append("<REMOVEZEROENTRIES>No</REMOVEZEROENTRIES> " & vbCrLf)
            sb.Append("<ISPARTYLEDGER>Yes</ISPARTYLEDGER> " & vbCrLf)
            Dim amt As Double = 0
            ' Party amount is gross minus discount, written with a literal minus prefix; gross
            ' 1000 and lessdiscount 50 give AMOUNT -950.
            amt = Val(dt.Rows(i).Item("gross").ToString) - Val(dt.Rows(i).Item("lessdiscount").ToString)
            sb.Append("<AMOUNT>-" & amt & "</AMOUNT> " & vbCrLf)
            sb.Append("</ALLLEDGERENTRIES.LIST> " & vbCrLf)
            sb.Append("<ALLLEDGERENTRIES.LIST> " & vbCrLf)
            sb.Append("<LEDGERNAME>PURCHASE RETURN</LEDGERNAME> " & vbCrLf)
            sb.Append("<GSTCLASS/> " & vbCrLf)
            sb.Append("<ISDEEMEDPOSITIVE>Yes</ISDEEMEDPOSITIVE> " & vbCrLf)
            sb.Append("<LEDGERFROMITEM>No</LEDGERFROMITEM> " & vbCrLf)
            sb.Append("<REMOVEZEROENTRIES>No</REMOVEZEROENTRIES> " & vbCrLf)
            sb.Append("<ISPARTYLEDGER>No</ISPARTYLEDGER> " & vbCrLf)
            ' The purchase return line takes the stored amount column as is, not the
            ' gross-minus-discount figure.
            sb.Append("<AMOUNT>" & dt.Rows(i).Item("amount").ToString & "</AMOUNT> " & vbCrLf)
            sb.Append("</ALLLEDGERENTRIES.LIST> " & vbCrLf)
            ' One ledger entry per kept tax triple, named after the tax column and carrying its
            ' amount; the percentage is collected but not written.
            If dtTax11.Rows.Count > 0 Then
                For j As Integer = 0 To dtTax11.Rows.Count - 1
                    sb.Append("<ALLLEDGERENTRIES.LIST> " & vbCrLf)
                    sb.Append("<LEDGERNAME>" & dtTax11.Rows(j).Item("TaxName").ToString & "</LEDGERNAME> " & vbCrLf)
                    sb.Append("<GSTCLASS/> " & vbCrLf)
                    sb.Append("<ISDEEMEDPOSITIVE>Yes</ISDEEMEDPOSITIVE> " & vbCrLf)
                    sb.Append("<LEDGERFROMITEM>No</LEDGERFROMITEM> " & vbCrLf)
                    sb.Append("<REMOVEZEROENTRIES>No</REMOVEZEROENTRIES> " & vbCrLf)
                    sb.Append("<ISPARTYLEDGER>No</ISPARTYLEDGER> " & vbCrLf)
                    sb.Append("<AMOUNT>" & dtTax11.Rows(j).Item("TaxAmt").ToString & "</AMOUNT> " & vbCrLf)
                    sb.Append("</ALLLEDGERENTRIES.LIST> " & vbCrLf)
                Next
            End If
            ' Rounding is written only when nonzero, with its sign flipped: roundedoff 0.4 becomes
            ' AMOUNT -0.4.
            If Val(dt.Rows(i).Item("roundedoff").ToString) <> 0 Then
                sb.Append("<ALLLEDGERENTRIES.LIST> " & vbCrLf)
                sb.Append("<LEDGERNAME>ROUNDED OFF</LEDGERNAME> " & vbCrLf)
                sb.Append("<GSTCLASS/> " & vbCrLf)
                sb.Append("<ISDEEMEDPOSITIVE>Yes</ISDEEMEDPOSITIVE> " & vbCrLf)
                sb.Append("<LEDGERFROMITEM>No</LEDGERFROMITEM> " & vbCrLf)
                sb.Append("<REMOVEZEROENTRIES>No</REMOVEZEROENTRIES> " & vbCrLf)
                sb.Append("<ISPARTYLEDGER>No</ISPARTYLEDGER> " & vbCrLf)
                sb.Append("<AMOUNT>" & Val(dt.Rows(i).Item("roundedoff").ToString) * -1 & "</AMOUNT> " & vbCrLf)
                sb.Append("</ALLLEDGERENTRIES.LIST> " & vbCrLf)
            End If
            sb.Append("</VOUCHER> " & vbCrLf)
            sb.Append("</TALLYMESSAGE> " & vbCrLf)
        Next
        sb.Append("</REQUESTDATA> " & vbCrLf)
        sb.Append("</IMPORTDATA> " & vbCrLf)
        sb.Append("</BODY> " & vbCrLf)
        sb.Append("</ENVELOPE> " & vbCrLf)

        ' The output folder is created on first use so WriteAllText does not fail on a missing
        ' directory.
        If Not System.IO.Directory.Exists(Application.StartupPath & "\OPERATION\TALLYXML") Then
            System.IO.Directory.CreateDirectory(Application.StartupPath & "\OPERATION\TALLYXML")
        End If

        ' Every single quote in the built text, including any inside party or company names, is
        ' turned into a double quote before writing; append is False, so an existing file with the
        ' same name is overwritten.
        My.Computer.FileSystem.WriteAllText(Application.StartupPath & "\OPERATION\TALLYXML\" & FileName, sb.ToString.Replace("'", "" & Chr(34) & ""), False)
        If ShowSuccessAlert Then
            Dim dr As System.Windows.Forms.DialogResult
            ' The default button is No, so pressing Enter leaves the folder closed.
            dr = MessageBox.Show("XML Created Successfully at location" & vbCr & ":-" & Application.StartupPath & "\OPERATION\TALLYXML\" & FileName & vbCr & vbCr & "Do you want to open file location?", "", MessageBoxButtons.YesNo, MessageBoxIcon.Information, MessageBoxDefaultButton.Button2)
            If dr = System.Windows.Forms.DialogResult.Yes Then
                Process.Start(Application.StartupPath & "\OPERATION\TALLYXML")
            End If
        End If
        ' Progress controls are only hidden and reset here; nothing in this function advances
        ' them.
        If Not ProgBar Is Nothing Then
            tssProPer.Text = ""
            tssProPer.Visible = False
            ProgBar.Value = 0
            ProgBar.Visible = False
        End If
        ' The return value counts debit rows fetched, which equals vouchers written once the loop
        ' completes.
        pmsCreateXmlForDebitNote_15072021 = dt.Rows.Count
    End Function
#End Region
End Class
