' These routines work on an MSHFlexGrid. One copies the selected block, or the whole grid, into a
' table in a new visible Word document. Two convert between a row/column pair and a single running
' cell number. The rest run an in-place editor: a masked text box is placed over the current cell,
' filled from it, and written back on Enter or Esc. The export first checks for a red cell in row
' 1 or any zero-width column, and if it finds one it hands the work to CopyToWordSelected or
' CopyToWord_width instead. The editing routines work on the grid's current Row and Col, and every
' routine runs under On Error Resume Next, so a failing statement is skipped rather than ending
' the routine.
Imports Microsoft.Office.Interop
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Partial Module modexcel
    Public Sub ExportToWord(Optional ByVal target As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid = Nothing)
        'this function will export the flex grid data to a new document
        'ready to print

        On Error Resume Next
        Dim i As Object
        Dim J As Object
        Dim lFromC As Object
        Dim lFromR As Object
        Dim lToC As Object
        Dim lToR As Object
        Dim lRows As Object
        Dim lCols As Object
        Dim index As Object
        Dim Mywb As Word.Document
        Dim ExcelApp2 As Word.Application
        Dim Coco As Object
        Dim lrowadd As Object
        Dim P As Object
        Dim lRCount As Object
        Dim lCCount As Object
        Dim SwHide As Boolean
        Dim lrw, lrws, lcl, lcls As Integer

        ' Save the current selection, because the scans below move Row and Col. It is restored
        ' before each handoff and before the export range is worked out.
        lrw = target.Row
        lrws = target.RowSel
        lcl = target.Col
        lcls = target.ColSel

        SwHide = 0

        ' Scan row 1 across every column; the first cell whose back colour is red sends the export
        ' to CopyToWordSelected.
        For i = 0 To target.Cols - 1
            target.Row = 1
            target.Col = i
            If target.CellBackColor = Color.Red Then
                SwHide = 1
                Exit For
            End If
        Next

        If SwHide Then
            target.Row = lrw
            target.Col = lcl
            target.RowSel = lrws
            target.ColSel = lcls
            CopyToWordSelected(target, lRCount, lCCount)
            Exit Sub
        End If

        For i = 0 To target.Cols - 1
            target.Row = 1
            target.Col = i
            ' A column width of zero marks a hidden column, which sends the export to
            ' CopyToWord_width.
            If target.get_ColWidth(i) = 0 Then
                SwHide = 1
                Exit For
            End If
        Next

        If SwHide Then
            target.Row = lrw
            target.Col = lcl
            target.RowSel = lrws
            target.ColSel = lcls
            CopyToWord_width(target, lRCount, lCCount)
            Exit Sub
        End If

        target.Row = lrw
        target.Col = lcl
        target.RowSel = lrws
        target.ColSel = lcls

        ExcelApp2 = CreateObject("Word.Application")

        ' A multi-row selection spans from the smaller to the larger row with rr = 0, so data is
        ' read from lFromR on; for example Row 5 and RowSel 2 give lFromR 2 and lRows 3, and the
        ' loop reads rows 2 to 5. A single-row selection exports the whole grid with rr = 1, which
        ' skips header row 0.
        If target.Row <> target.RowSel Then
            rr = 0
            If target.RowSel > target.Row Then
                lFromR = target.Row
                lToR = target.RowSel
                lRows = lToR - lFromR
            ElseIf target.Row > target.RowSel Then
                lFromR = target.RowSel
                lToR = target.Row
                lRows = lToR - lFromR
            End If
        Else
            rr = 1
            lFromR = 0
            lToR = target.Rows
            lRows = lToR - lFromR
        End If

        ' Columns are ordered the same way, and lCols counts both ends; for example Col 2 and
        ' ColSel 4 give lFromC 2 and lCols 3. A single column with several rows exports just that
        ' column; otherwise all Cols columns are exported from column 0.
        If target.Col <> target.ColSel Then
            If target.ColSel > target.Col Then
                lFromC = target.Col
                lToC = target.ColSel
                lCols = lToC - lFromC + 1
            ElseIf target.Col > target.ColSel Then
                lFromC = target.ColSel
                lToC = target.Col
                lCols = lToC - lFromC + 1
            End If
        Else
            If target.Row <> target.RowSel And target.Col = target.ColSel Then
                lFromC = target.Col
                lToC = target.Col
                lCols = lToC - lFromC + 1
            Else
                lFromC = 0
                lToC = target.Cols
                lCols = lToC - lFromC
            End If
        End If

        'Create new document
        Mywb = ExcelApp2.Documents.Add(System.Reflection.Missing.Value, System.Reflection.Missing.Value)

        'Show the document (not required)
        ExcelApp2.Visible = True
        ExcelApp2.WindowState = Word.WdWindowState.wdWindowStateMaximize

        index = 0

        Dim myRange As Object
        Dim MyReplace As Object
        Dim lintStyle As Object

        Dim prerow As Object
        Dim prcol As Object

        ' The table gets one heading row plus lRows + 1 data rows, matching the P loop below, and
        ' lCols columns.
        Mywb.Tables.Add(Mywb.Range(0, 0), lRows + 2, lCols)
        Mywb.Tables.Item(1).Borders.Item(Word.WdBorderType.wdBorderBottom).LineStyle = lintStyle
        Mywb.Tables.Item(1).Borders.Item(Word.WdBorderType.wdBorderHorizontal).LineStyle = lintStyle
        Mywb.Tables.Item(1).Borders.Item(Word.WdBorderType.wdBorderLeft).LineStyle = lintStyle
        Mywb.Tables.Item(1).Borders.Item(Word.WdBorderType.wdBorderRight).LineStyle = lintStyle
        Mywb.Tables.Item(1).Borders.Item(Word.WdBorderType.wdBorderTop).LineStyle = lintStyle
        Mywb.Tables.Item(1).Borders.Item(Word.WdBorderType.wdBorderVertical).LineStyle = lintStyle

        Coco = -1
        prerow = -1
        prcol = 0
        lrowadd = 0
        prerow = -1
        prcol = 0
        'Insert heading
        For index = 0 To lCols - 1
            prerow = prerow + 1
            prcol = lFromC + prerow
            Mywb.Tables.Item(1).Cell(1, prerow + 1).Range.Text = target.get_TextMatrix(0, prcol)
        Next index

        Coco = 0
        prerow = -1
        prcol = 0
        lrowadd = 0

        'Insert the data
        For P = 0 To lRows
            prerow = -1
            lrowadd = lFromR + Coco
            Coco = Coco + 1
            prcol = 0
            For index = 0 To lCols - 1
                prerow = prerow + 1
                prcol = lFromC + prerow
                Mywb.Tables.Item(1).Cell(Coco + 1, prerow + 1).Range.Text = target.get_TextMatrix(lrowadd + rr, prcol)
            Next index
        Next P

        ' Only the references are dropped; Word and the new document stay open for printing.
        Mywb = Nothing
        ExcelApp2 = Nothing

    End Sub
    Public Function faIndex(ByRef target As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid, ByRef row As Short, ByRef col As Short) As Integer
        'this function will return the one dimention array from proper
        'row and col along with col len

        On Error Resume Next
        ' Row-major numbering: with 5 columns, row 2 and column 3 give 2 * 5 + 3 = 13.
        faIndex = CInt(row * target.Cols + col)
        Exit Function

    End Function
    Public Function K_ReturnRoWCol(ByRef target As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid, ByRef Index As Object) As String
        'this function will return the row and col from 1 dimention array

        On Error Resume Next
        Dim wx As Object
        Dim Px As Object

        ' This reverses faIndex: 13 with 5 columns gives row 2 and column 3. Str adds a leading
        ' space to each non-negative number, so the result reads " 2, 3". Any index below Cols
        ' gives row 0 and the index itself as the column.
        Px = If(Index >= target.Cols, Int(Index / target.Cols), 0)
        wx = If(Index >= target.Cols, Int(Index Mod target.Cols), Index)
        K_ReturnRoWCol = Str(Px) & "," & Str(wx)
        Exit Function
    End Function
    Public Sub K_Grid_Search(ByRef target As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid, Optional ByRef Fnext As Object = 0, Optional ByRef MatchCase As Object = 0, Optional ByRef FindSimilar As Object = 0)
        'this function will search character into current col of
        'flexgrid

        On Error Resume Next

    End Sub
    Public Sub grid_text_move(ByRef grid As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid, ByRef TextBox As MaskedTextBox)
        'this option will move the textbox to grid
        On Error Resume Next

        Dim frm As Object
        Dim c As Object
        Dim Sc As Object
        Dim X As Object
        Dim Y As Object
        Dim Bsm As Object
        Dim row As Short
        Dim col As Short
        Dim offsetX As Single
        Dim offsetY As Single

        Bsm = frm.ScaleMode
        frm.ScaleMode = 1 'twip
        With grid
            ' The grid's pixel position is converted to twips, so every offset below is built up
            ' in twips.
            offsetX = VB6.PixelsToTwipsX(.Left)
            offsetY = VB6.PixelsToTwipsY(.Top)
            Sc = .Col
            Y = .Row

            ' Take into account the border style and also
            ' the presence of any column and/or row.
            If (.BorderStyle) = MSHierarchicalFlexGridLib.BorderStyleSettings.flexBorderSingle Then 'single border style
                offsetX = offsetX + VB6.TwipsPerPixelX
                offsetY = offsetY + VB6.TwipsPerPixelY
            End If

            ' Fixed columns and fixed rows are always on screen, so their sizes come first, with
            ' one extra pixel for each grid line.
            For col = 0 To .FixedCols - 1
                offsetX = offsetX + .CellWidth
                If (.GridLines) Then
                    offsetX = offsetX + VB6.TwipsPerPixelX
                End If
            Next col

            For row = 0 To .FixedRows - 1
                offsetY = offsetY + .CellHeight
                If (.GridLines) Then
                    offsetY = offsetY + VB6.TwipsPerPixelY
                End If
            Next row

            ' Move to specified column
            Sc = .Col
            ' CellWidth describes only the current cell, so .Col is stepped through each visible
            ' column from LeftCol, read, and then put back to Sc.
            For col = (.LeftCol) To (.Col - 1)
                .Col = col
                offsetX = offsetX + .CellWidth
                If (.GridLines) Then
                    offsetX = offsetX + VB6.TwipsPerPixelX
                End If
                .Col = Sc
            Next col

            ' Move to specified row
            Y = .Row
            ' Row heights are summed the same way from TopRow, with .Row put back to Y after each
            ' read.
            For row = (.TopRow) To (.Row - 1)
                .Row = row
                offsetY = offsetY + .CellHeight
                If (.GridLines) Then
                    offsetY = offsetY + VB6.TwipsPerPixelY
                End If
                .Row = Y
            Next row

            .Col = Sc
            .Row = Y
        End With
        offsetX = offsetX
        offsetY = offsetY
        c = frm.ScaleX(offsetX, Bsm, X)
        frm.ScaleMode = Bsm
    End Sub
    Public Sub K_Grid1_Edit(ByRef KeyAscii As Short, ByRef Grid1 As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid, ByRef Text1 As MaskedTextBox)
        'this option will used to show the edit box of type information
        'as same as the flexgrid column width and row height
        On Error Resume Next

        Dim frm As Object
        Dim i As Object
        Dim J As Object
        Dim lstr As Object
        Dim lret As Object
        Dim lstrsp As Object
        Dim ldt As Object
        Dim ldtin As Object
        Dim TmpScaleMode As Object
        Dim Row As Object
        Dim col As Object
        Dim sw As Byte

        If KeyAscii = 20 Then 'cnt+t
            TmpScaleMode = frm.ScaleMode
            frm.ScaleMode = 1 'Twip
            grid_text_move(Grid1, Text1)
            Row = Grid1.Row
            col = Grid1.Col
            Text1.Font = Grid1.Font
            ' The box is made one pixel smaller than the cell on each side.
            Text1.Width = Grid1.CellWidth - 2 * VB6.TwipsPerPixelX
            Text1.Height = Grid1.CellHeight - 2 * VB6.TwipsPerPixelY

            ' Only data rows of the current column are scanned; any value like 12/05/24 or
            ' 12/05/2024 marks the column as dates, and sw stays 1 after Exit For.
            For i = Grid1.FixedRows To Grid1.Rows - 1
                If Grid1.get_TextMatrix(i, col) Like "##/##/##" Or Grid1.get_TextMatrix(i, col) Like "##/##/####" Then 'flex grid have more rows
                    sw = 1
                    Exit For
                Else
                    sw = 0
                End If
            Next

            ' A date column gets a four-digit-year mask with a space prompt; an empty cell starts
            ' from the blank template so the mask lines up.
            If sw = 1 Then
                Text1.Mask = "##/##/####"
                Text1.PromptChar = " "c
                If Grid1.Text = "" Then
                    Text1.Text = "  /  /    "
                Else
                    Text1.Text = Grid1.Text
                End If
            Else
                ' Any letter A to Z in the cell, in either case because of UCase, sets K_Box.Tag
                ' to "1"; for example "12a" stops at its third character. Text with no letters
                ' leaves the tag empty.
                lstr = "ABCDEFGHIJKLMNOPQRSTUVWXYZ"
                For J = 1 To Len(Grid1.Text)
                    lstrsp = UCase(Mid(Grid1.Text, J, 1))
                    lret = InStr(1, lstr, lstrsp)
                    If lret > 0 Then Exit For
                Next

                If lret > 0 Then
                    kfrmToolBar.K_Box.Tag = "1"
                Else
                    kfrmToolBar.K_Box.Tag = ""
                End If
                Text1.Mask = ""
                Text1.Text = Grid1.Text
            End If
            ' The caret goes to the end of the text before the box is shown on top and given
            ' focus.
            Text1.SelectionStart = Len(Text1.Text)
            Text1.Visible = True
            Text1.BringToFront()
            Text1.Focus()
            frm.ScaleMode = TmpScaleMode
        End If
        Exit Sub

    End Sub
    Public Sub K_Edit_Hide(ByRef KeyAscii As Short, ByRef Grid1 As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid, ByRef Text1 As MaskedTextBox)
        'this is used to edit it, happens when enter or esc is pressed
        On Error Resume Next

        ' Esc commits the edit just as Enter does; both write back through K_Edit_LostFocus.
        If KeyAscii = 13 Or KeyAscii = 27 Then 'enter
            K_Edit_LostFocus(Grid1, Text1)
            Grid1.Focus()

            ' KeyAscii is ByRef, so clearing it tells the caller's key handler that the key was
            ' used.
            KeyAscii = 0
        End If
        Exit Sub

    End Sub
    Public Sub K_Edit_LostFocus(ByRef Grid1 As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid, ByRef Text1 As MaskedTextBox, Optional ByRef escp As Short = 0)
        'after enter pressed this will be used to lost the focus of textbox

        On Error Resume Next
        ' The branch is chosen by the grid cell's old text, not by the box. A cell ending in two
        ' decimals gets the new text reformatted, so 12.5 becomes 12.50.
        If Grid1.Text Like "*.##" Then
            Grid1.Text = VB6.Format(Text1.Text, "#######0.00")
        ElseIf Grid1.Text Like "##/##/####" Then
            ' Clearing a date, or leaving the blank template, empties the cell. An invalid date
            ' shows a message and leaves the cell unchanged, but the box is still hidden.
            If Text1.Text = "" Or Text1.Text = "  /  /    " Then
                Grid1.Text = ""
            Else
                If IsDate(Text1.Text) = False Then
                    MsgBox("Invalid Date", MsgBoxStyle.Information)
                Else
                    Grid1.Text = Text1.Text
                End If
            End If
        Else
            Grid1.Text = Text1.Text
        End If

        ' The caret is reset and the box hidden, ready for the next K_Grid1_Edit.
        Text1.SelectionStart = 0
        Text1.Visible = False

        Exit Sub
    End Sub
End Module
