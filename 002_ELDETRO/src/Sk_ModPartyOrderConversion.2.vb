' Builds sale invoice lines for a party from its pending order lines. It lists order items dated
' up to P_Date whose ordered quantity exceeds the released quantity, reads the user's row ticks
' and batch options from SK_FrmCusparty, and then spreads each chosen item over stock batches.
' Every placed batch appends one entry to each of the parallel P_L* lists passed by reference. The
' P_Txt* boxes are kept as running totals of item count, amount, tax, discount, rounded gross and
' round-off. Discount, scheme free quantity and tax come from party and product helper functions,
' and scheme mode 2 adds extra free-product rows after each item.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports ADODB
Imports System.Math
Imports Microsoft.Office.Interop
Partial Module Sk_ModPartyOrderConversion

    ''' <summary>
    ''' The list controls are Optional but are written on every placed row, so callers must supply
    ''' them. ReadyDateNo starts from P_LProd's current count, so new rows are appended after
    ''' whatever the lists already hold.
    ''' </summary>
    Function Sk_GetPartyOrderDetail_100710(ByRef asFrm As Object, ByRef P_PCODE As Object, ByRef P_Date As Object, ByRef P_InvoiceType As Object, ByRef P_TxtNitem As Object, ByRef P_TxtAmt As Object, ByRef P_TxtTax As Object, ByRef P_TxtDis As Object, ByRef P_TxtRnd As Object, ByRef P_TxtGross As Object, Optional ByRef P_LProd As Object = Nothing, Optional ByRef P_LBatch As Object = Nothing, Optional ByRef P_LQty As Object = Nothing, Optional ByRef P_LFree As Object = Nothing, Optional ByRef P_LAmt As Object = Nothing, Optional ByRef P_LDisper As Object = Nothing, Optional ByRef P_LDis As Object = Nothing, Optional ByRef P_LTaxPer As Object = Nothing, Optional ByRef P_LGodown As Object = Nothing, Optional ByRef P_LTax As Object = Nothing, Optional ByRef P_LMRP As Object = Nothing, Optional ByRef P_LScheme As Object = Nothing, Optional ByRef P_LOrgRate As Object = Nothing, Optional ByRef P_LRate As Object = Nothing, Optional ByRef P_LNetRate As Object = Nothing, Optional ByRef P_LNetAmt As Object = Nothing, Optional ByRef P_LDisRSQty As Object = Nothing, Optional ByRef P_LDisRS As Object = Nothing, Optional ByRef P_LDisForNet As Object = Nothing, Optional ByRef P_LExcise As Object = Nothing, Optional ByRef P_LBatchToPrint As Object = Nothing, Optional ByRef P_LFlatRate As Object = Nothing, Optional ByRef P_LRepQty As Object = Nothing, Optional ByRef P_LRSCalAmt As Object = Nothing, Optional ByRef P_LRsCalAmtDis As Object = Nothing, Optional ByRef P_LPackNo As Object = Nothing, Optional ByRef P_LPacking As Object = Nothing, Optional ByRef P_LPlanTaxDis As Object = Nothing)
        ' Any runtime error resumes at the following statement, so a failing step leaves its
        ' variables at their previous values and processing carries on.
        On Error GoTo ErrorHandler
        Dim acc As New ADODB.Recordset
        Dim add As New ADODB.Recordset
        Dim LineScheme As String = String.Empty, nearexpirydays As String = String.Empty, ONLYWC As Integer, MultiDiscount As Integer
        Dim UseBatchDate As Integer, toPrintDate As Date, ReadyDateNo As Integer, MultiPrint As Integer, i As Integer, j As Integer
        ' OrderList collects distinct order numbers for the order-value query, while BillNo1 below
        ' collects them for the return value.
        Dim Totam As Double, OrdSno As Double, PrevOrdSno As Double, OrderList As Object, Flag As Integer, Totam1 As Double
        Dim OrdSno1 As Double, PrevOrdSno1 As Double, BillNo1 As String = String.Empty
        Dim BillDate As Date, billno As String = String.Empty, Pcode As Integer, TaxPer As String = String.Empty, TaxPlan As String = String.Empty, BatchNo As String = String.Empty, BillRate As String = String.Empty, CalculateQty As Double
        Dim BillQty1 As Double, DisPer As Double, DisPer2 As Double, DisPer3 As Double, ScehmePer2 As Double, RateDiff2 As Double, BillRateDiffAmount As Double, arr1 As String = String.Empty
        Dim multidisqty As Double, multidisrs As Double, multidisdisqty As Double, multidisitem As Double, multidisdisitem As Double, multidisamt As Double
        Dim arr As String = String.Empty, SchemeCalculate As Integer, DiscountList1 As String = String.Empty, msgstr As String = String.Empty
        Dim BillRecNo As Integer, CalculateQty1 As Double, CalculateQty2 As Double, CalculateQty3 As Double, NetRate1 As Double, NetRate2 As Double, BillQty As Double, FreeQty As Double, GodownCode As Integer
        Dim ScehmePer As String = String.Empty, tmp() As String, M1 As Double, M2 As Double, TotTQty As Double, BillQty2 As Double, QTY1 As Double, qty2 As Double, FinalQ As Double, BillBQty As Double
        Dim Amount1 As Double, AcAmt As Double, Tax As Double, NetRate As Double, NetAmt As Double, Excise As Double, RateDiffQty As Double, RateDiff As Double, Tot As Double, TotTemp As Double
        Dim Lang As String = String.Empty
        Dim NewArr() As String
        Dim NewArr1() As String

        Lang = "Select * From Parameter"
        ' Only the first Parameter row is read. The settings below are copied out before the
        ' recordset is closed, so acc can be reused for the stock queries.
        acc.Open(Lang, pms.G_Con, 2, -1)

        ' LineScheme selects the scheme source. With 2, Sk_PartyProductScheme is asked per billed
        ' quantity; any other value reads the stock row's Scheme text, and 1 also shows that text
        ' in P_LScheme.
        LineScheme = acc.Fields("AutoSchemeSaleFrom").Value
        nearexpirydays = acc.Fields("nearexpirydays").Value
        ' With ONLYWC = 1 (negative billing), each product takes a single batch for its whole
        ' quantity instead of being split across batches.
        If acc.Fields("negativebilling").Value = True Then
            ONLYWC = 1
        Else
            ONLYWC = 0
        End If
        If acc.Fields("multidiscount").Value = True Then
            MultiDiscount = 1
        Else
            MultiDiscount = 0
        End If

        If acc IsNot Nothing Then
            acc.Close()
        End If
        ' Quantity minus ReleaseQty is what is still to be billed, and only lines with something
        ' left are listed. The date is written MM/dd/yyyy between # signs, as Jet/Access SQL
        ' expects. Sorting by product, then date, then order number keeps one product's orders
        ' together, oldest first.
        Dim addquery2 As String = "SELECT product.pname, (OrderIndetail.quantity-OrderIndetail.ReleaseQty) As Qty, OrderIndetail.free, OrderIn.sno, format(OrderIn.date,'dd/MM/yy'),product.Pno1 As Pno1,Product.Saletax As Taxper,Product.Groupname,Product.Company FROM (OrderIn INNER JOIN OrderIndetail ON OrderIn.sno = OrderIndetail.sno) INNER JOIN product ON OrderIndetail.pno1 = product.pno1 " & _
     "Where OrderIn.Pcode = (" & Val(P_PCODE) & ") And OrderIn.[date] <= #" & Format((P_Date), "MM/dd/yyyy") & "# And OrderIndetail.quantity > OrderIndetail.ReleaseQty Order By Product.Pname,OrderIn.date,OrderIn.Sno"
        'change 15/05/09
        Dim Header As String = "Product NAME,QTY,FREE,ORD NO,DATE,S.TAX"
        Dim HWidth As String = "3000,800,800,1000,900,1,1100,1,1"
        Dim Hformat As String = "1,7,7,1,1,1,1,1,1"
        ' These two option buttons correspond to rows 1 and 2 of MSHFlexGrid3, which are read back
        ' into UseBatchDate.
        Dim Optionbtn As String = "|SL|FIFO BATCH,SINGLE BATCH"
        Dim Case1 As String = "SELECT"
        Dim case1wid As String = "3000"
        Dim Casrpos1 As String = "1"

        Dim Checkbox As String = "EXCLUDE NEAR EXPIRY"

        Dim CheckboxCaseSel As String = "SELECT"
        Dim checkboxcaserptxt As String = "3000"
        Dim CheckboxCasePos As String = "1"
        Dim am As String
        ' Prefills the near-expiry day count; the value is read back from Text1 afterwards, so an
        ' edited count is used.
        am = "NEAR EXPIRY DAYS|$|" & Val(nearexpirydays)
        Sk_LoadCusparty(addquery2, 0, Header, HWidth, Hformat, 1, pms.G_Con, 1, am, "", Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, Optionbtn, 1, Case1, case1wid, Casrpos1, 2, pms.G_Con, Checkbox, 1, CheckboxCaseSel, checkboxcaserptxt, CheckboxCasePos, 1, pms.G_Con, "", 0, 0, 0, 0, 0, 0, 0, False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", Nothing, Nothing, Nothing, Nothing, "Select The Range", "")  '04/09/09
        ' When only the header row exists, nothing was listed and the function returns without
        ' order numbers.
        If SK_FrmCusparty.MSHFlexGrid1.Rows = 1 Then Exit Function
        '--------------------------------------------------------


        If SK_FrmCusparty.MSHFlexGrid3.TextMatrix(1, 1) = 1 Then
            UseBatchDate = 1
        End If

        ' If both option rows are marked, the second one wins because it is tested last.
        If SK_FrmCusparty.MSHFlexGrid3.TextMatrix(2, 1) = 1 Then
            UseBatchDate = 2
        End If

        nearexpirydays = Val(SK_FrmCusparty.Text1.Text)

        ' When the check row is ticked, the date handed to the stock query is pushed forward by
        ' the day count, for example by 30 days. Otherwise the bill date itself is used.
        If SK_FrmCusparty.MSHFlexGrid4.TextMatrix(1, 1) = 1 Then
            toPrintDate = DateAdd(DateInterval.Day, Val(nearexpirydays), P_Date)
            toPrintDate = Format(toPrintDate, "dd/MM/yyyy")
        Else
            toPrintDate = Format(P_Date, "dd/MM/yyyy")
        End If

        ReadyDateNo = P_LProd.listcount

        MultiPrint = 0

        ' If any row is ticked in column 1, only ticked rows are processed (MultiPrint = 5). If
        ' none is ticked, every listed row is processed.
        For i = 1 To SK_FrmCusparty.MSHFlexGrid1.Rows - 1
            If SK_FrmCusparty.MSHFlexGrid1.TextMatrix(i, 1) = 1 Then MultiPrint = 5 : Exit For
        Next i

        Totam = 0

        For j = 1 To SK_FrmCusparty.MSHFlexGrid1.Rows - 1
            If MultiPrint = 0 Or SK_FrmCusparty.MSHFlexGrid1.TextMatrix(j, 1) = 1 Then


                OrdSno = Val(SK_FrmCusparty.MSHFlexGrid1.TextMatrix(j, 5))
                If OrdSno <> PrevOrdSno Then
                    If OrderList = "" Then
                        OrderList = OrdSno
                    Else
                        Flag = 0
                        ' Wrapping both the list and the number in commas makes InStr match whole
                        ' entries only. With OrderList "12,15" and OrdSno 5, ",12,15," does not
                        ' contain ",5,", so 5 is appended; a plain search would have found 5
                        ' inside 15.
                        Flag = InStr("," & OrderList & ",", "," & OrdSno & ",")
                        If Flag = 0 Then
                            OrderList = OrderList & "," & OrdSno
                        End If
                    End If
                End If
                PrevOrdSno = Val(SK_FrmCusparty.MSHFlexGrid1.TextMatrix(j, 5))
            End If
        Next j

        Dim Dsorder As Access.Dao.Recordset
        ' Totam1 is the full value (quantity × rate) of the selected orders, including already
        ' released quantity, and it feeds the discount master lookup for each item.
        Dsorder = pms.Db.OpenRecordset("select Sum(quantity*Rate) as Odval from orderindetail where sno in (" & OrderList & ")", Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
        If IsDBNull(Dsorder.Fields("odval").Value) = False Then
            Totam1 = Val(Dsorder.Fields("odval").Value)
        Else
            Totam1 = 0
        End If

        For i = 1 To SK_FrmCusparty.MSHFlexGrid1.Rows - 1
            If MultiPrint = 0 Or SK_FrmCusparty.MSHFlexGrid1.TextMatrix(i, 1) = 1 Then
                OrdSno1 = Val(SK_FrmCusparty.MSHFlexGrid1.TextMatrix(i, 5))


                ' BillNo1 grows only when the order number changes from the previous row, so an
                ' order number appears again if other orders come between its rows.
                If OrdSno1 <> PrevOrdSno1 Then
                    If BillNo1 = "" Then
                        BillNo1 = OrdSno1
                    Else
                        BillNo1 = BillNo1 & "," & OrdSno1
                    End If
                End If

                PrevOrdSno1 = Val(SK_FrmCusparty.MSHFlexGrid1.TextMatrix(i, 5))
                ' Grid columns sit one to the right of the query fields, because column 1 holds
                ' the tick. Column 2 is the product name, 5 the order number, 6 the date, 7 the
                ' product code and 8 the tax percent.
                BillDate = SK_FrmCusparty.MSHFlexGrid1.TextMatrix(i, 6)
                billno = SK_FrmCusparty.MSHFlexGrid1.TextMatrix(i, 2)
                Pcode = Val(SK_FrmCusparty.MSHFlexGrid1.TextMatrix(i, 7))

                TaxPer = SK_FrmCusparty.MSHFlexGrid1.TextMatrix(i, 8)
                ' When the usepartydetail parameter is on and a non-empty plan exists, the
                ' party-specific tax plan replaces the product's sale-tax value.
                If GetParameterDataTable("usepartydetail", False, 0) > 0 Then
                    TaxPlan = K_Return_TaxPlan(P_PCODE, Pcode)
                    If Len(TaxPlan) > 0 Then TaxPer = TaxPlan
                End If
                BatchNo = SK_FrmCusparty.MSHFlexGrid1.TextMatrix(i, 9)
                BillRate = SK_FrmCusparty.MSHFlexGrid1.TextMatrix(i, 10)
                ' The quantity to place is pending plus free, so 25 pending and 5 free gives 30.
                ' BillQty1 then counts how much of it the batches have taken.
                CalculateQty = Val(SK_FrmCusparty.MSHFlexGrid1.TextMatrix(i, 3)) + Val(SK_FrmCusparty.MSHFlexGrid1.TextMatrix(i, 4))
                ' These are reset per row, so a value left over from the previous product is not
                ' reused if the helper below leaves one unset.
                BillQty1 = 0
                DisPer2 = 0
                DisPer3 = 0
                ScehmePer2 = 0
                RateDiff2 = 0
                BillRateDiffAmount = 0
                arr1 = ""

                '------------ Party Wise Scheme A/c to Purchase Rate-----------
                Sk_PartyProdDis_100710(asFrm, P_PCODE, Pcode, BatchNo, BillRate, DisPer2, DisPer3, ScehmePer2, RateDiff2, BillRateDiffAmount)
                '--------------------------------------------------------

                If P_InvoiceType = 1 Then
                    ' Invoice type 1 uses the first discount percent from the party helper; every
                    ' other type uses the second.
                    DisPer = DisPer2
                Else
                    DisPer = DisPer3
                End If

                ' multidisrs and multidisdisqty, passed here, are read below when the multi
                ' discount string is built.
                arr = DiscountMasterDistribution_ReturnValAmount(asFrm, P_PCODE, Pcode, 1, Totam1, multidisqty, multidisrs, multidisdisqty, multidisitem, multidisdisitem, multidisamt)

                'For Multi Discount
                SchemeCalculate = 0
                DiscountList1 = ""
                msgstr = "" 'ref to Multimisc.bas

                If GetParameterDataTable("multidiscount", False, 0) = True Then
                    ' Because & binds more loosely than +, each side is added first. DisPer3 4
                    ' with multidisrs 1, and ScehmePer2 2 with multidisdisqty 0, gives "5+2".
                    ' MultiDisc's result then replaces DisPer, and the string is kept for
                    ' P_LBatchToPrint.
                    msgstr = Val(DisPer3) + Val(multidisrs) & "+" & Val(ScehmePer2) + Val(multidisdisqty) 'ref to Multimisc.bas
                    DiscountList1 = msgstr
                    DisPer = MultiDisc(msgstr)
                End If


                '-----------------------------------------------------

                If ONLYWC = 0 Then '04/09/09 for InCase Of if flag , and without flag this code is common .
                    ' Cursor type 3 (static) makes RecordCount below give the batch count. Without
                    ' negative billing, every batch the query returns is a candidate. With it,
                    ' option 1 asks for batches holding more than zero, and otherwise for batches
                    ' holding at least the whole quantity.
                    acc.Open(PMS180BuildStockExpiryQuery(Pcode, toPrintDate, "", "", ""), pms.G_Con, 3, -1)
                Else
                    If UseBatchDate = 1 Then
                        acc.Open(PMS180BuildStockExpiryQuery(Pcode, toPrintDate, "", "> (0)", ""), pms.G_Con, 3, -1)
                    Else
                        acc.Open(PMS180BuildStockExpiryQuery(Pcode, toPrintDate, "", ">= (" & Val(CalculateQty) & ")", ""), pms.G_Con, 3, -1)
                    End If
                End If

                BillRecNo = acc.RecordCount

                If BillRecNo > 0 Then

                    ' Batches are consumed in query order. A batch smaller than what remains is
                    ' taken whole and the loop continues; otherwise only the remainder is taken
                    ' and GodownCode 5 ends the loop. With 30 needed, batch A of 20 then batch B
                    ' of 50 gives 20 from A and 10 from B.
                    While Not acc.EOF
                        CalculateQty1 = Val(acc.Fields("Quantity").Value.ToString)
                        ' A batch with zero or negative quantity adds no row.
                        If Val(CalculateQty1) > 0 Then
                            P_LProd.Items.Add(billno)
                            ' Data at ReadyDateNo stores the product code against the entry just
                            ' added. This holds only while ReadyDateNo equals that entry's index
                            ' in the list.
                            P_LProd.Items.Data(ReadyDateNo) = Val(Pcode)

                            If Not IsDBNull(acc.Fields("Batchno").Value) Then
                                P_LBatch.Items.Add(acc.Fields("Batchno").Value) 'change 15/05/09
                            Else
                                P_LBatch.Items.Add((""))
                            End If
                            P_LRate.Items.Add((Format((Val(acc.Fields("Salerate").Value.ToString)), "########0.00")))
                            P_LMRP.Items.Add((Format((Val(acc.Fields("mrp").Value.ToString)), "########0.00")))
                            NetRate1 = Format((Val(acc.Fields("Salerate").Value.ToString)), "########0.00")
                            NetRate2 = Format((Val(acc.Fields("mrp").Value.ToString)), "########0.00")
                            If ONLYWC = 0 Then
                                CalculateQty2 = Val(acc.Fields("Quantity").Value.ToString)
                                CalculateQty3 = (Val(CalculateQty) - Val(BillQty1))

                                If Val(CalculateQty2) < Val(CalculateQty3) Then
                                    BillQty = CalculateQty2
                                    GodownCode = 0
                                Else
                                    BillQty = CalculateQty3
                                    GodownCode = 5
                                End If

                                ' Formatting and then applying Val rounds the quantity to at most
                                ' four decimals.
                                BillQty = Format((Val(BillQty)), "########0.00##")
                                BillQty = Val(BillQty)
                                FreeQty = 0
                            Else
                                ' With negative billing, the whole quantity goes on the first
                                ' positive batch, and GodownCode 5 stops the loop after it.
                                BillQty = Format((Val(CalculateQty)), "########0.00##")
                                BillQty = Val(BillQty)
                                FreeQty = 0
                                GodownCode = 5
                            End If
                            ' BillQty1 is accumulated before the scheme split below, so it counts
                            ' billed plus free quantity taken from batches.
                            BillQty1 = Val(BillQty1) + Val(BillQty)

                            If LineScheme = 2 Then
                                ScehmePer = Sk_PartyProductScheme(P_PCODE, Pcode, BillQty, P_Date, 0, 0)
                            Else
                                If Not IsDBNull(acc.Fields("Scheme").Value) Then
                                    ScehmePer = acc.Fields("Scheme").Value
                                Else
                                    ScehmePer = ""
                                End If
                            End If
                            If LTrim(RTrim(ScehmePer)) <> "" Then
                                If LineScheme = 2 Then
                                    ' Mode 2 treats the returned value as a free count inside the
                                    ' placed quantity and turns it into a truncated percent. A
                                    ' value of 10 on 40 gives 10/50*100 = 20 free, leaving 20
                                    ' billed.
                                    FreeQty = Val(ScehmePer) / (Val(BillQty) + Val(ScehmePer)) * 100
                                    FreeQty = Fix(Val(FreeQty))
                                    BillQty = Val(BillQty) - Val(FreeQty)
                                Else
                                    ' The batch scheme is read as "buy+free". For "10+2" on 30: 30
                                    ' > 10, and 30/12 truncates to 2 sets, giving 20 billed and 4
                                    ' free. The leftover 6 goes to billed, so 26 billed and 4 free
                                    ' still total 30. A quantity not above the buy part gets no
                                    ' free.
                                    tmp = Split(ScehmePer, "+")
                                    M1 = Val(tmp(0))
                                    M2 = Val(tmp(1))
                                    If Val(BillQty) > Val(M1) Then
                                        TotTQty = Val(M1) + Val(M2)
                                        BillQty2 = Val(BillQty) / Val(TotTQty)
                                        BillQty2 = Fix(Val(BillQty2))
                                        QTY1 = Val(M1) * Val(BillQty2)
                                        qty2 = Val(M2) * Val(BillQty2)
                                        FinalQ = Val(QTY1) + Val(qty2)
                                        BillBQty = Val(BillQty) - Val(FinalQ)
                                        QTY1 = Val(QTY1) + Val(BillBQty)
                                        BillQty = Val(QTY1)
                                        FreeQty = Val(qty2)
                                    End If
                                End If
                            End If
                            P_LQty.Items.Add(BillQty)
                            P_LFree.Items.Add(FreeQty)


                            ' Amount uses the batch sale rate and the billed quantity only, so
                            ' free quantity is not charged.
                            Amount1 = Val(BillQty) * Val(NetRate1)
                            Totam = Totam + Amount1
                            P_LAmt.Items.Add((Format((Val(Amount1)), "########0.00")))
                            ' Discount is a percent of the line amount, rounded to two decimals.
                            ' For example, 26 × 12.50 = 325.00 at 5% gives 16.25.
                            AcAmt = Val(Amount1) * Val(DisPer) / 100
                            AcAmt = Format((Val(AcAmt)), "########0.00")
                            P_LDisper.Items.Add((Format((Val(DisPer)), "########0.00")))
                            P_LDis.Items.Add((Format((Val(AcAmt)), "########0.00")))
                            P_LTaxPer.Items.Add(TaxPer)
                            ' Blank placeholders keep the parallel lists in step, so entries at
                            ' one index belong to the same row.
                            P_LGodown.Items.Add((" "))
                            If MultiDiscount = 1 Then
                                P_LBatchToPrint.Items.Add(DiscountList1)
                            Else
                                P_LBatchToPrint.Items.Add((" "))
                            End If
                            P_LFlatRate.Items.Add((" "))

                            P_LRepQty.Items.Add((" "))
                            P_LRSCalAmt.Items.Add((" "))
                            P_LRsCalAmtDis.Items.Add((" "))
                            P_LPackNo.Items.Add((" "))
                            P_LPacking.Items.Add((" "))
                            P_LPlanTaxDis.Items.Add((" "))


                            ' TaxCal receives rate, MRP, billed and free quantity, discount
                            ' percent and tax percent; its remaining arguments are passed as zero.
                            Tax = TaxCal(NetRate1, NetRate2, BillQty, FreeQty, DisPer, TaxPer, 0, 0, 0, 0, 0, 0, 0)
                            P_LTax.AddItem(Format((Val(Tax)), "########0.00"))
                            If LineScheme = 1 Then
                                P_LScheme.Items.Add(ScehmePer)
                            Else
                                P_LScheme.Items.Add((" "))
                            End If
                            P_LOrgRate.Items.Add((" "))
                            P_LNetRate.Items.Add((Format((Val(NetRate)), "########0.00")))
                            P_LNetAmt.Items.Add((Format((Val(NetAmt)), "########0.00")))
                            P_LExcise.Items.Add((Format((Val(Excise)), "########0.00")))

                            ' The per-unit rate difference from the party helper is multiplied out
                            ' for the line, so 1.50 on 26 gives 39.00.
                            RateDiffQty = Val(RateDiff2) * Val(BillQty)
                            P_LDisRSQty.Items.Add((Format((Val(RateDiff2)), "########0.00")))
                            P_LDisRS.Items.Add((Format((Val(RateDiffQty)), "########0.00")))
                            P_LDisForNet.Items.Add((Format((Val(RateDiff)), "########0.00")))

                            ' Totals are built on the text boxes' current contents, so they add to
                            ' whatever values the boxes held before the call.
                            P_TxtNitem.Text = (Val(P_TxtNitem.Text) + 1)
                            P_TxtAmt.Text = Val(P_TxtAmt.Text) + Val(Amount1) 'Amount
                            P_TxtAmt.Text = Format((Val(P_TxtAmt.Text)), "########0.00")
                            P_TxtTax.Text = Val(P_TxtTax.Text) + Val(Tax)
                            P_TxtTax.Text = Format((Val(P_TxtTax.Text)), "########0.00")

                            P_TxtDis.Text = Val(P_TxtDis.Text) + Val(AcAmt)

                            P_TxtDis.Text = Format((Val(P_TxtDis.Text)), "########0.00")


                            ' Gross is the total rounded to whole units, with a half going up. For
                            ' 123.30, Fix gives 123, and 123.5 > 123.30 gives 123.00; 123.70 gives
                            ' 124.00. The round-off box holds gross minus total, here -0.30 or
                            ' +0.30.
                            Tot = Val(P_TxtAmt.Text) + Val(P_TxtTax.Text) - Val(P_TxtDis.Text)
                            TotTemp = Fix(Val(Tot))
                            TotTemp = TotTemp + 0.5

                            If Val(TotTemp) > Val(Tot) Then
                                TotTemp = TotTemp - 0.5
                            Else
                                TotTemp = TotTemp + 0.5
                            End If

                            P_TxtGross.Text = Format((Val(TotTemp)), "###0.00")

                            P_TxtRnd.Text = (Val(TotTemp) - Val(Tot))
                            P_TxtRnd.Text = Format((Val(P_TxtRnd.Text)), "########0.00")

                            ' Advanced once per placed row so it stays equal to the index of the
                            ' next appended list entry.
                            ReadyDateNo = ReadyDateNo + 1

                            If Val(GodownCode) > 0 Then Exit While
                        End If
                        acc.MoveNext()
                    End While


                    ' After all batches for the product, mode 2 asks for extra free products based
                    ' on the total quantity taken. The reply is parsed as "code-qty" pairs
                    ' separated by "::".
                    If LineScheme = 2 And Val(BillQty1) > 0 Then
                        arr1 = Sk_PartyProductSchemeOther(P_PCODE, Pcode, BillQty1, P_Date, 0, 1)
                    Else
                        arr1 = ""
                    End If

                    If arr1.Trim <> "" Then
                        NewArr = Split(arr1, "::")
                        CalculateQty = 0
                        ' Pcode and billno are overwritten here for the free products; the next
                        ' grid row reads them afresh.
                        Pcode = 0
                        Dim nxtItem0 As Integer
                        For nxtItem0 = LBound(NewArr) To UBound(NewArr)
                            NewArr1 = Split(NewArr(nxtItem0), "-")
                            Pcode = NewArr1(0)
                            CalculateQty = NewArr1(1)
                            billno = SK_CodeStr("Pname", "Pno1", Val(Pcode), "Product", pms.G_Con)
                            CalculateQty = Format(Val(CalculateQty), "########0.00")
                            CalculateQty = Val(CalculateQty)
                            If Val(CalculateQty) > 0 Then
                                If ONLYWC = 0 Then
                                    ' Only the first batch the query returns supplies the batch
                                    ' number for a free product.
                                    add.Open(PMS180BuildStockExpiryQuery(Pcode, toPrintDate, "", "", ""), pms.G_Con, 3, -1)
                                Else
                                    add.Open(PMS180BuildStockExpiryQuery(Pcode, toPrintDate, "", ">= (" & Val(CalculateQty) & ")", ""), pms.G_Con, 3, -1)
                                End If
                                BillRecNo = add.RecordCount
                                If BillRecNo > 0 Then
                                    P_LProd.Items.Add(billno)
                                    P_LProd.Items.Data(ReadyDateNo) = Val(Pcode)

                                    If Not IsDBNull(add.Fields("Batchno").Value) Then
                                        P_LBatch.Items.Add(add.Fields("Batchno").Value) 'change 15/05/09
                                    Else
                                        P_LBatch.Items.Add("")
                                    End If


                                    ' Free-product rows carry zero billed quantity and zero money,
                                    ' so they add to the item count but not to amount, tax,
                                    ' discount or gross.
                                    P_LQty.Items.Add(("0"))
                                    P_LFree.Items.Add((Val(CalculateQty)))
                                    P_LAmt.Items.Add(("0.00"))
                                    P_LDisper.Items.Add(("0.00"))
                                    P_LDis.Items.Add(("0.00"))
                                    P_LTaxPer.Items.Add((" "))
                                    P_LGodown.Items.Add((" "))
                                    P_LTax.Items.Add(("0.00"))
                                    P_LScheme.Items.Add((" "))
                                    P_LOrgRate.Items.Add((" "))
                                    P_LNetRate.Items.Add(("0.00"))
                                    P_LNetAmt.Items.Add(("0.00"))
                                    P_LExcise.Items.Add(("0.00"))
                                    P_LDisRSQty.AddItem(("0.00"))
                                    P_LDisRS.Items.Add(("0.00"))
                                    P_LDisForNet.Items.Add(("0.00"))

                                    P_TxtNitem.Text = (Val(P_TxtNitem.Text) + 1)

                                    ReadyDateNo = ReadyDateNo + 1
                                Else
                                    ' A free product with no matching stock is reported and
                                    ' skipped, while the other free products are still tried.
                                    MsgBox(billno & ": Nill Stock(Free Product) ???", MsgBoxStyle.Information)
                                End If
                                add.Close()

                            End If
                        Next
                    End If
                Else
                    ' No batch matched the stock query, so no row is added for this product and
                    ' the message depends on the billing mode.
                    If ONLYWC = 1 Then
                        MsgBox(billno & ": No Any Batch In Stock ???", MsgBoxStyle.Information)
                    Else
                        MsgBox(billno & ": Nill Stock ???", MsgBoxStyle.Information)
                    End If
                End If
                ' Closing here lets acc be reopened for the next product row.
                If acc IsNot Nothing Then
                    acc.Close()
                End If
            End If
        Next i

        ' Returns the comma-separated order numbers of the processed rows.
        Sk_GetPartyOrderDetail_100710 = BillNo1
        Exit Function
ErrorHandler:
        Resume Next
    End Function

End Module
