' Converts transfer-out invoices in a date range into sale invoices, optionally limited to the tax
' plans in P_TaxPlan, to invoices the user ticks, and to one chosen party. For each source invoice
' it allocates a new sale number and passes the referenced party, product and tax-plan codes to
' the Sk_CheckExport helpers. It then copies header, detail and, when P_Ret is set, return rows
' with INSERT ... IN the P_Tdb file, and recalculates each copied line. Stock is adjusted per
' product and batch, and the header totals are rewritten with rounding to the nearest 0.5. The
' source rows are then deleted, matching XXX rows are cleared after the loop, and the count of
' processed invoices is returned.
Imports PMSWNET.Sk_Mod_Req_Globalfunction

Partial Module Sk_ModImportData

    '---------------------------------------[[JK_ImportSaleToutByMasterTax]]------------------------------------'

    Function JK_ImportSaleToutByMasterTax(ByRef P_Name As Object, ByRef p_Dt1 As Object, ByRef p_Dt2 As Object, ByRef P_Db As Microsoft.Office.Interop.Access.Dao.Database, ByRef P_Db1 As Microsoft.Office.Interop.Access.Dao.Database, ByRef Con As ADODB.Connection, ByRef con1 As ADODB.Connection, ByRef P_Tdb As Object, ByRef P_Adj As Boolean, ByRef P_AdjFld As Object, ByRef P_StockFld As Object, ByRef P_Ret As Boolean, ByRef P_Rtx As Object, ByRef P_TaxPlan As Object, ByRef P_BSeries As String, ByRef P_Startno As Object, ByRef P_SngBill As Object, Optional ByRef P_Cancel As Boolean = False, Optional ByRef Tax_Mp As Object = Nothing, Optional ByRef ListShow As Object = 0, Optional ByRef RemoveDisc As Object = 0, Optional ByRef PartySel As Object = 0) As Object
        ' Together with the handler at the end, which is a bare Resume Next, any runtime error
        ' makes execution continue at the statement after the failing one. A failed query, a
        ' missing field or an unset object therefore does not stop the import loop or reach the
        ' caller.
        On Error GoTo err_Renamed
        ' Arguments that arrive as Nothing are turned into empty strings so the SQL concatenations
        ' below always have a value to splice. The parameters are ByRef, so the caller's variables
        ' are replaced as well.
        If P_Name Is Nothing Then P_Name = ""
        If p_Dt1 Is Nothing Then p_Dt1 = ""
        If p_Dt2 Is Nothing Then p_Dt2 = ""
        If P_StockFld Is Nothing Then P_StockFld = ""
        If P_Rtx Is Nothing Then P_Rtx = ""
        If P_TaxPlan Is Nothing Then P_TaxPlan = ""
        If P_BSeries Is Nothing Then P_BSeries = ""
        If P_Startno Is Nothing Then P_Startno = ""
        If P_SngBill Is Nothing Then P_SngBill = ""
        If Tax_Mp Is Nothing Then Tax_Mp = ""

        Dim frmObj As Object
        Dim cn As Integer
        Dim pd As Integer
        Dim i As Integer
        Dim k As Integer
        Dim dis As Double
        Dim Tot As Double
        Dim srtx As Double
        Dim srtx1 As Double
        Dim cstx As Double
        Dim frt As Double
        Dim roff As Double
        Dim Gro As Double
        Dim nitem As Integer
        Dim Taxper As String
        Dim BNO As Double
        Dim grs As Double
        Dim rof As Double
        Dim roj As Double
        Dim dsk As Double
        Dim rdff As Double
        Dim ttx As Double
        Dim cnt As Integer
        Dim SeriesFldSize As Integer
        Dim ss As String, ans As String
        Dim nobas As Object
        Dim ag As Integer
        Dim srno As Integer, sw1 As Integer, sw3 As Integer, rfg As Integer, dcnt As Integer, nrec As Integer
        Dim Pnot As Integer, ProdNo As Integer
        Dim px As Integer, pg As Integer

        Dim ProdI As String, PartyI As String
        Dim rsa, pa As String
        Dim itd, Sa As String
        Dim Snot, Snop, Snop1, Snotd, Snotd1, Snopd, Snopc, Snotdc As String
        Dim Sale1, quot, Salescr, Snot1, id, Status, Batchno, prdsno As String
        Dim ArrangePur, sqa, ssq, pa1, cy, c1, c2, c3 As String
        Dim sw, sw2 As String
        Dim sa1, sa2, sa3, sa4, sp, sp1, sp2, sp3, ItemS, ItemS1, ItemS2 As String
        Dim pb As Object
        Dim Pyq As ADODB.Recordset
        Dim rsRet, rsRetTax, rsSale, rsSaleTax As Microsoft.Office.Interop.Access.Dao.Recordset

        ' nosf decides whether the current source invoice gets a fresh sale number (0) or is
        ' appended to the sale invoice made for the previous one (1). It starts at 0 and is set
        ' from P_SngBill after each processed invoice.
        Dim nosf As Byte = 0
        ' xx is one scratch recordset reused for every per-invoice query below. acc holds the list
        ' of source invoices and stays positioned on the invoice being imported.
        Dim xp As New ADODB.Recordset
        Dim xx As New ADODB.Recordset
        Dim acc As New ADODB.Recordset
        Dim add As New ADODB.Recordset

        ' The literal NoSelection means no bill series was chosen. nobas then makes the series
        ' prefix come from each source invoice number further down.
        If P_BSeries = "NoSelection" Then
            nobas = 1
        Else
            nobas = 0
        End If

        ' Target tables for the sale header, the sale lines and the sales-return lines. They
        ' receive the INSERT ... IN statements and the total updates.
        rsa = "Sale" : itd = "Saledetail" : Sa = "Salesreturndetail"
        pa = "'1','11'"

        ' Source tables for the transfer-out header, its lines and its return lines. Snot/Snop and
        ' Snop1/Snotd/Snotd1 hold the same names under different variables. Snot, Snop and Snopd
        ' are switched to the sale tables only in the branch that reverses an import.
        Snot = "transferout" : Snop = "TransferOutdetail" : Snopd = "Toutreturndetail"
        Snop1 = "transferout" : Snotd = "TransferOutdetail" : Snotd1 = "Toutreturndetail"
        pa = "'31','32'"

        ' Sk_TablesSameField pairs a target table with its source table and returns the column
        ' list spliced after the computed columns in each INSERT ... SELECT. The names in the last
        ' argument are those the SELECT supplies itself: Invno, SeriesName, CSNO, and pcode when a
        ' party is chosen. When RemoveDisc is non-zero the discount columns are named too, so they
        ' are handled like the computed columns rather than copied from the source.
        If RemoveDisc = 0 Then
            If PartySel > 0 Then
                sqa = Sk_TablesSameField(rsa, Snop1, Con, con1, "Invno,SeriesName,CSNO,pcode")
            Else
                sqa = Sk_TablesSameField(rsa, Snop1, Con, con1, "Invno,SeriesName,CSNO")
            End If
            Snotdc = Sk_TablesSameField(itd, Snotd, Con, con1, "Invno")
            Snopc = Sk_TablesSameField(Sa, Snotd1, Con, con1, "Invno")
        Else
            If PartySel > 0 Then
                sqa = Sk_TablesSameField(rsa, Snop1, Con, con1, "Invno,SeriesName,CSNO,Cproddiscount,prodwisediscount,pcode")
            Else
                sqa = Sk_TablesSameField(rsa, Snop1, Con, con1, "Invno,SeriesName,CSNO,Cproddiscount,prodwisediscount")
            End If
            Snotdc = Sk_TablesSameField(itd, Snotd, Con, con1, "Invno,discount,discountper")
            Snopc = Sk_TablesSameField(Sa, Snotd1, Con, con1, "Invno,discount,discountper")
        End If

        ' Both branches keep invoices dated between p_Dt1 and p_Dt2 that have at least one line
        ' whose trimmed Taxper is in P_TaxPlan. P_TaxPlan is spliced straight into IN ( ), so it
        ' must already be a quoted, comma-separated list such as 'A','B'. The dates sit between #
        ' signs as Access date literals. Distinct collapses the header that the join repeats once
        ' per matching line. A positive P_Rtx selects only Invno, Pcode and Invdate.
        If P_Rtx > 0 Then
            sa1 = "Select Distinct " & Snot & ".Invno As Invno," & Snot & ".Pcode As Pcode ," & Snot & ".invdate as Invdate From " & Snot & " INNER JOIN " & Snop & " On " & Snot & ".Invno = " & Snop & ".Invno Where " & Snot & ".Invdate Between #" & p_Dt1 & "# And #" & p_Dt2 & "# And Ltrim(Rtrim(" & Snop & ".Taxper)) In (" & P_TaxPlan & ")"
            ' A static cursor makes RecordCount return the real number of rows, which drives the
            ' cnt > 0 check below.
            acc.Open(sa1, con1, ADODB.CursorTypeEnum.adOpenStatic, -1)
        Else
            ' Without P_Rtx all header columns of the transfer-out table are returned, with the
            ' same date and tax-plan filter.
            sa2 = "Select Distinct " & Snot & ".* From " & Snot & " INNER JOIN " & Snop & " On " & Snot & ".Invno = " & Snop & ".Invno  Where Invdate Between #" & p_Dt1 & "# And #" & p_Dt2 & "# And Ltrim(Rtrim(" & Snop & ".Taxper)) In (" & P_TaxPlan & ")"
            acc.Open(sa2, con1, ADODB.CursorTypeEnum.adOpenStatic, -1)
        End If

        ' With no matching invoices everything below is skipped, and the function returns pd,
        ' which is still 0.
        cnt = acc.RecordCount

        ' rkd receives the invoice numbers the user ticks when ListShow is 1. Only those invoices
        ' are imported.
        Dim rkd As New Collection
        If cnt > 0 Then
            ' The list shows one line per invoice as number | date | party name | gross. Show(1)
            ' opens the form modally, so the code after it runs only once the user closes the
            ' form.
            If ListShow = 1 Then
                With pb
                    .TxtTgross.Visible = True
                    .LabTgross.Visible = True

                    .List1.listStyle = Microsoft.Vbe.Interop.Forms.fmListStyle.fmListStyleOption
                    .List1.MultiSelect = Microsoft.Vbe.Interop.Forms.fmMultiSelect.fmMultiSelectMulti
                    .List1.Clear()
                    .List1.ColumnWidths = 350
                    acc.MoveFirst()
                    Do Until acc.EOF
                        .List1.AddItem(acc.Fields("Invno").Value & "  |  " & acc.Fields("Invdate").Value & "  |  " & SK_CodeStr("pname", "pcode", acc.Fields("Pcode").Value, "party", con1) & "  |  " & acc.Fields("gross").Value)
                        acc.MoveNext()
                    Loop
                    acc.MoveFirst()
                    .Label2.Caption = "For " & Snot
                    .Show(1)

                    ' Selections are read back by walking acc in step with the list index, because
                    ' item i was added from the i-th record. A ticked entry counts only if the
                    ' rebuilt text of the current record equals it. This relies on acc being back
                    ' on its first record and on SK_CodeStr returning the same party name as when
                    ' the list was filled.
                    For i = 0 To .List1.ListCount - 1
                        If .List1.Selected(i) = True And .List1.List(i) = acc.Fields("Invno").Value & "  |  " & acc.Fields("Invdate").Value & "  |  " & SK_CodeStr("pname", "pcode", acc.Fields("Pcode").Value, "party", con1) & "  |  " & acc.Fields("gross").Value Then
                            rkd.Add(acc.Fields("Invno").Value)
                        End If
                        acc.MoveNext()
                    Next
                    acc.MoveFirst()
                End With
            End If

            ' When PartySel is positive the user picks a single party from the accounttype 1
            ' parties, listed by name. Its pcode is written into each sale header inserted in this
            ' run.
            If PartySel > 0 Then
                With pb
                    Pyq = New ADODB.Recordset
                    ' Party names come through Con, the connection also used below to total the
                    ' target sale lines.
                    Pyq.Open("select pcode,pname,city FROM party where accounttype=1 order by pname", Con, ADODB.CursorTypeEnum.adOpenStatic, -1)
                    If Pyq.RecordCount > 0 Then
                        .TxtTgross.Visible = False
                        .LabTgross.Visible = False

                        .List1.listStyle = Microsoft.Vbe.Interop.Forms.fmListStyle.fmListStyleOption
                        .List1.MultiSelect = Microsoft.Vbe.Interop.Forms.fmMultiSelect.fmMultiSelectSingle
                        .List1.Clear()
                        .List1.ColumnWidths = 350
                        Pyq.MoveFirst()
                        Do Until Pyq.EOF
                            .List1.AddItem(Pyq.Fields("pcode").Value & "    " & Pyq.Fields("pname").Value & "    " & Pyq.Fields("city").Value)
                            Pyq.MoveNext()
                        Loop
                        Pyq.MoveFirst()
                        .Label2.Caption = "For Sale"
                        .Show(1)

                        ' ans is cleared on each unselected row before the selected one, and the
                        ' loop stops at the first selected row. With nothing selected, ans ends up
                        ' empty and the headers get an empty pcode.
                        For i = 0 To .List1.ListCount - 1
                            If .List1.Selected(i) = True And .List1.List(i) = Pyq.Fields("pcode").Value & "    " & Pyq.Fields("pname").Value & "    " & Pyq.Fields("city").Value Then
                                ans = Pyq.Fields("pcode").Value
                                Exit For
                            Else
                                ans = ""
                            End If
                            Pyq.MoveNext()
                        Next
                    End If
                    Pyq.Close()
                End With
            End If

            px = cnt + 2
            pg = 1
            sw = "Date Wise Import From " & Format(pms.cdt1, "dd/MM/yy") & " To " & Format(pms.cdt2, "dd/MM/yy")
            ArrangePur = ""
            ' Main loop with one pass per source invoice. acc advances only at the bottom after
            ' NextRecord, so every acc.Fields read inside refers to the invoice being imported.
            Do Until acc.EOF
                ' PartyI is the source invoice number used in all source-side WHERE clauses. ProdI
                ' and ss hold the new sale number used on the target side.
                PartyI = acc.Fields("Invno").Value
                If ListShow = 1 Then
                    ag = 0
                    ' Linear search of the ticked numbers. An invoice that was not ticked jumps to
                    ' NextRecord, so it is neither copied nor deleted from the source.
                    For k = 1 To rkd.Count
                        If PartyI = rkd.Item(k) Then ag = 5 : Exit For
                    Next
                    If ag = 0 Then GoTo NextRecord
                End If

                ' A new sale number is allocated only when nosf is 0. In single-bill mode later
                ' invoices reuse ProdI, ss and id from the invoice that opened the bill.
                If nosf = 0 Then
                    ' billseriessize is the prefix width plus one. For example, with 3 and no
                    ' series chosen, source number AB1234 gives P_BSeries = AB, its first 2
                    ' characters. A non-numeric series is passed to SK_NewMultiSeriesNo to number
                    ' within that series. A numeric or empty one is numbered without a series, and
                    ' so is every number when the size is 1 or less.
                    SeriesFldSize = GetParameterDataTable("billseriessize", False, 0)
                    If SeriesFldSize > 1 Then
                        If nobas = 1 Then
                            P_BSeries = Mid(acc.Fields("invno").Value, 1, SeriesFldSize - 1)
                        End If
                        If Not IsNumeric(P_BSeries) Then
                            ProdI = SK_NewMultiSeriesNo(P_BSeries, "Invno", "Sale", Con, "", "Invdate", 0)
                        Else
                            ProdI = SK_NewMultiSeriesNo("", "Invno", "Sale", Con, "", "Invdate", 0)
                        End If
                    Else
                        ProdI = SK_NewMultiSeriesNo("", "Invno", "Sale", Con, "", "Invdate", 0)
                    End If
                    ' An empty result from SK_NewMultiSeriesNo is replaced by 1, so the first
                    ' invoice of a series starts at 1.
                    If ProdI = "" Then ProdI = 1
                    ss = ProdI
                    PartyI = acc.Fields("Invno").Value
                    Sale1 = acc.Fields("Invno").Value
                    ' id supplies SeriesName and CSNO for the header insert. A purely numeric ss
                    ' is stored whole as CSNO. Otherwise the digits after the prefix are used: ss
                    ' = AB0057 with size 3 takes Mid from position 3, giving 0057, so CSNO is 57.
                    If IsNumeric(ss) Then
                        id = "'" & JK_SqlQuote(P_BSeries) & "' As SeriesName , '" & Val(ss) & "' As CSNO"
                    Else
                        id = "'" & JK_SqlQuote(P_BSeries) & "' As SeriesName , '" & Val(Mid(ss, SeriesFldSize)) & "' As CSNO"
                    End If
                End If

                ' Snot1 puts the new number, and the chosen party when PartySel is positive, into
                ' the header insert. quot becomes Creditno of the copied return lines, and Salescr
                ' becomes Invno of the copied sale lines.
                If PartySel > 0 Then
                    Snot1 = "'" & JK_SqlQuote(ProdI) & "' As Invno,'" & JK_SqlQuote(ans) & "' As pcode"
                    quot = "'" & JK_SqlQuote(ProdI) & "' As Creditno"
                    Salescr = "'" & JK_SqlQuote(ProdI) & "' As Invno"
                Else
                    Snot1 = "'" & JK_SqlQuote(ProdI) & "' As Invno"
                    quot = "'" & JK_SqlQuote(ProdI) & "' As Creditno"
                    Salescr = "'" & JK_SqlQuote(ProdI) & "' As Invno"
                End If

                ' This update changes nothing. Its RecordsAffected only shows whether a sale
                ' header numbered ss already exists in P_Db. The copy block runs when it does not,
                ' or when nosf is 1 and the invoice is being merged into the bill made earlier in
                ' this run.
                P_Db.Execute("Update " & rsa & " Set Invno = Invno Where Ltrim(Rtrim(Invno)) = '" & JK_SqlQuote(ss.Trim) & "'")
                nrec = P_Db.RecordsAffected

                If nrec = 0 Or nosf = 1 Then
                    ' The party and salesperson codes are passed to Sk_CheckExportParty before any
                    ' invoice rows are inserted. A code whose Val is 0 is skipped.
                    Pnot = acc.Fields("Pcode").Value
                    If Val(Pnot) > 0 Then Call Sk_CheckExportParty(Pnot, P_Db, P_Db1, Con, con1, P_Tdb)

                    Pnot = acc.Fields("Salespersonno").Value
                    If Val(Pnot) > 0 Then Call Sk_CheckExportParty(Pnot, P_Db, P_Db1, Con, con1, P_Tdb)
                    ' Each product and tax plan on the source lines is passed to
                    ' Sk_CheckExportProduct and Sk_CheckExportTaxPlan. When P_Rtx is positive,
                    ' only lines in the chosen tax plans are included.
                    If P_Rtx > 0 Then
                        sp = "Select " & Snop & ".Pno1 As Pno1," & Snop & ".Taxper As Taxper From " & Snot & " INNER JOIN " & Snop & " On " & Snot & ".Invno = " & Snop & ".Invno Where Ltrim(Rtrim(" & Snot & ".Invno)) = '" & JK_SqlQuote(PartyI.Trim) & "' And Ltrim(Rtrim(" & Snop & ".Taxper)) In (" & P_TaxPlan & ")"
                        xx.Open(sp, con1, ADODB.CursorTypeEnum.adOpenStatic, -1)
                    Else
                        sp1 = "Select " & Snop & ".* From " & Snot & " INNER JOIN " & Snop & " On " & Snot & ".Invno = " & Snop & ".Invno Where Ltrim(Rtrim(" & Snot & ".Invno)) = '" & JK_SqlQuote(PartyI.Trim) & "'"
                        xx.Open(sp1, con1, ADODB.CursorTypeEnum.adOpenStatic, -1)
                    End If

                    sw1 = xx.RecordCount
                    If sw1 > 0 Then
                        Do Until xx.EOF
                            ProdNo = xx.Fields("Pno1").Value
                            Taxper = xx.Fields("Taxper").Value
                            If Val(ProdNo) > 0 Then Call Sk_CheckExportProduct(ProdNo, P_Db, P_Db1, Con, con1, P_Tdb)
                            If Taxper.Trim <> "" Then Call Sk_CheckExportTaxPlan(Taxper, P_Db, P_Db1, Con, con1, P_Tdb)
                            xx.MoveNext()
                        Loop
                    End If
                    ' An ADO recordset must be closed before it can be opened again, so each use
                    ' of the shared xx ends with a Close.
                    If xx IsNot Nothing Then xx.Close()


                    ' Rows are copied through P_Db1 with INSERT ... IN the file named by P_Tdb.
                    ' The header is copied only when a new number was allocated, and the lines
                    ' every time. In single-bill mode, lines from several source invoices
                    ' therefore end up under one sale number.
                    If P_Rtx > 0 Then
                        If nosf = 0 Then
                            P_Db1.Execute("INSERT Into " & rsa & " In '" & P_Tdb & "' Select " & Snot1 & "," & sqa & "," & id & " From " & Snop1 & " Where Ltrim(Rtrim(Invno)) = '" & JK_SqlQuote(PartyI.Trim) & "'")
                        End If
                        P_Db1.Execute("INSERT Into " & itd & " In '" & P_Tdb & "' Select " & Salescr & "," & Snotdc & " From " & Snotd & " Where Ltrim(Rtrim(Invno)) = '" & JK_SqlQuote(PartyI.Trim) & "' And Ltrim(Rtrim(Taxper)) In (" & P_TaxPlan & ")")

                        ' The inserted lines are read back from P_Db by the new number as an
                        ' updatable dynaset. Each line is passed, with its product's sale tax from
                        ' jkGetProductTax (S), to jkDistributionReCal. The parentheses around the
                        ' arguments make VB pass copies even to ByRef parameters. In single-bill
                        ' mode lines merged from earlier invoices are recalculated again.
                        rsSaleTax = P_Db.OpenRecordset("Select " & itd & ".* From " & itd & " Where Ltrim(Rtrim(Invno)) = '" & JK_SqlQuote(ss.Trim) & "' And Ltrim(Rtrim(Taxper)) In (" & P_TaxPlan & ")", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
                        dcnt = rsSaleTax.RecordCount
                        If dcnt > 0 Then
                            rsSaleTax.MoveFirst()
                            Do While Not rsSaleTax.EOF
                                cy = jkGetProductTax(P_Db, rsSaleTax.Fields("pno1").Value, "S")
                                Call jkDistributionReCal(rsSaleTax, (cy), (pa1))
                                rsSaleTax.MoveNext()
                            Loop
                        End If
                        If rsSaleTax IsNot Nothing Then rsSaleTax.Close()
                    Else
                        c1 = "INSERT Into " & rsa & " In '" & P_Tdb & "' Select " & Snot1 & "," & sqa & "," & id & " From " & Snop1 & " Where Ltrim(Rtrim(Invno)) = '" & JK_SqlQuote(PartyI.Trim) & "'"
                        If nosf = 0 Then P_Db1.Execute("INSERT Into " & rsa & " In '" & P_Tdb & "' Select " & Snot1 & "," & sqa & "," & id & " From " & Snop1 & " Where Ltrim(Rtrim(Invno)) = '" & JK_SqlQuote(PartyI.Trim) & "'")
                        c2 = "INSERT Into " & itd & " In '" & P_Tdb & "' Select " & Salescr & "," & Snotdc & " From " & Snotd & " Where Ltrim(Rtrim(Invno)) = '" & JK_SqlQuote(PartyI.Trim) & "'"
                        ' Same copy as the tax-filtered branch, but without the Taxper condition,
                        ' so all lines of the source invoice are copied.
                        P_Db1.Execute("INSERT Into " & itd & " In '" & P_Tdb & "' Select " & Salescr & "," & Snotdc & " From " & Snotd & " Where Ltrim(Rtrim(Invno)) = '" & JK_SqlQuote(PartyI.Trim) & "'")

                        ' Same read-back and per-line recalculation as above, over all lines
                        ' carrying the new number.
                        rsSale = P_Db.OpenRecordset("Select " & itd & ".* From " & itd & " Where Ltrim(Rtrim(invno)) = '" & JK_SqlQuote(ss.Trim) & "'", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
                        dcnt = rsSale.RecordCount
                        If dcnt > 0 Then
                            rsSale.MoveFirst()
                            Do While Not rsSale.EOF
                                cy = jkGetProductTax(P_Db, rsSale.Fields("pno1").Value, "S")
                                Call jkDistributionReCal(rsSale, (cy), (pa1))
                                rsSale.MoveNext()
                            Loop
                        End If
                        If rsSale IsNot Nothing Then rsSale.Close()
                    End If
                    ' ssq gathers the quoted new sale numbers and is used only by the branch that
                    ' reverses the import. In single-bill mode the same number can appear more
                    ' than once, which an IN list accepts.
                    If ssq = "" Then
                        ssq = "'" & JK_SqlQuote(ss) & "'"
                    Else
                        ssq = ssq & ",'" & JK_SqlQuote(ss) & "'"
                    End If

                    ' Stock change per product and batch. Sold, free and replacement quantities of
                    ' the source lines are summed, so each Stock row is updated once per invoice.
                    If P_Rtx > 0 Then
                        sp = "Select " & Snotd & ".Pno1 As Pno1 ," & Snotd & ".Batchno As Batchno,Sum(" & Snotd & ".Quantity + " & Snotd & ".freequantity + " & Snotd & ".repqty) As Qty From " & Snotd & " Where Ltrim(Rtrim(" & Snotd & ".Invno)) = '" & JK_SqlQuote(PartyI.Trim) & "' And Ltrim(Rtrim(" & Snotd & ".Taxper)) In (" & P_TaxPlan & ") Group By " & Snotd & ".Pno1 ," & Snotd & ".Batchno"
                        xx.Open(sp, con1, ADODB.CursorTypeEnum.adOpenStatic, -1)
                    Else
                        sp1 = "Select " & Snotd & ".Pno1 As Pno1 ," & Snotd & ".Batchno As Batchno,Sum(" & Snotd & ".Quantity + " & Snotd & ".freequantity + " & Snotd & ".repqty) As Qty From " & Snotd & " Where Ltrim(Rtrim(" & Snotd & ".Invno)) = '" & JK_SqlQuote(PartyI.Trim) & "' Group By " & Snotd & ".Pno1 ," & Snotd & ".Batchno"
                        xx.Open(sp1, con1, ADODB.CursorTypeEnum.adOpenStatic, -1)
                    End If

                    cnt = xx.RecordCount
                    If cnt > 0 Then
                        Do Until xx.EOF
                            ' A null or empty product becomes 0 and a null or empty batch becomes
                            ' an empty string, so the stock WHERE clauses always receive a value.
                            If IsDBNull(xx.Fields("Pno1").Value) = False Then
                                If xx.Fields("Pno1").Value.ToString <> "" Then
                                    prdsno = xx.Fields("Pno1").Value
                                Else
                                    prdsno = 0
                                End If
                            Else
                                prdsno = 0
                            End If
                            If IsDBNull(xx.Fields("Batchno").Value) = False Then
                                If xx.Fields("Batchno").Value.ToString <> "" Then
                                    Batchno = xx.Fields("Batchno").Value
                                Else
                                    Batchno = ""
                                End If
                            Else
                                Batchno = ""
                            End If

                            If IsDBNull(xx.Fields("Qty").Value) = False Then
                                If xx.Fields("Qty").Value.ToString <> "" Then
                                    BNO = xx.Fields("Qty").Value
                                Else
                                    BNO = 0
                                End If
                            End If
                            ' Adds the summed quantity to the matching Stock rows in P_Db, matched
                            ' on Val(Pno1) and the trimmed batch. Example: a batch with 10 sold, 2
                            ' free and 1 replacement adds 13.
                            P_Db.Execute("UPDATE Stock SET Stock.Quantity = (Stock.Quantity + " & Val(BNO) & " ) Where Val(Stock.Pno1) = '" & JK_SqlQuote(prdsno) & "' And Ltrim(Rtrim(Stock.Batchno)) = '" & JK_SqlQuote(Batchno.Trim) & "'")
                            rfg = P_Db.RecordsAffected
                            ' When no Stock row matched, one is inserted into P_Tdb. It copies the
                            ' P_StockFld columns of the first matching source Stock row and sets
                            ' Quantity to the summed amount.
                            If Val(rfg) = 0 Then
                                P_Db1.Execute("INSERT Into Stock In '" & P_Tdb & "' Select Top 1 '" & Val(BNO) & "' As Quantity," & P_StockFld & " From Stock Where Val(Pno1) = '" & JK_SqlQuote(prdsno) & "' And Ltrim(Rtrim(Batchno)) = '" & JK_SqlQuote(Batchno.Trim) & "'")
                            End If
                            xx.MoveNext()
                        Loop
                    End If
                    If xx IsNot Nothing Then xx.Close()

                    ' Header totals are recomputed through Con from the target lines numbered ss,
                    ' so in single-bill mode they cover all merged invoices. They are the line
                    ' count, the sum of quantity times rate, tax, discount and excise, each
                    ' formatted to two decimals.
                    If P_Rtx > 0 Then
                        ItemS = "Select count(" & itd & ".Pno1) As Nitem ,Sum(" & itd & ".Quantity * " & itd & ".rate) As Total,Sum(" & itd & ".Tax) As Tax,Sum(" & itd & ".discount) As dis,Sum(" & itd & ".Excise) As Excise From " & itd & " Where Ltrim(Rtrim(" & itd & ".Invno)) = '" & JK_SqlQuote(ss.Trim) & "'"
                        xx.Open(ItemS, Con, ADODB.CursorTypeEnum.adOpenStatic, -1)
                        sw3 = xx.RecordCount
                        If sw3 > 0 Then
                            If IsDBNull(xx.Fields("Nitem").Value) = False Then
                                If xx.Fields("Nitem").Value.ToString <> "" Then
                                    nitem = xx.Fields("Nitem").Value
                                Else
                                    nitem = 0
                                End If
                            Else
                                nitem = 0
                            End If
                            If IsDBNull(xx.Fields("Total").Value) = False Then
                                If xx.Fields("Total").Value.ToString <> "" Then
                                    Tot = Format(Val(xx.Fields("Total").Value.ToString), "########0.00")
                                Else
                                    Tot = 0
                                End If
                            Else
                                Tot = 0
                            End If
                            If IsDBNull(xx.Fields("Tax").Value) = False Then
                                If xx.Fields("Tax").Value.ToString <> "" Then
                                    srtx = Format(Val(xx.Fields("Tax").Value.ToString), "########0.00")
                                Else
                                    srtx = 0
                                End If
                            Else
                                srtx = 0
                            End If

                            If IsDBNull(xx.Fields("Dis").Value) = False Then
                                If xx.Fields("Dis").Value.ToString <> "" Then
                                    dis = Format(Val(xx.Fields("Dis").Value.ToString), "########0.00")
                                Else
                                    dis = 0
                                End If
                            Else
                                dis = 0
                            End If
                            If IsDBNull(xx.Fields("Excise").Value) = False Then
                                If xx.Fields("Excise").Value.ToString <> "" Then
                                    cstx = Format(Val(xx.Fields("Excise").Value.ToString), "########0.00")
                                Else
                                    cstx = 0
                                End If
                            Else
                                cstx = 0
                            End If

                            ' Gross is total plus excise plus tax minus discount, rounded to the
                            ' nearest 0.5. Example: 123.30 gives Fix 123 and roff 123.5, which is
                            ' above 123.30, so roff drops to 123.00. 123.70 gives 123.5, which is
                            ' below, so roff rises to 124.00. 123.50 stays. rof holds the
                            ' difference: -0.30 and +0.30 in the first two cases.
                            roj = Val(Tot) + Val(cstx) + Val(srtx) - Val(dis)
                            roff = Fix(Val(roj))
                            roff = roff + 0.5
                            If Val(roff) > Val(roj) Then
                                roff = roff - 0.5
                            ElseIf Val(roff) < Val(roj) Then
                                roff = roff + 0.5
                            End If

                            rof = Val(roff) - Val(roj)
                            rof = Format(Val(rof), "########0.00")
                            ' Writes the line count, totals, gross and rounding into the header,
                            ' and zeroes Paid, the cash-discount fields and freight. The return
                            ' block below may overwrite freight, roundedoff and gross again.
                            P_Db.Execute("UPDATE " & rsa & " SET " & rsa & ".noitem = " & Val(nitem) & ", " & rsa & ".total =" & Val(Tot) & ", " & rsa & ".prodwisetax = " & Val(srtx) & ", " & rsa & ".prodwisediscount = " & Val(dis) & ", " & rsa & ".Paid = 0, " & rsa & ".cashdiscounton = 0, " & rsa & ".cashdiscountper = 0, " & rsa & ".cashdiscount = 0, " & rsa & ".frieght = 0, " & rsa & ".ExciseValue = " & Val(cstx) & ", " & rsa & ".roundedoff = " & Val(rof) & ", " & rsa & ".gross = " & Val(roff) & " Where Ltrim(Rtrim(" & rsa & ".Invno)) = '" & JK_SqlQuote(ss.Trim) & "'")
                        End If
                        If xx IsNot Nothing Then xx.Close()

                    Else
                        ' Same totals query and header update as the tax-filtered branch. The
                        ' query itself has no tax condition in either branch.
                        c3 = "Select count(" & itd & ".Pno1) As Nitem ,Sum(" & itd & ".Quantity * " & itd & ".rate) As Total,Sum(" & itd & ".Tax) As Tax,Sum(" & itd & ".discount) As dis,Sum(" & itd & ".Excise) As Excise From " & itd & " Where Ltrim(Rtrim(" & itd & ".Invno)) = '" & JK_SqlQuote(ss.Trim) & "'"
                        xx.Open(c3, Con, ADODB.CursorTypeEnum.adOpenStatic, -1)
                        sw3 = xx.RecordCount
                        If sw3 > 0 Then
                            If IsDBNull(xx.Fields("Nitem").Value) = False Then
                                If xx.Fields("Nitem").Value.ToString <> "" Then
                                    nitem = xx.Fields("Nitem").Value
                                Else
                                    nitem = 0
                                End If
                            Else
                                nitem = 0
                            End If
                            If IsDBNull(xx.Fields("Total").Value) = False Then
                                If xx.Fields("Total").Value.ToString <> "" Then
                                    Tot = Format(Val(xx.Fields("Total").Value.ToString), "########0.00")
                                Else
                                    Tot = 0
                                End If
                            Else
                                Tot = 0
                            End If
                            If xx.Fields("Tax").Value.ToString <> "" Then
                                srtx = Format(Val(xx.Fields("Tax").Value.ToString), "########0.00")
                            Else
                                srtx = 0
                            End If
                            If IsDBNull(xx.Fields("Dis").Value) = False Then
                                If xx.Fields("Dis").Value.ToString <> "" Then
                                    dis = Format(Val(xx.Fields("Dis").Value.ToString), "########0.00")
                                Else
                                    dis = 0
                                End If
                            Else
                                dis = 0
                            End If
                            If IsDBNull(xx.Fields("Excise").Value) = False Then
                                If xx.Fields("Excise").Value.ToString <> "" Then
                                    cstx = Format(Val(xx.Fields("Excise").Value.ToString), "########0.00")
                                Else
                                    cstx = 0
                                End If
                            Else
                                cstx = 0
                            End If

                            roj = Val(Tot) + Val(cstx) + Val(srtx) - Val(dis)
                            roff = Fix(Val(roj))
                            roff = roff + 0.5

                            If Val(roff) > Val(roj) Then
                                roff = roff - 0.5
                            ElseIf Val(roff) < Val(roj) Then
                                roff = roff + 0.5
                            End If

                            rof = Val(roff) - Val(roj)
                            rof = Format(Val(rof), "########0.00")
                            P_Db.Execute("UPDATE " & rsa & " SET " & rsa & ".noitem = " & Val(nitem) & ", " & rsa & ".total =" & Val(Tot) & ", " & rsa & ".prodwisetax = " & Val(srtx) & ", " & rsa & ".prodwisediscount = " & Val(dis) & ", " & rsa & ".Paid = 0, " & rsa & ".cashdiscounton = 0, " & rsa & ".cashdiscountper = 0, " & rsa & ".cashdiscount = 0, " & rsa & ".frieght = 0, " & rsa & ".ExciseValue = " & Val(cstx) & ", " & rsa & ".roundedoff = " & Val(rof) & ", " & rsa & ".gross = " & Val(roff) & " Where Ltrim(Rtrim(" & rsa & ".Invno)) = '" & JK_SqlQuote(ss.Trim) & "'")
                        End If
                        If xx IsNot Nothing Then xx.Close()

                    End If

                    ' Return lines linked to the source invoice by Creditno are copied under the
                    ' new sale number, filtered on Taxtype when P_Rtx is positive. They are then
                    ' re-read from P_Db and recalculated the same way as the sale lines.
                    If P_Ret = True Then

                        If P_Rtx > 0 Then
                            P_Db1.Execute("INSERT Into " & Sa & " In '" & P_Tdb & "' Select " & quot & "," & Snopc & " From [" & Snotd1 & "] Where Ltrim(Rtrim(Creditno)) = '" & JK_SqlQuote(PartyI.Trim) & "' And Ltrim(Rtrim(Taxtype)) In (" & P_TaxPlan & ")")
                            rsRetTax = P_Db.OpenRecordset("Select " & Sa & ".* From [" & Sa & "] Where Ltrim(Rtrim(Creditno)) = '" & JK_SqlQuote(LTrim(RTrim(ss))) & "' And Ltrim(Rtrim(Taxtype)) In (" & P_TaxPlan & ")", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
                            dcnt = rsRetTax.RecordCount
                            If dcnt > 0 Then
                                rsRetTax.MoveFirst()
                                Do While Not rsRetTax.EOF
                                    cy = jkGetProductTax(P_Db, rsRetTax.Fields("pno1").Value, "S")
                                    Call jkDistributionReCal(rsRetTax, (cy), (pa1))
                                    rsRetTax.MoveNext()
                                Loop
                            End If
                            If rsRetTax IsNot Nothing Then rsRetTax.Close()

                            ' Products and tax types on the return lines go through the same
                            ' Sk_CheckExport helpers as the sale lines.
                            sa3 = "Select Distinct " & Snotd1 & ".Pno1 As Pno1," & Snotd1 & ".Taxtype As Taxtype From " & Snop1 & " INNER JOIN " & Snotd1 & " On " & Snop1 & ".Invno = " & Snotd1 & ".Creditno Where Ltrim(Rtrim(" & Snop1 & ".Invno)) = '" & JK_SqlQuote(PartyI.Trim) & "' And Ltrim(Rtrim(" & Snotd1 & ".Taxtype)) In (" & P_TaxPlan & ")"
                            xx.Open(sa3, con1, ADODB.CursorTypeEnum.adOpenStatic, -1)
                        Else
                            P_Db1.Execute("INSERT Into " & Sa & " In '" & P_Tdb & "' Select " & quot & "," & Snopc & " From [" & Snotd1 & "] Where Ltrim(Rtrim(Creditno)) = '" & JK_SqlQuote(PartyI.Trim) & "'")
                            rsRet = P_Db.OpenRecordset("Select " & Sa & ".* From [" & Sa & "] Where Ltrim(Rtrim(Creditno)) = '" & JK_SqlQuote(ss.Trim) & "'", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
                            dcnt = rsRet.RecordCount
                            If dcnt > 0 Then
                                rsRet.MoveFirst()
                                Do While Not rsRet.EOF
                                    cy = jkGetProductTax(P_Db, rsRet.Fields("pno1").Value, "S")
                                    Call jkDistributionReCal(rsRet, (cy), (pa1))
                                    rsRet.MoveNext()
                                Loop
                            End If
                            If rsRet IsNot Nothing Then rsRet.Close()

                            sa4 = "Select " & Snotd1 & ".* From " & Snop1 & " INNER JOIN " & Snotd1 & " On " & Snop1 & ".Invno = " & Snotd1 & ".Creditno Where Ltrim(Rtrim(" & Snop1 & ".Invno)) = '" & JK_SqlQuote(PartyI.Trim) & "'"
                            xx.Open(sa4, con1, ADODB.CursorTypeEnum.adOpenStatic, -1)
                        End If

                        sw1 = xx.RecordCount
                        If sw1 > 0 Then
                            Do Until xx.EOF
                                ProdNo = xx.Fields("Pno1").Value
                                Taxper = xx.Fields("Taxtype").Value
                                If Val(ProdNo) > 0 Then Call Sk_CheckExportProduct(ProdNo, P_Db, P_Db1, Con, con1, P_Tdb)
                                If Taxper.Trim <> "" Then Call Sk_CheckExportTaxPlan(Taxper, P_Db, P_Db1, Con, con1, P_Tdb)
                                xx.MoveNext()
                            Loop
                        End If
                        If xx IsNot Nothing Then xx.Close()


                        ' Return stock is grouped per product, batch and Status, with quantity
                        ' plus free quantity summed.
                        If P_Rtx > 0 Then
                            sp2 = "Select " & Snotd1 & ".Pno1 As Pno1 ," & Snotd1 & ".Batchno As Batchno," & Snotd1 & ".Status As Status,Sum(" & Snotd1 & ".Quantity + " & Snotd1 & ".quantityfree) As Qty From " & Snotd1 & " Where Ltrim(Rtrim(" & Snotd1 & ".Creditno)) = '" & JK_SqlQuote(PartyI.Trim) & "' And Ltrim(Rtrim(" & Snotd1 & ".Taxtype)) In (" & P_TaxPlan & ") Group By " & Snotd1 & ".Pno1," & Snotd1 & ".Batchno," & Snotd1 & ".Status"
                            xx.Open(sp2, con1, ADODB.CursorTypeEnum.adOpenStatic, -1)
                        Else
                            sp3 = "Select " & Snotd1 & ".Pno1 As Pno1 ," & Snotd1 & ".Batchno As Batchno," & Snotd1 & ".Status As Status,Sum(" & Snotd1 & ".Quantity + " & Snotd1 & ".quantityfree) As Qty From " & Snotd1 & " Where Ltrim(Rtrim(" & Snotd1 & ".Creditno)) = '" & JK_SqlQuote(PartyI.Trim) & "' Group By " & Snotd1 & ".Pno1," & Snotd1 & ".Batchno," & Snotd1 & ".Status"
                            xx.Open(sp3, con1, ADODB.CursorTypeEnum.adOpenStatic, -1)
                        End If

                        cnt = xx.RecordCount
                        If cnt > 0 Then
                            Do Until xx.EOF
                                If IsDBNull(xx.Fields("Pno1").Value) = False Then
                                    If xx.Fields("Pno1").Value.ToString <> "" Then
                                        prdsno = xx.Fields("Pno1").Value
                                    Else
                                        prdsno = 0
                                    End If
                                Else
                                    prdsno = 0
                                End If
                                If IsDBNull(xx.Fields("Batchno").Value) = False Then
                                    If xx.Fields("Batchno").Value.ToString <> "" Then
                                        Batchno = xx.Fields("Batchno").Value
                                    Else
                                        Batchno = ""
                                    End If
                                Else
                                    Batchno = ""
                                End If

                                If IsDBNull(xx.Fields("Qty").Value) = False Then
                                    If xx.Fields("Qty").Value.ToString <> "" Then
                                        BNO = xx.Fields("Qty").Value
                                    Else
                                        BNO = 0
                                    End If
                                Else
                                    BNO = 0
                                End If
                                If IsDBNull(xx.Fields("Status").Value) = False Then
                                    If xx.Fields("Status").Value.ToString <> "" Then
                                        Status = xx.Fields("Status").Value
                                    Else
                                        Status = ""
                                    End If
                                Else
                                    Status = ""
                                End If

                                ' Only Status F lowers stock, by the returned amount. For other
                                ' statuses the quantity is assigned to itself, which only checks
                                ' through RecordsAffected whether the Stock row exists.
                                If Status = "F" Then
                                    P_Db.Execute("UPDATE Stock SET Stock.Quantity = (Stock.Quantity - " & Val(BNO) & " ) Where Val(Stock.Pno1) = '" & JK_SqlQuote(prdsno) & "' And Ltrim(Rtrim(Stock.Batchno)) = '" & JK_SqlQuote(Batchno.Trim) & "'")
                                    rfg = P_Db.RecordsAffected
                                    ' A missing Stock row for an F return is inserted into P_Tdb
                                    ' with the negated amount, so 5 returned gives -5.
                                    If Val(rfg) = 0 Then
                                        BNO = -Val(BNO)
                                        P_Db1.Execute("INSERT Into Stock In '" & P_Tdb & "' Select Top 1 '" & Val(BNO) & "' As Quantity," & P_StockFld & " From Stock Where Val(Pno1) = '" & JK_SqlQuote(prdsno) & "' And Ltrim(Rtrim(Batchno)) = '" & JK_SqlQuote(Batchno.Trim) & "'")
                                    End If
                                Else
                                    P_Db.Execute("UPDATE Stock SET Stock.Quantity = Stock.Quantity Where Val(Stock.Pno1) = '" & JK_SqlQuote(prdsno) & "' And Ltrim(Rtrim(Stock.Batchno)) = '" & JK_SqlQuote(Batchno.Trim) & "'")
                                    rfg = P_Db.RecordsAffected
                                    ' For other statuses a missing Stock row is created with
                                    ' quantity 0.
                                    If Val(rfg) = 0 Then
                                        BNO = 0
                                        P_Db1.Execute("INSERT Into Stock In '" & P_Tdb & "' Select Top 1 '" & Val(BNO) & "' As Quantity," & P_StockFld & " From Stock Where Val(Pno1) = '" & JK_SqlQuote(prdsno) & "' And Ltrim(Rtrim(Batchno)) = '" & JK_SqlQuote(Batchno.Trim) & "'")
                                    End If
                                End If

                                xx.MoveNext()
                            Loop
                        End If
                        If xx IsNot Nothing Then xx.Close()

                        ' Return totals for the new number: line count, sum of quantity times
                        ' rate1, taxamount and discount.
                        If P_Rtx > 0 Then
                            sw3 = 0
                            ItemS2 = "SELECT Count(" & Sa & ".pno1) AS Nitem, Sum(" & Sa & ".quantity * " & Sa & ".rate1) AS Total, Sum(" & Sa & ".taxamount) AS Tax, " & _
                            "Sum(" & Sa & ".discount) AS Dis FROM " & Sa & " Where Ltrim(Rtrim(" & Sa & ".Creditno)) = '" & JK_SqlQuote(ss.Trim) & "'"
                            xx.Open(ItemS2, Con, ADODB.CursorTypeEnum.adOpenStatic, -1)
                            sw3 = xx.RecordCount
                            If sw3 > 0 Then
                                If IsDBNull(xx.Fields("Nitem").Value) = False Then
                                    If xx.Fields("Nitem").Value.ToString <> "" Then
                                        srno = xx.Fields("Nitem").Value
                                    Else
                                        srno = 0
                                    End If
                                Else
                                    srno = 0
                                End If
                                If IsDBNull(xx.Fields("Total").Value) = False Then
                                    If xx.Fields("Total").Value.ToString <> "" Then
                                        grs = Format(Val(xx.Fields("Total").Value.ToString), "########0.00")
                                    Else
                                        grs = 0
                                    End If
                                Else
                                    grs = 0
                                End If
                                If IsDBNull(xx.Fields("Tax").Value) = False Then
                                    If xx.Fields("Tax").Value.ToString <> "" Then
                                        srtx1 = Format(Val(xx.Fields("Tax").Value.ToString), "########0.00")
                                    Else
                                        srtx1 = 0
                                    End If
                                Else
                                    srtx1 = 0
                                End If

                                If IsDBNull(xx.Fields("Dis").Value) = False Then
                                    If xx.Fields("Dis").Value.ToString <> "" Then
                                        dsk = Format(Val(xx.Fields("Dis").Value.ToString), "########0.00")
                                    Else
                                        dsk = 0
                                    End If
                                Else
                                    dsk = 0
                                End If

                                ' Return gross Gro is rounded like the sale gross into rdff. ttx
                                ' is its rounding difference, stored as Croundedoff, and the
                                ' rounded return gross goes into frieght as a negative amount.
                                ' Example: grs 100, srtx1 5, dsk 2 gives Gro 103, rdff 103, ttx 0
                                ' and frt -103.
                                Gro = Val(grs) + Val(srtx1) - Val(dsk)
                                rdff = Fix(Val(Gro))
                                rdff = rdff + 0.5

                                If Val(rdff) > Val(Gro) Then
                                    rdff = rdff - 0.5
                                ElseIf Val(rdff) < Val(Gro) Then
                                    rdff = rdff + 0.5
                                End If

                                ttx = Val(rdff) - Val(Gro)
                                ttx = Format(Val(ttx), "########0.00")
                                frt = -Val(rdff)
                                ' The sale gross is recomputed as total plus tax minus discount
                                ' minus the rounded return gross, without excise, and rounded
                                ' again. Tot, srtx and dis still hold the sale totals read above.
                                ' Example: Tot 1000, srtx 50, dis 20 and rdff 103 give roj 927 and
                                ' gross 927.
                                roj = Val(Tot) + Val(srtx) - Val(dis) - Val(rdff)
                                roff = Fix(Val(roj))
                                roff = roff + 0.5

                                If Val(roff) > Val(roj) Then
                                    roff = roff - 0.5
                                ElseIf Val(roff) < Val(roj) Then
                                    roff = roff + 0.5
                                End If

                                xx.Close()
                                rof = Val(roff) - Val(roj)
                                rof = Format(Val(rof), "########0.00")
                                ' Return figures go into the C-prefixed header fields. frieght,
                                ' roundedoff and gross replace the values written by the sale
                                ' totals update.
                                P_Db.Execute("UPDATE " & rsa & " SET " & rsa & ".Cnoofitem = " & Val(srno) & ", " & rsa & ".Camount =" & Val(grs) & ", " & rsa & ".Cprodtax = " & Val(srtx1) & ", " & rsa & ".Cproddiscount = " & Val(dsk) & ", " & rsa & ".frieght = " & Val(frt) & ", " & rsa & ".Croundedoff = " & Val(ttx) & ", " & rsa & ".Cgross = " & Val(rdff) & ", " & rsa & ".roundedoff = " & Val(rof) & ", " & rsa & ".gross = " & Val(roff) & " Where Ltrim(Rtrim(" & rsa & ".Invno)) = '" & JK_SqlQuote(ss.Trim) & "'")
                            End If
                            If xx IsNot Nothing Then xx.Close()
                        Else
                            ' Same return totals and header update as the tax-filtered branch,
                            ' with an identical query.
                            sw3 = 0
                            ItemS1 = "SELECT Count(" & Sa & ".pno1) AS Nitem, Sum(" & Sa & ".quantity * " & Sa & ".rate1) AS Total, Sum(" & Sa & ".taxamount) AS Tax, " & _
                            "Sum(" & Sa & ".discount) AS Dis FROM " & Sa & " Where Ltrim(Rtrim(" & Sa & ".Creditno)) = '" & JK_SqlQuote(ss.Trim) & "'"
                            xx.Open(ItemS1, Con, ADODB.CursorTypeEnum.adOpenStatic, -1)
                            sw3 = xx.RecordCount
                            If sw3 > 0 Then
                                If IsDBNull(xx.Fields("Nitem").Value) = False Then
                                    If xx.Fields("Nitem").Value.ToString <> "" Then
                                        srno = xx.Fields("Nitem").Value
                                    Else
                                        srno = 0
                                    End If
                                Else
                                    srno = 0
                                End If
                                If IsDBNull(xx.Fields("Total").Value) = False Then
                                    If xx.Fields("Total").Value.ToString <> "" Then
                                        grs = Format(Val(xx.Fields("Total").Value.ToString), "########0.00")
                                    Else
                                        grs = 0
                                    End If
                                Else
                                    grs = 0
                                End If
                                If IsDBNull(xx.Fields("Tax").Value) = False Then
                                    If xx.Fields("Tax").Value.ToString <> "" Then
                                        srtx1 = Format(xx.Fields("Tax").Value, "########0.00")
                                    Else
                                        srtx1 = 0
                                    End If
                                Else
                                    srtx1 = 0
                                End If

                                If IsDBNull(xx.Fields("Dis").Value) = False Then
                                    If xx.Fields("Dis").Value.ToString <> "" Then
                                        dsk = Format(xx.Fields("Dis").Value, "########0.00")
                                    Else
                                        dsk = 0
                                    End If
                                Else
                                    dsk = 0
                                End If

                                Gro = Val(grs) + Val(srtx1) - Val(dsk)
                                rdff = Fix(Val(Gro))
                                rdff = rdff + 0.5

                                If Val(rdff) > Val(Gro) Then
                                    rdff = rdff - 0.5
                                ElseIf Val(rdff) < Val(Gro) Then
                                    rdff = rdff + 0.5
                                End If

                                ttx = Val(rdff) - Val(Gro)
                                ttx = Format(Val(ttx), "########0.00")
                                frt = -Val(rdff)
                                roj = Val(Tot) + Val(srtx) - Val(dis) - Val(rdff)
                                roff = Fix(Val(roj))
                                roff = roff + 0.5

                                If Val(roff) > Val(roj) Then
                                    roff = roff - 0.5
                                ElseIf Val(roff) < Val(roj) Then
                                    roff = roff + 0.5
                                End If

                                xx.Close()
                                rof = Val(roff) - Val(roj)
                                rof = Format(Val(rof), "########0.00")

                                P_Db.Execute("UPDATE " & rsa & " SET " & rsa & ".Cnoofitem = " & Val(srno) & ", " & rsa & ".Camount =" & Val(grs) & ", " & rsa & ".Cprodtax = " & Val(srtx1) & ", " & rsa & ".Cproddiscount = " & Val(dsk) & ", " & rsa & ".frieght = " & Val(frt) & ", " & rsa & ".Croundedoff = " & Val(ttx) & ", " & rsa & ".Cgross = " & Val(rdff) & ", " & rsa & ".roundedoff = " & Val(rof) & ", " & rsa & ".gross = " & Val(roff) & " Where Ltrim(Rtrim(" & rsa & ".Invno)) = '" & JK_SqlQuote(ss.Trim) & "'")
                            End If
                            If xx IsNot Nothing Then xx.Close()
                        End If
                    End If
                    ' pd counts processed source invoices and becomes the function's result. In
                    ' single-bill mode several invoices count toward one sale invoice.
                    pd = pd + 1
                End If
                ' These deletes go through P_Db and run for each invoice not skipped by the list
                ' filter. That includes invoices whose sale number already existed and which were
                ' therefore not copied.
                P_Db.Execute("Delete * From " & Snot & " Where Ltrim(Rtrim(Invno)) In ('" & JK_SqlQuote(PartyI.Trim) & "')")
                P_Db.Execute("Delete * From " & Snop & " Where Ltrim(Rtrim(Invno)) In ('" & JK_SqlQuote(PartyI.Trim) & "')")
                If P_Ret = True Then
                    P_Db.Execute("Delete * From " & Snopd & " Where Ltrim(Rtrim(Creditno)) In ('" & JK_SqlQuote(PartyI.Trim) & "')")
                End If


                ' After each processed invoice, a non-zero P_SngBill sets nosf to 1, so the
                ' remaining invoices are merged into the current bill.
                If P_SngBill = 0 Then
                    nosf = 0
                Else
                    nosf = 1
                End If

                sw2 = "TRANSFEROUT->SALE: " & PartyI & "->" & ProdI
                ' When cn is positive the run is reversed. Switching Snot, Snop and Snopd to the
                ' sale tables, it adds the sold, free and replacement quantities of the new sale
                ' lines back to stock. With P_Ret it also subtracts the return quantities, then
                ' deletes the new headers, lines and returns. Finally it removes the XXX row for
                ' the current number and leaves the function at once.
                If Val(cn) > 0 Then
                    If ssq.Trim <> "" Then
                        Snot = "Sale" : Snop = "Saledetail" : Snopd = "Salesreturndetail"
                        P_Db.Execute("UPDATE (" & Snot & " INNER JOIN " & Snop & " ON " & Snot & ".Invno = " & Snop & ".Invno) INNER JOIN stock ON (" & Snop & ".batchno = stock.batchno) AND (" & Snop & ".pno1 = stock.pno1) SET stock.quantity = (Stock.quantity + " & Snop & ".Quantity + " & Snop & ".freequantity + " & Snop & ".repqty) Where " & Snot & ".Invno In (" & ssq & ")")
                        If P_Ret = True Then
                            P_Db.Execute("UPDATE (" & Snot & " INNER JOIN " & Snopd & " ON " & Snot & ".Invno = " & Snopd & ".creditno) INNER JOIN stock ON (" & Snopd & ".batchno = stock.batchno) AND (" & Snopd & ".pno1 = stock.pno1) SET stock.quantity = (Stock.quantity - " & Snopd & ".quantity - " & Snopd & ".quantityfree) Where " & Snot & ".Invno In (" & ssq & ")")
                        End If
                        P_Db.Execute("Delete * From " & Snot & " Where Ltrim(Rtrim(Invno)) In (" & ssq & ")")
                        P_Db.Execute("Delete * From " & Snop & " Where Ltrim(Rtrim(Invno)) In (" & ssq & ")")

                        If P_Ret = True Then
                            P_Db.Execute("Delete * From " & Snopd & " Where Ltrim(Rtrim(Creditno)) In (" & ssq & ")")
                        End If
                    End If

                    If acc IsNot Nothing Then acc.Close()
                    P_Db.Execute("Delete * from XXX where UCASE(sno)='" & JK_SqlQuote(Snot.ToUpper & ProdI.ToUpper) & "'")
                    Exit Function
                End If
NextRecord:
                ' ArrangePur collects SALE plus the sale number in upper case on each pass,
                ' including skipped passes, which carry the last ProdI. Example: ProdI ab12 adds
                ' 'SALEAB12'. The list cannot be empty after the loop, because the loop runs at
                ' least once when cnt is above zero.
                If ArrangePur = "" Then
                    ArrangePur = "'" & JK_SqlQuote(rsa.ToUpper & ProdI.ToUpper) & "'"
                Else
                    ArrangePur = ArrangePur & ",'" & JK_SqlQuote(rsa.ToUpper & ProdI.ToUpper) & "'"
                End If
                acc.MoveNext()
            Loop
            ' All collected XXX rows are removed in one statement once every invoice has been
            ' handled.
            P_Db.Execute("Delete * from XXX where UCASE(sno) in (" & ArrangePur & ")")
        End If

        If acc IsNot Nothing Then acc.Close()
        If frmObj IsNot Nothing Then frmObj.Close()

        ' The result is the number of processed invoices. It is 0 when none matched the filters.
        JK_ImportSaleToutByMasterTax = pd
        Exit Function
        MsgBox(Err.Description)
        frmObj = Nothing
        cn = 0
        pd = 0
        frt = 0
        ttx = 0
        rdff = 0
        Gro = 0
        dsk = 0
        srtx1 = 0
        grs = 0
        srno = 0
        Status = Nothing
        rof = 0
        roff = 0
        roj = 0
        cstx = 0
        dis = 0
        srtx = 0
        Tot = 0
        nitem = 0
        sw3 = 0
        rfg = 0
        BNO = 0
        Batchno = Nothing
        prdsno = Nothing
        ssq = Nothing
        c2 = Nothing
        c1 = Nothing
        pa1 = Nothing
        cy = Nothing
        dcnt = 0
        Taxper = Nothing
        ProdNo = 0
        sw1 = 0
        Pnot = 0
        nrec = 0
        Salescr = Nothing
        quot = Nothing
        Snot1 = Nothing
        id = Nothing
        Sale1 = Nothing
        ss = Nothing
        ProdI = Nothing
        SeriesFldSize = 0
        k = 0
        ag = 0
        PartyI = Nothing
        sw = Nothing
        i = 0
        pb = Nothing
        cnt = 0
        Snopc = Nothing
        Snotdc = Nothing
        sqa = Nothing
        Snotd1 = Nothing
        Snotd = Nothing
        Snop1 = Nothing
        Snopd = Nothing
        Snop = Nothing
        Snot = Nothing
        pa = Nothing
        Sa = Nothing
        itd = Nothing
        rsa = Nothing
        nobas = Nothing
        nosf = 0
        xp = Nothing
        xx = Nothing
        acc = Nothing
        add = Nothing
        rkd = Nothing
        ans = Nothing
        Pyq = Nothing
        sw2 = Nothing
        px = 0
        pg = 0
        rsRet = Nothing
        rsRetTax = Nothing
        rsSale = Nothing
        rsSaleTax = Nothing
        sa1 = Nothing
        sa2 = Nothing
        sp = Nothing
        sp1 = Nothing
        ItemS = Nothing
        c3 = Nothing
        sa3 = Nothing
        sa4 = Nothing
        sp2 = Nothing
        sp3 = Nothing
        ItemS2 = Nothing
        ItemS1 = Nothing
        Exit Function
' Target of On Error, which continues with the statement after the one that failed.
err_Renamed:
        Resume Next
    End Function

    ''' <summary>
    ''' Doubles each single quote so a value can sit inside a '...' SQL literal: AB'1 becomes AB''1.
    ''' Only values passed through here are escaped. P_TaxPlan, P_Tdb, P_StockFld and the dates are
    ''' spliced as given.
    ''' </summary>
    Private Function JK_SqlQuote(ByVal value As String) As String
        Return Replace(value, "'", "''")
    End Function

    '-------------------End-----------------------------
End Module
