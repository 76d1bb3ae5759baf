' Loads saved sale lines from a text file in the application folder onto a sale grid, splitting
' each line across stock batches and adding to the form's running totals. Each "|PMS|"-separated
' line carries a product code, a name, quantities, a rate, a discount, scheme text and a tax code.
' For each line the code settles the tax code and discount, reads unexpired batches oldest first,
' and writes one grid row per batch used. It then adds that row's amount, tax and discount to form
' text boxes and recomputes the rounded net. Settings come once from the Parameter table and, on
' every line, from the shared Mytable328 and G_Con. Party scheme lookups can then append
' zero-value free-product rows.
Option Strict Off
Option Explicit On
Imports ADODB
Partial Module Module7
    ''' <summary>
    ''' asFrm is late bound and must expose Text4, Text12, Text14, Text20, Text40 and Text52.
    ''' asBatchStyle "TAKE FIFO BATCHES" selects FIFO allocation. asTaxType 0 looks up the tax code,
    ''' asDiscType 1 takes the discount from the file, and asSchemeType 1 takes the scheme text from
    ''' the file.
    ''' </summary>
    Public Sub asLoadItemsForSale(ByRef asFrm As Object, ByRef asBatchStyle As String, ByRef asBatchExpire As String, ByRef P_Code As Integer, ByRef P_Date As String, ByRef P_ListGrid As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid, ByRef P_Invtype As Integer, ByRef asTaxType As Integer, ByRef asDiscType As Integer, ByRef asSchemeType As Integer)
        ' Any runtime error is passed over and the next statement runs, so a failed query or
        ' lookup leaves earlier values in place instead of stopping the load.
        On Error Resume Next
        Dim fPercent As Single
        Dim mtotmrp As Double
        Dim Amount As Double
        Dim Value As Double
        Dim Value1 As Double
        Dim sTotVat As Double
        Dim mStockTotRate As Double
        Dim mStockTotAmt As Double
        Dim mTotRate As Double
        Dim ToTCess As Double
        Dim strmulti As String
        Dim Xgrid As String
        ' In VB.NET every name in one Dim list ending "As Double" is a Double, so all of these
        ' start at zero.
        Dim dblDisc, dblDiscRs, PodblDiscRs, mDBGst, PodblDisc As Double
        ' optval and the other opt names are read further down but never assigned in this method,
        ' so they supply zero to mX and the mPo values.
        Dim optval, optPoDisc, optPoDiscRs, optPoTrans As Double
        Dim mX, mPoDisc, mPoDiscRs, mPoTrans, mPoTransAmt As Double
        Dim mDBMRP, mUpper As Double
        Dim mDBOpeningQty, mCalQty As Double
        Dim mStockBillQty, mStockFreeQty As Double
        Dim mFlag1 As Integer
        Dim msScheme As Object
        Dim MySchem, mSchemeBill, mSchemeFree As Object
        Dim mFreeScheme As Object
        Dim tmpstockmrp As String

        Dim fso As New IWshRuntimeLibrary.FileSystemObject
        Dim filename As String = My.Application.Info.DirectoryPath & "\" & "asSaleItemTemp.txt"
        ' With no saved file the method returns before touching the grid or the form totals.
        If fso.FileExists(filename) = False Then fso = Nothing : Exit Sub

        Dim l_file As IWshRuntimeLibrary.TextStream
        l_file = fso.OpenTextFile(filename, IWshRuntimeLibrary.IOMode.ForReading, False, IWshRuntimeLibrary.Tristate.TristateFalse)

        Dim s1 As String = l_file.ReadAll
        Dim cnt As Integer = l_file.Line - 1
        Dim entCode As Object = P_Code
        Dim mBarCode(cnt) As Object
        Dim mBatchNo(cnt) As Object
        Dim mBillQty(cnt) As Object
        Dim mQuanty(cnt) As Object
        Dim mFree(cnt) As Object
        Dim mMRP(cnt) As Object
        Dim mMargin(cnt) As Object
        Dim mAmount(cnt) As Object
        Dim mScheme(cnt) As Object
        Dim arr() As String = Split(s1, vbCrLf)
        ' Split leaves an empty last piece after the final CRLF, so the loop stops one short. In
        ' the three-line example n runs from 0 to 2.
        For n As Integer = LBound(arr) To UBound(arr) - 1
            Dim arr22 As Object = arr(n)
            ' Each line needs nine fields, indexes 0 to 8. A shorter line raises an index error
            ' that is skipped, and the remaining slots for that line stay unset.
            Dim arr3() As String = Split(arr22, "|PMS|")
            mBarCode(n) = arr3(0)
            mBatchNo(n) = arr3(1)
            mBillQty(n) = arr3(2)
            mQuanty(n) = arr3(3)
            mFree(n) = arr3(4)
            mMRP(n) = arr3(5)
            mMargin(n) = arr3(6)
            mAmount(n) = arr3(7)
            mScheme(n) = arr3(8)
        Next


        Dim mDBRecordSet As New Recordset
        Dim tmprs1 As New Recordset
        ' The Parameter settings are read once: the scheme source, negative billing (1 when on,
        ' else 0) and whether the multi-discount text is shown in column 17.
        mDBRecordSet.Open("Select * From Parameter", G_Con, 2)

        Dim asSaleSchemeType As Integer = mDBRecordSet.Fields("AutoSchemeSaleFrom").value
        Dim mDBNearExpDays As Integer = mDBRecordSet.Fields("nearexpirydays").value
        Dim mDBNegative As Integer
        If mDBRecordSet.Fields("negativebilling").value = True Then
            mDBNegative = 1
        Else : mDBNegative = 0
        End If

        Dim invdiscount As Integer
        If mDBRecordSet.Fields("multidiscount").value <> 0 Then
            invdiscount = 1
        Else
            invdiscount = 0
        End If
        mDBRecordSet.Close()

        Dim msTraderExpiry As String = ""
        Dim BatchFrm As Integer
        ' Any other batch style leaves BatchFrm at 0 and sets mDBNegative to 2. That sends the
        ' stock query to the branch that, without negative billing, asks for a single batch
        ' holding the whole quantity.
        If asBatchStyle = "TAKE FIFO BATCHES" Then BatchFrm = 1 Else mDBNegative = 2

        mDBNearExpDays = Val(asBatchExpire)
        ' Stock queries below rewrite this date as MM/dd/yyyy inside # delimiters, the
        ' date-literal form used in the SQL text.
        Dim mSaleDate As Date = Format(CDate(P_Date), "dd/MM/yyyy")
        Dim iniRow As Integer = P_ListGrid.Rows
        Dim P_Grid_Row As Integer = 0
        mtotmrp = 0
        Dim sCurrency As String
        Dim iCol As Integer
        Dim String40 As Long
        Dim sHsn As String
        DistributionGridResize(asFrm)
        Dim tmprs As New ADODB.Recordset

        For iCol = LBound(mBatchNo) To UBound(mBatchNo) - 1
            Dim M_BarCode As String = ""
            Dim MProductName As String = ""
            Dim M_BillQty As Double = 0
            Dim M_Quanty As Double = 0
            Dim M_Free As Double = 0
            Dim Fdisc As Double = 0
            Dim MRP As String = ""
            Dim Marg As String = ""
            Dim Amt1 As Double = 0

            ' Go by position, not by the array names. Field 0 is the product code, 1 the product
            ' name, 2 and 3 the two quantities, 4 the rate and 5 the discount percent. Field 6 is
            ' scheme text, 7 the fallback tax code, and 8 the base rate used for schemes and
            ' column 18.
            M_BarCode = mBarCode(iCol)
            MProductName = mBatchNo(iCol)
            M_BillQty = Val(mBillQty(iCol))
            M_Quanty = Val(mQuanty(iCol))
            M_Free = Val(mFree(iCol))
            Fdisc = Val(mMRP(iCol))
            MRP = mMargin(iCol)
            Marg = mAmount(iCol)
            Amt1 = Val(mScheme(iCol))
            sCurrency = MProductName
            String40 = M_BarCode
            sHsn = Marg

            ' With tax type 0, the tax code comes from the party tax plan when Mytable328 enables
            ' party details, otherwise from the product's saletax. An empty result falls back to
            ' the file's tax code.
            If asTaxType = 0 Then

                If Mytable328.Fields("usepartydetail").Value > 0 Then
                    Dim B_party As String
                    B_party = K_Return_TaxPlan(P_Code, String40)
                    If Len(B_party) > 0 Then
                        sHsn = B_party
                    End If
                Else
                    tmprs.Open("select saletax from product where pno1=" & String40, G_Con, 3)
                    If tmprs.RecordCount > 0 Then sHsn = tmprs.Fields("saletax").value
                    tmprs.Close()

                End If
            End If

            If sHsn = "" Then sHsn = Marg

            Dim msProductName As String = ""
            Dim msBarcode As String = ""
            Dim msMRP As String
            Dim mTotalQty As Double
            Dim mStockQty As Double

            msMRP = mFree(iCol)
            ' The quantity to allocate is field 2 plus field 3. Bill 8 and free 2 give 10.
            mTotalQty = Val(mBillQty(iCol)) + Val(mQuanty(iCol))
            mStockQty = 0
            dblDisc = 0
            dblDiscRs = 0
            PodblDiscRs = 0
            mDBGst = 0
            PodblDisc = 0
            mFreeScheme = ""

            ' Both branches take the file's discount directly when asDiscType is 1, writing it as
            ' "d+0". Otherwise they use the party-product discount: the percent figure for invoice
            ' type 1, the other figure for any other type.
            If Fdisc = 0 Then
                If asDiscType = 1 Then
                    fPercent = Fdisc
                    strmulti = Fdisc.ToString.Trim & "+" & "0"
                    Xgrid = strmulti
                Else
                    Call Sk_ModPartyOrderConversion.Sk_PartyProdDis_100710(asFrm, entCode, String40, msProductName, msBarcode, dblDisc, dblDiscRs, PodblDiscRs, mDBGst, PodblDisc)

                    If P_Invtype = 1 Then
                        fPercent = dblDisc
                    Else
                        fPercent = dblDiscRs
                    End If

                    mX = optval
                    mPoDisc = optPoDisc
                    mPoDiscRs = optPoDiscRs
                    mPoTrans = optPoTrans
                    mPoTransAmt = 0
                    Xgrid = ""
                    strmulti = ""
                    ' With multi-discount on, the two figures are joined as "a+b".
                    ' Module4.MultiDisc turns that text into the single fPercent applied to the
                    ' amount below.
                    If Mytable328.Fields("multidiscount").Value <> 0 Then
                        If P_Invtype = 1 Then
                            strmulti = Val(dblDisc) & "+" & Val(mPoDiscRs)
                        Else
                            strmulti = Val(dblDiscRs) & "+" & Val(PodblDiscRs)
                        End If
                        Xgrid = strmulti

                        If asDiscType = 0 Then
                            If strmulti = "0+0" Then
                                If Fdisc > 0 Then
                                    strmulti = Fdisc.ToString.Trim & "+" & "0"
                                    Xgrid = strmulti
                                    fPercent = Fdisc
                                End If
                            Else
                                fPercent = Module4.MultiDisc(strmulti)
                            End If
                        Else
                            fPercent = Module4.MultiDisc(strmulti)
                        End If
                    End If
                End If
            Else
                If asDiscType = 1 Then
                    fPercent = Fdisc
                    strmulti = Fdisc.ToString.Trim & "+" & "0"
                    Xgrid = strmulti
                Else
                    Call Sk_ModPartyOrderConversion.Sk_PartyProdDis_100710(asFrm, entCode, String40, msProductName, msBarcode, dblDisc, dblDiscRs, PodblDiscRs, mDBGst, PodblDisc)

                    If P_Invtype = 1 Then
                        fPercent = dblDisc
                    Else
                        fPercent = dblDiscRs
                    End If

                    mX = optval
                    mPoDisc = optPoDisc
                    mPoDiscRs = optPoDiscRs
                    mPoTrans = optPoTrans
                    mPoTransAmt = 0
                    Xgrid = ""
                    strmulti = ""
                    If Mytable328.Fields("multidiscount").Value <> 0 Then
                        ' Concatenation binds looser than addition, so each side is summed first.
                        ' dblDiscRs 10 with mPoDisc 0, and PodblDiscRs 2 with mPoDiscRs 0, give
                        ' "10+2".
                        strmulti = Val(dblDiscRs) + Val(mPoDisc) & "+" & Val(PodblDiscRs) + Val(mPoDiscRs)
                        Xgrid = strmulti

                        If asDiscType = 1 Then
                            If strmulti = "0+0" Then
                                If Fdisc > 0 Then
                                    strmulti = Fdisc.ToString.Trim & "+" & "0"
                                    Xgrid = strmulti
                                    fPercent = Fdisc
                                End If
                            Else
                                fPercent = Module4.MultiDisc(strmulti)
                            End If
                        Else
                            fPercent = Module4.MultiDisc(strmulti)
                        End If
                    End If
                End If
            End If

            ' Every query keeps batches of this product that expire after the sale date or have no
            ' expiry, oldest entry first. Whether a batch must be positive, or must hold the whole
            ' quantity, depends on mDBNegative, BatchFrm and the negativebilling setting.
            If mDBNegative = 0 Then
                mDBRecordSet.Open("Select * From Stock Where Pno1 = (" & Val(String40) & ") And (ExpDate > #" & Format(mSaleDate, "MM/dd/yyyy") & "# Or ExpDate is Null) Order BY entdate", G_Con, 3, -1)
            Else
                If BatchFrm = 1 Then 'fifo
                    If Mytable328.Fields("negativebilling").Value = False Then
                        mDBRecordSet.Open("Select * From Stock Where Pno1 = (" & Val(String40) & ") And Quantity > (0) And (ExpDate > #" & Format(mSaleDate, "MM/dd/yyyy") & "# Or ExpDate is Null) Order BY entdate", G_Con, 3, -1)
                    Else
                        mDBRecordSet.Open("Select * From Stock Where Pno1 = (" & Val(String40) & ") And (ExpDate > #" & Format(mSaleDate, "MM/dd/yyyy") & "# Or ExpDate is Null) Order BY entdate", G_Con, 3, -1)
                    End If
                Else
                    If Mytable328.Fields("negativebilling").Value = False Then
                        mDBRecordSet.Open("Select * From Stock Where Pno1 = (" & Val(String40) & ") And Quantity >= (" & Val(mTotalQty) & ") And (ExpDate > #" & Format(mSaleDate, "MM/dd/yyyy") & "# Or ExpDate Is Null) Order BY entdate", G_Con, 3, -1)
                    Else
                        mDBRecordSet.Open("Select * From Stock Where Pno1 = (" & Val(String40) & ") And (ExpDate > #" & Format(mSaleDate, "MM/dd/yyyy") & "# Or ExpDate Is Null) Order BY entdate", G_Con, 3, -1)
                    End If
                End If
            End If

            ' Cursor type 3 is static, so RecordCount is a real count rather than -1.
            Dim mDBNumRows As Integer = mDBRecordSet.RecordCount

            If (mDBNumRows > 0) Then
                While mDBRecordSet.EOF = False
                    Dim mAllocBillQty As Double

                    mAllocBillQty = mDBRecordSet.Fields("Quantity").value
                    ' Under negative billing a zero or negative batch is still used. A quantity of
                    ' -3 becomes 4 and 0 becomes 1, so the test below passes.
                    If Mytable328.Fields("negativebilling").Value = True Then
                        If Val(mAllocBillQty) <= 0 Then
                            mAllocBillQty = (Val(mAllocBillQty) * -1) + 1
                        End If
                    End If


                    If Val(mAllocBillQty) > 0 Then
                        ' Each batch used gets a new row appended at the bottom. Column 0 holds
                        ' the name, 23 the product code and 1 the batch number.
                        P_ListGrid.Rows = P_ListGrid.Rows + 1
                        P_Grid_Row = P_ListGrid.Rows - 1
                        P_ListGrid.TextMatrix(P_Grid_Row, 0) = sCurrency
                        P_ListGrid.Col = 0
                        P_ListGrid.Row = iCol
                        P_ListGrid.CellAlignment = 1

                        P_ListGrid.TextMatrix(P_Grid_Row, 23) = Val(String40)

                        P_ListGrid.TextMatrix(P_Grid_Row, 1) = mDBRecordSet.Fields("Batchno").value

                        '*******************BATCH WISE MRP**********************
                        msMRP = M_Free.ToString.Trim
                        ' Column 3 holds the rate from file field 4, which a scheme can replace.
                        ' Column 2 shows the batch's stock MRP, which is also kept in mUpper for
                        ' TaxCal_NET.
                        tmpstockmrp = DecimalUpto24Num(msMRP)
                        P_ListGrid.TextMatrix(P_Grid_Row, 3) = tmpstockmrp
                        P_ListGrid.TextMatrix(P_Grid_Row, 2) = Format(mDBRecordSet.Fields("mrp").value, "########0.00")
                        '******************************************
                        mDBMRP = Val(tmpstockmrp)
                        mUpper = Val(Format(mDBRecordSet.Fields("mrp").value, "########0.00"))
                        '***********************************************************
                        If mDBNegative = 0 Then
                            mDBOpeningQty = mDBRecordSet.Fields("Quantity").value
                            mCalQty = Val(mTotalQty) - Val(mStockQty)
                            If Val(mDBOpeningQty) < Val(mCalQty) Then
                                mStockBillQty = mDBOpeningQty
                                mStockFreeQty = 0
                                mFlag1 = 0
                            Else
                                mStockBillQty = Val(mBillQty(iCol))
                                mStockFreeQty = Val(mQuanty(iCol))
                                mFlag1 = 5
                            End If
                            ' The format step rounds the quantity to at most four decimals before
                            ' it is counted into mStockQty.
                            mStockBillQty = Val(Format(Val(mStockBillQty), "########0.00##"))
                            mStockBillQty = Val(CStr(mStockBillQty))
                        Else
                            mStockBillQty = Val(Format(Val(mBillQty(iCol)), "########0.00##"))
                            mStockBillQty = Val(mStockBillQty)
                            mStockFreeQty = Val(Format(Val(mQuanty(iCol)), "########0.00##"))
                            mFlag1 = 5
                        End If
                        mStockQty = mStockQty + mStockBillQty
                        ' Empty file scheme text, or asSchemeType other than 1, takes the scheme
                        ' from the party-product lookup when the scheme source is 2. Otherwise it
                        ' comes from the batch's Scheme field.
                        If MRP = "" Then
                            If asSaleSchemeType = 2 Then
                                msScheme = Sk_ModPartyOrderConversion.Sk_PartyProductScheme(entCode, String40, mStockBillQty, P_Date, 0, 0)
                            Else
                                msScheme = mDBRecordSet.Fields("Scheme").value
                            End If
                        Else

                            If asSchemeType = 1 Then
                                msScheme = MRP
                            Else
                                If asSaleSchemeType = 2 Then
                                    msScheme = Sk_ModPartyOrderConversion.Sk_PartyProductScheme(entCode, String40, mStockBillQty, P_Date, 0, 0)
                                Else
                                    msScheme = mDBRecordSet.Fields("Scheme").value
                                End If
                            End If
                        End If

                        MySchem = ""
                        mSchemeBill = 0
                        mSchemeFree = 0

                        If LTrim(RTrim(msScheme)) = "" Then
                            'Do Nothing
                        Else
                            ' A "bill+free" scheme with both parts positive reprices the row at
                            ' the base rate spread over all units. "10+2" on a base of 120 gives
                            ' 120 / 12 * 10 = 100. A zero base first takes the file rate and keeps
                            ' it for later batches of the same line.
                            If InStr(msScheme, "+") > 0 Then
                                Dim a As Object
                                a = Split(msScheme, "+")
                                mSchemeBill = Val(a(0))
                                mSchemeFree = Val(a(1))
                                If Val(mSchemeBill) > 0 And Val(mSchemeFree) > 0 Then
                                    MySchem = Val(mSchemeBill) + Val(mSchemeFree)
                                    If Amt1 = 0 Then Amt1 = M_Free
                                    mDBMRP = Val(DecimalUpto24Num(Amt1)) / Val(MySchem) * Val(mSchemeBill)
                                    P_ListGrid.TextMatrix(P_Grid_Row, 3) = DecimalUpto24Num(mDBMRP)
                                End If
                            Else
                                ' A scheme without "+" is taken whole as the free quantity, so "3"
                                ' gives 3 free.
                                mStockFreeQty = msScheme
                            End If
                        End If
                        '*************************************************************************************************
                        P_ListGrid.TextMatrix(P_Grid_Row, 4) = mStockBillQty
                        P_ListGrid.TextMatrix(P_Grid_Row, 5) = mStockFreeQty
                        ' The amount is billed quantity times the rate. 8 at 100 gives 800, and a
                        ' discount of 5 percent gives 40.00 in column 14, rounded to two decimals.
                        Amount = Val(mStockBillQty) * Val(mDBMRP)
                        mtotmrp = mtotmrp + Amount
                        P_ListGrid.TextMatrix(P_Grid_Row, 8) = Format(Val(Amount), "########0.00")
                        Value = Val(Amount) * Val(fPercent) / 100
                        Value = Format(Val(Value), "########0.00")
                        P_ListGrid.TextMatrix(P_Grid_Row, 7) = Format(Val(fPercent), "########0.00")
                        P_ListGrid.TextMatrix(P_Grid_Row, 14) = Format(Val(Value), "########0.00")

                        P_ListGrid.TextMatrix(P_Grid_Row, 9) = sHsn
                        P_ListGrid.TextMatrix(P_Grid_Row, 15) = " "

                        ' A "0+0" discount text is shown blank. The text appears in column 17 only
                        ' when the multidiscount parameter is set.
                        If Xgrid = "0+0" Then Xgrid = ""
                        If invdiscount = 1 Then
                            P_ListGrid.TextMatrix(P_Grid_Row, 17) = Xgrid
                        Else
                            P_ListGrid.TextMatrix(P_Grid_Row, 17) = " "
                        End If

                        P_ListGrid.TextMatrix(P_Grid_Row, 19) = " "
                        P_ListGrid.TextMatrix(P_Grid_Row, 6) = " "


                        P_ListGrid.TextMatrix(P_Grid_Row, 30) = " "
                        P_ListGrid.TextMatrix(P_Grid_Row, 31) = " "
                        P_ListGrid.TextMatrix(P_Grid_Row, 32) = " "

                        P_ListGrid.TextMatrix(P_Grid_Row, 20) = " "
                        P_ListGrid.TextMatrix(P_Grid_Row, 26) = " "

                        ' TaxCal_NET works from the rate, stock MRP, quantities, discount percent
                        ' and tax code. Its result fills column 16 and is added to Text40.
                        Value1 = TaxCal_NET(mDBMRP, mUpper, mStockBillQty, mStockFreeQty, fPercent, sHsn, 0, 0, 0, 0, Amt1, 0, 0, "", False)
                        P_ListGrid.TextMatrix(P_Grid_Row, 16) = Format(Val(Value1), "########0.00")

                        '**********************SET SCHEME************************************
                        If asSchemeType = 0 Then
                            If asSaleSchemeType = 1 Then
                                P_ListGrid.TextMatrix(P_Grid_Row, 21) = msScheme
                            Else
                                P_ListGrid.TextMatrix(P_Grid_Row, 21) = " "
                            End If
                        Else
                            P_ListGrid.TextMatrix(P_Grid_Row, 21) = msScheme
                        End If
                        '********************************************************************
                        P_ListGrid.TextMatrix(P_Grid_Row, 18) = DecimalUpto24Num(Amt1)
                        P_ListGrid.TextMatrix(P_Grid_Row, 10) = Format(Val(mStockTotRate), "########0.00")
                        P_ListGrid.TextMatrix(P_Grid_Row, 11) = Format(Val(mStockTotAmt), "########0.00")
                        P_ListGrid.TextMatrix(P_Grid_Row, 27) = Format(Val(mTotRate), "########0.00")

                        ' Column 22 holds the per-unit GST from the party discount lookup, and
                        ' column 13 holds that figure times the billed quantity.
                        sTotVat = Val(mDBGst) * Val(mStockBillQty)
                        P_ListGrid.TextMatrix(P_Grid_Row, 22) = Format(Val(mDBGst), "########0.00")
                        P_ListGrid.TextMatrix(P_Grid_Row, 13) = Format(Val(sTotVat), "########0.00")
                        P_ListGrid.TextMatrix(P_Grid_Row, 25) = Format(Val(ToTCess), "########0.00")

                        '*******************
                        P_ListGrid.TextMatrix(P_Grid_Row, 36) = "SALE"
                        ' Text20 counts rows added. Text12, Text40 and Text4 keep running sums of
                        ' amount, tax value and discount.
                        asFrm.Text20.Text = Val(asFrm.Text20.Text) + 1
                        asFrm.Text12.Text = Format((Val(asFrm.Text12.Text) + Val(Amount)), "########0.00")
                        asFrm.Text40.Text = Format((Val(asFrm.Text40.Text) + Val(Value1)), "########0.00")
                        asFrm.Text4.Text = Format((Val(asFrm.Text4.Text) + Val(Value)), "########0.00")

                        ' Bill plus free quantity for this batch is passed, with mode 2, to the
                        ' stock-quantity update.
                        asUpdateFakeStockQuantity(Val(String40), mDBRecordSet.Fields("Batchno").value, mStockBillQty + mStockFreeQty, 2)


                        'for roundoff
                        Dim rndtotal As Double = Val(asFrm.Text12.Text) + Val(asFrm.Text40.Text) - Val(asFrm.Text4.Text)
                        ' Fractions of .5 or more round up. 812.40 gives 812.5, which is above the
                        ' total, so the result drops to 812; 812.60 gives 812.5, which is not
                        ' above it, so the result rises to 813.
                        Dim roundvalue As Double = Fix(Val(rndtotal))
                        roundvalue += 0.5
                        If Val(roundvalue) > Val(rndtotal) Then roundvalue -= 0.5 Else roundvalue += 0.5


                        'payable net total
                        asFrm.Text14.Text = Format(Val(roundvalue), "###0.00")
                        ' Text52 holds the round-off, net minus total, for example 812 - 812.40 =
                        ' -0.40. Net and round-off are recomputed after every row, so the last row
                        ' leaves the final figures.
                        asFrm.Text52.Text = Val(roundvalue) - Val(rndtotal)
                        asFrm.Text52.Text = Format(Val(asFrm.Text52.Text), "########0.00")
                        iniRow = iniRow + 1
                        ' A flag of 5 means this batch covered the line, so later batches are not
                        ' used.
                        If Val(mFlag1) > 0 Then
                            Exit While
                        End If
                    End If
                    mDBRecordSet.MoveNext()
                End While
                ' When the scheme source is 2 and some quantity was allocated, a second party
                ' lookup can name extra free products for the allocated total.
                If asSaleSchemeType = 2 And Val(mStockQty) > 0 Then
                    mFreeScheme = Sk_ModPartyOrderConversion.Sk_PartyProductSchemeOther(entCode, String40, mStockQty, P_Date, 0, 1)
                Else
                    mFreeScheme = ""
                End If
                If LTrim(RTrim(mFreeScheme)) = "" Then
                    'Do Nothing
                Else
                    Dim a() As Object
                    Dim b As Object
                    Dim c() As Object
                    ' The result reads "code-qty::code-qty". Each pair reuses String40, sCurrency
                    ' and mTotalQty, which are reset for the next file line.
                    a = Split(mFreeScheme, "::")
                    mTotalQty = 0
                    String40 = 0
                    For b = LBound(a) To UBound(a)
                        c = Split(a(b), "-")
                        String40 = c(0)
                        mTotalQty = c(1)
                        sCurrency = SK_CodeStr("Pname", "Pno1", Val(String40), "Product", G_Con)
                        mTotalQty = Format(Val(mTotalQty), "########0.00")
                        mTotalQty = Val(mTotalQty)
                        If Val(mTotalQty) > 0 Then

                            ' Only the first, oldest matching batch is used for a free product.
                            If mDBNegative = 0 Then
                                tmprs1.Open("Select Batchno From Stock Where Pno1 = (" & Val(String40) & ") And (ExpDate > #" & Format(mSaleDate, "MM/dd/yyyy") & "# Or ExpDate is Null) Order BY entdate", G_Con, 3, -1)
                            Else
                                tmprs1.Open("Select Batchno From Stock Where Pno1 = (" & Val(String40) & ") And Quantity >= (" & Val(mTotalQty) & ") And (ExpDate > #" & Format(mSaleDate, "MM/dd/yyyy") & "# Or ExpDate Is Null) Order BY entdate", G_Con, 3, -1)
                            End If


                            mDBNumRows = tmprs1.RecordCount

                            ' Free rows carry zero bill quantity and zero money columns. They are
                            ' not added to the form totals and are not passed to the
                            ' stock-quantity update.
                            If (mDBNumRows > 0) Then
                                P_ListGrid.Rows = P_ListGrid.Rows + 1
                                P_Grid_Row = P_ListGrid.Rows - 1
                                P_ListGrid.TextMatrix(P_Grid_Row, 0) = sCurrency
                                P_ListGrid.TextMatrix(P_Grid_Row, 23) = Val(String40)
                                P_ListGrid.TextMatrix(P_Grid_Row, 1) = tmprs1.Fields("Batchno").value
                                P_ListGrid.TextMatrix(P_Grid_Row, 4) = "0"
                                P_ListGrid.TextMatrix(P_Grid_Row, 5) = Val(mTotalQty)
                                P_ListGrid.TextMatrix(P_Grid_Row, 8) = "0.00"
                                P_ListGrid.TextMatrix(P_Grid_Row, 7) = "0.00"
                                P_ListGrid.TextMatrix(P_Grid_Row, 14) = "0.00"
                                P_ListGrid.TextMatrix(P_Grid_Row, 9) = " "
                                P_ListGrid.TextMatrix(P_Grid_Row, 15) = " "
                                P_ListGrid.TextMatrix(P_Grid_Row, 16) = "0.00"
                                P_ListGrid.TextMatrix(P_Grid_Row, 21) = " "
                                P_ListGrid.TextMatrix(P_Grid_Row, 18) = " "
                                P_ListGrid.TextMatrix(P_Grid_Row, 10) = "0.00"
                                P_ListGrid.TextMatrix(P_Grid_Row, 11) = "0.00"
                                P_ListGrid.TextMatrix(P_Grid_Row, 27) = "0.00"
                                P_ListGrid.TextMatrix(P_Grid_Row, 22) = "0.00"
                                P_ListGrid.TextMatrix(P_Grid_Row, 13) = "0.00"
                                P_ListGrid.TextMatrix(P_Grid_Row, 25) = "0.00"

                                iniRow = iniRow + 1
                            Else
                                MsgBox(sCurrency & ": Nill Stock(Free Product) ???", MsgBoxStyle.Information)
                            End If
                            tmprs1.Close()
                        End If
                    Next
                End If
            Else
                ' A product with no matching batch adds no rows and shows a message. The wording
                ' depends on whether mDBNegative is 1.
                If mDBNegative = 1 Then
                    MsgBox("Product :" & sCurrency & " has no stock!" & vbCr & "Can not convert to Invoice.", MsgBoxStyle.Information, "Negative Stock")
                Else
                    MsgBox("Product :" & sCurrency & " has Nill Stock!" & vbCr & "Can not convert to Invoice.", MsgBoxStyle.Information, "Negative Stock")
                End If
            End If
            ' The recordset is closed on every pass because the next line reopens it with a new
            ' query.
            mDBRecordSet.Close()
        Next

    End Sub

End Module
