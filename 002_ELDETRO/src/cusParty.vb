Option Strict Off
Option Explicit On

''' <summary>
''' List pick-list: the caller fills List1-List4 (hiding the ones it does not use), optionally
''' shows Text1 with its caption Label2 and Check1, and calls ShowDialog. Ok (or Enter) keeps
''' the selections and sets lblStat to 1; Cancel (or Escape) clears every selection and sets
''' lblStat to 2. The caller then reads GetSelected / Items and closes the form.
''' </summary>
Partial Class cusParty
    Inherits System.Windows.Forms.Form

    ' PMS Memory (PmsMemoryListSelectorIntegration): remembered selections for report callers.
    Friend PmsMemoryEnabled As Boolean
    Friend PmsMemorySessionOpen As Boolean
    Friend PmsMemoryOpeningPath As String = String.Empty
    Friend PmsMemoryAutoReplay As PmsMemoryAutoReplayController

    Private Sub cusParty_VisibleChanged(ByVal sender As Object, ByVal e As EventArgs) Handles Me.VisibleChanged
        ' Runs each time the form is shown; a hidden form can be shown again.
        If Not Me.Visible Then Exit Sub
        lblStat.Text = "0"
        PmsMemoryListSelectorIntegration.PrepareVisible(Me)
        PmsMemoryListSelectorIntegration.BeginAutoReplay(Me)
        For Each lst As ListBox In New ListBox() {List1, List2, List3, List4}
            If lst.Visible Then
                lst.Focus()
                Exit For
            End If
        Next
    End Sub

    Friend Sub AcceptSelection()
        lblStat.Text = "1"
        PmsMemoryListSelectorIntegration.RememberAccepted(Me)
        Me.DialogResult = DialogResult.OK
        Me.Hide()
    End Sub

    Friend Sub CancelSelection()
        lblStat.Text = "2"
        PmsMemoryListSelectorIntegration.Release(Me, "cancelled")
        For Each lst As ListBox In New ListBox() {List1, List2, List3, List4}
            If lst.SelectionMode <> SelectionMode.None Then lst.ClearSelected()
        Next
        Me.DialogResult = DialogResult.Cancel
        Me.Hide()
    End Sub

    ''' <summary>Run by a PMS Memory green replay: accepts the remembered selections.</summary>
    Friend Sub PmsMemoryTryAutoAccept()
        If Me.Visible Then AcceptSelection()
    End Sub

    Private Sub cusParty_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing
        ' Closing with the window's X counts as Cancel.
        If e.CloseReason = CloseReason.UserClosing AndAlso Me.Visible AndAlso lblStat.Text = "0" Then
            e.Cancel = True
            CancelSelection()
            Exit Sub
        End If
        PmsMemoryListSelectorIntegration.Release(Me, String.Empty)
    End Sub

    Private Sub cusParty_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then
            e.Handled = True
            CancelSelection()
        ElseIf e.KeyCode = Keys.Return AndAlso Not TypeOf Me.ActiveControl Is Button Then
            e.Handled = True
            AcceptSelection()
        End If
    End Sub

    Private Sub Command1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Command1.Click
        AcceptSelection()
    End Sub

    Private Sub Command2_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Command2.Click
        CancelSelection()
    End Sub

    Private Sub List_DoubleClick(ByVal sender As Object, ByVal e As EventArgs) Handles List1.DoubleClick, List2.DoubleClick, List3.DoubleClick, List4.DoubleClick
        If CType(sender, ListBox).SelectionMode = SelectionMode.One Then AcceptSelection()
    End Sub
End Class
