' Exports the contents of a hierarchical flex grid to a new Excel workbook and saves it as
' ExcelRpt.xls in the WArea folder. CopyToExcelMail works out the rows and columns to take from
' the grid's selection. It can narrow the columns to those flagged by a red first-row cell, writes
' a header row from grid row 0, and then writes each kept column as one vertical block below it.
' When there are more rows than the installed Excel allows, they are written in windows sized to
' that limit, and a progress window can cancel the export. Header styling, alignment, the title
' and layout helpers run last, before the file is saved and Excel is closed.
Imports Microsoft.Office.Interop
Imports Microsoft.VisualBasic.Compatibility

Partial Module modexcel

    ''' <summary>
    ''' Returns 0 until the file is saved, then 1, so a cancelled export returns 0. StRow1 is the
    ''' sheet row for the header, and data starts one row lower; StCol1 is the first sheet column.
    ''' StRow1 is ByRef and is advanced during the export, so a variable passed for it comes back
    ''' changed. RTitle, when given, replaces the title read from the form.
    ''' </summary>
    Public Function CopyToExcelMail(ByRef target As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid,
                                       Optional ByRef StRow1 As Object = 2, Optional ByRef StCol1 As Object = 1, _
                                       Optional ByRef RTitle As Object = Nothing) As Object
        ' Every failing statement is skipped and execution moves on, so an Excel or grid error
        ' does not stop the function from reaching the save and returning 1.
        On Error Resume Next
        Dim CurrentRow, CurrentCol, LastRow, LastCol, NoOfRowsToExport, ColArr(,), RowCnt, ColCnt, CurrGridRow, PageNoExcelRow, Cri, ci
        Dim ExcelSheet, ExcelSheet1, ExcelCol, ExcelRow, ColFlag, DGridRow, MaxRowsPerPage, LeftFixedColsCount
        Dim FromRow, ToRow, Crad, Cra, Teb, filname, Rstr
        Dim ProgMax, ProgValue As Integer

        Dim gstrProgressTitle As String = String.Empty

        CopyToExcelMail = 0
        ' A throwaway Excel instance is started only to read its version and is closed at once.
        ' Version 12 or later allows 1,000,000 rows per window; older versions allow 65,535.
        Dim ExcelApp_ID = CreateObject("Excel.Application")

        '------------------excel 2007 and above version support
        MaxRowsPerPage = 65535
        If ExcelApp_ID.Version >= 12 Then MaxRowsPerPage = 1000000 Else MaxRowsPerPage = 65535
        ExcelApp_ID.Quit()

        ' A multi-cell selection exports its rectangle, except when both column ends sit in the
        ' first non-fixed column, which exports rows 1 through RowSel across every column. A
        ' single-cell selection exports every data row and column. Row 0 is never taken as data
        ' because it supplies the header. LeftFixedColsCount ends as the last column index in the
        ' whole-width cases and as the column count for a rectangle.
        If target.Row <> target.RowSel Or target.Col <> target.ColSel Then
            If (target.Col = target.FixedCols And target.ColSel = target.FixedCols) Then
                CurrentRow = 1
                LastRow = target.RowSel
                CurrentCol = 0
                LastCol = target.Cols - 1
                NoOfRowsToExport = Val(LastRow) - Val(CurrentRow) + 1
                LeftFixedColsCount = target.Cols - 1
            Else
                CurrentRow = target.Row
                LastRow = target.RowSel
                CurrentCol = target.Col
                LastCol = target.ColSel
                NoOfRowsToExport = Val(LastRow) - Val(CurrentRow) + 1
                LeftFixedColsCount = Val(LastCol) - Val(CurrentCol) + 1
            End If
        Else
            CurrentRow = 1
            LastRow = target.Rows - 1
            CurrentCol = 0
            LastCol = target.Cols - 1
            NoOfRowsToExport = target.Rows - 1
            LeftFixedColsCount = target.Cols - 1
        End If

        ' This scan moves the grid's current cell, so it must come after Row, RowSel, Col and
        ' ColSel are read above. A red background in row 1 of any column switches the export to
        ' marked columns only.
        Dim DoCols As Boolean = False
        For ci = 0 To target.Cols - 1
            target.Row = 1
            target.Col = ci
            If target.CellBackColor.Equals(Color.Red) Then
                DoCols = True
                Exit For
            End If
        Next

        ' ColData is used as a marker: 50 for a column to keep (red in row 1, or a fixed column)
        ' and 0 otherwise, and later loops test for 50. Only columns inside the selected range are
        ' counted. For example, two fixed columns plus three red ones give LeftFixedColsCount = 5.
        If DoCols Then
            ColCnt = 0
            For ci = CurrentCol To LastCol
                target.Row = 1
                target.Col = ci
                If target.CellBackColor.Equals(Color.Red) Or ci <= target.FixedCols - 1 Then
                    ColCnt += 1
                    target.ColData(ci) = 50
                Else
                    target.ColData(ci) = 0
                End If
            Next
            LeftFixedColsCount = Val(ColCnt)
        End If

        Dim ExcelBook = CreateObject("Excel.Application")
        ExcelBook.Workbooks.Add()
        ExcelSheet = ExcelBook.ActiveWorkbook.Sheets(1)

        'Check if hidden cols in the middle & copy to excel
        ReDim ColArr(0, LeftFixedColsCount)
        ExcelCol = 0
        For CurrGridRow = CurrentCol To LastCol
            If Not DoCols Or target.ColData(CurrGridRow) = 50 Then
                ColArr(0, ExcelCol) = target.TextMatrix(0, CurrGridRow)
                ExcelCol = ExcelCol + 1
            End If
        Next
        ExcelSheet.Range(ExcelSheet.cells(StRow1, StCol1), ExcelSheet.cells(StRow1, LeftFixedColsCount + StCol1)).value = VB6.CopyArray(ColArr)

        ' ExcelRow keeps the header row because StRow1 moves on once data writing starts; the
        ' header styling loop below uses it.
        ExcelRow = StRow1

        ' The windowed path restarts from grid row 1 and writes rows in slices of MaxRowsPerPage.
        ' With 2,500,000 rows and a limit of 1,000,000, the slices are rows 1–1,000,000,
        ' 1,000,001–2,000,000 and 2,000,001–2,500,000, the last one clipped to DGridRow. Exit Do
        ' fires after the slice that ends at DGridRow.
        If NoOfRowsToExport > MaxRowsPerPage Then
            DGridRow = NoOfRowsToExport
            StRow1 = StRow1 + 1
            NoOfRowsToExport = MaxRowsPerPage
            FromRow = 1
            ToRow = MaxRowsPerPage
            CurrentRow = 1
            LastRow = NoOfRowsToExport
            PageNoExcelRow = 0
            Do Until Val(NoOfRowsToExport) > Val(DGridRow)
                For Cri = CurrentCol To LastCol Step 1
                    ColFlag = 0
                    If Not DoCols Or target.ColData(Cri) = 50 Then
                        ' Each column becomes a one-column 2D array with one element per grid row
                        ' in the slice, so it can be assigned to a vertical range in a single
                        ' call; RowCnt stays 0 as the column index.
                        ReDim ColArr(NoOfRowsToExport - CurrentRow, 0)
                        RowCnt = 0
                        Crad = 0
                        For CurrGridRow = CurrentRow To LastRow
                            ' Each cell value goes through GetExcelExportValue together with its
                            ' header text and whether IsGridDateColumn reports the column as a
                            ' date column.
                            ColArr(Crad, RowCnt) = GetExcelExportValue(target.TextMatrix(CurrGridRow, Cri), _
                                                                       target.TextMatrix(0, Cri), _
                                                                       IsGridDateColumn(target, Cri, _
                                                                       target.TextMatrix(0, Cri)))
                            If InStr(UCase(target.TextMatrix(CurrGridRow, Cri)), "-") > 0 Then
                                ColFlag = 5
                            End If
                            Crad = Crad + 1
                        Next
                        If target.ColAlignment(Cri) >= 0 And target.ColAlignment(Cri) <= 6 Then
                            ColFlag = 5
                        End If
                        ' PrepareExcelDateColumn runs on the target range before the values are
                        ' assigned, and NormalizeExcelDataColumn runs after; both cover the same
                        ' rows as the array.
                        PrepareExcelDateColumn(ExcelSheet, StRow1, (StRow1 + NoOfRowsToExport) - CurrentRow, _
                                               StCol1 + PageNoExcelRow, target.TextMatrix(0, Cri))
                        ExcelSheet.Range(ExcelSheet.cells(StRow1, StCol1 + PageNoExcelRow), ExcelSheet.cells((StRow1 + NoOfRowsToExport) - CurrentRow, StCol1 + PageNoExcelRow)).value = VB6.CopyArray(ColArr)
                        NormalizeExcelDataColumn(ExcelSheet, StRow1, (StRow1 + NoOfRowsToExport) - CurrentRow, _
                                                 StCol1 + PageNoExcelRow)
                        ' PageNoExcelRow counts the columns written so far and gives the sheet
                        ' column offset from StCol1, so skipped grid columns leave no gaps in the
                        ' sheet.
                        PageNoExcelRow = PageNoExcelRow + 1
                    End If
                Next
                If NoOfRowsToExport = DGridRow Then Exit Do
                If NoOfRowsToExport + MaxRowsPerPage > DGridRow Then
                    NoOfRowsToExport = DGridRow
                    StRow1 = StRow1 + MaxRowsPerPage
                    CurrentRow = CurrentRow + MaxRowsPerPage
                    LastRow = NoOfRowsToExport
                Else
                    NoOfRowsToExport = NoOfRowsToExport + MaxRowsPerPage
                    StRow1 = StRow1 + MaxRowsPerPage
                    CurrentRow = CurrentRow + MaxRowsPerPage
                    LastRow = NoOfRowsToExport
                End If
                ' Progress is reported as rows completed out of DGridRow. A positive result from
                ' Sk_SetProgress hides the window and leaves with the return value still 0,
                ' without saving.
                ProgMax = CInt(Val(DGridRow))
                ProgValue = CInt(Val(NoOfRowsToExport))
                filname = ""
                Sk_ShowProgressWnd(ProgMax, ProgValue, "Please Wait !!! Preparing Report.....", filname, Nothing, True, 1, 6)
                gstrProgressTitle = "Generating Xls ...."
                Rstr = Sk_SetProgress(gstrProgressTitle, ProgMax, ProgValue, True)
                If Val(Rstr) > 0 Then Sk_HideProgressWnd() : Exit Function
            Loop
        Else
            ' In the single-pass path, data starts on the row below the header. With the default
            ' StRow1 of 2 and grid rows 1–10, the header sits on row 2 and the data fills rows 3
            ' to 3 + 10 − 1 = 12, which matches the ten-element array.
            StRow1 = StRow1 + 1
            PageNoExcelRow = 0
            For Cri = CurrentCol To LastCol Step 1
                ColFlag = 0

                If Not DoCols Or target.ColData(Cri) = 50 Then
                    ReDim ColArr(LastRow - CurrentRow, 0)
                    RowCnt = 0
                    Crad = 0
                    For CurrGridRow = CurrentRow To LastRow
                        ColArr(Crad, RowCnt) = GetExcelExportValue(target.TextMatrix(CurrGridRow, Cri), _
                                                                   target.TextMatrix(0, Cri), _
                                                                   IsGridDateColumn(target, Cri, _
                                                                   target.TextMatrix(0, Cri)))
                        If InStr(UCase(target.TextMatrix(CurrGridRow, Cri)), "-") > 0 Then
                            ColFlag = 5
                        End If
                        Crad = Crad + 1
                    Next
                    If target.ColAlignment(Cri) >= 0 And target.ColAlignment(Cri) <= 6 Then
                        ColFlag = 5
                    End If
                    PrepareExcelDateColumn(ExcelSheet, StRow1, (StRow1 + LastRow) - CurrentRow, _
                                           StCol1 + PageNoExcelRow, target.TextMatrix(0, Cri))
                    ExcelSheet.Range(ExcelSheet.cells(StRow1, StCol1 + PageNoExcelRow), ExcelSheet.cells((StRow1 + LastRow) - CurrentRow, StCol1 + PageNoExcelRow)).value = VB6.CopyArray(ColArr)
                    NormalizeExcelDataColumn(ExcelSheet, StRow1, (StRow1 + LastRow) - CurrentRow, _
                                             StCol1 + PageNoExcelRow)
                    PageNoExcelRow = PageNoExcelRow + 1
                End If
                ' Here progress is measured in columns, Cri out of LastCol, and a positive
                ' Sk_SetProgress result cancels the export the same way as in the windowed path.
                ProgMax = CInt(Val(LastCol))
                ProgValue = CInt(Val(Cri))
                filname = ""
                Sk_ShowProgressWnd(ProgMax, ProgValue, "Please Wait !!! Preparing Report.....", filname, Nothing, True, 1, 6)
                gstrProgressTitle = "Generating Xls ...."
                Rstr = Sk_SetProgress(gstrProgressTitle, ProgMax, ProgValue, True)
                If Val(Rstr) > 0 Then Sk_HideProgressWnd() : Exit Function
            Next
        End If

        ' Header cells from sheet column 1 through LeftFixedColsCount + 1 get a border and bold
        ' font. Each of these sheet columns takes its horizontal alignment from grid column Teb −
        ' 1, applied over every row of the sheet.
        For Teb = 1 To LeftFixedColsCount + 1
            With ExcelSheet.cells(ExcelRow, Teb)
                .BorderAround(1)
                .Font.Bold = True
            End With
            Cra = ExcelSheet.rows.Count
            ' The FlexGrid's left, centre and right alignment groups (0–2, 3–5 and 6–8) map to
            ' Excel alignment values 2, 3 and 4; any other value leaves Excel's default.
            If target.ColAlignment(Teb - 1) = 0 Or _
                target.ColAlignment(Teb - 1) = 1 Or _
                target.ColAlignment(Teb - 1) = 2 Then

                ExcelSheet.Range(ExcelSheet.cells(1, Teb), ExcelSheet.cells(Cra, Teb)).HorizontalAlignment = 2
            End If
            If target.ColAlignment(Teb - 1) = 3 Or _
            target.ColAlignment(Teb - 1) = 4 Or _
            target.ColAlignment(Teb - 1) = 5 Then

                ExcelSheet.Range(ExcelSheet.cells(1, Teb), ExcelSheet.cells(Cra, Teb)).HorizontalAlignment = 3
            End If
            If target.ColAlignment(Teb - 1) = 7 Or _
            target.ColAlignment(Teb - 1) = 6 Or _
            target.ColAlignment(Teb - 1) = 8 Then

                ExcelSheet.Range(ExcelSheet.cells(1, Teb), ExcelSheet.cells(Cra, Teb)).HorizontalAlignment = 4
            End If

        Next
        ' Application.Cells refers to the active sheet, which is the one just filled.
        ExcelBook.cells.EntireColumn.AutoFit()
        Dim RepTitle As String = String.Empty
        ' Without RTitle, the title comes from a control named Label3 on the grid's form. When the
        ' form holds exactly one top-level control, Label3 is looked up inside that control's
        ' first child instead.
        If Not IsNothing(RTitle) Then
            RepTitle = RTitle
        Else
            If target.FindForm.Controls.Count = 1 Then
                RepTitle = target.FindForm.Controls(0).Controls(0).Controls("Label3").Text
            Else
                RepTitle = target.FindForm.Controls("Label3").Text
            End If
        End If
        ' Both the header and layout helpers receive the exported column span, LeftFixedColsCount
        ' + 1.
        WriteStandardExcelReportHeader(ExcelSheet, LeftFixedColsCount + 1, RepTitle, _
                                       GetExcelCompanyTitle(target.FindForm))
        ApplyStandardExcelLayout(ExcelSheet, LeftFixedColsCount + 1, 4, 0)

        ' Any earlier ExcelRpt file, whatever its extension, is deleted so that SaveAs does not
        ' meet an existing file of that name.
        If Dir(WArea & "\ExcelRpt.*") <> "" Then Kill(WArea & "\ExcelRpt.*")

        'Need to create xls file ot msexcel acc. to export to excel format
        ExcelSheet.SaveAs(WArea & "\ExcelRpt.xls")
        ' Excel is quit and the references are dropped before the success value is set.
        ExcelBook.Quit()
        ExcelSheet = Nothing
        ExcelSheet1 = Nothing
        ExcelBook = Nothing

        CopyToExcelMail = 1
        Exit Function

ErrHand:
        MsgBox(Err.Description)
        Resume Next
    End Function

End Module
