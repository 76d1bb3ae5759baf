Partial Public Class DorlelioFrmDistributionPara
    Inherits System.Windows.Forms.Form

    Public WithEvents TxtMfgStyle As System.Windows.Forms.TextBox
    Public WithEvents TxtLine2 As System.Windows.Forms.TextBox
    Public WithEvents TxtLine1 As System.Windows.Forms.TextBox
    Public WithEvents TxtPage2Pos As System.Windows.Forms.TextBox
    Public WithEvents TxtPage2PosLine As System.Windows.Forms.TextBox
    Public WithEvents ChkPage2 As System.Windows.Forms.CheckBox
    Public WithEvents TxtBarCodeRecordName As System.Windows.Forms.TextBox
    Public WithEvents TxtMfgPrintSize As System.Windows.Forms.TextBox
    Public WithEvents TxtMfgCol As System.Windows.Forms.TextBox
    Public WithEvents ChkMfg As System.Windows.Forms.CheckBox
    Public WithEvents txtBatchPrintSize As System.Windows.Forms.TextBox
    Public WithEvents TxtBatchCol As System.Windows.Forms.TextBox
    Public WithEvents ChkBatch As System.Windows.Forms.CheckBox
    Public WithEvents TxtProductPrintSize As System.Windows.Forms.TextBox
    Public WithEvents Txtproductcol As System.Windows.Forms.TextBox
    Public WithEvents Chkproduct As System.Windows.Forms.CheckBox
    Public WithEvents txtSnoCol As System.Windows.Forms.TextBox
    Public WithEvents ChkSno As System.Windows.Forms.CheckBox
    Public WithEvents ChkQty As System.Windows.Forms.CheckBox
    Public WithEvents TxtQtyCol As System.Windows.Forms.TextBox
    Public WithEvents BtnBarCodeAccept As System.Windows.Forms.Button
    Public WithEvents TxtTradeRateCol As System.Windows.Forms.TextBox
    Public WithEvents TxtTradeRatePrint As System.Windows.Forms.TextBox
    Public WithEvents ChkTradeRate As System.Windows.Forms.CheckBox
    Public WithEvents TxtSaleRateCol As System.Windows.Forms.TextBox
    Public WithEvents TxtSaleRatePrint As System.Windows.Forms.TextBox
    Public WithEvents ChkSaleRate As System.Windows.Forms.CheckBox
    Public WithEvents TxtMrpCol As System.Windows.Forms.TextBox
    Public WithEvents TxtMrpPrint As System.Windows.Forms.TextBox
    Public WithEvents ChkMrp As System.Windows.Forms.CheckBox
    Public WithEvents TxtExpDateFormat As System.Windows.Forms.TextBox
    Public WithEvents TxtProductCodePrintSize As System.Windows.Forms.TextBox
    Public WithEvents TxtProductCodeCol As System.Windows.Forms.TextBox
    Public WithEvents ChkProductCode As System.Windows.Forms.CheckBox
    Public WithEvents TxtExpDateCol As System.Windows.Forms.TextBox
    Public WithEvents TxtExpDatePrint As System.Windows.Forms.TextBox
    Public WithEvents ChkExpDate As System.Windows.Forms.CheckBox
    Public WithEvents TxtMfgDateCol As System.Windows.Forms.TextBox
    Public WithEvents TxtMfgDatePrint As System.Windows.Forms.TextBox
    Public WithEvents ChkMfgDate As System.Windows.Forms.CheckBox
    Public WithEvents TxtPrintMidStyle As System.Windows.Forms.TextBox
    Public WithEvents TxtMrpStyle As System.Windows.Forms.TextBox
    Public WithEvents TxtProductCodeStyle As System.Windows.Forms.TextBox
    Public WithEvents TxtProductPrintNamePrintSize As System.Windows.Forms.TextBox
    Public WithEvents TxtProductPrintNameCol As System.Windows.Forms.TextBox
    Public WithEvents ChkProductPrintName As System.Windows.Forms.CheckBox
    Public WithEvents TxtProdGroupPrintsize As System.Windows.Forms.TextBox
    Public WithEvents TxtProdGroupCol As System.Windows.Forms.TextBox
    Public WithEvents ChkProdGroup As System.Windows.Forms.CheckBox
    Public WithEvents ChkRack As System.Windows.Forms.CheckBox
    Public WithEvents TxtRackCol As System.Windows.Forms.TextBox
    Public WithEvents TxtRackPrintName As System.Windows.Forms.TextBox
    Public WithEvents TxtGetUpSize As System.Windows.Forms.TextBox
    Public WithEvents txtGetupCol As System.Windows.Forms.TextBox
    Public WithEvents ChkGetUp As System.Windows.Forms.CheckBox
    Public WithEvents ChkPrinttaxtype As System.Windows.Forms.CheckBox
    Public WithEvents TxtTaxPrintsize As System.Windows.Forms.TextBox
    Public WithEvents TxtTaxCol As System.Windows.Forms.TextBox

    ''' <summary>
    ''' Clears every barcode label layout field back to blank. It is a Function with no As clause
    ''' and no Return, so a caller receives Nothing typed as Object.
    ''' </summary>
    Function rKBarCodeReadClear()
        TxtLine1.Text = ""
        TxtLine2.Text = ""
        ' Setting Checked raises CheckedChanged only when the value actually changes, so any
        ' handlers on these boxes run during this clearing, before focus moves.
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
        ' The expiry date format has no check box of its own, so it is cleared on its own line.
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
        ' Unlike the other check boxes, get-up and tax type are switched on here. After clearing
        ' they are on, while their column and print size fields are still blank.
        ChkGetUp.Checked = True : txtGetupCol.Text = "" : TxtGetUpSize.Text = ""
        ChkPrinttaxtype.Checked = True : TxtTaxCol.Text = "" : TxtTaxPrintsize.Text = ""
        ' Focus is set after every field is reset, so the cursor lands on the record name with the
        ' form already blank. Control.Focus returns False and does nothing if the control cannot
        ' take focus yet, such as before the form is shown.
        TxtBarCodeRecordName.Focus()
        ' The ampersand makes A the Alt access key for the button. Resetting the caption puts the
        ' button back to its accept wording whatever it showed before.
        BtnBarCodeAccept.Text = "&Accept"
    End Function
End Class
