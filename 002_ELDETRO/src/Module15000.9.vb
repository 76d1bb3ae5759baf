' Builds a running account ledger for one party in frmpur.MSHFlexGrid2, from the financial-year
' start in pms.Mytable1000 up to the date typed in frmpur.Text6. It opens one date-filtered DAO
' recordset for each source table: purchases, transfers in and out, debit and credit notes, sales,
' wholesale, money receipts, vouchers and journals. It then walks the period one day at a time,
' and on each day rescans every recordset from its first row for entries on that day. Each
' matching entry adds a grid row and moves a single balance held in FOBAL. Debit and credit totals
' build up in DBREAK and CBREAK and are written to a closing total row.
Option Strict Off
Option Explicit On
Imports Microsoft.Office.Interop
Partial Module Module15000
    Public Sub PartyLedgerPurchase(ByVal frmpur As Object)
        ' With this handler, a failed Seek, a null field or a missing recordset does not stop the
        ' report; execution resumes at the next statement and the grid is built from whatever
        ' succeeded.
        On Error Resume Next
        Dim rsraj As Access.Dao.Recordset

        Dim I, K As Integer
        Dim R1, R2, TYPE1, DOC As String
        Dim Clos As String = String.Empty
        Dim PARTYCode As Integer
        Dim FOBAL As Double
        R1 = String.Empty
        R2 = String.Empty
        TYPE1 = String.Empty
        ' The Seek calls below depend on these index names, so each table must be set to its key
        ' index before any lookup by code or number.
        pms.Mytable3.Index = "party1"
        pms.mytable9.Index = "money1"
        pms.mytable11.Index = "voucher1"
        pms.mytable888.Index = "journal1"
        pms.Mytable.Index = "purchase1"
        pms.Mytable1101.Index = "sale1"
        pms.Mytable5.Index = "sale1"
        pms.Mytable1201.Index = "purchase1"
        pms.Mytable1300.Index = "credit1"
        Dim NAME As String
        NAME = String.Empty
        Dim BALASOPER As Date

        Dim CBREAK As Double
        Dim DBREAK As Double
        CBREAK = 0
        DBREAK = 0
        Dim rssale, rssale1 As Access.Dao.Recordset
        Dim TRANS(7) As String
        Dim JNJ As Integer
        Dim TWHL As Access.Dao.Recordset
        R1 = frmpur.Text51.Text
        ' An empty party-code box leaves the grid unchanged.
        If R1 = "" Then
            Exit Sub
        End If
        ' Val drops any trailing non-numeric text, so an entry such as "12abc" seeks party 12.
        PARTYCode = CInt(Val(frmpur.Text51.Text))
        pms.Mytable3.Seek("=", PARTYCode)
        If pms.Mytable3.NoMatch = False Then
            NAME = pms.Mytable3.Fields("pname").Value
        Else
            MsgBox("party Not Found")
        End If
        ' These account types and party codes end the routine before any grid change, so no ledger
        ' is drawn for them.
        If pms.Mytable3.Fields("accounttype").Value = 12 Or pms.Mytable3.Fields("accounttype").Value = 13 Then
            Exit Sub

        ElseIf pms.Mytable3.Fields("accounttype").Value = 20 Then
            Exit Sub
        ElseIf PARTYCode = 8 Then
            Exit Sub
        ElseIf PARTYCode = 9 Then
            Exit Sub
        ElseIf PARTYCode = 10 Then
            Exit Sub
        End If


        ' The query strings below cut pms.cdt1 and pms.cdt2 with Mid, so both must render as
        ' dd/MM/yyyy text for the SQL dates to be correct.
        pms.cdt1 = pms.Mytable1000.Fields("yearfrom").Value
        ' Passing the date through Format and back through CDate keeps only the day part of what
        ' was typed.
        pms.cdt2 = CDate(Format(CDate(frmpur.Text6.Text), "dd/MM/yyyy"))
        frmpur.MSHFlexGrid2.Visible = True
        Dim rsraj1, rsraj2, rsraj3, rsraj4, rsraj5, rsraj6, rsraj7, rsmoney, rsjournal, rspurchase As Access.Dao.Recordset
        Dim tcrititem As Integer
        ' Mid takes the month (positions 4–5), the day (1–2) and the year (7–10), giving
        ' #MM-dd-yyyy# Jet date literals; text of the form DD/MM/YYYY becomes #MM-DD-YYYY#. The
        ' ORDER BY clause fixes the order of rows within a single day.
        rsraj2 = pms.Db.OpenRecordset("select sale.* from sale where invdate between #" & Mid(pms.cdt1, 4, 2) & "-" & Mid(pms.cdt1, 1, 2) & "-" & Mid(pms.cdt1, 7, 4) & "# and #" & Mid(pms.cdt2, 4, 2) & "-" & Mid(pms.cdt2, 1, 2) & "-" & Mid(pms.cdt2, 7, 4) & "# and pcode = " & PARTYCode.ToString.Trim & " order by [invdate],[invno]", Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
        ' The walk to EOF touches every row of the dynaset; tcrititem is cleared again straight
        ' after.
        If rsraj2.RecordCount > 0 Then
            rsraj2.MoveFirst()
            Do While rsraj2.EOF = False
                tcrititem = tcrititem + 1
                rsraj2.MoveNext()
            Loop
        End If
        tcrititem = 0

        rsraj3 = pms.Db.OpenRecordset("select wholesale.* from wholesale where invdate between #" & Mid(pms.cdt1, 4, 2) & "-" & Mid(pms.cdt1, 1, 2) & "-" & Mid(pms.cdt1, 7, 4) & "# and #" & Mid(pms.cdt2, 4, 2) & "-" & Mid(pms.cdt2, 1, 2) & "-" & Mid(pms.cdt2, 7, 4) & "# and pcode = " & PARTYCode.ToString.Trim & " order by [invdate],[invno]", Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
        If rsraj3.RecordCount > 0 Then
            rsraj3.MoveFirst()
            Do While rsraj3.EOF = False
                tcrititem = tcrititem + 1
                rsraj3.MoveNext()
            Loop
        End If
        tcrititem = 0

        rsraj1 = pms.Db.OpenRecordset("select credit.* from credit where creditdate between #" & Mid(pms.cdt1, 4, 2) & "-" & Mid(pms.cdt1, 1, 2) & "-" & Mid(pms.cdt1, 7, 4) & "# and #" & Mid(pms.cdt2, 4, 2) & "-" & Mid(pms.cdt2, 1, 2) & "-" & Mid(pms.cdt2, 7, 4) & "# and pcode = " & PARTYCode.ToString.Trim & " order by [creditdate],[creditno]", Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
        If rsraj1.RecordCount > 0 Then
            rsraj1.MoveFirst()
            Do While rsraj1.EOF = False
                tcrititem = tcrititem + 1
                rsraj1.MoveNext()
            Loop
        End If
        tcrititem = 0
        rsraj5 = pms.Db.OpenRecordset("select debit.* from debit where creditdate between #" & Mid(pms.cdt1, 4, 2) & "-" & Mid(pms.cdt1, 1, 2) & "-" & Mid(pms.cdt1, 7, 4) & "# and #" & Mid(pms.cdt2, 4, 2) & "-" & Mid(pms.cdt2, 1, 2) & "-" & Mid(pms.cdt2, 7, 4) & "# and pcode = " & PARTYCode.ToString.Trim & " order by [creditdate],[creditno]", Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
        If rsraj5.RecordCount > 0 Then
            rsraj5.MoveFirst()
            Do While rsraj5.EOF = False
                tcrititem = tcrititem + 1
                rsraj5.MoveNext()
            Loop
        End If
        tcrititem = 0
        ' Only transfer-out rows flagged postinginaccount are opened, so unposted transfers never
        ' reach the ledger; the transfer-in query below applies the same filter.
        rsraj6 = pms.Db.OpenRecordset("select transferout.* from transferout where invdate between #" & Mid(pms.cdt1, 4, 2) & "-" & Mid(pms.cdt1, 1, 2) & "-" & Mid(pms.cdt1, 7, 4) & "# and #" & Mid(pms.cdt2, 4, 2) & "-" & Mid(pms.cdt2, 1, 2) & "-" & Mid(pms.cdt2, 7, 4) & "# and postinginaccount = true and pcode = " & PARTYCode.ToString.Trim & " Order by [invdate],[invno]", Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
        If rsraj6.RecordCount > 0 Then
            rsraj6.MoveFirst()
            Do While rsraj6.EOF = False
                tcrititem = tcrititem + 1
                rsraj6.MoveNext()
            Loop
        End If
        tcrititem = 0
        rsmoney = pms.Db.OpenRecordset("select moneydetail.* from moneydetail where mdate between #" & Mid(pms.cdt1, 4, 2) & "-" & Mid(pms.cdt1, 1, 2) & "-" & Mid(pms.cdt1, 7, 4) & "# and #" & Mid(pms.cdt2, 4, 2) & "-" & Mid(pms.cdt2, 1, 2) & "-" & Mid(pms.cdt2, 7, 4) & "# and pcode = " & PARTYCode.ToString.Trim & " order by [mdate],[mno]", Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
        If rsmoney.RecordCount > 0 Then
            rsmoney.MoveFirst()
            Do While rsmoney.EOF = False
                tcrititem = tcrititem + 1
                rsmoney.MoveNext()
            Loop
        End If
        tcrititem = 0
        ' The date filter applies to the voucher header, and the subquery keeps only vouchers with
        ' at least one line for this party. The result therefore still holds the other parties'
        ' lines of those vouchers, which the day loop filters out by pcode.
        rsraj7 = pms.Db.OpenRecordset("select voucherdetail.* from voucherdetail where mno in (select voucher.mno from voucher where mno in (select voucherdetail.mno from voucherdetail where pcode = " & PARTYCode.ToString.Trim & ") and  mdate between #" & Mid(pms.cdt1, 4, 2) & "-" & Mid(pms.cdt1, 1, 2) & "-" & Mid(pms.cdt1, 7, 4) & "# and #" & Mid(pms.cdt2, 4, 2) & "-" & Mid(pms.cdt2, 1, 2) & "-" & Mid(pms.cdt2, 7, 4) & "#) order by [mdate],[mno]", Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
        If rsraj7.RecordCount > 0 Then
            rsraj7.MoveFirst()
            Do While rsraj7.EOF = False
                tcrititem = tcrititem + 1
                rsraj7.MoveNext()
            Loop
        End If
        tcrititem = 0
        rsjournal = pms.Db.OpenRecordset("select journaldetail.* from journaldetail where mno in (select journal.mno from journal where mno in (select journaldetail.mno from journaldetail where pcode = " & PARTYCode.ToString.Trim & ") and  mdate between #" & Mid(pms.cdt1, 4, 2) & "-" & Mid(pms.cdt1, 1, 2) & "-" & Mid(pms.cdt1, 7, 4) & "# and #" & Mid(pms.cdt2, 4, 2) & "-" & Mid(pms.cdt2, 1, 2) & "-" & Mid(pms.cdt2, 7, 4) & "#) order by [mdate],[mno]", Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
        If rsjournal.RecordCount > 0 Then
            rsjournal.MoveFirst()
            Do While rsjournal.EOF = False
                tcrititem = tcrititem + 1
                rsjournal.MoveNext()
            Loop
        End If
        tcrititem = 0
        rspurchase = pms.Db.OpenRecordset("select purchase.* from purchase where sdate between #" & Mid(pms.cdt1, 4, 2) & "-" & Mid(pms.cdt1, 1, 2) & "-" & Mid(pms.cdt1, 7, 4) & "# and #" & Mid(pms.cdt2, 4, 2) & "-" & Mid(pms.cdt2, 1, 2) & "-" & Mid(pms.cdt2, 7, 4) & "# and pcode = " & PARTYCode.ToString.Trim & " order by [sdate],[sno]", Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
        If rspurchase.RecordCount > 0 Then
            rspurchase.MoveFirst()
            Do While rspurchase.EOF = False
                tcrititem = tcrititem + 1
                rspurchase.MoveNext()
            Loop
        End If
        tcrititem = 0
        rsraj4 = pms.Db.OpenRecordset("select transferin.* from transferin where sdate between #" & Mid(pms.cdt1, 4, 2) & "-" & Mid(pms.cdt1, 1, 2) & "-" & Mid(pms.cdt1, 7, 4) & "# and #" & Mid(pms.cdt2, 4, 2) & "-" & Mid(pms.cdt2, 1, 2) & "-" & Mid(pms.cdt2, 7, 4) & "# and postinginaccount = true and pcode = " & PARTYCode.ToString.Trim & " order by [sdate],[sno]", Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
        If rsraj4.RecordCount > 0 Then
            rsraj4.MoveFirst()
            Do While rsraj4.EOF = False
                tcrititem = tcrititem + 1
                rsraj4.MoveNext()
            Loop
        End If
        I = 7

        ' Row 0 holds the headings, row 1 the opening balance, and transaction rows start at row
        ' 2; each posting adds a row before writing to row K.
        frmpur.MSHFlexGrid2.Rows = 3
        frmpur.MSHFlexGrid2.set_Cols(I)
        frmpur.MSHFlexGrid2.FixedCols = 0
        If rsraj2.RecordCount > 0 Then
            rsraj2.MoveFirst()
        End If
        If rsmoney.RecordCount > 0 Then
            rsmoney.MoveFirst()
        End If
        If rsraj7.RecordCount > 0 Then
            rsraj7.MoveFirst()
        End If
        If rspurchase.RecordCount > 0 Then
            rspurchase.MoveFirst()
        End If
        TRANS(1) = "Date"
        TRANS(2) = "Particulars"
        TRANS(3) = "No."
        TRANS(4) = "Debit Amt."
        TRANS(5) = "Credit Amt."
        TRANS(6) = "Balance"
        TRANS(7) = "Narration"
        For I = 0 To 6
            frmpur.MSHFlexGrid2.set_ColWidth(I, 1500)
            frmpur.MSHFlexGrid2.set_TextMatrix(0, I, TRANS(I + 1))
        Next
        frmpur.MSHFlexGrid2.set_ColAlignment(0, 1)
        frmpur.MSHFlexGrid2.set_ColAlignment(1, 1)

        frmpur.MSHFlexGrid2.set_ColAlignment(2, 1)
        frmpur.MSHFlexGrid2.set_ColAlignment(3, 7)

        frmpur.MSHFlexGrid2.set_ColAlignment(4, 7)
        frmpur.MSHFlexGrid2.set_ColAlignment(5, 7)
        frmpur.MSHFlexGrid2.set_ColAlignment(6, 1)
        frmpur.MSHFlexGrid2.set_ColWidth(0, 1500)
        frmpur.MSHFlexGrid2.set_ColWidth(1, 3500)
        frmpur.MSHFlexGrid2.set_ColWidth(2, 1500)

        frmpur.MSHFlexGrid2.set_ColWidth(3, 1500)
        frmpur.MSHFlexGrid2.set_ColWidth(4, 1500)
        frmpur.MSHFlexGrid2.set_ColWidth(5, 2000)
        frmpur.MSHFlexGrid2.set_ColWidth(6, 3000)
        ' The opening balance is dropening minus cropening for this party, so a positive value is
        ' a debit balance and a negative one a credit balance.
        rsraj = pms.Db.OpenRecordset("select sum(dropening-cropening) as pp1 from party where pcode = " & PARTYCode.ToString.Trim, Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
        If Not (IsDBNull(rsraj.Fields("pp1").Value)) Then
            ' Formatting to two decimals and reading the text back with Val rounds the opening
            ' figure to paise before any postings are added.
            FOBAL = Val(Format(Val(rsraj.Fields("pp1").Value), "########0.00"))
        Else
            FOBAL = 0
        End If
        BALASOPER = pms.cdt1
        K = 0
        frmpur.MSHFlexGrid2.set_TextMatrix(1, 1, "Op. Bal. :")
        ' A zero opening balance shows as "0.00 Dr." here, while the per-row checks below use > 0
        ' and show a zero as "0.00 Cr.".
        If FOBAL >= 0 Then
            frmpur.MSHFlexGrid2.set_TextMatrix(1, 5, Format(FOBAL, "########0.00") & " Dr.")
        ElseIf FOBAL < 0 Then
            frmpur.MSHFlexGrid2.set_TextMatrix(1, 5, Format(FOBAL * (-1), "########0.00") & " Cr.")
        End If
        K = 2
        ' BALASOPER steps one day at a time from cdt1 to cdt2 inclusive. Every recordset is
        ' rescanned in full for each day, so the work grows as days × rows.
        Do While BALASOPER <= pms.cdt2
            pms.Mytable3.Index = "party1"
            rssale = Nothing
            DOC = " "
            TYPE1 = " "
            ' JNJ picks the source: 1 is purchases and 2 is transfers in; the GoTo below repeats
            ' this block once per value.
            JNJ = 1
findingpurchase:
            Select Case JNJ
                Case 1
                    rssale = rspurchase
                    TYPE1 = "PUR-"
                    DOC = "purchasedetail"
                    rssale1 = pms.Mytable
                Case 2
                    rssale = rsraj4
                    ' The transfer-in number prefix comes from a stored parameter, not from a
                    ' fixed literal.
                    TYPE1 = KbModCommonForAll.GetParameterDataTable("tinreportword", False, 0) + "-"
                    DOC = "transferindetail"
                    rssale1 = pms.Mytable1201
            End Select

            ' Each pass starts from the first row; without this MoveFirst a recordset already at
            ' EOF from the previous day would show nothing.
            If rssale.RecordCount > 0 Then rssale.MoveFirst()
            Do Until rssale.EOF
                ' The match needs exact equality, so a stored date with a time part never equals
                ' the midnight value in BALASOPER and that entry is skipped.
                If rssale.Fields("sdate").Value = BALASOPER Then
                    frmpur.MSHFlexGrid2.Rows = frmpur.MSHFlexGrid2.Rows + 1
                    frmpur.MSHFlexGrid2.set_TextMatrix(K, 0, Format(BALASOPER, "dd/MM/yyyy"))
                    ' The Particulars text uses the name of party code 2, not the supplier, with
                    ' the bill gross in brackets.
                    pms.Mytable3.Seek("=", 2)
                    frmpur.MSHFlexGrid2.set_TextMatrix(K, 1, "By - " & pms.Mytable3.Fields("pname").Value.ToString.Trim & " (" & Format(Val(rssale.Fields("gross").Value.ToString), "#########0.00") & " )")
                    frmpur.MSHFlexGrid2.set_TextMatrix(K, 2, TYPE1 & LTrim(RTrim(rssale.Fields("sno").Value)))
                    frmpur.MSHFlexGrid2.set_TextMatrix(K, 4, Format(Val(rssale.Fields("invamt").Value.ToString), "########0.00"))
                    CBREAK = CBREAK + Val(rssale.Fields("invamt").Value.ToString)
                    frmpur.MSHFlexGrid2.set_TextMatrix(K, 3, "")
                    ' A purchase lowers the balance. Worked example: opening 1000, invamt 1500
                    ' gives FOBAL −500, shown as "500.00 Cr.", and CBREAK rises by 1500.
                    FOBAL = FOBAL - Val(rssale.Fields("invamt").Value.ToString)
                    If FOBAL > 0 Then
                        frmpur.MSHFlexGrid2.set_TextMatrix(K, 5, Format(FOBAL, "########0.00") & " Dr.")
                    Else
                        frmpur.MSHFlexGrid2.set_TextMatrix(K, 5, Format(FOBAL * (-1), "########0.00") & " Cr.")
                    End If
                    ' The header table is sought by bill number to fetch its remarks for the
                    ' Narration column; rssale1 was set to the header table matching the current
                    ' JNJ.
                    rssale1.Seek("=", rssale.Fields("sno").Value)
                    frmpur.MSHFlexGrid2.set_TextMatrix(K, 6, rssale1.Fields("remarks").Value)
                    K = K + 1
                End If
                rssale.MoveNext()
            Loop
            JNJ = JNJ + 1
            If JNJ <= 2 Then
                GoTo findingpurchase
            End If
            ' Debit notes raise the balance and add their gross to DBREAK; the particulars name
            ' comes from party code 6.
            If rsraj5.RecordCount > 0 Then rsraj5.MoveFirst()
            Do While rsraj5.EOF = False
                If rsraj5.Fields("creditdate").Value = BALASOPER Then
                    frmpur.MSHFlexGrid2.Rows = frmpur.MSHFlexGrid2.Rows + 1
                    frmpur.MSHFlexGrid2.set_TextMatrix(K, 0, Format(BALASOPER, "dd/MM/yyyy"))
                    pms.Mytable3.Seek("=", 6)
                    frmpur.MSHFlexGrid2.set_TextMatrix(K, 1, "To -  " & pms.Mytable3.Fields("pname").Value.ToString.Trim & " " & Format(Val(rsraj5.Fields("gross").Value.ToString), "#########0.00"))
                    frmpur.MSHFlexGrid2.set_TextMatrix(K, 2, "DBT - " & Val(rsraj5.Fields("creditno").Value.ToString))
                    frmpur.MSHFlexGrid2.set_TextMatrix(K, 4, Format(Val(rsraj5.Fields("gross").Value.ToString), "########0.00"))
                    DBREAK = DBREAK + Val(rsraj5.Fields("gross").Value.ToString)
                    frmpur.MSHFlexGrid2.set_TextMatrix(K, 3, "")
                    FOBAL = FOBAL + Val(rsraj5.Fields("gross").Value.ToString)
                    If FOBAL > 0 Then
                        frmpur.MSHFlexGrid2.set_TextMatrix(K, 5, Format(FOBAL, "########0.00") & " Dr.")
                    Else
                        frmpur.MSHFlexGrid2.set_TextMatrix(K, 5, Format(FOBAL * (-1), "########0.00") & " Cr.")
                    End If
                    frmpur.MSHFlexGrid2.set_TextMatrix(K, 6, rsraj5.Fields("remarks").Value)
                    K = K + 1
                End If
                rsraj5.MoveNext()
            Loop


            rssale = Nothing
            DOC = " "
            JNJ = 1
            TYPE1 = " "
            ' Sales (1), wholesale (2) and transfers out (3) are matched on invdate and raise the
            ' balance by gross, which is shown in the Debit column.
            Do While JNJ <= 3
                If JNJ = 1 Then
                    rssale = rsraj2
                    TYPE1 = "Whole-"
                    DOC = "saledetail"
                    rssale1 = pms.Mytable5
                ElseIf JNJ = 2 Then
                    rssale = rsraj3
                    TYPE1 = "WHL-"
                    DOC = "wholesaledetail"
                    rssale1 = pms.Mytable5
                ElseIf JNJ = 3 Then
                    rssale = rsraj6
                    TYPE1 = KbModCommonForAll.GetParameterDataTable("toutreportword", False, 0) + "-"
                    DOC = "transferoutdetail"
                    rssale1 = pms.Mytable1101
                End If
                If rssale.RecordCount > 0 Then rssale.MoveFirst()
                Do Until rssale.EOF
                    If rssale.Fields("invdate").Value = BALASOPER Then
                        frmpur.MSHFlexGrid2.Rows = frmpur.MSHFlexGrid2.Rows + 1
                        frmpur.MSHFlexGrid2.set_TextMatrix(K, 0, Format(BALASOPER, "dd/MM/yyyy"))
                        ' The particulars name comes from party code 3 and is written only when
                        ' that Seek finds a row.
                        pms.Mytable3.Seek("=", 3)
                        If pms.Mytable3.NoMatch = False Then
                            frmpur.MSHFlexGrid2.set_TextMatrix(K, 1, "To - " & pms.Mytable3.Fields("pname").Value.ToString.Trim & " (" & Format(Val(rssale.Fields("gross").Value.ToString), "########0.00") & ")")
                        End If
                        frmpur.MSHFlexGrid2.set_TextMatrix(K, 2, TYPE1 & rssale.Fields("invno").Value.ToString.Trim)
                        frmpur.MSHFlexGrid2.set_TextMatrix(K, 4, "")
                        frmpur.MSHFlexGrid2.set_TextMatrix(K, 3, Format(Val(rssale.Fields("gross").Value.ToString), "########0.00"))
                        ' Here gross is added as the raw field value, with no Val, unlike the sums
                        ' elsewhere.
                        DBREAK = DBREAK + rssale.Fields("gross").Value
                        FOBAL = FOBAL + rssale.Fields("gross").Value
                        If FOBAL > 0 Then
                            frmpur.MSHFlexGrid2.set_TextMatrix(K, 5, Format(FOBAL, "########0.00") & " Dr.")
                        Else
                            frmpur.MSHFlexGrid2.set_TextMatrix(K, 5, Format(FOBAL * (-1), "########0.00") & " Cr.")
                        End If
                        rssale1.Seek("=", rssale.Fields("invno").Value)
                        frmpur.MSHFlexGrid2.set_TextMatrix(K, 6, rssale1.Fields("remarks").Value)
                        K = K + 1
                    End If
                    rssale.MoveNext()
                Loop
                JNJ = JNJ + 1
            Loop
            ' Credit notes lower the balance by gross and add to CBREAK; the particulars name
            ' comes from party code 7.
            If rsraj1.RecordCount > 0 Then rsraj1.MoveFirst()
            Do While rsraj1.EOF = False
                If rsraj1.Fields("creditdate").Value = BALASOPER Then
                    frmpur.MSHFlexGrid2.Rows = frmpur.MSHFlexGrid2.Rows + 1
                    frmpur.MSHFlexGrid2.set_TextMatrix(K, 0, Format(BALASOPER, "dd/MM/yyyy"))
                    pms.Mytable3.Seek("=", 7)
                    frmpur.MSHFlexGrid2.set_TextMatrix(K, 1, "By - " + pms.Mytable3.Fields("pname").Value + "  (" + Format(Val(rsraj1.Fields("gross").Value.ToString), "########0.00") + ")")
                    frmpur.MSHFlexGrid2.set_TextMatrix(K, 2, "CDT - " & rsraj1.Fields("creditno").Value.ToString.Trim)
                    frmpur.MSHFlexGrid2.set_TextMatrix(K, 4, Format(Val(rsraj1.Fields("gross").Value.ToString), "########0.00"))
                    CBREAK = CBREAK + Val(rsraj1.Fields("gross").Value.ToString)
                    frmpur.MSHFlexGrid2.set_TextMatrix(K, 3, "")
                    FOBAL = FOBAL - Val(rsraj1.Fields("gross").Value.ToString)
                    If FOBAL > 0 Then
                        frmpur.MSHFlexGrid2.set_TextMatrix(K, 5, Format(FOBAL, "########0.00") & " Dr.")
                    Else
                        frmpur.MSHFlexGrid2.set_TextMatrix(K, 5, Format(FOBAL * (-1), "########0.00") & " Cr.")
                    End If
                    frmpur.MSHFlexGrid2.set_TextMatrix(K, 6, rsraj1.Fields("remarks").Value)
                    K = K + 1
                End If
                rsraj1.MoveNext()
            Loop
            rssale = Nothing
            DOC = " "
            TYPE1 = " "
            JNJ = 1
            ' Money receipts (1), vouchers (2) and journals (3) share this block. DOC names the
            ' detail table used to find the opposite side of the same entry.
            Do While JNJ <= 3
                If JNJ = 1 Then
                    rssale = rsmoney
                    rssale1 = pms.mytable9
                    DOC = "moneydetail"
                    TYPE1 = "MRT-"
                ElseIf JNJ = 2 Then
                    rssale = rsraj7
                    rssale1 = pms.mytable11
                    DOC = "voucherdetail"
                    TYPE1 = "VHR-"
                ElseIf JNJ = 3 Then
                    rssale = rsjournal
                    rssale1 = pms.mytable888
                    DOC = "journaldetail"
                    TYPE1 = "JRL-"
                End If
                If rssale.RecordCount > 0 Then rssale.MoveFirst()
                Do Until rssale.EOF
                    If rssale.Fields("mdate").Value = BALASOPER Then
                        ' The voucher and journal recordsets hold every line of each qualifying
                        ' entry, so only this party's own lines are posted.
                        If rssale.Fields("pcode").Value = PARTYCode Then
                            frmpur.MSHFlexGrid2.Rows = frmpur.MSHFlexGrid2.Rows + 1
                            frmpur.MSHFlexGrid2.set_TextMatrix(K, 0, Format(BALASOPER, "dd/MM/yyyy"))
                            frmpur.MSHFlexGrid2.set_TextMatrix(K, 2, TYPE1 & rssale.Fields("mno").Value.ToString.Trim)
                            Clos = rssale.Fields("mno").Value.ToString.Trim
                            ' For a DR line the contra name comes from the entry's CR lines, and
                            ' for a CR line from its DR lines. When there are several such lines,
                            ' only the first row of TWHL is shown.
                            If UCase(rssale.Fields("acctype").Value) = "DR" Then
                                ' The entry number is quoted with its single quotes doubled before
                                ' it goes into the SQL text.
                                TWHL = pms.Db.OpenRecordset("select party.pname as p2str from party where pcode in (select " & DOC & ".pcode from " & DOC & " where mno ='" & Replace(LTrim(Clos), "'", "''") & "' and ucase(acctype) = 'CR')", Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
                                frmpur.MSHFlexGrid2.set_TextMatrix(K, 1, "To " + TWHL.Fields("p2str").Value)
                                frmpur.MSHFlexGrid2.set_TextMatrix(K, 4, "")
                                ' A DR line raises the balance and DBREAK by dramount. A CR line
                                ' lowers both balance and CBREAK by cramount. A line that is
                                ' neither still gets a row with only its balance and narration.
                                DBREAK = DBREAK + rssale.Fields("dramount").Value
                                frmpur.MSHFlexGrid2.set_TextMatrix(K, 3, Format(Val(rssale.Fields("dramount").Value.ToString), "########0.00"))
                                FOBAL = FOBAL + rssale.Fields("dramount").Value
                            Else
                                If UCase(rssale.Fields("acctype").Value) = "CR" Then
                                    TWHL = pms.Db.OpenRecordset("select party.pname as p2str from party where pcode in (select " & DOC & ".pcode from " & DOC & " where mno ='" & Replace(LTrim(Clos), "'", "''") & "' and ucase(acctype) = 'DR')", Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
                                    frmpur.MSHFlexGrid2.set_TextMatrix(K, 1, "By " + TWHL.Fields("p2str").Value)
                                    frmpur.MSHFlexGrid2.set_TextMatrix(K, 4, Format(Val(rssale.Fields("cramount").Value.ToString), "########0.00"))
                                    CBREAK = CBREAK + Val(rssale.Fields("cramount").Value.ToString)
                                    frmpur.MSHFlexGrid2.set_TextMatrix(K, 3, "")
                                    FOBAL = FOBAL - Val(rssale.Fields("cramount").Value.ToString)
                                End If
                            End If
                            If FOBAL > 0 Then
                                frmpur.MSHFlexGrid2.set_TextMatrix(K, 5, Format(FOBAL, "########0.00") & " Dr.")
                            Else
                                frmpur.MSHFlexGrid2.set_TextMatrix(K, 5, Format(FOBAL * (-1), "########0.00") & " Cr.")
                            End If
                            ' The header table for this source is sought by entry number to fill
                            ' the Narration column.
                            rssale1.Seek("=", rssale.Fields("mno").Value)
                            frmpur.MSHFlexGrid2.set_TextMatrix(K, 6, rssale1.Fields("narration").Value)
                            K = K + 1
                        End If
                    End If
                    rssale.MoveNext()
                Loop
                JNJ = JNJ + 1
            Loop
            ' Moving to the next day after all sources are scanned puts each day's rows in the
            ' fixed source order used above.
            BALASOPER = BALASOPER.AddDays(1)
        Loop
        K = K + 2
        ' One more row is added for the totals, and K is set to that last row. The row above it,
        ' left empty by the last posting, is the one tinted blue.
        frmpur.MSHFlexGrid2.Rows = frmpur.MSHFlexGrid2.Rows + 1
        K = frmpur.MSHFlexGrid2.Rows - 1

        frmpur.MSHFlexGrid2.Row = K - 1
        frmpur.MSHFlexGrid2.Col = 0
        frmpur.MSHFlexGrid2.CellBackColor = Color.Blue
        frmpur.MSHFlexGrid2.Row = K
        frmpur.MSHFlexGrid2.Col = 1
        frmpur.MSHFlexGrid2.CellBackColor = Color.Yellow
        frmpur.MSHFlexGrid2.set_TextMatrix(K, 1, "Total : ")
        frmpur.MSHFlexGrid2.Row = K
        frmpur.MSHFlexGrid2.Col = 3
        frmpur.MSHFlexGrid2.CellBackColor = Color.Yellow
        ' The credit total goes in column 4 and the debit total in column 3, the "Credit Amt." and
        ' "Debit Amt." headings.
        frmpur.MSHFlexGrid2.set_TextMatrix(K, 4, Format(CBREAK, "########0.00"))

        frmpur.MSHFlexGrid2.Row = K
        frmpur.MSHFlexGrid2.Col = 4
        frmpur.MSHFlexGrid2.CellBackColor = Color.Yellow
        frmpur.MSHFlexGrid2.set_TextMatrix(K, 3, Format(DBREAK, "########0.00"))
        frmpur.MSHFlexGrid2.Row = K
        frmpur.MSHFlexGrid2.Col = 5
        frmpur.MSHFlexGrid2.CellBackColor = Color.Yellow
        ' The closing balance is FOBAL after the last posted day, marked Dr. when positive and Cr.
        ' otherwise.
        If FOBAL > 0 Then
            frmpur.MSHFlexGrid2.set_TextMatrix(K, 5, Format(FOBAL, "########0.00") & " Dr.")
        Else
            frmpur.MSHFlexGrid2.set_TextMatrix(K, 5, Format(FOBAL * (-1), "########0.00") & " Cr.")
        End If
        ' The grid is focused and brought to the front so it shows above the rest of frmpur.
        frmpur.MSHFlexGrid2.Focus()
        frmpur.MSHFlexGrid2.BringToFront()
        frmpur.MSHFlexGrid2.Focus()
    End Sub
End Module
