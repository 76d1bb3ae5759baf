' Copies the purchase invoices in a date range from one database into another as transfer-in
' records, giving them new consecutive numbers, and adjusts stock on the receiving side. The
' queries treat con1 and P_Db1 as the source side, and Con and P_Db as the side holding the
' Transferin tables, whose file path is P_Tdb. For each purchase the loop first checks that the
' new number is free. It then has the Sk_CheckExport helpers bring over the party, products and
' tax plans, copies the header and detail rows with INSERT ... IN P_Tdb, and adds the bought
' quantities to Stock by product and batch. A positive P_Rtx limits everything to detail lines
' whose tax rate is in P_TaxPlan and recomputes header totals. P_Ret also carries purchase return
' rows and their stock and totals; the function returns how many purchases were copied.
Imports ADODB
Imports Microsoft.Office.Interop.Access.Dao
Imports System.Reflection

Partial Module Sk_ModImportData

    'Sk_ImportPURToTIN
    Function Sk_ImportPURToTIN(ByRef P_Name As Object, ByRef p_Dt1 As Object, ByRef p_Dt2 As Object, ByRef P_Db As Database, ByRef P_Db1 As Database, ByRef Con As ADODB.Connection, ByRef con1 As ADODB.Connection, ByRef P_Tdb As Object, ByRef P_Adj As Boolean, ByRef P_AdjFld As Object, ByRef P_StockFld As Object, ByRef P_Ret As Boolean, ByRef P_Rtx As Object, ByRef P_TaxPlan As Object, ByRef P_Startno As Object, Optional ByRef P_Cancel As Boolean = False) As Object
        ' Every failing statement jumps to L0, where Resume Next continues with the following
        ' statement, so a failed query or insert never stops the import and later steps run on
        ' whatever state is left.
        On Error GoTo L0

        ' Nothing arguments become "" so that the string concatenation into SQL below does not
        ' fail. P_TaxPlan and P_StockFld are spliced into SQL verbatim, so P_TaxPlan must already
        ' be a valid In list, for example quoted rates separated by commas.
        If IsNothing(P_Name) = True Then P_Name = ""
        If IsNothing(p_Dt1) = True Then p_Dt1 = ""
        If IsNothing(p_Dt2) = True Then p_Dt2 = ""
        If IsNothing(P_StockFld) = True Then P_StockFld = ""
        If IsNothing(P_Rtx) = True Then P_Rtx = ""
        If IsNothing(P_TaxPlan) = True Then P_TaxPlan = ""
        If IsNothing(P_Startno) = True Then P_Startno = ""

        Dim i As Object, j As Integer
        Dim P_Fld1 As String, P_Fld2 As Object, P_Fld3 As Object, p_FileName As String, n As Integer, cnt As Integer
        Dim p_Tbl1 As String, p_Tbl2 As String, p_Tbl3 As String
        Dim Qty As Double, Ratef As Double, Ratef1 As Double, Type1 As String, Rate As Double, diff As Double
        Dim rsTemp As New ADODB.Recordset, lfl As Integer
        Dim rsTSet1 As New ADODB.Recordset, rsTSet2 As New ADODB.Recordset, lnD As Integer
        Dim p_str As String, p_str1 As String, p_col As Double, p_col1 As Double, p_col2 As Double, p_col3 As Double, p_col4 As Double, p_col5 As Double, p_col6 As Double
        Dim stQry As String, stQry1 As String, rstQry As String, DelList As String, s1 As String, Compname As String
        Dim lnCnt As Integer, lln As Integer, lnStop As Integer, nItem As Integer, rnoi As Integer, P_type4 As String
        Dim Total As Double, stax As Double, stdis As Double, ExciseAmount As Double, Gross As Double, K As Double, R1 As Double
        Dim rtotal As Double, rstax As Double, rstdis As Double, Rgross As Double, RK As Double, Rroundedoff As Double, rfrieght As Double
        Dim l1 As String = "Purchase"
        Dim l2 As String = "Purchasedetail"
        Dim l3 As String = "Purreturndetail"
        Dim h1 As String = "Transferin"
        Dim h2 As String = "Transferindetail"
        Dim h3 As String = "tinreturndetail"

        ' Each source/target table pair gets a field list from Sk_TablesSameField; it follows the
        ' renumbered key column in the INSERT ... SELECT statements below, with Sno or Creditno
        ' named as the key.
        P_Fld1 = Sk_TablesSameField(l1, h1, Con, con1, "Sno")
        P_Fld2 = Sk_TablesSameField(l2, h2, Con, con1, "Sno")
        P_Fld3 = Sk_TablesSameField(l3, h3, Con, con1, "Creditno")

        Dim lnstr As Object, Sno As Integer, MonthList As String, mksno As Integer
        Dim FD As Integer, FM As Integer, FY As Integer, TD As Integer, TM As Integer, TY As Integer, RTD As Integer, RTM As Integer, RTY As Integer, leg As Integer, rsTemp2 As New ADODB.Recordset, s As String, h As Integer, TotSrno As Integer, m As Integer
        Dim i1 As Integer, j1 As Integer, AccHead1 As String, ln As Integer, CompList As String
        Dim lnPurSno As Integer, lnReturnSno As Double, rno As Double, gst As Object, p_pcode As Integer
        Dim mkmcurfld, P_Qty, P_Free, P_repl, P_Taxable, P_notax, P_discount, P_GST, P_Taxtype, P_hsn

        ' A positive P_Startno is used as the first new number; otherwise numbering continues
        ' after the highest Sno already in Transferin.
        If Val(P_Startno) > 0 Then
            lnstr = Val(P_Startno)
        Else
            ' Val makes the maximum numeric even when Sno is stored as text; an empty Transferin
            ' yields an empty value, Sno becomes 0 and numbering starts at 1.
            stQry1 = "Select Max(Val(Sno)) As Sv From " & h1 & ""
            rsTSet1.Open(stQry1, Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
            If rsTSet1.Fields("Sv").Value.ToString <> "" Then
                Sno = rsTSet1.Fields("Sv").Value
            Else
                Sno = 0
            End If
            If Not rsTSet1 Is Nothing Then
                rsTSet1.Close()
            End If

            lnstr = Val(Sno) + 1
            ' P_Startno is ByRef, so the caller gets back the first number actually used.
            P_Startno = lnstr
        End If

        ' These fragments put the current new number into the select list as the key column; they
        ' are rebuilt after each increment so every copied purchase gets its own number.
        s = "'" & lnstr & "' As Sno"
        s1 = "'" & lnstr & "' As Creditno"

        ' With P_Rtx positive, only purchases having at least one detail line whose trimmed Taxper
        ' is in P_TaxPlan are taken, and Distinct collapses the join back to one row per purchase.
        ' The dates go between # signs as Access date literals, so p_Dt1 and p_Dt2 must be in a
        ' form Access accepts.
        If P_Rtx > 0 Then
            stQry = "Select Distinct " & l1 & ".Sno As Sno," & l1 & ".Pcode As Pcode From " & l1 & " INNER JOIN " & l2 & " On " & l1 & ".Sno = " & l2 & ".Sno Where Sdate Between #" & p_Dt1 & "# And #" & p_Dt2 & "# And Ltrim(Rtrim(" & l2 & ".Taxper)) In (" & P_TaxPlan & ")"
            rsTemp2.Open(stQry, con1, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
        Else
            stQry = "Select * From " & l1 & " Where Sdate Between #" & p_Dt1 & "# And #" & p_Dt2 & "#"
            rsTemp2.Open(stQry, con1, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
        End If

        ' A static cursor is opened, so RecordCount reflects the actual number of purchases found.
        cnt = rsTemp2.RecordCount
        If cnt > 0 Then
            TotSrno = cnt + 2
        End If

        m = 1
        Compname = "Date Wise Import From " & Format(cdt1, "dd/MM/yy") & " To " & Format(cdt2, "dd/MM/yy")

        DelList = ""
        Do While rsTemp2.EOF = False

            ' mksno is the purchase number on the source side and keys every lookup and copy for
            ' this purchase, while lnstr is the number it receives on the target side.
            mksno = rsTemp2.Fields("Sno").Value
            AccHead1 = "PURCHASE->TRANSFERIN: " & mksno & "->" & lnstr

            ' This update changes nothing; it is run only so that RecordsAffected reports whether
            ' a Transferin row with number lnstr already exists.
            P_Db.Execute("Update " & h1 & " Set Sno = Sno Where Ltrim(Rtrim(Sno)) = '" & lnstr.ToString.Trim & "'", Missing.Value)
            ln = P_Db.RecordsAffected
            ' The purchase is copied only when lnstr is unused. lnstr advances only inside this
            ' branch, so after a skip the next purchase tests the same number.
            If ln = 0 Then

                ' The party must exist on the target side before the header that refers to it is
                ' inserted; a zero or blank code skips the check.
                p_pcode = rsTemp2.Fields("Pcode").Value
                If Val(p_pcode) > 0 Then
                    Sk_CheckExportParty(p_pcode, P_Db, P_Db1, Con, con1, P_Tdb)
                End If

                ' Every product and tax rate used by the purchase's detail lines (only the allowed
                ' rates when P_Rtx is positive) is checked before the detail rows that reference
                ' them are inserted.
                If P_Rtx > 0 Then
                    stQry = "Select " & l2 & ".Pno1 As Pno1," & l2 & ".Taxper As Taxper From " & l1 & " INNER JOIN " & l2 & " On " & l1 & ".Sno = " & l2 & ".Sno" & " Where Ltrim(Rtrim(" & l1 & ".Sno)) = '" & mksno.ToString.Trim & "'" & " And Ltrim(Rtrim(" & l2 & ".Taxper)) In (" & P_TaxPlan & ")"
                    rsTemp.Open(stQry, con1, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
                Else
                    stQry = "Select " & l2 & ".* From " & l1 & " INNER JOIN " & l2 & " On " & l1 & ".Sno = " & l2 & ".Sno" & " Where Ltrim(Rtrim(" & l1 & ".Sno)) = '" & mksno.ToString.Trim & "'"
                    rsTemp.Open(stQry, con1, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
                End If

                lnCnt = rsTemp.RecordCount
                If lnCnt > 0 Then
                    Do While rsTemp.EOF = False
                        lnPurSno = rsTemp.Fields("Pno1").Value
                        gst = rsTemp.Fields("Taxper").Value

                        If Val(lnPurSno) > 0 Then Sk_CheckExportProduct(lnPurSno, P_Db, P_Db1, Con, con1, P_Tdb)
                        If gst.ToString.Trim <> "" Then Sk_CheckExportTaxPlan(gst, P_Db, P_Db1, Con, con1, P_Tdb)

                        rsTemp.MoveNext()
                    Loop
                End If
                ' rsTemp is reused for several queries per purchase, so it is closed after each
                ' use before being opened again.
                If Not rsTemp Is Nothing Then rsTemp.Close()

                ' The header is copied whole in both branches; only the detail rows are filtered
                ' by tax rate. That is why, when P_Rtx is positive, the header totals are
                ' recomputed further down.
                If P_Rtx > 0 Then
                    P_Db1.Execute("INSERT Into " & h1 & " In '" & P_Tdb & "' Select " & s & "," & P_Fld1 & " From " & l1 & " Where Ltrim(Rtrim(Sno)) = '" & mksno.ToString.Trim & "'", Missing.Value)
                    P_Db1.Execute("INSERT Into " & h2 & " In '" & P_Tdb & "' Select " & s & "," & P_Fld2 & " From " & l2 & " Where Ltrim(Rtrim(Sno)) = '" & mksno.ToString.Trim & "' And Ltrim(Rtrim(Taxper)) In (" & P_TaxPlan & ")", Missing.Value)
                Else
                    P_Db1.Execute("INSERT Into " & h1 & " In '" & P_Tdb & "' Select " & s & "," & P_Fld1 & " From " & l1 & " Where Ltrim(Rtrim(Sno)) = '" & mksno.ToString.Trim & "'", Missing.Value)
                    P_Db1.Execute("INSERT Into " & h2 & " In '" & P_Tdb & "' Select " & s & "," & P_Fld2 & " From " & l2 & " Where Ltrim(Rtrim(Sno)) = '" & mksno.ToString.Trim & "'", Missing.Value)
                End If

                ' CompList collects the new numbers as a quoted comma-separated list, for example
                ' '501','502', for use in the In clauses of the lnStop block.
                If CompList = "" Then
                    CompList = "'" & lnstr & "'"
                Else
                    CompList = CompList & "," & "'" & lnstr & "'"
                End If

                If P_Rtx > 0 Then
                    ' Quantities are summed per product and batch, counting billed, free and
                    ' replacement units. For example, lines of 10+2+0 and 5+0+0 for product 12,
                    ' batch A1 give one row with Qty 17.
                    stQry = "Select " & l2 & ".Pno1 As Pno1 ," & l2 & ".Batchno As Batchno,Sum(" & l2 & ".Qtybilled + " & l2 & ".qtyfree + " & l2 & ".qtyrepl) As Qty From " & l2 & " Where Ltrim(Rtrim(" & l2 & ".Sno)) = '" & LTrim(RTrim(mksno)) & "' And Ltrim(Rtrim(" & l2 & ".Taxper)) In (" & P_TaxPlan & ")" & " Group By " & l2 & ".Pno1," & l2 & ".Batchno"
                    rsTemp.Open(stQry, con1, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
                Else
                    stQry = "Select " & l2 & ".Pno1 As Pno1 ," & l2 & ".Batchno As Batchno,Sum(" & l2 & ".Qtybilled + " & l2 & ".qtyfree + " & l2 & ".qtyrepl) As Qty From " & l2 & " Where Ltrim(Rtrim(" & l2 & ".Sno)) = '" & mksno.ToString.Trim & "' Group By " & l2 & ".Pno1," & l2 & ".Batchno"
                    rsTemp.Open(stQry, con1, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
                End If

                cnt = rsTemp.RecordCount
                If cnt > 0 Then
                    Do While rsTemp.EOF = False
                        If IsDBNull(rsTemp.Fields("Pno1").Value) = False Then
                            If rsTemp.Fields("Pno1").Value.ToString <> "" Then
                                n = rsTemp.Fields("Pno1").Value
                            Else
                                n = 0
                            End If
                        Else
                            n = 0
                        End If

                        If IsDBNull(rsTemp.Fields("Batchno").Value) = False Then
                            If rsTemp.Fields("Batchno").Value.ToString <> "" Then
                                Type1 = rsTemp.Fields("Batchno").Value
                            Else
                                Type1 = ""
                            End If
                        Else
                            Type1 = ""
                        End If

                        If IsDBNull(rsTemp.Fields("Qty").Value) = False Then
                            If rsTemp.Fields("Qty").Value.ToString <> "" Then
                                Qty = rsTemp.Fields("Qty").Value
                            Else
                                Qty = 0
                            End If
                        Else
                            Qty = 0
                        End If

                        ' Adds Qty to the existing target stock row for that product and batch.
                        ' Apostrophes in the batch are doubled so the quoted literal stays valid,
                        ' and a missing product number becomes 0.
                        P_Db.Execute("UPDATE Stock SET Stock.Quantity = (Stock.Quantity + " & Val(Qty) & " ) Where Val(Stock.Pno1) = '" & n & "' And Ltrim(Rtrim(Stock.Batchno)) = '" & Replace(LTrim(RTrim(Type1)), "'", "''") & "'", Missing.Value)
                        lln = P_Db.RecordsAffected
                        If Val(lln) = 0 Then
                            ' When no target stock row matched, the first matching Stock row from
                            ' the source is copied across with its Quantity replaced by Qty. If
                            ' the source has no such row, nothing is inserted.
                            P_Db1.Execute("INSERT Into Stock In '" & P_Tdb & "' Select Top 1 '" & Val(Qty) & "' As Quantity," & P_StockFld & " From Stock" & " Where Val(Pno1) = '" & n & "' And Ltrim(Rtrim(Batchno)) = '" & Replace(LTrim(RTrim(Type1)), "'", "''") & "'", Missing.Value)
                        End If
                        rsTemp.MoveNext()
                    Loop
                End If
                If Not rsTemp Is Nothing Then rsTemp.Close()

                ' Header totals are recomputed only in the filtered case, from just the detail
                ' lines whose tax rate is allowed.
                If P_Rtx > 0 Then
                    stQry = "Select count(" & l2 & ".Pno1) As Nitem ,Sum(" & l2 & ".Qtybilled * " & l2 & ".Purchaserate) As Total,Sum(" & l2 & ".Tax) As Tax,Sum(" & l2 & ".discountAmount) As dis,Sum(" & l2 & ".ExciseCstAmt) As Excise From " & l2 & " Where Ltrim(Rtrim(" & l2 & ".Sno)) = '" & mksno.ToString.Trim & "'" & " And Ltrim(Rtrim(" & l2 & ".Taxper)) In (" & P_TaxPlan & ")"
                    rsTemp.Open(stQry, con1, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)

                    If IsDBNull(rsTemp.Fields("Nitem").Value) = False Then
                        If rsTemp.Fields("Nitem").Value.ToString <> "" Then
                            nItem = rsTemp.Fields("Nitem").Value
                        Else
                            nItem = 0
                        End If
                    Else
                        nItem = 0
                    End If

                    If IsDBNull(rsTemp.Fields("Total").Value) = False Then
                        If rsTemp.Fields("Total").Value.ToString <> "" Then
                            ' Format rounds to two decimals and the assignment converts the text
                            ' back to Double, for example 1234.567 becomes 1234.57.
                            Total = Format(Val(rsTemp.Fields("Total").Value.ToString), "########0.00")
                        Else
                            Total = 0
                        End If
                    Else
                        Total = 0
                    End If

                    If IsDBNull(rsTemp.Fields("Tax").Value) = False Then
                        If rsTemp.Fields("Tax").Value.ToString <> "" Then
                            stax = Format(Val(rsTemp.Fields("Tax").Value.ToString), "########0.00")
                        Else
                            stax = 0
                        End If
                    Else
                        stax = 0
                    End If

                    If IsDBNull(rsTemp.Fields("Dis").Value) = False Then
                        If rsTemp.Fields("Dis").Value.ToString <> "" Then
                            stdis = Format(Val(rsTemp.Fields("Dis").Value.ToString), "########0.00")
                        Else
                            stdis = 0
                        End If
                    Else
                        stdis = 0
                    End If

                    If IsDBNull(rsTemp.Fields("Excise").Value) = False Then
                        If rsTemp.Fields("Excise").Value.ToString <> "" Then
                            ExciseAmount = Format(Val(rsTemp.Fields("Excise").Value.ToString), "########0.00")
                        Else
                            ExciseAmount = 0
                        End If
                    Else
                        ExciseAmount = 0
                    End If

                    ' Gross is line value plus excise plus tax minus discount, for example 1000 +
                    ' 0 + 50 - 20 = 1030.
                    Gross = Val(Total) + Val(ExciseAmount) + Val(stax) - Val(stdis)
                    K = Fix(Val(Gross))
                    ' Rounds Gross to a whole amount: 123.40 gives Fix 123, then 123.5, which is
                    ' above Gross, so K = 123. For 123.70, 123.5 is below Gross, so K = 124. An
                    ' exact .50 stays at 123.5.
                    K = K + 0.5
                    If Val(K) > Val(Gross) Then
                        K = K - 0.5
                    ElseIf Val(K) < Val(Gross) Then
                        K = K + 0.5
                    End If
                    ' R1 is the round-off added to reach K, for example 123 - 123.40 = -0.40 or
                    ' 124 - 123.70 = 0.30.
                    R1 = Val(K) - Val(Gross)
                    R1 = Format(Val(R1), "########0.00")

                    ' Writes the recomputed figures onto the new header and zeroes paid, cash
                    ' discount and freight, so the invoice amount equals the rounded gross K.
                    P_Db.Execute("UPDATE " & h1 & " SET " & h1 & ".noitem = " & Val(nItem) & ", " & h1 & ".total =" & Val(Total) & ", " & h1 & ".prodtax = " & Val(stax) & ", " & h1 & ".proddis = " & Val(stdis) & ", " & h1 & ".Paid = 0, " & h1 & ".cashdiscounton = 0, " & h1 & ".cashdiscountper = 0, " & h1 & ".cashdiscountamount = 0, " & h1 & ".frieght = 0, " & h1 & ".ExciseAmt = " & Val(ExciseAmount) & ", " & h1 & ".roundedoff = " & Val(R1) & ", " & h1 & ".gross = " & Val(K) & " , " & h1 & ".Invamt = " & Val(K) & " Where Ltrim(Rtrim(" & h1 & ".Sno)) = '" & lnstr.ToString.Trim & "'", Missing.Value)
                    If Not rsTemp Is Nothing Then rsTemp.Close()
                End If

                ' Returns are carried only when P_Ret is true; their rows are keyed by Creditno
                ' rather than Sno.
                If P_Ret = True Then
                    If P_Rtx > 0 Then
                        ' Return rows whose Creditno equals the source purchase number are copied
                        ' with Creditno set to the new number; with P_Rtx positive only those
                        ' whose Taxtype is in P_TaxPlan are copied.
                        P_Db1.Execute("INSERT Into " & h3 & " In '" & P_Tdb & "' Select " & s1 & "," & P_Fld3 & " From [" & l3 & "] Where Ltrim(Rtrim(Creditno)) = '" & mksno.ToString.Trim & "'" & " And Ltrim(Rtrim(Taxtype)) In (" & P_TaxPlan & ")", Missing.Value)
                        ' The product and tax plan checks for return lines find them by joining
                        ' the purchase Invno to the return Creditno.
                        stQry = "Select Distinct " & l3 & ".Pno1 As Pno1," & l3 & ".Taxtype As Taxtype From " & l1 & " INNER JOIN " & l3 & " On " & l1 & ".Invno = " & l3 & ".Creditno" & " Where Ltrim(Rtrim(" & l1 & ".Invno)) = '" & mksno.ToString.Trim & "'" & " And Ltrim(Rtrim(" & l3 & ".Taxtype)) In (" & P_TaxPlan & ")"
                        rsTemp.Open(stQry, con1, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
                    Else
                        P_Db1.Execute("INSERT Into " & h3 & " In '" & P_Tdb & "' Select " & s1 & "," & P_Fld3 & " From [" & l3 & "] Where Ltrim(Rtrim(Creditno)) = '" & mksno.ToString.Trim & "'", Missing.Value)
                        stQry = "Select " & l3 & ".* From " & l1 & " INNER JOIN " & l3 & " On " & l1 & ".Invno = " & l3 & ".Creditno" & " Where Ltrim(Rtrim(" & l1 & ".Invno)) = '" & mksno.ToString.Trim & "'"
                        rsTemp.Open(stQry, con1, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
                    End If

                    lnCnt = rsTemp.RecordCount
                    If lnCnt > 0 Then
                        Do While rsTemp.EOF = False
                            lnPurSno = rsTemp.Fields("Pno1").Value
                            gst = rsTemp.Fields("Taxtype").Value

                            If Val(lnPurSno) > 0 Then Sk_CheckExportProduct(lnPurSno, P_Db, P_Db1, Con, con1, P_Tdb)
                            If gst.ToString.Trim <> "" Then Sk_CheckExportTaxPlan(gst, P_Db, P_Db1, Con, con1, P_Tdb)

                            rsTemp.MoveNext()
                        Loop
                    End If
                    If Not rsTemp Is Nothing Then rsTemp.Close()

                    If P_Rtx > 0 Then
                        ' Status is part of the grouping, so quantities with different statuses
                        ' for the same product and batch are handled separately below.
                        stQry = "Select " & l3 & ".Pno1 As Pno1 ," & l3 & ".Batchno As Batchno," & l3 & ".Status As Status,Sum(" & l3 & ".Quantity + " & l3 & ".quantityfree) As Qty From " & l3 & " Where Ltrim(Rtrim(" & l3 & ".Creditno)) = '" & mksno.ToString.Trim & "' And Ltrim(Rtrim(" & l3 & ".Taxtype)) In (" & P_TaxPlan & ")" & " Group By " & l3 & ".Pno1," & l3 & ".Batchno," & l3 & ".Status"
                        rsTemp.Open(stQry, con1, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
                    Else
                        stQry = "Select " & l3 & ".Pno1 As Pno1 ," & l3 & ".Batchno As Batchno," & l3 & ".Status As Status,Sum(" & l3 & ".Quantity + " & l3 & ".quantityfree) As Qty From " & l3 & " Where Ltrim(Rtrim(" & l3 & ".Creditno)) = '" & mksno.ToString.Trim & "' Group By " & l3 & ".Pno1," & l3 & ".Batchno," & l3 & ".Status"
                        rsTemp.Open(stQry, con1, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
                    End If
                    cnt = rsTemp.RecordCount

                    If cnt > 0 Then
                        Do While rsTemp.EOF = False
                            If IsDBNull(rsTemp.Fields("Pno1").Value) = False Then
                                If rsTemp.Fields("Pno1").Value.ToString <> "" Then
                                    n = rsTemp.Fields("Pno1").Value
                                Else
                                    n = 0
                                End If
                            Else
                                n = 0
                            End If

                            If IsDBNull(rsTemp.Fields("Batchno").Value) = False Then
                                If rsTemp.Fields("Batchno").Value.ToString <> "" Then
                                    Type1 = rsTemp.Fields("Batchno").Value
                                Else
                                    Type1 = ""
                                End If
                            Else
                                Type1 = ""
                            End If

                            If IsDBNull(rsTemp.Fields("Qty").Value) = False Then
                                If rsTemp.Fields("Qty").Value.ToString <> "" Then
                                    Qty = rsTemp.Fields("Qty").Value
                                Else
                                    Qty = 0
                                End If
                            Else
                                Qty = 0
                            End If

                            If IsDBNull(rsTemp.Fields("Status").Value) = False Then
                                If rsTemp.Fields("Status").Value.ToString <> "" Then
                                    P_type4 = rsTemp.Fields("Status").Value
                                Else
                                    P_type4 = ""
                                End If
                            Else
                                P_type4 = ""
                            End If

                            ' Only returns with status F reduce target stock, by quantity plus
                            ' free quantity.
                            If P_type4 = "F" Then
                                P_Db.Execute("UPDATE Stock SET Stock.Quantity = (Stock.Quantity - " & Val(Qty) & " ) Where Val(Stock.Pno1) = '" & n & "' And Ltrim(Rtrim(Stock.Batchno)) = '" & Type1.Trim.Replace("'", "''") & "'", Missing.Value)
                                lln = P_Db.RecordsAffected
                                If Val(lln) = 0 Then
                                    ' With no target stock row to reduce, one is created from the
                                    ' source row holding the negated amount, for example a return
                                    ' of 4 inserts Quantity -4.
                                    Qty = -Val(Qty)
                                    P_Db1.Execute("INSERT Into Stock In '" & P_Tdb & "' Select Top 1 '" & Val(Qty) & "' As Quantity," & P_StockFld & " From Stock" & " Where Val(Pno1) = '" & n & "' And Ltrim(Rtrim(Batchno)) = '" & Type1.Trim.Replace("'", "''") & "'", Missing.Value)
                                End If
                            Else
                                ' For any other status this is another update that changes
                                ' nothing, used only to learn whether the stock row exists.
                                P_Db.Execute("UPDATE Stock SET Stock.Quantity = Stock.Quantity Where Val(Stock.Pno1) = '" & n & "' And Ltrim(Rtrim(Stock.Batchno)) = '" & Type1.Trim.Replace("'", "''") & "'", Missing.Value)
                                lln = P_Db.RecordsAffected
                                If Val(lln) = 0 Then
                                    Qty = 0
                                    ' A missing row is created with Quantity 0, so the product and
                                    ' batch appear in target stock without changing the count.
                                    P_Db1.Execute("INSERT Into Stock In '" & P_Tdb & "' Select Top 1 '" & Val(Qty) & "' As Quantity," & P_StockFld & " From Stock" & " Where Val(Pno1) = '" & n & "' And Ltrim(Rtrim(Batchno)) = '" & Type1.Trim.Replace("'", "''") & "'", Missing.Value)
                                End If
                            End If
                            rsTemp.MoveNext()
                        Loop
                    End If
                    If Not rsTemp Is Nothing Then rsTemp.Close()

                    If P_Rtx > 0 Then
                        ' Return totals are computed only in the filtered case. An aggregate query
                        ' without Group By returns one row, so lnD is 1 whenever the query
                        ' succeeds.
                        rstQry = "SELECT Count(" & l3 & ".pno1) AS Nitem, Sum(" & l3 & ".quantity * " & l3 & ".rate1) AS Total, Sum(" & l3 & ".taxamount) AS Tax, Sum(" & l3 & ".discount) AS Dis FROM " & l3 & " Where Ltrim(Rtrim(" & l3 & ".Creditno)) = '" & mksno.ToString.Trim & "' And Ltrim(Rtrim(" & l3 & ".Taxtype)) In (" & P_TaxPlan & ")"
                        rsTemp.Open(rstQry, con1, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
                        lnD = rsTemp.RecordCount

                        If lnD > 0 Then

                            If IsDBNull(rsTemp.Fields("Nitem").Value) = False Then
                                If rsTemp.Fields("Nitem").Value.ToString <> "" Then
                                    rnoi = rsTemp.Fields("Nitem").Value
                                Else
                                    rnoi = 0
                                End If
                            Else
                                rnoi = 0
                            End If

                            If IsDBNull(rsTemp.Fields("Total").Value) = False Then
                                If rsTemp.Fields("Total").Value.ToString <> "" Then
                                    rtotal = Format(Val(rsTemp.Fields("Total").Value.ToString), "########0.00")
                                Else
                                    rtotal = 0
                                End If
                            Else
                                rtotal = 0
                            End If

                            If IsDBNull(rsTemp.Fields("Tax").Value) = False Then
                                If rsTemp.Fields("Tax").Value.ToString <> "" Then
                                    rstax = Format(Val(rsTemp.Fields("Tax").Value.ToString), "########0.00")
                                Else
                                    rstax = 0
                                End If
                            Else
                                rstax = 0
                            End If

                            If IsDBNull(rsTemp.Fields("Dis").Value) = False Then
                                If rsTemp.Fields("Dis").Value.ToString <> "" Then
                                    rstdis = Format(Val(rsTemp.Fields("Dis").Value.ToString), "########0.00")
                                Else
                                    rstdis = 0
                                End If
                            Else
                                rstdis = 0
                            End If

                            ' The return amount is rounded the same way as the purchase gross:
                            ' 199.60 gives Fix 199, then 199.5, which is below Gross, so RK = 200
                            ' and Rroundedoff = 0.40.
                            Rgross = Val(rtotal) + Val(rstax) - Val(rstdis)
                            RK = Fix(Val(Rgross))
                            RK = RK + 0.5
                            If Val(RK) > Val(Rgross) Then
                                RK = RK - 0.5
                            ElseIf Val(RK) < Val(Rgross) Then
                                RK = RK + 0.5
                            End If

                            Rroundedoff = Val(RK) - Val(Rgross)
                            Rroundedoff = Format(Val(Rroundedoff), "########0.00")
                            ' The rounded return amount is stored negated in the freight field,
                            ' for example -200.
                            rfrieght = -Val(RK)

                            ' The net gross deducts the rounded return from the purchase figures,
                            ' for example 1000 + 50 - 20 - 200 = 830, which is then rounded again
                            ' into K and R1.
                            Gross = Val(Total) + Val(stax) - Val(stdis) - Val(RK)
                            K = Fix(Val(Gross))
                            K = K + 0.5
                            If Val(K) > Val(Gross) Then
                                K = K - 0.5
                            ElseIf Val(K) < Val(Gross) Then
                                K = K + 0.5
                            End If

                            R1 = Val(K) - Val(Gross)
                            R1 = Format(Val(R1), "########0.00")
                            ' This update finds the new header by Invno rather than Sno, and
                            ' overwrites the roundedoff and gross written at the earlier update
                            ' with the values net of returns.
                            P_Db.Execute("UPDATE " & h1 & " SET " & h1 & ".Cnoofitem = " & Val(rnoi) & ", " & h1 & ".Camount =" & Val(rtotal) & ", " & h1 & ".Cprodtax = " & Val(rstax) & ", " & h1 & ".Cproddiscount = " & Val(rstdis) & ", " & h1 & ".frieght = " & Val(rfrieght) & ", " & h1 & ".Croundedoff = " & Val(Rroundedoff) & ", " & h1 & ".Cgross = " & Val(RK) & ", " & h1 & ".roundedoff = " & Val(R1) & ", " & h1 & ".gross = " & Val(K) & " Where Ltrim(Rtrim(" & h1 & ".Invno)) = '" & lnstr.ToString.Trim & "'", Missing.Value)
                        End If
                        If Not rsTemp Is Nothing Then rsTemp.Close()
                    End If
                End If
                ' j counts only the purchases that were copied and becomes the function result.
                j = j + 1
                ' Moves to the next free number for the following purchase and rebuilds the key
                ' fragments to match.
                lnstr = Val(lnstr) + 1
                s = "'" & lnstr & "' As Sno"
                s1 = "'" & lnstr & "' As Creditno"
            End If

            ' When lnStop is positive, the work done so far is undone and the function ends at
            ' once.
            If Val(lnStop) > 0 Then
                If CompList.Trim <> "" Then
                    p_Tbl1 = "Transferin"
                    p_Tbl2 = "Transferindetail"
                    p_Tbl3 = "tinreturndetail"

                    ' Subtracts each copied detail line's billed, free and replacement quantity
                    ' from the matching stock row, reversing the additions made during the copy.
                    P_Db.Execute("UPDATE (" & p_Tbl1 & " INNER JOIN " & p_Tbl2 & " ON " & p_Tbl1 & ".Sno = " & p_Tbl2 & ".Sno) INNER JOIN stock ON (" & p_Tbl2 & ".batchno = stock.batchno) AND (" & p_Tbl2 & ".pno1 = stock.pno1) SET stock.quantity = (Stock.quantity - " & p_Tbl2 & ".qtybilled - " & p_Tbl2 & ".qtyfree - " & p_Tbl2 & ".qtyrepl) Where " & p_Tbl1 & ".Sno In (" & CompList & ")", Missing.Value)
                    If P_Ret = True Then
                        ' Adds back the return quantity and free quantity for every copied return
                        ' row, whatever its status.
                        P_Db.Execute("UPDATE (" & p_Tbl1 & " INNER JOIN " & p_Tbl3 & " ON " & p_Tbl1 & ".Sno = " & p_Tbl3 & ".creditno) INNER JOIN stock ON (" & p_Tbl3 & ".batchno = stock.batchno) AND (" & p_Tbl3 & ".pno1 = stock.pno1) SET stock.quantity = (Stock.quantity + " & p_Tbl3 & ".quantity + " & p_Tbl3 & ".quantityfree) Where " & p_Tbl1 & ".Sno In (" & CompList & ")", Missing.Value)
                    End If

                    ' Deletes the copied headers, details and, when returns were carried, return
                    ' rows for every number in CompList.
                    P_Db.Execute("Delete * From " & p_Tbl1 & " Where Ltrim(Rtrim(Sno)) In (" & CompList & ")", Missing.Value)
                    P_Db.Execute("Delete * From " & p_Tbl2 & " Where Ltrim(Rtrim(Sno)) In (" & CompList & ")", Missing.Value)
                    If P_Ret = True Then
                        P_Db.Execute("Delete * From " & p_Tbl3 & " Where Ltrim(Rtrim(Creditno)) In (" & CompList & ")", Missing.Value)
                    End If
                End If

                If Not rsTemp2 Is Nothing Then rsTemp2.Close()

                ' Removes the XXX entry keyed by the table name and the current number, then
                ' leaves before any count is assigned as the result.
                P_Db.Execute("Delete * from XXX where UCASE(sno)='" & p_Tbl1.ToUpper & lnstr.ToUpper & "'", Missing.Value)

                Exit Function
            Else
                ' DelList collects quoted XXX keys, each made of the upper-cased Transferin name
                ' followed by the current number, one for each purchase processed.
                If DelList = "" Then
                    DelList = "'" & h1.ToUpper & lnstr.ToUpper & "'"
                Else
                    DelList = DelList & "," & "'" & h1.ToUpper & lnstr.ToUpper & "'"
                End If
            End If

            rsTemp2.MoveNext()
        Loop

        ' Deletes all collected XXX keys in one statement. If no purchases were found, DelList is
        ' empty and any error from the empty In list is passed over by the handler.
        P_Db.Execute("Delete * from XXX where UCASE(sno) in (" & DelList & ")", Missing.Value)

        If Not rsTemp2 Is Nothing Then rsTemp2.Close()

        ' Returns the number of purchases copied; skipped purchases are not counted.
        Sk_ImportPURToTIN = j
        Exit Function
' Resume Next returns control to the statement after the one that failed, so every error in the
' function is ignored rather than reported.
L0:
        Resume Next

    End Function


End Module
