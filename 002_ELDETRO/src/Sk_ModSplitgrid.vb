' Splits, freezes, edits, searches and saves layouts for MSHFlexGrid controls through module-level
' procedures and shared public fields. The split view copies a source grid's cells as tab/CR text
' through the clipboard into four MSHFlexGrid3 panes. It then removes header rows or columns from
' some panes and places the form over the source grid with Win32 window calls. Freezing rearranges
' the source grid itself and keeps its undo data inside the grid (ColHeaderCaption, RowData,
' ColData), which Sk_UnFreezGridWnd reads back; SK_ShowSplitWnd and Sk_FreezGridWnd unfreeze a
' frozen grid first. Column order, widths and row-1 colours persist in a Report table through
' ADODB, and find/replace walks the non-fixed cells.
Imports ADODB

Imports Microsoft.Office.Interop

Imports VB = Microsoft.VisualBasic
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Imports System.Runtime.InteropServices
Imports PmsReportEssUser1
Imports PmsCommonData.Clsstring

Imports PmsUtilityCMD.GetComputerDetails
Module Sk_ModSplitgrid
    ''' <summary>
    ''' HWND_TOPMOST is the insert-after value passed to SetWindowPos for both popup forms;
    ''' SW_SHOWNOACTIVATE lets SetCtrlStyle show a restyled control without giving it focus.
    ''' </summary>
    Const HWND_TOP As Short = 0
    Const HWND_TOPMOST As Short = -1
    Const HWND_BOTTOM As Short = 1

    Const SWP_SHOWWINDOW As Short = &H40
    Const SW_SHOWNOACTIVATE As Short = 4
    Const SW_SHOW As Short = 5

    ''' <summary>
    ''' GWL_STYLE selects the style slot that ModFunctions.SetWindowLong overwrites; every call in
    ''' this module replaces the whole style value rather than adding bits to it.
    ''' </summary>
    Const GWL_STYLE As Short = (-16)

    Const GWL_EXSTYLE As Short = (-20)

    Const GWL_HINSTANCE As Short = (-6)

    ''' <summary>
    ''' Window style bits; WS_CHILD and WS_CHILDWINDOW share one value, as do WS_THICKFRAME and
    ''' WS_SIZEBOX.
    ''' </summary>
    Const WS_BORDER = &H800000
    Const WS_text = &HC00000
    Const WS_CHILD = &H40000000
    Const WS_CHILDWINDOW = &H40000000
    Const WS_DLGFRAME = &H400000
    Const WS_HSCROLL = &H100000
    Const WS_THICKFRAME = &H40000
    Const WS_SIZEBOX = &H40000
    Const WS_VSCROLL = &H200000
    Const WS_OVERLAPPED = &H0
    Const WS_DISABLED = &H8000000


    Const SWP_NOOWNERZORDER As Short = &H200   '  Don't do owner Z ordering
    Const SWP_NOREPOSITION As Short = &H200
    Const SWP_NOZORDER As Short = &H4

    Const WS_EX_TOPMOST = &H8

    ''' <summary>
    ''' Set by SK_ShowSplitWnd: P_Cleft1 is the current cell's left, P_Ctop1 is its top less 50, and
    ''' P_FW1 and P_FH1 are summed widths and heights of the fixed area. They are public and are not
    ''' reset when the split window closes.
    ''' </summary>
    Public P_Cleft1 As Integer, P_Ctop1 As Integer
    Public P_FW1 As Integer, P_FH1 As Integer
    ''' <summary>
    ''' Source grid of the split; it points at the grid while SK_ShowSplitWnd builds the panes and
    ''' is set back to Nothing only after a successful show, so a cancelled build leaves it pointing
    ''' at the grid.
    ''' </summary>
    Public P_Splgrid1 As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid

    ''' <summary>
    ''' Column, row and navigation order captured by Sk_ShowGridEditWnd when the editor opens;
    ''' nothing in this module updates them while the grid's current cell moves.
    ''' </summary>
    Public P_Editcol1 As Integer, P_EditRow1 As Integer, P_EditOrder1 As Integer


    ''' <summary>
    ''' user32 imports: the ANSI SetWindowTextA sets a window's caption by handle (used here to
    ''' write "Unload"), and ShowWindow changes a window's show state.
    ''' </summary>
    Declare Function SetWindowText Lib "user32" Alias "SetWindowTextA" (ByVal hwnd As Integer, ByVal lpString As String) As Integer
    Declare Function GetWindowLong Lib "user32" Alias "GetWindowLongA" (ByVal hwnd As Integer, ByVal nIndex As Integer) As Integer
    Declare Function ShowWindow Lib "user32" Alias "ShowWindow" (ByVal hwnd As Integer, ByVal nCmdShow As Integer) As Integer

    ''' <summary>
    ''' Replaces a control's style twice, first with the caption style and then with child plus
    ''' dialog frame, showing it without activation after each change. Errors are ignored
    ''' throughout.
    ''' </summary>
    Sub SetCtrlStyle(ByRef P_Ctrl As Control)
        On Error Resume Next

        ModFunctions.SetWindowLong(P_Ctrl.Handle.ToInt32, GWL_STYLE, WS_text)
        ShowWindow(P_Ctrl.Handle.ToInt32, SW_SHOWNOACTIVATE)
        ModFunctions.SetWindowLong(P_Ctrl.Handle.ToInt32, GWL_STYLE, WS_CHILD + WS_DLGFRAME)
        ShowWindow(P_Ctrl.Handle.ToInt32, SW_SHOWNOACTIVATE)

    End Sub


    ''' <summary>
    ''' Refills the four MSHFlexGrid3 panes of an open split form from P_Tgt, using the same
    ''' clipboard copy and header removal as SK_ShowSplitWnd but with no progress window, unfreezing
    ''' or window placement. FrmSplitgrid is late bound, so Picture3, Label1 and MSHFlexGrid3 are
    ''' resolved at run time and any failing member access is skipped by On Error Resume Next.
    ''' </summary>
    Function SK_ReSetSplGrid(ByRef P_Tgt As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid, ByRef FrmSplitgrid As Object)
        On Error Resume Next
        Dim cc As Object
        Dim ff As Object
        Dim T_Head As Object
        Dim mystr As Object
        Dim T_grid As Object
        Dim j As Integer, i As Integer, PCx As Integer, PCy As Integer, Limit As Integer, Del As Integer


        Application.DoEvents()

        ' A grid with one row or one column is not copied; the Else branch only clears the panes
        ' and matches their size and fixed counts to the source.
        If P_Tgt.Rows > 1 And P_Tgt.Cols > 1 Then

            ' Picture3 stays hidden while the panes are rebuilt and is made visible again only
            ' after the header rows and columns have been removed.
            FrmSplitgrid.Picture3.Visible = False
            T_grid = ""
            PCy = P_Tgt.Row
            PCx = P_Tgt.Col


            ' Label1 takes the grid's font so that its width for a given text matches how the grid
            ' renders that header.
            FrmSplitgrid.Label1.Font.Bold = P_Tgt.Font.Bold
            FrmSplitgrid.Label1.Font.Name = P_Tgt.Font.Name
            FrmSplitgrid.Label1.Font.size = P_Tgt.Font.SizeInPoints
            FrmSplitgrid.Label1.Font.Italic = P_Tgt.Font.Italic
            FrmSplitgrid.Label1.Font.Charset = P_Tgt.Font.GdiCharSet
            FrmSplitgrid.Label1.Font.Strikethrough = P_Tgt.Font.Strikeout
            FrmSplitgrid.Label1.Font.Underline = P_Tgt.Font.Underline


            Limit = P_Tgt.Rows + 8
            Del = 1
            For j = 0 To P_Tgt.Rows - 1

                mystr = ""
                For i = 0 To P_Tgt.Cols - 1


                    ' Row 0 alone builds T_Head for FormatString: ColAlignment 0-2 gives "<", 3-4
                    ' gives "^", 6-8 gives ">", and 5 or 9 and above give no prefix. Example: a
                    ' left-aligned "Name" and a right-aligned "Qty" become "<Name   |>Qty  " after
                    ' padding.
                    If j = 0 Then
                        Dim MAlign As Object
                        MAlign = ""

                        If P_Tgt.get_ColAlignment(i) <= 2 Then MAlign = "<"
                        If (P_Tgt.get_ColAlignment(i) > 2 And P_Tgt.get_ColAlignment(i) < 5) Then MAlign = "^"
                        If (P_Tgt.get_ColAlignment(i) > 5 And P_Tgt.get_ColAlignment(i) < 9) Then MAlign = ">"

                        Dim Colwidth As Object
                        Colwidth = P_Tgt.get_ColWidth(i)
                        FrmSplitgrid.Label1.text = P_Tgt.get_TextMatrix(j, i)

                        Dim Lbl As Object
                        Lbl = FrmSplitgrid.Label1.Width

                        ' Label1 serves as a ruler: spaces are appended one at a time until its
                        ' Width is at least the column's ColWidth, so the padded header text
                        ' carries that column's width into FormatString.
                        Do Until Val(Lbl) >= Val(Colwidth)
                            FrmSplitgrid.Label1.text = FrmSplitgrid.Label1.text & " "
                            Lbl = FrmSplitgrid.Label1.Width
                        Loop
                        If T_Head = "" Then
                            T_Head = MAlign & FrmSplitgrid.Label1.text
                        Else
                            T_Head = T_Head & "|" & MAlign & FrmSplitgrid.Label1.text
                        End If
                    End If

                    ' Cells are joined with tabs and rows with vbCr, the layout that the grid's
                    ' Clip property parses back into cells.
                    If mystr = "" Then
                        mystr = P_Tgt.get_TextMatrix(j, i)
                    Else
                        mystr = mystr & vbTab & P_Tgt.get_TextMatrix(j, i)
                    End If
                Next

                If T_grid = "" Then
                    T_grid = mystr
                Else
                    T_grid = T_grid & vbCr & mystr
                End If

                Del = Del + 1

            Next
            ' The saved current cell is put back on the source grid and is reused below as each
            ' pane's current cell.
            P_Tgt.Row = PCy
            P_Tgt.Col = PCx
            ' The clipboard carries the text from the source grid to the panes; whatever the user
            ' had on it is cleared here and cleared again after the panes are filled.
            My.Computer.Clipboard.Clear()
            My.Computer.Clipboard.SetText(T_grid)

            ' Each of the four panes first gets an identical full copy; the removal steps after
            ' this loop turn them into differently headed views. Fixed counts are zeroed before
            ' sizing and restored only after the paste.
            For j = 0 To 3

                FrmSplitgrid.MSHFlexGrid3(j).Rows = 0
                FrmSplitgrid.MSHFlexGrid3(j).FixedRows = 0
                FrmSplitgrid.MSHFlexGrid3(j).FixedCols = 0
                FrmSplitgrid.MSHFlexGrid3(j).set_cols(P_Tgt.Cols)
                FrmSplitgrid.MSHFlexGrid3(j).rows = P_Tgt.Rows

                FrmSplitgrid.MSHFlexGrid3(j).BackColor = ColorTranslator.ToOle(P_Tgt.BackColor)
                FrmSplitgrid.MSHFlexGrid3(j).ForeColor = ColorTranslator.ToOle(P_Tgt.ForeColor)

                FrmSplitgrid.MSHFlexGrid3(j).BackColorFixed = ColorTranslator.ToOle(P_Tgt.BackColorFixed)
                FrmSplitgrid.MSHFlexGrid3(j).ForeColorFixed = ColorTranslator.ToOle(P_Tgt.ForeColorFixed)

                FrmSplitgrid.MSHFlexGrid3(j).BackColorSel = ColorTranslator.ToOle(P_Tgt.BackColorSel)
                FrmSplitgrid.MSHFlexGrid3(j).ForeColorSel = ColorTranslator.ToOle(P_Tgt.ForeColorSel)

                FrmSplitgrid.MSHFlexGrid3(j).FontFixed.Bold = P_Tgt.FontFixed.Bold
                FrmSplitgrid.MSHFlexGrid3(j).FontFixed.Charset = P_Tgt.FontFixed.GdiCharSet
                FrmSplitgrid.MSHFlexGrid3(j).FontFixed.Italic = P_Tgt.FontFixed.Italic
                FrmSplitgrid.MSHFlexGrid3(j).FontFixed.Name = P_Tgt.FontFixed.Name
                FrmSplitgrid.MSHFlexGrid3(j).FontFixed.size = P_Tgt.FontFixed.SizeInPoints
                FrmSplitgrid.MSHFlexGrid3(j).FontFixed.Strikethrough = P_Tgt.FontFixed.Strikeout
                FrmSplitgrid.MSHFlexGrid3(j).FontFixed.Underline = P_Tgt.FontFixed.Underline


                FrmSplitgrid.MSHFlexGrid3(j).Font.Bold = P_Tgt.Font.Bold
                FrmSplitgrid.MSHFlexGrid3(j).Font.Charset = P_Tgt.Font.GdiCharSet
                FrmSplitgrid.MSHFlexGrid3(j).Font.Italic = P_Tgt.Font.Italic
                FrmSplitgrid.MSHFlexGrid3(j).Font.Name = P_Tgt.Font.Name
                FrmSplitgrid.MSHFlexGrid3(j).Font.size = P_Tgt.Font.SizeInPoints
                FrmSplitgrid.MSHFlexGrid3(j).Font.Strikethrough = P_Tgt.Font.Strikeout
                FrmSplitgrid.MSHFlexGrid3(j).Font.Underline = P_Tgt.Font.Underline

                ' Selecting from cell (0,0) to the last row and column and assigning Clip pastes
                ' the whole tab/CR text into the pane in one step.
                FrmSplitgrid.MSHFlexGrid3(j).row = 0
                FrmSplitgrid.MSHFlexGrid3(j).col = 0

                FrmSplitgrid.MSHFlexGrid3(j).ColSel = FrmSplitgrid.MSHFlexGrid3(j).cols - 1
                FrmSplitgrid.MSHFlexGrid3(j).RowSel = FrmSplitgrid.MSHFlexGrid3(j).rows - 1
                FrmSplitgrid.MSHFlexGrid3(j).clip = My.Computer.Clipboard.GetText()
                ' Fixed counts, current cell and FormatString are applied after the paste, so
                ' FormatString sets row 0 to the padded headers together with the column alignment
                ' and widths.
                FrmSplitgrid.MSHFlexGrid3(j).FixedRows = P_Tgt.FixedRows
                FrmSplitgrid.MSHFlexGrid3(j).FixedCols = P_Tgt.FixedCols
                FrmSplitgrid.MSHFlexGrid3(j).row = PCy
                FrmSplitgrid.MSHFlexGrid3(j).col = PCx
                FrmSplitgrid.MSHFlexGrid3(j).FormatString = T_Head

                Del = Del + 1

            Next
            My.Computer.Clipboard.Clear()
            ' cc and ff keep pane 0's fixed row and column counts, equal to the source grid's,
            ' before the other panes' fixed counts are cleared.
            cc = FrmSplitgrid.MSHFlexGrid3(0).FixedRows
            ff = FrmSplitgrid.MSHFlexGrid3(0).FixedCols

            ' Pane 0 keeps both header bands, pane 1 keeps only fixed columns, pane 2 only fixed
            ' rows, and pane 3 neither.
            FrmSplitgrid.MSHFlexGrid3(3).FixedRows = 0
            FrmSplitgrid.MSHFlexGrid3(3).FixedCols = 0
            FrmSplitgrid.MSHFlexGrid3(1).FixedRows = 0
            FrmSplitgrid.MSHFlexGrid3(2).FixedCols = 0



            ' Each pass moves the row at index j-1 to the end and shortens the grid by one,
            ' deleting it. With one fixed row, row 0 is removed from panes 1 and 3, so they start
            ' at the first data row.
            For j = 1 To cc
                FrmSplitgrid.MSHFlexGrid3(1).RowPosition(j - 1) = FrmSplitgrid.MSHFlexGrid3(1).rows - 1
                FrmSplitgrid.MSHFlexGrid3(3).RowPosition(j - 1) = FrmSplitgrid.MSHFlexGrid3(3).rows - 1
                FrmSplitgrid.MSHFlexGrid3(1).rows = FrmSplitgrid.MSHFlexGrid3(1).rows - 1
                FrmSplitgrid.MSHFlexGrid3(3).rows = FrmSplitgrid.MSHFlexGrid3(3).rows - 1
            Next
            Del = Del + 1

            ' Same move-to-end-and-delete step for columns in panes 2 and 3, repeated ff times.
            For j = 1 To ff
                FrmSplitgrid.MSHFlexGrid3(2).ColPosition(j - 1) = FrmSplitgrid.MSHFlexGrid3(2).get_cols - 1
                FrmSplitgrid.MSHFlexGrid3(3).ColPosition(j - 1) = FrmSplitgrid.MSHFlexGrid3(3).get_cols - 1
                FrmSplitgrid.MSHFlexGrid3(2).set_cols(FrmSplitgrid.MSHFlexGrid3(2).get_cols - 1)
                FrmSplitgrid.MSHFlexGrid3(3).set_cols(FrmSplitgrid.MSHFlexGrid3(3).get_cols - 1)
            Next
            Del = Del + 1

            FrmSplitgrid.Picture3.Visible = True
        Else
            ' For a grid too small to split, the panes are emptied and sized to match it so they
            ' show no earlier contents.
            For j = 0 To 3
                FrmSplitgrid.MSHFlexGrid3(j).Clear()
                FrmSplitgrid.MSHFlexGrid3(j).set_cols(P_Tgt.Cols)
                FrmSplitgrid.MSHFlexGrid3(j).rows = P_Tgt.Rows
                FrmSplitgrid.MSHFlexGrid3(j).FixedRows = P_Tgt.FixedRows
                FrmSplitgrid.MSHFlexGrid3(j).FixedCols = P_Tgt.FixedCols
            Next
        End If

    End Function

    ''' <summary>
    ''' Builds and shows the split window over P_Tgt and returns the form's window handle as text;
    ''' when the progress window reports a stop, it exits with the result unset. P_Type 0 places it
    ''' by the grid's own Top, any other value also adds P_Container.Top, so P_Container is needed
    ''' then. The returned handle is what SK_HideSplitWnd takes.
    ''' </summary>
    Function SK_ShowSplitWnd(ByRef P_Tgt As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid, Optional ByRef P_Container As Object = Nothing, Optional ByRef P_Type As Integer = 0) As String
        On Error Resume Next
        '##############Patch Name=11.2.2.1002 Version=3.0 Filename=Sk_ModSplitgrid.txt Vioform=1############## '

        Dim Hei As Integer, wid As Integer, Sk_X1 As Integer
        Dim Sk_Y As Object, FF As Object, CC As Object, ret1 As Object
        Dim CNob As String
        Dim T_Head As Object
        Dim Lbl As Integer, ColWidth As Integer
        Dim Pic As String
        Dim i1 As Object
        Dim T_grid1 As String
        Dim mystr As String
        Dim Limit As Integer, Del As Integer
        Dim bRect As PmsUtl.RECT

        CNob = String.Empty
        T_grid1 = String.Empty

        ' Any split form already showing is closed before the panes are rebuilt.
        Sk_FrmSplitgrid1.Close()

        P_Splgrid1 = P_Tgt

        Dim Temp As Object, i As Object, PCx As Object, PCy As Object
        Dim T_grid As Object = ""

        PCy = P_Tgt.Row
        PCx = P_Tgt.Col

        P_Cleft1 = P_Tgt.CellLeft
        P_Ctop1 = P_Tgt.CellTop - 50

        P_FW1 = 0
        P_FH1 = 0

        ' A frozen grid carries an extra separator row and column and changed fixed counts, so it
        ' is unfrozen before its cells are copied.
        If P_Tgt.Tag = "FREEZ GRID" Then
            Sk_UnFreezGridWnd(P_Tgt)
        End If

        ' The loop runs to FixedCols inclusive, so P_FW1 covers the fixed columns plus the first
        ' column after them; a ColWidth of -1 counts as 1000. Example: FixedCols 1 with widths
        ' 1200 and -1 gives 2200.
        For i = 0 To P_Tgt.FixedCols
            If P_Tgt.get_ColWidth(i) = -1 Then
                Temp = 1000
            Else
                Temp = P_Tgt.get_ColWidth(i)
            End If
            P_FW1 = Val(P_FW1) + Val(Temp)
        Next i

        ' Same inclusive sum for heights: FixedRows 1 with row heights 240 and 300 gives P_FH1 =
        ' 540.
        For i = 0 To P_Tgt.FixedRows
            P_FH1 = Val(P_FH1) + P_Tgt.get_RowHeight(i)
        Next i

        Sk_FrmSplitgrid1.Timer1.Enabled = False
        ' Each call starts from P_Tgt.Font, so Label1 ends with a font derived from the grid's,
        ' used as the width ruler for the headers.
        Sk_FrmSplitgrid1.Label1.Font = VB6.FontChangeBold(P_Tgt.Font, P_Tgt.Font.Bold)
        Sk_FrmSplitgrid1.Label1.Font = VB6.FontChangeName(P_Tgt.Font, P_Tgt.Font.Name)
        Sk_FrmSplitgrid1.Label1.Font = VB6.FontChangeSize(P_Tgt.Font, P_Tgt.Font.Size)
        Sk_FrmSplitgrid1.Label1.Font = VB6.FontChangeItalic(P_Tgt.Font, P_Tgt.Font.Italic)
        Sk_FrmSplitgrid1.Label1.Font = VB6.FontChangeGdiCharSet(P_Tgt.Font, P_Tgt.Font.GdiCharSet)
        Sk_FrmSplitgrid1.Label1.Font = VB6.FontChangeStrikeout(P_Tgt.Font, P_Tgt.Font.Strikeout)
        Sk_FrmSplitgrid1.Label1.Font = VB6.FontChangeStrikeout(P_Tgt.Font, P_Tgt.Font.Underline)

        mystr = String.Empty

        ' The progress bar gets Rows + 8 steps; Sk_SetProgress is called once per row and seven
        ' more times below, and a positive return from any call hides the progress window and
        ' exits without showing the split window.
        Limit = P_Tgt.Rows + 8
        Del = 1
        Call Sk_ShowProgressWnd(Limit, Del, "Please Wait !!! Spliting Grid", Nothing, Nothing, True, 1, 6, "&H8000000F")

        For i = 0 To P_Tgt.Rows - 1
            T_grid1 = ""
            For i1 = 0 To P_Tgt.Cols - 1

                ' Header row only: builds the same padded, alignment-prefixed FormatString as
                ' SK_ReSetSplGrid.
                If i = 0 Then
                    Pic = ""
                    If P_Tgt.get_ColAlignment(i1) <= 2 Then Pic = "<"
                    If (P_Tgt.get_ColAlignment(i1) > 2 And P_Tgt.get_ColAlignment(i1) < 5) Then Pic = "^"
                    If (P_Tgt.get_ColAlignment(i1) > 5 And P_Tgt.get_ColAlignment(i1) < 9) Then Pic = ">"

                    ColWidth = P_Tgt.get_ColWidth(i1)


                    Sk_FrmSplitgrid1.Label1.Text = P_Tgt.get_TextMatrix(i, i1)


                    Lbl = Sk_FrmSplitgrid1.Label1.Width
                    Do Until Val(Lbl) >= Val(ColWidth)
                        Sk_FrmSplitgrid1.Label1.Text = Sk_FrmSplitgrid1.Label1.Text & " "
                        Lbl = Sk_FrmSplitgrid1.Label1.Width
                    Loop

                    If T_Head = "" Then
                        T_Head = Pic & Sk_FrmSplitgrid1.Label1.Text
                    Else
                        T_Head = T_Head & "|" & Pic & Sk_FrmSplitgrid1.Label1.Text
                    End If

                End If

                ' Blank or whitespace-only cells are written as a single space instead of an empty
                ' field.
                If LTrim(RTrim(P_Tgt.get_TextMatrix(i, i1))) <> "" Then CNob = P_Tgt.get_TextMatrix(i, i1) Else CNob = " "

                If T_grid1 = "" Then
                    T_grid1 = CNob
                Else
                    T_grid1 = T_grid1 & vbTab & CNob
                End If
            Next
            If T_grid = "" Then
                T_grid = T_grid1
            Else
                T_grid = T_grid & (vbCr & T_grid1)
            End If
            ret1 = Sk_SetProgress(mystr, Limit, Del, True)
            If Val(ret1) > 0 Then
                Sk_HideProgressWnd()
                Exit Function
            End If
        Next
        P_Tgt.Row = PCy
        P_Tgt.Col = PCx


        ' The clipboard carries the grid text into each pane; its previous contents are lost.
        My.Computer.Clipboard.Clear()
        My.Computer.Clipboard.SetText(T_grid)

        ' Each pane is sized and coloured like the source, filled by selecting all cells and
        ' assigning Clip, then given back its fixed counts and current cell before FormatString
        ' applies the padded headers.
        For i = 0 To 3
            Sk_FrmSplitgrid1.MSHFlexGrid3(i).FixedRows = 0
            Sk_FrmSplitgrid1.MSHFlexGrid3(i).FixedCols = 0
            Sk_FrmSplitgrid1.MSHFlexGrid3(i).Cols = P_Tgt.Cols
            Sk_FrmSplitgrid1.MSHFlexGrid3(i).Rows = P_Tgt.Rows

            Sk_FrmSplitgrid1.MSHFlexGrid3(i).BackColor = P_Tgt.BackColor
            Sk_FrmSplitgrid1.MSHFlexGrid3(i).ForeColor = P_Tgt.ForeColor

            Sk_FrmSplitgrid1.MSHFlexGrid3(i).BackColorFixed = P_Tgt.BackColorFixed
            Sk_FrmSplitgrid1.MSHFlexGrid3(i).ForeColorFixed = P_Tgt.ForeColorFixed

            Sk_FrmSplitgrid1.MSHFlexGrid3(i).BackColorSel = P_Tgt.BackColorSel
            Sk_FrmSplitgrid1.MSHFlexGrid3(i).ForeColorSel = P_Tgt.ForeColorSel
            Sk_FrmSplitgrid1.MSHFlexGrid3(i).BackColorBkg = P_Tgt.BackColorBkg

            Sk_FrmSplitgrid1.MSHFlexGrid3(i).Row = 0
            Sk_FrmSplitgrid1.MSHFlexGrid3(i).Col = 0

            Sk_FrmSplitgrid1.MSHFlexGrid3(i).ColSel = Sk_FrmSplitgrid1.MSHFlexGrid3(i).Cols - 1
            Sk_FrmSplitgrid1.MSHFlexGrid3(i).RowSel = Sk_FrmSplitgrid1.MSHFlexGrid3(i).Rows - 1
            Sk_FrmSplitgrid1.MSHFlexGrid3(i).Clip = My.Computer.Clipboard.GetText()
            Sk_FrmSplitgrid1.MSHFlexGrid3(i).FixedRows = P_Tgt.FixedRows
            Sk_FrmSplitgrid1.MSHFlexGrid3(i).FixedCols = P_Tgt.FixedCols
            Sk_FrmSplitgrid1.MSHFlexGrid3(i).Row = PCy
            Sk_FrmSplitgrid1.MSHFlexGrid3(i).Col = PCx

            Sk_FrmSplitgrid1.MSHFlexGrid3(i).FormatString = T_Head

            ret1 = Sk_SetProgress(mystr, Limit, Del, True)
            If Val(ret1) > 0 Then
                Sk_HideProgressWnd()
                Exit Function
            End If
        Next

        Sk_FrmSplitgrid1.BackColor = P_Tgt.BackColorBkg

        My.Computer.Clipboard.Clear()

        ' CC and FF hold the source's fixed row and column counts; they drive the removal loops
        ' and the index shifts below.
        CC = Sk_FrmSplitgrid1.MSHFlexGrid3(0).FixedRows
        FF = Sk_FrmSplitgrid1.MSHFlexGrid3(0).FixedCols

        ' Pane 0 keeps both header bands, pane 1 loses its fixed rows, pane 2 its fixed columns,
        ' pane 3 both.
        Sk_FrmSplitgrid1.MSHFlexGrid3(3).FixedRows = 0
        Sk_FrmSplitgrid1.MSHFlexGrid3(3).FixedCols = 0
        Sk_FrmSplitgrid1.MSHFlexGrid3(1).FixedRows = 0
        Sk_FrmSplitgrid1.MSHFlexGrid3(2).FixedCols = 0

        ' Moves the row at index i-1 to the end and deletes it from panes 1 and 3, once per fixed
        ' row; with one fixed row this drops the header row.
        For i = 1 To CC

            Sk_FrmSplitgrid1.MSHFlexGrid3(1).set_RowPosition(i - 1, Sk_FrmSplitgrid1.MSHFlexGrid3(1).Rows - 1)
            Sk_FrmSplitgrid1.MSHFlexGrid3(3).set_RowPosition(i - 1, Sk_FrmSplitgrid1.MSHFlexGrid3(3).Rows - 1)

            Sk_FrmSplitgrid1.MSHFlexGrid3(1).Rows = Sk_FrmSplitgrid1.MSHFlexGrid3(1).Rows - 1
            Sk_FrmSplitgrid1.MSHFlexGrid3(3).Rows = Sk_FrmSplitgrid1.MSHFlexGrid3(3).Rows - 1

        Next
        ret1 = Sk_SetProgress(mystr, Limit, Del, True)
        If Val(ret1) > 0 Then
            Sk_HideProgressWnd()
            Exit Function
        End If

        For i = 1 To FF

            Sk_FrmSplitgrid1.MSHFlexGrid3(2).set_ColPosition(i - 1, Sk_FrmSplitgrid1.MSHFlexGrid3(2).Cols - 1)
            Sk_FrmSplitgrid1.MSHFlexGrid3(3).set_ColPosition(i - 1, Sk_FrmSplitgrid1.MSHFlexGrid3(3).Cols - 1)
            Sk_FrmSplitgrid1.MSHFlexGrid3(2).Cols = Sk_FrmSplitgrid1.MSHFlexGrid3(2).Cols - 1
            Sk_FrmSplitgrid1.MSHFlexGrid3(3).Cols = Sk_FrmSplitgrid1.MSHFlexGrid3(3).Cols - 1

        Next

        ' Panes without the fixed rows are indexed CC rows lower, and panes without fixed columns
        ' FF columns lower, so all four select the same cell. Example: FixedRows 1 and current row
        ' 10 give row 10 in panes 0 and 2 and row 9 in panes 1 and 3.
        Sk_FrmSplitgrid1.MSHFlexGrid3(0).Row = PCy
        Sk_FrmSplitgrid1.MSHFlexGrid3(1).Row = PCy - CC
        Sk_FrmSplitgrid1.MSHFlexGrid3(2).Row = PCy
        Sk_FrmSplitgrid1.MSHFlexGrid3(3).Row = PCy - CC

        Sk_FrmSplitgrid1.MSHFlexGrid3(0).Col = PCx
        Sk_FrmSplitgrid1.MSHFlexGrid3(1).Col = PCx
        Sk_FrmSplitgrid1.MSHFlexGrid3(2).Col = PCx - FF

        Sk_FrmSplitgrid1.MSHFlexGrid3(3).Col = PCx - FF

        ' Panes 0 and 1 take the source's horizontal scroll and panes 0 and 2 its vertical scroll,
        ' while panes 1 and 3 scroll the current row to the top and panes 2 and 3 scroll the
        ' current column to the left.
        Sk_FrmSplitgrid1.MSHFlexGrid3(0).LeftCol = P_Tgt.LeftCol
        Sk_FrmSplitgrid1.MSHFlexGrid3(1).LeftCol = P_Tgt.LeftCol

        Sk_FrmSplitgrid1.MSHFlexGrid3(0).TopRow = P_Tgt.TopRow
        Sk_FrmSplitgrid1.MSHFlexGrid3(2).TopRow = P_Tgt.TopRow

        Sk_FrmSplitgrid1.MSHFlexGrid3(1).TopRow = PCy - CC
        Sk_FrmSplitgrid1.MSHFlexGrid3(3).TopRow = PCy - CC

        Sk_FrmSplitgrid1.MSHFlexGrid3(2).LeftCol = PCx - FF
        Sk_FrmSplitgrid1.MSHFlexGrid3(3).LeftCol = PCx - FF

        ret1 = Sk_SetProgress(mystr, Limit, Del, True)
        If Val(ret1) > 0 Then
            Sk_HideProgressWnd()
            Exit Function
        End If

        ' The vertical position is Top divided by twips per pixel; with P_Type other than 0 the
        ' container's Top is added before dividing.
        If P_Type = 0 Then
            Sk_Y = P_Tgt.Top / (VB6.TwipsPerPixelY())
        Else
            Sk_Y = (P_Tgt.Top + P_Container.Top) / VB6.TwipsPerPixelY()
        End If


        ' Horizontal position and size come from the grid's window rectangle: 2 pixels left of it,
        ' 4 pixels wider and 5 taller.
        PmsUtl.GetWindowRect(P_Tgt.Handle.ToInt32, bRect)

        Sk_X1 = bRect.Left - 2
        wid = bRect.Right - bRect.Left + 4
        Hei = bRect.bottom - bRect.Top + 5

        ret1 = Sk_SetProgress(mystr, Limit, Del, True)
        If Val(ret1) > 0 Then
            Sk_HideProgressWnd()
        Else
            P_Splgrid1 = P_Tgt
            Sk_HideProgressWnd()
            ' The form is made a child-style window, placed topmost and shown at that position,
            ' then re-parented to the grid's parent so it sits among that form's controls.
            ModFunctions.SetWindowLong(CInt(Sk_FrmSplitgrid1.Handle), GWL_STYLE, WS_CHILD)
            PmsUtl.SetWindowPos(CInt(Sk_FrmSplitgrid1.Handle), HWND_TOPMOST, Sk_X1, Sk_Y, wid, Hei, SWP_SHOWWINDOW)

            PmsUtl.SetParent(CInt(Sk_FrmSplitgrid1.Handle), CInt(P_Tgt.Parent.Handle))
            Sk_FrmSplitgrid1.MSHFlexGrid3(3).Focus()

            ' Timer1 was switched off before the build and is switched on only once the window is
            ' placed and focused.
            Sk_FrmSplitgrid1.Timer1.Enabled = True

            ' The handle is returned as text for a later SK_HideSplitWnd call.
            SK_ShowSplitWnd = CStr(CInt(Sk_FrmSplitgrid1.Handle))
            P_Splgrid1 = Nothing
        End If
    End Function

    ''' <summary>
    ''' Closes the split form; when P_Hwnd is not blank, the window with that handle first gets the
    ''' caption "Unload". A blank handle skips only the caption step.
    ''' </summary>
    Function SK_HideSplitWnd(ByRef P_Hwnd) As String

        '##############Patch Name=11.2.2.1004 Version=3.0 Filename=Sk_ModSplitgrid.txt Vioform=-1############## '
        On Error Resume Next
        If LTrim(RTrim(P_Hwnd)) <> "" Then
            Call SetWindowText(CInt(P_Hwnd), "Unload")
        End If

        Sk_FrmSplitgrid1.Close()
        Exit Function
    End Function

    ''' <summary>
    ''' Freezes P_Tgt at its current cell by rearranging the grid itself: scrolled-off rows and
    ''' columns shrink to 1, a blank row and column are inserted before the current cell, and
    ''' everything above and left of them becomes fixed. Returns "Unfreeze". All undo data is kept
    ''' in the grid, so Sk_UnFreezGridWnd needs only the grid.
    ''' </summary>
    Function Sk_FreezGridWnd(ByRef P_Tgt As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid) As String


        '##############Patch Name=11.2.11.1002 Version=3.0 Filename=sk_ModSplitgrid.txt Vioform=-1############## '
        Dim i As Integer

        On Error Resume Next

        ' An existing freeze is undone first so that separators and saved values are not stacked
        ' on top of each other.
        If P_Tgt.Tag = "FREEZ GRID" Then
            Sk_UnFreezGridWnd(P_Tgt)
        End If

        Dim FRow As Integer, SRow As Integer

        Dim FCol As Integer, SCol As Integer

        Dim LCol As Integer, TRow As Integer

        SRow = P_Tgt.Row
        SCol = P_Tgt.Col

        FRow = P_Tgt.FixedRows
        FCol = P_Tgt.FixedCols

        LCol = P_Tgt.LeftCol
        TRow = P_Tgt.TopRow


        ' ColHeaderCaption slots are used as storage: (3,0) and (3,1) hold LeftCol and TopRow,
        ' (1,0) and (1,1) the original fixed counts, and (2,0) and (2,1) the separator's row and
        ' column, all read back by Sk_UnFreezGridWnd.
        P_Tgt.set_ColHeaderCaption(3, 0, P_Tgt.LeftCol)
        P_Tgt.set_ColHeaderCaption(3, 1, P_Tgt.TopRow)


        ' Rows between the fixed band and TopRow keep their height in RowData and shrink to 1, so
        ' the frozen view starts where the user had scrolled. Example: FixedRows 1 and TopRow 5
        ' store and collapse rows 1 to 4.
        If FRow <> TRow Then
            For i = FRow To TRow - 1
                P_Tgt.set_RowData(i, P_Tgt.get_RowHeight(i))
                P_Tgt.set_RowHeight(i, 1)
            Next i
        End If
        ' Same for columns FixedCols to LeftCol-1, with their widths kept in ColData.
        If FCol <> LCol Then
            For i = FCol To LCol - 1
                P_Tgt.set_ColData(i, P_Tgt.get_ColWidth(i))
                P_Tgt.set_ColWidth(i, 1)
            Next i
        End If
        ' One row and one column are appended and moved to the current cell's index, pushing the
        ' current cell one row down and one column right; they are then narrowed to 20 to form the
        ' visible freeze line.
        P_Tgt.Rows = P_Tgt.Rows + 1
        P_Tgt.Cols = P_Tgt.Cols + 1


        P_Tgt.set_RowPosition(P_Tgt.Rows - 1, SRow)
        P_Tgt.set_ColPosition(P_Tgt.Cols - 1, SCol)

        P_Tgt.set_ColWidth(SCol, 20)
        P_Tgt.set_RowHeight(SRow, 20)

        ' The original fixed counts are saved before FixedRows and FixedCols change; Str adds a
        ' leading space to the saved separator row.
        P_Tgt.set_ColHeaderCaption(1, 0, P_Tgt.FixedRows)
        P_Tgt.set_ColHeaderCaption(1, 1, P_Tgt.FixedCols)
        P_Tgt.set_ColHeaderCaption(2, 0, Str(SRow))
        P_Tgt.set_ColHeaderCaption(2, 1, SCol)

        ' This exact Tag text marks the grid as frozen and is what the unfreeze and split
        ' procedures test for.
        P_Tgt.Tag = "FREEZ GRID"

        ' The original header rows are painted with the fixed colours through flexFillRepeat over
        ' the selection before those colours are replaced below, so they still look like headers.
        ' Rows and Cols already include the separator here.
        If Val(FRow) > 0 Then

            P_Tgt.FillStyle = MSHierarchicalFlexGridLib.FillStyleSettings.flexFillRepeat
            P_Tgt.Row = 0
            P_Tgt.Col = 0
            P_Tgt.RowSel = FRow - 1
            P_Tgt.ColSel = P_Tgt.Cols - 1
            P_Tgt.CellBackColor = P_Tgt.BackColorFixed
            P_Tgt.CellForeColor = P_Tgt.ForeColorFixed
            P_Tgt.FillStyle = MSHierarchicalFlexGridLib.FillStyleSettings.flexFillSingle

        End If

        ' Same painting for the original fixed columns, down every row.
        If Val(FCol) > 0 Then
            P_Tgt.FillStyle = MSHierarchicalFlexGridLib.FillStyleSettings.flexFillRepeat
            P_Tgt.Row = 0
            P_Tgt.Col = 0
            P_Tgt.RowSel = P_Tgt.Rows - 1
            P_Tgt.ColSel = FCol - 1
            P_Tgt.CellBackColor = P_Tgt.BackColorFixed
            P_Tgt.CellForeColor = P_Tgt.ForeColorFixed
            P_Tgt.FillStyle = MSHierarchicalFlexGridLib.FillStyleSettings.flexFillSingle
        End If

        ' Fixed cells now use the normal colours, so the newly fixed data area looks like ordinary
        ' cells.
        P_Tgt.BackColorFixed = P_Tgt.BackColor
        P_Tgt.ForeColorFixed = P_Tgt.ForeColor


        ' Rows 0 to SRow and columns 0 to SCol, separator included, become fixed; the current cell
        ' moves to SRow+1, SCol+1, the cell that was current before the insert.
        P_Tgt.FixedRows = SRow + 1

        P_Tgt.FixedCols = SCol + 1

        P_Tgt.Row = SRow + 1
        P_Tgt.Col = SCol + 1

        P_Tgt.GridLinesFixed = MSHierarchicalFlexGridLib.GridLineSettings.flexGridRaised

        P_Tgt.GridLines = MSHierarchicalFlexGridLib.GridLineSettings.flexGridRaised

        P_Tgt.Focus()

        ' The result is the caption for the next toggle action.
        Sk_FreezGridWnd = "Unfreeze"

    End Function

    ''' <summary>
    ''' Reverses Sk_FreezGridWnd only when Tag is "FREEZ GRID"; otherwise nothing changes and the
    ''' result stays unset. Returns "Freeze" after restoring the grid.
    ''' </summary>
    Function Sk_UnFreezGridWnd(ByRef P_Tgt As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid) As String
        '##############Patch Name=11.2.11.1004 Version=3.0 Filename=Sk_ModSplitgrid.txt Vioform=-1############## '
        On Error Resume Next

        If P_Tgt.Tag = "FREEZ GRID" Then

            P_Tgt.GridLinesFixed = MSHierarchicalFlexGridLib.GridLineSettings.flexGridInset
            P_Tgt.GridLines = MSHierarchicalFlexGridLib.GridLineSettings.flexGridFlat

            Dim Sc_1 As Integer, Sr_1 As Integer

            Dim Rc_1 As Integer, Rr_1 As Integer

            Dim CurR_1 As Integer

            Dim CurC_1 As Integer

            Dim FR_1 As Integer

            Dim FC_1 As Integer

            Dim i As Integer

            ' Sc_1 and Sr_1 receive the original FixedRows and FixedCols, Rc_1 and Rr_1 the saved
            ' LeftCol and TopRow.
            Sc_1 = P_Tgt.get_ColHeaderCaption(1, 0)

            Sr_1 = P_Tgt.get_ColHeaderCaption(1, 1)

            Rc_1 = P_Tgt.get_ColHeaderCaption(3, 0)

            Rr_1 = P_Tgt.get_ColHeaderCaption(3, 1)

            CurR_1 = P_Tgt.Row


            CurC_1 = P_Tgt.Col

            ' Fixed counts are restored first, then the separator row and column are moved to the
            ' end and removed.
            P_Tgt.FixedRows = P_Tgt.get_ColHeaderCaption(1, 0)

            P_Tgt.FixedCols = P_Tgt.get_ColHeaderCaption(1, 1)

            FR_1 = P_Tgt.get_ColHeaderCaption(2, 0)
            FC_1 = P_Tgt.get_ColHeaderCaption(2, 1)
            P_Tgt.set_RowPosition(FR_1, P_Tgt.Rows - 1)
            P_Tgt.set_ColPosition(FC_1, P_Tgt.Cols - 1)

            P_Tgt.Rows = P_Tgt.Rows - 1
            P_Tgt.Cols = P_Tgt.Cols - 1

            ' With the separator gone, the current cell moves back by one row and one column.
            P_Tgt.Row = CurR_1 - 1

            P_Tgt.Col = CurC_1 - 1

            ' Collapsed rows, from the original fixed count to TopRow-1, get their heights back
            ' from RowData, and columns get their widths back from ColData. The current cell is
            ' then set again and the scroll position restored.
            If Sc_1 <> Rr_1 Then
                For i = Sc_1 To Rr_1 - 1
                    P_Tgt.set_RowHeight(i, P_Tgt.get_RowData(i))
                Next i
            End If
            If Sr_1 <> Rc_1 Then
                For i = Sr_1 To Rc_1 - 1
                    P_Tgt.set_ColWidth(i, P_Tgt.get_ColData(i))
                Next i
            End If

            P_Tgt.Row = CurR_1 - 1

            P_Tgt.Col = CurC_1 - 1

            P_Tgt.TopRow = Rr_1

            P_Tgt.LeftCol = Rc_1

            P_Tgt.Tag = ""
            Sk_UnFreezGridWnd = "Freeze"
        End If
    End Function

    ''' <summary>
    ''' Opens Sk_FrmEditGrid as an in-cell editor over P_Tgt's current cell and returns the form's
    ''' handle as text for SK_HideGridEditWnd. P_NavOrder is kept in P_EditOrder1 for Enter-key
    ''' navigation.
    ''' </summary>
    Function Sk_ShowGridEditWnd(ByRef P_Tgt As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid, Optional ByRef P_NavOrder As Integer = 0) As String
        On Error Resume Next
        '##############Patch Name=11.2.11.1000 Version=3.0 Filename=Sk_ModSplitgrid.txt Vioform=1############## '
        Sk_FrmEditGrid.Close()
        P_Editcol1 = P_Tgt.Col
        P_EditRow1 = P_Tgt.Row

        P_EditOrder1 = P_NavOrder

        Dim Sk_Y As Integer, wid As Integer, Hei As Integer, pcx1 As Object
        Dim Sk_X As Integer

        ' Timer1 stays off while the editor is placed and styled, and is switched on just before
        ' the cell text is loaded.
        Sk_FrmEditGrid.Timer1.Enabled = False

        Sk_FrmEditGrid.P_EditGrid = P_Tgt

        ' Cell metrics are divided by twips per pixel and then by 15 again. Example at 15 twips
        ' per pixel: CellLeft 3415 gives (3415-40)/15 = 225, then 225/15 = 15.
        Sk_X = (P_Tgt.CellLeft - 40) / (VB6.TwipsPerPixelX())
        Sk_Y = (P_Tgt.CellTop - 40) / (VB6.TwipsPerPixelY())
        wid = P_Tgt.CellWidth / (VB6.TwipsPerPixelX())
        Hei = P_Tgt.CellHeight / (VB6.TwipsPerPixelY())

        Sk_X = Sk_X / 15
        Sk_Y = Sk_Y / 15
        wid = wid / 15
        Hei = Hei / 15


        ' The editor is a bordered child window parented to the grid itself, unlike the split
        ' form, which goes on the grid's parent.
        ModFunctions.SetWindowLong(CInt(Sk_FrmEditGrid.Handle), GWL_STYLE, WS_CHILDWINDOW + WS_BORDER)

        PmsUtl.SetWindowPos(CInt(Sk_FrmEditGrid.Handle), HWND_TOPMOST, Sk_X, Sk_Y, wid, Hei, SWP_SHOWWINDOW)
        PmsUtl.SetParent(CInt(Sk_FrmEditGrid.Handle), CInt(P_Tgt.Handle))

        ' Text alignment follows the column: 0-2 left, 3-4 centre, 6-8 right; any other value
        ' leaves the text box's alignment as it was.
        If P_Tgt.get_ColAlignment(P_Editcol1) <= 2 Then
            Sk_FrmEditGrid.Text1.TextAlign = HorizontalAlignment.Left
        End If
        If P_Tgt.get_ColAlignment(P_Editcol1) > 2 And P_Tgt.get_ColAlignment(P_Editcol1) < 5 Then
            Sk_FrmEditGrid.Text1.TextAlign = HorizontalAlignment.Center
        End If

        If P_Tgt.get_ColAlignment(P_Editcol1) > 5 And P_Tgt.get_ColAlignment(P_Editcol1) < 9 Then
            Sk_FrmEditGrid.Text1.TextAlign = HorizontalAlignment.Right
        End If


        Sk_FrmEditGrid.Text1.Font = VB6.FontChangeBold(P_Tgt.Font, P_Tgt.Font.Bold)
        Sk_FrmEditGrid.Text1.Font = VB6.FontChangeItalic(P_Tgt.Font, P_Tgt.Font.Italic)
        Sk_FrmEditGrid.Text1.Font = VB6.FontChangeName(P_Tgt.Font, P_Tgt.Font.Name)
        Sk_FrmEditGrid.Text1.Font = VB6.FontChangeSize(P_Tgt.Font, P_Tgt.Font.Size)
        Sk_FrmEditGrid.Text1.Font = VB6.FontChangeStrikeout(P_Tgt.Font, P_Tgt.Font.Strikeout)
        Sk_FrmEditGrid.Text1.Font = VB6.FontChangeUnderline(P_Tgt.Font, P_Tgt.Font.Underline)

        ' Colours come from the current cell, and the grid's highlight is turned off so the
        ' selected cell shows no highlight around the editor.
        Sk_FrmEditGrid.Text1.ForeColor = P_Tgt.CellForeColor
        Sk_FrmEditGrid.Text1.BackColor = P_Tgt.CellBackColor

        P_Tgt.HighLight = MSHierarchicalFlexGridLib.HighLightSettings.flexHighlightNever
        Sk_FrmEditGrid.Timer1.Enabled = True
        Sk_ShowGridEditWnd = CStr(CInt(Sk_FrmEditGrid.Handle))

        ' Tag keeps the original text so Escape in Sk_MoveToGridEditWnd can restore it; focus goes
        ' to the grid first and then to the text box.
        Sk_FrmEditGrid.Text1.Tag = P_Tgt.Text
        Sk_FrmEditGrid.Text1.Text = P_Tgt.Text
        P_Tgt.Focus()
        Sk_FrmEditGrid.Text1.Focus()
        pcx1 = Nothing

    End Function
    ''' <summary>
    ''' Closes the editor form, first setting the caption "Unload" on the given handle when it is
    ''' not blank.
    ''' </summary>
    Function SK_HideGridEditWnd(ByRef P_Hwnd) As String
        '##############Patch Name=11.2.11.1001 Version=3.0 Filename=Sk_ModSplitgrid.txt Vioform=-1############## '
        On Error Resume Next
        If LTrim(RTrim(P_Hwnd)) <> "" Then
            Call SetWindowText(CInt(P_Hwnd), "Unload")
        End If

        Sk_FrmEditGrid.Close()
    End Function

    ''' <summary>
    ''' Moves P_Tgt's current cell away from the edited cell (P_Editcol, P_EditRow) according to
    ''' KeyCode; Escape instead resets P_Frm.Text1 to the text saved in its Tag. Only the grid's
    ''' current cell changes here; the editor window is not moved or reopened.
    ''' </summary>
    Function Sk_MoveToGridEditWnd(ByRef P_Frm As Object,
                                  ByRef Shift As Object,
                                  ByRef KeyCode As Object,
                                  ByRef P_Editcol As Object,
                                  ByRef P_EditRow As Object,
                                  ByRef P_Tgt As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid,
                                  Optional ByRef P_NavOrder As Integer = 0)

        On Error Resume Next

        Dim SPageCnt As Object, i As Object, FC As Object, FR As Object

        FC = P_Tgt.FixedCols
        FR = P_Tgt.FixedRows

        Select Case KeyCode
            Case Keys.Left
                ' Shift = 2 jumps to the first non-fixed column of the row; otherwise the move is
                ' one column left, and nothing happens at the first non-fixed column.
                If Shift = 2 Then
                    P_Tgt.Col = FC
                    P_Tgt.Row = P_EditRow
                Else
                    If P_Editcol > FC Then
                        P_Tgt.Col = P_Editcol - 1
                        P_Tgt.Row = P_EditRow
                    End If
                End If

            Case Keys.Home
                P_Tgt.Col = FC
                P_Tgt.Row = P_EditRow

            Case Keys.End
                P_Tgt.Col = P_Tgt.Cols - 1
                P_Tgt.Row = P_EditRow

            Case Keys.Right
                If Shift = 2 Then
                    P_Tgt.Col = P_Tgt.Cols - 1
                    P_Tgt.Row = P_EditRow
                Else
                    If P_Editcol < P_Tgt.Cols - 1 Then
                        P_Tgt.Col = P_Editcol + 1
                        P_Tgt.Row = P_EditRow
                    End If
                End If

            Case Keys.Up
                If Shift = 2 Then
                    P_Tgt.Col = P_Editcol
                    P_Tgt.Row = FR
                Else
                    If P_EditRow > FR Then
                        P_Tgt.Col = P_Editcol
                        P_Tgt.Row = P_EditRow - 1
                    End If
                End If

            Case Keys.Down
                If Shift = 2 Then
                    P_Tgt.Col = P_Editcol
                    P_Tgt.Row = P_Tgt.Rows - 1
                Else
                    If P_EditRow < P_Tgt.Rows - 1 Then
                        P_Tgt.Col = P_Editcol
                        P_Tgt.Row = P_EditRow + 1
                    End If
                End If
            ' P_NavOrder 0 moves across: to the next column, or after the last column to the first
            ' non-fixed column of the next row. Any other value moves down: to the next row, or
            ' after the last row to the first non-fixed row of the next column.
            Case Keys.Return
                If (P_NavOrder = 0) Then
                    If P_Editcol < P_Tgt.Cols - 1 Then
                        P_Tgt.Col = P_Editcol + 1
                        P_Tgt.Row = P_EditRow
                    Else
                        P_Tgt.Col = FC
                        P_Tgt.Row = P_EditRow + 1
                    End If
                Else
                    If P_EditRow < P_Tgt.Rows - 1 Then
                        P_Tgt.Col = P_Editcol
                        P_Tgt.Row = P_EditRow + 1
                    Else
                        P_Tgt.Col = P_Editcol + 1
                        P_Tgt.Row = FR
                    End If
                End If
            ' Tab moves across like Enter with P_NavOrder 0, whatever P_NavOrder is.
            Case Keys.Tab
                If P_Editcol < P_Tgt.Cols - 1 Then
                    P_Tgt.Col = P_Editcol + 1
                    P_Tgt.Row = P_EditRow
                Else
                    P_Tgt.Col = FC
                    P_Tgt.Row = P_EditRow + 1
                End If

            ' A page is the run of visible rows from TopRow, less FixedRows when larger. Example:
            ' 21 visible rows, FixedRows 1, editing row 5 of 100 moves to row 25; from row 90 it
            ' stops at row 99, the last row.
            Case Keys.PageDown

                SPageCnt = 0
                For i = P_Tgt.TopRow To P_Tgt.Rows - 1
                    If P_Tgt.get_RowIsVisible(i) = True Then
                        SPageCnt = SPageCnt + 1
                    Else
                        Exit For
                    End If
                Next
                If SPageCnt > FR Then
                    SPageCnt = SPageCnt - FR
                End If

                If ((P_Tgt.Rows - 1) > (P_EditRow + SPageCnt)) Then
                    P_Tgt.Col = P_Editcol
                    P_Tgt.Row = P_EditRow + SPageCnt
                Else
                    P_Tgt.Col = P_Editcol
                    P_Tgt.Row = P_Tgt.Rows - 1
                End If
            ' PageUp counts the page the same way and stops at the first non-fixed row: with a
            ' page of 20, row 25 goes to row 5 and row 12 goes to FixedRows.
            Case Keys.PageUp

                SPageCnt = 0
                For i = P_Tgt.TopRow To P_Tgt.Rows - 1
                    If P_Tgt.get_RowIsVisible(i) = True Then
                        SPageCnt = SPageCnt + 1
                    Else
                        Exit For
                    End If
                Next

                If SPageCnt > FR Then
                    SPageCnt = SPageCnt - FR
                End If

                If (P_EditRow - SPageCnt >= FR) Then
                    P_Tgt.Col = P_Editcol
                    P_Tgt.Row = P_EditRow - SPageCnt
                Else
                    P_Tgt.Col = P_Editcol
                    P_Tgt.Row = FR
                End If
            ' Escape only restores the editor's text from Tag; the current cell stays where it is.
            Case Keys.Escape
                P_Frm.Text1.Text = P_Frm.Text1.Tag
        End Select
    End Function
    ''' <summary>
    ''' Saves P_Tgt's column order, widths and row-1 back colours for report P_REPORT into the
    ''' Report table of P_Con. X_RptName names the setting and defaults to the report name;
    ''' MakeNewOne prompts for a new name and refuses one already saved. An existing setting is
    ''' replaced only after the user answers Yes.
    ''' </summary>
    Function Sk_SaveReportDefColPos(ByRef P_REPORT As Object,
                                    ByRef P_Tgt As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid,
                                    ByRef P_Con As ADODB.Connection,
                                    Optional ByVal X_RptName As String = "",
                                    Optional ByVal MakeNewOne As Boolean = False)

        '##############Patch Name=11.2.11.1003 Version=3.0 Filename=Sk_ModSplitgrid.txt Vioform=-1############## '
        On Error Resume Next

        Dim icnt As Integer
        Dim RsReport As ADODB.Recordset
        Dim StrNob As String
        Dim StrColor As String
        Dim StrColName As String
        Dim StrColWidth As String
        Dim RcRp As Integer
        Dim NewSno As Integer
        Dim ETrR As Integer

        StrNob = ""
        StrColor = ""
        StrColName = ""
        StrColWidth = ""
        Dim myColor As String
        Dim myColName As String
        Dim myColWidth As String


        RsReport = New ADODB.Recordset

        ' Builds three parallel lists over every column: header texts joined by ":RDCW:", widths
        ' and row-1 OLE colours each joined by ",". Example: "Name" 1500 red and "Qty" 800 white
        ' give "Name:RDCW:Qty", "1500,800" and "255,16777215".
        For icnt = 0 To P_Tgt.Cols - 1
            myColor = ""

            myColName = ""

            myColWidth = ""

            myColName = P_Tgt.get_TextMatrix(0, icnt)
            myColWidth = P_Tgt.get_ColWidth(icnt)
            If StrColName = "" Then
                StrColName = myColName
            Else
                StrColName = StrColName & ":RDCW:" & myColName
            End If

            If StrColWidth = "" Then
                StrColWidth = Val(myColWidth)
            Else
                StrColWidth = StrColWidth & "," & Val(myColWidth)
            End If

            ' Reading CellBackColor requires moving the current cell, so the grid's current cell
            ' ends on row 1 of the last column.
            P_Tgt.Row = 1
            P_Tgt.Col = icnt
            myColor = ColorTranslator.ToOle(P_Tgt.CellBackColor)

            If StrColor = "" Then
                StrColor = myColor
            Else
                StrColor = StrColor & "," & myColor
            End If
        Next


        ' Saving requires the text "255," in the colour list, OLE value 255 being pure red under
        ' ColorTranslator; without it the user only gets the instruction message and nothing is
        ' written.
        If InStr(StrColor, "255,") = 0 Then

            MsgBox("To Add Column On Report Customization Setting," & vbCrLf &
                  "Press Enter Key On Any Cell To Save That Column On Current Setting That Will Be Reddish Top Cell. !!!",
                  MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "PMS")

        Else
            If LTrim(RTrim(P_REPORT)) <> "" And LTrim(RTrim(StrColName)) <> "" Then

                ' Report names are cut to 119 characters, the same cut the two read procedures
                ' apply, so lookups find what is saved here.
                If Len(Trim(P_REPORT)) > 119 Then

                    StrNob = Left(P_REPORT, 119)
                Else
                    StrNob = P_REPORT
                End If

                ' The next Sno is the table's current maximum plus one, with 0 as the base when
                ' the field compares equal to empty.
                RsReport.Open("Select max(Sno) As Sn From Report", P_Con, ADODB.CursorTypeEnum.adOpenDynamic)
                If RsReport.Fields("Sn").Value <> "" Then

                    ETrR = RsReport.Fields("Sn").Value
                Else
                    ETrR = 0
                End If


                RsReport.Close()
                If (X_RptName = "") Then
                    X_RptName = StrNob
                End If
                NewSno = Val(ETrR) + 1


' MakeNewOne returns here after a name clash to ask for another name.
SetReportNameForMultiSetting:

                ' An empty InputBox answer, which is also what Cancel returns, ends the save with
                ' nothing written.
                If MakeNewOne = True Then
                    X_RptName = InputBox("Enter New Custom Setting Name", "PMS", X_RptName)
                    If X_RptName = "" Then
                        Exit Function
                    End If
                End If


                ' A setting is identified by reportname plus xreportname, a Null xreportname
                ' standing for reportname through the iif/isnull expression; single quotes are
                ' doubled in both values.
                RsReport.Open("Select * From Report Where reportname = '" & Replace(LTrim(RTrim(StrNob)), "'", "''") & "' and iif(isnull(xreportname),reportname,xreportname)='" & Replace(LTrim(RTrim(X_RptName)), "'", "''") & "'", P_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)

                RcRp = RsReport.RecordCount

                ' A match without MakeNewOne asks whether to overwrite, with No as the default
                ' button; a match with MakeNewOne rejects the name and repeats the prompt.
                If RcRp > 0 And Not MakeNewOne Then
                    Dim myRes As MsgBoxResult = MsgBox(StrNob & " Setting already saved. " & vbCrLf &
                          "Would you like to replace with current setting?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "PMS")
                    If myRes = MsgBoxResult.No Then
                        RsReport.Close()
                        Exit Function
                    End If
                Else
                    If RcRp > 0 And MakeNewOne Then
                        RsReport.Close()
                        MsgBox(X_RptName & " Setting already saved. " & vbCrLf &
                            "Enter New Custom Setting Name !!!", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "PMS")

                        GoTo SetReportNameForMultiSetting

                    End If

                End If


                ' A new record gets Sno and both names; an existing one keeps them and has only
                ' the two column fields overwritten.
                If RcRp = 0 Then RsReport.AddNew()

                If RcRp = 0 Then RsReport.Fields("Sno").Value = Val(NewSno)
                If RcRp = 0 Then RsReport.Fields("reportname").Value = LTrim(RTrim(StrNob))
                If RcRp = 0 Then RsReport.Fields("xreportname").Value = LTrim(RTrim(X_RptName))

                If LTrim(RTrim(StrColName)) <> "" Then RsReport.Fields("DefColPos").Value = StrColName
                ' DefColWidth stores widths and colours together, split by "|P|M|S|": the example
                ' above gives "1500,800|P|M|S|255,16777215".
                If LTrim(RTrim(StrColWidth)) <> "" Then RsReport.Fields("DefColWidth").Value = StrColWidth & "|P|M|S|" & StrColor


                ' New records are committed with Update, existing ones with UpdateBatch on the
                ' current record.
                If RcRp = 0 Then RsReport.Update() Else RsReport.UpdateBatch(ADODB.AffectEnum.adAffectCurrent)
                If RcRp = 0 Then RsReport.Update() Else RsReport.UpdateBatch(ADODB.AffectEnum.adAffectCurrent)
                RsReport.Close()

            End If
        End If

    End Function
    ''' <summary>
    ''' Applies the layout stored in the first Report row whose reportname matches P_REPORT (cut to
    ''' 119 characters), whatever its xreportname: columns are reordered by header text, then widths
    ''' and row-1 colours are set by position. Nothing changes when no row matches.
    ''' </summary>
    Function Sk_GetReportDefColPos(ByRef P_REPORT As Object,
                                   ByRef P_Tgt As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid,
                                   ByRef P_Con As ADODB.Connection)

        On Error Resume Next

        '##############Patch Name=11.2.11.1005 Version=3.0 Filename=sk_ModSplitgrid.txt Vioform=-1############## '

        Dim myGStr As String, myGStrWdth As String, myColName As String, StrTemp As String

        Dim SRcRp As ADODB.Recordset
        Dim JcntCol As Integer
        Dim SRcw As Object
        Dim ColSno As Object, ColWdth As Object, x As Integer
        Dim WdthVal As Integer, ColorVal As Integer
        Dim StrDefColPos As String : StrDefColPos = String.Empty
        Dim Strdefcolwidth As String : Strdefcolwidth = String.Empty
        Dim StrReportEx As String : StrReportEx = String.Empty
        Dim RcCntChk As Integer

        SRcRp = New ADODB.Recordset

        If Len(Trim(P_REPORT)) > 119 Then
            StrReportEx = Left(P_REPORT, 119)
        Else
            StrReportEx = P_REPORT
        End If

        SRcRp.Open("Select * From Report Where reportname = '" & Replace(LTrim(RTrim(StrReportEx)), "'", "''") & "'", P_Con, ADODB.CursorTypeEnum.adOpenStatic)

        RcCntChk = SRcRp.RecordCount

        If RcCntChk > 0 Then
            If SRcRp.Fields("DefColPos").Value <> "" Then StrDefColPos = SRcRp.Fields("DefColPos").Value
            If SRcRp.Fields("DefColWidth").Value <> "" Then Strdefcolwidth = SRcRp.Fields("DefColWidth").Value



            ' DefColWidth is split at "|P|M|S|" into the width list and the colour list, and
            ' DefColPos at ":RDCW:" into header names.
            SRcw = Split(Strdefcolwidth, "|P|M|S|")

            myGStrWdth = SRcw(0)
            myGStr = SRcw(1)


            ColSno = Split(StrDefColPos, ":RDCW:")

            ColWdth = Split(myGStrWdth, ",")
            SRcw = Split(myGStr, ",")


            ' For saved slot x, columns from x onward are searched for a header equal ignoring
            ' case and outer spaces, and that column is moved to x; columns before x are already
            ' placed and are not touched. A name not found leaves column x as it is.
            For x = LBound(ColSno) To UBound(ColSno)
                myColName = ColSno(x)
                For JcntCol = x To P_Tgt.Cols - 1

                    StrTemp = P_Tgt.get_TextMatrix(0, JcntCol)
                    If LTrim(RTrim(UCase(myColName))) = LTrim(RTrim(UCase(StrTemp))) Then

                        If JcntCol <> x Then
                            P_Tgt.set_ColPosition(JcntCol, x)
                        End If
                        Exit For

                    End If
                Next
            Next x
            ' Widths and colours are applied by position, so they line up with the saved names
            ' only after the reordering above.
            For x = LBound(ColWdth) To UBound(ColWdth)
                WdthVal = ColWdth(x)
                ColorVal = SRcw(x)

                P_Tgt.set_ColWidth(x, Val(WdthVal))

                If LTrim(RTrim(ColorVal)) <> "" Then
                    P_Tgt.Row = 1
                    P_Tgt.Col = x
                    P_Tgt.CellBackColor = ColorTranslator.FromOle(ColorVal)
                End If

            Next x
        End If

        SRcRp.Close()

    End Function
    ''' <summary>
    ''' Refreshes report form rfrm: clears it through ReportEssNet when it has a member named
    ''' "shwupdt", flushes memory, relabels the checked MDI window-list entry, and fills the
    ''' saved-setting lists from the Report table. shwupt is passed through to MR_Form11Clear.
    ''' </summary>
    Sub JK_SettingDisplayBoard(ByVal rfrm As Object, Optional ByVal shwupt As Short = 0)
        On Error Resume Next
        Dim objReportCl As New PmsEssReportNet.ReportEssNet
        If Not rfrm Is Nothing Then
            If Not rfrm.GetType.GetMember("shwupdt").Length = 0 Then
                objReportCl.MR_Form11Clear(rfrm, shwupt)
            End If
        End If
        Dim xCreateClearMemory As New jkMemoryCleaner
        '**************************************************
        xCreateClearMemory.FlushMem()
        '**************************************************
        Dim windowmenu As ToolStripMenuItem
        windowmenu = MDIForm1.MainMenuStrip.MdiWindowListItem


        ' The checked window-list entry keeps its first word and gets the form's Text appended; a
        ' blank Text leaves the entry unchanged.
        For i As Integer = 0 To windowmenu.DropDownItems.Count - 1
            Dim objitm As ToolStripMenuItem = windowmenu.DropDownItems(i)
            If objitm.Checked = True Then
                If rfrm.Text.trim <> "" Then
                    objitm.Text = Split(objitm.Text, " ")(0) & " " & rfrm.Text
                End If
            End If
        Next


        ' Both lists start cleared and the default checkbox disabled and unchecked, so a report
        ' with no saved settings shows empty lists.
        Dim rs As New ADODB.Recordset
        Dim rowcount As Integer = 0, indlist As Integer = 0
        rfrm.ColReportSavedBox.Items.Clear()
        rfrm.ComboSavedBox.Items.Clear()
        rfrm.SettingMakeDefault.Enabled = False
        rfrm.SettingMakeDefault.CheckState = CheckState.Unchecked
        rfrm.ColReportSavedBox.Enabled = True
        ' Lists every setting name of the report, xreportname falling back to reportname when
        ' Null; the module's G_Con connection is used here, not a parameter.
        rs.Open("Select iif(isnull(xreportname),reportname,xreportname) as reportname1,Defaultapply From Report Where reportname = '" & Replace(LTrim(RTrim(rfrm.Text.Trim)), "'", "''") & "'", G_Con, ADODB.CursorTypeEnum.adOpenStatic)
        rowcount = rs.RecordCount
        If rowcount > 0 Then

            rfrm.ColReportSavedBox.Items.Clear()
            rfrm.ComboSavedBox.Items.Clear()
            rfrm.SettingMakeDefault.Enabled = True
            rfrm.SettingMakeDefault.CheckState = CheckState.Unchecked
            rfrm.ColReportSavedBox.Enabled = True
            ' A blank entry goes first in both lists, ahead of the setting names.
            rfrm.ColReportSavedBox.Items.Add("")
            rfrm.ComboSavedBox.Items.Add("")

            Do While Not rs.EOF
                rfrm.ComboSavedBox.Items.Add(rs.Fields(0).Value)
                indlist = rfrm.ColReportSavedBox.Items.Add(rs.Fields(0).Value)

                ' A setting with Defaultapply true checks the default box, is selected in
                ' ColReportSavedBox and disables that list; if several are flagged, the last one
                ' read stays selected.
                If rs.Fields(1).Value = True Then
                    rfrm.SettingMakeDefault.CheckState = CheckState.Checked
                    rfrm.ColReportSavedBox.SelectedIndex = indlist
                    rfrm.SettingMakeDefault.Enabled = True
                    rfrm.ColReportSavedBox.Enabled = False
                End If
                rs.MoveNext()
            Loop
        End If
        Exit Sub
ErrorOn:
        MsgBox(Err.Description, MsgBoxStyle.Information)
        Resume Next
    End Sub

    ''' <summary>
    ''' Like Sk_GetReportDefColPos, but selects the setting by reportname and xreportname (X_REPORT,
    ''' defaulting to the truncated report name). With applySetting 1 only the columns marked 255
    ''' keep their width; any other value applies every saved width.
    ''' </summary>
    Function JK_GetReportDefColPosCustomize(ByRef P_REPORT As Object, ByRef P_Tgt As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid, ByRef P_Con As ADODB.Connection _
                                                             , Optional ByVal applySetting As Integer = 1, Optional ByVal X_REPORT As String = "")

        On Error Resume Next

        Dim myGStr As String, myGStrWdth As String, myColName As String, StrTemp As String

        Dim SRcRp As ADODB.Recordset
        Dim JcntCol As Integer
        Dim SRcw As Object
        Dim ColSno As Object, ColWdth As Object, x As Integer
        Dim WdthVal As Integer, ColorVal As Integer
        Dim StrDefColPos As String : StrDefColPos = String.Empty
        Dim Strdefcolwidth As String : Strdefcolwidth = String.Empty
        Dim StrReportEx As String : StrReportEx = String.Empty
        Dim RcCntChk As Integer

        SRcRp = New ADODB.Recordset

        If Len(Trim(P_REPORT)) > 119 Then
            StrReportEx = Left(P_REPORT, 119)
        Else
            StrReportEx = P_REPORT
        End If
        If X_REPORT = "" Then X_REPORT = StrReportEx
        SRcRp.Open("Select * From Report Where reportname = '" & Replace(LTrim(RTrim(StrReportEx)), "'", "''") & "' and iif(isnull(xreportname),reportname,xreportname)='" & Replace(LTrim(RTrim(X_REPORT)), "'", "''") & "'", P_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)

        RcCntChk = SRcRp.RecordCount

        If RcCntChk > 0 Then
            If SRcRp.Fields("DefColPos").Value <> "" Then StrDefColPos = SRcRp.Fields("DefColPos").Value
            If SRcRp.Fields("DefColWidth").Value <> "" Then Strdefcolwidth = SRcRp.Fields("DefColWidth").Value



            SRcw = Split(Strdefcolwidth, "|P|M|S|")

            myGStrWdth = SRcw(0)
            myGStr = SRcw(1)


            ColSno = Split(StrDefColPos, ":RDCW:")

            ColWdth = Split(myGStrWdth, ",")
            SRcw = Split(myGStr, ",")


            For x = LBound(ColSno) To UBound(ColSno)
                myColName = ColSno(x)
                For JcntCol = x To P_Tgt.Cols - 1

                    StrTemp = P_Tgt.get_TextMatrix(0, JcntCol)
                    If LTrim(RTrim(UCase(myColName))) = LTrim(RTrim(UCase(StrTemp))) Then

                        If JcntCol <> x Then
                            P_Tgt.set_ColPosition(JcntCol, x)
                        End If
                        Exit For

                    End If
                Next
            Next x

            ' With applySetting 1 a column keeps its saved width only when its saved colour is
            ' 255, and every other column gets width 0. Example: "1500,800|P|M|S|255,16777215"
            ' gives widths 1500 and 0.
            For x = LBound(ColWdth) To UBound(ColWdth)
                WdthVal = ColWdth(x)
                ColorVal = SRcw(x)

                If applySetting = 1 Then
                    If ColorVal = "255" Then
                        P_Tgt.set_ColWidth(x, CInt(Val(WdthVal)))
                    Else
                        P_Tgt.set_ColWidth(x, CInt(Val(0)))
                    End If
                Else
                    P_Tgt.set_ColWidth(x, CInt(Val(WdthVal)))
                End If
                If LTrim(RTrim(ColorVal)) <> "" Then
                    P_Tgt.Row = 1
                    P_Tgt.Col = x
                    ' The 255 mark is not shown: with applySetting 1, marked columns are painted
                    ' white (16777215) in row 1; otherwise both 255 and white become white, and
                    ' any other colour is restored as saved.
                    If applySetting = 1 Then
                        If ColorVal = "255" Then
                            P_Tgt.CellBackColor = ColorTranslator.FromOle(16777215)
                        Else
                            P_Tgt.CellBackColor = ColorTranslator.FromOle(ColorVal)
                        End If
                    Else
                        If ColorVal = "255" Or ColorVal = "16777215" Then
                            P_Tgt.CellBackColor = ColorTranslator.FromOle(16777215)
                        Else
                            P_Tgt.CellBackColor = ColorTranslator.FromOle(ColorVal)
                        End If
                    End If

                Else
                    P_Tgt.CellBackColor = ColorTranslator.FromOle(16777215)
                End If
            Next x
        End If

        SRcRp.Close()

    End Function

    ''' <summary>
    ''' Finds the next cell matching P_FindText, selects it, scrolls it into view and paints it
    ''' lime. P_Chk carries the search state: unchecked starts at the first non-fixed cell, checked
    ''' continues after the current cell, and a hit leaves it checked. P_Direction 0 scans across
    ''' rows and 1 down columns; P_EntireCell 1 needs the whole cell to match; P_MatchCase 0 ignores
    ''' case.
    ''' </summary>
    Function Sk_FindTextToGrid(ByRef P_Tgt As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid,
                               ByRef P_FindText As Object,
                               ByRef P_Direction As Integer,
                               ByRef P_EntireCell As Integer,
                               ByRef P_MatchCase As Integer,
                               ByRef P_Chk As CheckBox)

        Dim ir As Object, ic As Object
        Dim SRow As Object, SCol As Object, erow As Object, ecol As Object

        Dim S_Cell As Object

        '##############Patch Name=11.2.11.1007 Version=3.0 Filename=sk_ModSplitgrid.txt Vioform=-1############## '
        If P_Chk.CheckState = CheckState.Unchecked Then

            ' 11.2.11.1007 Define Start & End of ROWS and COL Selected in the Grid
            SRow = P_Tgt.FixedRows
            erow = P_Tgt.Rows - 1
            SCol = P_Tgt.FixedCols
            ecol = P_Tgt.Cols - 1

        Else

            ' 11.2.11.1008 Define Start & End of ROWS and COL Selected in the Grid
            SRow = P_Tgt.Row
            erow = P_Tgt.Rows - 1
            SCol = P_Tgt.Col
            ecol = P_Tgt.Cols - 1


            ' 11.2.11.1009 Redefine Starting of ROWS and COL depending upon Direct
            If P_Direction = 1 Then
                ' A continued search skips the current cell: down a column to the next row, or
                ' from the last row to the top of the next column; across a row to the next
                ' column, or from the last column to the first column of the next row.
                If SRow = P_Tgt.Rows - 1 Then
                    SRow = P_Tgt.FixedRows
                    SCol = SCol + 1
                Else
                    SRow = SRow + 1
                End If
            Else
                If SCol = P_Tgt.Cols - 1 Then
                    SCol = P_Tgt.FixedCols
                    SRow = SRow + 1
                Else
                    SCol = SCol + 1
                End If
            End If

        End If

        ' P_FindText is ByRef, so upper-casing it here also changes the caller's variable.
        If P_MatchCase = 0 Then
            P_FindText = UCase(P_FindText)
        End If

        '##############Patch Name=11.2.11.1010 Version=3.0 Filename=sk_ModSplitgrid.txt Vioform=-1############## '
        ' 11.2.11.1010 Select the Search Direction
        If P_Direction = 0 Then

            For ir = SRow To erow
                For ic = SCol To ecol
                    S_Cell = P_Tgt.get_TextMatrix(ir, ic)

                    ' 11.2.11.1011 Match the Case 
                    If P_MatchCase = 0 Then
                        S_Cell = UCase(S_Cell)
                    End If

                    ' Entire-cell mode compares for equality; otherwise InStr finds the text
                    ' anywhere in the cell.
                    If P_EntireCell = 1 Then
                        If P_FindText = S_Cell Then
                            P_Tgt.Row = ir
                            P_Tgt.Col = ic
                            ' The cell is scrolled into view only when hidden, then selected again
                            ' and painted lime; the lime is not removed when the search moves on.
                            If P_Tgt.get_RowIsVisible(ir) = False Then
                                P_Tgt.TopRow = ir
                            End If
                            If P_Tgt.get_ColIsVisible(ic) = False Then
                                P_Tgt.LeftCol = ic
                            End If
                            P_Tgt.Row = ir
                            P_Tgt.Col = ic
                            P_Tgt.CellBackColor = Color.Lime
                            P_Tgt.Focus()
                            P_Chk.CheckState = CheckState.Checked

                            Exit Function
                        End If
                    Else
                        If InStr(S_Cell, P_FindText) > 0 Then
                            P_Tgt.Row = ir
                            P_Tgt.Col = ic
                            If P_Tgt.get_RowIsVisible(ir) = False Then
                                P_Tgt.TopRow = ir
                            End If
                            If P_Tgt.get_ColIsVisible(ic) = False Then
                                P_Tgt.LeftCol = ic
                            End If

                            P_Tgt.Row = ir
                            P_Tgt.Col = ic
                            P_Tgt.CellBackColor = Color.Lime
                            P_Tgt.Focus()
                            P_Chk.CheckState = CheckState.Checked
                            Exit Function
                        End If

                    End If
                Next ic
                ' Only the first scanned row starts at SCol; after it SCol goes back to FixedCols
                ' so later rows are scanned in full.
                SCol = P_Tgt.FixedCols
            Next ir

        ElseIf P_Direction = 1 Then


            ' Column-wise scan with the same tests, SRow going back to FixedRows after the first
            ' column.
            For ic = SCol To ecol
                For ir = SRow To erow
                    S_Cell = P_Tgt.get_TextMatrix(ir, ic)

                    ' 11.2.11.1012 Match the Case 
                    If P_MatchCase = 0 Then
                        S_Cell = UCase(S_Cell)
                    End If

                    If P_EntireCell = 1 Then
                        If P_FindText = S_Cell Then
                            P_Tgt.Row = ir
                            P_Tgt.Col = ic
                            If P_Tgt.get_RowIsVisible(ir) = False Then
                                P_Tgt.TopRow = ir
                            End If
                            If P_Tgt.get_ColIsVisible(ic) = False Then
                                P_Tgt.LeftCol = ic
                            End If
                            P_Tgt.Row = ir
                            P_Tgt.Col = ic
                            P_Tgt.CellBackColor = Color.Lime
                            P_Tgt.Focus()
                            P_Chk.CheckState = CheckState.Checked
                            Exit Function
                        End If
                    Else
                        If InStr(S_Cell, P_FindText) > 0 Then
                            P_Tgt.Row = ir
                            P_Tgt.Col = ic
                            If P_Tgt.get_RowIsVisible(ir) = False Then
                                P_Tgt.TopRow = ir
                            End If
                            If P_Tgt.get_ColIsVisible(ic) = False Then
                                P_Tgt.LeftCol = ic
                            End If
                            P_Tgt.Row = ir
                            P_Tgt.Col = ic
                            P_Tgt.CellBackColor = Color.Lime
                            P_Tgt.Focus()
                            P_Chk.CheckState = CheckState.Checked
                            Exit Function
                        End If
                    End If
                Next ir
                SRow = P_Tgt.FixedRows
            Next ic

        End If
        ' With no hit, a fresh search reports not found and a continued one reports that the
        ' region is done; either way P_Chk is cleared so the next call starts from the top.
        If P_Chk.CheckState = CheckState.Unchecked Then
            MsgBox("Search Text is not Found.", MsgBoxStyle.Information + MsgBoxStyle.OkOnly)
        Else
            MsgBox("The specified region has been searched.", MsgBoxStyle.Information + MsgBoxStyle.OkOnly)
        End If
        P_Chk.CheckState = CheckState.Unchecked
    End Function

    'Search & Relace will Be Apply as
    '1) First type What to Find in Cell
    '2) Then Type What to replace
    '3) System find Text Using FindTextToGrid Pocedure and Selct First Text
    'For Replace Text
    '4) Use button for rep[lacing One by one Find Text
    '5)Use button for replacing Total Selected Rang ie Row & Column Selected
    '##############Patch Name=11.2.11.1013 Version=3.0 Filename=sk_ModSplitgrid.txt Vioform=1############## '
    Function Sk_ShowReplaceWindow(ByRef P_Tgt As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid) '11.2.11.1013

    End Function

    ''' <summary>
    ''' Replaces the match in the current cell, then continues with Sk_FindTextToGrid from that cell
    ''' to select the next match. Entire-cell mode puts P_ReplaceText in place of the whole cell;
    ''' otherwise each occurrence of P_FindText in the cell's text is replaced.
    ''' </summary>
    Function Sk_ReplaceTextToGrid(ByRef P_Tgt As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid,
                                        ByRef P_FindText As Object,
                                        ByRef P_Direction As Integer,
                                        ByRef P_EntireCell As Integer,
                                        ByRef P_MatchCase As Integer,
                                        ByRef P_Chk As CheckBox,
                                        ByRef P_ReplaceText As Object)

        ' Sk_ReplaceTextToGrid will Replace first Text as at Current Existing Cell
        '##############Patch Name=11.2.11.1014 Version=3.0 Filename=sk_ModSplitgrid.txt Vioform=-1############## '
        On Error Resume Next
        Dim S_Cell As Object

        Dim Sr As Object, sc As Object

        Sr = P_Tgt.Row
        sc = P_Tgt.Col

        S_Cell = P_Tgt.get_TextMatrix(Sr, sc)

        ' Case-insensitive mode upper-cases both values for the test; P_FindText is ByRef, so the
        ' upper-cased text is also what Replace and the follow-up search receive.
        If P_MatchCase = 0 Then
            S_Cell = UCase(S_Cell)
            P_FindText = UCase(P_FindText)
        End If

        If P_EntireCell = 1 Then
            If P_FindText = S_Cell Then
                P_Tgt.set_TextMatrix(Sr, sc, P_ReplaceText)
            End If
        Else
            If InStr(S_Cell, P_FindText) > 0 Then
                P_Tgt.set_TextMatrix(Sr, sc, Replace(P_Tgt.get_TextMatrix(Sr, sc), P_FindText, P_ReplaceText))
            End If
        End If
        ' 11.2.11.1016 Now Call for Find at other Selection
        P_Chk.CheckState = CheckState.Checked
        ' P_Chk is checked first so the search continues after this cell instead of starting again
        ' from the top.
        Sk_FindTextToGrid(P_Tgt, P_FindText, P_Direction, P_EntireCell, P_MatchCase, P_Chk)

    End Function
    ''' <summary>
    ''' Replaces every match in the non-fixed cells without moving the current cell, then reports
    ''' how many cells were changed.
    ''' </summary>
    Function Sk_ReplaceTextToGridAll(ByRef P_Tgt As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid,
                                        ByRef P_FindText As Object,
                                        ByRef P_EntireCell As Integer,
                                        ByRef P_MatchCase As Integer,
                                        ByRef P_ReplaceText As Object)

        '##############Patch Name=11.2.11.1014 Version=3.0 Filename=Sk_ModSplitgrid.txt Vioform=1############## '
        On Error Resume Next
        Dim S_Cell As Object, ir As Object, ic As Object, FCol As Object, Frow As Object, erow As Object, ecol As Object, Tcnt As Object

        Frow = P_Tgt.FixedRows
        erow = P_Tgt.Rows - 1
        FCol = P_Tgt.FixedCols
        ecol = P_Tgt.Cols - 1



        If P_MatchCase = 0 Then
            P_FindText = UCase(P_FindText)
        End If

        '##############Patch Name=11.2.11.1015 Version=3.0 Filename=Sk_ModSplitgrid.txt Vioform=-1############## '

        For ir = Frow To erow
            For ic = FCol To ecol
                S_Cell = P_Tgt.get_TextMatrix(ir, ic)

                ' 11.2.11.1011 Match the Case 
                If P_MatchCase = 0 Then
                    S_Cell = UCase(S_Cell)
                End If

                If P_EntireCell = 1 Then
                    If P_FindText = S_Cell Then

                        ' Tcnt counts cells, not occurrences: a cell holding the text twice adds
                        ' one.
                        Tcnt = Tcnt + 1
                        P_Tgt.set_TextMatrix(ir, ic, P_ReplaceText)

                    End If
                Else
                    If InStr(S_Cell, P_FindText) > 0 Then
                        Tcnt = Tcnt + 1
                        P_Tgt.set_TextMatrix(ir, ic, Replace(P_Tgt.get_TextMatrix(ir, ic), P_FindText, P_ReplaceText))
                    End If

                End If
            Next ic
        Next ir

        MsgBox("The specified region has been searched. " & Val(Tcnt) & " replacement has been made.", MsgBoxStyle.Information + MsgBoxStyle.OkOnly)

    End Function


End Module
