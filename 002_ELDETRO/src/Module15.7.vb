' Fills Form1001's product grid with suggested order quantities in one of three ways: from each
' product's minimum and maximum levels, from quantities held in Ordergentemp within a date range,
' or from sale plus transfer-out consumption over a period. It also writes one line into the order
' list grid. Each generator first calls Sk_ResizeProductgrid, then for each product fills columns
' 0–3 with the name, current stock, desired quantity and order quantity. Rows are written at crow
' - 1 after the row count grows by one, so the blank row left by the resize is filled first and a
' blank row stays last. Every routine runs under On Error Resume Next, so a failing query or
' conversion skips that statement and later steps use whatever values remain.
' dm_CompanyaddOrderToGrid copies the entry controls into a MSHFlexList row and, for multi-unit
' setups, records unit details through pmsClsMultiUnit_UC.
Imports ADODB
Imports Microsoft.Office.Interop
Imports Microsoft.VisualBasic.PowerPacks.Printing.Compatibility.VB6
Imports pmsCommonNet4v2.pmsClsMultiUnit_UC
Imports System.Data.SqlClient
Imports Microsoft.VisualBasic.DateAndTime
Imports System.Net.Http
Imports DateFormatDll

Partial Module Module15


    ''' <summary>
    ''' Suggests the quantity needed to bring stock up to the product's maximum level, or up to its
    ''' minimum when no positive maximum is set. Current stock is the sum of all stock rows for the
    ''' product.
    ''' </summary>
    Sub SK_OrdproducByMax(Form1001 As Form1001)

        On Error Resume Next
        Dim Mysql As String = String.Empty
        Dim MyqrySale, MyrecCount As Access.Dao.Recordset
        Dim lc_Purrate, lc_salerate As Double
        Dim lc_stock_qty As Double
        Dim lc_pno1 As Long
        Dim MyDatasale, crow As Integer
        Dim xrecc As Integer
        Dim Qtystr As Object

        Mysql = ""
        With Form1001

            Sk_ResizeProductgrid(Form1001)

            ' A non-empty party box limits products to that company through Val of its text. An
            ' empty box lists every product, ordered by name.
            If .txtPartyNo.Text.Trim.Length > 0 Then
                Mysql = "Select Product.pname + ' ' +  Str(Product.pno1) As Product,product.pno1,  product.minimum , product.maximum From Product" &
                     " Where Product.Company = " & Val(LTrim(RTrim(.txtPartyNo.Text))) & " order by pname"
            Else
                Mysql = "Select Product.pname + ' ' +  Str(Product.pno1) As Product, product.pno1, product.minimum , product.maximum From Product order by pname"
            End If
            MyqrySale = ELDETRO.pms.Db.OpenRecordset(Mysql)
            MyDatasale = MyqrySale.RecordCount
            xrecc = 0

            If MyDatasale > 0 Then

                Do While Not MyqrySale.EOF


                    ' The grid's row count before growing it is one past the row to fill. After
                    ' the resize this is 2, so the first product lands in row 1 under the header.
                    crow = .MSHFlexGrid1.Rows
                    lc_pno1 = MyqrySale.Fields(1).Value
                    MyrecCount = pms.Db.OpenRecordset("select sum(quantity) as qty from stock where pno1 = " & lc_pno1.ToString.Trim)
                    Qtystr = 0

                    ' SUM over a product with no stock rows returns Null, which is treated as zero
                    ' stock.
                    If Not IsDBNull(MyrecCount.Fields.Item("qty").Value) Then
                        Qtystr = MyrecCount.Fields.Item("qty").Value

                    Else
                        Qtystr = 0
                    End If

                    .MSHFlexGrid1.Rows = crow + 1
                    .MSHFlexGrid1.TextMatrix(crow - 1, 0) = MyqrySale.Fields.Item(0).Value
                    .MSHFlexGrid1.TextMatrix(crow - 1, 1) = Qtystr
                    lc_stock_qty = Qtystr
                    ' lc_Purrate holds the minimum column and lc_salerate the maximum column of
                    ' the query.
                    lc_Purrate = MyqrySale.Fields(2).Value
                    lc_salerate = MyqrySale.Fields(3).Value

                    ' With maximum 50 and stock 12, desired and ordered are both 38. Stock of 60
                    ' or a negative stock gives 0. With maximum 0, minimum 20 and stock 5, the
                    ' minimum branch gives 15. A negative maximum with a minimum that is not
                    ' positive leaves columns 2 and 3 empty.
                    If lc_salerate > 0 Then
                        If lc_stock_qty < lc_salerate And lc_stock_qty >= 0 Then
                            .MSHFlexGrid1.TextMatrix(crow - 1, 2) = Val(lc_salerate) - Val(lc_stock_qty)
                            .MSHFlexGrid1.TextMatrix(crow - 1, 3) = Val(lc_salerate) - Val(lc_stock_qty)

                        Else
                            .MSHFlexGrid1.TextMatrix(crow - 1, 2) = 0
                            .MSHFlexGrid1.TextMatrix(crow - 1, 3) = 0
                        End If
                    Else
                        If lc_Purrate > 0 And lc_salerate <= 0 Then
                            If lc_stock_qty < lc_Purrate And lc_stock_qty >= 0 Then
                                .MSHFlexGrid1.TextMatrix(crow - 1, 2) = Val(lc_Purrate) - Val(lc_stock_qty)
                                .MSHFlexGrid1.TextMatrix(crow - 1, 3) = Val(lc_Purrate) - Val(lc_stock_qty)

                            Else
                                .MSHFlexGrid1.TextMatrix(crow - 1, 2) = 0
                                .MSHFlexGrid1.TextMatrix(crow - 1, 3) = 0
                            End If
                        Else
                            If lc_Purrate = 0 And lc_salerate = 0 Then
                                .MSHFlexGrid1.TextMatrix(crow - 1, 2) = 0
                                .MSHFlexGrid1.TextMatrix(crow - 1, 3) = 0
                            End If
                        End If
                    End If

                    MyqrySale.MoveNext()


                Loop
                ' The grid is shown and focused only when the product query returned rows;
                ' otherwise only the reset header and blank row remain.
                .MSHFlexGrid1.Visible = True
                .MSHFlexGrid1.BringToFront()
                .MSHFlexGrid1.Focus()

            End If

        End With
        lc_Purrate = 0
        lc_salerate = 0
        lc_stock_qty = 0
        Qtystr = Nothing
        lc_pno1 = 0
        crow = 0
        xrecc = 0
        MyDatasale = 0

        MyrecCount = Nothing
        MyqrySale = Nothing

        Mysql = vbNullString


    End Sub
    ''' <summary>
    ''' Loads order quantities already stored in Ordergentemp for a date range and shows them next
    ''' to current stock. A blank from date falls back to the year-start value in Mytable1000, and a
    ''' blank to date falls back to today.
    ''' </summary>
    Sub SK_OrdproducByforce(Form1001 As Form1001)


        On Error Resume Next

        Dim MyDel, recCount As Access.Dao.Recordset
        Dim lc_Del_stock_qty As Double
        Dim lc_pno1 As Long
        Dim lc_party As Integer
        Dim MyDataDal, crow As Integer
        Dim Mysql As String = String.Empty
        Dim lc_Delfrom, lc_DelTo As Date
        With Form1001

            If IsMaskDateBlank(Form1001.MaskEdBox2) = False Then
                lc_Delfrom = Form1001.MaskEdBox2.Text
            Else
                lc_Delfrom = pms.Mytable1000.Fields("yearfrom").Value
            End If


            If IsMaskDateBlank(Form1001.MaskEdBox3) = False Then
                lc_DelTo = Form1001.MaskEdBox3.Text
            Else
                lc_DelTo = Today
            End If

            ' lc_party is read only by the filtered query, which runs only when the party box is
            ' non-empty.
            lc_party = .txtPartyNo.Text

            Sk_ResizeProductgrid(Form1001)

            If Len(LTrim(RTrim(.txtPartyNo.Text))) > 0 Then

                ' Both dates are joined into the SQL between # marks, so their text form must be
                ' readable by the database as a date literal. Each matching Ordergentemp row
                ' produces its own grid row, so a product with several entries in range appears
                ' several times.
                Mysql = "Select Product.pname + ' ' +  Str(Product.pno1) As Product,product.pno1,Ordergentemp.Qty From product " &
                "INNER JOIN Ordergentemp On Product.Pno1 = Ordergentemp.Pno1 Where Product.Company = " & Str(lc_party) & " and " _
                & "Ordergentemp.odATE Between #" & lc_Delfrom & "# and #" & lc_DelTo & "#  order by Product.pname"

            Else

                Mysql = "Select Product.pname + ' ' +  Str(Product.pno1) As Product,product.pno1,Ordergentemp.Qty From product " &
                "INNER JOIN Ordergentemp On Product.Pno1 = Ordergentemp.Pno1 Where Ordergentemp.odATE Between #" & lc_Delfrom &
                "# and #" & lc_DelTo & "#  order by Product.pname"

            End If


            MyDel = ELDETRO.pms.Db.OpenRecordset(Mysql)
            MyDataDal = MyDel.RecordCount
            If MyDataDal > 0 Then

                Do While Not MyDel.EOF

                    crow = Form1001.MSHFlexGrid1.Rows
                    lc_pno1 = MyDel.Fields("pno1").Value

                    ' As in the maximum-based routine, a Null sum means no stock rows and stays at
                    ' zero.
                    recCount = pms.Db.OpenRecordset("select sum(quantity)as ss from stock where pno1 = " & lc_pno1.ToString.Trim)
                    lc_Del_stock_qty = 0
                    If Not IsDBNull(recCount.Fields.Item("ss").Value) Then
                        lc_Del_stock_qty = recCount.Fields.Item("ss").Value
                    End If

                    Form1001.MSHFlexGrid1.Rows = crow + 1
                    Form1001.MSHFlexGrid1.TextMatrix(crow - 1, 0) = MyDel.Fields(0).Value
                    Form1001.MSHFlexGrid1.TextMatrix(crow - 1, 1) = lc_Del_stock_qty
                    ' The stored quantity fills both the desired and order columns, so the order
                    ' column starts equal to the stored value.
                    Form1001.MSHFlexGrid1.TextMatrix(crow - 1, 2) = MyDel.Fields(2).Value
                    Form1001.MSHFlexGrid1.TextMatrix(crow - 1, 3) = MyDel.Fields(2).Value

                    MyDel.MoveNext()

                Loop
                Form1001.MSHFlexGrid1.Visible = True
                Form1001.MSHFlexGrid1.BringToFront()
                Form1001.MSHFlexGrid1.Focus()

            End If

        End With
        lc_Del_stock_qty = 0
        lc_pno1 = 0
        lc_party = 0
        crow = 0
        MyDataDal = 0
        recCount = Nothing
        MyDel = Nothing

        lc_Delfrom = Nothing
        lc_DelTo = Nothing
        Mysql = vbNullString

    End Sub
    ''' <summary>
    ''' Suggests order quantities from consumption. Consumption is sale quantity plus transfer-out
    ''' quantity between cdt1 and cdt2, scaled over the span and reduced by the opening stock at the
    ''' Text2 date. Nothing runs until a calculation choice is picked in Combo3. A blank from date
    ''' defaults to 30 days before today, and a blank to date defaults to today.
    ''' </summary>
    Sub SK_OrdproducBySale(Form1001 As Form1001)

        On Error Resume Next

        Dim MyDelSal, MyDelPur, MyDelStock As Access.Dao.Recordset
        Dim lc_qf, lc_But, lc_stock_qty, lc_days As Double
        Dim lc_party, lc_Conume As Long
        Dim lc_pno1 As Integer
        Dim crow As Integer
        Dim Mysql As String = String.Empty
        Dim ssrr As New ADODB.Connection
        Dim lc_dt As Date
        Dim lc_itemaCoun As Double
        ' Selects the index used by the Seek on Mytable8 inside the loop. The Seek needs it set
        ' before the first lookup.
        pms.Mytable8.Index = "product1"
        ssrr.Open(ADOStrcnn)
        lc_dt = Format(Form1001.Text2.Text, "dd/MM/yyyy")

        If Form1001.Combo3.Text = "" Then
            MsgBox("Please Select The Calculation Choice !!!")
            Form1001.Combo3.Focus()
            Exit Sub
        End If

        If IsMaskDateBlank(Form1001.MaskEdBox2) = True Then
            pms.cdt1 = Today.AddDays(-30)
        Else
            pms.cdt1 = Form1001.MaskEdBox2.Text
        End If


        If IsMaskDateBlank(Form1001.MaskEdBox3) = True Then
            pms.cdt2 = Today
        Else
            pms.cdt2 = Form1001.MaskEdBox3.Text
        End If
        lc_days = Val(Form1001.Text17.Text)

        If lc_days = 0 Then lc_days = 30

        ' lc_Conume is the whole-day span of the period, for example 30 for a range ending thirty
        ' days after it starts.
        lc_Conume = DateDiff(DateInterval.Day, pms.cdt1, pms.cdt2)


        lc_party = Form1001.txtPartyNo.Text
        With Form1001

            Sk_ResizeProductgrid(Form1001)

            If .txtPartyNo.Text.Trim.Length > 0 Then
                Mysql = "Select Product.pname + ' ' +  Str(Product.pno1) As Product , product.pno1 From Product Where Product.Company = " & lc_party.ToString.Trim & " order by pname"

            Else

                Mysql = "Select Product.pname + ' ' +  Str(Product.pno1) As Product , product.pno1 From Product order by pname"

            End If
            MyDelStock = ELDETRO.pms.Db.OpenRecordset(Mysql)
            ' From here lc_days holds the number of product rows. Both the emptiness test below
            ' and the divisor in the order formula use this value.
            lc_days = MyDelStock.RecordCount

            lc_itemaCoun = 0
            If lc_days > 0 Then

                Do While Not MyDelStock.EOF

                    crow = Form1001.MSHFlexGrid1.Rows
                    lc_pno1 = MyDelStock.Fields(1).Value
                    Mysql = ""

                    ' The Mid calls take characters 4–5, 1–2 and 7–10 of the cdt1 and cdt2 text,
                    ' turning a dd/mm/yyyy form into mm-dd-yyyy inside the # literal. A
                    ' differently laid out date text would produce a different date.
                    Mysql = "select sum(quantity) as qf from saledetail where (invno in(select sale.invno from sale where invdate between #" & Mid(cdt1, 4, 2) & "-" & Mid(cdt1, 1, 2) & "-" & Mid(cdt1, 7, 4) & "# and #" & Mid(cdt2, 4, 2) & "-" & Mid(cdt2, 1, 2) & "-" & Mid(cdt2, 7, 4) & "#) and pno1=" & LTrim(RTrim(Str(lc_pno1))) & ")"

                    MyDelSal = ELDETRO.pms.Db.OpenRecordset(Mysql)
                    Mysql = ""
                    ' Transfer-out quantities for the same period are added to sales, so both
                    ' count as consumption.
                    Mysql = "select sum(quantity) as qf from transferoutdetail where (invno in(select transferout.invno from transferout where invdate between #" & Mid(cdt1, 4, 2) & "-" & Mid(cdt1, 1, 2) & "-" & Mid(cdt1, 7, 4) & "# and #" & Mid(cdt2, 4, 2) & "-" & Mid(cdt2, 1, 2) & "-" & Mid(cdt2, 7, 4) & "#) and pno1=" & LTrim(RTrim(Str(lc_pno1))) & ")"

                    MyDelPur = ELDETRO.pms.Db.OpenRecordset(Mysql)

                    lc_qf = 0
                    If Not IsDBNull(MyDelSal.Fields.Item("qf").Value) Then
                        lc_qf = MyDelSal.Fields.Item("qf").Value

                    End If

                    If Not IsDBNull(MyDelPur.Fields.Item("qf").Value) Then
                        lc_qf = lc_qf + MyDelPur.Fields.Item("qf").Value

                    End If

                    lc_stock_qty = 0
                    ' Current stock is the opening stock at lc_dt, read through the ADO connection
                    ' opened above. A negative result is clamped to zero so it cannot inflate the
                    ' order.
                    lc_stock_qty = ReturnOpeningStock(lc_pno1, lc_dt, ssrr, "", "")
                    If lc_stock_qty <= 0 Then lc_stock_qty = 0

                    lc_But = 0

                    ' With lc_qf 120, lc_days 40, lc_Conume 30 and stock 25, the result is 120 /
                    ' 40 * 30 - 25 = 65. Math.Round rounds halves to the even neighbour, so 2.5
                    ' becomes 2.
                    lc_But = (lc_qf / lc_days * lc_Conume) - lc_stock_qty
                    lc_But = Math.Round(lc_But)

                    ' A row is added only when there was consumption and a positive need, so the
                    ' grid lists only products to reorder and lc_itemaCoun counts them.
                    If lc_qf > 0 And lc_But > 0 Then

                        Form1001.MSHFlexGrid1.Rows = crow + 1
                        Form1001.MSHFlexGrid1.TextMatrix(crow - 1, 0) = MyDelStock.Fields(0).Value

                        ' Stock and quantity columns are filled only when the product is found in
                        ' Mytable8; otherwise the new row carries just the product name.
                        pms.Mytable8.Seek("=", lc_pno1)
                        If pms.Mytable8.NoMatch = False Then
                            Form1001.MSHFlexGrid1.TextMatrix(crow - 1, 0) = MyDelStock.Fields(0).Value
                            Form1001.MSHFlexGrid1.TextMatrix(crow - 1, 1) = lc_stock_qty
                            Form1001.MSHFlexGrid1.TextMatrix(crow - 1, 2) = lc_But.ToString.Trim
                            Form1001.MSHFlexGrid1.TextMatrix(crow - 1, 3) = lc_But.ToString.Trim
                        End If

                        lc_itemaCoun = lc_itemaCoun + 1
                    End If
                    MyDelStock.MoveNext()
                Loop

                ' The grid is shown, and completion reported, only if at least one product needed
                ' ordering; otherwise a message says there was none.
                If lc_itemaCoun > 0 Then

                    Form1001.MSHFlexGrid1.Visible = True
                    Form1001.MSHFlexGrid1.BringToFront()
                    Form1001.MSHFlexGrid1.Focus()

                    MsgBox("Order Generation By Sale Completed")
                Else

                    MsgBox("No Product for Order Generation")
                End If

            End If

        End With

    End Sub

    ''' <summary>
    ''' Clears the grid to zero rows and columns, then rebuilds it as a header row plus one blank
    ''' row across five columns. The generators depend on that blank row being at index 1. Column 4
    ''' is given width 1, so the Type column is practically hidden.
    ''' </summary>
    Sub Sk_ResizeProductgrid(Form1001 As Form1001)
        On Error Resume Next
        With Form1001
            .MSHFlexGrid1.Rows = 0
            .MSHFlexGrid1.Cols = 0
            .MSHFlexGrid1.Rows = 2  ' one row filled with ""
            .MSHFlexGrid1.Cols = 5
            .MSHFlexGrid1.ColWidth(0) = 3600
            .MSHFlexGrid1.ColWidth(1) = 1000
            .MSHFlexGrid1.ColWidth(2) = 1000
            .MSHFlexGrid1.ColWidth(3) = 1000
            .MSHFlexGrid1.ColWidth(4) = 1
            .MSHFlexGrid1.ColAlignment(0) = MSHierarchicalFlexGridLib.AlignmentSettings.flexAlignLeftCenter
            .MSHFlexGrid1.TextMatrix(0, 0) = "Product"
            .MSHFlexGrid1.TextMatrix(0, 1) = "Cur.Qty"
            .MSHFlexGrid1.TextMatrix(0, 2) = "Desired"
            .MSHFlexGrid1.TextMatrix(0, 3) = "Ord.Qty"
            .MSHFlexGrid1.TextMatrix(0, 4) = "Type"
            ' FixedRows is set only after the rows exist, making row 0 the heading.
            .MSHFlexGrid1.FixedRows = 1  ' make it like the heading
        End With
    End Sub

    ''' <summary>
    ''' Writes the current entry controls into MSHFlexList. When txtCind is empty a row is appended;
    ''' otherwise the row whose index is in txtCind is overwritten. With 5 rows and an empty
    ''' txtCind, the grid grows to 6 and row 5 is written. With txtCind "3", the row count stays 5
    ''' and row 3 is replaced.
    ''' </summary>
    Sub dm_CompanyaddOrderToGrid(Form1001 As Form1001)
        On Error Resume Next

        Dim lc_rowPos As Integer

        With Form1001

            lc_rowPos = .MSHFlexList.Rows

            If .txtCind.Text = "" Then lc_rowPos = lc_rowPos + 1

            .MSHFlexList.Rows = lc_rowPos

            lc_rowPos = lc_rowPos - 1

            If .txtCind.Text <> "" Then
                lc_rowPos = .txtCind.Text
            End If

            ' FixedRows is held at 0 while the row is written and set back to 1 at the end.
            .MSHFlexList.FixedRows = 0

            .MSHFlexList.TextMatrix(lc_rowPos, 0) = Trim(.txtPrdName.Text)
            .MSHFlexList.TextMatrix(lc_rowPos, 1) = Trim(.txtBatchno.Text)
            .MSHFlexList.TextMatrix(lc_rowPos, 2) = .Text15.Text
            .MSHFlexList.TextMatrix(lc_rowPos, 3) = .Text4.Text
            .MSHFlexList.TextMatrix(lc_rowPos, 4) = .Text5.Text
            .MSHFlexList.TextMatrix(lc_rowPos, 5) = pms.DecimalUpto24(.Text6)
            .MSHFlexList.TextMatrix(lc_rowPos, 6) = Trim(.CmbTax.Text)
            .MSHFlexList.TextMatrix(lc_rowPos, 7) = Val(.txtDisc.Text)
            .MSHFlexList.TextMatrix(lc_rowPos, 8) = Format(Val(.Text7.Text), "#######0.00")
            .MSHFlexList.TextMatrix(lc_rowPos, 9) = Trim(.Text19.Text)
            .MSHFlexList.TextMatrix(lc_rowPos, 10) = 0  ' balance stk
            .MSHFlexList.TextMatrix(lc_rowPos, 11) = .Text20.Text
            .MSHFlexList.TextMatrix(lc_rowPos, 12) = Val(.txtpno.Text)
            .MSHFlexList.TextMatrix(lc_rowPos, 13) = Val(.txtTaxAmt.Text)
            .MSHFlexList.TextMatrix(lc_rowPos, 14) = Val(.txtDiscAmt.Text)
            .MSHFlexList.TextMatrix(lc_rowPos, 15) = Val(.txtNetAmt.Text)
            .MSHFlexList.TextMatrix(lc_rowPos, 16) = pms.DecimalUpto24(.txtNetRate)
            .MSHFlexList.TextMatrix(lc_rowPos, 17) = Val(.TextBox1.Text)
            .MSHFlexList.TextMatrix(lc_rowPos, 18) = .TextBox2.Text
            .MSHFlexList.TextMatrix(lc_rowPos, 19) = .TxtMrp.Text
            ' lc_posIndex is the line position stored in column 20 and used as the key for
            ' multi-unit entries. It stays equal to the row index unless the Modify branch changes
            ' it.
            Dim lc_posIndex As Integer = lc_rowPos
            If .Command2.Text = "&Accept" Then
                .MSHFlexList.TextMatrix(lc_rowPos, 20) = lc_rowPos
            ' In Modify mode an explicit txtProdPos wins. Otherwise the position is the previous
            ' row's column 20 plus one, so a previous value of 7 gives 8. Any Command2 caption
            ' other than Accept or Modify leaves column 20 untouched.
            ElseIf .Command2.Text = "&Modify" Then
                If .txtProdPos.Text <> "" Then
                    lc_posIndex = .txtProdPos.Text
                    .MSHFlexList.TextMatrix(lc_rowPos, 20) = lc_posIndex
                Else
                    Dim lc_pr As Integer = lc_rowPos - 1
                    lc_posIndex = .MSHFlexList.TextMatrix(lc_pr, 20)
                    lc_posIndex = lc_posIndex + 1
                    .MSHFlexList.TextMatrix(lc_rowPos, 20) = lc_posIndex
                End If
            End If
            ' Cleared so a later entry does not reuse this position.
            .txtProdPos.Text = ""
            'Multi Unit Changes
            If sectorId = 5 Or .useMultiUnit = 1 Then
                ' The multi-unit quantity is stored under product, batch and position, with "Q"
                ' marking quantity. The tab-strip text for quantity and free is then appended
                ' after the numeric values in columns 3 and 4.
                Dim clsMultiUC As New pmsClsMultiUnit_UC
                Dim tsInfo As String = String.Empty
                'Field Identification  Q for quantity and F for free 
                clsMultiUC.dmAddMultiUnit(.PmsUCMultiUnit1, .dtMUnitPOrd, Val(.txtpno.Text), .txtBatchno.Text, lc_posIndex, .Text15.Text, "Q")

                tsInfo = clsMultiUC.getTabStripQtyInfo(.dtMUnitPOrd, Val(.txtpno.Text), .txtBatchno.Text, lc_posIndex, "Q")
                .MSHFlexList.TextMatrix(lc_rowPos, 3) = Val(.Text4.Text) & tsInfo
                tsInfo = clsMultiUC.getTabStripQtyInfo(.dtMUnitPOrd, Val(.txtpno.Text), .txtBatchno.Text, lc_posIndex, "F")
                .MSHFlexList.TextMatrix(lc_rowPos, 4) = Val(.Text5.Text) & tsInfo
            End If
            'Multi Unit Changes
            .txtCind.Text = ""


            ' txtCind was emptied just above, so the next call appends a new row unless a row
            ' index is entered again.
            .MSHFlexList.FixedRows = 1

        End With
    End Sub


End Module
