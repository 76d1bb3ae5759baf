' Builds a Tally import XML file for a batch of credit notes and saves it in the
' OPERATION\TALLYXML folder under the application's startup path. The caller passes a list of
' credit numbers that is pasted straight into the SQL IN clause. Each matching credit row becomes
' one Credit Note voucher. Its tax lines come from PmsTaxGlobalMod and are reshaped into name,
' amount and percentage rows, with dmGetTaxName turning tax codes into ledger names. All vouchers
' go into one StringBuilder that is written only at the end, so any early exit leaves no file
' behind.
Option Strict Off
Option Explicit On

Imports System.Data.OleDb
Imports System.Text
Imports System.Xml
Imports System.IO

Partial Public Class clsPmsToTallyExport

    ''' <summary>
    ''' Returns the number of credit rows fetched, or 0 when it exits early. Those early exits are:
    ''' no rows, more than 3000 rows, or missing tax data. The isInventory argument is not read
    ''' anywhere in this method.
    ''' </summary>
    Public Function pmsCreateXmlForCreditNote(ByVal snoList As String, Optional ByVal isInventory As Boolean = False, Optional ByVal ShowSuccessAlert As Boolean = True, Optional ByVal ProgBar As ToolStripProgressBar = Nothing, Optional ByVal tssProPer As ToolStripStatusLabel = Nothing) As Integer
        Dim groll As Object

        Dim Mydt As DataTable = New DataTable
        Dim DtTaxInfo As DataTable = New DataTable
        Dim Mydt1 As DataTable = New DataTable
        Dim dtComs As DataTable = New DataTable

        Dim Adp As OleDbDataAdapter = New OleDbDataAdapter
        Dim strQuery As String = String.Empty
        Dim CompName As String = String.Empty
        Dim stbfile As New StringBuilder

        ' Only the first company row is used. Its name goes into SVCURRENTCOMPANY so the import
        ' targets that company; with no rows the element stays empty.
        Adp = New OleDbDataAdapter("select name from company ", ADOStrcnn)
        Adp.Fill(dtComs)
        If dtComs.Rows.Count > 0 Then
            CompName = dtComs.Rows(0).Item("name").ToString
        End If
        Dim amt1 As Double, amt2 As Double
        Dim XMLFilename As String = String.Empty

        Dim dtTaxGlob1 As DataTable, dtTaxGlob2 As DataTable
        Dim dr As DataRow
        Dim AdoCon As New OleDbConnection
        Dim lblTaxName As String = String.Empty
        AdoCon.ConnectionString = ADOStrcnn
        ' Each date is first moved one day outside the financial year and then clamped back by the
        ' If that follows. The net result is cdt1 = yearfrom and cdt2 = yearto. These shared
        ' fields are set here but not read again in this method.
        cdt1 = CDate(Mytable1000.Fields("yearfrom").Value).AddDays(-1)
        cdt2 = CDate(Mytable1000.Fields("yearto").Value).AddDays(1)
        If cdt1 < Mytable1000.Fields("yearfrom").Value Then
            cdt1 = Mytable1000.Fields("yearfrom").Value
        End If
        If cdt2 > Mytable1000.Fields("yearto").Value Then
            cdt2 = Mytable1000.Fields("yearto").Value
        End If
        Dim freight As Double = 0
        ''Kuchbhi address nahi liye hain
        strQuery = "select S.creditno,S.creditdate,S.gross,S.pcode,S.lessdiscount,S.freight,S.remarks,S.roundedoff,P.pname,S.Amount,SM.STATENAME,S.freight,S.cashdiscountamt " &
                            "from ((credit as S left join Party as P On S.pcode = P.pcode) LEFT JOIN STATEMASTER SM ON  P.STATECODE = SM.STATECODE) where S.creditno In (" & snoList & ")"
        ' snoList must already be a valid SQL list, e.g. '12','13', because it is concatenated as
        ' is. Party and state come through left joins, so a credit with no party still appears,
        ' with an empty pname.
        Adp = New OleDbDataAdapter(strQuery, ADOStrcnn)
        Adp.Fill(Mydt)
        If Mydt.Rows.Count = 0 Then Exit Function

        ' The limit check runs after the query, so the whole selection is loaded before the user
        ' is told to pick fewer.
        If Mydt.Rows.Count > 3000 Then
            ShowCustomeMsgBoxJK("Credit Note Selection Limit is 3000." & vbCr & "Please Select Less Than 3000 Credit Note.", " &OK", "Limit Reached.", "", "1", enmMsgBoxStyle.MsgInfo, 0, Nothing, Nothing, "", False, 3)
            Exit Function
        End If
        dtTaxGlob1 = New DataTable
        dtTaxGlob2 = New DataTable
        '------ADD COLUMN TAX
        dtTaxGlob2.Columns.Add("TaxName")
        dtTaxGlob2.Columns.Add("TaxAmt")
        dtTaxGlob2.Columns.Add("TaxPer")

        ' The file name uses the first and last credit numbers in the order the query returns
        ' them. For example, rows 101..140 give CREDIT_NOTE_101_140.xml, and a later run with the
        ' same range overwrites it.
        XMLFilename = "CREDIT_NOTE_" & Mydt.Rows(0)("CREDITNO").ToString & "_" & Mydt.Rows(Mydt.Rows.Count - 1)("CREDITNO").ToString & ".xml"

        stbfile.Append("<ENVELOPE> " & vbCrLf)
        stbfile.Append("<HEADER> " & vbCrLf)
        stbfile.Append("<TALLYREQUEST>Import Data</TALLYREQUEST> " & vbCrLf)
        stbfile.Append("</HEADER> " & vbCrLf)
        stbfile.Append("<BODY> " & vbCrLf)
        stbfile.Append("<IMPORTDATA> " & vbCrLf)
        stbfile.Append("<REQUESTDESC> " & vbCrLf)
        stbfile.Append("<REPORTNAME>Vouchers</REPORTNAME> " & vbCrLf)
        stbfile.Append("<STATICVARIABLES> " & vbCrLf)
        stbfile.Append("<SVCURRENTCOMPANY>" & CompName & "</SVCURRENTCOMPANY> " & vbCrLf)
        stbfile.Append("</STATICVARIABLES> " & vbCrLf)
        stbfile.Append("</REQUESTDESC> " & vbCrLf)
        stbfile.Append("<REQUESTDATA> " & vbCrLf)

        'for creditnote
        For N As Integer = 0 To Mydt.Rows.Count - 1
            ' Comparing Val with Nothing tests against 0, so credit notes with zero or non-numeric
            ' gross are silently skipped. They are still counted in the return value.
            If Val(Mydt.Rows(N)("gross").ToString) = Nothing Then Continue For
            amt1 = 0
            amt2 = 0
            ' The tax tables are rebuilt for every credit note, so tax lines from one voucher
            ' never carry over into the next.
            dtTaxGlob1 = New DataTable
            dtTaxGlob2 = New DataTable
            dtTaxGlob2.Columns.Add("TaxName")
            dtTaxGlob2.Columns.Add("TaxAmt")
            dtTaxGlob2.Columns.Add("TaxPer")

            ' The credit number is passed quoted, and the result is read from the first row of
            ' dtTaxGlob1. An empty result aborts the whole export; vouchers already built are
            ' discarded.
            PmsTaxGlobalMod("CREDIT", AdoCon, "'" & Mydt.Rows(N)("creditno").ToString & "'", "", -1, 1, 1, 1, 1, 1, 1, Nothing, Nothing, Nothing, Nothing, Nothing, dtTaxGlob1)
            If dtTaxGlob1.Rows.Count > 0 Then
                ' Columns are read in groups of three: a tax code column, its amount, then its
                ' percentage. Adding 2 to i, plus the loop's own step of 1, moves to the next
                ' group. With six columns the groups start at 0 and 3. A group is dropped if any
                ' of its three values is zero.
                For i As Integer = 0 To dtTaxGlob1.Columns.Count - 1
                    If Val(dtTaxGlob1.Rows(0)(i).ToString) = 0 Or Val(dtTaxGlob1.Rows(0)(i + 1).ToString) = 0 Or Val(dtTaxGlob1.Rows(0)(i + 2).ToString) = 0 Then
                        i = i + 2
                        Continue For
                    End If
                    lblTaxName = ""
                    dr = dtTaxGlob2.NewRow
                    ' The tax code is the part of the column name before the first underscore,
                    ' e.g. 7 from a column named 7_x. If no name is found for it, the amount
                    ' column's own name becomes the ledger name.
                    lblTaxName = (dmGetTaxName(CLng(Split(dtTaxGlob1.Columns(i).ColumnName, "_").GetValue(0))))

                    If lblTaxName <> "" Then
                        dr("TaxName") = lblTaxName
                    Else
                        dr("TaxName") = dtTaxGlob1.Columns(i + 1).ColumnName
                    End If
                    dr("TaxAmt") = dtTaxGlob1.Rows(0)(i + 1)
                    dr("TaxPer") = dtTaxGlob1.Rows(0)(i + 2)
                    dtTaxGlob2.Rows.Add(dr)
                    i = i + 2
                Next
            Else
                MessageBox.Show("Unable To Create Tally XML..." & vbCrLf & "Please Refresh Your Database..." & vbCrLf & "GO TO 'F6-> RefreshTaxAccountDatabase.'" & vbCrLf & " And Try Again!")
                Exit Function
            End If
            ' This freight value is kept for reference only. The freight ledger entry further down
            ' reads the column again itself.
            freight = Val(Mydt.Rows(N)("freight").ToString)
            stbfile.Append("<TALLYMESSAGE xmlns:UDF=""TallyUDF"">" & vbCrLf)
            ' REMOTEID and GUID are both built from the credit number. Together with
            ' ACTION="Edit", re-importing the same credit note should update the voucher in Tally
            ' instead of adding a duplicate.
            stbfile.Append("<VOUCHER REMOTEID=""CreditNote-" & Mydt.Rows(N)("creditno").ToString & """ VCHTYPE=""Credit Note"" ACTION=""Edit"">" & vbCrLf)
            stbfile.Append("<DATE>" & Format(Mydt.Rows(N)("creditdate"), "yyyyMMdd") & "</DATE> " & vbCrLf)
            stbfile.Append("<GUID>CreditNote-" & Mydt.Rows(N)("creditno").ToString & "</GUID> " & vbCrLf)
            stbfile.Append("<VOUCHERTYPENAME>Credit Note</VOUCHERTYPENAME> " & vbCrLf)
            stbfile.Append("<VOUCHERNUMBER>" & Mydt.Rows(N)("creditno").ToString & "</VOUCHERNUMBER> " & vbCrLf)
            ' Ampersands are escaped, while angle brackets are removed rather than escaped, so
            ' names and remarks keep the XML well formed.
            stbfile.Append("<PARTYLEDGERNAME>" & Replace(Replace(Replace(Mydt.Rows(N)("pname").ToString, "&", "&amp;"), "<", ""), ">", "") & "</PARTYLEDGERNAME> " & vbCrLf)
            stbfile.Append("<NARRATION>" & Replace(Replace(Replace(Mydt.Rows(N)("remarks").ToString, "&", "&amp;"), "<", ""), ">", "") & "</NARRATION>" & vbCrLf)
            stbfile.Append("<STATADJUSTMENTTYPE>Others</STATADJUSTMENTTYPE> " & vbCrLf)
            stbfile.Append("<CSTFORMISSUETYPE/> " & vbCrLf)
            stbfile.Append("<CSTFORMRECVTYPE/> " & vbCrLf)
            stbfile.Append("<FBTPAYMENTTYPE>Default</FBTPAYMENTTYPE> " & vbCrLf)
            stbfile.Append("<VCHGSTCLASS/> " & vbCrLf)
            stbfile.Append("<DIFFACTUALQTY>No</DIFFACTUALQTY> " & vbCrLf)
            stbfile.Append("<AUDITED>No</AUDITED> " & vbCrLf)
            stbfile.Append("<REFERENCE>""" & Mydt.Rows(N)("creditno") & "</REFERENCE> " & vbCrLf)
            stbfile.Append("<FORJOBCOSTING>No</FORJOBCOSTING> " & vbCrLf)
            stbfile.Append("<ISOPTIONAL>No</ISOPTIONAL> " & vbCrLf)
            stbfile.Append("<EFFECTIVEDATE>" & Format(Mydt.Rows(N)("creditdate"), "yyyyMMdd") & "</EFFECTIVEDATE> " & vbCrLf)
            stbfile.Append("<USEFORINTEREST>No</USEFORINTEREST> " & vbCrLf)
            stbfile.Append("<USEFORGAINLOSS>No</USEFORGAINLOSS> " & vbCrLf)
            stbfile.Append("<USEFORGODOWNTRANSFER>No</USEFORGODOWNTRANSFER> " & vbCrLf)
            stbfile.Append("<USEFORCOMPOUND>No</USEFORCOMPOUND> " & vbCrLf)
            stbfile.Append("<ALTERID>21</ALTERID> " & vbCrLf)
            stbfile.Append("<EXCISEOPENING>No</EXCISEOPENING> " & vbCrLf)
            stbfile.Append("<USEFORFINALPRODUCTION>No</USEFORFINALPRODUCTION> " & vbCrLf)
            stbfile.Append("<ISCANCELLED>No</ISCANCELLED> " & vbCrLf)
            stbfile.Append("<HASCASHFLOW>No</HASCASHFLOW> " & vbCrLf)
            stbfile.Append("<ISPOSTDATED>No</ISPOSTDATED> " & vbCrLf)
            stbfile.Append("<USETRACKINGNUMBER>No</USETRACKINGNUMBER> " & vbCrLf)
            stbfile.Append("<ISINVOICE>No</ISINVOICE> " & vbCrLf)
            stbfile.Append("<MFGJOURNAL>No</MFGJOURNAL> " & vbCrLf)
            stbfile.Append("<HASDISCOUNTS>No</HASDISCOUNTS> " & vbCrLf)
            stbfile.Append("<ASPAYSLIP>No</ASPAYSLIP> " & vbCrLf)
            stbfile.Append("<ISCOSTCENTRE>No</ISCOSTCENTRE> " & vbCrLf)
            stbfile.Append("<ISDELETED>No</ISDELETED> " & vbCrLf)
            stbfile.Append("<ASORIGINAL>No</ASORIGINAL> " & vbCrLf)
            stbfile.Append("<ALLLEDGERENTRIES.LIST> " & vbCrLf)
            stbfile.Append("<LEDGERNAME>" & Replace(Replace(Replace(Mydt.Rows(N)("pname").ToString, "&", "&amp;"), "<", ""), ">", "") & "</LEDGERNAME> " & vbCrLf)
            stbfile.Append("<GSTCLASS/> " & vbCrLf)
            stbfile.Append("<ISDEEMEDPOSITIVE>No</ISDEEMEDPOSITIVE> " & vbCrLf)
            stbfile.Append("<LEDGERFROMITEM>No</LEDGERFROMITEM> " & vbCrLf)
            stbfile.Append("<REMOVEZEROENTRIES>No</REMOVEZEROENTRIES> " & vbCrLf)
            stbfile.Append("<ISPARTYLEDGER>Yes</ISPARTYLEDGER> " & vbCrLf)
            ' amt1 collects the party side of the voucher: gross, plus cash discount further down.
            ' It is compared with amt2 at the end to work out rounding.
            amt1 = Val(Mydt.Rows(N)("gross"))
            ' The party ledger is written as minus gross, using the raw column text. Every other
            ' entry is written as a positive amount, except the discount entry, which is negated.
            stbfile.Append("<AMOUNT>-" & Mydt.Rows(N)("gross").ToString & "</AMOUNT> " & vbCrLf)
            stbfile.Append("</ALLLEDGERENTRIES.LIST> " & vbCrLf)

            stbfile.Append("<ALLLEDGERENTRIES.LIST> " & vbCrLf)
            stbfile.Append("<LEDGERNAME>SALES RETURN</LEDGERNAME> " & vbCrLf)
            stbfile.Append("<GSTCLASS/> " & vbCrLf)
            stbfile.Append("<ISDEEMEDPOSITIVE>Yes</ISDEEMEDPOSITIVE> " & vbCrLf)
            stbfile.Append("<LEDGERFROMITEM>No</LEDGERFROMITEM> " & vbCrLf)
            stbfile.Append("<REMOVEZEROENTRIES>No</REMOVEZEROENTRIES> " & vbCrLf)
            stbfile.Append("<ISPARTYLEDGER>No</ISPARTYLEDGER> " & vbCrLf)
            Dim Purccharges As Double = 0
            ' Sales return is the line amount less the trade discount. This value starts amt2, the
            ' side to which tax and freight are added next.
            Purccharges = Val(Mydt.Rows(N)("amount").ToString) - Val(Mydt.Rows(N)("lessdiscount").ToString)
            amt2 = Purccharges
            stbfile.Append("<AMOUNT>" & Purccharges & "</AMOUNT> " & vbCrLf)
            stbfile.Append("</ALLLEDGERENTRIES.LIST> " & vbCrLf)

            If dtTaxGlob2.Rows.Count > 0 Then
                For i As Integer = 0 To dtTaxGlob2.Rows.Count - 1
                    stbfile.Append("<ALLLEDGERENTRIES.LIST> " & vbCrLf)
                    stbfile.Append("<LEDGERNAME>" & dtTaxGlob2.Rows(i)("TaxName").ToString & "</LEDGERNAME> " & vbCrLf)
                    stbfile.Append("<GSTCLASS/> " & vbCrLf)
                    stbfile.Append("<ISDEEMEDPOSITIVE>Yes</ISDEEMEDPOSITIVE> " & vbCrLf)
                    stbfile.Append("<LEDGERFROMITEM>No</LEDGERFROMITEM> " & vbCrLf)

                    stbfile.Append("<REMOVEZEROENTRIES>No</REMOVEZEROENTRIES> " & vbCrLf)
                    stbfile.Append("<ISPARTYLEDGER>No</ISPARTYLEDGER> " & vbCrLf)
                    stbfile.Append("<AMOUNT>" & dtTaxGlob2.Rows(i)("TaxAmt").ToString & "</AMOUNT> " & vbCrLf)
                    ' Tax amounts are written to the XML as text, but also added to amt2 through
                    ' Val, so rounding sees the same figures.
                    amt2 = amt2 + Val(dtTaxGlob2.Rows(i)("TaxAmt").ToString)
                    stbfile.Append("</ALLLEDGERENTRIES.LIST> " & vbCrLf)
                Next
            End If

            ' Only a non-zero cash discount produces a ledger entry. It is added to amt1 as a
            ' positive value, but written as a negative amount.
            If Val(Mydt.Rows(N)("cashdiscountamt").ToString) <> Nothing Then
                Dim invamt As Decimal = Val(Mydt.Rows(N)("cashdiscountamt").ToString)
                amt1 = amt1 + invamt
                invamt = invamt * -1
                stbfile.Append("<ALLLEDGERENTRIES.LIST> " & vbCrLf)
                stbfile.Append("<LEDGERNAME>DISCOUNT A/C</LEDGERNAME> " & vbCrLf)
                stbfile.Append("<GSTCLASS/> " & vbCrLf)
                stbfile.Append("<ISDEEMEDPOSITIVE>Yes</ISDEEMEDPOSITIVE> " & vbCrLf)
                stbfile.Append("<LEDGERFROMITEM>No</LEDGERFROMITEM> " & vbCrLf)
                stbfile.Append("<REMOVEZEROENTRIES>No</REMOVEZEROENTRIES> " & vbCrLf)
                stbfile.Append("<ISPARTYLEDGER>No</ISPARTYLEDGER> " & vbCrLf)

                stbfile.Append("<AMOUNT>" & invamt & "</AMOUNT> " & vbCrLf)
                stbfile.Append("</ALLLEDGERENTRIES.LIST> " & vbCrLf)
            End If
            ' A non-zero freight is written to the freight ledger and added to amt2.
            If Val(Mydt.Rows(N)("freight").ToString) <> Nothing Then
                groll = Val(Mydt.Rows(N)("freight").ToString)
                stbfile.Append("<ALLLEDGERENTRIES.LIST> " & vbCrLf)
                stbfile.Append("<LEDGERNAME>FREIGHT A/C</LEDGERNAME> " & vbCrLf)
                stbfile.Append("<GSTCLASS/> " & vbCrLf)
                stbfile.Append("<ISDEEMEDPOSITIVE>Yes</ISDEEMEDPOSITIVE> " & vbCrLf)
                stbfile.Append("<LEDGERFROMITEM>No</LEDGERFROMITEM> " & vbCrLf)
                stbfile.Append("<REMOVEZEROENTRIES>No</REMOVEZEROENTRIES> " & vbCrLf)
                stbfile.Append("<ISPARTYLEDGER>No</ISPARTYLEDGER> " & vbCrLf)
                stbfile.Append("<AMOUNT>" & groll & "</AMOUNT> " & vbCrLf)
                amt2 = amt2 + groll
                stbfile.Append("</ALLLEDGERENTRIES.LIST> " & vbCrLf)
            End If

            Dim RoundOff As Double = 0
            ' RoundOff balances the voucher. For example, gross 1000, amount 900, discount 50 and
            ' tax 145.40 give amt2 = 995.40, so RoundOff = 4.60. A positive value means the party
            ' side is larger.
            RoundOff = amt1 - amt2
            ' Formatting to text and assigning back to a Double trims floating-point noise from
            ' the subtraction, for example 4.6000000001 becomes 4.6.
            RoundOff = Format(RoundOff, "0.00########")
            ' The rounding entry appears when the stored roundedoff is non-zero or the computed
            ' difference is non-zero. Its amount is always the computed difference, never the
            ' stored figure.
            If Val(Mydt.Rows(N)("roundedoff").ToString) <> Nothing Or RoundOff <> 0 Then
                stbfile.Append("<ALLLEDGERENTRIES.LIST> " & vbCrLf)
                stbfile.Append("<LEDGERNAME>ROUNDED OFF</LEDGERNAME> " & vbCrLf)
                stbfile.Append("<GSTCLASS/> " & vbCrLf)
                stbfile.Append("<ISDEEMEDPOSITIVE>Yes</ISDEEMEDPOSITIVE> " & vbCrLf)
                stbfile.Append("<LEDGERFROMITEM>No</LEDGERFROMITEM> " & vbCrLf)
                stbfile.Append("<REMOVEZEROENTRIES>No</REMOVEZEROENTRIES> " & vbCrLf)
                stbfile.Append("<ISPARTYLEDGER>No</ISPARTYLEDGER> " & vbCrLf)
                stbfile.Append("<AMOUNT>" & RoundOff & "</AMOUNT> " & vbCrLf)
                stbfile.Append("</ALLLEDGERENTRIES.LIST> " & vbCrLf)

            End If
            stbfile.Append("</VOUCHER> " & vbCrLf)
            stbfile.Append("</TALLYMESSAGE> " & vbCrLf)
        Next
        stbfile.Append("</REQUESTDATA> " & vbCrLf)
        stbfile.Append("</IMPORTDATA> " & vbCrLf)
        stbfile.Append("</BODY> " & vbCrLf)
        stbfile.Append("</ENVELOPE> " & vbCrLf)

        ' The export folder is created on first use; later runs reuse it.
        If Directory.Exists(Application.StartupPath & "\" & "OPERATION" & "\" & "TALLYXML") = False Then
            Directory.CreateDirectory(Application.StartupPath & "\" & "OPERATION" & "\" & "TALLYXML")
        End If

        ' Every single quote in the built text, including any inside party names or remarks, is
        ' turned into a double quote before writing. The False argument replaces any existing
        ' file.
        My.Computer.FileSystem.WriteAllText(Application.StartupPath & "\OPERATION\TALLYXML\" & XMLFilename, stbfile.ToString.Replace("'", """"), False)

        If ShowSuccessAlert = True Then
            ' The No button is the default, so pressing Enter just closes the message without
            ' opening Explorer.
            Dim ggg As DialogResult = MessageBox.Show("XML Created Successfully at location" & Chr(13) & ":-" & Application.StartupPath & "\OPERATION\TALLYXML\" & XMLFilename & Chr(13) & Chr(13) & "Do you want to open file location?", "", MessageBoxButtons.YesNo, MessageBoxIcon.Information, MessageBoxDefaultButton.Button2)
            If ggg = DialogResult.Yes Then
                System.Diagnostics.Process.Start(Application.StartupPath & "\OPERATION\TALLYXML")
            End If
        End If

        ' The status label and progress bar are reset and hidden whenever a progress bar is
        ' supplied. The label is not checked separately, so callers pass both or neither.
        If ProgBar IsNot Nothing Then
            tssProPer.Text = ""
            tssProPer.Visible = False
            ProgBar.Value = 0
            ProgBar.Visible = False
        End If
        ' This is the count of every row fetched, not of vouchers written, so skipped zero-gross
        ' notes are included.
        pmsCreateXmlForCreditNote = Mydt.Rows.Count
    End Function


End Class
