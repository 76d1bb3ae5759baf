' Converts company orders dated within a range into purchase entries, with their detail lines and
' stock quantities. Orders can optionally be limited to a list of salesperson numbers. Each order
' line is read from the secondary connection, and the party, product and tax plan it refers to are
' passed to the export-check helpers. The line's batch, expiry and rates are resolved, and a
' Purchasedetail row is written for it. The line's quantity is then added to Stock, and a Purchase
' header is created or updated with running totals and a rounded invoice amount. Purchase serial
' numbers continue from the highest existing one. A new purchase starts whenever the order serial
' differs from the previous row's, and the function returns how many purchases it started.
Imports Microsoft.Office.Interop.Access

Partial Module Sk_ModImportData
    Public Function Sk_ImportPurchaseOrderToPurchase(ByRef p_Dt1 As Object, ByRef p_Dt2 As Object, ByRef P_Db As Dao.Database, ByRef P_Db1 As Dao.Database, ByRef Con As ADODB.Connection, ByRef con1 As ADODB.Connection, ByRef P_Tdb As Object, ByRef P_StockFld As Object, Optional ByRef P_Salesman As Object = Nothing, Optional ByRef P_STx As Object = Nothing, Optional ByRef P_Cancel As Boolean = False)
        '************* Version Macro Beginning *************
        '$Version=1.0.0$
        '$Comments=P_ImportPurchaseOrderToPurchase$$
        '$AccessType = ExternalACx$
        '************* Version Macro Ending *************
        On Error GoTo ErrFunction
        '----------------------------------------------------------------------------------------------------------
        If p_Dt1 Is Nothing Then p_Dt1 = ""
        If p_Dt2 Is Nothing Then p_Dt2 = ""
        If P_StockFld Is Nothing Then P_StockFld = ""
        If P_Salesman Is Nothing Then P_Salesman = ""
        If P_STx Is Nothing Then P_STx = ""
        Dim F_Name As String
        Dim L_Name As String
        Dim I_Count As Integer
        Dim tmpTaxDesc As String
        Dim tmpPurchase As Double
        Dim tmpTotalWSGST As Double
        Dim tmpTotalTax As Integer
        Dim tmpItems As Integer
        Dim tmpTax As Integer
        Dim tmpReplace As Integer
        Dim tmpExpiry As String
        Dim tmpBatch As String
        Dim MyConversion As Double
        Dim MyIndex As Integer
        Dim tmpCheck As Integer
        Dim Tmp_Qty As Double
        Dim tmpSno As String
        Dim tmpContraSno As String
        Dim tmpItemCount As Integer
        Dim tmpTaxPer As Double
        Dim tmpTax1 As String
        Dim tmpSNO1 As String
        Dim tmpPCode As Integer
        Dim TmpTrnSNO As String
        Dim tmpINSNO As String
        Dim tmpRate As Double
        Dim tmpSRate As Double
        Dim DisAmt As Double
        Dim roundoff As Double
        Dim FNetAmount As Double
        Dim REsults As Double
        Dim tmpPNo As Integer
        Dim tmpPNo1 As Integer
        Dim tmpBQty As Double
        Dim tmpFQty As Double
        Dim tmpPnrep As Integer
        Dim tmpQuantity As Double
        Dim tmpTaxID As Integer
        Dim tmpMRP As Double
        Dim tmpMRP1 As Double
        Dim tmpSRate1 As Double
        Dim tmpPRate1 As Double
        Dim Gamount As Double
        Dim tmpCostPrice As Double
        Dim tmpValue As Double
        Dim tmpPPrice As Double
        Dim tmpTaxData As Double
        Dim tmpPTaxData As Double
        Dim tmpSDate As String
        Dim tmpPCode1 As Integer
        Dim Tmp_deptno As Integer
        Dim Tmp_deptno1 As Integer
        Dim SqlStr As String
        Dim strSql As String
        Dim Tmp_Order As Integer
        Dim TmpLastCol As Integer
        Dim tmpMcaption As String
        Dim cn As Integer
        Dim cmd As Integer
        Dim tmptaxable As Integer
        Dim cntr As Integer
        Dim PurchaseOrder As Integer
        Dim tmpSRate2 As Double
        Dim tmpSRate3 As Double
        Dim tmpSRate4 As Double
        dim qryattachdb
        Dim Myrs As New ADODB.Recordset
        Dim TMPSQL As String
        Dim Rs As New ADODB.Recordset
        Dim Rs1 As New ADODB.Recordset
        Dim MySQL As String
        Dim Tmp_No As Integer
        Dim tmpbillNo As Integer
        Dim MyRec As New ADODB.Recordset
        ' Val makes the maximum numeric rather than textual, so "10" beats "9"; on an empty table
        ' Max returns Null, whose ToString is empty, giving 0 and a first purchase number of 1.
        MySQL = "Select Max(Val(Sno)) As Sv From Purchase"
        Myrs.Open(MySQL, Con, 3, -1)
        If Myrs.Fields("Sv").Value.ToString <> "" Then
            Tmp_No = Myrs.Fields("Sv").Value
        Else
            Tmp_No = 0
        End If
        If Not (Myrs Is Nothing) Then Myrs.Close()
        ' tmpbillNo holds the next unused purchase serial and is advanced once for each new order
        ' met in the loop.
        tmpbillNo = Val(Tmp_No) + 1
        Dim tmpCustno As Integer
        Dim tmpPRate As Double      
        Dim Tmp_ST As Integer
        Dim Tmp_ST1 As Integer
        Dim Tmp_Term As Integer
        Dim MyBal As Double
        Dim TmpSTx As String
        Dim TmpyouSave As Double
        Dim Tmp_Sman As Integer
        Dim batchfld() As String
        Dim Tmp_StockMat As Integer
        Dim Tmp_Stockfld() As String
        Dim Tmp_Sno As String

        ' The salesperson filter applies only when P_STx is a positive number and a salesperson
        ' list was given; the list is turned into a SQL IN list by Sk_SqlInList.
        If Val(P_STx) > 0 And P_Salesman.ToString.Trim <> "" Then
            ' Both queries return one row per order line, with the Last() values from any matching
            ' stock rows kept as fallbacks and the product's purchase tax, MRP and sale rate
            ' alongside.
            SqlStr = "SELECT companyorder.sno As sno, companyorder.date As [date], companyorder.pcode As pcode, companyorderdetail.pno1 As pno1, companyorderdetail.quantity AS Qty, companyorderdetail.free As Free, companyorderdetail.rate As Rate, Last(stock.batchno) AS batchno, Last(stock.expdate) AS expdate, Last(stock.purchaserate) AS Purchaserate, Last(stock.salerate) AS salerate, Last(stock.mrp) AS mrp, product.PURCHASETAX As Taxper,product.mrp As mrp1,product.Salerate As Srate1  FROM ((companyorder INNER JOIN companyorderdetail ON companyorder.sno = companyorderdetail.sno) LEFT JOIN stock ON companyorderdetail.pno1 = stock.pno1) INNER JOIN product ON companyorderdetail.pno1 = product.pno1 Where companyorder.date Between #" & Replace(CStr(p_Dt1), "#", "") & "# And #" & Replace(CStr(p_Dt2), "#", "") & "# And companyorder.Salespersonno In (" & Sk_SqlInList(CStr(P_Salesman)) & ") GROUP BY companyorder.sno, companyorder.date, companyorder.pcode, companyorderdetail.pno1, companyorderdetail.rate, product.PURCHASETAX,companyorderdetail.quantity, companyorderdetail.free,product.mrp,product.Salerate"
        Else
            SqlStr = "SELECT companyorder.sno As sno, companyorder.date As [date], companyorder.pcode As pcode, companyorderdetail.pno1 As pno1, companyorderdetail.quantity AS Qty, companyorderdetail.free As Free, companyorderdetail.rate As Rate, Last(stock.batchno) AS batchno, Last(stock.expdate) AS expdate, Last(stock.purchaserate) AS Purchaserate, Last(stock.salerate) AS salerate, Last(stock.mrp) AS mrp, product.PURCHASETAX As Taxper,product.mrp As mrp1,product.Salerate As Srate1  FROM ((companyorder INNER JOIN companyorderdetail ON companyorder.sno = companyorderdetail.sno) LEFT JOIN stock ON companyorderdetail.pno1 = stock.pno1) INNER JOIN product ON companyorderdetail.pno1 = product.pno1 Where companyorder.date Between #" & Replace(CStr(p_Dt1), "#", "") & "# And #" & Replace(CStr(p_Dt2), "#", "") & "# GROUP BY companyorder.sno, companyorder.date, companyorder.pcode, companyorderdetail.pno1, companyorderdetail.rate, product.PURCHASETAX,companyorderdetail.quantity, companyorderdetail.free,product.mrp,product.Salerate"
        End If
        ' A static cursor (type 3) is used so RecordCount gives the real row count.
        Rs1.Open(SqlStr, con1, 3, -1)
        Tmp_deptno1 = Rs1.RecordCount
        If Val(Tmp_deptno1) > 0 Then
            Tmp_Order = TmpLastCol + 2
        End If
        cmd = 1
        tmpMcaption = "Date Wise Import From " & Format(pms.cdt1, "dd/MM/yy") & " To " & Format(pms.cdt2, "dd/MM/yy")
        Dim tmpSno2 As String
        ' Rows of one order must arrive next to each other, since a new purchase is started each
        ' time the order serial changes from the previous row's.
        Do While Not Rs1.EOF
            If Not IsDBNull(Rs1.Fields("Sno").Value) Then
                If Rs1.Fields("Sno").Value.ToString <> "" Then
                    tmpSno2 = Rs1.Fields("Sno").Value
                Else
                    tmpSno2 = ""
                End If
            Else
                tmpSno2 = ""
            End If
            ' An empty or null order date falls back to today's date.
            If Not IsDBNull(Rs1.Fields("date").Value) Then
                If Rs1.Fields("date").Value.ToString <> "" Then
                    tmpSDate = Rs1.Fields("date").Value
                Else
                    tmpSDate = Today
                End If
            Else
                tmpSDate = Today
            End If
            If Not IsDBNull(Rs1.Fields("Pcode").Value) Then
                If Rs1.Fields("Pcode").Value.ToString <> "" Then
                    tmpPCode1 = Rs1.Fields("Pcode").Value
                Else
                    tmpPCode1 = 0
                End If
            Else
                tmpPCode1 = 0
            End If
            ' The party is checked only when a positive party code was read.
            If Val(tmpPCode1) > 0 Then
                Call Sk_CheckExportParty(tmpPCode1, P_Db, P_Db1, Con, con1, P_Tdb)
            End If
            If Not IsDBNull(Rs1.Fields("Pno1").Value) Then
                If Rs1.Fields("Pno1").Value.ToString <> "" Then
                    tmpPNo = Rs1.Fields("Pno1").Value
                Else
                    tmpPNo = 0
                End If
            Else
                tmpPNo = 0
            End If
            ' Stock rows for the product are sorted newest entdate first, so the fields read below
            ' come from the most recent stock entry.
            TMPSQL = "Select * From Stock Where Pno1 = (" & Val(tmpPNo) & ") Order By entdate DESC"
            Myrs.Open(TMPSQL, Con, 2, -1)
            If Not IsDBNull(Myrs.Fields("batchno").Value) Then
                If Myrs.Fields("batchno").Value.ToString <> "" Then
                    tmpBatch = Myrs.Fields("batchno").Value
                Else
                    tmpBatch = ""
                End If
            Else
                tmpBatch = ""
            End If
            If Not IsDBNull(Myrs.Fields("expdate").Value) Then
                If Myrs.Fields("expdate").Value.ToString <> "" Then
                    tmpExpiry = Myrs.Fields("expdate").Value
                Else
                    tmpExpiry = ""
                End If
            Else
                tmpExpiry = ""
            End If
            If Not IsDBNull(Myrs.Fields("salerate").Value) Then
                If Myrs.Fields("salerate").Value.ToString <> "" Then
                    tmpSRate = CDbl(Myrs.Fields("salerate").Value)
                Else
                    tmpSRate = 0
                End If
            Else
                tmpSRate = 0
            End If
            If Not IsDBNull(Myrs.Fields("mrp").Value) Then
                If Myrs.Fields("mrp").Value.ToString <> "" Then
                    tmpMRP = CDbl(Myrs.Fields("mrp").Value)
                Else
                    tmpMRP = 0
                End If
            Else
                tmpMRP = 0
            End If
            Myrs.Close()
            ' If the latest stock row gave no batch, batch, expiry, sale rate and MRP are all
            ' taken from the query's Last() values instead; a batch still missing becomes "." so
            ' the stock match and insert below have a non-blank key.
            If tmpBatch.Trim = "" Then
                If Not IsDBNull(Rs1.Fields("batchno").Value) Then
                    If Rs1.Fields("batchno").Value.ToString <> "" Then
                        tmpBatch = Rs1.Fields("batchno").Value
                    Else
                        tmpBatch = "."
                    End If
                Else
                    tmpBatch = "."
                End If
                If Not IsDBNull(Rs1.Fields("expdate").Value) Then
                    If Rs1.Fields("expdate").Value.ToString <> "" Then
                        tmpExpiry = Rs1.Fields("expdate").Value
                    Else
                        tmpExpiry = ""
                    End If
                Else
                    tmpExpiry = ""
                End If
                If Not IsDBNull(Rs1.Fields("salerate").Value) Then
                    If Rs1.Fields("salerate").Value.ToString <> "" Then
                        tmpSRate = CDbl(Rs1.Fields("salerate").Value)
                    Else
                        tmpSRate = 0
                    End If
                Else
                    tmpSRate = 0
                End If
                If Not IsDBNull(Rs1.Fields("mrp").Value) Then
                    If Rs1.Fields("mrp").Value.ToString <> "" Then
                        tmpMRP = CDbl(Rs1.Fields("mrp").Value)
                    Else
                        tmpMRP = 0
                    End If
                Else
                    tmpMRP = 0
                End If
            End If
            ' The product is checked only when a positive product number was read.
            If Val(tmpPNo) > 0 Then
                Call Sk_CheckExportProduct(tmpPNo, P_Db, P_Db1, Con, con1, P_Tdb)
            End If
            If Not IsDBNull(Rs1.Fields("Qty").Value) Then
                If Rs1.Fields("Qty").Value.ToString <> "" Then
                    tmpBQty = CDbl(Rs1.Fields("Qty").Value)
                Else
                    tmpBQty = 0
                End If
            Else
                tmpBQty = 0
            End If
            If Not IsDBNull(Rs1.Fields("Free").Value) Then
                If Rs1.Fields("Free").Value.ToString <> "" Then
                    tmpFQty = CDbl(Rs1.Fields("Free").Value)
                Else
                    tmpFQty = 0
                End If
            Else
                tmpFQty = 0
            End If
            If Rs1.Fields("rate").Value.ToString <> "" Then
                tmpRate = CDbl(Rs1.Fields("rate").Value)
            Else
                tmpRate = CDbl(Rs1.Fields("rate").Value)
            End If
            If Not IsDBNull(Rs1.Fields("srate1").Value) Then
                If Rs1.Fields("srate1").Value.ToString <> "" Then
                    tmpSRate1 = CDbl(Rs1.Fields("srate1").Value)
                Else
                    tmpSRate1 = 0
                End If
            Else
                tmpSRate1 = 0
            End If
            If Not IsDBNull(Rs1.Fields("mrp1").Value) Then
                If Rs1.Fields("mrp1").Value.ToString <> "" Then
                    tmpMRP1 = CDbl(Rs1.Fields("mrp1").Value)
                Else
                    tmpMRP1 = 0
                End If
            Else
                tmpMRP1 = 0
            End If
            ' Zero MRP or sale rate falls back to the product master's values, for example stock
            ' MRP 0 and product MRP 45 gives 45.
            If Val(tmpMRP) = 0 Then tmpMRP = Val(tmpMRP1)
            If Val(tmpSRate) = 0 Then tmpSRate = Val(tmpSRate1)
            If Not IsDBNull(Rs1.Fields("Taxper").Value) Then
                If Rs1.Fields("Taxper").Value.ToString <> "" Then
                    tmpTax1 = Rs1.Fields("Taxper").Value
                Else
                    ' A missing tax percentage becomes "0", which is not blank, so the tax plan
                    ' check and the tax calculation still run for it.
                    tmpTax1 = 0
                End If
            Else
                tmpTax1 = 0
            End If
            If tmpTax1.Trim <> "" Then
                Call Sk_CheckExportTaxPlan(tmpTax1, P_Db, P_Db1, Con, con1, P_Tdb)
            End If
            ' The line value is billed quantity times rate, rounded to two decimals by formatting,
            ' for example 100 × 10.005 = 1000.50.
            tmpValue = (Val(tmpBQty) * Val(tmpRate))
            tmpValue = Format(Val(tmpValue), "########0.00")
            '************** The Product wise Tax Calculation *****************
            If tmpTax1 <> "" Then
                ' The line's tax comes from Sk_ProdTaxAmt_130510, called with the tax percentage,
                ' billed quantity, rate, MRP and free quantity; free quantity is not part of the
                ' line value.
                tmpPTaxData = Sk_ProdTaxAmt_130510(tmpTax1, tmpBQty, tmpRate, tmpMRP, tmpFQty, 0, Con)
            Else
                tmpPTaxData = 0
            End If
            ' The net rate spreads value plus tax over billed and free units, for example (1000 +
            ' 50) / (100 + 10) = 9.54545…, formatted to 9.5455.
            DisAmt = (Val(tmpValue) + Val(tmpPTaxData)) / (Val(tmpBQty) + Val(tmpFQty))
            DisAmt = Format(Val(DisAmt), "########0.0###")
            ' On a new order, the next purchase serial is taken and the running totals are reset.
            ' The purchase count is raised, and the serial is added to a quoted list, for example
            ' '11' and then '11','12'.
            If tmpSno2 <> tmpSno Then
                tmpTaxDesc = tmpbillNo
                tmpbillNo = Val(tmpbillNo) + 1
                tmpTotalWSGST = 0
                tmpTax = 0
                tmpTotalTax = 0
                tmpItems = Val(tmpItems) + 1
                If tmpContraSno = "" Then
                    tmpContraSno = "'" & tmpTaxDesc & "'"
                Else
                    tmpContraSno = tmpContraSno & ",'" & tmpTaxDesc & "'"
                End If
            End If
            ' tmpSno is updated only after the comparison above, so at that check it still holds
            ' the previous row's order serial.
            If Not IsDBNull(Rs1.Fields("Sno").Value) Then
                If Rs1.Fields("Sno").Value.ToString <> "" Then
                    tmpSno = Rs1.Fields("Sno").Value
                Else
                    tmpSno = ""
                End If
            Else
                tmpSno = ""
            End If
            ' The detail table is opened filtered on the new serial only to give an updatable
            ' recordset (optimistic lock) for AddNew.
            tmpINSNO = "Select * From Purchasedetail Where Sno = '" & tmpTaxDesc & "'"
            Myrs.Open(tmpINSNO, Con, 3, 2)
            Myrs.AddNew()
            Myrs.Fields("Sno").Value = tmpTaxDesc
            Myrs.Fields("Pno1").Value = Val(tmpPNo)
            Myrs.Fields("batchno").Value = tmpBatch
            ' Expiry is written only when known, leaving the column's default otherwise.
            If tmpExpiry <> "" Then
                Myrs.Fields("expdate").Value = tmpExpiry
            End If
            Myrs.Fields("qtybilled").Value = Val(tmpBQty)
            Myrs.Fields("qtyfree").Value = Val(tmpFQty)
            Myrs.Fields("purchaserate").Value = Val(tmpRate)
            Myrs.Fields("salerate").Value = Val(tmpSRate)
            Myrs.Fields("mrp").Value = Val(tmpMRP)
            Myrs.Fields("Netrate").Value = Val(DisAmt)
            ' The net amount covers billed units only, at the net rate, for example 9.5455 × 100 =
            ' 954.55.
            Tmp_Qty = Val(DisAmt) * Val(tmpBQty)
            Myrs.Fields("Netamount").Value = Format(Val(Tmp_Qty), "########0.00")
            Myrs.Fields("total").Value = Format(Val(tmpValue), "########0.00")
            If tmpTax1 <> "" Then
                Myrs.Fields("Taxper").Value = tmpTax1
            End If
            ' Running totals across the current order's lines feed the Purchase header written
            ' below.
            tmpTotalWSGST = Val(tmpTotalWSGST) + Val(tmpValue)
            Myrs.Fields("TAX").Value = Format(Val(tmpPTaxData), "########0.00")
            tmpTotalTax = Val(tmpTotalTax) + Val(tmpPTaxData)
            tmpTax = Val(tmpTax) + 1
            Myrs.Update()
            If Not (Myrs Is Nothing) Then Myrs.Close()
            ' Stock grows by billed plus free units.
            tmpQuantity = (Val(tmpBQty) + Val(tmpFQty))
            ' The quantity goes to the stock row with the same product and trimmed batch; quotes
            ' in the batch are doubled for the SQL literal.
            P_Db.Execute("UPDATE Stock SET Stock.Quantity = (Stock.Quantity + " & CStr(Val(tmpQuantity)) & " ) Where Val(Stock.Pno1) = '" & tmpPNo & "' And Ltrim(Rtrim(Stock.Batchno)) = '" & Replace(tmpBatch.Trim, "'", "''") & "'")
            tmpCheck = P_Db.RecordsAffected
            ' When no stock row matched, a new one is inserted with this quantity, the purchase
            ' rate and the net rate.
            If Val(tmpCheck) = 0 Then
                P_Db.Execute("INSERT Into Stock (Pno1,Batchno,Quantity,Purchaserate,Netrate) VALUES ('" & CStr(Val(tmpPNo)) & "','" & Replace(tmpBatch, "'", "''") & "', '" & CStr(Val(tmpQuantity)) & "','" & CStr(Val(tmpRate)) & "','" & CStr(Val(DisAmt)) & "')")
            End If
            If Not IsDBNull(Rs1.Fields("Pcode").Value) Then
                If Rs1.Fields("Pcode").Value.ToString <> "" Then
                    tmpPCode = Rs1.Fields("Pcode").Value
                Else
                    tmpPCode = 0
                End If
            Else
                tmpPCode = 0
            End If
            ' The header is looked up by the new serial. If none exists it is added, and serial,
            ' date and party are set once, while item count and totals are rewritten on every line
            ' of the order.
            TmpTrnSNO = "Select * From Purchase Where Sno = '" & tmpTaxDesc & "'"
            Myrs.Open(TmpTrnSNO, Con, 3, 2)
            tmpCustno = Myrs.RecordCount
            If tmpCustno = 0 Then
                Myrs.AddNew()
            End If
            If tmpCustno = 0 Then Myrs.Fields("Sno").Value = tmpTaxDesc
            If tmpCustno = 0 Then Myrs.Fields("Sdate").Value = tmpSDate
            If tmpCustno = 0 Then Myrs.Fields("Pcode").Value = Val(tmpPCode)
            Myrs.Fields("noitem").Value = Val(tmpTax)
            Myrs.Fields("total").Value = Val(tmpTotalWSGST)
            Myrs.Fields("prodtax").Value = Val(tmpTotalTax)
            ' Rounding goes to the nearest half unit. For 1234.30, 1234.5 is above the amount, so
            ' the result is 1234.00 and roundoff is -0.30. For 1234.70 the result is 1235.00 and
            ' roundoff 0.30, and 1234.50 stays as it is with roundoff 0.
            MyBal = Val(tmpTotalWSGST) + Val(tmpTotalTax)
            REsults = Fix(Val(MyBal))
            REsults = REsults + 0.5
            If Val(REsults) > Val(MyBal) Then
                REsults = REsults - 0.5
            ElseIf Val(REsults) < Val(MyBal) Then
                REsults = REsults + 0.5
            End If
            roundoff = Val(REsults) - Val(MyBal)
            roundoff = Format(Val(roundoff), "########0.00")
            Myrs.Fields("roundedoff").Value = Val(roundoff)
            ' Gross and invoice amount both take the rounded total.
            Myrs.Fields("Gross").Value = Val(REsults)
            Myrs.Fields("invamt").Value = Val(REsults)
            ' A new header is saved with Update, and an existing one is saved with UpdateBatch(1),
            ' which affects only the current record.
            If tmpCustno = 0 Then
                Myrs.Update()
            Else
                Myrs.UpdateBatch(1)
            End If
            If tmpCustno = 0 Then
                Myrs.Update()
            Else
                Myrs.UpdateBatch(1)
            End If
            Myrs.Close()
            tmpMcaption = "PUR-ORDER->PURCHASE: " & tmpSno2 & "->" & tmpTaxDesc
            ' When cn is positive, stock is first reduced by the billed, free and replacement
            ' quantities of every purchase made in this run. The Purchase and Purchasedetail rows
            ' for those serials are then deleted, and the function exits. The stock update must
            ' run first, because its join needs the detail rows that the deletes remove.
            If Val(cn) > 0 Then
                If tmpContraSno.Trim <> "" Then
                    F_Name = "Purchase"
                    L_Name = "Purchasedetail"
                    P_Db.Execute("UPDATE (" & F_Name & " INNER JOIN " & L_Name & " ON " & F_Name & ".Sno = " & L_Name & ".Sno) INNER JOIN stock ON (" & L_Name & ".batchno = stock.batchno) AND (" & L_Name & ".pno1 = stock.pno1) SET stock.quantity = (Stock.quantity - " & L_Name & ".qtybilled - " & L_Name & ".qtyfree - " & L_Name & ".qtyrepl) Where " & F_Name & ".Sno In (" & tmpContraSno & ")")
                    P_Db.Execute("Delete * From " & F_Name & " Where Ltrim(Rtrim(Sno)) In (" & tmpContraSno & ")")
                    P_Db.Execute("Delete * From " & L_Name & " Where Ltrim(Rtrim(Sno)) In (" & tmpContraSno & ")")
                End If
                If Not (Rs1 Is Nothing) Then Rs1.Close()
                Exit Function
            End If
            Rs1.MoveNext()
        Loop
        If Not (Rs1 Is Nothing) Then Rs1.Close()
        ' The result is the number of purchases started, one per distinct order serial met.
        Sk_ImportPurchaseOrderToPurchase = tmpItems
        Exit Function
        '***********************************************************************************************************************
ErrFunction:
        ' Any runtime error continues at the statement after the one that failed, so the loop
        ' carries on with whatever values the variables already hold.
        Resume Next
    End Function

    ''' <summary>
    ''' Builds a SQL IN list from comma-separated text. Pure digit items stay bare, and other items
    ''' are single-quoted with inner quotes doubled. An item already in quotes is unwrapped first,
    ''' so it is not quoted twice. For example, "3, 5,abc,'x''y'" gives 3,5,'abc','x''y'. Blank
    ''' items are skipped, and empty input returns "".
    ''' </summary>
    Private Function Sk_SqlInList(ByVal P_List As String) As String
        Dim MyResult As String = ""
        For Each MyPart As String In P_List.Split(","c)
            Dim MyItem As String = MyPart.Trim
            If MyItem = "" Then Continue For
            Dim MyIsNumber As Boolean = True
            For Each MyChar As Char In MyItem
                ' Only the characters 0 to 9 count as a number, so "-1" or "2.5" are quoted as
                ' text.
                If MyChar < "0"c OrElse MyChar > "9"c Then
                    MyIsNumber = False
                    Exit For
                End If
            Next
            If Not MyIsNumber Then
                If MyItem.Length >= 2 AndAlso MyItem.StartsWith("'") AndAlso MyItem.EndsWith("'") Then
                    MyItem = MyItem.Substring(1, MyItem.Length - 2).Replace("''", "'")
                End If
                MyItem = "'" & Replace(MyItem, "'", "''") & "'"
            End If
            If MyResult = "" Then
                MyResult = MyItem
            Else
                MyResult = MyResult & "," & MyItem
            End If
        Next
        Return MyResult
    End Function
    
End Module
