' Imports order lines that are still pending for a party into the sale or transfer-out invoice
' grid, splitting each ordered quantity across stock batches. It builds an order query from stored
' parameters and shows it in SK_FrmCusparty with extra option grids. After the dialog closes it
' reads the checked rows and options, and saves two of those options back to parameter2 for the
' next run. For each chosen order line it opens a stock query, fills invoice grid rows and totals
' from batch stock, schemes, discounts and tax, and adds any free-product rows. It returns a
' comma-separated list of the order numbers it processed.
Imports Microsoft.Office.Interop.Access

Partial Module Sk_ModPartyOrderConversion

    ''' <summary>
    ''' P_ListGrid receives one row per batch issued. The P_Txt* boxes are running invoice totals
    ''' that this call adds to rather than resets. asShowAllPartiesOrder = 1 with a zero party code
    ''' lists orders of every party. asBillingOn names the stock field used as the rate when order
    ''' rates are not kept. Early exits return Nothing. A normal finish returns the order list built
    ''' in the main loop.
    ''' </summary>
    Public Function Sk_GetPartyOrderDetail_100710_Grid(ByRef asFrm As Object, ByRef P_PCODE As Object, ByRef P_Date As Object, ByRef P_InvoiceType As Object, ByRef P_TxtNitem As Object, ByRef P_TxtAmt As Object, ByRef P_TxtTax As Object, ByRef P_TxtDis As Object, ByRef P_TxtRnd As Object, ByRef P_TxtGross As Object, ByRef P_ListGrid As Object, Optional ByRef InvoiceType As String = "SALE", Optional ByRef SMObject As Object = Nothing, Optional ByRef asShowAllPartiesOrder As Short = 0, Optional ByRef asBillingOn As String = "SaleRate", Optional ByRef TaxAcDetail As pmsFrmTaxDetails = Nothing, Optional ByRef dtMUnit As DataTable = Nothing) As Object
        ' dblOtherAmt1 and dblOtherAmt2 are never assigned here, so invoice columns 25 and 27
        ' always receive 0.00.
        Dim dblOtherAmt1, dblOtherAmt2, dblNetAmt, dblNetRate As Double
        Dim PrevCodeFlag, lsSnoList As Object
        Dim odd As Integer
        ' The four default discounts are never set in this method and stay zero, so dblDis1 to
        ' dblDis4 copy zero for every product.
        Dim dblDefDis1, dblDefDis2, dblDefDis3, dblDefDis4 As Double
        Dim blUseOrderRate As Boolean
        ' With Resume Next, any runtime error continues at the following statement, so a failing
        ' query, conversion or grid call lets the import go on with whatever values the variables
        ' already hold.
        On Error GoTo ErrHandler
        Dim ls_Scheme_OFF() As String
        Dim li_cnt_1 As Integer
        Dim ls_Scheme_ArrAy() As String
        Dim dblRoundedTotal, dblInvoiceTotal, dblPartyDisAmt, double_TaxAmt, double_DisAmt, dblItemAmt As Double
        Dim Scheme_UnevenQty, Scheme_TotalDiscountAmt, Scheme_Fullfreeamt, Scheme_Fullperamt, Scheme_fullqty, Scheme_qty, scheme_per2, scheme_Per1 As Double
        Dim ls_Scheme_Detail() As String
        Dim li_1_scheme As String = String.Empty
        Dim Scheme_Slab As Integer
        Dim dblPendingQty, AchQty, billqty As Double
        Dim liRecCount As Integer
        Dim lsMultiDisc As String = String.Empty
        Dim lsDiscountVal As String = String.Empty
        Dim liDisFlag As Integer
        Dim dblDis4, dblDis3, dblDis2, dblDis1 As Double
        Dim lsFreeScheme As String = String.Empty
        Dim dblPartyDisExtra, dblPartyDisRate As Double
        Dim liPartyDis3, liPartyDis2, liPartyDis1 As Integer
        Dim dblIssuedQty, Double_Billqty As Double
        Dim lsCompany As String = String.Empty
        Dim lsGroupName As String = String.Empty
        Dim ls_schemetype1 As String = String.Empty
        Dim li_1 As Integer
        Dim lsProductName As String = String.Empty
        Dim ldOrderDate As Date
        Dim lsPrevSno As String = String.Empty
        Dim lsOrderSnoList As String = String.Empty
        Dim SnoFlag As Object
        Dim liDiscountAmt As Double
        Dim liPos As Integer
        Dim PcodeFlag As Object
        Dim liRow As Integer
        Dim dblTotalItemAmt As Double
        Dim ROW, liSelectedFlag, li_QwChk As Integer
        Dim mstr_Date As Date
        Dim lsGrid4Align As String = String.Empty
        Dim lsGrid4Width As String = String.Empty
        Dim lsGrid4Header As String = String.Empty
        Dim lsGrid4Caption As String = String.Empty
        Dim lsGrid3Align As String = String.Empty
        Dim lsGrid3Width As String = String.Empty
        Dim lsGrid3Header As String = String.Empty
        Dim lsGrid3Caption As String = String.Empty
        Dim lsColAlign As String = String.Empty
        Dim wds As String = String.Empty
        Dim mstr_1 As String = String.Empty
        Dim LqDateval As String = String.Empty
        Dim li_TaxIncOrExc, NegativeBillCriteria As Integer
        Dim nearexpirydaysval As String = String.Empty
        Dim lsAutoSchemeSaleFrom As String = String.Empty
        Dim lngRowPosition As Integer
        Dim lsStockQuery1 As String = String.Empty
        Dim Rstnew As Dao.Recordset
        Dim Rstadd As New ADODB.Recordset
        Dim RstFree As New ADODB.Recordset
        Dim Double_GrossPrice, dblMrp, dblSaleQty, lastschemevalue, dblDiscPer As Double
        Dim ls_TaxCode As String = String.Empty
        Dim lsStockQuery2 As String = String.Empty
        Dim lsStockQuery3 As String = String.Empty
        Dim lsStockQuery4 As String = String.Empty
        Dim lsStockQuery5 As String = String.Empty
        Dim lsStockQuery6 As String = String.Empty
        Dim lsStockQuery7 As String = String.Empty
        Dim lsStockQuery8 As String = String.Empty
        Dim lsStockQuery9 As String = String.Empty
        Dim lsTitle As String = String.Empty

        ' AutoSchemeSaleFrom selects the scheme source further down. With 2, schemes come from the
        ' party-product scheme lookups. With 1, the batch scheme text is also written to invoice
        ' column 21. With any other value, the scheme is read from the stock record alone.
        If Not IsDBNull(GetParameterDataTable("AutoSchemeSaleFrom", False, 0)) Then
            lsAutoSchemeSaleFrom = GetParameterDataTable("AutoSchemeSaleFrom", False, 0)
        Else
            lsAutoSchemeSaleFrom = ""
        End If
        ' The configured near-expiry day count is only the default shown in the dialog; the value
        ' the user types replaces it after the dialog returns.
        nearexpirydaysval = Val(GetParameterDataTable("nearexpirydays", False, 0))

        ' NegativeBillCriteria is 1 only when negative billing is enabled. It decides both which
        ' stock query is built and whether a batch may be issued for the whole pending quantity at
        ' once.
        If GetParameterDataTable("negativebilling", False, 0) = True Then NegativeBillCriteria = 1 Else NegativeBillCriteria = 0
        ' Despite its name, li_TaxIncOrExc only records whether multi-discount is on; it later
        ' decides whether invoice column 17 gets the multi-discount text.
        If GetParameterDataTable("multidiscount", False, 0) <> 0 Then li_TaxIncOrExc = 1 Else li_TaxIncOrExc = 0 'Chk for Multi Discount Or not

        Dim showallorderin As Integer
        Dim blshowallorderin As Boolean = False
        ' SHOWALLORDERIN, when greater than zero, makes the order query list full ordered
        ' quantities, including lines already released.
        Dim drr() As DataRow = GetParameter2DataTable("fieldname1='SHOWALLORDERIN'", False, 0, False)
        If drr.Length > 0 Then
            If IsDBNull(drr(0).Item("fieldvalue1").ToString) Then
                blshowallorderin = True
            Else
                If drr(0).Item("fieldvalue1").ToString > 0 Then
                    blshowallorderin = True
                End If
            End If
        End If
        Dim blgstfreeseparatereq As Boolean = False
        ' ORDTOSALEFREESEP enables separate issue of the ordered free quantity, handled per row
        ' through blfreechk.
        drr = GetParameter2DataTable("fieldname1='ORDTOSALEFREESEP'", False, 0, False)
        If drr.Length > 0 Then
            If IsDBNull(drr(0).Item("fieldvalue1").ToString) Then
                blgstfreeseparatereq = False
            Else
                If drr(0).Item("fieldvalue1").ToString > 0 Then
                    blgstfreeseparatereq = True
                End If
            End If
        End If
        Dim strQty As String = String.Empty
        Dim QtyCondition As String = String.Empty
        Dim HeaderCaption As String = String.Empty
        Dim blDSRPRD As Boolean = False
        ' DSRPRD is only consulted when SHOWALLORDERIN is off. It hides order lines that have had
        ' any release at all.
        drr = GetParameter2DataTable("fieldname1='DSRPRD'", False, 0, False)
        If drr.Length > 0 Then
            If IsDBNull(drr(0).Item("fieldvalue1").ToString) Then
                blDSRPRD = False
            Else
                If drr(0).Item("fieldvalue1").ToString > 0 Then
                    blDSRPRD = True
                End If
            End If
        End If
        ' There are three query modes. With show-all, Qty is the full ordered quantity and there
        ' is no filter. With DSRPRD, Qty is quantity minus released, and only lines with zero
        ' released are shown. Otherwise, a line is shown while quantity plus free exceeds
        ' released; for example, 10 ordered plus 2 free with 11 released still shows, with Qty 10
        ' - 11 = -1. HeaderCaption puts the |SL| marker on the option matching the current mode.
        If blshowallorderin = True Then
            strQty = " OrderIndetail.quantity  As Qty"
            QtyCondition = " "
            HeaderCaption = ",|SL|SHOW ALL ORDERS IN FUTURE,DON'T SHOW RELEASED PRODUCT"
        Else
            strQty = " (OrderIndetail.quantity-OrderIndetail.ReleaseQty) As Qty "
            If blDSRPRD = True Then
                QtyCondition = " And OrderIndetail.ReleaseQty=0 "
                HeaderCaption = ",SHOW ALL ORDERS IN FUTURE,|SL|DON'T SHOW RELEASED PRODUCT"
            Else
                QtyCondition = " And OrderIndetail.quantity+OrderIndetail.free > OrderIndetail.ReleaseQty "
                HeaderCaption = ",SHOW ALL ORDERS IN FUTURE,DON'T SHOW RELEASED PRODUCT"
            End If

        End If
        Dim blnShowSalesPerson As Boolean = False
        ' A salesperson option row is added to the dialog only when the matching parameter for
        ' this invoice type is -1 or 1; it controls whether the salesman can be imported from the
        ' order.
        If InvoiceType = "SALE" Then
            If GetParameterDataTable("salespersonshow", False, 0) = -1 Or GetParameterDataTable("salespersonshow", False, 0) = 1 Then
                blnShowSalesPerson = True

            End If
        ElseIf InvoiceType = "TOUT" Then
            If GetParameterDataTable("ShowToutSalesPerson", False, 0) = -1 Or GetParameterDataTable("ShowToutSalesPerson", False, 0) = 1 Then
                blnShowSalesPerson = True

            End If
        End If
        LqDateval = ""
        Dim lsOdMillPcodeList As String = String.Empty

        ' lsOdMillPcodeList is the comparison appended to OrderIn.Pcode. With the all-parties flag
        ' and party code 0 it becomes " >0 ", which also disables Command1 on the dialog.
        ' Otherwise it is an equality on the party code.
        If asShowAllPartiesOrder = 1 Then
            If Val(P_PCODE) = 0 Then
                lsOdMillPcodeList = " >0 "
            Else
                lsOdMillPcodeList = " =" & Val(P_PCODE)
            End If
            If Val(P_PCODE) = 0 Then
                SK_FrmCusparty.Command1.Enabled = False
            Else
                SK_FrmCusparty.Command1.Enabled = True
            End If
        Else
            lsOdMillPcodeList = " =" & Val(P_PCODE)
            SK_FrmCusparty.Command1.Enabled = True
        End If


        ' The selected fields are placed in the dialog grid two columns to the right, with column
        ' 1 used as the row check. So the code below reads product name at 2, Qty at 3, free at 4,
        ' order number at 5, date at 6, product number at 7, tax at 8, rate at 11, salesman at 13
        ' and 14, valid-upto at 15, batch at 16, pack2 at 17, discount and actual rate at 18 and
        ' 19, and the discount fields from 20 to 31. Only orders dated on or before P_Date are
        ' listed, ascending by order number.
        LqDateval = "SELECT product.pname, " & strQty & ", OrderIndetail.free, " & _
        " OrderIn.sno, format(OrderIn.date,'dd/MM/yy') as `Order Date`,product.Pno1 As Pno1,orderindetail.taxper AS Saletax , " & _
               "Product.Groupname,Product.Company,format(orderindetaiL.rate,'########.00#######') as Rate, orderin.refno as manualorderno, " & _
               "party.pname as SalesManName, party.pcode as SMCode, " & _
               "format(orderin.validdate,'dd/MM/yyyy') as ValidUpto,orderindetail.batchno,product.pack2,orderindetail.discountper, " & _
               "ORDERINDETAIL.ACTUALRATE as `Actual rate`,format(orderindetail.discount1,'#######0.00') as discount1,format(orderindetail.discount2,'#######0.00') as discount2,format(orderindetail.discount3,'#######0.00') as discount3,format(orderindetail.discount4,'#######0.00') as discount4, " & _
               "format(orderindetail.discount1Amt,'#######0.00') as discount1Amt ,format(orderindetail.discount2Amt,'#######0.00') as discount2Amt,format(orderindetail.discount3Amt,'#######0.00') as discount3Amt,format(orderindetail.discount4Amt,'#######0.00') as discount4Amt,orderindetail.dis1Conv,orderindetail.dis2Conv,orderindetail.dis3Conv,orderindetail.dis4Conv,orderindetail.actualrate,orderindetail.scheme " & _
        " FROM ((OrderIn INNER JOIN OrderIndetail ON OrderIn.sno = OrderIndetail.sno)  INNER JOIN product ON OrderIndetail.pno1 = product.pno1)  LEFT JOIN party ON OrderIn.salespersonno = party.pcode " & _
        " Where OrderIn.Pcode " & lsOdMillPcodeList & " And OrderIn.[date] <= #" & Format(P_Date, "MM/dd/yyyy") & "# " & QtyCondition & " Order By OrderIn.Sno asc"

        mstr_1 = "Product NAME,QTY,FREE,ORD NO,DATE,,S.TAX,,,RATE,MANUAL NO,SALESMAN,SMCODE,VALID UPTO,BATCHNO,PACK2,DISC,ORG RATE,DIS1,DIS2,DIS3,DIS4,DIS1AMT,DIS2AMT,DIS3AMT,DIS4AMT,dis1Conv,dis2Conv,dis3Conv,dis4Conv,Act Rate,Scheme" & wds = "3000,800,800,1000,900,1,1100,1,1,1100,1500,1000,1000,1400,1500,15,900,1100"
        lsColAlign = "1,7,7,1,1,1,1,1,1,7,1,1,1,1,1,1,1,7"

        ' The MSHFlexGrid3 options are read back as row 1 = FIFO batch and row 2 = single batch.
        lsGrid3Caption = "|SL|FIFO BATCH,SINGLE BATCH"

        lsGrid3Header = "SELECT"
        lsGrid3Width = "3000"
        lsGrid3Align = "1"

        ' The MSHFlexGrid4 rows are read back by position: 1 exclude near expiry, 2 tax-inclusive
        ' rate, 3 show all orders, 4 don't show released, and the last row is the salesman import
        ' when it is present.
        If Not blnShowSalesPerson Then

            lsGrid4Caption = "EXCLUDE NEAR EXPIRY,TAX INCLUSIVE RATE" & HeaderCaption
            lsGrid4Header = "SELECT"

            lsGrid4Width = "3500"

            lsGrid4Align = "1"
        Else

            lsGrid4Caption = "EXCLUDE NEAR EXPIRY,TAX INCLUSIVE RATE" & HeaderCaption & ",|SL|IMPORT SALESMAN FROM ORDER"
            lsGrid4Header = "SELECT"

            lsGrid4Width = "3500"

            lsGrid4Align = "1"
        End If
        Dim values As String = String.Empty


        lsTitle = "Select the Party Pending Product"
        ' The dialog prompt is given the near-expiry day count as a label and value pair separated
        ' by |$|.
        values = "NEAR EXPIRY DAYS|$|" & Val(nearexpirydaysval)

        ' After this returns, every choice is read from SK_FrmCusparty's controls, so the form
        ' must still be open until the final Close calls.
        Sk_LoadCusparty(LqDateval, 0, mstr_1, wds, lsColAlign, 1, G_Con, 1, values, "USE ORDER RATE", Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, lsGrid3Caption, 1, lsGrid3Header, lsGrid3Width, lsGrid3Align, 2, G_Con, lsGrid4Caption, 1, lsGrid4Header, lsGrid4Width, lsGrid4Align, 1, G_Con, "", 0, 0, 0, 0, 0, 0, 0, False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", Nothing, Nothing, Nothing, Nothing, lsTitle, "")
        ' An unchecked cbCheckReject ends the method before anything is written to the invoice or
        ' to parameter2.
        If SK_FrmCusparty.cbCheckReject.CheckState = CheckState.Unchecked Then
            SK_FrmCusparty.Close()
            Exit Function
        End If

        ' odd becomes 1 for FIFO and 2 for single batch; if row 2 is also checked it wins. odd
        ' only matters for the negative-billing stock queries.
        If Val(SK_FrmCusparty.MSHFlexGrid3.get_TextMatrix(1, 1)) = 1 Then
            odd = 1
        End If
        If Val(SK_FrmCusparty.MSHFlexGrid3.get_TextMatrix(2, 1)) = 1 Then
            odd = 2
        End If
        ' From here nearexpirydaysval holds whatever the user left in Text1, not the stored
        ' parameter.
        nearexpirydaysval = Val(SK_FrmCusparty.Text1.Text)

        ' When near expiry is excluded, the cutoff date passed to the stock queries is pushed
        ' forward. For example, P_Date 10/03 with 30 days gives 09/04, so batches expiring before
        ' that are meant to be left out. Otherwise the cutoff is the invoice date itself.
        If Val(SK_FrmCusparty.MSHFlexGrid4.get_TextMatrix(1, 1)) = 1 Then
            mstr_Date = DateAdd(DateInterval.Day, Val(nearexpirydaysval), P_Date)
            mstr_Date = Format(mstr_Date, "dd/MM/yyyy")
        Else
            mstr_Date = Format(P_Date, "dd/MM/yyyy")
        End If

        ' When the tax-inclusive option is checked, each batch rate is passed through
        ' Sk_RateWithoutTax_250310 before use.
        Dim blautobatchwisedisc As Boolean = False
        If Val(SK_FrmCusparty.MSHFlexGrid4.get_TextMatrix(2, 1)) = 1 Then blautobatchwisedisc = True

        ' The show-all choice is saved to parameter2, updating an existing row or inserting one.
        ' The order list has already been queried, so the new value only takes effect on the next
        ' import.
        If Val(SK_FrmCusparty.MSHFlexGrid4.get_TextMatrix(3, 1)) = 0 Then showallorderin = 0 Else showallorderin = 1
        LqDateval = "select * from parameter2 where Ucase(fieldname1)='SHOWALLORDERIN'"
        Dim Rstrec As New ADODB.Recordset
        Rstrec.Open(LqDateval, G_Con, 3, -1)
        If Rstrec.RecordCount > 0 Then
            If IsDBNull(Rstrec.Fields("fieldvalue1").Value) Then
                LqDateval = "insert into parameter2(fieldname1,fieldvalue1)values('SHOWALLORDERIN'," & showallorderin & ")"
            Else
                LqDateval = "update parameter2 set fieldvalue1=" & showallorderin & " where Ucase(fieldname1)='SHOWALLORDERIN'"
            End If
        Else
            LqDateval = "insert into parameter2(fieldname1,fieldvalue1)values('SHOWALLORDERIN'," & showallorderin & ")"
        End If

        G_Con.Execute(LqDateval)
        ' The parameter2 lookup is called again after the write with different arguments; its
        ' result replaces drr but is not read afterwards.
        drr = GetParameter2DataTable("fieldname1='SHOWALLORDERIN'", True, 1500, False)
        If Not Rstrec Is Nothing Then
            Rstrec.Close()
        End If

        Dim dsrProductCheck As Integer = 0

        ' Row 4 saves the don't-show-released choice to the DSRPRD parameter in the same
        ' insert-or-update way.
        If Val(SK_FrmCusparty.MSHFlexGrid4.get_TextMatrix(4, 1)) = 0 Then dsrProductCheck = 0 Else dsrProductCheck = 1

        LqDateval = "select * from parameter2 where Ucase(fieldname1)='DSRPRD'"
        ' The same recordset object is reused, so it is closed first if still open (State 1)
        ' before the DSRPRD lookup.
        If Rstrec.State = 1 Then
            Rstrec.Close()
        End If
        Rstrec.Open(LqDateval, G_Con, 3, -1)
        If Rstrec.RecordCount > 0 Then
            If IsDBNull(Rstrec.Fields("fieldvalue1").Value) Then
                LqDateval = "insert into parameter2(fieldname1,fieldvalue1)values('DSRPRD'," & dsrProductCheck & ")"
            Else
                LqDateval = "update parameter2 set fieldvalue1=" & dsrProductCheck & " where Ucase(fieldname1)='DSRPRD'"
            End If
        Else
            LqDateval = "insert into parameter2(fieldname1,fieldvalue1)values('DSRPRD'," & dsrProductCheck & ")"
        End If

        G_Con.Execute(LqDateval)
        If Not Rstrec Is Nothing Then
            Rstrec.Close()
        End If

        ' The salesman import option exists only when its caption is on the last row of
        ' MSHFlexGrid4, so both the caption and the check are tested there.
        Dim blnsameproduct As Boolean = False
        If (SK_FrmCusparty.MSHFlexGrid4.get_TextMatrix(SK_FrmCusparty.MSHFlexGrid4.Rows - 1, 2) = "IMPORT SALESMAN FROM ORDER") Then
            If (Val(SK_FrmCusparty.MSHFlexGrid4.get_TextMatrix(SK_FrmCusparty.MSHFlexGrid4.Rows - 1, 1)) = 1) Then
                blnsameproduct = True
            End If
        End If

        ' A dialog grid with only its header row means no order lines were listed, so nothing is
        ' imported.
        If SK_FrmCusparty.MSHFlexGrid1.Rows = 1 Then
            SK_FrmCusparty.Close()
            Exit Function
        End If


        ' li_QwChk starts at the invoice grid's current row count and is raised for each row
        ' added.
        li_QwChk = P_ListGrid.rows
        liSelectedFlag = 0
        ' If no row is checked, liSelectedFlag stays 0 and every listed order line is imported. If
        ' any row is checked, only checked rows are imported.
        For ROW = 1 To SK_FrmCusparty.MSHFlexGrid1.Rows - 1
            If Val(SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(ROW, 1)) = 1 Then
                liSelectedFlag = 5
                Exit For
            End If

        Next

        dblTotalItemAmt = 0
        ' lsSnoList collects the order numbers of the rows being imported, using an InStr test on
        ' the list so that a number seen earlier is not appended again.
        For liRow = 1 To SK_FrmCusparty.MSHFlexGrid1.Rows - 1
            If liSelectedFlag = 0 Or Val(SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(liRow, 1)) = 1 Then
                PcodeFlag = Val(SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(liRow, 5))
                If PcodeFlag <> PrevCodeFlag Then
                    If lsSnoList = "" Then
                        lsSnoList = PcodeFlag
                    Else
                        liPos = 0
                        liPos = InStr(lsSnoList, PcodeFlag)
                        If liPos = 0 Then
                            lsSnoList = lsSnoList & "," & PcodeFlag
                        End If
                    End If
                End If
                PrevCodeFlag = Val(SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(liRow, 5))
            End If
        Next

        ' Check1 (USE ORDER RATE) keeps the rate from the order line instead of the party or stock
        ' rate.
        If SK_FrmCusparty.Check1.Checked Then blUseOrderRate = True

        ' liDiscountAmt receives the total quantity times rate of the collected orders, or 0 when
        ' the sum is null.
        Rstnew = Db.OpenRecordset("select Sum(quantity*Rate) as Odval from orderindetail where sno in (" & lsSnoList & ")", Dao.RecordsetTypeEnum.dbOpenDynaset)
        If Not IsDBNull(Rstnew.Fields("odval").Value) Then
            liDiscountAmt = Val(Rstnew.Fields("odval").Value.ToString)
        Else
            liDiscountAmt = 0
        End If

        ' The invoice grid is resized for the invoice type before rows are added; only SALE and
        ' TOUT are handled.
        If InvoiceType = "SALE" Then
            DistributionGridResize(asFrm)
        ElseIf InvoiceType = "TOUT" Then
            TransferOutGridResize(asFrm)
        End If

        Dim dsrUnused As Integer
        Dim bsamePartyMsgDisplayed As Boolean = False
        Dim strSalePersonCode As String = String.Empty
        Dim AssignDate As Date
        Dim Request As String = String.Empty
        Dim chksampmil As String = String.Empty
        Dim li_1_qty As Object
        Dim dblActualRate As Double
        Dim blfreechk As Boolean
        Dim li_qty, Scheme_FreeqtyAmt, dblPartyRate As Double
        Dim lnresult, li_cnt As Integer
        Dim Double_test1, cod_val, dblSaleQtyIssued, dblFreeQtyIssued As Double
        Dim RstPartyRate As Dao.Recordset
        Dim objclsMultiUnit_UC As New pmsClsMultiUnit_UC
        Dim Product_Brand As String = String.Empty
        Dim liProdPos As Integer
        Dim blcontinuewithexpiredate As Boolean = True
        Dim inexpireordercnt As Double = 0

        ' This first pass counts selected lines whose valid-upto date (column 15) is earlier than
        ' the invoice date, so the user is asked only once for all of them.
        For ROW = 1 To SK_FrmCusparty.MSHFlexGrid1.Rows - 1
            If liSelectedFlag = 0 Or Val(SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(ROW, 1)) = 1 Then
                strSalePersonCode = SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(ROW, 15)
                If strSalePersonCode <> "" Then
                    AssignDate = strSalePersonCode
                    If CDate(P_Date) > AssignDate Then
                        inexpireordercnt += 1
                    End If
                End If
            End If
        Next
        ' Answering No makes the main loop skip the expired lines; the unexpired ones are still
        ' imported.
        If inexpireordercnt > 0 Then
            Request = "The order valid date for " & inexpireordercnt.ToString & " products has expired. Do you want to continue?"
            If MsgBox(Request, MsgBoxStyle.YesNo, "Order Import") = MsgBoxResult.No Then
                blcontinuewithexpiredate = False
            Else
                blcontinuewithexpiredate = True
            End If
        End If

        ' The main pass handles each selected order line in order, rereading its values from the
        ' dialog grid.
        For ROW = 1 To SK_FrmCusparty.MSHFlexGrid1.Rows - 1
            If liSelectedFlag = 0 Or Val(SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(ROW, 1)) = 1 Then


                ' Lines with an empty valid-upto date are never treated as expired.
                strSalePersonCode = SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(ROW, 15)
                If strSalePersonCode <> "" Then
                    AssignDate = strSalePersonCode
                    If CDate(P_Date) > AssignDate Then
                        If blcontinuewithexpiredate = False Then
                            Continue For
                        End If

                    End If
                End If

                ' Only the first line whose salesman code (column 14) is positive fills SMObject
                ' with name and code; bsamePartyMsgDisplayed keeps later lines from overwriting
                ' it.
                If bsamePartyMsgDisplayed = False Then
                    If SMObject IsNot Nothing Then
                        If blnsameproduct = True Then

                            If Val(SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(ROW, 14)) > 0 Then
                                SMObject.Text = SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(ROW, 13) & "   " & SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(ROW, 14)
                                bsamePartyMsgDisplayed = True

                            End If

                        End If
                    End If
                End If

                chksampmil = ""
                ' A non-empty order batch number is passed to the stock query so that only that
                ' batch is looked up.
                chksampmil = SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(ROW, 16)

                Product_Brand = ""
                Product_Brand = SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(ROW, 17)

                ' lsOrderSnoList gets an order number whenever it differs from the previous row's.
                ' Because the query sorts by order number, each order appears once, even if none
                ' of its lines end up issued.
                SnoFlag = Val(SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(ROW, 5))
                If SnoFlag <> lsPrevSno Then
                    If lsOrderSnoList = "" Then
                        lsOrderSnoList = SnoFlag
                    Else
                        lsOrderSnoList = lsOrderSnoList & "," & SnoFlag
                    End If
                End If

                lsPrevSno = Val(SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(ROW, 5))
                ' li_1 is the product number and drives all the stock, rate, scheme and tax
                ' lookups for this line.
                ldOrderDate = SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(ROW, 6)
                lsProductName = SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(ROW, 2)
                li_1 = Val(SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(ROW, 7))

                ls_TaxCode = SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(ROW, 8)
                dblDiscPer = Val(SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(ROW, 18))
                dblActualRate = Val(SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(ROW, 19))
                ' With usepartydetail on, a non-empty party tax plan for this product replaces the
                ' order's tax code.
                If Val(GetParameterDataTable("usepartydetail", False, 0)) > 0 Then
                    ls_schemetype1 = K_Return_TaxPlan(P_PCODE, li_1)
                    If Len(ls_schemetype1) > 0 Then ls_TaxCode = ls_schemetype1
                End If

                lsGroupName = SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(ROW, 9)
                lsCompany = SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(ROW, 10)
                blfreechk = False
                ' When free quantity is issued separately, a line with free quantity above zero
                ' sets blfreechk, which changes how each batch splits into sale and free quantity.
                If blgstfreeseparatereq = True Then
                    If Val(SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(ROW, 4)) > 0 Then
                        blfreechk = True
                    End If
                End If

                ' li_1_qty is reused as the rate: it starts as the order rate, formatted to two
                ' decimals.
                li_1_qty = CStr(0)
                li_1_qty = Format(Val(SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(ROW, 11)), "#######0.00")
                ' Double_Billqty is ordered quantity plus free, which is the total the batch loop
                ' tries to cover. li_qty and Scheme_FreeqtyAmt hold the two parts separately for
                ' the free-separate case.
                Double_Billqty = Val(SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(ROW, 3)) + Val(SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(ROW, 4))
                li_qty = Val(SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(ROW, 3))
                Scheme_FreeqtyAmt = Val(SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(ROW, 4))
                dblIssuedQty = 0
                liPartyDis1 = 0
                liPartyDis2 = 0
                liPartyDis3 = 0
                dblPartyDisRate = 0
                dblPartyDisExtra = 0
                lsFreeScheme = ""
                ' Sk_PartyProdDis_100710 fills the party discounts and per-unit party discount
                ' rate through its ByRef arguments, so they are reset first.
                Sk_PartyProdDis_100710(asFrm, P_PCODE, li_1, lsGroupName, lsCompany, liPartyDis1, liPartyDis2, liPartyDis3, dblPartyDisRate, dblPartyDisExtra)
                ' An order discount of zero falls back to party discount 1 for invoice type 1, and
                ' to party discount 2 otherwise.
                If P_InvoiceType = 1 Then
                    If dblDiscPer = 0 Then dblDiscPer = liPartyDis1
                Else
                    If dblDiscPer = 0 Then dblDiscPer = liPartyDis2
                End If
                dblDis1 = dblDefDis1
                dblDis2 = dblDefDis2
                dblDis3 = dblDefDis3
                dblDis4 = dblDefDis4
                liDisFlag = 0
                lsDiscountVal = ""
                lsMultiDisc = ""

                ' With multi-discount on, the text is party discount 2 plus default 2, then "+",
                ' then party discount 3 plus default 3. For example, 5 and 2 give "5+2". MultiDisc
                ' converts this into a single percentage only when no discount was found yet.
                If GetParameterDataTable("multidiscount", False, 0) = True Then 'Chk for Multi Discount Or not
                    lsMultiDisc = Val(liPartyDis2) + Val(dblDis2) & "+" & Val(liPartyDis3) + Val(dblDis3)
                    lsDiscountVal = lsMultiDisc
                    If dblDiscPer = 0 Then
                        dblDiscPer = MultiDisc(lsMultiDisc)
                    End If
                End If
                dblPartyRate = 0


                ' A party-specific product rate is looked up only when order rates are not kept
                ' and a party code is given; dblPartyRate stays 0 when none exists.
                If Not blUseOrderRate Then
                    If Val(P_PCODE) > 0 Then

                        RstPartyRate = Db.OpenRecordset("select rate from PartyDetailRate where pcode=" & Val(P_PCODE) & " and product=" & Val(li_1), Dao.RecordsetTypeEnum.dbOpenDynaset)
                        lnresult = 0
                        lnresult = RstPartyRate.RecordCount

                        If lnresult > 0 Then


                            dblPartyRate = Val(RstPartyRate.Fields("rate").Value.ToString)


                        End If

                        If Not RstPartyRate Is Nothing Then
                            RstPartyRate.Close()
                        End If

                    End If

                End If
                ' The stock query always uses the product and cutoff date, plus the order batch
                ' when one is set. Without negative billing there is no quantity filter. With
                ' negative billing, the filter is "> (0)" for FIFO and ">= (quantity)" for single
                ' batch when the parameter reads False, and no filter when it reads True.
                If chksampmil <> "" Then


                    If NegativeBillCriteria = 0 Then


                        Rstadd.Open(PMS180BuildStockExpiryQuery(li_1, mstr_Date, chksampmil, "", ""), G_Con, 3, -1)
                    Else
                        If odd = 1 Then
                            If GetParameterDataTable("negativebilling", False, 0) = False Then
                                lsStockQuery1 = PMS180BuildStockExpiryQuery(li_1, mstr_Date, chksampmil, "> (0)", "")
                                Rstadd.Open(lsStockQuery1, G_Con, 3, -1)
                            Else
                                lsStockQuery2 = PMS180BuildStockExpiryQuery(li_1, mstr_Date, chksampmil, "", "")
                                Rstadd.Open(lsStockQuery2, G_Con, 3, -1)
                            End If
                        Else
                            If GetParameterDataTable("negativebilling", False, 0) = False Then
                                lsStockQuery3 = PMS180BuildStockExpiryQuery(li_1, mstr_Date, chksampmil, ">= (" & Val(Double_Billqty) & ")", "")
                                Rstadd.Open(lsStockQuery3, G_Con, 3, -1)
                            Else
                                lsStockQuery4 = PMS180BuildStockExpiryQuery(li_1, mstr_Date, chksampmil, "", "")
                                Rstadd.Open(lsStockQuery4, G_Con, 3, -1)
                            End If
                        End If
                    End If
                Else
                    If NegativeBillCriteria = 0 Then
                        lsStockQuery5 = PMS180BuildStockExpiryQuery(li_1, mstr_Date, "", "", "")
                        Rstadd.Open(lsStockQuery5, G_Con, 3, -1)

                    Else
                        If odd = 1 Then
                            If GetParameterDataTable("negativebilling", False, 0) = False Then
                                lsStockQuery6 = PMS180BuildStockExpiryQuery(li_1, mstr_Date, "", "> (0)", "")
                                Rstadd.Open(lsStockQuery6, G_Con, 3, -1)

                            Else
                                lsStockQuery7 = PMS180BuildStockExpiryQuery(li_1, mstr_Date, "", "", "")
                                Rstadd.Open(lsStockQuery7, G_Con, 3, -1)
                            End If
                        Else
                            If GetParameterDataTable("negativebilling", False, 0) = False Then
                                lsStockQuery8 = PMS180BuildStockExpiryQuery(li_1, mstr_Date, "", ">= (" & Val(Double_Billqty) & ")", "")
                                Rstadd.Open(lsStockQuery8, G_Con, 3, -1)
                            Else
                                lsStockQuery9 = PMS180BuildStockExpiryQuery(li_1, mstr_Date, "", "", "")
                                Rstadd.Open(lsStockQuery9, G_Con, 3, -1)

                            End If
                        End If

                    End If
                End If

                ' The batch loop runs only when the stock query returned rows; otherwise a
                ' no-stock message is shown for the product.
                liRecCount = Rstadd.RecordCount
                If liRecCount > 0 Then
                    li_cnt = 0
                    ' Double_test1 keeps the order rate so that each batch starts from it again,
                    ' because li_1_qty is overwritten with a batch rate inside the loop.
                    Double_test1 = li_1_qty
                    Dim lsTaxBreakup As String
                    Dim liTOutPos As Integer
                    Dim ls_ValidUpTo As String
                    Do While Not Rstadd.EOF
                        li_1_qty = CStr(Double_test1)
                        billqty = Val(Rstadd.Fields("Quantity").Value.ToString)
                        ' Under negative billing, a non-positive batch quantity is turned positive
                        ' so the batch still gets a row. For example, -3 becomes 4 and 0 becomes
                        ' 1.
                        If GetParameterDataTable("negativebilling", False, 0) = True Then
                            If Val(billqty) <= 0 Then
                                billqty = Val(billqty) * -1 + 1
                            End If
                        End If
                        ' Batches whose quantity is still zero or below get no row and are only
                        ' counted in li_cnt.
                        If Val(billqty) > 0 Then
                            ' Each usable batch appends one invoice row, and lngRowPosition points
                            ' at it for all the writes below.
                            P_ListGrid.rows = P_ListGrid.rows + 1
                            lngRowPosition = P_ListGrid.rows - 1
                            P_ListGrid.set_TextMatrix(lngRowPosition, 0, lsProductName)
                            P_ListGrid.set_col(0)
                            P_ListGrid.row = lngRowPosition
                            P_ListGrid.set_ColAlignment(0, 1)
                            ' Without order rates, the rate is the party rate if positive,
                            ' otherwise the stock field named by asBillingOn, falling back to
                            ' SaleRate when that gives 0.
                            If Not blUseOrderRate Then
                                If dblPartyRate > 0 Then
                                    li_1_qty = dblPartyRate
                                Else
                                    li_1_qty = Format(Val(Rstadd.Fields(asBillingOn).Value.ToString), "########0.00")
                                End If

                                If li_1_qty = 0 Then li_1_qty = Val(Rstadd.Fields("SaleRate").Value.ToString)
                            End If

                            ' Column 23 holds the product number and column 1 the batch, or blank
                            ' when the batch is null.
                            P_ListGrid.set_TextMatrix(lngRowPosition, 23, li_1.ToString)
                            If Not IsDBNull(Rstadd.Fields("Batchno").Value) Then
                                P_ListGrid.set_TextMatrix(lngRowPosition, 1, Rstadd.Fields("Batchno").Value)
                            Else
                                P_ListGrid.set_TextMatrix(lngRowPosition, 1, "")
                            End If
                            If blautobatchwisedisc Then
                                li_1_qty = Sk_RateWithoutTax_250310(li_1_qty, ls_TaxCode, Val(Rstadd.Fields("mrp").Value.ToString))
                            End If
                            ' The rate after DecimalUpto24Num is the gross price used for the item
                            ' amount and tax.
                            cod_val = CDbl(DecimalUpto24Num(li_1_qty))
                            P_ListGrid.set_TextMatrix(lngRowPosition, 3, cod_val)
                            P_ListGrid.set_TextMatrix(lngRowPosition, 2, Format(Val(Rstadd.Fields("mrp").Value.ToString), "########0.00"))
                            Double_GrossPrice = cod_val
                            dblMrp = CDbl(Format(Val(Rstadd.Fields("mrp").Value.ToString), "########0.00"))
                            ' Without negative billing, each batch gives at most what is still
                            ' pending. For example, with 30 pending and batches of 20 and 15, the
                            ' first gives 20 with Scheme_Slab 0 so the loop goes on, and the
                            ' second gives 10 with Scheme_Slab 5, which ends the loop.
                            If NegativeBillCriteria = 0 Then
                                AchQty = Val(Rstadd.Fields("Quantity").Value.ToString)
                                dblPendingQty = Val(Double_Billqty) - Val(dblIssuedQty)
                                If Val(AchQty) < Val(dblPendingQty) Then
                                    dblSaleQty = AchQty
                                    Scheme_Slab = 0
                                Else
                                    dblSaleQty = dblPendingQty
                                    Scheme_Slab = 5
                                End If
                                dblSaleQty = CDbl(Format(Val(dblSaleQty), "########0.00##"))
                                dblSaleQty = Val(dblSaleQty)
                                lastschemevalue = 0
                            Else
                                dblSaleQty = CDbl(Format(Val(Double_Billqty), "########0.00##"))
                                dblSaleQty = Val(dblSaleQty)
                                lastschemevalue = 0
                                Scheme_Slab = 5
                            End If
                            ' The scheme is looked up only when free quantity is not issued
                            ' separately. With source 2 it comes from the party-product scheme for
                            ' the sale quantity; otherwise it is the batch's Scheme field.
                            If Not blfreechk Then
                                If CDbl(lsAutoSchemeSaleFrom) = 2 Then
                                    li_1_scheme = Sk_PartyProductScheme(P_PCODE, li_1, dblSaleQty, P_Date, 0, 0)
                                Else
                                    If Not IsDBNull(Rstadd.Fields("Scheme").Value) Then
                                        li_1_scheme = Rstadd.Fields("Scheme").Value.ToString
                                    Else
                                        li_1_scheme = ""
                                    End If
                                End If
                            End If
                            ' A scheme of "0" is treated as no scheme.
                            If li_1_scheme.Trim = "0" Then li_1_scheme = ""
                            If li_1_scheme.Trim <> "" Then
                                ' With source 2, the scheme value becomes a truncated percentage
                                ' that is taken off the quantity. For example, scheme 5 on 100
                                ' gives Fix(5/105*100) = 4, so 96 are sold and 4 go to the free
                                ' column.
                                If CDbl(lsAutoSchemeSaleFrom) = 2 Then
                                    lastschemevalue = Val(li_1_scheme) / (Val(dblSaleQty) + Val(li_1_scheme)) * 100
                                    lastschemevalue = Fix(Val(lastschemevalue))
                                    dblSaleQty = Val(dblSaleQty) - Val(lastschemevalue)
                                Else

                                    ' A "buy+free" scheme applies only when the quantity exceeds
                                    ' the buy part. For "10+1" on 25, there are Fix(25/11) = 2
                                    ' full sets, giving 20 paid and 2 free, with 3 left over added
                                    ' to paid. So 23 are sold and 2 are free, still 25 in total.
                                    ls_Scheme_Detail = Split(li_1_scheme, "+")
                                    scheme_Per1 = Val(ls_Scheme_Detail(0))
                                    scheme_per2 = Val(ls_Scheme_Detail(1))
                                    If Val(dblSaleQty) > Val(scheme_Per1) Then
                                        Scheme_qty = Val(scheme_Per1) + Val(scheme_per2)
                                        Scheme_fullqty = Val(dblSaleQty) / Val(Scheme_qty)
                                        Scheme_fullqty = Fix(Val(Scheme_fullqty))
                                        Scheme_Fullperamt = Val(scheme_Per1) * Val(Scheme_fullqty)
                                        Scheme_Fullfreeamt = Val(scheme_per2) * Val(Scheme_fullqty)
                                        Scheme_TotalDiscountAmt = Val(Scheme_Fullperamt) + Val(Scheme_Fullfreeamt)
                                        Scheme_UnevenQty = Val(dblSaleQty) - Val(Scheme_TotalDiscountAmt)
                                        Scheme_Fullperamt = Val(Scheme_Fullperamt) + Val(Scheme_UnevenQty)
                                        dblSaleQty = Val(Scheme_Fullperamt)
                                        lastschemevalue = Val(Scheme_Fullfreeamt)
                                    End If
                                End If
                            End If
                            dblSaleQtyIssued = 0
                            dblFreeQtyIssued = 0
                            ' In the normal case the whole batch share is sold, with the scheme
                            ' free quantity in column 5, and only sold units are charged.
                            If Not blfreechk Then
                                P_ListGrid.Set_TextMatrix(lngRowPosition, 4, dblSaleQty)
                                dblSaleQtyIssued = dblSaleQty
                                dblFreeQtyIssued = 0
                                P_ListGrid.Set_TextMatrix(lngRowPosition, 5, lastschemevalue)
                                dblItemAmt = Val(dblSaleQtyIssued) * Val(Double_GrossPrice)
                            Else
                                ' When free is issued separately, sale is filled before free. For
                                ' example, with 10 ordered and 2 free left, a batch share of 11
                                ' issues 10 sold and 1 free, leaving 0 and 1 for the next batch.
                                If Val(dblSaleQty) >= li_qty + Scheme_FreeqtyAmt Then
                                    P_ListGrid.Set_TextMatrix(lngRowPosition, 4, li_qty)
                                    dblSaleQtyIssued = li_qty
                                    P_ListGrid.Set_TextMatrix(lngRowPosition, 5, Scheme_FreeqtyAmt)
                                    dblFreeQtyIssued = Scheme_FreeqtyAmt
                                Else
                                    P_ListGrid.Set_TextMatrix(lngRowPosition, 4, IIf(Val(dblSaleQty) >= li_qty, li_qty, dblSaleQty))
                                    dblSaleQtyIssued = IIf(Val(dblSaleQty) >= li_qty, li_qty, dblSaleQty)
                                    P_ListGrid.Set_TextMatrix(lngRowPosition, 5, IIf(Val(dblSaleQty) - dblSaleQtyIssued >= Scheme_FreeqtyAmt, Scheme_FreeqtyAmt, Val(dblSaleQty) - dblSaleQtyIssued))
                                    dblFreeQtyIssued = IIf(Val(dblSaleQty) - dblSaleQtyIssued >= Scheme_FreeqtyAmt, Scheme_FreeqtyAmt, Val(dblSaleQty) - dblSaleQtyIssued)
                                End If

                                dblItemAmt = dblSaleQtyIssued * Val(Double_GrossPrice)
                            End If


                            ' dblIssuedQty counts sale plus free across batches and feeds the
                            ' pending quantity of the next batch. li_qty and Scheme_FreeqtyAmt
                            ' shrink by what this batch covered.
                            dblIssuedQty = Val(dblIssuedQty) + (dblSaleQtyIssued + dblFreeQtyIssued)
                            li_qty -= dblSaleQtyIssued
                            Scheme_FreeqtyAmt -= dblFreeQtyIssued
                            dblTotalItemAmt += dblItemAmt

                            ' The discount amount is the item amount times the discount percent,
                            ' rounded to two decimals. For example, 250.00 at 4% gives 10.00.
                            P_ListGrid.SET_TextMatrix(lngRowPosition, 8, Format(dblItemAmt, "########0.00"))
                            double_DisAmt = dblItemAmt * dblDiscPer / 100
                            double_DisAmt = CDbl(Format(double_DisAmt, "########0.00"))

                            P_ListGrid.Set_TextMatrix(lngRowPosition, 7, Format(dblDiscPer, "########0.00"))
                            P_ListGrid.Set_TextMatrix(lngRowPosition, 14, Format(double_DisAmt, "########0.00"))
                            P_ListGrid.Set_TextMatrix(lngRowPosition, 9, ls_TaxCode)
                            P_ListGrid.Set_TextMatrix(lngRowPosition, 15, " ")


                            ' Column 17 gets the multi-discount text only when multi-discount is
                            ' on; otherwise it gets a blank.
                            If li_TaxIncOrExc = 1 Then
                                P_ListGrid.Set_TextMatrix(lngRowPosition, 17, lsDiscountVal)

                            Else
                                P_ListGrid.SET_TextMatrix(lngRowPosition, 17, " ")

                            End If

                            P_ListGrid.Set_TextMatrix(lngRowPosition, 19, " ")

                            P_ListGrid.Set_TextMatrix(lngRowPosition, 6, " ")

                            P_ListGrid.Set_TextMatrix(lngRowPosition, 30, " ")

                            P_ListGrid.Set_TextMatrix(lngRowPosition, 31, " ")
                            P_ListGrid.Set_TextMatrix(lngRowPosition, 32, " ")
                            P_ListGrid.Set_TextMatrix(lngRowPosition, 20, " ")
                            P_ListGrid.Set_TextMatrix(lngRowPosition, 26, " ")

                            ' For SALE, column 59 is empty while the form is in Accept mode, and
                            ' "N" otherwise.
                            If InvoiceType = "SALE" Then
                                If asFrm.Command2.Text = "&Accept" Then
                                    P_ListGrid.Set_TextMatrix(lngRowPosition, 59, "")

                                Else
                                    P_ListGrid.Set_TextMatrix(lngRowPosition, 59, "N")

                                End If
                            End If

                            ' Column 24 holds the line position. In Accept mode it is the new row
                            ' index. In Modify mode it is txtProdPos if filled, else the previous
                            ' row's position plus one. txtProdPos is then cleared so only the
                            ' first added row can use it.
                            liProdPos = lngRowPosition
                            If InvoiceType = "SALE" Then
                                If asFrm.Command2.Text = "&Accept" Then

                                ElseIf asFrm.Command2.Text = "&Modify" Then

                                    If asFrm.txtProdPos.Text <> "" Then
                                        liProdPos = asFrm.txtProdPos.Text

                                    Else
                                        liProdPos = P_ListGrid.get_TextMatrix(lngRowPosition - 1, 24)
                                        liProdPos = liProdPos + 1
                                    End If
                                End If
                                asFrm.txtProdPos.Text = ""
                                P_ListGrid.set_TextMatrix(lngRowPosition, 24, liProdPos)

                            End If
                            ' The tax uses the scheme split for normal lines and the issued sale
                            ' and free split for free-separate lines; TaxCal_NET also fills
                            ' lsTaxBreakup, which is stored with the line below.
                            lsTaxBreakup = String.Empty
                            If Not blfreechk Then
                                double_TaxAmt = TaxCal_NET(Double_GrossPrice, dblMrp, dblSaleQty, lastschemevalue, dblDiscPer, ls_TaxCode, 0, 0, 0, 0, 0, 0, 0, lsTaxBreakup, True)
                            Else
                                double_TaxAmt = TaxCal_NET(Double_GrossPrice, dblMrp, dblSaleQtyIssued, dblFreeQtyIssued, dblDiscPer, ls_TaxCode, 0, 0, 0, 0, 0, 0, 0, lsTaxBreakup, True)
                            End If
                            ' The party discount amount is the per-unit party rate times the units
                            ' sold, not counting free ones.
                            dblPartyDisAmt = dblPartyDisRate * dblSaleQtyIssued
                            ' The net rate spreads amount plus tax minus discount over sold and
                            ' free units. For example, 100 + 12 - 10 over 10 units gives 10.20,
                            ' and a net amount of 102.00. With no units issued the division is
                            ' skipped.
                            If dblSaleQtyIssued + dblFreeQtyIssued > 0 Then
                                dblNetRate = (dblItemAmt + double_TaxAmt - double_DisAmt) / (dblSaleQtyIssued + dblFreeQtyIssued)
                                dblNetAmt = CDbl(Format(dblNetRate * (dblSaleQtyIssued + dblFreeQtyIssued), "#######0.00"))
                            End If
                            P_ListGrid.Set_TextMatrix(lngRowPosition, 16, Format(double_TaxAmt, "########0.00"))
                            ' Column 21 shows the scheme text only when the scheme source is 1.
                            If CDbl(lsAutoSchemeSaleFrom) = 1 Then
                                P_ListGrid.Set_TextMatrix(lngRowPosition, 21, li_1_scheme)
                            Else
                                P_ListGrid.Set_TextMatrix(lngRowPosition, 21, " ")
                            End If
                            P_ListGrid.Set_TextMatrix(lngRowPosition, 18, Format(dblActualRate, "########0.00"))
                            P_ListGrid.Set_TextMatrix(lngRowPosition, 10, Format(dblNetRate, "########0.00"))
                            P_ListGrid.Set_TextMatrix(lngRowPosition, 11, Format(dblNetAmt, "########0.00"))
                            P_ListGrid.Set_TextMatrix(lngRowPosition, 27, Format(dblOtherAmt2, "########0.00"))
                            P_ListGrid.Set_TextMatrix(lngRowPosition, 22, Format(dblPartyDisRate, "########0.00"))
                            P_ListGrid.Set_TextMatrix(lngRowPosition, 13, Format(dblPartyDisAmt, "########0.00"))
                            P_ListGrid.Set_TextMatrix(lngRowPosition, 25, Format(dblOtherAmt1, "########0.00"))
                            ' Columns 46 to 53 get each order discount followed by its amount, for
                            ' discounts 1 to 4; columns 54 to 57 get the four conversion values.
                            P_ListGrid.Set_TextMatrix(lngRowPosition, 46, Format(Val(SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(ROW, 20)), "########0.00"))
                            P_ListGrid.Set_TextMatrix(lngRowPosition, 47, Format(Val(SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(ROW, 24)), "########0.00"))
                            P_ListGrid.Set_TextMatrix(lngRowPosition, 48, Format(Val(SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(ROW, 21)), "########0.00"))
                            P_ListGrid.Set_TextMatrix(lngRowPosition, 49, Format(Val(SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(ROW, 25)), "########0.00"))
                            P_ListGrid.Set_TextMatrix(lngRowPosition, 50, Format(Val(SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(ROW, 22)), "########0.00"))
                            P_ListGrid.Set_TextMatrix(lngRowPosition, 51, Format(Val(SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(ROW, 26)), "########0.00"))
                            P_ListGrid.Set_TextMatrix(lngRowPosition, 52, Format(Val(SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(ROW, 23)), "########0.00"))
                            P_ListGrid.Set_TextMatrix(lngRowPosition, 53, Format(Val(SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(ROW, 27)), "########0.00"))
                            P_ListGrid.Set_TextMatrix(lngRowPosition, 54, Format(Val(SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(ROW, 28)), "########0.00"))
                            P_ListGrid.Set_TextMatrix(lngRowPosition, 55, Format(Val(SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(ROW, 29)), "########0.00"))
                            P_ListGrid.Set_TextMatrix(lngRowPosition, 56, Format(Val(SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(ROW, 30)), "########0.00"))
                            P_ListGrid.Set_TextMatrix(lngRowPosition, 57, Format(Val(SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(ROW, 31)), "########0.00"))
                            ' For sector 5, the multi-unit table is filled for this batch at the
                            ' same line position, with the cumulative issued quantity.
                            If sectorId = 5 Then
                                objclsMultiUnit_UC.dmFillMultiUnitDatatable(dtMUnit, li_1, CStr(Rstadd.Fields("Batchno").Value), liProdPos, Product_Brand, dblIssuedQty, 0, 0, "", "", "", "")
                            End If
                            liTOutPos = lngRowPosition
                            ' For TOUT, the line position in column 24 follows the same Accept and
                            ' Modify rules as for SALE, and txtProdPos is cleared after use.
                            If InvoiceType = "TOUT" Then
                                If asFrm.Command2.Text = "&Accept" Then
                                    P_ListGrid.set_TextMatrix(lngRowPosition, 24, liTOutPos)
                                ElseIf asFrm.Command2.Text = "&Modify" Then
                                    If asFrm.txtProdPos.Text <> "" Then
                                        liTOutPos = asFrm.txtProdPos.Text
                                        P_ListGrid.set_TextMatrix(lngRowPosition, 24, liTOutPos)
                                    Else
                                        Dim liPrevRow As Integer = lngRowPosition - 1
                                        liTOutPos = P_ListGrid.get_TextMatrix(liPrevRow, 24)
                                        liTOutPos = liTOutPos + 1
                                        P_ListGrid.set_TextMatrix(lngRowPosition, 24, liTOutPos)
                                    End If
                                End If
                                asFrm.txtProdPos.Text = ""
                            End If

                            If InvoiceType = "TOUT" Then
                                If asFrm.Command2.Text = "&Accept" Then
                                    P_ListGrid.Set_TextMatrix(lngRowPosition, 60, "")

                                Else
                                    P_ListGrid.Set_TextMatrix(lngRowPosition, 60, "N")

                                End If

                            End If
                            ' The item count, amount, tax and discount boxes are added to per row,
                            ' so totals from rows already on the invoice are kept.
                            P_TxtNitem.Text = Val(P_TxtNitem.Text) + 1

                            P_TxtAmt.Text = Val(P_TxtAmt.Text) + dblItemAmt
                            P_TxtAmt.Text = Format(Val(P_TxtAmt.Text), "########0.00")
                            P_TxtTax.Text = Val(P_TxtTax.Text) + double_TaxAmt

                            P_TxtTax.Text = Format(Val(P_TxtTax.Text), "########0.00")

                            P_TxtDis.Text = Val(P_TxtDis.Text) + double_DisAmt
                            P_TxtDis.Text = Format(Val(P_TxtDis.Text), "########0.00")
                            ls_ValidUpTo = String.Empty
                            If Not IsDBNull(Rstadd.Fields("Batchno").Value) Then

                                ls_ValidUpTo = Rstadd.Fields("Batchno").Value
                            Else
                                ls_ValidUpTo = ""

                            End If
                            ' The batch and the units issued (sale plus free) are passed to the
                            ' stock quantity update with mode 2, so later lookups can reflect this
                            ' import.
                            asUpdateFakeStockQuantity(li_1, ls_ValidUpTo, dblSaleQtyIssued + dblFreeQtyIssued, 2)
                            ' The tax breakup is stored against the party, product, batch and line
                            ' position, using the SALE or TOUT position.
                            If InvoiceType = "SALE" Then
                                pmsSetTaxDetails(TaxAcDetail, "SALE", asFrm.Text5.Text.Trim, asFrm.TextParty.Text, lsProductName, Val(P_PCODE), ls_ValidUpTo, Val(liProdPos), lsTaxBreakup)
                            Else
                                pmsSetTaxDetails(TaxAcDetail, "TOUT", asFrm.Text5.Text.Trim, asFrm.TextParty.Text, lsProductName, Val(P_PCODE), ls_ValidUpTo, Val(liTOutPos), lsTaxBreakup)
                            End If
                            ' The gross is rounded to the nearest whole amount, with .5 going up.
                            ' For example, 123.40 gives 123 and a round-off of -0.40, while 123.60
                            ' gives 124 and a round-off of 0.40. The whole total is recomputed
                            ' after every row.
                            dblInvoiceTotal = Val(P_TxtAmt.Text) + Val(P_TxtTax.Text) - Val(P_TxtDis.Text)
                            dblRoundedTotal = Fix(dblInvoiceTotal)

                            dblRoundedTotal += 0.5
                            If dblRoundedTotal > dblInvoiceTotal Then
                                dblRoundedTotal -= 0.5
                            Else
                                dblRoundedTotal += 0.5
                            End If
                            P_TxtGross.Text = Format(dblRoundedTotal, "###0.00")
                            P_TxtRnd.Text = dblRoundedTotal - dblInvoiceTotal
                            P_TxtRnd.Text = Format(Val(P_TxtRnd.Text), "########0.00")

                            li_QwChk = li_QwChk + 1
                            ' A batch that covered the whole pending quantity ends the batch loop.
                            If Scheme_Slab > 0 Then Exit Do
                        Else
                            li_cnt = li_cnt + 1
                        End If

                        Rstadd.MoveNext()

                    Loop
                    ' If every batch returned had no usable quantity, the product is reported as
                    ' not imported and no free scheme is added for it.
                    If li_cnt = liRecCount Then
                        MsgBox("Stock Nill for Product: " & SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(ROW, 2) & vbCrLf & vbCrLf & "Import failed for Product: " & SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(ROW, 2), MsgBoxStyle.Information, "Import Order")
                    Else
                        ' With scheme source 2 and something issued, a free-product scheme is
                        ' looked up for the total issued quantity.
                        If CDbl(lsAutoSchemeSaleFrom) = 2 And dblIssuedQty > 0 Then
                            lsFreeScheme = Sk_PartyProductSchemeOther(P_PCODE, li_1, dblIssuedQty, P_Date, 0, 1)
                        Else
                            lsFreeScheme = ""
                        End If


                        ' The free-scheme text is split on "::" into entries, and each entry on
                        ' "-" into product number and free quantity. For example, "101-2::205-1"
                        ' gives two free rows. li_1 and the product name are replaced by the free
                        ' product's values.
                        If lsFreeScheme.Trim <> "" And lsFreeScheme.Trim <> "0" Then
                            ls_Scheme_ArrAy = Split(lsFreeScheme, "::")
                            Double_Billqty = 0
                            li_1 = 0
                            For li_cnt_1 = LBound(ls_Scheme_ArrAy) To UBound(ls_Scheme_ArrAy)
                                ls_Scheme_OFF = Split(ls_Scheme_ArrAy(li_cnt_1), "-")
                                li_1 = ls_Scheme_OFF(0)
                                Double_Billqty = ls_Scheme_OFF(1)
                                lsProductName = SK_CodeStr("Pname", "Pno1", CStr(li_1), "Product", G_Con)
                                Double_Billqty = CDbl(Format(Double_Billqty, "########0.00"))
                                If Double_Billqty > 0 Then


                                    ' Free-product stock is queried without a quantity filter when
                                    ' negative billing is off, and with ">= (free quantity)" when
                                    ' it is on.
                                    If NegativeBillCriteria = 0 Then
                                        Dim strRequest As String = String.Empty
                                        strRequest = PMS180BuildStockExpiryQuery(li_1, mstr_Date, "", "", "")
                                        RstFree.Open(strRequest, G_Con, 3, -1)

                                    Else


                                        Dim strRequest As String = String.Empty
                                        strRequest = PMS180BuildStockExpiryQuery(li_1, mstr_Date, "", ">= (" & Double_Billqty & ")", "")
                                        RstFree.Open(strRequest, G_Con, 3, -1)

                                    End If
                                    liRecCount = RstFree.RecordCount

                                    ' Only the first returned batch is used. The free row has sale
                                    ' quantity 0, the free quantity in column 5, and zero amounts,
                                    ' discount and tax, so the invoice money totals are unchanged.
                                    If liRecCount > 0 Then
                                        P_ListGrid.rows = P_ListGrid.rows + 1
                                        lngRowPosition = P_ListGrid.rows - 1
                                        P_ListGrid.set_TextMatrix(lngRowPosition, 0, lsProductName)
                                        P_ListGrid.set_TextMatrix(lngRowPosition, 23, li_1.ToString)

                                        If Not IsDBNull(RstFree.Fields("Batchno").Value) Then

                                            P_ListGrid.set_TextMatrix(lngRowPosition, 1, RstFree.Fields("Batchno").Value)


                                        Else
                                            P_ListGrid.set_TextMatrix(lngRowPosition, 1, "")

                                        End If

                                        P_ListGrid.set_TextMatrix(lngRowPosition, 4, "0")
                                        P_ListGrid.set_TextMatrix(lngRowPosition, 5, Double_Billqty)
                                        P_ListGrid.set_TextMatrix(lngRowPosition, 8, "0.00")
                                        P_ListGrid.set_TextMatrix(lngRowPosition, 7, "0.00")
                                        P_ListGrid.set_TextMatrix(lngRowPosition, 14, "0.00")
                                        P_ListGrid.set_TextMatrix(lngRowPosition, 9, " ")

                                        P_ListGrid.set_TextMatrix(lngRowPosition, 15, " ")
                                        P_ListGrid.set_TextMatrix(lngRowPosition, 16, "0.00")
                                        P_ListGrid.set_TextMatrix(lngRowPosition, 21, " ")

                                        P_ListGrid.set_TextMatrix(lngRowPosition, 18, " ")
                                        P_ListGrid.set_TextMatrix(lngRowPosition, 10, "0.00")
                                        P_ListGrid.set_TextMatrix(lngRowPosition, 11, "0.00")
                                        P_ListGrid.set_TextMatrix(lngRowPosition, 27, "0.00")
                                        P_ListGrid.set_TextMatrix(lngRowPosition, 22, "0.00")
                                        P_ListGrid.set_TextMatrix(lngRowPosition, 13, "0.00")
                                        P_ListGrid.set_TextMatrix(lngRowPosition, 25, "0.00")

                                        P_TxtNitem.Text = Val(P_TxtNitem.Text) + 1
                                        li_QwChk = li_QwChk + 1
                                    Else
                                        ' A free product with no matching stock is reported and
                                        ' skipped; the paid rows already added stay on the
                                        ' invoice.
                                        MsgBox(lsProductName & ": Nill Stock(Free Product) ???", MsgBoxStyle.Information)
                                    End If
                                    If Not RstFree Is Nothing Then
                                        RstFree.Close()
                                    End If

                                End If
                            Next
                        End If
                    End If
                Else
                    ' Both messages mean no batch rows were returned for the product, and the line
                    ' is not imported.
                    If NegativeBillCriteria = 1 Then
                        MsgBox("Product :" & lsProductName & " has no stock!" & vbCr & "Can not convert to Invoice.", MsgBoxStyle.Information, "Negative Stock")
                    Else
                        MsgBox("Product :" & lsProductName & " has Nill Stock!" & vbCr & "Can not convert to Invoice.", MsgBoxStyle.Information, "Negative Stock")
                    End If
                End If
                ' Rstadd is closed for each line so it can be reopened by the next line's stock
                ' query.
                Rstadd.Close()
            End If
        Next
        ' The dialog is closed only after all rows have been read, because the loop depends on its
        ' grids.
        SK_FrmCusparty.Close()
        Sk_GetPartyOrderDetail_100710_Grid = lsOrderSnoList
        Exit Function

' Resume Next returns to the statement after the one that failed, so the loop continues to later
' rows and batches.
ErrHandler:
        Resume Next
    End Function

End Module
