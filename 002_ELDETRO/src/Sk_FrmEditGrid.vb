Option Strict Off
Option Explicit On

''' <summary>
''' In-cell editor that Sk_ModSplitgrid.Sk_ShowGridEditWnd lays over the current cell of a grid
''' (P_EditGrid, cell P_EditRow1/P_Editcol1). Enter and the arrow keys store the text in the
''' cell and move on through Sk_MoveToGridEditWnd; Escape puts the old text (Text1.Tag) back.
''' The timer stores and closes the editor once the focus has left it.
''' </summary>
Partial Class Sk_FrmEditGrid
    Inherits System.Windows.Forms.Form

    Public P_EditGrid As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid

    Private Sub StoreText()
        If P_EditGrid Is Nothing Then Exit Sub
        If P_EditRow1 < P_EditGrid.Rows AndAlso P_Editcol1 < P_EditGrid.Cols Then P_EditGrid.TextMatrix(P_EditRow1, P_Editcol1) = Text1.Text
    End Sub

    Private Sub Text1_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Text1.KeyDown
        Dim moveKey As Boolean
        Select Case e.KeyCode
            Case Keys.Return, Keys.Up, Keys.Down, Keys.PageUp, Keys.PageDown
                moveKey = True
            Case Keys.Left, Keys.Home
                moveKey = e.Control OrElse Text1.SelectionStart = 0
            Case Keys.Right, Keys.End
                moveKey = e.Control OrElse Text1.SelectionStart >= Text1.Text.Length
            Case Keys.Escape
                e.Handled = True
                Text1.Text = CStr(If(Text1.Tag, ""))
                Timer1.Enabled = False
                StoreText()
                CloseEditor()
                Exit Sub
        End Select
        If Not moveKey OrElse P_EditGrid Is Nothing Then Exit Sub
        e.Handled = True
        Timer1.Enabled = False
        StoreText()
        Sk_ModSplitgrid.Sk_MoveToGridEditWnd(Me, If(e.Control, 2, 0), CInt(e.KeyCode), P_Editcol1, P_EditRow1, P_EditGrid, P_EditOrder1)
        CloseEditor()
    End Sub

    Private Sub Timer1_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles Timer1.Tick
        If Me.ContainsFocus Then Exit Sub
        Timer1.Enabled = False
        StoreText()
        CloseEditor()
    End Sub

    Private Sub CloseEditor()
        Dim grid = P_EditGrid
        Me.Close()
        If grid IsNot Nothing Then
            grid.HighLight = MSHierarchicalFlexGridLib.HighLightSettings.flexHighlightAlways
            grid.Focus()
        End If
    End Sub
End Class
