' Copies stock-transfer-in documents for a date range from one database into the purchase tables
' of another, then adjusts stock and totals. Each selected master row from Transferin is read
' through con1 and given the next free purchase number (TinSno). Its header, its detail lines and,
' when P_Ret is set, its return lines are copied column by column into Purchase, Purchasedetail
' and Purreturndetail on Con. Stock quantities are then adjusted per product and batch, and the
' purchase header totals are recomputed and rounded. When P_Rtx is positive, every source query is
' narrowed to lines whose trimmed tax value is in the caller's P_TaxPlan list. The number of
' purchases created is returned.
Imports ADODB
Partial Module Sk_ModImportData
    ''' <summary>
    ''' Returns ImpCount, the count of source masters turned into a new purchase. p_Dt1 and p_Dt2
    ''' are placed between # marks as Access date literals. P_TaxPlan is pasted as is inside "In
    ''' (...)", so it must already be a comma-separated list of quoted values. P_Tdb is the database
    ''' file named in the INSERT ... IN statements. P_StockFld is the column list that fills a new
    ''' Stock row after Quantity. P_Adj, P_AdjFld and P_Cancel are not read in this body.
    ''' </summary>
    Public Function Sk_ImportPurTinByMasterTax(ByRef P_Name As Object, ByRef p_Dt1 As Object, ByRef p_Dt2 As Object, ByRef P_Db As Microsoft.Office.Interop.Access.Dao.Database, ByRef P_Db1 As Microsoft.Office.Interop.Access.Dao.Database, ByRef Con As ADODB.Connection, ByRef con1 As ADODB.Connection, ByRef P_Tdb As Object, ByRef P_Adj As Boolean, ByRef P_AdjFld As Object, ByRef P_StockFld As Object, ByRef P_Ret As Boolean, ByRef P_Rtx As Object, ByRef P_TaxPlan As Object, Optional ByRef P_Cancel As Boolean = False) As Object
        ' The L2 handler only does Resume Next, so a failing statement is skipped and the import
        ' carries on with whatever state the variables hold.
        On Error GoTo L2
        ' Only compared with zero after each source row; when positive, the purchases built so far
        ' are reversed and the function exits early.
        Dim CancelFlag As Integer
        Dim ImpCount As Integer
        Dim Affected As Integer
        ' Comma-separated list of quoted purchase numbers created in this run, for example
        ' '121','122'. Only the reversal block uses it.
        Dim SnoList As String
        ' The purchase number given to the next imported document. It is kept as text because it
        ' is spliced into SQL literals, and it is advanced only after a document is actually
        ' imported.
        Dim TinSno As String
        Dim Sno1 As String
        Dim MstTable As String
        Dim DetTable As String
        Dim RetTable As String
        Dim Frieght As Double
        Dim RoundOff As Double
        Dim RoundedOff As Double
        Dim NewGross As Double
        Dim TotalProdDis As Double
        Dim TotalProdTax As Double
        Dim ProductAmount As Double
        Dim CNoItem As Integer
        Dim CrRecCount As Integer
        Dim Stat As String
        Dim RoundOffAmt As Double
        Dim NetGross As Double
        Dim TotalAmount As Double
        Dim ExciseAmt As Double
        Dim Disamt As Double
        Dim Prodtaxamt As Double
        Dim TransAmount As Double
        Dim NoItem As Integer
        Dim Qty As Double
        Dim Batchno As String
        Dim ProductSno As Integer
        Dim TaxCode As String
        Dim RecCount1 As Integer
        Dim X As Integer
        Dim ItmDetailFldList As String
        Dim ItmFldList As String
        Dim Taxable As String
        Dim ItemPno As Integer
        Dim RecCount2 As Integer
        Dim PCode As Integer
        Dim Rtrn As Integer
        Dim PPlan As String
        Dim Remark As String
        Dim RecCount As Integer
        Dim CrNoFld As String
        Dim SnoFld As String
        Dim MaxSno As Integer
        Dim Sno As String
        Dim PurTaxFldList As String
        Dim PurDetailFldList As String
        Dim PurFldList As String
        Dim RedAccount As String
        Dim ItemAccount As String
        Dim CardAccount As String
        Dim PurReturnDetailAccount As String
        Dim SaleDetailAccount As String
        Dim SaleAccount As String
        Dim Pur As New ADODB.Recordset
        Dim PurDetail As New ADODB.Recordset
        Dim ImportData As New ADODB.Recordset
        Dim ItmDetail As New ADODB.Recordset
        Dim Itm As New ADODB.Recordset
        Dim SqlStr As String
        Dim SqlStr1 As String
        Dim SqlStr2 As String
        Dim accst1 As String
        Dim RowCount As Integer
        Dim Cn As Integer
        ' Collects 'PURCHASE' plus the current TinSno for every source row, quoted and
        ' comma-separated, for the final delete from XXX.
        Dim Acc As String
        Dim Tinno As Integer
        Dim Taxes As String
        Dim TRXD As String
        ' The optional Object parameters may arrive as Nothing; turning them into empty strings
        ' lets the string concatenation below run without a null reference.
        If P_Name Is Nothing Then
            P_Name = ""
        End If
        If p_Dt1 Is Nothing Then
            p_Dt1 = ""
        End If
        If p_Dt2 Is Nothing Then
            p_Dt2 = ""
        End If
        If P_StockFld Is Nothing Then
            P_StockFld = ""
        End If
        If P_Rtx Is Nothing Then
            P_Rtx = ""
        End If
        If P_TaxPlan Is Nothing Then
            P_TaxPlan = ""
        End If
        '****************************************************************************************************
        '*********************************Tin to Purchase Entry**********************************************
        '****************************************************************************************************
        SaleAccount = "Transferin"
        ' Source tables (Transferin side) and target tables (Purchase side) are paired by
        ' position. The header goes to the header, the detail goes to the detail and the return
        ' detail goes to the return detail.
        SaleDetailAccount = "Transferindetail"
        PurReturnDetailAccount = "tinreturndetail"
        CardAccount = "Purchase"
        ItemAccount = "Purchasedetail"
        RedAccount = "Purreturndetail"
        ' Each list returned by Sk_TablesSameField for a pair of tables fills both the source and
        ' the target SELECT after the key column. The copy loops assign fields by index, so both
        ' SELECTs must list the same columns in the same order.
        PurFldList = Sk_TablesSameField(SaleAccount, CardAccount, Con, con1, "Sno")
        PurDetailFldList = Sk_TablesSameField(SaleDetailAccount, ItemAccount, Con, con1, "Sno")
        PurTaxFldList = Sk_TablesSameField(PurReturnDetailAccount, RedAccount, Con, con1, "Creditno")
        ' Sno1 is a local with no earlier assignment in this body, so the numbering comes from the
        ' Max query in the Else branch.
        If Val(Sno1) > 0 Then
            Sno = Sno1
        Else
            ' Val(Sno) makes the maximum numeric even though Sno is stored as text. A Null maximum
            ' (empty Purchase table) gives an empty string, which the next test turns into 0.
            Pur.Open("Select Max(Val(Sno)) As Sv From " & CardAccount & "", Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
            If (Pur.Fields("Sv").Value).ToString <> "" Then
                MaxSno = Pur.Fields("Sv").Value
            Else
                MaxSno = 0
            End If
            If Pur IsNot Nothing Then
                Pur.Close()
            End If
            ' The first number handed out is one above the current maximum, for example max 120
            ' gives TinSno 121.
            TinSno = Val(MaxSno) + 1
            Sno1 = TinSno
        End If
        ' These literal expressions stand in for the key column in the source SELECTs, so copied
        ' rows land under the new purchase number instead of the source number.
        SnoFld = "'" & TinSno & "' As Sno"
        CrNoFld = "'" & TinSno & "' As Creditno"

        ' The tax-filtered query returns distinct headers that have at least one detail line in
        ' the requested tax plans. Its Sno, Pcode and PPlan are the only columns the loop below
        ' reads from ImportData.
        If P_Rtx > 0 Then
            SqlStr = "Select Distinct " & SaleAccount & ".Sno As Sno," & SaleAccount & ".Pcode As Pcode," & SaleAccount & ".PPlan As PPlan From " & SaleAccount & " INNER JOIN " & SaleDetailAccount & " On " & SaleAccount & ".Sno = " & SaleDetailAccount & ".Sno Where " & SaleAccount & ".Sdate Between #" & p_Dt1 & "# And #" & p_Dt2 & "# And Ltrim(Rtrim(" & SaleDetailAccount & ".Taxper)) In (" & P_TaxPlan & ")"
            ImportData.Open(SqlStr, con1, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
        Else
            ' Without tax filtering every Transferin header dated within the range is taken, with
            ' no join to the detail table.
            SqlStr = "Select * From " & SaleAccount & " Where Sdate Between #" & p_Dt1 & "# And #" & p_Dt2 & "#"
            ImportData.Open(SqlStr, con1, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
        End If
        ' A static cursor is used so that RecordCount is known before the loop begins.
        RecCount = ImportData.RecordCount
        If RecCount > 0 Then
            RowCount = RecCount + 2
        End If
        Cn = 1
        Remark = "Date Wise Import From " & Format(pms.cdt1, "dd/MM/yy") & " To " & Format(pms.cdt2, "dd/MM/yy")
        Acc = ""
        ' Each iteration handles one source document. The purchase is built only when TinSno is
        ' not already taken, but the source rows are deleted afterwards in either case.
        Do While ImportData.EOF = False
            Sno = ImportData.Fields("Sno").Value
            PPlan = ImportData.Fields("PPlan").Value
            accst1 = "TRANSFERIN->PURCHASE: " & Sno & "->" & TinSno
            ' A no-op UPDATE is used as an existence probe. RecordsAffected reports whether a
            ' Purchase row with this TinSno already exists, without opening a recordset.
            P_Db.Execute("Update " & CardAccount & " Set Sno = Sno Where Ltrim(Rtrim(Sno)) = '" & TinSno.Trim & "'")
            Rtrn = P_Db.RecordsAffected
            ' Zero affected rows means the number is free, so the document is imported under
            ' TinSno. Otherwise the import work is skipped and the same TinSno is tried on the
            ' next source row.
            If Rtrn = 0 Then
                PCode = ImportData.Fields("Pcode").Value
                ' The party code is passed to Sk_CheckExportParty, together with both databases,
                ' both connections and P_Tdb, before any rows are copied.
                If Val(PCode) > 0 Then
                    Call Sk_CheckExportParty(PCode, P_Db, P_Db1, Con, con1, P_Tdb)
                End If
                ' This first detail pass only collects product numbers and tax values for the
                ' Sk_CheckExport calls. The tax-filtered form reads just Pno1 and Taxper for the
                ' matching lines.
                If P_Rtx > 0 Then
                    SqlStr1 = "Select " & SaleDetailAccount & ".Pno1 As Pno1," & SaleDetailAccount & ".Taxper As Taxper From " & SaleAccount & " INNER JOIN " & SaleDetailAccount & " On " & SaleAccount & ".Sno = " & SaleDetailAccount & ".Sno Where Ltrim(Rtrim(" & SaleAccount & ".Sno)) = '" & Sk_SqlText(Sno.Trim) & "' And Ltrim(Rtrim(" & SaleDetailAccount & ".Taxper)) In (" & P_TaxPlan & ")"
                    PurDetail.Open(SqlStr1, con1, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
                Else
                    SqlStr1 = "Select " & SaleDetailAccount & ".* From " & SaleAccount & " INNER JOIN " & SaleDetailAccount & " On " & SaleAccount & ".Sno = " & SaleDetailAccount & ".Sno Where Ltrim(Rtrim(" & SaleAccount & ".Sno)) = '" & Sk_SqlText(Sno.Trim) & "'"
                    PurDetail.Open(SqlStr1, con1, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
                End If
                ' A product number of zero or below, and a blank tax value, are not passed on.
                ' Every other detail line calls the product check and the tax-plan check in turn.
                RecCount2 = PurDetail.RecordCount
                If RecCount2 > 0 Then
                    Do While PurDetail.EOF = False
                        ItemPno = PurDetail.Fields("Pno1").Value
                        Taxable = PurDetail.Fields("Taxper").Value
                        If Val(ItemPno) > 0 Then
                            Call Sk_CheckExportProduct(ItemPno, P_Db, P_Db1, Con, con1, P_Tdb)
                        End If
                        If (Taxable.Trim) <> "" Then
                            Call Sk_CheckExportTaxPlan(Taxable, P_Db, P_Db1, Con, con1, P_Tdb)
                        End If
                        PurDetail.MoveNext()
                    Loop
                End If
                ' PurDetail is closed so that the same Recordset object can be reopened with the
                ' grouped quantity query further down.
                If PurDetail IsNot Nothing Then
                    PurDetail.Close()
                End If
                ' Tax-filtered path: the header is copied whole, the detail is copied only for the
                ' listed tax plans, and then every Purchasedetail line under TinSno is
                ' recalculated.
                If P_Rtx > 0 Then
                    ItmDetail = New ADODB.Recordset
                    Itm = New ADODB.Recordset
                    ' The source SELECT yields the new number followed by the shared header
                    ' columns. The target SELECT opens the matching columns of Purchase with SNO
                    ' first, so index 0 in both is the key.
                    ItmFldList = " Select " + SnoFld + "," + PurFldList + " From " + SaleAccount + " Where Ltrim(Rtrim(Sno)) = " + "'" + Sk_SqlText(Sno.Trim) + "'"
                    ItmDetailFldList = " Select SNO," + PurFldList + " From " + CardAccount + " Where Ltrim(Rtrim(Sno)) = " + "'" + Sk_SqlText(Sno.Trim) + "'"
                    ' The target opens with pessimistic locking on Con so that AddNew and Update
                    ' can write through it. Its WHERE clause only shapes the recordset; new rows
                    ' are appended whatever it returns.
                    ItmDetail.Open(ItmFldList, con1, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
                    Itm.Open(ItmDetailFldList, Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockPessimistic)
                    If ItmDetail.RecordCount > 0 Then
                        Do While Not ItmDetail.EOF
                            ' Fields are assigned by position, so a difference in column order
                            ' between the two field lists would put values into the wrong columns.
                            Itm.AddNew()
                            For X = 0 To ItmDetail.Fields.Count - 1
                                Itm.Fields(X).Value = ItmDetail.Fields(X).Value
                            Next

                            Itm.Update()
                            ItmDetail.MoveNext()
                        Loop
                    End If
                    If ItmDetail IsNot Nothing Then
                        ItmDetail.Close()
                    End If
                    If Itm IsNot Nothing Then
                        Itm.Close()
                    End If

                    ' The detail copy repeats the header pattern with PurDetailFldList, adding
                    ' only the source lines whose trimmed Taxper is in P_TaxPlan.
                    ItmDetail = New ADODB.Recordset
                    Itm = New ADODB.Recordset
                    ItmFldList = " Select " + SnoFld + "," + PurDetailFldList + " From " + SaleDetailAccount + " Where Ltrim(Rtrim(Sno)) = " + "'" + Sk_SqlText(Sno.Trim) + "' And Ltrim(Rtrim(Taxper)) In (" & P_TaxPlan & ")"
                    ItmDetailFldList = " Select SNO," + PurDetailFldList + " From " + ItemAccount + " Where Ltrim(Rtrim(Sno)) = " + "'" + Sk_SqlText(Sno.Trim) + "'"
                    ItmDetail.Open(ItmFldList, con1, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
                    Itm.Open(ItmDetailFldList, Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockPessimistic)
                    If ItmDetail.RecordCount > 0 Then
                        Do While Not ItmDetail.EOF
                            Itm.AddNew()
                            For X = 0 To ItmDetail.Fields.Count - 1
                                Itm.Fields(X).Value = ItmDetail.Fields(X).Value
                            Next
                            Itm.Update()
                            ItmDetail.MoveNext()
                        Loop
                    End If
                    If ItmDetail IsNot Nothing Then
                        ItmDetail.Close()
                    End If
                    If Itm IsNot Nothing Then
                        Itm.Close()
                    End If

                    ' Reopens the freshly copied lines under TinSno. For each line, the tax code
                    ' comes from jkGetProductTax_ADODB for its pno1 with "P", and
                    ' jkPurchaseReCal_ADODB is called on the open row with that code and the
                    ' header's PPlan.
                    ItmDetail = New ADODB.Recordset
                    SqlStr2 = "Select * From " & ItemAccount & " Where Ltrim(Rtrim(Sno)) = '" & TinSno.Trim & "'"
                    ItmDetail.Open(SqlStr2, Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockPessimistic)
                    RecCount1 = ItmDetail.RecordCount
                    If RecCount1 > 0 Then
                        ItmDetail.MoveFirst()
                        Do While ItmDetail.EOF = False
                            Tinno = ItmDetail.Fields("pno1").Value
                            Taxes = "P"
                            TaxCode = jkGetProductTax_ADODB(Con, Tinno, Taxes)
                            Taxes = TaxCode
                            TRXD = PPlan
                            Call jkPurchaseReCal_ADODB(ItmDetail, Taxes, TRXD)
                            ItmDetail.MoveNext()
                        Loop
                    End If
                    ' The recordset is replaced with a new object rather than closed here.
                    ItmDetail = New ADODB.Recordset
                Else
                    ' Unfiltered path: header and all detail lines are copied. The recalculation
                    ' pass that follows then picks only the copied lines whose Taxper is in
                    ' P_TaxPlan.
                    ItmDetail = New ADODB.Recordset
                    Itm = New ADODB.Recordset
                    ItmFldList = " Select " + SnoFld + "," + PurFldList + " From " + SaleAccount + " Where Ltrim(Rtrim(Sno)) = " + "'" + Sk_SqlText(Sno.Trim) + "'"
                    ItmDetailFldList = " Select SNO," + PurFldList + " From " + CardAccount + " Where Ltrim(Rtrim(Sno)) = " + "'" + Sk_SqlText(Sno.Trim) + "'"
                    ItmDetail.Open(ItmFldList, con1, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
                    Itm.Open(ItmDetailFldList, Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockPessimistic)
                    If ItmDetail.RecordCount > 0 Then
                        Do While Not ItmDetail.EOF
                            Itm.AddNew()
                            For X = 0 To ItmDetail.Fields.Count - 1
                                Itm.Fields(X).Value = ItmDetail.Fields(X).Value
                            Next
                            Itm.Update()
                            ItmDetail.MoveNext()
                        Loop
                    End If
                    If ItmDetail IsNot Nothing Then
                        ItmDetail.Close()
                    End If
                    If Itm IsNot Nothing Then
                        Itm.Close()
                    End If

                    ItmDetail = New ADODB.Recordset
                    Itm = New ADODB.Recordset
                    ' LTrim(RTrim()) gives the same trimmed key as Sno.Trim used in the other
                    ' copies.
                    ItmFldList = " Select " + SnoFld + "," + PurDetailFldList + " From " + SaleDetailAccount + " Where Ltrim(Rtrim(Sno)) = '" + Sk_SqlText(LTrim(RTrim(Sno))) + "'"
                    ItmDetailFldList = " Select SNO," + PurDetailFldList + " From " + ItemAccount + " Where Ltrim(Rtrim(Sno)) = '" + Sk_SqlText(LTrim(RTrim(Sno))) + "'"
                    ItmDetail.Open(ItmFldList, con1, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
                    Itm.Open(ItmDetailFldList, Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockPessimistic)
                    If ItmDetail.RecordCount > 0 Then
                        Do While Not ItmDetail.EOF
                            Itm.AddNew()
                            For X = 0 To ItmDetail.Fields.Count - 1
                                Itm.Fields(X).Value = ItmDetail.Fields(X).Value
                            Next
                            Itm.Update()
                            ItmDetail.MoveNext()
                        Loop
                    End If
                    If ItmDetail IsNot Nothing Then
                        ItmDetail.Close()
                    End If
                    If Itm IsNot Nothing Then
                        Itm.Close()
                    End If

                    ItmDetail = New ADODB.Recordset
                    ' Same per-line recalculation as in the filtered path, restricted here to
                    ' Purchasedetail rows of TinSno whose trimmed Taxper is in P_TaxPlan.
                    SqlStr2 = "Select * From " & ItemAccount & " Where Ltrim(Rtrim(Sno)) = '" & TinSno.Trim & "' And Ltrim(Rtrim(Taxper)) In (" & P_TaxPlan & ")"
                    ItmDetail.Open(SqlStr2, Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockPessimistic)
                    RecCount1 = ItmDetail.RecordCount
                    If RecCount1 > 0 Then
                        ItmDetail.MoveFirst()
                        Do While ItmDetail.EOF = False
                            Tinno = ItmDetail.Fields("pno1").Value
                            Taxes = "P"
                            TaxCode = jkGetProductTax_ADODB(Con, Tinno, Taxes)
                            Taxes = TaxCode
                            TRXD = PPlan
                            Call jkPurchaseReCal_ADODB(ItmDetail, Taxes, TRXD)
                            ItmDetail.MoveNext()
                        Loop
                    End If
                    ItmDetail = New ADODB.Recordset
                End If

                ' Only numbers actually used for a new purchase are added, quoted so the list can
                ' go straight into an SQL IN clause.
                If SnoList = "" Then
                    SnoList = "'" & TinSno & "'"
                Else
                    SnoList = SnoList & ",'" & TinSno & "'"
                End If

                ' Quantities are summed per product and batch, billed plus free plus replacement,
                ' so each stock row is touched once per document. For example, two lines of one
                ' batch with 10+2+0 and 5+0+1 give 18.
                If P_Rtx > 0 Then
                    SqlStr2 = "Select " & SaleDetailAccount & ".Pno1 As Pno1 ," & SaleDetailAccount & ".Batchno As Batchno,Sum(" & SaleDetailAccount & ".Qtybilled + " & SaleDetailAccount & ".qtyfree + " & SaleDetailAccount & ".qtyrepl) As Qty From " & SaleDetailAccount & " Where Ltrim(Rtrim(" & SaleDetailAccount & ".Sno)) = '" & Sk_SqlText(Sno.Trim) & "' And Ltrim(Rtrim(" & SaleDetailAccount & ".Taxper)) In (" & P_TaxPlan & ") Group By " & SaleDetailAccount & ".Pno1," & SaleDetailAccount & ".Batchno"
                    PurDetail.Open(SqlStr2, con1, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
                Else
                    SqlStr2 = "Select " & SaleDetailAccount & ".Pno1 As Pno1 ," & SaleDetailAccount & ".Batchno As Batchno,Sum(" & SaleDetailAccount & ".Qtybilled + " & SaleDetailAccount & ".qtyfree + " & SaleDetailAccount & ".qtyrepl) As Qty From " & SaleDetailAccount & " Where Ltrim(Rtrim(" & SaleDetailAccount & ".Sno)) = '" & Sk_SqlText(Sno.Trim) & "' Group By " & SaleDetailAccount & ".Pno1," & SaleDetailAccount & ".Batchno"
                    PurDetail.Open(SqlStr2, con1, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
                End If
                RecCount = PurDetail.RecordCount
                If RecCount > 0 Then
                    Do While PurDetail.EOF = False
                        ' Null or empty values become 0 or "", so a line without a product, batch
                        ' or quantity still produces a valid UPDATE.
                        If IsDBNull(PurDetail.Fields("Pno1").Value) = False Then
                            If (PurDetail.Fields("Pno1").Value).ToString <> "" Then
                                ProductSno = PurDetail.Fields("Pno1").Value
                            Else
                                ProductSno = 0
                            End If
                        Else
                            ProductSno = 0
                        End If
                        If IsDBNull(PurDetail.Fields("Batchno").Value) = False Then
                            If (PurDetail.Fields("Batchno").Value).ToString <> "" Then
                                Batchno = PurDetail.Fields("Batchno").Value
                            Else
                                Batchno = ""
                            End If
                        Else
                            Batchno = ""
                        End If
                        If IsDBNull(PurDetail.Fields("Qty").Value) = False Then
                            If (PurDetail.Fields("Qty").Value).ToString <> "" Then
                                Qty = PurDetail.Fields("Qty").Value
                            Else
                                Qty = 0
                            End If
                        Else
                            Qty = 0
                        End If
                        ' Adds the received quantity to the matching Stock row on Con. Pno1 is
                        ' compared through Val, and the batch is compared after trimming. The
                        ' Affected output tells whether such a row existed.
                        Con.Execute("UPDATE Stock SET Stock.Quantity = (Stock.Quantity + " & Val(Qty) & " ) Where Val(Stock.Pno1) = '" & ProductSno & "' And Ltrim(Rtrim(Stock.Batchno)) = '" & Sk_SqlText(Batchno.Trim) & "'", Affected)
                        If Val(Affected) = 0 Then
                            ' When no stock row matched, a new one is written into the P_Tdb file.
                            ' Top 1 takes a row for that product and batch from con1's Stock
                            ' table, with Quantity replaced by the received amount and the
                            ' remaining columns taken from P_StockFld.
                            con1.Execute("INSERT Into Stock In '" & P_Tdb & "' Select Top 1 '" & Val(Qty) & "' As Quantity," & P_StockFld & " From Stock Where Val(Pno1) = '" & ProductSno & "' And Ltrim(Rtrim(Batchno)) = '" & Sk_SqlText(Batchno.Trim) & "'")
                        End If
                        PurDetail.MoveNext()
                    Loop
                End If
                If PurDetail IsNot Nothing Then
                    PurDetail.Close()
                End If

                ' Both branches rebuild the same header totals from all Purchasedetail lines now
                ' under TinSno. They differ only in how PurDetail is closed.
                If P_Rtx > 0 Then
                    'Purchase Detail
                    SqlStr2 = "Select count(" & ItemAccount & ".Pno1) As Nitem ,Sum(" & ItemAccount & ".Qtybilled * " & ItemAccount & ".Purchaserate) As Total,Sum(" + ItemAccount + ".Tax) As Tax,Sum(" & ItemAccount & ".discountAmount) As dis,Sum(" & ItemAccount & ".ExciseCstAmt) As Excise From " & ItemAccount & " Where Ltrim(Rtrim(" & ItemAccount & ".Sno)) = '" & TinSno.Trim & "'"
                    ' The aggregate query returns one row even when there are no lines; its sums
                    ' are then Null and fall through to 0 below.
                    PurDetail.Open(SqlStr2, Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
                    If IsDBNull(PurDetail.Fields("Nitem").Value) = False Then
                        If (PurDetail.Fields("Nitem").Value).ToString <> "" Then
                            NoItem = PurDetail.Fields("Nitem").Value
                        Else
                            NoItem = 0
                        End If
                    Else
                        NoItem = 0
                    End If
                    If IsDBNull(PurDetail.Fields("Total").Value) = False Then
                        If (PurDetail.Fields("Total").Value).ToString <> "" Then
                            ' Format rounds to two decimals as text and the assignment converts it
                            ' back to Double, so 1234.567 is stored as 1234.57.
                            TransAmount = Format(Val((PurDetail.Fields("Total").Value).ToString), "########0.00")
                        Else
                            TransAmount = 0
                        End If
                    Else
                        TransAmount = 0
                    End If
                    If IsDBNull(PurDetail.Fields("Tax").Value) = False Then
                        If (PurDetail.Fields("Tax").Value).ToString <> "" Then
                            Prodtaxamt = Format(Val((PurDetail.Fields("Tax").Value).ToString), "########0.00")
                        Else
                            Prodtaxamt = 0
                        End If
                    Else
                        Prodtaxamt = 0
                    End If
                    If IsDBNull(PurDetail.Fields("Dis").Value) = False Then
                        If (PurDetail.Fields("Dis").Value).ToString <> "" Then
                            Disamt = Format(Val((PurDetail.Fields("Dis").Value).ToString), "########0.00")
                        Else
                            Disamt = 0
                        End If
                    Else
                        Disamt = 0
                    End If
                    If IsDBNull(PurDetail.Fields("Excise").Value) = False Then
                        If (PurDetail.Fields("Excise").Value).ToString <> "" Then
                            ExciseAmt = Format(Val((PurDetail.Fields("Excise").Value).ToString), "########0.00")
                        Else
                            ExciseAmt = 0
                        End If
                    Else
                        ExciseAmt = 0
                    End If
                    ' The invoice amount before rounding is line value plus excise plus line tax
                    ' minus line discount.
                    TotalAmount = Val(TransAmount) + Val(ExciseAmt) + Val(Prodtaxamt) - Val(Disamt)
                    ' Rounds to a whole amount, keeping exact halves. For 1234.30, Fix gives 1234,
                    ' and 1234.5 is above the total, so the result is 1234. For 1234.70, 1234.5 is
                    ' below, so it becomes 1235. For 1234.50 the value stays 1234.5.
                    NetGross = Fix(Val(TotalAmount))
                    NetGross = NetGross + 0.5
                    If Val(NetGross) > Val(TotalAmount) Then
                        NetGross = NetGross - 0.5
                    ElseIf Val(NetGross) < Val(TotalAmount) Then
                        NetGross = NetGross + 0.5
                    End If
                    PurDetail.Close()

                    ' The round-off is the signed gap between the rounded and the raw amount, for
                    ' example 1235 - 1234.70 = 0.30, or 1234 - 1234.30 = -0.30.
                    RoundOffAmt = Val(NetGross) - Val(TotalAmount)
                    RoundOffAmt = Format(Val(RoundOffAmt), "########0.00")
                    ' The header row for TinSno gets the item count and totals. Paid, the cash
                    ' discount fields and frieght are reset to 0, and gross and Invamt both get
                    ' the rounded amount.
                    Con.Execute("UPDATE " & CardAccount & " SET " & CardAccount & ".noitem = " & Val(NoItem) & ", " & CardAccount & ".total =" & Val(TransAmount) & ", " & CardAccount & ".prodtax = " & Val(Prodtaxamt) & ", " & CardAccount & ".proddis = " & Val(Disamt) & ", " & CardAccount & ".Paid = 0, " & CardAccount & ".cashdiscounton = 0, " & CardAccount & ".cashdiscountper = 0, " & CardAccount & ".cashdiscountamount = 0, " & CardAccount & ".frieght = 0, " & CardAccount & ".ExciseAmt = " & Val(ExciseAmt) & ", " & CardAccount & ".roundedoff = " & Val(RoundOffAmt) & ", " & CardAccount & ".gross = " & Val(NetGross) & " , " & CardAccount & ".Invamt = " & Val(NetGross) & " Where Ltrim(Rtrim(" & CardAccount & ".Sno)) = '" & TinSno.Trim & "'")
                Else
                    'Purchase Detail
                    SqlStr2 = "Select count(" & ItemAccount & ".Pno1) As Nitem ,Sum(" & ItemAccount & ".Qtybilled * " & ItemAccount & ".Purchaserate) As Total,Sum(" + ItemAccount + ".Tax) As Tax,Sum(" & ItemAccount & ".discountAmount) As dis,Sum(" & ItemAccount & ".ExciseCstAmt) As Excise From " & ItemAccount & " Where Ltrim(Rtrim(" & ItemAccount & ".Sno)) = '" & TinSno.Trim & "'"
                    ' Same aggregation as the filtered branch. Here PurDetail is closed only when
                    ' it is not Nothing.
                    PurDetail.Open(SqlStr2, Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
                    If IsDBNull(PurDetail.Fields("Nitem").Value) = False Then
                        If (PurDetail.Fields("Nitem").Value).ToString <> "" Then
                            NoItem = PurDetail.Fields("Nitem").Value
                        Else
                            NoItem = 0
                        End If
                    Else
                        NoItem = 0
                    End If
                    If IsDBNull(PurDetail.Fields("Total").Value) = False Then
                        If (PurDetail.Fields("Total").Value).ToString <> "" Then
                            TransAmount = Format(Val((PurDetail.Fields("Total").Value).ToString), "########0.00")
                        Else
                            TransAmount = 0
                        End If
                    Else
                        TransAmount = 0
                    End If
                    If IsDBNull(PurDetail.Fields("Tax").Value) = False Then
                        If (PurDetail.Fields("Tax").Value).ToString <> "" Then
                            Prodtaxamt = Format(Val((PurDetail.Fields("Tax").Value).ToString), "########0.00")
                        Else
                            Prodtaxamt = 0
                        End If
                    Else
                        Prodtaxamt = 0
                    End If
                    If IsDBNull(PurDetail.Fields("Dis").Value) = False Then
                        If (PurDetail.Fields("Dis").Value).ToString <> "" Then
                            Disamt = Format(Val((PurDetail.Fields("Dis").Value).ToString), "########0.00")
                        Else
                            Disamt = 0
                        End If
                    Else
                        Disamt = 0
                    End If
                    If IsDBNull(PurDetail.Fields("Excise").Value) = False Then
                        If (PurDetail.Fields("Excise").Value).ToString <> "" Then
                            ExciseAmt = Format(Val((PurDetail.Fields("Excise").Value).ToString), "########0.00")
                        Else
                            ExciseAmt = 0
                        End If
                    Else
                        ExciseAmt = 0
                    End If
                    ' Same total and half-unit rounding as above, worked the same way.
                    TotalAmount = Val(TransAmount) + Val(ExciseAmt) + Val(Prodtaxamt) - Val(Disamt)
                    NetGross = Fix(Val(TotalAmount))
                    NetGross = NetGross + 0.5
                    If Val(NetGross) > Val(TotalAmount) Then
                        NetGross = NetGross - 0.5
                    ElseIf Val(NetGross) < Val(TotalAmount) Then
                        NetGross = NetGross + 0.5
                    End If
                    If PurDetail IsNot Nothing Then
                        PurDetail.Close()
                    End If
                    RoundOffAmt = Val(NetGross) - Val(TotalAmount)
                    RoundOffAmt = Format(Val(RoundOffAmt), "########0.00")
                    ' Same header update as the filtered branch, keyed on the trimmed Sno of
                    ' Purchase.
                    Con.Execute("UPDATE " & CardAccount & " SET " & CardAccount & ".noitem = " & Val(NoItem) & ", " & CardAccount & ".total =" & Val(TransAmount) & ", " & CardAccount & ".prodtax = " & Val(Prodtaxamt) & ", " & CardAccount & ".proddis = " & Val(Disamt) & ", " & CardAccount & ".Paid = 0, " & CardAccount & ".cashdiscounton = 0, " & CardAccount & ".cashdiscountper = 0, " & CardAccount & ".cashdiscountamount = 0, " & CardAccount & ".frieght = 0, " & CardAccount & ".ExciseAmt = " & Val(ExciseAmt) & ", " & CardAccount & ".roundedoff = " & Val(RoundOffAmt) & ", " & CardAccount & ".gross = " & Val(NetGross) & " , " & CardAccount & ".Invamt = " & Val(NetGross) & " Where Ltrim(Rtrim(" & CardAccount & ".Sno)) = '" & TinSno.Trim & "'")
                End If

                ' Return lines are handled only when P_Ret is set. They are matched to the source
                ' document through Creditno, which holds the source Sno.
                If P_Ret Then
                    If P_Rtx > 0 Then
                        ItmDetail = New ADODB.Recordset
                        Itm = New ADODB.Recordset
                        ' The copy reuses the header pattern with CrNoFld, so each copied return
                        ' line gets TinSno as its Creditno. The tax filter applies to Taxtype here
                        ' instead of Taxper.
                        ItmFldList = " Select " + CrNoFld + "," + PurTaxFldList + " From [" + PurReturnDetailAccount + "] Where Ltrim(Rtrim(Creditno)) = " + "'" + Sk_SqlText(Sno.Trim) + "' And Ltrim(Rtrim(Taxtype)) In (" & P_TaxPlan & ")"
                        ItmDetailFldList = " Select Creditno," + PurTaxFldList + " From [" + RedAccount + "] Where Ltrim(Rtrim(Creditno)) = " + "'" + Sk_SqlText(Sno.Trim) + "'"
                        ItmDetail.Open(ItmFldList, con1, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
                        Itm.Open(ItmDetailFldList, Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockPessimistic)
                        If ItmDetail.RecordCount > 0 Then
                            Do While Not ItmDetail.EOF
                                Itm.AddNew()
                                For X = 0 To ItmDetail.Fields.Count - 1
                                    Itm.Fields(X).Value = ItmDetail.Fields(X).Value
                                Next
                                ' UpdateBatch with adAffectCurrent writes only the row just added
                                ' before moving to the next source line.
                                Itm.UpdateBatch(AffectEnum.adAffectCurrent)
                                ItmDetail.MoveNext()
                            Loop
                        End If
                        If ItmDetail IsNot Nothing Then
                            ItmDetail.Close()
                        End If
                        If Itm IsNot Nothing Then
                            Itm.Close()
                        End If

                        ' Every Purreturndetail line now under TinSno with a listed Taxtype is
                        ' recalculated the same way as the purchase detail, using the product's
                        ' "P" tax code and PPlan.
                        ItmDetail = New ADODB.Recordset
                        SqlStr2 = "Select " & RedAccount & ".* From [" & RedAccount & "] Where Ltrim(Rtrim(Creditno)) = '" & TinSno.Trim & "' And Ltrim(Rtrim(Taxtype)) In (" & P_TaxPlan & ")"
                        ItmDetail.Open(SqlStr2, Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockPessimistic)
                        RecCount1 = ItmDetail.RecordCount
                        If RecCount1 > 0 Then
                            ItmDetail.MoveFirst()
                            Do While ItmDetail.EOF = False
                                Tinno = ItmDetail.Fields("pno1").Value
                                Taxes = "P"
                                TaxCode = jkGetProductTax_ADODB(Con, Tinno, Taxes)
                                Taxes = TaxCode
                                TRXD = PPlan
                                Call jkPurchaseReCal_ADODB(ItmDetail, Taxes, TRXD)
                                ItmDetail.MoveNext()
                            Loop
                        End If
                        If ItmDetail IsNot Nothing Then
                            ItmDetail.Close()
                        End If
                        ' Products and tax types on the return lines go through the same
                        ' Sk_CheckExport calls. The join matches Transferin.Invno to
                        ' tinreturndetail.Creditno, not Sno.
                        SqlStr2 = "Select Distinct " & PurReturnDetailAccount & ".Pno1 As Pno1," & PurReturnDetailAccount & ".Taxtype As Taxtype From " & SaleAccount & " INNER JOIN " & PurReturnDetailAccount & " On " & SaleAccount & ".Invno = " & PurReturnDetailAccount & ".Creditno Where Ltrim(Rtrim(" & SaleAccount & ".Invno)) = '" & Sk_SqlText(Sno.Trim) & "' And Ltrim(Rtrim(" & PurReturnDetailAccount & ".Taxtype)) In (" & P_TaxPlan & ")"
                        PurDetail.Open(SqlStr2, con1, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
                    Else
                        ' Unfiltered return copy: all return lines of the source document are
                        ' copied under TinSno and then all are recalculated.
                        ItmDetail = New ADODB.Recordset
                        Itm = New ADODB.Recordset
                        ItmFldList = " Select " + CrNoFld + "," + PurTaxFldList + " From [" + PurReturnDetailAccount + "] Where Ltrim(Rtrim(Creditno)) = " + "'" + Sk_SqlText(Sno.Trim) + "'"
                        ItmDetailFldList = " Select Creditno," + PurTaxFldList + " From [" + RedAccount + "] Where Ltrim(Rtrim(Creditno)) = " + "'" + Sk_SqlText(Sno.Trim) + "'"
                        ItmDetail.Open(ItmFldList, con1, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
                        Itm.Open(ItmDetailFldList, Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockPessimistic)
                        If ItmDetail.RecordCount > 0 Then
                            Do While Not ItmDetail.EOF
                                Itm.AddNew()
                                For X = 0 To ItmDetail.Fields.Count - 1
                                    Itm.Fields(X).Value = ItmDetail.Fields(X).Value
                                Next
                                Itm.UpdateBatch(AffectEnum.adAffectCurrent)
                                ItmDetail.MoveNext()
                            Loop
                        End If
                        If ItmDetail IsNot Nothing Then
                            ItmDetail.Close()
                        End If
                        If Itm IsNot Nothing Then
                            Itm.Close()
                        End If

                        ItmDetail = New ADODB.Recordset
                        SqlStr2 = "Select " & RedAccount & ".* From [" & RedAccount & "] Where Ltrim(Rtrim(Creditno)) = '" & TinSno.Trim & "'"
                        ItmDetail.Open(SqlStr2, Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockPessimistic)
                        RecCount1 = ItmDetail.RecordCount
                        If RecCount1 > 0 Then
                            ItmDetail.MoveFirst()
                            Do While ItmDetail.EOF = False
                                Tinno = ItmDetail.Fields("pno1").Value
                                Taxes = "P"
                                TaxCode = jkGetProductTax_ADODB(Con, Tinno, Taxes)
                                Taxes = TaxCode
                                TRXD = PPlan
                                Call jkPurchaseReCal_ADODB(ItmDetail, Taxes, TRXD)
                                ItmDetail.MoveNext()
                            Loop
                        End If
                        If ItmDetail IsNot Nothing Then
                            ItmDetail.Close()
                        End If

                        ' Selects all return lines joined through Invno, for the product and
                        ' tax-plan checks that follow.
                        SqlStr2 = "Select " & PurReturnDetailAccount & ".* From " & SaleAccount & " INNER JOIN " & PurReturnDetailAccount & " On " & SaleAccount & ".Invno = " & PurReturnDetailAccount & ".Creditno Where Ltrim(Rtrim(" & SaleAccount & ".Invno)) = '" & Sk_SqlText(Sno.Trim) & "'"
                        PurDetail.Open(SqlStr2, con1, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
                    End If

                    ' Null handling matches the detail pass: zero product numbers and blank tax
                    ' types are not passed on.
                    RecCount2 = PurDetail.RecordCount
                    If RecCount2 > 0 Then
                        Do While PurDetail.EOF = False
                            ItemPno = PurDetail.Fields("Pno1").Value
                            Taxable = PurDetail.Fields("Taxtype").Value
                            If Val(ItemPno) > 0 Then
                                Call Sk_CheckExportProduct(ItemPno, P_Db, P_Db1, Con, con1, P_Tdb)
                            End If
                            If (Taxable.Trim) <> "" Then
                                Call Sk_CheckExportTaxPlan(Taxable, P_Db, P_Db1, Con, con1, P_Tdb)
                            End If
                            PurDetail.MoveNext()
                        Loop
                    End If
                    If PurDetail IsNot Nothing Then
                        PurDetail.Close()
                    End If

                    If P_Rtx > 0 Then
                        ' Return quantities (quantity plus quantityfree) are grouped by product,
                        ' batch and Status, because Status decides below whether stock moves.
                        SqlStr2 = "Select " & PurReturnDetailAccount & ".Pno1 As Pno1 ," & PurReturnDetailAccount & ".Batchno As Batchno," & PurReturnDetailAccount & ".Status As Status,Sum(" & PurReturnDetailAccount & ".Quantity + " & PurReturnDetailAccount & ".quantityfree) As Qty From " & PurReturnDetailAccount & " Where Ltrim(Rtrim(" & PurReturnDetailAccount & ".Creditno)) = '" & Sk_SqlText(Sno.Trim) & "' And Ltrim(Rtrim(" & PurReturnDetailAccount & ".Taxtype)) In (" & P_TaxPlan & ") Group By " & PurReturnDetailAccount & ".Pno1," & PurReturnDetailAccount & ".Batchno," & PurReturnDetailAccount & ".Status"
                        PurDetail.Open(SqlStr2, con1, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)

                    Else
                        SqlStr2 = "Select " & PurReturnDetailAccount & ".Pno1 As Pno1 ," & PurReturnDetailAccount & ".Batchno As Batchno," & PurReturnDetailAccount & ".Status As Status,Sum(" & PurReturnDetailAccount & ".Quantity + " & PurReturnDetailAccount & ".quantityfree) As Qty From " & PurReturnDetailAccount & " Where Ltrim(Rtrim(" & PurReturnDetailAccount & ".Creditno)) = '" & Sk_SqlText(Sno.Trim) & "' Group By " & PurReturnDetailAccount & ".Pno1," & PurReturnDetailAccount & ".Batchno," & PurReturnDetailAccount & ".Status"
                        PurDetail.Open(SqlStr2, con1, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
                    End If

                    ' Each grouped return row has its nulls defaulted, like the receipt rows,
                    ' before the stock statements run.
                    RecCount = PurDetail.RecordCount
                    If RecCount > 0 Then
                        Do While PurDetail.EOF = False
                            If IsDBNull(PurDetail.Fields("Pno1").Value) = False Then
                                If (PurDetail.Fields("Pno1").Value).ToString <> "" Then
                                    ProductSno = PurDetail.Fields("Pno1").Value
                                Else
                                    ProductSno = 0
                                End If
                            Else
                                ProductSno = 0
                            End If
                            If IsDBNull(PurDetail.Fields("Batchno").Value) = False Then
                                If (PurDetail.Fields("Batchno").Value).ToString <> "" Then
                                    Batchno = PurDetail.Fields("Batchno").Value
                                Else
                                    Batchno = ""
                                End If
                            Else
                                Batchno = ""
                            End If
                            If IsDBNull(PurDetail.Fields("Qty").Value) = False Then
                                If (PurDetail.Fields("Qty").Value).ToString <> "" Then
                                    Qty = PurDetail.Fields("Qty").Value
                                Else
                                    Qty = 0
                                End If
                            Else
                                Qty = 0
                            End If
                            If IsDBNull(PurDetail.Fields("Status").Value) = False Then
                                If (PurDetail.Fields("Status").Value).ToString <> "" Then
                                    Stat = PurDetail.Fields("Status").Value
                                Else
                                    Stat = ""
                                End If
                            Else
                                Stat = ""
                            End If
                            ' Only Status "F" lines take stock out, by subtracting the summed
                            ' quantity from the matching row.
                            If Stat = "F" Then
                                Con.Execute("UPDATE Stock SET Stock.Quantity = (Stock.Quantity - " & Val(Qty) & " ) Where Val(Stock.Pno1) = '" & ProductSno & "' And Ltrim(Rtrim(Stock.Batchno)) = '" & Sk_SqlText(Batchno.Trim) & "'", Affected)
                                If Val(Affected) = 0 Then
                                    ' When the row does not exist yet, it is created in P_Tdb with
                                    ' the quantity negated, so that it starts at the reduced
                                    ' level. For example, a return of 4 creates a row with -4.
                                    Qty = -Val(Qty)
                                    con1.Execute("INSERT Into Stock In '" & P_Tdb & "' Select Top 1 '" & Val(Qty) & "' As Quantity," & P_StockFld & " From Stock Where Val(Pno1) = '" & ProductSno & "' And Ltrim(Rtrim(Batchno)) = '" & Sk_SqlText(Batchno.Trim) & "'")
                                End If
                            Else
                                ' Any other status leaves the quantity unchanged. The
                                ' self-assignment only reveals through Affected whether the
                                ' product and batch row exists, and a missing row is created with
                                ' quantity 0.
                                Con.Execute("UPDATE Stock SET Stock.Quantity = Stock.Quantity Where Val(Stock.Pno1) = '" & ProductSno & "' And Ltrim(Rtrim(Stock.Batchno)) = '" & Sk_SqlText(Batchno.Trim) & "'", Affected)
                                If Val(Affected) = 0 Then
                                    Qty = 0
                                    con1.Execute("INSERT Into Stock In '" & P_Tdb & "' Select Top 1 '" & Val(Qty) & "' As Quantity," & P_StockFld & " From Stock Where Val(Pno1) = '" & ProductSno & "' And Ltrim(Rtrim(Batchno)) = '" & Sk_SqlText(Batchno.Trim) & "'")
                                End If
                            End If
                            PurDetail.MoveNext()
                        Loop
                    End If
                    If PurDetail IsNot Nothing Then
                        PurDetail.Close()
                    End If

                    ' The return totals come from the lines under TinSno, with quantity times
                    ' rate1 as the amount plus the summed tax amount and discount.
                    If P_Rtx > 0 Then
                        SqlStr1 = "SELECT Count(" & RedAccount & ".pno1) AS Nitem, Sum(" & RedAccount & ".quantity * " & RedAccount & ".rate1) AS Total, Sum(" & RedAccount & ".taxamount) AS Tax, Sum(" & RedAccount & ".discount) AS Dis FROM " & RedAccount & " Where Ltrim(Rtrim(" & RedAccount & ".Creditno)) = '" & TinSno.Trim & "'"
                        PurDetail.Open(SqlStr1, Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
                        CrRecCount = PurDetail.RecordCount
                        If CrRecCount > 0 Then
                            If IsDBNull(PurDetail.Fields("Nitem").Value) = False Then
                                If (PurDetail.Fields("Nitem").Value).ToString <> "" Then
                                    CNoItem = PurDetail.Fields("Nitem").Value
                                Else
                                    CNoItem = 0
                                End If
                            Else
                                CNoItem = 0
                            End If
                            If IsDBNull(PurDetail.Fields("Total").Value) = False Then
                                If (PurDetail.Fields("Total").Value).ToString <> "" Then
                                    ProductAmount = Format(Val((PurDetail.Fields("Total").Value).ToString), "########0.00")
                                Else
                                    ProductAmount = 0
                                End If
                            Else
                                ProductAmount = 0
                            End If
                            If IsDBNull(PurDetail.Fields("Tax").Value) = False Then
                                If (PurDetail.Fields("Tax").Value).ToString <> "" Then
                                    TotalProdTax = Format(Val((PurDetail.Fields("Tax").Value).ToString), "########0.00")
                                Else
                                    TotalProdTax = 0
                                End If
                            Else
                                TotalProdTax = 0
                            End If
                            If IsDBNull(PurDetail.Fields("Dis").Value) = False Then
                                If (PurDetail.Fields("Dis").Value).ToString <> "" Then
                                    TotalProdDis = Format(Val((PurDetail.Fields("Dis").Value).ToString), "########0.00")
                                Else
                                    TotalProdDis = 0
                                End If
                            Else
                                TotalProdDis = 0
                            End If

                            ' The return amount is rounded with the same half-unit rule as the
                            ' purchase amount. For 210.40 the result is 210, and the round-off is
                            ' -0.40.
                            NewGross = Val(ProductAmount) + Val(TotalProdTax) - Val(TotalProdDis)
                            RoundedOff = Fix(Val(NewGross))
                            RoundedOff = RoundedOff + 0.5
                            If Val(RoundedOff) > Val(NewGross) Then
                                RoundedOff = RoundedOff - 0.5
                            ElseIf Val(RoundedOff) < Val(NewGross) Then
                                RoundedOff = RoundedOff + 0.5
                            End If

                            ' Croundedoff keeps the return's own round-off. frieght receives the
                            ' rounded return amount with a minus sign, for example -210.
                            RoundOff = Val(RoundedOff) - Val(NewGross)
                            RoundOff = Format(Val(RoundOff), "########0.00")
                            Frieght = -Val(RoundedOff)

                            ' The purchase net is recomputed as line value plus tax minus discount
                            ' minus the rounded return. Excise is not part of this sum, and it is
                            ' rounded again by the same rule.
                            TotalAmount = Val(TransAmount) + Val(Prodtaxamt) - Val(Disamt) - Val(RoundedOff)
                            NetGross = Fix(Val(TotalAmount))
                            NetGross = NetGross + 0.5
                            If Val(NetGross) > Val(TotalAmount) Then
                                NetGross = NetGross - 0.5
                            ElseIf Val(NetGross) < Val(TotalAmount) Then
                                NetGross = NetGross + 0.5
                            End If
                            If PurDetail IsNot Nothing Then
                                PurDetail.Close()
                            End If
                            RoundOffAmt = Val(NetGross) - Val(TotalAmount)
                            RoundOffAmt = Format(Val(RoundOffAmt), "########0.00")
                            ' The return fields go into the C-prefixed columns, and roundedoff and
                            ' gross are replaced with the net-of-return values. This statement
                            ' selects the row by trimmed Invno equal to TinSno.
                            Con.Execute("UPDATE " & CardAccount & " SET " & CardAccount & ".Cnoofitem = " & Val(CNoItem) & ", " & CardAccount & ".Camount =" & Val(ProductAmount) & ", " & CardAccount & ".Cprodtax = " & Val(TotalProdTax) & ", " & CardAccount & ".Cproddiscount = " & Val(TotalProdDis) & ", " & CardAccount & ".frieght = " & Val(Frieght) & ", " & CardAccount & ".Croundedoff = " & Val(RoundOff) & ", " & CardAccount & ".Cgross = " & Val(RoundedOff) & ", " & CardAccount & ".roundedoff = " & Val(RoundOffAmt) & ", " & CardAccount & ".gross = " & Val(NetGross) & " Where Ltrim(Rtrim(" & CardAccount & ".Invno)) = '" & TinSno.Trim & "'")
                        End If
                        If PurDetail IsNot Nothing Then
                            PurDetail.Close()
                        End If
                    Else
                        ' The unfiltered variant repeats the return aggregation and the roundings
                        ' line for line.
                        SqlStr1 = "SELECT Count(" & RedAccount & ".pno1) AS Nitem, Sum(" & RedAccount & ".quantity * " & RedAccount & ".rate1) AS Total, Sum(" & RedAccount & ".taxamount) AS Tax, Sum(" & RedAccount & ".discount) AS Dis FROM " & RedAccount & " Where Ltrim(Rtrim(" & RedAccount & ".Creditno)) = '" & TinSno.Trim & "'"
                        PurDetail.Open(SqlStr1, Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
                        CrRecCount = PurDetail.RecordCount
                        If CrRecCount > 0 Then
                            If IsDBNull(PurDetail.Fields("Nitem").Value) = False Then
                                If (PurDetail.Fields("Nitem").Value).ToString <> "" Then
                                    CNoItem = PurDetail.Fields("Nitem").Value
                                Else
                                    CNoItem = 0
                                End If
                            Else
                                CNoItem = 0
                            End If

                            If IsDBNull(PurDetail.Fields("Total").Value) = False Then
                                If (PurDetail.Fields("Total").Value).ToString <> "" Then
                                    ProductAmount = Format(Val((PurDetail.Fields("Total").Value).ToString), "########0.00")
                                Else
                                    ProductAmount = 0
                                End If
                            Else
                                ProductAmount = 0
                            End If

                            If IsDBNull(PurDetail.Fields("Tax").Value) = False Then
                                If (PurDetail.Fields("Tax").Value).ToString <> "" Then
                                    TotalProdTax = Format(Val((PurDetail.Fields("Tax").Value).ToString), "########0.00")
                                Else
                                    TotalProdTax = 0
                                End If
                            Else
                                TotalProdTax = 0
                            End If

                            If IsDBNull(PurDetail.Fields("Dis").Value) = False Then
                                If (PurDetail.Fields("Dis").Value).ToString <> "" Then
                                    TotalProdDis = Format(Val((PurDetail.Fields("Dis").Value).ToString), "########0.00")
                                Else
                                    TotalProdDis = 0
                                End If
                            Else
                                TotalProdDis = 0
                            End If


                            ' Same rounding of the return amount as in the filtered branch.
                            NewGross = Val(ProductAmount) + Val(TotalProdTax) - Val(TotalProdDis)
                            RoundedOff = Fix(Val(NewGross))
                            RoundedOff = RoundedOff + 0.5
                            If Val(RoundedOff) > Val(NewGross) Then
                                RoundedOff = RoundedOff - 0.5
                            ElseIf Val(RoundedOff) < Val(NewGross) Then
                                RoundedOff = RoundedOff + 0.5
                            End If
                            RoundOff = Val(RoundedOff) - Val(NewGross)
                            RoundOff = Format(Val(RoundOff), "########0.00")
                            Frieght = -Val(RoundedOff)

                            ' The purchase net is reduced by the rounded return before its final
                            ' rounding, the same way as in the filtered branch.
                            TotalAmount = Val(TransAmount) + Val(Prodtaxamt) - Val(Disamt) - Val(RoundedOff)
                            NetGross = Fix(Val(TotalAmount))
                            NetGross = NetGross + 0.5
                            If Val(NetGross) > Val(TotalAmount) Then
                                NetGross = NetGross - 0.5
                            ElseIf Val(NetGross) < Val(TotalAmount) Then
                                NetGross = NetGross + 0.5
                            End If
                            If PurDetail IsNot Nothing Then
                                PurDetail.Close()
                            End If
                            RoundOffAmt = Val(NetGross) - Val(TotalAmount)
                            RoundOffAmt = Format(Val(RoundOffAmt), "########0.00")
                            ' Same header update of the return columns, selected by Invno.
                            Con.Execute("UPDATE " & CardAccount & " SET " & CardAccount & ".Cnoofitem = " & Val(CNoItem) & ", " & CardAccount & ".Camount =" & Val(ProductAmount) & ", " & CardAccount & ".Cprodtax = " & Val(TotalProdTax) & ", " & CardAccount & ".Cproddiscount = " & Val(TotalProdDis) & ", " & CardAccount & ".frieght = " & Val(Frieght) & ", " & CardAccount & ".Croundedoff = " & Val(RoundOff) & ", " & CardAccount & ".Cgross = " & Val(RoundedOff) & ", " & CardAccount & ".roundedoff = " & Val(RoundOffAmt) & ", " & CardAccount & ".gross = " & Val(NetGross) & " Where Ltrim(Rtrim(" & CardAccount & ".Invno)) = '" & TinSno.Trim & "'")
                        End If
                        ' State 1 is adStateOpen, so the close runs only when the recordset was
                        ' left open by the branch above.
                        If PurDetail.State = 1 Then
                            PurDetail.Close()
                        End If
                    End If
                End If
                ' The count and the number advance only after a document is imported, so purchase
                ' numbers stay consecutive within one run.
                ImpCount = ImpCount + 1
                ' Val then implicit conversion back to text, so "121" becomes "122". The key
                ' literals are rebuilt so the next copy uses the new number.
                TinSno = Val(TinSno) + 1
                SnoFld = "'" & TinSno & "' As Sno"
                CrNoFld = "'" & TinSno & "' As Creditno"
            End If
            ' These statements run on Con for every source row, imported or not. They delete the
            ' Transferin header and detail, and the return lines when P_Ret is set, that carry
            ' this source Sno.
            MstTable = "Transferin"
            DetTable = "Transferindetail"
            RetTable = "tinreturndetail"
            Con.Execute("Delete * From " & MstTable & " Where Ltrim(Rtrim(Sno)) In ('" & Sk_SqlText(Sno) & "')")
            Con.Execute("Delete * From " & DetTable & " Where Ltrim(Rtrim(Sno)) In ('" & Sk_SqlText(Sno) & "')")
            If P_Ret Then
                Con.Execute("Delete * From " & RetTable & " Where Ltrim(Rtrim(Creditno)) In ('" & Sk_SqlText(Sno) & "')")
            End If
            ' When the flag is positive, the stock movements of every purchase in SnoList are
            ' undone, those purchases are removed, the XXX entry is deleted, and the function
            ' exits without returning a count.
            If Val(CancelFlag) > 0 Then
                If SnoList.Trim <> "" Then
                    MstTable = "purchase"
                    DetTable = "purchasedetail"
                    RetTable = "PurReturnDetail"
                    ' Undoes the receipt by subtracting billed, free and replacement quantities
                    ' from the stock row matching each detail line's product and batch.
                    Con.Execute("UPDATE (" & MstTable & " INNER JOIN " & DetTable & " ON " & MstTable & ".Sno = " & DetTable & ".Sno) INNER JOIN stock ON (" & DetTable & ".batchno = stock.batchno) AND (" & DetTable & ".pno1 = stock.pno1) SET stock.quantity = (Stock.quantity - " & DetTable & ".qtybilled - " & DetTable & ".qtyfree - " & DetTable & ".qtyrepl) Where " & MstTable & ".Sno In (" & SnoList & ")")
                    If P_Ret Then
                        ' Undoes the return by adding back quantity plus quantityfree for each
                        ' return line linked to the listed purchases through creditno.
                        Con.Execute("UPDATE (" & MstTable & " INNER JOIN " & RetTable & " ON " & MstTable & ".Sno = " & RetTable & ".creditno) INNER JOIN stock ON (" & RetTable & ".batchno = stock.batchno) AND (" & RetTable & ".pno1 = stock.pno1) SET stock.quantity = (Stock.quantity + " & RetTable & ".quantity + " & RetTable & ".quantityfree) Where " & MstTable & ".Sno In (" & SnoList & ")")
                    End If
                    ' The rows are deleted only after both stock reversals, because those UPDATE
                    ' joins need the purchase and detail rows to still exist.
                    Con.Execute("Delete * From " & MstTable & " Where Ltrim(Rtrim(Sno)) In (" & SnoList & ")")
                    Con.Execute("Delete * From " & DetTable & " Where Ltrim(Rtrim(Sno)) In (" & SnoList & ")")
                    If P_Ret Then
                        Con.Execute("Delete * From " & RetTable & " Where Ltrim(Rtrim(Creditno)) In (" & SnoList & ")")
                    End If
                End If
                If ImportData IsNot Nothing Then
                    ImportData.Close()
                End If
                ' The key deleted from XXX is the upper-cased table name followed by the current
                ' TinSno, for example "PURCHASE122".
                P_Db.Execute("Delete * from XXX where UCASE(sno)='" & MstTable.ToUpper & TinSno.ToUpper & "'")
                Exit Function
            End If
            ' The entry is added for every source row, using TinSno as it stands after any
            ' increment above.
            If Acc = "" Then
                Acc = "'" & CardAccount.ToUpper & TinSno.ToUpper & "'"
            Else
                Acc = Acc & ",'" & CardAccount.ToUpper & TinSno.ToUpper & "'"
            End If
            ' Advancing is the last step, so a row whose number was taken still gets its source
            ' rows deleted and an XXX key added before moving on.
            ImportData.MoveNext()
        Loop
        ' A single statement removes all collected keys from XXX. When no source rows were read,
        ' Acc is empty and the IN list has nothing in it.
        P_Db.Execute("Delete * from XXX where UCASE(sno) in (" & Acc & ")")
        If ImportData IsNot Nothing Then
            ImportData.Close()
        End If
        ' The return value is the imported count. Rows skipped because their number already
        ' existed are not counted.
        Sk_ImportPurTinByMasterTax = ImpCount
        Exit Function
        MsgBox(Err.Description, vbInformation)
        Resume Next
' The error target resumes at the statement after the one that failed, so errors are not reported
' to the caller.
L2:
        Resume Next
    End Function

End Module
