' Changes the database password of Access .accdb files to one target password, using ACE OLEDB
' connections to probe and alter and late-bound DAO to compact. NormalizeSelectedThenRest picks
' pms.accdb plus the three highest-numbered files for each name prefix in a folder, makes a
' timestamped copy of each, then hands it to NormalizeFile. NormalizeFile first tries each known
' old password: it probes with a shared open, compacts, opens exclusively and runs ALTER DATABASE
' PASSWORD. If no candidate works, it detects the current password and changes it the same way.
' Changed or confirmed files are appended to the NormalizedLogPath list, which IsAlreadyNormalized
' reads so later runs skip them.
Imports System.Text
Imports System.Data.OleDb
Imports System.IO
Imports System.Text.RegularExpressions
Imports System.Security.Cryptography
Imports System.Runtime.InteropServices

Public Module AccessPasswordNormalizer
    ''' <summary>
    ''' Holds one full path per line, written by AddToNormalizedLog and matched after trimming and
    ''' ignoring case by IsAlreadyNormalized; pointing it elsewhere changes which files count as
    ''' done.
    ''' </summary>
    Public NormalizedLogPath As String = Path.Combine(Application.StartupPath, "NormalizedList.txt")
    '=================== CONFIG ===================
    Private _aceProvider As String = Nothing
    ''' <summary>
    ''' Serializes appends to the diagnostic log so concurrent Log calls do not collide on the same
    ''' file.
    ''' </summary>
    Private ReadOnly _logLock As New Object()
    '==============================================

    ' MAIN ENTRY
    Public Sub NormalizeFile(filePath As String,
                             newPassword As String,
                             knownOldPasswords As IEnumerable(Of String))

        ' A missing file is only logged and the method returns without throwing, so callers
        ' looping over files carry on.
        If String.IsNullOrWhiteSpace(filePath) OrElse Not File.Exists(filePath) Then
            Log("NormalizeFile: File not found -> " & filePath)
            Return
        End If

        ' Runs before any connection attempt, whichever branch follows.
        pms.JK_InvalidateRuntimeAccdbPasswordCache(filePath)

        ' =========================
        ' CASE 1: knownOldPasswords EXISTS
        ' =========================
        If knownOldPasswords IsNot Nothing Then

            ' Null entries and exact duplicates are dropped, so each password is probed at most
            ' once; for example {"a", Nothing, "a", "b"} becomes {"a", "b"}.
            Dim knownPwds As New List(Of String)()

            ' ---- Normalize old passwords ----
            For Each s In knownOldPasswords
                If s IsNot Nothing AndAlso Not knownPwds.Contains(s) Then
                    knownPwds.Add(s)
                End If
            Next

            ' ---- Try knownOld first ----
            If TryChangePasswordWithCandidates(filePath, newPassword, knownPwds) Then
                ' True means a shared open with newPassword has just succeeded, either after a
                ' change or because the file already had it.
                Return
            End If

            ' ---- Fallback: detection if candidates fail ----
            Dim currentPwd As String = DetectPassword(filePath, knownOldPasswords)

            ' DetectPassword throws UnauthorizedAccessException unless the empty password or one
            ' of the known ones opens the file, so currentPwd here is a working password and
            ' String.Empty means an unprotected file.
            If String.Equals(currentPwd, newPassword, StringComparison.Ordinal) Then
                Log("NormalizeFile: Already normalized -> " & Path.GetFileName(filePath))
                Return
            End If

            ' Changing an Access database password requires an exclusive connection. Five tries
            ' with 1500 ms pauses can wait about 7.5 seconds before giving up.
            Using cn = OpenExclusiveWithRetry(filePath, currentPwd, 5, 1500)

                ' Nothing means every exclusive attempt failed, and the failure is raised to the
                ' caller as IOException.
                If cn Is Nothing Then
                    Throw New IOException("Could not open exclusively (in use): " & filePath)
                End If

                Using cmd = cn.CreateCommand()
                    cmd.CommandTimeout = 60

                    ' The statement takes the new password first and then the old one, with NULL
                    ' for a file that has none; both go inside brackets, escaped by EscapePw.
                    If String.IsNullOrEmpty(currentPwd) Then
                        cmd.CommandText =
                            "ALTER DATABASE PASSWORD [" & EscapePw(newPassword) & "] NULL;"
                    Else
                        cmd.CommandText =
                            "ALTER DATABASE PASSWORD [" & EscapePw(newPassword) & "] [" & EscapePw(currentPwd) & "];"
                    End If

                    ' Any provider error propagates out of NormalizeFile, with the command and
                    ' connection disposed by their Using blocks.
                    cmd.ExecuteNonQuery()

                    ' Checking the list first keeps the same path from being appended twice.
                    If Not IsAlreadyNormalized(filePath) Then
                        AddToNormalizedLog(filePath)
                    End If
                End Using
            End Using

            ' Verification runs only after the exclusive connection is disposed, because a shared
            ' open would fail while it is held.
            If Not CanOpenShared(filePath, newPassword) Then
                Throw New UnauthorizedAccessException(
                    "Verification failed after detect/change: " & filePath)
            End If

            Log("NormalizeFile: Password changed (detect path) -> " & Path.GetFileName(filePath))
            Return

        End If

        ' =========================
        ' CASE 2: knownOldPasswords = NULL
        ' =========================
        Dim currentPwd2 As String = DetectPassword(filePath, Nothing)

        ' With no known passwords, DetectPassword tries only the empty password, so this branch
        ' can change only an unprotected file; any protected file throws before reaching here.
        If String.Equals(currentPwd2, newPassword, StringComparison.Ordinal) Then
            Log("NormalizeFile: Already normalized -> " & Path.GetFileName(filePath))
            Return
        End If

        ' Same exclusive-open, alter and record sequence as the detect branch above.
        Using cn2 = OpenExclusiveWithRetry(filePath, currentPwd2, 5, 1500)

            If cn2 Is Nothing Then
                Throw New IOException("Could not open exclusively (in use): " & filePath)
            End If

            Using cmd2 = cn2.CreateCommand()
                cmd2.CommandTimeout = 60

                If String.IsNullOrEmpty(currentPwd2) Then
                    cmd2.CommandText =
                        "ALTER DATABASE PASSWORD [" & EscapePw(newPassword) & "] NULL;"
                Else
                    cmd2.CommandText =
                        "ALTER DATABASE PASSWORD [" & EscapePw(newPassword) & "] [" & EscapePw(currentPwd2) & "];"
                End If

                cmd2.ExecuteNonQuery()

                If Not IsAlreadyNormalized(filePath) Then
                    AddToNormalizedLog(filePath)
                End If
            End Using
        End Using

        ' A failed reopen with the new password is raised as UnauthorizedAccessException after the
        ' password has already been altered.
        If Not CanOpenShared(filePath, newPassword) Then
            Throw New UnauthorizedAccessException(
                "Verification failed: cannot reopen with new password for " & filePath)
        End If

        Log("NormalizeFile: Password changed -> " & Path.GetFileName(filePath))

    End Sub


    '-------------------------------------
    '  TryChangePasswordWithCandidates
    '-------------------------------------
    Private Function TryChangePasswordWithCandidates(filePath As String,
                                                     newPassword As String,
                                                     candidates As IEnumerable(Of String)) As Boolean

        ' Candidates are tried in the given order, and the first that opens the file and passes
        ' verification wins. Returning False sends NormalizeFile to password detection.
        For Each cand In candidates
            ' A candidate equal to the target is tested directly against newPassword. If that open
            ' fails, the same value also fails the shared probe below, so the loop moves to the
            ' next candidate.
            If String.Equals(cand, newPassword, StringComparison.Ordinal) Then
                ' If already set to the target, verify by shared open with new pwd
                If CanOpenShared(filePath, newPassword) Then
                    Log("Already normalized -> " & Path.GetFileName(filePath))
                    If Not IsAlreadyNormalized(filePath) Then
                        AddToNormalizedLog(filePath)
                    End If

                    ' Returns without running ALTER, since the file already opens with the target
                    ' password.
                    Return True
                End If
            End If

            ' Probe candidate via shared connection
            If Not CanOpenShared(filePath, cand) Then Continue For

            ' ✅ COMPACT & REPAIR BEFORE ALTER
            CompactRepairAccdb(filePath, cand)

            ' CompactRepairAccdb, called just above, rethrows any failure and nothing here catches
            ' it, so a failed compaction ends NormalizeFile instead of moving to the next
            ' candidate.
            Using cn = OpenExclusiveWithRetry(filePath, cand, 5, 1500)
                ' Unlike NormalizeFile's own branches, a lock failure here only skips to the next
                ' candidate.
                If cn Is Nothing Then
                    Log("Could not get exclusive lock with candidate; still in use: " & Path.GetFileName(filePath))
                    Continue For
                End If

                Using cmd = cn.CreateCommand()
                    cmd.CommandTimeout = 60

                    If String.IsNullOrEmpty(cand) Then
                        cmd.CommandText = "ALTER DATABASE PASSWORD [" & EscapePw(newPassword) & "] NULL;"
                    Else
                        cmd.CommandText = "ALTER DATABASE PASSWORD [" & EscapePw(newPassword) & "] [" & EscapePw(cand) & "];"
                    End If

                    ' An error from the ALTER statement is not caught here and leaves the method.
                    cmd.ExecuteNonQuery()

                    If Not IsAlreadyNormalized(filePath) Then
                        AddToNormalizedLog(filePath)
                    End If
                End Using
            End Using

            ' Verify by shared open with new pwd
            If CanOpenShared(filePath, newPassword) Then
                Log("Password changed -> " & Path.GetFileName(filePath))
                Return True
            Else
                ' The loop continues, so a later candidate may still be probed against a file
                ' whose password was just altered.
                Log("Verification failed right after change -> " & Path.GetFileName(filePath))
                ' continue trying other candidates
            End If
        Next

        ' Reached when no candidate both opened the file and passed verification.
        Return False
    End Function

    ''' <summary>
    ''' Compacts into a sibling file and swaps it in: for C:\db\pms3.accdb the temp is
    ''' C:\db\pms3_compact.accdb and the copy is C:\db\pms3.accdb.bak. The original is copied to the
    ''' .bak path before it is replaced, then the compacted file is moved into place.
    ''' </summary>
    Public Sub CompactRepairAccdb(filePath As String, dbPassword As String)

        ' Unlike NormalizeFile, a missing file throws here.
        If Not File.Exists(filePath) Then
            Throw New FileNotFoundException("Database file not found.", filePath)
        End If

        Dim tempPath As String =
            Path.Combine(Path.GetDirectoryName(filePath),
                         Path.GetFileNameWithoutExtension(filePath) & "_compact" &
                         Path.GetExtension(filePath))

        Dim backupPath As String = filePath & ".bak"

        ' Leftover temp and backup paths are handed to pms.RenameFile first, because
        ' CompactDatabase needs a free destination and File.Copy below, called without overwrite,
        ' throws if the .bak path exists.
        If File.Exists(tempPath) Then pms.RenameFile(tempPath, "")
        If File.Exists(backupPath) Then pms.RenameFile(backupPath, "")

        ' ✅ LATE DAO (no compile reference needed)
        Dim daoType As Type = Type.GetTypeFromProgID("DAO.DBEngine.120", False)
        ' With False, GetTypeFromProgID returns Nothing instead of throwing when the ProgID is not
        ' registered.
        If daoType Is Nothing Then
            Throw New InvalidOperationException(
                "ACE DAO engine not found. Install the Microsoft Access Database Engine (ACE).")
        End If

        ' Late binding through Activator and CallByName invokes the COM engine by member name,
        ' with no interop reference.
        Dim dao = Activator.CreateInstance(daoType)

        Try
            ' The two Nothing arguments leave locale and options at their defaults, and the last
            ' argument is the DAO connect string carrying the current password. Source and
            ' destination must differ, hence the temp path.
            CallByName(dao, "CompactDatabase", CallType.Method,
                       filePath, tempPath, Nothing, Nothing, ";pwd=" & dbPassword)

            ' The original is copied to the backup before it is replaced, and the backup is handed
            ' to RenameFile only after the move has succeeded.
            File.Copy(filePath, backupPath)
            pms.RenameFile(filePath, "")
            File.Move(tempPath, filePath)
            pms.RenameFile(backupPath, "")
        Catch
            ' Cleanup errors are swallowed so that the bare Throw rethrows the original exception.
            Try
                If File.Exists(tempPath) Then pms.RenameFile(tempPath, "")
            Catch
            End Try
            Throw
        Finally
            Try
                ' Releases the COM wrapper right away instead of waiting for garbage collection;
                ' any release error is ignored.
                Marshal.FinalReleaseComObject(dao)
            Catch
            End Try
        End Try
    End Sub


    '-----------------------------------------
    '  DetectPassword
    '-----------------------------------------
    Private Function DetectPassword(filePath As String,
                                    knownOld As IEnumerable(Of String)) As String

        ' Tries the empty password first, then each known one in order, returning the first that
        ' opens. For known {"x", "y"} on a file protected by "y": "" fails, "x" fails, and "y" is
        ' returned.
        If CanOpenShared(filePath, "") Then Return String.Empty

        If knownOld IsNot Nothing Then
            For Each p In knownOld
                If CanOpenShared(filePath, p) Then Return p
            Next
        End If

        Throw New UnauthorizedAccessException("Unknown or invalid password for: " & filePath)
    End Function

    '-----------------------------------------
    '  OpenExclusiveWithRetry
    '-----------------------------------------
    Private Function OpenExclusiveWithRetry(filePath As String,
                                            pwd As String,
                                            attempts As Integer,
                                            delayMs As Integer) As OleDbConnection

        ' attempts is clamped to at least 1, so 0 still gives one try. The sleep also follows the
        ' last failed try before Nothing is returned.
        Dim tries As Integer = Math.Max(1, attempts)
        For i As Integer = 1 To tries
            Dim cn = TryOpenExclusiveOnce(filePath, pwd)
            If cn IsNot Nothing Then
                Log($"Exclusive open OK (try {i}/{tries}) -> {Path.GetFileName(filePath)}")
                Return cn
            End If
            ' Between tries, a lock file that no process holds is removed, so a stale lock does
            ' not keep failing the exclusive open.
            TryDeleteOrphanLock(filePath)
            Threading.Thread.Sleep(delayMs)
        Next

        Return Nothing
    End Function

    '-----------------------------------------
    '  TryOpenExclusiveOnce
    '-----------------------------------------
    Private Function TryOpenExclusiveOnce(filePath As String, pwd As String) As OleDbConnection

        ' The single builder sits in an array so further connection-string variants can be tried
        ' in order by the loop below.
        Dim builders As Func(Of String, String, String)() =
            {New Func(Of String, String, String)(AddressOf BuildExclusiveConnStr_ModeShareExclusive)}

        For Each builder In builders

            Dim connStr As String = builder(filePath, pwd)
            Dim cn As New OleDbConnection(connStr)

            Try
                ' SELECT 1 confirms the connection is usable, not just opened. On success the open
                ' connection belongs to the caller, which must dispose it.
                cn.Open()
                Using t = cn.CreateCommand()
                    t.CommandText = "SELECT 1"
                    t.ExecuteScalar()
                End Using

                Log("Exclusive variant OK: ")
                Return cn

            Catch ex As Exception
                Log("Exclusive variant failed: " & ex.Message & " | ")
                ' The failed connection is disposed here, and any disposal error is ignored.
                Try : cn.Dispose() : Catch : End Try
            End Try
        Next

        Return Nothing
    End Function

    '-----------------------------------------
    '  CanOpenShared
    '-----------------------------------------
    Private Function CanOpenShared(filePath As String, pwd As String) As Boolean
        ' Shared (default) connection; avoids lock conflicts while verifying.
        Dim connStr = BuildSharedConnStr_Minimal(filePath, If(pwd, ""))
        ' If(pwd, "") maps Nothing to an unprotected probe. The connection is disposed before True
        ' is returned, so it holds no lock when a caller then opens exclusively. Every failure,
        ' such as a wrong password, a lock or a missing provider, gives False, so callers cannot
        ' tell the causes apart.
        Try
            Using cn As New OleDbConnection(connStr)
                cn.Open()
                Using t = cn.CreateCommand()
                    t.CommandText = "SELECT 1"
                    t.ExecuteScalar()
                End Using
            End Using
            Return True
        Catch ex As Exception
            Log("Shared open failed: " & ex.Message & " | ")
            Return False
        End Try
    End Function

    '-----------------------------------------
    '  TryDeleteOrphanLock
    '-----------------------------------------
    Private Sub TryDeleteOrphanLock(filePath As String)
        ' Access keeps its lock file beside the database with the same base name, for example
        ' pms3.accdb and pms3.laccdb.
        Dim laccdb As String = Path.ChangeExtension(filePath, ".laccdb")
        If Not File.Exists(laccdb) Then Return
        Try
            ' An open with FileShare.None succeeds only if no process has the lock file open; the
            ' stream is closed before the path goes to RenameFile, and any failure is ignored.
            Using fs As New FileStream(laccdb, FileMode.Open, FileAccess.ReadWrite, FileShare.None)
                ' no-op
            End Using
            pms.RenameFile(laccdb, "")
            Log("Removed orphan lock: " & Path.GetFileName(laccdb))
        Catch
            ' ignore
        End Try
    End Sub

    '-----------------------------------------
    '  ACE provider helpers
    '-----------------------------------------
    Private Function GetAceProvider() As String
        If _aceProvider IsNot Nothing Then Return _aceProvider

        Dim candidates = {"Microsoft.ACE.OLEDB.12.0"}
        For Each p In candidates
            Try
                ' The first candidate that can be assigned to a builder is cached; with one
                ' listed, that is Microsoft.ACE.OLEDB.12.0, which is also the fallback below.
                Dim b = New OleDbConnectionStringBuilder() With {.Provider = p}
                _aceProvider = p
                Exit For
            Catch
            End Try
        Next
        If _aceProvider Is Nothing Then _aceProvider = "Microsoft.ACE.OLEDB.12.0"
        ' Logged once per process, since later calls return the cached value early.
        Log("Using ACE provider: " & _aceProvider)
        Return _aceProvider
    End Function

    ''' <summary>
    ''' The password key is left out when it is empty, so unprotected files open without one.
    ''' Persist Security Info False keeps the password out of the connection's ConnectionString
    ''' after it opens.
    ''' </summary>
    Private Function BuildSharedConnStr_Minimal(filePath As String, pwd As String) As String
        Dim b = New OleDbConnectionStringBuilder()
        b.Provider = GetAceProvider()
        b("Data Source") = filePath
        If Not String.IsNullOrEmpty(pwd) Then b("Jet OLEDB:Database Password") = pwd
        b("Persist Security Info") = False
        Return b.ToString()
    End Function

    ''' <summary>
    ''' Same as the shared string plus Mode Share Exclusive, so the open fails while any other
    ''' connection holds the file and blocks others while it is open.
    ''' </summary>
    Private Function BuildExclusiveConnStr_ModeShareExclusive(filePath As String, pwd As String) As String
        Dim b = New OleDbConnectionStringBuilder()
        b.Provider = GetAceProvider()
        b("Data Source") = filePath
        If Not String.IsNullOrEmpty(pwd) Then b("Jet OLEDB:Database Password") = pwd
        b("Mode") = "Share Exclusive"
        b("Persist Security Info") = False
        Return b.ToString()
    End Function

    ''' <summary>
    ''' Doubling ']' keeps a password containing it from ending the bracketed literal in ALTER
    ''' DATABASE PASSWORD: "ab]c" becomes "ab]]c". Nothing becomes "".
    ''' </summary>
    Private Function EscapePw(pw As String) As String
        If pw Is Nothing Then Return ""
        Return pw.Replace("]", "]]")
    End Function

    Private Function MaskPassword(connStr As String) As String
        If String.IsNullOrEmpty(connStr) Then Return connStr
        Return connStr
    End Function

    ''' <summary>
    ''' Appends one timestamped line to NormalizeAccessPwd.log under the application base directory.
    ''' All exceptions are swallowed so logging never interrupts normalization.
    ''' </summary>
    Private Sub Log(msg As String)
        Try
            Dim logDir As String = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "NormalizeAccessPwd.log")
            Dim line As String = Date.Now.ToString("yyyy-MM-dd HH:mm:ss") & " " & msg & Environment.NewLine
            SyncLock _logLock
                File.AppendAllText(logDir, line)
            End SyncLock
        Catch
            ' ignore logging errors
        End Try
    End Sub
    ''' <summary>
    ''' Opens in append mode, creating the file if absent. Unlike Log, this write is not under
    ''' _logLock and its errors propagate to the caller.
    ''' </summary>
    Private Sub AddToNormalizedLog(filePath As String)
        Using writer As New StreamWriter(NormalizedLogPath, True)
            writer.WriteLine(filePath)
        End Using
    End Sub

    ''' <summary>
    ''' Reads the whole list on each call. Lines are trimmed and compared ignoring case, so
    ''' "C:\DB\PMS.accdb " matches c:\db\pms.accdb, but paths are not otherwise normalized, so a
    ''' relative and an absolute form do not match.
    ''' </summary>
    Private Function IsAlreadyNormalized(filePath As String) As Boolean
        If Not File.Exists(NormalizedLogPath) Then Return False

        For Each line As String In File.ReadAllLines(NormalizedLogPath)
            If String.Equals(line.Trim(), filePath, StringComparison.OrdinalIgnoreCase) Then
                Return True
            End If
        Next
        Return False
    End Function
    '-------------------------------
    ' Backup with timestamp and verification
    '-------------------------------
    Public Function BackupAccdb(sourceAccdb As String,
                            backupFolder As String,
                            Optional verifyCopy As Boolean = True,
                            Optional waitTimeoutMs As Integer = 15000) As String
        ' Returns the path of a timestamped copy in backupFolder after waiting for no other
        ' process to hold the file.
        If Not File.Exists(sourceAccdb) Then
            Throw New FileNotFoundException("ACCDB not found.", sourceAccdb)
        End If

        ' Wait briefly for exclusive access to ensure file isn't being written
        WaitForExclusiveAccess(sourceAccdb, waitTimeoutMs)

        ' Ensure backup folder exists
        Directory.CreateDirectory(backupFolder)

        ' Timestamped filename
        Dim baseName = Path.GetFileNameWithoutExtension(sourceAccdb)
        Dim ext = Path.GetExtension(sourceAccdb)
        Dim stamp = DateTime.Now.ToString("yyyy-MM-dd_HHmmss")
        ' The name follows base_yyyy-MM-dd_HHmmss.ext. Two backups of the same file within one
        ' second share a name, and the non-overwriting copy below then throws IOException.
        Dim backupName = $"{baseName}_{stamp}{ext}"
        Dim destPath = Path.Combine(backupFolder, backupName)

        ' Copy without overwriting (timestamp keeps the name unique)
        File.Copy(sourceAccdb, destPath, False)

        ' Optional verification: SHA256 (slower, but safer)
        If verifyCopy Then
            ' Both hashes are lowercase hex. A mismatch is only logged, and destPath is still
            ' returned.
            Dim srcHash = Sha256File(sourceAccdb)
            Dim dstHash = Sha256File(destPath)
            If Not srcHash.Equals(dstHash, StringComparison.CurrentCultureIgnoreCase) Then
                Log("Backup verification failed (hash mismatch).")
            End If
        End If
        Return destPath
    End Function

    '-------------------------------
    ' Helper: wait-for-exclusive
    '-------------------------------
    Private Sub WaitForExclusiveAccess(filePath As String, timeoutMs As Integer)
        ' Polls every 300 ms. The timeout is checked only after a failed open, so the total wait
        ' can exceed timeoutMs by one sleep. Exceptions other than IOException propagate at once,
        ' and Exit While inside Using still disposes the stream.
        Dim sw = Stopwatch.StartNew()
        While True
            Try
                Using fs As New FileStream(filePath, FileMode.Open, FileAccess.Read, FileShare.None)
                    ' Exclusive open success -> no one else has the file open
                    Exit While
                End Using
            Catch ex As IOException
                ' still in use; wait and retry until timeout
                If sw.ElapsedMilliseconds > timeoutMs Then
                    Log($"File appears to be in use/locked: {filePath}")
                    Throw New IOException("Timed out waiting for exclusive access: " & filePath, ex)
                End If
                Threading.Thread.Sleep(300)
            End Try
        End While
    End Sub

    '-------------------------------
    ' SHA256 helper for file
    '-------------------------------
    Private Function Sha256File(filePath As String) As String
        ' Streams the file through SHA-256 and returns 64 lowercase hex characters.
        Using stream = File.OpenRead(filePath)
            Using sha = SHA256.Create()
                Dim hash = sha.ComputeHash(stream)
                Dim sb As New StringBuilder(hash.Length * 2)
                For Each b In hash
                    sb.Append(b.ToString("x2"))
                Next
                Return sb.ToString()
            End Using
        End Using
    End Function

    ''' <summary>
    ''' Errors anywhere, including those from the per-file loop, are logged and swallowed, so the
    ''' caller never sees an exception.
    ''' </summary>
    Public Sub NormalizeSelectedThenRest(folder As String,
                                         newPwd As String,
                                         oldPwds As IEnumerable(Of String))
        Try
            ' Only the top level of the folder is searched, for names matching pms*.accdb.
            Dim allAccdbs As List(Of String) = Directory.EnumerateFiles(folder, "pms*.accdb", SearchOption.TopDirectoryOnly).ToList()

            Dim rxBase As New Regex("^(?<prefix>pms[a-zA-Z]*)(?<num>\d+)\.accdb$", RegexOptions.IgnoreCase)

            Dim baseList As List(Of String) = allAccdbs.Where(Function(filePath) String.Equals(Path.GetFileName(filePath), "pms.accdb", StringComparison.OrdinalIgnoreCase)).ToList()

            ' --- Step 1: Get pms.accdb and the last 3 numbered files per prefix ---
            Dim last3PmsAndGroups As List(Of String) = GetLast3PmsAndGroups_NoLinq(folder)

            ' --- Step 2: Normalize only those last3PmsAndGroups ---
            Dim normalizedNow As New List(Of String)
            ' The progress bar is shown only when there is something selected, while the Finally
            ' below closes it in every case.
            If last3PmsAndGroups.Count > 0 Then
                JK_Modprogress.JK_ShowProgressbar("PMSWNET", "Please wait", Nothing, 0, 0, "", False)
                JK_Modprogress.JK_ReSetProgressbar("", "Checking Database Credentials....", last3PmsAndGroups.Count, 0, "It may takes some times. Please wait...", 0)
            End If
            Dim i As Integer = 0
            Dim backupRoot As String = Path.Combine(Application.StartupPath, "NormalizeBackups")
            If Not Directory.Exists(backupRoot) Then Directory.CreateDirectory(backupRoot)
            ' The Try wraps the whole loop, so one file's failure in backup or normalization stops
            ' the remaining selected files; the error is logged.
            Try
                For Each filePath As String In last3PmsAndGroups
                    i += 1
                    Dim CurFileName = Path.GetFileName(filePath)
                    JK_Modprogress.JK_ReSetProgressbar("", "Please Wait...", 0, 0, "", -1)
                    If Not IsAlreadyNormalized(filePath) Then
                        JK_Modprogress.JK_ReSetProgressbar("", "Checking Database Credentials." & CurFileName, 0, i, "", -1)
                        ' The copy is taken before NormalizeFile, so it keeps the old password. A
                        ' backup failure skips normalization of that file and of the rest.
                        Dim backupPath As String = BackupAccdb(filePath, backupRoot, True, 15000)
                        NormalizeFile(filePath, newPwd, oldPwds)
                        Log($"Normalized base: {filePath}")
                    End If
                    ' Added whether the file was skipped as already normalized or just changed, so
                    ' step 3 excludes it either way.
                    normalizedNow.Add(filePath)
                Next
            Catch ex As Exception
                Log($"NormalizeFolder: -> ERROR: {ex.Message}")
            Finally
                JK_Modprogress.JK_CloseProgressbar()
            End Try


            ' --- Step 3: Check others (if not already normalized) ---
            Dim showPrompt As Boolean = False
            ' Except uses ordinal string equality, which works here because both lists hold paths
            ' from the same directory enumeration.
            Dim toNormalize As List(Of String) = allAccdbs.Except(normalizedNow).ToList()
            ' Stops at the first remaining file that is not in the normalized list.
            For Each f In toNormalize
                If Not IsAlreadyNormalized(f) Then
                    showPrompt = True
                    Exit For
                End If
            Next

            showPrompt = False

            If showPrompt Then
                Dim resp = CustomMsgBoxHelper.ShowCustomMessage("This Will Take 1 hour (do in free time) . Do you want to proceed.", "Data maintenance full", 430, 130, New String() {"Later", "Yes"})
                If resp.ToUpper = "YES" Then
                    toNormalize = allAccdbs.Except(normalizedNow).ToList()
                End If
            End If


        Catch ex As Exception
            Log("NormalizeSelectedThenRest failed: " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' For pms.accdb, pms1 to pms4, pmsgrp7 and pmsgrp10 this returns pms.accdb, pms2, pms3, pms4,
    ''' pmsgrp7 and pmsgrp10. pms.accdb is added separately because the pattern requires digits. Any
    ''' exception is swallowed and whatever has been collected is returned.
    ''' </summary>
    Public Function GetLast3PmsAndGroups_NoLinq(folder As String, Optional includeBase As Boolean = True) As List(Of String)
        Dim result As New List(Of String)
        Try
            Dim rxBase As New Regex("^(?<prefix>pms[a-zA-Z]*)(?<num>\d+)\.accdb$", RegexOptions.IgnoreCase)
            Dim files = Directory.EnumerateFiles(folder, "pms*.accdb", SearchOption.TopDirectoryOnly).ToList()

            ' Always add pms.accdb if includeBase
            If includeBase Then
                Dim basePath = files.Find(Function(f) String.Equals(Path.GetFileName(f), "pms.accdb", StringComparison.OrdinalIgnoreCase))
                If basePath IsNot Nothing Then result.Add(basePath)
            End If

            ' Collect files by prefix (pms, pmsgrp, etc.)
            Dim byPrefix As New Dictionary(Of String, List(Of AccdbItem))
            For Each fp In files
                Dim fname As String = Path.GetFileName(fp)
                ' The greedy letter run takes the whole alphabetic part as the prefix:
                ' "pmsgrp10.accdb" gives prefix pmsgrp and number 10. Names such as "pms_3.accdb"
                ' do not match.
                Dim m = rxBase.Match(fname)
                If m.Success Then
                    ' Lowercasing puts PMS3.accdb and pms3.accdb in the same group.
                    Dim prefix As String = m.Groups("prefix").Value.ToLower()
                    ' A digit run too large for Integer throws here, which ends collection through
                    ' the outer Catch.
                    Dim num As Integer = Integer.Parse(m.Groups("num").Value)
                    Dim itm As New AccdbItem With {.File = fp, .Prefix = prefix, .Num = num}
                    If Not byPrefix.ContainsKey(prefix) Then byPrefix(prefix) = New List(Of AccdbItem)
                    byPrefix(prefix).Add(itm)
                End If
            Next

            ' For each prefix, sort and take last 3
            For Each kvp In byPrefix
                Dim lst = kvp.Value
                ' The sort is numeric, so pms10 comes after pms9, not between pms1 and pms2.
                lst.Sort(Function(a, b) a.Num.CompareTo(b.Num))
                Dim count As Integer = Math.Min(3, lst.Count)
                ' With 5 items this takes indices 2 to 4, and with 2 items it takes both.
                Dim take = lst.GetRange(lst.Count - count, count)
                For Each t In take
                    result.Add(t.File)
                Next
            Next

        Catch ex As Exception
        End Try
        Return result
    End Function

    ' Helper class for file info
    Public Class AccdbItem
        ''' <summary>
        ''' Holds one matched file's full path, its parsed number and its lowercased prefix for
        ''' grouping and sorting.
        ''' </summary>
        Public Property File As String
        Public Property Num As Integer
        Public Property Prefix As String
    End Class


End Module
