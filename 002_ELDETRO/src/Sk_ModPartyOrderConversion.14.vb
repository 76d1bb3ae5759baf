' Adds invoice lines to a target flex grid from the products saved for a regular customer. The
' SK_FrmCusparty dialog is shown through Sk_LoadCusparty, first to pick the customer's saved
' records, a batch option and a day count, and, if Check1 is ticked, again to pick single
' products. Each saved product quantity is scaled to the requested days and converted to packs. It
' is then spread over stock batches from PMS180BuildStockExpiryQuery, any scheme is applied, and
' amounts and tax are worked out. Each batch used becomes one grid row and adds to the running
' totals in the caller's text boxes. The dialog form, PartyTableAll, G_Con and sectorId are shared
' state read here, and the dialog's controls are read after each Sk_LoadCusparty call returns.
Imports ADODB

Partial Module Sk_ModPartyOrderConversion

    ''' <summary>
    ''' asFrm is passed on to the discount lookup and the grid resize. P_Tgt and the six text boxes
    ''' are added to, not cleared, so lines and totals pile up on whatever they already hold.
    ''' dtMUnit gets rows only when sectorId is 5.
    ''' </summary>
    Function Sk_GetRegCustDetail_300710(ByVal asFrm As Object, ByVal P_Invno As String, ByVal P_Date As String, ByVal P_PCODE As Long, P_InvoiceType As Integer, ByVal P_TxtNitem As TextBox, ByVal P_TxtAmt As TextBox, ByVal P_TxtTax As TextBox, ByVal P_TxtDis As TextBox, ByVal P_TxtRnd As TextBox, ByVal P_TxtGross As TextBox, ByVal P_Tgt As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid, ByRef dtMUnit As DataTable)
        ' Together with ERR1 and Resume Next, a runtime error in any statement continues at the
        ' next statement. A failed query or conversion leaves its variables at their previous
        ' values, and processing carries on with them.
        On Error GoTo ERR1

        Dim MPr_Prod As New Recordset
        Dim MPr_Stock As New Recordset
        Dim MPr_prodh As New Recordset
        Dim MPr_saleratehistory As New ADODB.Recordset

        Dim P_Sql As String = String.Empty
        Dim P_SqL1 As String = String.Empty
        Dim sSql2 As String = String.Empty
        Dim P_StrArr1 As String = String.Empty
        Dim P_StrSize As String = String.Empty
        Dim P_StrNo As String = String.Empty
        Dim P_StrTitle As String = String.Empty
        Dim P_Query As String = String.Empty
        Dim P_StrSizeValue As String = String.Empty
        Dim P_StrSValue As String = String.Empty

        ' Lists the party's saved regular-customer records dated on or before P_Date, newest
        ' first. The date goes in as a MM/dd/yyyy literal between # marks.
        P_Sql = "SELECT RegularCust.Sno, RegularCust.Sdate, Doctor.Pname, RegularCust.Remarks" _
        & " FROM RegularCust LEFT JOIN Doctor ON RegularCust.Doctorno = Doctor.sno" _
        & " Where RegularCust.Pcode = (" & Val(P_PCODE) & ")" _
        & " And RegularCust.Sdate <= #" & Format(CDate(P_Date), "MM/dd/yyyy") & "#" _
        & " Order By RegularCust.Sdate DESC,RegularCust.Sno DESC"

        ' Captions, widths and column codes for the first dialog grid, with one comma-separated
        ' entry per column.
        P_StrArr1 = "NO,DATE,REFF BY,REMARKS"
        P_StrSize = "1000,1200,3000,4000"
        P_StrNo = "1,1,1,1"

        ' The option titles offered with the record list. Their choice is read back from rows 1
        ' and 2 of MSHFlexGrid3 to set P_OrderType.
        P_StrTitle = "|SL|FIFO BATCH,SINGLE BATCH"

        P_Query = "SELECT"
        P_StrSizeValue = "3000"
        P_StrSValue = "1"
        Dim P_StMsg As String = "Select Regular Customer Product Wise"

        ' Opens the record-selection dialog. Everything after this reads the selections straight
        ' from SK_FrmCusparty's controls.
        Call Sk_LoadCusparty(P_Sql, 0, P_StrArr1, P_StrSize, P_StrNo, 2, G_Con, 1, "DOSE FOR DAYS", "SELCTION OF PRODUCTS", Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, P_StrTitle, 1, P_Query, P_StrSizeValue, P_StrSValue, 2, G_Con, Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, "", 0, 0, 0, 0, 0, 0, 0, False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", Nothing, Nothing, Nothing, Nothing, P_StMsg, "")

        ' An unchecked cbCheckReject means the dialog was not accepted, so no lines are added.
        If SK_FrmCusparty.cbCheckReject.CheckState = 0 Then
            SK_FrmCusparty.Close()
            Exit Function
        End If

        Dim dr As Double
        Dim ds As Double

        Dim pn As Double
        Dim pp As Double
        Dim i As Integer
        Dim P_DaysTotal As Integer

        i = 0

        Dim P_OrderType As Integer

        Dim drp() As DataRow
        drp = Nothing
        ' The party's billingon value names the stock column used as the sale rate. It falls back
        ' to "SaleRate" when the party is not in PartyTableAll or the value is blank.
        drp = PartyTableAll.Select("pcode =" & LTrim(Str(Val(P_PCODE))) & "")

        Dim AFalg As Boolean
        Dim P_SaleRate As String
        P_SaleRate = "SaleRate"
        If drp.Length > 0 Then
            P_SaleRate = drp(0)!billingon
        End If

        If P_SaleRate = "" Then P_SaleRate = "SaleRate"
        Dim P_where As String
        P_where = String.Empty

        ' Row 1 ticked gives 1 and row 2 gives 2. If both are ticked, 2 wins because it is set
        ' last. If neither is ticked, the value stays 0 and takes the same stock filter as 2.
        If SK_FrmCusparty.MSHFlexGrid3.TextMatrix(1, 1) = 1 Then P_OrderType = 1
        If SK_FrmCusparty.MSHFlexGrid3.TextMatrix(2, 1) = 1 Then P_OrderType = 2

        ' A blank or zero day count means saved quantities are used unscaled.
        P_DaysTotal = Val(SK_FrmCusparty.Text1.Text)

        Dim i1 As Integer
        Dim j1 As Integer
        Dim c3 As Integer
        Dim P_RecCount As Integer
        Dim P_QTY As Decimal
        Dim P_PerDayQty As Double
        Dim P_ProdQty As Double
        Dim P_Days As Integer
        Dim P_SR As Double
        Dim P_Mrp As Double
        Dim P_MrpExp As Double
        Dim P_ProdCode As Long
        Dim P_ProdPack1 As Double
        Dim p_prodPack2 As Double
        Dim P_PackQty As Double
        Dim P_Days_Part As Double
        Dim P_Per_Day_Part As Double
        Dim P_Remain_Stock As Double
        Dim P_Tax_Per As String

        Dim P_StrProdName As String
        Dim P_StrProdDis As String = String.Empty
        Dim P_StrProdGrp As String
        Dim P_StrProdCmp As String
        Dim P_Scheme As String

        Dim P_SchemeF As Integer
        Dim P_NegativStk As Integer
        Dim P_MultiDis As Integer
        Dim P_tmpQty As Double
        Dim P_tmpPDqty As Double
        Dim P_StkQty As Double
        Dim P_DisPer As Double
        Dim P_OrgDisper As Double
        Dim P_FinalRemVal As Double
        Dim P_FinalRemlstVal As Double

        Dim P_StrArrs() As String
        Dim P_SchemeG As Integer
        Dim P_SchemeT As Integer

        Dim P_Prp_val As Double
        Dim P_OldVal1 As Double
        Dim P_OldVal2 As Double
        Dim P_tmpdh As Double
        Dim P_tmpdv As Double
        Dim P_MULTI As Double
        Dim P_AmtWithoutDisc As Double
        Dim P_ShortageAmt As Double
        Dim P_TaxAmt As Double
        Dim P_AvlDiscountAmt As Double
        Dim P_AmtWithDisc As Double
        Dim P_tmpRow As Integer
        Dim P_Bill_Amt As Double
        Dim P_Int_Value As Integer

        ' Builds the IN list of ticked record numbers, with column 1 as the tick and column 2 as
        ' the Sno. For example, ticked records 12 and 15 give "12, 15".
        For i1 = 1 To SK_FrmCusparty.MSHFlexGrid1.Rows - 1

            If SK_FrmCusparty.MSHFlexGrid1.TextMatrix(i1, 1) = 1 Then
                If P_where = "" Then
                    P_where = LTrim(Str(Val(SK_FrmCusparty.MSHFlexGrid1.TextMatrix(i1, 2))))
                Else
                    P_where = P_where & ", " & LTrim(Str(Val(SK_FrmCusparty.MSHFlexGrid1.TextMatrix(i1, 2))))
                End If
            End If

        Next

        ' With nothing ticked, the first listed record is used. Given the DESC ordering, that is
        ' the newest record on or before the date.
        If P_where = "" Then
            P_where = LTrim(Str(Val(SK_FrmCusparty.MSHFlexGrid1.TextMatrix(1, 2))))
        End If
        Dim P_Check As Integer

        If SK_FrmCusparty.Check1.Checked = True Then
            'REM OTHER OPTION SELECT/ADDD/DEL BUTTON
            P_Check = 1
        Else
            P_Check = 0
        End If

        ' Second dialog: lists every product of the chosen records so the user can narrow the
        ' list. The product code is read back from grid column 6.
        If P_Check = 1 Then

            P_Sql = "Select product.pname, RegularCustdetail.Quantity, RegularCustdetail.ForDays, Product.groupname, Product.pno1" _
                  & " FROM (RegularCust INNER JOIN RegularCustdetail On RegularCust.Sno = RegularCustdetail.Sno)" _
                  & " INNER JOIN product On RegularCustdetail.Pno1 = product.pno1 Where RegularCust.Sno In (" & P_where & ")" _
                  & " Order By Product.Pname"

            P_StrArr1 = "PRODUCT NAME,QTY,For DAYS,GROUP NAME"
            P_StrSize = "3000,1000,1000,2000,1"
            P_StrNo = "1,7,7,1,1"

            Call Sk_LoadCusparty(P_Sql, 0, P_StrArr1, P_StrSize, P_StrNo, 1, G_Con, 1, "", "", Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, "", 0, 0, 0, 0, 0, 0, 0, False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", Nothing, Nothing, Nothing, Nothing, "Select The Range", "")

            ' A product list with only the header row means the chosen records have no products,
            ' so the function stops here.
            If SK_FrmCusparty.MSHFlexGrid1.Rows = 1 Then Exit Function

            c3 = 0
            For j1 = 1 To SK_FrmCusparty.MSHFlexGrid1.Rows - 1
                If SK_FrmCusparty.MSHFlexGrid1.TextMatrix(j1, 1) = 1 Then
                    c3 = 5
                    Exit For
                End If
            Next

            ' Collects the product codes of ticked rows. If none are ticked, P_StrProdDis stays
            ' empty and the unfiltered query below loads every product of the chosen records.
            For j1 = 1 To SK_FrmCusparty.MSHFlexGrid1.Rows - 1
                If SK_FrmCusparty.MSHFlexGrid1.TextMatrix(j1, 1) = 1 Then
                    If P_StrProdDis = "" Then
                        P_StrProdDis = LTrim(Str(Val(SK_FrmCusparty.MSHFlexGrid1.TextMatrix(j1, 6))))
                    Else
                        P_StrProdDis = P_StrProdDis & "," & LTrim(Str(Val(SK_FrmCusparty.MSHFlexGrid1.TextMatrix(j1, 6))))
                    End If
                End If
            Next j1

        End If

        ' Scheme mode. A value of 2 asks Sk_PartyProductScheme for each batch line; any other
        ' value reads a "G+T" text from the Scheme field. A value of 1 also writes that text to
        ' grid column 17.
        P_SchemeF = GetParameterDataTable("AutoSchemeSaleFrom", False, 0)

        ' With negative billing on, the whole need is booked on the first batch returned, even
        ' beyond its stock. With it off, the need is spread over batches up to their stock.
        If GetParameterDataTable("negativebilling", False, 0) = True Then P_NegativStk = 1 Else P_NegativStk = 0

        If GetParameterDataTable("multidiscount", False, 0) = True Then P_MultiDis = 1 Else P_MultiDis = 0


        If P_StrProdDis <> "" Then
            P_SqL1 = "Select product.pname As Product,Product.Pack1 As Pack1,Product.Pack2 As Pack2, RegularCustdetail.Quantity As Qty, RegularCustdetail.ForDays As Days,Product.Saletax As Taxper, product.groupname As Grp, product.company As Company, product.pno1 As Pno1 FROM (RegularCust INNER JOIN RegularCustdetail On RegularCust.Sno = RegularCustdetail.Sno) INNER JOIN product On RegularCustdetail.Pno1 = product.pno1 Where RegularCust.Sno In (" & P_where & ") And Product.Pno1 In (" & P_StrProdDis & ") Order By Product.Pname"
            ' A static cursor is used so RecordCount returns a real count before the loop.
            MPr_Prod.Open(P_SqL1, G_Con, CursorTypeEnum.adOpenStatic)
        Else
            P_SqL1 = "Select product.pname As Product,Product.Pack1 As Pack1,Product.Pack2 As Pack2, RegularCustdetail.Quantity As Qty, RegularCustdetail.ForDays As Days,Product.Saletax As Taxper, product.groupname As Grp, product.company As Company, product.pno1 As Pno1 FROM (RegularCust INNER JOIN RegularCustdetail On RegularCust.Sno = RegularCustdetail.Sno) INNER JOIN product On RegularCustdetail.Pno1 = product.pno1 Where RegularCust.Sno In (" & P_where & ") Order By Product.Pname"
            MPr_Prod.Open(P_SqL1, G_Con, CursorTypeEnum.adOpenStatic)
        End If

        P_StrProdName = String.Empty
        P_Tax_Per = String.Empty
        P_StrProdGrp = String.Empty
        P_StrProdCmp = String.Empty
        P_Scheme = String.Empty

        Dim clsmultiunit As New pmsClsMultiUnit_UC
        Dim P_PackUnit2 As String
        P_PackUnit2 = String.Empty
        P_RecCount = MPr_Prod.RecordCount

        If P_RecCount > 0 Then
            While MPr_Prod.EOF = False
                P_StrProdName = MPr_Prod.Fields("Product").Value
                P_ProdCode = MPr_Prod.Fields("Pno1").Value
                P_Tax_Per = MPr_Prod.Fields("Taxper").Value
                P_StrProdGrp = MPr_Prod.Fields("Grp").Value
                P_StrProdCmp = MPr_Prod.Fields("Company").Value
                P_PackUnit2 = MPr_Prod.Fields("pack2").Value

                ' P_MrpExp comes from dr for invoice type 1 and from ds otherwise, once
                ' Sk_PartyProdDis_100710 has been given both. It drives the discount total and the
                ' tax helpers.
                Sk_PartyProdDis_100710(asFrm, P_PCODE, P_ProdCode, P_StrProdGrp, 0, P_StrProdCmp, dr, cdt2, 0, ds)

                If P_InvoiceType = 1 Then
                    P_MrpExp = dr
                Else
                    P_MrpExp = ds
                End If

                P_ProdQty = MPr_Prod.Fields("Qty").Value
                P_Days = MPr_Prod.Fields("Days").Value

                ' Scales the saved quantity from its own day count to the requested one and drops
                ' the fraction. For example, 30 for 10 days over 15 days gives 45, and 20 for 7
                ' days over 10 days gives 28.57, which becomes 28.
                If Val(P_DaysTotal) > 0 Then

                    P_QTY = Val(P_ProdQty) / Val(P_Days) * Val(P_DaysTotal)
                    P_QTY = Fix(Val(P_QTY))

                Else
                    P_QTY = Val(P_ProdQty)
                End If

                P_ProdPack1 = MPr_Prod.Fields("Pack1").Value
                p_prodPack2 = MPr_Prod.Fields("Pack2").Value

                ' Converts units to packs, where units per pack is Pack1 times Pack2, rounded to
                ' four decimals. For example, 45 units with 1×10 packs gives 4.5 packs. Without a
                ' usable pack size, the unit quantity is kept as the pack need.
                P_PackQty = Val(P_ProdPack1) * Val(p_prodPack2)
                If Val(P_PackQty) And Val(P_QTY) > 0 Then
                    P_PerDayQty = Val(P_QTY) / Val(P_PackQty)
                    P_PerDayQty = Format(Val(P_PerDayQty), "########0.0###")
                    P_PerDayQty = Val(P_PerDayQty)
                Else
                    P_PerDayQty = Val(P_QTY)
                End If

                ''sHOW sTOCK DETAIL
                Dim P_TmpStock As Double
                P_tmpPDqty = 0
                ' Picks the batches to try. Negative billing takes all batches in DESC order.
                ' Order type 1 passes "> (0)". Any other type passes ">= need", so only batches
                ' that can cover the whole need on their own are returned.
                If P_NegativStk = 1 Then
                    sSql2 = PMS180BuildStockExpiryQuery(P_ProdCode, CDate(P_Date), "", "", "DESC")
                    MPr_Stock.Open(sSql2, G_Con, CursorTypeEnum.adOpenStatic)
                Else
                    If P_OrderType = 1 Then
                        sSql2 = PMS180BuildStockExpiryQuery(P_ProdCode, CDate(P_Date), "", "> (0)", "")
                        MPr_Stock.Open(sSql2, G_Con, CursorTypeEnum.adOpenStatic)
                    Else
                        sSql2 = PMS180BuildStockExpiryQuery(P_ProdCode, CDate(P_Date), "", ">= (" & Val(P_PerDayQty) & ")", "")
                        MPr_Stock.Open(sSql2, G_Con, CursorTypeEnum.adOpenStatic)
                    End If
                End If

                P_RecCount = MPr_Stock.RecordCount

                If P_RecCount > 0 Then

                    ' Runs once per product that has batches, before that product's rows are
                    ' appended.
                    Call DistributionGridResize(asFrm)

                    ' Walks the batches in query order. P_tmpPDqty holds the packs booked so far,
                    ' and i1 is reused as a stop flag: 5 ends the walk after the current batch, 0
                    ' moves on.
                    While MPr_Stock.EOF = False
                        P_SR = Format(MPr_Stock.Fields(P_SaleRate).Value, "########0.00")
                        P_Mrp = Format(MPr_Stock.Fields("mrp").Value, "########0.00")

                        If P_NegativStk = 0 Then
                            P_ProdQty = MPr_Stock.Fields("Quantity").Value
                            ' Takes the whole batch if it holds less than what is still needed,
                            ' otherwise only the remainder. For example, a need of 4.5 against
                            ' batches of 3 and 10 books 3, then 1.5, and stops.
                            P_TmpStock = Val(P_PerDayQty) - Val(P_tmpPDqty)
                            If Val(P_ProdQty) < Val(P_TmpStock) Then
                                P_tmpQty = P_ProdQty
                                i1 = 0
                            Else
                                P_tmpQty = P_TmpStock
                                i1 = 5
                            End If

                            P_tmpQty = Format(Val(P_tmpQty), "########0.00##")
                            P_tmpQty = Val(P_tmpQty)

                            P_OrgDisper = 0
                            P_DisPer = (Val(P_ProdQty) - Val(P_tmpQty))
                        Else
                            P_tmpQty = Format(Val(P_PerDayQty), "########0.00##")
                            P_tmpQty = Val(P_tmpQty)
                            P_OrgDisper = 0
                            i1 = 5
                        End If

                        ' Splits the booked packs into whole packs and loose units via units =
                        ' packs × pack size. For example, 1.5 packs of 10 gives 15 units, which is
                        ' 1 whole pack and 5 loose. The whole packs go to grid column 4 and feed
                        ' TaxCal_NET.
                        If Val(P_PackQty) > 0 And Val(P_tmpQty) > 0 Then
                            P_Per_Day_Part = Val(P_tmpQty) * Val(P_PackQty)
                            P_Days_Part = Val(P_Per_Day_Part) / Val(P_PackQty)
                            P_Days_Part = Fix(Val(P_Days_Part))
                            P_Remain_Stock = Val(P_Per_Day_Part) Mod Val(P_PackQty)
                            P_Remain_Stock = Fix(Val(P_Remain_Stock))
                        Else
                            P_Days_Part = 0
                            P_Remain_Stock = 0
                        End If

                        P_StkQty = MPr_Stock.Fields("Quantity").Value
                        P_DisPer = Val(P_StkQty) - Val(P_tmpQty)

                        P_FinalRemVal = Val(pn) - Val(P_Days_Part)
                        P_FinalRemlstVal = Val(pp) - Val(P_Remain_Stock)

                        P_tmpPDqty = Val(P_tmpPDqty) + Val(P_tmpQty)

                        ' Stops the walk once the booked total reaches the need.
                        If Val(P_tmpPDqty) >= Val(P_PerDayQty) Then
                            i1 = 5
                        End If

                        If P_SchemeF = 2 Then
                            P_Scheme = Sk_PartyProductScheme(P_PCODE, P_ProdCode, P_tmpQty, P_Date, 0, 0)
                        Else
                            P_Scheme = DirectCast(CObj(MPr_Prod.Fields("Scheme")), String)
                        End If

                        If LTrim(RTrim(P_Scheme)) <> "" Then
                            If P_SchemeF = 2 Then
                                P_OrgDisper = Val(P_Scheme) / (Val(P_tmpQty) + Val(P_Scheme)) * 100
                                P_OrgDisper = Fix(Val(P_OrgDisper))

                                P_tmpQty = Val(P_tmpQty) - Val(P_OrgDisper)
                            Else
                                ' Applies a "G+T" scheme only when the quantity exceeds G. For
                                ' example, "10+1" on 25 gives 2 full sets: 20 plus the 3 left over
                                ' makes 23 billed, and 2 free go to P_OrgDisper, so the total
                                ' stays 25.
                                P_StrArrs = Split(P_Scheme, "+")
                                P_SchemeG = Val(P_StrArrs(0))
                                P_SchemeT = Val(P_StrArrs(1))

                                If Val(P_tmpQty) > Val(P_SchemeG) Then
                                    P_MULTI = Val(P_SchemeG) + Val(P_SchemeT)
                                    P_Prp_val = Val(P_tmpQty) / Val(P_MULTI)
                                    P_Prp_val = Fix(Val(P_Prp_val))
                                    P_OldVal1 = Val(P_SchemeG) * Val(P_Prp_val)
                                    P_OldVal2 = Val(P_SchemeT) * Val(P_Prp_val)
                                    P_tmpdh = Val(P_OldVal1) + Val(P_OldVal2)
                                    P_tmpdv = Val(P_tmpQty) - Val(P_tmpdh)
                                    P_OldVal1 = Val(P_OldVal1) + Val(P_tmpdv)
                                    P_tmpQty = Val(P_OldVal1)
                                    P_OrgDisper = Val(P_OldVal2)
                                End If

                            End If
                        End If

                        ' The gross is billed quantity times sale rate. The discount amount is
                        ' P_MrpExp times quantity, rounded to two places.
                        P_AmtWithoutDisc = Val(P_tmpQty) * Val(P_SR)
                        P_ShortageAmt = Val(P_MrpExp) * Val(P_tmpQty)

                        P_ShortageAmt = Format(Val(P_ShortageAmt), "########0.00")

                        P_TaxAmt = Sk_CalTaxAmt_100710(P_Tax_Per, P_tmpQty, P_OrgDisper, P_SR, P_Mrp, P_MrpExp)

                        ' Effective unit rate is gross plus tax, spread over billed plus free
                        ' quantity, to four places. For example, 23 billed and 2 free at rate 10
                        ' with tax 11.5 gives 241.5 / 25 = 9.66, and a line amount of 23 × 9.66 =
                        ' 222.18.
                        P_AvlDiscountAmt = (Val(P_AmtWithoutDisc) + Val(P_TaxAmt)) / (Val(P_tmpQty) + Val(P_OrgDisper))
                        P_AvlDiscountAmt = Format(Val(P_AvlDiscountAmt), "########0.0###")

                        P_AmtWithDisc = Val(P_AvlDiscountAmt) * Val(P_tmpQty)

                        ' Appends a row by growing Rows. The new row's index is the old row count.
                        P_tmpRow = P_Tgt.Rows
                        P_Tgt.Rows = P_tmpRow + 1

                        ' Column layout: 0 product, 1 batch, 2 MRP, 3 sale rate, 4 whole packs, 5
                        ' free quantity, 7 P_MrpExp, 8 gross, 9 tax rate, 10 unit rate, 11 line
                        ' amount, 12 billed quantity, 16 tax, 17 scheme, 23 product code.
                        P_Tgt.TextMatrix(P_tmpRow, 0) = P_StrProdName
                        P_Tgt.TextMatrix(P_tmpRow, 1) = MPr_Stock.Fields("Batchno").Value
                        P_Tgt.TextMatrix(P_tmpRow, 2) = Format(MPr_Stock.Fields("mrp").Value, "########0.00")
                        P_Tgt.TextMatrix(P_tmpRow, 3) = Format(MPr_Stock.Fields(P_SaleRate).Value, "########0.00")
                        P_Tgt.TextMatrix(P_tmpRow, 4) = Val(P_Days_Part)
                        P_Tgt.TextMatrix(P_tmpRow, 5) = Val(P_OrgDisper)
                        P_Tgt.TextMatrix(P_tmpRow, 7) = Format(Val(P_MrpExp), "########0.00")
                        P_Tgt.TextMatrix(P_tmpRow, 8) = Format(Val(P_AmtWithoutDisc), "########0.00")

                        If LTrim(RTrim(P_Tax_Per)) <> "" Then P_Tgt.TextMatrix(P_tmpRow, 9) = P_Tax_Per

                        Dim RetCalc As String = String.Empty

                        If AFalg = False Then
                            ' Recomputes P_TaxAmt with TaxCal_NET from whole packs and free
                            ' quantity. This value, not the one from Sk_CalTaxAmt_100710, goes to
                            ' column 16 and to the tax total.
                            P_TaxAmt = TaxCal_NET(P_SR, P_Mrp, P_Days_Part, P_OrgDisper, P_MrpExp, P_Tax_Per, 0, 0, 0, 0, 0, 0, 0, RetCalc, True)

                        Else
                            P_TaxAmt = TaxCal_NET(P_SR, P_Mrp, P_OrgDisper, P_OrgDisper, P_MrpExp, P_Tax_Per, 0, 0, 0, 0, 0, 0, 0, RetCalc, True)

                        End If


                        P_Tgt.TextMatrix(P_tmpRow, 16) = Format(Val(P_TaxAmt), "########0.00")

                        P_Tgt.TextMatrix(P_tmpRow, 12) = Val(P_tmpQty)
                        P_Tgt.TextMatrix(P_tmpRow, 13) = 0

                        P_Tgt.TextMatrix(P_tmpRow, 10) = Format(Val(P_AvlDiscountAmt), "########0.00")
                        P_Tgt.TextMatrix(P_tmpRow, 11) = Format(Val(P_AmtWithDisc), "########0.00")


                        If P_SchemeF = 1 Then
                            If LTrim(RTrim(P_Scheme)) <> "" Then
                                P_Tgt.TextMatrix(P_tmpRow, 17) = P_Scheme
                            End If
                        End If

                        P_Tgt.TextMatrix(P_tmpRow, 18) = ""
                        P_Tgt.TextMatrix(P_tmpRow, 19) = ""
                        P_Tgt.TextMatrix(P_tmpRow, 23) = P_ProdCode

                        ' Each batch line adds one to the item count and its amounts to the
                        ' running totals. The totals are re-formatted to two decimals after each
                        ' addition.
                        P_TxtNitem.Text = Val(P_TxtNitem.Text) + 1
                        P_TxtAmt.Text = Val(P_TxtAmt.Text) + Val(P_AmtWithoutDisc)
                        P_TxtAmt.Text = Format(Val(P_TxtAmt.Text), "########0.00")

                        P_TxtTax.Text = Val(P_TxtTax.Text) + Val(P_TaxAmt)
                        P_TxtTax.Text = Format(Val(P_TxtTax.Text), "########0.00")

                        P_TxtDis.Text = Val(P_TxtDis.Text) + Val(P_ShortageAmt)
                        P_TxtDis.Text = Format(Val(P_TxtDis.Text), "########0.00")

                        ' The net bill is the amount total plus the tax total minus the discount
                        ' total, taken from the text boxes after this line's additions.
                        P_Bill_Amt = Val(P_TxtAmt.Text) + Val(P_TxtTax.Text) - Val(P_TxtDis.Text)

                        ' Rounds the net bill to a whole value held in the Integer P_Int_Value.
                        ' Gross gets that value, and the round-off box gets its difference from
                        ' the net bill.
                        P_Int_Value = Fix(Val(P_Bill_Amt))

                        P_Int_Value = P_Int_Value + 0.5

                        If Val(P_Int_Value) > Val(P_Bill_Amt) Then
                            P_Int_Value = P_Int_Value - 0.5
                        Else
                            P_Int_Value = P_Int_Value + 0.5
                        End If

                        P_TxtGross.Text = Format(Val(P_Int_Value), "###0.00")
                        P_TxtRnd.Text = Val(P_Int_Value) - Val(P_Bill_Amt)
                        P_TxtRnd.Text = Format(Val(P_TxtRnd.Text), "########0.00")

                        If sectorId = 5 Then
                            ' For sectorId 5, records the line's product, batch, row, second pack
                            ' unit, whole packs and free quantity in dtMUnit.
                            clsmultiunit.dmFillMultiUnitDatatable(dtMUnit, P_ProdCode, MPr_Stock.Fields("Batchno").Value, P_tmpRow, P_PackUnit2, P_Days_Part, P_OrgDisper, 0, "", "", "", "")
                        End If
                        ' Leaves the batch walk when the stop flag was set, either because the
                        ' need is covered or because negative billing books only one batch.
                        If Val(i1) > 0 Then
                            Exit While
                        End If
                        MPr_Stock.MoveNext()
                    End While

                    Dim retSch As String = ""
                    ' In scheme mode 2 with packs booked, asks Sk_PartyProductSchemeOther for a
                    ' further scheme on the booked total. A non-empty "::"-separated reply clears
                    ' P_PerDayQty and P_ProdCode.
                    If P_SchemeF = 2 And Val(P_tmpPDqty) > 0 Then
                        retSch = Sk_PartyProductSchemeOther(P_PCODE, P_ProdCode, P_tmpPDqty, P_Date, 0, 1)
                    Else
                        retSch = ""
                    End If

                    If LTrim(RTrim(retSch)) <> "" Then

                        Dim P_arrSch() As String
                        P_arrSch = Split(retSch, "::")

                        P_PerDayQty = 0
                        P_ProdCode = 0
                    End If

                Else
                    ' No batch passed the filter. The product is reported and skipped, and the
                    ' message wording depends on negative billing.
                    If P_NegativStk = 1 Then
                        MsgBox(P_StrProdName & ": No Any Batch In Stock ???", MsgBoxStyle.Information)
                    Else
                        MsgBox(P_StrProdName & ": Nill Stock ???", MsgBoxStyle.Information)
                    End If

                End If

                ' Closes the stock recordset after each product so the same object can be reopened
                ' for the next one.
                MPr_Stock.Close()
                MPr_Prod.MoveNext()
            End While
        End If

        ' Keeps normal completion from falling into the ERR1 handler.
        Exit Function
ERR1:
        Resume Next
    End Function

End Module
