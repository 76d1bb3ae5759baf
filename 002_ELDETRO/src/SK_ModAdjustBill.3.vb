' Posts a list of bill-by-bill adjustments against one target document, or reverses them, by
' rewriting the Paid, Adjustment and PAdjustment amounts stored in the database.
' SK_UPDATETADJBILLS first walks the adjustment list. For each bill it picks a source row from the
' adjustment type, the book type and a voucher tag, then moves that row's Paid figure. While
' walking the list it builds three running totals, which it then applies to the one target row
' picked by the adjustment type and P_Sno. Every query goes through SK_OPENADJRS, which opens the
' single shared recordset RsTadjBill; each use must be closed before the next open.
Partial Module SK_ModAdjustBill
    Public Function SK_UPDATETADJBILLS(ByRef P_Sno As Object, ByRef P_AdjDetail As Object, ByRef P_AdType As ADJ_TYPE, Optional ByRef P_UpdType As Integer = 0)
        ' With this in effect, a failing statement (a short detail segment, a bad number, a failed
        ' query) is skipped and execution goes on with the next line instead of leaving the
        ' function.
        On Error Resume Next
        ' Total of adjustments booked against other books. It is read into from the target's
        ' PAdjustment column and then becomes the new value written back there.
        Dim M_PADJ_AMT As Double
        ' Running total of amounts whose book type is not the adjustment type's own book. Despite
        ' the similar name it is distinct from M_ADJ_AMOUNT.
        Dim M_ADJ_AMT As Double
        Dim M_PAID_AMT As Double
        Dim M_AMTFIELD As String = String.Empty
        Dim M_PADJFIELD As String = String.Empty
        Dim M_BALANCE As Double
        Dim M_ADJUSTMENT As Double
        Dim M_VOUCHER() As String
        Dim M_AD_TRANS() As String
        Dim M_AD_NO() As String
        Dim M_AD_AMT() As String
        Dim M_AD_TYPE() As String
        Dim M_AMT As Double
        Dim M_NO As String = String.Empty
        Dim M_TYPE As Integer
        Dim M_Str As String = String.Empty
        Dim I As Integer
        ' Running total of every amount in the list, whatever its book. It moves the target's Paid
        ' column.
        Dim M_PADJ_AMOUNT As Double
        ' Running total of amounts whose book type is the adjustment type's own book. It is later
        ' replaced by the new Adjustment value for the target.
        Dim M_ADJ_AMOUNT As Double
        Dim M_PENDING_AMT As Double
        Dim M_RECORDCOUNT As Integer
        ' One recordset is reused for every source bill and then for the target row. SK_OPENADJRS
        ' opens it, and it must be closed between uses because ADO refuses to open an already open
        ' recordset.
        Dim RsTadjBill As New ADODB.Recordset
        Dim RsVdetail_Update As New ADODB.Recordset
        ' A blank detail skips the whole per-bill loop. The target is still opened and rewritten
        ' with zero totals, so its amounts stay as they were except that negatives are clamped to
        ' 0.
        If LTrim(RTrim(P_AdjDetail)) <> "" Then
            ' The detail is four "::" segments, each a comma list: bill numbers, amounts, book
            ' types and voucher tags. Entries at the same index belong together, e.g.
            ' "A1,A2::100,50::t1,t2::X,Y".
            M_AD_TRANS = Split(P_AdjDetail, "::")
            M_AD_NO = Split(M_AD_TRANS(0), ",")
            M_AD_AMT = Split(M_AD_TRANS(1), ",")
            M_AD_TYPE = Split(M_AD_TRANS(2), ",")
            M_VOUCHER = Split(M_AD_TRANS(3), ",")
            ' The loop is bounded by the bill-number list alone, so the amount, type and tag lists
            ' are expected to have at least as many entries.
            For I = LBound(M_AD_NO) To UBound(M_AD_NO)
                M_NO = M_AD_NO(I)
                M_AMT = M_AD_AMT(I)
                M_TYPE = M_AD_TYPE(I)
                M_Str = M_VOUCHER(I)
                ' This runs before the blank-number and positive-amount check below, so every
                ' entry counts toward the totals. A zero amount adds nothing, while a negative one
                ' lowers the totals.
                M_PADJ_AMOUNT = Val(M_PADJ_AMOUNT) + Val(M_AMT)
                'update the adjustment value in to book type
                If (P_AdType = ADJ_TYPE.ADJ_SALE And Val(M_TYPE) = BOOK_TYPE.bk_SAL) Or (P_AdType = ADJ_TYPE.ADJ_TOUT And Val(M_TYPE) = BOOK_TYPE.bk_TOUT) Or (P_AdType = ADJ_TYPE.ADJ_PUR And Val(M_TYPE) = BOOK_TYPE.bk_Purchase) Or (P_AdType = ADJ_TYPE.ADJ_TIN And Val(M_TYPE) = BOOK_TYPE.bk_TIN) Then
                    ' Only ADJ_SALE, ADJ_TOUT, ADJ_PUR and ADJ_TIN have an own-book match here.
                    ' For every other adjustment type each amount lands in M_ADJ_AMT.
                    M_ADJ_AMOUNT = Val(M_ADJ_AMOUNT) + Val(M_AMT)
                Else
                    ' Example for ADJ_SALE with entries 100 on the sale book and 50 on another
                    ' book: M_PADJ_AMOUNT becomes 150, M_ADJ_AMOUNT 100 and M_ADJ_AMT 50.
                    M_ADJ_AMT = Val(M_ADJ_AMT) + Val(M_AMT)
                End If
                ' Only entries with a bill number and a positive amount touch a source row. Others
                ' still count in the totals above.
                If LTrim(RTrim(M_NO)) <> "" And Val(M_AMT) > 0 Then
                    ' The source table is chosen first by adjustment type, then by book type and
                    ' the upper-cased voucher tag. For sale, transfer-out, purchase and
                    ' transfer-in, the tag only separates opening-balance rows from regular
                    ' documents. For the other types, the tag names the table itself.
                    If P_AdType = ADJ_TYPE.ADJ_SALE Then
                        If Val(M_TYPE) = BOOK_TYPE.bk_SAL And UCase(M_Str) = "OPENINGCR" Then
                            ' Opening-balance rows are matched on no1 and also on their
                            ' Credit/Debit or Distribution/Purchase type and a positive amount
                            ' column, so only the matching side of the opening entry is selected.
                            SK_OPENADJRS(RsTadjBill, "Select Openingbalance.Paid As Paid From openingbalance Where openingbalance.no1 = ? And Openingbalance.Type = 'Credit' And Openingbalance.cramount > (0)", M_NO)
                        Else
                            If Val(M_TYPE) = BOOK_TYPE.bk_SAL Then
                                SK_OPENADJRS(RsTadjBill, "Select Credit.Paid As Paid From Credit Where Credit.Creditno = ?", M_NO)
                            Else
                                ' Compares the numeric book type with the literal 11 rather than a
                                ' BOOK_TYPE member.
                                If Val(M_TYPE) = "11" Then
                                    SK_OPENADJRS(RsTadjBill, "Select moneydetail.Paid As Paid From moneydetail Where moneydetail.mno = ? And moneydetail.cramount > (0)", M_NO)
                                End If
                            End If
                        End If
                    Else
                        ' Transfer-out mirrors the sale branch, using the Credit table for its own
                        ' book and moneydetail for its credit book type.
                        If P_AdType = ADJ_TYPE.ADJ_TOUT Then
                            If Val(M_TYPE) = BOOK_TYPE.bk_TOUT And UCase(M_Str) = "OPENINGCR" Then
                                SK_OPENADJRS(RsTadjBill, "Select Openingbalance.Paid As Paid From openingbalance Where openingbalance.no1 = ? And Openingbalance.Type = 'Credit' And Openingbalance.cramount > (0)", M_NO)
                            Else
                                If Val(M_TYPE) = BOOK_TYPE.bk_TOUT Then
                                    SK_OPENADJRS(RsTadjBill, "Select Credit.Paid As Paid From Credit Where Credit.Creditno = ?", M_NO)
                                Else
                                    If Val(M_TYPE) = BOOK_TYPE.bk_Tout_CR Then
                                        SK_OPENADJRS(RsTadjBill, "Select moneydetail.Paid As Paid From moneydetail Where moneydetail.mno = ? And moneydetail.cramount > (0)", M_NO)
                                    End If
                                End If
                            End If
                        Else
                            ' Purchase and transfer-in use the debit side: Debit documents,
                            ' Voucherdetail rows with dramount > 0, and opening rows of type
                            ' 'Debit'.
                            If P_AdType = ADJ_TYPE.ADJ_PUR Then
                                If Val(M_TYPE) = BOOK_TYPE.bk_Purchase And UCase(M_Str) = "OPENINGDR" Then
                                    SK_OPENADJRS(RsTadjBill, "Select Openingbalance.Paid As Paid From openingbalance Where openingbalance.no1 = ? And Openingbalance.Type = 'Debit' And Openingbalance.dramount > (0)", M_NO)
                                Else
                                    If Val(M_TYPE) = BOOK_TYPE.bk_Purchase Then
                                        SK_OPENADJRS(RsTadjBill, "Select Debit.Paid As Paid From Debit Where Debit.Creditno = ?", M_NO)
                                    Else
                                        If Val(M_TYPE) = BOOK_TYPE.bk_DR Then
                                            SK_OPENADJRS(RsTadjBill, "Select Voucherdetail.Paid As Paid From Voucherdetail Where Voucherdetail.mno = ? And Voucherdetail.dramount > (0)", M_NO)
                                        End If
                                    End If
                                End If
                            Else
                                If P_AdType = ADJ_TYPE.ADJ_TIN Then
                                    If Val(M_TYPE) = BOOK_TYPE.bk_TIN And UCase(M_Str) = "OPENINGDR" Then
                                        SK_OPENADJRS(RsTadjBill, "Select Openingbalance.Paid As Paid From openingbalance Where openingbalance.no1 = ? And Openingbalance.Type = 'Debit' And Openingbalance.dramount > (0)", M_NO)
                                    Else
                                        If Val(M_TYPE) = BOOK_TYPE.bk_TIN Then
                                            SK_OPENADJRS(RsTadjBill, "Select Debit.Paid As Paid From Debit Where Debit.Creditno = ?", M_NO)
                                        Else
                                            If Val(M_TYPE) = BOOK_TYPE.bk_Tin_DR Then
                                                SK_OPENADJRS(RsTadjBill, "Select Voucherdetail.Paid As Paid From Voucherdetail Where Voucherdetail.mno = ? And Voucherdetail.dramount > (0)", M_NO)
                                            End If
                                        End If
                                    End If
                                Else
                                    ' Credit-side types (ADJ_CDT, ADJ_MRT, and the credit journals
                                    ' further down) settle opening, Sale or Transferout bills,
                                    ' selected by the voucher tag.
                                    If P_AdType = ADJ_TYPE.ADJ_CDT Then
                                        If Val(M_TYPE) = BOOK_TYPE.bk_Dist_CR And UCase(M_Str) = "OPENING" Then
                                            SK_OPENADJRS(RsTadjBill, "Select Openingbalance.Paid As Paid From openingbalance Where openingbalance.no1 = ? And Openingbalance.Type = 'Distribution' And Openingbalance.dramount > (0)", M_NO)
                                        Else
                                            If Val(M_TYPE) = BOOK_TYPE.bk_Dist_CR And UCase(M_Str) = "DISTRIBUTION" Then
                                                SK_OPENADJRS(RsTadjBill, "Select Sale.Paid As Paid From Sale Where Sale.Invno = ?", M_NO)
                                            Else
                                                If Val(M_TYPE) = BOOK_TYPE.bk_Dist_CR And UCase(M_Str) = "TRANSFEROUT" Then
                                                    SK_OPENADJRS(RsTadjBill, "Select Transferout.Paid As Paid From Transferout Where Transferout.Invno = ?", M_NO)
                                                End If
                                            End If
                                        End If
                                    Else
                                        ' Debit-side types (ADJ_DBT, ADJ_VHR, and the debit
                                        ' journals further down) settle opening, Purchase or
                                        ' TransferIn bills, selected by the voucher tag.
                                        If P_AdType = ADJ_TYPE.ADJ_DBT Then
                                            If Val(M_TYPE) = BOOK_TYPE.bk_Pur_DR And UCase(M_Str) = "OPENING" Then
                                                SK_OPENADJRS(RsTadjBill, "Select Openingbalance.Paid As Paid From openingbalance Where openingbalance.no1 = ? And Openingbalance.Type = 'Purchase' And Openingbalance.cramount > (0)", M_NO)
                                            Else
                                                If Val(M_TYPE) = BOOK_TYPE.bk_Pur_DR And UCase(M_Str) = "PURCHASE" Then
                                                    SK_OPENADJRS(RsTadjBill, "Select Purchase.Paid As Paid From Purchase Where Purchase.Sno = ?", M_NO)
                                                Else
                                                    If Val(M_TYPE) = BOOK_TYPE.bk_Pur_DR And UCase(M_Str) = "TRANSFERIN" Then
                                                        SK_OPENADJRS(RsTadjBill, "Select TransferIn.Paid As Paid From TransferIn Where TransferIn.Sno = ?", M_NO)
                                                    End If
                                                End If
                                            End If
                                        Else
                                            If P_AdType = ADJ_TYPE.ADJ_MRT Then
                                                If Val(M_TYPE) = BOOK_TYPE.bk_RT_CDT And UCase(M_Str) = "OPENING" Then
                                                    SK_OPENADJRS(RsTadjBill, "Select Openingbalance.Paid As Paid From openingbalance Where openingbalance.no1 = ? And Openingbalance.Type = 'Distribution' And Openingbalance.dramount > (0)", M_NO)
                                                Else
                                                    If Val(M_TYPE) = BOOK_TYPE.bk_RT_CDT And UCase(M_Str) = "DISTRIBUTION" Then
                                                        SK_OPENADJRS(RsTadjBill, "Select Sale.Paid As Paid From Sale Where Sale.Invno = ?", M_NO)
                                                    Else
                                                        If Val(M_TYPE) = BOOK_TYPE.bk_RT_CDT And UCase(M_Str) = "TRANSFEROUT" Then
                                                            SK_OPENADJRS(RsTadjBill, "Select Transferout.Paid As Paid From Transferout Where Transferout.Invno = ?", M_NO)
                                                        End If
                                                    End If
                                                End If
                                            Else
                                                If P_AdType = ADJ_TYPE.ADJ_VHR Then
                                                    If Val(M_TYPE) = BOOK_TYPE.bk_VR_DBT And UCase(M_Str) = "OPENING" Then
                                                        SK_OPENADJRS(RsTadjBill, "Select Openingbalance.Paid As Paid From openingbalance Where openingbalance.no1 = ? And Openingbalance.Type = 'Purchase' And Openingbalance.cramount > (0)", M_NO)
                                                    Else
                                                        If Val(M_TYPE) = BOOK_TYPE.bk_VR_DBT And UCase(M_Str) = "PURCHASE" Then
                                                            SK_OPENADJRS(RsTadjBill, "Select Purchase.Paid As Paid From Purchase Where Purchase.Sno = ?", M_NO)
                                                        Else
                                                            If Val(M_TYPE) = BOOK_TYPE.bk_VR_DBT And UCase(M_Str) = "TRANSFERIN" Then
                                                                SK_OPENADJRS(RsTadjBill, "Select TransferIn.Paid As Paid From TransferIn Where TransferIn.Sno = ?", M_NO)
                                                            End If
                                                        End If
                                                    End If
                                                Else
                                                    ' Journal credit entries can also settle journal
                                                    ' lines on their debit side and debit notes, besides
                                                    ' the distribution-side bills.
                                                    If P_AdType = ADJ_TYPE.ADJ_JRNCR Then
                                                        If Val(M_TYPE) = BOOK_TYPE.bk_JRNCRNDR And UCase(M_Str) = "OPENING" Then
                                                            SK_OPENADJRS(RsTadjBill, "Select Openingbalance.Paid As Paid From openingbalance Where openingbalance.no1 = ? And Openingbalance.Type = 'Distribution' And Openingbalance.dramount > (0)", M_NO)
                                                        Else
                                                            If Val(M_TYPE) = BOOK_TYPE.bk_JRNCRNDR And UCase(M_Str) = "DISTRIBUTION" Then
                                                                SK_OPENADJRS(RsTadjBill, "Select Sale.Paid As Paid From Sale Where Sale.Invno = ?", M_NO)
                                                            Else
                                                                If Val(M_TYPE) = BOOK_TYPE.bk_JRNCRNDR And UCase(M_Str) = "TRANSFEROUT" Then
                                                                    SK_OPENADJRS(RsTadjBill, "Select Transferout.Paid As Paid From Transferout Where Transferout.Invno = ?", M_NO)
                                                                Else
                                                                    If Val(M_TYPE) = BOOK_TYPE.bk_JRNCRNDR And UCase(M_Str) = "JOURNAL" Then
                                                                        SK_OPENADJRS(RsTadjBill, "Select Journaldetail.Paid As Paid From Journaldetail Where Journaldetail.mno = ? And Journaldetail.dramount > (0)", M_NO)
                                                                    Else
                                                                        If Val(M_TYPE) = BOOK_TYPE.bk_JRNCRNDR And UCase(M_Str) = "DEBITNOTE" Then
                                                                            SK_OPENADJRS(RsTadjBill, "Select Debit.Paid As Paid From Debit Where Debit.Creditno = ?", M_NO)
                                                                        End If
                                                                    End If
                                                                End If
                                                            End If
                                                        End If
                                                    Else
                                                        If P_AdType = ADJ_TYPE.ADJ_JRNDR Then
                                                            If Val(M_TYPE) = BOOK_TYPE.bk_JRNDRNNCR And UCase(M_Str) = "OPENINGCR" Then
                                                                ' For debit journals an opening row may be of type
                                                                ' Purchase or Credit, as long as its cramount is
                                                                ' positive.
                                                                SK_OPENADJRS(RsTadjBill, "Select Openingbalance.Paid As Paid From openingbalance Where openingbalance.no1 = ? And Openingbalance.Type in ('Purchase','Credit') And Openingbalance.cramount > (0)", M_NO)
                                                            Else
                                                                If Val(M_TYPE) = BOOK_TYPE.bk_JRNDRNNCR And UCase(M_Str) = "PURCHASE" Then
                                                                    SK_OPENADJRS(RsTadjBill, "Select Purchase.Paid As Paid From Purchase Where Purchase.Sno = ?", M_NO)
                                                                Else
                                                                    If Val(M_TYPE) = BOOK_TYPE.bk_JRNDRNNCR And UCase(M_Str) = "TRANSFERIN" Then
                                                                        SK_OPENADJRS(RsTadjBill, "Select TransferIn.Paid As Paid From TransferIn Where TransferIn.Sno = ?", M_NO)
                                                                    Else
                                                                        If Val(M_TYPE) = BOOK_TYPE.bk_JRNDRNNCR And UCase(M_Str) = "JOURNAL" Then
                                                                            SK_OPENADJRS(RsTadjBill, "Select Journaldetail.Paid As Paid From Journaldetail Where Journaldetail.mno = ? And Journaldetail.cramount > (0)", M_NO)
                                                                        Else
                                                                            If Val(M_TYPE) = BOOK_TYPE.bk_JRNDRNNCR And UCase(M_Str) = "CREDITNOTE" Then
                                                                                SK_OPENADJRS(RsTadjBill, "Select Credit.Paid As Paid From Credit Where Credit.Creditno = ?", M_NO)
                                                                            End If
                                                                        End If
                                                                    End If
                                                                End If
                                                            End If
                                                        Else
                                                            ' The ADJ_MJRNCR source lookups are identical to
                                                            ' ADJ_JRNCR. The two types differ only in the target
                                                            ' table chosen after the loop.
                                                            If P_AdType = ADJ_TYPE.ADJ_MJRNCR Then
                                                                If Val(M_TYPE) = BOOK_TYPE.bk_JRNCRNDR And UCase(M_Str) = "OPENING" Then
                                                                    SK_OPENADJRS(RsTadjBill, "Select Openingbalance.Paid As Paid From openingbalance Where openingbalance.no1 = ? And Openingbalance.Type = 'Distribution' And Openingbalance.dramount > (0)", M_NO)
                                                                Else
                                                                    If Val(M_TYPE) = BOOK_TYPE.bk_JRNCRNDR And UCase(M_Str) = "DISTRIBUTION" Then
                                                                        SK_OPENADJRS(RsTadjBill, "Select Sale.Paid As Paid From Sale Where Sale.Invno = ?", M_NO)
                                                                    Else
                                                                        If Val(M_TYPE) = BOOK_TYPE.bk_JRNCRNDR And UCase(M_Str) = "TRANSFEROUT" Then
                                                                            SK_OPENADJRS(RsTadjBill, "Select Transferout.Paid As Paid From Transferout Where Transferout.Invno = ?", M_NO)
                                                                        Else
                                                                            If Val(M_TYPE) = BOOK_TYPE.bk_JRNCRNDR And UCase(M_Str) = "JOURNAL" Then
                                                                                SK_OPENADJRS(RsTadjBill, "Select Journaldetail.Paid As Paid From Journaldetail Where Journaldetail.mno = ? And Journaldetail.dramount > (0)", M_NO)
                                                                            Else
                                                                                If Val(M_TYPE) = BOOK_TYPE.bk_JRNCRNDR And UCase(M_Str) = "DEBITNOTE" Then
                                                                                    SK_OPENADJRS(RsTadjBill, "Select Debit.Paid As Paid From Debit Where Debit.Creditno = ?", M_NO)
                                                                                End If
                                                                            End If
                                                                        End If
                                                                    End If
                                                                End If
                                                            Else
                                                                ' The ADJ_MJRNDR source lookups are identical to
                                                                ' ADJ_JRNDR. Only the target table differs.
                                                                If P_AdType = ADJ_TYPE.ADJ_MJRNDR Then
                                                                    If Val(M_TYPE) = BOOK_TYPE.bk_JRNDRNNCR And UCase(M_Str) = "OPENINGCR" Then
                                                                        SK_OPENADJRS(RsTadjBill, "Select Openingbalance.Paid As Paid From openingbalance Where openingbalance.no1 = ? And Openingbalance.Type in ('Purchase','Credit') And Openingbalance.cramount > (0)", M_NO)
                                                                    Else
                                                                        If Val(M_TYPE) = BOOK_TYPE.bk_JRNDRNNCR And UCase(M_Str) = "PURCHASE" Then
                                                                            SK_OPENADJRS(RsTadjBill, "Select Purchase.Paid As Paid From Purchase Where Purchase.Sno = ?", M_NO)
                                                                        Else
                                                                            If Val(M_TYPE) = BOOK_TYPE.bk_JRNDRNNCR And UCase(M_Str) = "TRANSFERIN" Then
                                                                                SK_OPENADJRS(RsTadjBill, "Select TransferIn.Paid As Paid From TransferIn Where TransferIn.Sno = ?", M_NO)
                                                                            Else
                                                                                If Val(M_TYPE) = BOOK_TYPE.bk_JRNDRNNCR And UCase(M_Str) = "JOURNAL" Then
                                                                                    SK_OPENADJRS(RsTadjBill, "Select Journaldetail.Paid As Paid From Journaldetail Where Journaldetail.mno = ? And Journaldetail.cramount > (0)", M_NO)
                                                                                Else
                                                                                    If Val(M_TYPE) = BOOK_TYPE.bk_JRNDRNNCR And UCase(M_Str) = "CREDITNOTE" Then
                                                                                        SK_OPENADJRS(RsTadjBill, "Select Credit.Paid As Paid From Credit Where Credit.Creditno = ?", M_NO)
                                                                                    End If
                                                                                End If
                                                                            End If
                                                                        End If
                                                                    End If
                                                                End If
                                                            End If
                                                        End If
                                                    End If
                                                End If
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                    ' The static cursor opened by SK_OPENADJRS makes RecordCount an actual row
                    ' count, so 0 means the bill was not found and nothing is written.
                    M_RECORDCOUNT = RsTadjBill.RecordCount
                    If M_RECORDCOUNT > 0 Then
                        ' Only the first matching row is read and changed.
                        M_PAID_AMT = RsTadjBill.Fields("Paid").Value
                        If P_UpdType = 0 Then
                            ' P_UpdType 0 posts the amount; any other value reverses it. Example:
                            ' Paid 80 with amount 50 gives 130 when posting, and 30 when
                            ' reversing.
                            M_BALANCE = Val(M_PAID_AMT) + Val(M_AMT)
                        Else
                            M_BALANCE = Val(M_PAID_AMT) - Val(M_AMT)
                        End If
                        ' Clamping stops a reversal from leaving a negative Paid. Reversing 50
                        ' from a Paid of 30 stores 0, not -20.
                        If Val(M_BALANCE) < 0 Then
                            M_BALANCE = 0
                        End If
                        RsTadjBill.Fields("Paid").Value = Val(M_BALANCE)
                        RsTadjBill.UpdateBatch(ADODB.AffectEnum.adAffectCurrent)
                        RsTadjBill.UpdateBatch(ADODB.AffectEnum.adAffectCurrent)
                    End If
                    ' The close frees the shared recordset so it can be reopened for the next bill
                    ' or the target row.
                    RsTadjBill.Close()
                End If
            Next
        End If
        ' The target row comes from P_AdType and P_Sno. For money, voucher and journal types, the
        ' cramount or dramount filter picks the credit-side or debit-side line of that number.
        If P_AdType = ADJ_TYPE.ADJ_SALE Then
            SK_OPENADJRS(RsTadjBill, "Select * From Sale Where Invno = ?", P_Sno)
        Else
            If P_AdType = ADJ_TYPE.ADJ_TOUT Then
                SK_OPENADJRS(RsTadjBill, "Select * From Transferout Where Invno = ?", P_Sno)
            Else
                If P_AdType = ADJ_TYPE.ADJ_PUR Then
                    SK_OPENADJRS(RsTadjBill, "Select * From Purchase Where Sno = ?", P_Sno)
                Else
                    If P_AdType = ADJ_TYPE.ADJ_TIN Then
                        SK_OPENADJRS(RsTadjBill, "Select * From Transferin Where Sno = ?", P_Sno)
                    Else
                        If P_AdType = ADJ_TYPE.ADJ_CDT Then
                            SK_OPENADJRS(RsTadjBill, "Select * From Credit Where Creditno = ?", P_Sno)
                        Else
                            If P_AdType = ADJ_TYPE.ADJ_DBT Then
                                SK_OPENADJRS(RsTadjBill, "Select * From Debit Where Creditno = ?", P_Sno)
                            Else
                                If P_AdType = ADJ_TYPE.ADJ_MRT Then
                                    SK_OPENADJRS(RsTadjBill, "Select * From moneydetail Where mno = ? And cramount > (0)", P_Sno)
                                Else
                                    If P_AdType = ADJ_TYPE.ADJ_VHR Then
                                        SK_OPENADJRS(RsTadjBill, "Select * From Voucherdetail Where mno = ? And dramount > (0)", P_Sno)
                                    Else
                                        If P_AdType = ADJ_TYPE.ADJ_JRNCR Then
                                            SK_OPENADJRS(RsTadjBill, "Select * From Journaldetail Where mno = ? And cramount > (0)", P_Sno)
                                        Else
                                            If P_AdType = ADJ_TYPE.ADJ_JRNDR Then
                                                SK_OPENADJRS(RsTadjBill, "Select * From Journaldetail Where mno = ? And dramount > (0)", P_Sno)
                                            Else
                                                If P_AdType = ADJ_TYPE.ADJ_MJRNCR Then
                                                    ' The M-journal types target MJournaldetail, while
                                                    ' their plain counterparts target Journaldetail.
                                                    SK_OPENADJRS(RsTadjBill, "Select * From MJournaldetail Where mno = ? And cramount > (0)", P_Sno)
                                                Else
                                                    If P_AdType = ADJ_TYPE.ADJ_MJRNDR Then
                                                        SK_OPENADJRS(RsTadjBill, "Select * From MJournaldetail Where mno = ? And dramount > (0)", P_Sno)
                                                    End If
                                                End If
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
            End If
        End If
        ' If P_Sno has no matching row, no target fields are changed.
        M_RECORDCOUNT = RsTadjBill.RecordCount
        If M_RECORDCOUNT > 0 Then
            M_AMTFIELD = ""
            M_PADJFIELD = ""
            ' Not every target table has Adjustment or PAdjustment columns. This case-insensitive
            ' scan records which ones exist, so they are only read and written when present.
            For Each M_Fld As ADODB.Field In RsTadjBill.Fields
                If UCase(M_Fld.Name) = "ADJUSTMENT" Then
                    M_AMTFIELD = M_Fld.Name
                End If
                If UCase(M_Fld.Name) = "PADJUSTMENT" Then
                    M_PADJFIELD = M_Fld.Name
                End If
            Next
            ' A null or empty Paid is treated as 0, so the arithmetic below always has a number.
            If Not IsDBNull(RsTadjBill.Fields("Paid").Value) Then
                If CStr(RsTadjBill.Fields("Paid").Value) <> "" Then
                    M_PAID_AMT = RsTadjBill.Fields("Paid").Value
                Else
                    M_PAID_AMT = 0
                End If
            Else
                M_PAID_AMT = 0
            End If
            ' A missing column, a null value or an empty value for Adjustment all count as 0.
            ' PAdjustment below follows the same pattern.
            If LTrim(RTrim(M_AMTFIELD)) <> "" Then
                If Not IsDBNull(RsTadjBill.Fields("Adjustment").Value) Then
                    If CStr(RsTadjBill.Fields("Adjustment").Value) <> "" Then
                        M_ADJUSTMENT = RsTadjBill.Fields("Adjustment").Value
                    Else
                        M_ADJUSTMENT = 0
                    End If
                Else
                    M_ADJUSTMENT = 0
                End If
            Else
                M_ADJUSTMENT = 0
            End If

            If LTrim(RTrim(M_PADJFIELD)) <> "" Then
                If Not IsDBNull(RsTadjBill.Fields("padjustment").Value) Then
                    If CStr(RsTadjBill.Fields("padjustment").Value) <> "" Then
                        M_PADJ_AMT = RsTadjBill.Fields("padjustment").Value
                    Else
                        M_PADJ_AMT = 0
                    End If
                Else
                    M_PADJ_AMT = 0
                End If
            Else
                M_PADJ_AMT = 0
            End If

            ' Paid moves by the total of all amounts, Adjustment by the own-book total and
            ' PAdjustment by the other-book total. Example (post): Paid 200, Adjustment 10,
            ' PAdjustment 0 with totals 150/100/50 give 350, 110 and 50.
            If P_UpdType = 0 Then
                M_PENDING_AMT = Val(M_PAID_AMT) + Val(M_PADJ_AMOUNT)
                M_ADJ_AMOUNT = Val(M_ADJUSTMENT) + Val(M_ADJ_AMOUNT)
                M_PADJ_AMT = Val(M_PADJ_AMT) + Val(M_ADJ_AMT)
            Else
                ' Reversal subtracts the same three totals. Example: Paid 120 with total 150 gives
                ' -30, which the check below turns into 0.
                M_PENDING_AMT = Val(M_PAID_AMT) - Val(M_PADJ_AMOUNT)
                M_ADJ_AMOUNT = Val(M_ADJUSTMENT) - Val(M_ADJ_AMOUNT)
                M_PADJ_AMT = Val(M_PADJ_AMT) - Val(M_ADJ_AMT)
            End If
            ' Each of the three results is floored at 0 on its own, so an over-reversal never
            ' stores a negative amount.
            If Val(M_PENDING_AMT) < 0 Then
                M_PENDING_AMT = 0
            End If
            If Val(M_ADJ_AMOUNT) < 0 Then
                M_ADJ_AMOUNT = 0
            End If
            If Val(M_PADJ_AMT) < 0 Then
                M_PADJ_AMT = 0
            End If
            ' Paid is written unconditionally, so every target table chosen above is expected to
            ' have a Paid column.
            RsTadjBill.Fields("Paid").Value = Val(M_PENDING_AMT)
            If LTrim(RTrim(M_AMTFIELD)) <> "" Then
                RsTadjBill.Fields("Adjustment").Value = Val(M_ADJ_AMOUNT)
            End If

            If LTrim(RTrim(M_PADJFIELD)) <> "" Then
                RsTadjBill.Fields("padjustment").Value = Val(M_PADJ_AMT)
            End If
            ' The write goes through a plain Update on the current row, unlike the source rows in
            ' the loop, which use UpdateBatch.
            RsTadjBill.Update()
        End If
        ' The close runs whether or not a target row was found, which releases the shared
        ' recordset before returning.
        RsTadjBill.Close()
    End Function

    ''' <summary>
    ''' Opens the caller's recordset object, which is a reference passed ByVal, so the caller sees
    ''' it opened. The query runs on the shared connection G_Con with its single ? placeholder bound
    ''' to P_Value.
    ''' </summary>
    Private Sub SK_OPENADJRS(ByVal P_Rs As ADODB.Recordset, ByVal P_Sql As String, ByVal P_Value As Object)
        Dim M_Cmd As New ADODB.Command
        ' Convert.ToString yields an empty string for Nothing or DBNull, so the parameter always
        ' gets a string.
        Dim M_Value As String = Convert.ToString(P_Value)
        M_Cmd.ActiveConnection = G_Con
        M_Cmd.CommandType = ADODB.CommandTypeEnum.adCmdText
        M_Cmd.CommandText = P_Sql
        ' The value is always bound as a Unicode string sized to its length, not spliced into the
        ' SQL text. Math.Max keeps the declared size at least 1 so an empty value still gives a
        ' valid variable-length parameter.
        M_Cmd.Parameters.Append(M_Cmd.CreateParameter("P_Value", ADODB.DataTypeEnum.adVarWChar, ADODB.ParameterDirectionEnum.adParamInput, Math.Max(Len(M_Value), 1), M_Value))
        ' A static cursor gives the caller an exact RecordCount. The pessimistic lock makes the
        ' rows editable, so Paid and the adjustment fields can be assigned and saved. The
        ' connection comes from the command, so the connection argument is left out.
        P_Rs.Open(M_Cmd, , ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)
    End Sub
End Module
