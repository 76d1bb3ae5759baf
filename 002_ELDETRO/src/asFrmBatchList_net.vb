Option Strict Off
Option Explicit On

''' <summary>
''' Batch pick-list of the entry screens: the caller binds the product's batches to DG, fills
''' the product labels and the totals, clears cbEscaped and shows the list. Enter or a double
''' click takes the current row; Escape (or closing the window) sets cbEscaped. Typing
''' searches the current column (the text shows in lblSearchedText). The context menu picks
''' the grid lines.
''' </summary>
Partial Class asFrmBatchList_net
    Inherits System.Windows.Forms.Form

    Private Sub PickCurrent()
        If DG.CurrentRow Is Nothing Then Exit Sub
        cbEscaped.Checked = False
        Me.DialogResult = DialogResult.OK
        Me.Hide()
    End Sub

    Private Sub EscapeList()
        cbEscaped.Checked = True
        Me.DialogResult = DialogResult.Cancel
        Me.Hide()
    End Sub

    ' Enter and Escape are taken before the grid's own Enter handling (next row).
    Protected Overrides Function ProcessCmdKey(ByRef msg As Message, ByVal keyData As Keys) As Boolean
        If keyData = Keys.Return Then
            PickCurrent()
            Return True
        ElseIf keyData = Keys.Escape Then
            EscapeList()
            Return True
        End If
        Return MyBase.ProcessCmdKey(msg, keyData)
    End Function

    Private Sub asFrmBatchList_net_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Back AndAlso lblSearchedText.Text <> "" Then
            e.Handled = True
            lblSearchedText.Text = lblSearchedText.Text.Substring(0, lblSearchedText.Text.Length - 1)
            SearchRows()
        End If
    End Sub

    Private Sub DG_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles DG.KeyPress
        If Char.IsControl(e.KeyChar) Then Exit Sub
        e.Handled = True
        lblSearchedText.Text &= e.KeyChar
        SearchRows()
    End Sub

    ''' <summary>Moves to the first row whose current-column text starts with the typed text.</summary>
    Private Sub SearchRows()
        If DG.CurrentCell Is Nothing OrElse lblSearchedText.Text = "" Then Exit Sub
        Dim col As Integer = DG.CurrentCell.ColumnIndex
        For Each row As DataGridViewRow In DG.Rows
            Dim value As Object = row.Cells(col).Value
            If value IsNot Nothing AndAlso value.ToString().StartsWith(lblSearchedText.Text, StringComparison.OrdinalIgnoreCase) Then
                DG.CurrentCell = row.Cells(col)
                Exit For
            End If
        Next
    End Sub

    Private lazyHistoryProduct As Integer

    ''' <summary>
    ''' Called by asBatchBrowsing_NET with the listed product: a row whose supplier cell (asfld14)
    ''' still holds "Click or focus to load history" gets its last inward (supplier, invoice, dates)
    ''' from the linked companies when it becomes the current row (asGetLazyPurchaseHistoryForBatch).
    ''' </summary>
    Public Sub ConfigureLazyPurchaseHistory(ByVal productCode As Integer)
        lazyHistoryProduct = productCode
    End Sub

    Private Sub DG_CurrentCellChanged(ByVal sender As Object, ByVal e As EventArgs) Handles DG.CurrentCellChanged
        If lazyHistoryProduct = 0 OrElse DG.CurrentRow Is Nothing OrElse Not DG.Columns.Contains("asfld14") OrElse Not DG.Columns.Contains("asfld1") Then Exit Sub
        Dim row As DataGridViewRow = DG.CurrentRow
        If Convert.ToString(row.Cells("asfld14").Value) <> "Click or focus to load history" Then Exit Sub
        Dim parts() As String = Split(asGetLazyPurchaseHistoryForBatch(lazyHistoryProduct, Convert.ToString(row.Cells("asfld1").Value).Trim), "||")
        For k As Integer = 0 To 2
            If DG.Columns.Contains("asfld" & (14 + k)) Then row.Cells("asfld" & (14 + k)).Value = If(parts.Length >= 3, parts(k), "")
        Next
    End Sub

    Private Sub DG_CellDoubleClick(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles DG.CellDoubleClick
        If e.RowIndex >= 0 Then PickCurrent()
    End Sub

    Private Sub asFrmBatchList_net_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing
        ' Closing the window with its X while it is shown counts as Escape.
        If e.CloseReason = CloseReason.UserClosing AndAlso Me.Visible AndAlso Me.DialogResult = DialogResult.None Then cbEscaped.Checked = True
    End Sub

    Private Sub SetLines(ByVal item As ToolStripMenuItem, ByVal style As DataGridViewCellBorderStyle)
        For Each other As ToolStripMenuItem In New ToolStripMenuItem() {VerticalHorizontalBarToolStripMenuItem, OnlyVerticalBarToolStripMenuItem, OnlyHorizontalBarToolStripMenuItem, NoCellBorderToolStripMenuItem}
            other.Checked = other Is item
        Next
        DG.CellBorderStyle = style
    End Sub

    Private Sub VerticalHorizontalBarToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles VerticalHorizontalBarToolStripMenuItem.Click
        SetLines(VerticalHorizontalBarToolStripMenuItem, DataGridViewCellBorderStyle.Single)
    End Sub

    Private Sub OnlyVerticalBarToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles OnlyVerticalBarToolStripMenuItem.Click
        SetLines(OnlyVerticalBarToolStripMenuItem, DataGridViewCellBorderStyle.SingleVertical)
    End Sub

    Private Sub OnlyHorizontalBarToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles OnlyHorizontalBarToolStripMenuItem.Click
        SetLines(OnlyHorizontalBarToolStripMenuItem, DataGridViewCellBorderStyle.SingleHorizontal)
    End Sub

    Private Sub NoCellBorderToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles NoCellBorderToolStripMenuItem.Click
        SetLines(NoCellBorderToolStripMenuItem, DataGridViewCellBorderStyle.None)
    End Sub
End Class
