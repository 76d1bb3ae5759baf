' Drives an in-place cell editor over a hierarchical flex grid, and checks a table for a duplicate
' value. The editor is a text box inside a panel that floats over the grid. On each navigation key
' the handler copies the text box into the current cell, moves the grid's Row and Col, loads the
' new cell's text into the text box, and then moves and resizes the panel over that cell. The
' position lives in the module-wide P_Mrow and P_Mcol, which are reread from the grid's Row and
' Col at the start of every call, so the grid's selection is the source of truth. The duplicate
' check is separate: it runs one query on a given ADO connection.
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

Module Sk_Mod_Req_Globalfunction

    ''' <summary>
    ''' Declared without a type, so both are Object. After a call they hold the cell the editor
    ''' ended on, and other code in the program can read them.
    ''' </summary>
    Public P_Mrow, P_Mcol
    ''' <summary>
    ''' Call this from the editor text box's key handler. Every key that moves the editor first
    ''' writes the text box into the cell it is leaving, so no edit is lost. Keys with no case, and
    ''' moves that would leave the allowed range, change nothing. Nothing is assigned to the return
    ''' value. Because of On Error Resume Next, a failing step is skipped and the rest still run.
    ''' </summary>
    Public Function SK_Movetogrid(ByRef KeyCode As Object, ByRef P_Tgt As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid, ByRef P_Nbox As TextBox, ByRef P_Container As Panel)

        On Error Resume Next
        P_Mrow = P_Tgt.Row
        P_Mcol = P_Tgt.Col
        ' KeyCode is an Object, so each Case compares its boxed value with the Keys enumeration
        ' values.
        Select Case KeyCode
            Case Keys.Up
                ' Row 1 is the highest row the editor reaches, so Up does nothing on row 1 and row
                ' 0 is never edited.
                If P_Mrow > 1 Then
                    ' The flag on pms is cleared before every move. Its meaning is not shown here.
                    pms.flag = 0
                    P_Container.Focus()
                    ' The text is committed before the position changes. Otherwise it would be
                    ' written into the destination cell instead.
                    P_Tgt.TextMatrix(P_Mrow, P_Mcol) = P_Nbox.Text
                    P_Mrow = P_Mrow - 1
                    P_Tgt.Row = P_Mrow
                    P_Tgt.Col = P_Mcol
                    P_Nbox.Text = P_Tgt.TextMatrix(P_Mrow, P_Mcol)
                    ' Cell metrics come from the grid in twips, while WinForms sizes are in
                    ' pixels. For example, at 15 twips per pixel a 1500-twip cell gives a
                    ' 100-pixel-wide panel.
                    P_Container.Width = VB6.TwipsToPixelsX(P_Tgt.CellWidth)
                    ' The 160-twip and 40-twip offsets nudge the panel down and right of the
                    ' cell's origin. At 15 twips per pixel that is about 10 pixels down and 2
                    ' across.
                    P_Container.Top = VB6.TwipsToPixelsY(P_Tgt.CellTop + 160)
                    P_Container.Left = VB6.TwipsToPixelsX(P_Tgt.CellLeft + 40)
                    P_Container.Height = VB6.TwipsToPixelsY(P_Tgt.CellHeight)
                    ' The text box is inset 5 twips from the left and 20 from the top, and is 80
                    ' twips narrower and 40 shorter than the panel. The panel's width is converted
                    ' back to twips for this. For example, a 100-pixel panel is 1500 twips, so the
                    ' text box is 1420 twips, about 94 pixels, wide.
                    P_Nbox.SetBounds(VB6.TwipsToPixelsX(5), VB6.TwipsToPixelsY(20), VB6.TwipsToPixelsX(VB6.PixelsToTwipsX(P_Container.Width) - 80), VB6.TwipsToPixelsY(VB6.PixelsToTwipsY(P_Container.Height) - 40))
                    P_Nbox.Focus()
                End If
            Case Keys.Down
                ' Rows - 1 is the last row, so Down stops there and does not wrap.
                If P_Mrow < P_Tgt.Rows - 1 Then
                    pms.flag = 0
                    P_Container.Focus()
                    P_Tgt.TextMatrix(P_Mrow, P_Mcol) = P_Nbox.Text
                    P_Mrow = P_Mrow + 1
                    P_Tgt.Row = P_Mrow
                    P_Tgt.Col = P_Mcol
                    P_Nbox.Text = P_Tgt.TextMatrix(P_Mrow, P_Mcol)
                    P_Container.Width = VB6.TwipsToPixelsX(P_Tgt.CellWidth)
                    P_Container.Top = VB6.TwipsToPixelsY(P_Tgt.CellTop + 160)
                    P_Container.Left = VB6.TwipsToPixelsX(P_Tgt.CellLeft + 40)
                    P_Container.Height = VB6.TwipsToPixelsY(P_Tgt.CellHeight)
                    P_Nbox.SetBounds(VB6.TwipsToPixelsX(5), VB6.TwipsToPixelsY(20), VB6.TwipsToPixelsX(VB6.PixelsToTwipsX(P_Container.Width) - 80), VB6.TwipsToPixelsY(VB6.PixelsToTwipsY(P_Container.Height) - 40))
                    P_Nbox.Focus()
                End If
            Case Keys.Left
                If P_Mcol > 1 Then
                    pms.flag = 0
                    P_Container.Focus()
                    P_Tgt.TextMatrix(P_Mrow, P_Mcol) = P_Nbox.Text
                    P_Mcol = P_Mcol - 1
                    P_Tgt.Row = P_Mrow
                    P_Tgt.Col = P_Mcol
                    P_Nbox.Text = P_Tgt.TextMatrix(P_Mrow, P_Mcol)
                    P_Container.Width = VB6.TwipsToPixelsX(P_Tgt.CellWidth)
                    P_Container.Top = VB6.TwipsToPixelsY(P_Tgt.CellTop + 160)
                    P_Container.Left = VB6.TwipsToPixelsX(P_Tgt.CellLeft + 40)
                    P_Container.Height = VB6.TwipsToPixelsY(P_Tgt.CellHeight)
                    P_Nbox.SetBounds(VB6.TwipsToPixelsX(5), VB6.TwipsToPixelsY(20), VB6.TwipsToPixelsX(VB6.PixelsToTwipsX(P_Container.Width) - 80), VB6.TwipsToPixelsY(VB6.PixelsToTwipsY(P_Container.Height) - 40))
                    P_Nbox.Focus()
                End If
            Case Keys.Right
                ' Cols - 2 is the last column the editor reaches, so the grid's final column is
                ' never edited by keyboard. With 6 columns, Right stops at column 4.
                If P_Mcol < P_Tgt.Cols - 2 Then
                    pms.flag = 0
                    P_Container.Focus()
                    P_Tgt.TextMatrix(P_Mrow, P_Mcol) = P_Nbox.Text
                    P_Mcol = P_Mcol + 1
                    P_Tgt.Row = P_Mrow
                    P_Tgt.Col = P_Mcol
                    P_Nbox.Text = P_Tgt.TextMatrix(P_Mrow, P_Mcol)
                    P_Container.Width = VB6.TwipsToPixelsX(P_Tgt.CellWidth)
                    P_Container.Top = VB6.TwipsToPixelsY(P_Tgt.CellTop + 160)
                    P_Container.Left = VB6.TwipsToPixelsX(P_Tgt.CellLeft + 40)
                    P_Container.Height = VB6.TwipsToPixelsY(P_Tgt.CellHeight)
                    P_Nbox.SetBounds(VB6.TwipsToPixelsX(5), VB6.TwipsToPixelsY(20), VB6.TwipsToPixelsX(VB6.PixelsToTwipsX(P_Container.Width) - 80), VB6.TwipsToPixelsY(VB6.PixelsToTwipsY(P_Container.Height) - 40))
                    P_Nbox.Focus()
                End If
            ' PageUp and PageDown jump to the first or last editable row and keep the column. They
            ' have no bounds check because the target is always inside the range.
            Case Keys.PageUp
                pms.flag = 0
                P_Container.Focus()
                P_Tgt.TextMatrix(P_Mrow, P_Mcol) = P_Nbox.Text
                P_Mrow = 1
                P_Tgt.Row = P_Mrow
                P_Tgt.Col = P_Mcol
                P_Nbox.Text = P_Tgt.TextMatrix(P_Mrow, P_Mcol)
                P_Container.Width = VB6.TwipsToPixelsX(P_Tgt.CellWidth)
                P_Container.Top = VB6.TwipsToPixelsY(P_Tgt.CellTop + 160)
                P_Container.Left = VB6.TwipsToPixelsX(P_Tgt.CellLeft + 40)
                P_Container.Height = VB6.TwipsToPixelsY(P_Tgt.CellHeight)
                P_Nbox.SetBounds(VB6.TwipsToPixelsX(5), VB6.TwipsToPixelsY(20), VB6.TwipsToPixelsX(VB6.PixelsToTwipsX(P_Container.Width) - 80), VB6.TwipsToPixelsY(VB6.PixelsToTwipsY(P_Container.Height) - 40))
                P_Nbox.Focus()
            Case Keys.PageDown
                pms.flag = 0
                P_Container.Focus()
                P_Tgt.TextMatrix(P_Mrow, P_Mcol) = P_Nbox.Text
                P_Mrow = P_Tgt.Rows - 1
                P_Tgt.Row = P_Mrow
                P_Tgt.Col = P_Mcol
                P_Nbox.Text = P_Tgt.TextMatrix(P_Mrow, P_Mcol)
                P_Container.Width = VB6.TwipsToPixelsX(P_Tgt.CellWidth)
                P_Container.Top = VB6.TwipsToPixelsY(P_Tgt.CellTop + 160)
                P_Container.Left = VB6.TwipsToPixelsX(P_Tgt.CellLeft + 40)
                P_Container.Height = VB6.TwipsToPixelsY(P_Tgt.CellHeight)
                P_Nbox.SetBounds(VB6.TwipsToPixelsX(5), VB6.TwipsToPixelsY(20), VB6.TwipsToPixelsX(VB6.PixelsToTwipsX(P_Container.Width) - 80), VB6.TwipsToPixelsY(VB6.PixelsToTwipsY(P_Container.Height) - 40))
                P_Nbox.Focus()
            ' End and Home jump to the last and first editable column (Cols - 2 and 1) and stay on
            ' the same row.
            Case Keys.End
                pms.flag = 0
                P_Container.Focus()
                P_Tgt.TextMatrix(P_Mrow, P_Mcol) = P_Nbox.Text
                P_Mcol = P_Tgt.Cols - 2
                P_Tgt.Row = P_Mrow
                P_Tgt.Col = P_Mcol
                P_Nbox.Text = P_Tgt.TextMatrix(P_Mrow, P_Mcol)
                P_Container.Width = VB6.TwipsToPixelsX(P_Tgt.CellWidth)
                P_Container.Top = VB6.TwipsToPixelsY(P_Tgt.CellTop + 160)
                P_Container.Left = VB6.TwipsToPixelsX(P_Tgt.CellLeft + 40)
                P_Container.Height = VB6.TwipsToPixelsY(P_Tgt.CellHeight)
                P_Nbox.SetBounds(VB6.TwipsToPixelsX(5), VB6.TwipsToPixelsY(20), VB6.TwipsToPixelsX(VB6.PixelsToTwipsX(P_Container.Width) - 80), VB6.TwipsToPixelsY(VB6.PixelsToTwipsY(P_Container.Height) - 40))
                P_Nbox.Focus()
            Case Keys.Home
                pms.flag = 0
                P_Container.Focus()
                P_Tgt.TextMatrix(P_Mrow, P_Mcol) = P_Nbox.Text
                P_Mcol = 1
                P_Tgt.Row = P_Mrow
                P_Tgt.Col = P_Mcol
                P_Nbox.Text = P_Tgt.TextMatrix(P_Mrow, P_Mcol)
                P_Container.Width = VB6.TwipsToPixelsX(P_Tgt.CellWidth)
                P_Container.Top = VB6.TwipsToPixelsY(P_Tgt.CellTop + 160)
                P_Container.Left = VB6.TwipsToPixelsX(P_Tgt.CellLeft + 40)
                P_Container.Height = VB6.TwipsToPixelsY(P_Tgt.CellHeight)
                P_Nbox.SetBounds(VB6.TwipsToPixelsX(5), VB6.TwipsToPixelsY(20), VB6.TwipsToPixelsX(VB6.PixelsToTwipsX(P_Container.Width) - 80), VB6.TwipsToPixelsY(VB6.PixelsToTwipsY(P_Container.Height) - 40))
                P_Nbox.Focus()
            ' Enter moves down a column. At the last row it wraps to row 1 of the next column. At
            ' the last row of the last editable column it only commits the text and stays put.
            Case Keys.Enter
                ' This commit happens before any branch, so the cell is saved even when Enter
                ' cannot move anywhere.
                P_Tgt.TextMatrix(P_Mrow, P_Mcol) = P_Nbox.Text
                If P_Mrow < P_Tgt.Rows - 1 Then
                    pms.flag = 0
                    P_Container.Focus()
                    P_Tgt.TextMatrix(P_Mrow, P_Mcol) = P_Nbox.Text
                    P_Mrow = P_Mrow + 1
                    P_Tgt.Row = P_Mrow
                    P_Tgt.Col = P_Mcol
                    P_Nbox.Text = P_Tgt.TextMatrix(P_Mrow, P_Mcol)
                    P_Container.Width = VB6.TwipsToPixelsX(P_Tgt.CellWidth)
                    P_Container.Top = VB6.TwipsToPixelsY(P_Tgt.CellTop + 160)
                    P_Container.Left = VB6.TwipsToPixelsX(P_Tgt.CellLeft + 40)
                    P_Container.Height = VB6.TwipsToPixelsY(P_Tgt.CellHeight)
                    P_Nbox.SetBounds(VB6.TwipsToPixelsX(5), VB6.TwipsToPixelsY(20), VB6.TwipsToPixelsX(VB6.PixelsToTwipsX(P_Container.Width) - 80), VB6.TwipsToPixelsY(VB6.PixelsToTwipsY(P_Container.Height) - 40))
                    P_Nbox.Focus()
                ElseIf P_Mcol < P_Tgt.Cols - 2 Then
                    pms.flag = 0
                    P_Container.Focus()
                    P_Tgt.TextMatrix(P_Mrow, P_Mcol) = P_Nbox.Text
                    P_Mcol = P_Mcol + 1
                    P_Mrow = 1
                    P_Tgt.Row = P_Mrow
                    P_Tgt.Col = P_Mcol
                    P_Nbox.Text = P_Tgt.TextMatrix(P_Mrow, P_Mcol)
                    P_Container.Width = VB6.TwipsToPixelsX(P_Tgt.CellWidth)
                    P_Container.Top = VB6.TwipsToPixelsY(P_Tgt.CellTop + 160)
                    P_Container.Left = VB6.TwipsToPixelsX(P_Tgt.CellLeft + 40)
                    P_Container.Height = VB6.TwipsToPixelsY(P_Tgt.CellHeight)
                    P_Nbox.SetBounds(VB6.TwipsToPixelsX(5), VB6.TwipsToPixelsY(20), VB6.TwipsToPixelsX(VB6.PixelsToTwipsX(P_Container.Width) - 80), VB6.TwipsToPixelsY(VB6.PixelsToTwipsY(P_Container.Height) - 40))
                    P_Nbox.Focus()
                End If
            ' Escape keeps the edited text: it writes the text box into the cell before hiding the
            ' editor. It does not restore the old value.
            Case Keys.Escape
                P_Tgt.TextMatrix(P_Mrow, P_Mcol) = P_Nbox.Text
                P_Container.Visible = False
                P_Nbox.Visible = False
        End Select
    End Function


    ''' <summary>
    ''' Returns True when another record already holds P_Rvalue in column P_RName. "Another record"
    ''' means the first matching row's P_Intfield value differs numerically from P_Intvalue. For
    ''' example, if you are editing record 7 and the first row found with that name has key 7, the
    ''' result is False; if it has key 9, the result is True. Only the first row found is compared.
    ''' </summary>
    Public Function SK_DplRecord(ByVal P_Intfield As String, ByVal P_RName As String, ByVal P_Tbl As String, ByVal P_Intvalue As String, ByVal P_Rvalue As String, ByVal P_Cnn1 As ADODB.Connection) As Boolean
        On Error Resume Next
        Dim Sk_d_rs As New ADODB.Recordset
        Dim Sk_tint As Object
        Dim SK_ERR As Object
        SK_DplRecord = False
        ' Blank or all-space values are compared against NULL, because an equality test against an
        ' empty literal would not match NULL columns.
        If LTrim(RTrim(P_Rvalue)) = "" Then
            ' Cursor type 3 is ADO's static cursor, which gives a real RecordCount for the test
            ' below.
            Sk_d_rs.Open("Select " & P_Intfield & " from " & P_Tbl & " Where ltrim(rtrim(" & P_RName & ")) is Null", P_Cnn1, 3)
        Else
            ' Both sides are trimmed, so "ABC " and " ABC" count as the same value. Single quotes
            ' in the value are doubled so it stays a single SQL string literal.
            Sk_d_rs.Open("Select " & P_Intfield & " from " & P_Tbl & " Where ltrim(rtrim(" & P_RName & ")) = '" & Replace(LTrim(RTrim(P_Rvalue)), "'", "''") & "'", P_Cnn1, 3)
        End If
        ' No matching row leaves the result False.
        SK_ERR = Sk_d_rs.RecordCount
        If SK_ERR > 0 Then
            Sk_tint = Sk_d_rs.Fields(0).Value
            ' Val compares the keys as numbers, so "007" and "7" are equal, and a blank P_Intvalue
            ' is read as 0.
            If Val(Sk_tint) <> Val(P_Intvalue) Then
                SK_DplRecord = True
            End If
        End If
        Sk_d_rs.Close()
    End Function
End Module
