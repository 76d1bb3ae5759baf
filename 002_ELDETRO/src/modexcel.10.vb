' Exports a hierarchical flex grid's selection, or the whole grid, to PDF by copying its cell text
' into a new Excel workbook and printing the workbook's sheets to the Acrobat Distiller printer.
' ExportToPDF first requires that printer. It hands grids with a red cell in row 1 to
' CopyToPDFSelected and grids with a zero-width column to CopyToPDF_WIDTH. Otherwise it builds a
' two-dimensional array of header and data text, writes it to the sheet in one range assignment,
' formats it, adds a title from a Label3 control and prints. The row offset for the data copy is
' kept in common.rr.
Imports System.Security.Cryptography.X509Certificates
Imports System.IO.Compression
Imports Microsoft.Office.Interop
Imports System.ServiceProcess
Imports System.Drawing.Printing

Partial Module modexcel

    ''' <summary>
    ''' StRow1 and StCol1 are the 1-based Excel cell where the header row lands; the default row 2
    ''' leaves row 1 free for the title written near the end.
    ''' </summary>
    Public Sub ExportToPDF(ByRef target As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid, Optional ByRef StRow1 As Object = 2, Optional ByRef StCol1 As Object = 1, Optional ByRef RTitle As Object = Nothing)


        ' Any failing statement is skipped and the next one runs, so errors from Excel or the
        ' control lookup never reach the caller.
        On Error Resume Next


        Dim rowst, rowed, rowTot, colst, coled, ColTot, xlRow, xlCol, xlSt_r, xlst_c, rowAdj As Object
        Dim xlBook, xlSheet As Object
        Dim exlxip_array(,) As Object
        Dim exrl, exCol As Integer
        Dim i2 As Integer
        Dim Bar As Boolean

        Dim xx1 As String = String.Empty
        ' Printer names are compared case-insensitively and blank names are ignored; the first
        ' match ends the scan.
        For i2 = 0 To System.Drawing.Printing.PrinterSettings.InstalledPrinters.Count - 1
            xx1 = ""
            xx1 = System.Drawing.Printing.PrinterSettings.InstalledPrinters.Item(i2)
            If xx1.Trim.Length > 0 Then

                If UCase(xx1) = UCase("Acrobat Distiller") Then
                    Bar = True
                    Exit For
                End If
            End If
        Next i2

        If Bar = False Then
            MsgBox("Acrobat Reader Not Installed With Full Features", MsgBoxStyle.Information)
            GoTo aa
        End If


        'EXCLUDE HIDDEN COLUMN
        Dim intSelRow, intSelCol, intSelColSel, intSelRowSel As Short
        Dim LngLoop As Object
        Dim BlHidColPresent As Boolean

        ' The selection is saved because the scans below move the current cell by setting Row and
        ' Col.
        intSelRow = target.Row
        intSelRowSel = target.RowSel
        intSelCol = target.Col
        intSelColSel = target.ColSel


        'CHECK FOR HIDDEN COLUMN 1ST
        For LngLoop = 0 To target.Cols - 1

            ' Only row 1 is tested for a red background, and the first red cell stops the scan.
            target.Row = 1
            target.Col = LngLoop
            If target.CellBackColor.Equals(System.Drawing.Color.Red) Then
                BlHidColPresent = True
                Exit For
            End If

        Next

        ' The saved selection is put back before delegating, so the helper sees what the user
        ' selected.
        If BlHidColPresent = True Then
            target.Row = CShort(intSelRow)
            target.Col = CShort(intSelCol)
            target.RowSel = CShort(intSelRowSel)
            target.ColSel = CShort(intSelColSel)
            CopyToPDFSelected(target, StRow1, StCol1)
            Exit Sub
        End If

        For LngLoop = 0 To target.Cols - 1

            target.Row = 1
            target.Col = LngLoop
            If target.ColWidth(LngLoop) = 0 Then
                BlHidColPresent = True
                Exit For
            End If

        Next

        If BlHidColPresent = True Then
            target.Row = CShort(intSelRow)
            target.Col = CShort(intSelCol)
            target.RowSel = CShort(intSelRowSel)
            target.ColSel = CShort(intSelColSel)
            CopyToPDF_WIDTH(target, StRow1, StCol1)
            Exit Sub
        End If

        target.Row = CShort(intSelRow)
        target.Col = CShort(intSelCol)
        target.RowSel = CShort(intSelRowSel)
        target.ColSel = CShort(intSelColSel)


        ' xlSheet holds the Excel application and xlBook its first worksheet.
        xlSheet = CreateObject("Excel.Application")
        xlSheet.workbooks.add()
        xlBook = xlSheet.ActiveWorkbook.Sheets(1)


        '####################### BEGIN OF ROW DETECITON ################
        If target.Row = target.RowSel Then


            ' With no row span, the whole grid is exported. For example, Rows = 10 gives rowTot =
            ' 10, and with rr = 1 the data loop reads grid rows 1 to 9, skipping header row 0.
            common.rr = 1
            rowAdj = 0
            rowst = 0
            rowed = target.Rows
            rowTot = rowed - rowst
        Else
            ' For a row span such as rows 3 to 5, rowTot = 3, and with rr = 0 and rowAdj = 1 the
            ' loop reads exactly rows 3, 4 and 5.
            common.rr = 0
            rowAdj = 1
            If target.RowSel > target.Row Then
                rowst = target.Row
                rowed = target.RowSel
                rowTot = (rowed - rowst) + 1
            ElseIf target.Row > target.RowSel Then
                rowst = target.RowSel
                rowed = target.Row
                rowTot = (rowed - rowst) + 1
            End If

        End If

        '########################## END OF ROW DETECITON  ##########################


        If target.Col <> target.ColSel Then


            If target.ColSel > target.Col Then
                colst = target.Col
                coled = target.ColSel
                ColTot = (coled - colst) + 1

            ElseIf target.Col > target.ColSel Then
                colst = target.ColSel
                coled = target.Col
                ColTot = (coled - colst) + 1

            End If

        Else
            If target.Row <> target.RowSel And target.Col = target.ColSel Then
                colst = target.Col
                coled = target.Col
                ColTot = (coled - colst) + 1
            Else
                ' When neither rows nor columns span, every column from 0 to Cols - 1 is exported.
                colst = 0
                coled = target.Cols
                ColTot = coled - colst
            End If
        End If

        ' Array row 0 receives grid header row 0. The extra row and column are never filled and
        ' stay empty.
        ReDim exlxip_array(rowTot + 1, ColTot + 1)



        xlRow = -1

        xlCol = -1

        xlst_c = 0
        xlSt_r = 0
        xlCol = -1
        xlst_c = 0
        For exCol = 0 To ColTot - 1
            xlCol = xlCol + 1
            xlst_c = colst + xlCol
            exlxip_array(0, xlCol) = target.TextMatrix(0, xlst_c)
        Next exCol


        xlRow = 0
        xlCol = -1
        xlst_c = 0
        xlSt_r = 1
        ' The upper bound is rowTot - 2 in whole-grid mode and rowTot - 1 for a selection,
        ' matching the row counts traced above.
        For exrl = 0 To rowTot - (2 - rowAdj)
            xlSt_r = rowst + xlRow + common.rr
            xlCol = -1
            xlRow = xlRow + 1
            xlst_c = 0
            For exCol = 0 To ColTot - 1
                xlCol = xlCol + 1
                xlst_c = colst + xlCol

                exlxip_array(xlRow, xlCol) = target.TextMatrix(xlSt_r, xlst_c)
            Next exCol
        Next exrl
        With xlBook
            ' Assigning the array to Range.Value fills the cells by position in one call. The
            ' range is rowTot + 2 rows by ColTot + 1 columns.
            .Range(.cells(StRow1, StCol1), .cells(StRow1 + rowTot + 1, StCol1 + ColTot)).value = exlxip_array
            'NOW THE FORMATTING PART
            For xlCol = 0 To ColTot - 1
                NormalizeExcelDataColumn(xlBook, StRow1 + 1, StRow1 + rowTot, StCol1 + xlCol)
            Next

            For xlCol = 1 To ColTot
                With .cells(StRow1, xlCol)
                    .BorderAround(1)
                    .Font.Bold = True
                End With

            Next

            xlSheet.cells.EntireColumn.AutoFit()




            ' A form holding a single control is searched three levels down through first children
            ' to find Label3.
            If target.FindForm.Controls.Count = 1 Then
                xlSheet.cells(1, 1) = target.FindForm.Controls(0).Controls(0).Controls("Label3").Text
            Else
                xlSheet.cells(1, 1) = target.FindForm.Controls("Label3").Text
            End If
            xlSheet.cells(1, 1).Font.Bold = True


            xlSheet.ActivePrinter.TopMargin = 0.5


            ' All sheets go to the Distiller printer, then the workbook closes unsaved and Excel
            ' quits, so no Excel instance stays open.
            xlSheet.ActiveWorkbook.Sheets.PrintOutEx(ActivePrinter:="Acrobat Distiller")
            xlSheet.ActiveWorkbook.Close(False)
            xlSheet.Application.Quit()
            xlSheet = Nothing

        End With



aa:
    End Sub


End Module
