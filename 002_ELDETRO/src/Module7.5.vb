' Builds an outstanding-bills statement for one party, up to a chosen date, and shows it in a grid
' dialog. AgeOutPartyForWhole reads the party code from the calling form and loads unsettled rows
' from the opening-balance, sale, credit, transfer-out, money, journal and pack tables. Every
' ledger except the opening balances is then filtered to dates on or before the cut-off date in
' Text6. Each kept row is added to one report table with a type prefix, and its outstanding amount
' goes into a running net total: sale, pack and transfer-out amounts add, credit and money amounts
' subtract. The total goes into a footer row, and the table is shown in a pmsFrmFormInformations
' dialog owned by the calling form.
Imports ELDETRO.Common
Imports ELDETRO.Pms
Imports ELDETRO.PmsDataBaseClass
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports ELDETRO.M6
Imports System.Data.Common

Partial Module Module7

    Public Sub AgeOutPartyForWhole(ByRef asFrm As Object)
        ' Any runtime error is skipped and execution carries on at the next line, so a bad date, a
        ' missing column or an empty table leaves blank or partial report rows instead of stopping
        ' the routine.
        On Error Resume Next
        Dim dOld As Double
        Dim RecInV As Double
        Dim dPaidAmt As Double
        Dim stPartyName As String
        stPartyName = asFrm.TextParty.Text

        ' An empty party box ends the routine before any database work, so no dialog opens.
        If stPartyName = "" Then Exit Sub
        Dim cnt As Integer
        ' The party code is the number after the last space. For "ABC Traders 45", LastIndexOf("
        ' ") is 11, so mm is 12 and Val("45") gives 45. With no space, mm is 0 and the whole text
        ' goes to Val. mm is used again for the dialog title.
        mm = stPartyName.LastIndexOf(" ") + 1
        cnt = Val(stPartyName.Substring(mm))

        Dim dtFin As Date
        Dim dtToDate As DateTime
        Dim staccno As String
        Dim Balan As Double

        Dim dtClientName As New DataTable()
        staccno = ""


        Dim da As New OleDbDataAdapter
        staccno = "Select * from [company]"
        da = New OleDbDataAdapter(staccno, ADOStrcnn)
        da.Fill(dtClientName)
        da.Dispose()
        ' cdt1 comes from the first company row's yearfrom. cdt2 is the cut-off date typed in
        ' Text6, and it bounds every filtered ledger below.
        cdt1 = dtClientName.Rows(0)("yearfrom")
        cdt2 = Format(CDate(asFrm.Text6.Text), "dd/MM/yyyy")

        Dim ds As New DataSet()
        ds.Tables.Clear()
        Dim dt As DataTable = New DataTable() ''Dataset set to dtparam-2019/2020
        Dim dtparam As DataTable = New DataTable() ''Dataset set to dtparam-2019/2020
        staccno = "select * from parameter"
        da = New OleDbDataAdapter(staccno, ADOStrcnn)
        ' Only the first parameter row is read later, for the sale and transfer-out prefix words.
        da.Fill(dtparam)

        Dim i As Integer

        ''--- Load Opening Balance 
        staccno = "select no1 as invno, [date] as invdate, dramount as gross, paid, narration as remarks from openingbalance where paid < dramount and type = 'Distribution' and pcode = " & cnt.ToString.Trim & " order by [no1],date"
        Dim dtOpening As New DataTable ''Dataset set to ds-2019/2020
        dtOpening.Clear()
        dtOpening.TableName = "dtOpening"
        ' The opening-balance query keeps only 'Distribution' rows for this party whose paid is
        ' below dramount, renaming the columns to invno, invdate, gross, paid and remarks so the
        ' loops below can share one layout.
        da = New OleDbDataAdapter(staccno, ADOStrcnn)
        da.Fill(dtOpening)
        ds.Tables.Add(dtOpening)


        ''--- Load Sale Ledger 
        staccno = "select invno, invdate, gross, paid, remarks from sale where paid < gross  and pcode = " & cnt.ToString.Trim & " order by [invdate],[invno]"
        Dim dtSale As New DataTable ''Dataset set to ds-2019/2020
        dtSale.Clear()
        dtSale.TableName = "dtSale"
        da.Dispose()

        ' Sale rows are read only while paid is below gross, so fully paid bills never reach the
        ' report.
        da = New OleDbDataAdapter(staccno, ADOStrcnn)
        da.Fill(dtSale)
        ds.Tables.Add(dtSale)

        ''--- Load Credit Ledger 
        staccno = "select creditno as invno, creditdate as invdate, gross, paid, remarks from credit where paid <> gross and pcode = " & cnt.ToString.Trim & " order by [creditdate],[creditno]"
        Dim dtCredit As New DataTable ''Dataset set to ds-2019/2020
        dtCredit.Clear()
        dtCredit.TableName = "dtCredit"
        da.Dispose()
        ' The credit query uses paid <> gross rather than <, so over-settled credits are also
        ' loaded.
        da = New OleDbDataAdapter(staccno, ADOStrcnn)
        da.Fill(dtCredit)
        ds.Tables.Add(dtCredit)

        ''--- Load Transfer-Out Ledger 
        staccno = "select invno, invdate, gross, paid, remarks from transferout where paid < gross and pcode = " & cnt.ToString.Trim & " Order by [invdate],[invno]"
        Dim dtTransferout As New DataTable ''Dataset set to ds-2019/2020
        dtTransferout.Clear()
        dtTransferout.TableName = "dtTransferout"
        da.Dispose()
        da = New OleDbDataAdapter(staccno, ADOStrcnn)
        da.Fill(dtTransferout)
        ds.Tables.Add(dtTransferout)

        ''--- Load Money Ledger 
        staccno = "select mno as invno, mdate as invdate, cramount as gross, paid, '' as remarks from moneydetail where paid < cramount and pcode = " & cnt.ToString.Trim & " and acctypE='Cr' order by [mdate],[mno]"
        Dim dtMoney As New DataTable ''Dataset set to ds-2019/2020
        dtMoney.Clear()
        dtMoney.TableName = "dtMoney"
        da.Dispose()
        ' Only 'Cr' money-detail lines for this party are read, with cramount standing in as
        ' gross.
        da = New OleDbDataAdapter(staccno, ADOStrcnn)
        da.Fill(dtMoney)
        ds.Tables.Add(dtMoney)

        ''--- Load seleected voucher-types in the money table 
        staccno = "select mno, narration from [money] "
        Dim dtMoneyMain As New DataTable ''Dataset set to ds-2019/2020
        dtMoneyMain.Clear()
        dtMoneyMain.TableName = "dtMoneyMain"
        da.Dispose()
        da = New OleDbDataAdapter(staccno, ADOStrcnn)
        ' Voucher headers are loaded for every money voucher, not just this party's. They serve
        ' only as a narration lookup keyed on mno and are not added to ds.
        da.Fill(dtMoneyMain)

        ''--- Load Journal Ledger 
        staccno = "select mno as invno, mdate as invdate, cramount as gross, paid, '' as remarks, dramount as dramount from journaldetail where (paid < dramount or paid < cramount) and pcode = " & cnt.ToString.Trim & " order by [mdate],[mno]"
        Dim dtJournal As New DataTable ''Dataset set to ds-2019/2020
        dtJournal.Clear()
        dtJournal.TableName = "dtJournal"
        da.Dispose()
        ' A journal line is kept if either side is unsettled. Both cramount (as gross) and
        ' dramount are read, because the loop picks one of them per line.
        da = New OleDbDataAdapter(staccno, ADOStrcnn)
        da.Fill(dtJournal)
        ds.Tables.Add(dtJournal)

        ''--- Load seleected voucher-types in the journal table 
        staccno = "select mno, narration from [journal] "
        Dim dtJournalMain As New DataTable ''Dataset set to ds-2019/2020
        dtJournalMain.Clear()
        dtJournalMain.TableName = "dtJournalMain"
        da.Dispose()
        da = New OleDbDataAdapter(staccno, ADOStrcnn)
        da.Fill(dtJournalMain)


        ''--- Load Pack Ledger 
        staccno = "select invno, invdate, gross, paid, remarks, 0 as dramount from pack where convert = false and  paid < gross  and pcode = " & cnt.ToString.Trim & " order by [invdate],[invno]"
        Dim dtPack As New DataTable ''Dataset set to ds-2019/2020
        dtPack.Clear()
        dtPack.TableName = "dtPack"
        da.Dispose()
        ' Pack rows flagged as converted are skipped. The 0 dramount column only mirrors the
        ' journal layout.
        da = New OleDbDataAdapter(staccno, ADOStrcnn)
        da.Fill(dtPack)
        ds.Tables.Add(dtPack)


        Dim dtReport As New DataTable ''Dataset set to dtpack-2019/2020
        dtReport.Clear()
        dtReport = New DataTable
        ' Every report column is a string, so the amounts are stored as already-formatted text.
        dtReport.Columns.Add(New DataColumn("No.", GetType(String)))
        dtReport.Columns.Add(New DataColumn("Bill Amt.", GetType(String)))
        dtReport.Columns.Add(New DataColumn("Bill Date", GetType(String)))
        dtReport.Columns.Add(New DataColumn("Due Amt.", GetType(String)))
        dtReport.Columns.Add(New DataColumn("Narration", GetType(String)))
        dtToDate = cdt1

        dPaidAmt = 0

        Dim intNoMaxLength As Integer
        Dim intRemMaxLength As Integer

        Dim DR As DataRow
        dtFin = cdt2.AddDays(1)
        ' ReturnBalance receives the party code and the day after the cut-off date.
        Balan = ReturnBalance(cnt, dtFin, 1, 1, Nothing, Nothing)

        intNoMaxLength = 0
        intRemMaxLength = 0

        Dim row As DataRow
        ' Opening balances get no date filter, so every unsettled opening entry is listed whatever
        ' the cut-off.
        For Each row In dtOpening.Rows
            DR = dtReport.NewRow
            dtReport.Rows.Add(DR)
            DR(0) = "Opn. - " & row.Item("invno").ToString
            DR(1) = Format(row.Item("gross"), "########0.00")
            DR(2) = Format(row.Item("invdate"), "dd/MM/yyyy")
            ' The outstanding amount is gross minus paid. For gross 1000 and paid 400, Due shows
            ' 600.00 and the running total grows by 600.
            DR(3) = Format(row.Item("gross") - row.Item("paid"), "########0.00")
            dPaidAmt = dPaidAmt + (row.Item("gross") - row.Item("paid"))
            DR(4) = row.Item("remarks").ToString

            If row.Item("invno").ToString.Length > intNoMaxLength Then intNoMaxLength = row.Item("invno").ToString.Length
            If row.Item("remarks").ToString.Length > intRemMaxLength Then intRemMaxLength = row.Item("remarks").ToString.Length
        Next

        ''-- sale 
        Dim dv As New DataView
        dv = dtSale.DefaultView
        ' DataView filter expressions take date literals as #MM/dd/yyyy#, so a cut-off of 5 March
        ' 2020 becomes invdate<=#03/05/2020#, whatever display format is used elsewhere.
        dv.RowFilter = "invdate<=#" & Format(cdt2, "MM/dd/yyyy") & "#"
        dv.Sort = "invdate asc"
        Dim NoofRows As Integer = dv.Count - 1
        For i = 0 To NoofRows
            DR = dtReport.NewRow
            dtReport.Rows.Add(DR)
            ' A non-empty SALEREPORTWORD replaces the default prefix, giving for example
            ' "<word>-123". Otherwise the number reads "SALE-123".
            If dtparam.Rows(0).Item("SALEREPORTWORD").ToString.Length > 0 Then DR(0) = dtparam.Rows(0).Item("SALEREPORTWORD").ToString & "-" & dv.Item(i).Item("invno").ToString.Trim Else DR(0) = "SALE-" & dv.Item(i).Item("invno").ToString.Trim
            DR(1) = Format(Val(dv.Item(i).Item("gross").ToString), "########0.00")
            DR(2) = Format(dv.Item(i).Item("invdate"), "dd/MM/yyyy")
            DR(3) = Format(dv.Item(i).Item("gross") - dv.Item(i).Item("paid"), "########0.00")
            dPaidAmt = dPaidAmt + (dv.Item(i).Item("gross") - dv.Item(i).Item("paid"))
            DR(4) = dv.Item(i).Item("remarks").ToString

            ' The widest number and narration lengths are tracked across every ledger section.
            If DR(0).ToString.Length > intNoMaxLength Then intNoMaxLength = DR(0).ToString.Length
            If DR(4).ToString.Length > intRemMaxLength Then intRemMaxLength = DR(4).ToString.Length
        Next
        dv.Dispose()

        ''--- Pack 
        dv = New DataView
        dv = dtPack.DefaultView
        dv.RowFilter = "invdate<=#" & Format(cdt2, "MM/dd/yyyy") & "#"
        dv.Sort = "invdate asc"
        NoofRows = dv.Count - 1
        For i = 0 To NoofRows
            DR = dtReport.NewRow
            dtReport.Rows.Add(DR)
            DR(0) = "PACK-" & dv.Item(i).Item("invno").ToString.Trim
            DR(1) = Format(dv.Item(i).Item("gross"), "########0.00")
            DR(2) = Format(dv.Item(i).Item("invdate"), "dd/MM/yyyy")
            DR(3) = Format(dv.Item(i).Item("gross") - dv.Item(i).Item("paid"), "########0.00")
            dPaidAmt = dPaidAmt + (dv.Item(i).Item("gross") - dv.Item(i).Item("paid"))
            ' Remarks are assigned without ToString, so a null remark is stored as DBNull rather
            ' than as an empty string.
            DR(4) = dv.Item(i).Item("remarks")

            If DR(0).ToString.Length > intNoMaxLength Then intNoMaxLength = DR(0).ToString.Length
            If DR(4).ToString.Length > intRemMaxLength Then intRemMaxLength = DR(4).ToString.Length
        Next
        dv.Dispose()


        ''--- Transfer-Out 
        dv = New DataView
        dv = dtTransferout.DefaultView
        dv.RowFilter = "invdate<=#" & Format(cdt2, "MM/dd/yyyy") & "#"
        dv.Sort = "invdate asc"
        NoofRows = dv.Count - 1
        For i = 0 To NoofRows
            DR = dtReport.NewRow
            dtReport.Rows.Add(DR)
            ' The transfer-out prefix is always taken from toutreportword and joined with " - ".
            ' There is no default when the word is empty.
            DR(0) = dtparam.Rows(0).Item("toutreportword") & " - " & dv.Item(i).Item("invno").ToString.Trim
            DR(1) = Format(dv.Item(i).Item("gross"), "########0.00")
            DR(2) = Format(dv.Item(i).Item("invdate"), "dd/MM/yyyy")
            DR(3) = Format(dv.Item(i).Item("gross") - dv.Item(i).Item("paid"), "########0.00")
            dPaidAmt = dPaidAmt + (dv.Item(i).Item("gross") - dv.Item(i).Item("paid"))
            DR(4) = dv.Item(i).Item("remarks").ToString

            If DR(0).ToString.Length > intNoMaxLength Then intNoMaxLength = DR(0).ToString.Length
            If DR(4).ToString.Length > intRemMaxLength Then intRemMaxLength = DR(4).ToString.Length
        Next
        dv.Dispose()

        ''--- Credit 
        dv = New DataView
        dv = dtCredit.DefaultView
        dv.RowFilter = "invdate<=#" & Format(cdt2, "MM/dd/yyyy") & "#"
        dv.Sort = "invdate asc"
        NoofRows = dv.Count - 1
        For i = 0 To NoofRows
            DR = dtReport.NewRow
            dtReport.Rows.Add(DR)
            DR(0) = "Credit - " & dv.Item(i).Item("invno").ToString.Trim
            DR(1) = Format(dv.Item(i).Item("gross"), "########0.00")
            DR(2) = Format(dv.Item(i).Item("invdate"), "dd/MM/yyyy")
            ' Credit dues are shown negated and taken off the total. With gross 300 and paid 100,
            ' Due shows -200.00 and the total falls by 200.
            DR(3) = Format((dv.Item(i).Item("gross") - dv.Item(i).Item("paid")) * -1, "########0.00")
            dPaidAmt = dPaidAmt - (dv.Item(i).Item("gross") - dv.Item(i).Item("paid"))
            DR(4) = dv.Item(i).Item("remarks").ToString.Trim

            If DR(0).ToString.Length > intNoMaxLength Then intNoMaxLength = DR(0).ToString.Length
            If DR(4).ToString.Length > intRemMaxLength Then intRemMaxLength = DR(4).ToString.Length
        Next
        dv.Dispose()

        ''--- Money 
        dv = New DataView
        dv = dtMoney.DefaultView
        dv.RowFilter = "invdate<=#" & Format(cdt2, "MM/dd/yyyy") & "#"
        dv.Sort = "invdate asc"
        NoofRows = dv.Count - 1
        Dim foundRows() As DataRow
        For i = 0 To NoofRows
            DR = dtReport.NewRow
            dtReport.Rows.Add(DR)
            DR(0) = "Money - " & dv.Item(i).Item("invno").ToString
            DR(1) = Format(dv.Item(i).Item("gross"), "########0.00")
            DR(2) = Format(dv.Item(i).Item("invdate"), "dd/MM/yyyy")
            DR(3) = Format((dv.Item(i).Item("gross") - dv.Item(i).Item("paid")) * -1, "########0.00")
            ' Money receipts reduce the party's net outstanding in the same way as credits.
            dPaidAmt = dPaidAmt - (dv.Item(i).Item("gross") - dv.Item(i).Item("paid"))
            ' The narration comes from the first money header whose mno matches, compared as
            ' quoted text. When there is no match, the narration is left empty.
            foundRows = dtMoneyMain.Select("mno='" & dv.Item(i).Item("invno") & "'")
            If foundRows.Length > 0 Then DR(4) = foundRows(0).Item("narration").ToString Else DR(4) = ""


            If DR(0).ToString.Length > intNoMaxLength Then intNoMaxLength = DR(0).ToString.Length
            If DR(4).ToString.Length > intRemMaxLength Then intRemMaxLength = DR(4).ToString.Length
        Next
        dv.Dispose()

        ''--- Journal 
        dv = New DataView
        dv = dtJournal.DefaultView
        dv.RowFilter = "invdate<=#" & Format(cdt2, "MM/dd/yyyy") & "#"
        dv.Sort = "invdate asc"
        NoofRows = dv.Count - 1
        Dim dAmount As Double
        For i = 0 To NoofRows
            DR = dtReport.NewRow
            dtReport.Rows.Add(DR)
            DR(2) = Format(dv.Item(i).Item("invdate"), "dd/MM/yyyy")
            DR(0) = "Journal - " & dv.Item(i).Item("invno")

            ' A line with a positive credit side counts as minus its full cramount, for example
            ' 500 gives -500.00. Otherwise its dramount counts as positive. Unlike the other
            ' ledgers, paid is not subtracted here.
            If Val(dv.Item(i).Item("gross").ToString) > 0 Then
                dAmount = dv.Item(i).Item("gross") * -1
                ' In the credit case, the Bill Amt. cell gets a "Journal - " text prefix before
                ' the figure.
                DR(1) = "Journal - " & Format(dAmount, "########0.00")
            Else
                dAmount = dv.Item(i).Item("dramount")
                DR(1) = Format(dAmount, "########0.00")
            End If

            RecInV = 0
            RecInV = dOld + dAmount


            DR(3) = Format(dAmount, "########0.00")

            ' The journal amount is added with its sign already applied, so credits lower the
            ' total and debits raise it.
            dPaidAmt = dPaidAmt + dAmount

            foundRows = dtJournalMain.Select("mno='" & dv.Item(i).Item("invno") & "'")
            If foundRows.Length > 0 Then DR(4) = foundRows(0).Item("narration").ToString Else DR(4) = ""

            If DR(0).ToString.Length > intNoMaxLength Then intNoMaxLength = DR(0).ToString.Length
            If DR(4).ToString.Length > intRemMaxLength Then intRemMaxLength = DR(4).ToString.Length
        Next


        dtToDate = dtToDate.AddDays(1)


        ' The footer has three rows: a blank row, the net total under Due Amt., and another blank
        ' row.
        DR = dtReport.NewRow
        dtReport.Rows.Add(DR)
        DR = dtReport.NewRow
        dtReport.Rows.Add(DR)
        ' The net total of every listed due, for example 600 + 200 - 200 - 500 = 100.00.
        DR(3) = Format(dPaidAmt, "########0.00")

        DR = dtReport.NewRow
        dtReport.Rows.Add(DR)

        dtOpening.Dispose()
        dtSale.Dispose()
        dtCredit.Dispose()
        dtTransferout.Dispose()
        dtMoney.Dispose()
        dtJournal.Dispose()
        dtPack.Dispose()
        da.Dispose()


        If dtReport.Rows.Count > 0 Then
            Dim frmD As New pmsFrmFormInformations
            frmD.DG.DataSource = Nothing
            ' Unbinding first lets Rows.Clear empty the grid before dtReport is bound.
            frmD.DG.Rows.Clear()
            frmD.DG.DataSource = dtReport
            ' Column 4 is Narration, and the two amount columns are right-aligned.
            frmD.DG.Columns(4).Width = 200
            frmD.DG.Columns(1).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            frmD.DG.Columns(3).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            ' The title uses the party text before the code. For "ABC Traders 45", Substring(0,
            ' 11) gives "ABC Traders".
            frmD.Text = "Details of " & stPartyName.Substring(0, mm - 1).Trim
            ' Three is subtracted from the count to leave out the footer rows.
            frmD.tssMsg.Text = "Total Records: " & (dtReport.Rows.Count - 3).ToString
            ' The dialog is modal and owned by the calling form.
            frmD.ShowDialog(asFrm)
        End If
    End Sub

End Module
