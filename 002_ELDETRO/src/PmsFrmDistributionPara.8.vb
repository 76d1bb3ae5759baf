' Loads one saved set of invoice print-layout settings into this form's controls, picked by the
' record name typed in TextReCordName. The one method queries the distributionparameter table by
' that trimmed name and copies the first matching row into the controls. Plain settings go
' straight into text boxes, and integer flag columns become checkbox states. Once a row is loaded,
' the accept button's caption changes to Modify. When no row matches, every control keeps whatever
' it already showed.
Partial Public Class PmsFrmDistributionPara
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Sets no return value, so callers get Nothing; its whole effect is on the form's controls. It
    ''' reads TextReCordName, so that box must hold the name before the call. Only row 0 of the
    ''' result is used, so if several rows share a trimmed name, the first one returned is loaded.
    ''' </summary>
    Public Function RK_DistributionparameterRead()
        Dim strQuery As String = String.Empty
        Dim Dt1 As New DataTable
        ' Each flag variable is read from a column and tested right away, then never used again. A
        ' value left over in one variable never affects another checkbox.
        Dim intField1, intField2, intField3, intField4, intField5, intField6, intfield7, intfield8, intfield9, intfield10, intfield11, intfield12, intfield13 As Integer
        Dim intfield14, intfield15, intfield16, intfield17, intfield18, intfield19, intfield20, intfield21, intfield22, intfield23, intfield24, intfield25, intfield26 As Integer
        Dim intfield27, intfield28, intfield29, intfield30, intfield31, intfield32, intfield33, intfield34, intfield35, intfield36, intfield37, intfield38, intfield39 As Integer
        Dim intfield40, intfield41, intfield42, intfield43, intfield44, intfield45, intfield46, intfield47, intfield48, intfield49, intfield50, intfield51, intfield52 As Integer
        Dim intfield53, intfield54, intfield55, intfield56, intfield57, intfield58, intfield59, intfield60, intfield61, intfield62, intfield63, intfield64, intfield65 As Integer
        Dim intfield66, intfield67, intfield68, intfield69, intfield70, intfield71, intfield72, intfield73, intfield74, intfield75, intfield76, intfield77, intfield78 As Integer
        ' Both sides are trimmed, so "  Std " in the box matches a stored "Std". Single quotes are
        ' doubled, so typing O'Neil puts 'O''Neil' into the SQL text. The <>'' test leaves out
        ' blank-named rows, so an empty box finds nothing and no control changes.
        strQuery = "Select * From distributionparameter Where Ltrim(Rtrim(recordname)) = '" & Me.TextReCordName.Text.Trim.Replace("'", "''") & "' And Ltrim(Rtrim(recordname)) <>''"
        ' Dt1 is replaced by the table that pmsFillDataTable returns for this query and
        ' connection. The empty table created at declaration is only a starting value.
        Dt1 = pmsFillDataTable(strQuery, ADOStrcnn)
        ' With zero rows the whole block is skipped. Controls keep their current text and checks,
        ' and the button caption is left alone.
        If Dt1.Rows.Count > 0 Then

            ' A null invoice print number shows "4444" instead of the empty text that
            ' DBNull.ToString would give.
            If IsDBNull(Dt1.Rows(0)("invoiceprintno")) Then
                TextInvoicePrintNo.Text = "4444"
            Else
                ' The check is on the string form, so only a value that prints exactly as "0"
                ' falls back to "4444". A value such as 0.0 would print as stored.
                If Dt1.Rows(0)("invoiceprintno").ToString() = "0" Then
                    TextInvoicePrintNo.Text = "4444"
                Else
                    Me.TextInvoicePrintNo.Text = Dt1.Rows(0)("invoiceprintno").ToString()
                End If
            End If

            ' Text settings use ToString, so a null column shows as an empty text box rather than
            ' raising an error.
            TextPHeaderType.Text = Dt1.Rows(0)("pheadertype").ToString()
            TextPageLength.Text = Dt1.Rows(0)("pagelength").ToString()
            TextProductOrder.Text = Dt1.Rows(0)("Productorder").ToString()
            Me.TextExpDateFormat.Text = Dt1.Rows(0)("expdateformat").ToString()

            ' Every checkbox setting in this method follows this same rule: -1 (Visual Basic's
            ' integer form of True) checks the box, and 0 unchecks it. Any other number leaves the
            ' box as it was. CInt on a null column throws InvalidCastException, so each flag
            ' column must hold a value.
            intField2 = CInt(Dt1.Rows(0)("productheader"))
            If intField2 = -1 Then
                Me.CheckBoxProductHeader.Checked = True
            Else
                If intField2 = 0 Then
                    Me.CheckBoxProductHeader.Checked = False
                End If
            End If

            ' Same -1/0 rule. For example, a stored 1 is neither -1 nor 0, so ChkboxQtyWithPack
            ' keeps its previous state.
            intField3 = CInt(Dt1.Rows(0)("Qtywithpack"))
            If intField3 = -1 Then
                Me.ChkboxQtyWithPack.Checked = True
            Else
                If intField3 = 0 Then
                    Me.ChkboxQtyWithPack.Checked = False
                End If
            End If

            intField4 = CInt(Dt1.Rows(0)("DisALPrint"))
            If intField4 = -1 Then
                Me.ChkboxDiscountAddLessPrint.Checked = True
            Else
                If intField4 = 0 Then
                    Me.ChkboxDiscountAddLessPrint.Checked = False
                End If
            End If

            intField5 = CInt(Dt1.Rows(0)("NetwithoutRS"))
            If intField5 = -1 Then
                Me.ChkboxNetRateWithoutRupeesDiscount.Checked = True
            Else
                If intField5 = 0 Then
                    Me.ChkboxNetRateWithoutRupeesDiscount.Checked = False
                End If
            End If

            intField6 = CInt(Dt1.Rows(0)("Nettotal"))
            If intField6 = -1 Then
                Me.ChkboxNetTotal.Checked = True
            Else
                If intField6 = 0 Then
                    Me.ChkboxNetTotal.Checked = False
                End If
            End If

            intField7 = CInt(Dt1.Rows(0)("Amountontax"))
            If intField7 = -1 Then
                Me.ChkboxAmountOnTax.Checked = True
            Else
                If intField7 = 0 Then
                    Me.ChkboxAmountOnTax.Checked = False
                End If
            End If

            intField8 = CInt(Dt1.Rows(0)("Multimrp"))
            If intField8 = -1 Then
                Me.ChkboxMultiMRP.Checked = True
            Else
                If intField8 = 0 Then
                    Me.ChkboxMultiMRP.Checked = False
                End If
            End If

            ' The custom header flag is followed by its size and HeadLine10 text. These two text
            ' boxes are filled whatever the flag says.
            intField10 = CInt(Dt1.Rows(0)("Customhead"))
            If intField10 = -1 Then
                Me.ChkboxCustomHeader.Checked = True
            Else
                If intField10 = 0 Then
                    Me.ChkboxCustomHeader.Checked = False
                End If
            End If
            Me.TextHeaderSize.Text = Dt1.Rows(0)("headersize").ToString()

            Me.TextHeadline10.Text = Dt1.Rows(0)("HeadLine10").ToString()
            ' The custom footer flag comes with its size, footer line and two text lines, all
            ' copied as text without depending on the flag.
            intField11 = CInt(Dt1.Rows(0)("customfooter"))
            If intField11 = -1 Then
                Me.ChkboxCustomFooter.Checked = True
            Else
                If intField11 = 0 Then
                    Me.ChkboxCustomFooter.Checked = False
                End If
            End If
            Me.TextFooterSize.Text = Dt1.Rows(0)("FooterSize").ToString()
            Me.TextFooterLine.Text = Dt1.Rows(0)("footerline").ToString()
            Me.TxtLine1.Text = Dt1.Rows(0)("line1").ToString()
            Me.TxtLine2.Text = Dt1.Rows(0)("line2").ToString()

            ' From here on, most printed columns come as a group: a flag, a print name (caption)
            ' and a position, sometimes also a size and an alignment. All of them come from
            ' columns named with the same stem.
            intField12 = CInt(Dt1.Rows(0)("Sno"))
            If intField12 = -1 Then
                Me.ChkboxSerialNo.Checked = True
            Else
                If intField12 = 0 Then
                    Me.ChkboxSerialNo.Checked = False
                End If
            End If
            Me.TextSlNoPrintName.Text = Dt1.Rows(0)("Snoprint").ToString

            Me.TextSlNoPos.Text = Dt1.Rows(0)("Snocol").ToString

            ' The product name group also reads a print size. The serial number group above reads
            ' no size.
            intField13 = CInt(Dt1.Rows(0)("Product"))
            If intField13 = -1 Then
                Me.ChkboxProductName.Checked = True
            Else
                If intField13 = 0 Then
                    Me.ChkboxProductName.Checked = False
                End If
            End If
            Me.TextProductPrintName.Text = Dt1.Rows(0)("Productprint").ToString

            Me.TextProductNamePos.Text = Dt1.Rows(0)("Productcol").ToString

            Me.TextProductNameSize.Text = Dt1.Rows(0)("Productprintsize").ToString

            ' The product code group is one of the few that also reads an alignment column
            ' (ProductCodeAlign).
            intfield14 = CInt(Dt1.Rows(0)("ProductCode"))
            If intfield14 = -1 Then
                Me.ChkboxProductCode.Checked = True
            Else
                If intfield14 = 0 Then
                    Me.ChkboxProductCode.Checked = False
                End If
            End If
            Me.TextProductCodePrintName.Text = Dt1.Rows(0)("ProductCodeprint").ToString

            Me.TextProductCodePos.Text = Dt1.Rows(0)("ProductCodecol").ToString
            Me.TextProductCodeSize.Text = Dt1.Rows(0)("ProductCodeprintsize").ToString

            Me.TextProductCodeAlign.Text = Dt1.Rows(0)("ProductCodeAlign").ToString

            ' The manufacturer group reads print name, position and size. There is no alignment
            ' column for it.
            intfield15 = CInt(Dt1.Rows(0)("Mfg"))
            If intfield15 = -1 Then
                Me.ChkboxMfg.Checked = True
            Else
                If intfield15 = 0 Then
                    Me.ChkboxMfg.Checked = False
                End If
            End If

            Me.TextMfgPrintName.Text = Dt1.Rows(0)("mfgprint").ToString

            Me.TextMfgPos.Text = Dt1.Rows(0)("mfgcol").ToString
            Me.TextMfgSize.Text = Dt1.Rows(0)("mfgprintsize").ToString

            intfield16 = CInt(Dt1.Rows(0)("pack"))
            If intfield16 = -1 Then
                Me.ChkboxPacking.Checked = True
            Else
                If intfield16 = 0 Then
                    Me.ChkboxPacking.Checked = False
                End If
            End If
            Me.TextPackingPrintName.Text = Dt1.Rows(0)("packingprint").ToString
            Me.TextPackingPos.Text = Dt1.Rows(0)("packcol").ToString
            Me.TextPackingSize.Text = Dt1.Rows(0)("packprintsize").ToString

            ' The batch group fills only its name and position here. Its print size
            ' (batchprintsize) is copied much later into TextBatchNoSize.
            intfield17 = CInt(Dt1.Rows(0)("batch"))
            If intfield17 = -1 Then
                Me.ChkboxBatchNo.Checked = True
            Else
                If intfield17 = 0 Then
                    Me.ChkboxBatchNo.Checked = False
                End If
            End If
            Me.TextBatchNoPrintName.Text = Dt1.Rows(0)("batchprint").ToString
            Me.TextBatchNoPos.Text = Dt1.Rows(0)("batchcol").ToString

            ' BatchToPrint is a separate flag with its own name, position, size and alignment
            ' columns, apart from the batch group above.
            intfield18 = CInt(Dt1.Rows(0)("BatchToPrint"))
            If intfield18 = -1 Then
                Me.ChkboxBatchtoPrint.Checked = True
            Else
                If intfield18 = 0 Then
                    Me.ChkboxBatchtoPrint.Checked = False
                End If
            End If
            Me.TextBatchtoPrintPrintName.Text = Dt1.Rows(0)("BatchToPrintName").ToString
            Me.TextBatchtoPrintPos.Text = Dt1.Rows(0)("BatchToPrintCol").ToString
            Me.TextBatchtoPrintSize.Text = Dt1.Rows(0)("BatchToPrintNameSize").ToString

            Me.TextBatchtoPrintAlign.Text = Dt1.Rows(0)("BatchToPrintAlign").ToString

            ' The quantity group reads an alignment (qtyalign) but no size.
            intfield19 = CInt(Dt1.Rows(0)("qty"))
            If intfield19 = -1 Then
                Me.ChkboxQuantity.Checked = True
            Else
                If intfield19 = 0 Then
                    Me.ChkboxQuantity.Checked = False
                End If
            End If
            Me.TextQuantityPrintName.Text = Dt1.Rows(0)("qtyprint").ToString
            Me.TextQuantityPos.Text = Dt1.Rows(0)("qtycol").ToString
            Me.TextQuantityAlign.Text = Dt1.Rows(0)("qtyalign").ToString

            intfield20 = CInt(Dt1.Rows(0)("free"))
            If intfield20 = -1 Then
                Me.ChkboxFree.Checked = True
            Else
                If intfield20 = 0 Then
                    Me.ChkboxFree.Checked = False
                End If
            End If
            Me.TextFreePrintName.Text = Dt1.Rows(0)("freeprint").ToString
            Me.TextFreePos.Text = Dt1.Rows(0)("freecol").ToString

            ' The pack quantity group reads all four extras: print name, position, size and
            ' alignment.
            intfield21 = CInt(Dt1.Rows(0)("PackQty"))
            If intfield21 = -1 Then
                Me.ChkboxPackQty.Checked = True
            Else
                If intfield21 = 0 Then
                    Me.ChkboxPackQty.Checked = False
                End If
            End If
            Me.TextPackQtyPrintName.Text = Dt1.Rows(0)("PackQtyPrint").ToString
            Me.TextPackQtyPos.Text = Dt1.Rows(0)("PackQtyCol").ToString
            Me.TextPackQtySize.Text = Dt1.Rows(0)("PackQtyPrintSize").ToString
            Me.TextPackQtyAlign.Text = Dt1.Rows(0)("PackQtyAlign").ToString

            ' The two date groups (mfgdate, expdate) carry only a print name and position. The
            ' expiry date format is a separate text setting, read near the top.
            intfield22 = CInt(Dt1.Rows(0)("mfgdate"))
            If intfield22 = -1 Then
                Me.ChkboxMfgDate.Checked = True
            Else
                If intfield22 = 0 Then
                    Me.ChkboxMfgDate.Checked = False
                End If
            End If
            Me.TextMfgDatePrintName.Text = Dt1.Rows(0)("mfgdateprint").ToString
            Me.TextMfgDatePos.Text = Dt1.Rows(0)("mfgdatecol").ToString

            intfield23 = CInt(Dt1.Rows(0)("expdate"))
            If intfield23 = -1 Then
                Me.ChkboxExpDate.Checked = True
            Else
                If intfield23 = 0 Then
                    Me.ChkboxExpDate.Checked = False
                End If
            End If
            Me.TextExpDatePrintName.Text = Dt1.Rows(0)("expdateprint").ToString
            Me.TextExpDatePos.Text = Dt1.Rows(0)("expdatecol").ToString

            intfield24 = CInt(Dt1.Rows(0)("mrp"))
            If intfield24 = -1 Then
                Me.ChkboxMrp.Checked = True
            Else
                If intfield24 = 0 Then
                    Me.ChkboxMrp.Checked = False
                End If
            End If
            Me.TextMrpPrintName.Text = Dt1.Rows(0)("mrpprint").ToString
            Me.TextMrpPos.Text = Dt1.Rows(0)("mrpcol").ToString

            ' The sale rate and trade rate groups each read a print name and position only.
            intfield25 = CInt(Dt1.Rows(0)("salerate"))
            If intfield25 = -1 Then
                Me.ChkboxSaleRate.Checked = True
            Else
                If intfield25 = 0 Then
                    Me.ChkboxSaleRate.Checked = False
                End If
            End If
            Me.TextSaleRatePrintName.Text = Dt1.Rows(0)("salerateprint").ToString
            Me.TextSaleRatePos.Text = Dt1.Rows(0)("saleratecol").ToString
            intfield26 = CInt(Dt1.Rows(0)("traderate"))
            If intfield26 = -1 Then
                Me.ChkboxTradeRate.Checked = True
            Else
                If intfield26 = 0 Then
                    Me.ChkboxTradeRate.Checked = False
                End If
            End If
            Me.TextTradeRatePrintName.Text = Dt1.Rows(0)("traderateprint").ToString
            Me.TextTradeRatePos.Text = Dt1.Rows(0)("traderatecol").ToString

            ' The tax rate group also reads size and alignment from TaxPrintSize and TaxAlign,
            ' which do not follow the taxrate stem.
            intfield27 = CInt(Dt1.Rows(0)("taxrate"))
            If intfield27 = -1 Then
                Me.ChkboxTaxRate.Checked = True
            Else
                If intfield27 = 0 Then
                    Me.ChkboxTaxRate.Checked = False
                End If
            End If
            Me.TextTaxRatePrintName.Text = Dt1.Rows(0)("taxrateprint").ToString
            Me.TextTaxRatePos.Text = Dt1.Rows(0)("taxratecol").ToString
            Me.TextTaxRateSize.Text = Dt1.Rows(0)("TaxPrintSize").ToString
            Me.TextTaxRateAlign.Text = Dt1.Rows(0)("TaxAlign").ToString

            ' After the net sale rate group, QtyFreeLot is copied as plain text. It does not
            ' depend on this flag.
            intfield28 = CInt(Dt1.Rows(0)("netsalerate"))
            If intfield28 = -1 Then
                Me.ChkNetSaleRate.Checked = True
            Else
                If intfield28 = 0 Then
                    Me.ChkNetSaleRate.Checked = False
                End If
            End If
            Me.TxtNetSaleRatePrintName.Text = Dt1.Rows(0)("netsalerateprint").ToString
            Me.TxtNetSaleRatePos.Text = Dt1.Rows(0)("netsaleratecol").ToString
            Me.TextQtyFreeLot.Text = Dt1.Rows(0)("QtyFreeLot").ToString

            intfield29 = CInt(Dt1.Rows(0)("amountrate"))
            If intfield29 = -1 Then
                Me.ChkAmountRate.Checked = True
            Else
                If intfield29 = 0 Then
                    Me.ChkAmountRate.Checked = False
                End If
            End If
            Me.TxtAmountRatePrintName.Text = Dt1.Rows(0)("amountrateprint").ToString
            Me.TxtAmountRatePos.Text = Dt1.Rows(0)("amountratecol").ToString

            ' The flat rate group reads a print name but no position column.
            intfield30 = CInt(Dt1.Rows(0)("flatrate"))
            If intfield30 = -1 Then
                Me.ChkFlatRate.Checked = True
            Else
                If intfield30 = 0 Then
                    Me.ChkFlatRate.Checked = False
                End If
            End If
            Me.TxtFlatRatePrintName.Text = Dt1.Rows(0)("flatrateprint").ToString

            intfield31 = CInt(Dt1.Rows(0)("netsaleamount"))
            If intfield31 = -1 Then
                Me.ChkboxNetSaleAmt.Checked = True
            Else
                If intfield31 = 0 Then
                    Me.ChkboxNetSaleAmt.Checked = False
                End If
            End If
            Me.TextNetSaleAmtPrintName.Text = Dt1.Rows(0)("netsaleamountprint").ToString
            Me.TextNetSaleAmtPos.Text = Dt1.Rows(0)("netsaleamountcol").ToString

            intfield32 = CInt(Dt1.Rows(0)("Taxamount"))
            If intfield32 = -1 Then
                Me.ChkboxTaxAmount.Checked = True
            Else
                If intfield32 = 0 Then
                    Me.ChkboxTaxAmount.Checked = False
                End If
            End If
            Me.TextTaxAmountPrintName.Text = Dt1.Rows(0)("Taxamountprint").ToString
            Me.TextTaxAmountPos.Text = Dt1.Rows(0)("Taxamountcol").ToString

            ' The flag column and its print name column here have different stems:
            ' interestdiscountbillprint and interestdiscountbillprintname. PrintMidStyle, copied
            ' right after, is a standalone text setting.
            intfield33 = CInt(Dt1.Rows(0)("interestdiscountbillprint"))
            If intfield33 = -1 Then
                Me.ChkboxInterestDisBill.Checked = True
            Else
                If intfield33 = 0 Then
                    Me.ChkboxInterestDisBill.Checked = False
                End If
            End If
            Me.TextInterestDisBillPrintName.Text = Dt1.Rows(0)("interestdiscountbillprintname").ToString
            Me.TextPrintMidStyle.Text = Dt1.Rows(0)("printmidstyle").ToString

            intfield34 = CInt(Dt1.Rows(0)("short"))
            If intfield34 = -1 Then
                Me.ChkboxShort.Checked = True
            Else
                If intfield34 = 0 Then
                    Me.ChkboxShort.Checked = False
                End If
            End If
            Me.TextShortPrintName.Text = Dt1.Rows(0)("shortprint").ToString
            Me.TextShortPos.Text = Dt1.Rows(0)("shortcol").ToString

            intfield35 = CInt(Dt1.Rows(0)("cases"))
            If intfield35 = -1 Then
                Me.ChkboxCases.Checked = True
            Else
                If intfield35 = 0 Then
                    Me.ChkboxCases.Checked = False
                End If
            End If
            Me.TextCasesPrintName.Text = Dt1.Rows(0)("casesprint").ToString
            Me.TextCasesPos.Text = Dt1.Rows(0)("casescol").ToString

            ' The PackInv group follows the same flag, name and position pattern as short and
            ' cases above.
            intfield36 = CInt(Dt1.Rows(0)("PackInv"))
            If intfield36 = -1 Then
                Me.ChkboxPackInv.Checked = True
            Else
                If intfield36 = 0 Then
                    Me.ChkboxPackInv.Checked = False
                End If
            End If
            Me.TextPackInvPrintName.Text = Dt1.Rows(0)("PackInvPrint").ToString
            Me.TextPackInvPos.Text = Dt1.Rows(0)("PackInvCol").ToString


            intfield37 = CInt(Dt1.Rows(0)("privatemark"))
            If intfield37 = -1 Then
                Me.ChkboxPrivateMark.Checked = True
            Else
                If intfield37 = 0 Then
                    Me.ChkboxPrivateMark.Checked = False
                End If
            End If
            Me.TextPrivateMarkPrintName.Text = Dt1.Rows(0)("privatemarkprint").ToString

            Me.TextPrivateMarkPos.Text = Dt1.Rows(0)("privatemarkcol").ToString

            intfield38 = CInt(Dt1.Rows(0)("leakage"))
            If intfield38 = -1 Then
                Me.ChkboxLeakage.Checked = True
            Else
                If intfield38 = 0 Then
                    Me.ChkboxLeakage.Checked = False
                End If
            End If
            Me.TextLeakagePrintName.Text = Dt1.Rows(0)("leakageprint").ToString
            Me.TextLeakagePos.Text = Dt1.Rows(0)("leakagecol").ToString
            ' Three standalone text settings sit between the leakage and discount-rate groups.
            ' None of them has a checkbox.
            TxtActualRateScheme.Text = Dt1.Rows(0)("actualratescheme").ToString
            TxtTaxTotalCol.Text = Dt1.Rows(0)("TaxTotalCol").ToString
            TxtNetDiscValuePrint.Text = Dt1.Rows(0)("netdiscvalue").ToString

            ' intField39 and the intfield39 used later are the same variable, because Visual Basic
            ' names ignore case. Its value here matters only for the discount rate checkbox.
            intField39 = CInt(Dt1.Rows(0)("discountrate"))
            If intField39 = -1 Then
                Me.ChkDiscountRate.Checked = True
            Else
                If intField39 = 0 Then
                    Me.ChkDiscountRate.Checked = False
                End If
            End If
            Me.TxtDiscountRatePrintName.Text = Dt1.Rows(0)("discountrateprint").ToString
            Me.TxtDiscountRatePos.Text = Dt1.Rows(0)("discountratecol").ToString

            intField40 = CInt(Dt1.Rows(0)("discountamount"))
            If intField40 = -1 Then
                Me.ChkboxDiscountAmt.Checked = True
            Else
                If intField40 = 0 Then
                    Me.ChkboxDiscountAmt.Checked = False
                End If
            End If
            Me.TextDiscountAmtPrintName.Text = Dt1.Rows(0)("discountamountprint").ToString
            Me.TextDiscountAmtPos.Text = Dt1.Rows(0)("discountamountcol").ToString

            intField41 = CInt(Dt1.Rows(0)("TradeDiscount"))
            If intField41 = -1 Then
                Me.ChkboxTradeDiscount.Checked = True
            Else
                If intField41 = 0 Then
                    Me.ChkboxTradeDiscount.Checked = False
                End If
            End If
            Me.TextTradeDiscountPrintName.Text = Dt1.Rows(0)("TradeDiscountPrint").ToString
            Me.TextTradeDiscountPos.Text = Dt1.Rows(0)("TradeDiscountcol").ToString

            ' The rupee discount group reads print name, position and size, with no alignment.
            intField42 = CInt(Dt1.Rows(0)("DiscountRs"))
            If intField42 = -1 Then
                Me.ChkboxDiscountRS.Checked = True
            Else
                If intField42 = 0 Then
                    Me.ChkboxDiscountRS.Checked = False
                End If
            End If
            Me.TextDiscountRSPrintName.Text = Dt1.Rows(0)("DiscountRsPrint").ToString
            Me.TextDiscountRSPos.Text = Dt1.Rows(0)("DiscountRsCol").ToString
            Me.TextDiscountRSSize.Text = Dt1.Rows(0)("DiscountRsPrintSize").ToString


            ' These page-layout and spacing values are copied as text without checks. Whatever is
            ' stored, including an empty string for null, goes into the boxes unchanged.
            Me.TextPageWithoutHeader.Text = Dt1.Rows(0)("Pagewithoutheader").ToString
            Me.TextPageTotal.Text = Dt1.Rows(0)("pagetotal").ToString
            Me.TextPageEnd.Text = Dt1.Rows(0)("pageend").ToString
            Me.TextPageC_FText.Text = Dt1.Rows(0)("PageC_FText").ToString
            Me.TextPageB_FText.Text = Dt1.Rows(0)("PageB_FText").ToString
            Me.TextPageBreakStyle.Text = Dt1.Rows(0)("PageBreakStyle").ToString

            Me.TextPageBreakLine.Text = Dt1.Rows(0)("PageBreakLine").ToString

            Me.TextPageBreakLineChar.Text = Dt1.Rows(0)("PageBreakLineChar").ToString

            Me.TextPageHeaderSize.Text = Dt1.Rows(0)("PageHeaderSize").ToString

            Me.TextTotalMidLineSpace.Text = Dt1.Rows(0)("totalmidlinespace").ToString

            Me.TextProdLineSpace.Text = Dt1.Rows(0)("ProdLineSpace").ToString

            Me.TextProdLineSize.Text = Dt1.Rows(0)("ProdLineSize").ToString

            ' The batch print size is read here, away from the batch group. Its text box still
            ' belongs with the batch settings.
            Me.TextBatchNoSize.Text = Dt1.Rows(0)("batchprintsize").ToString

            ' This reuses the variable set from discountrate. The earlier value is overwritten,
            ' which is harmless because the discount rate checkbox was already set.
            intfield39 = CInt(Dt1.Rows(0)("Vline"))
            If intfield39 = -1 Then
                Me.ChkboxVerticleLine.Checked = True
            Else
                If intfield39 = 0 Then
                    Me.ChkboxVerticleLine.Checked = False
                End If
            End If
            Me.TextVerticleLineSize.Text = Dt1.Rows(0)("VlineSize").ToString
            Me.TextExtraLines.Text = Dt1.Rows(0)("ExtraLines").ToString

            ' Page2 likewise reuses the intField40 variable from discountamount. Its position and
            ' position-line settings follow as plain text.
            intfield40 = CInt(Dt1.Rows(0)("Page2"))
            If intfield40 = -1 Then
                Me.ChkboxPage2.Checked = True
            Else
                If intfield40 = 0 Then
                    Me.ChkboxPage2.Checked = False
                End If
            End If
            Me.TextPage2Position.Text = Dt1.Rows(0)("page2pos").ToString

            Me.TextPage2PosLine.Text = Dt1.Rows(0)("page2posline").ToString

            ' expdateformat is read again into the same box it filled near the top. The control
            ' ends up with the same value.
            TextExpDateFormat.Text = Dt1.Rows(0)("expdateformat").ToString

            ' The ampersand makes M the keyboard access key (Alt+M) in Windows Forms. The caption
            ' becomes Modify only when a matching row was loaded.
            Me.ButtonAccept.Text = "&Modify"
        End If

        ' Leaves the function without assigning a result, so the value handed back is Nothing.
        Exit Function
        Resume Next
    End Function

End Class
