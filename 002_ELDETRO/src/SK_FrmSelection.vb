' Shows a grid of choices and lets the user pick a row by double-click, Enter or typed characters;
' each of these is passed to Sk_Setsearchtext along with Text1, Label1 and Frame1, and the form
' then hides rather than closes. Escape instead sets Text2 to "5" and hides. After data binding,
' the current cell is painted green, and the shared _prevCell field is used to clear the
' previously painted cell. _inHighlight guards against re-entry, and _keyboardNavigating, set by
' the navigation keys, asks the highlight pass to scroll the row into view.
Partial Friend Class SK_FrmSelection
    Inherits System.Windows.Forms.Form
    Private Sub SK_FrmSelection_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        'On Error Resume Next
        Label1.Text = ""

        With MSHFlexGrid1
            ' Uses the same OLE value as HighlightCurrentCellGreen, so selected rows and the
            ' highlighted cell share one green, and the text colour stays unchanged.
            .DefaultCellStyle.SelectionBackColor = System.Drawing.ColorTranslator.FromOle(65280)
            .DefaultCellStyle.SelectionForeColor = .DefaultCellStyle.ForeColor
            .MultiSelect = False
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            .ReadOnly = True
            .AllowUserToAddRows = False
            .AllowUserToDeleteRows = False
            .RowHeadersVisible = False
        End With
 
    End Sub

    Private Sub MSHFlexGrid1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles MSHFlexGrid1.DoubleClick
        'On Error Resume Next
        Sk_Setsearchtext(Me, Text1, Label1, 13, Frame1, 0)
        Me.Hide()
    End Sub

    Private Sub MSHFlexGrid1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MSHFlexGrid1.KeyDown
        'On Error Resume Next
        Select Case e.KeyCode
            Case Keys.PageDown, Keys.PageUp, Keys.End, Keys.Home, Keys.Up, Keys.Down
                ' Only HighlightCurrentCellGreen reads this flag, and its Finally block always
                ' clears it.
                _keyboardNavigating = True
        End Select
        
        If e.KeyCode = Keys.Escape Then
            Text2.Text = "5"
            ' Marking the key handled and suppressing it keeps the grid from moving to the next
            ' row and stops the KeyPress handler from also receiving character 13.
            e.Handled = True
            e.SuppressKeyPress = True
            Me.Hide()
        ElseIf e.KeyCode = Keys.Enter Then
            e.Handled = True
            e.SuppressKeyPress = True
            Sk_Setsearchtext(Me, Text1, Label1, 13, Frame1, 0)
            Me.Hide()
        End If

    End Sub

    Private Sub MSHFlexGrid1_KeyPress(ByVal sender As Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles MSHFlexGrid1.KeyPress
        'On Error Resume Next
        Dim KeyAscii As Integer = AscW(eventArgs.KeyChar)
        ' Every typed character arrives here as its UTF-16 code.
        Sk_Setsearchtext(Me, Text1, Label1, KeyAscii, Frame1, 0)
    End Sub

    Private Sub MSHFlexGrid1_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MSHFlexGrid1.Enter
        If Text1.TabStop = True Then
            ' Once the grid has focus, Text1 leaves the tab order, and nothing here restores it.
            Text1.TabStop = False
        End If
    End Sub

    Private _prevCell As DataGridViewCell
    Private _inHighlight As Boolean = False
    Private _keyboardNavigating As Boolean = False

    Private Sub MSHFlexGrid1_CellLeave(sender As Object, e As DataGridViewCellEventArgs) Handles MSHFlexGrid1.CellLeave
        'On Error Resume Next
        RestorePrevCellBackground()
    End Sub

    Private Sub MSHFlexGrid1_DataBindingComplete(sender As Object, e As DataGridViewBindingCompleteEventArgs) Handles MSHFlexGrid1.DataBindingComplete
        'On Error Resume Next
        If Not MSHFlexGrid1.IsHandleCreated Then Return
        ' BeginInvoke defers the highlight until binding has finished and the grid has settled its
        ' current cell; the handle check guards BeginInvoke, which needs a handle.
        MSHFlexGrid1.BeginInvoke(CType(Sub() HighlightCurrentCellGreen(), MethodInvoker))
    End Sub

    Private Sub HighlightCurrentCellGreen()
        ' Stops a nested call from painting while a highlight is already in progress.
        If _inHighlight Then Return
        If Me.IsDisposed OrElse MSHFlexGrid1 Is Nothing Then Return
        If Not MSHFlexGrid1.IsHandleCreated Then Return
        If MSHFlexGrid1.CurrentCell Is Nothing Then Return

        _inHighlight = True
        Try
            Const VB_GREEN As Integer = 65280 ' &H00FF00
            Dim green As Color = System.Drawing.ColorTranslator.FromOle(VB_GREEN)

            ' Clearing first keeps at most one cell green at a time.
            RestorePrevCellBackground()

            Dim cell As DataGridViewCell = MSHFlexGrid1.CurrentCell
            If cell Is Nothing Then Return

            cell.Style.BackColor = green
            _prevCell = cell
            If _keyboardNavigating AndAlso MSHFlexGrid1.DisplayedRowCount(False) > 0 Then
                Dim first As Integer = MSHFlexGrid1.FirstDisplayedScrollingRowIndex
                Dim visible As Integer = MSHFlexGrid1.DisplayedRowCount(False)
                ' For example, with first = 10 and visible = 5, last = 14, so a target row of 17
                ' falls outside and triggers the scroll.
                Dim last As Integer = first + visible - 1
                Dim targetRow As Integer = cell.RowIndex
                If targetRow < first OrElse targetRow > last Then
                    ' The scroll is deferred again and any failure is ignored, since the grid may
                    ' have changed by the time it runs.
                    MSHFlexGrid1.BeginInvoke(CType(Sub()
                                                    Try
                                                        MSHFlexGrid1.FirstDisplayedScrollingRowIndex = Math.Max(0, targetRow)
                                                    Catch
                                                    End Try
                                                End Sub, MethodInvoker))
                End If
            End If
        Finally
            _inHighlight = False
            _keyboardNavigating = False
        End Try
    End Sub


    Private Sub RestorePrevCellBackground()
        'On Error Resume Next
        If _prevCell Is Nothing Then Return
        ' This OLE value has its high bit set, so FromOle returns a system colour rather than a
        ' fixed RGB value.
        Const VB_WINDOW_BACKGROUND As Integer = &H80000005
        Dim windowBack As Color = System.Drawing.ColorTranslator.FromOle(VB_WINDOW_BACKGROUND)
        _prevCell.Style.BackColor = windowBack
        ' Clearing the reference makes a repeated call do nothing.
        _prevCell = Nothing
    End Sub
End Class
