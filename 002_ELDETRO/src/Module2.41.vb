' Builds an on-screen ledger for one party over a date range, reading money, journal, voucher,
' footer and mjournal detail rows through the shared connection G_Con and writing them day by day
' into a flex grid on a form passed in by the caller. An opening balance comes from
' ReturnOpeningStockValueTotal up to the day before the range. Each day then adds that function's
' two per-day amounts and every matching detail line to a running balance shown as Dr. or Cr. A
' final highlighted row holds the debit and credit totals and the closing balance, and the run is
' recorded in the user log.
Imports System.Data.OleDb
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports Microsoft.Office.Interop
Imports System.Threading.Thread
Imports NameSpaceOrdertaking
Imports NameSpaceItemGroup_quantity_wise
Partial Module Module2
    ''' <summary>
    ''' myform is a late-bound Object, so it must expose MSHFlexGrid1, Label1 to Label3 and Text,
    ''' and any mismatch shows up only at run time. Under On Error Resume Next, a failing query, a
    ''' missing field or an absent member does not stop the routine; the statement is skipped and
    ''' filling goes on, so the grid can end up partly filled.
    ''' </summary>
    Sub V6Ledger(ByVal myform As Object, ByRef PC As Integer, ByVal cdt1 As Date, ByVal cdt2 As Date)
        On Error Resume Next
        Dim str1 As String
        Dim rs1 As New ADODB.Recordset
        Dim rs2 As New ADODB.Recordset
        Dim SVN As String = String.Empty
        Dim count As Integer
        Dim newr As Integer
        Dim newc As Integer
        Dim newc1, newc2 As Integer, tr, body As Integer
        Dim newrow, openingcr, openingdb As Integer
        Dim Col1tr, ty As String
        Dim mt As String = String.Empty
        Dim myt As String = String.Empty
        Dim delimeterstr As String = String.Empty
        Dim delimeterstr1 As String = String.Empty
        Dim rs11 As New ADODB.Recordset
        Dim rs111 As New ADODB.Recordset
        Dim rs1111 As New ADODB.Recordset
        Dim newcon4 As String
        Dim rs4, rs5, rs6, rs7, rs15 As New ADODB.Recordset
        Dim Col1 As Object
        Dim pn As Object
        Dim Col3 As Object
        Dim ma As Object
        ' Whole party, money, voucher, journal and company tables are loaded once. Money, journal
        ' and voucher are cloned later as header sources, and the company recordset's current
        ' (first) row supplies yearfrom.
        If rs4.State = 1 Then rs4.Close()
        rs4 = Nothing
        rs4 = New ADODB.Recordset
        newcon4 = "select * from party"
        rs4.Open(newcon4, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
        If rs5.State = 1 Then rs5.Close()
        rs5 = Nothing
        rs5 = New ADODB.Recordset
        newcon4 = "select * from [money]"
        rs5.Open(newcon4, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
        If rs6.State = 1 Then rs6.Close()
        rs6 = Nothing
        rs6 = New ADODB.Recordset
        newcon4 = "select * from voucher"
        rs6.Open(newcon4, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
        If rs7.State = 1 Then rs7.Close()
        rs7 = Nothing
        rs7 = New ADODB.Recordset
        newcon4 = "select * from journal"
        rs7.Open(newcon4, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
        If rs15.State = 1 Then rs15.Close()
        rs15 = Nothing
        rs15 = New ADODB.Recordset
        newcon4 = "select * from company"
        rs15.Open(newcon4, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
        Dim newcon = String.Empty
        Dim frm As Date
        Dim op As Double = 0
        Dim CL As Double = 0
        Dim to1 As Date
        Dim rs16, rsd, rsd1, rs8, rs9 As New ADODB.Recordset

        Dim smallarray(7) As String

        ' rs4 is reopened for just this party; if no row matches, a message is shown and the
        ' routine exits before the form is touched.
        If rs4.State = 1 Then rs4.Close()
        rs4 = Nothing
        rs4 = New ADODB.Recordset
        newcon4 = "select * from party where pcode=" & PC
        rs4.Open(newcon4, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
        If rs4.RecordCount > 0 Then
            pn = rs4.Fields("pname").Value
            ma = rs4.Fields("accounttype").Value
        Else
            MsgBox("party Not Found")
            Exit Sub
        End If
        to1 = rs15.Fields("yearfrom").Value
        Dim OV As Double
        Dim fmdt As String = String.Empty
        Dim todt As String = String.Empty
        fmdt = Format$(cdt1, "MM/dd/yyyy")
        todt = Format$(cdt2, "MM/dd/yyyy")

        ' The balance carried in is computed from the start of the company year up to the day
        ' before cdt1, so it is the balance standing when the range begins.
        OV = ReturnOpeningStockValueTotal(rs15.Fields("yearfrom").Value, DateAdd(DateInterval.Day, -1, cdt1), 1)

        ' Setting Rows to 0 after ClearStructure removes any earlier ledger from the grid before
        ' the new layout is built.
        myform.Show()
        myform.MSHFlexGrid1.ClearStructure()
        myform.MSHFlexGrid1.Rows = 0
        If myform.MSHFlexGrid1.Visible = False Then
            myform.MSHFlexGrid1.Visible = True
        End If
        Col1 = 0
        Col3 = 0
        If rsd.State = 1 Then rsd.Close()
        rsd = Nothing
        rsd = New ADODB.Recordset
        ' Mid$ works on the date's text form. With text dd/MM/yyyy, positions 4-5, 1-2 and 7-10
        ' are rearranged to MM-dd-yyyy inside # marks for the date literal, so this relies on
        ' dates converting to two-digit dd/MM/yyyy text. Rows come back ordered by date, then by
        ' mno read as a number.
        newcon = "select moneydetail.* from  moneydetail where mdate between #" & Mid$(cdt1, 4, 2) & "-" & Mid$(cdt1, 1, 2) & "-" & Mid$(cdt1, 7, 4) & "# and #" & Mid$(cdt2, 4, 2) & "-" & Mid$(cdt2, 1, 2) & "-" & Mid$(cdt2, 7, 4) & "# and pcode = " & Trim$(Str(PC)) & " order by [mdate],val(mno)"
        rsd.Open(newcon, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
        ' Rows are counted into Col3 and the cursor is rewound to the first row.
        If rsd.RecordCount > 0 Then
            rsd.MoveFirst()
            Do While rsd.EOF = False
                Col3 = Col3 + 1
                rsd.MoveNext()
            Loop
            rsd.MoveFirst()
        End If
        Dim Col4, Col5 As Integer
        Col4 = 0
        If rsd1.State = 1 Then rsd1.Close()
        rsd1 = Nothing
        rsd1 = New ADODB.Recordset
        ' Selects every line of each voucher that is dated in range and has at least one line for
        ' this party, not only the party's own lines. The day loop later keeps only rows whose
        ' pcode equals PC. The row count is added to Col4.
        rsd1.Open("select voucherdetail.* from  voucherdetail where mno in (select voucher.mno from  voucher where mno in (select voucherdetail.mno from  voucherdetail where pcode = " & Trim$(Str(PC)) & ") and  mdate between #" & Mid$(cdt1, 4, 2) & "-" & Mid$(cdt1, 1, 2) & "-" & Mid$(cdt1, 7, 4) & "# and #" & Mid$(cdt2, 4, 2) & "-" & Mid$(cdt2, 1, 2) & "-" & Mid$(cdt2, 7, 4) & "#) order by [mdate],val(mno)", G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
        If rsd1.RecordCount > 0 Then
            rsd1.MoveFirst()
            Do While rsd1.EOF = False
                Col4 = Col4 + 1
                rsd1.MoveNext()
            Loop
            rsd1.MoveFirst()
        End If
        Col5 = 0
        If rs9.State = 1 Then rs9.Close()
        rs9 = Nothing
        rs9 = New ADODB.Recordset
        ' The journal query has the same shape as the voucher query, and its rows are also counted
        ' into Col4.
        rs9.Open("select journaldetail.* from  journaldetail where mno in (select journal.mno from  journal where mno in (select journaldetail.mno from  journaldetail where pcode = " & Trim$(Str(PC)) & ") and  mdate between #" & Mid$(cdt1, 4, 2) & "-" & Mid$(cdt1, 1, 2) & "-" & Mid$(cdt1, 7, 4) & "# and #" & Mid$(cdt2, 4, 2) & "-" & Mid$(cdt2, 1, 2) & "-" & Mid$(cdt2, 7, 4) & "#) order by [mdate],val(mno)", G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
        If rs9.RecordCount > 0 Then
            rs9.MoveFirst()
            Do While rs9.EOF = False
                Col4 = Col4 + 1
                rs9.MoveNext()
            Loop
            rs9.MoveFirst()
        End If
        If rs8.State = 1 Then rs8.Close()
        rs8 = Nothing
        rs8 = New ADODB.Recordset
        ' Unlike the other sources, both the party filter and the date filter apply to
        ' footerdetail itself, because no separate header table is joined.
        rs8.Open("select footerdetail.* from  footerdetail where mno in (select footerdetail.mno from  footerdetail where pcode = " & Trim$(Str(PC)) & " and  mdate between #" & Mid$(cdt1, 4, 2) & "-" & Mid$(cdt1, 1, 2) & "-" & Mid$(cdt1, 7, 4) & "# and #" & Mid$(cdt2, 4, 2) & "-" & Mid$(cdt2, 1, 2) & "-" & Mid$(cdt2, 7, 4) & "#) order by [mdate],val(mno)", G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
        If rs8.RecordCount > 0 Then
            rs8.MoveFirst()
        End If
        If rs16.State = 1 Then rs16.Close()
        rs16 = Nothing
        rs16 = New ADODB.Recordset
        ' The mjournal lines are selected the same way as journal lines, through the mjournal
        ' header's date.
        rs16.Open("select mjournaldetail.* from  mjournaldetail where mno in (select mjournal.mno from  mjournal where mno in (select mjournaldetail.mno from  mjournaldetail where pcode = " & Trim$(Str(PC)) & ") and  mdate between #" & Mid$(cdt1, 4, 2) & "-" & Mid$(cdt1, 1, 2) & "-" & Mid$(cdt1, 7, 4) & "# and #" & Mid$(cdt2, 4, 2) & "-" & Mid$(cdt2, 1, 2) & "-" & Mid$(cdt2, 7, 4) & "#) order by [mdate],val(mno)", G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
        If rs16.RecordCount > 0 Then
            rs16.MoveFirst()
        End If
        ' Seven columns, indexed 0 to 6. Row 0 is the fixed heading, row 1 holds the opening
        ' balance, and row 2 is the first ledger row.
        newc = 7
        myform.MSHFlexGrid1.Rows = 3
        With myform.MSHFlexGrid1
            .set_Cols(newc)
        End With
        myform.MSHFlexGrid1.FixedCols = 0
        myform.MSHFlexGrid1.FixedRows = 1
        myform.Text = "LEDGER -  " & LTrim(RTrim(pn))
        myform.Label1.Text = "LEDGER"
        myform.Label2.Text = LTrim(RTrim(pn))
        myform.Label3.Text = "LEDGER -  " & LTrim(RTrim(pn)) & " From: " & Format$(cdt1, "long date") & Space(5) & " To: " & Format$(cdt2, "long date")
        smallarray(1) = "Date"
        smallarray(2) = "Particulars"
        smallarray(3) = "No."
        smallarray(4) = "Debit Amt."
        smallarray(5) = "Credit Amt."
        smallarray(6) = "Balance"
        smallarray(7) = "Narration"
        ' smallarray is filled from index 1, so column newc takes element newc + 1. The uniform
        ' width of 1500 set here is overridden per column below.
        For newc = 0 To 6
            myform.MSHFlexGrid1.set_ColWidth(newc, 1500)
            myform.MSHFlexGrid1.set_TextMatrix(0, newc, smallarray(newc + 1))
        Next newc
        ' Columns 3 to 5 carry amounts and share one alignment; the text columns share the other.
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

        If rs4.RecordCount > 0 Then rs4.MoveFirst()
        frm = cdt1
        newr = 0
        op = 0
        CL = 0
        ' When OV is exactly zero, only the label is written and the balance cell stays empty.
        myform.MSHFlexGrid1.set_TextMatrix(1, 1, "Op. Bal. :")
        If OV > 0 Then
            myform.MSHFlexGrid1.set_TextMatrix(1, 5, Format$(OV, "########0.00") & " Dr.")
        ElseIf OV < 0 Then
            myform.MSHFlexGrid1.set_TextMatrix(1, 5, Format$(OV * -1, "########0.00") & " Cr.")
        End If
        newrow = 2
        ' One pass per calendar day from cdt1 to cdt2. Each pass rescans all five sources in full,
        ' so the work grows with the number of days times the number of rows.
        Do While frm <= cdt2
            openingcr = 0
            openingdb = 0
            ' openingcr and openingdb are Integers, so the Double results are rounded to whole
            ' numbers when assigned; for example, 12.6 becomes 13.
            openingcr = ReturnOpeningStockValueTotal(frm, frm, 2)
            openingdb = ReturnOpeningStockValueTotal(frm, frm, 3)
            ' A row is written only when either per-day amount is non-zero. Example: OV 100,
            ' openingcr 50, openingdb 0 puts 50.00 in column 3, writes 0.00 in column 4, and shows
            ' a balance of 150.00 Dr.
            If openingcr <> 0 Or openingdb <> 0 Then
                myform.MSHFlexGrid1.set_TextMatrix(newrow, 0, Format$(frm, "dd/MM/yyyy"))
                myform.MSHFlexGrid1.Rows = myform.MSHFlexGrid1.Rows + 1

                If openingcr >= 0 Then
                    myform.MSHFlexGrid1.set_TextMatrix(newrow, 3, Format$(openingcr, "########0.00"))
                    OV = OV + openingcr
                    op = op + openingcr
                ElseIf openingcr < 0 Then
                    myform.MSHFlexGrid1.set_TextMatrix(newrow, 4, Format$(openingcr * -1, "########0.00"))
                    OV = OV + openingcr * -1
                    op = op + openingcr * -1
                End If
                If openingdb >= 0 Then
                    myform.MSHFlexGrid1.set_TextMatrix(newrow, 4, Format$(openingdb, "########0.00"))
                    OV = OV - openingdb
                    CL = CL + openingdb
                ElseIf openingdb < 0 Then
                    myform.MSHFlexGrid1.set_TextMatrix(newrow, 4, Format$(openingdb * -1, "########0.00"))
                    OV = OV - openingdb * -1
                    CL = CL + openingdb * -1
                End If

                ' Here a zero balance prints as 0.00 Dr., whereas the transaction rows below print
                ' zero as Cr.
                If OV >= 0 Then
                    myform.MSHFlexGrid1.set_TextMatrix(newrow, 5, Format$(OV, "########0.00") & " Dr.")
                ElseIf OV < 0 Then
                    myform.MSHFlexGrid1.set_TextMatrix(newrow, 5, Format$(OV * -1, "########0.00") & " Cr.")
                End If
                newrow = newrow + 1
            End If
            ' rs4 no longer holds the party; from here it is the cursor over the current source's
            ' clone. Clone gives it its own position, so rewinding it leaves rsd, rs9 and the rest
            ' untouched.
            If rs4.State = 1 Then rs4.Close()
            myt = " "
            mt = " "
            delimeterstr = " "
            ' Sources in order: 1 money lines with header [Money] and prefix MRT-, 2 journal with
            ' JRL-, 3 voucher with VHR-, 4 footer with no header table, 5 mjournal with no prefix.
            ' Cases 4 and 5 close rs11.
            For newc1 = 1 To 5
                If newc1 = 1 Then
                    rs4 = rsd.Clone
                    rs11 = rs5.Clone
                    mt = "moneydetail"
                    delimeterstr = "[Money]"
                    myt = "MRT-"
                ElseIf newc1 = 2 Then
                    rs4 = rs9.Clone
                    rs11 = rs7.Clone
                    mt = "journaldetail"
                    delimeterstr = "Journal"
                    myt = "JRL-"
                ElseIf newc1 = 3 Then
                    rs4 = rsd1.Clone
                    rs11 = rs6.Clone
                    mt = "voucherdetail"
                    delimeterstr = "Voucher"
                    myt = "VHR-"
                ElseIf newc1 = 4 Then
                    rs4 = rs8.Clone
                    If rs11.State = 1 Then rs11.Close()
                    mt = "footerdetail"
                    delimeterstr = ""
                    myt = ""
                ElseIf newc1 = 5 Then
                    rs4 = rs16.Clone
                    If rs11.State = 1 Then rs11.Close()
                    mt = "mjournaldetail"
                    delimeterstr = "Mjournal"
                    myt = ""
                End If
                If rs4.State = 1 Then
                    If rs4.RecordCount > 0 Then rs4.MoveFirst()
                    Do While rs4.EOF = False
                        ' Both tests are needed: each recordset spans the whole range and includes
                        ' other parties' lines of the same entry.
                        If CDate(rs4.Fields("mdate").Value) = frm Then
                            If rs4.Fields("pcode").Value = PC Then
                                myform.MSHFlexGrid1.Rows = myform.MSHFlexGrid1.Rows + 1
                                myform.MSHFlexGrid1.set_TextMatrix(newrow, 0, Format$(frm, "dd/MM/yyyy"))

                                If newc1 <> 4 Then
                                    myform.MSHFlexGrid1.set_TextMatrix(newrow, 2, myt & LTrim(rs4.Fields("mno").Value))
                                Else
                                    ' Footer entries take their number prefix from their own type
                                    ' field instead of a fixed prefix.
                                    myform.MSHFlexGrid1.set_TextMatrix(newrow, 2, rs4.Fields("type").Value & "-" & LTrim(rs4.Fields("mno").Value))
                                End If
                                ty = LTrim(rs4.Fields("mno").Value)
                                ' The Particulars text names the counterpart: the first line of
                                ' the same mno on the opposite side, ordered by autoinc, read
                                ' through a join to party. Footer rows join on partycode and look
                                ' at the same side instead.
                                If UCase(rs4.Fields("acctype").Value) = "DR" Then
                                    If newc1 <> 4 Then
                                        If rs1.State = 1 Then rs1.Close()
                                        rs1 = Nothing
                                        rs1 = New ADODB.Recordset
                                        rs1.Open("select " & mt & ".pcode,party.pname as p2str from  " & mt & " inner join party on " & mt & ".pcode = party.pcode where mno ='" & Replace(LTrim(ty), "'", "''") & "' and ucase(acctype) = 'CR' order by autoinc ", G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
                                    Else
                                        If rs1.State = 1 Then rs1.Close()
                                        rs1 = Nothing
                                        rs1 = New ADODB.Recordset
                                        rs1.Open("select " & mt & ".partycode,party.pname as p2str from  " & mt & " inner join party on " & mt & ".partycode = party.pcode where mno ='" & Replace(LTrim(ty), "'", "''") & "' and ucase(acctype) = 'DR' order by autoinc ", G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
                                    End If
                                    myform.MSHFlexGrid1.set_TextMatrix(newrow, 1, "To " & rs1.Fields("p2str").Value)
                                    myform.MSHFlexGrid1.set_TextMatrix(newrow, 4, "")
                                    ' Debits add to the debit total op and raise the balance;
                                    ' credits add to CL and lower it. Example: from 150.00 Dr., a
                                    ' debit of 20 gives 170.00 Dr., and a later credit of 200
                                    ' gives -30, shown as 30.00 Cr.
                                    op = op + rs4.Fields("dramount").Value
                                    myform.MSHFlexGrid1.set_TextMatrix(newrow, 3, Format$(rs4.Fields("dramount").Value, "########0.00"))
                                    OV = OV + rs4.Fields("dramount").Value
                                Else
                                    If UCase(rs4.Fields("acctype").Value) = "CR" Then
                                        If newc1 <> 4 Then
                                            If rs1.State = 1 Then rs1.Close()
                                            rs1 = Nothing
                                            rs1 = New ADODB.Recordset
                                            rs1.Open("select " & mt & ".pcode,party.pname as p2str from  " & mt & " inner join party on " & mt & ".pcode = party.pcode where mno ='" & Replace(LTrim(ty), "'", "''") & "' and ucase(acctype) = 'DR' order by autoinc ", G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
                                        Else
                                            If rs1.State = 1 Then rs1.Close()
                                            rs1 = Nothing
                                            rs1 = New ADODB.Recordset
                                            rs1.Open("select " & mt & ".partycode,party.pname as p2str from  " & mt & " inner join party on " & mt & ".partycode = party.pcode where mno ='" & Replace(LTrim(ty), "'", "''") & "' and ucase(acctype) = 'CR' order by autoinc ", G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
                                        End If
                                        myform.MSHFlexGrid1.set_TextMatrix(newrow, 1, "By " & rs1.Fields("p2str").Value)
                                        myform.MSHFlexGrid1.set_TextMatrix(newrow, 4, Format$(rs4.Fields("cramount").Value, "########0.00"))
                                        CL = CL + rs4.Fields("cramount").Value
                                        myform.MSHFlexGrid1.set_TextMatrix(newrow, 3, "")
                                        OV = OV - rs4.Fields("cramount").Value
                                    End If
                                End If
                                ' A zero balance falls into the Else branch and prints as 0.00 Cr.
                                If OV > 0 Then
                                    myform.MSHFlexGrid1.set_TextMatrix(newrow, 5, Format$(OV, "########0.00") & " Dr.")
                                Else
                                    myform.MSHFlexGrid1.set_TextMatrix(newrow, 5, Format$(OV * -1, "########0.00") & " Cr.")
                                End If

                                If newc1 <> 4 Then
                                    If rs2.State = 1 Then rs2.Close()
                                    rs2 = Nothing
                                    rs2 = New ADODB.Recordset
                                    ' The header row is looked up by mno in the source's header
                                    ' table, with quotes in mno doubled inside the string literal.
                                    rs2.Open("select " & delimeterstr & ".* from  " & delimeterstr & " where mno='" & Replace(LTrim(rs4.Fields("mno").Value), "'", "''") & "'", G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
                                    If rs2.RecordCount > 0 Then
                                        myform.MSHFlexGrid1.set_TextMatrix(newrow, 6, rs2.Fields("narration").Value)
                                        ' Extra payment text, built from the header's mopno,
                                        ' mopdate, moppay, mopbank and cleardate, is written only
                                        ' when the mop field of rs11's current row is not "C".
                                        If rs11.Fields("mop").Value <> "C" Then
                                            myform.MSHFlexGrid1.set_TextMatrix(newrow, 8, "No. " & LTrim(RTrim(rs2.Fields("mopno").Value)) & " Dt." & Format(rs2.Fields("mopdate").Value, "dd/MM/yy") & ", " & LTrim(RTrim(rs2.Fields("moppay").Value)) & ", " & LTrim(RTrim(rs2.Fields("mopbank").Value)) & " C. Dt." & Format(rs2.Fields("cleardate").Value, "dd/MM/yy"))
                                        End If
                                    End If
                                Else
                                    ' Footer lines have no header table, so their own remarks
                                    ' field fills the narration column.
                                    myform.MSHFlexGrid1.set_TextMatrix(newrow, 6, rs4.Fields("remarks").Value)
                                End If
                                newrow = newrow + 1
                            End If
                        End If
                        rs4.MoveNext()
                    Loop
                End If
            Next newc1
            ' The date advances one day at a time, so the loop ends once frm passes cdt2.
            frm = DateAdd(DateInterval.Day, 1, frm)
        Loop
        newrow = newrow + 2
        ' newrow is recomputed from the row count, so it points at the freshly added last row
        ' whatever the counter held.
        myform.MSHFlexGrid1.Rows = myform.MSHFlexGrid1.Rows + 1
        newrow = myform.MSHFlexGrid1.Rows - 1
        ' CellBackColor paints the cell at the current Row and Col, which is why both are set
        ' before each colour. The row above the totals gets a blue first cell, and the totals
        ' cells are yellow.
        myform.MSHFlexGrid1.Row = newrow - 1
        myform.MSHFlexGrid1.Col = 0
        myform.MSHFlexGrid1.CellBackColor = Color.Blue
        myform.MSHFlexGrid1.set_TextMatrix(newrow, 1, "Total : ")
        myform.MSHFlexGrid1.Row = newrow
        myform.MSHFlexGrid1.Col = 1
        myform.MSHFlexGrid1.CellBackColor = Color.Yellow
        ' Column 4 gets the credit total CL and column 3 the debit total op, covering the per-day
        ' amounts and the detail lines but not the opening balance.
        myform.MSHFlexGrid1.set_TextMatrix(newrow, 4, Format$(CL, "########0.00"))

        myform.MSHFlexGrid1.Row = newrow
        myform.MSHFlexGrid1.Col = 4
        myform.MSHFlexGrid1.CellBackColor = Color.Yellow
        myform.MSHFlexGrid1.set_TextMatrix(newrow, 3, Format$(op, "########0.00"))

        myform.MSHFlexGrid1.Row = newrow
        myform.MSHFlexGrid1.Col = 3
        myform.MSHFlexGrid1.CellBackColor = Color.Yellow

        myform.MSHFlexGrid1.Row = newrow
        myform.MSHFlexGrid1.Col = 5
        myform.MSHFlexGrid1.CellBackColor = Color.Yellow
        ' The closing balance is the final OV, with zero shown as 0.00 Cr.
        If OV > 0 Then
            myform.MSHFlexGrid1.set_TextMatrix(newrow, 5, Format$(OV, "########0.00") & " Dr.")
        Else
            myform.MSHFlexGrid1.set_TextMatrix(newrow, 5, Format$(OV * -1, "########0.00") & " Cr.")
        End If
        ' The log entry carries the form caption and the heading text, cut to at most 200
        ' characters by Mid$.
        PmsUtl.WriteUserlog(myform.Text, Mid$(myform.Label3.Text, 1, 200), str1, LoginOperator, "", "", "", "", Nothing, 1, 0)

    End Sub

End Module
