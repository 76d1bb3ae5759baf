' Resets and lays out the order-detail grid of the form passed in. It clears the grid and sizes it
' to 36 columns, with one fixed header row and one fixed column, then sets the header and
' selection colours. Next it writes a caption, width and alignment for each column index from 0 to
' 35. Several columns get a width of 1, so they hardly show on screen. Finally it cuts the grid
' back to the header row alone and paints each header cell with the fixed colours, one cell at a
' time.
Option Strict Off
Option Explicit On

Imports MSHierarchicalFlexGridLib

Partial Module Sk_ModOrder
#Region "CREATE GRID & DESIGN GRID"
    ''' <summary>
    ''' Every call rebuilds the layout from scratch, so Clear and the row reset discard any rows
    ''' already in the grid. Any code that reads or writes cells by column index depends on the
    ''' column order fixed here.
    ''' </summary>
    Public Sub Sk_ResizeOrderDetailGrid(ByVal SK_FrmOrder As SK_FrmOrder)
        ' With On Error Resume Next, a failing property assignment is skipped silently and the
        ' remaining steps still run, so a grid left partly configured raises no error.
        On Error Resume Next

        Dim C As Integer

        With SK_FrmOrder

            .MSHFlexGrid1.Clear()
            ' The layout is built with a header row and one data row. That data row is removed
            ' again after the columns are defined.
            .MSHFlexGrid1.Rows = 2
            ' Cols must stay one above the highest column index used below, which is 35. A new
            ' column needs both this count raised and its own caption and width block.
            .MSHFlexGrid1.Cols = 36
            .MSHFlexGrid1.FixedRows = 1
            .MSHFlexGrid1.FixedCols = 1
            ' Free merging only takes effect in rows where MergeRow is enabled, which happens for
            ' row 0 further down. Adjacent header cells with identical text can then merge: for
            ' example, columns 27 and 28 both read "Spl3", so in row 0 they can show as one cell.
            ' Columns 31 and 32 ("Ptp3") behave the same way.
            .MSHFlexGrid1.MergeCells = MSHierarchicalFlexGridLib.MergeCellsSettings.flexMergeFree

            ' These colour values are OLE colours converted with ColorTranslator.FromOle.
            ' BackColorFixed and ForeColorFixed are read back in the loop at the end to paint the
            ' header cells.
            .MSHFlexGrid1.BackColorFixed = System.Drawing.ColorTranslator.FromOle(&HFFFFC0)
            .MSHFlexGrid1.ForeColor = System.Drawing.ColorTranslator.FromOle(&H80000012)
            .MSHFlexGrid1.ForeColorFixed = System.Drawing.ColorTranslator.FromOle(&H80000012)
            .MSHFlexGrid1.ForeColorSel = System.Drawing.ColorTranslator.FromOle(&H8000000E)

            ' Column 0 is the single fixed column, so it stays in place when the grid scrolls
            ' sideways. ColAlignment sets the alignment of data cells, while ColAlignmentFixed
            ' sets the header separately. That is why numeric columns below are right-aligned in
            ' their data cells but left-aligned in their captions.
            .MSHFlexGrid1.TextMatrix(0, 0) = "Product Name"
            .MSHFlexGrid1.ColWidth(0) = 3000
            .MSHFlexGrid1.ColAlignment(0) = FlexColumnAlignmentSettings.flexAlignLeftCenter
            .MSHFlexGrid1.ColAlignmentFixed(0) = FlexColumnAlignmentSettings.flexAlignLeftCenter

            .MSHFlexGrid1.TextMatrix(0, 1) = "Min"
            .MSHFlexGrid1.ColWidth(1) = 500
            .MSHFlexGrid1.ColAlignment(1) = FlexColumnAlignmentSettings.flexAlignRightCenter
            .MSHFlexGrid1.ColAlignmentFixed(1) = FlexColumnAlignmentSettings.flexAlignLeftCenter

            .MSHFlexGrid1.TextMatrix(0, 2) = "Max"
            .MSHFlexGrid1.ColWidth(2) = 500
            .MSHFlexGrid1.ColAlignment(2) = FlexColumnAlignmentSettings.flexAlignRightCenter
            .MSHFlexGrid1.ColAlignmentFixed(2) = FlexColumnAlignmentSettings.flexAlignLeftCenter

            .MSHFlexGrid1.TextMatrix(0, 3) = "Stock"
            .MSHFlexGrid1.ColWidth(3) = 700
            .MSHFlexGrid1.ColAlignment(3) = FlexColumnAlignmentSettings.flexAlignRightCenter
            .MSHFlexGrid1.ColAlignmentFixed(3) = FlexColumnAlignmentSettings.flexAlignLeftCenter

            .MSHFlexGrid1.TextMatrix(0, 4) = "Order"
            .MSHFlexGrid1.ColWidth(4) = 700
            .MSHFlexGrid1.ColAlignment(4) = FlexColumnAlignmentSettings.flexAlignRightCenter
            .MSHFlexGrid1.ColAlignmentFixed(4) = FlexColumnAlignmentSettings.flexAlignLeftCenter

            .MSHFlexGrid1.TextMatrix(0, 5) = "Free(Qty)"
            .MSHFlexGrid1.ColWidth(5) = 1000
            .MSHFlexGrid1.ColAlignment(5) = FlexColumnAlignmentSettings.flexAlignRightCenter
            .MSHFlexGrid1.ColAlignmentFixed(5) = FlexColumnAlignmentSettings.flexAlignLeftCenter

            .MSHFlexGrid1.TextMatrix(0, 6) = "Scheme"
            .MSHFlexGrid1.ColWidth(6) = 1000
            .MSHFlexGrid1.ColAlignment(6) = FlexColumnAlignmentSettings.flexAlignRightCenter
            .MSHFlexGrid1.ColAlignmentFixed(6) = FlexColumnAlignmentSettings.flexAlignLeftCenter

            ' Columns 7, 9, 11 and 13 are narrow blank-caption columns, 200 wide with centred
            ' alignment. Each one sits directly before one of the four supplier columns.
            .MSHFlexGrid1.TextMatrix(0, 7) = ""
            .MSHFlexGrid1.ColWidth(7) = 200
            .MSHFlexGrid1.ColAlignment(7) = FlexColumnAlignmentSettings.flexAlignCenterCenter
            .MSHFlexGrid1.ColAlignmentFixed(7) = FlexColumnAlignmentSettings.flexAlignCenterCenter

            .MSHFlexGrid1.TextMatrix(0, 8) = "All Supplier"
            .MSHFlexGrid1.ColWidth(8) = 2000
            .MSHFlexGrid1.ColAlignment(8) = FlexColumnAlignmentSettings.flexAlignLeftCenter
            .MSHFlexGrid1.ColAlignmentFixed(8) = FlexColumnAlignmentSettings.flexAlignCenterCenter

            .MSHFlexGrid1.TextMatrix(0, 9) = ""
            .MSHFlexGrid1.ColWidth(9) = 200
            .MSHFlexGrid1.ColAlignment(9) = FlexColumnAlignmentSettings.flexAlignCenterCenter
            .MSHFlexGrid1.ColAlignmentFixed(9) = FlexColumnAlignmentSettings.flexAlignCenterCenter

            .MSHFlexGrid1.TextMatrix(0, 10) = "Master Supplier"
            .MSHFlexGrid1.ColWidth(10) = 2000
            .MSHFlexGrid1.ColAlignment(10) = FlexColumnAlignmentSettings.flexAlignLeftCenter
            .MSHFlexGrid1.ColAlignmentFixed(10) = FlexColumnAlignmentSettings.flexAlignCenterCenter

            .MSHFlexGrid1.TextMatrix(0, 11) = ""
            .MSHFlexGrid1.ColWidth(11) = 200
            .MSHFlexGrid1.ColAlignment(11) = FlexColumnAlignmentSettings.flexAlignCenterCenter
            .MSHFlexGrid1.ColAlignmentFixed(11) = FlexColumnAlignmentSettings.flexAlignCenterCenter

            .MSHFlexGrid1.TextMatrix(0, 12) = "Latest Purchase"
            .MSHFlexGrid1.ColWidth(12) = 2000
            .MSHFlexGrid1.ColAlignment(12) = FlexColumnAlignmentSettings.flexAlignLeftCenter
            .MSHFlexGrid1.ColAlignmentFixed(12) = FlexColumnAlignmentSettings.flexAlignCenterCenter

            .MSHFlexGrid1.TextMatrix(0, 13) = ""
            .MSHFlexGrid1.ColWidth(13) = 200
            .MSHFlexGrid1.ColAlignment(13) = FlexColumnAlignmentSettings.flexAlignCenterCenter
            .MSHFlexGrid1.ColAlignmentFixed(13) = FlexColumnAlignmentSettings.flexAlignCenterCenter

            .MSHFlexGrid1.TextMatrix(0, 14) = "Best Supplier"
            .MSHFlexGrid1.ColWidth(14) = 2000
            .MSHFlexGrid1.ColAlignment(14) = FlexColumnAlignmentSettings.flexAlignLeftCenter
            .MSHFlexGrid1.ColAlignmentFixed(14) = FlexColumnAlignmentSettings.flexAlignCenterCenter

            .MSHFlexGrid1.TextMatrix(0, 15) = "Packing"
            .MSHFlexGrid1.ColWidth(15) = 850
            .MSHFlexGrid1.ColAlignment(15) = FlexColumnAlignmentSettings.flexAlignRightCenter
            .MSHFlexGrid1.ColAlignmentFixed(15) = FlexColumnAlignmentSettings.flexAlignLeftCenter

            .MSHFlexGrid1.TextMatrix(0, 16) = "Rate"
            .MSHFlexGrid1.ColWidth(16) = 1000
            .MSHFlexGrid1.ColAlignment(16) = FlexColumnAlignmentSettings.flexAlignRightCenter
            .MSHFlexGrid1.ColAlignmentFixed(16) = FlexColumnAlignmentSettings.flexAlignLeftCenter

            .MSHFlexGrid1.TextMatrix(0, 17) = "M.R.P"
            .MSHFlexGrid1.ColWidth(17) = 1000
            .MSHFlexGrid1.ColAlignment(17) = FlexColumnAlignmentSettings.flexAlignRightCenter
            .MSHFlexGrid1.ColAlignmentFixed(17) = FlexColumnAlignmentSettings.flexAlignLeftCenter

            .MSHFlexGrid1.TextMatrix(0, 18) = "Amount"
            .MSHFlexGrid1.ColWidth(18) = 1200
            .MSHFlexGrid1.ColAlignment(18) = FlexColumnAlignmentSettings.flexAlignRightCenter
            .MSHFlexGrid1.ColAlignmentFixed(18) = FlexColumnAlignmentSettings.flexAlignLeftCenter

            .MSHFlexGrid1.TextMatrix(0, 19) = "Pur Tax"
            .MSHFlexGrid1.ColWidth(19) = 1500
            .MSHFlexGrid1.ColAlignment(19) = FlexColumnAlignmentSettings.flexAlignLeftCenter
            .MSHFlexGrid1.ColAlignmentFixed(19) = FlexColumnAlignmentSettings.flexAlignLeftCenter

            .MSHFlexGrid1.TextMatrix(0, 20) = "Tax Amt"
            .MSHFlexGrid1.ColWidth(20) = 1000
            .MSHFlexGrid1.ColAlignment(20) = FlexColumnAlignmentSettings.flexAlignRightCenter
            .MSHFlexGrid1.ColAlignmentFixed(20) = FlexColumnAlignmentSettings.flexAlignLeftCenter

            .MSHFlexGrid1.TextMatrix(0, 21) = "Dis%"
            .MSHFlexGrid1.ColWidth(21) = 700
            .MSHFlexGrid1.ColAlignment(21) = FlexColumnAlignmentSettings.flexAlignRightCenter
            .MSHFlexGrid1.ColAlignmentFixed(21) = FlexColumnAlignmentSettings.flexAlignLeftCenter

            .MSHFlexGrid1.TextMatrix(0, 22) = "Dis Amt"
            .MSHFlexGrid1.ColWidth(22) = 800
            .MSHFlexGrid1.ColAlignment(22) = FlexColumnAlignmentSettings.flexAlignRightCenter
            .MSHFlexGrid1.ColAlignmentFixed(22) = FlexColumnAlignmentSettings.flexAlignLeftCenter

            .MSHFlexGrid1.TextMatrix(0, 23) = "Net Amt"
            .MSHFlexGrid1.ColWidth(23) = 1000
            .MSHFlexGrid1.ColAlignment(23) = FlexColumnAlignmentSettings.flexAlignRightCenter
            .MSHFlexGrid1.ColAlignmentFixed(23) = FlexColumnAlignmentSettings.flexAlignLeftCenter

            .MSHFlexGrid1.TextMatrix(0, 24) = "Company"
            .MSHFlexGrid1.ColWidth(24) = 2500
            .MSHFlexGrid1.ColAlignment(24) = FlexColumnAlignmentSettings.flexAlignLeftCenter
            .MSHFlexGrid1.ColAlignmentFixed(24) = FlexColumnAlignmentSettings.flexAlignLeftCenter


            ' Columns 25 to 32 and column 34 get a width of 1 and no alignment of their own. They
            ' stay in the grid and can hold cell values, but they are practically invisible.
            .MSHFlexGrid1.TextMatrix(0, 25) = "Spl1"
            .MSHFlexGrid1.ColWidth(25) = 1

            .MSHFlexGrid1.TextMatrix(0, 26) = "Spl2"
            .MSHFlexGrid1.ColWidth(26) = 1

            .MSHFlexGrid1.TextMatrix(0, 27) = "Spl3"
            .MSHFlexGrid1.ColWidth(27) = 1

            ' This caption repeats column 27's "Spl3" rather than continuing the numbering.
            ' Because the two columns are adjacent, it is one of the pairs that header merging can
            ' join.
            .MSHFlexGrid1.TextMatrix(0, 28) = "Spl3"
            .MSHFlexGrid1.ColWidth(28) = 1

            .MSHFlexGrid1.TextMatrix(0, 29) = "Ptp1"
            .MSHFlexGrid1.ColWidth(29) = 1

            .MSHFlexGrid1.TextMatrix(0, 30) = "Ptp2"
            .MSHFlexGrid1.ColWidth(30) = 1

            .MSHFlexGrid1.TextMatrix(0, 31) = "Ptp3"
            .MSHFlexGrid1.ColWidth(31) = 1

            .MSHFlexGrid1.TextMatrix(0, 32) = "Ptp3"
            .MSHFlexGrid1.ColWidth(32) = 1

            ' Column 33 lies between the hidden columns but is given a normal visible width, so it
            ' shows on screen.
            .MSHFlexGrid1.TextMatrix(0, 33) = "GEN BY"
            .MSHFlexGrid1.ColWidth(33) = 2100

            .MSHFlexGrid1.TextMatrix(0, 34) = ""
            .MSHFlexGrid1.ColWidth(34) = 1

            ' Column 35 is the last index that Cols = 36 allows. It has a width but no alignment
            ' setting, so it keeps the grid's default alignment.
            .MSHFlexGrid1.TextMatrix(0, 35) = "Net Rate"
            .MSHFlexGrid1.ColWidth(35) = 900


            ' Merging is switched on for the header row only. Data rows added later are not merged
            ' unless their own MergeRow flag is set.
            .MSHFlexGrid1.MergeRow(0) = True
            ' Rows goes from 2 back to 1, so the grid is left holding only the fixed header row,
            ' ready for data rows to be added.
            .MSHFlexGrid1.Rows = .MSHFlexGrid1.Rows - 1
            ' The loop walks every column from 0 to Cols - 1, selecting each header cell through
            ' Row and Col and then setting its own cell colours. As a side effect, the grid's
            ' current cell is left at row 0, column 35 when the loop ends.
            For C = 0 To .MSHFlexGrid1.Cols - 1
                .MSHFlexGrid1.Row = 0
                .MSHFlexGrid1.Col = C
                .MSHFlexGrid1.CellBackColor = .MSHFlexGrid1.BackColorFixed
                .MSHFlexGrid1.CellForeColor = .MSHFlexGrid1.ForeColorFixed
            Next

        End With

    End Sub

#End Region


End Module
