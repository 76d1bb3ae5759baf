' Compares one kind of record between a source ACCDB and the current company database and copies
' chosen records from source into current. The kind is either a transaction with header and detail
' rows or a Product/Party master. BuildPreview checks the paths, password, schema and company
' name, then gathers master-key sets from both files and fills one preview row per key with a
' status and action. Execute rechecks the preview snapshot and each selected key, then makes and
' verifies a backup of the current file. It applies every repair inside one transaction, which is
' rolled back if the Stock signature changes, and writes an audit log on success and on failure.
' Execute needs a preview from BuildPreview for the same current path, because it reads keys, line
' counts and amounts from that preview's Rows table.
Imports System.Data.OleDb
Imports System.Globalization
Imports System.IO
Imports System.Security.Cryptography
Imports System.Text

#Region "Selective Data Recovery"

Friend NotInheritable Class SelectiveEntityRecoveryService

#Region "Support Types"

    ''' <summary>
    ''' Table and column map for one recoverable data type, built by GetDefinition. An empty string
    ''' means the column or table does not apply to that type, and the callers check Length &gt; 0
    ''' before using it.
    ''' </summary>
    Private NotInheritable Class EntityDefinition
        Friend ReadOnly DataType As SelectiveRecoveryDataType
        Friend ReadOnly DisplayName As String
        Friend ReadOnly HeaderTable As String
        Friend ReadOnly DetailTable As String
        ''' <summary>
        ''' Column that identifies a header or master row; its value is what the preview stores in
        ''' Sno and what Execute receives as a selected key.
        ''' </summary>
        Friend ReadOnly KeyColumn As String
        ''' <summary>
        ''' Column in the detail table that holds the header key. It is empty for masters.
        ''' </summary>
        Friend ReadOnly DetailKeyColumn As String
        ''' <summary>
        ''' Header date used for the preview date range. It is empty for masters, which are compared
        ''' across the whole table.
        ''' </summary>
        Friend ReadOnly DateColumn As String
        Friend ReadOnly NumberColumn As String
        Friend ReadOnly InvoiceDateColumn As String
        Friend ReadOnly PartyColumn As String
        Friend ReadOnly ProductColumn As String
        ''' <summary>
        ''' Name column shown in the preview's Party column for Product and Party masters only.
        ''' </summary>
        Friend ReadOnly NameColumn As String
        ''' <summary>
        ''' Fallback for the preview's InvoiceNo column when NumberColumn is empty; only Product
        ''' sets it.
        ''' </summary>
        Friend ReadOnly SecondaryCodeColumn As String
        ''' <summary>
        ''' True only for Purchase in GetDefinition. Execute rejects ReplaceCurrentRecord mode when
        ''' this is False.
        ''' </summary>
        Friend ReadOnly SupportsReplace As Boolean
        ''' <summary>
        ''' Type codes searched, case-insensitively, in the DeleRec audit table. A match on any one
        ''' of them marks a missing key as intentionally deleted.
        ''' </summary>
        Friend ReadOnly DeletionTypes() As String

        ''' <summary>
        ''' A type with no detail table is treated as a master. That choice switches preview
        ''' building, recovery and final verification between master and transaction paths.
        ''' </summary>
        Friend ReadOnly Property IsMaster As Boolean
            Get
                Return DetailTable.Length = 0
            End Get
        End Property

        ''' <summary>
        ''' Arguments are positional. The calls in GetDefinition must keep this exact order, because
        ''' swapping two column names compiles but points queries at the wrong columns.
        ''' </summary>
        Friend Sub New(dataType As SelectiveRecoveryDataType, displayName As String, headerTable As String, detailTable As String, keyColumn As String, detailKeyColumn As String, dateColumn As String, numberColumn As String, invoiceDateColumn As String, partyColumn As String, productColumn As String, nameColumn As String, secondaryCodeColumn As String, supportsReplace As Boolean, deletionTypes() As String)
            Me.DataType = dataType
            Me.DisplayName = displayName
            Me.HeaderTable = headerTable
            Me.DetailTable = detailTable
            Me.KeyColumn = keyColumn
            Me.DetailKeyColumn = detailKeyColumn
            Me.DateColumn = dateColumn
            Me.NumberColumn = numberColumn
            Me.InvoiceDateColumn = invoiceDateColumn
            Me.PartyColumn = partyColumn
            Me.ProductColumn = productColumn
            Me.NameColumn = nameColumn
            Me.SecondaryCodeColumn = secondaryCodeColumn
            Me.SupportsReplace = supportsReplace
            Me.DeletionTypes = deletionTypes
        End Sub
    End Class

    ''' <summary>
    ''' Key sets for each master table, read once from source and once from current per preview or
    ''' execution. ReadDependencies checks these sets, not the tables, to decide whether a
    ''' referenced master is missing. A set is empty when its table or key column is absent from
    ''' that database.
    ''' </summary>
    Private NotInheritable Class DependencyCatalog
        Friend SourceParty As HashSet(Of String)
        Friend CurrentParty As HashSet(Of String)
        Friend SourceProduct As HashSet(Of String)
        Friend CurrentProduct As HashSet(Of String)
        Friend SourceGroup As HashSet(Of String)
        Friend CurrentGroup As HashSet(Of String)
        Friend SourceAccountGroup As HashSet(Of String)
        Friend CurrentAccountGroup As HashSet(Of String)
        Friend SourceState As HashSet(Of String)
        Friend CurrentState As HashSet(Of String)
        Friend SourceDistrict As HashSet(Of String)
        Friend CurrentDistrict As HashSet(Of String)
    End Class

    ''' <summary>
    ''' Result of a dependency check. HasMissing is True exactly when Text holds at least one
    ''' message.
    ''' </summary>
    Private NotInheritable Class DependencyInfo
        Friend HasMissing As Boolean
        Friend Text As String
    End Class

    ''' <summary>
    ''' Detail row count and summed amount for one key. Amount stays 0 when no amount column exists
    ''' or the SUM is null.
    ''' </summary>
    Private NotInheritable Class DetailMetrics
        Friend Count As Integer
        Friend Amount As Decimal
    End Class

    ''' <summary>
    ''' One column of a target table as reported by the provider's schema. InsertRows uses it to
    ''' type parameters and to skip auto-increment columns.
    ''' </summary>
    Private NotInheritable Class TargetColumn
        Friend Name As String
        Friend ProviderType As OleDbType
        Friend Size As Integer
        Friend IsAutoIncrement As Boolean
    End Class

    ''' <summary>
    ''' A table tied to a Purchase record that must be deleted and re-copied together with it. The
    ''' same WHERE clause and parameters back SelectSql and DeleteSql, so the delete and the later
    ''' check cover the same rows.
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
    ''' Identity and row counts of the backup taken before recovery, copied into the audit log and
    ''' the result.
    ''' </summary>
    Private NotInheritable Class BackupInfo
        Friend Path As String
        Friend Sha256 As String
        Friend HeaderCount As Integer
        Friend DetailCount As Integer
        Friend StockSignature As String
    End Class

#End Region

#Region "Service"

    ''' <summary>
    ''' Held as a full path so that string comparisons with other paths are not fooled by relative
    ''' forms.
    ''' </summary>
    Private ReadOnly _currentPath As String
    Private ReadOnly _currentPassword As String

    ''' <summary>
    ''' Normalises the path at once. ValidateExecutionRequest and BuildPreview later compare against
    ''' this normalised form, case-insensitively.
    ''' </summary>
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
    ''' Shared lookups that build a new definition for each call, so callers can ask about a type
    ''' without a service instance.
    ''' </summary>
    Friend Shared Function DisplayName(dataType As SelectiveRecoveryDataType) As String
        Return GetDefinition(dataType).DisplayName
    End Function

    Friend Shared Function SupportsFullReplace(dataType As SelectiveRecoveryDataType) As Boolean
        Return GetDefinition(dataType).SupportsReplace
    End Function

    ''' <summary>
    ''' Used by callers to tell master types, which have no date range and no detail lines, from
    ''' transaction types.
    ''' </summary>
    Friend Shared Function IsMasterType(dataType As SelectiveRecoveryDataType) As Boolean
        Return GetDefinition(dataType).IsMaster
    End Function

    ''' <summary>
    ''' Read-only comparison that returns the preview used by Execute. It opens both databases,
    ''' checks schema and company identity, and delegates row building to the master or transaction
    ''' preview. The source file's length and last-write time are stored so Execute can refuse a
    ''' source that changed after this preview.
    ''' </summary>
    Friend Function BuildPreview(sourcePath As String, fromDate As Date, toDate As Date, dataType As SelectiveRecoveryDataType, progress As Action(Of String)) As SelectivePurchasePreview
        Dim definition As EntityDefinition = GetDefinition(dataType)
        ' Checks are ordered so that cheap path checks fail before any database is opened.
        If String.IsNullOrWhiteSpace(sourcePath) Then Throw New InvalidOperationException("Select a source ACCDB file.")
        sourcePath = Path.GetFullPath(sourcePath)
        If Not File.Exists(sourcePath) Then Throw New FileNotFoundException("The selected source database was not found.", sourcePath)
        ' A file compared with itself would always look identical and would write into its own
        ' source, so the same path is rejected outright.
        If String.Equals(sourcePath, _currentPath, StringComparison.OrdinalIgnoreCase) Then Throw New InvalidOperationException("The source and current databases cannot be the same file.")
        If Not File.Exists(_currentPath) Then Throw New FileNotFoundException("The current company database was not found.", _currentPath)
        ' Date order matters only for transaction types; masters ignore the range.
        If Not definition.IsMaster AndAlso Date.Compare(toDate.Date, fromDate.Date) < 0 Then Throw New InvalidOperationException("To Date cannot be earlier than From Date.")

        Report(progress, "Checking source password, company and " & definition.DisplayName & " schema...")
        Dim sourcePassword As String = String.Empty
        ' A False return means no known password opened the file. Otherwise sourcePassword is
        ' stored in the preview and reused for every later source connection.
        If Not pms.JK_DetectKnownAccdbPasswordForRuntime(sourcePath, sourcePassword, pms.D_pwd) Then Throw New InvalidOperationException("PMS could not open the selected ACCDB with any known database password.")

        ' SourceLength and SourceLastWriteUtc form a fingerprint of the source file, which
        ' ValidateExecutionRequest compares before any change is made.
        Dim preview As New SelectivePurchasePreview() With {
            .SourcePath = sourcePath,
            .CurrentPath = _currentPath,
            .DataType = dataType,
            .SourcePassword = sourcePassword,
            .FromDate = fromDate.Date,
            .ToDate = toDate.Date,
            .SourceLength = New FileInfo(sourcePath).Length,
            .SourceLastWriteUtc = File.GetLastWriteTimeUtc(sourcePath),
            .WarningText = String.Empty,
            .Rows = CreatePreviewTable(definition)
        }

        ' Both connections stay open for the whole comparison, because each preview row queries
        ' both sides.
        Using sourceConnection As New OleDbConnection(pms.JK_BuildAccdbConnectionString(sourcePath, sourcePassword, ""))
            Using currentConnection As New OleDbConnection(pms.JK_BuildAccdbConnectionString(_currentPath, _currentPassword, ""))
                sourceConnection.Open()
                currentConnection.Open()
                ' Both schemas are checked before the company check and before any key query, so a
                ' missing table or column gives a clear message instead of an OleDb error halfway
                ' through.
                RequireEntitySchema(sourceConnection, definition, "source")
                RequireEntitySchema(currentConnection, definition, "current")
                ValidateCompanyIdentity(sourceConnection, currentConnection, preview)
                ' The catalog is built once here rather than per row. A master restored in current
                ' after this point is not seen until a new preview is built.
                Dim catalog As DependencyCatalog = BuildDependencyCatalog(sourceConnection, currentConnection)
                If definition.IsMaster Then
                    BuildMasterPreview(sourceConnection, currentConnection, definition, catalog, preview, progress)
                Else
                    BuildTransactionPreview(sourceConnection, currentConnection, definition, catalog, preview, progress)
                End If
            End Using
        End Using

        Report(progress, "Preview ready. No data has been changed.")
        Return preview
    End Function

    ''' <summary>
    ''' Returns the rows behind one preview line from either database, for display. For masters it
    ''' returns the master row itself. For transactions it returns the detail rows, with the product
    ''' name joined when Product has Pno1 and PName.
    ''' </summary>
    Friend Function ReadDetails(preview As SelectivePurchasePreview, fromSource As Boolean, recordKey As String) As DataTable
        If preview Is Nothing Then Throw New ArgumentNullException("preview")
        Dim definition As EntityDefinition = GetDefinition(preview.DataType)
        ' fromSource selects both the path and the matching password; the current side always uses
        ' the constructor values.
        Dim databasePath As String = If(fromSource, preview.SourcePath, _currentPath)
        Dim password As String = If(fromSource, preview.SourcePassword, _currentPassword)

        Using connection As New OleDbConnection(pms.JK_BuildAccdbConnectionString(databasePath, password, ""))
            connection.Open()
            If definition.IsMaster Then Return QueryTable(connection, "SELECT * FROM [" & definition.HeaderTable & "] WHERE [" & definition.KeyColumn & "] = ?", New Object() {recordKey}, Nothing)

            ' GetColumns returns upper-case names, so the checks here are against upper-case
            ' literals.
            Dim productColumns As HashSet(Of String) = GetColumns(connection, "Product", Nothing)
            If productColumns.Contains("PNO1") AndAlso productColumns.Contains("PNAME") Then
                ' If the join fails for any reason, the plain detail query below still returns the
                ' rows without ProductMasterName.
                Try
                    Return QueryTable(connection, "SELECT d.*, p.[PName] AS [ProductMasterName] FROM [" & definition.DetailTable & "] AS d LEFT JOIN [Product] AS p ON d.[" & definition.ProductColumn & "] = p.[Pno1] WHERE d.[" & definition.DetailKeyColumn & "] = ?", New Object() {recordKey}, Nothing)
                Catch ex As Exception
                End Try
            End If

            Return QueryTable(connection, "SELECT * FROM [" & definition.DetailTable & "] WHERE [" & definition.DetailKeyColumn & "] = ?", New Object() {recordKey}, Nothing)
        End Using
    End Function

    ''' <summary>
    ''' Applies recovery for the selected keys of a preview and returns counts, backup identity and
    ''' audit path. The order is: validate the request, take a verified backup, recheck every key,
    ''' record the Stock signature, change current inside one transaction, compare Stock again,
    ''' commit, then re-verify with fresh connections. Any exception is logged to the audit file and
    ''' rethrown.
    ''' </summary>
    Friend Function Execute(preview As SelectivePurchasePreview, selectedKeys As IList(Of String), mode As SelectivePurchaseRecoveryMode, progress As Action(Of String)) As SelectivePurchaseRecoveryResult
        ValidateExecutionRequest(preview, selectedKeys)
        Dim definition As EntityDefinition = GetDefinition(preview.DataType)
        ' Only Purchase allows full replacement. Other types can only use the missing-detail
        ' repair or master restore.
        If mode = SelectivePurchaseRecoveryMode.ReplaceCurrentRecord AndAlso Not definition.SupportsReplace Then Throw New InvalidOperationException("Full-record replacement is not enabled for " & definition.DisplayName & ". Use the safe missing/short repair action.")
        ' The second argument is passed as False; the call's result alone decides whether the
        ' operation may run here.
        If Not Module1.JK_CanRunServerDatabaseMaintenance("Selective Data Recovery", False) Then Throw New InvalidOperationException("Selective Data Recovery is a server-only database operation.")

        ' Audit lines are collected in memory and written once at the end, on both the success and
        ' the failure path.
        Dim audit As New StringBuilder()
        Dim startedAt As Date = Date.Now
        AppendAudit(audit, "Started", startedAt.ToString("yyyy-MM-dd HH:mm:ss", CultureInfo.InvariantCulture))
        AppendAudit(audit, "Operator", If(String.IsNullOrWhiteSpace(pms.LoginOperator), "Unknown", pms.LoginOperator))
        AppendAudit(audit, "Data type", definition.DisplayName)
        AppendAudit(audit, "Mode", mode.ToString())
        AppendAudit(audit, "Source", preview.SourcePath)
        AppendAudit(audit, "Current", _currentPath)
        If Not definition.IsMaster Then AppendAudit(audit, "Date range", preview.FromDate.ToString("yyyy-MM-dd") & " to " & preview.ToDate.ToString("yyyy-MM-dd"))
        AppendAudit(audit, "Selected records", selectedKeys.Count.ToString(CultureInfo.InvariantCulture))

        Dim result As New SelectivePurchaseRecoveryResult()
        ' The audit path is created before the Try so the failure handler can always write to it.
        Dim auditPath As String = CreateAuditPath(startedAt)
        result.AuditPath = auditPath

        Try
            Report(progress, "Creating and validating the mandatory BeforeSelectiveRecovery backup...")
            ' The backup is taken and validated before any recovery connection opens; a failed
            ' validation throws and nothing in current is touched.
            Dim backup As BackupInfo = CreateVerifiedBackup(startedAt, definition)
            result.BackupPath = backup.Path
            result.BackupSha256 = backup.Sha256
            AppendAudit(audit, "Backup", backup.Path)
            AppendAudit(audit, "Backup SHA-256", backup.Sha256)
            AppendAudit(audit, "Backup " & definition.HeaderTable & " rows", backup.HeaderCount.ToString(CultureInfo.InvariantCulture))
            If definition.DetailTable.Length > 0 Then AppendAudit(audit, "Backup " & definition.DetailTable & " rows", backup.DetailCount.ToString(CultureInfo.InvariantCulture))
            AppendAudit(audit, "Backup Stock signature", backup.StockSignature)

            Using sourceConnection As New OleDbConnection(pms.JK_BuildAccdbConnectionString(preview.SourcePath, preview.SourcePassword, ""))
                Using currentConnection As New OleDbConnection(pms.JK_BuildAccdbConnectionString(_currentPath, _currentPassword, ""))
                    sourceConnection.Open()
                    currentConnection.Open()
                    RequireEntitySchema(sourceConnection, definition, "source")
                    RequireEntitySchema(currentConnection, definition, "current")
                    Dim catalog As DependencyCatalog = BuildDependencyCatalog(sourceConnection, currentConnection)
                    ' Preview data can be stale, so every key is checked again against live data
                    ' with a fresh catalog before the transaction starts.
                    RevalidateSelectedRows(preview, sourceConnection, currentConnection, definition, catalog, selectedKeys, mode)

                    Report(progress, "Capturing Stock signature before recovery...")
                    ' Read outside the transaction, before any write, as the baseline that the
                    ' post-change signature must match exactly.
                    Dim stockBefore As String = ComputeStockSignature(currentConnection, Nothing)
                    AppendAudit(audit, "Stock signature before", stockBefore)

                    ' All record changes for all keys share this one transaction, so one failing
                    ' key undoes the keys already processed.
                    Dim transaction As OleDbTransaction = currentConnection.BeginTransaction()
                    Try
                        Try
                            Dim processed As Integer = 0
                            ' Keys run in the caller's order. Each branch throws on a mismatch,
                            ' which jumps to the rollback below.
                            For Each recordKey As String In selectedKeys
                                processed += 1
                                Report(progress, "Recovering " & definition.DisplayName & " " & processed.ToString(CultureInfo.InvariantCulture) & " of " & selectedKeys.Count.ToString(CultureInfo.InvariantCulture) & " (" & definition.KeyColumn & " " & recordKey & ")...")

                                Dim detailRows As Integer
                                ' Masters restore only a missing row, ReplaceCurrentRecord swaps
                                ' the whole Purchase, and the default mode rewrites only the
                                ' detail rows.
                                If definition.IsMaster Then
                                    RestoreMissingMaster(sourceConnection, currentConnection, transaction, definition, recordKey)
                                    detailRows = 0
                                ElseIf mode = SelectivePurchaseRecoveryMode.ReplaceCurrentRecord Then
                                    detailRows = ReplacePurchaseRecord(sourceConnection, currentConnection, transaction, definition, recordKey, audit)
                                Else
                                    detailRows = RepairDetails(sourceConnection, currentConnection, transaction, definition, recordKey)
                                End If

                                ' Counts increase only after the key's branch returned without
                                ' throwing, although a later rollback still undoes them in the
                                ' database.
                                result.RecoveredRecords += 1
                                result.RecoveredDetailRows += detailRows
                                AppendAudit(audit, "Recovered " & definition.DisplayName & " " & recordKey, detailRows.ToString(CultureInfo.InvariantCulture) & " detail row(s)")
                            Next

                            Report(progress, "Verifying that Stock is unchanged...")
                            ' Read through the transaction so the uncommitted changes are
                            ' included. None of the recovery paths target Stock, so any difference
                            ' aborts the run.
                            Dim stockAfter As String = ComputeStockSignature(currentConnection, transaction)
                            AppendAudit(audit, "Stock signature after", stockAfter)
                            If Not String.Equals(stockBefore, stockAfter, StringComparison.Ordinal) Then Throw New InvalidOperationException("Stock verification failed. The recovery transaction was rolled back.")
                            result.StockSignature = stockAfter
                            ' Commit happens only after the Stock check passes; the audit line
                            ' follows so it reflects a real commit.
                            transaction.Commit()
                            AppendAudit(audit, "Transaction", "COMMITTED")
                        Catch recoveryError As Exception
                            Try
                                transaction.Rollback()
                            Catch rollbackError As Exception
                            End Try
                            AppendAudit(audit, "Transaction", "ROLLED BACK")
                            Throw
                        End Try
                    Finally
                        ' Disposed in Finally whether the transaction was committed or rolled
                        ' back.
                        transaction.Dispose()
                    End Try
                End Using
            End Using

            Report(progress, "Running final source/current verification...")
            ' Runs after commit on new connections, so it sees the stored data rather than
            ' transaction-local state. A mismatch here throws after commit, and the data stays
            ' committed.
            VerifyCommittedResult(preview, selectedKeys)
            AppendAudit(audit, "Final verification", "PASSED")
            AppendAudit(audit, "Completed", Date.Now.ToString("yyyy-MM-dd HH:mm:ss", CultureInfo.InvariantCulture))
            WriteAudit(auditPath, audit.ToString())
            Report(progress, "Recovery completed and verified.")
            Return result
        Catch failure As Exception
            AppendAudit(audit, "Failure", failure.GetType().Name & ": " & failure.Message)
            AppendAudit(audit, "Completed", Date.Now.ToString("yyyy-MM-dd HH:mm:ss", CultureInfo.InvariantCulture))
            ' A failure while writing the audit is ignored so it cannot hide the original error.
            Try
                WriteAudit(auditPath, audit.ToString())
            Catch writeError As Exception
            End Try
            Throw
        End Try
    End Function

#End Region

#Region "Preview"

    ''' <summary>
    ''' Builds preview rows for a transaction type in two passes. First, each source header in the
    ''' date range is compared with current by header existence, detail count, detail amount,
    ''' deletion audit and dependencies. Second, current headers in the same range whose key the
    ''' source lacks are added as review-only rows.
    ''' </summary>
    Private Sub BuildTransactionPreview(source As OleDbConnection, current As OleDbConnection, definition As EntityDefinition, catalog As DependencyCatalog, preview As SelectivePurchasePreview, progress As Action(Of String))
        ' The upper bound is the day after ToDate with a strict less-than. For a To Date of day D
        ' the bound is midnight of D+1, so headers on D that carry a time part are still included.
        Dim sourceHeaders As DataTable = QueryTable(source, "SELECT * FROM [" & definition.HeaderTable & "] WHERE [" & definition.DateColumn & "] >= ? AND [" & definition.DateColumn & "] < ? ORDER BY [" & definition.DateColumn & "], [" & definition.KeyColumn & "]", New Object() {preview.FromDate, preview.ToDate.AddDays(1)}, Nothing)
        Dim sourceKeys As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase)
        Dim processed As Integer = 0

        For Each sourceHeader As DataRow In sourceHeaders.Rows
            processed += 1
            ' Reports progress for the first row, every 20th row and the last. For 45 rows it
            ' reports at 1, 20, 40 and 45.
            If processed = 1 OrElse processed Mod 20 = 0 OrElse processed = sourceHeaders.Rows.Count Then
                Report(progress, "Comparing " & definition.DisplayName & " " & processed.ToString(CultureInfo.InvariantCulture) & " of " & sourceHeaders.Rows.Count.ToString(CultureInfo.InvariantCulture) & "...")
            End If

            Dim key As String = ValueText(sourceHeader, definition.KeyColumn)
            ' Headers without a key cannot be matched or selected, so they get no preview row at
            ' all.
            If key.Length = 0 Then Continue For
            ' Keys seen in the source, matched case-insensitively, used by the second pass to find
            ' current-only records.
            sourceKeys.Add(key)

            Dim currentHeaders As DataTable = QueryByKey(current, definition.HeaderTable, definition.KeyColumn, key, Nothing)
            Dim sourceDetails As DetailMetrics = ReadDetailMetrics(source, definition, key, Nothing)
            Dim currentDetails As DetailMetrics = ReadDetailMetrics(current, definition, key, Nothing)
            ' The deletion audit is consulted only when current has no header; an existing header
            ' is never reported as deleted.
            Dim deletedAudit As Boolean = currentHeaders.Rows.Count = 0 AndAlso HasDeletionAudit(current, key, definition.DeletionTypes)
            Dim dependency As DependencyInfo = ReadDependencies(source, current, definition, catalog, sourceHeader, key, Nothing)

            AddTransactionPreviewRow(preview.Rows, definition, sourceHeader, currentHeaders.Rows.Count > 0, sourceDetails, currentDetails, deletedAudit, dependency)
            ' FillCommonPreviewValues leaves Party empty for transactions. The row just added is
            ' the last one, so its Party is filled here from the source Party table.
            preview.Rows.Rows(preview.Rows.Rows.Count - 1)("Party") = ReadPartyName(source, ValueText(sourceHeader, definition.PartyColumn))
        Next

        ' The second pass lists current records in the same range that the source cannot replace,
        ' so the reviewer sees both sides.
        Report(progress, "Checking current " & definition.DisplayName & " records unavailable in the source...")
        Dim currentRangeHeaders As DataTable = QueryTable(current, "SELECT * FROM [" & definition.HeaderTable & "] WHERE [" & definition.DateColumn & "] >= ? AND [" & definition.DateColumn & "] < ? ORDER BY [" & definition.DateColumn & "], [" & definition.KeyColumn & "]", New Object() {preview.FromDate, preview.ToDate.AddDays(1)}, Nothing)
        For Each currentHeader As DataRow In currentRangeHeaders.Rows
            Dim key As String = ValueText(currentHeader, definition.KeyColumn)
            ' Skips keys already shown in the first pass, using the same case-insensitive set.
            If key.Length = 0 OrElse sourceKeys.Contains(key) Then Continue For

            Dim metrics As DetailMetrics = ReadDetailMetrics(current, definition, key, Nothing)
            Dim row As DataRow = preview.Rows.NewRow()
            FillCommonPreviewValues(row, definition, currentHeader, key)
            row("Party") = ReadPartyName(current, ValueText(currentHeader, definition.PartyColumn))
            row("Selected") = False
            row("Status") = "Not In Source"
            row("SourceLines") = 0
            row("CurrentLines") = metrics.Count
            row("SourceAmount") = 0D
            row("CurrentAmount") = metrics.Amount
            ' These rows are never eligible: the flags below keep them out of the dependency and
            ' deletion blocks, but RevalidateSelectedRows still requires SourceLines greater than
            ' CurrentLines, which 0 never satisfies.
            row("Action") = "Review only - source has no replacement"
            row("Reason") = "Review only: this current " & definition.DisplayName & " record is not present in the selected source. It remains unchanged."
            row("Dependency") = String.Empty
            row("HasCurrentHeader") = True
            row("HasDeleteAudit") = False
            row("HasMissingDependency") = False
            preview.Rows.Rows.Add(row)
        Next
    End Sub

    ''' <summary>
    ''' Chooses status, action and reason by checking conditions in order, and the first match wins.
    ''' The order is: deleted, missing header, source has more lines, source has fewer lines, equal
    ''' amounts, otherwise different. Only the "source has more lines" case without missing
    ''' dependencies gets an auto-select action.
    ''' </summary>
    Private Sub AddTransactionPreviewRow(table As DataTable, definition As EntityDefinition, header As DataRow, hasCurrentHeader As Boolean, sourceMetrics As DetailMetrics, currentMetrics As DetailMetrics, deletedAudit As Boolean, dependency As DependencyInfo)
        Dim status As String
        Dim action As String
        Dim reason As String

        ' A missing header with a deletion audit is blocked before any other check, so recovery
        ' cannot undo an intentional delete.
        If Not hasCurrentHeader AndAlso deletedAudit Then
            status = "Intentionally Deleted"
            action = "Review only - recovery blocked"
            reason = "Blocked: the current DeleRec audit records this " & definition.DisplayName & " key as intentionally deleted."
        ElseIf Not hasCurrentHeader Then
            status = "Missing In Current"
            action = "Review only - header insertion not enabled"
            reason = "Review only: the current " & definition.HeaderTable & " header is missing. Detail-only recovery cannot recreate a complete transaction."
        ElseIf sourceMetrics.Count > currentMetrics.Count Then
            status = If(currentMetrics.Count = 0, "Missing Details", "Current Has Fewer Details")
            If dependency.HasMissing Then
                action = "Review only - dependency blocked"
                reason = "Details cannot be recovered until the listed master dependency is resolved."
            Else
                action = "Auto-select: repair details from source"
                reason = "Eligible: source has " & sourceMetrics.Count.ToString(CultureInfo.InvariantCulture) & " detail row(s), current has " & currentMetrics.Count.ToString(CultureInfo.InvariantCulture) & ". Only " & definition.DetailTable & " is replaced; Stock and accounting tables are untouched."
            End If
        ElseIf sourceMetrics.Count < currentMetrics.Count Then
            status = "Source Has Fewer Details"
            action = "Ignore - source has fewer detail rows"
            reason = "Ignored for safety: source has " & sourceMetrics.Count.ToString(CultureInfo.InvariantCulture) & " detail row(s), current has " & currentMetrics.Count.ToString(CultureInfo.InvariantCulture) & ". Fuller current data is protected."
        ElseIf AmountsEqual(sourceMetrics.Amount, currentMetrics.Amount) Then
            status = "Same"
            action = "No action"
            reason = "No recovery needed: source and current detail counts and amounts match."
        Else
            status = "Different"
            ' Only types with SupportsReplace point to the advanced path; the others stay
            ' review-only.
            action = If(definition.SupportsReplace, "Advanced review required", "Review only - full replace not enabled")
            reason = "Review both sides: detail counts match, but amounts differ. Automatic detail repair is not allowed."
        End If

        ' The key written to Sno comes from the header's KeyColumn, the same value
        ' RevalidateSelectedRows looks up later.
        Dim row As DataRow = table.NewRow()
        FillCommonPreviewValues(row, definition, header, ValueText(header, definition.KeyColumn))
        row("Selected") = False
        row("Status") = status
        row("SourceLines") = sourceMetrics.Count
        row("CurrentLines") = currentMetrics.Count
        row("SourceAmount") = sourceMetrics.Amount
        row("CurrentAmount") = currentMetrics.Amount
        row("Action") = action
        row("Reason") = reason
        row("Dependency") = dependency.Text
        row("HasCurrentHeader") = hasCurrentHeader
        row("HasDeleteAudit") = deletedAudit
        row("HasMissingDependency") = dependency.HasMissing
        table.Rows.Add(row)
    End Sub

    ''' <summary>
    ''' Builds preview rows for a master type across the whole table. Each source master is classed
    ''' as deleted, missing but blocked by a dependency, missing and restorable, same, or different.
    ''' Current masters absent from the source are then added as review-only rows.
    ''' </summary>
    Private Sub BuildMasterPreview(source As OleDbConnection, current As OleDbConnection, definition As EntityDefinition, catalog As DependencyCatalog, preview As SelectivePurchasePreview, progress As Action(Of String))
        ' No date filter applies to masters, so the full table is read and compared.
        Dim sourceMasters As DataTable = QueryTable(source, "SELECT * FROM [" & definition.HeaderTable & "] ORDER BY [" & definition.KeyColumn & "]", Nothing, Nothing)
        Dim sourceKeys As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase)
        Dim processed As Integer = 0
        For Each sourceMaster As DataRow In sourceMasters.Rows
            processed += 1
            ' Masters report progress every 100 rows instead of every 20, plus the first and last
            ' rows.
            If processed = 1 OrElse processed Mod 100 = 0 OrElse processed = sourceMasters.Rows.Count Then
                Report(progress, "Comparing " & definition.DisplayName & " master " & processed.ToString(CultureInfo.InvariantCulture) & " of " & sourceMasters.Rows.Count.ToString(CultureInfo.InvariantCulture) & "...")
            End If

            Dim key As String = ValueText(sourceMaster, definition.KeyColumn)
            If key.Length = 0 Then Continue For
            sourceKeys.Add(key)

            Dim currentRows As DataTable = QueryByKey(current, definition.HeaderTable, definition.KeyColumn, key, Nothing)
            ' As with transactions, the deletion audit matters only when current has no row for
            ' the key.
            Dim deletedAudit As Boolean = currentRows.Rows.Count = 0 AndAlso HasDeletionAudit(current, key, definition.DeletionTypes)
            Dim dependency As DependencyInfo = ReadDependencies(source, current, definition, catalog, sourceMaster, key, Nothing)
            Dim status As String
            Dim action As String
            Dim reason As String

            ' The order mirrors the transaction ladder: deletion first, then dependency block,
            ' then restorable, then content comparison.
            If currentRows.Rows.Count = 0 AndAlso deletedAudit Then
                status = "Intentionally Deleted"
                action = "Review only - recovery blocked"
                reason = "Blocked: DeleRec records this " & definition.DisplayName & " master as intentionally deleted."
            ElseIf currentRows.Rows.Count = 0 AndAlso dependency.HasMissing Then
                status = "Missing Master"
                action = "Review only - dependency blocked"
                reason = "This master exists in source but cannot be restored until its listed dependency is resolved."
            ElseIf currentRows.Rows.Count = 0 Then
                status = "Missing Master"
                action = "Auto-select: restore master from source"
                reason = "Eligible: the master exists in source and is missing in current. The exact source row will be inserted without changing Stock."
            ElseIf RowsEquivalentForPreview(current, definition.HeaderTable, QuerySingleRowTable(sourceMaster), currentRows) Then
                status = "Same"
                action = "No action"
                reason = "No recovery needed: the source and current master rows match."
            Else
                ' Existing masters are never overwritten; a differing master can only be reviewed.
                status = "Different"
                action = "Review only - existing master protected"
                reason = "The master exists in both databases but differs. Existing Product/Party replacement is intentionally disabled."
            End If

            Dim row As DataRow = preview.Rows.NewRow()
            FillCommonPreviewValues(row, definition, sourceMaster, key)
            row("Selected") = False
            row("Status") = status
            ' A master preview counts rows, not detail lines, so SourceLines is 1 and the amounts
            ' are zero.
            row("SourceLines") = 1
            row("CurrentLines") = currentRows.Rows.Count
            row("SourceAmount") = 0D
            row("CurrentAmount") = 0D
            row("Action") = action
            row("Reason") = reason
            row("Dependency") = dependency.Text
            row("HasCurrentHeader") = currentRows.Rows.Count > 0
            row("HasDeleteAudit") = deletedAudit
            row("HasMissingDependency") = dependency.HasMissing
            preview.Rows.Rows.Add(row)
        Next

        ' Second pass over current masters, the same as for transactions but without a date range.
        Dim currentMasters As DataTable = QueryTable(current, "SELECT * FROM [" & definition.HeaderTable & "] ORDER BY [" & definition.KeyColumn & "]", Nothing, Nothing)
        For Each currentMaster As DataRow In currentMasters.Rows
            Dim key As String = ValueText(currentMaster, definition.KeyColumn)
            If key.Length = 0 OrElse sourceKeys.Contains(key) Then Continue For

            Dim row As DataRow = preview.Rows.NewRow()
            FillCommonPreviewValues(row, definition, currentMaster, key)
            row("Selected") = False
            row("Status") = "Not In Source"
            row("SourceLines") = 0
            row("CurrentLines") = 1
            row("SourceAmount") = 0D
            row("CurrentAmount") = 0D
            row("Action") = "Review only - source has no replacement"
            row("Reason") = "This current master is not present in the selected source and remains unchanged."
            row("Dependency") = String.Empty
            row("HasCurrentHeader") = True
            row("HasDeleteAudit") = False
            row("HasMissingDependency") = False
            preview.Rows.Rows.Add(row)
        Next
    End Sub

#End Region

#Region "Recovery"

    ''' <summary>
    ''' Rechecks every selected key against the preview and live data before the transaction and
    ''' throws on the first problem. A key must appear exactly once in the preview, carry no
    ''' deletion or dependency flag, exist once in source and pass a fresh dependency check. A
    ''' master must still be absent from current. A transaction header must exist, and its detail
    ''' count and amount must still match the preview with enough source lines.
    ''' </summary>
    Private Sub RevalidateSelectedRows(preview As SelectivePurchasePreview, source As OleDbConnection, current As OleDbConnection, definition As EntityDefinition, catalog As DependencyCatalog, selectedKeys As IList(Of String), mode As SelectivePurchaseRecoveryMode)
        For Each recordKey As String In selectedKeys
            ' Single quotes are doubled for the DataTable filter; a key O'B becomes the filter
            ' value 'O''B'.
            Dim matches As DataRow() = preview.Rows.Select("Sno = '" & recordKey.Replace("'", "''") & "'")
            ' Zero matches means the key was not part of this preview; more than one would make
            ' the row ambiguous.
            If matches.Length <> 1 Then Throw New InvalidOperationException(definition.KeyColumn & " " & recordKey & " is not present exactly once in the preview.")
            Dim previewRow As DataRow = matches(0)
            If CBool(previewRow("HasDeleteAudit")) Then Throw New InvalidOperationException(definition.KeyColumn & " " & recordKey & " has an intentional deletion audit and cannot be restored here.")
            If CBool(previewRow("HasMissingDependency")) Then Throw New InvalidOperationException("Recovery is blocked by a missing master dependency for " & definition.KeyColumn & " " & recordKey & ": " & Convert.ToString(previewRow("Dependency")))

            ' Source is read again so a change since the preview, such as a removed or duplicated
            ' header, is caught here.
            Dim sourceRows As DataTable = QueryByKey(source, definition.HeaderTable, definition.KeyColumn, recordKey, Nothing)
            If sourceRows.Rows.Count <> 1 Then Throw New InvalidOperationException("Source " & definition.HeaderTable & " row count for " & recordKey & " changed after preview.")

            ' Uses the catalog built for this execution, so a master restored after the preview
            ' now clears the block.
            Dim dependency As DependencyInfo = ReadDependencies(source, current, definition, catalog, sourceRows.Rows(0), recordKey, Nothing)
            If dependency.HasMissing Then Throw New InvalidOperationException("Recovery is blocked by a missing master dependency: " & dependency.Text)

            Dim currentRows As DataTable = QueryByKey(current, definition.HeaderTable, definition.KeyColumn, recordKey, Nothing)
            ' A master restore is only an insert, so a row that appeared in current since the
            ' preview stops the run.
            If definition.IsMaster Then
                If currentRows.Rows.Count <> 0 Then Throw New InvalidOperationException(definition.DisplayName & " " & recordKey & " now exists in current. Load a fresh preview.")
            Else
                If currentRows.Rows.Count <> 1 Then Throw New InvalidOperationException(definition.DisplayName & " " & recordKey & " header changed after preview.")
                Dim metrics As DetailMetrics = ReadDetailMetrics(current, definition, recordKey, Nothing)
                Dim previewCurrentLines As Integer = Convert.ToInt32(previewRow("CurrentLines"), CultureInfo.InvariantCulture)
                Dim previewCurrentAmount As Decimal = Convert.ToDecimal(previewRow("CurrentAmount"), CultureInfo.InvariantCulture)
                ' Current detail count and amount must equal the preview values, within 0.01 for
                ' the amount, or the preview no longer describes the data.
                If metrics.Count <> previewCurrentLines OrElse Not AmountsEqual(metrics.Amount, previewCurrentAmount) Then Throw New InvalidOperationException(definition.DisplayName & " " & recordKey & " detail data changed after preview.")
                Dim sourceLines As Integer = Convert.ToInt32(previewRow("SourceLines"), CultureInfo.InvariantCulture)
                ' Applies to both modes: the fuller current data must not be replaced by fewer
                ' source lines.
                If sourceLines < metrics.Count Then Throw New InvalidOperationException("Source has fewer detail rows than current for " & definition.DisplayName & " " & recordKey & ".")
                ' The repair mode also refuses equal counts. Only ReplaceCurrentRecord may act
                ' when the counts are the same.
                If mode = SelectivePurchaseRecoveryMode.RepairMissingDetails AndAlso Not (sourceLines > metrics.Count) Then Throw New InvalidOperationException("Safe repair accepts only records where Source Lines are greater than Current Lines.")
            End If
        Next
    End Sub

    ''' <summary>
    ''' Replaces all current detail rows for one key with the source rows inside the transaction,
    ''' then reads them back and compares them. Returns the number of detail rows now in current.
    ''' </summary>
    Private Function RepairDetails(source As OleDbConnection, current As OleDbConnection, transaction As OleDbTransaction, definition As EntityDefinition, recordKey As String) As Integer
        Dim sourceDetails As DataTable = QueryTable(source, "SELECT * FROM [" & definition.DetailTable & "] WHERE [" & definition.DetailKeyColumn & "] = ?", New Object() {recordKey}, Nothing)
        ' Checked before the delete, so current details are never removed when there is nothing to
        ' put back.
        If sourceDetails.Rows.Count = 0 Then Throw New InvalidOperationException("Source has no " & definition.DetailTable & " rows for " & recordKey & ".")
        ' Delete then insert, rather than merging, so current ends with exactly the source row
        ' set.
        ExecuteNonQuery(current, transaction, "DELETE FROM [" & definition.DetailTable & "] WHERE [" & definition.DetailKeyColumn & "] = ?", New Object() {recordKey})
        InsertRows(current, transaction, definition.DetailTable, sourceDetails)
        ' Read through the transaction to see the new rows. Auto-increment columns may get new
        ' values, and the comparison skips them.
        Dim currentDetails As DataTable = QueryTable(current, "SELECT * FROM [" & definition.DetailTable & "] WHERE [" & definition.DetailKeyColumn & "] = ?", New Object() {recordKey}, transaction)
        VerifyRowsEquivalent(current, transaction, definition.DetailTable, sourceDetails, currentDetails, definition.DetailTable & " " & recordKey)
        Return currentDetails.Rows.Count
    End Function

    ''' <summary>
    ''' Inserts one source master row that current lacks, rechecking both sides inside the
    ''' transaction. The inserted row is compared with the source row before returning.
    ''' </summary>
    Private Sub RestoreMissingMaster(source As OleDbConnection, current As OleDbConnection, transaction As OleDbTransaction, definition As EntityDefinition, recordKey As String)
        Dim sourceRows As DataTable = QueryByKey(source, definition.HeaderTable, definition.KeyColumn, recordKey, Nothing)
        If sourceRows.Rows.Count <> 1 Then Throw New InvalidOperationException("Source master row was not found exactly once for " & recordKey & ".")
        ' Checked with the transaction so a row inserted earlier in the same run, for example a
        ' duplicate selected key, is seen.
        Dim currentRows As DataTable = QueryByKey(current, definition.HeaderTable, definition.KeyColumn, recordKey, transaction)
        If currentRows.Rows.Count <> 0 Then Throw New InvalidOperationException("Current master already exists for " & recordKey & ".")
        InsertRows(current, transaction, definition.HeaderTable, sourceRows)
        currentRows = QueryByKey(current, definition.HeaderTable, definition.KeyColumn, recordKey, transaction)
        VerifyRowsEquivalent(current, transaction, definition.HeaderTable, sourceRows, currentRows, definition.DisplayName & " master " & recordKey)
    End Sub

    ''' <summary>
    ''' Replaces a whole Purchase record, header, details and linked tables, with the source version
    ''' inside the transaction. Linked rows are collected before any delete, then the linked, detail
    ''' and header rows are deleted. Header and details are inserted and verified, then each linked
    ''' set is inserted and verified. Returns the number of source detail rows.
    ''' </summary>
    Private Function ReplacePurchaseRecord(source As OleDbConnection, current As OleDbConnection, transaction As OleDbTransaction, definition As EntityDefinition, recordKey As String, audit As StringBuilder) As Integer
        ' The table names below are fixed to Purchase, so the call refuses any other data type.
        If definition.DataType <> SelectiveRecoveryDataType.Purchase Then Throw New InvalidOperationException("Full replacement is only enabled for Purchase.")
        Dim sourceHeader As DataTable = QueryByKey(source, definition.HeaderTable, definition.KeyColumn, recordKey, Nothing)
        Dim sourceDetails As DataTable = QueryTable(source, "SELECT * FROM [PurchaseDetail] WHERE [Sno] = ?", New Object() {recordKey}, Nothing)
        ' An incomplete source record stops the replace before anything is deleted in current.
        If sourceHeader.Rows.Count <> 1 OrElse sourceDetails.Rows.Count = 0 Then Throw New InvalidOperationException("Source Purchase header/details are incomplete for SNO " & recordKey & ".")

        ' Each linked table is added only when it exists with the key column in both databases, so
        ' the list can be shorter than five entries.
        Dim linkedCopies As New List(Of LinkedTableCopy)()
        AddLinkedCopyIfAvailable(source, current, transaction, linkedCopies, "PurReturnDetail", "CreditNo", recordKey, Nothing, Nothing)
        ' The qualifier limits which rows of a shared table belong to this purchase. It is applied
        ' only when the qualifier column exists in both databases.
        AddLinkedCopyIfAvailable(source, current, transaction, linkedCopies, "Adjustvalue", "FromNo", recordKey, "Type", New Object() {6, 7})
        AddLinkedCopyIfAvailable(source, current, transaction, linkedCopies, "Sdatadetail", "Sno", recordKey, "Stype", New Object() {"PUR"})
        AddLinkedCopyIfAvailable(source, current, transaction, linkedCopies, "Sizedata", "Rno", recordKey, "RecordOf", New Object() {"PUR"})
        AddLinkedCopyIfAvailable(source, current, transaction, linkedCopies, "Footerdetail", "Mno", recordKey, "Type", New Object() {"PUR"})

        ' Linked rows are deleted first, before the header and details they belong to.
        For Each linkedCopy As LinkedTableCopy In linkedCopies
            ExecuteNonQuery(current, transaction, linkedCopy.DeleteSql, linkedCopy.DeleteParameters)
        Next

        ' Details are removed before the header, and the header is inserted before the details.
        ExecuteNonQuery(current, transaction, "DELETE FROM [PurchaseDetail] WHERE [Sno] = ?", New Object() {recordKey})
        ExecuteNonQuery(current, transaction, "DELETE FROM [Purchase] WHERE [Sno] = ?", New Object() {recordKey})
        InsertRows(current, transaction, "Purchase", sourceHeader)
        InsertRows(current, transaction, "PurchaseDetail", sourceDetails)
        VerifyRowsEquivalent(current, transaction, "Purchase", sourceHeader, QueryByKey(current, "Purchase", "Sno", recordKey, transaction), "Purchase " & recordKey)
        VerifyRowsEquivalent(current, transaction, "PurchaseDetail", sourceDetails, QueryTable(current, "SELECT * FROM [PurchaseDetail] WHERE [Sno] = ?", New Object() {recordKey}, transaction), "PurchaseDetail " & recordKey)

        ' Verification runs even when the source had no linked rows. Both sides then have zero
        ' rows and their signatures match, which confirms the delete left nothing behind.
        For Each linkedCopy As LinkedTableCopy In linkedCopies
            If linkedCopy.Rows.Rows.Count > 0 Then InsertRows(current, transaction, linkedCopy.TableName, linkedCopy.Rows)
            VerifyRowsEquivalent(current, transaction, linkedCopy.TableName, linkedCopy.Rows, QueryTable(current, linkedCopy.SelectSql, linkedCopy.SelectParameters, transaction), linkedCopy.TableName & " " & recordKey)
            AppendAudit(audit, "Linked " & linkedCopy.TableName & " " & recordKey, linkedCopy.Rows.Rows.Count.ToString(CultureInfo.InvariantCulture) & " row(s)")
        Next

        Return sourceDetails.Rows.Count
    End Function

    ''' <summary>
    ''' Post-commit check on new connections. For each key it compares source and current, the
    ''' master row for masters and the detail rows for transactions, and throws on the first
    ''' mismatch.
    ''' </summary>
    Private Sub VerifyCommittedResult(preview As SelectivePurchasePreview, selectedKeys As IList(Of String))
        Dim definition As EntityDefinition = GetDefinition(preview.DataType)
        Using sourceConnection As New OleDbConnection(pms.JK_BuildAccdbConnectionString(preview.SourcePath, preview.SourcePassword, ""))
            Using currentConnection As New OleDbConnection(pms.JK_BuildAccdbConnectionString(_currentPath, _currentPassword, ""))
                sourceConnection.Open()
                currentConnection.Open()
                For Each recordKey As String In selectedKeys
                    If definition.IsMaster Then
                        VerifyRowsEquivalent(currentConnection, Nothing, definition.HeaderTable, QueryByKey(sourceConnection, definition.HeaderTable, definition.KeyColumn, recordKey, Nothing), QueryByKey(currentConnection, definition.HeaderTable, definition.KeyColumn, recordKey, Nothing), "final " & definition.DisplayName & " master " & recordKey)
                    Else
                        VerifyRowsEquivalent(currentConnection, Nothing, definition.DetailTable, QueryTable(sourceConnection, "SELECT * FROM [" & definition.DetailTable & "] WHERE [" & definition.DetailKeyColumn & "] = ?", New Object() {recordKey}, Nothing), QueryTable(currentConnection, "SELECT * FROM [" & definition.DetailTable & "] WHERE [" & definition.DetailKeyColumn & "] = ?", New Object() {recordKey}, Nothing), "final " & definition.DetailTable & " " & recordKey)
                    End If
                Next
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' Checks the preview against the current state before any work starts. The preview must exist,
    ''' keys must be selected, the current path must be unchanged, the source file's size and
    ''' last-write time must match the preview, and the current database must lie in the work area.
    ''' </summary>
    Private Sub ValidateExecutionRequest(preview As SelectivePurchasePreview, selectedKeys As IList(Of String))
        If preview Is Nothing Then Throw New InvalidOperationException("Load a fresh preview before recovery.")
        If selectedKeys Is Nothing OrElse selectedKeys.Count = 0 Then Throw New InvalidOperationException("Select at least one eligible record.")
        ' Guards against a preview built by another service instance pointing at a different
        ' company file.
        If Not String.Equals(Path.GetFullPath(preview.CurrentPath), _currentPath, StringComparison.OrdinalIgnoreCase) Then Throw New InvalidOperationException("The current company database changed after preview.")
        Dim sourceFile As New FileInfo(preview.SourcePath)
        ' Length and UTC last-write time serve as a cheap change detector; any difference demands
        ' a fresh preview.
        If Not (sourceFile.Exists AndAlso sourceFile.Length = preview.SourceLength) OrElse Date.Compare(File.GetLastWriteTimeUtc(preview.SourcePath), preview.SourceLastWriteUtc) <> 0 Then Throw New InvalidOperationException("The source database changed after preview. Load the preview again.")
        If Not Module1.JK_IsOperationalDatabasePathInWorkArea(_currentPath) Then Throw New InvalidOperationException("Recovery is blocked because the current database is outside the configured WArea.")
    End Sub

#End Region

#Region "Dependencies"

    ''' <summary>
    ''' Collects messages for referenced masters that current lacks. Transactions check the header
    ''' party and every distinct product in the source details. Product checks its company party and
    ''' group, and Party checks its account group, state and district. At most 25 distinct messages
    ''' are kept.
    ''' </summary>
    Private Function ReadDependencies(source As OleDbConnection, current As OleDbConnection, definition As EntityDefinition, catalog As DependencyCatalog, header As DataRow, recordKey As String, transaction As OleDbTransaction) As DependencyInfo
        Dim messages As New List(Of String)()
        ' For masters PartyColumn is empty, so this check applies only to transaction types.
        If definition.PartyColumn.Length > 0 Then AddDependencyMessage(messages, "Party", ValueText(header, definition.PartyColumn), catalog.SourceParty, catalog.CurrentParty, False)

        ' Products are read from the source details because those are the rows that would be
        ' copied into current.
        If definition.DetailTable.Length > 0 AndAlso definition.ProductColumn.Length > 0 Then
            Dim products As DataTable = QueryTable(source, "SELECT DISTINCT [" & definition.ProductColumn & "] FROM [" & definition.DetailTable & "] WHERE [" & definition.DetailKeyColumn & "] = ?", New Object() {recordKey}, Nothing)
            For Each productRow As DataRow In products.Rows
                AddDependencyMessage(messages, "Product", ValueText(productRow, definition.ProductColumn), catalog.SourceProduct, catalog.CurrentProduct, False)
            Next
        ElseIf definition.DataType = SelectiveRecoveryDataType.Product Then
            AddDependencyMessage(messages, "Company Party", ValueText(header, "Company"), catalog.SourceParty, catalog.CurrentParty, True)
            AddDependencyMessage(messages, "Product Group", ValueText(header, "GroupName"), catalog.SourceGroup, catalog.CurrentGroup, True)
        ElseIf definition.DataType = SelectiveRecoveryDataType.Party Then
            AddDependencyMessage(messages, "Account Group", ValueText(header, "AccountType"), catalog.SourceAccountGroup, catalog.CurrentAccountGroup, True)
            AddDependencyMessage(messages, "State", ValueText(header, "StateCode"), catalog.SourceState, catalog.CurrentState, True)
            AddDependencyMessage(messages, "District", ValueText(header, "PartyDistrict"), catalog.SourceDistrict, catalog.CurrentDistrict, True)
        End If

        ' Duplicates are removed case-insensitively and the list is capped at 25 so the preview
        ' text stays bounded.
        Dim distinctMessages As String() = messages.Distinct(StringComparer.OrdinalIgnoreCase).Take(25).ToArray()
        Return New DependencyInfo() With {.HasMissing = distinctMessages.Length > 0, .Text = String.Join("; ", distinctMessages)}
    End Function

    ''' <summary>
    ''' Adds a message only when a non-empty code is missing from current. The message differs
    ''' depending on whether the source has the master. With zeroMeansNone set, the codes "0" and
    ''' "0.0" mean no reference and are skipped.
    ''' </summary>
    Private Shared Sub AddDependencyMessage(messages As List(Of String), label As String, code As String, sourceKeys As HashSet(Of String), currentKeys As HashSet(Of String), Optional zeroMeansNone As Boolean = False)
        ' Example: State code "07" present in current adds nothing; absent from current but in
        ' source asks for that master first; absent from both is reported as orphaned.
        If code.Length = 0 OrElse (zeroMeansNone AndAlso (code = "0" OrElse code = "0.0")) OrElse currentKeys.Contains(code) Then Return
        If sourceKeys.Contains(code) Then
            messages.Add(label & " " & code & " is missing in current but available in source - restore that master first")
        Else
            messages.Add(label & " " & code & " is missing in both source and current - orphan master; automatic recovery blocked")
        End If
    End Sub

    ''' <summary>
    ''' Reads the six master key sets from both databases in one call. A table or column absent from
    ''' a database yields an empty set, so every code of that kind counts as missing there.
    ''' </summary>
    Private Shared Function BuildDependencyCatalog(source As OleDbConnection, current As OleDbConnection) As DependencyCatalog
        Dim catalog As New DependencyCatalog()
        catalog.SourceParty = ReadKeySet(source, "Party", "Pcode")
        catalog.CurrentParty = ReadKeySet(current, "Party", "Pcode")
        catalog.SourceProduct = ReadKeySet(source, "Product", "Pno1")
        catalog.CurrentProduct = ReadKeySet(current, "Product", "Pno1")
        catalog.SourceGroup = ReadKeySet(source, "Group", "GroupName")
        catalog.CurrentGroup = ReadKeySet(current, "Group", "GroupName")
        catalog.SourceAccountGroup = ReadKeySet(source, "GroupAccount", "GroupAccNo")
        catalog.CurrentAccountGroup = ReadKeySet(current, "GroupAccount", "GroupAccNo")
        catalog.SourceState = ReadKeySet(source, "StateMaster", "StateCode")
        catalog.CurrentState = ReadKeySet(current, "StateMaster", "StateCode")
        catalog.SourceDistrict = ReadKeySet(source, "District", "DistrictNo")
        catalog.CurrentDistrict = ReadKeySet(current, "District", "DistrictNo")
        Return catalog
    End Function

    ''' <summary>
    ''' Reads one column of a table into a trimmed, case-insensitive set and skips null values.
    ''' </summary>
    Private Shared Function ReadKeySet(connection As OleDbConnection, tableName As String, columnName As String) As HashSet(Of String)
        Dim keys As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase)
        ' GetColumns returns upper-case names, hence the upper-case lookup of the column name.
        If Not TableExists(connection, tableName, Nothing) OrElse Not GetColumns(connection, tableName, Nothing).Contains(columnName.ToUpperInvariant()) Then Return keys

        Using command As New OleDbCommand("SELECT [" & columnName & "] FROM [" & tableName & "]", connection)
            Using reader As OleDbDataReader = command.ExecuteReader()
                While reader.Read()
                    ' Trimmed so codes stored with padding match ValueText's trimmed values.
                    If Not reader.IsDBNull(0) Then keys.Add(Convert.ToString(reader.GetValue(0), CultureInfo.InvariantCulture).Trim())
                End While
            End Using
        End Using
        Return keys
    End Function

#End Region

#Region "Validation"

    ''' <summary>
    ''' Reads a company name from each database and throws when both are found but differ. The
    ''' preview shows the source name, or the source file name when the source has none.
    ''' </summary>
    Private Shared Sub ValidateCompanyIdentity(source As OleDbConnection, current As OleDbConnection, preview As SelectivePurchasePreview)
        Dim sourceCompany As String = ReadCompanyName(source)
        Dim currentCompany As String = ReadCompanyName(current)
        preview.CompanyName = If(sourceCompany.Length > 0, sourceCompany, Path.GetFileNameWithoutExtension(preview.SourcePath))
        ' The check is skipped when either side has no name. Names are compared after
        ' NormalizeIdentity, so punctuation, spacing and case differences do not fail it.
        If sourceCompany.Length > 0 AndAlso currentCompany.Length > 0 AndAlso Not String.Equals(NormalizeIdentity(sourceCompany), NormalizeIdentity(currentCompany), StringComparison.OrdinalIgnoreCase) Then
            Throw New InvalidOperationException("Company validation failed." & Environment.NewLine & "Source: " & sourceCompany & Environment.NewLine & "Current: " & currentCompany)
        End If
    End Sub

    ''' <summary>
    ''' Returns the first non-empty value from the first row of the first table found, trying table
    ''' names and then column names in the listed order. Returns empty when none match.
    ''' </summary>
    Private Shared Function ReadCompanyName(connection As OleDbConnection) As String
        For Each tableName As String In New String() {"CompanyInfo", "Company", "Organisation", "Organization"}
            If Not TableExists(connection, tableName, Nothing) Then Continue For
            Dim table As DataTable = QueryTable(connection, "SELECT TOP 1 * FROM [" & tableName & "]", Nothing, Nothing)
            If table.Rows.Count = 0 Then Continue For
            For Each columnName As String In New String() {"CompanyName", "CName", "Name", "FirmName", "OrgName"}
                Dim value As String = ValueText(table.Rows(0), columnName)
                If value.Length > 0 Then Return value
            Next
        Next
        Return String.Empty
    End Function

    ''' <summary>
    ''' Looks up a party by code and returns the first non-empty name column, or empty when the
    ''' code, table or row is missing.
    ''' </summary>
    Private Shared Function ReadPartyName(connection As OleDbConnection, partyCode As String) As String
        If partyCode.Length = 0 OrElse Not TableExists(connection, "Party", Nothing) Then Return String.Empty
        Dim parties As DataTable = QueryTable(connection, "SELECT * FROM [Party] WHERE [Pcode] = ?", New Object() {partyCode}, Nothing)
        If parties.Rows.Count = 0 Then Return String.Empty
        For Each columnName As String In New String() {"PName", "PartyName", "Name"}
            Dim value As String = ValueText(parties.Rows(0), columnName)
            If value.Length > 0 Then Return value
        Next
        Return String.Empty
    End Function

    ''' <summary>
    ''' Throws when the header table or its key or date column is missing. For transaction types it
    ''' also requires the detail table with its key and product columns.
    ''' </summary>
    Private Shared Sub RequireEntitySchema(connection As OleDbConnection, definition As EntityDefinition, label As String)
        If Not TableExists(connection, definition.HeaderTable, Nothing) Then Throw New InvalidOperationException("The " & label & " database is missing table " & definition.HeaderTable & ".")
        Dim headerColumns As HashSet(Of String) = GetColumns(connection, definition.HeaderTable, Nothing)
        If Not headerColumns.Contains(definition.KeyColumn.ToUpperInvariant()) Then Throw New InvalidOperationException("The " & label & " " & definition.HeaderTable & " table is missing key " & definition.KeyColumn & ".")
        If definition.DateColumn.Length > 0 AndAlso Not headerColumns.Contains(definition.DateColumn.ToUpperInvariant()) Then Throw New InvalidOperationException("The " & label & " " & definition.HeaderTable & " table is missing date column " & definition.DateColumn & ".")
        If definition.DetailTable.Length > 0 Then
            If Not TableExists(connection, definition.DetailTable, Nothing) Then Throw New InvalidOperationException("The " & label & " database is missing table " & definition.DetailTable & ".")
            Dim detailColumns As HashSet(Of String) = GetColumns(connection, definition.DetailTable, Nothing)
            ' The product column is required because ReadDependencies and ReadDetails query it
            ' directly.
            If Not detailColumns.Contains(definition.DetailKeyColumn.ToUpperInvariant()) OrElse Not detailColumns.Contains(definition.ProductColumn.ToUpperInvariant()) Then Throw New InvalidOperationException("The " & label & " " & definition.DetailTable & " table is missing required key/product columns.")
        End If
    End Sub

#End Region

#Region "Preview Table"

    ''' <summary>
    ''' Fills the columns shared by all preview rows from a header or master row. Columns that do
    ''' not apply to the type get DBNull or fallback values.
    ''' </summary>
    Private Shared Sub FillCommonPreviewValues(row As DataRow, definition As EntityDefinition, header As DataRow, recordKey As String)
        row("Sno") = recordKey
        row("EntryDate") = If(definition.DateColumn.Length > 0, ValueDate(header, definition.DateColumn), DBNull.Value)
        ' Masters have no NumberColumn, so Product shows its SecondaryCodeColumn value here and
        ' Party shows empty.
        row("InvoiceNo") = If(definition.NumberColumn.Length > 0, ValueText(header, definition.NumberColumn), ValueText(header, definition.SecondaryCodeColumn))
        row("InvoiceDate") = If(definition.InvoiceDateColumn.Length > 0, ValueDate(header, definition.InvoiceDateColumn), DBNull.Value)
        ' For masters, which have no party column, PartyCode repeats the record key.
        row("PartyCode") = If(definition.PartyColumn.Length > 0, ValueText(header, definition.PartyColumn), recordKey)
        ' Only masters have a name in their own row; transaction names are looked up by the
        ' callers.
        If definition.DataType = SelectiveRecoveryDataType.Product OrElse definition.DataType = SelectiveRecoveryDataType.Party Then
            row("Party") = ValueText(header, definition.NameColumn)
        Else
            row("Party") = String.Empty
        End If
    End Sub

    ''' <summary>
    ''' Column names here are used by the preview builders and by RevalidateSelectedRows, which
    ''' reads Sno, CurrentLines, CurrentAmount, SourceLines and the three flag columns. Renaming one
    ''' breaks those lookups at run time.
    ''' </summary>
    Private Shared Function CreatePreviewTable(definition As EntityDefinition) As DataTable
        Dim table As New DataTable(definition.DisplayName.Replace(" ", String.Empty) & "RecoveryPreview")
        table.Columns.Add("Selected", GetType(Boolean))
        table.Columns.Add("Status", GetType(String))
        ' Holds the record key for every type, whatever the type's KeyColumn is called.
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
        table.Columns.Add("Dependency", GetType(String))
        table.Columns.Add("HasCurrentHeader", GetType(Boolean))
        table.Columns.Add("HasDeleteAudit", GetType(Boolean))
        table.Columns.Add("HasMissingDependency", GetType(Boolean))
        Return table
    End Function

    ''' <summary>
    ''' Counts the detail rows of one key and sums the first amount column found. Works inside or
    ''' outside a transaction.
    ''' </summary>
    Private Shared Function ReadDetailMetrics(connection As OleDbConnection, definition As EntityDefinition, recordKey As String, transaction As OleDbTransaction) As DetailMetrics
        Dim columns As HashSet(Of String) = GetColumns(connection, definition.DetailTable, transaction)
        ' Candidates are tried in order, so NetAmount wins over Amount when both exist; with none,
        ' Amount stays 0.
        Dim amountColumn As String = FirstExisting(columns, New String() {"NetAmount", "Amount", "Total", "Gross"})
        Dim sql As String = "SELECT COUNT(*) AS [LineCount]"
        If amountColumn.Length > 0 Then sql = sql & ", SUM([" & amountColumn & "]) AS [LineAmount]"
        sql = sql & " FROM [" & definition.DetailTable & "] WHERE [" & definition.DetailKeyColumn & "] = ?"

        Dim table As DataTable = QueryTable(connection, sql, New Object() {recordKey}, transaction)
        Dim metrics As New DetailMetrics()
        If table.Rows.Count > 0 Then
            metrics.Count = Convert.ToInt32(table.Rows(0)("LineCount"), CultureInfo.InvariantCulture)
            ' SUM over zero rows returns null, which leaves Amount at 0 instead of failing the
            ' conversion.
            If amountColumn.Length > 0 AndAlso table.Rows(0)("LineAmount") IsNot DBNull.Value Then metrics.Amount = Convert.ToDecimal(table.Rows(0)("LineAmount"), CultureInfo.InvariantCulture)
        End If
        Return metrics
    End Function

#End Region

#Region "Backup and Signatures"

    ''' <summary>
    ''' Copies the current database into a timestamped backup in the work area and checks it. Header
    ''' and detail counts and the Stock signature are read from current before the copy and from the
    ''' backup after it. Any difference throws before recovery starts. The SHA-256 is computed only
    ''' after the check passes.
    ''' </summary>
    Private Function CreateVerifiedBackup(timestamp As Date, definition As EntityDefinition) As BackupInfo
        Dim backupFolder As String = Path.Combine(Module1.WArea, "RecoveryBackups")
        Directory.CreateDirectory(backupFolder)
        ' Milliseconds in the name keep backups of runs in the same second apart.
        Dim backupPath As String = Path.Combine(backupFolder, Path.GetFileNameWithoutExtension(_currentPath) & "_BeforeSelectiveRecovery_" & timestamp.ToString("yyyyMMdd_HHmmss_fff", CultureInfo.InvariantCulture) & ".accdb")
        ' Refuses to overwrite an existing backup; File.Copy below also passes False for
        ' overwrite.
        If File.Exists(backupPath) Then Throw New IOException("Backup file already exists: " & backupPath)

        Dim currentHeaderCount As Integer
        Dim currentDetailCount As Integer
        Dim currentStock As String
        Dim backupHeaderCount As Integer
        Dim backupDetailCount As Integer
        Dim backupStock As String

        ' Current is read and its connection closed before the copy, so the copy is taken with
        ' this service's connection closed.
        Using currentConnection As New OleDbConnection(pms.JK_BuildAccdbConnectionString(_currentPath, _currentPassword, ""))
            currentConnection.Open()
            currentHeaderCount = ScalarInteger(currentConnection, "SELECT COUNT(*) FROM [" & definition.HeaderTable & "]", Nothing, Nothing)
            currentDetailCount = If(definition.DetailTable.Length = 0, 0, ScalarInteger(currentConnection, "SELECT COUNT(*) FROM [" & definition.DetailTable & "]", Nothing, Nothing))
            currentStock = ComputeStockSignature(currentConnection, Nothing)
        End Using

        File.Copy(_currentPath, backupPath, False)

        ' The backup is a byte copy, so it opens with the current password.
        Using backupConnection As New OleDbConnection(pms.JK_BuildAccdbConnectionString(backupPath, _currentPassword, ""))
            backupConnection.Open()
            backupHeaderCount = ScalarInteger(backupConnection, "SELECT COUNT(*) FROM [" & definition.HeaderTable & "]", Nothing, Nothing)
            backupDetailCount = If(definition.DetailTable.Length = 0, 0, ScalarInteger(backupConnection, "SELECT COUNT(*) FROM [" & definition.DetailTable & "]", Nothing, Nothing))
            backupStock = ComputeStockSignature(backupConnection, Nothing)
        End Using

        If Not (currentHeaderCount = backupHeaderCount AndAlso currentDetailCount = backupDetailCount) OrElse Not String.Equals(currentStock, backupStock, StringComparison.Ordinal) Then
            Throw New InvalidOperationException("Backup validation failed. Recovery was not started.")
        End If

        Return New BackupInfo() With {.Path = backupPath, .Sha256 = ComputeFileSha256(backupPath), .HeaderCount = backupHeaderCount, .DetailCount = backupDetailCount, .StockSignature = backupStock}
    End Function

    ''' <summary>
    ''' Hashes the Stock table into a hex SHA-256 string. Known columns are read in a fixed order,
    ''' and rows are sorted by Pno1 and BatchNo when those exist. A missing Stock table returns a
    ''' fixed text instead of a hash.
    ''' </summary>
    Private Shared Function ComputeStockSignature(connection As OleDbConnection, transaction As OleDbTransaction) As String
        If Not TableExists(connection, "Stock", transaction) Then Return "NO-STOCK-TABLE"

        Dim columns As HashSet(Of String) = GetColumns(connection, "Stock", transaction)
        Dim selectedColumns As New List(Of String)()
        ' Only listed columns that exist are hashed, in this order. The before and after
        ' signatures use the same schema, so they stay comparable.
        For Each columnName As String In New String() {"Pno1", "BatchNo", "Quantity", "FQuantity", "MRP", "PurchaseRate", "SaleRate", "NetRate"}
            If columns.Contains(columnName.ToUpperInvariant()) Then selectedColumns.Add("[" & columnName & "]")
        Next
        ' When none of the listed columns exist, every column is hashed instead.
        If selectedColumns.Count = 0 Then selectedColumns.Add("*")
        ' Without Pno1 no ORDER BY is added, and rows are hashed in whatever order the provider
        ' returns them.
        Dim orderClause As String = If(columns.Contains("PNO1"), " ORDER BY [Pno1]" & If(columns.Contains("BATCHNO"), ", [BatchNo]", String.Empty), String.Empty)

        Using hasher As SHA256 = SHA256.Create()
            Using command As New OleDbCommand("SELECT " & String.Join(",", selectedColumns.ToArray()) & " FROM [Stock]" & orderClause, connection, transaction)
                Using reader As OleDbDataReader = command.ExecuteReader()
                    ' A control character written after every value keeps adjacent values from
                    ' merging; "1","23" and "12","3" hash differently.
                    Dim separator As Byte() = Encoding.UTF8.GetBytes(ChrW(&H1E).ToString())
                    While reader.Read()
                        For columnIndex As Integer = 0 To reader.FieldCount - 1
                            Dim value As String = CanonicalValue(reader.GetValue(columnIndex))
                            Dim valueBytes As Byte() = Encoding.UTF8.GetBytes(value)
                            hasher.TransformBlock(valueBytes, 0, valueBytes.Length, Nothing, 0)
                            hasher.TransformBlock(separator, 0, separator.Length, Nothing, 0)
                        Next
                    End While
                    ' Finishes the incremental hash after all rows; with no rows the result is the
                    ' hash of empty input.
                    hasher.TransformFinalBlock(New Byte() {}, 0, 0)
                    Return BytesToHex(hasher.Hash)
                End Using
            End Using
        End Using
    End Function

    ''' <summary>
    ''' Compares two row sets by content, ignoring row order and auto-increment columns. Only
    ''' columns present in the target schema and in both tables count. Returns False when counts
    ''' differ or no column is comparable.
    ''' </summary>
    Private Shared Function RowsEquivalentForPreview(targetConnection As OleDbConnection, tableName As String, sourceRows As DataTable, targetRows As DataTable) As Boolean
        If sourceRows.Rows.Count <> targetRows.Rows.Count Then Return False
        Dim targetSchema As List(Of TargetColumn) = GetTargetSchema(targetConnection, Nothing, tableName)
        Dim sourceColumns As New HashSet(Of String)(sourceRows.Columns.Cast(Of DataColumn)().Select(Function(c) c.ColumnName), StringComparer.OrdinalIgnoreCase)
        Dim targetColumns As New HashSet(Of String)(targetRows.Columns.Cast(Of DataColumn)().Select(Function(c) c.ColumnName), StringComparer.OrdinalIgnoreCase)
        ' Columns are sorted by name so both signatures use the same column order.
        Dim comparableColumns As String() = targetSchema.Where(Function(c) Not c.IsAutoIncrement AndAlso sourceColumns.Contains(c.Name) AndAlso targetColumns.Contains(c.Name)).Select(Function(c) c.Name).OrderBy(Function(n) n, StringComparer.OrdinalIgnoreCase).ToArray()
        ' With no comparable column the sets are reported as different rather than trivially
        ' equal.
        Return comparableColumns.Length > 0 AndAlso String.Equals(ComputeRowsSignature(sourceRows, comparableColumns), ComputeRowsSignature(targetRows, comparableColumns), StringComparison.Ordinal)
    End Function

    ''' <summary>
    ''' Throws with the given description when RowsEquivalentForPreviewWithTransaction reports a
    ''' difference.
    ''' </summary>
    Private Shared Sub VerifyRowsEquivalent(targetConnection As OleDbConnection, transaction As OleDbTransaction, tableName As String, sourceRows As DataTable, targetRows As DataTable, description As String)
        If Not RowsEquivalentForPreviewWithTransaction(targetConnection, transaction, tableName, sourceRows, targetRows) Then
            Throw New InvalidOperationException(description & " verification failed because row count or content differs from the source.")
        End If
    End Sub

    ''' <summary>
    ''' Same comparison as RowsEquivalentForPreview, except the schema is read through the given
    ''' transaction.
    ''' </summary>
    Private Shared Function RowsEquivalentForPreviewWithTransaction(targetConnection As OleDbConnection, transaction As OleDbTransaction, tableName As String, sourceRows As DataTable, targetRows As DataTable) As Boolean
        If sourceRows.Rows.Count <> targetRows.Rows.Count Then Return False
        Dim targetSchema As List(Of TargetColumn) = GetTargetSchema(targetConnection, transaction, tableName)
        Dim sourceColumns As New HashSet(Of String)(sourceRows.Columns.Cast(Of DataColumn)().Select(Function(c) c.ColumnName), StringComparer.OrdinalIgnoreCase)
        Dim targetColumns As New HashSet(Of String)(targetRows.Columns.Cast(Of DataColumn)().Select(Function(c) c.ColumnName), StringComparer.OrdinalIgnoreCase)
        Dim comparableColumns As String() = targetSchema.Where(Function(c) Not c.IsAutoIncrement AndAlso sourceColumns.Contains(c.Name) AndAlso targetColumns.Contains(c.Name)).Select(Function(c) c.Name).OrderBy(Function(n) n, StringComparer.OrdinalIgnoreCase).ToArray()
        Return comparableColumns.Length > 0 AndAlso String.Equals(ComputeRowsSignature(sourceRows, comparableColumns), ComputeRowsSignature(targetRows, comparableColumns), StringComparison.Ordinal)
    End Function

    ''' <summary>
    ''' Turns each row into a line of length-prefixed values, sorts the lines and hashes them joined
    ''' by newlines. The length prefix keeps values containing the separator from colliding; "ab"
    ''' becomes "2:ab|". Sorting makes the result independent of row order, while duplicate rows
    ''' still count.
    ''' </summary>
    Private Shared Function ComputeRowsSignature(rows As DataTable, columnNames As String()) As String
        Dim lines As New List(Of String)()
        For Each row As DataRow In rows.Rows
            Dim line As New StringBuilder()
            For Each columnName As String In columnNames
                Dim value As String = CanonicalValue(row(columnName))
                line.Append(value.Length.ToString(CultureInfo.InvariantCulture)).Append(":"c).Append(value).Append("|"c)
            Next
            lines.Add(line.ToString())
        Next
        lines.Sort(StringComparer.Ordinal)
        Using hasher As SHA256 = SHA256.Create()
            Return BytesToHex(hasher.ComputeHash(Encoding.UTF8.GetBytes(String.Join(Environment.NewLine, lines.ToArray()))))
        End Using
    End Function

    ''' <summary>
    ''' Gives one culture-independent text form per value, so the same stored value hashes the same
    ''' on any machine.
    ''' </summary>
    Private Shared Function CanonicalValue(value As Object) As String
        If value Is Nothing OrElse value Is DBNull.Value Then
            Return "<NULL>"
        ElseIf TypeOf value Is Date Then
            ' Round-trip format keeps full date, time and Kind.
            Return DirectCast(value, Date).ToString("O", CultureInfo.InvariantCulture)
        ElseIf TypeOf value Is Byte() Then
            Return Convert.ToBase64String(DirectCast(value, Byte()))
        ElseIf TypeOf value Is IFormattable Then
            ' Numbers use invariant formatting, so 1234.5 is written with a dot whatever the
            ' regional settings.
            Return DirectCast(value, IFormattable).ToString(Nothing, CultureInfo.InvariantCulture)
        Else
            Return Convert.ToString(value, CultureInfo.InvariantCulture)
        End If
    End Function

#End Region

#Region "Data Access"

    ''' <summary>
    ''' Selects every column of the rows whose key column equals the value, through the given
    ''' transaction when one is passed.
    ''' </summary>
    Private Shared Function QueryByKey(connection As OleDbConnection, tableName As String, keyColumn As String, keyValue As String, transaction As OleDbTransaction) As DataTable
        Return QueryTable(connection, "SELECT * FROM [" & tableName & "] WHERE [" & keyColumn & "] = ?", New Object() {keyValue}, transaction)
    End Function

    ''' <summary>
    ''' Clone copies only the structure, and ImportRow then adds a copy of the row, so the source
    ''' table is not changed.
    ''' </summary>
    Private Shared Function QuerySingleRowTable(row As DataRow) As DataTable
        Dim table As DataTable = row.Table.Clone()
        table.ImportRow(row)
        Return table
    End Function

    ''' <summary>
    ''' Runs a SELECT with positional parameters and returns the filled table.
    ''' </summary>
    Private Shared Function QueryTable(connection As OleDbConnection, sql As String, parameters As Object(), transaction As OleDbTransaction) As DataTable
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
    ''' Converts the first column of the first row to Integer, as the COUNT queries here need.
    ''' </summary>
    Private Shared Function ScalarInteger(connection As OleDbConnection, sql As String, parameters As Object(), transaction As OleDbTransaction) As Integer
        Using command As New OleDbCommand(sql, connection, transaction)
            AddValues(command, parameters)
            Return Convert.ToInt32(command.ExecuteScalar(), CultureInfo.InvariantCulture)
        End Using
    End Function

    Private Shared Sub ExecuteNonQuery(connection As OleDbConnection, transaction As OleDbTransaction, sql As String, parameters As Object())
        Using command As New OleDbCommand(sql, connection, transaction)
            AddValues(command, parameters)
            command.ExecuteNonQuery()
        End Using
    End Sub

    ''' <summary>
    ''' OleDb binds parameters by position to the ? marks, so every value may share the same name;
    ''' Nothing is sent as DBNull.
    ''' </summary>
    Private Shared Sub AddValues(command As OleDbCommand, parameters As Object())
        If parameters Is Nothing Then Return
        For Each value As Object In parameters
            command.Parameters.AddWithValue("@p", If(value Is Nothing, DBNull.Value, value))
        Next
    End Sub

    ''' <summary>
    ''' Inserts every row of the table into the target through one prepared command. It writes only
    ''' columns present in both the target schema and the table, skipping auto-increment columns so
    ''' the target assigns them. Throws when no column qualifies, and does nothing for an empty
    ''' table.
    ''' </summary>
    Private Sub InsertRows(connection As OleDbConnection, transaction As OleDbTransaction, tableName As String, rows As DataTable)
        If rows.Rows.Count = 0 Then Return
        Dim targetSchema As List(Of TargetColumn) = GetTargetSchema(connection, transaction, tableName)
        Dim sourceColumns As New HashSet(Of String)(rows.Columns.Cast(Of DataColumn)().Select(Function(c) c.ColumnName), StringComparer.OrdinalIgnoreCase)
        Dim insertColumns As List(Of TargetColumn) = targetSchema.Where(Function(c) Not c.IsAutoIncrement AndAlso sourceColumns.Contains(c.Name)).ToList()
        If insertColumns.Count = 0 Then Throw New InvalidOperationException("No compatible columns were found for " & tableName & ".")

        ' Example: columns A and B give INSERT INTO [T] ([A],[B]) VALUES (?,?).
        Dim sql As String = "INSERT INTO [" & tableName & "] (" & String.Join(",", insertColumns.Select(Function(c) "[" & c.Name & "]").ToArray()) & ") VALUES (" & String.Join(",", Enumerable.Repeat("?", insertColumns.Count).ToArray()) & ")"

        Using command As New OleDbCommand(sql, connection, transaction)
            For Each column As TargetColumn In insertColumns
                ' Parameters take the target's provider type and size, so values convert to the
                ' destination column.
                Dim parameter As New OleDbParameter() With {.OleDbType = column.ProviderType}
                If column.Size > 0 Then parameter.Size = column.Size
                command.Parameters.Add(parameter)
            Next

            ' The command is reused for every row; only the parameter values change.
            For Each row As DataRow In rows.Rows
                For index As Integer = 0 To insertColumns.Count - 1
                    Dim value As Object = row(insertColumns(index).Name)
                    command.Parameters(index).Value = If(value Is Nothing OrElse Convert.IsDBNull(value), DBNull.Value, value)
                Next
                command.ExecuteNonQuery()
            Next
        End Using
    End Sub

    ''' <summary>
    ''' Probes a table with a query that returns no rows. Any exception, such as a missing table, is
    ''' treated as absence.
    ''' </summary>
    Private Shared Function TableExists(connection As OleDbConnection, tableName As String, Optional transaction As OleDbTransaction = Nothing) As Boolean
        Try
            Using command As New OleDbCommand("SELECT TOP 1 * FROM [" & tableName & "] WHERE 1=0", connection, transaction)
                Using reader As OleDbDataReader = command.ExecuteReader(CommandBehavior.SchemaOnly)
                    Return reader IsNot Nothing
                End Using
            End Using
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Returns the table's column names in upper case from a schema-only query. Callers look up
    ''' upper-case names, though the set also ignores case.
    ''' </summary>
    Private Shared Function GetColumns(connection As OleDbConnection, tableName As String, Optional transaction As OleDbTransaction = Nothing) As HashSet(Of String)
        Dim columns As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase)
        Using command As New OleDbCommand("SELECT * FROM [" & tableName & "] WHERE 1=0", connection, transaction)
            Using reader As OleDbDataReader = command.ExecuteReader(CommandBehavior.SchemaOnly)
                Dim schema As DataTable = reader.GetSchemaTable()
                If schema IsNot Nothing Then
                    For Each schemaRow As DataRow In schema.Rows
                        columns.Add(Convert.ToString(schemaRow("ColumnName"), CultureInfo.InvariantCulture).ToUpperInvariant())
                    Next
                End If
            End Using
        End Using
        Return columns
    End Function

    ''' <summary>
    ''' Reads the name, provider type, size and auto-increment flag of each column from the provider
    ''' schema table, in schema order.
    ''' </summary>
    Private Shared Function GetTargetSchema(connection As OleDbConnection, transaction As OleDbTransaction, tableName As String) As List(Of TargetColumn)
        Dim columns As New List(Of TargetColumn)()
        Using command As New OleDbCommand("SELECT * FROM [" & tableName & "] WHERE 1=0", connection, transaction)
            Using reader As OleDbDataReader = command.ExecuteReader(CommandBehavior.SchemaOnly)
                Dim schema As DataTable = reader.GetSchemaTable()
                If schema Is Nothing Then Return columns
                For Each schemaRow As DataRow In schema.Rows
                    Dim column As New TargetColumn()
                    column.Name = Convert.ToString(schemaRow("ColumnName"), CultureInfo.InvariantCulture)
                    column.ProviderType = CType(Convert.ToInt32(schemaRow("ProviderType"), CultureInfo.InvariantCulture), OleDbType)
                    column.Size = If(schemaRow("ColumnSize") Is DBNull.Value, 0, Convert.ToInt32(schemaRow("ColumnSize"), CultureInfo.InvariantCulture))
                    ' The flag is False when the schema has no IsAutoIncrement column or its value
                    ' is null.
                    column.IsAutoIncrement = schemaRow.Table.Columns.Contains("IsAutoIncrement") AndAlso schemaRow("IsAutoIncrement") IsNot DBNull.Value AndAlso CBool(schemaRow("IsAutoIncrement"))
                    columns.Add(column)
                Next
            End Using
        End Using
        Return columns
    End Function

    ''' <summary>
    ''' Tells whether DeleRec records the key under any of the given type codes. It finds the type
    ''' and key columns by trying candidate names, and returns False when the table or either column
    ''' is missing.
    ''' </summary>
    Private Shared Function HasDeletionAudit(connection As OleDbConnection, recordKey As String, recordTypes As String()) As Boolean
        If Not TableExists(connection, "DeleRec", Nothing) Then Return False
        Dim columns As HashSet(Of String) = GetColumns(connection, "DeleRec", Nothing)
        Dim typeColumn As String = FirstExisting(columns, New String() {"RecType", "RType", "RecordType", "Type"})
        Dim keyColumn As String = FirstExisting(columns, New String() {"RecNo", "Sno", "RecordNo", "Mno"})
        If typeColumn.Length = 0 OrElse keyColumn.Length = 0 Then Return False

        For Each recordType As String In recordTypes
            Try
                ' UCASE on the type and CSTR on the key match the upper-cased codes and the string
                ' key regardless of stored case or numeric type.
                Using command As New OleDbCommand("SELECT TOP 1 [" & keyColumn & "] FROM [DeleRec] WHERE UCASE([" & typeColumn & "]) = ? AND CSTR([" & keyColumn & "]) = ?", connection)
                    command.Parameters.AddWithValue("@p1", recordType.ToUpperInvariant())
                    command.Parameters.AddWithValue("@p2", recordKey)
                    If command.ExecuteScalar() IsNot Nothing Then Return True
                End Using
            Catch ex As Exception
            End Try
        Next
        Return False
    End Function

    ''' <summary>
    ''' Adds a linked-table entry when the table and its key column exist in both databases, reading
    ''' the matching source rows now. The WHERE clause is stored for the later delete and re-select
    ''' in current. Without the qualifier column in both databases, the match is on the key alone.
    ''' </summary>
    Private Sub AddLinkedCopyIfAvailable(source As OleDbConnection, current As OleDbConnection, transaction As OleDbTransaction, copies As List(Of LinkedTableCopy), tableName As String, keyColumn As String, keyValue As Object, qualifierColumn As String, qualifierValues As Object())
        If Not TableExists(source, tableName, Nothing) OrElse Not TableExists(current, tableName, transaction) Then Return
        Dim sourceColumns As HashSet(Of String) = GetColumns(source, tableName, Nothing)
        Dim currentColumns As HashSet(Of String) = GetColumns(current, tableName, transaction)
        If Not sourceColumns.Contains(keyColumn.ToUpperInvariant()) OrElse Not currentColumns.Contains(keyColumn.ToUpperInvariant()) Then Return

        Dim whereClause As String = "[" & keyColumn & "] = ?"
        Dim parameters As New List(Of Object) From {keyValue}
        ' Example: qualifier Type with values 6 and 7 adds AND [Type] IN (?,?) and appends both
        ' values after the key.
        If qualifierColumn IsNot Nothing AndAlso qualifierValues IsNot Nothing AndAlso qualifierValues.Length > 0 AndAlso sourceColumns.Contains(qualifierColumn.ToUpperInvariant()) AndAlso currentColumns.Contains(qualifierColumn.ToUpperInvariant()) Then
            whereClause = whereClause & " AND [" & qualifierColumn & "] IN (" & String.Join(",", Enumerable.Repeat("?", qualifierValues.Length).ToArray()) & ")"
            parameters.AddRange(qualifierValues)
        End If

        copies.Add(New LinkedTableCopy() With {
            .TableName = tableName,
            .SelectSql = "SELECT * FROM [" & tableName & "] WHERE " & whereClause,
            .SelectParameters = parameters.ToArray(),
            .Rows = QueryTable(source, "SELECT * FROM [" & tableName & "] WHERE " & whereClause, parameters.ToArray(), Nothing),
            .DeleteSql = "DELETE FROM [" & tableName & "] WHERE " & whereClause,
            .DeleteParameters = parameters.ToArray()
        })
    End Sub

#End Region

#Region "Helpers"

    ''' <summary>
    ''' Returns the first candidate whose upper-case name is in the set, spelled as the candidate,
    ''' or empty when none match.
    ''' </summary>
    Private Shared Function FirstExisting(columns As HashSet(Of String), candidates As String()) As String
        For Each candidate As String In candidates
            If columns.Contains(candidate.ToUpperInvariant()) Then Return candidate
        Next
        Return String.Empty
    End Function

    ''' <summary>
    ''' Trimmed text of a column found by case-insensitive name. Returns empty for a blank name, a
    ''' missing column or a null value.
    ''' </summary>
    Private Shared Function ValueText(row As DataRow, columnName As String) As String
        If String.IsNullOrEmpty(columnName) Then Return String.Empty
        Dim column As DataColumn = row.Table.Columns.Cast(Of DataColumn)().FirstOrDefault(Function(c) String.Equals(c.ColumnName, columnName, StringComparison.OrdinalIgnoreCase))
        If column Is Nothing OrElse row(column) Is DBNull.Value Then Return String.Empty
        Return Convert.ToString(row(column), CultureInfo.InvariantCulture).Trim()
    End Function

    ''' <summary>
    ''' Returns a Date for a date value or a parsable string, otherwise DBNull. A missing column
    ''' also gives DBNull, which the preview's Date columns accept.
    ''' </summary>
    Private Shared Function ValueDate(row As DataRow, columnName As String) As Object
        Dim column As DataColumn = row.Table.Columns.Cast(Of DataColumn)().FirstOrDefault(Function(c) String.Equals(c.ColumnName, columnName, StringComparison.OrdinalIgnoreCase))
        If column Is Nothing OrElse row(column) Is DBNull.Value Then Return DBNull.Value
        If TypeOf row(column) Is Date Then Return row(column)
        Dim parsed As Date
        ' The parse uses the current culture, so a text date's day and month order follows the
        ' machine settings.
        If Date.TryParse(Convert.ToString(row(column), CultureInfo.InvariantCulture), parsed) Then Return parsed
        Return DBNull.Value
    End Function

    ''' <summary>
    ''' Amounts within 0.01 are equal; 10.00 and 10.01 match, but 10.00 and 10.02 do not.
    ''' </summary>
    Private Shared Function AmountsEqual(left As Decimal, right As Decimal) As Boolean
        Return Math.Abs(left - right) <= 0.01D
    End Function

    ''' <summary>
    ''' Keeps only upper-cased letters and digits; "x-y 1" and "X Y.1" both become "XY1".
    ''' </summary>
    Private Shared Function NormalizeIdentity(value As String) As String
        Dim builder As New StringBuilder()
        For Each character As Char In value.ToUpperInvariant()
            If Char.IsLetterOrDigit(character) Then builder.Append(character)
        Next
        Return builder.ToString()
    End Function

    ''' <summary>
    ''' Hashes the whole file read-only while letting other readers keep it open.
    ''' </summary>
    Private Shared Function ComputeFileSha256(filePath As String) As String
        Using stream As New FileStream(filePath, FileMode.Open, FileAccess.Read, FileShare.Read)
            Using hasher As SHA256 = SHA256.Create()
                Return BytesToHex(hasher.ComputeHash(stream))
            End Using
        End Using
    End Function

    ''' <summary>
    ''' Two lower-case hex digits per byte, so a SHA-256 hash becomes 64 characters.
    ''' </summary>
    Private Shared Function BytesToHex(value As Byte()) As String
        Dim builder As New StringBuilder(value.Length * 2)
        For Each item As Byte In value
            builder.Append(item.ToString("x2", CultureInfo.InvariantCulture))
        Next
        Return builder.ToString()
    End Function

    ''' <summary>
    ''' Creates the log folder under the work area and names the file by the start time in
    ''' milliseconds.
    ''' </summary>
    Private Shared Function CreateAuditPath(timestamp As Date) As String
        Dim folder As String = Path.Combine(Module1.WArea, "OPERATION", "SelectiveDataRecovery")
        Directory.CreateDirectory(folder)
        Return Path.Combine(folder, "SelectiveDataRecovery_" & timestamp.ToString("yyyyMMdd_HHmmss_fff", CultureInfo.InvariantCulture) & ".log")
    End Function

    ''' <summary>
    ''' Each line has the time it was added, a name and a value, separated by " | ".
    ''' </summary>
    Private Shared Sub AppendAudit(audit As StringBuilder, name As String, value As String)
        audit.Append(Date.Now.ToString("yyyy-MM-dd HH:mm:ss.fff", CultureInfo.InvariantCulture)).Append(" | ").Append(name).Append(" | ").AppendLine(value)
    End Sub

    ''' <summary>
    ''' Writes UTF-8 without a byte-order mark and replaces any existing file.
    ''' </summary>
    Private Shared Sub WriteAudit(path As String, content As String)
        File.WriteAllText(path, content, New UTF8Encoding(False))
    End Sub

    ''' <summary>
    ''' Progress is optional; a Nothing callback skips all messages.
    ''' </summary>
    Private Shared Sub Report(progress As Action(Of String), message As String)
        If progress IsNot Nothing Then progress.Invoke(message)
    End Sub

    ''' <summary>
    ''' Returns a new definition on each call. For the transaction types the header and detail key
    ''' column names match. An unknown type throws.
    ''' </summary>
    Private Shared Function GetDefinition(dataType As SelectiveRecoveryDataType) As EntityDefinition
        Select Case dataType
            Case SelectiveRecoveryDataType.Purchase
                ' Purchase is keyed by Sno and dated by Sdate, and is the only type with
                ' SupportsReplace.
                Return New EntityDefinition(dataType, "Purchase", "Purchase", "PurchaseDetail", "Sno", "Sno", "Sdate", "InvNo", "InvDate", "Pcode", "Pno1", String.Empty, String.Empty, True, New String() {"PURCHASE", "PUR"})
            Case SelectiveRecoveryDataType.Sale
                ' Sale and Transfer Out use InvNo both as key and as displayed number, and are
                ' dated by InvDate.
                Return New EntityDefinition(dataType, "Sale", "Sale", "SaleDetail", "InvNo", "InvNo", "InvDate", "InvNo", "InvDate", "Pcode", "Pno1", String.Empty, String.Empty, False, New String() {"SALE", "SAL"})
            Case SelectiveRecoveryDataType.TransferOut
                Return New EntityDefinition(dataType, "Transfer Out", "TransferOut", "TransferOutDetail", "InvNo", "InvNo", "InvDate", "InvNo", "InvDate", "Pcode", "Pno1", String.Empty, String.Empty, False, New String() {"TRANSFEROUT", "TOUT"})
            Case SelectiveRecoveryDataType.TransferIn
                Return New EntityDefinition(dataType, "Transfer In", "TransferIn", "TransferInDetail", "Sno", "Sno", "Sdate", "InvNo", "InvDate", "Pcode", "Pno1", String.Empty, String.Empty, False, New String() {"TRANSFERIN", "TIN"})
            Case SelectiveRecoveryDataType.Product
                ' Product is a master with no detail table or date column; its key is Pno1 and Pno
                ' is shown as the secondary code.
                Return New EntityDefinition(dataType, "Product", "Product", String.Empty, "Pno1", String.Empty, String.Empty, String.Empty, String.Empty, String.Empty, String.Empty, "PName", "Pno", False, New String() {"PRODUCT", "PROD"})
            Case SelectiveRecoveryDataType.Party
                ' Party is a master keyed by Pcode with PName as its display name.
                Return New EntityDefinition(dataType, "Party", "Party", String.Empty, "Pcode", String.Empty, String.Empty, String.Empty, String.Empty, String.Empty, String.Empty, "PName", String.Empty, False, New String() {"PARTY"})
            Case Else
                Throw New InvalidOperationException("Unsupported recovery data type.")
        End Select
    End Function

#End Region

End Class

#End Region
