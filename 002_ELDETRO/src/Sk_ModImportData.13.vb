' Copies sales invoices in a date range from a source database into the transfer-out tables of a
' target database, giving each copy a new sequential invoice number. For each sale it first makes
' sure the customer, salesperson, products and tax plans exist in the target through the
' SK_ModExportData check helpers. It then inserts the header and detail rows, deducts the sold
' quantities from the target Stock, and, when the lines are filtered by tax plan, rebuilds the
' header totals with half-unit rounding. Sales returns can optionally be copied too; they are
' credited back into stock and netted against the header. LRN holds the next number to use and
' advances only after a sale has been copied.
Partial Module Sk_ModImportData
    ''' <summary>
    ''' Con and the P_Db updates work on the target side, while con1 and P_Db1 read the source and
    ''' insert into the file named by P_Tdb. The dates are placed inside Access #…# literals.
    ''' P_TaxPlan and P_Salesman are spliced into SQL IN (...) lists as they are, so they must
    ''' already be valid list text. The function returns the number of sales copied, and P_Startno
    ''' comes back holding the first number used.
    ''' </summary>
    Public Function Sk_ImportSaleToTout(ByRef P_Name As Object, ByRef p_Dt1 As Object, ByRef p_Dt2 As Object, ByRef P_Db As Microsoft.Office.Interop.Access.Dao.Database, ByRef P_Db1 As Microsoft.Office.Interop.Access.Dao.Database, ByRef Con As ADODB.Connection, ByRef con1 As ADODB.Connection, ByRef P_Tdb As Object, ByRef P_Adj As Boolean, ByRef P_AdjFld As Object, ByRef P_StockFld As Object, ByRef P_Ret As Boolean, ByRef P_Rtx As Object, ByRef P_TaxPlan As Object, ByRef P_Startno As Object, Optional ByRef P_Salesman As Object = Nothing, Optional ByRef P_STx As Object = Nothing, Optional ByRef P_Cancel As Boolean = False) As Object
        ' With Resume Next in the handler, a statement that raises an error is skipped and
        ' execution continues with the next one, so one failed query does not end the import.
        On Error GoTo err_Renamed
        ' Missing arguments become empty strings, so the string concatenation and the Val calls
        ' below still work, and Val("") gives 0; an empty P_Salesman fails the Trim test further
        ' down.
        If P_Name Is Nothing Then P_Name = ""
        If p_Dt1 Is Nothing Then p_Dt1 = ""
        If p_Dt2 Is Nothing Then p_Dt2 = ""
        If P_StockFld Is Nothing Then P_StockFld = ""
        If P_Rtx Is Nothing Then P_Rtx = ""
        If P_TaxPlan Is Nothing Then P_TaxPlan = ""
        If P_Startno Is Nothing Then P_Startno = ""
        If P_Salesman Is Nothing Then P_Salesman = ""
        If P_STx Is Nothing Then P_STx = ""
        Dim NITEM As Integer
        Dim N As Integer

        Dim Scm As Integer
        Dim Alamt As Double
        Dim Gross As Double
        Dim RoundOff As Double
        Dim Frt As Double
        Dim CDIS As Double
        Dim CPTAX As Double
        Dim CNITEM As Integer
        Dim Cn As String
        Dim NT As Double
        Dim CGross As Double
        Dim CRoundOff As Double
        Dim Sn As String
        Dim Sname As String
        Dim pno As Integer
        Dim MRP As Object
        Dim TType As String
        Dim Totdisc As Double
        Dim NoItem As Integer
        Dim Totaltax As Double
        Dim Totaltotal As Double
        Dim MainTable As String
        Dim DetailTable As String
        Dim ReturnDetailTable As String
        Dim ToutTable As String
        Dim ToutDetailTable As String
        Dim ToutRetTable As String
        Dim FieldStr As Object
        Dim FldSameStr2 As String
        Dim FldStr As Object
        Dim FldSameStr5 As String
        Dim FldSameStr7 As String
        Dim FldSameStr8 As String
        Dim rsSale As New ADODB.Recordset
        Dim rse As New ADODB.Recordset
        Dim rsSaleItem As New ADODB.Recordset
        Dim rsParty As New ADODB.Recordset
        MainTable = "Sale"
        DetailTable = "Saledetail"
        ReturnDetailTable = "Salesreturndetail"
        ToutTable = "Transferout"
        ToutDetailTable = "Transferoutdetail"
        ToutRetTable = "toutreturndetail"
        ' These column lists are placed after the literal Invno/Creditno (and SeriesName/CSNO)
        ' columns that this method builds itself. Their order must therefore match what the
        ' transfer-out tables accept in the INSERT…SELECT statements.
        FieldStr = SK_ModExportData.Sk_TablesSameField(MainTable, ToutTable, Con, con1, "Invno,SeriesName,CSNO")
        FldSameStr5 = SK_ModExportData.Sk_TablesSameField(DetailTable, ToutDetailTable, Con, con1, "Invno")
        FldStr = SK_ModExportData.Sk_TablesSameField(ReturnDetailTable, ToutRetTable, Con, con1, "Creditno")
        Dim recCount As Integer
        Dim Lrcn As String
        Dim LRN As String
        ' An explicit positive start number wins. Otherwise numbering continues after the highest
        ' number already in the target. Max(Val(Invno)) compares numerically, so for "9" and "17"
        ' it gives 17 and numbering starts at 18, whereas a text compare would pick "9".
        If Val(P_Startno) > 0 Then
            LRN = QuoteText(P_Startno)
        Else
            Cn = "Select Max(Val(Invno)) As Sv From " & ToutTable & ""
            rsSale.Open(Cn, Con, ADODB.CursorTypeEnum.adOpenStatic)
            ' On an empty table Max returns Null, whose ToString is "", so Scm becomes 0 and the
            ' first number is 1.
            If rsSale.Fields("Sv").Value.ToString <> "" Then
                Scm = rsSale.Fields("Sv").Value
            Else
                Scm = 0
            End If
            If Not rsSale Is Nothing Then rsSale.Close()
            LRN = (Val(Scm) + 1)
            ' The chosen start is written back through the ByRef argument so the caller knows
            ' where this run's numbers begin.
            P_Startno = LRN
        End If
        ' These literal select columns force the new number into Invno/Creditno of the copied
        ' rows. CSNO receives the numeric value of the same number.
        FldSameStr7 = "'" & LRN & "'" & " As " & "Invno"
        FldSameStr8 = "'" & LRN & "'" & " As " & "Creditno"
        FldSameStr2 = "'" & Sname & "'" & " As " & "SeriesName" & " , " & "'" & Val(LRN) & "'" & " As " & "CSNO"
        ' The sale set has four shapes. A salesperson filter applies only when P_STx is positive
        ' and a salesperson list is given. With P_Rtx positive, only sales having at least one
        ' detail line in the tax plans are picked, and Distinct keeps an invoice with several such
        ' lines from appearing twice.
        If Val(P_STx) > 0 And P_Salesman.ToString.Trim <> "" Then
            If P_Rtx > 0 Then
                Cn = "Select Distinct " & MainTable & ".Invno As Invno," & MainTable & ".Pcode As Pcode From " & MainTable & " INNER JOIN " & DetailTable & " On " & MainTable & ".Invno = " & DetailTable & ".Invno Where " & MainTable & ".Invdate Between #" & p_Dt1 & "# And #" & p_Dt2 & "# And Ltrim(Rtrim(" & DetailTable & ".Taxper)) In (" & P_TaxPlan & ") And " & MainTable & ".Salespersonno In (" & P_Salesman & ")"
                rsSaleItem.Open(Cn, con1, ADODB.CursorTypeEnum.adOpenStatic)
            Else
                Cn = "Select * From " & MainTable & " Where Invdate Between #" & p_Dt1 & "# And #" & p_Dt2 & "# And " & MainTable & ".Salespersonno In (" & P_Salesman & ")"
                rsSaleItem.Open(Cn, con1, ADODB.CursorTypeEnum.adOpenStatic)
            End If
        Else
            If P_Rtx > 0 Then
                Cn = "Select Distinct " & MainTable & ".Invno As Invno," & MainTable & ".Pcode As Pcode From " & MainTable & " INNER JOIN " & DetailTable & " On " & MainTable & ".Invno = " & DetailTable & ".Invno Where " & MainTable & ".Invdate Between #" & p_Dt1 & "# And #" & p_Dt2 & "# And Ltrim(Rtrim(" & DetailTable & ".Taxper)) In (" & P_TaxPlan & ")"
                rsSaleItem.Open(Cn, con1, ADODB.CursorTypeEnum.adOpenStatic)
            Else
                Cn = "Select * From " & MainTable & " Where Invdate Between #" & p_Dt1 & "# And #" & p_Dt2 & "#"
                rsSaleItem.Open(Cn, con1, ADODB.CursorTypeEnum.adOpenStatic)
            End If
        End If
        Dim PbMax As Integer
        Dim PbValue As Integer
        ' A static cursor is used so that RecordCount returns a real count instead of -1.
        recCount = rsSaleItem.RecordCount
        If recCount > 0 Then
            PbMax = recCount + 2
        End If
        PbValue = 1
        Dim I As Integer
        Dim CId As Integer
        Dim cBat As String
        Dim CQty As Double
        Dim cTstr As String
        Dim RecI As Integer
        Dim Tmp As Object
        Dim ValTotal As Double
        Dim vsale As String
        Dim tname As String
        Dim Reco As Integer
        Dim Rco As Integer
        Lrcn = "Date Wise Import From " & Format(pms.cdt1, "dd/MM/yy") & " To " & Format(pms.cdt2, "dd/MM/yy")
        Do While Not rsSaleItem.EOF
            ' The literal columns are rebuilt at the top of each pass because LRN changes after
            ' every copied sale.
            FldSameStr7 = "'" & LRN & "'" & " As " & "Invno"
            FldSameStr8 = "'" & LRN & "'" & " As " & "Creditno"
            FldSameStr2 = "'" & Sname & "'" & " As " & "SeriesName" & " , " & "'" & Val(LRN) & "'" & " As " & "CSNO"
            vsale = QuoteText(rsSaleItem.Fields("Invno").Value)
            tname = "SALE->TRANSFEROUT: " & vsale & "->" & LRN
            ' This update changes nothing; it only probes whether the number already exists in the
            ' target. RecordsAffected gives the count of matching rows. When the number is taken,
            ' this sale is not copied and LRN is not advanced.
            P_Db.Execute("Update " & ToutTable & " Set Invno = Invno Where Ltrim(Rtrim(Invno)) = '" & LRN.Trim & "'")
            Reco = P_Db.RecordsAffected
            If Reco = 0 Then
                ' The customer and then the salesperson are passed through Sk_CheckExportParty so
                ' they exist in the target before the header that refers to them. Each goes
                ' through Tmp and is read back afterwards, so any change the helper makes to the
                ' code is kept.
                pno = rsSaleItem.Fields("Pcode").Value
                If Val(pno) > 0 Then
                    Tmp = pno
                    SK_ModExportData.Sk_CheckExportParty(Tmp, P_Db, P_Db1, Con, con1, P_Tdb)
                    pno = Tmp
                End If
                pno = rsSaleItem.Fields("Salespersonno").Value
                If Val(pno) > 0 Then
                    Tmp = pno
                    SK_ModExportData.Sk_CheckExportParty(Tmp, P_Db, P_Db1, Con, con1, P_Tdb)
                    pno = Tmp
                End If
                ' This pre-pass ensures that every product and tax plan on the sale's lines exists
                ' in the target before the detail rows are inserted. With P_Rtx, only lines in the
                ' chosen tax plans are checked.
                If P_Rtx > 0 Then
                    Cn = "Select " & DetailTable & ".Pno1 As Pno1," & DetailTable & ".Taxper As Taxper From " & MainTable & " INNER JOIN " & DetailTable & " On " & MainTable & ".Invno = " & DetailTable & ".Invno Where Ltrim(Rtrim(" & MainTable & ".Invno)) = '" & vsale.Trim & "' And Ltrim(Rtrim(" & DetailTable & ".Taxper)) In (" & P_TaxPlan & ")"
                    rse.Open(Cn, con1, ADODB.CursorTypeEnum.adOpenStatic)
                Else
                    Cn = "Select " & DetailTable & ".* From " & MainTable & " INNER JOIN " & DetailTable & " On " & MainTable & ".Invno = " & DetailTable & ".Invno Where Ltrim(Rtrim(" & MainTable & ".Invno)) = '" & vsale.Trim & "'"
                    rse.Open(Cn, con1, ADODB.CursorTypeEnum.adOpenStatic)
                End If
                recCount = rse.RecordCount
                If recCount > 0 Then
                    Do While Not rse.EOF
                        CId = rse.Fields("Pno1").Value
                        MRP = rse.Fields("Taxper").Value
                        If Val(CId) > 0 Then
                            Tmp = CId
                            SK_ModExportData.Sk_CheckExportProduct(Tmp, P_Db, P_Db1, Con, con1, P_Tdb)
                            CId = Tmp
                        End If
                        If MRP.ToString.Trim <> "" Then
                            SK_ModExportData.Sk_CheckExportTaxPlan(MRP, P_Db, P_Db1, Con, con1, P_Tdb)
                        End If
                        rse.MoveNext()
                    Loop
                End If
                If Not rse Is Nothing Then rse.Close()
                ' The header is always copied whole. With P_Rtx, only the detail lines whose
                ' trimmed Taxper is in P_TaxPlan follow it, which is why the totals are rebuilt
                ' further down.
                If P_Rtx > 0 Then
                    P_Db1.Execute("INSERT Into " & ToutTable & " In '" & P_Tdb & "' Select " & FldSameStr7 & "," & FieldStr & "," & FldSameStr2 & " From " & MainTable & " Where Ltrim(Rtrim(Invno)) = '" & vsale.Trim & "'")
                    P_Db1.Execute("INSERT Into " & ToutDetailTable & " In '" & P_Tdb & "' Select " & FldSameStr7 & "," & FldSameStr5 & " From " & DetailTable & " Where Ltrim(Rtrim(Invno)) = '" & vsale.Trim & "' And Ltrim(Rtrim(Taxper)) In (" & P_TaxPlan & ")")
                Else
                    P_Db1.Execute("INSERT Into " & ToutTable & " In '" & P_Tdb & "' Select " & FldSameStr7 & "," & FieldStr & "," & FldSameStr2 & " From " & MainTable & " Where Ltrim(Rtrim(Invno)) = '" & vsale.Trim & "'")
                    P_Db1.Execute("INSERT Into " & ToutDetailTable & " In '" & P_Tdb & "' Select " & FldSameStr7 & "," & FldSameStr5 & " From " & DetailTable & " Where Ltrim(Rtrim(Invno)) = '" & vsale.Trim & "'")
                End If
                ' cTstr collects every number created in this run as a quoted SQL list, for
                ' example '18','19'.
                If cTstr = "" Then
                    cTstr = "'" & LRN & "'"
                Else
                    cTstr = cTstr & "," & "'" & LRN & "'"
                End If
                ' Lines are grouped by product and batch so that each batch is adjusted once, by
                ' the sum of billed, free and replacement quantities.
                If P_Rtx > 0 Then
                    Cn = "Select " & DetailTable & ".Pno1 As Pno1 ," & DetailTable & ".Batchno As Batchno,Sum(" & DetailTable & ".Quantity + " & DetailTable & ".freequantity + " & DetailTable & ".repqty) As Qty From " & DetailTable & " Where Ltrim(Rtrim(" & DetailTable & ".Invno)) = '" & vsale.Trim & "' And Ltrim(Rtrim(" & DetailTable & ".Taxper)) In (" & P_TaxPlan & ") Group By " & DetailTable & ".Pno1 ," & DetailTable & ".Batchno"
                    rse.Open(Cn, con1, ADODB.CursorTypeEnum.adOpenStatic)
                Else
                    Cn = "Select " & DetailTable & ".Pno1 As Pno1 ," & DetailTable & ".Batchno As Batchno,Sum(" & DetailTable & ".Quantity + " & DetailTable & ".freequantity + " & DetailTable & ".repqty) As Qty From " & DetailTable & " Where Ltrim(Rtrim(" & DetailTable & ".Invno)) = '" & vsale.Trim & "' Group By " & DetailTable & ".Pno1 ," & DetailTable & ".Batchno"
                    rse.Open(Cn, con1, ADODB.CursorTypeEnum.adOpenStatic)
                End If
                recCount = rse.RecordCount
                If recCount > 0 Then
                    I = 0
                    Do While Not rse.EOF
                        ' Null or empty fields fall back to 0 or "", so each stock statement
                        ' always has a value to embed.
                        If Not IsDBNull(rse.Fields("Pno1").Value) Then
                            If rse.Fields("Pno1").Value.ToString <> "" Then
                                CId = rse.Fields("Pno1").Value
                            Else
                                CId = 0
                            End If
                        Else
                            CId = 0
                        End If
                        If Not IsDBNull(rse.Fields("Batchno").Value) Then
                            If rse.Fields("Batchno").Value.ToString <> "" Then
                                cBat = QuoteText(rse.Fields("Batchno").Value)
                            Else
                                cBat = ""
                            End If
                        Else
                            cBat = ""
                        End If
                        If Not IsDBNull(rse.Fields("Qty").Value) Then
                            If rse.Fields("Qty").Value.ToString <> "" Then
                                CQty = rse.Fields("Qty").Value
                            Else
                                CQty = 0
                            End If
                        Else
                            CQty = 0
                        End If
                        ' The sold quantity is subtracted from the matching target batch.
                        ' RecordsAffected tells whether any batch row matched.
                        P_Db.Execute("UPDATE Stock SET Stock.Quantity = (Stock.Quantity - " & Val(CQty) & " ) Where Val(Stock.Pno1) = '" & CId & "' And Ltrim(Rtrim(Stock.Batchno)) = '" & cBat.Trim & "'")
                        Rco = P_Db.RecordsAffected
                        If Val(Rco) = 0 Then
                            ' When no target batch exists, one row is copied from the source Stock
                            ' with the quantity negated, so the target records the deficit. For
                            ' example, 12 units sold with no target batch produces a row with
                            ' Quantity -12. P_StockFld must list the other Stock columns to follow
                            ' Quantity.
                            CQty = -(Val(CQty))
                            P_Db1.Execute("INSERT Into Stock In '" & P_Tdb & "' Select Top 1 " & "'" & Val(CQty) & "' As Quantity," & P_StockFld & " From Stock Where Val(Pno1) = '" & CId & "' And Ltrim(Rtrim(Batchno)) = '" & cBat.Trim & "'")
                        End If
                        rse.MoveNext()
                    Loop
                End If
                If Not rse Is Nothing Then rse.Close()
                ' Header totals are rebuilt from the lines only when lines were filtered by tax
                ' plan; otherwise the copied header keeps the source values.
                If P_Rtx > 0 Then
                    Cn = "Select count(" & DetailTable & ".Pno1) As Nitem ,Sum(" & DetailTable & ".Quantity * " & DetailTable & ".rate) As Total,Sum(" & DetailTable & ".Tax) As Tax,Sum(" & DetailTable & ".discount) As dis From " & DetailTable & " Where Ltrim(Rtrim(" & DetailTable & ".Invno)) = '" & vsale.Trim & "' And Ltrim(Rtrim(" & DetailTable & ".Taxper)) In (" & P_TaxPlan & ")"
                    rse.Open(Cn, con1, ADODB.CursorTypeEnum.adOpenStatic)
                    I = rse.RecordCount
                    If I > 0 Then
                        If Not IsDBNull(rse.Fields("Nitem").Value) Then
                            If rse.Fields("Nitem").Value.ToString <> "" Then
                                NoItem = rse.Fields("Nitem").Value
                            Else
                                NoItem = 0
                            End If
                        Else
                            NoItem = 0
                        End If
                        If Not IsDBNull(rse.Fields("Total").Value) Then
                            If rse.Fields("Total").Value.ToString <> "" Then
                                ' Formatting to two decimals and assigning back to a Double rounds
                                ' each sum to cents.
                                Totaltotal = Format(Val(rse.Fields("Total").Value.ToString), "########0.00")
                            Else
                                Totaltotal = 0
                            End If
                        Else
                            Totaltotal = 0
                        End If
                        If Not IsDBNull(rse.Fields("Tax").Value) Then
                            If rse.Fields("Tax").Value.ToString <> "" Then
                                Totaltax = Format(Val(rse.Fields("Tax").Value.ToString), "########0.00")
                            Else
                                Totaltax = 0
                            End If
                        Else
                            Totaltax = 0
                        End If
                        If Not IsDBNull(rse.Fields("Dis").Value) Then
                            If rse.Fields("Dis").Value.ToString <> "" Then
                                Totdisc = Format(Val(rse.Fields("Dis").Value.ToString), "########0.00")
                            Else
                                Totdisc = 0
                            End If
                        Else
                            Totdisc = 0
                        End If
                        ' The net total is rounded to a half unit. For 103.30, Fix gives 103,
                        ' which becomes 103.5; that is above 103.30, so Gross drops to 103.00 and
                        ' RoundOff is -0.30. For 103.70, 103.5 is below the total, so Gross
                        ' becomes 104.00 with RoundOff 0.30. An exact 103.50 is kept.
                        ValTotal = Val(Totaltotal) + Val(Totaltax) - Val(Totdisc)
                        Gross = Fix(Val(ValTotal))
                        Gross += 0.5
                        If Val(Gross) > Val(ValTotal) Then
                            Gross -= 0.5
                        ElseIf Val(Gross) < Val(ValTotal) Then
                            Gross += 0.5
                        End If
                        CNITEM = 5
                        RoundOff = Val(Gross) - Val(ValTotal)
                        RoundOff = Format(Val(RoundOff), "########0.00")
                        ' Paid, the cash discount fields and freight are reset to zero, since only
                        ' line-based amounts are recomputed. Gross and Roundedoff come from the
                        ' rounding above.
                        P_Db.Execute("UPDATE " & ToutTable & " SET " & ToutTable & ".noitem = " & Val(NoItem) & ", " & ToutTable & ".Total = " & Val(Totaltotal) & ", " & ToutTable & ".ProdwiseTax = " & Val(Totaltax) & ", " & ToutTable & ".Prodwisediscount = " & Val(Totdisc) & ", " & ToutTable & ".Paid = 0, " & ToutTable & ".Cashdiscounton = 0, " & ToutTable & ".Cashdiscountper = 0, " & ToutTable & ".Cashdiscount = 0, " & ToutTable & ".Frieght = 0, " & ToutTable & ".Roundedoff = " & Val(RoundOff) & ", " & ToutTable & ".Gross = " & Val(Gross) & " Where Ltrim(Rtrim(" & ToutTable & ".Invno)) = '" & LRN.Trim & "'")
                    End If
                    If Not rse Is Nothing Then rse.Close()
                End If
                ' Return lines are found where Creditno equals the sale's Invno. They are copied
                ' with Creditno forced to the new number, and with P_Rtx they are filtered on
                ' Taxtype.
                If P_Ret Then
                    If P_Rtx > 0 Then
                        P_Db1.Execute("INSERT Into " & ToutRetTable & " In '" & P_Tdb & "' Select " & FldSameStr8 & "," & FldStr & " From [" & ReturnDetailTable & "] Where Ltrim(Rtrim(Creditno)) = '" & vsale.Trim & "' And Ltrim(Rtrim(Taxtype)) In (" & P_TaxPlan & ")")
                        ' As with sale lines, products and tax plans on the returns are checked
                        ' into the target before any stock is touched.
                        Cn = "Select Distinct " & ReturnDetailTable & ".Pno1 As Pno1," & ReturnDetailTable & ".Taxtype As Taxtype From " & MainTable & " INNER JOIN " & ReturnDetailTable & " On " & MainTable & ".Invno = " & ReturnDetailTable & ".Creditno Where Ltrim(Rtrim(" & MainTable & ".Invno)) = '" & vsale.Trim & "' And Ltrim(Rtrim(" & ReturnDetailTable & ".Taxtype)) In (" & P_TaxPlan & ")"
                        rse.Open(Cn, con1, ADODB.CursorTypeEnum.adOpenStatic)
                    Else
                        P_Db1.Execute("INSERT Into " & ToutRetTable & " In '" & P_Tdb & "' Select " & FldSameStr8 & "," & FldStr & " From [" & ReturnDetailTable & "] Where Ltrim(Rtrim(Creditno)) = '" & vsale.Trim & "'")
                        Cn = "Select " & ReturnDetailTable & ".* From " & MainTable & " INNER JOIN " & ReturnDetailTable & " On " & MainTable & ".Invno = " & ReturnDetailTable & ".Creditno Where Ltrim(Rtrim(" & MainTable & ".Invno)) = '" & vsale.Trim & "'"
                        rse.Open(Cn, con1, ADODB.CursorTypeEnum.adOpenStatic)
                    End If
                    recCount = rse.RecordCount
                    If recCount > 0 Then
                        Do While Not rse.EOF
                            CId = rse.Fields("Pno1").Value
                            MRP = rse.Fields("Taxtype").Value
                            If Val(CId) > 0 Then
                                Tmp = CId
                                SK_ModExportData.Sk_CheckExportProduct(Tmp, P_Db, P_Db1, Con, con1, P_Tdb)
                                CId = Tmp
                            End If
                            If MRP.ToString.Trim <> "" Then
                                SK_ModExportData.Sk_CheckExportTaxPlan(MRP, P_Db, P_Db1, Con, con1, P_Tdb)
                            End If
                            rse.MoveNext()
                        Loop
                    End If
                    If Not rse Is Nothing Then rse.Close()
                    If P_Rtx > 0 Then
                        ' Status is part of the grouping so that quantities with different
                        ' statuses stay apart and can be handled separately below.
                        Cn = "Select " & ReturnDetailTable & ".Pno1 As Pno1 ," & ReturnDetailTable & ".Batchno As Batchno," & ReturnDetailTable & ".Status As Status,Sum(" & ReturnDetailTable & ".Quantity + " & ReturnDetailTable & ".quantityfree) As Qty From " & ReturnDetailTable & " Where Ltrim(Rtrim(" & ReturnDetailTable & ".Creditno)) = '" & vsale.Trim & "' And Ltrim(Rtrim(" & ReturnDetailTable & ".Taxtype)) In (" & P_TaxPlan & ") Group By " & ReturnDetailTable & ".Pno1," & ReturnDetailTable & ".Batchno," & ReturnDetailTable & ".Status"
                        rse.Open(Cn, con1, ADODB.CursorTypeEnum.adOpenStatic)
                    Else
                        Cn = "Select " & ReturnDetailTable & ".Pno1 As Pno1 ," & ReturnDetailTable & ".Batchno As Batchno," & ReturnDetailTable & ".Status As Status,Sum(" & ReturnDetailTable & ".Quantity + " & ReturnDetailTable & ".quantityfree) As Qty From " & ReturnDetailTable & " Where Ltrim(Rtrim(" & ReturnDetailTable & ".Creditno)) = '" & vsale.Trim & "' Group By " & ReturnDetailTable & ".Pno1," & ReturnDetailTable & ".Batchno," & ReturnDetailTable & ".Status"
                        rse.Open(Cn, con1, ADODB.CursorTypeEnum.adOpenStatic)
                    End If
                    recCount = rse.RecordCount
                    If recCount > 0 Then
                        Do While Not rse.EOF
                            If Not IsDBNull(rse.Fields("Pno1").Value) Then
                                If rse.Fields("Pno1").Value.ToString <> "" Then
                                    CId = rse.Fields("Pno1").Value
                                Else
                                    CId = 0
                                End If
                            Else
                                CId = 0
                            End If
                            If Not IsDBNull(rse.Fields("Batchno").Value) Then
                                If rse.Fields("Batchno").Value.ToString <> "" Then
                                    cBat = QuoteText(rse.Fields("Batchno").Value)
                                Else
                                    cBat = ""
                                End If
                            Else
                                cBat = ""
                            End If
                            If Not IsDBNull(rse.Fields("Qty").Value) Then
                                If rse.Fields("Qty").Value.ToString <> "" Then
                                    CQty = rse.Fields("Qty").Value
                                Else
                                    CQty = 0
                                End If
                            Else
                                CQty = 0
                            End If
                            If Not IsDBNull(rse.Fields("Status").Value) Then
                                If rse.Fields("Status").Value.ToString <> "" Then
                                    Sn = rse.Fields("Status").Value
                                Else
                                    Sn = ""
                                End If
                            Else
                                Sn = ""
                            End If
                            ' Only lines with status "F" put their quantity back into stock. If
                            ' the target has no such batch, a source row is copied with the
                            ' positive quantity.
                            If Sn = "F" Then
                                P_Db.Execute("UPDATE Stock SET Stock.Quantity = (Stock.Quantity + " & Val(CQty) & " ) Where Val(Stock.Pno1) = '" & CId & "' And Ltrim(Rtrim(Stock.Batchno)) = '" & cBat.Trim & "'")
                                Rco = P_Db.RecordsAffected
                                If Val(Rco) = 0 Then
                                    P_Db1.Execute("INSERT Into Stock In '" & P_Tdb & "' Select Top 1 " & "'" & Val(CQty) & "' As Quantity," & P_StockFld & " From Stock Where Val(Pno1) = '" & CId & "' And Ltrim(Rtrim(Batchno)) = '" & cBat.Trim & "'")
                                End If
                            Else
                                ' For other statuses this update changes nothing and only checks
                                ' that the batch row exists. A missing batch is created with
                                ' quantity 0, so the return still has a stock row to refer to.
                                P_Db.Execute("UPDATE Stock SET Stock.Quantity = Stock.Quantity Where Val(Stock.Pno1) = '" & CId & "' And Ltrim(Rtrim(Stock.Batchno)) = '" & cBat.Trim & "'")
                                Rco = P_Db.RecordsAffected
                                If Val(Rco) = 0 Then
                                    CQty = 0
                                    P_Db1.Execute("INSERT Into Stock In '" & P_Tdb & "' Select Top 1 " & "'" & Val(CQty) & "' As Quantity," & P_StockFld & " From Stock Where Val(Pno1) = '" & CId & "' And Ltrim(Rtrim(Batchno)) = '" & cBat.Trim & "'")
                                End If
                            End If
                            rse.MoveNext()
                        Loop
                    End If
                    If Not rse Is Nothing Then rse.Close()
                    ' Return totals are rebuilt only in the filtered case, using the same
                    ' half-unit rounding as the sale.
                    If P_Rtx > 0 Then
                        Cn = "SELECT Count(" & ReturnDetailTable & ".pno1) AS Nitem, Sum(" & ReturnDetailTable & ".quantity * " & ReturnDetailTable & ".rate1) AS Total, Sum(" & ReturnDetailTable & ".taxamount) AS Tax, Sum(" & ReturnDetailTable & ".discount) AS Dis FROM " & ReturnDetailTable & " Where Ltrim(Rtrim(" & ReturnDetailTable & ".Creditno)) = '" & vsale.Trim & "' And Ltrim(Rtrim(" & ReturnDetailTable & ".Taxtype)) In (" & P_TaxPlan & ")"
                        rse.Open(Cn, con1, ADODB.CursorTypeEnum.adOpenStatic)
                        recCount = rse.RecordCount
                        If recCount > 0 Then
                            If Not IsDBNull(rse.Fields("Nitem").Value) Then
                                If rse.Fields("Nitem").Value.ToString <> "" Then
                                    NITEM = rse.Fields("Nitem").Value
                                Else
                                    NITEM = 0
                                End If
                            Else
                                NITEM = 0
                            End If
                            If Not IsDBNull(rse.Fields("Total").Value) Then
                                If rse.Fields("Total").Value.ToString <> "" Then
                                    Alamt = Format(Val(rse.Fields("Total").Value.ToString), "########0.00")
                                Else
                                    Alamt = 0
                                End If
                            Else
                                Alamt = 0
                            End If
                            If Not IsDBNull(rse.Fields("Tax").Value) Then
                                If rse.Fields("Tax").Value.ToString <> "" Then
                                    CPTAX = Format(Val(rse.Fields("Tax").Value.ToString), "########0.00")
                                Else
                                    CPTAX = 0
                                End If
                            Else
                                CPTAX = 0
                            End If
                            If Not IsDBNull(rse.Fields("Dis").Value) Then
                                If rse.Fields("Dis").Value.ToString <> "" Then
                                    CDIS = Format(Val(rse.Fields("Dis").Value.ToString), "########0.00")
                                Else
                                    CDIS = 0
                                End If
                            Else
                                CDIS = 0
                            End If
                            NT = Val(Alamt) + Val(CPTAX) - Val(CDIS)
                            CGross = Fix(Val(NT))
                            CGross += 0.5
                            If Val(CGross) > Val(NT) Then
                                CGross -= 0.5
                            ElseIf Val(CGross) < Val(NT) Then
                                CGross += 0.5
                            End If
                            CRoundOff = Val(CGross) - Val(NT)
                            CRoundOff = Format(Val(CRoundOff), "########0.00")
                            ' The return's gross is stored negated as freight, which carries the
                            ' credit on the transfer-out header.
                            Frt = -(Val(CGross))

                            ' The header gross is recomputed net of the return. For example, a
                            ' sale net of 250.40 with a return gross of 40.00 gives 210.40, which
                            ' rounds to 210.00 with RoundOff -0.40. Totaltotal, Totaltax and
                            ' Totdisc still hold this sale's values from the filtered block above.
                            ValTotal = Val(Totaltotal) + Val(Totaltax) - Val(Totdisc) - Val(CGross)
                            Gross = Fix(Val(ValTotal))
                            Gross += 0.5
                            If Val(Gross) > Val(ValTotal) Then
                                Gross -= 0.5
                            ElseIf Val(Gross) < Val(ValTotal) Then
                                Gross += 0.5
                            End If
                            RoundOff = Val(Gross) - Val(ValTotal)
                            RoundOff = Format(Val(RoundOff), "########0.00")

                            P_Db.Execute("UPDATE " & ToutTable & " SET " & ToutTable & ".Cnoofitem = " & Val(NITEM) & ", " & ToutTable & ".Camount =" & Val(Alamt) & ", " & ToutTable & ".Cprodtax = " & Val(CPTAX) & ", " & ToutTable & ".Cproddiscount = " & Val(CDIS) & ", " & ToutTable & ".frieght = " & Val(Frt) & ", " & ToutTable & ".Croundedoff = " & Val(CRoundOff) & ", " & ToutTable & ".Cgross = " & Val(CGross) & ", " & ToutTable & ".roundedoff = " & Val(RoundOff) & ", " & ToutTable & ".gross = " & Val(Gross) & " Where Ltrim(Rtrim(" & ToutTable & ".Invno)) = '" & LRN.Trim & "'")
                        End If
                        If Not rse Is Nothing Then rse.Close()
                    End If
                End If
                ' N counts only the sales actually copied, and the next copied sale receives the
                ' following number.
                N = N + 1
                LRN = (Val(LRN) + 1)
                FldSameStr7 = "'" & LRN & "'" & " As " & "Invno"
                FldSameStr8 = "'" & LRN & "'" & " As " & "Creditno"
            End If
            If Val(RecI) > 0 Then
                If cTstr.Trim <> "" Then
                    TType = "Transferout"
                    ToutTable = "Transferoutdetail"
                    ToutRetTable = "toutreturndetail"
                    P_Db.Execute("UPDATE (" & TType & " INNER JOIN " & ToutTable & " ON " & TType & ".Invno = " & ToutTable & ".Invno) INNER JOIN stock ON (" & ToutTable & ".batchno = stock.batchno) AND (" & ToutTable & ".pno1 = stock.pno1) SET stock.quantity = (Stock.quantity + " & ToutTable & ".Quantity + " & ToutTable & ".freequantity + " & ToutTable & ".repqty) Where " & TType & ".Invno In (" & cTstr & ")")
                    If P_Ret Then
                        P_Db.Execute("UPDATE (" & TType & " INNER JOIN " & ToutRetTable & " ON " & TType & ".Invno = " & ToutRetTable & ".creditno) INNER JOIN stock ON (" & ToutRetTable & ".batchno = stock.batchno) AND (" & ToutRetTable & ".pno1 = stock.pno1) SET stock.quantity = (Stock.quantity - " & ToutRetTable & ".quantity - " & ToutRetTable & ".quantityfree) Where " & TType & ".Invno In (" & cTstr & ")")
                    End If
                    P_Db.Execute("Delete * From " & TType & " Where Ltrim(Rtrim(Invno)) In (" & cTstr & ")")
                    P_Db.Execute("Delete * From " & ToutTable & " Where Ltrim(Rtrim(Invno)) In (" & cTstr & ")")
                    If P_Ret Then
                        P_Db.Execute("Delete * From " & ToutRetTable & " Where Ltrim(Rtrim(Creditno)) In (" & cTstr & ")")
                    End If
                End If
                If Not rsSaleItem Is Nothing Then rsSaleItem.Close()
                Exit Function
            End If
            ' Sales skipped because their number already existed still move the cursor forward
            ' here.
            rsSaleItem.MoveNext()
        Loop
        rsSaleItem.Close()
        ' The count of copied sales is the function's result; the assignments that follow only
        ' clear the locals.
        Sk_ImportSaleToTout = N
        RecI = Nothing
        ToutRetTable = Nothing
        ToutTable = Nothing
        TType = Nothing
        N = Nothing
        Frt = Nothing
        CRoundOff = Nothing
        CGross = Nothing
        NT = Nothing
        CDIS = Nothing
        CPTAX = Nothing
        Alamt = Nothing
        NITEM = Nothing
        Sn = Nothing
        RoundOff = Nothing
        Gross = Nothing
        ValTotal = Nothing
        Totdisc = Nothing
        Totaltax = Nothing
        Totaltotal = Nothing
        NoItem = Nothing
        I = Nothing
        Rco = Nothing
        CQty = Nothing
        cBat = Nothing
        CId = Nothing
        CNITEM = Nothing
        cTstr = Nothing
        MRP = Nothing
        pno = Nothing
        Reco = Nothing
        vsale = Nothing
        Lrcn = Nothing
        recCount = Nothing
        FldSameStr2 = Nothing
        Sname = Nothing
        FldSameStr8 = Nothing
        FldSameStr7 = Nothing
        Scm = Nothing
        LRN = Nothing
        FldStr = Nothing
        FldSameStr5 = Nothing
        FieldStr = Nothing
        ToutDetailTable = Nothing
        ReturnDetailTable = Nothing
        DetailTable = Nothing
        MainTable = Nothing
        rsSale = Nothing
        rse = Nothing
        rsSaleItem = Nothing
        rsParty = Nothing
        tname = Nothing
        PbMax = Nothing
        PbValue = Nothing
        Cn = Nothing
        Exit Function
err_Renamed:
        Resume Next
    End Function

    ''' <summary>
    ''' Apostrophes are doubled so the value can sit inside a single-quoted SQL literal; O'Neil
    ''' becomes O''Neil.
    ''' </summary>
    Private Function QuoteText(ByVal Value As Object) As String
        Return Replace(CStr(Value), "'", "''")
    End Function


End Module
