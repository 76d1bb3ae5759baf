' Computes a signed total for a date range from two sources: ledger detail amounts for parties
' whose accounttype is 20, and product tax summed from sale, transfer, debit, credit and purchase
' documents. The account code only decides whether any work is done. The party row is looked up
' first, and if none is found nothing is computed and Nothing comes back. The company row is then
' read so that a range starting before the company year returns zero early. The DC argument picks
' one of two query sets, and one closing formula nets the collected figures and returns them as a
' two-decimal string after closing the connection opened here.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Partial Module Module2
    ''' <summary>
    ''' acc is used only to confirm that the party exists, and cdtt and cdtt2 bound every document
    ''' date inclusively through BETWEEN. The optional recordsets let a caller reuse party and
    ''' company tables it already has open; they are cloned and any filtering is applied to the
    ''' clone. The Object result can be a formatted string, the Double 0, or Nothing.
    ''' </summary>
    Function ReturnTaxSumm(ByVal acc As Integer, ByVal cdtt As Date, ByVal cdtt2 As Date, ByVal DC As Object, Optional ByVal xMytablep333 As ADODB.Recordset = Nothing, Optional ByVal xMytablec11000 As ADODB.Recordset = Nothing) As Object
        ' Any runtime error is skipped and execution continues at the next statement, so a failing
        ' query does not stop the method, and totals that depend on it may keep their zero
        ' starting values.
        On Error Resume Next
        Dim acctemp As ADODB.Connection
        Dim temptdt As Date
        Dim temptdt2 As Date
        Dim mainwhere As String
        Dim qrystring As String
        Dim ptotad As Double, btotad As Double, cashpurtot As Double, cashsaletot As Double
        Dim cashcrtot As Double, cashdrtot As Double, ovtot As Double, ovpurtot As Double, cashcreditnote As Double, cashcreditsaletot As Double, cashdebittot As Double, Cashdebitnote As Double
        Dim cashtot As Double
        acctemp = New ADODB.Connection
        ' ADOStrcnn supplies the connection string; this connection is opened here and closed just
        ' before each Return.
        acctemp.Open(ADOStrcnn)
        Dim cashtotmoneyfrom, cashtotmoneyto, cashtotvoucherfrom, cashtotvoucherto, cashtotjournalfrom, cashtotjournalto, cashtotcrnote, cashtotdrnote As ADODB.Recordset
        Dim cashtotdebitnote, cashtotcreditnote, cashtotpurchase, cashtotsale, cashtotdebit, cashtotcredit As ADODB.Recordset
        Dim cashtottransferin, cashtottransferout As ADODB.Recordset
        Dim cashtotpurchasereturn, cashtotsalereturn, tmpPaymentTo, tmpPaymentFrom As ADODB.Recordset
        Dim AcMasters, tmpCompany As ADODB.Recordset
        Dim moneyTo, moneyFrom, vochTo, vochFrom, journalFrom, journalTo, prodFrom, prodTo, creditDb, debitDb As Object
        Dim transinSE, transoutSE As Object
        Dim prodServiceTax As Object
        Dim CompanyYearTo, company_YearFrom As Date
        Dim TrnCloseAlias_As_On As String
        ' All accumulators start at zero. cashcrtot, cashdrtot, prodServiceTax, transinSE and
        ' transoutSE never receive another value, so they add nothing in the closing formula.
        ptotad = 0
        btotad = 0
        cashpurtot = 0
        cashsaletot = 0
        cashcrtot = 0
        cashdrtot = 0
        cashtot = 0
        cashcreditnote = 0
        cashcreditsaletot = 0
        cashdebittot = 0
        Cashdebitnote = 0
        mainwhere = ""
        ovtot = 0
        ovpurtot = 0
        moneyFrom = 0
        moneyTo = 0
        vochFrom = 0
        vochTo = 0
        journalFrom = 0
        journalTo = 0
        prodFrom = 0
        prodTo = 0
        creditDb = 0
        debitDb = 0
        prodServiceTax = 0
        transinSE = 0
        transoutSE = 0
        If Not IsNothing(xMytablep333) Then
            tmpPaymentFrom = Nothing
            tmpPaymentFrom = New ADODB.Recordset
            tmpPaymentFrom = xMytablep333.Clone(ADODB.LockTypeEnum.adLockUnspecified)
            ' The filter is built by concatenation, so acc 15 gives "pcode =15". Only that party's
            ' rows stay visible in the clone, which makes the RecordCount test below reflect the
            ' match.
            tmpPaymentFrom.Filter = "pcode =" & acc
        Else
            ' Without a supplied table, the party table is queried directly with a static cursor
            ' so that RecordCount is available.
            qrystring = "select * from party where pcode=" & acc & " order by pname"
            tmpPaymentFrom = Nothing
            tmpPaymentFrom = New ADODB.Recordset
            tmpPaymentFrom.Open(qrystring, acctemp, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
        End If
        ' Only the current row of the company recordset is read later, for its yearfrom value.
        If Not IsNothing(xMytablec11000) Then
            tmpCompany = Nothing
            tmpCompany = New ADODB.Recordset
            tmpCompany = xMytablec11000.Clone(ADODB.LockTypeEnum.adLockUnspecified)
        Else
            qrystring = "select * from company"
            tmpCompany = Nothing
            tmpCompany = New ADODB.Recordset
            tmpCompany.Open(qrystring, acctemp, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
        End If
        ' With no matching party the If body is skipped and the function ends without a Return, so
        ' the caller receives Nothing.
        If tmpPaymentFrom.RecordCount > 0 Then
            temptdt2 = cdtt2
            ' yearfrom of the current company row marks the earliest start date that is summed.
            company_YearFrom = tmpCompany.Fields("yearfrom").Value
            ' Here btotad is set from cashdrtot, which is still zero. The caller therefore gets
            ' the Double 0 rather than the "0.00" string returned at the end.
            If company_YearFrom > cdtt Then
                btotad = cashdrtot
                If acctemp.State = ADODB.ObjectStateEnum.adStateOpen Then acctemp.Close() : acctemp = Nothing
                Return btotad
            End If
            ' The totals are reset to the zero each must hold if its branch does not run. For
            ' example, when DC is neither 1 nor 2, no query runs and the function returns "0.00".
            temptdt = cdtt
            moneyFrom = 0
            moneyTo = 0
            vochFrom = 0
            vochTo = 0
            journalFrom = 0
            journalTo = 0
            cashcrtot = 0
            cashdrtot = 0
            cashcreditnote = 0
            cashdebittot = 0
            btotad = 0
            transinSE = 0
            transoutSE = 0
            prodServiceTax = 0
            ' DC = 2 gathers the credit-side figures. DC is an Object, so with Option Strict Off
            ' the comparison is late-bound.
            If DC = 2 Then
                Dim sql As String = ""
                ' Each date is rebuilt from its CStr text by character position. Text shaped like
                ' "ab/cd/efgh" becomes #cd-ab-efgh#, the month-first literal Jet SQL reads, which
                ' requires a day-first short date with two-digit day and month. The sum takes
                ' cramount from every money detail line in range for accounttype 20 parties, not
                ' only acc.
                qrystring = "select sum(moneydetail.cramount) as mfromtot from  moneydetail where mno in (select [money].mno from  [money] where mdate between #" & Mid(CStr(temptdt), 4, 2) & "-" & Mid(CStr(temptdt), 1, 2) & "-" & Mid(CStr(temptdt), 7, 4) & "# and #" & Mid(CStr(temptdt2), 4, 2) & "-" & Mid(CStr(temptdt2), 1, 2) & "-" & Mid(CStr(temptdt2), 7, 4) & "#) and pcode in (select party.pcode from  party where accounttype=20)"
                cashtotmoneyfrom = Nothing
                cashtotmoneyfrom = New ADODB.Recordset
                cashtotmoneyfrom.Open(qrystring, acctemp, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
                qrystring = "select sum(voucherdetail.cramount) as vfromtot from  voucherdetail where mno in (select voucher.mno from  voucher where mdate between #" & Mid(CStr(temptdt), 4, 2) & "-" & Mid(CStr(temptdt), 1, 2) & "-" & Mid(CStr(temptdt), 7, 4) & "# and #" & Mid(CStr(temptdt2), 4, 2) & "-" & Mid(CStr(temptdt2), 1, 2) & "-" & Mid(CStr(temptdt2), 7, 4) & "#) and pcode in (select party.pcode from  party where accounttype=20)"
                cashtotvoucherfrom = Nothing
                cashtotvoucherfrom = New ADODB.Recordset
                cashtotvoucherfrom.Open(qrystring, acctemp, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
                qrystring = "select sum(journaldetail.cramount) as vfromtot from  journaldetail where mno in (select journal.mno from  journal where mdate between #" & Mid(CStr(temptdt), 4, 2) & "-" & Mid(CStr(temptdt), 1, 2) & "-" & Mid(CStr(temptdt), 7, 4) & "# and #" & Mid(CStr(temptdt2), 4, 2) & "-" & Mid(CStr(temptdt2), 1, 2) & "-" & Mid(CStr(temptdt2), 7, 4) & "#) and pcode in (select party.pcode from  party where accounttype=20)"
                cashtotjournalfrom = Nothing
                cashtotjournalfrom = New ADODB.Recordset
                cashtotjournalfrom.Open(qrystring, acctemp, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
                ' ss, sp and st hold formatted intermediate values. In this branch, each tax
                ' result is added into btotad, which here becomes a tax total rather than the
                ' final balance.
                Dim st, sp, ss As Object
                ss = 0 : sp = 0 : st = 0
                ' Sale tax sums every invoice dated in the range with no posting condition, while
                ' the transferout and debit queries below also require postinginaccount=true.
                qrystring = "select sum(prodwisetax) as ss from  sale where invno in (select sale.invno " & _
                            " from  sale where invdate between #" & Mid(CStr(temptdt), 4, 2) & "-" & Mid(CStr(temptdt), 1, 2) & "-" & Mid(CStr(temptdt), 7, 4) & "# and #" & Mid(CStr(temptdt2), 4, 2) & "-" & Mid(CStr(temptdt2), 1, 2) & "-" & Mid(CStr(temptdt2), 7, 4) & "# )"
                tmpPaymentTo = Nothing
                tmpPaymentTo = New ADODB.Recordset
                tmpPaymentTo.Open(qrystring, acctemp, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
                If IsDBNull(tmpPaymentTo.Fields("ss").Value) = False Then
                    ' Format gives a two-decimal string without separators, so 1234.5 becomes
                    ' "1234.50". Adding it to the Double btotad converts it back under Option
                    ' Strict Off.
                    ss = Format(tmpPaymentTo.Fields("ss").Value, "##########0.00")
                    btotad = btotad + ss
                End If
                ' Transferout tax is counted only for documents flagged as posted in accounts.
                qrystring = "select sum(prodwisetax)as ss from  transferout where invno in (select transferout.invno " & _
                    " from  transferout where invdate between #" & Mid(CStr(temptdt), 4, 2) & "-" & Mid(CStr(temptdt), 1, 2) & "-" & Mid(CStr(temptdt), 7, 4) & "# and #" & Mid(CStr(temptdt2), 4, 2) & "-" & Mid(CStr(temptdt2), 1, 2) & "-" & Mid(CStr(temptdt2), 7, 4) & "# and postinginaccount=true) "
                tmpPaymentTo = Nothing
                tmpPaymentTo = New ADODB.Recordset
                tmpPaymentTo.Open(qrystring, acctemp, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
                If IsDBNull(tmpPaymentTo.Fields("ss").Value) = False Then
                    ss = Format(tmpPaymentTo.Fields("ss").Value, "##########0.00")
                    btotad = btotad + ss
                End If
                ' Debit document tax is keyed by creditno and creditdate, restricted to posted
                ' documents, and passes through st before being added to btotad.
                qrystring = "select sum(prodtax)as ss from  debit where creditno in (select debit.creditno " & _
                " from  debit where creditdate between #" & Mid(CStr(temptdt), 4, 2) & "-" & Mid(CStr(temptdt), 1, 2) & "-" & Mid(CStr(temptdt), 7, 4) & "# and #" & Mid(CStr(temptdt2), 4, 2) & "-" & Mid(CStr(temptdt2), 1, 2) & "-" & Mid(CStr(temptdt2), 7, 4) & "# and postinginaccount = true )"
                tmpPaymentTo = Nothing
                tmpPaymentTo = New ADODB.Recordset
                tmpPaymentTo.Open(qrystring, acctemp, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
                If IsDBNull(tmpPaymentTo.Fields("ss").Value) = False Then
                    st = Format(tmpPaymentTo.Fields("ss").Value, "##########0.00")
                    btotad = btotad + st
                End If

                ' A SUM over no rows yields NULL, so each detail total falls back to zero; for
                ' example, no journal lines in range gives journalFrom = 0.
                If IsDBNull(cashtotmoneyfrom.Fields("mfromtot").Value) = True Then
                    moneyFrom = 0
                Else
                    moneyFrom = Format(cashtotmoneyfrom.Fields("mfromtot").Value, "#########0.00")
                End If
                If IsDBNull(cashtotvoucherfrom.Fields("vfromtot").Value) = True Then
                    vochFrom = 0
                Else
                    vochFrom = Format(cashtotvoucherfrom.Fields("vfromtot").Value, "###########0.00")
                End If
                If IsDBNull(cashtotjournalfrom.Fields("vfromtot").Value) = True Then
                    journalFrom = 0
                Else
                    journalFrom = Format(cashtotjournalfrom.Fields("vfromtot").Value, "#########0.00")
                End If
            ElseIf DC = 1 Then
                ' DC = 1 mirrors the other branch on the debit side: dramount sums fill the To
                ' totals, and tax goes into ptotad instead of btotad.
                qrystring = "select sum(moneydetail.dramount) as mtotot from  moneydetail where mno in (select [money].mno from  [money] where mdate between #" & Mid(CStr(temptdt), 4, 2) & "-" & Mid(CStr(temptdt), 1, 2) & "-" & Mid(CStr(temptdt), 7, 4) & "# and #" & Mid(CStr(temptdt2), 4, 2) & "-" & Mid(CStr(temptdt2), 1, 2) & "-" & Mid(CStr(temptdt2), 7, 4) & "#) and pcode in (select party.pcode from  party where accounttype=20)"
                cashtotmoneyto = Nothing
                cashtotmoneyto = New ADODB.Recordset
                cashtotmoneyto.Open(qrystring, acctemp, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
                qrystring = "select sum(voucherdetail.dramount) as vtotot from  voucherdetail where mno in (select voucher.mno from  voucher where mdate between #" & Mid(CStr(temptdt), 4, 2) & "-" & Mid(CStr(temptdt), 1, 2) & "-" & Mid(CStr(temptdt), 7, 4) & "# and #" & Mid(CStr(temptdt2), 4, 2) & "-" & Mid(CStr(temptdt2), 1, 2) & "-" & Mid(CStr(temptdt2), 7, 4) & "#) and pcode in (select party.pcode from  party where accounttype=20)"
                cashtotvoucherto = Nothing
                cashtotvoucherto = New ADODB.Recordset
                cashtotvoucherto.Open(qrystring, acctemp, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
                qrystring = "select sum(journaldetail.dramount) as vtotot from  journaldetail where mno in (select journal.mno from  journal where mdate between #" & Mid(CStr(temptdt), 4, 2) & "-" & Mid(CStr(temptdt), 1, 2) & "-" & Mid(CStr(temptdt), 7, 4) & "# and #" & Mid(CStr(temptdt2), 4, 2) & "-" & Mid(CStr(temptdt2), 1, 2) & "-" & Mid(CStr(temptdt2), 7, 4) & "#) and pcode in (select party.pcode from  party where accounttype=20)"
                cashtotjournalto = Nothing
                cashtotjournalto = New ADODB.Recordset
                cashtotjournalto.Open(qrystring, acctemp, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
                Dim st, sp, ss As Object
                ss = 0 : sp = 0 : st = 0
                ' Credit document tax is taken only from documents posted in accounts.
                qrystring = "select sum(prodtax)as ss from  credit where creditno in (select credit.creditno " & _
                            " from  credit where creditdate between #" & Mid(CStr(temptdt), 4, 2) & "-" & Mid(CStr(temptdt), 1, 2) & "-" & Mid(CStr(temptdt), 7, 4) & "# and #" & Mid(CStr(temptdt2), 4, 2) & "-" & Mid(CStr(temptdt2), 1, 2) & "-" & Mid(CStr(temptdt2), 7, 4) & "# and postinginaccount = true)"
                tmpPaymentTo = Nothing
                tmpPaymentTo = New ADODB.Recordset
                tmpPaymentTo.Open(qrystring, acctemp, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
                If IsDBNull(tmpPaymentTo.Fields("ss").Value) = False Then
                    sp = Format(tmpPaymentTo.Fields("ss").Value, "###########0.00")
                    ptotad = ptotad + sp
                End If
                ' Purchase tax has no posting condition, matching the unconditional sale query in
                ' the DC = 2 branch.
                qrystring = "select sum(prodtax) as ss" & _
                            " from  purchase where sno in (select purchase.sno" & _
                            " from  purchase where sdate between #" & Mid(CStr(temptdt), 4, 2) & "-" & Mid(CStr(temptdt), 1, 2) & "-" & Mid(CStr(temptdt), 7, 4) & "# and #" & Mid(CStr(temptdt2), 4, 2) & "-" & Mid(CStr(temptdt2), 1, 2) & "-" & Mid(CStr(temptdt2), 7, 4) & "#) "
                tmpPaymentTo = Nothing
                tmpPaymentTo = New ADODB.Recordset
                tmpPaymentTo.Open(qrystring, acctemp, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
                If IsDBNull(tmpPaymentTo.Fields("ss").Value) = False Then
                    sp = Format(tmpPaymentTo.Fields("ss").Value, "###########0.00")
                    ptotad = ptotad + sp
                End If
                qrystring = "select sum(prodtax)as ss from  transferin where sno in (select transferin.sno " & _
                "from  transferin where sdate between #" & Mid(CStr(temptdt), 4, 2) & "-" & Mid(CStr(temptdt), 1, 2) & "-" & Mid(CStr(temptdt), 7, 4) & "# and #" & Mid(CStr(temptdt2), 4, 2) & "-" & Mid(CStr(temptdt2), 1, 2) & "-" & Mid(CStr(temptdt2), 7, 4) & "# and postinginaccount = true)"
                tmpPaymentTo = Nothing
                tmpPaymentTo = New ADODB.Recordset
                tmpPaymentTo.Open(qrystring, acctemp, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
                If IsDBNull(tmpPaymentTo.Fields("ss").Value) = False Then
                    sp = Format(tmpPaymentTo.Fields("ss").Value, "###########0.00")
                    ptotad = ptotad + sp
                End If
                ' st plays no part in this branch; ptotad already holds credit, purchase and
                ' transferin tax.
                st = 0

                ' The same NULL-to-zero fallback as the other branch applies to the three
                ' debit-side detail sums.
                If IsDBNull(cashtotmoneyto.Fields("mtotot").Value) = True Then
                    moneyTo = 0
                Else
                    moneyTo = Format(cashtotmoneyto.Fields("mtotot").Value, "#########0.00")
                End If
                If IsDBNull(cashtotvoucherto.Fields("vtotot").Value) = True Then
                    vochTo = 0
                Else
                    vochTo = Format(cashtotvoucherto.Fields("vtotot").Value, "#########0.00")
                End If
                If IsDBNull(cashtotjournalto.Fields("vtotot").Value) = True Then
                    journalTo = 0
                Else
                    journalTo = Format(cashtotjournalto.Fields("vtotot").Value, "#########0.00")
                End If
            End If
            ' These are zeroed just before the formula, so only the To, From and tax totals can
            ' affect the result.
            creditDb = 0 : debitDb = 0 : prodTo = 0
            ' The result is the debit side minus the credit side, and because only one branch ran,
            ' one side is zero. For DC = 1 with moneyTo "100.00", vochTo 0, journalTo "50.00" and
            ' ptotad 18, the result is 168. For DC = 2 with moneyFrom "100.00" and tax btotad 18,
            ' it is -(100 + 18) = -118. Val turns each formatted string back into a number.
            btotad = Val(moneyTo) + Val(vochTo) + Val(journalTo) + Val(cashcrtot) + Val(prodServiceTax) + Val(cashdrtot) + Val(prodTo) + Val(ptotad) - (Val(moneyFrom) + Val(vochFrom) + Val(journalFrom) + Val(btotad) + Val(transinSE) + Val(transoutSE) + Val(debitDb) + Val(creditDb))
            ' The connection opened at the start is closed before the value leaves the function.
            If acctemp.State = ADODB.ObjectStateEnum.adStateOpen Then acctemp.Close() : acctemp = Nothing
            ' The value is returned as text, such as "168.00" or "-118.00", so callers holding the
            ' Object must convert it before doing arithmetic.
            Return Format(btotad, "##########0.00")
        End If
    End Function
End Module
