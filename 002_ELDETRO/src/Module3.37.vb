' Builds a date-bounded sale report for chosen parties and opens it in a report preview. A first
' picker dialog collects the party codes and three option grids; a second picker collects the
' report file name. The three option grids become fo, fn and ex, which pick one of eighteen SQL
' variants. Each row that variant returns is written into the temp3 table. Finally a "::"-joined
' list of queries, ending with one over temp3, goes to RG_CustomWinPreview together with the
' company's year bounds.
Imports ADODB
Partial Module Module3
    'start of sale material date wise Master
    Public Sub MR_MasterSalePreview(Optional ByVal NoSelection As Integer = 0, Optional ByVal inv_filter As Integer = 0)
        ' Every failing statement is silently skipped and execution continues with the next line.
        ' A failed query or cast can therefore leave variables at their initial values instead of
        ' stopping the procedure.
        On Error Resume Next
        Dim db As New ADODB.Connection
        ' This one connection is used for every query, for the temp3 rewrite and for both picker
        ' dialogs. It is passed as db into Sk_LoadCusparty.
        db.Open(pms.ADOStrcnn)

        Dim strDBDate1 As String = String.Empty
        Dim strDBDate2 As String = String.Empty
        Dim T1 As String = String.Empty
        Dim t2 As String = String.Empty
        Dim t3 As String = String.Empty
        Dim qrytmp3 As Object
        Dim q As String = String.Empty
        Dim r2 As String = String.Empty
        Dim r3 As String = String.Empty
        Dim r4 As String = String.Empty
        Dim r5 As String = String.Empty
        Dim r6 As String = String.Empty
        Dim r7 As String = String.Empty
        Dim r8 As String = String.Empty
        Dim r9 As String = String.Empty
        Dim r10 As Object
        Dim Rptfilename As String = String.Empty
        Dim dueby As Object
        Dim Qry3 As String = String.Empty
        Dim Qrya As String = String.Empty
        Dim tempinvnos As String = String.Empty
        Dim j As Integer
        Dim QtanF As String = String.Empty
        Dim fo As Integer, fn As Integer, ex As Integer, id As Integer

        ' The passed-in inv_filter is overwritten with 1, so the temp3 build and the Qry3/r6
        ' queries below always run. The four option codes default to 1 in case nothing in the
        ' dialogs changes them.
        inv_filter = 1
        ex = 1
        fn = 1
        fo = 1
        id = 1

        Dim yf As Object
        Dim Rs1 As New ADODB.Recordset
        Dim Q1 As Object = "SELECT yearfrom, yearto,prefix From company"
        ' The recordset is opened with cursor type 3 (adOpenStatic) and lock type -1
        ' (adLockUnspecified). Only the first company row is read.
        Call Rs1.Open(Q1, db, 3, -1)
        ' yf and dueby keep the company's yearfrom and yearto values, and they become the report's
        ' date range. The AddDays results on the next lines are not assigned back, so yf is
        ' unchanged.
        yf = Rs1.Fields("yearfrom").Value
        yf.AddDays(-1)
        dueby = Rs1.Fields("yearto").Value
        yf.AddDays(1)
        Call Rs1.Close()

        ' A return value of 5 from Get_Dialog ends the procedure before any party selection or
        ' report is made.
        If Get_Dialog(0, 0, 0, 0, "report.date-range", "") = 5 Then Exit Sub
        ' Month-first text is used because the dates are spliced between # marks, the date literal
        ' form of Access SQL. For example, a yearfrom of 1 April 2023 becomes #04/01/2023#.
        strDBDate1 = Format(yf, "MM/dd/yyyy")
        strDBDate2 = Format(dueby, "MM/dd/yyyy")

        ' Text1 is seeded with "1" so that, unless the dialog changes it, id = Val(Text1.Text)
        ' later yields 1. That id is stored in double5 of each temp3 row.
        SK_FrmCusparty.Text1.Text = "1"
        Q1 = "select pname,pcode from party where accounttype=1 order by pname"
        t1 = "Select Party Wise RPT"
        ' The first picker lists parties ordered by name with their codes in the first grid. Its
        ' three option lists, for bill type, amount basis and payment status, are shown in
        ' MSHFlexGrid2, 3 and 4 and read back after the dialog returns.
        Sk_ModCusparty.Sk_LoadCusparty(Q1, 0, "PARTY NAME,CODE", "3000,1", "1,1", 1, db, 0, "% Of Profit", "", "|SL|All Bills,Cash Bills,Credit Bills", 1, "Select", "1100,1", "1,1", 2, db, "|SL|On Gross,On Gross Less Tax", 1, "Select", "1800,1", "1,1", 2, db, "|SL|All Bills,Paid Including Partial Payment,Only Full Paid Bills", 1, "Select", "3000,1", "1,1", 2, db, "", 0, 0, 0, 0, 0, 0, 0, False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", Nothing, Nothing, Nothing, Nothing, t1, "")
        ' The dialog's cbCheckReject flag must be checked to continue; otherwise the procedure
        ' ends here with no report.
        If SK_FrmCusparty.cbCheckReject.Checked = False Then Exit Sub
        Dim Str2 As String = ""
        Dim selectedcount As Integer = 0
        ' A row counts as chosen when column 1 holds 1, and column 3 supplies its code. Chosen
        ' codes are joined with commas, so rows with codes 12 and 40 give "12,40", which later
        ' becomes "pcode in (12,40)".
        For j = 1 To SK_FrmCusparty.MSHFlexGrid1.Rows - 1
            If SK_FrmCusparty.MSHFlexGrid1.TextMatrix(j, 1) = 1 Then
                If Str2 = "" Then
                    Str2 = SK_FrmCusparty.MSHFlexGrid1.TextMatrix(j, 3)
                Else
                    Str2 = Str2 & "," & SK_FrmCusparty.MSHFlexGrid1.TextMatrix(j, 3)
                End If
                selectedcount = selectedcount + 1
            End If
        Next
        ' If no row is ticked, every listed party's code is joined instead, so an empty selection
        ' means all parties.
        If selectedcount = 0 Then
            For j = 1 To SK_FrmCusparty.MSHFlexGrid1.Rows - 1
                If Str2 = "" Then
                    Str2 = SK_FrmCusparty.MSHFlexGrid1.TextMatrix(j, 3)
                Else
                    Str2 = Str2 & "," & SK_FrmCusparty.MSHFlexGrid1.TextMatrix(j, 3)
                End If
            Next
        End If

        ' The rows are tested in order, so if several are ticked the last ticked row wins. If none
        ' is ticked the default of 1 remains. fo rows 2 and 3 later add invoicetype=1 and
        ' invoicetype=2 filters; fn=2 switches the amount from gross to total minus
        ' prodwisediscount.
        If SK_FrmCusparty.MSHFlexGrid2.TextMatrix(1, 1) = 1 Then fo = 1
        If SK_FrmCusparty.MSHFlexGrid2.TextMatrix(2, 1) = 1 Then fo = 2
        If SK_FrmCusparty.MSHFlexGrid2.TextMatrix(3, 1) = 1 Then fo = 3
        'grid3
        If SK_FrmCusparty.MSHFlexGrid3.TextMatrix(1, 1) = 1 Then fn = 1
        If SK_FrmCusparty.MSHFlexGrid3.TextMatrix(2, 1) = 1 Then fn = 2
        'grid4
        If SK_FrmCusparty.MSHFlexGrid4.TextMatrix(1, 1) = 1 Then ex = 1
        ' ex=2 and ex=3 drop the union with invoices that have no matching adjustvalue rows. ex=3
        ' also keeps only rows whose summed paid amount reaches the bill amount.
        If SK_FrmCusparty.MSHFlexGrid4.TextMatrix(2, 1) = 1 Then ex = 2
        If SK_FrmCusparty.MSHFlexGrid4.TextMatrix(3, 1) = 1 Then ex = 3

        ' The option grids and Text1 must be read before the Close call below, while the form
        ' still holds the user's choices.
        id = Val(SK_FrmCusparty.Text1.Text)
        ' Str2 can only be empty here if the party grid had no data rows, since the fallback loop
        ' otherwise fills it.
        If Str2 = "" Then
            MsgBox("No Selection")
            SK_FrmCusparty.Close()
            Exit Sub
        End If
        SK_FrmCusparty.Close()
        Dim Str As String
        '9020 is the code given to this report style in the DistributionParameter Table
        Str = "Select RecordName,HeadLine10 From DistributionParameter Where RemarksStyle = 9020 Order by val(partynameprintsize)"
        t1 = "Select Print Format RPT"
        ' The same form is reused as a second picker, now listing print formats. The file name
        ' comes from column 3 of the chosen row.
        Sk_ModCusparty.Sk_LoadCusparty(Str, 0, "SELECT PRINT FORMAT, FILE NAME", "4000", "1", 2, db, 1, "", "", Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, "", 0, 0, 0, 0, 0, 0, 0, False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", Nothing, Nothing, Nothing, Nothing, t1, "")
        If SK_FrmCusparty.cbCheckReject.Checked = False Then Exit Sub
        Dim k As Object
        Rptfilename = ""
        ' Only the first ticked row is used because of Exit For. If none is ticked, Rptfilename
        ' stays empty.
        For k = 1 To SK_FrmCusparty.MSHFlexGrid1.Rows - 1
            If SK_FrmCusparty.MSHFlexGrid1.TextMatrix(k, 1) = 1 Then
                Rptfilename = SK_FrmCusparty.MSHFlexGrid1.TextMatrix(k, 3)
                Exit For
            End If
        Next

        ' The chosen file is checked before any database work. This way a missing report file ends
        ' the procedure before temp3 is cleared.
        If CheckRPTFile(Rptfilename) = False Then
            MsgBox("File Name: " & Rptfilename & " Does Not Exists!" & vbCrLf & "You Can Download The Same File From Velmora Server!", vbCritical, "Report File Not Found !")
            SK_FrmCusparty.Close()
            SK_FrmCusparty.Dispose()
            Exit Sub
        End If

        SK_FrmCusparty.Close()

        ' An empty name, from no ticked format row, ends the procedure here if CheckRPTFile
        ' accepted it.
        If Rptfilename = "" Then Exit Sub
        Dim rs0 As New ADODB.Recordset
        SK_FrmCusparty.Close()
        Dim str1 As String = String.Empty
        ' The trailing " and " lets this party filter sit directly in front of the invno condition
        ' in Qry3.
        str1 = str1 & " pcode in (" & Str2 & ") and "

        If inv_filter = 1 Then
            Dim temprs As New ADODB.Recordset
            Qrya = "" 'string for invnos
            ' This collects the invoice numbers in the company-year range that have adjustvalue
            ' rows of type 15 with totype 'Distribution'. Each number is quoted, with embedded
            ' quotes doubled, into Qrya. For example, the numbers A1 and B'2 give 'A1','B''2'.
            QtanF = "SELECT distinct adjustvalue.tono FROM sale left JOIN adjustvalue ON sale.invno = adjustvalue.tono where sale.invdate between #" & strDBDate1 & "# and #" & strDBDate2 & "# and adjustvalue.type=15 and totype='Distribution'"
            temprs = Nothing
            temprs = New ADODB.Recordset
            Call temprs.Open(QtanF, db, 3, -1)
            While Not temprs.EOF
                If Qrya = "" Then
                    Qrya = "'" & Replace(temprs.Fields("tono").Value & "", "'", "''") & "'"
                Else
                    Qrya = Qrya & ",'" & Replace(temprs.Fields("tono").Value & "", "'", "''") & "'"
                End If
                temprs.MoveNext()
            End While
            ' With no such adjusted invoices there is nothing to report, and the procedure stops
            ' before touching temp3.
            If Qrya = "" Then
                MsgBox("No Record")
                Exit Sub
            End If

            tempinvnos = ""
            ' These are the remaining invoices in the same range, those not in Qrya. They feed the
            ' zero-paid half of the ex=1 unions through tempinvnos.
            QtanF = "SELECT distinct sale.invno FROM sale  where sale.invdate between #" & strDBDate1 & "# and #" & strDBDate2 & "# and sale.invno not in (" & Qrya & ")"
            temprs = Nothing
            temprs = New ADODB.Recordset
            Call temprs.Open(QtanF, db, 3, -1)
            While Not temprs.EOF
                If tempinvnos = "" Then
                    tempinvnos = "'" & Replace(temprs.Fields("invno").Value & "", "'", "''") & "'"
                Else
                    tempinvnos = tempinvnos & ",'" & Replace(temprs.Fields("invno").Value & "", "'", "''") & "'"
                End If
                temprs.MoveNext()
            End While

            ' Qry3 and r6 must be built now, because the row loop further down reuses Qrya for
            ' each invoice number and would leave only the last one.
            Qry3 = "SELECT * FROM sale where " & str1 & " invno in (" & Qrya & ") order by SeriesName,csno"
            r6 = "select * from saledetail where invno in (" & Qrya & ") "
        End If

        q = "SELECT * FROM company"
        ' Only the selected parties are passed to the report. The other lookups pass whole tables,
        ' and the party table is reused under several aliases with an accounttype filter.
        r3 = "select * from party where pcode in (" & Str2 & ")"
        r4 = "select * from product"
        r5 = "select * from party AS ProductCompany where accounttype=2"
        r7 = "select * from district"
        r8 = "select * from party as Product_SalesPerson where accounttype=30"
        r2 = "select * from party as SalesPerson where accounttype=30"
        r9 = "select * from taxplan"

        If inv_filter = 1 Then
            ' temp3 is emptied first so the report's r10 query sees only the rows written by this
            ' run.
            db.Execute("delete from temp3")

            If fo = 1 And fn = 1 And ex = 1 Then
                ' For ex=1 the first half sums adjustvalue.amount per invoice as paidamt, using
                ' gross as the bill amount. Every row gets tp 1, so ordering by tp,invdate,csno
                ' sorts by date then csno across both halves.
                t2 = "select csno,  1 as tp,sale.invoicetype, gross as dramount,sum(adjustvalue.amount) as paidamt,invdate,invno as no1 from sale left join adjustvalue on sale.invno=adjustvalue.tono where (invdate between #" & strDBDate1 & "# and #" & strDBDate2 & "# and invno in (" & Qrya & ")) and pcode in (" & Str2 & ") and adjustvalue.totype='Distribution'  group by csno,sale.invoicetype,gross,paid,invdate,invno"
                ' The second half lists the unadjusted invoices with paidamt forced to 0. That way
                ' they still appear in the report when ex is 1.
                t3 = "select csno,  1 as tp,sale.invoicetype, gross as dramount,0 as paidamt,invdate,invno as no1 from sale where (invdate between #" & strDBDate1 & "# and #" & strDBDate2 & "# and invno in (" & tempinvnos & ")) and pcode in (" & Str2 & ") "
                t2 &= " union all " & t3 & " order by tp,invdate,csno"
                Q1 = ""


            ElseIf fo = 2 And fn = 1 And ex = 1 Then

                ' This is the same union as fo=1, restricted on both halves to invoicetype=1. The
                ' fo=3 branch uses invoicetype=2 instead.
                t2 = "Select csno, 1 As tp, sale.invoicetype, gross As dramount, sum(adjustvalue.amount) As paidamt, invdate, invno As no1 from sale left join adjustvalue On sale.invno=adjustvalue.tono where (invdate between #" & strDBDate1 & "# And #" & strDBDate2 & "# and invno in (" & Qrya & ")) And pcode In (" & Str2 & ") And sale.invoicetype=1 And adjustvalue.totype='Distribution'  group by csno,sale.invoicetype,gross,paid,invdate,invno"
                t3 = "select csno,  1 as tp,sale.invoicetype, gross as dramount,0 as paidamt,invdate,invno as no1 from sale where (invdate between #" & strDBDate1 & "# and #" & strDBDate2 & "# and invno in (" & tempinvnos & ")) and pcode in (" & Str2 & ") And sale.invoicetype=1 "
                t2 &= " union all " & t3 & " order by tp,invdate,csno"
                Q1 = ""

            ElseIf fo = 3 And fn = 1 And ex = 1 Then

                t2 = "select csno, 1 as tp,sale.invoicetype, gross as dramount,sum(adjustvalue.amount) as paidamt,invdate,invno as no1 from sale left join adjustvalue on sale.invno=adjustvalue.tono where (invdate between #" & strDBDate1 & "# and #" & strDBDate2 & "# and invno in (" & Qrya & ")) and pcode in (" & Str2 & ") and sale.invoicetype=2 and adjustvalue.totype='Distribution'  group by csno,sale.invoicetype,gross,paid,invdate,invno"
                t3 = "select csno,  1 as tp,sale.invoicetype, gross as dramount,0 as paidamt,invdate,invno as no1 from sale where (invdate between #" & strDBDate1 & "# and #" & strDBDate2 & "# and invno in (" & tempinvnos & ")) and pcode in (" & Str2 & ") And sale.invoicetype=2 "
                t2 &= " union all " & t3 & " order by tp,invdate,csno"
                Q1 = ""

            ElseIf fo = 1 And fn = 2 And ex = 1 Then

                ' For fn=2 the bill amount is total minus prodwisediscount rather than gross.
                ' Those columns join the GROUP BY because the amount is computed from them.
                t2 = "select csno, 1 as tp,sale.invoicetype, (sale.total-sale.prodwisediscount) as dramount,sum(adjustvalue.amount) as paidamt,invdate,invno as no1 from sale left join adjustvalue on sale.invno=adjustvalue.tono where (invdate between #" & strDBDate1 & "# and #" & strDBDate2 & "# and invno in (" & Qrya & ")) and pcode in (" & Str2 & ") and adjustvalue.totype='Distribution'  group by csno,sale.invoicetype,sale.total,sale.prodwisediscount,paid,invdate,invno"
                t3 = "select csno,  1 as tp,sale.invoicetype, (sale.total-sale.prodwisediscount) as dramount,0 as paidamt,invdate,invno as no1 from sale where (invdate between #" & strDBDate1 & "# and #" & strDBDate2 & "# and invno in (" & tempinvnos & ")) and pcode in (" & Str2 & ") "
                t2 &= " union all " & t3 & " order by tp,invdate,csno"
                Q1 = ""

            ElseIf fo = 2 And fn = 2 And ex = 1 Then

                t2 = "select csno, 1 as tp,sale.invoicetype, (sale.total-sale.prodwisediscount) as dramount,sum(adjustvalue.amount) as paidamt,invdate,invno as no1 from sale left join adjustvalue on sale.invno=adjustvalue.tono where (invdate between #" & strDBDate1 & "# and #" & strDBDate2 & "# and invno in (" & Qrya & ")) and pcode in (" & Str2 & ") and sale.invoicetype=1 and adjustvalue.totype='Distribution'  group by csno,sale.invoicetype,sale.total,sale.prodwisediscount,paid,invdate,invno"
                t3 = "select csno,  1 as tp,sale.invoicetype, (sale.total-sale.prodwisediscount) as dramount,0 as paidamt,invdate,invno as no1 from sale where (invdate between #" & strDBDate1 & "# and #" & strDBDate2 & "# and invno in (" & tempinvnos & ")) and pcode in (" & Str2 & ") And sale.invoicetype=1 "
                t2 &= " union all " & t3 & " order by tp,invdate,csno"
                Q1 = ""

            ElseIf fo = 3 And fn = 2 And ex = 1 Then

                t2 = "select csno, 1 as tp,sale.invoicetype, (sale.total-sale.prodwisediscount) as dramount,sum(adjustvalue.amount) as paidamt,invdate,invno as no1 from sale left join adjustvalue on sale.invno=adjustvalue.tono where (invdate between #" & strDBDate1 & "# and #" & strDBDate2 & "# and invno in (" & Qrya & ")) and pcode in (" & Str2 & ") and sale.invoicetype=2 and adjustvalue.totype='Distribution'  group by csno,sale.invoicetype,sale.total,sale.prodwisediscount,paid,invdate,invno"
                t3 = "select csno,  1 as tp,sale.invoicetype, (sale.total-sale.prodwisediscount) as dramount,0 as paidamt,invdate,invno as no1 from sale where (invdate between #" & strDBDate1 & "# and #" & strDBDate2 & "# and invno in (" & tempinvnos & ")) and pcode in (" & Str2 & ") And sale.invoicetype=2 "
                t2 &= " union all " & t3 & " order by tp,invdate,csno"
                Q1 = ""

            ElseIf fo = 1 And fn = 1 And ex = 2 Then

                ' The grouped query is wrapped as a subquery so an outer filter, added for ex=3,
                ' can refer to the dramount and paidamt aliases. For ex=2 no outer filter is
                ' added.
                t2 = "select csno,tp,invoicetype,dramount, paidamt,invdate,no1 from (select csno,  1 as tp,sale.invoicetype, gross as dramount,sum(adjustvalue.amount) as paidamt,invdate,invno as no1 from sale left join adjustvalue on sale.invno=adjustvalue.tono where (invdate between #" & strDBDate1 & "# and #" & strDBDate2 & "# and invno in (" & Qrya & ")) and pcode in (" & Str2 & ") and adjustvalue.totype='Distribution'  group by csno,sale.invoicetype,gross,paid,invdate,invno) "
                t2 &= " order by tp,invdate,csno"
                Q1 = ""

            ElseIf fo = 1 And fn = 1 And ex = 3 Then


                ' The outer filter keeps only rows where dramount<=paidamt. For example, a gross
                ' of 500 with adjustments of 200 and 100 gives paidamt 300, and that row is
                ' dropped.
                t2 = "select csno,tp,invoicetype,dramount, paidamt,invdate,no1 from (select csno,  1 as tp,sale.invoicetype, gross as dramount,sum(adjustvalue.amount) as paidamt,invdate,invno as no1 from sale left join adjustvalue on sale.invno=adjustvalue.tono where (invdate between #" & strDBDate1 & "# and #" & strDBDate2 & "# and invno in (" & Qrya & ")) and pcode in (" & Str2 & ") and adjustvalue.totype='Distribution'  group by csno,sale.invoicetype,gross,paid,invdate,invno) where dramount<=paidamt"
                t2 &= " order by tp,invdate,csno"
                Q1 = ""


            ElseIf fo = 2 And fn = 1 And ex = 2 Then

                t2 = "select csno,tp,invoicetype,dramount, paidamt,invdate,no1 from (select csno,  1 as tp,sale.invoicetype, gross as dramount,sum(adjustvalue.amount) as paidamt,invdate,invno as no1 from sale left join adjustvalue on sale.invno=adjustvalue.tono where (invdate between #" & strDBDate1 & "# and #" & strDBDate2 & "# and invno in (" & Qrya & ")) and pcode in (" & Str2 & ") and sale.invoicetype=1 and adjustvalue.totype='Distribution'  group by csno,sale.invoicetype,gross,paid,invdate,invno) "
                t2 &= " order by tp,invdate,csno"
                Q1 = ""

            ElseIf fo = 2 And fn = 1 And ex = 3 Then

                t2 = "select csno,tp,invoicetype,dramount, paidamt,invdate,no1 from (select csno,  1 as tp,sale.invoicetype, gross as dramount,sum(adjustvalue.amount) as paidamt,invdate,invno as no1 from sale left join adjustvalue on sale.invno=adjustvalue.tono where (invdate between #" & strDBDate1 & "# and #" & strDBDate2 & "# and invno in (" & Qrya & ")) and pcode in (" & Str2 & ") and sale.invoicetype=1 and adjustvalue.totype='Distribution'  group by csno,sale.invoicetype,gross,paid,invdate,invno) where dramount<=paidamt"
                t2 &= " order by tp,invdate,csno"
                Q1 = ""

            ElseIf fo = 3 And fn = 1 And ex = 2 Then

                t2 = "select csno,tp,invoicetype,dramount, paidamt,invdate,no1 from (select csno,  1 as tp,sale.invoicetype, gross as dramount,sum(adjustvalue.amount) as paidamt,invdate,invno as no1 from sale left join adjustvalue on sale.invno=adjustvalue.tono where (invdate between #" & strDBDate1 & "# and #" & strDBDate2 & "# and invno in (" & Qrya & ")) and pcode in (" & Str2 & ") and sale.invoicetype=2 and adjustvalue.totype='Distribution'  group by csno,sale.invoicetype,gross,paid,invdate,invno) "
                t2 &= " order by tp,invdate,csno"
                Q1 = ""

            ElseIf fo = 3 And fn = 1 And ex = 3 Then

                t2 = "select csno,tp,invoicetype,dramount, paidamt,invdate,no1 from (select csno,  1 as tp,sale.invoicetype, gross as dramount,sum(adjustvalue.amount) as paidamt,invdate,invno as no1 from sale left join adjustvalue on sale.invno=adjustvalue.tono where (invdate between #" & strDBDate1 & "# and #" & strDBDate2 & "# and invno in (" & Qrya & ")) and pcode in (" & Str2 & ") and sale.invoicetype=2 and adjustvalue.totype='Distribution'  group by csno,sale.invoicetype,gross,paid,invdate,invno) where dramount<=paidamt"
                t2 &= " order by tp,invdate,csno"
                Q1 = ""

            ElseIf fo = 1 And fn = 2 And ex = 2 Then

                t2 = "select csno,tp,invoicetype,dramount, paidamt,invdate,no1 from (select csno,  1 as tp,sale.invoicetype, (sale.total-sale.prodwisediscount) as dramount,sum(adjustvalue.amount) as paidamt,invdate,invno as no1 from sale left join adjustvalue on sale.invno=adjustvalue.tono where (invdate between #" & strDBDate1 & "# and #" & strDBDate2 & "# and invno in (" & Qrya & ")) and pcode in (" & Str2 & ") and adjustvalue.totype='Distribution'  group by csno,sale.invoicetype,sale.total,sale.prodwisediscount,paid,invdate,invno) "
                t2 &= " order by tp,invdate,csno"
                Q1 = ""

            ElseIf fo = 2 And fn = 2 And ex = 2 Then

                t2 = "select csno,tp,invoicetype,dramount, paidamt,invdate,no1 from (select csno,  1 as tp,sale.invoicetype, (sale.total-sale.prodwisediscount) as dramount,sum(adjustvalue.amount) as paidamt,invdate,invno as no1 from sale left join adjustvalue on sale.invno=adjustvalue.tono where (invdate between #" & strDBDate1 & "# and #" & strDBDate2 & "# and invno in (" & Qrya & ")) and pcode in (" & Str2 & ") and sale.invoicetype=1 and adjustvalue.totype='Distribution'  group by csno,sale.invoicetype,sale.total,sale.prodwisediscount,paid,invdate,invno) "
                t2 &= " order by tp,invdate,csno"
                Q1 = ""
            ElseIf fo = 3 And fn = 2 And ex = 2 Then

                t2 = "select csno,tp,invoicetype,dramount, paidamt,invdate,no1 from (select csno,  1 as tp,sale.invoicetype, (sale.total-sale.prodwisediscount) as dramount,sum(adjustvalue.amount) as paidamt,invdate,invno as no1 from sale left join adjustvalue on sale.invno=adjustvalue.tono where (invdate between #" & strDBDate1 & "# and #" & strDBDate2 & "# and invno in (" & Qrya & ")) and pcode in (" & Str2 & ") and sale.invoicetype=2 and adjustvalue.totype='Distribution'  group by csno,sale.invoicetype,sale.total,sale.prodwisediscount,paid,invdate,invno) "
                t2 &= " order by tp,invdate,csno"
                Q1 = ""
            ElseIf fo = 1 And fn = 2 And ex = 3 Then


                t2 = "select csno,tp,invoicetype,dramount, paidamt,invdate,no1 from (select csno,  1 as tp,sale.invoicetype, (sale.total-sale.prodwisediscount) as dramount,sum(adjustvalue.amount) as paidamt,invdate,invno as no1 from sale left join adjustvalue on sale.invno=adjustvalue.tono where (invdate between #" & strDBDate1 & "# and #" & strDBDate2 & "# and invno in (" & Qrya & ")) and pcode in (" & Str2 & ") and adjustvalue.totype='Distribution'  group by csno,sale.invoicetype,sale.total,sale.prodwisediscount,paid,invdate,invno) where dramount<=paidamt"
                t2 &= " order by tp,invdate,csno"
                Q1 = ""


            ElseIf fo = 2 And fn = 2 And ex = 3 Then


                t2 = "select csno,tp,invoicetype,dramount, paidamt,invdate,no1 from (select csno,  1 as tp,sale.invoicetype, (sale.total-sale.prodwisediscount) as dramount,sum(adjustvalue.amount) as paidamt,invdate,invno as no1 from sale left join adjustvalue on sale.invno=adjustvalue.tono where (invdate between #" & strDBDate1 & "# and #" & strDBDate2 & "# and invno in (" & Qrya & ")) and pcode in (" & Str2 & ") and sale.invoicetype=1 and adjustvalue.totype='Distribution'  group by csno,sale.invoicetype,sale.total,sale.prodwisediscount,paid,invdate,invno) where dramount<=paidamt"
                t2 &= " order by tp,invdate,csno"
                Q1 = ""


            ElseIf fo = 3 And fn = 2 And ex = 3 Then


                t2 = "select csno,tp,invoicetype,dramount, paidamt,invdate,no1 from (select csno,  1 as tp,sale.invoicetype, (sale.total-sale.prodwisediscount) as dramount,sum(adjustvalue.amount) as paidamt,invdate,invno as no1 from sale left join adjustvalue on sale.invno=adjustvalue.tono where (invdate between #" & strDBDate1 & "# and #" & strDBDate2 & "# and invno in (" & Qrya & ")) and pcode in (" & Str2 & ") and sale.invoicetype=2 and adjustvalue.totype='Distribution'  group by csno,sale.invoicetype,sale.total,sale.prodwisediscount,paid,invdate,invno) where dramount<=paidamt"
                t2 &= " order by tp,invdate,csno"
                Q1 = ""


            End If

            Dim rsTemp As New ADODB.Recordset
            rsTemp = Nothing
            rsTemp = New ADODB.Recordset
            ' Every fo, fn, ex combination of 1–3, 1–2 and 1–3 has a branch, so t2 is always set
            ' before this open.
            Call rsTemp.Open(t2, db, 3, -1)

            Dim c As String = ""
            Dim cnn As Object
            ' From here Qrya holds a single invoice number per loop pass instead of the quoted
            ' list.
            Qrya = ""
            Dim invdatenew As Object
            Dim dramount As Object = 0
            Dim paid As Object = 0
            Dim str3 As String
            Dim tp As Object = 0
            Dim invoicetype As Object = 0

            ' Each result row becomes one temp3 row. InvNo gets the invoice number, string1 the
            ' date text, and double1 to double5 get invoicetype, bill amount, paid amount, tp and
            ' the id from the dialog.
            While Not rsTemp.EOF
                str3 = ""
                invdatenew = rsTemp.Fields("invdate").Value
                Qrya = rsTemp.Fields("no1").Value
                tp = rsTemp.Fields("tp").Value
                dramount = rsTemp.Fields("dramount").Value
                paid = rsTemp.Fields("paidamt").Value
                invoicetype = rsTemp.Fields("invoicetype").Value
                cnn = id

                ' The invoice number has its quotes doubled and is quoted. The date is inserted as
                ' its default text form. The numeric fields go in unquoted, so a row with 500
                ' billed and 300 paid gives ...,1,500,300,1,1).
                str3 = "insert into temp3(InvNo,string1,double1,double2,double3,double4,double5" & ") " & "values ('" & Replace(Qrya, "'", "''") & "','" & invdatenew & "'," & invoicetype & "," & dramount & "," & paid & "," & tp & "," & cnn & ")"
                db.Execute(str3)

                rsTemp.MoveNext()
            End While


        End If

        r10 = "select * from temp3"

        ' Eleven queries are joined with "::" in a fixed order: company, sale, saledetail,
        ' selected parties, product, the aliased party lookups, district and taxplan, with temp3
        ' last. RG_CustomWinPreview receives this one string along with the file name and the year
        ' bounds.
        qrytmp3 = q & "::" & Qry3 & "::" & r6 & "::" & r3 & "::" & r4 & "::" & r5 & "::" & r7 & "::" & r8 & "::" & r2 & "::" & r9 & "::" & r10

        Call RG_CustomWinPreview(qrytmp3, Rptfilename, yf, dueby, "", 0, True)

        ' The picker form is closed again after the preview call returns.
        SK_FrmCusparty.Close()
    End Sub
End Module
