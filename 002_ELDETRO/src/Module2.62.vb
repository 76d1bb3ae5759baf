' Builds the purchase register accounts book on the passed form. It asks for a date range when
' needed and lets the user pick purchase and/or transfer-in records and which date column to
' filter on. It then queries the matching table or tables and fills the form's grid with one row
' per document, a totals row, and a row showing gross minus invoice amount. The choices come back
' through the shared SK_FrmCusparty grids after Sk_LoadCusparty returns, and the range is read
' from pms.cdt1 and pms.cdt2, so both must be set before the queries run. Party details are found
' by seeking pms.Mytable3 with each record's party code, and the finished run is written to the
' user log.
Imports ELDETRO.PMS
Imports ELDETRO.KB
Partial Module Module2


    ''' <summary>
    ''' The form is late-bound; it must expose MSHFlexGrid1, Label3, Text and Show, all of which are
    ''' used below.
    ''' </summary>
    Public Sub PurchaseRegister(ByVal myform)
        ' With Resume Next, a statement that raises an error is skipped and execution goes on, so
        ' a failing query or field read does not stop the report; later steps run on whatever
        ' state is left.
        On Error Resume Next
        Dim strmsg
        Dim c, i, l As Integer
        ' One As clause types every name in the list, so all of these are Double and start at
        ' zero, even the ones not reset before the loop.
        Dim valdisc, valfreight, r, val1, valtax, valcashdisc, K1, valexcise, k, valgross, valtotal, valexamt, valexcisef As Double
        Dim st As Date
        Dim col(26) As String
        Dim frdt As String = String.Empty
        Dim todt As String = String.Empty
        Dim ti As String = String.Empty
        Dim tittype As String = String.Empty
        Dim tittype1 As String = String.Empty
        Dim ordertype As String = String.Empty
        Dim ordertypeid As String = String.Empty
        Dim detail As String = String.Empty
        Dim rsltdt As String = String.Empty
        ' When the universal report date is off, the range dialog always appears. When it is on,
        ' the dialog appears only if either stored bound is not a date or is the bare time text
        ' 12:00:00 AM.
        If pms.UseReportDateUniv = False Then
            ' A dialog result of 5 cancels the whole report.
            If Get_Dialog(0, 0, 0, 0, "report.date-range", "") = 5 Then Exit Sub
        ElseIf (Not IsDate(pms.cdt1)) Or (pms.cdt1 = "12:00:00 AM") Or (Not IsDate(pms.cdt2) Or (pms.cdt2 = "12:00:00 AM")) Then
            If Get_Dialog(0, 0, 0, 0, "report.date-range", "") = 5 Then Exit Sub
        End If
        frdt = Format(pms.cdt1, "MM/dd/yyyy")
        todt = Format(pms.cdt2, "MM/dd/yyyy")

        ' The |SL| list offers the first picker's choices; the checks below treat row 1 as
        ' purchase and row 2 as transfer-in, matching this order.
        tittype = "|SL|" & "PURCHASE, TRANSFERIN"
        ordertype = "PURCHASE TYPE"
        ordertypeid = "2000"
        detail = "1"
        ' Second picker: the checks below read row 1 as invoice date and row 2 as sdate, which the
        ' grid shows as REC DATE.
        tittype1 = "|SL|INVDATE,SDATE"
        ti = "Select Invoice Type Report"
        ' Sk_LoadCusparty fills SK_FrmCusparty's two grids, and the choices are read from them
        ' after the call, comparing column 1 of each row against 1 and 0.
        Call Sk_LoadCusparty(tittype, 1, "SELECT TYPE", "3000", "1", 1, pms.G_Con, 0, "", "", tittype1, 1, ordertype, ordertypeid, "1", 2, pms.G_Con, Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, "", 0, 0, 0, 0, 0, 0, 0, False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", Nothing, Nothing, Nothing, Nothing, ti, "")
        ' A single row is only the fixed header, so there is nothing to read and the report ends.
        If SK_FrmCusparty.MSHFlexGrid1.Rows = 1 Then Exit Sub
        c = 1
        ' c picks the source: 3 for both tables, 1 for purchase only, 2 for transfer-in only. And
        ' binds tighter than Or, so this reads as (both 1) or (both 0). Both flags 0 also lands on
        ' 3, but the check just below exits before c is used.
        If SK_FrmCusparty.MSHFlexGrid1.TextMatrix(1, 1) = 1 And SK_FrmCusparty.MSHFlexGrid1.TextMatrix(2, 1) = 1 Or SK_FrmCusparty.MSHFlexGrid1.TextMatrix(1, 1) = 0 And SK_FrmCusparty.MSHFlexGrid1.TextMatrix(2, 1) = 0 Then
            c = 3
        ElseIf SK_FrmCusparty.MSHFlexGrid1.TextMatrix(1, 1) = 1 Then
            c = 1
        ElseIf SK_FrmCusparty.MSHFlexGrid1.TextMatrix(2, 1) = 1 Then
            c = 2
        End If
        ' The one-line If with Else If nests a second If. Row 1 ticked filters on invoice date;
        ' otherwise row 2 ticked filters on sdate. If both are ticked, invoice date wins.
        If SK_FrmCusparty.MSHFlexGrid2.TextMatrix(1, 1) = 1 Then rsltdt = "Invdate" Else If SK_FrmCusparty.MSHFlexGrid2.TextMatrix(2, 1) = 1 Then rsltdt = "sdate"
        If SK_FrmCusparty.MSHFlexGrid1.TextMatrix(1, 1) = 0 And SK_FrmCusparty.MSHFlexGrid1.TextMatrix(2, 1) = 0 Then
            MsgBox("No Selection")
            Exit Sub
        End If
        pms.mytemp = pms.Db.OpenRecordset("select count(*) as pq from purchase where sdate between #" & Mid$(pms.cdt1, 4, 2) & "-" & Mid$(pms.cdt1, 1, 2) & "-" & Mid$(pms.cdt1, 7, 4) & "# and #" & Mid$(pms.cdt2, 4, 2) & "-" & Mid$(pms.cdt2, 1, 2) & "-" & Mid$(pms.cdt2, 7, 4) & "#")
        ' Each bound is rebuilt from fixed character positions of pms.cdt1 and cdt2: characters
        ' 4-5, then 1-2, then 7-10. With a day/month/year string, this swap yields the
        ' month-day-year order that a Jet #...# date literal reads.
        If c = 3 Then
            ' Purchase rows are filtered on the chosen date column, but transfer-in rows are
            ' always filtered on sdate and kept only when postinginaccount is true. UNION drops
            ' rows that are identical in every column, and the combined set is sorted by sdate.
            pms.mytemp = pms.Db.OpenRecordset("(select type,sno,sdate,invno,invdate,pcode,challanno,challandate,lrno,lrdate,transport,rdpermitno,noofcases,frieght,gross,remarks,total,proddis,prodtax,cashdiscountamount,invamt,exciseamt,roundedoff,otheradj from  purchase where " & rsltdt & " between #" & Mid$(pms.cdt1, 4, 2) & "-" & Mid$(pms.cdt1, 1, 2) & "-" & Mid$(pms.cdt1, 7, 4) & "# and #" & Mid$(pms.cdt2, 4, 2) & "-" & Mid$(pms.cdt2, 1, 2) & "-" & Mid$(pms.cdt2, 7, 4) & "#) union (select type,sno,sdate,invno,invdate,pcode,challanno,challandate,lrno,lrdate,transport,rdpermitno,noofcases,frieght,gross,remarks,total,proddis,prodtax,cashdiscountamount,invamt,exciseamt,roundedoff,otheradj from  transferin where (sdate between #" & Mid$(pms.cdt1, 4, 2) & "-" & Mid$(pms.cdt1, 1, 2) & "-" & Mid$(pms.cdt1, 7, 4) & "# and #" & Mid$(pms.cdt2, 4, 2) & "-" & Mid$(pms.cdt2, 1, 2) & "-" & Mid$(pms.cdt2, 7, 4) & "# and postinginaccount=true)) order by sdate")
        ElseIf c = 1 Then
            ' Purchase only, sorted by the numeric value of sno, so serial 10 follows 9 instead of
            ' 1.
            pms.mytemp = pms.Db.OpenRecordset("select type,sno,sdate,invno,invdate,pcode,challanno,challandate,lrno,lrdate,transport,rdpermitno,noofcases,frieght,gross,remarks,total,proddis,prodtax,cashdiscountamount,invamt,exciseamt,roundedoff,otheradj from  purchase where ( " & rsltdt & " between #" & Mid$(pms.cdt1, 4, 2) & "-" & Mid$(pms.cdt1, 1, 2) & "-" & Mid$(pms.cdt1, 7, 4) & "# and #" & Mid$(pms.cdt2, 4, 2) & "-" & Mid$(pms.cdt2, 1, 2) & "-" & Mid$(pms.cdt2, 7, 4) & "#) order by val(sno) asc")
        ElseIf c = 2 Then
            ' Transfer-in only, filtered on the chosen date column; unlike the union branch, this
            ' one does not test postinginaccount.
            pms.mytemp = pms.Db.OpenRecordset("select type,sno,sdate,invno,invdate,pcode,challanno,challandate,lrno,lrdate,transport,rdpermitno,noofcases,frieght,gross,remarks,total,proddis,prodtax,cashdiscountamount,invamt,exciseamt,roundedoff,otheradj from  transferin where ( " & rsltdt & " between #" & Mid$(pms.cdt1, 4, 2) & "-" & Mid$(pms.cdt1, 1, 2) & "-" & Mid$(pms.cdt1, 7, 4) & "# and #" & Mid$(pms.cdt2, 4, 2) & "-" & Mid$(pms.cdt2, 1, 2) & "-" & Mid$(pms.cdt2, 7, 4) & "#) order by val(sno) asc ")
        End If
        ' The grid starts with the header row plus two spare rows; the loop adds one row per
        ' record, which keeps spare rows beyond the last filled one.
        myform.MSHFlexGrid1.Rows = 3
        myform.MSHFlexGrid1.set_Cols(26)
        myform.MSHFlexGrid1.FixedRows = 1
        ' MoveFirst runs only when rows exist. On an empty set EOF is already true, so the loop is
        ' skipped and every total shows zero.
        If pms.mytemp.RecordCount > 0 Then pms.mytemp.MoveFirst()
        ' A Font cannot be changed in place, so a new bold Font is built with the same name and
        ' size.
        myform.Label3.Font = New System.Drawing.Font(myform.Label3.Font.Name.ToString(), myform.Label3.Font.Size, System.Drawing.FontStyle.Bold)
        myform.Text = "Purchase Register Accounts Book"
        myform.Label3.Text = "Purchase Register Accounts From : " & Format(pms.cdt1, "dd/MM/yy") & " To " & Format(pms.cdt2, "dd/MM/yy")
        ' col is filled from index 1 and col(i+1) goes to grid column i, so COMPANY NAME lands in
        ' column 4 and REMARKS in column 25.
        col(1) = "SNO"
        col(2) = "REC DATE"
        col(3) = "INV NO"
        col(4) = "INV DATE"
        col(5) = "COMPANY NAME"
        col(6) = "DL NO"
        ' These two captions come from the parameter table and follow the configured local and
        ' central tax names; the cells beneath them get bstno and cstno.
        col(7) = KbModCommonForAll.GetParameterDataTable("LocalTaxName", False, 0)
        col(8) = KbModCommonForAll.GetParameterDataTable("CentralTaxName", False, 0)
        col(9) = "CHALLAN NO"
        col(10) = "CH DATE"
        col(11) = "LR NO"
        col(12) = "LR DATE"
        col(13) = "THROUGH"
        col(14) = "ROAD PT NO"
        col(15) = "NO OF CASES"
        col(16) = "TOTAL"
        col(17) = "EXS & OT"
        col(18) = "DISC"
        col(19) = "TAX"
        col(20) = "CASH DISC"
        col(21) = "FRIEGHT"
        col(22) = "OTHER ADJ"
        col(23) = "ROUND OFF"
        col(24) = "GROSS"
        col(25) = "INV AMT"
        col(26) = "REMARKS"
        For i = 0 To 25
            myform.MSHFlexGrid1.set_TextMatrix(0, i, col(i + 1))
        Next i
        myform.MSHFlexGrid1.set_ColWidth(0, 1000)
        myform.MSHFlexGrid1.set_ColWidth(1, 1500)
        myform.MSHFlexGrid1.set_ColWidth(2, 1200)
        myform.MSHFlexGrid1.set_ColWidth(3, 1100)
        myform.MSHFlexGrid1.set_ColWidth(4, 3000)
        myform.MSHFlexGrid1.set_ColWidth(5, 1500)
        myform.MSHFlexGrid1.set_ColWidth(6, 1500)
        myform.MSHFlexGrid1.set_ColWidth(7, 1500)
        myform.MSHFlexGrid1.set_ColWidth(8, 1500)
        myform.MSHFlexGrid1.set_ColWidth(9, 1500)
        myform.MSHFlexGrid1.set_ColWidth(10, 1500)
        myform.MSHFlexGrid1.set_ColWidth(11, 1500)
        myform.MSHFlexGrid1.set_ColWidth(12, 2000)
        myform.MSHFlexGrid1.set_ColWidth(13, 2000)
        myform.MSHFlexGrid1.set_ColWidth(14, 1500)
        myform.MSHFlexGrid1.set_ColWidth(15, 1500)
        myform.MSHFlexGrid1.set_ColWidth(16, 1500)
        myform.MSHFlexGrid1.set_ColWidth(17, 1500)
        myform.MSHFlexGrid1.set_ColWidth(18, 1500)
        myform.MSHFlexGrid1.set_ColWidth(19, 1500)
        myform.MSHFlexGrid1.set_ColWidth(20, 1500)
        myform.MSHFlexGrid1.set_ColWidth(21, 1500)
        myform.MSHFlexGrid1.set_ColWidth(22, 1500)
        myform.MSHFlexGrid1.set_ColWidth(23, 1500)
        myform.MSHFlexGrid1.set_ColWidth(24, 1500)
        myform.MSHFlexGrid1.set_ColWidth(25, 2500)
        ' In the flex grid's alignment settings, 1 is left-centre and 7 is right-centre. Text
        ' columns 0-13 and remarks align left, and amount columns 14-24 align right so their
        ' decimals line up.
        myform.MSHFlexGrid1.set_ColAlignment(0, 1)
        myform.MSHFlexGrid1.set_ColAlignment(1, 1)
        myform.MSHFlexGrid1.set_ColAlignment(2, 1)
        myform.MSHFlexGrid1.set_ColAlignment(3, 1)
        myform.MSHFlexGrid1.set_ColAlignment(4, 1)
        myform.MSHFlexGrid1.set_ColAlignment(5, 1)
        myform.MSHFlexGrid1.set_ColAlignment(6, 1)
        myform.MSHFlexGrid1.set_ColAlignment(7, 1)
        myform.MSHFlexGrid1.set_ColAlignment(8, 1)
        myform.MSHFlexGrid1.set_ColAlignment(9, 1)
        myform.MSHFlexGrid1.set_ColAlignment(10, 1)
        myform.MSHFlexGrid1.set_ColAlignment(11, 1)
        myform.MSHFlexGrid1.set_ColAlignment(12, 1)
        myform.MSHFlexGrid1.set_ColAlignment(13, 1)
        myform.MSHFlexGrid1.set_ColAlignment(14, 7)
        myform.MSHFlexGrid1.set_ColAlignment(15, 7)
        myform.MSHFlexGrid1.set_ColAlignment(16, 7)
        myform.MSHFlexGrid1.set_ColAlignment(17, 7)
        myform.MSHFlexGrid1.set_ColAlignment(18, 7)
        myform.MSHFlexGrid1.set_ColAlignment(19, 7)
        myform.MSHFlexGrid1.set_ColAlignment(20, 7)
        myform.MSHFlexGrid1.set_ColAlignment(21, 7)
        myform.MSHFlexGrid1.set_ColAlignment(22, 7)
        myform.MSHFlexGrid1.set_ColAlignment(23, 7)
        myform.MSHFlexGrid1.set_ColAlignment(24, 7)
        myform.MSHFlexGrid1.set_ColAlignment(25, 1)
        ' The same alignments are applied to the fixed header row so each caption sits over its
        ' values.
        myform.MSHFlexGrid1.set_ColAlignmentFixed(0, 1)
        myform.MSHFlexGrid1.set_ColAlignmentFixed(1, 1)
        myform.MSHFlexGrid1.set_ColAlignmentFixed(2, 1)
        myform.MSHFlexGrid1.set_ColAlignmentFixed(3, 1)
        myform.MSHFlexGrid1.set_ColAlignmentFixed(4, 1)
        myform.MSHFlexGrid1.set_ColAlignmentFixed(5, 1)
        myform.MSHFlexGrid1.set_ColAlignmentFixed(6, 1)
        myform.MSHFlexGrid1.set_ColAlignmentFixed(7, 1)
        myform.MSHFlexGrid1.set_ColAlignmentFixed(8, 1)
        myform.MSHFlexGrid1.set_ColAlignmentFixed(9, 1)
        myform.MSHFlexGrid1.set_ColAlignmentFixed(10, 1)
        myform.MSHFlexGrid1.set_ColAlignmentFixed(11, 1)
        myform.MSHFlexGrid1.set_ColAlignmentFixed(12, 1)
        myform.MSHFlexGrid1.set_ColAlignmentFixed(13, 1)
        myform.MSHFlexGrid1.set_ColAlignmentFixed(14, 7)
        myform.MSHFlexGrid1.set_ColAlignmentFixed(15, 7)
        myform.MSHFlexGrid1.set_ColAlignmentFixed(16, 7)
        myform.MSHFlexGrid1.set_ColAlignmentFixed(17, 7)
        myform.MSHFlexGrid1.set_ColAlignmentFixed(18, 7)
        myform.MSHFlexGrid1.set_ColAlignmentFixed(19, 7)
        myform.MSHFlexGrid1.set_ColAlignmentFixed(20, 7)
        myform.MSHFlexGrid1.set_ColAlignmentFixed(21, 7)
        myform.MSHFlexGrid1.set_ColAlignmentFixed(22, 7)
        myform.MSHFlexGrid1.set_ColAlignmentFixed(23, 7)
        myform.MSHFlexGrid1.set_ColAlignmentFixed(24, 7)
        myform.MSHFlexGrid1.set_ColAlignmentFixed(25, 1)

        st = pms.cdt1
        l = 1
        valdisc = 0
        i = 0
        valfreight = 0
        r = 0
        val1 = 0
        valtax = 0
        valcashdisc = 0
        K1 = 0
        valexcise = 0
        k = 0
        ' Each numeric field is both shown and added to its running total, so the totals row needs
        ' no second pass over the records.
        Do While Not pms.mytemp.EOF
            ' Type and trimmed sno are joined with a hyphen, so type X with sno " 12 " shows as
            ' X-12.
            myform.MSHFlexGrid1.set_TextMatrix(l, 0, pms.mytemp.Fields("type").Value + "-" + LTrim(RTrim(pms.mytemp.Fields("sno").Value)))
            myform.MSHFlexGrid1.set_TextMatrix(l, 1, Format(pms.mytemp.Fields("sdate").Value, "dd/MM/yy"))
            myform.MSHFlexGrid1.set_TextMatrix(l, 2, LTrim(RTrim(pms.mytemp.Fields("invno").Value)))
            myform.MSHFlexGrid1.set_TextMatrix(l, 3, Format(pms.mytemp.Fields("invdate").Value, "dd/MM/yy"))
            ' Seek needs Mytable3 open as an indexed table whose current index is on the party
            ' code. When no party matches, the four party cells are set blank.
            pms.Mytable3.Seek("=", pms.mytemp.Fields("pcode").Value)
            If pms.Mytable3.NoMatch = False Then
                myform.MSHFlexGrid1.set_TextMatrix(l, 4, pms.Mytable3.Fields("pname").Value)
                myform.MSHFlexGrid1.set_TextMatrix(l, 5, pms.Mytable3.Fields("dlno").Value)
                myform.MSHFlexGrid1.set_TextMatrix(l, 6, pms.Mytable3.Fields("bstno").Value)
                myform.MSHFlexGrid1.set_TextMatrix(l, 7, pms.Mytable3.Fields("cstno").Value)
            Else
                myform.MSHFlexGrid1.set_TextMatrix(l, 4, "")
                myform.MSHFlexGrid1.set_TextMatrix(l, 5, "")
                myform.MSHFlexGrid1.set_TextMatrix(l, 6, "")
                myform.MSHFlexGrid1.set_TextMatrix(l, 7, "")
            End If

            myform.MSHFlexGrid1.set_TextMatrix(l, 8, pms.mytemp.Fields("challanno").Value)
            myform.MSHFlexGrid1.set_TextMatrix(l, 12, pms.mytemp.Fields("transport").Value)
            myform.MSHFlexGrid1.set_TextMatrix(l, 13, pms.mytemp.Fields("rdpermitno").Value)
            myform.MSHFlexGrid1.set_TextMatrix(l, 14, pms.mytemp.Fields("noofcases").Value)
            ' The accumulators follow the grid column beside them, not their names: valtotal sums
            ' otheradj, valexcisef sums roundedoff, val1 sums proddis and valexamt sums invamt.
            r = r + pms.mytemp.Fields("noofcases").Value
            myform.MSHFlexGrid1.set_TextMatrix(l, 15, Format(pms.mytemp.Fields("total").Value, "########0.00"))
            K1 = K1 + pms.mytemp.Fields("total").Value
            myform.MSHFlexGrid1.set_TextMatrix(l, 16, Format(pms.mytemp.Fields("exciseamt").Value, "########0.00"))
            valexcise = valexcise + pms.mytemp.Fields("exciseamt").Value
            myform.MSHFlexGrid1.set_TextMatrix(l, 17, Format(pms.mytemp.Fields("proddis").Value, "########0.00"))
            val1 = val1 + pms.mytemp.Fields("proddis").Value
            myform.MSHFlexGrid1.set_TextMatrix(l, 18, Format(pms.mytemp.Fields("prodtax").Value, "########0.00"))
            valtax = valtax + pms.mytemp.Fields("prodtax").Value
            myform.MSHFlexGrid1.set_TextMatrix(l, 19, Format(pms.mytemp.Fields("cashdiscountamount").Value, "########0.00"))
            valcashdisc = valcashdisc + pms.mytemp.Fields("cashdiscountamount").Value
            myform.MSHFlexGrid1.set_TextMatrix(l, 20, Format(pms.mytemp.Fields("frieght").Value, "########0.00"))
            valfreight = valfreight + pms.mytemp.Fields("frieght").Value
            myform.MSHFlexGrid1.set_TextMatrix(l, 21, Format(pms.mytemp.Fields("otheradj").Value, "########0.00"))
            valtotal = valtotal + pms.mytemp.Fields("otheradj").Value
            myform.MSHFlexGrid1.set_TextMatrix(l, 22, Format(pms.mytemp.Fields("roundedoff").Value, "########0.00"))
            valexcisef = valexcisef + pms.mytemp.Fields("roundedoff").Value
            myform.MSHFlexGrid1.set_TextMatrix(l, 23, Format(pms.mytemp.Fields("gross").Value, "########0.00"))
            valgross = valgross + pms.mytemp.Fields("gross").Value
            myform.MSHFlexGrid1.set_TextMatrix(l, 24, Format(pms.mytemp.Fields("invamt").Value, "########0.00"))
            valexamt = valexamt + pms.mytemp.Fields("invamt").Value
            myform.MSHFlexGrid1.set_TextMatrix(l, 25, pms.mytemp.Fields("remarks").Value)
            ' l is the next row to fill and grows in step with Rows, so n records fill rows 1 to n
            ' and leave Rows at n+3.
            l = l + 1
            myform.MSHFlexGrid1.Rows = myform.MSHFlexGrid1.Rows + 1
            i = i + 1
            pms.mytemp.MoveNext()
        Loop
        ' Skipping one more row leaves row n+1 blank as a separator before the totals in row n+2.
        ' For example, 2 records fill rows 1-2, leave row 3 empty, and put the totals in row 4.
        l = l + 1
        myform.MSHFlexGrid1.Rows = myform.MSHFlexGrid1.Rows + 1

        ' CellBackColor colours only the current cell, so Row and Col are set before each total is
        ' highlighted.
        myform.MSHFlexGrid1.Row = l
        myform.MSHFlexGrid1.Col = 1
        myform.MSHFlexGrid1.CellBackColor = System.Drawing.Color.Yellow
        ' i counts the records. Str puts a leading space before a non-negative number, and the
        ' trims remove it, so 5 records show "TOTAL : 5" in the REC DATE column.
        myform.MSHFlexGrid1.set_TextMatrix(l, 1, "TOTAL : " & LTrim(RTrim(Str(i))))

        myform.MSHFlexGrid1.Row = l
        myform.MSHFlexGrid1.Col = 14
        myform.MSHFlexGrid1.CellBackColor = System.Drawing.Color.Yellow
        myform.MSHFlexGrid1.set_TextMatrix(l, 14, r)

        myform.MSHFlexGrid1.Row = l
        myform.MSHFlexGrid1.Col = 15
        myform.MSHFlexGrid1.CellBackColor = System.Drawing.Color.Yellow
        myform.MSHFlexGrid1.set_TextMatrix(l, 15, Format(K1, "########0.00"))

        myform.MSHFlexGrid1.Row = l
        myform.MSHFlexGrid1.Col = 16
        myform.MSHFlexGrid1.CellBackColor = System.Drawing.Color.Yellow
        myform.MSHFlexGrid1.set_TextMatrix(l, 16, Format(valexcise, "########0.00"))

        myform.MSHFlexGrid1.Row = l
        myform.MSHFlexGrid1.Col = 17
        myform.MSHFlexGrid1.CellBackColor = System.Drawing.Color.Yellow
        myform.MSHFlexGrid1.set_TextMatrix(l, 17, Format(val1, "########0.00"))

        myform.MSHFlexGrid1.Row = l
        myform.MSHFlexGrid1.Col = 18
        myform.MSHFlexGrid1.CellBackColor = System.Drawing.Color.Yellow
        myform.MSHFlexGrid1.set_TextMatrix(l, 18, Format(valtax, "########0.00"))

        myform.MSHFlexGrid1.Row = l
        myform.MSHFlexGrid1.Col = 19
        myform.MSHFlexGrid1.CellBackColor = System.Drawing.Color.Yellow
        myform.MSHFlexGrid1.set_TextMatrix(l, 19, Format(valcashdisc, "########0.00"))

        myform.MSHFlexGrid1.Row = l
        myform.MSHFlexGrid1.Col = 20
        myform.MSHFlexGrid1.CellBackColor = System.Drawing.Color.Yellow
        myform.MSHFlexGrid1.set_TextMatrix(l, 20, Format(valfreight, "########0.00"))

        myform.MSHFlexGrid1.Row = l
        myform.MSHFlexGrid1.Col = 21
        myform.MSHFlexGrid1.CellBackColor = System.Drawing.Color.Yellow
        myform.MSHFlexGrid1.set_TextMatrix(l, 21, Format(valtotal, "########0.00"))

        myform.MSHFlexGrid1.Row = l
        myform.MSHFlexGrid1.Col = 22
        myform.MSHFlexGrid1.CellBackColor = System.Drawing.Color.Yellow
        myform.MSHFlexGrid1.set_TextMatrix(l, 22, Format(valexcisef, "########0.00"))

        myform.MSHFlexGrid1.Row = l
        myform.MSHFlexGrid1.Col = 23
        myform.MSHFlexGrid1.CellBackColor = System.Drawing.Color.Yellow
        myform.MSHFlexGrid1.set_TextMatrix(l, 23, Format(valgross, "########0.00"))

        myform.MSHFlexGrid1.Row = l
        myform.MSHFlexGrid1.Col = 24
        myform.MSHFlexGrid1.CellBackColor = System.Drawing.Color.Yellow
        myform.MSHFlexGrid1.set_TextMatrix(l, 24, Format(valexamt, "########0.00"))


        ' The difference row goes directly under the totals, and the added row leaves one more
        ' empty row at the end of the grid.
        l = l + 1
        myform.MSHFlexGrid1.Rows = myform.MSHFlexGrid1.Rows + 1

        myform.MSHFlexGrid1.Row = l
        myform.MSHFlexGrid1.Col = 23
        myform.MSHFlexGrid1.CellFontBold = True

        myform.MSHFlexGrid1.set_TextMatrix(l, 23, "Diff.")
        myform.MSHFlexGrid1.Row = l
        myform.MSHFlexGrid1.Col = 24
        myform.MSHFlexGrid1.CellFontBold = True
        ' The difference is total gross minus total invoice amount: gross 1000.00 against invoice
        ' 998.50 shows 1.50, and a larger invoice total shows a negative figure.
        myform.MSHFlexGrid1.set_TextMatrix(l, 24, Format(valgross - valexamt, "########0.00"))

        myform.Show()
        ' The run is logged with the form caption and at most the first 200 characters of the
        ' range heading; strmsg is never assigned, so Nothing is passed for it.
        PmsUtl.WriteUserlog(myform.Text, Mid(myform.Label3.Text, 1, 200), strmsg, pms.LoginOperator, "", "", "", "", Nothing, 1, 0)

    End Sub
End Module
