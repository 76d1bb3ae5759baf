' Saves an edited processing entry and keeps stock quantities in step with it. When the form's
' command button reads "&Modify", the stored input and output detail lines for the entry are first
' used to undo their earlier stock effect: inputs are added back and outputs are taken away, per
' product and batch. The header row is then rewritten from the form, and both detail tables are
' deleted and refilled from the dgIn and dgOut grids. The grids are then posted to stock again,
' with inputs lowering and outputs raising the quantity. Header and detail writes go through the
' OleDb connection scon, while stock rows are edited through ADO recordsets on a second connection
' to the same database.
Partial Module Sk_ModProcess

    ''' <summary>
    ''' Takes the entry form late-bound, so every control and grid is reached by name at run time;
    ''' nothing is saved unless the button caption is "&amp;Modify", and no value is returned.
    ''' </summary>
    Public Function processupdate(ByVal FRM As Object)
        ' Any failing statement is skipped and the next one runs, so a failure in one step does
        ' not stop the later header, detail or stock steps.
        On Error Resume Next
        Dim chk As String = String.Empty
        Dim I As Integer
        Dim Ino1Qty As Double
        Dim batchnoIn As String = String.Empty
        Dim In1no As Double
        Dim In2no As Double
        Dim batchnoOut As String = String.Empty
        Dim Ino1 As String = String.Empty
        Dim outno1 As Double
        Dim n As String = String.Empty
        Dim Outno1Qty As Double
        Dim I2 As Integer
        Dim I3 As Integer
        Dim CmnPno As Integer = 0
        Dim trnper, inper As Double
        Dim i1, I4, I5 As Integer
        Dim rs As ADODB.Recordset
        Dim rs9 As ADODB.Recordset
        Dim RsMfg As ADODB.Recordset
        Dim dsMfg As New DataTable
        Dim rsmast2 As System.Data.OleDb.OleDbDataReader
        Dim cmd As OleDb.OleDbCommand
        Dim cb As OleDb.OleDbCommandBuilder
        Dim rowidx As Integer
        Dim cn As New ADODB.Connection
        ' This ADO connection serves the stock and product recordsets below, while scon carries
        ' the header and detail SQL.
        cn.Open(PmsConMfg)
        scon = New OleDb.OleDbConnection(PmsConMfg)
        scon.Open()
        Dim mfgdate, expdate As Date
        Dim DYS As Integer = 0
        Dim dtval As Date
        Dim expds, mfgds As String
        ' Dates are typed as month and year in MM/YYYY form: characters 0-1 give the month and
        ' characters 3-6 the year, and the stored date is the last day of that month. For example,
        ' month 02 in a leap year gives DaysInMonth 29, so day 29. Blank input, meaning only
        ' slashes or spaces, leaves the variable at the default Date value, which is still written
        ' to the header.
        If FRM.txtMfgdate.Text.ToString.Trim.Replace("/", "").Length > 0 Then
            DYS = Date.DaysInMonth(Val(FRM.txtMfgdate.Text.ToString.Substring(3, 4)), Val(FRM.txtMfgdate.Text.ToString.Substring(0, 2)))
            mfgdate = New Date(Val(FRM.txtMfgdate.Text.ToString.Substring(3, 4)), Val(FRM.txtMfgdate.Text.ToString.Substring(0, 2)), DYS)
        End If
        ' Follows the same month-end rule as the manufacturing date; expdate is also written onto
        ' every stock row the output loop touches.
        If FRM.txtExpdate.Text.ToString.Trim.Replace("/", "").Length > 0 Then
            DYS = Date.DaysInMonth(Val(FRM.txtExpdate.Text.ToString.Substring(3, 4)), Val(FRM.txtExpdate.Text.ToString.Substring(0, 2)))
            expdate = New Date(Val(FRM.txtExpdate.Text.ToString.Substring(3, 4)), Val(FRM.txtExpdate.Text.ToString.Substring(0, 2)), DYS)
        End If

        Dim rsdf As New ADODB.Recordset
        scon = New OleDb.OleDbConnection(PmsConMfg)
        scon.Open()


        ' Only the modify path is handled; any other caption falls straight through to closing the
        ' connections.
        If FRM.Command1.Text = "&Modify" Then
            If IsNothing(FRM.Text1.Text) Then
                FRM.Text1.Focus() : Exit Function
            End If
            If IsNothing(FRM.Text41.Text) Then
                FRM.Text41.Focus() : Exit Function
            End If
            If FRM.dgIn.Rows.Count < 0 Or FRM.dgOut.Rows.Count < 1 Then
                FRM.Text33.Focus() : Exit Function
            End If


            ' The entry name is held in an Integer, so it is treated as a number; for example " 17
            ' " becomes 17, and that number goes into the selects below.
            I3 = Trim(FRM.Text1.Text)
            KSql = "Select * From Processing Where Processing.ProcessingName = '" & I3 & "'"
            ' The command builder derives update and insert commands from this select, which lets
            ' adp1.Update write the edited row back.
            adp1.SelectCommand = New OleDb.OleDbCommand(KSql, scon)
            cb = New OleDb.OleDbCommandBuilder(adp1)
            adp1.Fill(dsMfg)
            ' An existing entry supplies row 0 to overwrite; with no match an empty row is added,
            ' and Update then inserts it instead of updating.
            If dsMfg.Rows.Count > 0 Then

            Else
                dsMfg.Rows.Add()
            End If



            dsMfg.Rows(0)("dateofprocessing") = CDate(Trim(FRM.txtproddate.Text))
            dsMfg.Rows(0)("batchno") = FRM.Text11.Text
            dsMfg.Rows(0)("batchsizelt") = FRM.Text12.Text
            dsMfg.Rows(0)("batchsizeunit") = FRM.Text13.Text
            dsMfg.Rows(0)("mfgdate") = mfgdate
            dsMfg.Rows(0)("expdate") = expdate

            dsMfg.Rows(0)("rnorm") = FRM.Text14.Text
            dsMfg.Rows(0)("rnopm") = FRM.Text15.Text
            dsMfg.Rows(0)("planforprocessing") = Trim(FRM.Text41.Text)
            I2 = 0
            n = FRM.Text39.Text.Trim : I2 = Val(FRM.Text38.Text) : dsMfg.Rows(0)("workman") = I2
            dsMfg.Rows(0)("naration") = Trim(FRM.Text5.Text)
            dsMfg.Rows(0)("remarks") = Trim(FRM.Text6.Text)
            dsMfg.Rows(0)("inqty") = Val(Trim(FRM.Text7.Text))
            dsMfg.Rows(0)("FromAmount") = Val(FRM.Text26.Text)
            dsMfg.Rows(0)("outqty") = Val(Trim(FRM.Text8.Text))
            dsMfg.Rows(0)("ToAmount") = Val(Trim(FRM.Text27.Text))
            dsMfg.Rows(0)("inquantity") = Val(Trim(FRM.Text9.Text))
            dsMfg.Rows(0)("outquantity") = Val(Trim(FRM.Text10.Text))
            ' Format returns text with two decimals, so 3.456 becomes "3.46", and that text is
            ' stored into these columns.
            dsMfg.Rows(0)("prodloss") = Format(Val(FRM.Text16.Text), "########0.00")
            dsMfg.Rows(0)("rejqty") = Format(Val(FRM.Text17.Text), "########0.00")
            dsMfg.Rows(0)("rejrate") = Format(Val(FRM.Text24.Text), "########0.00")
            dsMfg.Rows(0)("psqty") = Format(Val(FRM.Text25.Text), "########0.00")
            dsMfg.Rows(0)("mfgcost") = Format(Val(FRM.Text18.Text), "########0.00")
            dsMfg.Rows(0)("othercost") = Format(Val(FRM.Text28.Text), "########0.00")
            dsMfg.Rows(0)("othercostper") = Format(Val(FRM.Text46.Text), "########0.00")
            dsMfg.Rows(0)("totalcost") = Format(Val(FRM.Text29.Text), "########0.00")
            dsMfg.Rows(0)("totalhrs") = Val(FRM.Text30.Text)
            dsMfg.Rows(0)("prodno") = Val(FRM.Text32.Text)
            dsMfg.Rows(0)("qcqty") = Format(Val(FRM.Text19.Text), "########0.00")
            ' Writes the header change before any detail or stock work.
            adp1.Update(dsMfg) : dsMfg.Dispose()

            ' Saved inputs must be reversed before the detail rows are deleted below, because
            ' those rows are the only record of how much was taken from stock last time. Each
            ' stored inpno1qty is added back to the stock row for the same product and batch. For
            ' example, stock 80 with a saved input of 20 returns to 100 before the new grid
            ' quantity is subtracted again.
            KSql = "select * from processingindetail where processingname='" & I3.ToString & "'"
            cmd = New OleDb.OleDbCommand(KSql, scon)
            rsmast2 = cmd.ExecuteReader
            If rsmast2.HasRows = True Then
                Do While rsmast2.Read
                    Ino1 = rsmast2("inpno1") : batchnoIn = rsmast2("batchno") : Ino1Qty = rsmast2("inpno1qty")
                    KSql = "select * from stock where pno1=" & LTrim(RTrim(Str(Ino1))) & " and batchno='" & Replace(batchnoIn, "'", "''") & "'"
                    rsdf = New ADODB.Recordset
                    rsdf.Open(KSql, cn, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)
                    ' Only existing stock rows are corrected; a product and batch with no stock
                    ' row is left alone.
                    If rsdf.RecordCount > 0 Then
                        rsdf.Fields("quantity").Value = rsdf.Fields("quantity").Value + Ino1Qty
                        rsdf.UpdateBatch(ADODB.AffectEnum.adAffectCurrent)
                    End If
                    rsdf.Close()
                Loop
            End If
            rsmast2.Close()
            '*******************************UPDATING OUT ITEM SOCK*********************************
            KSql = "select * from processingoutdetail where processingname='" & I3.ToString & "'"
            ' Saved outputs are undone the opposite way: each outpno1qty is subtracted from the
            ' matching product and batch stock, so the later output loop can add the new grid
            ' quantity without counting it twice.
            cmd = New OleDb.OleDbCommand(KSql, scon)
            rsmast2 = cmd.ExecuteReader
            If rsmast2.HasRows = True Then
                Do While rsmast2.Read
                    outno1 = rsmast2("outpno1") : batchnoOut = rsmast2("batchno") : Outno1Qty = rsmast2("outpno1qty")
                    rsdf = New ADODB.Recordset
                    KSql = "select * from stock where pno1=" & outno1.ToString.Trim & " and batchno='" & Replace(batchnoOut, "'", "''") & "'"
                    rsdf.Open(KSql, cn, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)
                    If rsdf.RecordCount > 0 Then
                        rsdf.Fields("quantity").Value = rsdf.Fields("quantity").Value - Outno1Qty
                        rsdf.UpdateBatch(ADODB.AffectEnum.adAffectCurrent)
                    End If
                    rsdf.Close()
                Loop
            End If
            rsmast2.Close()

            ' Old detail lines are removed and rebuilt from the grids, so from here on the tables
            ' follow the grid contents row for row; the ? is an OleDb positional parameter.
            KSql = "Delete * From ProcessingInDetail Where ProcessingInDetail.ProcessingName = ?"
            cmd = New OleDb.OleDbCommand(KSql, scon) : cmd.Parameters.AddWithValue("?", Trim(FRM.Text1.Text)) : cmd.ExecuteNonQuery() : cmd.Dispose()
            Dim t1, t2 As String
            ' Input grid columns map as 0 product number, 5 quantity, 2 batch, 3 arno and 4 rate.
            ' Parameters must be added in the same order as the column list, because OleDb binds
            ' each ? by position.
            For rowidx = 0 To FRM.dgin.rowcount - 1
                Dim cmd1ln As String = "INSERT INTO ProcessingInDetail (processingname,inpno1,inpno1qty,batchno,arno,rate) Values(?,?,?,?,?,?)"
                Using AddHdr = New OleDb.OleDbCommand()
                    AddHdr.Connection = scon
                    AddHdr.CommandText = cmd1ln
                    AddHdr.Parameters.AddWithValue("?", FRM.Text1.Text.ToString)
                    AddHdr.Parameters.AddWithValue("?", Val(FRM.dgIn(0, rowidx).Value))
                    AddHdr.Parameters.AddWithValue("?", FRM.dgIn(5, rowidx).value)
                    AddHdr.Parameters.AddWithValue("?", FRM.dgIn(2, rowidx).Value.ToString)
                    AddHdr.Parameters.AddWithValue("?", Val(FRM.dgIn(3, rowidx).Value))
                    AddHdr.Parameters.AddWithValue("?", Val(FRM.dgIn(4, rowidx).value))
                    AddHdr.ExecuteNonQuery()
                End Using
                cmd1.Dispose()

            Next rowidx

            KSql = "Delete * From ProcessingOutDetail Where ProcessingOutDetail.ProcessingName = ?"
            cmd = New OleDb.OleDbCommand(KSql, scon) : cmd.Parameters.AddWithValue("?", Trim(FRM.Text1.Text)) : cmd.ExecuteNonQuery() : cmd.Dispose()

            ' Output grid columns map as 0 product number, 4 quantity, 2 batch and 3 rate.
            For rowidx = 0 To FRM.dgOut.rowcount - 1
                Dim cmd1ln As String = "INSERT INTO ProcessingOutDetail (processingname,outpno1,outpno1qty,batchno,rate) Values(?,?,?,?,?)"
                Using AddHdr = New OleDb.OleDbCommand()
                    AddHdr.Connection = scon
                    AddHdr.CommandText = cmd1ln
                    ' The name passes through Val before CStr here, so only its leading numeric
                    ' part is stored in the output detail.
                    AddHdr.Parameters.AddWithValue("?", CStr(Val(FRM.Text1.Text)))
                    AddHdr.Parameters.AddWithValue("?", Val(FRM.dgOut(0, rowidx).Value))
                    AddHdr.Parameters.AddWithValue("?", FRM.dgOut(4, rowidx).value)
                    AddHdr.Parameters.AddWithValue("?", FRM.dgOut(2, rowidx).Value.ToString)
                    AddHdr.Parameters.AddWithValue("?", Val(FRM.dgOut(3, rowidx).Value))
                    AddHdr.ExecuteNonQuery()
                End Using
                cmd1.Dispose()

            Next rowidx

            t1 = ""
            ' Posts the new inputs to stock: the column 5 quantity is subtracted from the stock
            ' row matched on product number and trimmed batch.
            For I1 = 0 To Val(FRM.dgIn.Rows.Count - 1)
                n = FRM.dgIn(0, I1).Value
                ' The batch text has its quotes doubled in t1 for the SQL literal, while the
                ' unescaped chk is what a new stock row stores.
                chk = FRM.dgIn.Text.Trim
                t1 = chk.ToString.Trim.Replace("'", "''")
                Dim rsin As New ADODB.Recordset
                rsin = New ADODB.Recordset
                KSql = "select * from stock where pno1=" & Val(n) & " and Trim(batchno)='" & t1 & "'"
                rsin.Open(KSql, cn, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)
                If rsin.RecordCount > 0 Then
                    '*******UPDATING OUT STOCK ITEM QUANTITY *****
                    rsin.Fields("quantity").Value = rsin.Fields("quantity").Value - FRM.dgIn(5, I1).Value
                    rsin.UpdateBatch(ADODB.AffectEnum.adAffectCurrent)
                Else
                    ' With no stock row for that batch, a row is created only if the product
                    ' exists in Product, and it starts at the negative of the consumed quantity;
                    ' for example, 15 consumed gives a quantity of -15.
                    KSql = "Select * From Product Where Product.Pno1 = " & Val(n) & ""
                    rsdf = New ADODB.Recordset
                    rsdf.Open(KSql, cn, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)
                    If rsdf.RecordCount > 0 Then
                        rsin.AddNew()
                        rsin.Fields("pno1").Value = n
                        rsin.Fields("pno2").Value = 0
                        rsin.Fields("batchno").Value = chk
                        rsin.Fields("quantity").Value = Val(FRM.dgIn(5, I1).Value) * (-1)
                        rsin.UpdateBatch(ADODB.AffectEnum.adAffectCurrent)
                    End If
                    rsdf.Close()
                End If
                rsin.Close()

            Next I1

            ' Posts the new outputs: the column 4 quantity is added to stock, and expiry, purchase
            ' rate and net rate are overwritten from the form and from column 3.
            For I1 = 0 To FRM.dgOut.Rows.Count - 1
                n = FRM.dgOut(0, I1).Value
                ' Stops at the first row with a blank product number, so no rows after it are
                ' posted.
                If n = "" Then Exit For
                chk = FRM.dgOut.Text.Trim
                t1 = chk.ToString.Trim.Replace("'", "''")
                KSql = "select * from stock where pno1=" & Val(n) & " and Trim(batchno)='" & t1 & "'"
                rs = New ADODB.Recordset
                rs.Open(KSql, cn, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)
                If rs.RecordCount > 0 Then
                    '*******UPDATING OUT STOCK ITEM QUANTITY *****
                    rs.Fields("quantity").Value = rs.Fields("quantity").Value + Val(FRM.dgOut(4, I1).Value)
                    rs.Fields("expdate").Value = expdate
                    ' The rate is formatted to two decimals and read back with Val, which rounds
                    ' 12.346 to 12.35.
                    rs.Fields("purchaserate").Value = Val(Format(FRM.dgOut(3, I1).value, "########0.00"))
                    rs.Fields("netrate").Value = Val(Format(FRM.dgOut(3, I1).value, "########0.00"))
                    rs.UpdateBatch(ADODB.AffectEnum.adAffectCurrent)
                Else
                    ' A missing stock row is created only when the product exists. Its sale,
                    ' trade, MRP and inst rates are copied from Product at two decimals, and its
                    ' purchase and net rates come from the grid.
                    KSql = "Select * From Product Where Product.Pno1 = " & Val(n) & ""
                    rsdf.Open(KSql, cn, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)
                    If rsdf.RecordCount > 0 Then
                        rs.AddNew()
                        rs.Fields("pno1").Value = n
                        rs.Fields("pno2").Value = 0
                        rs.Fields("batchno").Value = chk
                        rs.Fields("expdate").Value = expdate
                        rs.Fields("quantity").Value = Val(FRM.dgOut(4, I1).Value)
                        rs.Fields("purchaserate").Value = Val(Format(FRM.dgOut(3, I1).value, "########0.00"))
                        rs.Fields("netrate").Value = Val(Format(FRM.dgOut(3, I1).value, "########0.00"))
                        rs.Fields("salerate").Value = Val(Format(rsdf.Fields("salerate").Value, "########0.00"))
                        rs.Fields("traderate").Value = Val(Format(rsdf.Fields("traderate").Value, "########0.00"))
                        rs.Fields("mrp").Value = Val(Format(rsdf.Fields("mrp").Value, "########0.00"))
                        rs.Fields("instrate").Value = Val(Format(rsdf.Fields("instrate").Value, "########0.00"))
                        rs.UpdateBatch(ADODB.AffectEnum.adAffectCurrent)

                    End If
                    rsdf.Close()
                End If
                rs.Close()

            Next I1

        End If
        ' Both connections are closed here whether or not the modify branch ran.
        scon.Close()
        cn.Close()
    End Function


End Module
