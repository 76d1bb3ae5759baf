Partial Public Class clsPmsToTallyExport

    ''' <summary>
    ''' Builds one Tally import envelope holding a Purchase voucher per selected purchase (snoList
    ''' holds purchase.sno values) and writes it to OPERATION\TALLYXML. The supplier is credited
    ''' with gross, PURCHASE, the taxes and freight are debited, DISCOUNT A/C is credited and
    ''' ROUNDED OFF takes what is left. Returns 0 when nothing is found, over 3000 purchases are
    ''' selected, or tax data is missing; else the number of purchases fetched.
    ''' </summary>
    Public Function pmsCreateXmlForpurchasevoucher(ByVal snoList As String, Optional ByVal isInventory As Boolean = False, Optional ByVal ShowSuccessAlert As Boolean = True, Optional ByVal ProgBar As ToolStripProgressBar = Nothing, Optional ByVal tssProPer As ToolStripStatusLabel = Nothing) As Integer
        Dim dtPurchase As New DataTable
        Dim dtCompany As New DataTable
        Dim companyName As String = String.Empty
        Dim xmlStr As New System.Text.StringBuilder
        Dim con As New OleDb.OleDbConnection(ADOStrcnn)
        Dim da As New OleDb.OleDbDataAdapter("select name from company ", ADOStrcnn)
        da.Fill(dtCompany)
        If dtCompany.Rows.Count > 0 Then companyName = dtCompany.Rows(0).Item("name").ToString

        Dim selectCmd As New OleDb.OleDbCommand()
        selectCmd.Connection = con
        Dim inList As String = pmsBindInList(selectCmd, snoList)
        If inList = "" Then Return 0
        selectCmd.CommandText = "select S.sno,S.sdate,S.invno,S.invdate,S.gross,S.total,S.cashdiscountamount,S.frieght,S.remarks,S.roundedoff,P.pname from purchase as S left join Party as P On S.pcode = P.pcode where S.sno In (" & inList & ")"
        da = New OleDb.OleDbDataAdapter(selectCmd)
        da.Fill(dtPurchase)
        If dtPurchase.Rows.Count = 0 Then Return 0
        If dtPurchase.Rows.Count > 3000 Then
            ShowCustomeMsgBoxJK("Purchase Selection Limit is 3000." & vbCr & "Please Select Less Than 3000 Purchase.", " &OK", "Limit Reached.", "", CShort("1"), JK_ModCustomeMsgBox.enmMsgBoxStyle.MsgInfo, 0, Nothing, Nothing, "", False, 3)
            Return 0
        End If

        Dim xmlFileName As String = "PURCHASE_" & dtPurchase.Rows(0).Item("sno").ToString & "_" & dtPurchase.Rows(dtPurchase.Rows.Count - 1).Item("sno").ToString & ".xml"
        xmlStr.Append("<ENVELOPE> " & vbCrLf & "<HEADER> " & vbCrLf & "<TALLYREQUEST>Import Data</TALLYREQUEST> " & vbCrLf & "</HEADER> " & vbCrLf)
        xmlStr.Append("<BODY> " & vbCrLf & "<IMPORTDATA> " & vbCrLf & "<REQUESTDESC> " & vbCrLf & "<REPORTNAME>Vouchers</REPORTNAME> " & vbCrLf)
        xmlStr.Append("<STATICVARIABLES> " & vbCrLf & "<SVCURRENTCOMPANY>" & companyName & "</SVCURRENTCOMPANY> " & vbCrLf & "</STATICVARIABLES> " & vbCrLf & "</REQUESTDESC> " & vbCrLf)
        xmlStr.Append("<REQUESTDATA> " & vbCrLf)

        For i As Integer = 0 To dtPurchase.Rows.Count - 1
            Dim row As DataRow = dtPurchase.Rows(i)
            If Val(row.Item("gross").ToString) = 0 Then Continue For
            Dim taxDetailDataTable As New DataTable
            PmsTaxGlobalMod("PUR", con, "'" & row.Item("sno").ToString.Replace("'", "''") & "'", "", -1, 1, 1, 1, 1, 1, 1, Nothing, Nothing, Nothing, Nothing, Nothing, taxDetailDataTable)
            If taxDetailDataTable.Rows.Count = 0 Then
                MessageBox.Show("Unable To Create Tally XML..." & vbCrLf & "Please Refresh Your Database..." & vbCrLf & "GO TO 'F6-> RefreshTaxAccountDatabase.'" & vbCrLf & " And Try Again!")
                Return 0
            End If
            Dim pname As String = Replace(Replace(Replace(row.Item("pname").ToString, "&", "&amp;"), "<", ""), ">", "")
            Dim gross As Double = Val(row.Item("gross").ToString)
            Dim purchaseAmt As Double = Val(row.Item("total").ToString)
            Dim discountAmt As Double = Val(row.Item("cashdiscountamount").ToString)
            Dim freightAmt As Double = Val(row.Item("frieght").ToString)
            ' Debits less credits other than the supplier; the supplier's gross balances them.
            Dim debitTotal As Double = purchaseAmt + freightAmt - discountAmt

            xmlStr.Append("<TALLYMESSAGE xmlns:UDF=""TallyUDF"">" & vbCrLf)
            xmlStr.Append("<VOUCHER REMOTEID=" & Chr(34) & "Purchase-" & row.Item("sno") & Chr(34) & " VCHTYPE=" & Chr(34) & "Purchase" & Chr(34) & " ACTION=" & Chr(34) & "Create" & Chr(34) & ">" & vbCrLf)
            xmlStr.Append("<DATE>" & Format(row.Item("sdate"), "yyyyMMdd") & "</DATE> " & vbCrLf)
            xmlStr.Append("<GUID>Purchase-" & row.Item("sno") & "</GUID> " & vbCrLf)
            xmlStr.Append("<VOUCHERTYPENAME>Purchase</VOUCHERTYPENAME> " & vbCrLf)
            xmlStr.Append("<VOUCHERNUMBER>" & row.Item("sno").ToString & "</VOUCHERNUMBER> " & vbCrLf)
            xmlStr.Append("<REFERENCE>" & Replace(Replace(Replace(row.Item("invno").ToString, "&", "&amp;"), "<", ""), ">", "") & "</REFERENCE> " & vbCrLf)
            If Not IsDBNull(row.Item("invdate")) Then xmlStr.Append("<REFERENCEDATE>" & Format(row.Item("invdate"), "yyyyMMdd") & "</REFERENCEDATE> " & vbCrLf)
            xmlStr.Append("<PARTYLEDGERNAME>" & pname & "</PARTYLEDGERNAME> " & vbCrLf)
            xmlStr.Append("<NARRATION>" & Replace(Replace(Replace(row.Item("remarks").ToString, "&", "&amp;"), "<", ""), ">", "") & "</NARRATION>" & vbCrLf)
            xmlStr.Append("<EFFECTIVEDATE>" & Format(row.Item("sdate"), "yyyyMMdd") & "</EFFECTIVEDATE> " & vbCrLf)
            xmlStr.Append("<ISINVOICE>No</ISINVOICE> " & vbCrLf & "<ISCANCELLED>No</ISCANCELLED> " & vbCrLf & "<ISOPTIONAL>No</ISOPTIONAL> " & vbCrLf)

            pmsAppendPurLedger(xmlStr, pname, False, True, gross)
            pmsAppendPurLedger(xmlStr, "PURCHASE", True, False, -purchaseAmt)
            ' Tax columns come in triples (name_key, amount, percent) on row 0, as in the debit
            ' note export; a triple with any zero value is dropped.
            For j As Integer = 0 To taxDetailDataTable.Columns.Count - 3 Step 3
                If Val(taxDetailDataTable.Rows(0).Item(j).ToString) = 0 Or Val(taxDetailDataTable.Rows(0).Item(j + 1).ToString) = 0 Or Val(taxDetailDataTable.Rows(0).Item(j + 2).ToString) = 0 Then Continue For
                Dim taxName As String = dmGetTaxName(Split(taxDetailDataTable.Columns(j).ColumnName, "_").GetValue(0))
                If taxName = "" Then taxName = taxDetailDataTable.Columns(j + 1).ColumnName
                pmsAppendPurLedger(xmlStr, taxName, True, False, -Val(taxDetailDataTable.Rows(0).Item(j + 1).ToString))
                debitTotal += Val(taxDetailDataTable.Rows(0).Item(j + 1).ToString)
            Next
            If freightAmt <> 0 Then pmsAppendPurLedger(xmlStr, "FREIGHT A/C", True, False, -freightAmt)
            If discountAmt <> 0 Then pmsAppendPurLedger(xmlStr, "DISCOUNT A/C", False, False, discountAmt)
            Dim diffAmt As Double = Format(gross - debitTotal, "0.00#######")
            If Val(row.Item("roundedoff").ToString) <> 0 Or diffAmt <> 0 Then pmsAppendPurLedger(xmlStr, "ROUNDED OFF", True, False, -diffAmt)

            xmlStr.Append("</VOUCHER> " & vbCrLf & "</TALLYMESSAGE> " & vbCrLf)
        Next
        xmlStr.Append("</REQUESTDATA> " & vbCrLf & "</IMPORTDATA> " & vbCrLf & "</BODY> " & vbCrLf & "</ENVELOPE> " & vbCrLf)

        If Not System.IO.Directory.Exists(Application.StartupPath & "\OPERATION\TALLYXML") Then
            System.IO.Directory.CreateDirectory(Application.StartupPath & "\OPERATION\TALLYXML")
        End If
        My.Computer.FileSystem.WriteAllText(Application.StartupPath & "\OPERATION\TALLYXML\" & xmlFileName, xmlStr.ToString.Replace("'", Chr(34)), False)
        If ShowSuccessAlert = True Then
            If MessageBox.Show("XML Created Successfully at location" & vbCr & ":-" & Application.StartupPath & "\OPERATION\TALLYXML\" & xmlFileName & vbCr & vbCr & "Do you want to open file location?", "", MessageBoxButtons.YesNo, MessageBoxIcon.Information, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
                Process.Start(Application.StartupPath & "\OPERATION\TALLYXML")
            End If
        End If
        If Not ProgBar Is Nothing Then
            tssProPer.Text = ""
            tssProPer.Visible = False
            ProgBar.Value = 0
            ProgBar.Visible = False
        End If
        Return dtPurchase.Rows.Count
    End Function

    ''' <summary>
    ''' One ALLLEDGERENTRIES.LIST entry of a purchase voucher; a debit is deemed positive with a
    ''' negative amount, a credit is not deemed positive with a positive amount.
    ''' </summary>
    Private Sub pmsAppendPurLedger(ByVal xmlStr As System.Text.StringBuilder, ByVal ledgerName As String, ByVal deemedPositive As Boolean, ByVal isParty As Boolean, ByVal amount As Double)
        xmlStr.Append("<ALLLEDGERENTRIES.LIST> " & vbCrLf)
        xmlStr.Append("<LEDGERNAME>" & ledgerName & "</LEDGERNAME> " & vbCrLf)
        xmlStr.Append("<GSTCLASS/> " & vbCrLf)
        xmlStr.Append("<ISDEEMEDPOSITIVE>" & If(deemedPositive, "Yes", "No") & "</ISDEEMEDPOSITIVE> " & vbCrLf)
        xmlStr.Append("<LEDGERFROMITEM>No</LEDGERFROMITEM> " & vbCrLf)
        xmlStr.Append("<REMOVEZEROENTRIES>No</REMOVEZEROENTRIES> " & vbCrLf)
        xmlStr.Append("<ISPARTYLEDGER>" & If(isParty, "Yes", "No") & "</ISPARTYLEDGER> " & vbCrLf)
        xmlStr.Append("<AMOUNT>" & amount & "</AMOUNT> " & vbCrLf)
        xmlStr.Append("</ALLLEDGERENTRIES.LIST> " & vbCrLf)
    End Sub
End Class
