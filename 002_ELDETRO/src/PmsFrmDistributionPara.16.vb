' Keeps the print-layout editor usable while records are typed: it checks Pos and Size boxes for
' duplicates when they lose focus, moves focus on Enter and on tab changes, colours boxes as focus
' arrives or leaves, blanks a new layout record, and asks before closing. Every duplicate check
' goes through RkDuplicatePosSize. Each handler passes the box's own text and name plus the
' numeric size and position of its pair, and puts focus back on the box when the call returns
' False. Beyond that, the routines share no state except the form's controls.
Imports System.Data.OleDb
Imports System.Drawing.Printing
Imports ELDETRO.ResizeListner
Imports System.Windows.Forms
Imports System.Management
Imports PmsUserRightsNet4v2
Imports ELDETRO.RawPrinterHelper

Partial Public Class PmsFrmDistributionPara
    Inherits System.Windows.Forms.Form

#Region "Duplicate Pos/Size Checking "
    ''' <summary>
    ''' Both boxes of the TextDiscountRsqty pair share this handler. The Size value goes before the
    ''' Pos value, the same order every handler here uses. Val reads an empty box as 0 and reads
    ''' only leading digits, so "12x" counts as 12.
    ''' </summary>
    Private Sub TextDiscountRsqtyPos_LostFocus(sender As Object, e As EventArgs) Handles TextDiscountRsqtyPos.LostFocus, TextDiscountRsqtySize.LostFocus
        ' The starting True is always replaced by the result of the call below.
        Dim TFlagForValidation As Boolean = True

        ' sender is typed as Object, so .text and .name are resolved at run time. Passing them
        ' lets one call serve whichever box of the pair lost focus.
        TFlagForValidation = RkDuplicatePosSize(sender.text, sender.name, Val(TextDiscountRsqtySize.Text), Val(TextDiscountRsqtyPos.Text))
        If TFlagForValidation = False Then
            MsgBox("Duplicate Pos/Size Not Allowed!", MsgBoxStyle.Information)
            ' Returning focus keeps the user in the box. The message appears again each time focus
            ' leaves while the clash remains.
            sender.focus()
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Same check for the TextDisForNet pair, again with size before position.
    ''' </summary>
    Private Sub TextDisForNetPos_LostFocus(sender As Object, e As EventArgs) Handles TextDisForNetPos.LostFocus, TextDisForNetSize.LostFocus
        Dim TFlagForValidation As Boolean = True

        ' The pair is read directly by name here, so both values are current even when only one
        ' box was edited.
        TFlagForValidation = RkDuplicatePosSize(sender.text, sender.name, Val(TextDisForNetSize.Text), Val(TextDisForNetPos.Text))
        If TFlagForValidation = False Then
            MsgBox("Duplicate Pos/Size Not Allowed!", MsgBoxStyle.Information)
            sender.focus()
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' The same check for the other Pos and Size boxes listed in RkDuplicatePosSize. The partner
    ''' box is found by name, so TextWeightPos pairs with TextWeightSize; a Pos box without a Size
    ''' box is checked with size 0, as its row in that list has no size control.
    ''' </summary>
    Private Sub TextPosSize_LostFocus(sender As Object, e As EventArgs) Handles TextCasesPos.LostFocus, TextCompositionPos.LostFocus, TextCompositionSize.LostFocus,
            TextDiscountAmtPos.LostFocus, TextDiscountRSPos.LostFocus, TextDiscountRSSize.LostFocus,
            TextFreeAmtPos.LostFocus, TextFreeAmtSize.LostFocus, TextGodownPos.LostFocus,
            TextGodownSize.LostFocus, TextLeakagePos.LostFocus, TextMRPTotalPos.LostFocus,
            TextMRPTotalSize.LostFocus, TextMarginAmtPos.LostFocus, TextMarginAmtSize.LostFocus,
            TextNetSaleAmtPos.LostFocus, TextPackInvPos.LostFocus, TextPrivateMarkPos.LostFocus,
            TextProdCompPos.LostFocus, TextProdCompSize.LostFocus, TextShortPos.LostFocus,
            TextSlNoPos.LostFocus, TextTRateAmountPos.LostFocus, TextTRateAmountSize.LostFocus,
            TextTaxAmountPos.LostFocus, TextTotMarginAmtPos.LostFocus, TextTotMarginAmtSize.LostFocus,
            TextTradeDisAmtPos.LostFocus, TextTradeDisAmtSize.LostFocus, TextTradeDiscountPos.LostFocus,
            TextWeightPos.LostFocus, TextWeightSize.LostFocus, TextdispertotPos.LostFocus,
            TextdispertotSize.LostFocus, TxtAmountRatePos.LostFocus, TxtCGSTTaxPerPos.LostFocus,
            TxtCGSTTaxPos.LostFocus, TxtCessTaxPerPos.LostFocus, TxtCessTaxPos.LostFocus,
            TxtDiscount3AmtPos.LostFocus, TxtDiscount3PerPos.LostFocus, TxtDiscount4AmtPos.LostFocus,
            TxtDiscount4PerPos.LostFocus, TxtDiscountRatePos.LostFocus, TxtIGSTTaxPerPos.LostFocus,
            TxtIGSTTaxPos.LostFocus, TxtSGSTTaxPerPos.LostFocus, TxtSGSTTaxPos.LostFocus,
            TxtSalesManPos.LostFocus, TxtSalesManSize.LostFocus, TxtSpecificcessTaxPerPos.LostFocus,
            TxtSpecificcessTaxPos.LostFocus, TxtTaxableAmtPos.LostFocus, TxtUnitPos.LostFocus
        ' Each Pos or Size box in the Handles list is resolved to its pair by name, so one handler
        ' covers them all.
        Dim TFlagForValidation As Boolean = True
        Dim columnName As String = sender.name
        ' The suffix is cut from the name. "TextWeightSize" does not end in "Pos", so 4 characters
        ' go and "TextWeight" is left, while "TxtUnitPos" loses 3 and becomes "TxtUnit". A name
        ' that does not end in "Pos" is taken to end in "Size", which holds for every control in
        ' the list above.
        columnName = columnName.Substring(0, columnName.Length - If(columnName.EndsWith("Pos"), 3, 4))
        ' Passing True makes Find search nested containers such as tab pages, so boxes on any tab
        ' are found. Only the first match of each name is used below.
        Dim posBox() As Control = Me.Controls.Find(columnName & "Pos", True)
        Dim sizeBox() As Control = Me.Controls.Find(columnName & "Size", True)

        ' Size goes before position, as in the two handlers above. A box that exists but is empty
        ' also counts as 0 through Val.
        TFlagForValidation = RkDuplicatePosSize(sender.text, sender.name, If(sizeBox.Length > 0, Val(sizeBox(0).Text), 0), If(posBox.Length > 0, Val(posBox(0).Text), 0))
        If TFlagForValidation = False Then
            MsgBox("Duplicate Pos/Size Not Allowed!", MsgBoxStyle.Information)
            sender.focus()
            Exit Sub
        End If
    End Sub

#End Region
    ''' <summary>
    ''' Asc of the typed key is compared with Keys.Enter, which is 13, the carriage return the Enter
    ''' key sends. Enter therefore jumps to the save button. The key press is not marked handled.
    ''' </summary>
    Private Sub TxtNewRecordName_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtNewRecordName.KeyPress
        If Asc(e.KeyChar) = Keys.Enter Then
            BtnSave.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Same Enter shortcut for the other record-name box, which leads to ButttonSave instead.
    ''' </summary>
    Private Sub TextNewRecordName_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextNewRecordName.KeyPress
        If Asc(e.KeyChar) = Keys.Enter Then
            ButttonSave.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Resets each field of the layout record editor to blank or unchecked so a new record can be
    ''' entered, then restores the Accept caption and moves focus. It is declared as a Function with
    ''' no return type and no Return, so it yields Nothing and is called only for its effects.
    ''' </summary>
    Function RK_DosNewRecordClear()
        ' With On Error Resume Next, an assignment that throws is skipped and clearing goes on
        ' with the next field.
        On Error Resume Next
        TextNewRecordName.Text = ""
        TextPHeaderType.Text = ""
        TextPageLength.Text = ""
        TextProductOrder.Text = ""
        TextQtyFormat.Text = ""
        TextExpDateFormat.Text = ""
        TextExpToPrintFormat.Text = ""
        TextNetRatePrintSize.Text = ""
        CheckBoxProductHeader.Checked = False
        ChkboxQtyWithPack.Checked = False
        ChkboxDiscountAddLessPrint.Checked = False
        ChkboxNetRateWithoutRupeesDiscount.Checked = False
        ChkboxNetTotal.Checked = False
        ChkboxProductMultiLine.Checked = False
        ChkboxAmountOnTax.Checked = False
        ChkboxMultiMRP.Checked = False
        TextHeaderSize.Text = ""
        TextHeadline10.Text = ""
        ChkboxSerialNo.Checked = False
        TextSlNoPrintName.Text = ""
        TextSlNoPos.Text = ""
        ChkboxProductName.Checked = False
        TextProductPrintName.Text = ""
        TextProductNamePos.Text = ""
        TextProductNameSize.Text = ""
        ChkboxProductCode.Checked = False
        TextProductCodePrintName.Text = ""
        TextProductCodePos.Text = ""
        TextProductCodeSize.Text = ""
        TextProductCodeAlign.Text = ""
        TextProductCodeStyle.Text = ""
        ChkProductHsn.Checked = False
        TxtProductHsnPrintName.Text = ""
        TxtProductHsnPos.Text = ""
        TxtProductHsnSize.Text = ""
        ChkboxMfg.Checked = False
        TextMfgPrintName.Text = ""
        TextMfgPos.Text = ""
        TextMfgSize.Text = ""
        TextMfgStyle.Text = ""
        ChkboxPacking.Checked = False
        TextPackingPrintName.Text = ""
        TextPackingPos.Text = ""
        TextPackingSize.Text = ""
        ChkboxBatchNo.Checked = False
        TextBatchNoPrintName.Text = ""
        TextBatchNoPos.Text = ""
        TextBatchNoSize.Text = ""
        ChkboxBatchtoPrint.Checked = False
        TextBatchtoPrintPrintName.Text = ""
        TextBatchtoPrintPos.Text = ""
        TextBatchtoPrintSize.Text = ""
        TextBatchtoPrintAlign.Text = ""
        ChkboxQuantity.Checked = False
        TextQuantityPrintName.Text = ""
        TextQuantityPos.Text = ""
        TextQuantityAlign.Text = ""
        ChkboxFree.Checked = False
        TextFreePrintName.Text = ""
        TextFreePos.Text = ""
        ChkboxRpl.Checked = False
        TextRplPrintName.Text = ""
        TextRplPos.Text = ""
        TextRplSize.Text = ""
        TextRplAlign.Text = ""
        ChkboxPackQty.Checked = False
        TextPackQtyPrintName.Text = ""
        TextPackQtyPos.Text = ""
        TextPackQtySize.Text = ""
        TextPackQtyAlign.Text = ""
        ChkPieceQty.Checked = False
        TxtPieceQtyPrintName.Text = ""
        TxtPieceQtyPos.Text = ""
        TxtPieceQtyStyle.Text = ""
        ChkboxTotQty.Checked = False
        TextTotQtyPrintName.Text = ""
        TextTotQtyPos.Text = ""
        ChkboxRack.Checked = False
        TextRackPrintName.Text = ""
        TextRackPos.Text = ""
        TextRackSize.Text = ""
        ChkboxMfgDate.Checked = False
        TextMfgDatePrintName.Text = ""
        TextMfgDatePos.Text = ""
        ChkboxExpDate.Checked = False
        TextExpDatePrintName.Text = ""
        TextExpDatePos.Text = ""
        Chkboxexptoprint.Checked = False
        TextexptoprintPrintName.Text = ""
        TextexptoprintPos.Text = ""
        ChkboxMrp.Checked = False
        TextMrpPrintName.Text = ""
        TextMrpPos.Text = ""
        ' ChkboxSaleRate is set True here but set False again near the end, so its final state is
        ' unchecked like the other boxes.
        ChkboxSaleRate.Checked = True

        TextSaleRatePrintName.Text = ""
        TextSaleRatePos.Text = ""
        TextSaleRateSize.Text = ""
        TextSaleRateAlign.Text = ""
        TextSaleRateStyle.Text = ""
        ChkboxTradeRate.Checked = False
        TextTradeRatePrintName.Text = ""
        TextTradeRatePos.Text = ""
        TextTradeRateSize.Text = ""
        TextTradeRateAlign.Text = ""
        TextTradeRateStyle.Text = ""
        ChkboxInterestRate.Checked = False
        TextInterestRatePrintName.Text = ""
        TextInterestRatePos.Text = ""
        TextInterestRateSize.Text = ""
        ChkboxTaxRate.Checked = False
        TextTaxRatePrintName.Text = ""
        TextTaxRatePos.Text = ""
        TextTaxRateSize.Text = ""
        TextTaxRateAlign.Text = ""
        ChkCaseRate.Checked = False
        TxtCaseRatePrintName.Text = ""
        TxtCaseRatePos.Text = ""
        TxtCaseRateStyle.Text = ""
        ChkNetSaleRate.Checked = False
        TxtNetSaleRatePrintName.Text = ""
        TxtNetSaleRatePos.Text = ""
        TxtNetSaleRateStyle.Text = ""

        ' Quantity, rate and amount columns follow, each with its check box, print name, Pos and,
        ' where present, Size, Align or Style boxes.
        TextQtyFreeLot.Text = ""
        ChkAmountRate.Checked = False
        TxtAmountRatePrintName.Text = ""
        TxtAmountRatePos.Text = ""
        ChkFlatRate.Checked = False
        TxtFlatRatePrintName.Text = ""
        ChkboxMRPTotal.Checked = False
        TextMRPTotalPrintName.Text = ""
        TextMRPTotalPos.Text = ""
        TextMRPTotalSize.Text = ""
        TextMRPTotalStyle.Text = ""
        ChkboxNetSaleAmt.Checked = False
        TextNetSaleAmtPrintName.Text = ""
        TextNetSaleAmtPos.Text = ""
        TextNetSaleAmtStyle.Text = ""
        ChkboxTRateAmount.Checked = False
        TextTRateAmountPrintName.Text = ""
        TextTRateAmountPos.Text = ""
        TextTRateAmountSize.Text = ""
        ChkboxTaxAmount.Checked = False
        TextTaxAmountPrintName.Text = ""
        TextTaxAmountPos.Text = ""
        ChkboxFreeAmt.Checked = False
        TextFreeAmtPrintName.Text = ""
        TextFreeAmtPos.Text = ""
        TextFreeAmtSize.Text = ""
        TextFreeAmtStyle.Text = ""
        ChkboxMarginAmt.Checked = False
        TextMarginAmtPrintName.Text = ""
        TextMarginAmtPos.Text = ""
        TextMarginAmtSize.Text = ""
        TextMarginAmtStyle.Text = ""
        ChkboxTotMarginAmt.Checked = False
        TextTotMarginAmtPrintName.Text = ""
        TextTotMarginAmtPos.Text = ""
        TextTotMarginAmtSize.Text = ""
        ChkboxWeight.Checked = False
        TextWeightPrintName.Text = ""
        TextWeightPos.Text = ""
        TextWeightSize.Text = ""
        TextWeightStyle.Text = ""

        ChkUnit.Checked = False
        TxtUnitPrintName.Text = ""
        TxtUnitPos.Text = ""
        TxtUnitStyle.Text = ""

        ' Only a few Pos and Size boxes cleared from here on appear in the duplicate-check
        ' handlers above. Others, such as TextProductNamePos, are only recoloured on Leave.
        ChkboxInterestDisBill.Checked = False
        TextInterestDisBillPrintName.Text = ""
        TextPrintMidStyle.Text = ""
        ChkboxProdComp.Checked = False
        TextProdCompPrintName.Text = ""
        TextProdCompPos.Text = ""
        TextProdCompSize.Text = ""

        Chkboxdispertot.Checked = False
        TextdispertotPrintName.Text = ""
        TextdispertotPos.Text = ""
        TextdispertotSize.Text = ""


        ChkboxComposition.Checked = False
        TextCompositionPrintName.Text = ""
        TextCompositionPos.Text = ""
        TextCompositionSize.Text = ""
        ChkboxGodown.Checked = False
        TextGodownPrintName.Text = ""
        TextGodownPos.Text = ""
        TextGodownSize.Text = ""
        ChkboxShort.Checked = False
        TextShortPrintName.Text = ""
        TextShortPos.Text = ""
        ChkboxCases.Checked = False
        TextCasesPrintName.Text = ""
        TextCasesPos.Text = ""
        ChkboxPackInv.Checked = False
        TextPackInvPrintName.Text = ""
        TextPackInvPos.Text = ""
        ChkboxPrivateMark.Checked = False
        ChkboxLeakage.Checked = False
        ChkSalesMan.Checked = False
        TextPrivateMarkPrintName.Text = ""
        TextPrivateMarkPos.Text = ""
        TextLeakagePrintName.Text = ""
        TextLeakagePos.Text = ""
        TxtSalesManPrintName.Text = ""
        TxtSalesManPos.Text = ""
        TxtSalesManSize.Text = ""
        TxtActualRateScheme.Text = ""
        TxtTaxTotalCol.Text = ""
        TxtNetDiscValuePrint.Text = ""

        ' The tax columns are cleared in groups: check boxes first, then print names, then
        ' positions.
        ChkCGSTTaxPer.Checked = False
        ChkCGSTTax.Checked = False
        ChkSGSTTaxPer.Checked = False
        ChkSGSTTax.Checked = False
        ChkIGSTTaxPer.Checked = False
        ChkIGSTTax.Checked = False
        ChkCessTaxPer.Checked = False
        ChkCessTax.Checked = False
        ChkSpecificcessTaxPer.Checked = False
        ChkSpecificcessTax.Checked = False
        ChkTaxableAmt.Checked = False

        TxtCGSTTaxPerPrintName.Text = ""
        TxtCGSTTaxPrintName.Text = ""
        TxtSGSTTaxPerPrintName.Text = ""
        TxtSGSTTaxPrintName.Text = ""
        TxtIGSTTaxPerPrintName.Text = ""
        TxtIGSTTaxPrintName.Text = ""
        TxtCessTaxPerPrintName.Text = ""
        TxtCessTaxPrintName.Text = ""
        TxtSpecificcessTaxPerPrintName.Text = ""
        TxtSpecificcessTaxPrintName.Text = ""
        TxtTaxableAmtPrintName.Text = ""

        TxtCGSTTaxPerPos.Text = ""
        TxtCGSTTaxPos.Text = ""
        TxtSGSTTaxPerPos.Text = ""
        TxtSGSTTaxPos.Text = ""
        TxtIGSTTaxPerPos.Text = ""
        TxtIGSTTaxPos.Text = ""
        TxtCessTaxPerPos.Text = ""
        TxtCessTaxPos.Text = ""
        TxtSpecificcessTaxPerPos.Text = ""
        TxtSpecificcessTaxPos.Text = ""
        TxtTaxableAmtPos.Text = ""

        ' Discount columns follow the same grouping. Only four of them have Size boxes, cleared
        ' after the positions.
        ChkDiscountRate.Checked = False
        ChkboxDiscountAmt.Checked = False
        ChkboxTradeDiscount.Checked = False
        ChkboxTradeDisAmt.Checked = False
        ChkDiscount3Per.Checked = False
        ChkDiscount3Amt.Checked = False
        ChkDiscount4Per.Checked = False
        ChkDiscount4Amt.Checked = False
        ChkboxDiscountRS.Checked = False
        ChkboxDiscountRsqty.Checked = False
        ChkboxDisForNet.Checked = False


        TxtDiscountRatePrintName.Text = ""
        TextDiscountAmtPrintName.Text = ""
        TextTradeDiscountPrintName.Text = ""
        TextTradeDisAmtPrintName.Text = ""
        TxtDiscount3PerPrintName.Text = ""
        TxtDiscount3AmtPrintName.Text = ""
        TxtDiscount4PerPrintName.Text = ""
        TxtDiscount4AmtPrintName.Text = ""
        TextDiscountRSPrintName.Text = ""
        TextDiscountRsqtyPrintName.Text = ""
        TextDisForNetPrintName.Text = ""

        TxtDiscountRatePos.Text = ""
        TextDiscountAmtPos.Text = ""
        TextTradeDiscountPos.Text = ""
        TextTradeDisAmtPos.Text = ""
        TxtDiscount3PerPos.Text = ""
        TxtDiscount3AmtPos.Text = ""
        TxtDiscount4PerPos.Text = ""
        TxtDiscount4AmtPos.Text = ""
        TextDiscountRSPos.Text = ""
        TextDiscountRsqtyPos.Text = ""
        TextDisForNetPos.Text = ""

        TextTradeDisAmtSize.Text = ""
        TextDiscountRSSize.Text = ""
        TextDiscountRsqtySize.Text = ""
        TextDisForNetSize.Text = ""

        ' Page-level settings such as header and footer sizes, page breaks, line spacing and the
        ' second-page position are blanked after the columns.
        TextFooterSize.Text = ""
        TextFooterLine.Text = ""
        TextPageWithoutHeader.Text = ""
        TextPageTotal.Text = ""
        TextPageEnd.Text = ""
        TextPageC_FText.Text = ""
        TextPageB_FText.Text = ""
        TextPageBreakStyle.Text = ""
        TextPageBreakLine.Text = ""
        TextPageBreakLineChar.Text = ""
        TextPageHeaderSize.Text = ""
        TextTotalMidLineSpace.Text = ""
        TextProdLineSpace.Text = ""
        TextProdLineSize.Text = ""
        TextVerticleLineSize.Text = ""
        TextExtraLines.Text = ""
        TextPage2Position.Text = ""
        TextPage2PosLine.Text = ""
        ChkboxVerticleLine.Checked = False
        ChkboxPage2.Checked = False
        TxtPrint2.Text = ""
        TxtPrintPos.Text = ""
        TxtPrintPosLine.Text = ""
        TxtLine1.Text = ""
        TxtLine2.Text = ""
        TxtMfgStyle.Text = ""
        TextProdCompType.Text = ""
        TextMrpStyle.Text = ""
        ' This later assignment is the one that stands for ChkboxSaleRate once the routine
        ' finishes.
        ChkboxSaleRate.Checked = False
        ' The default flag and the bill series selection are cleared too, so the new record starts
        ' with neither.
        default_checkbox.Checked = False
        billseriese_combo.Text = ""


        ' The ampersand makes Alt+A the button's keyboard shortcut.
        ButtonAccept.Text = "&Accept"
        ' Focus ends on TextReCordName rather than on TextNewRecordName, which was cleared at the
        ' top.
        TextReCordName.Focus()
    End Function
    ''' <summary>
    ''' Undoes the lime highlight set on GotFocus below.
    ''' </summary>
    Private Sub TextNewRecordName_LostFocus(sender As Object, e As EventArgs) Handles TextNewRecordName.LostFocus
        TextNewRecordName.BackColor = Color.White
    End Sub

    ''' <summary>
    ''' SelectAll means typing replaces the whole existing name instead of adding to it. The lime
    ''' colour shows which box is active.
    ''' </summary>
    Private Sub TextNewRecordName_GotFocus(sender As Object, e As EventArgs) Handles TextNewRecordName.GotFocus
        TextNewRecordName.SelectAll()
        TextNewRecordName.BackColor = Color.Lime
    End Sub

    ''' <summary>
    ''' Turns each product-line layout box white when focus leaves it. Because sender is late-bound,
    ''' any control in the Handles list works as long as it has a BackColor.
    ''' </summary>
    Private Sub TxtPieceQtyPos_Leave_2(sender As Object, e As EventArgs) Handles TextBatchtoPrintAlign.Leave, TextBatchNoSize.Leave, TextBatchtoPrintSize.Leave, TextBatchNoPos.Leave, TextBatchtoPrintPos.Leave, TextQuantityPos.Leave, TextFreePos.Leave, TextRplSize.Leave, TextRplPos.Leave, TextPackQtySize.Leave, TextPackQtyPos.Leave, TextQuantityAlign.Leave, TextRplAlign.Leave, TextPackQtyAlign.Leave, TextPackingSize.Leave, TextPackingPos.Leave, TextMfgStyle.Leave, TextMfgSize.Leave, TextMfgPos.Leave, TextProductCodeStyle.Leave, TextProductCodeAlign.Leave, TextProductCodeSize.Leave, TextProductCodePos.Leave, TextProductNameSize.Leave, TextProductNamePos.Leave, TextSlNoPos.Leave, TxtPieceQtyPos.Leave, TxtProductHsnSize.Leave, TxtProductHsnPos.Leave, TxtPieceQtyStyle.Leave
        sender.BackColor = Color.White
    End Sub

    ''' <summary>
    ''' Same white reset for the rate, date, tax, rack and quantity layout boxes.
    ''' </summary>
    Private Sub TextTradeRateStyle_Leave(sender As Object, e As EventArgs) Handles TextTaxRateSize.Leave, TextTaxRatePos.Leave, TextTaxRateAlign.Leave, TextMfgDatePos.Leave, TextExpDatePos.Leave, TextRackSize.Leave, TextRackPos.Leave, TextMrpStyle.Leave, TextSaleRateStyle.Leave, TextTradeRateStyle.Leave, TextSaleRateAlign.Leave, TextTradeRateAlign.Leave, TextSaleRateSize.Leave, TextTradeRateSize.Leave, TextInterestRateSize.Leave, TextMrpPos.Leave, TextSaleRatePos.Leave, TextTradeRatePos.Leave, TextInterestRatePos.Leave, TextexptoprintPos.Leave, TextTotQtyPos.Leave, TxtCaseRatePos.Leave, TxtCaseRateStyle.Leave, TxtNetSaleRateStyle.Leave, TxtNetSaleRatePos.Leave
        sender.BackColor = Color.White
    End Sub

    ''' <summary>
    ''' Moves focus to the first field of whichever tab is now shown.
    ''' </summary>
    Private Sub TabControl1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles TabControl1.SelectedIndexChanged
        ' With On Error Resume Next, an error raised inside ConfigureBarcodeTemplateField does not
        ' stop the focus call that follows it.
        On Error Resume Next

        ' Only tab indexes 0 to 4 are handled. Selecting any other tab leaves focus where it is.
        If (TabControl1.SelectedIndex) = 0 Then
            TextInvoiceType.Focus()
        ElseIf (TabControl1.SelectedIndex) = 1 Then
            CmbInvoceType.Focus()
        ElseIf (TabControl1.SelectedIndex) = 2 Then
            ' The bar-code template setup runs every time this tab is selected, before focus lands
            ' on its record-name box.
            ConfigureBarcodeTemplateField()
            TxtBarCodeRecordName.Focus()
        ElseIf (TabControl1.SelectedIndex) = 3 Then
            TxtWinRptInvoiceType.Focus()
        ElseIf (TabControl1.SelectedIndex) = 4 Then
            TxtWinRptBarCodeRecordName.Focus()
        End If

    End Sub

    ''' <summary>
    ''' Asks for confirmation before closing the form.
    ''' </summary>
    Private Sub BtnBarCodeClose_Click(sender As Object, e As EventArgs) Handles BtnBarCodeClose.Click
        On Error Resume Next
        Dim mAns As MsgBoxResult

        ' vbCr splits the prompt over two lines. Question and YesNo are separate flag values, so
        ' adding them gives a Yes/No box with a question icon.
        mAns = MsgBox("Close ???" & vbCr & "Are you Sure ?", MsgBoxStyle.Question + MsgBoxStyle.YesNo)
        If mAns = MsgBoxResult.Yes Then
            Me.Close()
        Else
            ' Answering No leaves the form open, and nothing else is changed.
            Exit Sub
        End If
    End Sub

End Class
