' Copies one table's rows from a source Access database into a destination database one row at a
' time, so that rows which cannot be written are dealt with row by row instead of failing a bulk
' copy. The ADO routine works inside a destination transaction: it clears the table, screens each
' row, writes it field by field, logs and skips bad rows or cells, then checks the counts and runs
' a verification before committing. The DAO routine opens both files itself, replaces rows by key
' or clears the table, and rolls back the whole table on the first failed row. Helper routines
' supply type-based placeholder values for required destination fields, and another builds the
' list of candidate passwords for a source file.
Imports ADODB
Imports Microsoft.Vbe.Interop
Imports Microsoft.Office.Interop
Imports System.Data.OleDb
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports Microsoft.Office.Interop.Access.Dao
Imports System.Management

Partial Module Module10

    ''' <summary>
    ''' Returns True only after the counts balance and verification passes, with the transaction
    ''' committed; every False path rolls the destination table back to its earlier contents. Row
    ''' counts and the failure text come back through the ByRef arguments.
    ''' </summary>
    Private Function JK_CopyTableWithRowsSkippingBadRows(ByVal sfile As String,
                                                         ByVal tableName As String,
                                                         ByVal sourceDbType As String,
                                                         ByVal sourcePassword As String,
                                                         ByVal sourceConnection As ADODB.Connection,
                                                         ByVal destinationConnection As ADODB.Connection,
                                                         ByVal tableDef As Microsoft.Office.Interop.Access.Dao.TableDef,
                                                         ByVal validationFields As List(Of String),
                                                         ByVal runStamp As String,
                                                         ByVal dbName As String,
                                                         ByRef copiedRows As Integer,
                                                         ByRef sourceRows As Integer,
                                                         ByRef skippedRows As Integer,
                                                         ByRef failureMessage As String) As Boolean
        Dim sourceRs As ADODB.Recordset = Nothing
        Dim destinationRs As ADODB.Recordset = Nothing
        Dim transactionStarted As Boolean = False
        Dim rowNumber As Integer = 0
        Dim rowSnapshot As String = String.Empty

        ' Outputs are reset first so a caller sees zero counts and an empty message if the method
        ' fails before the loop.
        copiedRows = 0
        sourceRows = 0
        skippedRows = 0
        failureMessage = String.Empty

        ' This path is used only inside log messages, to show which source file a skipped row came
        ' from.
        Dim sourceDbDebug As String = JK_GetBulkSourcePath(sfile, sourceDbType)

        Try
            ' Connections are opened only if they are not already open, so an open connection from
            ' the caller is reused as it is.
            If sourceConnection.State <> CInt(ADODB.ObjectStateEnum.adStateOpen) Then
                sourceConnection.Open()
            End If

            If destinationConnection.State <> CInt(ADODB.ObjectStateEnum.adStateOpen) Then
                destinationConnection.Open()
            End If

            sourceRs = JK_OpenSourceCopyRecordset(tableName, sourceConnection, New List(Of String)())

            destinationRs = New ADODB.Recordset()
            ' A keyset cursor with optimistic locking makes the destination recordset updatable,
            ' which AddNew and Update below need.
            destinationRs.Open("SELECT * FROM " & JK_CopyBracketName(tableName),
                               destinationConnection,
                               ADODB.CursorTypeEnum.adOpenKeyset,
                               ADODB.LockTypeEnum.adLockOptimistic)

            ' RecordCount is read after MoveLast so that it covers all rows, and MoveFirst then
            ' rewinds for the copy loop. An empty source skips this block and leaves sourceRows at
            ' 0.
            If Not sourceRs.EOF Then
                sourceRs.MoveLast()
                sourceRows = sourceRs.RecordCount
                sourceRs.MoveFirst()
            End If

            ' Start the destination transaction for this rebuilt table.
            ' If anything goes wrong, all rows for this table are rolled back together.
            destinationConnection.BeginTrans()
            ' This flag records whether a rollback is still owed; the Catch and Finally blocks
            ' check it, and every commit or rollback path clears it.
            transactionStarted = True
            ' The delete runs inside the transaction, so any rollback also brings back the rows
            ' that were there before.
            destinationConnection.Execute("DELETE FROM " & JK_CopyBracketName(tableName))

            While Not sourceRs.EOF
                ' Row numbers are 1-based and count every source row, skipped ones included; they
                ' appear only in log text.
                rowNumber += 1
                ' The snapshot is taken before any check so that every skip message can include
                ' the row's data; 20 is passed through to the helper as is.
                rowSnapshot = JK_BuildCopyRowSnapshot(sourceRs, 20)

                Dim suspiciousFieldName As String = String.Empty
                Dim suspiciousValue As String = String.Empty
                Dim suspiciousReason As String = String.Empty
                ' A row the helper flags is not written at all; it counts as skipped, and the
                ' helper supplies the field, value and reason for the log line.
                If JK_FindSuspiciousCopyRow(sourceRs, suspiciousFieldName, suspiciousValue, suspiciousReason) Then
                    skippedRows += 1
                    JK_AppendCopySpecialLog("COPYDBROWERROR", runStamp, dbName,
                                            "TABLE [" & tableName & "] ROW " & rowNumber.ToString() &
                                            " skipped. FIELD [" & suspiciousFieldName & "] VALUE [" & suspiciousValue &
                                            "] Reason: " & suspiciousReason & " Source DB: " & sourceDbDebug & " Row Data: " & rowSnapshot)
                    ' MoveNext must come before Continue While because the MoveNext at the end of
                    ' the loop is bypassed; without it the same row would be read forever.
                    sourceRs.MoveNext()
                    Continue While
                End If

                Dim invalidValidationField As String = String.Empty
                ' Only the first failing validation field is reported. Validation fields that the
                ' source recordset lacks are ignored rather than treated as invalid.
                For Each validationFieldName As String In validationFields
                    If JK_AdoFieldExists(sourceRs.Fields, validationFieldName) AndAlso
                       JK_IsInvalidIndexedValue(sourceRs.Fields(validationFieldName).Value) Then
                        invalidValidationField = validationFieldName
                        Exit For
                    End If
                Next

                If invalidValidationField <> String.Empty Then
                    skippedRows += 1
                    JK_AppendCopySpecialLog("COPYDBROWERROR", runStamp, dbName,
                                            "TABLE [" & tableName & "] ROW " & rowNumber.ToString() &
                                            " skipped. Reason: validation field [" & invalidValidationField & "] is NULL/blank." &
                                            " Source DB: " & sourceDbDebug & " Row Data: " & rowSnapshot)
                    sourceRs.MoveNext()
                    Continue While
                End If

                Try
                    ' AddNew starts a pending row; any exception that escapes the field loop
                    ' reaches the row-level Catch, which cancels it.
                    destinationRs.AddNew()
                    For fieldIndex As Integer = 0 To sourceRs.Fields.Count - 1
                        Dim sourceField As ADODB.Field = sourceRs.Fields(fieldIndex)
                        ' Source columns with no destination column of the same name are dropped
                        ' without any log entry.
                        If Not JK_AdoFieldExists(destinationRs.Fields, sourceField.Name) Then
                            Continue For
                        End If

                        Dim destinationField As ADODB.Field = destinationRs.Fields(sourceField.Name)

                        ' NOTE:
                        ' Guard ADO value writes against string fields whose destination column is
                        ' narrower than the source data. This prevents the copy from failing on
                        ' changed text lengths between the source and rebuilt destination tables.
                        Dim jkCopySourceLength As Integer = 0
                        Dim jkCopyDestinationSize As Integer = 0
                        ' An oversized value in an ordinary column is logged and left unassigned
                        ' while the rest of the row is still written. In a validation field it
                        ' throws instead, which the row-level Catch turns into a skipped row. For
                        ' example, a 60-character value for a 50-character column on a
                        ' non-validation field gets one log line, and the row is still counted as
                        ' copied.
                        If JK_ShouldSkipOversizedCopyCell(sourceField, destinationField, jkCopySourceLength, jkCopyDestinationSize) Then
                            If validationFields.Exists(
                                Function(fieldName As String) String.Equals(fieldName, sourceField.Name, StringComparison.OrdinalIgnoreCase)) Then
                                Throw New InvalidOperationException("Required/key field [" & sourceField.Name & "] cannot fit the destination field.")
                            End If

                            JK_AppendCopySpecialLog("COPYDBROWERROR", runStamp, dbName,
                                                    "TABLE [" & tableName & "] ROW " & rowNumber.ToString() &
                                                    " COLUMN [" & sourceField.Name & "] VALUE [" & JK_FormatCopyFieldValue(sourceField.Value) &
                                                    "] skipped. Source length " & jkCopySourceLength.ToString() &
                                                    " exceeds destination size " & jkCopyDestinationSize.ToString() &
                                                    ". Source DB: " & sourceDbDebug)
                            Continue For
                        End If

                        Dim skipAssign As Boolean = False
                        Dim valueAdjusted As Boolean = False

                        Try
                            ' The helper can set skipAssign so the destination field keeps
                            ' whatever value it already has in the new row.
                            Dim copyValue As Object = JK_GetCopyFieldValue(sourceField, destinationField, skipAssign, valueAdjusted)
                            If Not skipAssign Then
                                destinationField.Value = copyValue
                            End If
                        Catch assignEx As Exception
                            ' A failed write to a validation field is rethrown so the whole row is
                            ' skipped. For any other column, the failure is logged and the row
                            ' goes on without that value.
                            If validationFields.Exists(Function(fieldName As String) String.Equals(fieldName, sourceField.Name, StringComparison.OrdinalIgnoreCase)) Then
                                Throw
                            End If

                            JK_AppendCopySpecialLog("COPYDBROWERROR", runStamp, dbName,
                                                    "TABLE [" & tableName & "] ROW " & rowNumber.ToString() &
                                                    " COLUMN [" & sourceField.Name & "] VALUE [" & JK_FormatCopyFieldValue(sourceField.Value) &
                                                    "] skipped after assignment failure. Reason: " & assignEx.Message &
                                                    " Source DB: " & sourceDbDebug)
                        End Try
                    Next
                    ' This runs after all source columns are assigned and before Update, so
                    ' whatever it sets goes into the same pending row.
                    JK_ApplyMissingAdoDestinationDefaults(sourceRs, destinationRs)
                    destinationRs.Update()
                    copiedRows += 1
                Catch rowEx As Exception
                    ' A row-level failure counts the row as skipped and cancels the pending edit,
                    ' so the next AddNew starts from a clean state. Errors from the cancel itself
                    ' are ignored.
                    skippedRows += 1
                    Try
                        If Not destinationRs Is Nothing AndAlso destinationRs.EditMode <> ADODB.EditModeEnum.adEditNone Then
                            destinationRs.CancelUpdate()
                        End If
                    Catch
                    End Try

                    JK_AppendCopySpecialLog("COPYDBROWERROR", runStamp, dbName,
                                            "TABLE [" & tableName & "] ROW " & rowNumber.ToString() &
                                            " skipped. Reason: " & rowEx.Message & " Source DB: " & sourceDbDebug &
                                            " Row Data: " & rowSnapshot)
                End Try

                sourceRs.MoveNext()
            End While

            ' Every source row must be counted exactly once as copied or skipped. For example, 10
            ' source rows with 8 copied and 2 skipped passes; any other total rolls back the
            ' table.
            If copiedRows + skippedRows <> sourceRows Then
                failureMessage = "row validation failed. Source rows " & sourceRows.ToString() &
                                 ", copied rows " & copiedRows.ToString() &
                                 ", skipped rows " & skippedRows.ToString() & "."
                destinationConnection.RollbackTrans()
                transactionStarted = False
                Return False
            End If

            ' The last argument is True only when no row was skipped. The helper fills
            ' failureMessage when it rejects the table, and that rejection rolls everything back.
            If Not JK_VerifyRecoveredAdoTable(tableName, tableDef, sourceRs, destinationConnection, copiedRows,
                                             failureMessage, skippedRows = 0) Then
                destinationConnection.RollbackTrans()
                transactionStarted = False
                Return False
            End If

            ' Clearing the flag after the commit keeps the Finally block from trying to roll back
            ' a transaction that has already been committed.
            destinationConnection.CommitTrans()
            transactionStarted = False
            Return True
        Catch ex As Exception
            ' Errors outside the per-row Catch end up here, such as a failed open, delete or
            ' verification. The table is then rolled back and False is returned.
            failureMessage = "row-by-row fallback could not process table. " & ex.Message
            If transactionStarted Then
                Try
                    destinationConnection.RollbackTrans()
                Catch
                End Try
                transactionStarted = False
            End If
            Return False
        Finally
            ' This is a backstop that acts only if no earlier path cleared the flag. A failure
            ' during that rollback is ignored.
            If transactionStarted Then
                Try
                    destinationConnection.RollbackTrans()
                Catch
                End Try
            End If

            Try
                ' Recordsets are closed one at a time with their errors ignored, so a failed close
                ' cannot hide the result. The connections belong to the caller and are left open.
                If Not sourceRs Is Nothing AndAlso sourceRs.State = CInt(ADODB.ObjectStateEnum.adStateOpen) Then sourceRs.Close()
            Catch
            End Try
            Try
                If Not destinationRs Is Nothing AndAlso destinationRs.State = CInt(ADODB.ObjectStateEnum.adStateOpen) Then destinationRs.Close()
            Catch
            End Try
        End Try
    End Function

    ''' <summary>
    ''' Sets required destination fields that the source has no column for, so Update does not fail
    ''' on them. Autoincrement fields and types with no placeholder are left alone.
    ''' </summary>
    Private Sub JK_ApplyMissingDaoDestinationDefaults(ByVal sourceRs As Microsoft.Office.Interop.Access.Dao.Recordset,
                                                      ByVal destRs As Microsoft.Office.Interop.Access.Dao.Recordset)
        For fieldIndex As Integer = 0 To destRs.Fields.Count - 1
            Dim destField As Microsoft.Office.Interop.Access.Dao.Field = destRs.Fields(fieldIndex)

            If JK_DaoFieldExists(sourceRs.Fields, destField.Name) Then
                Continue For
            End If

            ' The autoincrement flag is a bit within Attributes, so it is tested with a mask
            ' rather than by equality.
            If (destField.Attributes And Microsoft.Office.Interop.Access.Dao.FieldAttributeEnum.dbAutoIncrField) = Microsoft.Office.Interop.Access.Dao.FieldAttributeEnum.dbAutoIncrField Then
                Continue For
            End If

            If Not destField.Required Then
                Continue For
            End If

            Dim replacementValue As Object = JK_GetDaoNullReplacement(destField)
            If replacementValue Is Nothing Then
                Continue For
            End If

            destField.Value = replacementValue
        Next
    End Sub

    ''' <summary>
    ''' Maps a DAO field type to a non-null placeholder: False, numeric 0, the Access zero date of
    ''' 30 Dec 1899, or an empty string. Any other type returns Nothing, which callers treat as
    ''' having no replacement.
    ''' </summary>
    Private Function JK_GetDaoNullReplacement(ByVal destField As Microsoft.Office.Interop.Access.Dao.Field) As Object
        Select Case destField.Type
            Case Microsoft.Office.Interop.Access.Dao.DataTypeEnum.dbBoolean
                Return False
            Case Microsoft.Office.Interop.Access.Dao.DataTypeEnum.dbByte,
                 Microsoft.Office.Interop.Access.Dao.DataTypeEnum.dbInteger,
                 Microsoft.Office.Interop.Access.Dao.DataTypeEnum.dbLong,
                 Microsoft.Office.Interop.Access.Dao.DataTypeEnum.dbCurrency,
                 Microsoft.Office.Interop.Access.Dao.DataTypeEnum.dbSingle,
                 Microsoft.Office.Interop.Access.Dao.DataTypeEnum.dbDouble,
                 Microsoft.Office.Interop.Access.Dao.DataTypeEnum.dbBigInt,
                 Microsoft.Office.Interop.Access.Dao.DataTypeEnum.dbDecimal
                Return 0
            Case Microsoft.Office.Interop.Access.Dao.DataTypeEnum.dbDate
                Return DateSerial(1899, 12, 30)
            Case Microsoft.Office.Interop.Access.Dao.DataTypeEnum.dbText,
                 Microsoft.Office.Interop.Access.Dao.DataTypeEnum.dbMemo
                Return String.Empty
            Case Else
                Return Nothing
        End Select
    End Function

    ''' <summary>
    ''' A non-null source value is returned unchanged. A null goes unassigned when the destination
    ''' field is optional or autoincrement, so its default or generated value is kept; for a
    ''' required field it becomes the type placeholder.
    ''' </summary>
    Private Function JK_GetDaoCopyFieldValue(ByVal sourceField As Microsoft.Office.Interop.Access.Dao.Field,
                                             ByVal destField As Microsoft.Office.Interop.Access.Dao.Field,
                                             ByRef skipAssign As Boolean) As Object
        skipAssign = False

        If sourceField.Value Is Nothing OrElse Convert.IsDBNull(sourceField.Value) Then
            If Not destField.Required OrElse
               (destField.Attributes And Microsoft.Office.Interop.Access.Dao.FieldAttributeEnum.dbAutoIncrField) = Microsoft.Office.Interop.Access.Dao.FieldAttributeEnum.dbAutoIncrField Then
                skipAssign = True
                Return Nothing
            End If

            Return JK_GetDaoNullReplacement(destField)
        End If

        Return sourceField.Value
    End Function

    ''' <summary>
    ''' Returns True only if every source row is copied and committed. Row counts go to the ByRef
    ''' arguments, and progress or failure text goes to copyLog.
    ''' </summary>
    Private Function JK_CopyTableWithDao(ByVal sfile As String,
                                         ByVal dfile As String,
                                         ByVal tableName As String,
                                         ByVal sourceDbType As String,
                                         ByVal sourcePassword As String,
                                         ByVal copyLog As List(Of String),
                                         ByRef copiedRows As Integer,
                                         ByRef skippedRows As Integer,
                                         ByRef totalRows As Integer) As Boolean
        Dim sourceDb As Microsoft.Office.Interop.Access.Dao.Database = Nothing
        Dim destinationDb As Microsoft.Office.Interop.Access.Dao.Database = Nothing
        Dim sourceRs As Microsoft.Office.Interop.Access.Dao.Recordset = Nothing
        Dim destinationRs As Microsoft.Office.Interop.Access.Dao.Recordset = Nothing
        Dim transactionStarted As Boolean = False
        Dim dao As Microsoft.Office.Interop.Access.Dao.DBEngine = Nothing

        Try
            dao = New Microsoft.Office.Interop.Access.Dao.DBEngine

            Dim sourcePath As String = String.Empty
            Dim effectiveSourcePassword As String = String.Empty

            ' An ACCDB source uses the given password, or falls back to pms.D_pwd when that is
            ' empty; any other type is opened as .mdb with pms.D_pwdOD, and sourcePassword is not
            ' used.
            If UCase(Trim(sourceDbType)) = "ACCDB" Then
                sourcePath = sfile & ".accdb"
                effectiveSourcePassword = sourcePassword
                If String.IsNullOrEmpty(effectiveSourcePassword) Then effectiveSourcePassword = pms.D_pwd
            Else
                sourcePath = sfile & ".mdb"
                effectiveSourcePassword = pms.D_pwdOD
            End If

            ' The source is opened shared and read-only. The destination is always a writable
            ' .accdb opened with pms.D_pwd.
            sourceDb = dao.Workspaces(0).OpenDatabase(sourcePath, False, True, ";pwd=" & effectiveSourcePassword)
            destinationDb = dao.Workspaces(0).OpenDatabase(dfile & ".accdb", False, False, ";pwd=" & pms.D_pwd)

            ' The source uses a snapshot, which is a static read, while the destination uses a
            ' dynaset, which supports AddNew and Update.
            sourceRs = sourceDb.OpenRecordset("SELECT * FROM [" & tableName & "]",
                                              Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenSnapshot)
            destinationRs = destinationDb.OpenRecordset("SELECT * FROM [" & tableName & "]",
                                                        Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)

            totalRows = 0
            If Not sourceRs.EOF Then
                ' MoveLast fills RecordCount before it is read. An empty source leaves totalRows
                ' at 0 and skips the loop.
                sourceRs.MoveLast(0)
                totalRows = sourceRs.RecordCount
                sourceRs.MoveFirst()
            End If

            ' The stopwatch is used only to put the elapsed time, as hh:mm:ss, into the log lines.
            Dim copyWatch As Stopwatch = Stopwatch.StartNew()
            ' Key fields come from the destination table definition matched against the source
            ' fields; an empty list means there is no primary or unique key to match rows on.
            Dim daoCopyKeyFields As List(Of String) = JK_GetDaoCopyKeyFields(destinationDb.TableDefs(tableName), sourceRs.Fields)

            ' The transaction is on workspace 0, where both databases were opened, so the deletes
            ' and inserts commit or roll back together.
            dao.Workspaces(0).BeginTrans()
            transactionStarted = True

            ' With no key, the table is cleared once before copying. With a key, each source row
            ' replaces only the destination row that has the same key.
            If daoCopyKeyFields.Count = 0 Then
                destinationDb.Execute("DELETE FROM [" & tableName & "]")
                copyLog.Add("DAO FALLBACK TABLE [" & tableName & "] has no primary/unique copy key. Destination table cleared before copy.")
            End If

            While Not sourceRs.EOF
                Try
                    ' The key-based delete is inside the row Try, so a failed delete aborts the
                    ' table just as a failed insert does.
                    JK_DeleteMatchingDaoDestinationRow(destinationDb, tableName, daoCopyKeyFields, sourceRs)
                    destinationRs.AddNew()

                    For fieldIndex As Integer = 0 To sourceRs.Fields.Count - 1
                        If Not JK_DaoFieldExists(destinationRs.Fields, sourceRs.Fields(fieldIndex).Name) Then
                            Continue For
                        End If

                        Dim destField As Microsoft.Office.Interop.Access.Dao.Field = destinationRs.Fields(sourceRs.Fields(fieldIndex).Name)
                        Dim skipAssign As Boolean = False
                        Dim copyValue As Object = JK_GetDaoCopyFieldValue(sourceRs.Fields(fieldIndex), destField, skipAssign)

                        If skipAssign Then
                            Continue For
                        End If

                        destField.Value = copyValue
                    Next
                    JK_ApplyMissingDaoDestinationDefaults(sourceRs, destinationRs)
                    destinationRs.Update(Microsoft.Office.Interop.Access.Dao.UpdateTypeEnum.dbUpdateRegular, False)
                    copiedRows += 1
                Catch rowEx As Exception
                    ' The first failing row ends the whole table: the row is logged, the
                    ' transaction is rolled back and False is returned. The logged row number is
                    ' its 1-based position; for example, a failure after 5 copied rows is logged
                    ' as ROW 6.
                    skippedRows += 1
                    Try
                        destinationRs.CancelUpdate(Microsoft.Office.Interop.Access.Dao.UpdateTypeEnum.dbUpdateRegular)
                    Catch
                    End Try
                    copyLog.Add("DAO FALLBACK SKIPPED TABLE [" & tableName & "] ROW " & (copiedRows + skippedRows).ToString() & " : " & rowEx.Message)
                    JK_LastCopyDbError = JK_GetCopyTableFailureMessage(tableName, "row copy failed. " & rowEx.Message)
                    If transactionStarted Then
                        Try
                            dao.Workspaces(0).Rollback()
                        Catch
                        End Try
                        transactionStarted = False
                    End If
                    Return False
                End Try
                sourceRs.MoveNext()
            End While

            ' Every row that is walked has been copied by this point, so a mismatch means
            ' RecordCount differs from the rows actually read; the table is rolled back.
            If copiedRows <> totalRows Then
                Dim failureMessage As String = JK_GetCopyTableFailureMessage(tableName,
                                                                             "row count mismatch. Source rows " & totalRows.ToString() &
                                                                             ", copied rows " & copiedRows.ToString() & ".")
                copyLog.Add("FAILED TABLE [" & tableName & "] : DAO row count mismatch. Source rows " & totalRows.ToString() &
                            ", copied rows " & copiedRows.ToString() &
                            ". Elapsed " & copyWatch.Elapsed.ToString("hh\:mm\:ss") & ".")
                If transactionStarted Then
                    Try
                        dao.Workspaces(0).Rollback()
                    Catch
                    End Try
                    transactionStarted = False
                End If
                JK_LastCopyDbError = failureMessage
                Return False
            End If

            ' The summary line is written only after a successful commit.
            dao.Workspaces(0).CommitTrans()
            transactionStarted = False
            copyLog.Add("DAO FALLBACK TABLE [" & tableName & "] : " & copiedRows.ToString() & " of " & totalRows.ToString() &
                        " rows copied. Skipped " & skippedRows.ToString() & " invalid rows. Elapsed " & copyWatch.Elapsed.ToString("hh\:mm\:ss") & ".")
            Return True
        Catch ex As Exception
            ' Errors before or around the loop, such as an open or a key lookup, roll back if a
            ' transaction is active and log the message.
            If transactionStarted Then
                Try
                    dao.Workspaces(0).Rollback()
                Catch
                End Try
                transactionStarted = False
            End If
            copyLog.Add("DAO FALLBACK TABLE [" & tableName & "] failed. " & ex.Message)
            Return False
        Finally
            ' Recordsets are closed before their databases, each in its own Try, so one failed
            ' close does not stop the others.
            Try
                If Not sourceRs Is Nothing Then sourceRs.Close()
            Catch
            End Try
            Try
                If Not destinationRs Is Nothing Then destinationRs.Close()
            Catch
            End Try
            Try
                If Not sourceDb Is Nothing Then sourceDb.Close()
            Catch
            End Try
            Try
                If Not destinationDb Is Nothing Then destinationDb.Close()
            Catch
            End Try
        End Try
    End Function

    ''' <summary>
    ''' Builds the ordered list of passwords to try on a source file. ACCDB is handed to a separate
    ''' helper that receives preferredPassword; every other type ignores preferredPassword and uses
    ''' four pms values in a fixed order.
    ''' </summary>
    Private Function JK_GetCopySourcePasswords(ByVal sourceDbType As String,
                                               Optional ByVal preferredPassword As String = "") As List(Of String)
        Dim passwords As New List(Of String)

        If UCase(Trim(sourceDbType)) = "ACCDB" Then
            Return JK_GetKnownAccdbCopyPasswords(preferredPassword)
        End If

        Dim candidates() As String = {pms.D_pwdOD, pms.D_pwdODAccdb, pms.D_pwd, pms.D_pwdNW}
        For Each candidate As String In candidates
            ' Empty values and repeats are dropped, keeping the first position. For example, if
            ' pms.D_pwd equals pms.D_pwdOD, it appears once, first.
            If Not String.IsNullOrEmpty(candidate) AndAlso Not passwords.Contains(candidate) Then passwords.Add(candidate)
        Next

        Return passwords
    End Function

End Module
