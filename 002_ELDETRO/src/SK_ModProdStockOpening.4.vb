' Saves the grid row currently selected on a form into the Prodstockopening and Stock tables, then
' writes a "STOCK EDIT" user-log entry. Each table is handled the same way: it is queried by
' product number and trimmed batch number, an existing record is edited through the recordset, and
' otherwise a new row is inserted with concatenated SQL, but only when the batch is not blank.
' Throughout, asProjectType() = "PMSR" selects a strip/tablet layout whose totals come from
' SK_GetProdStockOpeningQty, while other project types store quantity and free quantity directly,
' plus the tax and batch-description columns. The Stock quantity is re-based only when P_Type > 0,
' by removing the previous opening quantity held in Text13/Text14 and adding the new one. The form
' is late-bound and must expose MSHFlexGrid1, Text13, Text14 and Text15.
Partial Module SK_ModProdStockOpening

    ''' <summary>
    ''' rKfrm is used late-bound, so a missing control or grid column fails only at run time. P_Type
    ''' matters only in the Stock update: 0 keeps the stored stock quantity and still refreshes the
    ''' rates and other fields, while any positive value recomputes the quantity.
    ''' </summary>
    Public Sub SK_ModifyProdStockOpening(ByRef rKfrm As Object, Optional ByRef P_Type As Integer = 0)
        'first code P_Type Default Value 0 
        'second code P_Type Default Value 1
        On Error GoTo ERR1
        Dim tabqty As Double
        Dim stripqty As Double
        Dim PRow As Integer
        Dim newQty As Double
        Dim HpQty As Double
        Dim q As Double
        Dim rCount As Integer
        Dim iOpnYM As Integer
        Dim iBno As Integer
        Dim strSQL1 As String = String.Empty
        Dim Bno As String = String.Empty
        Dim PNo As Integer
        Dim CRow As Integer
        Dim cntRow As Integer
        Dim stkWqty As Double
        Dim stkWofQty As Double
        Dim RS As ADODB.Recordset
        Dim rs1 As ADODB.Recordset
        Dim strSQL As String = String.Empty
        Dim strOpnSQL As String = String.Empty
        Dim strExpDate As String = String.Empty
        Dim strOpnDate As String = String.Empty
        Dim strDate As String = String.Empty
        Dim strBcode As String
        Dim UserLogList As New List(Of PmsUtl.UserLogModel)
        With rKfrm
            cntRow = 0
            stkWqty = 0
            stkWofQty = 0
            ' Grid columns used for the row: 1 batch, 2 expiry, 3 quantity (strips under PMSR), 4
            ' free, 5 tablets, 6 Mrp, 7 sale rate, 8 trade rate, 9 inst rate, 10 purchase rate, 11
            ' scheme, 12 discount, 13 excise, 14 net rate, 15 product number, 16 godown, 22
            ' PRATEWEXCISE, 27 invoice, 28 opening date, 29 supplier, 31-46 taxes and batch
            ' details.
            CRow = .MSHFlexGrid1.Row
            PNo = .MSHFlexGrid1.TextMatrix(CRow, 15)
            Bno = .MSHFlexGrid1.TextMatrix(CRow, 1).Trim
            ' The batch goes into SQL literals, so each single quote is doubled. For example, 12'A
            ' becomes 12''A. Bno keeps the raw text for the blank checks and the log entry.
            strBcode = Bno.Replace("'", "''")   '' For Single quote in Batchno 
            iBno = .MSHFlexGrid1.TextMatrix(PRow, 19)
            iOpnYM = .MSHFlexGrid1.TextMatrix(PRow, 20)
            UserLogList = New List(Of PmsUtl.UserLogModel)
            ' The log entry is built from the row before anything is written. It is passed to
            ' WriteUserlog_Thread only after both tables have been processed.
            UserLogList.Add(New PmsUtl.UserLogModel(PNo, Bno, 0.0, Val(.MSHFlexGrid1.TextMatrix(CRow, 12)), "N", 0))
            RS = New ADODB.Recordset
            rs1 = New ADODB.Recordset
            strSQL = ""
            ' In the SQL text a valid date becomes a #...# literal and anything else becomes the
            ' unquoted word Null. This pair of strings feeds only the INSERT statements; the
            ' recordset paths assign values instead.
            If IsDate(.MSHFlexGrid1.TextMatrix(CRow, 2)) Then
                strExpDate = "#" & .MSHFlexGrid1.TextMatrix(CRow, 2) & "#"
            Else
                strExpDate = "Null"
            End If
            If IsDate(.MSHFlexGrid1.TextMatrix(CRow, 28)) Then
                strOpnDate = "#" & .MSHFlexGrid1.TextMatrix(CRow, 28) & "#"
            Else
                strOpnDate = "Null"
            End If
            ' The match is on the numeric value of Pno1 and the trimmed batchno, so stored padding
            ' or leading zeros do not stop a record from matching.
            strOpnSQL = "Select * from Prodstockopening Where Val(Pno1) = '" & PNo.ToString.Trim & "' And Trim(batchno) = '" & strBcode & "'"
            ' Opened static with pessimistic locking, so the fields of the first matching record
            ' can be edited in place. RecordCount is then the number of rows sharing this product
            ' and batch.
            RS.Open(strOpnSQL, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)
            rCount = RS.RecordCount

            ' Edit path: the record already exists, so only its fields are overwritten. Key
            ' columns Pno1 and batchno are left as they are.
            If rCount > 0 Then
                If IsDate(.MSHFlexGrid1.TextMatrix(CRow, 2)) Then
                    RS.Fields("Expdate").Value = .MSHFlexGrid1.TextMatrix(CRow, 2)
                Else
                    RS.Fields("Expdate").Value = System.DBNull.Value
                End If
                ' Under PMSR the strip count (col 3) and tablet count (col 5) are stored
                ' separately. Quantity holds their combined value as computed by
                ' SK_GetProdStockOpeningQty, which also takes the product number and columns 19
                ' and 20.
                If asProjectType() = "PMSR" Then 'sk080223
                    RS.Fields("Quantitystrip").Value = Val(.MSHFlexGrid1.TextMatrix(CRow, 3))
                    RS.Fields("Quantitytab").Value = Val(.MSHFlexGrid1.TextMatrix(CRow, 5)) 'sk070223
                    q = SK_GetProdStockOpeningQty(Val(.MSHFlexGrid1.TextMatrix(CRow, 3)), Val(.MSHFlexGrid1.TextMatrix(CRow, 5)), Val(.MSHFlexGrid1.TextMatrix(CRow, 15)), Val(.MSHFlexGrid1.TextMatrix(CRow, 19)), Val(.MSHFlexGrid1.TextMatrix(CRow, 20)), 1)
                    RS.Fields("Quantity").Value = Val(q)
                    'sk240902 To Update PRATEWEXCISE
                    RS.Fields("PRATEWEXCISE").Value = Val(.MSHFlexGrid1.TextMatrix(CRow, 22))
                    'sk240902 end
                    'SK210223
                    If .MSHFlexGrid1.TextMatrix(CRow, 28) <> "" Then
                        ' Any non-empty text in column 28 is stored as dd/MM/yyyy; empty text
                        ' clears the field. The INSERT path instead uses the IsDate check made
                        ' earlier.
                        RS.Fields("openingdate").Value = Format(.MSHFlexGrid1.TextMatrix(CRow, 28), "dd/MM/yyyy")
                    Else
                        RS.Fields("openingdate").Value = System.DBNull.Value
                    End If

                    RS.Fields("suppcode").Value = Val(.MSHFlexGrid1.TextMatrix(CRow, 29))
                    RS.Fields("pinvno").Value = .MSHFlexGrid1.TextMatrix(CRow, 27).ToString.Trim
                    'SK210223 end
                Else
                    ' For other project types the quantity and free quantity come straight from
                    ' the grid, with no unit conversion, together with the trade and inst rates
                    ' and the tax and batch-detail columns.
                    RS.Fields("quantity").Value = Val(.MSHFlexGrid1.TextMatrix(CRow, 3))
                    RS.Fields("quantityfree").Value = Val(.MSHFlexGrid1.TextMatrix(CRow, 4))
                    RS.Fields("traderate").Value = Val(.MSHFlexGrid1.TextMatrix(CRow, 8))
                    RS.Fields("instrate").Value = Val(.MSHFlexGrid1.TextMatrix(CRow, 9))
                    RS.Fields("SALETAX").Value = .MSHFlexGrid1.TextMatrix(CRow, 31).ToString.Trim
                    RS.Fields("ToutTax").Value = .MSHFlexGrid1.TextMatrix(CRow, 32).ToString.Trim
                    RS.Fields("PURCHASETAX").Value = .MSHFlexGrid1.TextMatrix(CRow, 33).ToString.Trim
                    RS.Fields("TinTax").Value = .MSHFlexGrid1.TextMatrix(CRow, 34).ToString.Trim
                    RS.Fields("batchdisplayname").Value = .MSHFlexGrid1.TextMatrix(CRow, 36).ToString.Trim
                    RS.Fields("bSIZE").Value = .MSHFlexGrid1.TextMatrix(CRow, 37).ToString.Trim
                    RS.Fields("bColor").Value = .MSHFlexGrid1.TextMatrix(CRow, 38).ToString.Trim
                    RS.Fields("pWeight").Value = .MSHFlexGrid1.TextMatrix(CRow, 39).ToString.Trim
                    RS.Fields("bLength").Value = .MSHFlexGrid1.TextMatrix(CRow, 40).ToString.Trim
                    RS.Fields("bDesc1").Value = .MSHFlexGrid1.TextMatrix(CRow, 41).ToString.Trim
                    RS.Fields("bDesc2").Value = .MSHFlexGrid1.TextMatrix(CRow, 42).ToString.Trim
                    RS.Fields("bDesc3").Value = .MSHFlexGrid1.TextMatrix(CRow, 43).ToString.Trim
                    RS.Fields("bDesc4").Value = .MSHFlexGrid1.TextMatrix(CRow, 44).ToString.Trim
                    RS.Fields("bDesc5").Value = .MSHFlexGrid1.TextMatrix(CRow, 45).ToString.Trim
                    RS.Fields("bImage").Value = .MSHFlexGrid1.TextMatrix(CRow, 46).ToString.Trim
                End If
                RS.Fields("Mrp").Value = Val(.MSHFlexGrid1.TextMatrix(CRow, 6))
                RS.Fields("Salerate").Value = Val(.MSHFlexGrid1.TextMatrix(CRow, 7))
                RS.Fields("Purchaserate").Value = Val(.MSHFlexGrid1.TextMatrix(CRow, 10))
                ' A blank scheme explicitly clears Scheme here. The Stock update further down
                ' leaves an existing scheme untouched when the cell is blank.
                If .MSHFlexGrid1.TextMatrix(CRow, 11).ToString.Trim <> "" Then RS.Fields("Scheme").Value = .MSHFlexGrid1.TextMatrix(CRow, 11).ToString.Trim Else RS.Fields("Scheme").Value = System.DBNull.Value 'sk180123 add Else part
                RS.Fields("discount").Value = Val(.MSHFlexGrid1.TextMatrix(CRow, 12))
                RS.Fields("Excise").Value = Val(.MSHFlexGrid1.TextMatrix(CRow, 13))
                RS.Fields("Netrate").Value = Val(.MSHFlexGrid1.TextMatrix(CRow, 14))
                RS.Fields("godownname").Value = .MSHFlexGrid1.TextMatrix(CRow, 16).ToString.Trim
                ' adAffectCurrent sends only the pending changes of the current record to the
                ' database.
                RS.UpdateBatch(ADODB.AffectEnum.adAffectCurrent)
                RS.UpdateBatch(ADODB.AffectEnum.adAffectCurrent)
            Else
                ' With no matching record, a row is inserted only when the batch is not blank. A
                ' blank batch therefore writes nothing to Prodstockopening.
                If Bno <> "" Then
                    If asProjectType() = "PMSR" Then
                        ' Same quantity conversion as the edit path, so inserted and edited PMSR
                        ' rows hold Quantity on the same basis.
                        q = SK_GetProdStockOpeningQty(Val(.MSHFlexGrid1.TextMatrix(CRow, 3)), Val(.MSHFlexGrid1.TextMatrix(CRow, 5)), Val(.MSHFlexGrid1.TextMatrix(CRow, 15)), Val(.MSHFlexGrid1.TextMatrix(CRow, 19)), Val(.MSHFlexGrid1.TextMatrix(CRow, 20)), 1)
                        strSQL = "Insert Into Prodstockopening(Pno1,batchno,Expdate,quantity,Quantitystrip,Quantitytab,traderate,instrate,Mrp,Salerate,Purchaserate,Scheme,discount,Excise,Netrate,godownname,PRATEWEXCISE,openingdate,suppcode,pinvno)" &
                        "values(" & PNo.ToString.Trim & ",'" & strBcode & "', " & strExpDate & "," & Val(q) & "," & Val(.MSHFlexGrid1.TextMatrix(CRow, 3)) & "," & Val(.MSHFlexGrid1.TextMatrix(CRow, 5)) & ", " & Val(.MSHFlexGrid1.TextMatrix(CRow, 8)) & "," & Val(.MSHFlexGrid1.TextMatrix(CRow, 9)) & "," & Val(.MSHFlexGrid1.TextMatrix(CRow, 6)) & ", " & Val(.MSHFlexGrid1.TextMatrix(CRow, 7)) & "," & Val(.MSHFlexGrid1.TextMatrix(CRow, 10)) & ",'" & .MSHFlexGrid1.TextMatrix(CRow, 11).ToString.Trim.Replace("'", "''") & "', " & Val(.MSHFlexGrid1.TextMatrix(CRow, 12)) & "," & Val(.MSHFlexGrid1.TextMatrix(CRow, 13)) & "," & Val(.MSHFlexGrid1.TextMatrix(CRow, 14)) & ", '" & .MSHFlexGrid1.TextMatrix(CRow, 16).ToString.Trim.Replace("'", "''") & "'," & Val(.MSHFlexGrid1.TextMatrix(CRow, 22)) & "," & strOpnDate & "," & Val(.MSHFlexGrid1.TextMatrix(CRow, 29)) & ",'" & .MSHFlexGrid1.TextMatrix(CRow, 27).ToString.Trim.Replace("'", "''") & "')"
                    Else
                        ' The non-PMSR insert stores quantity and free separately, as the edit
                        ' path does. Every text cell has its quotes doubled before being embedded.
                        strSQL = "Insert Into Prodstockopening(Pno1,batchno,Expdate,quantity,quantityfree,traderate,instrate,Mrp,Salerate,Purchaserate,Scheme,discount,Excise,Netrate,godownname,SALETAX,ToutTax,PURCHASETAX,TinTax,batchdisplayname,bSIZE,bColor,pWeight,bLength,bDesc1,bDesc2,bDesc3,bDesc4,bDesc5,bImage)" & "values(" & PNo.ToString.Trim & ",'" & strBcode & "'," & strExpDate & "," & Val(.MSHFlexGrid1.TextMatrix(CRow, 3)) & "," & Val(.MSHFlexGrid1.TextMatrix(CRow, 4)) & ", " & Val(.MSHFlexGrid1.TextMatrix(CRow, 8)) & "," & Val(.MSHFlexGrid1.TextMatrix(CRow, 9)) & "," & Val(.MSHFlexGrid1.TextMatrix(CRow, 6)) & ", " & Val(.MSHFlexGrid1.TextMatrix(CRow, 7)) & "," & Val(.MSHFlexGrid1.TextMatrix(CRow, 10)) & ",'" & .MSHFlexGrid1.TextMatrix(CRow, 11).ToString.Trim.Replace("'", "''") & "', " & Val(.MSHFlexGrid1.TextMatrix(CRow, 12)) & "," & Val(.MSHFlexGrid1.TextMatrix(CRow, 13)) & "," & Val(.MSHFlexGrid1.TextMatrix(CRow, 14)) & ", '" & .MSHFlexGrid1.TextMatrix(CRow, 16).ToString.Trim.Replace("'", "''") & "','" & .MSHFlexGrid1.TextMatrix(CRow, 31).ToString.Trim.Replace("'", "''") & "','" & .MSHFlexGrid1.TextMatrix(CRow, 32).ToString.Trim.Replace("'", "''") & "', '" & .MSHFlexGrid1.TextMatrix(CRow, 33).ToString.Trim.Replace("'", "''") & "','" & .MSHFlexGrid1.TextMatrix(CRow, 34).ToString.Trim.Replace("'", "''") & "','" & .MSHFlexGrid1.TextMatrix(CRow, 36).ToString.Trim.Replace("'", "''") & "', '" & .MSHFlexGrid1.TextMatrix(CRow, 37).ToString.Trim.Replace("'", "''") & "','" & .MSHFlexGrid1.TextMatrix(CRow, 38).ToString.Trim.Replace("'", "''") & "','" & .MSHFlexGrid1.TextMatrix(CRow, 39).ToString.Trim.Replace("'", "''") & "', '" & .MSHFlexGrid1.TextMatrix(CRow, 40).ToString.Trim.Replace("'", "''") & "','" & .MSHFlexGrid1.TextMatrix(CRow, 41).ToString.Trim.Replace("'", "''") & "','" & .MSHFlexGrid1.TextMatrix(CRow, 42).ToString.Trim.Replace("'", "''") & "', '" & .MSHFlexGrid1.TextMatrix(CRow, 43).ToString.Trim.Replace("'", "''") & "','" & .MSHFlexGrid1.TextMatrix(CRow, 44).ToString.Trim.Replace("'", "''") & "','" & .MSHFlexGrid1.TextMatrix(CRow, 45).ToString.Trim.Replace("'", "''") & "', '" & .MSHFlexGrid1.TextMatrix(CRow, 46).ToString.Trim.Replace("'", "''") & "')"
                    End If
                    G_Con.Execute(strSQL)
                End If
            End If
            ' RS is closed here and reopened on the Stock query. The same object serves both
            ' tables.
            If Not RS Is Nothing Then
                RS.Close()
            End If

            ' Stock is matched on the same product-and-batch key as the opening table, so both
            ' tables refer to one batch.
            strSQL1 = "Select * From Stock Where Val(Pno1) = '" & PNo.ToString.Trim & "' And Trim(batchno) = '" & strBcode & "'"
            RS.Open(strSQL1, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)
            rCount = RS.RecordCount
            If rCount > 0 Then
                ' Re-basing removes the previous opening quantity from the stock quantity and adds
                ' the new one. Any movement already recorded in Stock is kept.
                If P_Type > 0 Then 'sk180124
                    If asProjectType() = "PMSR" Then 'sk030324
                        ' Text13 and Text14 hold the previous strip and tablet counts. Their
                        ' converted total is written back into Text15 on the form as well as being
                        ' used below.
                        .Text15.Text = SK_GetProdStockOpeningQty(Val(.Text13.Text), Val(.Text14.Text), Val(.MSHFlexGrid1.TextMatrix(CRow, 15)), Val(.MSHFlexGrid1.TextMatrix(CRow, 19)), Val(.MSHFlexGrid1.TextMatrix(CRow, 20)), 1)
                        HpQty = Val(RS.Fields("Quantity").Value.ToString)
                        ' Example: stock Quantity 500 with a previous opening total of 120 in
                        ' Text15 leaves HpQty 380.
                        HpQty = Val(HpQty) - Val(.Text15.Text)

                        ' The new opening total comes from the row's strip and tablet counts.
                        ' Columns 19 and 20 are not passed, and the last argument is 0, unlike the
                        ' other conversions.
                        newQty = SK_GetProdStockOpeningQty(Val(.MSHFlexGrid1.TextMatrix(CRow, 3)), Val(.MSHFlexGrid1.TextMatrix(CRow, 5)), Val(.MSHFlexGrid1.TextMatrix(CRow, 15)), Nothing, Nothing, 0)
                        ' Continuing the example: a new total of 150 gives q = 380 + 150 = 530.
                        q = Val(HpQty) + Val(newQty)        'sk010321

                        ''sk240920
                        Call SK_GetProdStockOpQtyStripTab(Val(.MSHFlexGrid1.TextMatrix(CRow, 15)), Val(q), stripqty, tabqty, Val(.MSHFlexGrid1.TextMatrix(CRow, 19)), Val(.MSHFlexGrid1.TextMatrix(CRow, 20)), 1)

                        RS.Fields("Quantitystrip").Value = Val(stripqty)
                        RS.Fields("Quantitytab").Value = Val(tabqty)
                        ''end

                        RS.Fields("Quantity").Value = Val(q)
                    Else    'sk240223
                        stkWofQty = Val(.Text14.Text)
                        cntRow = Val(.Text13.Text)
                        ' Non-PMSR example: stock 100, previous quantity 20 (Text13) and free 5
                        ' (Text14) give 100 - 25 = 75. With a new quantity of 30 and free of 2,
                        ' the stored quantity becomes 75 + 32 = 107.
                        stkWqty = RS.Fields("quantity").Value - (cntRow + stkWofQty)
                        RS.Fields("quantity").Value = stkWqty + (Val(.MSHFlexGrid1.TextMatrix(CRow, 3)) + Val(.MSHFlexGrid1.TextMatrix(CRow, 4)))
                    End If

                End If
                If IsDate(.MSHFlexGrid1.TextMatrix(CRow, 2)) Then
                    RS.Fields("Expdate").Value = .MSHFlexGrid1.TextMatrix(CRow, 2)
                Else
                    RS.Fields("Expdate").Value = System.DBNull.Value
                End If
                RS.Fields("Mrp").Value = Val(.MSHFlexGrid1.TextMatrix(CRow, 6))
                RS.Fields("Salerate").Value = Val(.MSHFlexGrid1.TextMatrix(CRow, 7))
                ' Under PMSR both the trade and inst rates in Stock take the sale rate (col 7).
                ' The opening table holds no such copy.
                If asProjectType() = "PMSR" Then
                    RS.Fields("traderate").Value = Val(.MSHFlexGrid1.TextMatrix(CRow, 7))
                    RS.Fields("Instrate").Value = Val(.MSHFlexGrid1.TextMatrix(CRow, 7))
                    RS.Fields("PRATEWEXCISE").Value = Val(.MSHFlexGrid1.TextMatrix(CRow, 22))
                Else
                    RS.Fields("traderate").Value = Val(.MSHFlexGrid1.TextMatrix(CRow, 8))
                    RS.Fields("Instrate").Value = Val(.MSHFlexGrid1.TextMatrix(CRow, 9))
                    RS.Fields("SALETAX").Value = .MSHFlexGrid1.TextMatrix(CRow, 31).ToString.Trim
                    RS.Fields("ToutTax").Value = .MSHFlexGrid1.TextMatrix(CRow, 32).ToString.Trim
                    RS.Fields("PURCHASETAX").Value = .MSHFlexGrid1.TextMatrix(CRow, 33).ToString.Trim
                    RS.Fields("TinTax").Value = .MSHFlexGrid1.TextMatrix(CRow, 34).ToString.Trim
                    RS.Fields("batchdisplayname").Value = .MSHFlexGrid1.TextMatrix(CRow, 36).ToString.Trim
                    RS.Fields("bSIZE").Value = .MSHFlexGrid1.TextMatrix(CRow, 37).ToString.Trim
                    RS.Fields("bColor").Value = .MSHFlexGrid1.TextMatrix(CRow, 38).ToString.Trim
                    RS.Fields("pWeight").Value = .MSHFlexGrid1.TextMatrix(CRow, 39).ToString.Trim
                    RS.Fields("bLength").Value = .MSHFlexGrid1.TextMatrix(CRow, 40).ToString.Trim
                    RS.Fields("bDesc1").Value = .MSHFlexGrid1.TextMatrix(CRow, 41).ToString.Trim
                    RS.Fields("bDesc2").Value = .MSHFlexGrid1.TextMatrix(CRow, 42).ToString.Trim
                    RS.Fields("bDesc3").Value = .MSHFlexGrid1.TextMatrix(CRow, 43).ToString.Trim
                    RS.Fields("bDesc4").Value = .MSHFlexGrid1.TextMatrix(CRow, 44).ToString.Trim
                    RS.Fields("bDesc5").Value = .MSHFlexGrid1.TextMatrix(CRow, 45).ToString.Trim
                    RS.Fields("bImage").Value = .MSHFlexGrid1.TextMatrix(CRow, 46).ToString.Trim
                End If
                RS.Fields("Purchaserate").Value = Val(.MSHFlexGrid1.TextMatrix(CRow, 10))
                ' Only a non-blank scheme replaces the stored one.
                If .MSHFlexGrid1.TextMatrix(CRow, 11).ToString.Trim <> "" Then RS.Fields("Scheme").Value = .MSHFlexGrid1.TextMatrix(CRow, 11).ToString.Trim
                RS.Fields("discount").Value = Val(.MSHFlexGrid1.TextMatrix(CRow, 12))
                RS.Fields("Excise").Value = Val(.MSHFlexGrid1.TextMatrix(CRow, 13))
                RS.Fields("Netrate").Value = Val(.MSHFlexGrid1.TextMatrix(CRow, 14))
                ' Entdate is filled with today's date only when it is empty, so the first entry
                ' date of a stock row is preserved on later edits.
                If RS.Fields("Entdate").Value = "" Then RS.Fields("Entdate").Value = Format(Today, "dd/MM/yyyy")
                RS.UpdateBatch(ADODB.AffectEnum.adAffectCurrent)
                RS.UpdateBatch(ADODB.AffectEnum.adAffectCurrent)
            Else
                ' Today's date becomes Entdate only in the non-PMSR insert. The PMSR insert does
                ' not list that column.
                strDate = Format(Today, "dd/MM/yyyy")
                If Bno <> "" Then
                    If asProjectType() = "PMSR" Then 'sk030224
                        ' A new PMSR stock row starts with the same converted opening total stored
                        ' in Prodstockopening, and with the sale rate in the trade and inst
                        ' columns.
                        q = SK_GetProdStockOpeningQty(Val(.MSHFlexGrid1.TextMatrix(CRow, 3)), Val(.MSHFlexGrid1.TextMatrix(CRow, 5)), Val(.MSHFlexGrid1.TextMatrix(CRow, 15)), Val(.MSHFlexGrid1.TextMatrix(CRow, 19)), Val(.MSHFlexGrid1.TextMatrix(CRow, 20)), 1)

                        strSQL = "Insert Into stock(Pno1,batchno,Expdate,quantity,traderate,instrate,Mrp,Salerate,Purchaserate,Scheme,discount,Excise,Netrate,Quantitystrip,Quantitytab,PRATEWEXCISE)" &
                                "values(" & PNo.ToString.Trim & ",'" & strBcode & "', " & strExpDate & "," & Val(q) & ", " & Val(.MSHFlexGrid1.TextMatrix(CRow, 7)) & "," & Val(.MSHFlexGrid1.TextMatrix(CRow, 7)) & "," & Val(.MSHFlexGrid1.TextMatrix(CRow, 6)) & ", " & Val(.MSHFlexGrid1.TextMatrix(CRow, 7)) & "," & Val(.MSHFlexGrid1.TextMatrix(CRow, 10)) & ",'" & .MSHFlexGrid1.TextMatrix(CRow, 11).ToString.Trim.Replace("'", "''") & "', " & Val(.MSHFlexGrid1.TextMatrix(CRow, 12)) & "," & Val(.MSHFlexGrid1.TextMatrix(CRow, 13)) & "," & Val(.MSHFlexGrid1.TextMatrix(CRow, 14)) & "," & Val(.MSHFlexGrid1.TextMatrix(CRow, 3)) & "," & Val(.MSHFlexGrid1.TextMatrix(CRow, 5)) & ", " & Val(.MSHFlexGrid1.TextMatrix(CRow, 22)) & ")"
                    Else
                        ' A new non-PMSR stock row holds quantity plus free. For example, 30 + 2
                        ' gives 32.
                        stkWqty = Val(.MSHFlexGrid1.TextMatrix(CRow, 3)) + Val(.MSHFlexGrid1.TextMatrix(CRow, 4))
                        strSQL = "Insert Into stock(Pno1,batchno,Expdate,quantity,traderate,instrate,Mrp,Salerate,Purchaserate,Scheme,discount,Excise,Netrate,Entdate,SALETAX,ToutTax,PURCHASETAX,TinTax,batchdisplayname,bSIZE,bColor,pWeight,bLength,bDesc1,bDesc2,bDesc3,bDesc4,bDesc5,bImage)" &
                                "values(" & PNo.ToString.Trim & ",'" & strBcode & "', " & strExpDate & "," & Val(CStr(stkWqty)) & ", " & Val(.MSHFlexGrid1.TextMatrix(CRow, 8)) & "," & Val(.MSHFlexGrid1.TextMatrix(CRow, 9)) & "," & Val(.MSHFlexGrid1.TextMatrix(CRow, 6)) & ", " & Val(.MSHFlexGrid1.TextMatrix(CRow, 7)) & "," & Val(.MSHFlexGrid1.TextMatrix(CRow, 10)) & ",'" & .MSHFlexGrid1.TextMatrix(CRow, 11).ToString.Trim.Replace("'", "''") & "', " & Val(.MSHFlexGrid1.TextMatrix(CRow, 12)) & "," & Val(.MSHFlexGrid1.TextMatrix(CRow, 13)) & "," & Val(.MSHFlexGrid1.TextMatrix(CRow, 14)) & ",'" & strDate & "', '" & Trim(.MSHFlexGrid1.TextMatrix(CRow, 31)).Replace("'", "''") & "','" & Trim(.MSHFlexGrid1.TextMatrix(CRow, 32)).Replace("'", "''") & "','" & Trim(.MSHFlexGrid1.TextMatrix(CRow, 33)).Replace("'", "''") & "', '" & Trim(.MSHFlexGrid1.TextMatrix(CRow, 34)).Replace("'", "''") & "','" & Trim(.MSHFlexGrid1.TextMatrix(CRow, 36)).Replace("'", "''") & "', '" & Trim(.MSHFlexGrid1.TextMatrix(CRow, 37)).Replace("'", "''") & "','" & Trim(.MSHFlexGrid1.TextMatrix(CRow, 38)).Replace("'", "''") & "','" & Trim(.MSHFlexGrid1.TextMatrix(CRow, 39)).Replace("'", "''") & "', '" & Trim(.MSHFlexGrid1.TextMatrix(CRow, 40)).Replace("'", "''") & "','" & Trim(.MSHFlexGrid1.TextMatrix(CRow, 41)).Replace("'", "''") & "','" & Trim(.MSHFlexGrid1.TextMatrix(CRow, 42)).Replace("'", "''") & "', '" & Trim(.MSHFlexGrid1.TextMatrix(CRow, 43)).Replace("'", "''") & "','" & Trim(.MSHFlexGrid1.TextMatrix(CRow, 44)).Replace("'", "''") & "','" & .MSHFlexGrid1.TextMatrix(CRow, 45).ToString.Trim.Replace("'", "''") & "', '" & .MSHFlexGrid1.TextMatrix(CRow, 46).ToString.Trim.Replace("'", "''") & "')"
                    End If
                    ' As with the opening table, a blank batch with no matching Stock record
                    ' inserts nothing.
                    G_Con.Execute(strSQL)
                End If
            End If
            If Not RS Is Nothing Then
                RS.Close()
            End If
        End With
        ' The log is written once per call, after both tables, with the entry built before the
        ' updates.
        PmsUtl.WriteUserlog_Thread("STOCK EDIT", PNo, "PRODUCT", "", "", "", "", "", UserLogList, 1, 0)

        tabqty = 0
        stripqty = 0
        newQty = 0
        HpQty = 0
        strSQL1 = Nothing
        strOpnSQL = Nothing
        q = 0
        rCount = 0
        iOpnYM = 0
        iBno = 0
        PRow = 0
        Bno = Nothing
        PNo = 0
        CRow = 0
        cntRow = 0
        stkWqty = 0
        stkWofQty = 0
        RS = Nothing
        strSQL = Nothing
        strExpDate = Nothing
        strOpnDate = Nothing
        strDate = Nothing

        ' Exit Sub keeps the normal path out of the handler below.
        Exit Sub
ERR1:
        ' Every run-time error resumes at the next statement. A failed query, update or conversion
        ' therefore skips only that statement, the remaining steps and the user log still run, and
        ' no error reaches the caller.
        Resume Next
    End Sub

End Module
