' Applies or reverses a set of bill adjustments in the database through the shared OleDb
' connection G_OleCon, in two passes inside one function. The first pass walks a packed detail
' string of parallel lists; for each entry with a non-blank bill number and a positive amount it
' reads that bill's Paid value from a table chosen by the adjustment type, the entry code and the
' source tag, then writes Paid back raised or lowered by the amount. While walking, it also builds
' a grand total and two sub-totals of the amounts. The second pass finds the master row named by
' P_Sno and adds those totals to its Paid, Adjustment and padjustment columns, or subtracts them,
' writing no value below zero. Runtime errors go to a label that resumes at the following
' statement, so a failed step is skipped and the run continues.
Imports System.Data.OleDb

Partial Module SK_ModAdjustBillOLE
    ''' <summary>
    ''' P_AdjDetail packs four comma-separated lists joined by "::": bill numbers, amounts, entry
    ''' codes and source tags, matched by position. P_UpdType 0 adds the amounts and any other value
    ''' subtracts them. P_AdType decides which bill tables the first pass may touch and which master
    ''' table the second pass updates; it is passed ByRef but never assigned here. The function
    ''' never assigns its own name, so callers receive Nothing.
    ''' </summary>
    Function SK_UPDATETADJBILLS_OLE(ByVal P_Sno As Object, ByVal P_AdjDetail As Object, ByRef P_AdType As ADJ_TYPE, Optional ByVal P_UpdType As Integer = 0)
        'UPDTYPE=0 (ADD ADJUSTMENT) UPDTYPE=1 (REMOVE ADJUSTMENT)
        On Error Resume Next
        ' From here on, any runtime error jumps to L0. Its Resume Next carries on at the statement
        ' after the one that failed, so a bad field or a failed query only skips that step. The
        ' Resume Next line above is replaced by this handler straight away.
        On Error GoTo L0
        ' In VB.NET every name on this Dim line is Double, so all start at 0. LC_BilltypeAM totals
        ' every amount. LC_SCrNote totals the amounts whose entry code matches the adjustment
        ' type's own code, and LC_SinvoiceAmt totals the rest. The master update reads all three.
        Dim LC_SinvoiceAmt, LC_SCrNote, LC_BilltypeAM As Double
        ' LC_OldAdj and LC_OldPaid hold the master row's current Adjustment and padjustment.
        ' LC_NewAdj and LC_NewPAdj hold the values computed to replace them.
        Dim LC_NewPAdj, LC_NewAdj, LC_OldAdj As Double
        Dim LC_Sno As String
        ' Filled with column names during the master step and then used only as a presence test
        ' for the Adjustment and padjustment columns.
        Dim LC_OldAdjPaid As String = String.Empty
        Dim LC_OldAdjPaid2 As String = String.Empty
        ' Holds the new Paid value in both passes: the bill's value plus or minus one amount in
        ' the loop, and the master's value plus or minus the grand total afterwards.
        Dim LC_OldPaidAdjPaid As Double
        Dim LC_OldPaid As Double
        Dim LC_BillNo As String = String.Empty
        ' Holds the current entry's amount, taken from the second list.
        Dim LC_AdjSno As Double
        ' Holds the current entry's code from the third list. Every branch below compares it
        ' through Val, so "1" and " 1" select the same tables.
        Dim LC_BillDate As String = String.Empty
        Dim LC_BillNoPart() As String
        Dim LC_AdjSnoPart() As String
        Dim LC_DramtPart() As String
        Dim LC_AdjFragArr() As String
        Dim ii As Integer
        ' Number of rows the last lookup returned. Zero means nothing is updated for that lookup.
        Dim LC_RcptRow_No As Integer
        Dim LC_PaidAmount As Double
        ' Holds the current entry's source tag from the fourth list. It is compared after UCase,
        ' so case does not matter, but surrounding spaces do.
        Dim LC_BillSno As String = String.Empty
        Dim LC_BillSnoPart2() As String
        ' Dt1 and Da1 are reused for every lookup. Each branch disposes the previous adapter
        ' before creating one for its own SELECT.
        Dim Dt1 As New DataTable
        Dim Da1 As New OleDbDataAdapter
        Dim LC_Str As String = String.Empty
        ' LC_TableName and LC_Condt are set in the same branch as each SELECT, so the UPDATE that
        ' follows targets the same table and the same WHERE clause that was read.
        Dim LC_TableName As String = String.Empty
        Dim LC_Condt As String = String.Empty
        Dim LC_UpdateStr As String = String.Empty
        ' Used only in the ADJ_JRNDR opening-credit branch, where it becomes the single quoted
        ' value in an IN list.
        Dim LC_ADType As String = String.Empty
        ' A blank detail string skips the first pass. The three totals then stay 0, and the master
        ' step writes back the master row's own Paid, Adjustment and padjustment, with any
        ' negative value lifted to 0.
        If LTrim(RTrim(P_AdjDetail)) <> "" Then
            ' For example, "B1,B2::100,50::1,11::OPENINGCR,X" gives two entries. The first is bill
            ' B1, amount 100, code 1, tag OPENINGCR. The second is bill B2, amount 50, code 11,
            ' tag X. Fragments 0 to 3 are all read, so the string needs all four parts.
            LC_AdjFragArr = Split(P_AdjDetail, "::")
            LC_BillNoPart = Split(LC_AdjFragArr(0), ",")
            LC_AdjSnoPart = Split(LC_AdjFragArr(1), ",")
            LC_DramtPart = Split(LC_AdjFragArr(2), ",")
            LC_BillSnoPart2 = Split(LC_AdjFragArr(3), ",")
            ' The loop bounds come from the bill-number list only. The amount, code and tag lists
            ' are read at the same index, so each needs at least as many elements.
            For ii = LBound(LC_BillNoPart) To UBound(LC_BillNoPart)
                LC_BillNo = LC_BillNoPart(ii)
                LC_AdjSno = CDbl(LC_AdjSnoPart(ii))
                LC_BillDate = LC_DramtPart(ii)
                LC_BillSno = LC_BillSnoPart2(ii)
                ' Totals are added before the blank-number and positive-amount test below. An
                ' entry skipped for the per-bill update therefore still counts toward the master
                ' totals, including a zero or negative amount.
                LC_BilltypeAM = Val(LC_BilltypeAM) + Val(LC_AdjSno)
                ' Each of these four types has one own code: ADJ_SALE 1, ADJ_TOUT 31, ADJ_PUR 6,
                ' ADJ_TIN 8. Under ADJ_SALE, entries (100, code 1) and (50, code 11) give
                ' LC_SCrNote 100, LC_SinvoiceAmt 50 and LC_BilltypeAM 150. Every other adjustment
                ' type always takes the Else path, so its whole total goes to LC_SinvoiceAmt and
                ' LC_SCrNote stays 0.
                If (P_AdType = ADJ_TYPE.ADJ_SALE And Val(LC_BillDate) = 1) Or (P_AdType = ADJ_TYPE.ADJ_TOUT And Val(LC_BillDate) = 31) Or (P_AdType = ADJ_TYPE.ADJ_PUR And Val(LC_BillDate) = 6) Or (P_AdType = ADJ_TYPE.ADJ_TIN And Val(LC_BillDate) = 8) Then
                    LC_SCrNote = Val(LC_SCrNote) + Val(LC_AdjSno)
                Else
                    LC_SinvoiceAmt = Val(LC_SinvoiceAmt) + Val(LC_AdjSno)
                End If

                ' A per-bill update needs a non-blank bill number and an amount above zero. Other
                ' entries only contribute to the totals.
                If LTrim(RTrim(LC_BillNo)) <> "" And Val(LC_AdjSno) > 0 Then
                    ' Single quotes are doubled so the bill number can sit inside the quoted SQL
                    ' literals below.
                    LC_BillNo = Replace(LC_BillNo, "'", "''")

                    ' A fresh table is needed because Fill appends to the rows already present.
                    ' Without it, Rows(0) and the row count below could come from the previous
                    ' entry's bill.
                    Dt1.Clear()
                    Dt1 = New DataTable
                    ' For ADJ_SALE, ADJ_TOUT, ADJ_PUR and ADJ_TIN, the entry code chooses the
                    ' table and the tag only singles out opening-balance rows. For the other
                    ' types, the code must equal the type's one value and the tag chooses the
                    ' table. If no branch matches, Dt1 stays empty and no update follows.
                    If P_AdType = ADJ_TYPE.ADJ_SALE Then
                        ' Code 1 with tag OPENINGCR reads the openingbalance credit row with a
                        ' positive cramount. Any other code 1 reads Credit by Creditno, and code
                        ' 11 reads moneydetail lines with a positive cramount. The tag test must
                        ' come first, or opening-balance entries would be looked up in Credit.
                        If Val(LC_BillDate) = 1 And UCase(LC_BillSno) = "OPENINGCR" Then
                            LC_Str = "Select Openingbalance.Paid As Paid From openingbalance Where openingbalance.no1 = '" & LC_BillNo & "'" & " And Openingbalance.Type = 'Credit' And Openingbalance.cramount > (0)"
                            Da1.Dispose()
                            Da1 = New OleDbDataAdapter(LC_Str, G_OleCon)
                            Da1.Fill(Dt1)
                            LC_TableName = " openingbalance "
                            LC_Condt = " Where openingbalance.no1 = '" & LC_BillNo & "'" & " And Openingbalance.Type = 'Credit' And Openingbalance.cramount > (0)"

                        ElseIf Val(LC_BillDate) = 1 Then
                            LC_Str = "Select Credit.Paid As Paid From Credit Where Credit.Creditno = '" & LC_BillNo & "'"
                            Da1.Dispose()
                            Da1 = New OleDbDataAdapter(LC_Str, G_OleCon)
                            Da1.Fill(Dt1)
                            LC_TableName = " Credit "
                            LC_Condt = " Where Credit.Creditno = '" & LC_BillNo & "'"
                        ElseIf Val(LC_BillDate) = "11" Then
                            LC_Str = "Select moneydetail.Paid As Paid From moneydetail Where moneydetail.mno = '" & LC_BillNo & "'" & " And moneydetail.cramount > (0)"
                            Da1.Dispose()
                            Da1 = New OleDbDataAdapter(LC_Str, G_OleCon)
                            Da1.Fill(Dt1)
                            LC_TableName = " moneydetail "
                            LC_Condt = " Where moneydetail.mno = '" & LC_BillNo & "'" & " And moneydetail.cramount > (0)"
                        End If

                    ElseIf P_AdType = ADJ_TYPE.ADJ_TOUT Then

                        ' The layout matches ADJ_SALE, with codes moved: 31 plus OPENINGCR reads
                        ' the opening credit row, other 31 codes read Credit, and 32 reads
                        ' moneydetail.
                        If Val(LC_BillDate) = 31 And UCase(LC_BillSno) = "OPENINGCR" Then
                            LC_Str = "Select Openingbalance.Paid As Paid From openingbalance Where openingbalance.no1 = '" & LC_BillNo & "'" & " And Openingbalance.Type = 'Credit' And Openingbalance.cramount > (0)"
                            Da1.Dispose()
                            Da1 = New OleDbDataAdapter(LC_Str, G_OleCon)
                            Da1.Fill(Dt1)
                            LC_TableName = " Openingbalance "
                            LC_Condt = "  Where openingbalance.no1 = '" & LC_BillNo & "'" & " And Openingbalance.Type = 'Credit' And Openingbalance.cramount > (0)"

                        ElseIf Val(LC_BillDate) = 31 Then
                            LC_Str = "Select Credit.Paid As Paid From Credit Where Credit.Creditno = '" & LC_BillNo & "'"
                            Da1.Dispose()
                            Da1 = New OleDbDataAdapter(LC_Str, G_OleCon)
                            Da1.Fill(Dt1)
                            LC_TableName = " Credit "
                            LC_Condt = " Where Credit.Creditno = '" & LC_BillNo & "'"
                        ElseIf Val(LC_BillDate) = 32 Then
                            LC_Str = "Select moneydetail.Paid As Paid From moneydetail Where moneydetail.mno = '" & LC_BillNo & "'" & " And moneydetail.cramount > (0)"
                            Da1.Dispose()
                            Da1 = New OleDbDataAdapter(LC_Str, G_OleCon)
                            Da1.Fill(Dt1)
                            LC_TableName = " moneydetail "
                            LC_Condt = " Where moneydetail.mno = '" & LC_BillNo & "'" & " And moneydetail.cramount > (0)"
                        End If

                    ElseIf P_AdType = ADJ_TYPE.ADJ_PUR Then
                        ' The debit-side counterpart. Code 6 plus OPENINGDR reads the
                        ' openingbalance debit row with a positive dramount. Other 6 codes read
                        ' Debit by its Creditno column, and code 7 reads Voucherdetail lines with
                        ' a positive dramount.
                        If Val(LC_BillDate) = 6 And UCase(LC_BillSno) = "OPENINGDR" Then
                            LC_Str = "Select Openingbalance.Paid As Paid From openingbalance Where openingbalance.no1 = '" & LC_BillNo & "'" & " And Openingbalance.Type = 'Debit' And Openingbalance.dramount > (0)"
                            Da1.Dispose()
                            Da1 = New OleDbDataAdapter(LC_Str, G_OleCon)
                            Da1.Fill(Dt1)
                            LC_TableName = " openingbalance "
                            LC_Condt = " Where openingbalance.no1 = '" & LC_BillNo & "'" & " And Openingbalance.Type = 'Debit' And Openingbalance.dramount > (0)"

                        ElseIf Val(LC_BillDate) = 6 Then
                            LC_Str = "Select Debit.Paid As Paid From Debit Where Debit.Creditno = '" & LC_BillNo & "'"
                            Da1.Dispose()
                            Da1 = New OleDbDataAdapter(LC_Str, G_OleCon)
                            Da1.Fill(Dt1)
                            LC_TableName = " Debit "
                            LC_Condt = " Where Debit.Creditno = '" & LC_BillNo & "'"
                        ElseIf Val(LC_BillDate) = 7 Then
                            LC_Str = "Select Voucherdetail.Paid As Paid From Voucherdetail Where Voucherdetail.mno = '" & LC_BillNo & "'" & " And Voucherdetail.dramount > (0)"
                            Da1.Dispose()
                            Da1 = New OleDbDataAdapter(LC_Str, G_OleCon)
                            Da1.Fill(Dt1)
                            LC_TableName = " Voucherdetail "
                            LC_Condt = " Where Voucherdetail.mno = '" & LC_BillNo & "'" & " And Voucherdetail.dramount > (0)"

                        End If
                    ElseIf P_AdType = ADJ_TYPE.ADJ_TIN Then
                        ' The layout matches ADJ_PUR, with codes 8 and 9 in place of 6 and 7.
                        If Val(LC_BillDate) = 8 And UCase(LC_BillSno) = "OPENINGDR" Then
                            LC_Str = "Select Openingbalance.Paid As Paid From openingbalance Where openingbalance.no1 = '" & LC_BillNo & "'" & " And Openingbalance.Type = 'Debit' And Openingbalance.dramount > (0)"
                            Da1.Dispose()
                            Da1 = New OleDbDataAdapter(LC_Str, G_OleCon)
                            Da1.Fill(Dt1)
                            LC_TableName = " Openingbalance "
                            LC_Condt = " Where openingbalance.no1 = '" & LC_BillNo & "'" & " And Openingbalance.Type = 'Debit' And Openingbalance.dramount > (0)"
                        ElseIf Val(LC_BillDate) = 8 Then
                            LC_Str = "Select Debit.Paid As Paid From Debit Where Debit.Creditno = '" & LC_BillNo & "'"
                            Da1.Dispose()
                            Da1 = New OleDbDataAdapter(LC_Str, G_OleCon)
                            Da1.Fill(Dt1)
                            LC_TableName = " Debit "
                            LC_Condt = " Where Debit.Creditno = '" & LC_BillNo & "'"
                        ElseIf Val(LC_BillDate) = 9 Then
                            LC_Str = "Select Voucherdetail.Paid As Paid From Voucherdetail Where Voucherdetail.mno = '" & LC_BillNo & "'" & " And Voucherdetail.dramount > (0)"
                            Da1.Dispose()
                            Da1 = New OleDbDataAdapter(LC_Str, G_OleCon)
                            Da1.Fill(Dt1)
                            LC_TableName = " Voucherdetail "
                            LC_Condt = " Where Voucherdetail.mno = '" & LC_BillNo & "'" & " And Voucherdetail.dramount > (0)"

                        End If

                    ElseIf P_AdType = ADJ_TYPE.ADJ_CDT Then
                        ' Code 3 is required. The tag OPENING, DISTRIBUTION, TRANSFEROUT or
                        ' JOURNAL picks, in turn: the Distribution opening row, Sale by Invno,
                        ' Transferout by Invno, or Journaldetail lines with a positive dramount.
                        If Val(LC_BillDate) = 3 And UCase(LC_BillSno) = "OPENING" Then
                            LC_Str = "Select Openingbalance.Paid As Paid From openingbalance Where openingbalance.no1 = '" & LC_BillNo & "'" & " And Openingbalance.Type = 'Distribution' And Openingbalance.dramount > (0)"
                            Da1.Dispose()
                            Da1 = New OleDbDataAdapter(LC_Str, G_OleCon)
                            Da1.Fill(Dt1)
                            LC_TableName = " Openingbalance "
                            LC_Condt = " Where openingbalance.no1 = '" & LC_BillNo & "'" & " And Openingbalance.Type = 'Distribution' And Openingbalance.dramount > (0)"
                        ElseIf Val(LC_BillDate) = 3 And UCase(LC_BillSno) = "DISTRIBUTION" Then
                            LC_Str = "Select Sale.Paid As Paid From Sale Where Sale.Invno = '" & LC_BillNo & "'"
                            Da1.Dispose()
                            Da1 = New OleDbDataAdapter(LC_Str, G_OleCon)
                            Da1.Fill(Dt1)
                            LC_TableName = " Sale "
                            LC_Condt = " Where Sale.Invno = '" & LC_BillNo & "'"
                        ElseIf Val(LC_BillDate) = 3 And UCase(LC_BillSno) = "TRANSFEROUT" Then
                            LC_Str = "Select Transferout.Paid As Paid From Transferout Where Transferout.Invno = '" & LC_BillNo & "'"
                            Da1.Dispose()
                            Da1 = New OleDbDataAdapter(LC_Str, G_OleCon)
                            Da1.Fill(Dt1)
                            LC_TableName = " Transferout "
                            LC_Condt = " Where Transferout.Invno = '" & LC_BillNo & "'"
                        ElseIf Val(LC_BillDate) = 3 And UCase(LC_BillSno) = "JOURNAL" Then
                            LC_Str = "Select Journaldetail.Paid As Paid From Journaldetail Where Journaldetail.mno = '" & LC_BillNo & "'" & " And Journaldetail.dramount > (0)"
                            Da1.Dispose()
                            Da1 = New OleDbDataAdapter(LC_Str, G_OleCon)
                            Da1.Fill(Dt1)
                            LC_TableName = " Journaldetail "
                            LC_Condt = " Where Journaldetail.mno = '" & LC_BillNo & "'" & " And Journaldetail.dramount > (0)"

                        End If

                    ElseIf P_AdType = ADJ_TYPE.ADJ_DBT Then
                        ' Code 11 is required. The tag OPENING reads the Purchase-type opening row
                        ' with a positive cramount, PURCHASE reads Purchase by Sno, and TRANSFERIN
                        ' reads TransferIn by Sno.
                        If Val(LC_BillDate) = 11 And UCase(LC_BillSno) = "OPENING" Then
                            LC_Str = "Select Openingbalance.Paid As Paid From openingbalance Where openingbalance.no1 = '" & LC_BillNo & "'" & " And Openingbalance.Type = 'Purchase' And Openingbalance.cramount > (0)"
                            Da1.Dispose()
                            Da1 = New OleDbDataAdapter(LC_Str, G_OleCon)
                            Da1.Fill(Dt1)
                            LC_TableName = " Openingbalance "
                            LC_Condt = " Where openingbalance.no1 = '" & LC_BillNo & "'" & " And Openingbalance.Type = 'Purchase' And Openingbalance.cramount > (0)"
                        ElseIf Val(LC_BillDate) = 11 And UCase(LC_BillSno) = "PURCHASE" Then
                            LC_Str = "Select Purchase.Paid As Paid From Purchase Where Purchase.Sno = '" & LC_BillNo & "'"
                            Da1.Dispose()
                            Da1 = New OleDbDataAdapter(LC_Str, G_OleCon)
                            Da1.Fill(Dt1)
                            LC_TableName = " Purchase "
                            LC_Condt = " Where Purchase.Sno = '" & LC_BillNo & "'"
                        ElseIf Val(LC_BillDate) = 11 And UCase(LC_BillSno) = "TRANSFERIN" Then
                            LC_Str = "Select TransferIn.Paid As Paid From TransferIn Where TransferIn.Sno = '" & LC_BillNo & "'"
                            Da1.Dispose()
                            Da1 = New OleDbDataAdapter(LC_Str, G_OleCon)
                            Da1.Fill(Dt1)
                            LC_TableName = " TransferIn "
                            LC_Condt = "  Where TransferIn.Sno = '" & LC_BillNo & "'"
                        End If

                    ElseIf P_AdType = ADJ_TYPE.ADJ_MRT Then
                        ' Code 15 is required. The tags are those of ADJ_CDT plus MJOURNAL, which
                        ' reads mJournaldetail lines with a positive dramount.
                        If Val(LC_BillDate) = 15 And UCase(LC_BillSno) = "OPENING" Then
                            LC_Str = "Select Openingbalance.Paid As Paid From openingbalance Where openingbalance.no1 = '" & LC_BillNo & "'" & " And Openingbalance.Type = 'Distribution' And Openingbalance.dramount > (0)"
                            Da1.Dispose()
                            Da1 = New OleDbDataAdapter(LC_Str, G_OleCon)
                            Da1.Fill(Dt1)
                            LC_TableName = " Openingbalance "
                            LC_Condt = "  Where openingbalance.no1 = '" & LC_BillNo & "'" & " And Openingbalance.Type = 'Distribution' And Openingbalance.dramount > (0)"
                        ElseIf Val(LC_BillDate) = 15 And UCase(LC_BillSno) = "DISTRIBUTION" Then
                            LC_Str = "Select Sale.Paid As Paid From Sale Where Sale.Invno = '" & LC_BillNo & "'"
                            Da1.Dispose()
                            Da1 = New OleDbDataAdapter(LC_Str, G_OleCon)
                            Da1.Fill(Dt1)
                            LC_TableName = " Sale "
                            LC_Condt = "  Where Sale.Invno = '" & LC_BillNo & "'"
                        ElseIf Val(LC_BillDate) = 15 And UCase(LC_BillSno) = "TRANSFEROUT" Then
                            LC_Str = "Select Transferout.Paid As Paid From Transferout Where Transferout.Invno = '" & LC_BillNo & "'"
                            Da1.Dispose()
                            Da1 = New OleDbDataAdapter(LC_Str, G_OleCon)
                            Da1.Fill(Dt1)
                            LC_TableName = " Transferout "
                            LC_Condt = " Where Transferout.Invno = '" & LC_BillNo & "'"
                        ElseIf Val(LC_BillDate) = 15 And UCase(LC_BillSno) = "JOURNAL" Then
                            LC_Str = "Select Journaldetail.Paid As Paid From Journaldetail Where Journaldetail.mno = '" & LC_BillNo & "'" & " And Journaldetail.dramount > (0)"
                            Da1.Dispose()
                            Da1 = New OleDbDataAdapter(LC_Str, G_OleCon)
                            Da1.Fill(Dt1)
                            LC_TableName = " Journaldetail "
                            LC_Condt = " Where Journaldetail.mno = '" & LC_BillNo & "'" & " And Journaldetail.dramount > (0)"
                        ElseIf Val(LC_BillDate) = 15 And UCase(LC_BillSno) = "MJOURNAL" Then
                            LC_Str = "Select mJournaldetail.Paid As Paid From mJournaldetail Where mJournaldetail.mno = '" & LC_BillNo & "'" & " And mJournaldetail.dramount > (0)"
                            Da1.Dispose()
                            Da1 = New OleDbDataAdapter(LC_Str, G_OleCon)
                            Da1.Fill(Dt1)
                            LC_TableName = " mJournaldetail "
                            LC_Condt = " Where mJournaldetail.mno = '" & LC_BillNo & "'" & " And mJournaldetail.dramount > (0)"

                        End If
                    ElseIf P_AdType = ADJ_TYPE.ADJ_VHR Then
                        ' Code 4 is required. The tags are those of ADJ_DBT plus JOURNAL and
                        ' MJOURNAL. Here the journal lines are matched on a positive cramount, not
                        ' dramount.
                        If Val(LC_BillDate) = 4 And UCase(LC_BillSno) = "OPENING" Then
                            LC_Str = "Select Openingbalance.Paid As Paid From openingbalance Where openingbalance.no1 = '" & LC_BillNo & "'" & " And Openingbalance.Type = 'Purchase' And Openingbalance.cramount > (0)"
                            Da1.Dispose()
                            Da1 = New OleDbDataAdapter(LC_Str, G_OleCon)
                            Da1.Fill(Dt1)
                            LC_TableName = " Openingbalance "
                            LC_Condt = " Where openingbalance.no1 = '" & LC_BillNo & "'" & " And Openingbalance.Type = 'Purchase' And Openingbalance.cramount > (0)"
                        ElseIf Val(LC_BillDate) = 4 And UCase(LC_BillSno) = "PURCHASE" Then
                            LC_Str = "Select Purchase.Paid As Paid From Purchase Where Purchase.Sno = '" & LC_BillNo & "'"
                            Da1.Dispose()
                            Da1 = New OleDbDataAdapter(LC_Str, G_OleCon)
                            Da1.Fill(Dt1)
                            LC_TableName = " Purchase "
                            LC_Condt = " Where Purchase.Sno = '" & LC_BillNo & "'"
                        ElseIf Val(LC_BillDate) = 4 And UCase(LC_BillSno) = "TRANSFERIN" Then
                            LC_Str = "Select TransferIn.Paid As Paid From TransferIn Where TransferIn.Sno = '" & LC_BillNo & "'"
                            Da1.Dispose()
                            Da1 = New OleDbDataAdapter(LC_Str, G_OleCon)
                            Da1.Fill(Dt1)
                            LC_TableName = " TransferIn "
                            LC_Condt = " Where TransferIn.Sno = '" & LC_BillNo & "'"
                        ElseIf Val(LC_BillDate) = 4 And UCase(LC_BillSno) = "JOURNAL" Then
                            LC_Str = "Select Journaldetail.Paid As Paid From Journaldetail Where Journaldetail.mno = '" & LC_BillNo & "'" & " And Journaldetail.cramount > (0)"
                            Da1.Dispose()
                            Da1 = New OleDbDataAdapter(LC_Str, G_OleCon)
                            Da1.Fill(Dt1)
                            LC_TableName = " Journaldetail "
                            LC_Condt = " Where Journaldetail.mno = '" & LC_BillNo & "'" & " And Journaldetail.cramount > (0)"

                        ElseIf Val(LC_BillDate) = 4 And UCase(LC_BillSno) = "MJOURNAL" Then
                            LC_Str = "Select MJournaldetail.Paid As Paid From MJournaldetail Where MJournaldetail.mno = '" & LC_BillNo & "'" & " And MJournaldetail.cramount > (0)"
                            Da1.Dispose()
                            Da1 = New OleDbDataAdapter(LC_Str, G_OleCon)
                            Da1.Fill(Dt1)
                            LC_TableName = " MJournaldetail "
                            LC_Condt = " Where MJournaldetail.mno = '" & LC_BillNo & "'" & " And MJournaldetail.cramount > (0)"

                        End If

                    ElseIf P_AdType = ADJ_TYPE.ADJ_JRNCR Then
                        ' Code 20 is required. The tags are those of ADJ_CDT plus DEBITNOTE, which
                        ' reads Debit by Creditno, and VOUCHER, which reads voucherdetail lines
                        ' with a positive dramount.
                        If Val(LC_BillDate) = 20 And UCase(LC_BillSno) = "OPENING" Then
                            LC_Str = "Select Openingbalance.Paid As Paid From openingbalance Where openingbalance.no1 = '" & LC_BillNo & "'" & " And Openingbalance.Type = 'Distribution' And Openingbalance.dramount > (0)"
                            Da1.Dispose()
                            Da1 = New OleDbDataAdapter(LC_Str, G_OleCon)
                            Da1.Fill(Dt1)
                            LC_TableName = " Openingbalance "
                            LC_Condt = " Where openingbalance.no1 = '" & LC_BillNo & "'" & " And Openingbalance.Type = 'Distribution' And Openingbalance.dramount > (0)"
                        ElseIf Val(LC_BillDate) = 20 And UCase(LC_BillSno) = "DISTRIBUTION" Then
                            LC_Str = "Select Sale.Paid As Paid From Sale Where Sale.Invno = '" & LC_BillNo & "'"
                            Da1.Dispose()
                            Da1 = New OleDbDataAdapter(LC_Str, G_OleCon)
                            Da1.Fill(Dt1)
                            LC_TableName = " Sale "
                            LC_Condt = " Where Sale.Invno = '" & LC_BillNo & "'"
                        ElseIf Val(LC_BillDate) = 20 And UCase(LC_BillSno) = "TRANSFEROUT" Then
                            LC_Str = "Select Transferout.Paid As Paid From Transferout Where Transferout.Invno = '" & LC_BillNo & "'"
                            Da1.Dispose()
                            Da1 = New OleDbDataAdapter(LC_Str, G_OleCon)
                            Da1.Fill(Dt1)
                            LC_TableName = " Transferout "
                            LC_Condt = " Where Transferout.Invno = '" & LC_BillNo & "'"
                        ElseIf Val(LC_BillDate) = 20 And UCase(LC_BillSno) = "JOURNAL" Then
                            LC_Str = "Select Journaldetail.Paid As Paid From Journaldetail Where Journaldetail.mno = '" & LC_BillNo & "'" & " And Journaldetail.dramount > (0)"
                            Da1.Dispose()
                            Da1 = New OleDbDataAdapter(LC_Str, G_OleCon)
                            Da1.Fill(Dt1)
                            LC_TableName = " Journaldetail "
                            LC_Condt = " Where Journaldetail.mno = '" & LC_BillNo & "'" & " And Journaldetail.dramount > (0)"
                        ElseIf Val(LC_BillDate) = 20 And UCase(LC_BillSno) = "DEBITNOTE" Then
                            LC_Str = "Select Debit.Paid As Paid From Debit Where Debit.Creditno = '" & LC_BillNo & "'"
                            Da1.Dispose()
                            Da1 = New OleDbDataAdapter(LC_Str, G_OleCon)
                            Da1.Fill(Dt1)
                            LC_TableName = " Debit "
                            LC_Condt = " Where Debit.Creditno = '" & LC_BillNo & "'"
                        ElseIf Val(LC_BillDate) = 20 And UCase(LC_BillSno) = "VOUCHER" Then
                            LC_Str = "Select voucherdetail.Paid As Paid From voucherdetail Where voucherdetail.mno = '" & LC_BillNo & "'" & " And voucherdetail.dramount > (0)"
                            Da1.Dispose()
                            Da1 = New OleDbDataAdapter(LC_Str, G_OleCon)
                            Da1.Fill(Dt1)
                            LC_TableName = " voucherdetail "
                            LC_Condt = " Where voucherdetail.mno = '" & LC_BillNo & "'" & " And voucherdetail.dramount > (0)"

                        End If
                    ElseIf P_AdType = ADJ_TYPE.ADJ_JRNDR Then
                        If Val(LC_BillDate) = 21 And UCase(LC_BillSno) = "OPENINGCR" Then
                            ' Builds the one-item IN list 'CREDIT' for the opening-balance Type
                            ' filter. The SELECT and the later UPDATE condition both use it.
                            LC_ADType = "'" & "CREDIT" & "'"
                            LC_Str = "Select Openingbalance.Paid As Paid From openingbalance Where openingbalance.no1 = '" & LC_BillNo & "'" & " And Openingbalance.Type in (" & LC_ADType & ") And Openingbalance.cramount > (0)"
                            Da1.Dispose()
                            Da1 = New OleDbDataAdapter(LC_Str, G_OleCon)
                            Da1.Fill(Dt1)
                            LC_TableName = " Openingbalance "
                            LC_Condt = " Where openingbalance.no1 = '" & LC_BillNo & "'" & " And Openingbalance.Type in (" & LC_ADType & ") And Openingbalance.cramount > (0)"
                        ElseIf Val(LC_BillDate) = 21 And UCase(LC_BillSno) = "PURCHASE" Then
                            LC_Str = "Select Purchase.Paid As Paid From Purchase Where Purchase.Sno = '" & LC_BillNo & "'"
                            Da1.Dispose()
                            Da1 = New OleDbDataAdapter(LC_Str, G_OleCon)
                            Da1.Fill(Dt1)
                            LC_TableName = " Purchase "
                            LC_Condt = " Where Purchase.Sno = '" & LC_BillNo & "'"
                        ElseIf Val(LC_BillDate) = 21 And UCase(LC_BillSno) = "TRANSFERIN" Then
                            LC_Str = "Select TransferIn.Paid As Paid From TransferIn Where TransferIn.Sno = '" & LC_BillNo & "'"
                            Da1.Dispose()
                            Da1 = New OleDbDataAdapter(LC_Str, G_OleCon)
                            Da1.Fill(Dt1)
                            LC_TableName = " TransferIn "
                            LC_Condt = " Where TransferIn.Sno = '" & LC_BillNo & "'"
                        ElseIf Val(LC_BillDate) = 21 And UCase(LC_BillSno) = "JOURNAL" Then
                            LC_Str = "Select Journaldetail.Paid As Paid From Journaldetail Where Journaldetail.mno = '" & LC_BillNo & "'" & " And Journaldetail.cramount > (0)"
                            Da1.Dispose()
                            Da1 = New OleDbDataAdapter(LC_Str, G_OleCon)
                            Da1.Fill(Dt1)
                            LC_TableName = " Journaldetail "
                            LC_Condt = " Where Journaldetail.mno = '" & LC_BillNo & "'" & " And Journaldetail.cramount > (0)"
                        ElseIf Val(LC_BillDate) = 21 And UCase(LC_BillSno) = "CREDITNOTE" Then
                            LC_Str = "Select Credit.Paid As Paid From Credit Where Credit.Creditno = '" & LC_BillNo & "'"
                            Da1.Dispose()
                            Da1 = New OleDbDataAdapter(LC_Str, G_OleCon)
                            Da1.Fill(Dt1)
                            LC_TableName = " Credit "
                            LC_Condt = " Where Credit.Creditno = '" & LC_BillNo & "'"

                        End If
                    ElseIf P_AdType = ADJ_TYPE.ADJ_MJRNCR Then
                        ' Same code 20 and the same tag-to-table choices as ADJ_JRNCR, except that
                        ' VOUCHER is not handled.
                        If Val(LC_BillDate) = 20 And UCase(LC_BillSno) = "OPENING" Then
                            LC_Str = "Select Openingbalance.Paid As Paid From openingbalance Where openingbalance.no1 = '" & LC_BillNo & "'" & " And Openingbalance.Type = 'Distribution' And Openingbalance.dramount > (0)"
                            Da1.Dispose()
                            Da1 = New OleDbDataAdapter(LC_Str, G_OleCon)
                            Da1.Fill(Dt1)
                            LC_TableName = " Openingbalance "
                            LC_Condt = " Where openingbalance.no1 = '" & LC_BillNo & "'" & " And Openingbalance.Type = 'Distribution' And Openingbalance.dramount > (0)"
                        ElseIf Val(LC_BillDate) = 20 And UCase(LC_BillSno) = "DISTRIBUTION" Then
                            LC_Str = "Select Sale.Paid As Paid From Sale Where Sale.Invno = '" & LC_BillNo & "'"
                            Da1.Dispose()
                            Da1 = New OleDbDataAdapter(LC_Str, G_OleCon)
                            Da1.Fill(Dt1)
                            LC_TableName = " Sale "
                            LC_Condt = " Where Sale.Invno = '" & LC_BillNo & "'"
                        ElseIf Val(LC_BillDate) = 20 And UCase(LC_BillSno) = "TRANSFEROUT" Then
                            LC_Str = "Select Transferout.Paid As Paid From Transferout Where Transferout.Invno = '" & LC_BillNo & "'"
                            Da1.Dispose()
                            Da1 = New OleDbDataAdapter(LC_Str, G_OleCon)
                            Da1.Fill(Dt1)
                            LC_TableName = " Transferout "
                            LC_Condt = " Where Transferout.Invno = '" & LC_BillNo & "'"
                        ElseIf Val(LC_BillDate) = 20 And UCase(LC_BillSno) = "JOURNAL" Then
                            LC_Str = "Select Journaldetail.Paid As Paid From Journaldetail Where Journaldetail.mno = '" & LC_BillNo & "'" & " And Journaldetail.dramount > (0)"
                            Da1.Dispose()
                            Da1 = New OleDbDataAdapter(LC_Str, G_OleCon)
                            Da1.Fill(Dt1)
                            LC_TableName = " Journaldetail "
                            LC_Condt = " Where Journaldetail.mno = '" & LC_BillNo & "'" & " And Journaldetail.dramount > (0)"
                        ElseIf Val(LC_BillDate) = 20 And UCase(LC_BillSno) = "DEBITNOTE" Then
                            LC_Str = "Select Debit.Paid As Paid From Debit Where Debit.Creditno = '" & LC_BillNo & "'"
                            Da1.Dispose()
                            Da1 = New OleDbDataAdapter(LC_Str, G_OleCon)
                            Da1.Fill(Dt1)
                            LC_TableName = " Debit "
                            LC_Condt = " Where Debit.Creditno = '" & LC_BillNo & "'"

                        End If
                    ElseIf P_AdType = ADJ_TYPE.ADJ_MJRNDR Then
                        ' Same code 21 and tags as ADJ_JRNDR. In this opening-balance branch, the
                        ' Type IN list is built from LC_BillSno as it stands instead of from
                        ' LC_ADType.
                        If Val(LC_BillDate) = 21 And UCase(LC_BillSno) = "OPENINGCR" Then
                            LC_Str = "Select Openingbalance.Paid As Paid From openingbalance Where openingbalance.no1 = '" & LC_BillNo & "'" & " And Openingbalance.Type in (" & LC_BillSno & ") And Openingbalance.cramount > (0)"
                            Da1.Dispose()
                            Da1 = New OleDbDataAdapter(LC_Str, G_OleCon)
                            Da1.Fill(Dt1)
                            LC_TableName = " Openingbalance "
                            LC_Condt = " Where openingbalance.no1 = '" & LC_BillNo & "'" & " And Openingbalance.Type in (" & LC_BillSno & ") And Openingbalance.cramount > (0)"
                        ElseIf Val(LC_BillDate) = 21 And UCase(LC_BillSno) = "PURCHASE" Then
                            LC_Str = "Select Purchase.Paid As Paid From Purchase Where Purchase.Sno = '" & LC_BillNo & "'"
                            Da1.Dispose()
                            Da1 = New OleDbDataAdapter(LC_Str, G_OleCon)
                            Da1.Fill(Dt1)
                            LC_TableName = " Purchase "
                            LC_Condt = " Where Purchase.Sno = '" & LC_BillNo & "'"
                        ElseIf Val(LC_BillDate) = 21 And UCase(LC_BillSno) = "TRANSFERIN" Then
                            LC_Str = "Select TransferIn.Paid As Paid From TransferIn Where TransferIn.Sno = '" & LC_BillNo & "'"
                            Da1.Dispose()
                            Da1 = New OleDbDataAdapter(LC_Str, G_OleCon)
                            Da1.Fill(Dt1)
                            LC_TableName = " TransferIn "
                            LC_Condt = " Where TransferIn.Sno = '" & LC_BillNo & "'"
                        ElseIf Val(LC_BillDate) = 21 And UCase(LC_BillSno) = "JOURNAL" Then
                            LC_Str = "Select Journaldetail.Paid As Paid From Journaldetail Where Journaldetail.mno = '" & LC_BillNo & "'" & " And Journaldetail.cramount > (0)"
                            Da1.Dispose()
                            Da1 = New OleDbDataAdapter(LC_Str, G_OleCon)
                            Da1.Fill(Dt1)
                            LC_TableName = " Journaldetail "
                            LC_Condt = " Where Journaldetail.mno = '" & LC_BillNo & "'" & " And Journaldetail.cramount > (0)"
                        ElseIf Val(LC_BillDate) = 21 And UCase(LC_BillSno) = "CREDITNOTE" Then
                            LC_Str = "Select Credit.Paid As Paid From Credit Where Credit.Creditno = '" & LC_BillNo & "'"
                            Da1.Dispose()
                            Da1 = New OleDbDataAdapter(LC_Str, G_OleCon)
                            Da1.Fill(Dt1)
                            LC_TableName = " Credit "
                            LC_Condt = " Where Credit.Creditno = '" & LC_BillNo & "'"

                        End If
                    End If
                    ' A zero count covers both cases: no branch matched, or no bill row was found.
                    ' Either way this entry changes nothing further.
                    LC_RcptRow_No = Dt1.Rows.Count
                    If LC_RcptRow_No > 0 Then
                        ' Only the first returned row's Paid is read. The UPDATE below still
                        ' applies to every row that LC_Condt matches.
                        LC_PaidAmount = Dt1.Rows(0)("Paid").ToString
                        ' With Paid 200 and amount 50, adding gives 250 and removing gives 150.
                        If P_UpdType = 0 Then
                            LC_OldPaidAdjPaid = Val(LC_PaidAmount) + Val(LC_AdjSno)
                        Else
                            LC_OldPaidAdjPaid = Val(LC_PaidAmount) - Val(LC_AdjSno)
                        End If
                        ' Paid is never written below zero. For example, Paid 30 minus amount 50
                        ' is stored as 0. Adding the same 50 back later gives 50, not 30.
                        If Val(LC_OldPaidAdjPaid) < 0 Then
                            LC_OldPaidAdjPaid = 0
                        End If
                        ' Reuses the WHERE clause built alongside the SELECT, so the bill that was
                        ' read is the one updated.
                        LC_UpdateStr = " update " & LC_TableName & " set paid=" & Val(LC_OldPaidAdjPaid) & LC_Condt
                        Dim cmd4 As New OleDbCommand
                        cmd4 = New OleDbCommand(LC_UpdateStr, G_OleCon)
                        cmd4.ExecuteNonQuery()
                    End If

                End If

            Next
        End If

        ' Starts the master step with an empty table and no table or condition carried over from
        ' the last bill lookup.
        Dt1.Clear()
        Dt1 = New DataTable
        LC_TableName = ""
        LC_Condt = ""
        ' P_Sno is converted to text, and its quotes are doubled for the literals below.
        LC_Sno = Replace(CStr(P_Sno), "'", "''")
        'Master Update
        If P_AdType = ADJ_TYPE.ADJ_SALE Then
            LC_Str = "Select * From Sale Where Invno = '" & LC_Sno & "'"
            Da1.Dispose()
            Da1 = New OleDbDataAdapter(LC_Str, G_OleCon)
            Da1.Fill(Dt1)
            LC_TableName = " Sale "
            LC_Condt = " Where Invno = '" & LC_Sno & "'"
        ElseIf P_AdType = ADJ_TYPE.ADJ_TOUT Then
            LC_Str = "Select * From Transferout Where Invno = '" & LC_Sno & "'"
            Da1.Dispose()
            Da1 = New OleDbDataAdapter(LC_Str, G_OleCon)
            Da1.Fill(Dt1)
            LC_TableName = " Transferout "
            LC_Condt = " Where Invno = '" & LC_Sno & "'"
        ElseIf P_AdType = ADJ_TYPE.ADJ_PUR Then
            LC_Str = "Select * From Purchase Where Sno = '" & LC_Sno & "'"
            Da1.Dispose()
            Da1 = New OleDbDataAdapter(LC_Str, G_OleCon)
            Da1.Fill(Dt1)
            LC_TableName = " Purchase "
            LC_Condt = " Where Sno = '" & LC_Sno & "'"
        ElseIf P_AdType = ADJ_TYPE.ADJ_TIN Then
            LC_Str = "Select * From Transferin Where Sno = '" & LC_Sno & "'"
            Da1.Dispose()
            Da1 = New OleDbDataAdapter(LC_Str, G_OleCon)
            Da1.Fill(Dt1)
            LC_TableName = " Transferin "
            LC_Condt = " Where Sno = '" & LC_Sno & "'"
        ElseIf P_AdType = ADJ_TYPE.ADJ_CDT Then
            LC_Str = "Select * From Credit Where Creditno = '" & LC_Sno & "'"
            Da1.Dispose()
            Da1 = New OleDbDataAdapter(LC_Str, G_OleCon)
            Da1.Fill(Dt1)
            LC_TableName = " Credit "
            LC_Condt = " Where Credit.Creditno = '" & LC_Sno & "'"
        ElseIf P_AdType = ADJ_TYPE.ADJ_DBT Then
            LC_Str = "Select * From Debit Where Creditno = '" & LC_Sno & "'"
            Da1.Dispose()
            Da1 = New OleDbDataAdapter(LC_Str, G_OleCon)
            Da1.Fill(Dt1)
            LC_TableName = " Debit "
            LC_Condt = " Where Creditno = '" & LC_Sno & "'"
        ElseIf P_AdType = ADJ_TYPE.ADJ_MRT Then
            ' For line-based masters, the condition also keeps only the credit or the debit side
            ' of the document, by a positive cramount or dramount.
            LC_Str = "Select * From moneydetail Where mno = '" & LC_Sno & "'" & " And cramount > (0)"
            Da1.Dispose()
            Da1 = New OleDbDataAdapter(LC_Str, G_OleCon)
            Da1.Fill(Dt1)
            LC_TableName = " moneydetail "
            LC_Condt = " Where mno = '" & LC_Sno & "'" & " And cramount > (0)"
        ElseIf P_AdType = ADJ_TYPE.ADJ_VHR Then
            LC_Str = "Select * From Voucherdetail Where mno = '" & LC_Sno & "'" & " And dramount > (0)"
            Da1.Dispose()
            Da1 = New OleDbDataAdapter(LC_Str, G_OleCon)
            Da1.Fill(Dt1)
            LC_TableName = " Voucherdetail "
            LC_Condt = " Where mno = '" & LC_Sno & "'" & " And dramount > (0)"
        ElseIf P_AdType = ADJ_TYPE.ADJ_JRNCR Then
            LC_Str = "Select * From Journaldetail Where mno = '" & LC_Sno & "'" & " And cramount > (0)"
            Da1.Dispose()
            Da1 = New OleDbDataAdapter(LC_Str, G_OleCon)
            Da1.Fill(Dt1)
            LC_TableName = " Journaldetail "
            LC_Condt = " Where mno = '" & LC_Sno & "'" & " And cramount > (0)"
        ElseIf P_AdType = ADJ_TYPE.ADJ_JRNDR Then
            LC_Str = "Select * From Journaldetail Where mno = '" & LC_Sno & "'" & " And dramount > (0)"
            Da1.Dispose()
            Da1 = New OleDbDataAdapter(LC_Str, G_OleCon)
            Da1.Fill(Dt1)
            LC_TableName = " Journaldetail "
            LC_Condt = " Where mno = '" & LC_Sno & "'" & " And dramount > (0)"
        ElseIf P_AdType = ADJ_TYPE.ADJ_MJRNCR Then
            LC_Str = "Select * From MJournaldetail Where mno = '" & LC_Sno & "'" & " And cramount > (0)"
            Da1.Dispose()
            Da1 = New OleDbDataAdapter(LC_Str, G_OleCon)
            Da1.Fill(Dt1)
            LC_TableName = " MJournaldetail "
            LC_Condt = " Where mno = '" & LC_Sno & "'" & " And cramount > (0)"
        ElseIf P_AdType = ADJ_TYPE.ADJ_MJRNDR Then
            LC_Str = "Select * From MJournaldetail Where mno = '" & LC_Sno & "'" & " And dramount > (0)"
            Da1.Dispose()
            Da1 = New OleDbDataAdapter(LC_Str, G_OleCon)
            Da1.Fill(Dt1)
            LC_TableName = " MJournaldetail "
            LC_Condt = " Where mno = '" & LC_Sno & "'" & " And dramount > (0)"

        End If
        ' Only the first master row's values are read, but each UPDATE below uses LC_Condt and so
        ' writes every matching row.
        LC_RcptRow_No = Dt1.Rows.Count
        If LC_RcptRow_No > 0 Then
            LC_OldAdjPaid = ""
            LC_OldAdjPaid2 = ""
            ' These two reads act as column-presence tests. A missing column makes Columns return
            ' Nothing, so reading ColumnName raises an error. The handler skips it and the name
            ' stays empty, and the matching value is later written as 0.
            LC_OldAdjPaid = Dt1.Columns("Adjustment").ColumnName
            LC_OldAdjPaid2 = Dt1.Columns("padjustment").ColumnName
            ' A DBNull field gives an empty string from ToString, so a null Paid, Adjustment or
            ' padjustment counts as 0.
            If Dt1.Rows(0)("Paid").ToString <> "" Then
                LC_PaidAmount = Dt1.Rows(0)("Paid").ToString
            Else
                LC_PaidAmount = 0
            End If
            If Dt1.Rows(0)("Adjustment").ToString <> "" Then
                LC_OldAdj = Dt1.Rows(0)("Adjustment").ToString
            Else
                LC_OldAdj = 0
            End If
            If Dt1.Rows(0)("padjustment").ToString <> "" Then
                LC_OldPaid = Dt1.Rows(0)("padjustment").ToString
            Else
                LC_OldPaid = 0
            End If
            ' Example: Paid 500, Adjustment 100, padjustment 0, with totals of 150 overall, 100 in
            ' LC_SCrNote and 50 in LC_SinvoiceAmt. Adding gives 650, 200 and 50. Removing the same
            ' set from those values returns 500, 100 and 0.
            If P_UpdType = 0 Then
                LC_OldPaidAdjPaid = Val(LC_PaidAmount) + Val(LC_BilltypeAM)

                LC_NewAdj = Val(LC_OldAdj) + Val(LC_SCrNote)

                LC_NewPAdj = Val(LC_OldPaid) + Val(LC_SinvoiceAmt)

            Else
                LC_OldPaidAdjPaid = Val(LC_PaidAmount) - Val(LC_BilltypeAM)

                LC_NewAdj = Val(LC_OldAdj) - Val(LC_SCrNote)

                LC_NewPAdj = Val(LC_OldPaid) - Val(LC_SinvoiceAmt)

            End If

            ' Each of the three results is clamped at zero on its own. A removal larger than the
            ' stored value therefore leaves 0, not a negative balance.
            If Val(LC_OldPaidAdjPaid) < 0 Then
                LC_OldPaidAdjPaid = 0
            End If

            If Val(LC_NewAdj) < 0 Then
                LC_NewAdj = 0
            End If
            If Val(LC_NewPAdj) < 0 Then
                LC_NewPAdj = 0
            End If
            Dim LC_OPaidadj As Double = 0
            Dim lc_OldPaid2 As Double = 0
            ' The new Adjustment value is used only if the column was found above; otherwise
            ' LC_OPaidadj keeps its default of 0.
            If LTrim(RTrim(LC_OldAdjPaid)) <> "" Then
                LC_OPaidadj = Val(LC_NewAdj)
            End If
            If LTrim(RTrim(LC_OldAdjPaid2)) <> "" Then
                lc_OldPaid2 = Val(LC_NewPAdj)
            End If
            ' Paid, Adjustment and padjustment are written by three separate UPDATE statements
            ' with the same condition, in that order. If one statement fails, the handler skips it
            ' and the rest still run.
            LC_UpdateStr = " update " & LC_TableName & " set paid=" & Val(LC_OldPaidAdjPaid) & LC_Condt

            Dim cmd7 As New OleDbCommand
            ' The command created on the line above is disposed before being replaced. Each later
            ' UPDATE likewise disposes the previous command before building its own.
            cmd7.Dispose()
            cmd7 = New OleDbCommand(LC_UpdateStr, G_OleCon)
            cmd7.ExecuteNonQuery()
            LC_UpdateStr = " update " & LC_TableName & " set Adjustment=" & LC_OPaidadj & LC_Condt
            cmd7.Dispose()
            cmd7 = New OleDbCommand(LC_UpdateStr, G_OleCon)
            cmd7.ExecuteNonQuery()
            LC_UpdateStr = " update " & LC_TableName & " set padjustment=" & lc_OldPaid2 & LC_Condt
            cmd7.Dispose()
            cmd7 = New OleDbCommand(LC_UpdateStr, G_OleCon)
            cmd7.ExecuteNonQuery()


        End If
' The single error target for the function. Resume Next returns control to the statement after the
' one that raised the error.
L0:
        Resume Next
    End Function
End Module
