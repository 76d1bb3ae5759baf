' Values stock in money. It produces an opening figure for everything dated before the first date,
' and a closing figure that adds the movements between the two dates. ReturnOpeningclosingstock
' opens one ADO connection and builds one SELECT per kind of stock document, in a
' before-the-period and a within-the-period version, then unions the versions picked by P_RTYPE.
' Before the final query runs, the pre-period rows are first copied through the scratch table
' TEMP4 (type 3) or TEMP1 (types 1 and 2). A single pass over the final union adds 'A' rows and
' subtracts 'B' rows, sending each by its Type1 tag to the opening or the movement total, and
' returns both totals in one '|'-separated string. TEMP1 and TEMP4 are emptied and refilled by
' each call, so whatever they hold belongs to the most recent call.
Imports ADODB

Partial Module Module2
    ''' <summary>
    ''' Returns text shaped like "480.00|PMS|660.00": opening total, a fixed marker, then closing
    ''' total. constring goes to ADODB.Connection.Open, and p_Dt1 and p_Dt2 bound the period.
    ''' P_RTYPE (1, 2 or 3) picks which document families are read, rtvar picks the Stock rate that
    ''' values quantities, and frqty equal to 1 makes free quantity count as well. The non-date
    ''' parameters are Object and compared by late binding, so a numeric string such as "1" compares
    ''' equal to 1.
    ''' </summary>
    Public Function ReturnOpeningclosingstock(constring As Object, p_Dt1 As String, p_Dt2 As String, P_RTYPE As Object, rtvar As Object, frqty As Object) As Object
        ' From here on every run-time error is skipped and the next statement runs. A failed Open,
        ' a bad query or an unreadable field never reaches the caller, and later statements still
        ' execute with whatever the variables already held.
        On Error Resume Next
        ' As Double applies to every name in this list. op3 accumulates the opening value and op4
        ' the in-period movement, which later becomes the closing value. op1, op2, op5 and op6
        ' receive the other rates split from the same Rate text as op.
        Dim op1, op2, op3, op4, op5, op6 As Double
        ' Holds the valuation rate of the row currently being read, taken from the fifth piece of
        ' its Rate text.
        Dim op As Double
        ' Despite their prefix these are numbers. r_strf and r_stre hold a row's billed and free
        ' quantity after non-positive values are cut to zero, and fn is the quantity that is
        ' actually multiplied by the rate.
        Dim fn, r_stre, r_strf As Double
        ' Receives the pieces of a Rate value split on ':$:'. Indices 0 to 3 are the four base
        ' Stock rates and index 4 is the rate chosen by rtvar.
        Dim rtarr() As Object
        ' P_STR becomes the final SQL text. rec_all collects the queries over documents dated
        ' before p_Dt1, and per_all those dated within the period, each joined with UNION.
        Dim P_STR As String = String.Empty, per_all As String = String.Empty, rec_all As String = String.Empty
        ' Each query string declared here returns the same 21 columns in the same order: TAX,
        ' Type2, Type1, Type, Pno1, Pno, Product, Ncases, Pack1, Pack2, PurTax, Company,
        ' GroupName, Batchno, Expdate, Qty, Free, Amount, Rate, Mrp, opamt. UNION matches columns
        ' by position, so any new query or edit must keep that order and count.
        Dim r_strw As String = String.Empty, r_strx As String = String.Empty, r_stry As String = String.Empty
        Dim r_straa As String = String.Empty, r_stras As String = String.Empty, r_strbg As String = String.Empty
        Dim r_strbt As String = String.Empty, r_strt As String = String.Empty, r_strh As String = String.Empty
        Dim r_strd As String = String.Empty, r_strc As String = String.Empty, r_strbs As String = String.Empty
        ' r_strbg1 (challan, Type1 '1'), r_strba (credit, '4') and r_strbq (replace in, '5') add
        ' to the period movement. r_strbs (replace out, '17') subtracts from it. r_strba and
        ' r_strbq, like the debit and return queries, take only detail lines whose Status is 'F'.
        Dim r_strbq As String = String.Empty, r_strba As String = String.Empty, r_strbg1 As String = String.Empty
        ' rplist (pack out, Type1 '12') and r_strsp (sample, '15') subtract in-period quantities.
        ' Pack quantity is taken as quantity minus ConvQty, so it can come out negative; the loop
        ' counts a negative quantity as zero.
        Dim r_strsp As String = String.Empty, rplist As String = String.Empty, r_stra As String = String.Empty
        ' R_STR2 (purchases, Type1 '2') adds in-period quantities and r_strg (sales, Type1 '13')
        ' subtracts them. These two and some others sum a detail tax column into TAX, while
        ' queries such as rplist report SUM(0); the totals never read TAX.
        Dim r_strg As String = String.Empty, r_strb As String = String.Empty, R_STR2 As String = String.Empty
        Dim rec_str25 As String = String.Empty, rec_str24 As String = String.Empty, rec_str23 As String = String.Empty
        ' rec_str20 to rec_str25, together with rec_str11 and rec_str13, take only detail lines
        ' with Status 'F'. The return queries are dated by the header they join to: sale, pack,
        ' transfer-in, transfer-out or purchase. So a return counts before or within the period
        ' according to that header's date.
        Dim rec_str22 As String = String.Empty, rec_str21 As String = String.Empty, rec_str20 As String = String.Empty
        ' rec_str15 to rec_str19 cover shortage, surplus, breakage, hold and release before p_Dt1.
        ' They also require quantity or free quantity above zero on the detail line.
        Dim rec_str19 As String = String.Empty, rec_str18 As String = String.Empty, rec_str17 As String = String.Empty
        Dim rec_str16 As String = String.Empty, rec_str15 As String = String.Empty, rec_str14 As String = String.Empty
        Dim rec_str13 As String = String.Empty, rec_str11 As String = String.Empty, rec_str10 As String = String.Empty
        Dim rec_str9 As String = String.Empty, rec_str5 As String = String.Empty, rec_str4 As String = String.Empty
        ' rec_str and rec_str2 add purchases and transfers-in dated before p_Dt1 ('A'), and
        ' rec_str3 subtracts sales ('B'). Every pre-period query, like op_str and rec_str0,
        ' reports TAX as SUM(0).
        Dim rec_str3 As String = String.Empty, rec_str2 As String = String.Empty, rec_str As String = String.Empty
        ' rec_str0 reads prodstockopening with no date filter, keeping rows whose quantity
        ' formatted to two decimals is above zero, and tags them Type1 '0', Type 'A'. op_str
        ' yields one row per product with every quantity '0' and Type 'N'.
        Dim rec_str0 As String = String.Empty, op_str As String = String.Empty
        ' Jet expressions spliced into Sum() for the Amount column of the sales and transfer-out
        ' queries. Amount is carried into the scratch tables but never valued.
        Dim purchaseamt As String = String.Empty, saleamt As String = String.Empty
        Dim r_str As String = String.Empty
        ' rt_str is SQL text, not a value. strrtval first holds a label for the chosen rate, and
        ' inside the loop it is reused to hold each row's Rate text.
        Dim strrtval As String = String.Empty, strrate As String = String.Empty, rt_str As String = String.Empty
        ' Stays 0 unless one of the rtvar branches runs; the fallback below tests it.
        Dim fldcount As Integer
        ' The one connection used by every query and by the scratch-table writes. It is closed at
        ' the end of the function.
        Dim con As New ADODB.Connection
        ' If this Open fails, the error is skipped and every later query on con fails too, so the
        ' totals stay at their starting zero.
        con.Open(constring)
        ' With As New each name gets its own Recordset. rs1 is the writable scratch table, rs2
        ' reads the union being copied, and rs reads the final union that is valued.
        Dim rs1, rs2, rs As New ADODB.Recordset
        ' The totals start at zero and rows only add to or subtract from them.
        op3 = 0
        op4 = 0
        ' The queries below write each date as a #...# literal themselves, so any # signs already
        ' in the caller's text are removed to avoid doubled delimiters. The remaining text goes
        ' into the SQL unchanged, so its format decides how the database reads the date.
        p_Dt1 = Replace(p_Dt1, "#", String.Empty)
        p_Dt2 = Replace(p_Dt2, "#", String.Empty)

        ' Base of every Rate value, taken from the first matching Stock row: purchase rate, sale
        ' rate, MRP and net rate. Each is formatted with two to seven decimals and joined by
        ' ':$:'. The loop splits on that separator and reads these four into op1, op2, op5 and
        ' op6.
        rt_str = "Format(First(Stock.Purchaserate),'########0.00#####') + ':$:' + Format(First(Stock.Salerate),'########0.00#####') + ':$:' + Format(First(Stock.MRP),'########0.00#####') + ':$:' + Format(First(Stock.Netrate),'########0.00#####')"
        ' rtvar chooses the fifth piece of the Rate text, the rate that values quantities: 1
        ' purchase, 2 sale, 3 trade, 4 inst, 5 net, 6 MRP. Each branch appends it with two to four
        ' decimals and sets fldcount to 5.
        If rtvar = 1 Then
            strrate = "purchaserate"
            strrtval = "PUR RATE"
            rt_str = rt_str & " + ':$:' + Format(First(Stock.Purchaserate),'########0.00##')"
            ' fldcount is only tested against zero below; it records that a valuation piece was
            ' appended and is not used as a count.
            fldcount = 5
        End If
        ' With 2, sale rate appears twice, as the second base piece and again as the fifth,
        ' valuing piece.
        If rtvar = 2 Then
            strrate = "salerate"
            strrtval = "SALE RATE"
            rt_str = rt_str & " + ':$:' + Format(First(Stock.SaleRate),'########0.00##')"
            fldcount = 5
        End If
        ' Trade rate is not among the four base pieces, so this fifth piece is the only place it
        ' reaches the loop.
        If rtvar = 3 Then
            strrate = "traderate"
            strrtval = "TRADE RATE"
            rt_str = rt_str & " + ':$:' + Format(First(Stock.Traderate),'########0.00##')"
            fldcount = 5
        End If
        ' Inst rate, like trade rate, appears only as the fifth piece.
        If rtvar = 4 Then
            strrate = "instrate"
            strrtval = "INST RATE"
            rt_str = rt_str & " + ':$:' + Format(First(Stock.InstRate),'########0.00##')"
            fldcount = 5
        End If
        ' With 5, net rate appears both as the fourth base piece and as the valuing piece.
        If rtvar = 5 Then
            strrate = "netrate"
            strrtval = "NET RATE"
            rt_str = rt_str & " + ':$:' + Format(First(Stock.NetRate),'########0.00##')"
            fldcount = 5
        End If
        ' With 6, MRP appears both as the third base piece and as the valuing piece.
        If rtvar = 6 Then
            strrate = "mrp"
            strrtval = "M.R.P."
            rt_str = rt_str & " + ':$:' + Format(First(Stock.Mrp),'########0.00##')"
            fldcount = 5
        End If
        ' Any rtvar outside 1 to 6 leaves fldcount at 0, so purchase rate becomes the valuing
        ' piece. Either way the Rate text has at least five pieces, which the loop relies on when
        ' it reads index 4.
        If Val(fldcount) = 0 Then
            ' Label for the purchase-rate fallback; it is overwritten for each row in the loop.
            strrtval = "PUR RATE"
            rt_str = rt_str & " + ':$:' + Format(First(Stock.Purchaserate),'########0.00##')"
        End If
        ' Wraps the rate text in iif. One branch appends the Stock expiry date as a sixth ':$:'
        ' piece in dd/MM/yyyy form, and the other leaves five pieces. The loop reads only indices
        ' 0 to 4, so the branch taken does not change any value.
        r_str = "iif(First(Stock.expdate)<>null,"
        r_str = r_str & rt_str
        ' Each query embeds this as (Select ... From Stock Where Stock.Pno1 equals the detail Pno1
        ' and both batch numbers match after trimming spaces). So Rate comes from the Stock row
        ' for that product and batch, and First() picks one when several Stock rows match. A batch
        ' stored as " B1 " in one table and "B1" in the other still matches.
        r_str = r_str & " + ':$:' + Format(First(Stock.expdate),'dd/MM/yyyy')," & rt_str & ")"

        ' Cleared and then set to fixed expressions; nothing between changes them.
        saleamt = ""
        purchaseamt = ""
        ' Sale line value net of discount, used by both the pre-period and the in-period sales
        ' query.
        saleamt = "saledetail.Amount - saledetail.discount"
        ' The same net-of-discount form for transfer-out lines, used by both transfer-out queries.
        purchaseamt = "transferoutdetail.Amount - transferoutdetail.discount"
        ' all products with zero values
        op_str = "SELECT SUM(0) AS TAX,'0' As Type2,'0' As Type1,'N' As Type,product.pno1 As Pno1,product.pno As Pno,product.pname As Product,Product.noofcase As Ncases,Product.Pack1 As Pack1,Product.Pack2 As Pack2,Product.Purchasetax As PurTax,Party.Pname As Company,Product.GroupName As GroupName,'' As Batchno,'' As Expdate, '0' As Qty , '0' As Free, '0' As Amount,'0' As Rate,Product.Mrp As Mrp,'0' as opamt FROM Party INNER JOIN product On Party.Pcode = Product.Company Group By product.pname,Product.pno,Product.noofcase,Product.Pack1,Product.Pack2,Product.Purchasetax,Party.Pname,product.pno1,Product.Groupname,Product.Mrp"
        ' Opening stock
        rec_str0 = "SELECT SUM(0) AS TAX,'1' As Type2,'0' As Type1,'A' As Type,product.pno1 As Pno1,product.pno As Pno,product.pname As Product,Product.noofcase As Ncases,Product.Pack1 As Pack1,Product.Pack2 As Pack2,Product.Purchasetax As PurTax,Party.Pname As Company,Product.GroupName As GroupName,Prodstockopening.Batchno As Batchno,Prodstockopening.Expdate As Expdate, Sum(prodstockopening.quantity) As Qty , Sum(prodstockopening.quantityfree) As Free, Sum(prodstockopening.quantity * prodstockopening.purchaserate) As Amount,(Select " & r_str & _
            " From Stock Where Stock.Pno1 = Prodstockopening.Pno1 And Ltrim(Rtrim(Stock.Batchno)) = Ltrim(Rtrim(Prodstockopening.Batchno))) As Rate,prodstockopening.Mrp As Mrp,sum(prodstockopening.quantityfree*prodstockopening.purchaserate) as opamt  FROM Party INNER JOIN (product INNER JOIN prodstockopening ON product.pno1 = prodstockopening.pno1) On Party.Pcode = Product.Company WHERE format( prodstockopening.quantity,'#####0.00')>0 Group By product.pname,Product.pno,Product.noofcase,Product.Pack1,Product.Pack2,Product.Purchasetax,Party.Pname,product.pno1,Prodstockopening.Batchno,Prodstockopening.Expdate,Prodstockopening.Mrp,Product.Groupname,Prodstockopening.Pno1"
        ' For Purchase before the period
        rec_str = "SELECT SUM(0) AS TAX,'2' As Type2,'0' As Type1,'A' As Type,product.pno1 As Pno1,product.pno As Pno,product.pname As Product,Product.noofcase As Ncases,Product.Pack1 As Pack1,Product.Pack2 As Pack2,Product.Purchasetax As PurTax,Party.Pname As Company,Product.GroupName As GroupName, Purchasedetail.Batchno As Batchno,Purchasedetail.Expdate As Expdate,Sum(Purchasedetail.Qtybilled) As Qty, Sum(Purchasedetail.qtyfree + Purchasedetail.qtyRepl) As Free, Format(Sum(Purchasedetail.Total + Purchasedetail.ExciseCstAmt - Purchasedetail.discountamount),'########0.00') As Amount,(Select " & r_str & _
            " From Stock Where Stock.Pno1 = Purchasedetail.Pno1 And Ltrim(Rtrim(Stock.Batchno)) = Ltrim(Rtrim(Purchasedetail.Batchno))) As Rate,Purchasedetail.Mrp As Mrp ,sum(purchasedetail.qtyfree*purchasedetail.purchaserate) as opamt FROM ((Party INNER JOIN product On Party.Pcode = Product.Company) INNER JOIN Purchasedetail ON product.pno1 = Purchasedetail.pno1) INNER JOIN Purchase ON Purchasedetail.Sno = Purchase.Sno Where Purchase.Sdate < #" & p_Dt1 & _
            "#  Group By product.pname,Product.pno,Product.noofcase,Product.Pack1,Product.Pack2,Product.Purchasetax,Party.Pname,product.pno1,Purchasedetail.Batchno,Purchasedetail.Expdate,Purchasedetail.Mrp,Product.Groupname,Purchasedetail.Pno1"
        ' For transfer in
        rec_str2 = "SELECT SUM(0) AS TAX,'3' As Type2,'0' As Type1,'A' As Type,product.pno1 As Pno1,product.pno As Pno,product.pname As Product,Product.noofcase As Ncases,Product.Pack1 As Pack1,Product.Pack2 As Pack2,Product.Purchasetax As PurTax,Party.Pname As Company,Product.GroupName As GroupName,Transferindetail.Batchno As Batchno,Transferindetail.Expdate As Expdate, Sum(Transferindetail.Qtybilled) As Qty, Sum(Transferindetail.qtyfree + Transferindetail.qtyRepl) As Free, Sum(Transferindetail.Total + Transferindetail.ExciseCstAmt - Transferindetail.discountamount) As Amount,(Select " & r_str & _
            " From Stock Where Stock.Pno1 = Transferindetail.Pno1 And Ltrim(rtrim(Stock.Batchno)) = Ltrim(rtrim(Transferindetail.Batchno))) As Rate,Transferindetail.Mrp As Mrp,sum(transferindetail.qtyfree*transferindetail.purchaserate) as opamt  FROM ((Party INNER JOIN product On Party.Pcode = Product.Company) INNER JOIN Transferindetail ON product.pno1 = Transferindetail.pno1) INNER JOIN Transferin ON Transferindetail.Sno = Transferin.Sno Where Transferin.Sdate < #" & p_Dt1 & _
            "# Group By product.pname,Product.pno,Product.noofcase,Product.Pack1,Product.Pack2,Product.Purchasetax,Party.Pname,product.pno1,Transferindetail.Batchno,Transferindetail.Expdate,Transferindetail.Mrp,Product.Groupname,Transferindetail.Pno1"
        ' For Sales
        rec_str3 = "SELECT SUM(0) AS TAX,'4' As Type2,'0' As Type1,'B' As Type,product.pno1 As Pno1,product.pno As Pno,product.pname As Product,Product.noofcase As Ncases,Product.Pack1 As Pack1,Product.Pack2 As Pack2,Product.Purchasetax As PurTax,Party.Pname As Company,Product.GroupName As GroupName,Saledetail.Batchno As Batchno,Saledetail.Expdate As Expdate, Sum(saledetail.quantity) As Qty , Sum(saledetail.freequantity + saledetail.RepQty) As Free, Sum(" & saleamt & _
            ") As Amount,(Select " & r_str & _
            " From Stock Where Stock.Pno1 = Saledetail.Pno1 And Ltrim(Rtrim(Stock.Batchno)) = Ltrim(Rtrim(Saledetail.Batchno))) As Rate,Saledetail.Mrp As Mrp,sum(saledetail.freequantity*saledetail.rate) as opamt  FROM ((Party INNER JOIN product On Party.Pcode = Product.Company) INNER JOIN saledetail ON product.pno1 = saledetail.pno1) INNER JOIN sale ON saledetail.invno = sale.invno Where Sale.Invdate < #" & p_Dt1 & _
            "# Group By product.pname,Product.pno,Product.noofcase,Product.Pack1,Product.Pack2,Product.Purchasetax,Party.Pname,product.pno1,Saledetail.Batchno,Saledetail.Expdate,Saledetail.Mrp,Product.Groupname,Saledetail.Pno1"
        ' For transfer out
        rec_str4 = "SELECT SUM(0) AS TAX, '5' As Type2,'0' As Type1,'B' As Type,product.pno1 As Pno1,product.pno As Pno,product.pname As Product,Product.noofcase As Ncases,Product.Pack1 As Pack1,Product.Pack2 As Pack2,Product.Purchasetax As PurTax,Party.Pname As Company,Product.GroupName As GroupName,Transferoutdetail.Batchno As Batchno,Transferoutdetail.Expdate As Expdate,Sum(Transferoutdetail.quantity) As Qty,Sum(Transferoutdetail.freequantity + Transferoutdetail.RepQty) As Free,Sum(" & purchaseamt & _
            ") As Amount,(Select " & r_str & _
            " From Stock Where Stock.Pno1 = Transferoutdetail.Pno1 And Ltrim(Rtrim(Stock.Batchno)) = Ltrim(Rtrim(Transferoutdetail.Batchno))) As Rate,Transferoutdetail.Mrp As Mrp,sum(transferoutdetail.freequantity*transferoutdetail.rate) as opamt  FROM ((Party INNER JOIN product On Party.Pcode = Product.Company) INNER JOIN Transferoutdetail ON product.pno1 = Transferoutdetail.pno1) INNER JOIN Transferout ON Transferoutdetail.invno = Transferout.invno Where Transferout.Invdate < #" & p_Dt1 & _
            "# Group By product.pname,Product.pno,Product.noofcase,Product.Pack1,Product.Pack2,Product.Purchasetax,Party.Pname,product.pno1,Transferoutdetail.Batchno,Transferoutdetail.Expdate,Transferoutdetail.Mrp,Product.Groupname,Transferoutdetail.Pno1"
        ' Pack out
        rec_str5 = "SELECT SUM(0) AS TAX,'6' As Type2,'0' As Type1,'B' As Type,product.pno1 As Pno1,product.pno As Pno,product.pname As Product,Product.noofcase As Ncases,Product.Pack1 As Pack1,Product.Pack2 As Pack2,Product.Purchasetax As PurTax,Party.Pname As Company,Product.GroupName As GroupName,Packdetail.Batchno As Batchno,Packdetail.Expdate As Expdate, Sum(Packdetail.quantity - Packdetail.ConvQty) As Qty, Sum(Packdetail.freequantity + Packdetail.RepQty) As Free, Sum(Packdetail.quantity * Packdetail.rate - Packdetail.discount) As Amount,(Select " & r_str & _
            " From Stock Where Stock.Pno1 = Packdetail.Pno1 And Ltrim(Rtrim(Stock.Batchno)) = Ltrim(Rtrim(Packdetail.Batchno))) As Rate,Packdetail.Mrp As Mrp ,sum(packdetail.freequantity*packdetail.rate) as opamt  FROM ((Party INNER JOIN product On Party.Pcode = Product.Company) INNER JOIN Packdetail ON product.pno1 = Packdetail.pno1) INNER JOIN Pack ON Packdetail.invno = Pack.invno Where Pack.Invdate < #" & p_Dt1 & _
            "# Group By product.pname,Product.pno,Product.noofcase,Product.Pack1,Product.Pack2,Product.Purchasetax,Party.Pname,product.pno1,Packdetail.Batchno,Packdetail.Expdate,Packdetail.Mrp,Product.Groupname,Packdetail.Pno1"
        ' Sample
        rec_str9 = "SELECT SUM(0) AS TAX,'7' As Type2,'0' As Type1,'B' As Type,product.pno1 As Pno1,product.pno As Pno,product.pname As Product,Product.noofcase As Ncases,Product.Pack1 As Pack1,Product.Pack2 As Pack2,Product.Purchasetax As PurTax,Party.Pname As Company,Product.GroupName As GroupName,Sampledetail.Batchno As Batchno,Sampledetail.Expdate As Expdate, Sum(Sampledetail.quantity) As Qty , Sum(Sampledetail.freequantity) As Free, Sum(Sampledetail.quantity * Sampledetail.rate - sampledetail.discount) As Amount,(Select " & r_str & _
            " From Stock Where Stock.Pno1 = Sampledetail.Pno1 And Ltrim(rtrim(Stock.Batchno)) = Ltrim(Rtrim(Sampledetail.Batchno))) As Rate,Sampledetail.Mrp As Mrp,sum(sampledetail.freequantity*sampledetail.rate) as opamt  FROM ((Party INNER JOIN product On Party.Pcode = Product.Company) INNER JOIN Sampledetail ON product.pno1 = Sampledetail.pno1) INNER JOIN Sample ON Sampledetail.invno = Sample.invno Where Sample.Invdate < #" & p_Dt1 & _
            "# Group By product.pname,Product.pno,Product.noofcase,Product.Pack1,Product.Pack2,Product.Purchasetax,Party.Pname,product.pno1,Sampledetail.Batchno,Sampledetail.Expdate,Sampledetail.Mrp,Product.Groupname,Sampledetail.Pno1"
        ' Challan
        rec_str10 = "SELECT SUM(0) AS TAX,'8' As Type2,'0' As Type1,'A' As Type,product.pno1 As Pno1,product.pno As Pno,product.pname As Product,Product.noofcase As Ncases,Product.Pack1 As Pack1,Product.Pack2 As Pack2,Product.Purchasetax As PurTax,Party.Pname As Company,Product.GroupName As GroupName,Challandetail.Batchno As Batchno,Challandetail.Expdate As Expdate, Sum(Challandetail.Qtybilled - Challandetail.ConvQty) As Qty, Sum(Challandetail.qtyfree + Challandetail.qtyRepl) As Free, Sum(Challandetail.Qtybilled * Challandetail.Purchaserate - Challandetail.discountamount) As Amount,(Select " & r_str & _
            " From Stock Where Stock.Pno1 = Challandetail.Pno1 And Ltrim(Rtrim(Stock.Batchno)) = Ltrim(rtrim(Challandetail.Batchno))) As Rate,Challandetail.Mrp As Mrp, sum(challandetail.qtyfree*challandetail.purchaserate) as opamt  FROM ((Party INNER JOIN product On Party.Pcode = Product.Company) INNER JOIN Challandetail ON product.pno1 = Challandetail.pno1) INNER JOIN Challan ON Challandetail.Sno = Challan.Sno Where Challan.Sdate < #" & p_Dt1 & _
            "# Group By product.pname,Product.pno,Product.noofcase,Product.Pack1,Product.Pack2,Product.Purchasetax,Party.Pname,product.pno1,Challandetail.Batchno,Challandetail.Expdate,Challandetail.Mrp,Product.Groupname,Challandetail.Pno1"
        ' Credit
        rec_str11 = "SELECT SUM(0) AS TAX,'9' As Type2,'0' As Type1,'A' As Type,product.pno1 As Pno1,product.pno As Pno,product.pname As Product,Product.noofcase As Ncases,Product.Pack1 As Pack1,Product.Pack2 As Pack2,Product.Purchasetax As PurTax,Party.Pname As Company,Product.GroupName As GroupName,Creditdetail.Batchno As Batchno,Creditdetail.Expdate As Expdate, Sum(creditdetail.quantity) As Qty, Sum(creditdetail.quantityfree) As Free, Sum(creditdetail.Amount - creditdetail.discount) As Amount,(Select " & r_str & _
            " From Stock Where Stock.Pno1 = Creditdetail.Pno1 And Ltrim(Rtrim(Stock.Batchno)) = Ltrim(Rtrim(Creditdetail.Batchno))) As Rate,Creditdetail.Mrp As Mrp , sum(creditdetail.quantityfree*creditdetail.rate1) as opamt FROM ((Party INNER JOIN product On Party.Pcode = Product.Company) INNER JOIN creditdetail ON product.pno1 = creditdetail.pno1) INNER JOIN credit ON creditdetail.creditno = credit.creditno Where Creditdetail.Status = 'F' And  Credit.Creditdate < #" & p_Dt1 & _
            "# Group By product.pname,Product.pno,Product.noofcase,Product.Pack1,Product.Pack2,Product.Purchasetax,Party.Pname,product.pno1,Creditdetail.Batchno,Creditdetail.Expdate,Creditdetail.Mrp,Product.GroupName,Creditdetail.Pno1"
        ' Replace in
        rec_str13 = "SELECT SUM(0) AS TAX,'10' As Type2,'0' As Type1,'A' As Type,product.pno1 As Pno1,product.pno As Pno,product.pname As Product,Product.noofcase As Ncases,Product.Pack1 As Pack1,Product.Pack2 As Pack2,Product.Purchasetax As PurTax,Party.Pname As Company,Product.GroupName As GroupName,Replaceindetail.Batchno As Batchno,Replaceindetail.Expdate As Expdate,Sum(Replaceindetail.quantity) As Qty,Sum(Replaceindetail.quantityfree) As Free,Sum(Replaceindetail.quantity*Replaceindetail.rate1-Replaceindetail.discount) As Amount,(Select " & r_str & _
            " From Stock Where Stock.Pno1 = Replaceindetail.Pno1 And Ltrim(Rtrim(Stock.Batchno)) = Ltrim(Rtrim(Replaceindetail.Batchno))) As Rate,Replaceindetail.Mrp As Mrp,sum(Replaceindetail.quantityfree*Replaceindetail.rate1) as opamt FROM ((Party INNER JOIN product On Party.Pcode = Product.Company) INNER JOIN Replaceindetail ON product.pno1 = Replaceindetail.pno1) INNER JOIN Replacein ON Replaceindetail.creditno = Replacein.creditno Where Replaceindetail.Status = 'F' And Replacein.Creditdate < #" & p_Dt1 & _
            "#  Group By product.pname,Product.pno,Product.noofcase,Product.Pack1,Product.Pack2,Product.Purchasetax,Party.Pname,product.pno1,Replaceindetail.Batchno,Replaceindetail.Expdate,Replaceindetail.Mrp,Product.Groupname,Replaceindetail.Pno1"
        ' Replace out
        rec_str14 = "SELECT SUM(0) AS TAX,'11' As Type2,'0' As Type1,'B' As Type,product.pno1 As Pno1,product.pno As Pno,product.pname As Product,Product.noofcase As Ncases,Product.Pack1 As Pack1,Product.Pack2 As Pack2,Product.Purchasetax As PurTax,Party.Pname As Company,Product.GroupName As GroupName,Replaceoutdetail.Batchno As Batchno,Replaceoutdetail.Expdate As Expdate, Sum(Replaceoutdetail.quantity) As Qty, Sum(Replaceoutdetail.freequantity) As Free, Sum(Replaceoutdetail.quantity * Replaceoutdetail.rate - Replaceoutdetail.discount) As Amount,(Select " & r_str & _
            " From Stock Where Stock.Pno1 = Replaceoutdetail.Pno1 And Ltrim(Rtrim(Stock.Batchno)) = Ltrim(Rtrim(Replaceoutdetail.Batchno))) As Rate,Replaceoutdetail.Mrp As Mrp,sum(Replaceoutdetail.freequantity*Replaceoutdetail.rate) as opamt  FROM ((Party INNER JOIN product On Party.Pcode = Product.Company) INNER JOIN Replaceoutdetail ON product.pno1 = Replaceoutdetail.pno1) INNER JOIN Replaceout ON Replaceoutdetail.invno = Replaceout.invno Where Replaceout.Invdate < #" & p_Dt1 & _
            "# Group By product.pname,Product.pno,Product.noofcase,Product.Pack1,Product.Pack2,Product.Purchasetax,Party.Pname,product.pno1,Replaceoutdetail.Batchno,Replaceoutdetail.Expdate,Replaceoutdetail.Mrp,Product.Groupname,Replaceoutdetail.Pno1"
        ' Shortage
        rec_str15 = "SELECT SUM(0) AS TAX,'12' As Type2,'0' As Type1,'B' As Type,product.pno1 As Pno1,product.pno As Pno,product.pname As Product,Product.noofcase As Ncases,Product.Pack1 As Pack1,Product.Pack2 As Pack2,Product.Purchasetax As PurTax,Party.Pname As Company,Product.GroupName As GroupName,Shortagedetail.Batchno As Batchno,Shortagedetail.Expdate As Expdate, Sum(Shortagedetail.quantity) As Qty, Sum(Shortagedetail.freequantity) As Free, Sum(Shortagedetail.quantity * Shortagedetail.rate) As Amount,(Select " & r_str & _
            " From Stock Where Stock.Pno1 = Shortagedetail.Pno1 And Ltrim(rtrim(Stock.Batchno)) = Ltrim(Rtrim(Shortagedetail.Batchno))) As Rate,Shortagedetail.Mrp As Mrp,sum(shortagedetail.freequantity*shortagedetail.rate) as opamt  FROM ((Party INNER JOIN product On Party.Pcode = Product.Company) INNER JOIN Shortagedetail ON product.pno1 = Shortagedetail.pno1) INNER JOIN Shortage ON Shortagedetail.invno = Shortage.invno Where Shortage.Invdate < #" & p_Dt1 & _
            "# and (Shortagedetail.quantity>0 or Shortagedetail.freequantity>0)  Group By product.pname,Product.pno,Product.noofcase,Product.Pack1,Product.Pack2,Product.Purchasetax,Party.Pname,product.pno1,Shortagedetail.Batchno,Shortagedetail.Expdate,Shortagedetail.Mrp,Product.Groupname,Shortagedetail.Pno1"
        ' Surplus
        rec_str16 = "SELECT SUM(0) AS TAX,'13' As Type2,'0' As Type1,'A' As Type,product.pno1 As Pno1,product.pno As Pno,product.pname As Product,Product.noofcase As Ncases,Product.Pack1 As Pack1,Product.Pack2 As Pack2,Product.Purchasetax As PurTax,Party.Pname As Company,Product.GroupName As GroupName,Surplusdetail.Batchno As Batchno,Surplusdetail.Expdate As Expdate, Sum(Surplusdetail.quantity) As Qty, Sum(Surplusdetail.freequantity) As Free, Sum(Surplusdetail.quantity * Surplusdetail.rate) As Amount,(Select " & r_str & _
            " From Stock Where Stock.Pno1 = Surplusdetail.Pno1 And Ltrim(Rtrim(Stock.Batchno)) = Ltrim(Rtrim(Surplusdetail.Batchno))) As Rate,Surplusdetail.Mrp As Mrp,sum(surplusdetail.freequantity*surplusdetail.rate) as opamt  FROM ((Party INNER JOIN product On Party.Pcode = Product.Company) INNER JOIN Surplusdetail ON product.pno1 = Surplusdetail.pno1) INNER JOIN Surplus ON Surplusdetail.invno = Surplus.invno Where Surplus.Invdate < #" & p_Dt1 & _
            "# and (Surplusdetail.quantity>0 or Surplusdetail.freequantity>0)  Group By product.pname,Product.pno,Product.noofcase,Product.Pack1,Product.Pack2,Product.Purchasetax,Party.Pname,product.pno1,Surplusdetail.Batchno,Surplusdetail.Expdate,Surplusdetail.Mrp,Product.Groupname,Surplusdetail.Pno1"
        ' Breakage
        rec_str17 = "SELECT SUM(0) AS TAX,'14' As Type2,'0' As Type1,'B' As Type,product.pno1 As Pno1,product.pno As Pno,product.pname As Product,Product.noofcase As Ncases,Product.Pack1 As Pack1,Product.Pack2 As Pack2,Product.Purchasetax As PurTax,Party.Pname As Company,Product.GroupName As GroupName,Breakagedetail.Batchno As Batchno,Breakagedetail.Expdate As Expdate, Sum(Breakagedetail.quantity) As Qty, Sum(Breakagedetail.freequantity) As Free, Sum(Breakagedetail.quantity * Breakagedetail.rate) As Amount,(Select " & r_str & _
            " From Stock Where Stock.Pno1 = Breakagedetail.Pno1 And Ltrim(Rtrim(Stock.Batchno)) = Ltrim(rtrim(Breakagedetail.Batchno))) As Rate,Breakagedetail.Mrp As Mrp,sum(breakagedetail.freequantity*breakagedetail.rate) as opamt  FROM ((Party INNER JOIN product On Party.Pcode = Product.Company) INNER JOIN Breakagedetail ON product.pno1 = Breakagedetail.pno1) INNER JOIN Breakage ON Breakagedetail.invno = Breakage.invno Where Breakage.Invdate < #" & p_Dt1 & _
            "# and (breakagedetail.quantity>0 or breakagedetail.freequantity>0) Group By product.pname,Product.pno,Product.noofcase,Product.Pack1,Product.Pack2,Product.Purchasetax,Party.Pname,product.pno1,Breakagedetail.Batchno,Breakagedetail.Expdate,Breakagedetail.Mrp,Product.Groupname,Breakagedetail.Pno1"
        ' Hold
        rec_str18 = "SELECT SUM(0) AS TAX,'15' As Type2,'0' As Type1,'B' As Type,product.pno1 As Pno1,product.pno As Pno,product.pname As Product,Product.noofcase As Ncases,Product.Pack1 As Pack1,Product.Pack2 As Pack2,Product.Purchasetax As PurTax,Party.Pname As Company,Product.GroupName As GroupName,Holddetail.Batchno As Batchno,Holddetail.Expdate As Expdate, Sum(Holddetail.quantity) As Qty, Sum(Holddetail.freequantity) As Free, Sum(Holddetail.quantity * Holddetail.rate) As Amount,(Select " & r_str & _
            " From Stock Where Stock.Pno1 = Holddetail.Pno1 And Ltrim(Rtrim(Stock.Batchno)) = Ltrim(rtrim(Holddetail.Batchno))) As Rate,Holddetail.Mrp As Mrp,sum(holddetail.freequantity*holddetail.rate) as opamt  FROM ((Party INNER JOIN product On Party.Pcode = Product.Company) INNER JOIN Holddetail ON product.pno1 = Holddetail.pno1) INNER JOIN Hold ON Holddetail.invno = Hold.invno Where Hold.Invdate < #" & p_Dt1 & _
            "# and (Holddetail.quantity>0 or Holddetail.freequantity>0)  Group By product.pname,product.pno,Product.noofcase,Product.Pack1,Product.Pack2,Product.Purchasetax,Party.Pname,product.pno1,Holddetail.Batchno,Holddetail.Expdate,Holddetail.Mrp,Product.Groupname,Holddetail.Pno1"
        ' Release
        rec_str19 = "SELECT SUM(0) AS TAX,'16' As Type2,'0' As Type1,'A' As Type,product.pno1 As Pno1,product.pno As Pno,product.pname As Product,Product.noofcase As Ncases,Product.Pack1 As Pack1,Product.Pack2 As Pack2,Product.Purchasetax As PurTax,Party.Pname As Company,Product.GroupName As GroupName,Releasedetail.Batchno As Batchno,Releasedetail.Expdate As Expdate, Sum(Releasedetail.quantity) As Qty, Sum(Releasedetail.freequantity) As Free, Sum(Releasedetail.quantity * Releasedetail.rate) As Amount,(Select " & r_str & _
            " From Stock Where Stock.Pno1 = Releasedetail.Pno1 And Ltrim(Rtrim(Stock.Batchno)) = Ltrim(Rtrim(Releasedetail.Batchno))) As Rate,Releasedetail.Mrp As Mrp,sum(releasedetail.freequantity*releasedetail.rate) as opamt  FROM ((Party INNER JOIN product On Party.Pcode = Product.Company) INNER JOIN Releasedetail ON product.pno1 = Releasedetail.pno1) INNER JOIN Release ON Releasedetail.invno = Release.invno Where Release.Invdate < #" & p_Dt1 & _
            "# and (Releasedetail.quantity>0 or Releasedetail.freequantity>0)  Group By product.pname,Product.pno,Product.noofcase,Product.Pack1,Product.Pack2,Product.Purchasetax,Party.Pname,product.pno1,Releasedetail.Batchno,Releasedetail.Expdate,Releasedetail.Mrp,Product.Groupname,Releasedetail.Pno1"
        ' Debit
        rec_str20 = "SELECT SUM(0) AS TAX,'17' As Type2,'0' As Type1,'B' As Type,product.pno1 As Pno1,product.pno As Pno,product.pname As Product,Product.noofcase As Ncases,Product.Pack1 As Pack1,Product.Pack2 As Pack2,Product.Purchasetax As PurTax,Party.Pname As Company,Product.GroupName As GroupName,Debitdetail.Batchno As Batchno,Debitdetail.Expdate As Expdate, Sum(Debitdetail.quantity) As Qty, Sum(Debitdetail.quantityfree) As Free, Sum(Debitdetail.Amount - Debitdetail.discount) As Amount,(Select " & r_str & _
            " From Stock Where Stock.Pno1 = Debitdetail.Pno1 And Ltrim(Rtrim(Stock.Batchno)) = Ltrim(Rtrim(Debitdetail.Batchno))) As Rate,Debitdetail.Mrp As Mrp,sum(debitdetail.quantityfree*debitdetail.rate1) as opamt  FROM ((Party INNER JOIN product On Party.Pcode = Product.Company) INNER JOIN Debitdetail ON product.pno1 = Debitdetail.pno1) INNER JOIN Debit ON Debitdetail.creditno = Debit.creditno Where Debitdetail.Status = 'F' And Debit.Creditdate < #" & p_Dt1 & _
            "# Group By product.pname,Product.pno,Product.noofcase,Product.Pack1,Product.Pack2,Product.Purchasetax,Party.Pname,product.pno1,Debitdetail.Batchno,Debitdetail.Expdate,Debitdetail.Mrp,Product.Groupname,Debitdetail.Pno1"
        ' Sales return
        rec_str21 = "SELECT SUM(0) AS TAX,'18' As Type2,'0' As Type1,'A' As Type,product.pno1 As Pno1,product.pno As Pno,product.pname As Product,Product.noofcase As Ncases,Product.Pack1 As Pack1,Product.Pack2 As Pack2,Product.Purchasetax As PurTax,Party.Pname As Company,Product.GroupName As GroupName,Salesreturndetail.Batchno As Batchno,Salesreturndetail.Expdate As Expdate, Sum(Salesreturndetail.quantity) As Qty , Sum(Salesreturndetail.quantityfree) As Free, Sum(Salesreturndetail.quantity * Salesreturndetail.rate1 - Salesreturndetail.discount) As Amount,(Select " & r_str & _
            " From Stock Where Stock.Pno1 = Salesreturndetail.Pno1 And Ltrim(Rtrim(Stock.Batchno)) = Ltrim(Rtrim(Salesreturndetail.Batchno))) As Rate,Salesreturndetail.Mrp As Mrp,sum(salesreturndetail.quantityfree*salesreturndetail.rate1) as opamt  FROM ((Party INNER JOIN product On Party.Pcode = Product.Company) INNER JOIN Salesreturndetail ON product.pno1 = Salesreturndetail.pno1) INNER JOIN sale ON Salesreturndetail.Creditno = sale.invno Where Salesreturndetail.Status = 'F' And Sale.Invdate < #" & p_Dt1 & _
            "# Group By product.pname,Product.pno,Product.noofcase,Product.Pack1,Product.Pack2,Product.Purchasetax,Party.Pname,product.pno1,Salesreturndetail.Batchno,Salesreturndetail.Expdate,Salesreturndetail.Mrp,Product.Groupname,Salesreturndetail.Pno1"
        ' Pack return
        rec_str22 = "SELECT SUM(0) AS TAX,'19' As Type2,'0' As Type1,'A' As Type,product.pno1 As Pno1,product.pno As Pno,product.pname As Product,Product.noofcase As Ncases,Product.Pack1 As Pack1,Product.Pack2 As Pack2,Product.Purchasetax As PurTax,Party.Pname As Company,Product.GroupName As GroupName,Packreturndetail.Batchno As Batchno,Packreturndetail.Expdate As Expdate, Sum(Packreturndetail.quantity) As Qty, Sum(Packreturndetail.quantityfree) As Free, Sum(Packreturndetail.quantity * Packreturndetail.rate1 - Packreturndetail.discount) As Amount,(Select " & r_str & _
            " From Stock Where Stock.Pno1 = Packreturndetail.Pno1 And Ltrim(Rtrim(Stock.Batchno)) = Ltrim(Rtrim(Packreturndetail.Batchno))) As Rate,Packreturndetail.Mrp As Mrp,sum(PackReturnDetail.quantityfree*PackReturnDetail.rate1) as opamt  FROM ((Party INNER JOIN product On Party.Pcode = Product.Company) INNER JOIN Packreturndetail ON product.pno1 = Packreturndetail.pno1) INNER JOIN Pack ON Packreturndetail.Creditno = Pack.invno Where Packreturndetail.Status = 'F' And Pack.Invdate < #" & p_Dt1 & _
            "# Group By product.pname,Product.pno,Product.noofcase,Product.Pack1,Product.Pack2,Product.Purchasetax,Party.Pname,product.pno1,Packreturndetail.Batchno,Packreturndetail.Expdate,Packreturndetail.Mrp,Product.Groupname,Packreturndetail.Pno1"
        ' Transfer in return
        rec_str23 = "SELECT SUM(0) AS TAX,'20' As Type2,'0' As Type1,'B' As Type,product.pno1 As Pno1,product.pno As Pno,product.pname As Product,Product.noofcase As Ncases,Product.Pack1 As Pack1,Product.Pack2 As Pack2,Product.Purchasetax As PurTax,Party.Pname As Company,Product.GroupName As GroupName,TinReturnDetail.Batchno As Batchno,TinReturnDetail.Expdate As Expdate, Sum(TinReturnDetail.quantity) As Qty, Sum(TinReturnDetail.quantityfree) As Free, Sum(TinReturnDetail.quantity * TinReturnDetail.rate1 - TinReturnDetail.discount) As Amount,(Select " & r_str & _
            " From Stock Where Stock.Pno1 = Tinreturndetail.Pno1 And Ltrim(Rtrim(Stock.Batchno)) = Ltrim(Rtrim(Tinreturndetail.Batchno))) As Rate,TinReturnDetail.Mrp As Mrp,sum(TinReturnDetail.quantityfree*TinReturnDetail.rate1) as opamt  FROM ((Party INNER JOIN product On Party.Pcode = Product.Company) INNER JOIN TinReturnDetail ON product.pno1 = TinReturnDetail.pno1) INNER JOIN Transferin ON TinReturnDetail.Creditno = Transferin.Sno Where Tinreturndetail.Status = 'F' And Transferin.Sdate < #" & p_Dt1 & _
            "# Group By product.pname,Product.pno,Product.noofcase,Product.Pack1,Product.Pack2,Product.Purchasetax,Party.Pname,product.pno1,TinReturnDetail.Batchno,TinReturnDetail.Expdate,TinReturnDetail.Mrp,Product.Groupname,Tinreturndetail.Pno1"
        ' Transfer out return
        rec_str24 = "SELECT SUM(0) AS TAX,'21' As Type2,'0' As Type1,'A' As Type,product.pno1 As Pno1,product.pno As Pno,product.pname As Product,Product.noofcase As Ncases,Product.Pack1 As Pack1,Product.Pack2 As Pack2,Product.Purchasetax As PurTax,Party.Pname As Company,Product.GroupName As GroupName,toutreturndetail.Batchno As Batchno,toutreturndetail.Expdate As Expdate, Sum(toutreturndetail.quantity) As Qty, Sum(toutreturndetail.quantityfree) As Free, Sum(toutreturndetail.quantity * toutreturndetail.rate1 - toutreturndetail.discount) As Amount,(Select " & r_str & _
            " From Stock Where Stock.Pno1 = toutreturndetail.Pno1 And Ltrim(Rtrim(Stock.Batchno)) = Ltrim(Rtrim(toutreturndetail.Batchno))) As Rate,toutreturndetail.Mrp As Mrp,sum(toutreturndetail.quantityfree*toutreturndetail.rate1) as opamt  FROM ((Party INNER JOIN product On Party.Pcode = Product.Company) INNER JOIN toutreturndetail ON product.pno1 = toutreturndetail.pno1) INNER JOIN Transferout ON toutreturndetail.Creditno = Transferout.invno Where toutreturndetail.Status = 'F' And Transferout.Invdate < #" & p_Dt1 & _
            "# Group By product.pname,Product.pno,Product.noofcase,Product.Pack1,Product.Pack2,Product.Purchasetax,Party.Pname,product.pno1,toutreturndetail.Batchno,toutreturndetail.Expdate,toutreturndetail.Mrp,Product.Groupname,Toutreturndetail.Pno1"
        ' Purchase return
        rec_str25 = "SELECT SUM(0) AS TAX,'22' As Type2,'0' As Type1,'B' As Type,product.pno1 As Pno1,product.pno As Pno,product.pname As Product,Product.noofcase As Ncases,Product.Pack1 As Pack1,Product.Pack2 As Pack2,Product.Purchasetax As PurTax,Party.Pname As Company,Product.GroupName As GroupName,PurReturnDetail.Batchno As Batchno,PurReturnDetail.Expdate As Expdate, Sum(PurReturnDetail.quantity) As Qty, Sum(PurReturnDetail.quantityfree) As Free, Sum(PurReturnDetail.quantity * PurReturnDetail.rate1 - PurReturnDetail.discount) As Amount,(Select " & r_str & _
            " From Stock Where Stock.Pno1 = Purreturndetail.Pno1 And Ltrim(Rtrim(Stock.Batchno)) = Ltrim(Rtrim(Purreturndetail.Batchno))) As Rate,PurReturnDetail.Mrp As Mrp,sum(PurReturnDetail.quantityfree*PurReturnDetail.rate1) as opamt  FROM ((Party INNER JOIN product On Party.Pcode = Product.Company) INNER JOIN PurReturnDetail ON product.pno1 = PurReturnDetail.pno1) INNER JOIN Purchase ON PurReturnDetail.Creditno = Purchase.Sno Where Purreturndetail.Status = 'F' And Purchase.Sdate < #" & p_Dt1 & _
            "# Group By product.pname,Product.pno,Product.noofcase,Product.Pack1,Product.Pack2,Product.Purchasetax,Party.Pname,product.pno1,PurReturnDetail.Batchno,PurReturnDetail.Expdate,PurReturnDetail.Mrp,Product.Groupname,Purreturndetail.Pno1"

        ' Purchase in the period
        R_STR2 = "SELECT SUM(purchasedetail.TAX) AS TAX,'23' As Type2,'2' As Type1,'A' As Type,product.pno1 As Pno1,product.pno As Pno,product.pname As Product,Product.noofcase As Ncases,Product.Pack1 As Pack1,Product.Pack2 As Pack2,Product.Purchasetax As PurTax,Party.Pname As Company,Product.GroupName As GroupName, Purchasedetail.Batchno As Batchno,Purchasedetail.Expdate As Expdate,Sum(Purchasedetail.Qtybilled) As Qty, Sum(Purchasedetail.qtyfree + Purchasedetail.qtyRepl) As Free, Format(Sum(Purchasedetail.Total + Purchasedetail.ExciseCstAmt - Purchasedetail.discountamount),'########0.00') As Amount,(Select " & r_str & _
            " From Stock Where Stock.Pno1 = Purchasedetail.Pno1 And Ltrim(Rtrim(Stock.Batchno)) = Ltrim(Rtrim(Purchasedetail.Batchno))) As Rate,Purchasedetail.Mrp As Mrp,sum(purchasedetail.qtyfree*purchasedetail.purchaserate) as opamt  FROM ((Party INNER JOIN product On Party.Pcode = Product.Company) INNER JOIN Purchasedetail ON product.pno1 = Purchasedetail.pno1) INNER JOIN Purchase ON Purchasedetail.Sno = Purchase.Sno Where Purchase.Sdate Between #" & p_Dt1 & _
            "# And #" & p_Dt2 & _
            "# Group By product.pname,Product.pno,Product.noofcase,Product.Pack1,Product.Pack2,Product.Purchasetax,Party.Pname,product.pno1,Purchasedetail.Batchno,Purchasedetail.Expdate,Purchasedetail.Mrp,Product.Groupname,Purchasedetail.Pno1"
        ' Transfer in
        r_strb = "SELECT SUM(transferindetail.TAX) AS TAX,'24' As Type2,'3' As Type1,'A' As Type,product.pno1 As Pno1,product.pno As Pno,product.pname As Product,Product.noofcase As Ncases,Product.Pack1 As Pack1,Product.Pack2 As Pack2,Product.Purchasetax As PurTax,Party.Pname As Company,Product.GroupName As GroupName, Transferindetail.Batchno As Batchno,Transferindetail.Expdate As Expdate,Sum(Transferindetail.Qtybilled) As Qty, Sum(Transferindetail.qtyfree + Transferindetail.qtyRepl) As Free, Format(Sum(Transferindetail.Total + Transferindetail.ExciseCstAmt - Transferindetail.discountamount),'########0.00') As Amount,(Select " & r_str & _
            " From Stock Where Stock.Pno1 = Transferindetail.Pno1 And Ltrim(Rtrim(Stock.Batchno)) = Ltrim(Rtrim(Transferindetail.Batchno))) As Rate,Transferindetail.Mrp As Mrp,sum(transferindetail.qtyfree*transferindetail.purchaserate) as opamt  FROM ((Party INNER JOIN product On Party.Pcode = Product.Company) INNER JOIN Transferindetail ON product.pno1 = Transferindetail.pno1)INNER JOIN Transferin ON Transferindetail.Sno = Transferin.Sno Where Transferin.Sdate Between #" & p_Dt1 & _
            "# And #" & p_Dt2 & _
            "# Group By product.pname,Product.pno,Product.noofcase,Product.Pack1,Product.Pack2,Product.Purchasetax,Party.Pname,product.pno1,Transferindetail.Batchno,Transferindetail.Expdate,Transferindetail.Mrp,Product.Groupname,Transferindetail.Pno1"
        ' For Sales
        r_strg = "SELECT SUM(saledetail.tax) AS TAX,'25' As Type2,'13' As Type1,'B' As Type,product.pno1 As Pno1,product.pno As Pno,product.pname As Product,Product.noofcase As Ncases,Product.Pack1 As Pack1,Product.Pack2 As Pack2,Product.Purchasetax As PurTax,Party.Pname As Company,Product.GroupName As GroupName, Saledetail.Batchno As Batchno,Saledetail.Expdate As Expdate,Sum(saledetail.quantity) As Qty, Sum(saledetail.freequantity + saledetail.RepQty) As Free, Sum(" & saleamt & _
            ") As Amount,(Select " & r_str & _
            " From Stock Where Stock.Pno1 = Saledetail.Pno1 And Ltrim(Rtrim(Stock.Batchno)) = Ltrim(Rtrim(Saledetail.Batchno))) As Rate,Saledetail.Mrp As Mrp,sum(saledetail.freequantity*saledetail.rate) as opamt  FROM ((Party INNER JOIN product On Party.Pcode = Product.Company) INNER JOIN saledetail ON product.pno1 = saledetail.pno1) INNER JOIN sale ON saledetail.invno = sale.invno Where Sale.Invdate Between #" & p_Dt1 & _
            "# And #" & p_Dt2 & _
            "# Group By product.pname,Product.pno,Product.noofcase,Product.Pack1,Product.Pack2,Product.Purchasetax,Party.Pname,product.pno1,Saledetail.Batchno,Saledetail.Expdate,Saledetail.Mrp,Product.Groupname,Saledetail.Pno1"
        ' For Transferout
        r_stra = "SELECT SUM(TRANSFEROUTDETAIL.tax) AS TAX,'26' As Type2,'14' As Type1,'B' As Type,product.pno1 As Pno1,product.pno As Pno,product.pname As Product,Product.noofcase As Ncases,Product.Pack1 As Pack1,Product.Pack2 As Pack2,Product.Purchasetax As PurTax,Party.Pname As Company,Product.GroupName As GroupName, Transferoutdetail.Batchno As Batchno,Transferoutdetail.Expdate As Expdate,Sum(Transferoutdetail.quantity) As Qty, Sum(Transferoutdetail.freequantity + Transferoutdetail.RepQty) As Free, Sum(" & purchaseamt & _
            ") As Amount,(Select " & r_str & _
            " From Stock Where Stock.Pno1 = Transferoutdetail.Pno1 And Ltrim(Rtrim(Stock.Batchno)) = Ltrim(Rtrim(Transferoutdetail.Batchno))) As Rate,Transferoutdetail.Mrp As Mrp,sum(transferoutdetail.freequantity*transferoutdetail.rate) as opamt FROM ((Party INNER JOIN product On Party.Pcode = Product.Company) INNER JOIN Transferoutdetail ON product.pno1 = Transferoutdetail.pno1) INNER JOIN Transferout ON Transferoutdetail.invno = Transferout.invno  Where Transferout.Invdate Between #" & p_Dt1 & _
            "# And #" & p_Dt2 & _
            "# Group By product.pname,Product.pno,Product.noofcase,Product.Pack1,Product.Pack2,Product.Purchasetax,Party.Pname,product.pno1,Transferoutdetail.Batchno,Transferoutdetail.Expdate,Transferoutdetail.Mrp,Product.Groupname,Transferoutdetail.Pno1"
        ' For Packout
        rplist = "SELECT SUM(0) AS TAX,'27' As Type2,'12' As Type1,'B' As Type,product.pno1 As Pno1,product.pno As Pno,product.pname As Product,Product.noofcase As Ncases,Product.Pack1 As Pack1,Product.Pack2 As Pack2,Product.Purchasetax As PurTax,Party.Pname As Company,Product.GroupName As GroupName, Packdetail.Batchno As Batchno,Packdetail.Expdate As Expdate,Sum(Packdetail.quantity - Packdetail.ConvQty) As Qty, Sum(Packdetail.freequantity + Packdetail.RepQty) As Free, Sum(Packdetail.quantity * Packdetail.rate - Packdetail.discount) As Amount,(Select " & r_str & _
            " From Stock Where Stock.Pno1 = Packdetail.Pno1 And Ltrim(Rtrim(Stock.Batchno)) = Ltrim(Rtrim(Packdetail.Batchno))) As Rate,Packdetail.Mrp As Mrp ,sum(packdetail.freequantity*packdetail.rate) as opamt FROM ((Party INNER JOIN product On Party.Pcode = Product.Company) INNER JOIN Packdetail ON product.pno1 = Packdetail.pno1) INNER JOIN Pack ON Packdetail.invno = Pack.invno Where Pack.Invdate Between #" & p_Dt1 & _
            "# And #" & p_Dt2 & _
            "# Group By product.pname,Product.pno,Product.noofcase,Product.Pack1,Product.Pack2,Product.Purchasetax,Party.Pname,product.pno1,Packdetail.Batchno,Packdetail.Expdate,Packdetail.Mrp,Product.Groupname,Packdetail.Pno1"
        ' Sample
        r_strsp = "SELECT SUM(0) AS TAX,'28' As Type2,'15' As Type1,'B' As Type,product.pno1 As Pno1,product.pno As Pno,product.pname As Product,Product.noofcase As Ncases,Product.Pack1 As Pack1,Product.Pack2 As Pack2,Product.Purchasetax As PurTax,Party.Pname As Company,Product.GroupName As GroupName, Sampledetail.Batchno As Batchno,Sampledetail.Expdate As Expdate,Sum(Sampledetail.quantity) As Qty, Sum(Sampledetail.freequantity) As Free, Sum(Sampledetail.quantity * Sampledetail.rate - Sampledetail.discount) As Amount,(Select " & r_str & _
            " From Stock Where Stock.Pno1 = Sampledetail.Pno1 And Ltrim(Rtrim(Stock.Batchno)) = Ltrim(Rtrim(Sampledetail.Batchno))) As Rate,Sampledetail.Mrp As Mrp,sum(sampledetail.freequantity*sampledetail.rate) as opamt  FROM ((Party INNER JOIN product On Party.Pcode = Product.Company) INNER JOIN Sampledetail ON product.pno1 = Sampledetail.pno1) INNER JOIN Sample ON Sampledetail.invno = Sample.invno Where Sample.Invdate Between #" & p_Dt1 & _
            "# And #" & p_Dt2 & _
            "# Group By product.pname,Product.pno,Product.noofcase,Product.Pack1,Product.Pack2,Product.Purchasetax,Party.Pname,product.pno1,Sampledetail.Batchno,Sampledetail.Expdate,Sampledetail.Mrp,Product.Groupname,Sampledetail.Pno1"
        ' Challan
        r_strbg1 = "SELECT SUM(0) AS TAX,'29' As Type2,'1' As Type1,'A' As Type,product.pno1 As Pno1,product.pno As Pno,product.pname As Product,Product.noofcase As Ncases,Product.Pack1 As Pack1,Product.Pack2 As Pack2,Product.Purchasetax As PurTax,Party.Pname As Company,Product.GroupName As GroupName, Challandetail.Batchno As Batchno,Challandetail.Expdate As Expdate,Sum(Challandetail.Qtybilled - Challandetail.ConvQty) As Qty, Sum(Challandetail.qtyfree + Challandetail.qtyRepl) As Free, Sum(Challandetail.Qtybilled * Challandetail.Purchaserate - Challandetail.discountamount) As Amount,(Select " & r_str & _
            " From Stock Where Stock.Pno1 = Challandetail.Pno1 And Ltrim(Rtrim(Stock.Batchno)) = Ltrim(Rtrim(Challandetail.Batchno))) As Rate,Challandetail.Mrp As Mrp, sum(challandetail.qtyfree*challandetail.purchaserate) as opamt   FROM ((Party INNER JOIN product On Party.Pcode = Product.Company) INNER JOIN Challandetail ON product.pno1 = Challandetail.pno1) INNER JOIN Challan ON Challandetail.Sno = Challan.Sno Where Challan.Sdate Between #" & p_Dt1 & _
            "# And #" & p_Dt2 & _
            "# Group By product.pname,Product.pno,Product.noofcase,Product.Pack1,Product.Pack2,Product.Purchasetax,Party.Pname,product.pno1,Challandetail.Batchno,Challandetail.Expdate,Challandetail.Mrp,Product.Groupname,Challandetail.Pno1"
        ' Credit
        r_strba = "SELECT SUM(0) AS TAX,'30' As Type2,'4' As Type1,'A' As Type,product.pno1 As Pno1,product.pno As Pno,product.pname As Product,Product.noofcase As Ncases,Product.Pack1 As Pack1,Product.Pack2 As Pack2,Product.Purchasetax As PurTax,Party.Pname As Company,Product.GroupName As GroupName, Creditdetail.Batchno As Batchno,Creditdetail.Expdate As Expdate,Sum(creditdetail.quantity) As Qty, Sum(creditdetail.quantityfree) As Free, Sum(creditdetail.Amount - creditdetail.discount) As Amount,(Select " & r_str & _
            " From Stock Where Stock.Pno1 = Creditdetail.Pno1 And Ltrim(Rtrim(Stock.Batchno)) = Ltrim(Rtrim(Creditdetail.Batchno))) As Rate,Creditdetail.Mrp As Mrp,sum(creditdetail.quantityfree*creditdetail.rate1) as opamt  FROM ((Party INNER JOIN product On Party.Pcode = Product.Company) INNER JOIN creditdetail ON product.pno1 = creditdetail.pno1) INNER JOIN credit ON creditdetail.creditno = credit.creditno Where Creditdetail.Status = 'F' And Credit.Creditdate Between #" & p_Dt1 & _
            "# And #" & p_Dt2 & _
            "# Group By product.pname,Product.pno,Product.noofcase,Product.Pack1,Product.Pack2,Product.Purchasetax,Party.Pname,product.pno1,Creditdetail.Batchno,Creditdetail.Expdate,Creditdetail.Mrp,Product.Groupname,Creditdetail.Pno1"
        ' Replace in
        r_strbq = "SELECT SUM(0) AS TAX,'31' As Type2,'5' As Type1,'A' As Type,product.pno1 As Pno1,product.pno As Pno,product.pname As Product,Product.noofcase As Ncases,Product.Pack1 As Pack1,Product.Pack2 As Pack2,Product.Purchasetax As PurTax,Party.Pname As Company,Product.GroupName As GroupName, Replaceindetail.Batchno As Batchno,Replaceindetail.Expdate As Expdate,Sum(Replaceindetail.quantity) As Qty, Sum(Replaceindetail.quantityfree) As Free, Sum(Replaceindetail.quantity * Replaceindetail.rate1 - Replaceindetail.discount) As Amount,(Select " & r_str & _
            " From Stock Where Stock.Pno1 = Replaceindetail.Pno1 And Ltrim(Rtrim(Stock.Batchno)) = Ltrim(Rtrim(Replaceindetail.Batchno))) As Rate,Replaceindetail.Mrp As Mrp,sum(Replaceindetail.quantityfree*Replaceindetail.rate1) as opamt FROM ((Party INNER JOIN product On Party.Pcode = Product.Company) INNER JOIN Replaceindetail ON product.pno1 = Replaceindetail.pno1) INNER JOIN Replacein ON Replaceindetail.creditno = Replacein.creditno  Where Replaceindetail.Status = 'F' And Replacein.Creditdate Between #" & p_Dt1 & _
            "# And #" & p_Dt2 & _
            "# Group By product.pname,Product.pno,Product.noofcase,Product.Pack1,Product.Pack2,Product.Purchasetax,Party.Pname,product.pno1,Replaceindetail.Batchno,Replaceindetail.Expdate,Replaceindetail.Mrp,Product.Groupname,Replaceindetail.Pno1"
        ' Replace out
        r_strbs = "SELECT SUM(0) AS TAX,'32' As Type2,'17' As Type1,'B' As Type,product.pno1 As Pno1,product.pno As Pno,product.pname As Product,Product.noofcase As Ncases,Product.Pack1 As Pack1,Product.Pack2 As Pack2,Product.Purchasetax As PurTax,Party.Pname As Company,Product.GroupName As GroupName, Replaceoutdetail.Batchno As Batchno,Replaceoutdetail.Expdate As Expdate,Sum(Replaceoutdetail.quantity) As Qty, Sum(Replaceoutdetail.freequantity) As Free, Sum(Replaceoutdetail.quantity * Replaceoutdetail.rate - Replaceoutdetail.discount) As Amount,(Select " & r_str & _
            " From Stock Where Stock.Pno1 = Replaceoutdetail.Pno1 And Ltrim(Rtrim(Stock.Batchno)) = Ltrim(Rtrim(Replaceoutdetail.Batchno))) As Rate,Replaceoutdetail.Mrp As Mrp,sum(Replaceoutdetail.freequantity*Replaceoutdetail.rate) as opamt FROM ((Party INNER JOIN product On Party.Pcode = Product.Company) INNER JOIN Replaceoutdetail ON product.pno1 = Replaceoutdetail.pno1) INNER JOIN Replaceout ON Replaceoutdetail.invno = Replaceout.invno  Where Replaceout.Invdate Between #" & p_Dt1 & _
            "# And #" & p_Dt2 & _
            "# Group By product.pname,Product.pno,Product.noofcase,Product.Pack1,Product.Pack2,Product.Purchasetax,Party.Pname,product.pno1,Replaceoutdetail.Batchno,Replaceoutdetail.Expdate,Replaceoutdetail.Mrp,Product.Groupname,Replaceoutdetail.Pno1"
        ' Shortage
        r_strc = "SELECT SUM(0) AS TAX,'33' As Type2,'6' As Type1,'B' As Type,product.pno1 As Pno1,product.pno As Pno,product.pname As Product,Product.noofcase As Ncases,Product.Pack1 As Pack1,Product.Pack2 As Pack2,Product.Purchasetax As PurTax,Party.Pname As Company,Product.GroupName As GroupName, Shortagedetail.Batchno As Batchno,Shortagedetail.Expdate As Expdate,Sum(Shortagedetail.quantity) As Qty, Sum(Shortagedetail.freequantity) As Free, Sum(Shortagedetail.quantity * Shortagedetail.rate) As Amount,(Select " & r_str & _
            " From Stock Where Stock.Pno1 = Shortagedetail.Pno1 And Ltrim(Rtrim(Stock.Batchno)) = Ltrim(Rtrim(Shortagedetail.Batchno))) As Rate,Shortagedetail.Mrp As Mrp,sum(shortagedetail.freequantity*shortagedetail.rate) as opamt  FROM ((Party INNER JOIN product On Party.Pcode = Product.Company) INNER JOIN Shortagedetail ON product.pno1 = Shortagedetail.pno1) INNER JOIN Shortage ON Shortagedetail.invno = Shortage.invno Where Shortage.Invdate Between #" & p_Dt1 & _
            "# And #" & p_Dt2 & _
            "# Group By product.pname,Product.pno,Product.noofcase,Product.Pack1,Product.Pack2,Product.Purchasetax,Party.Pname,product.pno1,Shortagedetail.Batchno,Shortagedetail.Expdate,Shortagedetail.Mrp,Product.Groupname,Shortagedetail.Pno1"
        ' Surplus
        r_strd = "SELECT sum(0) AS TAX,'34' As Type2,'18' As Type1,'A' As Type,product.pno1 As Pno1,product.pno As Pno,product.pname As Product,Product.noofcase As Ncases,Product.Pack1 As Pack1,Product.Pack2 As Pack2,Product.Purchasetax As PurTax,Party.Pname As Company,Product.GroupName As GroupName, Surplusdetail.Batchno As Batchno,Surplusdetail.Expdate As Expdate,Sum(Surplusdetail.quantity) As Qty, Sum(Surplusdetail.freequantity) As Free, Sum(Surplusdetail.quantity * Surplusdetail.rate) As Amount,(Select " & r_str & _
            " From Stock Where Stock.Pno1 = Surplusdetail.Pno1 And Ltrim(Rtrim(Stock.Batchno)) = Ltrim(Rtrim(Surplusdetail.Batchno))) As Rate,Surplusdetail.Mrp As Mrp,sum(surplusdetail.freequantity*surplusdetail.rate) as opamt  FROM ((Party INNER JOIN product On Party.Pcode = Product.Company) INNER JOIN Surplusdetail ON product.pno1 = Surplusdetail.pno1) INNER JOIN Surplus ON Surplusdetail.invno = Surplus.invno Where Surplus.Invdate Between #" & p_Dt1 & _
            "# And #" & p_Dt2 & _
            "# Group By product.pname,Product.pno,Product.noofcase,Product.Pack1,Product.Pack2,Product.Purchasetax,Party.Pname,product.pno1,Surplusdetail.Batchno,Surplusdetail.Expdate,Surplusdetail.Mrp,Product.Groupname,Surplusdetail.Pno1"
        ' Breakage
        r_strh = "SELECT SUM(0) AS TAX,'35' As Type2,'7' As Type1,'B' As Type,product.pno1 As Pno1,product.pno As Pno,product.pname As Product,Product.noofcase As Ncases,Product.Pack1 As Pack1,Product.Pack2 As Pack2,Product.Purchasetax As PurTax,Party.Pname As Company,Product.GroupName As GroupName, Breakagedetail.Batchno As Batchno,Breakagedetail.Expdate As Expdate,Sum(Breakagedetail.quantity) As Qty, Sum(Breakagedetail.freequantity) As Free, Sum(Breakagedetail.quantity * Breakagedetail.rate) As Amount,(Select " & r_str & _
            " From Stock Where Stock.Pno1 = Breakagedetail.Pno1 And Ltrim(Rtrim(Stock.Batchno)) = Ltrim(Rtrim(Breakagedetail.Batchno))) As Rate,Breakagedetail.Mrp As Mrp,sum(breakagedetail.freequantity*breakagedetail.rate) as opamt  FROM ((Party INNER JOIN product On Party.Pcode = Product.Company) INNER JOIN Breakagedetail ON product.pno1 = Breakagedetail.pno1) INNER JOIN Breakage ON Breakagedetail.invno = Breakage.invno Where Breakage.Invdate Between #" & p_Dt1 & _
            "# And #" & p_Dt2 & _
            "# Group By product.pname,Product.pno,Product.noofcase,Product.Pack1,Product.Pack2,Product.Purchasetax,Party.Pname,product.pno1,Breakagedetail.Batchno,Breakagedetail.Expdate,Breakagedetail.Mrp,Product.Groupname,Breakagedetail.Pno1"
        ' Hold
        r_strt = "SELECT SUM(0) AS TAX,'36' As Type2,'8' As Type1,'B' As Type,product.pno1 As Pno1,product.pno As Pno,product.pname As Product,Product.noofcase As Ncases,Product.Pack1 As Pack1,Product.Pack2 As Pack2,Product.Purchasetax As PurTax,Party.Pname As Company,Product.GroupName As GroupName, Holddetail.Batchno As Batchno,Holddetail.Expdate As Expdate,Sum(Holddetail.quantity) As Qty, Sum(Holddetail.freequantity) As Free, Sum(Holddetail.quantity * Holddetail.rate) As Amount,(Select " & r_str & _
            " From Stock Where Stock.Pno1 = Holddetail.Pno1 And Ltrim(Rtrim(Stock.Batchno)) = Ltrim(Rtrim(Holddetail.Batchno))) As Rate,Holddetail.Mrp As Mrp,sum(holddetail.freequantity*holddetail.rate) as opamt  FROM ((Party INNER JOIN product On Party.Pcode = Product.Company) INNER JOIN Holddetail ON product.pno1 = Holddetail.pno1) INNER JOIN Hold ON Holddetail.invno = Hold.invno Where Hold.Invdate Between #" & p_Dt1 & _
            "# And #" & p_Dt2 & _
            "# Group By product.pname,Product.pno,Product.noofcase,Product.Pack1,Product.Pack2,Product.Purchasetax,Party.Pname,product.pno1,Holddetail.Batchno,Holddetail.Expdate,Holddetail.Mrp,Product.Groupname,Holddetail.Pno1"
        ' Release
        r_strbt = "SELECT SUM(0) AS TAX,'37' As Type2,'19' As Type1,'A' As Type,product.pno1 As Pno1,product.pno As Pno,product.pname As Product,Product.noofcase As Ncases,Product.Pack1 As Pack1,Product.Pack2 As Pack2,Product.Purchasetax As PurTax,Party.Pname As Company,Product.GroupName As GroupName, Releasedetail.Batchno As Batchno,Releasedetail.Expdate As Expdate,Sum(Releasedetail.quantity) As Qty, Sum(Releasedetail.freequantity) As Free, Sum(Releasedetail.quantity * Releasedetail.rate) As Amount,(Select " & r_str & _
            " From Stock Where Stock.Pno1 = Releasedetail.Pno1 And Ltrim(Rtrim(Stock.Batchno)) = Ltrim(Rtrim(Releasedetail.Batchno))) As Rate,Releasedetail.Mrp As Mrp ,sum(releasedetail.freequantity*releasedetail.rate) as opamt FROM ((Party INNER JOIN product On Party.Pcode = Product.Company) INNER JOIN Releasedetail ON product.pno1 = Releasedetail.pno1) INNER JOIN Release ON Releasedetail.invno = Release.invno Where Release.Invdate Between #" & p_Dt1 & _
            "# And #" & p_Dt2 & _
            "# Group By product.pname,Product.pno,Product.noofcase,Product.Pack1,Product.Pack2,Product.Purchasetax,Party.Pname,product.pno1,Releasedetail.Batchno,Releasedetail.Expdate,Releasedetail.Mrp,Product.Groupname,Releasedetail.Pno1"
        ' Debit
        r_strbg = "SELECT sum(debitdetail.taxamount) AS TAX,'38' As Type2,'16' As Type1,'B' As Type,product.pno1 As Pno1,product.pno As Pno,product.pname As Product,Product.noofcase As Ncases,Product.Pack1 As Pack1,Product.Pack2 As Pack2,Product.Purchasetax As PurTax,Party.Pname As Company,Product.GroupName As GroupName, Debitdetail.Batchno As Batchno,Debitdetail.Expdate As Expdate,Sum(Debitdetail.quantity) As Qty, Sum(Debitdetail.quantityfree) As Free, Sum(Debitdetail.Amount - Debitdetail.discount) As Amount,(Select " & r_str & _
            " From Stock Where Stock.Pno1 = Debitdetail.Pno1 And Ltrim(Rtrim(Stock.Batchno)) = Ltrim(Rtrim(Debitdetail.Batchno))) As Rate,Debitdetail.Mrp As Mrp,sum(debitdetail.quantityfree*debitdetail.rate1) as opamt  FROM ((Party INNER JOIN product On Party.Pcode = Product.Company) INNER JOIN Debitdetail ON product.pno1 = Debitdetail.pno1) INNER JOIN Debit ON Debitdetail.creditno = Debit.creditno Where Debitdetail.Status = 'F' And Debit.Creditdate Between #" & p_Dt1 & _
            "# And #" & p_Dt2 & _
            "# Group By product.pname,Product.pno,Product.noofcase,Product.Pack1,Product.Pack2,Product.Purchasetax,Party.Pname,product.pno1,Debitdetail.Batchno,Debitdetail.Expdate,Debitdetail.Mrp,Product.Groupname,Debitdetail.Pno1"
        ' Sales return
        r_stras = "SELECT sum(salesreturndetail.taxamount) AS TAX,'39' As Type2,'9' As Type1,'A' As Type,product.pno1 As Pno1,product.pno As Pno,product.pname As Product,Product.noofcase As Ncases,Product.Pack1 As Pack1,Product.Pack2 As Pack2,Product.Purchasetax As PurTax,Party.Pname As Company,Product.GroupName As GroupName,Salesreturndetail.Batchno As Batchno,Salesreturndetail.Expdate As Expdate, Sum(Salesreturndetail.quantity) As Qty , Sum(Salesreturndetail.quantityfree) As Free, Sum(Salesreturndetail.quantity * Salesreturndetail.rate1 - Salesreturndetail.discount) As Amount,(Select " & r_str & _
            " From Stock Where Stock.Pno1 = Salesreturndetail.Pno1 And Ltrim(Rtrim(Stock.Batchno)) = Ltrim(Rtrim(Salesreturndetail.Batchno))) As Rate,Salesreturndetail.Mrp As Mrp,sum(salesreturndetail.quantityfree*salesreturndetail.rate1) as opamt FROM ((Party INNER JOIN product On Party.Pcode = Product.Company)   INNER JOIN Salesreturndetail ON product.pno1 = Salesreturndetail.pno1) INNER JOIN sale ON Salesreturndetail.Creditno = sale.invno Where Salesreturndetail.Status = 'F' And Sale.Invdate Between #" & p_Dt1 & _
            "# And #" & p_Dt2 & _
            "# Group By product.pname,Product.pno,Product.noofcase,Product.Pack1,Product.Pack2,Product.Purchasetax,Party.Pname,product.pno1,Salesreturndetail.Batchno,Salesreturndetail.Expdate,Salesreturndetail.Mrp,Product.Groupname,Salesreturndetail.Pno1"
        ' Pack return
        r_straa = "SELECT sum(PackReturnDetail.taxamount) AS TAX,'40' As Type2,'10' As Type1,'A' As Type,product.pno1 As Pno1,product.pno As Pno,product.pname As Product,Product.noofcase As Ncases,Product.Pack1 As Pack1,Product.Pack2 As Pack2,Product.Purchasetax As PurTax,Party.Pname As Company,Product.GroupName As GroupName,Packreturndetail.Batchno As Batchno,Packreturndetail.Expdate As Expdate, Sum(Packreturndetail.quantity) As Qty, Sum(Packreturndetail.quantityfree) As Free, Sum(Packreturndetail.quantity * Packreturndetail.rate1 - Packreturndetail.discount) As Amount,(Select " & r_str & _
            " From Stock Where Stock.Pno1 = Packreturndetail.Pno1 And Ltrim(Rtrim(Stock.Batchno)) = Ltrim(Rtrim(Packreturndetail.Batchno))) As Rate,Packreturndetail.Mrp As Mrp,sum(PackReturnDetail.quantityfree*PackReturnDetail.rate1) as opamt  FROM ((Party INNER JOIN product On Party.Pcode = Product.Company) INNER JOIN Packreturndetail ON product.pno1 = Packreturndetail.pno1) INNER JOIN Pack ON Packreturndetail.Creditno = Pack.invno Where Packreturndetail.Status = 'F' And Pack.Invdate Between #" & p_Dt1 & _
            "# And #" & p_Dt2 & _
            "# Group By product.pname,Product.pno,Product.noofcase,Product.Pack1,Product.Pack2,Product.Purchasetax,Party.Pname,product.pno1,Packreturndetail.Batchno,Packreturndetail.Expdate,Packreturndetail.Mrp,Product.Groupname,Packreturndetail.Pno1"
        ' Transfer in return
        r_stry = "SELECT sum(TinReturnDetail.taxamount) AS TAX,'41' As Type2,'21' As Type1,'B' As Type,product.pno1 As Pno1,product.pno As Pno,product.pname As Product,Product.noofcase As Ncases,Product.Pack1 As Pack1,Product.Pack2 As Pack2,Product.Purchasetax As PurTax,Party.Pname As Company,Product.GroupName As GroupName,TinReturnDetail.Batchno As Batchno,TinReturnDetail.Expdate As Expdate, Sum(TinReturnDetail.quantity) As Qty, Sum(TinReturnDetail.quantityfree) As Free, Sum(TinReturnDetail.quantity * TinReturnDetail.rate1 - TinReturnDetail.discount) As Amount,(Select " & r_str & _
            " From Stock Where Stock.Pno1 = Tinreturndetail.Pno1 And Ltrim(Rtrim(Stock.Batchno)) = Ltrim(Rtrim(Tinreturndetail.Batchno))) As Rate,TinReturnDetail.Mrp As Mrp ,sum(TinReturnDetail.quantityfree*TinReturnDetail.rate1) as opamt  FROM ((Party INNER JOIN product On Party.Pcode = Product.Company) INNER JOIN TinReturnDetail ON product.pno1 = TinReturnDetail.pno1) INNER JOIN Transferin ON TinReturnDetail.Creditno = Transferin.Sno Where Tinreturndetail.Status = 'F' And Transferin.Sdate Between #" & p_Dt1 & _
            "# And #" & p_Dt2 & _
            "# Group By product.pname,Product.pno,Product.noofcase,Product.Pack1,Product.Pack2,Product.Purchasetax,Party.Pname,product.pno1,TinReturnDetail.Batchno,TinReturnDetail.Expdate,TinReturnDetail.Mrp,Product.Groupname,Tinreturndetail.Pno1"
        ' Transfer out return
        r_strx = "SELECT sum(toutreturndetail.taxamount) AS TAX,'42' As Type2,'11' As Type1,'A' As Type,product.pno1 As Pno1,product.pno As Pno,product.pname As Product,Product.noofcase As Ncases,Product.Pack1 As Pack1,Product.Pack2 As Pack2,Product.Purchasetax As PurTax,Party.Pname As Company,Product.GroupName As GroupName,toutreturndetail.Batchno As Batchno,toutreturndetail.Expdate As Expdate, Sum(toutreturndetail.quantity) As Qty, Sum(toutreturndetail.quantityfree) As Free, Sum(toutreturndetail.quantity * toutreturndetail.rate1 - toutreturndetail.discount) As Amount,(Select " & r_str & _
            " From Stock Where Stock.Pno1 = toutreturndetail.Pno1 And Ltrim(Rtrim(Stock.Batchno)) = Ltrim(Rtrim(toutreturndetail.Batchno))) As Rate,toutreturndetail.Mrp As Mrp,sum(toutreturndetail.quantityfree*toutreturndetail.rate1) as opamt FROM ((Party INNER JOIN product On Party.Pcode = Product.Company) INNER JOIN toutreturndetail ON product.pno1 = toutreturndetail.pno1) INNER JOIN Transferout ON toutreturndetail.Creditno = Transferout.invno  Where toutreturndetail.Status = 'F' And Transferout.Invdate Between #" & p_Dt1 & _
            "# And #" & p_Dt2 & _
            "# Group By product.pname,Product.pno,Product.noofcase,Product.Pack1,Product.Pack2,Product.Purchasetax,Party.Pname,product.pno1,toutreturndetail.Batchno,toutreturndetail.Expdate,toutreturndetail.Mrp,Product.Groupname,Toutreturndetail.Pno1"
        ' Purchase return
        r_strw = "SELECT sum(PurReturnDetail.taxamount) AS TAX,'43' As Type2,'20' As Type1,'B' As Type,product.pno1 As Pno1,product.pno As Pno,product.pname As Product,Product.noofcase As Ncases,Product.Pack1 As Pack1,Product.Pack2 As Pack2,Product.Purchasetax As PurTax,Party.Pname As Company,Product.GroupName As GroupName,PurReturnDetail.Batchno As Batchno,PurReturnDetail.Expdate As Expdate, Sum(PurReturnDetail.quantity) As Qty, Sum(PurReturnDetail.quantityfree) As Free, Sum(PurReturnDetail.quantity * PurReturnDetail.rate1 - PurReturnDetail.discount) As Amount,(Select " & r_str & _
            " From Stock Where Stock.Pno1 = Purreturndetail.Pno1 And Ltrim(Rtrim(Stock.Batchno)) = Ltrim(Rtrim(Purreturndetail.Batchno))) As Rate,PurReturnDetail.Mrp As Mrp,sum(PurReturnDetail.quantityfree*PurReturnDetail.rate1) as opamt FROM ((Party INNER JOIN product On Party.Pcode = Product.Company) INNER JOIN PurReturnDetail ON product.pno1 = PurReturnDetail.pno1) INNER JOIN Purchase ON PurReturnDetail.Creditno = Purchase.Sno  Where Purreturndetail.Status = 'F' And Purchase.Sdate Between #" & p_Dt1 & _
            "# And #" & p_Dt2 & _
            "# Group By product.pname,Product.pno,Product.noofcase,Product.Pack1,Product.Pack2,Product.Purchasetax,Party.Pname,product.pno1,PurReturnDetail.Batchno,PurReturnDetail.Expdate,PurReturnDetail.Mrp,Product.Groupname,Purreturndetail.Pno1"

        ' Every query tags its rows with constants. Type2 numbers the source ('0' to '43', a
        ' different value per query). Type1 is '0' for op_str, rec_str0 and every query filtered
        ' by date < p_Dt1, and nonzero for every query filtered Between p_Dt1 And p_Dt2. 'A' rows
        ' are added and 'B' rows subtracted in the loop, while 'N' rows count for neither. Every
        ' query inner-joins Party on Pcode = Product.Company, so lines for a product without a
        ' matching Party row appear in neither total.
        Dim flag As Integer
        ' Set to 1 only for P_RTYPE 3, marking that the pre-period rows go through TEMP4.
        flag = 0
        ' Pre-period queries use date < p_Dt1, while in-period ones use Between, which includes
        ' both end dates. So a document dated exactly p_Dt1 counts once, as movement, and not in
        ' the opening figure. Only the values 1, 2 and 3 fill rec_all and per_all; any other
        ' P_RTYPE leaves both empty.
        If P_RTYPE = 1 Then
            ' Seventeen pre-period queries: purchases, sales, pack out, sample, challan, credit,
            ' replace in and out, shortage, surplus, breakage, hold, release, debit, and sales,
            ' pack and purchase returns. Transfers in and out and their returns are left out.
            rec_all = rec_str & " UNION " & rec_str3 & " UNION " & rec_str5 & " UNION " & rec_str9 & "  UNION " & rec_str10 & "  UNION " & rec_str11 & "  UNION " & rec_str13 & "  UNION " & rec_str14 & "  UNION " & rec_str15 & _
                "  UNION " & rec_str16 & "  UNION " & rec_str17 & "  UNION " & rec_str18 & "  UNION " & rec_str19 & "  UNION " & rec_str20 & " UNION " & rec_str21 & " UNION " & rec_str22 & " UNION " & rec_str25
            ' R_STR2 is named twice, but UNION drops rows identical in every column, so purchases
            ' still appear once. The seventeen distinct in-period queries mirror the pre-period
            ' list, again without transfers.
            per_all = R_STR2 & " UNION " & R_STR2 & " UNION " & r_strg & " UNION " & rplist & " UNION " & r_strsp & "  UNION " & r_strbg1 & "  UNION " & r_strba & "  UNION " & r_strbq & "  UNION " & r_strbs & _
                "  UNION " & r_strc & "  UNION " & r_strd & "  UNION " & r_strh & "  UNION " & r_strt & "  UNION " & r_strbt & "  UNION " & r_strbg & " UNION " & r_stras & " UNION " & r_straa & " UNION " & r_strw
        End If
        ' P_RTYPE 2 swaps the trading documents for transfers. On both sides, purchases, sales,
        ' sales returns and purchase returns are left out, and transfer in, transfer out and both
        ' transfer returns are included.
        If P_RTYPE = 2 Then
            rec_all = rec_str2 & " UNION " & rec_str4 & " UNION " & rec_str5 & " UNION " & rec_str9 & "  UNION " & rec_str10 & "  UNION " & rec_str11 & "  UNION " & rec_str13 & "  UNION " & rec_str14 & "  UNION " & rec_str15 & _
                "  UNION " & rec_str16 & "  UNION " & rec_str17 & "  UNION " & rec_str18 & "  UNION " & rec_str19 & "  UNION " & rec_str20 & " UNION " & rec_str22 & " UNION " & rec_str23 & " UNION " & rec_str24
            ' Seventeen in-period queries matching the pre-period list just built.
            per_all = r_strb & " UNION " & r_stra & " UNION " & rplist & " UNION " & r_strsp & "  UNION " & r_strbg1 & "  UNION " & r_strba & "  UNION " & r_strbq & "  UNION " & r_strbs & _
                "  UNION " & r_strc & "  UNION " & r_strd & "  UNION " & r_strh & "  UNION " & r_strt & "  UNION " & r_strbt & "  UNION " & r_strbg & " UNION " & r_straa & " UNION " & r_stry & " UNION " & r_strx
        End If
        ' P_RTYPE 3 reads trading documents and transfers alike: twenty-one pre-period queries and
        ' twenty in-period ones.
        If P_RTYPE = 3 Then
            rec_all = rec_str & " UNION " & rec_str2 & " UNION " & rec_str3 & " UNION " & rec_str4 & " UNION " & rec_str5 & " UNION " & rec_str9 & "  UNION " & rec_str10 & "  UNION " & rec_str11 & "  UNION " & rec_str13 & "  UNION " & rec_str14 & "  UNION " & rec_str15 & _
                "  UNION " & rec_str16 & "  UNION " & rec_str17 & "  UNION " & rec_str18 & "  UNION " & rec_str19 & "  UNION " & rec_str20 & " UNION " & rec_str21 & " UNION " & rec_str22 & " UNION " & rec_str23 & " UNION " & rec_str24 & " UNION " & rec_str25
            per_all = R_STR2 & " UNION " & r_strb & " UNION " & r_strg & " UNION " & r_stra & " UNION " & rplist & " UNION " & r_strsp & "  UNION " & r_strbg1 & "  UNION " & r_strba & "  UNION " & r_strbq & "  UNION " & r_strbs & _
                "  UNION " & r_strc & "  UNION " & r_strd & "  UNION " & r_strh & "  UNION " & r_strt & "  UNION " & r_strbt & "  UNION " & r_strbg & " UNION " & r_stras & " UNION " & r_stry & " UNION " & r_strx & " UNION " & r_strw
            ' Only this branch copies the pre-period rows into TEMP4; the TEMP1 copy below is then
            ' skipped.
            flag = 1
        End If
        ' TEMP4 is emptied, the pre-period union runs once, and each result row is written into
        ' TEMP4. rec_all is then replaced by a plain select on TEMP4, so the final query unions
        ' that table instead of the long pre-period SQL.
        If flag = 1 Then
            ' Removes rows from any earlier call; otherwise they would be read back through
            ' rec_all and valued again.
            con.Execute("DELETE FROM TEMP4")
            ' ADO refuses Open on a Recordset that is already open, and under On Error Resume Next
            ' that refusal would pass silently. Closing both first lets them be reused.
            If rs1.State = 1 Then rs1.Close()
            If rs2.State = 1 Then rs2.Close()
            ' rs1 is the target of AddNew; select * exposes every TEMP4 column for writing.
            rs1.Open("select * from temp4", con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
            ' Runs the whole pre-period union. Rows identical in every column come back once.
            rs2.Open(rec_all, con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
            ' One TEMP4 row per result row; an empty result leaves TEMP4 empty and adds no
            ' pre-period rows to the totals.
            Do While Not rs2.EOF
                rs1.AddNew()
                ' TEMP4 columns are generic: text and tag columns go into stringN fields and
                ' numeric ones into doubleN fields. The tags are copied as they come, so Type2 and
                ' Type1 keep their text form here.
                rs1.Fields("string10").Value = rs2.Fields("Type2").Value
                rs1.Fields("string11").Value = rs2.Fields("Type1").Value
                rs1.Fields("string1").Value = rs2.Fields("Type").Value
                rs1.Fields("double3").Value = rs2.Fields("pno1").Value
                rs1.Fields("string2").Value = rs2.Fields("pno").Value
                rs1.Fields("string3").Value = rs2.Fields("Product").Value
                rs1.Fields("double4").Value = rs2.Fields("Ncases").Value
                rs1.Fields("double5").Value = rs2.Fields("Pack1").Value
                rs1.Fields("double6").Value = rs2.Fields("Pack2").Value
                rs1.Fields("string4").Value = rs2.Fields("PurTax").Value
                rs1.Fields("string5").Value = rs2.Fields("Company").Value
                rs1.Fields("string6").Value = rs2.Fields("GroupName").Value
                rs1.Fields("string7").Value = rs2.Fields("BatchNo").Value
                ' Expdate is stored in a string field, so it comes back as text in the final
                ' union.
                rs1.Fields("string8").Value = rs2.Fields("Expdate").Value
                rs1.Fields("double9").Value = rs2.Fields("Qty").Value
                rs1.Fields("double10").Value = rs2.Fields("Free").Value
                rs1.Fields("double11").Value = rs2.Fields("Amount").Value
                ' Rate is the ':$:'-joined text from the Stock subquery, copied unchanged so the
                ' loop can split it later.
                rs1.Fields("string9").Value = rs2.Fields("Rate").Value
                rs1.Fields("double12").Value = rs2.Fields("Mrp").Value
                ' TAX and opamt are kept with the row, though the totals never read them.
                rs1.Fields("double13").Value = rs2.Fields("TAX").Value
                rs1.Fields("double14").Value = rs2.Fields("opamt").Value
                ' Commits this row before moving on; rows are written one at a time through the
                ' open Recordset.
                rs1.Update()
                rs2.MoveNext()
            Loop
            rec_all = ""
            ' Reads TEMP4 back under the original column names and in the original order, TAX
            ' first and opamt last, so it stays position-compatible with the other parts of the
            ' final UNION.
            rec_all = "select double13 as TAX, string10 as Type2,string11 as Type1,string1 as Type,double3 as pno1,string2 as pno,string3 as Product,double4 as Ncases,double5 as  Pack1,double6 as Pack2,string4 as PurTax,string5 as Company,string6 as GroupName , string7 as BatchNo,string8 as Expdate,double9 as Qty,double10 as Free,double11 as Amount,string9 as Rate,double12 as Mrp,double14 as opamt from temp4"
        End If
        ' For P_RTYPE 1 and 2 the same copy is made through TEMP1, whose fields carry d and p
        ' prefixes. For type 3, rec_all already reads TEMP4 and this block does not run.
        If P_RTYPE = 1 Or P_RTYPE = 2 Then
            ' Clears rows left by any earlier call, for the same reason as TEMP4.
            con.Execute("DELETE FROM TEMP1")
            ' Both recordsets are still open from earlier use or from a previous Open, so they are
            ' closed before being reopened.
            If rs1.State = 1 Then rs1.Close()
            If rs2.State = 1 Then rs2.Close()
            rs1.Open("select * from temp1", con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
            ' Runs the pre-period union for type 1 or 2, built from seventeen queries.
            rs2.Open(rec_all, con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
            Do While Not rs2.EOF
                rs1.AddNew()
                ' Type2 and Type1 pass through Val, so TEMP1 stores the tags as numbers ('0'
                ' becomes 0, '13' becomes 13), while the TEMP4 copy keeps them as text. The loop's
                ' tests compare by late binding, so either form passes them.
                rs1.Fields("dstring10").Value = Val(rs2.Fields("Type2").Value)
                rs1.Fields("dstring11").Value = Val(rs2.Fields("Type1").Value)
                rs1.Fields("dstring1").Value = rs2.Fields("Type").Value
                rs1.Fields("pdouble3").Value = rs2.Fields("pno1").Value
                rs1.Fields("dstring2").Value = rs2.Fields("pno").Value
                rs1.Fields("dstring3").Value = rs2.Fields("Product").Value
                rs1.Fields("pdouble4").Value = rs2.Fields("Ncases").Value
                rs1.Fields("pdouble5").Value = rs2.Fields("Pack1").Value
                rs1.Fields("pdouble6").Value = rs2.Fields("Pack2").Value
                rs1.Fields("dstring4").Value = rs2.Fields("PurTax").Value
                rs1.Fields("dstring5").Value = rs2.Fields("Company").Value
                rs1.Fields("dstring6").Value = rs2.Fields("GroupName").Value
                rs1.Fields("dstring7").Value = rs2.Fields("BatchNo").Value
                rs1.Fields("dstring8").Value = rs2.Fields("Expdate").Value
                rs1.Fields("pdouble9").Value = rs2.Fields("Qty").Value
                rs1.Fields("pdouble10").Value = rs2.Fields("Free").Value
                rs1.Fields("pdouble11").Value = rs2.Fields("Amount").Value
                ' Rate text is copied untouched for the later split.
                rs1.Fields("dstring9").Value = rs2.Fields("Rate").Value
                rs1.Fields("pdouble12").Value = rs2.Fields("Mrp").Value
                rs1.Fields("pdouble13").Value = rs2.Fields("TAX").Value
                rs1.Fields("pdouble14").Value = rs2.Fields("opamt").Value
                ' Commits the row before advancing.
                rs1.Update()
                rs2.MoveNext()
            Loop
            rec_all = ""
            ' Reads TEMP1 back under the original names and order for the final UNION.
            rec_all = "select pdouble13 as TAX, dstring10 as Type2,dstring11 as Type1,dstring1 as Type,pdouble3 as pno1,dstring2 as pno,dstring3 as Product,pdouble4 as Ncases,pdouble5 as  Pack1,pdouble6 as Pack2,dstring4 as PurTax,dstring5 as Company,dstring6 as GroupName , dstring7 as BatchNo,dstring8 as Expdate,pdouble9 as Qty,pdouble10 as Free,pdouble11 as Amount,dstring9 as Rate,pdouble12 as Mrp,pdouble14 as opamt from temp1"
        End If

        ' The final query joins four parts: the all-products placeholder rows, the opening-stock
        ' rows, the pre-period rows (read back from TEMP1 or TEMP4) and the in-period queries.
        ' Rows from different sources cannot merge under UNION because their Type2 differs.
        P_STR = op_str & " UNION " & rec_str0 & " UNION " & rec_all & " UNION " & per_all

        ' Same reset as for the scratch recordsets, so the Open that follows is not refused.
        If rs.State = 1 Then
            rs.Close()
        End If
        ' Sorted by company, product, batch, Type1 and Type. The totals are plain sums, so this
        ' order does not change op3 or op4.
        rs.Open(P_STR & " Order By Company,Product,Batchno,Type1,Type", con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
        Dim TX As Double
        ' Each row changes at most one total. Only Qty, Free, Rate, Type1 and Type are read;
        ' Amount, TAX and opamt do not enter the result.
        Do While Not rs.EOF
            ' Per-row values are reset so that, under On Error Resume Next, a failed read leaves
            ' zero rather than the previous row's number.
            TX = 0
            r_strf = 0
            r_stre = 0
            fn = 0
            op = 0
            ' Only a positive quantity is valued. Zero, the '0' of placeholder rows and a negative
            ' result of quantity minus ConvQty all count as 0.
            If rs.Fields("Qty").Value > 0 Then
                r_strf = rs.Fields("Qty").Value
            Else
                r_strf = 0
            End If
            ' Free quantity is cut at zero the same way.
            If rs.Fields("Free").Value > 0 Then
                r_stre = rs.Fields("Free").Value
            Else
                r_stre = 0
            End If
            ' frqty equal to 1 values free goods too: Qty 10 and Free 2 give fn 12, while any
            ' other frqty gives fn 10.
            If Val(frqty) = 1 Then
                fn = Val(r_strf) + Val(r_stre)
            Else
                fn = Val(r_strf)
            End If
            ' An empty Rate or one equal to "0" is treated as no rate, so the row is valued at
            ' zero.
            If rs.Fields("Rate").Value <> "" And rs.Fields("Rate").Value <> "0" Then
                strrtval = rs.Fields("Rate").Value
            Else
                strrtval = ""
            End If
            ' Splitting gives five or six pieces: 0 purchase rate, 1 sale rate, 2 MRP, 3 net rate,
            ' 4 the rtvar rate, and possibly an expiry date that is not read.
            If strrtval <> "" Then
                rtarr = Split(strrtval, ":$:")
                ' The format keeps at most four decimals and the text is converted back to Double:
                ' 12.345678 becomes 12.3457.
                op1 = Format(Val(rtarr(0)), "########0.00##")
                op2 = Format(Val(rtarr(1)), "########0.00##")
                op5 = Format(Val(rtarr(2)), "########0.00##")
                op6 = Format(Val(rtarr(3)), "########0.00##")
                ' op is the only rate that enters the row value; the other four are read but do
                ' not take part in it.
                op = Format(Val(rtarr(4)), "########0.00##")
            Else
                ' With no usable rate every rate is zero, so TX is 0 and the row changes neither
                ' total.
                op = 0
                op1 = 0
                op2 = 0
                op5 = 0
                op6 = 0
            End If
            ' Row value rounded to two decimals. fn 12 and op 40.5 give 486.00; fn 3 and op
            ' 12.3457 give 37.0371, stored as 37.04.
            TX = Format(Val(fn) * Val(op), "########0.00")
            ' Type1 "0" marks placeholder, opening-stock and pre-period rows, which build op3.
            ' Placeholder rows have Type 'N', so they match neither inner branch and add nothing.
            If rs.Fields("Type1").Value = "0" Then
                If rs.Fields("Type").Value = "A" Then
                    ' An incoming row raises the opening value: TX 480.00 takes op3 from 0 to
                    ' 480.00.
                    op3 = op3 + Val(TX)
                Else
                    If rs.Fields("Type").Value = "B" Then
                        ' An outgoing row lowers it, so op3 can go below zero when recorded
                        ' outflows exceed inflows.
                        op3 = op3 - Val(TX)
                    End If
                End If
            Else
                ' Any positive Type1 marks an in-period row, which builds op4 the same way. A
                ' Type1 that is neither "0" nor positive changes neither total.
                If Val(rs.Fields("Type1").Value) > 0 Then
                    If rs.Fields("Type").Value = "A" Then
                        op4 = op4 + Val(TX)
                    Else
                        If rs.Fields("Type").Value = "B" Then
                            ' In-period outflows reduce the movement, which is negative when more
                            ' stock left than came in.
                            op4 = op4 - Val(TX)
                        End If
                    End If
                End If
            End If
            ' Advances the cursor; without it the loop would never reach EOF.
            rs.MoveNext()
        Loop
        ' Closing value = opening + period movement. For example op3 480.00 with period rows
        ' +300.00 and -120.00 gives op4 660.00.
        op4 = op4 + op3

        ' Releases the connection and all three recordsets; each is closed only if it is still
        ' open.
        If con.State = 1 Then con.Close()
        If rs1.State = 1 Then rs1.Close()
        If rs2.State = 1 Then rs2.Close()
        If rs.State = 1 Then rs.Close()

        ' Joins the opening and closing totals, each with two decimals, around the fixed marker
        ' PMS. op3 480 and op4 660 give "480.00|PMS|660.00", and a negative total keeps its sign,
        ' as in "-35.50".
        ReturnOpeningclosingstock = Format(op3, "########0.00") & "|" & "PMS" & "|" & Format(op4, "########0.00")

    End Function
End Module
