' Turns a party's pending company orders into lines on a purchase grid. It reads settings from
' Parameter and parameter2, then queries companyorder, companyorderdetail and product for the
' party up to the bill date. Those lines go to the SK_FrmCusparty picker through Sk_LoadCusparty.
' The options chosen there (near-expiry exclusion, tax-inclusive rate, order rate, show-all)
' decide how each picked line looks up a Stock batch, whose rates and dates fill a row of the
' caller's P_ListGrid. Running item, amount, tax, discount, gross and round-off figures are
' written into the caller's text boxes. It returns the comma list of chosen order numbers, or
' Nothing when no order is pending or nothing is picked.
Imports ADODB

Partial Module Module15000
    ''' <summary>
    ''' Every control argument is an Object used late-bound (rows, set_Textmatrix, Text, Command2,
    ''' txtProdPos), so the caller must pass a grid and form that expose those members. The
    ''' InvoiceType argument is not read in this body.
    ''' </summary>
    Public Function Sk_GetPartyOrderDetail_100710_Grid_Pur(ByVal asFrm As Object, ByVal P_PCODE As Object, ByVal P_Date As Object, ByVal P_InvoiceType As Object, ByVal P_TxtNitem As Object, ByVal P_TxtAmt As Object, ByVal P_TxtTax As Object, ByVal P_TxtDis As Object, ByVal P_TxtRnd As Object, ByVal P_TxtGross As Object, ByVal P_ListGrid As Object, Optional ByVal InvoiceType As String = "SALE") As Object
        ' Under Resume Next, a failing statement is skipped and execution carries on. A missing
        ' field, a non-numeric grid cell or an empty recordset therefore leaves variables at their
        ' earlier values instead of stopping the import.
        On Error Resume Next
        Dim TmpVsellrateVal As Double
        Dim TmpRound, TmpGrossRound As Double
        Dim TaxInclusive As Integer
        Dim TaxRateVariable As Double
        Dim iNegative As Double
        Dim PurTaxPer As Double
        Dim TmpAmtFree As Double
        Dim TmpIncRate As Double
        Dim TmpAmtFree_Perqty As Double
        Dim Value_5 As Double
        Dim TaxAmtin As Double
        Dim TmpTax As Double
        Dim TQty As Double
        Dim iScheme As String = String.Empty
        Dim j As Integer
        Dim ValNewRate As Double
        Dim RecCount As Integer
        Dim tStrSql As String = String.Empty
        Dim MultiDiscount As String = String.Empty
        Dim ScheStr As String = String.Empty
        Dim TDisOnAdd1Add2, bMMrp, Value_4, Value_3, TmpBrate As Double
        Dim SPriceRate As String = String.Empty
        Dim TaxAfterDis, TmpFree As Double
        Dim Value_7, Value_6, Value_8 As Object
        Dim TWithdis, OrdDetQty_P As Double
        Dim GroupName, TaxPlan1, ProdCode As Object
        Dim ProdName As String = String.Empty
        Dim OrderNo As String = String.Empty
        Dim OrderDate As Object
        Dim TmpOrd As Object = Nothing
        Dim TmpOrdList As Object = Nothing
        Dim TmpSp As Object
        Dim TotVal As Double
        Dim TmpOrdHead As Object = Nothing
        Dim FlgOrderNo As Integer
        Dim TmpOrdNO As Object
        Dim k As Integer
        Dim TmpPqty As Double
        Dim i, CheckCusPartyReject, FlexRow As Integer
        Dim ValidFrom As Date
        Dim TmpTaxOnMrp As Object
        Dim shortword1Ty As String = String.Empty
        Dim shortword1Hlen As String = String.Empty
        Dim shortword1 As String = String.Empty
        Dim shortCap As String = String.Empty
        Dim shortwordTy As String = String.Empty
        Dim shortwordHlen As String = String.Empty
        Dim shortword As String = String.Empty
        Dim FunctionKeys As String = String.Empty
        Dim HColHidden As String = String.Empty
        Dim HColAlign As String = String.Empty
        Dim AcceptType As String = String.Empty
        Dim aqq As String = String.Empty
        Dim iNegBill As Integer
        Dim AutoSchemeSaleFrom, nearexpirydays As Object
        Dim bMultiDisc As Double
        Dim SRsDb As Microsoft.Office.Interop.Access.Dao.Recordset
        Dim tmpAQ As ADODB.Recordset = New ADODB.Recordset

        ' Only the first Parameter row is read. AutoSchemeSaleFrom and nearexpirydays are kept as
        ' Objects and used later; nearexpirydays can be overridden from the picker form.
        tmpAQ.Open("Select AutoSchemeSaleFrom,nearexpirydays,negativebilling,multidiscount From Parameter", G_Con, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockUnspecified)
        AutoSchemeSaleFrom = tmpAQ.Fields("AutoSchemeSaleFrom").Value
        nearexpirydays = tmpAQ.Fields("nearexpirydays").Value
        ' Val returns a Double and True converts to -1, so iNegBill becomes 1 only when the
        ' field's text is the number -1, the value Access stores for a true Yes/No field.
        If Val(tmpAQ.Fields("negativebilling").Value.ToString) = True Then
            iNegBill = 1
        Else
            iNegBill = 0
        End If
        ' Any non-zero multidiscount value sets bMultiDisc to 1. Zero, or text that Val reads as
        ' 0, gives 0.
        If Val(tmpAQ.Fields("multidiscount").Value.ToString) <> 0 Then
            bMultiDisc = 1
        Else
            bMultiDisc = 0
        End If
        tmpAQ.Close()

        Dim THRate, THMrp, TmpQty As Double
        Dim TmpFreeQty As Double
        Dim TmpPurTax As Single
        Dim TaxPlan As String
        Dim SaleInC As Integer
        Dim HshowAllOrders, CompanyBatchVar As Boolean
        Dim BatchNo As String = String.Empty

        CompanyBatchVar = False
        HshowAllOrders = False

        ' SHOWALLORDEROUT is on when its row exists and its value is either null or greater than
        ' 0. No row, or a value of 0 or below, leaves it off.
        aqq = "select fieldname1, fieldvalue1 from parameter2 where Ucase(fieldname1)='SHOWALLORDEROUT'"
        tmpAQ.Open(aqq, G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
        If tmpAQ.RecordCount > 0 Then
            If IsDBNull(tmpAQ.Fields("fieldvalue1").Value) = True Then
                HshowAllOrders = True
            ElseIf tmpAQ.Fields("fieldvalue1").Value > 0 Then
                HshowAllOrders = True
            End If
        End If
        tmpAQ.Close()

        Dim CompanyQtyAdd As String = String.Empty
        Dim CompanyQtyAnd As String = String.Empty
        Dim ShowAllorder As String = String.Empty

        ' A COMPANYORDERBATCH row with value 1 switches to the batch-aware order query and to an
        ' extra batch column in the picker.
        tmpAQ.Open("select FieldName1 from parameter2 where FieldName1='COMPANYORDERBATCH' and FieldValue1=1", G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
        If tmpAQ.RecordCount > 0 Then
            CompanyBatchVar = True
        End If
        tmpAQ.Close()

        ' With show-all on, Qty is the full ordered quantity and fully released lines still
        ' appear. Otherwise Qty is what remains, for example 50 ordered minus 20 released gives
        ' 30, and lines with nothing left are filtered out. The caption passed to the picker gets
        ' a "|SL|" prefix only in the show-all case.
        If HshowAllOrders Then
            CompanyQtyAdd = " companyorderdetail.quantity  As Qty"
            CompanyQtyAnd = " "
            ShowAllorder = "|SL|SHOW ALL ORDERS IN FUTURE"
        Else
            CompanyQtyAdd = " (companyorderdetail.quantity-companyorderdetail.ReleaseQty) As Qty "
            CompanyQtyAnd = " And companyorderdetail.quantity > companyorderdetail.ReleaseQty "
            ShowAllorder = "SHOW ALL ORDERS IN FUTURE"
        End If

        Dim CompanyQty As String
        CompanyQty = ""
        ' The batch query takes the order line's own taxper and falls back to Product.PURCHASETAX
        ' when it is blank or null. It also adds batchno as an eleventh column. Dates go in as
        ' #MM/dd/yyyy# literals, the form Access SQL expects whatever the locale. Lines are
        ' ordered by order number ascending.
        If CompanyBatchVar = True Then
            CompanyQty = "SELECT product.pname, " & CompanyQtyAdd & ", companyorderdetail.free,  companyorder.sno, format(companyorder.date,'dd/MM/yy'),product.Pno1 As Pno1,iif(Ltrim(Rtrim(companyorderdetail.taxper)) = '' or companyorderdetail.taxper is Null,Product.PURCHASETAX,companyorderdetail.taxper) , Product.Groupname,Product.Company,format(companyorderdetail.rate,'########.00#######') ,companyorderdetail.batchno FROM (companyorder INNER JOIN companyorderdetail ON companyorder.sno = companyorderdetail.sno) INNER JOIN product ON companyorderdetail.pno1 = product.pno1  Where companyorder.Pcode = (" & Val(P_PCODE) & ") And companyorder.[date] <= #" & Format(CDate(P_Date), "MM/dd/yyyy") & "# " & CompanyQtyAnd & " Order By companyorder.Sno asc"
        Else
            CompanyQty = "SELECT product.pname, " & CompanyQtyAdd & ", companyorderdetail.free,  companyorder.sno, format(companyorder.date,'dd/MM/yy'),product.Pno1 As Pno1,Product.PURCHASETAX , Product.Groupname,Product.Company,format(companyorderdetail.rate,'########.00#######') FROM (companyorder INNER JOIN companyorderdetail ON companyorder.sno = companyorderdetail.sno) INNER JOIN product ON companyorderdetail.pno1 = product.pno1  Where companyorder.Pcode = (" & Val(P_PCODE) & ") And companyorder.[date] <= #" & Format(CDate(P_Date), "MM/dd/yyyy") & "# " & CompanyQtyAnd & " Order By companyorder.Sno asc"
        End If

        RecCount = 0
        ' A static cursor is used so RecordCount gives a real count for the empty check below.
        tmpAQ.Open(CompanyQty, G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
        RecCount = tmpAQ.RecordCount

        Dim Select_SP_name As String
        Dim CheckSetReject As Boolean
        Dim RsParam As ADODB.Recordset
        Dim PAdd1Exc As Double
        Dim TPurRate As Double
        Dim TPurRateOUT As Double
        Dim PurRate As Double
        Dim T_Paty As String
        Dim SPriceHEdit As Boolean
        Dim PriceRate, FinalRate As String
        Dim Rs_Tpuramt_Rate, Rs_TPurAmt_Free_without, Rs_TpurAmt_Free As Double
        Dim TmpTaxPer As Single
        Dim TmpTaxIncPur, bTmpTax As Double

        ' With no pending lines the user only sees a message, and the function ends returning
        ' Nothing.
        If Not RecCount > 0 Then
            MsgBox("No. Pending Purchase Order ", MsgBoxStyle.Information)
        Else
            tmpAQ.Close()
            tmpAQ = New ADODB.Recordset
            If CompanyBatchVar Then
                ' Header, width and flag lists follow the query's column order. The batch variant
                ' adds a heading taken from batchName() for the batchno column.
                AcceptType = "Product NAME,QTY,FREE,ORD NO,DATE,,P.TAX,,,RATE," & UCase(batchName()) & ""
                HColAlign = "3000,800,800,1000,900,1,1100,1,1,1100,1500,1500"
                HColHidden = "1,7,7,1,1,1,1,1,1,7,1,1"
            Else
                AcceptType = "Product NAME,QTY,FREE,ORD NO,DATE,,P.TAX,,,RATE"
                HColAlign = "3000,800,800,1000,900,1,1100,1,1,1100,1500"
                HColHidden = "1,7,7,1,1,1,1,1,1,7,1"
            End If
            FunctionKeys = "|SL|FIFO BATCH,SINGLE BATCH"
            shortword = "SELECT"
            shortwordHlen = "3000"
            shortwordTy = "1"
            shortCap = "EXCLUDE NEAR EXPIRY,TAX INCLUSIVE RATE," & ShowAllorder
            shortword1 = "SELECT"
            shortword1Hlen = "3500"
            shortword1Ty = "1"
            Select_SP_name = String.Empty
            ' Everything after this call reads the user's choices from SK_FrmCusparty's grids,
            ' Text1, Check1 and cbCheckReject. That form must therefore still hold them when the
            ' call returns.
            Sk_LoadCusparty(CompanyQty, 0, AcceptType, HColAlign, HColHidden, 1, G_Con, 1, Select_SP_name, "USE ORD. RATE", Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, FunctionKeys, 1, shortword, shortwordHlen, shortwordTy, 2, G_Con, shortCap, 1, shortword1, shortword1Hlen, shortword1Ty, 1, G_Con, "", 0, 0, 0, 0, 0, 0, 0, False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", Nothing, Nothing, Nothing, Nothing, "Select The Range", "")

            ' An unchecked cbCheckReject is handled as a cancel, and a grid holding only its
            ' header row means nothing to import. Both close the form and return Nothing.
            If SK_FrmCusparty.cbCheckReject.CheckState = System.Windows.Forms.CheckState.Unchecked Then
                SK_FrmCusparty.Close()
            ElseIf SK_FrmCusparty.MSHFlexGrid1.Rows = 1 Then
                SK_FrmCusparty.Close()
            Else
                ' Two option rows of MSHFlexGrid3 set TmpTaxOnMrp. If both are ticked, the second
                ' assignment wins and the value is 2.
                If CDbl(SK_FrmCusparty.MSHFlexGrid3.get_TextMatrix(1, 1)) = 1 Then
                    TmpTaxOnMrp = 1
                End If
                If CDbl(SK_FrmCusparty.MSHFlexGrid3.get_TextMatrix(2, 1)) = 1 Then
                    TmpTaxOnMrp = 2
                End If
                ' The day count typed in Text1 replaces the nearexpirydays value read from
                ' Parameter.
                nearexpirydays = Val(SK_FrmCusparty.Text1.Text)
                ' When near-expiry exclusion is ticked, ValidFrom is the bill date plus that many
                ' days. For example, a bill date of the 1st with 30 days gives the 31st. The Stock
                ' query then skips batches expiring on or before ValidFrom. Otherwise ValidFrom is
                ' the bill date itself. The Format round trip drops any time part.
                If CDbl(SK_FrmCusparty.MSHFlexGrid4.get_TextMatrix(1, 1)) = 1 Then
                    ValidFrom = DateAdd(DateInterval.Day, Val(nearexpirydays), CDate(P_Date))
                    ValidFrom = CDate(Format(ValidFrom, "dd/MM/yyyy"))
                Else
                    ValidFrom = CDate(Format(CDate(P_Date), "dd/MM/yyyy"))
                End If

                CheckSetReject = False
                ' The second option row asks for order rates to be treated as tax-inclusive. Each
                ' rate is then passed through Sk_RateWithoutTax_250310 before use.
                If CDbl(SK_FrmCusparty.MSHFlexGrid4.get_TextMatrix(2, 1)) = 1 Then
                    CheckSetReject = True
                End If

                ' The third option row (show all orders in future) is saved as 0 or 1 under
                ' SHOWALLORDERIN.
                If Val(SK_FrmCusparty.MSHFlexGrid4.get_TextMatrix(3, 1)) = 0 Then
                    SaleInC = 0
                Else
                    SaleInC = 1
                End If
                aqq = "select * from parameter2 where Ucase(fieldname1)='SHOWALLORDERIN'"
                RsParam = New ADODB.Recordset
                RsParam.Open(aqq, G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
                ' An existing row with a non-null value is updated. A missing row, or one whose
                ' value is null, leads to an insert.
                If RsParam.RecordCount > 0 Then
                    If IsDBNull(RsParam.Fields("fieldvalue1").Value) Then
                        aqq = "insert into parameter2(fieldname1,fieldvalue1)values('SHOWALLORDERIN'," & SaleInC & ")"
                    Else
                        aqq = "update parameter2 set fieldvalue1=" & SaleInC & " where Ucase(fieldname1)='SHOWALLORDERIN'"
                    End If
                Else
                    aqq = "insert into parameter2(fieldname1,fieldvalue1)values('SHOWALLORDERIN'," & SaleInC & ")"
                End If
                Dim TmpNet, TMrptourate As Double
                G_Con.Execute(aqq)
                RsParam.Close()

                ' The row count is checked again after the parameter write; a header-only grid
                ' closes the form without importing.
                If SK_FrmCusparty.MSHFlexGrid1.Rows = 1 Then
                    SK_FrmCusparty.Close()
                Else
                    ' FlexRow starts at the caller's current row count and grows by one for every
                    ' line written.
                    FlexRow = P_ListGrid.rows

                    CheckCusPartyReject = 0
                    ' If any row is ticked in column 1, only ticked rows are imported. With no
                    ' ticks every row passes this filter, but T_Paty stays empty below, so nothing
                    ' is imported.
                    For i = 1 To SK_FrmCusparty.MSHFlexGrid1.Rows - 1
                        If CDbl(SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(i, 1)) = 1 Then
                            CheckCusPartyReject = 5
                            Exit For
                        End If
                    Next

                    TmpPqty = 0
                    T_Paty = String.Empty
                    ' OrderNo collects distinct order numbers from column 5. A number equal to the
                    ' previous row's is skipped, and InStr skips one already present in the list,
                    ' so rows for orders 12, 12, 15 yield "12,15".
                    For k = 1 To SK_FrmCusparty.MSHFlexGrid1.Rows - 1
                        If CheckCusPartyReject = 0 Or CDbl(SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(k, 1)) = 1 Then
                            TmpOrdNO = Val(SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(k, 5))
                            If TmpOrdNO <> TmpOrdHead Then
                                If OrderNo = "" Then
                                    OrderNo = CStr(TmpOrdNO)
                                Else
                                    FlgOrderNo = 0
                                    FlgOrderNo = InStr(OrderNo, CStr(TmpOrdNO))
                                    If FlgOrderNo = 0 Then
                                        OrderNo = OrderNo & "," & TmpOrdNO
                                    End If
                                End If
                            End If
                            TmpOrdHead = Val(SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(k, 5))
                        End If

                        ' T_Paty is only tested for emptiness. Concatenating the names of ticked
                        ' rows just records whether at least one row was ticked.
                        If CDbl(SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(k, 1)) = 1 Then
                            T_Paty &= SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(k, 2)
                        End If
                    Next

                    ' No ticked row: the form is closed and the function returns Nothing.
                    If T_Paty = "" Then
                        SK_FrmCusparty.Close()
                    Else
                        ' Check1 keeps the order's own rate from grid column 11. Without it, each
                        ' line's rate is replaced by the stock batch's purchaserate.
                        If SK_FrmCusparty.Check1.Checked Then
                            SPriceHEdit = True
                        End If
                        ' TotVal is the sum of quantity times Rate over the chosen order numbers,
                        ' read through the DAO Db connection. A null sum, as when no detail rows
                        ' match, becomes 0.
                        SRsDb = Db.OpenRecordset("select Sum(quantity*Rate) as Odval from orderindetail where sno in (" & OrderNo & ")", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
                        If Not IsDBNull(SRsDb.Fields("odval").Value) Then
                            TotVal = Val(SRsDb.Fields("odval").Value)
                        Else
                            TotVal = 0
                        End If

                        PriceRate = String.Empty
                        FinalRate = String.Empty
                        ' Grid columns sit one place to the right of the query columns because
                        ' column 1 holds the tick. So 2 is the product name, 3 qty, 4 free, 5
                        ' order number, 6 date, 7 product code, 8 tax, 9 group, 11 rate and 12
                        ' batch.
                        For i = 1 To SK_FrmCusparty.MSHFlexGrid1.Rows - 1
                            If CheckCusPartyReject = 0 Or CDbl(SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(i, 1)) = 1 Then
                                ' Unlike OrderNo, TmpOrdList skips only consecutive repeats of the
                                ' same order number, so it can hold duplicates.
                                TmpSp = Val(SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(i, 5))
                                If TmpSp <> TmpOrd Then
                                    If TmpOrdList = "" Then
                                        TmpOrdList = TmpSp
                                    Else
                                        TmpOrdList = TmpOrdList & "," & TmpSp
                                    End If
                                End If
                                TmpOrd = Val(SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(i, 5))
                                OrderDate = SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(i, 6)
                                ProdName = SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(i, 2)
                                ProdCode = Val(SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(i, 7))
                                TaxPlan = SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(i, 8)
                                ' When the usepartydetail parameter is set, a non-empty
                                ' party-specific tax plan from K_Return_TaxPlan replaces the one
                                ' shown in the grid.
                                If GetParameterDataTable("usepartydetail", False, 0) > 0 Then
                                    TaxPlan1 = K_Return_TaxPlan(P_PCODE, ProdCode)
                                    If Len(TaxPlan1) > 0 Then
                                        TaxPlan = CStr(TaxPlan1)
                                    End If
                                End If
                                GroupName = SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(i, 9)
                                If CompanyBatchVar Then
                                    BatchNo = SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(i, 12)
                                End If
                                BatchNo = SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(i, 12)
                                PriceRate = Format(Val(SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(i, 11)), "#######0.00")
                                ' Ordered and free quantities are added into one billed quantity;
                                ' for example, 10 plus 2 gives 12. TmpFreeQty is never assigned
                                ' here, so the grid's free column gets 0.
                                OrdDetQty_P = Val(SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(i, 3)) + Val(SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(i, 4))
                                TWithdis = 0
                                Value_8 = 0
                                Value_6 = 0
                                Value_7 = 0
                                TmpFree = 0
                                TaxAfterDis = 0
                                SPriceRate = ""
                                ' Value_6 and Value_8 were just reset to 0, so the tax percentage
                                ' starts at 0 for either invoice type. Only the multi-discount
                                ' branch below can change it.
                                If P_InvoiceType = 1 Then
                                    TmpPurTax = CSng(Value_8)
                                Else
                                    TmpPurTax = CSng(Value_6)
                                End If
                                ' PAdd1Exc still holds the value left by the previous line's
                                ' calculation. TPurRate, TPurRateOUT and PurRate are not assigned
                                ' in this function, so Value_3, Value_4 and bMMrp stay 0.
                                TmpBrate = PAdd1Exc
                                Value_3 = TPurRate
                                Value_4 = TPurRateOUT
                                bMMrp = PurRate
                                TDisOnAdd1Add2 = 0
                                ScheStr = ""
                                MultiDiscount = ""
                                ' The discount text is built as "a+b" from the sums above, which
                                ' gives "0+0" with the zero values here. MultiDisc's result for
                                ' that text becomes the line's tax percentage.
                                If GetParameterDataTable("multidiscount", False, 0) <> 0 Then
                                    MultiDiscount = CStr(Val(Value_6) + Val(Value_3)) & "+" & CStr(Val(Value_7) + Val(Value_4))
                                    ScheStr = MultiDiscount
                                    TmpPurTax = CSng(MultiDisc(MultiDiscount))
                                End If
                                ' This picks the product's first stock row that expires after
                                ' ValidFrom or has no expiry date. The same product code appears
                                ' in both OR branches so the date test only narrows that product.
                                tStrSql = "Select top 1 * From Stock Where (Pno1 = (" & Val(ProdCode) & ") And ExpDate > #" & Format(ValidFrom, "MM/dd/yyyy") & "# ) Or (Pno1 = (" & Val(ProdCode) & ") And ExpDate is Null)"
                                ' With batch orders and a non-blank batch number, the lookup
                                ' targets that exact batch instead, with quotes doubled for the
                                ' SQL literal. This query has no TOP 1, so more than one row may
                                ' match.
                                If CompanyBatchVar Then
                                    If BatchNo.Trim <> "" Then
                                        tStrSql = "Select purchaserate,batchno,mrp,Scheme,traderate,salerate,instrate,mfgdate,expdate From Stock Where Pno1 = " & Val(ProdCode) & " And batchno='" & Replace(BatchNo.Trim, "'", "''") & "'"
                                    End If
                                End If
                                tmpAQ.Open(tStrSql, G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
                                RecCount = tmpAQ.RecordCount
                                ' A line with no matching stock row is skipped entirely: no grid
                                ' row is written and no totals change.
                                If RecCount > 0 Then
                                    dmCreateGridStructurePUR(asFrm)
                                    Do While Not tmpAQ.EOF
                                        ValNewRate = OrdDetQty_P
                                        TmpQty = OrdDetQty_P

                                        ' Each line is written into the grid's last row, as it
                                        ' stands after dmCreateGridStructurePUR has run.
                                        j = P_ListGrid.rows - 1
                                        P_ListGrid.set_Textmatrix(j, 0, ProdName)
                                        P_ListGrid.col = 0
                                        P_ListGrid.row = j
                                        P_ListGrid.CellAlignment = 1

                                        If Not SPriceHEdit Then
                                            PriceRate = Format(Val(tmpAQ.Fields("purchaserate").Value.ToString), "########0.00")
                                        End If

                                        P_ListGrid.set_Textmatrix(j, 1, tmpAQ.Fields("batchno").Value)

                                        ' For tax-inclusive rates, the rate is converted using the
                                        ' line's TaxPlan and the batch MRP.
                                        If CheckSetReject Then
                                            PriceRate = Sk_RateWithoutTax_250310(PriceRate, TaxPlan, Val(tmpAQ.Fields("mrp").Value.ToString))
                                        End If

                                        ' DecimalUpto24Num shapes the rate written to column 3,
                                        ' and THRate is the number used for the amount below.
                                        FinalRate = CStr(DecimalUpto24Num(PriceRate))

                                        P_ListGrid.set_Textmatrix(j, 3, FinalRate)
                                        P_ListGrid.set_Textmatrix(j, 2, Format(Val(tmpAQ.Fields("mrp").Value.ToString), "########0.00"))
                                        THRate = Val(FinalRate)
                                        THMrp = Val(Format(Val(tmpAQ.Fields("mrp").Value.ToString), "########0.00"))
                                        TWithdis = Val(TWithdis) + Val(TmpQty)

                                        ' When AutoSchemeSaleFrom is 2, the scheme comes from the
                                        ' party and product lookup for this quantity and date.
                                        ' Otherwise it is the stock batch's Scheme field.
                                        If AutoSchemeSaleFrom = 2 Then
                                            iScheme = Sk_PartyProductScheme(P_PCODE, ProdCode, TmpQty, P_Date, 0, 0)
                                        Else
                                            iScheme = CStr(tmpAQ.Fields("Scheme").Value)
                                        End If
                                        P_ListGrid.set_Textmatrix(j, 4, OrdDetQty_P)
                                        P_ListGrid.set_Textmatrix(j, 5, TmpFreeQty)

                                        ' Amount is quantity times rate. For example, 12 at 12.50
                                        ' gives 150.00. With a TmpPurTax of 5, TmpTax is 7.50
                                        ' rounded to two places, and that figure is added to the
                                        ' discount total below.
                                        TQty = Val(TmpQty) * Val(THRate)
                                        TmpPqty += TQty
                                        P_ListGrid.set_Textmatrix(j, 8, 0)

                                        TmpTax = Val(TQty) * Val(TmpPurTax) / 100
                                        TmpTax = CDbl(Format(Val(TmpTax), "########0.00"))

                                        P_ListGrid.set_Textmatrix(j, 7, Format(Val(TmpPurTax), "########0.00"))
                                        P_ListGrid.set_Textmatrix(j, 9, Format(Val(TQty), "########0.00"))
                                        P_ListGrid.set_Textmatrix(j, 12, TaxPlan)
                                        P_ListGrid.set_Textmatrix(j, 19, "")
                                        P_ListGrid.set_Textmatrix(j, 6, "")

                                        P_ListGrid.set_Textmatrix(j, 30, "")
                                        P_ListGrid.set_Textmatrix(j, 31, "")
                                        P_ListGrid.set_Textmatrix(j, 32, "")
                                        P_ListGrid.set_Textmatrix(j, 26, "")
                                        ' Column 38 carries the product code for later lookups.
                                        ' The surrounding columns are cleared so no value from an
                                        ' earlier use of the row remains.
                                        P_ListGrid.set_Textmatrix(j, 38, ProdCode)
                                        P_ListGrid.set_Textmatrix(j, 39, "")
                                        Dim NewRow As Integer
                                        Dim kc As String
                                        NewRow = j
                                        ' Column 60 stores the line's position. When accepting,
                                        ' the position is the grid row itself. When modifying, it
                                        ' is the value typed in txtProdPos, or else the previous
                                        ' row's position plus one.
                                        If asFrm.Command2.Text = "&Accept" Then
                                            P_ListGrid.set_Textmatrix(j, 60, NewRow)
                                        ElseIf asFrm.Command2.Text = "&Modify" Then
                                            If asFrm.txtProdPos.text <> "" Then
                                                NewRow = CInt(asFrm.txtProdPos.text)
                                                P_ListGrid.set_Textmatrix(j, 60, NewRow)
                                            Else
                                                NewRow = CInt(P_ListGrid.get_TextMatrix(j - 1, 60))
                                                NewRow = NewRow + 1
                                                P_ListGrid.set_Textmatrix(j, 60, NewRow)
                                            End If
                                        End If

                                        ' txtProdPos is cleared after the first line uses it, so
                                        ' every later line in the same import continues as
                                        ' previous plus one.
                                        asFrm.txtProdPos.text = ""
                                        ' Column 61 is blank on accept. In modify mode, a row
                                        ' flagged "D" becomes "M" and any other row becomes "N".
                                        If asFrm.Command2.Text = "&Accept" Then
                                            P_ListGrid.set_Textmatrix(j, 61, "")
                                        Else
                                            If P_ListGrid.get_TextMatrix(j, 61) = "D" Then
                                                P_ListGrid.set_TextMatrix(j, 61, "M")
                                            Else
                                                P_ListGrid.set_TextMatrix(j, 61, "N")
                                            End If
                                        End If

                                        kc = String.Empty
                                        ' kc starts empty and is passed to TaxCal_NET, then on to
                                        ' pmsSetTaxDetails together with NewRow. This ties the tax
                                        ' detail entry to this line's position. Column 39 was just
                                        ' cleared, so TaxCal_NET receives 0 there.
                                        TaxAmtin = CDbl(TaxCal_NET(THRate, THMrp, TmpQty, TmpFreeQty, TmpPurTax, TaxPlan, 0, 0, 0, 0, Val(P_ListGrid.get_Textmatrix(j, 39)), 0, 0, kc, True))

                                        pmsSetTaxDetails(asFrm.pmsFrmTaxDetail_PUR, "PUR", asFrm.Text26.Text.Trim, asFrm.Text52.Text, ProdName, CInt(ProdCode), tmpAQ.Fields("batchno").Value, NewRow, kc)
                                        P_ListGrid.set_Textmatrix(j, 18, "")

                                        Value_5 = Val(TmpFree) * Val(TmpQty)
                                        P_ListGrid.set_Textmatrix(j, 22, Format(Val(TmpFree), "########0.00"))
                                        P_ListGrid.set_Textmatrix(j, 13, Format(Val(tmpAQ.Fields("traderate").Value.ToString), "########0.00"))
                                        P_ListGrid.set_Textmatrix(j, 14, Format(Val(tmpAQ.Fields("salerate").Value.ToString), "########0.00"))
                                        P_ListGrid.set_Textmatrix(j, 15, Format(Val(tmpAQ.Fields("instrate").Value.ToString), "########0.00"))

                                        Mytable70.Index = "taxplan1"
                                        Rs_Tpuramt_Rate = Val(FinalRate)
                                        Rs_TPurAmt_Free_without = TmpQty
                                        Rs_TpurAmt_Free = TmpFreeQty

                                        ' Both figures are rate times quantity, because no free
                                        ' quantity is counted separately.
                                        TmpAmtFree_Perqty = Rs_Tpuramt_Rate * Rs_TPurAmt_Free_without
                                        TmpTaxIncPur = TmpIncRate * Rs_TPurAmt_Free_without
                                        TmpAmtFree = Rs_Tpuramt_Rate * Rs_TPurAmt_Free_without
                                        PurTaxPer = CDbl(Format(Val(TmpPurTax), "########0.00"))
                                        ' With a tax percentage, PAdd1Exc is amount times
                                        ' percentage over 100; for example, 150 times 5 over 100
                                        ' gives 7.50. Without one, PAdd1Exc and bTmpTax are both
                                        ' set to 0.
                                        If PurTaxPer <> 0 Then
                                            PAdd1Exc = Val(Format(TmpAmtFree_Perqty * PurTaxPer / 100, "########0.00"))
                                        Else
                                            TmpTaxPer = 0
                                            PAdd1Exc = TmpTaxPer
                                            bTmpTax = Val(Format(Val(PAdd1Exc), "########0.00"))
                                        End If
                                        TMrptourate = Val(Format(tmpAQ.Fields("mrp").Value, "########0.00"))
                                        ' TmpTaxPer is only ever set to 0 in this function and
                                        ' bTmpTax also ends at 0. TaxCal therefore works from the
                                        ' rate, MRP, quantities and TaxPlan. Its result is shown
                                        ' in Text35 and written to column 34.
                                        TaxRateVariable = CDbl(TaxCal(Rs_Tpuramt_Rate, TMrptourate, Rs_TPurAmt_Free_without, Rs_TpurAmt_Free, TmpTaxPer, TaxPlan, 0, 0, bTmpTax, 0, Val(iNegative), 0, 0))
                                        asFrm.Text35.Text = Format(TaxRateVariable, "########0.00")
                                        asFrm.Text9.Text = Format(TmpAmtFree_Perqty, "########0.00")
                                        ' TaxInclusive is never assigned here, so the second
                                        ' formula applies. Net per unit is (amount plus tax minus
                                        ' bTmpTax) divided by the total quantity. For example,
                                        ' (150 + 7.50) / 12 = 13.125, which column 16 shows with
                                        ' up to four decimals.
                                        If TaxInclusive <> 0 Then
                                            TmpNet = (TmpTaxIncPur + TaxRateVariable - bTmpTax) / (Rs_TPurAmt_Free_without + Rs_TpurAmt_Free)
                                        Else
                                            TmpNet = (TmpAmtFree_Perqty + TaxRateVariable - bTmpTax) / (Rs_TPurAmt_Free_without + Rs_TpurAmt_Free)
                                        End If
                                        If TmpNet = 0 And (Rs_TPurAmt_Free_without = 0 And Rs_TpurAmt_Free = 0) Then
                                            ' This branch recomputes tax for a single unit and
                                            ' takes net as rate plus that tax.
                                            TaxRateVariable = CDbl(TaxCal(Rs_Tpuramt_Rate, TMrptourate, 1, 0, TmpTaxPer, TaxPlan, 0, 0, bTmpTax, 0, Val(iNegative), 0, 0))
                                            TmpNet = Rs_Tpuramt_Rate + TaxRateVariable
                                        End If

                                        P_ListGrid.set_Textmatrix(j, 34, Format(Val(TaxRateVariable), "########0.00"))
                                        P_ListGrid.set_Textmatrix(j, 16, Format(TmpNet, "########0.00##"))
                                        ' Column 17 holds the line net value, total quantity times
                                        ' net per unit; for example, 12 × 13.125 = 157.50.
                                        P_ListGrid.set_Textmatrix(j, 17, Format((Rs_TPurAmt_Free_without + Rs_TpurAmt_Free) * TmpNet, "########0.00"))
                                        P_ListGrid.set_Textmatrix(j, 21, "")

                                        P_ListGrid.set_Textmatrix(j, 18, "")
                                        ' Manufacture and expiry dates are copied as stored on the
                                        ' chosen stock row.
                                        P_ListGrid.set_Textmatrix(j, 10, tmpAQ.Fields("mfgdate").Value)
                                        P_ListGrid.set_Textmatrix(j, 11, tmpAQ.Fields("expdate").Value)
                                        P_ListGrid.set_Textmatrix(j, 27, "0.00")
                                        P_ListGrid.set_Textmatrix(j, 22, "0.00")
                                        P_ListGrid.set_Textmatrix(j, 13, "0.00")
                                        P_ListGrid.set_Textmatrix(j, 250, "0.00")
                                        ' Each written line adds one item, its amount, its
                                        ' TaxCal_NET tax and its TmpTax to the caller's totals.
                                        ' Each total is re-formatted to two decimals after it is
                                        ' added.
                                        P_TxtNitem.Text = Val(P_TxtNitem.Text) + 1
                                        P_TxtAmt.Text = Val(P_TxtAmt.Text) + Val(TQty)
                                        P_TxtAmt.Text = Format(Val(P_TxtAmt.Text), "########0.00")
                                        P_TxtTax.Text = Val(P_TxtTax.Text) + Val(TaxAmtin)
                                        P_TxtTax.Text = Format(Val(P_TxtTax.Text), "########0.00")
                                        P_TxtDis.Text = Val(P_TxtDis.Text) + Val(TmpTax)
                                        P_TxtDis.Text = Format(Val(P_TxtDis.Text), "########0.00")

                                        ' Gross before rounding is amount plus tax minus discount,
                                        ' summed over all lines imported so far.
                                        TmpGrossRound = Val(P_TxtAmt.Text) + Val(P_TxtTax.Text) - Val(P_TxtDis.Text)

                                        ' Rounding goes to a whole unit with halves rounding up.
                                        ' For 125.30, Fix gives 125, then 125.5 is above 125.30,
                                        ' so the result is 125. For 125.70 or 125.50, 125.5 is not
                                        ' above, so the result is 126. A negative gross is
                                        ' truncated toward zero instead.
                                        TmpRound = Fix(Val(TmpGrossRound))

                                        TmpRound = TmpRound + 0.5

                                        If Val(TmpRound) > Val(TmpGrossRound) Then
                                            TmpRound = TmpRound - 0.5
                                        Else
                                            TmpRound = TmpRound + 0.5
                                        End If
                                        P_TxtGross.Text = Format(Val(TmpRound), "###0.00")
                                        ' Round-off is rounded gross minus raw gross, so 126 −
                                        ' 125.70 gives 0.30 and 125 − 125.30 gives −0.30.
                                        P_TxtRnd.Text = Val(TmpRound) - Val(TmpGrossRound)
                                        P_TxtRnd.Text = Format(Val(P_TxtRnd.Text), "########0.00")

                                        FlexRow = FlexRow + 1
                                        ' TmpVsellrateVal is never assigned here, so the loop only
                                        ' ends when the stock recordset reaches EOF.
                                        If Val(TmpVsellrateVal) > 0 Then
                                            Exit Do
                                        End If

                                        tmpAQ.MoveNext()
                                    Loop
                                End If
                                ' The recordset is closed after every line because tmpAQ is
                                ' reopened with the next line's Stock query.
                                tmpAQ.Close()
                            End If
                        Next i

                        ' The picker closes only after all lines are imported. The distinct order
                        ' list, such as "12,15", is returned to the caller.
                        SK_FrmCusparty.Close()
                        Return OrderNo
                    End If
                End If
            End If
        End If
    End Function

End Module
