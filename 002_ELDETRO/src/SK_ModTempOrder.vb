' Keeps a pending daily order list in the OrderGenTemp table through ADO on the shared connection
' G_Con, and drives the grids and fields of Sk_FrmTempOrder that edit it. The entry routines look
' up the one row for a product with the given date and Ordered = False. They update that row if it
' exists and add it otherwise, so repeated entries for one product and day change a single row.
' The delete routines remove rows by date range, by ordered flag, all at once, by product for
' today, or by serial number. The read routines fill grids with batch-wise stock and bound product
' lists, and build a product summary text. Every routine starts with On Error Resume Next, so a
' failing step is skipped and the next statement still runs.
Imports System.Environment
Imports AxMSHierarchicalFlexGridLib
Imports MSAdodcLib
Imports pmsCommonNetV2.KbModCommonForAll

Module SK_ModTempOrder
    Dim P_Rw As Integer
    ''' <summary>
    ''' Resets MSHFlexGrid1 on the order form to a header row with nine titled columns and no data
    ''' rows.
    ''' </summary>
    Public Sub Sk_ResizeTempOrdGrid()
        On Error Resume Next

        Dim i As Integer
        With Sk_FrmTempOrder
            .MSHFlexGrid1.Clear()
            ' Two rows are needed while FixedRows is set to 1, because a grid must keep at least
            ' one row below its fixed rows; the extra row is removed again after the headers are
            ' written.
            .MSHFlexGrid1.Rows = 2
            .MSHFlexGrid1.Cols = 9
            .MSHFlexGrid1.FixedRows = 1
            .MSHFlexGrid1.FixedCols = 0

            ' Every column repeats the same four steps: header text, width in twips, data
            ' alignment 7 (right-centre, for numbers) and header alignment 1 (left-centre).
            .MSHFlexGrid1.set_TextMatrix(0, 0, "QTY")
            .MSHFlexGrid1.set_ColWidth(0, 900)
            .MSHFlexGrid1.set_ColAlignment(0, 7)
            .MSHFlexGrid1.set_ColAlignmentFixed(0, 1)

            .MSHFlexGrid1.set_TextMatrix(0, 1, "M.R.P")
            .MSHFlexGrid1.set_ColWidth(1, 900)
            .MSHFlexGrid1.set_ColAlignment(1, 7)
            .MSHFlexGrid1.set_ColAlignmentFixed(1, 1)

            .MSHFlexGrid1.set_TextMatrix(0, 2, "S.RATE")
            .MSHFlexGrid1.set_ColWidth(2, 900)
            .MSHFlexGrid1.set_ColAlignment(2, 7)
            .MSHFlexGrid1.set_ColAlignmentFixed(2, 1)

            .MSHFlexGrid1.set_TextMatrix(0, 3, "P.RATE")
            .MSHFlexGrid1.set_ColWidth(3, 900)
            .MSHFlexGrid1.set_ColAlignment(3, 7)
            .MSHFlexGrid1.set_ColAlignmentFixed(3, 1)

            .MSHFlexGrid1.set_TextMatrix(0, 4, "NET")
            .MSHFlexGrid1.set_ColWidth(4, 900)
            .MSHFlexGrid1.set_ColAlignment(4, 7)
            .MSHFlexGrid1.set_ColAlignmentFixed(4, 1)

            .MSHFlexGrid1.set_TextMatrix(0, 5, "DIS%")
            .MSHFlexGrid1.set_ColWidth(5, 700)
            .MSHFlexGrid1.set_ColAlignment(5, 7)
            .MSHFlexGrid1.set_ColAlignmentFixed(5, 1)

            .MSHFlexGrid1.set_TextMatrix(0, 6, "SCHEME")
            .MSHFlexGrid1.set_ColWidth(6, 950)
            .MSHFlexGrid1.set_ColAlignment(6, 7)
            .MSHFlexGrid1.set_ColAlignmentFixed(6, 1)

            .MSHFlexGrid1.set_TextMatrix(0, 7, "TRADE")
            .MSHFlexGrid1.set_ColWidth(7, 900)
            .MSHFlexGrid1.set_ColAlignment(7, 7)
            .MSHFlexGrid1.set_ColAlignmentFixed(7, 1)

            .MSHFlexGrid1.set_TextMatrix(0, 8, "INST")
            .MSHFlexGrid1.set_ColWidth(8, 900)
            .MSHFlexGrid1.set_ColAlignment(8, 7)
            .MSHFlexGrid1.set_ColAlignmentFixed(8, 1)

            ' Dropping back to one row leaves only the fixed header, so callers start appending
            ' data at row 1.
            .MSHFlexGrid1.Rows = .MSHFlexGrid1.Rows - 1
            ' Paints each header cell with the grid's fixed colours one cell at a time, because
            ' CellBackColor and CellForeColor act on the current Row and Col only.
            For i = 0 To .MSHFlexGrid1.Cols - 1
                .MSHFlexGrid1.Row = 0
                .MSHFlexGrid1.Col = i
                .MSHFlexGrid1.CellBackColor = .MSHFlexGrid1.BackColorFixed
                .MSHFlexGrid1.CellForeColor = .MSHFlexGrid1.ForeColorFixed
            Next
        End With


        i = 0
    End Sub
    ''' <summary>
    ''' Saves the quantity and remarks typed on the form for the product number in Text1 and the
    ''' date in MaskEdBox1. It updates the pending OrderGenTemp row for that pair or adds a new one,
    ''' and then clears the inputs for the next product.
    ''' </summary>
    Public Sub Sk_AcceptTempOrder()
        On Error Resume Next
        With Sk_FrmTempOrder
            ' A product name is required; the routine leaves focus on the missing field and writes
            ' nothing.
            If .Text2.Text.Trim = "" Then
                MsgBox("Please Enter Product Name ???", MsgBoxStyle.Information)
                .Text2.Focus()
                Exit Sub
            End If
            ' A date mask left unfilled holds only blanks and its two slashes, so removing the
            ' spaces leaves "//" exactly when no date was typed.
            If Replace(.MaskEdBox1.Text, " ", "") = "//" Then
                MsgBox("Please Enter Order Date ???", MsgBoxStyle.Information)
                .MaskEdBox1.Focus()
                Exit Sub
            End If
            Dim Rs As New ADODB.Recordset()

            Dim Rno As Integer
            Dim Sq1 As String = String.Empty
            ' The date is matched as text: the stored Odate is formatted as day/month/year and
            ' compared with the masked box text. A match therefore needs the box to hold the same
            ' two-digit day and month form, e.g. "05/03/2024", not "5/3/2024".
            Sq1 = "Select * From OrderGenTemp Where Pno1 = (" & Val(.Text1.Text) & ") And Format(Odate,'dd/mm/yyyy') = '" & .MaskEdBox1.Text & "' And Ordered = False"
            ' Cursor type 3 (static) gives a usable RecordCount; lock type 2 (pessimistic) lets
            ' the row be edited in place.
            Rs.Open(Sq1, G_Con, 3, 2)
            Rno = Rs.RecordCount

            ' A RecordCount of zero means no pending row exists for this product and date, so a
            ' new record is started; otherwise the first matching row is edited.
            If Rno = 0 Then
                Rs.AddNew()
            End If
            ' The product number is written only on a new row, because an existing row already
            ' carries it from the WHERE clause.
            If Rno = 0 Then
                Rs.Fields("Pno1").Value = Val(.Text1.Text)
            End If
            ' The quantity replaces the stored value and is not added to it; e.g. a row holding 10
            ' becomes 4 if 4 is typed. Val turns blank or non-numeric text into 0.
            Rs.Fields("Qty").Value = Val(.Text3.Text)

            If Replace(.MaskEdBox1.Text, " ", "") = "//" Then
                Rs.Fields("ODate").Value = DBNull.Value
            Else
                Rs.Fields("ODate").Value = .MaskEdBox1.Text
            End If
            ' Blank remarks are stored as NULL rather than as an empty string.
            If .Text4.Text.Trim <> "" Then
                Rs.Fields("Remarks").Value = .Text4.Text.Trim
            Else
                Rs.Fields("Remarks").Value = DBNull.Value
            End If

            ' A new record is committed with Update and an edited existing record with
            ' UpdateBatch.
            If Rno = 0 Then
                Rs.Update()
            Else
                Rs.UpdateBatch()
            End If

            If Rno = 0 Then
                Rs.Update()
            Else
                Rs.UpdateBatch()
            End If


            If Not Rs Is Nothing Then Rs.Close()

            ' Clearing the product, number, quantity and remarks fields and focusing the name box
            ' readies the form for the next entry; the date is kept so several products can share
            ' it.
            .Text2.Text = ""
            .Text1.Text = ""
            .Text3.Text = ""
            .Text4.Text = ""
            .Text2.Focus()

            Sq1 = Nothing
            Rno = Nothing
            Rs = Nothing
        End With
    End Sub
    ''' <summary>
    ''' Asks the user, through the Sk_FrmCusparty picker, which pending order rows to delete and
    ''' runs the matching DELETE on OrderGenTemp. The choices are a date range, all rows already
    ''' marked ordered, or everything.
    ''' </summary>
    Public Function Sk_DelOrderedTempOrder(ByRef P_Pno) '1
        On Error Resume Next
        Dim Dt2 As String = String.Empty
        Dim Dt1 As String = String.Empty
        Dim F1 As String = String.Empty
        Dim F2 As String = String.Empty
        Dim I4 As String = String.Empty
        Dim I2 As String = String.Empty
        ' The option list passed to the picker: a heading part, then the comma-separated choices
        ' shown to the user.
        I2 = "|SL|DATE PERIOD,ALL ORDERED,ALL"

        ' Loads and shows the picker; its grid and checkbox are read below once it returns.
        Sk_LoadCusparty(I2, 1, "", "3000", "1", 2, G_Con, 0, "", "", Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing, _
                        Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, "", 0, 0, 0, 0, 0, 0, 0, False, _
                        0, "1:N", False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", Nothing, Nothing, Nothing, Nothing, "Select The Range", "")
        ' A grid with only its header row offers nothing to choose, so the routine ends without
        ' deleting anything.
        If Sk_FrmCusparty.MSHFlexGrid1.Rows = 1 Then Exit Function
        Dim MyOpt As Integer
        ' Each row is tested in turn and a later match overwrites MyOpt. If rows 1 and 3 are both
        ' marked 1, MyOpt ends as 3. If none are marked, MyOpt stays 0, no DELETE runs and the
        ' picker is still closed.
        If Sk_FrmCusparty.MSHFlexGrid1.get_TextMatrix(1, 1) = 1 Then MyOpt = 1
        If Sk_FrmCusparty.MSHFlexGrid1.get_TextMatrix(2, 1) = 1 Then MyOpt = 2
        If Sk_FrmCusparty.MSHFlexGrid1.get_TextMatrix(3, 1) = 1 Then MyOpt = 3
        ' The checkbox on the picker acts as the confirmation; unchecked means the user backed
        ' out, and the routine returns before any delete.
        If Sk_FrmCusparty.cbCheckReject.CheckState = CheckState.Unchecked Then Exit Function
        Dim Rs As New ADODB.Recordset()
        ' MyOpt 1 deletes rows whose Odate falls in the chosen range, 2 deletes rows with Ordered
        ' = true, and 3 empties the table.
        If MyOpt = 1 Then
            Call Get_Dialog(0, 0, 0, 0, "report.date-range", "")
            ' Get_Dialog fills the shared cdt1 and cdt2 with the range ends. They are formatted
            ' month first, because Jet date literals between # marks are read as month/day/year.
            Dt1 = Format(cdt1, "MM/dd/yyyy")
            Dt2 = Format(cdt2, "MM/dd/yyyy")
            ' BETWEEN includes both ends, so picking the same start and end date deletes that one
            ' day's rows.
            F2 = "Delete * From OrderGenTemp Where Odate Between #" & Dt1 & "# And #" & Dt2 & "#"
            ' Opening a recordset on a DELETE statement simply executes it; cursor 2 and lock -1
            ' (unspecified) are passed, but no rows come back.
            Rs.Open(F2, G_Con, 2, -1)
        ElseIf MyOpt = 2 Then
            F1 = "Delete * From OrderGenTemp Where Ordered = true"
            Rs.Open(F1, G_Con, 2, -1)
        ElseIf MyOpt = 3 Then
            Rs.Open("Delete * From OrderGenTemp", G_Con, 2, -1)
        End If
        ' The picker is closed on every path that reaches here, whether or not a delete ran.
        Call Sk_FrmCusparty.Close()
        I4 = Nothing
        I2 = Nothing

        MyOpt = Nothing
        Dt1 = Nothing
        Dt2 = Nothing




    End Function
    ''' <summary>
    ''' Fills P_Tgt with one row per stock group of product P_Pno, showing batch, quantity and the
    ''' rate, discount and scheme columns. With P_Qtype above 0 it lists only groups whose summed
    ''' quantity is positive. Otherwise a WHERE filter on stock quantity decides, controlled by a
    ''' stored parameter.
    ''' </summary>
    Public Function Sk_GetTempOrderProdStockDetail(ByRef P_Pno As Object, ByRef P_Tgt As AxMSHFlexGrid, Optional ByRef P_Qtype As Integer = 0)
        On Error Resume Next
        Dim Rowno As Integer
        Dim P_Qty As Double, WQty As Double, RemSqty As Double, Packing1 As Double, Packing2 As Double, TotPack As Double, SQty As Double


        Dim F1 As String = String.Empty

        Dim Rs As New ADODB.Recordset()

        Dim i As Integer
        Dim Recs As Integer
        ' The grid is rebuilt from scratch each call, so rows from a previous product never
        ' remain.
        P_Tgt.Clear()
        ' As in Sk_ResizeTempOrdGrid, a second row makes FixedRows = 1 valid; it is removed again
        ' at the Rows - 1 step below.
        P_Tgt.Rows = 2
        P_Tgt.Cols = 10
        P_Tgt.FixedRows = 1
        P_Tgt.FixedCols = 0

        ' The batch column is the only left-aligned data column (alignment 1); all the numeric
        ' columns use 7, right-centre.
        P_Tgt.set_TextMatrix(0, 0, "BATCH")
        P_Tgt.set_ColWidth(0, 930)
        P_Tgt.set_ColAlignment(0, 1)
        P_Tgt.set_ColAlignmentFixed(0, 1)

        P_Tgt.set_TextMatrix(0, 1, "QTY")
        P_Tgt.set_ColWidth(1, 800)
        P_Tgt.set_ColAlignment(1, 7)
        P_Tgt.set_ColAlignmentFixed(1, 1)

        P_Tgt.set_TextMatrix(0, 2, "M.R.P")
        P_Tgt.set_ColWidth(2, 1100)
        P_Tgt.set_ColAlignment(2, 7)
        P_Tgt.set_ColAlignmentFixed(2, 1)

        P_Tgt.set_TextMatrix(0, 3, "S.RATE")
        P_Tgt.set_ColWidth(3, 1100)
        P_Tgt.set_ColAlignment(3, 7)
        P_Tgt.set_ColAlignmentFixed(3, 1)

        P_Tgt.set_TextMatrix(0, 4, "P.RATE")
        P_Tgt.set_ColWidth(4, 1100)
        P_Tgt.set_ColAlignment(4, 7)
        P_Tgt.set_ColAlignmentFixed(4, 1)

        P_Tgt.set_TextMatrix(0, 5, "NET")
        P_Tgt.set_ColWidth(5, 1000)
        P_Tgt.set_ColAlignment(5, 7)
        P_Tgt.set_ColAlignmentFixed(5, 1)


        P_Tgt.set_TextMatrix(0, 6, "DIS%")
        P_Tgt.set_ColWidth(6, 700)
        P_Tgt.set_ColAlignment(6, 7)
        P_Tgt.set_ColAlignmentFixed(6, 1)

        P_Tgt.set_TextMatrix(0, 7, "SCHEME")
        P_Tgt.set_ColWidth(7, 950)
        P_Tgt.set_ColAlignment(7, 7)
        P_Tgt.set_ColAlignmentFixed(7, 1)

        P_Tgt.set_TextMatrix(0, 8, "TRADE")
        P_Tgt.set_ColWidth(8, 1000)
        P_Tgt.set_ColAlignment(8, 7)
        P_Tgt.set_ColAlignmentFixed(8, 1)

        P_Tgt.set_TextMatrix(0, 9, "INST")
        P_Tgt.set_ColWidth(9, 1000)
        P_Tgt.set_ColAlignment(9, 7)
        P_Tgt.set_ColAlignmentFixed(9, 1)

        ' Leaves only the header row so the loops below can append data rows starting at index 1.
        P_Tgt.Rows = P_Tgt.Rows - 1

        ' Header cells are coloured one by one because the Cell colour properties apply to the
        ' current cell only.
        For i = 0 To P_Tgt.Cols - 1
            P_Tgt.Row = 0
            P_Tgt.Col = i
            P_Tgt.CellBackColor = P_Tgt.BackColorFixed
            P_Tgt.CellForeColor = P_Tgt.ForeColorFixed
        Next
        ' P_Qtype above 0 selects the packing-aware quantity view; 0, the default, selects the
        ' plain quantity view.
        If P_Qtype > 0 Then ' FOR QTY
            ' Grouping by batch and every rate column means one batch with two different rates
            ' appears as two rows, each with its own summed quantity. The same sum is returned
            ' under the two names Qty and QtyS.
            Rs.Open("Select Product.Pack1 As Pack1,Product.Pack2 As Pack2,stock.mrp As Mrp, stock.salerate As SRate, " & _
                    " stock.purchaserate As PRate, stock.Netrate As NetRate, stock.scheme As Scheme, stock.discount As Discount, " & _
                    " stock.Traderate As Traderate, stock.Instrate As Instrate,Sum(Stock.Quantity) As QtyS, " & _
                    " Sum(Stock.Quantity) As Qty,stock.batchno As batchno From Product INNER JOIN Stock On Product.Pno1 = Stock.Pno1" & _
                    " Where Product.Pno1 = (" & Val(P_Pno) & ") " & _
                    " Group By Product.Pack1,Product.Pack2,stock.mrp, stock.salerate, stock.purchaserate, stock.Netrate, stock.scheme, " & _
                    " stock.discount, stock.Traderate,stock.Instrate,stock.batchno", G_Con, 3, -1)
            ' With a static cursor RecordCount is exact, so zero skips the loop and leaves the
            ' header-only grid.
            Recs = Rs.RecordCount
            If Recs > 0 Then
                While Not Rs.EOF
                    ' NULL or empty sums count as 0, and such groups are then left out by the
                    ' positive-quantity test below.
                    If Not IsDBNull(Rs.Fields("Qty").Value) Then
                        If Rs.Fields("Qty").Value.ToString <> "" Then WQty = Rs.Fields("Qty").Value Else WQty = 0
                    Else
                        WQty = 0
                    End If
                    ' Only groups with stock on hand reach the grid in this mode; zero and
                    ' negative totals are skipped entirely.
                    If Val(WQty) > 0 Then
                        If Not IsDBNull(Rs.Fields("QtyS").Value) Then
                            ' The summed quantity is rounded to a whole number by the format
                            ' string with no decimal places, e.g. 12.6 becomes 13.
                            If Rs.Fields("QtyS").Value.ToString <> "" Then SQty = Format(Rs.Fields("QtyS").Value, "########0") Else SQty = 0
                        Else
                            SQty = 0
                        End If

                        ' Pack1 and Pack2 fall back to 0 when NULL or empty, which makes TotPack
                        ' 0.
                        If Not IsDBNull(Rs.Fields("Pack1").Value) Then
                            If Rs.Fields("Pack1").Value.ToString <> "" Then Packing1 = Rs.Fields("Pack1").Value Else Packing1 = 0
                        Else
                            Packing1 = 0
                        End If
                        If Not IsDBNull(Rs.Fields("Pack2").Value) Then
                            If Rs.Fields("Pack2").Value.ToString <> "" Then Packing2 = Rs.Fields("Pack2").Value Else Packing2 = 0
                        Else
                            Packing2 = 0
                        End If
                        ' Units per outer pack; e.g. Pack1 10 and Pack2 15 give 150.
                        TotPack = Val(Packing1) * Val(Packing2)

                        If Val(RemSqty) >= Val(TotPack) Then
                            If Val(TotPack) > 0 Then
                                P_Qty = Val(RemSqty) / Val(TotPack)
                                P_Qty = Fix(Val(P_Qty))
                                SQty = Val(SQty) + Val(P_Qty)
                                RemSqty = Val(RemSqty) Mod Val(TotPack)
                                RemSqty = Fix(Val(RemSqty))
                            End If

                        End If
                        ' Both values are reduced to whole-number text before being shown.
                        SQty = Format(Val(SQty), "########0;{########0}")
                        RemSqty = Format(Val(RemSqty), "########0;{########0}")
                        ' A positive remainder is shown after a dash as "packs-remainder", e.g.
                        ' "5-3"; otherwise only the whole figure is shown.
                        If Val(RemSqty) > 0 Then
                            WQty = SQty & "-" & RemSqty
                        Else
                            WQty = SQty
                        End If

                        ' Appending works by growing Rows by one; the old row count is the index
                        ' of the new last row.
                        Rowno = P_Tgt.Rows
                        P_Tgt.Rows = Rowno + 1

                        ' Each one-line nested If writes the field when it is neither NULL nor
                        ' empty and writes a blank otherwise. Batch and scheme are copied as text;
                        ' the rate columns are written with two decimals, or 0 when missing.
                        If Not IsDBNull(Rs.Fields("batchno").Value) Then If Rs.Fields("batchno").Value.ToString <> "" Then P_Tgt.set_TextMatrix(Rowno, 0, Rs.Fields("batchno").Value) Else P_Tgt.set_TextMatrix(Rowno, 0, "") Else P_Tgt.set_TextMatrix(Rowno, 0, "")
                        ' Column 1 gets the quantity built above, which may be a "packs-remainder"
                        ' string.
                        P_Tgt.set_TextMatrix(Rowno, 1, WQty)

                        ' Rates go through Val before formatting, so a non-numeric stored value
                        ' shows as 0.00.
                        If Not IsDBNull(Rs.Fields("mrp").Value) Then If Rs.Fields("mrp").Value.ToString <> "" Then P_Tgt.set_TextMatrix(Rowno, 2, Format(Val(Rs.Fields("mrp").Value.ToString), "########0.00")) Else P_Tgt.set_TextMatrix(Rowno, 2, 0) Else P_Tgt.set_TextMatrix(Rowno, 2, 0)
                        If Not IsDBNull(Rs.Fields("Srate").Value) Then If Rs.Fields("Srate").Value.ToString <> "" Then P_Tgt.set_TextMatrix(Rowno, 3, Format(Val(Rs.Fields("Srate").Value.ToString), "########0.00")) Else P_Tgt.set_TextMatrix(Rowno, 3, 0) Else P_Tgt.set_TextMatrix(Rowno, 3, 0)
                        If Not IsDBNull(Rs.Fields("PRate").Value) Then If Rs.Fields("PRate").Value.ToString <> "" Then P_Tgt.set_TextMatrix(Rowno, 4, Format(Val(Rs.Fields("PRate").Value.ToString), "########0.00")) Else P_Tgt.set_TextMatrix(Rowno, 4, 0) Else P_Tgt.set_TextMatrix(Rowno, 4, 0)
                        If Not IsDBNull(Rs.Fields("NetRate").Value) Then If Rs.Fields("NetRate").Value.ToString <> "" Then P_Tgt.set_TextMatrix(Rowno, 5, Format(Val(Rs.Fields("NetRate").Value.ToString), "########0.00")) Else P_Tgt.set_TextMatrix(Rowno, 5, 0) Else P_Tgt.set_TextMatrix(Rowno, 5, 0)
                        If Not IsDBNull(Rs.Fields("Discount").Value) Then If Rs.Fields("Discount").Value.ToString <> "" Then P_Tgt.set_TextMatrix(Rowno, 6, Format(Val(Rs.Fields("Discount").Value.ToString), "########0.00")) Else P_Tgt.set_TextMatrix(Rowno, 6, 0) Else P_Tgt.set_TextMatrix(Rowno, 6, 0)
                        If Not IsDBNull(Rs.Fields("Scheme").Value) Then If Rs.Fields("Scheme").Value.ToString <> "" Then P_Tgt.set_TextMatrix(Rowno, 7, Rs.Fields("Scheme").Value) Else P_Tgt.set_TextMatrix(Rowno, 7, "") Else P_Tgt.set_TextMatrix(Rowno, 7, "")
                        If Not IsDBNull(Rs.Fields("TradeRate").Value) Then If Rs.Fields("TradeRate").Value.ToString <> "" Then P_Tgt.set_TextMatrix(Rowno, 8, Format(Val(Rs.Fields("TradeRate").Value.ToString), "########0.00")) Else P_Tgt.set_TextMatrix(Rowno, 8, 0) Else P_Tgt.set_TextMatrix(Rowno, 8, 0)
                        If Not IsDBNull(Rs.Fields("InstRate").Value) Then If Rs.Fields("InstRate").Value.ToString <> "" Then P_Tgt.set_TextMatrix(Rowno, 9, Format(Val(Rs.Fields("InstRate").Value.ToString), "########0.00")) Else P_Tgt.set_TextMatrix(Rowno, 9, 0) Else P_Tgt.set_TextMatrix(Rowno, 9, 0)

                    End If
                    Rs.MoveNext()
                End While
            End If
            ' The recordset is closed whichever branch of the Recs test ran.
            If Not Rs Is Nothing Then Rs.Close()
        Else
            ' By default only stock rows with a positive quantity are summed.
            Dim StkQtywise As String
            StkQtywise = "stock.quantity > 0"

            Dim iRows() As DataRow
            ' The parameter is looked up under two spellings of its name; the second lookup runs
            ' only when the first finds nothing.
            iRows = GetParameter2DataTable("fieldname1='ShowStockWith0QtyInStockQuery'", True, 0, False)
            If iRows.Length = 0 Then
                iRows = GetParameter2DataTable("fieldname1='showstockwith0qtyInstockQuery'", True, 0, False)
            End If
            ' A non-zero fieldvalue1 widens the filter to include zero-quantity rows. The filter
            ' sits in the WHERE clause, so it acts on single stock rows before they are summed
            ' into groups.
            If iRows.Length > 0 Then
                If Val(iRows(0)("fieldvalue1").ToString) <> 0 Then StkQtywise = "stock.quantity >= 0"
            End If

            ' Same grouping as the other mode, but the quantity is filtered per stock row instead
            ' of per summed group.
            F1 = "Select Product.Pack1 As Pack1,Product.Pack2 As Pack2,stock.mrp As Mrp, stock.salerate As SRate, " & _
                    " stock.purchaserate As PRate, stock.Netrate As NetRate, stock.scheme As Scheme, stock.discount As Discount, " & _
                    " stock.Traderate As Traderate, stock.Instrate As Instrate,Sum(Stock.Quantity) As Qty,stock.batchno As batchno " & _
                    " From Product INNER JOIN Stock On Product.Pno1 = Stock.Pno1" & _
                    " Where " & StkQtywise & " And Product.Pno1 = (" & Val(P_Pno) & ") " & _
                    " Group By Product.Pack1,Product.Pack2,stock.mrp, stock.salerate, stock.purchaserate, stock.Netrate, " & _
                    " stock.scheme, stock.discount, stock.Traderate,stock.Instrate,stock.batchno"

            ' Static cursor again, so RecordCount below is reliable.
            Rs.Open(F1, G_Con, 3, -1)

            Recs = Rs.RecordCount
            If Recs > 0 Then
                While Not Rs.EOF
                    If Not IsDBNull(Rs.Fields("Qty").Value) Then
                        ' Quantities here keep two decimals, e.g. 7.5 stays 7.50; Val then writes
                        ' it to the grid as the number 7.5.
                        If Rs.Fields("Qty").Value.ToString <> "" Then WQty = Format(Rs.Fields("Qty").Value, "########0.00") Else WQty = 0
                    Else
                        WQty = 0
                    End If

                    ' Same append pattern as above: the current row count becomes the index of the
                    ' new last row.
                    Rowno = P_Tgt.Rows
                    P_Tgt.Rows = Rowno + 1

                    If Not IsDBNull(Rs.Fields("batchno").Value) Then If Rs.Fields("batchno").Value.ToString <> "" Then P_Tgt.set_TextMatrix(Rowno, 0, Rs.Fields("batchno").Value) Else P_Tgt.set_TextMatrix(Rowno, 0, "") Else P_Tgt.set_TextMatrix(Rowno, 0, "")
                    P_Tgt.set_TextMatrix(Rowno, 1, Val(WQty))

                    If Not IsDBNull(Rs.Fields("mrp").Value) Then If Rs.Fields("mrp").Value.ToString <> "" Then P_Tgt.set_TextMatrix(Rowno, 2, Format(Val(Rs.Fields("mrp").Value.ToString), "########0.00")) Else P_Tgt.set_TextMatrix(Rowno, 2, 0) Else P_Tgt.set_TextMatrix(Rowno, 2, 0)
                    If Not IsDBNull(Rs.Fields("Srate").Value) Then If Rs.Fields("Srate").Value.ToString <> "" Then P_Tgt.set_TextMatrix(Rowno, 3, Format(Val(Rs.Fields("Srate").Value.ToString), "########0.00")) Else P_Tgt.set_TextMatrix(Rowno, 3, 0) Else P_Tgt.set_TextMatrix(Rowno, 3, 0)
                    If Not IsDBNull(Rs.Fields("PRate").Value) Then If Rs.Fields("PRate").Value.ToString <> "" Then P_Tgt.set_TextMatrix(Rowno, 4, Format(Val(Rs.Fields("PRate").Value.ToString), "########0.00")) Else P_Tgt.set_TextMatrix(Rowno, 4, 0) Else P_Tgt.set_TextMatrix(Rowno, 4, 0)
                    If Not IsDBNull(Rs.Fields("NetRate").Value) Then If Rs.Fields("NetRate").Value.ToString <> "" Then P_Tgt.set_TextMatrix(Rowno, 5, Format(Val(Rs.Fields("NetRate").Value.ToString), "########0.00")) Else P_Tgt.set_TextMatrix(Rowno, 5, 0) Else P_Tgt.set_TextMatrix(Rowno, 5, 0)
                    If Not IsDBNull(Rs.Fields("Discount").Value) Then If Rs.Fields("Discount").Value.ToString <> "" Then P_Tgt.set_TextMatrix(Rowno, 6, Format(Val(Rs.Fields("Discount").Value.ToString), "########0.00")) Else P_Tgt.set_TextMatrix(Rowno, 6, 0) Else P_Tgt.set_TextMatrix(Rowno, 6, 0)
                    If Not IsDBNull(Rs.Fields("Scheme").Value) Then If Rs.Fields("Scheme").Value.ToString <> "" Then P_Tgt.set_TextMatrix(Rowno, 7, Rs.Fields("Scheme").Value) Else P_Tgt.set_TextMatrix(Rowno, 7, "") Else P_Tgt.set_TextMatrix(Rowno, 7, "")
                    If Not IsDBNull(Rs.Fields("TradeRate").Value) Then If Rs.Fields("TradeRate").Value.ToString <> "" Then P_Tgt.set_TextMatrix(Rowno, 8, Format(Val(Rs.Fields("TradeRate").Value.ToString), "########0.00")) Else P_Tgt.set_TextMatrix(Rowno, 8, 0) Else P_Tgt.set_TextMatrix(Rowno, 8, 0)
                    If Not IsDBNull(Rs.Fields("InstRate").Value) Then If Rs.Fields("InstRate").Value.ToString <> "" Then P_Tgt.set_TextMatrix(Rowno, 9, Format(Val(Rs.Fields("InstRate").Value.ToString), "########0.00")) Else P_Tgt.set_TextMatrix(Rowno, 9, 0) Else P_Tgt.set_TextMatrix(Rowno, 9, 0)

                    Rs.MoveNext()
                End While
            End If
            If Not Rs Is Nothing Then Rs.Close()
        End If
        ' FixedRows is set again whenever data rows exist, which keeps the header frozen after
        ' rows were added.
        If P_Tgt.Rows > 1 Then P_Tgt.FixedRows = 1

        Rowno = Nothing
        P_Qty = Nothing
        WQty = Nothing
        RemSqty = Nothing
        Packing1 = Nothing
        Packing2 = Nothing
        TotPack = Nothing
        SQty = Nothing
        i = Nothing

        Rs = Nothing
        F1 = Nothing

        Recs = Nothing
    End Function
    ''' <summary>
    ''' Checks whether the product being entered already has a pending row for the form's date and,
    ''' if so, can load that row's quantity, date and remarks into the form. The result is True to
    ''' continue editing and False when the user declines to modify the existing entry. P_Type 0
    ''' asks the user, and any other value loads without asking.
    ''' </summary>
    Public Function Sk_PrevTempOrder(ByRef P_PNo1 As Object, Optional ByRef P_Type As Integer = 0) As Boolean
        On Error Resume Next

        Dim F1 As String = String.Empty
        With Sk_FrmTempOrder
            ' With no product name there is nothing to look up, so the routine only returns True.
            If .Text2.Text.Trim <> "" Then
                Dim MyMsg As MsgBoxResult
                ' Quantity and remarks are cleared first so that, when no pending row exists, the
                ' form starts blank for a new entry.
                .Text3.Text = ""
                .Text4.Text = ""
                Sk_PrevTempOrder = True

                Dim rs As New ADODB.Recordset()

                Dim Rcount As Integer
                ' Uses the same text date match as Sk_AcceptTempOrder, so both routines find the
                ' same row for a given product and date.
                F1 = "Select * From OrderGenTemp Where Pno1 = (" & Val(P_PNo1) & ") And Format(Odate,'dd/MM/yyyy') = '" & .MaskEdBox1.Text & "' And Ordered = False"
                rs.Open(F1, G_Con, 3, -1)

                ' No matching row leaves the result True and the fields blank.
                Rcount = rs.RecordCount
                If Rcount > 0 Then
                    ' Callers pass a non-zero P_Type to skip the prompt and load the existing row
                    ' directly.
                    If P_Type = 0 Then
                        MyMsg = MsgBox("Already In Daily Wanting  !!!" & vbCr & "Modify ?", vbQuestion + vbYesNo)
                    Else
                        MyMsg = vbYes
                    End If
                    If MyMsg = vbYes Then
                        ' Only the first matching row is read.
                        .Text3.Text = Val(rs.Fields("Qty").Value.ToString)
                        ' The stored date is written back in two-digit day/month/year form, which
                        ' keeps a later save matching this same row through the text comparison.
                        If Not IsDBNull(rs.Fields("ODate").Value) Then If rs.Fields("ODate").Value.ToString <> "" Then .MaskEdBox1.Text = Format(CDate(rs.Fields("ODate").Value), "dd/MM/yyyy") Else .MaskEdBox1.Text = "" Else .MaskEdBox1.Text = ""
                        If Not IsDBNull(rs.Fields("Remarks").Value) Then If rs.Fields("Remarks").Value.ToString <> "" Then .Text4.Text = rs.Fields("Remarks").Value Else .Text4.Text = "" Else .Text4.Text = ""
                        ' Check2 is ticked whether the user answers Yes or No.
                        .Check2.Checked = True
                        Sk_PrevTempOrder = True
                    Else
                        .Check2.Checked = True
                        Sk_PrevTempOrder = False
                    End If
                End If
                ' Closed only in the branch that opened it.
                If Not rs Is Nothing Then rs.Close()
            Else
                ' Empty product name: the caller may proceed.
                Sk_PrevTempOrder = True
            End If
        End With

        F1 = Nothing
    End Function
    ''' <summary>
    ''' Returns the quantity of the product's pending row dated today, or leaves the result unset
    ''' (Nothing) when there is none.
    ''' </summary>
    Public Function Sk_PrevTempOrderQty(ByRef P_PNo1)
        On Error Resume Next
        Dim Rcount As Integer
        Dim F1 As String = String.Empty
        Dim rs As New ADODB.Recordset()
        ' Today's date is formatted the same way as the stored Odate before the text comparison.
        F1 = "Select * From OrderGenTemp Where Pno1 = (" & Val(P_PNo1) & ") And Format(Odate,'dd/MM/yyyy') = '" & Format(Today, "dd/MM/yyyy") & "' And Ordered = False"
        rs.Open(F1, G_Con, 3, -1)

        Rcount = rs.RecordCount
        ' Only the first matching row's quantity is returned.
        If Rcount > 0 Then
            Sk_PrevTempOrderQty = Val(rs.Fields("Qty").Value.ToString)
        End If

        If Not rs Is Nothing Then rs.Close()

        Rcount = Nothing
        rs = Nothing
        F1 = Nothing
    End Function
    ''' <summary>
    ''' Binds grid to a list of every product. Products with no pending order today carry an empty
    ''' order number column. Products with one carry its quantity as text in that column.
    ''' </summary>
    Private Sub asBindProduct(ByRef grid As AxMSHFlexGrid, ByVal Adod As Adodc)
        On Error Resume Next

        Dim sSql As String = String.Empty

        Dim PkField As String = String.Empty
        ' Builds the packing label from the two pack sizes; e.g. Pack1 10 and Pack2 15 give "10 X
        ' 15".
        PkField = "LTrim(RTrim(Str(a.Pack1))) +' X ' + LTrim(RTrim(Str(a.Pack2))) AS PACKING"

        ' The first SELECT takes products absent from today's unordered rows and the second takes
        ' those present, so each product falls in exactly one half of the UNION. Both halves
        ' return the same 17 columns in the same order. Dates use the Jet literal form
        ' #yyyy-MM-dd#.
        sSql = "SELECT a.Pno1,a.pname,a.Pno, '' as ordno," & PkField & ",b.pname as companyname,a.mfg,a.groupname, a.purchasetax as Ptax,a.saletax as Stax," & _
            "a.pack1, a.pack2,a.purchaserate, a.salerate, a.mrp,a.noofcase,a.Rack " & _
            "FROM product as a left join party as b " & _
            "on a.company =b.pcode " & _
            " where a.pno1 not in (select pno1 from ordergentemp " & _
            " where ordergentemp.odate=#" & Format(Today, "yyyy-MM-dd") & "# and ordergentemp.ordered =false)" & _
            " order by a.pname" & _
            " Union " & _
           " SELECT a.Pno1,a.pname,a.Pno, str(ordergentemp.qty) as ordno ," & PkField & ",b.pname as companyname,a.mfg,a.groupname, a.purchasetax as Ptax,a.saletax as Stax,a.pack1, a.pack2,a.purchaserate, a.salerate, a.mrp,a.noofcase,a.Rack " & _
            "FROM ((ordergentemp inner join product as a on ordergentemp.pno1=a.pno1)" & _
            " left join party as b on a.company =b.pcode )" & _
            " Where ordergentemp.odate = #" & Format(Today, "yyyy-MM-dd") & "#" & _
            " And ordergentemp.ordered = False" & _
            " order by a.pname "


        Dim rs1 As New ADODB.Recordset()
        ' The grid is bound only when the recordset reports rows; otherwise it keeps its previous
        ' contents.
        rs1.Open(sSql, G_Con, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockUnspecified)
        If rs1.RecordCount Then
            grid.Recordset = rs1
            grid.Refresh()
        End If

        If Not rs1 Is Nothing Then rs1.Close()

        sSql = Nothing
        PkField = Nothing

        rs1 = Nothing
    End Sub
    ''' <summary>
    ''' Sets up MSHFlexGrid2 as the multi-product order grid. It empties the grid, binds the product
    ''' list from asBindProduct, and titles the 17 bound columns. When data exists it adds a narrow
    ''' picture column at the left for row selection, then places the cursor on the first data row.
    ''' </summary>
    Public Sub SK_PrepareMultiProdTempOrdGrid()
        On Error Resume Next
        Dim i As Integer
        With Sk_FrmTempOrder
            ' i is still 0 here, so the grid is emptied of all rows before binding.
            .MSHFlexGrid2.Rows = i
            .MSHFlexGrid2.Cols = 17
            .MSHFlexGrid2.FixedCols = 0

            .MSHFlexGrid2.Row = 0
            .MSHFlexGrid2.Col = 0
            .MSHFlexGrid2.RowSel = .MSHFlexGrid2.Rows - 1
            .MSHFlexGrid2.ColSel = .MSHFlexGrid2.Cols - 1
            ' One row is restored so the grid has a row to work with before the recordset is
            ' bound.
            .MSHFlexGrid2.Rows = .MSHFlexGrid2.Rows + 1
            .MSHFlexGrid2.set_RowPosition(.MSHFlexGrid2.Rows - 1, 0)

            ' Binding replaces the grid's rows and columns with the recordset, so the titles below
            ' must be written after this call.
            asBindProduct(.MSHFlexGrid2, .Adodc1)

            ' Freezes the first row as the header after binding.
            .MSHFlexGrid2.FixedRows = 1

            .MSHFlexGrid2.Row = 1
            .MSHFlexGrid2.Col = 0
            ' The titles follow the column order of asBindProduct's SELECT: Pno1, pname, Pno,
            ' ordno, packing, company and so on through Rack.
            .MSHFlexGrid2.set_TextMatrix(0, 0, "NO")
            .MSHFlexGrid2.set_ColWidth(0, 1000)
            .MSHFlexGrid2.set_ColAlignment(0, 1)
            .MSHFlexGrid2.set_ColAlignmentFixed(0, 1)
            .MSHFlexGrid2.set_TextMatrix(0, 1, "PRODUCT NAME")
            .MSHFlexGrid2.set_ColWidth(1, 3000)
            .MSHFlexGrid2.set_ColAlignment(1, 1)
            .MSHFlexGrid2.set_ColAlignmentFixed(1, 1)
            .MSHFlexGrid2.set_TextMatrix(0, 2, "PNO")
            .MSHFlexGrid2.set_ColWidth(2, 1000)
            .MSHFlexGrid2.set_ColAlignment(2, 1)
            .MSHFlexGrid2.set_ColAlignmentFixed(2, 1)


            .MSHFlexGrid2.set_TextMatrix(0, 3, "ORD QTY")
            .MSHFlexGrid2.set_ColWidth(3, 1000)
            .MSHFlexGrid2.set_ColAlignment(3, 7)
            .MSHFlexGrid2.set_ColAlignmentFixed(3, 1)
            .MSHFlexGrid2.set_ColData(3, "120")


            .MSHFlexGrid2.set_TextMatrix(0, 4, "PACKING")
            .MSHFlexGrid2.set_ColWidth(4, 1000)
            .MSHFlexGrid2.set_ColAlignment(4, 7)
            .MSHFlexGrid2.set_ColAlignmentFixed(4, 1)

            .MSHFlexGrid2.set_TextMatrix(0, 5, "COMPANY")
            .MSHFlexGrid2.set_ColWidth(5, 3000)
            .MSHFlexGrid2.set_ColAlignment(5, 1)
            .MSHFlexGrid2.set_ColAlignmentFixed(5, 1)

            .MSHFlexGrid2.set_TextMatrix(0, 6, "MFG")
            .MSHFlexGrid2.set_ColWidth(6, 1500)
            .MSHFlexGrid2.set_ColAlignment(6, 1)
            .MSHFlexGrid2.set_ColAlignmentFixed(6, 1)

            .MSHFlexGrid2.set_TextMatrix(0, 7, "GROUP")
            .MSHFlexGrid2.set_ColWidth(7, 1500)
            .MSHFlexGrid2.set_ColAlignment(7, 1)
            .MSHFlexGrid2.set_ColAlignmentFixed(7, 1)

            .MSHFlexGrid2.set_TextMatrix(0, 8, "P.TAX")
            .MSHFlexGrid2.set_ColWidth(8, 1500)
            .MSHFlexGrid2.set_ColAlignment(8, 1)
            .MSHFlexGrid2.set_ColAlignmentFixed(8, 1)

            .MSHFlexGrid2.set_TextMatrix(0, 9, "S.TAX")
            ' A width of 1 twip keeps a column present for lookups while making it practically
            ' invisible; the tax, pack and rate columns use this.
            .MSHFlexGrid2.set_ColWidth(9, 1)
            .MSHFlexGrid2.set_ColAlignment(9, 1)
            .MSHFlexGrid2.set_ColAlignmentFixed(9, 1)

            .MSHFlexGrid2.set_TextMatrix(0, 10, "PK1")
            .MSHFlexGrid2.set_ColWidth(10, 1)
            .MSHFlexGrid2.set_ColAlignment(10, 1)
            .MSHFlexGrid2.set_ColAlignmentFixed(10, 1)

            .MSHFlexGrid2.set_TextMatrix(0, 11, "PK2")
            .MSHFlexGrid2.set_ColWidth(11, 1)
            .MSHFlexGrid2.set_ColAlignment(11, 1)
            .MSHFlexGrid2.set_ColAlignmentFixed(11, 1)

            .MSHFlexGrid2.set_TextMatrix(0, 12, "PRATE")
            .MSHFlexGrid2.set_ColWidth(12, 1)
            .MSHFlexGrid2.set_ColAlignment(12, 1)
            .MSHFlexGrid2.set_ColAlignmentFixed(12, 1)

            .MSHFlexGrid2.set_TextMatrix(0, 13, "SRATE")
            .MSHFlexGrid2.set_ColWidth(13, 1)
            .MSHFlexGrid2.set_ColAlignment(13, 1)
            .MSHFlexGrid2.set_ColAlignmentFixed(13, 1)

            .MSHFlexGrid2.set_TextMatrix(0, 14, "MRP")
            .MSHFlexGrid2.set_ColWidth(14, 1000)
            .MSHFlexGrid2.set_ColAlignment(14, 1)
            .MSHFlexGrid2.set_ColAlignmentFixed(14, 1)

            .MSHFlexGrid2.set_TextMatrix(0, 15, "CASES")
            .MSHFlexGrid2.set_ColWidth(15, 2000)
            .MSHFlexGrid2.set_ColAlignment(15, 1)
            .MSHFlexGrid2.set_ColAlignmentFixed(15, 1)

            .MSHFlexGrid2.set_TextMatrix(0, 16, "RACK")
            .MSHFlexGrid2.set_ColWidth(16, 3000)
            .MSHFlexGrid2.set_ColAlignment(16, 1)
            .MSHFlexGrid2.set_ColAlignmentFixed(16, 1)

            ' Only a grid with data rows gets the selection column, because the picture is filled
            ' over the range of rows 1 to Rows - 1.
            If .MSHFlexGrid2.Rows > 1 Then
                ' Two columns are added. The last one is moved to position 0 to become the marker
                ' column, and the other stays at the far right with a 1-twip width.
                .MSHFlexGrid2.Cols = .MSHFlexGrid2.Cols + 2
                .MSHFlexGrid2.set_ColPosition(.MSHFlexGrid2.Cols - 1, 0)
                .MSHFlexGrid2.FixedRows = 1
                ' FillStyle 1 makes the CellPicture and CellBackColor assignments below apply to
                ' the whole selected block, rows 1 to last in column 0, instead of just one cell.
                .MSHFlexGrid2.FillStyle = 1
                .MSHFlexGrid2.Row = 1
                .MSHFlexGrid2.Col = 0
                .MSHFlexGrid2.RowSel = .MSHFlexGrid2.Rows - 1
                .MSHFlexGrid2.ColSel = 0
                ' Image1 marks a row as not selected; SK_TempOrdProdSel swaps it for Image2 when a
                ' row is picked.
                .MSHFlexGrid2.CellPicture = .Image1.Image
                .MSHFlexGrid2.CellPictureAlignment = 4
                .MSHFlexGrid2.CellBackColor = .MSHFlexGrid2.BackColorFixed
                .MSHFlexGrid2.set_ColWidth(.MSHFlexGrid2.Cols - 1, 1)
                ' The marker column is narrowed and made fixed so it stays visible while scrolling
                ' sideways.
                .MSHFlexGrid2.set_ColWidth(0, 300)
                .MSHFlexGrid2.FixedCols = 1
            End If

            ' Starts the cursor on the first data row at column 2.
            .MSHFlexGrid2.Col = 2
            .MSHFlexGrid2.Row = 1
            .MSHFlexGrid2.Focus()
        End With

        i = Nothing

    End Sub
    ''' <summary>
    ''' Handles the selection keys on a product grid. Space toggles the current row, and F3 toggles
    ''' every data row at once. A row counts as selected when column 15 holds 1; column 0 then shows
    ''' Image2 on red, and otherwise Image1 on the fixed colour.
    ''' </summary>
    Public Function SK_TempOrdProdSel(ByRef P_Frm As Object, ByRef KeyCode As Object, ByRef P_Tgt As AxMSHFlexGrid)
        On Error Resume Next

        Dim i As Integer
        Dim c As Integer
        ' The cursor position is saved so it can be restored after the F3 branch moves Row and Col
        ' around.
        i = P_Tgt.Row
        c = P_Tgt.Col
        Select Case KeyCode
            ' Space flips only the current row. The flag in column 15 is read with Val, so a blank
            ' cell counts as unselected and the row becomes selected.
            Case System.Windows.Forms.Keys.Space
                If Val(P_Tgt.get_TextMatrix(i, 15)) = 0 Then
                    P_Tgt.Col = 0
                    P_Tgt.CellPicture = P_Frm.Image2.Image
                    P_Tgt.CellBackColor = System.Drawing.Color.Red
                    P_Tgt.set_TextMatrix(i, 15, 1)
                Else
                    P_Tgt.Col = 0
                    P_Tgt.CellPicture = P_Frm.Image1.Image
                    P_Tgt.CellBackColor = P_Tgt.BackColorFixed
                    P_Tgt.set_TextMatrix(i, 15, 0)
                End If
            ' F3 uses ColData of column 0 as the remembered all-selected state: 0 selects every
            ' row and stores 1, and 1 clears every row and stores 0.
            Case System.Windows.Forms.Keys.F3

                i = P_Tgt.Row
                c = P_Tgt.Col
                If P_Tgt.get_ColData(0) = 0 Then
                    ' With FillStyle 1, setting Text or CellPicture once fills the whole selected
                    ' block, here rows 1 to last in column 15 and then in column 0.
                    P_Tgt.FillStyle = 1
                    P_Tgt.set_ColData(0, 1)
                    P_Tgt.Row = 1
                    P_Tgt.Col = 15
                    P_Tgt.RowSel = P_Tgt.Rows - 1
                    P_Tgt.ColSel = 15
                    P_Tgt.Text = "1"

                    P_Tgt.Row = 1
                    P_Tgt.Col = 0
                    P_Tgt.RowSel = P_Tgt.Rows - 1
                    P_Tgt.ColSel = 0
                    P_Tgt.CellPicture = P_Frm.Image2.Picture
                    P_Tgt.CellPictureAlignment = 4

                    P_Tgt.CellBackColor = System.Drawing.Color.Red
                    ' FillStyle is returned to 0 so later single-cell assignments elsewhere affect
                    ' one cell only.
                    P_Tgt.FillStyle = 0
                Else
                    P_Tgt.FillStyle = 1
                    P_Tgt.set_ColData(0, 0)

                    P_Tgt.Row = 1
                    P_Tgt.Col = 15
                    P_Tgt.RowSel = P_Tgt.Rows - 1
                    P_Tgt.ColSel = 15
                    P_Tgt.Text = "0"
                    P_Tgt.Row = 1
                    P_Tgt.Col = 0
                    P_Tgt.RowSel = P_Tgt.Rows - 1
                    P_Tgt.ColSel = 0
                    P_Tgt.CellPicture = P_Frm.Image1.Picture
                    P_Tgt.CellPictureAlignment = 4

                    P_Tgt.CellBackColor = P_Tgt.BackColorFixed

                    P_Tgt.FillStyle = 0
                End If

        End Select
        ' Restores the cell that was current before the key was handled and gives the grid focus
        ' back.
        P_Tgt.Row = i
        P_Tgt.Col = c
        P_Tgt.Focus()
        c = Nothing
        i = Nothing
    End Function
    ''' <summary>
    ''' Saves P_Qty as today's pending quantity for product P_Pno. It updates that product's
    ''' unordered row dated today, or adds one when none exists.
    ''' </summary>
    Public Sub Sk_AcceptMultiProdTempOrder(ByRef P_Pno, ByRef P_Qty)
        On Error Resume Next

        Dim Rs As New ADODB.Recordset()
        Dim Rno As Integer
        Dim Sq1 As String = String.Empty

        ' The same text date match as Sk_PrevTempOrderQty, so both routines see the same row for
        ' today.
        Sq1 = "Select * From OrderGenTemp Where Pno1 = (" & Val(P_Pno) & ") And Format(Odate,'dd/MM/yyyy') = '" & Format(Today, "dd/MM/yyyy") & "' And Ordered = False"
        Rs.Open(Sq1, G_Con, 3, 2)
        Rno = Rs.RecordCount

        ' As in Sk_AcceptTempOrder, a new row gets its product number, and an existing row is
        ' edited in place.
        If Rno = 0 Then
            Rs.AddNew()
        End If
        If Rno = 0 Then
            Rs.Fields("Pno1").Value = Val(P_Pno)
        End If
        ' Replaces the quantity; e.g. a stored 6 becomes 2 when P_Qty is 2.
        Rs.Fields("Qty").Value = Val(P_Qty)
        ' Odate is written as day/month/year text, leaving the conversion to the date column to
        ' the database.
        Rs.Fields("ODate").Value = Format(Today, "dd/MM/yyyy")
        ' A new record is committed with Update and an edited one with UpdateBatch.
        If Rno = 0 Then
            Rs.Update()
        Else
            Rs.UpdateBatch()
        End If
        If Rno = 0 Then
            Rs.Update()
        Else
            Rs.UpdateBatch()
        End If
        If Not Rs Is Nothing Then Rs.Close()

        Rno = Nothing

        Rs = Nothing
    End Sub
    ''' <summary>
    ''' After a Yes from the user, deletes the product's unordered row dated today. Returns True
    ''' only when a row existed and was removed; a No or a missing row both give False.
    ''' </summary>
    Public Function Sk_DeleteMultiProdTempOrder(ByRef P_Pno) As Boolean
        On Error Resume Next
        Dim Rcount As Integer
        Dim AnsMsg As MsgBoxResult
        Dim Sq2 As String = String.Empty
        Sk_DeleteMultiProdTempOrder = False
        ' The result was set to False first, so a No answer returns False with nothing touched.
        AnsMsg = MsgBox("Delete ???" & vbCr & "Are You Sure ?", vbYesNo + vbQuestion)
        If AnsMsg = vbYes Then
            Dim Rs As New ADODB.Recordset()
            Sq2 = "Select * From OrderGenTemp Where Pno1 = (" & Val(P_Pno) & ") And Format(Odate,'dd/MM/yyyy') = '" & Format(Today, "dd/MM/yyyy") & "' And Ordered = False"
            ' Pessimistic lock type 2 on a static cursor lets the found record be deleted through
            ' the recordset.
            Rs.Open(Sq2, G_Con, 3, 2)
            Rcount = Rs.RecordCount
            If Rcount > 0 Then
                ' Delete removes the current record, which is the first matching row.
                Rs.Delete()
                Sk_DeleteMultiProdTempOrder = True
            End If
            If Not Rs Is Nothing Then Rs.Close()
            Rs = Nothing
        End If

        Rcount = Nothing
        AnsMsg = Nothing
        Sq2 = Nothing
    End Function
    ''' <summary>
    ''' Builds a text summary of product P_Pno for the order form and returns it. The text covers
    ''' getup, minimum, maximum, packing and unit, the first ten characters of the company name,
    ''' rack, joined compositions and a last purchase order date label. It also writes a current
    ''' quantity text to Label6. P_Type above 0 shows the summed quantity with two decimals; 0 shows
    ''' it as a whole number.
    ''' </summary>
    Public Function SK_TempOrdProductSummary(ByRef P_Pno As Object, Optional ByRef P_Type As Integer = 0)

        On Error Resume Next

        Dim Str1 As String = String.Empty
        Dim Str2 As String = String.Empty
        Dim P_Qty As Double, WQty1 As Double, RQty As Double, RemSqty As Double
        Dim Packing As Boolean

        Dim StrQty As Object

        Dim S1 As String = String.Empty
        Dim S2 As String = String.Empty
        Dim S3 As String = String.Empty
        Dim S4 As String = String.Empty
        Dim S5 As String = String.Empty
        Dim S6 As String = String.Empty
        Dim S7 As String = String.Empty
        Dim S10 As String = String.Empty


        Dim S12 As String = String.Empty
        Dim S13 As String = String.Empty
        Dim S14 As String = String.Empty
        Dim S15 As String = String.Empty
        Dim S17 As String = String.Empty

        Dim rs1 As ADODB.Recordset
        Dim COK As String = String.Empty
        Dim QtyKQuery As String = String.Empty

        With Sk_FrmTempOrder

            rs1 = New ADODB.Recordset
            ' Both queries join the same tables and keep only the first group by latest company
            ' order date. They differ only in the name given to the summed quantity: Qty for
            ' P_Type above 0, Qty1 otherwise.
            If Val(P_Type) > 0 Then
                ' LEFT JOINs keep the product even when it has no stock, company, composition,
                ' order or unit rows; those fields then come back NULL.
                COK = "SELECT TOP 1 companyorder.date as Sdate,Product.Rack As Rack,Product.Getup As Getup,Product.Pack1 As Pack1,Product.Pack2 As Pack2, party.pname As Company, product.groupname As groupname, product.Pno As Pno, " & _
                              "Sum(stock.quantity) As Qty, " & _
                              " [Comp].Compname As Composition,Unit.unitname As Unit,Product.minimum As Pmin,Product.maximum As Pmax " & _
                              " FROM ((((product LEFT JOIN stock ON product.Pno1 = stock.pno1) LEFT JOIN party ON product.company = party.pcode) " & _
                              " LEFT JOIN (ProdCompdetail LEFT JOIN [Comp] ON ProdCompdetail.Compno = [Comp].Compno) ON product.Pno1 = ProdCompdetail.Pno)" & _
                              " LEFT JOIN(companyorderdetail LEFT JOIN [companyorder] ON companyorderdetail.sno = [companyorder].sno) ON product.Pno1 = companyorderdetail.Pno1) " & _
                              " Left JOIN Unit On Product.Unit = Unit.Unitno" & _
                              " Where Product.Pno1 = (" & Val(P_Pno) & ") " & _
                              " GROUP BY Product.Rack,Product.Getup,Unit.Unitname,product.pack1, product.pack2, party.pname, product.groupname, product.Pno, [Comp].Compname,Product.minimum,Product.maximum,Companyorder.date ORDER BY companyorder.date desc"
                rs1.Open(COK, G_Con, 3, -1)

            Else
                QtyKQuery = "SELECT TOP 1 companyorder.date as Sdate,Product.Rack As Rack,Product.Getup As Getup,Product.Pack1 As Pack1,Product.Pack2 As Pack2, party.pname As Company, product.groupname As groupname, product.Pno As Pno, " & _
                          "Sum(Stock.Quantity) As Qty1, " & _
                          " [Comp].Compname As Composition,Unit.unitname As Unit,Product.minimum As Pmin,Product.maximum As Pmax" & _
                          " FROM ((((product LEFT JOIN stock ON product.Pno1 = stock.pno1) " & _
                          " LEFT JOIN party ON product.company = party.pcode) LEFT JOIN(ProdCompdetail LEFT JOIN [Comp] ON ProdCompdetail.Compno = [Comp].Compno) ON product.Pno1 = ProdCompdetail.Pno) " & _
                          " LEFT JOIN(companyorderdetail LEFT JOIN [companyorder] ON companyorderdetail.sno = [companyorder].sno) ON product.Pno1 = companyorderdetail.Pno1) " & _
                          " Left JOIN Unit On Product.Unit = Unit.Unitno" & _
                          " Where Product.Pno1 = (" & Val(P_Pno) & ")  " & _
                          " GROUP BY Product.Rack,Product.Getup,Unit.Unitname,product.pack1, product.pack2, party.pname, product.groupname, product.Pno, [Comp].Compname,Product.minimum,Product.maximum,Companyorder.date ORDER BY companyorder.date desc"
                rs1.Open(QtyKQuery, G_Con, 3, -1)
            End If
            ' The count goes through a string before the numeric test; zero rows skip all field
            ' reading, and the summary is built from the empty labels.
            Str2 = CStr(rs1.RecordCount)
            If CDbl(Str2) > 0 Then
                ' Pack1 and Pack2 are kept as text so they can be placed directly into the
                ' "Packing:" label.
                If Not IsDBNull(rs1.Fields("Pack1").Value) Then If rs1.Fields("Pack1").Value.ToString <> "" Then S15 = rs1.Fields("Pack1").Value Else S15 = "" Else S15 = ""
                If Not IsDBNull(rs1.Fields("Pack2").Value) Then If rs1.Fields("Pack2").Value.ToString <> "" Then S10 = rs1.Fields("Pack2").Value Else S10 = "" Else S10 = ""
                If Not IsDBNull(rs1.Fields("Getup").Value) Then If rs1.Fields("Getup").Value.ToString <> "" Then S7 = rs1.Fields("Getup").Value Else S7 = "" Else S7 = ""
                ' Each label keeps its caption even when the value is missing, e.g. "Rack: " with
                ' nothing after it.
                If Not IsDBNull(rs1.Fields("Rack").Value) Then If rs1.Fields("Rack").Value.ToString <> "" Then S6 = "Rack: " & rs1.Fields("Rack").Value Else S6 = "Rack: " Else S6 = "Rack: "

                ' Min and Max follow the same NULL-safe pattern, comparing against Val("") (0)
                ' instead of an empty string.
                If Not IsDBNull(rs1.Fields("Pmin").Value) Then If rs1.Fields("Pmin").Value.ToString <> Val("") Then S3 = "Min: " & rs1.Fields("Pmin").Value Else S3 = "Min: " Else S3 = "Min: "

                If Not IsDBNull(rs1.Fields("Pmax").Value) Then If rs1.Fields("Pmax").Value <> Val("") Then S5 = "Max: " & rs1.Fields("Pmax").Value Else S5 = "Max: " Else S5 = "Max: "

                If Not IsDBNull(rs1.Fields("Unit").Value) Then If rs1.Fields("Unit").Value.ToString <> "" Then S14 = rs1.Fields("Unit").Value Else S14 = "" Else S14 = ""
                If Not IsDBNull(rs1.Fields("Sdate").Value) Then
                    If rs1.Fields("Sdate").Value.ToString <> "" Then S13 = "Last Purchase Order Dt: " & rs1.Fields("Sdate").Value Else S13 = "Last Purchase Order Dt: "
                    S13 = "Last Purchase Order Dt: "
                End If
                ' Packing text such as "Packing:10X15 Strip" combines Pack1, Pack2 and the unit
                ' name; the unit name is only an illustration.
                S12 = "Packing:" & S15 & "X" & S10 & " " & S14

                ' Left keeps at most ten characters of the company name to save space in the
                ' summary line.
                If Not IsDBNull(rs1.Fields("company").Value) Then If rs1.Fields("company").Value.ToString <> "" Then S1 = "Company: " & Left(rs1.Fields("Company").Value, 10) Else S1 = "Company: " Else S1 = "Company: "
                If Not IsDBNull(rs1.Fields("groupname").Value) Then If rs1.Fields("groupname").Value.ToString <> "" Then S2 = "Group: " & rs1.Fields("groupname").Value Else S2 = "Group: " Else S2 = "Group: "
                ' The P_Type branch must match the query that was opened, because only that query
                ' returns the Qty or Qty1 name read here.
                If Val(P_Type) > 0 Then
                    ' A NULL or empty sum is shown as "Cur.Qty : 0.00", with a space before the
                    ' colon.
                    If Not IsDBNull(rs1.Fields("Qty").Value) Then If rs1.Fields("Qty").Value.ToString <> "" Then StrQty = "Cur.Qty: " & Format(rs1.Fields("Qty").Value, "########0.00") Else StrQty = "Cur.Qty : 0.00" Else StrQty = "Cur.Qty : 0.00"
                Else
                    ' The summed quantity is read through Val, so NULL or non-numeric values
                    ' become 0.
                    If Not IsDBNull(rs1.Fields("Qty1").Value) Then If rs1.Fields("Qty1").Value.ToString <> Val("") Then WQty1 = Val(rs1.Fields("Qty1").Value.ToString) Else WQty1 = 0 Else WQty1 = 0
                    Packing = Val(S15) * Val(S10)

                    If Val(RemSqty) >= Val(Packing) Then
                        If Val(Packing) > 0 Then
                            RQty = Val(RemSqty) / Val(Packing)
                            RQty = Fix(Val(RQty))
                            WQty1 = Val(WQty1) + Val(RQty)
                            RemSqty = Val(RemSqty) Mod Val(Packing)
                            RemSqty = Fix(Val(RemSqty))
                        End If

                    End If
                    WQty1 = Format(Val(WQty1), "########0;{########0}")
                    RemSqty = Format(Val(RemSqty), "########0;{########0}")
                    ' A positive remainder is shown after a dash, e.g. "5-3"; otherwise only the
                    ' whole figure is shown.
                    If Val(RemSqty) > 0 Then
                        P_Qty = Val(WQty1) & "-" & Val(RemSqty)
                    Else
                        P_Qty = Val(WQty1)
                    End If
                    StrQty = "Cur.Qty: " & P_Qty

                End If
                If Not IsDBNull(rs1.Fields("Pno").Value) Then If rs1.Fields("Pno").Value.ToString <> "" Then S17 = "P.No.: " & rs1.Fields("Pno").Value Else S17 = "P.No.: " Else S17 = "P.No.: "
                ' Walks the remaining rows and joins every non-empty composition name with " + ",
                ' e.g. "A + B"; NULL and empty names are skipped.
                Do While Not rs1.EOF
                    If Not IsDBNull(rs1.Fields("Composition").Value) Then
                        If rs1.Fields("Composition").Value.ToString <> "" Then
                            If Str1 = "" Then
                                Str1 = rs1.Fields("Composition").Value
                            Else
                                Str1 = Str1 & " + " & rs1.Fields("Composition").Value
                            End If
                        End If
                    End If
                    rs1.MoveNext()
                Loop
                ' The composition line is added only when at least one name was found.
                If Str1 <> "" Then S4 = "Composition : " & Str1

            End If
            If Not rs1 Is Nothing Then rs1.Close()
            ' Label6 shows the quantity text built above, or nothing when the product query
            ' returned no row.
            .Label6.Text = StrQty
            ' With a getup, the text has three lines: getup, min and max first, then packing,
            ' company and rack, then compositions. Without one, min and max move onto the packing
            ' line. The last-purchase label follows on its own line in both forms.
            If S7 <> "" Then
                SK_TempOrdProductSummary = S7 & " " & S3 & " " & S5 & vbCrLf & S12 & " " & S1 & " " & S6 & vbCrLf & S4 & vbCrLf & S13
            Else
                SK_TempOrdProductSummary = S3 & " " & S5 & " " & S12 & " " & S1 & " " & S6 & vbCrLf & S4 & vbCrLf & S13
            End If
        End With


        S4 = Nothing
        Str1 = Nothing
        S17 = Nothing
        P_Qty = Nothing
        RQty = Nothing
        RemSqty = Nothing
        Packing = Nothing
        WQty1 = Nothing
        StrQty = Nothing
        S2 = Nothing
        S1 = Nothing
        S12 = Nothing
        S13 = Nothing
        S14 = Nothing
        S5 = Nothing
        S3 = Nothing
        S6 = Nothing
        S7 = Nothing
        S10 = Nothing
        S15 = Nothing
        Str2 = Nothing
        rs1 = Nothing
        COK = Nothing
        QtyKQuery = Nothing

    End Function
    ''' <summary>
    ''' Positions a lookup form next to the text box P_Nbox and fills its grid from the query P_Sql
    ''' on P_Con. It applies comma-separated headings, widths and alignments, scrolls so the focus
    ''' column is in view, and shows the form as a dialog. On return it copies the form's Text1 into
    ''' P_Nbox.
    ''' </summary>
    Public Function Sk_PrevTempOrderSelectionWindow(ByRef P_Nbox As System.Windows.Forms.Control, ByRef P_Sql As Object, ByRef P_Con As ADODB.Connection, ByRef P_Sbox As System.Windows.Forms.Control, Optional ByRef P_Colheading As String = "", Optional ByRef P_ColWidth As String = "", Optional ByRef P_ColAlignment As String = "", Optional ByRef P_FocusCol As Integer = 0, Optional ByRef P_ReturnCol As Integer = 0, Optional ByRef P_MasterForm As System.Windows.Forms.Form = Nothing, Optional ByRef P_Header As String = "")

        On Error Resume Next

        Dim arrCaption() As String

        Dim arrWidth() As String
        Dim arrAlign() As String
        Dim I As Integer
        Dim WWidth, WLeft, WBottom, WRight, WEndX, WEndY, mFrmMaster As Object
        Dim mFrm, mFrmL As Object
        Dim Rs As New ADODB.Recordset()

        Dim r As PmsUtl.RECT
        mFrmL = mFrm
        mFrmMaster = P_MasterForm
        mFrmL.Label10.Caption = P_Header
        mFrm.Text1.Text = ""
        mFrm.Text2.Text = ""
        ' The lookup form receives the box's current text and keeps the SQL in the grid's Tag.
        mFrm.Label1.Caption = P_Nbox.Text
        mFrm.MSHFlexGrid1.Tag = P_Sql

        ' Reads the box's window rectangle and turns each edge from pixels into twips, the unit
        ' the form's Top, Left, Width and Height are compared with below.
        PmsUtl.GetWindowRect(P_Nbox.Handle.ToInt32, r)
        WLeft = r.Top * Microsoft.VisualBasic.Compatibility.VB6.TwipsPerPixelY()
        WBottom = r.Left * Microsoft.VisualBasic.Compatibility.VB6.TwipsPerPixelX()
        WRight = r.bottom * Microsoft.VisualBasic.Compatibility.VB6.TwipsPerPixelX()
        WWidth = r.Right * Microsoft.VisualBasic.Compatibility.VB6.TwipsPerPixelX()

        ' The far corner the form would reach if placed at the box.
        WEndX = mFrm.Width + WBottom
        WEndY = mFrm.Height + WLeft
        ' If the form would run past the right edge of the primary screen, it is moved left so
        ' that its right edge lines up with the box's right edge.
        If WEndX > Microsoft.VisualBasic.Compatibility.VB6.PixelsToTwipsX(Screen.PrimaryScreen.Bounds.Width) Then
            WBottom = WWidth - mFrm.Width
        End If
        ' If it would run past the bottom of the screen, it is moved up so that its bottom lines
        ' up with the box's bottom edge.
        If WEndY > Microsoft.VisualBasic.Compatibility.VB6.PixelsToTwipsY(Screen.PrimaryScreen.Bounds.Height) Then
            WLeft = WRight - mFrm.Height
        End If

        mFrm.Top = WLeft
        mFrm.Left = WBottom

        ' Two rows and seven columns are a starting layout; binding a recordset below replaces it
        ' with the query's shape.
        mFrmL.MSHFlexGrid1.rows = 2
        mFrmL.MSHFlexGrid1.cols = 7
        mFrmL.MSHFlexGrid1.FixedRows = 1

        ' The grid is bound only when the query returns at least one row; otherwise it keeps the
        ' starting layout.
        Rs.Open(P_Sql, P_Con, 2, -1)
        If Not Rs.EOF Then
            mFrmL.MSHFlexGrid1.Recordset = Rs
        End If
        If Not Rs Is Nothing Then Rs.Close()


        ' Every column first gets a 1200-twip width and left-centre header alignment, so columns
        ' not named in the lists below still look consistent.
        For I = 0 To mFrmL.MSHFlexGrid1.cols - 1
            mFrmL.MSHFlexGrid1.ColWidth(I) = 1200
            mFrmL.MSHFlexGrid1.ColAlignmentFixed(I) = 1
        Next


        ' Each list is split on commas and applied by position; e.g. P_ColWidth "1000,3000" sets
        ' column 0 to 1000 twips and column 1 to 3000.
        If P_Colheading.Trim <> "" Then arrCaption = Split(P_Colheading, ",")
        If P_ColWidth.Trim <> "" Then arrWidth = Split(P_ColWidth, ",")
        If P_ColAlignment.Trim <> "" Then arrAlign = Split(P_ColAlignment, ",")
        ' Headings are written into row 0, one list item per column from column 0 upward.
        For I = LBound(arrCaption) To UBound(arrCaption)
            mFrmL.MSHFlexGrid1.TextMatrix(0, I) = arrCaption(I)
        Next

        For I = LBound(arrWidth) To UBound(arrWidth)
            mFrmL.MSHFlexGrid1.ColWidth(I) = arrWidth(I)
        Next
        For I = LBound(arrAlign) To UBound(arrAlign)
            mFrmL.MSHFlexGrid1.ColAlignment(I) = arrAlign(I)
        Next
        ' P_FocusCol becomes the active column, and P_ReturnCol is passed to the form through
        ' Label9's caption.
        mFrmL.MSHFlexGrid1.Col = P_FocusCol
        ' The return column index is handed to the lookup form as a caption string.
        mFrmL.Label9.Caption = P_ReturnCol
        mFrmL.MSHFlexGrid1.LeftCol = 0


        ' When a column follows the focus column, the grid scrolls right until that next column is
        ' visible too. It stops early once the leftmost column reaches the focus column, so the
        ' focus column itself never scrolls out of view.
        If (P_FocusCol < (mFrmL.MSHFlexGrid1.cols - 1)) Then
            If mFrmL.MSHFlexGrid1.ColIsVisible(P_FocusCol + 1) = False Then
                Do Until mFrmL.MSHFlexGrid1.ColIsVisible(P_FocusCol + 1) = True
                    mFrmL.MSHFlexGrid1.LeftCol = mFrmL.MSHFlexGrid1.LeftCol + 1
                    If mFrmL.MSHFlexGrid1.LeftCol = P_FocusCol Then Exit Do
                Loop
            End If
        Else
            ' For the last column only that column's own visibility is checked; if hidden, it
            ' becomes the leftmost visible column.
            If mFrmL.MSHFlexGrid1.ColIsVisible(P_FocusCol) = False Then
                mFrmL.MSHFlexGrid1.LeftCol = P_FocusCol
            End If
        End If

        ' Runs the shared grid text reset with the text taken from the box.
        PmsUtl.SK_Resetgridtext(mFrm.MSHFlexGrid1, mFrm.Label1.Caption)
        ' Label8 shows the number of data rows, i.e. the grid rows less the header.
        mFrmL.Label8.Caption = mFrmL.MSHFlexGrid1.rows - 1
        ' The dialog is modal, so the lines below run only after the user closes it.
        mFrmL.sHOWdIALOG()

        ' Whatever the lookup form left in Text1 becomes the box's new text.
        P_Nbox.Text = mFrmL.Text1.Text

        ' When the form's Text2 is zero or blank, focus moves on to P_Sbox.
        If Val(mFrmL.Text2.Text) = 0 Then P_Sbox.Focus()
        mFrm.Close()
        mFrmL = Nothing
        arrCaption = Nothing
        arrWidth = Nothing
        arrAlign = Nothing
        I = Nothing
        WEndY = Nothing
        WEndX = Nothing
        WWidth = Nothing
        WLeft = Nothing
        WBottom = Nothing
        WRight = Nothing

        Rs = Nothing

        r = Nothing
    End Function
    ''' <summary>
    ''' After a Yes from the user, deletes one OrderGenTemp row by its serial number, whatever its
    ''' date or ordered flag. Returns True only when such a row existed.
    ''' </summary>
    Public Function Sk_DeleteSelectedTempOrder(ByRef P_Sno) As Boolean
        On Error Resume Next
        Dim Rcount As Integer
        Dim AnsMsg As MsgBoxResult
        Dim Sq1 As String = String.Empty
        Sk_DeleteSelectedTempOrder = False
        AnsMsg = MsgBox("Delete ???" & vbCr & "Are You Sure ?", vbYesNo + vbQuestion)
        If AnsMsg = vbYes Then
            Dim Rs As New ADODB.Recordset()
            ' Sno picks a single row, so unlike the product-based deletes this one can also remove
            ' rows already marked ordered or from other days.
            Sq1 = "Select * From OrderGenTemp Where Sno = (" & Val(P_Sno) & ")"
            Rs.Open(Sq1, G_Con, 3, 2)
            Rcount = Rs.RecordCount
            ' The result stays False when the serial number matches nothing.
            If Rcount > 0 Then
                Rs.Delete()
                Sk_DeleteSelectedTempOrder = True
            End If
            If Not Rs Is Nothing Then Rs.Close()
            Rs = Nothing

        End If

        Rcount = Nothing
        AnsMsg = Nothing

        Sq1 = Nothing
    End Function
    ''' <summary>
    ''' Opens the edit overlay on the order grid. When the current column is 1 to 4, it remembers
    ''' that column in P_Nbox.Tag and moves the cursor to column 4. It then sizes and places the
    ''' P_Container panel and its P_Nbox text box over that cell and loads the cell's text for
    ''' editing.
    ''' </summary>
    Public Function SK_SetcursorForTempOrdGrid(ByRef P_Tgt As AxMSHFlexGrid, ByRef P_Nbox As System.Windows.Forms.TextBox, ByRef P_Container As System.Windows.Forms.Panel)
        On Error Resume Next

        Dim i As Integer
        Dim j As Integer
        Dim c As Integer
        Dim r As Integer
        ' A grid with only its header row has no cell to edit.
        If P_Tgt.Rows <= 1 Then Exit Function
        ' Columns other than 1 to 4 leave the overlay hidden.
        If P_Tgt.Col <> 4 And P_Tgt.Col <> 2 And P_Tgt.Col <> 3 And P_Tgt.Col <> 1 Then
            Exit Function
        ElseIf P_Tgt.Col = 4 Or P_Tgt.Col = 2 Or P_Tgt.Col = 3 Or P_Tgt.Col = 1 Then
            ' The column that was clicked is stored in the box's Tag before the cursor is forced
            ' to column 4, so callers can still tell which column was chosen.
            P_Nbox.Tag = P_Tgt.Col
            ' Editing always happens in column 4, whichever of columns 1 to 4 was clicked.
            P_Tgt.Col = 4
            P_Nbox.BackColor = System.Drawing.ColorTranslator.FromOle(&HC0E0FF)
            P_Container.BackColor = System.Drawing.ColorTranslator.FromOle(&HC0E0FF)
            P_Nbox.TextAlign = HorizontalAlignment.Right
        End If

        ' The cell being edited: row unchanged, column 4.
        c = P_Tgt.Col
        r = P_Tgt.Row


        If P_Container.Visible = True Then P_Tgt.set_TextMatrix(j, i, P_Nbox.Text)

        j = r
        i = c
        P_Tgt.Row = j
        P_Tgt.Col = i
        P_Nbox.Text = P_Tgt.get_TextMatrix(j, i)

        ' The cell's twip geometry is converted to pixels for the panel. The panel sits 90 twips
        ' lower and 20 twips further right than the cell's top-left corner.
        P_Container.Width = Microsoft.VisualBasic.Compatibility.VB6.TwipsToPixelsX(P_Tgt.CellWidth)
        P_Container.Top = Microsoft.VisualBasic.Compatibility.VB6.TwipsToPixelsY(P_Tgt.CellTop + 90)
        P_Container.Left = Microsoft.VisualBasic.Compatibility.VB6.TwipsToPixelsX(P_Tgt.CellLeft + 20)
        P_Container.Height = Microsoft.VisualBasic.Compatibility.VB6.TwipsToPixelsY(P_Tgt.CellHeight)
        ' The text box fills the panel less 80 twips of width and 40 of height, converted through
        ' twips and back to pixels.
        P_Nbox.SetBounds(0, 0, Microsoft.VisualBasic.Compatibility.VB6.TwipsToPixelsX(Microsoft.VisualBasic.Compatibility.VB6.PixelsToTwipsX(P_Container.Width) - 80), Microsoft.VisualBasic.Compatibility.VB6.TwipsToPixelsY(Microsoft.VisualBasic.Compatibility.VB6.PixelsToTwipsY(P_Container.Height) - 40))
        ' Both controls are made visible, and the box takes focus, so typing goes straight into
        ' the overlay.
        P_Container.Visible = True
        P_Nbox.Visible = True
        P_Nbox.Focus()
        c = Nothing
        j = Nothing
        i = Nothing
        r = Nothing

    End Function
    ''' <summary>
    ''' Looks up product pr in Product and, when it has a stored image path, builds the local file
    ''' name of its photo. If the form's image checkbox is ticked, it widens the form and shows the
    ''' picture. When no image path is stored, it hides the picture frame and returns the form to
    ''' its narrow width.
    ''' </summary>
    Public Sub rKShoWProductImage(ByRef pr As Integer, ByRef frm As Object)
        On Error Resume Next

        Dim WS As String = String.Empty
        Dim WPhoto As String = String.Empty
        Dim P_Pno As Integer
        Dim rs As New ADODB.Recordset()
        Dim PhotoSplitArr() As String
        Dim WPhotoName As String = String.Empty
        Dim ArrPDFType() As String
        Dim WFileNameType As String = String.Empty

        With Sk_FrmTempOrder

            P_Pno = pr
            If rs.State = ADODB.ObjectStateEnum.adStateOpen Then rs.Close()
            ' The product number is put straight into the query text; only the first returned row
            ' is used.
            WS = "Select * from Product Where pno1=" & P_Pno & ""
            rs.Open(WS, G_Con, 3, -1)
            If Not rs.EOF Then
                ' An empty path leads to the branch that hides the picture.
                If rs.Fields("ImgProductPath").Value <> "" And Not IsDBNull(rs.Fields("ImgProductPath").Value) Then
                    ' Only the last segment after a backslash is kept, i.e. the bare file name of
                    ' the stored path.
                    PhotoSplitArr = Split(rs.Fields("ImgProductPath").Value, "\")
                    WPhotoName = PhotoSplitArr(UBound(PhotoSplitArr))
                    WPhoto = ""

                    WPhoto = WArea & "\ProductPhotograph\" & WPhotoName

                    ' The extension is the text after the last dot; e.g. "pic.jpg" gives "jpg".
                    ArrPDFType = Split(WPhoto, ".")
                    WFileNameType = ArrPDFType(UBound(ArrPDFType))
                    ' The file actually loaded follows a fixed pattern under
                    ' WArea\ProductPhotograph: "imgPrd", the product number padded to six digits,
                    ' and the original extension. Product 42 with "pic.jpg" gives
                    ' "imgPrd000042.jpg".
                    WPhoto = WArea & "\ProductPhotograph\" & "imgPrd" & Format(P_Pno, "000000") & "." & WFileNameType


                    ' Unticked, the path is worked out but nothing is shown and the form keeps its
                    ' current size.
                    If .ChkShowProductImage.Checked = True Then
                        .Width = Microsoft.VisualBasic.Compatibility.VB6.TwipsToPixelsX(15825)
                        .FrmShowPicture.Visible = True
                        .Image3.Visible = True
                        frm.Image3.Image = Nothing
                        ' Image.FromFile keeps the file open while the image is in use.
                        frm.Image3.Image = Drawing.Image.FromFile(WPhoto)
                        frm.Image3.Image.BringToFront()

                    End If
                Else
                    ' With no stored path, the picture frame is hidden and the form shrinks to
                    ' 11200 twips.
                    .FrmShowPicture.Visible = False
                    .Width = Microsoft.VisualBasic.Compatibility.VB6.TwipsToPixelsX(11200)

                End If
            End If

        End With

        WS = Nothing
        WPhoto = Nothing
        P_Pno = Nothing

        If Not rs Is Nothing Then rs.Close()
        rs = Nothing
        PhotoSplitArr = Nothing
        WPhotoName = Nothing
        ArrPDFType = Nothing
        WFileNameType = Nothing
    End Sub
    ''' <summary>
    ''' Creates or tops up today's pending order row for product pno1. It reads the product name,
    ''' minimum and maximum from the Product table, asks for confirmation if a row already exists
    ''' for today, and then prompts for a quantity. It adds that quantity to the row and tags the
    ''' row's remarks to show where it came from.
    ''' </summary>
    Public Sub dmCreateQuickDailyWantingOrder(pno1 As Int32)
        On Error Resume Next
        Dim Rno As Integer
        Dim Sq1 As String = String.Empty
        Dim pName As String = String.Empty
        Dim WrkWantingQty As Double
        Dim WrkMin As Integer, WrkMax As Integer
        ' The product is found in the in-memory Product table, not the database; a missing match
        ' leaves pName empty.
        If pno1 <> 0 Then
            If Product.Rows.Count > 0 Then
                Dim iRows() As DataRow
                iRows = Product.Select("pno1=" & pno1.ToString)
                If iRows.Length > 0 Then
                    pName = iRows(0)("pname").ToString()
                    ' Minimum and maximum go through Val, so blank or non-numeric values become 0;
                    ' they are only displayed in the prompt.
                    WrkMin = CInt(Val(iRows(0)("minimum").ToString()))
                    WrkMax = CInt(Val(iRows(0)("maximum").ToString()))
                End If
            End If
        End If
        ' A zero product number or a product not found in the table shows a message and writes
        ' nothing.
        If pName.Trim = "" Or pno1 = 0 Then
            MsgBox("Product Selection Is Required.", vbInformation)

        Else
            ' Unlike the routines above, today's row is matched with a Jet date literal
            ' #MM/dd/yyyy# rather than a text comparison.
            Sq1 = "Select * From OrderGenTemp Where Pno1 = (" & Val(pno1) & ") And Odate = #" & Format(Now, "MM/dd/yyyy") & "# And Ordered = False"
            Dim Rs As New ADODB.Recordset()
            Rs.Open(Sq1, G_Con, 3, 2)
            Rno = Rs.RecordCount
            ' An existing row for today triggers a Yes/No question; No leaves the table unchanged.
            If Rno > 0 Then
                If MessageBox.Show("Daily wanting order has already created for today." & Environment.NewLine & "Do you want to create again?", "", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = System.Windows.Forms.DialogResult.No Then
                    Exit Sub
                End If
            End If

            ' Shows the custom input box with the product name and its min and max; the quantity
            ' typed is read from txtInputBox1 afterwards.
            ShowInputBox("Save", "Quick Daily Wanting Order", "", "Product Name: " & pName.ToUpper(), "Min Value = " & WrkMin & vbCr & "Max Value=" & WrkMax, "Daily Wanting Qty", "", 1, enmMsgBoxStyle.MsgInfo, 0, Nothing, Nothing)

            ' The input is read, then cleared so the next use of the shared input box starts
            ' empty.
            WrkWantingQty = Val(pmsFrmCustomInputBox.txtInputBox1.Text)
            pmsFrmCustomInputBox.txtInputBox1.Text = ""

            ' A zero, blank or non-numeric entry cancels without writing anything.
            If WrkWantingQty = 0 Then Exit Sub

            ' A new row is started only when none existed for today, as in the other entry
            ' routines.
            If Rno = 0 Then
                Rs.AddNew()
            End If
            If Rno = 0 Then
                Rs.Fields("Pno1").Value = Val(pno1)
            End If
            ' Here the quantity is added, not replaced: an existing row holding 5 with 3 entered
            ' ends at 8.
            Rs.Fields("Qty").Value += WrkWantingQty
            ' Odate is written as day/month/year text, leaving the conversion to the database.
            Rs.Fields("ODate").Value = Format(Now, "dd/MM/yyyy")
            ' The fixed remark marks rows made through this quick path, replacing any earlier
            ' remark on an existing row.
            Rs.Fields("Remarks").Value = "Generated By Quick Wanting Order"
            ' A new record is committed with Update and an edited one with UpdateBatch.
            If Rno = 0 Then
                Rs.Update()
            Else
                Rs.UpdateBatch()
            End If

            If Rno = 0 Then
                Rs.Update()
            Else
                Rs.UpdateBatch()
            End If

            If Not Rs Is Nothing Then Rs.Close()
            Sq1 = Nothing
            Rno = Nothing
            Rs = Nothing
        End If
    End Sub
End Module
