' Builds the suggested purchase-order rows on the order form's MSHFlexGrid1. It turns the form's
' check boxes, option buttons, date masks and company list into one grouped SQL query over
' Product, Party and Stock, and opens it through ADODB on pms.G_Con. The HAVING clause is an OR of
' correlated subqueries over sales, transfer-outs, pending OrderGenTemp lines and recent purchases
' or transfer-ins. The select list carries '::'-joined supplier strings. Each returned product
' whose projected need exceeds stock gets a new grid row with an order quantity, a reason label
' and supplier names and codes, and PurOrderCal is then called for that row. Columns 7, 9, 11 and
' 13 then get a picture and the fixed-row back colour across all data rows.
Option Strict Off
Option Explicit On

Imports ADODB
Imports Microsoft.Office.Interop
Imports Microsoft.VisualBasic.Compatibility
Imports VB = Microsoft.VisualBasic

Partial Module Sk_ModOrder
    ''' <summary>
    ''' Reads every input from the passed form's controls and writes only to that form's
    ''' MSHFlexGrid1; it returns nothing. Rows are appended after whatever rows
    ''' Sk_ResizeOrderDetailGrid leaves, one per qualifying product, in product-name order, so
    ''' calling it twice without a resize in between would append the same products again.
    ''' </summary>
    Public Sub Sk_GetOrderProduct_WorkNeed(ByVal SK_FrmOrder As SK_FrmOrder)
        ' With Resume Next, any failing statement is skipped and the next one runs. If the
        ' recordset Open fails, reading RecordCount also fails, Pl keeps its starting 0 and no
        ' rows are added. The trailing Close is skipped in the same way.
        On Error Resume Next
        Dim p7 As String = String.Empty
        Dim Spl3A As String = String.Empty
        Dim Spl3 As String = String.Empty
        Dim p8 As String = String.Empty
        Dim str1() As String
        Dim Spl2A As String = String.Empty
        Dim Spl2 As String = String.Empty
        Dim Spl1 As String = String.Empty
        Dim Spl3d As String = String.Empty
        Dim PurMaxMargin As String = String.Empty
        Dim p1 As String = String.Empty
        Dim Instr_Mrp2 As String = String.Empty
        Dim Instr_Pno1 As String = String.Empty
        Dim p2 As String = String.Empty
        Dim TinMaxMargin As String = String.Empty
        Dim p3 As String = String.Empty
        Dim TinMinRate As String = String.Empty
        Dim TinMinRateParty As String = String.Empty
        Dim p4 As String = String.Empty
        Dim PurLastDate As String = String.Empty
        Dim p5 As String = String.Empty
        Dim TinLastDate As String = String.Empty
        Dim p6 As String = String.Empty
        Dim ProdSupplierStr As String = String.Empty
        Dim Spl3c As String = String.Empty
        Dim Spl2d As String = String.Empty
        Dim Spl2c As String = String.Empty
        Dim Spl1d As String = String.Empty
        Dim Spl1c As String = String.Empty
        Dim Spl2ARate As Double
        Dim Spl2ACode As String = String.Empty
        Dim Spl2AName As String = String.Empty
        Dim Spl2Rate As Double
        Dim Bcode As String = String.Empty
        Dim Bname As String = String.Empty
        Dim ResetNum1, ResetNum2 As Integer
        Dim LastSupCode As String = String.Empty
        Dim LastSupName As String = String.Empty
        Dim BestSupCode As String = String.Empty
        Dim BestSupName As String = String.Empty
        Dim Spl1Code As String = String.Empty
        Dim Spl1Name As String = String.Empty
        Dim DocFix As Double
        Dim TypeOfOrder As String = String.Empty
        Dim Doc As Double
        Dim SK_minQty As Double
        Dim SaleRateForEmpty As Double
        Dim PackQty As Double
        Dim kl As Double
        Dim nd As Double
        Dim PackArr() As String
        Dim df As Integer
        Dim SaleCalQtyAMonth As Double
        Dim OrdGQty As Double
        Dim ProdCount As Integer
        Dim PackStr As String = String.Empty
        Dim LooseQty As String = String.Empty
        Dim BoxQty As String = String.Empty
        Dim CurQty As Double
        Dim ToutQty As Double
        Dim SaleQty As Double
        Dim Pl As Integer
        Dim PurOrderStr As String = String.Empty
        Dim Instr_Pcode As String = String.Empty
        Dim Cn_product_Reverse As String = String.Empty
        Dim Cn_product As String = String.Empty
        Dim AutoCalBook As String = String.Empty
        Dim OrdgInstr_ToutQty_GenQty As String = String.Empty
        Dim Instr_min_max_num4 As String = String.Empty
        Dim PRateStr As String = String.Empty
        Dim p_SaleFromDateStr As String = String.Empty
        Dim Instr_CurQty_Min_Max5 As String = String.Empty
        Dim ToutQtyGenStr As String = String.Empty
        Dim ToutQtyGenStr2 As String = String.Empty
        Dim CurBName As String = String.Empty
        Dim Instr_ToutQty2 As String = String.Empty
        Dim Spl2AStr() As String
        Dim Spl3Str() As String
        Dim dateE As Date
        Dim dateS As Date
        Dim Instr_CurBName As String = String.Empty
        Dim StockStr As String = String.Empty
        Dim SaleQtyStr As String = String.Empty
        Dim fromdate_D1 As String = String.Empty
        Dim todate_D As String = String.Empty
        Dim gh As Integer
        Dim Instr_Prate1 As String = String.Empty
        Dim cr As String = String.Empty
        Dim l As Integer
        Dim PurOrd As String = String.Empty
        Dim rs11 As ADODB.Recordset
        ' FrmOrd and SK_FrmOrder name the same form instance; later lines mix the two names, and
        ' either can be used to reach the same controls.
        Dim FrmOrd As SK_FrmOrder = SK_FrmOrder
        ' When Check7 is ticked, none of the query or grid work runs; only the local resets at the
        ' end of the method execute.
        If FrmOrd.Check7.Checked = False Then
            ' Called before any row is added, because each new row goes at index
            ' MSHFlexGrid1.Rows. Whatever row count this call leaves decides where the first
            ' product row lands.
            Sk_ResizeOrderDetailGrid(SK_FrmOrder)
            rs11 = New ADODB.Recordset
            ' cr becomes a comma-separated list of single-quoted List1 entries, with embedded
            ' quotes doubled for SQL. For example, entries 12 and ab'c give '12','ab''c'. When
            ' List1 is empty, cr stays empty and the criteria below are built without the company
            ' filter.
            If FrmOrd.List1.Items.Count > 0 Then
                For l = 0 To (FrmOrd.List1.Items.Count) - 1
                    If cr = "" Then
                        cr = "'" & Replace(CStr(FrmOrd.List1.Items.Item(l)), "'", "''") & "'"
                    Else
                        cr = cr & "," & "'" & Replace(CStr(FrmOrd.List1.Items.Item(l)), "'", "''") & "'"
                    End If
                Next
            End If
            ' The Prate column expression defaults to the stock's purchase rate. Each ticked
            ' option below overwrites it in turn, so if several were ticked the last one tested
            ' (Option8) would win.
            Instr_Prate1 = "Last(Stock.Purchaserate)" ' Purrate col
            If FrmOrd.Option4.Checked = True Then
                ' The expression text comes from dmBuildLatestPurRateFieldExpression and is pasted
                ' unchanged into the SELECT list as the Prate column, so it must be valid inside
                ' this grouped query.
                Instr_Prate1 = dmBuildLatestPurRateFieldExpression()
            End If
            If FrmOrd.Option5.Checked = True Then ' salerate col
                Instr_Prate1 = "Last(Stock.Salerate)"
            End If
            If FrmOrd.Option6.Checked = True Then ' mrp col
                Instr_Prate1 = "Last(Stock.Mrp)"
            End If
            If FrmOrd.Option7.Checked = True Then ' inst col
                Instr_Prate1 = "Last(Stock.Instrate)"
            End If
            If FrmOrd.Option8.Checked = True Then ' tr col
                Instr_Prate1 = "Last(Stock.Traderate)"
            End If

            ' Check6 defines a look-back window ending today. Its subqueries feed the Check6
            ' criteria groups in the HAVING clause.
            If FrmOrd.Check6.Checked = True Then
                ' Sale date Calculation
                If Val(FrmOrd.Text14.Text) > 0 Then
                    ' gh is the negated day count, so DateAdd moves back. With Text14 = 30, the
                    ' window runs from 30 days before today to today. A zero, negative or
                    ' non-numeric Text14 takes the Else branch and the window is today only.
                    gh = -(Val(FrmOrd.Text14.Text))
                    todate_D = Format(Today, "MM/dd/yyyy")
                    fromdate_D1 = DateAdd(DateInterval.Day, Val(gh), Today)
                    fromdate_D1 = Format(CDate(fromdate_D1), "MM/dd/yyyy")
                Else ' to Date Only
                    todate_D = Format(Today, "MM/dd/yyyy")
                    fromdate_D1 = Format(Today, "MM/dd/yyyy")
                End If
                SaleQtyStr = "Select Sum(Saledetail.Quantity) From Sale INNER JOIN Saledetail On Sale.Invno = Saledetail.Invno Where Saledetail.Pno1 = Product.Pno1 And Sale.Invdate Between #" & fromdate_D1 & "# And #" & todate_D & "#" ' retailer days sold
                ' Despite its name, StockStr counts sale detail lines for the current product
                ' inside the Check6 window. The Check6 criteria need this count to be above zero.
                StockStr = "SELECT Count(Saledetail.Pno1) FROM sale INNER JOIN saledetail ON sale.invno = saledetail.invno Where Saledetail.Pno1 = Product.Pno1 And sale.invdate Between #" & fromdate_D1 & "# And #" & todate_D & "#" ' COUNT RECORD RETAILERS
                ' Counts transfer-out detail lines for the product in the same window, limited to
                ' transfers flagged postinginreport. It feeds the second Check6 group.
                Instr_CurBName = "SELECT Count(Transferoutdetail.Pno1) FROM Transferout INNER JOIN Transferoutdetail ON Transferout.invno = Transferoutdetail.invno Where Transferout.postinginreport = True And Transferoutdetail.Pno1 = Product.Pno1 And Transferout.invdate Between #" & fromdate_D1 & "# And #" & todate_D & "#"
            End If
            If FrmOrd.Check5.Checked = True Then
                ' Check5's sales-trend inputs count only when MaskEdBox2 is not blank (a blank
                ' mask leaves just the slashes), Text3 is a positive day count and Text4 is
                ' positive. The same three-part test recurs in each branch below and must stay in
                ' step with this one.
                If Replace(FrmOrd.MaskEdBox2.Text, " ", "") <> "//" And Val(FrmOrd.Text3.Text) > 0 And Val(FrmOrd.Text4.Text) > 0 Then
                    dateS = FrmOrd.MaskEdBox2.Text
                    ' With MaskEdBox2 on day D and Text3 = 30, dateE becomes D minus 30 days and
                    ' dateS becomes D minus 1 day. The window is therefore the 30 days ending the
                    ' day before D, written with the later date first.
                    dateE = dateS.AddDays(-Val(FrmOrd.Text3.Text))
                    dateS = dateS.AddDays(-1)
                    ' Sums paid plus free sale quantity for the product in that window; the result
                    ' becomes the SaleQty column when the Check5 inputs are valid.
                    ToutQtyGenStr = "Select Sum(Saledetail.Quantity)+Sum(Saledetail.freequantity) From Sale INNER JOIN Saledetail On Sale.Invno = Saledetail.Invno Where Saledetail.Pno1 = Product.Pno1 And Sale.Invdate Between #" & Format(dateS, "MM/dd/yyyy") & "# And #" & Format(dateE, "MM/dd/yyyy") & "#" ' retailer days sold
                    ' Counts sale lines for the product in the Check5 window; the first Check5
                    ' criteria group requires this count to be above zero.
                    CurBName = "Select Count(Saledetail.Pno1) From Sale INNER JOIN Saledetail On Sale.Invno = Saledetail.Invno Where Saledetail.Pno1 = Product.Pno1 And Sale.Invdate Between #" & Format(dateS, "MM/dd/yyyy") & "# And #" & Format(dateE, "MM/dd/yyyy") & "#" ' COUNT RECORD RETAILERS

                    ' Transfer-outs join the trend only when includeToutInSaleTrend is 2. Their
                    ' quantity becomes the ToutQty column and their line count becomes the second
                    ' Check5 criteria group.
                    If FrmOrd.includeToutInSaleTrend = 2 Then
                        ToutQtyGenStr2 = "Select Sum(Transferoutdetail.Quantity)+Sum(Transferoutdetail.freequantity) From Transferout INNER JOIN Transferoutdetail On Transferout.Invno = Transferoutdetail.Invno Where Transferout.postinginreport = True And Transferoutdetail.Pno1 = Product.Pno1 And Transferout.Invdate Between #" & Format(dateS, "MM/dd/yyyy") & "# And #" & Format(dateE, "MM/dd/yyyy") & "#"
                        Instr_ToutQty2 = "Select Count(Transferoutdetail.Pno1) From Transferout INNER JOIN Transferoutdetail On Transferout.Invno = Transferoutdetail.Invno Where Transferout.postinginreport = True And Transferoutdetail.Pno1 = Product.Pno1 And Transferout.Invdate Between #" & Format(dateS, "MM/dd/yyyy") & "# And #" & Format(dateE, "MM/dd/yyyy") & "#"
                    Else
                        ' Both become the text 0. The ToutQty column is then the literal 0, and
                        ' the second Check5 group reduces to a 0 > 0 test that matches no product.
                        ToutQtyGenStr2 = 0
                        Instr_ToutQty2 = 0
                    End If
                End If
            End If

            Instr_CurQty_Min_Max5 = "Select Sum(Stock.Quantity) From Stock Where Stock.Pno1 = Product.Pno1"

            ' Picks the date range used for pending OrderGenTemp lines. When MaskEdBox3 and
            ' MaskEdBox4 are both filled, it runs from 3 to 4. When only MaskEdBox3 is filled, it
            ' runs from 3 to MaskEdBox1. Otherwise it is the single MaskEdBox1 date.
            If Replace(FrmOrd.MaskEdBox3.Text, " ", "") <> "//" Then
                If Replace(FrmOrd.MaskEdBox4.Text, " ", "") <> "//" Then
                    p_SaleFromDateStr = Format(CDate(FrmOrd.MaskEdBox3.Text), "MM/dd/yyyy")
                    PRateStr = Format(CDate(FrmOrd.MaskEdBox4.Text), "MM/dd/yyyy")
                Else
                    p_SaleFromDateStr = Format(CDate(FrmOrd.MaskEdBox3.Text), "MM/dd/yyyy")
                    PRateStr = Format(CDate(FrmOrd.MaskEdBox1.Text), "MM/dd/yyyy")
                End If
            Else
                p_SaleFromDateStr = Format(CDate(FrmOrd.MaskEdBox1.Text), "MM/dd/yyyy")
                PRateStr = Format(CDate(FrmOrd.MaskEdBox1.Text), "MM/dd/yyyy")
            End If
            ' Totals not-yet-ordered OrderGenTemp quantities for the product in that range. It
            ' becomes the OrdGQty column when Check4 is ticked.
            Instr_min_max_num4 = "Select Sum(OrderGenTemp.Qty) From OrderGenTemp Where OrderGenTemp.Pno1 = Product.Pno1 And OrderGenTemp.Odate Between #" & p_SaleFromDateStr & "# And #" & PRateStr & "# And Ordered = False"
            ' Counts the same unordered OrderGenTemp lines; the Check4 criteria group requires the
            ' count to be above zero.
            OrdgInstr_ToutQty_GenQty = "Select Count(OrderGenTemp.Pno1) From OrderGenTemp Where OrderGenTemp.Odate Between #" & p_SaleFromDateStr & "# And #" & PRateStr & "# And OrderGenTemp.Pno1 = Product.Pno1 And Ordered = False"


            ' Latest company-order date, on or before MaskEdBox1, for an order that contains this
            ' product. It is embedded three times in each of the two subqueries below.
            AutoCalBook = "Select Last(companyorder.date) From companyorder INNER JOIN companyorderdetail On companyorder.Sno = companyorderdetail.Sno Where companyorder.date <= #" & Format(CDate(FrmOrd.MaskEdBox1.Text), "MM/dd/yyyy") & "# And companyorderdetail.Pno1 = Product.Pno1"

            ' When a company-order date exists, this counts purchase lines for the product dated
            ' after it; 1 is the iif's other branch. Most criteria groups require the result to be
            ' above zero, which ties them to products bought since they were last ordered.
            Cn_product_Reverse = "Select iif((" & AutoCalBook & ")<>Null,Count(Purchasedetail.Pno1),1) From Purchasedetail INNER JOIN Purchase On Purchase.Sno = Purchasedetail.Sno Where Purchase.Sdate > iif((" & AutoCalBook & ")<>Null,(" & AutoCalBook & "),Purchase.Sdate) And Purchasedetail.Pno1 = Product.Pno1"

            ' The same test against transfer-in lines flagged postinginreport. Groups that use it
            ' require both this and the purchase count to be positive.
            Cn_product = "Select iif((" & AutoCalBook & ")<>Null,Count(Transferindetail.Pno1),1) From Transferindetail INNER JOIN TransferIn On Transferin.Sno = Transferindetail.Sno Where Transferin.postinginreport = True And Transferin.Sdate > iif((" & AutoCalBook & ")<>Null,(" & AutoCalBook & "),Transferin.Sdate) And Transferindetail.Pno1 = Product.Pno1"

            ' With a company list, every criteria group also ends with Val(Product.Company) In
            ' (cr). The Else branch builds the same groups without that filter. Groups are joined
            ' with Or, so a product qualifies if any ticked criterion holds.
            If cr.Trim <> "" Then
                ' Check3 is the min/max rule. The level used is Minimum, or Maximum when Minimum
                ' is 0; it must be above zero and above current stock. For example, Minimum 0,
                ' Maximum 50 and stock 20 qualifies because 50 > 20.
                If FrmOrd.Check3.Checked = True Then
                    If Instr_Pcode = "" Then
                        Instr_Pcode = "(iif((" & Cn_product_Reverse & ")<>Null,(" & Cn_product_Reverse & "),0) > (0)) And (iif((" & Cn_product & ")<>Null,(" & Cn_product & "),0) > (0)) And (iif(Product.Minimum=0,Product.Maximum,Product.Minimum) > (0)) And (iif(Product.Minimum=0,Product.Maximum,Product.Minimum) > (iif(Sum(Stock.Quantity)<>null,Sum(Stock.Quantity),0))) And Val(Product.Company) In (" & cr & ")"
                    Else
                        Instr_Pcode = Instr_Pcode & "Or (iif((" & Cn_product_Reverse & ")<>Null,(" & Cn_product_Reverse & "),0) > (0)) And (iif((" & Cn_product & ")<>Null,(" & Cn_product & "),0) > (0)) And (iif(Product.Minimum=0,Product.Maximum,Product.Minimum) > (0)) And (iif(Product.Minimum=0,Product.Maximum,Product.Minimum) > (iif(Sum(Stock.Quantity)<>null,Sum(Stock.Quantity),0))) And Val(Product.Company) In (" & cr & ")"
                    End If
                End If
                ' Check4 qualifies any product with at least one unordered OrderGenTemp line in
                ' the chosen date range.
                If FrmOrd.Check4.Checked = True Then
                    If Instr_Pcode = "" Then
                        Instr_Pcode = "(iif((" & OrdgInstr_ToutQty_GenQty & ")<>Null,(" & OrdgInstr_ToutQty_GenQty & "),0) > (0)) And Val(Product.Company) In (" & cr & ")" 'OrdgInstr_ToutQty_GenQty
                    Else
                        Instr_Pcode = Instr_Pcode & "Or (iif((" & OrdgInstr_ToutQty_GenQty & ")<>Null,(" & OrdgInstr_ToutQty_GenQty & "),0) > (0)) And Val(Product.Company) In (" & cr & ")" 'OrdgInstr_ToutQty_GenQty
                    End If
                End If
                ' Check5 adds two groups. One covers products sold in the trend window, the other
                ' products transferred out in it. Both also need the purchase and transfer-in
                ' counts above zero.
                If FrmOrd.Check5.Checked = True Then
                    If Replace(FrmOrd.MaskEdBox2.Text, " ", "") <> "//" And Val(FrmOrd.Text3.Text) > 0 And Val(FrmOrd.Text4.Text) > 0 Then
                        If Instr_Pcode = "" Then
                            Instr_Pcode = "(iif((" & Cn_product_Reverse & ")<>Null,(" & Cn_product_Reverse & "),0) > (0)) And (iif((" & Cn_product & ")<>Null,(" & Cn_product & "),0) > (0)) And (iif((" & CurBName & ")<>Null,(" & CurBName & "),0) > (0)) And Val(Product.Company) In (" & cr & ")" ' CurBName
                        Else
                            Instr_Pcode = Instr_Pcode & "Or (iif((" & Cn_product_Reverse & ")<>Null,(" & Cn_product_Reverse & "),0) > (0)) And (iif((" & Cn_product & ")<>Null,(" & Cn_product & "),0) > (0)) And (iif((" & CurBName & ")<>Null,(" & CurBName & "),0) > (0)) And Val(Product.Company) In (" & cr & ")" ' CurBName
                        End If
                        If Instr_Pcode = "" Then
                            Instr_Pcode = "(iif((" & Cn_product_Reverse & ")<>Null,(" & Cn_product_Reverse & "),0) > (0)) And (iif((" & Cn_product & ")<>Null,(" & Cn_product & "),0) > (0)) And (iif((" & Instr_ToutQty2 & ")<>Null,(" & Instr_ToutQty2 & "),0) > (0)) And Val(Product.Company) In (" & cr & ")"
                        Else
                            Instr_Pcode = Instr_Pcode & "Or (iif((" & Cn_product_Reverse & ")<>Null,(" & Cn_product_Reverse & "),0) > (0)) And (iif((" & Cn_product & ")<>Null,(" & Cn_product & "),0) > (0)) And (iif((" & Instr_ToutQty2 & ")<>Null,(" & Instr_ToutQty2 & "),0) > (0)) And Val(Product.Company) In (" & cr & ")"
                        End If
                    End If
                End If
                ' Check6 selects products with sale lines or transfer-out lines in the look-back
                ' window and stock at or below zero. The stock iif uses 1 as its fallback, which
                ' fails the <= 0 test.
                If FrmOrd.Check6.Checked = True Then
                    If Instr_Pcode = "" Then
                        Instr_Pcode = "(iif((" & Cn_product_Reverse & ")<>Null,(" & Cn_product_Reverse & "),0) > (0)) And (iif((" & Cn_product & ")<>Null,(" & Cn_product & "),0) > (0)) And (iif((" & StockStr & ")<>Null,(" & StockStr & "),0) > (0)) And (iif(Sum(Stock.Quantity)<>null,Sum(Stock.Quantity),1)) <= (0) And Val(Product.Company) In (" & cr & ")" ' StockStr
                    Else
                        Instr_Pcode = Instr_Pcode & " Or (iif((" & Cn_product_Reverse & ")<>Null,(" & Cn_product_Reverse & "),0) > (0)) And (iif((" & Cn_product & ")<>Null,(" & Cn_product & "),0) > (0)) And (iif((" & StockStr & ")<>Null,(" & StockStr & "),0) > (0)) And (iif(Sum(Stock.Quantity)<>null,Sum(Stock.Quantity),1)) <= (0) And Val(Product.Company) In (" & cr & ")" ' StockStr
                    End If
                    If Instr_Pcode = "" Then
                        Instr_Pcode = "(iif((" & Cn_product_Reverse & ")<>Null,(" & Cn_product_Reverse & "),0) > (0)) And (iif((" & Cn_product & ")<>Null,(" & Cn_product & "),0) > (0)) And (iif((" & Instr_CurBName & ")<>Null,(" & Instr_CurBName & "),0) > (0)) And (iif(Sum(Stock.Quantity)<>null,Sum(Stock.Quantity),1)) <= (0) And Val(Product.Company) In (" & cr & ")"
                    Else
                        Instr_Pcode = Instr_Pcode & " Or (iif((" & Cn_product_Reverse & ")<>Null,(" & Cn_product_Reverse & "),0) > (0)) And (iif((" & Cn_product & ")<>Null,(" & Cn_product & "),0) > (0)) And (iif((" & Instr_CurBName & ")<>Null,(" & Instr_CurBName & "),0) > (0)) And (iif(Sum(Stock.Quantity)<>null,Sum(Stock.Quantity),1)) <= (0) And Val(Product.Company) In (" & cr & ")"
                    End If
                End If
                ' Check8 uses Text15 as a stock ceiling. With Text15 = 10, stock 4 qualifies,
                ' while stock 0 or 10 does not, since the stock must be above 0 and below 10.
                If FrmOrd.Check8.Checked = True And Val(FrmOrd.Text15.Text) > 0 Then
                    If Instr_Pcode = "" Then
                        Instr_Pcode = "(iif((" & Cn_product_Reverse & ")<>Null,(" & Cn_product_Reverse & "),0) > (0)) And (iif((" & Cn_product & ")<>Null,(" & Cn_product & "),0) > (0)) And (iif(Sum(Stock.Quantity)<>null,Sum(Stock.Quantity),0)) < (" & Val(FrmOrd.Text15.Text) & ") And (iif(Sum(Stock.Quantity)<>null,Sum(Stock.Quantity),0)) > (0) And Val(Product.Company) In (" & cr & ")"
                    Else
                        Instr_Pcode = Instr_Pcode & " Or (iif((" & Cn_product_Reverse & ")<>Null,(" & Cn_product_Reverse & "),0) > (0)) And (iif((" & Cn_product & ")<>Null,(" & Cn_product & "),0) > (0)) And (iif(Sum(Stock.Quantity)<>null,Sum(Stock.Quantity),0)) < (" & Val(FrmOrd.Text15.Text) & ") And (iif(Sum(Stock.Quantity)<>null,Sum(Stock.Quantity),0)) > (0) And Val(Product.Company) In (" & cr & ")"
                    End If
                End If
            Else
                ' Same criteria groups as above, but without the company filter, because no
                ' companies were listed.
                If FrmOrd.Check3.Checked = True Then
                    If Instr_Pcode = "" Then
                        Instr_Pcode = "(iif((" & Cn_product_Reverse & ")<>Null,(" & Cn_product_Reverse & "),0) > (0)) And (iif((" & Cn_product & ")<>Null,(" & Cn_product & "),0) > (0)) And (iif(Product.Minimum=0,Product.Maximum,Product.Minimum) > (0)) And (iif(Product.Minimum=0,Product.Maximum,Product.Minimum) > (iif(Sum(Stock.Quantity)<>null,Sum(Stock.Quantity),0)))"
                    Else
                        Instr_Pcode = Instr_Pcode & " Or (iif((" & Cn_product_Reverse & ")<>Null,(" & Cn_product_Reverse & "),0) > (0)) And (iif((" & Cn_product & ")<>Null,(" & Cn_product & "),0) > (0)) And (iif(Product.Minimum=0,Product.Maximum,Product.Minimum) > (0)) And (iif(Product.Minimum=0,Product.Maximum,Product.Minimum) > (iif(Sum(Stock.Quantity)<>null,Sum(Stock.Quantity),0)))"
                    End If
                End If
                If FrmOrd.Check4.Checked = True Then
                    If Instr_Pcode = "" Then
                        Instr_Pcode = "(iif((" & OrdgInstr_ToutQty_GenQty & ")<>Null,(" & OrdgInstr_ToutQty_GenQty & "),0) > (0))"
                    Else
                        Instr_Pcode = Instr_Pcode & " Or (iif((" & OrdgInstr_ToutQty_GenQty & ")<>Null,(" & OrdgInstr_ToutQty_GenQty & "),0) > (0))"
                    End If
                End If
                If FrmOrd.Check5.Checked = True Then
                    If Replace(FrmOrd.MaskEdBox2.Text, " ", "") <> "//" And Val(FrmOrd.Text3.Text) > 0 And Val(FrmOrd.Text4.Text) > 0 Then
                        If Instr_Pcode = "" Then
                            Instr_Pcode = "(iif((" & Cn_product_Reverse & ")<>Null,(" & Cn_product_Reverse & "),0) > (0)) And (iif((" & Cn_product & ")<>Null,(" & Cn_product & "),0) > (0)) And (iif((" & CurBName & ")<>Null,(" & CurBName & "),0) > (0))" ' CurBName
                        Else
                            Instr_Pcode = Instr_Pcode & " Or (iif((" & Cn_product_Reverse & ")<>Null,(" & Cn_product_Reverse & "),0) > (0)) And (iif((" & Cn_product & ")<>Null,(" & Cn_product & "),0) > (0)) And (iif((" & CurBName & ")<>Null,(" & CurBName & "),0) > (0))" ' CurBName
                        End If
                        If Instr_Pcode = "" Then
                            Instr_Pcode = "(iif((" & Cn_product_Reverse & ")<>Null,(" & Cn_product_Reverse & "),0) > (0)) And (iif((" & Cn_product & ")<>Null,(" & Cn_product & "),0) > (0)) And (iif((" & Instr_ToutQty2 & ")<>Null,(" & Instr_ToutQty2 & "),0) > (0))"
                        Else
                            Instr_Pcode = Instr_Pcode & " Or (iif((" & Cn_product_Reverse & ")<>Null,(" & Cn_product_Reverse & "),0) > (0)) And (iif((" & Cn_product & ")<>Null,(" & Cn_product & "),0) > (0)) And (iif((" & Instr_ToutQty2 & ")<>Null,(" & Instr_ToutQty2 & "),0) > (0))"
                        End If
                    End If
                End If
                If FrmOrd.Check6.Checked = True Then
                    If Instr_Pcode = "" Then
                        Instr_Pcode = "(iif((" & Cn_product_Reverse & ")<>Null,(" & Cn_product_Reverse & "),0) > (0)) And (iif((" & Cn_product & ")<>Null,(" & Cn_product & "),0) > (0)) And (iif((" & StockStr & ")<>Null,(" & StockStr & "),0) > (0)) And (iif(Sum(Stock.Quantity)<>null,Sum(Stock.Quantity),1)) <= (0)" ' StockStr
                    Else
                        Instr_Pcode = Instr_Pcode & " Or (iif((" & Cn_product_Reverse & ")<>Null,(" & Cn_product_Reverse & "),0) > (0)) And (iif((" & Cn_product & ")<>Null,(" & Cn_product & "),0) > (0)) And (iif((" & StockStr & ")<>Null,(" & StockStr & "),0) > (0)) And (iif(Sum(Stock.Quantity)<>null,Sum(Stock.Quantity),1)) <= (0)" ' StockStr
                    End If
                    If Instr_Pcode = "" Then
                        Instr_Pcode = "(iif((" & Cn_product_Reverse & ")<>Null,(" & Cn_product_Reverse & "),0) > (0)) And (iif((" & Cn_product & ")<>Null,(" & Cn_product & "),0) > (0)) And (iif((" & Instr_CurBName & ")<>Null,(" & Instr_CurBName & "),0) > (0)) And (iif(Sum(Stock.Quantity)<>null,Sum(Stock.Quantity),1)) <= (0)"
                    Else
                        Instr_Pcode = Instr_Pcode & " Or (iif((" & Cn_product_Reverse & ")<>Null,(" & Cn_product_Reverse & "),0) > (0)) And (iif((" & Cn_product & ")<>Null,(" & Cn_product & "),0) > (0)) And (iif((" & Instr_CurBName & ")<>Null,(" & Instr_CurBName & "),0) > (0)) And (iif(Sum(Stock.Quantity)<>null,Sum(Stock.Quantity),1)) <= (0)"
                    End If
                End If
                If FrmOrd.Check8.Checked = True And Val(FrmOrd.Text15.Text) > 0 Then
                    If Instr_Pcode = "" Then
                        Instr_Pcode = "(iif((" & Cn_product_Reverse & ")<>Null,(" & Cn_product_Reverse & "),0) > (0)) And (iif((" & Cn_product & ")<>Null,(" & Cn_product & "),0) > (0)) And (iif(Sum(Stock.Quantity)<>null,Sum(Stock.Quantity),0)) < (" & Val(FrmOrd.Text15.Text) & ") And (IIf(Sum(Stock.Quantity) <> Null, Sum(Stock.Quantity), 0)) > (0)"
                    Else
                        Instr_Pcode = Instr_Pcode & " Or (iif((" & Cn_product_Reverse & ")<>Null,(" & Cn_product_Reverse & "),0) > (0)) And (iif((" & Cn_product & ")<>Null,(" & Cn_product & "),0) > (0)) And (iif(Sum(Stock.Quantity)<>null,Sum(Stock.Quantity),0)) < (" & Val(FrmOrd.Text15.Text) & ") And (IIf(Sum(Stock.Quantity) <> Null, Sum(Stock.Quantity), 0)) > (0)"
                    End If
                End If
            End If
            ' Best purchase margin for the product, as a percentage of MRP, over lines with a
            ' positive MRP. For example, MRP 100 with net rate 70 gives 30.
            PurMaxMargin = "Select Max((Purchasedetail.mrp - Purchasedetail.Netrate)/Purchasedetail.mrp*100) From Purchasedetail Where Purchasedetail.Pno1 = Product.pno1 And Purchasedetail.mrp > (0) And Purchasedetail.mrp is not null And Purchasedetail.Netrate is not null" ' /*purchase*/
            ' Returns party name, party code and margin joined by '::' for the purchase line whose
            ' margin equals that maximum. The third part is the margin when MRP exceeds net rate,
            ' otherwise the net rate itself.
            p1 = "Select Last(Party.Pname) + '::' + Ltrim(Rtrim(Str(Last(Party.Pcode)))) + '::' + Str(iif((Last(Purchasedetail.mrp) - Last(Purchasedetail.Netrate))>0,((Last(Purchasedetail.mrp) - Last(Purchasedetail.Netrate))/Last(Purchasedetail.mrp)*100),Last(Purchasedetail.Netrate))) From (Purchase Inner Join Purchasedetail On Purchase.Sno = Purchasedetail.Sno) Inner Join Party On Purchase.Pcode = Party.Pcode Where Purchasedetail.Pno1 = Product.pno1 And iif((Purchasedetail.mrp - Purchasedetail.Netrate)>0,((Purchasedetail.mrp - Purchasedetail.Netrate)/Purchasedetail.mrp*100),Purchasedetail.Netrate) = (" & PurMaxMargin & ") And Purchasedetail.mrp > (0) And Purchasedetail.Netrate >(0) And Purchasedetail.mrp is not null And Purchasedetail.Netrate is not null And Purchase.Pcode is Not null" '/*purchase*/
            ' For lines with MRP zero or below, the lowest net rate is used instead of a margin.
            Instr_Mrp2 = "Select Min(Purchasedetail.Netrate) From Purchasedetail Where Purchasedetail.Pno1 = Product.pno1 And Purchasedetail.mrp <= (0) And Purchasedetail.mrp is not null And Purchasedetail.Netrate is not null" '/*purchase*/
            ' Party name, code and net rate ('::'-joined) for the purchase line carrying that
            ' lowest rate; it is used only when p1 gives no value.
            Instr_Pno1 = "Select Last(Party.Pname) + '::' + Ltrim(Rtrim(Str(Last(Party.Pcode)))) + '::' + Str(Last(Purchasedetail.Netrate)) From (Purchase Inner Join Purchasedetail On Purchase.Sno = Purchasedetail.Sno) Inner Join Party On Purchase.Pcode = Party.Pcode Where Purchasedetail.Pno1 = Product.pno1 And Purchasedetail.Netrate = (" & Instr_Mrp2 & ") And Purchasedetail.mrp <= (0) And Purchasedetail.mrp is not null And Purchasedetail.Netrate is not null And Purchase.Pcode is Not null"  ' /*purchase*/
            ' p2 becomes the Spl2 column: the margin-based string from p1, with Instr_Pno1 as the
            ' iif's other branch.
            p2 = "iif((" & p1 & ")<>null,(" & p1 & "),(" & Instr_Pno1 & "))" ' p1,Instr_Pno1
            ' Transfer-in counterpart of PurMaxMargin, using posted transfer-ins with positive
            ' MRP. When no line has MRP above net rate, it yields the minimum net rate instead.
            TinMaxMargin = "Select iif(Max(Transferindetail.mrp - Transferindetail.Netrate)>0,Max((Transferindetail.mrp - Transferindetail.Netrate)/Transferindetail.mrp*100),Min(Transferindetail.Netrate)) From Transferin INNER JOIN Transferindetail On Transferin.Sno = Transferindetail.Sno Where Transferin.postinginreport = True And Transferindetail.mrp > (0) And Transferindetail.Pno1 = Product.pno1 And Transferindetail.mrp is not null And Transferindetail.Netrate is not null"
            ' Party, code and margin-or-rate for the transfer-in line that matches TinMaxMargin,
            ' in the same name::code::value layout as p1.
            p3 = "Select Last(Party.Pname) + '::' + Ltrim(Rtrim(Str(Last(Party.Pcode)))) + '::' + Str(iif((Last(Transferindetail.mrp) - Last(Transferindetail.Netrate))>0,((Last(Transferindetail.mrp) - Last(Transferindetail.Netrate))/Last(Transferindetail.mrp)*100),Last(Transferindetail.Netrate))) From (Transferin Inner Join Transferindetail On Transferin.Sno = Transferindetail.Sno) Inner Join Party On Transferin.Pcode = Party.Pcode Where Transferin.postinginreport = True And Transferindetail.Pno1 = Product.pno1 And iif((Transferindetail.mrp - Transferindetail.Netrate)>0,((Transferindetail.mrp - Transferindetail.Netrate)/Transferindetail.mrp*100),Transferindetail.Netrate) = (" & TinMaxMargin & ") And Transferindetail.mrp > (0) And Transferindetail.mrp is not null And Transferindetail.Netrate is not null And Transferin.Pcode is not null"
            TinMinRate = "Select Min(Transferindetail.Netrate) From Transferin INNER JOIN Transferindetail On Transferin.Sno = Transferindetail.Sno Where Transferin.postinginreport = True And Transferindetail.mrp <= (0) And Transferindetail.Pno1 = Product.pno1 And Transferindetail.mrp is not null And Transferindetail.Netrate is not null"
            TinMinRateParty = "Select Last(Party.Pname) + '::' + Ltrim(Rtrim(Str(Last(Party.Pcode)))) + '::' + Str(Last(Transferindetail.Netrate)) From (Transferin Inner Join Transferindetail On Transferin.Sno = Transferindetail.Sno) Inner Join Party On Transferin.Pcode = Party.Pcode Where Transferin.postinginreport = True And Transferindetail.Pno1 = Product.pno1 And Transferindetail.Netrate = (" & TinMinRate & ") And Transferindetail.mrp <= (0) And Transferindetail.mrp is not null And Transferindetail.Netrate is not null And Transferin.Pcode is not null"
            ' p4 becomes the Spl2A column, built from p3 and TinMinRateParty the same way p2 is
            ' built from p1 and Instr_Pno1. The grid code compares its value with Spl2's to choose
            ' the best supplier.
            p4 = "iif((" & p3 & ")<>null,(" & p3 & "),(" & TinMinRateParty & "))"
            ' Latest purchase date for the product, formatted as dd/mm/yyyy text. p5 compares each
            ' line's date formatted the same way, so the match is by calendar day.
            PurLastDate = "Select Format(Max(Purchase.Sdate),'dd/mm/yyyy') From Purchase Inner Join Purchasedetail On Purchase.Sno = Purchasedetail.Sno Where Purchasedetail.Pno1 = Product.pno1" ' /*purchase*/
            ' p5 (the Spl3 column) returns party name, code and that last purchase date, joined by
            ' '::'.
            p5 = "Select Last(Party.Pname) + '::' + Ltrim(Rtrim(Str(Last(Party.Pcode)))) + '::' + Format(Last(Purchase.Sdate),'dd/mm/yyyy') From (Purchase Inner Join Purchasedetail On Purchase.Sno = Purchasedetail.Sno) Inner Join Party On Purchase.Pcode = Party.Pcode Where Purchasedetail.Pno1 = Product.pno1 And Format(Purchase.Sdate,'dd/mm/yyyy') = (" & PurLastDate & ") And Purchase.Pcode is Not null" '/*purchase*/
            TinLastDate = "Select Format(Max(Transferin.Sdate),'dd/mm/yyyy') From Transferin Inner Join Transferindetail On Transferin.Sno = Transferindetail.Sno Where Transferin.postinginreport = True And Transferindetail.Pno1 = Product.pno1"
            ' p6 (the Spl3A column) gives the same name::code::date triple for the latest posted
            ' transfer-in.
            p6 = "Select Last(Party.Pname) + '::' + Ltrim(Rtrim(Str(Last(Party.Pcode)))) + '::' + Format(Last(Transferin.Sdate),'dd/mm/yyyy') From (Transferin Inner Join Transferindetail On Transferin.Sno = Transferindetail.Sno) Inner Join Party On Transferin.Pcode = Party.Pcode Where Transferin.postinginreport = True And Transferindetail.Pno1 = Product.pno1 And Format(Transferin.Sdate,'dd/mm/yyyy') = (" & TinLastDate & ") And Transferin.Pcode is not null"
            ' Spl1 column: the first party linked through ProdSupplier to either this product or
            ' its company, as name::code.
            ProdSupplierStr = "Select First(Party.Pname) + '::' + Str(First(Party.Pcode)) From ProdSupplier INNER JOIN Party On Prodsupplier.Pcode = Party.Pcode Where Prodsupplier.Pno1 = Product.Pno1 Or Prodsupplier.Company = Product.Company" ' /*purchase*/
            ' If no criterion was ticked, or the ticked ones were skipped, Instr_Pcode is empty,
            ' no query runs and the grid gets no new rows.
            If Instr_Pcode.Trim <> "" Then
                ' Four SELECT variants. Check4 decides whether OrdGQty is the pending-order
                ' subquery or the literal '0'. Valid Check5 inputs decide the same for SaleQty and
                ' ToutQty. StripQty and TabQty are always 0. Packing is built as "pack1 X pack2"
                ' with spaces trimmed from Str's output.
                If FrmOrd.Check4.Checked = True Then
                    If FrmOrd.Check5.Checked = True And Replace(FrmOrd.MaskEdBox2.Text, " ", "") <> "//" And Val(FrmOrd.Text3.Text) > 0 And Val(FrmOrd.Text4.Text) > 0 Then
                        ' GROUP BY covers every non-aggregated product and party column, so
                        ' Sum(Stock.Quantity) and the HAVING subqueries run once per product.
                        ' Products without stock rows still appear through the LEFT JOIN.
                        PurOrderStr = "SELECT product.pno as pno,product.pno1 As Pno1,product.pname As Product,Ltrim(rtrim(Str(product.pack1))) + ' X ' + ltrim(Rtrim(Str(product.pack2))) As Packing,party.pname As Company,product.minimum As MinQty,product.maximum As MaxQty,0 As StripQty,0 As TabQty,Sum(Stock.Quantity) As CurQty,(" & ProdSupplierStr & ") AS Spl1,(" & p2 & ") AS Spl2,(" & p4 & ") AS Spl2A,(" & p5 & ") AS Spl3,(" & p6 & ") AS Spl3A," & Instr_Prate1 & " AS Prate,Last(Stock.mrp) AS Mrp,product.PURCHASETAX As Ptax,(" & ToutQtyGenStr & ") As SaleQty,(" & Instr_min_max_num4 & ") As OrdGQty,(" & ToutQtyGenStr2 & ") As ToutQty  FROM (product LEFT JOIN party ON product.company = party.pcode) LEFT JOIN Stock On Product.Pno1 = Stock.Pno1  GROUP BY product.pno, product.pno1,Product.Company, product.pname,product.pack1, product.pack2, party.pname, product.minimum, product.maximum, product.PURCHASETAX Having " & Instr_Pcode & ""
                    Else
                        PurOrderStr = "SELECT product.pno as pno,product.company As pp,product.pno1 As Pno1,product.pname As Product,Ltrim(rtrim(Str(product.pack1))) + ' X ' + ltrim(Rtrim(Str(product.pack2))) As Packing,party.pname As Company,product.minimum As MinQty,product.maximum As MaxQty,0 As StripQty,0 As TabQty,Sum(Stock.Quantity) As CurQty,(" & ProdSupplierStr & ") AS Spl1,(" & p2 & ") AS Spl2,(" & p4 & ") AS Spl2A,(" & p5 & ") AS Spl3,(" & p6 & ") AS Spl3A," & Instr_Prate1 & " AS Prate,Last(Stock.mrp) AS Mrp,product.PURCHASETAX As Ptax,'0' As SaleQty,(" & Instr_min_max_num4 & ") As OrdGQty,'0' As ToutQty  FROM (product LEFT JOIN party ON product.company = party.pcode) LEFT JOIN Stock On Product.Pno1 = Stock.Pno1  GROUP BY product.pno,product.pno1,Product.Company, product.pname,product.pack1, product.pack2, party.pname, product.minimum, product.maximum, product.PURCHASETAX Having " & Instr_Pcode & ""
                    End If
                Else
                    If FrmOrd.Check5.Checked = True And Replace(FrmOrd.MaskEdBox2.Text, " ", "") <> "//" And Val(FrmOrd.Text3.Text) > 0 And Val(FrmOrd.Text4.Text) > 0 Then
                        PurOrderStr = "SELECT product.pno as pno,product.pno1 As Pno1,product.pname As Product,Ltrim(rtrim(Str(product.pack1))) + ' X ' + ltrim(Rtrim(Str(product.pack2))) As Packing,party.pname As Company,product.minimum As MinQty,product.maximum As MaxQty,0 As StripQty,0 As TabQty,Sum(Stock.Quantity) As CurQty,(" & ProdSupplierStr & ") AS Spl1,(" & p2 & ") AS Spl2,(" & p4 & ") AS Spl2A,(" & p5 & ") AS Spl3,(" & p6 & ") AS Spl3A," & Instr_Prate1 & " AS Prate,Last(Stock.mrp) AS Mrp,product.PURCHASETAX As Ptax,(" & ToutQtyGenStr & ") As SaleQty,'0' As OrdGQty,(" & ToutQtyGenStr2 & ") As ToutQty  FROM (product LEFT JOIN party ON product.company = party.pcode) LEFT JOIN Stock On Product.Pno1 = Stock.Pno1  GROUP BY product.pno,product.pno1,Product.Company,product.pname,product.pack1, product.pack2, party.pname, product.minimum, product.maximum, product.PURCHASETAX Having " & Instr_Pcode & ""
                    Else
                        PurOrderStr = "SELECT product.pno as pno, product.pno1 As Pno1,product.pname As Product,Ltrim(rtrim(Str(product.pack1))) + ' X ' + ltrim(Rtrim(Str(product.pack2))) As Packing,party.pname As Company,product.minimum As MinQty,product.maximum As MaxQty,0 As StripQty,0 As TabQty,Sum(Stock.Quantity) As CurQty,(" & ProdSupplierStr & ") AS Spl1,(" & p2 & ") AS Spl2,(" & p4 & ") AS Spl2A,(" & p5 & ") AS Spl3,(" & p6 & ") AS Spl3A," & Instr_Prate1 & " AS Prate,Last(Stock.mrp) AS Mrp,product.PURCHASETAX As Ptax,'0' As SaleQty,'0' As OrdGQty,'0' As ToutQty  FROM (product LEFT JOIN party ON product.company = party.pcode) LEFT JOIN Stock On Product.Pno1 = Stock.Pno1  GROUP BY product.pno,product.pno1,Product.Company, product.pname,product.pack1, product.pack2, party.pname,Product.Company, product.minimum, product.maximum, product.PURCHASETAX Having " & Instr_Pcode & ""
                    End If
                End If
            End If
            If PurOrderStr.Trim <> "" Then
                ' Sorting by product name fixes the order in which rows are appended to the grid.
                PurOrd = PurOrderStr & " Order By Product.pname"
                ' Drops any open recordset before reopening; rs11 was created empty earlier, so on
                ' the normal path there is nothing to close.
                If Not rs11 Is Nothing Then If rs11.State = 1 Then rs11.Close()
                rs11 = New ADODB.Recordset
                ' The static cursor is what makes RecordCount return the real row count used by
                ' the Pl > 0 guard.
                rs11.Open(PurOrd, pms.G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
                Pl = rs11.RecordCount
                If Pl > 0 Then
                    Do Until rs11.EOF
                        ' Each numeric field maps null or empty to 0. Otherwise the value is
                        ' formatted to at most four decimals and converted back, so 12.345678
                        ' becomes 12.3457.
                        If Not IsDBNull(rs11.Fields("SaleQty").Value) Then
                            If ((rs11.Fields("SaleQty").Value).ToString) <> "" Then
                                SaleQty = (Format(Val(rs11.Fields("SaleQty").Value), "########0.00##"))
                            Else
                                SaleQty = 0
                            End If
                        Else
                            SaleQty = 0
                        End If
                        If Not IsDBNull(rs11.Fields("ToutQty").Value) Then
                            If ((rs11.Fields("ToutQty").Value).ToString) <> "" Then
                                ToutQty = (Format(Val(rs11.Fields("ToutQty").Value), "########0.00##"))
                            Else
                                ToutQty = 0
                            End If
                        Else
                            ToutQty = 0
                        End If
                        ' CurQty is Sum(Stock.Quantity), which is null for a product with no stock
                        ' rows; that case becomes 0 here.
                        If Not IsDBNull(rs11.Fields("CurQty").Value) Then
                            If ((rs11.Fields("CurQty").Value).ToString) <> "" Then
                                CurQty = (Format(Val(rs11.Fields("CurQty").Value), "########0.00##"))
                            Else
                                CurQty = 0
                            End If
                        Else
                            CurQty = 0
                        End If
                        If Not IsDBNull(rs11.Fields("Packing").Value) Then
                            If ((rs11.Fields("Packing").Value).ToString) <> "" Then
                                PackStr = rs11.Fields("Packing").Value
                            Else
                                PackStr = ""
                            End If
                        Else
                            PackStr = ""
                        End If
                        ' OrdGQty is taken as it comes without the rounding used for the other
                        ' quantities; the literal '0' column becomes 0.
                        If Not IsDBNull(rs11.Fields("OrdGQty").Value) Then
                            If ((rs11.Fields("OrdGQty").Value).ToString) <> "" Then
                                OrdGQty = rs11.Fields("OrdGQty").Value
                            Else
                                OrdGQty = 0
                            End If
                        Else
                            OrdGQty = 0
                        End If
                        ' Turns the window's sales plus transfer-outs into the quantity needed for
                        ' Text4 units: total / Text3 days × Text4. For example, 60 sold over 30
                        ' days with Text4 = 15 gives 30.00. The division runs only when the total
                        ' is positive. That needs the Check5 subqueries, whose inputs already
                        ' require Text3 > 0.
                        SaleCalQtyAMonth = Val(SaleQty) + Val(ToutQty)
                        If Val(SaleCalQtyAMonth) > 0 Then
                            SaleCalQtyAMonth = Val(SaleCalQtyAMonth) / Val(FrmOrd.Text3.Text) * Val(FrmOrd.Text4.Text)
                            SaleCalQtyAMonth = Format(Val(SaleCalQtyAMonth), "########0.00")
                        End If
                        ' A product gets a row only when it has no sales projection or when the
                        ' projection exceeds current stock. With a projection of 30, stock 40 is
                        ' skipped and stock 20 is listed.
                        If Val(SaleCalQtyAMonth) = 0 Or Val(SaleCalQtyAMonth) > Val(CurQty) Then
                            ' The row is appended at index Rows, then Rows grows by one. RowData
                            ' holds Pno1 so later code can find the product behind the row.
                            df = FrmOrd.MSHFlexGrid1.Rows
                            FrmOrd.MSHFlexGrid1.Rows = (df + 1)
                            FrmOrd.MSHFlexGrid1.RowData(df) = (rs11.Fields("Pno1").Value)
                            FrmOrd.MSHFlexGrid1.TextMatrix(df, 0) = (rs11.Fields("Product").Value)
                            FrmOrd.MSHFlexGrid1.TextMatrix(df, 1) = (rs11.Fields("MinQty").Value)
                            FrmOrd.MSHFlexGrid1.TextMatrix(df, 2) = (rs11.Fields("MaxQty").Value)
                            ' Packing text "10 X 15" splits on X into 10 and 15, giving PackQty
                            ' 150.
                            PackArr = Split(PackStr, "X")
                            nd = (Val(PackArr(0)))
                            kl = (Val(PackArr(1)))
                            PackQty = (Val(nd) * Val(kl))
                            ' ToutQtyGenStr and ToutQtyGenStr2 are reused here as scratch; the SQL
                            ' built from them is already in PurOrderStr.
                            ToutQtyGenStr = (0)
                            ToutQtyGenStr2 = (0)
                            If Val(LooseQty) >= Val(PackQty) Then
                                If Val(PackQty) > 0 Then
                                    ToutQtyGenStr = (Val(LooseQty) / Val(PackQty))
                                    ToutQtyGenStr = (Fix(Val(ToutQtyGenStr)))
                                    BoxQty = Val(BoxQty) + Val(ToutQtyGenStr)
                                    LooseQty = Val(LooseQty) Mod Val(PackQty)
                                    LooseQty = (Fix(Val(LooseQty)))
                                End If
                            End If
                            BoxQty = (Format(Val(BoxQty), "########0;{########0}"))
                            LooseQty = (Format(Val(LooseQty), "########0;{########0}"))

                            ' Column 3 holds current stock; the min/max and Check8 figures below
                            ' read it back from the grid.
                            FrmOrd.MSHFlexGrid1.TextMatrix(df, 3) = CurQty
                            ' Under Check3, the min/max shortfall is Maximum minus stock, or
                            ' Minimum minus stock when Maximum is 0. For example, Min 10, Max 50
                            ' and stock 20 give 30. Without Check3, the shortfall is 0.
                            If FrmOrd.Check3.Checked = True Then
                                If Val(FrmOrd.MSHFlexGrid1.TextMatrix(df, 2)) > 0 Then
                                    SaleRateForEmpty = Val(FrmOrd.MSHFlexGrid1.TextMatrix(df, 2)) - Val(FrmOrd.MSHFlexGrid1.TextMatrix(df, 3))
                                Else
                                    SaleRateForEmpty = Val(FrmOrd.MSHFlexGrid1.TextMatrix(df, 1)) - Val(FrmOrd.MSHFlexGrid1.TextMatrix(df, 3))
                                End If
                            Else
                                SaleRateForEmpty = (0)
                            End If
                            ' Check8's shortfall is the Text15 ceiling minus stock. When Check8 is
                            ' unticked, SK_minQty keeps its starting 0.
                            If FrmOrd.Check8.Checked = True Then
                                SK_minQty = Val(FrmOrd.Text15.Text) - Val(FrmOrd.MSHFlexGrid1.TextMatrix(df, 3))
                            End If
                            ' The order quantity is the largest of the min/max shortfall, the
                            ' sales projection, pending order quantity and the Check8 shortfall,
                            ' and TypeOfOrder names the winner. A tie between min/max and sales
                            ' goes to sales. Pending and Check8 quantities must be strictly larger
                            ' to take over.
                            If Val(SaleRateForEmpty) > Val(SaleCalQtyAMonth) Then
                                Doc = Val(SaleRateForEmpty)
                                TypeOfOrder = "BY MIN/MAX"
                            Else
                                Doc = Val(SaleCalQtyAMonth)
                                TypeOfOrder = "BY SALES"
                            End If
                            If Val(OrdGQty) > Val(Doc) Then
                                Doc = Val(OrdGQty)
                                TypeOfOrder = "BY DAILY WANTING"
                            End If
                            If Val(SK_minQty) > Val(Doc) Then
                                Doc = Val(SK_minQty)
                                TypeOfOrder = "BY STOCK(MIN QTY)"
                            End If
                            ' Rounds up to a whole unit. 12.3 gives Fix 12 and becomes 13, while
                            ' 12.0 stays 12. Negative values only lose their fraction, so -2.5
                            ' becomes -2.
                            DocFix = Fix(Val(Doc))
                            If Val(Doc) > Val(DocFix) Then
                                Doc = Val(DocFix) + 1
                            Else
                                Doc = Val(DocFix)
                            End If
                            ' If nothing positive was chosen, the quantity falls back to Maximum
                            ' (or Minimum when Maximum is 0) minus stock. The label is BY STOCK
                            ' only when Check6 is ticked and Check3 is not.
                            If Val(Doc) <= 0 Then
                                If Val(FrmOrd.MSHFlexGrid1.TextMatrix(df, 2)) > 0 Then
                                    Doc = Val(FrmOrd.MSHFlexGrid1.TextMatrix(df, 2)) - Val(FrmOrd.MSHFlexGrid1.TextMatrix(df, 3))
                                Else
                                    Doc = Val(FrmOrd.MSHFlexGrid1.TextMatrix(df, 1)) - Val(FrmOrd.MSHFlexGrid1.TextMatrix(df, 3))
                                End If
                                If FrmOrd.Check6.Checked = True Then
                                    If FrmOrd.Check3.Checked = False Then
                                        TypeOfOrder = "BY STOCK"
                                    Else
                                        TypeOfOrder = "BY MIN/MAX"
                                    End If
                                Else
                                    TypeOfOrder = "BY MIN/MAX"
                                End If
                            End If
                            ' A fallback that is still negative, for example stock above the
                            ' maximum, is clamped to 0 before display.
                            If Val(Doc) < 0 Then Doc = 0
                            ' Supplier working values are cleared for every row. A product whose
                            ' supplier strings are empty then shows blanks rather than the
                            ' previous product's suppliers.
                            Spl1Name = ""
                            Spl1Code = ""
                            BestSupName = ""
                            BestSupCode = ""
                            LastSupName = ""
                            LastSupCode = ""
                            ResetNum2 = 5
                            ResetNum1 = 5
                            Bname = ""
                            Bcode = ""
                            Spl2Rate = 0
                            Spl2AName = ""
                            Spl2ACode = ""
                            Spl2ARate = 0
                            Spl1c = ""
                            Spl1d = ""
                            Spl2c = ""
                            Spl2d = ""
                            Spl3c = ""
                            Spl3d = ""
                            ' Column 4 holds the order quantity; column 18 below multiplies it by
                            ' the packing.
                            FrmOrd.MSHFlexGrid1.TextMatrix(df, 4) = (Val(Doc))
                            If Not IsDBNull(rs11.Fields("Spl1").Value) Then
                                If ((rs11.Fields("Spl1").Value).ToString) <> "" Then
                                    Spl1 = (rs11.Fields("Spl1").Value)
                                Else
                                    Spl1 = ""
                                End If
                            Else
                                Spl1 = ""
                            End If
                            If Not IsDBNull(rs11.Fields("Spl2").Value) Then
                                If ((rs11.Fields("Spl2").Value).ToString) <> "" Then
                                    Spl2 = (rs11.Fields("Spl2").Value)
                                Else
                                    Spl2 = ""
                                End If
                            Else
                                Spl2 = ""
                            End If
                            If Not IsDBNull(rs11.Fields("Spl2A").Value) Then
                                If ((rs11.Fields("Spl2A").Value).ToString) <> "" Then
                                    Spl2A = (rs11.Fields("Spl2A").Value)
                                Else
                                    Spl2A = ""
                                End If
                            Else
                                Spl2A = ""
                            End If
                            ' Spl1 has the form name::code. The code goes to column 26 unless
                            ' Text2 overrides it.
                            If Spl1.Trim <> "" Then
                                str1 = Split(Spl1, "::")
                                Spl1Name = str1(0)
                                Spl1Code = str1(1)
                            End If
                            Dim Spl2Str() As String
                            ' Spl2 is name::code::value, where value is the best purchase margin
                            ' or the fallback net rate. The string is converted to Double on
                            ' assignment, which works because this file uses Option Strict Off.
                            If Spl2.Trim <> "" Then
                                Spl2Str = Split(Spl2, "::")
                                Bname = Spl2Str(0)
                                Bcode = Spl2Str(1)
                                Spl2Rate = (Spl2Str(2))
                            End If
                            Spl2Str = Nothing
                            If Spl2A.Trim <> "" Then
                                Spl2AStr = Split(Spl2A, "::")
                                Spl2AName = Spl2AStr(0)
                                Spl2ACode = Spl2AStr(1)
                                Spl2ARate = (Spl2AStr(2))
                            End If
                            ' The best supplier is whichever of the purchase (Spl2) and
                            ' transfer-in (Spl2A) sides has the higher value; a tie goes to the
                            ' purchase side. If the winning side has no name, BestSupName stays
                            ' empty.
                            If Val(Spl2Rate) >= Val(Spl2ARate) Then
                                If Bname.Trim <> "" Then
                                    BestSupName = Bname
                                    BestSupCode = Bcode
                                End If
                            Else
                                If Spl2AName.Trim <> "" Then
                                    BestSupName = Spl2AName
                                    BestSupCode = Spl2ACode
                                End If
                            End If
                            ' Spl3 and Spl3A carry name::code::date for the last purchase and last
                            ' transfer-in. Empty or null values leave their parts blank.
                            If Not IsDBNull(rs11.Fields("Spl3")) Then
                                If ((rs11.Fields("Spl3").Value).ToString) <> "" Then
                                    Spl3 = (rs11.Fields("Spl3").Value)
                                Else
                                    Spl3 = ""
                                End If
                            Else
                                Spl3 = ""
                            End If
                            If Not IsDBNull(rs11.Fields("Spl3A").Value) Then
                                If ((rs11.Fields("Spl3A").Value).ToString) <> "" Then
                                    Spl3A = (rs11.Fields("Spl3A").Value)
                                Else
                                    Spl3A = ""
                                End If
                            Else
                                Spl3A = ""
                            End If
                            ' From Spl3, Spl1c gets the name, Spl1d the code and Spl2c the
                            ' dd/mm/yyyy date. From Spl3A, Spl2d, Spl3c and Spl3d get the same
                            ' three parts. The names are crossed, so keep the mapping when
                            ' editing.
                            If Spl3.Trim <> "" Then
                                Spl3Str = Split(Spl3, "::")
                                Spl1c = Spl3Str(0)
                                Spl1d = Spl3Str(1)
                                Spl2c = Spl3Str(2)
                            End If
                            Dim Spl3AStr() As String
                            If Spl3A.Trim <> "" Then
                                Spl3AStr = Split(Spl3A, "::")
                                Spl2d = Spl3AStr(0)
                                Spl3c = Spl3AStr(1)
                                Spl3d = Spl3AStr(2)
                            End If
                            Spl3AStr = Nothing
                            ' The last supplier is the side with the later date. When both dates
                            ' exist and are equal, the transfer-in side wins. When only one side
                            ' has a date, that side is used, and with no purchase date the
                            ' transfer-in side is taken.
                            If Spl2c.Trim <> "" Then
                                If Spl3d.Trim <> "" Then
                                    If CDate(Spl2c) > CDate(Spl3d) Then
                                        If Spl1c.Trim <> "" Then
                                            LastSupName = Spl1c
                                            LastSupCode = Spl1d
                                        End If
                                    Else
                                        If Spl2d.Trim <> "" Then
                                            LastSupName = Spl2d
                                            LastSupCode = Spl3c
                                        End If
                                    End If
                                Else
                                    If Spl1c.Trim <> "" Then
                                        LastSupName = Spl1c
                                        LastSupCode = Spl1d
                                    End If
                                End If
                            Else
                                If Spl2d.Trim <> "" Then
                                    LastSupName = Spl2d
                                    LastSupCode = Spl3c
                                End If
                            End If
                            ' When Text2 is empty, the product-linked supplier name goes to column
                            ' 9. Otherwise Text2's name goes to column 10, and Text6 replaces the
                            ' code written to column 26.
                            If SK_FrmOrder.Text2.Text = "" Then
                                If Spl1Name.Trim <> "" Then
                                    FrmOrd.MSHFlexGrid1.TextMatrix(df, 9) = Spl1Name.Trim
                                End If
                            Else
                                FrmOrd.MSHFlexGrid1.TextMatrix(df, 10) = SK_FrmOrder.Text2.Text.Trim
                                Spl1Code = (Val(SK_FrmOrder.Text6.Text))
                            End If
                            ' Last-supplier and best-supplier names go to columns 12 and 14 only
                            ' when found, so those cells stay empty otherwise.
                            If LastSupName.Trim <> "" Then FrmOrd.MSHFlexGrid1.TextMatrix(df, 12) = LastSupName.Trim
                            If BestSupName.Trim <> "" Then FrmOrd.MSHFlexGrid1.TextMatrix(df, 14) = BestSupName.Trim
                            If IsDBNull(rs11.Fields("Packing").Value) Then
                                FrmOrd.MSHFlexGrid1.TextMatrix(df, 15) = ""
                            Else
                                FrmOrd.MSHFlexGrid1.TextMatrix(df, 15) = (rs11.Fields("Packing").Value)
                            End If
                            ' Column 16 shows the rate chosen by the Option buttons, passed
                            ' through DecimalUpto24Num; column 17 shows the MRP with two decimals.
                            FrmOrd.MSHFlexGrid1.TextMatrix(df, 16) = DecimalUpto24Num(Val(rs11.Fields("Prate").Value.ToString))
                            FrmOrd.MSHFlexGrid1.TextMatrix(df, 17) = Format(Val(rs11.Fields("Mrp").Value.ToString), "########0.00")
                            ' Val reads only the leading number of the packing text. With packing
                            ' "10 X 15" and an order of 4, column 18 shows 40.
                            FrmOrd.MSHFlexGrid1.TextMatrix(df, 18) = (Val(FrmOrd.MSHFlexGrid1.TextMatrix(df, 4)) * Val(FrmOrd.MSHFlexGrid1.TextMatrix(df, 15)))
                            FrmOrd.MSHFlexGrid1.TextMatrix(df, 17) = Format(Val(FrmOrd.MSHFlexGrid1.TextMatrix(df, 17)), "########0.00")
                            FrmOrd.MSHFlexGrid1.TextMatrix(df, 19) = (rs11.Fields("Ptax").Value)
                            If IsDBNull(rs11.Fields("Company").Value) Then
                                FrmOrd.MSHFlexGrid1.TextMatrix(df, 24) = ""
                            Else
                                ' Column 24 gets the company party name; an empty value leaves the
                                ' cell unchanged.
                                If ((rs11.Fields("Company").Value).ToString) <> "" Then FrmOrd.MSHFlexGrid1.TextMatrix(df, 24) = (rs11.Fields("Company").Value)
                            End If
                            ' Columns 26 to 28 hold numeric party codes for the product, last and
                            ' best suppliers. Empty codes become 0 through Val.
                            FrmOrd.MSHFlexGrid1.TextMatrix(df, 26) = Val(Spl1Code)
                            FrmOrd.MSHFlexGrid1.TextMatrix(df, 27) = Val(LastSupCode)
                            FrmOrd.MSHFlexGrid1.TextMatrix(df, 28) = Val(BestSupCode)
                            ' Column 33 shows the reason label chosen above, and column 34 holds
                            ' the product's pno.
                            FrmOrd.MSHFlexGrid1.TextMatrix(df, 33) = TypeOfOrder
                            FrmOrd.MSHFlexGrid1.TextMatrix(df, 34) = (rs11.Fields("pno").Value)
                            ' PurOrderCal runs once the row is fully filled, receiving the form
                            ' and the new row index.
                            PurOrderCal(SK_FrmOrder, (Val(df)), SK_FrmOrder)
                        End If
                        ' MoveNext is inside the row test, so products that fail the stock
                        ' comparison are still stepped past.
                        rs11.MoveNext()
                    Loop
                End If
                If Not rs11 Is Nothing Then rs11.Close()
            End If
            ' Runs only when at least one data row exists below the header row.
            If FrmOrd.MSHFlexGrid1.Rows > 1 Then
                FrmOrd.MSHFlexGrid1.FixedRows = 1
                ' With flexFillRepeat, each cell property set below applies to the whole
                ' selection: rows 1 to the last row in the chosen column.
                FrmOrd.MSHFlexGrid1.FillStyle = MSHierarchicalFlexGridLib.FillStyleSettings.flexFillRepeat 'copy to all cells
                FrmOrd.MSHFlexGrid1.Row = 1
                FrmOrd.MSHFlexGrid1.Col = 7
                FrmOrd.MSHFlexGrid1.RowSel = (FrmOrd.MSHFlexGrid1.Rows - 1)
                FrmOrd.MSHFlexGrid1.ColSel = 7
                FrmOrd.MSHFlexGrid1.CellPicture = FrmOrd.Image1.Image
                FrmOrd.MSHFlexGrid1.CellPictureAlignment = 4
                ' Each of columns 7, 9, 11 and 13 gets Image1's picture and the fixed-row back
                ' colour, so those cells look like header cells.
                FrmOrd.MSHFlexGrid1.CellBackColor = FrmOrd.MSHFlexGrid1.BackColorFixed
                '
                FrmOrd.MSHFlexGrid1.Row = 1
                FrmOrd.MSHFlexGrid1.Col = 9
                FrmOrd.MSHFlexGrid1.RowSel = (FrmOrd.MSHFlexGrid1.Rows - 1)
                FrmOrd.MSHFlexGrid1.ColSel = 9
                FrmOrd.MSHFlexGrid1.CellPicture = FrmOrd.Image1.Image
                FrmOrd.MSHFlexGrid1.CellPictureAlignment = 4
                FrmOrd.MSHFlexGrid1.CellBackColor = FrmOrd.MSHFlexGrid1.BackColorFixed


                FrmOrd.MSHFlexGrid1.Row = 1
                FrmOrd.MSHFlexGrid1.Col = 11
                FrmOrd.MSHFlexGrid1.RowSel = (FrmOrd.MSHFlexGrid1.Rows - 1)
                FrmOrd.MSHFlexGrid1.ColSel = 11
                FrmOrd.MSHFlexGrid1.CellPicture = FrmOrd.Image1.Image
                FrmOrd.MSHFlexGrid1.CellPictureAlignment = 4
                FrmOrd.MSHFlexGrid1.CellBackColor = FrmOrd.MSHFlexGrid1.BackColorFixed
                '
                FrmOrd.MSHFlexGrid1.Row = 1
                FrmOrd.MSHFlexGrid1.Col = 13
                FrmOrd.MSHFlexGrid1.RowSel = (FrmOrd.MSHFlexGrid1.Rows - 1)
                FrmOrd.MSHFlexGrid1.ColSel = 13
                FrmOrd.MSHFlexGrid1.CellPicture = FrmOrd.Image1.Image
                FrmOrd.MSHFlexGrid1.CellPictureAlignment = 4
                FrmOrd.MSHFlexGrid1.CellBackColor = FrmOrd.MSHFlexGrid1.BackColorFixed
                '
                FrmOrd.MSHFlexGrid1.FillStyle = MSHierarchicalFlexGridLib.FillStyleSettings.flexFillSingle
                FrmOrd.MSHFlexGrid1.Row = 1
                FrmOrd.MSHFlexGrid1.Col = 1
            End If
        End If
        ' Resets every local to its default; the form and its grid keep all changes, because
        ' FrmOrd only drops this method's reference.
        FrmOrd = Nothing
        p7 = Nothing
        Spl3A = Nothing
        Spl3 = Nothing
        p8 = Nothing
        str1 = Nothing
        Spl2A = Nothing
        Spl2 = Nothing
        Spl1 = Nothing
        Spl3d = Nothing
        PurMaxMargin = Nothing
        p1 = Nothing
        Instr_Mrp2 = Nothing
        Instr_Pno1 = Nothing
        p2 = Nothing
        TinMaxMargin = Nothing
        p3 = Nothing
        TinMinRate = Nothing
        TinMinRateParty = Nothing
        p4 = Nothing
        Spl3Str = Nothing
        PurLastDate = Nothing
        Spl2AStr = Nothing
        p5 = Nothing
        TinLastDate = Nothing
        p6 = Nothing
        ProdSupplierStr = Nothing
        Spl3c = Nothing
        Spl2d = Nothing
        Spl2c = Nothing
        Spl1d = Nothing
        Spl1c = Nothing
        Spl2ARate = Nothing
        Spl2ACode = Nothing
        Spl2AName = Nothing
        Spl2Rate = Nothing
        Bcode = Nothing
        Bname = Nothing
        ResetNum1 = Nothing
        ResetNum2 = Nothing
        LastSupCode = Nothing
        LastSupName = Nothing
        BestSupCode = Nothing
        BestSupName = Nothing
        Spl1Code = Nothing
        Spl1Name = Nothing
        DocFix = Nothing
        TypeOfOrder = Nothing
        Doc = Nothing
        SK_minQty = Nothing
        SaleRateForEmpty = Nothing
        PackQty = Nothing
        kl = Nothing
        nd = Nothing
        PackArr = Nothing
        df = Nothing
        SaleCalQtyAMonth = Nothing
        OrdGQty = Nothing
        ProdCount = Nothing
        PackStr = Nothing
        LooseQty = Nothing
        BoxQty = Nothing
        CurQty = Nothing
        ToutQty = Nothing
        SaleQty = Nothing
        Pl = Nothing
        PurOrderStr = Nothing
        Instr_Pcode = Nothing
        Cn_product = Nothing
        Cn_product_Reverse = Nothing
        AutoCalBook = Nothing
        OrdgInstr_ToutQty_GenQty = Nothing
        Instr_min_max_num4 = Nothing
        PRateStr = Nothing
        p_SaleFromDateStr = Nothing
        Instr_CurQty_Min_Max5 = Nothing
        ToutQtyGenStr = Nothing
        ToutQtyGenStr2 = Nothing
        CurBName = Nothing
        Instr_ToutQty2 = Nothing
        dateE = Nothing
        dateS = Nothing
        Instr_CurBName = Nothing
        StockStr = Nothing
        SaleQtyStr = Nothing
        fromdate_D1 = Nothing
        todate_D = Nothing
        gh = Nothing
        Instr_Prate1 = Nothing
        cr = Nothing
        l = Nothing
        PurOrd = Nothing
        rs11 = Nothing
    End Sub

End Module
