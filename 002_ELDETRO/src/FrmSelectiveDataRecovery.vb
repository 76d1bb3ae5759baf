' Lets a user compare a source Access database, or an .accdb pulled out of a backup ZIP, with the
' current database for one data type, and copy selected records back through
' SelectiveEntityRecoveryService. Choosing a source and pressing Load Preview calls BuildPreview.
' Its Rows table is bound straight to gridPreview, and the rows that pass IsEligible are
' pre-checked. Selecting a row reads the source and current details side by side. ExecuteRecovery
' runs only after the advanced panel is open, both confirmations are ticked, a final warning is
' accepted and a word is typed; it then calls Execute and reloads the preview. Shared state:
' _preview is reset whenever the source, dates or data type change, so an outdated preview can
' never be executed; _busy blocks re-entry and closing; _changingSelection hides code-driven
' checkbox writes from the cell-change handler.
Imports System.IO
Imports System.IO.Compression

Friend NotInheritable Class FrmSelectiveDataRecovery
    Inherits Form

    ''' <summary>
    ''' Built once in the constructor. Every preview, detail read and recovery run goes through this
    ''' instance, so they all target the same current database.
    ''' </summary>
    Private ReadOnly _service As SelectiveEntityRecoveryService
    ''' <summary>
    ''' The last loaded preview, or Nothing when no valid preview exists. Its Rows table is the
    ''' grid's data source, and its "Selected" column is the checkbox state that ExecuteRecovery,
    ''' UpdateSummary and UpdateProceedState read.
    ''' </summary>
    Private _preview As SelectivePurchasePreview
    ''' <summary>
    ''' Written only by SetBusy. While true, input handlers return early, Proceed stays disabled and
    ''' OnFormClosing refuses to close the form.
    ''' </summary>
    Private _busy As Boolean
    ''' <summary>
    ''' Raised while code writes "Selected" values itself. PreviewCellValueChanged and
    ''' RecoveryModeChanged then skip their own validation and reselection instead of reacting to
    ''' those writes.
    ''' </summary>
    Private _changingSelection As Boolean
    ''' <summary>
    ''' One entry per folder created while extracting an .accdb from a ZIP. OnFormClosed deletes
    ''' them, but only those inside the expected temp root.
    ''' </summary>
    Private ReadOnly _temporarySourceFolders As New List(Of String)

    ''' <summary>
    ''' The controls are created with the form and are only configured and placed by
    ''' InitializeRecoveryForm and InitializeAdvancedPanel.
    ''' </summary>
    Private ReadOnly txtSource As New TextBox()
    Private ReadOnly btnBrowse As New Button()
    Private ReadOnly dtFrom As New DateTimePicker()
    Private ReadOnly dtTo As New DateTimePicker()
    Private ReadOnly cboDataType As New ComboBox()
    Private ReadOnly btnPreview As New Button()
    Private ReadOnly btnAdvanced As New Button()
    Private ReadOnly lblTitle As New Label()
    Private ReadOnly lblCurrent As New Label()
    Private ReadOnly lblSummary As New Label()
    Private ReadOnly gridPreview As New DataGridView()
    Private ReadOnly gridSourceDetails As New DataGridView()
    Private ReadOnly gridCurrentDetails As New DataGridView()
    Private ReadOnly grpSourceDetails As New GroupBox()
    Private ReadOnly grpCurrentDetails As New GroupBox()
    Private ReadOnly lblDecisionDetail As New Label()
    Private ReadOnly advancedPanel As New Panel()
    Private ReadOnly cboMode As New ComboBox()
    Private ReadOnly btnSelectEligible As New Button()
    Private ReadOnly chkUsersOut As New CheckBox()
    Private ReadOnly chkReviewed As New CheckBox()
    Private ReadOnly btnExecute As New Button()
    Private ReadOnly lblAdvancedWarning As New Label()
    Private ReadOnly lblProceedRequirements As New Label()
    Private ReadOnly statusLabel As New ToolStripStatusLabel()
    Private ReadOnly statusStrip As New StatusStrip()

    Friend Sub New()
        Dim sourcePath = pms.fileName
        ' Makes sure the current database path has the extension; e.g. a value ending in "\co1"
        ' becomes "\co1.accdb". A value already ending in ".ACCDB" is left alone because the check
        ' ignores case.
        If Not sourcePath.EndsWith(".accdb", StringComparison.OrdinalIgnoreCase) Then sourcePath &= ".accdb"
        ' The value in pms.D_pwd is passed with the path, so the service can open the current
        ' database and presumably any source that uses the same value.
        _service = New SelectiveEntityRecoveryService(sourcePath, pms.D_pwd)
        ' The service must exist before layout runs, because the header label reads
        ' _service.CurrentDatabasePath.
        InitializeRecoveryForm()
    End Sub

    Private Sub InitializeRecoveryForm()
        Text = "Selective Data Recovery"
        StartPosition = FormStartPosition.CenterParent
        MinimumSize = New Size(860, 560)
        Dim workArea = Screen.PrimaryScreen.WorkingArea
        ' Sizes the window to the work area minus 40 px, kept between the minimum and 1280x820.
        ' E.g. a 1920x1040 work area gives 1280x820, while a 1024x600 area gives 984x560.
        Size = New Size(Math.Min(1280, Math.Max(860, workArea.Width - 40)), Math.Min(820, Math.Max(560, workArea.Height - 40)))
        Font = New Font("Segoe UI", 9.0F)
        ' Reuses the icon of the first open form. When no form is open the icon is set to Nothing.
        Icon = If(Application.OpenForms.Count > 0, Application.OpenForms(0).Icon, Nothing)

        ' The header is a fixed 166 px. The five rows below add up to 148 px, plus 10 px of
        ' vertical padding, so nothing inside is clipped.
        Dim headerPanel As New Panel With {.Dock = DockStyle.Top, .Height = 166, .BackColor = Color.FromArgb(244, 249, 253)}
        Dim headerLayout As New TableLayoutPanel With {.Dock = DockStyle.Fill, .ColumnCount = 1, .RowCount = 5,
            .Padding = New Padding(10, 6, 10, 4), .BackColor = Color.FromArgb(244, 249, 253)}
        headerLayout.ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 100.0F))
        headerLayout.RowStyles.Add(New RowStyle(SizeType.Absolute, 32.0F))
        headerLayout.RowStyles.Add(New RowStyle(SizeType.Absolute, 36.0F))
        headerLayout.RowStyles.Add(New RowStyle(SizeType.Absolute, 36.0F))
        headerLayout.RowStyles.Add(New RowStyle(SizeType.Absolute, 22.0F))
        headerLayout.RowStyles.Add(New RowStyle(SizeType.Absolute, 22.0F))

        Dim titleRow As New FlowLayoutPanel With {.Dock = DockStyle.Fill, .FlowDirection = FlowDirection.LeftToRight, .WrapContents = False, .Margin = New Padding(0)}
        lblTitle.Text = "Selective Data Recovery - Party"
        lblTitle.Font = New Font("Segoe UI", 13.0F, FontStyle.Bold)
        lblTitle.ForeColor = Color.FromArgb(17, 91, 150)
        lblTitle.AutoSize = True
        lblTitle.Margin = New Padding(0, 3, 12, 0)
        Dim subtitleLabel As New Label With {.Text = "Recovery priority: Party → Product → Purchase / Transfer In → Sale / Transfer Out. No data changes until Proceed.",
            .AutoSize = True, .ForeColor = Color.FromArgb(65, 65, 65), .Margin = New Padding(0, 8, 0, 0)}
        titlerow.Controls.Add(lblTitle)
        titlerow.Controls.Add(subtitleLabel)
        headerLayout.Controls.Add(titleRow, 0, 0)

        Dim sourceRow As New TableLayoutPanel With {.Dock = DockStyle.Fill, .ColumnCount = 3, .Margin = New Padding(0)}
        sourceRow.ColumnStyles.Add(New ColumnStyle(SizeType.Absolute, 95.0F))
        sourceRow.ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 100.0F))
        sourceRow.ColumnStyles.Add(New ColumnStyle(SizeType.Absolute, 100.0F))
        Dim sourceLabel As New Label With {.Text = "Source ACCDB", .AutoSize = True, .Anchor = AnchorStyles.Left}
        txtSource.Dock = DockStyle.Fill
        txtSource.Margin = New Padding(0, 4, 8, 4)
        ' Editing the path by hand invalidates a loaded preview, the same as browsing to a new
        ' file.
        AddHandler txtSource.TextChanged, AddressOf PreviewInputChanged
        btnBrowse.Text = "Browse..."
        btnBrowse.Dock = DockStyle.Fill
        btnBrowse.Margin = New Padding(0, 3, 0, 3)
        AddHandler btnBrowse.Click, AddressOf BrowseSource
        sourceRow.Controls.Add(sourceLabel, 0, 0)
        sourceRow.Controls.Add(txtSource, 1, 0)
        sourceRow.Controls.Add(btnBrowse, 2, 0)
        headerLayout.Controls.Add(sourceRow, 0, 1)

        ' Column 7 is a percent-width spacer that is left empty, so btnAdvanced in column 8 stays
        ' pinned to the right edge however wide the form is.
        Dim filterRow As New TableLayoutPanel With {.Dock = DockStyle.Fill, .ColumnCount = 9, .Margin = New Padding(0)}
        filterRow.ColumnStyles.Add(New ColumnStyle(SizeType.Absolute, 95.0F))
        filterRow.ColumnStyles.Add(New ColumnStyle(SizeType.Absolute, 220.0F))
        filterRow.ColumnStyles.Add(New ColumnStyle(SizeType.Absolute, 50.0F))
        filterRow.ColumnStyles.Add(New ColumnStyle(SizeType.Absolute, 120.0F))
        filterRow.ColumnStyles.Add(New ColumnStyle(SizeType.Absolute, 35.0F))
        filterRow.ColumnStyles.Add(New ColumnStyle(SizeType.Absolute, 120.0F))
        filterRow.ColumnStyles.Add(New ColumnStyle(SizeType.Absolute, 135.0F))
        filterRow.ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 100.0F))
        filterRow.ColumnStyles.Add(New ColumnStyle(SizeType.Absolute, 170.0F))
        Dim typeLabel As New Label With {.Text = "Data Type", .AutoSize = True, .Anchor = AnchorStyles.Left}
        cboDataType.DropDownStyle = ComboBoxStyle.DropDownList
        ' The item order must match the index mapping in SelectedDataType; inserting or reordering
        ' items here changes which data type is recovered.
        cboDataType.Items.AddRange(New Object() {
            "1. Party Master", "2. Product Master", "3. Purchase", "4. Transfer In", "5. Sale", "6. Transfer Out"})
        ' The index is set before the handler is attached, so DataTypeChanged does not run during
        ' setup. UpdateDataTypeUi is called explicitly at the end of this method instead.
        cboDataType.SelectedIndex = 0
        cboDataType.Dock = DockStyle.Fill
        cboDataType.Margin = New Padding(0, 4, 8, 4)
        AddHandler cboDataType.SelectedIndexChanged, AddressOf DataTypeChanged
        Dim fromLabel As New Label With {.Text = "From", .AutoSize = True, .Anchor = AnchorStyles.Left}
        dtFrom.Format = DateTimePickerFormat.Custom
        dtFrom.CustomFormat = "dd/MM/yyyy"
        dtFrom.Dock = DockStyle.Fill
        dtFrom.Margin = New Padding(0, 4, 8, 4)
        AddHandler dtFrom.ValueChanged, AddressOf PreviewInputChanged
        Dim toLabel As New Label With {.Text = "To", .AutoSize = True, .Anchor = AnchorStyles.Left}
        dtTo.Format = DateTimePickerFormat.Custom
        dtTo.CustomFormat = "dd/MM/yyyy"
        dtTo.Dock = DockStyle.Fill
        dtTo.Margin = New Padding(0, 4, 8, 4)
        AddHandler dtTo.ValueChanged, AddressOf PreviewInputChanged
        btnPreview.Text = "Load Preview"
        btnPreview.Dock = DockStyle.Fill
        btnPreview.Margin = New Padding(0, 3, 8, 3)
        btnPreview.BackColor = Color.FromArgb(18, 121, 202)
        btnPreview.ForeColor = Color.White
        btnPreview.FlatStyle = FlatStyle.Flat
        AddHandler btnPreview.Click, AddressOf LoadPreview
        btnAdvanced.Text = "Open Recovery Options"
        btnAdvanced.Dock = DockStyle.Fill
        btnAdvanced.Margin = New Padding(0, 3, 0, 3)
        btnAdvanced.FlatStyle = FlatStyle.Flat
        btnAdvanced.ForeColor = Color.FromArgb(139, 69, 19)
        btnAdvanced.BackColor = Color.FromArgb(255, 239, 204)
        AddHandler btnAdvanced.Click, AddressOf ToggleAdvancedMode
        filterRow.Controls.Add(typeLabel, 0, 0)
        filterRow.Controls.Add(cboDataType, 1, 0)
        filterRow.Controls.Add(fromLabel, 2, 0)
        filterRow.Controls.Add(dtFrom, 3, 0)
        filterRow.Controls.Add(toLabel, 4, 0)
        filterRow.Controls.Add(dtTo, 5, 0)
        filterRow.Controls.Add(btnPreview, 6, 0)
        filterRow.Controls.Add(btnAdvanced, 8, 0)
        headerLayout.Controls.Add(filterRow, 0, 2)

        ' Shows which database will be changed, so the user can check the target before opening
        ' the recovery options.
        lblCurrent.Text = "Current: " & _service.CurrentDatabasePath
        lblCurrent.AutoEllipsis = True
        lblCurrent.Dock = DockStyle.Fill
        lblCurrent.TextAlign = ContentAlignment.MiddleLeft
        lblCurrent.Margin = New Padding(0)
        headerLayout.Controls.Add(lblCurrent, 0, 3)
        lblSummary.Text = "Select a source and date range, then load the preview."
        lblSummary.AutoEllipsis = True
        lblSummary.Dock = DockStyle.Fill
        lblSummary.TextAlign = ContentAlignment.MiddleLeft
        lblSummary.Margin = New Padding(0)
        headerLayout.Controls.Add(lblSummary, 0, 4)
        headerPanel.Controls.Add(headerLayout)

        ConfigureGrid(gridPreview)
        gridPreview.Dock = DockStyle.Fill
        gridPreview.SelectionMode = DataGridViewSelectionMode.FullRowSelect
        gridPreview.MultiSelect = False
        AddHandler gridPreview.SelectionChanged, AddressOf PreviewSelectionChanged
        AddHandler gridPreview.CellValueChanged, AddressOf PreviewCellValueChanged
        ' A checkbox cell only raises CellValueChanged after its edit is committed. Committing on
        ' the dirty-state change makes each click validate immediately, rather than when focus
        ' leaves the cell.
        AddHandler gridPreview.CurrentCellDirtyStateChanged, AddressOf CommitPreviewCheckBox
        AddHandler gridPreview.DataBindingComplete, AddressOf PreviewDataBindingComplete

        ConfigureGrid(gridSourceDetails)
        ConfigureGrid(gridCurrentDetails)
        gridSourceDetails.Dock = DockStyle.Fill
        gridCurrentDetails.Dock = DockStyle.Fill
        ' The detail grids are for comparison only; nothing edited there reaches the service.
        gridSourceDetails.ReadOnly = True
        gridCurrentDetails.ReadOnly = True

        grpSourceDetails.Text = "SOURCE BACKUP DETAILS - select a Purchase above"
        grpSourceDetails.Dock = DockStyle.Fill
        grpSourceDetails.Font = New Font("Segoe UI", 9.0F, FontStyle.Bold)
        grpSourceDetails.ForeColor = Color.FromArgb(17, 91, 150)
        grpSourceDetails.Padding = New Padding(6)
        grpSourceDetails.Controls.Add(gridSourceDetails)

        grpCurrentDetails.Text = "CURRENT DATABASE DETAILS - select a Purchase above"
        grpCurrentDetails.Dock = DockStyle.Fill
        grpCurrentDetails.Font = New Font("Segoe UI", 9.0F, FontStyle.Bold)
        grpCurrentDetails.ForeColor = Color.FromArgb(128, 64, 0)
        grpCurrentDetails.Padding = New Padding(6)
        grpCurrentDetails.Controls.Add(gridCurrentDetails)

        lblDecisionDetail.Text = "Select a Purchase row to see the recovery decision and safety reason."
        lblDecisionDetail.Dock = DockStyle.Top
        lblDecisionDetail.Height = 52
        lblDecisionDetail.Padding = New Padding(8, 5, 8, 5)
        lblDecisionDetail.BackColor = Color.AliceBlue
        lblDecisionDetail.ForeColor = Color.FromArgb(35, 35, 35)
        lblDecisionDetail.BorderStyle = BorderStyle.FixedSingle

        Dim detailGrid As New TableLayoutPanel With {.Dock = DockStyle.Fill, .ColumnCount = 2, .RowCount = 1, .Padding = New Padding(0, 4, 0, 0)}
        detailGrid.ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 50.0F))
        detailGrid.ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 50.0F))
        detailGrid.RowStyles.Add(New RowStyle(SizeType.Percent, 100.0F))
        grpSourceDetails.Margin = New Padding(0, 0, 4, 0)
        grpCurrentDetails.Margin = New Padding(4, 0, 0, 0)
        detailGrid.Controls.Add(grpSourceDetails, 0, 0)
        detailGrid.Controls.Add(grpCurrentDetails, 1, 0)
        Dim detailPanel As New Panel With {.Dock = DockStyle.Fill, .BackColor = Color.White}
        detailPanel.Controls.Add(detailGrid)
        ' Docking works in reverse z-order, so the last-added label claims the top strip first and
        ' detailGrid fills the rest below it.
        detailPanel.Controls.Add(lblDecisionDetail)

        ' Preview rows go in the upper pane and the selected row's source and current details in
        ' the lower pane.
        Dim split As New SplitContainer With {.Dock = DockStyle.Fill, .Orientation = Orientation.Horizontal, .SplitterDistance = 285}
        split.Panel1.Controls.Add(gridPreview)
        split.Panel2.Controls.Add(detailPanel)
        InitializeAdvancedPanel()
        statusLabel.Text = "Preview only - no data changed."
        statusLabel.Spring = True
        statusLabel.TextAlign = ContentAlignment.MiddleLeft
        statusStrip.Items.Add(statusLabel)
        ' An outer scrolling panel holds a surface that never shrinks below 1100x760. Small
        ' screens get scrollbars instead of squeezed grids.
        Dim windowScroll = New Panel With {
            .Dock = DockStyle.Fill,
            .AutoScroll = True,
            .BackColor = Color.White
        }
        Dim windowSurface = New Panel With {.Location = New Point(0, 0), .Size = New Size(1100, 760), .BackColor = Color.White}
        AddHandler windowScroll.ClientSizeChanged, Sub()
            ' The surface grows with the window but leaves room for the scrollbars. E.g. with a
            ' 1240x780 client area and 17 px bars, it becomes 1223x763; any client size below the
            ' minimum keeps 1100x760.
            Dim width = Math.Max(1100, windowScroll.ClientSize.Width - SystemInformation.VerticalScrollBarWidth)
            Dim height = Math.Max(760, windowScroll.ClientSize.Height - SystemInformation.HorizontalScrollBarHeight)
            windowSurface.Size = New Size(width, height)
        End Sub
        ' The add order matters for docking: headerPanel, added last, takes the top; statusStrip
        ' takes the bottom; advancedPanel sits above it; split fills what remains.
        windowSurface.Controls.Add(split)
        windowSurface.Controls.Add(advancedPanel)
        windowSurface.Controls.Add(statusStrip)
        windowSurface.Controls.Add(headerPanel)
        windowScroll.Controls.Add(windowSurface)
        Controls.Add(windowScroll)
        Dim today As Date = Date.Today
        ' The default From date is 1 April of the current April-to-March year. In months 4 to 12
        ' that is this year; in months 1 to 3 it is the previous year. These assignments raise
        ' PreviewInputChanged, which returns at once because no preview exists yet.
        dtFrom.Value = If(today.Month >= 4, New Date(today.Year, 4, 1), New Date(today.Year - 1, 4, 1))
        dtTo.Value = today
        ' Pressing Enter anywhere on the form loads the preview.
        AcceptButton = btnPreview
        ' Syncs the title, the date enablement and the mode list with the default data type.
        UpdateDataTypeUi()
    End Sub

    ''' <summary>
    ''' Builds the recovery controls. The panel stays hidden until ToggleAdvancedMode is confirmed,
    ''' and Proceed is unusable while it is hidden.
    ''' </summary>
    Private Sub InitializeAdvancedPanel()
        advancedPanel.Dock = DockStyle.Bottom
        advancedPanel.Height = 208
        advancedPanel.BackColor = Color.FromArgb(255, 247, 230)
        advancedPanel.Visible = False

        Dim warningTitle As New Label With {.Text = "ADVANCED RECOVERY - review the selection, then Proceed",
            .Font = New Font("Segoe UI", 10.0F, FontStyle.Bold), .ForeColor = Color.DarkRed,
            .Dock = DockStyle.Fill, .TextAlign = ContentAlignment.MiddleLeft}
        Dim modeLabel As New Label With {.Text = "Recovery action", .AutoSize = True, .Anchor = AnchorStyles.Left}
        cboMode.DropDownStyle = ComboBoxStyle.DropDownList
        ' These two items are replaced by UpdateDataTypeUi. Only their positions matter:
        ' SelectedMode treats index 1 as Replace and anything else as Repair.
        cboMode.Items.Add("Repair Missing/Short Details - no Stock effect")
        cboMode.Items.Add("Replace Current Record - no Stock effect")
        ' Set before the handler is attached, so RecoveryModeChanged is not raised during
        ' construction.
        cboMode.SelectedIndex = 0
        cboMode.Dock = DockStyle.Fill
        cboMode.Margin = New Padding(0, 4, 8, 4)
        AddHandler cboMode.SelectedIndexChanged, AddressOf RecoveryModeChanged
        btnSelectEligible.Text = "Select All Eligible"
        btnSelectEligible.Dock = DockStyle.Left
        btnSelectEligible.Width = 135
        btnSelectEligible.Margin = New Padding(0, 3, 0, 3)
        AddHandler btnSelectEligible.Click, AddressOf SelectEligibleRows

        chkUsersOut.Text = "I confirm all other PMS users are logged out."
        chkUsersOut.AutoSize = True
        chkUsersOut.Anchor = AnchorStyles.Left
        ' Both confirmation boxes only refresh the Proceed state. ExecuteRecovery checks them
        ' again before doing anything.
        AddHandler chkUsersOut.CheckedChanged, AddressOf ProceedInputsChanged
        chkReviewed.Text = "I reviewed every checked record and understand the current details will be recovered from the selected source."
        chkReviewed.AutoSize = True
        chkReviewed.Anchor = AnchorStyles.Left
        AddHandler chkReviewed.CheckedChanged, AddressOf ProceedInputsChanged

        lblAdvancedWarning.Text = "Step 1 creates and verifies a full current-database copy named *_BeforeSelectiveRecovery_<date-time>.accdb. Only then does one rollback transaction start. Stock SHA-256 must remain unchanged."
        lblAdvancedWarning.Dock = DockStyle.Fill
        lblAdvancedWarning.TextAlign = ContentAlignment.MiddleLeft
        lblAdvancedWarning.ForeColor = Color.FromArgb(120, 60, 0)
        ' "&&" shows a single ampersand, because a lone "&" would be read as a keyboard-mnemonic
        ' marker.
        btnExecute.Text = "PROCEED" & Environment.NewLine & "Backup Current && Recover Selected"
        btnExecute.Dock = DockStyle.Fill
        btnExecute.Margin = New Padding(6, 4, 0, 4)
        btnExecute.Font = New Font("Segoe UI", 10.0F, FontStyle.Bold)
        btnExecute.BackColor = Color.Firebrick
        btnExecute.ForeColor = Color.White
        btnExecute.FlatStyle = FlatStyle.Flat
        AddHandler btnExecute.Click, AddressOf ExecuteRecovery
        lblProceedRequirements.Text = "Load a preview, select eligible rows, and confirm all other users are logged out."
        lblProceedRequirements.Dock = DockStyle.Fill
        lblProceedRequirements.TextAlign = ContentAlignment.TopCenter
        lblProceedRequirements.ForeColor = Color.DimGray

        Dim actionArea As New TableLayoutPanel With {.Dock = DockStyle.Fill, .ColumnCount = 1, .RowCount = 2, .Margin = New Padding(0)}
        actionArea.RowStyles.Add(New RowStyle(SizeType.Absolute, 82.0F))
        actionArea.RowStyles.Add(New RowStyle(SizeType.Percent, 100.0F))
        actionArea.Controls.Add(btnExecute, 0, 0)
        actionArea.Controls.Add(lblProceedRequirements, 0, 1)
        ' Four columns. The last one holds the Proceed button and its hint in actionArea, which
        ' spans all five rows, so the warning texts never overlap the button.
        Dim advancedLayout As New TableLayoutPanel With {.Dock = DockStyle.Fill, .ColumnCount = 4, .RowCount = 5, .Padding = New Padding(10, 6, 10, 6)}
        advancedLayout.ColumnStyles.Add(New ColumnStyle(SizeType.Absolute, 110.0F))
        advancedLayout.ColumnStyles.Add(New ColumnStyle(SizeType.Absolute, 390.0F))
        advancedLayout.ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 100.0F))
        advancedLayout.ColumnStyles.Add(New ColumnStyle(SizeType.Absolute, 285.0F))
        advancedLayout.RowStyles.Add(New RowStyle(SizeType.Absolute, 30.0F))
        advancedLayout.RowStyles.Add(New RowStyle(SizeType.Absolute, 38.0F))
        advancedLayout.RowStyles.Add(New RowStyle(SizeType.Absolute, 32.0F))
        advancedLayout.RowStyles.Add(New RowStyle(SizeType.Absolute, 32.0F))
        advancedLayout.RowStyles.Add(New RowStyle(SizeType.Percent, 100.0F))
        advancedLayout.Controls.Add(warningTitle, 0, 0)
        advancedLayout.SetColumnSpan(warningTitle, 3)
        advancedLayout.Controls.Add(modeLabel, 0, 1)
        advancedLayout.Controls.Add(cboMode, 1, 1)
        advancedLayout.Controls.Add(btnSelectEligible, 2, 1)
        advancedLayout.Controls.Add(chkUsersOut, 0, 2)
        advancedLayout.SetColumnSpan(chkUsersOut, 3)
        advancedLayout.Controls.Add(chkReviewed, 0, 3)
        advancedLayout.SetColumnSpan(chkReviewed, 3)
        advancedLayout.Controls.Add(lblAdvancedWarning, 0, 4)
        advancedLayout.SetColumnSpan(lblAdvancedWarning, 3)
        advancedLayout.Controls.Add(actionArea, 3, 0)
        advancedLayout.SetRowSpan(actionArea, 5)
        advancedPanel.Controls.Add(advancedLayout)
        ' Runs while _preview is still Nothing, so Proceed starts disabled with the "Load a
        ' preview" hint.
        UpdateProceedState()
    End Sub

    ''' <summary>
    ''' Common setup for all three grids: no user-added or user-deleted rows, movable columns, and
    ''' column widths fitted to the visible cells.
    ''' </summary>
    Private Shared Sub ConfigureGrid(grid As DataGridView)
        grid.AllowUserToAddRows = False
        grid.AllowUserToDeleteRows = False
        grid.AllowUserToOrderColumns = True
        grid.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.DisplayedCells
        grid.BackgroundColor = Color.White
        grid.BorderStyle = BorderStyle.Fixed3D
        grid.RowHeadersVisible = False
        grid.ClipboardCopyMode = DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText
        ' Formatting or conversion errors in bound cells are swallowed, so an odd value in a
        ' source database cannot raise the grid's default error dialog.
        AddHandler grid.DataError, Sub(sender, args) args.ThrowException = False
    End Sub

    ''' <summary>
    ''' Lets the user pick an .accdb directly or a ZIP. A ZIP is replaced by the path of an
    ''' extracted .accdb before it reaches txtSource.
    ''' </summary>
    Private Sub BrowseSource(sender As Object, e As EventArgs)
        Using picker As New OpenFileDialog()
            picker.Title = "Select source PMS database or backup ZIP"
            picker.Filter = "PMS source (*.accdb;*.zip)|*.accdb;*.zip|Access Database (*.accdb)|*.accdb|ZIP Backup (*.zip)|*.zip|All files (*.*)|*.*"
            picker.CheckFileExists = True
            ' A network backup folder is preferred as the start location when it can be reached;
            ' otherwise WArea is used if it exists, and otherwise the dialog keeps its own
            ' default.
            Dim backupFolder = "\\fileserver.example\Common\ProjectResources\LanMessageFile1\FromWebsite"
            If Directory.Exists(backupFolder) Then
                picker.InitialDirectory = backupFolder
            ElseIf Directory.Exists(WArea) Then
                picker.InitialDirectory = WArea
            End If
            If picker.ShowDialog(Me) <> DialogResult.OK Then Return

            Dim selectedPath = picker.FileName
            If String.Equals(Path.GetExtension(selectedPath), ".zip", StringComparison.OrdinalIgnoreCase) Then
                Try
                    ' Extraction can take a while for large archives, so the form is marked busy
                    ' and the status line is updated first.
                    SetBusy(True, "Reading ACCDB files from the selected ZIP...")
                    selectedPath = SelectAccdbFromZip(selectedPath)
                Catch ex As Exception
                    MessageBox.Show(Me, ex.Message, "Could not read backup ZIP", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    ' On any failure the path is cleared, so the check below returns and the
                    ' previously chosen source stays in place.
                    selectedPath = String.Empty
                Finally
                    SetBusy(False, "Preview only - no data changed.")
                End Try
            End If
            ' An empty path also arrives when the user cancels the inner ZIP entry picker.
            If selectedPath.Length = 0 Then Return
            ' The preview is cleared before the text changes. PreviewInputChanged then sees
            ' Nothing and does not post its own status message over the one set here.
            _preview = Nothing
            ClearPreview()
            txtSource.Text = selectedPath
            UpdateStatus("Source selected. Set the date range and click Load Preview.")
        End Using
    End Sub

    ''' <summary>
    ''' Lists the .accdb entries in the archive, preselects a likely main database, and asks the
    ''' user to choose only when there is more than one. The chosen entry is copied into a fresh
    ''' temp folder and its path is returned; an empty string means the user cancelled.
    ''' </summary>
    Private Function SelectAccdbFromZip(zipPath As String) As String
        Using archive = ZipFile.OpenRead(zipPath)
            ' Empty entries are skipped, and the rest are sorted by full path ignoring case, so
            ' the list order is stable.
            Dim accdbEntries = archive.Entries _
                .Where(Function(entry) entry.Length > 0 AndAlso
                    String.Equals(Path.GetExtension(entry.FullName), ".accdb", StringComparison.OrdinalIgnoreCase)) _
                .OrderBy(Function(entry) entry.FullName, StringComparer.OrdinalIgnoreCase).ToList()
            If accdbEntries.Count = 0 Then
                Throw New InvalidOperationException("The selected ZIP does not contain an ACCDB database.")
            End If

            Dim selectedIndex = 0
            ' Picks the first entry, in sorted order, whose file name starts with the expected
            ' prefix, does not contain "deleted" and does not start with "st_". If none matches,
            ' the first entry stays preselected.
            Dim likelyMain = accdbEntries.FirstOrDefault(Function(entry)
                Dim fileName As String = Path.GetFileName(entry.FullName)
                Return fileName.StartsWith("pms", StringComparison.OrdinalIgnoreCase) AndAlso
                    fileName.IndexOf("deleted", StringComparison.OrdinalIgnoreCase) < 0 AndAlso
                    Not fileName.StartsWith("st_", StringComparison.OrdinalIgnoreCase)
            End Function)
            If likelyMain IsNot Nothing Then selectedIndex = accdbEntries.IndexOf(likelyMain)

            ' With exactly one candidate no dialog is shown and that entry is used directly.
            If accdbEntries.Count > 1 Then
                Using picker As New Form()
                    picker.Text = "Select database inside backup ZIP"
                    picker.StartPosition = FormStartPosition.CenterParent
                    picker.Size = New Size(720, 360)
                    picker.MinimumSize = New Size(600, 300)
                    picker.Font = Font
                    Dim info As New Label With {.Text = "Select the source company ACCDB to compare. The likely main database is selected automatically.",
                        .Dock = DockStyle.Top, .Height = 38, .Padding = New Padding(10, 10, 10, 0)}
                    Dim choices As New ListBox With {.Dock = DockStyle.Fill, .HorizontalScrollbar = True}
                    For Each entry In accdbEntries
                        ' Shows the uncompressed size in megabytes with one decimal; e.g.
                        ' 52,428,800 bytes is shown as "50.0 MB".
                        choices.Items.Add(entry.FullName & "    (" & (entry.Length / 1024.0 / 1024.0).ToString("N1") & " MB)")
                    Next
                    choices.SelectedIndex = selectedIndex
                    Dim buttonRow As New FlowLayoutPanel With {.Dock = DockStyle.Bottom, .Height = 48,
                        .FlowDirection = FlowDirection.RightToLeft, .Padding = New Padding(8)}
                    Dim useButton As New Button With {.Text = "Use Selected ACCDB", .Width = 155, .DialogResult = DialogResult.OK}
                    Dim cancelButton As New Button With {.Text = "Cancel", .Width = 90, .DialogResult = DialogResult.Cancel}
                    buttonRow.Controls.Add(useButton)
                    buttonRow.Controls.Add(cancelButton)
                    picker.Controls.Add(choices)
                    picker.Controls.Add(buttonRow)
                    picker.Controls.Add(info)
                    picker.AcceptButton = useButton
                    picker.CancelButton = cancelButton
                    ' Cancel, or a list with nothing selected, returns an empty string rather than
                    ' throwing, so BrowseSource simply keeps the earlier source.
                    If picker.ShowDialog(Me) <> DialogResult.OK OrElse choices.SelectedIndex < 0 Then Return String.Empty
                    selectedIndex = choices.SelectedIndex
                End Using
            End If

            Dim selectedEntry = accdbEntries(selectedIndex)
            Dim extractRoot = Path.Combine(Path.GetTempPath(), "PMSSelectiveRecovery")
            ' A new GUID folder per extraction keeps repeated picks of same-named entries from
            ' colliding. The folder is recorded before the copy starts, so it is cleaned up on
            ' close even if the copy fails.
            Dim extractFolder = Path.Combine(extractRoot, Guid.NewGuid().ToString("N"))
            Directory.CreateDirectory(extractFolder)
            _temporarySourceFolders.Add(extractFolder)
            Dim extractedPath = Path.Combine(extractFolder, Path.GetFileName(selectedEntry.FullName))
            Using entryStream = selectedEntry.Open()
                ' CreateNew throws if the file already exists instead of overwriting it.
                Using fileStream As New FileStream(extractedPath, FileMode.CreateNew, FileAccess.Write, FileShare.None)
                    entryStream.CopyTo(fileStream)
                End Using
            End Using
            ' The extracted file is completely written and closed by now. It does not depend on
            ' the archive staying open.
            Return extractedPath
        End Using
    End Function

    ''' <summary>
    ''' Any change to the source or dates throws away an existing preview, so recovery can only act
    ''' on a preview that matches the visible inputs. Nothing happens while busy or when no preview
    ''' is loaded.
    ''' </summary>
    Private Sub PreviewInputChanged(sender As Object, e As EventArgs)
        If _busy OrElse _preview Is Nothing Then Return
        _preview = Nothing
        ClearPreview()
        UpdateStatus("Source or date range changed. Load a fresh preview before recovery.")
    End Sub

    ''' <summary>
    ''' Unlike PreviewInputChanged, this always resets and relabels the form, because the titles,
    ''' key label and mode list all depend on the data type.
    ''' </summary>
    Private Sub DataTypeChanged(sender As Object, e As EventArgs)
        If _busy Then Return
        _preview = Nothing
        ClearPreview()
        UpdateDataTypeUi()
        UpdateStatus("Data type changed. Load a fresh preview before recovery.")
    End Sub

    ''' <summary>
    ''' Reshapes the form for the selected data type. Master types disable the dates and get a
    ''' single Restore mode; transaction types get Repair, plus Replace when the service supports
    ''' it.
    ''' </summary>
    Private Sub UpdateDataTypeUi()
        Dim dataType = SelectedDataType()
        Dim displayName = SelectiveEntityRecoveryService.DisplayName(dataType)
        Dim master = SelectiveEntityRecoveryService.IsMasterType(dataType)
        lblTitle.Text = "Selective Data Recovery - " & displayName
        dtFrom.Enabled = Not _busy AndAlso Not master
        dtTo.Enabled = Not _busy AndAlso Not master

        ' Rebuilding the items and setting index 0 raises RecoveryModeChanged. That is harmless
        ' here, because DataTypeChanged has already cleared _preview, so no rows are reselected.
        cboMode.BeginUpdate()
        Try
            cboMode.Items.Clear()
            ' Master types get one mode only, so SelectedMode always returns Repair for them, and
            ' ExecuteRecovery asks for the Repair confirmation word.
            If master Then
                cboMode.Items.Add("Restore Missing " & displayName & " Master - no Stock effect")
            Else
                cboMode.Items.Add("Repair Missing/Short " & displayName & " Details - no Stock effect")
                If SelectiveEntityRecoveryService.SupportsFullReplace(dataType) Then
                    cboMode.Items.Add("Replace Current " & displayName & " Record - no Stock effect")
                End If
            End If
            cboMode.SelectedIndex = 0
        Finally
            cboMode.EndUpdate()
        End Try

        chkReviewed.Text = "I reviewed every checked " & displayName & " record and understand exactly what will be recovered from the selected source."
        Dim keyLabel = RecordKeyLabel()
        grpSourceDetails.Text = "SOURCE BACKUP - select a " & displayName & " record above"
        grpCurrentDetails.Text = "CURRENT DATABASE - select a " & displayName & " record above"
        lblDecisionDetail.Text = "Select a " & displayName & " row to see the recovery decision, dependencies and safety reason."
        If master Then
            lblSummary.Text = "Select a source, then load the " & displayName & " master preview. Dates do not apply to master recovery."
        Else
            lblSummary.Text = "Select a source and date range, then load the " & displayName & " preview (key: " & keyLabel & ")."
        End If
        UpdateRecoveryWarning()
        UpdateProceedState()
    End Sub

    Private Sub LoadPreview(sender As Object, e As EventArgs)
        If _busy Then Return
        Try
            SetBusy(True, "Loading read-only preview...")
            ' Dates are truncated to whole days, and UpdateStatus is passed as the progress
            ' callback, so the service can report stages while it runs on the UI thread.
            _preview = _service.BuildPreview(txtSource.Text.Trim(), dtFrom.Value.Date, dtTo.Value.Date, SelectedDataType(), AddressOf UpdateStatus)
            gridPreview.DataSource = _preview.Rows
            ' Formatting must follow binding, because the grid columns exist only after DataSource
            ' is set.
            FormatPreviewGrid()
            ' Only Repair-eligible rows are pre-checked. Under IsEligible those rows are also
            ' eligible for Replace, so the checks stay valid whichever mode is currently chosen.
            AutoSelectSafeRows()
            UpdateSummary()
            ' A warning from the service is shown but does not block the preview; the rows stay
            ' loaded.
            If _preview.WarningText.Length > 0 Then
                MessageBox.Show(Me, _preview.WarningText, "Selective Data Recovery - validation warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
            UpdateStatus("Preview ready. No data has been changed.")
        Catch ex As Exception
            ' A failed build leaves no preview at all, so nothing half-loaded can be executed.
            _preview = Nothing
            ClearPreview()
            MessageBox.Show(Me, ex.Message, "Selective Data Recovery - preview failed", MessageBoxButtons.OK, MessageBoxIcon.Error)
            UpdateStatus("Preview failed. No data was changed.")
        Finally
            ' Re-enables the inputs while keeping whichever message the try or catch block left on
            ' the status line.
            SetBusy(False, statusLabel.Text)
        End Try
    End Sub

    ''' <summary>
    ''' Opening the panel asks first, with No as the default button. Closing needs no confirmation,
    ''' and Proceed is disabled again because UpdateProceedState requires the panel to be visible.
    ''' </summary>
    Private Sub ToggleAdvancedMode(sender As Object, e As EventArgs)
        If _busy Then Return
        If Not advancedPanel.Visible Then
            Dim answer = MessageBox.Show(Me,
                "Recovery Options can change selected " & SelectiveEntityRecoveryService.DisplayName(SelectedDataType()) & " data in the CURRENT company database." & Environment.NewLine & Environment.NewLine &
                "The automatic backup and safety checks cannot be disabled. Continue to Advanced Mode?",
                "Selective Data Recovery - Advanced Mode", MessageBoxButtons.YesNo, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button2)
            If answer <> DialogResult.Yes Then Return
        End If
        advancedPanel.Visible = Not advancedPanel.Visible
        btnAdvanced.Text = If(advancedPanel.Visible, "Close Recovery Options", "Open Recovery Options")
        UpdateProceedState()
    End Sub

    ''' <summary>
    ''' A mode change re-runs automatic selection, so manual checks are overwritten. E.g. switching
    ''' to Replace also checks "Different" rows, and switching back to Repair unchecks them.
    ''' </summary>
    Private Sub RecoveryModeChanged(sender As Object, e As EventArgs)
        If _changingSelection Then Return
        AutoSelectEligibleRows(SelectedMode())
        UpdateRecoveryWarning()
        ColorPreviewRows()
        UpdateProceedState()
    End Sub

    ''' <summary>
    ''' Picks one of three warnings: masters insert only what is missing, Replace rewrites whole
    ''' records, and Repair touches only detail rows where the source has more lines.
    ''' </summary>
    Private Sub UpdateRecoveryWarning()
        Dim dataType = SelectedDataType()
        Dim displayName = SelectiveEntityRecoveryService.DisplayName(dataType)
        If SelectiveEntityRecoveryService.IsMasterType(dataType) Then
            lblAdvancedWarning.Text = "Step 1 creates and verifies *_BeforeSelectiveRecovery_<date-time>.accdb. Only a " & displayName & " master that exists in source and is missing in current can be inserted. Existing masters and Stock are never replaced."
        ElseIf SelectedMode() = SelectivePurchaseRecoveryMode.ReplaceCurrentRecord Then
            lblAdvancedWarning.Text = "Step 1 creates and verifies *_BeforeSelectiveRecovery_<date-time>.accdb. Replace changes Purchase, PurchaseDetail and supported linked rows in one transaction; Stock is never written."
        Else
            lblAdvancedWarning.Text = "Step 1 creates and verifies *_BeforeSelectiveRecovery_<date-time>.accdb. Repair replaces only " & displayName & " detail rows where Source Lines are greater. Header, accounting and Stock remain untouched."
        End If
    End Sub

    ''' <summary>
    ''' Re-applies the eligibility rules for the current mode to every row, discarding any manual
    ''' unchecks.
    ''' </summary>
    Private Sub SelectEligibleRows(sender As Object, e As EventArgs)
        If _preview Is Nothing Then
            MessageBox.Show(Me, "Load a preview first.", Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return
        End If
        AutoSelectEligibleRows(SelectedMode())
        UpdateSummary()
    End Sub

    Private Sub AutoSelectSafeRows()
        AutoSelectEligibleRows(SelectivePurchaseRecoveryMode.RepairMissingDetails)
    End Sub

    ''' <summary>
    ''' Sets every row's check to its eligibility for the given mode. The flag keeps
    ''' PreviewCellValueChanged from re-validating each write, and the summary, colours and Proceed
    ''' state are refreshed once at the end.
    ''' </summary>
    Private Sub AutoSelectEligibleRows(mode As SelectivePurchaseRecoveryMode)
        If _preview Is Nothing Then Return
        _changingSelection = True
        Try
            For Each row As DataRow In _preview.Rows.Rows
                row("Selected") = IsEligible(row, mode)
            Next
        Finally
            _changingSelection = False
        End Try
        UpdateSummary()
        ColorPreviewRows()
        UpdateProceedState()
    End Sub

    ''' <summary>
    ''' Handles user clicks in the Select column. An ineligible row that gets checked is unchecked
    ''' again and the reason is shown. This backs up the read-only cells set in ColorPreviewRows.
    ''' </summary>
    Private Sub PreviewCellValueChanged(sender As Object, e As DataGridViewCellEventArgs)
        If _changingSelection OrElse _preview Is Nothing OrElse e.RowIndex < 0 Then Return
        ' Only the "Selected" column matters; clicks in the read-only display columns are ignored.
        If e.ColumnIndex < 0 OrElse gridPreview.Columns(e.ColumnIndex).Name <> "Selected" Then Return
        Dim view = TryCast(gridPreview.Rows(e.RowIndex).DataBoundItem, DataRowView)
        If view Is Nothing Then Return

        If CBool(view.Row("Selected")) AndAlso Not IsEligible(view.Row, SelectedMode()) Then
            ' The flag suppresses the CellValueChanged event raised by the revert itself, which
            ' would otherwise re-enter this handler.
            _changingSelection = True
            view.Row("Selected") = False
            _changingSelection = False
            MessageBox.Show(Me, EligibilityReason(view.Row, SelectedMode()), "Record cannot be selected", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
        UpdateSummary()
        UpdateProceedState()
    End Sub

    Private Sub CommitPreviewCheckBox(sender As Object, e As EventArgs)
        If gridPreview.IsCurrentCellDirty Then gridPreview.CommitEdit(DataGridViewDataErrorContexts.Commit)
    End Sub

    ''' <summary>
    ''' Shows the decision text for the current row and loads its source and current details, both
    ''' looked up by the row's Sno through the service.
    ''' </summary>
    Private Sub PreviewSelectionChanged(sender As Object, e As EventArgs)
        If _busy OrElse _preview Is Nothing OrElse gridPreview.CurrentRow Is Nothing Then Return
        Dim view = TryCast(gridPreview.CurrentRow.DataBoundItem, DataRowView)
        If view Is Nothing Then Return
        Dim sno = Convert.ToString(view.Row("Sno"))
        Dim keyLabel = RecordKeyLabel()
        Dim displayName = SelectiveEntityRecoveryService.DisplayName(SelectedDataType())
        ShowDecisionDetail(view.Row)
        Try
            ' The detail reads run synchronously, so only the cursor signals progress; the
            ' controls are not disabled.
            Cursor = Cursors.WaitCursor
            Dim sourceDetails = _service.ReadDetails(_preview, True, sno)
            Dim currentDetails = _service.ReadDetails(_preview, False, sno)
            gridSourceDetails.DataSource = sourceDetails
            gridCurrentDetails.DataSource = currentDetails
            ' The group titles state how many rows each side holds, so a short side is obvious;
            ' e.g. with key label "Invoice No" and Sno 125, the title ends "Invoice No 125 (4
            ' row(s))".
            grpSourceDetails.Text = "SOURCE BACKUP " & displayName.ToUpperInvariant() & " - " & keyLabel & " " & sno & " (" & sourceDetails.Rows.Count.ToString() & " row(s))"
            grpCurrentDetails.Text = "CURRENT DATABASE " & displayName.ToUpperInvariant() & " - " & keyLabel & " " & sno & " (" & currentDetails.Rows.Count.ToString() & " row(s))"
            FormatDetailGrid(gridSourceDetails)
            FormatDetailGrid(gridCurrentDetails)
        Catch ex As Exception
            ' A read failure only goes to the status line, so browsing the preview is not
            ' interrupted by a dialog.
            UpdateStatus("Could not load data for " & keyLabel & " " & sno & ": " & ex.Message)
        Finally
            Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' The only path that changes data. The preview, both confirmations, at least one checked row,
    ''' a final Yes and the exact typed word must all be present, in that order, before the
    ''' service's Execute runs.
    ''' </summary>
    Private Sub ExecuteRecovery(sender As Object, e As EventArgs)
        If _busy Then Return
        If _preview Is Nothing Then
            MessageBox.Show(Me, "Load and review a fresh preview first.", Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return
        End If
        If Not chkUsersOut.Checked Then
            MessageBox.Show(Me, "Confirm that all other PMS users are logged out before recovery.", Text, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Return
        End If
        If Not chkReviewed.Checked Then
            MessageBox.Show(Me, "Confirm that you reviewed every checked record and understand the recovery decision shown for it.", Text, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Return
        End If
        ' Commits any pending checkbox edit, so the last click counts when the selected keys are
        ' gathered below.
        gridPreview.EndEdit()
        ' The keys are the Sno values of the checked rows, converted to strings; the service
        ' resolves them against _preview.
        Dim selected = _preview.Rows.Rows.Cast(Of DataRow)().
            Where(Function(row) CBool(row("Selected"))).Select(Function(row) Convert.ToString(row("Sno"))).ToList()
        If selected.Count = 0 Then
            MessageBox.Show(Me, "Select at least one eligible " & SelectiveEntityRecoveryService.DisplayName(SelectedDataType()) & " record.", Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return
        End If
        Dim mode = SelectedMode()
        Dim displayName = SelectiveEntityRecoveryService.DisplayName(SelectedDataType())
        Dim isMasterType = SelectiveEntityRecoveryService.IsMasterType(SelectedDataType())
        ' Repair, which master types always use, requires "RECOVER"; Replace requires "REPLACE".
        Dim confirmationWord = If(mode = SelectivePurchaseRecoveryMode.RepairMissingDetails, "RECOVER", "REPLACE")
        Dim actionText = If(isMasterType, "restore missing " & displayName & " masters", If(mode = SelectivePurchaseRecoveryMode.RepairMissingDetails, "repair missing or short " & displayName & " details", "replace current " & displayName & " records"))
        Dim answer = MessageBox.Show(Me,
            "PMS will " & actionText & " for " & selected.Count.ToString() & " checked record(s)." & Environment.NewLine & Environment.NewLine &
            "STEP 1 - BACKUP CURRENT DATABASE" & Environment.NewLine &
            "A verified copy will be created in:" & Environment.NewLine & Path.Combine(WArea, "RecoveryBackups") & Environment.NewLine &
            "File name: " & Path.GetFileNameWithoutExtension(_service.CurrentDatabasePath) & "_BeforeSelectiveRecovery_<date-time>.accdb" & Environment.NewLine & Environment.NewLine &
            "STEP 2 - RECOVER" & Environment.NewLine & "All checked changes run in one rollback transaction. Stock must have the identical SHA-256 signature before and after." & Environment.NewLine & Environment.NewLine &
            "Continue?",
            "FINAL WARNING - Selective Data Recovery", MessageBoxButtons.YesNo, MessageBoxIcon.Error, MessageBoxDefaultButton.Button2)
        If answer <> DialogResult.Yes Then Return

        Dim typedConfirmation = InputBox("Type " & confirmationWord & " to authorize this operation.", "Selective Data Recovery - typed confirmation")
        ' The typed text is trimmed but compared case-sensitively, so "recover" is rejected.
        ' Cancelling the InputBox gives an empty string, which also fails.
        If Not String.Equals(typedConfirmation.Trim(), confirmationWord, StringComparison.Ordinal) Then
            MessageBox.Show(Me, "Confirmation did not match. No data was changed.", Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return
        End If
        Try
            SetBusy(True, "Starting recovery...")
            ' Execute receives the preview the user reviewed and the chosen mode, and reports
            ' progress through UpdateStatus. Its result supplies the counts and the backup and
            ' audit paths shown below.
            Dim result = _service.Execute(_preview, selected, mode, AddressOf UpdateStatus)
            MessageBox.Show(Me,
                "RECOVERY COMPLETED AND VERIFIED" & Environment.NewLine & Environment.NewLine &
                "What PMS did:" & Environment.NewLine &
                "1. Created and verified the BeforeSelectiveRecovery backup." & Environment.NewLine &
                "2. Recovered " & result.RecoveredRecords.ToString() & " " & displayName & " record(s) and " & result.RecoveredDetailRows.ToString() & " detail row(s)." & Environment.NewLine &
                "3. Committed all selected changes in one transaction." & Environment.NewLine &
                "4. Verified Stock is unchanged." & Environment.NewLine & Environment.NewLine &
                "Backup copy:" & Environment.NewLine & result.BackupPath & Environment.NewLine & Environment.NewLine &
                "Audit log:" & Environment.NewLine & result.AuditPath & Environment.NewLine & Environment.NewLine &
                "The preview will now reload so you can review the current database again.",
                "Selective Data Recovery - success", MessageBoxButtons.OK, MessageBoxIcon.Information)
            ' Clears both confirmations and all checks, so a second run needs fresh confirmation
            ' against the reloaded preview.
            chkUsersOut.Checked = False
            chkReviewed.Checked = False
            ClearSelections()
            ' Busy must be cleared before reloading, because LoadPreview returns at once while
            ' _busy is true.
            SetBusy(False, "Recovery completed. Refreshing preview...")
            LoadPreview(btnPreview, EventArgs.Empty)
        Catch ex As Exception
            ' The message is shown as the service returned it, together with guidance to check the
            ' audit log; the preview is left as it was.
            MessageBox.Show(Me, ex.Message & Environment.NewLine & Environment.NewLine &
                "If a database transaction had started, it was rolled back. Check the recovery audit log before retrying.",
                "Selective Data Recovery - stopped", MessageBoxButtons.OK, MessageBoxIcon.Error)
            UpdateStatus("Recovery stopped. Review the audit log; no unverified transaction was committed.")
        Finally
            ' Runs after both paths. After success it only re-applies the idle state, with the
            ' message the reloaded preview left.
            SetBusy(False, statusLabel.Text)
        End Try
    End Sub

    Private Sub ProceedInputsChanged(sender As Object, e As EventArgs)
        UpdateProceedState()
    End Sub

    ''' <summary>
    ''' Proceed is enabled only when the form is idle, the panel is open, a preview exists, at least
    ''' one row is checked and both boxes are ticked. The hint names the first unmet requirement,
    ''' checked in that order; panel visibility has no hint of its own.
    ''' </summary>
    Private Sub UpdateProceedState()
        Dim selectedCount = 0
        ' Counts the checked rows with a DataTable filter expression on the bound preview table.
        If _preview IsNot Nothing Then selectedCount = _preview.Rows.Select("Selected = True").Length
        Dim canProceed = Not _busy AndAlso advancedPanel.Visible AndAlso _preview IsNot Nothing AndAlso
            selectedCount > 0 AndAlso chkUsersOut.Checked AndAlso chkReviewed.Checked
        btnExecute.Enabled = canProceed
        If _busy Then
            lblProceedRequirements.Text = "Please wait for the current operation to finish."
        ElseIf _preview Is Nothing Then
            lblProceedRequirements.Text = "Load a preview before proceeding."
        ElseIf selectedCount = 0 Then
            lblProceedRequirements.Text = "Check at least one eligible record in the Select column."
        ElseIf Not chkUsersOut.Checked Then
            lblProceedRequirements.Text = selectedCount.ToString() & " record(s) checked. Confirm that all other PMS users are logged out."
        ElseIf Not chkReviewed.Checked Then
            lblProceedRequirements.Text = "Confirm that you reviewed the checked records and understand the recovery decision."
        Else
            lblProceedRequirements.Text = "Ready: " & selectedCount.ToString() & " record(s). Proceed creates and verifies the backup first."
        End If
    End Sub

    Private Sub ShowDecisionDetail(row As DataRow)
        Dim sno = Convert.ToString(row("Sno"))
        Dim status = Convert.ToString(row("Status"))
        Dim action = Convert.ToString(row("Action"))
        ' Uses the preview's own Reason text when that column exists, and otherwise falls back to
        ' the local eligibility explanation for the current mode.
        Dim reason = If(row.Table.Columns.Contains("Reason"), Convert.ToString(row("Reason")), EligibilityReason(row, SelectedMode()))
        Dim dependency = If(row.Table.Columns.Contains("Dependency"), Convert.ToString(row("Dependency")), String.Empty)
        lblDecisionDetail.Text = RecordKeyLabel() & " " & sno & "  |  " & status & "  |  " & action & Environment.NewLine &
            reason & If(dependency.Length > 0, Environment.NewLine & "DEPENDENCY: " & dependency, String.Empty)
        ' Red marks records missing or deleted, yellow those the source cannot safely repair or
        ' that differ, and green those that can be filled in. Any other status uses the neutral
        ' default.
        Select Case status
            Case "Missing In Current", "Intentionally Deleted"
                lblDecisionDetail.BackColor = Color.MistyRose
                lblDecisionDetail.ForeColor = Color.DarkRed
            Case "Source Has Fewer Details", "Different"
                lblDecisionDetail.BackColor = Color.LemonChiffon
                lblDecisionDetail.ForeColor = Color.FromArgb(90, 60, 0)
            Case "Missing Details", "Current Has Fewer Details", "Missing Master"
                lblDecisionDetail.BackColor = Color.Honeydew
                lblDecisionDetail.ForeColor = Color.FromArgb(0, 90, 30)
            Case Else
                lblDecisionDetail.BackColor = Color.AliceBlue
                lblDecisionDetail.ForeColor = Color.FromArgb(35, 35, 35)
        End Select
    End Sub


    ''' <summary>
    ''' Only index 1 means Replace. Index 0 and -1 (no selection) both mean Repair, so master types,
    ''' with one item, always run in Repair mode.
    ''' </summary>
    Private Function SelectedMode() As SelectivePurchaseRecoveryMode
        Return If(cboMode.SelectedIndex = 1, SelectivePurchaseRecoveryMode.ReplaceCurrentRecord, SelectivePurchaseRecoveryMode.RepairMissingDetails)
    End Function

    ''' <summary>
    ''' Maps combo positions to data types in the same order as the items added in
    ''' InitializeRecoveryForm. Any unexpected index, including -1, falls through to TransferOut.
    ''' </summary>
    Private Function SelectedDataType() As SelectiveRecoveryDataType
        Select Case cboDataType.SelectedIndex
            Case 0 : Return SelectiveRecoveryDataType.Party
            Case 1 : Return SelectiveRecoveryDataType.Product
            Case 2 : Return SelectiveRecoveryDataType.Purchase
            Case 3 : Return SelectiveRecoveryDataType.TransferIn
            Case 4 : Return SelectiveRecoveryDataType.Sale
            Case Else : Return SelectiveRecoveryDataType.TransferOut
        End Select
    End Function

    ''' <summary>
    ''' Label for the key column shown in titles and messages. Purchase and Transfer In fall through
    ''' to "SNO".
    ''' </summary>
    Private Function RecordKeyLabel() As String
        Select Case SelectedDataType()
            Case SelectiveRecoveryDataType.Sale, SelectiveRecoveryDataType.TransferOut
                Return "Invoice No"
            Case SelectiveRecoveryDataType.Product
                Return "Product ID"
            Case SelectiveRecoveryDataType.Party
                Return "Party Code"
            Case Else
                Return "SNO"
        End Select
    End Function

    ''' <summary>
    ''' Blocking checks come first: a delete audit or a missing dependency rejects the row in any
    ''' mode. E.g. a "Different" row with a current header passes Replace but fails Repair; a master
    ''' row passes only as "Missing Master" with no current header.
    ''' </summary>
    Private Function IsEligible(row As DataRow, mode As SelectivePurchaseRecoveryMode) As Boolean
        If CBool(row("HasDeleteAudit")) Then Return False
        If row.Table.Columns.Contains("HasMissingDependency") AndAlso CBool(row("HasMissingDependency")) Then Return False
        Dim status = Convert.ToString(row("Status"))
        If SelectiveEntityRecoveryService.IsMasterType(SelectedDataType()) Then
            Return status = "Missing Master" AndAlso Not CBool(row("HasCurrentHeader"))
        End If
        ' For transaction types a missing current header always disqualifies the row, because only
        ' its details would be rebuilt.
        If Not CBool(row("HasCurrentHeader")) Then Return False
        If status = "Source Has Fewer Details" OrElse status = "Not In Source" Then Return False
        If mode = SelectivePurchaseRecoveryMode.RepairMissingDetails Then
            Return status = "Missing Details" OrElse status = "Current Has Fewer Details"
        End If
        Return status = "Missing Details" OrElse status = "Current Has Fewer Details" OrElse status = "Different"
    End Function

    ''' <summary>
    ''' Gives the explanation matching the first rule in IsEligible that the row fails. The two
    ''' functions check in the same order, so a change to one needs the same change in the other.
    ''' </summary>
    Private Function EligibilityReason(row As DataRow, mode As SelectivePurchaseRecoveryMode) As String
        If CBool(row("HasDeleteAudit")) Then
            Return "This record has an intentional deletion audit. Recovery is blocked by default."
        End If
        If row.Table.Columns.Contains("HasMissingDependency") AndAlso CBool(row("HasMissingDependency")) Then
            Return "Recovery is blocked because a referenced master is missing. See the Dependency and Why / Safety rule columns."
        End If
        If SelectiveEntityRecoveryService.IsMasterType(SelectedDataType()) Then
            Return If(Convert.ToString(row("Status")) = "Missing Master",
                "This missing master can be restored only when every referenced master exists in current.",
                "Only masters that exist in source and are missing in current can be restored. Existing masters are protected.")
        End If
        If Not CBool(row("HasCurrentHeader")) Then
            Return "The current " & SelectiveEntityRecoveryService.DisplayName(SelectedDataType()) & " header is missing. Detail-only recovery cannot safely recreate the full transaction."
        End If
        If Convert.ToString(row("Status")) = "Not In Source" Then
            Return "The selected source has no matching " & SelectiveEntityRecoveryService.DisplayName(SelectedDataType()) & " record, so there is nothing to recover for this key."
        End If
        If Convert.ToString(row("Status")) = "Source Has Fewer Details" Then
            Return "Ignored for safety: the source/backup has fewer detail rows than the current database."
        End If
        If mode = SelectivePurchaseRecoveryMode.RepairMissingDetails Then
            Return "Repair Missing/Short Details accepts only records where Source Lines are greater than Current Lines."
        End If
        Return "Replace Current Record accepts only records whose source/current details differ."
    End Function

    ''' <summary>
    ''' Everything is read-only except the Select column, which is frozen at the left with fixed
    ''' width. The flag columns are hidden because they drive eligibility and colours, not display.
    ''' </summary>
    Private Sub FormatPreviewGrid()
        For Each col As DataGridViewColumn In gridPreview.Columns
            col.ReadOnly = True
        Next

        If gridPreview.Columns.Contains("Selected") Then
            gridPreview.Columns("Selected").HeaderText = "Select"
            gridPreview.Columns("Selected").Visible = True
            gridPreview.Columns("Selected").Frozen = True
            gridPreview.Columns("Selected").ReadOnly = False
            gridPreview.Columns("Selected").AutoSizeMode = DataGridViewAutoSizeColumnMode.None
            gridPreview.Columns("Selected").Width = 55
        End If
        ' These hidden flags are still read from the bound rows by IsEligible and
        ' ColorPreviewRows.
        For Each columnName In {"HasCurrentHeader", "HasDeleteAudit", "HasMissingDependency"}
            If gridPreview.Columns.Contains(columnName) Then gridPreview.Columns(columnName).Visible = False
        Next
        If gridPreview.Columns.Contains("Status") Then gridPreview.Columns("Status").Frozen = True
        If gridPreview.Columns.Contains("Sno") Then
            gridPreview.Columns("Sno").Frozen = True
        End If
        If gridPreview.Columns.Contains("Action") Then
            gridPreview.Columns("Action").HeaderText = "Decision"
        End If
        If gridPreview.Columns.Contains("Reason") Then
            gridPreview.Columns("Reason").HeaderText = "Why / Safety rule"
            gridPreview.Columns("Reason").AutoSizeMode = DataGridViewAutoSizeColumnMode.None
            gridPreview.Columns("Reason").Width = 420
        End If
        If gridPreview.Columns.Contains("Dependency") Then
            gridPreview.Columns("Dependency").HeaderText = "Dependency check / block reason"
            gridPreview.Columns("Dependency").AutoSizeMode = DataGridViewAutoSizeColumnMode.None
            gridPreview.Columns("Dependency").Width = 380
        End If
        ' Each column is formatted only if present, since the preview table's columns can vary by
        ' data type.
        For Each dateName In {"EntryDate", "InvoiceDate"}
            If gridPreview.Columns.Contains(dateName) Then gridPreview.Columns(dateName).DefaultCellStyle.Format = "dd/MM/yyyy"
        Next
        For Each amountName In {"SourceAmount", "CurrentAmount"}
            If gridPreview.Columns.Contains(amountName) Then gridPreview.Columns(amountName).DefaultCellStyle.Format = "N2"
        Next
        ColorPreviewRows()
    End Sub

    ''' <summary>
    ''' Rebinding resets per-cell styles and read-only flags, so colours and eligibility locks are
    ''' applied again after every binding pass.
    ''' </summary>
    Private Sub PreviewDataBindingComplete(sender As Object, e As DataGridViewBindingCompleteEventArgs)
        ColorPreviewRows()
    End Sub

    ''' <summary>
    ''' For each bound row: locks and greys the Select cell when the row is ineligible in the
    ''' current mode, copies long texts into tooltips, then colours the row. A missing dependency
    ''' overrides the status colour.
    ''' </summary>
    Private Sub ColorPreviewRows()
        For Each gridRow As DataGridViewRow In gridPreview.Rows
            Dim view = TryCast(gridRow.DataBoundItem, DataRowView)
            If view Is Nothing Then Continue For
            If gridPreview.Columns.Contains("Selected") Then
                Dim selectionCell As DataGridViewCell = gridRow.Cells("Selected")
                Dim eligible As Boolean = IsEligible(view.Row, SelectedMode())
                ' A read-only checkbox cannot be toggled, which stops most ineligible checks
                ' before PreviewCellValueChanged has to revert them.
                selectionCell.ReadOnly = Not eligible
                selectionCell.ToolTipText = If(eligible, "Check this record for the selected recovery action.", EligibilityReason(view.Row, SelectedMode()))
                selectionCell.Style.BackColor = If(eligible, Color.White, Color.Gainsboro)
            End If
            If gridPreview.Columns.Contains("Reason") Then gridRow.Cells("Reason").ToolTipText = Convert.ToString(view.Row("Reason"))
            If gridPreview.Columns.Contains("Dependency") Then gridRow.Cells("Dependency").ToolTipText = Convert.ToString(view.Row("Dependency"))
            If view.Row.Table.Columns.Contains("HasMissingDependency") AndAlso CBool(view.Row("HasMissingDependency")) Then
                gridRow.DefaultCellStyle.BackColor = Color.MistyRose
                gridRow.DefaultCellStyle.ForeColor = Color.DarkRed
                Continue For
            End If
            ' The status strings here must match those produced by the service. A status not
            ' listed keeps the grid's default colours.
            Select Case Convert.ToString(view.Row("Status"))
                Case "Missing Details", "Current Has Fewer Details", "Source Has Fewer Details"
                    gridRow.DefaultCellStyle.BackColor = Color.MistyRose
                    gridRow.DefaultCellStyle.ForeColor = Color.DarkRed
                Case "Different"
                    gridRow.DefaultCellStyle.BackColor = Color.LemonChiffon
                Case "Missing In Current"
                    gridRow.DefaultCellStyle.BackColor = Color.PeachPuff
                Case "Missing Master"
                    gridRow.DefaultCellStyle.BackColor = Color.Honeydew
                    gridRow.DefaultCellStyle.ForeColor = Color.FromArgb(0, 90, 30)
                Case "Not In Source"
                    gridRow.DefaultCellStyle.BackColor = Color.AliceBlue
                Case "Intentionally Deleted"
                    gridRow.DefaultCellStyle.BackColor = Color.Gainsboro
                    gridRow.DefaultCellStyle.ForeColor = Color.DimGray
                Case "Same"
                    gridRow.DefaultCellStyle.BackColor = Color.Honeydew
            End Select
        Next
    End Sub

    ''' <summary>
    ''' The detail tables are bound without per-column setup, so any Date-typed column gets the same
    ''' day/month/year format as the preview.
    ''' </summary>
    Private Shared Sub FormatDetailGrid(grid As DataGridView)
        For Each col As DataGridViewColumn In grid.Columns
            If col.ValueType Is GetType(Date) Then col.DefaultCellStyle.Format = "dd/MM/yyyy"
        Next
    End Sub

    ''' <summary>
    ''' Counts rows by status with DataTable filters. The literals must match the service's status
    ''' strings exactly, or the count silently reads zero.
    ''' </summary>
    Private Sub UpdateSummary()
        If _preview Is Nothing Then Return
        Dim total As Integer = _preview.Rows.Rows.Count
        Dim missingDetails As Integer = _preview.Rows.Select("Status = 'Missing Details'").Length
        Dim shortCurrent As Integer = _preview.Rows.Select("Status = 'Current Has Fewer Details'").Length
        Dim shortSource As Integer = _preview.Rows.Select("Status = 'Source Has Fewer Details'").Length
        Dim different As Integer = _preview.Rows.Select("Status = 'Different'").Length
        Dim currentMissing As Integer = _preview.Rows.Select("Status = 'Missing In Current'").Length
        Dim notInSource As Integer = _preview.Rows.Select("Status = 'Not In Source'").Length
        Dim deletedDetails As Integer = _preview.Rows.Select("Status = 'Intentionally Deleted'").Length
        Dim missingMaster As Integer = _preview.Rows.Select("Status = 'Missing Master'").Length
        Dim dependencyBlocked As Integer = _preview.Rows.Select("HasMissingDependency = True").Length
        Dim selected As Integer = _preview.Rows.Select("Selected = True").Length
        lblSummary.Text = "Records " & total.ToString() & " | Missing details " & missingDetails.ToString() &
            " | Current short " & shortCurrent.ToString() & " | Missing masters " & missingMaster.ToString() &
            " | Dependency blocked " & dependencyBlocked.ToString() & " | Source short/ignored " & shortSource.ToString() &
            " | Different " & different.ToString() & " | Checked " & selected.ToString() & " | Missing current " & currentMissing.ToString() &
            " | Not in source " & notInSource.ToString() & " | Deleted audit/blocked " & deletedDetails.ToString()
    End Sub

    ''' <summary>
    ''' Unchecks every row under the suppression flag, then refreshes the summary and the Proceed
    ''' state once.
    ''' </summary>
    Private Sub ClearSelections()
        If _preview Is Nothing Then Return
        _changingSelection = True
        Try
            For Each row As DataRow In _preview.Rows.Rows : row("Selected") = False : Next
        Finally
            _changingSelection = False
        End Try
        UpdateSummary()
        UpdateProceedState()
    End Sub

    ''' <summary>
    ''' Unbinds all three grids and resets the labels. Callers set _preview to Nothing first, so
    ''' UpdateProceedState at the end disables Proceed.
    ''' </summary>
    Private Sub ClearPreview()
        gridPreview.DataSource = Nothing
        gridSourceDetails.DataSource = Nothing
        gridCurrentDetails.DataSource = Nothing
        Dim displayName = SelectiveEntityRecoveryService.DisplayName(SelectedDataType())
        grpSourceDetails.Text = "SOURCE BACKUP - select a " & displayName & " record above"
        grpCurrentDetails.Text = "CURRENT DATABASE - select a " & displayName & " record above"
        lblDecisionDetail.Text = "Select a " & displayName & " row to see the recovery decision, dependencies and safety reason."
        lblDecisionDetail.BackColor = Color.AliceBlue
        If SelectiveEntityRecoveryService.IsMasterType(SelectedDataType()) Then
            lblSummary.Text = "Select a source, then load the " & displayName & " master preview. Dates do not apply."
        Else
            lblSummary.Text = "Select a source and date range, then load the " & displayName & " preview."
        End If
        UpdateProceedState()
    End Sub

    ''' <summary>
    ''' Toggles every input together with the busy flag. The date pickers stay disabled for master
    ''' types even when idle, because dates do not apply there.
    ''' </summary>
    Private Sub SetBusy(busy As Boolean, message As String)
        _busy = busy
        Cursor = If(busy, Cursors.WaitCursor, Cursors.Default)
        txtSource.Enabled = Not busy
        dtFrom.Enabled = Not busy AndAlso Not SelectiveEntityRecoveryService.IsMasterType(SelectedDataType())
        dtTo.Enabled = Not busy AndAlso Not SelectiveEntityRecoveryService.IsMasterType(SelectedDataType())
        cboDataType.Enabled = Not busy
        gridPreview.Enabled = Not busy
        btnBrowse.Enabled = Not busy
        btnPreview.Enabled = Not busy
        btnAdvanced.Enabled = Not busy
        btnSelectEligible.Enabled = Not busy
        ' Called after _busy changes, so the Proceed button and hint match the new state.
        UpdateProceedState()
        UpdateStatus(message)
    End Sub

    ''' <summary>
    ''' Also the progress callback passed to the service. Refresh plus DoEvents repaints the status
    ''' text while long synchronous work holds the UI thread.
    ''' </summary>
    Private Sub UpdateStatus(message As String)
        statusLabel.Text = message
        statusStrip.Refresh()
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Closing is refused during a preview or recovery, because those run on this thread and report
    ''' through the form's controls.
    ''' </summary>
    Protected Overrides Sub OnFormClosing(e As FormClosingEventArgs)
        If _busy Then
            e.Cancel = True
            MessageBox.Show(Me, "Please wait for the current preview or recovery check to finish.", Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
        Else
            MyBase.OnFormClosing(e)
        End If
    End Sub

    ''' <summary>
    ''' Deletes the extraction folders only when their full path lies under the temp root. The
    ''' trailing separator keeps a sibling such as "&lt;root&gt;Other" from matching. Errors are
    ''' ignored, so a locked file cannot block closing.
    ''' </summary>
    Protected Overrides Sub OnFormClosed(e As FormClosedEventArgs)
        Dim allowedRoot = Path.GetFullPath(Path.Combine(Path.GetTempPath(), "PMSSelectiveRecovery")).
            TrimEnd(Path.DirectorySeparatorChar) & Path.DirectorySeparatorChar
        ' The root and each folder are normalised with GetFullPath before comparison, so relative
        ' or oddly written paths are judged by their real location.
        For Each folder In _temporarySourceFolders
            Try
                Dim fullPath = Path.GetFullPath(folder)
                If fullPath.StartsWith(allowedRoot, StringComparison.OrdinalIgnoreCase) AndAlso Directory.Exists(fullPath) Then
                    Directory.Delete(fullPath, True)
                End If
            Catch
            End Try
        Next
        MyBase.OnFormClosed(e)
    End Sub
End Class
