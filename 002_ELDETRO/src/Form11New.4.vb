' Restores and saves the user's last choices on this report form, and styles the analytics
' buttons. When Combo1, Combo2, List1 or List2 become visible, their saved values are looked up
' through PmsMemoryIntegration, keyed by the current caption and the report opening path. A
' committed user change saves them again. After a combo is restored, an auto-replay controller is
' armed that later simulates Enter in that combo. Opening the dropdown, committing a selection or
' checking an item cancels it, and hiding that combo disposes it. The shared flag
' PmsMemoryApplyingSelection marks changes made by code, so the save handlers ignore them.
Option Strict Off
Option Explicit On

Imports System.Drawing.Drawing2D
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared

Partial Friend Class Form11New
	Inherits System.Windows.Forms.Form
    Implements IAnalyticsReportHost

    ''' <summary>
    ''' True while code is applying a restore or replay. The save handlers and visibility handlers
    ''' check it, so a change made by code is not saved back or restored again.
    ''' </summary>
    Private PmsMemoryApplyingSelection As Boolean
    ''' <summary>
    ''' The pending replay controller, with the opening path and action id it was armed for. The
    ''' path and id let a repeated request be skipped, and let a hidden combo dispose only its own
    ''' replay.
    ''' </summary>
    Private PmsMemoryAutoReplay As PmsMemoryAutoReplayController
    Private PmsMemoryAutoReplayPath As String = String.Empty
    Private PmsMemoryAutoReplayAction As String = String.Empty

    Private ReadOnly Property AnalyticsController() As AnalyticsReportHostController
        Get
            ' Created on first access, with this form as its host.
            If _analyticsController Is Nothing Then
                _analyticsController = New AnalyticsReportHostController(Me)
            End If
            Return _analyticsController
        End Get
    End Property
    Public ReadOnly Property CurrentAnalyticsReportKey() As String
        Get
            Return AnalyticsController.CurrentReportKey
        End Get
    End Property
    ''' <summary>
    ''' With On Error Resume Next, a failing step is skipped and the rest still run. The buttons may
    ''' end up partly styled, and no exception reaches the caller.
    ''' </summary>
    Private Sub ApplyAnalyticsButtonStyle()
        On Error Resume Next

        ' One bitmap instance is shared by both buttons.
        Dim analyticsIcon As Bitmap = CreateAnalyticsIcon()

        If ToolStripBtnAnalytics IsNot Nothing Then
            ToolStripBtnAnalytics.Image = analyticsIcon
            ' Magenta is the background colour painted by CreateAnalyticsIcon, so on the toolbar
            ' it shows as transparent.
            ToolStripBtnAnalytics.ImageTransparentColor = Color.Magenta
            ToolStripBtnAnalytics.TextImageRelation = TextImageRelation.ImageAboveText
            ToolStripBtnAnalytics.ToolTipText = "Analytics"
        End If

        If BtnAnalytics IsNot Nothing Then
            BtnAnalytics.Image = analyticsIcon
            BtnAnalytics.ImageAlign = ContentAlignment.MiddleLeft
            BtnAnalytics.TextImageRelation = TextImageRelation.ImageBeforeText
            BtnAnalytics.TextAlign = ContentAlignment.MiddleCenter
            BtnAnalytics.Padding = New Padding(6, 0, 6, 0)
            BtnAnalytics.BackColor = Color.FromArgb(202, 45, 145)
            BtnAnalytics.ForeColor = Color.White
            BtnAnalytics.FlatAppearance.BorderColor = Color.FromArgb(145, 22, 103)
            ToolTip1.SetToolTip(BtnAnalytics, "Generate Analytics preview")
        End If
    End Sub
    ''' <summary>
    ''' Draws a 24x24 bar-chart glyph: two axis lines, then three bars, then a trend line above
    ''' them. The caller keeps the returned bitmap.
    ''' </summary>
    Private Function CreateAnalyticsIcon() As Bitmap
        Dim iconBitmap As New Bitmap(24, 24)

        Using g As Graphics = Graphics.FromImage(iconBitmap)
            ' Fills the background with the key colour that the toolbar button treats as
            ' transparent.
            g.Clear(Color.Magenta)
            g.SmoothingMode = SmoothingMode.AntiAlias

            Using axisPen As New Pen(Color.FromArgb(21, 66, 129), 2.0F)
                g.DrawLine(axisPen, 4, 19, 21, 19)
                g.DrawLine(axisPen, 4, 19, 4, 4)
            End Using

            Using blueBrush As New SolidBrush(Color.FromArgb(38, 132, 218))
                ' Each bar ends at y = 18, just above the x axis at 19: 12+6, 8+10 and 5+13. The
                ' heights of 6, 10 and 13 rise from left to right.
                g.FillRectangle(blueBrush, 7, 12, 3, 6)
            End Using
            Using greenBrush As New SolidBrush(Color.FromArgb(47, 174, 85))
                g.FillRectangle(greenBrush, 12, 8, 3, 10)
            End Using
            Using goldBrush As New SolidBrush(Color.FromArgb(242, 142, 43))
                g.FillRectangle(goldBrush, 17, 5, 3, 13)
            End Using

            Using linePen As New Pen(Color.FromArgb(21, 66, 129), 1.6F)
                g.DrawLines(linePen, New Point() {New Point(7, 10), New Point(12, 7), New Point(17, 4), New Point(21, 6)})
            End Using
        End Using

        Return iconBitmap
    End Function
    ''' <summary>
    ''' Hiding Combo1 discards a pending Enter replay that belongs to it. Showing it restores the
    ''' saved choice at once if items are loaded. Otherwise BeginInvoke defers the restore until
    ''' code that fills the list after showing it has run.
    ''' </summary>
    Private Sub PmsMemoryCombo1VisibleChanged(sender As Object, e As EventArgs) Handles Combo1.VisibleChanged
        On Error Resume Next
        If Combo1.Visible = False Then
            PmsMemoryResetReportAutoReplayIfAction("combo1-enter")
            Exit Sub
        End If

        If PmsMemoryApplyingSelection Then Exit Sub
        If Combo1.Items.Count <> 0 Then
            PmsMemoryRestorePrimarySelection(True)
        Else
            BeginInvoke(New MethodInvoker(AddressOf PmsMemoryRestoreComboAfterVisible))
        End If
    End Sub

    ''' <summary>
    ''' Opening the dropdown counts as user input, so a pending replay is cancelled. The saved value
    ''' is then restored without arming a new replay.
    ''' </summary>
    Private Sub PmsMemoryCombo1DropDown(sender As Object, e As EventArgs) Handles Combo1.DropDown
        On Error Resume Next
        PmsMemoryCancelReportAutoReplay()
        PmsMemoryRestorePrimarySelection(False)
    End Sub

    Private Sub PmsMemoryRestoreComboAfterVisible()
        On Error Resume Next
        If Combo1.Visible AndAlso Combo1.Items.Count <> 0 Then PmsMemoryRestorePrimarySelection(True)
    End Sub

    ''' <summary>
    ''' Reads the saved "primary-selection" text for this caption and path. ComboBox.FindStringExact
    ''' matches it case-insensitively. If nothing was saved or no item matches, the index stays -1
    ''' and the selection is left unchanged, though the dates are still restored. Example: a saved
    ''' "B" with items A, B, C selects index 1. If replay is allowed, it is then armed.
    ''' </summary>
    Private Sub PmsMemoryRestorePrimarySelection(allowAutomaticContinue As Boolean)
        On Error Resume Next
        If PmsMemoryApplyingSelection OrElse Not Combo1.Visible OrElse Combo1.Items.Count = 0 Then Exit Sub

        Dim openingPath As String = PmsMemoryReportOpeningPath()
        Dim savedValue As String = String.Empty
        Dim selectedIndex As Integer = -1
        If PmsMemoryIntegration.TryRestoreSelection(PmsMemoryIntegration.PmsMemoryCurrentCaption(), openingPath, "primary-selection", savedValue) Then
            selectedIndex = Combo1.FindStringExact(savedValue)
        End If

        ' The flag is raised while the selection and dates are set, so their change events do not
        ' save them back.
        PmsMemoryApplyingSelection = True
        If selectedIndex >= 0 Then Combo1.SelectedIndex = selectedIndex
        PmsMemoryRestoreReportDates(openingPath)
        PmsMemoryApplyingSelection = False

        ' Replay is armed only when a saved value actually matched an item.
        If selectedIndex >= 0 AndAlso allowAutomaticContinue Then
            PmsMemoryBeginReportAutoReplay(openingPath, "combo1-enter", "continue", AddressOf PmsMemoryExecuteCombo1Enter)
        End If
    End Sub

    ''' <summary>
    ''' A user-committed choice cancels any pending replay, then stores Combo1.Text and the dates
    ''' under the current path.
    ''' </summary>
    Private Sub PmsMemoryCombo1SelectionCommitted(sender As Object, e As EventArgs) Handles Combo1.SelectionChangeCommitted
        On Error Resume Next
        If PmsMemoryApplyingSelection Then Exit Sub

        PmsMemoryCancelReportAutoReplay()
        Dim openingPath As String = PmsMemoryReportOpeningPath()
        PmsMemoryIntegration.RememberSelection(PmsMemoryIntegration.PmsMemoryCurrentCaption(), openingPath, "primary-selection", Combo1.Text)
        PmsMemoryRememberReportDates(openingPath)
    End Sub

    ''' <summary>
    ''' No replay is armed for a blank path. The path is compared ordinally and the action id
    ''' case-insensitively. If a controller already exists for the same pair, it is kept, even if it
    ''' was cancelled, and is not recreated. Otherwise the old one is disposed and a new one is
    ''' built around the replay delegate.
    ''' </summary>
    Private Sub PmsMemoryBeginReportAutoReplay(openingPath As String, actionId As String, actionName As String, replayAction As Action)
        On Error Resume Next
        If String.IsNullOrWhiteSpace(openingPath) Then Exit Sub
        If PmsMemoryAutoReplay IsNot Nothing Then
            If String.Equals(PmsMemoryAutoReplayPath, openingPath, StringComparison.Ordinal) AndAlso String.Equals(PmsMemoryAutoReplayAction, actionId, StringComparison.OrdinalIgnoreCase) Then Exit Sub
        End If

        PmsMemoryResetReportAutoReplay()
        PmsMemoryAutoReplayPath = openingPath
        PmsMemoryAutoReplayAction = actionId
        PmsMemoryAutoReplay = PmsMemoryIntegration.CreateGreenAutoReplay(Me, PmsMemoryIntegration.PmsMemoryCurrentCaption(), openingPath, actionId, actionName, replayAction)
    End Sub

    ''' <summary>
    ''' Replay callback. It can run after the form closed or after the combo was hidden or disabled,
    ''' so those cases return without acting.
    ''' </summary>
    Private Sub PmsMemoryExecuteCombo1Enter()
        On Error Resume Next
        If IsDisposed OrElse Not Combo1.Visible OrElse Not Combo1.Enabled Then Exit Sub

        PmsMemoryApplyingSelection = True
        Combo1.Focus()
        ' Keys.Enter converts to the carriage-return character. The KeyPress handler is called
        ' directly, as if the user had pressed Enter. The flag suppresses saving and restoring for
        ' any changes made meanwhile.
        Dim replayKey As New KeyPressEventArgs(ChrW(Keys.Enter))
        Combo1_KeyPress(Combo1, replayKey)
        PmsMemoryApplyingSelection = False
    End Sub

    ''' <summary>
    ''' Cancel leaves the controller and its path and action in place. Only a reset clears them.
    ''' </summary>
    Private Sub PmsMemoryCancelReportAutoReplay()
        On Error Resume Next
        If PmsMemoryAutoReplay IsNot Nothing Then PmsMemoryAutoReplay.Cancel()
    End Sub

    ''' <summary>
    ''' Resets only when the pending replay belongs to this action, so hiding one combo does not
    ''' drop the other combo's replay.
    ''' </summary>
    Private Sub PmsMemoryResetReportAutoReplayIfAction(actionId As String)
        On Error Resume Next
        If String.Equals(PmsMemoryAutoReplayAction, actionId, StringComparison.OrdinalIgnoreCase) Then PmsMemoryResetReportAutoReplay()
    End Sub

    ''' <summary>
    ''' Disposes the controller and clears every piece of replay state, including the applying flag.
    ''' </summary>
    Private Sub PmsMemoryResetReportAutoReplay()
        On Error Resume Next
        If PmsMemoryAutoReplay IsNot Nothing Then PmsMemoryAutoReplay.Dispose()
        PmsMemoryAutoReplay = Nothing
        PmsMemoryAutoReplayPath = String.Empty
        PmsMemoryAutoReplayAction = String.Empty
        PmsMemoryApplyingSelection = False
    End Sub

    ''' <summary>
    ''' Same flow as Combo1, using the "secondary-selection" key and the "combo2-enter" action.
    ''' </summary>
    Private Sub PmsMemoryCombo2VisibleChanged(sender As Object, e As EventArgs) Handles Combo2.VisibleChanged
        On Error Resume Next
        If Combo2.Visible = False Then
            PmsMemoryResetReportAutoReplayIfAction("combo2-enter")
            Exit Sub
        End If

        If PmsMemoryApplyingSelection Then Exit Sub
        If Combo2.Items.Count <> 0 Then
            PmsMemoryRestoreSecondarySelection(True)
        Else
            BeginInvoke(New MethodInvoker(AddressOf PmsMemoryRestoreCombo2AfterVisible))
        End If
    End Sub

    Private Sub PmsMemoryCombo2DropDown(sender As Object, e As EventArgs) Handles Combo2.DropDown
        On Error Resume Next
        PmsMemoryCancelReportAutoReplay()
        PmsMemoryRestoreSecondarySelection(False)
    End Sub

    Private Sub PmsMemoryRestoreCombo2AfterVisible()
        On Error Resume Next
        If Combo2.Visible AndAlso Combo2.Items.Count <> 0 Then PmsMemoryRestoreSecondarySelection(True)
    End Sub

    ''' <summary>
    ''' Mirrors PmsMemoryRestorePrimarySelection for Combo2.
    ''' </summary>
    Private Sub PmsMemoryRestoreSecondarySelection(allowAutomaticContinue As Boolean)
        On Error Resume Next
        If PmsMemoryApplyingSelection OrElse Not Combo2.Visible OrElse Combo2.Items.Count = 0 Then Exit Sub

        Dim openingPath As String = PmsMemoryReportOpeningPath()
        Dim savedValue As String = String.Empty
        Dim selectedIndex As Integer = -1
        If PmsMemoryIntegration.TryRestoreSelection(PmsMemoryIntegration.PmsMemoryCurrentCaption(), openingPath, "secondary-selection", savedValue) Then
            selectedIndex = Combo2.FindStringExact(savedValue)
        End If

        PmsMemoryApplyingSelection = True
        If selectedIndex >= 0 Then Combo2.SelectedIndex = selectedIndex
        PmsMemoryRestoreReportDates(openingPath)
        PmsMemoryApplyingSelection = False

        If selectedIndex >= 0 AndAlso allowAutomaticContinue Then
            PmsMemoryBeginReportAutoReplay(openingPath, "combo2-enter", "continue", AddressOf PmsMemoryExecuteCombo2Enter)
        End If
    End Sub

    Private Sub PmsMemoryCombo2SelectionCommitted(sender As Object, e As EventArgs) Handles Combo2.SelectionChangeCommitted
        On Error Resume Next
        If PmsMemoryApplyingSelection Then Exit Sub

        PmsMemoryCancelReportAutoReplay()
        Dim openingPath As String = PmsMemoryReportOpeningPath()
        PmsMemoryIntegration.RememberSelection(PmsMemoryIntegration.PmsMemoryCurrentCaption(), openingPath, "secondary-selection", Combo2.Text)
        PmsMemoryRememberReportDates(openingPath)
    End Sub

    ''' <summary>
    ''' Mirrors PmsMemoryExecuteCombo1Enter for Combo2.
    ''' </summary>
    Private Sub PmsMemoryExecuteCombo2Enter()
        On Error Resume Next
        If IsDisposed OrElse Not Combo2.Visible OrElse Not Combo2.Enabled Then Exit Sub

        PmsMemoryApplyingSelection = True
        Combo2.Focus()
        Dim replayKey As New KeyPressEventArgs(ChrW(Keys.Enter))
        Combo2_KeyPress(Combo2, replayKey)
        PmsMemoryApplyingSelection = False
    End Sub

    ''' <summary>
    ''' Any sender other than List1 is stored under the second list's key. If nothing is saved, the
    ''' checks are left as they are.
    ''' </summary>
    Private Sub PmsMemoryCheckedListVisibleChanged(sender As Object, e As EventArgs) Handles List1.VisibleChanged, List2.VisibleChanged
        On Error Resume Next
        Dim checkedControl As CheckedListBox = TryCast(sender, CheckedListBox)
        If checkedControl Is Nothing OrElse Not checkedControl.Visible OrElse checkedControl.Items.Count = 0 Then Exit Sub

        Dim listName As String = If(checkedControl Is List1, "checked-list-1", "checked-list-2")
        Dim serialized As String = String.Empty
        If Not PmsMemoryIntegration.TryRestoreSelection(PmsMemoryIntegration.PmsMemoryCurrentCaption(), PmsMemoryReportOpeningPath(), listName, serialized) Then Exit Sub

        ' The saved value is the item texts joined by character 31. The set compares ordinally, so
        ' matching is case-sensitive.
        Dim values As New HashSet(Of String)(serialized.Split(ChrW(31)), StringComparer.Ordinal)

        PmsMemoryApplyingSelection = True
        ' Every item is set, so items missing from the saved set become unchecked. Example: saved
        ' "A" and "C" over items A, B, C checks A and C and unchecks B.
        For itemIndex As Integer = 0 To checkedControl.Items.Count - 1
            checkedControl.SetItemChecked(itemIndex, values.Contains(Convert.ToString(checkedControl.Items(itemIndex))))
        Next
        PmsMemoryApplyingSelection = False
    End Sub

    ''' <summary>
    ''' ItemCheck fires before the new check state is applied. Saving is therefore posted with
    ''' BeginInvoke so it reads the updated state.
    ''' </summary>
    Private Sub PmsMemoryCheckedListItemCheck(sender As Object, e As ItemCheckEventArgs) Handles List1.ItemCheck, List2.ItemCheck
        On Error Resume Next
        If PmsMemoryApplyingSelection Then Exit Sub
        PmsMemoryCancelReportAutoReplay()
        Dim checkedControl As CheckedListBox = TryCast(sender, CheckedListBox)
        If checkedControl Is Nothing Then Exit Sub
        If checkedControl Is List1 Then
            BeginInvoke(New MethodInvoker(AddressOf PmsMemoryRememberList1Deferred))
        Else
            BeginInvoke(New MethodInvoker(AddressOf PmsMemoryRememberList2Deferred))
        End If
    End Sub

    ''' <summary>
    ''' Deferred targets posted by the ItemCheck handler.
    ''' </summary>
    Private Sub PmsMemoryRememberList1Deferred()
        PmsMemoryRememberCheckedList(List1)
    End Sub

    Private Sub PmsMemoryRememberList2Deferred()
        PmsMemoryRememberCheckedList(List2)
    End Sub

    ''' <summary>
    ''' Leaving UseDate2 saves the report dates for the current path, except while a restore is
    ''' being applied.
    ''' </summary>
    Private Sub PmsMemoryUseDate2Leave(sender As Object, e As EventArgs) Handles UseDate2.Leave
        On Error Resume Next
        If PmsMemoryApplyingSelection Then Exit Sub
        PmsMemoryRememberReportDates(PmsMemoryReportOpeningPath())
    End Sub

End Class
