' Builds the 38-column layout of the order-products grid on a form passed in late-bound, so the
' form must expose MSHFlexList and chkBatchFlag. It clears the grid, sets the header captions,
' column widths and alignments, then styles the cells of each column. Two settings decide which
' columns show: the batch checkbox and the result of RkCheckVehiclename.
Option Strict Off
Option Explicit On

Partial Module Module6001
    Public Sub dm_OrderInGridStructure(ByVal Form6001 As Object)
        '************************************************
        'Defines the structure of the grid for order products
        '************************************************
        On Error Resume Next
        Dim i As Integer

        With Form6001
        ' Clearing contents and then the structure before setting the column count means a rebuild
        ' never keeps captions or widths from an earlier layout.
        .MSHFlexList.Clear()
        .MSHFlexList.ClearStructure()
        .MSHFlexList.set_Cols(38)
        ' Two rows with one fixed row leave a header row plus one blank data row. Indexes 0 to 37
        ' below must stay within the 38 columns, so adding a column means raising this count too.
        .MSHFlexList.Rows = 2
        With .MSHFlexList
            .FixedRows = 1
            .set_TextMatrix(0, 0, "Product Name")
            .set_TextMatrix(0, 1, "Batch no")
            .set_TextMatrix(0, 2, "Packing")
            .set_TextMatrix(0, 3, "Qty")
            .set_TextMatrix(0, 4, "Free")
            .set_TextMatrix(0, 5, "Scheme")
            .set_TextMatrix(0, 6, "Rate")
            .set_TextMatrix(0, 7, "Tax")
            .set_TextMatrix(0, 8, "Dis%")
            .set_TextMatrix(0, 9, "Amount")
            .set_TextMatrix(0, 10, "Pack")
            .set_TextMatrix(0, 11, "pno")
            .set_TextMatrix(0, 12, "Godown")
            .set_TextMatrix(0, 13, "Release Qty")
            .set_TextMatrix(0, 14, "Tax Amt")
            .set_TextMatrix(0, 15, "Disc Amt")
            .set_TextMatrix(0, 16, "Net Rate")
            .set_TextMatrix(0, 17, "Net Amt")
            .set_TextMatrix(0, 18, "Factory Name")
            .set_TextMatrix(0, 19, "FactoryNo")
            .set_TextMatrix(0, 20, "Vehicle Name")
            .set_TextMatrix(0, 21, "VehicleNo")
            .set_TextMatrix(0, 22, "BatchPrint")
            .set_TextMatrix(0, 23, "Mrp")
            .set_TextMatrix(0, 24, "ProdPos")
            .set_TextMatrix(0, 25, "Dis1")
            .set_TextMatrix(0, 26, "DisAmt1")
            .set_TextMatrix(0, 27, "Dis2")
            .set_TextMatrix(0, 28, "DisAmt2")
            .set_TextMatrix(0, 29, "Dis3")
            .set_TextMatrix(0, 30, "DisAmt3")
            .set_TextMatrix(0, 31, "Dis4")
            .set_TextMatrix(0, 32, "DisAmt4")
            .set_TextMatrix(0, 33, "DisConv1")
            .set_TextMatrix(0, 34, "DisConv2")
            .set_TextMatrix(0, 35, "DisConv3")
            .set_TextMatrix(0, 36, "DisConv4")
            .set_TextMatrix(0, 37, "ActRate")

            .set_ColWidth(0, 3000)
            ' Batch columns 1 and 22 get a width only when the checkbox is ticked. Otherwise they
            ' keep the control's default width, as column 21 always does.
            If Form6001.chkBatchFlag.get_Value() = True Then
                .set_ColWidth(1, 1100)
                .set_ColWidth(22, 1200)
            End If
            .set_ColWidth(2, 875)
            .set_ColWidth(3, 900)
            .set_ColWidth(4, 900)
            .set_ColWidth(5, 1000)
            .set_ColWidth(6, 1180)
            .set_ColWidth(7, 850)
            .set_ColWidth(8, 1200)
            .set_ColWidth(9, 1000)
            ' A width of 1 hides a column in practice while its cells still hold values; 18 and 20
            ' are hidden the same way below.
            .set_ColWidth(10, 1)
            .set_ColWidth(11, 1000)
            .set_ColWidth(12, 1500)
            .set_ColWidth(13, 1000)
            .set_ColWidth(14, 1000)
            .set_ColWidth(15, 1000)
            .set_ColWidth(16, 1000)
            .set_ColWidth(23, 800)
            .set_ColWidth(24, 1200)
            .set_ColWidth(25, 1000)
            .set_ColWidth(26, 1000)
            .set_ColWidth(27, 1000)
            .set_ColWidth(28, 1000)
            .set_ColWidth(29, 1000)
            .set_ColWidth(30, 1000)
            .set_ColWidth(31, 1000)
            .set_ColWidth(32, 1000)
            .set_ColWidth(33, 1000)
            .set_ColWidth(34, 1000)
            .set_ColWidth(35, 1000)
            .set_ColWidth(36, 1000)
            .set_ColWidth(37, 1000)
            ' Only a return of exactly 1 shows columns 17 and 19 at 2500 each. Any other value
            ' hides them with width 1.
            If RkCheckVehiclename() = 1 Then
                .set_ColWidth(17, 2500)
                .set_ColWidth(19, 2500)
            Else
                .set_ColWidth(17, 1)
                .set_ColWidth(19, 1)
            End If
            .set_ColWidth(18, 1)
            .set_ColWidth(20, 1)
            ' The numbers are the grid's alignment codes. Columns 7, 9, 10, 23 and 24 get no call
            ' and keep the default alignment.
            .set_ColAlignment(0, 1)
            .set_ColAlignment(1, 1)
            .set_ColAlignment(2, 1)
            .set_ColAlignment(3, 3)
            .set_ColAlignment(4, 3)
            .set_ColAlignment(5, 7)
            .set_ColAlignment(6, 1)
            .set_ColAlignment(8, 7)
            .set_ColAlignment(11, 1)
            .set_ColAlignment(12, 7)
            .set_ColAlignment(13, 7)
            .set_ColAlignment(14, 7)
            .set_ColAlignment(15, 7)
            .set_ColAlignment(16, 7)
            .set_ColAlignment(17, 1)
            .set_ColAlignment(18, 1)
            .set_ColAlignment(19, 1)
            .set_ColAlignment(20, 1)
            .set_ColAlignment(21, 1)
            .set_ColAlignment(22, 1)
            .set_ColAlignment(25, 7)
            .set_ColAlignment(26, 7)
            .set_ColAlignment(27, 7)
            .set_ColAlignment(28, 7)
            .set_ColAlignment(29, 7)
            .set_ColAlignment(30, 7)
            .set_ColAlignment(31, 7)
            .set_ColAlignment(32, 7)
            .set_ColAlignment(33, 7)
            .set_ColAlignment(34, 7)
            .set_ColAlignment(35, 7)
            .set_ColAlignment(36, 7)
            .set_ColAlignment(37, 7)

            ' The cell properties act on the current Row at each Col in turn. Row is not set here,
            ' so the row that gets styled is whichever row is current. FromOle reads the low byte
            ' as red, so &HFFFF00 gives red 0, green 255 and blue 255.
            For i = 0 To .get_Cols() - 1
                .Col = i
                .CellFontBold = True
                .CellBackColor = ColorTranslator.FromOle(&HFFFF00)
            Next
        End With
        End With
    End Sub
End Module
