' Appends products that the user picks to the order grid MSHFlexGrid1 on SK_FrmOrder. It first
' builds an exclusion list from the product numbers already stored in P_Tgt's row data, and an SQL
' listing of the other products, optionally limited to one company. It then opens
' Sk_MultiColMultiSelectionWindowPurOrder, which leaves the chosen product numbers comma-separated
' in P_Nbox and, optionally, matching quantities in N_QTY. For those products it runs one grouped
' query with correlated subqueries for stock, suppliers and rates, writes one grid row per record,
' and calls PurOrderCal on each row. Finally it styles the picture columns and focuses the last
' row.
Imports AxMSHierarchicalFlexGridLib
Imports MSHierarchicalFlexGridLib

Partial Module Sk_ModOrder

    ''' <summary>
    ''' The return value is never assigned, so the function returns Nothing. Its only effect is on
    ''' MSHFlexGrid1 and on the text boxes that the picker fills. P_Nbox must hold comma-separated
    ''' product numbers after the picker call for any row to be added.
    ''' </summary>
    Public Function Sk_AddOtherProductToOrderGrid(SK_FrmOrder As SK_FrmOrder, ByRef P_Tgt As AxMSHFlexGrid, ByRef P_Nbox As System.Windows.Forms.TextBox, Optional ByRef N_QTY As TextBox = Nothing, Optional ByRef PChallan As String = "")

        ' Any runtime error skips to the next statement instead of aborting. A bad field or an
        ' out-of-range split on one row therefore leaves that row partly filled, and the loop
        ' carries on.
        On Error Resume Next

        Dim flggrd As Integer
        Dim pSpl3A As String = String.Empty, pSpl3 As String = String.Empty, pSt As String = String.Empty
        Dim pSpl2A As String = String.Empty, pSpl2 As String = String.Empty, pSpl1 As String = String.Empty
        Dim tBrDate As String = String.Empty, tBrCode As String = String.Empty, tBrName As String = String.Empty
        Dim pPrDate As String = String.Empty, pPrCode As String = String.Empty, pPrName As String = String.Empty
        Dim PBrRate As Double, sBrCode As String = String.Empty, ps2A As String = String.Empty
        Dim PPrRate As Double, sPcodeRP As String = String.Empty, ps2 As String = String.Empty
        Dim sPcode As Integer, pPcode As Integer
        Dim psRate1Act As String = String.Empty, ps1Act As String = String.Empty
        Dim psRate2Act As String = String.Empty, ps2Act As String = String.Empty
        Dim pPcodeRP As String = String.Empty, pS1 As String = String.Empty
        Dim SBackOrderQty As String = String.Empty
        Dim SortC As Double, CQty1 As Double, CQTY As Double, CQty11 As Double, pQty1 As Double
        Dim Pqty As Double, PackQty2 As Double, PackQty1 As Double
        Dim pDateForOrd As String = String.Empty
        Dim packNum As Double
        Dim pack As String = String.Empty
        Dim Qty As Double
        Dim sindex As Integer
        Dim pAns As MsgBoxResult
        Dim pRecCount As Integer
        Dim pq As String = String.Empty, pk As String = String.Empty, pE1 As String = String.Empty, pE2 As String = String.Empty
        Dim pC As String = String.Empty, pD1 As String = String.Empty, pB As String = String.Empty, pB2 As String = String.Empty
        Dim pB1 As String = String.Empty, pC1 As String = String.Empty, pD As String = String.Empty, pf As String = String.Empty
        Dim pl3 As String = String.Empty, pn As String = String.Empty, pr As String = String.Empty, pw As String = String.Empty
        Dim pE As String = String.Empty
        Dim pRowNo As Integer, I As Integer
        Dim PNdat As String = String.Empty
        Dim pAutoCompare As String = String.Empty, pRPcode As String = String.Empty
        Dim pRChallan As String = String.Empty, pRPno As String = String.Empty
        Dim pRMrp As Double, pRRate As Double
        Dim pAutoCompParts() As String, tmp() As String, pBrSplitUp() As String, pPrSplitUp() As String
        Dim pPack() As String, pPcodeNames() As String, pPprSplitUp() As String, pPBrSplitUp() As String
        Dim PRpPname As String = String.Empty, PRPno1 As String = String.Empty
        Dim pBrowse1 As String = String.Empty, pBrowse2 As String = String.Empty, pBrowse3 As String = String.Empty
        Dim ProductAccess As String = String.Empty
        Dim obAdd() As String
        ' Maps a product number to the quantity typed for it in N_QTY, matched by position in the
        ' two comma lists. It is only filled when isOB is true.
        Dim cRateMrpDiscCache As New Dictionary(Of Long, Double)
        ' True only when N_QTY was passed and holds something other than blank or a lone comma. It
        ' decides whether column 4 comes from cRateMrpDiscCache or from the computed shortfall.
        Dim isOB As Boolean
        Dim PRS As New ADODB.Recordset


        With SK_FrmOrder

            ' The list is seeded with '0' so it is never empty and the NOT IN clause stays valid.
            ' Because of the seed, the empty-string branch below is not taken. With row data 12
            ' and 40, the list becomes '0','12','40'.
            PNdat = "'0'"

            For I = 1 To P_Tgt.Rows - 1
                ' Row data on P_Tgt holds each row's Pno1. This loop adds it to the exclusion
                ' list, which keeps products already on the order out of the picker.
                pRowNo = P_Tgt.get_RowData(I)
                If PNdat = "" Then
                    PNdat = "'" & pRowNo & "'"
                Else
                    PNdat = PNdat & ",'" & pRowNo & "'"
                End If
            Next

            Dim CPnoWithExtraFields As String, ProductFields As String
            Dim ProductExtra1 As String, ProductExtra2 As String, ProductExtra3 As String
            Dim PLType As Integer, ParaArrayCount As Integer
            Dim PColCount As Integer

            ' The form key becomes PURCHASEORDERPRODSETTING after the UCase and concatenation
            ' below.
            CPnoWithExtraFields = UCase("PurchaseOrder")
            ProductFields = ""
            ProductExtra1 = ""
            ProductExtra2 = ""
            ProductExtra3 = ""
            PLType = 0
            ParaArrayCount = 1


            Dim proddt As New DataTable
            CPnoWithExtraFields = UCase(CPnoWithExtraFields) & "PRODSETTING"
            ' ProductFields, the three browse captions and PColCount are read after this call to
            ' build the picker SQL and to set its column count.
            dmGetProductBrowserFields(CPnoWithExtraFields, ProductFields, pBrowse1, pBrowse2, pBrowse3, PColCount)


            If .chkPrdFilter.Checked = False Then
                pE = "SELECT product.Pno1 AS [NO], product.pname AS [PRODUCT NAME],'' AS QTY, product.Pno AS PNO, " & _
                   "Ltrim(Rtrim(Str(Product.pack1))) + ' X ' + Ltrim(Rtrim(Str(Product.Pack2))) AS PACKING, " & _
                   "party.pname AS COMPANY, " & _
                   "product.groupname AS [GROUP] FROM product LEFT JOIN party ON product.company = party.pcode " & _
                   "Where Val(Product.Pno1) Not In (" & PNdat & ") Order By product.pname"

                ' Picker source without the company filter. It joins stock, groups per product,
                ' and leaves out every Pno1 in PNdat.
                ProductAccess = "SELECT " & ProductFields & " FROM (product LEFT JOIN party ON product.company = party.pcode) LEFT JOIN stock ON product.Pno1 = stock.pno1 " & _
                                 "Where Val(Product.Pno1) Not In (" & PNdat & ") GROUP BY product.Pno1, product.pname, " & _
                                 "product.Pno, Product.pack1 ,Product.Pack2, party.pname, product.groupname order by product.pname"
            Else

                pE = "SELECT product.Pno1 AS [NO], product.pname AS [PRODUCT NAME],'' AS QTY, product.Pno AS PNO, " & _
                     "Ltrim(Rtrim(Str(Product.pack1))) + ' X ' + Ltrim(Rtrim(Str(Product.Pack2))) AS PACKING, " & _
                     "party.pname AS COMPANY, " & _
                     "product.groupname AS [GROUP] FROM product LEFT JOIN party ON product.company = party.pcode " & _
                     "Where Val(Product.Pno1) Not In (" & PNdat & ") and company=" & Val(.Text6.Text) & " Order By product.pname"

                ' Same picker source as the other branch, restricted to company = Val(Text6.Text).
                ' A blank or non-numeric Text6 becomes company 0.
                ProductAccess = "SELECT " & ProductFields & " FROM (product LEFT JOIN party ON product.company = party.pcode) LEFT JOIN stock ON product.Pno1 = stock.pno1 " & _
                                "Where Val(Product.Pno1) Not In (" & PNdat & ") and company=" & Val(.Text6.Text) & " GROUP BY product.Pno1, product.pname, " & _
                               "product.Pno, Product.pack1 ,Product.Pack2, party.pname, product.groupname order by product.pname"

            End If


            ' Opens the multi-select picker. PColCount + 2 is passed as the column count. The
            ' chosen product numbers come back in P_Nbox, and optional quantities in N_QTY.
            Sk_MultiColMultiSelectionWindowPurOrder(P_Nbox, ProductAccess, pms.G_Con, P_Nbox, pBrowse1, pBrowse2, pBrowse3, 1, PColCount + 2, ProductAccess, True, PChallan, N_QTY)

            ' AndAlso short-circuits, so N_QTY.Text is never read when N_QTY is Nothing.
            isOB = N_QTY IsNot Nothing AndAlso Not N_QTY.Text.Trim = "" AndAlso Not N_QTY.Text.Trim = ","
            If (isOB) Then
                obAdd = Split(N_QTY.Text, ",")
            End If

            ' Reads as (Trim = "") = False, so the block runs only when the picker returned at
            ' least one product.
            If P_Nbox.Text.Trim = "" = False Then
                tmp = Split(P_Nbox.Text, ",")

                For I = LBound(tmp) To UBound(tmp)
                    pr = tmp(I)

                    ' Val keeps only the leading number, and a zero or non-numeric entry is not
                    ' cached. For P_Nbox "12,40" with N_QTY "5,3", the cache becomes 12→5 and
                    ' 40→3. A repeated product number keeps its last quantity, and entries past
                    ' the end of obAdd are skipped.
                    Dim iProdCache As Long = Val(pr)
                    If (isOB AndAlso iProdCache > 0 AndAlso I >= LBound(obAdd) AndAlso I <= UBound(obAdd)) Then
                        cRateMrpDiscCache(iProdCache) = Val(obAdd(I))
                    End If

                    If pn = "" Then
                        ' Builds the quoted IN list for the main query. Single quotes are doubled,
                        ' so "12,40" becomes '12','40'.
                        pn = "'" & Replace(pr, "'", "''") & "'"
                    Else
                        pn = pn & ",'" & Replace(pr, "'", "''") & "'"
                    End If

                Next


                ' Chooses the SQL expression for the rate column Prate. The default is the last
                ' stock purchase rate. Each checked option below overwrites it, so with several
                ' checked, the later check wins and rbPurNetRate has the final say.
                pl3 = "Last(Stock.Purchaserate)"

                If .Option4.Checked = True Then
                    pl3 = dmBuildLatestPurRateFieldExpression()
                End If
                If .Option5.Checked = True Then pl3 = "Last(Stock.Salerate)"
                If .Option6.Checked = True Then pl3 = "Last(Stock.Mrp)"
                If .Option7.Checked = True Then pl3 = "Last(Stock.Instrate)"
                If .Option8.Checked = True Then
                    pl3 = "Last(Stock.Traderate)"
                    PRS = New ADODB.Recordset
                End If
                If .rbPurNetRate.Checked = True Then
                    pl3 = "Last(Stock.netrate)"
                    PRS = New ADODB.Recordset
                End If


                pD = "Select Sum(Stock.Quantity) From Stock Where Stock.Pno1 = Product.Pno1"
                ' For each product, returns the largest margin as a percentage of MRP when any
                ' purchase line has MRP above net rate. Otherwise it returns the smallest net
                ' rate. An MRP of 0 is divided as 1. For example, MRP 100 and net rate 80 give
                ' (100-80)/100*100 = 20.
                pC1 = "Select iif(Max(Purchasedetail.mrp - Purchasedetail.Netrate)>0,Max((Purchasedetail.mrp - Purchasedetail.Netrate)/iif(Purchasedetail.mrp=0,1,Purchasedetail.mrp)*100),Min(Purchasedetail.Netrate)) From Purchasedetail Where Purchasedetail.Pno1 = Product.pno1 And Purchasedetail.mrp is not null And Purchasedetail.Netrate is not null"
                ' Finds the supplier whose purchase line produced the pC1 value and returns
                ' "name::code::value". The code parses these three parts into ps2, sPcodeRP and
                ' PPrRate.
                pB1 = "Select Last(Party.Pname) + '::' + Ltrim(Rtrim(Str(Last(Party.Pcode)))) + '::' + Str(iif((Last(Purchasedetail.mrp) - Last(Purchasedetail.Netrate))>0,((Last(Purchasedetail.mrp) - Last(Purchasedetail.Netrate))/Last(iif(Purchasedetail.mrp=0,1,Purchasedetail.mrp))*100),Last(Purchasedetail.Netrate))) From (Purchase Inner Join Purchasedetail On Purchase.Sno = Purchasedetail.Sno) Inner Join Party On Purchase.Pcode = Party.Pcode Where Purchasedetail.Pno1 = Product.pno1 And iif((Purchasedetail.mrp - Purchasedetail.Netrate)>0,((Purchasedetail.mrp - Purchasedetail.Netrate)/iif(Purchasedetail.mrp=0,1,Purchasedetail.mrp)*100),Purchasedetail.Netrate) = (" & pC1 & ") And Purchasedetail.mrp is not null And Purchasedetail.Netrate is not null And Purchase.Pcode is Not null"
                ' Gives the latest purchase date for the product as dd/mm/yyyy. pB uses it to find
                ' the supplier of that most recent purchase.
                pB2 = "Select Format(Max(Purchase.Sdate),'dd/mm/yyyy') From Purchase Inner Join Purchasedetail On Purchase.Sno = Purchasedetail.Sno Where Purchasedetail.Pno1 = Product.pno1"
                ' Returns "name::code::date" for a supplier whose purchase falls on the pB2 date.
                ' The match compares formatted date strings, not date values.
                pB = "Select Last(Party.Pname) + '::' + Ltrim(Rtrim(Str(Last(Party.Pcode)))) + '::' + Format(Last(Purchase.Sdate),'dd/mm/yyyy') From (Purchase Inner Join Purchasedetail On Purchase.Sno = Purchasedetail.Sno) Inner Join Party On Purchase.Pcode = Party.Pcode Where Purchasedetail.Pno1 = Product.pno1 And Format(Purchase.Sdate,'dd/mm/yyyy') = (" & pB2 & ") And Purchase.Pcode is Not null"

                ' Same margin-or-lowest-rate rule as pC1, applied to transfer-in lines whose
                ' header has postinginreport = True.
                pD1 = "Select iif(Max(Transferindetail.mrp - Transferindetail.Netrate)>0,Max((Transferindetail.mrp - Transferindetail.Netrate)/iif(Transferindetail.mrp=0,1,Transferindetail.mrp)*100),Min(Transferindetail.Netrate)) From Transferin INNER JOIN Transferindetail On Transferin.Sno = Transferindetail.Sno Where Transferin.postinginreport = True And Transferindetail.Pno1 = Product.pno1 And Transferindetail.mrp is not null And Transferindetail.Netrate is not null"
                ' Transfer-in counterpart of pB1. It returns "name::code::value" for the party
                ' whose posted transfer matches the pD1 value.
                pC = "Select Last(Party.Pname) + '::' + Ltrim(Rtrim(Str(Last(Party.Pcode)))) + '::' + Str(iif((Last(Transferindetail.mrp) - Last(Transferindetail.Netrate))>0,((Last(Transferindetail.mrp) - Last(Transferindetail.Netrate))/Last(iif(Transferindetail.mrp=0,1,Transferindetail.mrp))*100),Last(Transferindetail.Netrate))) From (Transferin Inner Join Transferindetail On Transferin.Sno = Transferindetail.Sno) Inner Join Party On Transferin.Pcode = Party.Pcode Where Transferin.postinginreport = True And Transferindetail.Pno1 = Product.pno1 And iif((Transferindetail.mrp - Transferindetail.Netrate)>0,((Transferindetail.mrp - Transferindetail.Netrate)/iif(Transferindetail.mrp=0,1,Transferindetail.mrp)*100),Transferindetail.Netrate) = (" & pD1 & ") And Transferindetail.mrp is not null And Transferindetail.Netrate is not null And Transferin.Pcode is not null"
                ' Gives the latest posted transfer-in date. pE1 uses it in the same way that pB
                ' uses pB2.
                pE2 = "Select Format(Max(Transferin.Sdate),'dd/mm/yyyy') From Transferin Inner Join Transferindetail On Transferin.Sno = Transferindetail.Sno Where Transferin.postinginreport = True And Transferindetail.Pno1 = Product.pno1"
                pE1 = "Select Last(Party.Pname) + '::' + Ltrim(Rtrim(Str(Last(Party.Pcode)))) + '::' + Format(Last(Transferin.Sdate),'dd/mm/yyyy') From (Transferin Inner Join Transferindetail On Transferin.Sno = Transferindetail.Sno) Inner Join Party On Transferin.Pcode = Party.Pcode Where Transferin.postinginreport = True And Transferindetail.Pno1 = Product.pno1 And Format(Transferin.Sdate,'dd/mm/yyyy') = (" & pE2 & ") And Transferin.Pcode is not null"
                ' Gives the first linked supplier, as "name::code", from ProdSupplier entries that
                ' match either the product or its company. Str may put a leading space before the
                ' code, which Val later ignores.
                pk = "Select First(Party.Pname) + '::' + Str(First(Party.Pcode)) From ProdSupplier INNER JOIN Party On Prodsupplier.Pcode = Party.Pcode Where Prodsupplier.Pno1 = Product.Pno1 Or Prodsupplier.Company = Product.Company"

                ' One row per selected product, with current stock as the sum of stock quantities
                ' and the subqueries as Spl1 to Spl3A. The loop below reads these columns by their
                ' aliases. HAVING limits the groups to the product numbers in pn.
                pq = "SELECT product.pno as pno,product.pno1 As Pno1,product.pname As Product,Ltrim(rtrim(Str(product.pack1))) + ' X ' + ltrim(Rtrim(Str(product.pack2))) As Packing,party.pname As Company,product.minimum As MinQty,product.maximum As MaxQty,Sum(Stock.Quantity) As CurQty,(" & pk & ") AS Spl1,(" & pB1 & ") AS Spl2,(" & pC & ") AS Spl2A,(" & pB & ") AS Spl3,(" & pE1 & ") AS Spl3A," & pl3 & " AS Prate,Last(Stock.mrp) AS Mrp,product.PURCHASETAX As Ptax,'0' As SaleQty,'0' As OrdGQty " & _
                   " FROM (product LEFT JOIN party ON product.company = party.pcode) LEFT JOIN Stock On Product.Pno1 = Stock.Pno1 " & _
                   " GROUP BY product.pno,product.pno1,Product.Company, product.pname,product.pack1, product.pack2, party.pname,Product.Company, product.minimum, product.maximum, product.PURCHASETAX Having Val(Product.Pno1) In (" & pn & ")"

                pf = pq & " Order By Product.pname"

                ' Closes any recordset still open before it is replaced, so no open cursor is
                ' dropped.
                If PRS IsNot Nothing Then
                    If PRS.State = 1 Then PRS.Close()
                End If

                PRS = New ADODB.Recordset

                ' A static cursor is used because RecordCount is read next and gates the loop.
                PRS.Open(pf, pms.G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)

                pRecCount = PRS.RecordCount

                If pRecCount > 0 Then

                    Do Until PRS.EOF

                        ' When a product has a blank pno, the user is asked about mapping.
                        ' Answering Yes leaves the loop, so that product and every later one are
                        ' not added. Answering No adds the row anyway.
                        If UseEMilan Then
                            If PRS.Fields("pno").Value.ToString.Trim = "" Then

                                pAns = MsgBox(UCase(PRS.Fields("Product").Value) & Chr(13) & Chr(13) & "Do you want To Map UPC?", vbYesNo, "ALERT :: UPC NOT FOUND FOR PRODUCT ::")
                                If pAns = vbYes Then
                                    Exit Do
                                End If

                            End If
                        End If


                        ' The new row's index equals the old row count, so each record appends
                        ' exactly one row. Its RowData keeps Pno1, the value that exclusion lists
                        ' are built from.
                        sindex = .MSHFlexGrid1.Rows

                        .MSHFlexGrid1.Rows = sindex + 1

                        .MSHFlexGrid1.set_RowData(sindex, PRS.Fields("Pno1").Value)
                        .MSHFlexGrid1.set_TextMatrix(sindex, 0, PRS.Fields("Product").Value)
                        .MSHFlexGrid1.set_TextMatrix(sindex, 1, PRS.Fields("MinQty").Value)
                        .MSHFlexGrid1.set_TextMatrix(sindex, 2, PRS.Fields("MaxQty").Value)

                        If Not IsDBNull(PRS.Fields("CurQty").Value) Then
                            If PRS.Fields("CurQty").Value.ToString() <> "" Then
                                ' Formatting to two decimals and assigning back to a Double rounds
                                ' the stock quantity. For example, 37.456 becomes 37.46.
                                Qty = Format(Val(PRS.Fields("CurQty").Value.ToString()), "########0.00")
                            Else
                                Qty = 0
                            End If
                        Else
                            Qty = 0
                        End If

                        ' When Packing is null or empty, only packNum is reset. pack keeps the
                        ' value it had for the previous row.
                        If Not IsDBNull(PRS.Fields("Packing").Value) Then
                            If PRS.Fields("Packing").Value.ToString() <> "" Then
                                pack = PRS.Fields("Packing").Value
                            Else
                                packNum = 0
                            End If
                        Else
                            packNum = 0
                        End If

                        ' Packing has the form "a X b". For example, "10 X 12" splits into "10 "
                        ' and " 12", so Pqty = 120 units per pack. Without an X, pPack(1) raises
                        ' an error that is skipped, and PackQty2 keeps its earlier value.
                        pPack = Split(pack, "X")

                        PackQty1 = Val(pPack(0))

                        PackQty2 = Val(pPack(1))
                        Pqty = Val(PackQty1) * Val(PackQty2)
                        pQty1 = 0.0
                        CQty11 = 0.0
                        CQty1 = 0
                        CQTY = Qty

                        ' Splits stock into whole packs and loose units when it covers at least
                        ' one pack. With 250 units and Pqty 120, CQty1 = Fix(2.08) = 2 and CQTY =
                        ' 250 Mod 120 = 10. Below one pack, or when Pqty is 0, CQty1 stays 0 and
                        ' CQTY keeps the full quantity.
                        If Val(CQTY) >= Val(Pqty) Then
                            If Val(Pqty) > 0 Then
                                pQty1 = Val(CQTY) / Val(Pqty)
                                pQty1 = Fix(Val(pQty1))
                                CQty1 = Val(CQty1) + Val(pQty1)
                                CQTY = Val(CQTY) Mod Val(Pqty)
                                CQTY = Fix(Val(CQTY))
                            End If
                        End If


                        ' Both parts are rounded to whole numbers before display.
                        CQty1 = Format(Val(CQty1), "########0;{########0}")
                        CQTY = Format(Val(CQTY), "########0;{########0}")

                        ' Column 3 shows "packs-loose", for example "2-10". When there are no
                        ' loose units it shows just the pack count.
                        If Val(CQTY) > 0 Then
                            .MSHFlexGrid1.set_TextMatrix(sindex, 3, CQty1 & "-" & CQTY)
                        Else
                            .MSHFlexGrid1.set_TextMatrix(sindex, 3, CQty1)
                        End If


                        ' The suggested order quantity is maximum minus stock, or minimum minus
                        ' stock when no maximum is set. Val("2-10") reads only 2, so stock counts
                        ' in whole packs here. For example, maximum 10 with column 3 "2-10" gives
                        ' SortC = 8.
                        If Val(.MSHFlexGrid1.get_TextMatrix(sindex, 2)) > 0 Then
                            SortC = Val(.MSHFlexGrid1.get_TextMatrix(sindex, 2)) - Val(.MSHFlexGrid1.get_TextMatrix(sindex, 3))
                        Else
                            SortC = Val(.MSHFlexGrid1.get_TextMatrix(sindex, 1)) - Val(.MSHFlexGrid1.get_TextMatrix(sindex, 3))
                        End If
                        SBackOrderQty = "BY FORCE"

                        ' A negative shortfall, from stock above the target, is clamped to 0.
                        If Val(SortC) < 0 Then SortC = 0

                        ' Per-row values are reset here so that blank subquery results do not
                        ' inherit the previous product's suppliers or rates.
                        pS1 = ""
                        pPcodeRP = ""
                        ps2Act = ""
                        psRate2Act = ""
                        ps1Act = ""
                        psRate1Act = ""
                        pPcode = 5
                        sPcode = 5
                        ps2 = ""
                        sPcodeRP = ""
                        PPrRate = 0.0
                        ps2A = ""
                        sBrCode = ""
                        PBrRate = 0.0
                        pPrName = ""
                        pPrCode = ""
                        pPrDate = ""
                        tBrName = ""
                        tBrCode = ""
                        tBrDate = ""

                        If isOB Then
                            Dim v As Double = 0.0
                            ' TryGetValue leaves v at 0 when the product has no entry in the
                            ' cache, so products without a typed quantity get 0 instead of SortC.
                            cRateMrpDiscCache.TryGetValue(Val(PRS.Fields("Pno1").Value), v)
                            .MSHFlexGrid1.set_TextMatrix(sindex, 4, CStr(v))
                        Else
                            .MSHFlexGrid1.set_TextMatrix(sindex, 4, Val(SortC))
                        End If

                        .MSHFlexGrid1.set_TextMatrix(sindex, 5, 0)

                        ' Each subquery result is normalized to "" when it is null or empty, so
                        ' the blank checks below decide whether to parse it.
                        If Not IsDBNull(PRS.Fields("Spl1").Value) Then
                            If PRS.Fields("Spl1").Value.ToString() <> "" Then
                                pSpl1 = PRS.Fields("Spl1").Value
                            Else
                                pSpl1 = ""
                            End If
                        Else
                            pSpl1 = ""
                        End If
                        If Not IsDBNull(PRS.Fields("Spl2").Value) Then
                            If PRS.Fields("Spl2").Value.ToString() <> "" Then
                                pSpl2 = PRS.Fields("Spl2").Value
                            Else
                                pSpl2 = ""
                            End If
                        Else
                            pSpl2 = ""
                        End If
                        If Not IsDBNull(PRS.Fields("Spl2A").Value) Then
                            If PRS.Fields("Spl2A").Value.ToString() <> "" Then
                                pSpl2A = PRS.Fields("Spl2A").Value
                            Else
                                pSpl2A = ""
                            End If
                        Else
                            pSpl2A = ""
                        End If


                        If pSpl1.Trim <> "" Then
                            ' Spl1 is "name::code" from the ProdSupplier link. The name goes to
                            ' column 10 and the code to column 26.
                            pPcodeNames = Split(pSpl1, "::")
                            pS1 = pPcodeNames(0)
                            pPcodeRP = pPcodeNames(1)
                        End If

                        If pSpl2.Trim <> "" Then
                            ' Spl2 is "name::code::value" from purchases. The third part is the
                            ' margin or rate that is compared against the transfer-in result.
                            pPrSplitUp = Split(pSpl2, "::")
                            ps2 = pPrSplitUp(0)
                            sPcodeRP = pPrSplitUp(1)
                            PPrRate = CDbl(pPrSplitUp(2))
                        End If

                        If pSpl2A.Trim <> "" Then
                            pBrSplitUp = Split(pSpl2A, "::")
                            ps2A = pBrSplitUp(0)
                            sBrCode = pBrSplitUp(1)
                            PBrRate = CDbl(pBrSplitUp(2))
                        End If


                        ' Keeps the source with the higher margin-or-rate value, and purchases win
                        ' ties. For example, a purchase value of 20 against a transfer value of 15
                        ' chooses the purchase supplier for columns 14 and 28.
                        If Val(PPrRate) >= Val(PBrRate) Then
                            If ps2.Trim <> "" Then
                                ps2Act = ps2
                                psRate2Act = sPcodeRP
                            End If
                        Else
                            If ps2A.Trim <> "" Then
                                ps2Act = ps2A
                                psRate2Act = sBrCode
                            End If
                        End If

                        If Not IsDBNull(PRS.Fields("Spl3").Value) Then
                            If PRS.Fields("Spl3").Value.ToString() <> "" Then
                                pSpl3 = PRS.Fields("Spl3").Value
                            Else
                                pSpl3 = ""
                            End If
                        Else
                            pSpl3 = ""
                        End If
                        If Not IsDBNull(PRS.Fields("Spl3A").Value) Then
                            If PRS.Fields("Spl3A").Value.ToString() <> "" Then
                                pSpl3A = PRS.Fields("Spl3A").Value
                            Else
                                pSpl3A = ""
                            End If
                        Else
                            pSpl3A = ""
                        End If

                        If pSpl3.Trim <> "" Then
                            pPprSplitUp = Split(pSpl3, "::")
                            pPrName = pPprSplitUp(0)
                            pPrCode = pPprSplitUp(1)
                            pPrDate = pPprSplitUp(2)
                        End If

                        If pSpl3A.Trim <> "" Then
                            pPBrSplitUp = Split(pSpl3A, "::")
                            tBrName = pPBrSplitUp(0)
                            tBrCode = pPBrSplitUp(1)
                            tBrDate = pPBrSplitUp(2)
                        End If

                        ' Keeps the party from the more recent source. The purchase party is kept
                        ' only when its date is strictly later than the transfer date. An equal
                        ' date chooses the transfer party, and when one date is missing the other
                        ' source is used.
                        If pPrDate.Trim <> "" Then
                            If tBrDate.Trim <> "" Then
                                If CDate(pPrDate) > CDate(tBrDate) Then
                                    If pPrName.Trim <> "" Then
                                        ps1Act = pPrName
                                        psRate1Act = pPrCode
                                    End If
                                Else
                                    If tBrName.Trim <> "" Then
                                        ps1Act = tBrName
                                        psRate1Act = tBrCode
                                    End If
                                End If
                            Else
                                If pPrName.Trim <> "" Then
                                    ps1Act = pPrName
                                    psRate1Act = pPrCode
                                End If
                            End If
                        Else
                            If tBrName.Trim <> "" Then
                                ps1Act = tBrName
                                psRate1Act = tBrCode
                            End If
                        End If

                        ' Only non-blank names are written, so these columns stay empty on the new
                        ' row when no supplier was found.
                        If pS1.Trim <> "" Then
                            .MSHFlexGrid1.set_TextMatrix(sindex, 10, pS1.Trim)
                        End If
                        If ps1Act.Trim <> "" Then
                            .MSHFlexGrid1.set_TextMatrix(sindex, 12, ps1Act.Trim)
                        End If
                        If ps2Act.Trim <> "" Then
                            .MSHFlexGrid1.set_TextMatrix(sindex, 14, ps2Act.Trim)
                        End If

                        If IsDBNull(PRS.Fields("Packing").Value) Then
                            .MSHFlexGrid1.set_TextMatrix(sindex, 15, "")
                        Else
                            .MSHFlexGrid1.set_TextMatrix(sindex, 15, PRS.Fields("Packing").Value)
                        End If
                        ' Column 16 is the rate chosen by pl3, formatted by pms.DecimalUpto24Num.
                        ' Column 17 is MRP to two decimals.
                        .MSHFlexGrid1.set_TextMatrix(sindex, 16, pms.DecimalUpto24Num(Val(PRS.Fields("Prate").Value.ToString())))
                        .MSHFlexGrid1.set_TextMatrix(sindex, 17, Format(Val(PRS.Fields("Mrp").Value.ToString()), "########0.00"))
                        ' Amount is quantity times rate. For example, 8 × 12.5 becomes "100.00"
                        ' after the format on the next line.
                        .MSHFlexGrid1.set_TextMatrix(sindex, 18, Val(.MSHFlexGrid1.get_TextMatrix(sindex, 4)) * Val(.MSHFlexGrid1.get_TextMatrix(sindex, 16)))
                        .MSHFlexGrid1.set_TextMatrix(sindex, 18, Format(Val(.MSHFlexGrid1.get_TextMatrix(sindex, 18)), "########0.00"))
                        .MSHFlexGrid1.set_TextMatrix(sindex, 19, PRS.Fields("Ptax").Value)
                        ' PurOrderCal runs after quantity, rate, amount and tax are in place for
                        ' this row.
                        PurOrderCal(SK_FrmOrder, Val(sindex), SK_FrmOrder)

                        If Not IsDBNull(PRS.Fields("Company").Value) Then
                            If PRS.Fields("Company").Value.ToString() <> "" Then
                                .MSHFlexGrid1.set_TextMatrix(sindex, 24, PRS.Fields("Company").Value)
                            Else
                                .MSHFlexGrid1.set_TextMatrix(sindex, 24, "")
                            End If
                        Else
                            .MSHFlexGrid1.set_TextMatrix(sindex, 24, "")
                        End If

                        .MSHFlexGrid1.set_TextMatrix(sindex, 25, "0")
                        ' Party codes are stored as numbers. A blank code becomes 0, and Val
                        ' ignores the leading space that Str may add.
                        .MSHFlexGrid1.set_TextMatrix(sindex, 26, Val(pPcodeRP))
                        .MSHFlexGrid1.set_TextMatrix(sindex, 27, Val(psRate1Act))
                        .MSHFlexGrid1.set_TextMatrix(sindex, 28, Val(psRate2Act))
                        .MSHFlexGrid1.set_TextMatrix(sindex, 29, "0")

                        .MSHFlexGrid1.set_TextMatrix(sindex, 30, "0")
                        .MSHFlexGrid1.set_TextMatrix(sindex, 31, "0")
                        .MSHFlexGrid1.set_TextMatrix(sindex, 32, "0")

                        ' Every row added here is marked "BY FORCE" in column 33.
                        .MSHFlexGrid1.set_TextMatrix(sindex, 33, SBackOrderQty)
                        .MSHFlexGrid1.set_TextMatrix(sindex, 34, PRS.Fields("pno").Value)

                        If .chkAutoCompare.Checked = True Then

                            ' pAutoCompare is read as five comma parts in order: product number,
                            ' party code, challan, rate and MRP. The party code and product number
                            ' are resolved through dmget_partyCode and dmget_pno.
                            If pAutoCompare <> "" Then
                                pAutoCompParts = Split(pAutoCompare, ",")
                                pRPno = pAutoCompParts(0)
                                pRPcode = pAutoCompParts(1)
                                PRpPname = dmget_partyCode(pRPcode)
                                pRChallan = pAutoCompParts(2)
                                pRRate = Val(pAutoCompParts(3))
                                pRMrp = pAutoCompParts(4)
                                PRPno1 = dmget_pno(pRPno)
                                .MSHFlexGrid1.set_TextMatrix(sindex, 28, PRpPname)
                                .MSHFlexGrid1.set_TextMatrix(sindex, 14, pRChallan)
                                .MSHFlexGrid1.set_TextMatrix(sindex, 32, PRPno1)
                                .MSHFlexGrid1.set_TextMatrix(sindex, 16, pRMrp)
                                .MSHFlexGrid1.set_TextMatrix(sindex, 17, pRRate)
                                ' When column 13 of row flggrd is not blank, columns 7, 9 and 11
                                ' get Image1 and columns 29 to 31 are zeroed. Setting Rows to
                                ' sindex then drops the row just added, and Image2 with a red
                                ' background is applied to column 13.
                                If .MSHFlexGrid1.get_TextMatrix(flggrd, 13).Trim <> "" Then
                                    .MSHFlexGrid1.Col = 7
                                    .MSHFlexGrid1.CellPicture = .Image1.Image
                                    .MSHFlexGrid1.CellBackColor = .MSHFlexGrid1.BackColorFixed
                                    .MSHFlexGrid1.set_TextMatrix(sindex, 29, 0)
                                    .MSHFlexGrid1.Col = 9
                                    .MSHFlexGrid1.CellPicture = .Image1.Image
                                    .MSHFlexGrid1.CellBackColor = .MSHFlexGrid1.BackColorFixed
                                    .MSHFlexGrid1.set_TextMatrix(sindex, 30, 0)
                                    .MSHFlexGrid1.Col = 11
                                    .MSHFlexGrid1.CellPicture = .Image1.Image
                                    .MSHFlexGrid1.CellBackColor = .MSHFlexGrid1.BackColorFixed
                                    .MSHFlexGrid1.set_TextMatrix(sindex, 31, 0)
                                    .MSHFlexGrid1.Rows = sindex

                                    .MSHFlexGrid1.Col = 13
                                    .MSHFlexGrid1.CellPicture = .Image2.Image
                                    .MSHFlexGrid1.CellBackColor = Color.Red
                                End If
                            End If
                        End If
                        PRS.MoveNext()
                    Loop
                End If
                ' The recordset is closed once after the loop, including when the loop was left
                ' early through the mapping prompt.
                If Not PRS Is Nothing Then PRS.Close()
            End If
            ' Runs only when the grid has data rows below the header. flexFillRepeat makes each
            ' picture and color setting apply to the whole Row..RowSel range of the column.
            If .MSHFlexGrid1.Rows > 1 Then
                .MSHFlexGrid1.FixedRows = 1
                .MSHFlexGrid1.FillStyle = MSHierarchicalFlexGridLib.FillStyleSettings.flexFillRepeat
                .MSHFlexGrid1.Row = 1
                .MSHFlexGrid1.Col = 7
                ' Columns 7, 9, 11 and 13 get Image1 and the fixed back color on every data row,
                ' including rows that were already there before this call.
                .MSHFlexGrid1.RowSel = .MSHFlexGrid1.Rows - 1
                .MSHFlexGrid1.ColSel = 7
                .MSHFlexGrid1.CellPicture = .Image1.Image
                .MSHFlexGrid1.CellPictureAlignment = 4
                .MSHFlexGrid1.CellBackColor = .MSHFlexGrid1.BackColorFixed
                .MSHFlexGrid1.Row = 1
                .MSHFlexGrid1.Col = 9
                .MSHFlexGrid1.RowSel = .MSHFlexGrid1.Rows - 1
                .MSHFlexGrid1.ColSel = 9
                .MSHFlexGrid1.CellPicture = .Image1.Image
                .MSHFlexGrid1.CellPictureAlignment = 4
                .MSHFlexGrid1.CellBackColor = .MSHFlexGrid1.BackColorFixed
                .MSHFlexGrid1.Row = 1
                .MSHFlexGrid1.Col = 11
                .MSHFlexGrid1.RowSel = .MSHFlexGrid1.Rows - 1
                .MSHFlexGrid1.ColSel = 11
                .MSHFlexGrid1.CellPicture = .Image1.Image
                .MSHFlexGrid1.CellPictureAlignment = 4
                .MSHFlexGrid1.CellBackColor = .MSHFlexGrid1.BackColorFixed
                .MSHFlexGrid1.Row = 1
                .MSHFlexGrid1.Col = 13
                .MSHFlexGrid1.RowSel = .MSHFlexGrid1.Rows - 1
                .MSHFlexGrid1.ColSel = 13
                .MSHFlexGrid1.CellPicture = .Image1.Image
                .MSHFlexGrid1.CellPictureAlignment = 4
                .MSHFlexGrid1.CellBackColor = .MSHFlexGrid1.BackColorFixed
                ' The quantity cell of the last row gets a distinct back color. Focus and TopRow
                ' then bring that last row into view.
                .MSHFlexGrid1.Row = .MSHFlexGrid1.Rows - 1
                .MSHFlexGrid1.Col = 4
                .MSHFlexGrid1.CellBackColor = System.Drawing.ColorTranslator.FromOle(&HFF00&)
                .MSHFlexGrid1.Focus()
                .MSHFlexGrid1.TopRow = .MSHFlexGrid1.Rows - 1
            End If
        End With


        ' Resets every local before returning. This does not change what the caller sees, which is
        ' only the state of the grid and text boxes.
        flggrd = Nothing : pSpl3A = Nothing : pSpl3 = Nothing : pSt = Nothing : pSpl2A = Nothing : pSpl2 = Nothing
        pSpl1 = Nothing : pPBrSplitUp = Nothing : tBrDate = Nothing : pAutoCompParts = Nothing : tBrCode = Nothing
        tBrName = Nothing : pPrDate = Nothing : pPrCode = Nothing : pPrName = Nothing : pPprSplitUp = Nothing
        PBrRate = Nothing : sBrCode = Nothing : ps2A = Nothing : PPrRate = Nothing : sPcodeRP = Nothing : ps2 = Nothing
        sPcode = Nothing : pPcode = Nothing : tmp = Nothing : pBrSplitUp = Nothing : pPcodeNames = Nothing
        psRate1Act = Nothing : ps1Act = Nothing : psRate2Act = Nothing : ps2Act = Nothing : pPcodeRP = Nothing : pS1 = Nothing
        SBackOrderQty = Nothing : pPack = Nothing : SortC = Nothing : CQty1 = Nothing : CQTY = Nothing : CQty11 = Nothing
        pQty1 = Nothing : Pqty = Nothing : PackQty2 = Nothing : PackQty1 = Nothing : pDateForOrd = Nothing
        packNum = Nothing : pack = Nothing : Qty = Nothing : pf = Nothing : packNum = Nothing : sindex = Nothing
        pAns = Nothing : pRecCount = Nothing : pq = Nothing : pk = Nothing : pE1 = Nothing : pE2 = Nothing
        pC = Nothing : pD1 = Nothing : pB = Nothing : pB2 = Nothing : pB1 = Nothing : pC1 = Nothing : pD = Nothing
        pl3 = Nothing : pn = Nothing : pr = Nothing : pw = Nothing : pE = Nothing : pRowNo = Nothing : I = Nothing
        PNdat = Nothing : pAutoCompare = Nothing : pRPcode = Nothing : pRChallan = Nothing : pRPno = Nothing
        pRMrp = Nothing : pRRate = Nothing : pAutoCompParts = Nothing : PRpPname = Nothing : PRPno1 = Nothing
        pBrowse1 = Nothing : pBrowse2 = Nothing : pBrowse3 = Nothing : ProductAccess = Nothing : obAdd = Nothing
        PRS = Nothing
    End Function

End Module
