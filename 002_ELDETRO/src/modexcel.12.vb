' Exports rows of a hierarchical flex grid to a new Excel workbook and prints that sheet to a
' named printer. Two near-identical routines do this and differ only in which columns they keep.
' Each one first works out a row range from the grid selection and stores a row offset in
' common.rr. It then lists the wanted column indexes and fills a two-dimensional array with a
' header row and the chosen rows. Finally it writes the array to the sheet in one range
' assignment, then formats, titles and prints the sheet, and closes the workbook without saving.
Option Strict Off
Option Explicit On

Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Partial Module modexcel
    ''' <summary>
    ''' Exports only the columns whose cell in grid row 1 has a red background. StRow1 and StCol1
    ''' give the top-left sheet cell of the pasted block.
    ''' </summary>
    Public Sub CopyToPDFSelected(ByRef target As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid, Optional ByRef StRow1 As Object = 1, Optional ByRef StCol1 As Object = 1)
        ' Any runtime error is skipped silently, so a missing label or printer still lets the
        ' remaining steps run.
        On Error Resume Next
        Dim Increm, Srow, Erow, Noofrow As Object
        ' With a multi-row selection, Srow is the smaller end and Erow the larger, whichever way
        ' the user dragged. Row=5 and RowSel=3 give Srow=3, Erow=5 and Noofrow=3. With no
        ' multi-row selection, every row is taken.
        If Not target.Row = target.RowSel Then
            common.rr = 0
            Increm = 1
            If target.RowSel > target.Row Then
                Srow = target.Row
                Erow = target.RowSel
                Noofrow = (Erow - Srow) + 1
            Else
                If target.Row > target.RowSel Then
                    Srow = target.RowSel
                    Erow = target.Row
                    Noofrow = (Erow - Srow) + 1
                End If
            End If
        Else
            ' An offset of 1 skips fixed header row 0. Together with Increm=0, the row loop then
            ' runs Rows-1 times. For example, Rows=10 exports grid rows 1 to 9.
            common.rr = 1
            Increm = 0
            Srow = 0
            Erow = target.Rows
            Noofrow = Erow - Srow
        End If
        Dim iCol, x, y, fg, kk, book As Object
        Dim m_data(,) As Object
        Dim i, j As Integer
        Dim app, sheet As Object
        Dim ncol As Short = -1
        Dim Val() As Object
        Dim DataExport As Boolean
        For iCol = 0 To target.Cols - 1 Step 1
            target.Row = 1
            target.Col = iCol
            ' Red background in row 1 marks a column for export. Val collects the marked column
            ' indexes from left to right.
            If target.CellBackColor.Equals(Color.Red) Then
                ncol = ncol + 1
                ReDim Preserve Val(ncol)
                Val(ncol) = iCol
                DataExport = True
            End If
        Next
        ' If no column qualifies, Excel is never started and nothing is printed.
        If DataExport Then
            app = CreateObject("Excel.Application")
            app.Workbooks.Add()
            sheet = app.ActiveWorkbook.Sheets(1)
            Dim TempCol1 As Object = Val(0)
            Dim TempCol As Object = Val(UBound(Val))
            Dim Temp As Object = (UBound(Val) - LBound(Val)) + 1
            ' Array row 0 holds the headers, and rows 1 to Noofrow hold data. Temp is the number
            ' of selected columns.
            ReDim m_data(Noofrow + 1, Temp + 1)
            x = -1
            y = -1
            kk = 0
            fg = 0
            y = -1
            kk = 0
            ' Headers are taken from grid row 0 of each selected column, in the order stored in
            ' Val.
            For j = 0 To (Temp - 1) Step 1
                y = y + 1
                kk = Val(j)
                m_data(0, y) = target.get_TextMatrix(0, kk)
            Next
            x = 0
            y = -1
            kk = 0
            fg = 1
            ' The grid row is computed before x is incremented, so the first data row read is
            ' Srow+rr. With a selection from 3 to 5, three passes read rows 3, 4 and 5.
            For i = 0 To (Noofrow - (2 - Increm)) Step 1
                fg = (Srow + x) + common.rr
                y = -1
                x = x + 1
                kk = 0
                For j = 0 To (Temp - 1) Step 1
                    y = y + 1
                    kk = Val(j)
                    m_data(x, y) = target.get_TextMatrix(fg, kk)
                Next
            Next
            ' The target range is Noofrow+2 rows by Temp+1 columns, matching the array bounds, so
            ' the whole array lands in one write.
            sheet.Range(sheet.cells(StRow1, StCol1), sheet.cells(StRow1 + Noofrow + 1, StCol1 + Temp)).Value = VB6.CopyArray(m_data)
            ' Borders and bold are applied to columns 1 to Temp of row StRow1, whatever StCol1 is.
            For y = 1 To Temp Step 1
                With sheet.cells(StRow1, y)
                    .BorderAround(1)
                    .Font.Bold = True
                End With
            Next
            app.cells.EntireColumn.AutoFit()
            ' Label3 is looked up three container levels down when the form has a single control,
            ' and directly on the form otherwise. Its text overwrites sheet cell A1 as a title.
            If target.FindForm.Controls.Count = 1 Then
                app.cells(1, 1) = target.FindForm.Controls(0).Controls(0).Controls("Label3").Text
            Else
                app.cells(1, 1) = target.FindForm.Controls("Label3").Text
            End If
            app.cells(1, 1).Font.Bold = True
            ' The sheet is printed to the printer named here. The workbook is then closed without
            ' saving, and Excel is quit.
            app.ActiveWorkbook.Sheets(1).PrintOut(ActivePrinter:="Acrobat Distiller")
            app.ActiveWorkbook.Close(False)
            app.Application.Quit()
            book = Nothing
            app = Nothing
        End If
    End Sub
    ''' <summary>
    ''' Same export as CopyToPDFSelected, except that a column is kept when its width is not zero,
    ''' so hidden columns are left out.
    ''' </summary>
    Public Sub CopyToPDF_WIDTH(ByRef target As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid, Optional ByRef StRow1 As Object = 1, Optional ByRef StCol1 As Object = 1)
        On Error Resume Next
        Dim Increm, Srow, Erow, Noofrow As Object
        If Not target.Row = target.RowSel Then
            common.rr = 0
            Increm = 1
            If target.RowSel > target.Row Then
                Srow = target.Row
                Erow = target.RowSel
                Noofrow = (Erow - Srow) + 1
            Else
                If target.Row > target.RowSel Then
                    Srow = target.RowSel
                    Erow = target.Row
                    Noofrow = (Erow - Srow) + 1
                End If
            End If
        Else
            common.rr = 1
            Increm = 0
            Srow = 0
            Erow = target.Rows
            Noofrow = Erow - Srow
        End If
        Dim iCol, x, y, fg, kk, book As Object
        Dim m_data(,) As Object
        Dim i, j As Integer
        Dim app, sheet As Object
        Dim ncol As Short = -1
        Dim Val() As Object
        Dim DataExport As Boolean
        For iCol = 0 To target.Cols - 1 Step 1
            target.Row = 1
            target.Col = iCol
            ' A zero width is how this routine recognises a hidden column. Every column with any
            ' width, including the first, is exported in order.
            If target.get_ColWidth(iCol) <> 0 Then
                ncol = ncol + 1
                ReDim Preserve Val(ncol)
                Val(ncol) = iCol
                DataExport = True
            End If
        Next
        If DataExport Then
            app = CreateObject("Excel.Application")
            app.Workbooks.Add()
            sheet = app.ActiveWorkbook.Sheets(1)
            Dim TempCol1 As Object = Val(0)
            Dim TempCol As Object = Val(UBound(Val))
            Dim Temp As Object = (UBound(Val) - LBound(Val)) + 1
            ReDim m_data(Noofrow + 1, Temp + 1)
            x = -1
            y = -1
            kk = 0
            fg = 0
            y = -1
            kk = 0
            For j = 0 To (Temp - 1) Step 1
                y = y + 1
                kk = Val(j)
                m_data(0, y) = target.get_TextMatrix(0, kk)
            Next
            x = 0
            y = -1
            kk = 0
            fg = 1
            For i = 0 To (Noofrow - (2 - Increm)) Step 1
                fg = (Srow + x) + common.rr
                y = -1
                x = x + 1
                kk = 0
                For j = 0 To (Temp - 1) Step 1
                    y = y + 1
                    kk = Val(j)
                    m_data(x, y) = target.get_TextMatrix(fg, kk)
                Next
            Next
            sheet.Range(sheet.cells(StRow1, StCol1), sheet.cells(StRow1 + Noofrow + 1, StCol1 + Temp)).Value = VB6.CopyArray(m_data)
            For y = 1 To Temp Step 1
                With sheet.cells(StRow1, y)
                    .BorderAround(1)
                    .Font.Bold = True
                End With
            Next
            app.cells.EntireColumn.AutoFit()
            If target.FindForm.Controls.Count = 1 Then
                app.cells(1, 1) = target.FindForm.Controls(0).Controls(0).Controls("Label3").Text
            Else
                app.cells(1, 1) = target.FindForm.Controls("Label3").Text
            End If

            app.cells(1, 1).Font.Bold = True
            app.ActiveWorkbook.Sheets(1).PrintOut(ActivePrinter:="Acrobat Distiller")
            app.ActiveWorkbook.Close(False)
            app.Application.Quit()
            book = Nothing
            app = Nothing
        End If
    End Sub

End Module
