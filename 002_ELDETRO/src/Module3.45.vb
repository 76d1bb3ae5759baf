' Builds a group-wise trial balance for a chosen date range and shows it in the Extra1 grid, then
' copies it into temp tables for printing. Each account group from groupaccount is walked in name
' order. For each party in a group, the code works out a signed opening balance, adds debit and
' credit movements summed from the sales, purchase, note and voucher detail tables, and derives a
' closing balance. All amounts follow one sign rule: a positive balance is debit and a negative
' one is credit, so every debit source adds and every credit source subtracts. Group header rows,
' a balancing "Diff. In Trial" row and an "As on" grand-total row are written, temp3 (and temp1
' for drill-down) are refilled, and TrailBalanceAllWithGroupPrint is called last.
Option Strict Off
Option Explicit On

Imports ADODB

Partial Module Module3

    ''' <summary>
    ''' Takes no arguments and returns nothing; every input comes from module state (cdt1, cdt2, the
    ''' Mytable recordsets, flags such as drun and ksl) and from the selection form that is shown
    ''' here. Every output lands in Extra1's grid and in the temp1 and temp3 tables. The method ends
    ''' early, having built nothing, when the date dialog returns 5, when the selection form is not
    ''' confirmed, when the form's grid has no data rows, or when groupaccount is empty.
    ''' </summary>
    Public Sub AR_TrailBalanceAllWithGroupPrint()
        ' With this handler, any failing statement (a bad SQL string, a missing field, a failed
        ' conversion) is skipped and execution moves to the next statement. This is why each sum
        ' is read only after checking State = 1, RecordCount and IsDBNull: a failed Open leaves
        ' the recordset closed, so its amount is simply not added.
        On Error Resume Next
        ' These untyped Object locals are late-bound under Option Strict Off, so they can hold a
        ' number at one point and a formatted string at another. Arithmetic on them converts at
        ' run time; for example, a total grows by Format(...) text further down.
        Dim a, b, c As Object
        Dim colnames, colaligns, colwidths As Object
        Dim stkstatus, purchasewivat, gr As Object
        Dim rw As Object
        Dim pc, drill As Object
        Dim j, k As Object
        ' Report-wide running totals that feed the final "As on" row: scd is the closing debit
        ' column, trr the closing credit, tscram the debit movement, taro the credit movement,
        ' cldt1 the opening debit and cldt the opening credit. opdbsale and opcrsale split the
        ' signed opening balances by sign.
        Dim trr, scd, tscram, taro, opdbsale, opcrsale, cldt1, cldt As Object
        Dim gcode, groupname As Object
        ' Per-group totals, reset at the start of each group. They decide whether a group gets a
        ' header and a spacer row once all its parties have been processed.
        Dim grpcr, grpdr, grpcldr, grpclcr, grpop, grpopdr, grpopcr, getheadflg As Object
        Dim openingdr, openingcr, day, str1, accounttype, drun As Object
        Dim returnval, eaa, ksl, ttt, getpname As Object
        Dim opstktotal, stkval1, stkval2, stkval3 As Object
        Dim returnmonilamt, retmon, hk, ret As Object

        ' One connection is used for every query, the temp-table deletes and the inserts in this
        ' run, so the temp tables the print step reads are written through this same connection.
        Dim constr As New ADODB.Connection
        constr.Open(ADOStrcnn, "", "", -1)
        Dim frmcaption As String = String.Empty
        Dim ssql As String = String.Empty
        Dim partycondition As String = String.Empty
        Extra1Clear()
        ' Per-party accumulators, reset for each party. dramt collects debit movement, cramt
        ' collects credit movement, and balance starts as the signed opening balance and moves by
        ' every amount added to either side.
        Dim cramt, dramt, balance As Double
        ' tgtot follows every movement with the same sign as balance (debits added, credits
        ' subtracted) across all parties and groups in the run.
        Dim tgtot As Double = 0
        Dim fdate, tdate As Date
        ' Start of the accounting year. It is the lower bound of the opening-balance period for
        ' the tax, round-off, discount and freight accounts, whose openings run from here to the
        ' day before the report's start date.
        Dim yearfrom As Date = Mytable1000.Fields("yearfrom").Value
        Dim rs As Integer

        ' The recordsets are created once and reused for every party. Each one is closed if it is
        ' open before it is reopened, because ADO rejects Open on a recordset that is already
        ' open.
        Dim rsp1 As New ADODB.Recordset
        Dim rssale As New ADODB.Recordset
        Dim rs1 As New ADODB.Recordset
        Dim rs4 As New ADODB.Recordset
        Dim rs6 As New ADODB.Recordset
        Dim rs2 As New ADODB.Recordset
        Dim rsidp2 As New ADODB.Recordset
        Dim rsidp7 As New ADODB.Recordset
        Dim rsidp6 As New ADODB.Recordset
        Dim rsidp5 As New ADODB.Recordset
        Dim rsidp4 As New ADODB.Recordset
        Dim rsidp3 As New ADODB.Recordset
        Dim rsidp1 As New ADODB.Recordset
        Dim rsp As New ADODB.Recordset
        Dim rs3 As New ADODB.Recordset
        Dim rs5 As New ADODB.Recordset
        Dim rsaccount1 As New ADODB.Recordset
        Dim rsd As New ADODB.Recordset
        Dim rsaccount2 As New ADODB.Recordset
        Dim rsaccount3 As New ADODB.Recordset
        Dim rsidp As New ADODB.Recordset
        Dim rstransin As New ADODB.Recordset
        Dim rscredit As New ADODB.Recordset
        Dim rss As New ADODB.Recordset
        Dim rss2 As New ADODB.Recordset
        Dim rsdebit As New ADODB.Recordset
        Dim rss1 As New ADODB.Recordset
        ' Column headings are stored from index 1 to 9. The heading loop reads indexes 1 to 10, so
        ' grid column 9 gets the empty tenth entry as its heading.
        Dim headarr(20) As String
        Dim pcd As Integer
        Dim rsheadcheck As New ADODB.Recordset

        ' The company row gives the default report range. yearfrom and yearto are loaded into cdt1
        ' and cdt2, module-level dates that every later query and balance call reads.
        ssql = "SELECT yearfrom, yearto,prefix From company"
        rsheadcheck.Open(ssql, constr, CursorTypeEnum.adOpenDynamic)
        cdt1 = CDate(rsheadcheck.Fields("yearfrom").Value)
        cdt1.AddDays(-1)
        cdt2 = CDate(rsheadcheck.Fields("yearto").Value)
        cdt2.AddDays(+1)
        rsheadcheck.Close()

        'DATE RANGE
        If UseReportDateUniv = False Then
            ' When the universal report date setting is off, the date-range dialog is always
            ' shown. A return value of 5 abandons the report before the grid or the temp tables
            ' are touched.
            If Get_Dialog(0, 0, 0, 0, "report.date-range", "") = 5 Then
                Exit Sub
            End If
        Else
            ' When the universal setting is on, the dialog is shown only if either bound is not a
            ' date or equals "12:00:00 AM". Under Option Strict Off that string converts to
            ' midnight of the minimum date, which is the value of a Date that was never assigned.
            If Not IsDate(cdt1) Or cdt1 = "12:00:00 AM" Or (Not IsDate(cdt2) Or cdt2 = "12:00:00 AM") Then
                If Get_Dialog(0, 0, 0, 0, "report.date-range", "") = 5 Then
                    Exit Sub
                End If
            End If
        End If

        ' Month-first text copies of the range, passed only to the opening-stock routine below;
        ' the SQL filters build their own date literals from cdt1 and cdt2.
        a = Format(cdt1, "MM/dd/yyyy")
        b = Format(cdt2, "MM/dd/yyyy")

        ' Table of account-head names and their levels, checked against each group name when
        ' deciding whether party rows are written. Only indexes 0 to hcounter - 2 are scanned.
        Dim headaccarr(100) As String
        Dim headaccarrlevel(100) As Integer

        c = 0
        ssql = "select groupaccount.groupname,groupaccount.groupaccno from groupaccount order by groupaccount.groupname"
        colnames = "Group Name, Group No"
        colaligns = "1,1"
        colwidths = "3000,1000"
        frmcaption = "Select Group OR Drilldown Wise Rpt"
        ' Shows the selection form loaded with the group list and the "Only Transaction" and "Show
        ' Drill Down" options, then hands the chosen connection and captions to it. Everything
        ' after this point reads back the state of SK_FrmCusparty, so this call must finish before
        ' those controls are inspected.
        Sk_ModCusparty.Sk_LoadCusparty(ssql, 0, colnames, colwidths, colaligns, 1, constr, 0, "", "Only Transaction", "Show Drill Down", 1, "", "3000", "1", 2, constr, Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, "", 0, 0, 0, 0, 0, 0, 0, False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", Nothing, Nothing, Nothing, Nothing, frmcaption, "")

        Dim hcounter As Integer

        ' The report is built only when the form's cbCheckReject box is checked; otherwise the
        ' method ends with nothing produced.
        If SK_FrmCusparty.cbCheckReject.Checked = True Then
            ' A grid holding only its header row means there are no groups to choose from, so the
            ' method stops.
            If SK_FrmCusparty.MSHFlexGrid1.Rows = 1 Then
                Exit Sub
            End If

            ' Mode flags start at 0 here. stkstatus gates the stock-account output path,
            ' purchasewivat picks which purchase total formula is used, and gr records whether any
            ' row was ticked.
            stkstatus = 0
            purchasewivat = 0
            gr = 0
            ' Builds partycondition as a comma-separated list of column-3 values from rows whose
            ' column 1 holds 1. For example, ticked rows holding 12 and 30 give "12,30"; the first
            ' value is stored without a leading comma.
            For rw = 1 To SK_FrmCusparty.MSHFlexGrid1.Rows - 1
                If SK_FrmCusparty.MSHFlexGrid1.TextMatrix(rw, 1) = 1 Then
                    If partycondition = "" Then
                        partycondition = SK_FrmCusparty.MSHFlexGrid1.TextMatrix(rw, 3)
                    Else
                        partycondition = partycondition & "," & SK_FrmCusparty.MSHFlexGrid1.TextMatrix(rw, 3)
                    End If
                    gr = 1
                End If
            Next

            ' When no row was ticked, every row's column-3 value goes into the list, so an empty
            ' selection means all groups.
            If gr = 0 Then
                For rw = 1 To SK_FrmCusparty.MSHFlexGrid1.Rows - 1
                    If partycondition = "" Then
                        partycondition = SK_FrmCusparty.MSHFlexGrid1.TextMatrix(rw, 3)
                    Else
                        partycondition = partycondition & "," & SK_FrmCusparty.MSHFlexGrid1.TextMatrix(rw, 3)
                    End If
                Next
            End If

            ' Check1 controls zero filtering. pc = 1 hides parties and groups whose amounts are
            ' all zero; pc = 0 shows them anyway, because every visibility test below ends with
            ' "Or pc = 0".
            If SK_FrmCusparty.Check1.Checked = True Then
                pc = 1
            Else
                pc = 0
            End If

            ' The drill-down choice is read from cell (1,1) of the form's second grid. A value of
            ' 1 sends the export through the ledger-detail path near the end.
            If SK_FrmCusparty.MSHFlexGrid2.TextMatrix(1, 1) = 1 Then
                drill = 1
            Else
                drill = 0
            End If

            ' Three rows leave row 0 for headings and row 1 blank, so the first data row is 2,
            ' matching j = 2 below. Ten columns hold the nine visible report columns plus column
            ' 9, which carries the party code on the stock path for the export.
            Extra1.MSHFlexGrid1.Rows = 3
            Extra1.MSHFlexGrid1.Cols = 10
            Extra1.Text = "Trial Balance Group Wise"
            ' The caption shows the range in day-first two-digit-year form, whatever format the
            ' dialog used.
            Extra1.Label3.Text = "Trial Balance Group Wise" & " " & "From : " & Format(cdt1, "dd/MM/yy") & " To " & Format(cdt2, "dd/MM/yy")
            j = 1
            headarr(j) = "Pcode"
            j = j + 1
            headarr(j) = "Name"
            j = j + 1
            headarr(j) = "HQtr"
            j = j + 1
            headarr(j) = "Op. Dr"
            j = j + 1
            headarr(j) = "Op. Cr"
            j = j + 1
            headarr(j) = "Debit"
            j = j + 1
            headarr(j) = "Credit"
            j = j + 1
            headarr(j) = "Cl.Bl. Dr"
            j = j + 1
            headarr(j) = "Cl.Bl. Cr"

            For k = 0 To 9
                Extra1.MSHFlexGrid1.TextMatrix(0, k) = headarr(k + 1)
            Next
            ' Widths are set only for columns 0 to 8. Column 9 keeps the grid's default width.
            Extra1.MSHFlexGrid1.ColWidth(0) = 900
            Extra1.MSHFlexGrid1.ColWidth(1) = 3000
            Extra1.MSHFlexGrid1.ColWidth(2) = 2000
            Extra1.MSHFlexGrid1.ColWidth(3) = 1500
            Extra1.MSHFlexGrid1.ColWidth(4) = 1500
            Extra1.MSHFlexGrid1.ColWidth(5) = 1500
            Extra1.MSHFlexGrid1.ColWidth(6) = 1500
            Extra1.MSHFlexGrid1.ColWidth(7) = 1500
            Extra1.MSHFlexGrid1.ColWidth(8) = 1500
            ' Text columns (code, name, HQtr) get alignment value 1 and the six amount columns get
            ' value 7. The fixed header row receives the same values below, so headings line up
            ' with their data.
            Extra1.MSHFlexGrid1.ColAlignment(0) = 1
            Extra1.MSHFlexGrid1.ColAlignment(1) = 1
            Extra1.MSHFlexGrid1.ColAlignment(2) = 1
            Extra1.MSHFlexGrid1.ColAlignment(3) = 7
            Extra1.MSHFlexGrid1.ColAlignment(4) = 7
            Extra1.MSHFlexGrid1.ColAlignment(5) = 7
            Extra1.MSHFlexGrid1.ColAlignment(6) = 7
            Extra1.MSHFlexGrid1.ColAlignment(7) = 7
            Extra1.MSHFlexGrid1.ColAlignment(8) = 7

            Extra1.MSHFlexGrid1.ColAlignmentFixed(0) = 1
            Extra1.MSHFlexGrid1.ColAlignmentFixed(1) = 1
            Extra1.MSHFlexGrid1.ColAlignmentFixed(2) = 1
            Extra1.MSHFlexGrid1.ColAlignmentFixed(3) = 7
            Extra1.MSHFlexGrid1.ColAlignmentFixed(4) = 7
            Extra1.MSHFlexGrid1.ColAlignmentFixed(5) = 7
            Extra1.MSHFlexGrid1.ColAlignmentFixed(6) = 7
            Extra1.MSHFlexGrid1.ColAlignmentFixed(7) = 7
            Extra1.MSHFlexGrid1.ColAlignmentFixed(8) = 7

            ' j is the index of the next grid row to write. Every row written below increments
            ' both j and Rows, keeping Rows one ahead of the last written row.
            j = 2
            trr = 0
            scd = 0
            tscram = 0
            taro = 0
            opdbsale = 0
            opcrsale = 0
            cldt1 = 0
            cldt = 0

            If rsd.State = 1 Then rsd.Close()
            ' A static cursor is used so that RecordCount is available for the empty check and
            ' MoveFirst can rewind after counting.
            rsd.Open("select groupaccount.* from  groupaccount  order by groupname", constr, CursorTypeEnum.adOpenStatic)
            c = 0

            ' c ends up as the number of groups. If groupaccount is empty the method stops here,
            ' before any party query runs, leaving only the grid headings.
            If rsd.RecordCount > 0 Then
                rsd.MoveFirst()
                Do While rsd.EOF = False
                    c = c + 1
                    rsd.MoveNext()
                Loop
                If rsd.RecordCount > 0 Then
                    rsd.MoveFirst()
                End If
            Else
                Exit Sub
            End If

            ' Outer loop over groups in name order. Each pass processes every party of that group
            ' and then decides on the group's header and spacer rows.
            Do While rsd.EOF = False
                gcode = rsd.Fields("groupaccno").Value
                groupname = rsd.Fields("groupname").Value

                ' Parties belong to a group when their accounttype equals the group number. Str
                ' puts a leading space before a non-negative number, and LTrim removes it before
                ' the value goes into the SQL. Parties are listed by name.
                ssql = "select party.* from  party where accounttype = " & LTrim(Str(gcode)) & " order by pname"
                If rsaccount1.State = 1 Then rsaccount1.Close()
                rsaccount1.Open(ssql, constr, CursorTypeEnum.adOpenStatic)
                ' flag = 1 means this group's yellow header row has not been written yet. The
                ' first visible party, or the group footer check, writes it and sets flag to 2, so
                ' the header appears at most once per group.
                flag = 1

                ' getheadflg is reset per group here and again per party on the non-stock path, so
                ' after the party loop it holds the value from the last party processed.
                grpcr = 0
                grpdr = 0
                grpcldr = 0
                grpclcr = 0
                grpop = 0
                grpopdr = 0
                grpopcr = 0
                getheadflg = 0

                ' With no parties, EOF is already true and the inner loop is skipped, leaving all
                ' group totals at zero.
                If rsaccount1.RecordCount > 0 Then
                    rsaccount1.MoveFirst()
                End If

                Do While rsaccount1.EOF = False
                    ' day = 0 means the money, voucher, journal and footer detail sums will be
                    ' applied for this party. The round-off, discount, freight and tax branches
                    ' set it to 1 to suppress them.
                    openingdr = 0
                    openingcr = 0
                    cramt = 0
                    dramt = 0
                    balance = 0
                    day = 0

                    ' pcode drives everything for this party: which opening-balance routine runs,
                    ' which control-account branch applies, and the filter on every per-party
                    ' query.
                    pcd = rsaccount1.Fields("pcode").Value

                    ssql = "select * from party where pcode=" & pcd
                    If rsaccount2.State = 1 Then rsaccount2.Close()
                    rsaccount2.Open(ssql, constr, CursorTypeEnum.adOpenStatic)
                    str1 = " "

                    If rsaccount2.RecordCount > 0 Then
                        ' Looks up the party's district for the HQtr column. If no district row
                        ' matches, str1 stays a single space, so the column is never left holding
                        ' the previous party's value.
                        ssql = "select * from district where districtno=" & rsaccount2.Fields("partydistrict").Value
                        If rsaccount3.State = 1 Then rsaccount3.Close()
                        rsaccount3.Open(ssql, constr, CursorTypeEnum.adOpenStatic)
                        If rsaccount3.RecordCount > 0 Then
                            str1 = rsaccount3.Fields("districtname").Value
                        Else
                            str1 = " "
                        End If
                        ' The account type is taken from Mytable3's current row. It selects the
                        ' tax path both for the opening balance here and for the period movement
                        ' further down.
                        accounttype = Mytable3.Fields("accounttype").Value
                        ' The opening balance is chosen in this order: tax account type 20 first,
                        ' then pcodes 8, 9, 10 and 4, then the general ReturnBalance. Because the
                        ' type is tested first, an account of type 20 uses the tax routine
                        ' whatever its pcode. The specific routines cover yearfrom up to the day
                        ' before cdt1.
                        If accounttype = 20 Then
                            balance = ReturnTaxBalance(pcd, yearfrom, cdt1.AddDays(-1), Nothing, Nothing)
                        ElseIf pcd = 8 Then
                            balance = ReturnRoundBalance(pcd, yearfrom, cdt1.AddDays(-1), Nothing, Nothing)
                        ElseIf pcd = 9 Then
                            balance = ReturnDiscountBalance(pcd, yearfrom, cdt1.AddDays(-1), Nothing, Nothing)
                        ElseIf pcd = 10 Then
                            balance = ReturnFreightBalance(pcd, yearfrom, cdt1.AddDays(-1), Nothing, Nothing)
                        ElseIf pcd = 4 Then
                            ' Stock opening for pcode 4 applies only when stkstatus is 1;
                            ' otherwise the opening is 0. When drun is 1, the first
                            ' "|PMS|"-separated field of the stock routine's result is used. When
                            ' drun is 0, a non-zero stored opstockvalue is used instead.
                            If stkstatus = 1 Then
                                If drun = 1 Then
                                    returnval = ReturnOpeningclosingstock(opstktotal, a, b, stkval1, stkval2, stkval3)
                                    eaa = Split(returnval, "|PMS|")
                                    balance = Val(eaa(0))
                                End If
                                If GetParameterDataTable("opstockvalue", False, 0) <> 0 And drun = 0 Then
                                    balance = GetParameterDataTable("opstockvalue", False, 0)
                                End If

                                ' The user is always asked to confirm or replace the stock
                                ' opening, with the computed value offered as the default,
                                ' formatted to two decimals. The entered value becomes the
                                ' balance.
                                balance = InputBox("Enter Opening Stock Value", , Format(Val(balance), "#########0.00"))

                                ' When ksl is 1 and the entered value differs from the stored
                                ' parameter, it is written back to Mytable328's opstockvalue, so
                                ' the next run offers it as the default.
                                If ksl = 1 Then
                                    If Not Val(GetParameterDataTable("opstockvalue", False, 0)) = balance Then
                                        Mytable328.Edit()
                                        Mytable328.Fields("opstockvalue").Value = balance
                                        Mytable328.Update()
                                    End If
                                End If
                            Else
                                balance = 0
                            End If
                        Else
                            ' All other accounts use ReturnBalance with the start date cdt1. Its
                            ' result is treated as signed, positive meaning debit.
                            balance = ReturnBalance(pcd, cdt1, 1, 1, Nothing, Nothing)
                        End If

                        ' ttt keeps the signed opening for the group and report opening totals,
                        ' while openingdr and openingcr hold its magnitude on one side. For
                        ' example, -250 gives openingcr 250 and openingdr 0; 0 lands in openingdr
                        ' as 0.
                        ttt = balance
                        If balance >= 0 Then
                            openingdr = balance
                        Else
                            openingcr = balance * -1
                        End If
                        getpname = Mytable3.Fields("pname").Value
                    Else
                        ' If the party row cannot be re-read, a message is shown and the opening
                        ' stays 0. The movement queries below still run for this pcode.
                        MsgBox("party Not Found")
                    End If

                    ' Control accounts identified by fixed pcodes receive whole-table totals for
                    ' the range, not filtered by party. pcode 2 gets purchases and transfers-in as
                    ' debit, 7 gets credit notes as debit, 3 gets retail, wholesale and
                    ' transfer-out sales as credit, and 6 gets debit notes as credit.
                    If pcd = 2 Then
                        If purchasewivat = 1 Then
                            If rsidp.State = 1 Then rsidp.Close()
                            ' Date literals are cut from the text form of cdt1 and cdt2 by
                            ' position: characters 4-5, then 1-2, then 7-10. A date rendered as
                            ' dd/MM/yyyy therefore becomes #MM-dd-yyyy#, and BETWEEN includes both
                            ' ends. The same pattern is used in every query below, so they all
                            ' depend on that rendering.
                            rsidp.Open("select sum(purchase.invamt) as puractot from  purchase where sdate between #" & Mid(cdt1, 4, 2) & "-" & Mid(cdt1, 1, 2) & "-" & Mid(cdt1, 7, 4) & "# and #" & Mid(cdt2, 4, 2) & "-" & Mid(cdt2, 1, 2) & "-" & Mid(cdt2, 7, 4) & "#", constr, CursorTypeEnum.adOpenStatic)
                        Else
                            If rsidp.State = 1 Then rsidp.Close()
                            ' When purchasewivat is 0, the purchase figure is total plus excise
                            ' plus kot amount less product discount, instead of the invoice amount
                            ' used when it is 1.
                            rsidp.Open("select sum(purchase.total+purchase.exciseamt+purchase.kotamt-purchase.proddis) as puractot from  purchase where sdate between #" & Mid(cdt1, 4, 2) & "-" & Mid(cdt1, 1, 2) & "-" & Mid(cdt1, 7, 4) & "# and #" & Mid(cdt2, 4, 2) & "-" & Mid(cdt2, 1, 2) & "-" & Mid(cdt2, 7, 4) & "#", constr, CursorTypeEnum.adOpenStatic)
                        End If

                        If Not IsDBNull(rsidp.Fields("puractot").Value) Then
                            dramt = dramt + Val(rsidp.Fields("puractot").Value)
                            balance = balance + Val(rsidp.Fields("puractot").Value)
                            tgtot = tgtot + Val(rsidp.Fields("puractot").Value)
                        End If

                        ' Transfers-in follow the same two formulas, excluding the excise term,
                        ' and count only rows flagged postinginaccount.
                        If purchasewivat = 1 Then
                            If rstransin.State = 1 Then rstransin.Close()
                            rstransin.Open("select sum(transferin.invamt) as puractot from  transferin where sdate between #" & Mid(cdt1, 4, 2) & "-" & Mid(cdt1, 1, 2) & "-" & Mid(cdt1, 7, 4) & "# and #" & Mid(cdt2, 4, 2) & "-" & Mid(cdt2, 1, 2) & "-" & Mid(cdt2, 7, 4) & "# and postinginaccount = true ", constr, CursorTypeEnum.adOpenStatic)
                        Else
                            If rstransin.State = 1 Then rstransin.Close()
                            rstransin.Open("select sum(transferin.total+transferin.kotamt-transferin.proddis) as puractot from  transferin where sdate between #" & Mid(cdt1, 4, 2) & "-" & Mid(cdt1, 1, 2) & "-" & Mid(cdt1, 7, 4) & "# and #" & Mid(cdt2, 4, 2) & "-" & Mid(cdt2, 1, 2) & "-" & Mid(cdt2, 7, 4) & "# and postinginaccount = true ", constr, CursorTypeEnum.adOpenStatic)
                        End If
                        If Not IsDBNull(rstransin.Fields("puractot").Value) Then
                            dramt = dramt + rstransin.Fields("puractot").Value
                            balance = balance + rstransin.Fields("puractot").Value
                            tgtot = tgtot + rstransin.Fields("puractot").Value
                        End If

                    ElseIf pcd = 7 Then 'credit Note
                        If rscredit.State = 1 Then rscredit.Close()
                        ' Credit notes count at amount less discount, only when posted, and add to
                        ' the debit side of pcode 7.
                        ssql = "select sum(credit.amount - credit.lessdiscount) as puractot from  credit where creditdate between #" & Mid(cdt1, 4, 2) & "-" & Mid(cdt1, 1, 2) & "-" & Mid(cdt1, 7, 4) & "# and #" & Mid(cdt2, 4, 2) & "-" & Mid(cdt2, 1, 2) & "-" & Mid(cdt2, 7, 4) & "# and postinginaccount = true"
                        rscredit.Open(ssql, constr, CursorTypeEnum.adOpenStatic)
                        If Not IsDBNull(rscredit.Fields("puractot").Value) Then
                            dramt = dramt + Val(rscredit.Fields("puractot").Value)
                            balance = balance + Val(rscredit.Fields("puractot").Value)
                            tgtot = tgtot + Val(rscredit.Fields("puractot").Value)
                        End If

                    ElseIf pcd = 3 Then
                        'SALES
                        If rss.State = 1 Then rss.Close()
                        ' Retail sales net of product-wise discount. Like the wholesale and
                        ' transfer-out totals that follow, it is credit, so it raises cramt and
                        ' lowers balance.
                        rss.Open("select sum(sale.total - sale.prodwisediscount) as saleactot from  sale where invdate between #" & Mid(cdt1, 4, 2) & "-" & Mid(cdt1, 1, 2) & "-" & Mid(cdt1, 7, 4) & "# and #" & Mid(cdt2, 4, 2) & "-" & Mid(cdt2, 1, 2) & "-" & Mid(cdt2, 7, 4) & "#", constr, CursorTypeEnum.adOpenStatic)
                        If Not IsDBNull(rss.Fields("saleactot").Value) Then
                            cramt = cramt + Val(rss.Fields("saleactot").Value)
                            balance = balance - Val(rss.Fields("saleactot").Value)
                            tgtot = tgtot - Val(rss.Fields("saleactot").Value)
                        End If

                        If rss1.State = 1 Then rss1.Close()
                        rss1.Open("select sum(wholesale.total - wholesale.prodwisediscount) as saleactot from  wholesale where invdate between #" & Mid(cdt1, 4, 2) & "-" & Mid(cdt1, 1, 2) & "-" & Mid(cdt1, 7, 4) & "# and #" & Mid(cdt2, 4, 2) & "-" & Mid(cdt2, 1, 2) & "-" & Mid(cdt2, 7, 4) & "#", constr, CursorTypeEnum.adOpenStatic)
                        If Not IsDBNull(rss1.Fields("saleactot").Value) Then
                            cramt = cramt + Val(rss1.Fields("saleactot").Value)
                            balance = balance - Val(rss1.Fields("saleactot").Value)
                            tgtot = tgtot - Val(rss1.Fields("saleactot").Value)
                        End If

                        If rss2.State = 1 Then rss2.Close()
                        rss2.Open("select sum(transferout.total - transferout.prodwisediscount) as saleactot from  transferout where invdate between #" & Mid(cdt1, 4, 2) & "-" & Mid(cdt1, 1, 2) & "-" & Mid(cdt1, 7, 4) & "# and #" & Mid(cdt2, 4, 2) & "-" & Mid(cdt2, 1, 2) & "-" & Mid(cdt2, 7, 4) & "# and postinginaccount = true ", constr, CursorTypeEnum.adOpenStatic)
                        If Not IsDBNull(rss2.Fields("saleactot").Value) Then
                            cramt = cramt + Val(rss2.Fields("saleactot").Value)
                            balance = balance - Val(rss2.Fields("saleactot").Value)
                            tgtot = tgtot - Val(rss2.Fields("saleactot").Value)
                        End If

                    ElseIf pcd = 6 Then
                        'DEBIT Note As saleReturn
                        If rsdebit.State = 1 Then rsdebit.Close()
                        ' Debit notes count at amount less discount and go to the credit side of
                        ' pcode 6.
                        rsdebit.Open("select sum(debit.amount-debit.lessdiscount) as saleactot from  debit where creditdate between #" & Mid(cdt1, 4, 2) & "-" & Mid(cdt1, 1, 2) & "-" & Mid(cdt1, 7, 4) & "# and #" & Mid(cdt2, 4, 2) & "-" & Mid(cdt2, 1, 2) & "-" & Mid(cdt2, 7, 4) & "# and postinginaccount = true", constr, CursorTypeEnum.adOpenStatic)
                        If Not IsDBNull(rsdebit.Fields("saleactot").Value) Then
                            cramt = cramt + Val(rsdebit.Fields("saleactot").Value)
                            balance = balance - Val(rsdebit.Fields("saleactot").Value)
                            tgtot = tgtot - Val(rsdebit.Fields("saleactot").Value)
                        End If

                    ElseIf pcd = 4 Then
                        If stkstatus = 1 Then
                        End If

                    ElseIf pcd = 8 Then
                        ' Round-off is taken in two calls on the report range. Mode 1 is added as
                        ' debit; the mode 2 result is negated before going to the credit side. For
                        ' example, a mode 2 return of -40 adds 40 to cramt and lowers balance by
                        ' 40. Setting day = 1 keeps the detail-table sums below from being added
                        ' on top.
                        day = 1
                        fdate = cdt1
                        tdate = cdt2
                        returnmonilamt = 0
                        retmon = ReturnRound(pcd, fdate, tdate, 1, Nothing, Nothing)
                        returnmonilamt = returnmonilamt + retmon
                        dramt = dramt + returnmonilamt
                        balance = balance + returnmonilamt
                        tgtot = tgtot + returnmonilamt
                        returnmonilamt = 0
                        retmon = ReturnRound(pcd, fdate, tdate, 2, Nothing, Nothing)
                        returnmonilamt = returnmonilamt + retmon
                        cramt = cramt + (returnmonilamt * -1)
                        balance = balance - (returnmonilamt * -1)
                        tgtot = tgtot - (returnmonilamt * -1)

                    ElseIf pcd = 9 Then
                        ' Discount uses the same two-mode pattern as round-off, with mode 1 as
                        ' debit and the negated mode 2 result as credit, and day = 1 again
                        ' suppresses the detail sums.
                        day = 1
                        fdate = cdt1
                        tdate = cdt2
                        returnmonilamt = 0
                        retmon = ReturnDiscount(pcd, fdate, tdate, 1, Nothing, Nothing)
                        returnmonilamt = returnmonilamt + retmon
                        dramt = dramt + returnmonilamt
                        balance = balance + returnmonilamt
                        tgtot = tgtot + returnmonilamt
                        returnmonilamt = 0
                        retmon = ReturnDiscount(pcd, fdate, tdate, 2, Nothing, Nothing)
                        returnmonilamt = returnmonilamt + retmon
                        cramt = cramt + (returnmonilamt * -1)
                        balance = balance - (returnmonilamt * -1)
                        tgtot = tgtot - (returnmonilamt * -1)

                    ElseIf pcd = 10 Then
                        ' Freight follows the same two-mode pattern, and its detail-table sums are
                        ' likewise suppressed by day = 1.
                        day = 1
                        fdate = cdt1
                        tdate = cdt2
                        returnmonilamt = 0
                        retmon = ReturnFreight(pcd, fdate, tdate, 1, Nothing, Nothing)
                        returnmonilamt = returnmonilamt + retmon
                        dramt = dramt + returnmonilamt
                        balance = balance + returnmonilamt
                        tgtot = tgtot + returnmonilamt
                        returnmonilamt = 0
                        retmon = ReturnFreight(pcd, fdate, tdate, 2, Nothing, Nothing)
                        returnmonilamt = returnmonilamt + retmon
                        cramt = cramt + (returnmonilamt * -1)
                        balance = balance - (returnmonilamt * -1)
                        tgtot = tgtot - (returnmonilamt * -1)
                    End If

                    ' Tax accounts of type 20 are handled apart from the pcode chain above. Their
                    ' period movement comes from ReturnTax in the same two modes, and day = 1 is
                    ' set before the detail sums are checked.
                    If accounttype = 20 Then
                        day = 1
                        fdate = cdt1
                        tdate = cdt2
                        returnmonilamt = 0
                        retmon = ReturnTax(pcd, fdate, tdate, 1, Nothing, Nothing)
                        returnmonilamt = returnmonilamt + retmon
                        dramt = dramt + returnmonilamt
                        balance = balance + returnmonilamt
                        tgtot = tgtot + returnmonilamt
                        returnmonilamt = 0
                        retmon = ReturnTax(pcd, fdate, tdate, 2, Nothing, Nothing)
                        returnmonilamt = returnmonilamt + retmon
                        cramt = cramt + (returnmonilamt * -1)
                        balance = balance - (returnmonilamt * -1)
                        tgtot = tgtot - (returnmonilamt * -1)
                    End If

                    ' Per-party detail totals: for each of the money, voucher, journal, mjournal
                    ' and footer detail tables, one query sums the credit amounts and one sums the
                    ' debit amounts for this pcode. All ten recordsets are closed first, so a
                    ' failed reopen cannot leave the previous party's sum to be read again.
                    If pcd = 4 Then
                        If stkstatus = 1 Then
                            If rsp.State = 1 Then rsp.Close()
                            If rsp1.State = 1 Then rsp1.Close()
                            If rsidp.State = 1 Then rsidp.Close()
                            If rsidp1.State = 1 Then rsidp1.Close()
                            If rsidp2.State = 1 Then rsidp2.Close()
                            If rsidp3.State = 1 Then rsidp3.Close()
                            If rsidp4.State = 1 Then rsidp4.Close()
                            If rsidp5.State = 1 Then rsidp5.Close()
                            If rsidp6.State = 1 Then rsidp6.Close()
                            If rsidp7.State = 1 Then rsidp7.Close()

                            rsp.Open("select sum(moneydetail.cramount) as mtotfrom from  moneydetail where mdate between #" & Mid(cdt1, 4, 2) & "-" & Mid(cdt1, 1, 2) & "-" & Mid(cdt1, 7, 4) & "# and #" & Mid(cdt2, 4, 2) & "-" & Mid(cdt2, 1, 2) & "-" & Mid(cdt2, 7, 4) & "# and pcode = " & LTrim(Str(pcd)), constr, CursorTypeEnum.adOpenStatic)
                            rsp1.Open("select sum(moneydetail.dramount) as mtotto from  moneydetail where mdate between #" & Mid(cdt1, 4, 2) & "-" & Mid(cdt1, 1, 2) & "-" & Mid(cdt1, 7, 4) & "# and #" & Mid(cdt2, 4, 2) & "-" & Mid(cdt2, 1, 2) & "-" & Mid(cdt2, 7, 4) & "# and pcode = " & LTrim(Str(pcd)), constr, CursorTypeEnum.adOpenStatic)
                            rsidp.Open("select sum(voucherdetail.cramount) as mtotfrom from  voucherdetail where mdate between #" & Mid(cdt1, 4, 2) & "-" & Mid(cdt1, 1, 2) & "-" & Mid(cdt1, 7, 4) & "# and #" & Mid(cdt2, 4, 2) & "-" & Mid(cdt2, 1, 2) & "-" & Mid(cdt2, 7, 4) & "# and pcode = " & LTrim(Str(pcd)), constr, CursorTypeEnum.adOpenStatic)
                            rsidp1.Open("select sum(voucherdetail.dramount) as mtotto from  voucherdetail where mdate between #" & Mid(cdt1, 4, 2) & "-" & Mid(cdt1, 1, 2) & "-" & Mid(cdt1, 7, 4) & "# and #" & Mid(cdt2, 4, 2) & "-" & Mid(cdt2, 1, 2) & "-" & Mid(cdt2, 7, 4) & "# and pcode = " & LTrim(Str(pcd)), constr, CursorTypeEnum.adOpenStatic)
                            rsidp2.Open("select sum(journaldetail.cramount) as mtotfrom from  journaldetail where mdate between #" & Mid(cdt1, 4, 2) & "-" & Mid(cdt1, 1, 2) & "-" & Mid(cdt1, 7, 4) & "# and #" & Mid(cdt2, 4, 2) & "-" & Mid(cdt2, 1, 2) & "-" & Mid(cdt2, 7, 4) & "# and pcode = " & LTrim(Str(pcd)), constr, CursorTypeEnum.adOpenStatic)
                            rsidp3.Open("select sum(journaldetail.dramount) as mtotto from  journaldetail where mdate between #" & Mid(cdt1, 4, 2) & "-" & Mid(cdt1, 1, 2) & "-" & Mid(cdt1, 7, 4) & "# and #" & Mid(cdt2, 4, 2) & "-" & Mid(cdt2, 1, 2) & "-" & Mid(cdt2, 7, 4) & "# and pcode = " & LTrim(Str(pcd)), constr, CursorTypeEnum.adOpenStatic)
                            rsidp4.Open("select sum(mjournaldetail.cramount) as mtotfrom from  mjournaldetail where mdate between #" & Mid(cdt1, 4, 2) & "-" & Mid(cdt1, 1, 2) & "-" & Mid(cdt1, 7, 4) & "# and #" & Mid(cdt2, 4, 2) & "-" & Mid(cdt2, 1, 2) & "-" & Mid(cdt2, 7, 4) & "# and pcode = " & LTrim(Str(pcd)), constr, CursorTypeEnum.adOpenStatic)
                            rsidp5.Open("select sum(mjournaldetail.dramount) as mtotto from  mjournaldetail where mdate between #" & Mid(cdt1, 4, 2) & "-" & Mid(cdt1, 1, 2) & "-" & Mid(cdt1, 7, 4) & "# and #" & Mid(cdt2, 4, 2) & "-" & Mid(cdt2, 1, 2) & "-" & Mid(cdt2, 7, 4) & "# and pcode = " & LTrim(Str(pcd)), constr, CursorTypeEnum.adOpenStatic)
                            rsidp6.Open("select sum(footerdetail.cramount) as mtotfrom from  footerdetail where mdate between #" & Mid(cdt1, 4, 2) & "-" & Mid(cdt1, 1, 2) & "-" & Mid(cdt1, 7, 4) & "# and #" & Mid(cdt2, 4, 2) & "-" & Mid(cdt2, 1, 2) & "-" & Mid(cdt2, 7, 4) & "# and pcode = " & LTrim(Str(pcd)), constr, CursorTypeEnum.adOpenStatic)
                            rsidp7.Open("select sum(footerdetail.dramount) as mtotto from  footerdetail where mdate between #" & Mid(cdt1, 4, 2) & "-" & Mid(cdt1, 1, 2) & "-" & Mid(cdt1, 7, 4) & "# and #" & Mid(cdt2, 4, 2) & "-" & Mid(cdt2, 1, 2) & "-" & Mid(cdt2, 7, 4) & "# and pcode = " & LTrim(Str(pcd)), constr, CursorTypeEnum.adOpenStatic)
                        End If
                    Else
                        ' Every party except pcode 4 always gets the detail queries. Pcode 4 gets
                        ' them only under stkstatus = 1, as above; otherwise the recordsets stay
                        ' closed and the State checks skip them.
                        If rsp.State = 1 Then rsp.Close()
                        If rsp1.State = 1 Then rsp1.Close()
                        If rsidp.State = 1 Then rsidp.Close()
                        If rsidp1.State = 1 Then rsidp1.Close()
                        If rsidp2.State = 1 Then rsidp2.Close()
                        If rsidp3.State = 1 Then rsidp3.Close()
                        If rsidp4.State = 1 Then rsidp4.Close()
                        If rsidp5.State = 1 Then rsidp5.Close()
                        If rsidp6.State = 1 Then rsidp6.Close()
                        If rsidp7.State = 1 Then rsidp7.Close()

                        rsp.Open("select sum(moneydetail.cramount) as mtotfrom from  moneydetail where mdate between #" & Mid(cdt1, 4, 2) & "-" & Mid(cdt1, 1, 2) & "-" & Mid(cdt1, 7, 4) & "# and #" & Mid(cdt2, 4, 2) & "-" & Mid(cdt2, 1, 2) & "-" & Mid(cdt2, 7, 4) & "# and pcode = " & LTrim(Str(pcd)), constr, CursorTypeEnum.adOpenStatic)
                        rsp1.Open("select sum(moneydetail.dramount) as mtotto from  moneydetail where mdate between #" & Mid(cdt1, 4, 2) & "-" & Mid(cdt1, 1, 2) & "-" & Mid(cdt1, 7, 4) & "# and #" & Mid(cdt2, 4, 2) & "-" & Mid(cdt2, 1, 2) & "-" & Mid(cdt2, 7, 4) & "# and pcode = " & LTrim(Str(pcd)), constr, CursorTypeEnum.adOpenStatic)
                        rsidp.Open("select sum(voucherdetail.cramount) as mtotfrom from  voucherdetail where mdate between #" & Mid(cdt1, 4, 2) & "-" & Mid(cdt1, 1, 2) & "-" & Mid(cdt1, 7, 4) & "# and #" & Mid(cdt2, 4, 2) & "-" & Mid(cdt2, 1, 2) & "-" & Mid(cdt2, 7, 4) & "# and pcode = " & LTrim(Str(pcd)), constr, CursorTypeEnum.adOpenStatic)
                        rsidp1.Open("select sum(voucherdetail.dramount) as mtotto from  voucherdetail where mdate between #" & Mid(cdt1, 4, 2) & "-" & Mid(cdt1, 1, 2) & "-" & Mid(cdt1, 7, 4) & "# and #" & Mid(cdt2, 4, 2) & "-" & Mid(cdt2, 1, 2) & "-" & Mid(cdt2, 7, 4) & "# and pcode = " & LTrim(Str(pcd)), constr, CursorTypeEnum.adOpenStatic)
                        rsidp2.Open("select sum(journaldetail.cramount) as mtotfrom from  journaldetail where mdate between #" & Mid(cdt1, 4, 2) & "-" & Mid(cdt1, 1, 2) & "-" & Mid(cdt1, 7, 4) & "# and #" & Mid(cdt2, 4, 2) & "-" & Mid(cdt2, 1, 2) & "-" & Mid(cdt2, 7, 4) & "# and pcode = " & LTrim(Str(pcd)), constr, CursorTypeEnum.adOpenStatic)
                        rsidp3.Open("select sum(journaldetail.dramount) as mtotto from  journaldetail where mdate between #" & Mid(cdt1, 4, 2) & "-" & Mid(cdt1, 1, 2) & "-" & Mid(cdt1, 7, 4) & "# and #" & Mid(cdt2, 4, 2) & "-" & Mid(cdt2, 1, 2) & "-" & Mid(cdt2, 7, 4) & "# and pcode = " & LTrim(Str(pcd)), constr, CursorTypeEnum.adOpenStatic)
                        rsidp4.Open("select sum(mjournaldetail.cramount) as mtotfrom from  mjournaldetail where mdate between #" & Mid(cdt1, 4, 2) & "-" & Mid(cdt1, 1, 2) & "-" & Mid(cdt1, 7, 4) & "# and #" & Mid(cdt2, 4, 2) & "-" & Mid(cdt2, 1, 2) & "-" & Mid(cdt2, 7, 4) & "# and pcode = " & LTrim(Str(pcd)), constr, CursorTypeEnum.adOpenStatic)
                        rsidp5.Open("select sum(mjournaldetail.dramount) as mtotto from  mjournaldetail where mdate between #" & Mid(cdt1, 4, 2) & "-" & Mid(cdt1, 1, 2) & "-" & Mid(cdt1, 7, 4) & "# and #" & Mid(cdt2, 4, 2) & "-" & Mid(cdt2, 1, 2) & "-" & Mid(cdt2, 7, 4) & "# and pcode = " & LTrim(Str(pcd)), constr, CursorTypeEnum.adOpenStatic)
                        rsidp6.Open("select sum(footerdetail.cramount) as mtotfrom from  footerdetail where mdate between #" & Mid(cdt1, 4, 2) & "-" & Mid(cdt1, 1, 2) & "-" & Mid(cdt1, 7, 4) & "# and #" & Mid(cdt2, 4, 2) & "-" & Mid(cdt2, 1, 2) & "-" & Mid(cdt2, 7, 4) & "# and pcode = " & LTrim(Str(pcd)), constr, CursorTypeEnum.adOpenStatic)
                        rsidp7.Open("select sum(footerdetail.dramount) as mtotto from  footerdetail where mdate between #" & Mid(cdt1, 4, 2) & "-" & Mid(cdt1, 1, 2) & "-" & Mid(cdt1, 7, 4) & "# and #" & Mid(cdt2, 4, 2) & "-" & Mid(cdt2, 1, 2) & "-" & Mid(cdt2, 7, 4) & "# and pcode = " & LTrim(Str(pcd)), constr, CursorTypeEnum.adOpenStatic)
                    End If

                    ' Per-party document totals, applied whatever the value of day: retail,
                    ' wholesale and posted transfer-out gross are debit; purchase and posted
                    ' transfer-in invoice amounts are credit; posted credit notes are credit;
                    ' posted debit notes are debit.
                    If rssale.State = 1 Then rssale.Close()
                    rssale.Open("select sum(sale.gross) as saletot from  sale where invdate between #" & Mid(cdt1, 4, 2) & "-" & Mid(cdt1, 1, 2) & "-" & Mid(cdt1, 7, 4) & "# and #" & Mid(cdt2, 4, 2) & "-" & Mid(cdt2, 1, 2) & "-" & Mid(cdt2, 7, 4) & "# and pcode = " & LTrim(Str(pcd)), constr, CursorTypeEnum.adOpenStatic)

                    If rs1.State = 1 Then rs1.Close()
                    rs1.Open("select sum(wholesale.gross) as saletot from  wholesale where invdate between #" & Mid(cdt1, 4, 2) & "-" & Mid(cdt1, 1, 2) & "-" & Mid(cdt1, 7, 4) & "# and #" & Mid(cdt2, 4, 2) & "-" & Mid(cdt2, 1, 2) & "-" & Mid(cdt2, 7, 4) & "# and pcode = " & LTrim(Str(pcd)), constr, CursorTypeEnum.adOpenStatic)

                    If rs2.State = 1 Then rs2.Close()
                    rs2.Open("select sum(transferout.gross) as saletot from  transferout where invdate between #" & Mid(cdt1, 4, 2) & "-" & Mid(cdt1, 1, 2) & "-" & Mid(cdt1, 7, 4) & "# and #" & Mid(cdt2, 4, 2) & "-" & Mid(cdt2, 1, 2) & "-" & Mid(cdt2, 7, 4) & "# and postinginaccount = true and pcode = " & LTrim(Str(pcd)), constr, CursorTypeEnum.adOpenStatic)

                    If rs3.State = 1 Then rs3.Close()
                    rs3.Open("select sum(purchase.invamt) as purtot from  purchase where sdate between #" & Mid(cdt1, 4, 2) & "-" & Mid(cdt1, 1, 2) & "-" & Mid(cdt1, 7, 4) & "# and #" & Mid(cdt2, 4, 2) & "-" & Mid(cdt2, 1, 2) & "-" & Mid(cdt2, 7, 4) & "# and pcode = " & LTrim(Str(pcd)), constr, CursorTypeEnum.adOpenStatic)

                    If rs4.State = 1 Then rs4.Close()
                    rs4.Open("select sum(transferin.invamt) as purtot from  transferin where sdate between #" & Mid(cdt1, 4, 2) & "-" & Mid(cdt1, 1, 2) & "-" & Mid(cdt1, 7, 4) & "# and #" & Mid(cdt2, 4, 2) & "-" & Mid(cdt2, 1, 2) & "-" & Mid(cdt2, 7, 4) & "# and postinginaccount = true and pcode = " & LTrim(Str(pcd)), constr, CursorTypeEnum.adOpenStatic)

                    If rs5.State = 1 Then rs5.Close()
                    rs5.Open("select sum(credit.gross) as credittot from  credit where creditdate between #" & Mid(cdt1, 4, 2) & "-" & Mid(cdt1, 1, 2) & "-" & Mid(cdt1, 7, 4) & "# and #" & Mid(cdt2, 4, 2) & "-" & Mid(cdt2, 1, 2) & "-" & Mid(cdt2, 7, 4) & "# and pcode = " & LTrim(Str(pcd)) & " and postinginaccount = true", constr, CursorTypeEnum.adOpenStatic)

                    If rs6.State = 1 Then rs6.Close()
                    rs6.Open("select sum(debit.gross) as credittot from  debit where creditdate between #" & Mid(cdt1, 4, 2) & "-" & Mid(cdt1, 1, 2) & "-" & Mid(cdt1, 7, 4) & "# and #" & Mid(cdt2, 4, 2) & "-" & Mid(cdt2, 1, 2) & "-" & Mid(cdt2, 7, 4) & "# and postinginaccount = true and pcode = " & LTrim(Str(pcd)), constr, CursorTypeEnum.adOpenStatic)

                    ' Detail sums are applied only when no round-off, discount, freight or tax
                    ' branch ran. In each table dramount is debit and cramount is credit. For
                    ' example, mtotto 500 and mtotfrom 200 add 500 to dramt, 200 to cramt and 300
                    ' to balance.
                    If day = 0 Then
                        If rsp1.State = 1 Then
                            If rsp1.RecordCount > 0 Then
                                If Not IsDBNull(rsp1.Fields("mtotto").Value) Then
                                    dramt = dramt + Val(rsp1.Fields("mtotto").Value)
                                    balance = balance + Val(rsp1.Fields("mtotto").Value)
                                    tgtot = tgtot + Val(rsp1.Fields("mtotto").Value)
                                End If
                            End If
                        End If

                        If rsp.State = 1 Then
                            If rsp.RecordCount > 0 Then
                                If Not IsDBNull(rsp.Fields("mtotfrom").Value) Then
                                    cramt = cramt + Val(rsp.Fields("mtotfrom").Value)
                                    balance = balance - Val(rsp.Fields("mtotfrom").Value)
                                    tgtot = tgtot - Val(rsp.Fields("mtotfrom").Value)
                                End If
                            End If
                        End If

                        If rsidp1.State = 1 Then
                            If rsidp1.RecordCount > 0 Then
                                If Not IsDBNull(rsidp1.Fields("mtotto").Value) Then
                                    dramt = dramt + Val(rsidp1.Fields("mtotto").Value)
                                    balance = balance + Val(rsidp1.Fields("mtotto").Value)
                                    tgtot = tgtot + Val(rsidp1.Fields("mtotto").Value)
                                End If
                            End If
                        End If

                        If rsidp.State = 1 Then
                            If rsidp.RecordCount > 0 Then
                                If Not IsDBNull(rsidp.Fields("mtotfrom").Value) Then
                                    cramt = cramt + Val(rsidp.Fields("mtotfrom").Value)
                                    balance = balance - Val(rsidp.Fields("mtotfrom").Value)
                                    tgtot = tgtot - Val(rsidp.Fields("mtotfrom").Value)
                                End If
                            End If
                        End If

                        If rsidp3.State = 1 Then
                            If rsidp3.RecordCount > 0 Then
                                If Not IsDBNull(rsidp3.Fields("mtotto").Value) Then
                                    dramt = dramt + Val(rsidp3.Fields("mtotto").Value)
                                    balance = balance + Val(rsidp3.Fields("mtotto").Value)
                                    tgtot = tgtot + Val(rsidp3.Fields("mtotto").Value)
                                End If
                            End If
                        End If

                        If rsidp5.State = 1 Then
                            If rsidp5.RecordCount > 0 Then
                                If Not IsDBNull(rsidp5.Fields("mtotto").Value) Then
                                    dramt = dramt + Val(rsidp5.Fields("mtotto").Value)
                                    balance = balance + Val(rsidp5.Fields("mtotto").Value)
                                    tgtot = tgtot + Val(rsidp5.Fields("mtotto").Value)
                                End If
                            End If
                        End If

                        If rsidp7.State = 1 Then
                            If rsidp7.RecordCount > 0 Then
                                If Not IsDBNull(rsidp7.Fields("mtotto").Value) Then
                                    dramt = dramt + Val(rsidp7.Fields("mtotto").Value)
                                    balance = balance + Val(rsidp7.Fields("mtotto").Value)
                                    tgtot = tgtot + Val(rsidp7.Fields("mtotto").Value)
                                End If
                            End If
                        End If

                        If rsidp2.State = 1 Then
                            If rsidp2.RecordCount > 0 Then
                                If Not IsDBNull(rsidp2.Fields("mtotfrom").Value) Then
                                    cramt = cramt + Val(rsidp2.Fields("mtotfrom").Value)
                                    balance = balance - Val(rsidp2.Fields("mtotfrom").Value)
                                    tgtot = tgtot - Val(rsidp2.Fields("mtotfrom").Value)
                                End If
                            End If
                        End If

                        If rsidp4.State = 1 Then
                            If rsidp4.RecordCount > 0 Then
                                If Not IsDBNull(rsidp4.Fields("mtotfrom").Value) Then
                                    cramt = cramt + Val(rsidp4.Fields("mtotfrom").Value)
                                    balance = balance - Val(rsidp4.Fields("mtotfrom").Value)
                                    tgtot = tgtot - Val(rsidp4.Fields("mtotfrom").Value)
                                End If
                            End If
                        End If

                        If rsidp6.State = 1 Then
                            If rsidp6.RecordCount > 0 Then
                                If Not IsDBNull(rsidp6.Fields("mtotfrom").Value) Then
                                    cramt = cramt + Val(rsidp6.Fields("mtotfrom").Value)
                                    balance = balance - Val(rsidp6.Fields("mtotfrom").Value)
                                    tgtot = tgtot - Val(rsidp6.Fields("mtotfrom").Value)
                                End If
                            End If
                        End If
                    End If

                    ' An aggregate query without matching rows returns one row with a null sum, so
                    ' the IsDBNull test, not RecordCount, is what keeps an empty range from adding
                    ' anything.
                    If rssale.State = 1 Then
                        If rssale.RecordCount > 0 Then
                            If Not IsDBNull(rssale.Fields("saletot").Value) Then
                                dramt = dramt + Val(rssale.Fields("saletot").Value) ' sale
                                balance = balance + Val(rssale.Fields("saletot").Value)
                                tgtot = tgtot + Val(rssale.Fields("saletot").Value)
                            End If
                        End If
                    End If

                    If rs1.State = 1 Then
                        If rs1.RecordCount > 0 Then
                            If Not IsDBNull(rs1.Fields("saletot").Value) Then
                                dramt = dramt + Val(rs1.Fields("saletot").Value) 'whole sale
                                balance = balance + Val(rs1.Fields("saletot").Value)
                                tgtot = tgtot + Val(rs1.Fields("saletot").Value)
                            End If
                        End If
                    End If

                    If rs2.State = 1 Then
                        If rs2.RecordCount > 0 Then
                            If Not IsDBNull(rs2.Fields("saletot").Value) Then
                                dramt = dramt + Val(rs2.Fields("saletot").Value) 'trans out  sale
                                balance = balance + Val(rs2.Fields("saletot").Value)
                                tgtot = tgtot + Val(rs2.Fields("saletot").Value)
                            End If
                        End If
                    End If

                    If rs3.State = 1 Then
                        If rs3.RecordCount > 0 Then
                            If Not IsDBNull(rs3.Fields("purtot").Value) Then
                                cramt = cramt + Val(rs3.Fields("purtot").Value)
                                balance = balance - Val(rs3.Fields("purtot").Value)
                                tgtot = tgtot - Val(rs3.Fields("purtot").Value)
                            End If
                        End If
                    End If

                    If rs4.State = 1 Then
                        If rs4.RecordCount > 0 Then
                            If Not IsDBNull(rs4.Fields("purtot").Value) Then
                                cramt = cramt + Val(rs4.Fields("purtot").Value)
                                balance = balance - Val(rs4.Fields("purtot").Value)
                                tgtot = tgtot - Val(rs4.Fields("purtot").Value)
                            End If
                        End If
                    End If

                    If rs5.State = 1 Then
                        If rs5.RecordCount > 0 Then
                            If Not IsDBNull(rs5.Fields("credittot").Value) Then
                                cramt = cramt + Val(rs5.Fields("credittot").Value)
                                balance = balance - Val(rs5.Fields("credittot").Value)
                                tgtot = tgtot - Val(rs5.Fields("credittot").Value)
                            End If
                        End If
                    End If

                    If rs6.State = 1 Then
                        If rs6.RecordCount > 0 Then
                            If Not IsDBNull(rs6.Fields("credittot").Value) Then
                                dramt = dramt + Val(rs6.Fields("credittot").Value)
                                balance = balance + Val(rs6.Fields("credittot").Value)
                                tgtot = tgtot + Val(rs6.Fields("credittot").Value)
                            End If
                        End If
                    End If

                    ' Output stage. Pcode 4 writes a row only under stkstatus = 1 and puts its
                    ' code in column 9. Every other party goes through the group-level check and
                    ' writes its code in column 0.
                    If pcd = 4 Then
                        If stkstatus = 1 Then
                            ' The yellow bold group header is written before the first stock row
                            ' that has any non-zero amount, or before any stock row when pc = 0,
                            ' and only while flag is still 1.
                            If (openingdr <> 0 Or openingcr <> 0 Or cramt <> 0 Or dramt <> 0 Or balance <> 0 Or pc = 0) And flag = 1 Then
                                Extra1.MSHFlexGrid1.Row = j
                                Extra1.MSHFlexGrid1.Col = 1
                                Extra1.MSHFlexGrid1.CellFontBold = True
                                Extra1.MSHFlexGrid1.CellBackColor = Color.Yellow
                                Extra1.MSHFlexGrid1.TextMatrix(j, 1) = LTrim(RTrim(rsd.Fields("groupname").Value))
                                Extra1.MSHFlexGrid1.Rows = Extra1.MSHFlexGrid1.Rows + 1
                                j = j + 1
                                flag = 2
                            End If
                            ' On the stock path column 0 holds the group number and column 9 holds
                            ' the party code. The drill=0 export skips rows whose column 9 is
                            ' filled.
                            Extra1.MSHFlexGrid1.TextMatrix(j, 9) = LTrim(RTrim(Str(rsaccount1.Fields("pcode").Value)))
                            Extra1.MSHFlexGrid1.TextMatrix(j, 0) = LTrim(RTrim(rsd.Fields("groupaccno").Value))
                            Extra1.MSHFlexGrid1.TextMatrix(j, 1) = LTrim(RTrim(rsaccount1.Fields("pname").Value))
                            Extra1.MSHFlexGrid1.TextMatrix(j, 2) = str1

                            If ttt > 0 Then
                                opdbsale = opdbsale + ttt
                            Else
                                opcrsale = opcrsale + ttt
                            End If
                            Extra1.MSHFlexGrid1.TextMatrix(j, 3) = Format(openingdr, "########0.00")
                            Extra1.MSHFlexGrid1.TextMatrix(j, 4) = Format(openingcr, "########0.00")
                            grpop = grpop + ttt
                            Extra1.MSHFlexGrid1.TextMatrix(j, 5) = Format(dramt, "########0.00")
                            tscram = tscram + dramt
                            Extra1.MSHFlexGrid1.TextMatrix(j, 6) = Format(cramt, "########0.00")
                            cldt1 = cldt1 + openingdr
                            cldt = cldt + openingcr
                            grpopdr = grpopdr + openingdr
                            grpopcr = grpopcr + openingcr
                            taro = taro + cramt
                            grpcr = grpcr + cramt
                            grpdr = grpdr + dramt

                            ' The closing balance goes to one side. For example, 120 gives 120.00
                            ' Dr and 0.00 Cr, and -80 gives 0.00 Dr and 80.00 Cr. A zero balance
                            ' takes the credit branch and shows 0.00 in both.
                            If balance > 0 Then
                                Extra1.MSHFlexGrid1.TextMatrix(j, 7) = Format(Str(balance), "########0.00")
                                Extra1.MSHFlexGrid1.TextMatrix(j, 8) = Format(0, "########0.00")
                                scd = scd + Format(balance, "##########0.00")
                                grpcldr = grpcldr + balance
                            Else
                                Extra1.MSHFlexGrid1.TextMatrix(j, 8) = Format(Str(balance) * -1, "########0.00")
                                Extra1.MSHFlexGrid1.TextMatrix(j, 7) = Format(0, "########0.00")
                                trr = trr + Format(balance * -1, "###########0.00")
                                grpclcr = grpclcr + balance * -1
                            End If

                            Extra1.MSHFlexGrid1.Rows = Extra1.MSHFlexGrid1.Rows + 1
                            j = j + 1
                        End If
                    Else
                        ' Looks for the current group name in the account-head table among entries
                        ' 0 to hcounter - 2. A match whose level is not 5 sets getheadflg = 1,
                        ' which is required for party rows to be written. Without a match, the
                        ' party counts toward the totals but gets no row.
                        getheadflg = 0
                        For hk = 0 To hcounter - 2
                            If groupname = headaccarr(hk) Then
                                If headaccarrlevel(hk) <> 5 Then
                                    getheadflg = 1
                                    Exit For
                                End If
                            End If
                        Next

                        ' Totals are accumulated before the visibility decision, so group and
                        ' grand totals include parties whose rows are hidden by the zero filter or
                        ' by the head-table check.
                        grpop = grpop + ttt
                        If ttt >= 0 Then
                            opdbsale = opdbsale + ttt
                        Else
                            opcrsale = opcrsale + ttt
                        End If
                        cldt1 = cldt1 + openingdr
                        cldt = cldt + openingcr
                        grpopdr = grpopdr + openingdr
                        grpopcr = grpopcr + openingcr
                        tscram = tscram + dramt
                        taro = taro + cramt
                        grpcr = grpcr + cramt
                        grpdr = grpdr + dramt
                        If balance > 0 Then
                            scd = scd + balance
                            grpcldr = grpcldr + balance
                        Else
                            trr = trr + (balance * -1)
                            grpclcr = grpclcr + (balance * -1)
                        End If

                        If getheadflg = 1 Then
                            ' Same header rule as the stock path: the group name is written once,
                            ' before the first party row that will be shown.
                            If (openingdr <> 0 Or openingcr <> 0 Or cramt <> 0 Or dramt <> 0 Or balance <> 0 Or pc = 0) And flag = 1 Then
                                Extra1.MSHFlexGrid1.Row = j
                                Extra1.MSHFlexGrid1.Col = 1
                                Extra1.MSHFlexGrid1.CellFontBold = True
                                Extra1.MSHFlexGrid1.CellBackColor = Color.Yellow
                                Extra1.MSHFlexGrid1.TextMatrix(j, 1) = LTrim(RTrim(rsd.Fields("groupname").Value))
                                Extra1.MSHFlexGrid1.Rows = Extra1.MSHFlexGrid1.Rows + 1
                                j = j + 1
                                flag = 2
                            End If

                            ' A party row is written when any of its five amounts is non-zero, or
                            ' when pc = 0 shows zero rows too. Column 0 holds the party code here,
                            ' and column 9 is left empty.
                            If openingdr <> 0 Or openingcr <> 0 Or cramt <> 0 Or dramt <> 0 Or balance <> 0 Or pc = 0 Then
                                Extra1.MSHFlexGrid1.TextMatrix(j, 0) = LTrim(RTrim(Str(rsaccount1.Fields("pcode").Value)))
                                Extra1.MSHFlexGrid1.TextMatrix(j, 1) = LTrim(RTrim(rsaccount1.Fields("pname").Value))
                                Extra1.MSHFlexGrid1.TextMatrix(j, 2) = str1
                                Extra1.MSHFlexGrid1.TextMatrix(j, 3) = Format(openingdr, "########0.00")
                                Extra1.MSHFlexGrid1.TextMatrix(j, 4) = Format(openingcr, "#########0.00")
                                Extra1.MSHFlexGrid1.TextMatrix(j, 5) = Format(dramt, "########0.00")
                                Extra1.MSHFlexGrid1.TextMatrix(j, 6) = Format(cramt, "########0.00")
                                If balance > 0 Then
                                    Extra1.MSHFlexGrid1.TextMatrix(j, 7) = Format(balance, "########0.00")
                                    Extra1.MSHFlexGrid1.TextMatrix(j, 8) = Format(0, "########0.00")
                                Else
                                    Extra1.MSHFlexGrid1.TextMatrix(j, 8) = Format(balance * -1, "########0.00")
                                    Extra1.MSHFlexGrid1.TextMatrix(j, 7) = Format(0, "########0.00")
                                End If

                                Extra1.MSHFlexGrid1.Rows = Extra1.MSHFlexGrid1.Rows + 1
                                j = j + 1
                            End If
                        End If
                    End If

                    rsaccount1.MoveNext()
                Loop

                ' After a group's parties, a group with any non-zero total, or every group when pc
                ' = 0, gets a header row (if getheadflg from its last party is 0) and then a blank
                ' spacer row. A group whose totals are all zero is otherwise skipped entirely.
                If grpopdr <> 0 Or grpopcr <> 0 Or grpdr <> 0 Or grpcr <> 0 Or grpcldr <> 0 Or grpclcr <> 0 Or pc = 0 Then
                    If getheadflg = 0 Then
                        Extra1.MSHFlexGrid1.Row = j
                        Extra1.MSHFlexGrid1.Col = 1
                        Extra1.MSHFlexGrid1.CellFontBold = True
                        Extra1.MSHFlexGrid1.CellBackColor = Color.Yellow
                        Extra1.MSHFlexGrid1.TextMatrix(j, 1) = LTrim(RTrim(rsd.Fields("groupname").Value))
                        Extra1.MSHFlexGrid1.Rows = Extra1.MSHFlexGrid1.Rows + 1
                        j = j + 1
                        flag = 2
                    End If

                    Extra1.MSHFlexGrid1.Rows = Extra1.MSHFlexGrid1.Rows + 1
                    j = j + 1
                End If

                ' Moves to the next group. Per-group totals and flag are reset at the top of the
                ' next pass, while the report totals keep accumulating.
                rsd.MoveNext()
            Loop

            ' Spacer row between the last group and the balancing and total rows.
            Extra1.MSHFlexGrid1.Rows = Extra1.MSHFlexGrid1.Rows + 1
            j = j + 1
            ' Closing debit and credit totals are compared after rounding to two decimals, so a
            ' float difference below half a paisa does not produce a row. If they differ, the gap
            ' goes on the short side so both totals match. For example, scd 1000 and trr 940 put
            ' 60.00 under Cl.Bl. Cr and raise trr to 1000.
            If Format(scd, "##########0.00") <> Format(trr, "##########0.00") Then
                Extra1.MSHFlexGrid1.TextMatrix(j, 1) = "Diff. In Trial"
                If scd > trr Then
                    ret = scd - trr
                    Extra1.MSHFlexGrid1.TextMatrix(j, 8) = Format(ret, "########0.00")
                    trr = trr + ret
                ElseIf scd < trr Then
                    ret = trr - scd
                    Extra1.MSHFlexGrid1.TextMatrix(j, 7) = Format(ret, "########0.00")
                    scd = scd + ret
                End If
                Extra1.MSHFlexGrid1.Rows = Extra1.MSHFlexGrid1.Rows + 1
                j = j + 1
            End If

            Extra1.MSHFlexGrid1.Rows = Extra1.MSHFlexGrid1.Rows + 1
            j = j + 1
            ' j is recomputed from Rows so the grand-total row is always the last grid row,
            ' however many spacer rows were added.
            j = Extra1.MSHFlexGrid1.Rows - 1

            ' Marks the first cell of the row above the totals in blue, then highlights the totals
            ' row's label cell in yellow.
            Extra1.MSHFlexGrid1.Row = j - 1
            Extra1.MSHFlexGrid1.Col = 0
            Extra1.MSHFlexGrid1.CellBackColor = Color.Blue

            Extra1.MSHFlexGrid1.Row = j
            Extra1.MSHFlexGrid1.Col = 1
            Extra1.MSHFlexGrid1.CellBackColor = Color.Yellow
            ' Grand-total row, headed with the end date. It shows the report totals: openings,
            ' movements and closing sides, the closing sides after any balancing adjustment.
            Extra1.MSHFlexGrid1.TextMatrix(j, 1) = "As on " & cdt2
            Extra1.MSHFlexGrid1.TextMatrix(j, 3) = Format(cldt1, "########0.00")
            Extra1.MSHFlexGrid1.TextMatrix(j, 4) = Format(cldt, "########0.00")
            Extra1.MSHFlexGrid1.TextMatrix(j, 5) = Format(tscram, "########0.00")
            Extra1.MSHFlexGrid1.TextMatrix(j, 6) = Format(taro, "########0.00")
            Extra1.MSHFlexGrid1.TextMatrix(j, 7) = Format(scd, "########0.00")
            Extra1.MSHFlexGrid1.TextMatrix(j, 8) = Format(trr, "########0.00")

            ' Both temp tables are emptied before being refilled through the same connection, so
            ' the print step reads only this run's rows.
            constr.Execute("DELETE FROM temp1")
            constr.Execute("DELETE FROM temp3")
            Dim rst As New ADODB.Recordset
            Dim rst4 As New ADODB.Recordset

            ' Opened with a static cursor and pessimistic locking so that AddNew and Update can
            ' append rows.
            rst.Open("select * from temp3", constr, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockPessimistic)
            rst4.Open("select * from temp1", constr, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockPessimistic)

            ' Without drill-down, each grid row from 1 onward whose column 9 is empty goes into
            ' temp3. Column 0 goes to rate, the name and HQtr go to string1 and string2, columns 3
            ' to 7 go to double1 to double5, and the closing credit goes to qty. Blank spacer rows
            ' are copied too, with zero amounts.
            If drill = 0 Then
                For j = 1 To Extra1.MSHFlexGrid1.Rows - 1
                    If Extra1.MSHFlexGrid1.TextMatrix(j, 9) = "" Then
                        rst.AddNew()
                        rst.Fields("rate").Value = Val(Extra1.MSHFlexGrid1.TextMatrix(j, 0))
                        If Extra1.MSHFlexGrid1.TextMatrix(j, 9).ToString <> "" Then
                            rst.Fields("pcode").Value = Extra1.MSHFlexGrid1.TextMatrix(j, 9)
                        End If
                        rst.Fields("string1").Value = Extra1.MSHFlexGrid1.TextMatrix(j, 1).ToString
                        rst.Fields("string2").Value = Extra1.MSHFlexGrid1.TextMatrix(j, 2).ToString
                        rst.Fields("double1").Value = Val(Extra1.MSHFlexGrid1.TextMatrix(j, 3))
                        rst.Fields("double2").Value = Val(Extra1.MSHFlexGrid1.TextMatrix(j, 4))
                        rst.Fields("double3").Value = Val(Extra1.MSHFlexGrid1.TextMatrix(j, 5))
                        rst.Fields("double4").Value = Val(Extra1.MSHFlexGrid1.TextMatrix(j, 6))
                        rst.Fields("double5").Value = Val(Extra1.MSHFlexGrid1.TextMatrix(j, 7))
                        rst.Fields("qty").Value = Val(Extra1.MSHFlexGrid1.TextMatrix(j, 8))
                        rst.Update()
                    End If
                Next j
            Else
                ' With drill-down, grid rows are selected through CBool on cell text and written
                ' to temp3 with the same column mapping as above, but without Val conversion.
                ' Under the active error handler, a failed conversion resumes at the next
                ' statement.
                For j = 1 To Extra1.MSHFlexGrid1.Rows - 1
                    If Not CBool(Extra1.MSHFlexGrid1.TextMatrix(j, 1)) And Not CBool(Extra1.MSHFlexGrid1.TextMatrix(j, 0)) Then
                        rst.AddNew()
                        rst.Fields("rate").Value = Extra1.MSHFlexGrid1.TextMatrix(j, 0)
                        If Not CBool(Extra1.MSHFlexGrid1.TextMatrix(j, 9)) Then
                            ' Ledger fills Form11's grid with the party's entries for the report
                            ' range. Each selected line is copied into temp1, with dinteger1 set
                            ' to the party code, which ties it to the pcode stored on the matching
                            ' temp3 row.
                            Ledger(Form11, cdt1, cdt2, Int(Extra1.MSHFlexGrid1.TextMatrix(j, 9)), 1)

                            For rs = 1 To Form11.MSHFlexGrid1.Rows - 1
                                If Not CBool(Form11.MSHFlexGrid1.TextMatrix(rs, 1)) Then
                                    rst4.AddNew()
                                    rst4.Fields("dinteger1").Value = Val(Extra1.MSHFlexGrid1.TextMatrix(j, 9))
                                    rst4.Fields("dstring").Value = Form11.MSHFlexGrid1.TextMatrix(rs, 0)
                                    rst4.Fields("dstring1").Value = Form11.MSHFlexGrid1.TextMatrix(rs, 1)
                                    rst4.Fields("dstring2").Value = Form11.MSHFlexGrid1.TextMatrix(rs, 2)
                                    If Not CBool(Form11.MSHFlexGrid1.TextMatrix(rs, 3)) Then
                                        rst4.Fields("ddouble").Value = Form11.MSHFlexGrid1.TextMatrix(rs, 3)
                                    End If
                                    If Not CBool(Form11.MSHFlexGrid1.TextMatrix(rs, 4)) Then
                                        rst4.Fields("ddouble1").Value = Form11.MSHFlexGrid1.TextMatrix(rs, 4)
                                    End If
                                    rst4.Fields("dstring3").Value = Form11.MSHFlexGrid1.TextMatrix(rs, 5)
                                    rst4.Fields("dstring4").Value = Form11.MSHFlexGrid1.TextMatrix(rs, 6)
                                    ' The seventh column is copied only when Form11's grid has
                                    ' more than seven columns, and it is cut to its first 250
                                    ' characters.
                                    If Form11.MSHFlexGrid1.Cols > 7 Then
                                        rst4.Fields("dstring5").Value = Microsoft.VisualBasic.Left(Form11.MSHFlexGrid1.TextMatrix(rs, 7), 250)
                                    End If
                                    rst4.Update()
                                End If
                            Next
                        End If
                        If Not CBool(Extra1.MSHFlexGrid1.TextMatrix(j, 9)) Then
                            rst.Fields("pcode").Value = Extra1.MSHFlexGrid1.TextMatrix(j, 9)
                        End If

                        rst.Fields("string1").Value = Extra1.MSHFlexGrid1.TextMatrix(j, 1)
                        rst.Fields("string2").Value = Extra1.MSHFlexGrid1.TextMatrix(j, 2)
                        rst.Fields("double1").Value = Extra1.MSHFlexGrid1.TextMatrix(j, 3)
                        rst.Fields("double2").Value = Extra1.MSHFlexGrid1.TextMatrix(j, 4)
                        rst.Fields("double3").Value = Extra1.MSHFlexGrid1.TextMatrix(j, 5)
                        rst.Fields("double4").Value = Extra1.MSHFlexGrid1.TextMatrix(j, 6)
                        rst.Fields("double5").Value = Extra1.MSHFlexGrid1.TextMatrix(j, 7)
                        rst.Fields("qty").Value = Extra1.MSHFlexGrid1.TextMatrix(j, 8)
                        rst.Update()
                    End If
                Next j
            End If

            ' Printing runs only after both temp tables are filled, and only on the
            ' confirmed-selection path; when the form is not confirmed nothing is printed.
            TrailBalanceAllWithGroupPrint("", 0)
        End If
    End Sub

End Module
