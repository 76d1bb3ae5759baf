' Exports the current selection of a hierarchical flex grid either as an HTML table opened through
' the Windows shell, or as a borderless table in a new, visible Word document. Each routine reads
' the selection range from Row/RowSel and Col/ColSel before it moves the grid's current cell to
' inspect row 1 or column widths, so that moving the cell cannot lose the range. ExportToHTMLK
' hands off to other export routines when any column is marked red in row 1 or has zero width.
' Only when neither applies does it build its own HTML. The two Word routines share their row
' logic and differ only in which columns they keep.
Option Strict Off
Option Explicit On

Imports Microsoft.Office.Interop
Imports VB = Microsoft.VisualBasic

Partial Module modexcel

    ''' <summary>
    ''' With On Error Resume Next, a step that fails is skipped and the export goes on. A missing
    ''' grid or a write error therefore produces no message.
    ''' </summary>
    Public Sub ExportToHTMLK(Optional ByRef target As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid = Nothing)
        On Error Resume Next
        Dim i, C As Object
        Dim StRow, StCol, StRow1, StCol1 As Object
        Dim EndRow, EndCol As Object
        Dim StRow_, EndRow_, StCol_, EndCol_ As Object
        Dim RowLen, ColLen As Object
        Dim j, m, k, l, r, N As Object
        Dim UpdRow As Object
        Dim MyArr() As Object
        Dim tmpView As Object
        Dim RowC As Object
        Dim ColC As Object
        Dim ns As Object
        Dim CT As Object
        Dim I_ As Object
        Dim J_ As Object
        Dim RowCount As Integer
        Dim ColCount As Integer

        Dim srow As Short
        Dim scol As Short
        Dim erow As Short
        Dim ecol As Short
        Dim bl As Boolean

        ' Saves the selection first, because the scans below set Row and Col to walk row 1.
        srow = target.Row
        erow = target.RowSel
        scol = target.Col
        ecol = target.ColSel

        ' A red background in row 1 marks a column for a selected-columns export; the first hit is
        ' enough to switch modes.
        For i = 0 To target.Cols - 1
            target.Row = 1
            target.Col = CInt(i)
            If target.CellBackColor.Equals(Color.Red) Then
                bl = True
                Exit For
            End If
        Next

        ' Restores the saved selection so the handoff routine sees the user's range and not the
        ' scan's last cell.
        If bl = True Then
            target.Row = srow
            target.Col = scol
            target.RowSel = erow
            target.ColSel = ecol
            CopyToHTMLSelected(target, StRow1, StCol1)
            Exit Sub
        End If

        ' This is reached only when no column was red, so bl is still False here. A zero-width
        ' column sends the export to the width-aware routine.
        For i = 0 To target.Cols - 1
            target.Row = 1
            target.Col = CInt(i)
            If target.get_ColWidth(CInt(i)) = 0 Then
                bl = True
                Exit For
            End If
        Next

        If bl = True Then
            target.Row = srow
            target.Col = scol
            target.RowSel = erow
            target.ColSel = ecol
            CopyToHTML_WIDTH(target, StRow1, StCol1)
            Exit Sub
        End If

        ' Neither special case applied, so the selection is restored for the plain rectangular
        ' export below.
        target.Row = srow
        target.Col = scol
        target.RowSel = erow
        target.ColSel = ecol

        ' For a multi-row selection the range is ordered low to high and counted inclusively. For
        ' example, rows 5 back to 3 give StRow=3, EndRow=5, RowLen=3, with rr=0 and StRow_=1.
        If Not target.Row = target.RowSel Then
            rr = 0
            StRow_ = 1
            If target.RowSel > target.Row Then
                StRow = target.Row
                EndRow = target.RowSel
                RowLen = EndRow - StRow + 1
            ElseIf target.Row > target.RowSel Then
                StRow = target.RowSel
                EndRow = target.Row
                RowLen = EndRow - StRow + 1
            End If
        Else
            ' A single-row selection exports the whole grid. RowLen becomes target.Rows, and rr=1
            ' skips fixed row 0 in the data loop because it is already the header.
            rr = 1
            StRow_ = 0
            StRow = 0
            EndRow = target.Rows
            RowLen = EndRow - StRow
        End If

        ' Columns follow the same rule: a multi-column selection gives an inclusive range, and a
        ' single column means all columns.
        If Not target.Col = target.ColSel Then
            If target.ColSel > target.Col Then
                StCol = target.Col
                EndCol = target.ColSel
                ColLen = EndCol - StCol + 1
            ElseIf target.Col > target.ColSel Then
                StCol = target.ColSel
                EndCol = target.Col
                ColLen = EndCol - StCol + 1
            End If
        Else
            StCol = 0
            EndCol = target.Cols
            ColLen = EndCol - StCol
        End If

        ' The upper bound is RowLen+1. Slot 0 holds the header, slots 1 onward hold data rows, and
        ' the write loop stops one short of UBound.
        ReDim MyArr(RowLen + 1)

        RowC = -1
        ColC = -1

        ns = 0
        I_ = 0
        ColC = -1
        ns = 0

        ' The header always comes from grid row 0, whatever rows are selected.
        MyArr(0) = "<TABLE Align=center CELLSPACING=0 BORDER=0 CELLPADDING=3 style=""FONT-SIZE: smaller""><tr>"
        For ColCount = 0 To ColLen - 1
            ColC = ColC + 1
            ns = StCol + ColC
            MyArr(0) = MyArr(0) & "<td><b>" & target.get_TextMatrix(0, CInt(ns)) & "</b></td>"
        Next
        MyArr(0) = MyArr(0) & "</tr>"
        RowC = 0
        ColC = -1
        ns = 0
        I_ = 1
        ' The upper bound RowLen-(2-StRow_) gives RowLen passes for a selection and RowLen-1 for
        ' the whole grid. Example: rows 3–5 give passes 0..2, reading rows 3, 4, 5
        ' (I_=StRow+RowC+rr) into MyArr(1..3). With 10 grid rows, it reads rows 1..9 into
        ' MyArr(1..9).
        For RowCount = 0 To RowLen - (2 - (StRow_)) Step 1
            I_ = StRow + RowC + rr
            ColC = -1
            RowC = RowC + 1
            ns = 0
            MyArr(RowC) = "<tr>"
            For ColCount = 0 To ColLen - 1
                ColC = ColC + 1
                ns = StCol + ColC
                MyArr(RowC) = MyArr(RowC) & "<td >" & target.get_TextMatrix(I_, CInt(ns)) & "</td>"
            Next
            MyArr(RowC) = MyArr(RowC) & "</tr>"
        Next
        ' The closing tags go on the last data line written, so no extra array slot is needed.
        MyArr(RowC) = MyArr(RowC) & "</TABLE></FONT>"
        'VIEW THE HTML TABLE IN A NEW BROWSER WINDOW
        tmpView = WArea & "/exhtml.htm"
        ' Uses file number 1 and Output mode, so an existing exhtml.htm in WArea is overwritten on
        ' each export.
        FileOpen(1, tmpView, VB.OpenMode.Output)
        PrintLine(1, "<HTML><TITLE> Imported From DST</TITLE><BODY>")
        ' Writes MyArr(0) through MyArr(RowLen). For a selection this is exactly the header plus
        ' every data row.
        For i = 0 To UBound(MyArr) - 1
            PrintLine(1, MyArr(i))
        Next
        PrintLine(1, "</BODY></HTML>")
        FileClose(1)
        K_OpenInExplorer(tmpView)
    End Sub
    ''' <summary>
    ''' Opens a file or URL with the shell's "open" verb and show value 3 (maximized in the Win32
    ''' ShowWindow convention). It shows a wait cursor during the call.
    ''' </summary>
    Private Sub K_OpenInExplorer(ByRef kurl As Object)
        Dim hInstance As Object
        On Error GoTo ErrHandler
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        Sk_Mod_Req_Globalfunction.ShellExecute(hInstance, "open", CStr(kurl), vbNullString, vbNullString, 3)
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
        Exit Sub
' On failure it reports the path and error, then restores the cursor, which the success path also
' does.
ErrHandler:
        MsgBox("Unable to load '" & kurl & "' : " & Err.Description & " (Error " & Err.Number & ")")
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
        Exit Sub
    End Sub
    ''' <summary>
    ''' Builds a Word table from only the columns whose row-1 cell is red. The Col/ColSel selection
    ''' is ignored.
    ''' </summary>
    Public Sub CopyToWordSelected(ByRef target As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid, Optional ByRef StRow1 As Object = 1, Optional ByRef StCol1 As Object = 1)

        Dim RowC, ColC As Object
        Dim ns As Object
        Dim i, j As Object
        Dim CT As Object
        Dim EndRow, EndCol As Object
        Dim StRow_, EndRow_, StCol_, EndCol_ As Object
        Dim StRow, StCol As Object
        Dim I_, J_ As Object
        Dim RowCount, ColCount As Object
        Dim RowLen, ColLen As Object
        Dim wordapp As Word.Application
        Dim wordDoc As Word.Document
        Dim SelCol As Object
        On Error Resume Next
        ' Word is started before any check, so it is created even when no red column is found
        ' below.
        wordapp = CreateObject("Word.Application")
        ' For a selection, RowLen is one less than the row count and EndRow_=2 adds the header.
        ' For example, rows 3–5 give RowLen=2, a 4-row table, and 3 data passes.
        If Not target.Row = target.RowSel Then
            StRow_ = 0
            If target.RowSel > target.Row Then
                StRow = target.Row
                EndRow = target.RowSel
                RowLen = EndRow - StRow
            ElseIf target.Row > target.RowSel Then
                StRow = target.RowSel
                EndRow = target.Row
                RowLen = EndRow - StRow
            End If
            EndRow_ = 2
            EndCol_ = 0
        Else
            StRow_ = 1
            StRow = 0
            EndRow = target.Rows
            RowLen = EndRow - StRow
            EndCol_ = 2
            EndRow_ = 0
        End If

        Dim I1 As Object, Icnt As Short
        Icnt = -1
        Dim sel_arr() As Object
        Dim tbool As Boolean
        ' Setting Row=1 here is safe only because the row range was already captured above.
        ' sel_arr collects the red columns in ascending order.
        For I1 = 0 To target.Cols - 1
            target.Row = 1
            target.Col = I1
            If target.CellBackColor.Equals(Color.Red) = True Then
                Icnt = Icnt + 1
                ReDim Preserve sel_arr(Icnt)
                sel_arr(Icnt) = I1
                tbool = True
            End If
        Next
        ' With no red column it leaves before any document or table is made.
        If tbool = False Then
            Exit Sub
        End If
        Dim strt, endt, lent As Object
        strt = sel_arr(0)
        endt = sel_arr(UBound(sel_arr))
        lent = UBound(sel_arr) - LBound(sel_arr) + 1

        Dim wordDocs As Word.Documents
        wordDocs = wordapp.Documents
        wordDoc = wordDocs.Add
        wordapp.Visible = 1
        wordapp.WindowState = Word.WdWindowState.wdWindowStateMaximize
        i = 0
        ' Creates a table of RowLen+EndRow_ rows and one column per kept grid column at the start
        ' of the new document. Table 1 is then always this table.
        wordDoc.Tables.Add(wordDoc.Range(Start:=0, End:=0), RowLen + EndRow_, lent)
        wordDoc.Tables.Item(1).Borders.Item(Word.WdBorderType.wdBorderBottom).LineStyle = Word.WdLineStyle.wdLineStyleNone
        wordDoc.Tables.Item(1).Borders.Item(Word.WdBorderType.wdBorderHorizontal).LineStyle = Word.WdLineStyle.wdLineStyleNone
        wordDoc.Tables.Item(1).Borders.Item(Word.WdBorderType.wdBorderLeft).LineStyle = Word.WdLineStyle.wdLineStyleNone
        wordDoc.Tables.Item(1).Borders.Item(Word.WdBorderType.wdBorderRight).LineStyle = Word.WdLineStyle.wdLineStyleNone
        wordDoc.Tables.Item(1).Borders.Item(Word.WdBorderType.wdBorderTop).LineStyle = Word.WdLineStyle.wdLineStyleNone
        wordDoc.Tables.Item(1).Borders.Item(Word.WdBorderType.wdBorderVertical).LineStyle = Word.WdLineStyle.wdLineStyleNone
        Dim RowC_ As Object
        RowC = -1
        RowC_ = -1
        SelCol = 0
        ns = 0

        RowC_ = -1
        SelCol = 0
        ' Header row 1 takes row-0 text of each kept column in order, so table column k holds grid
        ' column sel_arr(k-1).
        For i = 0 To lent - 1
            RowC_ = RowC_ + 1
            SelCol = sel_arr(i)
            wordDoc.Tables.Item(1).Cell((1), RowC_ + 1).Range.Text = target.get_TextMatrix(0, CInt(SelCol))
        Next

        RowC = 0
        RowC_ = -1
        SelCol = 0
        ns = 0
        ' Grid row ns+StRow_ goes to table row RowC+1, starting at table row 2 just below the
        ' header.
        For j = 0 To RowLen - EndCol_ Step 1
            RowC_ = -1
            ns = StRow + RowC
            RowC = RowC + 1
            SelCol = 0
            For i = 0 To lent - 1
                RowC_ = RowC_ + 1
                SelCol = sel_arr(i)
                wordDoc.Tables.Item(1).Cell((RowC + 1), RowC_ + 1).Range.Text = target.get_TextMatrix(ns + StRow_, CInt(SelCol))
            Next
        Next
        ' Only the references are released. Word stays open and visible with the new document for
        ' the user.
        wordDoc = Nothing
        wordapp = Nothing
    End Sub
    ''' <summary>
    ''' Same as CopyToWordSelected, except it keeps every column with a non-zero width, so hidden
    ''' columns are left out of the table.
    ''' </summary>
    Public Sub CopyToWord_width(ByRef target As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid, Optional ByRef StRow1 As Object = 1, Optional ByRef StCol1 As Object = 1)

        Dim RowC, ColC As Object
        Dim ns As Object
        Dim i, j As Object
        Dim CT As Object
        Dim EndRow, EndCol As Object
        Dim StRow_, EndRow_, StCol_, EndCol_ As Object
        Dim StRow, StCol As Object
        Dim I_, J_ As Object
        Dim RowCount, ColCount As Object
        Dim RowLen, ColLen As Object
        Dim wordapp As Word.Application
        Dim wordDoc As Word.Document
        Dim SelCol As Object
        On Error Resume Next
        wordapp = CreateObject("Word.Application")
        If Not target.Row = target.RowSel Then
            StRow_ = 0
            If target.RowSel > target.Row Then
                StRow = target.Row
                EndRow = target.RowSel
                RowLen = EndRow - StRow
            ElseIf target.Row > target.RowSel Then
                StRow = target.RowSel
                EndRow = target.Row
                RowLen = EndRow - StRow
            End If
            EndRow_ = 2
            EndCol_ = 0
        Else
            StRow_ = 1
            StRow = 0
            EndRow = target.Rows
            RowLen = EndRow - StRow
            EndCol_ = 2
            EndRow_ = 0
        End If

        'CHECK FOR COLUMN WIDTH
        Dim I1 As Object, Icnt As Short
        Icnt = -1
        Dim sel_arr() As Object
        Dim tbool As Boolean
        ' A column counts as hidden only when its width is exactly 0. If every column is hidden,
        ' sel_arr stays empty and the routine exits below.
        For I1 = 0 To target.Cols - 1
            target.Row = 1
            target.Col = I1
            If target.get_ColWidth(I1) <> 0 Then
                Icnt = Icnt + 1
                ReDim Preserve sel_arr(Icnt)
                sel_arr(Icnt) = I1
                tbool = True
            End If
        Next
        If tbool = False Then
            Exit Sub
        End If
        Dim strt, endt, lent As Object
        strt = sel_arr(0)
        endt = sel_arr(UBound(sel_arr))
        lent = UBound(sel_arr) - LBound(sel_arr) + 1

        Dim wordDocs As Word.Documents
        wordDocs = wordapp.Documents
        wordDoc = wordDocs.Add
        wordapp.Visible = 1
        wordapp.WindowState = Word.WdWindowState.wdWindowStateMaximize
        i = 0
        ' Row counts follow the same selection and whole-grid rules as CopyToWordSelected.
        wordDoc.Tables.Add(wordDoc.Range(Start:=0, End:=0), RowLen + EndRow_, lent)
        wordDoc.Tables.Item(1).Borders.Item(Word.WdBorderType.wdBorderBottom).LineStyle = Word.WdLineStyle.wdLineStyleNone
        wordDoc.Tables.Item(1).Borders.Item(Word.WdBorderType.wdBorderHorizontal).LineStyle = Word.WdLineStyle.wdLineStyleNone
        wordDoc.Tables.Item(1).Borders.Item(Word.WdBorderType.wdBorderLeft).LineStyle = Word.WdLineStyle.wdLineStyleNone
        wordDoc.Tables.Item(1).Borders.Item(Word.WdBorderType.wdBorderRight).LineStyle = Word.WdLineStyle.wdLineStyleNone
        wordDoc.Tables.Item(1).Borders.Item(Word.WdBorderType.wdBorderTop).LineStyle = Word.WdLineStyle.wdLineStyleNone
        wordDoc.Tables.Item(1).Borders.Item(Word.WdBorderType.wdBorderVertical).LineStyle = Word.WdLineStyle.wdLineStyleNone
        Dim RowC_ As Object
        RowC = -1
        RowC_ = -1
        SelCol = 0
        ns = 0

        RowC_ = -1
        SelCol = 0
        For i = 0 To lent - 1
            RowC_ = RowC_ + 1
            SelCol = sel_arr(i)
            wordDoc.Tables.Item(1).Cell((1), RowC_ + 1).Range.Text = target.get_TextMatrix(0, CInt(SelCol))
        Next

        RowC = 0
        RowC_ = -1
        SelCol = 0
        ns = 0
        ' Each pass writes one grid row across all visible columns, keeping their left-to-right
        ' order.
        For j = 0 To RowLen - EndCol_ Step 1
            RowC_ = -1
            ns = StRow + RowC
            RowC = RowC + 1
            SelCol = 0
            For i = 0 To lent - 1
                RowC_ = RowC_ + 1
                SelCol = sel_arr(i)
                wordDoc.Tables.Item(1).Cell((RowC + 1), RowC_ + 1).Range.Text = target.get_TextMatrix(ns + StRow_, CInt(SelCol))
            Next
        Next

        wordDoc = Nothing
        wordapp = Nothing
    End Sub
End Module
