Option Strict Off
Option Explicit On

''' <summary>
''' Older batch pick-list of the entry screens: the caller fills asGrid (row 0 is the header),
''' the product labels and the totals, clears cbEscaped and shows the list. Enter or a double
''' click takes the current row; Escape (or closing the window) sets cbEscaped. Typing searches
''' the current column (the text shows in lblSearchedText). While ShowMorePrevYearVisible is on,
''' a last row offers the older files; taking it sets Text2 to "20" and leaves the list open for
''' the caller to append rows.
''' </summary>
Partial Class asFrmBatchList
    Inherits System.Windows.Forms.Form

    Private Const ShowMorePrevYearText As String = "<< Show more (previous years) >>"
    Private m_ShowMorePrevYearVisible As Boolean
    ' Index of the "show more" row while it is in the grid, -1 when it is not.
    Private m_ShowMoreRow As Integer = -1

    Public Property ShowMorePrevYearVisible() As Boolean
        Get
            Return m_ShowMorePrevYearVisible
        End Get
        Set(ByVal value As Boolean)
            m_ShowMorePrevYearVisible = value
        End Set
    End Property

    ''' <summary>Appends the "show more" row below the batches when it is to be offered.</summary>
    Public Sub AddShowMorePrevYearGridRow()
        If m_ShowMorePrevYearVisible = False Or m_ShowMoreRow >= 0 Then Exit Sub
        asGrid.Rows = asGrid.Rows + 1
        m_ShowMoreRow = asGrid.Rows - 1
        asGrid.set_TextMatrix(m_ShowMoreRow, 0, ShowMorePrevYearText)
    End Sub

    ''' <summary>Takes the "show more" row out of the grid again, if it is there.</summary>
    Public Sub RemoveShowMorePrevYearGridRow()
        If m_ShowMoreRow >= 0 And m_ShowMoreRow = asGrid.Rows - 1 AndAlso asGrid.get_TextMatrix(m_ShowMoreRow, 0) = ShowMorePrevYearText Then
            asGrid.set_TextMatrix(m_ShowMoreRow, 0, "")
            ' The grid keeps one row below the header, so a marker in that row is only blanked.
            If m_ShowMoreRow > asGrid.FixedRows Then
                If asGrid.Row = m_ShowMoreRow Then asGrid.Row = m_ShowMoreRow - 1
                asGrid.Rows = m_ShowMoreRow
            End If
        End If
        m_ShowMoreRow = -1
    End Sub

    ''' <summary>Keeps the list above the entry screen while that screen waits for the pick.</summary>
    Public Sub KeepBatchGridOnTop()
        Me.TopMost = True
        asGrid.BringToFront()
    End Sub

    Private Sub PickCurrent()
        If asGrid.Row < asGrid.FixedRows Then Exit Sub
        If m_ShowMoreRow >= 0 AndAlso asGrid.Row = m_ShowMoreRow AndAlso asGrid.get_TextMatrix(m_ShowMoreRow, 0) = ShowMorePrevYearText Then
            Text2.Text = "20"
            Exit Sub
        End If
        cbEscaped.Checked = False
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Hide()
    End Sub

    Private Sub EscapeList()
        cbEscaped.Checked = True
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Hide()
    End Sub

    ' Enter and Escape are taken before the grid's own key handling.
    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean
        If keyData = System.Windows.Forms.Keys.Return Then
            PickCurrent()
            Return True
        ElseIf keyData = System.Windows.Forms.Keys.Escape Then
            EscapeList()
            Return True
        End If
        Return MyBase.ProcessCmdKey(msg, keyData)
    End Function

    Private Sub asGrid_DblClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles asGrid.DblClick
        PickCurrent()
    End Sub

    Private Sub asGrid_KeyPressEvent(ByVal sender As Object, ByVal e As AxMSHierarchicalFlexGridLib.DMSHFlexGridEvents_KeyPressEvent) Handles asGrid.KeyPressEvent
        If e.keyAscii = 8 Then
            If lblSearchedText.Text <> "" Then lblSearchedText.Text = Microsoft.VisualBasic.Left(lblSearchedText.Text, Len(lblSearchedText.Text) - 1)
        ElseIf e.keyAscii >= 32 Then
            lblSearchedText.Text = lblSearchedText.Text & Chr(e.keyAscii)
        Else
            Exit Sub
        End If
        SearchRows()
    End Sub

    ''' <summary>Moves to the first row whose current-column text starts with the typed text.</summary>
    Private Sub SearchRows()
        If lblSearchedText.Text = "" Then Exit Sub
        Dim r As Integer
        For r = asGrid.FixedRows To asGrid.Rows - 1
            If asGrid.get_TextMatrix(r, asGrid.Col).StartsWith(lblSearchedText.Text, StringComparison.OrdinalIgnoreCase) Then
                asGrid.Row = r
                If Not asGrid.RowIsVisible(r) Then asGrid.TopRow = r
                Exit For
            End If
        Next
    End Sub

    Private Sub asFrmBatchList_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Closing the window with its X while it is shown counts as Escape.
        If e.CloseReason = System.Windows.Forms.CloseReason.UserClosing AndAlso Me.Visible AndAlso Me.DialogResult = System.Windows.Forms.DialogResult.None Then cbEscaped.Checked = True
    End Sub
End Class
