' Computes a signed freight balance for one party account over a date range, using aggregate
' queries run through ADODB with Jet/Access SQL date literals. The single function opens its own
' connection and loads the party and company rows, either by cloning recordsets the caller
' supplies or by running fresh queries. The DC argument then picks one side of the ledger. On that
' side, the detail tables contribute the party's summed cramount or dramount. The sale, purchase,
' wholesale, transfer, credit-note and debit-note tables contribute freight-type columns, selected
' by sign. The collected totals are netted into one figure and returned as text with two decimals.
Imports ADODB
Imports CrystalDecisions.CrystalReports.Engine

Imports Microsoft.Office.Interop
Imports System.IO.File

Imports Newtonsoft.Json

Imports System.Drawing.Image
Imports System.Drawing.Bitmap
Imports System.Drawing.Rectangle
Imports System.Drawing.Graphics
Imports System.Drawing.Imaging

Partial Module Module2
    ''' <summary>
    ''' acc is matched against pcode, and cdtt and cdtt2 bound the date range. DC picks the side: 2
    ''' runs the cramount queries with the credit-side sign filters, 1 runs the dramount queries
    ''' with the mirrored filters, and any other value runs no aggregate query. The two optional
    ''' recordsets let a caller pass preloaded party and company tables, so they are cloned instead
    ''' of being queried again. The result is an untyped Object, normally a string such as "200.00".
    ''' </summary>
    Public Function ReturnFreight(ByVal acc As Integer, ByVal cdtt As Date, ByVal cdtt2 As Date, ByVal DC As Object, Optional ByVal xMytablep333 As Recordset = Nothing, Optional ByVal xMytablec11000 As Recordset = Nothing)
        ' Every failing statement is skipped and execution resumes at the next one, so a failed
        ' query or missing field is never raised to the caller. The recordset involved stays
        ' unopened, or the variable keeps its earlier value.
        On Error Resume Next
        Dim caramount, daramount, mami, Acc10, freightamount As Double
        Dim wsaletot, dtotalexpenses, sql1, frt As Object
        Dim moneyfrt1, voucherfrt1, jrnfrt1, voucherfrt3, jrnfrt3 As Object
        Dim moneyfrt2, voucherfrt2, jrnfrt2, voucherfrt4, jrnfrt4 As Object
        Dim wpurctot, wwsaletot, wtrouttot, wtrintot, creditfreight, debitfreightotheradj As Object
        Dim batod, wfreight, watd As Object
        Dim SDate, EDate As Date
        Dim jrn4, jrn3, voucher4, voucher3, jrn2, jrn1, voucher2, voucher1, money2, money1 As Recordset
        Dim y2a, y2b As Recordset
        Dim wwsale, wtrin, wtrout, wpurc, wsale, crn, dbt As Recordset
        Dim y2, y As Recordset
        Dim db1 As New ADODB.Connection
        ' The connection string comes from pms.ADOStrcnn. db1 belongs to this call alone and is
        ' closed before the date-guard return and before the final return.
        Dim strcnn As String = pms.ADOStrcnn

        db1.Open(strcnn)
        jrn4 = New ADODB.Recordset
        jrn3 = New ADODB.Recordset
        voucher4 = New ADODB.Recordset
        voucher3 = New ADODB.Recordset
        jrn2 = New ADODB.Recordset
        jrn1 = New ADODB.Recordset
        voucher2 = New ADODB.Recordset
        voucher1 = New ADODB.Recordset
        money2 = New ADODB.Recordset
        money1 = New ADODB.Recordset
        y2a = New ADODB.Recordset
        y2b = New ADODB.Recordset
        wwsale = New ADODB.Recordset
        wtrin = New ADODB.Recordset
        wtrout = New ADODB.Recordset
        wpurc = New ADODB.Recordset
        wsale = New ADODB.Recordset
        crn = New ADODB.Recordset
        dbt = New ADODB.Recordset
        y2 = New ADODB.Recordset
        y = New ADODB.Recordset
        wsaletot = 0
        ' dtotalexpenses is never changed after this point, so it adds 0 to the final sum and is
        ' the 0 returned by the date guard below.
        dtotalexpenses = 0


        ' A clone shares the caller's rows but keeps its own filter and position, so filtering it
        ' to the requested pcode leaves the caller's recordset as it was.
        If Not IsNothing(xMytablep333) Then
            y = Nothing
            y = New Recordset
            y = xMytablep333.Clone()
            y.Filter = "pcode =" & acc
        Else
            sql1 = "select * from party where pcode=" & acc & " order by pname"
            y = Nothing
            y = New Recordset
            y.Open(sql1, db1, CursorTypeEnum.adOpenStatic)
        End If
        ' The company table is cloned without a filter, because only the yearfrom value of its
        ' first row is read below.
        If Not IsNothing(xMytablec11000) Then
            y2 = Nothing
            y2 = New Recordset
            y2 = xMytablec11000.Clone()

        Else
            sql1 = "select * from company"
            y2 = Nothing
            y2 = New Recordset
            y2.Open(sql1, db1, CursorTypeEnum.adOpenStatic)
        End If
        ' When no party row matches, the function leaves without assigning a return value.
        If y.RecordCount <= 0 Then
            Exit Function
        End If
        EDate = cdtt2
        ' yearfrom is read from the company recordset's current row, which is the first row right
        ' after opening or cloning.
        SDate = y2.Fields("yearfrom").Value
        ' A start date earlier than the company's yearfrom yields 0 without running any aggregate
        ' query.
        If SDate > cdtt Then
            freightamount = dtotalexpenses
            If db1.State = ObjectStateEnum.adStateOpen Then
                db1.Close()
                db1 = Nothing
            End If
            ReturnFreight = freightamount
            Exit Function
        End If
        ' SDate held yearfrom only for the check above; from here on it holds the caller's start
        ' date, and the range runs from cdtt to cdtt2 inclusive.
        SDate = cdtt

        ' frt is spliced verbatim into both the summed column name and the sign condition of the
        ' sale, purchase, transferout, transferin and wholesale queries. It is set only when acc
        ' is 10, and its spelling must match the column as it exists in those tables.
        If acc = 10 Then frt = "frieght"

        ' DC = 2 gathers the credit side. Each query sums one column over the date range into a
        ' one-row recordset, whose value is NULL when no row matches.
        If DC = 2 Then

            ' Each Date is turned into a Jet literal by slicing its implicit string form:
            ' characters 4-5, 1-2 and 7-10 are reordered, so text in dd/MM/yyyy form becomes
            ' #MM-dd-yyyy#. This needs the current culture to render dates as dd/MM/yyyy. LTrim
            ' removes the leading space that Str puts before a positive acc.
            sql1 = "select sum(moneydetail.cramount) as mfromtot from  moneydetail where mno in (select [money].mno from  [money] where mdate between #" & Mid(SDate, 4, 2) & "-" &
       Mid(SDate, 1, 2) & "-" & Mid(SDate, 7, 4) & "# and #" & Mid(EDate, 4, 2) & "-" & Mid(EDate, 1, 2) & "-" & Mid(EDate, 7, 4) & "#) and pcode = " & LTrim(Str(acc))
            money1 = Nothing
            money1 = New Recordset
            money1.Open(sql1, db1, CursorTypeEnum.adOpenStatic)

            sql1 = "select sum(voucherdetail.cramount) as vfromtot from  voucherdetail where mno in (select voucher.mno from  voucher where mdate between #" & Mid(SDate, 4, 2) & "-" &
       Mid(SDate, 1, 2) & "-" & Mid(SDate, 7, 4) & "# and #" & Mid(EDate, 4, 2) & "-" & Mid(EDate, 1, 2) & "-" & Mid(EDate, 7, 4) & "#) and pcode = " & LTrim(Str(acc))
            voucher1 = Nothing
            voucher1 = New Recordset
            voucher1.Open(sql1, db1, CursorTypeEnum.adOpenStatic)

            sql1 = "select sum(journaldetail.cramount) as vfromtot from  journaldetail where mno in (select journal.mno from  journal where mdate between #" & Mid(SDate, 4, 2) & "-" &
       Mid(SDate, 1, 2) & "-" & Mid(SDate, 7, 4) & "# and #" & Mid(EDate, 4, 2) & "-" & Mid(EDate, 1, 2) & "-" & Mid(EDate, 7, 4) & "#) and pcode = " & LTrim(Str(acc))
            jrn1 = Nothing
            jrn1 = New Recordset
            jrn1.Open(sql1, db1, CursorTypeEnum.adOpenStatic)

            sql1 = "select sum(footerdetail.cramount) as vfromtot from  footerdetail where mno in (select footerdetail.mno from  footerdetail where mdate between #" & Mid(SDate, 4, 2) & "-" &
       Mid(SDate, 1, 2) & "-" & Mid(SDate, 7, 4) & "# and #" & Mid(EDate, 4, 2) & "-" & Mid(EDate, 1, 2) & "-" & Mid(EDate, 7, 4) & "#) and pcode = " & LTrim(Str(acc))
            voucher3 = Nothing
            voucher3 = New Recordset
            voucher3.Open(sql1, db1, CursorTypeEnum.adOpenStatic)

            sql1 = "select sum(mjournaldetail.cramount) as vfromtot from  mjournaldetail where mno in (select mjournal.mno from  mjournal where mdate between #" & Mid(SDate, 4, 2) & "-" &
       Mid(SDate, 1, 2) & "-" & Mid(SDate, 7, 4) & "# and #" & Mid(EDate, 4, 2) & "-" & Mid(EDate, 1, 2) & "-" & Mid(EDate, 7, 4) & "#) and pcode = " & LTrim(Str(acc))
            jrn3 = Nothing
            jrn3 = New Recordset
            jrn3.Open(sql1, db1, CursorTypeEnum.adOpenStatic)

            ' On the credit side, sales, wholesale and posted transfers out give their freight of
            ' zero or more, and purchases and posted transfers in give their negative freight. The
            ' debit branch uses the opposite signs, so each nonzero amount lands on exactly one
            ' side.
            sql1 = "select sum(sale." + frt + ") as billtot from  sale where invdate between " + "#" + Mid(SDate, 4, 2) + "-" +
         Mid(SDate, 1, 2) + "-" + Mid(SDate, 7, 4) + "#" + " and " + "#" + Mid(EDate, 4, 2) + "-" + Mid(EDate, 1, 2) + "-" + Mid(EDate, 7, 4) + "# and " + frt + " >=0 "
            wsale = Nothing
            wsale = New Recordset
            wsale.Open(sql1, db1, CursorTypeEnum.adOpenStatic)

            sql1 = "select sum(purchase." + frt + ") as billtot from  purchase where sdate between " + "#" + Mid(SDate, 4, 2) + "-" +
         Mid(SDate, 1, 2) + "-" + Mid(SDate, 7, 4) + "#" + " and " + "#" + Mid(EDate, 4, 2) + "-" + Mid(EDate, 1, 2) + "-" + Mid(EDate, 7, 4) + "# and " + frt + " < 0"
            wpurc = Nothing
            wpurc = New Recordset
            wpurc.Open(sql1, db1, CursorTypeEnum.adOpenStatic)

            ' Transfers, credit notes and debit notes count only when postinginaccount is true;
            ' sales, purchases and wholesale are not filtered on that flag.
            sql1 = "select sum(transferout." + frt + ") as billtot from  transferout where invdate between " + "#" + Mid(SDate, 4, 2) + "-" +
       Mid(SDate, 1, 2) + "-" + Mid(SDate, 7, 4) + "#" + " and " + "#" + Mid(EDate, 4, 2) + "-" + Mid(EDate, 1, 2) + "-" + Mid(EDate, 7, 4) + "# and " + frt + " >=0 and postinginaccount = true"
            wtrout = Nothing
            wtrout = New Recordset
            wtrout.Open(sql1, db1, CursorTypeEnum.adOpenStatic)

            sql1 = "select sum(transferin." + frt + ") as billtot from  transferin where sdate between " + "#" + Mid(SDate, 4, 2) + "-" +
         Mid(SDate, 1, 2) + "-" + Mid(SDate, 7, 4) + "#" + " and " + "#" + Mid(EDate, 4, 2) + "-" + Mid(EDate, 1, 2) + "-" + Mid(EDate, 7, 4) + "# and " + frt + " <0 and postinginaccount = true"
            wtrin = Nothing
            wtrin = New Recordset
            wtrin.Open(sql1, db1, CursorTypeEnum.adOpenStatic)

            sql1 = "select sum(wholesale." + frt + ") as billtot from  wholesale where invdate between " + "#" + Mid(SDate, 4, 2) + "-" +
  Mid(SDate, 1, 2) + "-" + Mid(SDate, 7, 4) + "#" + " and " + "#" + Mid(EDate, 4, 2) + "-" + Mid(EDate, 1, 2) + "-" + Mid(EDate, 7, 4) + "# and " + frt + " >=0"
            wwsale = Nothing
            wwsale = New Recordset
            wwsale.Open(sql1, db1, CursorTypeEnum.adOpenStatic)

            ' Credit notes contribute their freight column and debit notes their otheradj column,
            ' each chosen by sign: here negative freight and positive otheradj.
            sql1 = "select sum(credit.freight) as purtot from  credit where creditdate between #" & Mid(SDate, 4, 2) & "-" &
    Mid(SDate, 1, 2) & "-" & Mid(SDate, 7, 4) & "# and #" & Mid(EDate, 4, 2) & "-" & Mid(EDate, 1, 2) & "-" & Mid(EDate, 7, 4) & "# and freight < 0 and postinginaccount = true "
            crn = Nothing
            crn = New Recordset
            crn.Open(sql1, db1, CursorTypeEnum.adOpenStatic)
            sql1 = "select sum(debit.otheradj) as purtot from  debit where creditdate between #" & Mid(SDate, 4, 2) & "-" &
    Mid(SDate, 1, 2) & "-" & Mid(SDate, 7, 4) & "# and #" & Mid(EDate, 4, 2) & "-" & Mid(EDate, 1, 2) & "-" & Mid(EDate, 7, 4) & "# and otheradj > 0 and postinginaccount = true"
            dbt = Nothing
            dbt = New Recordset
            dbt.Open(sql1, db1, CursorTypeEnum.adOpenStatic)
            ' A SUM over no rows returns NULL, so that total falls back to 0. Otherwise it becomes
            ' text with two decimals, for example 1234.5 gives "1234.50", which Val turns back
            ' into a number in the final sum.
            If IsDBNull(money1.Fields("mfromtot").Value) Then
                moneyfrt1 = 0
            Else : moneyfrt1 = Format(money1.Fields("mfromtot").Value, "#########0.00")
            End If

            If IsDBNull(voucher1.Fields("vfromtot").Value) Then
                voucherfrt1 = 0
            Else : voucherfrt1 = Format(voucher1.Fields("vfromtot").Value, "#########0.00")
            End If
            If IsDBNull(jrn1.Fields("vfromtot").Value) Then
                jrnfrt1 = 0
            Else : jrnfrt1 = Format(jrn1.Fields("vfromtot").Value, "#########0.00")
            End If
            If IsDBNull(voucher3.Fields("vfromtot").Value) Then
                voucherfrt3 = 0
            Else : voucherfrt3 = Format(voucher3.Fields("vfromtot").Value, "#########0.00")
            End If

            If IsDBNull(jrn3.Fields("vfromtot").Value) Then
                jrnfrt3 = 0
            Else : jrnfrt3 = Format(jrn3.Fields("vfromtot").Value, "#########0.00")
            End If
        Else
            ' DC = 1 gathers the debit side from the same ledger tables, summing dramount instead
            ' of cramount.
            If DC = 1 Then
                sql1 = "select sum(moneydetail.dramount) as mtotot from  moneydetail where mno in (select [money].mno from  [money] where mdate between #" & Mid(SDate, 4, 2) & "-" &
    Mid(SDate, 1, 2) & "-" & Mid(SDate, 7, 4) & "# and #" & Mid(EDate, 4, 2) & "-" & Mid(EDate, 1, 2) & "-" & Mid(EDate, 7, 4) & "#) and pcode = " & LTrim(Str(acc))
                money2 = Nothing
                money2 = New Recordset
                money2.Open(sql1, db1, CursorTypeEnum.adOpenStatic)

                sql1 = "select sum(voucherdetail.dramount) as vtotot from  voucherdetail where mno in (select voucher.mno from  voucher where mdate between #" & Mid(SDate, 4, 2) & "-" &
    Mid(SDate, 1, 2) & "-" & Mid(SDate, 7, 4) & "# and #" & Mid(EDate, 4, 2) & "-" & Mid(EDate, 1, 2) & "-" & Mid(EDate, 7, 4) & "#) and pcode = " & LTrim(Str(acc))
                voucher2 = Nothing
                voucher2 = New Recordset
                voucher2.Open(sql1, db1, CursorTypeEnum.adOpenStatic)

                sql1 = "select sum(journaldetail.dramount) as vtotot from  journaldetail where mno in (select journal.mno from  journal where mdate between #" & Mid(SDate, 4, 2) & "-" &
    Mid(SDate, 1, 2) & "-" & Mid(SDate, 7, 4) & "# and #" & Mid(EDate, 4, 2) & "-" & Mid(EDate, 1, 2) & "-" & Mid(EDate, 7, 4) & "#) and pcode = " & LTrim(Str(acc))
                jrn2 = Nothing
                jrn2 = New Recordset
                jrn2.Open(sql1, db1, CursorTypeEnum.adOpenStatic)

                sql1 = "select sum(footerdetail.dramount) as vtotot from  footerdetail where mno in (select footerdetail.mno from  footerdetail where mdate between #" & Mid(SDate, 4, 2) & "-" &
    Mid(SDate, 1, 2) & "-" & Mid(SDate, 7, 4) & "# and #" & Mid(EDate, 4, 2) & "-" & Mid(EDate, 1, 2) & "-" & Mid(EDate, 7, 4) & "#) and pcode = " & LTrim(Str(acc))
                voucher4 = Nothing
                voucher4 = New Recordset
                voucher4.Open(sql1, db1, CursorTypeEnum.adOpenStatic)

                sql1 = "select sum(mjournaldetail.dramount) as vtotot from  mjournaldetail where mno in (select mjournal.mno from  mjournal where mdate between #" & Mid(SDate, 4, 2) & "-" &
    Mid(SDate, 1, 2) & "-" & Mid(SDate, 7, 4) & "# and #" & Mid(EDate, 4, 2) & "-" & Mid(EDate, 1, 2) & "-" & Mid(EDate, 7, 4) & "#) and pcode = " & LTrim(Str(acc))
                jrn4 = Nothing
                jrn4 = New Recordset
                jrn4.Open(sql1, db1, CursorTypeEnum.adOpenStatic)

                ' Here sales, wholesale and posted transfers out give their negative freight,
                ' while purchases and posted transfers in give their positive freight. Credit
                ' notes give positive freight, and debit notes give otheradj of zero or less.
                sql1 = "select sum(sale." + frt + ") as billtot from  sale where invdate between " + "#" + Mid(SDate, 4, 2) + "-" +
            Mid(SDate, 1, 2) + "-" + Mid(SDate, 7, 4) + "#" + " and " + "#" + Mid(EDate, 4, 2) + "-" + Mid(EDate, 1, 2) + "-" + Mid(EDate, 7, 4) + "# and " + frt + " < 0 "
                wsale = Nothing
                wsale = New Recordset
                wsale.Open(sql1, db1, CursorTypeEnum.adOpenStatic)

                sql1 = "select sum(purchase." + frt + ") as billtot from  purchase where sdate between " + "#" + Mid(SDate, 4, 2) + "-" +
            Mid(SDate, 1, 2) + "-" + Mid(SDate, 7, 4) + "#" + " and " + "#" + Mid(EDate, 4, 2) + "-" + Mid(EDate, 1, 2) + "-" + Mid(EDate, 7, 4) + "# and " + frt + " > 0 "
                wpurc = Nothing
                wpurc = New Recordset
                wpurc.Open(sql1, db1, CursorTypeEnum.adOpenStatic)

                sql1 = "select sum(transferout." + frt + ") as billtot from  transferout where invdate between " + "#" + Mid(SDate, 4, 2) + "-" +
            Mid(SDate, 1, 2) + "-" + Mid(SDate, 7, 4) + "#" + " and " + "#" + Mid(EDate, 4, 2) + "-" + Mid(EDate, 1, 2) + "-" + Mid(EDate, 7, 4) + "# and " + frt + " < 0 and postinginaccount = true"
                wtrout = Nothing
                wtrout = New Recordset
                wtrout.Open(sql1, db1, CursorTypeEnum.adOpenStatic)

                sql1 = "select sum(transferin." + frt + ") as billtot from  transferin where sdate between " + "#" + Mid(SDate, 4, 2) + "-" +
            Mid(SDate, 1, 2) + "-" + Mid(SDate, 7, 4) + "#" + " and " + "#" + Mid(EDate, 4, 2) + "-" + Mid(EDate, 1, 2) + "-" + Mid(EDate, 7, 4) + "# and " + frt + " > 0 and postinginaccount = true"
                wtrin = Nothing
                wtrin = New Recordset
                wtrin.Open(sql1, db1, CursorTypeEnum.adOpenStatic)

                sql1 = "select sum(wholesale." + frt + ") as billtot from  wholesale where invdate between " + "#" + Mid(SDate, 4, 2) + "-" +
            Mid(SDate, 1, 2) + "-" + Mid(SDate, 7, 4) + "#" + " and " + "#" + Mid(EDate, 4, 2) + "-" + Mid(EDate, 1, 2) + "-" + Mid(EDate, 7, 4) + "# and " + frt + " < 0"
                wwsale = Nothing
                wwsale = New Recordset
                wwsale.Open(sql1, db1, CursorTypeEnum.adOpenStatic)

                sql1 = "select sum(credit.freight) as purtot from  credit where creditdate between #" & Mid(SDate, 4, 2) & "-" &
        Mid(SDate, 1, 2) & "-" & Mid(SDate, 7, 4) & "# and #" & Mid(EDate, 4, 2) & "-" & Mid(EDate, 1, 2) & "-" & Mid(EDate, 7, 4) & "# and freight > 0 and postinginaccount = true"
                crn = Nothing
                crn = New Recordset
                crn.Open(sql1, db1, CursorTypeEnum.adOpenStatic)
                sql1 = "select sum(debit.otheradj) as purtot from  debit where creditdate between #" & Mid(SDate, 4, 2) & "-" &
        Mid(SDate, 1, 2) & "-" & Mid(SDate, 7, 4) & "# and #" & Mid(EDate, 4, 2) & "-" & Mid(EDate, 1, 2) & "-" & Mid(EDate, 7, 4) & "# and otheradj <= 0 and postinginaccount = true"
                dbt = Nothing
                dbt = New Recordset
                dbt.Open(sql1, db1, CursorTypeEnum.adOpenStatic)

                ' The debit-side ledger totals get the same NULL-to-0 conversion. The credit-side
                ' ledger variables are never assigned in this branch.
                If IsDBNull(money2.Fields("mtotot").Value) Then
                    moneyfrt2 = 0
                Else : moneyfrt2 = Format(money2.Fields("mtotot").Value, "##########0.00")
                End If

                If IsDBNull(voucher2.Fields("vtotot").Value) Then
                    voucherfrt2 = 0
                Else : voucherfrt2 = Format(voucher2.Fields("vtotot").Value, "#########0.00")
                End If
                If IsDBNull(jrn2.Fields("vtotot").Value) Then
                    jrnfrt2 = 0
                Else : jrnfrt2 = Format(jrn2.Fields("vtotot").Value, "#########0.00")
                End If
                If IsDBNull(voucher4.Fields("vtotot").Value) Then
                    voucherfrt4 = 0
                Else : voucherfrt4 = Format(voucher4.Fields("vtotot").Value, "#########0.00")
                End If
                If IsDBNull(jrn4.Fields("vtotot").Value) Then
                    jrnfrt4 = 0
                Else : jrnfrt4 = Format(jrn4.Fields("vtotot").Value, "#########0.00")
                End If
            End If 'DC = 1

        End If
        ' The document totals are converted after both branches have run, because both branches
        ' fill the same recordset variables and differ only in their sign filters.
        If IsDBNull(wsale.Fields("billtot").Value) Then
            wsaletot = 0
        Else
            wsaletot = Format(wsale.Fields("billtot").Value, "#########0.00")
        End If
        If IsDBNull(wpurc.Fields("billtot").Value) Then
            wpurctot = 0
        Else
            wpurctot = Format(wpurc.Fields("billtot").Value, "#########0.00")
        End If

        If IsDBNull(wwsale.Fields("billtot").Value) Then
            wwsaletot = 0
        Else
            wwsaletot = Format(wwsale.Fields("billtot").Value, "##########0.00")
        End If

        If IsDBNull(wtrout.Fields("billtot").Value) Then
            wtrouttot = 0
        Else
            wtrouttot = Format(wtrout.Fields("billtot").Value, "#########0.00")
        End If

        If IsDBNull(wtrin.Fields("billtot").Value) Then
            wtrintot = 0
        Else
            wtrintot = Format(wtrin.Fields("billtot").Value, "#########0.00")
        End If

        If IsDBNull(crn.Fields("purtot").Value) Then
            creditfreight = 0
        Else
            creditfreight = Format(crn.Fields("purtot").Value, "#########0.00")
        End If
        If IsDBNull(dbt.Fields("purtot").Value) Then
            debitfreightotheradj = 0
        Else
            debitfreightotheradj = Format(dbt.Fields("purtot").Value, "##########0.00")
        End If


        batod = 0
        wfreight = 0

        ' The result adds the debit-side ledger totals, purchases, transfers in and credit-note
        ' freight, then subtracts the credit-side ledger totals, sales, wholesale, transfers out
        ' and debit-note otheradj. Only the branch chosen by DC filled its ledger variables.
        ' Example with DC = 1: moneyfrt2 "150.00", wpurctot "40.00" and wsaletot "-10.00", all
        ' others 0, gives 150 + 40 - (-10) = 200.
        freightamount = Val(moneyfrt2) + Val(voucherfrt2) + Val(jrnfrt2) + Val(voucherfrt4) + Val(jrnfrt4) + Val(dtotalexpenses) + Val(watd) + Val(wpurctot) + Val(wtrintot) + Val(creditfreight) - (Val(moneyfrt1) + Val(voucherfrt1) + Val(jrnfrt1) + Val(voucherfrt3) + Val(jrnfrt3) + Val(wsaletot) + Val(wwsaletot) + Val(wtrouttot) + Val(debitfreightotheradj))


        ' The connection is closed only while it is still open, so a connection whose Open failed
        ' is not closed again.
        If db1.State = ObjectStateEnum.adStateOpen Then
            db1.Close()
            db1 = Nothing
        End If
        ' The net amount is returned as text with two decimals and a leading minus when negative:
        ' 200 gives "200.00" and -75.5 gives "-75.50".
        ReturnFreight = Format(freightamount, "########0.00")
    End Function

End Module
