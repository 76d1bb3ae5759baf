' Connects the SK_FrmCusparty selection dialog to PmsMemoryIntegration, so choices in its four
' grids, its text box and its two check boxes are restored when it opens and saved when it is
' accepted. PrepareVisible turns memory on only when a report is detected through the opening path
' or the call stack, then restores values. BeginAutoReplay then asks for a countdown controller
' stored on the dialog, and RememberAccepted saves the visible controls and the accept action.
' Values are keyed by MemoryId plus an opening path built from the resolved base path and the
' dialog's normalized Label1 text. Each public step swallows exceptions, so memory errors do not
' reach the dialog's code.
Imports AxMSHierarchicalFlexGridLib

Module PmsMemoryCuspartyIntegration
    Private Const MemoryId As String = "selector.cusparty"
    Private Const AcceptActionId As String = "selector-accept"
    ''' <summary>
    ''' Index i holds the field id for MSHFlexGrid(i+1), in both restore and remember.
    ''' </summary>
    Private ReadOnly GridFieldIds() As String = {"selection.primary", "selection.secondary", "selection.cross", "selection.additional"}

    Friend Sub PrepareVisible(ByVal dialog As SK_FrmCusparty)
        If dialog Is Nothing Then
            Return
        End If

        Try
            ' Any leftover controller is disposed and memory is switched off first, so a
            ' non-report opening leaves the dialog with memory disabled.
            DisposeAutoReplay(dialog)
            dialog.PmsMemoryEnabled = False
            Dim openingPath = BuildOpeningPath(dialog)
            ' When neither the opening path nor the call stack is seen as a report, the stored
            ' path is blanked, which also makes RememberAccepted return early.
            If Not PmsMemoryIntegration.IsReportOpeningPath(openingPath) AndAlso
                    Not PmsMemoryIntegration.IsReportCallStack() Then
                dialog.PmsMemoryOpeningPath = String.Empty
                Return
            End If

            dialog.PmsMemoryEnabled = True
            dialog.PmsMemoryOpeningPath = openingPath
            PmsMemoryIntegration.RecordOpen(MemoryId, dialog.PmsMemoryOpeningPath)
            RestoreGrid(dialog.MSHFlexGrid1, GridFieldIds(0), dialog.PmsMemoryOpeningPath)
            RestoreGrid(dialog.MSHFlexGrid2, GridFieldIds(1), dialog.PmsMemoryOpeningPath)
            RestoreGrid(dialog.MSHFlexGrid3, GridFieldIds(2), dialog.PmsMemoryOpeningPath)
            RestoreGrid(dialog.MSHFlexGrid4, GridFieldIds(3), dialog.PmsMemoryOpeningPath)
            ' The text box and check boxes use fixed field ids, separate from the grid ids above.
            RestoreText(dialog.Text1, "selection.text", dialog.PmsMemoryOpeningPath)
            RestoreCheckBox(dialog.Check1, "selection.option.primary", dialog.PmsMemoryOpeningPath)
            RestoreCheckBox(dialog.CheckBox2, "selection.option.secondary", dialog.PmsMemoryOpeningPath)
        Catch
        End Try
    End Sub

    Friend Sub BeginAutoReplay(ByVal dialog As SK_FrmCusparty)
        ' A dialog holds at most one controller, and one is created only after PrepareVisible has
        ' enabled memory.
        If dialog Is Nothing OrElse Not dialog.PmsMemoryEnabled OrElse
                dialog.PmsMemoryAutoReplay IsNot Nothing Then
            Return
        End If

        Try
            dialog.PmsMemoryAutoReplay = PmsMemoryIntegration.CreateGreenAutoReplay(dialog,
                MemoryId, dialog.PmsMemoryOpeningPath, AcceptActionId, "continue",
                AddressOf dialog.PmsMemoryTryAutoAccept)
        Catch
            ' On failure the field is reset to Nothing, so a later call can try again.
            dialog.PmsMemoryAutoReplay = Nothing
        End Try
    End Sub

    Friend Sub RememberAccepted(ByVal dialog As SK_FrmCusparty)
        If dialog Is Nothing OrElse Not dialog.PmsMemoryEnabled OrElse
                String.IsNullOrWhiteSpace(dialog.PmsMemoryOpeningPath) Then
            Return
        End If

        Try
            RememberGrid(dialog.MSHFlexGrid1, GridFieldIds(0), dialog.PmsMemoryOpeningPath)
            RememberGrid(dialog.MSHFlexGrid2, GridFieldIds(1), dialog.PmsMemoryOpeningPath)
            RememberGrid(dialog.MSHFlexGrid3, GridFieldIds(2), dialog.PmsMemoryOpeningPath)
            RememberGrid(dialog.MSHFlexGrid4, GridFieldIds(3), dialog.PmsMemoryOpeningPath)
            ' The visibility checks mirror the restore helpers, so hidden controls neither
            ' overwrite stored values nor receive them.
            If dialog.Text1.Visible Then
                PmsMemoryIntegration.RememberSelection(MemoryId, dialog.PmsMemoryOpeningPath,
                    "selection.text", dialog.Text1.Text)
            End If
            If dialog.Check1.Visible Then
                ' Check states are saved as "1" or "0"; RestoreCheckBox treats only an exact "1"
                ' as checked.
                PmsMemoryIntegration.RememberSelection(MemoryId, dialog.PmsMemoryOpeningPath,
                    "selection.option.primary", If(dialog.Check1.Checked, "1", "0"))
            End If
            If dialog.CheckBox2.Visible Then
                PmsMemoryIntegration.RememberSelection(MemoryId, dialog.PmsMemoryOpeningPath,
                    "selection.option.secondary", If(dialog.CheckBox2.Checked, "1", "0"))
            End If
            ' The accept action is recorded after all selections for the same path.
            PmsMemoryIntegration.RememberAction(MemoryId, dialog.PmsMemoryOpeningPath, AcceptActionId)
        Catch
        End Try
    End Sub

    Friend Sub DisposeAutoReplay(ByVal dialog As SK_FrmCusparty)
        If dialog Is Nothing OrElse dialog.PmsMemoryAutoReplay Is Nothing Then
            Return
        End If

        Try
            dialog.PmsMemoryAutoReplay.Dispose()
        Catch
        Finally
            ' Finally clears the reference even if Dispose throws, so BeginAutoReplay can create a
            ' fresh controller.
            dialog.PmsMemoryAutoReplay = Nothing
        End Try
    End Sub

    Private Sub RestoreGrid(ByVal grid As AxMSHFlexGrid, ByVal fieldId As String, ByVal openingPath As String)
        Try
            ' Grids with at most one row are skipped on both restore and remember, so they neither
            ' receive nor overwrite a stored value.
            If grid Is Nothing OrElse Not grid.Visible OrElse grid.Rows <= 1 Then
                Return
            End If

            Dim value = String.Empty
            If Not PmsMemoryIntegration.TryRestoreSelection(MemoryId, openingPath, fieldId, value) Then
                Return
            End If
            ' The stored string is passed, together with the grid's Tag, to Sk_GetGridCuspartyDef.
            ' It is the string that RememberGrid saved from Sk_GetCuspartyGridStatus.
            Sk_GetGridCuspartyDef(grid, value, grid.Tag)
        Catch
        End Try
    End Sub

    Private Sub RememberGrid(ByVal grid As AxMSHFlexGrid, ByVal fieldId As String, ByVal openingPath As String)
        Try
            If grid Is Nothing OrElse Not grid.Visible OrElse grid.Rows <= 1 Then
                Return
            End If

            ' Convert.ToString turns a Nothing status into an empty string before saving.
            Dim value = Convert.ToString(Sk_GetCuspartyGridStatus(grid))
            PmsMemoryIntegration.RememberSelection(MemoryId, openingPath, fieldId, value)
        Catch
        End Try
    End Sub

    Private Sub RestoreText(ByVal target As TextBox, ByVal fieldId As String, ByVal openingPath As String)
        Try
            If target Is Nothing OrElse Not target.Visible Then
                Return
            End If

            Dim value = String.Empty
            If PmsMemoryIntegration.TryRestoreSelection(MemoryId, openingPath, fieldId, value) Then
                target.Text = value
            End If
        Catch
        End Try
    End Sub

    Private Sub RestoreCheckBox(ByVal target As CheckBox, ByVal fieldId As String, ByVal openingPath As String)
        Try
            If target Is Nothing OrElse Not target.Visible Then
                Return
            End If

            Dim value = String.Empty
            If PmsMemoryIntegration.TryRestoreSelection(MemoryId, openingPath, fieldId, value) Then
                ' Any stored value other than exactly "1", including an empty string, leaves the
                ' box unchecked.
                target.Checked = String.Equals(value, "1", StringComparison.Ordinal)
            End If
        Catch
        End Try
    End Sub

    Private Function BuildOpeningPath(ByVal dialog As SK_FrmCusparty) As String
        Dim basePath = PmsMemoryIntegration.ResolveOpeningPath()
        Dim title = NormalizeIdentityPart(dialog.Label1.Text)
        ' Example: base "X" and label "  Select   customer " give "X|shared-selector|Select
        ' customer". The segment keeps these keys apart from the list selector's
        ' "legacy-list-selector" paths.
        Return basePath & "|shared-selector|" & title
    End Function

    Private Function NormalizeIdentityPart(ByVal value As String) As String
        If String.IsNullOrWhiteSpace(value) Then
            Return "untitled"
        End If

        Dim normalized = value.Trim()
        ' Replacing repeats until no double space remains; five spaces become three, then two,
        ' then one. Tabs are not collapsed.
        Do While normalized.Contains("  ")
            normalized = normalized.Replace("  ", " ")
        Loop
        Return normalized
    End Function
End Module
