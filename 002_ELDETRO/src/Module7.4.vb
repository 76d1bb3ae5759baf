' Builds and shows a running ledger for one party, taken from the number at the end of the form's
' party text, covering the period from the company's year start to the date in the form's Text6.
' All of the party's transactions in that range are first loaded into one DataSet: purchases,
' transfer-ins, debit notes, sales, wholesales, transfer-outs, credit notes, and the money,
' voucher, journal and mjournal detail lines. The code then walks the period one day at a time and
' appends grid rows in a fixed order for each day, carrying the balance in open from the party's
' opening amounts. It relies on the module-level PartyTableAll and pms, and filters PartyTableAll
' through its single shared default view. It ends with a totals row and shows the table in a modal
' grid form.
Imports System.Data.OleDb
Imports AxMSHierarchicalFlexGridLib
Imports ADODB
Imports AxMicrosoft.Vbe.Interop.Forms
Partial Module Module7
    ''' <summary>
    ''' asFrm is late-bound, so the passed form must expose TextParty and Text6 controls; a missing
    ''' member only fails at run time, inside the Try.
    ''' </summary>
    Public Sub PartyLedgerDistribution(ByRef asFrm As Object)
        Dim d As Date = Now
        Dim MNum As String, VocNum As String
        Dim mType As String, sType As String, VocType As String, jType As String, JoType As String
        Dim MCode As Integer, m As Integer, SCode As Integer, VocCode As Integer, JCode As Integer, JoCode As Integer
        Dim MDebitType As String, SdebitType As String, VocDebitType As String, JDebitType As String, JoDebitType As String
        Dim MDrAmt As String, VocDrAmt As String, JDrAmt As String, JoDrAmt As String
        Dim MDate As Date, SDate As String, ClDate As String, MPartyName As String
        Dim MCrAmt As Double, SCrAmt As Double, VocCrAmt As Double, JCrAmt As Double, JoCrAmt As Double
        Dim MRemark As String, FDate As Date
        Dim Rnum As Integer, PType As String
        Dim TCrAmt As Double
        Dim TR(7) As String, PurDt As DataTable
        Dim TName As String
        Dim i As Integer, Counter As Integer, open As Double
        Dim PartyCode As Integer
        Dim clamt As Double
        Dim SaleTable As DataTable, PTable As DataTable, V1 As DataView, PCodeName As DataTable, PCodeV1 As DataView
        Dim Ind As Integer
        Dim CDT1 As String, CDT2 As String
        Dim CSDT1 As String, CSDT2 As String
        Try
            Dim MDebitamt As Double
            Dim MCramount As Double
            Dim VocDebitamt As Double
            Dim Vocramount As Double
            Dim JDebitamt As Double
            Dim Jramount As Double
            Dim JoDebitamt As Double
            Dim Joramount As Double
            Dim TS As String, TP As String
            Dim PartyCol As String, PNC As Integer

            Dim IndName As String, PMno As String
            Dim Newrow1 As DataRow
            Dim AllCrAmount As Double = 0
            Dim AllDrAmount As Double = 0

            Dim TransferDt As DataTable, PCRate As DataTable
            Dim TpDt As String, TSno As String, AT As String, ATP As String

            Dim CDt4 As String, CDt5 As String
            Dim conversion As DataTable
            Dim pname As String
            Dim QSno As String, QPNC As Integer, QD As Integer
            Dim QueryTable As DataTable
            Dim TotalAmount As Double, IntRate As Double
            Dim Roff As Double
            Dim RCP As Double, RCR As Double
            Dim AccBs, AccRs As String, Nm As String
            Dim pcr, tpcr, pnm As Integer
            Dim AccName, CreditVchDt, VchName, CreditBSNm As String

            Dim TableName As String, tempdr As DataRow, PCode As String

            ' The party text is expected to end with the numeric party code after the last space;
            ' an empty box ends the method without showing anything.
            PCode = asFrm.TextParty.Text()
            If PCode = "" Then Exit Sub

            Dim lenBeforeName As Integer
            ' For "Ram Traders 105" the last space is at index 11, so lenBeforeName is 12 and
            ' Val("105") gives SCode 105. With no space, LastIndexOf returns -1, lenBeforeName is
            ' 0 and the whole text goes through Val.
            lenBeforeName = PCode.LastIndexOf(" ") + 1
            SCode = Val(PCode.Substring(lenBeforeName))

            ' Every later party lookup reads PartyTableAll, so KbPartyThreadTsk is called first
            ' whenever that table has no rows.
            If PartyTableAll.Rows.Count = 0 Then
                KbPartyThreadTsk(Nothing, "", 1, "", 0)
            End If

            PCodeName = New DataTable()
            ' DefaultView returns the same DataView object each time, so PCodeV1 and V1 are one
            ' view. ToTable copies the filtered rows now, so PCodeName keeps them after V1 changes
            ' the filter on the next lines.
            PCodeV1 = PartyTableAll.DefaultView()
            ' The names of party codes 2, 6 and 3 label the purchase, debit-note and sale/credit
            ' rows further down.
            PCodeV1.RowFilter() = "pcode=2 or pcode=6 or pcode=3 or pcode=7"
            PCodeName = PCodeV1.ToTable()

            V1 = PartyTableAll.DefaultView()
            V1.RowFilter() = "pcode=" & SCode.ToString
            If V1.Count() = 0 Then Exit Sub
            Dim ActType As Integer = V1(0).Item("accounttype")
            ' Parties with these account types end the method silently, and no ledger form is
            ' shown.
            If ActType = 8 Or ActType = 9 Or ActType = 10 Or ActType = 12 Or ActType = 13 Or ActType = 20 Then Exit Sub
            pname = V1(0).Item("pname")

            Dim CompanyTable As DataTable
            CompanyTable = New DataTable
            Dim ParameterTable As DataTable
            ParameterTable = New DataTable
            Dim strsql1 = ""
            Dim adp1 As New OleDbDataAdapter()
            strsql1 = "select * from [company]"
            adp1 = New OleDbDataAdapter(strsql1, pms.ADOStrcnn)
            adp1.Fill(CompanyTable)
            adp1.Dispose()

            strsql1 = "Select * from parameter"
            adp1 = New OleDbDataAdapter(strsql1, pms.ADOStrcnn)
            adp1.Fill(ParameterTable)
            adp1.Dispose()

            ' The period starts at yearfrom in the first company row and ends at the date typed in
            ' Text6, with both ends included.
            pms.cdt1 = (CompanyTable.Rows(0)("yearfrom"))
            pms.cdt2 = Format(CDate(asFrm.Text6.Text), "dd/MM/yyyy")
            Dim Zds As DataSet = New DataSet
            Dim STD As DataTable = New DataTable()
            Dim sConn As OleDbConnection = New OleDbConnection()
            Dim TransDate As String
            ' Access SQL takes #...# date literals month-first, hence MM-dd-yyyy, and BETWEEN
            ' includes both end dates. Every query below reuses this one string.
            TransDate = " #" & Format(pms.cdt1, "MM-dd-yyyy") & "# And #" & Format(pms.cdt2, "MM-dd-yyyy") & "# "
            sConn.ConnectionString() = pms.ADOStrcnn
            sConn.Open()

            ' Sales flagged Cancel = 'Y' are left out, but a null flag still counts. Only this
            ' query filters on a cancel flag.
            strsql1 = "Select invno, invdate, gross, remarks from sale where invdate between " & TransDate & " And pcode = " & SCode.ToString.Trim & " And ([Sale].[Cancel] Is Null Or [Sale].[Cancel] <> 'Y') order by [invdate],[invno]"
            adp1 = New OleDbDataAdapter(strsql1, sConn)

            STD.TableName = "Sale"
            adp1.Fill(STD)
            Zds.Tables.Clear()
            Zds.Tables.Add(STD)

            Dim WholeSaleTable As DataTable
            WholeSaleTable = New DataTable
            WholeSaleTable.Clear()
            WholeSaleTable = New DataTable
            WholeSaleTable.TableName = "Wholesale"
            strsql1 = "Select invno, invdate, gross, remarks from wholesale where invdate between " & TransDate & " And pcode = " & SCode.ToString.Trim & " order by [invdate],[invno]"
            adp1 = New OleDbDataAdapter(strsql1, sConn)
            adp1.Fill(WholeSaleTable)
            Zds.Tables.Add(WholeSaleTable)

            Dim CrTable As DataTable
            CrTable = New DataTable
            CrTable.Clear()
            CrTable = New DataTable
            CrTable.TableName = "Credit"
            strsql1 = "Select credit.* from credit where creditdate between " & TransDate & " And pcode = " & SCode.ToString.Trim & " order by [creditdate],[creditno]"
            adp1 = New OleDbDataAdapter(strsql1, sConn)
            adp1.Fill(CrTable)
            Zds.Tables.Add(CrTable)

            Dim DrTable As DataTable
            DrTable = New DataTable
            DrTable.Clear()
            DrTable = New DataTable
            DrTable.TableName = "Debit"
            ' Debit notes are selected by the creditdate and creditno columns, the same columns
            ' the credit table uses, and the loop below reads them by those names.
            strsql1 = "Select debit.* from debit where creditdate between " & TransDate & " And pcode = " & SCode.ToString.Trim & " order by [creditdate],[creditno]"
            adp1 = New OleDbDataAdapter(strsql1, sConn)
            adp1.Fill(DrTable)
            Zds.Tables.Add(DrTable)

            Dim TrOutTable As DataTable
            TrOutTable = New DataTable
            TrOutTable.Clear()
            TrOutTable = New DataTable
            TrOutTable.TableName = "Tout"
            ' Only transfer-outs marked postinginaccount = True reach the ledger; the transfer-in
            ' query below uses the same rule.
            strsql1 = "Select invno, invdate, gross, remarks from transferout where invdate between " & TransDate & " And postinginaccount = True And pcode = " & SCode.ToString.Trim & " Order by [invdate],[invno]"
            adp1 = New OleDbDataAdapter(strsql1, sConn)
            adp1.Fill(TrOutTable)
            Zds.Tables.Add(TrOutTable)

            Dim MoneyTable As DataTable
            MoneyTable = New DataTable
            MoneyTable.TableName = "dtMoney"
            Dim VoucherTable As DataTable = New DataTable
            VoucherTable.TableName = "dtVoucher"
            Dim JournalTable As DataTable = New DataTable
            JournalTable.TableName = "dtJournal"
            Dim MJournalTable As DataTable = New DataTable
            MJournalTable.TableName = "dtMJournal"

            Dim MoneyDetailTable As DataTable
            MoneyDetailTable = New DataTable
            MoneyDetailTable.Clear()
            MoneyDetailTable = New DataTable
            MoneyDetailTable.TableName = "MoneyDetails"
            ' The self-join returns every line of each money entry that has at least one line for
            ' this party in range, including the other accounts' lines. The day loop needs those
            ' lines to name the contra account.
            strsql1 = "SELECT moneydetail.mno,moneydetail.mdate, moneydetail.cramount, moneydetail.dramount,moneydetail.pcode,moneydetail.acctype  FROM moneydetail INNER JOIN moneydetail AS md1 ON moneydetail.mno = md1.mno WHERE md1.pcode=" & SCode.ToString & " And md1.mdate Between " & TransDate & " ORDER BY moneydetail.mdate, moneydetail.mno"
            adp1 = New OleDbDataAdapter(strsql1, sConn)
            adp1.Fill(MoneyDetailTable)
            Zds.Tables.Add(MoneyDetailTable)
            ' The header rows only supply narration, so they are filtered by date alone and
            ' matched to the details later by mno.
            strsql1 = "select mno, mdate, narration from [money] where mdate between " & TransDate
            adp1.Dispose()
            adp1 = New OleDbDataAdapter(strsql1, sConn)
            adp1.Fill(MoneyTable)

            Dim VoucherDetailTable As DataTable
            VoucherDetailTable = New DataTable
            VoucherDetailTable.Clear()
            VoucherDetailTable = New DataTable
            VoucherDetailTable.TableName = "VoucherDetails"
            strsql1 = "SELECT voucherdetail.mno,voucherdetail.mdate, voucherdetail.cramount, voucherdetail.dramount,voucherdetail.pcode,voucherdetail.acctype FROM voucherdetail INNER JOIN voucherdetail AS md1 ON voucherdetail.mno = md1.mno WHERE md1.pcode=" & SCode.ToString & " And md1.mdate Between " & TransDate & " ORDER BY voucherdetail.mdate, voucherdetail.mno"
            adp1 = New OleDbDataAdapter(strsql1, sConn)
            adp1.Fill(VoucherDetailTable)
            Zds.Tables.Add(VoucherDetailTable)
            strsql1 = "select mno, mdate, narration from [voucher]  where mdate between " & TransDate
            adp1.Dispose()
            adp1 = New OleDbDataAdapter(strsql1, sConn)
            adp1.Fill(VoucherTable)

            Dim JournalDetailTable As DataTable
            JournalDetailTable = New DataTable
            JournalDetailTable.Clear()
            JournalDetailTable = New DataTable
            JournalDetailTable.TableName = "journaldetail"
            strsql1 = "SELECT journaldetail.mno,journaldetail.mdate, journaldetail.cramount, journaldetail.dramount,journaldetail.pcode,journaldetail.acctype FROM journaldetail INNER JOIN journaldetail AS md1 ON journaldetail.mno = md1.mno WHERE md1.pcode=" & SCode.ToString & " And md1.mdate Between " & TransDate & " ORDER BY journaldetail.mdate, journaldetail.mno"
            adp1 = New OleDbDataAdapter(strsql1, sConn)
            adp1.Fill(JournalDetailTable)
            Zds.Tables.Add(JournalDetailTable)
            strsql1 = "select mno, mdate, narration from [journal]  where mdate between " & TransDate
            adp1.Dispose()
            adp1 = New OleDbDataAdapter(strsql1, sConn)
            adp1.Fill(JournalTable)


            Dim PurchaseTable As DataTable
            PurchaseTable = New DataTable
            PurchaseTable.Clear()
            PurchaseTable = New DataTable
            PurchaseTable.TableName = "Purchase"
            ' Purchases carry both gross and invamt. The ledger row shows gross in its label but
            ' posts invamt as the credit.
            strsql1 = "Select sno, sdate, gross, invamt, remarks from purchase where sdate between " & TransDate & " And pcode = " & SCode.ToString.Trim & " order by [sdate],[sno]"
            adp1 = New OleDbDataAdapter(strsql1, sConn)
            adp1.Fill(PurchaseTable)
            Zds.Tables.Add(PurchaseTable)

            Dim TransferInTable As DataTable
            TransferInTable = New DataTable
            TransferInTable.Clear()
            TransferInTable = New DataTable
            TransferInTable.TableName = "Tin"
            strsql1 = "Select sno, sdate, gross, invamt, remarks from transferin where sdate between " & TransDate & " And postinginaccount = True And pcode = " & SCode.ToString.Trim & " order by [sdate],[sno]"
            adp1 = New OleDbDataAdapter(strsql1, sConn)
            adp1.Fill(TransferInTable)
            Zds.Tables.Add(TransferInTable)

            Dim MJournalDetailTable As DataTable
            MJournalDetailTable = New DataTable
            MJournalDetailTable.Clear()
            MJournalDetailTable = New DataTable
            MJournalDetailTable.TableName = "Mjournaldetail"
            strsql1 = "SELECT Mjournaldetail.mno,Mjournaldetail.mdate, Mjournaldetail.cramount, Mjournaldetail.dramount,Mjournaldetail.pcode,Mjournaldetail.acctype FROM Mjournaldetail INNER JOIN Mjournaldetail AS md1 ON Mjournaldetail.mno = md1.mno WHERE md1.pcode=" & SCode.ToString & " And md1.mdate Between " & TransDate & " ORDER BY Mjournaldetail.mdate, Mjournaldetail.mno"
            adp1 = New OleDbDataAdapter(strsql1, sConn)
            adp1.Fill(MJournalDetailTable)
            Zds.Tables.Add(MJournalDetailTable)
            strsql1 = "select mno, mdate, narration from [mjournal]  where mdate between " & TransDate
            adp1.Dispose()
            adp1 = New OleDbDataAdapter(strsql1, sConn)
            adp1.Fill(MJournalTable)

            ' All columns are strings, and the loop fills them by index: 0 date, 1 particulars, 2
            ' number, 3 debit, 4 credit, 5 balance, 6 narration, 7 entry no, 8 entry type.
            Dim AllPartyCode As New DataTable
            AllPartyCode.Columns.Add(New DataColumn("Date", GetType(String)))
            AllPartyCode.Columns.Add(New DataColumn("Particulars", GetType(String)))
            AllPartyCode.Columns.Add(New DataColumn("No.", GetType(String)))
            AllPartyCode.Columns.Add(New DataColumn("Debit Amt.", GetType(String)))
            AllPartyCode.Columns.Add(New DataColumn("Credit Amt.", GetType(String)))
            AllPartyCode.Columns.Add(New DataColumn("Balance", GetType(String)))
            AllPartyCode.Columns.Add(New DataColumn("Narration", GetType(String)))
            AllPartyCode.Columns.Add(New DataColumn("Entry NO", GetType(String)))
            AllPartyCode.Columns.Add(New DataColumn("Entry Type", GetType(String)))

            ' A positive opening balance is a debit. Dr opening 5000 with Cr opening 2000 gives
            ' open = 3000, shown as "3000.00 Dr.".
            open = PartyTableAll.Compute("sum(dropening)-sum(cropening)", "pcode=" & SCode.ToString)

            ' FDate steps from the period start to pms.cdt2 one day at a time. Within each day the
            ' rows follow the fixed order of the blocks below, so the balance column depends on
            ' that order.
            FDate = pms.cdt1
            Counter = 0

            ' The row is attached to the table first and filled afterwards. This works because the
            ' DataRow stays the same object once added.
            Newrow1 = AllPartyCode.NewRow()
            AllPartyCode.Rows.Add(Newrow1)
            Newrow1(1) = "Op. Bal. :"
            ' A zero opening shows "0.00 Dr." here, whereas the later rows use > 0, so a zero
            ' running balance there shows "0.00 Cr.".
            If open >= 0 Then
                Newrow1(5) = Format(open, "########0.00") & " Dr."
            ElseIf open < 0 Then
                Newrow1(5) = Format(open * (-1), "########0.00") & " Cr."
            End If
            Dim RowIndex As Integer = 2

            Dim chd As String = "Purchase: " & Format(Now, "hh:mm:ss")
            Dim View1 As DataView

            'Purchase
            While (FDate <= pms.cdt2)
                PTable = New DataTable()
                TName = " "
                TS = " "
                Ind = 1
                ' Pass 1 reads purchases and pass 2 reads transfer-ins; both reduce the balance
                ' the same way and differ only in prefix.
                Do While (Ind <= 2)
                    If Ind = 1 Then
                        PTable = Zds.Tables("Purchase")
                        TS = "PUR-"
                        TName = "purchasedetail"
                    ElseIf Ind = 2 Then
                        PTable = Zds.Tables("Tin")
                        ' The transfer-in number prefix comes from the first parameter row, plus a
                        ' dash.
                        TS = ParameterTable.Rows(0)("tinreportword").ToString & "-"
                        TName = "transferindetail"
                    End If
                    View1 = PTable.DefaultView()
                    View1.RowFilter() = "sdate=#" & Format(FDate, "MM/dd/yyyy") & "#"
                    ' The filtered view only decides whether to skip this source for the day. The
                    ' rows themselves come from the unfiltered table below.
                    If View1.Count = 0 Then
                        Ind += 1
                        Continue Do
                    End If
                    ' Every row of the source is compared with FDate on each day, so the work
                    ' grows with the number of days times the number of rows.
                    For Each K As DataRow In PTable.Rows
                        If K("sdate") = FDate Then
                            Newrow1 = AllPartyCode.NewRow()
                            AllPartyCode.Rows.Add(Newrow1)
                            Newrow1(0) = Format(FDate, "dd/MM/yyyy")
                            For i = 0 To PCodeName.Rows.Count - 1
                                If PCodeName.Rows(i)("pcode") = 2 Then
                                    ' The label uses the name of party code 2 with this row's
                                    ' gross. If that code appears more than once, the last match
                                    ' wins.
                                    Newrow1(1) = PCodeName.Rows(i)("pname").ToString.Trim & " (" & Format(K("gross"), "#########0.00") & " )"
                                Else
                                End If
                            Next
                            Newrow1(2) = TS & K("sno").ToString.Trim
                            ' Val of the text form turns a null invamt into 0 instead of raising
                            ' an error.
                            Newrow1(4) = Format(Val(K("invamt").ToString), "########0.00")
                            Newrow1(3) = ""
                            AllCrAmount = AllCrAmount + Val(K("invamt").ToString)
                            ' A purchase is a credit to the party: with open at 1000, an invamt of
                            ' 400 leaves 600, shown as "600.00 Dr.".
                            open = open - Val(K("invamt").ToString)
                            If open > 0 Then
                                Newrow1(5) = Format((open), "########0.00") & " Dr."
                            Else
                                Newrow1(5) = Format((open * (-1)), "########0.00") & " Cr."
                            End If
                            Newrow1(6) = K("remarks")
                        End If
                    Next
                    Ind = Ind + 1
                Loop
                chd = chd & vbCrLf & "Debit: " & Format(Now, "hh:mm:ss")

                'Debit
                PTable = New DataTable()
                PTable = Zds.Tables("Debit")
                ' The filter on the previous table's default view is cleared before View1 moves
                ' on, so no day filter is left on that view.
                View1.RowFilter() = ""
                View1 = PTable.DefaultView()

                ' Debit notes raise the balance by gross and are labelled with the name of party
                ' code 6.
                View1.RowFilter() = "creditdate=#" & Format(FDate, "MM/dd/yyyy") & "#"
                If View1.Count = 0 Then
                Else
                    For Each K As DataRow In PTable.Rows
                        If K("creditdate") = FDate Then
                            Newrow1 = AllPartyCode.NewRow()
                            AllPartyCode.Rows.Add(Newrow1)
                            Newrow1(0) = Format(FDate, "dd/MM/yyyy")
                            For i = 0 To PCodeName.Rows.Count - 1
                                If PCodeName.Rows(i)("pcode") = 6 Then
                                    Newrow1(1) = PCodeName.Rows(i)("pname").ToString.Trim & " (" & Format(K("gross"), "#########0.00") & " )"
                                Else
                                End If
                            Next
                            Newrow1(2) = "DBT - " & K("creditno").ToString.Trim
                            Newrow1(3) = Format(K("gross"), "########0.00")
                            AllDrAmount = AllDrAmount + K("gross")
                            Newrow1(4) = ""
                            ' K("gross") is added directly, not through Val, so a null gross
                            ' raises an error and ends in the catch handler's message box.
                            open = open + K("gross")
                            If open > 0 Then
                                Newrow1(5) = Format((open), "########0.00") & " Dr."
                            Else
                                Newrow1(5) = Format((open * (-1)), "########0.00") & " Cr."
                            End If
                            Newrow1(6) = K("remarks")
                        End If
                    Next
                End If

                chd = chd & vbCrLf & "sale: " & Format(Now, "hh:mm:ss")

                'Sale & Other
                PTable = New DataTable

                TName = " "
                TS = " "
                Ind = 1
                ' Passes 1 to 3 read sale, wholesale and transfer-out in that order; all three
                ' post gross as a debit.
                Do While (Ind <= 3)
                    If Ind = 1 Then
                        View1.RowFilter() = ""
                        View1 = Zds.Tables("Sale").DefaultView
                        ' When salereportword is blank, sale numbers get no prefix and no dash.
                        If Len(ParameterTable.Rows(0)("salereportword").ToString) > 0 Then
                            TS = ParameterTable.Rows(0)("salereportword").ToString & "-"
                        Else
                            TS = ""
                        End If
                        TName = "saledetail"
                    ElseIf Ind = 2 Then
                        View1.RowFilter() = ""
                        View1 = Zds.Tables("Wholesale").DefaultView
                        TS = "WHL-"
                        TName = "wholesaledetail"
                    ElseIf Ind = 3 Then
                        View1.RowFilter() = ""
                        View1 = Zds.Tables("Tout").DefaultView
                        TS = ParameterTable.Rows(0)("toutreportword").ToString & "-"
                        TName = "transferoutdetail"
                    End If
                    TP = ""
                    TP = "#" & Format(FDate, "MM/dd/yyyy") & "#"
                    View1.RowFilter() = "invdate=" & TP

                    ' ToTable gives a copy of the rows that match the day filter, so this loop
                    ' reads only this day's invoices; the date check inside still applies.
                    For Each K As DataRow In View1.ToTable.Rows
                        If K("invdate") = FDate Then
                            Newrow1 = AllPartyCode.NewRow()
                            AllPartyCode.Rows.Add(Newrow1)
                            Newrow1(0) = Format(FDate, "dd/MM/yyyy")
                            For i = 0 To PCodeName.Rows.Count - 1
                                If PCodeName.Rows(i)("pcode") = 3 Then
                                    Newrow1(1) = "To - " & PCodeName.Rows(i)("pname").ToString.Trim & " (" & Format(K("gross"), "########0.00") & ")"
                                Else
                                End If
                            Next
                            Newrow1(2) = TS & K("invno").ToString.Trim
                            Newrow1(4) = ""
                            Newrow1(3) = Format(K("gross"), "########0.00")
                            AllDrAmount = AllDrAmount + K("gross")
                            open = open + K("gross")
                            If open > 0 Then
                                Newrow1(5) = Format((open), "########0.00") & " Dr."
                            Else
                                Newrow1(5) = Format((open * (-1)), "########0.00") & " Cr."
                            End If
                            Newrow1(6) = K("remarks")
                            ' Only sale, wholesale and transfer-out rows fill Entry NO and set
                            ' Entry Type to "0"; every other row leaves both columns empty.
                            Newrow1(7) = K("invno")
                            Newrow1(8) = "0"
                        End If
                    Next


                    Ind = Ind + 1
                Loop
                chd = chd & vbCrLf & "Credit: " & Format(Now, "hh:mm:ss")


                View1.RowFilter() = ""
                'Credit
                View1 = Zds.Tables("Credit").DefaultView
                TP = ""
                ' Credit notes are matched by creditdate, the same column used for debit notes
                ' above.
                TP = "#" & Format(FDate, "MM-dd-yyyy") & "#"
                View1.RowFilter() = "creditdate=" & TP
                If View1.Count = 0 Then
                Else
                    For Each K As DataRow In View1.ToTable.Rows
                        If K("creditdate") = FDate Then
                            Newrow1 = AllPartyCode.NewRow()
                            AllPartyCode.Rows.Add(Newrow1)
                            Newrow1(0) = Format(FDate, "dd/MM/yyyy")
                            For i = 0 To PCodeName.Rows.Count - 1
                                If PCodeName.Rows(i)("pcode") = 3 Then
                                    Newrow1(1) = "By - " & PCodeName.Rows(i)("pname").ToString.Trim & " (" & Format(K("gross"), "########0.00") & ")"
                                Else
                                End If
                            Next
                            Newrow1(2) = "CDT - " & K("creditno").ToString.Trim
                            Newrow1(4) = Format(K("gross"), "########0.00")
                            AllCrAmount = AllCrAmount + K("gross")

                            Newrow1(3) = ""
                            ' A credit note lowers the balance: open at 600 with a gross of 250
                            ' gives 350 Dr.
                            open = open - K("gross")
                            If open > 0 Then
                                Newrow1(5) = Format((open), "########0.00") & " Dr."
                            Else
                                Newrow1(5) = Format((open * (-1)), "########0.00") & " Cr."
                            End If
                            Newrow1(6) = K("remarks")
                        End If
                    Next

                End If

                'Money
                chd = chd & vbCrLf & "Money: " & Format(Now, "hh:mm:ss")
                PTable.Clear()
                PTable = New DataTable()
                TName = " "
                TS = " "
                Dim pcrView1 As DataTable

                Dim ViewCR As DataView
                pcrView1 = New DataTable()
                Ind = 1
                ' Passes 1 to 4 read money, voucher, journal and mjournal detail lines; the same
                ' Ind later picks the header table for the narration.
                Do While (Ind <= 4)
                    If Ind = 1 Then
                        PTable = Zds.Tables("MoneyDetails")
                        TName = "moneydetail"
                        TS = "MRT-"
                    ElseIf Ind = 2 Then
                        PTable = Zds.Tables("VoucherDetails")
                        TName = "voucherdetail"
                        TS = "VHR-"
                    ElseIf Ind = 3 Then
                        PTable = Zds.Tables("journaldetail")
                        TName = "journaldetail"
                        TS = "JRL-"

                    ElseIf Ind = 4 Then
                        PTable = Zds.Tables("MJournalDetail")
                        TName = "mjournaldetail"
                        TS = "MJRL-"
                    End If
                    View1.RowFilter() = ""
                    ' From here View1 is PTable's default view, which is the same object that
                    ' ViewCR takes below.
                    View1 = PTable.DefaultView
                    View1.RowFilter() = "mdate=#" & Format(FDate, "MM/dd/yyyy") & "#"
                    If View1.Count = 0 Then
                        Ind += 1
                        Continue Do
                    End If
                    ' The loop walks PTable.Rows rather than View1, so changing the filter through
                    ' ViewCR, the same default view, does not disturb the loop.
                    For Each K As DataRow In PTable.Rows
                        Dim Mdt As DateTime = CDate(K("mdate"))
                        If (Mdt) = (FDate) Then
                            ' Only this party's own lines become ledger rows; the other lines of
                            ' the same entry are only looked up as the contra side.
                            If K("pcode") = SCode Then
                                Newrow1 = AllPartyCode.NewRow()
                                AllPartyCode.Rows.Add(Newrow1)
                                Newrow1(0) = Format(FDate, "dd/MM/yyyy")
                                Newrow1(2) = TS & K("mno").ToString.Trim
                                PMno = K("mno").ToString.Trim
                                ViewCR = PTable.DefaultView
                                ' A Dr line for the party is posted as a debit and labelled "To -"
                                ' with the account from the entry's Cr line.
                                If (K("acctype").ToString.ToUpper = "DR") Then
                                    ViewCR.RowFilter() = ""
                                    ViewCR.RowFilter() = "mno='" & PMno.Trim & "' and acctype = 'Cr'"
                                    V1.RowFilter() = ""
                                    ' Only the first contra line is named. If the entry has no
                                    ' opposite line, ViewCR(0) raises an error and the catch
                                    ' handler shows its message instead of the ledger.
                                    V1.RowFilter() = "pcode=" & ViewCR(0).Item("pcode")
                                    Newrow1(1) = "To - " & V1(0).Item("pname")
                                    Newrow1(4) = ""
                                    ' V1 here re-filters PartyTableAll's shared default view by
                                    ' the contra party's code; that filter stays in place after
                                    ' the row is built.
                                    AllDrAmount = AllDrAmount + Val(K("dramount").ToString)
                                    Newrow1(3) = Format(K("dramount"), "########0.00")
                                    open = open + Val(K("dramount").ToString)
                                Else
                                    ' A line whose acctype is neither Dr nor Cr gets no amount and
                                    ' leaves open unchanged, but it still gets a row and a
                                    ' balance.
                                    If UCase(K("acctype")) = "CR" Then
                                        ViewCR.RowFilter() = ""
                                        ViewCR.RowFilter() = "mno='" & PMno.Trim & "' and acctype = 'Dr'"
                                        V1.RowFilter() = ""
                                        V1.RowFilter() = "pcode=" & ViewCR(0).Item("pcode")
                                        Newrow1(1) = "By " & V1(0).Item("pname")
                                        Newrow1(4) = Format(K("cramount"), "########0.00")
                                        AllCrAmount = AllCrAmount + Val(K("cramount").ToString)
                                        Newrow1(3) = ""
                                        open = open - Val(K("cramount").ToString)
                                    End If
                                End If
                                ' Amounts are formatted without a sign and carry a suffix instead:
                                ' open at -150 shows "150.00 Cr.".
                                If open > 0 Then
                                    Newrow1(5) = Format((open), "########0.00") & " Dr."
                                Else
                                    Newrow1(5) = Format((open * (-1)), "########0.00") & " Cr."
                                End If
                                Dim MView As DataView
                                ' The header table matches the detail source chosen by Ind, so the
                                ' narration is read from the same kind of entry.
                                If Ind = 1 Then
                                    MView = MoneyTable.DefaultView
                                ElseIf Ind = 2 Then
                                    MView = VoucherTable.DefaultView
                                ElseIf Ind = 3 Then
                                    MView = JournalTable.DefaultView
                                ElseIf Ind = 4 Then
                                    MView = MJournalTable.DefaultView
                                End If
                                ' mno is compared as quoted text, so the filter only matches if
                                ' the header table holds mno as text.
                                MView.RowFilter = "mno='" & PMno & "'"
                                If MView.Count > 0 Then
                                    Newrow1(6) = MView(0).Item("narration").ToString
                                Else
                                    Newrow1(6) = ""
                                End If
                                ' Clearing the filter leaves the header table's shared default
                                ' view unfiltered for the next row.
                                MView.RowFilter = ""
                            End If
                        End If
                    Next
                    Ind += 1
                Loop
                ' After all the day's blocks, the loop moves to the next day. A period of 1 April
                ' to 3 April runs three times.
                FDate = FDate.AddDays(1)
            End While
            ' An empty row separates the entries from the totals row.
            Newrow1 = AllPartyCode.NewRow()
            AllPartyCode.Rows.Add(Newrow1)
            Newrow1 = AllPartyCode.NewRow()
            AllPartyCode.Rows.Add(Newrow1)
            Newrow1(1) = "Total : "
            ' The totals add up only the period's entries; the closing balance in column 5 also
            ' includes the opening amount.
            Newrow1(3) = Format(AllDrAmount, "########0.00")
            Newrow1(4) = Format(AllCrAmount, "########0.00")
            If open > 0 Then
                Newrow1(5) = Format((open), "########0.00") & " Dr."
            Else
                Newrow1(5) = Format((open * (-1)), "########0.00") & " Cr."
            End If

            If AllPartyCode.Rows.Count > 0 Then
                ' A new pmsFrmFormInformations is built on each call, and its grid DG is bound to
                ' the ledger table.
                Dim FFD As New pmsFrmFormInformations
                FFD.DG.DataSource = Nothing
                FFD.DG.Rows.Clear()
                FFD.DG.DataSource = AllPartyCode
                FFD.DG.Columns(0).AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
                FFD.DG.Columns(2).AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
                FFD.DG.Columns(3).AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
                FFD.DG.Columns(4).AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
                FFD.DG.Columns(5).AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
                FFD.DG.Columns(1).Width = 200
                FFD.DG.Columns(2).Width = 100
                FFD.DG.Columns(3).DefaultCellStyle.Alignment = DataGridViewContentAlignment.TopRight

                FFD.DG.Columns(4).DefaultCellStyle.Alignment = DataGridViewContentAlignment.TopRight
                FFD.DG.Columns(5).DefaultCellStyle.Alignment = DataGridViewContentAlignment.TopRight
                ' Column 8, Entry Type, is hidden, while Entry NO in column 7 stays visible.
                FFD.DG.Columns(8).Visible = False

                ' Sorting is turned off because each balance depends on the rows above it, and a
                ' re-sorted grid would show balances out of order.
                For i = 0 To FFD.DG.Columns.Count - 1
                    FFD.DG.Columns(i).SortMode = DataGridViewColumnSortMode.NotSortable
                Next
                ' The title uses the text before the last space. Text with no space makes
                ' Substring get a length of -1, which raises an error that ends in the catch
                ' handler.
                FFD.Text = "Ledger Of: " & PCode.Substring(0, lenBeforeName - 1).Trim
                Dim i1 As Integer
                i1 = DateDiff(DateInterval.Second, d, Now)
                ' Two rows are subtracted for the blank separator and the totals row, so the
                ' opening-balance row is still counted in the total.
                FFD.tssMsg.Text = "Ledger Of " & PCode.Substring(0, lenBeforeName - 1).Trim & "  (" & (AllPartyCode.Rows.Count - 2).ToString & " records)"
                ' The ledger opens modally with asFrm as its owner, so the call returns only after
                ' it is closed.
                FFD.ShowDialog(asFrm)
            End If
        Catch ex As Exception
            ' Any failure, including a bad date in Text6, a database error or a missing contra
            ' line, shows only the exception message, and no ledger is displayed.
            MessageBox.Show(ex.Message)
        End Try
    End Sub
End Module
