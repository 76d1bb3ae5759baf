' Diagnoses why a direct SQL copy of one table from a source database into a destination fails.
' JK_LogDirectSqlCopyDiagnostic is the entry point: it empties the destination table inside a
' transaction and replays source rows one at a time through an updatable ADO recordset, logging
' the first value, default or update that fails together with a row snapshot, then stops. If every
' row goes in, it rolls back and calls JK_LogDirectSqlFieldIsolation, which reruns the bulk INSERT
' ... SELECT once per omitted column and logs the first column whose absence lets it succeed. The
' field-list builder gives both paths the same rule for required destination-only columns, and the
' destination changes made here are rolled back, not committed.
Partial Module Module10


#Region "Direct SQL Copy + Row-by-Row Failure Diagnostic"

    ''' <summary>
    ''' Runs a query and returns its first column of the first row as an Integer, or 0 when there is
    ''' no row or the value is Nothing or DBNull. Errors from opening the query are not caught here
    ''' and reach the caller; the Finally block only closes the recordset.
    ''' </summary>
    Private Function JK_AdoScalarCount(connection As ADODB.Connection, sql As String) As Integer
        Dim rs As ADODB.Recordset = Nothing
        Try
            rs = New ADODB.Recordset
            rs.Open(sql, connection, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly)
            If rs.EOF Then Return 0
            If rs.Fields(0).Value Is Nothing Then Return 0
            If Convert.IsDBNull(rs.Fields(0).Value) Then Return 0
            ' The value goes through its text form and Val, so a count returned as 42 becomes
            ' "42", then 42.0, then 42.
            Return CInt(Val(rs.Fields(0).Value.ToString))
        Finally
            ' A failure while closing is swallowed so it cannot replace the returned count or the
            ' exception already on its way out.
            Try
                If Not rs Is Nothing Then
                    If rs.State = ADODB.ObjectStateEnum.adStateOpen Then rs.Close()
                End If
            Catch
            End Try
        End Try
    End Function

    ''' <summary>
    ''' Counts every row in the source table, with the table name passed through JK_CopyBracketName.
    ''' </summary>
    Private Function JK_GetBulkSourceRowCount(tableName As String, sourceConnection As ADODB.Connection) As Integer
        Return JK_AdoScalarCount(sourceConnection, "SELECT COUNT(*) FROM " & JK_CopyBracketName(tableName))
    End Function

    ''' <summary>
    ''' Counts source rows whose field would fail validation: NULL for any type, and for text fields
    ''' also empty or spaces only. For a text field holding NULL, '', '  ' and 'A' the result is 3.
    ''' A field the source lacks gives 0 without querying.
    ''' </summary>
    Private Function JK_GetBulkInvalidValidationCount(tableName As String, fieldName As String, sourceFields As ADODB.Fields, sourceConnection As ADODB.Connection) As Integer
        If Not JK_AdoFieldExists(sourceFields, fieldName) Then Return 0

        Dim conditionSql As String = JK_CopyBracketName(fieldName) & " IS NULL"
        If JK_IsAdoTextField(sourceFields.Item(fieldName).Type) Then
            ' Concatenating '' makes a Null operand behave as an empty string in Access SQL, so
            ' Len(Trim(...)) yields 0 rather than Null for such rows.
            conditionSql = "(" & conditionSql & " OR Len(Trim(" & JK_CopyBracketName(fieldName) & " & '')) = 0)"
        End If

        Return JK_AdoScalarCount(sourceConnection, "SELECT COUNT(*) FROM " & JK_CopyBracketName(tableName) & " WHERE " & conditionSql)
    End Function

    ''' <summary>
    ''' A blank name is skipped, and any DROP error, such as a missing table, is ignored.
    ''' </summary>
    Private Sub JK_TryDropAdoTable(connection As ADODB.Connection, tableName As String)
        Try
            If Not String.IsNullOrWhiteSpace(tableName) Then connection.Execute("DROP TABLE " & JK_CopyBracketName(tableName))
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Produces conditions such as d.[ID] = k.[ID] AND d.[Code] = k.[Code] in keyFields order; an
    ''' empty list gives an empty string.
    ''' </summary>
    Private Function JK_BuildBulkKeyJoinClause(keyFields As List(Of String), destinationAlias As String, keyAlias As String) As String
        Dim parts As New List(Of String)
        For Each fieldName In keyFields
            parts.Add(destinationAlias & "." & JK_CopyBracketName(fieldName) & " = " & keyAlias & "." & JK_CopyBracketName(fieldName))
        Next
        Return String.Join(" AND ", parts.ToArray)
    End Function

    ''' <summary>
    ''' Fills two parallel lists where each index pairs a destination column name with the SELECT
    ''' expression that feeds it. First, every source column also found in the destination is taken
    ''' once, with names compared without regard to case. Second, destination-only columns that are
    ''' neither auto-increment nor nullable get a literal replacement value written as value AS
    ''' [name]. Returns False when no column qualifies.
    ''' </summary>
    Private Function JK_BuildBulkInsertFieldLists(sourceFields As ADODB.Fields, destFields As ADODB.Fields, ByRef insertFields As List(Of String), ByRef selectFields As List(Of String)) As Boolean
        insertFields = New List(Of String)
        selectFields = New List(Of String)

        For fieldNo As Integer = 0 To sourceFields.Count - 1
            Dim sourceField = sourceFields.Item(fieldNo)
            If Not JK_AdoFieldExists(destFields, sourceField.Name) Then Continue For
            If insertFields.Exists(Function(existingField) JK_AdoFieldNameEquals(existingField, sourceField.Name)) Then Continue For

            insertFields.Add(sourceField.Name)
            selectFields.Add(JK_CopyBracketName(sourceField.Name))
        Next

        For fieldNo As Integer = 0 To destFields.Count - 1
            Dim destField = destFields.Item(fieldNo)
            If insertFields.Exists(Function(existingField) JK_AdoFieldNameEquals(existingField, destField.Name)) Then Continue For
            If JK_AdoFieldExists(sourceFields, destField.Name) Then Continue For
            If JK_IsAutoIncrementField(destField) OrElse JK_FieldHasAttribute(destField, ADODB.FieldAttributeEnum.adFldIsNullable) Then Continue For

            Dim defaultValue As Object = JK_GetCopyNullReplacement(destField)
            ' With no replacement value, the column is left out and the destination decides what
            ' it gets.
            If defaultValue Is Nothing Then Continue For

            insertFields.Add(destField.Name)
            selectFields.Add(JK_CopySqlValue(defaultValue) & " AS " & JK_CopyBracketName(destField.Name))
        Next

        Return insertFields.Count > 0 AndAlso selectFields.Count > 0
    End Function

    ''' <summary>
    ''' If formatting the value throws, the log shows &lt;UNAVAILABLE&gt; instead. The result is
    ''' always True.
    ''' </summary>
    Private Function JK_LogDirectSqlCopyDiagnosticFailure(tableName As String, sourceRowNo As Integer, fieldName As String, fieldValue As Object, reason As String, rowSnapshot As String, copyLog As List(Of String)) As Boolean
        Dim valueText As String = "<UNAVAILABLE>"
        Try
            valueText = JK_FormatCopyFieldValue(fieldValue)
        Catch
        End Try

        copyLog.Add("DIAGNOSTIC TABLE [" & tableName & "] ROW " & sourceRowNo.ToString & " FIELD [" & fieldName & "] VALUE [" & valueText & "] : " & reason & " Row Data: " & rowSnapshot)
        Return True
    End Function

    ''' <summary>
    ''' Returns up to three non-null values of the field, joined with " | ". Query errors are
    ''' swallowed, and values read before an error are still returned; if none were read, a
    ''' placeholder is returned.
    ''' </summary>
    Private Function JK_GetDiagnosticSampleValues(tableName As String, fieldName As String, sourceConnection As ADODB.Connection) As String
        Dim rs As ADODB.Recordset = Nothing
        Dim values As New List(Of String)
        Try
            rs = New ADODB.Recordset
            rs.Open("SELECT TOP 3 " & JK_CopyBracketName(fieldName) & " FROM " & JK_CopyBracketName(tableName) & " WHERE " & JK_CopyBracketName(fieldName) & " IS NOT NULL", sourceConnection, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly)
            Do While Not rs.EOF
                values.Add(JK_FormatCopyFieldValue(rs.Fields(0).Value))
                rs.MoveNext()
            Loop
        Catch
        Finally
            Try
                If Not rs Is Nothing AndAlso rs.State = ADODB.ObjectStateEnum.adStateOpen Then rs.Close()
            Catch
            End Try
        End Try

        If values.Count = 0 Then Return "<NO NON-NULL SAMPLE>"
        Return String.Join(" | ", values.ToArray)
    End Function

    ''' <summary>
    ''' Omitting the only column would leave nothing to insert, so isolation needs at least two
    ''' columns.
    ''' </summary>
    Private Sub JK_LogDirectSqlFieldIsolation(tableName As String, sourcePath As String, sourcePwd As String, sourceConnection As ADODB.Connection, destinationConnection As ADODB.Connection, sourceFields As ADODB.Fields, destFields As ADODB.Fields, copyLog As List(Of String))
        Dim insertFields As List(Of String) = Nothing
        Dim selectFields As List(Of String) = Nothing
        If Not JK_BuildBulkInsertFieldLists(sourceFields, destFields, insertFields, selectFields) Then Exit Sub
        If insertFields.Count <= 1 Then Exit Sub

        ' The FROM source for every attempt is built once from the source path and password by
        ' JK_GetBulkExternalTableSql.
        Dim externalTableSql As String = JK_GetBulkExternalTableSql(sourcePath, sourcePwd, tableName)
        ' For each index, rebuilds both lists without that column, keeping the pairs aligned. With
        ' columns A, B and C, the attempts run without A, then without B, then without C.
        For skipNo As Integer = 0 To insertFields.Count - 1
            Dim testFields As New List(Of String)
            Dim testSelectFields As New List(Of String)

            For fieldNo As Integer = 0 To insertFields.Count - 1
                If fieldNo = skipNo Then Continue For
                testFields.Add(insertFields(fieldNo))
                testSelectFields.Add(selectFields(fieldNo))
            Next

            Dim transactionStarted As Boolean = False
            Try
                ' Each attempt runs in its own transaction: the DELETE keeps existing rows from
                ' colliding with the inserted ones, and the rollback undoes both.
                destinationConnection.BeginTrans()
                transactionStarted = True

                destinationConnection.Execute("DELETE FROM " & JK_CopyBracketName(tableName))
                Dim isolationSql As String = "INSERT INTO " & JK_CopyBracketName(tableName) & " (" & String.Join(", ", testFields.Select(Function(fieldName) JK_CopyBracketName(fieldName)).ToArray) & ") SELECT " & String.Join(", ", testSelectFields.ToArray) & " FROM " & externalTableSql
                destinationConnection.Execute(isolationSql)

                ' Reaching this point means the insert without this column succeeded. With A, B
                ' and C, if omitting A fails and omitting B works, B is logged and C is never
                ' tried.
                destinationConnection.RollbackTrans()
                transactionStarted = False

                Dim sampleValues As String = JK_GetDiagnosticSampleValues(tableName, insertFields(skipNo), sourceConnection)
                copyLog.Add("DIAGNOSTIC TABLE [" & tableName & "] SUSPECT FIELD [" & insertFields(skipNo) & "] : direct SQL copy succeeds when this field is omitted. Sample values: " & sampleValues)
                Exit For
            Catch
                ' A failed attempt is rolled back if its transaction had begun, and the loop moves
                ' on to the next column.
                If transactionStarted Then
                    Try
                        destinationConnection.RollbackTrans()
                    Catch
                    End Try
                End If
            End Try
        Next
    End Sub

    ''' <summary>
    ''' Needs the destination recordset to be updatable, hence keyset with optimistic locking. Every
    ''' Exit Sub below leaves through Finally, which rolls back the open transaction and closes both
    ''' recordsets.
    ''' </summary>
    Private Sub JK_LogDirectSqlCopyDiagnostic(tableName As String, sourcePath As String, sourcePwd As String, sourceConnection As ADODB.Connection, destinationConnection As ADODB.Connection, tableDef As Microsoft.Office.Interop.Access.Dao.TableDef, validationFields As List(Of String), copyLog As List(Of String))
        Dim sourceRs As ADODB.Recordset = Nothing
        Dim destRs As ADODB.Recordset = Nothing
        Dim transactionStarted As Boolean = False
        Dim sourceRowNo As Integer = 0
        Dim rowSnapshot As String = String.Empty

        Try
            ' A closed connection is reopened with the connection string it already holds.
            If sourceConnection.State <> ADODB.ObjectStateEnum.adStateOpen Then sourceConnection.Open("", "", "", -1)
            If destinationConnection.State <> ADODB.ObjectStateEnum.adStateOpen Then destinationConnection.Open("", "", "", -1)

            sourceRs = JK_OpenSourceCopyRecordset(tableName, sourceConnection, copyLog)
            destRs = New ADODB.Recordset
            destRs.Open("SELECT * FROM " & JK_CopyBracketName(tableName), destinationConnection, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockOptimistic)

            destinationConnection.BeginTrans()
            transactionStarted = True
            ' The table is emptied inside the transaction so replayed rows cannot clash with
            ' existing keys, and the rollback later restores them.
            destinationConnection.Execute("DELETE FROM " & JK_CopyBracketName(tableName))

            If Not sourceRs.EOF Then
                sourceRs.MoveFirst()
                Do While Not sourceRs.EOF
                    ' Row numbers are 1-based. The outer handler reports the last value reached,
                    ' which stays 0 if the failure comes before the first row.
                    sourceRowNo += 1
                    ' The snapshot is built before any check so every log entry about this row can
                    ' include it.
                    rowSnapshot = JK_BuildCopyRowSnapshot(sourceRs, 20)

                    ' Validation fields are checked before anything is assigned; the first NULL or
                    ' blank one ends the whole diagnostic.
                    For Each fieldName In validationFields
                        If JK_AdoFieldExists(sourceRs.Fields, fieldName) AndAlso JK_IsInvalidIndexedValue(sourceRs.Fields.Item(fieldName).Value) Then
                            JK_LogDirectSqlCopyDiagnosticFailure(tableName, sourceRowNo, fieldName, sourceRs.Fields.Item(fieldName).Value, "validation field is NULL/blank.", rowSnapshot, copyLog)
                            Exit Sub
                        End If
                    Next

                    Try
                        destRs.AddNew()
                        For fieldNo As Integer = 0 To sourceRs.Fields.Count - 1
                            Dim sourceField = sourceRs.Fields.Item(fieldNo)
                            If Not JK_AdoFieldExists(destRs.Fields, sourceField.Name) Then Continue For

                            Dim destField = destRs.Fields.Item(sourceField.Name)
                            Dim explicitNullApplied As Boolean = False
                            Dim preserveDefault As Boolean = False
                            Try
                                ' JK_GetCopyFieldValue chooses the value; when it sets
                                ' explicitNullApplied, no assignment is made here.
                                Dim copyValue As Object = JK_GetCopyFieldValue(sourceField, destField, explicitNullApplied, preserveDefault)
                                If Not explicitNullApplied Then destField.Value = copyValue
                            Catch assignEx As Exception
                                Try
                                    ' Cancels the pending AddNew so the recordset is not left in
                                    ' edit mode when Finally closes it.
                                    If CInt(destRs.EditMode) <> CInt(ADODB.EditModeEnum.adEditNone) Then destRs.CancelUpdate()
                                Catch
                                End Try
                                JK_LogDirectSqlCopyDiagnosticFailure(tableName, sourceRowNo, sourceField.Name, sourceField.Value, "field assignment failed. " & assignEx.Message, rowSnapshot, copyLog)
                                Exit Sub
                            End Try
                        Next

                        ' Applies the same replacement rule as the second pass of
                        ' JK_BuildBulkInsertFieldLists, so this row path fills the same required
                        ' destination-only columns as the bulk insert.
                        For fieldNo As Integer = 0 To destRs.Fields.Count - 1
                            Dim destField = destRs.Fields.Item(fieldNo)
                            If JK_AdoFieldExists(sourceRs.Fields, destField.Name) Then Continue For
                            If JK_IsAutoIncrementField(destField) OrElse JK_FieldHasAttribute(destField, ADODB.FieldAttributeEnum.adFldIsNullable) Then Continue For
                            Dim defaultValue As Object = JK_GetCopyNullReplacement(destField)
                            If defaultValue Is Nothing Then Continue For

                            Try
                                destField.Value = defaultValue
                            Catch defaultEx As Exception
                                Try
                                    If CInt(destRs.EditMode) <> CInt(ADODB.EditModeEnum.adEditNone) Then destRs.CancelUpdate()
                                Catch
                                End Try
                                JK_LogDirectSqlCopyDiagnosticFailure(tableName, sourceRowNo, destField.Name, defaultValue, "destination default assignment failed. " & defaultEx.Message, rowSnapshot, copyLog)
                                Exit Sub
                            End Try
                        Next

                        Try
                            ' Update is where errors for the whole row, such as required-field,
                            ' index or constraint failures, appear. They are logged under <ROW
                            ' UPDATE> with the snapshot as the value.
                            destRs.Update()
                        Catch updateEx As Exception
                            Try
                                If CInt(destRs.EditMode) <> CInt(ADODB.EditModeEnum.adEditNone) Then destRs.CancelUpdate()
                            Catch
                            End Try
                            JK_LogDirectSqlCopyDiagnosticFailure(tableName, sourceRowNo, "<ROW UPDATE>", rowSnapshot, "row update failed. " & updateEx.Message, rowSnapshot, copyLog)
                            Exit Sub
                        End Try
                    Catch rowEx As Exception
                        Try
                            If Not destRs Is Nothing AndAlso CInt(destRs.EditMode) <> CInt(ADODB.EditModeEnum.adEditNone) Then destRs.CancelUpdate()
                        Catch
                        End Try
                        JK_LogDirectSqlCopyDiagnosticFailure(tableName, sourceRowNo, "<ROW>", rowSnapshot, "row diagnostic failed. " & rowEx.Message, rowSnapshot, copyLog)
                        Exit Sub
                    End Try

                    sourceRs.MoveNext()
                Loop
            End If

            ' Undoes the replayed rows before isolation, which deletes, inserts and rolls back in
            ' its own transactions.
            If transactionStarted Then
                Try
                    destinationConnection.RollbackTrans()
                Catch
                End Try
                transactionStarted = False
            End If

            ' The closing message is written whether or not isolation found a suspect field.
            JK_LogDirectSqlFieldIsolation(tableName, sourcePath, sourcePwd, sourceConnection, destinationConnection, sourceRs.Fields, destRs.Fields, copyLog)
            copyLog.Add("DIAGNOSTIC TABLE [" & tableName & "] : row-by-row diagnostic did not find a single bad row. Direct SQL failure may be caused by the suspect field above or table/index/relationship metadata.")

        Catch ex As Exception
            copyLog.Add("DIAGNOSTIC TABLE [" & tableName & "] failed. " & ex.Message & " Row " & sourceRowNo.ToString & " Data: " & rowSnapshot)
        Finally
            ' Still true only when an Exit Sub or an exception left the transaction open.
            If transactionStarted Then
                Try
                    destinationConnection.RollbackTrans()
                Catch
                End Try
            End If
            Try
                If Not sourceRs Is Nothing AndAlso sourceRs.State = ADODB.ObjectStateEnum.adStateOpen Then sourceRs.Close()
            Catch
            End Try
            Try
                If Not destRs Is Nothing AndAlso destRs.State = ADODB.ObjectStateEnum.adStateOpen Then destRs.Close()
            Catch
            End Try
        End Try
    End Sub

#End Region

    ' Access field names are compared without regard to case.
    Private Function JK_AdoFieldNameEquals(ByVal fieldName As String, ByVal otherName As String) As Boolean
        ' The comparison is ordinal, so "id" and "ID" match without any culture rules.
        Return String.Equals(fieldName, otherName, StringComparison.OrdinalIgnoreCase)
    End Function

End Module
