' Copies purchase, transfer-in or challan documents dated between p_Dt1 and p_Dt2 from the source
' read over con1 into the database file named by P_Tdb, skipping each document whose Sno already
' exists in P_Db. For each new document, its party, products and tax plans are first passed to the
' Sk_CheckExport helpers. Then header, detail, adjustment, return and side-table rows are copied
' with INSERT ... IN statements, using the column lists that Sk_TablesSameField returns. Stock
' quantities are raised by the imported detail quantities and lowered for returns with status F,
' and a missing product/batch stock row is created by copying one from the source. When a tax-plan
' filter is active, only matching lines are copied and the header and return totals are recomputed
' from them with whole-number round-off. After each document its invoice-number list entry is
' marked as used, the processed keys are deleted from XXX at the end, and the function returns the
' count of documents imported.
Partial Module Sk_ModImportData

    Function Sk_ImportPurTin(ByVal P_Name As String, ByVal p_Dt1 As String, ByVal p_Dt2 As String, ByRef P_Db As Microsoft.Office.Interop.Access.Dao.Database, ByRef P_Db1 As Microsoft.Office.Interop.Access.Dao.Database, ByRef Con As ADODB.Connection, ByRef con1 As ADODB.Connection, ByRef P_Tdb As Object, ByRef P_Adj As Boolean, ByRef P_AdjFld As Object, ByVal P_StockFld As Object, ByRef P_Ret As Boolean, ByVal P_Rtx As Object, ByVal P_TaxPlan As Object, Optional ByRef P_Cancel As Boolean = False)
        ' Every failing statement jumps to L0, which resumes at the following statement, so a
        ' failed open, execute or conversion never stops the import; the loop simply carries on
        ' with whatever values the variables still hold.
        On Error GoTo L0
        Dim RsTx As New ADODB.Recordset, RsTx2 As New ADODB.Recordset, RsTx5 As New ADODB.Recordset
        Dim mSdin As String, mFin As String, mSrv As String
        Dim NewDet As String
        Dim X As Integer, NewX As Integer, AndX As Integer, RecX As Integer
        Dim AgTot As Double, TTot As Double, RndOff As Double
        Dim AgNItem As Integer
        Dim OTax As Double, OExc As Double, ODisc As Double
        Dim rsX As Integer, rsY As Integer
        Dim varSql As String
        Dim varSql1 As String
        Dim varSql2 As String
        Dim varSql3 As String
        Dim varSql4 As String
        Dim varSql5 As String
        Dim varSql6 As String
        Dim varSql7 As String
        Dim varSql8 As String
        Dim rowcount As Integer
        Dim rowcount2 As Integer
        Dim rowcount3 As Integer
        Dim int1 As Double
        Dim sName As String
        Dim lastarticleno As Integer
        Dim pqty As Double
        Dim pno As Integer
        Dim bchno As String
        Dim ttx As String
        Dim sTx As String, sTx1 As String
        Dim fld As String
        Dim taxt As String
        Dim cno As Integer
        Dim fname As String
        Dim mTin1 As String
        Dim mDin1 As String
        Dim mSdin1 As String
        Dim so As String
        Dim RsTx3 As New ADODB.Recordset
        Dim sPqr As String
        Dim tfld As String
        Dim newtot As String
        Dim newtotx As String
        Dim NewAgNItem As Integer
        Dim NewAgTot As Double
        Dim NewOTax As Double
        Dim NewODisc As Double
        Dim NewTTot As Double
        Dim NewInt1 As Double
        Dim NewRndOff As Double
        Dim Newpasstf As Double
        Dim NewgtTot As Double

        ' Nothing arguments become empty strings so that the later string concatenation into SQL
        ' and the Trim calls have a value to work on.
        If P_Name Is Nothing Then P_Name = ""
        If p_Dt1 Is Nothing Then p_Dt1 = ""
        If p_Dt2 Is Nothing Then p_Dt2 = ""
        If P_AdjFld Is Nothing Then P_AdjFld = ""
        If P_StockFld Is Nothing Then P_StockFld = ""
        If P_Rtx Is Nothing Then P_Rtx = ""
        If P_TaxPlan Is Nothing Then P_TaxPlan = ""

        ' Each document type maps to its header table (fname), detail table (fld), return table
        ' (tfld) and the Adjustvalue Type codes (taxt) that belong to it.
        If P_Name = "PURCHASE" Then
            fname = "Purchase"
            fld = "Purchasedetail"
            tfld = "Purreturndetail"
            taxt = "'6','7'"
        End If
        If P_Name = "TRANSFERIN" Then
            fname = "Transferin"
            fld = "Transferindetail"
            tfld = "Tinreturndetail"
            taxt = "'8','9'"
        End If
        ' Challans have no return table, so adjustment and return copying are forced off here
        ' whatever the caller passed.
        If P_Name = "CHALLAN" Then
            fname = "Challan"
            fld = "Challandetail"
            tfld = ""
            P_Adj = False
            P_Ret = False
        End If
        ' The column lists returned here become the SELECT lists of the INSERT ... IN statements
        ' below, so the copy only moves the columns these calls return.
        sTx = Sk_TablesSameField(fname, fname, Con, con1, "")
        sTx1 = Sk_TablesSameField(fld, fld, Con, con1, "")
        If tfld.Trim <> "" Then
            sPqr = Sk_TablesSameField(tfld, tfld, Con, con1, "")
        End If
        ' Only purchases and transfers-in have Sdatadetail, Sizedata and Footerdetail rows; an
        ' empty column list for any of them later skips that table's copy.
        If P_Name = "PURCHASE" Or P_Name = "TRANSFERIN" Then
            mFin = "Footerdetail"
            mSdin1 = Sk_TablesSameField(mFin, mFin, Con, con1, "")
            mSdin = "Sdatadetail"
            mTin1 = Sk_TablesSameField(mSdin, mSdin, Con, con1, "")
            mSrv = "Sizedata"
            mDin1 = Sk_TablesSameField(mSrv, mSrv, Con, con1, "")
        End If
        If tfld.Trim <> "" Then
            sPqr = Sk_TablesSameField(tfld, tfld, Con, con1, "")
        End If
        'SELECTION
        If P_Rtx > 0 Then
            ' The dates are wrapped in # as Access date literals, so p_Dt1 and p_Dt2 must be in a
            ' form Access can parse.
            varSql = "Select Distinct " & fname & ".Sno As Sno," & fname & ".Pcode As Pcode From " & fname & " INNER JOIN " & fld & " On " & fname & ".Sno = " & fld & ".Sno Where Sdate Between #" & p_Dt1 & "# And #" & p_Dt2 & "# And Ltrim(Rtrim(" & fld & ".Taxper)) In (" & P_TaxPlan & ")"
            RsTx2.Open(varSql, con1, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
        Else
            ' Without a tax filter, every header in the date range is selected.
            varSql = "Select * From " & fname & " Where Sdate Between #" & p_Dt1 & "# And #" & p_Dt2 & "#"
            RsTx2.Open(varSql, con1, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
        End If
        ' A static cursor is opened so RecordCount returns the actual number of selected
        ' documents.
        rowcount2 = RsTx2.RecordCount
        If rowcount2 > 0 Then
            rsX = rowcount2 + 2
        End If

        rsY = 1

        NewDet = "Date Wise Import From " & Format(pms.cdt1, "dd/mm/yy") & " To " & Format(pms.cdt2, "dd/mm/yy")
        newtotx = ""
        'END
        Do Until RsTx2.EOF
            ' Sno is converted to an Integer here. All later lookups compare it as trimmed text
            ' against the trimmed Sno, Fromno, Creditno, rno or mno columns.
            rowcount = RsTx2.Fields!Sno.Value

            ' The update leaves the row unchanged and serves only as an existence test:
            ' RecordsAffected is zero only when P_Db has no header with this Sno, and only then is
            ' the document imported.
            P_Db.Execute("Update " & fname & " Set Sno = Sno Where Ltrim(Rtrim(Sno)) = '" & LTrim(RTrim(rowcount)) & "'")
            RecX = P_Db.RecordsAffected


            If RecX = 0 Then
                lastarticleno = RsTx2.Fields!Pcode.Value

                ' A zero or non-numeric party code skips the party check.
                If Val(lastarticleno) > 0 Then

                    Sk_CheckExportParty(lastarticleno, P_Db, P_Db1, Con, con1, P_Tdb)

                End If

                ' Every detail line that will be copied (only the tax-filtered ones under a
                ' filter) has its product and tax plan passed to the check helpers before any
                ' document row is written.
                If P_Rtx > 0 Then
                    varSql1 = "Select " & fld & ".Pno1 As Pno1," & fld & ".Taxper As Taxper From " & fname & " INNER JOIN " & fld & " On " & fname & ".Sno = " & fld & ".Sno Where Ltrim(Rtrim(" & fname & ".Sno)) = '" & rowcount.ToString.Trim & "' And Ltrim(Rtrim(" & fld & ".Taxper)) In (" & P_TaxPlan & ")"
                    RsTx3.Open(varSql1, con1, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
                Else
                    varSql1 = "Select " & fld & ".* From " & fname & " INNER JOIN " & fld & " On " & fname & ".Sno = " & fld & ".Sno Where Ltrim(Rtrim(" & fname & ".Sno)) = '" & rowcount.ToString.Trim & "'"
                    RsTx3.Open(varSql1, con1, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
                End If
                rowcount3 = RsTx3.RecordCount
                If rowcount3 > 0 Then
                    Do Until RsTx3.EOF
                        ' A null Taxper becomes an empty string so that Trim below works, and the
                        ' tax plan check is skipped for that line.
                        cno = RsTx3.Fields("Pno1").Value
                        If Not IsDBNull(RsTx3.Fields("Taxper").Value) Then
                            ttx = RsTx3.Fields("Taxper").Value
                        Else
                            ttx = ""
                        End If
                        If Val(cno) > 0 Then

                            Sk_CheckExportProduct(cno, P_Db, P_Db1, Con, con1, P_Tdb)

                        End If
                        If ttx.Trim <> "" Then

                            Sk_CheckExportTaxPlan(ttx, P_Db, P_Db1, Con, con1, P_Tdb)

                        End If
                        RsTx3.MoveNext()
                    Loop
                End If
                If RsTx3 IsNot Nothing Then
                    RsTx3.Close()
                End If
                ' The header is always copied whole. Under a tax filter, only detail lines with a
                ' matching Taxper follow it, and adjustments are not copied at all.
                If P_Rtx > 0 Then
                    P_Db1.Execute("INSERT Into " & fname & " In '" & P_Tdb & "' Select " & sTx & " From " & fname & " Where Ltrim(Rtrim(Sno)) = '" & rowcount.ToString.Trim & "'")
                    P_Db1.Execute("INSERT Into " & fld & " In '" & P_Tdb & "' Select " & sTx1 & " From " & fld & " Where Ltrim(Rtrim(Sno)) = '" & rowcount.ToString.Trim & "' And Ltrim(Rtrim(Taxper)) In (" & P_TaxPlan & ")")
                Else
                    P_Db1.Execute("INSERT Into " & fname & " In '" & P_Tdb & "' Select " & sTx & " From " & fname & " Where Ltrim(Rtrim(Sno)) = '" & rowcount.ToString.Trim & "'")
                    P_Db1.Execute("INSERT Into " & fld & " In '" & P_Tdb & "' Select " & sTx1 & " From " & fld & " Where Ltrim(Rtrim(Sno)) = '" & rowcount.ToString.Trim & "'")
                    ' Only Adjustvalue rows whose Fromno is this Sno and whose numeric Type is one
                    ' of taxt for this document type are copied; for a purchase, that means types
                    ' 6 and 7.
                    If P_Adj = True Then
                        P_Db1.Execute("INSERT Into Adjustvalue In '" & P_Tdb & "' Select " & P_AdjFld & " From Adjustvalue Where Ltrim(Rtrim(Fromno)) = '" & LTrim(RTrim(rowcount)) & "' And Val(Type) In (" & taxt & ")")
                    End If
                End If

                ' Side-table rows are tied to the document by a per-table key column and a type
                ' code: PUR for purchases, TIN for transfers-in.
                If P_Name = "PURCHASE" Then

                    If mTin1.Trim <> "" Then
                        P_Db1.Execute("INSERT Into " & mSdin & " In '" & P_Tdb & "' Select " & mTin1 & " From " & mSdin & " Where Ltrim(Rtrim(Sno)) = '" & rowcount.ToString.Trim & "' And Stype = 'PUR'")
                    End If
                    If mDin1.Trim <> "" Then
                        P_Db1.Execute("INSERT Into " & mSrv & " In '" & P_Tdb & "' Select " & mDin1 & " From " & mSrv & " Where Ltrim(Rtrim(rno)) = '" & rowcount.ToString.Trim & "' And recordof = 'PUR'")
                    End If
                    If mSdin1.Trim <> "" Then
                        P_Db1.Execute("INSERT Into " & mFin & " In '" & P_Tdb & "' Select " & mSdin1 & " From " & mFin & " Where Ltrim(Rtrim(mno)) = '" & rowcount.ToString.Trim & "' And Type = 'PUR'")
                    End If
                ElseIf P_Name = "TRANSFERIN" Then
                    If mTin1.Trim <> "" Then
                        P_Db1.Execute("INSERT Into " & mSdin & " In '" & P_Tdb & "' Select " & mTin1 & " From " & mSdin & " Where Ltrim(Rtrim(Sno)) = '" & rowcount.ToString.Trim & "' And Stype = 'TIN'")
                    End If
                    If mDin1.Trim <> "" Then
                        P_Db1.Execute("INSERT Into " & mSrv & " In '" & P_Tdb & "' Select " & mDin1 & " From " & mSrv & " Where Ltrim(Rtrim(rno)) = '" & rowcount.ToString.Trim & "' And recordof = 'TIN'")
                    End If
                    If mSdin1.Trim <> "" Then
                        P_Db1.Execute("INSERT Into " & mFin & " In '" & P_Tdb & "' Select " & mSdin1 & " From " & mFin & " Where Ltrim(Rtrim(mno)) = '" & rowcount.ToString.Trim & "' And Type = 'TIN'")
                    End If
                End If

                ' Builds a quoted, comma-separated list of the imported Sno values, for example
                ' '12','15'.
                If newtot = "" Then
                    newtot = "'" & rowcount & "'"
                Else
                    newtot = newtot & "," & "'" & rowcount & "'"
                End If

                ' Quantities are summed per product and batch, so several detail lines for the
                ' same batch move stock once. For example, lines of 10+2+0 and 5+0+1 for one batch
                ' give a Qty of 18.
                If P_Rtx > 0 Then
                    varSql2 = "Select " & fld & ".Pno1 As Pno1 ," & fld & ".Batchno As Batchno,Sum(" & fld & ".Qtybilled + " & fld & ".qtyfree + " & fld & ".qtyrepl) As Qty From " & fld & " Where Ltrim(Rtrim(" & fld & ".Sno)) = '" & LTrim(RTrim(rowcount)) & "' And Ltrim(Rtrim(" & fld & ".Taxper)) In (" & P_TaxPlan & ") Group By " & fld & ".Pno1," & fld & ".Batchno"
                    RsTx3.Open(varSql2, con1, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
                Else
                    varSql3 = "Select " & fld & ".Pno1 As Pno1 ," & fld & ".Batchno As Batchno,Sum(" & fld & ".Qtybilled + " & fld & ".qtyfree + " & fld & ".qtyrepl) As Qty From " & fld & " Where Ltrim(Rtrim(" & fld & ".Sno)) = '" & LTrim(RTrim(rowcount)) & "' Group By " & fld & ".Pno1," & fld & ".Batchno"
                    RsTx3.Open(varSql3, con1, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
                End If
                rowcount3 = RsTx3.RecordCount
                If rowcount3 > 0 Then
                    Do Until RsTx3.EOF
                        ' A null or empty product number becomes 0 and a missing batch becomes an
                        ' empty string; such rows still update or create stock under those keys.
                        If Not IsDBNull(RsTx3.Fields("Pno1").Value) Then
                            If RsTx3.Fields("Pno1").Value.ToString <> "" Then
                                pno = RsTx3.Fields("Pno1").Value
                            Else
                                pno = 0
                            End If
                        Else
                            pno = 0
                        End If

                        If Not IsDBNull(RsTx3.Fields("Batchno").Value) Then
                            If RsTx3.Fields("Batchno").Value.ToString <> "" Then
                                bchno = RsTx3.Fields("Batchno").Value
                            Else
                                bchno = ""
                            End If
                        Else
                            bchno = ""
                        End If
                        ' Single quotes in a batch number are doubled so that the batch stays a
                        ' valid SQL string literal in the stock statements.
                        bchno = Replace(bchno, "'", "''")

                        If Not IsDBNull(RsTx3.Fields("Qty").Value) Then
                            If RsTx3.Fields("Qty").Value.ToString <> "" Then
                                pqty = RsTx3.Fields("Qty").Value
                            Else
                                pqty = 0
                            End If
                        Else
                            pqty = 0
                        End If
                        ' Adds the imported quantity to the existing stock row with the same
                        ' product number and trimmed batch in P_Db.
                        P_Db.Execute("UPDATE Stock SET Stock.Quantity = (Stock.Quantity + " & Val(pqty) & " ) Where Val(Stock.Pno1) = '" & pno & "' And Ltrim(Rtrim(Stock.Batchno)) = '" & LTrim(RTrim(bchno)) & "'")
                        RecX = P_Db.RecordsAffected
                        ' When no stock row matched, one row is created in the target by copying
                        ' the first matching source Stock row. Quantity is replaced by the
                        ' imported quantity, and P_StockFld supplies the rest of the column list.
                        If Val(RecX) = 0 Then
                            P_Db1.Execute("INSERT Into Stock In '" & P_Tdb & "' Select Top 1 '" & Val(pqty) & "' As Quantity," & P_StockFld & " From Stock Where Val(Pno1) = '" & pno & "' And Ltrim(Rtrim(Batchno)) = '" & LTrim(RTrim(bchno)) & "'")
                        End If
                        RsTx3.MoveNext()
                    Loop
                End If
                If RsTx3 IsNot Nothing Then
                    RsTx3.Close()
                End If
                ' Under a tax filter the copied header still carries totals for all of its lines,
                ' so the totals are recomputed here from the filtered detail lines only.
                If P_Rtx > 0 Then
                    varSql4 = "Select count(" & fld & ".Pno1) As Nitem ,Sum(" & fld & ".Qtybilled * " & fld & ".Purchaserate) As Total,Sum(" & fld & ".Tax) As Tax,Sum(" & fld & ".discountAmount) As dis,Sum(" & fld & ".ExciseCstAmt) As Excise From " & fld & " Where Ltrim(Rtrim(" & fld & ".Sno)) = '" & rowcount.ToString.Trim & "' And Ltrim(Rtrim(" & fld & ".Taxper)) In (" & P_TaxPlan & ")"
                    RsTx3.Open(varSql4, con1, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)

                    ' Each aggregate that is null (for example, Sum over no rows) or empty becomes
                    ' 0; the money values are rounded to two decimals through Format before being
                    ' stored as Double.
                    If Not IsDBNull(RsTx3.Fields("Nitem").Value) Then
                        If RsTx3.Fields("Nitem").Value.ToString <> "" Then
                            AgNItem = RsTx3.Fields("Nitem").Value
                        Else
                            AgNItem = 0
                        End If
                    Else
                        AgNItem = 0
                    End If
                    If Not IsDBNull(RsTx3.Fields("Total").Value) Then
                        If RsTx3.Fields("Total").Value.ToString <> "" Then
                            AgTot = Format(Val(RsTx3.Fields("Total").Value.ToString), "########0.00")
                        Else
                            AgTot = 0
                        End If
                    Else
                        AgTot = 0
                    End If
                    If Not IsDBNull(RsTx3.Fields("Tax").Value) Then
                        If RsTx3.Fields("Tax").Value.ToString <> "" Then
                            OTax = Format(Val(RsTx3.Fields("Tax").Value.ToString), "########0.00")
                        Else
                            OTax = 0
                        End If
                    Else
                        OTax = 0
                    End If
                    If Not IsDBNull(RsTx3.Fields("Dis").Value) Then
                        If RsTx3.Fields("Dis").Value.ToString <> "" Then
                            ODisc = Format(Val(RsTx3.Fields("Dis").Value.ToString), "########0.00")
                        Else
                            ODisc = 0
                        End If
                    Else
                        ODisc = 0
                    End If
                    If Not IsDBNull(RsTx3.Fields("Excise").Value) Then
                        If RsTx3.Fields("Excise").Value.ToString <> "" Then
                            OExc = Format(Val(RsTx3.Fields("Excise").Value.ToString), "########0.00")
                        Else
                            OExc = 0
                        End If
                    Else
                        OExc = 0
                    End If
                    ' Line value plus excise plus tax minus discount gives the bill total before
                    ' round-off.
                    TTot = (Val(AgTot) + Val(OExc) + Val(OTax)) - Val(ODisc)
                    ' Rounds to a whole number by comparing with Fix + 0.5. For 123.30, 123.5 is
                    ' greater, so the result is 123 and round-off is -0.30. For 123.70, 123.5 is
                    ' smaller, so the result is 124 and round-off is +0.30. Exactly 123.50 stays
                    ' 123.5 with round-off 0.
                    int1 = Fix(Val(TTot))
                    int1 = int1 + 0.5
                    If Val(int1) > Val(TTot) Then
                        int1 = int1 - 0.5
                    ElseIf Val(int1) < Val(TTot) Then
                        int1 = int1 + 0.5
                    End If
                    RndOff = Val(int1) - Val(TTot)
                    RndOff = Format(Val(RndOff), "########0.00")
                    ' Writes the recomputed totals. Paid, cash discount and freight are zeroed,
                    ' and both gross and Invamt take the rounded total.
                    P_Db.Execute("UPDATE " & fname & " SET " & fname & ".noitem = " & Val(AgNItem) & ", " & fname & ".total =" & Val(AgTot) & ", " & fname & ".prodtax = " & Val(OTax) & ", " & fname & ".proddis = " & Val(ODisc) & ", " & fname & ".Paid = 0, " & fname & ".cashdiscounton = 0, " & fname & ".cashdiscountper = 0, " & fname & ".cashdiscountamount = 0, " & fname & ".frieght = 0, " & fname & ".ExciseAmt = " & Val(OExc) & ", " & fname & ".roundedoff = " & Val(RndOff) & ", " & fname & ".gross = " & Val(int1) & " , " & fname & ".Invamt = " & Val(int1) & " Where Ltrim(Rtrim(" & fname & ".Sno)) = '" & rowcount.ToString.Trim & "'")
                    If RsTx3 IsNot Nothing Then
                        RsTx3.Close()
                    End If
                End If
                ' Return rows are linked to the document through Creditno = Sno, and under a tax
                ' filter they are matched on Taxtype instead of Taxper.
                If P_Ret = True Then
                    If P_Rtx > 0 Then
                        P_Db1.Execute("INSERT Into " & tfld & " In '" & P_Tdb & "' Select " & sPqr & " From " & tfld & " Where Ltrim(Rtrim(Creditno)) = '" & LTrim(RTrim(rowcount)) & "' And Ltrim(Rtrim(Taxtype)) In (" & P_TaxPlan & ")")
                        ' The products and tax types of the copied return lines go through the
                        ' same check helpers as the detail lines.
                        RsTx3.Open("Select " & tfld & ".Pno1 As Pno1," & tfld & ".Taxtype As Taxtype From " & fname & " INNER JOIN " & tfld & " On " & fname & ".Sno = " & tfld & ".Creditno Where Ltrim(Rtrim(" & fname & ".Sno)) = '" & rowcount.ToString.Trim & "' And Ltrim(Rtrim(" & tfld & ".Taxtype)) In (" & P_TaxPlan & ")", con1, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
                    Else
                        P_Db1.Execute("INSERT Into " & tfld & " In '" & P_Tdb & "' Select " & sPqr & " From " & tfld & " Where Ltrim(Rtrim(Creditno)) = '" & rowcount.ToString.Trim & "'")

                        varSql6 = "Select " & tfld & ".* From " & fname & " INNER JOIN " & tfld & " On " & fname & ".Sno = " & tfld & ".Creditno Where Ltrim(Rtrim(" & fname & ".Sno)) = '" & rowcount.ToString.Trim & "'"
                        RsTx3.Open(varSql6, con1, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
                    End If
                    rowcount3 = RsTx3.RecordCount
                    If rowcount3 > 0 Then
                        Do Until RsTx3.EOF
                            cno = RsTx3.Fields("Pno1").Value
                            If Not IsDBNull(RsTx3.Fields("Taxtype").Value) Then
                                ttx = RsTx3.Fields("Taxtype").Value
                            Else
                                ttx = ""
                            End If
                            If Val(cno) > 0 Then

                                Sk_CheckExportProduct(cno, P_Db, P_Db1, Con, con1, P_Tdb)

                            End If
                            If ttx.Trim <> "" Then

                                Sk_CheckExportTaxPlan(ttx, P_Db, P_Db1, Con, con1, P_Tdb)

                            End If
                            RsTx3.MoveNext()
                        Loop
                    End If
                    If RsTx3 IsNot Nothing Then
                        RsTx3.Close()
                    End If
                    ' Return quantities (quantity + quantityfree) are grouped per product, batch
                    ' and Status, because the Status decides how the stock moves.
                    If P_Rtx > 0 Then
                        varSql7 = "Select " & tfld & ".Pno1 As Pno1 ," & tfld & ".Batchno As Batchno," & tfld & ".Status As Status,Sum(" & tfld & ".Quantity + " & tfld & ".quantityfree) As Qty From " & tfld & " Where Ltrim(Rtrim(" & tfld & ".Creditno)) = '" & LTrim(RTrim(rowcount)) & "' And Ltrim(Rtrim(" & tfld & ".Taxtype)) In (" & P_TaxPlan & ") Group By " & tfld & ".Pno1," & tfld & ".Batchno," & tfld & ".Status"
                        RsTx3.Open(varSql7, con1, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
                    Else
                        varSql8 = "Select " & tfld & ".Pno1 As Pno1 ," & tfld & ".Batchno As Batchno," & tfld & ".Status As Status,Sum(" & tfld & ".Quantity + " & tfld & ".quantityfree) As Qty From " & tfld & " Where Ltrim(Rtrim(" & tfld & ".Creditno)) = '" & LTrim(RTrim(rowcount)) & "' Group By " & tfld & ".Pno1," & tfld & ".Batchno," & tfld & ".Status"
                        RsTx3.Open(varSql8, con1, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
                    End If
                    rowcount3 = RsTx3.RecordCount
                    If rowcount3 > 0 Then
                        X = 0
                        Do Until RsTx3.EOF
                            If Not IsDBNull(RsTx3.Fields("Pno1").Value) Then
                                If RsTx3.Fields("Pno1").Value.ToString <> "" Then
                                    pno = RsTx3.Fields("Pno1").Value
                                Else
                                    pno = 0
                                End If
                            Else
                                pno = 0
                            End If
                            If Not IsDBNull(RsTx3.Fields("Batchno").Value) Then
                                If RsTx3.Fields("Batchno").Value.ToString <> "" Then
                                    bchno = RsTx3.Fields("Batchno").Value
                                Else
                                    bchno = ""
                                End If
                            Else
                                bchno = ""
                            End If
                            bchno = Replace(bchno, "'", "''")
                            If Not IsDBNull(RsTx3.Fields("Qty").Value) Then
                                If RsTx3.Fields("Qty").Value.ToString <> "" Then
                                    pqty = RsTx3.Fields("Qty").Value
                                Else
                                    pqty = 0
                                End If
                            Else
                                pqty = 0
                            End If
                            If Not IsDBNull(RsTx3.Fields("Status").Value) Then
                                If RsTx3.Fields("Status").Value.ToString <> "" Then
                                    so = RsTx3.Fields("Status").Value
                                Else
                                    so = ""
                                End If
                            Else
                                so = ""
                            End If
                            ' A return with Status F takes its quantity out of stock. If no stock
                            ' row exists, one is created with the negated quantity; for example, a
                            ' return of 4 creates a row holding -4.
                            If so = "F" Then
                                P_Db.Execute("UPDATE Stock SET Stock.Quantity = (Stock.Quantity - " & Val(pqty) & " ) Where Val(Stock.Pno1) = '" & pno & "' And Ltrim(Rtrim(Stock.Batchno)) = '" & bchno.Trim & "'")
                                RecX = P_Db.RecordsAffected
                                If Val(RecX) = 0 Then
                                    pqty = 0 - Val(pqty)
                                    P_Db1.Execute("INSERT Into Stock In '" & P_Tdb & "' Select Top 1 '" & Val(pqty) & "' As Quantity," & P_StockFld & " From Stock Where Val(Pno1) = '" & pno & "' And Ltrim(Rtrim(Batchno)) = '" & bchno.Trim & "'")
                                End If
                            Else
                                P_Db.Execute("UPDATE Stock SET Stock.Quantity = Stock.Quantity Where Val(Stock.Pno1) = '" & pno & "' And Ltrim(Rtrim(Stock.Batchno)) = '" & bchno.Trim & "'")
                                RecX = P_Db.RecordsAffected
                                If Val(RecX) = 0 Then
                                    pqty = 0
                                    P_Db1.Execute("INSERT Into Stock In '" & P_Tdb & "' Select Top 1 '" & Val(pqty) & "' As Quantity," & P_StockFld & " From Stock Where Val(Pno1) = '" & pno & "' And Ltrim(Rtrim(Batchno)) = '" & bchno.Trim & "'")
                                End If
                            End If
                            RsTx3.MoveNext()
                        Loop
                    End If
                    If RsTx3 IsNot Nothing Then
                        RsTx3.Close()
                    End If
                    If P_Rtx > 0 Then
                        ' Return totals: quantity × rate1 for the value, plus taxamount, minus
                        ' discount. Unlike the purchase side, no excise is included.
                        varSql5 = "Select Count(" & tfld & ".pno1) AS Nitem, Sum(" & tfld & ".quantity * " & tfld & ".rate1) AS Total, Sum(" & tfld & ".taxamount) AS Tax, Sum(" & tfld & ".discount) AS Dis From " & tfld & " Where Ltrim(Rtrim(" & tfld & ".Creditno)) = '" & rowcount.ToString.Trim & "' And Ltrim(Rtrim(" & tfld & ".Taxtype)) In (" & P_TaxPlan & ")"
                        RsTx3.Open(varSql5, con1, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
                        rowcount3 = RsTx3.RecordCount
                        If rowcount3 > 0 Then
                            If Not IsDBNull(RsTx3.Fields("Nitem").Value) Then
                                If RsTx3.Fields("Nitem").Value.ToString <> "" Then
                                    NewAgNItem = RsTx3.Fields("Nitem").Value
                                Else
                                    NewAgNItem = 0
                                End If
                            Else
                                NewAgNItem = 0
                            End If
                            If Not IsDBNull(RsTx3.Fields("Total").Value) Then
                                If RsTx3.Fields("Total").Value.ToString <> "" Then
                                    NewAgTot = Format(Val(RsTx3.Fields("Total").Value.ToString), "########0.00")
                                Else
                                    NewAgTot = 0
                                End If
                            Else
                                NewAgTot = 0
                            End If
                            If Not IsDBNull(RsTx3.Fields("Tax").Value) Then
                                If RsTx3.Fields("Tax").Value.ToString <> "" Then
                                    NewOTax = Format(Val(RsTx3.Fields("Tax").Value.ToString), "########0.00")
                                Else
                                    NewOTax = 0
                                End If
                            Else
                                NewOTax = 0
                            End If
                            If Not IsDBNull(RsTx3.Fields("Dis").Value) Then
                                If RsTx3.Fields("Dis").Value.ToString <> "" Then
                                    NewODisc = Format(Val(RsTx3.Fields("Dis").Value.ToString), "########0.00")
                                Else
                                    NewODisc = 0
                                End If
                            Else
                                NewODisc = 0
                            End If
                            ' The return total is rounded to a whole number with the same Fix +
                            ' 0.5 rule as the bill total.
                            NewTTot = Val(NewAgTot) + Val(NewOTax) - Val(NewODisc)
                            NewInt1 = Fix(Val(NewTTot))
                            NewInt1 = NewInt1 + 0.5
                            If Val(NewInt1) > Val(NewTTot) Then
                                NewInt1 = NewInt1 - 0.5
                            ElseIf Val(NewInt1) < Val(NewTTot) Then
                                NewInt1 = NewInt1 + 0.5
                            End If
                            NewRndOff = Val(NewInt1) - Val(NewTTot)
                            NewRndOff = Format(Val(NewRndOff), "########0.00")
                            ' The rounded return total is stored negated in frieght, and the
                            ' header gross becomes the bill total less the return. For example, a
                            ' bill of 1000 + 0 + 50 - 20 = 1030 with a return of 100 + 5 - 0 = 105
                            ' gives frieght -105, gross 925 and round-off 0.
                            Newpasstf = 0 - Val(NewInt1)
                            ' This relies on AgTot, OExc, OTax and ODisc holding this document's
                            ' values, which the tax-filtered totals block above sets in the same
                            ' P_Rtx > 0 case.
                            NewgtTot = (Val(AgTot) + Val(OExc) + Val(OTax)) - Val(ODisc) - Val(NewInt1)
                            int1 = Fix(Val(NewgtTot))
                            int1 = int1 + 0.5
                            If Val(int1) > Val(NewgtTot) Then
                                int1 = int1 - 0.5
                            ElseIf Val(int1) < Val(NewgtTot) Then
                                int1 = int1 + 0.5
                            End If
                            RndOff = Val(int1) - Val(NewgtTot)
                            RndOff = Format(Val(RndOff), "########0.00")
                            P_Db1.Execute("UPDATE " & fname & " SET " & fname & ".Cnoofitem = " & Val(NewAgNItem) & ", " & fname & ".Camount =" & Val(NewAgTot) & ", " & fname & ".Cprodtax = " & Val(NewOTax) & ", " & fname & ".Cproddiscount = " & Val(NewODisc) & ", " & fname & ".frieght = " & Val(Newpasstf) & ", " & fname & ".Croundedoff = " & Val(NewRndOff) & ", " & fname & ".Cgross = " & Val(NewInt1) & ", " & fname & ".roundedoff = " & Val(RndOff) & ", " & fname & ".gross = " & Val(int1) & " Where Ltrim(Rtrim(" & fname & ".Sno)) = '" & LTrim(RTrim(rowcount)) & "'")
                        End If
                        If RsTx3 IsNot Nothing Then
                            RsTx3.Close()
                        End If
                    End If
                End If
                ' Counts only the documents that were imported in this pass; this count becomes
                ' the return value.
                AndX = AndX + 1
            End If
            sName = P_Name.ToString.ToUpper & " : " & RsTx2.Fields("Sno").Value

            If Val(NewX) > 0 Then
                If newtot.Trim <> "" Then
                    P_Db.Execute("UPDATE (" & fname & " INNER JOIN " & fld & " ON " & fname & ".Sno = " & fld & ".Sno) INNER JOIN stock ON (" & fld & ".batchno = stock.batchno) AND (" & fld & ".pno1 = stock.pno1) SET stock.quantity = (Stock.quantity - " & fld & ".qtybilled - " & fld & ".qtyfree - " & fld & ".qtyrepl) Where " & fname & ".Sno In (" & newtot & ")")
                    If P_Ret = True Then
                        P_Db.Execute("UPDATE (" & fname & " INNER JOIN " & tfld & " ON " & fname & ".Sno = " & tfld & ".creditno) INNER JOIN stock ON (" & tfld & ".batchno = stock.batchno) AND (" & tfld & ".pno1 = stock.pno1) SET stock.quantity = (Stock.quantity + " & tfld & ".quantity + " & tfld & ".quantityfree) Where " & fname & ".Sno In (" & newtot & ")")
                    End If
                    P_Db.Execute("Delete * From " & fname & " Where Ltrim(Rtrim(Sno)) In (" & newtot & ")")
                    P_Db.Execute("Delete * From " & fld & " Where Ltrim(Rtrim(Sno)) In (" & newtot & ")")
                    If P_Adj = True Then
                        P_Db.Execute("Delete * From Adjustvalue Where Ltrim(Rtrim(Fromno)) In (" & newtot & ") And Val(Type) In (" & taxt & ")")
                    End If
                    If P_Ret = True Then
                        P_Db.Execute("Delete * From " & tfld & " Where Ltrim(Rtrim(Creditno)) In (" & newtot & ")")
                    End If

                    If P_Name = "PURCHASE" Then
                        If mTin1.Trim <> "" Then
                            P_Db.Execute("Delete * From " & mSdin & " Where Ltrim(Rtrim(Sno)) In (" & newtot & ") And Stype = 'PUR'")
                        End If
                        If mDin1.Trim <> "" Then
                            P_Db.Execute("Delete * From " & mSrv & " Where Ltrim(Rtrim(rno)) In (" & newtot & ") And recordof = 'PUR'")
                        End If
                        If mSdin1.Trim <> "" Then
                            P_Db.Execute("Delete * From " & mFin & " Where Ltrim(Rtrim(mno)) In (" & newtot & ") And Type = 'PUR'")
                        End If
                    ElseIf P_Name = "TRANSFERIN" Then
                        If mTin1.Trim <> "" Then
                            P_Db.Execute("Delete * From " & mSdin & " Where Ltrim(Rtrim(Sno)) In (" & newtot & ") And Stype = 'TIN'")
                        End If
                        If mDin1.Trim <> "" Then
                            P_Db.Execute("Delete * From " & mSrv & " Where Ltrim(Rtrim(rno)) In (" & newtot & ") And recordof = 'TIN'")
                        End If
                        If mSdin1.Trim <> "" Then
                            P_Db.Execute("Delete * From " & mFin & " Where Ltrim(Rtrim(mno)) In (" & newtot & ") And Type = 'TIN'")
                        End If
                    End If
                End If
                If RsTx2 IsNot Nothing Then
                    RsTx2.Close()
                End If

                P_Db1.Execute("Delete * from XXX where UCASE(sno)='" & P_Name.ToUpper & rowcount & "'")

                Exit Function
            End If

            ' Every selected document, including those skipped because they already existed, adds
            ' a key made of the upper-cased P_Name followed by its Sno, for example 'PURCHASE12'.
            ' These keys are used to clear XXX after the loop.
            If newtotx = "" Then
                newtotx = "'" & P_Name.ToUpper & rowcount & "'"
            Else
                newtotx = newtotx & "," & "'" & P_Name.ToUpper & rowcount & "'"
            End If
            ' The cursor moves on before the voucher update, but rowcount still holds the Sno just
            ' processed, so the update below marks that document.
            RsTx2.MoveNext()
            'voucherupdate start
            Dim voucherupdatequery As String = String.Empty
            ' A separate connection from pms.ADOStrcnn3 is opened and closed for each document to
            ' flag its invoice number as used. Challans have no such list and only open and close
            ' the connection.
            Dim voucherconn As New ADODB.Connection
            voucherconn.ConnectionString = pms.ADOStrcnn3
            voucherconn.Open()


            If P_Name.ToUpper = "PURCHASE" Then
                voucherupdatequery = "update purchaseinvnoList set usingstatus=1 where invno='" & rowcount & "'"
                voucherconn.Execute(voucherupdatequery)
            ElseIf P_Name.ToUpper = "TRANSFERIN" Then
                voucherupdatequery = "update transferininvnoList set usingstatus=1 where invno='" & rowcount & "'"
                voucherconn.Execute(voucherupdatequery)
            End If
            voucherconn.Close()
            'voucherupdate end

        Loop
        ' Clears the XXX rows whose upper-cased sno matches any key collected in newtotx, in a
        ' single statement after the loop.
        P_Db1.Execute("Delete * from XXX where UCASE(sno) in (" & newtotx & ")")
        RsTx2.Close()
        ' The return value is set from AndX before the locals are cleared, so resetting AndX below
        ' does not change what the caller receives.
        Sk_ImportPurTin = AndX

        ' Each local and recordset reference is reset before a normal exit.
        X = 0
        NewX = 0
        AgTot = 0
        TTot = 0
        RndOff = 0
        AgNItem = 0
        RecX = 0
        rowcount = Nothing
        rowcount2 = Nothing
        rowcount3 = Nothing
        OTax = 0
        ODisc = 0
        NewgtTot = 0
        OExc = 0
        AndX = 0
        NewAgNItem = 0
        NewAgTot = 0
        NewOTax = 0
        NewODisc = 0
        Newpasstf = 0
        NewInt1 = 0
        NewRndOff = 0
        NewTTot = 0
        newtot = Nothing
        so = Nothing
        int1 = 0
        pqty = 0
        bchno = Nothing
        pno = 0
        ttx = Nothing
        cno = 0
        lastarticleno = 0
        NewDet = Nothing
        mDin1 = Nothing
        mSrv = Nothing
        mTin1 = Nothing
        mSdin = Nothing
        mSdin1 = Nothing
        mFin = Nothing
        sPqr = Nothing
        sTx1 = Nothing
        sTx = Nothing
        taxt = Nothing
        tfld = Nothing
        fld = Nothing
        fname = Nothing
        RsTx = Nothing
        RsTx3 = Nothing
        RsTx2 = Nothing
        RsTx5 = Nothing
        sName = Nothing
        rsX = 0
        rsY = 0
        varSql = Nothing
        varSql1 = Nothing
        varSql2 = Nothing
        varSql3 = Nothing
        varSql4 = Nothing
        varSql6 = Nothing
        varSql7 = Nothing
        varSql8 = Nothing
        varSql5 = Nothing

        Exit Function
L0:
        ' Continues at the statement after the one that failed, keeping the whole function on the
        ' skip-and-continue error rule.
        Resume Next
    End Function


End Module
