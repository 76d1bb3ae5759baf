' Builders for report definitions, an extension of ReportLibraryCore used by the report libraries
' PmsEssReport2Net, PmsEssacNet and PmsEssReportMNet4v2: row lists and grouped totals over a source in
' the period, outstanding age buckets, and the account postings a ledger or trial balance sums.
' Each builder returns a ReportDefinition run by ReportLibraryCore.RunReport (parameter kinds as there).

Friend Module ReportLibraryBuilders

    ''' <summary>The value of a numeric expression, 0 when it is null.</summary>
    Friend Function Nz0(ByVal expr As String) As String
        Return "IIf(" & expr & " Is Null, 0, " & expr & ")"
    End Function

    ' Sources shared by the libraries (the program's own tables and joins).
    Friend Const SaleBal As String = "(sale.gross - IIf(sale.paid Is Null, 0, sale.paid))"
    Friend Const PurBal As String = "(purchase.gross - IIf(purchase.paid Is Null, 0, purchase.paid))"
    Friend Const SaleBills As String = "(sale LEFT JOIN party ON sale.pcode = party.pcode)"
    Friend Const SaleBillsArea As String = "(((sale LEFT JOIN party ON sale.pcode = party.pcode) LEFT JOIN district ON party.partydistrict = district.districtno) LEFT JOIN area ON district.areano = area.areano)"
    Friend Const SaleBillsMsr As String = "((sale LEFT JOIN party ON sale.pcode = party.pcode) LEFT JOIN msr ON sale.salespersonno = msr.msrno)"
    Friend Const SaleLines As String = "(((((saledetail INNER JOIN sale ON saledetail.invno = sale.invno) INNER JOIN product ON saledetail.pno1 = product.pno1) LEFT JOIN party ON sale.pcode = party.pcode) LEFT JOIN party AS comp ON product.company = comp.pcode) LEFT JOIN district ON party.partydistrict = district.districtno)"
    Friend Const SaleLinesMsr As String = "((((saledetail INNER JOIN sale ON saledetail.invno = sale.invno) INNER JOIN product ON saledetail.pno1 = product.pno1) LEFT JOIN party ON sale.pcode = party.pcode) LEFT JOIN msr ON sale.salespersonno = msr.msrno)"
    Friend Const SaleAmt As String = "saledetail.quantity * saledetail.rate"
    Friend Const PurBills As String = "(purchase LEFT JOIN party ON purchase.pcode = party.pcode)"
    Friend Const PurLines As String = "((((purchasedetail INNER JOIN purchase ON purchasedetail.sno = purchase.sno) INNER JOIN product ON purchasedetail.pno1 = product.pno1) LEFT JOIN party ON purchase.pcode = party.pcode) LEFT JOIN party AS comp ON product.company = comp.pcode)"
    Friend Const PurAmt As String = "purchasedetail.qtybilled * purchasedetail.purchaserate"
    Friend Const CreditLines As String = "((((creditdetail INNER JOIN credit ON creditdetail.creditno = credit.creditno) INNER JOIN product ON creditdetail.pno1 = product.pno1) LEFT JOIN party ON credit.pcode = party.pcode) LEFT JOIN party AS comp ON product.company = comp.pcode)"
    Friend Const DebitLines As String = "((((debitdetail INNER JOIN debit ON debitdetail.creditno = debit.creditno) INNER JOIN product ON debitdetail.pno1 = product.pno1) LEFT JOIN party ON debit.pcode = party.pcode) LEFT JOIN party AS comp ON product.company = comp.pcode)"
    Friend Const RplInLines As String = "(((replaceindetail INNER JOIN replacein ON replaceindetail.creditno = replacein.creditno) INNER JOIN product ON replaceindetail.pno1 = product.pno1) LEFT JOIN party ON replacein.pcode = party.pcode)"
    Friend Const RplOutLines As String = "(((replaceoutdetail INNER JOIN replaceout ON replaceoutdetail.invno = replaceout.invno) INNER JOIN product ON replaceoutdetail.pno1 = product.pno1) LEFT JOIN party ON replaceout.pcode = party.pcode)"
    Friend Const StockLines As String = "((stock INNER JOIN product ON stock.pno1 = product.pno1) LEFT JOIN party AS comp ON product.company = comp.pcode)"
    Friend Const StockValue As String = "stock.quantity * IIf(stock.purchaserate Is Null, 0, stock.purchaserate)"

    ''' <summary>
    ''' Every posting to an account, one row each (pcode, pdate, vtype, vno, dr, cr): sale and purchase bills,
    ''' credit and debit notes, and the rows of the five posting tables (receipts, payments, journals, memo
    ''' journals, bill footers) that the program itself sums for an account.
    ''' </summary>
    Friend ReadOnly Property Postings As String
        Get
            Return "(SELECT sale.pcode, sale.invdate AS pdate, 'Sale' AS vtype, sale.invno AS vno, " & Nz0("sale.gross") & " AS dr, 0 AS cr FROM sale" &
                " UNION ALL SELECT purchase.pcode, purchase.sdate, 'Purchase', purchase.sno, 0, " & Nz0("purchase.gross") & " FROM purchase" &
                " UNION ALL SELECT credit.pcode, credit.creditdate, 'Credit Note', credit.creditno, 0, " & Nz0("credit.gross") & " FROM credit" &
                " UNION ALL SELECT debit.pcode, debit.creditdate, 'Debit Note', debit.creditno, " & Nz0("debit.gross") & ", 0 FROM debit" &
                PostingRows("moneydetail", "Receipt") & PostingRows("voucherdetail", "Payment") & PostingRows("journaldetail", "Journal") &
                PostingRows("mjournaldetail", "Memo Journal") & PostingRows("footerdetail", "Bill Adjustment") & ") AS post"
        End Get
    End Property

    Private Function PostingRows(ByVal table As String, ByVal vtype As String) As String
        Return " UNION ALL SELECT " & table & ".pcode, " & table & ".mdate, '" & vtype & "', " & table & ".mno, " & Nz0(table & ".dramount") & ", " & Nz0(table & ".cramount") & " FROM " & table
    End Function

    ''' <summary>An account's opening balance from its master (debit positive).</summary>
    Friend Const PartyOpening As String = "(IIf(party.dropening Is Null, 0, party.dropening) - IIf(party.cropening Is Null, 0, party.cropening))"

    ''' <summary>
    ''' Balance of each account at the period end (one T parameter): opening plus postings up to the end,
    ''' as a derived table bal(pcode, balance) to join to party.
    ''' </summary>
    Friend ReadOnly Property BalanceAtEnd As String
        Get
            Return "(SELECT post.pcode, SUM(post.dr - post.cr) AS moved FROM " & Postings & " WHERE post.pdate <= ? GROUP BY post.pcode) AS bal"
        End Get
    End Property

    ''' <summary>
    ''' Movement of each account (kinds FFTFTT): before = postings before the period start, pdr and pcr = debits and
    ''' credits in the period, as a derived table mv(pcode, before, pdr, pcr) to join to party.
    ''' </summary>
    Friend ReadOnly Property PeriodMovement As String
        Get
            Return "(SELECT post.pcode, SUM(IIf(post.pdate < ?, post.dr - post.cr, 0)) AS before, SUM(IIf(post.pdate >= ? AND post.pdate <= ?, post.dr, 0)) AS pdr, SUM(IIf(post.pdate >= ? AND post.pdate <= ?, post.cr, 0)) AS pcr FROM " & Postings & " WHERE post.pdate <= ? GROUP BY post.pcode) AS mv"
        End Get
    End Property

    Friend Const MoveOpening As String = "(" & PartyOpening & " + IIf(mv.before Is Null, 0, mv.before))"
    Friend Const MoveDr As String = "IIf(mv.pdr Is Null, 0, mv.pdr)"
    Friend Const MoveCr As String = "IIf(mv.pcr Is Null, 0, mv.pcr)"
    Friend Const MoveClosing As String = "(" & MoveOpening & " + " & MoveDr & " - " & MoveCr & ")"

    Friend Const PartyBalance As String = "(" & PartyOpening & " + IIf(bal.moved Is Null, 0, bal.moved))"

    ''' <summary>Rows of source in the period (dateCol BETWEEN from AND to; none when dateCol is blank) with an optional extra condition; "none" as totals totals nothing, blank the last column.</summary>
    Friend Function LinesReport(ByVal title As String, ByVal cols As String, ByVal heads As String, ByVal source As String, ByVal dateCol As String, ByVal where As String, ByVal orderBy As String, Optional ByVal whereKinds As String = "", Optional ByVal totals As String = "") As ReportDefinition
        Dim c() As String = cols.Split("|"c)
        Dim widths As New List(Of String)
        For i As Integer = 0 To c.Length - 1
            widths.Add(If(c(i).EndsWith(".pname") OrElse c(i).EndsWith("name"), "3000", "1300"))
        Next
        If totals = "" Then totals = CStr(c.Length - 1)
        If totals = "none" Then totals = ""
        Return DefineReport(title, "SELECT " & String.Join(", ", c) & " FROM " & source & PeriodWhere(dateCol, where) & " ORDER BY " & orderBy, If(dateCol = "", "", "FT") & whereKinds, heads, String.Join("|", widths), totals)
    End Function

    ''' <summary>Rows of source in the period grouped by the keys, the values totalled per group and in a closing row; orderBy blank orders by the keys.</summary>
    Friend Function GroupedReport(ByVal title As String, ByVal keys As String, ByVal keyHeads As String, ByVal source As String, ByVal dateCol As String, ByVal values As String, ByVal valueHeads As String, Optional ByVal where As String = "", Optional ByVal whereKinds As String = "", Optional ByVal orderBy As String = "") As ReportDefinition
        Dim k() As String = keys.Split("|"c)
        Dim v() As String = values.Split("|"c)
        Dim widths As New List(Of String)
        Dim totals As New List(Of String)
        For i As Integer = 0 To k.Length - 1
            widths.Add(If(k(i).EndsWith(".pname") OrElse k(i).EndsWith("name"), "3000", "1300"))
        Next
        For i As Integer = 0 To v.Length - 1
            widths.Add("1400")
            totals.Add(CStr(k.Length + i))
        Next
        Dim keyList As String = String.Join(", ", k)
        Return DefineReport(title, "SELECT " & keyList & ", " & String.Join(", ", v) & " FROM " & source & PeriodWhere(dateCol, where) & " GROUP BY " & keyList & " ORDER BY " & If(orderBy = "", keyList, orderBy), If(dateCol = "", "", "FT") & whereKinds, keyHeads & "|" & valueHeads, String.Join("|", widths), String.Join(",", totals))
    End Function

    ''' <summary>Sale bills outstanding at the period end by the keys, in 30-day age buckets (A, B, C = end less 31, 61, 91 days).</summary>
    Friend Function AgedReport(ByVal title As String, ByVal keys As String, ByVal keyHeads As String, ByVal source As String) As ReportDefinition
        Dim values As String = "SUM(IIf(sale.invdate > ?, " & SaleBal & ", 0))|SUM(IIf(sale.invdate <= ? AND sale.invdate > ?, " & SaleBal & ", 0))|SUM(IIf(sale.invdate <= ? AND sale.invdate > ?, " & SaleBal & ", 0))|SUM(IIf(sale.invdate <= ?, " & SaleBal & ", 0))|SUM(" & SaleBal & ")"
        Dim def As ReportDefinition = GroupedReport(title, keys, keyHeads, source, "", values, "0-30 Days|31-60 Days|61-90 Days|Above 90 Days|Outstanding", SaleBal & " > 0 AND sale.invdate <= ?", "T")
        ' The bucket bounds in the SELECT come before the WHERE's period end.
        def.ParamKinds = "AABBCC" & def.ParamKinds
        Return def
    End Function

    Friend Function PeriodWhere(ByVal dateCol As String, ByVal where As String) As String
        If dateCol <> "" AndAlso where <> "" Then Return " WHERE " & dateCol & " BETWEEN ? AND ? AND " & where
        If dateCol <> "" Then Return " WHERE " & dateCol & " BETWEEN ? AND ?"
        If where <> "" Then Return " WHERE " & where
        Return ""
    End Function

    ''' <summary>
    ''' Fills temp3 with rows for a printed layout, numbered in order in its rate column (the layouts read
    ''' "select * from temp3 order by rate"): each row of the query goes to the listed temp3 columns.
    ''' </summary>
    Friend Sub FillTemp3(ByVal constring As String, ByVal sql As String, ByVal values As IList(Of Object), ByVal columns As String)
        Dim rows As List(Of Object()) = QueryRows(constring, sql, values)
        Dim cols() As String = columns.Split(","c)
        ExecuteSql(constring, "DELETE FROM temp3", New List(Of Object))
        Dim insert As String = "INSERT INTO temp3 (rate, " & String.Join(", ", cols) & ") VALUES (?" & String.Concat(Enumerable.Repeat(", ?", cols.Length)) & ")"
        Dim n As Integer = 0
        For Each r As Object() In rows
            n += 1
            Dim v As New List(Of Object) From {CDbl(n)}
            For i As Integer = 0 To cols.Length - 1
                v.Add(If(i < r.Length AndAlso Not IsDBNull(r(i)) AndAlso r(i) IsNot Nothing, r(i), If(cols(i).StartsWith("double", StringComparison.OrdinalIgnoreCase), CObj(0.0), CObj(""))))
            Next
            ExecuteSql(constring, insert, v)
        Next
    End Sub

End Module
