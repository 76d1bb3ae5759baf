' Builds an expense report for the date range in pms.cdt1 and pms.cdt2 and shows it in the flex
' grid of the passed form. It runs two query passes over the same connection. The first finds
' voucher, journal and multi journal entries that have a credit line above zero against a party
' whose accounttype is 16 or 17, and collects their entry numbers. The second fetches the debit
' lines of just those entries for the accounts in accCode. The grid is then filled row by row,
' optionally grouped by party with subtotals, and enriched by two helper lookups keyed by entry
' number and a per-source type code.
Imports ADODB
Imports System.Data.OleDb
Imports Microsoft.Office.Interop
Imports System.Math
Imports System.Media
Imports System.Security.Cryptography
Imports System.ServiceProcess

Partial Module Module2

    ''' <summary>
    ''' accCode is pasted unquoted into SQL IN (...) lists, so the caller must pass a ready
    ''' comma-separated list of party codes. incl picks the sources: "1" voucher, "2" journal, "3"
    ''' multi journal, or a comma list of these. grp switches between a party-grouped layout and a
    ''' flat, date-ordered one.
    ''' </summary>
    Sub as_ExpencesReport_DR_220911(ByVal myform As Object, ByVal accCode As String, ByVal incl As String, ByVal grp As Boolean)''DR
        ' Any failing statement is skipped and the next one runs, so a bad query or missing field
        ' does not abort the report.
        On Error Resume Next
        Dim rptname As Object


        Dim branch As String
        branch = String.Empty
        myform.Text = "|| Expense Report ||"
        myform.Label3.Font = New Font(myform.Label3.Font.name.ToString, myform.Label3.Font.size, FontStyle.Bold)
        ' Both titles show the range as day/month/year, while the SQL below formats the same dates
        ' month first.
        If grp = True Then
            myform.Label3.Text = "(Account Wise) Expense Report " & branch & " From : " & Format(pms.cdt1, "dd/MM/yy") & " To: " & Format(pms.cdt2, "dd/MM/yy")
        Else
            myform.Label3.Text = "Expense Report " & branch & " From : " & Format(pms.cdt1, "dd/MM/yy") & " To: " & Format(pms.cdt2, "dd/MM/yy")
        End If

        ' The form is shown before the grid is filled.
        myform.show()


        Dim Tlb As Object
        Dim totamt As Double
        Dim TotalSumPayment As Double
        Dim TotalAdjAmt As Double

        ' Tlb is late bound (Object), so every grid call below is resolved at run time against the
        ' control's COM members.
        Tlb = myform.MSHFlexGrid1
        totamt = 0
        TotalSumPayment = 0
        TotalAdjAmt = 0

        '' Set column headers
        Tlb.set_Cols(15)

        ' Setting Rows to 1 clears any earlier report and keeps only the header row, which
        ' FixedRows = 1 pins at the end. The column count set above must stay at 15, because
        ' columns 0 to 14 are all addressed below.
        Tlb.Rows = 1
        Tlb.set_TextMatrix(0, 0, "DATE")
        Tlb.set_ColWidth(0, 1100)
        Tlb.set_ColAlignment(0, 1)

        Tlb.set_TextMatrix(0, 1, "PARTICULAR")
        Tlb.set_ColWidth(1, 3000)
        Tlb.set_ColAlignment(1, 1)

        Tlb.set_TextMatrix(0, 2, "MNO")
        Tlb.set_ColWidth(2, 1100)
        Tlb.set_ColAlignment(2, 1)


        ' Money columns (AMT, INV AMT, ADJ AMT) use alignment 7 and text columns use 1. Widths are
        ' in the grid's own units.
        Tlb.set_TextMatrix(0, 3, "AMT")
        Tlb.set_ColWidth(3, 1500)
        Tlb.set_ColAlignment(3, 7)

        Tlb.set_TextMatrix(0, 4, "NARRATION")
        Tlb.set_ColWidth(4, 3000)
        Tlb.set_ColAlignment(4, 1)

        Tlb.set_TextMatrix(0, 5, "PAY MODE")
        Tlb.set_ColWidth(5, 1300)
        Tlb.set_ColAlignment(5, 1)

        Tlb.set_TextMatrix(0, 6, "DD/CH NO")
        Tlb.set_ColWidth(6, 1500)
        Tlb.set_ColAlignment(6, 1)

        Tlb.set_TextMatrix(0, 7, "DD/CH DATE")
        Tlb.set_ColWidth(7, 1300)
        Tlb.set_ColAlignment(7, 1)

        Tlb.set_TextMatrix(0, 8, "SNO")
        Tlb.set_ColWidth(8, 2000)
        Tlb.set_ColAlignment(8, 1)

        Tlb.set_TextMatrix(0, 9, "INVNO")
        Tlb.set_ColWidth(9, 2000)
        Tlb.set_ColAlignment(9, 1)

        Tlb.set_TextMatrix(0, 10, "SDATE")
        Tlb.set_ColWidth(10, 2000)
        Tlb.set_ColAlignment(10, 1)

        Tlb.set_TextMatrix(0, 11, "INV DATE")
        Tlb.set_ColWidth(11, 2000)
        Tlb.set_ColAlignment(11, 1)

        Tlb.set_TextMatrix(0, 12, "INV AMT")
        Tlb.set_ColWidth(12, 2000)
        Tlb.set_ColAlignment(12, 7)


        Tlb.set_TextMatrix(0, 13, "ADJ AMT")
        Tlb.set_ColWidth(13, 2000)
        Tlb.set_ColAlignment(13, 7)

        Tlb.set_TextMatrix(0, 14, "BANK NAME")
        Tlb.set_ColWidth(14, 2000)
        Tlb.set_ColAlignment(14, 1)



        ' In grouped mode an empty spacer row follows the header, which is why the cursor is later
        ' placed on row 2 instead of 1.
        If grp = True Then
            Tlb.Rows = Tlb.Rows + 1
        End If
        Dim adjustedAmt As String
        Dim sql, jsql, msql As String

        adjustedAmt = String.Empty
        sql = String.Empty
        jsql = String.Empty
        msql = String.Empty

        ' First-pass query for vouchers. It keeps credit lines with an amount above zero whose
        ' party has accounttype 16 or 17 within the range, and tags each row 'V' so its source is
        ' known after the union. Jet date literals between # signs are read month first, hence
        ' MM/dd/yyyy.
        sql = "SELECT voucher.mdate, voucher.mno AS mno, voucher.type+'-'+voucher.mno AS Ids," _
              & " voucherdetail.pcode, party.accounttype, voucherdetail.cramount,'V' as tName" _
              & " FROM (party RIGHT JOIN voucherdetail ON party.pcode = voucherdetail.pcode) RIGHT JOIN voucher ON voucherdetail.mno = voucher.mno" _
              & " WHERE (((voucher.mdate) Between #" & Format(pms.cdt1, "MM/dd/yyyy") & "# And #" & Format(pms.cdt2, "MM/dd/yyyy") & "#) AND ((party.accounttype) In (16,17))) and voucherdetail.cramount>0 and voucherdetail.acctype='Cr'"

        ' Same first-pass filter for journals, tagged 'J'.
        jsql = "SELECT journal.mdate, journal.mno AS mno, journal.type+'-'+journal.mno AS Ids," _
        & " journaldetail.pcode, party.accounttype, journaldetail.cramount,'J' as tName" _
        & " FROM (party RIGHT JOIN journaldetail ON party.pcode = journaldetail.pcode) RIGHT JOIN journal ON journaldetail.mno = journal.mno" _
        & " WHERE (((journal.mdate) Between #" & Format(pms.cdt1, "MM/dd/yyyy") & "# And #" & Format(pms.cdt2, "MM/dd/yyyy") & "#) AND ((party.accounttype) In (16,17))) and journaldetail.cramount>0 and journaldetail.acctype='Cr'"

        ' Same filter for multi journals, tagged 'M'. Ids here is the bare mno, with no type
        ' prefix.
        msql = "SELECT mjournal.mdate, mjournal.mno AS mno, mjournal.mno AS Ids," _
              & " mjournaldetail.pcode, party.accounttype, mjournaldetail.cramount,'M' as tName" _
              & " FROM (party RIGHT JOIN mjournaldetail ON party.pcode = mjournaldetail.pcode) RIGHT JOIN mjournal ON mjournaldetail.mno = mjournal.mno" _
              & " WHERE (((mjournal.mdate) Between #" & Format(pms.cdt1, "MM/dd/yyyy") & "# And #" & Format(pms.cdt2, "MM/dd/yyyy") & "#) AND ((party.accounttype) In (16,17))) and mjournaldetail.cramount>0 and mjournaldetail.acctype='Cr'"

        Dim strsql As String = String.Empty
        Dim strsql1 As String = String.Empty
        Dim strsql2 As String = " )"
        ' The selected queries are wrapped as a subquery with DISTINCT. An entry with several
        ' qualifying credit lines therefore yields one row per mdate, mno, ids and source.
        strsql1 = " select distinct mdate,mno,ids,tname from ("
        ' An empty incl is treated like "1,2,3" and unions all three sources. The branch caption
        ' set here is not used afterwards.
        If incl = "1" Then
            strsql = sql
            branch = "(Voucher)"

        ElseIf incl = "2" Then
            strsql = jsql
            branch = "(Journal)"
        ElseIf incl = "3" Then
            strsql = msql
            branch = "(Multi Journal)"
        ElseIf incl = "1,2,3" Or incl = "" Then
            strsql = sql & " union " & jsql & " union " & msql
            branch = "(All)"
        ElseIf incl = "1,2" Then
            strsql = sql & " union " & jsql
            branch = "(Voucher && Journal)"

        ElseIf incl = "1,3" Then
            strsql = sql & " union " & msql
            branch = "(Voucher && Multi Journal)"
        ElseIf incl = "2,3" Then
            strsql = jsql & " union " & msql
            branch = "(Journal && Multi Journal)"

        End If

        ' For example, incl = "1,3" gives "select distinct mdate,mno,ids,tname from (" & sql & "
        ' union " & msql & " )".
        strsql = strsql1 & strsql & strsql2

        Dim rs As Recordset
        totamt = 0
        rs = New ADODB.Recordset
        ' A static cursor is opened so RecordCount gives a real count before looping.
        rs.Open(strsql, pms.G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
        Dim r As Long = 0
        Dim detail As String = String.Empty
        Dim srNo As Long = 0
        Dim lastCount As Long = 0


        Dim pname As String = String.Empty, fullsql, fullsql1, fsql As String
        Dim vsql1 As String = String.Empty
        Dim jsql2 As String = String.Empty
        Dim msql3 As String = String.Empty
        Dim quary As String = String.Empty
        vsql1 = String.Empty
        jsql2 = String.Empty
        msql3 = String.Empty


        ' Walks the first-pass rows and builds one quoted, comma-separated mno list per source
        ' tag. For example, voucher numbers 7 and 9 give vsql1 = "'7','9'". Each list feeds an IN
        ' (...) filter in the second pass.
        If rs.RecordCount > 0 Then
            Do While rs.EOF = False
                If rs.Fields("tname").Value = "V" Then
                    If vsql1 = "" Then
                        ' Each number is quoted because mno is compared as text in the IN lists.
                        vsql1 = QuoteJetText_220911(rs.Fields("mno").Value)
                    Else
                        vsql1 = vsql1 & "," & QuoteJetText_220911(rs.Fields("mno").Value)
                    End If
                ElseIf rs.Fields("tname").Value = "J" Then
                    If jsql2 = "" Then
                        jsql2 = QuoteJetText_220911(rs.Fields("mno").Value)
                    Else
                        jsql2 = jsql2 & "," & QuoteJetText_220911(rs.Fields("mno").Value)
                    End If
                ElseIf rs.Fields("tname").Value = "M" Then
                    If msql3 = "" Then
                        msql3 = QuoteJetText_220911(rs.Fields("mno").Value)
                    Else
                        msql3 = msql3 & "," & QuoteJetText_220911(rs.Fields("mno").Value)
                    End If
                End If
                rs.MoveNext()
            Loop
        End If
        rs.Close()
        quary = String.Empty
        fsql = String.Empty
        fullsql1 = String.Empty
        fullsql = String.Empty
        ' Only sources that produced entry numbers get a second-pass query. An empty list would
        ' make an invalid IN ().
        If vsql1 <> "" Then

            ' Second pass for vouchers: the debit lines of the collected entries. The constant tp
            ' 4 travels with each row and is later handed to the detail and adjustment lookups to
            ' tell the source apart.
            quary = " SELECT voucher.mdate, voucher.mno AS mno, voucher.type+'-'+voucher.mno AS Ids," _
      & "party.pname, voucherdetail.dramount, voucher.mop, " _
      & " voucher.mopdate, voucher.mopno, voucher.narration, voucher.mopbank , 4 as tp" _
      & " FROM  ((party RIGHT OUTER JOIN voucherdetail ON party.pcode = voucherdetail.pcode) RIGHT OUTER JOIN voucher ON voucherdetail.mno = voucher.mno) " _
      & " WHERE (voucherdetail.acctype = 'Dr') "
            If grp = True Then
                ' Restricts to the range, to the accounts in accCode and to the collected entry
                ' numbers. The trailing UNION lets a later source be appended directly.
                fsql = " and voucher.mdate between #" & Format(pms.cdt1, "MM/dd/yyyy") & "# and #" & Format(pms.cdt2, "MM/dd/yyyy") & "# and voucherdetail.pcode in (" & accCode & ") and voucher.mno  in (" & vsql1 & ") UNION "
            Else
                fsql = " and voucher.mdate between #" & Format(pms.cdt1, "MM/dd/yyyy") & "# and #" & Format(pms.cdt2, "MM/dd/yyyy") & "# and voucherdetail.pcode in (" & accCode & ") and voucher.mno  in (" & vsql1 & ") UNION "
            End If
            Dim stemp As String
            stemp = quary & fsql
            fullsql1 = fullsql1 & stemp

        End If

        If jsql2 <> "" Then

            ' Journal debit lines, tagged with tp 21 for the later lookups.
            quary = " SELECT journal.mdate, journal.mno AS mno, journal.type+'-'+journal.mno AS Ids, party.pname, journaldetail.dramount, journal.mop, " _
      & " journal.mopdate, journal.mopno, journal.narration, journal.mopbank , 21 as tp" _
      & " FROM ((party RIGHT OUTER JOIN journaldetail ON party.pcode = journaldetail.pcode) RIGHT OUTER JOIN journal ON journaldetail.mno = journal.mno) " _
      & " WHERE (journaldetail.acctype = 'Dr') "
            If grp = True Then
                fsql = " and journal.mdate between #" & Format(pms.cdt1, "MM/dd/yyyy") & "# and #" & Format(pms.cdt2, "MM/dd/yyyy") & "# and journaldetail.pcode in (" & accCode & ") and journal.mno in (" & jsql2 & ") UNION "
            Else
                fsql = " and journal.mdate between #" & Format(pms.cdt1, "MM/dd/yyyy") & "# and #" & Format(pms.cdt2, "MM/dd/yyyy") & "# and journaldetail.pcode in (" & accCode & ") and journal.mno in (" & jsql2 & ") UNION "
            End If
            Dim stemp As String
            stemp = quary & fsql
            fullsql1 = fullsql1 & stemp

        End If

        If msql3 <> "" Then

            ' Multi journal debit lines, tagged with tp 12.
            quary = "SELECT mjournal.mdate, mjournal.mno AS mno, mjournal.mno AS Ids," _
                    & " party.pname,  mjournaldetail.dramount, mjournal.mop, " _
                    & " mjournal.mopdate, mjournal.mopno, mjournal.narration, mjournal.mopbank , 12 as tp" _
                    & " FROM ((party RIGHT OUTER JOIN mjournaldetail ON party.pcode = mjournaldetail.pcode) RIGHT OUTER JOIN mjournal ON mjournaldetail.mno = mjournal.mno) " _
                    & " WHERE (mjournaldetail.acctype = 'Dr') "
            If grp = True Then
                ' The multi journal fragment is always the last one added, so it carries no
                ' trailing UNION.
                fsql = " and mjournal.mdate between #" & Format(pms.cdt1, "MM/dd/yyyy") & "# and #" & Format(pms.cdt2, "MM/dd/yyyy") & "# and mjournaldetail.pcode in (" & accCode & ") and mjournal.mno in (" & msql3 & ")"
            Else
                fsql = " and mjournal.mdate between #" & Format(pms.cdt1, "MM/dd/yyyy") & "# and #" & Format(pms.cdt2, "MM/dd/yyyy") & "# and mjournaldetail.pcode in (" & accCode & ") and mjournal.mno in (" & msql3 & ")"
            End If
            Dim stemp As String
            stemp = quary & fsql
            fullsql1 = fullsql1 & stemp
        End If

        Dim strsql4 As String = String.Empty
        Dim strsql5 As String = String.Empty
        ' The merged fragments are wrapped again so a single ORDER BY applies across all sources.
        strsql4 = "Select mdate,mno,ids,pname,dramount,mop,mopdate,mopno,narration,mopbank,tp from ("
        ' Grouped mode sorts by party name first. The group-break logic below depends on all rows
        ' of one party being adjacent.
        If grp = True Then
            strsql5 = " ) order by pname, mdate,mno"
        Else
            strsql5 = " ) order by mdate,mno,pname"

        End If
        ' Each listed incl value takes fullsql1 unchanged. An incl value outside this list leaves
        ' fullsql empty.
        If incl = "1" Then
            fullsql = fullsql1
        ElseIf incl = "2" Then
            fullsql = fullsql1
        ElseIf incl = "3" Then
            fullsql = fullsql1
        ElseIf incl = "1,2,3" Or incl = "" Then
            fullsql = fullsql1
        ElseIf incl = "1,2" Then
            fullsql = fullsql1
        ElseIf incl = "1,3" Then
            fullsql = fullsql1
        ElseIf incl = "2,3" Then
            fullsql = fullsql1

        End If

        If UCase(Left(Trim(fullsql), 5)) = "UNION" Then
            fullsql = Mid(Trim(fullsql), 5, Len(Trim(fullsql)))

        End If
        ' When the last source present ends with " UNION ", the last five characters are cut. For
        ' example, with only voucher entries, "... in ('7') UNION" becomes "... in ('7')".
        If UCase(Right(Trim(fullsql), 5)) = "UNION" Then
            fullsql = Mid(Trim(fullsql), 1, Len(Trim(fullsql)) - 5)

        End If
        ' Wraps the fragments in the outer select and the chosen ORDER BY.
        fullsql = strsql4 & fullsql & strsql5
        Dim rs1 As Recordset
        rs1 = New ADODB.Recordset
        ' Static cursor again, so RecordCount is usable in the check below.
        rs1.Open(fullsql, pms.G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)

        Dim accTotalAmt As Double = 0
        Dim srNo1 As Long = 0
        Dim row1 As Long = 0

        ' Each second-pass row becomes one grid detail row. Grouped mode also inserts header and
        ' subtotal rows.
        If rs1.RecordCount > 0 Then
            Do While rs1.EOF = False

                ' srNo1 counts detail rows across all groups and labels the grand total.
                srNo1 = srNo1 + 1

                row1 = 0

                If grp = True Then
                    ' A group break happens on the first row or whenever pname differs from the
                    ' previous row's party. Because of the pname-first sort, each party gets
                    ' exactly one group.
                    If detail = "" Or detail <> rs1.Fields("pname").Value Then


                        If detail <> "" Then
                            ' A subtotal row is written for the finished group only when it held
                            ' more than one entry. A single-entry group just flows into the next
                            ' header.
                            If lastCount > 1 Then
                                Tlb.Rows = Tlb.Rows + 1
                                Tlb.set_TextMatrix(Tlb.Rows - 1, 0, "Ac Total: " & lastCount)
                                Tlb.set_TextMatrix(Tlb.Rows - 1, 3, Format(accTotalAmt, "#0.00"))
                                Tlb.Col = 0
                                Tlb.Row = Tlb.Rows - 1
                                Tlb.CellFontBold = True
                                Tlb.Col = 3
                                Tlb.CellFontBold = True

                            End If

                        End If
                        ' The header row carries the party name in column 0, bold on yellow.
                        ' Per-group counters reset, and srNo counts groups.
                        Tlb.Rows = Tlb.Rows + 1
                        row1 = Tlb.Rows - 1

                        Tlb.set_TextMatrix(row1, 0, rs1.Fields("pname").Value)
                        detail = rs1.Fields("pname").Value
                        Tlb.Col = 0
                        Tlb.Row = row1
                        Tlb.CellFontBold = True
                        Tlb.CellBackColor = System.Drawing.Color.Yellow
                        lastCount = 0
                        accTotalAmt = 0
                        srNo = srNo + 1

                    End If



                End If
                ' Detail row: date as dd/MM/yy, party, entry id and the debit amount with two
                ' decimals.
                Tlb.Rows = Tlb.Rows + 1
                row1 = Tlb.Rows - 1
                Tlb.set_TextMatrix(row1, 0, Format(rs1.Fields("mdate").Value, "dd/MM/yy"))
                Tlb.set_TextMatrix(row1, 1, rs1.Fields("pname").Value)
                Tlb.set_TextMatrix(row1, 2, rs1.Fields("ids").Value)


                Tlb.set_TextMatrix(row1, 3, Format(rs1.Fields("dramount").Value, "#0.00"))

                ' totamt feeds the grand total and accTotalAmt the current party's subtotal. Both
                ' add the raw field value, not the formatted text.
                totamt = totamt + rs1.Fields("dramount").Value
                accTotalAmt = accTotalAmt + rs1.Fields("dramount").Value
                Tlb.set_TextMatrix(row1, 4, IIf(IsDBNull(rs1.Fields("narration").Value), "", rs1.Fields("narration").Value))
                ' Maps the one-letter payment mode to a label. Any other code leaves column 5
                ' blank.
                If rs1.Fields("mop").Value = "C" Then
                    Tlb.set_TextMatrix(row1, 5, "Cash")
                ElseIf rs1.Fields("mop").Value = "H" Then
                    Tlb.set_TextMatrix(row1, 5, "Cheque")
                ElseIf rs1.Fields("mop").Value = "D" Then
                    Tlb.set_TextMatrix(row1, 5, "DD")
                ElseIf rs1.Fields("mop").Value = "E" Then
                    Tlb.set_TextMatrix(row1, 5, "ECS") ''E for Fund Transfer
                ElseIf rs1.Fields("mop").Value = "R" Then
                    Tlb.set_TextMatrix(row1, 5, "Card")

                End If
                Tlb.set_TextMatrix(row1, 6, IIf(IsDBNull(rs1.Fields("mopno").Value), "", rs1.Fields("mopno").Value))

                ' A null or empty mopdate leaves column 7 blank. Only a real value is formatted.
                If IsDBNull(rs1.Fields("mopdate").Value) Then
                ElseIf rs1.Fields("mopdate").Value = "" Then
                Else
                    Tlb.set_TextMatrix(row1, 7, Format(rs1.Fields("mopdate").Value, "dd/MM/yy"))

                End If
                ' The lookups run only when the row has an entry number.
                If rs1.Fields("mno").Value = "" Then
                Else

                    If IsDBNull(rs1.Fields("mno").Value) Then

                    Else

                        Dim detail1 As String = String.Empty
                        ' The lookup returns one string whose fields are separated by "|PMS|". An
                        ' empty result leaves columns 8 to 12 blank.
                        detail1 = AS_GetTableDetails_220911(rs1.Fields("mno").Value, rs1.Fields("tp").Value)

                        If detail1 <> "" Then
                            ' At least five fields are read. Fields 0 to 4 fill SNO, INVNO, SDATE,
                            ' INV DATE and INV AMT in that order.
                            Dim detailArr() As String = Split(detail1, "|PMS|")

                            Tlb.set_TextMatrix(row1, 8, detailArr(0))
                            Tlb.set_TextMatrix(row1, 9, detailArr(1))
                            Tlb.set_TextMatrix(row1, 10, detailArr(2))
                            Tlb.set_TextMatrix(row1, 11, detailArr(3))
                            Tlb.set_TextMatrix(row1, 12, detailArr(4))

                            TotalSumPayment = TotalSumPayment + Val(detailArr(4))
                            TotalAdjAmt = TotalAdjAmt + Val(detailArr(4))
                        End If

                        detail1 = ""
                        ' The adjusted amount comes from a second lookup keyed the same way, by
                        ' entry number and source tp. It is written as returned.
                        detail1 = AS_GetAdjustedAmount_300911(rs1.Fields("mno").Value, rs1.Fields("tp").Value)

                        Tlb.set_TextMatrix(row1, 13, detail1)
                        detail1 = ""

                    End If
                End If

                Tlb.set_TextMatrix(row1, 14, IIf(IsDBNull(rs1.Fields("mopbank").Value), "", rs1.Fields("mopbank").Value))
                ' lastCount counts detail rows in the current group and decides whether a subtotal
                ' row is needed.
                lastCount = lastCount + 1

                rs1.MoveNext()
            Loop
        End If
        rs1.Close()

        ' The loop writes a subtotal only when a new party starts, so the last group's subtotal is
        ' written here after the loop.
        If grp = True Then
            If lastCount > 1 Then
                Tlb.Rows = Tlb.Rows + 1
                Tlb.set_TextMatrix(Tlb.Rows - 1, 0, "Ac Total: " & lastCount)
                Tlb.set_TextMatrix(Tlb.Rows - 1, 3, Format(accTotalAmt, "#0.00"))
                Tlb.Col = 0
                Tlb.Row = Tlb.Rows - 1
                Tlb.CellFontBold = True
                Tlb.Col = 3
                Tlb.CellFontBold = True

            End If


            ' The grand total is shown only when there was more than one group. It sits in the
            ' middle of three added rows, leaving a blank row before and after.
            If srNo > 1 Then
                Tlb.Rows = Tlb.Rows + 3
                ' The label shows the total number of detail rows, not the number of groups.
                Tlb.set_TextMatrix(Tlb.Rows - 2, 0, "Grand Total: " & srNo1)
                Tlb.set_TextMatrix(Tlb.Rows - 2, 3, Format(totamt, "#0.00"))

                Tlb.Col = 0
                Tlb.Row = Tlb.Rows - 2
                Tlb.CellFontBold = True
                Tlb.CellBackColor = System.Drawing.Color.Yellow


                Tlb.Col = 3
                Tlb.CellFontBold = True
                Tlb.CellBackColor = System.Drawing.Color.Yellow

            End If

        Else
            ' In flat mode the total appears once more than one row was listed. It sits in column
            ' 1 because column 0 holds dates there.
            If srNo1 > 1 Then
                Tlb.Rows = Tlb.Rows + 3
                Tlb.set_TextMatrix(Tlb.Rows - 2, 1, "Ac Total: " & srNo1)  '' total count
                Tlb.set_TextMatrix(Tlb.Rows - 2, 3, Format(totamt, "#0.00"))   ''grand total
                Tlb.Col = 1
                Tlb.Row = Tlb.Rows - 2
                Tlb.CellFontBold = True
                Tlb.CellBackColor = System.Drawing.Color.Yellow


                Tlb.Col = 3
                Tlb.CellFontBold = True
                Tlb.CellBackColor = System.Drawing.Color.Yellow


            End If
        End If
        ' No columns are frozen. Row 0 stays fixed as the header row.
        Tlb.FixedCols = 0
        Tlb.FixedRows = 1
        If grp = False Then
            Tlb.Row = 1
            Tlb.Col = 0
        Else
            ' Row 1 is the empty spacer row in grouped mode, so the cursor starts on row 2, the
            ' first party header.
            Tlb.Row = 2
            Tlb.Col = 0
            '' The party name is already shown in the group header, so hide the particulars column
            Tlb.set_ColWidth(1, 0)
            ' Column 0 is widened because in this layout it also holds party names and the total
            ' labels.
            Tlb.set_ColWidth(0, 2200)

        End If

        Tlb = Nothing

        ' Records that the report was viewed. The caption is cut to its first 200 characters.
        PmsUtl.WriteUserlog(myform.Text, Mid(myform.Label3.Text, 1, 200), rptname, pms.LoginOperator, "", "", "", "", Nothing, 1, 0)


    End Sub

    ''' <summary>
    ''' Turns a value into a Jet text literal for the IN lists. Single quotes are doubled so a value
    ''' cannot close the literal early: 12 becomes '12' and A'1 becomes 'A''1'.
    ''' </summary>
    Private Function QuoteJetText_220911(ByVal value As Object) As String
        Dim text As String = "" & value
        ' The "" & value above forces a string, so numeric entry numbers are quoted like text.
        Return "'" & text.Replace("'", "''") & "'"
    End Function


End Module
