' Computes a profit-and-loss figure for a date range from an Access database, using the shared DAO
' handle DB and the open tables mytable3, mytable1000 and mytable20. ReturnPLAc first checks that
' account acc exists in mytable3. If the range starts on or before the year-start date in
' mytable1000, it returns only that account's opening balance. Otherwise it runs one aggregate
' query per component (stock values, direct and indirect expenses, income, purchases, sales),
' builds a trading account to reach gross profit, then a profit-and-loss account to reach the net
' figure it returns. Runtime errors are resumed inside the function rather than raised, and the
' function moves the current rows of mytable3 and mytable20 as it runs.
Imports VB = Microsoft.VisualBasic
Imports General
Imports pms
Imports System.Data.OleDb
Imports Microsoft.Office.Interop.Access

Imports CrystalDecisions.CrystalReports.Engine
Imports PmsCommonNet4V2
Partial Module Module2


    ''' <summary>
    ''' Returns an untyped Object: a two-decimal String in the opening-balance branch, a Double in
    ''' the main branch, and Nothing when acc is not found in mytable3, since ReturnPLAc is then
    ''' never assigned. The parameters are passed ByRef, but none is assigned here. cdtt is the
    ''' start of the range and cdtt2 the end, and both ends are inclusive through the BETWEEN
    ''' clauses below.
    ''' </summary>
    Public Function ReturnPLAc(ByRef acc As Integer, ByRef cdtt As Date, ByRef cdtt2 As Date)
        ' Every runtime error in this function resumes at the next statement, so a failed query or
        ' a missing field does not stop the calculation; the affected amount is left at its
        ' earlier value, which for most totals is the zero set just before it.
        On Error Resume Next
        Dim dramount As Double, cramount As Double, diff As Double
        Dim iamtt As Double, balance As Double = 0, dramount2 As Double = 0, balance2 As Double = 0, tempamount As Double = 0, tempamount2 As Double = 0
        Dim directexpdr As Double, directexpcr As Double, otheradj As Double, indirectexpdr As Double, indirectexpcr As Double
        Dim discount As Double, incomedr As Double, incomecr As Double, amount As Double, amount2 As Double
        Dim closing As Double, tclosing As Double = 0, tclosing2 As Double = 0
        Dim counter As Integer, ccount As Integer = 0, dcount As Integer, tcount As Integer = 0
        Dim yearfrom As Date
        Dim ddate, ddate2 As Date
        Dim purchasedr, purchasecr, saledr, sdropening, scropening As Double
        Dim igrn As String = String.Empty, detailline As String = String.Empty, ss2 As Double = 0
        Dim Sprodsql() As String = New String(10) {}

        iamtt = 0
        dramount = 0
        cramount = 0
        dramount2 = 0
        diff = 0
        ddate = #12:00:00 AM#
        ddate2 = #12:00:00 AM#
        purchasedr = 0
        purchasecr = 0
        saledr = 0
        sdropening = 0
        scropening = 0


        counter = 1
        Dim rsstockopen As DAO.Recordset
        Dim rsstock As DAO.Recordset
        ' Opening stock is valued over the whole prodstockopening table with no date filter. Each
        ' row contributes (quantity + quantityfree) times purchaserate, so 10 paid and 2 free
        ' units at 5.00 add 60.00. An empty table gives a Null sum, which fails IsNumeric below
        ' and leaves ss2 at 0.
        rsstockopen = DB.OpenRecordset("select sum((quantity+quantityfree) *purchaserate) as ss2 from  prodstockopening ", DAO.RecordsetTypeEnum.dbOpenDynaset)
        ss2 = 0
        If IsNumeric(rsstockopen.Fields("ss2").Value) = True Then
            ' Format rounds to two decimals and returns a String, which is converted back to
            ' Double on assignment. Every amount in this function passes through the same
            ' round-then-convert step before it is accumulated, so sums are built from values
            ' already rounded to cents.
            ss2 = Format(rsstockopen.Fields("ss2").Value, "#########0.00")
        End If
        closing = 0
        ' Closing stock is quantity times purchaserate summed over the whole stock table, again
        ' with no date filter and no dependence on cdtt or cdtt2. Unlike the opening valuation,
        ' quantityfree is not part of this product.
        rsstock = DB.OpenRecordset("select sum(stock.purchaserate * stock.quantity) as closingst from  stock ", DAO.RecordsetTypeEnum.dbOpenDynaset)
        closing = 0
        If IsNumeric(rsstock.Fields("closingst").Value) = True Then
            closing = Format(rsstock.Fields("closingst").Value, "#########0.00")
        End If
        ' Looks acc up on the party1 index; when there is no match, nothing below runs and the
        ' function returns Nothing.
        mytable3.Index = "party1"
        mytable3.Seek("=", acc)
        If Not mytable3.NoMatch Then

            ' ddate is the lower bound for every query below; it is set from cdtt again before the
            ' queries, so both bounds always come straight from the parameters.
            ddate = cdtt
            ' yearfrom is read from whatever row mytable1000 is currently on; this function never
            ' moves that table, so the caller must leave it positioned on the right row
            ' beforehand.
            yearfrom = mytable1000.Fields("yearfrom").Value
            amount = 0
            amount2 = 0
            dramount = 0
            cramount = 0


            ' Net opening balance of acc with debit positive: dropening 500 and cropening 200 give
            ' 300. Val turns Null or non-numeric text into 0. Only the early-return branch uses
            ' this value; the main branch needs acc to exist but does not use its balance.
            dramount = Val(mytable3.Fields("dropening").Value) - Val(mytable3.Fields("cropening").Value)

            ' When the range starts on or before the year start, no transactions are summed and
            ' the account's opening balance is returned as a two-decimal string, such as 300.00
            ' for the example above.
            If yearfrom >= cdtt Then
                balance2 = dramount
                ReturnPLAc = Format(balance2, "#########0.00")
            Else
                ddate = cdtt
                Dim pload As DAO.Recordset
                Dim voth As DAO.Recordset
                Dim othni As DAO.Recordset
                Dim pldir As DAO.Recordset
                Dim vodir As DAO.Recordset
                Dim dirni As DAO.Recordset


                mytable3.Index = "party1"
                Dim ots As DAO.Recordset
                Dim oti As DAO.Recordset
                Dim odeb As String = String.Empty
                Dim dramount2add As Double = 0


                Dim si As DAO.Recordset
                Dim ci As DAO.Recordset

                Dim rsmoneydrdirectexp As DAO.Recordset
                Dim rsmoneycrdirectexp As DAO.Recordset
                Dim rsvouchercrdirectexp As DAO.Recordset
                Dim rsvoucherdrdirectexp As DAO.Recordset
                Dim rsjournalcrdirectexp As DAO.Recordset
                Dim rsjournaldrdirectexp As DAO.Recordset
                Dim rsmjournalcrdirectexp As DAO.Recordset
                Dim rsmjournaldrdirectexp As DAO.Recordset
                Dim rsfooterdrdirectexp As DAO.Recordset
                Dim rsfootercrdirectexp As DAO.Recordset
                Dim oti1 As DAO.Recordset
                Dim rssaleotheradj As DAO.Recordset
                Dim rswholesaleotheradj As DAO.Recordset
                Dim rstranferoutotheradj As DAO.Recordset

                'ni
                Dim ot As DAO.Recordset

                directexpdr = 0
                ' Each query filters on a date column BETWEEN two Jet date literals built from the
                ' string forms of ddate and cdtt2. Characters 4-5, 1-2 and 7-10 are rearranged
                ' into month-day-year order, which Jet reads month first, so this requires the
                ' current culture to render dates as dd/MM/yyyy. Group 10 plus any group whose
                ' groupunder is 10 form the direct-expense set; groups nested deeper than one
                ' level are not matched.
                rsmoneydrdirectexp = DB.OpenRecordset("select sum(moneydetail.dramount) as directexpdr from  moneydetail where pcode in (select party.pcode from  party where accounttype in (select groupaccount.groupaccno from  groupaccount where groupaccno = 10 or groupunder = 10)) and mdate between #" & Mid(ddate, 4, 2) & "-" & Mid(ddate, 1, 2) & "-" & Mid(ddate, 7, 4) & "# and #" & Mid(cdtt2, 4, 2) & "-" & Mid(cdtt2, 1, 2) & "-" & Mid(cdtt2, 7, 4) & "#", DAO.RecordsetTypeEnum.dbOpenDynaset)
                rsmoneycrdirectexp = DB.OpenRecordset("select sum(moneydetail.cramount) as directexpcr from  moneydetail where pcode in (select party.pcode from  party where accounttype in (select groupaccount.groupaccno from  groupaccount where groupaccno = 10 or groupunder = 10)) and mdate between #" & Mid(ddate, 4, 2) & "-" & Mid(ddate, 1, 2) & "-" & Mid(ddate, 7, 4) & "# and #" & Mid(cdtt2, 4, 2) & "-" & Mid(cdtt2, 1, 2) & "-" & Mid(cdtt2, 7, 4) & "#", DAO.RecordsetTypeEnum.dbOpenDynaset)
                ' Direct expenses are kept as debit minus credit. A Null sum, which means no rows,
                ' fails IsNumeric and adds nothing. This first amount is assigned rather than
                ' added, so it must stay ahead of every other adjustment to directexpdr.
                If IsNumeric(rsmoneydrdirectexp.Fields("directexpdr").Value) Then
                    directexpdr = Format(rsmoneydrdirectexp.Fields("directexpdr").Value, "#########0.00")
                End If

                ' Credits reduce the direct-expense total. If the range holds only credits,
                ' directexpdr goes negative and later lands on the cdiff2 side of the trading
                ' account as its absolute value.
                If IsNumeric(rsmoneycrdirectexp.Fields("directexpcr").Value) Then
                    directexpdr -= Format(rsmoneycrdirectexp.Fields("directexpcr").Value, "###########0.00")
                End If

                ' Freight on retail sales in the range is subtracted from direct expenses, so it
                ' lowers the expense total rather than being counted as income.
                rssaleotheradj = DB.OpenRecordset("select sum(sale.frieght) as otheradj from  sale where invdate between #" & Mid(ddate, 4, 2) & "-" & Mid(ddate, 1, 2) & "-" & Mid(ddate, 7, 4) & "# and #" & Mid(cdtt2, 4, 2) & "-" & Mid(cdtt2, 1, 2) & "-" & Mid(cdtt2, 7, 4) & "#", DAO.RecordsetTypeEnum.dbOpenDynaset)
                If IsNumeric(rssaleotheradj.Fields("otheradj").Value) Then
                    directexpdr -= Format(rssaleotheradj.Fields("otheradj").Value, "#########0.00")
                End If
                ' Wholesale freight is subtracted the same way, matched on invdate and inclusive
                ' at both ends.
                rswholesaleotheradj = DB.OpenRecordset("select sum(wholesale.frieght) as otheradj from  wholesale where invdate between #" & Mid(ddate, 4, 2) & "-" & Mid(ddate, 1, 2) & "-" & Mid(ddate, 7, 4) & "# and #" & Mid(cdtt2, 4, 2) & "-" & Mid(cdtt2, 1, 2) & "-" & Mid(cdtt2, 7, 4) & "#", DAO.RecordsetTypeEnum.dbOpenDynaset)
                If IsNumeric(rswholesaleotheradj.Fields("otheradj").Value) Then
                    directexpdr -= Format(rswholesaleotheradj.Fields("otheradj").Value, "#########0.00")
                End If

                ' Transfers out count only when postinginaccount is true. The same filter is
                ' applied to every transferout and transferin query in this function, while all
                ' sale, wholesale and purchase rows in the range are counted.
                rstranferoutotheradj = DB.OpenRecordset("select sum(transferout.frieght) as otheradj from  transferout where invdate between #" & Mid(ddate, 4, 2) & "-" & Mid(ddate, 1, 2) & "-" & Mid(ddate, 7, 4) & "# and #" & Mid(cdtt2, 4, 2) & "-" & Mid(cdtt2, 1, 2) & "-" & Mid(cdtt2, 7, 4) & "# and postinginaccount = true ", DAO.RecordsetTypeEnum.dbOpenDynaset)
                If IsNumeric(rstranferoutotheradj.Fields("otheradj").Value) Then
                    directexpdr -= Format(rstranferoutotheradj.Fields("otheradj").Value, "##########0.00")
                End If

                ' The debit-minus-credit total for group 10 accounts repeats over journaldetail,
                ' voucherdetail, mjournaldetail and footerdetail; with moneydetail, these five
                ' detail tables are the ledger sources this function reads, and all are filtered
                ' on mdate.
                rsjournaldrdirectexp = DB.OpenRecordset("select sum(journaldetail.dramount) as directexpdr from  journaldetail where pcode in (select party.pcode from  party where accounttype in (select groupaccount.groupaccno from  groupaccount where groupaccno = 10 or groupunder = 10)) and mdate between #" & Mid(ddate, 4, 2) & "-" & Mid(ddate, 1, 2) & "-" & Mid(ddate, 7, 4) & "# and #" & Mid(cdtt2, 4, 2) & "-" & Mid(cdtt2, 1, 2) & "-" & Mid(cdtt2, 7, 4) & "#", DAO.RecordsetTypeEnum.dbOpenDynaset)
                rsjournalcrdirectexp = DB.OpenRecordset("select sum(journaldetail.cramount) as directexpcr from  journaldetail where pcode in (select party.pcode from  party where accounttype in (select groupaccount.groupaccno from  groupaccount where groupaccno = 10 or groupunder = 10)) and mdate between #" & Mid(ddate, 4, 2) & "-" & Mid(ddate, 1, 2) & "-" & Mid(ddate, 7, 4) & "# and #" & Mid(cdtt2, 4, 2) & "-" & Mid(cdtt2, 1, 2) & "-" & Mid(cdtt2, 7, 4) & "#", DAO.RecordsetTypeEnum.dbOpenDynaset)

                If IsNumeric(rsjournaldrdirectexp.Fields("directexpdr").Value) Then
                    directexpdr += Format(rsjournaldrdirectexp.Fields("directexpdr").Value, "#########0.00")
                End If

                If IsNumeric(rsjournalcrdirectexp.Fields("directexpcr").Value) Then
                    directexpdr -= Format(rsjournalcrdirectexp.Fields("directexpcr").Value, "#########0.00")
                End If
                ' Voucher debits and credits come from two separate queries and are combined only
                ' after each passes IsNumeric, so when one side has no rows the other still
                ' counts.
                rsvoucherdrdirectexp = DB.OpenRecordset("select sum(voucherdetail.dramount) as directexpdr from  voucherdetail where pcode in (select party.pcode from  party where accounttype in (select groupaccount.groupaccno from  groupaccount where groupaccno = 10 or groupunder = 10)) and mdate between #" & Mid(ddate, 4, 2) & "-" & Mid(ddate, 1, 2) & "-" & Mid(ddate, 7, 4) & "# and #" & Mid(cdtt2, 4, 2) & "-" & Mid(cdtt2, 1, 2) & "-" & Mid(cdtt2, 7, 4) & "#", DAO.RecordsetTypeEnum.dbOpenDynaset)
                rsvouchercrdirectexp = DB.OpenRecordset("select sum(voucherdetail.cramount) as directexpcr from  voucherdetail where pcode in (select party.pcode from  party where accounttype in (select groupaccount.groupaccno from  groupaccount where groupaccno = 10 or groupunder = 10)) and mdate between #" & Mid(ddate, 4, 2) & "-" & Mid(ddate, 1, 2) & "-" & Mid(ddate, 7, 4) & "# and #" & Mid(cdtt2, 4, 2) & "-" & Mid(cdtt2, 1, 2) & "-" & Mid(cdtt2, 7, 4) & "#", DAO.RecordsetTypeEnum.dbOpenDynaset)
                If IsNumeric(rsvoucherdrdirectexp.Fields("directexpdr").Value) Then
                    directexpdr += Format(rsvoucherdrdirectexp.Fields("directexpdr").Value, "##########0.00")
                End If

                If IsNumeric(rsvouchercrdirectexp.Fields("directexpcr").Value) Then
                    directexpdr -= Format(rsvouchercrdirectexp.Fields("directexpcr").Value, "#########0.00")
                End If
                rsmjournaldrdirectexp = DB.OpenRecordset("select sum(mjournaldetail.dramount) as directexpdr from  mjournaldetail where pcode in (select party.pcode from  party where accounttype in (select groupaccount.groupaccno from  groupaccount where groupaccno = 10 or groupunder = 10)) and mdate between #" & Mid(ddate, 4, 2) & "-" & Mid(ddate, 1, 2) & "-" & Mid(ddate, 7, 4) & "# and #" & Mid(cdtt2, 4, 2) & "-" & Mid(cdtt2, 1, 2) & "-" & Mid(cdtt2, 7, 4) & "#", DAO.RecordsetTypeEnum.dbOpenDynaset)
                rsmjournalcrdirectexp = DB.OpenRecordset("select sum(mjournaldetail.cramount) as directexpcr from  mjournaldetail where pcode in (select party.pcode from  party where accounttype in (select groupaccount.groupaccno from  groupaccount where groupaccno = 10 or groupunder = 10)) and mdate between #" & Mid(ddate, 4, 2) & "-" & Mid(ddate, 1, 2) & "-" & Mid(ddate, 7, 4) & "# and #" & Mid(cdtt2, 4, 2) & "-" & Mid(cdtt2, 1, 2) & "-" & Mid(cdtt2, 7, 4) & "#", DAO.RecordsetTypeEnum.dbOpenDynaset)
                If IsNumeric(rsmjournaldrdirectexp.Fields("directexpdr").Value) Then
                    directexpdr += Format(rsmjournaldrdirectexp.Fields("directexpdr").Value, "##########0.00")
                End If

                If IsNumeric(rsmjournalcrdirectexp.Fields("directexpcr").Value) Then
                    directexpdr -= Format(rsmjournalcrdirectexp.Fields("directexpcr").Value, "##########0.00")
                End If
                ' Footer detail is the last ledger source for direct expenses; after this pair,
                ' directexpdr is final and is next read when it is placed in the trading account.
                rsfooterdrdirectexp = DB.OpenRecordset("select sum(footerdetail.dramount) as directexpdr from  footerdetail where pcode in (select party.pcode from  party where accounttype in (select groupaccount.groupaccno from  groupaccount where groupaccno = 10 or groupunder = 10)) and mdate between #" & Mid(ddate, 4, 2) & "-" & Mid(ddate, 1, 2) & "-" & Mid(ddate, 7, 4) & "# and #" & Mid(cdtt2, 4, 2) & "-" & Mid(cdtt2, 1, 2) & "-" & Mid(cdtt2, 7, 4) & "#", DAO.RecordsetTypeEnum.dbOpenDynaset)
                rsfootercrdirectexp = DB.OpenRecordset("select sum(footerdetail.cramount) as directexpcr from  footerdetail where pcode in (select party.pcode from  party where accounttype in (select groupaccount.groupaccno from  groupaccount where groupaccno = 10 or groupunder = 10)) and mdate between #" & Mid(ddate, 4, 2) & "-" & Mid(ddate, 1, 2) & "-" & Mid(ddate, 7, 4) & "# and #" & Mid(cdtt2, 4, 2) & "-" & Mid(cdtt2, 1, 2) & "-" & Mid(cdtt2, 7, 4) & "#", DAO.RecordsetTypeEnum.dbOpenDynaset)
                If IsNumeric(rsfooterdrdirectexp.Fields("directexpdr").Value) Then
                    directexpdr += Format(rsfooterdrdirectexp.Fields("directexpdr").Value, "#########0.00")
                End If

                If IsNumeric(rsfootercrdirectexp.Fields("directexpcr").Value) Then
                    directexpdr -= Format(rsfootercrdirectexp.Fields("directexpcr").Value, "#########0.00")
                End If
                'direct expeneses
                indirectexpdr = 0

                Dim rsmoneydrindirectexp As DAO.Recordset
                Dim rsmoneycrindirectexp As DAO.Recordset
                Dim rsvouchercrindirectexp As DAO.Recordset
                Dim rsvoucherdrindirectexp As DAO.Recordset
                Dim rsjournalcrindirectexp As DAO.Recordset
                Dim rsjournaldrindirectexp As DAO.Recordset
                Dim rsmjournalcrindirectexp As DAO.Recordset
                Dim rsmjournaldrindirectexp As DAO.Recordset
                Dim rsfooterdrindirectexp As DAO.Recordset
                Dim rsfootercrindirectexp As DAO.Recordset

                ' tt collects the indirect-expense side: debits minus credits for group 11
                ' accounts across the five detail tables, plus cash discounts on sales. It is
                ' declared as Object, not Double, so each assignment, += and -= on it is resolved
                ' at run time.
                Dim tt As New Object
                tt = 0
                ' Group 11 and its direct subgroups form the indirect-expense set, using the same
                ' inclusive date range as the direct expenses.
                rsmoneydrindirectexp = DB.OpenRecordset("select sum(moneydetail.dramount) as indirectexpdr from  moneydetail where pcode in (select party.pcode from  party where accounttype in (select groupaccount.groupaccno from  groupaccount where groupaccno = 11 or groupunder = 11)) and mdate between #" & Mid(ddate, 4, 2) & "-" & Mid(ddate, 1, 2) & "-" & Mid(ddate, 7, 4) & "# and #" & Mid(cdtt2, 4, 2) & "-" & Mid(cdtt2, 1, 2) & "-" & Mid(cdtt2, 7, 4) & "#", DAO.RecordsetTypeEnum.dbOpenDynaset)
                rsmoneycrindirectexp = DB.OpenRecordset("select sum(moneydetail.cramount) as indirectexpcr from  moneydetail where pcode in (select party.pcode from  party where accounttype in (select groupaccount.groupaccno from  groupaccount where groupaccno = 11 or groupunder = 11)) and mdate between #" & Mid(ddate, 4, 2) & "-" & Mid(ddate, 1, 2) & "-" & Mid(ddate, 7, 4) & "# and #" & Mid(cdtt2, 4, 2) & "-" & Mid(cdtt2, 1, 2) & "-" & Mid(cdtt2, 7, 4) & "#", DAO.RecordsetTypeEnum.dbOpenDynaset)
                ' The first indirect-expense amount is assigned to tt rather than added, like the
                ' first direct-expense amount, so this pair must stay first.
                If IsNumeric(rsmoneydrindirectexp.Fields("indirectexpdr").Value) Then
                    tt = Format(rsmoneydrindirectexp.Fields("indirectexpdr").Value, "###########0.00")
                End If
                If IsNumeric(rsmoneycrindirectexp.Fields("indirectexpcr").Value) Then
                    tt -= Format(rsmoneycrindirectexp.Fields("indirectexpcr").Value, "##########0.00")
                End If

                rsvoucherdrindirectexp = DB.OpenRecordset("select sum(voucherdetail.dramount) as indirectexpdr from  voucherdetail where pcode in (select party.pcode from  party where accounttype in (select groupaccount.groupaccno from  groupaccount where groupaccno = 11 or groupunder = 11)) and mdate between #" & Mid(ddate, 4, 2) & "-" & Mid(ddate, 1, 2) & "-" & Mid(ddate, 7, 4) & "# and #" & Mid(cdtt2, 4, 2) & "-" & Mid(cdtt2, 1, 2) & "-" & Mid(cdtt2, 7, 4) & "#", DAO.RecordsetTypeEnum.dbOpenDynaset)
                rsvouchercrindirectexp = DB.OpenRecordset("select sum(voucherdetail.cramount) as indirectexpcr from  voucherdetail where pcode in (select party.pcode from  party where accounttype in (select groupaccount.groupaccno from  groupaccount where groupaccno = 11 or groupunder = 11)) and mdate between #" & Mid(ddate, 4, 2) & "-" & Mid(ddate, 1, 2) & "-" & Mid(ddate, 7, 4) & "# and #" & Mid(cdtt2, 4, 2) & "-" & Mid(cdtt2, 1, 2) & "-" & Mid(cdtt2, 7, 4) & "#", DAO.RecordsetTypeEnum.dbOpenDynaset)
                If IsNumeric(rsvoucherdrindirectexp.Fields("indirectexpdr").Value) Then
                    tt += Format(rsvoucherdrindirectexp.Fields("indirectexpdr").Value, "#########0.00")
                End If
                If IsNumeric(rsvouchercrindirectexp.Fields("indirectexpcr").Value) Then
                    tt -= Format(rsvouchercrindirectexp.Fields("indirectexpcr").Value, "#########0.00")
                End If

                rsjournaldrindirectexp = DB.OpenRecordset("select sum(journaldetail.dramount) as indirectexpdr from  journaldetail where pcode in (select party.pcode from  party where accounttype in (select groupaccount.groupaccno from  groupaccount where groupaccno = 11 or groupunder = 11)) and mdate between #" & Mid(ddate, 4, 2) & "-" & Mid(ddate, 1, 2) & "-" & Mid(ddate, 7, 4) & "# and #" & Mid(cdtt2, 4, 2) & "-" & Mid(cdtt2, 1, 2) & "-" & Mid(cdtt2, 7, 4) & "#", DAO.RecordsetTypeEnum.dbOpenDynaset)
                rsjournalcrindirectexp = DB.OpenRecordset("select sum(journaldetail.cramount) as indirectexpcr from  journaldetail where pcode in (select party.pcode from  party where accounttype in (select groupaccount.groupaccno from  groupaccount where groupaccno = 11 or groupunder = 11)) and mdate between #" & Mid(ddate, 4, 2) & "-" & Mid(ddate, 1, 2) & "-" & Mid(ddate, 7, 4) & "# and #" & Mid(cdtt2, 4, 2) & "-" & Mid(cdtt2, 1, 2) & "-" & Mid(cdtt2, 7, 4) & "#", DAO.RecordsetTypeEnum.dbOpenDynaset)
                If IsNumeric(rsjournaldrindirectexp.Fields("indirectexpdr").Value) Then
                    tt += Format(rsjournaldrindirectexp.Fields("indirectexpdr").Value, "#########0.00")
                End If
                If IsNumeric(rsjournalcrindirectexp.Fields("indirectexpcr").Value) Then
                    tt -= Format(rsjournalcrindirectexp.Fields("indirectexpcr").Value, "##########0.00")
                End If

                ' The journal recordset variables are reused here for the mjournaldetail totals.
                ' The journaldetail results were already applied to tt, so overwriting the
                ' variables does not change the sum.
                rsjournaldrindirectexp = DB.OpenRecordset("select sum(mjournaldetail.dramount) as indirectexpdr from  mjournaldetail where pcode in (select party.pcode from  party where accounttype in (select groupaccount.groupaccno from  groupaccount where groupaccno = 11 or groupunder = 11)) and mdate between #" & Mid(ddate, 4, 2) & "-" & Mid(ddate, 1, 2) & "-" & Mid(ddate, 7, 4) & "# and #" & Mid(cdtt2, 4, 2) & "-" & Mid(cdtt2, 1, 2) & "-" & Mid(cdtt2, 7, 4) & "#", DAO.RecordsetTypeEnum.dbOpenDynaset)
                rsjournalcrindirectexp = DB.OpenRecordset("select sum(mjournaldetail.cramount) as indirectexpcr from  mjournaldetail where pcode in (select party.pcode from  party where accounttype in (select groupaccount.groupaccno from  groupaccount where groupaccno = 11 or groupunder = 11)) and mdate between #" & Mid(ddate, 4, 2) & "-" & Mid(ddate, 1, 2) & "-" & Mid(ddate, 7, 4) & "# and #" & Mid(cdtt2, 4, 2) & "-" & Mid(cdtt2, 1, 2) & "-" & Mid(cdtt2, 7, 4) & "#", DAO.RecordsetTypeEnum.dbOpenDynaset)
                If IsNumeric(rsjournaldrindirectexp.Fields("indirectexpdr").Value) Then
                    tt += Format(rsjournaldrindirectexp.Fields("indirectexpdr").Value, "##########0.00")
                End If
                If IsNumeric(rsjournalcrindirectexp.Fields("indirectexpcr").Value) Then
                    tt -= Format(rsjournalcrindirectexp.Fields("indirectexpcr").Value, "##########0.00")
                End If

                rsfooterdrindirectexp = DB.OpenRecordset("select sum(footerdetail.dramount) as indirectexpdr from  footerdetail where pcode in (select party.pcode from  party where accounttype in (select groupaccount.groupaccno from  groupaccount where groupaccno = 11 or groupunder = 11)) and mdate between #" & Mid(ddate, 4, 2) & "-" & Mid(ddate, 1, 2) & "-" & Mid(ddate, 7, 4) & "# and #" & Mid(cdtt2, 4, 2) & "-" & Mid(cdtt2, 1, 2) & "-" & Mid(cdtt2, 7, 4) & "#", DAO.RecordsetTypeEnum.dbOpenDynaset)
                rsfootercrindirectexp = DB.OpenRecordset("select sum(footerdetail.cramount) as indirectexpcr from  footerdetail where pcode in (select party.pcode from  party where accounttype in (select groupaccount.groupaccno from  groupaccount where groupaccno = 11 or groupunder = 11)) and mdate between #" & Mid(ddate, 4, 2) & "-" & Mid(ddate, 1, 2) & "-" & Mid(ddate, 7, 4) & "# and #" & Mid(cdtt2, 4, 2) & "-" & Mid(cdtt2, 1, 2) & "-" & Mid(cdtt2, 7, 4) & "#", DAO.RecordsetTypeEnum.dbOpenDynaset)
                If IsNumeric(rsfooterdrindirectexp.Fields("indirectexpdr").Value) Then
                    tt += Format(rsfooterdrindirectexp.Fields("indirectexpdr").Value, "#########0.00")
                End If
                If IsNumeric(rsfootercrindirectexp.Fields("indirectexpcr").Value) Then
                    tt -= Format(rsfootercrindirectexp.Fields("indirectexpcr").Value, "##########0.00")
                End If

                'indirect expenses

                discount = 0
                Dim rssalediscount As DAO.Recordset
                Dim rswholesalediscount As DAO.Recordset
                Dim rstranferoutdiscount As DAO.Recordset


                ' Cash discounts on sales, wholesales and posted transfers out are added to the
                ' indirect expenses. The field is read as DISCOUNT while the alias is discount;
                ' DAO field-name lookup ignores case, so both refer to the same column.
                rssalediscount = DB.OpenRecordset("select sum(sale.cashdiscount) as discount from  sale where invdate between #" & Mid(ddate, 4, 2) & "-" & Mid(ddate, 1, 2) & "-" & Mid(ddate, 7, 4) & "# and #" & Mid(cdtt2, 4, 2) & "-" & Mid(cdtt2, 1, 2) & "-" & Mid(cdtt2, 7, 4) & "#", DAO.RecordsetTypeEnum.dbOpenDynaset)
                If IsNumeric(rssalediscount.Fields("DISCOUNT").Value) Then
                    tt += Format(rssalediscount.Fields("DISCOUNT").Value, "#########0.00")
                End If

                rswholesalediscount = DB.OpenRecordset("select sum(wholesale.cashdiscount) as discount from  wholesale where invdate between #" & Mid(ddate, 4, 2) & "-" & Mid(ddate, 1, 2) & "-" & Mid(ddate, 7, 4) & "# and #" & Mid(cdtt2, 4, 2) & "-" & Mid(cdtt2, 1, 2) & "-" & Mid(cdtt2, 7, 4) & "#", DAO.RecordsetTypeEnum.dbOpenDynaset)
                If IsNumeric(rswholesalediscount.Fields("DISCOUNT").Value) Then
                    tt += Format(rswholesalediscount.Fields("DISCOUNT").Value, "#########0.00")
                End If

                ' Posted transfers out contribute their cash discount as well; unposted transfers
                ' are excluded from every total here.
                rstranferoutdiscount = DB.OpenRecordset("select sum(transferout.cashdiscount) as discount from  transferout where invdate between #" & Mid(ddate, 4, 2) & "-" & Mid(ddate, 1, 2) & "-" & Mid(ddate, 7, 4) & "# and #" & Mid(cdtt2, 4, 2) & "-" & Mid(cdtt2, 1, 2) & "-" & Mid(cdtt2, 7, 4) & "# and postinginaccount = true", DAO.RecordsetTypeEnum.dbOpenDynaset)
                If IsNumeric(rstranferoutdiscount.Fields("DISCOUNT").Value) Then
                    tt += Format(rstranferoutdiscount.Fields("DISCOUNT").Value, "#########0.00")
                End If

                ' incomedr holds income as debit minus credit for group 15 and its direct
                ' subgroups, so income that was mostly credited makes it negative: 80 debit and
                ' 100 credit give -20.
                incomedr = 0

                Dim rsmoneydrincome As DAO.Recordset
                Dim rsmoneycrincome As DAO.Recordset
                Dim rsvouchercrincome As DAO.Recordset
                Dim rsvoucherdrincome As DAO.Recordset
                Dim rsjournalcrincome As DAO.Recordset
                Dim rsjournaldrincome As DAO.Recordset
                Dim rsmjournalcrincome As DAO.Recordset
                Dim rsmjournaldrincome As DAO.Recordset
                Dim rsfooterdrincome As DAO.Recordset
                Dim rsfootercrincome As DAO.Recordset
                Dim rsroundedoffsale As DAO.Recordset
                Dim rsroundedoffwholesale As DAO.Recordset
                Dim rsroundedofftransferout As DAO.Recordset


                ' Income starts from moneydetail and is assigned rather than added, so this pair
                ' must stay ahead of the voucher, journal, mjournal and footer pairs that follow.
                rsmoneydrincome = DB.OpenRecordset("select sum(moneydetail.dramount) as incomedr from  moneydetail where pcode in (select party.pcode from  party where accounttype in (select groupaccount.groupaccno from  groupaccount where groupaccno = 15 or groupunder = 15)) and mdate between #" & Mid(ddate, 4, 2) & "-" & Mid(ddate, 1, 2) & "-" & Mid(ddate, 7, 4) & "# and #" & Mid(cdtt2, 4, 2) & "-" & Mid(cdtt2, 1, 2) & "-" & Mid(cdtt2, 7, 4) & "#", DAO.RecordsetTypeEnum.dbOpenDynaset)
                rsmoneycrincome = DB.OpenRecordset("select sum(moneydetail.cramount) as incomecr from  moneydetail where pcode in (select party.pcode from  party where accounttype in (select groupaccount.groupaccno from  groupaccount where groupaccno = 15 or groupunder = 15)) and mdate between #" & Mid(ddate, 4, 2) & "-" & Mid(ddate, 1, 2) & "-" & Mid(ddate, 7, 4) & "# and #" & Mid(cdtt2, 4, 2) & "-" & Mid(cdtt2, 1, 2) & "-" & Mid(cdtt2, 7, 4) & "#", DAO.RecordsetTypeEnum.dbOpenDynaset)
                If IsNumeric(rsmoneydrincome.Fields("incomedr").Value) Then
                    incomedr = Format(rsmoneydrincome.Fields("incomedr").Value, "#########0.00")
                End If
                If IsNumeric(rsmoneycrincome.Fields("incomecr").Value) Then
                    incomedr -= Format(rsmoneycrincome.Fields("incomecr").Value, "#########0.00")
                End If

                rsvoucherdrincome = DB.OpenRecordset("select sum(voucherdetail.dramount) as incomedr from  voucherdetail where pcode in (select party.pcode from  party where accounttype in (select groupaccount.groupaccno from  groupaccount where groupaccno = 15 or groupunder = 15)) and mdate between #" & Mid(ddate, 4, 2) & "-" & Mid(ddate, 1, 2) & "-" & Mid(ddate, 7, 4) & "# and #" & Mid(cdtt2, 4, 2) & "-" & Mid(cdtt2, 1, 2) & "-" & Mid(cdtt2, 7, 4) & "#", DAO.RecordsetTypeEnum.dbOpenDynaset)
                rsvouchercrincome = DB.OpenRecordset("select sum(voucherdetail.cramount) as incomecr from  voucherdetail where pcode in (select party.pcode from  party where accounttype in (select groupaccount.groupaccno from  groupaccount where groupaccno = 15 or groupunder = 15)) and mdate between #" & Mid(ddate, 4, 2) & "-" & Mid(ddate, 1, 2) & "-" & Mid(ddate, 7, 4) & "# and #" & Mid(cdtt2, 4, 2) & "-" & Mid(cdtt2, 1, 2) & "-" & Mid(cdtt2, 7, 4) & "#", DAO.RecordsetTypeEnum.dbOpenDynaset)
                If IsNumeric(rsvoucherdrincome.Fields("incomedr").Value) Then
                    incomedr += Format(rsvoucherdrincome.Fields("incomedr").Value, "#########0.00")
                End If
                If IsNumeric(rsvouchercrincome.Fields("incomecr").Value) Then
                    incomedr -= Format(rsvouchercrincome.Fields("incomecr").Value, "##########0.00")
                End If

                rsjournaldrincome = DB.OpenRecordset("select sum(journaldetail.dramount) as incomedr from  journaldetail where pcode in (select party.pcode from  party where accounttype in (select groupaccount.groupaccno from  groupaccount where groupaccno = 15 or groupunder = 15)) and mdate between #" & Mid(ddate, 4, 2) & "-" & Mid(ddate, 1, 2) & "-" & Mid(ddate, 7, 4) & "# and #" & Mid(cdtt2, 4, 2) & "-" & Mid(cdtt2, 1, 2) & "-" & Mid(cdtt2, 7, 4) & "#", DAO.RecordsetTypeEnum.dbOpenDynaset)
                rsjournalcrincome = DB.OpenRecordset("select sum(journaldetail.cramount) as incomecr from  journaldetail where pcode in (select party.pcode from  party where accounttype in (select groupaccount.groupaccno from  groupaccount where groupaccno = 15 or groupunder = 15)) and mdate between #" & Mid(ddate, 4, 2) & "-" & Mid(ddate, 1, 2) & "-" & Mid(ddate, 7, 4) & "# and #" & Mid(cdtt2, 4, 2) & "-" & Mid(cdtt2, 1, 2) & "-" & Mid(cdtt2, 7, 4) & "#", DAO.RecordsetTypeEnum.dbOpenDynaset)
                If IsNumeric(rsjournaldrincome.Fields("incomedr").Value) Then
                    incomedr += Format(rsjournaldrincome.Fields("incomedr").Value, "#########0.00")
                End If
                If IsNumeric(rsjournalcrincome.Fields("incomecr").Value) Then
                    incomedr -= Format(rsjournalcrincome.Fields("incomecr").Value, "#########0.00")
                End If

                rsmjournaldrincome = DB.OpenRecordset("select sum(mjournaldetail.dramount) as incomedr from  mjournaldetail where pcode in (select party.pcode from  party where accounttype in (select groupaccount.groupaccno from  groupaccount where groupaccno = 15 or groupunder = 15)) and mdate between #" & Mid(ddate, 4, 2) & "-" & Mid(ddate, 1, 2) & "-" & Mid(ddate, 7, 4) & "# and #" & Mid(cdtt2, 4, 2) & "-" & Mid(cdtt2, 1, 2) & "-" & Mid(cdtt2, 7, 4) & "#", DAO.RecordsetTypeEnum.dbOpenDynaset)
                rsmjournalcrincome = DB.OpenRecordset("select sum(mjournaldetail.cramount) as incomecr from  mjournaldetail where pcode in (select party.pcode from  party where accounttype in (select groupaccount.groupaccno from  groupaccount where groupaccno = 15 or groupunder = 15)) and mdate between #" & Mid(ddate, 4, 2) & "-" & Mid(ddate, 1, 2) & "-" & Mid(ddate, 7, 4) & "# and #" & Mid(cdtt2, 4, 2) & "-" & Mid(cdtt2, 1, 2) & "-" & Mid(cdtt2, 7, 4) & "#", DAO.RecordsetTypeEnum.dbOpenDynaset)
                If IsNumeric(rsmjournaldrincome.Fields("incomedr").Value) Then
                    incomedr += Format(rsmjournaldrincome.Fields("incomedr").Value, "#########0.00")
                End If
                If IsNumeric(rsmjournalcrincome.Fields("incomecr").Value) Then
                    incomedr -= Format(rsmjournalcrincome.Fields("incomecr").Value, "#########0.00")
                End If

                rsfooterdrincome = DB.OpenRecordset("select sum(footerdetail.dramount) as incomedr from  footerdetail where pcode in (select party.pcode from  party where accounttype in (select groupaccount.groupaccno from  groupaccount where groupaccno = 15 or groupunder = 15)) and mdate between #" & Mid(ddate, 4, 2) & "-" & Mid(ddate, 1, 2) & "-" & Mid(ddate, 7, 4) & "# and #" & Mid(cdtt2, 4, 2) & "-" & Mid(cdtt2, 1, 2) & "-" & Mid(cdtt2, 7, 4) & "#", DAO.RecordsetTypeEnum.dbOpenDynaset)
                rsfootercrincome = DB.OpenRecordset("select sum(footerdetail.cramount) as incomecr from  footerdetail where pcode in (select party.pcode from  party where accounttype in (select groupaccount.groupaccno from  groupaccount where groupaccno = 15 or groupunder = 15)) and mdate between #" & Mid(ddate, 4, 2) & "-" & Mid(ddate, 1, 2) & "-" & Mid(ddate, 7, 4) & "# and #" & Mid(cdtt2, 4, 2) & "-" & Mid(cdtt2, 1, 2) & "-" & Mid(cdtt2, 7, 4) & "#", DAO.RecordsetTypeEnum.dbOpenDynaset)
                If IsNumeric(rsfooterdrincome.Fields("incomedr").Value) Then
                    incomedr += Format(rsfooterdrincome.Fields("incomedr").Value, "#########0.00")
                End If
                If IsNumeric(rsfootercrincome.Fields("incomecr").Value) Then
                    incomedr -= Format(rsfootercrincome.Fields("incomecr").Value, "#########0.00")
                End If

                ' Rounding adjustments on sales, wholesales and posted transfers out are added to
                ' incomedr after the ledger totals.
                rsroundedoffsale = DB.OpenRecordset("select sum(sale.roundedoff) as roundedoff from  sale where invdate between #" & Mid(ddate, 4, 2) & "-" & Mid(ddate, 1, 2) & "-" & Mid(ddate, 7, 4) & "# and #" & Mid(cdtt2, 4, 2) & "-" & Mid(cdtt2, 1, 2) & "-" & Mid(cdtt2, 7, 4) & "#", DAO.RecordsetTypeEnum.dbOpenDynaset)
                If IsNumeric(rsroundedoffsale.Fields("roundedoff").Value) Then
                    incomedr += Format(rsroundedoffsale.Fields("roundedoff").Value, "#########0.00")
                End If

                rsroundedoffwholesale = DB.OpenRecordset("select sum(wholesale.roundedoff) as roundedoff from  wholesale where invdate between #" & Mid(ddate, 4, 2) & "-" & Mid(ddate, 1, 2) & "-" & Mid(ddate, 7, 4) & "# and #" & Mid(cdtt2, 4, 2) & "-" & Mid(cdtt2, 1, 2) & "-" & Mid(cdtt2, 7, 4) & "#", DAO.RecordsetTypeEnum.dbOpenDynaset)
                If IsNumeric(rsroundedoffwholesale.Fields("roundedoff").Value) Then
                    incomedr += Format(rsroundedoffwholesale.Fields("roundedoff").Value, "#########0.00")
                End If

                rsroundedofftransferout = DB.OpenRecordset("select sum(transferout.roundedoff) as roundedoff from  transferout where invdate between #" & Mid(ddate, 4, 2) & "-" & Mid(ddate, 1, 2) & "-" & Mid(ddate, 7, 4) & "# and #" & Mid(cdtt2, 4, 2) & "-" & Mid(cdtt2, 1, 2) & "-" & Mid(cdtt2, 7, 4) & "# and postinginaccount = true", DAO.RecordsetTypeEnum.dbOpenDynaset)
                If IsNumeric(rsroundedofftransferout.Fields("roundedoff").Value) Then
                    incomedr += Format(rsroundedofftransferout.Fields("roundedoff").Value, "#########0.00")
                End If

                'income
                'purchase
                purchasedr = 0
                Dim rspurchasecr As DAO.Recordset

                Dim rstranferincr As DAO.Recordset
                ' Purchases are the invamt totals of purchase rows and of posted transferin rows;
                ' these two tables are filtered on sdate, not on mdate or invdate.
                rspurchasecr = DB.OpenRecordset("select sum(purchase.invamt) as purchasedr from  purchase where sdate between #" & Mid(ddate, 4, 2) & "-" & Mid(ddate, 1, 2) & "-" & Mid(ddate, 7, 4) & "# and #" & Mid(cdtt2, 4, 2) & "-" & Mid(cdtt2, 1, 2) & "-" & Mid(cdtt2, 7, 4) & "#", DAO.RecordsetTypeEnum.dbOpenDynaset)
                If IsNumeric(rspurchasecr.Fields("purchasedr").Value) Then
                    purchasedr = Format(rspurchasecr.Fields("purchasedr").Value, "#########0.00")
                End If

                ' Posted transfers in are added to the purchase total, so they sit on the same
                ' side of the trading account as purchases.
                rstranferincr = DB.OpenRecordset("select sum(transferin.invamt) as purchasedr from  transferin where sdate between #" & Mid(ddate, 4, 2) & "-" & Mid(ddate, 1, 2) & "-" & Mid(ddate, 7, 4) & "# and #" & Mid(cdtt2, 4, 2) & "-" & Mid(cdtt2, 1, 2) & "-" & Mid(cdtt2, 7, 4) & "# and postinginaccount = true ", DAO.RecordsetTypeEnum.dbOpenDynaset)
                If IsNumeric(rstranferincr.Fields("purchasedr").Value) Then
                    purchasedr += Format(rstranferincr.Fields("purchasedr").Value, "#########0.00")
                End If

                'purchase
                saledr = 0
                Dim rssaledr As DAO.Recordset
                Dim rswholesaledr As DAO.Recordset
                Dim rstransferoutdr As DAO.Recordset
                ' Sales are total minus prodwisediscount per invoice, summed over sale, wholesale
                ' and posted transferout rows; an invoice with total 1000 and line discount 40
                ' contributes 960.
                rssaledr = DB.OpenRecordset("select sum(sale.total-sale.prodwisediscount) as saledr from  sale where invdate between #" & Mid(ddate, 4, 2) & "-" & Mid(ddate, 1, 2) & "-" & Mid(ddate, 7, 4) & "# and #" & Mid(cdtt2, 4, 2) & "-" & Mid(cdtt2, 1, 2) & "-" & Mid(cdtt2, 7, 4) & "#", DAO.RecordsetTypeEnum.dbOpenDynaset)
                If IsNumeric(rssaledr.Fields("saledr").Value) Then
                    saledr = Format(rssaledr.Fields("saledr").Value, "#########0.00")
                End If

                ' Wholesale invoices use the same total-minus-line-discount formula and the same
                ' invdate range as retail sales.
                rswholesaledr = DB.OpenRecordset("select sum(wholesale.total-wholesale.prodwisediscount) as saledr from  wholesale where invdate between #" & Mid(ddate, 4, 2) & "-" & Mid(ddate, 1, 2) & "-" & Mid(ddate, 7, 4) & "# and #" & Mid(cdtt2, 4, 2) & "-" & Mid(cdtt2, 1, 2) & "-" & Mid(cdtt2, 7, 4) & "#", DAO.RecordsetTypeEnum.dbOpenDynaset)
                If IsNumeric(rswholesaledr.Fields("saledr").Value) Then
                    saledr += Format(rswholesaledr.Fields("saledr").Value, "#########0.00")
                End If

                rstransferoutdr = DB.OpenRecordset("select sum(transferout.total-transferout.prodwisediscount) as saledr from  transferout where invdate between #" & Mid(ddate, 4, 2) & "-" & Mid(ddate, 1, 2) & "-" & Mid(ddate, 7, 4) & "# and #" & Mid(cdtt2, 4, 2) & "-" & Mid(cdtt2, 1, 2) & "-" & Mid(cdtt2, 7, 4) & "# and postinginaccount = true ", DAO.RecordsetTypeEnum.dbOpenDynaset)
                If IsNumeric(rstransferoutdr.Fields("saledr").Value) Then
                    saledr += Format(rstransferoutdr.Fields("saledr").Value, "#########0.00")
                End If

                '===========================================

                Dim grosstotal As Double = 0
                Dim grosstotal2 As Double = 0
                Dim diff2 As Double = 0
                Dim pdiff2 As Double = 0
                Dim cdiff2 As Double = 0

                Dim bs As Double = 0
                Dim bs2 As Double = 0

                Dim pcount As Integer
                Dim ccount2 As Integer = 1
                Dim a As Integer = 1



                ' pdiff2 and cdiff2 are the two sides of the trading account. Each figure goes on
                ' its usual side when non-negative; when negative, its absolute value goes on the
                ' other side. Either way cdiff2 minus pdiff2 moves by the signed amount, so this
                ' sign handling never changes the gross result.
                pdiff2 = 0.0
                cdiff2 = 0.0
                ccount = 1



                ' Opening stock goes on the pdiff2 side, together with purchases and direct
                ' expenses.
                If ss2 >= 0 Then
                    ccount2 = ccount2 + 1
                    pdiff2 = pdiff2 + Format(ss2, "#########0.00")
                Else
                    ccount = ccount + 1
                    dcount = dcount + 1
                    cdiff2 = cdiff2 + Format(ss2 * -1, "#########0.00")
                End If

                pcount = pcount + 1

                'balance yet to go account heads
                '------------------------------------------
                mytable3.Index = "party1"
                ' These seeks move the shared mytable3 and mytable20 cursors. When the keys exist,
                ' mytable3 ends on key 4 and mytable20 on key 15, not on the acc row found
                ' earlier, and callers see that position after the function returns.
                mytable20.Index = "groupaccount1"
                mytable3.Seek("=", 3)

                ' Sales go on the cdiff2 side, together with closing stock.
                If saledr >= 0 Then
                    ccount = ccount + 1
                    cdiff2 = cdiff2 + Format(saledr, "##########0.00")
                Else
                    ccount2 = ccount2 + 1
                    dcount = 1
                    pdiff2 = pdiff2 + Format(saledr * -1, "#########0.00")
                End If

                pcount = pcount + 1

                mytable3.Index = "party1"


                mytable3.Seek("=", 2)


                ' Purchases, including posted transfers in, go on the pdiff2 side.
                If purchasedr >= 0 Then
                    ccount2 = ccount2 + 1
                    pdiff2 = pdiff2 + Format(purchasedr, "#########0.00")
                Else
                    ccount = ccount + 1
                    dcount = 1
                    cdiff2 = cdiff2 + Format(purchasedr * -1, "##########0.00")
                End If

                pcount = pcount + 1


                mytable3.Index = "party1"
                mytable3.Seek("=", 4)

                'closing stock
                If closing >= 0 Then
                    ' Closing stock goes on cdiff2, next to sales.
                    ccount = ccount + 1
                    cdiff2 = cdiff2 + Format(closing, "#########0.00")
                Else
                    ccount2 = ccount2 + 1
                    dcount = 1
                    pdiff2 = pdiff2 + Format(closing * -1, "#########0.00")
                End If

                pcount = pcount + 1

                mytable20.Index = "groupaccount1"
                mytable20.Seek("=", 10)

                'direct expenses
                If directexpdr >= 0 Then
                    ' Direct expenses, already net of freight, go on pdiff2.
                    ccount2 = ccount2 + 1
                    pdiff2 = pdiff2 + Format(directexpdr, "##########0.00")
                Else
                    ccount = ccount + 1
                    dcount = 1
                    cdiff2 = cdiff2 + Format(directexpdr * -1, "##########0.00")
                End If

                pcount = pcount + 1

                '======================================================
                'gross profit

                diff2 = cdiff2 - pdiff2

                ' diff2 is gross profit: sales + closing - opening - purchases - direct expenses.
                ' With sales 1000, closing 300, opening 200, purchases 700 and direct expenses 50,
                ' cdiff2 is 1300, pdiff2 is 950 and diff2 is 350. Adding diff2 to the lighter side
                ' balances the two totals and leaves diff2 unchanged.
                If diff2 >= 0 Then
                    ccount2 = ccount2 + 1
                    pdiff2 = pdiff2 + Format(diff2, "##########0.00")
                Else
                    ccount = ccount + 1
                    cdiff2 = cdiff2 + Format(diff2 * -1, "#########0.00")
                End If

                pcount = pcount + 1

                If ccount2 > ccount Then
                    pcount = ccount2
                Else
                    pcount = ccount
                End If

                diff = 0

                pcount = pcount + 1
                pcount = pcount + 1

                ' The trading totals are dropped and the profit-and-loss account starts over from
                ' gross profit alone. A gross profit of 350 opens pdiff2 at 350; a gross loss of
                ' 120 would open cdiff2 at 120 instead.
                pdiff2 = 0
                cdiff2 = 0

                If diff2 >= 0 Then
                    pdiff2 = Format(diff2, "##########0.00")
                Else
                    cdiff2 = Format(diff2 * -1, "#########0.00")
                End If

                If pdiff2 >= 0 Then
                    ccount2 = ccount2 + 1
                Else
                    ccount = ccount + 1
                End If

                pcount = pcount + 1

                ccount2 = pcount
                ccount = pcount
                '================================================================================
                mytable20.Seek("=", 11)
                ' Here cdiff2 takes indirect expenses while pdiff2 holds gross profit, so a
                ' non-negative tt lowers the result and a negative tt raises it by its absolute
                ' value.
                If tt >= 0 Then
                    ccount2 = ccount2 + 1
                    cdiff2 = cdiff2 + Format(tt, "##########0.00")
                Else
                    ccount = ccount + 1
                    dcount = 1
                    pdiff2 = pdiff2 + Format(tt * -1, "#########0.00")
                End If


                pcount = pcount + 1

                mytable20.Seek("=", 15)

                ' A non-negative incomedr is added to pdiff2, and a negative one puts its absolute
                ' value on cdiff2. In both cases pdiff2 minus cdiff2 moves by exactly incomedr.
                If incomedr >= 0 Then
                    ccount = ccount + 1
                    pdiff2 = pdiff2 + Format(incomedr, "#########0.00")
                Else
                    ccount2 = ccount2 + 1
                    dcount = 1
                    cdiff2 = cdiff2 + Format(incomedr * -1, "#########0.00")
                End If

                pcount = pcount + 1


                ' Whatever the signs, diff works out to diff2 - tt + incomedr. Continuing the
                ' example with tt 100 and incomedr -20: pdiff2 is 350, cdiff2 is 100 + 20 = 120,
                ' and diff is 230.
                diff = pdiff2 - cdiff2

                ' This balancing step adds diff to the lighter side so both totals match. It does
                ' not change diff or the value returned.
                If diff >= 0 Then
                    ccount2 = ccount2 + 1

                    cdiff2 = cdiff2 + Format(diff, "#########0.00")
                Else
                    ccount = ccount + 1
                    pdiff2 = pdiff2 + Format(diff * -1, "##########0.00")
                    dcount = 1
                End If

                pcount = pcount + 2

                If ccount2 > ccount Then
                    pcount = ccount2
                Else
                    pcount = ccount
                End If

                pcount = pcount + 2


                ' Returns the net figure as a Double, without the two-decimal Format used in the
                ' early branch, so callers get a String from one path and a Double from the other.
                ReturnPLAc = diff

            End If

        End If


    End Function
End Module
