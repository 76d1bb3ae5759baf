''' <summary>
''' Lists stock rows that share a product number and a trimmed, case-insensitive batch number, lets
''' the operator tick which rows of each group to delete, and merges each group into one surviving
''' row inside a single ADODB transaction. LoadDuplicates fills the grid, and the grid handlers stop
''' every row of a group from being ticked. btnRemove_Click checks that exactly one row per group
''' stays unticked, backs up, asks for confirmation and calls ResolveDuplicateGroup for each group.
''' History header and detail rows are written in the same transaction, so they roll back with the
''' stock changes. After commit, optional verification re-reads each balance, compares it with the
''' merged quantity and writes the outcome back to the history header.
''' </summary>
Public Class FrmDuplicateBatchRemover

    ''' <summary>
    ''' True while the grid is being filled or while a checkbox is reset in code, so
    ''' grdDuplicates_CellValueChanged ignores those changes instead of treating them as operator
    ''' ticks.
    ''' </summary>
    Private _loadingGrid As Boolean

    ''' <summary>
    ''' Per-group outcome of post-commit verification, passed from btnRemove_Click to
    ''' BuildReconciliationNotes and InsertDuplicateRemovalReconciliationDetail. VerifiedQuantity
    ''' and Difference mean something only when HasVerifiedQuantity is True; otherwise they appear
    ''' as N/A in the notes and as Null in history.
    ''' </summary>
    Private Class DuplicateReconciliationResult
        Public ProductNo As String
        Public ProductName As String
        Public BatchNo As String
        Public MergedQuantity As Double
        Public VerifiedQuantity As Double
        Public HasVerifiedQuantity As Boolean
        Public Difference As Double
        Public Status As String
        ''' <summary>
        ''' Starts empty so the notes builder appends an Error part only when verification threw for
        ''' this group.
        ''' </summary>
        Public ErrorMessage As String = String.Empty
    End Class

    ''' <summary>
    ''' Builds the whole layout in code: a header panel with title, summary and history button, a
    ''' filled grid, and a footer with refresh, remove, the verification option and close.
    ''' </summary>
    Public Sub New()
        Text = "Duplicate Batch Remover"
        StartPosition = FormStartPosition.CenterParent
        Size = New Size(1120, 620)
        MinimumSize = New Size(900, 480)
        Font = New Font("Microsoft Sans Serif", 9.0!)
        ' KeyPreview lets the form's KeyDown handler see Escape even when the grid or a button has
        ' focus.
        KeyPreview = True

        Dim pnlHeader As New Panel() With {
            .Dock = DockStyle.Top,
            .Height = 54,
            .BackColor = Color.FromArgb(255, 230, 204)
        }
        Dim lblTitle As New Label() With {
            .Text = "Duplicate Stock Batches",
            .Font = New Font(Font.FontFamily, 14.0!, FontStyle.Bold),
            .AutoSize = True,
            .Location = New Point(12, 8)
        }
        lblSummary.AutoSize = True
        lblSummary.Location = New Point(15, 34)
        pnlHeader.Controls.Add(lblTitle)
        pnlHeader.Controls.Add(lblSummary)

        btnHistory.Text = "View History"
        btnHistory.Size = New Size(150, 30)
        btnHistory.Anchor = AnchorStyles.Top Or AnchorStyles.Right
        btnHistory.Image = SystemIcons.Information.ToBitmap()
        btnHistory.ImageAlign = ContentAlignment.MiddleLeft
        btnHistory.TextImageRelation = TextImageRelation.ImageBeforeText
        btnHistory.Padding = New Padding(6, 0, 4, 0)
        ' The history button is placed by hand on each header resize so it stays 10 pixels from
        ' the right edge.
        AddHandler pnlHeader.Resize,
            Sub(sender, e)
                btnHistory.Left = pnlHeader.ClientSize.Width - btnHistory.Width - 10
                btnHistory.Top = 8
            End Sub
        pnlHeader.Controls.Add(btnHistory)

        grdDuplicates.Dock = DockStyle.Fill
        grdDuplicates.AllowUserToAddRows = False
        grdDuplicates.AllowUserToDeleteRows = False
        grdDuplicates.AllowUserToResizeRows = False
        grdDuplicates.AutoGenerateColumns = False
        grdDuplicates.MultiSelect = False
        grdDuplicates.RowHeadersVisible = False
        grdDuplicates.SelectionMode = DataGridViewSelectionMode.FullRowSelect
        grdDuplicates.BackgroundColor = Color.White
        grdDuplicates.AlternatingRowsDefaultCellStyle.BackColor = Color.AliceBlue
        AddGridColumns()

        Dim pnlFooter As New Panel() With {
            .Dock = DockStyle.Bottom,
            .Height = 78,
            .BackColor = Color.WhiteSmoke
        }
        btnRefresh.Text = "Refresh"
        btnRefresh.Size = New Size(100, 30)
        btnRefresh.Location = New Point(10, 10)

        btnRemove.Text = "Remove Selected Duplicates"
        btnRemove.Size = New Size(220, 30)
        btnRemove.Anchor = AnchorStyles.Top Or AnchorStyles.Right

        chkVerifyAffectedBatches.Text = "Run Stock Verification for affected duplicate batches"
        ' Verification is on by default; the box is read when Remove is clicked, both for the
        ' warning text and for the run itself.
        chkVerifyAffectedBatches.Checked = True
        chkVerifyAffectedBatches.AutoSize = True
        chkVerifyAffectedBatches.Location = New Point(10, 45)

        btnClose.Text = "Close"
        btnClose.Size = New Size(90, 30)
        btnClose.Anchor = AnchorStyles.Top Or AnchorStyles.Right

        pnlFooter.Controls.Add(btnRefresh)
        pnlFooter.Controls.Add(btnRemove)
        pnlFooter.Controls.Add(btnClose)
        pnlFooter.Controls.Add(chkVerifyAffectedBatches)
        ' Close sits 10 pixels from the right edge and Remove 8 pixels left of Close, recomputed
        ' on every footer resize.
        AddHandler pnlFooter.Resize,
            Sub(sender, e)
                btnClose.Left = pnlFooter.ClientSize.Width - btnClose.Width - 10
                btnRemove.Left = btnClose.Left - btnRemove.Width - 8
            End Sub

        ' Docked controls are laid out in reverse order of addition, so the header and footer,
        ' added last, take their strips first and the Fill grid gets the space between them.
        Controls.Add(grdDuplicates)
        Controls.Add(pnlFooter)
        Controls.Add(pnlHeader)

        AddHandler Load, AddressOf FrmDuplicateBatchRemover_Load
        AddHandler KeyDown, AddressOf FrmDuplicateBatchRemover_KeyDown
        AddHandler btnRefresh.Click, AddressOf btnRefresh_Click
        AddHandler btnRemove.Click, AddressOf btnRemove_Click
        AddHandler btnHistory.Click, AddressOf btnHistory_Click
        AddHandler btnClose.Click, Sub() Close()
        ' These two grid handlers work as a pair: the first commits a checkbox click at once so
        ' the second can enforce the one-row-must-remain rule immediately.
        AddHandler grdDuplicates.CurrentCellDirtyStateChanged, AddressOf grdDuplicates_CurrentCellDirtyStateChanged
        AddHandler grdDuplicates.CellValueChanged, AddressOf grdDuplicates_CellValueChanged
    End Sub

    ''' <summary>
    ''' Column order here must match the order of values passed to Rows.Add in LoadDuplicates,
    ''' because rows are added by position. Only RemoveRow is left editable.
    ''' </summary>
    Private Sub AddGridColumns()
        grdDuplicates.Columns.Add(New DataGridViewCheckBoxColumn() With {
            .Name = "RemoveRow",
            .HeaderText = "Remove",
            .Width = 65
        })
        grdDuplicates.Columns.Add(New DataGridViewTextBoxColumn() With {
            .Name = "ProductNo",
            .HeaderText = "Product No.",
            .Width = 80,
            .ReadOnly = True
        })
        grdDuplicates.Columns.Add(New DataGridViewTextBoxColumn() With {
            .Name = "ProductName",
            .HeaderText = "Product Name",
            .Width = 230,
            .ReadOnly = True
        })
        grdDuplicates.Columns.Add(New DataGridViewTextBoxColumn() With {
            .Name = "BatchNo",
            .HeaderText = "Batch No.",
            .Width = 125,
            .ReadOnly = True
        })
        grdDuplicates.Columns.Add(New DataGridViewTextBoxColumn() With {
            .Name = "BatchSerial",
            .HeaderText = "Batch Row",
            .Width = 75,
            .ReadOnly = True
        })
        grdDuplicates.Columns.Add(New DataGridViewTextBoxColumn() With {
            .Name = "OpeningQuantity",
            .HeaderText = "Opening Qty",
            .Width = 105,
            .ReadOnly = True
        })
        grdDuplicates.Columns.Add(New DataGridViewTextBoxColumn() With {
            .Name = "CurrentQuantity",
            .HeaderText = "Current Qty",
            .Width = 105,
            .ReadOnly = True
        })
        grdDuplicates.Columns.Add(New DataGridViewTextBoxColumn() With {
            .Name = "MRP",
            .HeaderText = "MRP",
            .Width = 80,
            .ReadOnly = True
        })
        grdDuplicates.Columns.Add(New DataGridViewTextBoxColumn() With {
            .Name = "SaleRate",
            .HeaderText = "Sale Rate",
            .Width = 85,
            .ReadOnly = True
        })
        grdDuplicates.Columns.Add(New DataGridViewTextBoxColumn() With {
            .Name = "PurchaseRate",
            .HeaderText = "Purchase Rate",
            .Width = 95,
            .ReadOnly = True
        })
        grdDuplicates.Columns.Add(New DataGridViewTextBoxColumn() With {
            .Name = "Expiry",
            .HeaderText = "Expiry",
            .Width = 90,
            .ReadOnly = True
        })

        ' The hidden columns carry data for the rules rather than for display: GroupKey ties the
        ' rows of one group together, RowOrdinal is a row's position within its group in Val(pno2)
        ' descending order, and GroupCount is the group's size.
        grdDuplicates.Columns.Add(New DataGridViewTextBoxColumn() With {
            .Name = "GroupKey",
            .Visible = False
        })
        grdDuplicates.Columns.Add(New DataGridViewTextBoxColumn() With {
            .Name = "RowOrdinal",
            .Visible = False
        })
        grdDuplicates.Columns.Add(New DataGridViewTextBoxColumn() With {
            .Name = "GroupCount",
            .Visible = False
        })
    End Sub

    Private Sub FrmDuplicateBatchRemover_Load(sender As Object, e As EventArgs)
        LoadDuplicates()
    End Sub

    Private Sub FrmDuplicateBatchRemover_KeyDown(sender As Object, e As KeyEventArgs)
        If e.KeyCode = Keys.Escape Then
            Close()
        End If
    End Sub

    Private Sub btnRefresh_Click(sender As Object, e As EventArgs)
        LoadDuplicates()
    End Sub

    ''' <summary>
    ''' The history form is opened modally over this form and disposed when it closes.
    ''' </summary>
    Private Sub btnHistory_Click(sender As Object, e As EventArgs)
        Using historyForm As New FrmDuplicateBatchRemovalHistory()
            historyForm.ShowDialog(Me)
        End Using
    End Sub

    ''' <summary>
    ''' Rebuilds the grid from the database; called on load, on Refresh and after a successful
    ''' removal so merged groups disappear.
    ''' </summary>
    Private Sub LoadDuplicates()
        _loadingGrid = True
        ' Clearing happens before the Try, so on a load failure the grid stays empty and Remove is
        ' disabled.
        grdDuplicates.Rows.Clear()

        Try
            Dim stockTable As New DataTable()
            ' Blank batch numbers are excluded, so rows without a batch are never grouped. The
            ' Val(pno2) descending sort fixes the order inside each group, which becomes
            ' RowOrdinal and must match the order used in ResolveDuplicateGroup.
            Dim stockSql As String = "Select stock.pno1, product.pname, stock.pno2, stock.batchno, " &
                "stock.quantity, stock.mrp, stock.salerate, stock.purchaserate, stock.expdate " &
                "From stock Left Join product On stock.pno1=product.pno1 " &
                "Where Trim(stock.batchno)<>'' Order By stock.pno1, Trim(stock.batchno), Val(stock.pno2) Desc"

            Using stockConnection As New OleDb.OleDbConnection(ADOStrcnn)
                Using stockAdapter As New OleDb.OleDbDataAdapter(stockSql, stockConnection)
                    stockAdapter.Fill(stockTable)
                End Using
            End Using

            ' Opening quantities are summed per product and trimmed batch in SQL, then keyed the
            ' same way as the stock groups so each group can look up its total.
            Dim openingQuantities As New Dictionary(Of String, Double)(StringComparer.OrdinalIgnoreCase)
            Dim openingTable As New DataTable()
            Dim openingSql As String = "Select Val(pno1) As productno, Trim(batchno) As batchkey, " &
                "Sum(quantity) As openingquantity From prodstockopening " &
                "Where Trim(batchno)<>'' Group By Val(pno1), Trim(batchno)"

            Using openingConnection As New OleDb.OleDbConnection(ADOStrcnn)
                Using openingAdapter As New OleDb.OleDbDataAdapter(openingSql, openingConnection)
                    openingAdapter.Fill(openingTable)
                End Using
            End Using

            For Each openingRow As DataRow In openingTable.Rows
                Dim productNo As Long = CLng(Val(DbText(openingRow("productno"))))
                Dim batchKey As String = DbText(openingRow("batchkey")).Trim()
                ' The key is the numeric product number, a record-separator character and the
                ' upper-cased batch. For example product "0042" with batch " ab1" gives "42",
                ' separator, "AB1", so leading zeros and letter case do not split a group.
                Dim groupKey As String = productNo.ToString() & ChrW(30) & batchKey.ToUpperInvariant()
                ' Should two result rows map to the same key, the last one read replaces the
                ' earlier value rather than adding to it.
                openingQuantities(groupKey) = Val(DbText(openingRow("openingquantity")))
            Next

            ' Rows are grouped in query order, so each list is already sorted by Val(pno2)
            ' descending.
            Dim groupedRows As New Dictionary(Of String, List(Of DataRow))(StringComparer.OrdinalIgnoreCase)
            For Each stockRow As DataRow In stockTable.Rows
                Dim productNo As Long = CLng(Val(DbText(stockRow("pno1"))))
                Dim batchNo As String = DbText(stockRow("batchno")).Trim()
                Dim groupKey As String = productNo.ToString() & ChrW(30) & batchNo.ToUpperInvariant()

                If Not groupedRows.ContainsKey(groupKey) Then
                    groupedRows.Add(groupKey, New List(Of DataRow))
                End If
                groupedRows(groupKey).Add(stockRow)
            Next

            Dim duplicateGroupCount As Integer = 0
            For Each groupItem As KeyValuePair(Of String, List(Of DataRow)) In groupedRows
                ' Single-row groups are not duplicates and never reach the grid.
                If groupItem.Value.Count <= 1 Then Continue For

                duplicateGroupCount += 1
                For rowIndex As Integer = 0 To groupItem.Value.Count - 1
                    Dim stockRow As DataRow = groupItem.Value(rowIndex)
                    ' Every row is added with Remove ticked except the first in its group, so the
                    ' default selection keeps the highest-pno2 row and already passes the
                    ' one-survivor check in btnRemove_Click. The group's opening total is repeated
                    ' on each of its rows, or 0 when no opening record matched.
                    Dim gridIndex As Integer = grdDuplicates.Rows.Add(
                        rowIndex > 0,
                        DbText(stockRow("pno1")),
                        DbText(stockRow("pname")),
                        DbText(stockRow("batchno")).Trim(),
                        DbText(stockRow("pno2")),
                        If(openingQuantities.ContainsKey(groupItem.Key), openingQuantities(groupItem.Key), 0.0R),
                        Val(DbText(stockRow("quantity"))),
                        Val(DbText(stockRow("mrp"))),
                        Val(DbText(stockRow("salerate"))),
                        Val(DbText(stockRow("purchaserate"))),
                        DbDateText(stockRow("expdate")),
                        groupItem.Key,
                        rowIndex,
                        groupItem.Value.Count)

                    ' Honeydew marks the default survivor; the color is not updated when the
                    ' operator changes the ticks.
                    If rowIndex = 0 Then
                        grdDuplicates.Rows(gridIndex).DefaultCellStyle.BackColor = Color.Honeydew
                    End If
                Next
            Next

            ' The row count includes survivors: two groups of 3 and 2 rows give "2 duplicate
            ' group(s), 5 row(s)".
            lblSummary.Text = duplicateGroupCount.ToString() & " duplicate group(s), " &
                grdDuplicates.Rows.Count.ToString() & " row(s). Green row is initially retained."
            btnRemove.Enabled = duplicateGroupCount > 0

        Catch ex As Exception
            btnRemove.Enabled = False
            GlobalErrorHandler.LogMessage("Duplicate batch list failed: " & ex.Message, "LoadDuplicates", "FrmDuplicateBatchRemover.vb")
            MsgBox("Duplicate batches could not be loaded." & vbCrLf & ex.Message, MsgBoxStyle.Critical, Text)
        Finally
            ' Reset in Finally so a load error cannot leave the tick handler permanently disabled.
            _loadingGrid = False
        End Try
    End Sub

    ''' <summary>
    ''' A checkbox edit stays uncommitted until the cell loses focus; committing on the dirty-state
    ''' change makes CellValueChanged fire on the click itself.
    ''' </summary>
    Private Sub grdDuplicates_CurrentCellDirtyStateChanged(sender As Object, e As EventArgs)
        If grdDuplicates.IsCurrentCellDirty Then
            grdDuplicates.CommitEdit(DataGridViewDataErrorContexts.Commit)
        End If
    End Sub

    ''' <summary>
    ''' Reacts only to the operator ticking a Remove box; unticking passes through, since it can
    ''' only add survivors.
    ''' </summary>
    Private Sub grdDuplicates_CellValueChanged(sender As Object, e As DataGridViewCellEventArgs)
        If _loadingGrid OrElse e.RowIndex < 0 OrElse e.ColumnIndex <> grdDuplicates.Columns("RemoveRow").Index Then
            Return
        End If

        Dim gridRow As DataGridViewRow = grdDuplicates.Rows(e.RowIndex)
        If Not CBool(gridRow.Cells("RemoveRow").Value) Then Return

        Dim groupKey As String = DbText(gridRow.Cells("GroupKey").Value)
        ' GroupCount was stored at load time, so the rule compares against the displayed group
        ' size, not the live table.
        Dim groupCount As Integer = CInt(gridRow.Cells("GroupCount").Value)
        Dim selectedCount As Integer = 0

        ' Counts ticked rows in the same group, including the one just ticked.
        For Each rowItem As DataGridViewRow In grdDuplicates.Rows
            If DbText(rowItem.Cells("GroupKey").Value) = groupKey AndAlso CBool(rowItem.Cells("RemoveRow").Value) Then
                selectedCount += 1
            End If
        Next

        ' When every row of the group is now ticked, the new tick is undone with _loadingGrid set
        ' so the reset is not handled again. In a 3-row group with 2 rows ticked, ticking the
        ' third gives selectedCount 3, equal to GroupCount, so it is cleared.
        If selectedCount >= groupCount Then
            _loadingGrid = True
            gridRow.Cells("RemoveRow").Value = False
            _loadingGrid = False
            MsgBox("At least one batch row must remain. All duplicate rows can never be selected for removal.",
                   MsgBoxStyle.Exclamation, Text)
        End If
    End Sub

    ''' <summary>
    ''' Validates the selection, backs up, merges each group with history in one transaction,
    ''' commits, then optionally verifies and records reconciliation. Failures before commit leave
    ''' the database unchanged; failures after commit are reported as committed and recorded with a
    ''' history status.
    ''' </summary>
    Private Sub btnRemove_Click(sender As Object, e As EventArgs)
        Dim survivorRows As New Dictionary(Of String, Integer)(StringComparer.OrdinalIgnoreCase)
        Dim groups As New Dictionary(Of String, List(Of DataGridViewRow))(StringComparer.OrdinalIgnoreCase)

        ' Rows were added group by group in ordinal order, so within each list the index equals
        ' the row's RowOrdinal; the merge step relies on this when it indexes the list by
        ' survivorOrdinal.
        For Each gridRow As DataGridViewRow In grdDuplicates.Rows
            Dim groupKey As String = DbText(gridRow.Cells("GroupKey").Value)
            If Not groups.ContainsKey(groupKey) Then
                groups.Add(groupKey, New List(Of DataGridViewRow))
            End If
            groups(groupKey).Add(gridRow)
        Next

        For Each groupItem As KeyValuePair(Of String, List(Of DataGridViewRow)) In groups
            Dim survivorCount As Integer = 0
            Dim survivorOrdinal As Integer = -1

            For Each gridRow As DataGridViewRow In groupItem.Value
                If Not CBool(gridRow.Cells("RemoveRow").Value) Then
                    survivorCount += 1
                    survivorOrdinal = CInt(gridRow.Cells("RowOrdinal").Value)
                End If
            Next

            ' Exactly one unticked row per group is required. The tick handler prevents zero
            ' survivors, but unticking extra rows can leave two or more, which stops here before
            ' anything changes.
            If survivorCount <> 1 Then
                MsgBox("Select all but exactly one row in every duplicate group. No records were changed.",
                       MsgBoxStyle.Exclamation, Text)
                Return
            End If

            survivorRows.Add(groupItem.Key, survivorOrdinal)
        Next

        ' An empty grid passes the validation loop untouched, so the empty case is caught here.
        If groups.Count = 0 Then Return

        ' Checked before the backup and the confirmation, so a client computer is refused without
        ' any backup being made.
        If Module1.RunFromNode Then
            MsgBox("Duplicate removal cannot run from a client computer.", MsgBoxStyle.Exclamation, Text)
            Return
        End If

        Dim warningText As String =
            "A database backup will be created first." & vbCrLf &
            "Selected duplicate rows will be removed and one row per product/batch will remain." & vbCrLf & vbCrLf &
            If(chkVerifyAffectedBatches.Checked, "Legacy Stock Verification may recalculate Current Qty after removal." & vbCrLf & vbCrLf, String.Empty) &
            "Continue?"

        ' DefaultButton2 makes No the default, so pressing Enter cancels.
        If MsgBox(warningText, MsgBoxStyle.Critical Or MsgBoxStyle.Question Or MsgBoxStyle.YesNo Or MsgBoxStyle.DefaultButton2,
                  Text) <> MsgBoxResult.Yes Then
            Return
        End If

        ' The returned path is the only sign of success: a blank or whitespace path aborts before
        ' any connection is opened.
        Dim backupPath As String = pmsModServiceMenu.pmsBackupDataBeforeBatchCleanup("ManualDuplicateBatchCleanup")
        If backupPath.Trim() = String.Empty Then
            MsgBox("Backup failed. No duplicate rows were removed.", MsgBoxStyle.Critical, Text)
            Return
        End If

        ' These flags record how far the process got, so the Catch block can tell whether to roll
        ' back, whether stock rows were committed, and whether the history header still needs a
        ' final status.
        Dim connection As ADODB.Connection = Nothing
        Dim transactionOpen As Boolean = False
        Dim duplicateRowsCommitted As Boolean = False
        Dim historyCompleted As Boolean = False
        Dim historyId As Long = 0
        Dim verificationRequested As Boolean = chkVerifyAffectedBatches.Checked
        Dim mergedQuantities As New Dictionary(Of String, Double)(StringComparer.OrdinalIgnoreCase)

        Try
            connection = New ADODB.Connection()
            connection.Open(ADOStrcnn)
            ' Table creation runs before BeginTrans, so any schema changes stay even if the
            ' removal later rolls back.
            EnsureDuplicateRemovalHistoryTables(connection)

            connection.BeginTrans()
            transactionOpen = True
            ' The header is inserted inside the transaction, so a rollback removes it along with
            ' the stock changes. rowCount is the number of displayed rows, survivors included.
            historyId = CreateDuplicateRemovalHistory(connection, backupPath, groups.Count, grdDuplicates.Rows.Count, verificationRequested)

            For Each groupItem As KeyValuePair(Of String, List(Of DataGridViewRow)) In groups
                Dim firstGridRow As DataGridViewRow = groupItem.Value(0)
                Dim productNo As Long = CLng(Val(DbText(firstGridRow.Cells("ProductNo").Value)))
                Dim batchNo As String = DbText(firstGridRow.Cells("BatchNo").Value).Trim()
                Dim survivorOrdinal As Integer = survivorRows(groupItem.Key)

                ' Before stock is touched, each displayed row of the group is logged with its
                ' displayed Current Qty as REMOVED or SURVIVOR_BEFORE.
                For Each gridRow As DataGridViewRow In groupItem.Value
                    Dim rowType As String = If(CBool(gridRow.Cells("RemoveRow").Value), "REMOVED", "SURVIVOR_BEFORE")
                    InsertDuplicateRemovalHistoryDetail(connection, historyId, gridRow, rowType, Val(DbText(gridRow.Cells("CurrentQuantity").Value)))
                Next

                ' Throws when the table no longer matches the display; the exception reaches the
                ' outer Catch and rolls back every group, not just this one.
                Dim mergedQuantity As Double = ResolveDuplicateGroup(connection, productNo, batchNo, groupItem.Value.Count, survivorOrdinal)
                mergedQuantities(groupItem.Key) = mergedQuantity
                ' groupItem.Value(survivorOrdinal) is the survivor's grid row because list index
                ' and RowOrdinal coincide; that row is logged again with the merged quantity.
                InsertDuplicateRemovalHistoryDetail(connection, historyId, groupItem.Value(survivorOrdinal), "SURVIVOR_FINAL", mergedQuantity)
            Next

            ' The header gets COMPLETED and a provisional verification status before commit, so
            ' the committed header is not left IN_PROGRESS.
            UpdateDuplicateRemovalHistory(connection, historyId, "COMPLETED",
                                          If(verificationRequested, "LEGACY_PENDING", "MANUAL_VERIFICATION_REQUIRED"),
                                          If(verificationRequested,
                                             "Duplicate Stock rows removed. Legacy Stock Verification will run after commit.",
                                             "Duplicate Stock rows removed. Stock verification must be run separately by the operator."))

            ' From here the stock changes are permanent; everything below only verifies, reports
            ' and records.
            connection.CommitTrans()
            transactionOpen = False
            duplicateRowsCommitted = True

            Dim verificationWarning As String = String.Empty
            Dim reconciliationResults As New List(Of DuplicateReconciliationResult)()
            Dim hasReviewRequired As Boolean = False
            Dim hasVerificationFailure As Boolean = False

            ' Builds one result per group. Without verification the status stays
            ' MANUAL_VERIFICATION_REQUIRED and no quantity is read.
            For Each groupItem As KeyValuePair(Of String, List(Of DataGridViewRow)) In groups
                Dim firstGridRow As DataGridViewRow = groupItem.Value(0)
                Dim result As New DuplicateReconciliationResult With {
                    .ProductNo = Val(DbText(firstGridRow.Cells("ProductNo").Value)).ToString(System.Globalization.CultureInfo.InvariantCulture),
                    .ProductName = DbText(firstGridRow.Cells("ProductName").Value),
                    .BatchNo = DbText(firstGridRow.Cells("BatchNo").Value).Trim(),
                    .MergedQuantity = mergedQuantities(groupItem.Key),
                    .Status = If(verificationRequested, "LEGACY_PENDING", "MANUAL_VERIFICATION_REQUIRED")
                }

                If verificationRequested Then
                    Try
                        ' After the external check for this product and batch, ReadCurrentQuantity
                        ' reads the stock table through the same connection, outside the committed
                        ' transaction.
                        pmsModServiceMenu.StockLedgerProductCheck(True, False, result.ProductNo, True, result.BatchNo)
                        result.VerifiedQuantity = ReadCurrentQuantity(connection, CLng(Val(result.ProductNo)), result.BatchNo)
                        result.HasVerifiedQuantity = True
                        result.Difference = result.VerifiedQuantity - result.MergedQuantity

                        ' The 0.000001 tolerance absorbs floating-point noise: merged 15 and read
                        ' 15.0000001 counts as VERIFIED, while a read of 14 gives Difference -1
                        ' and REVIEW_REQUIRED.
                        If Math.Abs(result.Difference) < 0.000001R Then
                            result.Status = "VERIFIED"
                        Else
                            result.Status = "REVIEW_REQUIRED"
                            hasReviewRequired = True
                        End If
                    Catch verificationEx As Exception
                        result.Status = "LEGACY_FAILED"
                        result.ErrorMessage = verificationEx.Message
                        verificationWarning = verificationEx.Message
                        hasVerificationFailure = True
                        GlobalErrorHandler.LogMessage("Duplicate batch legacy verification failed after commit: " & verificationEx.ToString(),
                                                      "btnRemove_Click",
                                                      "FrmDuplicateBatchRemover.vb")
                    End Try
                End If

                reconciliationResults.Add(result)
            Next

            Dim reconciliationNotes As String = BuildReconciliationNotes(reconciliationResults)
            ' Overall status precedence: no verification gives MANUAL_VERIFICATION_REQUIRED;
            ' otherwise any failure gives LEGACY_FAILED, then any mismatch REVIEW_REQUIRED, else
            ' LEGACY_RUN.
            Dim verificationStatus As String = If(Not verificationRequested, "MANUAL_VERIFICATION_REQUIRED", If(hasVerificationFailure, "LEGACY_FAILED", If(hasReviewRequired, "REVIEW_REQUIRED", "LEGACY_RUN")))

            ' These inserts run outside any transaction; if one fails, later results are not
            ' inserted, the error is logged and the header update below still runs.
            Try
                For Each sourceResult As DuplicateReconciliationResult In reconciliationResults
                    InsertDuplicateRemovalReconciliationDetail(connection, historyId, sourceResult)
                Next
            Catch historyDetailEx As Exception
                GlobalErrorHandler.LogMessage("Duplicate batch reconciliation detail history failed: " & historyDetailEx.Message,
                                              "btnRemove_Click",
                                              "FrmDuplicateBatchRemover.vb")
            End Try

            ' historyCompleted is set only after this update succeeds, which tells the outer Catch
            ' whether it still has to write POST_COMMIT_ERROR.
            Try
                UpdateDuplicateRemovalHistory(connection, historyId, "COMPLETED", verificationStatus, reconciliationNotes)
                historyCompleted = True
            Catch historyEx As Exception
                GlobalErrorHandler.LogMessage("Duplicate batch verification history update failed: " & historyEx.Message,
                                              "btnRemove_Click",
                                              "FrmDuplicateBatchRemover.vb")
            End Try

            ' Only the backup file name, not its full path, goes into the user log.
            PmsUtl.WriteUserlog("DUPLICATE STOCK BATCH REMOVAL", System.IO.Path.GetFileName(backupPath), "", "", "", "", "", "", Nothing, 1, 0)

            Dim completionText As String = "Duplicate batches removed successfully." & vbCrLf
            ' The message follows the same precedence as verificationStatus: a verification
            ' failure outranks a mismatch.
            If verificationRequested Then
                If verificationWarning.Trim() <> String.Empty Then
                    completionText &= "Duplicate removal was committed, but legacy Stock Verification failed." & vbCrLf &
                                      "Review the backup and history before retrying. Details: " & verificationWarning
                ElseIf hasReviewRequired Then
                    completionText &= "Stock Verification completed, but one or more product/batch balances differ from the merged quantity." & vbCrLf &
                                      "Status: REVIEW REQUIRED. Review the reconciliation details below and in history."
                Else
                    completionText &= "Legacy Stock Verification completed and all affected balances match the merged quantities."
                End If
            Else
                completionText &= "Please verify stock for the affected product/batch groups manually."
            End If

            completionText &= vbCrLf & vbCrLf & reconciliationNotes & vbCrLf & vbCrLf &
                              "Use View Duplicate Removal History for the read-only snapshot."
            MsgBox(completionText & vbCrLf & "Backup: " & backupPath, MsgBoxStyle.Information, Text)
            ' Reloading shows the table after the merge, so the resolved groups no longer appear.
            LoadDuplicates()

        Catch ex As Exception
            ' Rollback is attempted only while the transaction is open; its own failure is
            ' swallowed so the original exception is the one logged and shown.
            If transactionOpen AndAlso connection IsNot Nothing Then
                Try
                    connection.RollbackTrans()
                Catch
                End Try
            End If
            GlobalErrorHandler.LogMessage("Duplicate batch removal failed: " & ex.ToString(),
                                          "btnRemove_Click",
                                          "FrmDuplicateBatchRemover.vb")
            If duplicateRowsCommitted Then
                ' State 1 means the ADODB connection is open. The header is marked
                ' POST_COMMIT_ERROR only when the normal update has not already succeeded and a
                ' header id exists.
                If Not historyCompleted AndAlso connection IsNot Nothing AndAlso connection.State = 1 AndAlso historyId > 0 Then
                    Try
                        UpdateDuplicateRemovalHistory(connection, historyId, "COMPLETED", "POST_COMMIT_ERROR",
                                                      "Duplicate rows were committed, but verification or history logging failed: " & ex.Message)
                    Catch historyEx As Exception
                        GlobalErrorHandler.LogMessage("Duplicate batch post-commit history update failed: " & historyEx.Message,
                                                      "btnRemove_Click",
                                                      "FrmDuplicateBatchRemover.vb")
                    End Try
                End If

                MsgBox("Duplicate rows were committed, but verification or history logging failed." & vbCrLf &
                       ex.Message & vbCrLf & vbCrLf &
                       "Review View Duplicate Removal History and the backup." & vbCrLf & "Backup: " & backupPath,
                       MsgBoxStyle.Critical,
                       Text)
            Else
                MsgBox("No changes were committed." & vbCrLf & ex.Message & vbCrLf & vbCrLf &
                       "Backup: " & backupPath, MsgBoxStyle.Critical, Text)
            End If
        Finally
            ' Runs in every path, including early failures, but closes only a connection that
            ' actually opened.
            If connection IsNot Nothing AndAlso connection.State = 1 Then
                connection.Close()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Sums quantity over every row for the product and trimmed batch, so after a correct merge it
    ''' reads the survivor's quantity.
    ''' </summary>
    Private Function ReadCurrentQuantity(connection As ADODB.Connection, productNo As Long, batchNo As String) As Double
        Dim rs As ADODB.Recordset = Nothing
        Try
            rs = connection.Execute("Select Sum(quantity) As currentquantity From stock " &
                                    "Where pno1=" & productNo.ToString(System.Globalization.CultureInfo.InvariantCulture) &
                                    " And Trim(batchno)=" & SqlText(batchNo))
            ' With no matching rows Sum returns Null, which is treated as an error so the caller
            ' marks the group LEGACY_FAILED instead of reporting a zero balance.
            If rs Is Nothing OrElse rs.EOF OrElse Convert.IsDBNull(rs.Fields("currentquantity").Value) Then
                Throw New InvalidOperationException("Verified Current Qty could not be read for product " &
                                                    productNo.ToString(System.Globalization.CultureInfo.InvariantCulture) &
                                                    ", batch " & batchNo & ".")
            End If

            Return Val(DbText(rs.Fields("currentquantity").Value))
        Finally
            ' rs.State = 1 means the recordset is open; it is closed even when the read throws.
            If rs IsNot Nothing AndAlso rs.State = 1 Then rs.Close()
        End Try
    End Function

    ''' <summary>
    ''' Produces one line per group under a heading; the text is used both in the completion message
    ''' and as the history Notes. Numbers use up to twelve decimals with trailing zeros dropped and
    ''' a dot separator, so 15 prints "15" and 2.5 prints "2.5".
    ''' </summary>
    Private Function BuildReconciliationNotes(results As List(Of DuplicateReconciliationResult)) As String
        Dim builder As New System.Text.StringBuilder()
        builder.AppendLine("Reconciliation Details:")

        For Each result As DuplicateReconciliationResult In results
            Dim verifiedText As String = If(result.HasVerifiedQuantity, result.VerifiedQuantity.ToString("0.############", System.Globalization.CultureInfo.InvariantCulture), "N/A")
            Dim differenceText As String = If(result.HasVerifiedQuantity, result.Difference.ToString("0.############", System.Globalization.CultureInfo.InvariantCulture), "N/A")
            builder.Append("Product ").Append(result.ProductNo).Append(" / ").Append(result.ProductName)
            builder.Append(" / Batch ").Append(result.BatchNo)
            builder.Append(": Merged Qty=").Append(result.MergedQuantity.ToString("0.############", System.Globalization.CultureInfo.InvariantCulture))
            builder.Append("; Verified Qty=").Append(verifiedText)
            builder.Append("; Difference=").Append(differenceText)
            builder.Append("; Status=").Append(result.Status)
            ' The message is coalesced to empty before trimming, so a Nothing or blank message
            ' adds no Error part.
            If If(result.ErrorMessage, String.Empty).Trim() <> String.Empty Then
                builder.Append("; Error=").Append(result.ErrorMessage)
            End If
            builder.AppendLine()
        Next

        ' TrimEnd drops the line break left after the last group.
        Return builder.ToString().TrimEnd()
    End Function

    ''' <summary>
    ''' Writes one RECONCILIATION detail row per group: Quantity and MergedQty both hold the merged
    ''' total, the opening and price columns hold 0, and VerifiedQty and DifferenceQty are Null when
    ''' no quantity was read.
    ''' </summary>
    Private Sub InsertDuplicateRemovalReconciliationDetail(connection As ADODB.Connection, historyId As Long, result As DuplicateReconciliationResult)
        Dim verifiedSql As String = If(result.HasVerifiedQuantity, SqlNumber(result.VerifiedQuantity), "Null")
        Dim differenceSql As String = If(result.HasVerifiedQuantity, SqlNumber(result.Difference), "Null")

        connection.Execute(
            "Insert Into DuplicateBatchRemovalHistoryDetail " &
            "(HistoryId,ProductNo,ProductName,BatchNo,BatchRow,RowType,Quantity,OpeningQty,MRP,SaleRate," &
            "PurchaseRate,Expiry,MergedQty,VerifiedQty,DifferenceQty,ReconciliationStatus) Values (" &
            historyId.ToString(System.Globalization.CultureInfo.InvariantCulture) & "," &
            CLng(Val(result.ProductNo)).ToString(System.Globalization.CultureInfo.InvariantCulture) & "," &
            SqlText(result.ProductName) & "," &
            SqlText(result.BatchNo) & "," &
            SqlText(String.Empty) & "," &
            SqlText("RECONCILIATION") & "," &
            SqlNumber(result.MergedQuantity) & ",0,0,0,0," &
            SqlText(String.Empty) & "," &
            SqlNumber(result.MergedQuantity) & "," &
            verifiedSql & "," &
            differenceSql & "," &
            SqlText(result.Status) & ")")
    End Sub

    ''' <summary>
    ''' Merges one group into its survivor and returns the total quantity. The query repeats the
    ''' load's filter and its Val(pno2) descending sort so survivorOrdinal points at the record the
    ''' operator left unticked.
    ''' </summary>
    Private Function ResolveDuplicateGroup(connection As ADODB.Connection, productNo As Long, batchNo As String, expectedRowCount As Integer, survivorOrdinal As Integer) As Double
        Dim rs As New ADODB.Recordset()
        Dim escapedBatchNo As String = batchNo.Replace("'", "''")
        Dim sql As String = "Select * From stock Where pno1=" & productNo.ToString() &
            " And Trim(batchno)='" & escapedBatchNo & "' Order By Val(pno2) Desc"
        ' A keyset cursor supports RecordCount, bookmarks and deletes; pessimistic locking locks
        ' records as they are edited within the caller's transaction.
        rs.Open(sql, connection, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockPessimistic)

        Try
            ' The group must still hold exactly the displayed number of rows, and more than one;
            ' if rows were added or removed since loading, the ordinal could point at the wrong
            ' record, so the whole removal is aborted.
            If rs.RecordCount <> expectedRowCount OrElse rs.RecordCount <= 1 Then
                Throw New InvalidOperationException("Duplicate group changed after it was displayed: product " &
                                                    productNo.ToString() & ", batch " & batchNo & ". Refresh and try again.")
            End If

            If survivorOrdinal < 0 OrElse survivorOrdinal >= rs.RecordCount Then
                Throw New InvalidOperationException("The selected survivor is no longer valid.")
            End If

            ' One pass both collects bookmarks, so rows can be revisited by ordinal after the
            ' update, and totals the quantity. For quantities 10, 5 and 0 with survivor 1 the
            ' total is 15.
            Dim bookmarks As New List(Of Object)()
            Dim totalQuantity As Double = 0.0R
            rs.MoveFirst()
            Do While Not rs.EOF
                bookmarks.Add(rs.Bookmark)
                totalQuantity += Val(DbText(rs.Fields("quantity").Value))
                rs.MoveNext()
            Loop

            ' The survivor receives the whole total and the trimmed batch number, dropping any
            ' spaces that Trim matched in the query.
            rs.Bookmark = bookmarks(survivorOrdinal)
            rs.Fields("batchno").Value = batchNo
            rs.Fields("quantity").Value = totalQuantity
            rs.Update()

            ' Every other bookmarked row is deleted; in the example rows 0 and 2 go and row 1
            ' keeps 15.
            For rowIndex As Integer = 0 To bookmarks.Count - 1
                If rowIndex = survivorOrdinal Then Continue For
                rs.Bookmark = bookmarks(rowIndex)
                rs.Delete(ADODB.AffectEnum.adAffectCurrent)
            Next

            Return totalQuantity
        Finally
            If rs.State = 1 Then rs.Close()
        End Try
    End Function

    ''' <summary>
    ''' Creates both history tables when missing, then adds the reconciliation columns to a detail
    ''' table that lacks them.
    ''' </summary>
    Private Sub EnsureDuplicateRemovalHistoryTables(connection As ADODB.Connection)
        If Not DuplicateRemovalTableExists(connection, "DuplicateBatchRemovalHistory") Then
            connection.Execute(
                "Create Table DuplicateBatchRemovalHistory (" &
                "HistoryId COUNTER PRIMARY KEY, " &
                "ActionDate DATETIME, " &
                "OperatorName TEXT(100), " &
                "BackupPath TEXT(255), " &
                "DuplicateGroupCount INTEGER, " &
                "DuplicateRowCount INTEGER, " &
                "Status TEXT(30), " &
                "VerificationStatus TEXT(60), " &
                "Notes MEMO)")
        End If

        If Not DuplicateRemovalTableExists(connection, "DuplicateBatchRemovalHistoryDetail") Then
            connection.Execute(
                "Create Table DuplicateBatchRemovalHistoryDetail (" &
                "DetailId COUNTER PRIMARY KEY, " &
                "HistoryId LONG, " &
                "ProductNo LONG, " &
                "ProductName TEXT(255), " &
                "BatchNo TEXT(100), " &
                "BatchRow TEXT(50), " &
                "RowType TEXT(30), " &
                "Quantity DOUBLE, " &
                "OpeningQty DOUBLE, " &
                "MRP DOUBLE, " &
                "SaleRate DOUBLE, " &
                "PurchaseRate DOUBLE, " &
                "Expiry TEXT(50), " &
                "MergedQty DOUBLE, " &
                "VerifiedQty DOUBLE, " &
                "DifferenceQty DOUBLE, " &
                "ReconciliationStatus TEXT(40))")
        End If

        ' Each column is probed separately, so a table with some but not all of these columns gets
        ' only the missing ones.
        EnsureDuplicateRemovalHistoryColumn(connection, "DuplicateBatchRemovalHistoryDetail", "MergedQty", "DOUBLE")
        EnsureDuplicateRemovalHistoryColumn(connection, "DuplicateBatchRemovalHistoryDetail", "VerifiedQty", "DOUBLE")
        EnsureDuplicateRemovalHistoryColumn(connection, "DuplicateBatchRemovalHistoryDetail", "DifferenceQty", "DOUBLE")
        EnsureDuplicateRemovalHistoryColumn(connection, "DuplicateBatchRemovalHistoryDetail", "ReconciliationStatus", "TEXT(40)")
    End Sub

    ''' <summary>
    ''' Probes a column by selecting it; any error from the probe, not only a missing column, leads
    ''' to an Alter Table that adds it. Closing brackets are stripped from names so they stay inside
    ''' the bracket quoting.
    ''' </summary>
    Private Sub EnsureDuplicateRemovalHistoryColumn(connection As ADODB.Connection, tableName As String, columnName As String, columnType As String)
        Dim rs As ADODB.Recordset = Nothing
        Try
            rs = connection.Execute("Select Top 1 [" & columnName.Replace("]", "") & "] From [" & tableName.Replace("]", "") & "]")
        Catch
            connection.Execute("Alter Table [" & tableName.Replace("]", "") & "] Add Column [" & columnName.Replace("]", "") & "] " & columnType)
        Finally
            If rs IsNot Nothing AndAlso rs.State = 1 Then rs.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Any error while reading the table counts as not found, which makes the caller try to create
    ''' it.
    ''' </summary>
    Private Function DuplicateRemovalTableExists(connection As ADODB.Connection, tableName As String) As Boolean
        Dim rs As ADODB.Recordset = Nothing
        Try
            rs = connection.Execute("Select Top 1 * From [" & tableName.Replace("]", "") & "]")
            Return True
        Catch
            Return False
        Finally
            If rs IsNot Nothing AndAlso rs.State = 1 Then rs.Close()
        End Try
    End Function

    ''' <summary>
    ''' Inserts the header with IN_PROGRESS and blank Notes, then reads back the new key. Without
    ''' verification the initial status here is NOT_REQUESTED; the update before commit replaces it
    ''' with MANUAL_VERIFICATION_REQUIRED.
    ''' </summary>
    Private Function CreateDuplicateRemovalHistory(connection As ADODB.Connection, backupPath As String, groupCount As Integer, rowCount As Integer, verificationRequested As Boolean) As Long
        Dim initialVerificationStatus As String = If(verificationRequested, "LEGACY_PENDING", "NOT_REQUESTED")
        connection.Execute(
            "Insert Into DuplicateBatchRemovalHistory " &
            "(ActionDate,OperatorName,BackupPath,DuplicateGroupCount,DuplicateRowCount,Status,VerificationStatus,Notes) " &
            "Values (Now()," & SqlText(LoginOperator) & "," & SqlText(backupPath) & "," &
            groupCount.ToString(System.Globalization.CultureInfo.InvariantCulture) & "," &
            rowCount.ToString(System.Globalization.CultureInfo.InvariantCulture) &
            ",'IN_PROGRESS'," & SqlText(initialVerificationStatus) & ",'')")

        ' @@Identity returns the last autonumber generated on this connection, so it has to run
        ' right after the insert on the same connection.
        Dim rs As ADODB.Recordset = connection.Execute("Select @@Identity As HistoryId")
        Try
            If rs.EOF Then Throw New InvalidOperationException("Duplicate removal history identity was not created.")
            Return CLng(rs.Fields("HistoryId").Value)
        Finally
            If rs IsNot Nothing AndAlso rs.State = 1 Then rs.Close()
        End Try
    End Function

    ''' <summary>
    ''' Snapshots one grid row as displayed; the quantity is a parameter so the same row can be
    ''' logged before merging and again with the merged total.
    ''' </summary>
    Private Sub InsertDuplicateRemovalHistoryDetail(connection As ADODB.Connection, historyId As Long, gridRow As DataGridViewRow, rowType As String, quantity As Double)
        connection.Execute(
            "Insert Into DuplicateBatchRemovalHistoryDetail " &
            "(HistoryId,ProductNo,ProductName,BatchNo,BatchRow,RowType,Quantity,OpeningQty,MRP,SaleRate," &
            "PurchaseRate,Expiry) Values (" &
            historyId.ToString(System.Globalization.CultureInfo.InvariantCulture) & "," &
            CLng(Val(DbText(gridRow.Cells("ProductNo").Value))).ToString(System.Globalization.CultureInfo.InvariantCulture) & "," &
            SqlText(DbText(gridRow.Cells("ProductName").Value)) & "," &
            SqlText(DbText(gridRow.Cells("BatchNo").Value).Trim()) & "," &
            SqlText(DbText(gridRow.Cells("BatchSerial").Value)) & "," &
            SqlText(rowType) & "," &
            SqlNumber(quantity) & "," &
            SqlNumber(Val(DbText(gridRow.Cells("OpeningQuantity").Value))) & "," &
            SqlNumber(Val(DbText(gridRow.Cells("MRP").Value))) & "," &
            SqlNumber(Val(DbText(gridRow.Cells("SaleRate").Value))) & "," &
            SqlNumber(Val(DbText(gridRow.Cells("PurchaseRate").Value))) & "," &
            SqlText(DbText(gridRow.Cells("Expiry").Value)) & ")")
    End Sub

    ''' <summary>
    ''' Overwrites status, verification status and notes of one header; used before commit, after
    ''' verification and in the post-commit error path.
    ''' </summary>
    Private Sub UpdateDuplicateRemovalHistory(connection As ADODB.Connection, historyId As Long, status As String, verificationStatus As String, notes As String)
        connection.Execute(
            "Update DuplicateBatchRemovalHistory Set " &
            "Status=" & SqlText(status) & ", " &
            "VerificationStatus=" & SqlText(verificationStatus) & ", " &
            "Notes=" & SqlText(notes) &
            " Where HistoryId=" & historyId.ToString(System.Globalization.CultureInfo.InvariantCulture))
    End Sub

    ''' <summary>
    ''' Wraps a string literal in quotes and doubles apostrophes, so it's becomes 'it''s'; Nothing
    ''' becomes an empty literal.
    ''' </summary>
    Private Shared Function SqlText(value As String) As String
        Return "'" & If(value, String.Empty).Replace("'", "''") & "'"
    End Function

    ''' <summary>
    ''' Invariant culture keeps the decimal point a dot whatever the machine's regional settings; up
    ''' to twelve decimals, with trailing zeros dropped.
    ''' </summary>
    Private Shared Function SqlNumber(value As Double) As String
        Return value.ToString("0.############", System.Globalization.CultureInfo.InvariantCulture)
    End Function

    ''' <summary>
    ''' Nothing and DBNull both become empty text, which Val then reads as 0.
    ''' </summary>
    Private Shared Function DbText(value As Object) As String
        If value Is Nothing OrElse Convert.IsDBNull(value) Then Return String.Empty
        Return value.ToString()
    End Function

    ''' <summary>
    ''' Values that are not dates become empty text; valid dates are shown as a two-digit month, a
    ''' slash and a four-digit year.
    ''' </summary>
    Private Shared Function DbDateText(value As Object) As String
        If value Is Nothing OrElse Convert.IsDBNull(value) OrElse Not IsDate(value) Then
            Return String.Empty
        End If
        Return Format(CDate(value), "MM/yyyy")
    End Function

End Class
