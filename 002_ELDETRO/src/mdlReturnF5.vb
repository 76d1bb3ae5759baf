' Saves the lines of a sale return or transfer-out return from the return form's grid into the
' matching return detail table, and brings stock back in line. In modify mode, the lines saved
' earlier as full returns are first taken back out of stock and godown stock and then deleted, so
' the grid can be rewritten as a whole. Each non-blank grid row is then inserted through a
' parameterised command. Rows marked as a sale return also add their quantity to the batch's stock
' row, creating that row when it is absent, and to the godown. Multi-unit data is saved last, and
' all writes run on the shared G_con1 connection.
Imports PmsUtl

Partial Module mdlReturnF5

    ''' <summary>
    ''' EntryDate becomes entdate for any new stock row, and InvType selects "SALE" or "TOUT"
    ''' tables. frmReturnForm is late-bound, so its grid and labels are resolved at run time.
    ''' userLogProduct gets one entry per saved row.
    ''' </summary>
    Public Function RK_ReturnF5_Add(ByVal EntryDate As String, ByVal frmReturnForm As Object, InvType As String, Optional ByRef userLogProduct As List(Of PmsUtl.UserLogModel) = Nothing) As Integer
        ' Any failing statement is skipped and execution continues, so a failed insert neither
        ' stops later rows nor changes the return value.
        On Error Resume Next
        Dim UnitRate As Double, DC_Amount As Double
        Dim k As Integer
        Dim batchNo As String = String.Empty
        Dim PNO1 As Integer
        Dim PMR As Integer
        Dim saleManno As Integer
        Dim ROW As Integer, index As Integer
        Dim RetFormStr As String, InvNo As String = String.Empty
        ' Writes go through this shared connection, created and opened on demand. Reads through
        ' pmsFillDataTable use ADOStrcnn instead.
        If G_con1 Is Nothing Then
            G_con1 = New OleDb.OleDbConnection
            G_con1.ConnectionString = ADOStrcnn
        End If
        If G_con1.State = ConnectionState.Closed Then G_con1.Open()
        Dim sqlupdatestock As String = String.Empty
        Dim sqlremovestockdetail As String = String.Empty
        Dim cmdCom1 As OleDb.OleDbCommand

        ' In modify mode the old lines of this credit number are undone before the grid is
        ' inserted again.
        If frmReturnForm.LblCaptoinCheck.text = "&Modify" Then
            InvNo = frmReturnForm.LblInvNo.Text.Trim
            If InvType = "SALE" Then
                ' Only status 'F' lines were added to stock when saved, so only they are reversed
                ' here.
                Dim dtsalereturndata As DataTable = pmsFillDataTable("select pno1,batchno,quantity,quantityfree,godownname from salesreturndetail where creditno='" + InvNo.ToString().Trim.Replace("'", "''") + "' and [status]='F'", ADOStrcnn)
                For Each rowProductGodown As DataRow In dtsalereturndata.Rows
                    If rowProductGodown("godownname").ToString().Trim <> "" Then
                        ' Mode 2 with quantity plus free quantity removes what the godown received
                        ' when the line was saved.
                        asUpdateGodownStockFromInvoice(rowProductGodown("godownname").ToString().Trim, rowProductGodown("pno1"), rowProductGodown("batchno").ToString().Trim,
                                                                   Val(rowProductGodown("quantity").ToString()) + Val(rowProductGodown("quantityfree").ToString()), 2, 0, "")
                    End If
                Next
                sqlremovestockdetail = "Delete * from salesreturndetail where creditno ='" + InvNo.ToString().Trim.Replace("'", "''") + "'"

                ' Subtracts quantity plus free quantity from each stock row matched on pno1 and
                ' batchno.
                sqlupdatestock = "update stock   inner join salesreturndetail on stock.pno1=salesreturndetail.pno1 and stock.batchno=salesreturndetail.batchno  set stock.quantity=stock.quantity-(salesreturndetail.quantity+salesreturndetail.quantityfree)  where salesreturndetail.creditno='" + InvNo.ToString().Trim.Replace("'", "''") + "' and salesreturndetail.[status]='F'"
            ElseIf InvType = "TOUT" Then
                sqlremovestockdetail = "Delete * from toutreturndetail where creditno ='" + InvNo.ToString().Trim.Replace("'", "''") + "'"

                sqlupdatestock = "update stock   inner join toutreturndetail on stock.pno1=toutreturndetail.pno1 and stock.batchno=toutreturndetail.batchno  set stock.quantity=stock.quantity-(toutreturndetail.quantity+toutreturndetail.quantityfree)  where toutreturndetail.creditno='" + InvNo.ToString().Trim.Replace("'", "''") + "' and toutreturndetail.[status]='F'"
            End If
            ' The stock update must run before the delete, because its join needs the old detail
            ' rows still present.
            pmsRunSQLQuery(sqlupdatestock, G_con1, False)
            pmsRunSQLQuery(sqlremovestockdetail, G_con1, False)
        End If
        Dim rowstatus As String = String.Empty
        RetFormStr = String.Empty
        cmdCom1 = New OleDb.OleDbCommand
        ' Rows whose type cell in column 0 is blank are skipped.
        ROW = frmReturnForm.Grid2.Rows.Count - 1
        For k = 0 To ROW
            If frmReturnForm.Grid2(0, k).Value.ToString.Trim.Length = 0 Then
                Continue For
            End If
            If InvType = "SALE" Then
                RetFormStr = "Insert Into salesreturndetail(creditno,quantity,quantityfree,amount,batchtoprint,netrate,netamount,taxamount,taxtype,godownname,status,rate2,expdate,rate1, scheme,batchno,discount,discountper,mrp,salesmanno,ProductPos,pno1) values (@creditno,@quantity,@quantityfree,@amount,@batchtoprint,@netrate,@netamount,@taxamount, @taxtype,@godownname,@status,@rate2,@expdate,@rate1,@scheme,@batchno,@discount,@discountper,@mrp,@salesmanno,@ProductPos,@pno1)"
            ElseIf InvType = "TOUT" Then
                RetFormStr = "Insert Into toutreturndetail(creditno,quantity,quantityfree,amount,batchtoprint,netrate,netamount,taxamount,taxtype,godownname,status,rate2,expdate,rate1, scheme,batchno,discount,discountper,mrp,salesmanno,ProductPos,pno1) values (@creditno,@quantity,@quantityfree,@amount,@batchtoprint,@netrate,@netamount,@taxamount, @taxtype,@godownname,@status,@rate2,@expdate,@rate1,@scheme,@batchno,@discount,@discountper,@mrp,@salesmanno,@ProductPos,@pno1)"
            End If
            cmdCom1 = New OleDb.OleDbCommand(RetFormStr, G_con1)
            Dim expDate1 As String
            With cmdCom1
                ' OleDb binds parameters by position, so these Add calls must stay in the same
                ' order as the VALUES list.
                .Parameters.Add("@creditno", OleDb.OleDbType.VarChar).Value = frmReturnForm.LblInvNo.Text.Trim
                .Parameters.Add("@quantity", OleDb.OleDbType.Double).Value = Val(frmReturnForm.Grid2(5, k).Value)
                .Parameters.Add("@quantityfree", OleDb.OleDbType.Double).Value = Val(frmReturnForm.Grid2(6, k).Value)
                .Parameters.Add("@amount", OleDb.OleDbType.Double).Value = Val(frmReturnForm.Grid2(10, k).Value)
                .Parameters.Add("@batchtoprint", OleDb.OleDbType.VarChar).Value = frmReturnForm.Grid2(14, k).Value
                .Parameters.Add("@netrate", OleDb.OleDbType.Double).Value = Val(frmReturnForm.Grid2(15, k).Value)
                .Parameters.Add("@netamount", OleDb.OleDbType.Double).Value = Val(frmReturnForm.Grid2(16, k).Value)
                .Parameters.Add("@taxamount", OleDb.OleDbType.Double).Value = Val(frmReturnForm.Grid2(20, k).Value)
                .Parameters.Add("@taxtype", OleDb.OleDbType.VarChar).Value = frmReturnForm.Grid2(13, k).Value
                .Parameters.Add("@godownname", OleDb.OleDbType.VarChar).Value = frmReturnForm.Grid2(17, k).Value
                ' The row's type text maps to a one-letter status. A type matching none of the
                ' four keeps the previous row's status, since rowstatus is declared outside the
                ' loop.
                If frmReturnForm.Grid2(0, k).Value = "Sale Return" Then
                    rowstatus = "F"
                ElseIf frmReturnForm.Grid2(0, k).Value = "Breakage" Then
                    rowstatus = "B"
                ElseIf frmReturnForm.Grid2(0, k).Value = "Expired" Then
                    rowstatus = "E"
                ElseIf frmReturnForm.Grid2(0, k).Value = "Price Diff." Then
                    rowstatus = "P"
                End If
                .Parameters.Add("@status", OleDb.OleDbType.VarChar).Value = rowstatus.Trim
                .Parameters.Add("@rate2", OleDb.OleDbType.Double).Value = Val(frmReturnForm.Grid2(11, k).Value)
                ' expDate1 has two roles: it is SQL text for the later stock statements ("Null" or
                ' a #MM/yyyy# literal), and it decides whether the parameter below is null.
                expDate1 = "Null"
                If GetParameterDataTable("useexpdate", False, 0) = True Then
                    If frmReturnForm.Grid2(12, k).Value IsNot Nothing Then
                        ' Removing spaces and slashes makes a cell holding only separators count
                        ' as empty.
                        If Not frmReturnForm.Grid2(12, k).Value.ToString.Trim.Replace(" ", "").Replace("/", "").Trim = "" Then
                            expDate1 = "#" & Format(CDate(frmReturnForm.Grid2(12, k).Value), "MM/yyyy") & "#"
                        End If
                    End If
                    If expDate1.ToUpper = "NULL" Then
                        .Parameters.Add("@expdate", OleDb.OleDbType.Date).Value = DBNull.Value
                    Else
                        ' Only month and year are kept: any day in month m of year y is stored as
                        ' the first of month m, matching the dayless literal.
                        .Parameters.Add("@expdate", OleDb.OleDbType.Date).Value = DateSerial(Year(CDate(frmReturnForm.Grid2(12, k).Value)), Month(CDate(frmReturnForm.Grid2(12, k).Value)), 1)
                    End If
                Else
                    .Parameters.Add("@expdate", OleDb.OleDbType.Date).Value = DBNull.Value
                End If


                .Parameters.Add("@rate1", OleDb.OleDbType.Double).Value = Val(frmReturnForm.Grid2(8, k).Value)
                .Parameters.Add("@scheme", OleDb.OleDbType.VarChar).Value = frmReturnForm.Grid2(7, k).Value
                .Parameters.Add("@batchno", OleDb.OleDbType.VarChar).Value = frmReturnForm.Grid2(3, k).Value
                .Parameters.Add("@discount", OleDb.OleDbType.Double).Value = Val(frmReturnForm.Grid2(21, k).Value)
                .Parameters.Add("@discountper", OleDb.OleDbType.Double).Value = Val(frmReturnForm.Grid2(9, k).Value)
                .Parameters.Add("@mrp", OleDb.OleDbType.Double).Value = Val(frmReturnForm.Grid2(4, k).Value.ToString)
                .Parameters.Add("@salesmanno", OleDb.OleDbType.Integer).Value = Val(frmReturnForm.Grid2(19, k).Value)
                .Parameters.Add("@ProductPos", OleDb.OleDbType.Integer).Value = Val(frmReturnForm.Grid2(22, k).Value)
                Dim productNo As Integer
                ' Column 1 holds the product number used as pno1.
                productNo = frmReturnForm.Grid2(1, k).Value
                PNO1 = Val(productNo)
                .Parameters.Add("@pno1", OleDb.OleDbType.Integer).Value = Val(PNO1)
            End With
            cmdCom1.ExecuteNonQuery()
            cmdCom1.Dispose()

            ' Only "Sale Return" rows change stock; other types are only recorded. This matches
            ' the modify step, which reverses only 'F' lines.
            If frmReturnForm.Grid2(0, k).Value = "Sale Return" Then
                ' Here saleManno holds the product number, not the salesman from column 19.
                saleManno = PNO1
                batchNo = frmReturnForm.Grid2(3, k).Value
                Dim BN As String = batchNo.ToString.Trim.Replace("'", "''")
                ' UnitRate holds total returned units, e.g. 10 sold plus 2 free gives 12, passed
                ' to the godown update.
                UnitRate = Val(frmReturnForm.Grid2(5, k).Value) + Val(frmReturnForm.Grid2(6, k).Value)
                DC_Amount = Val(frmReturnForm.Grid2(4, k).Value)
                Dim STR1 As String = String.Empty
                Dim JustGetDataTable As DataTable = New DataTable
                ' The batch is matched on its trimmed text, so padding differences still find the
                ' row.
                STR1 = "select stock.* from stock where pno1 =" + saleManno.ToString.Trim + " And Trim(batchno) ='" + BN + "'"
                JustGetDataTable = pmsFillDataTable(STR1, ADOStrcnn)
                If JustGetDataTable.Rows.Count > 0 Then
                    ' Adds the returned units and overwrites expdate with expDate1, which sets it
                    ' to Null when expiry dates are not in use.
                    STR1 = "update stock set quantity=quantity+" + CStr((Val(frmReturnForm.Grid2(5, k).Value) + Val(frmReturnForm.Grid2(6, k).Value))) + ",expdate=" + expDate1 + " where pno1 =" + saleManno.ToString.Trim + " And Trim(batchno) ='" + BN + "'"
                    pmsRunSQLQuery(STR1, G_con1, False)
                Else
                    Dim DtTmp2 As DataTable = New DataTable
                    Dim ST As String = String.Empty
                    ' A new batch gets the next pno2 for the product, e.g. existing 1, 2 and 5
                    ' give 6.
                    ST = "select max(pno2) as m1  from stock where pno1 = " + PNO1.ToString.Trim
                    DtTmp2 = pmsFillDataTable(ST, ADOStrcnn)
                    If DtTmp2.Rows.Count > 0 Then
                        PMR = DtTmp2.Rows(0)("m1").ToString()
                        PMR = PMR + 1
                    End If
                    Dim STR2 As String = String.Empty
                    Dim entryDateString As String = String.Empty
                    entryDateString = "#" & Format(CDate(EntryDate), "MM/dd/yyyy") & "#"
                    ' Purchase and sale rate both come from column 8, written with two decimals.
                    ' The entry date is written as an Access #MM/dd/yyyy# literal.
                    STR2 = "Insert Into stock (pno2,batchno,quantity,purchaserate,salerate,expdate,mrp,entdate,pno1) values (" + CStr(PMR) + ",'" + BN + "'," + (Val(frmReturnForm.Grid2(5, k).Value) + Val(frmReturnForm.Grid2(6, k).Value)).ToString + "," + Format(Val(frmReturnForm.Grid2(8, k).Value), "########0.00") + "," + Format(Val(frmReturnForm.Grid2(8, k).Value), "########0.00") + "," + expDate1 + "," + Format(Val(frmReturnForm.Grid2(4, k).Value), "########0.00") + "," + entryDateString + "," + CStr(PNO1) + ")"
                    cmdCom1 = New OleDb.OleDbCommand
                    cmdCom1 = New OleDb.OleDbCommand(STR2, G_con1)
                    Dim rowAffected As Integer = 0
                    rowAffected = cmdCom1.ExecuteNonQuery
                    cmdCom1.Dispose()
                End If
                ' Godown stock is kept only for sales. Mode 1 adds the units, mirroring the mode 2
                ' reversal in the modify step.
                Dim isGodownGrid As Boolean = (InvType = "SALE")
                If (isGodownGrid And frmReturnForm.Grid2(17, k).Value.ToString.Trim <> "") Then
                    asUpdateGodownStockFromInvoice(frmReturnForm.Grid2(17, k).Value.ToString.Trim, saleManno, batchNo.Trim, UnitRate, 1, DC_Amount, "")
                End If
            End If
            ' Every saved row is logged with flag "N", including breakage, expired and
            ' price-difference rows.
            userLogProduct.Add(New PmsUtl.UserLogModel(Val(PNO1), frmReturnForm.Grid2(3, k).Value, Val(frmReturnForm.Grid2(8, k).Value), Val(frmReturnForm.Grid2(9, k).Value), "N", Val(frmReturnForm.Grid2(22, k).Value)))
        Next k
        ' Multi-unit data is saved with mode 0 on Accept and 1 otherwise, under code 1102 for
        ' sales and 3302 for transfer-outs.
        If InvType = "SALE" Then
            If pms.sectorId = 5 Or frmReturnForm.useMultiUnit = 1 Then
                Dim objMultiUnit As New pmsClsMultiUnit_UC
                If frmReturnForm.LblCaptoinCheck.text = "&Accept" Then
                    objMultiUnit.dmAcceptMultiUnit(frmReturnForm.dtMUnitF5, frmReturnForm.LblInvNo.Text.Trim, 0, 1102, 2, False)
                Else
                    objMultiUnit.dmAcceptMultiUnit(frmReturnForm.dtMUnitF5, frmReturnForm.LblInvNo.Text.Trim, 1, 1102, 2, False)
                End If
            End If
        ElseIf InvType = "TOUT" Or frmReturnForm.useMultiUnit = 1 Then
            If pms.sectorId = 5 Then
                Dim objMultiUnit As New pmsClsMultiUnit_UC
                If frmReturnForm.LblCaptoinCheck.text = "&Accept" Then
                    objMultiUnit.dmAcceptMultiUnit(frmReturnForm.dtMUnitF5, frmReturnForm.LblInvNo.Text.Trim, 0, 3302, 2, False)
                Else
                    objMultiUnit.dmAcceptMultiUnit(frmReturnForm.dtMUnitF5, frmReturnForm.LblInvNo.Text.Trim, 1, 3302, 2, False)
                End If
            End If
        End If
        ' Every path ends here and returns 1, because errors are skipped rather than reported.
        PMR = 0
        PNO1 = 0
        index = 0
        rr = Nothing
        k = 0
        batchNo = Nothing
        saleManno = 0
        InvNo = Nothing
        rowstatus = Nothing
        GC.Collect()
        Return (1)
    End Function


End Module
