' Sets up and fills an inventory screen: it stamps the form with today's date and a generated
' inventory number, lays out its grids, and loads one party's monthly stock figures into the main
' grid. Sk_PrepareInventoryForm runs when the form is prepared, and Sk_GetPartyOpInvt resets the
' same grids before each load so rows never pile up across reloads. The loader builds one grid
' line per product from a single UNION query and derives the quantity and amount columns.
' SK_NetSecOnGiveNRate later recomputes column 12 for every row when the Check5 mode matters, and
' both routines finish by passing the grid and three labels to Sk_GetInventoryTotal. Every routine
' uses On Error with Resume Next, so a failing statement is skipped and the rest still runs.
Imports ADODB
Partial Module Sk_ModInventory
    Public Sub Sk_PrepareInventoryForm(ByVal Sk_FrmInventory As Sk_FrmInventory)
        On Error GoTo ErrPart
        With Sk_FrmInventory
            ' The date goes in first because the next line passes this same text, with the
            ' dateofinventory column name, to SK_NewMultiIntSNo when it picks the number.
            .MaskEdBox1.Text = Format(Today, "dd/MM/yyyy")
            .Text1.Text = SK_NewMultiIntSNo("inventoryno", "Inventory", G_Con, .MaskEdBox1.Text, "dateofinventory")
            ' All three grids are rebuilt empty, so the form opens with headers only.
            Call Sk_ResizeInventoryDetailGrid(Sk_FrmInventory)
            Call Sk_ResizeTransitSaleGrid(Sk_FrmInventory)
            Call Sk_ResizeTransitToutGrid(Sk_FrmInventory)
        End With
        Exit Sub
ErrPart:
        ' Any runtime error is ignored and execution continues at the statement after the one that
        ' failed.
        Resume Next
    End Sub
    ''' <summary>
    ''' Rebuilds the main grid as 16 columns with one fixed header row and one fixed column. The
    ''' loader uses them as: 1 opening qty, 2 sale qty, 3 opening plus sale, 4 credit qty, 8 rate,
    ''' 10 net qty, 11 product number, 12 net amount, 13 to 15 opening, sale and credit amounts.
    ''' </summary>
    Public Sub Sk_ResizeInventoryDetailGrid(ByVal Sk_FrmInventory As Sk_FrmInventory)
        On Error GoTo ErrPart
        Dim I As Integer
        Dim RsItemInfo As New ADODB.Recordset
        With Sk_FrmInventory
            .MSHFlexGrid1.Clear()
            .MSHFlexGrid1.Rows = 2
            .MSHFlexGrid1.Cols = 16
            .MSHFlexGrid1.FixedRows = 1
            .MSHFlexGrid1.FixedCols = 1

            ' Alignment code 1 is left-centre and 7 is right-centre in the flex grid set, so names
            ' are left-aligned and the numeric columns that follow are right-aligned.
            .MSHFlexGrid1.TextMatrix(0, 0) = "PRODUCT NAME"
            .MSHFlexGrid1.ColWidth(0) = 3000
            .MSHFlexGrid1.ColAlignment(0) = 1
            .MSHFlexGrid1.ColAlignmentFixed(0) = 1

            .MSHFlexGrid1.TextMatrix(0, 1) = "OPENING"
            .MSHFlexGrid1.ColWidth(1) = 1000
            .MSHFlexGrid1.ColAlignment(1) = 7
            .MSHFlexGrid1.ColAlignmentFixed(1) = 1

            .MSHFlexGrid1.TextMatrix(0, 2) = "PRY SALE"
            .MSHFlexGrid1.ColWidth(2) = 1100
            .MSHFlexGrid1.ColAlignment(2) = 7
            .MSHFlexGrid1.ColAlignmentFixed(2) = 1

            .MSHFlexGrid1.TextMatrix(0, 3) = "OP+PRY"
            .MSHFlexGrid1.ColWidth(3) = 1000
            .MSHFlexGrid1.ColAlignment(3) = 7
            .MSHFlexGrid1.ColAlignmentFixed(3) = 1

            .MSHFlexGrid1.TextMatrix(0, 4) = "CREDIT"
            .MSHFlexGrid1.ColWidth(4) = 900
            .MSHFlexGrid1.ColAlignment(4) = 7
            .MSHFlexGrid1.ColAlignmentFixed(4) = 1

            .MSHFlexGrid1.TextMatrix(0, 5) = "CLOSING"
            .MSHFlexGrid1.ColWidth(5) = 1000
            .MSHFlexGrid1.ColAlignment(5) = 7
            .MSHFlexGrid1.ColAlignmentFixed(5) = 1

            .MSHFlexGrid1.TextMatrix(0, 6) = "TRANSIT"
            .MSHFlexGrid1.ColWidth(6) = 1000
            .MSHFlexGrid1.ColAlignment(6) = 7
            .MSHFlexGrid1.ColAlignmentFixed(6) = 1

            .MSHFlexGrid1.TextMatrix(0, 7) = "TOTAL"
            .MSHFlexGrid1.ColWidth(7) = 1000
            .MSHFlexGrid1.ColAlignment(7) = 7
            .MSHFlexGrid1.ColAlignmentFixed(7) = 1

            .MSHFlexGrid1.TextMatrix(0, 8) = "RATE"
            .MSHFlexGrid1.ColWidth(8) = 1000
            .MSHFlexGrid1.ColAlignment(8) = 7
            .MSHFlexGrid1.ColAlignmentFixed(8) = 1

            .MSHFlexGrid1.TextMatrix(0, 9) = "AMOUNT"
            .MSHFlexGrid1.ColWidth(9) = 1500
            .MSHFlexGrid1.ColAlignment(9) = 7
            .MSHFlexGrid1.ColAlignmentFixed(9) = 1

            .MSHFlexGrid1.TextMatrix(0, 10) = "NET-SEC(Q)"
            .MSHFlexGrid1.ColWidth(10) = 1300
            .MSHFlexGrid1.ColAlignment(10) = 7
            .MSHFlexGrid1.ColAlignmentFixed(10) = 1

            .MSHFlexGrid1.TextMatrix(0, 11) = "PNO1"
            ' A width of 1 keeps the product number column practically invisible while its cells
            ' still hold the value.
            .MSHFlexGrid1.ColWidth(11) = 1
            .MSHFlexGrid1.ColAlignment(11) = 1
            .MSHFlexGrid1.ColAlignmentFixed(11) = 1

            .MSHFlexGrid1.TextMatrix(0, 12) = "NET-SEC AMT"
            .MSHFlexGrid1.ColWidth(12) = 1500
            .MSHFlexGrid1.ColAlignment(12) = 7
            .MSHFlexGrid1.ColAlignmentFixed(12) = 1

            .MSHFlexGrid1.TextMatrix(0, 13) = "OP AMT"
            .MSHFlexGrid1.ColWidth(13) = 1500
            .MSHFlexGrid1.ColAlignment(13) = 7
            .MSHFlexGrid1.ColAlignmentFixed(13) = 1

            .MSHFlexGrid1.TextMatrix(0, 14) = "PRY AMT"
            .MSHFlexGrid1.ColWidth(14) = 1500
            .MSHFlexGrid1.ColAlignment(14) = 7
            .MSHFlexGrid1.ColAlignmentFixed(14) = 1

            .MSHFlexGrid1.TextMatrix(0, 15) = "CDT AMT"
            .MSHFlexGrid1.ColWidth(15) = 1500
            .MSHFlexGrid1.ColAlignment(15) = 7
            .MSHFlexGrid1.ColAlignmentFixed(15) = 1


            ' Dropping to the header row alone matters because the loader uses the current Rows
            ' count as the index of the next product line.
            .MSHFlexGrid1.Rows = 1
            ' CellBackColor and CellForeColor act on the current cell, so each header cell is
            ' selected by Row and Col before it is painted with the fixed colours.
            For I = 0 To .MSHFlexGrid1.Cols - 1
                .MSHFlexGrid1.Row = 0
                .MSHFlexGrid1.Col = I
                .MSHFlexGrid1.CellBackColor = Sk_FrmInventory.MSHFlexGrid1.BackColorFixed
                .MSHFlexGrid1.CellForeColor = Sk_FrmInventory.MSHFlexGrid1.ForeColorFixed
            Next
        End With
        I = 0
        RsItemInfo = Nothing
        Exit Sub
ErrPart:
        Resume Next
    End Sub
    ''' <summary>
    ''' Recomputes the net amount in column 12 for every data row, starting at row 1 to skip the
    ''' header. With Check5 unchecked it is opening amount + sale amount − credit amount − column 9.
    ''' For example, 500 + 300 − 50 − 200 gives 550.00. With it checked it is net qty × rate, so 12
    ''' × 25.5 gives 306.00.
    ''' </summary>
    Public Sub SK_NetSecOnGiveNRate()
        On Error GoTo ErrPart
        Dim I As Integer
        With Sk_FrmInventory
            For I = 1 To .MSHFlexGrid1.Rows - 1
                If .Check5.CheckState = System.Windows.Forms.CheckState.Unchecked Then
                    .MSHFlexGrid1.TextMatrix(I, 12) = Val(.MSHFlexGrid1.TextMatrix(I, 13)) + Val(.MSHFlexGrid1.TextMatrix(I, 14)) - Val(.MSHFlexGrid1.TextMatrix(I, 15)) - Val(.MSHFlexGrid1.TextMatrix(I, 9))
                    ' The sum is read back through Val and rewritten with two decimals, so the
                    ' cell always shows a fixed two-place figure.
                    .MSHFlexGrid1.TextMatrix(I, 12) = Format(Val(Sk_FrmInventory.MSHFlexGrid1.TextMatrix(I, 12)), "########0.00")
                Else
                    .MSHFlexGrid1.TextMatrix(I, 12) = Val(.MSHFlexGrid1.TextMatrix(I, 10)) * Val(.MSHFlexGrid1.TextMatrix(I, 8))
                    .MSHFlexGrid1.TextMatrix(I, 12) = Format(Val(Sk_FrmInventory.MSHFlexGrid1.TextMatrix(I, 12)), "########0.00")
                End If
            Next I
            ' Totals are refreshed with flag 1, where the loader passes 0; what the flag changes
            ' is decided inside Sk_GetInventoryTotal.
            Call Sk_GetInventoryTotal(.MSHFlexGrid1, .Label8, .Label10, .Label12, 1)
        End With
        I = 0
        Exit Sub
ErrPart:
        Resume Next
    End Sub
    ''' <summary>
    ''' Loads one party's figures, whose code is the numeric value of Text3, for the month of the
    ''' form date. Opening stock comes from the previous month's inventory records, and sales and
    ''' credits come from the current month. The results are merged into one grid line per product.
    ''' </summary>
    Public Sub Sk_GetPartyOpInvt(ByVal Sk_FrmInventory As Sk_FrmInventory)
        On Error GoTo ErrPart
        Dim RsGetOpInvt As ADODB.Recordset
        Dim StrGetinvtSql As String
        Dim StrInsalSql As String
        Dim StrINPSql As String
        Dim StrONPSql As String
        Dim StrProdRate As String
        Dim StrPrevdate As String
        Dim Qty As Double
        Dim Amt As Double
        Dim ItemName As String
        Dim ItemNo As Integer
        Dim Lienno As Integer
        Dim objItemValue As Object
        With Sk_FrmInventory
            ' The grids are cleared first because rows are appended by growing Rows, and an
            ' unreset grid would keep the old lines.
            Sk_ResizeInventoryDetailGrid(Sk_FrmInventory)
            Sk_ResizeTransitSaleGrid(Sk_FrmInventory)
            Sk_ResizeTransitToutGrid(Sk_FrmInventory)
            RsGetOpInvt = New ADODB.Recordset
            ' The label is for the month before the form date, and the opening query compares it
            ' as text against stored inventory dates formatted with the same pattern.
            StrPrevdate = Format(DateAdd(DateInterval.Month, -1, CDate(.MaskEdBox1.Text)), "MMM YY")
            ' The rate column defaults to the purchase rate, and Text7 can switch it to one of
            ' five other product rate columns. Any other text keeps the default, so only these
            ' fixed column names are put into the SQL.
            StrProdRate = "PRODUCT.PURCHASERATE"
            If .Text7.Text.Trim = "PURCHASERATE" Then
                StrProdRate = "PRODUCT.PURCHASERATE"
            End If
            If .Text7.Text.Trim = "SALERATE" Then
                StrProdRate = "PRODUCT.SALERATE"
            End If
            If .Text7.Text.Trim = "MRP" Then
                StrProdRate = "PRODUCT.MRP"
            End If
            If .Text7.Text.Trim = "INSTRATE" Then
                StrProdRate = "PRODUCT.INSTRATE"
            End If
            If .Text7.Text.Trim = "TRADERATE" Then
                StrProdRate = "PRODUCT.TRADERATE"
            End If
            If .Text7.Text.Trim = "MSRRATE" Then
                StrProdRate = "PRODUCT.MSRRATE"
            End If
            ' Type 1 rows are the previous month's inventory per product: total quantity and total
            ' quantity × rate.
            StrINPSql = "SELECT '1' As Type, product.pname As Product, product.pno1 As Pno1," & StrProdRate & " As Rate, " & _
                "Sum(inventorydetail.quantity) AS Qty, Sum(inventorydetail.quantity*inventorydetail.rate) AS Amt " & _
                "FROM inventory INNER JOIN (inventorydetail INNER JOIN product ON inventorydetail.pno = product.pno1) ON inventory.inventoryno = inventorydetail.inventoryno " & _
                "Where Format(inventory.dateofinventory,'MMM YY') = '" & StrPrevdate & "' And Inventory.Pcode = (" & Val(.Text3.Text) & ") " & _
                "GROUP BY product.pname, product.pno1," & StrProdRate & ""
            ' Type 2 rows are the current month's sales per product, with each line's discount
            ' taken off its quantity × rate.
            StrInsalSql = "SELECT '2' As Type, product.pname As Product, product.pno1 As Pno1," & StrProdRate & " As Rate, " & _
                    "Sum(Saledetail.quantity) AS Qty, Sum(Saledetail.quantity*Saledetail.rate-Saledetail.discount) AS Amt " & _
                    "FROM Sale INNER JOIN (Saledetail INNER JOIN product ON Saledetail.pno1 = product.pno1) ON Sale.Invno = Saledetail.Invno " & _
                    "Where Format(Sale.Invdate,'MMM YY') = '" & Format(.MaskEdBox1.Text, "MMM YY") & "' And Sale.Pcode = (" & Val(.Text3.Text) & ") " & _
                    "GROUP BY product.pname, product.pno1," & StrProdRate & ""
            ' Type 3 rows are the current month's credits per product, with the amount net of
            ' discount.
            StrONPSql = "SELECT '3' As Type, product.pname As Product, product.pno1 As Pno1," & StrProdRate & " As Rate, " & _
                "Sum(Creditdetail.quantity) AS Qty, Sum(Creditdetail.Amount-Creditdetail.discount) AS Amt " & _
                "FROM Credit INNER JOIN (Creditdetail INNER JOIN product ON Creditdetail.pno1 = product.pno1) ON Credit.Creditno = Creditdetail.Creditno " & _
                "Where Format(Credit.Creditdate,'MMM YY') = '" & Format(.MaskEdBox1.Text, "MMM YY") & "' And Credit.Pcode = (" & Val(.Text3.Text) & ") " & _
                "GROUP BY product.pname, product.pno1," & StrProdRate & ""
            ' Ordering by Product and then Type keeps each product's rows together. The loop
            ' relies on this, because it starts a new grid line only when the product name
            ' changes.
            StrGetinvtSql = StrINPSql & " UNION " & StrInsalSql & " UNION " & StrONPSql & " Order By Product,Type"
            ' Cursor type 3 is a static cursor and lock type -1 is unspecified; a static cursor
            ' reports a usable RecordCount, which the next line tests.
            RsGetOpInvt.Open(StrGetinvtSql, G_Con, 3, -1)
            ItemNo = RsGetOpInvt.RecordCount
            If ItemNo > 0 Then
                Do While RsGetOpInvt.EOF = False
                    If Not IsDBNull(RsGetOpInvt.Fields("Product").Value) Then
                        objItemValue = RsGetOpInvt.Fields("Product").Value
                    Else
                        objItemValue = ""
                    End If
                    ' A new product gets a new line whose index is the old row count. From a
                    ' header-only grid (Rows = 1), the first product lands in row 1 and Rows
                    ' becomes 2. Its rate is taken from that product's first record only.
                    If objItemValue <> ItemName Then
                        Lienno = Sk_FrmInventory.MSHFlexGrid1.Rows
                        .MSHFlexGrid1.Rows = Lienno + 1
                        .MSHFlexGrid1.TextMatrix(Lienno, 0) = RsGetOpInvt.Fields("Product").Value
                        .MSHFlexGrid1.TextMatrix(Lienno, 11) = RsGetOpInvt.Fields("Pno1").Value
                        .MSHFlexGrid1.TextMatrix(Lienno, 8) = Format(Val(RsGetOpInvt.Fields("Rate").Value.ToString), "########0.00")
                    End If
                    If Not IsDBNull(RsGetOpInvt.Fields("Product").Value) Then
                        ItemName = RsGetOpInvt.Fields("Product").Value
                    Else
                        ItemName = ""
                    End If
                    ' A null or empty quantity counts as 0, and any other value is rounded to at
                    ' most four decimals before use.
                    If Not IsDBNull(RsGetOpInvt.Fields("Qty").Value) Then
                        If RsGetOpInvt.Fields("Qty").Value.ToString <> "" Then
                            Qty = Format(Val(RsGetOpInvt.Fields("Qty").Value.ToString), "########0.0###")
                        Else
                            Qty = 0
                        End If
                    Else
                        Qty = 0
                    End If
                    ' An amount is treated the same way as the quantity, rounded to two decimals.
                    If Not IsDBNull(RsGetOpInvt.Fields("Amt").Value) Then
                        If RsGetOpInvt.Fields("Amt").Value.ToString <> "" Then
                            Amt = Format(Val(RsGetOpInvt.Fields("Amt").Value.ToString), "########0.00")
                        Else
                            Amt = 0
                        End If
                    Else
                        Amt = 0
                    End If
                    ' The type decides the target columns: type 1 goes to columns 1 and 13, type 2
                    ' to columns 2 and 14, and type 3 to columns 4 and 15. Values are added to
                    ' what is already there, so every record of a product accumulates on its line.
                    If RsGetOpInvt.Fields("Type").Value = 1 Then
                        .MSHFlexGrid1.TextMatrix(Lienno, 1) = Val(.MSHFlexGrid1.TextMatrix(Lienno, 1)) + Val(Qty)
                        .MSHFlexGrid1.TextMatrix(Lienno, 1) = Format(Val(.MSHFlexGrid1.TextMatrix(Lienno, 1)), "########0.0###")
                        ' Passing the formatted text back through Val drops trailing zeros, so
                        ' "15.0" is shown as 15.
                        .MSHFlexGrid1.TextMatrix(Lienno, 1) = Val(.MSHFlexGrid1.TextMatrix(Lienno, 1))
                        .MSHFlexGrid1.TextMatrix(Lienno, 13) = Val(.MSHFlexGrid1.TextMatrix(Lienno, 13)) + Val(Amt)
                        .MSHFlexGrid1.TextMatrix(Lienno, 13) = Format(Val(.MSHFlexGrid1.TextMatrix(Lienno, 13)), "########0.00")
                    ElseIf RsGetOpInvt.Fields("Type").Value = 2 Then
                        .MSHFlexGrid1.TextMatrix(Lienno, 2) = Val(.MSHFlexGrid1.TextMatrix(Lienno, 2)) + Val(Qty)
                        .MSHFlexGrid1.TextMatrix(Lienno, 2) = Format(Val(.MSHFlexGrid1.TextMatrix(Lienno, 2)), "########0.0###")
                        .MSHFlexGrid1.TextMatrix(Lienno, 2) = Val(.MSHFlexGrid1.TextMatrix(Lienno, 2))
                        .MSHFlexGrid1.TextMatrix(Lienno, 14) = Val(.MSHFlexGrid1.TextMatrix(Lienno, 14)) + Val(Amt)
                        .MSHFlexGrid1.TextMatrix(Lienno, 14) = Format(Val(.MSHFlexGrid1.TextMatrix(Lienno, 14)), "########0.00")
                    ElseIf RsGetOpInvt.Fields("Type").Value = 3 Then
                        .MSHFlexGrid1.TextMatrix(Lienno, 4) = Val(.MSHFlexGrid1.TextMatrix(Lienno, 4)) + Val(Qty)
                        .MSHFlexGrid1.TextMatrix(Lienno, 4) = Format(Val(.MSHFlexGrid1.TextMatrix(Lienno, 4)), "########0.0###")
                        .MSHFlexGrid1.TextMatrix(Lienno, 4) = Val(.MSHFlexGrid1.TextMatrix(Lienno, 4))
                        .MSHFlexGrid1.TextMatrix(Lienno, 15) = Val(.MSHFlexGrid1.TextMatrix(Lienno, 15)) + Val(Amt)
                        .MSHFlexGrid1.TextMatrix(Lienno, 15) = Format(Val(.MSHFlexGrid1.TextMatrix(Lienno, 15)), "########0.00")
                    End If
                    ' The derived columns are recomputed after every record, so they are correct
                    ' once the product's last record is read. Column 3 is opening + sale, and
                    ' column 10 is that minus credit minus column 7. With opening 10, sale 5 and
                    ' credit 2, column 3 is 15 and column 10 is 13. An empty column 7 counts as 0.
                    .MSHFlexGrid1.TextMatrix(Lienno, 3) = Val(.MSHFlexGrid1.TextMatrix(Lienno, 1)) + Val(.MSHFlexGrid1.TextMatrix(Lienno, 2))
                    .MSHFlexGrid1.TextMatrix(Lienno, 3) = Format(Val(.MSHFlexGrid1.TextMatrix(Lienno, 3)), "########0.0###")
                    .MSHFlexGrid1.TextMatrix(Lienno, 3) = Val(.MSHFlexGrid1.TextMatrix(Lienno, 3))
                    .MSHFlexGrid1.TextMatrix(Lienno, 10) = Val(.MSHFlexGrid1.TextMatrix(Lienno, 3)) - Val(.MSHFlexGrid1.TextMatrix(Lienno, 4)) - Val(.MSHFlexGrid1.TextMatrix(Lienno, 7))
                    .MSHFlexGrid1.TextMatrix(Lienno, 10) = Format(Val(.MSHFlexGrid1.TextMatrix(Lienno, 10)), "########0.0###")
                    .MSHFlexGrid1.TextMatrix(Lienno, 10) = Val(.MSHFlexGrid1.TextMatrix(Lienno, 10))
                    ' This is the same net-amount rule that SK_NetSecOnGiveNRate applies, so both
                    ' give the same column 12 for the same Check5 state.
                    If .Check5.CheckState = System.Windows.Forms.CheckState.Unchecked Then
                        .MSHFlexGrid1.TextMatrix(Lienno, 12) = Val(.MSHFlexGrid1.TextMatrix(Lienno, 13)) + Val(.MSHFlexGrid1.TextMatrix(Lienno, 14)) - Val(.MSHFlexGrid1.TextMatrix(Lienno, 15)) - Val(.MSHFlexGrid1.TextMatrix(Lienno, 9))
                        .MSHFlexGrid1.TextMatrix(Lienno, 12) = Format(Val(.MSHFlexGrid1.TextMatrix(Lienno, 12)), "########0.00")
                    Else
                        .MSHFlexGrid1.TextMatrix(Lienno, 12) = Val(.MSHFlexGrid1.TextMatrix(Lienno, 10)) * Val(.MSHFlexGrid1.TextMatrix(Lienno, 8))
                        .MSHFlexGrid1.TextMatrix(Lienno, 12) = Format(Val(.MSHFlexGrid1.TextMatrix(Lienno, 12)), "########0.00")
                    End If
                    RsGetOpInvt.MoveNext()
                Loop
                ' Totals use flag 0 and are computed only when the query returned rows; otherwise
                ' the labels keep their previous values.
                Call Sk_GetInventoryTotal(.MSHFlexGrid1, .Label8, .Label10, .Label12, 0)
            End If
            RsGetOpInvt.Close()
            ' When at least one product line exists, the cursor is placed on the first data row in
            ' the CLOSING column.
            If .MSHFlexGrid1.Rows > 1 Then
                .MSHFlexGrid1.FixedRows = 1
                .MSHFlexGrid1.Row = 1
                .MSHFlexGrid1.Col = 5
            End If
        End With
        Qty = 0
        Amt = 0
        ItemName = Nothing
        ItemNo = 0
        objItemValue = Nothing
        Lienno = 0
        RsGetOpInvt = Nothing
        StrINPSql = Nothing
        StrInsalSql = Nothing
        StrONPSql = Nothing
        StrProdRate = Nothing
        StrPrevdate = Nothing
        Exit Sub
ErrPart:
        ' Errors are skipped in the same way as in the other routines, so a bad field value leaves
        ' that cell as it was and the loop carries on.
        Resume Next
    End Sub
    ''' <summary>
    ''' Rebuilds the second grid as four columns (invoice number, invoice date, item count, gross)
    ''' with one fixed header row and one fixed column, using the same header layout and colouring
    ''' steps as the main grid.
    ''' </summary>
    Public Sub Sk_ResizeTransitSaleGrid(ByVal Sk_FrmInventory As Sk_FrmInventory)
        On Error GoTo ErrPart
        Dim I As Integer
        With Sk_FrmInventory

            .MSHFlexGrid2.Clear()
            .MSHFlexGrid2.Rows = 2
            .MSHFlexGrid2.Cols = 4
            .MSHFlexGrid2.FixedRows = 1
            .MSHFlexGrid2.FixedCols = 1

            .MSHFlexGrid2.TextMatrix(0, 0) = "INV NO"
            .MSHFlexGrid2.ColWidth(0) = 1400
            .MSHFlexGrid2.ColAlignment(0) = 1
            .MSHFlexGrid2.ColAlignmentFixed(0) = 1

            .MSHFlexGrid2.TextMatrix(0, 1) = "INV DATE"
            .MSHFlexGrid2.ColWidth(1) = 1100
            .MSHFlexGrid2.ColAlignment(1) = 1
            .MSHFlexGrid2.ColAlignmentFixed(1) = 1

            .MSHFlexGrid2.TextMatrix(0, 2) = "N.ITEM"
            .MSHFlexGrid2.ColWidth(2) = 1000
            .MSHFlexGrid2.ColAlignment(2) = 7
            .MSHFlexGrid2.ColAlignmentFixed(2) = 1

            .MSHFlexGrid2.TextMatrix(0, 3) = "GROSS"
            .MSHFlexGrid2.ColWidth(3) = 1200
            .MSHFlexGrid2.ColAlignment(3) = 7
            .MSHFlexGrid2.ColAlignmentFixed(3) = 1
            ' Only the header row is left, so any rows added later start at row 1.
            .MSHFlexGrid2.Rows = 1

            For I = 0 To .MSHFlexGrid2.Cols - 1
                .MSHFlexGrid2.Row = 0
                .MSHFlexGrid2.Col = I
                .MSHFlexGrid2.CellBackColor = Sk_FrmInventory.MSHFlexGrid2.BackColorFixed
                .MSHFlexGrid2.CellForeColor = Sk_FrmInventory.MSHFlexGrid2.ForeColorFixed
            Next

        End With
        I = 0
        Exit Sub
ErrPart:
        Resume Next
    End Sub
End Module
