' Resets the barcode print-layout section of the form to its defaults. Each field has a check box
' that turns it on, plus text boxes for its column and print size or style; this routine blanks
' those entries so a fresh layout record can be typed.
Partial Public Class PmsFrmDistributionPara
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Clears the line, page-two position and per-field entries in place and returns no value of
    ''' its own.
    ''' </summary>
    Function rKBarCodeReadClear()
        TxtLine1.Text = ""
        TxtLine2.Text = ""
        ChkPage2.Checked = False
        TxtPage2Pos.Text = ""
        TxtPage2PosLine.Text = ""
        ChkSno.Checked = False : txtSnoCol.Text = ""
        Chkproduct.Checked = False : Txtproductcol.Text = ""
        TxtProductPrintSize.Text = ""
        ChkBatch.Checked = False : TxtBatchCol.Text = "" : txtBatchPrintSize.Text = ""
        ChkMfg.Checked = False : TxtMfgCol.Text = "" : TxtMfgPrintSize.Text = ""
        ChkQty.Checked = False : TxtQtyCol.Text = ""
        ChkMrp.Checked = False : TxtMrpCol.Text = "" : TxtMrpPrint.Text = ""
        ChkSaleRate.Checked = False : TxtSaleRateCol.Text = "" : TxtSaleRatePrint.Text = ""
        ChkTradeRate.Checked = False : TxtTradeRateCol.Text = "" : TxtTradeRatePrint.Text = ""
        ChkProductCode.Checked = False : TxtProductCodeCol.Text = "" : TxtProductCodePrintSize.Text = ""
        TxtExpDateFormat.Text = ""
        ChkMfgDate.Checked = False : TxtMfgDateCol.Text = "" : TxtMfgDatePrint.Text = ""
        ChkExpDate.Checked = False : TxtExpDateCol.Text = "" : TxtExpDatePrint.Text = ""
        TxtPrintMidStyle.Text = ""
        ChkProductPrintName.Checked = False : TxtProductPrintNameCol.Text = "" : TxtProductPrintNamePrintSize.Text = ""
        ChkProdGroup.Checked = False : TxtProdGroupCol.Text = "" : TxtProdGroupPrintsize.Text = ""
        ChkRack.Checked = False : TxtRackCol.Text = "" : TxtRackPrintName.Text = ""
        TxtProductCodeStyle.Text = ""
        TxtMrpStyle.Text = ""
        TxtMfgStyle.Text = ""
        ' Get-up and tax type are set to checked, unlike the other fields, so both stay on after a
        ' reset while their column and size boxes are blanked.
        ChkGetUp.Checked = True : txtGetupCol.Text = "" : TxtGetUpSize.Text = ""
        ChkPrinttaxtype.Checked = True : TxtTaxCol.Text = "" : TxtTaxPrintsize.Text = ""
        ' Moves the cursor to the record name box so entry of a new layout starts there.
        TxtBarCodeRecordName.Focus()
        ' The ampersand makes A the Alt-key shortcut for the button.
        BtnBarCodeAccept.Text = "&Accept"
    End Function
End Class
