Option Strict Off
Option Explicit On

Imports System.IO
Imports DAO = Microsoft.Office.Interop.Access.Dao

Partial Module Module10

    ''' <summary>
    ''' Copies the data of every table of the data file sfile (without extension; sourceDbType
    ''' ACCDB or MDB) into the same tables of the fresh file dfile.accdb made from a template. Each
    ''' table is tried in turn with the copy routines of this module: one INSERT..SELECT, then row
    ''' by row, then row by row skipping bad rows, then through DAO, and last from the backup copy
    ''' backupFile taken before. Linked and optional internal tables are skipped; a table the
    ''' source does not have stays empty. The steps go to the copy log (OPERATION\ERROR), which is
    ''' removed again when nothing went wrong. False, with JK_LastCopyDbError set, as soon as one
    ''' table cannot be copied; dfile is then left for the caller to set aside.
    ''' </summary>
    Public Function JK_Copymaster(ByVal sfile As String, ByVal dfile As String, ByVal destDb As DAO.Database, ByVal Allowprog As Boolean,
                                  ByVal progressTitle As String, ByVal sourceDbType As String, Optional ByVal backupFile As String = "",
                                  Optional ByVal enforceBusinessTextValidation As Boolean = False, Optional ByVal sourcePassword As String = "") As Boolean
        Dim copyLog As New List(Of String)
        Dim dbName As String = Path.GetFileName(sfile)
        Dim runStamp As String = JK_GetCopyRunStamp()
        Dim sourcePath As String = JK_GetBulkSourcePath(sfile, sourceDbType)
        Dim destinationPath As String = dfile & ".accdb"
        Dim ownDestDb As Boolean = destDb Is Nothing
        Dim sourceConnection As New ADODB.Connection
        Dim destinationConnection As New ADODB.Connection
        JK_LastCopyDbError = String.Empty

        Try
            If String.IsNullOrEmpty(sourcePassword) Then sourcePassword = JK_GetRuntimeAccdbPassword(sourcePath, JK_GetBulkSourcePassword(sourceDbType))
            Dim destinationPassword As String = JK_GetRuntimeAccdbPassword(destinationPath, D_pwd)
            If ownDestDb Then destDb = TryOpenAccdb(destinationPath, destinationPassword)
            sourceConnection.Open(JK_BuildAccdbConnectionString(sourcePath, sourcePassword, ""))
            destinationConnection.Open(JK_BuildAccdbConnectionString(destinationPath, destinationPassword, ""))
            copyLog.Add("COPY DATA [" & sourcePath & "] TO [" & destinationPath & "] " & runStamp)

            Dim tableNames As New List(Of String)
            Dim linked As New List(Of String)
            For Each tdf As DAO.TableDef In destDb.TableDefs
                If Not String.IsNullOrEmpty(tdf.Connect) Then linked.Add(tdf.Name)
                tableNames.Add(tdf.Name)
            Next

            Dim done As Integer = 0
            If Allowprog Then JK_Modprogress.JK_ShowProgressbar(progressTitle, "Copying data...", Nothing, tableNames.Count, 0, "", False)
            For Each tableName As String In tableNames
                done += 1
                If Allowprog Then JK_ReSetProgressbar(progressTitle, "Copying " & tableName & "...", tableNames.Count, done, "Wait for a while.", -1)
                If linked.Contains(tableName) Then
                    copyLog.Add("SKIPPED TABLE [" & tableName & "] : LINKED TABLE")
                    Continue For
                End If
                If JK_IsOptionalInternalCopyTable(tableName) Then
                    copyLog.Add("SKIPPED TABLE [" & tableName & "] : OPTIONAL ACCESS/SYSTEM/TEMP TABLE")
                    Continue For
                End If
                If Not JK_SourceCopyTableExists(tableName, sourceConnection) Then
                    copyLog.Add("SKIPPED TABLE [" & tableName & "] : not in the source database")
                    Continue For
                End If

                Dim tableDef As DAO.TableDef = destDb.TableDefs(tableName)
                Dim validationFields As List(Of String) = JK_GetCopyValidationFields(tableDef)
                Dim copiedRows As Integer = 0, sourceRows As Integer = 0, skippedRows As Integer = 0
                Dim failureMessage As String = String.Empty
                Dim allowRowFallback As Boolean = True
                Dim snapshotSaved As Boolean = False

                Dim copied As Boolean = JK_CopyTableWithBulkAdo(sfile, tableName, sourceDbType, sourcePassword, sourceConnection, destinationConnection,
                                                                tableDef, validationFields, copyLog, copiedRows, sourceRows, failureMessage, allowRowFallback,
                                                                enforceBusinessTextValidation)
                If Not copied AndAlso allowRowFallback Then
                    copied = JK_CopyTableWithColumnAdo(sfile, tableName, sourceDbType, sourcePassword, sourceConnection, destinationConnection,
                                                       tableDef, validationFields, runStamp, dbName, snapshotSaved, copiedRows, sourceRows, failureMessage)
                    If Not copied Then
                        copied = JK_CopyTableWithRowsSkippingBadRows(sfile, tableName, sourceDbType, sourcePassword, sourceConnection, destinationConnection,
                                                                     tableDef, validationFields, runStamp, dbName, copiedRows, sourceRows, skippedRows, failureMessage)
                    End If
                    If Not copied Then
                        copiedRows = 0 : skippedRows = 0
                        copied = JK_CopyTableWithDao(sfile, dfile, tableName, sourceDbType, sourcePassword, copyLog, copiedRows, skippedRows, sourceRows)
                    End If
                    If Not copied Then copied = JK_RestoreCopyTableFromBackup(backupFile, dfile, tableName, sourceDbType, sourcePassword, copyLog)
                End If
                If Not copied Then
                    If String.IsNullOrWhiteSpace(failureMessage) Then failureMessage = JK_GetCopyTableFailureMessage(tableName)
                    Return JK_FailCopyMaster(dbName, copyLog, failureMessage)
                End If
                copyLog.Add("TABLE [" & tableName & "] copied " & copiedRows.ToString() & " of " & sourceRows.ToString() & " rows" &
                            If(skippedRows > 0, ", skipped " & skippedRows.ToString(), ""))
            Next

            If JK_CopyDbLogHasError(copyLog) Then JK_WriteCopyDbLog(dbName, copyLog) Else JK_DeleteCopyDbLog(dbName)
            Return True
        Catch ex As Exception
            Return JK_FailCopyMaster(dbName, copyLog, "Copy operation failed. " & ex.Message)
        Finally
            Try
                If sourceConnection.State <> 0 Then sourceConnection.Close()
            Catch
            End Try
            Try
                If destinationConnection.State <> 0 Then destinationConnection.Close()
            Catch
            End Try
            If ownDestDb Then SafeCloseDaoDb(destDb)
        End Try
    End Function

End Module
