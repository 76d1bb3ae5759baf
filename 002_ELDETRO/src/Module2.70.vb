' Builds a counter expiry report for a party chosen from a selection dialog, listing that party's
' sale lines whose stock batch expires within a window starting from today. PartyCounterExpiry
' reads the picked party from the selector grid, asks for a number of days, and turns today and
' today plus those days into the window ends via pms. It then makes one pass over the main
' database and one more for each companylist row, reading sale details for the party in each pass
' and keeping only lines whose batch has a stock expiry in the window. Each kept line becomes a
' row of the form's grid, counted in common.xx, followed by a total line and a user log entry.
Imports ADODB
Imports System.Data.SqlClient
Imports CrystalDecisions
Imports CrystalDecisions.Shared
Imports System.Collections.Generic

Partial Module Module2
    ''' <summary>
    ''' Any runtime error is skipped by On Error Resume Next, so a failed query or conversion leaves
    ''' earlier values in place and the loop carries on. With pmsUseFastMode set, stock, product and
    ''' company data are read once per pass into a dictionary instead of one set of queries per sale
    ''' line.
    ''' </summary>
    Public Sub PartyCounterExpiry(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Integer, ByVal DispRecord As Object(,), ByVal LoginOperator As String, Optional ByVal RptMenuPath As String = "", Optional ByVal RptLegend As String = "", Optional ByVal letterformat As Integer = 0, Optional ByVal pmsUseFastMode As Boolean = False)
        On Error Resume Next
        Dim partySql, partyCaption, partyColWidths, partyColFlags, selCount, gridIndex, selTotal, fromDate As Object
        Dim toDate, gridRow, lineCount, pageCount, colIndex, filterText, dbPrefix, fileCount, fileIndex, dataFile, recordIndex, companyCode As Object
        Dim mainConn As New ADODB.Connection : mainConn.Open(constring)
        Dim dataConn As New ADODB.Connection
        Dim connString, partyCodes As String : connString = String.Empty : partyCodes = String.Empty
        Dim qtyTotal, amountTotal As Double
        Dim productNo As Long
        Dim batchNo, partyName As String : batchNo = String.Empty : partyName = String.Empty
        Dim countRs As New ADODB.Recordset
        Dim companyRs As New ADODB.Recordset
        Dim productRs As New ADODB.Recordset
        Dim partyRs As New ADODB.Recordset
        Dim saleRs As New ADODB.Recordset
        Dim stockRs As New ADODB.Recordset
        Dim headers(10) As String
        Dim days As Integer
        Dim expiryText As String

        partySql = "SELECT  party.pname AS PNAME, party.pcode AS PCODE FROM party where party.accounttype=1 ORDER BY PNAME"
        partyCaption = "SELECT PARTY, PCODE"
        partyColWidths = "3500,1500"
        partyColFlags = "1,1"

        ' Opens the party selection dialog over customer parties (accounttype 1); the code below
        ' reads the choices back from SK_FrmCusparty.MSHFlexGrid1.
        Call Sk_ModCusparty.Sk_LoadCusparty(partySql, 0, partyCaption, partyColWidths, partyColFlags, 2, mainConn, 0, "", "", Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, "", 0, 0, 0, 0, 0, 0, 0, False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", Nothing, Nothing, Nothing, Nothing, "Select The Range", "")
        selCount = 0
        ' A selector grid with only its header row means there is nothing to pick, so the report
        ' stops before touching the output form.
        If SK_FrmCusparty.MSHFlexGrid1.Rows = 1 Then Exit Sub
        For gridIndex = 1 To SK_FrmCusparty.MSHFlexGrid1.Rows - 1
            ' Column 1 holds 1 for a ticked row; column 3 is the party code and column 2 its name.
            ' Codes are joined with commas, and partyName ends up as the name of the last ticked
            ' row.
            If SK_FrmCusparty.MSHFlexGrid1.TextMatrix(gridIndex, 1) = 1 Then
                If partyCodes = "" Then
                    partyCodes = SK_FrmCusparty.MSHFlexGrid1.TextMatrix(gridIndex, 3)
                Else
                    partyCodes = partyCodes + "," + SK_FrmCusparty.MSHFlexGrid1.TextMatrix(gridIndex, 3)
                End If
                partyName = SK_FrmCusparty.MSHFlexGrid1.TextMatrix(gridIndex, 2)
                selTotal = selTotal + 1
                selCount = selCount + 1
            End If
        Next gridIndex
        ' The InputBox reply is converted straight to the Integer day count; the window end is
        ' today plus that many days.
        days = InputBox("Enter The Days :")
        fromDate = Format(Date.Now, "dd/MM/yyyy")
        ' fromDate is text in dd/MM/yyyy form here and is converted back to a Date so AddDays can
        ' be applied.
        Dim today As Date = fromDate
        toDate = today.AddDays(days)
        ' Both ends of the window are passed through pms.ReturnDate, with pms.startmth taken as
        ' the start and pms.endmth as the end, each stored again as dd/MM/yyyy text for the SQL
        ' date literals below.
        Call pms.ReturnDate(CDate(fromDate))
        fromDate = Format(pms.startmth, "dd/MM/yyyy")
        toDate = Format(toDate, "dd/MM/yyyy")
        Call pms.ReturnDate(CDate(toDate))
        toDate = Format(pms.endmth, "dd/MM/yyyy")
        ' headers is 1-based; index 0 stays empty and headers(n) is written to grid column n-1 in
        ' the loop below.
        ReDim headers(13)
        expiryText = String.Empty
        headers(1) = "P. Name"
        headers(2) = "Comapny"
        headers(3) = "Batch No."
        headers(4) = "Qty"
        headers(5) = "Free"
        headers(6) = "Rpl"
        headers(7) = "Expiry"
        headers(8) = "MRP"
        headers(9) = "Rate"
        headers(10) = "Scheme"
        headers(11) = "Dis."
        headers(12) = "Inv. No."
        headers(13) = "Inv. Date"
        ' The grid starts with the header plus one empty row, and each written line adds a row, so
        ' there is always a blank row ready at gridRow.
        myform.MSHFlexGrid1.Rows = 2
        myform.MSHFlexGrid1.Cols = 13
        myform.MSHFlexGrid1.FixedRows = 1
        myform.MSHFlexGrid1.FixedCols = 0
        For gridRow = 1 To 13
            myform.MSHFlexGrid1.TextMatrix(0, gridRow - 1) = headers(gridRow)
        Next gridRow
        myform.MSHFlexGrid1.ColWidth(0) = 3000
        myform.MSHFlexGrid1.ColWidth(1) = 3000
        myform.MSHFlexGrid1.ColWidth(2) = 1500
        myform.MSHFlexGrid1.ColWidth(3) = 1200
        myform.MSHFlexGrid1.ColWidth(4) = 1200
        myform.MSHFlexGrid1.ColWidth(5) = 1200
        myform.MSHFlexGrid1.ColWidth(6) = 1200
        myform.MSHFlexGrid1.ColWidth(7) = 1500
        myform.MSHFlexGrid1.ColWidth(8) = 1500
        myform.MSHFlexGrid1.ColWidth(9) = 1500
        myform.MSHFlexGrid1.ColWidth(10) = 1500
        myform.MSHFlexGrid1.ColWidth(11) = 1500
        myform.MSHFlexGrid1.ColWidth(12) = 1500
        ' Alignment 1 left-aligns the text columns and 7 right-aligns the numeric ones.
        myform.MSHFlexGrid1.ColAlignment(0) = 1
        myform.MSHFlexGrid1.ColAlignment(1) = 1
        myform.MSHFlexGrid1.ColAlignment(2) = 1
        myform.MSHFlexGrid1.ColAlignment(3) = 7
        myform.MSHFlexGrid1.ColAlignment(4) = 7
        myform.MSHFlexGrid1.ColAlignment(5) = 7
        myform.MSHFlexGrid1.ColAlignment(6) = 1
        myform.MSHFlexGrid1.ColAlignment(7) = 7
        myform.MSHFlexGrid1.ColAlignment(8) = 7
        myform.MSHFlexGrid1.ColAlignment(9) = 1
        myform.MSHFlexGrid1.ColAlignment(10) = 7
        myform.MSHFlexGrid1.ColAlignment(11) = 1
        myform.MSHFlexGrid1.ColAlignment(12) = 1
        myform.Text = "Party Counter Expiry Report"
        myform.Label3.Text = "Party Counter Expiry Report" & " " & "(" & partyName & ")" & " " & Format(pms.cdt1, "dd/MM/yyyy")
        myform.Show()
        qtyTotal = 0
        amountTotal = 0
        lineCount = 0
        pageCount = 0
        gridRow = 1
        ' common.xx is reset here, raised once per written line, and printed on the total line at
        ' the end.
        common.xx = 0
        colIndex = 0
        filterText = " "
        dbPrefix = " "
        fileCount = 1
        fileIndex = 1

        gridRow = 1
        If countRs.State = 1 Then countRs.Close()
        ' fileCount becomes 1 plus the number of companylist rows. With two companies that gives
        ' three passes: one over the main connection and two over database files.
        countRs.Open("select count(*) as mx from  companylist", mainConn, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
        If Not IsDBNull(countRs.Fields("mx").Value) Then
            fileCount += countRs.Fields("mx").Value
        End If
        If companyRs.State = 1 Then companyRs.Close()
        ' Company rows are read newest companyno first; from the second pass on, the current row's
        ' datafile names the database to open.
        companyRs.Open("Select companylist.* from  companylist ORDER BY companyno desc", mainConn, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
        If companyRs.RecordCount > 0 Then companyRs.MoveFirst()
        While fileIndex <= fileCount
            If fileIndex = 1 Then
                If dataConn.State = 1 Then dataConn.Close()
                dataConn.Open(constring)
            ElseIf fileIndex >= 2 Then
                dataFile = companyRs.Fields("datafile").Value
                ' Later passes open an Access .accdb file named datafile in Module1.WArea, using
                ' the database password held in pms.D_pwd.
                connString = "Provider=Microsoft.ACE.OLEDB.12.0;Data Source=" & Module1.WArea & "\" & dataFile & ".accdb;Persist Security Info=False;Jet OLEDB:Database Password=" & pms.D_pwd
                If dataConn.State = 1 Then dataConn.Close()
                dataConn.Open(connString)
            End If

            ' The lookup is rebuilt on every pass because each pass reads from a different
            ' database.
            Dim pmsPcExpLookup As Dictionary(Of String, Object()) = Nothing
            If pmsUseFastMode = True Then
                pmsPcExpLookup = New Dictionary(Of String, Object())(StringComparer.OrdinalIgnoreCase)
                If stockRs.State = 1 Then stockRs.Close()
                ' One joined query gets, for each sale line of the party whose stock batch expires
                ' in the window, the product name, the manufacturer's party name and the expiry
                ' date. Dates are sliced from dd/MM/yyyy into #MM-dd-yyyy# literals, so DD/MM/YYYY
                ' becomes #MM-DD-YYYY#.
                stockRs.Open("Select saledetail.Invno,saledetail.Pno1,saledetail.Batchno,Product.Pname As pmsProductName,Party.Pname As pmsCompanyName,Stock.Expdate As pmsExpDate from (((saledetail inner join sale On saledetail.invno = sale.invno) inner join Stock On saledetail.Pno1 = Stock.Pno1 And saledetail.Batchno = Stock.Batchno) inner join Product On saledetail.Pno1 = Product.Pno1) inner join Party On Product.Company = Party.Pcode where sale.pcode=" & LTrim(RTrim(Str(partyCodes))) & " And Stock.expdate between #" & Mid(fromDate, 4, 2) & "-" & Mid(fromDate, 1, 2) & "-" & Mid(fromDate, 7, 4) & "# And #" & Mid(toDate, 4, 2) & "-" & Mid(toDate, 1, 2) & "-" & Mid(toDate, 7, 4) & "#", dataConn, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
                If stockRs.RecordCount > 0 Then stockRs.MoveFirst()
                Do While stockRs.EOF = False
                    Dim pmsPcExpKey As String = PmsPartyCounterExpiryKey(stockRs.Fields("Invno").Value, stockRs.Fields("Pno1").Value, stockRs.Fields("Batchno").Value)
                    ' Only the first row for an invoice, product and batch key is kept; later
                    ' joined rows with the same key are ignored. Keys compare without regard to
                    ' case.
                    If pmsPcExpLookup.ContainsKey(pmsPcExpKey) = False Then
                        pmsPcExpLookup.Add(pmsPcExpKey, New Object() {stockRs.Fields("pmsProductName").Value, stockRs.Fields("pmsCompanyName").Value, stockRs.Fields("pmsExpDate").Value})
                    End If
                    stockRs.MoveNext()
                Loop
            End If

            If saleRs.State = 1 Then saleRs.Close()
            ' All sale lines of the party's invoices are read here with no date filter; the expiry
            ' window is applied through the stock lookup or the stock query for each line.
            saleRs.Open("Select saledetail.*, sale.invdate from saledetail inner join sale On saledetail.invno = sale.invno where saledetail.invno In (Select sale.invno from sale where pcode=" & LTrim(RTrim(Str(partyCodes))) & ")", dataConn, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
            recordIndex = 0
            If saleRs.RecordCount > 0 Then saleRs.MoveFirst()
            While saleRs.EOF = False
                productNo = saleRs.Fields("pno1").Value
                batchNo = saleRs.Fields("batchno").Value
                If pmsUseFastMode = True Then
                    Dim pmsPcExpCache As Object() = Nothing
                    ' A sale line with no entry in the lookup has no stock batch expiring in the
                    ' window and writes nothing. The cached array holds product name, company name
                    ' and expiry date at indexes 0, 1 and 2.
                    If pmsPcExpLookup.TryGetValue(PmsPartyCounterExpiryKey(saleRs.Fields("invno").Value, productNo, batchNo), pmsPcExpCache) = True Then
                        Dim pmsPcExpDate As Object = pmsPcExpCache(2)
                        If Not IsDBNull(pmsPcExpDate) Then
                            expiryText = Format(CDate(pmsPcExpDate), "dd/MM/yyyy")
                        Else
                            expiryText = ""
                        End If
                        myform.MSHFlexGrid1.TextMatrix(gridRow, 0) = pmsPcExpCache(0)
                        myform.MSHFlexGrid1.TextMatrix(gridRow, 1) = pmsPcExpCache(1)
                        myform.MSHFlexGrid1.TextMatrix(gridRow, 2) = saleRs.Fields("batchno").Value
                        myform.MSHFlexGrid1.TextMatrix(gridRow, 3) = saleRs.Fields("quantity").Value
                        myform.MSHFlexGrid1.TextMatrix(gridRow, 4) = saleRs.Fields("freequantity").Value
                        myform.MSHFlexGrid1.TextMatrix(gridRow, 5) = saleRs.Fields("repqty").Value
                        ' The expiry column shows only month and year, taken from the dd/MM/yyyy
                        ' text built just above.
                        myform.MSHFlexGrid1.TextMatrix(gridRow, 6) = Format(CDate(expiryText), "MM/yyyy")
                        myform.MSHFlexGrid1.TextMatrix(gridRow, 7) = Format(saleRs.Fields("mrp").Value, "########0.00")
                        myform.MSHFlexGrid1.TextMatrix(gridRow, 8) = Format(saleRs.Fields("rate").Value, "########0.00")
                        myform.MSHFlexGrid1.TextMatrix(gridRow, 9) = saleRs.Fields("scheme").Value
                        myform.MSHFlexGrid1.TextMatrix(gridRow, 10) = Format(saleRs.Fields("discount").Value, "########0.00")
                        myform.MSHFlexGrid1.TextMatrix(gridRow, 11) = saleRs.Fields("invno").Value
                        myform.MSHFlexGrid1.TextMatrix(gridRow, 12) = Format(saleRs.Fields("invdate").Value, "dd/MM/yyyy")
                        common.xx = common.xx + 1
                        ' The row is written first and the grid grown afterwards, keeping the
                        ' spare blank row at the bottom.
                        myform.MSHFlexGrid1.Rows = myform.MSHFlexGrid1.Rows + 1
                        gridRow = gridRow + 1
                    End If
                Else
                    If stockRs.State = 1 Then stockRs.Close()
                    ' Without fast mode, each sale line runs its own stock query for the same
                    ' product and batch inside the window. Quotes in the batch number are doubled
                    ' so it stays inside the SQL string literal.
                    stockRs.Open("Select stock.* from stock where ((expdate between #" & Mid(fromDate, 4, 2) & "-" & Mid(fromDate, 1, 2) & "-" & Mid(fromDate, 7, 4) & "# And #" & Mid(toDate, 4, 2) & "-" & Mid(toDate, 1, 2) & "-" & Mid(toDate, 7, 4) & "#) And (pno1=" & LTrim(RTrim(Str(productNo))) & " And batchno='" & Replace(LTrim(RTrim(batchNo)), "'", "''") & "'))", dataConn, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
                    ' A matching stock record is what qualifies the sale line; with none, nothing
                    ' is written and gridRow stays put.
                    If stockRs.RecordCount > 0 Then
                        If Not IsDBNull(stockRs.Fields("expdate").Value) Then
                            expiryText = Format(CDate(stockRs.Fields("expdate").Value), "dd/MM/yyyy")
                        Else
                            expiryText = ""
                        End If
                        If productRs.State = 1 Then productRs.Close()
                        productRs.Open("select product.* from " + dbPrefix + ".product where pno1=" + LTrim(RTrim(Str(productNo))), dataConn, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
                        If productRs.RecordCount > 0 Then
                            productRs.MoveFirst()
                            myform.MSHFlexGrid1.TextMatrix(gridRow, 0) = productRs.Fields("pname").Value
                        End If
                        ' The product's company field is a party code, looked up in party to show
                        ' the manufacturer's name in column 1.
                        companyCode = productRs.Fields("company").Value
                        If partyRs.State = 1 Then partyRs.Close()
                        partyRs.Open("select party.* from " + dbPrefix + ".party where pcode=" + LTrim(RTrim(Str(companyCode))), dataConn, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
                        If partyRs.RecordCount > 0 Then
                            myform.MSHFlexGrid1.TextMatrix(gridRow, 1) = partyRs.Fields("pname").Value
                        End If

                        ' These columns come from the sale line itself, the same as in fast mode,
                        ' so both modes fill all 13 columns alike.
                        myform.MSHFlexGrid1.TextMatrix(gridRow, 2) = saleRs.Fields("batchno").Value
                        myform.MSHFlexGrid1.TextMatrix(gridRow, 3) = saleRs.Fields("quantity").Value
                        myform.MSHFlexGrid1.TextMatrix(gridRow, 4) = saleRs.Fields("freequantity").Value
                        myform.MSHFlexGrid1.TextMatrix(gridRow, 5) = saleRs.Fields("repqty").Value
                        myform.MSHFlexGrid1.TextMatrix(gridRow, 6) = Format(CDate(expiryText), "MM/yyyy")
                        myform.MSHFlexGrid1.TextMatrix(gridRow, 7) = Format(saleRs.Fields("mrp").Value, "########0.00")
                        myform.MSHFlexGrid1.TextMatrix(gridRow, 8) = Format(saleRs.Fields("rate").Value, "########0.00")
                        myform.MSHFlexGrid1.TextMatrix(gridRow, 9) = saleRs.Fields("scheme").Value
                        myform.MSHFlexGrid1.TextMatrix(gridRow, 10) = Format(saleRs.Fields("discount").Value, "########0.00")
                        myform.MSHFlexGrid1.TextMatrix(gridRow, 11) = saleRs.Fields("invno").Value
                        myform.MSHFlexGrid1.TextMatrix(gridRow, 12) = Format(saleRs.Fields("invdate").Value, "dd/MM/yyyy")
                        common.xx = common.xx + 1
                        myform.MSHFlexGrid1.Rows = myform.MSHFlexGrid1.Rows + 1
                        gridRow = gridRow + 1
                    End If
                End If
                saleRs.MoveNext()
            End While

            fileIndex = fileIndex + 1
            ' fileIndex moves on before this check, so the company recordset is advanced after
            ' every pass while rows remain.
            If companyRs.EOF = False And fileIndex >= 2 Then companyRs.MoveNext()
        End While
        ' The extra row and step leave one blank row after the last data line. With three data
        ' lines, rows 1 to 3 are filled, row 4 stays blank and the total goes on row 5.
        myform.MSHFlexGrid1.Rows = myform.MSHFlexGrid1.Rows + 1
        gridRow = gridRow + 1
        myform.MSHFlexGrid1.TextMatrix(gridRow, 0) = "Total Product"
        myform.MSHFlexGrid1.TextMatrix(gridRow, 1) = LTrim(RTrim(Str(common.xx)))
        ' The user log records the form caption and at most the first 200 characters of the
        ' heading label.
        Call PmsUtl.WriteUserlog(myform.Text, Mid(myform.Label3.Text, 1, 200), constring, LoginOperator, "", "", "", "", Nothing, 1, 0)
    End Sub

End Module
