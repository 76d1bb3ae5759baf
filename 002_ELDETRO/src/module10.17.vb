' Closes and releases the database handles held in shared fields so Access files can be probed,
' moved or replaced, and swaps a copied database into place. The close helpers ignore errors,
' fully release COM wrappers and set the caller's variable to Nothing.
' JK_ReleaseDatabaseFileHandles combines them over the global ADO and OleDb connections, static
' DAO fields found by reflection and the DAO engines. File moves go through JK_MoveFileWithRetry,
' which runs that release before each attempt, so any move also closes the shared connections.
' JK_ReplaceLiveDatabaseAfterCopy drives the replacement: close, swap or move, verify, then
' archive a converted .mdb.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports System.Runtime.InteropServices
Imports System.Data.OleDb
Imports System.IO
Imports System.Threading
Imports PMSWNET.pms
Imports DAO = Microsoft.Office.Interop.Access.Dao
Partial Module Module10
    ''' <summary>
    ''' Because the parameter is ByRef, the caller's field is cleared as well, so a later call with
    ''' the same field exits at the Nothing check.
    ''' </summary>
    Public Sub SafeCloseAdoRecordset(ByRef rs As ADODB.Recordset)
        If rs Is Nothing Then Exit Sub
        Try
            ' A failed Close is ignored so the COM wrapper is still released in Finally.
            If rs.State <> ADODB.ObjectStateEnum.adStateClosed Then rs.Close()
        Catch
        Finally
            Try
                ' FinalReleaseComObject drops every reference count on the runtime wrapper at
                ' once; the inner Try keeps a failed release from skipping the Nothing assignment.
                Marshal.FinalReleaseComObject(rs)
            Catch
            End Try
            rs = Nothing
        End Try
    End Sub
    Public Sub SafeCloseAdoConnection(ByRef con As ADODB.Connection)
        If con Is Nothing Then Exit Sub
        Try
            ' Same pattern as the recordset helper: close if open, then release the wrapper and
            ' clear the caller's variable even when Close throws.
            If con.State <> ADODB.ObjectStateEnum.adStateClosed Then con.Close()
        Catch
        Finally
            Try
                Marshal.FinalReleaseComObject(con)
            Catch
            End Try
            con = Nothing
        End Try
    End Sub
    Public Sub SafeCloseOleDbConnection(ByRef con As OleDbConnection)
        If con Is Nothing Then Exit Sub

        ' If Close throws, Dispose is skipped, but the variable is still cleared in Finally.
        Try
            If con.State <> ConnectionState.Closed Then con.Close()
            con.Dispose()
        Catch
        Finally
            con = Nothing
        End Try
    End Sub
    ''' <summary>
    ''' Finds static fields of targetType by reflection, closes any DAO recordset or database they
    ''' hold and sets them to Nothing, so handles stored in module fields are released without
    ''' listing them by name.
    ''' </summary>
    Private Sub CloseDaoFieldsFromType(ByVal targetType As Type)
        Dim flags As System.Reflection.BindingFlags =
            Reflection.BindingFlags.Static Or
            Reflection.BindingFlags.Public Or
            Reflection.BindingFlags.NonPublic
        For Each fld As Reflection.FieldInfo In targetType.GetFields(flags)
            ' Readonly fields are skipped because they cannot be set to Nothing afterwards.
            If fld.IsInitOnly Then Continue For
            If GetType(DAO.Recordset).IsAssignableFrom(fld.FieldType) Then
                Dim rs As DAO.Recordset = Nothing
                Try
                    ' If the value cannot be read, rs stays Nothing and is still passed on; the
                    ' field is cleared in either case.
                    rs = DirectCast(fld.GetValue(Nothing), DAO.Recordset)
                Catch
                End Try
                SafeCloseDaoRs(rs)
                Try
                    fld.SetValue(Nothing, Nothing)
                Catch
                End Try
            End If
        Next
        ' A second pass handles databases only after all recordsets are closed, so no recordset is
        ' left open on a database that has already been closed.
        For Each fld As Reflection.FieldInfo In targetType.GetFields(flags)
            If fld.IsInitOnly Then Continue For
            If GetType(DAO.Database).IsAssignableFrom(fld.FieldType) Then
                Dim db As DAO.Database = Nothing
                Try
                    db = DirectCast(fld.GetValue(Nothing), DAO.Database)
                Catch
                End Try
                SafeCloseDaoDb(db)
                Try
                    fld.SetValue(Nothing, Nothing)
                Catch
                End Try
            End If
        Next
    End Sub
    ''' <summary>
    ''' Sweeps the static DAO fields of pms and of this module.
    ''' </summary>
    Public Sub CloseGlobalDaoHandles()
        CloseDaoFieldsFromType(GetType(pms))
        CloseDaoFieldsFromType(GetType(Module10))
    End Sub
    ''' <summary>
    ''' Releases the engine's COM wrapper and always clears the caller's field, even when the
    ''' release throws.
    ''' </summary>
    Public Sub SafeResetDaoEngine(ByRef engine As DAO.DBEngine)
        Try
            If engine IsNot Nothing Then Marshal.FinalReleaseComObject(engine)
        Catch
        Finally
            engine = Nothing
        End Try
    End Sub
    Public Sub ResetDefaultDaoEngine()
        SafeResetDaoEngine(DAODBEngine_definst)
    End Sub
    Public Sub ResetAccessDaoEngine()
        ' Clears that field through the same ByRef release as the default engine.
        SafeResetDaoEngine(pms.AccessApplication_definst)
    End Sub
    ''' <summary>
    ''' The workspace is released as soon as OpenDatabase returns or throws; the returned Database
    ''' belongs to the caller, who must close it.
    ''' </summary>
    Public Function OpenDatabaseWithDefaultWorkspace(ByVal dbPath As String, ByVal exclusive As Boolean, ByVal readOnlyFlag As Boolean, ByVal connect As String) As DAO.Database
        Dim ws As DAO.Workspace = TryGetDefaultWorkspace()
        If ws Is Nothing Then
            Throw New IOException("DAO workspace is unavailable.")
        End If
        Try
            Return ws.OpenDatabase(dbPath, exclusive, readOnlyFlag, connect)
        Finally
            Try
                Marshal.FinalReleaseComObject(ws)
            Catch
            End Try
        End Try
    End Function
    ''' <summary>
    ''' Each call throws away the current engine in DAODBEngine_definst and creates a new one, then
    ''' returns its first workspace. If anything fails, the engine is released and the sequence is
    ''' tried once more; after two failures it returns Nothing. The caller owns the returned
    ''' workspace and must release it.
    ''' </summary>
    Private Function TryGetDefaultWorkspace() As DAO.Workspace
        Dim attempts As Integer
        Dim ws As DAO.Workspace
        For attempts = 1 To 2
            Try
                If DAODBEngine_definst IsNot Nothing Then SafeResetDaoEngine(DAODBEngine_definst)
                DAODBEngine_definst = New DAO.DBEngine()
                Dim workspaces As DAO.Workspaces = DAODBEngine_definst.Workspaces
                If workspaces Is Nothing OrElse workspaces.Count = 0 Then
                    Throw New InvalidOperationException("DAO default workspace is not available.")
                End If
                ws = workspaces(0)
                Try
                    ' Only the collection wrapper is released here; ws stays valid for the caller.
                    Marshal.FinalReleaseComObject(workspaces)
                Catch
                End Try
                Return ws
            Catch
                ' Clears the broken engine so the second attempt, or the next caller, starts from
                ' a fresh DBEngine.
                SafeResetDaoEngine(DAODBEngine_definst)
                DAODBEngine_definst = Nothing
                If attempts = 2 Then
                    Return Nothing
                End If
            End Try
        Next
        Return Nothing
    End Function
    ''' <summary>
    ''' Closes every database in the default workspace whose full path matches dbPath, ignoring
    ''' case.
    ''' </summary>
    Private Sub CloseSameProcessDb(ByVal dbPath As String)
        Dim targetPath As String = String.Empty
        Try
            ' GetFullPath makes relative and absolute spellings compare equal; if it throws on an
            ' invalid path, the raw string is compared instead.
            targetPath = IO.Path.GetFullPath(dbPath)
        Catch
            targetPath = dbPath
        End Try
        Dim ws As DAO.Workspace = TryGetDefaultWorkspace()
        If ws Is Nothing Then Exit Sub
        Dim count As Integer
        Try
            count = ws.Databases.Count
        Catch
            ' If the Databases collection cannot be read, the engine is reset rather than left in
            ' a half-working state.
            ResetDefaultDaoEngine()
            Exit Sub
        End Try
        Try
            ' Walks from the last index down because closing a database removes it from the
            ' Databases collection, which would shift the later entries under a forward loop.
            For i As Integer = count - 1 To 0 Step -1
                Dim db As DAO.Database = Nothing
                Try
                    ' An entry that cannot be fetched is skipped so the other databases are still
                    ' checked.
                    db = ws.Databases(i)
                Catch
                    Continue For
                End Try
                Try
                    Dim openedPath As String = db.Name
                    Try
                        openedPath = IO.Path.GetFullPath(openedPath)
                    Catch
                    End Try
                    If String.Equals(openedPath, targetPath, System.StringComparison.OrdinalIgnoreCase) Then
                        SafeCloseDaoDb(db)
                    End If
                Catch
                End Try
            Next
        Finally
            Try
                Marshal.FinalReleaseComObject(ws)
            Catch
            End Try
        End Try
    End Sub
    ''' <summary>
    ''' Releases every handle this process may hold on the given files: reflected DAO fields, global
    ''' ADO and OleDb connections, the global recordset, the M_Con array, the pmsessgb connection,
    ''' DAO databases open on each path, both DAO engines and the OleDb pool. Blank or whitespace
    ''' paths are ignored.
    ''' </summary>
    Public Sub JK_ReleaseDatabaseFileHandles(ByVal ParamArray dbPaths() As String)
        CloseGlobalDaoHandles()
        SafeCloseAdoConnection(G_Con)
        SafeCloseAdoConnection(G_Con2)
        SafeCloseOleDbConnection(G_con1)
        SafeCloseOleDbConnection(G_Con5_TaxDB)
        SafeCloseOleDbConnection(scon)
        SafeCloseAdoRecordset(G_PRSD)

        If M_Con IsNot Nothing Then
            For i As Integer = 0 To M_Con.Length - 1
                SafeCloseAdoConnection(M_Con(i))
            Next
            ' The array itself is dropped after each element is closed, so later code sees no pool
            ' of connections.
            M_Con = Nothing
        End If

        If pmsessgb IsNot Nothing Then
            pmsessgb.DisposeOleCon()
        End If

        For Each dbPath As String In dbPaths
            If String.IsNullOrWhiteSpace(dbPath) Then Continue For
            CloseSameProcessDb(dbPath)
        Next

        ' The engines are reset only after their databases and recordsets are closed above.
        ResetDefaultDaoEngine()
        ResetAccessDaoEngine()

        Try
            ' Pooled OleDb connections keep the file open after Close; releasing the pool lets
            ' those be freed.
            OleDbConnection.ReleaseObjectPool()
        Catch
        End Try

        ' Collect, wait for finalizers, then collect again, so wrappers freed by finalizers are
        ' reclaimed before the file is touched.
        System.GC.Collect()
        System.GC.WaitForPendingFinalizers()
        System.GC.Collect()
    End Sub
    ''' <summary>
    ''' Returns True only if the file can be opened exclusively and read-write with a fresh DAO
    ''' engine, which means no other process or connection holds it. On failure, failure receives
    ''' the path and the last error message.
    ''' </summary>
    Public Function JK_ProbeAccdbExclusiveAccess(ByVal dbPath As String, ByVal password As String, ByRef failure As String, Optional ByVal retries As Integer = 3, Optional ByVal delayMs As Integer = 300) As Boolean
        failure = String.Empty
        Try
            OleDbConnection.ReleaseObjectPool()
        Catch
        End Try

        Dim lastMessage As String = String.Empty
        ' Math.Max guarantees at least one attempt. With the defaults (3 tries, 300 ms), a file
        ' that stays locked costs three opens and two 300 ms sleeps before returning False.
        For i As Integer = 1 To Math.Max(1, retries)
            Dim engine As DAO.DBEngine = Nothing
            Dim ws As DAO.Workspace = Nothing
            Dim db As DAO.Database = Nothing

            Try
                engine = New DAO.DBEngine()
                ws = engine.Workspaces(0)
                db = ws.OpenDatabase(dbPath, True, False,
                    If(String.IsNullOrEmpty(password), String.Empty, ";pwd=" & password))
                ' Returning from inside Try still runs Finally, so the probe database and its
                ' engine are closed before True reaches the caller.
                Return True
            Catch ex As Exception
                lastMessage = ex.Message
            Finally
                SafeCloseDaoDb(db)
                Try
                    If ws IsNot Nothing Then Marshal.FinalReleaseComObject(ws)
                Catch
                End Try
                Try
                    If engine IsNot Nothing Then Marshal.FinalReleaseComObject(engine)
                Catch
                End Try
                ws = Nothing
                engine = Nothing
            End Try

            ' Sleeps only between attempts, never after the last one.
            If i < retries Then
                Thread.Sleep(delayMs)
            End If
        Next

        failure = "Database is still open by PMS or another user: " & dbPath & ". " & lastMessage
        Return False
    End Function
    Private Sub TryDeleteIfStale(ByVal lockFile As String)
        If Not File.Exists(lockFile) Then Exit Sub
    End Sub
    ''' <summary>
    ''' Scans WArea for files matching lockPattern. A .laccdb file is never deleted; instead it is
    ''' polled every 100 ms for up to 2 seconds to see whether the engine removes it. Any other
    ''' match is deleted. One exception ends the whole scan silently.
    ''' </summary>
    Private Sub TryDeleteLockFiles(ByVal lockPattern As String)
        Try
            For Each lockFile As String In Directory.GetFiles(WArea, lockPattern)
                If String.Equals(Path.GetExtension(lockFile), ".laccdb", StringComparison.OrdinalIgnoreCase) Then
                    Dim waitUntil As Date = Date.Now.AddSeconds(2)
                    While File.Exists(lockFile) AndAlso Date.Now < waitUntil
                        Thread.Sleep(100)
                    End While
                ElseIf File.Exists(lockFile) Then
                    File.Delete(lockFile)
                End If
            Next
        Catch
        End Try
    End Sub
    ''' <summary>
    ''' Builds baseFilePath + timestamp + extension, where the timestamp joins year, month, day,
    ''' hour, minute and second with no padding or separators. If that name exists, _1, _2 and so on
    ''' are appended until an unused name is found.
    ''' </summary>
    Private Function JK_GetUniqueBackupPath(ByVal baseFilePath As String, ByVal extension As String) As String
        Dim datestr As String =
            (Year(Today).ToString.Trim() &
             Month(Today).ToString.Trim() &
             DateAndTime.Day(Today).ToString.Trim() &
             Hour(TimeOfDay).ToString.Trim() &
             Minute(TimeOfDay).ToString.Trim() &
             Second(TimeOfDay).ToString.Trim())

        Dim candidate As String = baseFilePath & datestr & extension
        Dim idx As Integer = 1
        While File.Exists(candidate)
            candidate = baseFilePath & datestr & "_" & idx.ToString() & extension
            idx += 1
        End While

        Return candidate
    End Function
    ''' <summary>
    ''' Makes sure a live database exists after a swap. In order: an existing live file counts as
    ''' success; otherwise the copied file is moved into place; otherwise the backup is copied back,
    ''' keeping the backup. Any exception, or none of the three files existing, gives False.
    ''' </summary>
    Private Function JK_EnsureLiveDatabaseAfterSwap(ByVal liveDbPath As String, ByVal copiedDbPath As String, ByVal backupDbPath As String) As Boolean
        Try
            If File.Exists(liveDbPath) Then Return True

            If File.Exists(copiedDbPath) Then
                File.Move(copiedDbPath, liveDbPath)
                Return File.Exists(liveDbPath)
            End If

            If File.Exists(backupDbPath) Then
                File.Copy(backupDbPath, liveDbPath, True)
                Return File.Exists(liveDbPath)
            End If
        Catch
        End Try

        Return False
    End Function
    ''' <summary>
    ''' Moves the live file to the backup path first, then moves the new file into the live path. If
    ''' the second move fails and the live path is empty, the backup is moved back, and the original
    ''' exception is rethrown either way.
    ''' </summary>
    Private Sub JK_SwapDatabaseWithBackup(ByVal newDbPath As String, ByVal liveDbPath As String, ByVal backupDbPath As String, Optional ByVal retries As Integer = 10, Optional ByVal delayMs As Integer = 300)
        If Not File.Exists(liveDbPath) Then
            Throw New IOException("Live database not found for swap: " & liveDbPath)
        End If
        If Not File.Exists(newDbPath) Then
            Throw New IOException("Copied database not found for swap: " & newDbPath)
        End If

        JK_MoveFileWithRetry(liveDbPath, backupDbPath, retries, delayMs)

        Try
            JK_MoveFileWithRetry(newDbPath, liveDbPath, retries, delayMs)
        Catch
            Try
                If Not File.Exists(liveDbPath) AndAlso File.Exists(backupDbPath) Then
                    JK_MoveFileWithRetry(backupDbPath, liveDbPath, retries, delayMs)
                End If
            Catch
            End Try
            ' A bare Throw rethrows the move failure with its stack trace, not any error from the
            ' restore attempt.
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Produces baseFilePath + "R" + day, month, hour, minute and second + ".dat". Collision names
    ''' rebuild the timestamp on each pass, so a suffixed name may carry a later stamp than the
    ''' first candidate.
    ''' </summary>
    Private Function JK_GetUniqueMdbArchivePath(ByVal baseFilePath As String) As String
        Dim datestr As String = "R" + (DateAndTime.Day(Today).ToString.Trim() + Month(Today).ToString.Trim() + Hour(TimeOfDay).ToString.Trim() + Minute(TimeOfDay).ToString.Trim() + Second(TimeOfDay).ToString.Trim())
        Dim mdbbackupfile As String = baseFilePath + datestr + ".dat"
        Dim idx As Integer = 1
        While File.Exists(mdbbackupfile)
            mdbbackupfile = baseFilePath + "R" + DateAndTime.Day(Today).ToString.Trim() + Month(Today).ToString.Trim() + Hour(TimeOfDay).ToString.Trim() + Minute(TimeOfDay).ToString.Trim() + Second(TimeOfDay).ToString.Trim() + "_" + idx.ToString + ".dat"
            idx += 1
        End While
        Return mdbbackupfile
    End Function
    ''' <summary>
    ''' Archives baseFilePath.mdb to a unique .dat name once the converted .accdb exists. A missing
    ''' .mdb counts as success because there is nothing to archive. Failures are logged and returned
    ''' as False, not thrown.
    ''' </summary>
    Private Function JK_ArchiveSourceMdbAfterSuccessfulConversion(ByVal baseFilePath As String, Optional ByVal retries As Integer = 10, Optional ByVal delayMs As Integer = 1000) As Boolean
        Dim mdbFilePath As String = baseFilePath + ".mdb"
        Dim accdbFilePath As String = baseFilePath + ".accdb"

        Try
            If Not File.Exists(mdbFilePath) Then Return True
            If Not File.Exists(accdbFilePath) Then
                GlobalErrorHandler.LogMessage("MDB archive skipped because converted ACCDB was not found: " + accdbFilePath, "JK_ArchiveSourceMdbAfterSuccessfulConversion", "company.vb")
                Return False
            End If

            CloseSameProcessDb(mdbFilePath)
            ' Both files are released so neither the source nor the converted database keeps the
            ' .mdb locked during the move.
            JK_ReleaseDatabaseFileHandles(mdbFilePath, accdbFilePath)

            Dim mdbbackupfile As String = JK_GetUniqueMdbArchivePath(baseFilePath)
            JK_MoveFileWithRetry(mdbFilePath, mdbbackupfile, retries, delayMs)
            GlobalErrorHandler.LogMessage("Source MDB archived after successful conversion: " + mdbFilePath + " -> " + mdbbackupfile, "JK_ArchiveSourceMdbAfterSuccessfulConversion", "company.vb")
            Return True
        Catch ex As Exception
            GlobalErrorHandler.LogMessage("MDB archive failed after successful conversion: " + mdbFilePath + ". " + ex.Message, "JK_ArchiveSourceMdbAfterSuccessfulConversion", "company.vb")
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Puts copiedDbPath in place as baseFilePath.accdb. If an .accdb already existed, or the
    ''' source was one, it goes through the backup swap; otherwise, for a source that was only an
    ''' .mdb, the copy is moved straight into place and no backup is made.
    ''' </summary>
    Private Sub JK_ReplaceLiveDatabaseAfterCopy(ByVal copiedDbPath As String, ByVal baseFilePath As String, ByVal sourceWasAccdb As Boolean, ByVal backupDbPath As String, Optional ByVal retries As Integer = 10, Optional ByVal delayMs As Integer = 1000)
        Dim accFilePath As String = baseFilePath + ".accdb"

        If Not File.Exists(copiedDbPath) Then
            Throw New IOException("Copied database not found for swap: " & copiedDbPath)
        End If

        ' In-process DAO databases on the live .accdb, the .mdb and the copy are closed before any
        ' file is renamed.
        CloseSameProcessDb(accFilePath)
        CloseSameProcessDb(baseFilePath + ".mdb")
        CloseSameProcessDb(copiedDbPath)

        If sourceWasAccdb OrElse File.Exists(accFilePath) Then
            If Not File.Exists(accFilePath) Then
                Throw New IOException("Source database not found for backup rename: " & accFilePath)
            End If
            JK_SwapDatabaseWithBackup(copiedDbPath, accFilePath, backupDbPath, retries, delayMs)
        Else
            JK_MoveFileWithRetry(copiedDbPath, accFilePath, retries, delayMs)
        End If

        ' The result is checked independently of whether the move calls threw, so a live file that
        ' is still missing after the swap is reported as an error.
        If Not JK_EnsureLiveDatabaseAfterSwap(accFilePath, copiedDbPath, backupDbPath) Then
            Throw New IOException("Failed to swap Copy Data database into place.")
        End If

        If Not sourceWasAccdb Then
            ' Only rename MDB after the copied ACCDB is already in place.
            JK_ArchiveSourceMdbAfterSuccessfulConversion(baseFilePath, retries, delayMs)
        End If
    End Sub
    ''' <summary>
    ''' Tries MoveFileEx with flag 1 (MOVEFILE_REPLACE_EXISTING, so an existing destination is
    ''' overwritten). Before each attempt, and again after each failure, all shared handles are
    ''' released. Waits grow linearly: with 6 tries and 250 ms, a file that never moves waits 250,
    ''' 500, up to 1500 ms, 5250 ms in all, then the last error is thrown.
    ''' </summary>
    Private Sub JK_MoveFileWithRetry(ByVal sourcePath As String, ByVal destPath As String, Optional ByVal retries As Integer = 6, Optional ByVal delayMs As Integer = 250)
        Dim lastException As Exception = Nothing
        For i As Integer = 1 To retries
            Try
                JK_ReleaseDatabaseFileHandles(sourcePath, destPath)
                If Not MoveFileEx(sourcePath, destPath, 1) Then
                    Dim errorCode As Integer = Marshal.GetLastWin32Error()
                    ' The Win32 error code is kept so the final exception says why the last
                    ' attempt failed.
                    lastException = New IOException("Move failed with Win32 error " & errorCode.ToString() & " for '" & sourcePath & "' -> '" & destPath & "'.")
                    JK_ReleaseDatabaseFileHandles(sourcePath, destPath)
                    Thread.Sleep(delayMs * i)
                    Continue For
                End If
                Exit Sub
            Catch ex As Exception
                lastException = ex
                JK_ReleaseDatabaseFileHandles(sourcePath, destPath)
                Thread.Sleep(delayMs * i)
            End Try
        Next
        Throw lastException
    End Sub

    ''' <summary>
    ''' Opens the database read-write, shared unless exclusive is set, after closing this process's
    ''' own handles on it. COM errors, which DAO raises for locks, and a missing workspace are
    ''' retried with a fixed delay. Any other exception propagates at once. After the last try, a
    ''' "Database is locked" IOException is thrown.
    ''' </summary>
    Public Function TryOpenAccdb(ByVal dbPath As String, ByVal password As String, Optional ByVal exclusive As Boolean = False, Optional ByVal retries As Integer = 4, Optional ByVal delayMs As Integer = 300) As DAO.Database
        ' DAO takes the password in the connect argument as ";pwd=…"; an empty string opens a
        ' database that has no password.
        Dim pwd As Object = If(String.IsNullOrEmpty(password), "", ";pwd=" & password)
        CloseSameProcessDb(dbPath)
        For i As Integer = 1 To retries
            Try
                Dim ws As DAO.Workspace = TryGetDefaultWorkspace()
                If ws Is Nothing Then
                    Throw New IOException("DAO workspace is unavailable.")
                End If
                Try
                    Return ws.OpenDatabase(dbPath, exclusive, False, pwd)
                Finally
                    Try
                        Marshal.FinalReleaseComObject(ws)
                    Catch
                    End Try
                End Try
            Catch ex As COMException
                Thread.Sleep(delayMs)
                TryDeleteIfStale(Path.ChangeExtension(dbPath, ".laccdb"))
            Catch ex As IOException When ex.Message.Contains("DAO workspace is unavailable.")
                Thread.Sleep(delayMs)
            End Try
        Next
        Throw New IOException($"Database is locked: {dbPath}")
    End Function

    ''' <summary>
    ''' Looking up a missing name in TableDefs raises an error. On Error Resume Next turns that into
    ''' Err.Number, so zero means the table exists.
    ''' </summary>
    Private Function DaoTableExists(ByVal db As DAO.Database, ByVal tableName As String) As Boolean
        On Error Resume Next
        Dim td = db.TableDefs(tableName)
        DaoTableExists = (Err.Number = 0)
        td = Nothing
        ' Clears Err so the lookup error is not left for the caller's own error checks.
        Call Err.Clear()
    End Function

End Module
