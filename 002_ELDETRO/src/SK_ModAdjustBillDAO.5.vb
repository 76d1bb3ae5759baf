' Records how much of one document has been settled against other documents in an Access database
' through DAO. The function first walks a packed list of referenced documents and adds each
' entry's amount to the Paid column of the referenced row, or takes it away when P_UpdType is
' non-zero. The source table for each entry is chosen from the adjustment type, the entry's type
' code and its table tag. It then opens the document named by P_Sno and moves the summed amounts
' into its Paid, Adjustment and padjustment columns. Every stored result is held at zero or above,
' and On Error Resume Next means failing statements are passed over rather than raised.
Partial Module SK_ModAdjustBillDAO

    Public Function SK_UPDATETADJBILLSDAO(ByRef P_Sno As Object, ByRef P_AdjDetail As Object, ByRef P_AdType As SK_ModAdjustBill.ADJ_TYPE, Optional ByRef P_UpdType As Integer = 0, Optional ByRef P_Db As Microsoft.Office.Interop.Access.Dao.Database = Nothing) As Object
        'UpdType=0 Update Otherwise Updateagain
        On Error Resume Next
        ' One recordset variable is reused for every lookup in the loop and for the final
        ' document, and it is closed after each use.
        Dim RecTable As Microsoft.Office.Interop.Access.Dao.Recordset
        Dim ActAdj As Double
        Dim ActPaid As Double
        Dim ActAdjC, ActAdjCP As Double
        Dim FldAdj, FldPAdj, Fldno As String
        Dim NewPAdjD, NewPAdjC, NewPaid As Double
        Dim RecCount As Integer
        Dim AdjustmentDetail() As String
        Dim ActRefNo As String
        Dim ActType As String
        Dim UMode As Integer
        ' Sum of every entry amount in the detail list; it is added to the adjusted document's
        ' Paid column at the end.
        Dim RefDr As Double
        ' Sum of entry amounts whose type code is not the document's own kind; it goes into
        ' padjustment.
        Dim TAdjDr As Double
        ' Sum of entry amounts whose type code matches the document's own kind (sale 1, transfer
        ' out 31, purchase 6, transfer in 8); it goes into Adjustment.
        Dim TAdjCr As Double

        ' Four parallel lists read by the same index, so each must have an item for every
        ' reference number.
        Dim RefNoDet() As String
        Dim AdjDet() As String
        Dim RcsType() As String
        Dim TRecNoDet() As String

        ' With a blank detail string the loop is skipped and all three totals stay zero, so the
        ' second phase rewrites the document's columns with their current values, raised to zero
        ' if negative.
        If LTrim(RTrim(P_AdjDetail)) <> "" Then
            ' The expected layout is "refs::amounts::typecodes::tags". For example,
            ' "S1,S2::100,50::1,11::CREDIT,X" gives two entries: S1 for 100 with code 1 and tag
            ' CREDIT, and S2 for 50 with code 11 and tag X.
            AdjustmentDetail = Split(P_AdjDetail, "::")
            RefNoDet = Split(AdjustmentDetail(0), ",")
            AdjDet = Split(AdjustmentDetail(1), ",")
            RcsType = Split(AdjustmentDetail(2), ",")
            TRecNoDet = Split(AdjustmentDetail(3), ",")

            ' The loop bounds come from the reference list alone. The amount, type and tag lists
            ' are indexed to match it.
            For UMode = LBound(RefNoDet) To UBound(RefNoDet)
                ' Apostrophes are doubled so the reference can sit inside the quoted SQL literals
                ' below.
                ActRefNo = Replace(RefNoDet(UMode), "'", "''")
                ActAdj = CDbl(AdjDet(UMode))
                ActType = RcsType(UMode)
                Fldno = TRecNoDet(UMode)
                ' Every entry counts toward RefDr here, even one later skipped for a blank
                ' reference. A negative amount also counts, which lowers the total.
                RefDr = Val(RefDr) + Val(ActAdj)
                ' Only these four pairings count toward the credit-side total. For any other
                ' adjustment type, such as credit notes or journals, every entry falls to TAdjDr.
                ' In the example above under ADJ_SALE, S1 (code 1) adds 100 to TAdjCr and S2 (code
                ' 11) adds 50 to TAdjDr.
                If (P_AdType = ADJ_TYPE.ADJ_SALE And Val(ActType) = 1) Or (P_AdType = ADJ_TYPE.ADJ_TOUT And Val(ActType) = 31) Or (P_AdType = ADJ_TYPE.ADJ_PUR And Val(ActType) = 6) Or (P_AdType = ADJ_TYPE.ADJ_TIN And Val(ActType) = 8) Then
                    TAdjCr = Val(TAdjCr) + Val(ActAdj)
                Else
                    TAdjDr = Val(TAdjDr) + Val(ActAdj)
                End If

                ' Only entries with a reference and a positive amount change a referenced row.
                ' Zero or negative amounts affect the totals but no individual document.
                If LTrim(RTrim(ActRefNo)) <> "" And Val(ActAdj) > 0 Then
                    ' For a sale, code 1 refers to a credit row and code 11 to a moneydetail line
                    ' with a credit amount. The tag OPENINGCR redirects a code 1 entry to the
                    ' credit-type opening balance row.
                    If P_AdType = ADJ_TYPE.ADJ_SALE Then
                        ' The tag is compared in upper case, so its case in the detail string does
                        ' not matter.
                        If Val(ActType) = 1 And UCase(Fldno) = "OPENINGCR" Then
                            RecTable = P_Db.OpenRecordset("Select Openingbalance.Paid As Paid From openingbalance Where openingbalance.no1 = '" & ActRefNo & "' And Openingbalance.Type = 'Credit' And Openingbalance.cramount > (0)")
                        ElseIf Val(ActType) = 1 Then
                            RecTable = P_Db.OpenRecordset("Select Credit.Paid As Paid From Credit Where Credit.Creditno = '" & ActRefNo & "'")
                        ElseIf Val(ActType) = "11" Then
                            RecTable = P_Db.OpenRecordset("Select moneydetail.Paid As Paid From moneydetail Where moneydetail.mno = '" & ActRefNo & "' And moneydetail.cramount > (0)")
                        End If
                    ElseIf P_AdType = ADJ_TYPE.ADJ_TOUT Then
                        ' Transfer out mirrors the sale branch, with codes 31 and 32 in place of 1
                        ' and 11.
                        If Val(ActType) = 31 And UCase(Fldno) = "OPENINGCR" Then
                            RecTable = P_Db.OpenRecordset("Select Openingbalance.Paid As Paid From openingbalance Where openingbalance.no1 = '" & ActRefNo & "' And Openingbalance.Type = 'Credit' And Openingbalance.cramount > (0)")
                        ElseIf Val(ActType) = 31 Then
                            RecTable = P_Db.OpenRecordset("Select Credit.Paid As Paid From Credit Where Credit.Creditno = '" & ActRefNo & "'")
                        ElseIf Val(ActType) = 32 Then
                            RecTable = P_Db.OpenRecordset("Select moneydetail.Paid As Paid From moneydetail Where moneydetail.mno = '" & ActRefNo & "' And moneydetail.cramount > (0)")
                        End If
                    ElseIf P_AdType = ADJ_TYPE.ADJ_PUR Then
                        ' Purchases look on the debit side. Code 6 means a Debit row, or a
                        ' debit-type opening balance when the tag is OPENINGDR. Code 7 means a
                        ' voucher line with a debit amount.
                        If Val(ActType) = 6 And UCase(Fldno) = "OPENINGDR" Then
                            RecTable = P_Db.OpenRecordset("Select Openingbalance.Paid As Paid From openingbalance Where openingbalance.no1 = '" & ActRefNo & "' And Openingbalance.Type = 'Debit' And Openingbalance.dramount > (0)")
                        ElseIf Val(ActType) = 6 Then
                            RecTable = P_Db.OpenRecordset("Select Debit.Paid As Paid From Debit Where Debit.Creditno = '" & ActRefNo & "'")
                        ElseIf Val(ActType) = 7 Then
                            RecTable = P_Db.OpenRecordset("Select Voucherdetail.Paid As Paid From Voucherdetail Where Voucherdetail.mno = '" & ActRefNo & "' And Voucherdetail.dramount > (0)")
                        End If
                    ElseIf P_AdType = ADJ_TYPE.ADJ_TIN Then
                        ' Transfer in mirrors the purchase branch, with codes 8 and 9.
                        If Val(ActType) = 8 And UCase(Fldno) = "OPENINGDR" Then
                            RecTable = P_Db.OpenRecordset("Select Openingbalance.Paid As Paid From openingbalance Where openingbalance.no1 = '" & ActRefNo & "' And Openingbalance.Type = 'Debit' And Openingbalance.dramount > (0)")
                        ElseIf Val(ActType) = 8 Then
                            RecTable = P_Db.OpenRecordset("Select Debit.Paid As Paid From Debit Where Debit.Creditno = '" & ActRefNo & "'")
                        ElseIf Val(ActType) = 9 Then
                            RecTable = P_Db.OpenRecordset("Select Voucherdetail.Paid As Paid From Voucherdetail Where Voucherdetail.mno = '" & ActRefNo & "' And Voucherdetail.dramount > (0)")
                        End If
                    ElseIf P_AdType = ADJ_TYPE.ADJ_CDT Then
                        ' For this type, only code 3 is looked up, and the tag alone picks the
                        ' table: opening balance, sale, transfer out or journal debit line.
                        If Val(ActType) = 3 And UCase(Fldno) = "OPENING" Then
                            RecTable = P_Db.OpenRecordset("Select Openingbalance.Paid As Paid From openingbalance Where openingbalance.no1 = '" & ActRefNo & "' And Openingbalance.Type = 'Distribution' And Openingbalance.dramount > (0)")
                        ElseIf Val(ActType) = 3 And UCase(Fldno) = "DISTRIBUTION" Then
                            RecTable = P_Db.OpenRecordset("Select Sale.Paid As Paid From Sale Where Sale.Invno = '" & ActRefNo & "'")
                        ElseIf Val(ActType) = 3 And UCase(Fldno) = "TRANSFEROUT" Then
                            RecTable = P_Db.OpenRecordset("Select Transferout.Paid As Paid From Transferout Where Transferout.Invno = '" & ActRefNo & "'")
                        ElseIf Val(ActType) = 3 And UCase(Fldno) = "JOURNAL" Then
                            RecTable = P_Db.OpenRecordset("Select Journaldetail.Paid As Paid From Journaldetail Where Journaldetail.mno = '" & ActRefNo & "' And Journaldetail.dramount > (0)")
                        End If
                    ElseIf P_AdType = ADJ_TYPE.ADJ_DBT Then
                        ' Code 11 is used here, and the tag picks an opening balance of type
                        ' Purchase, a purchase or a transfer in.
                        If Val(ActType) = 11 And UCase(Fldno) = "OPENING" Then
                            RecTable = P_Db.OpenRecordset("Select Openingbalance.Paid As Paid From openingbalance Where openingbalance.no1 = '" & ActRefNo & "' And Openingbalance.Type = 'Purchase' And Openingbalance.cramount > (0)")
                        ElseIf Val(ActType) = 11 And UCase(Fldno) = "PURCHASE" Then
                            RecTable = P_Db.OpenRecordset("Select Purchase.Paid As Paid From Purchase Where Purchase.Sno = '" & ActRefNo & "'")
                        ElseIf Val(ActType) = 11 And UCase(Fldno) = "TRANSFERIN" Then
                            RecTable = P_Db.OpenRecordset("Select TransferIn.Paid As Paid From TransferIn Where TransferIn.Sno = '" & ActRefNo & "'")
                        End If
                    ElseIf P_AdType = ADJ_TYPE.ADJ_MRT Then
                        ' Same lookups as the code 3 branch under code 15, with one more tag,
                        ' MJOURNAL, for the mJournaldetail debit line.
                        If Val(ActType) = 15 And UCase(Fldno) = "OPENING" Then
                            RecTable = P_Db.OpenRecordset("Select Openingbalance.Paid As Paid From openingbalance Where openingbalance.no1 = '" & ActRefNo & "' And Openingbalance.Type = 'Distribution' And Openingbalance.dramount > (0)")
                        ElseIf Val(ActType) = 15 And UCase(Fldno) = "DISTRIBUTION" Then
                            RecTable = P_Db.OpenRecordset("Select Sale.Paid As Paid From Sale Where Sale.Invno = '" & ActRefNo & "'")
                        ElseIf Val(ActType) = 15 And UCase(Fldno) = "TRANSFEROUT" Then
                            RecTable = P_Db.OpenRecordset("Select Transferout.Paid As Paid From Transferout Where Transferout.Invno = '" & ActRefNo & "'")
                        ElseIf Val(ActType) = 15 And UCase(Fldno) = "JOURNAL" Then
                            RecTable = P_Db.OpenRecordset("Select Journaldetail.Paid As Paid From Journaldetail Where Journaldetail.mno = '" & ActRefNo & "' And Journaldetail.dramount > (0)")
                        ElseIf Val(ActType) = 15 And UCase(Fldno) = "MJOURNAL" Then
                            RecTable = P_Db.OpenRecordset("Select mJournaldetail.Paid As Paid From mJournaldetail Where mJournaldetail.mno = '" & ActRefNo & "' And mJournaldetail.dramount > (0)")
                        End If
                    ElseIf P_AdType = ADJ_TYPE.ADJ_VHR Then
                        ' Code 4 uses the tags on the purchase side. Journal and MJournal lines
                        ' are matched on their credit amount instead of their debit amount.
                        If Val(ActType) = 4 And UCase(Fldno) = "OPENING" Then
                            RecTable = P_Db.OpenRecordset("Select Openingbalance.Paid As Paid From openingbalance Where openingbalance.no1 = '" & ActRefNo & "' And Openingbalance.Type = 'Purchase' And Openingbalance.cramount > (0)")
                        ElseIf Val(ActType) = 4 And UCase(Fldno) = "PURCHASE" Then
                            RecTable = P_Db.OpenRecordset("Select Purchase.Paid As Paid From Purchase Where Purchase.Sno = '" & ActRefNo & "'")
                        ElseIf Val(ActType) = 4 And UCase(Fldno) = "TRANSFERIN" Then
                            RecTable = P_Db.OpenRecordset("Select TransferIn.Paid As Paid From TransferIn Where TransferIn.Sno = '" & ActRefNo & "'")
                        ElseIf Val(ActType) = 4 And UCase(Fldno) = "JOURNAL" Then
                            RecTable = P_Db.OpenRecordset("Select Journaldetail.Paid As Paid From Journaldetail Where Journaldetail.mno = '" & ActRefNo & "' And Journaldetail.cramount > (0)")
                        ElseIf Val(ActType) = 4 And UCase(Fldno) = "MJOURNAL" Then
                            RecTable = P_Db.OpenRecordset("Select MJournaldetail.Paid As Paid From MJournaldetail Where MJournaldetail.mno = '" & ActRefNo & "' And MJournaldetail.cramount > (0)")
                        End If
                    ElseIf P_AdType = ADJ_TYPE.ADJ_JRNCR Then
                        ' Code 20 covers the sale-side tables plus debit notes and voucher debit
                        ' lines.
                        If Val(ActType) = 20 And UCase(Fldno) = "OPENING" Then
                            RecTable = P_Db.OpenRecordset("Select Openingbalance.Paid As Paid From openingbalance Where openingbalance.no1 = '" & ActRefNo & "' And Openingbalance.Type = 'Distribution' And Openingbalance.dramount > (0)")
                        ElseIf Val(ActType) = 20 And UCase(Fldno) = "DISTRIBUTION" Then
                            RecTable = P_Db.OpenRecordset("Select Sale.Paid As Paid From Sale Where Sale.Invno = '" & ActRefNo & "'")
                        ElseIf Val(ActType) = 20 And UCase(Fldno) = "TRANSFEROUT" Then
                            RecTable = P_Db.OpenRecordset("Select Transferout.Paid As Paid From Transferout Where Transferout.Invno = '" & ActRefNo & "'")
                        ElseIf Val(ActType) = 20 And UCase(Fldno) = "JOURNAL" Then
                            RecTable = P_Db.OpenRecordset("Select Journaldetail.Paid As Paid From Journaldetail Where Journaldetail.mno = '" & ActRefNo & "' And Journaldetail.dramount > (0)")
                        ElseIf Val(ActType) = 20 And UCase(Fldno) = "DEBITNOTE" Then
                            RecTable = P_Db.OpenRecordset("Select Debit.Paid As Paid From Debit Where Debit.Creditno = '" & ActRefNo & "'")
                        ElseIf Val(ActType) = 20 And UCase(Fldno) = "VOUCHER" Then
                            RecTable = P_Db.OpenRecordset("Select voucherdetail.Paid As Paid From voucherdetail Where voucherdetail.mno = '" & ActRefNo & "' And voucherdetail.dramount > (0)")
                        End If
                    ElseIf P_AdType = ADJ_TYPE.ADJ_JRNDR Then
                        ' The OPENINGCR lookup here filters only on a positive credit amount, with
                        ' no Type condition.
                        If Val(ActType) = 21 And UCase(Fldno) = "OPENINGCR" Then
                            RecTable = P_Db.OpenRecordset("Select Openingbalance.Paid As Paid From openingbalance Where openingbalance.no1 = '" & ActRefNo & "' And Openingbalance.cramount > (0)")
                        ElseIf Val(ActType) = 21 And UCase(Fldno) = "PURCHASE" Then
                            RecTable = P_Db.OpenRecordset("Select Purchase.Paid As Paid From Purchase Where Purchase.Sno = '" & ActRefNo & "'")
                        ElseIf Val(ActType) = 21 And UCase(Fldno) = "TRANSFERIN" Then
                            RecTable = P_Db.OpenRecordset("Select TransferIn.Paid As Paid From TransferIn Where TransferIn.Sno = '" & ActRefNo & "'")
                        ElseIf Val(ActType) = 21 And UCase(Fldno) = "JOURNAL" Then
                            RecTable = P_Db.OpenRecordset("Select Journaldetail.Paid As Paid From Journaldetail Where Journaldetail.mno = '" & ActRefNo & "' And Journaldetail.cramount > (0)")
                        ElseIf Val(ActType) = 21 And UCase(Fldno) = "CREDITNOTE" Then
                            RecTable = P_Db.OpenRecordset("Select Credit.Paid As Paid From Credit Where Credit.Creditno = '" & ActRefNo & "'")
                        End If
                    ElseIf P_AdType = ADJ_TYPE.ADJ_MJRNCR Then
                        ' Same as the journal credit branch under code 20, but with no VOUCHER
                        ' tag.
                        If Val(ActType) = 20 And UCase(Fldno) = "OPENING" Then
                            RecTable = P_Db.OpenRecordset("Select Openingbalance.Paid As Paid From openingbalance Where openingbalance.no1 = '" & ActRefNo & "' And Openingbalance.Type = 'Distribution' And Openingbalance.dramount > (0)")
                        ElseIf Val(ActType) = 20 And UCase(Fldno) = "DISTRIBUTION" Then
                            RecTable = P_Db.OpenRecordset("Select Sale.Paid As Paid From Sale Where Sale.Invno = '" & ActRefNo & "'")
                        ElseIf Val(ActType) = 20 And UCase(Fldno) = "TRANSFEROUT" Then
                            RecTable = P_Db.OpenRecordset("Select Transferout.Paid As Paid From Transferout Where Transferout.Invno = '" & ActRefNo & "'")
                        ElseIf Val(ActType) = 20 And UCase(Fldno) = "JOURNAL" Then
                            RecTable = P_Db.OpenRecordset("Select Journaldetail.Paid As Paid From Journaldetail Where Journaldetail.mno = '" & ActRefNo & "' And Journaldetail.dramount > (0)")
                        ElseIf Val(ActType) = 20 And UCase(Fldno) = "DEBITNOTE" Then
                            RecTable = P_Db.OpenRecordset("Select Debit.Paid As Paid From Debit Where Debit.Creditno = '" & ActRefNo & "'")
                        End If
                    ElseIf P_AdType = ADJ_TYPE.ADJ_MJRNDR Then
                        ' The IN list is built from the tag text itself rather than a quoted type
                        ' name.
                        If Val(ActType) = 21 And UCase(Fldno) = "OPENINGCR" Then
                            RecTable = P_Db.OpenRecordset("Select Openingbalance.Paid As Paid From openingbalance Where openingbalance.no1 = '" & ActRefNo & "' And Openingbalance.Type in (" & Fldno & ") And Openingbalance.cramount > (0)")
                        ElseIf Val(ActType) = 21 And UCase(Fldno) = "PURCHASE" Then
                            RecTable = P_Db.OpenRecordset("Select Purchase.Paid As Paid From Purchase Where Purchase.Sno = '" & ActRefNo & "'")
                        ElseIf Val(ActType) = 21 And UCase(Fldno) = "TRANSFERIN" Then
                            RecTable = P_Db.OpenRecordset("Select TransferIn.Paid As Paid From TransferIn Where TransferIn.Sno = '" & ActRefNo & "'")
                        ElseIf Val(ActType) = 21 And UCase(Fldno) = "JOURNAL" Then
                            RecTable = P_Db.OpenRecordset("Select Journaldetail.Paid As Paid From Journaldetail Where Journaldetail.mno = '" & ActRefNo & "' And Journaldetail.cramount > (0)")
                        ElseIf Val(ActType) = 21 And UCase(Fldno) = "CREDITNOTE" Then
                            RecTable = P_Db.OpenRecordset("Select Credit.Paid As Paid From Credit Where Credit.Creditno = '" & ActRefNo & "'")
                        End If
                    End If
                    ' Whichever recordset the branches opened is read here. Only its current,
                    ' first row is edited, even if several rows match.
                    RecCount = RecTable.RecordCount
                    If RecCount > 0 Then
                        ActPaid = RecTable.Fields("Paid").Value
                        ' P_UpdType 0 applies the entry's amount. Any other value takes it back
                        ' out.
                        If P_UpdType = 0 Then
                            NewPaid = Val(ActPaid) + Val(ActAdj)
                        Else
                            NewPaid = Val(ActPaid) - Val(ActAdj)
                        End If
                        ' For example, with Paid 30 and a reversal of 50, the result -20 is stored
                        ' as 0.
                        If Val(NewPaid) < 0 Then NewPaid = 0
                        RecTable.Edit()
                        RecTable.Fields("Paid").Value = Val(NewPaid)
                        RecTable.Update()
                    End If
                    ' Closed on every pass, so the next entry opens a fresh recordset.
                    RecTable.Close()
                End If
            Next
        End If

        ' Second phase: the document being adjusted is opened by P_Sno, in the table that matches
        ' the adjustment type. The number is quote-escaped the same way as the references.
        If P_AdType = ADJ_TYPE.ADJ_SALE Then
            RecTable = P_Db.OpenRecordset("Select * From Sale Where Invno = '" & Replace(P_Sno & "", "'", "''") & "'")
        ElseIf P_AdType = ADJ_TYPE.ADJ_TOUT Then
            RecTable = P_Db.OpenRecordset("Select * From Transferout Where Invno = '" & Replace(P_Sno & "", "'", "''") & "'")
        ElseIf P_AdType = ADJ_TYPE.ADJ_PUR Then
            RecTable = P_Db.OpenRecordset("Select * From Purchase Where Sno = '" & Replace(P_Sno & "", "'", "''") & "'")
        ElseIf P_AdType = ADJ_TYPE.ADJ_TIN Then
            RecTable = P_Db.OpenRecordset("Select * From Transferin Where Sno = '" & Replace(P_Sno & "", "'", "''") & "'")
        ElseIf P_AdType = ADJ_TYPE.ADJ_CDT Then
            RecTable = P_Db.OpenRecordset("Select * From Credit Where Creditno = '" & Replace(P_Sno & "", "'", "''") & "'")
        ElseIf P_AdType = ADJ_TYPE.ADJ_DBT Then
            RecTable = P_Db.OpenRecordset("Select * From Debit Where Creditno = '" & Replace(P_Sno & "", "'", "''") & "'")
        ElseIf P_AdType = ADJ_TYPE.ADJ_MRT Then
            ' Money receipts, vouchers and journals are line tables, so the cramount or dramount
            ' filter picks the line on the matching side.
            RecTable = P_Db.OpenRecordset("Select * From moneydetail Where mno = '" & Replace(P_Sno & "", "'", "''") & "' And cramount > (0)")
        ElseIf P_AdType = ADJ_TYPE.ADJ_VHR Then
            RecTable = P_Db.OpenRecordset("Select * From Voucherdetail Where mno = '" & Replace(P_Sno & "", "'", "''") & "' And dramount > (0)")
        ElseIf P_AdType = ADJ_TYPE.ADJ_JRNCR Then
            RecTable = P_Db.OpenRecordset("Select * From Journaldetail Where mno = '" & Replace(P_Sno & "", "'", "''") & "' And cramount > (0)")
        ElseIf P_AdType = ADJ_TYPE.ADJ_JRNDR Then
            RecTable = P_Db.OpenRecordset("Select * From Journaldetail Where mno = '" & Replace(P_Sno & "", "'", "''") & "' And dramount > (0)")
        ElseIf P_AdType = ADJ_TYPE.ADJ_MJRNCR Then
            RecTable = P_Db.OpenRecordset("Select * From MJournaldetail Where mno = '" & Replace(P_Sno & "", "'", "''") & "' And cramount > (0)")
        ElseIf P_AdType = ADJ_TYPE.ADJ_MJRNDR Then
            RecTable = P_Db.OpenRecordset("Select * From MJournaldetail Where mno = '" & Replace(P_Sno & "", "'", "''") & "' And dramount > (0)")
        End If
        ' As in the loop, only the first matching row is updated.
        RecCount = RecTable.RecordCount
        If RecCount > 0 Then
            ' Both names start empty. If a table lacks one of these columns, the failing lookup is
            ' skipped under Resume Next and the name stays blank, which stops the write below.
            FldPAdj = ""
            FldAdj = ""
            FldAdj = RecTable.Fields("Adjustment").Name
            FldPAdj = RecTable.Fields("padjustment").Name
            ' A zero or missing value is treated as 0 before the arithmetic.
            If RecTable.Fields("Paid").Value <> 0 Then
                ActPaid = RecTable.Fields("Paid").Value
            Else
                ActPaid = 0
            End If
            If RecTable.Fields("Adjustment").Value <> 0 Then
                ActAdjC = RecTable.Fields("Adjustment").Value
            Else
                ActAdjC = 0
            End If
            If RecTable.Fields("padjustment").Value <> 0 Then
                ActAdjCP = RecTable.Fields("padjustment").Value
            Else
                ActAdjCP = 0
            End If
            ' For the ADJ_SALE example with P_UpdType 0, a sale with Paid 20, Adjustment 0 and
            ' padjustment 0 becomes Paid 170, Adjustment 100 and padjustment 50. A later non-zero
            ' P_UpdType call with the same detail brings them back.
            If P_UpdType = 0 Then
                NewPaid = Val(ActPaid) + Val(RefDr)
                NewPAdjD = Val(ActAdjC) + Val(TAdjCr)
                NewPAdjC = Val(ActAdjCP) + Val(TAdjDr)
            Else
                NewPaid = Val(ActPaid) - Val(RefDr)
                NewPAdjD = Val(ActAdjC) - Val(TAdjCr)
                NewPAdjC = Val(ActAdjCP) - Val(TAdjDr)
            End If

            ' All three results are held at zero so that a reversal larger than what was recorded
            ' leaves no negative balance.
            If Val(NewPaid) < 0 Then NewPaid = 0
            If Val(NewPAdjD) < 0 Then NewPAdjD = 0
            If Val(NewPAdjC) < 0 Then NewPAdjC = 0
            RecTable.Edit()
            RecTable.Fields("Paid").Value = Val(NewPaid)
            ' The columns are written only if their names were found above. Paid is always
            ' written.
            If LTrim(RTrim(FldAdj)) <> "" Then
                RecTable.Fields("Adjustment").Value = Val(NewPAdjD)
            End If
            If LTrim(RTrim(FldPAdj)) <> "" Then
                RecTable.Fields("padjustment").Value = Val(NewPAdjC)
            End If
            RecTable.Update()
        End If
        ' The recordset is closed whether or not a matching document row was found.
        RecTable.Close()
    End Function
End Module
