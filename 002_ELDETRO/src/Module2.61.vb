' Builds an outstanding-bills view for one party on a flex grid passed in by the caller, listing
' every unpaid opening balance and then, for each day of the given range, that day's unpaid sales,
' transfers, credits, money receipts and journal entries. Six DAO recordsets are opened up front
' from the shared database, filtered to the party code and to rows whose paid amount falls short
' of the billed amount. The date loop then rescans each set once per day, so rows come out grouped
' by date and, within a day, in the fixed source order. Credits, money receipts and credit-side
' journals reduce the running due total, which is written as a closing row.
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
Imports pmsCommonNet4v2.CommonProcedures
Imports AxMSHFlexGridArray
Imports System.Data.OleDb

Imports Microsoft.Vbe.Interop
Imports Newtonsoft.Json
Imports System.IO.Compression
Imports pmsEssAcUploadDll
Imports System.Net.Http
Imports System.Net.Http.Headers
Imports Microsoft.Office.Interop.Access.Dao

Partial Module Module2

    ''' <summary>
    ''' Parameters are untyped ByRef, so they bind as Object and are late-bound. TargetGrid must
    ''' expose MSHFlexGrid-style members (rows, cols, set_TextMatrix and so on).
    ''' </summary>
    Public Sub AgeOutPartyOnGrid(ByRef P_PCODE, ByRef P_StartDt, ByRef P_EndDt, ByRef TargetGrid)
        ' With Resume Next in force, any failing statement is skipped and the method carries on. A
        ' party that is not found shows the message and still runs the queries, and a cell write
        ' that fails leaves that cell blank.
        On Error Resume Next
        Dim ll As Object, opnamt As Double, intrst As Double, RunningBalancePrinting As Double, pname As String, rr As Integer, prebl As Double, recs As Integer
        Dim rec13 As Recordset, rec2 As Recordset, rec5 As Recordset, rec6 As Recordset, rec12 As Recordset, pc As Integer, rec14 As Recordset
        Dim ptr As Integer, cnt As Integer, cols As Integer, recs2 As Integer, recs22 As Integer, recs5 As Integer, recs6 As Integer, recs7 As Integer, pc1 As Integer, i As Integer
        Dim amt As Double
        Dim rec22 As Recordset
        Dim party As String
        ' DAO table-type Seek uses whichever index is current, so these are set before any Seek
        ' below. Mytable3 is sought by party code, and mytable9 and mytable888 by voucher number.
        Mytable3.Index = "party1"
        mytable9.Index = "money1"
        mytable11.Index = "voucher1"
        mytable888.Index = "journal1"
        Dim cdt3 As String = ""
        Dim lastdt As Date
        Dim opbal As Double = 0, totopbal As Double = 0
        Dim prbal As Double
        Dim cdt4 As Date
        Dim rec15 As Recordset
        Dim res As Recordset
        Dim hdr(8) As String

        pc = P_PCODE
        Mytable3.Seek("=", pc)
        If Not Mytable3.NoMatch Then
            party = Mytable3.Fields("pname").Value
        Else
            MsgBox("party Not Found")
        End If

        ' The range bounds are kept in cdt1 and cdt2, which the day loop and the ReturnBalance
        ' call read. cdt2 is used with AddDays, so it holds a Date.
        cdt1 = P_StartDt
        cdt2 = P_EndDt


        '****openingbalance
        recs = 0
        rr = 0
        ' Str puts a leading space before a positive number and LTrim removes it, so code 42
        ' becomes "pcode = 42". Opening balances have no date filter, so every unpaid one is
        ' listed whatever the range.
        res = Db.OpenRecordset("select openingbalance.* from  openingbalance where paid < dramount and type = 'Distribution' and pcode = " + LTrim(Str(pc)) + " order by [no1],date", RecordsetTypeEnum.dbOpenDynaset)

        ' This and the similar loops below walk each recordset to EOF. The sets are rewound with
        ' MoveFirst before they are read for the grid.
        If res.RecordCount > 0 Then
            res.MoveFirst()
            Do While Not res.EOF
                rr = rr + 1
                res.MoveNext()
            Loop
        End If

        '*****sale
        rec13 = Db.OpenRecordset("select sale.* from  sale where paid < gross  and pcode = " + LTrim(Str(pc)) + " order by [invdate],[invno]", RecordsetTypeEnum.dbOpenDynaset)

        If rec13.RecordCount > 0 Then
            rec13.MoveFirst()
            Do While Not rec13.EOF
                recs = recs + 1
                rec13.MoveNext()
            Loop
        End If

        '*****credit
        recs2 = 0
        rec2 = Db.OpenRecordset("select credit.* from  credit where paid <> gross and pcode = " + LTrim(Str(pc)) + " order by [creditdate],[creditno]", RecordsetTypeEnum.dbOpenDynaset)
        If rec2.RecordCount > 0 Then
            rec2.MoveFirst()
            Do While Not rec2.EOF
                recs2 = recs2 + 1
                rec2.MoveNext()
            Loop
        End If

        '*****transferout
        recs22 = 0
        rec22 = Db.OpenRecordset("select transferout.* from  transferout where paid < gross and pcode = " + LTrim(Str(pc)) + " Order by [invdate],[invno]", RecordsetTypeEnum.dbOpenDynaset)
        If rec22.RecordCount > 0 Then
            rec22.MoveFirst()
            Do While Not rec22.EOF
                recs = recs + 1
                rec22.MoveNext()
            Loop
        End If
        '*****moneydetail
        recs5 = 0
        rec5 = Db.OpenRecordset("select moneydetail.* from  moneydetail where paid < cramount and pcode = " + LTrim(Str(pc)) + " order by [mdate],[mno]", RecordsetTypeEnum.dbOpenDynaset)
        If rec5.RecordCount > 0 Then
            rec5.MoveFirst()
            Do While Not rec5.EOF
                recs5 = recs5 + 1
                rec5.MoveNext()
            Loop
        End If


        '*****journaldetail
        recs6 = 0
        ' A journal line counts as outstanding if either its debit or its credit side exceeds the
        ' paid amount.
        rec6 = Db.OpenRecordset("select journaldetail.* from  journaldetail where (paid < dramount or paid < cramount) and pcode = " + LTrim(Str(pc)) + " order by [mdate],[mno]", RecordsetTypeEnum.dbOpenDynaset)
        If rec6.RecordCount > 0 Then
            rec6.MoveFirst()
            Do While Not rec6.EOF
                recs7 = recs7 + 1
                rec6.MoveNext()
            Loop
        End If

        cols = 5

        TargetGrid.Visible = True

        ' Row 0 holds headers. Data rows start at ptr = 1, and each entry adds one row before it
        ' writes at ptr, so the grid grows as rows are filled.
        TargetGrid.rows = 3
        TargetGrid.cols = cols
        TargetGrid.FixedCols = 1


        If rec13.RecordCount > 0 Then rec13.MoveFirst()
        If rec5.RecordCount > 0 Then rec5.MoveFirst()

        hdr(1) = "No."
        hdr(2) = "Bill Amt."
        hdr(3) = "Bill Date"
        hdr(4) = "Due Amt."
        hdr(5) = "Narration"

        lastdt = cdt1
        cnt = 0
        ' hdr is filled from index 1, so column i takes hdr(i + 1) and hdr(0) is never shown.
        For i = 0 To 4
            TargetGrid.set_TextMatrix(0, i, hdr(i + 1))
        Next
        ' In flex-grid alignment codes, 1 is left-centre and 7 is right-centre. The amount columns
        ' 1 and 3 are right-aligned and the text columns are left-aligned. Widths below are in
        ' twips.
        TargetGrid.set_ColAlignment(0, 1)
        TargetGrid.set_ColAlignment(1, 7)
        TargetGrid.set_ColAlignment(2, 1)
        TargetGrid.set_ColAlignment(3, 7)
        TargetGrid.set_ColAlignment(4, 1)

        TargetGrid.set_ColWidth(0, 1600)
        TargetGrid.set_ColWidth(1, 1600)
        TargetGrid.set_ColWidth(2, 1600)
        TargetGrid.set_ColWidth(3, 1600)
        TargetGrid.set_ColWidth(4, 2000)

        lastdt = cdt1
        cnt = 0
        RunningBalancePrinting = 0

        Mytable52.Index = "district1"
        prbal = ReturnBalance(pc, cdt2.AddDays(1), 1, 1, Nothing, Nothing)

        ptr = 1

        If res.RecordCount > 0 Then res.MoveFirst()

        ' Opening balances come first, ahead of the dated entries. Each one adds dramount minus
        ' paid to the due total. For example, 500 billed with 200 paid shows 300.00 and adds 300.
        Do While Not res.EOF
            TargetGrid.rows = TargetGrid.rows + 1
            TargetGrid.set_TextMatrix(ptr, 0, "Opn. - " + LTrim(res.Fields("no1").Value))
            TargetGrid.set_TextMatrix(ptr, 1, Format(res.Fields("dramount").Value, "########0.00"))
            TargetGrid.set_TextMatrix(ptr, 2, Format(res.Fields("date").Value, "dd/MM/yyyy"))
            TargetGrid.set_TextMatrix(ptr, 3, Format(res.Fields("dramount").Value - res.Fields("paid").Value, "########0.00"))
            RunningBalancePrinting = RunningBalancePrinting + res.Fields("dramount").Value - res.Fields("paid").Value
            TargetGrid.set_TextMatrix(ptr, 4, res.Fields("narration").Value)
            ptr = ptr + 1
            res.MoveNext()
        Loop

        ' The loop steps one day at a time from the start date through the end date inclusive. An
        ' unpaid item dated outside the range is never matched, so it neither appears nor counts
        ' toward the total.
        Do While Not lastdt > cdt2
            '*************sale**********************
            If rec13.RecordCount > 0 Then rec13.MoveFirst()
            Do While Not rec13.EOF
                ' Only rows whose date equals the current day are written. The whole set is
                ' scanned every day, so run time grows with days × rows.
                If rec13.Fields("invdate").Value = lastdt Then
                    TargetGrid.rows = TargetGrid.rows + 1
                    TargetGrid.set_TextMatrix(ptr, 0, "Whole - " + LTrim(rec13.Fields("invno").Value))
                    TargetGrid.set_TextMatrix(ptr, 1, Format(rec13.Fields("gross").Value, "########0.00"))
                    TargetGrid.set_TextMatrix(ptr, 2, Format(rec13.Fields("invdate").Value, "dd/MM/yyyy"))
                    ' The format "########0.00" always gives at least one integer digit and two
                    ' decimals. For example, 1234.5 becomes "1234.50" and 0.3 becomes "0.30".
                    TargetGrid.set_TextMatrix(ptr, 3, Format(rec13.Fields("gross").Value - rec13.Fields("paid").Value, "########0.00"))
                    RunningBalancePrinting = RunningBalancePrinting + rec13.Fields("gross").Value - rec13.Fields("paid").Value
                    TargetGrid.set_TextMatrix(ptr, 4, rec13.Fields("remarks").Value)
                    ptr = ptr + 1
                End If
                rec13.MoveNext()
            Loop

            '*************tfrin**********************
            If rec22.RecordCount > 0 Then rec22.MoveFirst()
            Do While Not rec22.EOF
                If rec22.Fields("invdate").Value = lastdt Then
                    TargetGrid.rows = TargetGrid.rows + 1
                    ' The label text for a transfer row is read from a stored parameter rather
                    ' than fixed in code.
                    TargetGrid.set_TextMatrix(ptr, 0, GetParameterDataTable("toutreportword", False, 0) + " - " + LTrim(rec22.Fields("invno").Value))
                    TargetGrid.set_TextMatrix(ptr, 1, Format(rec22.Fields("gross").Value, "########0.00"))
                    TargetGrid.set_TextMatrix(ptr, 2, Format(rec22.Fields("invdate").Value, "dd/MM/yyyy"))
                    TargetGrid.set_TextMatrix(ptr, 3, Format(rec22.Fields("gross").Value - rec22.Fields("paid").Value, "########0.00"))
                    RunningBalancePrinting = RunningBalancePrinting + rec22.Fields("gross").Value - rec22.Fields("paid").Value
                    TargetGrid.set_TextMatrix(ptr, 4, rec22.Fields("remarks").Value)
                    ptr = ptr + 1
                End If
                rec22.MoveNext()
            Loop


            If rec2.RecordCount > 0 Then rec2.MoveFirst()
            Do While Not rec2.EOF
                If rec2.Fields("creditdate").Value = lastdt Then
                    TargetGrid.rows = TargetGrid.rows + 1
                    TargetGrid.set_TextMatrix(ptr, 0, "Credit - " + LTrim(RTrim(Str(rec2.Fields("creditno").Value))))
                    TargetGrid.set_TextMatrix(ptr, 1, Format(rec2.Fields("gross").Value, "########0.00"))

                    TargetGrid.set_TextMatrix(ptr, 2, Format(rec2.Fields("creditdate").Value, "dd/MM/yyyy"))
                    ' Credits show their unpaid part as a negative due amount and are subtracted
                    ' from the total. For example, gross 200 with paid 50 shows -150.00 and lowers
                    ' the total by 150.
                    TargetGrid.set_TextMatrix(ptr, 3, Format((rec2.Fields("gross").Value - rec2.Fields("paid").Value) * -1, "########0.00"))
                    RunningBalancePrinting = RunningBalancePrinting - (rec2.Fields("gross").Value - rec2.Fields("paid").Value)
                    TargetGrid.set_TextMatrix(ptr, 4, rec2.Fields("remarks").Value)
                    ptr = ptr + 1
                End If
                rec2.MoveNext()
            Loop
            If rec5.RecordCount > 0 Then rec5.MoveFirst()

            Do While Not rec5.EOF
                If rec5.Fields("mdate").Value = lastdt Then
                    If rec5.Fields("pcode").Value = pc Then
                        TargetGrid.rows = TargetGrid.rows + 1
                        TargetGrid.set_TextMatrix(ptr, 0, "Money - " + LTrim(rec5.Fields("mno").Value))
                        TargetGrid.set_TextMatrix(ptr, 1, Format(rec5.Fields("cramount").Value, "########0.00"))

                        ' The bill date comes from lastdt, which equals mdate for any row that
                        ' reaches this point.
                        TargetGrid.set_TextMatrix(ptr, 2, Format(lastdt, "dd/MM/yyyy"))
                        TargetGrid.set_TextMatrix(ptr, 3, Format((rec5.Fields("cramount").Value - rec5.Fields("paid").Value) * -1, "########0.00"))

                        RunningBalancePrinting = RunningBalancePrinting - (rec5.Fields("cramount").Value - rec5.Fields("paid").Value)

                        ' The narration is read from the matching money voucher, found by mno. If
                        ' no voucher matches, the narration cell stays empty.
                        mytable9.Seek("=", rec5.Fields("mno").Value)
                        If Not mytable9.NoMatch Then
                            TargetGrid.set_TextMatrix(ptr, 4, mytable9.Fields("narration").Value)
                        End If

                        ptr = ptr + 1
                    End If
                End If
                rec5.MoveNext()
            Loop
            pc1 = 0
            If rec6.RecordCount > 0 Then rec6.MoveFirst()

            Do While Not rec6.EOF
                cdt4 = rec6.Fields("mdate").Value
                If rec6.Fields("mdate").Value = lastdt Then
                    If rec6.Fields("pcode").Value = pc Then
                        TargetGrid.rows = TargetGrid.rows + 1
                        TargetGrid.set_TextMatrix(ptr, 2, Format(lastdt, "dd/MM/yyyy"))
                        pname = rec6.Fields("mno").Value
                        TargetGrid.set_TextMatrix(ptr, 0, "Journal - " + LTrim(rec6.Fields("mno").Value))
                        ' A positive credit side makes the journal amount negative, so it lowers
                        ' the total. Otherwise the debit side is added. For example, cramount 300
                        ' gives -300.00 in both the bill and due columns.
                        If Val(rec6.Fields("cramount").Value) > 0 Then
                            amt = rec6.Fields("cramount").Value * -1
                            TargetGrid.set_TextMatrix(ptr, 1, Format(amt, "########0.00"))
                        Else
                            amt = rec6.Fields("dramount").Value
                            TargetGrid.set_TextMatrix(ptr, 1, Format(amt, "########0.00"))

                        End If
                        TargetGrid.rows = TargetGrid.rows + 1
                        prebl = 0
                        prebl = opnamt + amt
                        ' For journals the due column shows the full signed amount, not reduced by
                        ' paid. This differs from the other sources.
                        TargetGrid.set_TextMatrix(ptr, 3, Format(amt, "########0.00"))
                        RunningBalancePrinting = RunningBalancePrinting + amt
                        ' The narration comes from the journal header found by mno through the
                        ' "journal1" index.
                        mytable888.Seek("=", rec6.Fields("mno").Value)
                        If Not mytable888.NoMatch Then
                            TargetGrid.set_TextMatrix(ptr, 4, mytable888.Fields("narration").Value)
                        End If
                        ptr = ptr + 1
                    End If
                End If
                rec6.MoveNext()
            Loop
            lastdt = lastdt.AddDays(1)
        Loop
        ' The closing row writes the label in column 0 and the accumulated due total in column 3.
        ' That total is the unpaid opening balances plus the in-range entries, with credits,
        ' receipts and credit-side journals subtracted.
        TargetGrid.rows = TargetGrid.rows + 1
        ptr = ptr + 1
        TargetGrid.set_TextMatrix(ptr, 0, "Due Amt:")

        TargetGrid.set_TextMatrix(ptr, 3, Format(RunningBalancePrinting, "########0.00"))
        TargetGrid.sendtoback()
        TargetGrid.Focus()
        ' Records the action in the user log, passing the form caption and at most the first 200
        ' characters of its Label3 text.
        WriteUserlog(Form11.Text, Mid(Form11.Label3.Text, 1, 200), ll, LoginOperator, "", "", "", "", Nothing, 1, 0)
    End Sub

End Module
