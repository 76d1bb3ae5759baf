' Copies sale, transfer-out or packing invoices in a date range from one database into another,
' together with the masters and side records they depend on, and adjusts stock for them.
' Sk_ImportSaleTout reads candidate invoices through the ADO connection con1 and passes over any
' invoice number already present in P_Db. For each new invoice it first exports the party,
' salesperson, products and tax plans, then copies header, line, return and side-table rows into
' the database named by P_Tdb through P_Db1. Stock in P_Db is reduced for sold lines and raised
' for returned lines. When P_Rtx is positive, header totals are recomputed from only the lines
' whose tax plan is in P_TaxPlan. Sk_QuoteText escapes invoice and batch numbers before they are
' placed inside quoted SQL literals.
Imports Microsoft.Office.Interop.Access

Partial Module Sk_ModImportData
    ''' <summary>
    ''' Returns the number of invoices newly imported on this call; invoices already in P_Db are not
    ''' counted. P_Name must be SALE, TRANSFEROUT or PACKING, otherwise the table names stay empty.
    ''' P_TaxPlan and P_Salesman are pasted straight into SQL IN lists, so they must already be
    ''' comma-separated quoted lists such as '5','12.5'. p_Dt1 and p_Dt2 are placed between # signs
    ''' as Access date literals.
    ''' </summary>
    Public Function Sk_ImportSaleTout(ByRef P_Name As Object, ByRef p_Dt1 As Object, ByRef p_Dt2 As Object, ByRef P_Db As dao.Database, ByRef P_Db1 As dao.Database, ByRef Con As ADODB.Connection, ByRef con1 As ADODB.Connection, ByRef P_Tdb As Object, ByRef P_Adj As Boolean, ByRef P_AdjFld As Object, ByRef P_StockFld As Object, ByRef P_Ret As Boolean, ByRef P_Rtx As Object, ByRef P_TaxPlan As Object, Optional ByRef P_Salesman As Object = Nothing, Optional ByRef P_STx As Object = Nothing, Optional ByRef P_Cancel As Boolean = False)
        ' Any runtime error jumps to err_Renamed, which resumes at the statement after the one
        ' that failed, so a failing query or conversion is skipped and the import carries on with
        ' its next step.
        On Error GoTo err_Renamed
        ' Nothing arguments become empty strings before they are compared or concatenated into
        ' queries; because they are ByRef, the caller's variables change too.
        If P_Name Is Nothing Then P_Name = ""
        If p_Dt1 Is Nothing Then p_Dt1 = ""
        If p_Dt2 Is Nothing Then p_Dt2 = ""
        If P_StockFld Is Nothing Then P_StockFld = ""
        If P_Rtx Is Nothing Then P_Rtx = ""
        If P_TaxPlan Is Nothing Then P_TaxPlan = ""
        If P_Salesman Is Nothing Then P_Salesman = ""
        If P_STx Is Nothing Then P_STx = ""
        Dim TotalTax As Double, Total As Double, Discount As Double
        Dim Frieght As Double, ItemRoundedOff As Double, ItemNetAmount As Double, ItemDiff As Double
        Dim ItemDiscount As Double, ItemTax As Double, ItemTotal As Double
        Dim netamount As Double, Roundedoff As Double, p_Diff As Double
        Dim i As Integer, ctr As Integer
        Dim Noitem As Integer, Nitem As Integer, Nitem1 As Integer, Nprod As Integer
        Dim tfield1 As String, idtrans As String
        Dim TYP As String, tjoin As String, ttjoin As String
        Dim rjoin As String, rrjoin As String
        Dim FootTable As String, FootFields As String
        Dim SdataTable As String, SdataFields As String
        Dim SizeTable As String, SizeFields As String
        Dim CollTable As String, CollFields As String
        Dim pin As String, pis As String, pit As String
        Dim pin1 As String, pis1 As String, pit1 As String
        Dim pin2 As String, pis2 As String, pit2 As String
        Dim pin3 As String, pis3 As String, pit3 As String
        Dim pin4 As String, pis4 As String, pit4 As String
        Dim pin5 As String, pis5 As String
        Dim Tmp_Dt As New ADODB.Recordset
        ' Tmp_ItemDt is reopened for one query after another, so it must be closed before every
        ' reopen; ADO will not Open a recordset that is already open.
        Dim Tmp_ItemDt As New ADODB.Recordset
        Dim Tmp_ID As New ADODB.Recordset
        Dim Tmp_ReDt As New ADODB.Recordset
        Dim CID As String, RCID As String, SeriesCID As String
        Dim PNO As Object, ItemNo As Integer, ProductNo As Integer, PartyNo As Integer
        Dim batch As String, tmpStr As String, tmpStr1 As String, TaxPlan As String
        Dim PurQty As Double, BsSize As Integer, InvCount As Integer
        Dim payrefno As String, StockForce As Integer

        ' Each invoice kind maps to its header table (TYP), line table (ttjoin) and return-line
        ' table (rrjoin). Sale and transfer-out also get the Adjustvalue type codes in CID, which
        ' are later matched with Val(Type) In (...).
        If P_Name = "SALE" Then
            TYP = "Sale"
            ttjoin = "Saledetail"
            rrjoin = "Salesreturndetail"
            CID = "'1','11'"
        End If

        If P_Name = "TRANSFEROUT" Then
            TYP = "transferout"
            ttjoin = "TransferOutdetail"
            rrjoin = "Toutreturndetail"
            CID = "'31','32'"
        End If

        If P_Name = "PACKING" Then
            TYP = "Pack"
            ttjoin = "Packdetail"
            rrjoin = "Packreturndetail"
            ' Packing has no adjustment type codes, so adjustment copying is switched off, and the
            ' caller's flag is cleared as well because P_Adj is ByRef.
            P_Adj = False
        End If

        ' Sk_TablesSameField builds the field lists used to copy rows between the two databases.
        ' The header list is requested with SeriesName,CSNO as its last argument, and those two
        ' columns are supplied separately through SeriesCID when the header is copied.
        tfield1 = Sk_TablesSameField(TYP, TYP, Con, con1, "SeriesName,CSNO")
        tjoin = Sk_TablesSameField(ttjoin, ttjoin, Con, con1, "")
        rjoin = Sk_TablesSameField(rrjoin, rrjoin, Con, con1, "")

        ' Footer, Sdata, size and collection side tables are only set up for sale and
        ' transfer-out, and their copy steps are only reached for those two kinds.
        If P_Name = "SALE" Or P_Name = "TRANSFEROUT" Then
            FootTable = "Footerdetail"
            FootFields = Sk_TablesSameField(FootTable, FootTable, Con, con1, "")
            SdataTable = "Sdatadetail"
            SdataFields = Sk_TablesSameField(SdataTable, SdataTable, Con, con1, "")
            SizeTable = "Sizedata"
            SizeFields = Sk_TablesSameField(SizeTable, SizeTable, Con, con1, "")
            CollTable = "RsCollectionDetail"
            CollFields = Sk_TablesSameField(CollTable, CollTable, Con, con1, "")
        End If

        ' The salesman filter applies only when P_STx is a positive number and P_Salesman is
        ' non-blank. With P_Rtx positive, only the four header columns used later are read;
        ' otherwise the whole header row is read. DISTINCT folds the join with the line table back
        ' to one row per invoice, since an invoice with three matching lines would otherwise
        ' appear three times.
        If Val(P_STx) > 0 And P_Salesman.ToString.Trim <> "" Then
            If P_Rtx > 0 Then
                pis1 = "Select Distinct " & TYP & ".Invno As Invno," & TYP & ".Pcode As Pcode ," & TYP & ".Salespersonno As Salespersonno," & TYP & ".Invdate as Invdate From " & TYP & " INNER JOIN " & ttjoin & " On " & TYP & ".Invno = " & ttjoin & ".Invno Where " & TYP & ".Invdate Between #" & p_Dt1 & "# And #" & p_Dt2 & "# And Ltrim(Rtrim(" & ttjoin & ".Taxper)) In (" & P_TaxPlan & ") And " & TYP & ".Salespersonno In (" & P_Salesman & ")"
                ' Cursor type 3 is a static cursor, which makes RecordCount return a real row
                ' count. Lock type -1 leaves locking unspecified.
                Tmp_ID.Open(pis1, con1, 3, -1)
            Else
                pis2 = "Select Distinct " & TYP & ".* From " & TYP & " INNER JOIN " & ttjoin & " On " & TYP & ".Invno = " & ttjoin & ".Invno Where Invdate Between #" & p_Dt1 & "# And #" & p_Dt2 & "# And Ltrim(Rtrim(" & ttjoin & ".Taxper)) In (" & P_TaxPlan & ") And " & TYP & ".Salespersonno In (" & P_Salesman & ")"
                Tmp_ID.Open(pis2, con1, 3, -1)
            End If
        Else
            If P_Rtx > 0 Then
                pin = "Select Distinct " & TYP & ".Invno As Invno," & TYP & ".Pcode As Pcode ," & TYP & ".Salespersonno As Salespersonno," & TYP & ".invdate as Invdate From " & TYP & " INNER JOIN " & ttjoin & " On " & TYP & ".Invno = " & ttjoin & ".Invno Where " & TYP & ".Invdate Between #" & p_Dt1 & "# And #" & p_Dt2 & "# And Ltrim(Rtrim(" & ttjoin & ".Taxper)) In (" & P_TaxPlan & ")"
                Tmp_ID.Open(pin, con1, 3, -1)
            Else
                pis = "Select Distinct " & TYP & ".* From " & TYP & " INNER JOIN " & ttjoin & " On " & TYP & ".Invno = " & ttjoin & ".Invno  Where Invdate Between #" & p_Dt1 & "# And #" & p_Dt2 & "# And Ltrim(Rtrim(" & ttjoin & ".Taxper)) In (" & P_TaxPlan & ")"
                Tmp_ID.Open(pis, con1, 3, -1)
            End If
        End If

        Dim Nrec As Integer, NrecI As Integer, i1 As Integer
        Nrec = Tmp_ID.RecordCount
        If Nrec > 0 Then
            NrecI = Nrec + 2
        End If
        Dim ctr1 As Integer: ctr1 = 1
        tmpStr = "Date Wise Import From " & Format(pms.cdt1, "dd/MM/yy") & " To " & Format(pms.cdt2, "dd/MM/yy")

        ' Tmp_ID stays open for the whole loop, one invoice per pass, while Tmp_ItemDt is reopened
        ' for each per-invoice query.
        Do While Not Tmp_ID.EOF
            PNO = Tmp_ID.Fields("Invno").Value
            ' A non-numeric invoice number is split at the billseriessize parameter. The first
            ' BsSize-1 characters become SeriesName, and the rest, passed through Val, becomes
            ' CSNO. With BsSize 3, AB0042 gives SeriesName AB and CSNO 42.
            BsSize = KbModCommonForAll.GetParameterDataTable("billseriessize", False, 0)
            If Not IsNumeric(PNO) Then
                SeriesCID = "'" & Sk_QuoteText(Mid(PNO, 1, BsSize - 1)) & "' As SeriesName , '" & Val(Mid(PNO, BsSize)) & "' As CSNO"
            Else
                ' A purely numeric invoice number takes its series from RCID and its whole numeric
                ' value as CSNO.
                SeriesCID = "'" & RCID & "' As SeriesName , '" & Val(PNO) & "' As CSNO"
            End If
            ' This update changes nothing; it runs only so that RecordsAffected reports how many
            ' rows in P_Db already carry this invoice number. Zero means the invoice is new and is
            ' imported; any other count skips everything up to the counter increment.
            P_Db.Execute("Update " & TYP & " Set Invno = Invno Where Ltrim(Rtrim(Invno)) = '" & Sk_QuoteText(PNO) & "'")
            InvCount = P_Db.RecordsAffected
            If InvCount = 0 Then
                ' Masters are exported before the invoice rows that refer to them: first the party
                ' in Pcode, then the salesperson. Both go through Sk_CheckExportParty, and each
                ' only when its code is positive.
                PartyNo = Tmp_ID.Fields("Pcode").Value
                If Val(PartyNo) > 0 Then Sk_CheckExportParty(PartyNo, P_Db, P_Db1, Con, con1, P_Tdb)
                PartyNo = Tmp_ID.Fields("Salespersonno").Value
                If Val(PartyNo) > 0 Then Sk_CheckExportParty(PartyNo, P_Db, P_Db1, Con, con1, P_Tdb)
                ' Every product and tax plan used by the invoice's lines is exported next. With
                ' P_Rtx positive, only lines whose Taxper is in P_TaxPlan are considered, which
                ' matches the lines copied below.
                If P_Rtx > 0 Then
                    pit = "Select " & ttjoin & ".Pno1 As Pno1," & ttjoin & ".Taxper As Taxper From " & TYP & " INNER JOIN " & ttjoin & " On " & TYP & ".Invno = " & ttjoin & ".Invno Where Ltrim(Rtrim(" & TYP & ".Invno)) = '" & Sk_QuoteText(PNO.ToString.Trim) & "' And Ltrim(Rtrim(" & ttjoin & ".Taxper)) In (" & P_TaxPlan & ")"
                    Tmp_ItemDt.Open(pit, con1, 3, -1)
                Else
                    pit1 = "Select " & ttjoin & ".* From " & TYP & " INNER JOIN " & ttjoin & " On " & TYP & ".Invno = " & ttjoin & ".Invno Where Ltrim(Rtrim(" & TYP & ".Invno)) = '" & Sk_QuoteText(PNO.ToString.Trim) & "'"
                    Tmp_ItemDt.Open(pit1, con1, 3, -1)
                End If
                Nprod = Tmp_ItemDt.RecordCount
                If Nprod > 0 Then
                    Do While Not Tmp_ItemDt.EOF
                        ProductNo = Tmp_ItemDt.Fields("Pno1").Value
                        TaxPlan = Tmp_ItemDt.Fields("Taxper").Value
                        If Val(ProductNo) > 0 Then Sk_CheckExportProduct(ProductNo, P_Db, P_Db1, Con, con1, P_Tdb)
                        If TaxPlan.Trim <> "" Then Sk_CheckExportTaxPlan(TaxPlan, P_Db, P_Db1, Con, con1, P_Tdb)
                        Tmp_ItemDt.MoveNext()
                    Loop
                End If
                ' Closing here frees Tmp_ItemDt for the grouped stock query that follows.
                If Not Tmp_ItemDt Is Nothing Then Tmp_ItemDt.Close()
                ' With P_Rtx positive, the header and only the lines in the selected tax plans are
                ' copied, and adjustments are not copied. Otherwise the header, every line and,
                ' when P_Adj is set, the Adjustvalue rows whose Fromno is this invoice are copied.
                ' The IN 'P_Tdb' clause makes each INSERT write into the database file named by
                ' P_Tdb, while the SELECT reads from P_Db1.
                If P_Rtx > 0 Then
                    P_Db1.Execute("INSERT Into " & TYP & " In '" & P_Tdb & "' Select " & tfield1 & "," & SeriesCID & " From " & TYP & " Where Ltrim(Rtrim(Invno)) = '" & Sk_QuoteText(PNO.ToString.Trim) & "'")
                    P_Db1.Execute("INSERT Into " & ttjoin & " In '" & P_Tdb & "' Select " & tjoin & " From " & ttjoin & " Where Ltrim(Rtrim(Invno)) = '" & Sk_QuoteText(PNO.ToString.Trim) & "' And Ltrim(Rtrim(Taxper)) In (" & P_TaxPlan & ")")
                Else
                    P_Db1.Execute("INSERT Into " & TYP & " In '" & P_Tdb & "' Select " & tfield1 & "," & SeriesCID & " From " & TYP & " Where Ltrim(Rtrim(Invno)) = '" & Sk_QuoteText(PNO.ToString.Trim) & "'")
                    P_Db1.Execute("INSERT Into " & ttjoin & " In '" & P_Tdb & "' Select " & tjoin & " From " & ttjoin & " Where Ltrim(Rtrim(Invno)) = '" & Sk_QuoteText(PNO.ToString.Trim) & "'")

                    If P_Adj = True Then
                        ' CID restricts the copied adjustments to this invoice kind's type codes,
                        ' and P_AdjFld supplies the column list.
                        P_Db1.Execute("INSERT Into Adjustvalue In '" & P_Tdb & "' Select " & P_AdjFld & " From Adjustvalue Where Ltrim(Rtrim(Fromno)) = '" & Sk_QuoteText(PNO.ToString.Trim) & "' And Val(Type) In (" & CID & ")")
                    End If
                End If

                ' Each side table keys its rows by the invoice number under its own column name
                ' (Sno, rno, mno, Invno), tagged SALE for sales or TOUT for transfer-outs. A table
                ' is copied only when its shared field list came back non-blank.
                If P_Name = "SALE" Then
                    If SdataFields.Trim <> "" Then
                        P_Db1.Execute("INSERT Into " & SdataTable & " In '" & P_Tdb & "' Select " & SdataFields & " From " & SdataTable & " Where Ltrim(Rtrim(Sno)) = '" & Sk_QuoteText(PNO.ToString.Trim) & "' And Stype = 'SALE'")
                    End If
                    If SizeFields.Trim <> "" Then
                        P_Db1.Execute("INSERT Into " & SizeTable & " In '" & P_Tdb & "' Select " & SizeFields & " From " & SizeTable & " Where Ltrim(Rtrim(rno)) = '" & Sk_QuoteText(PNO.ToString.Trim) & "' And recordof = 'SALE'")
                    End If
                    If FootFields.Trim <> "" Then
                        P_Db1.Execute("INSERT Into " & FootTable & " In '" & P_Tdb & "' Select " & FootFields & " From " & FootTable & " Where Ltrim(Rtrim(mno)) = '" & Sk_QuoteText(PNO.ToString.Trim) & "' And Type = 'SALE'")
                    End If
                    If CollFields.Trim <> "" Then
                        P_Db1.Execute("INSERT Into " & CollTable & " In '" & P_Tdb & "' Select " & CollFields & " From " & CollTable & " Where Ltrim(Rtrim(Invno)) = '" & Sk_QuoteText(PNO.ToString.Trim) & "' And Invtype = 'SALE'")
                    End If
                Else
                    If P_Name = "TRANSFEROUT" Then
                        If SdataFields.Trim <> "" Then
                            P_Db1.Execute("INSERT Into " & SdataTable & " In '" & P_Tdb & "' Select " & SdataFields & " From " & SdataTable & " Where Ltrim(Rtrim(Sno)) = '" & Sk_QuoteText(PNO.ToString.Trim) & "' And Stype = 'TOUT'")
                        End If
                        If SizeFields.Trim <> "" Then
                            P_Db1.Execute("INSERT Into " & SizeTable & " In '" & P_Tdb & "' Select " & SizeFields & " From " & SizeTable & " Where Ltrim(Rtrim(rno)) = '" & Sk_QuoteText(PNO.ToString.Trim) & "' And recordof = 'TOUT'")
                        End If
                        If FootFields.Trim <> "" Then
                            P_Db1.Execute("INSERT Into " & FootTable & " In '" & P_Tdb & "' Select " & FootFields & " From " & FootTable & " Where Ltrim(Rtrim(mno)) = '" & Sk_QuoteText(PNO.ToString.Trim) & "' And Type = 'TOUT'")
                        End If
                        If CollFields.Trim <> "" Then
                            P_Db1.Execute("INSERT Into " & CollTable & " In '" & P_Tdb & "' Select " & CollFields & " From " & CollTable & " Where Ltrim(Rtrim(Invno)) = '" & Sk_QuoteText(PNO.ToString.Trim) & "' And Invtype = 'TOUT'")
                        End If
                    End If
                End If

                ' idtrans collects every imported invoice number as a quoted comma-separated list
                ' such as 'A1','A2', ready for the IN clauses of the reversal block below.
                If idtrans = "" Then
                    idtrans = "'" & Sk_QuoteText(PNO) & "'"
                Else
                    idtrans = idtrans & ",'" & Sk_QuoteText(PNO) & "'"
                End If
                ' Lines are grouped by product, batch and godown, summing paid, free and
                ' replacement quantities, so each batch is taken out of stock once per godown for
                ' this invoice. With P_Rtx positive, only lines in the selected tax plans are
                ' counted.
                If P_Rtx > 0 Then
                    pit1 = "Select " & ttjoin & ".Pno1 As Pno1 ," & ttjoin & ".Batchno As Batchno,Sum(" & ttjoin & ".Quantity + " & ttjoin & ".freequantity + " & ttjoin & ".repqty) As Qty ," & ttjoin & ".godownname As godownname From " & ttjoin & " Where Ltrim(Rtrim(" & ttjoin & ".Invno)) = '" & Sk_QuoteText(PNO.ToString.Trim) & "' And Ltrim(Rtrim(" & ttjoin & ".Taxper)) In (" & P_TaxPlan & ") Group By " & ttjoin & ".Pno1 ," & ttjoin & ".Batchno , " & ttjoin & ".godownname"
                    Tmp_ItemDt.Open(pit1, con1, 3, -1)
                Else
                    pin2 = "Select " & ttjoin & ".Pno1 As Pno1 ," & ttjoin & ".Batchno As Batchno,Sum(" & ttjoin & ".Quantity + " & ttjoin & ".freequantity + " & ttjoin & ".repqty) As Qty, " & ttjoin & ".godownname As godownname From " & ttjoin & " Where Ltrim(Rtrim(" & ttjoin & ".Invno)) = '" & Sk_QuoteText(PNO.ToString.Trim) & "' Group By " & ttjoin & ".Pno1 ," & ttjoin & ".Batchno , " & ttjoin & ".godownname"
                    Tmp_ItemDt.Open(pin2, con1, 3, -1)
                End If

                Nrec = Tmp_ItemDt.RecordCount
                If Nrec > 0 Then
                    i = 0

                    Do While Not Tmp_ItemDt.EOF
                        ' A Null or empty product, batch or quantity reads as 0 or blank, so the
                        ' stock statements below still receive a usable value.
                        If Tmp_ItemDt.Fields("Pno1").Value IsNot DBNull.Value Then
                            If Tmp_ItemDt.Fields("Pno1").Value.ToString <> "" Then
                                ItemNo = Tmp_ItemDt.Fields("Pno1").Value
                            Else
                                ItemNo = 0
                            End If
                        Else
                            ItemNo = 0
                        End If
                        If Tmp_ItemDt.Fields("Batchno").Value IsNot DBNull.Value Then
                            If Tmp_ItemDt.Fields("Batchno").Value.ToString <> "" Then
                                batch = Tmp_ItemDt.Fields("Batchno").Value
                            Else
                                batch = ""
                            End If
                        Else
                            batch = ""
                        End If
                        If Tmp_ItemDt.Fields("Qty").Value IsNot DBNull.Value Then
                            If Tmp_ItemDt.Fields("Qty").Value.ToString <> "" Then
                                PurQty = Tmp_ItemDt.Fields("Qty").Value
                            Else
                                PurQty = 0
                            End If
                        Else
                            PurQty = 0
                        End If
                        ' Stock in P_Db is reduced by the summed quantity for the matching product
                        ' and trimmed batch, and the godown-level stock is then adjusted through
                        ' PmsUtl.asUpdateGodownStockFromInvoice.
                        P_Db.Execute("UPDATE Stock SET Stock.Quantity = (Stock.Quantity - " & Val(PurQty) & " ) Where Val(Stock.Pno1) = '" & ItemNo & "' And Ltrim(Rtrim(Stock.Batchno)) = '" & Sk_QuoteText(batch.Trim) & "'")
                        Dim tmnt_godownName As String = Tmp_ItemDt.Fields("godownname").Value
                        PmsUtl.asUpdateGodownStockFromInvoice(tmnt_godownName, ItemNo, batch, PurQty, 2, 0, "")
                        StockForce = P_Db.RecordsAffected
                        ' When no Stock row was affected, a new row is written into P_Tdb with the
                        ' quantity negated, copying the P_StockFld columns from the first matching
                        ' Stock row read through P_Db1. Selling 10 of a batch that has no stock
                        ' row therefore leaves a row holding -10.
                        If Val(StockForce) = 0 Then
                            PurQty = 0 - Val(PurQty)
                            P_Db1.Execute("INSERT Into Stock In '" & P_Tdb & "' Select Top 1 '" & Val(PurQty) & "' As Quantity," & P_StockFld & " From Stock Where Val(Pno1) = '" & ItemNo & "' And Ltrim(Rtrim(Batchno)) = '" & Sk_QuoteText(batch.Trim) & "'")
                        End If
                        Tmp_ItemDt.MoveNext()
                    Loop
                End If
                If Not Tmp_ItemDt Is Nothing Then Tmp_ItemDt.Close()

                ' With P_Rtx positive, the header totals are rebuilt from only the copied lines:
                ' line count, sum of quantity times rate, sum of tax and sum of discount. An
                ' aggregate without GROUP BY returns one row even when no line matches, and its
                ' Null sums fall back to 0.
                If P_Rtx > 0 Then
                    pis4 = "Select count(" & ttjoin & ".Pno1) As Nitem ,Sum(" & ttjoin & ".Quantity * " & ttjoin & ".rate) As Total,Sum(" & ttjoin & ".Tax) As Tax,Sum(" & ttjoin & ".discount) As dis From " & ttjoin & " Where Ltrim(Rtrim(" & ttjoin & ".Invno)) = '" & Sk_QuoteText(PNO.ToString.Trim) & "' And Ltrim(Rtrim(" & ttjoin & ".Taxper)) In (" & P_TaxPlan & ")"
                    Tmp_ItemDt.Open(pis4, con1, 3, -1)
                    Nitem1 = Tmp_ItemDt.RecordCount
                    If Nitem1 > 0 Then
                        If Tmp_ItemDt.Fields("Nitem").Value IsNot DBNull.Value Then
                            If Tmp_ItemDt.Fields("Nitem").Value.ToString <> "" Then
                                Nitem = Tmp_ItemDt.Fields("Nitem").Value
                            Else
                                Nitem = 0
                            End If
                        Else
                            Nitem = 0
                        End If
                        If Tmp_ItemDt.Fields("Total").Value IsNot DBNull.Value Then
                            If Tmp_ItemDt.Fields("Total").Value.ToString <> "" Then
                                ' Formatting to two decimals and assigning back to a Double rounds
                                ' each sum, so 123.456 becomes 123.46.
                                Total = Format(Val(Tmp_ItemDt.Fields("Total").Value.ToString), "########0.00")
                            Else
                                Total = 0
                            End If
                        Else
                            Total = 0
                        End If
                        If Tmp_ItemDt.Fields("Tax").Value IsNot DBNull.Value Then
                            If Tmp_ItemDt.Fields("Tax").Value.ToString <> "" Then
                                TotalTax = Format(Val(Tmp_ItemDt.Fields("Tax").Value.ToString), "########0.00")
                            Else
                                TotalTax = 0
                            End If
                        Else
                            TotalTax = 0
                        End If
                        If Tmp_ItemDt.Fields("Dis").Value IsNot DBNull.Value Then
                            If Tmp_ItemDt.Fields("Dis").Value.ToString <> "" Then
                                Discount = Format(Val(Tmp_ItemDt.Fields("Dis").Value.ToString), "########0.00")
                            Else
                                Discount = 0
                            End If
                        Else
                            Discount = 0
                        End If

                        ' The net amount is rounded to the nearest whole unit, and an exact half
                        ' is kept. Fix plus 0.5 is the half-point of the unit: it moves down 0.5
                        ' when above the amount and up 0.5 when below. For 100.30 the half-point
                        ' 100.5 is above, giving 100; for 100.70 it is below, giving 101; 100.50
                        ' stays 100.50.
                        p_Diff = Val(Total) + Val(TotalTax) - Val(Discount)
                        netamount = Fix(Val(p_Diff))
                        netamount = netamount + 0.5
                        If Val(netamount) > Val(p_Diff) Then
                            netamount = netamount - 0.5
                        ElseIf Val(netamount) < Val(p_Diff) Then
                            netamount = netamount + 0.5
                        End If

                        i = 5
                        ' Roundedoff is the step from the raw amount to the rounded one: 100 -
                        ' 100.30 gives -0.30, and 101 - 100.70 gives 0.30.
                        Roundedoff = Val(netamount) - Val(p_Diff)
                        Roundedoff = Format(Val(Roundedoff), "########0.00")
                        ' The header in P_Db gets the recomputed figures. Paid, the cash-discount
                        ' fields and freight are set to 0, so Gross is just the rounded total plus
                        ' tax minus discount of the selected lines.
                        P_Db.Execute("UPDATE " & TYP & " SET " & TYP & ".noitem = " & Val(Nitem) & ", " & TYP & ".Total = " & Val(Total) & ", " & TYP & ".ProdwiseTax = " & Val(TotalTax) & ", " & TYP & ".Prodwisediscount = " & Val(Discount) & ", " & TYP & ".Paid = 0, " & TYP & ".Cashdiscounton = 0, " & TYP & ".Cashdiscountper = 0, " & TYP & ".Cashdiscount = 0, " & TYP & ".Frieght = 0, " & TYP & ".Roundedoff = " & Val(Roundedoff) & ", " & TYP & ".Gross = " & Val(netamount) & " Where Ltrim(Rtrim(" & TYP & ".Invno)) = '" & Sk_QuoteText(PNO.ToString.Trim) & "'")
                    End If
                    If Not Tmp_ItemDt Is Nothing Then Tmp_ItemDt.Close()
                End If

                ' Returns are handled only when P_Ret is set. The return lines for this invoice,
                ' linked through Creditno, are copied first, and the products and tax plans they
                ' use are exported afterwards. With P_Rtx positive, both steps keep only lines
                ' whose Taxtype is in P_TaxPlan.
                If P_Ret = True Then
                    If P_Rtx > 0 Then
                        P_Db1.Execute("INSERT Into " & rrjoin & " In '" & P_Tdb & "' Select " & rjoin & " From [" & rrjoin & "] Where Ltrim(Rtrim(Creditno)) = '" & Sk_QuoteText(PNO.ToString.Trim) & "' And Ltrim(Rtrim(Taxtype)) In (" & P_TaxPlan & ")")
                        pit2 = "Select Distinct " & rrjoin & ".Pno1 As Pno1," & rrjoin & ".Taxtype As Taxtype From " & TYP & " INNER JOIN " & rrjoin & " On " & TYP & ".Invno = " & rrjoin & ".Creditno Where Ltrim(Rtrim(" & TYP & ".Invno)) = '" & Sk_QuoteText(PNO.ToString.Trim) & "' And Ltrim(Rtrim(" & rrjoin & ".Taxtype)) In (" & P_TaxPlan & ")"
                        Tmp_ItemDt.Open(pit2, con1, 3, -1)
                    Else
                        P_Db1.Execute("INSERT Into " & rrjoin & " In '" & P_Tdb & "' Select " & rjoin & " From [" & rrjoin & "] Where Ltrim(Rtrim(Creditno)) = '" & Sk_QuoteText(PNO.ToString.Trim) & "'")
                        pit3 = "Select " & rrjoin & ".* From " & TYP & " INNER JOIN " & rrjoin & " On " & TYP & ".Invno = " & rrjoin & ".Creditno Where Ltrim(Rtrim(" & TYP & ".Invno)) = '" & Sk_QuoteText(PNO.ToString.Trim) & "'"
                        Tmp_ItemDt.Open(pit3, con1, 3, -1)
                    End If

                    Nprod = Tmp_ItemDt.RecordCount
                    If Nprod > 0 Then
                        Do While Not Tmp_ItemDt.EOF
                            ProductNo = Tmp_ItemDt.Fields("Pno1").Value
                            TaxPlan = Tmp_ItemDt.Fields("Taxtype").Value
                            If Val(ProductNo) > 0 Then Sk_CheckExportProduct(ProductNo, P_Db, P_Db1, Con, con1, P_Tdb)
                            If TaxPlan.Trim <> "" Then Sk_CheckExportTaxPlan(TaxPlan, P_Db, P_Db1, Con, con1, P_Tdb)
                            Tmp_ItemDt.MoveNext()
                        Loop
                    End If
                    If Not Tmp_ItemDt Is Nothing Then Tmp_ItemDt.Close()
                    If P_Rtx > 0 Then
                        ' Return lines are grouped by product, batch and Status, summing quantity
                        ' and free quantity, so each Status for a batch gets its own stock
                        ' decision below.
                        pin3 = "Select " & rrjoin & ".Pno1 As Pno1 ," & rrjoin & ".Batchno As Batchno," & rrjoin & ".Status As Status,Sum(" & rrjoin & ".Quantity + " & rrjoin & ".quantityfree) As Qty From " & rrjoin & " Where Ltrim(Rtrim(" & rrjoin & ".Creditno)) = '" & Sk_QuoteText(PNO.ToString.Trim) & "' And Ltrim(Rtrim(" & rrjoin & ".Taxtype)) In (" & P_TaxPlan & ") Group By " & rrjoin & ".Pno1," & rrjoin & ".Batchno," & rrjoin & ".Status"
                        Tmp_ItemDt.Open(pin3, con1, 3, -1)
                    Else
                        pis3 = "Select " & rrjoin & ".Pno1 As Pno1 ," & rrjoin & ".Batchno As Batchno," & rrjoin & ".Status As Status,Sum(" & rrjoin & ".Quantity + " & rrjoin & ".quantityfree) As Qty From " & rrjoin & " Where Ltrim(Rtrim(" & rrjoin & ".Creditno)) = '" & Sk_QuoteText(PNO.ToString.Trim) & "' Group By " & rrjoin & ".Pno1," & rrjoin & ".Batchno," & rrjoin & ".Status"
                        Tmp_ItemDt.Open(pis3, con1, 3, -1)
                    End If

                    Nrec = Tmp_ItemDt.RecordCount
                    If Nrec > 0 Then
                        Do While Not Tmp_ItemDt.EOF
                            If Tmp_ItemDt.Fields("Pno1").Value IsNot DBNull.Value Then
                                If Tmp_ItemDt.Fields("Pno1").Value.ToString <> "" Then
                                    ItemNo = Tmp_ItemDt.Fields("Pno1").Value
                                Else
                                    ItemNo = 0
                                End If
                            Else
                                ItemNo = 0
                            End If
                            If Tmp_ItemDt.Fields("Batchno").Value IsNot DBNull.Value Then
                                If Tmp_ItemDt.Fields("Batchno").Value.ToString <> "" Then
                                    batch = Tmp_ItemDt.Fields("Batchno").Value
                                Else
                                    batch = ""
                                End If
                            Else
                                batch = ""
                            End If
                            If Tmp_ItemDt.Fields("Qty").Value IsNot DBNull.Value Then
                                If Tmp_ItemDt.Fields("Qty").Value.ToString <> "" Then
                                    PurQty = Tmp_ItemDt.Fields("Qty").Value
                                Else
                                    PurQty = 0
                                End If
                            Else
                                PurQty = 0
                            End If
                            If Tmp_ItemDt.Fields("Status").Value IsNot DBNull.Value Then
                                If Tmp_ItemDt.Fields("Status").Value.ToString <> "" Then
                                    payrefno = Tmp_ItemDt.Fields("Status").Value
                                Else
                                    payrefno = ""
                                End If
                            Else
                                payrefno = ""
                            End If
                            ' Only returns with Status F put quantity back into stock, and a
                            ' missing Stock row is created in P_Tdb holding the returned quantity.
                            ' For any other Status, a no-op update only tests whether the Stock
                            ' row exists, and a missing row is created with quantity 0, so
                            ' quantities stay unchanged.
                            If payrefno = "F" Then
                                P_Db.Execute("UPDATE Stock SET Stock.Quantity = (Stock.Quantity + " & Val(PurQty) & " ) Where Val(Stock.Pno1) = '" & ItemNo & "' And Ltrim(Rtrim(Stock.Batchno)) = '" & Sk_QuoteText(batch.Trim) & "'")
                                StockForce = P_Db.RecordsAffected
                                If Val(StockForce) = 0 Then
                                    P_Db1.Execute("INSERT Into Stock In '" & P_Tdb & "' Select Top 1 '" & Val(PurQty) & "' As Quantity," & P_StockFld & " From Stock Where Val(Pno1) = '" & ItemNo & "' And Ltrim(Rtrim(Batchno)) = '" & Sk_QuoteText(batch.Trim) & "'")
                                End If
                            Else
                                P_Db.Execute("UPDATE Stock SET Stock.Quantity = Stock.Quantity Where Val(Stock.Pno1) = '" & ItemNo & "' And Ltrim(Rtrim(Stock.Batchno)) = '" & Sk_QuoteText(batch.Trim) & "'")
                                StockForce = P_Db.RecordsAffected
                                If Val(StockForce) = 0 Then
                                    PurQty = 0
                                    P_Db1.Execute("INSERT Into Stock In '" & P_Tdb & "' Select Top 1 '" & Val(PurQty) & "' As Quantity," & P_StockFld & " From Stock Where Val(Pno1) = '" & ItemNo & "' And Ltrim(Rtrim(Batchno)) = '" & Sk_QuoteText(batch.Trim) & "'")
                                End If
                            End If
                            Tmp_ItemDt.MoveNext()
                        Loop
                    End If
                    If Not Tmp_ItemDt Is Nothing Then Tmp_ItemDt.Close()

                    ' Return totals are built the same way as the sale totals, but from rate1 and
                    ' taxamount, and are then rounded with the same half-unit rule.
                    If P_Rtx > 0 Then
                        pin1 = "SELECT Count(" & rrjoin & ".pno1) AS Nitem, Sum(" & rrjoin & ".quantity * " & rrjoin & ".rate1) AS Total, Sum(" & rrjoin & ".taxamount) AS Tax, Sum(" & rrjoin & ".discount) AS Dis FROM " & rrjoin & " Where Ltrim(Rtrim(" & rrjoin & ".Creditno)) = '" & Sk_QuoteText(PNO.ToString.Trim) & "' And Ltrim(Rtrim(" & rrjoin & ".Taxtype)) In (" & P_TaxPlan & ")"
                        Tmp_ItemDt.Open(pin1, con1, 3, -1)
                        Nitem1 = Tmp_ItemDt.RecordCount
                        If Nitem1 > 0 Then
                            If Tmp_ItemDt.Fields("Nitem").Value IsNot DBNull.Value Then
                                If Tmp_ItemDt.Fields("Nitem").Value.ToString <> "" Then
                                    Noitem = Tmp_ItemDt.Fields("Nitem").Value
                                Else
                                    Noitem = 0
                                End If
                            Else
                                Noitem = 0
                            End If
                            If Tmp_ItemDt.Fields("Total").Value IsNot DBNull.Value Then
                                If Tmp_ItemDt.Fields("Total").Value.ToString <> "" Then
                                    ItemTotal = Format(Val(Tmp_ItemDt.Fields("Total").Value.ToString), "########0.00")
                                Else
                                    ItemTotal = 0
                                End If
                            Else
                                ItemTotal = 0
                            End If
                            If Tmp_ItemDt.Fields("Tax").Value IsNot DBNull.Value Then
                                If Tmp_ItemDt.Fields("Tax").Value.ToString <> "" Then
                                    ItemTax = Format(Val(Tmp_ItemDt.Fields("Tax").Value.ToString), "########0.00")
                                Else
                                    ItemTax = 0
                                End If
                            Else
                                ItemTax = 0
                            End If
                            If Tmp_ItemDt.Fields("Dis").Value IsNot DBNull.Value Then
                                If Tmp_ItemDt.Fields("Dis").Value.ToString <> "" Then
                                    ItemDiscount = Format(Val(Tmp_ItemDt.Fields("Dis").Value.ToString), "########0.00")
                                Else
                                    ItemDiscount = 0
                                End If
                            Else
                                ItemDiscount = 0
                            End If

                            ItemDiff = Val(ItemTotal) + Val(ItemTax) - Val(ItemDiscount)
                            ItemNetAmount = Fix(Val(ItemDiff))
                            ItemNetAmount = ItemNetAmount + 0.5
                            If Val(ItemNetAmount) > Val(ItemDiff) Then
                                ItemNetAmount = ItemNetAmount - 0.5
                            ElseIf Val(ItemNetAmount) < Val(ItemDiff) Then
                                ItemNetAmount = ItemNetAmount + 0.5
                            End If
                            ItemRoundedOff = Val(ItemNetAmount) - Val(ItemDiff)
                            ItemRoundedOff = Format(Val(ItemRoundedOff), "########0.00")
                            ' The rounded return amount is stored negated as freight and
                            ' subtracted from the sale amount. This relies on Total, TotalTax and
                            ' Discount from the sale-total query for the same invoice. For
                            ' example, sales of 1000 plus tax 50 less discount 0, with returns of
                            ' 210.40 rounding to 210, give Croundedoff -0.40, freight -210, gross
                            ' 840 and Roundedoff 0.
                            Frieght = 0 - Val(ItemNetAmount)
                            p_Diff = Val(Total) + Val(TotalTax) - Val(Discount) - Val(ItemNetAmount)
                            netamount = Fix(Val(p_Diff))
                            netamount = netamount + 0.5
                            If Val(netamount) > Val(p_Diff) Then
                                netamount = netamount - 0.5
                            ElseIf Val(netamount) < Val(p_Diff) Then
                                netamount = netamount + 0.5
                            End If
                            Roundedoff = Val(netamount) - Val(p_Diff)
                            Roundedoff = Format(Val(Roundedoff), "########0.00")
                            ' Both branches write the return figures into the C-prefixed header
                            ' columns, and the final roundedoff and gross into the header's own
                            ' columns.
                            If P_Name = "TRANSFEROUT" Then
                                P_Db.Execute("UPDATE " & TYP & " SET " & TYP & ".Cnoofitem = " & Val(Noitem) & ", " & TYP & ".Camount =" & Val(ItemTotal) & ", " & TYP & ".Cprodtax = " & Val(ItemTax) & ", " & TYP & ".Cproddiscount = " & Val(ItemDiscount) & ", " & TYP & ".frieght = " & Val(Frieght) & ", " & TYP & ".Croundedoff = " & Val(ItemRoundedOff) & ", " & TYP & ".Cgross = " & Val(ItemNetAmount) & ", " & TYP & ".roundedoff = " & Val(Roundedoff) & ", " & TYP & ".gross = " & Val(netamount) & " Where Ltrim(Rtrim(" & TYP & ".Invno)) = '" & Sk_QuoteText(PNO.ToString.Trim) & "'")
                            Else
                                P_Db.Execute("UPDATE " & TYP & " SET " & TYP & ".Cnoofitem = " & Val(Noitem) & ", " & TYP & ".Camount =" & Val(ItemTotal) & ", " & TYP & ".Cprodtax = " & Val(ItemTax) & ", " & TYP & ".Cproddiscount = " & Val(ItemDiscount) & ", " & TYP & ".frieght = " & Val(Frieght) & ", " & TYP & ".Croundedoff = " & Val(ItemRoundedOff) & ", " & TYP & ".Cgross = " & Val(ItemNetAmount) & ", " & TYP & ".roundedoff = " & Val(Roundedoff) & ", " & TYP & ".gross = " & Val(netamount) & " Where Ltrim(Rtrim(" & TYP & ".Invno)) = '" & Sk_QuoteText(PNO.ToString.Trim) & "'")
                            End If
                        End If
                        If Not Tmp_ItemDt Is Nothing Then Tmp_ItemDt.Close()
                    End If
                End If
                ' ctr counts only invoices that went through the import path and becomes the
                ' function's result.
                ctr = ctr + 1
            End If
            tmpStr1 = P_Name.ToString.ToUpper & " : " & Tmp_ID.Fields("Invno").Value
            'For Back Purpous if data import any error
            If Val(i1) > 0 Then
                If idtrans.Trim <> "" Then
                    ' Stock has to be restored before the header and line rows are deleted,
                    ' because these updates reach the quantities through joins on those rows.
                    P_Db.Execute("UPDATE (" & TYP & " INNER JOIN " & ttjoin & " ON " & TYP & ".Invno = " & ttjoin & ".Invno) INNER JOIN stock ON (" & ttjoin & ".batchno = stock.batchno) AND (" & ttjoin & ".pno1 = stock.pno1) SET stock.quantity = (Stock.quantity + " & ttjoin & ".Quantity + " & ttjoin & ".freequantity + " & ttjoin & ".repqty) Where " & TYP & ".Invno In (" & idtrans & ")")
                    If P_Ret = True Then
                        P_Db.Execute("UPDATE (" & TYP & " INNER JOIN " & rrjoin & " ON " & TYP & ".Invno = " & rrjoin & ".creditno) INNER JOIN stock ON (" & rrjoin & ".batchno = stock.batchno) AND (" & rrjoin & ".pno1 = stock.pno1) SET stock.quantity = (Stock.quantity - " & rrjoin & ".quantity - " & rrjoin & ".quantityfree) Where " & TYP & ".Invno In (" & idtrans & ")")
                    End If
                    P_Db.Execute("Delete * From " & TYP & " Where Ltrim(Rtrim(Invno)) In (" & idtrans & ")")
                    P_Db.Execute("Delete * From " & ttjoin & " Where Ltrim(Rtrim(Invno)) In (" & idtrans & ")")
                    If P_Adj = True Then
                        P_Db.Execute("Delete * From Adjustvalue Where Ltrim(Rtrim(Fromno)) In (" & idtrans & ") And Val(Type) In (" & CID & ")")
                    End If
                    If P_Ret = True Then
                        P_Db.Execute("Delete * From " & rrjoin & " Where Ltrim(Rtrim(Creditno)) In (" & idtrans & ")")
                    End If

                    If P_Name = "SALE" Then
                        If SdataFields.Trim <> "" Then
                            P_Db.Execute("Delete * From " & SdataTable & " Where Ltrim(Rtrim(Sno)) In (" & idtrans & ") And Stype = 'SALE'")
                        End If
                        If SizeFields.Trim <> "" Then
                            P_Db.Execute("Delete * From " & SizeTable & " Where Ltrim(Rtrim(rno)) In (" & idtrans & ") And recordof = 'SALE'")
                        End If
                        If FootFields.Trim <> "" Then
                            P_Db.Execute("Delete * From " & FootTable & " Where Ltrim(Rtrim(mno)) In (" & idtrans & ") And Type = 'SALE'")
                        End If
                        If CollFields.Trim <> "" Then
                            P_Db1.Execute("Delete * From " & CollTable & " Where Ltrim(Rtrim(Invno)) In (" & idtrans & ") And Invtype = 'SALE'")
                        End If
                    Else
                        If P_Name = "TRANSFEROUT" Then
                            If SdataFields.Trim <> "" Then
                                P_Db.Execute("Delete * From " & SdataTable & " Where Ltrim(Rtrim(Sno)) In (" & idtrans & ") And Stype = 'TOUT'")
                            End If
                            If SizeFields.Trim <> "" Then
                                P_Db.Execute("Delete * From " & SizeTable & " Where Ltrim(Rtrim(rno)) In (" & idtrans & ") And recordof = 'TOUT'")
                            End If
                            If FootFields.Trim <> "" Then
                                P_Db.Execute("Delete * From " & FootTable & " Where Ltrim(Rtrim(mno)) In (" & idtrans & ") And Type = 'TOUT'")
                            End If
                            If CollFields.Trim <> "" Then
                                P_Db1.Execute("Delete * From " & CollTable & " Where Ltrim(Rtrim(Invno)) In (" & idtrans & ") And Invtype = 'TOUT'")
                            End If
                        End If
                    End If
                End If
                If Not Tmp_ID Is Nothing Then Tmp_ID.Close()
                Exit Function
            End If
            ' Invoices already present in P_Db come straight here and are passed over.
            Tmp_ID.MoveNext()
        Loop
        If Not Tmp_ID Is Nothing Then Tmp_ID.Close()
        ' The result is the count of invoices imported on this call; an empty selection returns 0.
        Sk_ImportSaleTout = ctr

        ' From here on only locals are cleared. The result is already set, so none of these
        ' assignments changes what the caller receives.
        i1 = 0
        ctr = 0
        Frieght = 0
        ItemRoundedOff = 0
        ItemNetAmount = 0
        ItemDiff = 0
        ItemDiscount = 0
        ItemTax = 0
        ItemTotal = 0
        Noitem = 0
        payrefno = Nothing
        Roundedoff = 0
        netamount = 0
        p_Diff = 0
        Discount = 0
        TotalTax = 0
        Total = 0
        Nitem = 0
        Nitem1 = 0
        StockForce = 0
        PurQty = 0
        batch = Nothing
        ItemNo = 0
        i = 0
        idtrans = Nothing
        TaxPlan = Nothing
        ProductNo = 0
        Nprod = 0
        PartyNo = 0
        InvCount = 0
        RCID = Nothing
        SeriesCID = Nothing
        BsSize = 0
        PNO = Nothing
        tmpStr = Nothing
        Nrec = 0
        CollFields = Nothing
        CollTable = Nothing
        SizeFields = Nothing
        SizeTable = Nothing
        SdataFields = Nothing
        SdataTable = Nothing
        FootFields = Nothing
        FootTable = Nothing
        rjoin = Nothing
        tjoin = Nothing
        tfield1 = Nothing
        CID = Nothing
        rrjoin = Nothing
        ttjoin = Nothing
        TYP = Nothing
        Tmp_Dt = Nothing
        Tmp_ItemDt = Nothing
        Tmp_ID = Nothing
        Tmp_ReDt = Nothing
        tmpStr1 = Nothing
        NrecI = 0
        ctr1 = 0
        pis1 = Nothing
        pis2 = Nothing
        pin = Nothing
        pis = Nothing
        pit = Nothing
        pit1 = Nothing
        pin2 = Nothing
        pis4 = Nothing
        pit2 = Nothing
        pit3 = Nothing
        pin3 = Nothing
        pis3 = Nothing
        pin1 = Nothing
        pit4 = Nothing
        pin4 = Nothing
        pis5 = Nothing
        pin5 = Nothing
        Exit Function
err_Renamed:
        ' Because execution resumes after the failing statement, an invoice whose copy or stock
        ' query fails still has its remaining steps run and is still counted in ctr.
        Resume Next
    End Function

    ''' <summary>
    ''' Doubles each single quote so the value can sit inside a single-quoted SQL literal, so AB'C
    ''' becomes AB''C. Convert.ToString turns Nothing into an empty string.
    ''' </summary>
    Private Function Sk_QuoteText(ByVal p_Value As Object) As String
        Return Convert.ToString(p_Value).Replace("'", "''")
    End Function

End Module
