' Prepares the stock-transfer detail grid on a form passed in late-bound. Sk_ResizeStockTfrDtlGrid
' rebuilds MSHFlexGrid1 as a single fixed header row with eight columns, each with a caption, a
' width and an alignment. It then reads the stocktransfer table through the shared connection
' G_Con and keeps one date in the grid's Tag. Finally it places the current cell on the first data
' row.
Partial Module Stra

    Public pmsessgballStockTransfer As New pmsEssGbNetAll

    Sub Sk_ResizeStockTfrDtlGrid(ByVal strans As Object)
        ' Any failing step is skipped and the next statement runs, including reads from an empty
        ' stocktransfer table, so the grid setup never raises to the caller.
        On Error Resume Next
        Dim rs As New ADODB.Recordset
        With strans
            ' Row 0 is the fixed header and row 1 the only data row, which the last lines select.
            .MSHFlexGrid1.Rows = 2
            .MSHFlexGrid1.Cols = 8
            .MSHFlexGrid1.FixedRows = 1
            .MSHFlexGrid1.BackColorFixed = System.Drawing.ColorTranslator.FromOle(&HFFFFC0)
            .MSHFlexGrid1.ForeColor = System.Drawing.ColorTranslator.FromOle(&H80000012)
            .MSHFlexGrid1.ForeColorFixed = System.Drawing.ColorTranslator.FromOle(&H80000012)
            .MSHFlexGrid1.ForeColorSel = System.Drawing.ColorTranslator.FromOle(&H8000000E)

            ' Columns 0 to 7 match Cols = 8; each gets header text, a width in twips and alignment
            ' value 1 for both data and header cells.
            .MSHFlexGrid1.TextMatrix(0, 0) = "PRODUCT NAME"
            .MSHFlexGrid1.ColWidth(0) = 3100
            .MSHFlexGrid1.ColAlignment(0) = 1
            .MSHFlexGrid1.ColAlignmentFixed(0) = 1

            ' The batch column's caption comes from batchName() rather than a fixed string.
            .MSHFlexGrid1.TextMatrix(0, 1) = batchName()
            .MSHFlexGrid1.ColWidth(1) = 1800
            .MSHFlexGrid1.ColAlignment(1) = 1
            .MSHFlexGrid1.ColAlignmentFixed(1) = 1

            .MSHFlexGrid1.TextMatrix(0, 2) = "FROM GODOWN"
            .MSHFlexGrid1.ColWidth(2) = 1800
            .MSHFlexGrid1.ColAlignment(2) = 1
            .MSHFlexGrid1.ColAlignmentFixed(2) = 1

            .MSHFlexGrid1.TextMatrix(0, 3) = "TO GODOWN"
            .MSHFlexGrid1.ColWidth(3) = 1700
            .MSHFlexGrid1.ColAlignment(3) = 1
            .MSHFlexGrid1.ColAlignmentFixed(3) = 1

            .MSHFlexGrid1.TextMatrix(0, 4) = "QUANTITY"
            .MSHFlexGrid1.ColWidth(4) = 2000
            .MSHFlexGrid1.ColAlignment(4) = 1
            .MSHFlexGrid1.ColAlignmentFixed(4) = 1

            .MSHFlexGrid1.TextMatrix(0, 5) = "PRODUCT CODE"
            .MSHFlexGrid1.ColWidth(5) = 2000
            .MSHFlexGrid1.ColAlignment(5) = 1
            .MSHFlexGrid1.ColAlignmentFixed(5) = 1

            .MSHFlexGrid1.TextMatrix(0, 6) = "AMOUNT"
            .MSHFlexGrid1.ColWidth(6) = 2000
            .MSHFlexGrid1.ColAlignment(6) = 1
            .MSHFlexGrid1.ColAlignmentFixed(6) = 1

            .MSHFlexGrid1.TextMatrix(0, 7) = "PROD POS"
            .MSHFlexGrid1.ColWidth(7) = 1000
            .MSHFlexGrid1.ColAlignment(7) = 1
            .MSHFlexGrid1.ColAlignmentFixed(7) = 1

            ' Only the current record after opening is read; a non-null sdate is stored as
            ' two-digit day, two-digit month and four-digit year, and a null sdate leaves Tag
            ' empty.
            rs.Open("Select * From stocktransfer", G_Con, 2, -1)
            If Not IsDBNull(rs.Fields("sdate").Value) Then
                .MSHFlexGrid1.Tag = Format(CDate(rs.Fields("sdate").Value), "dd/MM/yyyy")
            Else
                .MSHFlexGrid1.Tag = ""
            End If
            If Not rs Is Nothing Then rs.Close()
            ' The current cell becomes the batch column of the first data row.
            .MSHFlexGrid1.Row = 1
            .MSHFlexGrid1.Col = 1
        End With
        rs = Nothing
    End Sub

End Module
