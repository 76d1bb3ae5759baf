' Copies one table from a source Access database into the same-named destination table over ADO,
' using one of two strategies. The bulk path reads both schemas through empty recordsets, widens
' destination text fields when needed, and validates the source. It then replaces the destination
' rows with a single INSERT..SELECT from an external reference to the source file. The row path
' walks a source recordset, checks each row and adds it through a keyset destination recordset.
' Both run DELETE plus inserts in one destination transaction that is committed only after a
' row-count check, and both report through ByRef copiedRows, sourceRows and failureMessage. The
' row path also shares a caller-owned snapshotSaved flag, so the error database snapshot is
' preserved only once however many failures are logged.
Imports ICSharpCode.SharpZipLib
Imports MANTRA.MFS100
Imports MANTRA.MFS100.Enum
Imports Microsoft.Office.Interop.Access
Imports Microsoft.Office.Interop.Access.Dao
Imports Microsoft.Vbe.Interop.Forms
Imports PPFILES_NEW
Imports System.Data.SqlClient
Imports System.Drawing
Imports System.IO
Imports System.Net.Http
Imports System.Reflection
Imports System.Runtime.CompilerServices
Imports System.Security.Cryptography
Imports System.Text.RegularExpressions.Regex
Imports System.Web.Script.Serialization
Imports System.Xml.Serialization
Imports uPOSLib
Imports ZXing
Imports ZXing.Windows.Compatibility

Partial Module Module10
    ''' <summary>
    ''' Returns True only after the destination table has been emptied, refilled from the source and
    ''' committed with a matching row count. Every failure inside the Try writes failureMessage,
    ''' adds a FAILED TABLE line to copyLog and clears allowRowFallback before returning False.
    ''' Validation failures return before any transaction starts, so the destination rows are
    ''' untouched.
    ''' </summary>
    Private Function JK_CopyTableWithBulkAdo(ByVal sfile As String, ByVal tableName As String, ByVal sourceDbType As String, ByVal sourcePassword As String,
                                             ByVal sourceConnection As ADODB.Connection, ByVal destinationConnection As ADODB.Connection,
                                             ByVal tableDef As Microsoft.Office.Interop.Access.Dao.TableDef, ByVal validationFields As List(Of String),
                                             ByVal copyLog As List(Of String), ByRef copiedRows As Integer, ByRef sourceRows As Integer,
                                             ByRef failureMessage As String, ByRef allowRowFallback As Boolean,
                                             Optional ByVal enforceBusinessTextValidation As Boolean = False) As Boolean
        'OBJECTIVE: COPY A TABLE WITH ONE SQL INSERT..SELECT STATEMENT USING ADO AND MS ACCESS OLE DB.
        'arguments
        'sfile - source database path, used to attach the external source tables for the SQL copy
        'tableName - current table being copied
        'sourceDbType - source database type label, used to resolve the source path and password
        'sourcePassword - source database password when known
        'sourceConnection - ADO connection to the source database
        'destinationConnection - current destination ADO connection where the table will be written
        'tableDef - DAO table definition, passed on for diagnostics
        'validationFields - indexed fields that must not contain NULL/blank source values
        'copyLog - global copy log used for row/table diagnostics
        'copiedRows - copied row count for this table
        'sourceRows - row count seen from the source attachment
        'failureMessage - last SQL copy failure message
        Dim srsdata As ADODB.Recordset = Nothing
        Dim srsempty As ADODB.Recordset = Nothing
        Dim destinationTransactionStarted As Boolean = False
        Dim strSwapTable As String = String.Empty
        ' Timed from entry, so the elapsed time in the success and mismatch log lines covers
        ' validation and schema changes as well as the insert, formatted as hh:mm:ss.
        Dim copyStopwatch As Stopwatch = Stopwatch.StartNew
        Dim sourcePath As String

        ' Outputs are reset first, so a caller never sees counts or messages left over from a
        ' previous table even when the method fails early. allowRowFallback stays True only if no
        ' failure branch clears it.
        allowRowFallback = True
        copiedRows = 0
        sourceRows = 0
        failureMessage = String.Empty
        ' The path is resolved before the Try, so an exception from this lookup or the password
        ' lookup reaches the caller without a log entry or failureMessage.
        sourcePath = JK_GetBulkSourcePath(sfile, sourceDbType)
        ' A password supplied by the caller wins. The type-based lookup is used only when the
        ' argument is Nothing or empty.
        If String.IsNullOrEmpty(sourcePassword) Then
            sourcePassword = JK_GetBulkSourcePassword(sourceDbType)
        End If

        Try
            ' Both connections are opened on demand, so the caller may pass them either open or
            ' closed.
            If sourceConnection.State <> ADODB.ObjectStateEnum.adStateOpen Then sourceConnection.Open()
            If destinationConnection.State <> ADODB.ObjectStateEnum.adStateOpen Then destinationConnection.Open()

            srsdata = New ADODB.Recordset
            srsdata.CursorLocation = ADODB.CursorLocationEnum.adUseClient
            ' WHERE 1=0 returns no rows but gives the full field metadata. The source schema is
            ' read without loading any data.
            srsdata.Open("SELECT * FROM " & JK_CopyBracketName(tableName) & " WHERE 1=0", sourceConnection, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockReadOnly)

            srsempty = New ADODB.Recordset
            srsempty.CursorLocation = ADODB.CursorLocationEnum.adUseClient
            ' The destination schema is read the same way, so the two Fields collections can be
            ' compared for text sizes and for which fields to copy.
            srsempty.Open("SELECT * FROM " & JK_CopyBracketName(tableName) & " WHERE 1=0", destinationConnection, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockReadOnly)

            Dim destinationTextExpansions As Dictionary(Of String, Integer) = JK_GetDestinationTextFieldExpansions(srsdata.Fields, srsempty.Fields)
            ' When any destination text field needs expanding, the empty destination recordset is
            ' closed before the schema change and reopened afterwards, so the later field-list
            ' comparison sees the new sizes rather than stale metadata.
            If destinationTextExpansions.Count > 0 Then
                srsempty.Close()
                JK_ExpandDestinationTextFieldsForCopy(destinationConnection, tableName, destinationTextExpansions, copyLog)
                srsempty = New ADODB.Recordset
                srsempty.CursorLocation = ADODB.CursorLocationEnum.adUseClient
                srsempty.Open("SELECT * FROM " & JK_CopyBracketName(tableName) & " WHERE 1=0", destinationConnection, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockReadOnly)
            End If

            ' The source row count is taken before validation. sourceRows is therefore already
            ' filled in when a validation failure returns, and it is the figure the destination
            ' count must match after the insert.
            sourceRows = JK_GetBulkSourceRowCount(tableName, sourceConnection)

            ' Validation fields are checked in list order, and the first one with any NULL/blank
            ' source rows stops the copy. For example, 3 blank rows in the first field fail the
            ' table without checking the rest. An empty list skips this step.
            For Each validationField As String In validationFields
                Dim invalidValidationRows As Integer = JK_GetBulkInvalidValidationCount(tableName, validationField, srsdata.Fields, sourceConnection)
                If invalidValidationRows > 0 Then
                    allowRowFallback = False
                    failureMessage = JK_GetCopyTableFailureMessage(tableName, "validation field [" & validationField & "] has " & invalidValidationRows.ToString & " NULL/blank source rows.")
                    copyLog.Add("FAILED TABLE [" & tableName & "] : direct SQL validation field [" & validationField & "] has " & invalidValidationRows.ToString & " NULL/blank source rows.")
                    JK_LogDirectSqlCopyDiagnostic(tableName, sourcePath, sourcePassword, sourceConnection, destinationConnection, tableDef, validationFields, copyLog)
                    Return False
                End If
            Next

            ' The strict text scan runs only when the optional flag is passed as True. Only the
            ' first suspicious row is reported, with its row number, field, value and row data
            ' logged.
            If enforceBusinessTextValidation Then
                Dim invalidRowNumber As Integer = 0
                Dim invalidFieldName As String = String.Empty
                Dim invalidFieldValue As String = String.Empty
                Dim invalidMessage As String = String.Empty
                Dim rowData As String = String.Empty
                If JK_FindFirstSuspiciousCopySourceRow(tableName, sourceConnection, copyLog, invalidRowNumber, invalidFieldName, invalidFieldValue, invalidMessage, rowData) Then
                    allowRowFallback = False
                    failureMessage = JK_GetCopyTableFailureMessage(tableName, "strict business field [" & invalidFieldName & "] has invalid source value at row " & invalidRowNumber.ToString & ". " & invalidMessage)
                    copyLog.Add("FAILED TABLE [" & tableName & "] ROW " & invalidRowNumber.ToString & " : strict business field [" & invalidFieldName & "] has invalid value [" & invalidFieldValue & "]. " & invalidMessage & " Data: " & rowData)
                    Return False
                End If
            End If

            Dim selectFieldNames As List(Of String) = Nothing
            Dim insertFieldNames As List(Of String) = Nothing
            ' Builds two parallel lists from the source and destination metadata. The select names
            ' are joined as they come back, while the insert names are bracketed below. When no
            ' compatible field exists the method fails rather than running an empty INSERT.
            If Not JK_BuildBulkInsertFieldLists(srsdata.Fields, srsempty.Fields, selectFieldNames, insertFieldNames) Then
                allowRowFallback = False
                failureMessage = JK_GetCopyTableFailureMessage(tableName, "no compatible fields were found for direct SQL copy.")
                copyLog.Add("FAILED TABLE [" & tableName & "] : no compatible fields were found for direct SQL copy.")
                Return False
            End If

            ' The FROM clause of the INSERT reads the source file directly through this reference
            ' built from the path, password and table name. sourceConnection is used only for
            ' metadata, counts and validation.
            Dim sourceReference As String = JK_GetBulkExternalTableSql(sourcePath, sourcePassword, tableName)

            ' DELETE and INSERT share one transaction, so any failure from here on is rolled back
            ' and the destination keeps its previous rows.
            destinationConnection.BeginTrans()
            destinationTransactionStarted = True
            ' The destination is always emptied first, so the copy replaces its contents rather
            ' than appending. With zero source rows the committed result is an empty table.
            destinationConnection.Execute("DELETE FROM " & JK_CopyBracketName(tableName))
            ' The INSERT is skipped for an empty source. The count check then compares 0 with 0
            ' and commits the DELETE alone.
            If sourceRows > 0 Then
                destinationConnection.Execute("INSERT INTO " & JK_CopyBracketName(tableName) & " (" & String.Join(", ", insertFieldNames.Select(Function(fieldName) JK_CopyBracketName(fieldName)).ToArray) & ") SELECT " & String.Join(", ", selectFieldNames.ToArray) & " FROM " & sourceReference)
            End If

            ' The count runs on the same connection inside the open transaction, so it sees the
            ' uncommitted inserts. For example, 500 source rows but only 498 counted means a
            ' mismatch and a rollback.
            copiedRows = JK_AdoScalarCount(destinationConnection, "SELECT COUNT(*) FROM " & JK_CopyBracketName(tableName))
            If copiedRows <> sourceRows Then
                allowRowFallback = False
                failureMessage = JK_GetCopyTableFailureMessage(tableName, "row count mismatch. Source rows " & sourceRows.ToString & ", destination rows " & copiedRows.ToString & ".")
                copyLog.Add("FAILED TABLE [" & tableName & "] : direct SQL row count mismatch. Source rows " & sourceRows.ToString & ", destination rows " & copiedRows.ToString & ". Elapsed " & copyStopwatch.Elapsed.ToString("hh\:mm\:ss") & ".")
                ' Rollback errors are swallowed so the mismatch itself, not a rollback error, is
                ' what gets logged and returned. The flag is cleared so the catch block does not
                ' roll back a second time.
                If destinationTransactionStarted Then
                    Try
                        destinationConnection.RollbackTrans()
                    Catch
                    End Try
                    destinationTransactionStarted = False
                End If
                ' The diagnostic runs after the rollback, so it inspects the destination in its
                ' restored state.
                JK_LogDirectSqlCopyDiagnostic(tableName, sourcePath, sourcePassword, sourceConnection, destinationConnection, tableDef, validationFields, copyLog)
                Return False
            End If

            ' Committing only after the counts match means a partial insert is never left in the
            ' destination.
            destinationConnection.CommitTrans()
            destinationTransactionStarted = False
            copyLog.Add("TABLE [" & tableName & "] : direct SQL copied " & copiedRows.ToString & " of " & sourceRows.ToString & " source rows. Elapsed " & copyStopwatch.Elapsed.ToString("hh\:mm\:ss") & ".")
            Return True
        Catch ex As Exception
            If destinationTransactionStarted Then
                Try
                    destinationConnection.RollbackTrans()
                Catch
                End Try
                destinationTransactionStarted = False
            End If
            failureMessage = JK_GetCopyTableFailureMessage(tableName, "direct SQL table copy failed. " & ex.Message)
            copyLog.Add("FAILED TABLE [" & tableName & "] : direct SQL table copy failed. " & ex.Message)
            JK_LogDirectSqlCopyDiagnostic(tableName, sourcePath, sourcePassword, sourceConnection, destinationConnection, tableDef, validationFields, copyLog)
            allowRowFallback = False
            Return False
        Finally
            ' Each cleanup step has its own Try, so an error closing one object does not stop the
            ' others from being released, and no cleanup error replaces the method's return value.
            Try
                If strSwapTable <> String.Empty AndAlso destinationConnection.State = ADODB.ObjectStateEnum.adStateOpen Then
                    JK_TryDropAdoTable(destinationConnection, strSwapTable)
                End If
            Catch
            End Try
            Try
                If srsdata IsNot Nothing AndAlso srsdata.State = ADODB.ObjectStateEnum.adStateOpen Then srsdata.Close()
            Catch
            End Try
            Try
                If srsempty IsNot Nothing AndAlso srsempty.State = ADODB.ObjectStateEnum.adStateOpen Then srsempty.Close()
            Catch
            End Try
        End Try
    End Function

    ''' <summary>
    ''' Returns True only when every source row has been added through the destination recordset,
    ''' the count matches and final verification passes, all inside one committed transaction. On
    ''' the first bad row or error it writes a COPYDBCOLUMNERROR special log, preserves the source
    ''' snapshot if snapshotSaved is still False, rolls back and returns False.
    ''' </summary>
    Private Function JK_CopyTableWithColumnAdo(ByVal sfile As String, ByVal tableName As String, ByVal sourceDbType As String, ByVal sourcePassword As String,
                                               ByVal sourceConnection As ADODB.Connection, ByVal destinationConnection As ADODB.Connection,
                                               ByVal tableDef As Microsoft.Office.Interop.Access.Dao.TableDef, ByVal validationFields As List(Of String),
                                               ByVal runStamp As String, ByVal dbName As String, ByRef snapshotSaved As Boolean,
                                               ByRef copiedRows As Integer, ByRef sourceRows As Integer, ByRef failureMessage As String) As Boolean
        'OBJECTIVE: COPY A TABLE ROW-BY-ROW USING ADO
        'arguments
        'sfile - source database path, used for COPYDBCOLUMNERROR logging and the error snapshot
        'tableName - current table being copied
        'sourceDbType - source database type label, used to resolve the source path
        'sourcePassword - source database password when known
        'sourceConnection - ADO connection to the source database
        'destinationConnection - ADO connection to the destination database
        'tableDef - DAO table definition, used for the final verification
        'validationFields - indexed fields that must not contain NULL/blank source values
        'runStamp - current approach start stamp for special logs
        'dbName - current DBNAME value
        'snapshotSaved - was the error snapshot already preserved
        'copiedRows - copied row count for this table
        'sourceRows - row count seen from the source recordset
        'failureMessage - last column-by-column copy failure message
        Dim srsdata As ADODB.Recordset = Nothing
        Dim srsempty As ADODB.Recordset = Nothing
        Dim destinationTransactionStarted As Boolean = False
        ' This is a 1-based source row number for the log lines. It is declared outside the Try so
        ' the outer catch can still report which row was in progress.
        Dim currentSourceRow As Integer = 0
        ' Holds the current row's snapshot at method scope, so a failure at any stage of the row,
        ' including the outer catch, logs the same row data.
        Dim currentRowSnapshot As String = String.Empty
        Dim sourcePath As String

        copiedRows = 0
        sourceRows = 0
        failureMessage = String.Empty
        sourcePath = JK_GetBulkSourcePath(sfile, sourceDbType)

        Try
            If sourceConnection.State <> ADODB.ObjectStateEnum.adStateOpen Then sourceConnection.Open()
            If destinationConnection.State <> ADODB.ObjectStateEnum.adStateOpen Then destinationConnection.Open()

            ' The source recordset comes from a shared helper with an empty list argument. Unlike
            ' the bulk path, no WHERE 1=0 is used, because real rows are needed here.
            srsdata = JK_OpenSourceCopyRecordset(tableName, sourceConnection, New List(Of String))
            srsempty = New ADODB.Recordset
            ' A keyset cursor with optimistic locking makes the destination recordset updatable,
            ' which the AddNew/Update loop below relies on.
            srsempty.Open("SELECT * FROM " & JK_CopyBracketName(tableName), destinationConnection, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockOptimistic)

            ' MoveLast forces the recordset to report its full RecordCount before MoveFirst
            ' rewinds. An empty source skips this and leaves sourceRows at 0.
            If Not srsdata.EOF Then
                srsdata.MoveLast()
                sourceRows = srsdata.RecordCount
                srsdata.MoveFirst()
            End If

            ' The DELETE and every row insert share one transaction. Any failing row rolls back
            ' the whole table instead of leaving a partial copy.
            destinationConnection.BeginTrans()
            destinationTransactionStarted = True
            destinationConnection.Execute("DELETE FROM " & JK_CopyBracketName(tableName))

            While Not srsdata.EOF
                currentSourceRow = currentSourceRow + 1
                ' The snapshot is taken before the checks, so every failure log for this row
                ' carries its data.
                currentRowSnapshot = JK_BuildCopyRowSnapshot(srsdata, 20)

                Dim invalidColumnName As String = String.Empty
                Dim invalidColumnValue As String = String.Empty
                Dim invalidMessage As String = String.Empty
                ' The suspicious-value check runs before the row is added. A hit fails the whole
                ' table, and the rows already added in this transaction are rolled back.
                If JK_FindSuspiciousCopyRow(srsdata, invalidColumnName, invalidColumnValue, invalidMessage) Then
                    failureMessage = invalidMessage
                    JK_AppendCopySpecialLog("COPYDBCOLUMNERROR", runStamp, dbName, "TABLE [" & tableName & "] ROW " & currentSourceRow.ToString & " COLUMN [" & invalidColumnName & "] VALUE [" & invalidColumnValue & "] : " & failureMessage & " Source DB: " & sourcePath & " Row Data: " & currentRowSnapshot)
                    ' snapshotSaved is ByRef and caller-owned, so the source database snapshot is
                    ' preserved at most once while the flag is carried across calls.
                    If Not snapshotSaved Then
                        JK_PreserveCopyErrorDatabaseSnapshot(sourcePath, dbName, runStamp)
                        snapshotSaved = True
                    End If
                    If destinationTransactionStarted Then
                        Try
                            destinationConnection.RollbackTrans()
                        Catch
                        End Try
                        destinationTransactionStarted = False
                    End If
                    Return False
                End If

                ' Validation fields missing from the source recordset are skipped rather than
                ' failed. Each present field is tested on every row before the row is added.
                For Each validationField As String In validationFields
                    If JK_AdoFieldExists(srsdata.Fields, validationField) Then
                        If JK_IsInvalidIndexedValue(srsdata.Fields(validationField).Value) Then
                            failureMessage = "validation field [" & validationField & "] is NULL/blank at source row " & currentSourceRow.ToString & "."
                            JK_AppendCopySpecialLog("COPYDBCOLUMNERROR", runStamp, dbName, "TABLE [" & tableName & "] ROW " & currentSourceRow.ToString & " COLUMN [" & validationField & "] VALUE [" & JK_FormatCopyFieldValue(srsdata.Fields(validationField).Value) & "] : " & failureMessage & " Source DB: " & sourcePath & " Row Data: " & currentRowSnapshot)
                            If Not snapshotSaved Then
                                JK_PreserveCopyErrorDatabaseSnapshot(sourcePath, dbName, runStamp)
                                snapshotSaved = True
                            End If
                            If destinationTransactionStarted Then
                                Try
                                    destinationConnection.RollbackTrans()
                                Catch
                                End Try
                                destinationTransactionStarted = False
                            End If
                            Return False
                        End If
                    End If
                Next

                Try
                    srsempty.AddNew()

                    ' Columns are walked by source index, and source columns with no same-named
                    ' destination field are ignored. Destination-only fields are handled later by
                    ' the defaults step.
                    For columnIndex As Integer = 0 To srsdata.Fields.Count - 1
                        Dim sourceField As ADODB.Field = srsdata.Fields(columnIndex)
                        If Not JK_AdoFieldExists(srsempty.Fields, sourceField.Name) Then
                            Continue For
                        End If

                        Dim destinationField As ADODB.Field = srsempty.Fields(sourceField.Name)
                        Dim sourceLength As Integer = 0
                        Dim destinationSize As Integer = 0
                        ' An oversized cell is logged and left unassigned, but the row is still
                        ' inserted. For example, a source length of 300 against a destination size
                        ' of 255 leaves that destination field without a value.
                        If JK_ShouldSkipOversizedCopyCell(sourceField, destinationField, sourceLength, destinationSize) Then
                            JK_AppendCopySpecialLog("COPYDBCOLUMNERROR", runStamp, dbName, "TABLE [" & tableName & "] ROW " & currentSourceRow.ToString & " COLUMN [" & sourceField.Name & "] VALUE [" & JK_FormatCopyFieldValue(sourceField.Value) & "] skipped. Source length " & sourceLength.ToString & " exceeds destination size " & destinationSize.ToString & ". Source DB: " & sourcePath)
                            Continue For
                        End If

                        ' When forceNull is set, the assignment is skipped entirely, leaving the
                        ' destination field as AddNew created it.
                        Dim forceNull As Boolean = False
                        Dim compactFromTable As Boolean = False
                        Try
                            Dim fieldValue As Object = JK_GetCopyFieldValue(sourceField, destinationField, forceNull, compactFromTable)
                            If Not forceNull Then
                                destinationField.Value = fieldValue
                            End If
                        Catch fieldEx As Exception
                            Try
                                ' Cancels the pending AddNew before the rollback, so the recordset
                                ' is not left in edit mode when it is closed in the Finally block.
                                If srsempty.EditMode <> ADODB.EditModeEnum.adEditNone Then srsempty.CancelUpdate()
                            Catch
                            End Try
                            failureMessage = "column assignment failed. " & fieldEx.Message
                            JK_AppendCopySpecialLog("COPYDBCOLUMNERROR", runStamp, dbName, "TABLE [" & tableName & "] ROW " & currentSourceRow.ToString & " COLUMN [" & sourceField.Name & "] VALUE [" & JK_FormatCopyFieldValue(sourceField.Value) & "] : " & failureMessage & " Source DB: " & sourcePath & " Row Data: " & currentRowSnapshot)
                            If Not snapshotSaved Then
                                JK_PreserveCopyErrorDatabaseSnapshot(sourcePath, dbName, runStamp)
                                snapshotSaved = True
                            End If
                            If destinationTransactionStarted Then
                                Try
                                    destinationConnection.RollbackTrans()
                                Catch
                                End Try
                                destinationTransactionStarted = False
                            End If
                            Return False
                        End Try
                    Next

                    Try
                        ' Runs after all source columns are assigned and before Update, filling
                        ' destination fields that received no value from this row.
                        JK_ApplyMissingAdoDestinationDefaults(srsdata, srsempty)
                    Catch defaultEx As Exception
                        Try
                            If srsempty.EditMode <> ADODB.EditModeEnum.adEditNone Then srsempty.CancelUpdate()
                        Catch
                        End Try
                        failureMessage = "missing destination default assignment failed. " & defaultEx.Message
                        JK_AppendCopySpecialLog("COPYDBCOLUMNERROR", runStamp, dbName, "TABLE [" & tableName & "] ROW " & currentSourceRow.ToString & " COLUMN [<DESTINATION DEFAULT>] : " & failureMessage & " Source DB: " & sourcePath & " Row Data: " & currentRowSnapshot)
                        If Not snapshotSaved Then
                            JK_PreserveCopyErrorDatabaseSnapshot(sourcePath, dbName, runStamp)
                            snapshotSaved = True
                        End If
                        If destinationTransactionStarted Then
                            Try
                                destinationConnection.RollbackTrans()
                            Catch
                            End Try
                            destinationTransactionStarted = False
                        End If
                        Return False
                    End Try

                    Try
                        ' copiedRows grows only when Update succeeds, so it counts the rows
                        ' actually written into the open transaction.
                        srsempty.Update()
                        copiedRows = copiedRows + 1
                    Catch updateEx As Exception
                        Try
                            If srsempty.EditMode <> ADODB.EditModeEnum.adEditNone Then srsempty.CancelUpdate()
                        Catch
                        End Try
                        failureMessage = "row update failed. " & updateEx.Message
                        JK_AppendCopySpecialLog("COPYDBCOLUMNERROR", runStamp, dbName, "TABLE [" & tableName & "] ROW " & currentSourceRow.ToString & " COLUMN [<ROW UPDATE>] : " & failureMessage & " Source DB: " & sourcePath & " Row Data: " & currentRowSnapshot)
                        If Not snapshotSaved Then
                            JK_PreserveCopyErrorDatabaseSnapshot(sourcePath, dbName, runStamp)
                            snapshotSaved = True
                        End If
                        If destinationTransactionStarted Then
                            Try
                                destinationConnection.RollbackTrans()
                            Catch
                            End Try
                            destinationTransactionStarted = False
                        End If
                        Return False
                    End Try
                Catch rowEx As Exception
                    Try
                        If srsempty IsNot Nothing AndAlso srsempty.EditMode <> ADODB.EditModeEnum.adEditNone Then srsempty.CancelUpdate()
                    Catch
                    End Try
                    failureMessage = "column-by-column row failed. " & rowEx.Message
                    JK_AppendCopySpecialLog("COPYDBCOLUMNERROR", runStamp, dbName, "TABLE [" & tableName & "] ROW " & currentSourceRow.ToString & " COLUMN [<ROW>] : " & failureMessage & " Source DB: " & sourcePath & " Row Data: " & currentRowSnapshot)
                    If Not snapshotSaved Then
                        JK_PreserveCopyErrorDatabaseSnapshot(sourcePath, dbName, runStamp)
                        snapshotSaved = True
                    End If
                    If destinationTransactionStarted Then
                        Try
                            destinationConnection.RollbackTrans()
                        Catch
                        End Try
                        destinationTransactionStarted = False
                    End If
                    Return False
                End Try

                ' The source advances only after the row is written. Every failure branch returns
                ' first, so the loop ends only when all rows have been added.
                srsdata.MoveNext()
            End While

            ' Compares the rows written with the RecordCount taken before the loop. For example,
            ' 1000 counted and 1000 written passes on to verification.
            If copiedRows <> sourceRows Then
                failureMessage = "column-by-column row count mismatch. Source rows " & sourceRows.ToString & ", copied rows " & copiedRows.ToString & "."
                JK_AppendCopySpecialLog("COPYDBCOLUMNERROR", runStamp, dbName, "TABLE [" & tableName & "] : " & failureMessage & " Source DB: " & sourcePath)
                If Not snapshotSaved Then
                    JK_PreserveCopyErrorDatabaseSnapshot(sourcePath, dbName, runStamp)
                    snapshotSaved = True
                End If
                If destinationTransactionStarted Then
                    Try
                        destinationConnection.RollbackTrans()
                    Catch
                    End Try
                    destinationTransactionStarted = False
                End If
                Return False
            End If

            ' Final verification uses tableDef, the source recordset (now at EOF) and the expected
            ' row count against the still-uncommitted destination table. Failure rolls back and
            ' leaves the destination as it was before the copy.
            If Not JK_VerifyRecoveredAdoTable(tableName, tableDef, srsdata, destinationConnection, sourceRows, failureMessage, True) Then
                JK_AppendCopySpecialLog("COPYDBCOLUMNERROR", runStamp, dbName, "TABLE [" & tableName & "] final integrity verification failed. " & failureMessage & " Source DB: " & sourcePath)
                If destinationTransactionStarted Then
                    destinationConnection.RollbackTrans()
                    destinationTransactionStarted = False
                End If
                Return False
            End If

            ' This commit is the only point where the deleted and re-added rows become permanent.
            destinationConnection.CommitTrans()
            destinationTransactionStarted = False
            Return True
        Catch ex As Exception
            failureMessage = "column-by-column table copy failed. " & ex.Message
            JK_AppendCopySpecialLog("COPYDBCOLUMNERROR", runStamp, dbName, "TABLE [" & tableName & "] ROW " & currentSourceRow.ToString & " : " & failureMessage & " Source DB: " & sourcePath & " Row Data: " & currentRowSnapshot)
            If Not snapshotSaved Then
                JK_PreserveCopyErrorDatabaseSnapshot(sourcePath, dbName, runStamp)
                snapshotSaved = True
            End If
            If destinationTransactionStarted Then
                Try
                    destinationConnection.RollbackTrans()
                Catch
                End Try
                destinationTransactionStarted = False
            End If
            Return False
        Finally
            ' Every commit and rollback clears the flag, so this rollback fires only if a path
            ' left the transaction open, for example when verification's own rollback throws.
            If destinationTransactionStarted Then
                Try
                    destinationConnection.RollbackTrans()
                Catch
                End Try
            End If
            ' The recordsets are closed in separate Try blocks so a failure closing one still lets
            ' the other close.
            Try
                If srsdata IsNot Nothing AndAlso srsdata.State = ADODB.ObjectStateEnum.adStateOpen Then srsdata.Close()
            Catch
            End Try
            Try
                If srsempty IsNot Nothing AndAlso srsempty.State = ADODB.ObjectStateEnum.adStateOpen Then srsempty.Close()
            Catch
            End Try
        End Try
    End Function

End Module
