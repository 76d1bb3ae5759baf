' Resets and saves the print-layout settings edited on this distribution parameter form.
' RK_DosClear blanks every text box, unchecks every check box, empties the bill series combo,
' restores the accept button caption and puts focus on the record name box, which gives a fresh
' entry. RK_DosReadClear does the same blanking but leaves the record name box alone and does not
' move focus, so a name already typed there survives. RK_BillHeaderAdd writes only the
' custom-header flag, the header size and the tenth headline text back to the
' distributionparameter row whose recordname matches its argument, using the shared connection
' G_con1. All three swallow runtime errors instead of raising them, and none assigns a return
' value, so callers get Nothing.
Imports System.Data.OleDb
Partial Public Class PmsFrmDistributionPara
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
    ''' <summary>
    ''' Puts the whole form into a blank new-record state. Nothing is read from the database, and
    ''' every listed control is overwritten, so any edit not saved beforehand is lost. The result is
    ''' never assigned, so it returns Nothing and callers use it as a procedure.
    ''' </summary>
    Function RK_DosClear()
        ' With Resume Next, an assignment that throws is skipped and the remaining controls are
        ' still cleared, so one failing control does not leave the form half reset; such failures
        ' pass silently.
        On Error Resume Next
        ' Both the new-name box and the record name box are emptied here. RK_DosReadClear skips
        ' the record name box and the final focus call, and those are the only differences between
        ' the two routines.
        TextNewRecordName.Text = ""
        TextReCordName.Text = ""
        TextPHeaderType.Text = ""
        TextPageLength.Text = ""
        TextProductOrder.Text = ""
        TextQtyFormat.Text = ""
        TextExpDateFormat.Text = ""
        TextExpToPrintFormat.Text = ""
        TextNetRatePrintSize.Text = ""
        ' Page-level options all go to unchecked, so no option from the record shown before stays
        ' ticked.
        CheckBoxProductHeader.Checked = False
        ChkboxQtyWithPack.Checked = False
        ChkboxDiscountAddLessPrint.Checked = False
        ChkboxNetRateWithoutRupeesDiscount.Checked = False
        ChkboxNetTotal.Checked = False
        ChkboxProductMultiLine.Checked = False
        ChkboxAmountOnTax.Checked = False
        ChkboxMultiMRP.Checked = False
        ' If RK_BillHeaderAdd runs before the user retypes this box, Val of the empty text is 0,
        ' so headersize is written as 0.
        TextHeaderSize.Text = ""
        TextHeadline10.Text = ""
        ' From here each printable column is reset as a group: its include check box, its print
        ' caption, its position and, where the form has them, its size, alignment and style boxes.
        ' Groups differ in which of those boxes they have, so a new column's controls must be
        ' added here and in RK_DosReadClear in the same shape.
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
        ' The quantity group has an alignment box but no size box, and the free group has neither,
        ' so the shape of each group follows the form's controls rather than a fixed pattern.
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
        ' Sale rate is ticked at this point, but the assignment near the end of this routine
        ' unchecks it again, so the box finishes cleared like the others; moving or deleting
        ' either assignment changes that final state.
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
        ' The free-lot quantity box belongs to no include check box but is cleared with the rate
        ' groups around it.
        TextQtyFreeLot.Text = ""
        ChkAmountRate.Checked = False
        TxtAmountRatePrintName.Text = ""
        TxtAmountRatePos.Text = ""
        ChkFlatRate.Checked = False
        TxtFlatRatePrintName.Text = ""
        ' The amount and total columns follow the same per-group pattern of check box, then
        ' caption, position, and any size or style boxes.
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
        ' Private mark, leakage and salesman have their three check boxes cleared together before
        ' their text boxes, whereas the groups above interleave check box and text boxes.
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
        ' In the tax block, all check boxes are cleared first, then all print captions, then all
        ' positions, each run in the same order of tax kinds, so the three controls for one kind
        ' sit at matching places in the three runs.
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
        ' The discount block uses the same three-run order as the tax block. After it, only four
        ' discount columns have a size box to clear.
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
        ' Footer, page-break, line-spacing and second-page settings close the reset; among these,
        ' only vertical line and page 2 have check boxes.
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
        ' This is the last assignment to the sale rate box, so it ends unchecked despite the
        ' earlier True.
        ChkboxSaleRate.Checked = False
        ' The default flag and the bill series combo are cleared as well, so no series shows as
        ' chosen on a fresh record.
        default_checkbox.Checked = False
        billseriese_combo.Text = ""
        ' Restores the accept caption; the ampersand makes Alt+A the button's keyboard shortcut.
        ButtonAccept.Text = "&Accept"
        ' Focus goes to the record name box this routine has just emptied, so the user starts by
        ' typing a name.
        TextReCordName.Focus()
    End Function

    ''' <summary>
    ''' Clears every setting control as RK_DosClear does, but keeps the record name box and leaves
    ''' focus where it is, so a name already in that box stays. It also returns Nothing.
    ''' </summary>
    Function RK_DosReadClear()
        ' An error on any single control is skipped, so the remaining controls are still cleared.
        On Error Resume Next

        ' The new-name box is still cleared even though the record name box is kept.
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
        ' Column groups are reset in the same order and shape as in RK_DosClear; keep the two
        ' lists in step when a control is added or removed.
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
        ' As in RK_DosClear, this True is overridden near the end, so the sale rate box finishes
        ' unchecked.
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
        ' The tax and discount check boxes, captions and positions are cleared in the same
        ' three-run order used by RK_DosClear.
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
        ' Final assignment to the sale rate box, which leaves it unchecked.
        ChkboxSaleRate.Checked = False
        default_checkbox.Checked = False
        billseriese_combo.Text = ""
        ' The caption is restored as in RK_DosClear, but no focus change follows.
        ButtonAccept.Text = "&Accept"
    End Function
#Enable Warning BC42105 ' Function doesn't return a value on all code paths
#Enable Warning BC42105 ' Function doesn't return a value on all code paths

#Disable Warning BC42105 ' Function doesn't return a value on all code paths
    ''' <summary>
    ''' Saves the three header settings onto an existing parameter record named RecName. It only
    ''' updates: if no row has that recordname, the command affects zero rows and nothing is
    ''' inserted. Other columns of the row are left as they are. The result is never assigned, so it
    ''' returns Nothing.
    ''' </summary>
    Function RK_BillHeaderAdd(RecName As String)
        ' Any runtime error jumps to err1, which resumes at the statement after the failing one,
        ' so the later steps, including disposal, still run and the caller gets no sign of the
        ' failure.
        On Error GoTo err1
        Dim Shql As String = String.Empty
        Dim cmd As New OleDbCommand
        Dim RetComm As Integer = 0
        ' The check box becomes vbTrue or vbFalse, Visual Basic's -1 and 0, so a ticked box stores
        ' -1 in Customhead and an unticked one stores 0.
        If ChkboxCustomHeader.Checked = True Then
            RetComm = vbTrue
        Else
            RetComm = vbFalse
        End If

        ' OleDb binds parameters by position, not by name, so the four Add calls below must stay
        ' in the same order as the placeholders here: Customhead, headersize, HeadLine10, then
        ' recordname.
        Shql = "Update distributionparameter Set Customhead=@Customhead,headersize=@headersize,HeadLine10=@HeadLine10 Where recordname=@recordname"
        ' G_con1 is the shared connection and must already be open; if it is not, the execute call
        ' throws and the handler swallows the error.
        cmd = New OleDbCommand(Shql, G_con1)

        ' Val passes the -1 or 0 computed above through unchanged as a number.
        cmd.Parameters.Add("@Customhead", OleDbType.Integer).Value = Val(RetComm)
        ' Val reads the leading number of the text and ignores the rest, so "12pt" stores 12,
        ' while an empty or non-numeric box stores 0.
        cmd.Parameters.Add("@headersize", OleDbType.Integer).Value = Val(TextHeaderSize.Text)
        ' The headline is stored exactly as typed, including an empty string.
        cmd.Parameters.Add("@HeadLine10", OleDbType.VarChar).Value = TextHeadline10.Text
        ' The record name binds to the last placeholder, the key in the Where clause.
        cmd.Parameters.Add("@recordname", OleDbType.VarChar).Value = RecName
        ' The affected-row count is discarded, so an update that matched no record goes unnoticed.
        cmd.ExecuteNonQuery()
        ' Reached on success and also after a failed execute, because the handler resumes at this
        ' statement.
        cmd.Dispose()
        Exit Function
' Resume Next returns to the statement after the one that failed instead of leaving, so execution
' carries on through the remaining steps until Exit Function is reached.
err1:
        Resume Next
    End Function
#Enable Warning BC42105 ' Function doesn't return a value on all code paths
#Enable Warning BC42105 ' Function doesn't return a value on all code paths

End Class
