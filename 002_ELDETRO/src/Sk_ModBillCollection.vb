' Shows an in-place editor over the current cell of an MSHFlexGrid for bill collection entry, with
' one routine for a party-wise layout and one for a date-wise layout. Each routine copies the cell
' text into the editor, sizes it to the cell, styles it by column index, then shows and focuses
' it. The text the cell held before editing is stored in the container panel's Tag. With On Error
' Resume Next, a failing step is skipped and the rest still runs.
Imports System.Data.OleDb

Partial Module Sk_ModBillCollection


    ''' <summary>
    ''' Column 1 gets a pale yellow box, columns 0, 4 and 5 a left-aligned lime box, and any other
    ''' column a right-aligned lime box; only column 4 limits input to 20 characters.
    ''' </summary>
    Public Function SK_SetcursorPartyWiseColl(ByVal P_Tgt As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid, ByVal P_Nbox As TextBox, ByVal P_Container As Panel)
        On Error Resume Next
        Dim R, i As Integer
        i = P_Tgt.Col
        R = P_Tgt.Row
        ' A grid with one row or fewer has no data row to edit, so the editor is not shown.
        If P_Tgt.Rows <= 1 Then Exit Function
        Call SK_RowColSetting(R, i, P_Tgt.Row, P_Tgt.Col)
        P_Nbox.Text = P_Tgt.TextMatrix(R, i)
        ' Cell metrics are in twips, and dividing by 15 gives pixels at 96 DPI; for example, a
        ' 1500-twip width becomes 100 pixels.
        P_Nbox.SetBounds((P_Tgt.CellLeft / 15) + 5, (P_Tgt.CellTop / 15) + 16, P_Tgt.CellWidth / 15, P_Tgt.CellHeight / 15)
        If i = 1 Then 'Column Due Billdtl
            P_Nbox.TextAlign = HorizontalAlignment.Left
            P_Nbox.BackColor = Color.FromArgb(255, 255, 192)
            P_Nbox.MaxLength = 0
        ElseIf i = 0 Then 'Column btBilldocno
            P_Nbox.TextAlign = HorizontalAlignment.Left
            P_Nbox.BackColor = Color.Lime
            P_Nbox.MaxLength = 0
        ElseIf i = 4 Then 'Column btTransactionno
            P_Nbox.TextAlign = HorizontalAlignment.Left
            P_Nbox.BackColor = Color.Lime
            P_Nbox.MaxLength = 20
        ElseIf i = 5 Then 'Column btitemremarks
            P_Nbox.TextAlign = HorizontalAlignment.Left
            P_Nbox.BackColor = Color.Lime
            P_Nbox.MaxLength = 0
        Else
            P_Nbox.TextAlign = HorizontalAlignment.Right
            P_Nbox.BackColor = Color.Lime
            P_Nbox.MaxLength = 0
        End If
        ' A new balloon tooltip is attached on every call, describing the keys for that column.
        Dim tip As New ToolTip
        tip.IsBalloon = True
        If i = 0 Then
            tip.SetToolTip(P_Nbox, "'ENTER' OR 'DBL_CLICK' To Open List For Selection")
        ElseIf i = 1 Then
            tip.SetToolTip(P_Nbox, "INSERT : Due Bills List For Adjustment,CTRL+DEL : Clear Adjustments/Remove")
        ElseIf i = 2 Then
            tip.SetToolTip(P_Nbox, "SPACEBAR: For Edit/View Existing Adjusted Bills")
        ElseIf i = 3 Then
            tip.SetToolTip(P_Nbox, "MAXLENGTH : 20")
        Else
            tip.SetToolTip(P_Nbox, "")
        End If
        P_Nbox.Visible = True : P_Container.Tag = P_Nbox.Text : P_Nbox.Focus()
        i = 0 : R = 0 : i = Nothing : R = Nothing
    End Function
    ''' <summary>
    ''' Columns 10 and 12 are edited in the masked date box and all other columns in the text box.
    ''' </summary>
    Public Function SK_SetcursorDateWiseColl(ByVal P_Tgt As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid, ByVal P_Nbox As TextBox, ByVal P_Container As Panel, ByVal P_Msk As MaskedTextBox)
        On Error Resume Next
        Dim R, i As Integer
        i = P_Tgt.Col
        R = P_Tgt.Row
        If P_Tgt.Rows <= 1 Then Exit Function
        Call SK_RowColSetting(R, i, P_Tgt.Row, P_Tgt.Col)
        If i = 10 Or i = 12 Then
            If P_Tgt.TextMatrix(R, i).Trim <> "" Then
                ' If CDate cannot parse the cell text, the error is skipped and the mask keeps its
                ' previous text.
                P_Msk.Text = Format(CDate(P_Tgt.TextMatrix(R, i)), "dd/MM/yyyy")
            Else
                ' The mask is removed so the text really empties, then restored so the blank date
                ' pattern shows.
                P_Msk.Mask = "" : P_Msk.Text = "" : P_Msk.Mask = "##/##/####"
            End If
            If P_Tgt.ColIsVisible(i) = True Then
                P_Container.Width = CInt(P_Tgt.CellWidth / 15)
                P_Container.Top = P_Tgt.CellTop
                P_Container.Left = P_Tgt.CellLeft
                P_Container.Height = CInt(P_Tgt.CellWidth / 15)
                P_Msk.SetBounds((P_Tgt.CellLeft / 15) + 5, (P_Tgt.CellTop / 15) + 16, P_Tgt.CellWidth / 15, P_Tgt.CellWidth / 15)
                P_Msk.Visible = True : P_Nbox.Visible = False
                ' An empty mask reads as only slashes, so Tag is set only when a date is present.
                If Replace(P_Msk.Text, " ", "") <> "//" Then P_Container.Tag = P_Msk.Text
                P_Msk.Focus()
                P_Msk.SelectAll()
            Else
                ' When the column is scrolled out of view, both editors are hidden and focus
                ' returns to the grid.
                P_Container.Visible = False
                P_Nbox.Visible = False
                P_Tgt.Focus()
            End If

        Else
            P_Nbox.Text = P_Tgt.TextMatrix(R, i)
            If P_Tgt.ColIsVisible(i) = True Then
                P_Nbox.SetBounds((P_Tgt.CellLeft / 15) + 5, (P_Tgt.CellTop / 15) + 16, P_Tgt.CellWidth / 15, P_Tgt.CellHeight / 15)
                If i = 6 Or i = 7 Or i = 11 Then
                    P_Nbox.TextAlign = HorizontalAlignment.Right
                    P_Nbox.BackColor = Color.Lime
                    P_Nbox.MaxLength = 0
                ElseIf i = 8 Then
                    P_Nbox.TextAlign = HorizontalAlignment.Left
                    P_Nbox.BackColor = Color.FromArgb(255, 255, 192)
                    P_Nbox.MaxLength = 0
                Else
                    P_Nbox.TextAlign = HorizontalAlignment.Left
                    P_Nbox.BackColor = Color.Lime
                    P_Nbox.MaxLength = 20
                End If
                P_Nbox.Visible = True : P_Container.Tag = P_Nbox.Text : P_Nbox.SelectAll() : P_Nbox.Focus()
            Else
                P_Container.Visible = False
                P_Nbox.Visible = False
                P_Tgt.Focus()
            End If
        End If
        i = 0 : R = 0 : i = Nothing : R = Nothing
    End Function


End Module
