' Saves a replacement-in credit voucher from the form passed as frm. It writes one header row in
' replacein and one replaceindetail row for each filled grid line, keyed by the credit number in
' Text6. The Command2 caption picks the path: "&Accept" inserts a new header, while "&Modify"
' first takes back stock for the stored sale-return lines and deletes the old detail rows, and
' then the same grid loop writes them again. Only "Sale Return" lines change stock, both in the
' stock table and through PmsUtl.asUpdateGodownStockFromInvoice. The header command is built first
' but runs only after every detail row, and multi-unit data is saved last.
Partial Module Module4101
    ''' <summary>
    ''' frm is late-bound, so its controls (Text6, TextParty, dg, Command2 and others) are read by
    ''' name at run time. Once the party check passes, userLogProduct gets a new list, so the caller
    ''' receives one entry per saved grid line.
    ''' </summary>
    Sub ReplaceInAdd(ByVal frm As Object, Optional ByRef userLogProduct As List(Of PmsUtl.UserLogModel) = Nothing)
        ' With On Error Resume Next, a failing statement is skipped and the next one runs, so an
        ' error in one step does not stop the inserts and updates that follow it.
        On Error Resume Next
        Dim i As Integer, AgCmd5 As New System.Data.OleDb.OleDbCommand
        Dim PNo As Integer, BTo As String
        Dim ProdName As String = String.Empty
        Dim cSQL As String = String.Empty
        Dim Accode As Integer, Qty As Double
        Dim BNo As String = String.Empty
        Dim nCtr As Integer
        Dim replaceinAdd As String = String.Empty
        Dim creditNo As Integer
        creditNo = Val(frm.Text6.Text)
        ProdName = frm.TextParty.Text
        ' An empty party name stops the save before the connection is opened or anything is
        ' written.
        If ProdName = "" Then
            MsgBox("Party Not Found")
            Exit Sub
        Else
            If ProdName = "" Then Exit Sub
        End If
        ' G_con1 is shared across the module. It is opened here only when closed and is left open
        ' on return.
        If G_con1.State = ConnectionState.Closed Then
            G_con1.Open()
        End If
        ' The party's account code is read from TextParty.Tag, not from its text; Val gives 0 when
        ' the tag is not numeric.
        Accode = Val(frm.TextParty.Tag)
        ' Chr(38) is "&", so the captions compared are "&Accept" and "&Modify", with their
        ' access-key marker.
        If frm.Command2.Text = Chr(38) & "Accept" Then
            ' OLE DB fills these placeholders by position, not by name, so the Parameters.Add
            ' calls must follow the column order of this statement. creditno, pcode and paid are
            ' added here, and both paths share the parameters from creditdate onward.
            replaceinAdd = "Insert into replacein(creditno, pcode, paid,creditdate, amount, noofitem,lessdiscount, prodtax, gross, nofcases, lrno, lrdate, transport, privatemark,   INVMODE,  remarks, remarks2, calculationon, refno, roundedoff, numberd, mrptomrp)values (@_creditno, @_pcode, @_paid, @_creditdate, @_amount, @_noofitem,@_lessdiscount, @_prodtax, @_gross, @_nofcases, @_lrno, @_lrdate, @_transport, @_privatemark,   @_INVMODE,  @_remarks,  @_remarks2,  @_calculationon, @_refno,@_roundedoff, @_numberd, @_mrptomrp)"
            AgCmd5 = New System.Data.OleDb.OleDbCommand(replaceinAdd, G_con1)
            AgCmd5.Parameters.Add("@_creditno", OleDb.OleDbType.Integer).Value = Val(frm.Text6.Text)
            AgCmd5.Parameters.Add("@_pcode", OleDb.OleDbType.Integer).Value = Accode
            AgCmd5.Parameters.Add("@_paid", OleDb.OleDbType.Double).Value = 0
        Else
            If frm.Command2.Text = Chr(38) & "Modify" Then
                ' creditno appears only in the WHERE clause, the last placeholder, so @n_creditno
                ' is added after the detail loop, just before execution.
                replaceinAdd = "Update replacein set pcode=@_pcode, paid=@_paid,creditdate=@_creditdate, amount=@_amount, noofitem=@_noofitem,lessdiscount=@_lessdiscount, prodtax=@_prodtax,  gross=@_gross, nofcases=@_nofcases, lrno=@_lrno, lrdate=@_lrdate, transport=@_transport, privatemark=@_privatemark,  INVMODE=@_INVMODE,  remarks=@_remarks, remarks2=@_remarks2, calculationon=@_calculationon, refno=@_refno,  roundedoff=@_roundedoff, numberd=@_numberd, mrptomrp=@_mrptomrp WHERE creditno=@n_creditno"
                AgCmd5 = New System.Data.OleDb.OleDbCommand(replaceinAdd, G_con1)
                AgCmd5.Parameters.Add("@_pcode", OleDb.OleDbType.Integer).Value = Accode
                creditNo = Val(frm.Text6.Text)
                Dim incomingDT As New DataTable
                ' The old detail rows are read before they are deleted so that their stock effect
                ' can be taken back first.
                cSQL = "Select ReplaceIndetail.* from ReplaceIndetail where creditno =" & creditNo.ToString()
                incomingDT = pmsFillDataTable(cSQL, pms.ADOStrcnn)
                For Each irow As DataRow In incomingDT.Rows
                    'delete detail code..
                    If pms.Menu4101 = 8403 Then
                        Sk_ModDeleRec.SK_SendToRecycle(creditNo, "creditno", 1, "replacein", "REPLACEIN", "replaceindetail", "creditno", "Pno1", "batchno", "quantity,quantityfree", "0,1", "", "", "", "", "", "", "DEL")
                    End If
                    'stock insert code..
                    Dim ReplaceStatus1 As String = String.Empty
                    Dim PId As Integer
                    Dim BchNo1 As String
                    Dim QtyV1 As Double
                    ReplaceStatus1 = irow("STATUS").ToString
                    ' Only status "F" rows were saved from "Sale Return" lines, and only those
                    ' lines add stock. Quantity plus free quantity is taken back out: for example,
                    ' quantity 10 with quantityfree 2 lowers that batch by 12.
                    If ReplaceStatus1 = "F" Then
                        PId = irow("pno1")
                        BchNo1 = irow("batchno").ToString
                        ' Single quotes in the batch number are doubled so the value stays inside
                        ' the SQL string literal.
                        cSQL = "Update Stock Set quantity=quantity-(" & Val(irow("quantity").ToString) + Val(irow("quantityfree").ToString) & ") where  pno1 =" & PId.ToString & " And batchno ='" & BchNo1.Trim.Replace("'", "''") & "'"
                        Dim abc2 As Integer = pmsRunSQLQuery(cSQL, G_con1, False)
                        QtyV1 = Val(irow("quantity").ToString)
                        QtyV1 = QtyV1 + Val(irow("quantityfree").ToString)
                        ' The godown stock call uses mode 2 here, while the save path below uses
                        ' mode 1 with the same godown, product, batch and quantity values.
                        PmsUtl.asUpdateGodownStockFromInvoice(irow("godownname").ToString, Val(irow("pno1").ToString), irow("batchno").ToString, QtyV1, 2, 0, "")
                    End If
                Next
                ' All old detail rows for the credit number are removed, and the grid loop below
                ' inserts the current lines in their place.
                cSQL = "DELETE FROM REPLACEINDETAIL WHERE CREDITNO=" & Val(frm.Text6.Text)
                pmsRunSQLQuery(cSQL, G_con1, False)
                AgCmd5.Parameters.Add("@_paid", OleDb.OleDbType.Double).Value = 0
            End If
        End If
        AgCmd5.Parameters.Add("@_creditdate", OleDb.OleDbType.Date).Value = CDate(frm.Text1.Text)
        ' Formatting to "########0.00" and reading back with Val rounds to two decimals: 12.3456
        ' becomes "12.35" and then 12.35.
        AgCmd5.Parameters.Add("@_amount", OleDb.OleDbType.Double).Value = Val(Format(Val(frm.Text5.Text), "########0.00"))
        AgCmd5.Parameters.Add("@_noofitem", OleDb.OleDbType.Integer).Value = Val(frm.Text7.Text)
        AgCmd5.Parameters.Add("@_lessdiscount", OleDb.OleDbType.Double).Value = Val(Format(Val(frm.Text17.Text), "########0.00"))
        AgCmd5.Parameters.Add("@_prodtax", OleDb.OleDbType.Double).Value = Val(Format(Val(frm.Text18.Text), "########0.00"))
        AgCmd5.Parameters.Add("@_gross", OleDb.OleDbType.Double).Value = Val(Format(Val(frm.Text16.Text), "########0.00"))
        AgCmd5.Parameters.Add("@_nofcases", OleDb.OleDbType.Double).Value = Val(frm.Text28.Text)
        AgCmd5.Parameters.Add("@_lrno", OleDb.OleDbType.VarChar).Value = frm.Text29.Text.trim
        ' A blank masked LR date is stored as DBNull; otherwise the date is passed as a dd/MM/yyyy
        ' string.
        If DateFormatDll.Module1.IsMaskDateBlank(frm.Text30) Then
            AgCmd5.Parameters.Add("@_lrdate", OleDb.OleDbType.Date).Value = DBNull.Value
        Else
            AgCmd5.Parameters.Add("@_lrdate", OleDb.OleDbType.Date).Value = Format(CDate(frm.Text30.Text), "dd/MM/yyyy")
        End If

        AgCmd5.Parameters.Add("@_transport", OleDb.OleDbType.VarChar).Value = frm.Text31.Text.trim
        AgCmd5.Parameters.Add("@_privatemark", OleDb.OleDbType.VarChar).Value = frm.Text32.Text.trim

        ' INVMODE is "A" for a voucher saved by Accept. It is "M" when Command2 reads "&Modify",
        ' when Command4 reads "Modify &Print" or under menu 8402.
        If frm.Command2.Text = Chr(38) & "Accept" Then
            AgCmd5.Parameters.Add("@_INVMODE", OleDb.OleDbType.VarChar).Value = "A"
        ElseIf frm.Command2.Text = Chr(38) & "Modify" Or frm.Command4.Text = "Modify &Print" Or pms.Menu4101 = 8402 Then
            AgCmd5.Parameters.Add("@_INVMODE", OleDb.OleDbType.VarChar).Value = "M"
        End If
        Dim chkORemarks As String = String.Empty
        Dim nRemarks As String = String.Empty
        Dim cRemarks() As String
        Dim i6 As Integer
        ' In multiline mode, remarks gets at most 100 characters of Text19 with the line breaks
        ' removed, and remarks2 holds the full rich text.
        If RkCheckRemarksMultiline() = 1 Then
            chkORemarks = LTrim(RTrim(frm.Text19.Text))
            cRemarks = Split(chkORemarks, vbCr)
            i6 = UBound(cRemarks)
            ' nCtr grows by one per line, so line i is read from character i+1. For "ab" & vbCrLf
            ' & "cd", the split gives "ab" and vbLf & "cd"; Mid(…,1) keeps "ab", Mid(…,2) drops
            ' the vbLf, and nRemarks becomes "abcd".
            For i = 0 To i6
                nCtr = nCtr + 1
                nRemarks = nRemarks + Mid(cRemarks(i), nCtr)
            Next
            chkORemarks = Left(nRemarks, 100)
            AgCmd5.Parameters.Add("@_remarks", OleDb.OleDbType.VarChar).Value = chkORemarks
            AgCmd5.Parameters.Add("@_remarks2", OleDb.OleDbType.VarChar).Value = frm.Text19.rtf
        Else
            AgCmd5.Parameters.Add("@_remarks", OleDb.OleDbType.VarChar).Value = frm.Text19.text
            AgCmd5.Parameters.Add("@_remarks2", OleDb.OleDbType.VarChar).Value = ""
        End If
        AgCmd5.Parameters.Add("@_calculationon", OleDb.OleDbType.VarChar).Value = frm.Combo8.Text
        AgCmd5.Parameters.Add("@_refno", OleDb.OleDbType.VarChar).Value = frm.Text22.Text
        AgCmd5.Parameters.Add("@_roundedoff", OleDb.OleDbType.Double).Value = Val(Format(Val(frm.Text25.Text), "########0.00"))
        AgCmd5.Parameters.Add("@_numberd", OleDb.OleDbType.Integer).Value = Val(frm.Text33.Text)
        If frm.Check1.Checked = True Then
            AgCmd5.Parameters.Add("@_mrptomrp", OleDb.OleDbType.Integer).Value = 1
        Else
            AgCmd5.Parameters.Add("@_mrptomrp", OleDb.OleDbType.Integer).Value = 0
        End If
        userLogProduct = New List(Of PmsUtl.UserLogModel)
        ' Rows with a blank column 1 are skipped. Each remaining row gets its own insert command
        ' on G_con1 and its own user-log entry.
        For i = 0 To frm.dg.RowCount - 1
            If frm.dg.Item(1, i).Value.ToString.Trim = "" Then Continue For
            Dim aCmd11Item As New System.Data.OleDb.OleDbCommand
            cSQL = "Insert into replaceindetail([creditno],[pno1],[quantity],[quantityfree],[amount],[batchtoprint],[taxamount],[taxtype],[godownname],[status],[rate2],[rate1],[scheme], [expdate],[batchno],[discount],[discountper],[mrp],[packing],[ProdDetail],[ProductPos])values(@_creditno,@_pno1,@_quantity,@_quantityfree,@_amount,@_batchtoprint,@_taxamount,@_taxtype,@_godownname,@_status,@_rate2,@_rate1, @_scheme,@_expdate,@_batchno,@_discount,@_discountper,@_mrp,@_packing,@_ProdDetail,@_ProductPos)"
            ' Grid columns are read by index: 0 transaction type, 2 batch, 3 expiry, 4 MRP, 5
            ' quantity, 6 free, 7 scheme, 8 rate1, 9 discount percent, 10 amount, 11 rate2, 12
            ' packing, 13 discount, 14 tax type, 15 tax amount, 16 batch to print, 17 godown, 18
            ' product number, 19 ProdDetail, 20 position.
            PNo = Val(frm.dg.Item(18, i).Value.ToString)
            aCmd11Item = New System.Data.OleDb.OleDbCommand(cSQL, G_con1)
            aCmd11Item.Parameters.Add("@_creditno", OleDb.OleDbType.Integer).Value = Val(frm.Text6.Text)
            aCmd11Item.Parameters.Add("@_pno1", OleDb.OleDbType.Integer).Value = PNo
            aCmd11Item.Parameters.Add("@_quantity", OleDb.OleDbType.Double).Value = Val(frm.dg.Item(5, i).Value.ToString)
            aCmd11Item.Parameters.Add("@_quantityfree", OleDb.OleDbType.Double).Value = Val(frm.dg.Item(6, i).Value.ToString)
            aCmd11Item.Parameters.Add("@_amount", OleDb.OleDbType.Double).Value = Val(Format(Val(frm.dg.Item(10, i).Value.ToString), "########0.00"))
            aCmd11Item.Parameters.Add("@_batchtoprint", OleDb.OleDbType.VarChar).Value = frm.dg.Item(16, i).Value.ToString
            aCmd11Item.Parameters.Add("@_taxamount", OleDb.OleDbType.Double).Value = Val(frm.dg.Item(15, i).Value.ToString)
            aCmd11Item.Parameters.Add("@_taxtype", OleDb.OleDbType.VarChar).Value = frm.dg.Item(14, i).Value.ToString
            aCmd11Item.Parameters.Add("@_godownname", OleDb.OleDbType.VarChar).Value = frm.dg.Item(17, i).Value.ToString
            ' Each log entry holds the product number, batch, rate from column 8, discount from
            ' column 13, the flag "N" and the position from column 20.
            userLogProduct.Add(New PmsUtl.UserLogModel(PNo, frm.dg.Item(2, i).Value.ToString, Val(Format(Val(frm.dg.Item(8, i).Value.ToString), "")), Val(Format(Val(frm.dg.Item(13, i).Value.ToString), "")), "N", Val(frm.dg.Item(20, i).Value.ToString)))
            Dim TrnType As String = String.Empty
            TrnType = frm.dg.Item(0, i).Value.ToString
            ' The transaction type becomes a one-letter status. "F" is the code the Modify path
            ' later looks for when it takes stock back.
            If TrnType = "Sale Return" Then
                aCmd11Item.Parameters.Add("@_status", OleDb.OleDbType.VarChar).Value = "F"
            ElseIf TrnType = "Breakage" Then
                aCmd11Item.Parameters.Add("@_status", OleDb.OleDbType.VarChar).Value = "B"
            ElseIf TrnType = "Expired" Then
                aCmd11Item.Parameters.Add("@_status", OleDb.OleDbType.VarChar).Value = "E"
            ElseIf TrnType = "Price Diff." Then
                aCmd11Item.Parameters.Add("@_status", OleDb.OleDbType.VarChar).Value = "P"
            End If
            aCmd11Item.Parameters.Add("@_rate2", OleDb.OleDbType.Double).Value = Val(Format(Val(frm.dg.Item(11, i).Value.ToString), ""))
            aCmd11Item.Parameters.Add("@_rate1", OleDb.OleDbType.Double).Value = Val(Format(Val(frm.dg.Item(8, i).Value.ToString), ""))
            aCmd11Item.Parameters.Add("@_scheme", OleDb.OleDbType.VarChar).Value = frm.dg.Item(7, i).Value.ToString

            Dim exdate As String = String.Empty
            exdate = frm.dg.Item(3, i).Value.ToString
            ' A masked blank date such as "  /  /" is empty once the slashes are removed and it is
            ' trimmed, so it is stored as DBNull. Otherwise pms.UseDateInDMY chooses the
            ' dd/MM/yyyy or MM/yyyy format.
            If exdate.Replace("/", "").Trim <> "" Then
                aCmd11Item.Parameters.Add("@_expdate", OleDb.OleDbType.Date).Value = Format(CDate(exdate), If(pms.UseDateInDMY = True, "dd/MM/yyyy", "MM/yyyy"))
            Else
                aCmd11Item.Parameters.Add("@_expdate", OleDb.OleDbType.Date).Value = DBNull.Value
            End If
            aCmd11Item.Parameters("@_expdate").IsNullable = True
            aCmd11Item.Parameters.Add("@_batchno", OleDb.OleDbType.VarChar).Value = frm.dg.Item(2, i).Value.ToString

            Dim ActualSalerate1 As Double
            ActualSalerate1 = Val(frm.dg.Item(13, i).Value.ToString)
            aCmd11Item.Parameters.Add("@_discount", OleDb.OleDbType.Double).Value = Val(Format(Val(frm.dg.Item(13, i).Value.ToString), ""))
            aCmd11Item.Parameters.Add("@_discountper", OleDb.OleDbType.Double).Value = Val(Format(Val(frm.dg.Item(9, i).Value.ToString), "########0.00"))
            aCmd11Item.Parameters.Add("@_mrp", OleDb.OleDbType.Double).Value = Val(Format(Val(frm.dg.Item(4, i).Value.ToString), "########0.00"))
            aCmd11Item.Parameters.Add("@_packing", OleDb.OleDbType.VarChar).Value = frm.dg.Item(12, i).Value.ToString
            aCmd11Item.Parameters.Add("@_ProdDetail", OleDb.OleDbType.VarChar).Value = frm.dg.Item(19, i).Value.ToString
            aCmd11Item.Parameters.Add("@_ProductPos", OleDb.OleDbType.Integer).Value = Val(frm.dg.Item(20, i).Value.ToString)

            ' Sale-return lines put goods back. The godown stock is raised by quantity plus free
            ' quantity using mode 1, and then the stock row for this pno1 and trimmed batch is
            ' updated or created.
            If TrnType = "Sale Return" Then
                Qty = Val(frm.dg.Item(5, i).Value.ToString) + Val(frm.dg.Item(6, i).Value.ToString)
                BTo = frm.dg.Item(17, i).Value.ToString.Trim

                PmsUtl.asUpdateGodownStockFromInvoice(BTo, PNo, frm.dg.Item(2, i).Value.ToString, Qty, 1, 0, "")

                Dim TmPno As Integer
                Dim BNoL As String

                TmPno = PNo
                BNo = frm.dg.Item(2, i).Value.ToString
                BNoL = BNo.ToString.Trim.Replace("'", "''")

                Dim DtCheck As New DataTable
                DtCheck = pmsFillDataTable("Select * from stock where pno1=" & TmPno.ToString.Trim & " and Trim(batchno)='" & BNoL & "'", pms.ADOStrcnn)
                Dim DtCheck2 As New DataTable
                DtCheck2 = DtCheck.Copy()
                ' When the batch row exists, its quantity grows by quantity plus free; for
                ' example, 10 and 2 add 12. Otherwise a new stock row is inserted, with pno2 taken
                ' from DtCheck's max(pno2) plus one.
                If DtCheck2.Rows.Count > 0 Then
                    cSQL = "Update stock set quantity=quantity+" & Val(frm.dg.Item(5, i).Value.ToString) + Val(frm.dg.Item(6, i).Value.ToString) & " where pno1 =" & TmPno.ToString.Trim & " and Trim(batchno) ='" & BNoL & "'"
                    pmsRunSQLQuery(cSQL, G_con1, False)
                Else
                    Dim mcPno2 As Object
                    mcPno2 = DtCheck.Compute("max(pno2)", "")
                    mcPno2 = mcPno2 + 1
                    cSQL = "INSERT INTO STOCK (pno1,pno2,batchno,expdate,quantity,salerate,purchaserate,traderate,instrate,mrp,entdate,netrate)values (@_pno1,@_pno2,@_batchno,@_expdate,@_quantity,@_salerate,@_purchaserate,@_traderate,@_instrate,@_mrp,@_entdate,@_netrate)"
                    Dim AgCmd11b As New System.Data.OleDb.OleDbCommand
                    AgCmd11b = New System.Data.OleDb.OleDbCommand(cSQL, G_con1)
                    AgCmd11b.Parameters.Add("@_pno1", OleDb.OleDbType.Integer).Value = PNo
                    AgCmd11b.Parameters.Add("@_pno2", OleDb.OleDbType.Integer).Value = mcPno2
                    ' Only position matters, as in the other commands: this third value fills
                    ' batchno.
                    AgCmd11b.Parameters.Add("@_bathcno", OleDb.OleDbType.VarChar).Value = BNo.Trim


                    If exdate.Replace("/", "").Trim <> "" Then
                        AgCmd11b.Parameters.Add("@_expdate", OleDb.OleDbType.Date).Value = Format(CDate(exdate), If(pms.UseDateInDMY = True, "dd/MM/yyyy", "MM/yyyy"))
                    Else
                        AgCmd11b.Parameters.Add("@_expdate", OleDb.OleDbType.Date).Value = DBNull.Value
                    End If
                    AgCmd11b.Parameters.Add("@_quantity", OleDb.OleDbType.Double).Value = Val(frm.dg.Item(5, i).Value.ToString) + Val(frm.dg.Item(6, i).Value.ToString)
                    AgCmd11b.Parameters.Add("@_salerate", OleDb.OleDbType.Double).Value = Val(pms.DecimalUpto24Num(frm.dg.Item(8, i).Value.ToString))
                    Dim xSaveRate As Double = 0

                    ' Product is a shared cached table. When it has no rows, JKProductThreadTsk is
                    ' called before the product row is looked up by pno1.
                    If Product.Rows.Count = 0 Then
                        JKProductThreadTsk(Nothing, "", Nothing, "")
                    End If
                    Dim dtRowsproduct As New DataTable
                    dtRowsproduct = pmsReturnDataFromDatatable(Product, "pno1=" & PNo.ToString(), "")
                    If dtRowsproduct.Rows.Count > 0 Then
                        AgCmd11b.Parameters.Add("@_purchaserate", OleDb.OleDbType.Double).Value = Val(pms.DecimalUpto24Num(Val(dtRowsproduct.Rows(0)("purchaserate").ToString)))
                        AgCmd11b.Parameters.Add("@_traderate", OleDb.OleDbType.Double).Value = Val(pms.DecimalUpto24Num(Val(dtRowsproduct.Rows(0)("traderate").ToString)))
                        AgCmd11b.Parameters.Add("@_instrate", OleDb.OleDbType.Double).Value = Val(pms.DecimalUpto24Num(Val(dtRowsproduct.Rows(0)("instrate").ToString)))

                        ' xSaveRate keeps the product's purchaserate and stays 0 when no product
                        ' row matches. That value selects the net-rate formula below.
                        xSaveRate = Val(dtRowsproduct.Rows(0)("purchaserate").ToString)
                    End If
                    dtRowsproduct.Dispose()

                    AgCmd11b.Parameters.Add("@_mrp", OleDb.OleDbType.Double).Value = Val(Format(Val(frm.dg.Item(4, i).Value.ToString), "########0.00"))


                    ' The new stock row's entdate is the voucher date from Text1, or DBNull when
                    ' that masked field is blank.
                    If frm.Text1.Text.Replace("/", "").Trim = "" Then
                        AgCmd11b.Parameters.Add("@_entdate", OleDb.OleDbType.Date).Value = DBNull.Value
                    Else
                        AgCmd11b.Parameters.Add("@_entdate", OleDb.OleDbType.Date).Value = Format(CDate(frm.Text1.Text), "dd/MM/yyyy")
                    End If
                    Dim xNetrate As Double = 0

                    ' With no purchase rate, the net rate is (amount + tax − discount) / (quantity
                    ' + free): 100, 12, 2 and 10 + 0 give 11. Otherwise quantity × purchase rate
                    ' replaces amount: 10 × 9, tax 12, discount 2 and 10 + 2 give 100 / 12, stored
                    ' as 8.3333.
                    If xSaveRate = 0 Then
                        xNetrate = Format((Val(frm.dg.Item(10, i).Value.ToString) + Val(frm.dg.Item(15, i).Value.ToString) - Val(frm.dg.Item(13, i).Value.ToString)) / (Val(frm.dg.Item(5, i).Value.ToString) + Val(frm.dg.Item(6, i).Value.ToString)), "#########0.00##")
                    Else
                        xNetrate = Format(((Val(frm.dg.Item(5, i).Value.ToString) * xSaveRate) + Val(frm.dg.Item(15, i).Value.ToString) - Val(frm.dg.Item(13, i).Value.ToString)) / (Val(frm.dg.Item(5, i).Value.ToString) + Val(frm.dg.Item(6, i).Value.ToString)), "#########0.00##")
                    End If
                    AgCmd11b.Parameters.Add("@_netrate", OleDb.OleDbType.Double).Value = xNetrate
                    AgCmd11b.ExecuteNonQuery()
                    AgCmd11b.Dispose()
                End If
                DtCheck2.Dispose()
                DtCheck.Dispose()
            End If

            ' The detail row is inserted after any stock changes made for the same line.
            aCmd11Item.ExecuteNonQuery()
            aCmd11Item.Dispose()
        Next

        ' @n_creditno is added on both paths as the final positional value, the WHERE key of the
        ' update.
        AgCmd5.Parameters.Add("@n_creditno", OleDb.OleDbType.Integer).Value = Val(frm.Text6.Text)
        ' The header is written only after every detail row and stock change.
        AgCmd5.ExecuteNonQuery()
        AgCmd5.Dispose()
        ' For sector 5, or when useMultiUnitGlb is 1, dtMUnitrplin is saved for the credit number
        ' through dmAcceptMultiUnit, with 0 passed for Accept and 1 for any other caption.
        If pms.sectorId = 5 Or useMultiUnitGlb = 1 Then
            Dim objMultiUnit As New pmsClsMultiUnit_UC
            If frm.Command2.Text = Chr(38) & "Accept" Then
                objMultiUnit.dmAcceptMultiUnit(frm.dtMUnitrplin, frm.Text6.Text, 0, 3401, 2, False)
            Else
                objMultiUnit.dmAcceptMultiUnit(frm.dtMUnitrplin, frm.Text6.Text, 1, 3401, 2, False)
            End If
        End If
    End Sub
End Module
