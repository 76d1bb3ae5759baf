' Loads the inventory whose number is typed in Text1 into the inventory form, or prepares the form
' for a new entry when no such inventory exists. One recordset, S, over the shared connection
' G_Con is opened, read and closed four times in a fixed order: header, transit sales, transfers
' out, then product detail. Each open needs the previous query closed first. The header's row
' count decides whether the three grid queries run at all. Every detail row's derived columns are
' computed from cells already written on that row, so the order of the column writes matters.
' Check4 stays checked for the whole load and is cleared at the end on both paths.
Partial Module Sk_ModInventory
    Public Sub Sk_GetInventoryNo(ByVal Sk_FrmInventory As Sk_FrmInventory)
        ' Any runtime error jumps to the handler at the end, which resumes at the next statement.
        ' A failed field read or query leaves that control as it was and the load carries on.
        On Error GoTo ErrorHandler
        Dim I As Integer
        Dim S As ADODB.Recordset
        Dim J As Integer
        Dim Sk_SqlStr As String
        Dim Sk_SaleSqlStr As String
        Dim Sk_ToutSqlStr As String
        Dim Sk_DetailSqlStr As String
        With Sk_FrmInventory
            ' The mask is removed, the text emptied, and the date mask put back, leaving an empty
            ' date box ready for either path below.
            .MaskEdBox1.Mask = ""
            .MaskEdBox1.Text = ""
            .MaskEdBox1.Mask = "##/##/####"
            .Check4.CheckState = System.Windows.Forms.CheckState.Checked
            .Check5.CheckState = System.Windows.Forms.CheckState.Unchecked
            .Check1.CheckState = System.Windows.Forms.CheckState.Unchecked
            ' The three total labels start at zero. Only Sk_GetInventoryTotal changes them later,
            ' and it runs only when the detail query returns rows.
            .Label8.Text = "0"
            .Label10.Text = "0.0"
            .Label12.Text = "0.00"
            .Text2.Text = ""
            .Text3.Text = ""
            .Text4.Text = ""
            .Text5.Text = ""
            .Text6.Text = ""
            .Text7.Text = ""
            Sk_ResizeInventoryDetailGrid(Sk_FrmInventory)
            Sk_ResizeTransitSaleGrid(Sk_FrmInventory)
            Sk_ResizeTransitToutGrid(Sk_FrmInventory)
            S = New ADODB.Recordset
            .Picture3.Visible = False
            .Text20.Visible = False
            ' Val turns Text1 into a number, so "12abc" queries inventory 12 and non-numeric text
            ' queries 0. The left joins keep the inventory row even when its party or district is
            ' missing; those columns then come back null and are handled below.
            Sk_SqlStr = "SELECT inventory.Seconmasterrate As Seconmasterrate,inventory.inventoryno As inventoryno, inventory.dateofinventory As dateofinventory, party.pname As Party, party.pcode As Pcode, district.districtname As Hqr, district.districtno As Hqrno, party.city As city, inventory.calculationon As Calon FROM inventory LEFT JOIN (party LEFT JOIN district ON party.partydistrict = district.districtno) ON inventory.pcode = party.pcode Where inventory.inventoryno = (" & Val(.Text1.Text) & ")"
            S.Open(Sk_SqlStr, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)
            I = S.RecordCount
            If I > 0 Then
                ' An existing inventory switches the main button to Modify and enables Command8.
                ' The else branch reverses both.
                .Command2.Text = "&Modify"
                .Command8.Enabled = True
                If IsDBNull(S.Fields("dateofinventory").Value) = False Then
                    If IsDate(S.Fields("dateofinventory").Value) = True Then
                        .MaskEdBox1.Text = Format(CDate(S.Fields("dateofinventory").Value), "dd/MM/yyyy")
                    Else
                        .MaskEdBox1.Text = ""
                    End If
                Else
                    .MaskEdBox1.Text = ""
                End If
                If IsDBNull(S.Fields("party").Value) = False Then
                    If S.Fields("party").Value.ToString <> "" Then
                        .Text2.Text = S.Fields("party").Value
                    Else
                        .Text2.Text = ""
                    End If
                Else
                    .Text2.Text = ""
                End If
                ' A null or zero party code shows as "0" rather than an empty box. The district
                ' number below follows the same rule.
                If IsDBNull(S.Fields("pcode").Value) = False Then
                    If CDbl(S.Fields("pcode").Value.ToString) <> 0 Then
                        .Text3.Text = S.Fields("pcode").Value
                    Else
                        .Text3.Text = 0
                    End If
                Else
                    .Text3.Text = 0
                End If
                If IsDBNull(S.Fields("Hqr").Value) = False Then
                    If S.Fields("Hqr").Value.ToString <> "" Then
                        .Text4.Text = S.Fields("Hqr").Value
                    Else
                        .Text4.Text = ""
                    End If
                Else
                    .Text4.Text = ""
                End If
                If IsDBNull(S.Fields("Hqrno").Value) = False Then
                    If CDbl(S.Fields("Hqrno").Value.ToString) <> 0 Then
                        .Text5.Text = S.Fields("Hqrno").Value
                    Else
                        .Text5.Text = 0
                    End If
                Else
                    .Text5.Text = 0
                End If
                If IsDBNull(S.Fields("city").Value) = False Then
                    If S.Fields("city").Value.ToString <> "" Then
                        .Text6.Text = S.Fields("city").Value
                    Else
                        .Text6.Text = ""
                    End If
                Else
                    .Text6.Text = ""
                End If
                If IsDBNull(S.Fields("Calon").Value) = False Then
                    If S.Fields("Calon").Value.ToString <> "" Then
                        .Text7.Text = S.Fields("Calon").Value
                    Else
                        .Text7.Text = ""
                    End If
                Else
                    .Text7.Text = ""
                End If

                ' Check5 mirrors the stored flag. It later chooses which formula fills column 12
                ' of the detail grid.
                If S.Fields("Seconmasterrate").Value = True Then
                    .Check5.CheckState = System.Windows.Forms.CheckState.Checked
                Else
                    .Check5.CheckState = System.Windows.Forms.CheckState.Unchecked
                End If
                ' The header recordset is closed only on this path, because the grid queries that
                ' reuse S run only when a header was found.
                S.Close()
            Else
                ' A new inventory defaults its date to today in day/month/year form.
                .MaskEdBox1.Text = Format(Date.Now, "dd/MM/yyyy")
                .Command8.Enabled = False
                .Command2.Text = "&Accept"
            End If
            If I > 0 Then
                ' Sorting by date, then by the length of the invoice number, then by the number
                ' puts "9" before "10" on the same day when numbers are stored as text.
                Sk_SaleSqlStr = "SELECT Sale.invno As invno, Sale.invdate As invdate, Sale.noitem As noitem, Sale.gross As Gross FROM inventorydetailtransitsale INNER JOIN Sale ON inventorydetailtransitsale.transitinvno = Sale.invno Where inventorydetailtransitsale.inventoryno = (" & Val(.Text1.Text) & ") Order By Sale.Invdate,Len(Sale.Invno),Sale.Invno"
                S.Open(Sk_SaleSqlStr, G_Con, ADODB.CursorTypeEnum.adOpenStatic)
                I = S.RecordCount
                If I > 0 Then
                    Do While S.EOF = False
                        ' Each record appends one row after whatever rows the grid already has,
                        ' and J is the index of that new row.
                        J = .MSHFlexGrid2.Rows
                        .MSHFlexGrid2.Rows = J + 1

                        If IsDBNull(S.Fields("Invno").Value) = False Then
                            .MSHFlexGrid2.set_TextMatrix(J, 0, S.Fields("Invno").Value)
                        Else
                            .MSHFlexGrid2.set_TextMatrix(J, 0, "")
                        End If
                        If IsDBNull(S.Fields("Invdate").Value) = False Then
                            .MSHFlexGrid2.set_TextMatrix(J, 1, Format(S.Fields("Invdate").Value, "dd/MM/yy"))
                        Else
                            .MSHFlexGrid2.set_TextMatrix(J, 1, "")
                        End If
                        If IsDBNull(S.Fields("noitem").Value) = False Then
                            .MSHFlexGrid2.set_TextMatrix(J, 2, S.Fields("noitem").Value)
                        Else
                            .MSHFlexGrid2.set_TextMatrix(J, 2, CStr(0))
                        End If

                        ' ToString on a null gross gives an empty string and Val gives 0, so the
                        ' cell shows "0.00". A gross of 1234.5 shows "1234.50".
                        .MSHFlexGrid2.set_TextMatrix(J, 3, Format(Val(S.Fields("Gross").Value.ToString), "########0.00"))
                        S.MoveNext()
                    Loop
                End If
                ' S must be closed before it is reopened for the transfer-out query.
                If S IsNot Nothing Then S.Close()
                ' Same shape and ordering as the transit-sale query, reading the Transferout table
                ' into MSHFlexGrid3.
                Sk_ToutSqlStr = "SELECT Transferout.invno As invno, Transferout.invdate As invdate, Transferout.noitem As noitem, Transferout.gross As Gross FROM inventorydetailtransittout INNER JOIN Transferout ON inventorydetailtransittout.transitinvno = Transferout.invno Where inventorydetailtransittout.inventoryno = (" & Val(.Text1.Text) & ") Order By Transferout.Invdate,Len(Transferout.Invno),Transferout.Invno"
                S.Open(Sk_ToutSqlStr, G_Con, ADODB.CursorTypeEnum.adOpenStatic)
                I = S.RecordCount
                If I > 0 Then
                    Do While S.EOF = False
                        J = .MSHFlexGrid3.Rows
                        .MSHFlexGrid3.Rows = J + 1

                        If IsDBNull(S.Fields("Invno").Value) = False Then
                            .MSHFlexGrid3.set_TextMatrix(J, 0, S.Fields("Invno").Value)
                        Else
                            .MSHFlexGrid3.set_TextMatrix(J, 0, "")
                        End If
                        If IsDBNull(S.Fields("Invdate").Value) = False Then
                            .MSHFlexGrid3.set_TextMatrix(J, 1, Format(S.Fields("Invdate").Value, "dd/MM/yy"))
                        Else
                            .MSHFlexGrid3.set_TextMatrix(J, 1, "")
                        End If
                        If IsDBNull(S.Fields("noitem").Value) = False Then
                            .MSHFlexGrid3.set_TextMatrix(J, 2, S.Fields("noitem").Value)
                        Else
                            .MSHFlexGrid3.set_TextMatrix(J, 2, CStr(0))
                        End If

                        .MSHFlexGrid3.set_TextMatrix(J, 3, Format(Val(S.Fields("Gross").Value.ToString), "########0.00"))
                        S.MoveNext()
                    Loop
                End If
                If S IsNot Nothing Then S.Close()

                ' Rows are grouped by product name, code and rate. One product held at two rates
                ' therefore appears as two grid rows, each with its own summed quantities and
                ' amounts.
                Sk_DetailSqlStr = "SELECT product.pname As Product, product.pno1 As Pno1,inventorydetail.rate As Rate,Sum(inventorydetail.closingquantity) As ClQty,Sum(inventorydetail.transitquantity) As TrQty, Sum(inventorydetail.quantity) AS Qty, Sum(inventorydetail.OpQty) AS OPQty, Sum(inventorydetail.OpAmt) AS OPAmt, Sum(inventorydetail.PryQty) AS PryQty, Sum(inventorydetail.PryAmt) AS PryAmt, Sum(inventorydetail.CdtQty) AS CdtQty, Sum(inventorydetail.CdtAmt) AS CdtAmt FROM inventory INNER JOIN (inventorydetail INNER JOIN product ON inventorydetail.pno = product.pno1) ON inventory.inventoryno = inventorydetail.inventoryno Where inventory.inventoryno = (" & Val(.Text1.Text) & ") GROUP BY product.pname, product.pno1,inventorydetail.rate Order By Product.pname"
                S.Open(Sk_DetailSqlStr, G_Con, ADODB.CursorTypeEnum.adOpenStatic)
                I = S.RecordCount
                If I > 0 Then
                    ' Called again only when detail rows exist, just before they are appended.
                    Sk_ResizeInventoryDetailGrid(Sk_FrmInventory)
                    Do While S.EOF = False
                        J = .MSHFlexGrid1.Rows
                        .MSHFlexGrid1.Rows = J + 1
                        .MSHFlexGrid1.set_TextMatrix(J, 0, S.Fields("Product").Value)
                        ' Formatting to at most four decimals and then passing the result through
                        ' Val and CStr drops trailing zeros. For example, 3 becomes "3.0" and then
                        ' "3", and 12.50 becomes "12.5".
                        .MSHFlexGrid1.set_TextMatrix(J, 1, Format(Val(S.Fields("OpQty").Value), "########0.0###"))
                        .MSHFlexGrid1.set_TextMatrix(J, 1, CStr(Val(.MSHFlexGrid1.get_TextMatrix(J, 1))))

                        .MSHFlexGrid1.set_TextMatrix(J, 2, Format(Val(S.Fields("PryQty").Value), "########0.0###"))
                        .MSHFlexGrid1.set_TextMatrix(J, 2, CStr(Val(.MSHFlexGrid1.get_TextMatrix(J, 2))))
                        ' Column 3 is opening plus the second quantity (columns 1 and 2). For
                        ' example, 10 + 5 gives 15.
                        .MSHFlexGrid1.set_TextMatrix(J, 3, CStr(Val(.MSHFlexGrid1.get_TextMatrix(J, 1)) + Val(.MSHFlexGrid1.get_TextMatrix(J, 2))))
                        .MSHFlexGrid1.set_TextMatrix(J, 3, Format(Val(.MSHFlexGrid1.get_TextMatrix(J, 3)), "########0.0###"))
                        .MSHFlexGrid1.set_TextMatrix(J, 3, CStr(Val(.MSHFlexGrid1.get_TextMatrix(J, 3))))
                        .MSHFlexGrid1.set_TextMatrix(J, 4, Format(Val(S.Fields("CdtQty").Value), "########0.0###"))
                        .MSHFlexGrid1.set_TextMatrix(J, 4, CStr(Val(.MSHFlexGrid1.get_TextMatrix(J, 4))))
                        .MSHFlexGrid1.set_TextMatrix(J, 5, Format(Val(S.Fields("ClQty").Value), "########0.0###"))
                        .MSHFlexGrid1.set_TextMatrix(J, 5, CStr(Val(.MSHFlexGrid1.get_TextMatrix(J, 5))))
                        .MSHFlexGrid1.set_TextMatrix(J, 6, Format(Val(S.Fields("TrQty").Value), "########0.0###"))
                        .MSHFlexGrid1.set_TextMatrix(J, 6, CStr(Val(.MSHFlexGrid1.get_TextMatrix(J, 6))))
                        ' Column 7 is closing plus transit (columns 5 and 6). For example, 6 + 1
                        ' gives 7.
                        .MSHFlexGrid1.set_TextMatrix(J, 7, CStr(Val(.MSHFlexGrid1.get_TextMatrix(J, 5)) + Val(.MSHFlexGrid1.get_TextMatrix(J, 6))))
                        .MSHFlexGrid1.set_TextMatrix(J, 7, Format(Val(.MSHFlexGrid1.get_TextMatrix(J, 7)), "########0.0###"))
                        .MSHFlexGrid1.set_TextMatrix(J, 7, CStr(Val(.MSHFlexGrid1.get_TextMatrix(J, 7))))
                        .MSHFlexGrid1.set_TextMatrix(J, 8, Format(Val(S.Fields("Rate").Value), "########0.00"))
                        ' Column 9 is column 7 times the rate in column 8. For example, 7 × 12.5
                        ' gives "87.50".
                        .MSHFlexGrid1.set_TextMatrix(J, 9, CStr(Val(.MSHFlexGrid1.get_TextMatrix(J, 7)) * Val(.MSHFlexGrid1.get_TextMatrix(J, 8))))
                        .MSHFlexGrid1.set_TextMatrix(J, 9, Format(Val(.MSHFlexGrid1.get_TextMatrix(J, 9)), "########0.00"))
                        ' Column 11 keeps the product code for later lookups. Columns 13 to 15
                        ' hold the summed amounts that the column 12 formula reads.
                        .MSHFlexGrid1.set_TextMatrix(J, 11, S.Fields("Pno1").Value)
                        .MSHFlexGrid1.set_TextMatrix(J, 13, Format(Val(S.Fields("OpAmt").Value), "########0.00"))
                        .MSHFlexGrid1.set_TextMatrix(J, 14, Format(Val(S.Fields("PryAmt").Value), "########0.00"))
                        .MSHFlexGrid1.set_TextMatrix(J, 15, Format(Val(S.Fields("CdtAmt").Value), "########0.00"))
                        ' Column 10 is column 3 minus column 4 minus column 7. Using the numbers
                        ' above, 15 − 2 − 7 gives 6. It must be written before column 12, which
                        ' may read it.
                        .MSHFlexGrid1.set_TextMatrix(J, 10, CStr(Val(.MSHFlexGrid1.get_TextMatrix(J, 3)) - Val(.MSHFlexGrid1.get_TextMatrix(J, 4)) - Val(.MSHFlexGrid1.get_TextMatrix(J, 7))))
                        .MSHFlexGrid1.set_TextMatrix(J, 10, Format(Val(.MSHFlexGrid1.get_TextMatrix(J, 10)), "########0.0###"))
                        .MSHFlexGrid1.set_TextMatrix(J, 10, CStr(Val(.MSHFlexGrid1.get_TextMatrix(J, 10))))
                        ' With Check5 unchecked, column 12 is the amounts in 13 plus 14, minus 15,
                        ' minus the value in column 9. With Check5 checked, it is column 10 times
                        ' the rate; using 6 × 12.5 gives "75.00".
                        If .Check5.CheckState = System.Windows.Forms.CheckState.Unchecked Then
                            .MSHFlexGrid1.set_TextMatrix(J, 12, CStr(Val(.MSHFlexGrid1.get_TextMatrix(J, 13)) + Val(.MSHFlexGrid1.get_TextMatrix(J, 14)) - Val(.MSHFlexGrid1.get_TextMatrix(J, 15)) - Val(.MSHFlexGrid1.get_TextMatrix(J, 9))))
                            .MSHFlexGrid1.set_TextMatrix(J, 12, Format(Val(.MSHFlexGrid1.get_TextMatrix(J, 12)), "########0.00"))
                        Else
                            .MSHFlexGrid1.set_TextMatrix(J, 12, CStr(Val(.MSHFlexGrid1.get_TextMatrix(J, 10)) * Val(.MSHFlexGrid1.get_TextMatrix(J, 8))))
                            .MSHFlexGrid1.set_TextMatrix(J, 12, Format(Val(.MSHFlexGrid1.get_TextMatrix(J, 12)), "########0.00"))
                        End If
                        S.MoveNext()
                    Loop
                    ' Once at least one data row exists, the first row is fixed as a header and
                    ' the selection is placed on row 1, column 5.
                    If .MSHFlexGrid1.Rows > 1 Then
                        .MSHFlexGrid1.FixedRows = 1
                        .MSHFlexGrid1.Row = 1
                        .MSHFlexGrid1.Col = 5
                    End If
                    ' Totals are taken from the filled detail grid into the three labels that were
                    ' zeroed at the start.
                    Sk_GetInventoryTotal(.MSHFlexGrid1, .Label8, .Label10, .Label12, 0)
                End If
                If S IsNot Nothing Then S.Close()
            End If
            ' Cleared on both the found and not-found paths, after all grid filling is done.
            .Check4.CheckState = System.Windows.Forms.CheckState.Unchecked
        End With
        ' The locals are reset and the recordset reference released before leaving.
        J = Nothing
        I = Nothing
        Sk_SqlStr = Nothing
        Sk_SaleSqlStr = Nothing
        Sk_ToutSqlStr = Nothing
        Sk_DetailSqlStr = Nothing
        S = Nothing
        Exit Sub
' Resume Next returns to the statement after the one that failed, so one bad value does not stop
' the rest of the form from loading.
ErrorHandler:
        Resume Next
    End Sub

End Module
