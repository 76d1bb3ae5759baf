' Builds an expense report in a form's MSHFlexGrid from two rounds of ADODB queries. The first
' round finds credit-side detail lines in vouchers, journals and multi journals dated between cdt1
' and cdt2, for parties whose account type is 16 or 17. It collects the distinct document numbers
' of each kind. The second round reads the debit-side lines of those documents for the parties in
' accCode and writes one grid row per line, filling document-level columns only on each document's
' first row. Helper functions supply invoice details, adjusted amounts and the credit amounts
' added after each document, and a grand total row and a user log entry finish the run.
Imports ADODB

Partial Module Module2
    ''' <summary>
    ''' incl picks the source tables as a comma list of 1, 2 and 3, and an empty string means all
    ''' three. grp switches to the account-wise heading, leaves a blank row under the header and
    ''' moves the final selected cell. accCode is pasted as-is into SQL IN lists, so it must already
    ''' be a comma-separated list of party codes written as SQL literals.
    ''' </summary>
    Public Sub as_ExpencesReport_CR_081011(ByVal myform As Object, ByVal accCode As String, ByVal incl As String, ByVal grp As Boolean)
        ' accCode is passed as parameter
        ' incl : Voucher, Journal, Multi Journal

        On Error Resume Next
        Dim a
        Dim vType As String = String.Empty

        myform.Text = "|| Expense Report ||"
        myform.Label3.Font = New System.Drawing.Font(myform.Label3.Font.name.ToString, CType(myform.Label3.Font.size, Single), System.Drawing.FontStyle.Bold)
        If grp = True Then
            ' vType is still empty at this point, so the heading carries only the wording and the
            ' date range.
            myform.Label3.Text = "(Account Wise) Expense Report " & vType & " From : " & Format(cdt1, "dd/MM/yy") & " To: " & Format(cdt2, "dd/MM/yy")
        Else
            myform.Label3.Text = "Expense Report " & vType & " From : " & Format(cdt1, "dd/MM/yy") & " To: " & Format(cdt2, "dd/MM/yy")
        End If
        myform.Show()
        Dim j As Double
        Dim total As Double
        Dim GrandTotal As Double

        With myform.MSHFlexGrid1
            ' The header sits in row 0. Amount columns 3, 4, 13 and 14 use alignment 7
            ' (right-centre) and the others use 1 (left-centre).
            .Cols = 16

            ' Cutting the grid back to one row drops anything from an earlier run, keeping only
            ' the header.
            .Rows = 1
            .TextMatrix(0, 0) = "DATE"
            .ColWidth(0) = 1100
            .ColAlignment(0) = 1

            .TextMatrix(0, 1) = "PARTICULAR"
            .ColWidth(1) = 3000
            .ColAlignment(1) = 1

            .TextMatrix(0, 2) = "MNO"
            .ColWidth(2) = 1500
            .ColAlignment(2) = 1

            .TextMatrix(0, 3) = "DR AMOUNT"
            .ColWidth(3) = 1500
            .ColAlignment(3) = 7

            .TextMatrix(0, 4) = "CR AMOUNT"
            .ColWidth(4) = 1500
            .ColAlignment(4) = 7

            .TextMatrix(0, 5) = "NARRATION"
            .ColWidth(5) = 3000
            .ColAlignment(5) = 1

            .TextMatrix(0, 6) = "PAY MODE"
            .ColWidth(6) = 1300
            .ColAlignment(6) = 1


            .TextMatrix(0, 7) = "DD/CH NO"
            .ColWidth(7) = 1500
            .ColAlignment(7) = 1

            .TextMatrix(0, 8) = "DD/CH DATE"
            .ColWidth(8) = 1300
            .ColAlignment(8) = 1

            .TextMatrix(0, 9) = "SNO"
            .ColWidth(9) = 2000
            .ColAlignment(9) = 1

            .TextMatrix(0, 10) = "INVNO"
            .ColWidth(10) = 2000
            .ColAlignment(10) = 1

            .TextMatrix(0, 11) = "SDATE"
            .ColWidth(11) = 2000
            .ColAlignment(11) = 1

            .TextMatrix(0, 12) = "INV DATE"
            .ColWidth(12) = 2000
            .ColAlignment(12) = 1

            .TextMatrix(0, 13) = "INV AMT"
            .ColWidth(13) = 2000
            .ColAlignment(13) = 7

            .TextMatrix(0, 14) = "ADJ AMT"
            .ColWidth(14) = 2000
            .ColAlignment(14) = 7

            .TextMatrix(0, 15) = "BANK NAME"
            .ColWidth(15) = 2000
            .ColAlignment(15) = 1

            ' In account-wise mode an empty row follows the header, which is why the final
            ' selection starts on row 2.
            If grp = True Then .Rows = .Rows + 1

            Dim ssql1 As String = String.Empty
            Dim ssql2 As String = String.Empty
            Dim ssql3 As String = String.Empty

            ' Each first-round query keeps only credit lines with a positive amount whose party
            ' has account type 16 or 17 and whose date falls in cdt1..cdt2, written as
            ' #MM/dd/yyyy# literals. Each row is tagged with its source: V, J or M. Multi journal
            ' Ids is the bare mno, while the other two prefix the document type.
            ssql1 = "SELECT voucher.mdate, voucher.mno AS mno, voucher.type+'-'+voucher.mno AS Ids, " & _
                   "voucherdetail.pcode, party.accounttype, voucherdetail.cramount,'V' as tName " & _
                  "FROM (party RIGHT JOIN voucherdetail ON party.pcode = voucherdetail.pcode) RIGHT JOIN voucher ON voucherdetail.mno = voucher.mno " & _
                  "WHERE (((voucher.mdate) Between #" & Format(cdt1, "MM/dd/yyyy") & "# And #" & Format(cdt2, "MM/dd/yyyy") & "#) AND ((party.accounttype) In (16,17))) and voucherdetail.cramount>0 and voucherdetail.acctype='Cr'"

            ssql2 = "SELECT journal.mdate, journal.mno AS mno, journal.type+'-'+journal.mno AS Ids, " & _
                   "journaldetail.pcode, party.accounttype, journaldetail.cramount,'J' as tName " & _
                  "FROM (party RIGHT JOIN journaldetail ON party.pcode = journaldetail.pcode) RIGHT JOIN journal ON journaldetail.mno = journal.mno " & _
                  "WHERE (((journal.mdate) Between #" & Format(cdt1, "MM/dd/yyyy") & "# And #" & Format(cdt2, "MM/dd/yyyy") & "#) AND ((party.accounttype) In (16,17))) and journaldetail.cramount>0 and journaldetail.acctype='Cr'"

            ssql3 = "SELECT mjournal.mdate, mjournal.mno AS mno, mjournal.mno AS Ids, " & _
                    "mjournaldetail.pcode, party.accounttype, mjournaldetail.cramount,'M' as tName " & _
                   "FROM (party RIGHT JOIN mjournaldetail ON party.pcode = mjournaldetail.pcode) RIGHT JOIN mjournal ON mjournaldetail.mno = mjournal.mno " & _
                   "WHERE (((mjournal.mdate) Between #" & Format(cdt1, "MM/dd/yyyy") & "# And #" & Format(cdt2, "MM/dd/yyyy") & "#) AND ((party.accounttype) In (16,17))) and mjournaldetail.cramount>0 and mjournaldetail.acctype='Cr'"

            Dim sSQLF As String = String.Empty
            Dim s1 As String = String.Empty
            Dim s2 As String = String.Empty
            ' The chosen query is wrapped in SELECT DISTINCT over date, number, Ids and tag, so a
            ' document with several matching credit lines gives one row.
            s1 = " select distinct mdate,mno,ids,tname from ("
            s2 = " ) "

            ' The same incl codes choose the second-round queries further down. Any value not
            ' listed here leaves sSQLF empty.
            If incl = "1" Then
                sSQLF = ssql1
                vType = "(Voucher)"
            ElseIf incl = "2" Then
                sSQLF = ssql2
                vType = "(Journal)"
            ElseIf incl = "3" Then
                sSQLF = ssql3
                vType = "(Multi Journal)"
            ElseIf incl = "1,2,3" Or incl = "" Then
                ' UNION also drops rows that are identical across the combined sources.
                sSQLF = ssql1 & " union " & ssql2 & " union " & ssql3
                vType = "(All)"
            ElseIf incl = "1,2" Then
                sSQLF = ssql1 & " union " & ssql2
                vType = "(Voucher && Journal)"
            ElseIf incl = "1,3" Then
                sSQLF = ssql1 & " union " & ssql3
                vType = "(Voucher && Multi Journal)"
            ElseIf incl = "2,3" Then
                sSQLF = ssql2 & " union " & ssql3
                vType = "(Journal && Multi Journal)"
            End If

            sSQLF = s1 & sSQLF & s2

            Dim TotalAmount As Double = 0
            Dim GTotalAmount As Double = 0

            Dim RdRst As New ADODB.Recordset
            Dim TRow As Long = 0

            ' A static cursor is used so that RecordCount gives the real row count tested below.
            RdRst.Open(sSQLF, G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)

            Sk_ModGlobalForDAO.Sk_HideProgressWnd()
            Dim tmpCnt As Long = 0
            Dim Strr As String = String.Empty

            Dim GrandTotal1 As Double = 0
            Dim GrandTotal2 As Double = 0
            Dim vchTnos As String = String.Empty
            Dim JrnTnos As String = String.Empty
            Dim MJrnTnos As String = String.Empty

            If RdRst.RecordCount > 0 Then
                Strr = "Collecting Records....."

                ' Document numbers are sorted into three lists by tag, each quoted with inner
                ' single quotes doubled. For example, mno values A1 and O'B give 'A1','O''B',
                ' ready to drop into an SQL IN list.
                Do Until RdRst.EOF
                    If RdRst.Fields("tname").Value = "V" Then
                        If vchTnos = "" Then vchTnos = "'" & Replace(RdRst.Fields("mno").Value & "", "'", "''") & "'" Else vchTnos = vchTnos & ",'" & Replace(RdRst.Fields("mno").Value & "", "'", "''") & "'"
                    ElseIf RdRst.Fields("tname").Value = "J" Then
                        If JrnTnos = "" Then JrnTnos = "'" & Replace(RdRst.Fields("mno").Value & "", "'", "''") & "'" Else JrnTnos = JrnTnos & ",'" & Replace(RdRst.Fields("mno").Value & "", "'", "''") & "'"
                    ElseIf RdRst.Fields("tname").Value = "M" Then
                        If MJrnTnos = "" Then MJrnTnos = "'" & Replace(RdRst.Fields("mno").Value & "", "'", "''") & "'" Else MJrnTnos = MJrnTnos & ",'" & Replace(RdRst.Fields("mno").Value & "", "'", "''") & "'"
                    End If

                RdRst.MoveNext()
                Loop
            End If

            RdRst.Close()

            Dim ssql4 As String = String.Empty
            Dim ssql5 As String = String.Empty
            Dim ssql6 As String = String.Empty
            Dim c1 As String = String.Empty

            ' Second round: a query is built only for kinds whose list is non-empty. It pulls the
            ' debit lines of those documents for the parties in accCode, with party name and
            ' payment details. The constant tp (4 voucher, 21 journal, 12 multi journal) travels
            ' with each row and is passed to the helper functions.
            If vchTnos <> "" Then
                ' The voucher and journal parts end in UNION so the next part can be appended
                ' directly.
                ssql4 = " SELECT voucher.mdate, voucher.mno AS mno, voucher.type+'-'+voucher.mno AS Ids," & _
                        "party.pname, voucherdetail.dramount, voucher.mop, " & _
                        " voucher.mopdate, voucher.mopno, voucher.narration, voucher.mopbank , 4 as tp" & _
                         " FROM  ((party RIGHT OUTER JOIN voucherdetail ON party.pcode = voucherdetail.pcode) RIGHT OUTER JOIN voucher ON voucherdetail.mno = voucher.mno) " & _
                        " WHERE (voucherdetail.acctype = 'Dr') " & _
                        " and voucher.mdate between #" & Format(cdt1, "MM/dd/yyyy") & "# and #" & Format(cdt2, "MM/dd/yyyy") & "# and voucherdetail.pcode in (" & accCode & ") and voucher.mno  in (" & vchTnos & ") UNION "
                ' c1 records which kinds produced a query, for example 1,3 when only vouchers and
                ' multi journals matched.
                If c1 = "" Then c1 = "1" Else c1 = c1 & ",1"
            End If

            If JrnTnos <> "" Then
                ssql5 = " SELECT journal.mdate, journal.mno AS mno, journal.type+'-'+journal.mno AS Ids, " & _
                        "party.pname, journaldetail.dramount, journal.mop, " & _
                        " journal.mopdate, journal.mopno, journal.narration, journal.mopbank , 21 as tp" & _
                         " FROM ((party RIGHT OUTER JOIN journaldetail ON party.pcode = journaldetail.pcode) RIGHT OUTER JOIN journal ON journaldetail.mno = journal.mno) " & _
                        " WHERE (journaldetail.acctype = 'Dr') " & _
                        " and journal.mdate between #" & Format(cdt1, "MM/dd/yyyy") & "# and #" & Format(cdt2, "MM/dd/yyyy") & "# and journaldetail.pcode in (" & accCode & ") and journal.mno in (" & JrnTnos & ") UNION "
                If c1 = "" Then c1 = "2" Else c1 = c1 & ",2"
            End If

            If MJrnTnos <> "" Then
                ssql6 = "SELECT mjournal.mdate, mjournal.mno AS mno, mjournal.mno AS Ids, " & _
                     "party.pname,  mjournaldetail.dramount, mjournal.mop, " & _
                     " mjournal.mopdate, mjournal.mopno, mjournal.narration, mjournal.mopbank , 12 as tp" & _
                     " FROM ((party RIGHT OUTER JOIN mjournaldetail ON party.pcode = mjournaldetail.pcode) RIGHT OUTER JOIN mjournal ON mjournaldetail.mno = mjournal.mno) " & _
                     " WHERE (mjournaldetail.acctype = 'Dr') " & _
                     " and mjournal.mdate between #" & Format(cdt1, "MM/dd/yyyy") & "# and #" & Format(cdt2, "MM/dd/yyyy") & "# and mjournaldetail.pcode in (" & accCode & ") and mjournal.mno in (" & MJrnTnos & ")"
                If c1 = "" Then c1 = "3" Else c1 = c1 & ",3"
            End If

            Dim sSql11 As String = String.Empty
            Dim s11 As String = String.Empty
            Dim s21 As String = String.Empty
            s11 = "Select mdate,mno,ids,pname,dramount,mop,mopdate,mopno,narration,mopbank,tp from ("
            s21 = " ) order by mdate,mno,pname"


            ' Parts for kinds with no documents are empty strings, so concatenating them only adds
            ' the parts that exist.
            If incl = "1" Then
                sSql11 = ssql4
            ElseIf incl = "2" Then
                sSql11 = ssql5
            ElseIf incl = "3" Then
                sSql11 = ssql6
            ElseIf incl = "1,2,3" Or incl = "" Then
                sSql11 = ssql4 & ssql5 & ssql6
            ElseIf incl = "1,2" Then
                sSql11 = ssql4 & ssql5
            ElseIf incl = "1,3" Then
                sSql11 = ssql4 & ssql6
            ElseIf incl = "2,3" Then
                sSql11 = ssql5 & ssql6
            End If

            If UCase(Left(Trim(sSql11), 5)) = "UNION" Then
                sSql11 = Mid(Trim(sSql11), 5, Len(Trim(sSql11)))
            End If
            ' A trailing UNION left by the last part present is cut off. For example, incl 1,2
            ' with no journal documents gives just ssql4, and its ending UNION is removed so the
            ' statement stays complete.
            If UCase(Right(Trim(sSql11), 5)) = "UNION" Then
                sSql11 = Mid(Trim(sSql11), 1, Len(Trim(sSql11)) - 5)
            End If
            ' Rows are ordered by date, document number and party name, so lines of one document
            ' stay adjacent, which the grouping below depends on.
            sSql11 = s11 & sSql11 & s21
            Dim RdRst1 As New ADODB.Recordset
            RdRst1.Open(sSql11, G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)

            Dim tid As String = String.Empty
            Dim Tno As String = String.Empty
            Dim ttp As Integer = 0

            Dim prevOid As String = String.Empty
            If RdRst1.RecordCount > 0 Then
                ' j counts documents, not rows, and becomes the number shown in the grand total.
                j = 0

                Do Until RdRst1.EOF()
                    TRow = TRow + 1
                    Dim xRow As Long = 0

                    tid = RdRst1.Fields("ids").Value
                    Tno = RdRst1.Fields("mno").Value
                    ttp = RdRst1.Fields("tp").Value
                    ' Each record appends one grid row, and xRow is its index.
                    .Rows = .Rows + 1
                    xRow = .Rows - 1

                    'From Dr
                    If prevOid = "" Or prevOid <> RdRst1.Fields("ids").Value Then
                        j = j + 1
                        .TextMatrix(xRow, 0) = Format(RdRst1.Fields("mdate").Value, "dd/MM/yy")

                        .TextMatrix(xRow, 5) = IIf(IsDBNull(RdRst1.Fields("narration").Value), "", RdRst1.Fields("narration").Value)
                        ' Pay mode codes C, H, D, E and R become readable text. Any other code
                        ' leaves the cell blank.
                        If RdRst1.Fields("mop").Value = "C" Then
                            .TextMatrix(xRow, 6) = "Cash"
                        ElseIf RdRst1.Fields("mop").Value = "H" Then
                            .TextMatrix(xRow, 6) = "Cheque"
                        ElseIf RdRst1.Fields("mop").Value = "D" Then
                            .TextMatrix(xRow, 6) = "DD"
                        ElseIf RdRst1.Fields("mop").Value = "E" Then
                            .TextMatrix(xRow, 6) = "ECS"
                        ElseIf RdRst1.Fields("mop").Value = "R" Then
                            .TextMatrix(xRow, 6) = "Card"
                        End If

                        .TextMatrix(xRow, 7) = IIf(IsDBNull(RdRst1.Fields("mopno").Value), "", RdRst1.Fields("mopno").Value)
                        ' The cheque or draft date is formatted only when it is neither null nor
                        ' an empty string.
                        If Not IsDBNull(RdRst1.Fields("mopdate").Value) Then
                            If Not RdRst1.Fields("mopdate").Value = "" Then
                                .TextMatrix(xRow, 8) = Format(RdRst1.Fields("mopdate").Value, "dd/MM/yy")
                            End If
                        End If

                        If RdRst1.Fields("mno").Value <> "" Then
                            If Not IsDBNull(RdRst1.Fields("mno").Value) Then
                                Dim Tid1 As String = String.Empty
                                ' AS_GetTableDetails_220911 returns five values joined by |PMS|,
                                ' which fill SNO, INVNO, SDATE, INV DATE and INV AMT. The fifth,
                                ' converted with Val, is added to the invoice totals. An empty
                                ' result leaves these cells blank.
                                Tid1 = AS_GetTableDetails_220911(RdRst1.Fields("mno").Value, RdRst1.Fields("tp").Value)
                                If Tid1 <> "" Then
                                    Dim mVals() As String = Split(Tid1, "|PMS|")
                                    .TextMatrix(xRow, 9) = mVals(0)
                                    .TextMatrix(xRow, 10) = mVals(1)
                                    .TextMatrix(xRow, 11) = mVals(2)
                                    .TextMatrix(xRow, 12) = mVals(3)
                                    .TextMatrix(xRow, 13) = mVals(4)
                                    GrandTotal1 = GrandTotal1 + Val(mVals(4))
                                    GrandTotal = GrandTotal + Val(mVals(4))
                                End If

                                Tid1 = ""
                                ' The adjusted amount for the same document number and tp goes
                                ' into ADJ AMT exactly as the helper returns it.
                                Tid1 = AS_GetAdjustedAmount_300911(RdRst1.Fields("mno").Value, RdRst1.Fields("tp").Value)
                                .TextMatrix(xRow, 14) = Tid1
                                Tid1 = ""
                            End If
                        End If
                        .TextMatrix(xRow, 15) = IIf(IsDBNull(RdRst1.Fields("mopbank").Value), "", RdRst1.Fields("mopbank").Value)

                    End If

                    prevOid = RdRst1.Fields("ids").Value

                    ' Party name, document Ids and debit amount are written on every row,
                    ' including continuation rows of a document.
                    .TextMatrix(xRow, 1) = RdRst1.Fields("pname").Value                 'pname
                    .TextMatrix(xRow, 2) = RdRst1.Fields("ids").Value                   'ids NO
                    .TextMatrix(xRow, 3) = Format(RdRst1.Fields("dramount").Value, "#0.00")        ' Dr amt


                    total = total + RdRst1.Fields("dramount").Value
                    ' TotalAmount sums every debit line and becomes the DR AMOUNT grand total.
                    TotalAmount = TotalAmount + RdRst1.Fields("dramount").Value
                    tmpCnt = tmpCnt + 1
                    ' The recordset advances before the check below, so the comparison sees the
                    ' next row's Ids against the saved tid.
                    RdRst1.MoveNext()
                    Dim oldQty As Double = 0

                    ' A document is closed when the next row belongs to another document or no row
                    ' is left. AS_AddCRAmount_081011 then receives the grid, and its return value
                    ' is added to GTotalAmount, the CR AMOUNT grand total. For example, rows with
                    ' Ids V-1, V-1, J-7 call it after the second row for V-1 and after the third
                    ' for J-7.
                    If Not RdRst1.EOF() Then
                        If Not tid = RdRst1.Fields("ids").Value Then
                            oldQty = AS_AddCRAmount_081011(Tno, tid, myform.MSHFlexGrid1, ttp)
                            GrandTotal2 = GrandTotal2 + oldQty
                            GTotalAmount = GTotalAmount + oldQty
                        End If
                    Else
                        oldQty = AS_AddCRAmount_081011(Tno, tid, myform.MSHFlexGrid1, ttp)
                        GrandTotal2 = GrandTotal2 + oldQty
                        GTotalAmount = GTotalAmount + oldQty
                    End If

                Loop
                Sk_ModGlobalForDAO.Sk_HideProgressWnd()

            End If
            RdRst1.Close()

            ' The grand total appears only when more than one document was listed. Three rows are
            ' appended and the totals go in the middle one. For example, j = 2 writes Grand Total:
            ' 2, with the debit and credit sums beside it, each cell bold on yellow.
            If j > 1 Then
                .Rows = .Rows + 3
                .TextMatrix(.Rows - 2, 1) = "Grand Total: " & j
                .TextMatrix(.Rows - 2, 3) = Format(TotalAmount, "#0.00")
                .TextMatrix(.Rows - 2, 4) = Format(GTotalAmount, "#0.00")

                ' Setting Col and Row picks the cell that the following CellFontBold and
                ' CellBackColor affect, so each column is selected before styling.
                .Col = 1
                .Row = .Rows - 2
                .CellFontBold = True
                .CellBackColor = Color.Yellow

                .Col = 3
                .CellFontBold = True
                .CellBackColor = Color.Yellow

                .Col = 4
                .CellFontBold = True
                .CellBackColor = Color.Yellow

            End If

            ' Only the header row stays fixed. The selection then starts on the first data cell,
            ' which is row 2, column 1 in account-wise mode.
            .FixedCols = 0
            .FixedRows = 1
            If grp = False Then .Row = 1 Else .Row = 2
            If grp = False Then .Col = 0 Else .Col = 1
        End With


        ' Logs the report with the form caption and at most the first 200 characters of the
        ' heading text.
        PmsUtl.WriteUserlog(myform.Text, Mid(myform.Label3.Text, 1, 200), a, pms.LoginOperator, "", "", "", "", Nothing, 1, 0)
    End Sub

End Module
