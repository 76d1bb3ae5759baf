' Builds a margin report for the bill on a form by comparing each bill line's net sale rate with
' the purchase net rate stored for its product and batch. MarginOnBillQuotation reads the lines
' from the form's ListGrid3 and looks up each line's stock record through pms.Db. It writes one
' row per line and a final total row into MSHFlexGrid1. A stored parameter picks one of two margin
' styles, and that choice applies both to each line and to the total.
Option Strict Off
Option Explicit On
Imports Microsoft.VisualBasic.Compatibility
Imports System.Math
Imports Microsoft.Office.Interop
Partial Module Module777
    ''' <summary>
    ''' myform is late-bound, so it must expose ListGrid3 and MSHFlexGrid1 with the members used
    ''' here.
    ''' </summary>
    Public Sub MarginOnBillQuotation(ByRef myform As Object)
        ' Any failing statement is skipped and the next one runs. If a line has no matching stock
        ' record, its purchase cells are simply left unset while the rest of the row is still
        ' written.
        On Error Resume Next

        Dim marginPercent As Double
        Dim saleRate As Double
        Dim calculatedRate As Double
        Dim extraAmount As Double
        Dim zeroDiscount As Double
        Dim discountAmount As Double
        Dim column17Value As Double
        Dim discountPercent As Double
        Dim amount As Double
        Dim freeQuantity As Double
        Dim quantity As Double
        Dim stockRecord As Access.Dao.Recordset
        Dim batchNo As String = String.Empty
        Dim productCode As Integer
        Dim cellText As String = String.Empty
        Dim totalMarginPercent As Double
        Dim spareTotal As Double
        Dim totalMarginAmount As Double
        Dim totalSaleAmount As Double
        Dim totalPurchaseAmount As Double
        Dim gridRow As Integer
        Dim billRow As Integer
        Dim spareIndex As Integer
        Dim spareText As String = String.Empty
        pms.Mytable8.Index = "product1"
        Dim spareCount As Integer
        ' Row 0 of ListGrid3 is the header, so a grid with fewer than two rows has no product
        ' lines.
        Dim rowCount As Integer = myform.ListGrid3.Rows - 1
        If rowCount <= 0 Then
            MsgBox("First Prepair The Bill with at least one product.")
            Exit Sub
        End If
        ' The report grid starts with 3 rows: the header, the first product row and one spare. It
        ' gains one row for each product line below.
        myform.MSHFlexGrid1.Visible = True
        myform.MSHFlexGrid1.ClearStructure()
        myform.MSHFlexGrid1.set_Cols(8)
        myform.MSHFlexGrid1.Rows = 3
        myform.MSHFlexGrid1.SendToBack()
        myform.MSHFlexGrid1.Focus()
        myform.MSHFlexGrid1.Row = 0
        myform.MSHFlexGrid1.Col = 0
        myform.MSHFlexGrid1.Text = "Product Name"
        myform.MSHFlexGrid1.set_ColWidth(0, 2500)

        myform.MSHFlexGrid1.Row = 0
        myform.MSHFlexGrid1.Col = 1
        myform.MSHFlexGrid1.Text = "P.Net Rate"
        myform.MSHFlexGrid1.set_ColWidth(1, 1200)

        myform.MSHFlexGrid1.Row = 0
        myform.MSHFlexGrid1.Col = 2
        myform.MSHFlexGrid1.Text = "S.Net Rate"
        myform.MSHFlexGrid1.set_ColWidth(2, 1200)

        myform.MSHFlexGrid1.Row = 0
        myform.MSHFlexGrid1.Col = 3
        myform.MSHFlexGrid1.Text = "Qty+Free"
        myform.MSHFlexGrid1.set_ColWidth(3, 1200)

        myform.MSHFlexGrid1.Row = 0
        myform.MSHFlexGrid1.Col = 4
        myform.MSHFlexGrid1.Text = "Pur. Amt."
        myform.MSHFlexGrid1.set_ColWidth(4, 1200)

        myform.MSHFlexGrid1.Row = 0
        myform.MSHFlexGrid1.Col = 5
        myform.MSHFlexGrid1.Text = "Sale Amt."
        myform.MSHFlexGrid1.set_ColWidth(5, 1200)

        myform.MSHFlexGrid1.Row = 0
        myform.MSHFlexGrid1.Col = 6
        myform.MSHFlexGrid1.Text = "Margin Amt."
        myform.MSHFlexGrid1.set_ColWidth(6, 1200)

        myform.MSHFlexGrid1.Row = 0
        myform.MSHFlexGrid1.Col = 7
        myform.MSHFlexGrid1.Text = "Margin In %"
        myform.MSHFlexGrid1.set_ColWidth(7, 1200)
        ' rowCount now counts every row, so the loop visits bill rows 1 through Rows-1.
        rowCount = myform.ListGrid3.Rows
        billRow = 1
        gridRow = 1
        totalPurchaseAmount = 0
        totalSaleAmount = 0
        totalMarginAmount = 0
        spareTotal = 0
        totalMarginPercent = 0

        Dim MarginPercentageInclude As Integer = 0
        Dim dr As DataRow()

        ' MarginPercentageInclude stays 0 unless a parameter row has F8MARGINESTYLE with value 1.
        ' A value of 1 selects the sale-based margin style and drops the column 18 extra from the
        ' rate.
        dr = GetParameter2DataTable("fieldname1='F8MARGINESTYLE' AND FIELDVALUE1=1", False, 0, False)
        If dr.Length > 0 Then
            MarginPercentageInclude = dr(0)!fieldvalue1.ToString
        End If

        While billRow < rowCount
            cellText = myform.ListGrid3.get_TextMatrix(billRow, 14)
            productCode = CInt(Val(cellText))
            batchNo = LTrim(RTrim(myform.ListGrid3.get_TextMatrix(billRow, 1)))
            ' Product code comes from column 14 and batch from column 1. Single quotes in the
            ' batch are doubled so the SQL literal stays intact.
            stockRecord = pms.Db.OpenRecordset("select stock.* from stock where (pno1=" & LTrim(Str(productCode)) & " and batchno='" & Replace(batchNo, "'", "''") & "')", Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
            ' cellText holds the numeric rate from column 3. Only the charged quantity is billed,
            ' so free quantity adds nothing to amount.
            cellText = Val(myform.ListGrid3.get_TextMatrix(billRow, 3))
            quantity = Val(myform.ListGrid3.get_TextMatrix(billRow, 4))
            freeQuantity = Val(myform.ListGrid3.get_TextMatrix(billRow, 5))
            quantity = quantity
            amount = cellText * quantity
            discountPercent = Val(myform.ListGrid3.get_TextMatrix(billRow, 7))
            column17Value = Val(myform.ListGrid3.get_TextMatrix(billRow, 17))

            ' Example: amount 1000 at 5% gives 50.00, plus 10 from column 12 gives 60.00. When the
            ' percentage is zero, column 12 is ignored.
            If (discountPercent <> 0) Then
                discountAmount = Format(amount * discountPercent / 100, "########0.00")
                discountAmount = Format(discountAmount + Val(myform.ListGrid3.get_TextMatrix(billRow, 12)), "#######0.00")
            Else
                zeroDiscount = 0
                discountAmount = zeroDiscount
            End If

            extraAmount = 0
            extraAmount = Val(myform.ListGrid3.get_TextMatrix(billRow, 18))

            ' The net charge is spread over paid plus free units. Example: rate 10, quantity 10,
            ' free 2, no discount or extra gives 100/12 = 8.33. Zero units gives a non-finite
            ' Double rather than an error.
            If MarginPercentageInclude = 0 Then
                calculatedRate = (amount + extraAmount - discountAmount) / (quantity + freeQuantity)
            Else
                calculatedRate = (amount - discountAmount) / (quantity + freeQuantity)
            End If

            saleRate = calculatedRate
            saleRate = Val(saleRate)
            myform.MSHFlexGrid1.set_TextMatrix(gridRow, 0, myform.ListGrid3.get_TextMatrix(billRow, 0))
            ' Column 1 shows the purchase net rate from stock, while column 2 shows the computed
            ' sale net rate.
            myform.MSHFlexGrid1.set_TextMatrix(gridRow, 1, Format(Val(stockRecord.Fields("netrate").Value.ToString()), "########0.00"))
            myform.MSHFlexGrid1.set_TextMatrix(gridRow, 2, Format(saleRate, "########0.00"))
            myform.MSHFlexGrid1.set_TextMatrix(gridRow, 3, quantity.ToString.Trim & "(" & freeQuantity.ToString.Trim & ")")

            myform.MSHFlexGrid1.set_TextMatrix(gridRow, 4, Format(Val((quantity + freeQuantity) * stockRecord.Fields("netrate").Value.ToString()), "########0.00"))
            ' The purchase and margin totals add values rounded to two decimals, but the sale
            ' total adds the unrounded product. The TOTAL row can therefore differ slightly from
            ' the sum of its column.
            totalPurchaseAmount = totalPurchaseAmount + Format((quantity + freeQuantity) * stockRecord.Fields("netrate").Value, "########0.00")
            myform.MSHFlexGrid1.set_TextMatrix(gridRow, 5, Format((quantity + freeQuantity) * saleRate, "########0.00"))
            totalSaleAmount = totalSaleAmount + (quantity + freeQuantity) * saleRate
            myform.MSHFlexGrid1.set_TextMatrix(gridRow, 6, Format(saleRate * (quantity + freeQuantity) - stockRecord.Fields("netrate").Value * (quantity + freeQuantity), "########0.00"))
            totalMarginAmount = totalMarginAmount + Format(saleRate * (quantity + freeQuantity) - stockRecord.Fields("netrate").Value * (quantity + freeQuantity), "########0.00")

            marginPercent = 0
            ' Style 0 divides margin by purchase cost; style 1 divides it by the sale amount
            ' already written in columns 6 and 5. Example: purchase 84 and sale 100 give margin
            ' 16, which is 19.05 in style 0 or 16.00 in style 1.
            If MarginPercentageInclude = 0 Then
                marginPercent = (saleRate * (quantity + freeQuantity) - stockRecord.Fields("netrate").Value * (quantity + freeQuantity)) / (stockRecord.Fields("netrate").Value * (quantity + freeQuantity)) * 100
            Else
                marginPercent = Val(myform.MSHFlexGrid1.get_TextMatrix(gridRow, 6)) * 100 / myform.MSHFlexGrid1.get_TextMatrix(gridRow, 5)
            End If
            myform.MSHFlexGrid1.set_TextMatrix(gridRow, 7, Format(marginPercent, "########0.00"))
            totalMarginPercent = totalMarginPercent + marginPercent

            ' The row added here is the one the next iteration writes into. After n products the
            ' grid has n+3 rows.
            myform.MSHFlexGrid1.Rows = myform.MSHFlexGrid1.Rows + 1
            gridRow = gridRow + 1
            billRow = billRow + 1
        End While

        ' Skipping one index leaves a blank row, so the total lands on row n+2, the grid's last
        ' row.
        gridRow = gridRow + 1
        myform.MSHFlexGrid1.set_TextMatrix(gridRow, 3, "TOTAL")
        myform.MSHFlexGrid1.set_TextMatrix(gridRow, 4, Format(totalPurchaseAmount, "########0.00"))
        myform.MSHFlexGrid1.set_TextMatrix(gridRow, 5, Format(totalSaleAmount, "########0.00"))
        myform.MSHFlexGrid1.set_TextMatrix(gridRow, 6, Format(totalMarginAmount, "########0.00"))
        ' The total percentage uses the same style choice as each line, but it is computed from
        ' the totals rather than by averaging the line percentages.
        If MarginPercentageInclude = 0 Then
            myform.MSHFlexGrid1.set_TextMatrix(gridRow, 7, Format(totalMarginAmount * 100 / totalPurchaseAmount, "########0.00"))
        Else
            myform.MSHFlexGrid1.set_TextMatrix(gridRow, 7, Format(Val(myform.MSHFlexGrid1.get_TextMatrix(gridRow, 6)) * 100 / myform.MSHFlexGrid1.get_TextMatrix(gridRow, 5), "########0.00"))
        End If

        ' The cursor is placed on the total margin percentage cell and the grid is raised above
        ' other controls.
        myform.MSHFlexGrid1.Row = gridRow
        myform.MSHFlexGrid1.Col = 7
        myform.MSHFlexGrid1.BringToFront()

        marginPercent = 0
        saleRate = 0
        calculatedRate = 0
        extraAmount = 0
        zeroDiscount = 0
        discountAmount = 0
        column17Value = 0
        discountPercent = 0
        amount = 0
        freeQuantity = 0
        quantity = 0
        stockRecord = Nothing
        batchNo = Nothing
        productCode = 0
        cellText = Nothing
        totalMarginPercent = 0
        spareTotal = 0
        totalMarginAmount = 0
        totalSaleAmount = 0
        totalPurchaseAmount = 0
        gridRow = 0
        billRow = 0
        spareIndex = 0
        spareText = Nothing
        spareCount = 0
        rowCount = 0
        MarginPercentageInclude = 0
    End Sub


End Module
