' Builds a day-by-day ledger for one party, fills a form's flex grid with it, then shows the form
' and writes a user-log entry. V3Ledger first opens every source table for the window pms.cdt1 to
' pms.cdt2 on the shared connection pms.G_Con. It starts a running balance vbal from
' ReturnRoundBalance and writes a header row and an opening-balance row. For each date in the
' window it then scans purchases, transfers in, sales, wholesales, transfers out, credit and debit
' notes, and the money, journal, voucher, footer and mjournal detail tables, in that fixed order,
' adding one grid row per matching posting with its running balance. Column totals build up
' alongside vbal and go into a highlighted totals row after the last day, and On Error Resume Next
' keeps a failing statement from ending the report.
Imports ADODB
Partial Module Module2
    ''' <summary>
    ''' myform is late-bound and must expose MSHFlexGrid1, Label3, Text and Show. PC is the party
    ''' code whose ledger is built; it is compared as a number against pcode in queries and rows,
    ''' and it is only read here even though it is passed ByRef.
    ''' </summary>
    Public Sub V3Ledger(ByVal myform As Object, ByRef PC As Integer)
        ' With errors resumed, a query that fails leaves its recordset closed, which is why the
        ' later loops test State = 1 (open) before reading. A statement that reads a missing field
        ' is simply skipped.
        On Error Resume Next
        Dim LogRemarks As Object
        Dim Mynewrecordset As New ADODB.Recordset
        Dim Mynewrecordset1 As New ADODB.Recordset

        Dim tt1 As String = String.Empty
        Dim Sourcereportword As String = String.Empty
        Dim Pbtxt As Double
        Dim PbSFld As String = String.Empty
        Dim nw3 As Integer
        Dim lw As Integer
        Dim i As Integer
        Dim k As Integer
        Dim ii As Integer
        Dim T_No As String = String.Empty
        Dim RTR_No As String = String.Empty
        Dim Rs10 As New ADODB.Recordset
        Dim Rs20 As New ADODB.Recordset
        Dim Rs30 As New ADODB.Recordset
        Dim Rs40 As New ADODB.Recordset
        Dim Rs50 As New ADODB.Recordset
        Dim Rs60 As New ADODB.Recordset
        Dim Rs70 As New ADODB.Recordset
        Dim Rs80 As New ADODB.Recordset
        Dim Rs90 As New ADODB.Recordset
        Dim Rs100 As New ADODB.Recordset
        Dim Filter_Condition_Ledger As String = String.Empty
        Dim srp As String = String.Empty
        Dim Rs110 As New ADODB.Recordset
        Dim Rs120 As New ADODB.Recordset
        Dim Rs130 As New ADODB.Recordset
        Dim Rs140 As New ADODB.Recordset
        Dim Rs150 As New ADODB.Recordset
        Dim Rs160 As New ADODB.Recordset
        Dim Rs200 As New ADODB.Recordset
        If Rs110.State = 1 Then Rs110.Close()
        Rs110 = Nothing
        Rs110 = New ADODB.Recordset
        ' The party, money, voucher and journal tables are loaded whole with static cursors so
        ' RecordCount is known and they can be cloned. The money, journal and voucher copies later
        ' become the header recordset Rs160 in the voucher-style passes.
        srp = "select * from party"
        Rs110.Open(srp, pms.G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
        If Rs120.State = 1 Then Rs120.Close()
        Rs120 = Nothing
        Rs120 = New ADODB.Recordset
        srp = "select * from [money]"
        Rs120.Open(srp, pms.G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
        If Rs130.State = 1 Then Rs130.Close()
        Rs130 = Nothing
        Rs130 = New ADODB.Recordset
        srp = "select * from voucher"
        Rs130.Open(srp, pms.G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
        If Rs140.State = 1 Then Rs140.Close()
        Rs140 = Nothing
        Rs140 = New ADODB.Recordset
        srp = "select * from journal"
        Rs140.Open(srp, pms.G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
        If Rs200.State = 1 Then Rs200.Close()
        Rs200 = Nothing
        Rs200 = New ADODB.Recordset
        ' Only the current, first row of parameter is read, for the tinreportword and
        ' toutreportword prefixes of transfer numbers.
        srp = "select * from parameter"
        Rs200.Open(srp, pms.G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
        Dim FOBal As String = String.Empty
        Dim DateIncreement As Date
        Dim Total_Dr As Double = 0
        Dim Total_Cr As Double = 0

        Dim Rs1 As New ADODB.Recordset
        Dim Rs2 As New ADODB.Recordset
        Dim Rs3 As New ADODB.Recordset
        Dim Rs30x As New ADODB.Recordset
        Dim Rs4 As New ADODB.Recordset

        Dim arrpt(7) As String
        Dim sdate As Date

        If Rs110.State = 1 Then Rs110.Close()
        Rs110 = Nothing
        Rs110 = New ADODB.Recordset
        ' Rs110 is reopened for just the requested party; later it is reused as a scratch lookup
        ' for each transaction's own party.
        srp = "select * from party where pcode=" & PC
        Rs110.Open(srp, pms.G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
        ' An unknown party code ends the report with a message before the grid is touched.
        If Rs110.RecordCount > 0 Then
            PbSFld = Rs110.Fields("pname").Value
            nw3 = Rs110.Fields("accounttype").Value
        Else
            MsgBox("party Not Found")
            Exit Sub

        End If

        ' The opening balance runs from the yearfrom value in the current row of pms.Mytable1000
        ' up to the day before pms.cdt1, the first day the loop below posts itself.
        sdate = pms.Mytable1000.Fields("yearfrom").Value
        Dim vbal As Double
        vbal = ReturnRoundBalance(PC, sdate, pms.cdt1.AddDays(-1), Nothing, Nothing)
        ' The grid loses its old structure and is forced visible before rows and columns are
        ' rebuilt.
        myform.MSHFlexGrid1.ClearStructure()
        If myform.MSHFlexGrid1.Visible = False Then myform.MSHFlexGrid1.Visible = True
        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        ''''''''''CALCULATING TOTAL RECORDS''''''''''''''''''''''
        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        Dim totalrecord As Integer
        Dim totalrecordp As Integer
        totalrecord = 0
        totalrecordp = 0
        If Rs90.State = 1 Then Rs90.Close()
        Rs90 = Nothing
        Rs90 = New ADODB.Recordset
        ' The window bounds are built as Access # date literals from the dates' string form:
        ' characters 4–5, then 1–2, then 7–10, so a dd/MM/yyyy text becomes MM-dd-yyyy. val(sno)
        ' sorts numbers numerically, so sno 10 follows 9 instead of 1.
        Rs90.Open("select purchase.* from  purchase where sdate between #" & Mid(pms.cdt1, 4, 2) & "-" & Mid(pms.cdt1, 1, 2) & "-" & Mid(pms.cdt1, 7, 4) & "# and #" & Mid(pms.cdt2, 4, 2) & "-" & Mid(pms.cdt2, 1, 2) & "-" & Mid(pms.cdt2, 7, 4) & "# Order by [sdate],val(sno)", pms.G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
        ' The loop only counts rows; the MoveFirst after it rewinds the cursor that the count left
        ' at EOF. The same count-and-rewind pattern repeats for each trading table.
        If Rs90.RecordCount > 0 Then
            Rs90.MoveFirst()
            Do Until Rs90.EOF
                totalrecordp = totalrecordp + 1
                Rs90.MoveNext()
            Loop
        End If
        If Rs90.RecordCount > 0 Then
            Rs90.MoveFirst()
        End If
        Dim totalrecordA As Integer
        totalrecordA = 0
        If Rs20.State = 1 Then Rs20.Close()
        Rs20 = Nothing
        Rs20 = New ADODB.Recordset
        ' Transfers in, like transfers out, credit notes and debit notes, are limited to rows
        ' flagged postinginaccount; purchases, sales and wholesales are not filtered this way.
        Rs20.Open("select transferin.* from  transferin where sdate between #" & Mid(pms.cdt1, 4, 2) & "-" & Mid(pms.cdt1, 1, 2) & "-" & Mid(pms.cdt1, 7, 4) & "# and #" & Mid(pms.cdt2, 4, 2) & "-" & Mid(pms.cdt2, 1, 2) & "-" & Mid(pms.cdt2, 7, 4) & "# and postinginaccount = true Order by [sdate],val(sno)", pms.G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
        If Rs20.RecordCount > 0 Then
            Rs20.MoveFirst()
            Do Until Rs20.EOF
                totalrecordA = totalrecordA + 1
                Rs20.MoveNext()
            Loop
        End If
        If Rs20.RecordCount > 0 Then
            Rs20.MoveFirst()
        End If
        If Rs10.State = 1 Then Rs10.Close()
        Rs10 = Nothing
        Rs10 = New ADODB.Recordset
        ' Sales are ordered by invdate then autoinc, which fixes the order of same-day sale rows
        ' in the ledger.
        Rs10.Open("select sale.* from  sale where invdate between #" & Mid(pms.cdt1, 4, 2) & "-" & Mid(pms.cdt1, 1, 2) & "-" & Mid(pms.cdt1, 7, 4) & "# and #" & Mid(pms.cdt2, 4, 2) & "-" & Mid(pms.cdt2, 1, 2) & "-" & Mid(pms.cdt2, 7, 4) & "# order by [invdate],autoinc", pms.G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
        If Rs10.RecordCount > 0 Then
            Rs10.MoveFirst()
            Do Until Rs10.EOF
                totalrecord = totalrecord + 1
                Rs10.MoveNext()
            Loop
        End If
        If Rs10.RecordCount > 0 Then
            Rs10.MoveFirst()
        End If
        ' totalrecord is zeroed here, so from this point it counts only wholesale and transfer-out
        ' rows.
        totalrecord = 0
        If Rs100.State = 1 Then Rs100.Close()
        Rs100 = Nothing
        Rs100 = New ADODB.Recordset
        ' invno is sorted directly, without the val() applied to the number columns of the other
        ' tables.
        Rs100.Open("select wholesale.* from  wholesale where invdate between #" & Mid(pms.cdt1, 4, 2) & "-" & Mid(pms.cdt1, 1, 2) & "-" & Mid(pms.cdt1, 7, 4) & "# and #" & Mid(pms.cdt2, 4, 2) & "-" & Mid(pms.cdt2, 1, 2) & "-" & Mid(pms.cdt2, 7, 4) & "# order by [invdate],[invno]", pms.G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
        If Rs100.RecordCount > 0 Then
            Rs100.MoveFirst()
            Do Until Rs100.EOF
                totalrecord = totalrecord + 1
                Rs100.MoveNext()
            Loop
        End If
        If Rs100.RecordCount > 0 Then
            Rs100.MoveFirst()
        End If
        Dim totalrecordo As Integer
        totalrecordo = 0
        If Rs30.State = 1 Then Rs30.Close()
        Rs30 = Nothing
        Rs30 = New ADODB.Recordset

        Rs30.Open("select transferout.* from  transferout where invdate between #" & Mid(pms.cdt1, 4, 2) & "-" & Mid(pms.cdt1, 1, 2) & "-" & Mid(pms.cdt1, 7, 4) & "# and #" & Mid(pms.cdt2, 4, 2) & "-" & Mid(pms.cdt2, 1, 2) & "-" & Mid(pms.cdt2, 7, 4) & "# and postinginaccount = true Order by [invdate],val(invno)", pms.G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
        If Rs30.RecordCount > 0 Then
            Rs30.MoveFirst()
            Do Until Rs30.EOF
                totalrecord = totalrecord + 1
                Rs30.MoveNext()
            Loop
        End If
        If Rs30.RecordCount > 0 Then
            Rs30.MoveFirst()
        End If
        Dim totalrecordr As Integer
        totalrecordr = 0
        If Rs50.State = 1 Then Rs50.Close()
        Rs50 = Nothing
        Rs50 = New ADODB.Recordset

        ' Credit notes are picked by creditdate and ordered numerically by creditno.
        Rs50.Open("select credit.* from  credit where creditdate between #" & Mid(pms.cdt1, 4, 2) & "-" & Mid(pms.cdt1, 1, 2) & "-" & Mid(pms.cdt1, 7, 4) & "# and #" & Mid(pms.cdt2, 4, 2) & "-" & Mid(pms.cdt2, 1, 2) & "-" & Mid(pms.cdt2, 7, 4) & "# and postinginaccount = true order by [creditdate],val(creditno)", pms.G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
        If Rs50.RecordCount > 0 Then
            Rs50.MoveFirst()
            Do Until Rs50.EOF
                totalrecordr = totalrecordr + 1
                Rs50.MoveNext()
            Loop
        End If
        If Rs50.RecordCount > 0 Then
            Rs50.MoveFirst()
        End If
        Dim totalrecordd As Integer
        totalrecordd = 0

        If Rs40.State = 1 Then Rs40.Close()
        Rs40 = Nothing
        Rs40 = New ADODB.Recordset

        ' Debit notes come from the debit table but use the same creditdate and creditno column
        ' names as credit notes.
        Rs40.Open("select debit.* from  debit where creditdate between #" & Mid(pms.cdt1, 4, 2) & "-" & Mid(pms.cdt1, 1, 2) & "-" & Mid(pms.cdt1, 7, 4) & "# and #" & Mid(pms.cdt2, 4, 2) & "-" & Mid(pms.cdt2, 1, 2) & "-" & Mid(pms.cdt2, 7, 4) & "# and postinginaccount = true order by [creditdate],val(creditno)", pms.G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
        If Rs40.RecordCount > 0 Then
            Rs40.MoveFirst()
            Do Until Rs40.EOF
                totalrecordd = totalrecordd + 1
                Rs40.MoveNext()
            Loop
        End If
        If Rs40.RecordCount > 0 Then
            Rs40.MoveFirst()
        End If
        Dim totalnarr As Integer
        totalnarr = 0
        If Rs1.State = 1 Then Rs1.Close()
        Rs1 = Nothing
        Rs1 = New ADODB.Recordset

        ' Money lines are filtered to PC at query time, so every row here is already the party's
        ' own line.
        Rs1.Open("select moneydetail.* from  moneydetail where mdate between #" & Mid(pms.cdt1, 4, 2) & "-" & Mid(pms.cdt1, 1, 2) & "-" & Mid(pms.cdt1, 7, 4) & "# and #" & Mid(pms.cdt2, 4, 2) & "-" & Mid(pms.cdt2, 1, 2) & "-" & Mid(pms.cdt2, 7, 4) & "# and pcode = " & LTrim(Str(PC)) & " order by [mdate],val(mno)", pms.G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
        ' Unlike the trading tables, these detail recordsets are not rewound after counting; the
        ' passes below clone them and rewind the clone instead.
        If Rs1.RecordCount > 0 Then
            Rs1.MoveFirst()
            Do Until Rs1.EOF
                totalnarr = totalnarr + 1
                Rs1.MoveNext()
            Loop
        End If
        Dim totalnarrI As Integer
        totalnarrI = 0
        If Rs2.State = 1 Then Rs2.Close()
        Rs2 = Nothing
        Rs2 = New ADODB.Recordset

        ' Innermost select finds the voucher numbers that have a line for PC, the middle one keeps
        ' those whose voucher mdate is in the window, and the outer one returns every line of
        ' those vouchers, so the other side's lines are available as contra parties.
        Rs2.Open("select voucherdetail.* from  voucherdetail where mno in (select voucher.mno from  voucher where mno in (select voucherdetail.mno from  voucherdetail where pcode = " & LTrim(Str(PC)) & ") and  mdate between #" & Mid(pms.cdt1, 4, 2) & "-" & Mid(pms.cdt1, 1, 2) & "-" & Mid(pms.cdt1, 7, 4) & "# and #" & Mid(pms.cdt2, 4, 2) & "-" & Mid(pms.cdt2, 1, 2) & "-" & Mid(pms.cdt2, 7, 4) & "#) order by [mdate],val(mno)", pms.G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
        If Rs2.RecordCount > 0 Then
            Rs2.MoveFirst()
            Do Until Rs2.EOF
                totalnarrI = totalnarrI + 1
                Rs2.MoveNext()
            Loop
        End If
        Dim totalnarrJ As Integer
        totalnarrJ = 0
        If Rs3.State = 1 Then Rs3.Close()
        Rs3 = Nothing
        Rs3 = New ADODB.Recordset

        ' Journal lines use the same three-level selection against journal and journaldetail, and
        ' their count also goes into totalnarrI.
        Rs3.Open("select journaldetail.* from  journaldetail where mno in (select journal.mno from  journal where mno in (select journaldetail.mno from  journaldetail where pcode = " & LTrim(Str(PC)) & ") and  mdate between #" & Mid(pms.cdt1, 4, 2) & "-" & Mid(pms.cdt1, 1, 2) & "-" & Mid(pms.cdt1, 7, 4) & "# and #" & Mid(pms.cdt2, 4, 2) & "-" & Mid(pms.cdt2, 1, 2) & "-" & Mid(pms.cdt2, 7, 4) & "#) order by [mdate],val(mno)", pms.G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
        If Rs3.RecordCount > 0 Then
            Rs3.MoveFirst()
            Do Until Rs3.EOF
                totalnarrI = totalnarrI + 1
                Rs3.MoveNext()
            Loop
        End If

        If Rs150.State = 1 Then Rs150.Close()
        Rs150 = Nothing
        Rs150 = New ADODB.Recordset

        ' Footer lines are chosen by mno from footerdetail's own pcode and mdate, with no separate
        ' header table involved.
        Rs150.Open("select footerdetail.* from  footerdetail where mno in (select footerdetail.mno from  footerdetail where pcode = " & LTrim(Str(PC)) & " and  mdate between #" & Mid(pms.cdt1, 4, 2) & "-" & Mid(pms.cdt1, 1, 2) & "-" & Mid(pms.cdt1, 7, 4) & "# and #" & Mid(pms.cdt2, 4, 2) & "-" & Mid(pms.cdt2, 1, 2) & "-" & Mid(pms.cdt2, 7, 4) & "#) order by [mdate],val(mno)", pms.G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
        If Rs150.RecordCount > 0 Then
            Rs150.MoveFirst()
        End If
        If Rs60.State = 1 Then Rs60.Close()
        Rs60 = Nothing
        Rs60 = New ADODB.Recordset
        ' mjournal lines follow the voucher pattern: every line of each mjournal entry that has a
        ' line for PC in the window.
        Rs60.Open("select mjournaldetail.* from  mjournaldetail where mno in (select mjournal.mno from  mjournal where mno in (select mjournaldetail.mno from  mjournaldetail where pcode = " & LTrim(Str(PC)) & ") and  mdate between #" & Mid(pms.cdt1, 4, 2) & "-" & Mid(pms.cdt1, 1, 2) & "-" & Mid(pms.cdt1, 7, 4) & "# and #" & Mid(pms.cdt2, 4, 2) & "-" & Mid(pms.cdt2, 1, 2) & "-" & Mid(pms.cdt2, 7, 4) & "#) order by [mdate],val(mno)", pms.G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
        If Rs60.RecordCount > 0 Then
            Rs60.MoveFirst()
        End If
        ' Seven columns, indexes 0 to 6: date, particulars, number, debit, credit, balance,
        ' narration.
        lw = 7

        ' Three rows give header row 0, opening-balance row 1 and a spare row 2 that the first
        ' posting fills.
        myform.MSHFlexGrid1.Rows = 3
        myform.MSHFlexGrid1.set_Cols(lw)
        myform.MSHFlexGrid1.FixedCols = 0
        ' Only row 0 is fixed, so it stays as the heading while the body scrolls.
        myform.MSHFlexGrid1.FixedRows = 1

        myform.Text = "LEDGER"
        myform.Label3.Text = "LEDGER -  " & LTrim(RTrim(PbSFld)) & " From: " & Format(pms.cdt1, "long date") & Space(5) & " To: " & Format(pms.cdt2, "long date")

        ' arrpt is filled from index 1, so the loop below reads arrpt(i + 1) for grid column i.
        arrpt(1) = "Date"
        arrpt(2) = "Particulars"
        arrpt(3) = "No."
        arrpt(4) = "Debit Amt."
        arrpt(5) = "Credit Amt."
        arrpt(6) = "Balance"
        arrpt(7) = "Narration"

        ' Every column gets width 1500 here; the explicit widths further down then replace each of
        ' them.
        For i = 0 To 6
            myform.MSHFlexGrid1.set_ColWidth(i, 1500)
            myform.MSHFlexGrid1.set_TextMatrix(0, i, arrpt(i + 1))


        Next
        ' Alignment 1 is left-centre and 7 right-centre, so the debit, credit and balance columns
        ' line up on the right.
        myform.MSHFlexGrid1.set_ColAlignment(0, 1)
        myform.MSHFlexGrid1.set_ColAlignment(1, 1)
        myform.MSHFlexGrid1.set_ColAlignment(2, 1)
        myform.MSHFlexGrid1.set_ColAlignment(3, 7)

        myform.MSHFlexGrid1.set_ColAlignment(4, 7)
        myform.MSHFlexGrid1.set_ColAlignment(5, 7)
        myform.MSHFlexGrid1.set_ColAlignment(6, 1)

        myform.MSHFlexGrid1.set_ColWidth(0, 1500)
        myform.MSHFlexGrid1.set_ColWidth(1, 3500)
        myform.MSHFlexGrid1.set_ColWidth(2, 1500)
        myform.MSHFlexGrid1.set_ColWidth(3, 1500)
        myform.MSHFlexGrid1.set_ColWidth(4, 1500)
        myform.MSHFlexGrid1.set_ColWidth(5, 2000)
        myform.MSHFlexGrid1.set_ColWidth(6, 3000)

        ' DateIncreement is the day cursor of the main loop and starts on the first day of the
        ' window.
        DateIncreement = pms.cdt1
        k = 0

        myform.MSHFlexGrid1.set_TextMatrix(1, 1, "Op. Bal. :")
        ' A zero opening balance leaves the cell blank; otherwise the sign becomes a suffix, e.g.
        ' vbal = -250.5 prints 250.50 Cr.
        If vbal > 0 Then
            myform.MSHFlexGrid1.set_TextMatrix(1, 5, Format(vbal, "########0.00") & " Dr.")
        ElseIf vbal < 0 Then
            myform.MSHFlexGrid1.set_TextMatrix(1, 5, Format(vbal * -1, "########0.00") & " Cr.")
        End If

        ' ii is the next grid row to write. Each posting adds one row to Rows before writing, so
        ' one empty row always trails the last posting.
        ii = 2
        ' Runs through pms.cdt2 inclusive. Every source is rescanned in full for each day, so work
        ' grows with days times rows, and the ledger comes out ordered by day first, then by
        ' source, then by each recordset's own order.
        Do Until DateIncreement > pms.cdt2
            If Rs110.RecordCount > 0 Then
                Rs110.MoveFirst()
            End If
            If Mynewrecordset.State = 1 Then Mynewrecordset.Close()
            T_No = " "
            RTR_No = " "

            ' Pass 1 is purchases and pass 2 transfers in; both key on sdate and sno and post with
            ' the same sign.
            For i = 1 To 2

                If i = 1 Then
                    ' Clone gives an independent cursor over the same rows, so scanning does not
                    ' move Rs90 itself and each day can start again from the first row.
                    Mynewrecordset = Rs90.Clone(LockTypeEnum.adLockUnspecified)
                    RTR_No = "PUR-"
                    T_No = "purchasedetail"

                ElseIf i = 2 Then

                    Mynewrecordset = Rs20.Clone(LockTypeEnum.adLockUnspecified)
                    ' The transfer-in number prefix is the tinreportword parameter followed by a
                    ' dash.
                    RTR_No = Rs200.Fields("tinreportword").Value + "-"
                    T_No = "transferindetail"
                End If

                ' A clone of a recordset whose query failed is not open, so that pass is skipped.
                If Mynewrecordset.State = 1 Then
                    If Mynewrecordset.RecordCount > 0 Then
                        Mynewrecordset.MoveFirst()

                    End If
                    Do While Mynewrecordset.EOF = False
                        ' Only rows dated on the current day are posted; the others are passed
                        ' over and met again on their own day.
                        If CDate(Mynewrecordset.Fields("sdate").Value) = DateIncreement Then
                            ' FOBal starts empty and is set to the roundedoff column name only
                            ' when the ledger is for party code 8; the amount postings below are
                            ' also limited to PC = 8.
                            If PC = 8 Then
                                FOBal = "roundedoff"
                            End If

                            ' Format followed by implicit conversion to Double rounds the amount
                            ' to two decimals, e.g. 0.456 becomes 0.46; an amount that rounds to
                            ' zero adds no row.
                            Pbtxt = Format(Mynewrecordset.Fields(FOBal).Value, "########0.00")
                            If Pbtxt <> 0 Then
                                myform.MSHFlexGrid1.Rows = myform.MSHFlexGrid1.Rows + 1
                                myform.MSHFlexGrid1.set_TextMatrix(ii, 0, Format(DateIncreement, "dd/MM/yyyy"))
                                If Rs110.State = 1 Then Rs110.Close()
                                Rs110 = Nothing
                                Rs110 = New ADODB.Recordset
                                ' Rs110 is reopened for the party on this transaction, which need
                                ' not be PC, so the line can be labelled with that party's name
                                ' and the gross amount.
                                srp = "select * from party where pcode=" & Mynewrecordset.Fields("pcode").Value
                                Rs110.Open(srp, pms.G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
                                If Rs110.RecordCount > 0 Then
                                    myform.MSHFlexGrid1.set_TextMatrix(ii, 1, "By - " & LTrim(Rs110.Fields("pname").Value) & "  (" & Format(Mynewrecordset.Fields("gross").Value, "########0.00") & ")")
                                End If

                                ' The number column is the source prefix plus sno, e.g. PUR-15.
                                myform.MSHFlexGrid1.set_TextMatrix(ii, 2, RTR_No & LTrim(Mynewrecordset.Fields("sno").Value))
                                If PC = 8 Then
                                    ' A positive amount goes to column 3 (Debit Amt.) and raises
                                    ' vbal; a negative one goes to column 4 as a positive figure
                                    ' and lowers it. Example: vbal 100.00 and roundedoff 0.40 give
                                    ' 0.40 in column 3 and a balance of 100.40 Dr.
                                    If Pbtxt > 0 Then
                                        myform.MSHFlexGrid1.set_TextMatrix(ii, 3, Format(Pbtxt, "#########0.00"))

                                        ' Total_Cr sums column 3 and Total_Dr sums column 4, and
                                        ' the totals row writes each back under the same column.
                                        ' Adding the formatted string rounds each amount to two
                                        ' decimals before it is summed.
                                        Total_Cr = Total_Cr + Format(Pbtxt, "#########0.00")
                                        vbal = vbal + Format(Pbtxt, "#########0.00")
                                        myform.MSHFlexGrid1.set_TextMatrix(ii, 4, "")


                                    Else
                                        ' Pbtxt * -1 turns a negative amount positive for display,
                                        ' e.g. -0.25 shows as 0.25 and lowers vbal by 0.25.
                                        myform.MSHFlexGrid1.set_TextMatrix(ii, 4, Format(Pbtxt * -1, "#########0.00"))
                                        Total_Dr = Total_Dr + Format(Pbtxt * -1, "#########0.00")

                                        vbal = vbal - Format(Pbtxt * -1, "#########0.00")

                                        myform.MSHFlexGrid1.set_TextMatrix(ii, 3, "")
                                    End If
                                End If
                                ' A positive vbal prints as Dr.; zero and negative both fall to
                                ' Cr., so a nil balance shows 0.00 Cr. on posting rows, whereas
                                ' the opening row stays blank.
                                If vbal > 0 Then
                                    myform.MSHFlexGrid1.set_TextMatrix(ii, 5, Format(vbal, "########0.00") & " Dr.")
                                Else
                                    myform.MSHFlexGrid1.set_TextMatrix(ii, 5, Format(vbal * -1, "########0.00") & " Cr.")

                                End If

                                ' The transaction's own remarks fill the narration column.
                                myform.MSHFlexGrid1.set_TextMatrix(ii, 6, Mynewrecordset.Fields("remarks").Value)
                                ii = ii + 1

                            End If

                        End If

                        Mynewrecordset.MoveNext()
                    Loop
                End If
            Next

            If Mynewrecordset.State = 1 Then Mynewrecordset.Close()
            T_No = " "
            RTR_No = " "

            ' These passes cover sales, wholesales and transfers out. All key on invdate and invno
            ' and post with the opposite sign to purchases.
            For i = 1 To 3

                If i = 1 Then
                    Mynewrecordset = Rs10.Clone(LockTypeEnum.adLockUnspecified)
                    RTR_No = "SALE-"
                    T_No = "saledetail"


                ElseIf i = 2 Then
                    Mynewrecordset = Rs100.Clone(LockTypeEnum.adLockUnspecified)
                    RTR_No = "WHL-"
                    T_No = "wholesaledetail"
                ElseIf i = 3 Then
                    Mynewrecordset = Rs30.Clone(LockTypeEnum.adLockUnspecified)

                    ' The transfer-out number prefix is the toutreportword parameter followed by a
                    ' dash.
                    RTR_No = Rs200.Fields("toutreportword").Value + "-"
                    T_No = "transferoutdetail"
                End If
                If Mynewrecordset.State = 1 Then
                    If Mynewrecordset.RecordCount > 0 Then
                        Mynewrecordset.MoveFirst()

                    End If
                    Do While Mynewrecordset.EOF = False
                        ' Rows are matched on invdate against the current day, as purchases are on
                        ' sdate.
                        If CDate(Mynewrecordset.Fields("invdate").Value) = DateIncreement Then
                            If PC = 8 Then
                                FOBal = "roundedoff"
                            End If

                            Pbtxt = Format(Mynewrecordset.Fields(FOBal).Value, "########0.00")
                            If Pbtxt <> 0 Then
                                myform.MSHFlexGrid1.Rows = myform.MSHFlexGrid1.Rows + 1
                                myform.MSHFlexGrid1.set_TextMatrix(ii, 0, Format(DateIncreement, "dd/MM/yyyy"))
                                If Rs110.State = 1 Then Rs110.Close()
                                Rs110 = Nothing
                                Rs110 = New ADODB.Recordset

                                srp = "select * from party where pcode=" & Mynewrecordset.Fields("pcode").Value
                                Rs110.Open(srp, pms.G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
                                If Rs110.RecordCount > 0 Then
                                    ' Outgoing lines are labelled To - with the other party's name
                                    ' and the gross amount in parentheses.
                                    myform.MSHFlexGrid1.set_TextMatrix(ii, 1, "To - " & LTrim(Rs110.Fields("pname").Value) & "  (" & Format(Mynewrecordset.Fields("gross").Value, "########0.00") & ")")

                                End If
                                myform.MSHFlexGrid1.set_TextMatrix(ii, 2, RTR_No & LTrim(Mynewrecordset.Fields("invno").Value))
                                If PC = 8 Then
                                    ' Here a positive amount goes to column 4 and lowers vbal, and
                                    ' a negative one goes to column 3 and raises it; e.g. vbal
                                    ' 100.00 with roundedoff 0.30 gives 0.30 in column 4 and 99.70
                                    ' Dr.
                                    If Pbtxt > 0 Then
                                        myform.MSHFlexGrid1.set_TextMatrix(ii, 4, Format(Pbtxt, "#########0.00"))
                                        Total_Dr = Total_Dr + Format(Pbtxt, "#########0.00")
                                        vbal = vbal - Format(Pbtxt, "#########0.00")
                                        myform.MSHFlexGrid1.set_TextMatrix(ii, 3, "")
                                    Else
                                        myform.MSHFlexGrid1.set_TextMatrix(ii, 3, Format(Pbtxt * -1, "#########0.00"))
                                        Total_Cr = Total_Cr + Format(Pbtxt * -1, "#########0.00")
                                        vbal = vbal + Format(Pbtxt * -1, "#########0.00")
                                        myform.MSHFlexGrid1.set_TextMatrix(ii, 4, "")


                                    End If
                                End If
                                If vbal > 0 Then
                                    myform.MSHFlexGrid1.set_TextMatrix(ii, 5, Format(vbal, "########0.00") & " Dr.")
                                Else
                                    myform.MSHFlexGrid1.set_TextMatrix(ii, 5, Format(vbal * -1, "########0.00") & " Cr.")

                                End If

                                myform.MSHFlexGrid1.set_TextMatrix(ii, 6, Mynewrecordset.Fields("remarks").Value)
                                ii = ii + 1
                            End If

                        End If
                        Mynewrecordset.MoveNext()
                    Loop
                End If

            Next
            ' Credit notes are scanned directly on Rs50 rather than on a clone, so MoveFirst
            ' rewinds it at the start of each day.
            If Rs50.State = 1 Then
                If Rs50.RecordCount > 0 Then
                    Rs50.MoveFirst()

                End If
                Do While Rs50.EOF = False
                    If CDate(Rs50.Fields("creditdate").Value) = DateIncreement Then
                        If PC = 8 Then
                            FOBal = "roundedoff"
                        End If
                        ' The same two-decimal rounding and PC = 8 rule as the trading passes
                        ' decide the amount.
                        Pbtxt = Format(Rs50.Fields(FOBal).Value, "########0.00")
                        If Pbtxt <> 0 Then
                            myform.MSHFlexGrid1.Rows = myform.MSHFlexGrid1.Rows + 1
                            myform.MSHFlexGrid1.set_TextMatrix(ii, 0, Format(DateIncreement, "dd/MM/yyyy"))
                            If Rs110.State = 1 Then Rs110.Close()
                            Rs110 = Nothing
                            Rs110 = New ADODB.Recordset

                            srp = "select * from party where pcode=" & Rs50.Fields("pcode").Value
                            Rs110.Open(srp, pms.G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
                            ' The gross amount follows the name without parentheses here, and the
                            ' number column gets the CDT - prefix with creditno trimmed on both
                            ' sides.
                            myform.MSHFlexGrid1.set_TextMatrix(ii, 1, "By - " & LTrim(RTrim(Rs110.Fields("pname").Value)) & " " & Format(Rs50.Fields("gross").Value, "#########0.00"))
                            myform.MSHFlexGrid1.set_TextMatrix(ii, 2, "CDT - " & LTrim(RTrim(Rs50.Fields("creditno").Value)))
                            If PC = 8 Then

                                ' Credit notes post like purchases: positive amounts go to column
                                ' 3 and raise vbal, negative ones go to column 4 and lower it.
                                If Pbtxt > 0 Then
                                    myform.MSHFlexGrid1.set_TextMatrix(ii, 3, Format(Pbtxt, "#########0.00"))
                                    Total_Cr = Total_Cr + Format(Pbtxt, "##########0.00")
                                    myform.MSHFlexGrid1.set_TextMatrix(ii, 4, "")
                                    vbal = vbal + Format(Pbtxt, "##########0.00")
                                Else
                                    myform.MSHFlexGrid1.set_TextMatrix(ii, 4, Format(Pbtxt * -1, "#########0.00"))
                                    Total_Dr = Total_Dr + Format(Pbtxt * -1, "#########0.00")
                                    myform.MSHFlexGrid1.set_TextMatrix(ii, 3, "")
                                    vbal = vbal - Format(Pbtxt * -1, "#########0.00")


                                End If


                            End If
                            If vbal > 0 Then
                                myform.MSHFlexGrid1.set_TextMatrix(ii, 5, Format(vbal, "########0.00") & " Dr.")
                            Else
                                myform.MSHFlexGrid1.set_TextMatrix(ii, 5, Format(vbal * -1, "########0.00") & " Cr.")

                            End If
                            myform.MSHFlexGrid1.set_TextMatrix(ii, 6, Rs50.Fields("remarks").Value)

                            ii = ii + 1
                        End If
                    End If
                    Rs50.MoveNext()
                Loop
            End If
            ' Debit notes are scanned directly on Rs40 and rewound for each day in the same way.
            If Rs40.State = 1 Then
                If Rs40.RecordCount > 0 Then
                    Rs40.MoveFirst()

                End If
                Do While Rs40.EOF = False
                    If CDate(Rs40.Fields("creditdate").Value) = DateIncreement Then
                        If PC = 8 Then
                            FOBal = "roundedoff"
                        End If
                        Pbtxt = Format(Rs40.Fields(FOBal).Value, "########0.00")
                        If Pbtxt <> 0 Then
                            myform.MSHFlexGrid1.Rows = myform.MSHFlexGrid1.Rows + 1
                            myform.MSHFlexGrid1.set_TextMatrix(ii, 0, Format(DateIncreement, "dd/MM/yyyy"))
                            If Rs110.State = 1 Then Rs110.Close()
                            Rs110 = Nothing
                            Rs110 = New ADODB.Recordset

                            srp = "select * from party where pcode=" & Rs40.Fields("pcode").Value
                            Rs110.Open(srp, pms.G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
                            myform.MSHFlexGrid1.set_TextMatrix(ii, 1, "To - " & LTrim(RTrim(Rs110.Fields("pname").Value)) & " " & Format(Rs40.Fields("gross").Value, "#########0.00"))
                            ' Debit notes are numbered with the DBT- prefix and the trimmed
                            ' creditno.
                            myform.MSHFlexGrid1.set_TextMatrix(ii, 2, "DBT- " & LTrim(RTrim(Rs40.Fields("creditno").Value)))
                            If PC = 8 Then
                                ' Debit notes post like sales: positive amounts go to column 4 and
                                ' lower vbal, negative ones go to column 3 and raise it.
                                If Pbtxt > 0 Then
                                    myform.MSHFlexGrid1.set_TextMatrix(ii, 4, Format(Pbtxt, "##########0.00"))
                                    Total_Dr = Total_Dr + Format(Pbtxt, "#########0.00")
                                    myform.MSHFlexGrid1.set_TextMatrix(ii, 3, "")
                                    vbal = vbal - Format(Pbtxt, "#########0.00")
                                Else
                                    myform.MSHFlexGrid1.set_TextMatrix(ii, 3, Format(Pbtxt * -1, "#########0.00"))
                                    Total_Cr = Total_Cr + Format(Pbtxt * -1, "#########0.00")
                                    myform.MSHFlexGrid1.set_TextMatrix(ii, 4, "")

                                    vbal = vbal + Format(Pbtxt * -1, "#########0.00")


                                End If
                            End If
                            If vbal > 0 Then
                                myform.MSHFlexGrid1.set_TextMatrix(ii, 5, Format(vbal, "########0.00") & " Dr.")
                            Else
                                myform.MSHFlexGrid1.set_TextMatrix(ii, 5, Format(vbal * -1, "########0.00") & " Cr.")

                            End If
                            myform.MSHFlexGrid1.set_TextMatrix(ii, 6, Rs40.Fields("remarks").Value)
                            ii = ii + 1
                        End If
                    End If

                    Rs40.MoveNext()

                Loop
            End If

            If Mynewrecordset.State = 1 Then Mynewrecordset.Close()
            T_No = " "
            RTR_No = " "
            Sourcereportword = " "
            ' Five passes over voucher-style detail tables: money, journal, voucher, footer and
            ' mjournal. T_No names the detail table for the contra-party query, Sourcereportword
            ' names the header table read for the narration, and RTR_No is the number prefix.
            For i = 1 To 5

                If i = 1 Then

                    Mynewrecordset = Rs1.Clone(LockTypeEnum.adLockUnspecified)
                    ' Rs160 holds a clone of the matching header table for the money, journal and
                    ' voucher passes and is closed for the footer and mjournal passes.
                    Rs160 = Rs120.Clone(LockTypeEnum.adLockUnspecified)
                    T_No = "moneydetail"
                    Sourcereportword = "Money"

                    RTR_No = "MRT-"
                ElseIf i = 2 Then
                    Mynewrecordset = Rs3.Clone(LockTypeEnum.adLockUnspecified)
                    Rs160 = Rs140.Clone(LockTypeEnum.adLockUnspecified)
                    T_No = "journaldetail"
                    Sourcereportword = "Journal"
                    RTR_No = "JRL-"
                ElseIf i = 3 Then
                    Mynewrecordset = Rs2.Clone(LockTypeEnum.adLockUnspecified)
                    Rs160 = Rs130.Clone(LockTypeEnum.adLockUnspecified)
                    T_No = "voucherdetail"
                    Sourcereportword = "Voucher"
                    RTR_No = "VHR-"

                ElseIf i = 4 Then
                    ' Footer lines have no header table and carry their own type prefix and
                    ' remarks, so Sourcereportword and RTR_No are empty.
                    Mynewrecordset = Rs150.Clone(LockTypeEnum.adLockUnspecified)
                    If Rs160.State = 1 Then Rs160.Close()
                    T_No = "footerdetail"
                    Sourcereportword = ""
                    RTR_No = ""

                ElseIf i = 5 Then
                    Mynewrecordset = Rs60.Clone(LockTypeEnum.adLockUnspecified)
                    If Rs160.State = 1 Then Rs160.Close()
                    T_No = "mjournaldetail"
                    Sourcereportword = "Mjournal"
                    ' mjournal numbers are shown without a prefix.
                    RTR_No = ""
                End If
                If Mynewrecordset.State = 1 Then
                    If Mynewrecordset.RecordCount > 0 Then
                        Mynewrecordset.MoveFirst()

                    End If
                    Do While Mynewrecordset.EOF = False

                        ' Rows are matched on mdate against the current day, as in the trading
                        ' passes.
                        If CDate(Mynewrecordset.Fields("mdate").Value) = DateIncreement Then

                            ' The detail recordsets hold every line of each matching entry, so
                            ' only lines posted to PC produce grid rows; the rest serve as contra
                            ' parties. These passes post amounts for any PC, not just 8.
                            If Mynewrecordset.Fields("pcode").Value = PC Then

                                myform.MSHFlexGrid1.Rows = myform.MSHFlexGrid1.Rows + 1
                                myform.MSHFlexGrid1.set_TextMatrix(ii, 0, Format(DateIncreement, "dd/MM/yyyy"))


                                ' Non-footer rows show the pass prefix plus mno, e.g. JRL-7.
                                If i <> 4 Then
                                    myform.MSHFlexGrid1.set_TextMatrix(ii, 2, RTR_No & LTrim(Mynewrecordset.Fields("mno").Value))
                                Else
                                    ' Footer rows show their type field, a dash and mno instead of
                                    ' a fixed prefix.
                                    myform.MSHFlexGrid1.set_TextMatrix(ii, 2, Mynewrecordset.Fields("type").Value & "-" & LTrim(Mynewrecordset.Fields("mno").Value))
                                End If

                                ' tt1 keeps the entry number so the other lines of the same entry
                                ' can be found.
                                tt1 = LTrim(Mynewrecordset.Fields("mno").Value)
                                ' acctype is compared case-insensitively; a line that is neither
                                ' DR nor CR still gets a row and a balance but no amount.
                                If UCase(Mynewrecordset.Fields("acctype").Value) = "DR" Then
                                    If i <> 4 Then
                                        If Rs4.State = 1 Then Rs4.Close()
                                        Rs4 = Nothing
                                        Rs4 = New ADODB.Recordset
                                        ' For a DR line the contra party comes from the CR lines
                                        ' of the same mno, joined to party for the name. Doubling
                                        ' quotes keeps mno a valid SQL string literal. Ordering by
                                        ' autoinc means the first contra line is the one shown.
                                        Rs4.Open("select " & T_No & ".pcode,party.pname as p2str from  " & T_No & " inner join party on " & T_No & ".pcode = party.pcode where mno ='" & Replace(LTrim(tt1), "'", "''") & "' and ucase(acctype) = 'CR' order by autoinc ", pms.G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
                                    Else
                                        If Rs4.State = 1 Then Rs4.Close()
                                        Rs4 = Nothing
                                        Rs4 = New ADODB.Recordset
                                        ' Footer lines hold the party in partycode and are matched
                                        ' on the same DR side rather than the opposite side.
                                        Rs4.Open("select " & T_No & ".partycode,party.pname as p2str from  " & T_No & " inner join party on " & T_No & ".partycode = party.pcode where mno ='" & Replace(LTrim(tt1), "'", "''") & "' and ucase(acctype) = 'DR' order by autoinc ", pms.G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
                                    End If
                                    ' A DR line reads To the contra party, and its dramount goes
                                    ' to column 3 and raises vbal; e.g. dramount 500 on a 100.00
                                    ' Dr. balance gives 600.00 Dr.
                                    myform.MSHFlexGrid1.set_TextMatrix(ii, 1, "To " & Rs4.Fields("p2str").Value)
                                    myform.MSHFlexGrid1.set_TextMatrix(ii, 4, "")
                                    ' It is added to Total_Cr because that total sums column 3.
                                    Total_Cr = Total_Cr + Format(Mynewrecordset.Fields("dramount").Value, "#########0.00")
                                    myform.MSHFlexGrid1.set_TextMatrix(ii, 3, Format(Mynewrecordset.Fields("dramount").Value, "########0.00"))
                                    vbal = vbal + Format(Mynewrecordset.Fields("dramount").Value, "#########0.00")

                                ElseIf UCase(Mynewrecordset.Fields("acctype").Value) = "CR" Then
                                    If i <> 4 Then
                                        If Rs4.State = 1 Then Rs4.Close()
                                        Rs4 = Nothing
                                        Rs4 = New ADODB.Recordset
                                        ' For a CR line the contra party comes from the DR lines
                                        ' of the same mno; footer lines again match their own side
                                        ' through partycode.
                                        Rs4.Open("Select " & T_No & ".pcode, party.pname as p2str from " & " " & T_No & " inner join party on " & T_No & ".pcode = party.pcode where mno ='" & Replace(LTrim(tt1), "'", "''") & "' and ucase(acctype) = 'DR' order by autoinc ", pms.G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
                                    Else
                                        If Rs4.State = 1 Then Rs4.Close()
                                        Rs4 = Nothing
                                        Rs4 = New ADODB.Recordset
                                        Rs4.Open("select " & T_No & ".partycode,party.pname as p2str from  " & T_No & " inner join party on " & T_No & ".partycode = party.pcode where mno ='" & Replace(LTrim(tt1), "'", "''") & "' and ucase(acctype) = 'CR' order by autoinc ", pms.G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
                                    End If
                                    ' A CR line reads By the contra party, and its cramount goes
                                    ' to column 4 and lowers vbal; e.g. 300 on 100.00 Dr. leaves
                                    ' 200.00 Cr.
                                    myform.MSHFlexGrid1.set_TextMatrix(ii, 1, "By " & Rs4.Fields("p2str").Value)
                                    myform.MSHFlexGrid1.set_TextMatrix(ii, 4, Format(Mynewrecordset.Fields("cramount").Value, "########0.00"))
                                    ' It is added to Total_Dr because that total sums column 4.
                                    Total_Dr = Total_Dr + Format(Mynewrecordset.Fields("cramount").Value, "#########0.00")


                                    myform.MSHFlexGrid1.set_TextMatrix(ii, 3, "")
                                    vbal = vbal - Format(Mynewrecordset.Fields("cramount").Value, "#########0.00")

                                End If
                                ' The running balance after this line uses the same Dr./Cr. suffix
                                ' rule as the trading rows.
                                If vbal > 0 Then
                                    myform.MSHFlexGrid1.set_TextMatrix(ii, 5, Format(vbal, "########0.00") & " Dr.")
                                Else
                                    myform.MSHFlexGrid1.set_TextMatrix(ii, 5, Format(vbal * -1, "########0.00") & " Cr.")

                                End If

                                If i <> 4 Then
                                    If Mynewrecordset1.State = 1 Then Mynewrecordset1.Close()
                                    Mynewrecordset1 = Nothing
                                    Mynewrecordset1 = New ADODB.Recordset
                                    ' Reads the header row with the same mno from the table named
                                    ' in Sourcereportword; when one is found, its narration fills
                                    ' column 6.
                                    Mynewrecordset1.Open("select " & Sourcereportword & ".* from  " & Sourcereportword & " where mno='" & Replace(LTrim(Mynewrecordset.Fields("mno").Value), "'", "''") & "'", pms.G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
                                    If Mynewrecordset1.RecordCount > 0 Then
                                        myform.MSHFlexGrid1.set_TextMatrix(ii, 6, Mynewrecordset1.Fields("narration").Value)

                                        If Rs160.Fields("mop").Value <> "C" Then
                                            myform.MSHFlexGrid1.set_TextMatrix(ii, 8, "No. " & LTrim(RTrim(Mynewrecordset1.Fields("mopno").Value)) & " Dt." & Format(Mynewrecordset1.Fields("mopdate").Value, "dd/MM/yy") & ", " & LTrim(RTrim(Mynewrecordset1.Fields("moppay").Value)) & ", " & LTrim(RTrim(Mynewrecordset1.Fields("mopbank").Value)) & " C. Dt." & Format(Mynewrecordset1.Fields("cleardate").Value, "dd/MM/yy"))
                                        End If
                                    End If
                                Else
                                    ' Footer rows take the narration from their own remarks field.
                                    myform.MSHFlexGrid1.set_TextMatrix(ii, 6, Mynewrecordset.Fields("remarks").Value)
                                End If

                                ii = ii + 1

                            End If
                        End If
                        Mynewrecordset.MoveNext()
                    Loop
                End If

            Next


            ' Advances one calendar day; the loop ends once the day passes pms.cdt2.
            DateIncreement = DateIncreement.AddDays(1)

        Loop
        ii = ii + 2
        ' One more row is added for the totals, so it sits after the blank row that already trails
        ' the last posting.
        myform.MSHFlexGrid1.Rows = myform.MSHFlexGrid1.Rows + 1

        ' ii is reset to the last row, replacing the earlier increment. With n postings Rows ends
        ' at n + 4, the totals go in row n + 3 and row n + 2 stays blank; with none, totals land
        ' in row 3.
        ii = myform.MSHFlexGrid1.Rows - 1
        ' CellBackColor paints the cell at the current Row and Col, so each is set before the
        ' colour; the blank row above the totals gets a blue cell in column 0.
        myform.MSHFlexGrid1.Row = ii - 1
        myform.MSHFlexGrid1.Col = 0
        myform.MSHFlexGrid1.CellBackColor = Color.Blue
        myform.MSHFlexGrid1.Row = ii
        myform.MSHFlexGrid1.Col = 1
        myform.MSHFlexGrid1.CellBackColor = Color.Yellow
        ' The totals label and each total cell are shaded yellow.
        myform.MSHFlexGrid1.set_TextMatrix(ii, 1, "Total : ")
        myform.MSHFlexGrid1.Row = ii
        myform.MSHFlexGrid1.Col = 4
        myform.MSHFlexGrid1.CellBackColor = Color.Yellow
        ' Total_Dr goes under Credit Amt. and Total_Cr under Debit Amt., matching the columns each
        ' was summed from.
        myform.MSHFlexGrid1.set_TextMatrix(ii, 4, Format(Total_Dr, "########0.00"))
        myform.MSHFlexGrid1.Row = ii
        myform.MSHFlexGrid1.Col = 3
        myform.MSHFlexGrid1.CellBackColor = Color.Yellow
        myform.MSHFlexGrid1.set_TextMatrix(ii, 3, Format(Total_Cr, "########0.00"))
        myform.MSHFlexGrid1.Row = ii
        myform.MSHFlexGrid1.Col = 5
        myform.MSHFlexGrid1.CellBackColor = Color.Yellow
        ' The closing balance uses the same suffix rule, so zero prints as 0.00 Cr.
        If vbal > 0 Then
            myform.MSHFlexGrid1.set_TextMatrix(ii, 5, Format(vbal, "########0.00") & " Dr.")
        Else
            myform.MSHFlexGrid1.set_TextMatrix(ii, 5, Format(vbal * -1, "########0.00") & " Cr.")

        End If

        ' The form is shown only after every row is filled.
        myform.Show()

        ' The log entry records the form caption, the first 200 characters of the ledger title
        ' built above and the current operator from pms.LoginOperator.
        Call PmsUtl.WriteUserlog(myform.Text, Mid(myform.Label3.Text, 1, 200), LogRemarks, pms.LoginOperator, "", "", "", "", Nothing, 1, 0)

    End Sub

End Module
