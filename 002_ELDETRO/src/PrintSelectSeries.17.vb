' Lists saved documents for printing, messaging, mailing or export. The list is filtered by a date
' range and by optional party, company, headquarter, salesman and series values. Focus handlers
' turn an input lime while it has focus, and most turn it back to white when focus leaves.
' Double-clicking the empty series box opens a selection limited to series of the chosen bill
' type. BtnOk_Click stores the date range in pms.cdt1 and pms.cdt2, then sends the print type to
' one of several listing routines according to the checked output option, and those routines fill
' DataGridView1. Every handler uses On Error Resume Next, so a failing statement is skipped and
' the handler carries on with the next one.
Imports System.Data.SqlClient
Imports Newtonsoft.Json
Imports ADODB
Imports Newtonsoft.Json.Linq


Partial Friend Class PrintSelectSeries
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs only while the series box is empty. It maps the print type to the BillType code stored
    ''' in BillSeries, for example "CREDIT NOTE" becomes "CDT" and "RETURN TO SUPPLIER" becomes
    ''' "DBT". Print types not listed leave BillType empty, so the query then matches rows whose
    ''' BillType is the empty string.
    ''' </summary>
    Private Sub cmb_series_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmb_series.DoubleClick
        On Error Resume Next
        Dim Sql As String
        Dim strTmpBillType As String = String.Empty
        Dim strCompBillType As String = String.Empty
        Dim gstr_BillType As String = String.Empty
        gstr_BillType = cmb_PrintType.Text
        ' The selection is offered only when the box is empty, so double-clicking a filled box
        ' keeps its current series.
        If cmb_series.Text = "" Then
            Dim BillType = String.Empty
            If cmb_PrintType.Text.ToUpper = "SALE" Then
                BillType = "SALE"
                gstr_BillType = cmb_PrintType.Text
            ElseIf cmb_PrintType.Text.ToUpper = "SAMPLE" Then
                BillType = "SAMPLE"
                gstr_BillType = cmb_PrintType.Text
            ElseIf cmb_PrintType.Text.ToUpper = "CREDIT NOTE" Then
                BillType = "CDT"
                gstr_BillType = cmb_PrintType.Text
            ElseIf cmb_PrintType.Text.ToUpper = "TRANSFER OUT" Then
                BillType = "TOUT"
                gstr_BillType = cmb_PrintType.Text
            ElseIf cmb_PrintType.Text.ToUpper = "QUOTATION" Then
                BillType = "QUOTATION"
                gstr_BillType = cmb_PrintType.Text
            ElseIf cmb_PrintType.Text.ToUpper = "RETURN TO SUPPLIER" Then
                BillType = "DBT"
                gstr_BillType = cmb_PrintType.Text
            End If
            ' BillType is always one of the fixed literals above or empty, so user text never
            ' reaches this query string.
            Sql = "select * from  BillSeries WHERE BillType='" & BillType & "'"
            ' Selection runs before SK_Strvalidate, so the validation works on whatever the
            ' selection left in cmb_series. SK_Strvalidate is given cmb_seriesno and the SerialNo
            ' and SeriesName columns of BillSeries.
            Sk_ModSelection.Sk_Selectionwindow(cmb_series, Sql, "BillSeries", pms.G_Con, txtFileformate, 0)

            SK_Strvalidate(cmb_series, cmb_seriesno, "SerialNo", "SeriesName", "BillSeries", pms.G_Con, "")

        End If
    End Sub

    ''' <summary>
    ''' Highlights the series box and selects its text so typing replaces it. cmb_series_LostFocus
    ''' restores white.
    ''' </summary>
    Private Sub cmb_series_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmb_series.GotFocus
        On Error Resume Next
        cmb_series.SelectAll()
        cmb_series.BackColor = System.Drawing.Color.Lime
    End Sub

    ''' <summary>
    ''' Escape on Command1 sends focus back to the print type box, where a new listing starts.
    ''' </summary>
    Private Sub Command1_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Command1.KeyDown
        On Error Resume Next
        If e.KeyCode = System.Windows.Forms.Keys.Escape Then
            cmb_PrintType.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Same lime highlight for the party box; txt_party_LostFocus restores white.
    ''' </summary>
    Private Sub txt_party_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_party.GotFocus
        On Error Resume Next
        txt_party.SelectAll()
        txt_party.BackColor = System.Drawing.Color.Lime
    End Sub

    Private Sub txt_party_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_party.LostFocus
        On Error Resume Next
        txt_party.BackColor = System.Drawing.Color.White
    End Sub

    ''' <summary>
    ''' Same lime highlight for the company box; txt_company_LostFocus restores white.
    ''' </summary>
    Private Sub txt_company_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_company.GotFocus
        On Error Resume Next
        txt_company.SelectAll()
        txt_company.BackColor = System.Drawing.Color.Lime
    End Sub

    Private Sub txt_company_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_company.LostFocus
        On Error Resume Next
        txt_company.BackColor = System.Drawing.Color.White
    End Sub

    ''' <summary>
    ''' Lime highlight and text selection for the headquarter box.
    ''' </summary>
    Private Sub cmb_hqtr_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmb_hqtr.GotFocus
        On Error Resume Next
        cmb_hqtr.SelectAll()
        cmb_hqtr.BackColor = System.Drawing.Color.Lime
    End Sub
    Private Sub cmb_series_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmb_series.LostFocus
        On Error Resume Next
        cmb_series.BackColor = System.Drawing.Color.White
    End Sub

    Private Sub Printbtn_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Printbtn.KeyDown
        On Error Resume Next
    End Sub

    ''' <summary>
    ''' Builds the record list. It resets the grid, settles the date range and filter numbers, then
    ''' runs one independent If block per output option. Print, SMS and mail share the first block;
    ''' the others cover CSV file, CSV, e-way and e-invoice. The blocks are separate If statements,
    ''' not ElseIf, so the grid holds what the last matching routine produced. Column visibility and
    ''' read-only flags are set afterwards, on whatever columns the routines left.
    ''' </summary>
    Private Sub BtnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnOk.Click
        On Error Resume Next

        Dim strCDT1 As String
        Dim strCDT2 As String

        Dim dtm1 As DateTime
        Dim dtm2 As DateTime

        ' A blank print type empties the grid and leaves before the button caption changes, so the
        ' caption needs no restoring on this path.
        If Me.cmb_PrintType.Text = "" Then
            Me.DataGridView1.DataSource = Nothing
            Me.DataGridView1.Rows.Clear()
            Return
        End If

        ' DoEvents lets the "Wait..." caption paint before the listing query blocks the UI thread.
        ' The caption is set back after the listing is built.
        Me.BtnOk.Text = "Wait..."
        Application.DoEvents()

        Me.DataGridView1.DataSource = Nothing
        Me.DataGridView1.Rows.Clear()

        strCDT1 = String.Empty
        strCDT2 = String.Empty

        Dim bIsTime As Boolean = False

        ' The time window turns on only when txtTime2 holds a date. dtm1 is parsed on its own, and
        ' if txtTime is not a date it keeps the default DateTime value.
        If IsDate(Me.txtTime.Text) = True Then dtm1 = CDate(Me.txtTime.Text)
        If IsDate(Me.txtTime2.Text) = True Then
            dtm2 = CDate(Me.txtTime2.Text)
            bIsTime = True
        End If

        ' The end date comes from Text4, or from the yearto field of Rsd_cm when the mask is
        ' blank. If that conversion fails, Resume Next skips the assignment and pms.cdt2 keeps its
        ' earlier value.
        If DateFormatDll.Module1.IsMaskDateBlank(Text4) = False Then
            pms.cdt2 = CDate(Format(CDate(Text4.Text), "dd/MM/yyyy"))
        Else : pms.cdt2 = CDate(Rsd_cm.Fields("yearto").Value)
        End If

        ' Same fallback for the start date, using the yearfrom field. These shared pms dates are
        ' what every listing call below receives.
        If DateFormatDll.Module1.IsMaskDateBlank(Text3) = False Then
            pms.cdt1 = CDate(Text3.Text)
        Else : pms.cdt1 = CDate(Rsd_cm.Fields("yearfrom").Value)
        End If

        ' Val gives 0 for text without a leading number, so a blank party box gives 0. The Double
        ' result is rounded into the Integer; for example "12.6" gives 13.
        Dim iPartyNo As Integer = Val(Text1.Text)
        Dim iCompNo As Integer = 0
        iCompNo = Val(Txtcomp.Text)
        ' Despite its prefix, iSeriesNo holds the series name text from cmb_series, not the number
        ' in cmb_seriesno.
        Dim iSeriesNo As String = String.Empty
        iSeriesNo = cmb_series.Text

        Dim iHQNo As Integer = 0
        iHQNo = Val(cmb_hqtrno.Text)

        Dim iSalemanno As Integer = 0
        iSalemanno = Val(cmb_salesmanno.Text)

        strCDT1 = Format(pms.cdt1, "MM/dd/yyyy")
        strCDT2 = Format(pms.cdt2, "MM/dd/yyyy")
        ' The one-invoice-per-print option starts hidden. Only the Sale and Lorry Entry branches
        ' show it again, and only when Printbtn is checked.
        Me.cbOneInvoicePerPrint.Visible = False

        If Printbtn.Checked = True Or rbSMS.Checked = True Or rbMail.Checked = True Then

            ' Print types are compared trimmed and upper-cased, so " sale " matches "SALE". Types
            ' with no branch here leave the grid empty.
            If (cmb_PrintType.Text.Trim.ToUpper) = "SALE" Then
                ' When the time window is on, the seventh argument is 1 and the parsed times are
                ' passed. Otherwise it is 0 with DateTime.MinValue for both times.
                If bIsTime = True Then
                    RG_ShowInvoiceDetails("Sale", iSalemanno, iSeriesNo, iHQNo, pms.cdt1, pms.cdt2, 1, dtm1, dtm2, iPartyNo, iCompNo)
                Else
                    RG_ShowInvoiceDetails("Sale", iSalemanno, iSeriesNo, iHQNo, pms.cdt1, pms.cdt2, 0, DateTime.MinValue, DateTime.MinValue, iPartyNo, iCompNo)
                End If
                ' After a Sale listing the party, company, headquarter, series and salesman inputs
                ' are enabled for further filtering.
                Me.txt_party.Enabled = True
                Me.txt_company.Enabled = True
                Me.cmb_hqtr.Enabled = True
                Me.cmb_series.Enabled = True
                Me.cmb_salesman.Enabled = True
                If Printbtn.Checked = True Then
                    Me.cbOneInvoicePerPrint.Visible = True
                    Me.cbOneInvoicePerPrint.Location = New System.Drawing.Point(339, 7)
                Else
                    Me.cbOneInvoicePerPrint.Visible = False
                    Me.cbOneInvoicePerPrint.Location = New System.Drawing.Point(339, 7)

                End If
            ElseIf cmb_PrintType.Text.Trim.ToUpper = "SALE EINVOICE" Then
                ' The e-invoice sale listing ignores every filter and passes zeros and an empty
                ' series; only the date range applies.
                RG_ShowInvoiceDetails("SALE EINVOICE", 0, "", 0, pms.cdt1, pms.cdt2, 0, DateTime.MinValue, DateTime.MinValue, 0, 0)
            ElseIf (cmb_PrintType.Text.Trim.ToUpper) = "SALE EWAY BILL" Then
                ' In this block the e-way list gets True as its last argument. The CSV and e-way
                ' options below call it with False.
                asShowEWayList(pms.cdt1, pms.cdt2, "SALE", True)

            ElseIf (cmb_PrintType.Text.Trim.ToUpper) = "TRANSFER OUT" Then
                If bIsTime = True Then
                    RG_ShowInvoiceDetails("Transfer Out", iSalemanno, iSeriesNo, iHQNo, pms.cdt1, pms.cdt2, 1, dtm1, dtm2, iPartyNo, iCompNo)
                Else
                    RG_ShowInvoiceDetails("Transfer Out", iSalemanno, iSeriesNo, iHQNo, pms.cdt1, pms.cdt2, 0, DateTime.MinValue, DateTime.MinValue, iPartyNo, iCompNo)
                End If
            ElseIf (cmb_PrintType.Text.Trim.ToUpper) = "CREDIT NOTE" Then
                RG_ShowInvoiceDetails("Credit Note", iSalemanno, iSeriesNo, iHQNo, pms.cdt1, pms.cdt2, 0, DateTime.MinValue, DateTime.MinValue, iPartyNo, iCompNo)
            ElseIf (cmb_PrintType.Text.Trim.ToUpper) = "RETURN TO SUPPLIER" Then
                ' Return To Supplier passes 1 as the seventh argument, but with DateTime.MinValue
                ' for both times.
                RG_ShowInvoiceDetails("Return To Supplier", iSalemanno, iSeriesNo, 0, pms.cdt1, pms.cdt2, 1, DateTime.MinValue, DateTime.MinValue, iPartyNo, iCompNo)
            ElseIf (cmb_PrintType.Text.Trim.ToUpper) = "QUOTATION" Then
                RG_ShowInvoiceDetails("Quotation", 0, iSeriesNo, 0, pms.cdt1, pms.cdt2, 0, DateTime.MinValue, DateTime.MinValue, iPartyNo, iCompNo)

            ElseIf (cmb_PrintType.Text.Trim.ToUpper) = "SAMPLE" Then
                RG_ShowInvoiceDetails("Sample", 0, iSeriesNo, iHQNo, pms.cdt1, pms.cdt2, 0, DateTime.MinValue, DateTime.MinValue, iPartyNo, iCompNo)
            ElseIf (cmb_PrintType.Text.Trim.ToUpper) = "PURCHASE" Then
                RG_ShowInvoiceDetails("Purchase", 0, "", 0, pms.cdt1, pms.cdt2, 0, DateTime.MinValue, DateTime.MinValue, iPartyNo, iCompNo)
            ElseIf (cmb_PrintType.Text.Trim.ToUpper) = "TRANSFER IN" Then
                RG_ShowInvoiceDetails("Transfer In", 0, "", 0, pms.cdt1, pms.cdt2, 0, DateTime.MinValue, DateTime.MinValue, iPartyNo, iCompNo)
            ElseIf (cmb_PrintType.Text.Trim.ToUpper) = "MONEY" Then
                ' Money, Voucher and Journal pass the party but always 0 for company.
                RG_ShowInvoiceDetails("Money", 0, "", 0, pms.cdt1, pms.cdt2, 0, DateTime.MinValue, DateTime.MinValue, iPartyNo, 0)
            ElseIf (cmb_PrintType.Text.Trim.ToUpper) = "VOUCHER" Then
                RG_ShowInvoiceDetails("Voucher", 0, "", 0, pms.cdt1, pms.cdt2, 0, DateTime.MinValue, DateTime.MinValue, iPartyNo, 0)
            ElseIf (cmb_PrintType.Text.Trim.ToUpper) = "JOURNAL" Then
                RG_ShowInvoiceDetails("Journal", 0, "", 0, pms.cdt1, pms.cdt2, 0, DateTime.MinValue, DateTime.MinValue, iPartyNo, 0)
            ElseIf (cmb_PrintType.Text.Trim.ToUpper) = "PACKING SLIP/CHALLAN" Then

                If bIsTime = True Then
                    RG_ShowInvoiceDetails("Challan", iSalemanno, "", iHQNo, pms.cdt1, pms.cdt2, 1, dtm1, dtm2, iPartyNo, iCompNo)
                Else
                    RG_ShowInvoiceDetails("Challan", iSalemanno, "", iHQNo, pms.cdt1, pms.cdt2, 0, DateTime.MinValue, DateTime.MinValue, iPartyNo, iCompNo)
                End If
            ElseIf (cmb_PrintType.Text.Trim.ToUpper) = "ORDER IN" Then
                RG_ShowInvoiceDetails("Order In", iSalemanno, "", iHQNo, pms.cdt1, pms.cdt2, 0, DateTime.MinValue, DateTime.MinValue, iPartyNo, iCompNo)
            ElseIf (cmb_PrintType.Text.Trim.ToUpper) = "COMPANY ORDER" Then
                RG_ShowInvoiceDetails("CompOrder", iSalemanno, "", iHQNo, pms.cdt1, pms.cdt2, 0, DateTime.MinValue, DateTime.MinValue, iPartyNo, iCompNo)

            ElseIf (cmb_PrintType.Text.Trim.ToUpper) = "PURCHASE CHALLAN" Then
                RG_ShowInvoiceDetails("PChallan", 0, "", 0, pms.cdt1, pms.cdt2, 0, DateTime.MinValue, DateTime.MinValue, iPartyNo, iCompNo)
            ElseIf (cmb_PrintType.Text.Trim.ToUpper) = "REPLACEMENT IN" Then
                RG_ShowInvoiceDetails("RIn", 0, "", iHQNo, pms.cdt1, pms.cdt2, 0, DateTime.MinValue, DateTime.MinValue, iPartyNo, iCompNo)
            ElseIf (cmb_PrintType.Text.Trim.ToUpper) = "REPLACEMENT OUT" Then
                RG_ShowInvoiceDetails("ROut", 0, "", iHQNo, pms.cdt1, pms.cdt2, 0, DateTime.MinValue, DateTime.MinValue, iPartyNo, iCompNo)
            ElseIf (cmb_PrintType.Text.Trim.ToUpper) = "STOCK SHORTAGE" Then
                ' The stock, godown, multi-voucher and lorry branches pass 0 for party and
                ' company, so only the dates filter them.
                RG_ShowInvoiceDetails("SShortage", 0, "", 0, pms.cdt1, pms.cdt2, 0, DateTime.MinValue, DateTime.MinValue, 0, 0)
            ElseIf (cmb_PrintType.Text.Trim.ToUpper) = "STOCK SURPLUS" Then
                RG_ShowInvoiceDetails("SSurplus", 0, "", 0, pms.cdt1, pms.cdt2, 0, DateTime.MinValue, DateTime.MinValue, 0, 0)
            ElseIf (cmb_PrintType.Text.Trim.ToUpper) = "GODOWN BREAKAGE/EXPIRY" Then
                RG_ShowInvoiceDetails("GodownBreakage", 0, "", 0, pms.cdt1, pms.cdt2, 0, DateTime.MinValue, DateTime.MinValue, 0, 0)
            ElseIf (cmb_PrintType.Text.Trim.ToUpper) = "MULTI TYPE VOUCHER" Then
                RG_ShowInvoiceDetails("MVoucher", 0, "", 0, pms.cdt1, pms.cdt2, 0, DateTime.MinValue, DateTime.MinValue, 0, 0)
            ElseIf (cmb_PrintType.Text.Trim.ToUpper) = "STOCK HOLD" Then
                RG_ShowInvoiceDetails("stockhold", 0, "", 0, pms.cdt1, pms.cdt2, 0, DateTime.MinValue, DateTime.MinValue, 0, 0)
            ElseIf (cmb_PrintType.Text.Trim.ToUpper) = "STOCK RELEASE" Then
                RG_ShowInvoiceDetails("Stock Release", 0, "", 0, pms.cdt1, pms.cdt2, 0, DateTime.MinValue, DateTime.MinValue, 0, 0)
            ElseIf (cmb_PrintType.Text.Trim.ToUpper) = "GODOWN TRANSFER" Then
                RG_ShowInvoiceDetails("stocktransfer", 0, "", 0, pms.cdt1, pms.cdt2, 0, DateTime.MinValue, DateTime.MinValue, 0, 0)
            ElseIf (cmb_PrintType.Text.Trim.ToUpper) = "LORRY ENTRY" Then
                ' For Lorry Entry the checkbox visibility is set before the listing runs. For Sale
                ' it is set after.
                If Printbtn.Checked = True Then
                    Me.cbOneInvoicePerPrint.Visible = True
                    Me.cbOneInvoicePerPrint.Location = New System.Drawing.Point(339, 7)
                Else
                    Me.cbOneInvoicePerPrint.Visible = False
                    Me.cbOneInvoicePerPrint.Location = New System.Drawing.Point(339, 7)

                End If
                RG_ShowInvoiceDetails("lorryentry", 0, "", 0, pms.cdt1, pms.cdt2, 0, DateTime.MinValue, DateTime.MinValue, 0, 0)
            End If
        End If

        ' The CSV file option has its own mapping. "SALE WITH PRODUCT" uses the Sale listing,
        ' "DEBIT NOTE" maps to "Return To Supplier", and "MONEY RECEIPT" maps to "Money". Unlike
        ' the print block, Credit Note here ignores salesman, series and headquarter.
        If rbCSVFile.Checked = True Then
            If cmb_PrintType.Text.Trim.ToUpper = "PRODUCT" Then
                ' Product export ignores the date range and every filter.
                fnShowProductList()
            ElseIf (cmb_PrintType.Text.Trim.ToUpper = "SALE" Or cmb_PrintType.Text.Trim.ToUpper = "SALE WITH PRODUCT") Then
                If bIsTime = True Then
                    RG_ShowInvoiceDetails("Sale", iSalemanno, iSeriesNo, iHQNo, pms.cdt1, pms.cdt2, 1, dtm1, dtm2, iPartyNo, iCompNo)
                Else
                    RG_ShowInvoiceDetails("Sale", iSalemanno, iSeriesNo, iHQNo, pms.cdt1, pms.cdt2, 0, DateTime.MinValue, DateTime.MinValue, iPartyNo, iCompNo)
                End If
                Me.txt_party.Enabled = True
                Me.txt_company.Enabled = True
                Me.cmb_hqtr.Enabled = True
                Me.cmb_series.Enabled = True
                Me.cmb_salesman.Enabled = True
            ElseIf (cmb_PrintType.Text.Trim.ToUpper) = "PURCHASE" Then
                RG_ShowInvoiceDetails("Purchase", 0, "", 0, pms.cdt1, pms.cdt2, 0, DateTime.MinValue, DateTime.MinValue, iPartyNo, iCompNo)
            ElseIf (cmb_PrintType.Text.Trim.ToUpper) = "ACCOUNT LEDGER" Then
                Call asShowPartyLedgerList()
            ElseIf (cmb_PrintType.Text.Trim.ToUpper) = "DEFAULT ACCOUNT" Then
                asShowDefaultmasterList()
            ElseIf (cmb_PrintType.Text.Trim.ToUpper) = "CREDIT NOTE" Then
                RG_ShowInvoiceDetails("Credit Note", 0, "", 0, pms.cdt1, pms.cdt2, 0, DateTime.MinValue, DateTime.MinValue, iPartyNo, iCompNo)
            ElseIf (cmb_PrintType.Text.Trim.ToUpper) = "DEBIT NOTE" Then
                RG_ShowInvoiceDetails("Return To Supplier", 0, "", 0, pms.cdt1, pms.cdt2, 0, DateTime.MinValue, DateTime.MinValue, iPartyNo, iCompNo)
            ElseIf (cmb_PrintType.Text.Trim.ToUpper) = "MONEY RECEIPT" Then
                RG_ShowInvoiceDetails("Money", 0, "", 0, pms.cdt1, pms.cdt2, 0, DateTime.MinValue, DateTime.MinValue, iPartyNo, iCompNo)
            ElseIf (cmb_PrintType.Text.Trim.ToUpper) = "PAYMENT VOUCHER" Then
                RG_ShowInvoiceDetails("Voucher", 0, "", 0, pms.cdt1, pms.cdt2, 0, DateTime.MinValue, DateTime.MinValue, iPartyNo, iCompNo)
            ElseIf (cmb_PrintType.Text.Trim.ToUpper) = "JOURNAL" Then
                RG_ShowInvoiceDetails("Journal", 0, "", 0, pms.cdt1, pms.cdt2, 0, DateTime.MinValue, DateTime.MinValue, iPartyNo, iCompNo)
            End If
        End If

        ' Under the CSV option, a Sale goes through the e-way listing with False. Godown Transfer
        ' and Purchase Order share asShowCSVList.
        If rbCsv.Checked = True Then
            If (cmb_PrintType.Text.Trim.ToUpper) = "SALE" Then
                asShowEWayList(pms.cdt1, pms.cdt2, "SALE", False)
            ElseIf (cmb_PrintType.Text.Trim.ToUpper = "GODOWN TRANSFER") Or (cmb_PrintType.Text.Trim.ToUpper = "PURCHASE ORDER") Then
                asShowCSVList(pms.cdt1, pms.cdt2)
            End If
        End If

        ' The e-way option covers Sale, Credit Note and Debit Note, passing the type name through
        ' to asShowEWayList.
        If rbEWay.Checked = True Then
            If (cmb_PrintType.Text.Trim.ToUpper) = "SALE" Then
                asShowEWayList(pms.cdt1, pms.cdt2, "SALE", False)

            ElseIf (cmb_PrintType.Text.Trim.ToUpper) = "CREDIT NOTE" Then
                asShowEWayList(pms.cdt1, pms.cdt2, "CREDIT NOTE", False)
            ElseIf (cmb_PrintType.Text.Trim.ToUpper = "DEBIT NOTE") Then
                asShowEWayList(pms.cdt1, pms.cdt2, "DEBIT NOTE", False)
            End If

        End If

        ' Each e-invoice document type has its own listing routine; all of them receive only the
        ' date range.
        If rbEInv.Checked = True Then
            If (cmb_PrintType.Text.Trim.ToUpper) = "SALE" Then
                Call fnShowEInvList(pms.cdt1, pms.cdt2)
            ElseIf (cmb_PrintType.Text.Trim.ToUpper = "CREDIT NOTE") Then
                Call fnShowCreditNoteEInvList(pms.cdt1, pms.cdt2)
            ElseIf (cmb_PrintType.Text.Trim.ToUpper = "DEBIT NOTE") Then
                Call fnShowDebitNoteEInvList(pms.cdt1, pms.cdt2)
            End If

        End If
        ' The SMS column is shown only with the SMS option. This runs after the listing, so it
        ' uses whatever columns the routine produced. If clmSMS is absent, the statement fails and
        ' is skipped.
        If rbSMS.Checked = False Then
            Me.DataGridView1.Columns("clmSMS").Visible = False
        Else
            Me.DataGridView1.Columns("clmSMS").Visible = True
        End If
        ' Focus moves to the grid only when rows exist, so an empty result leaves focus on the
        ' button.
        If Me.DataGridView1.Rows.Count > 0 Then
            Me.DataGridView1.Focus()

        End If
        Me.BtnOk.Text = "Sh&Ow Records"
        ' Every column except clmSMS and Column1 becomes read-only, so only those two stay
        ' editable in the grid.
        For Each objListColumn As DataGridViewColumn In Me.DataGridView1.Columns
            If objListColumn.Name = "clmSMS" Or objListColumn.Name = "Column1" Then Continue For
            objListColumn.ReadOnly = True
        Next

    End Sub

    ''' <summary>
    ''' Loads product codes and names in descending pno1 order into the grid and shows the row
    ''' count. It has no On Error, so a failure goes back to BtnOk_Click, where Resume Next
    ''' continues with the next statement.
    ''' </summary>
    Public Function fnShowProductList()
        Dim strSql As String = String.Empty
        strSql = "Select pno1 as Code, pname as [Product Name] from Product order by pno1 desc"
        Dim dt As New DataTable
        dt = pmsFillDataTable(strSql, pms.ADOStrcnn)

        DataGridView1.DataSource = dt
        ' Widths are set by position, so they fit the Code and Product Name columns only if
        ' exactly two grid columns come before them.
        DataGridView1.Columns(2).Width = 80
        DataGridView1.Columns(3).Width = 300
        lblTotRec.Text = "Total Record: " & dt.Rows.Count.ToString
        DataGridView1.Columns(0).Visible = True
    End Function

    ''' <summary>
    ''' Clearing the company name also clears Txtcomp. BtnOk_Click then reads 0 as the company
    ''' number instead of an old one.
    ''' </summary>
    Private Sub txt_company_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_company.TextChanged
        On Error Resume Next
        If Trim(txt_company.Text) = "" Then Txtcomp.Text = ""
    End Sub

    ''' <summary>
    ''' Escape on the show button moves focus into the grid to browse results.
    ''' </summary>
    Private Sub BtnOk_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles BtnOk.KeyDown
        On Error Resume Next
        If e.KeyCode = Keys.Escape Then Me.DataGridView1.Focus()
    End Sub
    Private Sub Printbtn_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Printbtn.KeyPress
        On Error Resume Next
        ' Character 13 is Enter. The key event goes to DateFormatDll.Module1.KeyF.
        If Asc(e.KeyChar) = 13 Then
            Call DateFormatDll.Module1.KeyF(e)
        End If
    End Sub

End Class
