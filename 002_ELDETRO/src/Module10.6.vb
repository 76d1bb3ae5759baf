' Restores one table of the target Access database from a backup file, and supplies helpers that
' choose the fields a copy is checked on and the tables it may skip. The restore tries up to three
' strategies in a fixed order: a direct ADO INSERT (not for ACCDB), then an ADO row-by-row copy,
' then a DAO row-by-row copy. Each strategy is tried once per candidate source password, and the
' first committed copy returns True. Every attempt and failure is appended to the caller's
' copyLog. An ACCDB backup without an .accdb extension is first copied to a temporary .accdb file,
' which is deleted when the restore ends.
Imports System.Data.OleDb
Imports System.IO

Imports ELDETRO.PriceRoundFinal
Imports System.Web.Script.Serialization
Imports pmsCommonNet4v2


Partial Module Module10

    ''' <summary>
    ''' Returns False without touching the target when the backup path is blank or the file is
    ''' missing. On any strategy failure the target's transaction is rolled back, so its existing
    ''' rows stay in place and the next password or strategy is tried.
    ''' </summary>
    Private Function JK_RestoreCopyTableFromBackup(ByVal backupFilePath As String, ByVal dfile As String, ByVal tableName As String, ByVal sourceDbType As String, ByVal sourcePassword As String, ByVal copyLog As List(Of String)) As Boolean

        If String.IsNullOrWhiteSpace(backupFilePath) OrElse Not File.Exists(backupFilePath) Then
            copyLog.Add("RESTORE TABLE [" & tableName & "] skipped. Backup file not found: " & backupFilePath)
            Return False
        End If

        Dim dbengine As Microsoft.Office.Interop.Access.Dao.DBEngine = Nothing
        Dim sourceDb As Microsoft.Office.Interop.Access.Dao.Database = Nothing
        Dim targetDb As Microsoft.Office.Interop.Access.Dao.Database = Nothing
        Dim srcRs As Microsoft.Office.Interop.Access.Dao.Recordset = Nothing
        Dim tgtRs As Microsoft.Office.Interop.Access.Dao.Recordset = Nothing
        Dim tgtInTrans As Boolean = False
        Dim restoreSourcePath As String = backupFilePath
        Dim restoreTempCopyPath As String = String.Empty

        Try
            ' The candidate passwords are tried in list order by each strategy below; an empty
            ' list skips all three loops and the function returns False.
            Dim sourcePasswordList As List(Of String) = JK_GetCopySourcePasswords(sourceDbType, sourcePassword)

            ' Gives an ACCDB backup an .accdb name by copying it beside the original, e.g.
            ' data.bak becomes RESTORE_ plus 32 hex digits plus .accdb in the same folder. The
            ' outer Finally deletes this copy.
            If UCase(Trim(sourceDbType)) = "ACCDB" AndAlso Not restoreSourcePath.EndsWith(".accdb", StringComparison.OrdinalIgnoreCase) Then
                restoreTempCopyPath = Path.Combine(Path.GetDirectoryName(backupFilePath), "RESTORE_" & System.Guid.NewGuid().ToString("N") & ".accdb")
                File.Copy(backupFilePath, restoreTempCopyPath, True)
                restoreSourcePath = restoreTempCopyPath
            End If

            copyLog.Add("RESTORE TABLE [" & tableName & "] using backup: " & restoreSourcePath)

            ' For ACCDB the direct INSERT is not attempted, so control goes straight to the ADO
            ' row copy.
            If UCase(Trim(sourceDbType)) = "ACCDB" Then
                copyLog.Add("ADO RESTORE TABLE [" & tableName & "] direct INSERT skipped for password protected ACCDB. Trying row copy.")
            Else
                For Each copySourcePassword In sourcePasswordList
                    Dim adoRestoreTargetConnection As ADODB.Connection = Nothing
                    Dim adoRestoreTransactionStarted As Boolean = False

                    Try
                        adoRestoreTargetConnection = New ADODB.ConnectionClass()
                        ' The target path is dfile with ".accdb" appended, so dfile must be given
                        ' without the extension.
                        adoRestoreTargetConnection.ConnectionString = "Provider=Microsoft.ACE.OLEDB.12.0;Data Source=" & dfile & ".accdb;Persist Security Info=False;Jet OLEDB:Database Password=" & pms.D_pwd
                        adoRestoreTargetConnection.Open()
                        adoRestoreTargetConnection.BeginTrans()
                        adoRestoreTransactionStarted = True
                        ' DELETE and INSERT run in one transaction, so a failed INSERT rolls back
                        ' the DELETE as well.
                        adoRestoreTargetConnection.Execute("DELETE FROM [" & tableName & "]")
                        ' Doubling single quotes keeps the path valid inside the SQL literal, e.g.
                        ' C:\a'b\x.accdb becomes C:\a''b\x.accdb.
                        adoRestoreTargetConnection.Execute("INSERT INTO [" & tableName & "] SELECT * FROM [" & tableName & "] IN '" & restoreSourcePath.Replace("'", "''") & "' [MS Access;PWD=" & copySourcePassword & ";]")

                        adoRestoreTargetConnection.CommitTrans()
                        adoRestoreTransactionStarted = False
                        copyLog.Add("RESTORED TABLE [" & tableName & "] from backup after copy failure by ADO.")
                        Return True
                    Catch ariEx As Exception
                        If adoRestoreTransactionStarted Then
                            Try
                                adoRestoreTargetConnection.RollbackTrans()
                            Catch
                            End Try
                        End If

                        copyLog.Add("ADO RESTORE TABLE [" & tableName & "] failed. " & ariEx.Message)
                    Finally
                        Try
                            If Not adoRestoreTargetConnection Is Nothing AndAlso adoRestoreTargetConnection.State = 1 Then
                                adoRestoreTargetConnection.Close()
                            End If
                        Catch
                        End Try
                    End Try
                Next
            End If

            ' This second strategy is reached for every source type once no direct INSERT has
            ' committed.
            For Each copySourcePassword In sourcePasswordList
                Dim adoSourceConnection As ADODB.Connection = Nothing
                Dim adoTargetConnection As ADODB.Connection = Nothing
                Dim sourceAdoRecordset As ADODB.Recordset = Nothing
                Dim targetAdoRecordset As ADODB.Recordset = Nothing
                Dim adoTargetTransactionStarted As Boolean = False

                Try
                    adoSourceConnection = New ADODB.ConnectionClass()
                    adoTargetConnection = New ADODB.ConnectionClass()
                    adoSourceConnection.ConnectionString = "Provider=Microsoft.ACE.OLEDB.12.0;Data Source=" & restoreSourcePath & ";Persist Security Info=False;Jet OLEDB:Database Password=" & copySourcePassword
                    adoTargetConnection.ConnectionString = "Provider=Microsoft.ACE.OLEDB.12.0;Data Source=" & dfile & ".accdb;Persist Security Info=False;Jet OLEDB:Database Password=" & pms.D_pwd
                    adoSourceConnection.Open()
                    adoTargetConnection.Open()

                    sourceAdoRecordset = New ADODB.RecordsetClass()
                    ' The client-side static, read-only cursor reads the source rows; the keyset,
                    ' optimistic target cursor below allows AddNew and Update.
                    sourceAdoRecordset.CursorLocation = ADODB.CursorLocationEnum.adUseClient
                    sourceAdoRecordset.Open("SELECT * FROM [" & tableName & "]", adoSourceConnection, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockReadOnly)

                    targetAdoRecordset = New ADODB.RecordsetClass()
                    targetAdoRecordset.Open("SELECT * FROM [" & tableName & "]", adoTargetConnection, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockOptimistic)

                    adoTargetConnection.BeginTrans()
                    adoTargetTransactionStarted = True
                    adoTargetConnection.Execute("DELETE FROM [" & tableName & "]")

                    ' An empty source table still commits, leaving the target table empty and
                    ' returning True.
                    If Not sourceAdoRecordset.EOF Then
                        sourceAdoRecordset.MoveFirst()

                        Do While Not sourceAdoRecordset.EOF
                            targetAdoRecordset.AddNew()

                            ' Fields are matched by name, not position. A column the target lacks
                            ' or a value it rejects throws, the error is swallowed, and that field
                            ' keeps its default while the row is still added.
                            For fieldCounter As Integer = 0 To sourceAdoRecordset.Fields.Count - 1
                                Try
                                    targetAdoRecordset.Fields(sourceAdoRecordset.Fields(fieldCounter).Name).Value = sourceAdoRecordset.Fields(fieldCounter).Value
                                Catch
                                End Try
                            Next

                            targetAdoRecordset.Update()
                            sourceAdoRecordset.MoveNext()
                        Loop
                    End If

                    adoTargetConnection.CommitTrans()
                    adoTargetTransactionStarted = False
                    copyLog.Add("RESTORED TABLE [" & tableName & "] from backup after copy failure by ADO row copy.")
                    Return True
                Catch ariEx As Exception
                    If adoTargetTransactionStarted Then
                        Try
                            adoTargetConnection.RollbackTrans()
                        Catch
                        End Try
                    End If

                    copyLog.Add("ADO ROW RESTORE TABLE [" & tableName & "] failed. " & ariEx.Message)
                Finally
                    Try
                        ' A State of 1 means open; each object is closed in its own Try so that
                        ' one failed close does not leave the rest open.
                        If Not sourceAdoRecordset Is Nothing AndAlso sourceAdoRecordset.State = 1 Then
                            sourceAdoRecordset.Close()
                        End If
                    Catch
                    End Try
                    Try
                        If Not targetAdoRecordset Is Nothing AndAlso targetAdoRecordset.State = 1 Then
                            targetAdoRecordset.Close()
                        End If
                    Catch
                    End Try
                    Try
                        If Not adoSourceConnection Is Nothing AndAlso adoSourceConnection.State = 1 Then
                            adoSourceConnection.Close()
                        End If
                    Catch
                    End Try
                    Try
                        If Not adoTargetConnection Is Nothing AndAlso adoTargetConnection.State = 1 Then
                            adoTargetConnection.Close()
                        End If
                    Catch
                    End Try
                End Try
            Next

            ' The DAO fallback runs only after both ADO strategies have failed for every password.
            For Each copySourcePassword In sourcePasswordList
                Try
                    ' A new engine is created for each attempt, and the objects from the previous
                    ' attempt were released at the end of its Finally.
                    dbengine = New Microsoft.Office.Interop.Access.Dao.DBEngine()
                    ' The source opens non-exclusive and read-only with the candidate password;
                    ' the target opens writable with pms.D_pwd.
                    sourceDb = dbengine.Workspaces(0).OpenDatabase(restoreSourcePath, False, True, ";pwd=" & copySourcePassword)
                    targetDb = dbengine.Workspaces(0).OpenDatabase(dfile & ".accdb", False, False, ";pwd=" & pms.D_pwd)
                    srcRs = sourceDb.OpenRecordset("SELECT * FROM [" & tableName & "]", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenSnapshot)
                    tgtRs = targetDb.OpenRecordset("SELECT * FROM [" & tableName & "]", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)

                    ' The workspace transaction covers the DELETE and every AddNew or Update on
                    ' targetDb, so a rollback restores the original rows.
                    dbengine.Workspaces(0).BeginTrans()
                    tgtInTrans = True
                    targetDb.Execute("DELETE FROM [" & tableName & "]")

                    Do While Not srcRs.EOF
                        tgtRs.AddNew()

                        For fi As Integer = 0 To srcRs.Fields.Count - 1
                            Try
                                tgtRs.Fields(srcRs.Fields(fi).Name).Value = srcRs.Fields(fi).Value
                            Catch
                            End Try
                        Next

                        ' The regular update with Force set to False writes the new row.
                        tgtRs.Update(Microsoft.Office.Interop.Access.Dao.UpdateTypeEnum.dbUpdateRegular, False)
                        srcRs.MoveNext()
                    Loop

                    dbengine.Workspaces(0).CommitTrans()
                    tgtInTrans = False
                    copyLog.Add("RESTORED TABLE [" & tableName & "] from backup after copy failure.")
                    Return True
                Catch ariEx As Exception
                    If tgtInTrans Then
                        Try
                            dbengine.Workspaces(0).Rollback()
                        Catch
                        End Try

                        ' Clearing the flag keeps the outer Catch from rolling back a transaction
                        ' that has already ended.
                        tgtInTrans = False
                    End If

                    copyLog.Add("DAO RESTORE TABLE [" & tableName & "] failed. " & ariEx.Message)
                Finally
                    Try
                        If Not srcRs Is Nothing Then srcRs.Close()
                    Catch
                    End Try
                    Try
                        If Not tgtRs Is Nothing Then tgtRs.Close()
                    Catch
                    End Try
                    Try
                        If Not sourceDb Is Nothing Then sourceDb.Close()
                    Catch
                    End Try
                    Try
                        If Not targetDb Is Nothing Then targetDb.Close()
                    Catch
                    End Try

                    ' Releasing the references lets the next password start clean and keeps the
                    ' outer Finally from closing these objects a second time.
                    srcRs = Nothing
                    tgtRs = Nothing
                    sourceDb = Nothing
                    targetDb = Nothing
                End Try
            Next

            ' Reached only when every strategy has failed for every password.
            Return False
        Catch exObj As Exception

            ' Catches errors raised outside the per-password handlers, such as while getting the
            ' password list or copying the temporary file.
            If tgtInTrans Then
                Try
                    dbengine.Workspaces(0).Rollback()
                Catch
                End Try
            End If

            copyLog.Add("RESTORE TABLE [" & tableName & "] failed. " & exObj.Message)
            Return False
        Finally
            Try
                If Not srcRs Is Nothing Then srcRs.Close()
            Catch
            End Try
            Try
                If Not tgtRs Is Nothing Then tgtRs.Close()
            Catch
            End Try
            Try
                If Not sourceDb Is Nothing Then sourceDb.Close()
            Catch
            End Try
            Try
                If Not targetDb Is Nothing Then targetDb.Close()
            Catch
            End Try
            Try
                ' Removes only the temporary .accdb made for the restore and never the backup
                ' itself. A failed delete is ignored.
                If restoreTempCopyPath <> String.Empty AndAlso File.Exists(restoreTempCopyPath) Then File.Delete(restoreTempCopyPath)
            Catch
            End Try
        End Try
    End Function

    ''' <summary>
    ''' Adds fieldName only when it is not already present, using an exact, case-sensitive match. It
    ''' returns the same list that was passed in, so calls can be chained.
    ''' </summary>
    Private Function JK_AddCopyValidationField(ByVal fields As List(Of String), ByVal fieldName As String) As List(Of String)
        If Not fields.Exists(Function(fieldValue) fieldValue = fieldName) Then
            fields.Add(fieldName)
        End If

        Return fields
    End Function

    ''' <summary>
    ''' Collects the Required fields in table order first, then the fields of each primary or
    ''' required index. A field appearing in both, e.g. a required ID that is also the primary key,
    ''' is listed once.
    ''' </summary>
    Private Function JK_GetCopyValidationFields(ByVal tableDef As Microsoft.Office.Interop.Access.Dao.TableDef) As List(Of String)
        Dim validationFields As New List(Of String)

        For Each field As Microsoft.Office.Interop.Access.Dao.Field In tableDef.Fields
            If field.Required Then
                JK_AddCopyValidationField(validationFields, field.Name)
            End If
        Next

        For Each index As Microsoft.Office.Interop.Access.Dao.Index In tableDef.Indexes
            If index.Primary OrElse index.Required Then
                For Each field As Microsoft.Office.Interop.Access.Dao.Field In index.Fields
                    JK_AddCopyValidationField(validationFields, field.Name)
                Next
            End If
        Next

        Return validationFields
    End Function

    Private Function JK_IsOptionalInternalCopyTable(ByVal tableName As String) As Boolean
        ' Only optional Access/internal/system metadata tables are treated as skippable.
        If String.IsNullOrWhiteSpace(tableName) Then Return True

        ' Names are trimmed and upper-cased before the checks, so every test below ignores case
        ' and surrounding spaces.
        Dim normalizedTableName As String = tableName.Trim().ToUpperInvariant()

        If normalizedTableName = "CONVERSION ERRORS" Then Return True
        ' Prefix tests match broadly: "MSysObjects" and "tmpOrders" are skippable, and so is
        ' "Template", because TEMPLATE starts with TEMP.
        If normalizedTableName.StartsWith("MSYS") Then Return True
        If normalizedTableName.StartsWith("~") Then Return True
        If normalizedTableName.StartsWith("TMP") OrElse normalizedTableName.StartsWith("TEMP") Then Return True

        Return False
    End Function

End Module
