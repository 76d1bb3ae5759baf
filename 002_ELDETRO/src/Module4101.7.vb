' Builds and shows a statement of outstanding items for one party code. It reads unsettled opening
' balances, sales, packs, transfer-outs, credit notes, money receipts and journal lines from the
' OLE DB database and lists them in a five-column text table, followed by a net total. Each source
' is read into its own DataTable through an OleDbDataAdapter. Every source except opening balances
' is then filtered through its DefaultView to entries dated on or before the cut-off date taken
' from invDate. Debit-type items add their unpaid remainder to the total, credit notes and money
' receipts subtract it, and journal lines add a signed amount. The table is then bound to a grid
' on a modal pmsFrmFormInformations dialog owned by asFrm.
Imports System
Imports System.Data
Imports System.Data.OleDb
Imports System.Windows.Forms
Imports PMSWNET.pms
Partial Module Module4101
    Public Sub AgeOutPartyForALL(ByVal asFrm As Object, ByVal PartyName As String, ByVal pcode As Integer, ByVal invDate As String)
        ' With error trapping set to resume, any failing statement is skipped and the next one
        ' runs, so an empty company or parameter table or an unparsable invDate leaves the
        ' affected value or cell unset instead of stopping the report.
        On Error Resume Next
        Dim tdb, tcr, tds, tcs, tBalance As Double
        Dim mpartyname = String.Empty
        Dim AsOnDate As Date, tAgeOutDate As Date
        Dim acno As Integer = pcode
        Dim xTotalBalnce As Double
        Dim dtParty As New DataTable
        Dim sSql As String = String.Empty
        Dim cmd As OleDbDataAdapter = New OleDbDataAdapter
        sSql = "Select * from [company]"
        cmd = New OleDbDataAdapter(sSql, ADOStrcnn)
        cmd.Fill(dtParty)
        cmd.Dispose()
        ' cdt1 and cdt2 are not declared in this method, so these assignments persist after the
        ' call; cdt1 takes the year start from the first company row.
        cdt1 = dtParty.Rows(0)("yearfrom")
        ' Formatting to dd/MM/yyyy and parsing back drops any time of day, giving a midnight
        ' cut-off; the re-parse relies on the current culture reading the day before the month.
        cdt2 = CDate(Format(CDate(invDate), "dd/MM/yyyy"))
        Dim DS As New DataSet
        DS.Tables.Clear()
        Dim dt As New DataTable
        Dim dtParameter As New DataTable
        sSql = "select * from parameter"
        cmd = New OleDbDataAdapter(sSql, ADOStrcnn)
        cmd.Fill(dtParameter)
        ' Only 'Distribution' opening rows that are not fully paid are read, and later they are
        ' listed without any date cut-off. Every query aliases its columns to invno, invdate,
        ' gross, paid and remarks so the loops below can read each source by the same names.
        sSql = "select no1 as invno, [date] as invdate, dramount as gross, paid, narration as remarks from openingbalance where paid < dramount and type = 'Distribution' and pcode = " & acno.ToString.Trim & " order by [no1],date"
        Dim dtOPenning As New DataTable
        dtOPenning.Clear()
        dtOPenning.TableName = "dtOpening"
        cmd = New OleDbDataAdapter(sSql, ADOStrcnn)
        cmd.Fill(dtOPenning)
        DS.Tables.Add(dtOPenning)

        sSql = "select invno, invdate, gross, paid, remarks from sale where paid < gross  and pcode = " & acno.ToString.Trim & " order by [invdate],[invno]"
        Dim dtsale As New DataTable
        dtsale.Clear()
        dtsale.TableName = "dtSale"
        cmd.Dispose()
        cmd = New OleDbDataAdapter(sSql, ADOStrcnn)
        cmd.Fill(dtsale)
        DS.Tables.Add(dtsale)

        ' Credit notes use paid <> gross, so overpaid notes are fetched too; for one with gross
        ' 100 and paid 120 the due shows 20.00 and the balance rises by 20.
        sSql = "select creditno as invno, creditdate as invdate, gross, paid, remarks from credit where paid <> gross and pcode = " & acno.ToString.Trim & " order by [creditdate],[creditno]"
        Dim dtCredit As New DataTable
        dtCredit.Clear()
        dtCredit.TableName = "dtCredit"
        cmd.Dispose()
        cmd = New OleDbDataAdapter(sSql, ADOStrcnn)
        cmd.Fill(dtCredit)
        DS.Tables.Add(dtCredit)

        sSql = "select invno, invdate, gross, paid, remarks from transferout where paid < gross and pcode = " & acno.ToString.Trim & " Order by [invdate],[invno]"
        Dim dttransferout As New DataTable
        dttransferout.Clear()
        dttransferout.TableName = "dtTransferout"
        cmd.Dispose()
        cmd = New OleDbDataAdapter(sSql, ADOStrcnn)
        cmd.Fill(dttransferout)
        DS.Tables.Add(dttransferout)

        ' Only credit-side money lines (acctype 'Cr') are read; their narration sits on the money
        ' header table, which is loaded next in full and matched by mno later.
        sSql = "select mno as invno, mdate as invdate, cramount as gross, paid, '' as remarks from moneydetail where paid < cramount and pcode = " & acno.ToString.Trim & " and acctypE='Cr' order by [mdate],[mno]"
        Dim dtMoney As New DataTable
        dtMoney.Clear()
        dtMoney.TableName = "dtMoney"
        cmd.Dispose()
        cmd = New OleDbDataAdapter(sSql, ADOStrcnn)
        cmd.Fill(dtMoney)
        DS.Tables.Add(dtMoney)
        sSql = "select mno, narration from [money] "
        Dim dtMoneyMain As New DataTable
        dtMoneyMain.Clear()
        dtMoneyMain.TableName = "dtMoneyMain"
        cmd.Dispose()
        cmd = New OleDbDataAdapter(sSql, ADOStrcnn)
        cmd.Fill(dtMoneyMain)

        ' A journal line qualifies if paid is below either its debit or its credit amount;
        ' dramount is kept so that a line with no credit amount can still be shown by its debit.
        sSql = "select mno as invno, mdate as invdate, cramount as gross, paid, '' as remarks, dramount as dramount from journaldetail where (paid < dramount or paid < cramount) and pcode = " & acno.ToString.Trim & " order by [mdate],[mno]"
        Dim dtJournal As New DataTable
        dtJournal.Clear()
        dtJournal.TableName = "dtJournal"
        cmd.Dispose()
        cmd = New OleDbDataAdapter(sSql, ADOStrcnn)
        cmd.Fill(dtJournal)
        DS.Tables.Add(dtJournal)
        sSql = "select mno, narration from [journal] "
        Dim dtJournalMain As New DataTable
        dtJournalMain.Clear()
        dtJournalMain.TableName = "dtJournalMain"
        cmd.Dispose()
        cmd = New OleDbDataAdapter(sSql, ADOStrcnn)
        cmd.Fill(dtJournalMain)
        ' Pack entries already converted are excluded.
        sSql = "select invno, invdate, gross, paid, remarks, 0 as dramount from pack where convert = false and  paid < gross  and pcode = " & acno.ToString.Trim & " order by [invdate],[invno]"
        Dim dtPack As New DataTable
        dtPack.Clear()
        dtPack.TableName = "dtPack"
        cmd.Dispose()
        cmd = New OleDbDataAdapter(sSql, ADOStrcnn)
        cmd.Fill(dtPack)
        DS.Tables.Add(dtPack)

        dt.Clear()
        dt = New DataTable
        ' All five columns hold strings, so amounts and dates are stored preformatted;
        ' "########0.00" gives two decimals and no thousands separators, e.g. 1234.5 becomes
        ' 1234.50.
        dt.Columns.Add(New DataColumn("No.", GetType(String)))
        dt.Columns.Add(New DataColumn("Bill Amt.", GetType(String)))
        dt.Columns.Add(New DataColumn("Bill Date", GetType(String)))
        dt.Columns.Add(New DataColumn("Due Amt.", GetType(String)))
        dt.Columns.Add(New DataColumn("Narration", GetType(String)))
        AsOnDate = cdt1
        tBalance = 0
        xTotalBalnce = ReturnBalance(acno, cdt2.AddDays(1), 1, 1, Nothing, Nothing)
        Dim i As Integer
        Dim m As Integer
        Dim dr As DataRow
        Dim drv As DataView
        i = 0
        m = 0
        ' Each opening entry adds gross minus paid to tBalance; gross 500 and paid 200 give a due
        ' of 300.00.
        For Each dr2 As DataRow In dtOPenning.Rows
            dr = dt.NewRow
            dt.Rows.Add(dr)
            dr(0) = "Opn. - " & dr2("invno").ToString
            dr(1) = Format(dr2("gross"), "########0.00")
            dr(2) = Format(dr2("invdate"), "dd/MM/yyyy")
            dr(3) = Format(dr2("gross") - dr2("paid"), "########0.00")
            tBalance += dr2("gross") - dr2("paid")
            dr(4) = dr2("remarks").ToString
            If dr2("invno").ToString.Length > i Then
                i = dr2("invno").ToString.Length
            End If
            If dr2("remarks").ToString.Length > m Then
                m = dr2("remarks").ToString.Length
            End If
        Next
        drv = New DataView
        drv = dtsale.DefaultView
        ' DataView filter expressions need date literals between # signs in month/day/year order,
        ' which is why cdt2 is formatted MM/dd/yyyy here while display uses dd/MM/yyyy; the
        ' comparison includes the cut-off day.
        drv.RowFilter = "invdate<=#" & Format(cdt2, "MM/dd/yyyy") & "#"
        drv.Sort = "invdate asc"
        For r As Integer = 0 To drv.Count - 1
            dr = dt.NewRow
            dt.Rows.Add(dr)
            ' The sale label prefix is the first parameter row's SALEREPORTWORD when that is
            ' non-empty; otherwise the fixed "SALE-" is used.
            If dtParameter.Rows(0)("SALEREPORTWORD").ToString.Length > 0 Then
                dr(0) = dtParameter.Rows(0)("SALEREPORTWORD").ToString & "-" & drv(r)("invno").ToString.Trim
            Else
                dr(0) = "SALE-" & drv(r)("invno").ToString.Trim
            End If
            dr(1) = Format(Val(drv(r)("gross").ToString), "########0.00")
            dr(2) = Format(drv(r)("invdate"), "dd/MM/yyyy")
            dr(3) = Format(drv(r)("gross") - drv(r)("paid"), "########0.00")
            tBalance += drv(r)("gross") - drv(r)("paid")
            dr(4) = drv(r)("remarks").ToString
            If dr(0).ToString.Length > i Then
                i = dr(0).ToString.Length
            End If
            If dr(4).ToString.Length > m Then
                m = dr(4).ToString.Length
            End If
        Next
        drv.Dispose()
        drv = New DataView
        drv = dtPack.DefaultView
        drv.RowFilter = "invdate<=#" & Format(cdt2, "MM/dd/yyyy") & "#"
        drv.Sort = "invdate asc"
        For r As Integer = 0 To drv.Count - 1
            dr = dt.NewRow
            dt.Rows.Add(dr)
            dr(0) = "PACK-" & drv(r)("invno").ToString.Trim
            dr(1) = Format(drv(r)("gross"), "########0.00")
            dr(2) = Format(drv(r)("invdate"), "dd/MM/yyyy")
            dr(3) = Format(drv(r)("gross") - drv(r)("paid"), "########0.00")
            tBalance += drv(r)("gross") - drv(r)("paid")
            dr(4) = drv(r)("remarks")
            If dr(0).ToString.Length > i Then
                i = dr(0).ToString.Length
            End If
            If dr(4).ToString.Length > m Then
                m = dr(4).ToString.Length
            End If
        Next
        drv.Dispose()
        drv = New DataView
        drv = dttransferout.DefaultView
        drv.RowFilter = "invdate<=#" & Format(cdt2, "MM/dd/yyyy") & "#"
        drv.Sort = "invdate asc"
        For r As Integer = 0 To drv.Count - 1
            dr = dt.NewRow
            dt.Rows.Add(dr)
            ' The transfer-out prefix is taken from toutreportword with no fallback text.
            dr(0) = dtParameter.Rows(0)("toutreportword") & " - " & drv(r)("invno").ToString.Trim
            dr(1) = Format(drv(r)("gross"), "########0.00")
            dr(2) = Format(drv(r)("invdate"), "dd/MM/yyyy")
            dr(3) = Format(drv(r)("gross") - drv(r)("paid"), "########0.00")
            tBalance += drv(r)("gross") - drv(r)("paid")
            dr(4) = drv(r)("remarks").ToString
            If dr(0).ToString.Length > i Then
                i = dr(0).ToString.Length
            End If
            If dr(4).ToString.Length > m Then
                m = dr(4).ToString.Length
            End If
        Next
        drv.Dispose()
        drv = New DataView
        drv = dtCredit.DefaultView
        drv.RowFilter = "invdate<=#" & Format(cdt2, "MM/dd/yyyy") & "#"
        drv.Sort = "invdate asc"
        For r As Integer = 0 To drv.Count - 1
            dr = dt.NewRow
            dt.Rows.Add(dr)
            dr(0) = "Credit - " & drv(r)("invno").ToString.Trim
            dr(1) = Format(drv(r)("gross"), "########0.00")
            dr(2) = Format(drv(r)("invdate"), "dd/MM/yyyy")
            ' Credit dues are shown negated and subtracted from the total; gross 250 and paid 50
            ' display -200.00 and lower tBalance by 200.
            dr(3) = Format((drv(r)("gross") - drv(r)("paid")) * -1, "########0.00")
            tBalance -= drv(r)("gross") - drv(r)("paid")
            dr(4) = drv(r)("remarks").ToString.Trim
            If dr(0).ToString.Length > i Then
                i = dr(0).ToString.Length
            End If
            If dr(4).ToString.Length > m Then
                m = dr(4).ToString.Length
            End If
        Next
        drv.Dispose()
        drv = New DataView
        drv = dtMoney.DefaultView
        drv.RowFilter = "invdate<=#" & Format(cdt2, "MM/dd/yyyy") & "#"
        drv.Sort = "invdate asc"
        For r As Integer = 0 To drv.Count - 1
            dr = dt.NewRow
            dt.Rows.Add(dr)
            dr(0) = "Money - " & drv(r)("invno").ToString
            dr(1) = Format(drv(r)("gross"), "########0.00")
            dr(2) = Format(drv(r)("invdate"), "dd/MM/yyyy")
            dr(3) = Format((drv(r)("gross") - drv(r)("paid")) * -1, "########0.00")
            tBalance -= drv(r)("gross") - drv(r)("paid")
            ' The narration comes from the first money header whose mno matches the line's number;
            ' if there is no match, the cell is left empty.
            Dim drr() As DataRow = dtMoneyMain.Select("mno='" & drv(r)("invno") & "'")
            If drr.Length > 0 Then
                dr(4) = drr(0)("narration").ToString
            Else
                dr(4) = ""
            End If
            If dr(0).ToString.Length > i Then
                i = dr(0).ToString.Length
            End If
            If dr(4).ToString.Length > m Then
                m = dr(4).ToString.Length
            End If
        Next
        drv.Dispose()
        drv = New DataView
        drv = dtJournal.DefaultView
        drv.RowFilter = "invdate<=#" & Format(cdt2, "MM/dd/yyyy") & "#"
        drv.Sort = "invdate asc"
        For kr As Integer = 0 To drv.Count - 1
            dr = dt.NewRow
            dt.Rows.Add(dr)
            dr(2) = Format(drv(kr)("invdate"), "dd/MM/yyyy")
            dr(0) = "Journal - " & drv(kr)("invno")
            Dim txGross As Double
            ' The sign depends on which side carries the amount. A cramount above zero is shown
            ' and totalled as a negative: cramount 300 gives -300.00, with a "Journal - " prefix
            ' in Bill Amt. Otherwise dramount is used as a positive. Paid is not subtracted, so
            ' the due equals the full amount.
            If Val(drv(kr)("gross").ToString) > 0 Then
                txGross = CDbl(drv(kr)("gross") * -1)
                dr(1) = "Journal - " & Format(txGross, "########0.00")
            Else
                txGross = CDbl(drv(kr)("dramount"))
                dr(1) = Format(txGross, "########0.00")
            End If
            Dim tBal As Double = tds + txGross
            dr(3) = Format(txGross, "########0.00")
            tBalance += txGross
            Dim drr() As DataRow = dtJournalMain.Select("mno='" & drv(kr)("invno") & "'")
            If drr.Length > 0 Then
                dr(4) = drr(0)("narration").ToString
            Else
                dr(4) = ""
            End If
            If dr(0).ToString.Length > i Then
                i = dr(0).ToString.Length
            End If
            If dr(4).ToString.Length > m Then
                m = dr(4).ToString.Length
            End If
        Next
        AsOnDate = AsOnDate.AddDays(1)
        ' Three rows close the table: a blank spacer, a row holding only the net balance in Due
        ' Amt., and another blank row. For a sale due of 600, a credit due of -200 and a journal
        ' amount of -300, the total shows 100.00.
        dr = dt.NewRow
        dt.Rows.Add(dr)
        dr = dt.NewRow
        dt.Rows.Add(dr)
        dr(3) = Format(tBalance, "########0.00")
        dr = dt.NewRow
        dt.Rows.Add(dr)
        dtOPenning.Dispose()
        dtsale.Dispose()
        dtCredit.Dispose()
        dttransferout.Dispose()
        dtMoney.Dispose()
        dtJournal.Dispose()
        dtPack.Dispose()
        cmd.Dispose()
        If dt.Rows.Count > 0 Then
            Dim objForm As New pmsFrmFormInformations
            objForm.DG.DataSource = Nothing
            objForm.DG.Rows.Clear()
            ' Clearing DataSource and rows first removes whatever the grid held before the new
            ' table is bound. The column indexes below follow the order the columns were added, so
            ' 4 is Narration and 1 and 3 are the amount columns.
            objForm.DG.DataSource = dt
            objForm.DG.Columns(4).Width = 200
            objForm.DG.Columns(1).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            objForm.DG.Columns(3).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            objForm.Text = "Details of " & PartyName
            ' The record count leaves out the three closing rows.
            objForm.tssMsg.Text = "Total Records: " & (dt.Rows.Count - 3).ToString
            ' The dialog is shown modally with asFrm as owner, so this call returns only after it
            ' closes.
            objForm.ShowDialog(asFrm)
        End If
    End Sub
End Module
