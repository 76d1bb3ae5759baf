' Turns the text typed or scanned into the transfer-out product box into a product, batch, rate
' and tax on the form. The text is split at its last space into a product code and an optional
' batch number, and a parameter decides which side is which. Empty text opens the product and
' batch browsers instead. A scanned code is resolved to a product id, checked against its group's
' remarks and stop-billing flag, and matched against stock rows. When exactly one stock row
' matches, the form is filled from it; when several match, the batch browser opens.
#Region "Imports Directives"
Imports System.Data.OleDb
Imports System.Runtime.InteropServices
Imports Microsoft.VisualBasic.Compatibility.VB6
Imports DateFormatDll.Module1
Imports DateFormatDll.DateConversion
Imports kControlsValidation.Validations

Imports Microsoft.Office.Interop.Word
Imports Microsoft.Office.Interop.Access.Dao
#End Region
Partial Friend Class Form1101
    Inherits System.Windows.Forms.Form

#Region "ScanAndAddItem"

    Public Function asWorkForBarCodeTOUT_BATCH_PRODUCT_AND_PRODUCT_BATCH() As Boolean
        ' Any runtime error skips its statement and execution carries on, so a failed lookup
        ' leaves the target variable with whatever it held before.
        On Error Resume Next
        Dim avgrate As Double
        Dim tmpCalcMethod As Object
        Dim strTxt, strSvesSql, strBarSql, strFindBarSql As String
        Dim rateDiscAmount As Double
        Dim str3 As String
        Dim strBarcode As String
        Dim rs1, rs2 As Recordset
        Dim strSecondSearchCommon As String
        Dim rs3 As Recordset
        Dim tmpVar As Object
        Dim lentxtTemp As Integer
        Dim startCounter As Integer
        Dim startBarNoFind As Integer
        Dim strFindCommonBarFirst As String
        Dim rslt As Integer
        Dim selMode As Integer
        Dim barcodetext As String
        Dim FindRetTax As String
        Dim Result As Integer
        lval = 0

        strTxt = TextPrd.Text
        lentxtTemp = Len(strTxt)
        ' Scans backwards for the last space; with no space startBarNoFind stays 0.
        For startCounter = lentxtTemp To 1 Step -1
            If Mid(strTxt, startCounter, 1) = " " Then
                startBarNoFind = startCounter
                Exit For
            End If
        Next
        ' Mode 7 or -7 reads the text as PRODUCTCODE then BATCHNO. Other modes read it as BATCHNO
        ' then PRODUCTCODE. For "B12 4567" the default mode gives product "4567" and batch "B12",
        ' while mode 7 gives product "B12" and batch "4567".
        If GetParameterDataTable("barcodeactive", False, 0) = 7 Or GetParameterDataTable("barcodeactive", False, 0) = -7 Then
            strFindCommonBarFirst = Mid(strTxt, startBarNoFind + 1, Len(strTxt))
            strFindBarSql = Mid(strTxt, 1, startBarNoFind - 1)
            ' With no space, Mid with length -1 raises an error, so strFindBarSql stays Nothing
            ' and trims to "". The whole text then becomes the product code and the batch part is
            ' emptied.
            If Trim(strFindCommonBarFirst) <> "" And Trim(strFindBarSql) = "" Then
                strFindBarSql = strFindCommonBarFirst
                strFindCommonBarFirst = ""
            End If
        Else
            strFindBarSql = Mid(strTxt, startBarNoFind + 1, Len(strTxt))
            strFindCommonBarFirst = Mid(strTxt, 1, startBarNoFind - 1)
        End If
        ' In the default mode with no space, the batch Mid call fails the same way and leaves
        ' Nothing, which is normalised here so later comparisons with "" hold.
        If strFindCommonBarFirst Is Nothing Then
            strFindCommonBarFirst = ""
        End If
        barcodetext = ""
        strBarSql = ""
        strSecondSearchCommon = ""
        strSvesSql = ""
        Dim prodIndex As Integer
        Dim PartyCheck As Boolean
        Dim tmpSpecialRemarks As String
        Dim tmpStopBilling As Integer
        Dim billByPara As String

        ' Empty input means browse mode. The user picks the product and then the batch from lists
        ' instead of scanning.
        If TextPrd.Text.Trim = "" Then
            selMode = 1
            selMode = GetParameterDataTable("prodselection", False, 0)
            rslt = asBrowsProduct("TRANSFEROUT", P_ProdForm, TextPrd, Text70, Nothing, Text13, P_PrdCount, 1, True, "", "TOUT", "", asToutPartyCode((TextParty.Text)), JK_ProdForm, "")

            tmpVar = ProductShowPno1PNameFindTxt(TextPrd, False)
            ' A blocked product ends the routine through Exit Function, which leaves the return
            ' value False.
            If PrdBlockCheck(Val(ActiveControl.AccessibleDescription)) Then
                Exit Function
            End If
            ' The group lookup uses the product id held in TextPrd.AccessibleDescription after the
            ' product was shown.
            strSvesSql = "select SpecialRemarks,stopbilling from [group] inner join product on [group].groupname = product.groupname where product.pno1 = " & TextPrd.AccessibleDescription
            rs1 = Db.OpenRecordset(strSvesSql, RecordsetTypeEnum.dbOpenDynaset)
            tmpSpecialRemarks = ""
            tmpStopBilling = 0
            If rs1.RecordCount > 0 Then
                If Not IsDBNull(rs1.Fields("specialRemarks").Value) Then
                    If rs1.Fields("specialRemarks").Value.ToString <> "" Then
                        tmpSpecialRemarks = rs1.Fields("specialRemarks").Value.ToString.Trim
                    Else
                        tmpSpecialRemarks = ""
                    End If
                Else
                    tmpSpecialRemarks = ""
                End If
                If Not IsDBNull(rs1.Fields("stopbilling").Value) Then
                    tmpStopBilling = rs1.Fields("stopbilling").Value
                Else
                    tmpStopBilling = 0
                End If
            End If

            ' Remarks are only shown and do not block. A positive stopbilling value refuses the
            ' product and returns False.
            If tmpSpecialRemarks <> "" Then
                MsgBox(tmpSpecialRemarks)
            End If
            If tmpStopBilling > 0 Then
                MsgBox("Billing of This Product Group Has Been Stopped ")
                Return False
            End If

            If rslt = 0 Then
' Batch selection repeats from this label until the batch check returns something other than 2.
NextBrowse:
                Call txtFalseFocus.Focus()
                Call asBatchBrowsing_NET(Me, "TRANSFEROUT", Val(TextPrd.AccessibleDescription), TextPrd, Combo25.Text, Text13, Text23, Text43, Text8, Text42, Nothing, TextPrd, Combo10, Nothing, asToutPartyCode(TextParty.Text), Combo15, rfDtParam2, Nothing, Nothing, 0)

                ' The rate chosen in the batch browser is copied into txtCommon(2), and its Tag is
                ' reset to 0.
                txtCommon(2).Text = Text8.Text
                txtCommon(2).Tag = 0

                Dim strBatchNonExist As Integer
                strBatchNonExist = 0

                strBatchNonExist = asCheckBatchIfSoldBeforePurchaseDate(TextPrd.Text, Text13.Text, Val(TextPrd.AccessibleDescription), Text6.Text)

                ' A result of 2 from the purchase-date check rejects the batch: the batch box is
                ' cleared and the browser reopens.
                If strBatchNonExist = 2 Then
                    Text13.Text = ""
                    GoTo NextBrowse
                End If
                asSetSalePlan(Me)
                If GetParameterDataTable("touthotinfo", False, 0) = True Then
                    TransferOutHotInformation(Me)
                End If

                ' Excise is computed only while its box is shown on the form.
                If txtExcise.Visible = True Then
                    avgrate = asGetPurchaseExcise(Val(TextPrd.AccessibleDescription), Text13.Text, Combo10.Text, (Val(Text23.Text)))
                    txtExcise.Text = avgrate
                End If

                ' Label300 is refreshed from the rate, tax plan and MRP now on the form.
                Label300.Text = Sk_RateWithTax((Val(Text8.Text)), Combo10.Text, Text43.Text)

            End If
        Else
            strBarcode = strFindBarSql

            ' Fills the shared product table once if it has not been loaded yet.
            If KbModCommonForAll.Product Is Nothing OrElse KbModCommonForAll.Product.Rows.Count = 0 Then KbCreateDataTableForAllQueries(Nothing, "PRODUCT", "", 1, "", 0, Nothing, "")

            ' The code is matched on pno after trimming, upper-casing and doubling quotes, so
            ' "ab'1" is searched as 'AB''1'.
            str3 = "select pno1, pname from product where pno ='" & Replace(strBarcode.Trim.ToUpper, "'", "''") & "'"
            rs2 = Db.OpenRecordset(str3, RecordsetTypeEnum.dbOpenDynaset)
            If rs2.RecordCount = 0 Then
                ' With no match on pno, the code is read as a numeric product id. Val("0012x")
                ' gives 12, while Val("XYZ") gives 0, and product 0 then fails the existence check
                ' below.
                prodIndex = Val(strBarcode)
            Else
                prodIndex = rs2.Fields("pno1").Value
            End If

            PartyCheck = True
            Dim prodBrand As String = "select pno1, pname from product where pno1=" & prodIndex
            Dim chbrand As Recordset = Db.OpenRecordset(prodBrand, RecordsetTypeEnum.dbOpenDynaset)

            ' A product id with no product row is either created on the spot, when
            ' CREATEPRODIFNOTEXIST is 1, or rejected as invalid.
            If chbrand.RecordCount = 0 Then
                Dim dt As DataRow() = GetParameter2DataTable("fieldname1='CREATEPRODIFNOTEXIST'", False, 0, False)
                If dt.Length > 0 Then
                    If dt(0)("fieldvalue1") = 1 Then
                        ' After creating the product, the browser opens and the box is cleared.
                        ' The routine returns False, so the scan must be repeated.
                        Call Sk_Mod_Req_Globalfunction.asCreateProductFromALT_C(TextPrd.Text)
                        rslt = asBrowsProduct("TRANSFEROUT", P_ProdForm, TextPrd, Text70, Text13, Text13, P_PrdCount, 1, True, "", "TOUT", "", asToutPartyCode((TextParty.Text)), JK_ProdForm, "")
                        TextPrd.Text = ""
                        TextPrd.Focus()
                        Return False
                    End If
                End If
                ' PartyCheck here only records whether the product row was found.
                PartyCheck = False
            End If

            If Not PartyCheck Then
                ' The error message names the format the current barcodeactive mode expects, so
                ' the user can see which side of the space is read as the batch.
                If GetParameterDataTable("barcodeactive", False, 0) = 7 Or GetParameterDataTable("barcodeactive", False, 0) = -7 Then
                    barcodetext = "Current BarCode Format: PRODUCTCODE<>BATCHNO"
                    MsgBox("Invalid Entry!" & vbCr & vbCr & "Possible Causes: " & vbCr & "1. Bar Code scanner is not scanning properly." & vbCr & "2. Barcode Format which you are scaned is invalid or not found in product list." & vbCr & vbCr & barcodetext & vbCr & vbCr & "Please try again!", MsgBoxStyle.Information, "Invalid Product")
                    TextPrd.Focus()
                    TextSelect(TextPrd)
                    Return False
                Else
                    barcodetext = "Current BarCode Format: BATCHNO<>PRODUCTCODE"
                    MsgBox("Invalid Entry!" & vbCr & vbCr & "Possible Causes: " & vbCr & "1. Bar Code scanner is not scanning properly." & vbCr & "2. Barcode Format which you are scaned is invalid or not found in product list." & vbCr & vbCr & barcodetext & vbCr & vbCr & "Please try again!", MsgBoxStyle.Information, "Invalid Product")
                    TextPrd.Focus()
                    TextSelect(TextPrd)
                    Return False
                End If
            End If
            ' Str puts a leading space before positive numbers, for example Str(12) is " 12", so
            ' it is trimmed before it goes into the query.
            strSvesSql = "select SpecialRemarks,stopbilling from [group] inner join product on [group].groupname = product.groupname where product.pno1 = " & LTrim(RTrim(Str(Val(prodIndex))))
            rs1 = Db.OpenRecordset(strSvesSql, RecordsetTypeEnum.dbOpenDynaset)
            tmpSpecialRemarks = ""
            tmpStopBilling = 0
            If rs1.RecordCount > 0 Then
                If Not IsDBNull(rs1.Fields("specialRemarks").Value) Then
                    If rs1.Fields("specialRemarks").Value <> "" Then
                        tmpSpecialRemarks = rs1.Fields("specialRemarks").Value.ToString.Trim
                    Else
                        tmpSpecialRemarks = ""
                    End If
                Else
                    tmpSpecialRemarks = ""
                End If
                If Not IsDBNull(rs1.Fields("stopbilling").Value) Then
                    tmpStopBilling = rs1.Fields("stopbilling").Value
                Else
                    tmpStopBilling = 0
                End If
            End If

            If tmpSpecialRemarks <> "" Then
                MsgBox(tmpSpecialRemarks)
            End If
            If tmpStopBilling > 0 Then
                MsgBox("Billing of This Product Group Has Been Stopped.")
                Return False
            End If
            ' The stock filter always uses the product id and adds the batch only when one was
            ' scanned. For example, id 12 and batch "B1" give " pno1 = 12 and batchno='B1' ".
            If strFindCommonBarFirst = "" Then
                strSecondSearchCommon = " pno1 = " & prodIndex.ToString.Trim
            Else
                strSecondSearchCommon = " pno1 = " & prodIndex.ToString.Trim & " and batchno='" & Replace(strFindCommonBarFirst, "'", "''") & "' "
            End If
            ' diststock picks which stock rows qualify and their order. Even values 2 to 8 keep
            ' only rows with positive quantity. Values 3 and 4 sort by entry date oldest first, 5
            ' and 6 newest first, and 7 and 8 by earliest expiry.
            If GetParameterDataTable("diststock", False, 0) = 1 Then
                strBarSql = "select stock.* from stock where " & strSecondSearchCommon
            ElseIf GetParameterDataTable("diststock", False, 0) = 2 Then
                strBarSql = "select stock.* from stock where " & strSecondSearchCommon & " and quantity > 0"
            ElseIf GetParameterDataTable("diststock", False, 0) = 3 Then
                strBarSql = "select stock.* from stock where " & strSecondSearchCommon & " order by entdate asc"
            ElseIf GetParameterDataTable("diststock", False, 0) = 4 Then
                strBarSql = "select stock.* from stock where " & strSecondSearchCommon & " and quantity > 0 order by entdate asc"
            ElseIf GetParameterDataTable("diststock", False, 0) = 5 Then
                strBarSql = "select stock.* from stock where " & strSecondSearchCommon & " order by entdate desc"
            ElseIf GetParameterDataTable("diststock", False, 0) = 6 Then
                strBarSql = "select stock.* from stock where " & strSecondSearchCommon & " and quantity > 0 order by entdate desc"
            ElseIf GetParameterDataTable("diststock", False, 0) = 7 Then
                strBarSql = "select stock.* from stock where " & strSecondSearchCommon & " order by expdate asc"
            ElseIf GetParameterDataTable("diststock", False, 0) = 8 Then
                strBarSql = "select stock.* from stock where " & strSecondSearchCommon & " and quantity > 0 order by expdate asc"
            End If
            rs3 = Db.OpenRecordset(strBarSql, RecordsetTypeEnum.dbOpenDynaset)

            Dim i As Integer = 0

            ' Rows are counted by walking the whole recordset, because a DAO dynaset's RecordCount
            ' covers only the rows visited so far. If nothing matches, i stays 0 and MoveFirst
            ' fails harmlessly under Resume Next.
            While rs3.EOF = False
                i += 1
                rs3.MoveNext()
            End While
            rs3.MoveFirst()

            ' Several matching batches go to the same browse-and-check loop as browse mode, so the
            ' user picks one.
            If i > 1 Then
                If Not rs3 Is Nothing Then rs3.Close()

                tmpVar = ProductShowPno1PNameFindTxt(TextPrd, False)
                If PrdBlockCheck(Val(ActiveControl.AccessibleDescription)) Then
                    Exit Function
                End If

NextBrowseBatch:
                Call txtFalseFocus.Focus()
                Call asBatchBrowsing_NET(Me, "TRANSFEROUT", Val(TextPrd.AccessibleDescription), TextPrd, Combo25.Text, Text13, Text23, Text43, Text8, Text42, Nothing, TextPrd, Combo10, Nothing, asToutPartyCode(TextParty.Text), Combo15, rfDtParam2, Nothing, Nothing, 0)

                txtCommon(2).Text = Text8.Text
                txtCommon(2).Tag = 0

                Dim strBatchNonExist As Integer
                strBatchNonExist = 0

                strBatchNonExist = asCheckBatchIfSoldBeforePurchaseDate(TextPrd.Text, Text13.Text, Val(TextPrd.AccessibleDescription), Text6.Text)

                If strBatchNonExist = 2 Then
                    Text13.Text = ""
                    GoTo NextBrowseBatch
                End If
                asSetSalePlan(Me)
                If GetParameterDataTable("touthotinfo", False, 0) = True Then
                    TransferOutHotInformation(Me)
                End If

                If txtExcise.Visible = True Then
                    avgrate = asGetPurchaseExcise(Val(TextPrd.AccessibleDescription), Text13.Text, Combo10.Text, (Val(Text23.Text)))
                    txtExcise.Text = avgrate
                End If

                Label300.Text = Sk_RateWithTax((Val(Text8.Text)), Combo10.Text, Text43.Text)

            ElseIf i = 1 Then
                rs3.MoveFirst()
                If Not IsDBNull(rs3.Fields("batchno").Value) Then
                    Text13.Text = rs3.Fields("batchno").Value
                Else
                    Text13.Text = ""
                End If
                If Not IsDBNull(rs3.Fields("mrp").Value) Then
                    ' The MRP is shown with two decimals, so 12.5 becomes "12.50". A null MRP
                    ' shows 0.
                    Text43.Text = Format(Val(rs3.Fields("mrp").Value.ToString), "########0.00")
                Else
                    Text43.Text = 0
                End If

                billByPara = ""

                ' The billing basis comes from Combo25 or, if that is blank, from the party. It
                ' must name a column of the stock row, because the rate is read from the column
                ' with that name.
                If Trim(Combo25.Text) = "" Then
                    tmpVar = PartyBillingOn(TextParty)
                    billByPara = tmpVar
                Else
                    billByPara = Combo25.Text
                End If

                Text8.Text = DecimalUpto24Num(rs3.Fields(billByPara).Value)

                ' Quantity defaults to 1. The product box is reset to the product code alone,
                ' dropping the batch part, before the product is shown.
                Text23.Text = 1
                TextPrd.Text = strFindBarSql
                tmpVar = ProductShowPno1PNameFindTxt(TextPrd, False)
                Result = 0

                Result = asCheckBatchIfSoldBeforePurchaseDate(TextPrd.Text, Text13.Text, Val(TextPrd.AccessibleDescription), Text6.Text)

                ' Unlike the multi-batch path, a rejected single batch does not reopen the
                ' browser. The batch is cleared and the routine returns False.
                If Result = 2 Then
                    Text13.Text = ""
                    Exit Function
                End If
                ' With tstoponmaster on and a value in Text21, that value replaces the master
                ' discount. Boxes 4 to 7 are cleared, and box 4 gets the value only when
                ' multidiscount is on.
                If GetParameterDataTable("tstoponmaster", False, 0) = True And Text21.Text.Trim.Length > 0 Then
                    txtDiscCommon(4).Text = ""
                    txtDiscCommon(5).Text = ""
                    txtDiscCommon(6).Text = ""
                    txtDiscCommon(7).Text = ""
                    Text32.Text = Format(Val(Text21.Text), "#####0.00##")
                    If GetParameterDataTable("multidiscount", False, 0) <> 0 Then
                        txtDiscCommon(4).Text = Format(Val(Text21.Text), "#####0.00##")
                    End If
                Else
                    rateDiscAmount = DiscountMasterDistribution(Me, "")
                End If

                ' Without batch-wise tax, the tax comes from the product's transfer-out lookup.
                ' With it, the batch's touttax is tried first, then its saletax, then the general
                ' lookup.
                If BatchWiseTaxPlan = False Then
                    FindRetTax = FindRetailTaxTout(Me, Text5, Text5, Val(TextPrd.AccessibleDescription))

                Else
                    If Not IsDBNull(rs3.Fields("touttax").Value) Then
                        If rs3.Fields("touttax").Value.ToString <> "" Then
                            FindRetTax = rs3.Fields("touttax").Value
                        Else
                            FindRetTax = ""
                        End If
                    End If
                    If FindRetTax = "" Then
                        If Not IsDBNull(rs3.Fields("saletax").Value) Then
                            If rs3.Fields("saletax").Value.ToString <> "" Then
                                FindRetTax = rs3.Fields("saletax").Value
                            Else
                                FindRetTax = ""
                            End If
                        Else
                            FindRetTax = ""
                        End If
                    End If
                    If FindRetTax = "" Then
                        FindRetTax = FindRetailTaxTax(Me, Text5, Text5, Val(TextPrd.AccessibleDescription), "", 0)
                    End If
                End If
                Combo10.Text = FindRetTax
                ' The rate is recalculated as tax-inclusive only when no sale plan is in force,
                ' meaning the box is hidden or empty.
                If (txtSalePlan.Visible = False Or txtSalePlan.Text = "") Then
                    SaleRateInclusiveRateSale(Combo10.Text, Text8, Val(TextPrd.AccessibleDescription), Text13, TextParty, Val(Text43.Text), Nothing, "", 0)
                End If
                ' A party-specific tax plan, when one comes back non-empty, overrides the tax
                ' chosen above.
                If GetParameterDataTable("usepartydetail", False, 0) > 0 Then
                    tmpCalcMethod = K_Return_TaxPlan(Cutting(TextParty), TextPrd.AccessibleDescription)
                    If tmpCalcMethod.ToString.Length > 0 Then
                        Combo10.Text = tmpCalcMethod
                    End If

                End If
                If Not rs3 Is Nothing Then rs3.Close()
                ' In modes -5, 6 and -7, focus goes to the quantity box for manual entry. Other
                ' modes pass the key sequence "%+O" to KeyCommon and do not stop at quantity.
                If GetParameterDataTable("BarCodeActive", False, 0) = -5 Or GetParameterDataTable("BarCodeActive", False, 0) = 6 Or GetParameterDataTable("BarCodeActive", False, 0) = (-7) Then
                    Text23.Focus()
                Else
                    KeyCommon("%+O")
                End If
            End If
        End If

        ' Reached by every path that does not return early, including the browse paths and the
        ' case where no stock row matches.
        asWorkForBarCodeTOUT_BATCH_PRODUCT_AND_PRODUCT_BATCH = True
        ' These assignments only release the locals and have no effect on the result.
        rateDiscAmount = Nothing
        billByPara = Nothing
        str3 = Nothing
        strSvesSql = Nothing
        rs2 = Nothing
        tmpCalcMethod = Nothing
        FindRetTax = Nothing
        tmpStopBilling = Nothing
        tmpSpecialRemarks = Nothing
        rs1 = Nothing
        tmpVar = Nothing
        rslt = Nothing
        lentxtTemp = Nothing
        startCounter = Nothing
        startBarNoFind = Nothing
        strTxt = Nothing
        prodIndex = Nothing
        strBarcode = Nothing
        selMode = Nothing
        rs3 = Nothing
        strFindCommonBarFirst = Nothing
        strFindBarSql = Nothing
        avgrate = Nothing
        PartyCheck = Nothing
        barcodetext = Nothing
        strBarSql = Nothing
        strSecondSearchCommon = Nothing
        Result = Nothing

    End Function
#End Region
End Class
