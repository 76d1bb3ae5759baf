' Turns a company-wise report already shown in the form's grid into an investment analysis sheet
' with amounts in lakh. The main routine finds the header row and the needed columns by comparing
' normalised heading text with lists of aliases. It reads each company row into an in-memory table
' and works out total investment, average monthly sale, investment in months, investment
' percentage and a G/D flag, keeping running totals as it goes. Profit text for each company comes
' from a second report run on a separate form, read into a dictionary keyed by the same
' normalisation. The grid is cleared and rewritten only after every row has been read, because the
' source and the output share one grid.
Imports AxMSHierarchicalFlexGridLib

Partial Friend Class Extra1New
    Inherits System.Windows.Forms.Form

#Region "Company Wise Investment Analysis report source builder"
    ''' <summary>
    ''' Errors are suppressed throughout, so a failing step lets later steps run on partial data.
    ''' Every early Exit Sub comes before ClearStructure, so the source grid is left as it was.
    ''' </summary>
    Private Sub FormatCompanyWiseInvestmentAnalysisReport(ByVal rptForm As Extra1New, ByVal fromDate As Date, ByVal toDate As Date)
        On Error Resume Next

        Dim dg As AxMSHFlexGrid = rptForm.MSHFlexGrid1

        If dg Is Nothing Then Exit Sub
        ' A grid with one row or one column cannot hold both a header row and data.
        If dg.Rows <= 1 Or dg.Cols <= 1 Then Exit Sub

        ' Rows above the chosen header row, such as title lines, are never read.
        Dim headerRow As Integer = Me.InvestmentFindHeaderRow(dg)
        If headerRow < 0 Then Exit Sub

        ' Each lookup returns the leftmost column whose normalised heading equals any alias, or
        ' -1. Spaces and punctuation in the aliases do not matter because both sides are
        ' normalised.
        Dim sourceCompanyCol As Integer = Me.InvestmentFindColumn(dg, headerRow, "COMPANY", "NAME OF COMPANY", "COMPANY NAME", "COMPNY")
        Dim sourceOpStockCol As Integer = Me.InvestmentFindColumn(dg, headerRow, "OP STOCK AMT", "OP STOCK", "OPENING STOCK AMT", "OPENING STOCK")
        Dim sourcePurAmtCol As Integer = Me.InvestmentFindColumn(dg, headerRow, "PUR AMT", "PUR VALUE", "PURCHASE AMT", "PURCHASE VALUE")
        Dim sourceSaleAmtCol As Integer = Me.InvestmentFindColumn(dg, headerRow, "SALE AMT", "SALES AMT", "SALE VALUE", "SALES VALUE")
        Dim sourceClosingStockCol As Integer = Me.InvestmentFindColumn(dg, headerRow, "CL STOCK AMT", "CL STOCK", "CLOSING STOCK AMT", "CLOSING STOCK")
        Dim sourceCollectionCol As Integer = Me.InvestmentFindColumn(dg, headerRow, "COLLECTIONS", "COLLECTION", "PAYMENT RECEIVED", "PAYMENT RECEIVED IN MARKET")
        Dim sourcePaymentCol As Integer = Me.InvestmentFindColumn(dg, headerRow, "PAYMENTS", "PAYMENT", "PAYMENT SEND", "PAYMENT SENT", "PAYMENT SEND TO COMPANY")
        Dim sourceOutstandingCol As Integer = Me.InvestmentFindColumn(dg, headerRow, "OUTSTANDINGS", "OUTSTANDING", "DUES IN MARKET", "DUE IN MARKET")
        Dim sourcePurGrossCol As Integer = Me.InvestmentFindColumn(dg, headerRow, "PUR GROSS", "PURCHASE GROSS", "PUR GROSS AMT", "PURCHASE GROSS AMT")

        ' Purchase, collection and payment columns are optional. Outstanding is required here,
        ' although the header search does not check for it, so a header without it ends the
        ' routine.
        If sourceCompanyCol < 0 Or sourceOpStockCol < 0 Or sourceSaleAmtCol < 0 Or sourceClosingStockCol < 0 Or sourceOutstandingCol < 0 Then
            Exit Sub
        End If
        ' Gross purchase is preferred. Without it the plain purchase amount is used, and if both
        ' are missing the -1 makes every purchase value read as empty, which is 0.
        If sourcePurGrossCol < 0 Then sourcePurGrossCol = sourcePurAmtCol

        ' Rows are buffered because the same grid is cleared and rebuilt below. The source row
        ' count is enough, since each source row gives at most one output row.
        Dim outData(dg.Rows, 17) As String
        Dim outRow As Integer = 0
        Dim r As Integer
        Dim srcCompanyName As String
        Dim srcOpStock As Double
        Dim srcPurValue As Double
        Dim srcSaleValue As Double
        Dim srcClosingStock As Double
        Dim srcDuesMarket As Double
        Dim srcPaymentReceived As Double
        Dim srcPaymentSent As Double
        Dim srcTotalInvestment As Double
        Dim srcAvgSale As Double
        Dim srcInvestmentMonth As Double
        Dim srcInvestmentPercent As Double
        Dim srcDiffPaymentSendInCo As Double
        Dim srcGD As String
        Dim srcProfitValue As String
        Dim monthCount As Integer
        Dim profitLookup As Dictionary(Of String, String)

        Dim totOpStock As Double = 0
        Dim totPurVal As Double = 0
        Dim totSaleVal As Double = 0
        Dim totClosingStock As Double = 0
        Dim totDuesMarket As Double = 0
        Dim totTotalInvestment As Double = 0
        Dim totAvgSale As Double = 0
        Dim totInvestmentMonth As Double = 0
        Dim totInvestmentPercent As Double = 0
        Dim totProfitValue As String = ""
        Dim totPaymentReceived As Double = 0
        Dim totPaymentSent As Double = 0
        Dim totDiffPaymentSendInCo As Double = 0

        monthCount = Me.InvestmentReportMonthCount(fromDate, toDate)
        ' The profit report runs once per call. If its grid or columns cannot be found, the
        ' dictionary is empty and every company shows 0.00.
        profitLookup = Me.InvestmentBuildCompanyProfitLookup(fromDate, toDate)

        '-----------------------------------------
        'Grand total itself 21.5.2025
        If profitLookup IsNot Nothing Then
            ' The total profit is taken as text from the profit report's own total row, whose name
            ' normalises to GRANDTOTAL. It is not summed from the company rows.
            If profitLookup.ContainsKey("GRANDTOTAL") Then totProfitValue = profitLookup("GRANDTOTAL")
        End If
        '----------------------------------------------------

        For r = headerRow + 1 To dg.Rows - 1
            srcCompanyName = Trim(dg.TextMatrix(r, sourceCompanyCol))
            ' Blank names, repeated COMPANY heading rows and summary label rows rejected by
            ' InvestmentIsSourceCompanyRow produce no output row.
            If srcCompanyName = "" Or UCase(srcCompanyName) = "COMPANY" Then Continue For

            If Not Me.InvestmentIsSourceCompanyRow(srcCompanyName) Then Continue For

            ' Each amount is read as text, cleaned of commas and %, and divided by 100000. A
            ' missing column reads as empty and gives 0.
            srcOpStock = Me.InvestmentToLakh(Me.InvestmentCellText(dg, r, sourceOpStockCol))
            srcPurValue = Me.InvestmentToLakh(Me.InvestmentCellText(dg, r, sourcePurGrossCol))
            srcSaleValue = Me.InvestmentToLakh(Me.InvestmentCellText(dg, r, sourceSaleAmtCol))
            srcClosingStock = Me.InvestmentToLakh(Me.InvestmentCellText(dg, r, sourceClosingStockCol))
            srcDuesMarket = Me.InvestmentToLakh(Me.InvestmentCellText(dg, r, sourceOutstandingCol))
            srcPaymentReceived = Me.InvestmentToLakh(Me.InvestmentCellText(dg, r, sourceCollectionCol))
            srcPaymentSent = Me.InvestmentToLakh(Me.InvestmentCellText(dg, r, sourcePaymentCol))

            ' Example: closing stock 4 and dues 2 give total investment 6. Sales of 9 over 3
            ' months give an average sale of 3, an investment in months of 6 / 3 = 2 and a
            ' percentage of 3 / 6 * 100 = 50. The guards keep a zero divisor out of the ratios and
            ' leave them at 0 instead.
            srcTotalInvestment = srcClosingStock + srcDuesMarket
            srcAvgSale = 0
            If monthCount > 0 Then srcAvgSale = srcSaleValue / monthCount

            srcInvestmentMonth = 0
            If srcAvgSale <> 0 Then srcInvestmentMonth = srcTotalInvestment / srcAvgSale

            srcInvestmentPercent = 0
            If srcTotalInvestment <> 0 Then srcInvestmentPercent = (srcAvgSale / srcTotalInvestment) * 100

            srcDiffPaymentSendInCo = srcPaymentReceived - srcPaymentSent

            srcGD = ""
            ' G means total investment is no more than 45 days of average sale, with a month
            ' counted as 30 days. Example: average sale 3 gives a limit of 3 / 30 * 45 = 4.5, so
            ' an investment of 4 is G and 5 is D. Zero investment with zero sale is G.
            If srcTotalInvestment <= (srcAvgSale / 30) * 45 Then
                srcGD = "G"
            Else
                srcGD = "D"
            End If
            ' The name is normalised the same way as the dictionary keys, so spelling variants in
            ' spacing or punctuation still find their profit.
            srcProfitValue = Me.InvestmentCompanyProfitText(profitLookup, srcCompanyName)

            ' The serial number counts only the rows that are kept, starting at 1, so skipped
            ' source rows leave no gaps.
            outData(outRow, 0) = CStr(outRow + 1)
            outData(outRow, 1) = srcCompanyName
            outData(outRow, 2) = Me.InvestmentFormatAmount(srcOpStock)
            outData(outRow, 3) = Me.InvestmentFormatAmount(srcPurValue)
            outData(outRow, 4) = Me.InvestmentFormatAmount(srcSaleValue)
            outData(outRow, 5) = Me.InvestmentFormatAmount(srcClosingStock)
            outData(outRow, 6) = Me.InvestmentFormatAmount(srcDuesMarket)
            outData(outRow, 7) = Me.InvestmentFormatAmount(srcTotalInvestment)
            outData(outRow, 8) = Me.InvestmentFormatAmount(srcAvgSale)
            outData(outRow, 9) = Me.InvestmentFormatAmount(srcInvestmentMonth)
            outData(outRow, 10) = Me.InvestmentFormatAmount(srcInvestmentPercent)
            outData(outRow, 11) = srcGD
            ' Companies missing from the profit report show 0.00 rather than a blank cell.
            If srcProfitValue = "" Then srcProfitValue = Me.InvestmentFormatAmount(0)
            outData(outRow, 12) = srcProfitValue
            outData(outRow, 13) = Me.InvestmentFormatAmount(srcPaymentReceived)
            outData(outRow, 14) = Me.InvestmentFormatAmount(srcPaymentSent)
            outData(outRow, 15) = Me.InvestmentFormatAmount(srcDiffPaymentSendInCo)
            ' The two dump-product columns are filled with 0.00 for every row.
            outData(outRow, 16) = Me.InvestmentFormatAmount(0)
            outData(outRow, 17) = Me.InvestmentFormatAmount(0)

            ' Only values that can be added are summed. The month and percentage totals are worked
            ' out afterwards from these sums.
            totOpStock += srcOpStock
            totPurVal += srcPurValue
            totSaleVal += srcSaleValue
            totClosingStock += srcClosingStock
            totDuesMarket += srcDuesMarket
            totTotalInvestment += srcTotalInvestment
            totAvgSale += srcAvgSale
            totPaymentReceived += srcPaymentReceived
            totPaymentSent += srcPaymentSent
            totDiffPaymentSendInCo += srcDiffPaymentSendInCo

            outRow += 1
        Next

        ' These are ratios of the totals, not sums of row ratios. Example: investments 6 and 4
        ' with average sales 3 and 1 give 10 / 4 = 2.5 months and 4 / 10 * 100 = 40 percent.
        If totAvgSale <> 0 Then totInvestmentMonth = totTotalInvestment / totAvgSale
        If totTotalInvestment <> 0 Then totInvestmentPercent = (totAvgSale / totTotalInvestment) * 100

        ' From here the source content is gone. Rows 0 to 5 hold titles and headings, the
        ' companies start at row 6, and the grand total is the last row, at outRow + 6.
        dg.ClearStructure()
        dg.Rows = outRow + 7
        dg.Cols = 18

        Me.InvestmentSetHeader(dg, fromDate, toDate)

        For r = 0 To outRow - 1
            For c As Integer = 0 To 17
                dg.TextMatrix(r + 6, c) = outData(r, c)
            Next
        Next

        ' Column order in the total row must match the outData indices used above.
        Me.InvestmentSetGrandTotal(dg, outRow + 6, totOpStock, totPurVal, totSaleVal, totClosingStock, totDuesMarket,
                                   totTotalInvestment, totAvgSale, totInvestmentMonth, totInvestmentPercent,
                                   totProfitValue, totPaymentReceived, totPaymentSent, totDiffPaymentSendInCo)

        Me.InvestmentSetColumnWidths(dg)
        Me.InvestmentSetColumnAlignment(dg)
        ' Formatting runs after all text is written. It works cell by cell through the Row and Col
        ' cursor and needs the grand total row number.
        Me.InvestmentApplyExcelFormat(dg, outRow + 6)

        rptForm.Text = "Company Wise Investment Analysis From : " & Format(fromDate, "dd/MM/yy") & " To " & Format(toDate, "dd/MM/yy")
        rptForm.Label3.Text = "Company Wise Investment Analysis Report From : " & Format(fromDate, "dd/MM/yy") & " To " & Format(toDate, "dd/MM/yy")

        ' This puts the cursor on the first data row. With no companies, the cursor stays where
        ' the formatting left it, on the grand total row.
        If outRow > 0 Then
            dg.Row = 6
            dg.Col = 0
        End If
    End Sub

    ''' <summary>
    ''' Counts the calendar months the range touches, both ends included. Both dates are moved to
    ''' the first of their month, so a range ending two months after the one it starts in gives a
    ''' DateDiff of 2 and a count of 3. A reversed range gives 1.
    ''' </summary>
    Private Function InvestmentReportMonthCount(ByVal fromDate As Date, ByVal toDate As Date) As Integer
        On Error Resume Next

        Dim monts As Integer
        monts = DateDiff(DateInterval.Month, New Date(Year(fromDate), Month(fromDate), 1), New Date(Year(toDate), Month(toDate), 1)) + 1
        If monts <= 0 Then monts = 1
        InvestmentReportMonthCount = monts
    End Function

    ''' <summary>
    ''' Runs the company-wise profit report into a separate form instance and reads that form's grid
    ''' back. When the grid, its header row, or its company and profit columns cannot be found, an
    ''' empty dictionary is returned.
    ''' </summary>
    Private Function InvestmentBuildCompanyProfitLookup(ByVal fromDate As Date, ByVal toDate As Date) As Dictionary(Of String, String)
        On Error Resume Next

        Dim profitLookup As New Dictionary(Of String, String)
        Dim tmpReportNet As New PmsEssReportNet.ReportEssNet
        Dim rptForm As New Form11New
        Dim objPbl As Object = tmpReportNet.ProfitCompanyWise_Main(rptForm, pms.ADOStrcnn, pms.UseReportDateUniv, fromDate, toDate, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0)
        Dim dg As AxMSHFlexGrid = rptForm.MSHFlexGrid1

        If dg Is Nothing Then
            InvestmentBuildCompanyProfitLookup = profitLookup
            Exit Function
        End If

        Dim headerRow As Integer = Me.InvestmentFindProfitHeaderRow(dg)
        If headerRow < 0 Then
            InvestmentBuildCompanyProfitLookup = profitLookup
            Exit Function
        End If

        ' The company aliases are written already normalised, because InvestmentFindProfitColumn
        ' normalises both the aliases and the headings.
        Dim profitCompanyCol As Integer = Me.InvestmentFindProfitColumn(dg, headerRow, "COMPANY", "COMPANYNAME", "NAMEOFCOMPANY", "COMPNY")
        Dim profitAmountCol As Integer = Me.InvestmentFindProfitAmountColumn(dg, headerRow)
        Dim profitPercentCol As Integer = Me.InvestmentFindProfitPercentColumn(dg, headerRow)

        ' At least one of the profit amount and profit percent columns must exist.
        If profitCompanyCol < 0 Or (profitAmountCol < 0 And profitPercentCol < 0) Then
            InvestmentBuildCompanyProfitLookup = profitLookup
            Exit Function
        End If

        Dim r As Integer
        Dim companyName As String
        Dim profitText As String
        Dim profitKey As String

        For r = headerRow + 1 To dg.Rows - 1
            companyName = Trim(dg.TextMatrix(r, profitCompanyCol))
            ' Keys are normalised names, so ABC Ltd. and ABC LTD share one entry, and a later row
            ' overwrites the text of an earlier one.
            profitKey = Me.InvestmentNormalizeHeader(companyName)
            If profitKey = "" Then Continue For

            profitText = Me.InvestmentProfitDisplayText(dg, r, profitAmountCol, profitPercentCol)
            ' Rows with neither a profit amount nor a profit percent are left out of the lookup.
            If profitText = "" Then Continue For

            If profitLookup.ContainsKey(profitKey) Then
                profitLookup(profitKey) = profitText
            Else
                profitLookup.Add(profitKey, profitText)
            End If
        Next

        ' The form is closed and disposed only on this path, after the whole grid has been read.
        rptForm.Close()
        rptForm.Dispose()

        InvestmentBuildCompanyProfitLookup = profitLookup
    End Function

    ''' <summary>
    ''' Returns an empty string for a null dictionary or an unknown company; the caller then shows
    ''' 0.00.
    ''' </summary>
    Private Function InvestmentCompanyProfitText(ByVal profitLookup As Dictionary(Of String, String), ByVal companyName As String) As String
        On Error Resume Next

        If profitLookup Is Nothing Then
            InvestmentCompanyProfitText = ""
            Exit Function
        End If

        Dim key As String = Me.InvestmentNormalizeHeader(companyName)
        If profitLookup.ContainsKey(key) Then
            InvestmentCompanyProfitText = profitLookup(key)
        Else
            InvestmentCompanyProfitText = ""
        End If
    End Function

    ''' <summary>
    ''' Picks the first row that has a company heading together with either a profit amount heading
    ''' or a profit percent heading.
    ''' </summary>
    Private Function InvestmentFindProfitHeaderRow(ByVal dg As AxMSHFlexGrid) As Integer
        On Error Resume Next

        Dim r As Integer

        For r = 0 To dg.Rows - 1
            If InvestmentFindProfitColumn(dg, r, "COMPANY", "COMPANYNAME", "NAMEOFCOMPANY", "COMPNY") >= 0 Then
                If InvestmentFindProfitAmountColumn(dg, r) >= 0 Or InvestmentFindProfitPercentColumn(dg, r) >= 0 Then
                    InvestmentFindProfitHeaderRow = r
                    Exit Function
                End If
            End If
        Next

        InvestmentFindProfitHeaderRow = -1
    End Function

    ''' <summary>
    ''' Uses the same matching as InvestmentFindColumn, applied to the profit report's grid.
    ''' </summary>
    Private Function InvestmentFindProfitColumn(ByVal dg As AxMSHFlexGrid, ByVal rowNo As Integer, ByVal ParamArray names() As String) As Integer
        On Error Resume Next

        Dim c As Integer
        Dim i As Integer
        Dim hdr As String

        For c = 0 To dg.Cols - 1
            hdr = Me.InvestmentNormalizeHeader(dg.TextMatrix(rowNo, c))
            For i = LBound(names) To UBound(names)
                If hdr = Me.InvestmentNormalizeHeader(names(i)) Then
                    InvestmentFindProfitColumn = c
                    Exit Function
                End If
            Next
        Next

        InvestmentFindProfitColumn = -1
    End Function

    ''' <summary>
    ''' Picks the leftmost heading that contains PROFIT but none of %, PERCENT or PER, so PROFIT AMT
    ''' matches and PROFIT % does not. If no heading passes, it falls back to exact matches against
    ''' the normalised aliases.
    ''' </summary>
    Private Function InvestmentFindProfitAmountColumn(ByVal dg As AxMSHFlexGrid, ByVal rowNo As Integer) As Integer
        On Error Resume Next

        Dim c As Integer
        Dim hdr As String

        For c = 0 To dg.Cols - 1
            hdr = UCase(Trim(dg.TextMatrix(rowNo, c)))
            If InStr(hdr, "PROFIT") > 0 And InStr(hdr, "%") = 0 And InStr(hdr, "PERCENT") = 0 And InStr(hdr, "PER") = 0 Then
                InvestmentFindProfitAmountColumn = c
                Exit Function
            End If
        Next

        InvestmentFindProfitAmountColumn = Me.InvestmentFindProfitColumn(dg, rowNo, "PROFIT", "PROFITAMT", "PROFITAMOUNT", "PROFITVALUE", "NETPROFIT", "GROSSPROFIT")
    End Function

    ''' <summary>
    ''' Picks the leftmost heading that contains PROFIT together with %, PERCENT or PER. There is no
    ''' alias fallback, so the result is -1 when none matches.
    ''' </summary>
    Private Function InvestmentFindProfitPercentColumn(ByVal dg As AxMSHFlexGrid, ByVal rowNo As Integer) As Integer
        On Error Resume Next

        Dim c As Integer
        Dim hdr As String

        For c = 0 To dg.Cols - 1
            hdr = UCase(Trim(dg.TextMatrix(rowNo, c)))
            If InStr(hdr, "PROFIT") > 0 And (InStr(hdr, "%") > 0 Or InStr(hdr, "PERCENT") > 0 Or InStr(hdr, "PER") > 0) Then
                InvestmentFindProfitPercentColumn = c
                Exit Function
            End If
        Next

        InvestmentFindProfitPercentColumn = -1
    End Function

    ''' <summary>
    ''' Combines the two cells. An amount of 1500 and a percent of 12.5 give "1500 (12.5%)". An
    ''' amount alone gives "1500", a percent alone gives "12.5%", and neither gives "".
    ''' </summary>
    Private Function InvestmentProfitDisplayText(ByVal dg As AxMSHFlexGrid, ByVal rowNo As Integer, ByVal colProfitAmount As Integer, ByVal colProfitPercent As Integer) As String
        On Error Resume Next

        Dim profitAmount As String = ""
        Dim profitPercent As String = ""

        If colProfitAmount >= 0 Then profitAmount = Trim(dg.TextMatrix(rowNo, colProfitAmount))
        If colProfitPercent >= 0 Then profitPercent = Trim(dg.TextMatrix(rowNo, colProfitPercent))

        If profitAmount <> "" And profitPercent <> "" Then
            InvestmentProfitDisplayText = profitAmount & " (" & profitPercent & "%)"
        ElseIf profitAmount <> "" Then
            InvestmentProfitDisplayText = profitAmount
        ElseIf profitPercent <> "" Then
            InvestmentProfitDisplayText = profitPercent & "%"
        Else
            InvestmentProfitDisplayText = ""
        End If
    End Function

    ''' <summary>
    ''' All four headings must be in the same row. AndAlso stops testing at the first one that is
    ''' missing.
    ''' </summary>
    Private Function InvestmentFindHeaderRow(ByVal dg As AxMSHFlexGrid) As Integer
        On Error Resume Next

        Dim r As Integer

        For r = 0 To dg.Rows - 1
            If Me.InvestmentFindColumn(dg, r, "COMPANY", "NAME OF COMPANY", "COMPANY NAME", "COMPNY") >= 0 AndAlso
               Me.InvestmentFindColumn(dg, r, "OP STOCK AMT", "OP STOCK", "OPENING STOCK AMT", "OPENING STOCK") >= 0 AndAlso
               Me.InvestmentFindColumn(dg, r, "SALE AMT", "SALES AMT", "SALE VALUE", "SALES VALUE") >= 0 AndAlso
               Me.InvestmentFindColumn(dg, r, "CL STOCK AMT", "CL STOCK", "CLOSING STOCK AMT", "CLOSING STOCK") >= 0 Then
                InvestmentFindHeaderRow = r
                Exit Function
            End If
        Next

        InvestmentFindHeaderRow = -1
    End Function

    ''' <summary>
    ''' Rejects only names that, once normalised, exactly equal a summary label. For example, "Total
    ''' Sales:" becomes TOTALSALES and is rejected, while a name that merely contains one of these
    ''' words is kept.
    ''' </summary>
    Private Function InvestmentIsSourceCompanyRow(ByVal companyName As String) As Boolean
        On Error Resume Next

        Dim key As String = Me.InvestmentNormalizeHeader(companyName)

        If key = "OPSTOCKAMT" Then
            InvestmentIsSourceCompanyRow = False
            Exit Function
        End If
        If key = "OPSTOCK" Then
            InvestmentIsSourceCompanyRow = False
            Exit Function
        End If
        If key = "TOTALPURCHASE" Then
            InvestmentIsSourceCompanyRow = False
            Exit Function
        End If
        If key = "TOTALSALES" Then
            InvestmentIsSourceCompanyRow = False
            Exit Function
        End If
        If key = "CLSTOCKAMT" Then
            InvestmentIsSourceCompanyRow = False
            Exit Function
        End If
        If key = "CLSTOCK" Then
            InvestmentIsSourceCompanyRow = False
            Exit Function
        End If
        If key = "TOTALCOLLECTION" Then
            InvestmentIsSourceCompanyRow = False
            Exit Function
        End If
        If key = "TOTALPAYMENT" Then
            InvestmentIsSourceCompanyRow = False
            Exit Function
        End If
        If key = "COLLECTIONS" Then
            InvestmentIsSourceCompanyRow = False
            Exit Function
        End If
        If key = "PAYMENTS" Then
            InvestmentIsSourceCompanyRow = False
            Exit Function
        End If

        InvestmentIsSourceCompanyRow = True
    End Function

    Private Function InvestmentFindColumn(ByVal dg As AxMSHFlexGrid, ByVal rowNo As Integer, ByVal ParamArray names() As String) As Integer
        On Error Resume Next

        Dim c As Integer
        Dim i As Integer
        Dim hdr As String

        For c = 0 To dg.Cols - 1
            hdr = Me.InvestmentNormalizeHeader(dg.TextMatrix(rowNo, c))
            For i = LBound(names) To UBound(names)
                If hdr = Me.InvestmentNormalizeHeader(names(i)) Then
                    InvestmentFindColumn = c
                    Exit Function
                End If
            Next
        Next

        InvestmentFindColumn = -1
    End Function

    ''' <summary>
    ''' Upper-cases and trims the value, then keeps only A to Z and 0 to 9, dropping spaces and
    ''' punctuation. So "Name Of Compy" becomes NAMEOFCOMPY, and "CL. STOCK" matches the alias CL
    ''' STOCK.
    ''' </summary>
    Private Function InvestmentNormalizeHeader(ByVal value As Object) As String
        On Error Resume Next

        Dim src As String
        Dim i As Integer
        Dim ch As String
        Dim dst As String

        src = UCase(Trim(CStr(value)))
        dst = ""

        For i = 1 To Len(src)
            ch = Mid(src, i, 1)
            If (ch >= "A" And ch <= "Z") Or (ch >= "0" And ch <= "9") Then
                dst &= ch
            End If
        Next

        InvestmentNormalizeHeader = dst
    End Function

    ''' <summary>
    ''' A column of -1 gives an empty string, which InvestmentToDouble turns into 0, so optional
    ''' columns can be read without checks.
    ''' </summary>
    Private Function InvestmentCellText(ByVal dg As AxMSHFlexGrid, ByVal rowNo As Integer, ByVal colNo As Integer) As String
        On Error Resume Next

        If colNo < 0 Then
            InvestmentCellText = ""
        Else
            InvestmentCellText = dg.TextMatrix(rowNo, colNo)
        End If
    End Function

    ''' <summary>
    ''' Commas and % are removed before Val, so "12,50,000" becomes 1250000. Val reads only the
    ''' leading numeric characters and gives 0 for text that starts with none.
    ''' </summary>
    Private Function InvestmentToDouble(ByVal value As Object) As Double
        On Error Resume Next

        Dim txt As String = Trim(CStr(value))
        txt = Replace(txt, ",", "")
        txt = Replace(txt, "%", "")

        If txt = "" Then
            InvestmentToDouble = 0
            Exit Function
        End If

        InvestmentToDouble = Val(txt)
    End Function

    ''' <summary>
    ''' Example: "12,50,000" gives 1250000 / 100000 = 12.5.
    ''' </summary>
    Private Function InvestmentToLakh(ByVal value As Object) As Double
        On Error Resume Next

        InvestmentToLakh = Me.InvestmentToDouble(value) / 100000
    End Function

    ''' <summary>
    ''' Two decimals, no thousands separator and at least one integer digit: 12.5 gives "12.50" and
    ''' 0 gives "0.00".
    ''' </summary>
    Private Function InvestmentFormatAmount(ByVal value As Double) As String
        On Error Resume Next

        InvestmentFormatAmount = Format(value, "########0.00")
    End Function

    ''' <summary>
    ''' Titles go in column 1 of rows 1 to 3, the month of fromDate goes above the amount headings
    ''' in row 4, and column headings go in row 5. Row 0 stays blank. The column order must match
    ''' outData and InvestmentSetGrandTotal.
    ''' </summary>
    Private Sub InvestmentSetHeader(ByVal dg As AxMSHFlexGrid, ByVal fromDate As Date, ByVal toDate As Date)
        On Error Resume Next

        dg.TextMatrix(1, 1) = "SAMPLE TRADING COMPANY"
        dg.TextMatrix(2, 1) = "STC"
        dg.TextMatrix(3, 1) = "INVESTMENT MONTH WISE FIGURE IN LAKH NET VALUE"

        dg.TextMatrix(4, 0) = "S.No."

        dg.TextMatrix(4, 1) = "Name Of Compy"
        dg.TextMatrix(4, 2) = Format(fromDate, "MMM-yy")
        dg.TextMatrix(5, 2) = "OP STOCK"
        dg.TextMatrix(5, 3) = "PUR VALUE"
        dg.TextMatrix(5, 4) = "SALES VALUE"
        dg.TextMatrix(5, 5) = "CLOSING STOCK"
        dg.TextMatrix(5, 6) = "DUES IN MARKET"
        dg.TextMatrix(5, 7) = "TOTAL INVESTMENT"
        dg.TextMatrix(5, 8) = "AVG. SALE"
        dg.TextMatrix(5, 9) = "INVESTMENT IN MONTH"
        dg.TextMatrix(5, 10) = "% IN INVESTMENT"
        dg.TextMatrix(5, 11) = "G/D CALCUTED IN 3 MONTH"
        dg.TextMatrix(5, 12) = "PROFIT IN VALUE"
        dg.TextMatrix(5, 13) = "PAYMENT RECEIVED IN MARKET"
        dg.TextMatrix(5, 14) = "PAYMENT SEND TO COMPANY"
        dg.TextMatrix(5, 15) = "DIFF PAYMENT SEND IN CO."
        dg.TextMatrix(5, 16) = "NO OF DUMP PRODUCTS 4TH MONTH"
        dg.TextMatrix(5, 17) = "NO OF DUMP PRODUCTS VALUE"
    End Sub

    Private Sub InvestmentSetGrandTotal(ByVal dg As AxMSHFlexGrid, ByVal rowNo As Integer,
                                        ByVal totalOpStock As Double, ByVal totalPurValue As Double,
                                        ByVal totalSaleValue As Double, ByVal totalClosingStock As Double,
                                        ByVal totalDuesMarket As Double, ByVal totalTotalInvestment As Double,
                                        ByVal totalAvgSale As Double, ByVal totalInvestmentMonth As Double,
                                        ByVal totalInvestmentPercent As Double, ByVal totalProfitValue As String,
                                        ByVal totalPaymentReceived As Double, ByVal totalPaymentSent As Double,
                                        ByVal totalPaymentDiff As Double)
        On Error Resume Next

        ' Columns 0 and 11 are left blank in the total row, since the serial number and G/D have
        ' no total.
        dg.TextMatrix(rowNo, 1) = "GRAND TOTAL"
        dg.TextMatrix(rowNo, 2) = Me.InvestmentFormatAmount(totalOpStock)
        dg.TextMatrix(rowNo, 3) = Me.InvestmentFormatAmount(totalPurValue)
        dg.TextMatrix(rowNo, 4) = Me.InvestmentFormatAmount(totalSaleValue)
        dg.TextMatrix(rowNo, 5) = Me.InvestmentFormatAmount(totalClosingStock)
        dg.TextMatrix(rowNo, 6) = Me.InvestmentFormatAmount(totalDuesMarket)
        dg.TextMatrix(rowNo, 7) = Me.InvestmentFormatAmount(totalTotalInvestment)
        dg.TextMatrix(rowNo, 8) = Me.InvestmentFormatAmount(totalAvgSale)
        dg.TextMatrix(rowNo, 9) = Me.InvestmentFormatAmount(totalInvestmentMonth)
        dg.TextMatrix(rowNo, 10) = Me.InvestmentFormatAmount(totalInvestmentPercent)
        ' An empty total profit, meaning the profit report had no total row, is shown as 0.00, as
        ' for single companies.
        If totalProfitValue = "" Then totalProfitValue = Me.InvestmentFormatAmount(0)
        dg.TextMatrix(rowNo, 12) = totalProfitValue
        dg.TextMatrix(rowNo, 13) = Me.InvestmentFormatAmount(totalPaymentReceived)
        dg.TextMatrix(rowNo, 14) = Me.InvestmentFormatAmount(totalPaymentSent)
        dg.TextMatrix(rowNo, 15) = Me.InvestmentFormatAmount(totalPaymentDiff)
        dg.TextMatrix(rowNo, 16) = Me.InvestmentFormatAmount(0)
        dg.TextMatrix(rowNo, 17) = Me.InvestmentFormatAmount(0)
    End Sub

    Private Sub InvestmentSetColumnWidths(ByVal dg As AxMSHFlexGrid)
        On Error Resume Next

        ' One width is given for each of the 18 columns that the main routine creates; column 1 is
        ' the widest because it holds company names.
        dg.ColWidth(0) = 750
        dg.ColWidth(1) = 7600
        dg.ColWidth(2) = 1400
        dg.ColWidth(3) = 1400
        dg.ColWidth(4) = 1400
        dg.ColWidth(5) = 1600
        dg.ColWidth(6) = 1600
        dg.ColWidth(7) = 1800
        dg.ColWidth(8) = 1400
        dg.ColWidth(9) = 1800
        dg.ColWidth(10) = 1700
        dg.ColWidth(11) = 2200
        dg.ColWidth(12) = 2400
        dg.ColWidth(13) = 2300
        dg.ColWidth(14) = 2200
        dg.ColWidth(15) = 2200
        dg.ColWidth(16) = 2600
        dg.ColWidth(17) = 2400
    End Sub

    Private Sub InvestmentSetColumnAlignment(ByVal dg As AxMSHFlexGrid)
        On Error Resume Next

        Dim c As Integer
        Dim r As Integer

        For c = 0 To dg.Cols - 1
            ' Column alignment is set first, then each cell in turn, because CellAlignment acts
            ' only on the cell selected by Row and Col.
            dg.ColAlignment(c) = MSHierarchicalFlexGridLib.AlignmentSettings.flexAlignCenterCenter
        Next

        For r = 0 To dg.Rows - 1
            dg.Row = r
            For c = 0 To dg.Cols - 1
                dg.Col = c
                dg.CellAlignment = MSHierarchicalFlexGridLib.AlignmentSettings.flexAlignCenterCenter
            Next
        Next
    End Sub

    Private Sub InvestmentApplyExcelFormat(ByVal dg As AxMSHFlexGrid, ByVal grandTotalRow As Integer)
        On Error Resume Next

        Dim r As Integer
        Dim c As Integer

        dg.BackColor = Color.White
        dg.ForeColor = Color.Black
        dg.GridLines = MSHierarchicalFlexGridLib.GridLineSettings.flexGridFlat
        ' No row or column stays fixed. The heading rows are set apart by the per-cell colours and
        ' bold text applied below.
        dg.FixedRows = 0
        dg.FixedCols = 0
        dg.RowHeight(4) = 420
        dg.RowHeight(5) = 900
        ' The loop gives row 4 a height of 900 and every other row 300. The lines after it then
        ' set rows 4, 5 and the grand total row to 420, 900 and 420.
        For r = 0 To dg.Rows - 1
            dg.RowHeight(r) = IIf(r = 4, 900, 300)
        Next
        dg.RowHeight(4) = 420
        dg.RowHeight(5) = 900
        dg.RowHeight(grandTotalRow) = 420

        ' Rows 4 and 5, which hold the month and the column headings, get a yellow background,
        ' blue bold text and centred alignment.
        For r = 4 To 5
            For c = 0 To dg.Cols - 1
                dg.Row = r
                dg.Col = c
                dg.CellBackColor = Color.Yellow
                dg.CellForeColor = Color.Blue
                dg.CellFontBold = True
                dg.CellAlignment = MSHierarchicalFlexGridLib.AlignmentSettings.flexAlignCenterCenter
            Next
        Next


        ' Data rows and the total row get white cells with black text, and columns 11 to 17 are
        ' made bold in each of those rows.
        For r = 6 To grandTotalRow
            For c = 0 To dg.Cols - 1
                dg.Row = r
                dg.Col = c
                dg.CellBackColor = Color.White
                dg.CellForeColor = Color.Black
                dg.CellAlignment = MSHierarchicalFlexGridLib.AlignmentSettings.flexAlignCenterCenter
            Next
            For c = 11 To 17
                dg.Row = r
                dg.Col = c
                dg.CellForeColor = Color.Black
                dg.CellFontBold = True
            Next

        Next

        ' The whole total row is made bold. The last cell selected is column 1 of that row, which
        ' carries the GRAND TOTAL label.
        For c = 0 To dg.Cols - 1
            dg.Row = grandTotalRow
            dg.Col = c
            dg.CellFontBold = True
        Next

        dg.Row = grandTotalRow
        dg.Col = 1
        dg.CellForeColor = Color.Black
        dg.CellFontBold = True
    End Sub
#End Region
End Class
