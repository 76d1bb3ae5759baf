' Handles keyboard and focus events for the print-setting form, and looks up saved
' distribution-parameter records. F2 released in the record-name box runs a query on the
' distributionparameter table, filtered by the code that RK_getBillcode derives from the
' invoice-type box. The rows appear in a pick dialog. The chosen record name and remarks style
' then fill the two boxes, reload the form's settings, and may draw a preview. Almost every other
' handler follows one pattern: entering a field paints it lime and selects its text, leaving
' paints it white, KeyDown goes to Keyb and KeyPress goes to KeyF. The showImage flag is shared
' between the record-name GotFocus handler and the F2 handler, so the preview is drawn at most
' once per focus visit.
Imports DateFormatDll

Partial Public Class PmsFrmDistributionPara
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs on KeyUp, not KeyDown, and acts only for F2. KeyDown for this box is handled separately
    ''' below, so Insert and Escape are processed there before this runs. The method builds one of
    ''' two queries, shows the rows in a pmsDialog, and splits the returned text into record name
    ''' and remarks style. It then refreshes the form from the chosen record.
    ''' </summary>
    Private Sub TextReCordName_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextReCordName.KeyUp
        ' Any failing statement jumps to e0, where Resume Next continues at the statement after
        ' the one that failed. A bad lookup result therefore skips single lines instead of
        ' aborting the whole refresh sequence.
        On Error GoTo e0
        If e.KeyCode = Windows.Forms.Keys.F2 Then
            Dim InfoArr() As String
            Dim cSQLstring As String = String.Empty
            Dim FldName As String = String.Empty
            Dim FldWidth As String = String.Empty
            Dim FldAlign As String = String.Empty
            Dim KMBillCode As String = String.Empty
            Dim pmsGlobalTable1 As New DataTable
            Dim retval As String = String.Empty
            Dim strFilter As String = String.Empty
            Dim PrevSelIDs As String = String.Empty
            Dim SelIDs As String = String.Empty
            ' The bill code decides the query shape. The string "0" lists every known entry type
            ' together; any other value lists only the rows for that one remarks style.
            KMBillCode = RK_getBillcode(TextInvoiceType.Text)
            ' These three lists run in parallel, one entry per column, and match the four columns
            ' each query selects. Their order is Entry Name, recordname, remarksstyle,
            ' beforeinvoicehead. Adding a column to the SELECT needs a matching name, width and
            ' alignment here.
            FldName = "ENTRY NAME,RECORD NAME,REMARKS STYLE,INVOICE HEADING"
            FldWidth = "120,200,100,200" 'tag setting
            FldAlign = "16,16,16,16" '16 for alignment left...Tag Setting
            ' Comparison is on the string, so only an exact "0" takes the all-types branch.
            ' Something like "00" would fall to the single-type query and become remarks style 0
            ' through Val.
            If KMBillCode = "0" Then
                ' Each UNION branch pairs a fixed label with one remarks-style number; for
                ' example, rows with remarksstyle=11 are labelled SALE and rows with 620 are
                ' labelled CLAIM. There are 27 branches, and rows whose remarks style is in none
                ' of them never appear. UNION also drops rows that are identical in all four
                ' columns. No ORDER BY is given, so row order is whatever the database returns. A
                ' new entry type needs its own branch here.
                cSQLstring = "select 'SALE' as [Entry Name], recordname, remarksstyle,beforeinvoicehead from distributionparameter where remarksstyle=11 UNION Select 'PACKINGSLIP' as [Entry Name], recordname, remarksstyle,beforeinvoicehead from distributionparameter where remarksstyle=12 UNION select 'SALEORDER' as [Entry Name], recordname, remarksstyle,beforeinvoicehead from distributionparameter where remarksstyle=13 UNION select 'SAMPLE' as [Entry Name], recordname, remarksstyle,beforeinvoicehead from distributionparameter where remarksstyle=14 UNION select 'MONEYRECEIPT' as [Entry Name], recordname, remarksstyle,beforeinvoicehead from distributionparameter where remarksstyle=15 UNION select 'PURCHASE' as [Entry Name], recordname, remarksstyle,beforeinvoicehead from distributionparameter where remarksstyle=21 UNION select 'CHALLAN' as [Entry Name], recordname, remarksstyle,beforeinvoicehead from distributionparameter where remarksstyle=22 UNION select 'ORDERFORM' as [Entry Name], recordname, remarksstyle,beforeinvoicehead from distributionparameter where remarksstyle=24 UNION select 'CREDITNOTE' as [Entry Name], recordname, remarksstyle,beforeinvoicehead from distributionparameter where remarksstyle=31 UNION select 'TRANSFERIN' as [Entry Name], recordname, remarksstyle,beforeinvoicehead from distributionparameter where remarksstyle=32 UNION select 'TRANSFEROUT' as [Entry Name], recordname, remarksstyle,beforeinvoicehead from distributionparameter where remarksstyle=33 UNION select 'REPLACEIN' as [Entry Name], recordname, remarksstyle,beforeinvoicehead from distributionparameter where remarksstyle=34 UNION select 'REPLACEOUT' as [Entry Name], recordname, remarksstyle,beforeinvoicehead from distributionparameter where remarksstyle=35 UNION select 'SHORTAGE' as [Entry Name], recordname, remarksstyle,beforeinvoicehead from distributionparameter where remarksstyle=36 UNION select 'SURPLUS' as [Entry Name], recordname, remarksstyle,beforeinvoicehead from distributionparameter where remarksstyle=37 UNION select 'BREAKAGE' as [Entry Name], recordname, remarksstyle,beforeinvoicehead from distributionparameter where remarksstyle=38 UNION select 'GODOWNTRANSFER' as [Entry Name], recordname, remarksstyle,beforeinvoicehead from distributionparameter where remarksstyle=39 UNION select 'QUOTATION' as [Entry Name], recordname, remarksstyle,beforeinvoicehead from distributionparameter where remarksstyle=310 UNION select 'HOLD' as [Entry Name], recordname, remarksstyle,beforeinvoicehead from distributionparameter where remarksstyle=311 UNION select 'RELEASE' as [Entry Name], recordname, remarksstyle,beforeinvoicehead from distributionparameter where remarksstyle=312 UNION select 'DEBITNOTE' as [Entry Name], recordname, remarksstyle,beforeinvoicehead from distributionparameter where remarksstyle=313 UNION select 'VOUCHER' as [Entry Name], recordname, remarksstyle,beforeinvoicehead from distributionparameter where remarksstyle=51 UNION select 'JOURNAL' as [Entry Name], recordname, remarksstyle,beforeinvoicehead from distributionparameter where remarksstyle=52 UNION select 'MJOURNAL' as [Entry Name], recordname, remarksstyle,beforeinvoicehead from distributionparameter where remarksstyle=53 UNION select 'BILLCOLLECTION' as [Entry Name], recordname, remarksstyle,beforeinvoicehead from distributionparameter where remarksstyle=18 UNION select 'COMMISSION' as [Entry Name], recordname, remarksstyle,beforeinvoicehead from distributionparameter where remarksstyle=61 UNION select 'CLAIM' as [Entry Name], recordname, remarksstyle,beforeinvoicehead from distributionparameter where remarksstyle=620"
            Else
                ' The invoice-type text is trimmed and its single quotes doubled so that it stays
                ' one SQL string literal in the label column. Val reads the leading number of the
                ' bill code: "11" gives 11, "12x" gives 12, and non-numeric text gives 0. This
                ' branch sorts by record name.
                cSQLstring = "Select '" & TextInvoiceType.Text.Trim.Replace("'", "''") & "' as [Entry Name], recordname, remarksstyle,beforeinvoicehead from distributionparameter where remarksstyle=" & Val(KMBillCode).ToString & " order by recordname "
            End If

            ' The table created at declaration is disposed and replaced. Only the table returned
            ' by pmsFillDataTable on the ADO connection string is handed to the dialog.
            pmsGlobalTable1.Dispose()
            pmsGlobalTable1 = Nothing
            pmsGlobalTable1 = New DataTable
            pmsGlobalTable1 = KbModCommonForAll.pmsFillDataTable(cSQLstring, pms.ADOStrcnn)
            ' asShowDialog blocks until the user closes the list and returns a string. An empty
            ' string is treated as no choice. Otherwise the code reads the string as fields
            ' separated by "::", with record name first and remarks style second.
            Dim DlgPartyList As New pmsDialog
            retval = String.Empty
            retval = DlgPartyList.asShowDialog(Me, CType(pmsNewFormDeligate(frmPartyList, "frmDISTRIBUTIONPARAlist"), Object), "PRINT SETTING LIST", pmsGlobalTable1, FldName, FldWidth, FldAlign, 1, "1,2", pmsObjectClientLocation(TextReCordName), True, 600, 300, -1, 0, 2)
            ' The table is no longer needed once the dialog has returned its string, so it is
            ' released here before the result is parsed.
            pmsGlobalTable1.Dispose()
            pmsGlobalTable1 = Nothing
            ' Leaving on an empty result keeps the current record name, invoice type and settings
            ' untouched.
            If retval = "" Then
                Exit Sub
            End If
            ' Worked example: a result of "Main Bill::11" gives InfoArr(0) = "Main Bill" and
            ' InfoArr(1) = "11". If the text has no "::", reading InfoArr(1) fails, and the e0
            ' trap skips each line that uses it.
            InfoArr = Split(retval, "::")
            TextReCordName.Text = InfoArr(0)
            ' The invoice-type box is rewritten from the chosen row's remarks style rather than
            ' left as typed. After an all-types lookup, the box therefore shows the type of the
            ' row actually picked.
            TextInvoiceType.Text = mkm_getBillType(InfoArr(1).ToString)
            ' The clear, the two reads and the bill-series call run only after both boxes hold the
            ' chosen values, and in this order. Any of them that reads those boxes sees the
            ' selected record, not the text typed before F2.
            RK_DosReadClear()
            RK_DistributionparameterRead()
            RK_DistributionparaRead()
            mkm_getBillSeries()
            ' Frame6 is shown only after a record has been picked. Cancelling the dialog leaves
            ' its visibility as it was.
            Frame6.Visible = True
            Dim recId As String = String.Empty
            Dim remarksstyle As String = String.Empty
            ' showImage is reset to False each time the record-name box gains focus. A second F2
            ' in the same focus visit refreshes the fields but does not redraw the preview until
            ' focus leaves and returns.
            If Me.showImage = False Then
                ' Both values are blanked before being assigned. If reading InfoArr fails under
                ' the error trap, the preview receives an empty string instead of a value left
                ' over from earlier.
                recId = "" : remarksstyle = ""
                recId = InfoArr(0)
                remarksstyle = InfoArr(1)
                mkmShowPreviewOnForm(recId, remarksstyle)
                ' Setting the flag after the preview call means a preview that fails under the
                ' error trap still counts as shown for this focus visit.
                showImage = True
            End If
        End If
        ' This exit keeps the normal path from falling into the e0 label below.
        Exit Sub
e0:
        ' Resumes at the statement after the one that raised the error, so the handler keeps
        ' running line by line instead of stopping.
        Resume Next
    End Sub

    ''' <summary>
    ''' Besides highlighting and selecting the text, this handler re-arms the preview. Clearing
    ''' showImage lets the next F2 lookup draw the preview once again.
    ''' </summary>
    Private Sub TextReCordName_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextReCordName.GotFocus
        ' Every handler that sets On Error Resume Next silences its own errors, so a failing
        ' colour, focus or helper call leaves the event with no visible effect.
        On Error Resume Next
        TextReCordName.BackColor = Color.Lime
        showImage = False
        TextReCordName.SelectAll()
    End Sub

    ''' <summary>
    ''' A carriage return (character 13) moves straight to TextPHeaderType. This box does not pass
    ''' its key presses to KeyF the way most other fields on the form do.
    ''' </summary>
    Private Sub TextReCordName_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextReCordName.KeyPress
        On Error Resume Next
        If Asc(e.KeyChar) = 13 Then
            TextPHeaderType.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Keyb sees every key first. Then Insert calls RK_DosClear, and Escape moves focus to Close
    ''' when the record name is empty or to Accept when it holds text.
    ''' </summary>
    Private Sub TextReCordName_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextReCordName.KeyDown
        On Error Resume Next
        Keyb(e)
        If e.KeyCode = Windows.Forms.Keys.Insert Then
            RK_DosClear()
        End If
        ' An empty record name means nothing is loaded to accept, so Escape goes to the Close
        ' button in that case.
        If e.KeyCode = Windows.Forms.Keys.Escape Then
            If TextReCordName.Text = "" Then
                Button3Close.Focus()
            Else
                ButtonAccept.Focus()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Key presses in the invoice print number box go to KeyF, and its KeyDown below goes to Keyb.
    ''' Most single fields that follow use the same pairing.
    ''' </summary>
    Private Sub TextInvoicePrintNo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextInvoicePrintNo.KeyPress
        On Error Resume Next
        KeyF(e)
    End Sub

    ''' <summary>
    ''' The white-on-leave and lime-on-focus pair marks the field that currently holds the cursor.
    ''' The same colours are used across the whole form.
    ''' </summary>
    Private Sub TextInvoicePrintNo_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextInvoicePrintNo.LostFocus
        On Error Resume Next
        TextInvoicePrintNo.BackColor = Color.White
    End Sub
    Private Sub TextInvoicePrintNo_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextInvoicePrintNo.GotFocus
        On Error Resume Next
        TextInvoicePrintNo.BackColor = Color.Lime
    End Sub

    ''' <summary>
    ''' Only Keyb runs for this box's KeyDown; it has no extra key handling of its own.
    ''' </summary>
    Private Sub TextInvoicePrintNo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextInvoicePrintNo.KeyDown
        On Error Resume Next
        Keyb(e)
    End Sub

    ''' <summary>
    ''' The header-type box is where Enter in the record-name box sends focus. It then follows the
    ''' standard KeyF/Keyb pattern.
    ''' </summary>
    Private Sub TextPHeaderType_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextPHeaderType.KeyPress
        On Error Resume Next
        KeyF(e)
    End Sub

    ''' <summary>
    ''' Restores the normal background once the header-type box loses focus.
    ''' </summary>
    Private Sub TextPHeaderType_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextPHeaderType.LostFocus
        On Error Resume Next
        TextPHeaderType.BackColor = Color.White
    End Sub
    Private Sub TextPHeaderType_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextPHeaderType.KeyDown
        On Error Resume Next
        Keyb(e)
    End Sub
    ''' <summary>
    ''' GotFocus is used here, while the grouped handlers further down use Enter. Both events paint
    ''' lime, so behaviour is the same either way.
    ''' </summary>
    Private Sub TextPHeaderType_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextPHeaderType.GotFocus
        On Error Resume Next
        TextPHeaderType.BackColor = Color.Lime
    End Sub
    ''' <summary>
    ''' Page length gets the same highlight pair. Unlike the record-name box, it does not select its
    ''' text on focus.
    ''' </summary>
    Private Sub TextPageLength_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextPageLength.GotFocus
        On Error Resume Next
        TextPageLength.BackColor = Color.Lime
    End Sub
    Private Sub TextPageLength_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextPageLength.LostFocus
        On Error Resume Next
        TextPageLength.BackColor = Color.White
    End Sub
    ''' <summary>
    ''' Page-length key presses go to KeyF like the other single fields.
    ''' </summary>
    Private Sub TextPageLength_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextPageLength.KeyPress
        On Error Resume Next
        KeyF(e)
    End Sub
    Private Sub TextPageLength_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextPageLength.KeyDown
        On Error Resume Next
        Keyb(e)
    End Sub
    ''' <summary>
    ''' The check box takes part in the same keyboard chain through KeyF and Keyb. It has no colour
    ''' handlers, so its background is never changed.
    ''' </summary>
    Private Sub CheckBoxProductHeader_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles CheckBoxProductHeader.KeyPress
        On Error Resume Next
        KeyF(e)
    End Sub
    Private Sub CheckBoxProductHeader_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CheckBoxProductHeader.KeyDown
        On Error Resume Next
        Keyb(e)
    End Sub
    ''' <summary>
    ''' Product-order box: KeyF on key press and Keyb on KeyDown, plus the lime/white highlight
    ''' below.
    ''' </summary>
    Private Sub TextProductOrder_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextProductOrder.KeyPress
        On Error Resume Next
        KeyF(e)
    End Sub

    Private Sub TextProductOrder_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextProductOrder.KeyDown
        On Error Resume Next
        Keyb(e)
    End Sub

    ''' <summary>
    ''' Returns the product-order box to white when focus moves on.
    ''' </summary>
    Private Sub TextProductOrder_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextProductOrder.LostFocus
        On Error Resume Next
        TextProductOrder.BackColor = Color.White
    End Sub

    Private Sub TextProductOrder_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextProductOrder.GotFocus
        On Error Resume Next
        TextProductOrder.BackColor = Color.Lime
    End Sub

    ''' <summary>
    ''' Product-composition type box follows the same four-handler pattern as the fields above.
    ''' </summary>
    Private Sub TextProdCompType_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextProdCompType.KeyPress
        On Error Resume Next
        KeyF(e)
    End Sub

    Private Sub TextProdCompType_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextProdCompType.KeyDown
        On Error Resume Next
        Keyb(e)
    End Sub

    ''' <summary>
    ''' White background on leaving the product-composition type box.
    ''' </summary>
    Private Sub TextProdCompType_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextProdCompType.LostFocus
        On Error Resume Next
        TextProdCompType.BackColor = Color.White
    End Sub

    Private Sub TextProdCompType_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextProdCompType.GotFocus
        On Error Resume Next
        TextProdCompType.BackColor = Color.Lime
    End Sub


    ''' <summary>
    ''' Quantity-format box highlight on focus, matching the other single text fields.
    ''' </summary>
    Private Sub TextQtyFormat_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextQtyFormat.GotFocus
        On Error Resume Next
        TextQtyFormat.BackColor = Color.Lime
    End Sub

    Private Sub TextQtyFormat_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextQtyFormat.LostFocus
        On Error Resume Next
        TextQtyFormat.BackColor = Color.White
    End Sub
    ''' <summary>
    ''' Key presses in the quantity-format box go to KeyF.
    ''' </summary>
    Private Sub TextQtyFormat_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextQtyFormat.KeyPress
        On Error Resume Next
        KeyF(e)
    End Sub
    Private Sub TextQtyFormat_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextQtyFormat.KeyDown
        On Error Resume Next
        Keyb(e)
    End Sub
    ''' <summary>
    ''' Expiry date format box: lime while focused, white after, with KeyF/Keyb handling below.
    ''' </summary>
    Private Sub TextExpDateFormat_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextExpDateFormat.GotFocus
        On Error Resume Next
        TextExpDateFormat.BackColor = Color.Lime
    End Sub
    Private Sub TextExpDateFormat_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextExpDateFormat.LostFocus
        On Error Resume Next
        TextExpDateFormat.BackColor = Color.White
    End Sub
    ''' <summary>
    ''' KeyF receives every key press in this box, not only Enter.
    ''' </summary>
    Private Sub TextExpDateFormat_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextExpDateFormat.KeyPress
        On Error Resume Next
        KeyF(e)
    End Sub

    Private Sub TextExpDateFormat_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextExpDateFormat.KeyDown
        On Error Resume Next
        Keyb(e)
    End Sub

    ''' <summary>
    ''' The expiry print format box repeats the same highlight and key routing as its neighbours.
    ''' </summary>
    Private Sub TextExpToPrintFormat_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextExpToPrintFormat.GotFocus
        On Error Resume Next
        TextExpToPrintFormat.BackColor = Color.Lime
    End Sub
    Private Sub TextExpToPrintFormat_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextExpToPrintFormat.LostFocus
        On Error Resume Next
        TextExpToPrintFormat.BackColor = Color.White
    End Sub

    ''' <summary>
    ''' KeyDown goes to Keyb before any KeyPress for the same key reaches KeyF, because of the order
    ''' in which Windows Forms raises the two events.
    ''' </summary>
    Private Sub TextExpToPrintFormat_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextExpToPrintFormat.KeyDown
        On Error Resume Next
        Keyb(e)
    End Sub

    Private Sub TextExpToPrintFormat_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextExpToPrintFormat.KeyPress
        On Error Resume Next
        KeyF(e)
    End Sub
    ''' <summary>
    ''' Net rate print size box is highlighted lime while it holds focus.
    ''' </summary>
    Private Sub TextNetRatePrintSize_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextNetRatePrintSize.GotFocus
        On Error Resume Next
        TextNetRatePrintSize.BackColor = Color.Lime
    End Sub
    Private Sub TextNetRatePrintSize_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextNetRatePrintSize.LostFocus
        On Error Resume Next
        TextNetRatePrintSize.BackColor = Color.White
    End Sub
    ''' <summary>
    ''' KeyDown for the net rate print size box goes to Keyb.
    ''' </summary>
    Private Sub TextNetRatePrintSize_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextNetRatePrintSize.KeyDown
        On Error Resume Next
        Keyb(e)
    End Sub
    Private Sub TextNetRatePrintSize_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextNetRatePrintSize.KeyPress
        On Error Resume Next
        KeyF(e)
    End Sub

    ''' <summary>
    ''' Key presses on this check box go to KeyF like the other check boxes.
    ''' </summary>
    Private Sub ChkboxQtyWithPack_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ChkboxQtyWithPack.KeyPress
        On Error Resume Next
        KeyF(e)
    End Sub

    Private Sub ChkboxQtyWithPack_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkboxQtyWithPack.LostFocus
        On Error Resume Next
        Keyb(e)
    End Sub

    ''' <summary>
    ''' Discount add/less print check box: Keyb on KeyDown, KeyF on KeyPress.
    ''' </summary>
    Private Sub ChkboxDiscountAddLessPrint_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ChkboxDiscountAddLessPrint.KeyDown
        On Error Resume Next
        Keyb(e)
    End Sub

    Private Sub ChkboxDiscountAddLessPrint_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ChkboxDiscountAddLessPrint.KeyPress
        On Error Resume Next
        KeyF(e)
    End Sub

    ''' <summary>
    ''' Same keyboard routing for the net-rate-without-rupees-discount check box.
    ''' </summary>
    Private Sub ChkboxNetRateWithoutRupeesDiscount_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ChkboxNetRateWithoutRupeesDiscount.KeyPress
        On Error Resume Next
        KeyF(e)
    End Sub

    Private Sub ChkboxNetRateWithoutRupeesDiscount_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ChkboxNetRateWithoutRupeesDiscount.KeyDown
        On Error Resume Next
        Keyb(e)
    End Sub

    ''' <summary>
    ''' Net total check box joins the common KeyDown/KeyPress chain.
    ''' </summary>
    Private Sub ChkboxNetTotal_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ChkboxNetTotal.KeyDown
        On Error Resume Next
        Keyb(e)
    End Sub

    Private Sub ChkboxNetTotal_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ChkboxNetTotal.KeyPress
        On Error Resume Next
        KeyF(e)
    End Sub

    ''' <summary>
    ''' Product multi-line check box uses KeyF for key presses.
    ''' </summary>
    Private Sub ChkboxProductMultiLine_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ChkboxProductMultiLine.KeyPress
        On Error Resume Next
        KeyF(e)
    End Sub

    Private Sub ChkboxProductMultiLine_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ChkboxProductMultiLine.KeyDown
        On Error Resume Next
        Keyb(e)
    End Sub

    ''' <summary>
    ''' The amount-on-tax check box routes key presses to KeyF. Its KeyDown is wired through the
    ''' ChkboxMultiMRP handler.
    ''' </summary>
    Private Sub ChkboxAmountOnTax_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ChkboxAmountOnTax.KeyPress
        On Error Resume Next
        KeyF(e)
    End Sub

    Private Sub ChkboxAmountOnTax_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        On Error Resume Next
        Keyb(e)
    End Sub
    ''' <summary>
    ''' This one handler serves KeyDown for both the multi-MRP and amount-on-tax check boxes.
    ''' </summary>
    Private Sub ChkboxMultiMRP_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ChkboxMultiMRP.KeyDown, ChkboxAmountOnTax.KeyDown
        On Error Resume Next
        Keyb(e)
    End Sub

    ''' <summary>
    ''' Serves both the custom-header check box and the header size box. After Keyb runs, Escape
    ''' jumps to the Accept button, giving a quick exit from the header section.
    ''' </summary>
    Private Sub ChkboxCustomHeader_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextHeaderSize.KeyDown, ChkboxCustomHeader.KeyDown
        On Error Resume Next
        Keyb(e)
        If e.KeyCode = Keys.Escape Then
            ButtonAccept.Focus()
        End If
    End Sub

    ''' <summary>
    ''' sender is typed Object, so BackColor and SelectAll are resolved at run time. This works for
    ''' any control that has both members; for any other control the calls fail and On Error Resume
    ''' Next skips them.
    ''' </summary>
    Private Sub TextHeaderSize_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextHeadline10.Enter, TextHeaderSize.Enter
        On Error Resume Next
        sender.BackColor = Color.Lime
        sender.SelectAll()
    End Sub

    ''' <summary>
    ''' Paints the headline or header size box white again. Selection is left as it was.
    ''' </summary>
    Private Sub TextHeaderSize_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextHeadline10.Leave, TextHeaderSize.Leave
        On Error Resume Next
        sender.BackColor = Color.White

    End Sub


    ''' <summary>
    ''' A single KeyDown handler for the product-column check boxes: batch, quantity, free, packing,
    ''' mfg, code, name, serial, piece quantity and HSN. Adding a check box to this group means
    ''' adding it to this list and to the KeyPress list below.
    ''' </summary>
    Private Sub ChkPieceQty_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ChkboxBatchNo.KeyDown, ChkboxBatchtoPrint.KeyDown, ChkboxQuantity.KeyDown, ChkboxFree.KeyDown, ChkboxRpl.KeyDown, ChkboxPackQty.KeyDown, ChkboxPacking.KeyDown, ChkboxMfg.KeyDown, ChkboxProductCode.KeyDown, ChkboxProductName.KeyDown, ChkboxSerialNo.KeyDown, ChkPieceQty.KeyDown, ChkProductHsn.KeyDown
        On Error Resume Next
        Keyb(e)
    End Sub

    ''' <summary>
    ''' KeyPress counterpart for the same product-column check boxes; every key goes to KeyF.
    ''' </summary>
    Private Sub ChkPieceQty_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ChkboxBatchNo.KeyPress, ChkboxBatchtoPrint.KeyPress, ChkboxQuantity.KeyPress, ChkboxFree.KeyPress, ChkboxRpl.KeyPress, ChkboxPackQty.KeyPress, ChkboxPacking.KeyPress, ChkboxMfg.KeyPress, ChkboxProductCode.KeyPress, ChkboxProductName.KeyPress, ChkboxSerialNo.KeyPress, ChkPieceQty.KeyPress, ChkProductHsn.KeyPress
        On Error Resume Next
        KeyF(e)
    End Sub

    ''' <summary>
    ''' Covers the size, position and print-name boxes of the product columns. The text is selected
    ''' on entry so that typing replaces the old value.
    ''' </summary>
    Private Sub TxtPieceQtyPos_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBatchNoSize.Enter, TextBatchtoPrintSize.Enter, TextBatchNoPrintName.Enter, TextBatchNoPos.Enter, TextBatchtoPrintPrintName.Enter, TextBatchtoPrintPos.Enter, TextQuantityPos.Enter, TextQuantityPrintName.Enter, TextFreePos.Enter, TextFreePrintName.Enter, TextRplSize.Enter, TextRplPos.Enter, TextRplPrintName.Enter, TextPackQtySize.Enter, TextPackQtyPos.Enter, TextPackQtyPrintName.Enter, TextPackingSize.Enter, TextPackingPos.Enter, TextPackingPrintName.Enter, TextMfgSize.Enter, TextMfgPos.Enter, TextMfgPrintName.Enter, TextProductCodeSize.Enter, TextProductCodePos.Enter, TextProductCodePrintName.Enter, TextProductNameSize.Enter, TextProductNamePos.Enter, TextProductPrintName.Enter, TextSlNoPos.Enter, TextSlNoPrintName.Enter, TxtPieceQtyPos.Enter, TxtPieceQtyPrintName.Enter, TxtProductHsnSize.Enter, TxtProductHsnPos.Enter, TxtProductHsnPrintName.Enter
        On Error Resume Next
        sender.backcolor = System.Drawing.Color.Lime
        sender.SelectAll()
    End Sub

    ''' <summary>
    ''' KeyDown for the whole product-column text group goes to Keyb.
    ''' </summary>
    Private Sub TxtPieceQtyPos_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBatchNoSize.KeyDown, TextBatchtoPrintSize.KeyDown, TextBatchNoPrintName.KeyDown, TextBatchNoPos.KeyDown, TextBatchtoPrintPrintName.KeyDown, TextBatchtoPrintPos.KeyDown, TextQuantityPos.KeyDown, TextQuantityPrintName.KeyDown, TextFreePos.KeyDown, TextFreePrintName.KeyDown, TextRplSize.KeyDown, TextRplPos.KeyDown, TextRplPrintName.KeyDown, TextPackQtySize.KeyDown, TextPackQtyPos.KeyDown, TextPackQtyPrintName.KeyDown, TextPackingSize.KeyDown, TextPackingPos.KeyDown, TextPackingPrintName.KeyDown, TextMfgSize.KeyDown, TextMfgPos.KeyDown, TextMfgPrintName.KeyDown, TextProductCodeSize.KeyDown, TextProductCodePos.KeyDown, TextProductCodePrintName.KeyDown, TextProductNameSize.KeyDown, TextProductNamePos.KeyDown, TextProductPrintName.KeyDown, TextSlNoPos.KeyDown, TextSlNoPrintName.KeyDown, TxtPieceQtyPos.KeyDown, TxtPieceQtyPrintName.KeyDown, TxtProductHsnSize.KeyDown, TxtProductHsnPos.KeyDown, TxtProductHsnPrintName.KeyDown
        On Error Resume Next
        Keyb(e)
    End Sub

    ''' <summary>
    ''' KeyPress for the same group goes to KeyF for every key, with no field-specific exit.
    ''' </summary>
    Private Sub TxtPieceQtyPos_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBatchNoSize.KeyPress, TextBatchtoPrintSize.KeyPress, TextBatchNoPrintName.KeyPress, TextBatchNoPos.KeyPress, TextBatchtoPrintPrintName.KeyPress, TextBatchtoPrintPos.KeyPress, TextQuantityPos.KeyPress, TextQuantityPrintName.KeyPress, TextFreePos.KeyPress, TextFreePrintName.KeyPress, TextRplSize.KeyPress, TextRplPos.KeyPress, TextRplPrintName.KeyPress, TextPackQtySize.KeyPress, TextPackQtyPos.KeyPress, TextPackQtyPrintName.KeyPress, TextPackingSize.KeyPress, TextPackingPos.KeyPress, TextPackingPrintName.KeyPress, TextMfgSize.KeyPress, TextMfgPos.KeyPress, TextMfgPrintName.KeyPress, TextProductCodeSize.KeyPress, TextProductCodePos.KeyPress, TextProductCodePrintName.KeyPress, TextProductNameSize.KeyPress, TextProductNamePos.KeyPress, TextProductPrintName.KeyPress, TextSlNoPos.KeyPress, TextSlNoPrintName.KeyPress, TxtPieceQtyPos.KeyPress, TxtPieceQtyPrintName.KeyPress, TxtProductHsnSize.KeyPress, TxtProductHsnPos.KeyPress, TxtProductHsnPrintName.KeyPress
        On Error Resume Next
        KeyF(e)
    End Sub

    ''' <summary>
    ''' Wired only to the print-name boxes of the product group. This handler also sets no error
    ''' trap, so a failing late-bound call is not silenced here.
    ''' </summary>
    Private Sub TxtPieceQtyPos_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBatchNoPrintName.Leave, TextBatchtoPrintPrintName.Leave, TextQuantityPrintName.Leave, TextFreePrintName.Leave, TextRplPrintName.Leave, TextPackQtyPrintName.Leave, TextPackingPrintName.Leave, TextMfgPrintName.Leave, TextProductCodePrintName.Leave, TextProductPrintName.Leave, TextSlNoPrintName.Leave, TxtPieceQtyPrintName.Leave, TxtProductHsnPrintName.Leave
        sender.backcolor = System.Drawing.Color.White
    End Sub

    ''' <summary>
    ''' KeyDown for the rate and date check boxes (tax rate, rack, expiry, mfg date, interest,
    ''' trade, sale, MRP, total quantity, case rate, net sale rate) goes to Keyb.
    ''' </summary>
    Private Sub ChkNetSaleRate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ChkboxTaxRate.KeyDown, ChkboxRack.KeyDown, ChkboxExpDate.KeyDown, ChkboxMfgDate.KeyDown, ChkboxInterestRate.KeyDown, ChkboxTradeRate.KeyDown, ChkboxSaleRate.KeyDown, ChkboxMrp.KeyDown, Chkboxexptoprint.KeyDown, ChkboxTotQty.KeyDown, ChkCaseRate.KeyDown, ChkNetSaleRate.KeyDown
        On Error Resume Next
        Keyb(e)
    End Sub

    ''' <summary>
    ''' KeyPress counterpart for the rate and date check boxes.
    ''' </summary>
    Private Sub ChkNetSaleRate_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ChkboxTaxRate.KeyPress, ChkboxRack.KeyPress, ChkboxExpDate.KeyPress, ChkboxMfgDate.KeyPress, ChkboxInterestRate.KeyPress, ChkboxTradeRate.KeyPress, ChkboxSaleRate.KeyPress, ChkboxMrp.KeyPress, Chkboxexptoprint.KeyPress, ChkboxTotQty.KeyPress, ChkCaseRate.KeyPress, ChkNetSaleRate.KeyPress
        On Error Resume Next
        KeyF(e)
    End Sub

    ''' <summary>
    ''' Enter highlight for the rate and date text boxes, including TextQtyFreeLot. No error trap is
    ''' set, so it depends on every listed sender supporting BackColor and SelectAll.
    ''' </summary>
    Private Sub TxtNetSaleRatePos_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextQtyFreeLot.Enter, TextTaxRateSize.Enter, TextTaxRatePos.Enter, TextTaxRatePrintName.Enter, TextMfgDatePos.Enter, TextExpDatePos.Enter, TextMfgDatePrintName.Enter, TextExpDatePrintName.Enter, TextRackSize.Enter, TextRackPos.Enter, TextRackPrintName.Enter, TextSaleRateSize.Enter, TextTradeRateSize.Enter, TextInterestRateSize.Enter, TextMrpPos.Enter, TextSaleRatePos.Enter, TextTradeRatePos.Enter, TextInterestRatePos.Enter, TextMrpPrintName.Enter, TextSaleRatePrintName.Enter, TextTradeRatePrintName.Enter, TextInterestRatePrintName.Enter, TextexptoprintPrintName.Enter, TextexptoprintPos.Enter, TextTotQtyPos.Enter, TextTotQtyPrintName.Enter, TxtCaseRatePos.Enter, TxtCaseRatePrintName.Enter, TxtNetSaleRatePos.Enter, TxtNetSaleRatePrintName.Enter
        sender.backcolor = System.Drawing.Color.Lime
        sender.SelectAll()
    End Sub


    ''' <summary>
    ''' KeyDown for the rate and date text group goes to Keyb.
    ''' </summary>
    Private Sub TxtNetSaleRatePos_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextQtyFreeLot.KeyDown, TextTaxRateSize.KeyDown, TextTaxRatePos.KeyDown, TextTaxRatePrintName.KeyDown, TextMfgDatePos.KeyDown, TextExpDatePos.KeyDown, TextMfgDatePrintName.KeyDown, TextExpDatePrintName.KeyDown, TextRackSize.KeyDown, TextRackPos.KeyDown, TextRackPrintName.KeyDown, TextSaleRateSize.KeyDown, TextTradeRateSize.KeyDown, TextInterestRateSize.KeyDown, TextMrpPos.KeyDown, TextSaleRatePos.KeyDown, TextTradeRatePos.KeyDown, TextInterestRatePos.KeyDown, TextMrpPrintName.KeyDown, TextSaleRatePrintName.KeyDown, TextTradeRatePrintName.KeyDown, TextInterestRatePrintName.KeyDown, TextexptoprintPrintName.KeyDown, TextexptoprintPos.KeyDown, TextTotQtyPos.KeyDown, TextTotQtyPrintName.KeyDown, TxtCaseRatePos.KeyDown, TxtCaseRatePrintName.KeyDown, TxtNetSaleRatePos.KeyDown, TxtNetSaleRatePrintName.KeyDown
        On Error Resume Next
        Keyb(e)
    End Sub

    ''' <summary>
    ''' Unlike most groups, this handler passes only carriage returns to KeyF; other characters get
    ''' no extra handling here. Enter in TextQtyFreeLot sends focus to Accept, which closes the rate
    ''' section; Enter in any other box of the group goes to KeyF.
    ''' </summary>
    Private Sub TxtNetSaleRatePos_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextQtyFreeLot.KeyPress, TextTaxRateSize.KeyPress, TextTaxRatePos.KeyPress, TextTaxRatePrintName.KeyPress, TextMfgDatePos.KeyPress, TextExpDatePos.KeyPress, TextMfgDatePrintName.KeyPress, TextExpDatePrintName.KeyPress, TextRackSize.KeyPress, TextRackPos.KeyPress, TextRackPrintName.KeyPress, TextSaleRateSize.KeyPress, TextTradeRateSize.KeyPress, TextInterestRateSize.KeyPress, TextMrpPos.KeyPress, TextSaleRatePos.KeyPress, TextTradeRatePos.KeyPress, TextInterestRatePos.KeyPress, TextMrpPrintName.KeyPress, TextSaleRatePrintName.KeyPress, TextTradeRatePrintName.KeyPress, TextInterestRatePrintName.KeyPress, TextexptoprintPrintName.KeyPress, TextexptoprintPos.KeyPress, TextTotQtyPos.KeyPress, TextTotQtyPrintName.KeyPress, TxtCaseRatePos.KeyPress, TxtCaseRatePrintName.KeyPress, TxtNetSaleRatePos.KeyPress, TxtNetSaleRatePrintName.KeyPress
        On Error Resume Next
        If Asc(e.KeyChar) = 13 Then
            ' The match is against the control's Name string. Renaming TextQtyFreeLot in the
            ' designer would silently move this box onto the KeyF path.
            If sender.name = "TextQtyFreeLot" Then
                ButtonAccept.Focus()
            Else
                KeyF(e)

            End If
        End If
    End Sub

    ''' <summary>
    ''' Leave is wired to TextQtyFreeLot and the print-name boxes of the rate group, turning them
    ''' white again.
    ''' </summary>
    Private Sub TxtNetSaleRatePos_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextQtyFreeLot.Leave, TextTaxRatePrintName.Leave, TextMfgDatePrintName.Leave, TextExpDatePrintName.Leave, TextRackPrintName.Leave, TextMrpPrintName.Leave, TextSaleRatePrintName.Leave, TextTradeRatePrintName.Leave, TextInterestRatePrintName.Leave, TextexptoprintPrintName.Leave, TextTotQtyPrintName.Leave, TxtCaseRatePrintName.Leave, TxtNetSaleRatePrintName.Leave
        sender.backcolor = System.Drawing.Color.White
    End Sub

    ''' <summary>
    ''' KeyDown for the amount check boxes (free amount, margins, weight, interest discount, MRP
    ''' total, trade-rate amount, tax amount, net sale amount, amount rate, flat rate) goes to Keyb.
    ''' </summary>
    Private Sub ChkAmountRate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ChkboxFreeAmt.KeyDown, ChkboxTotMarginAmt.KeyDown, ChkboxWeight.KeyDown, ChkboxMarginAmt.KeyDown, ChkboxInterestDisBill.KeyDown, ChkboxMRPTotal.KeyDown, ChkboxTRateAmount.KeyDown, ChkboxTaxAmount.KeyDown, ChkboxNetSaleAmt.KeyDown, ChkAmountRate.KeyDown, ChkFlatRate.KeyDown
        On Error Resume Next
        Keyb(e)
    End Sub

    ''' <summary>
    ''' KeyPress counterpart for the amount check boxes.
    ''' </summary>
    Private Sub ChkAmountRate_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ChkboxFreeAmt.KeyPress, ChkboxTotMarginAmt.KeyPress, ChkboxWeight.KeyPress, ChkboxMarginAmt.KeyPress, ChkboxInterestDisBill.KeyPress, ChkboxMRPTotal.KeyPress, ChkboxTRateAmount.KeyPress, ChkboxTaxAmount.KeyPress, ChkboxNetSaleAmt.KeyPress, ChkAmountRate.KeyPress, ChkFlatRate.KeyPress
        On Error Resume Next
        KeyF(e)
    End Sub

    ''' <summary>
    ''' KeyDown for the amount text group, which also includes the print mid-style box and the unit
    ''' boxes, goes to Keyb.
    ''' </summary>
    Private Sub TextPrintMidStyle_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextFreeAmtPrintName.KeyDown, TextFreeAmtPos.KeyDown, TextFreeAmtSize.KeyDown, TextPrintMidStyle.KeyDown, TextTotMarginAmtPrintName.KeyDown, TextTotMarginAmtPos.KeyDown, TextTotMarginAmtSize.KeyDown, TextMarginAmtPrintName.KeyDown, TextWeightPrintName.KeyDown, TextMarginAmtPos.KeyDown, TextWeightPos.KeyDown, TextMarginAmtSize.KeyDown, TextWeightSize.KeyDown, TextInterestDisBillPrintName.KeyDown, TextMRPTotalSize.KeyDown, TextTRateAmountSize.KeyDown, TextMRPTotalPos.KeyDown, TextTRateAmountPos.KeyDown, TextTaxAmountPos.KeyDown, TextMRPTotalPrintName.KeyDown, TextTRateAmountPrintName.KeyDown, TextTaxAmountPrintName.KeyDown, TextNetSaleAmtPos.KeyDown, TextNetSaleAmtPrintName.KeyDown, TxtAmountRatePos.KeyDown, TxtAmountRatePrintName.KeyDown, TxtFlatRatePrintName.KeyDown, TxtUnitPrintName.KeyDown, TxtUnitPos.KeyDown
        On Error Resume Next
        Keyb(e)
    End Sub

    ''' <summary>
    ''' Every key press in the amount text group goes to KeyF, with no special last-field case.
    ''' </summary>
    Private Sub TextPrintMidStyle_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextFreeAmtPrintName.KeyPress, TextFreeAmtPos.KeyPress, TextFreeAmtSize.KeyPress, TextPrintMidStyle.KeyPress, TextTotMarginAmtPrintName.KeyPress, TextTotMarginAmtPos.KeyPress, TextTotMarginAmtSize.KeyPress, TextMarginAmtPrintName.KeyPress, TextWeightPrintName.KeyPress, TextMarginAmtPos.KeyPress, TextWeightPos.KeyPress, TextMarginAmtSize.KeyPress, TextWeightSize.KeyPress, TextInterestDisBillPrintName.KeyPress, TextMRPTotalSize.KeyPress, TextTRateAmountSize.KeyPress, TextMRPTotalPos.KeyPress, TextTRateAmountPos.KeyPress, TextTaxAmountPos.KeyPress, TextMRPTotalPrintName.KeyPress, TextTRateAmountPrintName.KeyPress, TextTaxAmountPrintName.KeyPress, TextNetSaleAmtPos.KeyPress, TextNetSaleAmtPrintName.KeyPress, TxtAmountRatePos.KeyPress, TxtAmountRatePrintName.KeyPress, TxtFlatRatePrintName.KeyPress, TxtUnitPrintName.KeyPress, TxtUnitPos.KeyPress
        On Error Resume Next
        KeyF(e)
    End Sub

    ''' <summary>
    ''' The Leave list matches the KeyDown and KeyPress lists of this group, so each of these boxes
    ''' returns to white. No Enter handler for the group is in this file.
    ''' </summary>
    Private Sub TextPrintMidStyle_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextFreeAmtPrintName.Leave, TextFreeAmtPos.Leave, TextFreeAmtSize.Leave, TextPrintMidStyle.Leave, TextTotMarginAmtPrintName.Leave, TextTotMarginAmtPos.Leave, TextTotMarginAmtSize.Leave, TextMarginAmtPrintName.Leave, TextWeightPrintName.Leave, TextMarginAmtPos.Leave, TextWeightPos.Leave, TextMarginAmtSize.Leave, TextWeightSize.Leave, TextInterestDisBillPrintName.Leave, TextMRPTotalSize.Leave, TextTRateAmountSize.Leave, TextMRPTotalPos.Leave, TextTRateAmountPos.Leave, TextTaxAmountPos.Leave, TextMRPTotalPrintName.Leave, TextTRateAmountPrintName.Leave, TextTaxAmountPrintName.Leave, TextNetSaleAmtPos.Leave, TextNetSaleAmtPrintName.Leave, TxtAmountRatePos.Leave, TxtAmountRatePrintName.Leave, TxtFlatRatePrintName.Leave, TxtUnitPrintName.Leave, TxtUnitPos.Leave
        sender.backcolor = System.Drawing.Color.White
    End Sub
    ''' <summary>
    ''' KeyDown for the miscellaneous column check boxes (composition, per-total, leakage, private
    ''' mark, godown, cases, pack, short, salesman) goes to Keyb.
    ''' </summary>
    Private Sub ChkboxPrivateMark_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ChkboxProdComp.KeyDown, Chkboxdispertot.KeyDown, ChkboxComposition.KeyDown, ChkboxLeakage.KeyDown, ChkboxPrivateMark.KeyDown, ChkboxGodown.KeyDown, ChkboxCases.KeyDown, ChkboxPackInv.KeyDown, ChkboxShort.KeyDown, ChkSalesMan.KeyDown
        On Error Resume Next
        Keyb(e)
    End Sub

    ''' <summary>
    ''' KeyPress counterpart for the same check boxes.
    ''' </summary>
    Private Sub ChkboxPrivateMark_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ChkboxProdComp.KeyPress, Chkboxdispertot.KeyPress, ChkboxComposition.KeyPress, ChkboxLeakage.KeyPress, ChkboxPrivateMark.KeyPress, ChkboxGodown.KeyPress, ChkboxCases.KeyPress, ChkboxPackInv.KeyPress, ChkboxShort.KeyPress, ChkSalesMan.KeyPress
        On Error Resume Next
        KeyF(e)
    End Sub

    ''' <summary>
    ''' Enter highlight for the miscellaneous text group, which ends with the net discount value and
    ''' tax total column boxes.
    ''' </summary>
    Private Sub TxtNetDiscValuePrint_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextdispertotSize.Enter, TextCompositionPrintName.Enter, TextCompositionPos.Enter, TextCompositionSize.Enter, TextdispertotPrintName.Enter, TextProdCompPrintName.Enter, TextdispertotPos.Enter, TextProdCompPos.Enter, TextProdCompSize.Enter, TextLeakagePos.Enter, TextLeakagePrintName.Enter, TextPrivateMarkPos.Enter, TextPrivateMarkPrintName.Enter, TextGodownPrintName.Enter, TextGodownPos.Enter, TextCasesPrintName.Enter, TextPackInvPrintName.Enter, TextCasesPos.Enter, TextPackInvPos.Enter, TextShortPos.Enter, TextShortPrintName.Enter, TextGodownSize.Enter, TxtSalesManPrintName.Enter, TxtSalesManSize.Enter, TxtSalesManPos.Enter, TxtActualRateScheme.Enter, TxtNetDiscValuePrint.Enter, TxtTaxTotalCol.Enter
        sender.backcolor = System.Drawing.Color.Lime
        sender.SelectAll()
    End Sub

    ''' <summary>
    ''' KeyDown for the miscellaneous text group goes to Keyb.
    ''' </summary>
    Private Sub TxtNetDiscValuePrint_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextdispertotSize.KeyDown, TextCompositionPrintName.KeyDown, TextCompositionPos.KeyDown, TextCompositionSize.KeyDown, TextdispertotPrintName.KeyDown, TextProdCompPrintName.KeyDown, TextdispertotPos.KeyDown, TextProdCompPos.KeyDown, TextProdCompSize.KeyDown, TextLeakagePos.KeyDown, TextLeakagePrintName.KeyDown, TextPrivateMarkPos.KeyDown, TextPrivateMarkPrintName.KeyDown, TextGodownPrintName.KeyDown, TextGodownPos.KeyDown, TextCasesPrintName.KeyDown, TextPackInvPrintName.KeyDown, TextCasesPos.KeyDown, TextPackInvPos.KeyDown, TextShortPos.KeyDown, TextShortPrintName.KeyDown, TextGodownSize.KeyDown, TxtSalesManPrintName.KeyDown, TxtSalesManSize.KeyDown, TxtSalesManPos.KeyDown, TxtActualRateScheme.KeyDown, TxtNetDiscValuePrint.KeyDown, TxtTaxTotalCol.KeyDown
        On Error Resume Next
        Keyb(e)
    End Sub

    ''' <summary>
    ''' As in the rate group, only carriage returns are acted on. Enter in TxtNetDiscValuePrint
    ''' jumps to Accept; Enter in any other member goes to KeyF.
    ''' </summary>
    Private Sub TxtNetDiscValuePrint_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextdispertotSize.KeyPress, TextCompositionPrintName.KeyPress, TextCompositionPos.KeyPress, TextCompositionSize.KeyPress, TextdispertotPrintName.KeyPress, TextProdCompPrintName.KeyPress, TextdispertotPos.KeyPress, TextProdCompPos.KeyPress, TextProdCompSize.KeyPress, TextLeakagePos.KeyPress, TextLeakagePrintName.KeyPress, TextPrivateMarkPos.KeyPress, TextPrivateMarkPrintName.KeyPress, TextGodownPrintName.KeyPress, TextGodownPos.KeyPress, TextCasesPrintName.KeyPress, TextPackInvPrintName.KeyPress, TextCasesPos.KeyPress, TextPackInvPos.KeyPress, TextShortPos.KeyPress, TextShortPrintName.KeyPress, TextGodownSize.KeyPress, TxtSalesManPrintName.KeyPress, TxtSalesManSize.KeyPress, TxtSalesManPos.KeyPress, TxtActualRateScheme.KeyPress, TxtNetDiscValuePrint.KeyPress, TxtTaxTotalCol.KeyPress
        On Error Resume Next
        If Asc(e.KeyChar) = 13 Then
            If sender.name = "TxtNetDiscValuePrint" Then
                ButtonAccept.Focus()
            Else
                KeyF(e)

            End If
        End If
    End Sub
    ''' <summary>
    ''' This group's Leave handler traps errors, unlike the rate-group Leave handler above. Its list
    ''' mirrors the Enter list exactly.
    ''' </summary>
    Private Sub TxtNetDiscValuePrint_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextdispertotSize.Leave, TextCompositionPrintName.Leave, TextCompositionPos.Leave, TextCompositionSize.Leave, TextdispertotPrintName.Leave, TextProdCompPrintName.Leave, TextdispertotPos.Leave, TextProdCompPos.Leave, TextProdCompSize.Leave, TextLeakagePos.Leave, TextLeakagePrintName.Leave, TextPrivateMarkPos.Leave, TextPrivateMarkPrintName.Leave, TextGodownPrintName.Leave, TextGodownPos.Leave, TextCasesPrintName.Leave, TextPackInvPrintName.Leave, TextCasesPos.Leave, TextPackInvPos.Leave, TextShortPos.Leave, TextShortPrintName.Leave, TextGodownSize.Leave, TxtSalesManPrintName.Leave, TxtSalesManSize.Leave, TxtSalesManPos.Leave, TxtActualRateScheme.Leave, TxtNetDiscValuePrint.Leave, TxtTaxTotalCol.Leave
        On Error Resume Next
        sender.backcolor = System.Drawing.Color.White
    End Sub

    ''' <summary>
    ''' KeyDown for the GST, cess and taxable-amount check boxes goes to Keyb.
    ''' </summary>
    Private Sub ChkSpecificcessTaxPer_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ChkSGSTTaxPer.KeyDown, ChkCGSTTax.KeyDown, ChkCGSTTaxPer.KeyDown, ChkSGSTTax.KeyDown, ChkIGSTTax.KeyDown, ChkIGSTTaxPer.KeyDown, ChkTaxableAmt.KeyDown, ChkCessTaxPer.KeyDown, ChkCessTax.KeyDown, ChkSpecificcessTaxPer.KeyDown, ChkSpecificcessTax.KeyDown
        On Error Resume Next
        Keyb(e)
    End Sub

    ''' <summary>
    ''' KeyPress counterpart for the tax check boxes.
    ''' </summary>
    Private Sub ChkSpecificcessTaxPer_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ChkSGSTTaxPer.KeyPress, ChkCGSTTax.KeyPress, ChkCGSTTaxPer.KeyPress, ChkSGSTTax.KeyPress, ChkIGSTTax.KeyPress, ChkIGSTTaxPer.KeyPress, ChkTaxableAmt.KeyPress, ChkCessTaxPer.KeyPress, ChkCessTax.KeyPress, ChkSpecificcessTaxPer.KeyPress, ChkSpecificcessTax.KeyPress
        On Error Resume Next
        KeyF(e)
    End Sub

    ''' <summary>
    ''' Highlights the print-name and position boxes for SGST, CGST, IGST, cess, specific cess and
    ''' taxable amount.
    ''' </summary>
    Private Sub TxtSpecificcessTaxPerPrintName_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtSGSTTaxPerPrintName.Enter, TxtSGSTTaxPerPos.Enter, TxtCGSTTaxPrintName.Enter, TxtCGSTTaxPos.Enter, TxtCGSTTaxPerPrintName.Enter, TxtCGSTTaxPerPos.Enter, TxtSGSTTaxPrintName.Enter, TxtSGSTTaxPos.Enter, TxtIGSTTaxPrintName.Enter, TxtIGSTTaxPos.Enter, TxtIGSTTaxPerPrintName.Enter, TxtIGSTTaxPerPos.Enter, TxtTaxableAmtPrintName.Enter, TxtTaxableAmtPos.Enter, TxtCessTaxPerPrintName.Enter, TxtCessTaxPerPos.Enter, TxtCessTaxPrintName.Enter, TxtCessTaxPos.Enter, TxtSpecificcessTaxPerPrintName.Enter, TxtSpecificcessTaxPerPos.Enter, TxtSpecificcessTaxPos.Enter, TxtSpecificcessTaxPrintName.Enter
        sender.backcolor = System.Drawing.Color.Lime
        sender.SelectAll()
    End Sub
    ''' <summary>
    ''' KeyDown for the tax text group goes to Keyb.
    ''' </summary>
    Private Sub TxtSpecificcessTaxPerPrintName_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtSGSTTaxPerPrintName.KeyDown, TxtSGSTTaxPerPos.KeyDown, TxtCGSTTaxPrintName.KeyDown, TxtCGSTTaxPos.KeyDown, TxtCGSTTaxPerPrintName.KeyDown, TxtCGSTTaxPerPos.KeyDown, TxtSGSTTaxPrintName.KeyDown, TxtSGSTTaxPos.KeyDown, TxtIGSTTaxPrintName.KeyDown, TxtIGSTTaxPos.KeyDown, TxtIGSTTaxPerPrintName.KeyDown, TxtIGSTTaxPerPos.KeyDown, TxtTaxableAmtPrintName.KeyDown, TxtTaxableAmtPos.KeyDown, TxtCessTaxPerPrintName.KeyDown, TxtCessTaxPerPos.KeyDown, TxtCessTaxPrintName.KeyDown, TxtCessTaxPos.KeyDown, TxtSpecificcessTaxPerPrintName.KeyDown, TxtSpecificcessTaxPerPos.KeyDown, TxtSpecificcessTaxPos.KeyDown, TxtSpecificcessTaxPrintName.KeyDown
        On Error Resume Next
        Keyb(e)
    End Sub

    ''' <summary>
    ''' Every key press in the tax text group goes to KeyF; no member sends focus straight to
    ''' Accept.
    ''' </summary>
    Private Sub TxtSpecificcessTaxPerPrintName_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtSGSTTaxPerPrintName.KeyPress, TxtSGSTTaxPerPos.KeyPress, TxtCGSTTaxPrintName.KeyPress, TxtCGSTTaxPos.KeyPress, TxtCGSTTaxPerPrintName.KeyPress, TxtCGSTTaxPerPos.KeyPress, TxtSGSTTaxPrintName.KeyPress, TxtSGSTTaxPos.KeyPress, TxtIGSTTaxPrintName.KeyPress, TxtIGSTTaxPos.KeyPress, TxtIGSTTaxPerPrintName.KeyPress, TxtIGSTTaxPerPos.KeyPress, TxtTaxableAmtPrintName.KeyPress, TxtTaxableAmtPos.KeyPress, TxtCessTaxPerPrintName.KeyPress, TxtCessTaxPerPos.KeyPress, TxtCessTaxPrintName.KeyPress, TxtCessTaxPos.KeyPress, TxtSpecificcessTaxPerPrintName.KeyPress, TxtSpecificcessTaxPerPos.KeyPress, TxtSpecificcessTaxPos.KeyPress, TxtSpecificcessTaxPrintName.KeyPress
        On Error Resume Next
        KeyF(e)
    End Sub

    ''' <summary>
    ''' Leave list mirrors the Enter list of the tax group, so every tax box returns to white.
    ''' </summary>
    Private Sub TxtSpecificcessTaxPerPrintName_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtSGSTTaxPerPrintName.Leave, TxtSGSTTaxPerPos.Leave, TxtCGSTTaxPrintName.Leave, TxtCGSTTaxPos.Leave, TxtCGSTTaxPerPrintName.Leave, TxtCGSTTaxPerPos.Leave, TxtSGSTTaxPrintName.Leave, TxtSGSTTaxPos.Leave, TxtIGSTTaxPrintName.Leave, TxtIGSTTaxPos.Leave, TxtIGSTTaxPerPrintName.Leave, TxtIGSTTaxPerPos.Leave, TxtTaxableAmtPrintName.Leave, TxtTaxableAmtPos.Leave, TxtCessTaxPerPrintName.Leave, TxtCessTaxPerPos.Leave, TxtCessTaxPrintName.Leave, TxtCessTaxPos.Leave, TxtSpecificcessTaxPerPrintName.Leave, TxtSpecificcessTaxPerPos.Leave, TxtSpecificcessTaxPos.Leave, TxtSpecificcessTaxPrintName.Leave
        sender.backcolor = System.Drawing.Color.White
    End Sub

    ''' <summary>
    ''' KeyDown for the discount check boxes, including the third and fourth discount percentage and
    ''' amount, goes to Keyb.
    ''' </summary>
    Private Sub ChkDiscountRate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ChkboxDiscountRsqty.KeyDown, ChkboxDiscountRS.KeyDown, ChkboxDisForNet.KeyDown, ChkboxTradeDisAmt.KeyDown, ChkboxTradeDiscount.KeyDown, ChkboxDiscountAmt.KeyDown, ChkDiscountRate.KeyDown, ChkDiscount4Amt.KeyDown, ChkDiscount4Per.KeyDown, ChkDiscount3Amt.KeyDown, ChkDiscount3Per.KeyDown
        On Error Resume Next
        Keyb(e)
    End Sub

    ''' <summary>
    ''' KeyPress counterpart for the discount check boxes.
    ''' </summary>
    Private Sub ChkDiscountRate_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ChkboxDiscountRsqty.KeyPress, ChkboxDiscountRS.KeyPress, ChkboxDisForNet.KeyPress, ChkboxTradeDisAmt.KeyPress, ChkboxTradeDiscount.KeyPress, ChkboxDiscountAmt.KeyPress, ChkDiscountRate.KeyPress, ChkDiscount4Amt.KeyPress, ChkDiscount4Per.KeyPress, ChkDiscount3Amt.KeyPress, ChkDiscount3Per.KeyPress
        On Error Resume Next
        KeyF(e)
    End Sub
    ''' <summary>
    ''' Enter highlight for the discount text boxes, ending with TextDisForNetSize.
    ''' </summary>
    Private Sub TxtDiscountRatePos_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextDiscountRsqtyPrintName.Enter, TextDiscountRsqtyPos.Enter, TextDiscountRsqtySize.Enter, TextDiscountRSPrintName.Enter, TextDiscountRSPos.Enter, TextDisForNetPrintName.Enter, TextDisForNetPos.Enter, TextDiscountRSSize.Enter, TextTradeDisAmtPrintName.Enter, TextTradeDisAmtSize.Enter, TextTradeDisAmtPos.Enter, TextTradeDiscountPos.Enter, TextDiscountAmtPos.Enter, TextTradeDiscountPrintName.Enter, TextDiscountAmtPrintName.Enter, TxtDiscountRatePos.Enter, TxtDiscountRatePrintName.Enter, TxtDiscount4AmtPrintName.Enter, TxtDiscount4AmtPos.Enter, TxtDiscount4PerPrintName.Enter, TxtDiscount4PerPos.Enter, TxtDiscount3AmtPrintName.Enter, TxtDiscount3AmtPos.Enter, TxtDiscount3PerPrintName.Enter, TxtDiscount3PerPos.Enter, TextDisForNetSize.Enter
        sender.backcolor = System.Drawing.Color.Lime
        sender.SelectAll()
    End Sub
    ''' <summary>
    ''' KeyDown for the discount text group goes to Keyb.
    ''' </summary>
    Private Sub TxtDiscountRatePos_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextDiscountRsqtyPrintName.KeyDown, TextDiscountRsqtyPos.KeyDown, TextDiscountRsqtySize.KeyDown, TextDiscountRSPrintName.KeyDown, TextDiscountRSPos.KeyDown, TextDisForNetPrintName.KeyDown, TextDisForNetPos.KeyDown, TextDiscountRSSize.KeyDown, TextTradeDisAmtPrintName.KeyDown, TextTradeDisAmtSize.KeyDown, TextTradeDisAmtPos.KeyDown, TextTradeDiscountPos.KeyDown, TextDiscountAmtPos.KeyDown, TextTradeDiscountPrintName.KeyDown, TextDiscountAmtPrintName.KeyDown, TxtDiscountRatePos.KeyDown, TxtDiscountRatePrintName.KeyDown, TxtDiscount4AmtPrintName.KeyDown, TxtDiscount4AmtPos.KeyDown, TxtDiscount4PerPrintName.KeyDown, TxtDiscount4PerPos.KeyDown, TxtDiscount3AmtPrintName.KeyDown, TxtDiscount3AmtPos.KeyDown, TxtDiscount3PerPrintName.KeyDown, TxtDiscount3PerPos.KeyDown, TextDisForNetSize.KeyDown
        On Error Resume Next
        Keyb(e)
    End Sub

    ''' <summary>
    ''' Only carriage returns are handled. Enter in TextDisForNetSize moves to Accept; Enter in any
    ''' other discount box goes to KeyF.
    ''' </summary>
    Private Sub TxtDiscountRatePos_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextDiscountRsqtyPrintName.KeyPress, TextDiscountRsqtyPos.KeyPress, TextDiscountRsqtySize.KeyPress, TextDiscountRSPrintName.KeyPress, TextDiscountRSPos.KeyPress, TextDisForNetPrintName.KeyPress, TextDisForNetPos.KeyPress, TextDiscountRSSize.KeyPress, TextTradeDisAmtPrintName.KeyPress, TextTradeDisAmtSize.KeyPress, TextTradeDisAmtPos.KeyPress, TextTradeDiscountPos.KeyPress, TextDiscountAmtPos.KeyPress, TextTradeDiscountPrintName.KeyPress, TextDiscountAmtPrintName.KeyPress, TxtDiscountRatePos.KeyPress, TxtDiscountRatePrintName.KeyPress, TxtDiscount4AmtPrintName.KeyPress, TxtDiscount4AmtPos.KeyPress, TxtDiscount4PerPrintName.KeyPress, TxtDiscount4PerPos.KeyPress, TxtDiscount3AmtPrintName.KeyPress, TxtDiscount3AmtPos.KeyPress, TxtDiscount3PerPrintName.KeyPress, TxtDiscount3PerPos.KeyPress, TextDisForNetSize.KeyPress
        On Error Resume Next
        If Asc(e.KeyChar) = 13 Then
            If sender.name = "TextDisForNetSize" Then
                ButtonAccept.Focus()
            Else
                KeyF(e)
            End If
        End If
    End Sub


    ''' <summary>
    ''' Leave list mirrors the Enter list, so each discount box turns white again.
    ''' </summary>
    Private Sub TxtDiscountRatePos_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextDiscountRsqtyPrintName.Leave, TextDiscountRsqtyPos.Leave, TextDiscountRsqtySize.Leave, TextDiscountRSPrintName.Leave, TextDiscountRSPos.Leave, TextDisForNetPrintName.Leave, TextDisForNetPos.Leave, TextDiscountRSSize.Leave, TextTradeDisAmtPrintName.Leave, TextTradeDisAmtSize.Leave, TextTradeDisAmtPos.Leave, TextTradeDiscountPos.Leave, TextDiscountAmtPos.Leave, TextTradeDiscountPrintName.Leave, TextDiscountAmtPrintName.Leave, TxtDiscountRatePos.Leave, TxtDiscountRatePrintName.Leave, TxtDiscount4AmtPrintName.Leave, TxtDiscount4AmtPos.Leave, TxtDiscount4PerPrintName.Leave, TxtDiscount4PerPos.Leave, TxtDiscount3AmtPrintName.Leave, TxtDiscount3AmtPos.Leave, TxtDiscount3PerPrintName.Leave, TxtDiscount3PerPos.Leave, TextDisForNetSize.Leave
        sender.backcolor = System.Drawing.Color.White
    End Sub

    ''' <summary>
    ''' Serves both the footer size box and the custom-footer check box. As with the header pair,
    ''' Escape goes to Accept after Keyb has run.
    ''' </summary>
    Private Sub ChkboxCustomFooter_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextFooterSize.KeyDown, ChkboxCustomFooter.KeyDown
        On Error Resume Next
        Keyb(e)
        If e.KeyCode = Keys.Escape Then
            ButtonAccept.Focus()
        End If
    End Sub
    ''' <summary>
    ''' KeyPress for the footer pair goes to KeyF.
    ''' </summary>
    Private Sub ChkboxCustomFooter_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextFooterSize.KeyPress, ChkboxCustomFooter.KeyPress
        On Error Resume Next
        KeyF(e)
    End Sub
    ''' <summary>
    ''' Footer line and footer size boxes select their text on entry. This handler sets no error
    ''' trap, unlike the header Enter handler.
    ''' </summary>
    Private Sub TextFooterSize_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextFooterLine.Enter, TextFooterSize.Enter
        sender.backcolor = System.Drawing.Color.Lime
        sender.SelectAll()
    End Sub
    ''' <summary>
    ''' Returns the footer boxes to white when focus moves on.
    ''' </summary>
    Private Sub TextFooterSize_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextFooterLine.Leave, TextFooterSize.Leave
        sender.backcolor = System.Drawing.Color.White
    End Sub


End Class
