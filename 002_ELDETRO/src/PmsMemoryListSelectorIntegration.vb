''' <summary>
''' Plays the same role for the cusParty list dialog, which has four list boxes, a text box and one
''' check box, and adds a session flag and diagnostic logging. PrepareVisible opens a session only
''' when a report path or call stack is detected, and does nothing more until Release closes it.
''' BeginAutoReplay and RememberAccepted require that open session, and RememberAccepted always ends
''' it through Release. List selections are stored as "v1:" followed by comma-separated Base64 UTF-8
''' item texts. Restore matches items by text and counts duplicates, so a repeated entry is selected
''' as many times as it was saved. Results are logged through LogMemoryDiagnostic.
''' </summary>
Module PmsMemoryListSelectorIntegration
    Private Const MemoryId As String = "selector.cusparty-list"
    Private Const AcceptActionId As String = "selector-accept"
    ''' <summary>
    ''' TryDecodeSelection rejects any stored value without this prefix, so the list is left alone
    ''' instead of being misread.
    ''' </summary>
    Private Const EncodedSelectionPrefix As String = "v1:"

    Friend Sub PrepareVisible(ByVal dialog As cusParty)
        ' While a session is open, a second call returns at once, leaving the restored values and
        ' path untouched.
        If dialog Is Nothing OrElse dialog.PmsMemorySessionOpen Then
            Return
        End If

        Try
            DisposeAutoReplay(dialog)
            ' State is reset before the report check, so a non-report opening ends with memory off
            ' and an empty path.
            dialog.PmsMemoryEnabled = False
            dialog.PmsMemoryOpeningPath = String.Empty
            Dim openingPath = BuildOpeningPath(dialog)
            If Not PmsMemoryIntegration.IsReportOpeningPath(openingPath) AndAlso
                    Not PmsMemoryIntegration.IsReportCallStack() Then
                PmsMemoryIntegration.LogMemoryDiagnostic("MemorySkip", "NOT ACTIVE (non-report caller)" &
                    " | memoryId=" & MemoryId & " | path=" & openingPath)
                Return
            End If

            dialog.PmsMemoryEnabled = True
            ' The session flag is set before restoring, so if a restore throws, the Release in the
            ' catch closes it again.
            dialog.PmsMemorySessionOpen = True
            dialog.PmsMemoryOpeningPath = openingPath
            PmsMemoryIntegration.RecordOpen(MemoryId, openingPath)
            ' Collects a "Name=value" entry from each restore that actually applied something, for
            ' the APPLY log line.
            Dim diagnostics As New List(Of String)()
            RestoreList(dialog.List1, "list.1", openingPath, diagnostics)
            RestoreList(dialog.List2, "list.2", openingPath, diagnostics)
            RestoreList(dialog.List3, "list.3", openingPath, diagnostics)
            RestoreList(dialog.List4, "list.4", openingPath, diagnostics)
            RestoreText(dialog.Text1, "selection.text", openingPath, diagnostics)
            RestoreCheckBox(dialog.Check1, "selection.option", openingPath, diagnostics)
            Dim summary = If(diagnostics.Count = 0,
                "no remembered values", String.Join("; ", diagnostics.ToArray()))
            PmsMemoryIntegration.LogMemoryDiagnostic("MemoryApply",
                "APPLY | memoryId=" & MemoryId & " | path=" & openingPath & " | " & summary)
        Catch ex As Exception
            PmsMemoryIntegration.LogMemoryDiagnostic("MemoryApplyFailed",
                "APPLY FAILED | memoryId=" & MemoryId & " | " & ex.GetType().Name & ": " & ex.Message)
            ' An empty reason makes Release dispose the controller and close the session without
            ' writing a NOT SAVED line.
            Release(dialog, String.Empty)
        End Try
    End Sub

    Friend Sub BeginAutoReplay(ByVal dialog As cusParty)
        ' A controller is created only inside an open, enabled session, and never while one
        ' already exists.
        If dialog Is Nothing OrElse Not dialog.PmsMemoryEnabled OrElse
                Not dialog.PmsMemorySessionOpen OrElse dialog.PmsMemoryAutoReplay IsNot Nothing Then
            Return
        End If

        Try
            dialog.PmsMemoryAutoReplay = PmsMemoryIntegration.CreateGreenAutoReplay(dialog,
                MemoryId, dialog.PmsMemoryOpeningPath, AcceptActionId, "continue",
                AddressOf dialog.PmsMemoryTryAutoAccept)
        Catch
            dialog.PmsMemoryAutoReplay = Nothing
        End Try
    End Sub

    Friend Sub RememberAccepted(ByVal dialog As cusParty)
        If dialog Is Nothing OrElse Not dialog.PmsMemoryEnabled OrElse
                Not dialog.PmsMemorySessionOpen OrElse
                String.IsNullOrWhiteSpace(dialog.PmsMemoryOpeningPath) Then
            Return
        End If

        ' A local copy is kept because the Release in Finally blanks the dialog's stored path.
        Dim openingPath = dialog.PmsMemoryOpeningPath
        Try
            Dim saved As New List(Of String)()
            RememberList(dialog.List1, "list.1", openingPath, saved)
            RememberList(dialog.List2, "list.2", openingPath, saved)
            RememberList(dialog.List3, "list.3", openingPath, saved)
            RememberList(dialog.List4, "list.4", openingPath, saved)
            If dialog.Text1.Visible Then
                PmsMemoryIntegration.RememberSelection(MemoryId, openingPath, "selection.text", dialog.Text1.Text)
                saved.Add("Text1=" & QuoteValue(dialog.Text1.Text))
            End If
            If dialog.Check1.Visible Then
                Dim optionValue = If(dialog.Check1.Checked, "1", "0")
                PmsMemoryIntegration.RememberSelection(MemoryId, openingPath, "selection.option", optionValue)
                saved.Add("Check1=" & optionValue)
            End If
            ' The accept action is recorded after the selections. The log line names the memory
            ' file and lists each saved value, or says no control qualified.
            PmsMemoryIntegration.RememberAction(MemoryId, openingPath, AcceptActionId)
            PmsMemoryIntegration.LogMemoryDiagnostic("MemorySave",
                "SAVE | memoryId=" & MemoryId & " | path=" & openingPath & " | file=" & PmsMemoryIntegration.MemoryFilePath & " | " &
                If(saved.Count = 0, "no eligible visible controls", String.Join("; ", saved.ToArray())))
        Catch ex As Exception
            PmsMemoryIntegration.LogMemoryDiagnostic("MemorySaveFailed",
                "SAVE FAILED | memoryId=" & MemoryId & " | path=" & openingPath & " | " & ex.GetType().Name & ": " & ex.Message)
        Finally
            ' Every accept ends the session, whether saving succeeded or failed; the next
            ' PrepareVisible starts fresh.
            Release(dialog, String.Empty)
        End Try
    End Sub

    Friend Sub Release(ByVal dialog As cusParty, ByVal reason As String)
        If dialog Is Nothing Then
            Return
        End If

        Try
            ' A NOT SAVED line is written only while memory is still enabled, so a second Release
            ' after the session closed logs nothing.
            If Not String.IsNullOrWhiteSpace(reason) AndAlso dialog.PmsMemoryEnabled Then
                PmsMemoryIntegration.LogMemoryDiagnostic("MemorySkip",
                    "NOT SAVED | memoryId=" & MemoryId & " | path=" & dialog.PmsMemoryOpeningPath & " | " & reason)
            End If
        Catch
        End Try
        DisposeAutoReplay(dialog)
        dialog.PmsMemoryEnabled = False
        dialog.PmsMemorySessionOpen = False
        dialog.PmsMemoryOpeningPath = String.Empty
    End Sub

    Private Sub RestoreList(ByVal target As ListBox, ByVal fieldId As String,
            ByVal openingPath As String, ByVal applied As List(Of String))
        ' Lists that are hidden, empty or have selection turned off are skipped on both restore
        ' and remember.
        If target Is Nothing OrElse Not target.Visible OrElse target.Items.Count = 0 OrElse
                target.SelectionMode = SelectionMode.None Then
            Return
        End If

        Dim value = String.Empty
        If Not PmsMemoryIntegration.TryRestoreSelection(MemoryId, openingPath, fieldId, value) Then
            Return
        End If

        Dim selectedValues As List(Of String) = Nothing
        ' A value that cannot be decoded leaves the list's current selection unchanged.
        If Not TryDecodeSelection(value, selectedValues) Then
            Return
        End If

        Dim indexes As New List(Of Integer)()
        ' A stored "v1:" with no items skips matching. indexes stays empty, so the code below
        ' clears the selection, restoring "nothing selected".
        If selectedValues.Count > 0 Then
            ' The counts act as a multiset of saved texts, compared by exact ordinal text, so case
            ' differences do not match.
            Dim counts As New Dictionary(Of String, Integer)(StringComparer.Ordinal)
            For Each selectedValue As String In selectedValues
                If counts.ContainsKey(selectedValue) Then
                    counts(selectedValue) += 1
                Else
                    counts.Add(selectedValue, 1)
                End If
            Next

            ' Example: saved ["A","A","B"] against items A, B, A, A selects indexes 0, 1 and 2;
            ' the last A is unmatched because its count is used up. In SelectionMode.One only
            ' index 0 is taken.
            For index As Integer = 0 To target.Items.Count - 1
                Dim itemIdentity = GetItemIdentity(target.Items(index))
                Dim available = 0
                If counts.TryGetValue(itemIdentity, available) AndAlso available > 0 Then
                    indexes.Add(index)
                    counts(itemIdentity) = available - 1
                    If target.SelectionMode = SelectionMode.One Then
                        Exit For
                    End If
                End If
            Next

            ' When a selection was saved but no current item matches it, the list's existing
            ' selection is kept instead of being cleared.
            If indexes.Count = 0 Then
                Return
            End If
        End If

        ' BeginUpdate suspends redrawing while the selection is rebuilt. Finally ensures EndUpdate
        ' runs even if SetSelected throws.
        target.BeginUpdate()
        Try
            target.ClearSelected()
            For Each itemIndex As Integer In indexes
                target.SetSelected(itemIndex, True)
            Next
        Finally
            target.EndUpdate()
        End Try
        ' The log entry describes the selection the list actually shows after applying.
        applied.Add(target.Name & "=" & DescribeSelectedItems(target))
    End Sub

    Private Sub RememberList(ByVal target As ListBox, ByVal fieldId As String,
            ByVal openingPath As String, ByVal saved As List(Of String))
        If target Is Nothing OrElse Not target.Visible OrElse target.Items.Count = 0 OrElse
                target.SelectionMode = SelectionMode.None Then
            Return
        End If
        ' Every selected index is encoded. An empty selection saves just "v1:", which restores as
        ' a cleared list.
        Dim encodedSelection = EncodeSelection(target)
        PmsMemoryIntegration.RememberSelection(MemoryId, openingPath, fieldId, encodedSelection)
        saved.Add(target.Name & "=" & DescribeSelectedItems(target))
    End Sub

    Private Sub RestoreText(ByVal target As TextBox, ByVal fieldId As String,
            ByVal openingPath As String, ByVal applied As List(Of String))
        If target Is Nothing OrElse Not target.Visible Then
            Return
        End If
        Dim value = String.Empty
        If PmsMemoryIntegration.TryRestoreSelection(MemoryId, openingPath, fieldId, value) Then
            target.Text = value
            applied.Add(target.Name & "=" & QuoteValue(value))
        End If
    End Sub

    Private Sub RestoreCheckBox(ByVal target As CheckBox, ByVal fieldId As String,
            ByVal openingPath As String, ByVal applied As List(Of String))
        If target Is Nothing OrElse Not target.Visible Then
            Return
        End If
        Dim value = String.Empty
        If PmsMemoryIntegration.TryRestoreSelection(MemoryId, openingPath, fieldId, value) Then
            target.Checked = String.Equals(value, "1", StringComparison.Ordinal)
            applied.Add(target.Name & "=" & If(target.Checked, "1", "0"))
        End If
    End Sub

    Private Function EncodeSelection(ByVal target As ListBox) As String
        Dim encodedValues As New List(Of String)()
        For Each itemIndex As Integer In target.SelectedIndices
            Dim itemIdentity = GetItemIdentity(target.Items(itemIndex))
            Dim rawBytes = Text.Encoding.UTF8.GetBytes(itemIdentity)
            ' Base64 keeps commas inside item text from breaking the later split; for example,
            ' "A,B" is stored as "QSxC", giving "v1:QSxC".
            encodedValues.Add(Convert.ToBase64String(rawBytes))
        Next
        Return EncodedSelectionPrefix & String.Join(",", encodedValues.ToArray())
    End Function

    Private Function TryDecodeSelection(ByVal encoded As String,
            ByRef selectedValues As List(Of String)) As Boolean
        selectedValues = New List(Of String)()
        If encoded Is Nothing OrElse Not encoded.StartsWith(EncodedSelectionPrefix, StringComparison.Ordinal) Then
            Return False
        End If

        Dim payload = encoded.Substring(EncodedSelectionPrefix.Length)
        ' A bare prefix is a valid empty selection, returning True with no values.
        If payload.Length = 0 Then
            Return True
        End If

        Try
            ' One malformed piece fails the whole value. The list is cleared and False returned,
            ' so a partial selection is never applied.
            For Each encodedItem In payload.Split(","c)
                Dim rawBytes = Convert.FromBase64String(encodedItem)
                selectedValues.Add(Text.Encoding.UTF8.GetString(rawBytes))
            Next
            Return True
        Catch
            selectedValues.Clear()
            Return False
        End Try
    End Function

    Private Function DescribeSelectedItems(ByVal target As ListBox) As String
        Dim descriptions As New List(Of String)()
        For Each itemIndex As Integer In target.SelectedIndices
            descriptions.Add(QuoteValue(GetItemIdentity(target.Items(itemIndex))))
        Next
        ' An empty selection is logged as "[]".
        If descriptions.Count = 0 Then
            Return "[]"
        End If
        Return "[" & String.Join(", ", descriptions.ToArray()) & "]"
    End Function

    Private Function GetItemIdentity(ByVal item As Object) As String
        If item Is Nothing Then
            ' Nothing becomes an empty string; other items are identified by their
            ' Convert.ToString text, so items with the same text are told apart only by the counts
            ' in RestoreList.
            Return String.Empty
        End If
        Return Convert.ToString(item)
    End Function

    Private Function QuoteValue(ByVal value As String) As String
        ' Used only for log text. Nothing becomes '', CR and LF become spaces so the entry stays
        ' on one line, and values over 160 characters are cut to 160 plus "...".
        Dim safeValue = If(value, String.Empty)
        safeValue = safeValue.Replace(ControlChars.Cr, " ").Replace(ControlChars.Lf, " ")
        If safeValue.Length > 160 Then
            safeValue = safeValue.Substring(0, 160) & "..."
        End If
        Return "'" & safeValue & "'"
    End Function

    Private Function BuildOpeningPath(ByVal dialog As cusParty) As String
        Dim basePath = PmsMemoryIntegration.ResolveOpeningPath()
        ' The "legacy-list-selector" segment keeps these keys apart from the grid dialog's paths,
        ' even when both dialogs show the same label.
        Return basePath & "|legacy-list-selector|" & NormalizeIdentityPart(dialog.Label1.Text)
    End Function

    Private Function NormalizeIdentityPart(ByVal value As String) As String
        If String.IsNullOrWhiteSpace(value) Then
            Return "untitled"
        End If

        ' The same normalization as the grid dialog: trim, then collapse runs of spaces to one,
        ' and "untitled" for a blank label.
        Dim normalized = value.Trim()
        Do While normalized.Contains("  ")
            normalized = normalized.Replace("  ", " ")
        Loop
        Return normalized
    End Function

    Private Sub DisposeAutoReplay(ByVal dialog As cusParty)
        If dialog Is Nothing OrElse dialog.PmsMemoryAutoReplay Is Nothing Then
            Return
        End If

        Try
            dialog.PmsMemoryAutoReplay.Dispose()
        Catch
        Finally
            ' Finally clears the reference even if Dispose throws, so Release always leaves the
            ' dialog without a controller.
            dialog.PmsMemoryAutoReplay = Nothing
        End Try
    End Sub
End Module
