' Builds e-way bill JSON for one or more sale invoices, credit notes or debit notes. Company,
' header and item rows are read through OleDb, and per-item tax rows come from PmsTaxGlobalMod.
' The tax rows are indexed into dictionaries keyed by invoice number or by invoice|product, and
' one JSON bill object is then emitted per header row, with its item list, optionally inside a
' billLists envelope. The text is returned through generatedJson and can also be saved under the
' startup path. Optional status-strip controls are shown, advanced per bill and hidden again at
' the end.
Option Explicit On

Imports System.Data.OleDb
Imports adodb
Imports System.Text
Imports System.Collections.Generic
Imports System.Net.Http
Imports Newtonsoft.Json
Imports System.IO
Imports System.Data.SqlClient
Imports Newtonsoft.Json.Linq

Partial Public Class clsPmsToTallyExport

#Region "Eway Bill Generate JSON"
    ''' <summary>
    ''' invNo is pasted into every IN (...) clause, so it must already be a comma-separated list of
    ''' values in SQL literal form. PrintType is compared after ToUpper, and only "SALE", "CREDIT
    ''' NOTE" and "DEBIT NOTE" pick a query. If ProgBar is given, tssTitle and tssProPer must also
    ''' be given, because only ProgBar is checked before all three are used. The function returns
    ''' the number of header rows turned into bills, or 0 when company or header rows are missing.
    ''' </summary>
    Public Function dmEWAYBILLjsonFormat(ByVal invNo As String, Optional ByVal ProgBar As ToolStripProgressBar = Nothing, Optional ByVal tssProPer As ToolStripStatusLabel = Nothing, Optional ByVal tssTitle As ToolStripStatusLabel = Nothing, Optional ByVal PrintType As String = "", Optional ByRef generatedJson As String = Nothing, Optional ByVal useBillListWrapper As Boolean = True, Optional ByVal writeJsonFile As Boolean = True) As Integer
        ' Clears the error context and the warning first, so a caller reading
        ' LastEWayValidationWarning afterwards sees only this run's result.
        ResetEWayTaxErrorContext()
        LastEWayValidationWarning = ""
        Dim dtCom As New DataTable
        Dim ds As New DataTable
        Dim dv As New DataView
        Dim sb As New StringBuilder
        Dim dtIS As New DataTable
        Dim dtTCS As New DataTable
        Dim dtCom1 As New DataTable
        Dim da As New OleDbDataAdapter
        Dim sql As String = String.Empty
        fnLoadUnitDictionary()
        ' Only the first company row is used, and it supplies the userGstin and every from* field
        ' of every bill.
        sql = "Select [name], bstno, pincode, address1, address2, city, statecode from company"
        da = New OleDbDataAdapter(sql, ADOStrcnn)
        da.Fill(dtCom1)

        ' The credit and debit queries alias creditno/creditdate as invno/invdate, so the bill
        ' loop reads the same column names for all three document types. Only the sale query joins
        ' billseries to get InvoiceType.
        If PrintType.ToUpper = "SALE" Then
            sql = "Select S.invno, s.invdate, P.pname, P.bstno, P.address1, P.address2, P.pincode, P.city, P.statecode, S.TransModeNo , S.PartyDistanceInKM, s.transport, s.Lrno, s.Lrdate, s.vehicleno, billseries.InvoiceType, s.gross, TransportMaster.TransGstin, TransportMaster.transId from (((sale As S  left join party As P On S.pcode=P.pcode) left join billseries On S.seriesname= billseries.seriesname)  left join TransportMaster On ltrim(rtrim(S.Transport))=ltrim(rtrim(TransportMaster.Transportname))) where invno In (" & invNo & ")"
        ElseIf PrintType.ToUpper = "CREDIT NOTE" Then
            sql = "Select c.creditno As [invno], c.creditdate As [invdate], P.pname, P.bstno, P.address1, P.address2, P.pincode, P.city, P.statecode, c.TransModeNo , c.PartyDistanceInKM, c.gross , c.Lrno, c.Lrdate, c.vehicleno, c.transport, TransportMaster.TransGstin, TransportMaster.transId from ((credit As c  left join party As P On c.pcode=P.pcode) left join TransportMaster On ltrim(rtrim(c.Transport))=ltrim(rtrim(TransportMaster.Transportname))) where creditno In (" & invNo & ")"
        ElseIf PrintType.ToUpper = "DEBIT NOTE" Then
            sql = "Select d.creditno As [invno], d.creditdate As [invdate], P.pname, P.bstno, P.address1, P.address2, P.pincode, P.city, P.statecode, d.TransModeNo , d.PartyDistanceInKM, d.gross , d.Lrno, d.Lrdate, d.vehicleno, d.transport, TransportMaster.TransGstin, TransportMaster.transId from ((debit As d  left join party As P On d.pcode=P.pcode) left join TransportMaster On ltrim(rtrim(d.Transport))=ltrim(rtrim(TransportMaster.Transportname))) where d.creditno In (" & invNo & ")"
        End If
        da = New OleDbDataAdapter(sql, ADOStrcnn)
        da.Fill(ds)
        ''main sorce
        If PrintType.ToUpper = "SALE" Then
            ' Sale quantity adds freequantity to quantity. Because taxplan.orderby=1 sits in the
            ' WHERE clause on the left-joined table, item rows without a matching taxplan row are
            ' dropped. The percent column later becomes the item's tax rate.
            sql = "Select P.pno1, P.pname,P.ProdPack,(S.quantity + S.freequantity) As Qty,S.taxper,Unit.unitname, taxplan.percent,s.invno from (((saledetail As S left join product As P On S.pno1=P.pno1) left join unit On P.unit=unit.unitno)LEFT JOIN TAXPLAN On S.taxper=taxplan.taxname) where S.invno In (" & invNo & ") And taxplan.orderby=1"
        ElseIf PrintType.ToUpper = "CREDIT NOTE" Then
            sql = "Select P.pno1, P.pname,P.ProdPack,c.quantity As Qty,c.taxtype,Unit.unitname,taxplan.percent,c.creditno As [invno]  from (((Creditdetail As c left join product As P On c.pno1=P.pno1) left join unit On P.unit=unit.unitno)LEFT JOIN TAXPLAN On c.taxtype=taxplan.taxname) where c.creditno In (" & invNo & ") And taxplan.orderby=1"
        ElseIf PrintType.ToUpper = "DEBIT NOTE" Then
            sql = "Select P.pno1, P.pname,P.ProdPack,d.quantity As Qty,d.taxtype,Unit.unitname,taxplan.percent,d.creditno As [invno]  from (((debitdetail As d left join product As P On d.pno1=P.pno1) left join unit On P.unit=unit.unitno)LEFT JOIN TAXPLAN On d.taxtype=taxplan.taxname) where d.creditno In (" & invNo & ") And taxplan.orderby=1"
        End If
        da = New OleDbDataAdapter(sql, ADOStrcnn)
        da.Fill(dtIS)

        Dim dtSaleTax As New DataTable
        Dim dtSaleAlterNative As New DataTable
        Dim dtCreditCombine As New DataTable
        Dim dtCreditTax As New DataTable
        Dim dtDebitCombine As New DataTable
        Dim dtDebitTax As New DataTable

        ' The same six tables are passed for every document type, but afterwards only dtSaleTax is
        ' read, including for credit and debit notes.
        Dim conn As New OleDbConnection(ADOStrcnn)
        If PrintType.ToUpper = "SALE" Then
            PmsTaxGlobalMod("SALE", conn, invNo, "", -1, 1, 1, 1, 1, 1, 1, dtSaleTax, dtSaleAlterNative, dtCreditCombine, dtCreditTax, dtDebitCombine, dtDebitTax)
        ElseIf PrintType.ToUpper = "CREDIT NOTE" Then
            PmsTaxGlobalMod("CREDIT NOTE", conn, invNo, "", -1, 1, 1, 1, 1, 1, 1, dtSaleTax, dtSaleAlterNative, dtCreditCombine, dtCreditTax, dtDebitCombine, dtDebitTax)
        ElseIf PrintType.ToUpper = "DEBIT NOTE" Then
            PmsTaxGlobalMod("DEBIT NOTE", conn, invNo, "", -1, 1, 1, 1, 1, 1, 1, dtSaleTax, dtSaleAlterNative, dtCreditCombine, dtCreditTax, dtDebitCombine, dtDebitTax)
        End If

        ' This runs after the tax call. An exit here leaves generatedJson untouched and writes no
        ' file.
        If dtCom1.Rows.Count = 0 OrElse ds.Rows.Count = 0 Then
            Return 0
        End If

        ' Each totals array holds, in order: taxable amount, CGST, SGST, IGST. All three
        ' dictionaries compare keys with OrdinalIgnoreCase, so invoice numbers differing only in
        ' case share entries.
        Dim taxTotalsByInvoice As New Dictionary(Of String, Decimal())(StringComparer.OrdinalIgnoreCase)
        Dim itemRowsByInvoice As New Dictionary(Of String, List(Of DataRow))(StringComparer.OrdinalIgnoreCase)
        Dim taxRowsByInvoiceProduct As New Dictionary(Of String, DataRow)(StringComparer.OrdinalIgnoreCase)

        For Each saleTaxRow As DataRow In dtSaleTax.Rows
            Dim invKey As String = EWayRowText(saleTaxRow, "invno")
            ' Tax rows with a blank invno add to no invoice total.
            If invKey = "" Then Continue For

            Dim totals As Decimal()
            If Not taxTotalsByInvoice.ContainsKey(invKey) Then
                totals = New Decimal() {0D, 0D, 0D, 0D}
                taxTotalsByInvoice(invKey) = totals
            Else
                totals = taxTotalsByInvoice(invKey)
            End If

            ' Val reads the leading number and gives 0 for blank or non-numeric text. For example,
            ' two rows for one invoice with ON AMT(T) of 100 and 250.50 give a totalValue of
            ' 350.5.
            totals(0) += Val(EWayRowText(saleTaxRow, "ON AMT(T)"))
            totals(1) += Val(EWayRowText(saleTaxRow, "CGST"))
            totals(2) += Val(EWayRowText(saleTaxRow, "SGST"))
            totals(3) += Val(EWayRowText(saleTaxRow, "IGST"))
        Next

        ' Item rows are grouped in query order, and that order later sets itemNo.
        For Each itemDetailRow As DataRow In dtIS.Rows
            Dim invKey As String = EWayRowText(itemDetailRow, "invno")
            If Not itemRowsByInvoice.ContainsKey(invKey) Then
                itemRowsByInvoice(invKey) = New List(Of DataRow)()
            End If
            itemRowsByInvoice(invKey).Add(itemDetailRow)
        Next

        For Each saleTaxRow As DataRow In dtSaleTax.Rows
            Dim invKey As String = EWayRowText(saleTaxRow, "invno")
            Dim prodKey As String = EWayRowText(saleTaxRow, "pno1")
            Dim lookupKey As String = invKey & "|" & prodKey

            ' The first tax row per invoice|product wins and later duplicates are skipped,
            ' although every duplicate still counts in the invoice totals. For example, if product
            ' P1 appears twice in invoice 12 with taxable amounts 100 and 50, totalValue includes
            ' 150 but each P1 item line shows 100.
            If lookupKey = "|" OrElse taxRowsByInvoiceProduct.ContainsKey(lookupKey) Then
                Continue For
            End If

            taxRowsByInvoiceProduct.Add(lookupKey, saleTaxRow)
        Next

        ' A validation failure does not stop generation. The message is only stored for the
        ' caller.
        Dim validationWarning As String = ValidateEWayBillData(dtCom1, ds, dtIS, dtSaleTax)
        If validationWarning <> "" Then
            LastEWayValidationWarning = validationWarning
        End If

        ' Without the wrapper, the output is just the bill objects joined by ", ", which is a bare
        ' object when there is a single invoice.
        If useBillListWrapper Then
            sb.Append("{")
            sb.Append("""version"":""1.0.0918"",")
            sb.Append("""billLists"":[")
        End If
        If Not ProgBar Is Nothing Then
            tssTitle.Visible = True
            tssTitle.Text = "Converting To EWay Bill. Please Wait..."
            ProgBar.Visible = True
            tssProPer.Visible = True
            ProgBar.Maximum = ds.Rows.Count
        End If

        ' Each header row becomes one bill object.
        For count As Integer = 0 To ds.Rows.Count - 1
            sb.Append("{")
            sb.Append("""userGstin"":" & EWayJsonText(dtCom1.Rows(0)("bstno")) & ",")
            sb.Append("""supplyType"":" & """O"",")
            sb.Append("""subSupplyType"":" & EWayJsonText("1") & ",")
            sb.Append("""subSupplyDesc"":" & EWayJsonText("") & ",")

            If PrintType.ToUpper = "SALE" Then
                ' InvoiceType 1 gives docType INV, and any other value gives BIL.
                If ds.Rows(count)("InvoiceType") = 1 Then
                    sb.Append("""docType"":" & """INV"",")
                Else
                    sb.Append("""docType"":" & """BIL"",")
                End If
            ElseIf PrintType.ToUpper = "CREDIT NOTE" Then
                sb.Append("""docType"":" & """CRN"",")
            ElseIf PrintType.ToUpper = "DEBIT NOTE" Then
                sb.Append("""docType"":" & """DBN"",")
            End If
            sb.Append("""docNo"":" & EWayJsonText(ds.Rows(count)("invno")) & ",")
            sb.Append("""docDate"":" & EWayJsonText(Format(ds.Rows(count)("invdate"), "dd/MM/yyyy")) & ",")
            sb.Append("""transactionType"":" & 1 & ",")

            sb.Append("""fromGstin"": " & EWayJsonText(dtCom1.Rows(0)("bstno")) & ",")
            sb.Append("""fromTrdName"":" & EWayJsonText(dtCom1.Rows(0)("name")) & ",")
            sb.Append("""fromAddr1"":" & EWayJsonText(dtCom1.Rows(0)("address1")) & ",")
            sb.Append("""fromAddr2"":" & EWayJsonText(dtCom1.Rows(0)("address2")) & ",")
            sb.Append("""fromPlace"":" & EWayJsonText(dtCom1.Rows(0)("city")) & ",")
            ' Pincodes and state codes are written unquoted, as raw ToString text, so the JSON
            ' stays valid only when these columns hold numbers. The actual state codes repeat the
            ' registered ones.
            sb.Append("""fromPincode"":" & dtCom1.Rows(0)("pincode").ToString & ",")
            sb.Append("""fromStateCode"":" & dtCom1.Rows(0)("statecode").ToString & ",")
            sb.Append("""actFromStateCode"":" & dtCom1.Rows(0)("statecode").ToString & ",")
            sb.Append("""toGstin"":" & EWayJsonText(ds.Rows(count)("bstno")) & ",")
            sb.Append("""toTrdName"":" & EWayJsonText(ds.Rows(count)("pname")) & ",")
            sb.Append("""toAddr1"":" & EWayJsonText(ds.Rows(count)("address1")) & ",")
            sb.Append("""toAddr2"":" & EWayJsonText(ds.Rows(count)("address2")) & ",")
            sb.Append("""toPlace"":" & EWayJsonText(ds.Rows(count)("city")) & ",")
            sb.Append("""toPincode"":" & ds.Rows(count)("pincode").ToString & ",")
            sb.Append("""toStateCode"":" & ds.Rows(count)("statecode").ToString & ",")
            sb.Append("""actToStateCode"":" & ds.Rows(count)("statecode").ToString & ",")
            Dim invNoForTaxTotals As String = EWayRowText(ds.Rows(count), "invno")
            Dim invoiceTotalValue As Decimal = 0D
            Dim invoiceCgstValue As Decimal = 0D
            Dim invoiceSgstValue As Decimal = 0D
            Dim invoiceIgstValue As Decimal = 0D

            ' An invoice with no tax rows keeps zero tax totals.
            If taxTotalsByInvoice.ContainsKey(invNoForTaxTotals) Then
                Dim totals As Decimal() = taxTotalsByInvoice(invNoForTaxTotals)
                invoiceTotalValue = totals(0)
                invoiceCgstValue = totals(1)
                invoiceSgstValue = totals(2)
                invoiceIgstValue = totals(3)
            End If

            sb.Append("""totalValue"":" & invoiceTotalValue & ",")
            sb.Append("""cgstValue"":" & invoiceCgstValue & ",")
            sb.Append("""sgstValue"":" & invoiceSgstValue & ",")
            sb.Append("""igstValue"":" & invoiceIgstValue & ",")

            sb.Append("""cessValue"":" & 0 & ",")
            sb.Append("""cessNonAdvolValue"":" & 0 & ",")
            sb.Append("""otherValue"":" & 0 & ",")

            ' totInvValue comes from the header's gross column and not from the tax totals, so it
            ' can differ from totalValue plus taxes.
            sb.Append("""totInvValue"":" & ds.Rows(count)("gross") & ",")

            ' Val turns a blank or non-numeric mode or distance into 0.
            sb.Append("""transMode"":" & Val(ds.Rows(count)("TransModeNo").ToString) & ",")
            sb.Append("""transDistance"":" & Val(ds.Rows(count)("PartyDistanceInKM").ToString) & ",")
            sb.Append("""transporterName"": " & EWayJsonText(ds.Rows(count)("transport")) & ",")
            sb.Append("""transporterId"":" & EWayJsonText(EWayTransporterId(ds.Rows(count)("TransGstin"), ds.Rows(count)("transId"))) & ",")
            Dim transDocNo As String = EWayRowText(ds.Rows(count), "lrno")
            sb.Append("""transDocNo"":" & EWayJsonText(transDocNo) & ",")
            ' A transport document date is written only when an LR number exists and lrdate parses
            ' as a date. Otherwise it is an empty string.
            If transDocNo <> "" AndAlso IsDate(ds.Rows(count)("lrdate")) Then
                sb.Append("""transDocDate"":" & EWayJsonText(Format(ds.Rows(count)("lrdate"), "dd/MM/yyyy")) & ",")
            Else
                sb.Append("""transDocDate"":"""",")
            End If
            sb.Append("""vehicleNo"":" & EWayJsonText(ds.Rows(count)("vehicleno")) & ",")
            sb.Append("""vehicleType"":" & """R"",")

            sb.Append("""itemList"":[")
            Dim itemRows As New List(Of DataRow)
            ' TryGetValue sets itemRows to Nothing when the invoice has no items, so the next line
            ' restores an empty list and the bill gets an empty itemList.
            itemRowsByInvoice.TryGetValue(EWayRowText(ds.Rows(count), "invno"), itemRows)
            If itemRows Is Nothing Then itemRows = New List(Of DataRow)()

            For itemindex As Integer = 0 To itemRows.Count - 1
                Dim itemDetailRow As DataRow = itemRows(itemindex)
                Dim saleTaxRow As DataRow = Nothing
                ' This builds the same invoice|product key shape as the index above, using the
                ' header's invno and the item's pno1.
                Dim taxLookup As String = EWayRowText(ds.Rows(count), "invno") & "|" & EWayRowText(itemDetailRow, "pno1")

                If taxRowsByInvoiceProduct.ContainsKey(taxLookup) Then
                    saleTaxRow = taxRowsByInvoiceProduct(taxLookup)
                End If

                Dim itemTaxableValue As Decimal = 0D
                Dim itemSgstValue As Decimal = 0D
                Dim itemCessValue As Decimal = 0D

                ' Items with no tax row keep taxable, SGST and cess at 0.
                If saleTaxRow IsNot Nothing Then
                    itemTaxableValue = Val(EWayRowText(saleTaxRow, "ON AMT(T)"))
                    itemSgstValue = Val(EWayRowText(saleTaxRow, "SGST"))
                    itemCessValue = Val(EWayRowText(saleTaxRow, "CESS"))
                End If

                sb.Append("{")
                sb.Append("""itemNo"":" & itemindex + 1 & ",")
                sb.Append("""productName"":" & EWayJsonText(itemDetailRow("pname")) & ",")
                sb.Append("""productDesc"":" & EWayJsonText(itemDetailRow("pname")) & ",")
                sb.Append("""hsnCode"":" & EWayJsonText(itemDetailRow("prodpack")) & ",")
                sb.Append("""quantity"":" & itemDetailRow("qty") & ",")
                sb.Append("""qtyUnit"":" & EWayJsonText(EWayUnitCode(itemDetailRow("unitname"))) & ",")

                'Changes For EWay Bill
                'taxableAmount was not rounded [as GST in the criteria of rounding. GST does not use 0.5 logic for rounding. We have to follow GST rounding.]
                sb.Append("""taxableAmount"":" & itemTaxableValue & ",")
                ' A positive SGST amount marks an intra-state line, so the taxplan percent goes
                ' into both sgstRate and cgstRate and igstRate is 0. Otherwise the whole percent
                ' goes to igstRate. For example, percent 9 with SGST 45 gives 9/9/0, while the
                ' same item with no tax row gives 0/0/9.
                If itemSgstValue > 0D Then
                    sb.Append("""sgstRate"":" & itemDetailRow("percent") & ",")
                    sb.Append("""cgstRate"":" & itemDetailRow("percent") & ",")
                    sb.Append("""igstRate"":" & 0 & ",")
                Else
                    sb.Append("""sgstRate"":" & 0 & ",")
                    sb.Append("""cgstRate"":" & 0 & ",")
                    sb.Append("""igstRate"":" & itemDetailRow("percent") & ",")
                End If
                ' cessRate receives the CESS column of the tax row as it stands.
                sb.Append("""cessRate"":" & itemCessValue & ",")
                sb.Append("""cessNonAdvol"":" & 0)

                ' Every item except the last gets a trailing comma.
                If itemindex <= itemRows.Count - 2 Then
                    sb.Append("},")
                Else
                    sb.Append("}")
                End If
            Next

            sb.Append("]")

            ' Bills are separated by "}, ", and the last bill closes without a separator.
            If count < ds.Rows.Count - 1 Then
                sb.Append("}, ")
            Else
                sb.Append("}")
            End If

            If Not ProgBar Is Nothing Then
                ProgBar.Value = count + 1
                ' For example, with 3 bills, after the second the figure is 200/3 = 66.67, which
                ' CInt rounds to 67. DoEvents lets the status strip repaint during the loop.
                Dim j As Integer = CInt(((count + 1) * 100) / ds.Rows.Count)
                tssProPer.Text = j.ToString & "% Completed."
                Application.DoEvents()
            End If
        Next

        If useBillListWrapper Then
            sb.Append("]")
            sb.Append("}")
        End If


        ' Both folder levels are created when missing, before any write.
        Dim Symbol As String = Application.StartupPath & "\OPERATION"
        If Not Directory.Exists(Symbol) Then
            Directory.CreateDirectory(Symbol)
        End If

        Symbol = Application.StartupPath & "\OPERATION\EWAYBILL"
        If Not Directory.Exists(Symbol) Then
            Directory.CreateDirectory(Symbol)
        End If
        ' generatedJson is set even when writeJsonFile is False, so callers can use the text
        ' without touching disk.
        generatedJson = sb.ToString()
        If writeJsonFile Then
            ' The file name is fixed, so each run overwrites the previous output.
            File.WriteAllText(Symbol & "\GSTRJSON.json", sb.ToString())
        End If

        ' This hides and resets the same controls shown before the loop, leaving the status strip
        ' as it was for the next call.
        If Not ProgBar Is Nothing Then
            tssTitle.Text = ""
            tssTitle.Visible = False
            tssProPer.Text = ""
            tssProPer.Visible = False
            ProgBar.Value = 0
            ProgBar.Visible = False
        End If

        ' The count includes invoices whose itemList came out empty.
        Return ds.Rows.Count
    End Function
#End Region

End Class
