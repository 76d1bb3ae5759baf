''' <summary>
''' Edits local backup source, filtering, retention, and size limits.
''' </summary>
Partial Public NotInheritable Class FrmLocalSyncRules

    ''' <summary>
    ''' Destination root handed to the matcher on every Preview and Save, so both evaluate the same
    ''' rules against the same location.
    ''' </summary>
    Private ReadOnly _destinationRoot As String

    ''' <summary>
    ''' BuildUi must run before the controls are filled, because it sets the numeric Maximum and
    ''' Minimum values that the clamped assignments below depend on. Lists are joined with ";" so
    ''' that AddValues can split them back when the form is read.
    ''' </summary>
    Public Sub New(policy As LocalSyncBackupPolicy, destinationRoot As String)
        If policy Is Nothing Then policy = New LocalSyncBackupPolicy()
        _destinationRoot = destinationRoot
        BuildUi()
        _sources.Text = String.Join(";", policy.SourceFolders.ToArray())
        _extensions.Text = String.Join(";", policy.IncludeExtensions.ToArray())
        _includePatterns.Text = String.Join(";", policy.IncludePatterns.ToArray())
        _excludePatterns.Text = String.Join(";", policy.ExcludePatterns.ToArray())
        _recursive.Checked = policy.Recursive
        ' Converts bytes to megabytes and clamps the result to 0 through the control maximum, e.g.
        ' 52428800 bytes gives 50; a negative size becomes 0.
        _maximumMb.Value = Math.Min(_maximumMb.Maximum, Math.Max(0D, CDec(policy.MaximumFileBytes) / 1024D / 1024D))
        ' Retention is clamped to 1 through 1000, so a stored 0 or negative count shows as 1.
        _retention.Value = Math.Min(_retention.Maximum, Math.Max(1, policy.RetentionCount))
    End Sub

    ''' <summary>
    ''' Assigned only by SaveRules after validation, so it stays Nothing when the dialog is
    ''' cancelled.
    ''' </summary>
    Public Property Policy As LocalSyncBackupPolicy

    Private Sub BuildUi()
        Text = "Local Drive Backup Rules"
        StartPosition = FormStartPosition.CenterParent
        Size = New System.Drawing.Size(800, 560)
        MinimizeBox = False
        MaximizeBox = False

        ' Seven rows of 29 pixels each need 203 pixels, which fits the 205-pixel panel height.
        Dim rulesTable As New TableLayoutPanel() With {.Dock = DockStyle.Top, .Height = 205, .ColumnCount = 2, .RowCount = 7}
        rulesTable.ColumnStyles.Add(New ColumnStyle(SizeType.Absolute, 155))
        rulesTable.ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 100))
        AddRuleRow(rulesTable, 0, "Source folders (;)", _sources)
        AddRuleRow(rulesTable, 1, "Extensions (;)", _extensions)
        AddRuleRow(rulesTable, 2, "Include names (;)", _includePatterns)
        AddRuleRow(rulesTable, 3, "Exclude names (;)", _excludePatterns)

        _recursive.Text = "Search subfolders"
        AddRuleRow(rulesTable, 4, "Recursion", _recursive)
        ' 1048576 MB is 1 TiB, the largest per-file limit the user can enter.
        _maximumMb.Maximum = 1048576
        AddRuleRow(rulesTable, 5, "Maximum MB (0=all)", _maximumMb)
        _retention.Minimum = 1
        _retention.Maximum = 1000
        AddRuleRow(rulesTable, 6, "Keep backups", _retention)

        _preview.Dock = DockStyle.Fill
        _preview.ReadOnly = True
        _preview.AllowUserToAddRows = False
        _preview.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
        _preview.Columns.Add("File", "File")
        _preview.Columns.Add("Size", "Size")
        _preview.Columns.Add("Result", "Result")

        ' Right-to-left flow puts the first-added Save button rightmost, then Cancel, then
        ' Preview.
        Dim buttonPanel As New FlowLayoutPanel() With {.Dock = DockStyle.Bottom, .Height = 42, .FlowDirection = FlowDirection.RightToLeft}
        Dim saveButton As New Button() With {.Text = "Save", .Width = 90}
        ' Cancel closes the dialog through its DialogResult; Save has none and closes only through
        ' SaveRules after its check passes.
        Dim cancelRulesButton As New Button() With {.Text = "Cancel", .Width = 90, .DialogResult = DialogResult.Cancel}
        Dim previewButton As New Button() With {.Text = "Preview", .Width = 90}
        AddHandler saveButton.Click, AddressOf SaveRules
        AddHandler previewButton.Click, AddressOf PreviewRules
        buttonPanel.Controls.Add(saveButton)
        buttonPanel.Controls.Add(cancelRulesButton)
        buttonPanel.Controls.Add(previewButton)

        ' The fill grid is added first so it takes only the space left after the top rules table
        ' and the bottom button panel are docked.
        Controls.Add(_preview)
        Controls.Add(rulesTable)
        Controls.Add(buttonPanel)
        AcceptButton = saveButton
        CancelButton = cancelRulesButton
    End Sub

    ''' <summary>
    ''' Each call appends one 29-pixel row style, so calls must be made for rows 0 to 6 in order for
    ''' styles and rows to line up.
    ''' </summary>
    Private Shared Sub AddRuleRow(table As TableLayoutPanel, row As Integer, labelText As String, control As Control)
        table.RowStyles.Add(New RowStyle(SizeType.Absolute, 29))
        table.Controls.Add(New Label() With {.Text = labelText, .Dock = DockStyle.Fill, .TextAlign = ContentAlignment.MiddleLeft}, 0, row)
        control.Dock = DockStyle.Fill
        table.Controls.Add(control, 1, row)
    End Sub

    ''' <summary>
    ''' Builds a fresh policy from the current control values, so Preview and Save never change the
    ''' policy passed to the constructor. For example, 50 MB becomes 52428800 bytes, and 0 stays 0,
    ''' which the label shows as all sizes.
    ''' </summary>
    Private Function ReadPolicy() As LocalSyncBackupPolicy
        Dim result As New LocalSyncBackupPolicy()
        AddValues(result.SourceFolders, _sources.Text)
        AddValues(result.IncludeExtensions, _extensions.Text)
        AddValues(result.IncludePatterns, _includePatterns.Text)
        AddValues(result.ExcludePatterns, _excludePatterns.Text)
        result.Recursive = _recursive.Checked
        result.MaximumFileBytes = CLng(_maximumMb.Value * 1024D * 1024D)
        result.RetentionCount = CInt(_retention.Value)
        Return result
    End Function

    ''' <summary>
    ''' Splits on ";", trims each piece, and drops empty pieces and exact duplicates. The duplicate
    ''' check is case-sensitive, so " C:\a ; ;C:\a;c:\A" yields "C:\a" and "c:\A".
    ''' </summary>
    Private Shared Sub AddValues(target As List(Of String), textValue As String)
        For Each item As String In textValue.Split(";"c)
            Dim value As String = item.Trim()
            If value <> String.Empty AndAlso Not target.Contains(value) Then target.Add(value)
        Next
    End Sub

    ''' <summary>
    ''' Accepted files are listed first, marked Included, and rejected files follow with the
    ''' matcher's reason in the Result column.
    ''' </summary>
    Private Sub PreviewRules(sender As Object, e As EventArgs)
        _preview.Rows.Clear()
        Dim evaluation As LocalSyncPolicyEvaluation = LocalSyncBackupPolicyMatcher.Evaluate(ReadPolicy(), _destinationRoot)
        For Each fileItem As LocalSyncMatchedFile In evaluation.AcceptedFiles
            _preview.Rows.Add(fileItem.FullPath, FormatBytes(fileItem.Length), "Included")
        Next
        For Each fileItem As LocalSyncMatchedFile In evaluation.RejectedFiles
            _preview.Rows.Add(fileItem.FullPath, FormatBytes(fileItem.Length), fileItem.Reason)
        Next
    End Sub

    ''' <summary>
    ''' The evaluation runs before the source check, but its count is shown only on success. With no
    ''' source folders, the dialog stays open and Policy is unchanged.
    ''' </summary>
    Private Sub SaveRules(sender As Object, e As EventArgs)
        Dim candidate As LocalSyncBackupPolicy = ReadPolicy()
        Dim evaluation As LocalSyncPolicyEvaluation = LocalSyncBackupPolicyMatcher.Evaluate(candidate, _destinationRoot)
        If candidate.SourceFolders.Count = 0 Then
            MessageBox.Show("Select at least one source folder.", Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return
        End If
        Policy = candidate
        MessageBox.Show(evaluation.AcceptedFiles.Count & " file(s) match the saved rules.", Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
        DialogResult = DialogResult.OK
        Close()
    End Sub

    ''' <summary>
    ''' Rounds to two decimals, e.g. 1572864 bytes gives "1.5 MB".
    ''' </summary>
    Private Shared Function FormatBytes(length As Long) As String
        Return Math.Round(CDec(length) / 1024 / 1024, 2).ToString() & " MB"
    End Function
End Class
