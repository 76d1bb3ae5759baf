' A form that lists recorded duplicate-batch removals within a date window, optionally filtered by
' product or batch text. LoadHistory runs one joined header/detail query and keeps the raw rows in
' currentHistorySource. BuildSummaryTable then folds those rows into one summary row per history
' entry, product and batch for the upper grid. When the selection changes, LoadSelectedDetails
' filters the same cached rows into the lower grid. A label overlaid on the upper grid replaces
' the rows with a message when there are no results or the load fails.
Imports System.Data.OleDb
Imports System.Globalization

Public Class FrmDuplicateBatchRemovalHistory

    ''' <summary>
    ''' Raw joined rows from the last query. BuildSummaryTable derives the upper grid from them and
    ''' LoadSelectedDetails filters them for the lower grid, so this field must be set before the
    ''' summary is bound.
    ''' </summary>
    Private currentHistorySource As DataTable

    ''' <summary>
    ''' Builds the whole layout in code: a filter bar on top, a split container with the summary
    ''' grid above and the details panel below, and a footer holding the close button.
    ''' </summary>
    Public Sub New()
        Text = "Duplicate Batch Removal History"
        StartPosition = FormStartPosition.CenterParent
        Size = New Size(1220, 650)
        MinimumSize = New Size(980, 480)
        Font = New Font("Microsoft Sans Serif", 9)

        Dim header As New Panel With {
            .Dock = DockStyle.Top,
            .Height = 92,
            .BackColor = Color.FromArgb(255, 230, 204)
        }
        Dim lblTitle As New Label With {
            .Text = "Duplicate Batch Removal History",
            .Font = New Font(Font.FontFamily, 13, FontStyle.Bold),
            .AutoSize = True,
            .Location = New Point(12, 8)
        }
        header.Controls.Add(lblTitle)
        Dim lblFrom As New Label With {.Text = "From", .AutoSize = True, .Location = New Point(14, 48)}
        dtFrom.Format = DateTimePickerFormat.Short
        ' The window opens on the twelve months up to today; choosing "Custom range" keeps
        ' whatever the pickers hold.
        dtFrom.Value = DateTime.Today.AddMonths(-12)
        dtFrom.Location = New Point(50, 44)
        dtFrom.Width = 105
        Dim lblTo As New Label With {.Text = "To", .AutoSize = True, .Location = New Point(168, 48)}
        dtTo.Format = DateTimePickerFormat.Short
        dtTo.Value = DateTime.Today
        dtTo.Location = New Point(192, 44)
        dtTo.Width = 105

        ' cboRange_SelectedIndexChanged switches on the item index, so the order of these items
        ' must stay in step with its Case values.
        cboRange.DropDownStyle = ComboBoxStyle.DropDownList
        cboRange.Items.AddRange(New Object() {
            "Custom range",
            "Today",
            "Last 7 days",
            "Last 30 days",
            "Current month",
            "All history"
        })
        cboRange.SelectedIndex = 0
        cboRange.Location = New Point(310, 44)
        cboRange.Width = 120
        ' The handler is attached after SelectedIndex is set to 0, so the initial selection does
        ' not reset the dates or trigger a reload.
        AddHandler cboRange.SelectedIndexChanged, AddressOf cboRange_SelectedIndexChanged

        Dim lblSearch As New Label With {.Text = "Product / batch", .AutoSize = True, .Location = New Point(445, 48)}
        txtSearch.Location = New Point(530, 44)
        txtSearch.Width = 190
        btnRefresh.Text = "Search"
        btnRefresh.Size = New Size(95, 28)
        btnRefresh.Location = New Point(735, 42)
        AddHandler btnRefresh.Click, AddressOf btnRefresh_Click
        header.Controls.Add(lblFrom)
        header.Controls.Add(dtFrom)
        header.Controls.Add(lblTo)
        header.Controls.Add(dtTo)
        header.Controls.Add(cboRange)
        header.Controls.Add(lblSearch)
        header.Controls.Add(txtSearch)
        header.Controls.Add(btnRefresh)

        grdHistory.Dock = DockStyle.Fill
        grdHistory.ReadOnly = True
        grdHistory.AllowUserToAddRows = False
        grdHistory.AllowUserToDeleteRows = False
        grdHistory.AllowUserToResizeRows = False
        ' Only the columns added by AddHistoryColumns appear, so summary fields such as HistoryId,
        ' GroupKey, Status and BackupPath stay bound but hidden.
        grdHistory.AutoGenerateColumns = False
        grdHistory.MultiSelect = False
        grdHistory.RowHeadersVisible = False
        grdHistory.SelectionMode = DataGridViewSelectionMode.FullRowSelect
        grdHistory.BackgroundColor = Color.White
        grdHistory.AlternatingRowsDefaultCellStyle.BackColor = Color.AliceBlue
        AddHistoryColumns()
        lblEmptyState.AutoSize = False
        lblEmptyState.Dock = DockStyle.None
        lblEmptyState.TextAlign = ContentAlignment.MiddleCenter
        lblEmptyState.Font = New Font(Font.FontFamily, 11, FontStyle.Regular)
        lblEmptyState.ForeColor = Color.DimGray
        lblEmptyState.BackColor = Color.White
        lblEmptyState.Padding = New Padding(20)
        lblEmptyState.Visible = False
        ' The label is a child of the grid so it covers the row area; PositionEmptyState places it
        ' just below the column headers.
        grdHistory.Controls.Add(lblEmptyState)
        AddHandler grdHistory.Resize, AddressOf grdHistory_Resize
        AddHandler grdHistory.SelectionChanged, AddressOf grdHistory_SelectionChanged

        grdDetails.Dock = DockStyle.Fill
        grdDetails.ReadOnly = True
        grdDetails.AllowUserToAddRows = False
        grdDetails.AllowUserToDeleteRows = False
        grdDetails.AllowUserToResizeRows = False
        grdDetails.AutoGenerateColumns = False
        grdDetails.MultiSelect = False
        grdDetails.RowHeadersVisible = False
        grdDetails.SelectionMode = DataGridViewSelectionMode.FullRowSelect
        grdDetails.BackgroundColor = Color.White
        grdDetails.AlternatingRowsDefaultCellStyle.BackColor = Color.WhiteSmoke
        ' The detail grid binds to a clone of the raw query table, so only the columns listed in
        ' AddDetailColumns are shown.
        AddDetailColumns()

        lblDetailSummary.Text = "Select a product/batch row above to view the affected Stock rows."
        lblDetailSummary.Dock = DockStyle.Top
        lblDetailSummary.Height = 28
        lblDetailSummary.Padding = New Padding(8, 6, 8, 0)
        lblDetailSummary.ForeColor = Color.DimGray

        Dim detailsPanel As New Panel With {.Dock = DockStyle.Fill, .BackColor = Color.WhiteSmoke}
        ' The Fill grid is added before the Top label because WinForms docks later-added controls
        ' first; the label then takes its strip and the grid fills the rest.
        detailsPanel.Controls.Add(grdDetails)
        detailsPanel.Controls.Add(lblDetailSummary)

        Dim split As New SplitContainer With {
            .Dock = DockStyle.Fill,
            .Orientation = Orientation.Horizontal,
            .SplitterDistance = 285,
            .IsSplitterFixed = False,
            .BackColor = Color.White
        }
        split.Panel1.Controls.Add(grdHistory)
        split.Panel2.Controls.Add(detailsPanel)

        Dim footer As New Panel With {.Dock = DockStyle.Bottom, .Height = 50, .BackColor = Color.WhiteSmoke}
        btnClose.Text = "Close"
        btnClose.Size = New Size(90, 30)
        btnClose.Anchor = AnchorStyles.Top Or AnchorStyles.Right
        ' The footer resize handler keeps the close button 10 pixels from the right edge whatever
        ' the form width.
        AddHandler btnClose.Click, Sub() Close()
        AddHandler footer.Resize,
            Sub()
                btnClose.Left = footer.ClientSize.Width - btnClose.Width - 10
            End Sub
        footer.Controls.Add(btnClose)

        ' The order is Fill, then Bottom, then Top, so the header and footer dock first and the
        ' split container takes the space left between them.
        Controls.Add(split)
        Controls.Add(footer)
        Controls.Add(header)

        AddHandler Load, AddressOf FrmDuplicateBatchRemovalHistory_Load
        AddHandler KeyDown, AddressOf FrmDuplicateBatchRemovalHistory_KeyDown
        ' KeyPreview lets the form receive Escape even while a child control such as the search
        ' box has focus.
        KeyPreview = True
    End Sub

    ''' <summary>
    ''' Each name must match a column that BuildSummaryTable creates; a mismatched DataPropertyName
    ''' just shows empty cells.
    ''' </summary>
    Private Sub AddHistoryColumns()
        AddHistoryTextColumn("ActionDate", "Removed On", 125)
        AddHistoryTextColumn("OperatorName", "Operator", 95)
        AddHistoryTextColumn("ProductNo", "Product No.", 80)
        AddHistoryTextColumn("ProductName", "Product Name", 190)
        AddHistoryTextColumn("BatchNo", "Batch No.", 110)
        AddHistoryTextColumn("MergedQty", "Merged Qty", 90)
        AddHistoryTextColumn("VerifiedQty", "Verified Qty", 95)
        AddHistoryTextColumn("DifferenceQty", "Difference", 85)
        AddHistoryTextColumn("ReconciliationStatus", "Status", 135)
    End Sub

    ''' <summary>
    ''' These names match columns of the raw query. VerificationStatus, BackupPath and Notes come
    ''' from the header table, so they repeat on every detail row of one history entry.
    ''' </summary>
    Private Sub AddDetailColumns()
        AddDetailTextColumn("RowType", "Record Type", 110)
        AddDetailTextColumn("BatchRow", "Batch Row", 90)
        AddDetailTextColumn("OpeningQty", "Opening Qty", 90)
        AddDetailTextColumn("Quantity", "Original Qty", 95)
        AddDetailTextColumn("MRP", "MRP", 80)
        AddDetailTextColumn("SaleRate", "Sale Rate", 90)
        AddDetailTextColumn("PurchaseRate", "Purchase Rate", 100)
        AddDetailTextColumn("Expiry", "Expiry", 90)
        AddDetailTextColumn("VerificationStatus", "Verification", 135)
        AddDetailTextColumn("BackupPath", "Backup", 240)
        AddDetailTextColumn("Notes", "Verification Details", 320)
    End Sub

    ''' <summary>
    ''' The column name doubles as the bound property name, and sorting is turned off so rows keep
    ''' the query's date and detail order.
    ''' </summary>
    Private Sub AddHistoryTextColumn(name As String, headerText As String, width As Integer)
        Dim column As New DataGridViewTextBoxColumn With {
            .Name = name,
            .DataPropertyName = name,
            .HeaderText = headerText,
            .Width = width,
            .ReadOnly = True,
            .SortMode = DataGridViewColumnSortMode.NotSortable
        }
        grdHistory.Columns.Add(column)
    End Sub

    Private Sub AddDetailTextColumn(name As String, headerText As String, width As Integer)
        Dim column As New DataGridViewTextBoxColumn With {
            .Name = name,
            .DataPropertyName = name,
            .HeaderText = headerText,
            .Width = width,
            .ReadOnly = True,
            .SortMode = DataGridViewColumnSortMode.NotSortable
        }
        grdDetails.Columns.Add(column)
    End Sub

    Private Sub grdHistory_Resize(sender As Object, e As EventArgs)
        PositionEmptyState()
    End Sub

    ''' <summary>
    ''' Math.Max keeps the height non-negative when the grid is shorter than its header. For
    ''' example, a client height of 20 with a 23-pixel header gives a height of 0.
    ''' </summary>
    Private Sub PositionEmptyState()
        Dim headerHeight = grdHistory.ColumnHeadersHeight
        lblEmptyState.SetBounds(0, headerHeight, grdHistory.ClientSize.Width, Math.Max(0, grdHistory.ClientSize.Height - headerHeight))
    End Sub

    Private Sub FrmDuplicateBatchRemovalHistory_Load(sender As Object, e As EventArgs)
        LoadHistory()
    End Sub

    Private Sub FrmDuplicateBatchRemovalHistory_KeyDown(sender As Object, e As KeyEventArgs)
        If e.KeyCode = Keys.Escape Then Close()
    End Sub

    Private Sub btnRefresh_Click(sender As Object, e As EventArgs)
        LoadHistory()
    End Sub

    ''' <summary>
    ''' The presets count inclusive calendar days, because LoadHistory makes the end date exclusive
    ''' at the next midnight. For example, with today the 10th, "Last 7 days" sets the 4th to the
    ''' 10th and queries from the 4th 00:00 up to, but not including, the 11th 00:00. "All history"
    ''' reaches back 100 years. Index 0 leaves the pickers alone but still reloads.
    ''' </summary>
    Private Sub cboRange_SelectedIndexChanged(sender As Object, e As EventArgs)
        Select Case cboRange.SelectedIndex
            Case 1
                dtFrom.Value = DateTime.Today
                dtTo.Value = DateTime.Today
            Case 2
                dtFrom.Value = DateTime.Today.AddDays(-6)
                dtTo.Value = DateTime.Today
            Case 3
                dtFrom.Value = DateTime.Today.AddDays(-29)
                dtTo.Value = DateTime.Today
            Case 4
                dtFrom.Value = New DateTime(DateTime.Today.Year, DateTime.Today.Month, 1)
                dtTo.Value = DateTime.Today
            Case 5
                dtFrom.Value = DateTime.Today.AddYears(-100)
                dtTo.Value = DateTime.Today
        End Select
        ' Skipped before the window handle exists; after that, any preset choice reloads at once
        ' without pressing Search.
        If IsHandleCreated Then LoadHistory()
    End Sub

    ''' <summary>
    ''' The inner Try handles a failure of the full query by retrying without the reconciliation
    ''' columns. The outer Try turns any remaining failure into an empty-state message, or into a
    ''' log entry plus a message box.
    ''' </summary>
    Private Sub LoadHistory()
        Try
            Dim source As New DataTable
            Dim sql = "Select h.HistoryId, h.ActionDate, h.OperatorName, h.BackupPath, h.Status, " &
                      "h.VerificationStatus, h.Notes, h.DuplicateGroupCount, h.DuplicateRowCount, " &
                      "d.RowType, d.ProductNo, d.ProductName, d.BatchNo, d.BatchRow, d.OpeningQty, d.Quantity, " &
                      "d.MergedQty, d.VerifiedQty, d.DifferenceQty, d.ReconciliationStatus, d.MRP, " &
                      "d.SaleRate, d.PurchaseRate, d.Expiry " &
                      "From DuplicateBatchRemovalHistory As h " &
                      "Inner Join DuplicateBatchRemovalHistoryDetail As d On h.HistoryId=d.HistoryId " &
                      "Where h.ActionDate>=? And h.ActionDate<? " &
                      "And (d.ProductName Like ? Or d.BatchNo Like ? Or CStr(d.ProductNo) Like ?) " &
                      "Order By h.ActionDate Desc, h.HistoryId Desc, d.DetailId"
            ' Times are dropped and the end is moved to the following midnight, so the whole To
            ' day is included. If To is before From, the window shrinks to From's day alone. For
            ' example, From the 10th and To the 5th gives an end of the 6th, which is not after
            ' the 10th, so the end becomes the 11th.
            Dim startDate = dtFrom.Value.Date
            Dim endDateExclusive = dtTo.Value.Date.AddDays(1)
            If endDateExclusive <= startDate Then endDateExclusive = startDate.AddDays(1)
            ' The same pattern is bound three times, once each for the product name, batch and
            ' product-number tests. Blank search text gives just the two asterisks.
            Dim search = "*" & txtSearch.Text.Trim() & "*"

            Using adoConnection As New OleDbConnection(pms.ADOStrcnn)
                ' The first query reads MergedQty, VerifiedQty, DifferenceQty and
                ' ReconciliationStatus. If it fails for any reason, the query is repeated without
                ' them, and an error from that second attempt reaches the outer Catch.
                Try
                    Using dataAdapter As New OleDbDataAdapter(sql, adoConnection)
                        AddHistoryParameters(dataAdapter, startDate, endDateExclusive, search)
                        dataAdapter.Fill(source)
                    End Using
                Catch ex As Exception
                    ' A fresh table is used so that columns or rows from the failed fill cannot
                    ' mix with the second result.
                    source = New DataTable
                    Dim fallbackSql = "Select h.HistoryId, h.ActionDate, h.OperatorName, h.BackupPath, h.Status, " &
                                      "h.VerificationStatus, h.Notes, h.DuplicateGroupCount, h.DuplicateRowCount, " &
                                      "d.RowType, d.ProductNo, d.ProductName, d.BatchNo, d.BatchRow, d.OpeningQty, d.Quantity, " &
                                      "d.MRP, d.SaleRate, d.PurchaseRate, d.Expiry " &
                                      "From DuplicateBatchRemovalHistory As h " &
                                      "Inner Join DuplicateBatchRemovalHistoryDetail As d On h.HistoryId=d.HistoryId " &
                                      "Where h.ActionDate>=? And h.ActionDate<? " &
                                      "And (d.ProductName Like ? Or d.BatchNo Like ? Or CStr(d.ProductNo) Like ?) " &
                                      "Order By h.ActionDate Desc, h.HistoryId Desc, d.DetailId"
                    Using dataAdapter As New OleDbDataAdapter(fallbackSql, adoConnection)
                        AddHistoryParameters(dataAdapter, startDate, endDateExclusive, search)
                        dataAdapter.Fill(source)
                    End Using
                    ' Added afterwards so BuildSummaryTable and the bound grid columns still find
                    ' these names. Every row holds DBNull in them, so the summary shows those
                    ' cells blank.
                    If Not source.Columns.Contains("MergedQty") Then source.Columns.Add("MergedQty", GetType(Double))
                    If Not source.Columns.Contains("VerifiedQty") Then source.Columns.Add("VerifiedQty", GetType(Double))
                    If Not source.Columns.Contains("DifferenceQty") Then source.Columns.Add("DifferenceQty", GetType(Double))
                    If Not source.Columns.Contains("ReconciliationStatus") Then source.Columns.Add("ReconciliationStatus", GetType(String))
                End Try
            End Using

            ' This is assigned before binding, because binding the summary can raise
            ' SelectionChanged, and that handler reads this field.
            currentHistorySource = source
            Dim summary = BuildSummaryTable(source)
            grdHistory.DataSource = summary
            ' The empty summary stays bound so the column headers still show above the overlay
            ' message.
            If summary.Rows.Count = 0 Then
                grdDetails.DataSource = Nothing
                lblDetailSummary.Text = "No affected Stock-row details are available."
                ShowEmptyState("No matching duplicate-batch removal history found." & vbCrLf & "Try changing the date range or clearing the Product / batch filter.")
                Return
            End If

            grdHistory.Visible = True
            lblEmptyState.Visible = False

            ' Called directly so the lower grid matches whichever row is selected after rebinding,
            ' whether or not binding raised SelectionChanged.
            LoadSelectedDetails()
        Catch ex As Exception
            grdHistory.DataSource = Nothing
            ' Messages that look like a missing table are shown as "nothing recorded yet", with no
            ' log entry and no message box. Any other error is shown, logged and reported in a
            ' message box.
            If IsMissingHistoryTableError(ex) Then
                ShowEmptyState("No duplicate batch removal history has been recorded yet." & vbCrLf & "A read-only snapshot will appear here after a successful removal.")
                Return
            End If
            ShowEmptyState("History could not be loaded." & vbCrLf & "Please try Search again or contact support if the problem continues.")
            GlobalErrorHandler.LogMessage("Duplicate removal history failed: " & ex.Message, "LoadHistory", "FrmDuplicateBatchRemovalHistory.vb")
            MsgBox("Duplicate-removal history could not be loaded." & vbCrLf & ex.Message, MsgBoxStyle.Exclamation, Text)
        End Try
    End Sub

    Private Sub grdHistory_SelectionChanged(sender As Object, e As EventArgs)
        LoadSelectedDetails()
    End Sub

    ''' <summary>
    ''' Groups source rows by the key HistoryId|trimmed ProductNo|trimmed upper-case BatchNo,
    ''' matched case-insensitively. For example, history 42, product " 105" and batch "ab-1 " give
    ''' the key "42|105|AB-1". Header fields come from the first row of each group. Summary rows
    ''' keep first-appearance order, which follows the query's date-descending sort.
    ''' </summary>
    Private Function BuildSummaryTable(source As DataTable) As DataTable
        Dim summary As New DataTable
        summary.Columns.Add("HistoryId", GetType(Long))
        summary.Columns.Add("GroupKey", GetType(String))
        summary.Columns.Add("ActionDate", GetType(Date))
        summary.Columns.Add("OperatorName", GetType(String))
        summary.Columns.Add("ProductNo", GetType(String))
        summary.Columns.Add("ProductName", GetType(String))
        summary.Columns.Add("BatchNo", GetType(String))
        summary.Columns.Add("MergedQty", GetType(Double))
        summary.Columns.Add("VerifiedQty", GetType(Double))
        summary.Columns.Add("DifferenceQty", GetType(Double))
        summary.Columns.Add("ReconciliationStatus", GetType(String))
        summary.Columns.Add("VerificationStatus", GetType(String))
        summary.Columns.Add("Status", GetType(String))
        summary.Columns.Add("BackupPath", GetType(String))
        summary.Columns.Add("Notes", GetType(String))

        ' With no source rows, the function returns the schema only, so the grid still shows its
        ' headers.
        If source Is Nothing OrElse source.Rows.Count = 0 Then Return summary

        Dim rowsByBatch As New Dictionary(Of String, DataRow)(StringComparer.OrdinalIgnoreCase)
        For Each sourceRow As DataRow In source.Rows
            Dim historyId = ReadLong(sourceRow, "HistoryId")
            Dim productNo = ReadText(sourceRow, "ProductNo")
            Dim batchNo = ReadText(sourceRow, "BatchNo").Trim()
            Dim key = historyId.ToString(CultureInfo.InvariantCulture) & "|" & productNo.Trim() & "|" & batchNo.ToUpperInvariant()
            Dim summaryRow As DataRow = Nothing
            If Not rowsByBatch.TryGetValue(key, summaryRow) Then
                summaryRow = summary.NewRow()
                summaryRow("HistoryId") = historyId
                summaryRow("GroupKey") = key
                summaryRow("ActionDate") = ReadDate(sourceRow, "ActionDate")
                summaryRow("OperatorName") = ReadText(sourceRow, "OperatorName")
                summaryRow("ProductNo") = productNo
                summaryRow("ProductName") = ReadText(sourceRow, "ProductName")
                summaryRow("BatchNo") = batchNo
                summaryRow("VerificationStatus") = ReadText(sourceRow, "VerificationStatus")
                summaryRow("Status") = ReadText(sourceRow, "Status")
                summaryRow("BackupPath") = ReadText(sourceRow, "BackupPath")
                summaryRow("Notes") = ReadText(sourceRow, "Notes")
                rowsByBatch.Add(key, summaryRow)
                summary.Rows.Add(summaryRow)
            End If

            ' Only two row types change quantities. A RECONCILIATION row supplies all four
            ' reconciliation fields, and its notes replace the header notes when they are not
            ' blank. A SURVIVOR_FINAL row's Quantity fills MergedQty. If a group has both,
            ' whichever comes later in DetailId order sets MergedQty. Other row types only create
            ' the group.
            Dim rowType = ReadText(sourceRow, "RowType").Trim()
            If String.Equals(rowType, "RECONCILIATION", StringComparison.OrdinalIgnoreCase) Then
                summaryRow("MergedQty") = ReadDoubleOrNull(sourceRow, "MergedQty")
                summaryRow("VerifiedQty") = ReadDoubleOrNull(sourceRow, "VerifiedQty")
                summaryRow("DifferenceQty") = ReadDoubleOrNull(sourceRow, "DifferenceQty")
                summaryRow("ReconciliationStatus") = ReadText(sourceRow, "ReconciliationStatus")
                If ReadText(sourceRow, "Notes").Trim() <> String.Empty Then summaryRow("Notes") = ReadText(sourceRow, "Notes")
            ElseIf String.Equals(rowType, "SURVIVOR_FINAL", StringComparison.OrdinalIgnoreCase) Then
                summaryRow("MergedQty") = ReadDoubleOrNull(sourceRow, "Quantity")
            End If
        Next
        Return summary
    End Function

    ''' <summary>
    ''' Picks the cached rows that match the selected summary row on history id, trimmed product
    ''' number and trimmed batch (case-insensitive), the same parts as the grouping key.
    ''' RECONCILIATION rows are left out because their figures already appear in the summary.
    ''' </summary>
    Private Sub LoadSelectedDetails()
        If currentHistorySource Is Nothing OrElse grdHistory.SelectedRows.Count = 0 Then
            grdDetails.DataSource = Nothing
            lblDetailSummary.Text = "Select a product/batch row above to view the affected Stock rows."
            Return
        End If
        ' Without a DataRowView behind the selected row there is no summary row to match, so the
        ' details are cleared.
        Dim selected = TryCast(grdHistory.SelectedRows(0).DataBoundItem, DataRowView)
        If selected Is Nothing Then
            grdDetails.DataSource = Nothing
            lblDetailSummary.Text = "Select a product/batch row above to view the affected Stock rows."
            Return
        End If
        Dim summaryRow = selected.Row
        Dim historyId = ReadLong(summaryRow, "HistoryId")
        Dim productNo = ReadText(summaryRow, "ProductNo").Trim()
        Dim batchNo = ReadText(summaryRow, "BatchNo").Trim()
        ' Clone copies the schema without rows, so the detail grid binds to the same column names
        ' as the query.
        Dim detailRows = currentHistorySource.Clone()
        For Each sourceRow As DataRow In currentHistorySource.Rows
            If ReadLong(sourceRow, "HistoryId") = historyId AndAlso
               String.Equals(ReadText(sourceRow, "ProductNo").Trim(), productNo, StringComparison.OrdinalIgnoreCase) AndAlso
               String.Equals(ReadText(sourceRow, "BatchNo").Trim(), batchNo, StringComparison.OrdinalIgnoreCase) AndAlso
               Not String.Equals(ReadText(sourceRow, "RowType").Trim(), "RECONCILIATION", StringComparison.OrdinalIgnoreCase) Then
                detailRows.ImportRow(sourceRow)
            End If
        Next
        grdDetails.DataSource = detailRows
        lblDetailSummary.Text = "Product " & productNo & " / " & ReadText(summaryRow, "ProductName") & " / Batch " & batchNo & " — affected Stock rows: " & detailRows.Rows.Count.ToString(CultureInfo.InvariantCulture)
    End Sub

    ''' <summary>
    ''' Returns empty text for a null row, a missing column or DBNull. Because of this, the fallback
    ''' query and the other readers never throw on absent fields.
    ''' </summary>
    Private Shared Function ReadText(row As DataRow, columnName As String) As String
        If row Is Nothing OrElse row.Table Is Nothing OrElse Not row.Table.Columns.Contains(columnName) OrElse row.IsNull(columnName) Then Return String.Empty
        Return Convert.ToString(row(columnName), CultureInfo.InvariantCulture)
    End Function

    ''' <summary>
    ''' Parses the text with the invariant culture first, then the current culture. NumberStyles.Any
    ''' also accepts separators and signs. Unparseable text gives 0, so such rows group under
    ''' history id 0.
    ''' </summary>
    Private Shared Function ReadLong(row As DataRow, columnName As String) As Long
        Dim text = ReadText(row, columnName)
        Dim value As Long
        If Long.TryParse(text, NumberStyles.Any, CultureInfo.InvariantCulture, value) Then Return value
        If Long.TryParse(text, NumberStyles.Any, CultureInfo.CurrentCulture, value) Then Return value
        Return 0
    End Function

    ''' <summary>
    ''' Converts the value to invariant text and parses it back. A null row, missing column, DBNull
    ''' or unparseable text all give Date.MinValue.
    ''' </summary>
    Private Shared Function ReadDate(row As DataRow, columnName As String) As DateTime
        If row Is Nothing OrElse row.Table Is Nothing OrElse Not row.Table.Columns.Contains(columnName) OrElse row.IsNull(columnName) Then Return Date.MinValue
        Dim value As Date
        If Date.TryParse(Convert.ToString(row(columnName), CultureInfo.InvariantCulture), CultureInfo.InvariantCulture, DateTimeStyles.None, value) Then Return value
        Return Date.MinValue
    End Function

    ''' <summary>
    ''' Returns Object so that DBNull can go straight into the summary's typed Double columns. It
    ''' tries invariant parsing first, then the current culture.
    ''' </summary>
    Private Shared Function ReadDoubleOrNull(row As DataRow, columnName As String) As Object
        If row Is Nothing OrElse row.Table Is Nothing OrElse Not row.Table.Columns.Contains(columnName) OrElse row.IsNull(columnName) Then Return DBNull.Value
        Dim value As Double
        If Double.TryParse(Convert.ToString(row(columnName), CultureInfo.InvariantCulture), NumberStyles.Any, CultureInfo.InvariantCulture, value) Then Return value
        If Double.TryParse(Convert.ToString(row(columnName), CultureInfo.CurrentCulture), NumberStyles.Any, CultureInfo.CurrentCulture, value) Then Return value
        Return DBNull.Value
    End Function

    ''' <summary>
    ''' The label is repositioned before it is shown in case the grid was resized while it was
    ''' hidden. BringToFront raises it above the grid's other child controls.
    ''' </summary>
    Private Sub ShowEmptyState(message As String)
        grdHistory.Visible = True
        lblEmptyState.Text = message
        PositionEmptyState()
        lblEmptyState.Visible = True
        lblEmptyState.BringToFront()
    End Sub

    ''' <summary>
    ''' Decides by message text alone, so the wording of the provider's error determines which
    ''' branch LoadHistory takes.
    ''' </summary>
    Private Shared Function IsMissingHistoryTableError(ex As Exception) As Boolean
        Dim message = If(ex Is Nothing, String.Empty, ex.Message)
        Return message.IndexOf("cannot find the input table", StringComparison.OrdinalIgnoreCase) >= 0 OrElse
               message.IndexOf("does not exist", StringComparison.OrdinalIgnoreCase) >= 0 OrElse
               message.IndexOf("not a valid name", StringComparison.OrdinalIgnoreCase) >= 0
    End Function

    ''' <summary>
    ''' OleDb binds parameters by position, not by name, so they must be added in the order of the ?
    ''' placeholders: from, to, name, batch, product. Both queries use that order, so this one
    ''' helper serves both.
    ''' </summary>
    Private Shared Sub AddHistoryParameters(adapter As OleDbDataAdapter, startDate As Date, endDateExclusive As Date, searchPattern As String)
        adapter.SelectCommand.Parameters.Add("@fromDate", OleDbType.Date).Value = startDate
        adapter.SelectCommand.Parameters.Add("@toDate", OleDbType.Date).Value = endDateExclusive
        adapter.SelectCommand.Parameters.Add("@name", OleDbType.VarWChar, 255).Value = searchPattern
        adapter.SelectCommand.Parameters.Add("@batch", OleDbType.VarWChar, 100).Value = searchPattern
        adapter.SelectCommand.Parameters.Add("@product", OleDbType.VarWChar, 30).Value = searchPattern
    End Sub
End Class
