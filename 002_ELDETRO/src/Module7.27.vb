' Fills a sale-entry form's batch, rate, MRP, scheme and excise fields automatically, but only
' when the chosen product has exactly one stock batch. DistributionAutoBatchSelect reads the party
' code and the product code from the form. It opens the product's stock rows with a query picked
' by the diststock setting and counts the distinct batch numbers before doing anything else. For
' that single batch it takes rates from the stock row or the product defaults, takes a free-goods
' scheme from the newest purchase or transfer-in line, picks a selling rate from the party's
' billing basis or the form's override, and writes the results back to the form. It returns 1 when
' the form was filled and 0 when it exits early.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports Microsoft.Office.Interop.Access.Dao
Partial Module Module7

    ''' <summary>
    ''' asFrm is used late-bound and must expose the TextParty, TextPrd, Combo10, Combo25, Text8,
    ''' Text13, Text23, Text42, Text43, Text44 and Label300 controls that are read or written below.
    ''' </summary>
    Public Function DistributionAutoBatchSelect(ByRef asFrm As Object) As Object
        ' Every runtime error below is skipped and execution carries on at the next statement, so
        ' a missing field or an empty recordset leaves the affected variable unchanged instead of
        ' stopping the function.
        On Error Resume Next
        Dim rsStock As Recordset
        Dim sngSold, sngTotRate As Double
        Dim sngLargeFree, sngSmallFree As Single
        Dim sngFreeAmt, sngSaleRate, sngTrate, sngTaxableAmount, sngNetAmount, sngFreeHalf As Double
        Dim rsStock1 As Recordset
        Dim DateTrans As Date
        Dim rsTransferInDetail As Recordset
        Dim TransDate As Object
        Dim DateCreated As Date
        Dim rsPurchaseDetail As Recordset
        Dim rsPurchase As Recordset
        Dim pdateCreated As Date
        Dim rsPurchase1 As Recordset
        Dim ObjCol As Object
        Dim i, j As Integer
        Dim RsRcp As Object
        Dim strTax As String = String.Empty
        Dim lngTaxPer As Integer, lngAddPer As Double
        Dim strScheme As String
        Dim lngQtyFree As Double
        Dim lngTradeRate, lngInstRate, lngExtraField1, lngExciseRateQtyFree, SDprate As Double
        Dim SellingRate As Double
        Dim StrTaxMode As Object
        Dim SaleType As Object
        Dim NewBatch As String
        Dim NewItem As String
        Dim PrdCode As Object
        Dim StockPrdCode As Integer
        Dim Bat As Integer
        Dim TotRecd As Integer
        Dim strDist As String
        Dim PartyCode As Integer
        Dim Cnt As Integer
        Dim NewDist As String
        Dim rsStock2 As Recordset
        Dim i1 As Integer
        Dim strBat As String
        Dim SchCode As Double
        Dim MrpRate As Double
        Dim BatCnt As Integer
        Dim NoPurchase As Integer
        Dim NoTransfer As Integer
        Dim StrPlnr As String
        Dim recordcount As Integer
        Dim Schemes As String
        Dim Nonstock As Integer
        Dim AddSch As Integer
        Dim Sch, Sch1, Schsoldqty As Double
        Dim Schmain As Double
        Dim schNew As Double
        Dim CommaPlace As Integer
        Dim RetVal As Object
        Dim NewData As String
        Dim i3 As Double
        Dim Totpbatch As Integer
        Dim Pbat As Integer
        ' The party lookup further down uses Seek on Mytable3, which depends on the party1 index
        ' being active.
        pms.Mytable2.Index = "stock1"
        pms.Mytable3.Index = "party1"
        Dim strMargin As String = String.Empty
        Nonstock = 0
        strDist = asFrm.TextParty.Text
        ' Defaults the result to 0, so every early Exit Function reports that nothing was filled.
        DistributionAutoBatchSelect = 0
        PartyCode = 0
        Application.DoEvents()
        If strDist <> "" Then
            ' The party code is the text after the last space: for "ABC 123", LastIndexOf finds
            ' the space before 123 and Val gives 123. With no space the index is -1 + 1 = 0, so
            ' the whole text goes to Val.
            CommaPlace = strDist.LastIndexOf(" ") + 1
            PartyCode = Val(strDist.Substring(CommaPlace))
        End If
        strDist = asFrm.TextPrd.Text
        If strDist = "" Then
            Exit Function
        End If
        ' The product code comes from the product box's AccessibleDescription, not its visible
        ' text; a non-numeric value becomes 0 and later causes an early exit.
        PrdCode = Val(asFrm.TextPrd.AccessibleDescription)
        ' The diststock setting picks the stock query. Settings 1 and 2 join product for
        ' purchaseTax. Settings 3 to 8 sort by entry date or expiry date, ascending or descending.
        ' Settings 11 and 12 left-join product rates aliased MBatch, Srate, Trate, MRate, IRate
        ' and PRate, and sort on whether the batch is the product's mbatch. Settings 2, 4, 6, 8
        ' and 12 keep only rows with quantity above 0, and any other setting reads every row
        ' unordered.
        If pms.Mytable328.Fields("diststock").Value = 1 Then
            rsStock = pms.Db.OpenRecordset("select stock.*,product.purchaseTax from stock inner join product on stock.pno1 = product.pno1 where (stock.pno1=" & PrdCode.ToString.Trim & ")", RecordsetTypeEnum.dbOpenDynaset)
        ElseIf pms.Mytable328.Fields("diststock").Value = 2 Then
            rsStock = pms.Db.OpenRecordset("select stock.*,product.purchasetax from stock inner join product on stock.pno1 = product.pno1 where (stock.pno1=" & PrdCode.ToString.Trim & " and quantity>0)", RecordsetTypeEnum.dbOpenDynaset)
        ElseIf pms.Mytable328.Fields("diststock").Value = 3 Then
            rsStock = pms.Db.OpenRecordset("select stock.* from stock where (pno1=" & PrdCode.ToString.Trim & ")order by entdate asc", RecordsetTypeEnum.dbOpenDynaset)
        ElseIf pms.Mytable328.Fields("diststock").Value = 4 Then
            rsStock = pms.Db.OpenRecordset("select stock.* from stock where (pno1=" & PrdCode.ToString.Trim & " and quantity>0) order by entdate asc", RecordsetTypeEnum.dbOpenDynaset)
        ElseIf pms.Mytable328.Fields("diststock").Value = 5 Then
            rsStock = pms.Db.OpenRecordset("select stock.* from stock where (pno1=" & PrdCode.ToString.Trim & ")order by entdate desc", RecordsetTypeEnum.dbOpenDynaset)
        ElseIf pms.Mytable328.Fields("diststock").Value = 6 Then
            rsStock = pms.Db.OpenRecordset("select stock.* from stock where (pno1=" & PrdCode.ToString.Trim & " and quantity>0) order by entdate desc", RecordsetTypeEnum.dbOpenDynaset)
        ElseIf pms.Mytable328.Fields("diststock").Value = 7 Then
            rsStock = pms.Db.OpenRecordset("select stock.* from stock where (pno1=" & PrdCode.ToString.Trim & ")order by expdate asc", RecordsetTypeEnum.dbOpenDynaset)
        ElseIf pms.Mytable328.Fields("diststock").Value = 8 Then
            rsStock = pms.Db.OpenRecordset("select stock.* from stock where (pno1=" & PrdCode.ToString.Trim & " and quantity>0) order by expdate asc", RecordsetTypeEnum.dbOpenDynaset)
        ElseIf pms.Mytable328.Fields("diststock").Value = 11 Then
            rsStock = pms.Db.OpenRecordset("select stock.*,product.mbatch as MBatch,product.salerate as Srate, Product.traderate as Trate,product.Mrp as MRate,product.Instrate as IRate, Product.PurchaseRate as PRate " & " from stock " & " left join product on stock.pno1 = product.pno1 where (stock.pno1=" & LTrim(Str(PrdCode)) & ") order by (batchno=mbatch)  ", RecordsetTypeEnum.dbOpenDynaset)
        ElseIf pms.Mytable328.Fields("diststock").Value = 12 Then
            rsStock = pms.Db.OpenRecordset("select stock.*,product.mbatch as MBatch,product.salerate as Srate, Product.traderate as Trate,product.Mrp as MRate,product.Instrate as IRate, Product.PurchaseRate as PRate " & " from stock " & " left join product on stock.pno1 = product.pno1 where (stock.pno1=" & LTrim(Str(PrdCode)) & " and quantity>0) order by (batchno=mbatch)  ", RecordsetTypeEnum.dbOpenDynaset)
        Else
            rsStock = pms.Db.OpenRecordset("select stock.* from stock where (pno1=" & PrdCode.ToString.Trim & ")", RecordsetTypeEnum.dbOpenDynaset)
        End If
        ' MoveFirst raises an error on an empty DAO recordset, so it runs only when rows exist.
        If rsStock.RecordCount > 0 Then rsStock.MoveFirst()
        Cnt = 0
        Dim TotBatch As Integer
        ' Distinct batches are counted after trimming and without regard to case, so "B1" and " b1
        ' " count once; several stock rows may still share that batch.
        Dim ht As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase)
        Dim batno As String = String.Empty
        While Not rsStock.EOF
            batno = Trim(rsStock.Fields("batchno").Value)
            If ht.Add(batno) Then TotBatch += 1
            Cnt = Cnt + 1
            rsStock.MoveNext()
        End While
        ' Only a product with exactly one distinct batch goes on. No batch, several batches, or a
        ' product code of 0 or less leaves the form untouched and returns 0.
        If TotBatch = 0 Or PrdCode <= 0 Then
            Exit Function
        ElseIf TotBatch > 1 Or PrdCode <= 0 Then
            Exit Function
        Else

        End If
        TotRecd = 1 : Bat = 0 : sngSold = 0
        ' The counting pass left the recordset at EOF, so it is rewound before the rows are
        ' processed.
        If rsStock.RecordCount > 0 Then rsStock.MoveFirst()
        ' Each stock row of the single batch is handled in turn, and each pass overwrites the same
        ' form fields, so the last row's values are the ones left showing.
        Do While Not rsStock.EOF
            lngTaxPer = 0
            strTax = rsStock.Fields("purchasetax").Value
            lngTaxPer = lngTaxPer + 1
            ' Only the diststock 11 and 12 queries supply mbatch and the aliased product rates.
            ' When the row's batch is the product's main batch, each product-level rate is used
            ' unless it is 0, in which case the stock row's own rate is used.
            If rsStock.Fields("batchno").Value = rsStock.Fields("mbatch").Value Then
                Bat = 1
                If rsStock.Fields("mrate").Value = 0 Then
                    MrpRate = rsStock.Fields("mrp").Value
                Else
                    MrpRate = rsStock.Fields("mrate").Value
                End If
                If rsStock.Fields("irate").Value = 0 Then
                    lngInstRate = rsStock.Fields("instrate").Value
                Else
                    lngInstRate = rsStock.Fields("irate").Value
                End If

                If rsStock.Fields("trate").Value = 0 Then
                    lngTradeRate = rsStock.Fields("traderate").Value
                Else
                    lngTradeRate = rsStock.Fields("trate").Value
                End If

                If rsStock.Fields("srate").Value = 0 Then
                    sngSaleRate = rsStock.Fields("salerate").Value
                Else
                    sngSaleRate = rsStock.Fields("srate").Value
                End If

                ' Purchase-rate fallback when the product PRate is 0: the result is purchaserate
                ' plus excise, or PRateWExcise when excise is positive and that field is positive.
                ' For example, purchaserate 100, excise 5 and PRateWExcise 0 give 105.
                If rsStock.Fields("prate").Value = 0 Then
                    SDprate = rsStock.Fields("purchaserate").Value + rsStock.Fields("excise").Value
                    If rsStock.Fields("excise").Value > 0 Then
                        If rsStock.Fields("PRateWExcise").Value > 0 Then
                            SDprate = rsStock.Fields("PrateWExcise").Value
                        Else
                            SDprate = rsStock.Fields("purchaserate").Value + rsStock.Fields("excise").Value
                        End If
                    End If
                Else
                    SDprate = rsStock.Fields("prate").Value
                End If
            Else
                ' Any other batch uses the stock row's own rates, with the same excise rule; with
                ' no excise the plain purchaserate is used.
                Bat = 0
                MrpRate = rsStock.Fields("mrp").Value
                lngInstRate = rsStock.Fields("instrate").Value
                lngTradeRate = rsStock.Fields("traderate").Value
                sngSaleRate = rsStock.Fields("salerate").Value
                If rsStock.Fields("excise").Value > 0 Then
                    If rsStock.Fields("PRateWExcise").Value > 0 Then
                        SDprate = rsStock.Fields("PrateWExcise").Value
                    Else
                        SDprate = rsStock.Fields("purchaserate").Value + rsStock.Fields("excise").Value
                    End If
                Else
                    SDprate = rsStock.Fields("purchaserate").Value
                End If
            End If

            lngTaxPer = lngTaxPer + 1

            If Int(rsStock.Fields("quantity").Value) <> rsStock.Fields("quantity").Value Then
                sngSold = sngSold + Format(rsStock.Fields("quantity").Value, "########0.0##")
                lngTaxPer = lngTaxPer + 1
            Else
                sngSold = sngSold + rsStock.Fields("quantity").Value
                lngTaxPer = lngTaxPer + 1
            End If
            If pms.Mytable328.Fields("useexpdate").Value = True Then
                lngTaxPer = lngTaxPer + 1
            End If
            lngTaxPer = lngTaxPer + 1

            StockPrdCode = rsStock.Fields("pno1").Value
            ' The product and batch taken here key the opening-stock, purchase and transfer-in
            ' lookups that follow.
            NewBatch = rsStock.Fields("batchno").Value

            Schemes = ""
            NoPurchase = 0
            NoTransfer = 0
            rsStock2 = pms.Db.OpenRecordset("select prodstockopening.* from prodstockopening where (pno1=" & StockPrdCode.ToString.Trim & " and batchno='" & NewBatch.Trim.Replace("'", "''") & "')", RecordsetTypeEnum.dbOpenDynaset)
            ' Sorting on val(sno) orders serial numbers numerically, so "10" follows "9" and
            ' MoveLast reaches the newest line; quotes in the batch number are doubled for the SQL
            ' literal.
            rsPurchaseDetail = pms.Db.OpenRecordset("select purchasedetail.* from purchasedetail where (pno1=" & StockPrdCode.ToString.Trim & " and batchno='" & NewBatch.Trim.Replace("'", "''") & "') order by val(sno)", RecordsetTypeEnum.dbOpenDynaset)
            rsTransferInDetail = pms.Db.OpenRecordset("select transferindetail.* from transferindetail where (pno1=" & StockPrdCode.ToString.Trim & " and batchno='" & NewBatch.Trim.Replace("'", "''") & "') order by val(sno)", RecordsetTypeEnum.dbOpenDynaset)
            If rsPurchaseDetail.RecordCount > 0 Then
                rsPurchaseDetail.MoveLast()
                TransDate = rsPurchaseDetail.Fields("sno").Value
                ' Reads the purchase header date for that line's sno; a null date leaves
                ' pdateCreated unchanged.
                rsPurchase1 = pms.Db.OpenRecordset("select purchase.sdate as pdate from purchase where sno ='" & TransDate.ToString.Trim.Replace("'", "''") & "'", RecordsetTypeEnum.dbOpenDynaset)
                If Not IsDBNull(rsPurchase1.Fields("pdate").Value) Then
                    pdateCreated = rsPurchase1.Fields("pdate").Value
                End If
            Else
                NoPurchase = 1
            End If

            ' Same lookup for transfer-in lines. NoTransfer, like NoPurchase, records only that no
            ' line was found.
            If rsTransferInDetail.RecordCount > 0 Then
                rsTransferInDetail.MoveLast()
                TransDate = rsTransferInDetail.Fields("sno").Value
                rsPurchase = pms.Db.OpenRecordset("select transferin.sdate as tdate from transferin where sno ='" & TransDate.ToString.Trim.Replace("'", "''") & "'", RecordsetTypeEnum.dbOpenDynaset)
                If Not IsDBNull(rsPurchase.Fields("tdate").Value) Then
                    DateCreated = rsPurchase.Fields("tdate").Value
                End If
            Else
                NoTransfer = 1

            End If
            ' The newer source wins: the purchase line when its date is on or after the
            ' transfer-in date, otherwise the transfer-in line. Both dates are function-scope, so
            ' a date not read keeps its earlier value, the Date minimum on the first row. A batch
            ' with only transfer-in lines therefore uses the transfer-in line, and one with
            ' neither takes the purchase branch.
            If pdateCreated >= DateCreated Then
                If rsPurchaseDetail.RecordCount > 0 Then rsPurchaseDetail.MoveLast()
                strTax = rsPurchaseDetail.Fields("taxper").Value
                ' Scheme text already stored on the line is used as it is, and no ratio is
                ' computed.
                If Len(rsPurchaseDetail.Fields("scheme").Value) > 0 Then
                    Schemes = rsPurchaseDetail.Fields("scheme").Value
                Else
                    If rsPurchaseDetail.Fields("qtyfree").Value > 0 Then
                        ' The billed:free ratio is reduced in whole numbers when either quantity
                        ' is whole, with Int dropping any fraction of the other; when both are
                        ' fractional the values are kept to three decimals instead.
                        If Int(rsPurchaseDetail.Fields("qtybilled").Value) = rsPurchaseDetail.Fields("qtybilled").Value Or Int(rsPurchaseDetail.Fields("qtyfree").Value) = rsPurchaseDetail.Fields("qtyfree").Value Then
                            sngLargeFree = Int(rsPurchaseDetail.Fields("qtybilled").Value)
                            sngSmallFree = Int(rsPurchaseDetail.Fields("qtyfree").Value)
                            ' Sch1, the smaller original quantity, is the upper bound for the
                            ' common-divisor search below.
                            If sngLargeFree < sngSmallFree Then
                                Sch1 = sngLargeFree
                            Else
                                Sch1 = sngSmallFree
                            End If
                            ' When the free quantity divides the billed one exactly, the scheme
                            ' becomes n+1 at once: billed 10 and free 5 give 2+1.
                            If sngLargeFree Mod sngSmallFree = 0 Then
                                sngLargeFree = sngLargeFree / sngSmallFree
                                sngSmallFree = 1
                            End If
                            Sch = sngLargeFree
                            schNew = sngSmallFree
                            i3 = 2
                            ' Trial division runs from 2 up to Sch1, and i3 advances after every
                            ' test, so each divisor is applied at most once. For billed 10 and
                            ' free 4, 10 mod 4 is 2 so there is no shortcut; 2 divides both,
                            ' giving 5 and 2; 3 and 4 divide neither; the result is 5+2.
                            Do Until i3 > Sch1
                                If (Sch Mod i3) = 0 And (schNew Mod i3) = 0 Then
                                    Sch = Sch / i3
                                    schNew = schNew / i3
                                    i3 = i3 + 1
                                Else
                                    i3 = i3 + 1
                                End If
                            Loop
                        Else
                            ' Both quantities are fractional here; Format keeps up to three
                            ' decimals and the text converts back to Double, so billed 2.5 and
                            ' free 0.5 yield 2.5+0.5.
                            Sch = Format(rsPurchaseDetail.Fields("qtybilled").Value, "#####0.0##")
                            schNew = Format(rsPurchaseDetail.Fields("qtyfree").Value, "#####0.0##")
                        End If
                    Else
                        ' With no positive free quantity schNew is not above 0, so Schemes stays
                        ' empty.
                        Sch = Format(rsPurchaseDetail.Fields("qtybilled").Value, "#####0.0##")
                        schNew = Format(rsPurchaseDetail.Fields("qtyfree").Value, "#####0.0##")
                    End If
                    ' Scheme text is built as billed+free only when both parts are positive.
                    If Sch > 0 And schNew > 0 Then
                        Schemes = Sch.ToString.Trim & "+" & schNew.ToString.Trim
                    End If
                End If
            Else

                ' The transfer-in branch applies the same scheme derivation to the newest
                ' transfer-in line.
                If rsTransferInDetail.RecordCount > 0 Then rsTransferInDetail.MoveLast()
                strTax = rsTransferInDetail.Fields("taxper").Value
                If Len(rsTransferInDetail.Fields("scheme").Value) > 0 Then
                    Schemes = rsTransferInDetail.Fields("scheme").Value
                ElseIf rsTransferInDetail.Fields("qtyfree").Value > 0 Then
                    If Int(rsTransferInDetail.Fields("qtybilled").Value) = rsTransferInDetail.Fields("qtybilled").Value Or Int(rsTransferInDetail.Fields("qtyfree").Value) = rsTransferInDetail.Fields("qtyfree").Value Then
                        sngLargeFree = Int(rsTransferInDetail.Fields("qtybilled").Value)
                        sngSmallFree = Int(rsTransferInDetail.Fields("qtyfree").Value)
                        If sngLargeFree < sngSmallFree Then
                            Sch1 = sngLargeFree
                        Else
                            Sch1 = sngSmallFree
                        End If
                        If sngLargeFree Mod sngSmallFree = 0 Then
                            sngLargeFree = sngLargeFree / sngSmallFree
                            sngSmallFree = 1
                        End If
                        Sch = sngLargeFree
                        schNew = sngSmallFree
                        i3 = 2
                        Do Until i3 > Sch1
                            If (Sch Mod i3) = 0 And (schNew Mod i3) = 0 Then
                                Sch = Sch / i3
                                schNew = schNew / i3
                                i3 = i3 + 1
                            Else
                                i3 = i3 + 1
                            End If
                        Loop
                    Else
                        Sch = Format(rsTransferInDetail.Fields("qtybilled").Value, "#####0.0##")
                        schNew = Format(rsTransferInDetail.Fields("qtyfree").Value, "#####0.0##")
                    End If
                    If Sch > 0 And schNew > 0 Then
                        Schemes = Sch.ToString.Trim & "+" & schNew.ToString.Trim
                    End If
                End If
            End If

            If NoPurchase = 1 And NoTransfer = 1 Then
                lngTaxPer = lngTaxPer + 1
            Else
                lngTaxPer = lngTaxPer + 1
            End If
            ' Seek on the party1 index finds PartyCode. A matching party's trimmed billingon text,
            ' compared without case, picks one of the five rates. A null basis or no matching
            ' party gives the sale rate, and any other text leaves SellingRate as it was: 0 on the
            ' first row, or the previous row's rate.
            pms.Mytable3.Seek("=", PartyCode)
            If Not pms.Mytable3.NoMatch Then
                If pms.Mytable3.Fields("billingon").Value Is DBNull.Value Then
                    SellingRate = sngSaleRate
                Else
                    strMargin = LTrim(RTrim(pms.Mytable3.Fields("billingon").Value))
                    If LCase(strMargin) = "salerate" Then
                        SellingRate = sngSaleRate
                    End If
                    If LCase(strMargin) = "traderate" Then
                        SellingRate = lngTradeRate
                    End If
                    If LCase(strMargin) = "instrate" Then
                        SellingRate = lngInstRate
                    End If
                    If LCase(strMargin) = "mrp" Then
                        SellingRate = MrpRate
                    End If
                    If LCase(strMargin) = "purchaserate" Then
                        SellingRate = SDprate
                    End If
                End If
            Else
                SellingRate = sngSaleRate
            End If
            ' A non-blank rate name in Combo25 overrides the party's basis, using the same five
            ' names.
            If Len(LTrim(RTrim(asFrm.Combo25.Text))) > 0 Then
                strMargin = LTrim(RTrim(asFrm.Combo25.Text))
                If LCase(strMargin) = "salerate" Then
                    SellingRate = sngSaleRate
                End If
                If LCase(strMargin) = "traderate" Then
                    SellingRate = lngTradeRate
                End If
                If LCase(strMargin) = "instrate" Then
                    SellingRate = lngInstRate
                End If
                If LCase(strMargin) = "mrp" Then
                    SellingRate = MrpRate
                End If
                If LCase(strMargin) = "purchaserate" Then
                    SellingRate = SDprate
                End If
            End If
            lngTaxPer = lngTaxPer + 1
            lngTaxPer = lngTaxPer + 1
            lngTaxPer = lngTaxPer + 1
            i = 0
            TotRecd = TotRecd + 1
            ' Writes the batch, the MRP to two decimals, and the selling rate passed through
            ' DecimalUpto24Num.
            asFrm.Text13.Text = rsStock.Fields("batchno").Value
            asFrm.Text43.Text = Format(MrpRate, "########0.00")
            asFrm.Text8.Text = pms.DecimalUpto24Num(SellingRate)
            ' The derived scheme is shown only when SchemeAutoSale is set; otherwise the scheme
            ' box is cleared.
            If pms.Mytable328.Fields("SchemeAutoSale").Value = True Then asFrm.Text42.Text = Schemes Else asFrm.Text42.Text = ""
            ' Label300 shows what Sk_RateWithTax returns for the rate just written to Text8 (read
            ' back from the box, so the formatted value is used), Combo10's text and the MRP.
            asFrm.Label300.Text = ModFunctions.Sk_RateWithTax(Val(asFrm.Text8.Text), asFrm.Combo10.Text, MrpRate)
            ' When the excise box is visible, the stock row for this product and batch is read
            ' again: Fexcise is used when positive, otherwise excise. A zero result falls back to
            ' MrpOnExciseSale on Combo10 and the MRP in Text43. A hidden box gets 0.
            If asFrm.Text44.Visible = True Then
                Dim rs1 As Recordset
                rs1 = pms.Db.OpenRecordset("select stock.* from stock where (pno1=" & PrdCode.ToString.Trim & " and batchno='" & rsStock.Fields("batchno").Value.ToString.Trim.Replace("'", "''") & "')", RecordsetTypeEnum.dbOpenDynaset)
                If rs1.Fields("Fexcise").Value > 0 Then asFrm.Text44.Text = rs1.Fields("Fexcise").Value Else asFrm.Text44.Text = rs1.Fields("excise").Value
                If Val(asFrm.Text44.Text) = 0 Then
                    asFrm.Text44.Text = MrpOnExciseSale(asFrm.Combo10.Text, Val(asFrm.Text43.Text))
                End If
            Else
                asFrm.Text44.Text = 0
            End If
            ' The stoponrate setting sends focus to the rate box so the rate can be edited;
            ' otherwise focus goes to Text23. Text23 is cleared either way.
            If pms.Mytable328.Fields("stoponrate").Value = True Then
                asFrm.Text23.Text = ""
                asFrm.Text8.Focus()
            Else
                asFrm.Text23.Text = ""
                asFrm.Text23.Focus()
            End If


            rsStock.MoveNext()
            If rsStock.EOF Then
                Exit Do
            End If
        Loop
        ' Reached after every stock row has been processed, including rows where errors were
        ' skipped; 1 tells the caller the form was filled.
        DistributionAutoBatchSelect = 1

    End Function

End Module
