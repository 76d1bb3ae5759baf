' Turns the rows ticked in DataGridView1's first column into export or messaging work, choosing
' the kind of document from the text of cmb_PrintType. XmlFunction gathers the column-2 values of
' all ticked rows into one comma-separated list and hands it to a single XML export call on
' clsPmsToTallyExport or TallymasterExport, reporting progress through tspProg, tssProgPer and
' tssMsg. SMSFunction instead handles ticked rows one at a time, passing each value to a per-type
' SMS or mail routine. Both methods untick each row as they take it, so a later run only sees rows
' that were ticked again.
Imports System.IO
Imports System.Windows.Forms.Application
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports Microsoft.Office.Interop
Imports CrystalDecisions.Windows.Forms

Imports System.Data.OleDb
Imports PS = PMSPASSWORD.StringCipher
Imports AES = PMSPASSWORD.propertyCipher
Imports System.Drawing.Printing
Imports System.ServiceProcess
Imports ADODB
Imports PmsSmEss
Imports PmsCommonConn
Imports System.Net.Mail

Imports Newtonsoft.Json
Imports System.Net.Http

Imports System.Security.Cryptography
Imports System.Web
Partial Friend Class PrintSelectSeries
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds the XML export for the current print type. isInventory is forwarded to the voucher
    ''' exporters, except that "SALE WITH PRODUCT" always passes True. Every comparison upper-cases
    ''' the combo text, so its case does not matter. Under On Error Resume Next any runtime error
    ''' moves on to the next statement rather than leaving the method, so the status and visibility
    ''' resets at the end of each branch still run after a failed step.
    ''' </summary>
    Private Sub XmlFunction(ByVal isInventory As Boolean)
        On Error Resume Next
        ' Of the counters declared here, only sucSale and sucPurchase ever reach the user, and
        ' only in the account ledger status message.
        Dim sucSale As Integer = 0
        Dim sucPurchase As Integer = 0
        Dim rCnt As Integer = 0
        Dim exSelect As String = "SMS"
        Dim selectdPrintList As String = String.Empty
        Dim tallyExpt As New clsPmsToTallyExport
        Dim exportOk As Integer = 0
        ' sts starts False and is assigned only by the ledger, default account and product export
        ' calls, each made after its row loop. Every loop test of sts therefore sees False and
        ' adds to sucPurchase.
        Dim sts As Boolean
        ' Sale and sale-with-product share one path and differ only in the inventory flag passed
        ' to dmCreateTallyXmlForSalesVoucher.
        If cmb_PrintType.Text.ToUpper = "SALE" Or cmb_PrintType.Text.ToUpper = "SALE WITH PRODUCT" Then
            tssMsg.Text = "Wait... Working..."
            tspProg.Visible = True
            tssProgPer.Visible = True
            tssProgPer.Text = ""
            tspProg.Minimum = 0
            ' Maximum is the last row index so that a row index fits as a progress value. This
            ' loop sets no progress itself; the exporter receives tspProg and tssProgPer and can
            ' drive them.
            tspProg.Maximum = DataGridView1.RowCount - 1
            For i As Integer = 0 To DataGridView1.RowCount - 1
                ' Cells(0) holds the tick box, and comparing it to True relies on late-bound
                ' conversion of the cell's Object value. Unticking here consumes the row even if
                ' the export later fails.
                If DataGridView1.Rows(i).Cells(0).Value = True Then
                    DataGridView1.Rows(i).Cells(0).Value = False
                    If selectdPrintList = "" Then
                        ' Each key is wrapped in single quotes and joined by commas, e.g. ticked
                        ' rows holding S1 and S2 give 'S1','S2'.
                        selectdPrintList = "'" & DataGridView1.Rows(i).Cells(2).Value.ToString & "'"
                    Else
                        selectdPrintList = selectdPrintList & ",'" & DataGridView1.Rows(i).Cells(2).Value.ToString & "'"
                    End If
                End If
            Next
            ' With nothing ticked the exporter is never called and exportOk stays 0.
            If selectdPrintList <> "" Then
                If cmb_PrintType.Text.ToUpper = "SALE WITH PRODUCT" Then
                    'export qry
                    exportOk = tallyExpt.dmCreateTallyXmlForSalesVoucher(selectdPrintList, True, False, tspProg, tssProgPer)
                Else
                    'export qry
                    exportOk = tallyExpt.dmCreateTallyXmlForSalesVoucher(selectdPrintList, isInventory, False, tspProg, tssProgPer)
                End If
            End If
            If exportOk > 0 Then
                If rbXmlFile.Checked = True Then
                    exSelect = "Export To Tally "
                End If
            End If
            ' Hides the progress controls and shows the tick column again, whatever the export
            ' returned.
            tspProg.Visible = False
            tssProgPer.Text = ""
            tssProgPer.Visible = False
            DataGridView1.Columns(0).Visible = True
        ElseIf cmb_PrintType.Text.ToUpper = "PURCHASE" Then
            tssMsg.Text = "Wait... Working..."
            tspProg.Visible = True
            tssProgPer.Visible = True
            tssProgPer.Text = ""
            tspProg.Minimum = 0
            tspProg.Maximum = DataGridView1.RowCount - 1
            ' Unlike the sale loop, this loop also advances tspProg and the percentage text for
            ' each ticked row.
            For i As Integer = 0 To DataGridView1.RowCount - 1
                If DataGridView1.Rows(i).Cells(0).Value = True Then
                    DataGridView1.Rows(i).Cells(0).Value = False
                    If selectdPrintList = "" Then
                        selectdPrintList = "'" & DataGridView1.Rows(i).Cells(2).Value.ToString & "'"
                    Else
                        selectdPrintList = selectdPrintList & ",'" & DataGridView1.Rows(i).Cells(2).Value.ToString & "'"
                    End If
                    If sts = True Then
                        sucSale = sucSale + 1
                    Else
                        sucPurchase = sucPurchase + 1
                    End If
                    tspProg.Value = i
                    ' The percentage follows grid position, not the count of ticked rows. The /
                    ' operator divides as Double and CInt rounds half to even, so i = 2 with 8
                    ' rows gives 300 / 8 = 37.5, shown as 38%.
                    Dim per As Integer = CInt(((i + 1) * 100) / DataGridView1.RowCount)
                    tssProgPer.Text = per.ToString & "% Completed."
                    ' DoEvents lets the status strip repaint during the loop, and it also
                    ' processes any other queued user input while the loop is still running.
                    Application.DoEvents()
                    rCnt = rCnt + 1
                End If
            Next
            ' The purchase exporter receives the same quoted list format as the sales exporter.
            If selectdPrintList <> "" Then
                'export qry
                exportOk = tallyExpt.pmsCreateXmlForpurchasevoucher(selectdPrintList, isInventory, False, tspProg, tssProgPer)
            End If
            If exportOk > 0 Then
                If rbCSVFile.Checked = True Then
                    exSelect = "Export To Tally "
                End If
            End If
            tspProg.Visible = False
            tssProgPer.Text = ""
            tssProgPer.Visible = False
            DataGridView1.Columns(0).Visible = True
        ElseIf cmb_PrintType.Text.ToUpper = "ACCOUNT LEDGER" Then
            tssMsg.Text = "Wait... Working..."
            tspProg.Visible = True
            tssProgPer.Visible = True
            tssProgPer.Text = ""
            tspProg.Minimum = 0
            tspProg.Maximum = DataGridView1.RowCount - 1
            ' Ledger keys are joined without quotes, e.g. L1,L2, and go to
            ' TallymasterExport.createPartyLedgerXml rather than to the voucher exporter. This
            ' loop moves no progress bar.
            Dim localSms As New TallymasterExport
            For i As Integer = 0 To DataGridView1.RowCount - 1
                If DataGridView1.Rows(i).Cells(0).Value = True Then
                    DataGridView1.Rows(i).Cells(0).Value = False
                    If selectdPrintList = "" Then
                        selectdPrintList = DataGridView1.Rows(i).Cells(2).Value.ToString
                    Else
                        selectdPrintList = selectdPrintList & "," & DataGridView1.Rows(i).Cells(2).Value.ToString
                    End If
                    ' sucSale counts the ticked rows, and that count is what the status message
                    ' reports as successes.
                    sucSale = sucSale + 1
                End If
            Next
            'export qry
            sts = localSms.createPartyLedgerXml(selectdPrintList, False)
            If rCnt > 0 Then
                If rbXmlFile.Checked = True Then
                    exSelect = "Export To Tally "
                End If
            End If
            If sucPurchase > 0 Then
                ' The message names a fixed file, ledgerMaster.xml under OPERATION\TALLYXML in the
                ' startup folder. A failure count is added only when sucPurchase is above zero.
                tssMsg.Text = "Total XML Export For " & cmb_PrintType.Text.ToUpper & ": Success: " & sucSale.ToString & ", Failed: " & sucPurchase.ToString & ". Path: " & Application.StartupPath & "\OPERATION\TALLYXML\ledgerMaster.xml"
            Else
                tssMsg.Text = "Total XML Export For " & cmb_PrintType.Text.ToUpper & ": Success: " & sucSale.ToString & ". Path: " & Application.StartupPath & "\OPERATION\TALLYXML\ledgerMaster.xml"
            End If
            tspProg.Visible = False
            tssProgPer.Text = ""
            tssProgPer.Visible = False
            DataGridView1.Columns(0).Visible = True
        ElseIf cmb_PrintType.Text.ToUpper = "DEFAULT ACCOUNT" Then
            tssMsg.Text = "Wait... Working..."

            ' Default accounts need no selection. pmsCreateXmlForMaster is called once, and its
            ' Boolean result chooses between the DEFMASTER.xml path message and a failure message
            ' box.
            Dim localSms As New TallymasterExport
            sts = localSms.pmsCreateXmlForMaster(False)
            tspProg.Visible = False
            tssProgPer.Text = ""
            tssProgPer.Visible = False
            If sts = True Then
                tssMsg.Text = "Default Account Export To " & Application.StartupPath & "\OPERATION\TALLYXML\DEFMASTER.xml"
            Else
                tssMsg.Text = "Default Account Export To Tally Failed. Try Again."
                MsgBox("Default Account Export To Tally Failed. Try Again.", MsgBoxStyle.Information, "Export To Tally")
            End If

        ElseIf cmb_PrintType.Text.ToUpper = "PRODUCT" Then
            tssMsg.Text = "Wait... Working..."
            Dim localSms As New TallymasterExport
            ' pCnt limits how many products go into one filter.
            Dim pCnt As Integer = 0
            selectdPrintList = ""
            For i As Integer = 0 To DataGridView1.RowCount - 1
                If DataGridView1.Rows(i).Cells(0).Value = True Then
                    DataGridView1.Rows(i).Cells(0).Value = False
                    ' The check runs before counting, so 21 rows are accepted. The 22nd ticked row
                    ' finds pCnt = 21, clears the list and leaves the loop. Later ticked rows stay
                    ' ticked, and an empty filter goes to the exporter.
                    If pCnt > 20 Then
                        selectdPrintList = ""
                        Exit For
                    Else
                        pCnt = pCnt + 1
                    End If

                    If selectdPrintList = "" Then
                        ' Product keys are joined unquoted, e.g. 101,102.
                        selectdPrintList = DataGridView1.Rows(i).Cells(2).Value.ToString & ""
                    Else
                        selectdPrintList = selectdPrintList & "," & DataGridView1.Rows(i).Cells(2).Value.ToString & ""
                    End If
                    If sts = True Then
                        sucSale = sucSale + 1
                    Else
                        sucPurchase = sucPurchase + 1
                    End If
                    tspProg.Value = i
                    Dim per As Integer = CInt(((i + 1) * 100) / DataGridView1.RowCount)
                    tssProgPer.Text = per.ToString & "% Completed."
                    Application.DoEvents()
                    rCnt = rCnt + 1
                End If
            Next

            If selectdPrintList <> "" Then
                ' The list becomes a where clause on p.pno1, e.g. "where p.pno1 in(101,102)". With
                ' no ticked rows the empty string is passed unchanged.
                selectdPrintList = "where p.pno1 in(" & selectdPrintList & ")"
            End If
            ' On a False result the user gets both a status message and a message box.
            sts = localSms.pmsCreateXmlForProduct(selectdPrintList, False)
            tspProg.Visible = False
            tssProgPer.Text = ""
            tssProgPer.Visible = False
            If sts = True Then
                tssMsg.Text = "Product Master Export To " & Application.StartupPath & "\OPERATION\TALLYXML\PRODMASTER.xml"
            Else
                tssMsg.Text = "Product Master Export To Tally Failed. Try Again."
                MsgBox("Product Master Export To Tally Failed. Try Again.", MsgBoxStyle.Information, "Export To Tally")
            End If

        ElseIf cmb_PrintType.Text.ToUpper = "CREDIT NOTE" Then
            ' Credit notes follow the purchase pattern: a quoted list, per-row progress, then a
            ' single pmsCreateXmlForCreditNote call.
            tssMsg.Text = "Wait... Working..."
            tspProg.Visible = True
            tssProgPer.Visible = True
            tssProgPer.Text = ""
            tspProg.Minimum = 0
            tspProg.Maximum = DataGridView1.RowCount - 1
            For i As Integer = 0 To DataGridView1.RowCount - 1
                If DataGridView1.Rows(i).Cells(0).Value = True Then
                    DataGridView1.Rows(i).Cells(0).Value = False
                    If selectdPrintList = "" Then
                        selectdPrintList = "'" & DataGridView1.Rows(i).Cells(2).Value.ToString & "'"
                    Else
                        selectdPrintList = selectdPrintList & ",'" & DataGridView1.Rows(i).Cells(2).Value.ToString & "'"
                    End If
                    If sts = True Then
                        sucSale = sucSale + 1
                    Else
                        sucPurchase = sucPurchase + 1
                    End If
                    tspProg.Value = i
                    Dim per As Integer = CInt(((i + 1) * 100) / DataGridView1.RowCount)
                    tssProgPer.Text = per.ToString & "% Completed."
                    Application.DoEvents()
                    rCnt = rCnt + 1
                End If
            Next
            If selectdPrintList <> "" Then
                'export qry
                exportOk = tallyExpt.pmsCreateXmlForCreditNote(selectdPrintList, isInventory, False, tspProg, tssProgPer)
            End If
            If exportOk > 0 Then
                If rbXmlFile.Checked = True Then
                    exSelect = "Export To Tally "
                End If
            End If
            tspProg.Visible = False
            tssProgPer.Text = ""
            tssProgPer.Visible = False
            DataGridView1.Columns(0).Visible = True
        ElseIf cmb_PrintType.Text.ToUpper = "DEBIT NOTE" Then
            ' Debit notes repeat the credit note steps but export through
            ' pmsCreateXmlForDebitNote.
            tssMsg.Text = "Wait... Working..."
            tspProg.Visible = True
            tssProgPer.Visible = True
            tssProgPer.Text = ""
            tspProg.Minimum = 0
            tspProg.Maximum = DataGridView1.RowCount - 1
            For i As Integer = 0 To DataGridView1.RowCount - 1
                If DataGridView1.Rows(i).Cells(0).Value = True Then
                    DataGridView1.Rows(i).Cells(0).Value = False
                    If selectdPrintList = "" Then
                        selectdPrintList = "'" & DataGridView1.Rows(i).Cells(2).Value.ToString & "'"
                    Else
                        selectdPrintList = selectdPrintList & ",'" & DataGridView1.Rows(i).Cells(2).Value.ToString & "'"
                    End If
                    If sts = True Then
                        sucSale = sucSale + 1
                    Else
                        sucPurchase = sucPurchase + 1
                    End If
                    tspProg.Value = i
                    Dim per As Integer = CInt(((i + 1) * 100) / DataGridView1.RowCount)
                    tssProgPer.Text = per.ToString & "% Completed."
                    Application.DoEvents()
                    rCnt = rCnt + 1
                End If
            Next
            If selectdPrintList <> "" Then
                'export qry
                exportOk = tallyExpt.pmsCreateXmlForDebitNote(selectdPrintList, isInventory, False, tspProg, tssProgPer)
            End If
            If exportOk > 0 Then
                If rbXmlFile.Checked = True Then
                    exSelect = "Export To Tally "
                End If
            End If
            tspProg.Visible = False
            tssProgPer.Text = ""
            tssProgPer.Visible = False
            DataGridView1.Columns(0).Visible = True
        ElseIf cmb_PrintType.Text.ToUpper = "PAYMENT VOUCHER" Then
            ' The payment voucher, journal and money receipt branches all call
            ' pmsCreateXmlForVoucher. Its first argument, VOUCHER here and JOURNAL and MONEY
            ' below, selects the kind of voucher.
            tssMsg.Text = "Wait... Working..."
            tspProg.Visible = True
            tssProgPer.Visible = True
            tssProgPer.Text = ""
            tspProg.Minimum = 0
            tspProg.Maximum = DataGridView1.RowCount - 1
            For i As Integer = 0 To DataGridView1.RowCount - 1
                If DataGridView1.Rows(i).Cells(0).Value = True Then
                    DataGridView1.Rows(i).Cells(0).Value = False
                    If selectdPrintList = "" Then
                        selectdPrintList = "'" & DataGridView1.Rows(i).Cells(2).Value.ToString & "'"
                    Else
                        selectdPrintList = selectdPrintList & ",'" & DataGridView1.Rows(i).Cells(2).Value.ToString & "'"
                    End If
                    If sts = True Then
                        sucSale = sucSale + 1
                    Else
                        sucPurchase = sucPurchase + 1
                    End If
                    tspProg.Value = i
                    Dim per As Integer = CInt(((i + 1) * 100) / DataGridView1.RowCount)
                    tssProgPer.Text = per.ToString & "% Completed."
                    Application.DoEvents()
                    rCnt = rCnt + 1
                End If
            Next
            If selectdPrintList <> "" Then
                'export qry
                exportOk = tallyExpt.pmsCreateXmlForVoucher("VOUCHER", selectdPrintList, isInventory, False, tspProg, tssProgPer)
            End If
            If exportOk > 0 Then
                If rbXmlFile.Checked = True Then
                    exSelect = "Export To Tally "
                End If
            End If
            tspProg.Visible = False
            tssProgPer.Text = ""
            tssProgPer.Visible = False
            DataGridView1.Columns(0).Visible = True
        ElseIf cmb_PrintType.Text.ToUpper = "JOURNAL" Then
            ' Same steps as the payment voucher branch, with JOURNAL as the voucher kind.
            tssMsg.Text = "Wait... Working..."
            tspProg.Visible = True
            tssProgPer.Visible = True
            tssProgPer.Text = ""
            tspProg.Minimum = 0
            tspProg.Maximum = DataGridView1.RowCount - 1
            For i As Integer = 0 To DataGridView1.RowCount - 1
                If DataGridView1.Rows(i).Cells(0).Value = True Then
                    DataGridView1.Rows(i).Cells(0).Value = False
                    If selectdPrintList = "" Then
                        selectdPrintList = "'" & DataGridView1.Rows(i).Cells(2).Value.ToString & "'"
                    Else
                        selectdPrintList = selectdPrintList & ",'" & DataGridView1.Rows(i).Cells(2).Value.ToString & "'"
                    End If
                    If sts = True Then
                        sucSale = sucSale + 1
                    Else
                        sucPurchase = sucPurchase + 1
                    End If
                    tspProg.Value = i
                    Dim per As Integer = CInt(((i + 1) * 100) / DataGridView1.RowCount)
                    tssProgPer.Text = per.ToString & "% Completed."
                    Application.DoEvents()
                    rCnt = rCnt + 1
                End If
            Next
            If selectdPrintList <> "" Then
                'export qry
                exportOk = tallyExpt.pmsCreateXmlForVoucher("JOURNAL", selectdPrintList, isInventory, False, tspProg, tssProgPer)
            End If
            If exportOk > 0 Then
                If rbXmlFile.Checked = True Then
                    exSelect = "Export To Tally "
                End If
            End If
            tspProg.Visible = False
            tssProgPer.Text = ""
            tssProgPer.Visible = False
            DataGridView1.Columns(0).Visible = True
        ElseIf cmb_PrintType.Text.ToUpper = "MONEY RECEIPT" Then
            ' Same steps again, with MONEY as the voucher kind.
            tssMsg.Text = "Wait... Working..."
            tspProg.Visible = True
            tssProgPer.Visible = True
            tssProgPer.Text = ""
            tspProg.Minimum = 0
            tspProg.Maximum = DataGridView1.RowCount - 1
            For i As Integer = 0 To DataGridView1.RowCount - 1
                If DataGridView1.Rows(i).Cells(0).Value = True Then
                    DataGridView1.Rows(i).Cells(0).Value = False
                    If selectdPrintList = "" Then
                        selectdPrintList = "'" & DataGridView1.Rows(i).Cells(2).Value.ToString & "'"
                    Else
                        selectdPrintList = selectdPrintList & ",'" & DataGridView1.Rows(i).Cells(2).Value.ToString & "'"
                    End If
                    If sts = True Then
                        sucSale = sucSale + 1
                    Else
                        sucPurchase = sucPurchase + 1
                    End If
                    tspProg.Value = i
                    Dim per As Integer = CInt(((i + 1) * 100) / DataGridView1.RowCount)
                    tssProgPer.Text = per.ToString & "% Completed."
                    Application.DoEvents()
                    rCnt = rCnt + 1
                End If
            Next
            If selectdPrintList <> "" Then
                'export qry
                exportOk = tallyExpt.pmsCreateXmlForVoucher("MONEY", selectdPrintList, isInventory, False, tspProg, tssProgPer)
            End If
            If exportOk > 0 Then
                If rbXmlFile.Checked = True Then
                    exSelect = "Export To Tally "
                End If
            End If
            tspProg.Visible = False
            tssProgPer.Text = ""
            tssProgPer.Visible = False
            DataGridView1.Columns(0).Visible = True
        End If
    End Sub
    ''' <summary>
    ''' Handles ticked rows one by one for SMS or mail. The completion message says the output lands
    ''' under OPERATION\MAILDOC or OPERATION\SMSMAIL.
    ''' </summary>
    Private Sub SMSFunction()
        On Error Resume Next
        Dim sucSMS As Integer = 0
        Dim smsSelect As String = "SMS"
        Dim qntyFileType As Integer = 0
        ' qntyFileType tells the per-type routines the attachment format: 1 for PDF, 2 for CSV, 3
        ' for a blank format box. It is 0 for any other text, such as lower-case "pdf", or when
        ' mail is not chosen.
        If rbMail.Checked = True Then
            If txtFileformate.Text = "PDF" Then

                qntyFileType = 1
            ElseIf txtFileformate.Text = "CSV" Then
                qntyFileType = 2
            ElseIf txtFileformate.Text = "" Then
                qntyFileType = 3
            End If
        End If

        ' Each ticked row is processed on its own, passing its column-2 value without quotes.
        For i As Integer = 0 To DataGridView1.Rows.Count - 1
            Dim selectdPrintList As String = String.Empty
            If DataGridView1.Rows(i).Cells(0).Value = True Then
                DataGridView1.Rows(i).Cells(0).Value = False
                selectdPrintList = DataGridView1.Rows(i).Cells(2).Value.ToString
                ' Only SALE, MONEY, TRANSFER OUT, CREDIT NOTE, QUOTATION and VOUCHER call a
                ' routine. Matching is exact after upper-casing, so "MONEY RECEIPT" would not
                ' match here.
                If cmb_PrintType.Text.ToUpper = "SALE" Then
                    asSMSForSale(selectdPrintList, False, qntyFileType)
                ElseIf cmb_PrintType.Text.ToUpper = "MONEY" Then
                    asSMSForMoney(selectdPrintList, False, qntyFileType)
                ElseIf cmb_PrintType.Text.ToUpper = "TRANSFER OUT" Then
                    asSMSForTOUT(selectdPrintList, False, qntyFileType)
                ElseIf cmb_PrintType.Text.ToUpper = "CREDIT NOTE" Then
                    asSMSForCredit(selectdPrintList, False, qntyFileType)
                ElseIf cmb_PrintType.Text.ToUpper = "QUOTATION" Then
                    asSMSForQuotation(selectdPrintList, False, qntyFileType)
                ElseIf cmb_PrintType.Text.ToUpper = "VOUCHER" Then
                    asSMSForVoucher(selectdPrintList, False, qntyFileType)

                End If
                ' Every ticked row is counted, including rows whose print type matched no routine.
                ' The total is therefore rows taken, not messages confirmed.
                sucSMS = sucSMS + 1
            End If
        Next


        ' The summary appears only when at least one row was taken and rbMail or rbSMS is checked.
        ' The label in the count comes from whichever button is checked.
        If sucSMS > 0 Then
            If rbMail.Checked = True Then
                smsSelect = "MAIL"
                MsgBox("Total " & sucSMS.ToString & " " & smsSelect & " has been generated in OPERATION\MAILDOC.", MsgBoxStyle.Information, "Multi Task")
            ElseIf rbSMS.Checked = True Then
                smsSelect = "SMS"
                MsgBox("Total " & sucSMS.ToString & " " & smsSelect & " has been generated in OPERATION\SMSMAIL.", MsgBoxStyle.Information, "Multi Task")
            End If
        End If

    End Sub

End Class
