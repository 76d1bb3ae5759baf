' Pulls a party's outstanding company-order lines up to a given date, lets the user choose lines
' and options on SK_FrmCusparty, then turns each chosen line into invoice rows in P_ListGrid with
' rate, MRP, discount and tax, updating the running totals text boxes. The query and column layout
' are built first and passed to Sk_LoadCusparty. The function then reads that form's grids
' (MSHFlexGrid1 for lines, MSHFlexGrid3 for batch mode, MSHFlexGrid4 for options), so the call
' must leave the form populated. The chosen lines drive two passes: one collects distinct order
' numbers, the other looks up stock per product and fills the grid. The single recordset Rs is
' reused for every query and closed after each use. The comma list of order numbers is returned.
Imports VB = Microsoft.VisualBasic
Partial Module Module1201
    Public Function Sk_GetPartyOrderDetail_100710_Grid_Tin(ByRef asFrm As Object, ByRef P_PCODE As Object, ByRef P_Date As Object, ByRef P_InvoiceType As Object, ByRef P_TxtNitem As Object, ByRef P_TxtAmt As Object, ByRef P_TxtTax As Object, ByRef P_TxtDis As Object, ByRef P_TxtRnd As Object, ByRef P_TxtGross As Object, ByRef P_ListGrid As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid, Optional ByRef InvoiceType As String = "SALE") As Object
        ' With errors resumed, a failing conversion or query leaves the target variable at its
        ' previous or default value and processing continues with the next statement.
        On Error Resume Next
        Dim nQpurchase As Double
        Dim nroundedvalue As Double
        Dim total_discountedamount As Double
        Dim nRateMode As Integer
        Dim returnTax0 As Double
        Dim taxPer As Double
        Dim extandTaxAmountNew As Double
        Dim mqty As Double
        Dim extandtaxamount As Double
        Dim extandtaxamount1 As Double
        Dim returnTax As Double
        Dim natax As Double
        Dim ntaxamt As Double
        Dim sSchemeFree As String = String.Empty
        Dim saveRecords As Integer
        Dim longRateForcal As Object
        Dim returnCheckCount As Double
        Dim StrTxt As String = String.Empty
        Dim StrMultiDisc As Object
        Dim vv2 As String = String.Empty
        Dim nSno As Integer
        Dim ntaxdiscTotal As Double
        Dim nDisOnTotalAmt As Double
        Dim totaldi As Double
        Dim totaldiscount As Double
        Dim ndisrate As Integer
        Dim ntaxdisc As Double
        Dim nderivedpamount As Double
        Dim stockDisc As Object
        Dim nDiscount As Double
        Dim nBonus As Double
        Dim ogfree As Double
        Dim sBonus As Object
        Dim sDisc As Object
        Dim strTaxplanCode As String = String.Empty
        Dim n1pno1 As Long
        Dim oldprodname As String = String.Empty
        Dim oldpartial As String = String.Empty
        Dim sSoNo As String = String.Empty
        Dim newordersamount As Double
        Dim PrevOrdNo As Object
        Dim AvoidRepeat As Integer
        Dim StrOIN As Object
        Dim StrOrdNo As String = String.Empty
        Dim c1 As Integer
        Dim totamount As Double
        Dim c As Integer
        Dim NewRecord As Integer
        Dim nItemCount As Integer
        Dim newExpDate As Date
        Dim pFirst As Integer
        Dim strDiscOnFree As String = String.Empty
        Dim taxableAmt As Double
        Dim taxableRate As Double
        Dim ncforcalc As Double
        Dim nfree As Double
        Dim distributedrate As Double
        Dim sCatCode As String = String.Empty
        Dim Rs As ADODB.Recordset = New ADODB.Recordset
        Dim Rs1 As ADODB.Recordset = New ADODB.Recordset
        Dim strSql As String = String.Empty
        ' Reads Parameter once. AutoSchemeSaleFrom later selects where the scheme comes from (2
        ' means Sk_PartyProductScheme). The near-expiry day count read here is replaced by the
        ' form's Text1 value after selection.
        strSql = "Select * From Parameter"
        Rs.Open(strSql, G_Con,
                ADODB.CursorTypeEnum.adOpenDynamic,
                ADODB.LockTypeEnum.adLockUnspecified)
        Dim NewCheck1 As Integer
        NewCheck1 = CInt(Rs.Fields("AutoSchemeSaleFrom").Value)
        Dim d_nearexpiry As Double
        d_nearexpiry = CDbl(Rs.Fields("nearexpirydays").Value)
        Dim iNegativeBilling As Integer
        If Rs.Fields("negativebilling").Value = True Then
            iNegativeBilling = 1
        Else
            iNegativeBilling = 0
        End If
        Dim iMultiDiscount As Integer
        If Rs.Fields("multidiscount").Value = True Then
            iMultiDiscount = 1
        Else
            iMultiDiscount = 0
        End If
        Rs.Close()
        Dim StrParameterAns As String = String.Empty
        Dim StrBExpireNegative As String = String.Empty
        Dim StrTempProductcondition As String = String.Empty
        Dim StrTempWhereAllOrderIn As String = String.Empty
        Dim bFliter As Boolean = False
        Dim drr As DataRow()
        ' A positive SHOWALLORDEROUT value makes the order query list full ordered quantities
        ' instead of only the unreleased remainder.
        drr = GetParameter2DataTable("fieldname1='SHOWALLORDEROUT'", False, 0, False)
        If drr.Length > 0 Then
            If IsDBNull(drr(0).Item("fieldvalue1").ToString) Then
                bFliter = True
            Else
                If CDbl(drr(0).Item("fieldvalue1").ToString) > 0 Then
                    bFliter = True
                End If
            End If
        End If
        Dim NewStrTempProductCol As String = String.Empty
        Dim NewStrTempDynamicAnd As String = String.Empty
        Dim NewAns As String = String.Empty
        ' A COMPANYORDERBATCH row with value 1 switches to batch mode. The order query then also
        ' returns the line's batch number, and the line tax falls back to the product purchase tax
        ' when blank or null. Stock lookup later uses that batch.
        Rs.Open("select FieldName1 from parameter2 where FieldName1='COMPANYORDERBATCH' and FieldValue1=1",
         G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)

        Dim BlnPOCVATIN As Boolean
        BlnPOCVATIN = False
        If Rs.RecordCount > 0 Then
            BlnPOCVATIN = True
        End If
        Rs.Close()
        ' In show-all mode, Qty is the ordered quantity and every line is listed. Otherwise Qty is
        ' quantity minus ReleaseQty, and only lines with something left to release are listed. The
        ' "|SL|" prefix is added to the option label only in show-all mode.
        If bFliter Then
            NewStrTempProductCol = " companyorderdetail.quantity  As Qty"
            NewStrTempDynamicAnd = " "
            NewAns = "|SL|SHOW ALL ORDERS IN FUTURE"
        Else
            NewStrTempProductCol = " (companyorderdetail.quantity-companyorderdetail.ReleaseQty) As Qty "
            NewStrTempDynamicAnd = " And companyorderdetail.quantity > companyorderdetail.ReleaseQty "
            NewAns = "SHOW ALL ORDERS IN FUTURE"
        End If
        StrTempWhereAllOrderIn = ""
        If BlnPOCVATIN = True Then
            ' The date is embedded as an Access #MM/dd/yyyy# literal. Rows are sorted by order
            ' number, so equal order numbers arrive together for the consecutive-repeat check in
            ' the collection loop below.
            StrTempWhereAllOrderIn = "SELECT product.pname, " & NewStrTempProductCol & ", companyorderdetail.free,  companyorder.sno, format(companyorder.date,'dd/MM/yy'),product.Pno1 As Pno1," &
                                                   "iif(Ltrim(Rtrim(companyorderdetail.taxper)) = '' or companyorderdetail.taxper is Null,Product.PURCHASETAX,companyorderdetail.taxper) ," &
                                                   " Product.Groupname,Product.Company,format(companyorderdetail.rate,'########.00#######')  ,companyorderdetail.batchno" &
                                                   " FROM (companyorder INNER JOIN companyorderdetail ON companyorder.sno = companyorderdetail.sno) INNER JOIN product ON companyorderdetail.pno1 = product.pno1 " &
                                                   " Where companyorder.Pcode = (" & Val(P_PCODE) & ") And companyorder.[date] <= #" & Format(P_Date, "MM/dd/yyyy") & "# " & NewStrTempDynamicAnd & " Order By companyorder.Sno asc"
        Else
            StrTempWhereAllOrderIn = "SELECT product.pname, " & NewStrTempProductCol & ", companyorderdetail.free,  companyorder.sno, format(companyorder.date,'dd/MM/yy'),product.Pno1 As Pno1,Product.PURCHASETAX , Product.Groupname,Product.Company,format(companyorderdetail.rate,'########.00#######') " &
                                                     "FROM (companyorder INNER JOIN companyorderdetail ON companyorder.sno = companyorderdetail.sno) INNER JOIN product ON companyorderdetail.pno1 = product.pno1 " &
                                                     " Where companyorder.Pcode = (" & Val(P_PCODE) & ") And companyorder.[date] <= #" & Format(P_Date, "MM/dd/yyyy") & "# " & NewStrTempDynamicAnd & " Order By companyorder.Sno asc"
        End If
        If BlnPOCVATIN = True Then
            ' Header, width and alignment lists are positional against the query columns. The
            ' width-1 entries line up with Pno1, Groupname and Company, which are still read back
            ' later by grid column index. Batch mode adds one more entry to each list.
            StrParameterAns = "Product NAME,QTY,FREE,ORD NO,DATE,,P.TAX,,,RATE" & UCase(batchName) & ""
            StrTempProductcondition = "3000,800,800,1000,900,1,1100,1,1,1100,1500,1500"
            StrBExpireNegative = "1,7,7,1,1,1,1,1,1,7,1,1"
        Else
            StrParameterAns = "Product NAME,QTY,FREE,ORD NO,DATE,,P.TAX,,,RATE"
            StrTempProductcondition = "3000,800,800,1000,900,1,1100,1,1,1100,1500"
            StrBExpireNegative = "1,7,7,1,1,1,1,1,1,7,1"
        End If
        ' The FIFO/SINGLE batch choice comes back in MSHFlexGrid3 rows 1 and 2. The three options
        ' in NewStrTempIncDispRateInBatch come back in MSHFlexGrid4 rows 1–3, in the same order.
        Dim NewStrTempRadCriteria As String = "|SL|FIFO BATCH,SINGLE BATCH"
        Dim StrTempCol As String = "SELECT"
        Dim StrTempWidth As String = "3000"
        Dim StrTempFixed As String = "1"

        Dim NewStrTempIncDispRateInBatch As String = "EXCLUDE NEAR EXPIRY,TAX INCLUSIVE RATE," & NewAns
        Dim StrTempHeader As String = "SELECT"
        Dim StrTempHeaderWidth As String = "3500"
        Dim StrTempHeaderFixed As String = "1"

        Dim all_Prod_OnOff As String = String.Empty

        Sk_LoadCusparty(StrTempWhereAllOrderIn, 0, StrParameterAns, StrTempProductcondition,
                            StrBExpireNegative, 1, G_Con, 1, all_Prod_OnOff, "USE LAST BATCH", Nothing, 0, Nothing, Nothing,
                            Nothing, 0, Nothing, NewStrTempRadCriteria, 1, StrTempCol, StrTempWidth, StrTempFixed, 2,
                            G_Con, NewStrTempIncDispRateInBatch, 1, StrTempHeader, StrTempHeaderWidth, StrTempHeaderFixed, 1,
                            G_Con, "", 0, 0, 0, 0, 0, 0, 0, False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", False, 0, "1:N",
                            Nothing, Nothing, Nothing, Nothing, "Select The Range", "")

        Dim blnDispSpaceAndDisplirase As Boolean
        Dim bm As Double
        Dim nVarCheck1 As Double
        Dim nVarCheck2 As Double
        Dim nVarCheck3 As Double
        Dim blnUseOrderRate As Boolean
        Dim natchno As String
        Dim nExpdate As String
        Dim strRate As String
        Dim rfQty As Double
        Dim rfTrade As Double
        Dim rfSale As Double
        Dim nTaxValue As Single
        Dim ExtandtaxAmountNew1 As Double
        Dim nDisValue As Double
        Dim inRatewithTax As Double
        Dim lFM As Double

        ' When the form's reject checkbox is unchecked, or its grid holds only the header row,
        ' nothing is imported and the function exits without setting a return value.
        If SK_FrmCusparty.cbCheckReject.CheckState = CheckState.Unchecked Then
            SK_FrmCusparty.Close()
            Exit Function
        End If
        If SK_FrmCusparty.MSHFlexGrid1.Rows = 1 Then
            SK_FrmCusparty.Close()
            Exit Function
        End If
        ' When both batch rows are ticked, row 2 wins because it is checked last.
        If SK_FrmCusparty.MSHFlexGrid3.TextMatrix(1, 1) = 1 Then pFirst = 1
        If SK_FrmCusparty.MSHFlexGrid3.TextMatrix(2, 1) = 1 Then pFirst = 2
        ' The "exclude near expiry" option moves the stock expiry cutoff forward. For example,
        ' P_Date 1 March with 30 in Text1 gives 31 March, so batches expiring on or before that
        ' date are skipped. Without the option, the cutoff is P_Date itself.
        d_nearexpiry = Val(SK_FrmCusparty.Text1.Text)
        If SK_FrmCusparty.MSHFlexGrid4.TextMatrix(1, 1) = 1 Then
            newExpDate = (DateAdd(DateInterval.Day, Val(d_nearexpiry), P_Date))
            newExpDate = Format(newExpDate, "dd/MM/yyyy")
        Else
            newExpDate = Format(CDate(P_Date), "dd/MM/yyyy")
        End If
        blnDispSpaceAndDisplirase = False
        ' The "tax inclusive rate" option causes each rate to be passed through
        ' Sk_RateWithoutTax_250310 before use.
        If SK_FrmCusparty.MSHFlexGrid4.TextMatrix(2, 1) = 1 Then
            blnDispSpaceAndDisplirase = True
        End If
        Dim all_Prod_in As Integer
        ' The "show all orders" choice (row 3) is stored as 0 or 1 in parameter2 under
        ' SHOWALLORDERIN. An existing row with a non-null value is updated. A missing row, or one
        ' whose value is null, leads to an insert.
        If Val(SK_FrmCusparty.MSHFlexGrid4.TextMatrix(3, 1)) = 0 Then
            all_Prod_in = 0
        Else
            all_Prod_in = 1
        End If

        StrTempWhereAllOrderIn = "select * from parameter2 where Ucase(fieldname1)='SHOWALLORDERIN'"
        Dim Recparameter2 As ADODB.Recordset = New ADODB.Recordset
        Recparameter2.Open(StrTempWhereAllOrderIn, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
        If Recparameter2.RecordCount > 0 Then
            If IsDBNull(Recparameter2.Fields("fieldvalue1").Value) Then
                StrTempWhereAllOrderIn = "insert into parameter2(fieldname1,fieldvalue1)values('SHOWALLORDERIN'," & all_Prod_in & ")"
            Else
                StrTempWhereAllOrderIn = "update parameter2 set fieldvalue1=" & all_Prod_in & " where Ucase(fieldname1)='SHOWALLORDERIN'"
            End If
        Else
            StrTempWhereAllOrderIn = "insert into parameter2(fieldname1,fieldvalue1)values('SHOWALLORDERIN'," & all_Prod_in & ")"
        End If
        G_Con.Execute(StrTempWhereAllOrderIn)
        Recparameter2.Close()

        If SK_FrmCusparty.MSHFlexGrid1.Rows = 1 Then
            SK_FrmCusparty.Close()
            Exit Function
        End If

        nItemCount = P_ListGrid.Rows
        NewRecord = 0
        ' If any line is ticked in column 1, only ticked lines are imported (NewRecord = 5). If
        ' none are ticked, every listed line is imported.
        For c = 1 To SK_FrmCusparty.MSHFlexGrid1.Rows - 1
            If SK_FrmCusparty.MSHFlexGrid1.TextMatrix(c, 1) = 1 Then
                NewRecord = 5
                Exit For
            End If
        Next
        totamount = 0
        ' Builds StrOIN, the comma list of order numbers from column 5. Consecutive repeats are
        ' skipped via PrevOrdNo. Non-consecutive repeats are skipped by a substring search of the
        ' list built so far.
        For c1 = 1 To SK_FrmCusparty.MSHFlexGrid1.Rows - 1

            If NewRecord = 0 Or SK_FrmCusparty.MSHFlexGrid1.TextMatrix(c1, 1) = 1 Then
                StrOrdNo = Val(SK_FrmCusparty.MSHFlexGrid1.TextMatrix(c1, 5))
                If StrOrdNo <> PrevOrdNo Then
                    If StrOIN = "" Then
                        StrOIN = StrOrdNo
                    Else
                        AvoidRepeat = 0
                        AvoidRepeat = InStr(CStr(StrOIN), StrOrdNo)
                        If AvoidRepeat = 0 Then
                            StrOIN = StrOIN & "," & StrOrdNo
                        End If
                    End If
                End If
                PrevOrdNo = Val(SK_FrmCusparty.MSHFlexGrid1.TextMatrix(c1, 5))
            End If
        Next

        Dim Prd As Double = 0
        Dim Prd1 As String = String.Empty

        Dim str As Microsoft.Office.Interop.Access.Dao.Recordset
        If SK_FrmCusparty.Check1.Checked = True Then
            blnUseOrderRate = True
        End If

        ' Sums quantity × Rate over orderindetail rows of the collected orders through the DAO
        ' database. A null sum, as when no rows match, becomes 0.
        str = Db.OpenRecordset("select Sum(quantity*Rate) as Odval from orderindetail where sno in (" & StrOIN & ")", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
        If VB.IsDBNull(str.Fields("odval").Value) Then
            newordersamount = 0
        Else
            newordersamount = Val(str.Fields("odval").Value)
        End If
        natchno = String.Empty
        nExpdate = String.Empty
        strRate = String.Empty
        ' Second pass over the same selection rule. Each selected order line produces one or more
        ' invoice rows.
        For c = 1 To SK_FrmCusparty.MSHFlexGrid1.Rows - 1
            If NewRecord = 0 Or CBool(SK_FrmCusparty.MSHFlexGrid1.TextMatrix(c, 1)) Then

                ' Prd1 gathers order numbers whenever the number differs from the previous
                ' selected row. Unlike StrOIN, it does not check for non-consecutive repeats.
                sSoNo = Val(SK_FrmCusparty.MSHFlexGrid1.TextMatrix(c, 5))
                If sSoNo <> Prd Then
                    If Prd1 = "" Then
                        Prd1 = sSoNo
                    Else
                        Prd1 = Prd1 & "," & sSoNo
                    End If
                End If
                Prd = Val(SK_FrmCusparty.MSHFlexGrid1.TextMatrix(c, 5))
                ' Grid columns here follow the query order shifted by two: 2 product name, 3 qty,
                ' 4 free, 5 order no, 6 date, 7 Pno1, 8 tax code, 9 group, 10 company, 11 rate, 12
                ' batch.
                oldprodname = SK_FrmCusparty.MSHFlexGrid1.TextMatrix(c, 6)
                oldpartial = SK_FrmCusparty.MSHFlexGrid1.TextMatrix(c, 2)
                n1pno1 = Val(SK_FrmCusparty.MSHFlexGrid1.TextMatrix(c, 7))
                sCatCode = SK_FrmCusparty.MSHFlexGrid1.TextMatrix(c, 8)
                ' With usepartydetail on, a party-specific tax plan for this product, when one
                ' exists, replaces the tax code taken from the order line.
                If GetParameterDataTable("usepartydetail", False, 0) > 0 Then
                    strTaxplanCode = kmdl310308.K_Return_TaxPlan(P_PCODE, n1pno1)
                    If strTaxplanCode.Length > 0 Then
                        sCatCode = strTaxplanCode
                    End If
                End If

                sDisc = SK_FrmCusparty.MSHFlexGrid1.TextMatrix(c, 9)
                sBonus = SK_FrmCusparty.MSHFlexGrid1.TextMatrix(c, 10)
                If BlnPOCVATIN Then
                    natchno = SK_FrmCusparty.MSHFlexGrid1.TextMatrix(c, 12)
                End If
                natchno = SK_FrmCusparty.MSHFlexGrid1.TextMatrix(c, 12)
                ' nExpdate holds the order rate, not a date, formatted to two decimals. ogfree
                ' adds ordered qty and free into one billed quantity, e.g. 10 + 2 = 12.
                nExpdate = Format(Val(SK_FrmCusparty.MSHFlexGrid1.TextMatrix(c, 11)), "#######0.00")
                ogfree = Val(SK_FrmCusparty.MSHFlexGrid1.TextMatrix(c, 3)) + Val(SK_FrmCusparty.MSHFlexGrid1.TextMatrix(c, 4))
                ' These outputs are zeroed before Sk_PartyProdDis_100710 so that a value left
                ' unchanged by the call does not carry over from the previous line.
                nBonus = 0
                nDiscount = 0
                stockDisc = 0
                nderivedpamount = 0
                ntaxdisc = 0
                ndisrate = 0
                strDiscOnFree = ""

                Sk_PartyProdDis_100710(asFrm, P_PCODE, n1pno1, sDisc, sBonus, nDiscount, stockDisc, nderivedpamount, ntaxdisc,
                                       ndisrate)

                ' Invoice type 1 uses nDiscount as the discount percentage. Any other type uses
                ' stockDisc.
                If P_InvoiceType = 1 Then
                    distributedrate = nDiscount
                Else
                    distributedrate = stockDisc
                End If

                ' bm carries the discount value computed for the previous stock row further down.
                totaldiscount = bm
                totaldi = nVarCheck1
                nDisOnTotalAmt = nVarCheck2
                ntaxdiscTotal = nVarCheck3


                ' Calculate Multi discount
                nSno = 0
                vv2 = ""
                StrMultiDisc = ""
                ' With multi-discount on, the two discount parts become a string such as "5+2"
                ' (stockDisc 5, nderivedpamount 2). MultiDisc turns that string into the single
                ' rate used from here on.
                If GetParameterDataTable("multidiscount", False, 0) = True Then
                    StrMultiDisc = Val(stockDisc) + Val(totaldi) & "+" & Val(nderivedpamount) + Val(nDisOnTotalAmt)
                    vv2 = StrMultiDisc
                    distributedrate = MultiDisc(StrMultiDisc)
                End If

                ' AND binds tighter than OR, so this selects the newest stock entry for the
                ' product that either expires after the cutoff or has no expiry. TOP 1 limits the
                ' result to one batch.
                StrTxt = "Select top 1 * From Stock" _
                             & " Where Pno1 = (" & Val(n1pno1) & ")" _
                             & " And ExpDate > #" & Format(newExpDate, "MM/dd/yyyy") & "#" _
                             & " Or Pno1 = (" & Val(n1pno1) & ")" _
                             & " And ExpDate is Null Order BY entdate desc"

                ' In batch mode with a batch number, every stock row of that exact batch is read
                ' instead, with quotes doubled. The loop below can then add several rows for one
                ' order line.
                If BlnPOCVATIN Then
                    If natchno.Trim <> "" Then
                        StrTxt = "Select purchaserate,batchno,mrp,Scheme,traderate,salerate,instrate,mfgdate,expdate" &
                                   " From Stock" &
                                   " Where Pno1 = " & Val(n1pno1) & " And batchno='" & Replace(natchno.Trim, "'", "''") & "'"
                    End If
                End If
                Rs.Open(StrTxt, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)

                returnCheckCount = Rs.RecordCount
                If returnCheckCount > 0 Then
                    ' Rows are written into the grid's last row (Rows − 1), so
                    ' dmCreateGridStructureTIN runs before the loop.
                    Call dmCreateGridStructureTIN(asFrm)
                    Do While Rs.EOF = False
                        longRateForcal = ogfree
                        ncforcalc = ogfree
                        saveRecords = P_ListGrid.Rows - 1
                        P_ListGrid.TextMatrix(saveRecords, 0) = oldpartial
                        P_ListGrid.Col = 0
                        P_ListGrid.Row = saveRecords
                        P_ListGrid.CellAlignment = 1
                        ' Unless Check1 ("use order rate") is ticked, the order rate is replaced
                        ' by the batch purchase rate.
                        If Not blnUseOrderRate Then
                            nExpdate = Format(Val((Rs.Fields("purchaserate").Value).ToString), "########0.00")
                        End If
                        P_ListGrid.TextMatrix(saveRecords, 1) = Rs.Fields("Batchno").Value
                        Dim taxAmountin As Integer
                        Dim strTaxNameeee As String
                        If blnDispSpaceAndDisplirase Then
                            nExpdate = Sk_RateWithoutTax_250310(nExpdate, sCatCode, Rs.Fields("mrp").Value)
                        End If
                        strRate = pms.DecimalUpto24Num(nExpdate)
                        P_ListGrid.TextMatrix(saveRecords, 3) = strRate
                        P_ListGrid.TextMatrix(saveRecords, 2) = Format(Val((Rs.Fields("mrp").Value).ToString), "########0.00")
                        taxableAmt = Val(strRate)
                        taxableRate = Val(Format(Rs.Fields("mrp").Value, "########0.00"))
                        ' nBonus accumulates billed quantity across stock rows and lines.
                        nBonus = Val(nBonus) + Val(CStr(ncforcalc))
                        If NewCheck1 = 2 Then
                            sSchemeFree = Sk_PartyProductScheme(P_PCODE, n1pno1, ncforcalc, P_Date, 0, 0)
                        Else
                            sSchemeFree = Rs.Fields("Scheme").Value
                        End If
                        P_ListGrid.TextMatrix(saveRecords, 4) = ogfree
                        P_ListGrid.TextMatrix(saveRecords, 5) = nfree
                        ' Gross amount is billed quantity × rate, e.g. 12 × 25.00 = 300.00. A 4%
                        ' discount rate then gives natax = 12.00, written with the percentage
                        ' (column 7) and amount (column 9).
                        ntaxamt = Val(CStr(ncforcalc)) * Val(CStr(taxableAmt))
                        totamount = totamount + ntaxamt
                        P_ListGrid.TextMatrix(saveRecords, 8) = 0
                        natax = Val(ntaxamt) * Val(distributedrate) / 100
                        natax = Format(Val(natax), "########0.00")
                        P_ListGrid.TextMatrix(saveRecords, 7) = Format(Val(CStr(distributedrate)), "########0.00")
                        P_ListGrid.TextMatrix(saveRecords, 9) = Format(Val(ntaxamt), "########0.00")
                        P_ListGrid.TextMatrix(saveRecords, 12) = sCatCode
                        P_ListGrid.TextMatrix(saveRecords, 19) = ""
                        P_ListGrid.TextMatrix(saveRecords, 6) = ""
                        P_ListGrid.TextMatrix(saveRecords, 30) = ""
                        P_ListGrid.TextMatrix(saveRecords, 31) = ""
                        P_ListGrid.TextMatrix(saveRecords, 32) = ""
                        P_ListGrid.TextMatrix(saveRecords, 26) = ""
                        P_ListGrid.TextMatrix(saveRecords, 38) = n1pno1
                        P_ListGrid.TextMatrix(saveRecords, 39) = ""
                        taxAmountin = saveRecords
                        Dim nzRet1 As Integer
                        ' Column 56 holds the row's position. In Accept mode it is the row index.
                        ' In Modify mode it is txtProdPos when given, otherwise the previous row's
                        ' position + 1.
                        If asFrm.Command2.Text = "&Accept" Then
                            P_ListGrid.TextMatrix(saveRecords, 56) = taxAmountin
                        Else
                            If asFrm.Command2.Text = "&Modify" Then
                                If asFrm.txtProdPos.text <> "" Then
                                    taxAmountin = asFrm.txtProdPos.text
                                    P_ListGrid.TextMatrix(saveRecords, 56) = taxAmountin
                                Else
                                    nzRet1 = saveRecords - 1
                                    taxAmountin = P_ListGrid.TextMatrix(nzRet1, 56)
                                    taxAmountin = taxAmountin + 1
                                    P_ListGrid.TextMatrix(saveRecords, 56) = taxAmountin
                                End If
                            End If
                        End If

                        ' txtProdPos is cleared so that only the first row added uses the typed
                        ' position.
                        asFrm.txtProdPos.text = ""
                        ' Column 57 is a row status. It is blank in Accept mode. In Modify mode a
                        ' "D" row becomes "M" and anything else becomes "N".
                        If asFrm.Command2.Text = "&Accept" Then
                            P_ListGrid.TextMatrix(saveRecords, 57) = ""
                        Else
                            If P_ListGrid.TextMatrix(saveRecords, 57) = "D" Then
                                P_ListGrid.TextMatrix(saveRecords, 57) = "M"
                            Else
                                P_ListGrid.TextMatrix(saveRecords, 57) = "N"
                            End If
                        End If
                        strTaxNameeee = String.Empty
                        ' TaxCal_NET works from rate, MRP, quantity, free, discount and tax code,
                        ' also filling strTaxNameeee. Its result feeds the tax total, and the same
                        ' name is stored per product, batch and position through pmsSetTaxDetails.
                        returnTax = pms.TaxCal_NET(taxableAmt, taxableRate, ncforcalc, nfree, distributedrate, sCatCode, 0, 0, 0, 0, Val(P_ListGrid.TextMatrix(saveRecords, 39)), 0, 0, strTaxNameeee, True)
                        pmsSetTaxDetails(asFrm.pmsFrmTaxDetail_TIN, "TIN", asFrm.Text26.Text.Trim, asFrm.Text45.Text, oldpartial, n1pno1, Rs.Fields("Batchno").Value, taxAmountin, strTaxNameeee)

                        P_ListGrid.TextMatrix(saveRecords, 18) = ""
                        extandtaxamount1 = Val(ntaxdisc) * Val(CStr(ncforcalc))
                        P_ListGrid.TextMatrix(saveRecords, 22) = Format(Val(ntaxdisc), "########0.00")
                        P_ListGrid.TextMatrix(saveRecords, 13) = Format(Val((Rs.Fields("traderate").Value).ToString), "########0.00")
                        P_ListGrid.TextMatrix(saveRecords, 14) = Format(Val((Rs.Fields("salerate").Value).ToString), "########0.00")
                        P_ListGrid.TextMatrix(saveRecords, 15) = Format(Val((Rs.Fields("instrate").Value).ToString), "########0.00")
                        pms.Mytable70.Index = "taxplan1"
                        ' Despite their names, rfQty is the rate, rfTrade the billed quantity and
                        ' rfSale the free quantity. extandtaxamount is therefore rate × quantity.
                        rfQty = Val(strRate)
                        rfTrade = ncforcalc
                        rfSale = nfree
                        extandtaxamount = rfQty * rfTrade
                        ExtandtaxAmountNew1 = mqty * rfTrade
                        extandTaxAmountNew = rfQty * rfTrade
                        taxPer = Format(Val(CStr(distributedrate)), "########0.00")
                        ' Discount value is amount × percentage / 100, rounded to two places, e.g.
                        ' 300 × 4 / 100 = 12.00. A zero percentage sets bm and nTaxValue to 0.
                        If taxPer <> 0 Then

                            bm = Val(Format(extandtaxamount * taxPer / 100, "########0.00"))

                        Else
                            nTaxValue = 0
                            bm = nTaxValue
                            nDisValue = Val(Format(Val(CStr(bm)), "########0.00"))

                        End If

                        lFM = Val(Format(Val((Rs.Fields("mrp").Value).ToString), "########0.00"))
                        ' Tax from pms.TaxCal is shown in Text35 and the gross amount in Text9,
                        ' both formatted to two decimals.
                        returnTax0 = pms.TaxCal(rfQty, lFM, rfTrade, rfSale, nTaxValue, sCatCode, 0, 0, nDisValue, 0, 0, 0, 0)
                        asFrm.Text35.Text = Format(returnTax0, "########0.00")
                        asFrm.Text9.Text = Format(extandtaxamount, "########0.00")
                        ' Rate with tax spreads amount + tax − discount over billed and free
                        ' units, e.g. (300 + 15 − 0) / (12 + 0) = 26.25.
                        If nRateMode <> 0 Then
                            inRatewithTax = (ExtandtaxAmountNew1 + returnTax0 - nDisValue) / (rfTrade + rfSale)
                        Else
                            inRatewithTax = (extandtaxamount + returnTax0 - nDisValue) / (rfTrade + rfSale)
                        End If
                        ' With zero quantity and zero free there are no units to divide over. Tax
                        ' is then taken for a single unit, and rate with tax becomes rate plus
                        ' that tax.
                        If inRatewithTax = 0 And (rfTrade = 0 And rfSale = 0) Then
                            returnTax0 = pms.TaxCal(rfQty, lFM, 1, 0, nTaxValue, sCatCode, 0, 0, nDisValue, 0, 0, 0, 0)
                            inRatewithTax = rfQty + returnTax0
                        End If
                        inRatewithTax = inRatewithTax
                        ' Column 34 is the tax, 16 the rate with tax (2–4 decimals), and 17 that
                        ' rate times billed plus free units.
                        P_ListGrid.TextMatrix(saveRecords, 34) = Format(Val(returnTax0), "########0.00")
                        P_ListGrid.TextMatrix(saveRecords, 16) = Format(inRatewithTax, "########0.00##")
                        P_ListGrid.TextMatrix(saveRecords, 17) = Format((rfTrade + rfSale) * inRatewithTax, "########0.00")
                        P_ListGrid.TextMatrix(saveRecords, 21) = ""
                        P_ListGrid.TextMatrix(saveRecords, 18) = ""
                        P_ListGrid.TextMatrix(saveRecords, 10) = Rs.Fields("mfgdate").Value
                        P_ListGrid.TextMatrix(saveRecords, 11) = Rs.Fields("expdate").Value
                        P_ListGrid.TextMatrix(saveRecords, 27) = "0.00"
                        P_ListGrid.TextMatrix(saveRecords, 22) = "0.00"
                        P_ListGrid.TextMatrix(saveRecords, 13) = "0.00"
                        P_ListGrid.TextMatrix(saveRecords, 250) = "0.00"
                        ' Each stock row adds one item and its gross, tax and discount to the form
                        ' totals. Every total is reformatted to two decimals after the addition.
                        P_TxtNitem.Text = Val(P_TxtNitem.Text) + 1
                        P_TxtAmt.Text = Val(P_TxtAmt.Text) + Val(ntaxamt)
                        P_TxtAmt.Text = Format(Val(P_TxtAmt.Text), "########0.00")
                        P_TxtTax.Text = Val(P_TxtTax.Text) + Val(returnTax)
                        P_TxtTax.Text = Format(Val(P_TxtTax.Text), "########0.00")
                        P_TxtDis.Text = Val(P_TxtDis.Text) + Val(natax)
                        P_TxtDis.Text = Format(Val(P_TxtDis.Text), "########0.00")
                        ' The batch's stock is adjusted by billed plus free quantity, e.g. 12 + 2
                        ' = 14, with mode 2.
                        asUpdateFakeStockQuantity(Val(n1pno1), Rs.Fields("Batchno").Value, Val(CStr(ncforcalc)) + Val(CStr(nfree)), 2)
                        ' Net is rounded to a whole number: 1234.30 gives Fix 1234, and 1234.5
                        ' exceeds the net, so it drops back to 1234.00 with round-off −0.30.
                        ' 1234.70 gives 1234.5, not above the net, so it moves to 1235.00 with
                        ' +0.30. A fraction of exactly .5 rounds up.
                        total_discountedamount = Val(P_TxtAmt.Text) + Val(P_TxtTax.Text) - Val(P_TxtDis.Text)
                        nroundedvalue = Fix(Val(total_discountedamount))
                        nroundedvalue = nroundedvalue + 0.5
                        If Val(nroundedvalue) > Val(total_discountedamount) Then
                            nroundedvalue = nroundedvalue - 0.5
                        Else
                            nroundedvalue = nroundedvalue + 0.5
                        End If
                        P_TxtGross.Text = Format(Val(nroundedvalue), "###0.00")
                        P_TxtRnd.Text = Val(nroundedvalue) - Val(total_discountedamount)
                        P_TxtRnd.Text = Format(Val(P_TxtRnd.Text), "########0.00")
                        nItemCount = nItemCount + 1


                        ' A positive nQpurchase stops after the first stock row of the current
                        ' line.
                        If Val(nQpurchase) > 0 Then
                            Exit Do
                        End If
                        Rs.MoveNext()
                    Loop
                    Rs.Close()
                End If
            End If
        Next

        ' The selection form is closed and the distinct order numbers (for example "101,102") are
        ' returned.
        SK_FrmCusparty.Close()
        Sk_GetPartyOrderDetail_100710_Grid_Tin = StrOIN
    End Function
End Module
