' Turns selected debit notes into a Tally "Import Data" XML file of Debit Note vouchers and writes
' it under the application's OPERATION\TALLYXML folder. pmsCreateXmlForDebitNote reads the company
' name and the debit rows with their party and state, and stops on an empty result or more than
' 3000 rows. For each note with a nonzero gross it gets the tax breakdown from PmsTaxGlobalMod and
' emits one voucher: the party ledger, PURCHASE RETURN, one ledger per tax, and an optional
' ROUNDED OFF line. After writing the file it can offer to open the folder and reset the caller's
' progress controls.
Partial Public Class clsPmsToTallyExport

    ''' <summary>
    ''' snoList is placed inside the SQL IN (...) as given, so it must already be a comma-separated
    ''' list of creditno values written in SQL form. The result is the number of debit rows fetched,
    ''' counting notes skipped for zero gross. It is 0 when nothing matched, the 3000 limit was hit,
    ''' or tax data was missing. In those cases no file is written.
    ''' </summary>
    Function pmsCreateXmlForDebitNote(snoList As String, Optional isInventory As Boolean = False, Optional ShowSuccessAlert As Boolean = True, Optional ProgBar As ToolStripProgressBar = Nothing, Optional tssProPer As ToolStripStatusLabel = Nothing) As Integer
        Dim dtDebitNoteDetail As New DataTable
        Dim dtCompany As New DataTable
        Dim dtDebitNoteTaxDetail As New DataTable
        Dim accountTaxDetailDt As New DataTable
        Dim daDebitIN As New OleDb.OleDbDataAdapter
        Dim gstrsStr As String = String.Empty
        Dim companyName As String = String.Empty
        Dim xmlStr As New System.Text.StringBuilder
        ' The first row of the company table supplies the name for SVCURRENTCOMPANY, which tells
        ' Tally which company receives the vouchers. If the table is empty the name stays empty.
        daDebitIN = New OleDb.OleDbDataAdapter("select name from company ", ADOStrcnn)
        daDebitIN.Fill(dtCompany)
        If dtCompany.Rows.Count > 0 Then companyName = dtCompany.Rows(0).Item("name").ToString

        Dim debitNoteTotal As Double
        Dim xmlFileName As String = String.Empty
        Dim taxDetailDataTable As DataTable
        Dim taxDetailDtSales As DataTable
        Dim taxDetailDrSales As DataRow
        Dim pGrossAmt As Double
        Dim creditNoteTotal As Double


        ' The connection is not opened here. It is only handed to PmsTaxGlobalMod for each note's
        ' tax lookup.
        Dim con = New OleDb.OleDbConnection()
        Dim gstNoStr As String = String.Empty
        con.ConnectionString = ADOStrcnn

        ' Shifting the year bounds by one day puts them outside the range, so the clamps below
        ' always apply. cdt1 and cdt2 end up exactly equal to yearfrom and yearto.
        cdt1 = CDate(Mytable1000.Fields.Item("yearfrom").Value).AddDays(-1)
        cdt2 = CDate(Mytable1000.Fields.Item("yearto").Value).AddDays(1)
        If cdt1 < Mytable1000.Fields.Item("yearfrom").Value Then
            cdt1 = Mytable1000.Fields.Item("yearfrom").Value
        End If
        If cdt2 > Mytable1000.Fields.Item("yearto").Value Then
            cdt2 = Mytable1000.Fields.Item("yearto").Value
        End If
        'debitnote
        gstrsStr = "select S.creditno,S.creditdate,S.gross,S.pcode,S.lessdiscount,S.remarks,S.roundedoff,P.pname,S.Amount,SM.STATENAME from ((debit as S left join Party as P On S.pcode = P.pcode) LEFT JOIN STATEMASTER SM ON  P.STATECODE = SM.STATECODE) where S.creditno In (" & snoList & ")"
        daDebitIN = New OleDb.OleDbDataAdapter(gstrsStr, ADOStrcnn)
        daDebitIN.Fill(dtDebitNoteDetail)
        If dtDebitNoteDetail.Rows.Count = 0 Then Exit Function
        If dtDebitNoteDetail.Rows.Count > 3000 Then
            ShowCustomeMsgBoxJK("Debit Note Selection Limit is 3000." & vbCr & "Please Select Less Than 3000 Debit Note.", " &OK", "Limit Reached.", "", CShort("1"), JK_ModCustomeMsgBox.enmMsgBoxStyle.MsgInfo, 0, Nothing, Nothing, "", False, 3)
            Exit Function
        End If
        taxDetailDataTable = New DataTable : taxDetailDtSales = New DataTable
        taxDetailDtSales.Columns.Add("TaxName")
        taxDetailDtSales.Columns.Add("TaxAmt")
        taxDetailDtSales.Columns.Add("TaxPer")

        ' The query has no ORDER BY, so the first and last creditno in the name are those of the
        ' rows as the provider returns them. For example, notes 12 through 15 give
        ' DEBIT_NOTE_12_15.xml.
        xmlFileName = "DEBIT_NOTE_" & dtDebitNoteDetail.Rows(0).Item("CREDITNO").ToString & "_" & dtDebitNoteDetail.Rows(dtDebitNoteDetail.Rows.Count - 1).Item("CREDITNO").ToString & ".xml"

        ' The envelope, header and request description are written once. Each voucher is appended
        ' inside REQUESTDATA by the loop below.
        xmlStr.Append("<ENVELOPE> " & vbCrLf)
        xmlStr.Append("<HEADER> " & vbCrLf)
        xmlStr.Append("<TALLYREQUEST>Import Data</TALLYREQUEST> " & vbCrLf)
        xmlStr.Append("</HEADER> " & vbCrLf)

        xmlStr.Append("<BODY> " & vbCrLf)
        xmlStr.Append("<IMPORTDATA> " & vbCrLf)
        xmlStr.Append("<REQUESTDESC> " & vbCrLf)
        xmlStr.Append("<REPORTNAME>Vouchers</REPORTNAME> " & vbCrLf)
        xmlStr.Append("<STATICVARIABLES> " & vbCrLf)
        xmlStr.Append("<SVCURRENTCOMPANY>" & companyName & "</SVCURRENTCOMPANY> " & vbCrLf)
        xmlStr.Append("</STATICVARIABLES> " & vbCrLf)
        xmlStr.Append("</REQUESTDESC> " & vbCrLf)

        xmlStr.Append("<REQUESTDATA> " & vbCrLf)

        For i As Integer = 0 To dtDebitNoteDetail.Rows.Count - 1

            'GROSS
            If Val(dtDebitNoteDetail.Rows(i).Item("gross").ToString) = 0 Then
                Continue For
            End If
            debitNoteTotal = 0.0
            pGrossAmt = 0.0
            ' The tax tables are rebuilt for each note so one note's tax lines never carry over
            ' into the next voucher.
            taxDetailDataTable = New DataTable : taxDetailDtSales = New DataTable
            taxDetailDtSales.Columns.Add("TaxName")
            taxDetailDtSales.Columns.Add("TaxAmt")
            taxDetailDtSales.Columns.Add("TaxPer")

            ' The creditno is wrapped in single quotes before it is passed for the tax lookup. The
            ' result comes back in taxDetailDataTable, with all figures in row 0.
            PmsTaxGlobalMod("DEBIT", con, "'" & dtDebitNoteDetail.Rows(i).Item("creditno").ToString & "'", "", -1, 1, 1, 1, 1, 1, 1, Nothing, Nothing, Nothing, Nothing, Nothing, taxDetailDataTable)
            If taxDetailDataTable.Rows.Count > 0 Then
                ' Columns are read in groups of three: tax key, amount, percent. Adding 2 inside
                ' the loop plus the loop's own step moves j to the next group. A group is dropped
                ' if any of its three values is zero.
                For j As Integer = 0 To taxDetailDataTable.Columns.Count - 1
                    If Val(taxDetailDataTable.Rows(0).Item(j).ToString) = 0 Or Val(taxDetailDataTable.Rows(0).Item(j + 1).ToString) = 0 Or Val(taxDetailDataTable.Rows(0).Item(j + 2).ToString) = 0 Then
                        j += 2
                    Else
                        gstNoStr = ""
                        taxDetailDrSales = taxDetailDtSales.NewRow
                        ' The part of the first column's name before "_" is looked up through
                        ' dmGetTaxName. When that returns nothing, the amount column's own name is
                        ' used as the ledger name.
                        gstNoStr = dmGetTaxName(Split(taxDetailDataTable.Columns(j).ColumnName, "_").GetValue(0))
                        If gstNoStr <> "" Then
                            taxDetailDrSales("TaxName") = gstNoStr
                        Else
                            taxDetailDrSales("TaxName") = taxDetailDataTable.Columns(j + 1).ColumnName
                        End If
                        taxDetailDrSales("TaxAmt") = taxDetailDataTable.Rows(0).Item(j + 1)
                        taxDetailDrSales("TaxPer") = taxDetailDataTable.Rows(0).Item(j + 2)
                        taxDetailDtSales.Rows.Add(taxDetailDrSales)
                        j += 2
                    End If
                Next
            Else
                ' An empty tax result stops the whole export, even partway through. No file is
                ' written and the function returns 0.
                MessageBox.Show("Unable To Create Tally XML..." & vbCrLf & "Please Refresh Your Database..." & vbCrLf & "GO TO 'F6-> RefreshTaxAccountDatabase.'" & vbCrLf & " And Try Again!")
                Exit Function
            End If


            xmlStr.Append("<TALLYMESSAGE xmlns:UDF=""TallyUDF"">" & vbCrLf)

            ' REMOTEID and GUID are both built as "DebitNote-" plus creditno. This gives each note
            ' a stable identity in Tally across repeated imports.
            xmlStr.Append("<VOUCHER REMOTEID=" & Chr(34) & "DebitNote-" & dtDebitNoteDetail.Rows(i).Item("creditno") & Chr(34) & " VCHTYPE=" & Chr(34) & "Debit Note" & Chr(34) & " ACTION=" & Chr(34) & "Create" & Chr(34) & ">" & vbCrLf)
            xmlStr.Append("<DATE>" & Format(dtDebitNoteDetail.Rows(i).Item("creditdate"), "yyyyMMdd") & "</DATE> " & vbCrLf)
            xmlStr.Append("<GUID>DebitNote-" & dtDebitNoteDetail.Rows(i).Item("creditno") & "</GUID> " & vbCrLf)
            xmlStr.Append("<VOUCHERTYPENAME>Debit Note</VOUCHERTYPENAME> " & vbCrLf)
            xmlStr.Append("<VOUCHERNUMBER>" & dtDebitNoteDetail.Rows(i).Item("creditno").ToString & "</VOUCHERNUMBER> " & vbCrLf)
            ' In party names and remarks, "&" is escaped and "<" and ">" are removed, so the text
            ' cannot break the XML markup.
            xmlStr.Append("<PARTYLEDGERNAME>" & Replace(Replace(Replace(dtDebitNoteDetail.Rows(i).Item("pname").ToString, "&", "&amp;"), "<", ""), ">", "") & "</PARTYLEDGERNAME> " & vbCrLf)
            xmlStr.Append("<NARRATION>" & Replace(Replace(Replace(dtDebitNoteDetail.Rows(i).Item("remarks").ToString, "&", "&amp;"), "<", ""), ">", "") & "</NARRATION>" & vbCrLf)
            xmlStr.Append("<STATADJUSTMENTTYPE>Others</STATADJUSTMENTTYPE> " & vbCrLf)
            xmlStr.Append("<CSTFORMISSUETYPE/> " & vbCrLf)
            xmlStr.Append("<CSTFORMRECVTYPE/> " & vbCrLf)
            xmlStr.Append("<FBTPAYMENTTYPE>Default</FBTPAYMENTTYPE> " & vbCrLf)
            xmlStr.Append("<VCHGSTCLASS/> " & vbCrLf)
            xmlStr.Append("<DIFFACTUALQTY>No</DIFFACTUALQTY> " & vbCrLf)
            xmlStr.Append("<AUDITED>No</AUDITED> " & vbCrLf)
            xmlStr.Append("<FORJOBCOSTING>No</FORJOBCOSTING> " & vbCrLf)
            xmlStr.Append("<ISOPTIONAL>No</ISOPTIONAL> " & vbCrLf)
            xmlStr.Append("<EFFECTIVEDATE>" & Format(dtDebitNoteDetail.Rows(i).Item("creditdate"), "yyyyMMdd") & "</EFFECTIVEDATE> " & vbCrLf)
            xmlStr.Append("<USEFORINTEREST>No</USEFORINTEREST> " & vbCrLf)
            xmlStr.Append("<USEFORGAINLOSS>No</USEFORGAINLOSS> " & vbCrLf)
            xmlStr.Append("<USEFORGODOWNTRANSFER>No</USEFORGODOWNTRANSFER> " & vbCrLf)
            xmlStr.Append("<USEFORCOMPOUND>No</USEFORCOMPOUND> " & vbCrLf)
            xmlStr.Append("<ALTERID>21</ALTERID> " & vbCrLf)
            xmlStr.Append("<EXCISEOPENING>No</EXCISEOPENING> " & vbCrLf)
            xmlStr.Append("<USEFORFINALPRODUCTION>No</USEFORFINALPRODUCTION> " & vbCrLf)
            xmlStr.Append("<ISCANCELLED>No</ISCANCELLED> " & vbCrLf)
            xmlStr.Append("<HASCASHFLOW>No</HASCASHFLOW> " & vbCrLf)
            xmlStr.Append("<ISPOSTDATED>No</ISPOSTDATED> " & vbCrLf)
            xmlStr.Append("<USETRACKINGNUMBER>No</USETRACKINGNUMBER> " & vbCrLf)
            xmlStr.Append("<ISINVOICE>No</ISINVOICE> " & vbCrLf)
            xmlStr.Append("<MFGJOURNAL>No</MFGJOURNAL> " & vbCrLf)
            xmlStr.Append("<HASDISCOUNTS>No</HASDISCOUNTS> " & vbCrLf)
            xmlStr.Append("<ASPAYSLIP>No</ASPAYSLIP> " & vbCrLf)
            xmlStr.Append("<ISCOSTCENTRE>No</ISCOSTCENTRE> " & vbCrLf)
            xmlStr.Append("<ISDELETED>No</ISDELETED> " & vbCrLf)
            xmlStr.Append("<ASORIGINAL>No</ASORIGINAL> " & vbCrLf)

            ' The party ledger is credited with the full gross as a positive amount. The lines
            ' that follow carry negative amounts that are meant to balance it.
            xmlStr.Append("<ALLLEDGERENTRIES.LIST> " & vbCrLf)

            xmlStr.Append("<LEDGERNAME>" & Replace(Replace(Replace(dtDebitNoteDetail.Rows(i).Item("pname").ToString, "&", "&amp;"), "<", ""), ">", "") & "</LEDGERNAME> " & vbCrLf)
            xmlStr.Append("<GSTCLASS/> " & vbCrLf)

            xmlStr.Append("<ISDEEMEDPOSITIVE>No</ISDEEMEDPOSITIVE> " & vbCrLf)

            xmlStr.Append("<LEDGERFROMITEM>No</LEDGERFROMITEM> " & vbCrLf)
            xmlStr.Append("<REMOVEZEROENTRIES>No</REMOVEZEROENTRIES> " & vbCrLf)
            xmlStr.Append("<ISPARTYLEDGER>Yes</ISPARTYLEDGER> " & vbCrLf)
            creditNoteTotal = 0.0
            ' The return value before tax is amount minus lessdiscount. It is written negated on
            ' PURCHASE RETURN, and it also starts the running total that is checked against gross.
            creditNoteTotal = Val(dtDebitNoteDetail.Rows(i).Item("amount").ToString) - Val(dtDebitNoteDetail.Rows(i).Item("lessdiscount").ToString)
            xmlStr.Append("<AMOUNT>" & Val(dtDebitNoteDetail.Rows(i).Item("gross").ToString) & "</AMOUNT> " & vbCrLf)
            pGrossAmt = Val(dtDebitNoteDetail.Rows(i).Item("gross").ToString)
            xmlStr.Append("</ALLLEDGERENTRIES.LIST> " & vbCrLf)

            xmlStr.Append("<ALLLEDGERENTRIES.LIST> " & vbCrLf)
            xmlStr.Append("<LEDGERNAME>PURCHASE RETURN</LEDGERNAME> " & vbCrLf)
            xmlStr.Append("<GSTCLASS/> " & vbCrLf)
            xmlStr.Append("<ISDEEMEDPOSITIVE>Yes</ISDEEMEDPOSITIVE> " & vbCrLf)
            xmlStr.Append("<LEDGERFROMITEM>No</LEDGERFROMITEM> " & vbCrLf)
            xmlStr.Append("<REMOVEZEROENTRIES>No</REMOVEZEROENTRIES> " & vbCrLf)
            xmlStr.Append("<ISPARTYLEDGER>No</ISPARTYLEDGER> " & vbCrLf)
            xmlStr.Append("<AMOUNT>-" & creditNoteTotal & "</AMOUNT> " & vbCrLf)
            debitNoteTotal = creditNoteTotal
            xmlStr.Append("</ALLLEDGERENTRIES.LIST> " & vbCrLf)

            ' Each kept tax group becomes its own negative ledger line. Its amount is added to
            ' debitNoteTotal for the balance check below.
            If taxDetailDtSales.Rows.Count > 0 Then
                For k As Integer = 0 To taxDetailDtSales.Rows.Count - 1
                    xmlStr.Append("<ALLLEDGERENTRIES.LIST> " & vbCrLf)
                    xmlStr.Append("<LEDGERNAME>" & taxDetailDtSales.Rows(k).Item("TaxName").ToString & "</LEDGERNAME> " & vbCrLf)
                    xmlStr.Append("<GSTCLASS/> " & vbCrLf)
                    xmlStr.Append("<ISDEEMEDPOSITIVE>Yes</ISDEEMEDPOSITIVE> " & vbCrLf)
                    xmlStr.Append("<LEDGERFROMITEM>No</LEDGERFROMITEM> " & vbCrLf)
                    xmlStr.Append("<REMOVEZEROENTRIES>No</REMOVEZEROENTRIES> " & vbCrLf)
                    xmlStr.Append("<ISPARTYLEDGER>No</ISPARTYLEDGER> " & vbCrLf)
                    xmlStr.Append("<AMOUNT>-" & taxDetailDtSales.Rows(k).Item("TaxAmt").ToString & "</AMOUNT> " & vbCrLf)
                    debitNoteTotal += Val(taxDetailDtSales.Rows(k).Item("TaxAmt").ToString)
                    xmlStr.Append("</ALLLEDGERENTRIES.LIST> " & vbCrLf)
                Next
            End If

            Dim diffAmt As Double
            ' diffAmt is whatever gross is not covered by the return value plus taxes. For
            ' example, gross 1181, amount 1000, discount 0 and taxes 90 + 90 give 1181 − 1180 = 1.
            ' Formatting to the pattern and assigning the result back to a Double cuts
            ' floating-point noise beyond about ten decimals.
            diffAmt = pGrossAmt - debitNoteTotal
            diffAmt = Format(diffAmt, "0.00#######")
            ' A ROUNDED OFF line is written when the stored roundedoff is nonzero or any
            ' difference remains. Its amount is −diffAmt, which makes the voucher's ledger amounts
            ' sum to zero. In the example above it is −1.
            If Val(dtDebitNoteDetail.Rows(i).Item("roundedoff").ToString) <> 0 Or diffAmt <> 0 Then
                xmlStr.Append("<ALLLEDGERENTRIES.LIST> " & vbCrLf)
                xmlStr.Append("<LEDGERNAME>ROUNDED OFF</LEDGERNAME> " & vbCrLf)
                xmlStr.Append("<GSTCLASS/> " & vbCrLf)
                xmlStr.Append("<ISDEEMEDPOSITIVE>Yes</ISDEEMEDPOSITIVE> " & vbCrLf)
                xmlStr.Append("<LEDGERFROMITEM>No</LEDGERFROMITEM> " & vbCrLf)
                xmlStr.Append("<REMOVEZEROENTRIES>No</REMOVEZEROENTRIES> " & vbCrLf)
                xmlStr.Append("<ISPARTYLEDGER>No</ISPARTYLEDGER> " & vbCrLf)
                xmlStr.Append("<AMOUNT>" & diffAmt * -1 & "</AMOUNT> " & vbCrLf)
                xmlStr.Append("</ALLLEDGERENTRIES.LIST> " & vbCrLf)
            End If

            xmlStr.Append("</VOUCHER> " & vbCrLf)
            xmlStr.Append("</TALLYMESSAGE> " & vbCrLf)

        Next
        xmlStr.Append("</REQUESTDATA> " & vbCrLf)
        xmlStr.Append("</IMPORTDATA> " & vbCrLf)
        xmlStr.Append("</BODY> " & vbCrLf)
        xmlStr.Append("</ENVELOPE> " & vbCrLf)

        ' The output folder is created on demand under the application's startup path.
        If Not System.IO.Directory.Exists(Application.StartupPath & "\OPERATION\TALLYXML") Then
            System.IO.Directory.CreateDirectory(Application.StartupPath & "\OPERATION\TALLYXML")
        End If

        ' Every single quote in the finished text becomes a double quote. This applies to party
        ' names and remarks as well as markup. An existing file with the same name is overwritten.
        My.Computer.FileSystem.WriteAllText(Application.StartupPath & "\OPERATION\TALLYXML\" & xmlFileName, xmlStr.ToString.Replace("'", Chr(34)), False)
        ' Batch callers can pass ShowSuccessAlert = False to suppress the dialog. Answering Yes
        ' opens the folder in the shell.
        If ShowSuccessAlert = True Then
            Dim msgRes = MessageBox.Show("XML Created Successfully at location" & vbCr & ":-" & Application.StartupPath & "\OPERATION\TALLYXML\" & xmlFileName & vbCr & vbCr & "Do you want to open file location?", "", MessageBoxButtons.YesNo, MessageBoxIcon.Information, MessageBoxDefaultButton.Button2)
            If msgRes = DialogResult.Yes Then
                Process.Start(Application.StartupPath & "\OPERATION\TALLYXML")
            End If
        End If
        ' Only ProgBar is checked for Nothing. Callers that pass a progress bar must also pass
        ' tssProPer, because both are reset here.
        If Not ProgBar Is Nothing Then
            tssProPer.Text = ""
            tssProPer.Visible = False
            ProgBar.Value = 0
            ProgBar.Visible = False
        End If
        Return dtDebitNoteDetail.Rows.Count
    End Function
End Class
