' Computes an account's balance as of an end date and returns it as a two-decimal string, by
' combining the party's stored opening balance with movements summed straight from the database.
' ReturnFreightBalance opens its own ADO connection and reads the party and company rows, either
' cloned from recordsets the caller already holds or queried fresh. When the end date falls before
' the company's year start, it returns the opening balance alone. Otherwise it runs one SUM query
' per source table over the date range, turns each empty sum into zero, and nets debit-side totals
' against credit-side totals in one expression. The connection is closed before each computed
' value is returned.
Imports pmsCommonNet4v2.PmsVariables
Imports pmsClosing.BusinessClassEnum
Imports pmsCommonNet4v2.Classes
Partial Friend Module Module2
    ''' <summary>
    ''' acc is the party code matched against pcode, and cdtt and cdtt2 bound the date range. The
    ''' two optional recordsets let a caller that already holds the party and company tables avoid
    ''' re-querying them. The function declares no return type and hands back the string built by
    ''' Format.
    ''' </summary>
    Public Function ReturnFreightBalance(ByVal acc As Integer, ByVal cdtt As Date, ByVal cdtt2 As Date, Optional ByVal xMytablep333 As ADODB.Recordset = Nothing, Optional ByVal xMytablec11000 As ADODB.Recordset = Nothing)
        ' With this in effect, a failing statement, such as a query that cannot be opened or a
        ' missing field, is skipped and execution goes on to the next line, so failures never
        ' raise to the caller.
        On Error Resume Next
        Dim totf, comm, frtcom, totf2, totin, totcredit, totdebit, totwsp, totout, totcommon4, totcommon5 As Object
        Dim totmfromtot, totvfromtot, totmtot, totvtot, totjfromtot, totjtot, totsfromtot, totstot, totmmfromtot, totmmtot, totcommon6 As Object
        Dim bt As New ADODB.Connection
        Dim lcn As String = String.Empty
        ' Every query below runs on this one connection, which is opened here and closed at each
        ' return that computes a balance.
        lcn = pms.ADOStrcnn
        bt.Open(lcn)
        Dim y1, datenext2 As Date
        Dim totcommon, totcommon1, totcommon2, totcommon3, calop, opbal As Double
        Dim mytablesp333 As New ADODB.Recordset, prsc11000 As New ADODB.Recordset, mytablesf As New ADODB.Recordset, mytablesc11000SF As New ADODB.Recordset
        Dim mytabletri As New ADODB.Recordset, mytabletro As New ADODB.Recordset, mytablewsp As New ADODB.Recordset, mytablecredit As New ADODB.Recordset, mytabledebit As New ADODB.Recordset
        Dim mytablemfrom As New ADODB.Recordset, mytablemtof As New ADODB.Recordset, mytablefp As New ADODB.Recordset, mytablefr As New ADODB.Recordset
        Dim mytablejfrom As New ADODB.Recordset, mytablejtot As New ADODB.Recordset, mytablesj As New ADODB.Recordset, mytablesr As New ADODB.Recordset
        Dim mytablemm As New ADODB.Recordset, mytabledr As New ADODB.Recordset
        totcommon = 0
        totcommon1 = 0
        totcommon2 = 0
        totcommon3 = 0
        calop = 0
        totf = 0
        opbal = 0
        ' Cloning gives this function its own recordset object, so the filter set below applies to
        ' the clone rather than to the caller's recordset.
        If Not IsNothing(xMytablep333) Then
            mytablesp333 = Nothing
            mytablesp333 = New ADODB.Recordset
            mytablesp333 = xMytablep333.Clone()
            mytablesp333.Filter = "pcode =" & acc
        Else
            comm = "select * from party where pcode=" & acc & " order by pname"
            mytablesp333 = Nothing
            mytablesp333 = New ADODB.Recordset
            ' Cursor type 3 is a static cursor, which lets RecordCount report the number of rows
            ' fetched; every query below uses the same open arguments.
            mytablesp333.Open(comm, bt, 3, -1)
        End If

        ' The company row is needed only for its yearfrom field, read from the current row of the
        ' clone or of the fresh query.
        If Not IsNothing(xMytablec11000) Then
            prsc11000 = Nothing
            prsc11000 = New ADODB.Recordset
            prsc11000 = xMytablec11000.Clone()
        Else
            comm = "select * from company"
            prsc11000 = Nothing
            prsc11000 = New ADODB.Recordset
            prsc11000.Open(comm, bt, 3, -1)
        End If
        ' With no party row there is no opening balance to start from, so the function leaves
        ' without assigning a result.
        If mytablesp333.RecordCount <= 0 Then
            Exit Function
        End If
        datenext2 = cdtt2
        y1 = prsc11000.Fields("yearfrom").Value
        ' The opening balance is debit minus credit, so a positive value is a debit balance; for
        ' example, dropening 500 and cropening 200 give 300.
        opbal = CDbl(mytablesp333.Fields("dropening").Value) - CDbl(mytablesp333.Fields("cropening").Value)
        ' An end date before the company's year start has no movements to add, so the opening
        ' balance alone is returned, formatted to two decimals.
        If y1 > cdtt2 Then
            calop = opbal
            If bt.State = 1 Then
                bt.Close()
                bt = Nothing
            End If
            ReturnFreightBalance = Format(calop, "#########0.00")
            Exit Function
        End If
        ' From here y1 holds the start of the range rather than the year start, so the movement
        ' sums cover cdtt through cdtt2 and are added on top of the stored opening balance.
        y1 = cdtt

        ' The freight column name used by the five document-table queries below is set only when
        ' acc is 10.
        If acc = 10 Then frtcom = "frieght"

        ' Each date is turned into text and rearranged with Mid, which assumes the text reads
        ' day/month/year. Characters 4-5 (month), 1-2 (day) and 7-10 (year) become a
        ' month-day-year literal between # signs, so dd/mm/yyyy text becomes #mm-dd-yyyy#. The
        ' sale, purchase, transfer and wholesale sums have no pcode condition, so they total the
        ' whole range across all parties.
        comm = "select sum(sale." + frtcom + ") as billtot from  sale where invdate between " + "#" + Mid(y1, 4, 2) + "-" + Mid(y1, 1, 2) + "-" + Mid(y1, 7, 4) + "#" + " and " + "#" + Mid(datenext2, 4, 2) + "-" + Mid(datenext2, 1, 2) + "-" + Mid(datenext2, 7, 4) + "# "
        mytablesf = Nothing
        mytablesf = New ADODB.Recordset
        mytablesf.Open(comm, bt, 3, -1)

        comm = "select sum(purchase." + frtcom + ") as billtot from  purchase where sdate between " + "#" + Mid(y1, 4, 2) + "-" + Mid(y1, 1, 2) + "-" + Mid(y1, 7, 4) + "#" + " and " + "#" + Mid(datenext2, 4, 2) + "-" + Mid(datenext2, 1, 2) + "-" + Mid(datenext2, 7, 4) + "# "
        mytablesc11000SF = Nothing
        mytablesc11000SF = New ADODB.Recordset
        mytablesc11000SF.Open(comm, bt, 3, -1)

        ' The transfer queries, like the credit and debit ones below, count only rows flagged
        ' postinginaccount = true, whereas sale, purchase and wholesale rows are summed without
        ' that flag.
        comm = "select sum(transferout." + frtcom + ") as billtot from  transferout where invdate between " + "#" + Mid(y1, 4, 2) + "-" + Mid(y1, 1, 2) + "-" + Mid(y1, 7, 4) + "#" + " and " + "#" + Mid(datenext2, 4, 2) + "-" + Mid(datenext2, 1, 2) + "-" + Mid(datenext2, 7, 4) + "# and postinginaccount = true"
        mytabletri = Nothing
        mytabletri = New ADODB.Recordset
        mytabletri.Open(comm, bt, 3, -1)

        comm = "select sum(transferin." + frtcom + ") as billtot from  transferin where sdate between " + "#" + Mid(y1, 4, 2) + "-" + Mid(y1, 1, 2) + "-" + Mid(y1, 7, 4) + "#" + " and " + "#" + Mid(datenext2, 4, 2) + "-" + Mid(datenext2, 1, 2) + "-" + Mid(datenext2, 7, 4) + "# and postinginaccount = true"
        mytabletro = Nothing
        mytabletro = New ADODB.Recordset
        mytabletro.Open(comm, bt, 3, -1)


        comm = "select sum(wholesale." + frtcom + ") as billtot from  wholesale where invdate between " + "#" + Mid(y1, 4, 2) + "-" + Mid(y1, 1, 2) + "-" + Mid(y1, 7, 4) + "#" + " and " + "#" + Mid(datenext2, 4, 2) + "-" + Mid(datenext2, 1, 2) + "-" + Mid(datenext2, 7, 4) + "#"
        mytablewsp = Nothing
        mytablewsp = New ADODB.Recordset
        mytablewsp.Open(comm, bt, 3, -1)

        ' Credit notes contribute their freight column and debit notes their otheradj column, each
        ' summed over creditdate.
        comm = "select sum(credit.freight) as billtot from  credit where creditdate between #" & Mid(y1, 4, 2) & "-" & Mid(y1, 1, 2) & "-" & Mid(y1, 7, 4) & "# and #" & Mid(datenext2, 4, 2) & "-" & Mid(datenext2, 1, 2) & "-" & Mid(datenext2, 7, 4) & "# and postinginaccount = true"
        mytablecredit = Nothing
        mytablecredit = New ADODB.Recordset
        mytablecredit.Open(comm, bt, 3, -1)
        comm = "select sum(debit.otheradj) as billtot from  debit where creditdate between #" & Mid(y1, 4, 2) & "-" & Mid(y1, 1, 2) & "-" & Mid(y1, 7, 4) & "# and #" & Mid(datenext2, 4, 2) & "-" & Mid(datenext2, 1, 2) & "-" & Mid(datenext2, 7, 4) & "# and postinginaccount = true"
        mytabledebit = Nothing
        mytabledebit = New ADODB.Recordset
        mytabledebit.Open(comm, bt, 3, -1)

        ' SUM over no matching rows yields a database null, so each total falls back to 0.
        ' Otherwise Format rounds it to a two-decimal string, e.g. 1234.567 becomes "1234.57",
        ' which Val turns back into a number in the balance formula.
        If IsDBNull(mytablesf.Fields("billtot").Value) Then
            totf = 0
        Else
            totf = Format(mytablesf.Fields("billtot").Value, "#########0.00")
        End If
        If IsDBNull(mytablesc11000SF.Fields("billtot").Value) Then
            totf2 = 0
        Else
            totf2 = Format(mytablesc11000SF.Fields("billtot").Value, "########0.00")
        End If
        If IsDBNull(mytabletro.Fields("billtot").Value) Then
            totin = 0
        Else
            totin = Format(mytabletro.Fields("billtot").Value, "##########0.00")
        End If
        If IsDBNull(mytablecredit.Fields("billtot").Value) Then
            totcredit = 0
        Else
            totcredit = Format(mytablecredit.Fields("billtot").Value, "##########0.00")
        End If
        If IsDBNull(mytabledebit.Fields("billtot").Value) Then
            totdebit = 0
        Else
            totdebit = Format(mytabledebit.Fields("billtot").Value, "##########0.00")
        End If
        If IsDBNull(mytablewsp.Fields("billtot").Value) Then
            totwsp = 0
        Else
            totwsp = Format(mytablewsp.Fields("billtot").Value, "#########0.00")
        End If
        If IsDBNull(mytabletri.Fields("billtot").Value) Then
            totout = 0
        Else
            totout = Format(mytabletri.Fields("billtot").Value, "#########0.00")
        End If
        totcommon4 = 0
        totcommon5 = 0
        ' From here each ledger (money, voucher, journal, footer, mjournal) is summed twice for
        ' this party, once for the credit column and once for the debit column. Only entries whose
        ' header mno falls in the date range are counted.
        comm = "select sum(moneydetail.cramount) as mfromtot from  moneydetail where mno in (select [money].mno from  [money] where mdate between #" & Mid(y1, 4, 2) & "-" & Mid(y1, 1, 2) & "-" & Mid(y1, 7, 4) & "# and #" & Mid(datenext2, 4, 2) & "-" & Mid(datenext2, 1, 2) & "-" & Mid(datenext2, 7, 4) & "#) and pcode = " & LTrim(Str(acc))
        mytablemfrom = Nothing
        mytablemfrom = New ADODB.Recordset
        mytablemfrom.Open(comm, bt, 3, -1)
        comm = "select sum(moneydetail.dramount) as mtotot from  moneydetail where mno in (select [money].mno from  [money] where mdate between #" & Mid(y1, 4, 2) & "-" & Mid(y1, 1, 2) & "-" & Mid(y1, 7, 4) & "# and #" & Mid(datenext2, 4, 2) & "-" & Mid(datenext2, 1, 2) & "-" & Mid(datenext2, 7, 4) & "#) and pcode = " & LTrim(Str(acc))
        mytablemtof = Nothing
        mytablemtof = New ADODB.Recordset
        mytablemtof.Open(comm, bt, 3, -1)
        comm = "select sum(voucherdetail.cramount) as vfromtot from  voucherdetail where mno in (select voucher.mno from  voucher where mdate between #" & Mid(y1, 4, 2) & "-" & Mid(y1, 1, 2) & "-" & Mid(y1, 7, 4) & "# and #" & Mid(datenext2, 4, 2) & "-" & Mid(datenext2, 1, 2) & "-" & Mid(datenext2, 7, 4) & "#) and pcode = " & LTrim(Str(acc))
        mytablefp = Nothing
        mytablefp = New ADODB.Recordset
        mytablefp.Open(comm, bt, 3, -1)
        comm = "select sum(voucherdetail.dramount) as vtotot from  voucherdetail where mno in (select voucher.mno from  voucher where mdate between #" & Mid(y1, 4, 2) & "-" & Mid(y1, 1, 2) & "-" & Mid(y1, 7, 4) & "# and #" & Mid(datenext2, 4, 2) & "-" & Mid(datenext2, 1, 2) & "-" & Mid(datenext2, 7, 4) & "#) and pcode = " & LTrim(Str(acc))
        mytablefr = Nothing
        mytablefr = New ADODB.Recordset
        mytablefr.Open(comm, bt, 3, -1)
        comm = "select sum(journaldetail.cramount) as vfromtot from  journaldetail where mno in (select journal.mno from  journal where mdate between #" & Mid(y1, 4, 2) & "-" & Mid(y1, 1, 2) & "-" & Mid(y1, 7, 4) & "# and #" & Mid(datenext2, 4, 2) & "-" & Mid(datenext2, 1, 2) & "-" & Mid(datenext2, 7, 4) & "#) and pcode = " & LTrim(Str(acc))
        mytablejfrom = Nothing
        mytablejfrom = New ADODB.Recordset
        mytablejfrom.Open(comm, bt, 3, -1)
        comm = "select sum(journaldetail.dramount) as vtotot from  journaldetail where mno in (select journal.mno from  journal where mdate between #" & Mid(y1, 4, 2) & "-" & Mid(y1, 1, 2) & "-" & Mid(y1, 7, 4) & "# and #" & Mid(datenext2, 4, 2) & "-" & Mid(datenext2, 1, 2) & "-" & Mid(datenext2, 7, 4) & "#) and pcode = " & LTrim(Str(acc))
        mytablejtot.Open(comm, bt, 3, -1)
        ' Unlike the other ledgers, the footer queries take both the date filter and the detail
        ' rows from footerdetail itself.
        comm = "select sum(footerdetail.cramount) as vfromtot from  footerdetail where mno in (select footerdetail.mno from  footerdetail where mdate between #" & Mid(y1, 4, 2) & "-" & Mid(y1, 1, 2) & "-" & Mid(y1, 7, 4) & "# and #" & Mid(datenext2, 4, 2) & "-" & Mid(datenext2, 1, 2) & "-" & Mid(datenext2, 7, 4) & "#) and pcode = " & LTrim(Str(acc))
        mytablesj = Nothing
        mytablesj = New ADODB.Recordset
        mytablesj.Open(comm, bt, 3, -1)
        comm = "select sum(footerdetail.dramount) as vtotot from  footerdetail where mno in (select footerdetail.mno from  footerdetail where mdate between #" & Mid(y1, 4, 2) & "-" & Mid(y1, 1, 2) & "-" & Mid(y1, 7, 4) & "# and #" & Mid(datenext2, 4, 2) & "-" & Mid(datenext2, 1, 2) & "-" & Mid(datenext2, 7, 4) & "#) and pcode = " & LTrim(Str(acc))
        mytablesr.Open(comm, bt, 3, -1)

        comm = "select sum(mjournaldetail.cramount) as vfromtot from  mjournaldetail where mno in (select mjournal.mno from  mjournal where mdate between #" & Mid(y1, 4, 2) & "-" & Mid(y1, 1, 2) & "-" & Mid(y1, 7, 4) & "# and #" & Mid(datenext2, 4, 2) & "-" & Mid(datenext2, 1, 2) & "-" & Mid(datenext2, 7, 4) & "#) and pcode = " & LTrim(Str(acc))
        mytablemm = Nothing
        mytablemm = New ADODB.Recordset
        mytablemm.Open(comm, bt, 3, -1)
        comm = "select sum(mjournaldetail.dramount) as vtotot from  mjournaldetail where mno in (select mjournal.mno from  mjournal where mdate between #" & Mid(y1, 4, 2) & "-" & Mid(y1, 1, 2) & "-" & Mid(y1, 7, 4) & "# and #" & Mid(datenext2, 4, 2) & "-" & Mid(datenext2, 1, 2) & "-" & Mid(datenext2, 7, 4) & "#) and pcode = " & LTrim(Str(acc))
        mytabledr = Nothing
        mytabledr = New ADODB.Recordset
        mytabledr.Open(comm, bt, 3, -1)
        ' These mirror the document totals: a null sum becomes 0 and any other sum becomes a
        ' two-decimal string. Each recordset is read through the alias its own query assigned.
        If IsDBNull(mytablemfrom.Fields("mfromtot").Value) Then
            totmfromtot = 0
        Else
            totmfromtot = Format(mytablemfrom.Fields("mfromtot").Value, "##########0.00")
        End If
        If IsDBNull(mytablefp.Fields("vfromtot").Value) Then
            totvfromtot = 0
        Else
            totvfromtot = Format(mytablefp.Fields("vfromtot").Value, "#########0.00")
        End If
        If IsDBNull(mytablemtof.Fields("mtotot").Value) Then
            totmtot = 0
        Else
            totmtot = Format(mytablemtof.Fields("mtotot").Value, "#########0.00")
        End If
        If IsDBNull(mytablefr.Fields("vtotot").Value) Then
            totvtot = 0
        Else
            totvtot = Format(mytablefr.Fields("vtotot").Value, "##########0.00")
        End If
        If IsDBNull(mytablejfrom.Fields("vfromtot").Value) Then
            totjfromtot = 0
        Else
            totjfromtot = Format(mytablejfrom.Fields("vfromtot").Value, "##########0.00")
        End If
        If IsDBNull(mytablejtot.Fields("vtotot").Value) Then
            totjtot = 0
        Else
            totjtot = Format(mytablejtot.Fields("vtotot").Value, "##########0.00")
        End If
        If IsDBNull(mytablesj.Fields("vfromtot").Value) Then
            totsfromtot = 0
        Else
            totsfromtot = Format(mytablesj.Fields("vfromtot").Value, "##########0.00")
        End If
        If IsDBNull(mytablesr.Fields("vtotot").Value) Then
            totstot = 0
        Else
            totstot = Format(mytablesr.Fields("vtotot").Value, "#########0.00")
        End If
        If IsDBNull(mytablemm.Fields("vfromtot").Value) Then
            totmmfromtot = 0
        Else
            totmmfromtot = Format(mytablemm.Fields("vfromtot").Value, "#########0.00")
        End If
        If IsDBNull(mytabledr.Fields("vtotot").Value) Then
            totmmtot = 0
        Else
            totmmtot = Format(mytabledr.Fields("vtotot").Value, "#########0.00")
        End If
        ' Added are the opening balance, the five ledger debit sums, purchase freight, transfer-in
        ' freight and credit-note freight. Subtracted are the five ledger credit sums, sale,
        ' wholesale and transfer-out freight, and debit-note otheradj. For example, opbal 300,
        ' ledger debits 100, purchase freight 40, ledger credits 50 and sale freight 70 give 300 +
        ' 100 + 40 - 50 - 70 = 320.
        calop = Val(totmtot) + Val(totvtot) + Val(totjtot) + Val(totstot) + Val(totmmtot) + Val(opbal) + Val(totcommon6) + Val(totf2) + Val(totin) + Val(totcredit) - (Val(totmfromtot) + Val(totvfromtot) + Val(totjfromtot) + Val(totsfromtot) + Val(totmmfromtot) + Val(totf) + Val(totwsp) + Val(totout) + Val(totdebit))
        ' State 1 means the connection is open; it is closed and released before returning.
        If bt.State = 1 Then
            bt.Close()
            bt = Nothing
        End If
        ' The result is a string such as "320.00" with no thousands separator; a negative balance
        ' keeps its minus sign.
        ReturnFreightBalance = Format(calop, "########0.00")
        Exit Function
    End Function

End Module
