''' <summary>
''' Builds a ten-section daily business report as a flat list of display rows, pulling each figure
''' from sales, wholesale, transfer-out, purchase, stock, party and account-ledger tables over OLE
''' DB. BuildTodaysBusinessResultRows is the entry point. It clears a module-level failure flag and
''' gathers each figure through small Get* helpers that compose SQL text with DateWhere and
''' DateLiteral. It then turns the results into rows with AddSection, AddRow, AddComparisonRow and
''' AddActionDetailRows. Every query runs through an Execute* helper that opens its own connection,
''' logs any exception and returns Nothing or an empty list instead of throwing, so missing data
''' appears as zero or blank. Queries marked critical also set the shared flag, and the builder
''' reads it at the end to decide whether to put a warning row first; the flag is module-wide, so it
''' reflects only the most recent build.
''' </summary>
Public Module MdlTodaysBusinessResult
    Public Const TodaysBusinessResultTitle As String = "Todays Bussiness Result and Action Required"

    ''' <summary>
    ''' Set by ExecuteScalarSql when a query passed with critical = True throws.
    ''' BuildTodaysBusinessResultRows resets it at the start and reads it once at the end. Failures
    ''' in ExecuteRows, ExecuteScalar, ExecuteScalarRange and the non-critical scalar calls never
    ''' set it.
    ''' </summary>
    Private CriticalQueryFailed As Boolean

    ''' <summary>
    ''' One display line of the report. Header rows carry only SectionName and have IsSectionHeader
    ''' True. Data rows leave SectionName empty and use Particular, ResultText and ActionRequired.
    ''' SectionIndex ties a data row to its header, numbered 1 to 10; the data-warning row uses 0.
    ''' </summary>
    Public Class TodaysBusinessReportRow
        Public Property SectionName As String
        Public Property Particular As String
        Public Property ResultText As String
        Public Property ActionRequired As String
        Public Property IsSectionHeader As Boolean
        Public Property SectionIndex As Integer
    End Class

    ''' <summary>
    ''' Returns rows in a fixed order: an optional warning row, then sections 1 to 10, each a header
    ''' followed by its lines. Each figure comes from its own queries on its own connection, so one
    ''' build makes many round trips. Yesterday's figures come from calling the same getters with
    ''' businessDate minus one day.
    ''' </summary>
    Public Function BuildTodaysBusinessResultRows(ByVal connectionString As String, ByVal businessDate As Date) As List(Of TodaysBusinessReportRow)
        ' Cleared first so a failure left over from an earlier build cannot put the warning on
        ' this one.
        CriticalQueryFailed = False
        Dim rows As New List(Of TodaysBusinessReportRow)()
        ' Incremented before each AddSection, so the indexes run 1 to 10 in step with the numbers
        ' printed in the headings.
        Dim sectionIndex As Integer = 0

        Dim netSales As Decimal = GetNetSales(connectionString, businessDate)
        Dim costValue As Decimal = GetCostValue(connectionString, businessDate)
        Dim grossProfit As Decimal = netSales - costValue
        Dim grossProfitPercent As Decimal = 0
        ' Guarded so a zero-sales day gives 0% instead of dividing by zero. Negative net sales
        ' (returns above sales) still divide. Example: net 2,000 and cost 1,500 give profit 500
        ' and 500 / 2,000 * 100 = 25%.
        If netSales <> 0 Then grossProfitPercent = (grossProfit / netSales) * 100
        Dim creditSale As Decimal = GetCreditSale(connectionString, businessDate)
        Dim billsGenerated As Integer = GetBillsGenerated(connectionString, businessDate)
        Dim customersServed As Integer = GetCustomersServed(connectionString, businessDate)
        Dim averageBillValue As Decimal = 0
        ' Example: net sales 12,000 over 8 bills gives 1,500. With no bills the value stays 0.
        If billsGenerated > 0 Then averageBillValue = netSales / billsGenerated
        Dim chequeCollection As Decimal = GetCollectionByMode(connectionString, businessDate, "cheque")
        Dim invoicePaidCollection As Decimal = GetInvoicePaidCollection(connectionString, businessDate)
        ' Takes the larger of two figures: receipts into cash-named ledger accounts, and the
        ' amount paid on today's bills less cheque receipts, floored at 0. Example: ledger cash
        ' 3,000, bills paid 5,000 and cheque 1,200 give max(3,000, 3,800) = 3,800. Because of the
        ' second figure, money paid on bills still shows as cash even when nothing is posted to a
        ' cash ledger.
        Dim cashCollection As Decimal = Math.Max(GetCollectionByMode(connectionString, businessDate, "cash"), Math.Max(0D, invoicePaidCollection - chequeCollection))
        Dim finalCollection As Decimal = cashCollection + chequeCollection
        ' Cash Sale shows the same amount as cash collection; no separate cash-sale query is made.
        Dim cashSale As Decimal = cashCollection

        sectionIndex += 1
        AddSection(rows, sectionIndex, "1. TODAY'S BUSINESS RESULT")
        ' The Decimal overload of ActionForPositiveValue returns OK only for net sales above zero,
        ' so zero and negative days show "No sales posted".
        AddRow(rows, sectionIndex, "Today's Business Result", "Net Sales", Money(netSales), ActionForPositiveValue(netSales, "No sales posted"))
        AddRow(rows, sectionIndex, "Today's Business Result", "Cost Value", Money(costValue), "")
        AddRow(rows, sectionIndex, "Today's Business Result", "Gross Profit", Money(grossProfit), If(grossProfit < 0, "Review loss", "OK"))
        ' A margin below 10% is flagged only when net sales are positive. Example: 8.5% on sales
        ' of 1,000 shows "Check margin", while a zero-sales day shows OK whatever the percent.
        AddRow(rows, sectionIndex, "Today's Business Result", "Gross Profit %", Percent(grossProfitPercent), If(grossProfitPercent >= 10 OrElse netSales <= 0, "OK", "Check margin"))
        ' creditSale is the unpaid balance of today's bills (gross minus paid), floored at zero.
        ' Any positive balance asks for recovery.
        AddRow(rows, sectionIndex, "Today's Business Result", "Credit Sale", Money(creditSale), If(creditSale > 0, "Follow recovery", "OK"))
        AddRow(rows, sectionIndex, "Today's Business Result", "Cash Sale", Money(cashSale), "")

        sectionIndex += 1
        AddSection(rows, sectionIndex, "2. SALES ACTIVITY")
        ' billsGenerated is an Integer, so the Integer overload of ActionForPositiveValue is
        ' chosen here.
        AddRow(rows, sectionIndex, "Sales Activity", "Bills Generated", billsGenerated.ToString(), ActionForPositiveValue(billsGenerated, "No bills"))
        AddRow(rows, sectionIndex, "Sales Activity", "Customers Served", customersServed.ToString(), "")
        AddRow(rows, sectionIndex, "Sales Activity", "Average Bill Value", Money(averageBillValue), "")

        sectionIndex += 1
        AddSection(rows, sectionIndex, "3. PAYMENT COLLECTION")
        AddRow(rows, sectionIndex, "Payment Collection", "Cash", Money(cashCollection), "")
        AddRow(rows, sectionIndex, "Payment Collection", "Cheque", Money(chequeCollection), "")
        ' Credit Sale is listed under collections but is not added into the total below.
        AddRow(rows, sectionIndex, "Payment Collection", "Credit Sale", Money(creditSale), If(creditSale > 0, "Collect due", "OK"))
        ' Compares money collected with net sales. Example: collection 9,000 against net sales
        ' 10,000 shows "Review unpaid". A zero or negative sales day always shows OK.
        AddRow(rows, sectionIndex, "Payment Collection", "Total Collection", Money(finalCollection), If(finalCollection >= netSales OrElse netSales <= 0, "OK", "Review unpaid"))

        Dim cashPaid As Decimal = GetCashPaid(connectionString, businessDate)
        ' Starts from today's cash received, not from an opening balance, so it can go negative.
        ' Example: 3,800 received and 4,000 paid give -200 and "Cash short".
        Dim closingCash As Decimal = cashCollection - cashPaid
        sectionIndex += 1
        AddSection(rows, sectionIndex, "4. CASH SUMMARY")
        AddRow(rows, sectionIndex, "Cash Summary", "Cash Received", Money(cashCollection), "")
        ' The prompt appears only when some cash was received and payments exceed it. With nothing
        ' received, payments never trigger it here, though Closing Cash below still goes negative.
        AddRow(rows, sectionIndex, "Cash Summary", "Cash Paid", Money(cashPaid), If(cashPaid <= cashCollection OrElse cashCollection <= 0, "", "Verify cash paid"))
        AddRow(rows, sectionIndex, "Cash Summary", "Closing Cash", Money(closingCash), If(closingCash < 0, "Cash short", "OK"))

        Dim purchaseAmount As Decimal = GetPurchaseAmount(connectionString, businessDate)
        Dim purchaseReturn As Decimal = GetPurchaseReturn(connectionString, businessDate)
        Dim newProducts As Integer = GetNewProducts(connectionString, businessDate)
        sectionIndex += 1
        AddSection(rows, sectionIndex, "5. PURCHASE SUMMARY")
        AddRow(rows, sectionIndex, "Purchase Summary", "Purchase Amount", Money(purchaseAmount), "")
        AddRow(rows, sectionIndex, "Purchase Summary", "Purchase Return", Money(purchaseReturn), If(purchaseReturn > 0, "Review returns", ""))
        AddRow(rows, sectionIndex, "Purchase Summary", "New Products Added", newProducts.ToString(), "")

        ' GetStockClosingValue has no date condition, so this is the stock valuation at the time
        ' of the query, whatever businessDate is.
        Dim stockClosingValue As Decimal = GetStockClosingValue(connectionString, businessDate)
        Dim productsSold As Integer = GetProductsSold(connectionString, businessDate)
        Dim quantitySold As Decimal = GetQuantitySold(connectionString, businessDate)
        ' Counts products sold on businessDate whose total stock is now exactly zero.
        ' GetOutOfStockItems below runs the same query, so the two figures match.
        Dim reorderLevelItems As Integer = GetReorderLevelItems(connectionString, businessDate)
        Dim outOfStockItems As Integer = GetOutOfStockItems(connectionString, businessDate)
        Dim negativeStockItems As Integer = GetNegativeStockItems(connectionString, businessDate)
        sectionIndex += 1
        AddSection(rows, sectionIndex, "6. INVENTORY SUMMARY")
        AddRow(rows, sectionIndex, "Inventory Summary", "Stock Value Closing", Money(stockClosingValue), "")
        AddRow(rows, sectionIndex, "Inventory Summary", "Products Sold", productsSold.ToString(), "")
        AddRow(rows, sectionIndex, "Inventory Summary", "Quantity Sold", Qty(quantitySold), "")
        AddRow(rows, sectionIndex, "Inventory Summary", "Low Stock Items", reorderLevelItems.ToString(), If(reorderLevelItems > 0, "Reorder", "OK"))
        AddRow(rows, sectionIndex, "Inventory Summary", "Out Of Stock Items", outOfStockItems.ToString(), If(outOfStockItems > 0, "Purchase now", "OK"))
        AddRow(rows, sectionIndex, "Inventory Summary", "Negative Stock Items", negativeStockItems.ToString(), If(negativeStockItems > 0, "Correct stock", "OK"))

        ' Reuses the distinct-party count of today's bills, so parties added today are counted
        ' here as well.
        Dim existingCustomersVisited As Integer = customersServed
        Dim newCustomers As Integer = GetNewCustomers(connectionString, businessDate)
        ' Reuses the unpaid-on-bills figure, so "Outstanding Created" and "New Credit Given"
        ' always show the same amount.
        Dim outstandingCollected As Decimal = creditSale
        Dim mostValuableCustomer As String = GetMostValuableCustomer(connectionString, businessDate)
        sectionIndex += 1
        AddSection(rows, sectionIndex, "7. CUSTOMER SUMMARY")
        AddRow(rows, sectionIndex, "Customer Summary", "New Customers Added", newCustomers.ToString(), "")
        AddRow(rows, sectionIndex, "Customer Summary", "Existing Customers Visited", existingCustomersVisited.ToString(), "")
        AddRow(rows, sectionIndex, "Customer Summary", "Outstanding Created", Money(outstandingCollected), If(outstandingCollected > 0, "Follow up", "OK"))
        AddRow(rows, sectionIndex, "Customer Summary", "New Credit Given", Money(creditSale), If(creditSale > 0, "Follow up", "OK"))
        AddRow(rows, sectionIndex, "Customer Summary", "Most Valuable Customer", mostValuableCustomer, "")

        ' AddDays(-1) crosses month and year boundaries, so the first day of a month compares
        ' against the last day of the previous month.
        Dim yesterdayDate As Date = businessDate.AddDays(-1)
        Dim yesterdayNetSales As Decimal = GetNetSales(connectionString, yesterdayDate)
        Dim yesterdayCostValue As Decimal = GetCostValue(connectionString, yesterdayDate)
        Dim yesterdayGrossProfit As Decimal = yesterdayNetSales - yesterdayCostValue
        Dim yesterdayBills As Integer = GetBillsGenerated(connectionString, yesterdayDate)
        Dim yesterdayCustomers As Integer = GetCustomersServed(connectionString, yesterdayDate)
        Dim yesterdayAverageBillValue As Decimal = 0
        If yesterdayBills > 0 Then yesterdayAverageBillValue = yesterdayNetSales / yesterdayBills
        sectionIndex += 1
        AddSection(rows, sectionIndex, "8. PERFORMANCE COMPARISON")
        ' Column header for the comparison grid. ResultText packs two columns separated by "||",
        ' yesterday first. AddComparisonRow writes its rows in the same order, so a consumer that
        ' splits on "||" gets aligned columns.
        AddRow(rows, sectionIndex, "Performance Comparison", "KPI", "Yesterday||Today", "Difference")
        ' Differences are today minus yesterday. Example: 12,000 against 10,500 gives "Rs.
        ' 1,500.00". Money prints a minus sign for drops, and the count rows use SignedNumber,
        ' which adds "+" to gains.
        AddComparisonRow(rows, sectionIndex, "Net Sales", Money(netSales), Money(yesterdayNetSales), Money(netSales - yesterdayNetSales))
        AddComparisonRow(rows, sectionIndex, "Gross Profit", Money(grossProfit), Money(yesterdayGrossProfit), Money(grossProfit - yesterdayGrossProfit))
        AddComparisonRow(rows, sectionIndex, "Bills Generated", billsGenerated.ToString(), yesterdayBills.ToString(), SignedNumber(billsGenerated - yesterdayBills))
        AddComparisonRow(rows, sectionIndex, "Customers Served", customersServed.ToString(), yesterdayCustomers.ToString(), SignedNumber(customersServed - yesterdayCustomers))
        AddComparisonRow(rows, sectionIndex, "Average Bill Value", Money(averageBillValue), Money(yesterdayAverageBillValue), Money(averageBillValue - yesterdayAverageBillValue))

        ' Highest and lowest bill texts take the form "billno - amount", or are empty when no bill
        ' with positive gross exists that day.
        Dim highestBillText As String = GetHighestBillText(connectionString, businessDate)
        Dim lowestBillText As String = GetLowestBillText(connectionString, businessDate)
        Dim bestSellingProduct As String = GetBestSellingProduct(connectionString, businessDate)
        Dim mostSoldQuantity As Decimal = GetMostSoldQuantity(connectionString, businessDate)
        Dim highestProfitProduct As String = GetHighestProfitProduct(connectionString, businessDate)
        sectionIndex += 1
        AddSection(rows, sectionIndex, "9. BUSINESS HIGHLIGHTS")
        AddRow(rows, sectionIndex, "Business Highlights", "Highest Bill", highestBillText, "")
        AddRow(rows, sectionIndex, "Business Highlights", "Lowest Bill", lowestBillText, "")
        AddRow(rows, sectionIndex, "Business Highlights", "Best Selling Product", bestSellingProduct, "")
        AddRow(rows, sectionIndex, "Business Highlights", "Most Sold Quantity", Qty(mostSoldQuantity), "")
        AddRow(rows, sectionIndex, "Business Highlights", "Highest Profit Product", highestProfitProduct, "")
        ' The same customer name also appears in section 7; it is fetched once and shown in both
        ' places.
        AddRow(rows, sectionIndex, "Business Highlights", "Most Valuable Customer", mostValuableCustomer, "")

        Dim nearExpiryProducts As Integer = GetNearExpiryProducts(connectionString, businessDate)
        Dim expiredProducts As Integer = GetExpiredProducts(connectionString, businessDate)
        sectionIndex += 1
        AddSection(rows, sectionIndex, "10. ACTION REQUIRED TOMORROW")
        ' Each item's Particular embeds its count. The action text is blank when the count is
        ' zero, so only real tasks carry a prompt.
        AddRow(rows, sectionIndex, "Action Required Tomorrow", "1. Reorder " & reorderLevelItems.ToString() & " low stock products (Low Stock)", "", If(reorderLevelItems > 0, "Prepare purchase order", ""))
        ' The three-month window matches GetNearExpiryProducts. That function counts stock rows,
        ' not distinct products, so a product with two batches in the window adds 2.
        AddRow(rows, sectionIndex, "Action Required Tomorrow", "2. Review " & nearExpiryProducts.ToString() & " products expiring within 3 months.", "", If(nearExpiryProducts > 0, "Review expiry stock", ""))
        AddRow(rows, sectionIndex, "Action Required Tomorrow", "3. Follow up " & Money(creditSale) & " new credit sale.", "", If(creditSale > 0, "Call credit parties", ""))
        AddRow(rows, sectionIndex, "Action Required Tomorrow", "4. Reorder " & outOfStockItems.ToString() & " out of stock products.", "", If(outOfStockItems > 0, "Purchase immediately", ""))
        AddRow(rows, sectionIndex, "Action Required Tomorrow", "5. List of Expired Products " & expiredProducts.ToString(), "", If(expiredProducts > 0, "Remove/check expired stock", ""))

        ' The detail blocks follow the five summary items inside section 10, and each title
        ' repeats its item text so the two can be matched. Header text matters:
        ' AddActionDetailRows rounds column 2 to whole numbers when its header contains "qty",
        ' "quantity" or "stock", which holds for every call here except the credit-sale block's
        ' "Gross Amount".
        AddActionDetailRows(rows, sectionIndex, "1. Reorder " & reorderLevelItems.ToString() & " low stock products (Low Stock)", "Product Name", "Qty In Stock", "Stock % of Max", GetReorderLevelProductRows(connectionString, businessDate))
        AddActionDetailRows(rows, sectionIndex, "2. Review " & nearExpiryProducts.ToString() & " products expiring within 3 months.", "Product Name", "Qty In Stock", "Expiry Date", GetNearExpiryProductRows(connectionString, businessDate))
        AddActionDetailRows(rows, sectionIndex, "3. Follow up " & Money(creditSale) & " new credit sale.", "Bill No / Bill Date / Party Name", "Gross Amount", "Payable Amount / Due Date / Due Days", GetNewCreditSaleRows(connectionString, businessDate))
        AddActionDetailRows(rows, sectionIndex, "4. Reorder out of stock products.", "Product Name", "Qty In Stock", "Stock % of Max", GetOutOfStockProductRows(connectionString, businessDate))
        AddActionDetailRows(rows, sectionIndex, "5. List of Expired Products", "Product Name", "Qty In Stock", "Expiry Date", GetExpiredProductRows(connectionString, businessDate))

        ' Inserted at the top only after every query has run, because the flag is not final until
        ' each critical query has been tried. SectionIndex 0 keeps the row outside the numbered
        ' sections.
        If CriticalQueryFailed Then
            rows.Insert(0, New TodaysBusinessReportRow() With {.SectionName = "", .Particular = "Data warning", .ResultText = "", .ActionRequired = "Some values could not be loaded. Please check ErrorLog.txt.", .IsSectionHeader = False, .SectionIndex = 0})
        End If

        Return rows
    End Function

    ''' <summary>
    ''' Header row: only SectionName is filled, and IsSectionHeader marks it for the display layer.
    ''' </summary>
    Private Sub AddSection(ByVal rows As List(Of TodaysBusinessReportRow), ByVal sectionIndex As Integer, ByVal sectionName As String)
        rows.Add(New TodaysBusinessReportRow() With {.SectionName = sectionName, .Particular = "", .ResultText = "", .ActionRequired = "", .IsSectionHeader = True, .SectionIndex = sectionIndex})
    End Sub

    ''' <summary>
    ''' Data rows always get an empty SectionName. Only sectionIndex links them to their header.
    ''' </summary>
    Private Sub AddRow(ByVal rows As List(Of TodaysBusinessReportRow), ByVal sectionIndex As Integer, ByVal sectionName As String, ByVal particular As String, ByVal resultText As String, ByVal actionRequired As String)
        rows.Add(New TodaysBusinessReportRow() With {.SectionName = "", .Particular = particular, .ResultText = resultText, .ActionRequired = actionRequired, .IsSectionHeader = False, .SectionIndex = sectionIndex})
    End Sub

    ''' <summary>
    ''' Callers pass today before yesterday, but the text is written yesterday||today to match the
    ''' KPI header row in section 8.
    ''' </summary>
    Private Sub AddComparisonRow(ByVal rows As List(Of TodaysBusinessReportRow), ByVal sectionIndex As Integer, ByVal kpiName As String, ByVal todayText As String, ByVal yesterdayText As String, ByVal differenceText As String)
        AddRow(rows, sectionIndex, "Performance Comparison", kpiName, yesterdayText & "||" & todayText, differenceText)
    End Sub

    ''' <summary>
    ''' Writes a blank spacer row, the title, a column-header row, then either one row per record or
    ''' a single "No records found". Each record must have at least three entries; ExecuteRows
    ''' always builds three-element arrays.
    ''' </summary>
    Private Sub AddActionDetailRows(ByVal rows As List(Of TodaysBusinessReportRow), ByVal sectionIndex As Integer, ByVal title As String, ByVal col1 As String, ByVal col2 As String, ByVal col3 As String, ByVal detailRows As List(Of String()))
        AddRow(rows, sectionIndex, "Action Required Tomorrow", "", "", "")
        AddRow(rows, sectionIndex, "Action Required Tomorrow", title, "", "")
        AddRow(rows, sectionIndex, "Action Required Tomorrow", col1, col2, col3)
        If detailRows.Count = 0 Then
            AddRow(rows, sectionIndex, "Action Required Tomorrow", "No records found", "", "")
        Else
            For Each row As String() In detailRows
                Dim quantityText As String = row(1)
                ' For quantity headers the second value is re-shown as a whole number. Example:
                ' "12.40" becomes "12". Text that does not parse as a number is kept as it is.
                If IsQuantityColumn(col2) Then quantityText = QtyText(quantityText)
                AddRow(rows, sectionIndex, "Action Required Tomorrow", row(0), quantityText, row(2))
            Next
        End If
    End Sub

    ''' <summary>
    ''' Net sales are gross bill totals minus the day's sale returns. Both parts use critical
    ''' queries for their main figure.
    ''' </summary>
    Private Function GetNetSales(ByVal connectionString As String, ByVal businessDate As Date) As Decimal
        Dim grossSales As Decimal = GetGrossSales(connectionString, businessDate)
        Dim saleReturnAmount As Decimal = GetSaleReturnAmount(connectionString, businessDate)
        Return grossSales - saleReturnAmount
    End Function

    ''' <summary>
    ''' Adds the gross of sale, wholesale and transfer-out bills dated businessDate. Transfer-outs
    ''' count only when postinginaccount is True. A failed source adds 0 and sets the warning flag.
    ''' </summary>
    Private Function GetGrossSales(ByVal connectionString As String, ByVal businessDate As Date) As Decimal
        Dim saleWhere As String = DateWhere("invdate", businessDate)
        Dim sqlSale As Decimal = ScalarDecimal(connectionString, "SELECT SUM(gross) FROM sale WHERE " & saleWhere, True)
        Dim sqlWholeSale As Decimal = ScalarDecimal(connectionString, "SELECT SUM(gross) FROM wholesale WHERE " & saleWhere, True)
        Dim sqlTransfer As Decimal = ScalarDecimal(connectionString, "SELECT SUM(gross) FROM transferout WHERE " & saleWhere & " AND postinginaccount = True", True)
        Return sqlSale + sqlWholeSale + sqlTransfer
    End Function

    ''' <summary>
    ''' Uses the posted credit-note total when it is non-zero. Only when that total is zero,
    ''' including when its query fails, does it fall back to sales-return lines with status 'F'
    ''' whose creditno matches a sale bill dated businessDate. The two sources are alternatives and
    ''' are never added together.
    ''' </summary>
    Private Function GetSaleReturnAmount(ByVal connectionString As String, ByVal businessDate As Date) As Decimal
        Dim creditWhere As String = DateWhere("creditdate", businessDate)
        Dim sqlCredit As Decimal = ScalarDecimal(connectionString, "SELECT SUM(amount - lessdiscount) FROM credit WHERE " & creditWhere & " AND postinginaccount = True", True)
        Dim sqlSalesReturn As Decimal = ScalarDecimal(connectionString, "SELECT SUM(amount + taxamount - discount) FROM salesreturndetail WHERE status = 'F' AND creditno IN (SELECT invno FROM sale WHERE " & DateWhere("invdate", businessDate) & ")", False)
        If sqlCredit <> 0 Then Return sqlCredit
        Return sqlSalesReturn
    End Function

    ''' <summary>
    ''' Cost counts sold, free and replacement quantities at orgrate, so free goods raise cost
    ''' without raising sales. Example: 10 sold plus 2 free at 50 gives 600. The IIf(IsNull(...))
    ''' wrappers turn missing free or replacement quantities into 0, so a line is not dropped from
    ''' SUM by a null sum.
    ''' </summary>
    Private Function GetCostValue(ByVal connectionString As String, ByVal businessDate As Date) As Decimal
        Dim sqlSale As Decimal = ScalarDecimal(connectionString, "SELECT SUM((quantity + IIf(IsNull(freequantity),0,freequantity) + IIf(IsNull(repqty),0,repqty)) * orgrate) FROM saledetail WHERE invno IN (SELECT invno FROM sale WHERE " & DateWhere("invdate", businessDate) & ")", True)
        Dim sqlWholeSale As Decimal = ScalarDecimal(connectionString, "SELECT SUM((quantity + IIf(IsNull(freequantity),0,freequantity) + IIf(IsNull(repqty),0,repqty)) * orgrate) FROM wholesaledetail WHERE invno IN (SELECT invno FROM wholesale WHERE " & DateWhere("invdate", businessDate) & ")", False)
        Dim sqlTransfer As Decimal = ScalarDecimal(connectionString, "SELECT SUM((quantity + IIf(IsNull(freequantity),0,freequantity) + IIf(IsNull(repqty),0,repqty)) * orgrate) FROM transferoutdetail WHERE invno IN (SELECT invno FROM transferout WHERE " & DateWhere("invdate", businessDate) & " AND postinginaccount = True)", True)
        Return sqlSale + sqlWholeSale + sqlTransfer
    End Function

    Private Function GetCreditSale(ByVal connectionString As String, ByVal businessDate As Date) As Decimal
        Return GetUnpaidInvoiceAmount(connectionString, businessDate)
    End Function

    ''' <summary>
    ''' Sums gross minus paid over the day's bills from the three sources, then floors the total at
    ''' zero. Overpaid bills offset unpaid ones: unpaid 1,000 and overpaid 1,500 sum to -500, which
    ''' becomes 0.
    ''' </summary>
    Private Function GetUnpaidInvoiceAmount(ByVal connectionString As String, ByVal businessDate As Date) As Decimal
        Dim saleWhere As String = DateWhere("invdate", businessDate)
        Dim sqlSale As Decimal = ScalarDecimal(connectionString, "SELECT SUM(gross - paid) FROM sale WHERE " & saleWhere, True)
        Dim sqlWholeSale As Decimal = ScalarDecimal(connectionString, "SELECT SUM(gross - paid) FROM wholesale WHERE " & saleWhere, True)
        Dim sqlTransfer As Decimal = ScalarDecimal(connectionString, "SELECT SUM(gross - paid) FROM transferout WHERE " & saleWhere & " AND postinginaccount = True", True)
        Return Math.Max(0D, sqlSale + sqlWholeSale + sqlTransfer)
    End Function

    ''' <summary>
    ''' Counts bills whose gross is non-zero. Zero-value bills are excluded, while bills with
    ''' negative gross still count.
    ''' </summary>
    Private Function GetBillsGenerated(ByVal connectionString As String, ByVal businessDate As Date) As Integer
        Dim saleWhere As String = DateWhere("invdate", businessDate)
        Dim sqlSale As Integer = ScalarInt(connectionString, "SELECT COUNT(*) FROM sale WHERE " & saleWhere & " AND gross <> 0", True)
        Dim sqlWholeSale As Integer = ScalarInt(connectionString, "SELECT COUNT(*) FROM wholesale WHERE " & saleWhere & " AND gross <> 0", True)
        Dim sqlTransfer As Integer = ScalarInt(connectionString, "SELECT COUNT(*) FROM transferout WHERE " & saleWhere & " AND postinginaccount = True AND gross <> 0", True)
        Return sqlSale + sqlWholeSale + sqlTransfer
    End Function

    Private Function GetCustomersServed(ByVal connectionString As String, ByVal businessDate As Date) As Integer
        Dim saleWhere As String = DateWhere("invdate", businessDate)
        ' UNION, not UNION ALL, removes repeated pcode values within and across the three sources,
        ' so a party billed in both sale and wholesale counts once.
        Dim customerSql As String = "SELECT COUNT(*) FROM (" & _
            "SELECT pcode FROM sale WHERE " & saleWhere & " AND gross <> 0 " & _
            "UNION SELECT pcode FROM wholesale WHERE " & saleWhere & " AND gross <> 0 " & _
            "UNION SELECT pcode FROM transferout WHERE " & saleWhere & " AND postinginaccount = True AND gross <> 0" & _
            ") AS CustomerSales"
        Return ScalarInt(connectionString, customerSql, True)
    End Function

    ''' <summary>
    ''' Selects ledger accounts by substring match on the party name. The mode is trimmed and
    ''' lower-cased, so " Cash" works. Unknown modes get "1 = 0", which matches nothing and yields
    ''' 0. The receipt query wraps each filter in parentheses, so the ORs inside cannot escape the
    ''' date condition.
    ''' </summary>
    Private Function GetCollectionByMode(ByVal connectionString As String, ByVal businessDate As Date, ByVal mode As String) As Decimal
        Dim accountFilter As String
        Select Case mode.Trim().ToLowerInvariant()
            Case "cash"
                accountFilter = "party.pname LIKE '%cash%'"
            Case "upi"
                accountFilter = "party.pname LIKE '%upi%' OR party.pname LIKE '%google%' OR party.pname LIKE '%phone%' OR party.pname LIKE '%paytm%'"
            Case "card"
                accountFilter = "party.pname LIKE '%card%' OR party.pname LIKE '%visa%' OR party.pname LIKE '%master%' OR party.pname LIKE '%credit card%' OR party.pname LIKE '%debit card%'"
            Case "bank"
                accountFilter = "party.pname LIKE '%bank%' OR party.pname LIKE '%neft%' OR party.pname LIKE '%rtgs%' OR party.pname LIKE '%imps%' OR party.pname LIKE '%online transfer%'"
            Case "cheque"
                accountFilter = "party.pname LIKE '%cheque%' OR party.pname LIKE '%chq%'"
            Case Else
                accountFilter = "1 = 0"
        End Select

        Return GetAccountReceiptsByFilter(connectionString, businessDate, accountFilter)
    End Function

    ''' <summary>
    ''' Amounts recorded as paid on the day's bills from the same three sources. Used only to
    ''' estimate cash when ledger cash postings are low.
    ''' </summary>
    Private Function GetInvoicePaidCollection(ByVal connectionString As String, ByVal businessDate As Date) As Decimal
        Dim saleWhere As String = DateWhere("invdate", businessDate)
        Dim sqlSale As Decimal = ScalarDecimal(connectionString, "SELECT SUM(paid) FROM sale WHERE " & saleWhere, True)
        Dim sqlWholeSale As Decimal = ScalarDecimal(connectionString, "SELECT SUM(paid) FROM wholesale WHERE " & saleWhere, True)
        Dim sqlTransfer As Decimal = ScalarDecimal(connectionString, "SELECT SUM(paid) FROM transferout WHERE " & saleWhere & " AND postinginaccount = True", True)
        Return sqlSale + sqlWholeSale + sqlTransfer
    End Function

    ''' <summary>
    ''' Cash-account receipts minus payments on all dates strictly before businessDate, floored at
    ''' 0.
    ''' </summary>
    Private Function GetOpeningCash(ByVal connectionString As String, ByVal businessDate As Date) As Decimal
        Dim accountFilter As String = "party.pname LIKE '%cash%'"
        Dim receipts As Decimal = GetAccountReceiptsBeforeFilter(connectionString, businessDate, accountFilter)
        Dim payments As Decimal = GetAccountPaymentsBeforeFilter(connectionString, businessDate, accountFilter)
        Return Math.Max(0D, receipts - payments)
    End Function

    ''' <summary>
    ''' Debit amounts posted to cash-named accounts on businessDate across the five ledgers.
    ''' </summary>
    Private Function GetCashPaid(ByVal connectionString As String, ByVal businessDate As Date) As Decimal
        Return GetAccountPaymentsByFilter(connectionString, businessDate, "party.pname LIKE '%cash%'")
    End Function

    ''' <summary>
    ''' Purchases are critical; posted transfer-ins are added but are not critical, so a failure
    ''' there adds 0 without a warning.
    ''' </summary>
    Private Function GetPurchaseAmount(ByVal connectionString As String, ByVal businessDate As Date) As Decimal
        Dim sqlPurchase As Decimal = ScalarDecimal(connectionString, "SELECT SUM(invamt) FROM purchase WHERE " & DateWhere("sdate", businessDate), True)
        Dim sqlTransferIn As Decimal = ScalarDecimal(connectionString, "SELECT SUM(invamt) FROM transferin WHERE " & DateWhere("sdate", businessDate) & " AND postinginaccount = True", False)
        Return sqlPurchase + sqlTransferIn
    End Function

    ''' <summary>
    ''' Prefers the day's posted debit notes that have a matching creditno in PurReturnDetail. If
    ''' that sum is zero or the query fails, it falls back to all posted debit notes dated
    ''' businessDate.
    ''' </summary>
    Private Function GetPurchaseReturn(ByVal connectionString As String, ByVal businessDate As Date) As Decimal
        Dim sqlDebit As Decimal = ScalarDecimal(connectionString, "SELECT SUM(debit.gross) FROM debit WHERE " & DateWhere("creditdate", businessDate) & " AND postinginaccount = True AND debit.creditno IN (SELECT creditno FROM PurReturnDetail)", False)
        If sqlDebit <> 0 Then
            Return sqlDebit
        End If
        Return ScalarDecimal(connectionString, "SELECT SUM(gross) FROM debit WHERE " & DateWhere("creditdate", businessDate) & " AND postinginaccount = True", False)
    End Function

    ''' <summary>
    ''' Products whose EDate falls on businessDate.
    ''' </summary>
    Private Function GetNewProducts(ByVal connectionString As String, ByVal businessDate As Date) As Integer
        Return ScalarInt(connectionString, "SELECT COUNT(*) FROM product WHERE " & DateWhere("EDate", businessDate), True)
    End Function

    ''' <summary>
    ''' Yesterday's closing value, obtained through the same undated stock query as
    ''' GetStockClosingValue.
    ''' </summary>
    Private Function GetStockOpeningValue(ByVal connectionString As String, ByVal businessDate As Date) As Decimal
        Return GetStockClosingValue(connectionString, businessDate.AddDays(-1))
    End Function

    Private Function GetStockClosingValue(ByVal connectionString As String, ByVal businessDate As Date) As Decimal
        ' purchaserate times quantity summed over every stock row. Rows with a null rate or
        ' quantity drop out of the SUM.
        Return ScalarDecimal(connectionString, "SELECT SUM(stock.purchaserate * stock.quantity) FROM stock", True)
    End Function

    ''' <summary>
    ''' Distinct product numbers (pno1) across the day's sale, wholesale and posted transfer-out
    ''' detail lines; UNION removes repeats.
    ''' </summary>
    Private Function GetProductsSold(ByVal connectionString As String, ByVal businessDate As Date) As Integer
        Dim sql As String = "SELECT COUNT(*) FROM (" & _
            "SELECT pno1 FROM saledetail WHERE invno IN (SELECT invno FROM sale WHERE " & DateWhere("invdate", businessDate) & ") " & _
            "UNION SELECT pno1 FROM wholesaledetail WHERE invno IN (SELECT invno FROM wholesale WHERE " & DateWhere("invdate", businessDate) & ") " & _
            "UNION SELECT pno1 FROM transferoutdetail WHERE invno IN (SELECT invno FROM transferout WHERE " & DateWhere("invdate", businessDate) & " AND postinginaccount = True)" & _
            ") AS SoldProducts"
        Return ScalarInt(connectionString, sql, True)
    End Function

    ''' <summary>
    ''' Sold plus free plus replacement quantities across the three detail tables, with nulls
    ''' treated as 0 in the same way as GetCostValue.
    ''' </summary>
    Private Function GetQuantitySold(ByVal connectionString As String, ByVal businessDate As Date) As Decimal
        Dim sqlSale As Decimal = ScalarDecimal(connectionString, "SELECT SUM(quantity + IIf(IsNull(freequantity),0,freequantity) + IIf(IsNull(repqty),0,repqty)) FROM saledetail WHERE invno IN (SELECT invno FROM sale WHERE " & DateWhere("invdate", businessDate) & ")", True)
        Dim sqlWholeSale As Decimal = ScalarDecimal(connectionString, "SELECT SUM(quantity + IIf(IsNull(freequantity),0,freequantity) + IIf(IsNull(repqty),0,repqty)) FROM wholesaledetail WHERE invno IN (SELECT invno FROM wholesale WHERE " & DateWhere("invdate", businessDate) & ")", False)
        Dim sqlTransfer As Decimal = ScalarDecimal(connectionString, "SELECT SUM(quantity + IIf(IsNull(freequantity),0,freequantity) + IIf(IsNull(repqty),0,repqty)) FROM transferoutdetail WHERE invno IN (SELECT invno FROM transferout WHERE " & DateWhere("invdate", businessDate) & " AND postinginaccount = True)", True)
        Return sqlSale + sqlWholeSale + sqlTransfer
    End Function

    ''' <summary>
    ''' Counts products with a positive minimum whose summed stock is above zero and at most that
    ''' minimum. Example: minimum 20 and stock rows of 5 and 10 (total 15) is counted; a total of 0
    ''' is not.
    ''' </summary>
    Private Function GetLowStockItems(ByVal connectionString As String) As Integer
        Dim sql As String = "SELECT COUNT(*) FROM (" & _
            "SELECT product.pno1 FROM product INNER JOIN stock ON product.pno1 = stock.pno1 " & _
            "WHERE product.minimum > 0 " & _
            "GROUP BY product.pno1, product.minimum " & _
            "HAVING SUM(stock.quantity) > 0 AND SUM(stock.quantity) <= product.minimum" & _
            ") AS LowStockProducts"
        Return ScalarInt(connectionString, sql, False)
    End Function

    ''' <summary>
    ''' Products sold on businessDate whose summed stock is exactly zero. Products with no stock
    ''' rows count as zero through the left join in SoldTodayStockStatusQuery.
    ''' </summary>
    Private Function GetReorderLevelItems(ByVal connectionString As String, ByVal businessDate As Date) As Integer
        Return ScalarInt(connectionString, SoldTodayStockStatusQuery(businessDate, "= 0", "COUNT(*)"), False)
    End Function

    ''' <summary>
    ''' Runs the same '= 0' query as GetReorderLevelItems.
    ''' </summary>
    Private Function GetOutOfStockItems(ByVal connectionString As String, ByVal businessDate As Date) As Integer
        Return ScalarInt(connectionString, SoldTodayStockStatusQuery(businessDate, "= 0", "COUNT(*)"), False)
    End Function

    ''' <summary>
    ''' Products sold on businessDate whose summed stock is below zero.
    ''' </summary>
    Private Function GetNegativeStockItems(ByVal connectionString As String, ByVal businessDate As Date) As Integer
        Return ScalarInt(connectionString, SoldTodayStockStatusQuery(businessDate, "< 0", "COUNT(*)"), False)
    End Function

    ''' <summary>
    ''' Between is inclusive at both ends, so stock expiring on businessDate is counted here and
    ''' also by GetExpiredProducts. AddMonths clamps to the end of a shorter month, so a window
    ''' starting on the 31st ends on the last day of the target month.
    ''' </summary>
    Private Function GetNearExpiryProducts(ByVal connectionString As String, ByVal businessDate As Date) As Integer
        Return ScalarInt(connectionString, "SELECT COUNT(*) FROM stock WHERE quantity > 0 AND expdate Is Not Null AND expdate Between " & DateLiteral(businessDate) & " And " & DateLiteral(businessDate.AddMonths(3)), True)
    End Function

    ''' <summary>
    ''' Stock rows still holding quantity whose expiry date is on or before businessDate.
    ''' </summary>
    Private Function GetExpiredProducts(ByVal connectionString As String, ByVal businessDate As Date) As Integer
        Return ScalarInt(connectionString, "SELECT COUNT(*) FROM stock WHERE quantity > 0 AND expdate Is Not Null AND expdate <= " & DateLiteral(businessDate), True)
    End Function

    ''' <summary>
    ''' C3 is the shortfall: minimum minus summed stock. Example: minimum 20 and stock 15 give 5.
    ''' </summary>
    Private Function GetLowStockProductRows(ByVal connectionString As String) As List(Of String())
        Dim sql As String = _
            "SELECT product.pname AS C1, SUM(stock.quantity) AS C2, (product.minimum - SUM(stock.quantity)) AS C3 " & _
            "FROM product INNER JOIN stock ON product.pno1 = stock.pno1 " & _
            "WHERE product.minimum > 0 " & _
            "GROUP BY product.pname, product.minimum " & _
            "HAVING SUM(stock.quantity) > 0 AND SUM(stock.quantity) <= product.minimum " & _
            "ORDER BY product.pname"
        Return ExecuteRows(connectionString, sql)
    End Function

    ''' <summary>
    ''' C2 is the summed stock, with products lacking stock rows shown as 0. C3 is stock as a
    ''' rounded percentage of maximum, or "0%" when maximum is not positive. Only products that pass
    ''' the '= 0' filter are listed, so these rows show 0 and "0%".
    ''' </summary>
    Private Function GetReorderLevelProductRows(ByVal connectionString As String, ByVal businessDate As Date) As List(Of String())
        Return ExecuteRows(connectionString, SoldTodayStockStatusQuery(businessDate, "= 0", "product.pname AS C1, IIf(IsNull(StockQty.CurrentQty),0,StockQty.CurrentQty) AS C2, IIf(product.maximum > 0, Round((IIf(IsNull(StockQty.CurrentQty),0,StockQty.CurrentQty) / product.maximum) * 100, 0) & '%', '0%') AS C3"))
    End Function

    ''' <summary>
    ''' The database returns C3 as a date, which FormatReportValue prints as dd/MM/yyyy. Rows are
    ''' ordered soonest expiry first, then by name.
    ''' </summary>
    Private Function GetNearExpiryProductRows(ByVal connectionString As String, ByVal businessDate As Date) As List(Of String())
        Dim sql As String = _
            "SELECT product.pname AS C1, stock.quantity AS C2, stock.expdate AS C3 " & _
            "FROM product INNER JOIN stock ON product.pno1 = stock.pno1 " & _
            "WHERE stock.quantity > 0 AND stock.expdate Is Not Null AND stock.expdate Between " & DateLiteral(businessDate) & " And " & DateLiteral(businessDate.AddMonths(3)) & " " & _
            "ORDER BY stock.expdate, product.pname"
        Return ExecuteRows(connectionString, sql)
    End Function

    ''' <summary>
    ''' Same layout as the near-expiry rows, for stock already expired on or before businessDate.
    ''' </summary>
    Private Function GetExpiredProductRows(ByVal connectionString As String, ByVal businessDate As Date) As List(Of String())
        Dim sql As String = _
            "SELECT product.pname AS C1, stock.quantity AS C2, stock.expdate AS C3 " & _
            "FROM product INNER JOIN stock ON product.pno1 = stock.pno1 " & _
            "WHERE stock.quantity > 0 AND stock.expdate Is Not Null AND stock.expdate <= " & DateLiteral(businessDate) & " " & _
            "ORDER BY stock.expdate, product.pname"
        Return ExecuteRows(connectionString, sql)
    End Function

    ''' <summary>
    ''' Same query and columns as GetReorderLevelProductRows.
    ''' </summary>
    Private Function GetOutOfStockProductRows(ByVal connectionString As String, ByVal businessDate As Date) As List(Of String())
        Return ExecuteRows(connectionString, SoldTodayStockStatusQuery(businessDate, "= 0", "product.pname AS C1, IIf(IsNull(StockQty.CurrentQty),0,StockQty.CurrentQty) AS C2, IIf(product.maximum > 0, Round((IIf(IsNull(StockQty.CurrentQty),0,StockQty.CurrentQty) / product.maximum) * 100, 0) & '%', '0%') AS C3"))
    End Function

    ''' <summary>
    ''' Lists the day's bills with an unpaid balance (gross minus paid above zero) from the three
    ''' sources as three text columns. C3 packs the balance, the due date, and the days from
    ''' businessDate to the due date; the last two are blank when there is no due date. Example: a
    ''' bill due five days later ends in "/ 5". The LEFT JOIN keeps bills whose party code has no
    ''' party row.
    ''' </summary>
    Private Function GetNewCreditSaleRows(ByVal connectionString As String, ByVal businessDate As Date) As List(Of String())
        Dim saleWhere As String = DateWhere("sale.invdate", businessDate)
        Dim wholeSaleWhere As String = DateWhere("wholesale.invdate", businessDate)
        Dim transferOutWhere As String = DateWhere("transferout.invdate", businessDate)
        Dim sqlSale As String = _
            "SELECT sale.invno & ' / ' & Format(sale.invdate,'dd/mm/yyyy') & ' / ' & party.pname AS C1, sale.gross AS C2, (sale.gross - sale.paid) & ' / ' & IIf(IsNull(sale.duedate),'',Format(sale.duedate,'dd/mm/yyyy')) & ' / ' & IIf(IsNull(sale.duedate),'',DateDiff('d', " & DateLiteral(businessDate) & ", sale.duedate)) AS C3, sale.duedate AS SortDate, sale.invno AS SortNo " & _
            "FROM sale LEFT JOIN party ON sale.pcode = party.pcode " & _
            "WHERE " & saleWhere & " AND (sale.gross - sale.paid) > 0"
        Dim sqlWholeSale As String = _
            "SELECT wholesale.invno & ' / ' & Format(wholesale.invdate,'dd/mm/yyyy') & ' / ' & party.pname AS C1, wholesale.gross AS C2, (wholesale.gross - wholesale.paid) & ' / ' & IIf(IsNull(wholesale.duedate),'',Format(wholesale.duedate,'dd/mm/yyyy')) & ' / ' & IIf(IsNull(wholesale.duedate),'',DateDiff('d', " & DateLiteral(businessDate) & ", wholesale.duedate)) AS C3, wholesale.duedate AS SortDate, wholesale.invno AS SortNo " & _
            "FROM wholesale LEFT JOIN party ON wholesale.pcode = party.pcode " & _
            "WHERE " & wholeSaleWhere & " AND (wholesale.gross - wholesale.paid) > 0"
        Dim sqlTransfer As String = _
            "SELECT transferout.invno & ' / ' & Format(transferout.invdate,'dd/mm/yyyy') & ' / ' & party.pname AS C1, transferout.gross AS C2, (transferout.gross - transferout.paid) & ' / ' & IIf(IsNull(transferout.duedate),'',Format(transferout.duedate,'dd/mm/yyyy')) & ' / ' & IIf(IsNull(transferout.duedate),'',DateDiff('d', " & DateLiteral(businessDate) & ", transferout.duedate)) AS C3, transferout.duedate AS SortDate, transferout.invno AS SortNo " & _
            "FROM transferout LEFT JOIN party ON transferout.pcode = party.pcode " & _
            "WHERE " & transferOutWhere & " AND transferout.postinginaccount = True AND (transferout.gross - transferout.paid) > 0"
        ' SortDate and SortNo are selected only so the outer query can order by due date, then
        ' bill number. The outer SELECT drops them, so ExecuteRows sees exactly C1 to C3. UNION
        ' ALL keeps bills that happen to have identical text.
        Dim sql As String = "SELECT C1, C2, C3 FROM (" & sqlSale & " UNION ALL " & sqlWholeSale & " UNION ALL " & sqlTransfer & ") AS CreditBills ORDER BY SortDate, SortNo"
        Return ExecuteRows(connectionString, sql)
    End Function

    ''' <summary>
    ''' Parties whose cdate falls on businessDate.
    ''' </summary>
    Private Function GetNewCustomers(ByVal connectionString As String, ByVal businessDate As Date) As Integer
        Return ScalarInt(connectionString, "SELECT COUNT(*) FROM party WHERE " & DateWhere("cdate", businessDate), True)
    End Function

    ''' <summary>
    ''' Receipts on businessDate into accounts whose names do not contain "cash".
    ''' </summary>
    Private Function GetOutstandingCollected(ByVal connectionString As String, ByVal businessDate As Date) As Decimal
        Return GetAccountReceiptsByFilter(connectionString, businessDate, "party.pname NOT LIKE '%cash%'")
    End Function

    ''' <summary>
    ''' Totals gross per party name over the day's bills and returns the name with the largest
    ''' total, or "" when there are none. UNION ALL keeps two equal bills for one party from merging
    ''' into one. Grouping by name merges different parties that share a name.
    ''' </summary>
    Private Function GetMostValuableCustomer(ByVal connectionString As String, ByVal businessDate As Date) As String
        Dim saleWhere As String = DateWhere("invdate", businessDate)
        Dim sql As String = _
            "SELECT TOP 1 pname FROM (" & _
            "SELECT party.pname, sale.gross AS AmountValue FROM party INNER JOIN sale ON party.pcode = sale.pcode WHERE " & saleWhere & " " & _
            "UNION ALL SELECT party.pname, wholesale.gross AS AmountValue FROM party INNER JOIN wholesale ON party.pcode = wholesale.pcode WHERE " & saleWhere & " " & _
            "UNION ALL SELECT party.pname, transferout.gross AS AmountValue FROM party INNER JOIN transferout ON party.pcode = transferout.pcode WHERE " & saleWhere & " AND transferout.postinginaccount = True" & _
            ") AS CustomerSales GROUP BY pname ORDER BY SUM(AmountValue) DESC"
        Return ScalarText(connectionString, sql, True)
    End Function

    ''' <summary>
    ''' DESC puts the largest positive bill first; ScalarText takes the first column of the first
    ''' row.
    ''' </summary>
    Private Function GetHighestBillText(ByVal connectionString As String, ByVal businessDate As Date) As String
        Return ScalarText(connectionString, BillHighlightUnionQuery(businessDate, "DESC"), True)
    End Function

    ''' <summary>
    ''' ASC puts the smallest bill with gross above zero first.
    ''' </summary>
    Private Function GetLowestBillText(ByVal connectionString As String, ByVal businessDate As Date) As String
        Return ScalarText(connectionString, BillHighlightUnionQuery(businessDate, "ASC"), True)
    End Function

    ''' <summary>
    ''' Takes the largest of the three per-source maxima. A source with no bills, or a failed query,
    ''' contributes 0.
    ''' </summary>
    Private Function GetHighestBill(ByVal connectionString As String, ByVal businessDate As Date) As Decimal
        Dim saleWhere As String = DateWhere("invdate", businessDate)
        Dim sqlSale As Decimal = ScalarDecimal(connectionString, "SELECT MAX(gross) FROM sale WHERE " & saleWhere, True)
        Dim sqlWholeSale As Decimal = ScalarDecimal(connectionString, "SELECT MAX(gross) FROM wholesale WHERE " & saleWhere, True)
        Dim sqlTransfer As Decimal = ScalarDecimal(connectionString, "SELECT MAX(gross) FROM transferout WHERE " & saleWhere & " AND postinginaccount = True", True)
        Return Math.Max(sqlSale, Math.Max(sqlWholeSale, sqlTransfer))
    End Function

    ''' <summary>
    ''' A source with no positive bills yields 0, which SmallestPositive skips. Example: 450, 0 and
    ''' 1,200 give 450; all zeros give 0.
    ''' </summary>
    Private Function GetLowestBill(ByVal connectionString As String, ByVal businessDate As Date) As Decimal
        Dim saleWhere As String = DateWhere("invdate", businessDate)
        Dim sqlSale As Decimal = ScalarDecimal(connectionString, "SELECT MIN(gross) FROM sale WHERE " & saleWhere & " AND gross > 0", True)
        Dim sqlWholeSale As Decimal = ScalarDecimal(connectionString, "SELECT MIN(gross) FROM wholesale WHERE " & saleWhere & " AND gross > 0", True)
        Dim sqlTransfer As Decimal = ScalarDecimal(connectionString, "SELECT MIN(gross) FROM transferout WHERE " & saleWhere & " AND postinginaccount = True AND gross > 0", True)
        Return SmallestPositive(sqlSale, sqlWholeSale, sqlTransfer)
    End Function

    ''' <summary>
    ''' Name of the product with the largest total quantity across the three sources.
    ''' </summary>
    Private Function GetBestSellingProduct(ByVal connectionString As String, ByVal businessDate As Date) As String
        Return ScalarText(connectionString, ProductQuantityUnionQuery(businessDate, "pname"), True)
    End Function

    ''' <summary>
    ''' The total quantity of that same top product, from the rewritten query.
    ''' </summary>
    Private Function GetMostSoldQuantity(ByVal connectionString As String, ByVal businessDate As Date) As Decimal
        Return ScalarDecimal(connectionString, ProductQuantityUnionQuery(businessDate, "qty"), True)
    End Function

    ''' <summary>
    ''' Name of the product with the largest summed margin: net line amount minus quantity times
    ''' orgrate.
    ''' </summary>
    Private Function GetHighestProfitProduct(ByVal connectionString As String, ByVal businessDate As Date) As String
        Return ScalarText(connectionString, ProductProfitUnionQuery(businessDate), True)
    End Function

    ''' <summary>
    ''' Adds cramount from five ledgers (money, voucher, journal, mjournal and footerdetail) on
    ''' businessDate. Each is joined to party so accountFilter can test party.pname. No sub-query is
    ''' critical, so a ledger failure adds 0 without raising the warning.
    ''' </summary>
    Private Function GetAccountReceiptsByFilter(ByVal connectionString As String, ByVal businessDate As Date, ByVal accountFilter As String) As Decimal
        Return ScalarDecimal(connectionString, "SELECT SUM(moneydetail.cramount) FROM ([money] INNER JOIN moneydetail ON [money].mno = moneydetail.mno) INNER JOIN party ON moneydetail.pcode = party.pcode WHERE " & DateWhere("[money].mdate", businessDate) & " AND (" & accountFilter & ")", False) + ScalarDecimal(connectionString, "SELECT SUM(voucherdetail.cramount) FROM (voucher INNER JOIN voucherdetail ON voucher.mno = voucherdetail.mno) INNER JOIN party ON voucherdetail.pcode = party.pcode WHERE " & DateWhere("voucher.mdate", businessDate) & " AND (" & accountFilter & ")", False) + ScalarDecimal(connectionString, "SELECT SUM(journaldetail.cramount) FROM (journal INNER JOIN journaldetail ON journal.mno = journaldetail.mno) INNER JOIN party ON journaldetail.pcode = party.pcode WHERE " & DateWhere("journal.mdate", businessDate) & " AND (" & accountFilter & ")", False) + ScalarDecimal(connectionString, "SELECT SUM(mjournaldetail.cramount) FROM (mjournal INNER JOIN mjournaldetail ON mjournal.mno = mjournaldetail.mno) INNER JOIN party ON mjournaldetail.pcode = party.pcode WHERE " & DateWhere("mjournal.mdate", businessDate) & " AND (" & accountFilter & ")", False) + ScalarDecimal(connectionString, "SELECT SUM(footerdetail.cramount) FROM footerdetail INNER JOIN party ON footerdetail.pcode = party.pcode WHERE " & DateWhere("footerdetail.mdate", businessDate) & " AND (" & accountFilter & ")", False)
    End Function

    ''' <summary>
    ''' Same five ledgers as the receipts query, summing dramount instead of cramount.
    ''' </summary>
    Private Function GetAccountPaymentsByFilter(ByVal connectionString As String, ByVal businessDate As Date, ByVal accountFilter As String) As Decimal
        Return ScalarDecimal(connectionString, "SELECT SUM(moneydetail.dramount) FROM ([money] INNER JOIN moneydetail ON [money].mno = moneydetail.mno) INNER JOIN party ON moneydetail.pcode = party.pcode WHERE " & DateWhere("[money].mdate", businessDate) & " AND (" & accountFilter & ")", False) + ScalarDecimal(connectionString, "SELECT SUM(voucherdetail.dramount) FROM (voucher INNER JOIN voucherdetail ON voucher.mno = voucherdetail.mno) INNER JOIN party ON voucherdetail.pcode = party.pcode WHERE " & DateWhere("voucher.mdate", businessDate) & " AND (" & accountFilter & ")", False) + ScalarDecimal(connectionString, "SELECT SUM(journaldetail.dramount) FROM (journal INNER JOIN journaldetail ON journal.mno = journaldetail.mno) INNER JOIN party ON journaldetail.pcode = party.pcode WHERE " & DateWhere("journal.mdate", businessDate) & " AND (" & accountFilter & ")", False) + ScalarDecimal(connectionString, "SELECT SUM(mjournaldetail.dramount) FROM (mjournal INNER JOIN mjournaldetail ON mjournal.mno = mjournaldetail.mno) INNER JOIN party ON mjournaldetail.pcode = party.pcode WHERE " & DateWhere("mjournal.mdate", businessDate) & " AND (" & accountFilter & ")", False) + ScalarDecimal(connectionString, "SELECT SUM(footerdetail.dramount) FROM footerdetail INNER JOIN party ON footerdetail.pcode = party.pcode WHERE " & DateWhere("footerdetail.mdate", businessDate) & " AND (" & accountFilter & ")", False)
    End Function

    ''' <summary>
    ''' Same as GetAccountReceiptsByFilter but for every date strictly before businessDate, giving a
    ''' running total up to the previous day.
    ''' </summary>
    Private Function GetAccountReceiptsBeforeFilter(ByVal connectionString As String, ByVal businessDate As Date, ByVal accountFilter As String) As Decimal
        Dim beforeWhere As String = " < " & DateLiteral(businessDate)
        Return ScalarDecimal(connectionString, "SELECT SUM(moneydetail.cramount) FROM ([money] INNER JOIN moneydetail ON [money].mno = moneydetail.mno) INNER JOIN party ON moneydetail.pcode = party.pcode WHERE [money].mdate" & beforeWhere & " AND (" & accountFilter & ")", False) + ScalarDecimal(connectionString, "SELECT SUM(voucherdetail.cramount) FROM (voucher INNER JOIN voucherdetail ON voucher.mno = voucherdetail.mno) INNER JOIN party ON voucherdetail.pcode = party.pcode WHERE voucher.mdate" & beforeWhere & " AND (" & accountFilter & ")", False) + ScalarDecimal(connectionString, "SELECT SUM(journaldetail.cramount) FROM (journal INNER JOIN journaldetail ON journal.mno = journaldetail.mno) INNER JOIN party ON journaldetail.pcode = party.pcode WHERE journal.mdate" & beforeWhere & " AND (" & accountFilter & ")", False) + ScalarDecimal(connectionString, "SELECT SUM(mjournaldetail.cramount) FROM (mjournal INNER JOIN mjournaldetail ON mjournal.mno = mjournaldetail.mno) INNER JOIN party ON mjournaldetail.pcode = party.pcode WHERE mjournal.mdate" & beforeWhere & " AND (" & accountFilter & ")", False) + ScalarDecimal(connectionString, "SELECT SUM(footerdetail.cramount) FROM footerdetail INNER JOIN party ON footerdetail.pcode = party.pcode WHERE footerdetail.mdate" & beforeWhere & " AND (" & accountFilter & ")", False)
    End Function

    ''' <summary>
    ''' Payments counterpart of GetAccountReceiptsBeforeFilter, summing dramount over dates before
    ''' businessDate.
    ''' </summary>
    Private Function GetAccountPaymentsBeforeFilter(ByVal connectionString As String, ByVal businessDate As Date, ByVal accountFilter As String) As Decimal
        Dim beforeWhere As String = " < " & DateLiteral(businessDate)
        Return ScalarDecimal(connectionString, "SELECT SUM(moneydetail.dramount) FROM ([money] INNER JOIN moneydetail ON [money].mno = moneydetail.mno) INNER JOIN party ON moneydetail.pcode = party.pcode WHERE [money].mdate" & beforeWhere & " AND (" & accountFilter & ")", False) + ScalarDecimal(connectionString, "SELECT SUM(voucherdetail.dramount) FROM (voucher INNER JOIN voucherdetail ON voucher.mno = voucherdetail.mno) INNER JOIN party ON voucherdetail.pcode = party.pcode WHERE voucher.mdate" & beforeWhere & " AND (" & accountFilter & ")", False) + ScalarDecimal(connectionString, "SELECT SUM(journaldetail.dramount) FROM (journal INNER JOIN journaldetail ON journal.mno = journaldetail.mno) INNER JOIN party ON journaldetail.pcode = party.pcode WHERE journal.mdate" & beforeWhere & " AND (" & accountFilter & ")", False) + ScalarDecimal(connectionString, "SELECT SUM(mjournaldetail.dramount) FROM (mjournal INNER JOIN mjournaldetail ON mjournal.mno = mjournaldetail.mno) INNER JOIN party ON mjournaldetail.pcode = party.pcode WHERE mjournal.mdate" & beforeWhere & " AND (" & accountFilter & ")", False) + ScalarDecimal(connectionString, "SELECT SUM(footerdetail.dramount) FROM footerdetail INNER JOIN party ON footerdetail.pcode = party.pcode WHERE footerdetail.mdate" & beforeWhere & " AND (" & accountFilter & ")", False)
    End Function

    ''' <summary>
    ''' Reads NearExpirydays from the first Parameter row. A missing, zero, negative or failed value
    ''' becomes 30, and the result is doubled. Example: 45 gives 90; no value gives 60.
    ''' </summary>
    Private Function GetNearExpiryReviewDays(ByVal connectionString As String) As Integer
        Dim days As Integer = ScalarInt(connectionString, "SELECT TOP 1 NearExpirydays FROM Parameter", False)
        If days <= 0 Then days = 30
        Return days * 2
    End Function

    ''' <summary>
    ''' Distinct product numbers sold on businessDate. It is used as a derived table, so it carries
    ''' no ORDER BY.
    ''' </summary>
    Private Function SoldProductPnoUnionQuery(ByVal businessDate As Date) As String
        Dim saleWhere As String = DateWhere("invdate", businessDate)

        Dim sql As String = "SELECT pno1 FROM saledetail WHERE invno IN (SELECT invno FROM sale WHERE " & saleWhere & ") " & _
            "UNION SELECT pno1 FROM wholesaledetail WHERE invno IN (SELECT invno FROM wholesale WHERE " & saleWhere & ") " & _
            "UNION SELECT pno1 FROM transferoutdetail WHERE invno IN (SELECT invno FROM transferout WHERE " & saleWhere & " AND postinginaccount = True)"
        Return sql
    End Function

    Private Function SoldTodayStockStatusQuery(ByVal businessDate As Date, ByVal stockCondition As String, ByVal selectList As String) As String
        ' The ORDER BY is dropped only for the exact text "COUNT(*)", because an aggregate-only
        ' select cannot be ordered by the ungrouped product.pname. Any other select list is sorted
        ' by name.
        Dim orderBy As String = If(selectList = "COUNT(*)", "", " ORDER BY product.pname")
        ' The inner join to the sold products limits rows to items sold on businessDate. The left
        ' join to per-product stock totals keeps items with no stock rows; their null total
        ' becomes 0 before stockCondition (such as "= 0" or "< 0") is appended. The nested
        ' parentheses group the chained joins.
        Return "SELECT " & selectList & " FROM ((product INNER JOIN (" & SoldProductPnoUnionQuery(businessDate) & ") AS SoldProducts ON product.pno1 = SoldProducts.pno1) LEFT JOIN (SELECT pno1, SUM(quantity) AS CurrentQty FROM stock GROUP BY pno1) AS StockQty ON product.pno1 = StockQty.pno1) WHERE IIf(IsNull(StockQty.CurrentQty),0,StockQty.CurrentQty) " & stockCondition & orderBy
    End Function

    ''' <summary>
    ''' Ranks product names by total quantity sold, including free and replacement units, and keeps
    ''' the top one. The scalar readers use the first column, so the select list decides what comes
    ''' back.
    ''' </summary>
    Private Function ProductQuantityUnionQuery(ByVal businessDate As Date, ByVal resultField As String) As String
        Dim saleWhere As String = DateWhere("invdate", businessDate)
        Dim sql As String = _
            "SELECT TOP 1 pname, SUM(qty) AS totalqty FROM (" & _
            "SELECT product.pname, (saledetail.quantity + IIf(IsNull(saledetail.freequantity),0,saledetail.freequantity) + IIf(IsNull(saledetail.repqty),0,saledetail.repqty)) AS qty FROM product INNER JOIN saledetail ON product.pno1 = saledetail.pno1 WHERE saledetail.invno IN (SELECT invno FROM sale WHERE " & saleWhere & ") " & _
            "UNION ALL SELECT product.pname, (wholesaledetail.quantity + IIf(IsNull(wholesaledetail.freequantity),0,wholesaledetail.freequantity) + IIf(IsNull(wholesaledetail.repqty),0,wholesaledetail.repqty)) AS qty FROM product INNER JOIN wholesaledetail ON product.pno1 = wholesaledetail.pno1 WHERE wholesaledetail.invno IN (SELECT invno FROM wholesale WHERE " & saleWhere & ") " & _
            "UNION ALL SELECT product.pname, (transferoutdetail.quantity + IIf(IsNull(transferoutdetail.freequantity),0,transferoutdetail.freequantity) + IIf(IsNull(transferoutdetail.repqty),0,transferoutdetail.repqty)) AS qty FROM product INNER JOIN transferoutdetail ON product.pno1 = transferoutdetail.pno1 WHERE transferoutdetail.invno IN (SELECT invno FROM transferout WHERE " & saleWhere & " AND postinginaccount = True)" & _
            ") AS ProductSales GROUP BY pname ORDER BY SUM(qty) DESC"

        ' The text replacement only works while the search string matches the query's opening
        ' exactly; if it does not match, the name query is returned unchanged. Any resultField
        ' other than "qty" returns the name query.
        If resultField = "qty" Then
            Return Replace(sql, "SELECT TOP 1 pname, SUM(qty) AS totalqty", "SELECT TOP 1 SUM(qty) AS totalqty")
        End If
        Return sql
    End Function

    ''' <summary>
    ''' Per line, margin is amount minus discount minus total quantity times orgrate. Lines are
    ''' summed per product name, and the name with the highest total comes first.
    ''' </summary>
    Private Function ProductProfitUnionQuery(ByVal businessDate As Date) As String
        Dim saleWhere As String = DateWhere("invdate", businessDate)
        Return _
            "SELECT TOP 1 pname FROM (" & _
            "SELECT product.pname, (saledetail.amount - saledetail.discount) AS amountvalue, ((saledetail.quantity + IIf(IsNull(saledetail.freequantity),0,saledetail.freequantity) + IIf(IsNull(saledetail.repqty),0,saledetail.repqty)) * saledetail.orgrate) AS costvalue FROM product INNER JOIN saledetail ON product.pno1 = saledetail.pno1 WHERE saledetail.invno IN (SELECT invno FROM sale WHERE " & saleWhere & ") " & _
            "UNION ALL SELECT product.pname, (wholesaledetail.amount - wholesaledetail.discount) AS amountvalue, ((wholesaledetail.quantity + IIf(IsNull(wholesaledetail.freequantity),0,wholesaledetail.freequantity) + IIf(IsNull(wholesaledetail.repqty),0,wholesaledetail.repqty)) * wholesaledetail.orgrate) AS costvalue FROM product INNER JOIN wholesaledetail ON product.pno1 = wholesaledetail.pno1 WHERE wholesaledetail.invno IN (SELECT invno FROM wholesale WHERE " & saleWhere & ") " & _
            "UNION ALL SELECT product.pname, (transferoutdetail.amount - transferoutdetail.discount) AS amountvalue, ((transferoutdetail.quantity + IIf(IsNull(transferoutdetail.freequantity),0,transferoutdetail.freequantity) + IIf(IsNull(transferoutdetail.repqty),0,transferoutdetail.repqty)) * transferoutdetail.orgrate) AS costvalue FROM product INNER JOIN transferoutdetail ON product.pno1 = transferoutdetail.pno1 WHERE transferoutdetail.invno IN (SELECT invno FROM transferout WHERE " & saleWhere & " AND postinginaccount = True)" & _
            ") AS ProductProfit GROUP BY pname ORDER BY SUM(amountvalue - costvalue) DESC"
    End Function

    ''' <summary>
    ''' sortDirection is spliced straight into the SQL, so callers pass "DESC" or "ASC". CStr gives
    ''' all three branches a text BillNo. Example: bill 1234 for 12500 becomes "1234 - 12,500.00".
    ''' </summary>
    Private Function BillHighlightUnionQuery(ByVal businessDate As Date, ByVal sortDirection As String) As String
        Dim saleWhere As String = DateWhere("invdate", businessDate)
        Return _
            "SELECT TOP 1 BillNo & ' - ' & Format(AmountValue,'#,##0.00') FROM (" & _
            "SELECT CStr(sale.invno) AS BillNo, sale.gross AS AmountValue FROM sale WHERE " & saleWhere & " AND sale.gross > 0 " & _
            "UNION ALL SELECT CStr(wholesale.invno) AS BillNo, wholesale.gross AS AmountValue FROM wholesale WHERE " & saleWhere & " AND wholesale.gross > 0 " & _
            "UNION ALL SELECT CStr(transferout.invno) AS BillNo, transferout.gross AS AmountValue FROM transferout WHERE " & saleWhere & " AND transferout.postinginaccount = True AND transferout.gross > 0" & _
            ") AS BillHighlights ORDER BY AmountValue " & sortDirection
    End Function

    ''' <summary>
    ''' Null, DBNull, a failed query and non-numeric text all come back as 0, so a failure looks
    ''' like a real zero; only the critical flag records failures. The value is turned into text and
    ''' parsed with current-culture rules.
    ''' </summary>
    Private Function ScalarDecimal(ByVal connectionString As String, ByVal query As String, Optional ByVal critical As Boolean = False) As Decimal
        Dim value As Object = ExecuteScalarSql(connectionString, query, critical)
        If value Is Nothing OrElse value Is DBNull.Value Then Return 0D
        Dim result As Decimal
        If Decimal.TryParse(value.ToString(), result) Then Return result
        Return 0D
    End Function

    Private Function ScalarInt(ByVal connectionString As String, ByVal query As String, Optional ByVal critical As Boolean = False) As Integer
        ' Math.Round on a Decimal rounds halves to even: 2.5 gives 2 and 3.5 gives 4.
        Return CInt(Math.Round(ScalarDecimal(connectionString, query, critical), 0))
    End Function

    ''' <summary>
    ''' Returns trimmed text, or "" for null or a failed query.
    ''' </summary>
    Private Function ScalarText(ByVal connectionString As String, ByVal query As String, Optional ByVal critical As Boolean = False) As String
        Dim value As Object = ExecuteScalarSql(connectionString, query, critical)
        If value Is Nothing OrElse value Is DBNull.Value Then Return ""
        Return value.ToString().Trim()
    End Function

    ''' <summary>
    ''' Opens a new connection for each query; the Using blocks dispose the command and connection
    ''' even on the early Return. ExecuteScalar gives the first column of the first row, or Nothing
    ''' when no row comes back.
    ''' </summary>
    Private Function ExecuteScalarSql(ByVal connectionString As String, ByVal query As String, Optional ByVal critical As Boolean = False) As Object
        Try
            Using cn As New System.Data.OleDb.OleDbConnection(connectionString)
                cn.Open()
                Using cmd As New System.Data.OleDb.OleDbCommand(query, cn)
                    Return cmd.ExecuteScalar()
                End Using
            End Using
        Catch ex As Exception
            ' Every failure is logged, but only critical queries set the flag.
            If critical Then CriticalQueryFailed = True
            LogTodaysBusinessQueryFailure("ExecuteScalarSql", query, ex)
            Return Nothing
        End Try
    End Function
    ''' <summary>
    ''' Between a date and itself matches only values equal to that date at midnight. The filter
    ''' therefore needs the field to hold dates with no time of day; values with a later time fall
    ''' outside.
    ''' </summary>
    Private Function DateWhere(ByVal fieldName As String, ByVal value As Date) As String
        Return fieldName & " Between " & DateLiteral(value) & " And " & DateLiteral(value)
    End Function

    Private Function DateLiteral(ByVal value As Date) As String
        ' Month-first inside # delimiters is the literal form the SQL reads. In a custom format,
        ' "/" is replaced by the current culture's date separator.
        Return "#" & value.ToString("MM/dd/yyyy") & "#"
    End Function

    ''' <summary>
    ''' Tries each query in order and returns the first value that parses as a number. Nulls,
    ''' failures and unparseable values move on to the next query, and 0 comes back when none
    ''' succeeds.
    ''' </summary>
    Private Function ScalarDecimalCandidates(ByVal connectionString As String, ByVal dateValue As Date, ByVal queries As IEnumerable(Of String), Optional ByVal singleDateParameter As Boolean = False) As Decimal
        For Each query As String In queries
            Dim value As Object = ExecuteScalar(connectionString, query, dateValue, singleDateParameter)
            If value IsNot Nothing AndAlso value IsNot DBNull.Value Then
                Dim result As Decimal
                If Decimal.TryParse(value.ToString(), result) Then Return result
            End If
        Next
        Return 0D
    End Function

    Private Function ScalarIntCandidates(ByVal connectionString As String, ByVal dateValue As Date, ByVal queries As IEnumerable(Of String), Optional ByVal singleDateParameter As Boolean = False) As Integer
        ' Same candidate search as ScalarDecimalCandidates, rounded half-to-even to an Integer.
        Return CInt(Math.Round(ScalarDecimalCandidates(connectionString, dateValue, queries, singleDateParameter), 0))
    End Function

    ''' <summary>
    ''' Like the decimal version, but it also skips results that are blank after trimming, so a
    ''' later query can supply the text.
    ''' </summary>
    Private Function ScalarTextCandidates(ByVal connectionString As String, ByVal dateValue As Date, ByVal queries As IEnumerable(Of String)) As String
        For Each query As String In queries
            Dim value As Object = ExecuteScalar(connectionString, query, dateValue, False)
            If value IsNot Nothing AndAlso value IsNot DBNull.Value Then
                Dim text As String = value.ToString().Trim()
                If text.Length > 0 Then Return text
            End If
        Next
        Return ""
    End Function

    ''' <summary>
    ''' Binds fromDate and toDate through AddDateParameters and returns the first parseable count,
    ''' rounded half-to-even.
    ''' </summary>
    Private Function ScalarIntRangeCandidates(ByVal connectionString As String, ByVal fromDate As Date, ByVal toDate As Date, ByVal queries As IEnumerable(Of String)) As Integer
        For Each query As String In queries
            Dim value As Object = ExecuteScalarRange(connectionString, query, fromDate, toDate)
            If value IsNot Nothing AndAlso value IsNot DBNull.Value Then
                Dim result As Decimal
                If Decimal.TryParse(value.ToString(), result) Then Return CInt(Math.Round(result, 0))
            End If
        Next
        Return 0
    End Function

    ''' <summary>
    ''' Returns the first non-empty row list. A query that fails and one that returns no rows look
    ''' the same, so both fall through to the next query.
    ''' </summary>
    Private Function RowCandidates(ByVal connectionString As String, ByVal queries As IEnumerable(Of String), Optional ByVal fromDate As Date = Nothing, Optional ByVal toDate As Date = Nothing) As List(Of String())
        For Each query As String In queries
            Dim rows As List(Of String()) = ExecuteRows(connectionString, query, fromDate, toDate)
            If rows.Count > 0 Then Return rows
        Next
        Return New List(Of String())()
    End Function

    ''' <summary>
    ''' When the query contains "?", binds the date as the first parameter and, unless
    ''' singleDateParameter is set, the next day as the second. A query written with "&gt;= ? AND
    ''' &lt; ?" then covers the whole day, including times after midnight. OLE DB parameters are
    ''' positional, so only their order matters. Failures here are logged but never set the critical
    ''' flag.
    ''' </summary>
    Private Function ExecuteScalar(ByVal connectionString As String, ByVal query As String, ByVal dateValue As Date, ByVal singleDateParameter As Boolean) As Object
        Try
            Using cn As New System.Data.OleDb.OleDbConnection(connectionString)
                cn.Open()
                Using cmd As New System.Data.OleDb.OleDbCommand(query, cn)
                    If query.Contains("?") Then
                        cmd.Parameters.AddWithValue("@p1", dateValue.Date)
                        If Not singleDateParameter Then cmd.Parameters.AddWithValue("@p2", dateValue.Date.AddDays(1))
                    End If
                    Return cmd.ExecuteScalar()
                End Using
            End Using
        Catch ex As Exception
            LogTodaysBusinessQueryFailure("ExecuteScalar", query, ex)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Same pattern as ExecuteScalar, but the dates are bound by AddDateParameters from the
    ''' placeholder count.
    ''' </summary>
    Private Function ExecuteScalarRange(ByVal connectionString As String, ByVal query As String, ByVal fromDate As Date, ByVal toDate As Date) As Object
        Try
            Using cn As New System.Data.OleDb.OleDbConnection(connectionString)
                cn.Open()
                Using cmd As New System.Data.OleDb.OleDbCommand(query, cn)
                    AddDateParameters(cmd, query, fromDate, toDate)
                    Return cmd.ExecuteScalar()
                End Using
            End Using
        Catch ex As Exception
            LogTodaysBusinessQueryFailure("ExecuteScalarRange", query, ex)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Each row becomes a three-element array from columns 0 to 2, with missing columns and nulls
    ''' as "". A query may therefore return fewer than three columns. On an exception the error is
    ''' logged and the rows read so far are returned, possibly none.
    ''' </summary>
    Private Function ExecuteRows(ByVal connectionString As String, ByVal query As String, Optional ByVal fromDate As Date = Nothing, Optional ByVal toDate As Date = Nothing) As List(Of String())
        Dim rows As New List(Of String())()
        Try
            Using cn As New System.Data.OleDb.OleDbConnection(connectionString)
                cn.Open()
                Using cmd As New System.Data.OleDb.OleDbCommand(query, cn)
                    AddDateParameters(cmd, query, fromDate, toDate)
                    Using dr As System.Data.OleDb.OleDbDataReader = cmd.ExecuteReader()
                        While dr.Read()
                            rows.Add(New String() {FormatReportValue(dr, 0), FormatReportValue(dr, 1), FormatReportValue(dr, 2)})
                        End While
                    End Using
                End Using
            End Using
        Catch ex As Exception
            LogTodaysBusinessQueryFailure("ExecuteRows", query, ex)
        End Try
        Return rows
    End Function

    ''' <summary>
    ''' Returns the smallest value above zero, or 0 when there is none. Zero and negative inputs are
    ''' skipped, so they never win.
    ''' </summary>
    Private Function SmallestPositive(ByVal ParamArray values() As Decimal) As Decimal
        Dim result As Decimal = 0D
        For Each value As Decimal In values
            If value <= 0D Then Continue For
            If result = 0D OrElse value < result Then result = value
        Next
        Return result
    End Function

    ''' <summary>
    ''' Keeps at most the first 900 characters of the query and swallows any error from logging, so
    ''' reporting a failure can never throw into the report build.
    ''' </summary>
    Private Sub LogTodaysBusinessQueryFailure(ByVal functionName As String, ByVal query As String, ByVal ex As Exception)
        Try
            Dim queryText As String = If(query, "")
            If queryText.Length > 900 Then queryText = queryText.Substring(0, 900)
            GlobalErrorHandler.LogMessage(ex.Message & " | Query: " & queryText, functionName, "MdlTodaysBusinessResult.vb")
        Catch
        End Try
    End Sub

    Private Sub AddDateParameters(ByVal command As System.Data.OleDb.OleDbCommand, ByVal query As String, ByVal fromDate As Date, ByVal toDate As Date)
        ' Counts the "?" characters by the drop in length when they are removed. Example: "a ? b ?
        ' c" is 9 characters long and 7 without them, giving 2.
        Dim parameterCount As Integer = query.Length - query.Replace("?", "").Length
        If parameterCount <= 0 Then Return
        If parameterCount = 1 Then
            ' With one placeholder, toDate is used, or fromDate when toDate is left at its default
            ' (Nothing compares equal to the default Date).
            command.Parameters.AddWithValue("@p1", If(toDate = Nothing, fromDate.Date, toDate.Date))
        Else
            command.Parameters.AddWithValue("@p1", fromDate.Date)
            command.Parameters.AddWithValue("@p2", toDate.Date)
        End If
    End Sub

    ''' <summary>
    ''' Dates print as dd/MM/yyyy, and Decimal, Double and Single print with N2, so a Double 1234.5
    ''' becomes "1,234.50" in a culture that groups with commas. Other types, including integers,
    ''' fall back to trimmed ToString. A column index beyond FieldCount yields "".
    ''' </summary>
    Private Function FormatReportValue(ByVal reader As System.Data.OleDb.OleDbDataReader, ByVal fieldIndex As Integer) As String
        If reader.FieldCount <= fieldIndex OrElse reader.IsDBNull(fieldIndex) Then Return ""
        Dim value As Object = reader.GetValue(fieldIndex)
        If TypeOf value Is Date Then
            Return CDate(value).ToString("dd/MM/yyyy")
        ElseIf TypeOf value Is Decimal OrElse TypeOf value Is Double OrElse TypeOf value Is Single Then
            Return Convert.ToDecimal(value).ToString("N2")
        End If
        Return value.ToString().Trim()
    End Function

    ''' <summary>
    ''' Matches "Qty In Stock" through "qty" or "stock". Callers test only the second column's
    ''' header.
    ''' </summary>
    Private Function IsQuantityColumn(ByVal headerText As String) As Boolean
        Dim text As String = headerText.Trim().ToLowerInvariant()
        Return text.Contains("qty") OrElse text.Contains("quantity") OrElse text.Contains("stock")
    End Function

    Private Function QtyText(ByVal valueText As String) As String
        Dim value As Decimal
        ' Parsing follows current-culture rules, so "1,234.00" becomes "1,234" where the comma is
        ' the group separator.
        If Decimal.TryParse(valueText, value) Then Return value.ToString("N0")
        Return valueText
    End Function

    Private Function Money(ByVal value As Decimal) As String
        ' Example: -200 becomes "Rs. -200.00". Grouping and the decimal mark follow the current
        ' culture.
        Return "Rs. " & value.ToString("N2")
    End Function

    Private Function Percent(ByVal value As Decimal) As String
        Return value.ToString("N2") & " %"
    End Function

    Private Function Qty(ByVal value As Decimal) As String
        Return value.ToString("N0")
    End Function

    Private Function SignedNumber(ByVal value As Integer) As String
        ' Example: 3 gives "+3", -2 gives "-2" and 0 gives "0".
        If value > 0 Then Return "+" & value.ToString()
        Return value.ToString()
    End Function

    ''' <summary>
    ''' Used for money figures: any positive amount is OK, and zero or negative amounts return the
    ''' caller's prompt.
    ''' </summary>
    Private Function ActionForPositiveValue(ByVal value As Decimal, ByVal emptyAction As String) As String
        If value > 0D Then Return "OK"
        Return emptyAction
    End Function

    ''' <summary>
    ''' Integer overload for counts such as bills, chosen by the compiler from the argument's type.
    ''' </summary>
    Private Function ActionForPositiveValue(ByVal value As Integer, ByVal emptyAction As String) As String
        If value > 0 Then Return "OK"
        Return emptyAction
    End Function

End Module
