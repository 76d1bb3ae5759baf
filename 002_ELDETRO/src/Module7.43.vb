' Converts a party's pending quotations into lines of the sale invoice form passed in as asFrm. It
' reads billing switches from the Parameter table and shows the quotation picker SK_FrmCusparty,
' filled by one query over quotations, their orders and products. The picker is shown again
' whenever a typed starting invoice number fails its checks. For every ticked picker row it opens
' the product's unexpired stock lots oldest first, spreads the remaining quantity over them,
' applies scheme, discount and tax, and appends one P_ListGrid row per lot used. The total, tax,
' discount, round-off and gross boxes passed in are refreshed after each row, and the distinct
' quotation numbers are returned as a comma-separated string.
Imports PMSWNET.clsFrmSk
Imports ADODB
Imports Microsoft.Office.Interop.Access
Imports PMSWNET.pmsFrmTaxDetails
Imports PMSWNET.mdlTaxDetails
Imports pmsClosing

Partial Module Module7

    ''' <summary>
    ''' The P_Txt* arguments are text boxes and P_ListGrid is a grid; all are updated in place. The
    ''' function returns Nothing when the picker is cancelled, has no rows or has nothing ticked.
    ''' Otherwise it returns the quotation number list built in invnos.
    ''' </summary>
    Public Function rkGetPartyQuotDetailForSale(ByRef asFrm As Object, ByRef P_PCODE As Object, ByRef P_Date As Object, ByRef P_InvoiceType As Object, ByRef P_TxtNitem As Object, ByRef P_TxtAmt As Object, ByRef P_TxtTax As Object, ByRef P_TxtDis As Object, ByRef P_TxtRnd As Object, ByRef P_TxtGross As Object, ByRef P_ListGrid As Object, Optional ByRef InvoiceType As String = "SALE", Optional ByRef asBillingOn As String = "SaleRate", Optional ByRef SMObject As Object = Nothing, Optional ByRef SMObjectnO As Object = Nothing, Optional ByRef TaxAcDetail As pmsFrmTaxDetails = Nothing, Optional ByVal dtMUnit As DataTable = Nothing) As Object
        Dim d, dN, cqty, cEx_AdjQty, trate, dMrp, qstock, gfree, lExDate As Double
        Dim cNetRate, cNetAmt, ExAmt, DistTax, dblTtl, ExRate, Gdblttama, DiscountAmt As Double
        Dim netamount, typenos As Double
        Dim SCHAMT, SchemeAmount, strQTY, SchemeSets, DISCAMT1, DISCAMT2, strAcc, chktxt As Double
        Dim lstr() As String
        Dim Scheme As String
        Dim escflg As Integer
        Dim lcount As Integer
        Dim ctemqty As Integer
        Dim pldisc, plsch, Sc_GrpDis, strptype As String
        Dim noepno As Integer
        Dim Schemedis As Object
        Dim pldisrate, pldisc1, pldisc2 As Double
        Dim PartyDisRate, PartyDisc2, PartyDisc1, PartySchRate As Double
        Dim dExciseTaxDed, dISTax, DeductTax, DiscountOn, crs As Double
        Dim schemeDiscpart1 As Single
        Dim groupname, company, ii As Object
        Dim p_ProdNo As Integer
        Dim p_ProdName, p_BatchNo, p_Packing, p_Godown, p_Pack2 As String
        Dim p_ExAdj, lrqty As Double
        Dim invdate, storedate As Date
        Dim invnos, QuotNo, rrs As Object
        Dim ListQty As Integer
        Dim StockCheckMode As Integer
        Dim SchemeProdFrom, NearExpiryDays, BillEmptyStock, MultiDiscount As Object
        Dim ReservedBy As Object
        Dim rk, re, qw, rs As String
        Dim tg As Boolean = False
        Dim tmTbl As New ADODB.Recordset
        Dim tmTbl1 As New ADODB.Recordset
        ' Parameter switches: AutoSchemeSaleFrom = 2 takes the scheme from Sk_PartyProductScheme,
        ' and any other value reads it from the lot's Scheme field. The negativebilling flag
        ' becomes BillEmptyStock, which picks the stock query and the way quantity is split over
        ' lots.
        tmTbl.Open("Select * From Parameter", pms.G_Con, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockUnspecified)
        SchemeProdFrom = tmTbl.Fields("AutoSchemeSaleFrom").Value
        NearExpiryDays = tmTbl.Fields("nearexpirydays").Value
        If tmTbl.Fields("negativebilling").Value = True Then
            BillEmptyStock = 1
        Else
            BillEmptyStock = 0
        End If
        If tmTbl.Fields("multidiscount").Value = True Then
            MultiDiscount = 1
        Else
            MultiDiscount = 0
        End If
        tmTbl.Close()
        Dim saleqty, ret_saleqty As Double
        Dim productname As String
        Dim tq As String
        Dim invno As String
        Dim chkRate As Boolean

        '------------------------qry  for avoiding using(-) unit  or issued qty

        Dim qty1 As String
        Dim qty2 As String
        Dim rQty1 As String
        Dim modiee As Boolean = False
        If modiee Then
            qty1 = " QuotationDetail.quantity  As Qty"
            qty2 = " "
        Else
            ' The remaining quantity is the ordered quantity minus what has been released, with a
            ' NULL ReleaseQty counted as 0. For example, quantity 10 with ReleaseQty 4 gives Qty
            ' 6.
            qty1 = " (QuotationDetail.quantity-Val(iif(QuotationDetail.ReleaseQty is NULL,0,QuotationDetail.ReleaseQty))) As Qty "
            rQty1 = "(QuotationDetail.quantity-Val(iif(QuotationDetail.ReleaseQty is NULL,0,QuotationDetail.ReleaseQty))) As rQty1"

            ' Keeps only lines where ordered plus free quantity still exceeds the released
            ' quantity. For example, 10 ordered + 2 free with 12 released is left out.
            qty2 = " And QuotationDetail.quantity+QuotationDetail.freequantity > Val(iif(QuotationDetail.ReleaseQty is NULL,0,QuotationDetail.ReleaseQty)) "
        End If
        '-------------------------------------------------
        rs = ""
        Dim add As String
        ' A P_PCODE that is zero or not numeric lists quotations of every party with a positive
        ' code. Any other value restricts the list to that one party.
        If Val(P_PCODE) = 0 Then
            add = " >0 "
        Else
            add = " =" & Val(P_PCODE)
        End If

        ' Command1 on the picker is enabled only when a single party was given.
        If Val(P_PCODE) = 0 Then
            SK_FrmCusparty.Command1.Enabled = False
        Else
            SK_FrmCusparty.Command1.Enabled = True
        End If
        ' Dates go into the Access literal as MM/dd/yyyy between # signs, so only quotations dated
        ' on or before P_Date qualify. Rows are ordered by invno, so the lines of one quotation
        ' sit together, which the invnos list below relies on. In the picker grid, column 1 holds
        ' the tick flag and each field of this SELECT lands in column (field position + 2): invno
        ' is column 2, pname column 5 and Qty column 6.
        rs = "SELECT Quotation.invno,format(Quotation.invdate,'dd/MM/yy'),QuotationDetail.quantity  As qQty,product.pname, " & qty1 & ",QuotationDetail.ReleaseQty as IssuedQty, " & _
            " orderin.refno as manualorderno,format(OrderIn.Validdate,'dd/MM/yy'),OrderIndetail.quantity, product.Pno1 As Pno1," & _
            "Product.Saletax , Product.Groupname,Product.Company,format(QuotationDetail.rate,'########.00#######'), QuotationDetail.freequantity, party.pname as SalesManName, party.pcode as SMCode, " & _
            " QuotationDetail.batchno," & rQty1 & ",orderin.sno,format(orderin.date,'dd/MM/yy') as odate,OrderIndetail.quantity,product.saleableno," & _
            "P.pname, QuotationDetail.packing,QuotationDetail.godownname,Quotation.otheradj,product.pack2 " & _
            "FROM (((((Quotation INNER JOIN QuotationDetail ON Quotation.INVNO = QuotationDetail.INVNO) " & _
            " INNER JOIN product ON QuotationDetail.pno1 = product.pno1) " & _
            " LEFT JOIN party ON Quotation.salespersonno = party.pcode) " & _
            " LEFT JOIN ORDERIN ON VAL(IIF(Quotation.Orderno is NULL,0,Quotation.Orderno)) = Orderin.Sno) " & _
            " LEFT JOIN ORDERINDETAIL ON orderin.sno = ORDERINDETAIL.Sno) " & _
            " LEFT JOIN product as P ON product.saleableno = P.pno1 " & _
            "  Where Quotation.Pcode " & add & " And Quotation.[invdate] <= #" & Format(CDate(P_Date), "MM/dd/yyyy") & "# " & qty2 & " Order By Quotation.invno asc"

        ' The picker's column captions, one per selected field and in the same order. re and qw
        ' are further comma-separated per-column lists passed with them.
        rk = "QRO NO,QRO DATE,QRO QTY,PRODUCT NAME,REM QTY,ISSUE QTY,MRONO,MRODATE,MRO QTY,PNO1,S.TAX,,,RATE,FREE,SALESMAN,SMCODE,BATCHNO,REM QTY,SRO NO,SRO DATE,SRO QTY,SALEABLENO,PHYSICALPRODUCTNAME,PACK,GODOWN,EX.ADJ,PACK2"

        re = "1000,1300,1150,3000,1100,1300,1250,1250,1150,1,1,1,1,1,1,1,1,1,1,1200,1300,1200,1,1,1,1"

        qw = "1,1,3,1,3,3,1,1,7,1,1,3,1,1,1,1,1,1,1,1,1,3,1,1"
        Dim Add2 As String
        ' Secondary picker query listing sale lines already raised against a quotation
        ' (sale.quotinvno), for the same party filter. It is shown with the Shead captions and the
        ' Scol and Sfor lists.
        Add2 = "Select sale.quotinvno, saledetail.quantity,sale.invno, format(sale.invdate,'dd/MM/yy') as saledate from sale inner join saledetail on sale.invno=saledetail.invno where sale.pcode " & add & ""
        Dim Scol As String = "1000,1050,1150,1350"
        Dim Shead As String = "QR NO, ISS QTY, SALE NO, SALE DATE"
        Dim Sfor As String = "1,3,1,1"
        ' The loop exists only so that a failed invoice-number check can show the picker again
        ' through Continue Do. Every other path leaves the function from inside the loop.
        Do
            Dim help1(4), help2(4), help3(4), help4(4) As String
            help1(0) = "6" : help2(0) = "20" : help3(0) = "NG" : help4(0) = "OD"
            Sk_ModCusparty.Sk_LoadCusparty(rs, 0, rk, re, qw, 2, pms.G_Con, 1, "Starting Inv No.", "", Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, Add2, 0, Shead, Scol, Sfor, 1, pms.G_Con, Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, "", 0, 0, 0, 0, 0, 0, 0, False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", help1, help2, help3, help4, "Select The Range", "")
            ' An unchecked cbCheckReject is treated as a cancel: nothing is added to P_ListGrid
            ' and Nothing is returned.
            If SK_FrmCusparty.cbCheckReject.CheckState = System.Windows.Forms.CheckState.Unchecked Then
                SK_FrmCusparty.Close()
                Exit Function
            Else
                If SK_FrmCusparty.MSHFlexGrid1.Rows = 1 Then
                    SK_FrmCusparty.Close()
                    Exit Function
                End If
                ' The picker's Text1 box sets NearExpiryDays here and, further down, is also read
                ' as the starting invoice number.
                NearExpiryDays = Val(SK_FrmCusparty.Text1.Text)
                storedate = Format(P_Date, "dd/MM/yyyy")
                If SK_FrmCusparty.MSHFlexGrid1.Rows = 1 Then
                    SK_FrmCusparty.Close()
                    Exit Function
                End If
                ListQty = P_ListGrid.Rows
                Dim ckflag As Integer = 0
                Dim s As Integer
                ' At least one row must have "1" in column 1. Otherwise the user is told, the
                ' picker closes and the function ends without changes.
                For s = 1 To SK_FrmCusparty.MSHFlexGrid1.Rows - 1
                    If SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(s, 1) = 1 Then
                        ckflag = 5
                        Exit For
                    End If
                Next
                If ckflag = 0 Then
                    MsgBox("Please Select atleast One Quotation Invoice.", MsgBoxStyle.Information)
                    SK_FrmCusparty.Close()
                    Exit Function
                End If
                Dim i As Integer
                Dim TMPinvno, TmpInv, Tmpno As Object
                Dim amountt As Double = 0
                Dim cfy As Boolean = False
                ' Gathers the ticked quotation numbers from column 2 into Tmpno. A number is
                ' skipped when it equals the previous row's number or already occurs inside the
                ' list text.
                For i = 1 To SK_FrmCusparty.MSHFlexGrid1.Rows - 1
                    If ckflag = 0 Or SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(i, 1) = 1 Then
                        TMPinvno = SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(i, 2)
                        If TMPinvno <> TmpInv Then
                            If Tmpno = "" Then
                                Tmpno = TMPinvno
                            Else
                                Dim kl As Integer = 0
                                kl = InStr(Tmpno, TMPinvno)
                                If kl = 0 Then
                                    Tmpno = Tmpno & "," & TMPinvno
                                End If
                            End If
                        End If
                        TmpInv = SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(i, 2)
                    End If

                Next
                ' A checked Check1 sets chkRate, which is tested when the rate for each grid row
                ' is chosen.
                If SK_FrmCusparty.Check1.Checked = True Then
                    chkRate = True
                End If
                Dim invck As Short = 0
                ' A non-empty Text1 means a starting invoice number was typed. Three checks run,
                ' and any failure sets tg so the picker is shown again. These are: the number held
                ' in asFrm.Text5 must not be reserved by another user, no sale with that number
                ' may exist, and KeyValidateSale must return 0 when Combo17 is visible.
                If SK_FrmCusparty.Text1.Text.Trim <> "" Then
                    tg = False
                    If Sk_MultiStrNoCreatableDAO(asFrm.Text5, "invno", "", "sale", pms.Db, ReservedBy, "", "") = False Then
                        MsgBox("Please Try Other Reg No !!!" & vbCr & "Reg No Reserved By " & ReservedBy & " ???", MsgBoxStyle.Information) : tg = True
                    End If
                    Dim rsm As Microsoft.Office.Interop.Access.Dao.Recordset
                    ' Apostrophes are doubled so the number can sit inside the quoted SQL literal.
                    ' Any matching sale row blocks the number.
                    rsm = pms.Db.OpenRecordset("select invno from sale where invno = '" & Replace(asFrm.Text5.Text, "'", "''") & "'", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
                    If rsm.RecordCount > 0 Then
                        MsgBox("Please enter other invoice no." & vbCr & "Already invoice created of Inv.No.(" & asFrm.Text5.Text & ").", MsgBoxStyle.Information) : tg = True
                    End If

                    If asFrm.Combo17.Visible = True Then
                        If KeyValidateSale(asFrm.Combo17.Text, SK_FrmCusparty.Text1.Text) > 0 Then
                            MsgBox("Please enter correct invoice no.,Invalid Invoice no entered." & vbCr & vbCr & _
                                   "               " & SK_FrmCusparty.Text1.Text, MsgBoxStyle.Information) : tg = True
                        End If
                    End If
                    If tg = True Then
                        Continue Do
                    End If

                    Dim response As DialogResult
                    response = MessageBox.Show("Are you sure to generate invoice no from " & SK_FrmCusparty.Text1.Text & " ?", "", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                    ' Answering Yes empties the invnoList table over a separate ADODB connection
                    ' to pms.ADOStrcnn3. Either answer still copies the typed number into
                    ' asFrm.Text5.
                    If response = DialogResult.Yes Then
                        Dim mycon As New ADODB.Connection
                        mycon.Open(pms.ADOStrcnn3)
                        mycon.Execute("delete from invnoList")
                        mycon.Close()
                    End If
                    asFrm.Text5.Text = SK_FrmCusparty.Text1.Text
                End If

                ' The invoice grid is resized before any rows are appended.
                DistributionGridResize(asFrm)

                Dim rsAc, lrs, rsnext As New ADODB.Recordset
                Dim objclsmultiunit As New pmsClsMultiUnit_UC
                Dim billcheck As ADODB.Recordset
                Dim BatchName As String
                Dim ProdPos As Integer
                Dim TaxCode As String

                ' Main pass. Each ticked picker line is matched against stock, and one or more
                ' grid rows are appended per line.
                For i = 1 To SK_FrmCusparty.MSHFlexGrid1.Rows - 1
                    If ckflag = 0 Or SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(i, 1) = 1 Then
                        BatchName = ""
                        QuotNo = SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(i, 2)
                        ' A quotation number is appended only when it differs from the previous
                        ' ticked row's number (rrs). Because the query sorts by invno, rows 5, 5,
                        ' 7 give "5,7".
                        If QuotNo <> rrs Then
                            If invnos = "" Then
                                invnos = QuotNo
                            Else
                                invnos = invnos & "," & QuotNo
                            End If
                        End If

                        lrqty = 0
                        rrs = SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(i, 2)
                        p_ProdName = SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(i, 5)
                        ' Picker columns follow query field position + 2: 11 is Pno1, 15 the
                        ' quotation rate, 19 batchno, 26 packing, 27 godown, 28 otheradj and 29
                        ' pack2.
                        p_ProdNo = CInt(Val(SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(i, 11)))
                        p_BatchNo = SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(i, 19)
                        p_Packing = SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(i, 26)
                        p_Godown = SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(i, 27)
                        lrqty = SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(i, 15)
                        p_ExAdj = SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(i, 28)
                        p_Pack2 = SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(i, 29)
                        ' If any sale already points at this quotation, its other adjustment
                        ' p_ExAdj is set to 0. That keeps it out of ExAText and the net amount
                        ' below.
                        tmTbl1.Open("select invno from sale where quotinvno='" & Replace(CStr(QuotNo), "'", "''") & "'", pms.G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
                        If tmTbl1.RecordCount <> 0 Then
                            p_ExAdj = 0
                        End If
                        tmTbl1.Close()

                        billcheck = New ADODB.Recordset

                        Dim stemp As String = ""
                        ctemqty = 0 : stemp = ""
                        ' From the product master, group and company feed the party discount
                        ' lookup, and Saletax becomes the default tax code pldisc. If the product
                        ' row is missing, the values from the previous line are kept.
                        stemp = "select Product.Groupname,Product.Company,Product.Saletax,Product.Salerate from product where product.pno1=" & p_ProdNo
                        billcheck.Open(stemp, pms.G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
                        ctemqty = billcheck.RecordCount
                        If ctemqty > 0 Then
                            groupname = billcheck.Fields("Groupname").Value
                            pldisc = billcheck.Fields("Saletax").Value
                            company = billcheck.Fields("Company").Value
                        End If
                        billcheck.Close()
                        invdate = SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(i, 3)
                        ' When usepartydetail is set, a non-empty tax plan for this party and
                        ' product replaces the product's own tax code.
                        If Val(pms.Mytable328.Fields("usepartydetail").Value.ToString) > 0 Then
                            ii = K_Return_TaxPlan(P_PCODE, p_ProdNo)
                            If Len(ii) > 0 Then pldisc = ii
                        End If
                        Dim dis_dflg As Boolean
                        dis_dflg = False 'For Distribution of Company Disc

                        ' cqty is remaining quantity plus free quantity, the total to be found in
                        ' stock. d and dN keep the paid and free parts apart.
                        cqty = Val(SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(i, 6)) + Val(SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(i, 16))
                        d = Val(SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(i, 6))
                        dN = Val(SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(i, 16))
                        cEx_AdjQty = 0 : dExciseTaxDed = 0 : dISTax = 0 : DeductTax = 0 : DiscountOn = 0 : crs = 0 : strptype = ""
                        ' After the party discount lookup, schemeDiscpart1 becomes the discount
                        ' percent: dExciseTaxDed when P_InvoiceType is 1, dISTax otherwise.
                        Sk_ModPartyOrderConversion.Sk_PartyProdDis_100710(asFrm, P_PCODE, p_ProdNo, groupname, company, dExciseTaxDed, dISTax, DeductTax, DiscountOn, crs)
                        If P_InvoiceType = 1 Then
                            schemeDiscpart1 = dExciseTaxDed
                        Else
                            schemeDiscpart1 = dISTax
                        End If
                        pldisrate = PartyDisRate
                        pldisc2 = PartyDisc2
                        pldisc1 = PartyDisc1
                        Schemedis = PartySchRate
                        noepno = 0
                        Sc_GrpDis = "" : plsch = ""

                        If pms.Mytable328.Fields("multidiscount").Value = True Then
                            ' With multidiscount on, two discount parts are joined as "a+b" and
                            ' the result of MultiDisc replaces the percent. For example, dISTax 5,
                            ' DeductTax 2 and zero party parts give "5+2".
                            plsch = CStr(Val(dISTax) + Val(pldisc2)) & "+" & CStr(Val(DeductTax) + Val(pldisc1))
                            Sc_GrpDis = plsch
                            schemeDiscpart1 = MultiDisc(plsch)
                        End If

                        If BatchName <> "" Then
                            If BillEmptyStock = 0 Then
                                tmTbl.Open("Select * From Stock Where Pno1 = (" & Val(p_ProdNo) & ") and batchno='" & BatchName & "' And (ExpDate > #" & Format(storedate, "MM/dd/yyyy") & "# Or ExpDate is Null) Order BY entdate", pms.G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
                            Else
                                If StockCheckMode = 1 Then
                                    If pms.Mytable328.Fields("negativebilling").Value = False Then
                                        tmTbl.Open("Select * From Stock Where Pno1 = (" & Val(p_ProdNo) & ")  and batchno='" & BatchName & "' And Quantity > (0) And (ExpDate > #" & Format(storedate, "MM/dd/yyyy") & "# Or ExpDate is Null) Order BY entdate", pms.G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
                                    Else
                                        tmTbl.Open("Select * From Stock Where Pno1 = (" & Val(p_ProdNo) & ")  and batchno='" & BatchName & "' And (ExpDate > #" & Format(storedate, "MM/dd/yyyy") & "# Or ExpDate is Null) Order BY entdate", pms.G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
                                    End If
                                Else
                                    If pms.Mytable328.Fields("negativebilling").Value = False Then
                                        tmTbl.Open("Select * From Stock Where Pno1 = (" & Val(p_ProdNo) & ")  and batchno='" & BatchName & "' And Quantity >= (" & Val(cqty) & ") And (ExpDate > #" & Format(storedate, "MM/dd/yyyy") & "# Or ExpDate Is Null) Order BY entdate", pms.G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
                                    Else
                                        tmTbl.Open("Select * From Stock Where Pno1 = (" & Val(p_ProdNo) & ")  and batchno='" & BatchName & "' And (ExpDate > #" & Format(storedate, "MM/dd/yyyy") & "# Or ExpDate Is Null) Order BY entdate", pms.G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
                                    End If
                                End If
                            End If

                        Else
                            ' Stock lots of the product whose ExpDate is after the invoice date or
                            ' empty, oldest entdate first, so lots are used in entry order. With
                            ' BillEmptyStock = 0 there is no quantity filter, and lots with no
                            ' positive quantity are skipped in the loop below. Otherwise, with
                            ' negativebilling off, a lot must either hold any positive quantity or
                            ' hold the whole cqty, depending on StockCheckMode.
                            If BillEmptyStock = 0 Then
                                tmTbl.Open("Select * From Stock Where Pno1 = (" & Val(p_ProdNo) & ") And (ExpDate > #" & Format(storedate, "MM/dd/yyyy") & "# Or ExpDate is Null) Order BY entdate", pms.G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
                            Else
                                If StockCheckMode = 1 Then
                                    If pms.Mytable328.Fields("negativebilling").Value = False Then
                                        tmTbl.Open("Select * From Stock Where Pno1 = (" & Val(p_ProdNo) & ") And Quantity > (0) And (ExpDate > #" & Format(storedate, "MM/dd/yyyy") & "# Or ExpDate is Null) Order BY entdate", pms.G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
                                    Else
                                        tmTbl.Open("Select * From Stock Where Pno1 = (" & Val(p_ProdNo) & ") And (ExpDate > #" & Format(storedate, "MM/dd/yyyy") & "# Or ExpDate is Null) Order BY entdate", pms.G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
                                    End If
                                Else
                                    If pms.Mytable328.Fields("negativebilling").Value = False Then
                                        tmTbl.Open("Select * From Stock Where Pno1 = (" & Val(p_ProdNo) & ") And Quantity >= (" & Val(cqty) & ") And (ExpDate > #" & Format(storedate, "MM/dd/yyyy") & "# Or ExpDate Is Null) Order BY entdate", pms.G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
                                    Else
                                        tmTbl.Open("Select * From Stock Where Pno1 = (" & Val(p_ProdNo) & ") And (ExpDate > #" & Format(storedate, "MM/dd/yyyy") & "# Or ExpDate Is Null) Order BY entdate", pms.G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
                                    End If
                                End If
                            End If
                        End If
                        ' A count of 0 skips the lot loop and shows the no-stock message at the
                        ' end of this line.
                        ctemqty = tmTbl.RecordCount
                        Dim dis As Double
                        dis = productname
                        If ctemqty > 0 Then
                            While Not tmTbl.EOF
                                productname = dis
                                ' lExDate holds the lot quantity. Under negative billing a
                                ' quantity of 0 or less is turned positive (-3 becomes 4, 0
                                ' becomes 1), so the lot still yields a row.
                                lExDate = tmTbl.Fields("Quantity").Value
                                If pms.Mytable328.Fields("negativebilling").Value = True Then
                                    If Val(lExDate) <= 0 Then
                                        lExDate = Val(lExDate) * -1 + 1
                                    End If
                                End If
                                If Val(lExDate) > 0 Then
                                    P_ListGrid.Rows = P_ListGrid.Rows + 1
                                    lcount = P_ListGrid.Rows - 1
                                    P_ListGrid.set_TextMatrix(lcount, 0, p_ProdName)
                                    If chkRate = False Then
                                        If productname = 0 Then
                                            productname = Val(tmTbl.Fields("SaleRate").Value.ToString())
                                        End If
                                        If productname = 0 Then
                                            productname = lrqty
                                        End If
                                    End If
                                    ' The rate that reaches column 3 and trate is the quotation
                                    ' rate from picker column 15, passed through DecimalUpto24Num.
                                    productname = lrqty
                                    P_ListGrid.set_TextMatrix(lcount, 23, Val(p_ProdNo))
                                    P_ListGrid.set_TextMatrix(lcount, 1, tmTbl.Fields("Batchno").Value)
                                    tq = pms.DecimalUpto24Num(productname)
                                    P_ListGrid.set_TextMatrix(lcount, 3, tq)
                                    P_ListGrid.set_TextMatrix(lcount, 2, Format(Val(tmTbl.Fields("mrp").Value.ToString()), "########0.00"))
                                    trate = tq
                                    dMrp = Format(Val(tmTbl.Fields("mrp").Value.ToString()), "########0.00")
                                    ' Without negative billing, a lot supplies the smaller of its
                                    ' own quantity and what is still unplaced (cqty - cEx_AdjQty).
                                    ' Example: cqty 30 and lots of 12 then 25 give 12, then 18.
                                    ' escflg becomes 5 once a lot covers the rest. Under negative
                                    ' billing the whole cqty goes to the first lot.
                                    If BillEmptyStock = 0 Then
                                        saleqty = Val(tmTbl.Fields("Quantity").Value.ToString())
                                        ret_saleqty = Val(cqty) - Val(cEx_AdjQty)
                                        If Val(saleqty) < Val(ret_saleqty) Then
                                            qstock = saleqty
                                            escflg = 0
                                        Else
                                            qstock = ret_saleqty
                                            escflg = 5
                                        End If
                                        qstock = Format(Val(qstock), "########0.00##")
                                        qstock = Val(qstock)
                                        gfree = 0
                                    Else
                                        qstock = Format(Val(cqty), "########0.00##")
                                        qstock = Val(qstock)
                                        gfree = 0
                                        escflg = 5
                                    End If
                                    If dis_dflg = False Then
                                        If SchemeProdFrom = 2 Then
                                            ' With AutoSchemeSaleFrom = 2 the scheme is computed
                                            ' for this party, product, quantity and date.
                                            ' Otherwise the lot's own Scheme text is used.
                                            Scheme = Sk_ModPartyOrderConversion.Sk_PartyProductScheme(P_PCODE, p_ProdNo, qstock, P_Date, 0, 0)
                                        Else
                                            Scheme = tmTbl.Fields("Scheme").Value
                                        End If
                                    End If

                                    ' A blank, "0" or "0+0" scheme leaves the quantity unchanged
                                    ' with no free goods.
                                    If LTrim(RTrim(Scheme)) <> "" And LTrim(RTrim(Scheme)) <> "0" And LTrim(RTrim(Scheme)) <> "0+0" Then
                                        If SchemeProdFrom = 2 Then
                                            ' For a computed scheme, the leading whole number is
                                            ' the free quantity and is taken out of qstock. For
                                            ' example, 12 with scheme "2" gives 10 paid and 2
                                            ' free.
                                            gfree = Fix(Val(Scheme))
                                            qstock = Val(qstock) - Val(gfree)
                                        Else
                                            ' A stock scheme "buy+free" applies only when qstock
                                            ' exceeds the buy part. With "10+2" and qstock 25: a
                                            ' set is 12, Fix(25/12) = 2 sets, 20 paid + 4 free =
                                            ' 24, and the leftover 1 is added to paid. That gives
                                            ' qstock 21 and gfree 4.
                                            lstr = Split(Scheme, "+")
                                            SCHAMT = Val(lstr(0))
                                            SchemeAmount = Val(lstr(1))
                                            If Val(qstock) > Val(SCHAMT) Then
                                                strQTY = Val(SCHAMT) + Val(SchemeAmount)
                                                SchemeSets = Val(qstock) / Val(strQTY)
                                                SchemeSets = Fix(Val(SchemeSets))
                                                DISCAMT1 = Val(SCHAMT) * Val(SchemeSets)
                                                DISCAMT2 = Val(SchemeAmount) * Val(SchemeSets)
                                                strAcc = Val(DISCAMT1) + Val(DISCAMT2)
                                                chktxt = Val(qstock) - Val(strAcc)
                                                DISCAMT1 = Val(DISCAMT1) + Val(chktxt)
                                                qstock = Val(DISCAMT1)
                                                gfree = Val(DISCAMT2)
                                            End If
                                        End If
                                    End If

                                    Dim MultiSchamount, Multidisamount As Double
                                    MultiSchamount = 0
                                    Multidisamount = 0
                                    If dis_dflg = False Then
                                        ' Paid quantity goes to column 4 and free to column 5. The
                                        ' amount is paid quantity times rate only, e.g. 21 × 10 =
                                        ' 210.
                                        P_ListGrid.set_TextMatrix(lcount, 4, qstock)
                                        MultiSchamount = qstock
                                        Multidisamount = 0
                                        P_ListGrid.set_TextMatrix(lcount, 5, gfree)
                                        ExAmt = Val(MultiSchamount) * Val(trate)
                                    Else
                                        If Val(qstock) >= d + dN Then
                                            P_ListGrid.set_TextMatrix(lcount, 4, d)
                                            MultiSchamount = d
                                            P_ListGrid.set_TextMatrix(lcount, 5, dN)
                                            Multidisamount = dN
                                        Else
                                            P_ListGrid.set_TextMatrix(lcount, 4) = IIf(Val(qstock) >= d, d, qstock)
                                            MultiSchamount = IIf(Val(qstock) >= d, d, qstock)
                                            P_ListGrid.set_TextMatrix(lcount, 5) = IIf((Val(qstock) - MultiSchamount) >= dN, dN, (Val(qstock) - MultiSchamount))
                                            Multidisamount = IIf((Val(qstock) - MultiSchamount) >= dN, dN, (Val(qstock) - MultiSchamount))
                                        End If
                                        ExAmt = MultiSchamount * Val(trate)
                                    End If

                                    ' cEx_AdjQty collects the quantity already placed, so the next
                                    ' lot's share in the branch above is reduced by it. It is also
                                    ' the quantity passed to the multi-unit table.
                                    cEx_AdjQty = Val(cEx_AdjQty) + (MultiSchamount + Multidisamount)
                                    d = d - MultiSchamount
                                    dN = dN - Multidisamount
                                    'Qty after Ex/Adj
                                    P_ListGrid.set_TextMatrix(lcount, 6, "")

                                    amountt = amountt + ExAmt

                                    P_ListGrid.set_TextMatrix(lcount, 8, Format(Val(ExAmt), "########0.00"))

                                    ' The discount amount is the line amount times the percent,
                                    ' kept to two decimals. For example, 210 × 5 / 100 = 10.50.
                                    DistTax = Val(ExAmt) * Val(schemeDiscpart1) / 100
                                    DistTax = Format(Val(DistTax), "########0.00")

                                    P_ListGrid.set_TextMatrix(lcount, 7, Format(Val(schemeDiscpart1), "########0.00"))

                                    P_ListGrid.set_TextMatrix(lcount, 9, pldisc)

                                    P_ListGrid.set_TextMatrix(lcount, 14, Format(Val(DistTax), "########0.00"))

                                    P_ListGrid.set_TextMatrix(lcount, 15, p_Godown)
                                    P_ListGrid.set_TextMatrix(lcount, 19, "")

                                    P_ListGrid.set_TextMatrix(lcount, 20, p_Packing)

                                    ' TaxCal_NET works from rate, MRP, paid and free quantity,
                                    ' discount percent and tax code. Its result is shown in column
                                    ' 16 and summed into P_TxtTax. TaxCode is passed on to
                                    ' pmsSetTaxDetails below.
                                    cNetAmt = pms.TaxCal_NET(trate, dMrp, MultiSchamount, Multidisamount, schemeDiscpart1, pldisc, 0, 0, 0, 0, 0, 0, 0, TaxCode, True)
                                    P_ListGrid.set_TextMatrix(lcount, 16, Format(Val(cNetAmt), "########0.00"))

                                    ' The scheme text is shown in column 21 only when schemes come
                                    ' from stock (AutoSchemeSaleFrom = 1).
                                    If SchemeProdFrom = 1 Then
                                        P_ListGrid.set_TextMatrix(lcount, 21, Scheme)
                                    Else
                                        P_ListGrid.set_TextMatrix(lcount, 21, " ")
                                    End If
                                    P_ListGrid.set_TextMatrix(lcount, 18, " ")

                                    ' Net rate per unit is (amount + tax - discount) over paid +
                                    ' free quantity, and gross is that rounded rate times the
                                    ' quantity. Example: (210 + 25.20 - 10.50) / 21 = 10.70, and
                                    ' gross 224.70.
                                    cNetRate = (ExAmt + cNetAmt - DistTax) / (MultiSchamount + Multidisamount)
                                    dblTtl = Format(cNetRate, "########0.00##")
                                    dblTtl = Val(dblTtl)
                                    ExRate = Format(dblTtl, "#######0.00##")
                                    Gdblttama = Format(dblTtl * (MultiSchamount + Multidisamount), "#######0.00")

                                    P_ListGrid.set_TextMatrix(lcount, 10, Format(Val(ExRate), "########0.00"))

                                    P_ListGrid.set_TextMatrix(lcount, 11, Format(Val(Gdblttama), "########0.00"))

                                    DiscountAmt = Val(DiscountOn) * Val(MultiSchamount)

                                    P_ListGrid.set_TextMatrix(lcount, 22, "")

                                    P_ListGrid.set_TextMatrix(lcount, 25, 0)

                                    ' In Accept mode the row's position is its grid index. In
                                    ' Modify mode it comes from txtProdPos or, if that is empty,
                                    ' from the previous row's column 24 plus 1. txtProdPos is
                                    ' cleared after each row, so only the first appended row can
                                    ' take it.
                                    ProdPos = lcount
                                    If asFrm.Command2.Text = "&Accept" Then
                                    ElseIf asFrm.Command2.Text = "&Modify" Then
                                        If asFrm.txtProdPos.Text <> "" Then
                                            ProdPos = asFrm.txtProdPos.Text
                                        Else
                                            ProdPos = P_ListGrid.get_TextMatrix(lcount - 1, 24)
                                            ProdPos = ProdPos + 1
                                        End If
                                    End If
                                    asFrm.txtProdPos.Text = ""

                                    P_ListGrid.set_TextMatrix(lcount, 24, ProdPos)
                                    ' For sector 5 or forms using multiple units, the lot and its
                                    ' cumulative placed quantity are recorded in dtMUnit under
                                    ' this row position.
                                    If pms.sectorId = 5 Or asFrm.useMultiUnit = 1 Then
                                        objclsmultiunit.dmFillMultiUnitDatatable(dtMUnit, p_ProdNo, tmTbl.Fields("Batchno").Value, ProdPos, p_Pack2, cEx_AdjQty, 0, 0, "", "", "", "")
                                    End If
                                    ' Column 59 row status: blank in Accept mode. Otherwise "D"
                                    ' becomes "M" and any other value becomes "N".
                                    If asFrm.Command2.Text = "&Accept" Then
                                        P_ListGrid.set_TextMatrix(lcount, 59, "")
                                    Else
                                        If P_ListGrid.get_TextMatrix(lcount, 59) = "D" Then
                                            P_ListGrid.set_TextMatrix(lcount, 59, "M")
                                        Else
                                            P_ListGrid.set_TextMatrix(lcount, 59, "N")
                                        End If
                                    End If
                                    If invck = 0 Then
                                        P_ListGrid.set_TextMatrix(lcount, 13, 0)
                                        P_ListGrid.set_TextMatrix(lcount, 36, "SALE")
                                    Else
                                        P_ListGrid.set_TextMatrix(lcount, 13, "0")
                                        P_ListGrid.set_TextMatrix(lcount, 36, "TOUT")
                                    End If
                                    ' Column 58 ties the row to its quotation. invno here holds
                                    ' the lot's batch number from column 1, and it is passed with
                                    ' the row position to the tax detail record.
                                    P_ListGrid.set_TextMatrix(lcount, 58, QuotNo)
                                    invno = P_ListGrid.get_TextMatrix(lcount, 1)
                                    mdlTaxDetails.pmsSetTaxDetails(TaxAcDetail, "SALE", asFrm.Text5.Text.Trim, asFrm.TextParty.Text, p_ProdName, CInt(Val(P_PCODE)), invno.Trim(), CInt(Val(ProdPos)), TaxCode)

                                    ' Item count, amount, tax and discount totals grow by this
                                    ' row's values and are reformatted to two decimals each time.
                                    P_TxtNitem.Text = Val(P_TxtNitem.Text) + 1
                                    P_TxtAmt.Text = Val(P_TxtAmt.Text) + Val(ExAmt)
                                    P_TxtAmt.Text = Format(Val(P_TxtAmt.Text), "########0.00")

                                    P_TxtTax.Text = Val(P_TxtTax.Text) + Val(cNetAmt)
                                    P_TxtTax.Text = Format(Val(P_TxtTax.Text), "########0.00")

                                    P_TxtDis.Text = Val(P_TxtDis.Text) + Val(DistTax)
                                    P_TxtDis.Text = Format(Val(P_TxtDis.Text), "########0.00")

                                    asFrm.ExAText.Text = Format(p_ExAdj, "########0.00")

                                    ' Net before round-off is amount + tax + other adjustment -
                                    ' discount.
                                    netamount = Val(P_TxtAmt.Text) + Val(P_TxtTax.Text) + p_ExAdj - Val(P_TxtDis.Text)

                                    ' Rounds to the nearest whole amount, with .5 going up. For
                                    ' 123.40, Fix gives 123, and 123.5 > 123.40, so gross is 123
                                    ' and round-off -0.40. For 123.60, 123.5 is not greater, so
                                    ' gross is 124 and round-off 0.40.
                                    typenos = Fix(Val(netamount)) 'Gross Amount after Roundoff
                                    typenos = typenos + 0.5
                                    If Val(typenos) > Val(netamount) Then
                                        typenos = typenos - 0.5
                                    Else
                                        typenos = typenos + 0.5
                                    End If

                                    P_TxtGross.Text = Format(Val(typenos), "###0.00")
                                    P_TxtRnd.Text = Val(typenos) - Val(netamount) 'Round Value
                                    P_TxtRnd.Text = Format(Val(P_TxtRnd.Text), "########0.00")
                                    ListQty = ListQty + 1
                                    ' Stops at the first lot that covered the remainder (escflg
                                    ' 5). Under negative billing this is always the first lot that
                                    ' yields a row.
                                    If Val(escflg) > 0 Then
                                        Exit While
                                    End If
                                End If
                                tmTbl.MoveNext()
                            End While

                            ' With computed schemes and some quantity placed, the other party
                            ' scheme is looked up for the total quantity placed.
                            If SchemeProdFrom = 2 And Val(cEx_AdjQty) > 0 Then
                                strptype = Sk_ModPartyOrderConversion.Sk_PartyProductSchemeOther(P_PCODE, p_ProdNo, cEx_AdjQty, P_Date, 0, 1)
                            Else
                                strptype = ""
                            End If
                        Else
                            ' Shown when no lot matched, so this quotation line adds no rows but
                            ' its number stays in invnos.
                            If BillEmptyStock = 1 Then
                                MsgBox("Product :" & p_ProdName & " has no stock!" & vbCr & "Can not convert to Invoice.", MsgBoxStyle.Information, "Negative Stock")
                            Else
                                MsgBox("Product :" & p_ProdName & " has Nill Stock!" & vbCr & "Can not convert to Invoice.", MsgBoxStyle.Information, "Negative Stock")
                            End If
                        End If

                        ' tmTbl is reopened for every product, and an ADO Recordset must be closed
                        ' before it can be opened again.
                        tmTbl.Close()
                    End If
                Next
                ' The picker closes only after all ticked lines are processed, because the loop
                ' reads its grid up to here.
                SK_FrmCusparty.Close()
                Return invnos
            End If
        Loop
    End Function

End Module
