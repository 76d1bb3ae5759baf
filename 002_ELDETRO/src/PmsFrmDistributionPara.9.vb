' Loads a saved print-layout record from the distributionpara table into the form's controls, and
' checks the invoice-type entry against a fixed list. Each change to the record-name box resets
' the form and runs several read routines in sequence. One of them, RK_DistributionparaRead,
' copies the first row whose trimmed recordname equals the trimmed input. Numeric flag columns
' holding -1 or 0 set checkboxes, and the text columns fill the print-name, column-position, size,
' align and style boxes. A match relabels the accept button as Modify, and an empty name puts it
' back to Accept. Invoice-type validation accepts only listed words, ignoring case and surrounding
' spaces, and keeps focus in the box otherwise.
Imports System.ComponentModel
Imports PmsGstValidationDll.PmsGstValidationCls
Imports pmsCommonNet4v2.pmsCommonConnection
Imports pmsCommonNet4v2.pmsCommonBackupNet4v2
Imports System.Data.SqlClient

Partial Public Class PmsFrmDistributionPara
    Inherits System.Windows.Forms.Form

    '15112016
    Function RK_DistributionparaRead()
        ' Only the first row of this table is read. Every field is copied straight into a control,
        ' so no other state is kept.
        Dim SqlStr As String = String.Empty
        Dim MyTable As New DataTable
        ' These Integer variables hold one flag column each. Assigning the row's Object to them
        ' relies on implicit numeric conversion, so each flag column is expected to hold a
        ' non-null number. A Boolean column value of True converts to -1, the value tested below.
        Dim Prodmultiline, PRODUCT_HSN, RplQty, PieceQty, TotQty, Rack, exptoprint, InstRate, CaseRate, MrpTotal, TRateAmount, FreeAmt, MarginAmt, ITAdd, Weight, ProdComp, UnitName, Composition As Integer
        Dim dispertot, Salesman, Godown, CGST_TAXPER, CGST_TAX, SGST_TAXPER, SGST_TAX, IGST_TAXPER, IGST_TAX, CESS_TAXPER, CESS_TAX, SPECIFICCESS_PER, SPECIFICCESS_TAX As Integer
        Dim TAXABLE_AMT, TotMarginAmt, TradeDisAmt, DIS3_PER, DIS3_AMT, DIS4_PER, DIS4_AMT, DiscountRsQty, DisForNet As Integer

        ' Both sides are trimmed, so a stored "  ABC " matches typed "ABC". Doubling quotes turns
        ' input A'B into 'A''B', keeping the SQL literal intact. The second condition excludes
        ' blank-named rows, so an empty or all-space input yields zero rows rather than loading a
        ' row with no name.
        SqlStr = "Select * From distributionpara Where Ltrim(Rtrim(recordname)) = '" & Me.TextReCordName.Text.Trim.Replace("'", "''") & "' And Ltrim(Rtrim(recordname)) <>''"
        MyTable = KbModCommonForAll.pmsFillDataTable(SqlStr, ADOStrcnn)


        ' With no matching row nothing below runs. The controls keep whatever the earlier calls in
        ' the TextChanged handler left, and the button caption is not touched here.
        If MyTable.Rows.Count > 0 Then

            ' Text settings are copied with ToString, so a DBNull column becomes an empty string
            ' in the box rather than raising an error.
            TextProdCompType.Text = MyTable.Rows(0).Item("ProdCompType").ToString
            TextQtyFormat.Text = MyTable.Rows(0).Item("QtyFormat").ToString
            TextExpToPrintFormat.Text = MyTable.Rows(0).Item("expToprintformat").ToString
            TextNetRatePrintSize.Text = MyTable.Rows(0).Item("NetRatePrintSize").ToString

            ' Flag convention used for every checkbox below: -1 checks the box and 0 clears it.
            ' Any other value, for example 1, matches neither branch and leaves the checkbox in
            ' its previous state.
            Prodmultiline = MyTable.Rows(0).Item("Productmultiline")
            If Prodmultiline = -1 Then
                ChkboxProductMultiLine.Checked = True
            ElseIf Prodmultiline = 0 Then
                ChkboxProductMultiLine.Checked = False
            End If
            ' Product code style is a plain text setting with no checkbox gating it.
            TextProductCodeStyle.Text = MyTable.Rows(0).Item("ProductCodestyle").ToString

            ' The HSN group follows the usual pattern: one flag, then a print caption, a column
            ' position and a print size.
            PRODUCT_HSN = MyTable.Rows(0).Item("PRODUCT_HSN")
            If PRODUCT_HSN = -1 Then
                ChkProductHsn.Checked = True
            ElseIf PRODUCT_HSN = 0 Then
                ChkProductHsn.Checked = False
            End If
            TxtProductHsnPrintName.Text = MyTable.Rows(0).Item("PRODUCT_HSN_PRINTNAME").ToString
            TxtProductHsnPos.Text = MyTable.Rows(0).Item("PRODUCT_HSN_COL").ToString
            TxtProductHsnSize.Text = MyTable.Rows(0).Item("PRODUCT_HSN_PRINTSIZE").ToString

            ' Manufacturer print style is loaded regardless of any checkbox state.
            TxtMfgStyle.Text = MyTable.Rows(0).Item("mfgPrintstyle").ToString
            ' Groups such as RplQty carry an extra align column beyond the usual caption, position
            ' and size.
            RplQty = MyTable.Rows(0).Item("RplQty")
            If RplQty = -1 Then
                ChkboxRpl.Checked = True
            ElseIf RplQty = 0 Then
                ChkboxRpl.Checked = False
            End If
            TextRplPrintName.Text = MyTable.Rows(0).Item("RplQtyPrint").ToString
            TextRplPos.Text = MyTable.Rows(0).Item("RplQtyCol").ToString
            TextRplSize.Text = MyTable.Rows(0).Item("RplQtyPrintSize").ToString
            TextRplAlign.Text = MyTable.Rows(0).Item("RplQtyAlign").ToString

            ' The piece-quantity group stores a style in place of a print size.
            PieceQty = MyTable.Rows(0).Item("PieceQty")
            If PieceQty = -1 Then
                ChkPieceQty.Checked = True
            ElseIf PieceQty = 0 Then
                ChkPieceQty.Checked = False
            End If
            TxtPieceQtyPrintName.Text = MyTable.Rows(0).Item("PieceQtyPrintName").ToString
            TxtPieceQtyPos.Text = MyTable.Rows(0).Item("PieceQtyCol").ToString
            TxtPieceQtyStyle.Text = MyTable.Rows(0).Item("PieceQtyStyle").ToString

            ' The total-quantity group has only a caption and a position, no size or style.
            TotQty = MyTable.Rows(0).Item("TotQty")
            If TotQty = -1 Then
                ChkboxTotQty.Checked = True
            ElseIf TotQty = 0 Then
                ChkboxTotQty.Checked = False
            End If
            TextTotQtyPrintName.Text = MyTable.Rows(0).Item("TotQtyPrint").ToString
            TextTotQtyPos.Text = MyTable.Rows(0).Item("TotQtyCol").ToString

            Rack = MyTable.Rows(0).Item("Rack")
            If Rack = -1 Then
                ChkboxRack.Checked = True
            ElseIf Rack = 0 Then
                ChkboxRack.Checked = False
            End If
            TextRackPrintName.Text = MyTable.Rows(0).Item("RackPrintName").ToString
            TextRackPos.Text = MyTable.Rows(0).Item("RackCol").ToString
            TextRackSize.Text = MyTable.Rows(0).Item("RackPrintSize").ToString

            ' After the expiry group come the MRP, sale-rate and trade-rate size, align and style
            ' settings. None of these has its own checkbox, so they are always copied when a row
            ' matches.
            exptoprint = MyTable.Rows(0).Item("exptoprint")
            If exptoprint = -1 Then
                Chkboxexptoprint.Checked = True
            ElseIf exptoprint = 0 Then
                Chkboxexptoprint.Checked = False
            End If
            TextexptoprintPrintName.Text = MyTable.Rows(0).Item("exptoprintname").ToString
            TextexptoprintPos.Text = MyTable.Rows(0).Item("exptoprintcol").ToString
            TextMrpStyle.Text = MyTable.Rows(0).Item("mrpstyle").ToString
            TextSaleRateSize.Text = MyTable.Rows(0).Item("salerateprintsize").ToString
            TextSaleRateAlign.Text = MyTable.Rows(0).Item("salerateAlign").ToString
            TextSaleRateStyle.Text = MyTable.Rows(0).Item("saleratestyle").ToString
            TextTradeRateSize.Text = MyTable.Rows(0).Item("traderateprintsize").ToString
            TextTradeRateAlign.Text = MyTable.Rows(0).Item("traderateAlign").ToString
            TextTradeRateStyle.Text = MyTable.Rows(0).Item("traderatestyle").ToString

            ' The interest-rate group reads three text columns; their names end in Print, Col and
            ' PrintSize.
            InstRate = MyTable.Rows(0).Item("InstRate")
            If InstRate = -1 Then
                ChkboxInterestRate.Checked = True
            ElseIf InstRate = 0 Then
                ChkboxInterestRate.Checked = False
            End If
            TextInterestRatePrintName.Text = MyTable.Rows(0).Item("InstRatePrint").ToString
            TextInterestRatePos.Text = MyTable.Rows(0).Item("InstRateCol").ToString
            TextInterestRateSize.Text = MyTable.Rows(0).Item("InstRatePrintSize").ToString

            ' PowerCalc
            CaseRate = MyTable.Rows(0).Item("CaseRate")
            If CaseRate = -1 Then
                ChkCaseRate.Checked = True
            ElseIf CaseRate = 0 Then
                ChkCaseRate.Checked = False
            End If
            TxtCaseRatePrintName.Text = MyTable.Rows(0).Item("CaseRatePrintName").ToString
            TxtCaseRatePos.Text = MyTable.Rows(0).Item("CaseRateCol").ToString
            TxtCaseRateStyle.Text = MyTable.Rows(0).Item("CaseRateStyle").ToString
            TxtNetSaleRateStyle.Text = MyTable.Rows(0).Item("NetRateStyle").ToString
            'PowerCalcEnd

            ' 09-02-2024
            MrpTotal = MyTable.Rows(0).Item("MrpTotal")
            If MrpTotal = -1 Then
                ChkboxMRPTotal.Checked = True
            ElseIf MrpTotal = 0 Then
                ChkboxMRPTotal.Checked = False
            End If
            TextMRPTotalPrintName.Text = MyTable.Rows(0).Item("MrpTotalPrint").ToString
            TextMRPTotalPos.Text = MyTable.Rows(0).Item("MrpTotalCol").ToString
            TextMRPTotalSize.Text = MyTable.Rows(0).Item("MrpTotalPrintSize").ToString
            TextMRPTotalStyle.Text = MyTable.Rows(0).Item("MrpTotalStyle").ToString
            TextNetSaleAmtStyle.Text = MyTable.Rows(0).Item("NetAmountStyle").ToString
            
            TRateAmount = MyTable.Rows(0).Item("TRateAmount")
            ' This flag's group has a caption, a position and a size, but no style.
            If TRateAmount = -1 Then
                ChkboxTRateAmount.Checked = True
            ElseIf TRateAmount = 0 Then
                ChkboxTRateAmount.Checked = False
            End If

            TextTRateAmountPrintName.Text = MyTable.Rows(0).Item("TRateAmountPrint").ToString
            TextTRateAmountPos.Text = MyTable.Rows(0).Item("TRateAmountCol").ToString
            TextTRateAmountSize.Text = MyTable.Rows(0).Item("TRateAmountPrintSize").ToString

            ' The free-amount style box is filled from the FreeAmtType column; the column name
            ' differs from the control name.
            FreeAmt = MyTable.Rows(0).Item("FreeAmt")
            If FreeAmt = -1 Then
                ChkboxFreeAmt.Checked = True
            ElseIf FreeAmt = 0 Then
                ChkboxFreeAmt.Checked = False
            End If
            TextFreeAmtPrintName.Text = MyTable.Rows(0).Item("FreeAmtPrint").ToString
            TextFreeAmtPos.Text = MyTable.Rows(0).Item("FreeAmtCol").ToString
            TextFreeAmtSize.Text = MyTable.Rows(0).Item("FreeAmtPrintSize").ToString
            TextFreeAmtStyle.Text = MyTable.Rows(0).Item("FreeAmtType").ToString

            ' The margin columns use the suffixes PrintName, Col, Size and Style, not PrintSize.
            MarginAmt = MyTable.Rows(0).Item("MarginAmt")
            If MarginAmt = -1 Then
                ChkboxMarginAmt.Checked = True
            ElseIf MarginAmt = 0 Then
                ChkboxMarginAmt.Checked = False
            End If
            TextMarginAmtPrintName.Text = MyTable.Rows(0).Item("MarginAmtPrintName").ToString
            TextMarginAmtPos.Text = MyTable.Rows(0).Item("MarginAmtCol").ToString
            TextMarginAmtSize.Text = MyTable.Rows(0).Item("MarginAmtSize").ToString
            TextMarginAmtStyle.Text = MyTable.Rows(0).Item("MarginAmtStyle").ToString

            ' The total-margin group mirrors the margin group but has no style column.
            TotMarginAmt = MyTable.Rows(0).Item("TotMarginAmt")
            If TotMarginAmt = -1 Then
                ChkboxTotMarginAmt.Checked = True
            ElseIf TotMarginAmt = 0 Then
                ChkboxTotMarginAmt.Checked = False
            End If
            TextTotMarginAmtPrintName.Text = MyTable.Rows(0).Item("TotMarginAmtPrintName").ToString
            TextTotMarginAmtPos.Text = MyTable.Rows(0).Item("TotMarginAmtCol").ToString
            TextTotMarginAmtSize.Text = MyTable.Rows(0).Item("TotMarginAmtSize").ToString

            ' The weight settings come from columns prefixed Wt, not Weight.
            Weight = MyTable.Rows(0).Item("Weight")
            If Weight = -1 Then
                ChkboxWeight.Checked = True
            ElseIf Weight = 0 Then
                ChkboxWeight.Checked = False
            End If
            TextWeightPrintName.Text = MyTable.Rows(0).Item("WtPrintName").ToString
            TextWeightPos.Text = MyTable.Rows(0).Item("WtCol").ToString
            TextWeightSize.Text = MyTable.Rows(0).Item("WtPrintSize").ToString
            TextWeightStyle.Text = MyTable.Rows(0).Item("WtPrintStyle").ToString

            ' The unit group's caption and position columns are prefixed UnitName, but its style
            ' column is plain UnitStyle.
            UnitName = MyTable.Rows(0).Item("UnitName")
            If UnitName = -1 Then
                ChkUnit.Checked = True
            ElseIf UnitName = 0 Then
                ChkUnit.Checked = False
            End If
            TxtUnitPrintName.Text = MyTable.Rows(0).Item("UnitNamePrintName").ToString
            TxtUnitPos.Text = MyTable.Rows(0).Item("UnitNameCol").ToString
            TxtUnitStyle.Text = MyTable.Rows(0).Item("UnitStyle").ToString


            ProdComp = MyTable.Rows(0).Item("ProdComp")
            If ProdComp = -1 Then
                ChkboxProdComp.Checked = True
            ElseIf ProdComp = 0 Then
                ChkboxProdComp.Checked = False
            End If
            TextProdCompPrintName.Text = MyTable.Rows(0).Item("ProdCompPrintName").ToString
            TextProdCompPos.Text = MyTable.Rows(0).Item("ProdCompCol").ToString
            TextProdCompSize.Text = MyTable.Rows(0).Item("ProdCompPrintSize").ToString

            ' The discount-percent-total group uses the column suffixes PrintName, Col and Size.
            dispertot = MyTable.Rows(0).Item("dispertot")
            If dispertot = -1 Then
                Chkboxdispertot.Checked = True
            ElseIf dispertot = 0 Then
                Chkboxdispertot.Checked = False
            End If
            TextdispertotPrintName.Text = MyTable.Rows(0).Item("dispertotPrintName").ToString
            TextdispertotPos.Text = MyTable.Rows(0).Item("dispertotCol").ToString
            TextdispertotSize.Text = MyTable.Rows(0).Item("dispertotSize").ToString

            ' The Composition size column is spelled Printsize. DataTable column lookups ignore
            ' case, so this still resolves as long as there is no ambiguous duplicate.
            Composition = MyTable.Rows(0).Item("Composition")
            If Composition = -1 Then
                ChkboxComposition.Checked = True
            ElseIf Composition = 0 Then
                ChkboxComposition.Checked = False
            End If
            TextCompositionPrintName.Text = MyTable.Rows(0).Item("CompositionPrintName").ToString
            TextCompositionPos.Text = MyTable.Rows(0).Item("CompositionCol").ToString
            TextCompositionSize.Text = MyTable.Rows(0).Item("CompositionPrintsize").ToString


            ' The godown group follows the same flag, caption, position and size pattern.
            Godown = MyTable.Rows(0).Item("Godown")
            If Godown = -1 Then
                ChkboxGodown.Checked = True
            ElseIf Godown = 0 Then
                ChkboxGodown.Checked = False
            End If
            TextGodownPrintName.Text = MyTable.Rows(0).Item("GodownPrintName").ToString
            TextGodownPos.Text = MyTable.Rows(0).Item("GodownCol").ToString
            TextGodownSize.Text = MyTable.Rows(0).Item("GodownPrintSize").ToString

            ' The column name is given in lower case here; the case-insensitive lookup still finds
            ' it.
            Salesman = MyTable.Rows(0).Item("salesman")
            If Salesman = -1 Then
                ChkSalesMan.Checked = True
            ElseIf Salesman = 0 Then
                ChkSalesMan.Checked = False
            End If
            TxtSalesManPrintName.Text = MyTable.Rows(0).Item("salesmanPrintName").ToString
            TxtSalesManPos.Text = MyTable.Rows(0).Item("salesmanCol").ToString
            TxtSalesManSize.Text = MyTable.Rows(0).Item("salesmanPrintsize").ToString

            ' Each tax group from here to SPECIFICCESS_TAX stores only a flag, a print caption and
            ' a column position. No size column exists for them.
            CGST_TAXPER = MyTable.Rows(0).Item("CGST_TAXPER")
            If CGST_TAXPER = -1 Then
                ChkCGSTTaxPer.Checked = True
            ElseIf CGST_TAXPER = 0 Then
                ChkCGSTTaxPer.Checked = False
            End If
            TxtCGSTTaxPerPrintName.Text = MyTable.Rows(0).Item("CGST_TAXPER_PRINTNAME").ToString
            TxtCGSTTaxPerPos.Text = MyTable.Rows(0).Item("CGST_TAXPER_COL").ToString

            ' The tax-amount flags are kept separately from the tax-percentage flags, so each can
            ' be printed on its own.
            CGST_TAX = MyTable.Rows(0).Item("CGST_TAX")
            If CGST_TAX = -1 Then
                ChkCGSTTax.Checked = True
            ElseIf CGST_TAX = 0 Then
                ChkCGSTTax.Checked = False
            End If
            TxtCGSTTaxPrintName.Text = MyTable.Rows(0).Item("CGST_TAX_PRINTNAME").ToString
            TxtCGSTTaxPos.Text = MyTable.Rows(0).Item("CGST_TAX_COL").ToString

            SGST_TAXPER = MyTable.Rows(0).Item("SGST_TAXPER")
            If SGST_TAXPER = -1 Then
                ChkSGSTTaxPer.Checked = True
            ElseIf SGST_TAXPER = 0 Then
                ChkSGSTTaxPer.Checked = False
            End If
            TxtSGSTTaxPerPrintName.Text = MyTable.Rows(0).Item("SGST_TAXPER_PRINTNAME").ToString
            TxtSGSTTaxPerPos.Text = MyTable.Rows(0).Item("SGST_TAXPER_COL").ToString

            SGST_TAX = MyTable.Rows(0).Item("SGST_TAX")
            If SGST_TAX = -1 Then
                ChkSGSTTax.Checked = True
            ElseIf SGST_TAX = 0 Then
                ChkSGSTTax.Checked = False
            End If
            TxtSGSTTaxPrintName.Text = MyTable.Rows(0).Item("SGST_TAX_PRINTNAME").ToString
            TxtSGSTTaxPos.Text = MyTable.Rows(0).Item("SGST_TAX_COL").ToString

            ' The IGST percentage and amount groups follow the same two-column pattern as CGST and
            ' SGST.
            IGST_TAXPER = MyTable.Rows(0).Item("IGST_TAXPER")
            If IGST_TAXPER = -1 Then
                ChkIGSTTaxPer.Checked = True
            ElseIf IGST_TAXPER = 0 Then
                ChkIGSTTaxPer.Checked = False
            End If
            TxtIGSTTaxPerPrintName.Text = MyTable.Rows(0).Item("IGST_TAXPER_PRINTNAME").ToString
            TxtIGSTTaxPerPos.Text = MyTable.Rows(0).Item("IGST_TAXPER_COL").ToString

            IGST_TAX = MyTable.Rows(0).Item("IGST_TAX")
            If IGST_TAX = -1 Then
                ChkIGSTTax.Checked = True
            ElseIf IGST_TAX = 0 Then
                ChkIGSTTax.Checked = False
            End If
            TxtIGSTTaxPrintName.Text = MyTable.Rows(0).Item("IGST_TAX_PRINTNAME").ToString
            TxtIGSTTaxPos.Text = MyTable.Rows(0).Item("IGST_TAX_COL").ToString

            ' The cess percentage and amount groups follow the same two-column pattern.
            CESS_TAXPER = MyTable.Rows(0).Item("CESS_TAXPER")
            If CESS_TAXPER = -1 Then
                ChkCessTaxPer.Checked = True
            ElseIf CESS_TAXPER = 0 Then
                ChkCessTaxPer.Checked = False
            End If
            TxtCessTaxPerPrintName.Text = MyTable.Rows(0).Item("CESS_TAXPER_PRINTNAME").ToString
            TxtCessTaxPerPos.Text = MyTable.Rows(0).Item("CESS_TAXPER_COL").ToString

            CESS_TAX = MyTable.Rows(0).Item("CESS_TAX")
            If CESS_TAX = -1 Then
                ChkCessTax.Checked = True
            ElseIf CESS_TAX = 0 Then
                ChkCessTax.Checked = False
            End If
            TxtCessTaxPrintName.Text = MyTable.Rows(0).Item("CESS_TAX_PRINTNAME").ToString
            TxtCessTaxPos.Text = MyTable.Rows(0).Item("CESS_TAX_COL").ToString

            SPECIFICCESS_PER = MyTable.Rows(0).Item("SPECIFICCESS_PER")
            If SPECIFICCESS_PER = -1 Then
                ChkSpecificcessTaxPer.Checked = True
            ElseIf SPECIFICCESS_PER = 0 Then
                ChkSpecificcessTaxPer.Checked = False
            End If
            ' The specific-cess percentage caption and position come from SPECIFICCESS_PRINTNAME
            ' and SPECIFICCESS_COL, without the _PER part used by the flag column.
            TxtSpecificcessTaxPerPrintName.Text = MyTable.Rows(0).Item("SPECIFICCESS_PRINTNAME").ToString
            TxtSpecificcessTaxPerPos.Text = MyTable.Rows(0).Item("SPECIFICCESS_COL").ToString

            ' The specific-cess amount group uses the _TAX_ column prefix.
            SPECIFICCESS_TAX = MyTable.Rows(0).Item("SPECIFICCESS_TAX")
            If SPECIFICCESS_TAX = -1 Then
                ChkSpecificcessTax.Checked = True
            ElseIf SPECIFICCESS_TAX = 0 Then
                ChkSpecificcessTax.Checked = False
            End If
            TxtSpecificcessTaxPrintName.Text = MyTable.Rows(0).Item("SPECIFICCESS_TAX_PRINTNAME").ToString
            TxtSpecificcessTaxPos.Text = MyTable.Rows(0).Item("SPECIFICCESS_TAX_COL").ToString

            ' The taxable-amount group stores a caption and a position only.
            TAXABLE_AMT = MyTable.Rows(0).Item("TAXABLE_AMT")
            If TAXABLE_AMT = -1 Then
                ChkTaxableAmt.Checked = True
            ElseIf TAXABLE_AMT = 0 Then
                ChkTaxableAmt.Checked = False
            End If
            TxtTaxableAmtPrintName.Text = MyTable.Rows(0).Item("TAXABLE_AMT_PRINTNAME").ToString
            TxtTaxableAmtPos.Text = MyTable.Rows(0).Item("TAXABLE_AMT_COL").ToString

            ' Trade discount amount returns to the three-field pattern with a size column.
            TradeDisAmt = MyTable.Rows(0).Item("TradeDisAmt")
            If TradeDisAmt = -1 Then
                ChkboxTradeDisAmt.Checked = True
            ElseIf TradeDisAmt = 0 Then
                ChkboxTradeDisAmt.Checked = False
            End If
            TextTradeDisAmtPrintName.Text = MyTable.Rows(0).Item("TradeDisAmtPrintName").ToString
            TextTradeDisAmtPos.Text = MyTable.Rows(0).Item("TradeDisAmtCol").ToString
            TextTradeDisAmtSize.Text = MyTable.Rows(0).Item("TradeDisAmtSize").ToString

            ' The third- and fourth-discount groups each have separate percentage and amount
            ' flags, with a caption and a position apiece.
            DIS3_PER = MyTable.Rows(0).Item("DIS3_PER")
            If DIS3_PER = -1 Then
                ChkDiscount3Per.Checked = True
            ElseIf DIS3_PER = 0 Then
                ChkDiscount3Per.Checked = False
            End If
            TxtDiscount3PerPrintName.Text = MyTable.Rows(0).Item("DIS3_PER_PRINTNAME").ToString
            TxtDiscount3PerPos.Text = MyTable.Rows(0).Item("DIS3_PER_COL").ToString

            DIS3_AMT = MyTable.Rows(0).Item("DIS3_AMT")
            If DIS3_AMT = -1 Then
                ChkDiscount3Amt.Checked = True
            ElseIf DIS3_AMT = 0 Then
                ChkDiscount3Amt.Checked = False
            End If
            TxtDiscount3AmtPrintName.Text = MyTable.Rows(0).Item("DIS3_AMT_PRINTNAME").ToString
            TxtDiscount3AmtPos.Text = MyTable.Rows(0).Item("DIS3_AMT_COL").ToString

            DIS4_PER = MyTable.Rows(0).Item("DIS4_PER")
            If DIS4_PER = -1 Then
                ChkDiscount4Per.Checked = True
            ElseIf DIS4_PER = 0 Then
                ChkDiscount4Per.Checked = False
            End If
            TxtDiscount4PerPrintName.Text = MyTable.Rows(0).Item("DIS4_PER_PRINTNAME").ToString
            TxtDiscount4PerPos.Text = MyTable.Rows(0).Item("DIS4_PER_COL").ToString

            DIS4_AMT = MyTable.Rows(0).Item("DIS4_AMT")
            If DIS4_AMT = -1 Then
                ChkDiscount4Amt.Checked = True
            ElseIf DIS4_AMT = 0 Then
                ChkDiscount4Amt.Checked = False
            End If
            TxtDiscount4AmtPrintName.Text = MyTable.Rows(0).Item("DIS4_AMT_PRINTNAME").ToString
            TxtDiscount4AmtPos.Text = MyTable.Rows(0).Item("DIS4_AMT_COL").ToString

            ' The per-quantity discount size is read from DiscountRsqtyprintsize; its case differs
            ' from the other column names.
            DiscountRsQty = MyTable.Rows(0).Item("DiscountRsQty")
            If DiscountRsQty = -1 Then
                ChkboxDiscountRsqty.Checked = True
            ElseIf DiscountRsQty = 0 Then
                ChkboxDiscountRsqty.Checked = False
            End If
            TextDiscountRsqtyPrintName.Text = MyTable.Rows(0).Item("DiscountRsQtyPrint").ToString
            TextDiscountRsqtyPos.Text = MyTable.Rows(0).Item("DiscountRsQtyCol").ToString
            TextDiscountRsqtySize.Text = MyTable.Rows(0).Item("DiscountRsqtyprintsize").ToString

            ' DisForNet is the last group loaded; its columns are suffixed Print, Col and
            ' PrintSize.
            DisForNet = MyTable.Rows(0).Item("DisForNet")
            If DisForNet = -1 Then
                ChkboxDisForNet.Checked = True
            ElseIf DisForNet = 0 Then
                ChkboxDisForNet.Checked = False
            End If
            TextDisForNetPrintName.Text = MyTable.Rows(0).Item("DisForNetPrint").ToString
            TextDisForNetPos.Text = MyTable.Rows(0).Item("DisForNetCol").ToString
            TextDisForNetSize.Text = MyTable.Rows(0).Item("DisForNetPrintSize").ToString

            ' The caption switches to Modify only after every field has been copied. This tells
            ' the accept button that an existing record is loaded. The TextChanged handler puts it
            ' back to Accept only when the name box is exactly empty.
            ButtonAccept.Text = "&Modify"
        End If
        ' The function sets no return value, so callers get Nothing and use only its effect on the
        ' controls.
        Exit Function
        Resume Next
    End Function

    ''' <summary>
    ''' Runs on every keystroke in the name box, so each character typed re-runs the full chain of
    ''' reads. A partial name that matches no row leaves the lookup's fields as the earlier calls
    ''' set them.
    ''' </summary>
    Private Sub TextReCordName_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextReCordName.TextChanged
        ' The invoice print number is set to a fixed value before any of the read routines run.
        TextInvoicePrintNo.Text = "4444"
        ' The clear routine runs before the two read routines and the bill-series load. The
        ' loaders then start from the state it leaves, which makes the order of these calls
        ' significant.
        RK_DosReadClear()
        RK_DistributionparameterRead()
        ' This routine's query ignores surrounding spaces, so typing "ABC " finds the same row as
        ' "ABC".
        RK_DistributionparaRead()
        mkm_getBillSeries()
        ' All-space input counts as empty here because of Trim. Note that the button reset below
        ' checks the raw text instead.
        If Me.TextReCordName.Text.Trim.Length = 0 Then
            RK_DosClear()
        End If
        ' Only a truly empty box restores Accept. Input of "  " runs RK_DosClear above but leaves
        ' the caption as it was, for example Modify after an earlier match.
        If Me.TextReCordName.Text = "" Then
            ButtonAccept.Text = "&Accept"
        End If
        Exit Sub
        Resume Next
    End Sub

    ''' <summary>
    ''' Leaving the name box always restores a white background, whatever color it had while
    ''' focused.
    ''' </summary>
    Private Sub TextReCordName_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextReCordName.LostFocus
        Me.TextReCordName.BackColor = Color.White
    End Sub

    ''' <summary>
    ''' Validating fires when focus tries to leave the invoice-type box, and cancelling keeps the
    ''' user there until a listed type or nothing is entered.
    ''' </summary>
    Private Sub TextInvoiceType_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles TextInvoiceType.Validating
        ' Any runtime error in the handler jumps to L0, where Resume Next continues at the
        ' statement after the one that failed. An error therefore never blocks the focus change on
        ' its own.
        On Error GoTo L0
        Dim tstr As String = String.Empty
        ' Trimming and lower-casing first make the check ignore case and padding: " Sale " becomes
        ' "sale" and matches the first Case.
        tstr = TextInvoiceType.Text.Trim.ToLower
        Select Case tstr
            ' Every listed Case has an empty body. A match simply skips Case Else and lets focus
            ' leave, so the text is never rewritten to a canonical spelling.
            Case "SALE".ToLower
            Case "PACKINGSLIP".ToLower
            Case "SALEORDER".ToLower
            Case "SAMPLE".ToLower
            Case "MONEYRECEIPT".ToLower
            Case "PURCHASE".ToLower ' ADDED ON 24-JUN-2019
            Case "CHALLAN".ToLower  ' ADDED ON 25-JUN-2019
            Case "ORDERFORM".ToLower ' ADDED ON 25-JUN-2019
            Case "CREDITNOTE".ToLower
            Case "TRANSFERIN".ToLower
            Case "TRANSFEROUT".ToLower
            Case "REPLACEIN".ToLower
            Case "REPLACEOUT".ToLower
            Case "SHORTAGE".ToLower
            Case "SURPLUS".ToLower
            Case "BREAKAGE".ToLower
            Case "GODOWNTRANSFER".ToLower
            Case "QUOTATION".ToLower
            Case "HOLD".ToLower
            Case "RELEASE".ToLower
            Case "VOUCHER".ToLower
            Case "JOURNAL".ToLower
            Case "MJOURNAL".ToLower
            Case "BILLCOLLECTION".ToLower
            Case "COMMISSION".ToLower
            Case "CLAIM".ToLower
            ' An empty string is accepted, so the field may be left blank without a message.
            Case ""

            ' Any other word, such as "salse", shows the message, cancels the focus change and
            ' puts the cursor back in the box.
            Case Else
                MsgBox("Invalid Entry")
                e.Cancel = True
                Me.TextInvoiceType.Focus()
        End Select
        Exit Sub
' Error landing point for the On Error GoTo above; Resume Next returns to the statement after the
' failing one.
L0:
        Resume Next
    End Sub

End Class
