' Collects a party's pending packing-slip lines up to a given date, lets the user pick them in the
' SK_FrmCusparty picker, and copies each picked line into caller-owned list controls and a
' conversion grid while keeping running totals in caller text boxes. The single function reads
' settings from Parameter, stops when the conversion grid already has rows, loads pending lines
' through Sk_LoadCusparty with the same SQL, then walks the picker grid row by row. Each list
' argument gains exactly one entry per copied line, so lists that start equal in length stay
' aligned by index. The pack numbers of the copied lines come back as a comma-separated string,
' and the early exits return Nothing.
Partial Module Sk_ModPartyOrderConversion
    ''' <summary>
    ''' All arguments are untyped and used late-bound. P_LProd needs ListCount and Items.Data, the
    ''' other lists Items.add (P_LFree uses AddItem), the P_Txt arguments a Text property, and
    ''' ConvertGrid rows, cols and set_TextMatrix. P_Invno and P_Invtype are copied unchanged into
    ''' every conversion row.
    ''' </summary>
    Public Function P_GetPartyPackDetail_210511(ByRef P_PCODE, ByRef P_Date, ByRef P_InvoiceType, ByRef P_TxtNitem, ByRef P_TxtAmt, ByRef P_TxtTax, ByRef P_TxtDis, ByRef P_TxtRnd, ByRef P_TxtGross, Optional ByRef P_LProd = Nothing, Optional ByRef P_LBatch = Nothing, Optional ByRef P_LQty = Nothing, Optional ByRef P_LFree = Nothing, Optional ByRef P_LAmt = Nothing, Optional ByRef P_LDisper = Nothing, Optional ByRef P_LDis = Nothing, Optional ByRef P_LTaxPer = Nothing, Optional ByRef P_LGodown = Nothing, Optional ByRef P_LTax = Nothing, Optional ByRef P_LMRP = Nothing, Optional ByRef P_LScheme = Nothing, Optional ByRef P_LOrgRate = Nothing, Optional ByRef P_LRate = Nothing, Optional ByRef P_LNetRate = Nothing, Optional ByRef P_LNetAmt = Nothing, Optional ByRef P_LDisRSQty = Nothing, Optional ByRef P_LDisRS = Nothing, Optional ByRef P_LDisForNet = Nothing, Optional ByRef P_LExcise = Nothing, Optional ByRef P_LBatchToPrint = Nothing, Optional ByRef P_LFlatRate = Nothing, Optional ByRef P_LRepQty = Nothing, Optional ByRef P_LRSCalAmt = Nothing, Optional ByRef P_LRsCalAmtDis = Nothing, Optional ByRef P_LPackNo = Nothing, Optional ByRef P_LPacking = Nothing, Optional ByRef P_LPlanTaxDis = Nothing, Optional ByRef ConvertGrid = Nothing, Optional ByRef P_Invno = Nothing, Optional ByRef P_Invtype = Nothing) As Object
        ' Any runtime error jumps to ERR1, whose Resume Next continues at the statement after the
        ' one that failed, so the later steps still run.
        On Error GoTo ERR1
        On Error GoTo ERR1
        '-----------------------------------------------------------------------------------------
        Dim Rsw As Microsoft.Office.Interop.Access.Dao.Recordset
        Dim cnt As Integer
        Dim strSql As String
        Dim A1 As Double, A2 As Double
        Dim A3 As Integer, A4 As Integer, A5 As Integer, A6 As Integer, A7 As Integer
        Dim Prd As Integer
        Dim TotNitem As Double, TotAmt As Double, TotDis As Double, TotTax As Double
        Dim NegativeBilling, MultiDis As Integer
        Dim TnDate
        Dim ProdPos As String, BatchPos As String, NearExpDays As String, NearExpOption As String
        Dim ord_date As Date, p_ord_date As Date
        Dim p_ord_batch As String, P_BatchToPrint As String, P_Godown As String, P_Pname As String
        Dim P_Rate As Double, P_MRp As Double, P_Qty As Double, P_Free As Double, P_Amt As Double
        Dim P_Dis As Double, P_Net_Amt As Double, P_Scheme As Double, P_ProductPos As Double
        Dim P_Disper As Double, P_NetRate As Double, P_tax As Double, P_FlatRate As Double
        Dim P_ProdPcode As Double
        Dim P_Excise As String, P_RepQty As String
        Dim objList As Integer
        Dim x As Integer
        Dim js As Integer
        Dim P_Disfornet As Double
        Dim P_GrsAmt2 As Double, P_Grs_Amt As Double, P_gror As String
        Dim p_packdet_orgrate As Double
        Dim p_chalanno1 As String, p_chalanno11, P_ChalanNo2, P_PackNo
        Dim P_Qty_Status As String
        Dim P_NearExpDays1 As String, p_packdet_taxper As String
        Dim temp_date
        Dim W_width As String, W_alignment As String
        Dim W_displaycol As String, W_repposition As String
        Dim DescStrS As String
        Dim P_Packdet_Descrip As String
        Dim rstempQty As Double, rstempQty1 As Double
        Dim MID_ds As Double
        Dim j As Integer
        Dim order_ini_val As Double, order_ini_qty As Double, order_ini_dis As Double, order_ini_tax As Double
        Dim order_ini_amt As Double
        Dim ZeroRate As Integer
        Dim itmcnt As Integer
        Dim countPack As Integer


        Dim rsFromParameter As New ADODB.Recordset
        Dim rsPack As New ADODB.Recordset
        Dim AutoSchemeSaleFrom As String
        Dim DescStr As String
        '-----------------------------------------------------------------------------------------


        strsql = "Select * From Parameter"
        ' Only the current (first) row of Parameter is read; its settings are copied into locals
        ' and the recordset is closed before it is reused for the pending-lines query.
        rsFromParameter.Open(strsql, pms.G_Con, ADODB.CursorTypeEnum.adOpenDynamic)
        ' Null columns become empty strings, so Val(NearExpDays) later yields 0 for a missing
        ' setting.
        If Not IsDBNull(rsFromParameter.Fields!AutoSchemeSaleFrom.Value) Then
            AutoSchemeSaleFrom = rsFromParameter.Fields!AutoSchemeSaleFrom.Value
        Else
            AutoSchemeSaleFrom = ""
        End If
        If Not IsDBNull(rsFromParameter.Fields!nearexpirydays.Value) Then
            NearExpDays = rsFromParameter.Fields!nearexpirydays.Value
        Else
            NearExpDays = ""
        End If
        ' Boolean flags from Parameter are turned into 1 or 0.
        If rsFromParameter.Fields!negativebilling.Value = True Then
            NegativeBilling = 1
        Else
            NegativeBilling = 0
        End If
        If rsFromParameter.Fields!multidiscount.Value = True Then
            MultiDis = 1
        Else
            MultiDis = 0
        End If
        If rsFromParameter IsNot Nothing Then rsFromParameter.Close()

        ' Rows already in the conversion grid mean lines were converted for this invoice; the
        ' function shows a message and returns Nothing without touching any list or total.
        cnt = ConvertGrid.rows()

        If cnt > 0 Then
            MsgBox("Packing Slip / Challan Already Converted in this Invoice ", MsgBoxStyle.Information)
            Exit Function
        End If

        ' Pending lines are those whose quantity + free + replacement quantity still exceeds
        ' ConvQty, for pack entries of this party dated on or before P_Date. The date is written
        ' as an Access #MM/dd/yyyy# literal whatever the locale, and P_PCODE passes through Val,
        ' so non-numeric text becomes 0. Rows sort by product name, date, then numeric pack
        ' number. The picker columns read below follow this field order, starting at column 2 for
        ' pname.
        strsql = "SELECT product.pname, (Packdetail.quantity) As Qty, Packdetail.freequantity as Free, Pack.Invno, format(Pack.Invdate,'dd/MM/yyyy'),Product.Pno1 As Pno1,FORMAT(packdetail.NetAmount,'########0.00') as NetAmount ,packdetail.batchno,format(packdetail.mrp,'#####0.00') as Mrp,packdetail.expdate,format(packdetail.rate,'########0.00####') as Rate,format(packdetail.orgrate,'#########0.00####') as OrgRate,packdetail.scheme,packdetail.discountper,packdetail.discount,packdetail.tax,packdetail.amount,packdetail.batchtoprint,packdetail.godownname,packdetail.discountrs,packdetail.productpos,packdetail.netrate,packdetail.TaxPer,packdetail.flatrate,packdetail.excise,packdetail.repqty FROM (Pack INNER JOIN Packdetail ON Pack.Invno = Packdetail.Invno) INNER JOIN product ON" & _
            " Packdetail.pno1 = product.pno1 Where Pack.Pcode = (" & Val(P_PCODE) & ")" & _
            " And Pack.[invdate] <= #" & Format(P_Date, "MM/dd/yyyy") & "#" & _
              " And (Packdetail.quantity+Packdetail.FreeQuantity+Packdetail.repqty) > Packdetail.ConvQty" & _
              " And Entrytype = true Order By Product.Pname,Pack.invdate,val(Pack.invno)"
        Dim PackingCount As Integer = 0
        ' A static cursor is opened so RecordCount gives the real number of pending lines rather
        ' than -1.
        rsFromParameter.Open(strsql, pms.G_Con, ADODB.CursorTypeEnum.adOpenStatic)
        PackingCount = rsFromParameter.RecordCount

        If PackingCount <= 0 Then
            MsgBox("No. Pending Packing Slip / Challan ", MsgBoxStyle.Information)
            Exit Function
        End If

        ' DescStr, W_width and W_displaycol describe the picker's visible columns and go straight
        ' to Sk_LoadCusparty.
        DescStr = "Product NAME,QTY,FREE,PACK NO,DATE,,NET AMT"
        W_width = "3000,800,800,1000,900,1,1100,1100"
        W_displaycol = "1,7,7,1,1,1,7,1,1"
        BatchPos = "|SL|FIFO BATCH,SINGLE BATCH"
        ProdPos = "SELECT"
        W_alignment = "3000"
        W_repposition = "1"
        NearExpOption = "EXCLUDE NEAR EXPIRY"
        P_NearExpDays1 = "SELECT"

        W_alignment = "3000"
        W_repposition = "1"

        DescStrS = ""
        ' The near-expiry option is prefilled with the Parameter value, 0 when it was empty.
        DescStrS = "NEAR EXPIRY DAYS|$|" & Val(NearExpDays)

        ' After this call returns, the user's choices are read back from the grids and Text1 of
        ' SK_FrmCusparty.
        Call Sk_LoadCusparty(strsql, 0, DescStr, W_width, W_displaycol, 1, pms.G_Con, 1, "", "", Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, "", 0, 0, 0, 0, 0, 0, 0, True, 1, "8:F", False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", Nothing, Nothing, Nothing, Nothing, "Select The Range", "")

        '============================ Get Pack Detail ========================================
        If SK_FrmCusparty.MSHFlexGrid1.Rows = 1 Then Exit Function
        ' Past the header-only check above, rows 1 and 2 of MSHFlexGrid3 carry option flags in
        ' column 1; row 2 is tested last, so it wins when both hold 1.
        If SK_FrmCusparty.MSHFlexGrid3.get_TextMatrix(1, 1) = 1 Then
            W_repposition = 1
        End If
        If SK_FrmCusparty.MSHFlexGrid3.get_TextMatrix(2, 1) = 1 Then
            W_repposition = 2
        End If

        ' The near-expiry days typed by the user replace the Parameter value; Val turns a blank
        ' box into 0.
        NearExpDays = Val(SK_FrmCusparty.Text1.Text)
        ' With the MSHFlexGrid4 flag set, TnDate moves ahead by that many days, for example P_Date
        ' plus 30 days, and is kept as dd/MM/yyyy text.
        If SK_FrmCusparty.MSHFlexGrid4.get_TextMatrix(1, 1) = 1 Then
            TnDate = DateAdd(DateInterval.Day, Val(NearExpDays), P_Date)
            TnDate = Format(TnDate, "dd/MM/yyyy")
        Else
            TnDate = Format(P_Date, "dd/MM/yyyy")
        End If

        ' objList is the index the next P_LProd item will get, used with Items.Data to tag each
        ' product with its code.
        objList = P_LProd.ListCount

        ' Prd stays 0 when no row is ticked, and then every picker row is converted; once any row
        ' has 1 in column 1, Prd becomes 5 and only ticked rows are taken.
        Prd = 0
        For x = 1 To SK_FrmCusparty.MSHFlexGrid1.Rows - 1
            If SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(x, 1) = 1 Then
                Prd = 5
                Exit For
            End If
        Next x

        TotAmt = 0
        ' P_ChalanNo2 gathers the pack numbers of the chosen rows as a comma list. A number equal
        ' to the previous row's is skipped, and otherwise InStr skips one whose text is already in
        ' the list; rows 12, 12, 15 give "12,15".
        For j = 1 To SK_FrmCusparty.MSHFlexGrid1.Rows - 1
            If Prd = 0 Or SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(j, 1) = 1 Then
                p_chalanno1 = Val(SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(j, 5))

                If p_chalanno1 <> p_chalanno11 Then
                    If P_ChalanNo2 = "" Then
                        P_ChalanNo2 = p_chalanno1
                    Else
                        js = 0
                        js = InStr(P_ChalanNo2, p_chalanno1)
                        If js = 0 Then P_ChalanNo2 = P_ChalanNo2 & "," & p_chalanno1
                    End If
                End If
                p_chalanno11 = Val(SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(j, 5))
            End If
        Next j

        ' Through DAO on pms.Db, not the ADO connection, the order value is summed as
        ' quantity*Rate over orderindetail rows whose sno is in that list; a Null sum, when
        ' nothing matches, gives 0.
        Rsw = pms.Db.OpenRecordset("select Sum(quantity*Rate) as Odval from orderindetail where sno in (" & P_ChalanNo2 & ")", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
        If Not (IsDBNull((Rsw.Fields("odval").Value))) Then
            order_ini_amt = Val(Rsw.Fields("odval").Value)
        Else
            order_ini_amt = 0
        End If

        ' The conversion grid gets seven columns, 0 to 6, filled per line below.
        ConvertGrid.cols = 7


        countPack = 0

        ' Same selection rule as the list-building loop above, so both loops visit the same rows.
        For x = 1 To SK_FrmCusparty.MSHFlexGrid1.Rows - 1
            If Prd = 0 Or SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(x, 1) = 1 Then
                P_PackNo = Val(SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(x, 5))

                ' MID_ds still holds the previous row's pack number here, because it is reassigned
                ' only further down, so consecutive rows of one pack add it once: pack numbers 5,
                ' 5, 7 give "5,7".
                If P_PackNo <> MID_ds Then
                    If temp_date = "" Then
                        temp_date = P_PackNo
                    Else
                        temp_date = temp_date & "," & P_PackNo
                    End If
                End If

                ' The grid grows by one row before writing at countPack. Starting empty, rows
                ' becomes 1 and row 0 is written, so countPack is always rows - 1 for a grid that
                ' started empty.
                ConvertGrid.rows = ConvertGrid.rows + 1

                P_Pname = SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(x, 2)
                ' Numeric columns pass through Val, so blank or non-numeric cells become 0;
                ' ord_date and p_ord_date take the picker text as dates.
                P_Qty = Val(SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(x, 3))
                P_Free = Val(SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(x, 4))
                MID_ds = Val(SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(x, 5))
                ord_date = SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(x, 6)
                P_ProdPcode = Val(SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(x, 7))
                P_Net_Amt = Val(SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(x, 8))
                p_ord_batch = SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(x, 9)
                P_MRp = Val(SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(x, 10))
                p_ord_date = SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(x, 11)
                P_Rate = Val(SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(x, 12))
                p_packdet_orgrate = Val(SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(x, 13))
                P_Scheme = SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(x, 14)
                P_Disper = Val(SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(x, 15))
                P_Dis = Val(SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(x, 16))
                P_tax = Val(SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(x, 17))
                P_Amt = Val(SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(x, 18))
                P_BatchToPrint = SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(x, 19)
                P_Godown = SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(x, 20)
                P_Disfornet = Val(SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(x, 21))
                P_ProductPos = Val(SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(x, 22))
                P_NetRate = Val(SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(x, 23))
                p_packdet_taxper = SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(x, 24)
                P_FlatRate = Val(SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(x, 25))
                P_Excise = Val(SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(x, 26))
                P_RepQty = Val(SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(x, 27))

                ' Column 3 stores the full line quantity. For example, qty 10, free 2 and
                ' replacement 1 give 13, the same sum the query compares with ConvQty.
                ConvertGrid.set_TextMatrix(countPack, 0, MID_ds)
                ConvertGrid.set_TextMatrix(countPack, 1, P_ProdPcode)
                ConvertGrid.set_TextMatrix(countPack, 2, p_ord_batch)
                ConvertGrid.set_TextMatrix(countPack, 3, Val(P_Qty) + Val(P_Free) + Val(P_RepQty))
                ConvertGrid.set_TextMatrix(countPack, 4, P_ProductPos)
                ConvertGrid.set_TextMatrix(countPack, 5, P_Invno)
                ConvertGrid.set_TextMatrix(countPack, 6, P_Invtype)

                A7 = 0
                A6 = 0
                A5 = 0
                A4 = 0
                P_Disfornet = 0
                A3 = 0
                P_Packdet_Descrip = ""
                A2 = order_ini_val
                A1 = order_ini_qty
                TotDis = order_ini_dis
                TotTax = order_ini_tax
                itmcnt = 0
                P_gror = ""
                P_Qty_Status = ""


                ' The product name is added and tagged with its product code through Items.Data at
                ' objList, the index the new item just took.
                P_LProd.Items.add(P_Pname)
                P_LProd.Items.Data(objList) = Val(P_ProdPcode)
                P_LBatch.Items.add(p_ord_batch)
                P_LRate.Items.add(DecimalUpto24Num(P_Rate))
                P_LMRP.Items.add(Format(P_MRp, "########0.00"))
                P_LQty.Items.add(P_Qty)

                'Pack Free
                P_LFree.AddItem(P_Free)

                ' TotNitem is the line amount from the pack detail, and TotAmt keeps the running
                ' amount of all lines copied in this call.
                TotNitem = P_Amt
                TotAmt = TotAmt + TotNitem

                P_LAmt.Items.add(Format(Val(TotNitem), "########0.00"))
                ' Assigning the formatted text back to the Double rounds the discount to two
                ' decimals, so 3.456 becomes 3.46 before it is listed and added to the totals.
                P_Dis = Format(Val(P_Dis), "########0.00")

                P_LDisper.Items.add(Format(Val(P_Disper), "########0.00"))
                P_LDis.Items.add(Format(Val(P_Dis), "########0.00"))

                P_LTaxPer.Items.add(p_packdet_taxper)


                P_LGodown.Items.add(P_Godown)
                P_LBatchToPrint.Items.add(P_BatchToPrint)
                P_LFlatRate.Items.add(P_FlatRate)
                P_LRepQty.Items.add(P_RepQty)
                ' Blank placeholders keep these lists one entry per line like the others.
                P_LRSCalAmt.Items.add(" ")
                P_LRsCalAmtDis.Items.add(" ")

                P_LPackNo.Items.add(MID_ds)
                P_LPacking.Items.add(" ")

                P_LPlanTaxDis.Items.add(" ")

                P_LTax.Items.add(Format(Val(P_tax), "########0.00"))
                P_LScheme.Items.add(P_Scheme)
                P_LOrgRate.Items.add(p_packdet_orgrate)
                P_LNetRate.Items.add(Format(Val(P_NetRate), "########0.00#####"))
                P_LNetAmt.Items.add(Format(Val(P_Net_Amt), "########0.00"))
                P_LExcise.Items.add(Format(Val(P_Excise), "########0.00"))
                ' P_Disfornet was reset to 0 above, so all three of these lists receive 0.00 for
                ' every copied line.
                ZeroRate = 0
                P_LDisRSQty.Items.add(Format(Val(P_Disfornet), "########0.00"))
                P_LDisRS.Items.add(Format(Val(ZeroRate), "########0.00"))
                P_LDisForNet.Items.add(Format(0, "########0.00"))
                ' Totals add to whatever the text boxes already hold, so they stay cumulative
                ' across lines and calls; each is reformatted to two decimals after adding.
                P_TxtNitem.Text = Val(P_TxtNitem.Text) + 1

                P_TxtAmt.Text = Val(P_TxtAmt.Text) + Val(TotNitem)
                P_TxtAmt.Text = Format(Val(P_TxtAmt.Text), "########0.00")

                P_TxtTax.Text = Val(P_TxtTax.Text) + Val(P_tax)
                P_TxtTax.Text = Format(Val(P_TxtTax.Text), "########0.00")

                P_TxtDis.Text = Val(P_TxtDis.Text) + Val(P_Dis)
                P_TxtDis.Text = Format(Val(P_TxtDis.Text), "########0.00")


                ' Gross before round-off is amount plus tax minus discount, all taken from the
                ' reformatted text boxes.
                P_GrsAmt2 = Val(P_TxtAmt.Text) + Val(P_TxtTax.Text) - Val(P_TxtDis.Text)

                ' Rounds to the nearest whole number, with .5 going up: 123.40 gives Fix 123, then
                ' 123.5 > 123.40, so 123; 123.60 and 123.50 give 124.
                P_Grs_Amt = Fix(Val(P_GrsAmt2))
                P_Grs_Amt = P_Grs_Amt + 0.5

                If Val(P_Grs_Amt) > Val(P_GrsAmt2) Then
                    P_Grs_Amt = P_Grs_Amt - 0.5
                Else
                    P_Grs_Amt = P_Grs_Amt + 0.5
                End If

                P_TxtGross.Text = Format(Val(P_Grs_Amt), "###0.00")
                ' Round-off is rounded gross minus unrounded gross, for example 123 - 123.40 =
                ' -0.40.
                P_TxtRnd.Text = Val(P_Grs_Amt) - Val(P_GrsAmt2)
                P_TxtRnd.Text = Format(Val(P_TxtRnd.Text), "########0.00")

                ' Both indices advance only for copied lines, keeping objList on the next P_LProd
                ' index and countPack on the next grid row.
                objList = objList + 1

                countPack = countPack + 1

            End If
        Next

        ' The return value is the comma list of pack numbers built in the main loop, or Nothing
        ' when no row was copied.
        P_GetPartyPackDetail_210511 = temp_date

        ' Clearing the locals here does not change the returned value or the caller's controls.
        P_Grs_Amt = 0
        P_GrsAmt2 = 0
        TotNitem = 0
        P_Qty_Status = Nothing
        P_gror = Nothing
        itmcnt = 0
        TotTax = 0
        TotDis = 0
        A1 = 0
        A2 = 0
        A3 = 0
        A4 = 0
        A5 = 0
        A6 = 0
        A7 = 0
        P_RepQty = Nothing
        P_Excise = Nothing
        P_FlatRate = 0
        P_NetRate = 0
        P_ProductPos = 0
        P_Disfornet = 0
        P_Godown = Nothing
        P_Amt = 0
        P_tax = 0
        P_Dis = 0
        P_Scheme = 0
        p_packdet_orgrate = 0
        p_ord_date = Nothing
        p_ord_batch = Nothing
        P_Net_Amt = 0
        P_ProdPcode = 0
        ord_date = Nothing
        P_Free = 0
        P_Qty = 0
        P_Pname = Nothing
        MID_ds = 0
        P_PackNo = Nothing
        countPack = 0
        order_ini_amt = 0
        p_chalanno11 = Nothing
        js = 0
        P_ChalanNo2 = Nothing
        p_chalanno1 = Nothing
        j = 0
        TotAmt = 0
        x = 0
        Prd = 0
        objList = 0
        TnDate = Nothing
        P_BatchToPrint = Nothing
        P_NearExpDays1 = Nothing
        NearExpOption = Nothing
        W_repposition = Nothing
        W_alignment = Nothing
        ProdPos = Nothing
        BatchPos = Nothing
        W_displaycol = Nothing
        W_width = Nothing
        DescStr = Nothing
        PackingCount = 0
        strsql = Nothing
        cnt = 0
        MultiDis = 0
        NegativeBilling = 0
        NearExpDays = Nothing
        AutoSchemeSaleFrom = Nothing
        P_Packdet_Descrip = Nothing
        ZeroRate = 0
        Rsw = Nothing
        rsFromParameter = Nothing
        rsPack = Nothing
        P_Rate = 0
        P_MRp = 0
        P_Disper = 0
        p_packdet_taxper = Nothing
        DescStrS = Nothing
        order_ini_val = 0
        order_ini_qty = 0
        order_ini_dis = 0
        rstempQty = 0
        order_ini_tax = 0
        rstempQty1 = 0

        Exit Function
' Handler for every runtime error in the function; Resume Next goes back to the statement after
' the one that raised it.
ERR1:
        Resume Next
    End Function

End Module
