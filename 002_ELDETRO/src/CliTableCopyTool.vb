' Runs command-line maintenance and test commands against Access .accdb databases when the process
' starts with a --cmd argument. CanHandle scans the raw arguments for a known command name. Run
' parses them into a case-insensitive dictionary, optionally sets a log file, and dispatches to
' one Run* function whose return value is the process exit code: 0 on success, nonzero values
' chosen per command. The commands copy a table row by row through DAO, rebuild a numbered range
' of databases from a start template, print a sale invoice to PDF without UI, and repair or probe
' linked databases for file locks. Every message goes through WriteLine, which mirrors it to the
' console and to whatever _logPath holds at that moment. Commands set shared globals such as
' WArea, RunFromNode and the pms password fields before calling other modules.
Imports System.IO
Imports Microsoft.Office.Interop.Access.Dao
Imports PMSWNET.pms
Imports System.Runtime.InteropServices

Public Module CliTableCopyTool

    ''' <summary>
    ''' Win32 call that gives the process a console of its own, so Console.WriteLine output has
    ''' somewhere to appear.
    ''' </summary>
    <DllImport("kernel32.dll", SetLastError:=True)>
    Private Function AllocConsole() As Boolean
    End Function

    ''' <summary>
    ''' Set once EnsureConsole has run, so later calls do not request another console.
    ''' </summary>
    Private _consoleReady As Boolean = False
    ''' <summary>
    ''' Target of the log mirror in WriteLine; empty means console only. Run sets it from --log, and
    ''' copy-table-test, copy-db-range and sale-print-test later overwrite it with a generated path,
    ''' so lines written before that point stay in the earlier file.
    ''' </summary>
    Private _logPath As String = String.Empty

    ''' <summary>
    ''' The first call tries to allocate a console and swallows any exception; the flag is set
    ''' either way, so a failed attempt is not retried.
    ''' </summary>
    Public Sub EnsureConsole()
        If _consoleReady Then Return
        Try
            AllocConsole()
        Catch
        End Try
        _consoleReady = True
    End Sub

    ''' <summary>
    ''' Decides whether the startup arguments belong to this tool. Only the value right after the
    ''' first --cmd that has a following token is checked, after trimming and lower-casing. For
    ''' example "--cmd COPY-DB-RANGE" is accepted, while a lone trailing "--cmd" is passed over and
    ''' the result is False.
    ''' </summary>
    Public Function CanHandle(args As System.Collections.ObjectModel.ReadOnlyCollection(Of String)) As Boolean
        If args Is Nothing Then Return False

        For i As Integer = 0 To args.Count - 1
            Dim arg = SafeLower(args(i))
            If arg = "--cmd" AndAlso i + 1 < args.Count Then
                Dim cmd = SafeLower(args(i + 1))
                ' This list must match the Select Case in Run; a name accepted here but missing
                ' there would reach the Unknown command branch.
                Return cmd = "copy-table-test" OrElse cmd = "table-copy-test" OrElse cmd = "saledetail-copy-test" OrElse cmd = "copy-db-range" OrElse cmd = "sale-print-test" OrElse cmd = "pmsur-link-maintenance" OrElse cmd = "pmsur-copy-test" OrElse cmd = "pmsur-link-lock-release-test" OrElse cmd = "pmsur-refresh-test"
            End If
        Next

        Return False
    End Function

    ''' <summary>
    ''' Entry point once CanHandle has accepted the arguments; returns the chosen command's exit
    ''' code, or 1 when --cmd is absent or unknown.
    ''' </summary>
    Public Function Run(args As System.Collections.ObjectModel.ReadOnlyCollection(Of String)) As Integer
        Dim parsed = ParseArgs(args)

        ' --log is applied before anything is written, so even the usage text reaches the file;
        ' the folder is created first because WriteLine swallows append failures and would
        ' otherwise log nothing.
        _logPath = GetArg(parsed, "--log", String.Empty)
        If Not String.IsNullOrWhiteSpace(_logPath) Then
            Dim logDir = Path.GetDirectoryName(_logPath)
            If Not String.IsNullOrWhiteSpace(logDir) AndAlso Not Directory.Exists(logDir) Then
                Directory.CreateDirectory(logDir)
            End If
        End If

        ' ParseArgs stores "true" for a key with no value, so a bare "--cmd" yields the command
        ' "true", which lands in the Unknown command branch.
        Dim command = GetArg(parsed, "--cmd", "")
        If String.IsNullOrWhiteSpace(command) Then
            ShowUsage()
            Return 1
        End If

        ' The three copy-table aliases share one handler.
        Select Case SafeLower(command)
            Case "copy-table-test", "table-copy-test", "saledetail-copy-test"
                Return RunCopyTableTest(parsed)
            Case "copy-db-range"
                Return RunCopyDbRange(parsed)
            Case "sale-print-test"
                Return RunSalePrintTest(parsed)
            Case "pmsur-link-maintenance"
                Return RunPmsUrLinkMaintenance(parsed)
            Case "pmsur-copy-test"
                Return RunPmsUrCopyTest(parsed)
            Case "pmsur-link-lock-release-test"
                Return RunPmsUrLinkLockReleaseTest(parsed)
            Case "pmsur-refresh-test"
                Return RunPmsUrRefreshTest(parsed)
            Case Else
                WriteLine("Unknown command: " & command)
                ShowUsage()
                Return 1
        End Select
    End Function

    ''' <summary>
    ''' Exercises Module10.CopyDBUrMaster on the --source database. That call takes no arguments, so
    ''' its input is set through globals: WArea is the source folder, pms.file4 the path without
    ''' .accdb, pms.D_pwd the detected password. Without --simulate-lock a replacement must happen
    ''' and be followed by an exclusive-access probe (exit 0, else 2 or 3). With --simulate-lock an
    ''' OleDb connection is held open, and success means the refresh declined to replace the file
    ''' (exit 0, or 4 if it replaced anyway).
    ''' </summary>
    Private Function RunPmsUrRefreshTest(parsed As Dictionary(Of String, String)) As Integer
        Dim sourcePath As String = Path.GetFullPath(GetArg(parsed, "--source", String.Empty))
        If Not File.Exists(sourcePath) Then
            WriteLine("PMSUR refresh-test source database not found: " & sourcePath)
            Return 1
        End If

        Dim workArea As String = Path.GetDirectoryName(sourcePath)
        ' Only the presence of st_pmsur.accdb beside the source is checked here; its path is not
        ' passed on.
        Dim templatePath As String = Path.Combine(workArea, "st_pmsur.accdb")
        If Not File.Exists(templatePath) Then
            WriteLine("PMSUR refresh-test requires st_pmsur.accdb beside the source: " & templatePath)
            Return 1
        End If

        Dim supplied As String = GetArg(parsed, "--pwd", String.Empty)
        Dim detected As String = String.Empty
        ' The --pwd value is offered as a candidate; detected is then what the blocker connection
        ' and the refresh use.
        If Not pms.JK_DetectKnownAccdbPasswordForRuntime(sourcePath, detected, supplied) Then
            WriteLine("PMSUR_REFRESH_TEST_FAILED: source password could not be detected.")
            Return 2
        End If

        WArea = workArea
        pms.file4 = RemoveAccdbExtension(sourcePath)
        pms.D_pwd = detected
        RunFromNode = False
        ' Present with no value, or with "true", turns the lock simulation on.
        Dim simulateLock As Boolean = GetFlag(parsed, "--simulate-lock")
        Dim blocker As OleDb.OleDbConnection = Nothing

        Try
            If simulateLock Then
                ' Hold a share-open connection on the source while the refresh runs.
                blocker = New OleDb.OleDbConnection(pms.JK_BuildAccdbConnectionString(sourcePath, detected, "Mode=Share Deny None"))
                blocker.Open()
            End If

            Dim replaced As Boolean = Module10.CopyDBUrMaster()
            If simulateLock Then
                ' Under a simulated lock the expected outcome is reversed: a replacement is a test
                ' failure, and a refusal is reported with the refresh's own error text as exit 0.
                If replaced Then
                    WriteLine("PMSUR_REFRESH_TEST_FAILED: refresh replaced a database while a blocker was open.")
                    Return 4
                End If
                ' Carriage returns become spaces and line feeds become " | ", so a multi-line
                ' error stays on one log line; "A" CR LF "B" becomes "A  | B".
                WriteLine("PMSUR refresh safely blocked while the source database was open: " & Module10.JK_LastCopyDbError.Replace(ChrW(13), " ").Replace(ChrW(10), " | "))
                Return 0
            End If

            If Not replaced Then
                WriteLine("PMSUR_REFRESH_TEST_FAILED: " & Module10.JK_LastCopyDbError.Replace(ChrW(13), " ").Replace(ChrW(10), " | "))
                Return 2
            End If

            Dim failure As String = String.Empty
            Dim activePassword As String = String.Empty
            ' After a real replacement the password is detected again against the file now on
            ' disk, with the earlier one offered as the candidate, and
            ' JK_ProbeAccdbExclusiveAccess must then confirm that the file can be opened
            ' exclusively.
            If Not pms.JK_DetectKnownAccdbPasswordForRuntime(sourcePath, activePassword, detected) OrElse Not Module10.JK_ProbeAccdbExclusiveAccess(sourcePath, activePassword, failure, 4, 250) Then
                WriteLine("PMSUR_REFRESH_TEST_LOCK_FAILED: " & failure)
                Return 3
            End If

            WriteLine("Production PMSUR refresh completed, swapped and released successfully.")
            Return 0
        Finally
            ' Runs on every exit, early Returns included: the blocker's own handle is closed
            ' first, then JK_ReleaseDatabaseFileHandles is called for the source.
            If blocker IsNot Nothing Then
                Try
                    blocker.Close()
                    blocker.Dispose()
                Catch
                End Try
            End If
            Module10.JK_ReleaseDatabaseFileHandles(New String() {sourcePath})
        End Try
    End Function

    ''' <summary>
    ''' Reproduces a lock and checks that it is cleared. Links are repaired and verified first. A
    ''' DAO recordset is then opened on the company's AppUser table, exclusive access to the pmsur
    ''' file is expected to fail, JK_ReleaseDatabaseFileHandles runs for both files, and exclusive
    ''' access must then succeed at file level and through JK_ProbeAccdbExclusiveAccess. Exit 3
    ''' covers an inconclusive run, a lock that stays, and any exception.
    ''' </summary>
    Private Function RunPmsUrLinkLockReleaseTest(parsed As Dictionary(Of String, String)) As Integer
        Dim companyPath As String = Path.GetFullPath(GetArg(parsed, "--company", String.Empty))
        Dim pmsurPath As String = Path.GetFullPath(GetArg(parsed, "--pmsur", String.Empty))
        If Not File.Exists(companyPath) OrElse Not File.Exists(pmsurPath) Then
            WriteLine("PMSUR lock-release test requires existing --company and --pmsur databases.")
            Return 1
        End If

        ' WArea is the company folder, set before the link repair runs.
        WArea = Path.GetDirectoryName(companyPath)
        Dim repairFailure As String = String.Empty
        If Not PmsUrLinkMaintenance.JK_RepairAndVerifyPmsUrLinks(companyPath, pmsurPath, repairFailure) Then
            WriteLine("PMSUR_LOCK_RELEASE_TEST_SETUP_FAILED: " & repairFailure.Replace(ChrW(13), " ").Replace(ChrW(10), " | "))
            Return 2
        End If

        Dim companyPassword As String = String.Empty
        Dim pmsurDetected As String = String.Empty
        ' pms.D_pwd is offered as the candidate for both files; this command reads no --pwd, so
        ' whatever that global already holds is used.
        If Not pms.JK_DetectKnownAccdbPasswordForRuntime(companyPath, companyPassword, pms.D_pwd) OrElse Not pms.JK_DetectKnownAccdbPasswordForRuntime(pmsurPath, pmsurDetected, pms.D_pwd) Then
            WriteLine("PMSUR_LOCK_RELEASE_TEST_SETUP_FAILED: password detection failed.")
            Return 2
        End If

        Try
            ' Keep the company database open through a DAO recordset.
            pms.Db = Module10.TryOpenAccdb(companyPath, companyPassword, False, 4, 200)
            pms.Mytable = pms.Db.OpenRecordset("AppUser", RecordsetTypeEnum.dbOpenDynaset)
            ' Moving to the first row touches data when the table has rows; on an empty table EOF
            ' is already true and DAO would raise an error on MoveFirst.
            If Not pms.Mytable.EOF Then pms.Mytable.MoveFirst()

            Dim conflict As String = String.Empty
            ' The probe result is inverted: a failed exclusive open means the conflict was
            ' reproduced.
            Dim reproducedConflict As Boolean = Not ProbeExclusiveFileAccess(pmsurPath, conflict)
            Module10.JK_ReleaseDatabaseFileHandles(New String() {companyPath, pmsurPath})
            Dim afterRelease As String = String.Empty
            ' AndAlso means the DAO-level probe runs only after the file-level probe succeeds;
            ' either one writes its reason into afterRelease.
            Dim released As Boolean = ProbeExclusiveFileAccess(pmsurPath, afterRelease) AndAlso Module10.JK_ProbeAccdbExclusiveAccess(pmsurPath, pmsurDetected, afterRelease, 4, 250)

            ' The inconclusive case is tested first, so a run with no conflict exits 3 even when
            ' the release probes passed.
            If Not reproducedConflict Then
                WriteLine("PMSUR_LOCK_RELEASE_TEST_INCONCLUSIVE: linked recordset did not create an exclusive-access conflict.")
                Return 3
            End If
            If Not released Then
                WriteLine("PMSUR_LOCK_RELEASE_TEST_FAILED: " & afterRelease)
                Return 3
            End If

            WriteLine("PMSUR linked-table lock reproduced and released successfully.")
            Return 0
        Catch ex As Exception
            WriteLine("PMSUR_LOCK_RELEASE_TEST_FAILED: " & ex.Message)
            Return 3
        Finally
            ' Repeats the release so handles are also freed after an exception.
            Module10.JK_ReleaseDatabaseFileHandles(New String() {companyPath, pmsurPath})
        End Try
    End Function

    ''' <summary>
    ''' Copies data from a source pmsur database into a new copy of a template through
    ''' Module10.JK_Copymaster, without overwriting any existing file: the template is copied to
    ''' --output and JK_Copymaster writes into that copy. Afterwards both source and output must
    ''' open with FileShare.None. That lock check runs before the copy result is examined, so a file
    ''' left locked gives exit 3 even when the copy itself failed.
    ''' </summary>
    Private Function RunPmsUrCopyTest(parsed As Dictionary(Of String, String)) As Integer
        Dim sourcePath As String = Path.GetFullPath(GetArg(parsed, "--source", String.Empty))
        Dim templatePath As String = Path.GetFullPath(GetArg(parsed, "--template", String.Empty))
        Dim outputPath As String = Path.GetFullPath(GetArg(parsed, "--output", String.Empty))

        If Not File.Exists(sourcePath) Then
            WriteLine("PMSUR source database not found: " & sourcePath)
            Return 1
        End If
        If Not File.Exists(templatePath) Then
            WriteLine("PMSUR template database not found: " & templatePath)
            Return 1
        End If
        ' File.Copy below is also called with overwrite False, so an output created in the
        ' meantime makes it throw rather than replace.
        If File.Exists(outputPath) Then
            WriteLine("PMSUR copy-test output already exists; refusing to overwrite it: " & outputPath)
            Return 1
        End If
        ' Paths are already full, and comparison ignores case, so C:\A\x.accdb and c:\a\X.ACCDB
        ' count as the same file.
        If String.Equals(sourcePath, outputPath, StringComparison.OrdinalIgnoreCase) OrElse String.Equals(templatePath, outputPath, StringComparison.OrdinalIgnoreCase) Then
            WriteLine("PMSUR copy-test output must be different from source and template.")
            Return 1
        End If

        Dim supplied As String = GetArg(parsed, "--pwd", String.Empty)
        Dim sourcePassword As String = String.Empty
        Dim templatePassword As String = String.Empty
        ' The same --pwd is offered for both files; each detection can end with a different
        ' password.
        If Not pms.JK_DetectKnownAccdbPasswordForRuntime(sourcePath, sourcePassword, supplied) Then
            WriteLine("PMSUR_COPY_TEST_FAILED: source password could not be detected.")
            Return 2
        End If
        If Not pms.JK_DetectKnownAccdbPasswordForRuntime(templatePath, templatePassword, supplied) Then
            WriteLine("PMSUR_COPY_TEST_FAILED: template password could not be detected.")
            Return 2
        End If

        Dim outputDirectory As String = Path.GetDirectoryName(outputPath)
        If Not Directory.Exists(outputDirectory) Then Directory.CreateDirectory(outputDirectory)
        File.Copy(templatePath, outputPath, False)

        ' D_pwd is the template's password because the output is a template copy; the source's
        ' password is passed to JK_Copymaster explicitly as its last argument.
        WArea = outputDirectory
        pms.D_pwd = templatePassword
        ' Both paths are passed without the .accdb extension.
        Dim copied As Boolean = Module10.JK_Copymaster(RemoveAccdbExtension(sourcePath), RemoveAccdbExtension(outputPath), Nothing, False, "Copy UR Data Test", "ACCDB", String.Empty, True, sourcePassword)

        Dim failure As String = String.Empty
        If Not ProbeExclusiveFileAccess(sourcePath, failure) OrElse Not ProbeExclusiveFileAccess(outputPath, failure) Then
            WriteLine("PMSUR_COPY_TEST_LOCK_FAILED: " & failure)
            Return 3
        End If
        If Not copied Then
            WriteLine("PMSUR_COPY_TEST_FAILED: " & Module10.JK_LastCopyDbError.Replace(ChrW(13), " ").Replace(ChrW(10), " | "))
            Return 2
        End If

        WriteLine("PMSUR copy completed and both files are unlocked: " & Path.GetFileName(sourcePath) & " -> " & Path.GetFileName(outputPath))
        Return 0
    End Function

    ''' <summary>
    ''' Strips only a trailing .accdb, ignoring case: "C:\d\pmsur5.ACCDB" becomes "C:\d\pmsur5",
    ''' while "x.mdb" is returned unchanged.
    ''' </summary>
    Private Function RemoveAccdbExtension(filePath As String) As String
        If filePath.EndsWith(".accdb", StringComparison.OrdinalIgnoreCase) Then
            Return filePath.Substring(0, filePath.Length - ".accdb".Length)
        End If
        Return filePath
    End Function

    ''' <summary>
    ''' Verifies, or by default repairs and then verifies, the links between a company database and
    ''' a pmsur database, then optionally checks that neither file stays locked. Exit 1 for a
    ''' missing file, 2 when links fail, 3 when a lock probe fails.
    ''' </summary>
    Private Function RunPmsUrLinkMaintenance(parsed As Dictionary(Of String, String)) As Integer
        Dim pmsPath As String = GetArg(parsed, "--company", "")
        Dim pmsurPath As String = GetArg(parsed, "--pmsur", "")
        Dim pwd As String = GetArg(parsed, "--pwd", "")
        Dim verifyOnly As Boolean = GetFlag(parsed, "--verify-only")

        If String.IsNullOrWhiteSpace(pmsPath) OrElse Not File.Exists(pmsPath) Then
            WriteLine("PMS database not found: " & pmsPath)
            Return 1
        End If
        If String.IsNullOrWhiteSpace(pmsurPath) OrElse Not File.Exists(pmsurPath) Then
            WriteLine("PMSUR database not found: " & pmsurPath)
            Return 1
        End If

        WArea = Path.GetDirectoryName(Path.GetFullPath(pmsPath))
        ' A non-empty --pwd overwrites three password globals; without it they keep whatever they
        ' already hold.
        If Not String.IsNullOrEmpty(pwd) Then
            pms.D_pwd = pwd
            pms.D_pwdNW = pwd
            pms.D_pwdODAccdb = pwd
        End If

        Dim failure As String = String.Empty
        Dim linksOk As Boolean
        If verifyOnly Then
            linksOk = PmsUrLinkMaintenance.JK_VerifyPmsUrLinks(pmsPath, pmsurPath, failure)
        Else
            linksOk = PmsUrLinkMaintenance.JK_RepairAndVerifyPmsUrLinks(pmsPath, pmsurPath, failure)
        End If

        If Not linksOk Then
            WriteLine("PMSUR_LINK_MAINTENANCE_FAILED: " & failure.Replace(ChrW(13), " ").Replace(ChrW(10), " | "))
            Return 2
        End If

        ' The lock probe runs only after the links pass; the first file that cannot be opened
        ' exclusively supplies the reason.
        If GetFlag(parsed, "--lock-probe") Then
            Dim lockFailure As String = String.Empty
            If Not ProbeExclusiveFileAccess(pmsPath, lockFailure) OrElse Not ProbeExclusiveFileAccess(pmsurPath, lockFailure) Then
                WriteLine("PMSUR_LINK_LOCK_PROBE_FAILED: " & lockFailure)
                Return 3
            End If
        End If

        WriteLine("PMSUR link maintenance verified: " & Path.GetFileName(pmsPath) & " -> " & Path.GetFileName(pmsurPath))
        Return 0
    End Function

    ''' <summary>
    ''' Opens the file read-write with FileShare.None and closes it at once, writing nothing. Any
    ''' exception, whether a sharing violation, a missing file or denied access, counts as locked,
    ''' and failure receives the file name plus the exception text.
    ''' </summary>
    Private Function ProbeExclusiveFileAccess(filePath As String, ByRef failure As String) As Boolean
        Try
            Using stream As IO.FileStream = IO.File.Open(filePath, IO.FileMode.Open, IO.FileAccess.ReadWrite, IO.FileShare.None)
            End Using
            Return True
        Catch ex As Exception
            failure = Path.GetFileName(filePath) & " remains locked after maintenance: " & ex.Message
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Prints one sale invoice through the application's own print path without UI, once or
    ''' --repeat times, and checks that each run produced its PDF. Headless mode is signalled
    ''' through CliPrintTestState, which is reset before the run, before each iteration and in
    ''' Finally, so state from one iteration or a failure does not carry into the next. The ADODB
    ''' connection feeds LoadMain; the print step reads its settings through pms.ADOStrcnn.
    ''' </summary>
    Private Function RunSalePrintTest(parsed As Dictionary(Of String, String)) As Integer
        Dim dbPath As String = GetArg(parsed, "--db", "")
        Dim pwd As String = GetArg(parsed, "--pwd", "")
        Dim invoiceNo As String = GetArg(parsed, "--inv", "")
        Dim recordName As String = GetArg(parsed, "--record", "")
        Dim outputPath As String = GetArg(parsed, "--out", "")
        Dim loginOperator As String = GetArg(parsed, "--login", "CLI_TEST")
        ' Val reads the leading number, so "3x" gives 3 and "abc" gives 0, which is then raised to
        ' 1.
        Dim repeatCount As Integer = CInt(Val(GetArg(parsed, "--repeat", "1")))

        If String.IsNullOrWhiteSpace(dbPath) OrElse Not File.Exists(dbPath) Then
            WriteLine("Database not found: " & dbPath)
            Return 1
        End If
        If String.IsNullOrWhiteSpace(pwd) Then
            WriteLine("Missing required argument: --pwd")
            Return 1
        End If
        If String.IsNullOrWhiteSpace(invoiceNo) Then
            WriteLine("Missing required argument: --inv")
            Return 1
        End If
        If String.IsNullOrWhiteSpace(recordName) Then
            WriteLine("Missing required argument: --record")
            Return 1
        End If
        If String.IsNullOrWhiteSpace(outputPath) Then
            ' Default output sits beside the database with slashes in the invoice replaced by
            ' dashes: record R1 and invoice A/12 give R1_A-12.pdf.
            outputPath = Path.Combine(Path.GetDirectoryName(dbPath), recordName & "_" & invoiceNo.Replace("/", "-").Replace("\", "-") & ".pdf")
        End If
        If repeatCount <= 0 Then repeatCount = 1
        Dim outputDir As String = Path.GetDirectoryName(outputPath)
        If Not String.IsNullOrWhiteSpace(outputDir) AndAlso Not Directory.Exists(outputDir) Then
            Directory.CreateDirectory(outputDir)
        End If
        ' The log moves to the output folder, named from the record, the invoice and the start
        ' time, replacing any --log path.
        _logPath = Path.Combine(outputDir, "sale-print-test-" & recordName & "-" & invoiceNo.Replace("/", "-").Replace("\", "-") & "-" & DateTime.Now.ToString("yyyyMMdd-HHmmss") & ".log")

        WriteLine("Command: sale-print-test")
        WriteLine("Database: " & dbPath)
        WriteLine("Invoice: " & invoiceNo)
        WriteLine("Record: " & recordName)
        WriteLine("Output: " & outputPath)
        WriteLine("Repeat: " & repeatCount.ToString())

        Dim cn As ADODB.Connection = Nothing
        Dim lastPdfPath As String = outputPath
        Try
            CliPrintTestState.ResetHeadlessSalePrintState()
            pms.D_pwd = pwd
            pms.D_pwdNW = pwd
            pms.D_pwdODAccdb = pwd
            ' D_pwdOD is filled only when empty, unlike the other three password fields, which are
            ' always overwritten.
            If String.IsNullOrWhiteSpace(pms.D_pwdOD) Then pms.D_pwdOD = pwd
            pms.LoginOperator = loginOperator

            cn = New ADODB.Connection()
            cn.Open("Provider=Microsoft.ACE.OLEDB.12.0;Data Source=" & dbPath & ";Jet OLEDB:Database Password=" & pwd & ";Persist Security Info=False;")
            LoadMain(cn)

            For iteration As Integer = 1 To repeatCount
                Dim currentOutputPath As String = outputPath
                If repeatCount > 1 Then
                    ' With more than one run, each iteration gets its own numbered file: out.pdf
                    ' becomes out-run001.pdf, out-run002.pdf and so on. A single run uses the path
                    ' unchanged.
                    currentOutputPath = Path.Combine(outputDir, Path.GetFileNameWithoutExtension(outputPath) & "-run" & iteration.ToString("000") & Path.GetExtension(outputPath))
                End If
                lastPdfPath = currentOutputPath

                ' The per-iteration text log has the same name as the PDF with a .txt extension.
                Dim currentLogPath As String = Path.ChangeExtension(currentOutputPath, ".txt")
                CliPrintTestState.ResetHeadlessSalePrintState()
                CliPrintTestState.IsHeadlessSalePrintTest = True
                CliPrintTestState.HeadlessSalePrintOutputPath = currentOutputPath
                CliPrintTestState.HeadlessSalePrintLogPath = currentLogPath

                ' Old files are removed so the File.Exists check below shows that this iteration
                ' created the PDF; delete failures are ignored.
                Try
                    If File.Exists(currentOutputPath) Then File.Delete(currentOutputPath)
                Catch
                End Try
                Try
                    If File.Exists(currentLogPath) Then File.Delete(currentLogPath)
                Catch
                End Try

                WriteLine("Running in-process sale print path... iteration " & iteration.ToString() & "/" & repeatCount.ToString())
                Dim iterationStartedAt As Date = Date.Now
                RunSalePrintRecordDirect(recordName, invoiceNo)
                Dim iterationElapsedMs As Long = CLng((Date.Now - iterationStartedAt).TotalMilliseconds)
                WriteLine("Iteration " & iteration.ToString() & " finished in " & iterationElapsedMs.ToString() & " ms")
                ' The first iteration without output stops the loop with exit 2, and the remaining
                ' iterations do not run.
                If Not File.Exists(currentOutputPath) Then
                    WriteLine("Sale print test did not create output file on iteration " & iteration.ToString() & ".")
                    Return 2
                End If
            Next

            WriteLine("Sale print test completed.")
            WriteLine("Last PDF created: " & lastPdfPath)
            Return 0
        Catch ex As Exception
            WriteLine("SALE_PRINT_TEST_ERROR: " & ex.ToString())
            Return 1
        Finally
            ' The headless state is reset even after an exception, before the connection is
            ' closed.
            Try
                CliPrintTestState.ResetHeadlessSalePrintState()
            Catch
            End Try
            Try
                If cn IsNot Nothing Then cn.Close()
            Catch
            End Try
        End Try
    End Function

    ''' <summary>
    ''' Looks up the print layout row for recordName in distributionparameter and passes its
    ''' settings to PmsWindowPrint.SK_SaleInvoicePreview_NET for the invoice. headline10 names the
    ''' report file, which must exist under WArea. A missing record or report file throws, and
    ''' RunSalePrintTest reports that as exit 1.
    ''' </summary>
    Private Sub RunSalePrintRecordDirect(recordName As String, invoiceNo As String)
        ' Single quotes in the record name are doubled so the literal stays intact: a'b is sent as
        ' 'a''b'.
        Dim dt As DataTable = KbModCommonForAll.pmsFillDataTable("select headline10,remarksstyle,ProductOrder,customfooter,productheader,pheadertype,bottomlinestyle,line10,line11,line12,line13,line14,line15,InWordsPosition,printcreditadj,Hlinestyle,ExtraLines from distributionparameter where recordname='" & recordName.Replace("'", "''") & "'", pms.ADOStrcnn)
        If dt.Rows.Count = 0 Then Throw New Exception("Print record not found: " & recordName)

        Dim row As DataRow = dt.Rows(0)
        Dim reportHeader As String = row("headline10").ToString()
        Dim reportFullPath As String = IO.Path.Combine(WArea, reportHeader)
        If Not File.Exists(reportFullPath) Then Throw New FileNotFoundException("Report file not found.", reportFullPath)

        Dim kh As Integer = 0
        Dim ph As Integer = 0
        Dim phs As Integer = 0
        Dim tv As Integer = 0
        Dim l10 As Integer = 0
        Dim l11 As Integer = 0
        Dim l12 As Integer = 0
        Dim l13 As Integer = 0
        Dim l14 As Integer = 0

        ' The nine header and footer values are read only when customfooter is true; otherwise
        ' every one is passed as zero.
        If CBool(row("customfooter")) Then
            kh = CInt(Val(row("productheader").ToString))
            ph = CInt(Val(row("pheadertype").ToString))
            phs = CInt(Val(row("bottomlinestyle").ToString))
            tv = CInt(Val(row("line10").ToString))
            l10 = CInt(Val(row("line11").ToString))
            l11 = CInt(Val(row("line12").ToString))
            l12 = CInt(Val(row("line13").ToString))
            l13 = CInt(Val(row("line14").ToString))
            l14 = CInt(Val(row("line15").ToString))
        End If

        ' Stored 1 becomes 0 and stored 2 becomes 1; any other value, 0 or 3 included, passes
        ' through. Because the check for 1 runs first, a stored 2 ends as 1 and is not lowered
        ' again to 0.
        Dim inWordsPosition As Integer = CInt(Val(row("InWordsPosition").ToString))
        If inWordsPosition = 1 Then inWordsPosition = 0
        If inWordsPosition = 2 Then inWordsPosition = 1

        ' printcreditadj and Hlinestyle are passed as Booleans, so any nonzero numeric value
        ' counts as True.
        PmsWindowPrint.SK_SaleInvoicePreview_NET(reportHeader, invoiceNo, "SALE", "sale", "saledetail", 0, kh, phs, tv, l10, ph, l11, l12, l13, l14, 1, CInt(Val(row("ProductOrder").ToString)), inWordsPosition, CInt(Val(row("printcreditadj").ToString)) <> 0, CInt(Val(row("Hlinestyle").ToString)) <> 0, CInt(Val(row("ExtraLines").ToString)), 0)
    End Sub

    ''' <summary>
    ''' Rebuilds each pmsN.accdb in a numbered range from a start template. For every existing file
    ''' it makes a timestamped .bak backup, copies the start database to a uniquely named blank,
    ''' lets JK_Copymaster move the old data into the blank, carries over the Document number
    ''' property, and copies the blank over the original. Each number gets one CSV row in a report
    ''' named like the log with a .csv extension. Returns 2 if any file failed, 3 when maintenance
    ''' is not allowed here, 1 on bad arguments; missing files do not change the result.
    ''' </summary>
    Private Function RunCopyDbRange(parsed As Dictionary(Of String, String)) As Integer
        ' The folder defaults to the executable's folder, and the start database defaults to
        ' st_pmsw.accdb inside the chosen folder.
        Dim folder As String = GetArg(parsed, "--folder", My.Application.Info.DirectoryPath)
        Dim startPath As String = GetArg(parsed, "--start", IO.Path.Combine(folder, "st_pmsw.accdb"))
        Dim pwd As String = GetArg(parsed, "--pwd", "")
        Dim fromNo As Integer = CInt(Val(GetArg(parsed, "--from", "1")))
        Dim toNo As Integer = CInt(Val(GetArg(parsed, "--to", "1")))

        If String.IsNullOrWhiteSpace(folder) OrElse Not Directory.Exists(folder) Then
            WriteLine("Folder not found: " & folder)
            Return 1
        End If
        If Not IO.File.Exists(startPath) Then
            WriteLine("Start database not found: " & startPath)
            Return 1
        End If
        If String.IsNullOrWhiteSpace(pwd) Then
            WriteLine("Missing required argument: --pwd")
            Return 1
        End If
        ' Non-numeric --from reads as 0 and is rejected, as is --from 5 --to 3.
        If fromNo <= 0 OrElse toNo < fromNo Then
            WriteLine("Invalid range.")
            Return 1
        End If

        _logPath = IO.Path.Combine(folder, "copy-db-range-" & fromNo.ToString() & "-" & toNo.ToString() & "-" & DateTime.Now.ToString("yyyyMMdd-HHmmss") & ".log")
        Dim reportPath As String = IO.Path.ChangeExtension(_logPath, ".csv")
        WriteLine("Command: copy-db-range")
        WriteLine("Folder: " & folder)
        WriteLine("Start: " & startPath)
        WriteLine("Range: pms" & fromNo.ToString() & " to pms" & toNo.ToString())
        WriteLine("Report: " & reportPath)
        WArea = folder
        ' RunFromNode is true when local.accdb sits beside the executable; it and WArea are set
        ' before the maintenance gate is consulted.
        RunFromNode = IO.File.Exists(IO.Path.Combine(My.Application.Info.DirectoryPath, "local.accdb"))
        If Not JK_CanRunServerDatabaseMaintenance("Command-line Database Copy", False) Then
            WriteLine("Blocked: database copy must run from the PMS server/data folder.")
            Return 3
        End If
        pms.D_pwd = pwd
        pms.D_pwdNW = pwd
        pms.D_pwdODAccdb = pwd
        If String.IsNullOrWhiteSpace(pms.D_pwdOD) Then pms.D_pwdOD = pwd

        Dim exists As Integer = 0
        Dim updated As Integer = 0
        Dim failed As Integer = 0
        Dim missing As Integer = 0

        ' The report starts fresh with its header row; the per-second timestamp in its name keeps
        ' separate runs apart.
        IO.File.WriteAllText(reportPath, "File,Status,Backup,Message" & Environment.NewLine)
        For fileNo As Integer = fromNo To toNo
            Dim accdbPath As String = ResolvePmsDbPath(folder, fileNo)
            ' A missing number is recorded and counted but does not fail the run.
            If String.IsNullOrWhiteSpace(accdbPath) Then
                missing += 1
                AppendCsv(reportPath, "pms" & fileNo.ToString() & ".accdb", "Missing", "", "File not found")
                Continue For
            End If
            exists += 1

            Dim oldname As String = IO.Path.GetFileNameWithoutExtension(accdbPath)
            Dim oldmaster As String = IO.Path.Combine(folder, oldname)
            ' The file number plus a GUID makes the blank's name unique, so a leftover blank from
            ' another run does not collide.
            Dim blankmaster As String = IO.Path.Combine(folder, "blank_cli_" & fileNo.ToString() & "_" & Guid.NewGuid().ToString("N"))
            Dim blank As String = blankmaster & ".accdb"
            ' The backup name is the file name without extension followed by the current time as
            ' yyyyMMddHHmmss and .bak.
            Dim backup As String = IO.Path.Combine(folder, oldname & DateTime.Now.ToString("yyyyMMddHHmmss") & ".bak")
            Dim accdb As Microsoft.Office.Interop.Access.Dao.DBEngine = Nothing
            Dim startDb As Microsoft.Office.Interop.Access.Dao.Database = Nothing

            Try
                WriteLine("Copy Data started: " & IO.Path.GetFileName(accdbPath))
                ' The backup is taken before anything else touches the original.
                IO.File.Copy(accdbPath, backup, True)
                IO.File.Copy(startPath, blank, True)
                accdb = New Microsoft.Office.Interop.Access.Dao.DBEngine()
                ' The blank stays open through startDb and is passed to JK_Copymaster; oldmaster
                ' and blankmaster are paths without .accdb.
                startDb = accdb.Workspaces(0).OpenDatabase(blank, False, False, BuildPasswordToken(pwd))

                If Not JK_Copymaster(oldmaster, blankmaster, startDb, False, "Copy Data", "ACCDB", backup, False, "") Then
                    failed += 1
                    AppendCsv(reportPath, IO.Path.GetFileName(accdbPath), "Failed", backup, JK_LastCopyDbError)
                    WriteLine("Copy Data failed: " & IO.Path.GetFileName(accdbPath) & " " & JK_LastCopyDbError)
                    ' Continue For inside Try still runs Finally, so the blank is closed and
                    ' deleted and the original file is left as it was.
                    Continue For
                End If

                ' The blank must be closed before CopyDocumentNumber opens it again and before it
                ' is copied; clearing startDb keeps Finally from closing it a second time.
                Try
                    startDb.Close()
                Catch
                End Try
                startDb = Nothing
                CopyDocumentNumber(startPath, blank, pwd)
                ' The original is replaced only after the data and property copies succeeded; an
                ' earlier failure leaves it untouched, with the backup made anyway.
                IO.File.Copy(blank, accdbPath, True)
                updated += 1
                AppendCsv(reportPath, IO.Path.GetFileName(accdbPath), "Updated", backup, "")
                WriteLine("Copy Data completed: " & IO.Path.GetFileName(accdbPath))
            Catch ex As Exception
                failed += 1
                AppendCsv(reportPath, IO.Path.GetFileName(accdbPath), "Failed", backup, ex.Message)
                WriteLine("Copy Data failed: " & IO.Path.GetFileName(accdbPath) & " " & ex.Message)
            Finally
                Try
                    If startDb IsNot Nothing Then startDb.Close()
                Catch
                End Try
                Try
                    ' The blank is deleted on every outcome.
                    If IO.File.Exists(blank) Then IO.File.Delete(blank)
                Catch
                End Try
            End Try
        Next

        WriteLine("Range completed. Existing files: " & exists.ToString() & ", updated: " & updated.ToString() & ", failed: " & failed.ToString() & ", missing: " & missing.ToString())
        If failed > 0 Then Return 2
        Return 0
    End Function

    ''' <summary>
    ''' Tries the lower-case name, then the upper-case one, and returns an empty string when neither
    ''' exists.
    ''' </summary>
    Private Function ResolvePmsDbPath(folder As String, fileNo As Integer) As String
        Dim lowerPath As String = IO.Path.Combine(folder, "pms" & fileNo.ToString() & ".accdb")
        If IO.File.Exists(lowerPath) Then Return lowerPath
        Dim upperPath As String = IO.Path.Combine(folder, "PMS" & fileNo.ToString() & ".accdb")
        If IO.File.Exists(upperPath) Then Return upperPath
        Return String.Empty
    End Function

    Private Sub AppendCsv(reportPath As String, fileName As String, status As String, backupPath As String, message As String)
        Dim line As String = CsvValue(fileName) & "," & CsvValue(status) & "," & CsvValue(backupPath) & "," & CsvValue(message)
        IO.File.AppendAllText(reportPath, line & Environment.NewLine)
    End Sub

    ''' <summary>
    ''' Every field is quoted and embedded quotes are doubled: a"b is written as "a""b", and Nothing
    ''' as "".
    ''' </summary>
    Private Function CsvValue(value As String) As String
        If value Is Nothing Then value = String.Empty
        Return """" & value.Replace("""", """""") & """"
    End Function

    ''' <summary>
    ''' Copies the user-defined "Document number" property from the start database to the
    ''' destination, opening the start database read-only. If the destination lacks the property,
    ''' the assignment throws and the property is created as text from the value's string form. If
    ''' the start database lacks it, the read throws to the caller, which then counts the file as
    ''' failed.
    ''' </summary>
    Private Sub CopyDocumentNumber(startFile As String, destinationFile As String, pwd As String)
        Dim accdb As Microsoft.Office.Interop.Access.Dao.DBEngine = Nothing
        Dim startDb As Microsoft.Office.Interop.Access.Dao.Database = Nothing
        Dim accdbDb As Microsoft.Office.Interop.Access.Dao.Database = Nothing
        Try
            accdb = New Microsoft.Office.Interop.Access.Dao.DBEngine()
            startDb = accdb.Workspaces(0).OpenDatabase(startFile, False, True, BuildPasswordToken(pwd))
            accdbDb = accdb.Workspaces(0).OpenDatabase(destinationFile, False, False, BuildPasswordToken(pwd))

            Dim startProps As Microsoft.Office.Interop.Access.Dao.Properties = startDb.Containers("Databases").Documents("UserDefined").Properties
            Dim accdbProps As Microsoft.Office.Interop.Access.Dao.Properties = accdbDb.Containers("Databases").Documents("UserDefined").Properties
            Dim value As Object = startProps("Document number").Value
            Try
                accdbProps("Document number").Value = value
            Catch
                Dim prop As Microsoft.Office.Interop.Access.Dao.Property = accdbDb.CreateProperty("Document number", Microsoft.Office.Interop.Access.Dao.DataTypeEnum.dbText, value.ToString())
                accdbProps.Append(prop)
            End Try
        Finally
            Try
                If startDb IsNot Nothing Then startDb.Close()
            Catch
            End Try
            Try
                If accdbDb IsNot Nothing Then accdbDb.Close()
            Catch
            End Try
        End Try
    End Sub

    ''' <summary>
    ''' Copies every row of one table between two databases with DAO AddNew and Update, stopping at
    ''' the first failing row and naming it by invno, pno1 and batchno where those fields exist.
    ''' With --probe the destination is first copied to the probe path and the rows go into the
    ''' probe, leaving the --dst file unchanged. Exit 0 on success, 1 on missing arguments or an
    ''' unexpected error, 2 on a row failure, 3 when blocked.
    ''' </summary>
    Private Function RunCopyTableTest(parsed As Dictionary(Of String, String)) As Integer
        Dim sourcePath As String = GetArg(parsed, "--src", "")
        Dim destinationPath As String = GetArg(parsed, "--dst", "")
        Dim tableName As String = GetArg(parsed, "--table", "SaleDetail")
        Dim pwd As String = GetArg(parsed, "--pwd", "")
        Dim probePath As String = GetArg(parsed, "--probe", "")
        Dim clearDestination As Boolean = GetFlag(parsed, "--clear-dest")

        If String.IsNullOrWhiteSpace(sourcePath) OrElse String.IsNullOrWhiteSpace(destinationPath) Then
            WriteLine("Missing required arguments. --src and --dst are required.")
            ShowUsage()
            Return 1
        End If

        ' WArea comes from --dst before any probe swap, so the gate judges the real destination's
        ' folder.
        WArea = IO.Path.GetDirectoryName(IO.Path.GetFullPath(destinationPath))
        RunFromNode = IO.File.Exists(IO.Path.Combine(My.Application.Info.DirectoryPath, "local.accdb"))
        If Not JK_CanRunServerDatabaseMaintenance("Command-line Table Copy", False) Then
            WriteLine("Blocked: table copy must run against a database in the PMS server/data folder.")
            Return 3
        End If

        If Not String.IsNullOrWhiteSpace(probePath) Then
            ' An existing probe file is replaced.
            File.Copy(destinationPath, probePath, True)
            WriteLine("Probe database created: " & probePath)
            destinationPath = probePath
        End If

        ' The log is created beside the database that actually receives the rows.
        _logPath = Path.Combine(Path.GetDirectoryName(destinationPath), "cli-copy-test-" & DateTime.Now.ToString("yyyyMMdd-HHmmss") & ".log")
        WriteLine("Command: copy-table-test")
        WriteLine("Source: " & sourcePath)
        WriteLine("Destination: " & destinationPath)
        WriteLine("Table: " & tableName)
        WriteLine("Clear destination: " & clearDestination.ToString())
        WriteLine("Log: " & _logPath)

        Dim engine As Microsoft.Office.Interop.Access.Dao.DBEngine = Nothing
        Dim sourceDb As Microsoft.Office.Interop.Access.Dao.Database = Nothing
        Dim destDb As Microsoft.Office.Interop.Access.Dao.Database = Nothing
        Dim sourceRs As Microsoft.Office.Interop.Access.Dao.Recordset = Nothing
        Dim destRs As Microsoft.Office.Interop.Access.Dao.Recordset = Nothing
        Dim copied As Integer = 0

        Try
            engine = New Microsoft.Office.Interop.Access.Dao.DBEngine()
            ' Both databases are opened through the same workspace with the same password token.
            sourceDb = engine.Workspaces(0).OpenDatabase(sourcePath, False, False, BuildPasswordToken(pwd))
            destDb = engine.Workspaces(0).OpenDatabase(destinationPath, False, False, BuildPasswordToken(pwd))

            WriteLine("Source row count: " & GetCount(sourceDb, tableName).ToString())
            WriteLine("Destination row count before: " & GetCount(destDb, tableName).ToString())

            If clearDestination Then
                ' Clearing happens before the source recordset is opened, so the copy lands in an
                ' empty table.
                destDb.Execute("DELETE FROM [" & tableName & "]")
                WriteLine("Destination table cleared.")
            End If

            ' A snapshot is enough for reading; the destination needs a dynaset to accept AddNew.
            sourceRs = sourceDb.OpenRecordset("SELECT * FROM [" & tableName & "]", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenSnapshot)
            destRs = destDb.OpenRecordset("SELECT * FROM [" & tableName & "]", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)

            While Not sourceRs.EOF
                ' The counter rises before the attempt, so an error reports the 1-based number of
                ' the failing row.
                copied += 1
                Try
                    destRs.AddNew()
                    ' Fields are matched by position, not by name, so the destination must have at
                    ' least as many columns in the same order; a destination with fewer columns
                    ' fails on the first row.
                    For i As Integer = 0 To sourceRs.Fields.Count - 1
                        destRs.Fields(i).Value = sourceRs.Fields(i).Value
                    Next
                    ' Update type 1 is DAO's regular update, and False does not force overwriting
                    ' of changes made by others.
                    destRs.Update(1, False)
                Catch ex As Exception
                    Dim rowId As String = DescribeRow(sourceRs)
                    WriteLine("COPY_ERROR at row " & copied.ToString() & " " & rowId & " -> " & ex.Message)
                    ' Returning inside Try still runs Finally, which closes everything; rows added
                    ' before the failure stay in the destination.
                    Return 2
                End Try

                ' Progress is logged once every 1000 rows.
                If (copied Mod 1000) = 0 Then
                    WriteLine("Copied rows: " & copied.ToString())
                End If

                sourceRs.MoveNext()
            End While

            WriteLine("Copy completed.")
            WriteLine("Destination row count after: " & GetCount(destDb, tableName).ToString())
            Return 0
        Catch ex As Exception
            WriteLine("RUN_ERROR: " & ex.ToString())
            Return 1
        Finally
            Try
                If sourceRs IsNot Nothing Then sourceRs.Close()
            Catch
            End Try

            Try
                If destRs IsNot Nothing Then destRs.Close()
            Catch
            End Try

            Try
                If sourceDb IsNot Nothing Then sourceDb.Close()
            Catch
            End Try

            Try
                If destDb IsNot Nothing Then destDb.Close()
            Catch
            End Try
        End Try
    End Function

    ''' <summary>
    ''' Returns the table's row count read through Val; the recordset is closed even when the query
    ''' throws, and the exception reaches the caller.
    ''' </summary>
    Private Function GetCount(db As Microsoft.Office.Interop.Access.Dao.Database, tableName As String) As Integer
        Dim rs As Microsoft.Office.Interop.Access.Dao.Recordset = Nothing
        Try
            rs = db.OpenRecordset("SELECT COUNT(*) AS Cnt FROM [" & tableName & "]", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenSnapshot)
            Return CInt(Val(rs.Fields("Cnt").Value.ToString()))
        Finally
            Try
                If rs IsNot Nothing Then rs.Close()
            Catch
            End Try
        End Try
    End Function

    ''' <summary>
    ''' Builds a label such as "invno=12 pno1=7" from whichever key fields exist; any error yields
    ''' an empty string, so reporting a failed row never throws.
    ''' </summary>
    Private Function DescribeRow(rs As Microsoft.Office.Interop.Access.Dao.Recordset) As String
        Try
            Dim parts As New List(Of String)
            If HasField(rs, "invno") Then parts.Add("invno=" & SafeValue(rs.Fields("invno").Value))
            If HasField(rs, "pno1") Then parts.Add("pno1=" & SafeValue(rs.Fields("pno1").Value))
            If HasField(rs, "batchno") Then parts.Add("batchno=" & SafeValue(rs.Fields("batchno").Value))
            Return String.Join(" ", parts.ToArray())
        Catch
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Asking a DAO Fields collection for an absent name throws, so reaching Return True means the
    ''' field exists.
    ''' </summary>
    Private Function HasField(rs As Microsoft.Office.Interop.Access.Dao.Recordset, fieldName As String) As Boolean
        Try
            Dim ignored As Object = rs.Fields(fieldName).Name
            Return True
        Catch
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Null and DBNull show as "&lt;null&gt;"; other values are trimmed.
    ''' </summary>
    Private Function SafeValue(value As Object) As String
        If value Is Nothing OrElse IsDBNull(value) Then Return "<null>"
        Return value.ToString().Trim()
    End Function

    ''' <summary>
    ''' A blank password gives an empty connect string; otherwise the DAO form ";pwd=" followed by
    ''' the password.
    ''' </summary>
    Private Function BuildPasswordToken(pwd As String) As String
        If String.IsNullOrWhiteSpace(pwd) Then Return ""
        Return ";pwd=" & pwd
    End Function

    ''' <summary>
    ''' Reads "--name value" pairs into a case-insensitive dictionary. "--cmd x --verify-only --from
    ''' 3" gives cmd=x, --verify-only=true, --from=3. A repeated key keeps its last value, stray
    ''' tokens without a key are skipped, and a value that itself begins with "--" is read as the
    ''' next key.
    ''' </summary>
    Private Function ParseArgs(args As System.Collections.ObjectModel.ReadOnlyCollection(Of String)) As Dictionary(Of String, String)
        Dim dict As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
        Dim i As Integer = 0
        While i < args.Count
            Dim name As String = args(i)
            If name.StartsWith("--") Then
                If i + 1 < args.Count AndAlso Not args(i + 1).StartsWith("--") Then
                    dict(name) = args(i + 1)
                    i += 2
                Else
                    dict(name) = "true"
                    i += 1
                End If
            Else
                i += 1
            End If
        End While
        Return dict
    End Function

    Private Function GetArg(parsed As Dictionary(Of String, String), key As String, defaultValue As String) As String
        If parsed.ContainsKey(key) Then Return parsed(key)
        Return defaultValue
    End Function

    ''' <summary>
    ''' True when the key is present with the value "true" in any case or an empty value;
    ''' "--verify-only yes" gives False.
    ''' </summary>
    Private Function GetFlag(parsed As Dictionary(Of String, String), key As String) As Boolean
        If Not parsed.ContainsKey(key) Then Return False
        Return String.Equals(parsed(key), "true", StringComparison.OrdinalIgnoreCase) OrElse parsed(key) = ""
    End Function

    ''' <summary>
    ''' Null becomes an empty string, so callers can compare without a null check.
    ''' </summary>
    Private Function SafeLower(value As String) As String
        If value Is Nothing Then Return ""
        Return value.Trim().ToLowerInvariant()
    End Function

    ''' <summary>
    ''' Lists the arguments of each command, followed by sample invocations.
    ''' </summary>
    Private Sub ShowUsage()
        WriteLine("Usage:")
        WriteLine("  Pmsw_Gst.exe --cmd copy-table-test --src <source.accdb> --dst <dest.accdb> --table SaleDetail --pwd <password> [--clear-dest] [--probe <probe.accdb>]")
        WriteLine("  Pmsw_Gst.exe --cmd copy-db-range --folder <folder> --start <st_pmsw.accdb> --from 34 --to 153 --pwd <password>")
        WriteLine("  Pmsw_Gst.exe --cmd sale-print-test --db <pms.accdb> --pwd <password> --inv <invoice> --record <print-record> [--out <file.pdf>] [--login <name>] [--repeat <count>]")
        WriteLine("  Pmsw_Gst.exe --cmd pmsur-link-maintenance --company <pmsN.accdb> --pmsur <pmsurN.accdb> [--pwd <password>] [--verify-only] [--lock-probe] [--log <file>]")
        WriteLine("  Pmsw_Gst.exe --cmd pmsur-copy-test --source <pmsurN.accdb> --template <st_pmsur.accdb> --output <new.accdb> [--pwd <password>] [--log <file>]")
        WriteLine("  Pmsw_Gst.exe --cmd pmsur-link-lock-release-test --company <pmsN.accdb> --pmsur <pmsurN.accdb> [--log <file>]")
        WriteLine("  Pmsw_Gst.exe --cmd pmsur-refresh-test --source <pmsurN.accdb> [--simulate-lock] [--pwd <password>] [--log <file>]")
        WriteLine("Examples:")
        WriteLine("  Pmsw_Gst.exe --cmd copy-table-test --src C:\a.accdb --dst C:\b.accdb --table SaleDetail --pwd secret --clear-dest")
        WriteLine("  Pmsw_Gst.exe --cmd saledetail-copy-test --src C:\a.accdb --dst C:\start.accdb --pwd secret --probe C:\probe.accdb --clear-dest")
        WriteLine("  Pmsw_Gst.exe --cmd copy-db-range --folder C:\PMS --start C:\PMS\st_pmsw.accdb --from 34 --to 153 --pwd secret")
        WriteLine("  Pmsw_Gst.exe --cmd sale-print-test --db C:\PMS\pms147.accdb --pwd secret --inv K-32096 --record C9_Sale_HF --out C:\Temp\K-32096-C9.pdf")
    End Sub

    ''' <summary>
    ''' Prefixes every message with the current time. Console and log write failures are ignored, so
    ''' logging never stops a command; each call opens and closes the log file.
    ''' </summary>
    Public Sub WriteLine(message As String)
        Dim prefixed As String = DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss") & " " & message
        Try
            Console.WriteLine(prefixed)
        Catch
        End Try
        If Not String.IsNullOrWhiteSpace(_logPath) Then
            Try
                File.AppendAllText(_logPath, prefixed & Environment.NewLine)
            Catch
            End Try
        End If
    End Sub

End Module
