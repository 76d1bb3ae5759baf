' Computes a freight balance for one account up to an end date and returns it as text with two
' decimals. One ADO connection, built from the given connection string, serves every query. The
' account row and the company row come either from clones of recordsets the caller passes in or
' from fresh reads of the party and company tables. If the financial year starts after the end
' date, only the account's opening balance is returned. Otherwise the opening balance is adjusted
' by freight columns summed over the trade tables and by the debit and credit amounts posted to
' the account in five ledger detail tables between the two dates.
Imports ADODB
Partial Module Module2
    ''' <summary>
    ''' acc is matched against pcode in the party row and in every ledger query; cdtt starts the
    ''' period and cdtt2 ends it. The two optional recordsets let a caller that already holds the
    ''' party and company tables skip reading them again. The result is an Object holding a
    ''' formatted string, or Nothing when no party row matches.
    ''' </summary>
    Public Function MRV_ReturnFreightBalance(ByVal constring As String, ByVal acc As Integer, ByVal cdtt As Date, ByVal cdtt2 As Date, Optional ByVal xMytablep333 As ADODB.Recordset = Nothing, Optional ByVal xMytablec11000 As ADODB.Recordset = Nothing) As Object
        ' A failing statement is skipped and execution continues, so a failed query or field read
        ' never raises an exception to the caller.
        On Error Resume Next
        Dim dbamt, balamt, mq23, trantype, dbamt1, dbamt2, dbamt0, dbamt3, dbamt6, dbamt7, dbamt4, dbamt5 As Object
        Dim cramt2, cramt5, cramt35, cramt4, cramt, cramt0, cramt1, cramt3, cramt34, bptno, bpto3 As Object
        Dim Mydb As New ADODB.Connection
        ' Every recordset opened below shares this connection. It is closed on both paths that
        ' return a formatted amount.
        Mydb.Open(constring)
        Dim cdt1, cdt2 As Date
        Dim tot1, tot2, tot3, tot4, tot5 As Double
        Dim rsgetbl4new As New ADODB.Recordset
        Dim rsgetbl55newop As New ADODB.Recordset
        Dim rsd4new As New ADODB.Recordset
        Dim rsgetbl2 As New ADODB.Recordset
        Dim rsjurnalop As New ADODB.Recordset
        Dim rswholesaleop As New ADODB.Recordset
        Dim rsgetbl2op As New ADODB.Recordset
        Dim rsgetblop2 As New ADODB.Recordset
        Dim rsgetbl55new As New ADODB.Recordset
        Dim rsgetblop As New ADODB.Recordset
        Dim rsds24 As New ADODB.Recordset
        Dim rsjurnal As New ADODB.Recordset
        Dim rswholesale As New ADODB.Recordset
        Dim rsintereststate As New ADODB.Recordset
        Dim rssaleformmat As New ADODB.Recordset
        Dim rsgetbl As New ADODB.Recordset
        Dim rssale11 As New ADODB.Recordset
        Dim rsmaster As New ADODB.Recordset
        Dim rscompany As New ADODB.Recordset
        tot1 = 0
        tot2 = 0
        tot3 = 0
        tot4 = 0
        tot5 = 0
        dbamt = 0
        balamt = 0
        ' The filter is set on a clone of the caller's party table, so it narrows only the clone
        ' and leaves the caller's recordset untouched.
        If IsNothing(xMytablep333) = False Then
            rsmaster = Nothing
            rsmaster = New ADODB.Recordset
            rsmaster = xMytablep333.Clone(LockTypeEnum.adLockUnspecified)
            ' After this filter, RecordCount counts only the rows whose pcode equals acc, which
            ' the check further down relies on.
            rsmaster.Filter = "pcode =" & acc
        Else
            mq23 = "select * from party where pcode=" & acc & " order by pname"
            rsmaster = Nothing
            rsmaster = New ADODB.Recordset
            rsmaster.Open(mq23, Mydb, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
        End If
        ' The company table supplies the start of the financial year, and only its current row is
        ' read.
        If IsNothing(xMytablec11000) = False Then
            rscompany = Nothing
            rscompany = New ADODB.Recordset
            rscompany = xMytablec11000.Clone(LockTypeEnum.adLockUnspecified)
        Else
            mq23 = "select * from company"
            rscompany = Nothing
            rscompany = New ADODB.Recordset
            rscompany.Open(mq23, Mydb, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
        End If
        ' With no matching party row, the function leaves before any date or ledger work and
        ' returns Nothing, because nothing has been assigned to the result.
        If rsmaster.RecordCount <= 0 Then Exit Function
        cdt2 = cdtt2
        ' yearfrom is held in cdt1 only for the comparison below; cdt1 is overwritten with the
        ' period start before any query uses it.
        cdt1 = rscompany.Fields("yearfrom").Value
        ' The opening balance is kept as debit minus credit, so a positive value is a debit
        ' balance; for example, dropening 500 and cropening 200 give 300.
        balamt = rsmaster.Fields("dropening").Value - rsmaster.Fields("cropening").Value
        ' An end date before the start of the financial year leaves no period to add, so the
        ' opening balance alone is formatted and returned.
        If cdt1 > cdtt2 Then
            tot5 = balamt
            If Mydb.State = 1 Then
                Mydb.Close()
                Mydb = Nothing
            End If
            MRV_ReturnFreightBalance = Format(tot5, "#########0.00")
        Else
            ' From here on, cdt1 and cdt2 bound every query inclusively through BETWEEN.
            cdt1 = cdtt
            ' trantype names the column summed in the next five queries, and it is given a value
            ' only when acc is 10.
            If acc = 10 Then trantype = "frieght"
            ' Each date is turned into text by implicit conversion and cut with Mid, which assumes
            ' the text reads dd/mm/yyyy. The pieces are reordered into month-day-year between #
            ' delimiters, the literal form this SQL dialect reads, so dd/mm/yyyy becomes
            ' #mm-dd-yyyy#. The slices depend on that exact layout.
            mq23 = "select sum(sale." + trantype + ") as billtot from  sale where invdate between " + "#" + Mid(cdt1, 4, 2) + "-" + Mid(cdt1, 1, 2) + "-" + Mid(cdt1, 7, 4) + "#" + " and " + "#" + Mid(cdt2, 4, 2) + "-" + Mid(cdt2, 1, 2) + "-" + Mid(cdt2, 7, 4) + "# "
            rssale11 = Nothing
            rssale11 = New ADODB.Recordset
            rssale11.Open(mq23, Mydb, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)

            mq23 = "select sum(purchase." + trantype + ") as billtot from  purchase where sdate between " + "#" + Mid(cdt1, 4, 2) + "-" + Mid(cdt1, 1, 2) + "-" + Mid(cdt1, 7, 4) + "#" + " and " + "#" + Mid(cdt2, 4, 2) + "-" + Mid(cdt2, 1, 2) + "-" + Mid(cdt2, 7, 4) + "# "
            rsgetbl = Nothing
            rsgetbl = New ADODB.Recordset
            rsgetbl.Open(mq23, Mydb, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)

            ' Transfers out and in, credit notes and debit notes count only rows flagged
            ' postinginaccount, while sales, purchases and wholesale count every row in the range.
            mq23 = "select sum(transferout." + trantype + ") as billtot from  transferout where invdate between " + "#" + Mid(cdt1, 4, 2) + "-" + Mid(cdt1, 1, 2) + "-" + Mid(cdt1, 7, 4) + "#" + " and " + "#" + Mid(cdt2, 4, 2) + "-" + Mid(cdt2, 1, 2) + "-" + Mid(cdt2, 7, 4) + "# and postinginaccount = true"
            rssaleformmat = Nothing
            rssaleformmat = New ADODB.Recordset
            rssaleformmat.Open(mq23, Mydb, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)

            mq23 = "select sum(transferin." + trantype + ") as billtot from  transferin where sdate between " + "#" + Mid(cdt1, 4, 2) + "-" + Mid(cdt1, 1, 2) + "-" + Mid(cdt1, 7, 4) + "#" + " and " + "#" + Mid(cdt2, 4, 2) + "-" + Mid(cdt2, 1, 2) + "-" + Mid(cdt2, 7, 4) + "# and postinginaccount = true"
            rsintereststate = Nothing
            rsintereststate = New ADODB.Recordset
            rsintereststate.Open(mq23, Mydb, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)


            mq23 = "select sum(wholesale." + trantype + ") as billtot from  wholesale where invdate between " + "#" + Mid(cdt1, 4, 2) + "-" + Mid(cdt1, 1, 2) + "-" + Mid(cdt1, 7, 4) + "#" + " and " + "#" + Mid(cdt2, 4, 2) + "-" + Mid(cdt2, 1, 2) + "-" + Mid(cdt2, 7, 4) + "#"
            rswholesale = Nothing
            rswholesale = New ADODB.Recordset
            rswholesale.Open(mq23, Mydb, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)


            ' Credit and debit notes sum the fixed columns freight and otheradj, not the column
            ' chosen through trantype.
            mq23 = "select sum(credit.freight) as billtot from  credit where creditdate between " & "#" & Mid(cdt1, 4, 2) & "-" & Mid(cdt1, 1, 2) & "-" & Mid(cdt1, 7, 4) & "#" & " and " & "#" & Mid(cdt2, 4, 2) & "-" & Mid(cdt2, 1, 2) & "-" & Mid(cdt2, 7, 4) & "# and postinginaccount = true"
            rsjurnal = Nothing
            rsjurnal = New ADODB.Recordset
            rsjurnal.Open(mq23, Mydb, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)

            mq23 = "select sum(debit.otheradj) as billtot from  debit where creditdate between " & "#" & Mid(cdt1, 4, 2) & "-" & Mid(cdt1, 1, 2) & "-" & Mid(cdt1, 7, 4) & "#" & " and " & "#" & Mid(cdt2, 4, 2) & "-" & Mid(cdt2, 1, 2) & "-" & Mid(cdt2, 7, 4) & "# and postinginaccount = true"
            rsds24 = Nothing
            rsds24 = New ADODB.Recordset
            rsds24.Open(mq23, Mydb, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
            ' A SUM over no matching rows yields Null, which is mapped to 0 here and in the blocks
            ' below. Other sums become two-decimal strings, which Val turns back into numbers in
            ' the final total.
            If IsDBNull(rssale11.Fields("billtot").Value) = True Then
                dbamt = 0
            Else
                dbamt = Format(rssale11.Fields("billtot").Value, "#########0.00")
            End If
            If IsDBNull(rsgetbl.Fields("billtot").Value) = True Then
                dbamt1 = 0
            Else
                dbamt1 = Format(rsgetbl.Fields("billtot").Value, "########0.00")
            End If
            If IsDBNull(rsintereststate.Fields("billtot").Value) = True Then
                dbamt2 = 0
            Else
                dbamt2 = Format(rsintereststate.Fields("billtot").Value, "##########0.00")
            End If
            If IsDBNull(rsjurnal.Fields("billtot").Value) = True Then
                dbamt0 = 0
            Else
                dbamt0 = Format(rsjurnal.Fields("billtot").Value, "##########0.00")
            End If
            If IsDBNull(rsds24.Fields("billtot").Value) = True Then
                dbamt3 = 0
            Else
                dbamt3 = Format(rsds24.Fields("billtot").Value, "##########0.00")
            End If
            If IsDBNull(rswholesale.Fields("billtot").Value) = True Then
                dbamt6 = 0
            Else
                dbamt6 = Format(rswholesale.Fields("billtot").Value, "#########0.00")
            End If
            If IsDBNull(rssaleformmat.Fields("billtot").Value) = True Then
                dbamt7 = 0
            Else
                dbamt7 = Format(rssaleformmat.Fields("billtot").Value, "#########0.00")
            End If
            dbamt4 = 0
            dbamt5 = 0

            ' The money, voucher, journal and mjournal queries pick detail rows whose mno belongs
            ' to a header dated within the period and whose pcode is acc. Each ledger is summed
            ' twice, once over cramount and once over dramount.
            mq23 = "select sum(moneydetail.cramount) as mfromtot from  moneydetail where mno in (select [money].mno from  [money] where mdate between #" & Mid(cdt1, 4, 2) & "-" & Mid(cdt1, 1, 2) & "-" & Mid(cdt1, 7, 4) & "#" & " and " & "#" & Mid(cdt2, 4, 2) & "-" & Mid(cdt2, 1, 2) & "-" & Mid(cdt2, 7, 4) & "#) and pcode = " & LTrim(Str(acc))
            rsgetblop = Nothing
            rsgetblop = New ADODB.Recordset
            rsgetblop.Open(mq23, Mydb, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)

            mq23 = "select sum(moneydetail.dramount) as mtotot from  moneydetail where mno in (select [money].mno from  [money] where mdate between #" & Mid(cdt1, 4, 2) & "-" & Mid(cdt1, 1, 2) & "-" & Mid(cdt1, 7, 4) & "#" & " and " & "#" & Mid(cdt2, 4, 2) & "-" & Mid(cdt2, 1, 2) & "-" & Mid(cdt2, 7, 4) & "#) and pcode = " & LTrim(Str(acc))
            rsgetbl55new = Nothing
            rsgetbl55new = New ADODB.Recordset
            rsgetbl55new.Open(mq23, Mydb, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)

            mq23 = "select sum(voucherdetail.cramount) as vfromtot from  voucherdetail where mno in (select voucher.mno from  voucher where mdate between #" & Mid(cdt1, 4, 2) & "-" & Mid(cdt1, 1, 2) & "-" & Mid(cdt1, 7, 4) & "#" & " and " & "#" & Mid(cdt2, 4, 2) & "-" & Mid(cdt2, 1, 2) & "-" & Mid(cdt2, 7, 4) & "#) and pcode = " & LTrim(Str(acc))
            rsgetblop2 = Nothing
            rsgetblop2 = New ADODB.Recordset
            rsgetblop2.Open(mq23, Mydb, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)

            mq23 = "select sum(voucherdetail.dramount) as vtotot from  voucherdetail where mno in (select voucher.mno from  voucher where mdate between #" & Mid(cdt1, 4, 2) & "-" & Mid(cdt1, 1, 2) & "-" & Mid(cdt1, 7, 4) & "#" & " and " & "#" & Mid(cdt2, 4, 2) & "-" & Mid(cdt2, 1, 2) & "-" & Mid(cdt2, 7, 4) & "#) and pcode = " & LTrim(Str(acc))
            rsgetbl2op = Nothing
            rsgetbl2op = New ADODB.Recordset
            rsgetbl2op.Open(mq23, Mydb, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)

            mq23 = "select sum(journaldetail.cramount) as vfromtot from  journaldetail where mno in (select journal.mno from  journal where mdate between #" & Mid(cdt1, 4, 2) & "-" & Mid(cdt1, 1, 2) & "-" & Mid(cdt1, 7, 4) & "#" & " and " & "#" & Mid(cdt2, 4, 2) & "-" & Mid(cdt2, 1, 2) & "-" & Mid(cdt2, 7, 4) & "#) and pcode = " & LTrim(Str(acc))
            rswholesaleop = Nothing
            rswholesaleop = New ADODB.Recordset
            rswholesaleop.Open(mq23, Mydb, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)

            mq23 = "select sum(journaldetail.dramount) as vtotot from  journaldetail where mno in (select journal.mno from  journal where mdate between #" & Mid(cdt1, 4, 2) & "-" & Mid(cdt1, 1, 2) & "-" & Mid(cdt1, 7, 4) & "#" & " and " & "#" & Mid(cdt2, 4, 2) & "-" & Mid(cdt2, 1, 2) & "-" & Mid(cdt2, 7, 4) & "#) and pcode = " & LTrim(Str(acc))
            rsjurnalop.Open(mq23, Mydb, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)

            ' For footerdetail, the mno subquery reads the same table and filters on its own mdate
            ' column rather than on a separate header table.
            mq23 = "select sum(footerdetail.cramount) as vfromtot from  footerdetail where mno in (select footerdetail.mno from  footerdetail where mdate between #" & Mid(cdt1, 4, 2) & "-" & Mid(cdt1, 1, 2) & "-" & Mid(cdt1, 7, 4) & "#" & " and " & "#" & Mid(cdt2, 4, 2) & "-" & Mid(cdt2, 1, 2) & "-" & Mid(cdt2, 7, 4) & "#) and pcode = " & LTrim(Str(acc))
            rsgetbl2 = Nothing
            rsgetbl2 = New ADODB.Recordset
            rsgetbl2.Open(mq23, Mydb, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)

            mq23 = "select sum(footerdetail.dramount) as vtotot from  footerdetail where mno in (select footerdetail.mno from  footerdetail where mdate between #" & Mid(cdt1, 4, 2) & "-" & Mid(cdt1, 1, 2) & "-" & Mid(cdt1, 7, 4) & "#" & " and " & "#" & Mid(cdt2, 4, 2) & "-" & Mid(cdt2, 1, 2) & "-" & Mid(cdt2, 7, 4) & "#) and pcode = " & LTrim(Str(acc))
            rsd4new.Open(mq23, Mydb, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)

            mq23 = "select sum(mjournaldetail.cramount) as vfromtot from  mjournaldetail where mno in (select mjournal.mno from  mjournal where mdate between #" & Mid(cdt1, 4, 2) & "-" & Mid(cdt1, 1, 2) & "-" & Mid(cdt1, 7, 4) & "#" & " and " & "#" & Mid(cdt2, 4, 2) & "-" & Mid(cdt2, 1, 2) & "-" & Mid(cdt2, 7, 4) & "#) and pcode = " & LTrim(Str(acc))
            rsgetbl55newop = Nothing
            rsgetbl55newop = New ADODB.Recordset
            rsgetbl55newop.Open(mq23, Mydb, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)

            mq23 = "select sum(mjournaldetail.dramount) as vtotot from  mjournaldetail where mno in (select mjournal.mno from  mjournal where mdate between #" & Mid(cdt1, 4, 2) & "-" & Mid(cdt1, 1, 2) & "-" & Mid(cdt1, 7, 4) & "#" & " and " & "#" & Mid(cdt2, 4, 2) & "-" & Mid(cdt2, 1, 2) & "-" & Mid(cdt2, 7, 4) & "#) and pcode = " & LTrim(Str(acc))
            rsgetbl4new = Nothing
            rsgetbl4new = New ADODB.Recordset
            rsgetbl4new.Open(mq23, Mydb, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)

            ' Ledger credit sums land in cramt2, cramt5, cramt, cramt1 and cramt34, and ledger
            ' debit sums in cramt35, cramt4, cramt0, cramt3 and bptno. The names do not follow the
            ' side, so the final formula is the guide to which side each one takes.
            If IsDBNull(rsgetblop.Fields("mfromtot").Value) = True Then
                cramt2 = 0
            Else
                cramt2 = Format(rsgetblop.Fields("mfromtot").Value, "##########0.00")
            End If

            If IsDBNull(rsgetblop2.Fields("vfromtot").Value) = True Then
                cramt5 = 0
            Else
                cramt5 = Format(rsgetblop2.Fields("vfromtot").Value, "#########0.00")
            End If

            If IsDBNull(rsgetbl55new.Fields("mtotot").Value) = True Then
                cramt35 = 0
            Else
                cramt35 = Format(rsgetbl55new.Fields("mtotot").Value, "#########0.00")
            End If


            If IsDBNull(rsgetbl2op.Fields("vtotot").Value) = True Then
                cramt4 = 0
            Else
                cramt4 = Format(rsgetbl2op.Fields("vtotot").Value, "##########0.00")
            End If


            If IsDBNull(rswholesaleop.Fields("vfromtot").Value) = True Then
                cramt = 0
            Else
                cramt = Format(rswholesaleop.Fields("vfromtot").Value, "##########0.00")
            End If

            If IsDBNull(rsjurnalop.Fields("vtotot").Value) = True Then
                cramt0 = 0
            Else
                cramt0 = Format(rsjurnalop.Fields("vtotot").Value, "##########0.00")
            End If

            If IsDBNull(rsgetbl2.Fields("vfromtot").Value) = True Then
                cramt1 = 0
            Else
                cramt1 = Format(rsgetbl2.Fields("vfromtot").Value, "##########0.00")
            End If

            If IsDBNull(rsd4new.Fields("vtotot").Value) = True Then
                cramt3 = 0
            Else
                cramt3 = Format(rsd4new.Fields("vtotot").Value, "#########0.00")
            End If

            If IsDBNull(rsgetbl55newop.Fields("vfromtot").Value) = True Then
                cramt34 = 0
            Else
                cramt34 = Format(rsgetbl55newop.Fields("vfromtot").Value, "#########0.00")
            End If

            If IsDBNull(rsgetbl4new.Fields("vtotot").Value) = True Then
                bptno = 0
            Else
                bptno = Format(rsgetbl4new.Fields("vtotot").Value, "#########0.00")
            End If

            ' The opening balance is increased by ledger debits, purchase and transfer-in freight,
            ' and credit-note freight. It is reduced by ledger credits, sale, wholesale and
            ' transfer-out freight, and debit-note otheradj. For example, an opening balance of
            ' 100 with purchase freight 50, sale freight 30 and a money credit of 20 gives 100 +
            ' 50 - 30 - 20 = 100, returned as "100.00".
            tot5 = Val(cramt35) + Val(cramt4) + Val(cramt0) + Val(cramt3) + Val(bptno) + Val(balamt) + Val(bpto3) + Val(dbamt1) + Val(dbamt2) + Val(dbamt0) - (Val(cramt2) + Val(cramt5) + Val(cramt) + Val(cramt1) + Val(cramt34) + Val(dbamt) + Val(dbamt6) + Val(dbamt7) + Val(dbamt3))

            ' State 1 is the ADO open state, so the connection is closed only when it is actually
            ' open.
            If Mydb.State = 1 Then
                Mydb.Close()
                Mydb = Nothing
            End If
            ' The mask always shows at least one integer digit and exactly two decimals, so a zero
            ' balance comes back as "0.00".
            MRV_ReturnFreightBalance = Format(tot5, "########0.00")
        End If
    End Function
End Module
