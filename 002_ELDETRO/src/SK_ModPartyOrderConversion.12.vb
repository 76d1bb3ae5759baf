' Turns a party's pending sales orders into invoice lines on a packing form. It reads billing
' switches from the Parameter and parameter2 tables and lists the party's order lines in the
' SK_FrmCusparty dialog, which offers options for batch choice, near-expiry cut-off, tax-inclusive
' rate, transfer type and salesman import. For each chosen order line it reads matching stock
' batches and spreads the ordered plus free quantity across them, adding one grid row per batch
' with rate, MRP, quantity, free quantity, discount, tax and net values. Each row is also written
' to the Mytable302 line table, deducted from stock in Mytable2 and counted against the order's
' ReleaseQty, and the running totals on the caller's text boxes are updated. After each dialog row
' the pack header is saved and asCalculatePackingItems300913 recalculates the form; the function
' returns the comma-separated order numbers it imported.
Imports ADODB
Imports Microsoft.Office.Interop

Partial Module Sk_ModPartyOrderConversion
    ''' <summary>
    ''' asFrm is late bound and must expose ListGrid, Command2, txtProdPos, Text5, TextParty and the
    ''' numbered text boxes read below. The P_Txt* boxes are added to, not reset, so callers must
    ''' clear them first if they want fresh totals. asBillingOn names the stock column read as the
    ''' sale rate. The function returns tv, the list of imported order numbers, or Nothing when the
    ''' user cancels or no order lines are listed.
    ''' </summary>
    Public Function asGetPartyOrderDetailForPack(ByRef asFrm As Object, ByRef P_PCODE As Object, _
        ByRef P_Date As Object, ByRef P_InvoiceType As Object, _
        ByRef P_TxtNitem As Object, ByRef P_TxtAmt As Object, _
        ByRef P_TxtTax As Object, ByRef P_TxtDis As Object, _
        ByRef P_TxtRnd As Object, ByRef P_TxtGross As Object, _
        ByRef P_ListGrid As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid, _
Optional ByRef InvoiceType As String = "SALE", Optional ByRef asBillingOn As String = "SaleRate", _
Optional ByRef SMObject As Object = Nothing, Optional ByRef SMObjectnO As Object = Nothing, Optional ByRef TaxAcDetail As pmsFrmTaxDetails = Nothing) As Object
        ' Holds the pno2 of the last Mytable2 stock record whose quantity was reduced. It is not
        ' reset per row, so when no batch matches, the value left by an earlier row is the one
        ' written.
        Dim recid As Integer
        ' rv is the order number of the current dialog row, pv that of the previous row, and tv
        ' the accumulated comma list that becomes the return value.
        Dim rv As Object
        Dim pv As Object
        Dim tv As Object
        ' Order number of the previous row in the first scan, used so that consecutive rows of the
        ' same order add it to StrTemp only once.
        Dim pPreviousOrderNo As Integer
        ' Batch mode chosen in MSHFlexGrid3: 1 when its first row is ticked, 2 when its second is
        ' (the second wins if both are), 0 when neither is. It selects the stock filter below.
        Dim tmTmp As Integer
        Dim total_discper As Double
        Dim total_discamt As Double
        Dim total_disc1conv As Double
        Dim total_disc2conv As Double
        Dim tchkall As Boolean
        ' From here any runtime error jumps to L7, whose Resume Next continues with the statement
        ' after the failing one, so a failed query or field read leaves variables at their earlier
        ' values instead of stopping the import.
        On Error GoTo L7
        Dim tmppcodeUni As Integer
        Dim ArrRec() As String
        Dim K As Integer
        Dim ArrPnoMultiDis() As String
        Dim mPcode As Integer
        Dim I As Integer
        Dim gtot1 As Double
        Dim gtot As Double
        Dim sqlstrupsoq As String = String.Empty
        Dim flagfst As Integer
        Dim productid2 As Integer
        Dim mschemeDP As Double
        Dim mResultRTotal As Double
        Dim mResultPTotal As Double
        Dim mNetRate As Double
        Dim mNetRateRaw As Double
        Dim mSTaxAmount As Double
        Dim psDiscount As Double
        Dim mbaseratequantity As Double
        Dim balBillQty As Double
        Dim tmpphyqty As Double
        ' Free quantity earned from a "buy+free" scheme string on the current batch.
        Dim mschemeFreeQty As Double
        Dim mschemeQty As Double
        Dim budgetqty As Double
        Dim budgetqtyTmp As Double
        Dim schem2 As Double
        Dim schem1 As Double
        Dim arrschmre() As String
        Dim SearchSchemeStr As String = String.Empty
        ' Set to 5 once a batch row covers the whole remaining requirement, which ends the batch
        ' loop for this order line; 0 means the next batch is also needed.
        Dim rowagain As Integer
        Dim mreqstockqty As Double
        ' Stock quantity of the current batch, compared with the still-unallocated quantity.
        Dim TestQty As Double
        Dim recrows1 As Integer
        ' Despite its name, holds the current batch's stock quantity; with negative billing it is
        ' shifted so that a batch with no stock still counts as positive.
        Dim RateORFritem As Double
        Dim NoRec As Integer
        Dim strcustparty As String = String.Empty
        Dim ItemFreeText As String = String.Empty
        Dim ItemFree As Integer
        Dim AddRevDiscount3 As Double
        Dim AddRevDiscount2 As Double
        Dim AddRevDiscount1 As Double
        Dim AddRevDiscount As Double
        Dim mOtherScheme As String = String.Empty
        Dim mdis4 As Double
        Dim mdis3 As Double
        Dim mdis2 As Double
        Dim mdis1 As Double
        Dim discPer As Double
        ' Quantity of the current order line already placed on earlier batch rows; subtracting it
        ' from the requirement gives what the next batch must supply.
        Dim SchemeQtyTotal As Double
        ' Holds the ordered quantity plus the free quantity of the current order line, that is,
        ' the total number of units to find in stock.
        Dim schemeOrderRowNumber As Double
        Dim pbuingrate As String = String.Empty
        Dim pbilledQty As String = String.Empty
        Dim pbussize As String = String.Empty
        Dim ProductId As Integer
        Dim partyName As String = String.Empty
        Dim pbDate As Date
        Dim mOrderValue As Double
        Dim J As Integer
        Dim StrTemp As String = String.Empty
        Dim addChkSaleBilling As Double
        Dim rowNo As Integer
        Dim batchgrossAmount As Double
        Dim row2 As Integer
        Dim sFlag As Integer
        Dim listGridRows As Integer
        Dim mNewDate As Date
        Dim tout2Type As String = String.Empty
        Dim tout2Width As String = String.Empty
        Dim tout2 As String = String.Empty
        Dim mCheckStr As String = String.Empty
        Dim toutType As String = String.Empty
        Dim toutWidth As String = String.Empty
        Dim tout As String = String.Empty
        Dim FStr As String = String.Empty
        Dim PStr As String = String.Empty
        Dim xstr As String = String.Empty
        Dim acstr As String = String.Empty
        Dim SqlStr As String = String.Empty
        ' Copied from the Parameter row; it is not read again in this routine.
        Dim mmultiDiscount As Integer
        ' 1 when the Parameter row allows negative billing. It picks the stock query filter, the
        ' allocation rule and the no-stock message.
        Dim mnegativebilling As Integer
        Dim mnearExpiryDays As Integer
        ' 2 means scheme free quantities come from Sk_PartyProductScheme and other-product schemes
        ' are added afterwards; any other value takes the scheme from the batch's Scheme column,
        ' and 1 also shows that string in grid column 21.
        Dim mAutoSchemeSaleFrom As Integer
        Dim rsdis As Access.Dao.Recordset
        Dim RTmp As New ADODB.Recordset
        Dim Rtmp1 As New ADODB.Recordset
        Dim mBillRate As Double
        Dim mMrpRate As Double
        ' sch5dis is the quantity taken from the current batch and, after scheme splitting, its
        ' billed part; sch5dis_free is the free part.
        Dim sch5dis As Double
        Dim sch5dis_free As Double
        Dim pnettrate As Double
        Dim pbillscheme As String = String.Empty
        Dim Q1 As String = String.Empty
        Dim mbatchcolorstock As String = String.Empty

        ' Only the first record of Parameter is read, so all of these settings come from that
        ' single row.
        Q1 = "Select * From Parameter"
        RTmp.Open(Q1, G_Con, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockUnspecified)

        mAutoSchemeSaleFrom = RTmp.Fields("AutoSchemeSaleFrom").Value
        mnearExpiryDays = RTmp.Fields("nearexpirydays").Value
        If RTmp.Fields("negativebilling").Value = True Then
            mnegativebilling = 1
        Else
            mnegativebilling = 0
        End If

        If RTmp.Fields("multidiscount").Value = True Then
            mmultiDiscount = 1
        Else
            mmultiDiscount = 0
        End If

        If RTmp IsNot Nothing Then
            RTmp.Close()
        End If

        Dim chkTOutItem As Integer
        'Checking for the option to show all orders in future
        Dim flgShowAllOrdersInFuture As Boolean = False
        ' A SHOWALLORDERIN row with a null or positive value turns on show-all mode; with no row
        ' at all the mode stays off.
        SqlStr = "select fieldname1, fieldvalue1 from parameter2 where Ucase(fieldname1)='SHOWALLORDERIN'"
        RTmp.Open(SqlStr, G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
        If RTmp.RecordCount > 0 Then
            If IsDBNull(RTmp.Fields("fieldvalue1").Value) Then
                flgShowAllOrdersInFuture = True
            Else
                If Val(RTmp.Fields("fieldvalue1").Value.ToString) > 0 Then
                    flgShowAllOrdersInFuture = True
                End If
            End If
        End If

        If RTmp IsNot Nothing Then
            RTmp.Close()
        End If

        Dim strqty As String = String.Empty
        Dim strHaving As String = String.Empty
        Dim strHaving2 As String = String.Empty
        ' In show-all mode the full ordered quantity is listed and no line is filtered out.
        ' Otherwise only the unreleased part is listed, and only lines whose quantity plus free
        ' still exceed ReleaseQty; for example quantity 10, free 2, ReleaseQty 8 lists Qty 2, and
        ' the line stays because 12 > 8.
        If flgShowAllOrdersInFuture = True Then
            strqty = " OrderIndetail.quantity  As Qty"
            strHaving = " "
            ' This text becomes the show-all entry in the dialog's option list; which variant is
            ' used depends on the saved setting read above.
            strHaving2 = "|SL|SHOW ALL ORDERS IN FUTURE"
        Else
            strqty = " (OrderIndetail.quantity-OrderIndetail.ReleaseQty) As Qty "
            strHaving = " And OrderIndetail.quantity+OrderIndetail.free > OrderIndetail.ReleaseQty "
            strHaving2 = ",SHOW ALL ORDERS IN FUTURE"
        End If

        SqlStr = ""
        Dim _salespersonshow As Boolean = False
        ' The dialog shows these columns after a leading select column, so dialog column n holds
        ' query column n-1: 2 product name, 3 qty, 4 free, 5 order sno, 6 date, 7 pno1, 8 sale tax
        ' plan, 11 rate, 13 salesman name, 14 salesman code, 15 batch, 18 discount percent, 20-23
        ' discount1-4, 24-27 their amounts and 28-31 the conv values. Only orders of P_PCODE dated
        ' on or before P_Date are listed, oldest order first, which keeps the rows of one order
        ' next to each other.
        SqlStr = "SELECT product.pname, " & strqty & ", OrderIndetail.free,  OrderIn.sno, format(OrderIn.date,'dd/MM/yy')" _
            & ",product.Pno1 As Pno1,Product.Saletax , Product.Groupname,Product.Company," _
            & "format(orderindetaiL.rate,'########.00#######'), orderin.refno as manualorderno," _
            & " party.pname as SalesManName, party.pcode as SMCode,ORDERINDETAIL.BATCHNO, format(orderin.validdate,'dd/MM/yyyy') as ValidUpto," _
            & "product.pack2,orderindetail.discountper, ORDERINDETAIL.ACTUALRATE,format(orderindetail.discount1,'#######0.00') as discount1," _
            & "format(orderindetail.discount2,'#######0.00') as discount2,format(orderindetail.discount3,'#######0.00') as discount3," _
            & "format(orderindetail.discount4,'#######0.00') as discount4, format(orderindetail.discount1Amt,'#######0.00') as discount1Amt ," _
            & "format(orderindetail.discount2Amt,'#######0.00') as discount2Amt,format(orderindetail.discount3Amt,'#######0.00') as discount3Amt," _
            & "format(orderindetail.discount4Amt,'#######0.00') as discount4Amt,orderindetail.dis1Conv,orderindetail.dis2Conv,orderindetail.dis3Conv" _
            & ",orderindetail.dis4Conv,orderindetail.actualrate,orderindetail.scheme " _
            & " FROM ((OrderIn INNER JOIN OrderIndetail ON OrderIn.sno = OrderIndetail.sno) " _
            & " INNER JOIN product ON OrderIndetail.pno1 = product.pno1) " _
            & " LEFT JOIN party ON OrderIn.salespersonno = party.pcode " _
            & " Where OrderIn.Pcode =" & Val(P_PCODE) & " And OrderIn.[date] <= #" & Format(P_Date, "MM/dd/yyyy") & "# " & strHaving & " Order By OrderIn.Sno asc"
        acstr = "Select,Product NAME,QTY,FREE,ORD NO,DATE,PNO,S.TAX,GROUP NAME,COMPANY,RATE,MANUAL NO,SALESMAN,SMCODE" & _
            ",BATCHNO,VALID UPTO,PACK2,DISC,ORG RATE,DIS1,DIS2,DIS3,DIS4,DIS1AMT,DIS2AMT,DIS3AMT,DIS4AMT,dis1Conv,dis2Conv,dis3Conv,dis4Conv,Act Rate,Scheme" & xstr = "3000,800,800,1000,900,1,1100,1,1,1100,1500,1000,1000,1400,1500,15,900,1100"

        ' A salespersonshow value of -1 or 1 adds the salesman import option as the last entry of
        ' the option list.
        If Val(GetParameterDataTable("salespersonshow", False, 0)) = -1 Or Val(GetParameterDataTable("salespersonshow", False, 0)) = 1 Then
            _salespersonshow = True
        End If
        PStr = "1,7,7,1,1,1,1,1,1,7,1,1,1,1"
        FStr = "|SL|FIFO BATCH,SINGLE BATCH"
        tout = "SELECT"
        toutWidth = "3000"
        toutType = "1"
        If _salespersonshow = False Then
            mCheckStr = "EXCLUDE NEAR EXPIRY,TAX INCLUSIVE RATE," & strHaving2 & ",TOUT INVOICE TYPE"
            tout2 = "SELECT"
            tout2Width = "3500"
            tout2Type = "1"
        Else
            mCheckStr = "EXCLUDE NEAR EXPIRY,TAX INCLUSIVE RATE" & strHaving2 & ",TOUT INVOICE TYPE,|SL|IMPORT SALESMAN FROM ORDER"
            tout2 = "SELECT"
            tout2Width = "3500"
            tout2Type = "1"
        End If

        Dim str As String = String.Empty
        ' Default near-expiry days offered in the dialog, in the "label|$|value" form; the user
        ' can change it, and the edited value is read back from Text1.
        str = "NEAR EXPIRY DAYS" & "|$|" & Val(mnearExpiryDays)
        ' Shows the order selection dialog. Everything after this reads the dialog's grids and
        ' check boxes, so the form must stay loaded until it is closed near the end of the
        ' routine.
        Sk_LoadCusparty(SqlStr, 0, acstr, xstr, PStr, 1, G_Con, 1, str, "USE ORDER RATE", Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, FStr, 1, tout, toutWidth, toutType, 2, G_Con, mCheckStr, 1, tout2, tout2Width, tout2Type, 1, G_Con, "", 0, 0, 0, 0, 0, 0, 0, False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", Nothing, Nothing, Nothing, Nothing, "Select The Range", "")

        ' An unticked cbCheckReject means the user cancelled; the dialog is unloaded and the
        ' function returns without touching the grid or the tables.
        If SK_FrmCusparty.cbCheckReject.Checked = False Then
            Unload(SK_FrmCusparty)
            MsgBox("User has aborted the operation!", MsgBoxStyle.Information, "Aborted by User")
            Exit Function
        End If

        If SK_FrmCusparty.MSHFlexGrid3.get_TextMatrix(1, 1) = 1 Then
            tmTmp = 1
        End If

        If SK_FrmCusparty.MSHFlexGrid3.get_TextMatrix(2, 1) = 1 Then
            tmTmp = 2
        End If

        ' With the first option ticked, the cut-off date is P_Date plus the typed days (for
        ' example P_Date 01/04 and 30 days gives 01/05); otherwise it is P_Date itself. It is
        ' passed to PMS180BuildStockExpiryQuery for every stock lookup.
        mnearExpiryDays = Val(SK_FrmCusparty.Text1.Text)
        If SK_FrmCusparty.MSHFlexGrid4.get_TextMatrix(1, 1) = 1 Then
            mNewDate = DateAdd(DateInterval.Day, Val(mnearExpiryDays), CDate(P_Date))
            mNewDate = Format(mNewDate, "dd/MM/yyyy")
        Else
            mNewDate = Format(P_Date, "dd/MM/yyyy")
        End If

        Dim chkscheme As Boolean = False
        ' The second option makes each batch rate go through Sk_RateWithoutTax_250310 with the
        ' line's tax plan and the batch MRP before it is used.
        If SK_FrmCusparty.MSHFlexGrid4.get_TextMatrix(2, 1) = 1 Then
            chkscheme = True
        End If
        ' The third option's tick is kept in chkTOutItem and written back to SHOWALLORDERIN below,
        ' so it sets the listing mode of the next call.
        If Val(SK_FrmCusparty.MSHFlexGrid4.get_TextMatrix(3, 1)) = 0 Then
            chkTOutItem = 0
        Else
            chkTOutItem = 1
        End If
        Dim chkTOuttype As Integer
        ' The fourth option marks lines as transfer (TOUT) instead of sale; it drives grid columns
        ' 13 and 24 and the EntryType field of each line record.
        If Val(SK_FrmCusparty.MSHFlexGrid4.get_TextMatrix(4, 1)) = 0 Then
            chkTOuttype = 0
        Else
            chkTOuttype = 1
        End If

        Dim chksmfromorders As Boolean = False
        ' The last option row is read as the salesman switch only when its label matches, because
        ' that row exists only when salespersonshow is on.
        If SK_FrmCusparty.MSHFlexGrid4.get_TextMatrix(SK_FrmCusparty.MSHFlexGrid4.Rows - 1, 2) = "IMPORT SALESMAN FROM ORDER" Then
            If SK_FrmCusparty.MSHFlexGrid4.get_TextMatrix(SK_FrmCusparty.MSHFlexGrid4.Rows - 1, 1) = 1 Then
                chksmfromorders = True
            End If
        End If

        ' Saves the show-all choice: the existing SHOWALLORDERIN value is updated when it is
        ' non-null, and a row is inserted in the other cases.
        SqlStr = "select * from parameter2 where Ucase(fieldname1)='SHOWALLORDERIN'"
        Dim checkrs As New ADODB.Recordset
        checkrs.Open(SqlStr, G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
        If checkrs.RecordCount > 0 Then
            If IsDBNull(checkrs.Fields("fieldvalue1").Value) Then
                SqlStr = "insert into parameter2(fieldname1,fieldvalue1)values('SHOWALLORDERIN'," & chkTOutItem & ")"
            Else
                SqlStr = "update parameter2 set fieldvalue1=" & chkTOutItem & " where Ucase(fieldname1)='SHOWALLORDERIN'"
            End If
        Else
            SqlStr = "insert into parameter2(fieldname1,fieldvalue1)values('SHOWALLORDERIN'," & chkTOutItem & ")"
        End If
        Dim ordtosalefree As Boolean
        Dim tchksmfromorders As Boolean
        Dim pnewrefno As String
        Dim pSaleRate As String
        Dim mFreeItem As Boolean
        Dim aSchemeQty As Double
        Dim bSchemeQty As Double
        Dim mOrderRate As Double
        Dim pRateStr As String
        Dim sch6dis As Double
        Dim sch7dis As Double
        Dim SchemeTaxAccount As String
        Dim moq As Double
        Dim qty1 As Double
        ' Runs the insert or update built above; the value saved here is what the next call reads
        ' as flgShowAllOrdersInFuture.
        G_Con.Execute(SqlStr)

        If checkrs IsNot Nothing Then
            checkrs.Close()
        End If

        ordtosalefree = False
        RTmp = New ADODB.Recordset
        ' A positive ORDTOSALEFREESEP value makes order lines that carry a free quantity keep the
        ' order's own billed/free split instead of applying a stock scheme.
        SqlStr = "select fieldname1, fieldvalue1 from parameter2 where Ucase(fieldname1)='ORDTOSALEFREESEP'"
        RTmp.Open(SqlStr, G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
        If RTmp.RecordCount > 0 Then
            If IsDBNull(RTmp.Fields("fieldvalue1").Value) Then
                ordtosalefree = False
            Else
                If Val(RTmp.Fields("fieldvalue1").Value.ToString) > 0 Then
                    ordtosalefree = True
                End If
            End If
        End If

        If RTmp IsNot Nothing Then
            RTmp.Close()
        End If

        ' A grid with only its header row means the party had no listable order lines, so the
        ' dialog is closed and nothing is imported.
        If SK_FrmCusparty.MSHFlexGrid1.Rows = 1 Then
            SK_FrmCusparty.Close()
            Exit Function

        Else

            listGridRows = P_ListGrid.Rows
            sFlag = 0
            ' If any dialog row is ticked in column 1, sFlag becomes 5 and only ticked rows are
            ' processed; if none is ticked, every listed row is processed.
            For row2 = 1 To SK_FrmCusparty.MSHFlexGrid1.Rows - 1
                If SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(row2, 1) = 1 Then
                    sFlag = 5
                    Exit For
                End If
            Next

            batchgrossAmount = 0
            tchksmfromorders = False
            ' Collects the distinct order numbers of the rows to be processed into StrTemp.
            ' Adjacent repeats are skipped through pPreviousOrderNo and others through an InStr
            ' test on the list built so far.
            For rowNo = 1 To SK_FrmCusparty.MSHFlexGrid1.Rows - 1
                If sFlag = 0 Or SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(rowNo, 1) = 1 Then

                    addChkSaleBilling = Val(SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(rowNo, 5))
                    If addChkSaleBilling <> pPreviousOrderNo Then
                        If StrTemp = "" Then
                            StrTemp = CStr(addChkSaleBilling)
                        Else
                            J = 0
                            J = InStr(StrTemp, CStr(addChkSaleBilling))
                            If J = 0 Then
                                StrTemp = StrTemp & "," & CStr(addChkSaleBilling)
                            End If
                        End If
                    End If
                    pPreviousOrderNo = Val(SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(rowNo, 5))
                End If
            Next rowNo

            ' When Check1 is ticked, each batch row keeps the order's rate instead of reading the
            ' rate from the batch record.
            If SK_FrmCusparty.Check1.Checked = True Then
                tchkall = True
            End If

            ' Total value (quantity times rate) of the chosen orders, read through DAO on pms.Db;
            ' a null sum, as when there are no lines, becomes 0.
            rsdis = pms.Db.OpenRecordset("select Sum(quantity*Rate) as Odval from orderindetail where sno in (" & StrTemp & ")", Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
            If Not IsDBNull(rsdis.Fields("odval").Value) Then
                mOrderValue = Val(rsdis.Fields("odval").Value.ToString)
            Else
                mOrderValue = 0
            End If

            ' Sets ListGrid to 47 columns (0 to 46). Column 46 carries the row status mark set
            ' below.
            If SK_FrmCusparty.MSHFlexGrid1.Rows > 1 Then
                asFrm.ListGrid.set_cols(47)
                asFrm.ListGrid.set_ColWidth(0, 4000)
                asFrm.ListGrid.set_ColAlignment(0, 1)
                asFrm.ListGrid.set_ColWidth(1, 1000)
                asFrm.ListGrid.set_ColAlignment(1, 1)

                asFrm.ListGrid.set_ColWidth(2, 1000)
                asFrm.ListGrid.set_ColWidth(3, 1000)
                asFrm.ListGrid.set_ColWidth(4, 1000)
                asFrm.ListGrid.set_ColWidth(5, 800)
                asFrm.ListGrid.set_ColWidth(6, 800)
                asFrm.ListGrid.set_ColWidth(7, 800)
                asFrm.ListGrid.set_ColWidth(8, 1100)
                asFrm.ListGrid.set_ColWidth(9, 800)
                asFrm.ListGrid.set_ColWidth(10, 800)
                asFrm.ListGrid.set_ColWidth(11, 800)
                asFrm.ListGrid.set_ColWidth(12, 800)
                asFrm.ListGrid.set_ColWidth(13, 800)
                asFrm.ListGrid.set_ColWidth(14, 800)
                asFrm.ListGrid.set_ColWidth(15, 800)
                asFrm.ListGrid.set_ColWidth(16, 800)
                asFrm.ListGrid.set_ColWidth(17, 800)
                asFrm.ListGrid.set_ColWidth(18, 800)
                asFrm.ListGrid.set_ColWidth(19, 800)
                asFrm.ListGrid.set_ColWidth(20, 800)
                asFrm.ListGrid.set_ColWidth(21, 4000)
                asFrm.ListGrid.set_ColWidth(22, 800)
                asFrm.ListGrid.set_ColWidth(23, 1000)
                asFrm.ListGrid.set_ColWidth(24, 1000)
                asFrm.ListGrid.set_ColWidth(25, 800)
                asFrm.ListGrid.set_ColWidth(27, 1000)
                asFrm.ListGrid.set_ColWidth(28, 1000)
                asFrm.ListGrid.set_ColWidth(29, 1000)
                asFrm.ListGrid.set_ColWidth(30, 1000)
                asFrm.ListGrid.set_ColWidth(31, 800)
                asFrm.ListGrid.set_ColWidth(32, 800)
                asFrm.ListGrid.set_ColWidth(33, 800)
                asFrm.ListGrid.set_ColWidth(34, 800)
                asFrm.ListGrid.set_ColWidth(35, 800)
                asFrm.ListGrid.set_ColWidth(36, 800)
                asFrm.ListGrid.set_ColWidth(37, 800)
                asFrm.ListGrid.set_ColWidth(38, 800)
                asFrm.ListGrid.set_ColWidth(39, 800)
                asFrm.ListGrid.set_ColWidth(40, 800)
                asFrm.ListGrid.set_ColWidth(41, 800)
                asFrm.ListGrid.set_ColWidth(42, 800)
                asFrm.ListGrid.set_ColWidth(43, 800)
                asFrm.ListGrid.set_ColWidth(44, 800)
                asFrm.ListGrid.set_ColWidth(45, 800)
                asFrm.ListGrid.set_ColWidth(46, 300)

            End If

            pnewrefno = String.Empty
            pSaleRate = String.Empty
            pRateStr = String.Empty
            SchemeTaxAccount = String.Empty

            ' These recordsets are reused on every pass; each is opened and closed within the same
            ' step, so a recordset left open would make the next Open fail.
            Dim rsupsoq As New ADODB.Recordset
            Dim rsdataadd As New ADODB.Recordset
            Dim rsPackTotal As New ADODB.Recordset
            For row2 = 1 To SK_FrmCusparty.MSHFlexGrid1.Rows - 1
                Dim mTaxDetail As String
                Dim recrows2 As Integer
                Dim mtempproddetail As String
                Dim tsrecrows As Integer
                If sFlag = 0 Or SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(row2, 1) = 1 Then
                    ' The salesman is imported at most once: the first processed row with a
                    ' salesman code above 0 fills SMObject and SMObjectnO, and tchksmfromorders
                    ' then blocks later rows from changing them.
                    If tchksmfromorders = False Then
                        If SMObject IsNot Nothing Then
                            If chksmfromorders = True Then
                                If Val(SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(row2, 14)) > 0 Then
                                    SMObject.Text = SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(row2, 13)
                                    SMObjectnO.Text = SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(row2, 14)
                                    tchksmfromorders = True
                                End If
                            End If
                        End If

                    End If
                    pnewrefno = ""
                    ' Batch number stored on the order line; when it is not empty it is passed to
                    ' the stock query as the batch to use.
                    pnewrefno = SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(row2, 15)
                    ' Adds the order number to tv only when it differs from the previous row's.
                    ' Because the query sorts by order number, rows for orders 5, 5, 7 give "5,7".
                    rv = Val(SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(row2, 5))
                    If rv <> pv Then
                        If tv = "" Then
                            tv = rv
                        Else
                            tv = tv & "," & rv
                        End If
                    End If
                    pv = Val(SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(row2, 5))
                    pbDate = SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(row2, 6)
                    partyName = SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(row2, 2)
                    ProductId = Val(SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(row2, 7))
                    ' The order line's sale tax plan, written to grid column 10 and used for the
                    ' tax and tax-free rate calculations.
                    pbillscheme = SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(row2, 8)

                    ' When usepartydetail is set, a non-empty tax plan returned by
                    ' K_Return_TaxPlan for this party and product replaces the order's plan.
                    If Val(GetParameterDataTable("usepartydetail", False, 0)) > 0 Then
                        pbussize = K_Return_TaxPlan(P_PCODE, ProductId)
                        If Len(pbussize) > 0 Then
                            pbillscheme = pbussize
                        End If
                    End If

                    pbilledQty = SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(row2, 9)
                    pbuingrate = SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(row2, 10)
                    mFreeItem = False
                    If ordtosalefree = True Then
                        ' With ORDTOSALEFREESEP on, any free quantity on the order line makes it a
                        ' free-item line, which is billed with the order's own quantities.
                        If Val(SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(row2, 4)) > 0 Then
                            mFreeItem = True
                        End If
                    End If
                    pSaleRate = 0
                    ' Order rate rounded to two decimals. It stays a string, and mOrderRate keeps
                    ' the numeric copy so that each batch starts from the order rate again.
                    pSaleRate = Format(Val(SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(row2, 11)), "#######0.00")
                    'product quantity to be billed + scheme quantity
                    schemeOrderRowNumber = Val(SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(row2, 3)) + Val(SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(row2, 4))
                    ' aSchemeQty and bSchemeQty are the billed and free quantities still to be
                    ' placed for this order line; both shrink as batch rows are added. The total
                    ' requirement is their sum, e.g. 10 billed plus 2 free gives 12 units.
                    aSchemeQty = Val(SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(row2, 3))
                    bSchemeQty = Val(SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(row2, 4))
                    ' Discount percent stored on the order line. When it is 0,
                    ' Sk_PartyProdDis_100710 supplies the party's product discount, taken from
                    ' discPer when P_InvoiceType is 1 and from mdis1 otherwise.
                    pnettrate = Val(SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(row2, 18))
                    SchemeQtyTotal = 0
                    discPer = 0
                    mdis1 = 0
                    mdis2 = 0
                    mdis3 = 0
                    mdis4 = 0
                    mOtherScheme = ""
                    If pnettrate = 0 Then
                        Sk_PartyProdDis_100710(asFrm, P_PCODE, ProductId, pbilledQty, pbuingrate, discPer, mdis1, mdis2, mdis3, mdis4)
                        If P_InvoiceType = 1 Then
                            pnettrate = discPer
                        Else
                            pnettrate = mdis1
                        End If
                    End If
                    AddRevDiscount = total_discper
                    AddRevDiscount1 = total_discamt
                    AddRevDiscount2 = total_disc1conv
                    AddRevDiscount3 = total_disc2conv
                    ItemFree = 0
                    ItemFreeText = ""
                    strcustparty = ""
                    'get the Stock
                    If RTmp.State = 1 Then RTmp.Close()

                    ' A fresh recordset is created for each order line; State 1 means the previous
                    ' one was still open.
                    RTmp = New ADODB.Recordset

                    ' The fourth argument is the stock quantity condition. With negative billing
                    ' off in the Parameter row, no condition is passed. With it on,
                    ' GetParameterDataTable's negativebilling decides: when that is true no
                    ' condition is passed, otherwise FIFO mode asks for any positive stock "> (0)"
                    ' and other modes ask for one batch holding the full requirement, e.g. ">=
                    ' (12)". The order's batch, when present, is passed in the same way.
                    If pnewrefno <> "" Then
                        If mnegativebilling = 0 Then
                            mbatchcolorstock = PMS180BuildStockExpiryQuery(ProductId, mNewDate, pnewrefno, "", "")
                            RTmp.Open(mbatchcolorstock, G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
                        Else
                            If tmTmp = 1 Then
                                If GetParameterDataTable("negativebilling", False, 0) = False Then
                                    mbatchcolorstock = PMS180BuildStockExpiryQuery(ProductId, mNewDate, pnewrefno, "> (0)", "")
                                    RTmp.Open(mbatchcolorstock, G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
                                Else
                                    mbatchcolorstock = PMS180BuildStockExpiryQuery(ProductId, mNewDate, pnewrefno, "", "")
                                    RTmp.Open(mbatchcolorstock, G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
                                End If
                            Else
                                If GetParameterDataTable("negativebilling", False, 0) = False Then
                                    mbatchcolorstock = PMS180BuildStockExpiryQuery(ProductId, mNewDate, pnewrefno, ">= (" & Val(schemeOrderRowNumber) & ")", "")
                                    RTmp.Open(mbatchcolorstock, G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
                                Else
                                    mbatchcolorstock = PMS180BuildStockExpiryQuery(ProductId, mNewDate, pnewrefno, "", "")
                                    RTmp.Open(mbatchcolorstock, G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
                                End If
                            End If
                        End If
                    Else
                        If mnegativebilling = 0 Then
                            mbatchcolorstock = PMS180BuildStockExpiryQuery(ProductId, mNewDate, "", "", "")
                            RTmp.Open(mbatchcolorstock, G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
                        Else
                            If tmTmp = 1 Then
                                If GetParameterDataTable("negativebilling", False, 0) = False Then
                                    mbatchcolorstock = PMS180BuildStockExpiryQuery(ProductId, mNewDate, "", "> (0)", "")
                                    RTmp.Open(mbatchcolorstock, G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
                                Else
                                    mbatchcolorstock = PMS180BuildStockExpiryQuery(ProductId, mNewDate, "", "", "")
                                    RTmp.Open(mbatchcolorstock, G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
                                End If
                            Else
                                If GetParameterDataTable("negativebilling", False, 0) = False Then
                                    mbatchcolorstock = PMS180BuildStockExpiryQuery(ProductId, mNewDate, "", ">= (" & Val(schemeOrderRowNumber) & ")", "")
                                    RTmp.Open(mbatchcolorstock, G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
                                Else
                                    mbatchcolorstock = PMS180BuildStockExpiryQuery(ProductId, mNewDate, "", "", "")
                                    RTmp.Open(mbatchcolorstock, G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
                                End If
                            End If
                        End If
                    End If

                    ' RecordCount is reliable here because the stock recordset uses a static
                    ' cursor.
                    NoRec = RTmp.RecordCount
                    mOrderRate = CDbl(pSaleRate)

                    If NoRec > 0 Then

                        'stock found, build the rows batch by batch
                        While Not RTmp.EOF

                            pSaleRate = mOrderRate
                            ' Stock on this batch. When GetParameterDataTable allows negative
                            ' billing, a quantity q of 0 or less becomes -q+1 (0 gives 1, -3 gives
                            ' 4), so the batch still gets a row; otherwise such a batch is skipped
                            ' through NextRec.
                            RateORFritem = RTmp.Fields("Quantity").Value
                            If GetParameterDataTable("negativebilling", False, 0) = True Then
                                If Val(RateORFritem) <= 0 Then
                                    RateORFritem = Val(RateORFritem) * -1 + 1
                                End If
                            Else
                                If Val(RateORFritem) <= 0 Then
                                    GoTo NextRec
                                End If
                            End If

                            If Val(RateORFritem) > 0 Then
                                ' Each usable batch appends one row to P_ListGrid; recrows1 is the
                                ' index of that new row and is used for every cell below.
                                P_ListGrid.Rows = P_ListGrid.Rows + 1
                                recrows1 = P_ListGrid.Rows - 1
                                P_ListGrid.set_TextMatrix(recrows1, 0, partyName)
                                P_ListGrid.Col = 0
                                P_ListGrid.Row = recrows1
                                P_ListGrid.ColAlignment(0) = 1
                                If tchkall = False Then

                                    ' The rate comes from the stock column named by asBillingOn
                                    ' (SaleRate by default), and falls back to SaleRate when that
                                    ' column gives zero.
                                    pSaleRate = Format(RTmp.Fields(asBillingOn).Value, "########0.00")

                                    If pSaleRate = 0 Then
                                        pSaleRate = Val(RTmp.Fields("SaleRate").Value.ToString)
                                    End If

                                End If

                                P_ListGrid.set_TextMatrix(recrows1, 23, Val(ProductId))
                                P_ListGrid.set_TextMatrix(recrows1, 1, RTmp.Fields("Batchno").Value)
                                If chkscheme = True Then
                                    pSaleRate = Sk_RateWithoutTax_250310(pSaleRate, pbillscheme, Val(RTmp.Fields("mrp").Value.ToString))
                                End If

                                ' Column 3 holds the bill rate and column 2 the MRP; mBillRate and
                                ' mMrpRate keep numeric copies for the amount and tax
                                ' calculations.
                                pRateStr = DecimalUpto24Num(pSaleRate)
                                P_ListGrid.set_TextMatrix(recrows1, 3, pRateStr)
                                P_ListGrid.set_TextMatrix(recrows1, 2, Format(Val(RTmp.Fields("mrp").Value.ToString), "########0.00"))

                                mBillRate = pRateStr
                                mMrpRate = Format(Val(RTmp.Fields("mrp").Value.ToString), "########0.00")

                                ' Without negative billing a batch gives the smaller of its stock
                                ' and the quantity still needed. For a need of 12 with batches of
                                ' 8 and 20, the first row takes 8 and the loop continues, then the
                                ' second takes 4 and sets rowagain to stop. With negative billing
                                ' the whole requirement goes on the first batch.
                                If mnegativebilling = 0 Then

                                    TestQty = Val(RTmp.Fields("Quantity").Value.ToString)
                                    mreqstockqty = Val(schemeOrderRowNumber) - Val(SchemeQtyTotal)
                                    If Val(TestQty) < Val(mreqstockqty) Then
                                        sch5dis = TestQty
                                        rowagain = 0
                                    Else
                                        sch5dis = mreqstockqty
                                        rowagain = 5
                                    End If
                                    ' Rounds the batch quantity to at most four decimals through
                                    ' Format and Val.
                                    sch5dis = Format(Val(sch5dis), "########0.00##")
                                    sch5dis = Val(sch5dis)
                                    sch5dis_free = 0

                                Else
                                    sch5dis = Format(Val(schemeOrderRowNumber), "########0.00##")
                                    sch5dis = Val(sch5dis)
                                    sch5dis_free = 0

                                    rowagain = 5
                                End If

                                ' With AutoSchemeSaleFrom 2 the scheme is looked up for this
                                ' party, product, quantity and date; otherwise the batch's own
                                ' Scheme column is used. Free-item lines do not look up a scheme.
                                If mFreeItem = False Then
                                    If mAutoSchemeSaleFrom = 2 Then
                                        SearchSchemeStr = Sk_PartyProductScheme(P_PCODE, ProductId, sch5dis, P_Date, 0, 0)
                                    Else
                                        SearchSchemeStr = RTmp.Fields("Scheme").Value
                                    End If
                                End If

                                ' A blank string, "0" or "0+0" means no scheme, and the batch
                                ' quantity stays fully billed.
                                If SearchSchemeStr.Trim <> "" And SearchSchemeStr.Trim <> "0" And SearchSchemeStr.Trim <> "0+0" Then
                                    If mAutoSchemeSaleFrom = 2 Then
                                        ' In mode 2 the leading number of the scheme result is the
                                        ' free quantity, taken out of the batch quantity; for 12
                                        ' units and "2", 10 are billed and 2 are free.
                                        sch5dis_free = Fix(Val(SearchSchemeStr))
                                        sch5dis = Val(sch5dis) - Val(sch5dis_free)
                                    Else
                                        ' A "buy+free" scheme is applied in whole blocks once the
                                        ' quantity exceeds the buy part. For "10+2" and 25 units,
                                        ' the block is 12, giving 2 blocks, 20 bought and 4 free;
                                        ' the 1 unit left over is added to the billed part, so the
                                        ' row shows 21 billed and 4 free, 25 in total.
                                        arrschmre = Split(SearchSchemeStr, "+")
                                        schem1 = Val(arrschmre(0))
                                        schem2 = Val(arrschmre(1))
                                        If Val(sch5dis) > Val(schem1) Then
                                            budgetqtyTmp = Val(schem1) + Val(schem2)
                                            budgetqty = Val(sch5dis) / Val(budgetqtyTmp)
                                            budgetqty = Fix(Val(budgetqty))
                                            mschemeQty = Val(schem1) * Val(budgetqty)
                                            mschemeFreeQty = Val(schem2) * Val(budgetqty)
                                            tmpphyqty = Val(mschemeQty) + Val(mschemeFreeQty)
                                            balBillQty = Val(sch5dis) - Val(tmpphyqty)
                                            mschemeQty = Val(mschemeQty) + Val(balBillQty)
                                            sch5dis = Val(mschemeQty)
                                            sch5dis_free = Val(mschemeFreeQty)
                                        End If
                                    End If
                                End If
                                sch6dis = 0
                                sch7dis = 0
                                ' For a normal line, column 4 gets the billed quantity and column
                                ' 5 the scheme free quantity. sch7dis stays 0, so the running
                                ' total, the tax call and the net-rate divisor below count only
                                ' the billed quantity.
                                If mFreeItem = False Then
                                    P_ListGrid.set_TextMatrix(recrows1, 4, sch5dis)
                                    sch6dis = sch5dis
                                    sch7dis = 0
                                    P_ListGrid.set_TextMatrix(recrows1, 5, sch5dis_free)
                                    mbaseratequantity = Val(sch6dis) * Val(mBillRate)
                                Else
                                    ' A free-item line fills the remaining billed quantity first
                                    ' and then the free quantity. If 10 billed and 2 free are
                                    ' still due and the batch gives 11, the row shows 10 billed
                                    ' and 1 free, and 1 free unit is carried to the next batch.
                                    If Val(sch5dis) >= aSchemeQty + bSchemeQty Then
                                        P_ListGrid.set_TextMatrix(recrows1, 4, aSchemeQty)
                                        sch6dis = aSchemeQty
                                        P_ListGrid.set_TextMatrix(recrows1, 5, bSchemeQty)
                                        sch7dis = bSchemeQty
                                    Else
                                        P_ListGrid.set_TextMatrix(recrows1, 4, IIf(Val(sch5dis) >= aSchemeQty, aSchemeQty, sch5dis))
                                        sch6dis = IIf(Val(sch5dis) >= aSchemeQty, aSchemeQty, sch5dis)
                                        P_ListGrid.set_TextMatrix(recrows1, 5, IIf(Val(sch5dis) - sch6dis >= bSchemeQty, bSchemeQty, Val(sch5dis) - sch6dis))
                                        sch7dis = IIf(Val(sch5dis) - sch6dis >= bSchemeQty, bSchemeQty, Val(sch5dis) - sch6dis)
                                    End If
                                    ' Only the billed quantity is charged: the amount is billed
                                    ' quantity times bill rate, and free units add nothing.
                                    mbaseratequantity = sch6dis * Val(mBillRate)
                                End If

                                ' The allocated total and the remaining billed and free quantities
                                ' are updated here, so the next batch asks only for what is still
                                ' missing.
                                SchemeQtyTotal = Val(SchemeQtyTotal) + (sch6dis + sch7dis)
                                aSchemeQty = aSchemeQty - sch6dis
                                bSchemeQty = bSchemeQty - sch7dis

                                P_ListGrid.set_TextMatrix(recrows1, 6, " ")

                                batchgrossAmount = batchgrossAmount + mbaseratequantity

                                P_ListGrid.set_TextMatrix(recrows1, 8, Format(Val(mbaseratequantity), "########0.00"))

                                ' Row discount is the amount times the discount percent, e.g.
                                ' 1000.00 at 5% gives 50.00, rounded to two decimals before it
                                ' goes into column 9 and the totals.
                                psDiscount = Val(mbaseratequantity) * Val(pnettrate) / 100

                                psDiscount = Format(Val(psDiscount), "########0.00")

                                P_ListGrid.set_TextMatrix(recrows1, 7, Format(Val(pnettrate), "########0.00"))

                                P_ListGrid.set_TextMatrix(recrows1, 9, Format(Val(psDiscount), "########0.00"))

                                P_ListGrid.set_TextMatrix(recrows1, 10, pbillscheme)
                                P_ListGrid.set_TextMatrix(recrows1, 15, "0")
                                P_ListGrid.set_TextMatrix(recrows1, 19, "")
                                P_ListGrid.set_TextMatrix(recrows1, 20, ProductId)

                                mTaxDetail = String.Empty
                                ' TaxCal_NET gives the row's tax amount for column 11. mTaxDetail
                                ' is passed in empty and is then handed on to pmsSetTaxDetails for
                                ' this row.
                                mSTaxAmount = TaxCal_NET(mBillRate, mMrpRate, sch6dis, sch7dis, pnettrate, pbillscheme, 0, 0, 0, 0, 0, 0, 0, mTaxDetail, True)
                                P_ListGrid.set_TextMatrix(recrows1, 11, Format(Val(mSTaxAmount), "########0.00"))
                                If mAutoSchemeSaleFrom = 1 Then
                                    P_ListGrid.set_TextMatrix(recrows1, 21, SearchSchemeStr)
                                Else
                                    P_ListGrid.set_TextMatrix(recrows1, 21, " ")
                                End If
                                P_ListGrid.set_TextMatrix(recrows1, 18, " ")
                                ' Net rate per unit spreads amount plus tax minus discount over
                                ' the billed and free units together: 1000 + 50 - 50 over 10 + 2
                                ' gives 83.3333, and the net amount 83.3333 × 12 = 999.9996 is
                                ' shown as 1000.00.
                                mNetRateRaw = (mbaseratequantity + mSTaxAmount - psDiscount) / (sch6dis + sch7dis)
                                mNetRate = Format(mNetRateRaw, "########0.00##")
                                mNetRate = Val(mNetRate)
                                mResultPTotal = Format(mNetRate, "#######0.00##")
                                mResultRTotal = Format(mNetRate * (sch6dis + sch7dis), "#######0.00")
                                P_ListGrid.set_TextMatrix(recrows1, 16, Format(Val(mResultPTotal), "########0.00"))
                                P_ListGrid.set_TextMatrix(recrows1, 17, Format(Val(mResultRTotal), "########0.00"))

                                mschemeDP = Val(mdis3) * Val(sch6dis)

                                P_ListGrid.set_TextMatrix(recrows1, 22, "")
                                P_ListGrid.set_TextMatrix(recrows1, 23, "")

                                ' Column 25 keeps the source order number; it is used later as the
                                ' orderno of the line record and to find the order line whose
                                ' ReleaseQty is raised.
                                P_ListGrid.set_TextMatrix(recrows1, 25, rv)

                                ' Columns 34 to 41 take the order's discount1 to discount4 with
                                ' each one followed by its amount, and columns 42 to 45 take the
                                ' four conv values, copied from the dialog row as they are.
                                P_ListGrid.set_TextMatrix(recrows1, 34, Format(Val(SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(row2, 20)), "########0.00"))
                                P_ListGrid.set_TextMatrix(recrows1, 35, Format(Val(SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(row2, 24)), "########0.00"))
                                P_ListGrid.set_TextMatrix(recrows1, 36, Format(Val(SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(row2, 21)), "########0.00"))
                                P_ListGrid.set_TextMatrix(recrows1, 37, Format(Val(SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(row2, 25)), "########0.00"))
                                P_ListGrid.set_TextMatrix(recrows1, 38, Format(Val(SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(row2, 22)), "########0.00"))
                                P_ListGrid.set_TextMatrix(recrows1, 39, Format(Val(SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(row2, 26)), "########0.00"))
                                P_ListGrid.set_TextMatrix(recrows1, 40, Format(Val(SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(row2, 23)), "########0.00"))
                                P_ListGrid.set_TextMatrix(recrows1, 41, Format(Val(SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(row2, 27)), "########0.00"))

                                P_ListGrid.set_TextMatrix(recrows1, 42, Format(Val(SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(row2, 28)), "########0.00"))
                                P_ListGrid.set_TextMatrix(recrows1, 43, Format(Val(SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(row2, 29)), "########0.00"))
                                P_ListGrid.set_TextMatrix(recrows1, 44, Format(Val(SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(row2, 30)), "########0.00"))
                                P_ListGrid.set_TextMatrix(recrows1, 45, Format(Val(SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(row2, 31)), "########0.00"))
                                ' Column 14 is the product position. In Accept mode it is the grid
                                ' row index. In Modify mode it is the typed txtProdPos, or, when
                                ' that is empty, the previous row's position plus 1 (for example 7
                                ' gives 8). txtProdPos is cleared afterwards so that it applies to
                                ' one row only.
                                recrows2 = recrows1

                                If asFrm.Command2.Text = "&Accept" Then

                                Else

                                    If asFrm.Command2.Text = "&Modify" Then

                                        If asFrm.txtProdPos.Text <> "" Then

                                            recrows2 = asFrm.txtProdPos.Text

                                        Else

                                            tsrecrows = recrows1 - 1
                                            recrows2 = P_ListGrid.get_TextMatrix(tsrecrows, 14)
                                            recrows2 = recrows2 + 1

                                        End If

                                    End If

                                End If
                                P_ListGrid.set_TextMatrix(recrows1, 14, recrows2)
                                asFrm.txtProdPos.Text = ""

                                ' Column 46 is blank in Accept mode. In Modify mode a row already
                                ' marked "D" becomes "M" and any other row becomes "N". Row
                                ' indexes from P_ListGrid are used on asFrm.ListGrid, so both must
                                ' refer to the same grid for the mark to land on the new row.
                                If asFrm.Command2.Text = "&Accept" Then
                                    asFrm.ListGrid.set_TextMatrix(recrows1, 46, "")
                                Else

                                    If asFrm.ListGrid.get_TextMatrix(recrows1, 46) = "D" Then
                                        asFrm.ListGrid.set_TextMatrix(recrows1, 46, "M")
                                    Else
                                        asFrm.ListGrid.set_TextMatrix(recrows1, 46, "N")
                                    End If

                                End If

                                ' A sale row gets "1" and "SALE" in columns 13 and 24, a transfer
                                ' row "0" and "TOUT".
                                If chkTOuttype = 0 Then

                                    P_ListGrid.set_TextMatrix(recrows1, 13, "1")
                                    P_ListGrid.set_TextMatrix(recrows1, 24, "SALE")

                                Else

                                    P_ListGrid.set_TextMatrix(recrows1, 13, "0")
                                    P_ListGrid.set_TextMatrix(recrows1, 24, "TOUT")

                                End If

                                ' The caller's total boxes grow by this row's item count, amount,
                                ' tax and discount, and each is re-formatted to two decimals after
                                ' the addition.
                                P_TxtNitem.Text = (Val(P_TxtNitem.Text) + 1)
                                P_TxtAmt.Text = (Val(P_TxtAmt.Text) + Val(mbaseratequantity))
                                P_TxtAmt.Text = Format(Val(P_TxtAmt.Text), "########0.00")

                                P_TxtTax.Text = (Val(P_TxtTax.Text) + Val(mSTaxAmount))
                                P_TxtTax.Text = Format(Val(P_TxtTax.Text), "########0.00")

                                P_TxtDis.Text = (Val(P_TxtDis.Text) + Val(psDiscount))
                                P_TxtDis.Text = Format(Val(P_TxtDis.Text), "########0.00")

                                ' Records the batch and the quantity this row uses (billed plus
                                ' counted free) through asUpdateFakeStockQuantity with mode 2.
                                Sk_Mod_Req_Globalfunction.asUpdateFakeStockQuantity(Val(ProductId), RTmp.Fields("Batchno").Value, sch6dis + sch7dis, 2)
                                SchemeTaxAccount = asFrm.Text5.Text
                                ' Starts a line record keyed by the invoice number in Text5. Its
                                ' values are read back from the grid row just filled, so the
                                ' record matches what the user sees; the record stays pending
                                ' until the Update further down.
                                pms.Mytable302.AddNew()
                                pms.Mytable302.Fields("invno").Value = SchemeTaxAccount
                                pms.Mytable302.Fields("pno1").Value = P_ListGrid.get_TextMatrix(recrows1, 20)
                                pms.Mytable302.Fields("freequantity").Value = Val(P_ListGrid.get_TextMatrix(recrows1, 5))
                                pms.Mytable302.Fields("quantity").Value = Val(P_ListGrid.get_TextMatrix(recrows1, 4))
                                pms.Mytable302.Fields("amount").Value = Val(P_ListGrid.get_TextMatrix(recrows1, 8))
                                pms.Mytable302.Fields("rate").Value = Val(P_ListGrid.get_TextMatrix(recrows1, 3))
                                pms.Mytable302.Fields("discountper").Value = Val(P_ListGrid.get_TextMatrix(recrows1, 7))
                                pms.Mytable302.Fields("discount").Value = Val(P_ListGrid.get_TextMatrix(recrows1, 9))
                                pms.Mytable302.Fields("taxper").Value = P_ListGrid.get_TextMatrix(recrows1, 10)
                                pms.Mytable302.Fields("ProdDetail").Value = ""
                                pms.Mytable302.Fields("tax").Value = Val(P_ListGrid.get_TextMatrix(recrows1, 11))
                                pms.Mytable302.Fields("plantaxdis").Value = 0
                                pms.Mytable302.Fields("batchtoprint").Value = ""
                                pms.Mytable302.Fields("orgrate").Value = 0
                                pms.Mytable302.Fields("scheme").Value = ""
                                pms.Mytable302.Fields("batchno").Value = P_ListGrid.get_TextMatrix(recrows1, 1)
                                pms.Mytable302.Fields("mrp").Value = Val(P_ListGrid.get_TextMatrix(recrows1, 2))
                                pms.Mytable302.Fields("repqty").Value = 0
                                pms.Mytable302.Fields("packing").Value = ""
                                pms.Mytable302.Fields("excise").Value = 0
                                pms.Mytable302.Fields("productpos").Value = Val(P_ListGrid.get_TextMatrix(recrows1, 14))
                                pms.Mytable302.Fields("flatrate").Value = 0
                                pms.Mytable302.Fields("netrate").Value = Val(P_ListGrid.get_TextMatrix(recrows1, 16))
                                pms.Mytable302.Fields("netamount").Value = Val(P_ListGrid.get_TextMatrix(recrows1, 17))
                                pms.Mytable302.Fields("godownname").Value = "" 'Inserted as not null

                                ' EntryType is True for a sale row and False for a transfer row.
                                If chkTOuttype = 0 Then
                                    pms.Mytable302.Fields("EntryType").Value = True
                                Else
                                    pms.Mytable302.Fields("EntryType").Value = False
                                End If
                                pms.Mytable302.Fields("orderno").Value = P_ListGrid.get_TextMatrix(recrows1, 25)
                                If P_ListGrid.get_TextMatrix(recrows1, 25) = "SALE" Then
                                    pms.Mytable302.Fields("EntryType").Value = True
                                ElseIf P_ListGrid.get_TextMatrix(recrows1, 25) = "TOUT" Then
                                    pms.Mytable302.Fields("EntryType").Value = False
                                End If
                                mtempproddetail = String.Empty
                                mtempproddetail = P_ListGrid.get_TextMatrix(recrows1, 1)

                                ' Stores the tax breakdown of this row under the PACK type, the
                                ' invoice number, the party, the batch and the product position.
                                pmsSetTaxDetails(TaxAcDetail, "PACK", asFrm.Text5.Text.Trim, asFrm.TextParty.Text, partyName, Val(P_PCODE), mtempproddetail.Trim, Val(recrows2), mTaxDetail)

                                ' Seeks the first stock record of the product and walks forward
                                ' while pno1 still matches, which relies on the table's current
                                ' index keeping equal pno1 values together. On the record with the
                                ' same batch, the billed plus free quantity of the row is
                                ' subtracted and its pno2 is kept in recid.
                                productid2 = Val(P_ListGrid.get_TextMatrix(recrows1, 20))
                                pms.Mytable2.Seek("=", productid2)
                                flagfst = 0
                                If Not pms.Mytable2.NoMatch Then
                                    Do While pms.Mytable2.Fields("pno1").Value = Val(productid2)
                                        If pms.Mytable2.Fields("batchno").Value = P_ListGrid.get_TextMatrix(recrows1, 1).Trim Then
                                            pms.Mytable2.Edit()
                                            pms.Mytable2.Fields("quantity").Value = Val(pms.Mytable2.Fields("quantity").Value.ToString) - (Val(P_ListGrid.get_TextMatrix(recrows1, 4)) + Val(P_ListGrid.get_TextMatrix(recrows1, 5)))
                                            recid = pms.Mytable2.Fields("pno2").Value
                                            pms.Mytable2.Update(1, False)
                                            flagfst = 1
                                        End If

                                        pms.Mytable2.MoveNext()
                                        If pms.Mytable2.EOF = True Then Exit Do

                                    Loop
                                End If

                                ' Adds the stock record link and the discount columns, then Update
                                ' commits every field set since AddNew.
                                pms.Mytable302.Fields("pno2").Value = recid

                                pms.Mytable302.Fields("discount1").Value = Val(P_ListGrid.get_TextMatrix(recrows1, 34))
                                pms.Mytable302.Fields("discount1Amt").Value = Val(P_ListGrid.get_TextMatrix(recrows1, 35))
                                pms.Mytable302.Fields("discount2").Value = Val(P_ListGrid.get_TextMatrix(recrows1, 36))
                                pms.Mytable302.Fields("discount2Amt").Value = Val(P_ListGrid.get_TextMatrix(recrows1, 37))
                                pms.Mytable302.Fields("discount3").Value = Val(P_ListGrid.get_TextMatrix(recrows1, 38))
                                pms.Mytable302.Fields("discount3Amt").Value = Val(P_ListGrid.get_TextMatrix(recrows1, 39))
                                pms.Mytable302.Fields("discount4").Value = Val(P_ListGrid.get_TextMatrix(recrows1, 40))
                                pms.Mytable302.Fields("discount4Amt").Value = Val(P_ListGrid.get_TextMatrix(recrows1, 41))
                                pms.Mytable302.Fields("Dis1Conv").Value = Val(P_ListGrid.get_TextMatrix(recrows1, 42))
                                pms.Mytable302.Fields("Dis2Conv").Value = Val(P_ListGrid.get_TextMatrix(recrows1, 43))
                                pms.Mytable302.Fields("Dis3Conv").Value = Val(P_ListGrid.get_TextMatrix(recrows1, 44))
                                pms.Mytable302.Fields("Dis4Conv").Value = Val(P_ListGrid.get_TextMatrix(recrows1, 45))
                                pms.Mytable302.Update(1, False)

                                ' Reads the order line's quantity plus free as the ceiling for
                                ' what may be released; the first line with this order number and
                                ' product is used.
                                sqlstrupsoq = "SELECT * FROM ORDERINDETAIL WHERE sno=" & Val(P_ListGrid.get_TextMatrix(recrows1, 25)) & " and pno1=" & Val(P_ListGrid.get_TextMatrix(recrows1, 20))
                                rsupsoq.Open(sqlstrupsoq, G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
                                moq = 0
                                qty1 = 0
                                moq = Val(rsupsoq.Fields("quantity").Value.ToString) + Val(rsupsoq.Fields("free").Value.ToString)
                                If rsupsoq IsNot Nothing Then
                                    rsupsoq.Close()
                                End If
                                ' The row's billed plus free quantity is added to ReleaseQty but
                                ' capped at the ceiling; with an order of 10 + 2 and a row of 15,
                                ' only 12 is released.
                                qty1 = Val(P_ListGrid.get_TextMatrix(recrows1, 4)) + Val(P_ListGrid.get_TextMatrix(recrows1, 5))
                                If qty1 <= moq Then

                                Else

                                    If qty1 > moq Then
                                        qty1 = moq

                                    End If

                                End If

                                sqlstrupsoq = "update orderindetail set ReleaseQty=ReleaseQty+" & qty1 & " where sno=" & Val(P_ListGrid.get_TextMatrix(recrows1, 25)) & " and pno1=" & Val(P_ListGrid.get_TextMatrix(recrows1, 20))
                                G_Con.Execute(sqlstrupsoq)

                                ' Gross is amount plus tax minus discount, rounded to the nearest
                                ' whole number with halves going up. For 123.30, Fix gives 123 and
                                ' 123.5 is above 123.30, so the gross is 123.00; for 123.70, 123.5
                                ' is not above it, so the gross becomes 124.00.
                                gtot = Val(P_TxtAmt.Text) + Val(P_TxtTax.Text) - Val(P_TxtDis.Text)

                                gtot1 = Fix(Val(gtot))

                                gtot1 = gtot1 + 0.5
                                If Val(gtot1) > Val(gtot) Then
                                    gtot1 = gtot1 - 0.5
                                Else
                                    gtot1 = gtot1 + 0.5
                                End If

                                P_TxtGross.Text = Format(Val(gtot1), "###0.00")

                                ' Round-off is the rounded gross minus the exact gross, e.g. -0.30
                                ' for 123.30 and +0.30 for 123.70.
                                P_TxtRnd.Text = Val(gtot1) - Val(gtot)

                                P_TxtRnd.Text = Format(Val(P_TxtRnd.Text), "########0.00")

                                listGridRows = listGridRows + 1

                                ' In Accept mode with a single-row grid, the pack header for the
                                ' invoice number is opened, reusing its last record if it exists
                                ' and adding one if not, and the party, number, date and time are
                                ' filled in.
                                If asFrm.Command2.text = "&Accept" And asFrm.ListGrid.rows = 1 Then

                                    rsdataadd.Open("select * from pack where invno='" & Replace(SchemeTaxAccount, "'", "''") & "'", G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockPessimistic)
                                    If rsdataadd.RecordCount > 0 Then
                                        rsdataadd.MoveLast()

                                    Else
                                        rsdataadd.AddNew()

                                    End If

                                    SchemeTaxAccount = asFrm.Text5.Text
                                    rsdataadd.Fields("invno").Value = SchemeTaxAccount

                                    strcustparty = asFrm.TextParty.Text.ToString.Trim
                                    ' The party code is the text after the last space of
                                    ' TextParty, e.g. "ABC TRADERS 1045" gives 1045. When that
                                    ' text gives 0, the code comes from the box's
                                    ' AccessibleDescription instead.
                                    I = strcustparty.LastIndexOf(" ") + 1
                                    mPcode = Val(strcustparty.Substring(I))

                                    If mPcode = 0 Then
                                        mPcode = Val(asFrm.TextParty.AccessibleDescription)
                                    End If

                                    rsdataadd.Fields("pcode").Value = mPcode

                                    If asFrm.Command2.Text = "&Accept" Then
                                        rsdataadd.Fields("invno").Value = asFrm.Text5.Text
                                        rsdataadd.Fields("numberd").Value = Val(asFrm.Text56.Text)

                                    End If

                                    ' A blank masked date or time is stored as DBNull, so an empty
                                    ' mask is never converted to a date.
                                    If DateFormatDll.Module1.IsMaskDateBlank(asFrm.Text6) = True Then
                                        rsdataadd.Fields("invdate").Value = DBNull.Value
                                    Else
                                        rsdataadd.Fields("invdate").Value = CDate(asFrm.Text6.Text)
                                    End If

                                    If DateFormatDll.Module1.IsMaskDateBlank(asFrm.txttime) = True Then
                                        rsdataadd.Fields("invtime").Value = DBNull.Value
                                    Else
                                        rsdataadd.Fields("invtime").Value = CDate(asFrm.txttime.Text)
                                    End If

                                    rsdataadd.Fields("numberd").Value = Val(asFrm.Text56.Text)

                                    rsdataadd.Update()
                                    rsdataadd.Close()
                                End If

                                ' Stops reading batches once a row has covered the whole remaining
                                ' requirement.
                                If Val(rowagain) > 0 Then
                                    Exit While
                                End If

                            End If
' Skipped batches with no usable stock continue from here.
NextRec:
                            RTmp.MoveNext()

                        End While

                        'free products given under other schemes
                        If mAutoSchemeSaleFrom = 2 And Val(SchemeQtyTotal) > 0 Then
                            ' After the batches, in scheme mode 2 and with some quantity
                            ' allocated, Sk_PartyProductSchemeOther may return free products of
                            ' other items as "product-quantity" entries joined by "::".
                            mOtherScheme = Sk_PartyProductSchemeOther(P_PCODE, ProductId, SchemeQtyTotal, P_Date, 0, 1)
                        Else
                            mOtherScheme = ""
                        End If

                        If mOtherScheme.Trim <> "" Then

                            ' For "15-2::40-1", product 15 gets 2 free units and product 40 gets
                            ' 1. ProductId, partyName and schemeOrderRowNumber are reused for
                            ' these free products.
                            ArrPnoMultiDis = Split(mOtherScheme, "::")

                            schemeOrderRowNumber = 0
                            ProductId = 0
                            For K = LBound(ArrPnoMultiDis) To UBound(ArrPnoMultiDis)
                                ArrRec = Split(ArrPnoMultiDis(K), "-")
                                ProductId = ArrRec(0)
                                schemeOrderRowNumber = ArrRec(1)

                                partyName = Sk_Mod_Req_Globalfunction.SK_CodeStr("Pname", "Pno1", Val(ProductId), "Product", G_Con)

                                schemeOrderRowNumber = Format(Val(schemeOrderRowNumber), "########0.00")
                                schemeOrderRowNumber = Val(schemeOrderRowNumber)
                                ' Free products with a quantity of 0 are skipped. Without negative
                                ' billing no stock condition is passed; with it, a batch holding
                                ' the whole free quantity is asked for.
                                If Val(schemeOrderRowNumber) > 0 Then
                                    If mnegativebilling = 0 Then
                                        mbatchcolorstock = PMS180BuildStockExpiryQuery(ProductId, mNewDate, "", "", "")
                                        Rtmp1.Open(mbatchcolorstock, G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
                                    Else
                                        mbatchcolorstock = PMS180BuildStockExpiryQuery(ProductId, mNewDate, "", ">= (" & Val(schemeOrderRowNumber) & ")", "")
                                        Rtmp1.Open(mbatchcolorstock, G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
                                    End If

                                    NoRec = Rtmp1.RecordCount
                                    If NoRec > 0 Then
                                        ' Each free product gets one row on the first batch
                                        ' returned, with zero billed quantity, rate, amount and
                                        ' tax. Its free quantity goes in column 5 and its position
                                        ' is the previous row's position plus 1. These rows are
                                        ' not written to the line table or deducted from stock
                                        ' here.
                                        P_ListGrid.Rows = P_ListGrid.Rows + 1
                                        recrows1 = P_ListGrid.Rows - 1
                                        P_ListGrid.set_TextMatrix(recrows1, 0, partyName)
                                        P_ListGrid.set_TextMatrix(recrows1, 23, Val(ProductId))
                                        P_ListGrid.set_TextMatrix(recrows1, 1, Rtmp1.Fields("Batchno").Value)
                                        P_ListGrid.set_TextMatrix(recrows1, 4, "0")
                                        P_ListGrid.set_TextMatrix(recrows1, 5, Val(schemeOrderRowNumber))
                                        P_ListGrid.set_TextMatrix(recrows1, 8, "0.00")
                                        P_ListGrid.set_TextMatrix(recrows1, 7, "0.00")
                                        P_ListGrid.set_TextMatrix(recrows1, 14, P_ListGrid.get_TextMatrix(recrows1 - 1, 14) + 1)
                                        P_ListGrid.set_TextMatrix(recrows1, 9, " ")

                                        P_ListGrid.set_TextMatrix(recrows1, 15, " ")

                                        P_ListGrid.set_TextMatrix(recrows1, 16, "0.00")
                                        P_ListGrid.set_TextMatrix(recrows1, 21, " ")
                                        P_ListGrid.set_TextMatrix(recrows1, 18, " ")
                                        P_ListGrid.set_TextMatrix(recrows1, 10, "0.00")
                                        P_ListGrid.set_TextMatrix(recrows1, 11, "0.00")

                                        P_ListGrid.set_TextMatrix(recrows1, 27, "0.00")
                                        P_ListGrid.set_TextMatrix(recrows1, 22, "0.00")

                                        P_ListGrid.set_TextMatrix(recrows1, 13, "0.00")
                                        P_ListGrid.set_TextMatrix(recrows1, 250, "0.00")
                                        P_TxtNitem.Text = (Val(P_TxtNitem.Text) + 1)
                                        listGridRows = listGridRows + 1

                                    Else
                                        ' A free product with no stock only gets a message; the
                                        ' import continues.
                                        MsgBox(partyName & ": Nill Stock(Free Product) ???", MsgBoxStyle.Information)

                                    End If
                                    If Rtmp1 IsNot Nothing Then
                                        Rtmp1.Close()
                                    End If
                                End If

                            Next
                        End If

                    Else

                        ' The order line found no stock at all, so no row is added for it; only
                        ' the wording of the message depends on the negative billing setting.
                        If mnegativebilling = 1 Then

                            MsgBox("Product :" & partyName & " has no stock!" & Chr(13) & "Can not convert to Invoice.", MsgBoxStyle.Information, "Negative Stock")

                        Else

                            MsgBox("Product :" & partyName & " has Nill Stock!" & Chr(13) & "Can not convert to Invoice.", MsgBoxStyle.Information, "Negative Stock")

                        End If
                    End If
                    If RTmp IsNot Nothing Then
                        RTmp.Close()
                    End If

                End If

                ' Runs for every dialog row, selected or not. When a pack header exists for the
                ' invoice number in SchemeTaxAccount, it copies the form's totals, dates, remarks,
                ' addresses and salesman into that header.
                rsPackTotal.Open("select * from pack where invno='" & Replace(SchemeTaxAccount, "'", "''") & "'", G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockPessimistic)
                NoRec = rsPackTotal.RecordCount
                If NoRec > 0 Then
                    rsPackTotal.Fields("noitem").Value = Val(asFrm.Text20.Text)

                    If DateFormatDll.Module1.IsMaskDateBlank(asFrm.Text18) = True Then
                        rsPackTotal.Fields("duedate").Value = DBNull.Value
                    Else
                        rsPackTotal.Fields("duedate").Value = CDate(asFrm.Text18.Text)
                    End If
                    rsPackTotal.Fields("remarks").Value = asFrm.Text37.Text
                    tmppcodeUni = 0
                    ' The salesman code comes from Text44 through Cutting and is written only when
                    ' it is positive, so an existing salesman is not cleared.
                    tmppcodeUni = DateFormatDll.Module1.Cutting(asFrm.Text44)
                    If tmppcodeUni > 0 Then
                        rsPackTotal.Fields("salespersonno").Value = tmppcodeUni
                    End If
                    rsPackTotal.Fields("total").Value = Format(Val(asFrm.Text12.Text), "########0.00")
                    rsPackTotal.Fields("cashdiscountper").Value = Val(asFrm.Text11.Text)
                    rsPackTotal.Fields("cashdiscount").Value = Val(asFrm.Text10.Text)
                    rsPackTotal.Fields("frieght").Value = Val(asFrm.Text31.Text)
                    rsPackTotal.Fields("masterdis").Value = Format(Val(asFrm.Text57.Text), "########0.00")
                    rsPackTotal.Fields("mastertax").Value = asFrm.Text39.Text
                    rsPackTotal.Fields("prodwisetax").Value = Val(asFrm.Text40.Text)
                    rsPackTotal.Fields("prodwisediscount").Value = Val(asFrm.Text4.Text)
                    rsPackTotal.Fields("address1").Value = asFrm.Text2.Text
                    rsPackTotal.Fields("address2").Value = asFrm.Text3.Text
                    rsPackTotal.Fields("roundedoff").Value = Format(Val(asFrm.Text52.Text), "########0.00")
                    rsPackTotal.Fields("cnoofitem").Value = Val(asFrm.Text67.Text)
                    rsPackTotal.Fields("camount").Value = Format(Val(asFrm.Text63.Text), "########0.00")
                    rsPackTotal.Fields("cprodtax").Value = Format(Val(asFrm.Text66.Text), "########0.00")
                    rsPackTotal.Fields("cproddiscount").Value = Format(Val(asFrm.Text65.Text), "########0.00")
                    rsPackTotal.Fields("cgross").Value = Format(Val(asFrm.Text64.Text), "########0.00")
                    ' Cash is stored as 1 and Credit as 2; any other text leaves the stored
                    ' invoice type unchanged.
                    If asFrm.Text36.Text = "Cash" Then
                        rsPackTotal.Fields("invoicetype").Value = 1
                    ElseIf asFrm.Text36.Text = "Credit" Then
                        rsPackTotal.Fields("invoicetype").Value = 2
                    End If
                    rsPackTotal.Fields("gross").Value = Val(asFrm.Text14.Text)
                    rsPackTotal.Update()
                End If
                rsPackTotal.Close()
                ' Recalculates the form after each dialog row. The header write above reads the
                ' form's total boxes, so it stores the totals as they were before this
                ' recalculation.
                Call asCalculatePackingItems300913(asFrm)

            Next row2

        End If
        ' The dialog is closed only after all its rows have been read; the return value is the
        ' comma list of order numbers gathered in tv.
        SK_FrmCusparty.Close()
        asGetPartyOrderDetailForPack = tv

        Exit Function
' Error handler used by On Error GoTo: it resumes at the statement after the one that failed.
L7:
        Resume Next
    End Function
End Module
