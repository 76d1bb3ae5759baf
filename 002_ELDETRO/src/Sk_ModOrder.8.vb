' Loads one company order, chosen by the serial number typed in Text1, into the order form for
' viewing or editing. Sk_GetOrderSNo first resets the form's inputs, then reads the order header
' with its salesperson name and fills the date, party, rate basis, totals, transport and text
' fields. It then reads the detail lines with product, company and summed stock data and appends
' one grid row per line. A found order switches the form to Modify with its frames disabled; a
' missing one leaves it in Accept mode with today's date. All database work goes through the
' shared G_Con connection.
Option Strict Off
Option Explicit On

Imports System.Data.OleDb
Imports Microsoft.VisualBasic.Compatibility
Imports Microsoft.VisualBasic.Compatibility.VB6
Partial Module Sk_ModOrder

    Public Sub Sk_GetOrderSNo(ByVal SK_FrmOrder As SK_FrmOrder)
        ' Errors are suppressed for the whole routine, so a failing field read or conversion skips
        ' just that statement and leaves the target control as it was.
        On Error Resume Next
        With SK_FrmOrder
        ' The grid is prepared first because detail rows are appended below whatever rows it holds
        ' afterwards.
        Sk_ResizeOrderDetailGrid(SK_FrmOrder)
        .Check8.Checked = False
        .Check3.Checked = False
        .Check4.Checked = False
        .Check5.Checked = False
        ' Purchase rate is the default basis; it stays selected when the stored CalculationOn
        ' value matches none of the options checked later.
        .Option4.Checked = True
        .Text2.Text = ""
        .Text3.Text = ""
        .Text4.Text = ""
        .Text6.Text = ""
        .Check7.Checked = True
        .Text7.Text = ""
        .List1.Items.Clear()
        SK_ClearOrderLevelSelection(SK_FrmOrder)
        .Check6.Checked = False
        .Check7.Checked = False

        .Text14.Text = ""
        .Text15.Text = ""
        ' Each masked date box has its mask removed before its text is cleared and restored
        ' afterwards, so the empty text is accepted and the box returns to a blank dd/mm/yyyy
        ' entry.
        .MaskEdBox3.Mask = ""
        .MaskEdBox3.Text = ""
        .MaskEdBox3.Mask = "##/##/####"
        .MaskEdBox4.Mask = ""
        .MaskEdBox4.Text = ""
        .MaskEdBox4.Mask = "##/##/####"
        .MaskEdBox7.Mask = ""
        .MaskEdBox7.Text = ""
        .MaskEdBox7.Mask = "##/##/####"
        .txtThrough.Text = ""
        .txtLrNo.Text = ""
        .Text3.Text = 0
        .Text4.Text = 0
        .txtFooter.Clear()
        .txtHeader.Clear()


        Dim Rs7 As New ADODB.Recordset
        Dim Strsql As String
        Dim BillNo As Integer

        ' The serial is matched through Val(Sno) against the quoted Text1 text, with single quotes
        ' doubled so they stay inside the string literal; the left join keeps orders without a
        ' matching salesperson party.
        Strsql = "Select companyorder.*,party.pname From companyorder left outer join party on companyorder.salespersonno=party.pcode Where Val(Sno) = '" & Replace(.Text1.Text, "'", "''") & "'"
        If Not Rs7 Is Nothing Then If Rs7.State = 1 Then Rs7.Close()
        Rs7 = New ADODB.Recordset
        ' Cursor type 3 (static) and lock type 2 (pessimistic); a static cursor is what lets
        ' RecordCount report the real row count used as the found flag.
        Rs7.Open(Strsql, G_Con, 3, 2)
        BillNo = Rs7.RecordCount
        ' The totals and salesperson fields are reset before the lookup, so an unknown serial
        ' shows zeros and blanks rather than values left from the previous order.
        .txtGross.Text = 0
        .txtPrdDis.Text = 0
        .txtProdTAx.Text = 0
        .txtSalesPer.Text = ""
        .txtSPNo.Text = ""
        .txtGrossAmt.Text = 0
        .lblinvno.Text = ""
        .txtOtherAdj.Text = 0
        ' A matching header means an existing order: the button reads Modify and the editing
        ' frames are locked.
        If BillNo > 0 Then
            .Command2.Text = "&Modify"
            .Frame2.Enabled = False
            .Frame3.Enabled = False
            .Frame4.Enabled = False
            ' Each date column gets a null check, then an empty-text check, before CDate, and is
            ' shown as day/month/year.
            If IsDBNull(Rs7.Fields("date").Value) = True Then
                .MaskEdBox1.Text = ""
            ElseIf Not Rs7.Fields("date").Value.ToString = "" Then
                .MaskEdBox1.Text = Format(CDate(Rs7.Fields("date").Value), "dd/MM/yyyy")
            Else
                .MaskEdBox1.Text = ""
            End If
            If IsDBNull(Rs7.Fields("saleeffectivedate").Value) = True Then
                .MaskEdBox2.Text = ""
            ElseIf Not Rs7.Fields("saleeffectivedate").Value.ToString = "" Then
                .MaskEdBox2.Text = Format(CDate(Rs7.Fields("saleeffectivedate").Value), "dd/MM/yyyy")
            Else
                .MaskEdBox2.Text = ""
            End If
            If Not IsDBNull(Rs7.Fields("Pcode").Value) Then
                .Text6.Text = CStr(Rs7.Fields("Pcode").Value)
            Else
                .Text6.Text = ""
            End If
            ' Only a positive party code gets a name lookup; SK_CodeStr receives the Party table,
            ' the Pname and Pcode columns and the code, and its result fills Text2.
            If Rs7.Fields("Pcode").Value > 0 Then
                .Text2.Text = SK_CodeStr("Pname", "Pcode", CStr(Rs7.Fields("Pcode").Value), "Party", G_Con)
            End If
            ' The label shows what Sk_GetCompOrderBilldetails returns for this trimmed serial with
            ' 0 as its second argument.
            .lblinvno.Text = Sk_GetCompOrderBilldetails(.Text1.Text.Trim, 0)
            ' The stored text must match one of these spellings exactly to select its option.
            If (Rs7.Fields("CalculationOn").Value) = "Purchaserate" Then .Option4.Checked = True
            If (Rs7.Fields("CalculationOn").Value) = "Salerate" Then .Option5.Checked = True
            If (Rs7.Fields("CalculationOn").Value) = "Mrp" Then .Option6.Checked = True
            If (Rs7.Fields("CalculationOn").Value) = "Instrate" Then .Option7.Checked = True
            If (Rs7.Fields("CalculationOn").Value) = "Traderate" Then .Option8.Checked = True
            If (Rs7.Fields("CalculationOn").Value) = "Traderate" Then .Option8.Checked = True
            If IsDBNull(Rs7.Fields("narration").Value) = True Then
                .Text7.Text = ""
            ElseIf Not Rs7.Fields("narration").Value.ToString = "" Then
                .Text7.Text = Rs7.Fields("narration").Value
            Else
                .Text7.Text = ""
            End If
            If IsDBNull(Rs7.Fields("gross").Value) = True Then
                .txtGross.Text = ""
            Else
                .txtGross.Text = Rs7.Fields("gross").Value
            End If

            If IsDBNull(Rs7.Fields("total").Value) = True Then
                .txtGrossAmt.Text = ""
            Else
                .txtGrossAmt.Text = Rs7.Fields("total").Value
            End If
            If IsDBNull(Rs7.Fields("prodtax").Value) = True Then
                .txtProdTAx.Text = ""
            Else
                .txtProdTAx.Text = Rs7.Fields("prodtax").Value
            End If
            If Not IsDBNull(Rs7.Fields("proddis").Value) Then
                .txtPrdDis.Text = Rs7.Fields("proddis").Value
            Else
                .txtPrdDis.Text = ""
            End If
            If IsDBNull(Rs7.Fields("otherAdj").Value) = True Then
                .txtOtherAdj.Text = ""
            Else
                ' Other adjustment is shown with two decimals, for example 12.5 becomes 12.50.
                .txtOtherAdj.Text = Format(Rs7.Fields("otherAdj").Value, "######0.00")
            End If
            If Not IsDBNull(Rs7.Fields("salespersonno").Value) Then
                ' A salesperson code of zero or less is treated the same as a missing one and
                ' clears both fields.
                If Rs7.Fields("salespersonno").Value > 0 Then
                    ' The name comes from the joined party row, so no second lookup is needed.
                    .txtSalesPer.Text = (Rs7.Fields("pname").Value)
                    .txtSPNo.Text = Rs7.Fields("salespersonno").Value.ToString.Trim

                Else
                    .txtSalesPer.Clear()
                    .txtSPNo.Clear()
                End If
            Else
                .txtSalesPer.Clear()
                .txtSPNo.Clear()
            End If

            .txtLrNo.Text = Rs7.Fields("lrno").Value.ToString.Trim
            .txtThrough.Text = Rs7.Fields("transport").Value.ToString.Trim
            If IsDBNull(Rs7.Fields("lrdate").Value) = True Then
                .MaskEdBox7.Text = ""
            ElseIf Not Rs7.Fields("lrdate").Value.ToString = "" Then
                .MaskEdBox7.Text = Format(CDate(Rs7.Fields("lrdate").Value), "dd/MM/yyyy")
            Else
                .MaskEdBox7.Text = ""
            End If

            .txtHeader.Text = CStr(Rs7.Fields("header").Value)
            .txtFooter.Text = CStr(Rs7.Fields("footer").Value)

        Else
            ' No header row means a new order: Accept mode, editable frames, and today's date as
            ' the order date.
            .Command2.Text = "&Accept"
            .Frame2.Enabled = True
            .Frame3.Enabled = True
            .Frame4.Enabled = True
            .MaskEdBox1.Text = Format(Today, "dd/MM/yyyy")
        End If

        If Not Rs7 Is Nothing Then If Rs7.State = 1 Then Rs7.Close()
        Dim StrsqlDetail As String
        ' Jet SQL: GROUP BY lists every non-aggregated column so Sum(Stock.quantity) totals all
        ' stock rows of a product into CurQty, and Last picks one MRP; Packing is built as "pack1
        ' X pack2", which the loop later splits.
        StrsqlDetail = "SELECT companyorderdetail.free,companyorderdetail.scheme,companyorderdetail.discountamount,companyorderdetail.discountper,companyorderdetail.netrate,companyorderdetail.TAX,companyorderdetail.taxper,companyorderdetail.netamount, " & _
                 "companyorderdetail.pno1 As Pno1,companyorderdetail.Ordergentype As Ordergentype,product.pname As Product, product.pno as UPC, " & _
                 " Ltrim(Rtrim(Str(product.pack1))) + ' X ' + Ltrim(rtrim(Str(product.pack2))) As PAcking, party.pname As Company, " & _
                 "product.minimum As MinQty, product.maximum As MaxQty, " & _
                 "Sum(Stock.quantity) AS CurQty,companyorderdetail.Quantity As Qty, companyorderdetail.rate As rate, Last(companyorderdetail.mrp) AS Mrp, companyorderdetail.amount As Amt, " & _
                 "product.PURCHASETAX As Ptax FROM ((companyorderdetail LEFT JOIN product ON companyorderdetail.pno1 = product.pno1) LEFT JOIN party ON product.company = party.pcode) " & _
                 "LEFT JOIN Stock ON companyorderdetail.pno1 = Stock.pno1 Where VAl(companyorderdetail.Sno) = '" & Replace(.Text1.Text, "'", "''") & "' " & _
                 "GROUP BY companyorderdetail.pno1,product.pname,product.pack1,product.pack2,party.pname,product.minimum,product.maximum," & _
                 "companyorderdetail.Quantity,companyorderdetail.rate,companyorderdetail.amount,product.PURCHASETAX,companyorderdetail.Ordergentype,product.pno,  " & _
                 "companyorderdetail.discountamount,companyorderdetail.discountper,companyorderdetail.netrate,companyorderdetail.TAX,companyorderdetail.taxper,companyorderdetail.netamount,companyorderdetail.scheme,companyorderdetail.free Order By product.pname"
        If Not Rs7 Is Nothing Then If Rs7.State = 1 Then Rs7.Close()
        Dim curStock As Double
        Dim Packing As String
        Rs7 = New ADODB.Recordset
        ' Same static cursor as the header query so RecordCount can be tested.
        Rs7.Open(StrsqlDetail, G_Con, 3, 2)
        BillNo = Rs7.RecordCount
        Dim SplitArray() As String
        Dim PackValue1, PackValue2, PackQty, StockPQty, StockLQty As Double
        Dim PackQty2 As Integer
        Dim TotOrd As Double = 0
        Dim row As Integer
        If BillNo > 0 Then
            While Not Rs7.EOF
                ' The current row count is the index of the new row, so each detail line becomes
                ' the grid's new last row.
                row = .MSHFlexGrid1.Rows
                .MSHFlexGrid1.Rows = row + 1

1:
                ' The product's pno1 key is kept in the row data rather than in a visible cell.
                .MSHFlexGrid1.set_RowData(row, Rs7.Fields("Pno1").Value)
                .MSHFlexGrid1.set_TextMatrix(row, 0, Rs7.Fields("Product").Value)
                .MSHFlexGrid1.set_TextMatrix(row, 1, Rs7.Fields("MinQty").Value)
                .MSHFlexGrid1.set_TextMatrix(row, 2, Rs7.Fields("MaxQty").Value)
                If Not IsDBNull(Rs7.Fields("CurQty").Value) Then
                    If Not Rs7.Fields("CurQty").Value.ToString = "" Then
                        ' Current stock is rounded to two decimals; a null or empty sum counts as
                        ' zero.
                        curStock = Format(Val(Rs7.Fields("CurQty").Value.ToString), "########0.00")
                    Else
                        curStock = 0
                    End If
                Else
                    curStock = 0
                End If

                If Not IsDBNull(Rs7.Fields("Packing").Value) Then
                    If Not Rs7.Fields("Packing").Value.ToString = "" Then
                        Packing = Rs7.Fields("Packing").Value.ToString
                    Else
                        Packing = ""
                    End If
                Else
                    Packing = ""
                End If
                ' Splitting "10 X 2" on "X" gives "10 " and " 2", which Val reads as 10 and 2
                ' despite the spaces.
                SplitArray = Split(Packing, "X")
                PackValue1 = Val(SplitArray(0))
                PackValue2 = Val(SplitArray(1))

                ' Stock is turned into loose units and then split into whole packs and leftover
                ' units, for example packing 10 X 2 gives 20 units a pack, a stock of 3.5 gives 70
                ' units, Fix(70 / 20) is 3 and 70 Mod 20 is 10.
                PackQty = Val(PackValue1) * Val(PackValue2)
                StockPQty = Val(curStock) * Val(PackQty)
                StockLQty = 0
                PackQty2 = 0
                If Val(StockPQty) > 0 Then

                    ' A zero pack size skips the division, leaving zero packs and zero leftovers.
                    If Val(PackQty) > 0 Then
                        StockLQty = Val(StockPQty) / Val(PackQty)
                        StockLQty = Fix(Val(StockLQty))
                        PackQty2 = Val(StockPQty) Mod Val(PackQty)
                        PackQty2 = Val(PackQty2)
                    End If

                End If
                If Val(PackQty2) > 0 Then
                    ' With leftovers the cell reads packs-units, as in 3-10; otherwise just the
                    ' pack count.
                    .MSHFlexGrid1.set_TextMatrix(row, 3, Val(StockLQty) & "-" & Val(PackQty2))
                Else
                    .MSHFlexGrid1.set_TextMatrix(row, 3, Val(StockLQty))
                End If

                .MSHFlexGrid1.set_TextMatrix(row, 4, Rs7.Fields("Qty").Value)
                .MSHFlexGrid1.set_TextMatrix(row, 5, Rs7.Fields("free").Value)
                ' Columns 7 to 14 are narrowed to one unit of width each row, so they hold no
                ' visible data.
                .MSHFlexGrid1.set_ColWidth(7, 1)
                .MSHFlexGrid1.set_ColWidth(8, 1)
                .MSHFlexGrid1.set_ColWidth(9, 1)
                .MSHFlexGrid1.set_ColWidth(10, 1)
                .MSHFlexGrid1.set_ColWidth(11, 1)
                .MSHFlexGrid1.set_ColWidth(12, 1)
                .MSHFlexGrid1.set_ColWidth(13, 1)
                .MSHFlexGrid1.set_ColWidth(14, 1)

                If IsDBNull(Rs7.Fields("scheme").Value) = True Then
                    .MSHFlexGrid1.set_TextMatrix(row, 6, "")
                Else
                    .MSHFlexGrid1.set_TextMatrix(row, 6, Rs7.Fields("scheme").Value)
                End If
                If IsDBNull(Rs7.Fields("Packing").Value) = True Then
                    .MSHFlexGrid1.set_TextMatrix(row, 15, "")
                Else
                    .MSHFlexGrid1.set_TextMatrix(row, 15, Rs7.Fields("Packing").Value)
                End If
                ' Rate and net rate go through DecimalUpto24Num, while MRP, amount, tax, discounts
                ' and net amount are shown with two decimals.
                .MSHFlexGrid1.set_TextMatrix(row, 16, DecimalUpto24Num(Val(Rs7.Fields("rate").Value.ToString)))
                .MSHFlexGrid1.set_TextMatrix(row, 17, Format(Val(Rs7.Fields("Mrp").Value.ToString), "########0.00"))
                .MSHFlexGrid1.set_TextMatrix(row, 18, Format(Val(Rs7.Fields("Amt").Value.ToString), "########0.00"))
                .MSHFlexGrid1.set_TextMatrix(row, 19, Rs7.Fields("taxper").Value)
                .MSHFlexGrid1.set_TextMatrix(row, 20, Format(Val(Rs7.Fields("TAX").Value.ToString), "########0.00"))
                .MSHFlexGrid1.set_TextMatrix(row, 21, Format(Val(Rs7.Fields("discountper").Value.ToString), "########0.00"))
                .MSHFlexGrid1.set_TextMatrix(row, 22, Format(Val(Rs7.Fields("discountamount").Value.ToString), "########0.00"))
                .MSHFlexGrid1.set_TextMatrix(row, 23, Format(Val(Rs7.Fields("netamount").Value.ToString), "########0.00"))
                .MSHFlexGrid1.set_TextMatrix(row, 35, DecimalUpto24Num(Val(Rs7.Fields("netrate").Value.ToString)))
                .MSHFlexGrid1.set_TextMatrix(row, 34, Rs7.Fields("UPC").Value)
                ' The order total is built from each line amount already rounded to two decimals,
                ' matching what the grid shows.
                TotOrd += Val(Format(Val(Rs7.Fields("Amt").Value.ToString), "########0.00"))
                If IsDBNull(Rs7.Fields("Company").Value) = True Then
                    .MSHFlexGrid1.set_TextMatrix(row, 24, "")
                ElseIf Not Rs7.Fields("Company").Value.ToString = "" Then
                    .MSHFlexGrid1.set_TextMatrix(row, 24, Rs7.Fields("Company").Value.ToString)
                End If
                ' Order generation codes 1 to 6 become readable labels in column 33; any other
                ' value leaves the cell as it is.
                If (Rs7.Fields("Ordergentype").Value) = "1" Then .MSHFlexGrid1.set_TextMatrix(row, 33, "BY MIN/MAX")
                If (Rs7.Fields("Ordergentype").Value) = "2" Then .MSHFlexGrid1.set_TextMatrix(row, 33, "BY DAILY WANTING")
                If (Rs7.Fields("Ordergentype").Value) = "3" Then .MSHFlexGrid1.set_TextMatrix(row, 33, "BY SALES")
                If (Rs7.Fields("OrderGentype").Value) = "4" Then .MSHFlexGrid1.set_TextMatrix(row, 33, "BY STOCK")
                If (Rs7.Fields("OrderGentype").Value) = "5" Then .MSHFlexGrid1.set_TextMatrix(row, 33, "BY FORCE")
                If (Rs7.Fields("OrderGentype").Value) = "6" Then .MSHFlexGrid1.set_TextMatrix(row, 33, "BY STOCK(MIN QTY)")
                Rs7.MoveNext()
            End While
        End If
        ' The header's stored total shown earlier is replaced by the sum of the loaded line
        ' amounts.
        .txtGrossAmt.Text = Format(Val(TotOrd), "########0.00")

        If .MSHFlexGrid1.Rows > 1 Then
            ' The first row is made fixed only when at least one data row exists beneath it.
            .MSHFlexGrid1.FixedRows = 1
        End If
        .Check7.Checked = False

        If Not Rs7 Is Nothing Then If Rs7.State = 1 Then Rs7.Close()


        ' The locals are reset to their defaults and the recordset reference is dropped before the
        ' routine ends.
        PackQty2 = Nothing
        Strsql = Nothing
        StockLQty = Nothing
        StockPQty = Nothing
        PackQty = Nothing
        PackValue2 = Nothing
        PackValue1 = Nothing
        SplitArray = Nothing
        Packing = Nothing
        curStock = Nothing
        row = Nothing
        StrsqlDetail = Nothing
        BillNo = Nothing
        TotOrd = Nothing
        Rs7 = Nothing
        End With
    End Sub

End Module
