' Rebuilds the live pms database from the st_pmsw template and swaps the result into place, plus
' helpers that log, snapshot and set aside copy failures. Both entry points run the same sequence:
' a node block check, template validation, closing workspace 0 of both engines, copying the
' template to blank.accdb, taking a timestamped .Old copy of the live file, test-opening both
' files, handing the reopened blank to JK_Copymaster, swapping with a unique .bak path, and
' reopening through Dbopen. CopyMaster asks for confirmation and can show a progress bar, while
' CopyMaster_Multiutility reports through FrmMultiUtility. On failure the working file is moved
' into FAILED_DATABASES and JK_LastCopyDbError is shown. Log files go under OPERATION\ERROR in the
' application folder.
Imports ADODB
Imports System.Data.OleDb
Imports System.IO
Imports DAO = Microsoft.Office.Interop.Access.Dao
Partial Module Module10

    ''' <summary>
    ''' Its first workspace opens both the live file and the working blank copy, and it is closed
    ''' before any file copy starts.
    ''' </summary>
    Public DAODBEngine_definst As DAO.DBEngine = New DAO.DBEngine
    ''' <summary>
    ''' Set by JK_FailCopyMaster and shown by the error paths of both entry points.
    ''' JK_ShowCopyDataFailedAlert substitutes a fixed text when this is empty or whitespace.
    ''' </summary>
    Public JK_LastCopyDbError As String = String.Empty

    Public dst As DAO.Database, DstRecord As DAO.Recordset, DstRecord1 As DAO.Recordset, DstRecord2 As DAO.Recordset, DstRecord100 As DAO.Recordset 'Used for Field Type, Default Value, Validation Rule & other . . .
    ''' <summary>
    ''' Win32 MoveFileEx, declared with Unicode strings and last-error capture; the empty body is
    ''' the form DllImport requires.
    ''' </summary>
    <System.Runtime.InteropServices.DllImport("kernel32.dll", _
   CharSet:=System.Runtime.InteropServices.CharSet.Unicode, _
   SetLastError:=True)> _
    Private Function MoveFileEx(ByVal lpExistingFileName As String, ByVal lpNewFileName As String, ByVal dwFlags As Integer) As Boolean

    End Function
    ''' <summary>
    ''' dwFlags value for MoveFileEx that allows the move to overwrite an existing destination.
    ''' </summary>
    Private Const MOVEFILE_REPLACE_EXISTING As Integer = 1
    Public AppStyle As Boolean
    Public pmsISPMSR As Boolean
    Public IsMfgEnable As Boolean = False
    Public DAODBEngine_Mfg As DAO.DBEngine = New DAO.DBEngine
    ''' <summary>
    ''' Holds a path without extension; ".accdb" is appended at each use, and CopyMaster sets it to
    ''' WArea\blank.
    ''' </summary>
    Public FileMfg As String = String.Empty
    Public PmsConMfg As String = String.Empty
    Public fileTmp As String = String.Empty
    Public PmsConTmp As String = String.Empty

    ''' <summary>
    ''' Inverts JK_CanRunServerDatabaseMaintenance so callers can exit when this returns True;
    ''' showMessage is passed through unchanged.
    ''' </summary>
    Private Function JK_BlockDatabaseCopyAtNode(ByVal operationName As String, Optional ByVal showMessage As Boolean = True) As Boolean
        Return Not JK_CanRunServerDatabaseMaintenance(operationName, showMessage)
    End Function

    Public Sub CopyMaster(Optional ByVal Allowprog As Boolean = False)
        Dim DBNETTYPE As Boolean = False
        Dim DB_ng As DAO.Workspace, DB_mfg As DAO.Database, tablemfg As DAO.TableDef, fieldmfg As DAO.Field
        Dim ISDrop As Boolean = False
        Dim fileNotFound As Boolean = False
        Dim FS, F1               'FileSystemObject and File variable 
        Dim i As Integer, k As Integer
        Dim scopyfile As String = String.Empty, sfile As String = String.Empty, bfile As String = String.Empty, destfile As String = String.Empty, destsrc As String = String.Empty, srcExt As String = String.Empty
        Dim summfg As Integer
        Dim JK_DateInclude As String = String.Empty

        ' Resume Next is the default for the whole routine. Only the OpenDatabase calls switch to
        ' L1 and back, so other failures fall through to the next line.
        On Error Resume Next
        If JK_BlockDatabaseCopyAtNode("Copy Master") Then Exit Sub

        sfile = WArea & "\pms"

        ' DefaultButton2 makes No the default button, so pressing Enter cancels the copy.
        summfg = MsgBox("!!! Copy Master !!!", MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2 + MsgBoxStyle.Critical)
        If summfg = MsgBoxResult.No Then Exit Sub ' msgbox No selected.

        Dim JK_CopyMasterSuccess As Boolean = False
        Dim JK_ValidateCopyDbStatus As Boolean = False
        Dim fso As IWshRuntimeLibrary.FileSystemObject
        Dim copiedDbPath As String
        ' The template is validated before any workspace is closed or file is copied, so a failed
        ' check leaves everything untouched.
        JK_ValidateCopyDbStatus = KFullBackup.JK_ValidateCopyDb(WArea & "\st_pmsw", sfile)
        If Not JK_ValidateCopyDbStatus Then
            MsgBox("Your Start Is Older Than " & sfile.Substring(sfile.LastIndexOf("\") + 1).ToUpper & ".".ToString & vbNewLine & "In This Situation Copy Master Will Corrupt Your Data," & vbNewLine & "So First Update Your Start With Latest Start And Do Copy Master.", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        If Allowprog Then
            JK_ShowProgressbar("Copy Master", "Preparing...",,,, "It may takes some times. Please wait...")
        End If
        ' Closes the databases open in workspace 0 of both engines before the files below are
        ' copied and opened exclusively.
        DAODBEngine_definst.Workspaces(0).Close()
        AccessApplication_definst.Workspaces(0).Close()

        ' Overwrites any leftover blank.accdb, so each run starts from a fresh template copy.
        File.Copy(WArea & "\st_pmsw.accdb", WArea & "\blank.accdb", True)

        FileMfg = WArea & "\blank"
        ' The date and time parts are not zero-padded. For example, month 3, day 5, hour 9 and
        ' minute 7 append "3597" after the year, then ".Old".
        JK_DateInclude = WArea & "\" & Year(Today).ToString.Trim & Month(Today).ToString.Trim & DateAndTime.Day(Today).ToString.Trim & Hour(CDate(TimeOfDay)).ToString.Trim & Minute(CDate(TimeOfDay)).ToString.Trim & ".Old"

        FileClose(FS)
        fso = New IWshRuntimeLibrary.FileSystemObjectClass
        ' The .accdb file is preferred over .mdb. DBNETTYPE and srcExt record which format was
        ' found, and each format opens with its own password variable.
        If fso.FileExists(sfile & ".accdb") Then
            DBNETTYPE = True
            srcExt = "ACCDB"
            FileCopy(sfile & ".accdb", JK_DateInclude)
            On Error GoTo L1
            ' The second argument opens the file exclusively. Errors are routed to L1, which can
            ' retry this exact line.
            Db = DAODBEngine_definst.Workspaces(0).OpenDatabase(sfile & ".accdb", True, False, ";pwd=" & D_pwd)
            On Error Resume Next
        ElseIf fso.FileExists(sfile & ".mdb") Then
            DBNETTYPE = False
            srcExt = "MDB"
            FileCopy(sfile & ".mdb", JK_DateInclude)
            On Error GoTo L1
            Db = DAODBEngine_definst.Workspaces(0).OpenDatabase(sfile & ".mdb", True, False, ";pwd=" & D_pwdOD)
            On Error Resume Next
        End If
        fso = Nothing

        On Error GoTo L1
        ' The blank is also test-opened exclusively. Both handles are then closed, and only the
        ' blank is reopened non-exclusively for JK_Copymaster.
        DB_mfg = DAODBEngine_definst.Workspaces(0).OpenDatabase(FileMfg & ".accdb", True, False, ";pwd=" & D_pwd)
        On Error Resume Next
        If DBNETTYPE = True Then
            SafeCloseDaoDb(Db)
            SafeCloseDaoDb(DB_mfg)
            DB_mfg = DAODBEngine_definst.Workspaces(0).OpenDatabase(FileMfg & ".accdb", False, False, ";pwd=" & D_pwd)
            ' JK_Copymaster gets the source and working paths without extensions plus a format
            ' tag. Only this ACCDB branch forwards Allowprog; the MDB branch passes False.
            JK_CopyMasterSuccess = JK_Copymaster(sfile, FileMfg, DB_mfg, Allowprog, "Copy Master", "ACCDB")
            If Not JK_CopyMasterSuccess Then GoTo errorhandler
        Else
            SafeCloseDaoDb(Db)
            SafeCloseDaoDb(DB_mfg)
            DB_mfg = DAODBEngine_definst.Workspaces(0).OpenDatabase(FileMfg & ".accdb", False, False, ";pwd=" & D_pwd)
            JK_CopyMasterSuccess = JK_Copymaster(sfile, FileMfg, DB_mfg, False, "Copy Master", "MDB")
            If Not JK_CopyMasterSuccess Then GoTo errorhandler
        End If

        SafeCloseDaoDb(Db)
        SafeCloseDaoDb(DB_mfg)
        ' Both handles are closed first so the files can be renamed. The swap always targets
        ' pms.accdb, whatever the source format was.
        Dim bakFile As String = JK_GetUniqueBackupPath(sfile, ".bak")
        JK_SwapDatabaseWithBackup(FileMfg & ".accdb", sfile & ".accdb", bakFile)
        ' The live path is checked against the working file and the backup after the swap.
        If Not JK_EnsureLiveDatabaseAfterSwap(sfile & ".accdb", FileMfg & ".accdb", bakFile) Then
            Throw New IOException("Failed to swap Copy Master database into place.")
        End If

        If Allowprog Then
            JK_ReSetProgressbar("Copy Master", "Completed...", 0, 0, " ", -1)
        End If
        If Allowprog Then
            JK_CloseProgressbar()
        End If
        MsgBox("Database Copied", MsgBoxStyle.MsgBoxSetForeground + MsgBoxStyle.OkOnly, "PMS")

        Dbopen()

        JK_CopyMasterSuccess = Nothing
        DBNETTYPE = Nothing
        DB_ng = Nothing
        DB_mfg = Nothing
        tablemfg = Nothing
        fieldmfg = Nothing
        ISDrop = Nothing
        fileNotFound = Nothing
        FS = Nothing
        i = Nothing
        k = Nothing
        scopyfile = Nothing
        sfile = Nothing
        bfile = Nothing
        destfile = Nothing
        destsrc = Nothing
        srcExt = Nothing
        summfg = Nothing
        Exit Sub
' Reached only when JK_Copymaster returns False. The live file is not swapped, and the working
' blank is moved into FAILED_DATABASES before the database is reopened.
errorhandler:
        On Error Resume Next
        SafeCloseDaoDb(Db)
        SafeCloseDaoDb(DB_mfg)
        If File.Exists(FileMfg & ".accdb") Then
            JK_PreserveFailedCopyDatabase(FileMfg & ".accdb")
        End If
        If Allowprog Then
            JK_CloseProgressbar()
        End If
        MsgBox("Copy Master failed." & vbCrLf & JK_LastCopyDbError, MsgBoxStyle.Critical, "PMS")
        Dbopen()
        Exit Sub
' Two codes call VerPass and then Resume, which reruns the failed OpenDatabase and repeats until
' it succeeds or a different error occurs. Code 3041 skips to the next line after VerPass. Code
' 3704 reopens the database and leaves. Any other code shows its description and continues.
L1:
        Select Case Err.Number
            Case -2147217843
                VerPass(0, "ACCDB")
                Resume
            Case 3031
                ' CopyMaster passes the detected format here, while CopyMaster_Multiutility passes
                ' "ACCDB".
                VerPass(0, srcExt)
                Resume
            Case 3041
                VerPass(0, "ACCDB")
                Resume Next
            Case 3704
                MsgBox(Err.Description, MsgBoxStyle.OkOnly)
                Call Dbopen()
                Exit Sub
            Case Else
                MsgBox(Err.Description, MsgBoxStyle.Information)
                Resume Next
        End Select

    End Sub
    ''' <summary>
    ''' Runs the same copy and swap as CopyMaster, but without a confirmation dialog or progress
    ''' bar. It reports status through FrmMultiUtility, passes False for progress in both branches
    ''' and never sets srcExt.
    ''' </summary>
    Public Sub CopyMaster_Multiutility()
        Dim DBNETTYPE As Boolean = False
        Dim DB_ng As DAO.Workspace, DB_mfg As DAO.Database, tablemfg As DAO.TableDef, fieldmfg As DAO.Field
        Dim ISDrop As Boolean = False
        Dim fileNotFound As Boolean = False
        Dim FS, F1               'FileSystemObject and File variable 
        Dim i As Integer, k As Integer
        Dim scopyfile As String = String.Empty, sfile As String = String.Empty, bfile As String = String.Empty, destfile As String = String.Empty, destsrc As String = String.Empty, srcExt As String = String.Empty
        Dim summfg As Integer
        Dim JK_DateInclude As String = String.Empty

        On Error Resume Next
        If JK_BlockDatabaseCopyAtNode("Copy Master") Then Exit Sub

        sfile = WArea & "\pms"


        ' DoEvents lets the label and wait panel repaint before the long work blocks the UI
        ' thread.
        FrmMultiUtility.lblMessage.Text = "Press Yes to Start Copy Master Database. It May Take Few Seconds..."
        FrmMultiUtility.asLoadPNlWait()
        Application.DoEvents()
        If summfg = 2 Then FrmMultiUtility.lblMessage.Text = "" : Exit Sub ' msgbox cancel selected.

        Dim JK_CopyMasterSuccess As Boolean = False
        Dim JK_ValidateCopyDbStatus As Boolean = False
        Dim fso As IWshRuntimeLibrary.FileSystemObject
        Dim copiedDbPath As String
        ' Validation precedes any change, as in CopyMaster.
        JK_ValidateCopyDbStatus = KFullBackup.JK_ValidateCopyDb(WArea & "\st_pmsw", sfile)
        If Not JK_ValidateCopyDbStatus Then
            MsgBox("Your Start Is Older Than " & sfile.Substring(sfile.LastIndexOf("\") + 1).ToUpper & ".".ToString & vbNewLine & "In This Situation Copy Master Will Corrupt Your Data," & vbNewLine & "So First Update Your Start With Latest Start And Do Copy Master.", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        DAODBEngine_definst.Workspaces(0).Close()
        AccessApplication_definst.Workspaces(0).Close()

        File.Copy(WArea & "\st_pmsw.accdb", WArea & "\blank.accdb", True)

        FileMfg = WArea & "\blank"
        JK_DateInclude = WArea & "\" & Year(Today).ToString.Trim & Month(Today).ToString.Trim & DateAndTime.Day(Today).ToString.Trim & Hour(CDate(TimeOfDay)).ToString.Trim & Minute(CDate(TimeOfDay)).ToString.Trim & ".Old"

        FileClose(FS)
        fso = New IWshRuntimeLibrary.FileSystemObjectClass
        If fso.FileExists(sfile & ".accdb") Then
            DBNETTYPE = True
            ' Takes the timestamped .Old copy of the live file before it is opened.
            FileCopy(sfile & ".accdb", JK_DateInclude)
            On Error GoTo L1
            Db = DAODBEngine_definst.Workspaces(0).OpenDatabase(sfile & ".accdb", True, False, ";pwd=" & D_pwd)
            On Error Resume Next
        ElseIf fso.FileExists(sfile & ".mdb") Then
            DBNETTYPE = False
            FileCopy(sfile & ".mdb", JK_DateInclude)
            On Error GoTo L1
            Db = DAODBEngine_definst.Workspaces(0).OpenDatabase(sfile & ".mdb", True, False, ";pwd=" & D_pwdOD)
            On Error Resume Next
        End If
        fso = Nothing

        On Error GoTo L1
        DB_mfg = DAODBEngine_definst.Workspaces(0).OpenDatabase(FileMfg & ".accdb", True, False, ";pwd=" & D_pwd)
        On Error Resume Next
        If DBNETTYPE = True Then
            SafeCloseDaoDb(Db)
            SafeCloseDaoDb(DB_mfg)
            DB_mfg = DAODBEngine_definst.Workspaces(0).OpenDatabase(FileMfg & ".accdb", False, False, ";pwd=" & D_pwd)
            ' Progress is always False here because this variant has no progress bar.
            JK_CopyMasterSuccess = JK_Copymaster(sfile, FileMfg, DB_mfg, False, "Copy Master", "ACCDB")
            If Not JK_CopyMasterSuccess Then GoTo errorhandler

        Else
            SafeCloseDaoDb(Db)
            SafeCloseDaoDb(DB_mfg)
            DB_mfg = DAODBEngine_definst.Workspaces(0).OpenDatabase(FileMfg & ".accdb", False, False, ";pwd=" & D_pwd)
            JK_CopyMasterSuccess = JK_Copymaster(sfile, FileMfg, DB_mfg, False, "Copy Master", "MDB")
            If Not JK_CopyMasterSuccess Then GoTo errorhandler
        End If

        SafeCloseDaoDb(Db)
        SafeCloseDaoDb(DB_mfg)
        Dim bakFile As String = JK_GetUniqueBackupPath(sfile, ".bak")
        ' Swaps the working file into the live pms.accdb path, keeping the previous file under the
        ' unique .bak name.
        JK_SwapDatabaseWithBackup(FileMfg & ".accdb", sfile & ".accdb", bakFile)
        If Not JK_EnsureLiveDatabaseAfterSwap(sfile & ".accdb", FileMfg & ".accdb", bakFile) Then
            Throw New IOException("Failed to swap Copy Master database into place.")
        End If
        MsgBox("Database Copied", MsgBoxStyle.MsgBoxSetForeground + MsgBoxStyle.OkOnly, "PMS")

        Dbopen()

        JK_CopyMasterSuccess = Nothing
        DBNETTYPE = Nothing
        DB_ng = Nothing
        DB_mfg = Nothing
        tablemfg = Nothing
        fieldmfg = Nothing
        ISDrop = Nothing
        fileNotFound = Nothing
        FS = Nothing
        i = Nothing
        k = Nothing
        scopyfile = Nothing
        sfile = Nothing
        bfile = Nothing
        destfile = Nothing
        destsrc = Nothing
        srcExt = Nothing
        summfg = Nothing
        Exit Sub
' Clears the form status label before the failure box appears. The working file is preserved in
' the same way as in CopyMaster.
errorhandler:
        On Error Resume Next
        SafeCloseDaoDb(Db)
        SafeCloseDaoDb(DB_mfg)
        If File.Exists(FileMfg & ".accdb") Then
            JK_PreserveFailedCopyDatabase(FileMfg & ".accdb")
        End If
        FrmMultiUtility.lblMessage.Text = ""
        MsgBox("Copy Master failed." & vbCrLf & JK_LastCopyDbError, MsgBoxStyle.Critical, "PMS")
        Dbopen()
        Exit Sub
L1:
        Select Case Err.Number
            Case -2147217843
                VerPass(0, "ACCDB")
                Resume
            Case 3031
                ' Always uses "ACCDB" for this code, even when the source was .mdb.
                VerPass(0, "ACCDB")
                Resume
            Case 3041
                VerPass(0, "ACCDB")
                Resume Next
            Case 3704
                MsgBox(Err.Description, MsgBoxStyle.OkOnly)
                Call Dbopen()
                Exit Sub
            Case Else
                MsgBox(Err.Description, MsgBoxStyle.Information)
                Resume Next
        End Select

    End Sub

    ''' <summary>
    ''' Replaces the whole COPYDBERROR_&lt;dbName&gt;.TXT file (delete, then create) with logLines,
    ''' one line each. Every exception is swallowed, so a logging failure cannot interrupt a copy.
    ''' </summary>
    Private Sub JK_WriteCopyDbLog(ByVal dbName As String, ByVal logLines As List(Of String))
        Try
            Dim errorDir As String = My.Application.Info.DirectoryPath & "\OPERATION\ERROR"
            If Not Directory.Exists(errorDir) Then
                Directory.CreateDirectory(errorDir)
            End If

            Dim logFile As String = errorDir & "\COPYDBERROR_" & dbName & ".TXT"
            If File.Exists(logFile) Then
                File.Delete(logFile)
            End If

            Using sw As StreamWriter = File.CreateText(logFile)
                For Each lineItem In logLines
                    sw.WriteLine(lineItem)
                Next
            End Using
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Removes the same per-database log file that JK_WriteCopyDbLog writes; errors are ignored.
    ''' </summary>
    Private Sub JK_DeleteCopyDbLog(ByVal dbName As String)
        Try
            Dim logFile As String = My.Application.Info.DirectoryPath & "\OPERATION\ERROR\COPYDBERROR_" & dbName & ".TXT"
            If File.Exists(logFile) Then
                File.Delete(logFile)
            End If
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Creates OPERATION\ERROR when it is missing. There is no Try here, so its callers wrap the
    ''' call in their own Try blocks.
    ''' </summary>
    Private Function JK_GetCopyErrorDirectory() As String
        Dim errorDir As String = My.Application.Info.DirectoryPath & "\OPERATION\ERROR"
        If Not Directory.Exists(errorDir) Then
            Directory.CreateDirectory(errorDir)
        End If
        Return errorDir
    End Function

    ''' <summary>
    ''' Null or whitespace gives "UNKNOWN". Otherwise the text is trimmed and each character invalid
    ''' in a file name becomes "_", so "a/b" becomes "a_b".
    ''' </summary>
    Private Function JK_SanitizeCopyFilePart(ByVal filePart As String) As String
        If String.IsNullOrWhiteSpace(filePart) Then Return "UNKNOWN"

        Dim safeName As String = filePart.Trim()
        For Each ch In Path.GetInvalidFileNameChars()
            safeName = safeName.Replace(ch, "_"c)
        Next
        Return safeName
    End Function

    ''' <summary>
    ''' Gives an eight-digit date, an underscore and a six-digit 24-hour time, so calls within the
    ''' same second return the same stamp.
    ''' </summary>
    Private Function JK_GetCopyRunStamp() As String
        Return DateTime.Now.ToString("yyyyMMdd_HHmmss")
    End Function

    ''' <summary>
    ''' Opens in append mode, so repeated calls with the same kind, stamp and database collect in
    ''' one kind_stamp_db.TXT file.
    ''' </summary>
    Private Sub JK_AppendCopySpecialLog(ByVal logKind As String, ByVal runStamp As String, ByVal dbName As String, ByVal lineText As String)
        Try
            Dim errorDir As String = JK_GetCopyErrorDirectory()
            Dim logFile As String = Path.Combine(errorDir, logKind & "_" & runStamp & "_" & JK_SanitizeCopyFilePart(dbName) & ".TXT")
            Using writer As New StreamWriter(logFile, True)
                writer.WriteLine(lineText)
            End Using
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Copies the source next to the logs without overwriting anything. If name_stamp.ext exists,
    ''' it tries name_stamp_1.ext, then _2, and so on. A missing extension defaults to .accdb.
    ''' </summary>
    Private Sub JK_PreserveCopyErrorDatabaseSnapshot(ByVal sourceDbPath As String, ByVal dbName As String, ByVal runStamp As String)
        Try
            If String.IsNullOrWhiteSpace(sourceDbPath) OrElse Not File.Exists(sourceDbPath) Then Exit Sub

            Dim errorDir As String = JK_GetCopyErrorDirectory()
            Dim ext As String = Path.GetExtension(sourceDbPath)
            If String.IsNullOrWhiteSpace(ext) Then ext = ".accdb"
            Dim snapshotPath As String = Path.Combine(errorDir, JK_SanitizeCopyFilePart(dbName) & "_" & runStamp & ext)
            Dim suffix As Integer = 1
            While File.Exists(snapshotPath)
                snapshotPath = Path.Combine(errorDir, JK_SanitizeCopyFilePart(dbName) & "_" & runStamp & "_" & suffix.ToString() & ext)
                suffix += 1
            End While
            File.Copy(sourceDbPath, snapshotPath, False)
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' The match ignores case. "SKIPPED TABLE x (linked table)" is not an error, but a plain
    ''' "Skipped table x" is. Any line containing " FAILED", such as the "STATUS : FAILED" line
    ''' added by JK_FailCopyMaster, counts as an error.
    ''' </summary>
    Private Function JK_CopyDbLogHasError(ByVal logLines As List(Of String)) As Boolean
        For Each logLine In logLines
            Dim normalized As String = logLine.ToUpperInvariant()
            If normalized.StartsWith("SKIPPED TABLE") AndAlso
                    Not normalized.Contains("LINKED TABLE") AndAlso
                    Not normalized.Contains("OPTIONAL INTERNAL") AndAlso
                    Not normalized.Contains("OPTIONAL ACCESS/SYSTEM/TEMP TABLE") Then
                Return True
            End If

            If normalized.StartsWith("DAO FALLBACK SKIPPED") OrElse
                normalized.StartsWith("RETRY TABLE") OrElse
                normalized.Contains(" FAILED") OrElse
                normalized.StartsWith("ERROR :") OrElse normalized.StartsWith("RESTORE TABLE") Then
                Return True
            End If
        Next

        Return False
    End Function

    ''' <summary>
    ''' The reason is trimmed and appended only when it is not blank; otherwise the message ends
    ''' with the support text and blank lines.
    ''' </summary>
    Private Function JK_GetCopyTableFailureMessage(ByVal tableName As String, Optional ByVal reason As String = "") As String
        Dim message As String = "Copy operation failed. Data could not be copied from the table [" & tableName & "]." & vbCrLf &
            "Your existing data is safe. You can continue billing in the current database." & vbCrLf & vbCrLf &
            "Please Contact the support team to resolve this issue." & vbCrLf & vbCrLf

        If Not String.IsNullOrWhiteSpace(reason) Then
            message &= vbCrLf & vbCrLf & "Reason: " & reason.Trim()
        End If

        Return message
    End Function

    ''' <summary>
    ''' Stores the message in the shared field, appends a status line and a one-line error entry,
    ''' and overwrites the per-database log. It always returns False, so callers can return its
    ''' result directly.
    ''' </summary>
    Private Function JK_FailCopyMaster(ByVal dbName As String, ByVal copyLog As List(Of String), ByVal failureMessage As String) As Boolean
        JK_LastCopyDbError = failureMessage
        copyLog.Add("STATUS : FAILED")
        ' Replacing CRLF pairs keeps the error entry on a single log line.
        copyLog.Add("ERROR : " & failureMessage.Replace(vbCrLf, " "))
        JK_WriteCopyDbLog(dbName, copyLog)
        Return False
    End Function

    ''' <summary>
    ''' SystemModal keeps the alert in front of other windows.
    ''' </summary>
    Private Sub JK_ShowCopyDataFailedAlert()
        Dim alertMessage As String = JK_LastCopyDbError
        If String.IsNullOrWhiteSpace(alertMessage) Then
            alertMessage = "Database maintenance failed. The existing live database was not replaced."
        End If
        MsgBox(alertMessage, MsgBoxStyle.Critical Or MsgBoxStyle.SystemModal, "PMS Database Maintenance")
    End Sub

    ''' <summary>
    ''' Moves the file into OPERATION\ERROR\FAILED_DATABASES beside the copied file, not in the
    ''' application folder. It returns the new path, or empty when there is no file. If the move
    ''' throws, it returns the original path.
    ''' </summary>
    Private Function JK_PreserveFailedCopyDatabase(ByVal copiedDbPath As String) As String
        Try
            If String.IsNullOrWhiteSpace(copiedDbPath) OrElse Not File.Exists(copiedDbPath) Then
                Return String.Empty
            End If

            Dim failedDir As String = Path.Combine(Path.GetDirectoryName(copiedDbPath), "OPERATION", "ERROR", "FAILED_DATABASES")
            If Not Directory.Exists(failedDir) Then
                Directory.CreateDirectory(failedDir)
            End If

            Dim fileName As String = Path.GetFileNameWithoutExtension(copiedDbPath)
            Dim ext As String = Path.GetExtension(copiedDbPath)
            ' For example, blank.accdb becomes blank_failed_<stamp>.accdb. On a name clash, _1, _2
            ' and so on are added before the extension, and the stamp is recomputed on each try.
            Dim failedPath As String = Path.Combine(failedDir, fileName & "_failed_" & DateTime.Now.ToString("yyyyMMdd_HHmmss") & ext)
            Dim i As Integer = 1
            While File.Exists(failedPath)
                failedPath = Path.Combine(failedDir, fileName & "_failed_" & DateTime.Now.ToString("yyyyMMdd_HHmmss") & "_" & i.ToString() & ext)
                i += 1
            End While

            File.Move(copiedDbPath, failedPath)
            Return failedPath
        Catch
            Return copiedDbPath
        End Try
    End Function

    ''' <summary>
    ''' True when any one of the five working file names exists in WArea.
    ''' </summary>
    Private Function JK_HasCopyWorkingDatabase() As Boolean
        Dim dbCandidates As String() = {
            "blank.accdb",
            "blankt.accdb",
            "blankur.accdb",
            "blanktax.accdb",
            "blanktmp.accdb"
        }

        For Each dbName As String In dbCandidates
            If File.Exists(Path.Combine(WArea, dbName)) Then
                Return True
            End If
        Next

        Return False
    End Function

    ''' <summary>
    ''' Each file is deleted in its own Try, so one locked file does not stop the remaining
    ''' deletions.
    ''' </summary>
    Private Sub JK_DeleteCopyWorkingDatabases()
        Dim dbCandidates As String() = {
            "blank.accdb",
            "blankt.accdb",
            "blankur.accdb",
            "blanktax.accdb",
            "blanktmp.accdb"
        }

        For Each dbName As String In dbCandidates
            Dim dbPath As String = Path.Combine(WArea, dbName)
            Try
                If File.Exists(dbPath) Then
                    File.Delete(dbPath)
                End If
            Catch
            End Try
        Next
    End Sub

    ''' <summary>
    ''' Nothing and DBNull become "&lt;NULL&gt;". Text longer than 100 characters keeps its first
    ''' 100 plus "...", so 150 characters become 103. CR and LF become spaces so the value stays on
    ''' one log line.
    ''' </summary>
    Private Function JK_FormatCopyFieldValue(ByVal fieldValue As Object) As String
        If fieldValue Is Nothing OrElse Convert.IsDBNull(fieldValue) Then
            Return "<NULL>"
        End If

        Dim valueText As String = fieldValue.ToString()
        If valueText.Length > 100 Then
            valueText = valueText.Substring(0, 100) & "..."
        End If

        Return valueText.Replace(vbCr, " ").Replace(vbLf, " ")
    End Function

    ''' <summary>
    ''' A recordset that is missing or not open gives an empty string. With 20 fields and maxFields
    ''' 12, limit is 11, so fields 0 to 11 are listed and "..." is appended. With 5 fields, fields 0
    ''' to 4 are listed and nothing is appended. With zero fields, limit is -1 and the result is
    ''' empty.
    ''' </summary>
    Private Function JK_BuildCopyRowSnapshot(ByVal rs As ADODB.Recordset, Optional ByVal maxFields As Integer = 12) As String
        If rs Is Nothing OrElse rs.State <> ADODB.ObjectStateEnum.adStateOpen Then
            Return String.Empty
        End If

        Dim parts As New List(Of String)()
        Dim limit As Integer = Math.Min(rs.Fields.Count - 1, maxFields - 1)
        For i As Integer = 0 To limit
            Dim fieldName As String = rs.Fields(i).Name
            parts.Add(fieldName & "=" & JK_FormatCopyFieldValue(rs.Fields(i).Value))
        Next

        If rs.Fields.Count > maxFields Then
            parts.Add("...")
        End If

        Return String.Join("; ", parts.ToArray())
    End Function

    ''' <summary>
    ''' Nothing, DBNull and whitespace-only strings count as invalid. Any other value, including
    ''' numeric 0, is valid.
    ''' </summary>
    Private Function JK_IsInvalidIndexedValue(ByVal fieldValue As Object) As Boolean
        If fieldValue Is Nothing OrElse Convert.IsDBNull(fieldValue) Then
            Return True
        End If

        If TypeOf fieldValue Is String AndAlso DirectCast(fieldValue, String).Trim() = String.Empty Then
            Return True
        End If

        Return False
    End Function

    ''' <summary>
    ''' Compares the trimmed, lower-cased name against seven fixed names; a blank name is never
    ''' strict.
    ''' </summary>
    Private Function JK_IsStrictBusinessTextField(ByVal fieldName As String) As Boolean
        If String.IsNullOrWhiteSpace(fieldName) Then
            Return False
        End If

        Select Case fieldName.Trim().ToLowerInvariant()
            Case "invno", "billno", "sno", "challanno", "creditno", "vchno", "lrno"
                Return True
            Case Else
                Return False
        End Select
    End Function

    ''' <summary>
    ''' Only '#' is blocked.
    ''' </summary>
    Private Function JK_IsBlockedStrictBusinessTextChar(ByVal ch As Char) As Boolean
        Return ch = "#"c
    End Function

End Module
