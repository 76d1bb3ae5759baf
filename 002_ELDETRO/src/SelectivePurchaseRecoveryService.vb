' Compares the Purchase records in a date range between a chosen source ACCDB and the current
' company ACCDB, then copies the chosen records from source into current. BuildPreview issues only
' SELECT queries. It classifies each SNO into a row of an in-memory preview table and snapshots
' the source file's size and write time. Execute later receives that preview and the chosen SNOs,
' rechecks them against live data, takes a verified file-copy backup, and writes every SNO inside
' one transaction on the current database. Stock is hashed before and after the writes, and any
' difference rolls the whole batch back; after commit the details are compared again on new
' connections. An audit log is written under the work area whether the run succeeds or fails after
' the backup step starts.
Imports System.Data.OleDb
Imports System.Globalization
Imports System.IO
Imports System.Security.Cryptography
Imports System.Text

''' <summary>
''' An instance holds only the current database path and password. Every operation opens and
''' disposes its own connections, so no connection stays open between BuildPreview, ReadDetails and
''' Execute.
''' </summary>
Friend NotInheritable Class SelectivePurchaseRecoveryService

    ''' <summary>
    ''' Result of ReadDetailMetrics for one SNO: the PurchaseDetail line count and the summed amount
    ''' column. Amount stays 0 when no amount column exists or the sum comes back null.
    ''' </summary>
    Private NotInheritable Class DetailMetrics
        Friend Count As Integer
        Friend Amount As Decimal
    End Class

    ''' <summary>
    ''' One column as reported by the provider's schema table. ProviderType and Size configure the
    ''' insert parameters. IsAutoIncrement keeps the column out of both inserts and row comparisons.
    ''' </summary>
    Private NotInheritable Class TargetColumn
        Friend Name As String
        Friend ProviderType As OleDbType
        Friend Size As Integer
        Friend IsAutoIncrement As Boolean
    End Class

    ''' <summary>
    ''' Captured in ReplacePurchaseRecord before anything is deleted: the source rows of one side
    ''' table plus one WHERE clause and parameter list. That clause is reused for the DELETE in
    ''' current, the reselect after insert, and verification, so all of them address the same rows.
    ''' </summary>
    Private NotInheritable Class LinkedTableCopy
        Friend TableName As String
        Friend Rows As DataTable
        Friend SelectSql As String
        Friend SelectParameters() As Object
        Friend DeleteSql As String
        Friend DeleteParameters() As Object
    End Class

    ''' <summary>
    ''' Describes the pre-recovery file copy. Its counts are read from the copy itself after they
    ''' have matched the live file.
    ''' </summary>
    Private NotInheritable Class BackupInfo
        Friend Path As String
        Friend Sha256 As String
        Friend PurchaseCount As Integer
        Friend PurchaseDetailCount As Integer
    End Class

    ''' <summary>
    ''' Normalized to a full path in the constructor, so the case-insensitive path comparisons in
    ''' BuildPreview and ValidateExecutionRequest compare like with like.
    ''' </summary>
    Private ReadOnly _currentPath As String
    ''' <summary>
    ''' Password for the current file only. The source password is detected in BuildPreview and
    ''' carried on the preview instead.
    ''' </summary>
    Private ReadOnly _currentPassword As String

    Friend Sub New(currentPath As String, currentPassword As String)
        _currentPath = Path.GetFullPath(currentPath)
        _currentPassword = currentPassword
    End Sub

    Friend ReadOnly Property CurrentDatabasePath As String
        Get
            Return _currentPath
        End Get
    End Property

    ''' <summary>
    ''' Builds the review table without changing either database. Each source Purchase dated in the
    ''' range gets one row. Its Status, Action and Reason come from header presence, the deletion
    ''' audit, detail counts and detail amounts. Current Purchases in the range whose SNO is absent
    ''' from the source get a 'Not In Source' row. Throws on a bad or identical path, a reversed
    ''' range, an undetectable password, a missing table or column, or a company-name mismatch.
    ''' </summary>
    Friend Function BuildPreview(sourcePath As String,
                                 fromDate As Date,
                                 toDate As Date,
                                 progress As Action(Of String)) As SelectivePurchasePreview

        If String.IsNullOrWhiteSpace(sourcePath) Then Throw New InvalidOperationException("Select a source ACCDB file.")

        ' Normalizing before the equality check below means a relative and an absolute spelling of
        ' the same file are recognised as the same file.
        sourcePath = Path.GetFullPath(sourcePath)
        If Not File.Exists(sourcePath) Then Throw New FileNotFoundException("The selected source database was not found.", sourcePath)
        If String.Equals(sourcePath, _currentPath, StringComparison.OrdinalIgnoreCase) Then Throw New InvalidOperationException("The source and current databases cannot be the same file.")
        If Not File.Exists(_currentPath) Then Throw New FileNotFoundException("The current company database was not found.", _currentPath)
        ' Only the date parts are compared, so a single-day range where both dates are equal is
        ' accepted.
        If toDate.Date < fromDate.Date Then Throw New InvalidOperationException("To Date cannot be earlier than From Date.")

        Report(progress, "Checking the source database password and schema...")
        ' sourcePassword is handed to the detection call and then stored on the preview and used
        ' for the source connection. Whatever value it holds after a True result is what every
        ' later source connection uses.
        Dim sourcePassword As String = String.Empty
        If Not pms.JK_DetectKnownAccdbPasswordForRuntime(sourcePath, sourcePassword, pms.D_pwd) Then
            Throw New InvalidOperationException("PMS could not open the selected ACCDB with any known database password.")
        End If

        Dim preview As New SelectivePurchasePreview()
        preview.SourcePath = sourcePath
        preview.CurrentPath = _currentPath
        preview.SourcePassword = sourcePassword
        preview.FromDate = fromDate.Date
        preview.ToDate = toDate.Date
        ' Size and UTC last-write time are snapshotted here. ValidateExecutionRequest compares
        ' both before any write, so a source file altered after preview blocks Execute until a new
        ' preview is built.
        preview.SourceLength = New FileInfo(sourcePath).Length
        preview.SourceLastWriteUtc = File.GetLastWriteTimeUtc(sourcePath)
        preview.WarningText = String.Empty
        preview.Rows = CreatePreviewTable()

        Using source As New OleDbConnection(pms.JK_BuildAccdbConnectionString(sourcePath, sourcePassword, ""))
            Using current As New OleDbConnection(pms.JK_BuildAccdbConnectionString(_currentPath, _currentPassword, ""))
                source.Open()
                current.Open()
                ' Both files must have the four core tables and key columns before anything is
                ' compared. The first missing item is reported with its 'source' or 'current'
                ' label.
                RequireRecoverySchema(source, "source")
                RequireRecoverySchema(current, "current")

                Dim sourceCompany = ReadCompanyName(source)
                Dim currentCompany = ReadCompanyName(current)
                ' The display name falls back to the source file name when no company name can be
                ' read.
                preview.CompanyName = If(sourceCompany.Length > 0, sourceCompany, Path.GetFileNameWithoutExtension(sourcePath))
                ' Names are compared after NormalizeIdentity upper-cases them and strips
                ' everything but letters and digits, so punctuation and spacing differences still
                ' match. If either side has no readable name, the check is skipped rather than
                ' failing.
                If sourceCompany.Length > 0 AndAlso
                   currentCompany.Length > 0 AndAlso
                   Not String.Equals(NormalizeIdentity(sourceCompany), NormalizeIdentity(currentCompany), StringComparison.OrdinalIgnoreCase) Then
                    Throw New InvalidOperationException("Company validation failed." & Environment.NewLine & "Source: " & sourceCompany & Environment.NewLine & "Current: " & currentCompany)
                End If

                ' A financial-year mismatch only sets WarningText and does not stop the preview,
                ' unlike the company check. It is also skipped when either side yields no range.
                Dim sourceFinancialYear = ReadFinancialYear(source)
                Dim currentFinancialYear = ReadFinancialYear(current)
                If sourceFinancialYear.Length > 0 AndAlso currentFinancialYear.Length > 0 AndAlso sourceFinancialYear <> currentFinancialYear Then
                    preview.WarningText = "Financial-year information differs. Source: " & sourceFinancialYear & "; Current: " & currentFinancialYear & ". Review before recovery."
                End If

                Report(progress, "Reading Purchase headers for the selected date range...")
                ' The upper bound is the day after toDate with a strict '<', so rows on toDate are
                ' included at any time of day. For a range from day D to day E, the query asks for
                ' Sdate >= D midnight and < midnight of E plus one.
                Dim sourcePurchases = QueryTable(source,
                    "SELECT * FROM [Purchase] WHERE [Sdate] >= ? AND [Sdate] < ? ORDER BY [Sdate], [Sno]",
                    New Object() {fromDate.Date, toDate.Date.AddDays(1)}, Nothing)

                ' Case-insensitive set of source SNOs, used by the second pass to find current
                ' Purchases that the source does not contain.
                Dim sourceSnos As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase)
                Dim total = sourcePurchases.Rows.Count
                Dim index = 0
                For Each sourceRow As DataRow In sourcePurchases.Rows
                    index += 1
                    ' Progress is reported on the first row, every 20th row and the last row. For
                    ' 45 rows that is rows 1, 20, 40 and 45.
                    If index = 1 OrElse index Mod 20 = 0 OrElse index = total Then
                        Report(progress, "Comparing Purchase " & index.ToString(CultureInfo.InvariantCulture) & " of " & total.ToString(CultureInfo.InvariantCulture) & "...")
                    End If

                    Dim sno = ValueText(sourceRow, "Sno")
                    ' Rows with a blank SNO are skipped entirely: they get no preview row and are
                    ' not added to sourceSnos.
                    If sno.Length = 0 Then Continue For
                    ' If the source holds the same SNO twice, two preview rows are added.
                    ' RevalidateSelectedRows then refuses that SNO because it requires exactly one
                    ' preview row.
                    sourceSnos.Add(sno)

                    ' Each source SNO costs its own queries: a header lookup in current, detail
                    ' metrics on both sides, and the DeleRec lookup when the header is absent.
                    Dim currentPurchases = QueryTable(current, "SELECT TOP 1 * FROM [Purchase] WHERE [Sno] = ?", New Object() {sno}, Nothing)
                    Dim sourceMetrics = ReadDetailMetrics(source, sno, Nothing)
                    Dim currentMetrics = ReadDetailMetrics(current, sno, Nothing)
                    ' The deletion audit is consulted only when current lacks the header. A
                    ' present header makes hasDeleteAudit False whatever DeleRec contains.
                    Dim hasDeleteAudit = currentPurchases.Rows.Count = 0 AndAlso HasDeletionAudit(current, sno)

                    Dim status As String
                    Dim recoveryAction As String
                    Dim reason As String
                    ' The order of the tests decides the status. Missing-header cases come first,
                    ' then the line-count comparison, then the amounts. Example: 5 source lines
                    ' against 3 current lines is eligible for repair; 4 against 4 with amounts
                    ' 100.00 and 100.50 gives 'Different'; 0 against 0 gives 'Same'.
                    If currentPurchases.Rows.Count = 0 AndAlso hasDeleteAudit Then
                        status = "Intentionally Deleted"
                        recoveryAction = "Review only - recovery blocked"
                        reason = "Blocked: the current database DeleRec audit records this Purchase SNO as intentionally deleted. Automatic recovery will not recreate it."
                    ElseIf currentPurchases.Rows.Count = 0 Then
                        status = "Missing In Current"
                        recoveryAction = "Review only - insertion not enabled"
                        reason = "Review only: the current Purchase header is also missing. This safe recovery version does not insert an entirely missing Purchase record."
                    ElseIf sourceMetrics.Count > currentMetrics.Count Then
                        ' Zero current lines gets its own label but the same action as a short
                        ' set, because both satisfy source count > current count.
                        status = If(currentMetrics.Count = 0, "Missing Details", "Current Has Fewer Details")
                        recoveryAction = "Auto-select: repair details from source"
                        reason = "Eligible: source has " & sourceMetrics.Count.ToString(CultureInfo.InvariantCulture) & " detail row(s), while current has " & currentMetrics.Count.ToString(CultureInfo.InvariantCulture) & ". Repair replaces PurchaseDetail only; Purchase header, accounting and Stock remain untouched."
                    ElseIf sourceMetrics.Count < currentMetrics.Count Then
                        status = "Source Has Fewer Details"
                        recoveryAction = "Ignore - source has fewer detail rows"
                        reason = "Ignored for safety: source has only " & sourceMetrics.Count.ToString(CultureInfo.InvariantCulture) & " detail row(s), while current has " & currentMetrics.Count.ToString(CultureInfo.InvariantCulture) & ". The fuller current details cannot be overwritten by this backup."
                    ElseIf AmountsEqual(sourceMetrics.Amount, currentMetrics.Amount) Then
                        status = "Same"
                        recoveryAction = "No action"
                        reason = "No recovery needed: source and current detail counts and amounts match."
                    Else
                        status = "Different"
                        recoveryAction = "Advanced review required"
                        reason = "Review both sides: detail counts match, but the total amounts differ. This is not auto-selected; Replace Current Record may be chosen only after manual review."
                    End If

                    ' Descriptive fields come from the source header. CurrentLines and
                    ' CurrentAmount are the snapshot that RevalidateSelectedRows compares with
                    ' live data, and SourceLines is what its count rules use.
                    Dim previewRow = preview.Rows.NewRow()
                    ' Every row starts unselected, including eligible ones. The Action text is
                    ' only a suggestion for the caller's selection.
                    previewRow("Selected") = False
                    previewRow("Status") = status
                    previewRow("Sno") = sno
                    ' ValueDate yields DBNull for a missing or unparsable date, which the Date
                    ' column of the preview table accepts.
                    previewRow("EntryDate") = ValueDate(sourceRow, "Sdate")
                    previewRow("InvoiceNo") = ValueText(sourceRow, "InvNo")
                    previewRow("InvoiceDate") = ValueDate(sourceRow, "InvDate")
                    previewRow("PartyCode") = ValueText(sourceRow, "Pcode")
                    ' The party name is looked up in the source database, to match the source
                    ' header's party code.
                    previewRow("Party") = ReadPartyName(source, ValueText(sourceRow, "Pcode"))
                    previewRow("SourceLines") = sourceMetrics.Count
                    previewRow("CurrentLines") = currentMetrics.Count
                    previewRow("SourceAmount") = sourceMetrics.Amount
                    previewRow("CurrentAmount") = currentMetrics.Amount
                    previewRow("Action") = recoveryAction
                    previewRow("Reason") = reason
                    ' Execute reads these two flags to refuse restoring an audited deletion or a
                    ' record that had no current header at preview time.
                    previewRow("HasCurrentHeader") = currentPurchases.Rows.Count > 0
                    previewRow("HasDeleteAudit") = hasDeleteAudit
                    preview.Rows.Rows.Add(previewRow)
                Next

                Report(progress, "Checking for current Purchases that are unavailable in the source...")
                ' The same date window is queried on current so that records existing only there
                ' can be listed for review.
                Dim currentPurchasesForReview = QueryTable(current,
                    "SELECT * FROM [Purchase] WHERE [Sdate] >= ? AND [Sdate] < ? ORDER BY [Sdate], [Sno]",
                    New Object() {fromDate.Date, toDate.Date.AddDays(1)}, Nothing)
                For Each currentPurchase As DataRow In currentPurchasesForReview.Rows
                    Dim sno = ValueText(currentPurchase, "Sno")
                    ' SNOs already seen in the source pass are skipped, so this pass adds rows
                    ' only for SNOs the source lacks.
                    If sno.Length = 0 OrElse sourceSnos.Contains(sno) Then Continue For

                    Dim metrics = ReadDetailMetrics(current, sno, Nothing)
                    Dim previewRow = preview.Rows.NewRow()
                    previewRow("Selected") = False
                    previewRow("Status") = "Not In Source"
                    previewRow("Sno") = sno
                    previewRow("EntryDate") = ValueDate(currentPurchase, "Sdate")
                    previewRow("InvoiceNo") = ValueText(currentPurchase, "InvNo")
                    previewRow("InvoiceDate") = ValueDate(currentPurchase, "InvDate")
                    previewRow("PartyCode") = ValueText(currentPurchase, "Pcode")
                    previewRow("Party") = ReadPartyName(current, ValueText(currentPurchase, "Pcode"))
                    ' These rows cannot complete Execute. With SourceLines 0,
                    ' RevalidateSelectedRows rejects any current count above zero and rejects
                    ' Repair mode outright. In Replace mode with zero current lines,
                    ' ValidateDependencies finds no source header and throws.
                    previewRow("SourceLines") = 0
                    previewRow("CurrentLines") = metrics.Count
                    previewRow("SourceAmount") = 0D
                    previewRow("CurrentAmount") = metrics.Amount
                    previewRow("Action") = "Review only - source has no replacement"
                    previewRow("Reason") = "Review only: this current Purchase is not present in the selected source database. It will remain unchanged."
                    previewRow("HasCurrentHeader") = True
                    previewRow("HasDeleteAudit") = False
                    preview.Rows.Rows.Add(previewRow)
                Next
            End Using
        End Using

        Report(progress, "Preview ready. No data has been changed.")
        Return preview
    End Function

    ''' <summary>
    ''' Loads one SNO's PurchaseDetail rows from either the source, using the preview's detected
    ''' password, or the current file, for side-by-side display. When Product has PNO1 and PNAME, a
    ''' LEFT JOIN adds ProductName so detail rows without a matching product still appear. The first
    ''' query orders by AutoInc; if it throws for any reason, the same join runs unordered. Without
    ''' those Product columns the bare detail rows are returned.
    ''' </summary>
    Friend Function ReadDetails(preview As SelectivePurchasePreview,
                                fromSource As Boolean,
                                sno As String) As DataTable

        If preview Is Nothing Then Throw New ArgumentNullException(NameOf(preview))
        Dim databasePath = If(fromSource, preview.SourcePath, _currentPath)
        Dim password = If(fromSource, preview.SourcePassword, _currentPassword)

        Using connection As New OleDbConnection(pms.JK_BuildAccdbConnectionString(databasePath, password, ""))
            connection.Open()
            Dim productColumns = GetColumns(connection, "Product")
            ' GetColumns stores upper-cased names in a case-insensitive set, so the upper-case
            ' literals match any stored spelling.
            If productColumns.Contains("PNO1") AndAlso productColumns.Contains("PNAME") Then
                Try
                    Return QueryTable(connection,
                        "SELECT d.*, p.[PName] AS [ProductName] FROM [PurchaseDetail] AS d LEFT JOIN [Product] AS p ON d.[Pno1] = p.[Pno1] WHERE d.[Sno] = ? ORDER BY d.[AutoInc]",
                        New Object() {sno}, Nothing)
                Catch
                    Return QueryTable(connection,
                        "SELECT d.*, p.[PName] AS [ProductName] FROM [PurchaseDetail] AS d LEFT JOIN [Product] AS p ON d.[Pno1] = p.[Pno1] WHERE d.[Sno] = ?",
                        New Object() {sno}, Nothing)
                End Try
            End If

            Return QueryTable(connection, "SELECT * FROM [PurchaseDetail] WHERE [Sno] = ?", New Object() {sno}, Nothing)
        End Using
    End Function

    ''' <summary>
    ''' Applies the chosen mode to the selected SNOs. Steps: request checks, the server-only gate,
    ''' the audit header, a verified backup, a schema recheck, per-SNO revalidation against the
    ''' preview, master-record checks, the Stock snapshot, then one transaction for all SNOs. Commit
    ''' requires an unchanged Stock hash, after which details are rechecked on new connections. Any
    ''' failure inside the outer Try is added to the audit, the log write is attempted, and the
    ''' exception is rethrown; a backup already made stays on disk.
    ''' </summary>
    Friend Function Execute(preview As SelectivePurchasePreview,
                            selectedSnos As IList(Of String),
                            mode As SelectivePurchaseRecoveryMode,
                            progress As Action(Of String)) As SelectivePurchaseRecoveryResult

        ' A failure here or at the server-only gate throws before the Try below, so no audit log
        ' is written for it.
        ValidateExecutionRequest(preview, selectedSnos)
        If Not JK_CanRunServerDatabaseMaintenance("Selective Data Recovery", False) Then
            Throw New InvalidOperationException("Selective Data Recovery is a server-only database operation.")
        End If

        Dim audit As New StringBuilder()
        ' One timestamp names both the backup file and the audit log, so the two can be paired by
        ' their yyyyMMdd_HHmmss_fff suffix.
        Dim timestamp = DateTime.Now
        AppendAudit(audit, "Started", timestamp.ToString("yyyy-MM-dd HH:mm:ss", CultureInfo.InvariantCulture))
        AppendAudit(audit, "Operator", If(String.IsNullOrWhiteSpace(pms.LoginOperator), "Unknown", pms.LoginOperator))
        AppendAudit(audit, "Mode", mode.ToString())
        AppendAudit(audit, "Source", preview.SourcePath)
        AppendAudit(audit, "Current", _currentPath)
        AppendAudit(audit, "Date range", preview.FromDate.ToString("yyyy-MM-dd") & " to " & preview.ToDate.ToString("yyyy-MM-dd"))
        AppendAudit(audit, "Selected records", selectedSnos.Count.ToString(CultureInfo.InvariantCulture))

        Dim result As New SelectivePurchaseRecoveryResult()
        ' CreateAuditPath creates the folder immediately, so the result carries a log path even
        ' when the run fails later.
        Dim auditPath = CreateAuditPath(timestamp)
        result.AuditPath = auditPath

        Try
            Report(progress, "Creating and validating the mandatory pre-recovery backup...")
            ' The backup uses its own connection, opened and closed before the recovery
            ' connections. A count mismatch there throws before anything is written to current.
            Dim backup = CreateVerifiedBackup(timestamp)
            result.BackupPath = backup.Path
            result.BackupSha256 = backup.Sha256
            AppendAudit(audit, "Backup", backup.Path)
            AppendAudit(audit, "Backup SHA-256", backup.Sha256)
            AppendAudit(audit, "Backup Purchase rows", backup.PurchaseCount.ToString(CultureInfo.InvariantCulture))
            AppendAudit(audit, "Backup PurchaseDetail rows", backup.PurchaseDetailCount.ToString(CultureInfo.InvariantCulture))

            Using source As New OleDbConnection(pms.JK_BuildAccdbConnectionString(preview.SourcePath, preview.SourcePassword, ""))
                Using current As New OleDbConnection(pms.JK_BuildAccdbConnectionString(_currentPath, _currentPassword, ""))
                    source.Open()
                    current.Open()
                    RequireRecoverySchema(source, "source")
                    RequireRecoverySchema(current, "current")
                    ' Revalidation compares live current data with the preview snapshot. Any edit
                    ' to a selected SNO in current since the preview stops the run before the
                    ' transaction begins.
                    RevalidateSelectedRows(preview, current, selectedSnos, mode)
                    ' Missing party and product masters are collected across all SNOs before the
                    ' call fails, so one run reports them together.
                    ValidateDependencies(source, current, selectedSnos)

                    Report(progress, "Capturing Stock signature before recovery...")
                    ' Read without a transaction while nothing has been written yet. The after
                    ' value is read through the transaction so that it sees this connection's
                    ' uncommitted changes.
                    Dim stockBefore = ComputeStockSignature(current, Nothing)
                    AppendAudit(audit, "Stock signature before", stockBefore)

                    ' All SNOs share one transaction on current, so a failure on any SNO, or in
                    ' the Stock check, undoes the whole batch. Source reads pass no transaction
                    ' because they run on a different connection.
                    Using transaction = current.BeginTransaction()
                        Try
                            Dim index = 0
                            For Each selectedSno In selectedSnos
                                index += 1
                                Report(progress, "Recovering Purchase " & index.ToString(CultureInfo.InvariantCulture) & " of " & selectedSnos.Count.ToString(CultureInfo.InvariantCulture) & " (SNO " & selectedSno & ")...")

                                Dim detailCount As Integer
                                ' Any mode other than RepairMissingDetails takes the full-replace
                                ' path.
                                If mode = SelectivePurchaseRecoveryMode.RepairMissingDetails Then
                                    detailCount = RepairPurchaseDetails(source, current, transaction, selectedSno)
                                Else
                                    detailCount = ReplacePurchaseRecord(source, current, transaction, selectedSno, audit)
                                End If

                                result.RecoveredRecords += 1
                                result.RecoveredDetailRows += detailCount
                                AppendAudit(audit, "Recovered SNO " & selectedSno, detailCount.ToString(CultureInfo.InvariantCulture) & " detail row(s)")
                            Next

                            Report(progress, "Verifying that Stock is unchanged...")
                            Dim stockAfter = ComputeStockSignature(current, transaction)
                            AppendAudit(audit, "Stock signature after", stockAfter)
                            ' The hex digests are compared ordinally. A Stock difference seen
                            ' through this connection throws here, and the Catch below rolls back
                            ' every SNO.
                            If Not String.Equals(stockBefore, stockAfter, StringComparison.Ordinal) Then
                                Throw New InvalidOperationException("Stock verification failed. The recovery transaction was rolled back.")
                            End If

                            ' StockSignature is set before Commit, so the result also holds it if
                            ' Commit throws. The rethrow then means that result is not returned.
                            result.StockSignature = stockAfter
                            transaction.Commit()
                            AppendAudit(audit, "Transaction", "COMMITTED")
                        Catch
                            ' A failing Rollback is swallowed, so the original exception is the
                            ' one that propagates after 'ROLLED BACK' is logged.
                            Try
                                transaction.Rollback()
                            Catch
                            End Try
                            AppendAudit(audit, "Transaction", "ROLLED BACK")
                            Throw
                        End Try
                    End Using
                End Using
            End Using

            Report(progress, "Running final detail-count verification...")
            ' Runs after commit, on new connections, against persisted data. A mismatch here
            ' throws into the outer Catch and is logged as a failure; the committed changes
            ' remain.
            VerifyCommittedResult(preview, selectedSnos)
            AppendAudit(audit, "Final verification", "PASSED")
            AppendAudit(audit, "Completed", DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss", CultureInfo.InvariantCulture))
            WriteAudit(auditPath, audit.ToString())
            Report(progress, "Recovery completed and verified.")
            Return result
        Catch ex As Exception
            AppendAudit(audit, "Failure", ex.GetType().Name & ": " & ex.Message)
            AppendAudit(audit, "Completed", DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss", CultureInfo.InvariantCulture))
            ' Writing the log is attempted once here, and any IO error is swallowed so the
            ' recovery exception is the one rethrown.
            Try
                WriteAudit(auditPath, audit.ToString())
            Catch
            End Try
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Checks that run before any file or database work: a preview exists, at least one SNO is
    ''' chosen, and the preview was built for this instance's current path. The source file's size
    ''' and last-write time must still equal the preview snapshot, and the current file must lie
    ''' inside the configured work area. None of these checks opens a database.
    ''' </summary>
    Private Sub ValidateExecutionRequest(preview As SelectivePurchasePreview,
                                         selectedSnos As IList(Of String))

        If preview Is Nothing Then Throw New InvalidOperationException("Load a fresh preview before recovery.")
        If selectedSnos Is Nothing OrElse selectedSnos.Count = 0 Then Throw New InvalidOperationException("Select at least one eligible Purchase record.")
        ' preview.CurrentPath is normalized again before comparing, in case the preview object was
        ' filled with a non-normalized path.
        If Not String.Equals(Path.GetFullPath(preview.CurrentPath), _currentPath, StringComparison.OrdinalIgnoreCase) Then
            Throw New InvalidOperationException("The current company database changed after preview. Close this form and start again.")
        End If

        Dim sourceInfo As New FileInfo(preview.SourcePath)
        If Not sourceInfo.Exists OrElse
           sourceInfo.Length <> preview.SourceLength OrElse
           File.GetLastWriteTimeUtc(preview.SourcePath) <> preview.SourceLastWriteUtc Then
            Throw New InvalidOperationException("The source database changed after preview. Load the preview again.")
        End If

        If Not JK_IsOperationalDatabasePathInWorkArea(_currentPath) Then
            Throw New InvalidOperationException("Recovery is blocked because the current database is outside the configured WArea.")
        End If
    End Sub

    ''' <summary>
    ''' Rechecks each selected SNO against its preview row and live current data. An SNO is refused
    ''' when it is absent or duplicated in the preview, carries a deletion audit, or has lost its
    ''' current header. It is also refused when its current line count or amount differs from the
    ''' preview, or its source has fewer lines than current. In Repair mode the source must have
    ''' strictly more lines. Example: 5 source lines against 3 current lines passes both modes; 4
    ''' against 4 passes only Replace.
    ''' </summary>
    Private Sub RevalidateSelectedRows(preview As SelectivePurchasePreview,
                                       current As OleDbConnection,
                                       selectedSnos As IList(Of String),
                                       mode As SelectivePurchaseRecoveryMode)

        For Each sno In selectedSnos
            ' Single quotes are doubled so that an SNO containing an apostrophe still forms a
            ' valid DataTable filter literal.
            Dim rows = preview.Rows.Select("Sno = '" & sno.Replace("'", "''") & "'")
            If rows.Length <> 1 Then Throw New InvalidOperationException("SNO " & sno & " is not present exactly once in the preview.")

            Dim previewRow = rows(0)
            If CBool(previewRow("HasDeleteAudit")) Then
                Throw New InvalidOperationException("SNO " & sno & " has an intentional deletion audit and cannot be restored here.")
            End If
            If Not CBool(previewRow("HasCurrentHeader")) Then
                Throw New InvalidOperationException("SNO " & sno & " has no current Purchase header. Insert-missing recovery is not enabled in this version.")
            End If

            ' The preview flag alone is not enough; the header must still exist in current at
            ' execution time.
            Dim currentHeader = QueryTable(current, "SELECT TOP 1 [Sno] FROM [Purchase] WHERE [Sno] = ?", New Object() {sno}, Nothing)
            If currentHeader.Rows.Count = 0 Then
                Throw New InvalidOperationException("SNO " & sno & " changed after preview. Load a fresh preview.")
            End If

            Dim currentMetrics = ReadDetailMetrics(current, sno, Nothing)
            Dim previewCurrentLines = Convert.ToInt32(previewRow("CurrentLines"), CultureInfo.InvariantCulture)
            ' Amounts are compared with the same 0.01 tolerance that BuildPreview used, so
            ' rounding alone does not count as a change.
            Dim previewCurrentAmount = Convert.ToDecimal(previewRow("CurrentAmount"), CultureInfo.InvariantCulture)
            If currentMetrics.Count <> previewCurrentLines OrElse
               Not AmountsEqual(currentMetrics.Amount, previewCurrentAmount) Then
                Throw New InvalidOperationException("SNO " & sno & " detail data changed after preview. Load a fresh preview before recovery.")
            End If

            ' SourceLines comes from the preview, not from a new source read. The source file is
            ' guarded instead by the size and write-time check in ValidateExecutionRequest.
            Dim sourceLines = Convert.ToInt32(previewRow("SourceLines"), CultureInfo.InvariantCulture)
            If sourceLines < currentMetrics.Count Then
                Throw New InvalidOperationException("Recovery is blocked because the source has fewer detail rows than the current database. " &
                                                    "SNO " & sno & " has Source " & sourceLines.ToString(CultureInfo.InvariantCulture) &
                                                    " and Current " & currentMetrics.Count.ToString(CultureInfo.InvariantCulture) & ".")
            End If

            If mode = SelectivePurchaseRecoveryMode.RepairMissingDetails AndAlso
               Not sourceLines > currentMetrics.Count Then
                Throw New InvalidOperationException("Repair Missing/Short Details only accepts records where the source has more detail rows than the current database. " &
                                                    "SNO " & sno & " has Source " & sourceLines.ToString(CultureInfo.InvariantCulture) &
                                                    " and Current " & currentMetrics.Count.ToString(CultureInfo.InvariantCulture) & ".")
            End If
        Next
    End Sub

    ''' <summary>
    ''' For each selected SNO, the source header's party code and every distinct product code in its
    ''' source details must exist in current, so inserted rows do not reference absent masters. A
    ''' missing source header throws at once. Missing masters are gathered across all SNOs and
    ''' reported together, but only the first 20 are listed in the message. Blank codes are ignored.
    ''' </summary>
    Private Sub ValidateDependencies(source As OleDbConnection,
                                     current As OleDbConnection,
                                     selectedSnos As IList(Of String))

        Dim missingReferences As New List(Of String)()
        For Each sno In selectedSnos
            Dim header = QueryTable(source, "SELECT TOP 1 [Pcode] FROM [Purchase] WHERE [Sno] = ?", New Object() {sno}, Nothing)
            If header.Rows.Count = 0 Then Throw New InvalidOperationException("Source Purchase header not found for SNO " & sno & ".")

            Dim partyCode = ValueText(header.Rows(0), "Pcode")
            If partyCode.Length > 0 AndAlso Not RecordExists(current, "Party", "Pcode", partyCode, Nothing) Then
                missingReferences.Add("Party " & partyCode & " (SNO " & sno & ")")
            End If

            Dim products = QueryTable(source, "SELECT DISTINCT [Pno1] FROM [PurchaseDetail] WHERE [Sno] = ?", New Object() {sno}, Nothing)
            For Each product As DataRow In products.Rows
                Dim productCode = ValueText(product, "Pno1")
                If productCode.Length > 0 AndAlso Not RecordExists(current, "Product", "Pno1", productCode, Nothing) Then
                    missingReferences.Add("Product " & productCode & " (SNO " & sno & ")")
                End If
            Next
        Next

        If missingReferences.Count > 0 Then
            Throw New InvalidOperationException("Recovery stopped because referenced masters are missing in the current database:" & Environment.NewLine &
                                                String.Join(Environment.NewLine, missingReferences.Take(20).ToArray()))
        End If
    End Sub

    ''' <summary>
    ''' Replaces every PurchaseDetail row of one SNO in current with the source's rows and leaves
    ''' the header and other tables alone. The delete and insert run inside the caller's
    ''' transaction. The rows are then reread through that transaction and compared by content
    ''' signature, and a mismatch throws so the caller rolls back. Returns the number of rows now
    ''' stored for the SNO.
    ''' </summary>
    Private Function RepairPurchaseDetails(source As OleDbConnection,
                                           current As OleDbConnection,
                                           transaction As OleDbTransaction,
                                           sno As String) As Integer

        Dim sourceRows = QueryTable(source, "SELECT * FROM [PurchaseDetail] WHERE [Sno] = ?", New Object() {sno}, Nothing)
        ' An empty source set is refused before the delete, so a repair cannot leave the SNO with
        ' zero details.
        If sourceRows.Rows.Count = 0 Then Throw New InvalidOperationException("Source has no PurchaseDetail rows for SNO " & sno & ".")

        ExecuteNonQuery(current, transaction, "DELETE FROM [PurchaseDetail] WHERE [Sno] = ?", New Object() {sno})
        InsertRows(current, transaction, "PurchaseDetail", sourceRows)

        ' The transaction must be passed because commands on a connection with a pending
        ' transaction need it; the read then sees the uncommitted inserts.
        Dim recoveredRows = QueryTable(current, "SELECT * FROM [PurchaseDetail] WHERE [Sno] = ?", New Object() {sno}, transaction)
        VerifyRowsEquivalent(current, transaction, "PurchaseDetail", sourceRows, recoveredRows, "PurchaseDetail SNO " & sno)
        Return recoveredRows.Rows.Count
    End Function

    ''' <summary>
    ''' Full replacement for one SNO: header, details, and up to five side tables that exist on both
    ''' sides with the key column. Source side-table rows are captured before any delete. Side
    ''' tables, details and header are then deleted in that order, and header, details and side rows
    ''' are inserted in reverse order. Each table is verified by content signature inside the
    ''' transaction, linked row counts go to the audit, and the detail row count is returned.
    ''' </summary>
    Private Function ReplacePurchaseRecord(source As OleDbConnection,
                                           current As OleDbConnection,
                                           transaction As OleDbTransaction,
                                           sno As String,
                                           audit As StringBuilder) As Integer

        Dim sourcePurchase = QueryTable(source, "SELECT * FROM [Purchase] WHERE [Sno] = ?", New Object() {sno}, Nothing)
        ' Exactly one source header is required; zero or duplicates would either remove the
        ' current header without a replacement or insert more than one.
        If sourcePurchase.Rows.Count <> 1 Then
            Throw New InvalidOperationException("Source Purchase header count for SNO " & sno & " is " & sourcePurchase.Rows.Count.ToString(CultureInfo.InvariantCulture) & "; exactly one is required.")
        End If

        Dim sourceDetails = QueryTable(source, "SELECT * FROM [PurchaseDetail] WHERE [Sno] = ?", New Object() {sno}, Nothing)
        If sourceDetails.Rows.Count = 0 Then Throw New InvalidOperationException("Source has no PurchaseDetail rows for SNO " & sno & ".")

        Dim linkedCopies As New List(Of LinkedTableCopy)()
        ' An entry is added only when the table and its key column exist in both databases. The
        ' qualifier narrows the rows only when its column also exists on both sides; otherwise all
        ' rows with that key value are copied.
        AddLinkedCopyIfAvailable(source, current, transaction, linkedCopies, "PurReturnDetail", "CreditNo", sno, Nothing, Nothing)
        ' Adjustvalue rows are matched on FromNo with Type 6 or 7, both passed as parameters in
        ' the IN list.
        AddLinkedCopyIfAvailable(source, current, transaction, linkedCopies, "Adjustvalue", "FromNo", sno, "Type", New Object() {6, 7})
        AddLinkedCopyIfAvailable(source, current, transaction, linkedCopies, "Sdatadetail", "Sno", sno, "Stype", New Object() {"PUR"})
        AddLinkedCopyIfAvailable(source, current, transaction, linkedCopies, "Sizedata", "Rno", sno, "RecordOf", New Object() {"PUR"})
        AddLinkedCopyIfAvailable(source, current, transaction, linkedCopies, "Footerdetail", "Mno", sno, "Type", New Object() {"PUR"})

        ' Side tables are cleared first and the header last, the reverse of the insert order
        ' below.
        For Each copy In linkedCopies
            ExecuteNonQuery(current, transaction, copy.DeleteSql, copy.DeleteParameters)
        Next
        ExecuteNonQuery(current, transaction, "DELETE FROM [PurchaseDetail] WHERE [Sno] = ?", New Object() {sno})
        ExecuteNonQuery(current, transaction, "DELETE FROM [Purchase] WHERE [Sno] = ?", New Object() {sno})

        InsertRows(current, transaction, "Purchase", sourcePurchase)
        InsertRows(current, transaction, "PurchaseDetail", sourceDetails)

        Dim recoveredPurchase = QueryTable(current, "SELECT * FROM [Purchase] WHERE [Sno] = ?", New Object() {sno}, transaction)
        VerifyRowsEquivalent(current, transaction, "Purchase", sourcePurchase, recoveredPurchase, "Purchase SNO " & sno)

        Dim recoveredDetails = QueryTable(current, "SELECT * FROM [PurchaseDetail] WHERE [Sno] = ?", New Object() {sno}, transaction)
        VerifyRowsEquivalent(current, transaction, "PurchaseDetail", sourceDetails, recoveredDetails, "PurchaseDetail SNO " & sno)

        For Each copy In linkedCopies
            ' When the captured source set is empty, the current rows are deleted with none
            ' inserted, and verification then expects zero rows.
            If copy.Rows.Rows.Count > 0 Then InsertRows(current, transaction, copy.TableName, copy.Rows)
            Dim recoveredLinked = QueryTable(current, copy.SelectSql, copy.SelectParameters, transaction)
            VerifyRowsEquivalent(current, transaction, copy.TableName, copy.Rows, recoveredLinked, copy.TableName & " SNO " & sno)
            AppendAudit(audit, "Linked " & copy.TableName & " SNO " & sno, copy.Rows.Rows.Count.ToString(CultureInfo.InvariantCulture) & " row(s)")
        Next

        Return recoveredDetails.Rows.Count
    End Function

    ''' <summary>
    ''' Builds one LinkedTableCopy and adds it only when tableName exists in both databases and both
    ''' have keyColumn. The same WHERE clause serves the captured source SELECT, the later DELETE in
    ''' current, and the reselect. Example: Sdatadetail with key Sno '123' and qualifier Stype
    ''' {'PUR'} gives '[Sno] = ? AND [Stype] IN (?)' with parameters {'123', 'PUR'}.
    ''' </summary>
    Private Sub AddLinkedCopyIfAvailable(source As OleDbConnection,
                                         current As OleDbConnection,
                                         transaction As OleDbTransaction,
                                         copies As List(Of LinkedTableCopy),
                                         tableName As String,
                                         keyColumn As String,
                                         keyValue As Object,
                                         qualifierColumn As String,
                                         qualifierValues() As Object)

        If Not TableExists(source, tableName) OrElse Not TableExists(current, tableName, transaction) Then Return

        Dim sourceColumns = GetColumns(source, tableName)
        Dim currentColumns = GetColumns(current, tableName, transaction)
        ' Upper-cased because GetColumns stores upper-cased names.
        If Not sourceColumns.Contains(keyColumn.ToUpperInvariant()) OrElse Not currentColumns.Contains(keyColumn.ToUpperInvariant()) Then Return

        Dim whereClause = "[" & keyColumn & "] = ?"
        Dim parameters As New List(Of Object) From {keyValue}
        If qualifierColumn IsNot Nothing AndAlso
           qualifierValues IsNot Nothing AndAlso
           qualifierValues.Length > 0 AndAlso
           sourceColumns.Contains(qualifierColumn.ToUpperInvariant()) AndAlso
           currentColumns.Contains(qualifierColumn.ToUpperInvariant()) Then
            ' One '?' per qualifier value, so two values give 'IN (?,?)'. Their order follows the
            ' key parameter, matching the parameter list.
            whereClause &= " AND [" & qualifierColumn & "] IN (" & String.Join(",", Enumerable.Repeat("?", qualifierValues.Length).ToArray()) & ")"
            parameters.AddRange(qualifierValues)
        End If

        Dim copy As New LinkedTableCopy()
        copy.TableName = tableName
        copy.SelectSql = "SELECT * FROM [" & tableName & "] WHERE " & whereClause
        copy.SelectParameters = parameters.ToArray()
        copy.Rows = QueryTable(source, copy.SelectSql, copy.SelectParameters, Nothing)
        copy.DeleteSql = "DELETE FROM [" & tableName & "] WHERE " & whereClause
        ' A second ToArray gives the delete its own array instead of sharing the select's.
        copy.DeleteParameters = parameters.ToArray()
        copies.Add(copy)
    End Sub

    ''' <summary>
    ''' Inserts each row using only columns that exist in both the DataTable and the target schema
    ''' and are not auto-increment. The target therefore assigns its own counter values, and
    ''' source-only columns are dropped. The parameters are built once with the target's provider
    ''' types and sizes, then reused for every row by replacing their values. They are positional,
    ''' so their order must match the column list in the SQL. An empty DataTable returns before the
    ''' schema is read.
    ''' </summary>
    Private Sub InsertRows(connection As OleDbConnection,
                           transaction As OleDbTransaction,
                           tableName As String,
                           rows As DataTable)

        If rows.Rows.Count = 0 Then Return

        Dim targetSchema = GetTargetSchema(connection, transaction, tableName)
        Dim sourceColumns = New HashSet(Of String)(rows.Columns.Cast(Of DataColumn)().Select(Function(c) c.ColumnName), StringComparer.OrdinalIgnoreCase)
        Dim commonTargets = targetSchema.Where(Function(c) Not c.IsAutoIncrement AndAlso sourceColumns.Contains(c.Name)).ToList()
        ' With no shared insertable columns the insert cannot be built, so the table is reported
        ' by name instead.
        If commonTargets.Count = 0 Then Throw New InvalidOperationException("No compatible columns were found for table " & tableName & ".")

        Dim sql = "INSERT INTO [" & tableName & "] (" &
                  String.Join(",", commonTargets.Select(Function(c) "[" & c.Name & "]").ToArray()) &
                  ") VALUES (" & String.Join(",", Enumerable.Repeat("?", commonTargets.Count).ToArray()) & ")"

        Using command As New OleDbCommand(sql, connection, transaction)
            For Each target In commonTargets
                Dim parameter As New OleDbParameter()
                parameter.OleDbType = target.ProviderType
                ' Size is set only when the schema reports a positive size; otherwise the
                ' provider's default for that type applies.
                If target.Size > 0 Then parameter.Size = target.Size
                command.Parameters.Add(parameter)
            Next

            For Each row As DataRow In rows.Rows
                For index = 0 To commonTargets.Count - 1
                    Dim value = row(commonTargets(index).Name)
                    ' Nothing and DBNull both become DBNull.Value, so empty source cells are
                    ' stored as database nulls.
                    command.Parameters(index).Value = If(value Is Nothing OrElse Convert.IsDBNull(value), DBNull.Value, value)
                Next
                command.ExecuteNonQuery()
            Next
        End Using
    End Sub

    ''' <summary>
    ''' Copies the current ACCDB into WArea\RecoveryBackups under its own file name plus the
    ''' millisecond timestamp, refusing to overwrite an existing file. Purchase and PurchaseDetail
    ''' counts are read from the live file, then from the copy opened with the same password, and
    ''' unequal counts throw. The returned hash covers the copy's bytes after that check.
    ''' </summary>
    Private Function CreateVerifiedBackup(timestamp As Date) As BackupInfo
        Dim folder = Path.Combine(WArea, "RecoveryBackups")
        Directory.CreateDirectory(folder)
        Dim backupPath = Path.Combine(folder,
            Path.GetFileNameWithoutExtension(_currentPath) & "_BeforeSelectiveRecovery_" &
            timestamp.ToString("yyyyMMdd_HHmmss_fff", CultureInfo.InvariantCulture) & ".accdb")
        If File.Exists(backupPath) Then Throw New IOException("Backup file already exists: " & backupPath)

        ' The live counts are read on a connection that is closed before File.Copy, so this class
        ' holds no open connection to the file while it is copied.
        Dim liveCounts As Tuple(Of Integer, Integer)
        Using current As New OleDbConnection(pms.JK_BuildAccdbConnectionString(_currentPath, _currentPassword, ""))
            current.Open()
            Dim purchaseCount = ScalarInteger(current, "SELECT COUNT(*) FROM [Purchase]", Nothing, Nothing)
            Dim detailCount = ScalarInteger(current, "SELECT COUNT(*) FROM [PurchaseDetail]", Nothing, Nothing)
            liveCounts = Tuple.Create(purchaseCount, detailCount)
        End Using

        File.Copy(_currentPath, backupPath, overwrite:=False)

        Dim backupCounts As Tuple(Of Integer, Integer)
        ' Opening the copy and counting its rows shows it is a readable database with the same
        ' Purchase totals, not just a file with the right name.
        Using backup As New OleDbConnection(pms.JK_BuildAccdbConnectionString(backupPath, _currentPassword, ""))
            backup.Open()
            Dim purchaseCount = ScalarInteger(backup, "SELECT COUNT(*) FROM [Purchase]", Nothing, Nothing)
            Dim detailCount = ScalarInteger(backup, "SELECT COUNT(*) FROM [PurchaseDetail]", Nothing, Nothing)
            backupCounts = Tuple.Create(purchaseCount, detailCount)
        End Using

        If liveCounts.Item1 <> backupCounts.Item1 OrElse liveCounts.Item2 <> backupCounts.Item2 Then
            Throw New InvalidOperationException("Backup validation failed because Purchase counts do not match the live database. Recovery was not started.")
        End If

        Return New BackupInfo With {
            .Path = backupPath,
            .Sha256 = ComputeFileSha256(backupPath),
            .PurchaseCount = backupCounts.Item1,
            .PurchaseDetailCount = backupCounts.Item2}
    End Function

    ''' <summary>
    ''' After commit, compares each selected SNO's PurchaseDetail rows in the source and in current
    ''' through new connections without a transaction. Only details are rechecked here, even in
    ''' Replace mode; headers and linked tables were verified inside the transaction.
    ''' </summary>
    Private Sub VerifyCommittedResult(preview As SelectivePurchasePreview,
                                      selectedSnos As IList(Of String))

        Using source As New OleDbConnection(pms.JK_BuildAccdbConnectionString(preview.SourcePath, preview.SourcePassword, ""))
            Using current As New OleDbConnection(pms.JK_BuildAccdbConnectionString(_currentPath, _currentPassword, ""))
                source.Open()
                current.Open()
                For Each sno In selectedSnos
                    Dim sourceDetails = QueryTable(source, "SELECT * FROM [PurchaseDetail] WHERE [Sno] = ?", New Object() {sno}, Nothing)
                    Dim currentDetails = QueryTable(current, "SELECT * FROM [PurchaseDetail] WHERE [Sno] = ?", New Object() {sno}, Nothing)
                    VerifyRowsEquivalent(current, Nothing, "PurchaseDetail", sourceDetails, currentDetails, "final PurchaseDetail SNO " & sno)
                Next
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' Compares two row sets first by count, then by an order-independent SHA-256 of their column
    ''' values. The compared columns are those in the target schema that are not auto-increment and
    ''' appear in both DataTables, sorted by name so both signatures use the same order. Example: 3
    ''' source rows against 2 target rows fails on count before hashing; identical rows in a
    ''' different order pass.
    ''' </summary>
    Private Shared Sub VerifyRowsEquivalent(targetConnection As OleDbConnection,
                                            transaction As OleDbTransaction,
                                            tableName As String,
                                            sourceRows As DataTable,
                                            targetRows As DataTable,
                                            description As String)

        If sourceRows.Rows.Count <> targetRows.Rows.Count Then
            Throw New InvalidOperationException(description & " verification failed. Source rows: " &
                                                sourceRows.Rows.Count.ToString(CultureInfo.InvariantCulture) &
                                                ", Current rows: " & targetRows.Rows.Count.ToString(CultureInfo.InvariantCulture) & ".")
        End If

        ' The transaction is passed so that the schema read works on a connection with a pending
        ' transaction.
        Dim targetSchema = GetTargetSchema(targetConnection, transaction, tableName)
        Dim sourceColumns = New HashSet(Of String)(sourceRows.Columns.Cast(Of DataColumn)().Select(Function(column) column.ColumnName), StringComparer.OrdinalIgnoreCase)
        Dim targetColumns = New HashSet(Of String)(targetRows.Columns.Cast(Of DataColumn)().Select(Function(column) column.ColumnName), StringComparer.OrdinalIgnoreCase)
        Dim compareColumns = targetSchema.
            Where(Function(column) Not column.IsAutoIncrement AndAlso sourceColumns.Contains(column.Name) AndAlso targetColumns.Contains(column.Name)).
            Select(Function(column) column.Name).
            OrderBy(Function(name) name, StringComparer.OrdinalIgnoreCase).
            ToArray()

        If compareColumns.Length = 0 Then
            Throw New InvalidOperationException(description & " verification failed because no comparable columns were found.")
        End If

        Dim sourceSignature = ComputeRowsSignature(sourceRows, compareColumns)
        Dim targetSignature = ComputeRowsSignature(targetRows, compareColumns)

        If Not String.Equals(sourceSignature, targetSignature, StringComparison.Ordinal) Then
            Throw New InvalidOperationException(description & " verification failed because row content differs from the source. The transaction was not committed.")
        End If
    End Sub

    ''' <summary>
    ''' Serializes each row as length-prefixed fields, so values 'AB' and 12.5 become '2:AB|4:12.5|'
    ''' and an embedded '|' cannot shift field boundaries. The lines are sorted ordinally and joined
    ''' before hashing. The hash therefore ignores row order but still reflects how many times each
    ''' row appears.
    ''' </summary>
    Private Shared Function ComputeRowsSignature(rows As DataTable,
                                                 columnNames() As String) As String

        Dim lines As New List(Of String)()
        For Each row As DataRow In rows.Rows
            Dim builder As New StringBuilder()
            For Each columnName In columnNames
                Dim value = row(columnName)
                Dim text As String
                If value Is Nothing OrElse value Is DBNull.Value Then
                    text = "<NULL>"
                ElseIf TypeOf value Is DateTime Then
                    ' The round-trip 'O' format keeps the full time of day, so two values that
                    ' differ only in time produce different text.
                    text = CDate(value).ToString("O", CultureInfo.InvariantCulture)
                ElseIf TypeOf value Is Byte() Then
                    ' Binary values are Base64-encoded so that arbitrary bytes become comparable
                    ' text.
                    text = Convert.ToBase64String(DirectCast(value, Byte()))
                ElseIf TypeOf value Is IFormattable Then
                    ' Invariant formatting makes numbers and decimals produce the same text
                    ' whatever the machine's culture is.
                    text = DirectCast(value, IFormattable).ToString(Nothing, CultureInfo.InvariantCulture)
                Else
                    text = Convert.ToString(value, CultureInfo.InvariantCulture)
                End If
                builder.Append(text.Length.ToString(CultureInfo.InvariantCulture)).Append(":"c).Append(text).Append("|"c)
            Next
            lines.Add(builder.ToString())
        Next

        lines.Sort(StringComparer.Ordinal)
        Using hash = SHA256.Create()
            Dim bytes = Encoding.UTF8.GetBytes(String.Join(Environment.NewLine, lines.ToArray()))
            Return BytesToHex(hash.ComputeHash(bytes))
        End Using
    End Function

    ''' <summary>
    ''' Hashes the Stock table's contents through the given connection and optional transaction.
    ''' Only the listed quantity and price columns that exist are read, and all columns are used
    ''' when none of them exist. Rows are ordered by Pno1, then BatchNo when present, so the same
    ''' contents give the same hex digest before and after. A missing table returns a fixed marker,
    ''' so both snapshots still compare equal.
    ''' </summary>
    Private Function ComputeStockSignature(connection As OleDbConnection,
                                           transaction As OleDbTransaction) As String

        If Not TableExists(connection, "Stock", transaction) Then Return "NO-STOCK-TABLE"

        Dim columns = GetColumns(connection, "Stock", transaction)
        Dim selectedColumns As New List(Of String)()
        For Each name In {"Pno1", "BatchNo", "Quantity", "FQuantity", "RQuantity", "DQuantity", "MRP", "Rate"}
            If columns.Contains(name.ToUpperInvariant()) Then selectedColumns.Add("[" & name & "]")
        Next
        If selectedColumns.Count = 0 Then selectedColumns.Add("*")

        Dim orderBy = String.Empty
        If columns.Contains("PNO1") Then
            orderBy = " ORDER BY [Pno1]"
            If columns.Contains("BATCHNO") Then orderBy &= ", [BatchNo]"
        End If

        Using hash = SHA256.Create()
            Using command As New OleDbCommand("SELECT " & String.Join(",", selectedColumns.ToArray()) & " FROM [Stock]" & orderBy, connection, transaction)
                Using reader = command.ExecuteReader()
                    ' This separator is appended after every field value, marking field boundaries
                    ' in the hashed byte stream.
                    Dim rowSeparator = Encoding.UTF8.GetBytes(ChrW(30))
                    While reader.Read()
                        For index = 0 To reader.FieldCount - 1
                            Dim text As String
                            If reader.IsDBNull(index) Then
                                text = "<NULL>"
                            ElseIf TypeOf reader.GetValue(index) Is DateTime Then
                                text = CDate(reader.GetValue(index)).ToString("O", CultureInfo.InvariantCulture)
                            ElseIf TypeOf reader.GetValue(index) Is IFormattable Then
                                text = DirectCast(reader.GetValue(index), IFormattable).ToString(Nothing, CultureInfo.InvariantCulture)
                            Else
                                text = Convert.ToString(reader.GetValue(index), CultureInfo.InvariantCulture)
                            End If

                            Dim data = Encoding.UTF8.GetBytes(text)
                            ' Field bytes are fed into the hash as they are read, so the Stock
                            ' rows are not collected in memory first. TransformFinalBlock with an
                            ' empty array then finalizes the digest.
                            hash.TransformBlock(data, 0, data.Length, Nothing, 0)
                            hash.TransformBlock(rowSeparator, 0, rowSeparator.Length, Nothing, 0)
                        Next
                    End While
                    hash.TransformFinalBlock(New Byte() {}, 0, 0)
                    Return BytesToHex(hash.Hash)
                End Using
            End Using
        End Using
    End Function

    ''' <summary>
    ''' Schema shared by BuildPreview and RevalidateSelectedRows. Column names and types must stay
    ''' in step with the assignments and Convert calls in both methods.
    ''' </summary>
    Private Shared Function CreatePreviewTable() As DataTable
        Dim table As New DataTable("PurchaseRecoveryPreview")
        table.Columns.Add("Selected", GetType(Boolean))
        table.Columns.Add("Status", GetType(String))
        table.Columns.Add("Sno", GetType(String))
        table.Columns.Add("EntryDate", GetType(Date))
        table.Columns.Add("InvoiceNo", GetType(String))
        table.Columns.Add("InvoiceDate", GetType(Date))
        table.Columns.Add("PartyCode", GetType(String))
        table.Columns.Add("Party", GetType(String))
        table.Columns.Add("SourceLines", GetType(Integer))
        table.Columns.Add("CurrentLines", GetType(Integer))
        table.Columns.Add("SourceAmount", GetType(Decimal))
        table.Columns.Add("CurrentAmount", GetType(Decimal))
        table.Columns.Add("Action", GetType(String))
        table.Columns.Add("Reason", GetType(String))
        table.Columns.Add("HasCurrentHeader", GetType(Boolean))
        table.Columns.Add("HasDeleteAudit", GetType(Boolean))
        Return table
    End Function

    ''' <summary>
    ''' Verifies that Purchase, PurchaseDetail, Party and Product exist, then that Purchase has SNO
    ''' and SDATE and PurchaseDetail has SNO and PNO1. The first gap throws with the side label. The
    ''' upper-case literals match because GetColumns stores upper-cased names.
    ''' </summary>
    Private Shared Sub RequireRecoverySchema(connection As OleDbConnection, label As String)
        For Each tableName In {"Purchase", "PurchaseDetail", "Party", "Product"}
            If Not TableExists(connection, tableName) Then
                Throw New InvalidOperationException("The " & label & " database is missing required table " & tableName & ".")
            End If
        Next

        Dim purchaseColumns = GetColumns(connection, "Purchase")
        Dim detailColumns = GetColumns(connection, "PurchaseDetail")
        For Each columnName In {"SNO", "SDATE"}
            If Not purchaseColumns.Contains(columnName) Then
                Throw New InvalidOperationException("The " & label & " Purchase table is missing column " & columnName & ".")
            End If
        Next
        For Each columnName In {"SNO", "PNO1"}
            If Not detailColumns.Contains(columnName) Then
                Throw New InvalidOperationException("The " & label & " PurchaseDetail table is missing column " & columnName & ".")
            End If
        Next
    End Sub

    ''' <summary>
    ''' Scans the candidate tables in a fixed order and, in the first row of each, the candidate
    ''' name columns. The first non-blank trimmed value wins. An empty result means nothing was
    ''' found, and BuildPreview then skips the company comparison.
    ''' </summary>
    Private Shared Function ReadCompanyName(connection As OleDbConnection) As String
        For Each tableName In {"CompanyInfo", "Company", "Organisation", "Organization"}
            If Not TableExists(connection, tableName) Then Continue For
            Dim table = QueryTable(connection, "SELECT TOP 1 * FROM [" & tableName & "]", Nothing, Nothing)
            If table.Rows.Count = 0 Then Continue For
            For Each columnName In {"CompanyName", "CName", "Name", "FirmName", "OrgName"}
                Dim value = ValueText(table.Rows(0), columnName)
                If value.Length > 0 Then Return value
            Next
        Next
        Return String.Empty
    End Function

    ''' <summary>
    ''' Takes the first row of Dt and collects the date part of every Date-typed value in it. With
    ''' two or more dates it returns the earliest and latest as 'yyyy-MM-dd to yyyy-MM-dd'. With
    ''' fewer it returns empty, and BuildPreview then skips the comparison.
    ''' </summary>
    Private Shared Function ReadFinancialYear(connection As OleDbConnection) As String
        If Not TableExists(connection, "Dt") Then Return String.Empty
        Dim table = QueryTable(connection, "SELECT TOP 1 * FROM [Dt]", Nothing, Nothing)
        If table.Rows.Count = 0 Then Return String.Empty

        Dim dates As New List(Of Date)()
        For Each column As DataColumn In table.Columns
            Dim value = table.Rows(0)(column)
            If value IsNot DBNull.Value AndAlso TypeOf value Is Date Then dates.Add(CDate(value).Date)
        Next

        If dates.Count < 2 Then Return String.Empty
        Return dates.Min().ToString("yyyy-MM-dd") & " to " & dates.Max().ToString("yyyy-MM-dd")
    End Function

    ''' <summary>
    ''' Returns the trimmed PName for a party code. A blank code, no match, or any query error gives
    ''' an empty string, so a failed display lookup does not stop the preview.
    ''' </summary>
    Private Shared Function ReadPartyName(connection As OleDbConnection, partyCode As String) As String
        If partyCode.Length = 0 Then Return String.Empty
        Try
            Dim table = QueryTable(connection, "SELECT TOP 1 [PName] FROM [Party] WHERE [Pcode] = ?", New Object() {partyCode}, Nothing)
            If table.Rows.Count > 0 Then Return ValueText(table.Rows(0), "PName")
        Catch
        End Try
        Return String.Empty
    End Function

    ''' <summary>
    ''' Looks in DeleRec for a row whose upper-cased type column equals 'PURCHASE' and whose key
    ''' column, converted to text, equals the SNO. Each column is the first existing name in its
    ''' candidate list. The result is False when the table or either column is missing, or when the
    ''' query throws. CSTR lets a numeric key column match the SNO string.
    ''' </summary>
    Private Shared Function HasDeletionAudit(connection As OleDbConnection, sno As String) As Boolean
        If Not TableExists(connection, "DeleRec") Then Return False
        Dim columns = GetColumns(connection, "DeleRec")
        Dim typeColumn = FirstExisting(columns, {"RecType", "RType", "RecordType", "Type"})
        Dim keyColumn = FirstExisting(columns, {"RecNo", "Sno", "RecordNo", "Mno"})
        If typeColumn.Length = 0 OrElse keyColumn.Length = 0 Then Return False

        Try
            ' Only column names from the fixed candidate lists are concatenated. The two values
            ' are bound as positional parameters, in the order of their placeholders.
            Using command As New OleDbCommand("SELECT TOP 1 [" & keyColumn & "] FROM [DeleRec] WHERE UCASE([" & typeColumn & "]) = ? AND CSTR([" & keyColumn & "]) = ?", connection)
                command.Parameters.AddWithValue("@p1", "PURCHASE")
                command.Parameters.AddWithValue("@p2", sno)
                Return command.ExecuteScalar() IsNot Nothing
            End Using
        Catch
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Counts the PurchaseDetail rows for an SNO and, when NetAmount, Amount or Gross exists, sums
    ''' the first of those found. SUM over no rows is null, so an SNO without details yields Count 0
    ''' and Amount 0. Each connection chooses its own amount column, so the two databases are
    ''' compared on whatever column each one has first in that list.
    ''' </summary>
    Private Shared Function ReadDetailMetrics(connection As OleDbConnection,
                                              sno As String,
                                              transaction As OleDbTransaction) As DetailMetrics

        Dim columns = GetColumns(connection, "PurchaseDetail", transaction)
        Dim amountColumn = FirstExisting(columns, {"NetAmount", "Amount", "Gross"})
        Dim selectSql = "SELECT COUNT(*) AS [LineCount]"
        If amountColumn.Length > 0 Then selectSql &= ", SUM([" & amountColumn & "]) AS [LineAmount]"
        selectSql &= " FROM [PurchaseDetail] WHERE [Sno] = ?"

        Dim table = QueryTable(connection, selectSql, New Object() {sno}, transaction)
        Dim metrics As New DetailMetrics()
        If table.Rows.Count > 0 Then
            metrics.Count = Convert.ToInt32(table.Rows(0)("LineCount"), CultureInfo.InvariantCulture)
            If amountColumn.Length > 0 AndAlso table.Rows(0)("LineAmount") IsNot DBNull.Value Then
                metrics.Amount = Convert.ToDecimal(table.Rows(0)("LineAmount"), CultureInfo.InvariantCulture)
            End If
        End If
        Return metrics
    End Function

    ''' <summary>
    ''' Fills a new DataTable from a parameterized command. The transaction must be supplied when
    ''' the connection has one pending, as in the verification reads inside Execute.
    ''' </summary>
    Private Shared Function QueryTable(connection As OleDbConnection,
                                       sql As String,
                                       parameters() As Object,
                                       transaction As OleDbTransaction) As DataTable

        Using command As New OleDbCommand(sql, connection, transaction)
            AddValues(command, parameters)
            Using adapter As New OleDbDataAdapter(command)
                Dim table As New DataTable()
                adapter.Fill(table)
                Return table
            End Using
        End Using
    End Function

    ''' <summary>
    ''' Converts the first column of the first row to Integer; here it reads COUNT(*) totals for the
    ''' backup check.
    ''' </summary>
    Private Shared Function ScalarInteger(connection As OleDbConnection,
                                          sql As String,
                                          parameters() As Object,
                                          transaction As OleDbTransaction) As Integer

        Using command As New OleDbCommand(sql, connection, transaction)
            AddValues(command, parameters)
            Return Convert.ToInt32(command.ExecuteScalar(), CultureInfo.InvariantCulture)
        End Using
    End Function

    ''' <summary>
    ''' True when at least one row has columnName equal to value. The table and column names are
    ''' concatenated into the SQL and the value is bound as a parameter.
    ''' </summary>
    Private Shared Function RecordExists(connection As OleDbConnection,
                                         tableName As String,
                                         columnName As String,
                                         value As Object,
                                         transaction As OleDbTransaction) As Boolean

        Using command As New OleDbCommand("SELECT TOP 1 [" & columnName & "] FROM [" & tableName & "] WHERE [" & columnName & "] = ?", connection, transaction)
            command.Parameters.AddWithValue("@p", value)
            Return command.ExecuteScalar() IsNot Nothing
        End Using
    End Function

    Private Shared Sub ExecuteNonQuery(connection As OleDbConnection,
                                       transaction As OleDbTransaction,
                                       sql As String,
                                       parameters() As Object)

        Using command As New OleDbCommand(sql, connection, transaction)
            AddValues(command, parameters)
            command.ExecuteNonQuery()
        End Using
    End Sub

    Private Shared Sub AddValues(command As OleDbCommand,
                                 parameters() As Object)

        If parameters Is Nothing Then Return
        For Each value In parameters
            command.Parameters.AddWithValue("@p", If(value Is Nothing, DBNull.Value, value))
        Next
    End Sub

    ''' <summary>
    ''' Probes with a schema-only query that can return no rows. Any exception, including one for a
    ''' missing table, is reported as False.
    ''' </summary>
    Private Shared Function TableExists(connection As OleDbConnection,
                                        tableName As String,
                                        Optional transaction As OleDbTransaction = Nothing) As Boolean

        Try
            Using command As New OleDbCommand("SELECT TOP 1 * FROM [" & tableName & "] WHERE 1 = 0", connection, transaction)
                Using reader = command.ExecuteReader(CommandBehavior.SchemaOnly)
                    Return reader IsNot Nothing
                End Using
            End Using
        Catch
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Returns upper-cased column names in a case-insensitive set, and callers test membership with
    ''' upper-case literals. Unlike TableExists, any error here propagates to the caller.
    ''' </summary>
    Private Shared Function GetColumns(connection As OleDbConnection,
                                       tableName As String,
                                       Optional transaction As OleDbTransaction = Nothing) As HashSet(Of String)

        Dim columns As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase)
        Using command As New OleDbCommand("SELECT * FROM [" & tableName & "] WHERE 1 = 0", connection, transaction)
            Using reader = command.ExecuteReader(CommandBehavior.SchemaOnly)
                Dim schema = reader.GetSchemaTable()
                If schema IsNot Nothing Then
                    For Each row As DataRow In schema.Rows
                        columns.Add(Convert.ToString(row("ColumnName"), CultureInfo.InvariantCulture).ToUpperInvariant())
                    Next
                End If
            End Using
        End Using
        Return columns
    End Function

    ''' <summary>
    ''' Reads each column's name, provider type, size and auto-increment flag from the schema table,
    ''' in column order. IsAutoIncrement is False when the provider omits that schema column or
    ''' leaves it null.
    ''' </summary>
    Private Shared Function GetTargetSchema(connection As OleDbConnection,
                                            transaction As OleDbTransaction,
                                            tableName As String) As List(Of TargetColumn)
        Dim columns As New List(Of TargetColumn)()
        Using command As New OleDbCommand("SELECT * FROM [" & tableName & "] WHERE 1 = 0", connection, transaction)
            Using reader = command.ExecuteReader(CommandBehavior.SchemaOnly)
                Dim schema = reader.GetSchemaTable()
                If schema Is Nothing Then Return columns
                For Each row As DataRow In schema.Rows
                    Dim column As New TargetColumn()
                    column.Name = Convert.ToString(row("ColumnName"), CultureInfo.InvariantCulture)
                    column.ProviderType = DirectCast(Convert.ToInt32(row("ProviderType"), CultureInfo.InvariantCulture), OleDbType)
                    column.Size = If(row("ColumnSize") Is DBNull.Value, 0, Convert.ToInt32(row("ColumnSize"), CultureInfo.InvariantCulture))
                    column.IsAutoIncrement = row.Table.Columns.Contains("IsAutoIncrement") AndAlso row("IsAutoIncrement") IsNot DBNull.Value AndAlso CBool(row("IsAutoIncrement"))
                    columns.Add(column)
                Next
            End Using
        End Using
        Return columns
    End Function

    ''' <summary>
    ''' Returns the candidate in its original spelling, which callers place in brackets in SQL, or
    ''' an empty string when none exists.
    ''' </summary>
    Private Shared Function FirstExisting(columns As HashSet(Of String),
                                          candidates() As String) As String
        For Each candidate In candidates
            If columns.Contains(candidate.ToUpperInvariant()) Then Return candidate
        Next
        Return String.Empty
    End Function

    ''' <summary>
    ''' Column lookup ignores case. A missing column or DBNull gives an empty string; any other
    ''' value is converted invariantly and trimmed.
    ''' </summary>
    Private Shared Function ValueText(row As DataRow,
                                      columnName As String) As String
        Dim column = row.Table.Columns.Cast(Of DataColumn)().FirstOrDefault(Function(c) String.Equals(c.ColumnName, columnName, StringComparison.OrdinalIgnoreCase))
        If column Is Nothing OrElse row(column) Is DBNull.Value Then Return String.Empty
        Return Convert.ToString(row(column), CultureInfo.InvariantCulture).Trim()
    End Function

    ''' <summary>
    ''' Converts the value to invariant text and parses it again with Date.TryParse under the
    ''' current culture. A missing column, DBNull or unparsable text yields DBNull.
    ''' </summary>
    Private Shared Function ValueDate(row As DataRow,
                                      columnName As String) As Object
        Dim column = row.Table.Columns.Cast(Of DataColumn)().FirstOrDefault(Function(c) String.Equals(c.ColumnName, columnName, StringComparison.OrdinalIgnoreCase))
        If column Is Nothing OrElse row(column) Is DBNull.Value Then Return DBNull.Value
        Dim parsed As Date
        If Date.TryParse(Convert.ToString(row(column), CultureInfo.InvariantCulture), parsed) Then Return parsed
        Return DBNull.Value
    End Function

    ''' <summary>
    ''' The tolerance is inclusive: 10.00 against 10.01 is equal, 10.00 against 10.02 is not.
    ''' </summary>
    Private Shared Function AmountsEqual(left As Decimal,
                                         right As Decimal) As Boolean
        Return Math.Abs(left - right) <= 0.01D
    End Function

    ''' <summary>
    ''' Upper-cases the value and keeps only letters and digits, so 'A.B. Co' becomes 'ABCO'.
    ''' </summary>
    Private Shared Function NormalizeIdentity(value As String) As String
        Dim builder As New StringBuilder()
        For Each character In value.ToUpperInvariant()
            If Char.IsLetterOrDigit(character) Then builder.Append(character)
        Next
        Return builder.ToString()
    End Function

    Private Shared Function ComputeFileSha256(filePath As String) As String
        ' FileShare.Read lets other readers open the backup while it is being hashed.
        Using stream As New FileStream(filePath, FileMode.Open, FileAccess.Read, FileShare.Read)
            Using hash = SHA256.Create()
                Return BytesToHex(hash.ComputeHash(stream))
            End Using
        End Using
    End Function

    ''' <summary>
    ''' Lower-case two-digit hex per byte, so a 32-byte SHA-256 digest becomes 64 characters.
    ''' </summary>
    Private Shared Function BytesToHex(value As Byte()) As String
        Dim builder As New StringBuilder(value.Length * 2)
        For Each item In value
            builder.Append(item.ToString("x2", CultureInfo.InvariantCulture))
        Next
        Return builder.ToString()
    End Function

    ''' <summary>
    ''' The timestamp, down to milliseconds, is part of the name. The folder is created here so the
    ''' path is valid before the log is written.
    ''' </summary>
    Private Shared Function CreateAuditPath(timestamp As Date) As String
        Dim folder = Path.Combine(WArea, "OPERATION", "SelectiveDataRecovery")
        Directory.CreateDirectory(folder)
        Return Path.Combine(folder, "SelectiveDataRecovery_" & timestamp.ToString("yyyyMMdd_HHmmss_fff", CultureInfo.InvariantCulture) & ".log")
    End Function

    ''' <summary>
    ''' Each entry is one line 'time | name | value' stamped with its own clock reading, separate
    ''' from the run timestamp in the file name.
    ''' </summary>
    Private Shared Sub AppendAudit(audit As StringBuilder,
                                   name As String,
                                   value As String)
        audit.Append(DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss.fff", CultureInfo.InvariantCulture)).
            Append(" | ").Append(name).Append(" | ").
            AppendLine(value)
    End Sub

    Private Shared Sub WriteAudit(path As String,
                                  content As String)
        ' Writes UTF-8 without a byte-order mark and overwrites any file already at that path.
        File.WriteAllText(path, content, New UTF8Encoding(False))
    End Sub

    Private Shared Sub Report(progress As Action(Of String),
                              message As String)
        ' A null progress callback is allowed, and the message is then dropped.
        If progress IsNot Nothing Then progress(message)
    End Sub

End Class
