' Works out a round-off balance for one party code over a date range by summing ledger detail
' amounts and document round-off values through ADODB. ReturnRound opens its own connection and
' finds the party row and the company's yearfrom. Each comes from a recordset the caller passes in
' or from a query. If the range starts before yearfrom the result is 0; otherwise DC picks a side,
' 2 for credit and 1 for debit, and each side sums one sign of round-off values. Each sum is read
' back, formatted, and combined into one signed total that is returned as text with two decimals.
Option Strict Off
Option Explicit On
Imports ADODB
Imports System.Data.OleDb
Imports VB = Microsoft.VisualBasic
Imports System.Data.SqlClient
Imports Microsoft
Imports Microsoft.Office
Imports Microsoft.Office.Interop
Partial Module Module2

    ''' <summary>
    ''' acc is the party code, cdtt and cdtt2 bound the period, and DC selects credit (2) or debit
    ''' (1) totals. When either optional recordset is supplied, no query is run for that table; a
    ''' clone of it is used, and the filter is set on the clone.
    ''' </summary>
    Public Function ReturnRound(ByVal acc As Integer, ByVal cdtt As Date, ByVal cdtt2 As Date, ByVal DC As Object, Optional ByVal xMytablep333 As ADODB.Recordset = Nothing, Optional ByVal xMytablec11000 As ADODB.Recordset = Nothing) As Object
        ' Any runtime error is skipped and execution goes on at the next statement, so a failed
        ' query or field read raises nothing to the caller.
        On Error Resume Next
        ' Totals are declared as Object because each ends up either the integer 0 or a string from
        ' Format; Val turns them back into numbers in the final sum.
        Dim saletot, poa, qrystr, ADDRND, mcrtot, vcrtot, jcrtot, fcrtot, mjcrtot, mdrtot, vdrtot, jdrtot, fdrtot, mjdrtot As Object
        Dim purtot, trintot, wsaletot, cntot, dntot, rtax2, trouttot, rtax3, rtax4, rtax5, rssc As Object
        Dim DB As New ADODB.Connection
        Dim cnstr As String
        ' ADOStrcnn is read from module level; each call opens a fresh connection, which is closed
        ' on the two paths that assign a result.
        cnstr = ADOStrcnn
        DB.Open(cnstr)
        Dim rs1, rsts, rs2, rsfs, rs11, rsjs, rs22, rsvs, rs33, rsms, rsu1, rsu2, rsbsv, rsu3, rstout, rsu4, rsbs, rscn, rsdn, rstin, rsbp, rstp, xMYTABLE7 As New ADODB.Recordset
        Dim cdt, toymd As Date
        Dim fxrat As Double = 0
        Dim amk As Double = 0
        Dim Sfxratc As Double = 0
        Dim Sfxratd As Double = 0
        Dim retamt As Double = 0
        saletot = 0
        poa = 0

        If Not IsNothing(xMytablep333) Then
            xMYTABLE7 = Nothing
            xMYTABLE7 = New ADODB.Recordset
            xMYTABLE7 = xMytablep333.Clone(ADODB.LockTypeEnum.adLockUnspecified)
            ' The filter narrows the clone to party acc, so the RecordCount test below counts only
            ' that party's rows.
            xMYTABLE7.Filter = "pcode =" & acc

        Else
            qrystr = "select * from party where pcode=" & acc & " order by pname"
            xMYTABLE7 = Nothing
            xMYTABLE7 = New ADODB.Recordset
            ' Cursor type 3 (static) with lock type -1 (unspecified) gives a recordset whose
            ' RecordCount is available for the emptiness test.
            xMYTABLE7.Open(qrystr, DB, 3, -1)
        End If


        If Not IsNothing(xMytablec11000) Then
            rstp = Nothing
            rstp = New ADODB.Recordset
            ' Only the yearfrom field of this recordset's current row is read.
            rstp = xMytablec11000.Clone(ADODB.LockTypeEnum.adLockUnspecified)

        Else
            qrystr = "select * from company"
            rstp = Nothing
            rstp = New ADODB.Recordset
            rstp.Open(qrystr, DB, 3, -1)
        End If


        ' With no matching party the function leaves without assigning a result, so the caller
        ' gets Nothing.
        If xMYTABLE7.RecordCount <= 0 Then
            Exit Function
        End If
        ' cdt first holds yearfrom for the comparison and is then reused as the start of the
        ' range, with toymd as its end.
        toymd = cdtt2
        cdt = CDate(rstp.Fields("yearfrom").Value)
        ' When the requested start falls before yearfrom, the result is poa, still 0, returned as
        ' a Double and not as formatted text.
        If cdt > cdtt Then
            retamt = poa
            If DB.State = 1 Then
                DB.Close()
                DB = Nothing
            End If
            ReturnRound = retamt
        Else
            cdt = cdtt
            ' ADDRND names the column summed and filtered in the document queries below; it is set
            ' only for party code 8 and stays unassigned for any other code.
            If acc = 8 Then
                ADDRND = "roundedoff"
            End If
            If DC = 2 Then
                ' Each date is turned into text by the system date format and cut with Mid as if
                ' it read dd/MM/yyyy; characters 4-5, 1-2 and 7-10 are rearranged into
                ' #MM-dd-yyyy#, the month-first literal the SQL here uses. BETWEEN includes both
                ' ends. A ledger row is chosen by its header's mdate through the mno subquery and
                ' by pcode on the detail row.
                qrystr = "select sum(moneydetail.cramount) as mfromtot from  moneydetail where mno in (select [money].mno from  [money] where mdate between #" & Mid(cdt, 4, 2) & "-" & Mid(cdt, 1, 2) & "-" & Mid(cdt, 7, 4) & "# and #" & Mid(toymd, 4, 2) & "-" & Mid(toymd, 1, 2) & "-" & Mid(toymd, 7, 4) & "#) and pcode = " & LTrim(Str(acc)) & ""
                rsms = Nothing
                rsms = New ADODB.Recordset
                rsms.Open(qrystr, DB, 3, -1)
                qrystr = "select sum(voucherdetail.cramount) as vfromtot from  voucherdetail where mno in (select voucher.mno from  voucher where mdate between #" & Mid(cdt, 4, 2) & "-" & Mid(cdt, 1, 2) & "-" & Mid(cdt, 7, 4) & "# and #" & Mid(toymd, 4, 2) & "-" & Mid(toymd, 1, 2) & "-" & Mid(toymd, 7, 4) & "#) and pcode = " & LTrim(Str(acc)) & ""
                rsvs = Nothing
                rsvs = New ADODB.Recordset
                rsvs.Open(qrystr, DB, 3, -1)
                qrystr = "select sum(journaldetail.cramount) as vfromtot from  journaldetail where mno in (select journal.mno from  journal where mdate between #" & Mid(cdt, 4, 2) & "-" & Mid(cdt, 1, 2) & "-" & Mid(cdt, 7, 4) & "# and #" & Mid(toymd, 4, 2) & "-" & Mid(toymd, 1, 2) & "-" & Mid(toymd, 7, 4) & "#) and pcode = " & LTrim(Str(acc)) & ""
                rsjs = Nothing
                rsjs = New ADODB.Recordset
                rsjs.Open(qrystr, DB, 3, -1)
                ' Unlike the other ledgers, this subquery takes mno from footerdetail itself, so
                ' the date test runs on footerdetail's own mdate.
                qrystr = "select sum(footerdetail.cramount) as vfromtot from  footerdetail where mno in (select footerdetail.mno from  footerdetail where mdate between #" & Mid(cdt, 4, 2) & "-" & Mid(cdt, 1, 2) & "-" & Mid(cdt, 7, 4) & "# and #" & Mid(toymd, 4, 2) & "-" & Mid(toymd, 1, 2) & "-" & Mid(toymd, 7, 4) & "#) and pcode = " & LTrim(Str(acc)) & ""
                rsfs = Nothing
                rsfs = New ADODB.Recordset
                rsfs.Open(qrystr, DB, 3, -1)
                qrystr = "select sum(mjournaldetail.cramount) as vfromtot from  mjournaldetail where mno in (select mjournal.mno from  mjournal where mdate between #" & Mid(cdt, 4, 2) & "-" & Mid(cdt, 1, 2) & "-" & Mid(cdt, 7, 4) & "# and #" & Mid(toymd, 4, 2) & "-" & Mid(toymd, 1, 2) & "-" & Mid(toymd, 7, 4) & "#) and pcode = " & LTrim(Str(acc)) & ""
                rsts = Nothing
                rsts = New ADODB.Recordset
                rsts.Open(qrystr, DB, 3, -1)
                ' The document queries are not filtered by pcode; they sum the ADDRND column over
                ' all documents in the range. On the credit side, sales, wholesales and transfers
                ' out add values of zero or more, purchases and transfers in add values of zero or
                ' less, and debit notes add positive values. Only transfers and credit and debit
                ' notes also need postinginaccount to be true.
                qrystr = "select sum(sale." & ADDRND & ") as billtot from  sale where invdate between #" & Mid(cdt, 4, 2) & "-" & Mid(cdt, 1, 2) & "-" & Mid(cdt, 7, 4) & "#" & " and " & "#" & Mid(toymd, 4, 2) & "-" & Mid(toymd, 1, 2) & "-" & Mid(toymd, 7, 4) & "# and " & ADDRND & " >=0 "
                rsbs = Nothing
                rsbs = New ADODB.Recordset
                rsbs.Open(qrystr, DB, 3, -1)
                qrystr = "select sum(purchase." & ADDRND & ") as billtot from  purchase where sdate between #" & Mid(cdt, 4, 2) & "-" & Mid(cdt, 1, 2) & "-" & Mid(cdt, 7, 4) & "#" & " and " & "#" & Mid(toymd, 4, 2) & "-" & Mid(toymd, 1, 2) & "-" & Mid(toymd, 7, 4) & "# and " & ADDRND & " <=0 "
                rsbp = Nothing
                rsbp = New ADODB.Recordset
                rsbp.Open(qrystr, DB, 3, -1)
                qrystr = "select sum(transferout." & ADDRND & ") as billtot from  transferout where invdate between #" & Mid(cdt, 4, 2) & "-" & Mid(cdt, 1, 2) & "-" & Mid(cdt, 7, 4) & "#" & " and " & "#" & Mid(toymd, 4, 2) & "-" & Mid(toymd, 1, 2) & "-" & Mid(toymd, 7, 4) & "# and " & ADDRND & " >=0 and postinginaccount = true"
                rstout = Nothing
                rstout = New ADODB.Recordset
                rstout.Open(qrystr, DB, 3, -1)
                qrystr = "select sum(transferin." & ADDRND & ") as billtot from  transferin where sdate between #" & Mid(cdt, 4, 2) & "-" & Mid(cdt, 1, 2) & "-" & Mid(cdt, 7, 4) & "#" & " and " & "#" & Mid(toymd, 4, 2) & "-" & Mid(toymd, 1, 2) & "-" & Mid(toymd, 7, 4) & "# and " & ADDRND & " <=0 and postinginaccount = true"
                rstin = Nothing
                rstin = New ADODB.Recordset
                rstin.Open(qrystr, DB, 3, -1)
                qrystr = "select sum(wholesale." & ADDRND & ") as billtot from  wholesale where invdate between #" & Mid(cdt, 4, 2) & "-" & Mid(cdt, 1, 2) & "-" & Mid(cdt, 7, 4) & "#" & " and " & "#" & Mid(toymd, 4, 2) & "-" & Mid(toymd, 1, 2) & "-" & Mid(toymd, 7, 4) & "# and " & ADDRND & " >= 0"
                rsbsv = Nothing
                rsbsv = New ADODB.Recordset
                rsbsv.Open(qrystr, DB, 3, -1)
                ' This query sums credit.roundedoff directly but filters on the ADDRND column, so
                ' both name the same column only when acc is 8.
                qrystr = "select sum(credit.roundedoff) as purtot from  credit where creditdate between #" & Mid(cdt, 4, 2) & "-" & Mid(cdt, 1, 2) & "-" & Mid(cdt, 7, 4) & "# and #" & Mid(toymd, 4, 2) & "-" & Mid(toymd, 1, 2) & "-" & Mid(toymd, 7, 4) & "# and " & ADDRND & "<= 0 and postinginaccount = true"
                rscn = Nothing
                rscn = New ADODB.Recordset
                rscn.Open(qrystr, DB, 3, -1)
                qrystr = "select sum(debit." & ADDRND & ") as purtot from  debit where creditdate between #" & Mid(cdt, 4, 2) & "-" & Mid(cdt, 1, 2) & "-" & Mid(cdt, 7, 4) & "#" & " and " & "#" & Mid(toymd, 4, 2) & "-" & Mid(toymd, 1, 2) & "-" & Mid(toymd, 7, 4) & "# and " & ADDRND & "> 0 and postinginaccount = true"
                rsdn = Nothing
                rsdn = New ADODB.Recordset
                rsdn.Open(qrystr, DB, 3, -1)
                ' SUM over no rows gives Null, which becomes 0; otherwise the sum becomes a string
                ' with exactly two decimals and at least one integer digit.
                If IsDBNull(rsms.Fields("mfromtot").Value) Then
                    mcrtot = 0
                Else
                    mcrtot = Format(rsms.Fields("mfromtot").Value, "##########0.00")
                End If
                If IsDBNull(rsvs.Fields("vfromtot").Value) Then
                    vcrtot = 0
                Else
                    vcrtot = Format(rsvs.Fields("vfromtot").Value, "##########0.00")
                End If
                If IsDBNull(rsjs.Fields("vfromtot").Value) Then
                    jcrtot = 0
                Else
                    jcrtot = Format(rsjs.Fields("vfromtot").Value, "###########0.00")
                End If
                If IsDBNull(rsfs.Fields("vfromtot").Value) Then
                    fcrtot = 0
                Else
                    fcrtot = Format(rsfs.Fields("vfromtot").Value, "#########0.00")
                End If
                If IsDBNull(rsts.Fields("vfromtot").Value) Then
                    mjcrtot = 0
                Else
                    mjcrtot = Format(rsts.Fields("vfromtot").Value, "#########0.00")
                End If
            ElseIf DC = 1 Then
                ' The debit branch mirrors the credit one on dramount and flips every round-off
                ' filter. Sales, wholesales and transfers out count below zero, purchases and
                ' transfers in above zero, credit notes above zero and debit notes below zero.
                ' Zero is excluded here, but a zero value adds nothing either way.
                qrystr = "select sum(moneydetail.dramount) as mtotot from  moneydetail where mno in (select [money].mno from  [money] where mdate between #" & Mid(cdt, 4, 2) & "-" & Mid(cdt, 1, 2) & "-" & Mid(cdt, 7, 4) & "# and #" & Mid(toymd, 4, 2) & "-" & Mid(toymd, 1, 2) & "-" & Mid(toymd, 7, 4) & "#) and pcode = " & LTrim(Str(acc)) & ""
                rs33 = Nothing
                rs33 = New ADODB.Recordset
                rs33.Open(qrystr, DB, 3, -1)
                qrystr = "select sum(voucherdetail.dramount) as vtotot from  voucherdetail where mno in (select voucher.mno from  voucher where mdate between #" & Mid(cdt, 4, 2) & "-" & Mid(cdt, 1, 2) & "-" & Mid(cdt, 7, 4) & "# and #" & Mid(toymd, 4, 2) & "-" & Mid(toymd, 1, 2) & "-" & Mid(toymd, 7, 4) & "#) and pcode = " & LTrim(Str(acc)) & ""
                rs22 = Nothing
                rs22 = New ADODB.Recordset
                rs22.Open(qrystr, DB, 3, -1)
                qrystr = "select sum(journaldetail.dramount) as vtotot from  journaldetail where mno in (select journal.mno from  journal where mdate between #" & Mid(cdt, 4, 2) & "-" & Mid(cdt, 1, 2) & "-" & Mid(cdt, 7, 4) & "# and #" & Mid(toymd, 4, 2) & "-" & Mid(toymd, 1, 2) & "-" & Mid(toymd, 7, 4) & "#) and pcode = " & LTrim(Str(acc)) & ""
                rs11 = Nothing
                rs11 = New ADODB.Recordset
                rs11.Open(qrystr, DB, 3, -1)
                qrystr = "select sum(footerdetail.dramount) as vtotot from  footerdetail where mno in (select footerdetail.mno from  footerdetail where mdate between #" & Mid(cdt, 4, 2) & "-" & Mid(cdt, 1, 2) & "-" & Mid(cdt, 7, 4) & "# and #" & Mid(toymd, 4, 2) & "-" & Mid(toymd, 1, 2) & "-" & Mid(toymd, 7, 4) & "#) and pcode = " & LTrim(Str(acc)) & ""
                rs2 = Nothing
                rs2 = New ADODB.Recordset
                rs2.Open(qrystr, DB, 3, -1)
                qrystr = "select sum(mjournaldetail.dramount) as vtotot from  mjournaldetail where mno in (select mjournal.mno from  mjournal where mdate between #" & Mid(cdt, 4, 2) & "-" & Mid(cdt, 1, 2) & "-" & Mid(cdt, 7, 4) & "# and #" & Mid(toymd, 4, 2) & "-" & Mid(toymd, 1, 2) & "-" & Mid(toymd, 7, 4) & "#) and pcode = " & LTrim(Str(acc)) & ""
                rs1 = Nothing
                rs1 = New ADODB.Recordset
                rs1.Open(qrystr, DB, 3, -1)
                qrystr = "select sum(sale." & ADDRND & ") as billtot from  sale where invdate between #" & Mid(cdt, 4, 2) & "-" & Mid(cdt, 1, 2) & "-" & Mid(cdt, 7, 4) & "#" & " and " & "#" & Mid(toymd, 4, 2) & "-" & Mid(toymd, 1, 2) & "-" & Mid(toymd, 7, 4) & "# and " & ADDRND & " <0 "
                rsbs = Nothing
                rsbs = New ADODB.Recordset
                rsbs.Open(qrystr, DB, 3, -1)
                qrystr = "select sum(transferout." & ADDRND & ") as billtot from  transferout where invdate between #" & Mid(cdt, 4, 2) & "-" & Mid(cdt, 1, 2) & "-" & Mid(cdt, 7, 4) & "#" & " and " & "#" & Mid(toymd, 4, 2) & "-" & Mid(toymd, 1, 2) & "-" & Mid(toymd, 7, 4) & "# and " & ADDRND & " <0 and postinginaccount = true"
                rstout = Nothing
                rstout = New ADODB.Recordset
                rstout.Open(qrystr, DB, 3, -1)
                qrystr = "select sum(wholesale." & ADDRND & ") as billtot from  wholesale where invdate between #" & Mid(cdt, 4, 2) & "-" & Mid(cdt, 1, 2) & "-" & Mid(cdt, 7, 4) & "#" & " and " & "#" & Mid(toymd, 4, 2) & "-" & Mid(toymd, 1, 2) & "-" & Mid(toymd, 7, 4) & "# and " & ADDRND & " < 0"
                rsbsv = Nothing
                rsbsv = New ADODB.Recordset
                rsbsv.Open(qrystr, DB, 3, -1)
                qrystr = "select sum(credit.roundedoff) as purtot from  credit where creditdate between #" & Mid(cdt, 4, 2) & "-" & Mid(cdt, 1, 2) & "-" & Mid(cdt, 7, 4) & "# and #" & Mid(toymd, 4, 2) & "-" & Mid(toymd, 1, 2) & "-" & Mid(toymd, 7, 4) & "# and " & ADDRND & "> 0 and postinginaccount = true"
                rscn = Nothing
                rscn = New ADODB.Recordset
                rscn.Open(qrystr, DB, 3, -1)
                qrystr = "select sum(purchase." & ADDRND & ") as billtot from  purchase where sdate between #" & Mid(cdt, 4, 2) & "-" & Mid(cdt, 1, 2) & "-" & Mid(cdt, 7, 4) & "#" & " and " & "#" & Mid(toymd, 4, 2) & "-" & Mid(toymd, 1, 2) & "-" & Mid(toymd, 7, 4) & "# and " & ADDRND & " >0 "
                rsbp = Nothing
                rsbp = New ADODB.Recordset
                rsbp.Open(qrystr, DB, 3, -1)
                qrystr = "select sum(transferin." & ADDRND & ") as billtot from  transferin where sdate between #" & Mid(cdt, 4, 2) & "-" & Mid(cdt, 1, 2) & "-" & Mid(cdt, 7, 4) & "#" & " and " & "#" & Mid(toymd, 4, 2) & "-" & Mid(toymd, 1, 2) & "-" & Mid(toymd, 7, 4) & "# and " & ADDRND & " >0 and postinginaccount = true"
                rstin = Nothing
                rstin = New ADODB.Recordset
                rstin.Open(qrystr, DB, 3, -1)
                qrystr = "select sum(debit." & ADDRND & ") as purtot from  debit where creditdate between #" & Mid(cdt, 4, 2) & "-" & Mid(cdt, 1, 2) & "-" & Mid(cdt, 7, 4) & "#" & " and " & "#" & Mid(toymd, 4, 2) & "-" & Mid(toymd, 1, 2) & "-" & Mid(toymd, 7, 4) & "# and " & ADDRND & "< 0 and postinginaccount = true"
                rsdn = Nothing
                rsdn = New ADODB.Recordset
                rsdn.Open(qrystr, DB, 3, -1)
                ' Only the debit-side ledger totals are filled in this branch; the credit-side
                ' ones stay unassigned here.
                If IsDBNull(rs33.Fields("mtotot").Value) Then
                    mdrtot = 0
                Else
                    mdrtot = Format(rs33.Fields("mtotot").Value, "##########0.00")
                End If
                If IsDBNull(rs22.Fields("vtotot").Value) Then
                    vdrtot = 0
                Else
                    vdrtot = Format(rs22.Fields("vtotot").Value, "#########0.00")
                End If
                If IsDBNull(rs11.Fields("vtotot").Value) Then
                    jdrtot = 0
                Else
                    jdrtot = Format(rs11.Fields("vtotot").Value, "########0.00")
                End If
                If IsDBNull(rs2.Fields("vtotot").Value) Then
                    fdrtot = 0
                Else
                    fdrtot = Format(rs2.Fields("vtotot").Value, "##########0.00")
                End If
                If IsDBNull(rs1.Fields("vtotot").Value) Then
                    mjdrtot = 0
                Else
                    mjdrtot = Format(rs1.Fields("vtotot").Value, "#########0.00")
                End If
            End If
            ' These reads are shared by both branches. Each recordset was opened with the current
            ' branch's sign filter, so saletot and the totals after it hold only that side's
            ' round-offs.
            If IsDBNull(rsbs.Fields("billtot").Value) Then
                saletot = 0
            Else
                saletot = Format(rsbs.Fields("billtot").Value, "##########0.00")
            End If
            If IsDBNull(rsbp.Fields("billtot").Value) Then
                purtot = 0
            Else
                purtot = Format(rsbp.Fields("billtot").Value, "###########0.00")
            End If
            If IsDBNull(rstin.Fields("billtot").Value) Then
                trintot = 0
            Else
                trintot = Format(rstin.Fields("billtot").Value, "#########0.00")
            End If
            wsaletot = 0
            If IsDBNull(rsbsv.Fields("billtot").Value) Then
                wsaletot = 0
            Else
                wsaletot = Format(rsbsv.Fields("billtot").Value, "#########0.00")
            End If
            cntot = 0
            If IsDBNull(rscn.Fields("purtot").Value) Then
                cntot = 0
            Else
                cntot = Format(rscn.Fields("purtot").Value, "##########0.00")
            End If
            If IsDBNull(rsdn.Fields("purtot").Value) Then
                dntot = 0
            Else
                dntot = Format(rsdn.Fields("purtot").Value, "##########0.00")
            End If
            ' rtax2 to rtax5, rssc and poa stay at zero in this function, so they add nothing to
            ' the total.
            rtax2 = 0
            rtax2 = 0
            If IsDBNull(rstout.Fields("billtot").Value) Then
                trouttot = 0
            Else
                trouttot = Format(rstout.Fields("billtot").Value, "#########0.00")
            End If
            rtax3 = 0
            rtax4 = 0
            rtax5 = 0
            rssc = 0
            ' Debit-side amounts are ledger debits, credit notes, purchases and transfers in; from
            ' them the credit-side amounts are subtracted: ledger credits, sales, wholesales,
            ' transfers out and debit notes. Example with DC = 2 and acc = 8: sale round-offs sum
            ' to 1.50, purchase round-offs to -0.40, and nothing else falls in range. Then retamt
            ' = -0.40 - 1.50 = -1.90.
            retamt = Val(mdrtot) + Val(vdrtot) + Val(jdrtot) + Val(fdrtot) + Val(mjdrtot) + Val(rtax3) + Val(rtax4) + Val(poa) + Val(cntot) + Val(purtot) + Val(trintot) - _
                (Val(mcrtot) + Val(vcrtot) + Val(jcrtot) + Val(fcrtot) + Val(mjcrtot) + Val(saletot) + Val(wsaletot) + Val(trouttot) + Val(rtax2) + Val(dntot))
            If DB.State = 1 Then
                DB.Close()
                DB = Nothing
            End If
            ' Formatting makes this path return a String such as "-1.90", while the early-start
            ' path returns a Double 0.
            ReturnRound = Format(retamt, "##########0.00")
        End If

    End Function
End Module
