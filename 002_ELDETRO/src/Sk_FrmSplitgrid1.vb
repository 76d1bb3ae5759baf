Option Strict Off
Option Explicit On

''' <summary>
''' Split view of a report grid (Sk_ModSplitgrid.SK_ShowSplitWnd copies the grid into the four
''' panes of MSHFlexGrid3): pane 0 holds the frozen corner, 1 the frozen rows, 2 the frozen
''' columns and 3 the scrolling part. The split lies P_FW1 twips from the left and P_FH1 from
''' the top; the frozen panes follow the scrolling pane. Escape, or the focus leaving the
''' window (Timer1), closes it.
''' </summary>
Partial Class Sk_FrmSplitgrid1

    Private Sub LayoutPanes()
        Dim splitX As Integer = Math.Min(Math.Max(0, CInt(P_FW1 / 15)), Math.Max(0, Me.ClientSize.Width - 40))
        Dim splitY As Integer = Math.Min(Math.Max(0, CInt(P_FH1 / 15)), Math.Max(0, Me.ClientSize.Height - 40))
        _MSHFlexGrid3_0.SetBounds(0, 0, splitX, splitY)
        _MSHFlexGrid3_1.SetBounds(splitX, 0, Me.ClientSize.Width - splitX, splitY)
        _MSHFlexGrid3_2.SetBounds(0, splitY, splitX, Me.ClientSize.Height - splitY)
        _MSHFlexGrid3_3.SetBounds(splitX, splitY, Me.ClientSize.Width - splitX, Me.ClientSize.Height - splitY)
    End Sub

    Private Sub Sk_FrmSplitgrid1_Resize(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Resize, Me.Shown
        LayoutPanes()
    End Sub

    Private Sub Pane3_Scroll(ByVal sender As Object, ByVal e As EventArgs) Handles _MSHFlexGrid3_3.Scroll, _MSHFlexGrid3_3.RowColChange
        If _MSHFlexGrid3_1.Cols = _MSHFlexGrid3_3.Cols AndAlso _MSHFlexGrid3_3.LeftCol < _MSHFlexGrid3_1.Cols Then _MSHFlexGrid3_1.LeftCol = _MSHFlexGrid3_3.LeftCol
        If _MSHFlexGrid3_2.Rows = _MSHFlexGrid3_3.Rows AndAlso _MSHFlexGrid3_3.TopRow < _MSHFlexGrid3_2.Rows Then _MSHFlexGrid3_2.TopRow = _MSHFlexGrid3_3.TopRow
    End Sub

    Private Sub Timer1_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles Timer1.Tick
        If Me.ContainsFocus Then Exit Sub
        Timer1.Enabled = False
        Me.Close()
    End Sub

    Private Sub Sk_FrmSplitgrid1_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then
            e.Handled = True
            Timer1.Enabled = False
            Me.Close()
        End If
    End Sub
End Class
