' Rebuilds the inventory detail grid on the inventory form from four queries joined with UNION and
' tagged by Type: inventory detail from the month before the form's date (1), sales (2) and
' credits (3) for the form's month and party code, and the closing and transit quantities of the
' one inventory number on the form (4). Rows arrive sorted by product and then type, so each
' product's records are adjacent and fold into one grid row. Derived columns are recalculated
' after every record. Sk_ResizeInventoryDetailGrid runs before rows are added, and
' Sk_GetInventoryTotal runs after the loop to refresh the form's total labels.
Partial Module Sk_ModInventory

    ''' <summary>
    ''' Has no return value. Reads MaskEdBox1 (a date), Text3 (party code), Text1 (inventory number)
    ''' and Check5 from the form, and writes only into MSHFlexGrid1 and, through the totals routine,
    ''' the labels.
    ''' </summary>
    Public Function Sk_RefreshInventorydetail(ByVal Sk_FrmInventory As Sk_FrmInventory)
        ' Together with Resume Next at the end, any runtime error sends control to the statement
        ' after the one that failed, so the routine keeps running with whatever values were
        ' already set.
        On Error GoTo Bm_err1
        With Sk_FrmInventory
            Dim Bm_response As MsgBoxResult
            ' Chr(13) splits the prompt over two lines. Any answer other than Yes leaves the grid
            ' untouched.
            Bm_response = MsgBox("Refresh ???" & Chr(13) & "Are You Sure ?", MsgBoxStyle.Question Or MsgBoxStyle.YesNo)
            If Bm_response = MsgBoxResult.Yes Then

                Dim Bm_DateString As String
                Dim Bm_rs As New ADODB.Recordset
                ' Type 1 rows look one month back: a March date in the box yields the February
                ' text in "MMM YY" form. That text is compared with the same Format applied to the
                ' inventory date inside the SQL.
                Bm_DateString = Format(DateAdd(Microsoft.VisualBasic.DateInterval.Month, -1, CDate(.MaskEdBox1.Text)), "MMM YY")
                Dim Bm_qrysale As String
                Dim Bm_qryCr As String
                Dim Bm_qryTr As String
                Dim Bm_qrystk As String
                ' Sums quantity and quantity times rate per product. Val turns the party code into
                ' a number before it is placed in the SQL, so a non-numeric box becomes 0.
                Bm_qrystk = "SELECT '1' As Type, product.pname As Product, product.pno1 As Pno1,'0' As Rate,'0' As ClQty,'0' As TrQty, Sum(inventorydetail.quantity) AS Qty, Sum(inventorydetail.quantity*inventorydetail.Rate) AS Amt FROM inventory INNER JOIN (inventorydetail INNER JOIN product ON inventorydetail.pno = product.pno1) ON inventory.inventoryno = inventorydetail.inventoryno Where Format(inventory.dateofinventory,'MMM YY') = '" & Bm_DateString & "' And Inventory.Pcode = (" & Val(.Text3.Text) & ") GROUP BY product.pname, product.pno1"
                ' The sale amount is quantity*rate minus the line discount, summed per product for
                ' sales in the form's own month.
                Bm_qrysale = "SELECT '2' As Type, product.pname As Product, product.pno1 As Pno1,'0' As Rate,'0' As ClQty,'0' As TrQty, Sum(Saledetail.quantity) AS Qty, Sum(Saledetail.quantity*Saledetail.rate-Saledetail.discount) AS Amt FROM Sale INNER JOIN (Saledetail INNER JOIN product ON Saledetail.pno1 = product.pno1) ON Sale.Invno = Saledetail.Invno Where Format(Sale.Invdate,'MMM YY') = '" & Format(.MaskEdBox1.Text, "MMM YY") & "' And Sale.Pcode = (" & Val(.Text3.Text) & ") GROUP BY product.pname, product.pno1"
                ' The credit amount is the line amount minus discount. Like the other branches, it
                ' uses literal '0' for Rate, ClQty and TrQty so that all four SELECTs have
                ' matching columns for the UNION.
                Bm_qryCr = "SELECT '3' As Type, product.pname As Product, product.pno1 As Pno1,'0' As Rate,'0' As ClQty,'0' As TrQty, Sum(Creditdetail.quantity) AS Qty, Sum(Creditdetail.amount-Creditdetail.discount) AS Amt FROM Credit INNER JOIN (Creditdetail INNER JOIN product ON Creditdetail.pno1 = product.pno1) ON Credit.Creditno = Creditdetail.Creditno Where Format(Credit.Creditdate,'MMM YY') = '" & Format(.MaskEdBox1.Text, "MMM YY") & "' And Credit.Pcode = (" & Val(.Text3.Text) & ") GROUP BY product.pname, product.pno1"
                ' This branch is selected by inventory number only, not by month or party.
                ' Grouping also by rate means a product stocked at two rates gives two Type 4
                ' records.
                Bm_qryTr = "SELECT '4' As Type, product.pname As Product, product.pno1 As Pno1,inventorydetail.rate As Rate,Sum(inventorydetail.closingquantity) As ClQty,Sum(inventorydetail.transitquantity) As TrQty, Sum(inventorydetail.quantity) AS Qty,'0' As Amt FROM inventory INNER JOIN (inventorydetail INNER JOIN product ON inventorydetail.pno = product.pno1) ON inventory.inventoryno = inventorydetail.inventoryno Where inventory.inventoryno = (" & Val(.Text1.Text) & ") GROUP BY product.pname, product.pno1,inventorydetail.rate"

                ' UNION removes exactly identical rows across branches. Ordering by Product then
                ' Type keeps each product's records together in the order 1 to 4. The cursor type
                ' 3 (static) is what lets RecordCount below return the real row count.
                Bm_rs.Open(Bm_qrystk + " UNION " + Bm_qrysale + " UNION " + Bm_qryCr + " UNION " + Bm_qryTr + " Order By Product,Type", pms.G_Con, 3) 'ADOpen Static 
                Dim Bm_Count As Integer
                Bm_Count = Bm_rs.RecordCount
                ' With no records, the grid is neither resized nor re-totalled.
                If Bm_Count > 0 Then

                    Sk_ResizeInventoryDetailGrid(Sk_FrmInventory)
                    ' Bm_prod holds the previous record's product name. A new grid row is started
                    ' only when the name changes, and BM_row keeps pointing at that row for every
                    ' following record of the same product.
                    Dim Bm_prod As String
                    Dim BM_row As Integer
                    Dim Bm_nextprod As String
                    Dim Bm_openqty As Double
                    Dim Bm_closing As Double
                    Dim Bm_trs As Double
                    Dim Bm_rate As Double
                    Dim Bm_amt As Double

                    While Bm_rs.EOF = False
                        If IsDBNull(Bm_rs.Fields("Product").Value) = False Then
                            Bm_nextprod = Bm_rs.Fields("Product").Value
                        Else
                            Bm_nextprod = ""
                        End If

                        ' A new row is appended at index Rows, just past the last existing row.
                        ' Column 11 keeps the product number alongside the name in column 0.
                        If Bm_nextprod <> Bm_prod Then
                            BM_row = .MSHFlexGrid1.Rows
                            .MSHFlexGrid1.Rows = BM_row + 1
                            If IsDBNull(Bm_rs.Fields("Product").Value) = False Then
                                .MSHFlexGrid1.TextMatrix(BM_row, 0) = Bm_rs.Fields("Product").Value
                            Else
                                .MSHFlexGrid1.TextMatrix(BM_row, 0) = ""
                            End If
                            .MSHFlexGrid1.TextMatrix(BM_row, 11) = Bm_rs.Fields("Pno1").Value
                        End If

                        If IsDBNull(Bm_rs.Fields("Product").Value) = False Then
                            Bm_prod = Bm_rs.Fields("Product").Value
                        Else
                            Bm_prod = ""
                        End If

                        ' Qty, ClQty, TrQty, Rate and Amt all follow the same rule: a null or
                        ' empty value becomes 0.
                        If IsDBNull(Bm_rs.Fields("Qty").Value) = False Then
                            If Bm_rs.Fields("Qty").Value.ToString <> "" Then
                                Bm_openqty = Bm_rs.Fields("Qty").Value
                            Else
                                Bm_openqty = 0
                            End If
                        Else
                            Bm_openqty = 0
                        End If

                        If IsDBNull(Bm_rs.Fields("ClQty").Value) = False Then
                            If Bm_rs.Fields("ClQty").Value.ToString <> "" Then
                                Bm_closing = Bm_rs.Fields("ClQty").Value
                            Else
                                Bm_closing = 0
                            End If
                        Else
                            Bm_closing = 0
                        End If

                        If IsDBNull(Bm_rs.Fields("TrQty").Value) = False Then
                            If Bm_rs.Fields("TrQty").Value.ToString <> "" Then
                                Bm_trs = Bm_rs.Fields("TrQty").Value
                            Else
                                Bm_trs = 0
                            End If
                        Else
                            Bm_trs = 0
                        End If

                        If IsDBNull(Bm_rs.Fields("Rate").Value) = False Then
                            If Bm_rs.Fields("Rate").Value.ToString <> "" Then
                                ' Formatting to two decimals and assigning back to a Double rounds
                                ' the rate and amount to cents.
                                Bm_rate = Format(Val(Bm_rs.Fields("Rate").Value.ToString), "########0.00")
                            Else
                                Bm_rate = 0
                            End If
                        Else
                            Bm_rate = 0
                        End If
                        If IsDBNull(Bm_rs.Fields("Amt").Value) = False Then
                            If Bm_rs.Fields("Amt").Value.ToString <> "" Then
                                Bm_amt = Format(Val(Bm_rs.Fields("Amt").Value.ToString), "########0.00")
                            Else
                                Bm_amt = 0
                            End If
                        Else
                            Bm_amt = 0
                        End If

                        ' Quantities add into column 1 and amounts into column 13. The Format then
                        ' Val round trip keeps at most four decimals and drops trailing zeros: 2.5
                        ' plus 1.25 shows as 3.75, and 10 shows as 10.
                        If Bm_rs.Fields("Type").Value = 1 Then '1=Purchase
                            .MSHFlexGrid1.TextMatrix(BM_row, 1) = Val(.MSHFlexGrid1.TextMatrix(BM_row, 1)) + Val(Bm_openqty)
                            .MSHFlexGrid1.TextMatrix(BM_row, 1) = Format(Val(.MSHFlexGrid1.TextMatrix(BM_row, 1)), "########0.0###")
                            .MSHFlexGrid1.TextMatrix(BM_row, 1) = Val(.MSHFlexGrid1.TextMatrix(BM_row, 1))
                            .MSHFlexGrid1.TextMatrix(BM_row, 13) = Val(.MSHFlexGrid1.TextMatrix(BM_row, 13)) + Val(Bm_amt)
                            .MSHFlexGrid1.TextMatrix(BM_row, 13) = Format(Val(.MSHFlexGrid1.TextMatrix(BM_row, 13)), "########0.00")
                        ElseIf Bm_rs.Fields("Type").Value = 2 Then
                            .MSHFlexGrid1.TextMatrix(BM_row, 2) = Val(.MSHFlexGrid1.TextMatrix(BM_row, 2)) + Val(Bm_openqty)
                            .MSHFlexGrid1.TextMatrix(BM_row, 2) = Format(Val(.MSHFlexGrid1.TextMatrix(BM_row, 2)), "########0.0###")
                            .MSHFlexGrid1.TextMatrix(BM_row, 2) = Val(.MSHFlexGrid1.TextMatrix(BM_row, 2))
                            .MSHFlexGrid1.TextMatrix(BM_row, 14) = Val(.MSHFlexGrid1.TextMatrix(BM_row, 14)) + Val(Bm_amt)
                            .MSHFlexGrid1.TextMatrix(BM_row, 14) = Format(Val(.MSHFlexGrid1.TextMatrix(BM_row, 14)), "########0.00")
                        ElseIf Bm_rs.Fields("Type").Value = 3 Then
                            .MSHFlexGrid1.TextMatrix(BM_row, 4) = Val(.MSHFlexGrid1.TextMatrix(BM_row, 4)) + Val(Bm_openqty)
                            .MSHFlexGrid1.TextMatrix(BM_row, 4) = Format(Val(.MSHFlexGrid1.TextMatrix(BM_row, 4)), "########0.0###")
                            .MSHFlexGrid1.TextMatrix(BM_row, 4) = Val(.MSHFlexGrid1.TextMatrix(BM_row, 4))
                            .MSHFlexGrid1.TextMatrix(BM_row, 15) = Val(.MSHFlexGrid1.TextMatrix(BM_row, 15)) + Val(Bm_amt)
                            .MSHFlexGrid1.TextMatrix(BM_row, 15) = Format(Val(.MSHFlexGrid1.TextMatrix(BM_row, 15)), "########0.00")
                        ElseIf Bm_rs.Fields("Type").Value = 4 Then
                            .MSHFlexGrid1.TextMatrix(BM_row, 5) = Val(.MSHFlexGrid1.TextMatrix(BM_row, 5)) + Val(Bm_closing)
                            .MSHFlexGrid1.TextMatrix(BM_row, 5) = Format(Val(.MSHFlexGrid1.TextMatrix(BM_row, 5)), "########0.0###")
                            .MSHFlexGrid1.TextMatrix(BM_row, 5) = Val(.MSHFlexGrid1.TextMatrix(BM_row, 5))
                            .MSHFlexGrid1.TextMatrix(BM_row, 6) = Val(.MSHFlexGrid1.TextMatrix(BM_row, 6)) + Val(Bm_trs)
                            .MSHFlexGrid1.TextMatrix(BM_row, 6) = Format(Val(.MSHFlexGrid1.TextMatrix(BM_row, 6)), "########0.0###")
                            .MSHFlexGrid1.TextMatrix(BM_row, 6) = Val(.MSHFlexGrid1.TextMatrix(BM_row, 6))
                            .MSHFlexGrid1.TextMatrix(BM_row, 7) = Val(.MSHFlexGrid1.TextMatrix(BM_row, 5)) + Val(.MSHFlexGrid1.TextMatrix(BM_row, 6))
                            .MSHFlexGrid1.TextMatrix(BM_row, 7) = Format(Val(.MSHFlexGrid1.TextMatrix(BM_row, 7)), "########0.0###")
                            .MSHFlexGrid1.TextMatrix(BM_row, 7) = Val(.MSHFlexGrid1.TextMatrix(BM_row, 7))
                            .MSHFlexGrid1.TextMatrix(BM_row, 8) = Format(Val(Bm_rate), "########0.00")
                            .MSHFlexGrid1.TextMatrix(BM_row, 9) = Val(.MSHFlexGrid1.TextMatrix(BM_row, 7)) * Val(.MSHFlexGrid1.TextMatrix(BM_row, 8))
                            .MSHFlexGrid1.TextMatrix(BM_row, 9) = Format(Val(.MSHFlexGrid1.TextMatrix(BM_row, 9)), "########0.00")
                        End If
                        ' These columns are recomputed after every record, so they reflect all of
                        ' the product's records once its last one is read. Column 3 is column 1
                        ' plus column 2, and column 10 is column 3 minus column 4 minus column 7.
                        ' For example, 20 + 5 = 25, then 25 − 3 − 10 = 12.
                        .MSHFlexGrid1.TextMatrix(BM_row, 3) = Val(.MSHFlexGrid1.TextMatrix(BM_row, 1)) + Val(.MSHFlexGrid1.TextMatrix(BM_row, 2))
                        .MSHFlexGrid1.TextMatrix(BM_row, 3) = Format(Val(.MSHFlexGrid1.TextMatrix(BM_row, 3)), "########0.0###")
                        .MSHFlexGrid1.TextMatrix(BM_row, 3) = Val(.MSHFlexGrid1.TextMatrix(BM_row, 3))
                        .MSHFlexGrid1.TextMatrix(BM_row, 10) = (Val(.MSHFlexGrid1.TextMatrix(BM_row, 3)) - Val(.MSHFlexGrid1.TextMatrix(BM_row, 4)) - Val(.MSHFlexGrid1.TextMatrix(BM_row, 7)))
                        .MSHFlexGrid1.TextMatrix(BM_row, 10) = Format(Val(.MSHFlexGrid1.TextMatrix(BM_row, 10)), "########0.0###")
                        .MSHFlexGrid1.TextMatrix(BM_row, 10) = Val(.MSHFlexGrid1.TextMatrix(BM_row, 10))
                        ' Unchecked, column 12 is the amount balance 13 + 14 − 15 − 9 (for example
                        ' 200 + 60 − 30 − 125 = 105.00). Checked, it is the quantity in column 10
                        ' valued at the rate in column 8.
                        If .Check5.CheckState = CheckState.Unchecked Then
                            .MSHFlexGrid1.TextMatrix(BM_row, 12) = (Val(.MSHFlexGrid1.TextMatrix(BM_row, 13)) + Val(.MSHFlexGrid1.TextMatrix(BM_row, 14)) - Val(.MSHFlexGrid1.TextMatrix(BM_row, 15)) - Val(.MSHFlexGrid1.TextMatrix(BM_row, 9)))
                            .MSHFlexGrid1.TextMatrix(BM_row, 12) = Format(Val(.MSHFlexGrid1.TextMatrix(BM_row, 12)), "########0.00")
                        Else
                            .MSHFlexGrid1.TextMatrix(BM_row, 12) = Val(.MSHFlexGrid1.TextMatrix(BM_row, 10)) * Val(.MSHFlexGrid1.TextMatrix(BM_row, 8))
                            .MSHFlexGrid1.TextMatrix(BM_row, 12) = Format(Val(.MSHFlexGrid1.TextMatrix(BM_row, 12)), "########0.00")
                        End If
                        Bm_rs.MoveNext()
                    End While

                    ' Once at least one data row exists, row 0 is frozen as the header and the
                    ' selection moves to the closing quantity cell of the first product.
                    If .MSHFlexGrid1.Rows > 1 Then
                        .MSHFlexGrid1.FixedRows = 1
                        .MSHFlexGrid1.Row = 1
                        .MSHFlexGrid1.Col = 5
                    End If
                    ' Runs only after the grid holds data, so the three labels sum the freshly
                    ' filled columns.
                    Sk_GetInventoryTotal(.MSHFlexGrid1, .Label8, .Label10, .Label12, 0)
                End If
                ' Reached only after a Yes answer, once the grid has been filled from the
                ' recordset.
                If Not Bm_rs Is Nothing Then Bm_rs.Close()
            End If
        End With
        Exit Function
Bm_err1:
        ' Every error lands here and continues at the next statement, so nothing is reported to
        ' the user.
        Resume Next
    End Function


End Module
