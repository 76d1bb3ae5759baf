' Handles a product entry typed or scanned into TextPrd on the sale form and fills the batch,
' quantity, rate, MRP and tax-plan fields from it. An empty entry opens the interactive product
' browser. Otherwise the text is split at its last space into a product code and a batch number,
' the product is found in the cached Product table, and its stock rows are filtered and sorted by
' the diststock setting. The result then goes one of three ways: several batches open the batch
' browser, a single batch fills the fields directly, and no batch shows a warning. Group
' stop-billing and product-block checks can end the process early, and the function then returns
' False.
Imports ADODB
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports Microsoft.Office.Interop
Imports PmsEssReportNet4v2

Imports System.Configuration

Partial Class Form3
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Returns True only when execution reaches the final assignment. Every early Exit Function
    ''' leaves the default False, so callers can tell that the entry was rejected or abandoned.
    ''' IsShowNonNegativeStock is passed to the batch browser only on the interactive path.
    ''' </summary>
    Function asWorkForBarCode_BATCH_PRODUCT_AND_PRODUCT_BATCH(Optional ByVal IsShowNonNegativeStock As Integer = 0) As Boolean
        ' Any runtime error is skipped and execution goes on at the next statement. A failed
        ' lookup or conversion therefore leaves variables at their earlier values instead of
        ' stopping the entry.
        On Error Resume Next
        lval = 0
        Dim rrr As Microsoft.Office.Interop.Access.Dao.Recordset
        Dim p, l, result As Integer
        Dim intReply As MsgBoxResult
        Dim batchTaxPlan As String
        Dim savename As String
        Dim specRemarks As String
        Dim stopBill As Integer
        Dim tmppno As Integer
        Dim Str As String = TextPrd.Text
        Dim str1, str2 As String
        Dim qty As Double
        Dim r1bfrRet1 As Short
        Dim noOfBatchRows As Short
        Dim isShouldHideZeroStockBatchForSaleBarcode As Boolean
        Dim colname As String
        Dim pname1 As String
        Dim pno1 As Integer
        Dim pname2 As String
        Dim prdblockflag As Boolean
        Dim limitForRedirectToScreenMaster As Boolean
        Dim tmpPrdNameBeforSerach As String
        Dim fieldnameForRateCol As String
        Dim stringWhere, stringSortOrder, cmd As String
        Dim drStockBatch() As DataRow
        Dim drStockBatchForOrderBy() As DataRow
        Dim resultStopCategory As Integer
        Dim v As Integer


        ' Scans backward for the last space in the entry. For "P100 B7" (length 7) the loop stops
        ' with tmppno = 5. With no space the loop runs out and tmppno ends at 0.
        l = Len(Str)
        For tmppno = l To 1 Step -1
            If Mid(Str, tmppno, 1) = " " Then Exit For
        Next

        ' With barcodeactive 7 or -7 the text before the space is the product code and the text
        ' after it is the batch, so "P100 B7" gives str2 = "P100" and str1 = "B7". When only the
        ' trailing part has text, it is moved into str2 and the batch is left empty.
        If pms.Mytable328.Fields("barcodeactive").Value = 7 Or pms.Mytable328.Fields("barcodeactive").Value = -7 Then
            str1 = Mid(Str, tmppno + 1, Len(Str))
            str2 = Mid(Str, 1, tmppno - 1)
            If Trim(str1) <> "" And Trim(str2) = "" Then
                str2 = str1
                str1 = ""
            End If
        Else
            ' In the other barcode formats the order is reversed: "B7 P100" gives str2 = "P100" as
            ' the product code and str1 = "B7" as the batch.
            str2 = Mid(Str, tmppno + 1, Len(Str))
            str1 = Mid(Str, 1, tmppno - 1)
        End If
        ' Normalises a missing batch part to an empty string, so the later str1 = "" and Trim
        ' tests treat it as "no batch given".
        If str1 Is Nothing Then str1 = ""

        ' The zero-stock hiding setting is read once here. Both the filter building and the
        ' batch-browsing branches below use this value.
        isShouldHideZeroStockBatchForSaleBarcode = asShouldHideZeroStockBatchForSaleBarcode()

        ' An empty entry means nothing was scanned, so the user picks the product from the browser
        ' instead.
        If TextPrd.Text = "" Then
            v = 1
            v = pms.Mytable328.Fields("prodselection").Value
            prdLostFocus = False
            result = asBrowsProduct _
                    (
                    "SALE", P_ProdForm, _
                        TextPrd, _
                        Text70, _
                        Nothing, _
                        Text13, _
                        P_PrdCount, _
                        1, _
                        True, _
                        Trim(Combo17.Text), _
                        "SALE", _
                        "", _
                        asGetSalePartyCode(TextParty.Text),
                        JK_ProdForm,
                        productFilterCriteria _
                    )
            p = result
            prdLostFocus = True
            ' Browser results -1 and 20 end the entry without a product. Result 0 leads to manual
            ' batch selection and result 10 to automatic batch selection.
            If p = -1 Or p = 20 Then Exit Function
            If PrdBlockCheck(Val(TextPrd.AccessibleDescription)) = True Then
                Exit Function
            Else
                ' Looks up the product's group through the group-name join to read its special
                ' remarks and stop-billing flag before any batch is chosen.
                rrr = pms.Db.OpenRecordset("select SpecialRemarks,stopbilling from [group] inner join product on [group].groupname = product.groupname where product.pno1 = " & Val(TextPrd.AccessibleDescription), Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
                specRemarks = ""
                stopBill = 0
                resultStopCategory = 0
                resultStopCategory = rrr.RecordCount
                ' Remarks are only shown and stop billing only applied when the join found a row.
                ' Otherwise both stay at their blank and zero defaults.
                If resultStopCategory > 0 Then
                    If rrr.Fields("specialRemarks").Value <> "" Then
                        specRemarks = rrr.Fields("specialRemarks").Value.ToString.Trim
                    End If
                    stopBill = rrr.Fields("stopbilling").Value
                End If
                If specRemarks <> "" Then
                    MsgBox(specRemarks)
                End If
                If stopBill > 0 Then
                    MsgBox("Billing of This Product Group Has Been Stopped ")
                    Exit Function
                End If
                If p = 0 And Not p = 10 Then
' Jump target for re-opening the batch browser after the sold-before-purchase check below rejects
' the chosen batch.
alignBatch:
                    asBatchBrowsing_NET(Me, "SALE", Val(TextPrd.AccessibleDescription), TextPrd, Combo25.Text, _
                    Text13, Text23, Text43, Text8, Text42, Nothing, TextPrd, Combo10, Text7, TextParty.AccessibleDescription, Combo16, dtpara2, frmBatch, txtExpPrint, IsShowNonNegativeStock)
                    ' Copies the batch rate into txtCommon(2) and resets its Tag to 0 right after
                    ' a batch is chosen.
                    txtCommon(2).Text = Text8.Text
                    txtCommon(2).Tag = 0

                    r1bfrRet1 = 0
                    ' A result of 2 rejects the batch. The batch field is cleared and the browser
                    ' reopens, and this repeats until another answer comes back.
                    r1bfrRet1 = asCheckBatchIfSoldBeforePurchaseDate(TextPrd.Text, Text13.Text, Val(TextPrd.AccessibleDescription), Text6.Text)
                    If r1bfrRet1 = 2 Then
                        Text13.Text = ""
                        GoTo alignBatch
                    End If

                    PartyDetails_TextPrdLostFocus()

                    ' The sale plan is applied before the scheme and rate labels are copied, so
                    ' the labels show the values after the plan has run.
                    asSetSalePlan(Me)
                    lblScheme1.Text = Text42.Text
                    lblCurRate(19).Text = Text8.Text

                    ' Excise is looked up only when its field is visible. It uses the chosen
                    ' batch, tax plan and quantity.
                    If Text44.Visible = True Then
                        Dim exciseValue As Double = 0
                        exciseValue = asGetPurchaseExcise(Val(TextPrd.AccessibleDescription), Text13.Text, Combo10.Text, Val(Text23.Text))
                        Text44.Text = exciseValue
                    End If

                    If pms.Mytable328.Fields("hotinfo").Value = True Then
                        DistributionHotInformation(Me, False)
                    End If

                    ' Find rate with tax 
                    Label300.Text = Sk_RateWithTax(Val(Text8.Text), Combo10.Text, Text43.Text)
                ElseIf p = 10 Then
                    DistributionAutoBatchSelect(Me)
                End If
            End If
        Else
            ' A scanned entry: str2 is now the product identifier and str1 the optional batch.
            tmpPrdNameBeforSerach = str2
            pname2 = ""
            Dim dtProd As New DataTable
            ' Builds the Product table only when it does not exist yet or has no rows, so repeated
            ' scans reuse the same in-memory copy.
            If Product Is Nothing Then
                Call KbCreateDataTableForAllQueries(Nothing, "PRODUCT", "", 1, "", 0, Nothing, "")
            ElseIf Product.Rows.Count = 0 Then
                Call KbCreateDataTableForAllQueries(Nothing, "PRODUCT", "", 1, "", 0, Nothing, "")
            End If

            ' First matches str2 as the product code text, with quotes doubled for the filter. If
            ' that finds nothing, it tries str2 as the numeric pno1. Only the first matching row
            ' is kept in dtProd.
            drStockBatch = Product.Select("pno='" & str2.Trim.Replace("'", "''") & "'")
            dtProd = Product.Clone
            If drStockBatch.Length > 0 Then
                dtProd.ImportRow(drStockBatch(0))
            Else
                drStockBatch = Product.Select("pno1=" & str2.Trim)
                If drStockBatch.Length > 0 Then
                    dtProd.ImportRow(drStockBatch(0))
                End If
            End If

            ' With no match, tmppno falls back to the numeric value of str2. With a match, it
            ' takes the row's pno1, and the group name is kept for the stop-billing check.
            If dtProd.Rows.Count = 0 Then
                tmppno = Val(str2)
            Else
                tmppno = dtProd.Rows(0)("pno1")
                pname2 = dtProd.Rows(0)("groupname")
            End If
            pname1 = dtProd.Rows(0)("pname")
            pno1 = dtProd.Rows(0)("pno1")
            prdblockflag = dtProd.Rows(0)("prdblock")

            limitForRedirectToScreenMaster = True
            ' pno1 = 0 means no product was resolved. If the CREATEPRODIFNOTEXIST parameter is 1,
            ' the product is created from the typed text and the browser is opened. The entry is
            ' then cleared and the function returns False, so the item must be entered again.
            If pno1 = 0 Then
                drStockBatchForOrderBy = KbModCommonForAll.GetParameter2DataTable("fieldname1='CREATEPRODIFNOTEXIST'", False, 0, False)
                noOfBatchRows = drStockBatchForOrderBy.Length()
                If noOfBatchRows > 0 Then
                    If drStockBatchForOrderBy(0)("fieldvalue1") = 1 Then
                        asCreateProductFromALT_C(TextPrd.Text)
                        prdLostFocus = False
                        result = asBrowsProduct _
                                (
                                    "SALE", P_ProdForm, _
                                        TextPrd, _
                                        Text70, _
                                        Nothing, _
                                        Text13, _
                                        0, _
                                        1, _
                                        False, "", "SALE", "", 0,
                                    JK_ProdForm,
                                    productFilterCriteria _
                                )
                        p = result
                        prdLostFocus = True
                        TextPrd.Text = ""
                        TextPrd.Focus()
                        asWorkForBarCode_BATCH_PRODUCT_AND_PRODUCT_BATCH = False
                        Exit Function
                    End If
                End If
                limitForRedirectToScreenMaster = False
            End If

            ' Reached only when no product was found and auto-creation did not run. The message
            ' tells the user which split order the current barcodeactive value expects.
            If limitForRedirectToScreenMaster = False Then
                If pms.Mytable328.Fields("barcodeactive").Value = 7 Or pms.Mytable328.Fields("barcodeactive").Value = -7 Then
                    savename = "Current BarCode Format: PRODUCTCODE<>BATCHNO"
                Else
                    savename = "Current BarCode Format: BATCHNO<>PRODUCTCODE"
                End If
                MsgBox("Invalid Entry!" + Chr(13) + Chr(13) + _
                   "Possible Causes: " + Chr(13) + "1. Bar Code scanner is not scanning properly." + Chr(13) + "2. Barcode Format which you are scaned is invalid or not found in product list." + Chr(13) + Chr(13) + savename + Chr(13) + "" + Chr(13) + "Please try again!", MsgBoxStyle.Information, "Invalid Product")
                TextPrd.Focus()
                TextPrd.SelectAll()
                asWorkForBarCode_BATCH_PRODUCT_AND_PRODUCT_BATCH = False
                Exit Function
            End If
            Dim da2grp1 As New OleDb.OleDbDataAdapter
            ' The group table is filled from the database only while dtGroup is empty. After that,
            ' group lookups run against the cached rows.
            If dtGroup.Rows.Count = 0 Then
                cmd = "select  * from [group] "
                da2grp1 = New OleDb.OleDbDataAdapter(cmd, pms.ADOStrcnn)
                da2grp1.Fill(dtGroup)
                drStockBatchForOrderBy = dtGroup.Select("groupname='" + pname2.Replace("'", "''") + "'")
            Else
                drStockBatchForOrderBy = dtGroup.Select("groupname='" + pname2.Replace("'", "''") + "'")
            End If

            specRemarks = ""
            stopBill = 0
            If drStockBatchForOrderBy.Length() > 0 Then
                If drStockBatchForOrderBy(0)("specialRemarks").ToString.Trim <> "" Then
                    specRemarks = drStockBatchForOrderBy(0)("specialRemarks").ToString.Trim
                End If
                ' The group row supplies the special remarks and stop-billing flag. It plays the
                ' same role as the dynaset query on the browse path, but reads from the cached
                ' group table.
                stopBill = drStockBatchForOrderBy(0)("stopbilling")
                'Group Masters Fields 
            End If
            da2grp1.Dispose()

            If specRemarks <> "" Then
                MsgBox(specRemarks)
            End If
            If stopBill > 0 Then
                MsgBox("Billing of This Product Group Has Been Stopped.")
                asWorkForBarCode_BATCH_PRODUCT_AND_PRODUCT_BATCH = False
                Exit Function
            End If


            If str1 = "" Then
                stringWhere = " pno1 = " & tmppno.ToString.Trim
            Else
                stringWhere = " pno1 = " & tmppno.ToString.Trim & " and batchno='" & str1 & "' "
            End If
            Dim dtProductForBatch As New DataTable
            Dim da2 As OleDb.OleDbDataAdapter

            ' dtProdBatch is not declared here and is replaced on each scan with every stock row
            ' of the product. Filtering happens afterward in memory, so the database is read only
            ' once per scan.
            dtProdBatch = New DataTable
            dtProdBatch.TableName = "Batch"

            cmd = "select * from stock where (pno1=" + tmppno.ToString.Trim + ")"
            da2 = New OleDb.OleDbDataAdapter(cmd, pms.ADOStrcnn)
            da2.Fill(dtProdBatch)

            ' The batch clause ends in " and " so that a quantity condition can be appended
            ' directly. The odd diststock modes remove that " and " again.
            If str1.Trim <> "" Then
                fieldnameForRateCol = " batchno = '" & str1.Replace("'", "''") & "' and "
            End If

            ' The diststock modes work in pairs. Modes 1, 3, 5 and 7 keep batches of any quantity,
            ' while 2, 4, 6, 8, 12 and 14 add quantity>0. The sort is by end date, expiry date or
            ' batch number depending on the mode. For example, batch B7 in mode 4 filters on
            ' batchno = 'B7' and quantity>0, sorted by enddate ascending.
            If pms.Mytable328.Fields("diststock").Value = 1 Then
                fieldnameForRateCol = fieldnameForRateCol.Replace(" and ", " ")
            ElseIf pms.Mytable328.Fields("diststock").Value = 2 Then
                fieldnameForRateCol = fieldnameForRateCol + " quantity>0"
            ElseIf pms.Mytable328.Fields("diststock").Value = 3 Then
                fieldnameForRateCol = fieldnameForRateCol.Replace(" and ", " ")
                stringSortOrder = " enddate asc"
            ElseIf pms.Mytable328.Fields("diststock").Value = 4 Then
                fieldnameForRateCol = fieldnameForRateCol + " quantity>0"
                stringSortOrder = " enddate asc"
            ElseIf pms.Mytable328.Fields("diststock").Value = 5 Then
                fieldnameForRateCol = fieldnameForRateCol.Replace(" and ", " ")
                stringSortOrder = " enddate desc"
            ElseIf pms.Mytable328.Fields("diststock").Value = 6 Then
                fieldnameForRateCol = fieldnameForRateCol + " quantity>0"
                stringSortOrder = " enddate desc"
            ElseIf pms.Mytable328.Fields("diststock").Value = 7 Then
                fieldnameForRateCol = fieldnameForRateCol.Replace(" and ", " ")
                stringSortOrder = " expdate asc"
            ElseIf pms.Mytable328.Fields("diststock").Value = 8 Then
                fieldnameForRateCol = fieldnameForRateCol + " quantity>0"
                stringSortOrder = " expdate asc"
            ElseIf pms.Mytable328.Fields("diststock").Value = 12 Then
                fieldnameForRateCol = fieldnameForRateCol + " quantity>0"
                stringSortOrder = " batchno asc"
            ElseIf pms.Mytable328.Fields("diststock").Value = 14 Then
                fieldnameForRateCol = fieldnameForRateCol + " quantity>0"
            End If

            ' Issue Task id 8672 Barcode Setting inclusive Sales 
            ' Zero Qty batch shoud be ignored if barcode stting is on.
            If isShouldHideZeroStockBatchForSaleBarcode Then
                If Trim(fieldnameForRateCol) = "" Then
                    fieldnameForRateCol = "quantity>0"
                ElseIf InStr(1, fieldnameForRateCol, "quantity>0", CompareMethod.Text) = 0 Then
                    If LCase(Trim(fieldnameForRateCol)).EndsWith("and") Then
                        fieldnameForRateCol = fieldnameForRateCol + " quantity>0"
                    Else
                        fieldnameForRateCol = fieldnameForRateCol + " and quantity>0"
                    End If
                End If
            End If

            ' Copies the matching stock rows, in sort order, into a table with the same columns.
            ' Its row count decides which of the three branches below runs.
            dtProductForBatch = dtProdBatch.Clone()
            drStockBatch = dtProdBatch.Select(fieldnameForRateCol, stringSortOrder)
            For Each dr As DataRow In drStockBatch
                dtProductForBatch.ImportRow(dr)
            Next

            noOfBatchRows = 0
            noOfBatchRows = dtProductForBatch.Rows.Count()

            ' Several batches match, so the user must choose one. The product's number and name
            ' are written back into TextPrd first, because the browser reads the product from
            ' there.
            If noOfBatchRows > 1 Then
                TextPrd.Tag = pno1
                TextPrd.AccessibleDescription = pno1
                TextPrd.Text = pname1
                ' For a blocked product, the user is asked whether to unblock it in the database.
                ' The entry ends either way, so the product has to be scanned again.
                If prdblockflag = True Then
                    intReply = MsgBox("Billing of This Product is Blocked" + Chr(13) + "Un Block it ?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2)
                    If intReply = MsgBoxResult.Yes Then
                        pms.Db.Execute("update product set prdblock = false where pno1 =" & pno1)
                    End If
                    Exit Function
                End If
aSelectBatch:
                txtFakeFocus.Focus()
                ' When zero-stock batches are hidden, the browser's batch table is replaced with
                ' the filtered rows and the previous batch fields are cleared. Stale values then
                ' cannot survive if no batch is picked.
                If isShouldHideZeroStockBatchForSaleBarcode = True Then
                    dtProdBatch = dtProductForBatch.Copy()
                    Text13.Text = ""
                    Text23.Text = ""
                    Text43.Text = ""
                    Text8.Text = ""
                    Text42.Text = ""
                    Text7.Text = ""
                End If
                asBatchBrowsing_NET(Me, "SALE", Val(TextPrd.AccessibleDescription), TextPrd, Combo25.Text, _
                    Text13, Text23, Text43, Text8, Text42, Nothing, TextPrd, Combo10, Text7, TextParty.AccessibleDescription, Combo16, dtpara2, frmBatch, txtExpPrint, 0)

                ' If no batch was chosen while hiding is on, the product entry is cleared and the
                ' function returns False.
                If isShouldHideZeroStockBatchForSaleBarcode = True And Trim(Text13.Text) = "" Then
                    Call asClearSaleBarcodeProductWhenBatchNotFound()
                    asWorkForBarCode_BATCH_PRODUCT_AND_PRODUCT_BATCH = False
                    Exit Function
                End If

                txtCommon(2).Text = Text8.Text
                txtCommon(2).Tag = 0

                r1bfrRet1 = 0
                r1bfrRet1 = asCheckBatchIfSoldBeforePurchaseDate(TextPrd.Text, Text13.Text, Val(TextPrd.AccessibleDescription), Text6.Text)
                ' As on the browse path, a result of 2 clears the batch and reopens the browser
                ' until a different answer is returned.
                If r1bfrRet1 = 2 Then
                    Text13.Text = ""
                    GoTo aSelectBatch
                End If

                PartyDetails_TextPrdLostFocus()

                asSetSalePlan(Me)
                lblScheme1.Text = Text42.Text
                lblCurRate(19).Text = Text8.Text

                If Text44.Visible = True Then
                    Dim exciseValue As Double = 0
                    exciseValue = asGetPurchaseExcise(Val(TextPrd.AccessibleDescription), Text13.Text, Combo10.Text, Val(Text23.Text))
                    Text44.Text = exciseValue.ToString()
                End If

                If pms.Mytable328.Fields("hotinfo").Value = True Then
                    DistributionHotInformation(Me, False)
                End If

                ' Find rate with tax 
                Label300.Text = Sk_RateWithTax(Val(Text8.Text), Combo10.Text, Text43.Text)

            ElseIf noOfBatchRows = 1 Then
                TextPrd.Tag = pno1
                TextPrd.AccessibleDescription = pno1
                TextPrd.Text = pname1

                qty = 0
                ' The sum over a single row is that batch's quantity. The text result is converted
                ' back to Double.
                qty = dtProductForBatch.Compute("sum(quantity)", "").ToString

                ' A fractional stock is shown with one decimal place, so 2.5 gives "2.5", while a
                ' whole stock such as 3 gives "3".
                If Not Int(qty) = qty Then
                    Text7.Text = Format(qty, "########0.0")
                Else
                    Text7.Text = qty.ToString
                End If
                Text13.Text = dtProductForBatch.Rows(0)("batchno")
                Text43.Text = Format(dtProductForBatch.Rows(0)("mrp"), "########0.00")

                colname = ""
                ' The rate column is named by Combo25, or by the party's billing column when
                ' Combo25 is blank. The batch row's value in that column becomes the sale rate.
                If Trim(Combo25.Text) = "" Then
                    colname = PartyBillingOn(TextParty)
                Else
                    colname = Combo25.Text
                End If

                Text8.Text = DecimalUpto24Num(Val(dtProductForBatch.Rows(0)(colname).ToString))

                ' A scanned single batch always starts with a quantity of 1.
                Text23.Text = "1"

                TextPrd.Tag = pno1
                TextPrd.AccessibleDescription = pno1
                TextPrd.Text = pname1

                ' added for blocked products
                If prdblockflag = True Then
                    intReply = MsgBox("Billing of This Product is Blocked" + Chr(13) + "Un Block it ?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2)
                    If intReply = MsgBoxResult.Yes Then
                        pms.Db.Execute("update product set prdblock = false where pno1 =" & pno1)
                    End If
                    Exit Function
                End If 'blk check
                ' Unlike the multi-batch path, a rejected batch here is only cleared and the entry
                ' ends, because there is no other batch to offer.
                Dim r1bfrRet As Short = 0
                r1bfrRet = asCheckBatchIfSoldBeforePurchaseDate(TextPrd.Text, Text13.Text, Val(TextPrd.AccessibleDescription), Text6.Text)
                If r1bfrRet = 2 Then
                    Text13.Text = ""
                    Exit Function
                End If
                PartyDetails_TextPrdLostFocus()
                ' Without batch-wise tax, the retail tax plan is looked up for the product. With
                ' it, the batch's saletax value is used, and the lookup is a fallback when that
                ' value is null or empty.
                If BatchWiseTaxPlan = False Then
                    batchTaxPlan = FindRetailTaxTax(Me, Text5, Text5, Val(TextPrd.AccessibleDescription), txtCommon(5).Text, 0)
                Else
                    If IsDBNull(dtProductForBatch.Rows(0)("saletax")) = False Then
                        If dtProductForBatch.Rows(0)("saletax").ToString <> "" Then
                            batchTaxPlan = dtProductForBatch.Rows(0)("saletax").ToString
                        Else
                            batchTaxPlan = ""
                        End If
                    Else
                        batchTaxPlan = ""
                    End If
                    If batchTaxPlan = "" Then
                        batchTaxPlan = FindRetailTaxTax(Me, Text5, Text5, Val(TextPrd.AccessibleDescription), txtCommon(5).Text, 0)
                    End If
                End If

                Combo10.Text = batchTaxPlan

                ' When party details are in use, a non-empty party-specific tax plan overrides the
                ' one chosen above.
                If pms.Mytable328.Fields("usepartydetail").Value > 0 Then
                    'SECOND COMBO AUTOFILL
                    savename = K_Return_TaxPlan(txtPcode.Text, TextPrd.AccessibleDescription)
                    If Len(savename) > 0 Then
                        Combo10.Text = savename
                    End If
                End If
                ' The inclusive rate is recalculated only when there is no visible, filled-in sale
                ' plan, so an active sale plan keeps its own rate.
                If txtSalePlan.Visible = False Or txtSalePlan.Text = "" Then
                    SaleRateInclusiveRateSale(Combo10.Text, Text8, Val(TextPrd.AccessibleDescription), Text13, Me.TextParty, Val(Text43.Text), Val(txtDoInclusiveDiscount.Text),
                                               Me.Combo25.Text, 0)
                End If

                ' BarCodeActive values -5, 6 and -7 show the rate with tax and move focus to the
                ' quantity field. Every other value passes "%+O" to KeyCommon instead.
                If pms.Mytable328.Fields("BarCodeActive").Value = -5 _
                Or pms.Mytable328.Fields("BarCodeActive").Value = 6 Or pms.Mytable328.Fields("BarCodeActive").Value = -7 Then
                    ' Find rate with tax 
                    Label300.Text = Sk_RateWithTax(Val(Text8.Text), Combo10.Text, Text43.Text)
                    Text23.Focus()
                Else
                    Call KeyCommon("%+O")
                End If

            Else
                ' No batch matched the filter. The product name stays selected, and a four-second
                ' balloon warns about the missing or zero-stock batches.
                TextPrd.Tag = pno1
                TextPrd.AccessibleDescription = pno1
                TextPrd.Text = pname1
                TextPrd.SelectAll()
                ' Hiding the notify icon before showing it again lets the balloon appear even if
                ' the icon was already visible.
                If NotifyIconCommon.Visible = True Then
                    NotifyIconCommon.Visible = False
                End If
                NotifyIconCommon.Visible = True
                NotifyIconCommon.ShowBalloonTip(4000, "SALE", "Product Name: " & dtProd.Rows(0)("pname") & " has no Batche(s) OR has Zero Quantity.", _
                ToolTipIcon.Warning)

                ' With hiding on, the product entry is also cleared and False is returned.
                ' Otherwise the function ends with True and the product stays in place with no
                ' batch.
                If isShouldHideZeroStockBatchForSaleBarcode = True Then
                    Call asClearSaleBarcodeProductWhenBatchNotFound()
                    asWorkForBarCode_BATCH_PRODUCT_AND_PRODUCT_BATCH = False
                    Exit Function
                End If

            End If
        End If
        ' Reached on each path that did not exit early, including the interactive browse path and
        ' the no-batch warning when hiding is off.
        asWorkForBarCode_BATCH_PRODUCT_AND_PRODUCT_BATCH = True
    End Function

End Class
