' Lists documents of one chosen kind (sales, purchases, transfers, notes, vouchers, stock
' movements and others) that fall in a date range, and shows them in DataGridView1.
' RG_ShowInvoiceDetails builds one SQL string for the chosen kind from optional filter fragments
' for party, salesperson, district or headquarter, time window and company. It runs that string
' through an OleDb adapter on the shared Olecnn connection and binds the resulting table to the
' grid. It then sets column widths and read-only flags by column count, leaving the first column
' editable. The rbSMS and rbMail radio buttons affect both the selected columns and the final
' layout.
Partial Class PrintSelectSeries
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' P_Type picks the query, and an unmatched value leaves the grid empty. A zero P_SalesPerson,
    ''' p_Hqtr, pcode or company means that filter is not applied. The time window is applied only
    ''' when chk_time is 1, and only the branches that append whtime use it.
    ''' </summary>
    Public Sub RG_ShowInvoiceDetails(P_Type As String, P_SalesPerson As Integer, Pseries As String, p_Hqtr As Integer, cdt1 As Date, cdt2 As Date, Optional chk_time As Integer = 0, Optional P_time1 As Date = #12:00:00 AM#, Optional P_time2 As Date = #12:00:00 AM#, Optional pcode As Long = 0, Optional company As Long = 0)
        ' Every failing statement is skipped rather than raised. A failed Fill leaves dtab with no
        ' rows, and a column lookup by a name the grid lacks does nothing.
        On Error Resume Next
        DataGridView1.DataSource = Nothing
        ' The data source is unbound first because Rows.Clear is not allowed on a grid that is
        ' bound to data.
        DataGridView1.Rows.Clear()
        ' sqlstr stays Nothing when no branch below matches P_Type, which the check before the
        ' query relies on.
        Dim sqlstr As Object, sqlstr1 As String = String.Empty
        ' Each single quote is doubled so the series stays inside the LIKE literal, for example
        ' O'K becomes O''K.
        Pseries = Replace(Pseries, "'", "''")

        ' The dates are written month first because Access date literals between # signs are read
        ' that way, so day 5 of month 3 becomes 03/05. These strings are stored in common and
        ' reused by every query below.
        common.Fromdate = Format((cdt1), "MM/dd/yyyy")
        common.ToDate = Format((cdt2), "MM/dd/yyyy")
        Dim wsp As Object
        ' Each filter fragment starts with its own leading " and ", so an empty fragment simply
        ' drops out of the WHERE clause.
        If P_SalesPerson = 0 Then
            wsp = ""
        Else
            wsp = " and salespersonno=" & P_SalesPerson
        End If
        Dim wqr As Object
        Dim whtime As String = String.Empty
        ' District filtering uses the party's district, reached through the district join that
        ' most queries include.
        If p_Hqtr = 0 Then
            wqr = ""
        Else
            wqr = " AND districtno=" & p_Hqtr
        End If
        ' For Sample the same p_Hqtr value is matched against the headqtr column instead of
        ' districtno.
        If P_Type = "Sample" Then
            If p_Hqtr = 0 Then
                wqr = ""
            Else
                wqr = " AND headqtr=" & p_Hqtr
            End If
        End If
        ' The time window is added only by the Sale, SALE EINVOICE, Transfer Out and Challan
        ' queries.
        If chk_time = 1 Then
            whtime = " and invtime between #" & P_time1 & "# and #" & P_time2 & "# "
        End If
        ' Unlike the other fragments this one ends with " and " because it sits directly after
        ' WHERE, ahead of the first fixed condition.
        Dim partycode As Object = ""
        If pcode = 0 Then
        Else
            partycode = "party.pcode=" & pcode & " and "
        End If
        ' The extra email column is selected only by the two Sale queries. The Email Id width set
        ' at the end depends on this column being present.
        Dim sAddSMS As String = String.Empty
        If rbMail.Checked Then
            sAddSMS = ", party.email as [Email Id] "
        End If
        ' Without a company, sales are filtered on the invoice series prefix, date, time,
        ' salesperson and district, and sorted by autoinc.
        If P_Type = "Sale" Then
            If company = 0 Then
                sqlstr = "SELECT sale.invno as [Inv No], sale.invdate as [Inv Date],iif (sale.invoicetype=1,'CASH','CREDIT') AS [Inv Type], party.pname as Party, format(sale.gross,'#########0.00') as Gross  " & sAddSMS & "FROM (sale LEFT JOIN party ON sale.pcode = party.pcode) LEFT JOIN district ON party.partydistrict = district.districtno WHERE " & partycode & " invno like '" & Pseries & "%' and invdate between #" & common.Fromdate & "# and #" & common.ToDate & "#  " & whtime & "  " & wsp & "" & wqr & " order by autoinc"
            Else
                ' Filtering by company joins invoice lines to their products. DISTINCT keeps an
                ' invoice with several matching lines to a single row, and the result is sorted by
                ' date instead of autoinc.
                sqlstr = "SELECT distinct sale.invno as [Inv No], sale.invdate as [Inv Date],iif (sale.invoicetype=1,'CASH','CREDIT') AS [Inv Type], party.pname as Party, format(sale.gross,'#########0.00') as Gross  " & sAddSMS & "FROM (((sale LEFT JOIN party ON sale.pcode = party.pcode) LEFT JOIN district ON party.partydistrict = district.districtno) LEFT JOIN saledetail on sale.invno=saledetail.invno) LEFT JOIN product on saledetail.pno1=product.pno1 WHERE product.company in (" & company & ") and " & partycode & " sale.invno like '" & Pseries & "%' and invdate between #" & common.Fromdate & "# and #" & common.ToDate & "#  " & whtime & "  " & wsp & "" & wqr & "  order by sale.invdate "
            End If
        ElseIf P_Type = "SALE EINVOICE" Then
            ' Only invoices with a non-empty IRN for parties with a non-empty bstno are listed.
            ' Series, party, salesperson and district filters are not applied here.
            sqlstr = "SELECT sale.invno as [Inv No], sale.invdate as [Inv Date],party.pname as Party, format(sale.gross,'#########0.00') as Gross,Sale.noitem as [No Of Items], Sale.IRN  FROM sale LEFT JOIN party ON sale.pcode = party.pcode WHERE party.bstno <>'' and Sale.IRN <> '' and invdate between #" & common.Fromdate & "# and #" & common.ToDate & "#  " & whtime & "order by autoinc"
        ElseIf P_Type = "Purchase" Then
            ' Purchases are filtered only by party and date.
            sqlstr = "SELECT purchase.SNO as [Inv No], purchase.sdate as [Inv Date],iif (purchase.invoicetype=1,'CASH','CREDIT') AS [Inv Type], party.pname as Party,  format(purchase.gross,'########0.00') as Gross FROM purchase LEFT JOIN party ON purchase.pcode = party.pcode WHERE  " & partycode & " " & "purchase.sdate between #" & common.Fromdate & "# and #" & common.ToDate & "# order by autoinc"

        ElseIf P_Type = "Transfer Out" Then
            If company = 0 Then
                ' Transfer Out applies salesperson, district and time filters.
                sqlstr = "SELECT transferout.invno as [Inv No], transferout.invdate as [Inv Date],iif (transferout.invoicetype=1,'CASH','CREDIT') AS [Inv Type], party.pname as Party, format(transferout.gross,'#########0.00') as Gross  FROM (transferout LEFT JOIN party ON transferout.pcode = party.pcode) LEFT JOIN district ON party.partydistrict = district.districtno WHERE " & partycode & " invdate between #" & common.Fromdate & "# and #" & common.ToDate & "# " & "and transferout.invno LIKE '" & sqlstr1 & "%' " & wsp & "" & wqr & " " & whtime & " order by autoinc"
            Else
                ' As with Sale, the company filter goes through the detail lines and product
                ' table, with DISTINCT and ordering by date then invoice number.
                sqlstr = "SELECT distinct transferout.invno as [Inv No], transferout.invdate as [Inv Date],iif (transferout.invoicetype=1,'CASH','CREDIT') AS [Inv Type], party.pname as Party, format(transferout.gross,'#########0.00') as Gross   FROM (((transferout LEFT JOIN party ON transferout.pcode = party.pcode) LEFT JOIN district ON party.partydistrict = district.districtno) LEFT JOIN transferoutdetail on transferout.invno=transferoutdetail.invno) LEFT JOIN product on transferoutdetail.pno1=product.pno1 WHERE product.company in (" & company & ") AND " & partycode & " invdate between #" & common.Fromdate & "# and #" & common.ToDate & "# " & "and transferout.invno LIKE '" & sqlstr1 & "%' " & wsp & "" & wqr & " " & whtime & " order by invdate,transferout.invno"
            End If
        ElseIf P_Type = "Credit Note" Then
            ' Credit notes apply the series prefix, salesperson and district, but no time window.
            sqlstr = "SELECT credit.creditno as [Inv No], credit.creditdate as [Inv Date], party.pname as Party, format( credit.gross,'########0.00') as Gross FROM (credit LEFT JOIN party ON credit.pcode = party.pcode) LEFT JOIN district ON party.partydistrict = district.districtno WHERE " & partycode & " creditdate between #" & common.Fromdate & "# and #" & common.ToDate & "#  " & wsp & "  AND creditno LIKE '" & Pseries & "%' " & wqr & " ORDER BY autoinc"
        ElseIf P_Type = "Return To Supplier" Then
            ' Supplier returns apply party, date, salesperson and series, without a district
            ' filter.
            sqlstr = "SELECT debit.creditno  as [Inv No], debit.creditdate as [Inv Date],party.pname as Party, format(debit.gross,'########0.00') as Gross FROM debit LEFT JOIN party ON debit.pcode = party.pcode WHERE " & partycode & " creditdate between #" & common.Fromdate & "# and #" & common.ToDate & "#  " & wsp & "  AND debit.creditno LIKE '" & Pseries & "%' order by autoinc"
        ElseIf P_Type = "Sample" Then
            ' val(invno) sorts numerically, so invoice 10 follows 9 instead of falling between 1
            ' and 2.
            sqlstr = "SELECT sample.invno as [Inv No], sample.invdate as [Inv Date],iif (sample.invoicetype=1,'CASH','CREDIT') AS [Inv Type], party.pname as Party,format( sample.gross,'########0.00') as Gross   FROM sample LEFT JOIN party ON sample.pcode = party.pcode WHERE " & partycode & " " & " invdate between " & "#" & common.Fromdate & "# and #" & common.ToDate & "#  AND sample.invno LIKE '" & Pseries & "%' " & wqr & "  order by val(invno)"

        ElseIf P_Type = "Quotation" Then
            ' The amount column here is aliased InvType rather than Gross.
            sqlstr = "SELECT Quotation.invno as [Inv No], Quotation.invdate as [Inv Date],iif (Quotation.invoicetype=1,'CASH','CREDIT') AS [Inv Type], party.pname as Party, format(Quotation.gross,'########0.00')  AS InvType FROM Quotation LEFT JOIN party ON Quotation.pcode = party.pcode WHERE " & partycode & " " & " invdate between " & "#" & common.Fromdate & "# and #" & common.ToDate & "#  AND Quotation.invno LIKE '" & Pseries & "%' " & "order by invdate,invno"

        ElseIf P_Type = "Transfer In" Then
            sqlstr = "SELECT transferin.SNO as [Inv No], transferin.sdate as [Inv Date],iif (transferin.invoicetype=1,'CASH','CREDIT') AS [Inv Type], party.pname as Party,  format(transferin.gross,'########0.00') as Gross FROM transferin LEFT JOIN party ON transferin.pcode = party.pcode WHERE " & partycode & " " & "transferin.sdate between #" & common.Fromdate & "# and #" & common.ToDate & "# order by autoinc"


        ElseIf P_Type = "Money" Then
            ' There is one row per credit detail line, so a receipt with two Cr lines appears
            ' twice with the same number, each with its own amount.
            sqlstr = "SELECT money.mno as [Inv No], money.mdate as [Inv Date],party.pname AS Party, format(moneydetail.cramount,'########0.00') AS Gross FROM ([money]LEFT JOIN moneydetail ON money.mno = moneydetail.mno) LEFT JOIN party ON moneydetail.pcode = party.pcode WHERE moneydetail.acctype='Cr' and  money.mdate between #" & common.Fromdate & "# and #" & common.ToDate & "# " & wsp & " ORDER BY money.autoinc"
        ElseIf P_Type = "Voucher" Then
            ' Vouchers list their debit detail lines, one row per Dr line, filtered only by date.
            sqlstr = "SELECT voucher.mno as [Inv No], voucher.mdate as [Inv Date],party.pname AS Party, format(voucherdetail.dramount,'########0.00') AS Gross FROM (voucher LEFT JOIN voucherdetail ON voucher.mno = voucherdetail.mno) LEFT JOIN party ON voucherdetail.pcode = party.pcode where voucherdetail.acctype='Dr' and voucher.mdate between #" & common.Fromdate & "# and #" & common.ToDate & "# order by voucher.autoinc"

        ElseIf P_Type = "Journal" Then
            ' Journals likewise list one row per debit detail line.
            sqlstr = "SELECT journal.mno as [Inv No], journal.mdate as [Inv Date],party.pname AS Party, format(dramount,'########0.00') AS Gross FROM (journal LEFT JOIN journaldetail ON journal.mno = journaldetail.mno) LEFT JOIN party ON journaldetail.pcode = party.pcode where journaldetail.acctype='Dr' and journal.mdate between #" & common.Fromdate & "# and #" & common.ToDate & "#  order by journal.autoinc"

        ElseIf P_Type = "Challan" Then
            ' Challans use the same filters as a company-less sale, including the time window.
            sqlstr = "SELECT pack.invno as [Inv No], pack.invdate as [Inv Date],iif (pack.invoicetype=1,'CASH','CREDIT') AS [Inv Type], party.pname as Party,format(pack.gross,'########0.00') as Gross  FROM (pack LEFT JOIN party ON pack.pcode = party.pcode) LEFT JOIN district ON party.partydistrict = district.districtno WHERE " & partycode & " invno like '" & Pseries & "%' and invdate between #" & common.Fromdate & "# and #" & common.ToDate & "#  " & wsp & "" & wqr & " " & whtime & " order by autoinc"

        ElseIf P_Type = "Order In" Then
            ' date is bracketed because it is a reserved word in Access SQL.
            sqlstr = "SELECT OrderIn.sno as [Inv No], OrderIn.[date] as [Inv Date], party.pname as Party, format(OrderIn.gross,'########0.00') as Gross FROM (OrderIn LEFT JOIN party ON OrderIn.pcode = party.pcode) LEFT JOIN district ON party.partydistrict = district.districtno WHERE " & partycode & " [date] between #" & common.Fromdate & "# and #" & common.ToDate & "#  " & wsp & "" & wqr & " order by sno"
        ElseIf P_Type = "CompOrder" Then
            sqlstr = "SELECT companyorder.sno as [Inv No], companyorder.[date] as [Inv Date], party.pname as Party,format( companyorder.gross,'########0.00') as Gross FROM (companyorder LEFT JOIN party ON companyorder.pcode = party.pcode) LEFT JOIN district ON party.partydistrict = district.districtno WHERE " & partycode & " [date] between #" & common.Fromdate & "# and #" & common.ToDate & "#  " & wsp & "" & wqr & " order by sno"
        ElseIf P_Type = "PChallan" Then
            sqlstr = "SELECT challan.sno as [Inv No], challan.sdate as [Inv Date],iif (challan.invoicetype=1,'CASH','CREDIT') AS [Inv Type], party.pname as Party, format(challan.gross,'########0.00') as Gross  FROM (challan LEFT JOIN party ON challan.pcode = party.pcode) LEFT JOIN district ON party.partydistrict = district.districtno WHERE " & partycode & " sdate between #" & common.Fromdate & "# and #" & common.ToDate & "#  order by autoinc"

        ElseIf P_Type = "RIn" Then
            ' Replacement-in records are filtered by party, date and district.
            sqlstr = "SELECT replacein.creditno as [Inv No], replacein.creditdate as [Inv Date], party.pname as Party, format(replacein.gross,'########0.00') as Gross  FROM (replacein LEFT JOIN party ON replacein.pcode = party.pcode) LEFT JOIN district ON party.partydistrict = district.districtno WHERE " & partycode & " creditdate between #" & common.Fromdate & "# and #" & common.ToDate & "# " & wqr & " order by creditno"

        ElseIf P_Type = "ROut" Then
            sqlstr = "SELECT replaceout.invno as [Inv No], replaceout.invdate as [Inv Date],iif (replaceout.invoicetype=1,'CASH','CREDIT') AS [Inv Type], party.pname as Party, format(replaceout.gross,'########0.00') as Gross FROM (replaceout LEFT JOIN party ON replaceout.pcode = party.pcode) LEFT JOIN district ON party.partydistrict = district.districtno WHERE " & partycode & " invdate between #" & common.Fromdate & "# and #" & common.ToDate & "# " & wqr & " order by invno"

        ElseIf P_Type = "SShortage" Then
            ' This and the other stock-adjustment queries return only three columns and no party,
            ' so the grid takes the five-column layout only if it holds two columns of its own.
            sqlstr = "SELECT invno as [Inv No],invdate as [Inv Date],format(gross,'########0.00') as Gross FROM shortage WHERE invdate BETWEEN #" & common.Fromdate & "# AND # " & common.ToDate & "# order by invno"
        ElseIf P_Type = "SSurplus" Then
            sqlstr = "SELECT invno as [Inv No],invdate as [Inv Date],format(gross,'########0.00') as Gross FROM surplus WHERE invdate BETWEEN #" & common.Fromdate & "# AND # " & common.ToDate & "# order by invno"
        ElseIf P_Type = "GodownBreakage" Then
            sqlstr = "SELECT invno as [Inv No],invdate as [Inv Date],format(gross,'########0.00') as Gross FROM breakage WHERE invdate BETWEEN #" & common.Fromdate & "# AND # " & common.ToDate & "# order by invno"
        ElseIf P_Type = "MVoucher" Then
            ' pcode acts as a lower bound here instead of an exact match. With the default 0,
            ' every party with a positive code is kept.
            sqlstr = "SELECT Mjournal.mno as [Inv No], Mjournal.mdate as [Inv Date],party.pname AS Party, format(Mjournaldetail.dramount,'########0.00') AS Gross  FROM (Mjournal LEFT JOIN Mjournaldetail ON Mjournal.mno = Mjournaldetail.mno) LEFT JOIN party ON Mjournaldetail.pcode = party.pcode where party.pcode >" & pcode & " and Mjournaldetail.acctype='Dr' and Mjournal.mdate between #" & common.Fromdate & "# and #" & common.ToDate & "# order by Mjournal.autoinc"
        ElseIf P_Type = "stockhold" Then
            sqlstr = "SELECT invno as [Inv No],invdate as [Inv Date],format(gross,'########0.00') as Gross FROM hold WHERE invdate BETWEEN #" & common.Fromdate & "# AND # " & common.ToDate & "# order by invno"
        ElseIf P_Type = "Stock Release" Then
            sqlstr = "SELECT invno as [Inv No],invdate as [Inv Date],format(gross,'########0.00') as Gross FROM release WHERE invdate BETWEEN #" & common.Fromdate & "# AND # " & common.ToDate & "# order by invno"
        ElseIf P_Type = "stocktransfer" Then
            ' The date is formatted as text in the query, so this column shows dd/MM/yy and sorts
            ' as a string.
            sqlstr = "SELECT TransferNo as [Transfer No],format(Sdate,'dd/MM/yy') as [Date],FromGno as [From Godown],ToGno as [To Godown] FROM stocktransfer WHERE Sdate BETWEEN #" & common.Fromdate & "# AND # " & common.ToDate & "# order by TransferNo"
        ElseIf P_Type = "lorryentry" Then
            ' Lorry entries are listed by serial number with their item counts.
            sqlstr = "Select sno,format(Sdate,'dd/MM/yy') as [Date],noofItems as [No Of Items] From LR WHERE Sdate BETWEEN #" & common.Fromdate & "# AND # " & common.ToDate & "# order by sno"
        End If
        ' A Nothing sqlstr compares equal to an empty string in Visual Basic, so an unknown P_Type
        ' ends here with the grid already cleared.
        If sqlstr = "" Then Exit Sub
        DataGridView1.DataSource = Nothing
        DataGridView1.Rows.Clear()

        Dim da As OleDb.OleDbDataAdapter
        ' Fill opens Olecnn itself when it is closed and closes it again afterwards.
        da = New OleDb.OleDbDataAdapter(sqlstr, Olecnn)
        Dim dtab As New DataTable
        da.Fill(dtab)
        Dim c As Integer = 0
        ' Both labels show the same count, including zero when the query fails or matches nothing.
        Label3.Text = "No Of Record : " & dtab.Rows.Count
        lblTotRec.Text = "Total Record(s): " & dtab.Rows.Count.ToString()
        ' Layout runs only when there are rows, because columns exist only after binding.
        If dtab.Rows.Count > 0 Then
            DataGridView1.DataSource = dtab
            c = 0
            ' Column 0 is kept narrow and is never made read-only below. Index 1 gets no width and
            ' is skipped by the c + 2 step.
            DataGridView1.Columns(c).Width = 30

            c = c + 2
            DataGridView1.Columns(c).Width = 70

            c = c + 1
            DataGridView1.Columns(c).Width = 80

            c = c + 1
            ' The count decides the layout. With 5 columns only indices 0, 2 and 3 get widths and
            ' 1 to 3 are locked. With 6, index 4 gets 177 and index 5 gets 70, right-aligned, and
            ' 1 to 4 are locked. With 7, index 4 gets 75, 5 gets 177 and 6 gets 70, and 1 to 5 are
            ' locked.
            If DataGridView1.Columns.Count = 5 Then
                DataGridView1.Columns(1).ReadOnly = True
                DataGridView1.Columns(2).ReadOnly = True
                DataGridView1.Columns(3).ReadOnly = True
            Else
                ' The extra 75-wide column exists only when the grid has more than six columns.
                If DataGridView1.Columns.Count > 6 Then
                    DataGridView1.Columns(c).Width = 75
                    c = c + 1
                End If

                DataGridView1.Columns(c).Width = 177
                c = c + 1

                DataGridView1.Columns(c).Width = 70
                ' The last sized column holds the amount, so both its cells and its header are
                ' right-aligned.
                DataGridView1.Columns(c).DefaultCellStyle.Alignment = DataGridViewContentAlignment.BottomRight
                DataGridView1.Columns(c).HeaderCell.Style.Alignment = DataGridViewContentAlignment.BottomRight

                ' The index is reset so the read-only pass walks the same columns from index 1.
                c = 1

                DataGridView1.Columns(c).ReadOnly = True
                c = c + 1
                DataGridView1.Columns(c).ReadOnly = True
                c = c + 1
                If DataGridView1.Columns.Count > 6 Then
                    DataGridView1.Columns(c).ReadOnly = True
                    c = c + 1
                End If
                DataGridView1.Columns(c).ReadOnly = True
                c = c + 1
                DataGridView1.Columns(c).ReadOnly = True
            End If
            DataGridView1.Columns(0).Visible = True


            If rbSMS.Checked Then
                ' clmSMS is not produced by any query, so it must be a column defined on the grid
                ' itself. It is moved to the last display position without changing its index.
                DataGridView1.Columns("clmSMS").DisplayIndex = DataGridView1.Columns.Count - 1
            ElseIf rbMail.Checked Then
                ' Only the Sale queries return Email Id. For other kinds this lookup finds no
                ' column and the statement is skipped.
                DataGridView1.Columns("Email Id").Width = 175
            End If
        End If

    End Sub
End Class
