' Builds one Jet SQL query from the order form's checkboxes, date masks and text boxes, runs it
' through ADODB, and appends a row to MSHFlexGrid1 for each returned product whose computed need
' is not covered by stock. Work runs in three stages. First it assembles sub-query strings: the
' rate field, the sales and transfer-out trends, pending daily wants, purchase and transfer-in
' counts since the last company order, and the best-margin and last-purchase suppliers. Next it
' ORs together one HAVING condition per checked criterion, optionally ANDed with a level filter.
' Last it walks the recordset computing an order quantity, a reason label and supplier columns,
' then hands each filled row to PurOrderCal. The form's controls, its grid and the pms.G_Con
' connection are the only state it touches.
Option Strict Off
Option Explicit On

Imports ADODB
Partial Module Sk_ModOrder

    ''' <summary>
    ''' Reads every filter from the form passed in and writes results only into that form's
    ''' MSHFlexGrid1; nothing is returned. Sk_ResizeOrderDetailGrid runs before any row is added.
    ''' Each new row index is taken from the current Rows count, so rows are appended after whatever
    ''' that call leaves.
    ''' </summary>
    Public Sub Sk_GetOrderProduct(ByVal SK_FrmOrder As SK_FrmOrder)
        ' With this handler any runtime error, such as an unparsable date or a failed conversion,
        ' moves on to the next statement instead of stopping. Later steps then run with whatever
        ' values the variables already held.
        On Error Resume Next
        Dim I As Integer
        Dim RsOrderProduct As Recordset
        ' TSql, TrendSaleCount, TrendToutQty and TrendToutCount hold the sales-trend sub-queries,
        ' built only when Check5 and its inputs are valid. TSql and TrendToutQty are reused as
        ' plain numbers inside the row loop.
        Dim TSql As String, TrendSaleCount As String, TrendToutQty As String, TrendToutCount As String
        Dim SQry As String, SPrate As String
        Dim MTStr As String, TComString As String
        Dim SaleDate2 As String
        Dim TempDay As Integer
        Dim DateEn, DateSt As String
        Dim NextDate1, NextDate2 As String
        Dim SumPoD As String
        Dim CountPoD As String
        Dim GetCoLastDate As String
        Dim MTCounter As String
        Dim CoVisitTrIn As String
        Dim MainSql As String = ""
        Dim LevelCriteria As String
        Dim GetPcode As String
        Dim DisPcode As String
        Dim SplOne As String
        Dim GetPcode_TIN As String
        Dim DisPcode_TIN As String
        Dim SplOne_TIN As String
        Dim SupplSl1 As String
        Dim LPchDate As String
        Dim SupplSl1_TIN As String
        Dim LPchDate_TIN As String
        Dim ProdSuppl As String
        Dim OQrAndOn As String = ""
        Dim Sql1 As String
        Dim RecCount As Integer
        Dim RecCount1 As Double
        Dim RecCount2 As Double
        Dim RecCount3 As Double
        Dim RecCount4 As Double
        Dim ReqQty As Double
        Dim TP As String
        Dim TStr() As String
        Dim DStripQty As Double
        Dim TabQty As Double
        Dim TotQty As Double
        Dim SCalSG As String = ""
        Dim NoTT As String = ""
        Dim OQr As String
        Dim AssignMinGst As Double, AssignMinGstLev As Double
        Dim AssignPordQty As Double
        Dim AssignPordQtyX As Double
        Dim SplTwo As String, SplTwoA As String
        Dim TStr1() As String, TStr2() As String, TStr2A() As String
        Dim One As String, TOrdParty As String
        Dim SPoD As String, TOrdPCode As String, SPrateB As Double
        Dim SPoDA As String, PCodeA As String, PRateB As Double
        Dim ToOrder As String, ToOrderPcode As String
        Dim SPrate1 As String, SPrate1B As String
        Dim TStr3() As String, TStr4() As String
        Dim PrSuppl As String, PCode1 As String, LastPur As String
        Dim PrSupplB As String, PCode1B As String, LastPurB As String
        Dim LastPurSup As String, LastPurSupPcode As String
        With SK_FrmOrder
            ' Check7 turns the whole product fill off; returning here leaves the grid untouched,
            ' before it is even resized.
            If .Check7.Checked = True Then Exit Sub
            Sk_ResizeOrderDetailGrid(SK_FrmOrder)
            RsOrderProduct = New ADODB.Recordset
            ' TComString is a list of company codes placed verbatim inside SQL "In (...)" clauses.
            ' When it is blank, the company restriction is left out of every criterion (the Else
            ' branch further down).
            TComString = SK_GetOrderSelectedCompanyCodes(SK_FrmOrder)
            ' SPrate is an aggregate expression spliced into the SELECT as the Prate column. With
            ' nothing checked, the last purchase rate from Stock is used, and Option4 takes its
            ' expression from dmBuildLatestPurRateFieldExpression. The checks run in order and
            ' each overrides the previous one, so if several were checked, the last in this
            ' sequence (rbPurNetRate) wins.
            SPrate = "Last(Stock.Purchaserate)"
            If .Option4.Checked = True Then
                SPrate = dmBuildLatestPurRateFieldExpression()
            End If
            If .Option5.Checked = True Then SPrate = "Last(Stock.Salerate)"
            If .Option6.Checked = True Then SPrate = "Last(Stock.Mrp)"
            If .Option7.Checked = True Then SPrate = "Last(Stock.Instrate)"
            If .Option8.Checked = True Then SPrate = "Last(Stock.Traderate)"
            If .rbPurNetRate.Checked = True Then SPrate = "Last(Stock.netrate)"
            ' Check6 looks back Text14 days from today. Example: Text14 = 30 gives DateEn = today
            ' minus 30 days and DateSt = today, both formatted MM/dd/yyyy for use inside Jet #
            ' date literals. A zero or blank Text14 sets both to today.
            If .Check6.Checked = True Then
                If Val(.Text14.Text) > 0 Then
                    TempDay = -Val(.Text14.Text)
                    DateSt = Format(Today, "MM/dd/yyyy")
                    DateEn = CStr(DateAdd(DateInterval.Day, Val(TempDay), Today))
                    DateEn = Format(CDate(DateEn), "MM/dd/yyyy")
                Else
                    DateSt = Format(Today, "MM/dd/yyyy")
                    DateEn = Format(Today, "MM/dd/yyyy")
                End If
                ' Correlated counts, for the outer Product row, of sale lines (SaleDate2) and of
                ' transfer-out lines posted in reports (MTStr) inside that window. They only
                ' become criteria when Check6 is ticked.
                SaleDate2 = "SELECT Count(Saledetail.Pno1) " & "FROM sale INNER JOIN saledetail ON sale.invno = saledetail.invno " & "Where Saledetail.Pno1 = Product.Pno1 And sale.invdate Between #" & DateEn & "# And #" & DateSt & "#"
                MTStr = "SELECT Count(Transferoutdetail.Pno1) " & "FROM Transferout INNER JOIN Transferoutdetail ON Transferout.invno = Transferoutdetail.invno " & "Where Transferout.postinginreport = True And Transferoutdetail.Pno1 = Product.Pno1 And Transferout.invdate Between #" & DateEn & "# And #" & DateSt & "#"
            End If
            ' Check5 is the sales-trend mode: MaskEdBox2 holds a reference date, Text3 the days to
            ' look back and Text4 the days to cover, and all three must be usable or no trend
            ' sub-queries are built. A blank mask reads as slashes and spaces, so removing spaces
            ' and comparing with "//" detects an empty date.
            If .Check5.Checked = True Then
                If (Replace(.MaskEdBox2.Text, " ", "") <> "//") And Val(.Text3.Text) > 0 And Val(.Text4.Text) > 0 Then
                    Dim DateW1, DateW2 As Date
                    DateW1 = CDate(.MaskEdBox2.Text)
                    ' Window bounds: with reference date 15 March and Text3 = 30, DateW2 becomes
                    ' 13 February and DateW1 becomes 14 March. The reference day itself is
                    ' therefore outside the window.
                    DateW2 = DateW1.AddDays(-Val(.Text3.Text))
                    DateW1 = DateW1.AddDays(-1)
                    ' TSql sums quantity plus free quantity sold in the window, and TrendSaleCount
                    ' counts those sale lines; both are correlated to Product.Pno1.
                    TSql = "Select Sum(Saledetail.Quantity)+Sum(Saledetail.freequantity) " & "From Sale INNER JOIN Saledetail On Sale.Invno = Saledetail.Invno " & "Where Saledetail.Pno1 = Product.Pno1 And Sale.Invdate Between #" & Format(DateW1, "MM/dd/yyyy") & "# And #" & Format(DateW2, "MM/dd/yyyy") & "#"
                    TrendSaleCount = "Select Count(Saledetail.Pno1) " & "From Sale INNER JOIN Saledetail On Sale.Invno = Saledetail.Invno " & "Where Saledetail.Pno1 = Product.Pno1 And Sale.Invdate Between #" & Format(DateW1, "MM/dd/yyyy") & "# And #" & Format(DateW2, "MM/dd/yyyy") & "#"
                    ' Transfer-outs join the trend only when the form's includeToutInSaleTrend
                    ' equals 2. Otherwise both strings become the literal 0, so they can still be
                    ' spliced into the SQL as constants.
                    If .includeToutInSaleTrend = 2 Then
                        TrendToutQty = "Select Sum(Transferoutdetail.Quantity)+Sum(Transferoutdetail.freequantity) " & "From Transferout INNER JOIN Transferoutdetail On Transferout.Invno = Transferoutdetail.Invno " & "Where Transferout.postinginreport = True And Transferoutdetail.Pno1 = Product.Pno1 And Transferout.Invdate Between #" & Format(DateW1, "MM/dd/yyyy") & "# And #" & Format(DateW2, "MM/dd/yyyy") & "#"
                        TrendToutCount = "Select Count(Transferoutdetail.Pno1) " & "From Transferout INNER JOIN Transferoutdetail On Transferout.Invno = Transferoutdetail.Invno " & "Where Transferout.postinginreport = True And Transferoutdetail.Pno1 = Product.Pno1 And Transferout.Invdate Between #" & Format(DateW1, "MM/dd/yyyy") & "# And #" & Format(DateW2, "MM/dd/yyyy") & "#"
                    Else
                        TrendToutQty = CStr(0)
                        TrendToutCount = CStr(0)
                    End If
                End If
            End If
            ' Date range for pending daily wants: MaskEdBox3 to MaskEdBox4 when both are filled,
            ' MaskEdBox3 to MaskEdBox1 when only the start is filled, and MaskEdBox1 alone when
            ' neither is. NextDate2 is the start and NextDate1 the end; both are passed on to
            ' dmAppendMissingDailyOrderProducts at the end.
            If Replace(.MaskEdBox3.Text, " ", "") <> "//" Then
                If Replace(.MaskEdBox4.Text, " ", "") <> "//" Then
                    NextDate2 = Format(CDate(.MaskEdBox3.Text), "MM/dd/yyyy")
                    NextDate1 = Format(CDate(.MaskEdBox4.Text), "MM/dd/yyyy")
                Else
                    NextDate2 = Format(CDate(.MaskEdBox3.Text), "MM/dd/yyyy")
                    NextDate1 = Format(CDate(.MaskEdBox1.Text), "MM/dd/yyyy")
                End If
            Else
                NextDate2 = Format(CDate(.MaskEdBox1.Text), "MM/dd/yyyy")
                NextDate1 = Format(CDate(.MaskEdBox1.Text), "MM/dd/yyyy")
            End If
            ' SumPoD totals, and CountPoD counts, the OrderGenTemp entries for the product in that
            ' range that are not yet marked Ordered.
            SumPoD = "Select Sum(OrderGenTemp.Qty) " & "From OrderGenTemp Where OrderGenTemp.Pno1 = Product.Pno1 And OrderGenTemp.Odate Between #" & NextDate2 & "# And #" & NextDate1 & "# And Ordered = False"
            CountPoD = "Select Count(OrderGenTemp.Pno1) " & "From OrderGenTemp Where OrderGenTemp.Odate Between #" & NextDate2 & "# And #" & NextDate1 & "# And OrderGenTemp.Pno1 = Product.Pno1 And Ordered = False"
            ' GetCoLastDate finds the product's last company order dated on or before MaskEdBox1.
            ' MTCounter and CoVisitTrIn then count purchase lines and posted transfer-in lines
            ' after that date. Each is built around an iif that compares the date sub-query with
            ' Null to choose either a count or 1, and either that date or the row's own date as
            ' the lower bound.
            GetCoLastDate = "Select Last(companyorder.date) From companyorder INNER JOIN companyorderdetail On companyorder.Sno = companyorderdetail.Sno Where companyorder.date <= #" & Format(CDate(.MaskEdBox1.Text), "MM/dd/yyyy") & "# And companyorderdetail.Pno1 = Product.Pno1"
            MTCounter = "Select iif((" & GetCoLastDate & ")<>Null," & "Count(Purchasedetail.Pno1),1) From Purchasedetail INNER JOIN Purchase On Purchase.Sno = Purchasedetail.Sno " & "Where Purchase.Sdate > iif((" & GetCoLastDate & ")<>Null,(" & GetCoLastDate & "),Purchase.Sdate) And Purchasedetail.Pno1 = Product.Pno1"
            CoVisitTrIn = "Select iif((" & GetCoLastDate & ")<>Null," & "Count(Transferindetail.Pno1),1) From Transferindetail INNER JOIN TransferIn On Transferin.Sno = Transferindetail.Sno " & "Where Transferin.postinginreport = True And Transferin.Sdate > iif((" & GetCoLastDate & ")<>Null,(" & GetCoLastDate & "),Transferin.Sdate) And Transferindetail.Pno1 = Product.Pno1"
            ' From here MainSql collects one condition per checked criterion, joined with Or, for
            ' the HAVING clause; conditions may use Sum(Stock.Quantity) because HAVING is applied
            ' after grouping. Both branches build the same conditions, but this one adds the
            ' company-list filter to each of them.
            If CStr(Trim(TComString)) <> "" Then
                If .Check3.Checked = True Then
                    If MainSql = "" Then
                        ' Check3 (level mode) condition: the product needs purchases and
                        ' transfer-ins after its last company order. Its level, Minimum or Maximum
                        ' when Minimum is 0, must also be positive and above current stock.
                        ' Example: Minimum 0, Maximum 40 and stock 25 qualify; stock 45 does not.
                        MainSql = "(iif((" & MTCounter & ")<>Null,(" & MTCounter & "),0) > (0)) And (iif((" & CoVisitTrIn & ")<>Null,(" & CoVisitTrIn & "),0) > (0)) And (iif(Product.Minimum=0,Product.Maximum,Product.Minimum) > (0)) " & "And (iif(Product.Minimum=0,Product.Maximum,Product.Minimum) > (iif(Sum(Stock.Quantity)<>null,Sum(Stock.Quantity),0))) And Val(Product.Company) In " & "(" & TComString & ")"
                    Else
                        MainSql = MainSql & "Or (iif((" & MTCounter & ")<>Null,(" & MTCounter & "),0) > (0)) And (iif((" & CoVisitTrIn & ")<>Null,(" & CoVisitTrIn & "),0) > (0)) And (iif(Product.Minimum=0,Product.Maximum,Product.Minimum) > (0)) " & "And (iif(Product.Minimum=0,Product.Maximum,Product.Minimum) > (iif(Sum(Stock.Quantity)<>null,Sum(Stock.Quantity),0))) And Val(Product.Company) In " & "(" & TComString & ")"
                    End If
                End If
                ' Check4 (daily wants) only needs at least one pending OrderGenTemp entry in the
                ' NextDate range; purchase activity is not tested.
                If .Check4.Checked = True Then
                    If MainSql = "" Then
                        MainSql = "(iif((" & CountPoD & ")<>Null,(" & CountPoD & "),0) > (0)) And Val(Product.Company) In " & "(" & TComString & ")"
                    Else
                        MainSql = MainSql & "Or (iif((" & CountPoD & ")<>Null,(" & CountPoD & "),0) > (0)) And Val(Product.Company) In " & "(" & TComString & ")"
                    End If
                End If
                ' The same input test as above guards this block, so trend conditions are only
                ' added when the trend strings were built. Two conditions are added, one for sale
                ' lines and one for transfer-out lines. When transfer-outs are excluded, the
                ' second reduces to comparing the constant 0 with 0 and matches nothing on its
                ' own.
                If .Check5.Checked = True Then
                    If (Replace(.MaskEdBox2.Text, " ", "") <> "//") And Val(.Text3.Text) > 0 And Val(.Text4.Text) > 0 Then
                        If MainSql = "" Then
                            MainSql = "(iif((" & MTCounter & ")<>Null,(" & MTCounter & "),0) > (0)) And (iif((" & CoVisitTrIn & ")<>Null,(" & CoVisitTrIn & "),0) > (0)) And (iif((" & TrendSaleCount & ")<>Null,(" & TrendSaleCount & "),0) > (0)) And Val(Product.Company) In " & "(" & TComString & ")"
                        Else
                            MainSql = MainSql & "Or (iif((" & MTCounter & ")<>Null,(" & MTCounter & "),0) > (0)) And (iif((" & CoVisitTrIn & ")<>Null,(" & CoVisitTrIn & "),0) > (0)) And (iif((" & TrendSaleCount & ")<>Null,(" & TrendSaleCount & "),0) > (0)) And Val(Product.Company) In " & "(" & TComString & ")"
                        End If
                        If MainSql = "" Then
                            MainSql = "(iif((" & MTCounter & ")<>Null,(" & MTCounter & "),0) > (0)) And (iif((" & CoVisitTrIn & ")<>Null,(" & CoVisitTrIn & "),0) > (0)) And (iif((" & TrendToutCount & ")<>Null,(" & TrendToutCount & "),0) > (0)) And Val(Product.Company) In " & "(" & TComString & ")"
                        Else
                            MainSql = MainSql & "Or (iif((" & MTCounter & ")<>Null,(" & MTCounter & "),0) > (0)) And (iif((" & CoVisitTrIn & ")<>Null,(" & CoVisitTrIn & "),0) > (0)) And (iif((" & TrendToutCount & ")<>Null,(" & TrendToutCount & "),0) > (0)) And Val(Product.Company) In " & "(" & TComString & ")"
                        End If
                    End If
                End If
                ' Check6 (stock-out mode) adds two conditions, one for sales and one for posted
                ' transfer-outs in the Text14 window. Each also requires the summed stock
                ' expression to be at most 0.
                If .Check6.Checked = True Then
                    If MainSql = "" Then
                        MainSql = "(iif((" & MTCounter & ")<>Null,(" & MTCounter & "),0) > (0)) And (iif((" & CoVisitTrIn & ")<>Null,(" & CoVisitTrIn & "),0) > (0)) And (iif((" & SaleDate2 & ")<>Null,(" & SaleDate2 & "),0) > (0)) And " & "(iif(Sum(Stock.Quantity)<>null,Sum(Stock.Quantity),1)) <= (0) And Val(Product.Company) In " & "(" & TComString & ")"
                    Else
                        MainSql = MainSql & " Or (iif((" & MTCounter & ")<>Null,(" & MTCounter & "),0) > (0)) And (iif((" & CoVisitTrIn & ")<>Null,(" & CoVisitTrIn & "),0) > (0)) And (iif((" & SaleDate2 & ")<>Null,(" & SaleDate2 & "),0) > (0)) And " & "(iif(Sum(Stock.Quantity)<>null,Sum(Stock.Quantity),1)) <= (0) And Val(Product.Company) In " & "(" & TComString & ")"
                    End If
                    If MainSql = "" Then
                        MainSql = "(iif((" & MTCounter & ")<>Null,(" & MTCounter & "),0) > (0)) And (iif((" & CoVisitTrIn & ")<>Null,(" & CoVisitTrIn & "),0) > (0)) And (iif((" & MTStr & ")<>Null,(" & MTStr & "),0) > (0)) And " & "(iif(Sum(Stock.Quantity)<>null,Sum(Stock.Quantity),1)) <= (0) And Val(Product.Company) In " & "(" & TComString & ")"
                    Else
                        MainSql = MainSql & " Or (iif((" & MTCounter & ")<>Null,(" & MTCounter & "),0) > (0)) And (iif((" & CoVisitTrIn & ")<>Null,(" & CoVisitTrIn & "),0) > (0)) And (iif((" & MTStr & ")<>Null,(" & MTStr & "),0) > (0)) And " & "(iif(Sum(Stock.Quantity)<>null,Sum(Stock.Quantity),1)) <= (0) And Val(Product.Company) In " & "(" & TComString & ")"
                    End If
                End If
                ' Check8 applies only with a positive Text15 and selects products whose stock is
                ' above 0 but below Text15. Example: Text15 = 20 picks stock 5, but not stock 0 or
                ' 25.
                If .Check8.Checked = True And Val(.Text15.Text) > 0 Then
                    If MainSql = "" Then
                        MainSql = "(iif((" & MTCounter & ")<>Null,(" & MTCounter & "),0) > (0)) And (iif((" & CoVisitTrIn & ")<>Null,(" & CoVisitTrIn & "),0) > (0)) And (iif(Sum(Stock.Quantity)<>null,Sum(Stock.Quantity),0)) < (" & Val(.Text15.Text) & ") And (iif(Sum(Stock.Quantity)<>null,Sum(Stock.Quantity),0)) > (0) And Val(Product.Company) In " & "(" & TComString & ")"
                    Else
                        MainSql = MainSql & " Or (iif((" & MTCounter & ")<>Null,(" & MTCounter & "),0) > (0)) And (iif((" & CoVisitTrIn & ")<>Null,(" & CoVisitTrIn & "),0) > (0)) And (iif(Sum(Stock.Quantity)<>null,Sum(Stock.Quantity),0)) < (" & Val(.Text15.Text) & ") And (iif(Sum(Stock.Quantity)<>null,Sum(Stock.Quantity),0)) > (0) And Val(Product.Company) In " & "(" & TComString & ")"
                    End If
                End If
            Else
                ' Same conditions as the branch above, without the company-list filter, used when
                ' no companies are selected.
                If .Check3.Checked = True Then
                    If MainSql = "" Then
                        MainSql = "(iif((" & MTCounter & ")<>Null,(" & MTCounter & "),0) > (0)) And (iif((" & CoVisitTrIn & ")<>Null,(" & CoVisitTrIn & "),0) > (0)) And (iif(Product.Minimum=0,Product.Maximum,Product.Minimum) > (0)) " & "And (iif(Product.Minimum=0,Product.Maximum,Product.Minimum) > (iif(Sum(Stock.Quantity)<>null,Sum(Stock.Quantity),0)))"
                    Else
                        MainSql = MainSql & " Or (iif((" & MTCounter & ")<>Null,(" & MTCounter & "),0) > (0)) And (iif((" & CoVisitTrIn & ")<>Null,(" & CoVisitTrIn & "),0) > (0)) And (iif(Product.Minimum=0,Product.Maximum,Product.Minimum) > (0)) " & "And (iif(Product.Minimum=0,Product.Maximum,Product.Minimum) > (iif(Sum(Stock.Quantity)<>null,Sum(Stock.Quantity),0)))"
                    End If
                End If
                If .Check4.Checked = True Then
                    If MainSql = "" Then
                        ' Without a company list, the daily-want condition is the bare pending
                        ' count test.
                        MainSql = "(iif((" & CountPoD & ")<>Null,(" & CountPoD & "),0) > (0))"
                    Else
                        MainSql = MainSql & " Or (iif((" & CountPoD & ")<>Null,(" & CountPoD & "),0) > (0))"
                    End If
                End If
                If .Check5.Checked = True Then
                    If (Replace(.MaskEdBox2.Text, " ", "") <> "//") And Val(.Text3.Text) > 0 And Val(.Text4.Text) > 0 Then
                        If MainSql = "" Then
                            MainSql = "(iif((" & MTCounter & ")<>Null,(" & MTCounter & "),0) > (0)) And (iif((" & CoVisitTrIn & ")<>Null,(" & CoVisitTrIn & "),0) > (0)) And (iif((" & TrendSaleCount & ")<>Null,(" & TrendSaleCount & "),0) > (0))"
                        Else
                            MainSql = MainSql & " Or (iif((" & MTCounter & ")<>Null,(" & MTCounter & "),0) > (0)) And (iif((" & CoVisitTrIn & ")<>Null,(" & CoVisitTrIn & "),0) > (0)) And (iif((" & TrendSaleCount & ")<>Null,(" & TrendSaleCount & "),0) > (0))"
                        End If
                        If MainSql = "" Then
                            MainSql = "(iif((" & MTCounter & ")<>Null,(" & MTCounter & "),0) > (0)) And (iif((" & CoVisitTrIn & ")<>Null,(" & CoVisitTrIn & "),0) > (0)) And (iif((" & TrendToutCount & ")<>Null,(" & TrendToutCount & "),0) > (0))"
                        Else
                            MainSql = MainSql & " Or (iif((" & MTCounter & ")<>Null,(" & MTCounter & "),0) > (0)) And (iif((" & CoVisitTrIn & ")<>Null,(" & CoVisitTrIn & "),0) > (0)) And (iif((" & TrendToutCount & ")<>Null,(" & TrendToutCount & "),0) > (0))"
                        End If
                    End If
                End If
                If .Check6.Checked = True Then
                    If MainSql = "" Then
                        MainSql = "(iif((" & MTCounter & ")<>Null,(" & MTCounter & "),0) > (0)) And (iif((" & CoVisitTrIn & ")<>Null,(" & CoVisitTrIn & "),0) > (0)) And (iif((" & SaleDate2 & ")<>Null,(" & SaleDate2 & "),0) > (0)) And " & "(iif(Sum(Stock.Quantity)<>null,Sum(Stock.Quantity),1)) <= (0)"
                    Else
                        MainSql = MainSql & " Or (iif((" & MTCounter & ")<>Null,(" & MTCounter & "),0) > (0)) And (iif((" & CoVisitTrIn & ")<>Null,(" & CoVisitTrIn & "),0) > (0)) And (iif((" & SaleDate2 & ")<>Null,(" & SaleDate2 & "),0) > (0)) And " & "(iif(Sum(Stock.Quantity)<>null,Sum(Stock.Quantity),1)) <= (0)"
                    End If
                    If MainSql = "" Then
                        MainSql = "(iif((" & MTCounter & ")<>Null,(" & MTCounter & "),0) > (0)) And (iif((" & CoVisitTrIn & ")<>Null,(" & CoVisitTrIn & "),0) > (0)) And (iif((" & MTStr & ")<>Null,(" & MTStr & "),0) > (0)) And " & "(iif(Sum(Stock.Quantity)<>null,Sum(Stock.Quantity),1)) <= (0)"
                    Else
                        MainSql = MainSql & " Or (iif((" & MTCounter & ")<>Null,(" & MTCounter & "),0) > (0)) And (iif((" & CoVisitTrIn & ")<>Null,(" & CoVisitTrIn & "),0) > (0)) And (iif((" & MTStr & ")<>Null,(" & MTStr & "),0) > (0)) And " & "(iif(Sum(Stock.Quantity)<>null,Sum(Stock.Quantity),1)) <= (0)"
                    End If
                End If
                If .Check8.Checked = True And Val(.Text15.Text) > 0 Then
                    If MainSql = "" Then
                        MainSql = "(iif((" & MTCounter & ")<>Null,(" & MTCounter & "),0) > (0)) And (iif((" & CoVisitTrIn & ")<>Null,(" & CoVisitTrIn & "),0) > (0)) And (iif(Sum(Stock.Quantity)<>null,Sum(Stock.Quantity),0)) < (" & Val(.Text15.Text) & ") And (IIf(Sum(Stock.Quantity) <> Null, Sum(Stock.Quantity), 0)) > (0)"
                    Else
                        MainSql = MainSql & " Or (iif((" & MTCounter & ")<>Null,(" & MTCounter & "),0) > (0)) And (iif((" & CoVisitTrIn & ")<>Null,(" & CoVisitTrIn & "),0) > (0)) And (iif(Sum(Stock.Quantity)<>null,Sum(Stock.Quantity),0)) < (" & Val(.Text15.Text) & ") And (IIf(Sum(Stock.Quantity) <> Null, Sum(Stock.Quantity), 0)) > (0)"
                    End If
                End If
            End If
            ' SK_BuildOrderLevelProductCriteria supplies an extra condition, which is ANDed around
            ' the whole Or list so it narrows every criterion. It is skipped when either side is
            ' empty, so MainSql stays empty when no criterion was checked.
            LevelCriteria = SK_BuildOrderLevelProductCriteria(SK_FrmOrder, TComString)
            If CStr(Trim(LevelCriteria)) <> "" And CStr(Trim(MainSql)) <> "" Then
                MainSql = "(" & MainSql & ") And " & LevelCriteria
            End If
            ' SQry is a scratch string: each value is concatenated into the next expression before
            ' it is reassigned, so the order of these assignments matters. This first value is the
            ' product's best purchase margin, (mrp - Netrate) / mrp * 100; mrp 100 and Netrate 70
            ' give 30.
            SQry = "Select Max((Purchasedetail.mrp - Purchasedetail.Netrate)/Purchasedetail.mrp*100) From Purchasedetail " & "Where Purchasedetail.Pno1 = Product.pno1 And Purchasedetail.mrp > (0) And Purchasedetail.mrp is not null And Purchasedetail.Netrate is not null"
            ' GetPcode yields "party name::party code::value" for purchase lines whose margin
            ' equals that best margin. Where several lines match, Last takes one row's values.
            GetPcode = "Select Last(Party.Pname) + '::' + Ltrim(Rtrim(Str(Last(Party.Pcode)))) + '::' + Str(iif((Last(Purchasedetail.mrp) - Last(Purchasedetail.Netrate))>0,((Last(Purchasedetail.mrp) - Last(Purchasedetail.Netrate))/Last(Purchasedetail.mrp)*100),Last(Purchasedetail.Netrate))) " & "From (Purchase Inner Join Purchasedetail On Purchase.Sno = Purchasedetail.Sno) " & "Inner Join Party On Purchase.Pcode = Party.Pcode Where Purchasedetail.Pno1 = Product.pno1 And iif((Purchasedetail.mrp - Purchasedetail.Netrate)>0,((Purchasedetail.mrp - Purchasedetail.Netrate)/Purchasedetail.mrp*100),Purchasedetail.Netrate) = " & "(" & SQry & ")" & " And Purchasedetail.mrp > (0) And Purchasedetail.Netrate >(0) And Purchasedetail.mrp is not null And Purchasedetail.Netrate is not null And Purchase.Pcode is Not null"
            ' Lines with mrp at or below zero have no margin, so DisPcode instead reports the
            ' supplier of the lowest Netrate, in the same three-part format. SplOne tries GetPcode
            ' and otherwise falls back to DisPcode.
            SQry = "Select Min(Purchasedetail.Netrate) From Purchasedetail " & "Where Purchasedetail.Pno1 = Product.pno1 And Purchasedetail.mrp <= (0) And Purchasedetail.mrp is not null And Purchasedetail.Netrate is not null"
            DisPcode = "Select Last(Party.Pname) + '::' + Ltrim(Rtrim(Str(Last(Party.Pcode)))) + '::' + Str(Last(Purchasedetail.Netrate)) " & "From (Purchase Inner Join Purchasedetail On Purchase.Sno = Purchasedetail.Sno) " & "Inner Join Party On Purchase.Pcode = Party.Pcode Where Purchasedetail.Pno1 = Product.pno1 And Purchasedetail.Netrate = " & "(" & SQry & ")" & " And Purchasedetail.mrp <= (0) And Purchasedetail.mrp is not null And Purchasedetail.Netrate is not null And Purchase.Pcode is Not null"
            SplOne = "iif((" & GetPcode & ")<>null,(" & GetPcode & "),(" & DisPcode & "))"
            ' Transfer-in counterpart, limited to transfer-ins posted in reports. The target value
            ' is the best margin when any line has mrp above Netrate, and otherwise the lowest
            ' Netrate.
            SQry = "Select iif(Max(Transferindetail.mrp - Transferindetail.Netrate)>0,Max((Transferindetail.mrp - Transferindetail.Netrate)/Transferindetail.mrp*100),Min(Transferindetail.Netrate)) From Transferin " & "INNER JOIN Transferindetail On Transferin.Sno = Transferindetail.Sno " & "Where Transferin.postinginreport = True And Transferindetail.mrp > (0) And Transferindetail.Pno1 = Product.pno1 And Transferindetail.mrp is not null And Transferindetail.Netrate is not null"
            GetPcode_TIN = "Select Last(Party.Pname) + '::' + Ltrim(Rtrim(Str(Last(Party.Pcode)))) + '::' + Str(iif((Last(Transferindetail.mrp) - Last(Transferindetail.Netrate))>0,((Last(Transferindetail.mrp) - Last(Transferindetail.Netrate))/Last(Transferindetail.mrp)*100),Last(Transferindetail.Netrate))) " & "From (Transferin Inner Join Transferindetail On Transferin.Sno = Transferindetail.Sno) " & "Inner Join Party On Transferin.Pcode = Party.Pcode Where Transferin.postinginreport = True And Transferindetail.Pno1 = Product.pno1 And iif((Transferindetail.mrp - Transferindetail.Netrate)>0,((Transferindetail.mrp - Transferindetail.Netrate)/Transferindetail.mrp*100),Transferindetail.Netrate) = " & "(" & SQry & ")" & " And Transferindetail.mrp > (0) And Transferindetail.mrp is not null And Transferindetail.Netrate is not null And Transferin.Pcode is not null"
            SQry = "Select Min(Transferindetail.Netrate) From Transferin " & "INNER JOIN Transferindetail On Transferin.Sno = Transferindetail.Sno " & "Where Transferin.postinginreport = True And Transferindetail.mrp <= (0) And Transferindetail.Pno1 = Product.pno1 And Transferindetail.mrp is not null And Transferindetail.Netrate is not null"
            DisPcode_TIN = "Select Last(Party.Pname) + '::' + Ltrim(Rtrim(Str(Last(Party.Pcode)))) + '::' + Str(Last(Transferindetail.Netrate)) " & "From (Transferin Inner Join Transferindetail On Transferin.Sno = Transferindetail.Sno) " & "Inner Join Party On Transferin.Pcode = Party.Pcode Where Transferin.postinginreport = True And Transferindetail.Pno1 = Product.pno1 And Transferindetail.Netrate = " & "(" & SQry & ")" & " And Transferindetail.mrp <= (0) And Transferindetail.mrp is not null And Transferindetail.Netrate is not null And Transferin.Pcode is not null"
            SplOne_TIN = "iif((" & GetPcode_TIN & ")<>null,(" & GetPcode_TIN & "),(" & DisPcode_TIN & "))"
            'Last Pur date And Supplier
            SupplSl1 = "Select Format(Max(Purchase.Sdate),'dd/mm/yyyy') From Purchase Inner Join Purchasedetail On Purchase.Sno = Purchasedetail.Sno " & "Where Purchasedetail.Pno1 = Product.pno1"
            ' SupplSl1 gives the latest purchase date as dd/mm/yyyy text. LPchDate returns
            ' "name::code::date" for a purchase on that day, matching rows by comparing formatted
            ' dates as text, so any purchase on the same calendar day qualifies.
            LPchDate = "Select Last(Party.Pname) + '::' + Ltrim(Rtrim(Str(Last(Party.Pcode)))) + '::' + Format(Last(Purchase.Sdate),'dd/mm/yyyy') " & "From (Purchase Inner Join Purchasedetail On Purchase.Sno = Purchasedetail.Sno) " & "Inner Join Party On Purchase.Pcode = Party.Pcode Where Purchasedetail.Pno1 = Product.pno1 And Format(Purchase.Sdate,'dd/mm/yyyy') = (" & SupplSl1 & ")" & " And Purchase.Pcode is Not null"
            ' The same latest-date lookup over posted transfer-ins, feeding the Spl3A column.
            SupplSl1_TIN = "Select Format(Max(Transferin.Sdate),'dd/mm/yyyy') From Transferin Inner Join Transferindetail On Transferin.Sno = Transferindetail.Sno Where Transferin.postinginreport = True And Transferindetail.Pno1 = Product.pno1"
            LPchDate_TIN = "Select Last(Party.Pname) + '::' + Ltrim(Rtrim(Str(Last(Party.Pcode)))) + '::' + Format(Last(Transferin.Sdate),'dd/mm/yyyy') " & "From (Transferin Inner Join Transferindetail On Transferin.Sno = Transferindetail.Sno) " & "Inner Join Party On Transferin.Pcode = Party.Pcode Where Transferin.postinginreport = True And Transferindetail.Pno1 = Product.pno1 And Format(Transferin.Sdate,'dd/mm/yyyy') = (" & SupplSl1_TIN & ")" & " And Transferin.Pcode is not null"
            ' ProdSuppl returns the first party linked in ProdSupplier to either the product or
            ' its company, as "name::code". Str puts a leading space before a positive code, which
            ' Val ignores later.
            ProdSuppl = "Select First(Party.Pname) + '::' + Str(First(Party.Pcode)) From ProdSupplier INNER JOIN Party On Prodsupplier.Pcode = Party.Pcode Where Prodsupplier.Pno1 = Product.Pno1 Or Prodsupplier.Company = Product.Company"
            ' With no criterion, no query is built and this method adds no rows. The four SELECT
            ' variants differ only in whether OrdGQty comes from SumPoD (Check4) and whether
            ' SaleQty and ToutQty come from the trend sub-queries (valid Check5). Otherwise those
            ' columns are the text '0'; the aliases match so the loop reads every variant the same
            ' way.
            If CStr(Trim(MainSql)) <> "" Then
                If .Check4.Checked = True Then
                    If .Check5.Checked = True And (Replace(.MaskEdBox2.Text, " ", "") <> "//") And Val(.Text3.Text) > 0 And Val(.Text4.Text) > 0 Then
                        ' Packing is built as "pack1 X pack2", e.g. "10 X 15", which the loop
                        ' later splits on X. StripQty and TabQty are constant 0 columns.
                        OQrAndOn = "SELECT product.pno as pno,product.pno1 As Pno1,product.pname As Product," & "Ltrim(rtrim(Str(product.pack1))) + ' X ' + ltrim(Rtrim(Str(product.pack2))) As Packing," & "party.pname As Company,product.minimum As MinQty,product.maximum As MaxQty,0 As StripQty,0 As TabQty,Sum(Stock.Quantity) As CurQty," & "(" & ProdSuppl & ") AS Spl1,(" & SplOne & ") AS Spl2,(" & SplOne_TIN & ") AS Spl2A,(" & LPchDate & ") AS Spl3,(" & LPchDate_TIN & ") AS Spl3A," & SPrate & " AS Prate,Last(Stock.mrp) AS Mrp,product.PURCHASETAX As Ptax,(" & TSql & ") As SaleQty,(" & SumPoD & ") As OrdGQty,(" & TrendToutQty & ") As ToutQty " & " FROM (product LEFT JOIN party ON product.company = party.pcode) LEFT JOIN Stock On Product.Pno1 = Stock.Pno1 " & " GROUP BY product.pno, product.pno1,Product.Company, product.pname,product.pack1, product.pack2, party.pname, product.minimum, product.maximum, product.PURCHASETAX Having " & MainSql
                    Else
                        OQrAndOn = "SELECT product.pno as pno,product.company As pp,product.pno1 As Pno1,product.pname As Product," & "Ltrim(rtrim(Str(product.pack1))) + ' X ' + ltrim(Rtrim(Str(product.pack2))) As Packing," & "party.pname As Company,product.minimum As MinQty,product.maximum As MaxQty,0 As StripQty,0 As TabQty,Sum(Stock.Quantity) As CurQty," & "(" & ProdSuppl & ") AS Spl1,(" & SplOne & ") AS Spl2,(" & SplOne_TIN & ") AS Spl2A,(" & LPchDate & ") AS Spl3,(" & LPchDate_TIN & ") AS Spl3A," & SPrate & " AS Prate,Last(Stock.mrp) AS Mrp,product.PURCHASETAX As Ptax,'0' As SaleQty,(" & SumPoD & ") As OrdGQty,'0' As ToutQty " & " FROM (product LEFT JOIN party ON product.company = party.pcode) LEFT JOIN Stock On Product.Pno1 = Stock.Pno1 " & " GROUP BY product.pno,product.pno1,Product.Company, product.pname,product.pack1, product.pack2, party.pname, product.minimum, product.maximum, product.PURCHASETAX Having " & MainSql
                    End If
                Else
                    If .Check5.Checked = True And (Replace(.MaskEdBox2.Text, " ", "") <> "//") And Val(.Text3.Text) > 0 And Val(.Text4.Text) > 0 Then
                        OQrAndOn = "SELECT product.pno as pno,product.pno1 As Pno1,product.pname As Product," & "Ltrim(rtrim(Str(product.pack1))) + ' X ' + ltrim(Rtrim(Str(product.pack2))) As Packing," & "party.pname As Company,product.minimum As MinQty,product.maximum As MaxQty,0 As StripQty,0 As TabQty,Sum(Stock.Quantity) As CurQty," & "(" & ProdSuppl & ") AS Spl1,(" & SplOne & ") AS Spl2,(" & SplOne_TIN & ") AS Spl2A,(" & LPchDate & ") AS Spl3,(" & LPchDate_TIN & ") AS Spl3A," & SPrate & " AS Prate,Last(Stock.mrp) AS Mrp,product.PURCHASETAX As Ptax,(" & TSql & ") As SaleQty,'0' As OrdGQty,(" & TrendToutQty & ") As ToutQty " & " FROM (product LEFT JOIN party ON product.company = party.pcode) LEFT JOIN Stock On Product.Pno1 = Stock.Pno1 " & " GROUP BY product.pno,product.pno1,Product.Company,product.pname,product.pack1, product.pack2, party.pname, product.minimum, product.maximum, product.PURCHASETAX Having " & MainSql
                    Else
                        OQrAndOn = "SELECT product.pno as pno, product.pno1 As Pno1,product.pname As Product," & "Ltrim(rtrim(Str(product.pack1))) + ' X ' + ltrim(Rtrim(Str(product.pack2))) As Packing," & "party.pname As Company,product.minimum As MinQty,product.maximum As MaxQty,0 As StripQty,0 As TabQty,Sum(Stock.Quantity) As CurQty," & "(" & ProdSuppl & ") AS Spl1,(" & SplOne & ") AS Spl2,(" & SplOne_TIN & ") AS Spl2A,(" & LPchDate & ") AS Spl3,(" & LPchDate_TIN & ") AS Spl3A," & SPrate & " AS Prate,Last(Stock.mrp) AS Mrp,product.PURCHASETAX As Ptax,'0' As SaleQty,'0' As OrdGQty,'0' As ToutQty " & " FROM (product LEFT JOIN party ON product.company = party.pcode) LEFT JOIN Stock On Product.Pno1 = Stock.Pno1 " & " GROUP BY product.pno,product.pno1,Product.Company, product.pname,product.pack1, product.pack2, party.pname,Product.Company, product.minimum, product.maximum, product.PURCHASETAX Having " & MainSql
                    End If
                End If
            End If
            If CStr(Trim(OQrAndOn)) <> "" Then
                ' Sorting by product name makes grid rows appear alphabetically.
                Sql1 = OQrAndOn & " Order By Product.pname"
                If RsOrderProduct IsNot Nothing Then
                    ' State 1 is adStateOpen; an open recordset is closed before the variable is
                    ' replaced.
                    If RsOrderProduct.State = 1 Then RsOrderProduct.Close()
                End If
                RsOrderProduct = New ADODB.Recordset
                ' A static cursor is used so RecordCount reports the real row count before the
                ' loop starts.
                RsOrderProduct.Open(Sql1, pms.G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
                RecCount = RsOrderProduct.RecordCount
                If RecCount > 0 Then
                    Do While Not RsOrderProduct.EOF
                        ' Each numeric column reads as 0 when Null or empty, and the Format round
                        ' trip keeps at most four decimals. RecCount1 holds trend sales, RecCount2
                        ' trend transfer-outs, RecCount3 current stock and RecCount4 pending daily
                        ' wants.
                        If IsDBNull(RsOrderProduct.Fields("SaleQty").Value) = False Then
                            If RsOrderProduct.Fields("SaleQty").Value.ToString <> "" Then
                                RecCount1 = CDbl(Format(Val(RsOrderProduct.Fields("SaleQty").Value), "########0.00##"))
                            Else
                                RecCount1 = 0
                            End If
                        Else
                            RecCount1 = 0
                        End If

                        If IsDBNull(RsOrderProduct.Fields("ToutQty").Value) = False Then
                            If RsOrderProduct.Fields("ToutQty").Value.ToString <> "" Then
                                RecCount2 = CDbl(Format(Val(RsOrderProduct.Fields("ToutQty").Value), "########0.00##"))
                            Else
                                RecCount2 = 0
                            End If
                        Else
                            RecCount2 = 0
                        End If

                        If IsDBNull(RsOrderProduct.Fields("CurQty").Value) = False Then
                            If RsOrderProduct.Fields("CurQty").Value.ToString <> "" Then
                                RecCount3 = CDbl(Format(Val(RsOrderProduct.Fields("CurQty").Value), "########0.00##"))
                            Else
                                RecCount3 = 0
                            End If
                        Else
                            RecCount3 = 0
                        End If

                        ' TP keeps the packing text for the split into two pack figures below.
                        If IsDBNull(RsOrderProduct.Fields("Packing").Value) = False Then
                            If RsOrderProduct.Fields("Packing").Value.ToString <> "" Then
                                TP = CStr(RsOrderProduct.Fields("Packing").Value)
                            Else
                                TP = ""
                            End If
                        Else
                            TP = ""
                        End If

                        If IsDBNull(RsOrderProduct.Fields("OrdGQty").Value) = False Then
                            If RsOrderProduct.Fields("OrdGQty").Value.ToString <> "" Then
                                RecCount4 = CDbl(RsOrderProduct.Fields("OrdGQty").Value)
                            Else
                                RecCount4 = 0
                            End If
                        Else
                            RecCount4 = 0
                        End If

                        ' Sales need for the cover period is (sales + transfer-outs) / Text3 *
                        ' Text4, rounded to two decimals. Example: 30 sold and 10 transferred over
                        ' Text3 = 20 days, with Text4 = 7, gives 40 / 20 * 7 = 14. Without trend
                        ' data the sum is 0 and the division is skipped.
                        ReqQty = Val(RecCount1) + Val(RecCount2)
                        If Val(ReqQty) > 0 Then
                            ReqQty = (Val(ReqQty) / Val(.Text3.Text)) * Val(.Text4.Text)
                            ReqQty = CDbl(Format(Val(ReqQty), "########0.00"))
                        End If
                        ' A product is listed when it has no sales need at all or when its need
                        ' exceeds current stock. Need 14 with stock 10 is listed; with stock 20 it
                        ' is skipped.
                        If Val(ReqQty) = 0 Or Val(ReqQty) > Val(RecCount3) Then
                            I = .MSHFlexGrid1.Rows
                            .MSHFlexGrid1.Rows = I + 1
                            ' RowData keeps Pno1 on the row, so the product can be identified
                            ' without parsing cell text.
                            .MSHFlexGrid1.set_RowData(I, CInt(RsOrderProduct.Fields("Pno1").Value))
                            .MSHFlexGrid1.set_TextMatrix(I, 0, CStr(RsOrderProduct.Fields("Product").Value))
                            .MSHFlexGrid1.set_TextMatrix(I, 1, CStr(RsOrderProduct.Fields("MinQty").Value))
                            .MSHFlexGrid1.set_TextMatrix(I, 2, CStr(RsOrderProduct.Fields("MaxQty").Value))
                            ' "10 X 15" splits into 10 and 15, giving TotQty 150.
                            TStr = Split(TP, "X")
                            DStripQty = Val(TStr(0))
                            TabQty = Val(TStr(1))
                            TotQty = Val(DStripQty) * Val(TabQty)
                            ' The trend query strings were already embedded in the SQL, so these
                            ' two variables are reused here as plain numbers.
                            TSql = CStr(0)
                            TrendToutQty = CStr(0)

                            If Val(SCalSG) >= Val(TotQty) Then
                                If Val(TotQty) > 0 Then
                                    TSql = CStr(Val(SCalSG) / Val(TotQty))
                                    TSql = CStr(Fix(Val(TSql)))
                                    NoTT = CStr(Val(NoTT) + Val(TSql))
                                    SCalSG = CStr(Val(SCalSG) Mod Val(TotQty))
                                    SCalSG = CStr(Fix(Val(SCalSG)))
                                End If
                            End If
                            NoTT = Format(Val(NoTT), "########0;{########0}")
                            SCalSG = Format(Val(SCalSG), "########0;{########0}")
                            ' Column 3 holds current stock; the calculations below read columns 1
                            ' to 3 back from the grid as text.
                            .MSHFlexGrid1.set_TextMatrix(I, 3, CStr(RecCount3))
                            ' Level shortfall, used only in Check3 mode: Maximum minus stock when
                            ' Maximum is positive, otherwise Minimum minus stock. Example: Maximum
                            ' 50 and stock 12 give 38.
                            If .Check3.Checked = True Then
                                If Val(.MSHFlexGrid1.get_TextMatrix(I, 2)) > 0 Then
                                    AssignMinGst = Val(.MSHFlexGrid1.get_TextMatrix(I, 2)) - Val(.MSHFlexGrid1.get_TextMatrix(I, 3))
                                Else
                                    AssignMinGst = Val(.MSHFlexGrid1.get_TextMatrix(I, 1)) - Val(.MSHFlexGrid1.get_TextMatrix(I, 3))
                                End If
                            Else
                                AssignMinGst = 0
                            End If
                            ' Shortfall against the Text15 level, computed only when Check8 is
                            ' ticked.
                            If .Check8.Checked = True Then AssignMinGstLev = Val(.Text15.Text) - Val(.MSHFlexGrid1.get_TextMatrix(I, 3))

                            ' The order quantity is the largest of four candidates, each with a
                            ' reason in OQr: level shortfall, sales need, pending daily wants and
                            ' Text15 shortfall. Comparisons are strict, so on a tie the earlier
                            ' candidate keeps its label, except that sales wins a tie with the
                            ' level shortfall. Example: shortfall 38, need 14 and wants 40 give 40
                            ' "BY DAILY WANTING".
                            If Val(AssignMinGst) > Val(ReqQty) Then
                                AssignPordQty = Val(AssignMinGst)
                                OQr = "BY MIN/MAX"
                            Else
                                AssignPordQty = Val(ReqQty)
                                OQr = "BY SALES"
                            End If
                            If Val(RecCount4) > Val(AssignPordQty) Then
                                AssignPordQty = Val(RecCount4)
                                OQr = "BY DAILY WANTING"
                            End If
                            If Val(AssignMinGstLev) > Val(AssignPordQty) Then
                                AssignPordQty = Val(AssignMinGstLev)
                                OQr = "BY STOCK(MIN QTY)"
                            End If
                            ' Rounds a positive fraction up to a whole unit: 14.2 becomes 15 and
                            ' 14 stays 14. Negative values are only truncated toward zero, e.g.
                            ' -3.5 becomes -3.
                            AssignPordQtyX = Fix(Val(AssignPordQty))
                            If Val(AssignPordQty) > Val(AssignPordQtyX) Then
                                AssignPordQty = Val(AssignPordQtyX) + 1
                            Else
                                AssignPordQty = Val(AssignPordQtyX)
                            End If
                            ' When nothing positive remains, the quantity falls back to Maximum
                            ' (or Minimum) minus stock. It is labelled "BY STOCK" only in
                            ' stock-out mode without level mode, and "BY MIN/MAX" otherwise.
                            If Val(AssignPordQty) <= 0 Then
                                If Val(.MSHFlexGrid1.get_TextMatrix(I, 2)) > 0 Then
                                    AssignPordQty = Val(.MSHFlexGrid1.get_TextMatrix(I, 2)) - Val(.MSHFlexGrid1.get_TextMatrix(I, 3))
                                Else
                                    AssignPordQty = Val(.MSHFlexGrid1.get_TextMatrix(I, 1)) - Val(.MSHFlexGrid1.get_TextMatrix(I, 3))
                                End If
                                If .Check6.Checked = True Then
                                    If Not .Check3.Checked = True Then
                                        OQr = "BY STOCK"
                                    Else
                                        OQr = "BY MIN/MAX"
                                    End If
                                Else
                                    OQr = "BY MIN/MAX"
                                End If
                            End If
                            ' Order quantities never go below 0, so stock above the level yields
                            ' 0.
                            If Val(AssignPordQty) < 0 Then AssignPordQty = 0
                            ' Every supplier field is reset per row so values from the previous
                            ' product cannot carry into this one.
                            One = ""
                            TOrdParty = ""
                            ToOrder = ""
                            ToOrderPcode = ""
                            LastPurSup = ""
                            LastPurSupPcode = ""
                            SPoD = ""
                            TOrdPCode = ""
                            SPrateB = 0
                            SPoDA = ""
                            PCodeA = ""
                            PRateB = 0
                            PrSuppl = ""
                            PCode1 = ""
                            LastPur = ""
                            PrSupplB = ""
                            PCode1B = ""
                            LastPurB = ""
                            ' Column 4 is the proposed order quantity.
                            .MSHFlexGrid1.set_TextMatrix(I, 4, CStr(Val(AssignPordQty)))
                            ' SplOne is reused to hold this row's Spl1 value; its SQL text was
                            ' already embedded in the query, so overwriting it does not affect
                            ' this run.
                            If Not IsDBNull(RsOrderProduct.Fields("Spl1").Value) Then
                                If RsOrderProduct.Fields("Spl1").Value.ToString <> "" Then
                                    SplOne = CStr(RsOrderProduct.Fields("Spl1").Value)
                                Else
                                    SplOne = ""
                                End If
                            Else
                                SplOne = ""
                            End If
                            If Not IsDBNull(RsOrderProduct.Fields("Spl2").Value) Then
                                If RsOrderProduct.Fields("Spl2").Value.ToString <> "" Then
                                    SplTwo = CStr(RsOrderProduct.Fields("Spl2").Value)
                                Else
                                    SplTwo = ""
                                End If
                            Else
                                SplTwo = ""
                            End If
                            If Not IsDBNull(RsOrderProduct.Fields("Spl2A").Value) Then
                                If RsOrderProduct.Fields("Spl2A").Value.ToString <> "" Then
                                    SplTwoA = CStr(RsOrderProduct.Fields("Spl2A").Value)
                                Else
                                    SplTwoA = ""
                                End If
                            Else
                                SplTwoA = ""
                            End If
                            ' Splitting "name::code" gives the default supplier's name and code.
                            If CStr(Trim(SplOne)) <> "" Then
                                TStr1 = Split(SplOne, "::")
                                One = TStr1(0)
                                TOrdParty = TStr1(1)
                            End If
                            ' Spl2 and Spl2A each give a name, a code and a value. The value is a
                            ' margin percentage, or a net rate when the source had no positive
                            ' mrp.
                            If CStr(Trim(SplTwo)) <> "" Then
                                TStr2 = Split(SplTwo, "::")
                                SPoD = TStr2(0)
                                TOrdPCode = TStr2(1)
                                SPrateB = CDbl(TStr2(2))
                            End If
                            If CStr(Trim(SplTwoA)) <> "" Then
                                TStr2A = Split(SplTwoA, "::")
                                SPoDA = TStr2A(0)
                                PCodeA = TStr2A(1)
                                PRateB = CDbl(TStr2A(2))
                            End If
                            ' The best supplier comes from purchases when its value is at least
                            ' the transfer-in value, and from transfer-ins otherwise. Example:
                            ' purchase margin 30 against transfer-in 25 picks the purchase side,
                            ' and equal values also pick purchases.
                            If Val(SPrateB) >= Val(PRateB) Then
                                If CStr(Trim(SPoD)) <> "" Then
                                    ToOrder = SPoD
                                    ToOrderPcode = TOrdPCode
                                End If
                            Else
                                If CStr(Trim(SPoDA)) <> "" Then
                                    ToOrder = SPoDA
                                    ToOrderPcode = PCodeA
                                End If
                            End If
                            ' Spl3 and Spl3A describe the last purchase and the last posted
                            ' transfer-in, each as name::code::date.
                            If Not IsDBNull(RsOrderProduct.Fields("Spl3")) Then
                                If RsOrderProduct.Fields("Spl3").Value.ToString <> "" Then
                                    SPrate1 = CStr(RsOrderProduct.Fields("Spl3").Value)
                                Else
                                    SPrate1 = ""
                                End If
                            Else
                                SPrate1 = ""
                            End If
                            If Not IsDBNull(RsOrderProduct.Fields("Spl3A").Value) Then
                                If RsOrderProduct.Fields("Spl3A").Value.ToString <> "" Then
                                    SPrate1B = CStr(RsOrderProduct.Fields("Spl3A").Value)
                                Else
                                    SPrate1B = ""
                                End If
                            Else
                                SPrate1B = ""
                            End If

                            If CStr(Trim(SPrate1)) <> "" Then
                                TStr3 = Split(SPrate1, "::")
                                PrSuppl = TStr3(0)
                                PCode1 = TStr3(1)
                                LastPur = TStr3(2)
                            End If

                            If CStr(Trim(SPrate1B)) <> "" Then
                                TStr4 = Split(SPrate1B, "::")
                                PrSupplB = TStr4(0)
                                PCode1B = TStr4(1)
                                LastPurB = TStr4(2)
                            End If

                            ' The last supplier is whichever source has the later date, with equal
                            ' dates going to the transfer-in side. When only one date exists, that
                            ' source's supplier is used.
                            If CStr(Trim(LastPur)) <> "" Then
                                If CStr(Trim(LastPurB)) <> "" Then
                                    If CDate(LastPur) > CDate(LastPurB) Then
                                        If CStr(Trim(PrSuppl)) <> "" Then
                                            LastPurSup = PrSuppl
                                            LastPurSupPcode = PCode1
                                        End If
                                    Else
                                        If CStr(Trim(PrSupplB)) <> "" Then
                                            LastPurSup = PrSupplB
                                            LastPurSupPcode = PCode1B
                                        End If
                                    End If
                                Else
                                    If CStr(Trim(PrSuppl)) <> "" Then
                                        LastPurSup = PrSuppl
                                        LastPurSupPcode = PCode1
                                    End If
                                End If
                            Else
                                If CStr(Trim(PrSupplB)) <> "" Then
                                    LastPurSup = PrSupplB
                                    LastPurSupPcode = PCode1B
                                End If
                            End If
                            ' With Text2 blank, the default supplier name goes in column 9.
                            ' Otherwise Text2 is written to column 10, and Text6's value replaces
                            ' the default supplier code used for column 26.
                            If SK_FrmOrder.Text2.Text = "" Then
                                If CStr(Trim(One)) <> "" Then .MSHFlexGrid1.set_TextMatrix(I, 9, CStr(Trim(One)))
                            Else
                                .MSHFlexGrid1.set_TextMatrix(I, 10, CStr(Trim(SK_FrmOrder.Text2.Text)))
                                TOrdParty = CStr(Val(SK_FrmOrder.Text6.Text))
                            End If
                            ' Column 12 shows the last supplier and column 14 the best-margin
                            ' supplier; each stays blank when none was found.
                            If CStr(Trim(LastPurSup)) <> "" Then .MSHFlexGrid1.set_TextMatrix(I, 12, Trim(LastPurSup))

                            If CStr(Trim(ToOrder)) <> "" Then .MSHFlexGrid1.set_TextMatrix(I, 14, CStr(Trim(ToOrder)))

                            If Not IsDBNull(RsOrderProduct.Fields("Packing").Value) Then
                                .MSHFlexGrid1.set_TextMatrix(I, 15, CStr(RsOrderProduct.Fields("Packing").Value))
                            Else
                                .MSHFlexGrid1.set_TextMatrix(I, 15, "")
                            End If
                            ' Column 16 holds the rate chosen through SPrate, and column 17 the
                            ' mrp with two decimals.
                            .MSHFlexGrid1.set_TextMatrix(I, 16, CStr(pms.DecimalUpto24Num(Val(RsOrderProduct.Fields("Prate").Value.ToString))))
                            .MSHFlexGrid1.set_TextMatrix(I, 17, Format(Val(RsOrderProduct.Fields("Mrp").Value.ToString), "########0.00"))
                            ' Column 18 multiplies the order quantity by Val of the packing text,
                            ' which reads only the leading number: 4 with "10 X 15" gives 40.
                            .MSHFlexGrid1.set_TextMatrix(I, 18, CStr(Val(.MSHFlexGrid1.get_TextMatrix(I, 4)) * Val(.MSHFlexGrid1.get_TextMatrix(I, 15))))
                            .MSHFlexGrid1.set_TextMatrix(I, 17, Format(Val(.MSHFlexGrid1.get_TextMatrix(I, 17)), "########0.00"))
                            ' Column 19 carries the product's purchase tax.
                            .MSHFlexGrid1.set_TextMatrix(I, 19, CStr(RsOrderProduct.Fields("Ptax").Value))

                            ' Column 24 gets the company name, and is left blank when the name is
                            ' Null.
                            If IsDBNull(RsOrderProduct.Fields("Company").Value) Then
                                .MSHFlexGrid1.set_TextMatrix(I, 24, "")
                            Else
                                If RsOrderProduct.Fields("Company").Value.ToString <> "" Then
                                    .MSHFlexGrid1.set_TextMatrix(I, 24, CStr(RsOrderProduct.Fields("Company").Value))
                                End If
                            End If
                            'Supplier details
                            .MSHFlexGrid1.set_TextMatrix(I, 26, CStr(Val(TOrdParty)))
                            ' Columns 26, 27 and 28 hold the default, last and best supplier
                            ' codes. Each is 0 when absent, since Val of an empty string is 0.
                            .MSHFlexGrid1.set_TextMatrix(I, 27, CStr(Val(LastPurSupPcode)))
                            .MSHFlexGrid1.set_TextMatrix(I, 28, CStr(Val(ToOrderPcode)))
                            ' Column 33 records the reason label, and column 34 the product's pno.
                            .MSHFlexGrid1.set_TextMatrix(I, 33, OQr)
                            .MSHFlexGrid1.set_TextMatrix(I, 34, CStr(RsOrderProduct.Fields("pno").Value))
                            ' PurOrderCal runs once per added row, after all of that row's columns
                            ' are filled, with the row index converted to Short.
                            PurOrderCal(SK_FrmOrder, CShort(Val(I)), SK_FrmOrder)
                        End If
                        ' The recordset advances for every product, including those skipped by the
                        ' need test.
                        RsOrderProduct.MoveNext()
                    Loop
                End If
                ' The recordset is closed once all rows are read; the reference is released after
                ' the form block.
                If Not RsOrderProduct Is Nothing Then RsOrderProduct.Close()
            End If
            ' In daily-want mode, dmAppendMissingDailyOrderProducts receives the same date range
            ' used for SumPoD and CountPoD.
            If .Check4.Checked = True Then dmAppendMissingDailyOrderProducts(SK_FrmOrder, NextDate2, NextDate1)
            ' Styling runs only when at least one data row exists. Row 0 is made the fixed header,
            ' and with flexFillRepeat each cell property applies to the whole selected range. This
            ' gives columns 7, 9, 11 and 13 the Image1 picture at alignment 4 and the fixed-row
            ' back colour.
            If .MSHFlexGrid1.Rows > 1 Then
                .MSHFlexGrid1.FixedRows = 1
                .MSHFlexGrid1.FillStyle = MSHierarchicalFlexGridLib.FillStyleSettings.flexFillRepeat
                .MSHFlexGrid1.Row = 1
                .MSHFlexGrid1.Col = 7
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
                ' Single-cell fill is restored so later property changes affect one cell, and the
                ' cursor is left on row 1, column 1.
                .MSHFlexGrid1.FillStyle = MSHierarchicalFlexGridLib.FillStyleSettings.flexFillSingle
                .MSHFlexGrid1.Row = 1
                .MSHFlexGrid1.Col = 1
            End If
        End With
        RsOrderProduct = Nothing
    End Sub

End Module
