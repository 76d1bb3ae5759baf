' Refreshes the company's Access databases by copying their data into fresh template files and
' swapping the result in for the live file. CopyDb is the entry point for the main database. It
' stops the main form's timers, closes every open DAO and OleDb handle, copies data into
' WArea\blank.accdb and replaces the live file. When allow is 1 it then calls CopyVatDatabaseMain
' and the other per-database refresh routines. CopyVatDatabaseMain and CopyDBVatMaster report
' failure through the shared JK_LastCopyDbError text, which CopyDb collects before showing a
' single success or failure message.
Imports System.IO
Imports Microsoft.Office.Interop
Imports System.Collections.Generic

Partial Module Module10

    ''' <summary>
    ''' Returns True without refreshing only when allow is 0 and KFullBackup.FieldMatchLessK returns
    ''' False; any nonzero allow always goes on to CopyDBVatMaster. Failures return False and leave
    ''' the reason in JK_LastCopyDbError.
    ''' </summary>
    Function CopyVatDatabaseMain(Optional allow As Integer = 0) As Boolean
        Dim TS_DbFile As String
        Dim TS_NewDbFile As String
        Dim allowVatCopy As Boolean

        Try
            If JK_BlockDatabaseCopyAtNode("VAT database refresh", False) Then
                JK_LastCopyDbError = "VAT database refresh is allowed only on the server."
                Return False
            End If

            TS_DbFile = Path.Combine(WArea, "st_pmswt.accdb")
            TS_NewDbFile = pms.File2 & ".accdb"
            If Not File.Exists(TS_DbFile) Then
                JK_LastCopyDbError = "VAT template database not found: " & TS_DbFile
                Return False
            End If

            ' A missing live VAT file is first created from the template, and its caches are
            ' dropped, so the refresh below always has a source to read.
            If Not File.Exists(TS_NewDbFile) Then
                File.Copy(TS_DbFile, TS_NewDbFile, False)
                pms.JK_InvalidateStartupDatabaseCaches(TS_NewDbFile)
            End If

            allowVatCopy = False
            If allow = 0 Then
                ' The variable name reads inverted: True here means "skip the refresh and report
                ' success".
                allowVatCopy = Not KFullBackup.FieldMatchLessK(WArea & "\st_pmswt", pms.File2)
            End If

            If allowVatCopy Then
                Return True
            End If

            If Not CopyDBVatMaster() Then
                Return False
            End If

            pms.JK_InvalidateStartupDatabaseCaches(TS_NewDbFile)
            Return True
        Catch ex As Exception
            JK_LastCopyDbError = "VAT database refresh failed for " & pms.File2 & ": " & ex.Message
            LogMessage(JK_LastCopyDbError, "CopyVatDatabaseMain", "company.vb")
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Rebuilds the VAT database (pms.File2 &amp; ".accdb") from WArea\st_pmswt.accdb. The template
    ''' is copied to WArea\blankt.accdb and the live data is copied into it with the live file's own
    ''' password. The filled copy is then swapped in for the live file. Two backups are taken: a
    ''' unique ".Old" copy before data transfer and a unique ".bak" during the swap. Any failure
    ''' leaves blankt.accdb to JK_PreserveFailedCopyDatabase rather than discarding it.
    ''' </summary>
    Function CopyDBVatMaster() As Boolean
        Dim MainDatabaseName As String
        Dim VatCopyBaseName As String
        Dim VatCopyDatabasePath As String
        Dim SourceVatDatabasePath As String
        Dim VatRefreshDatabasePath As String
        Dim VatCopyPassword As String
        Dim VatBackupPath As String
        Dim VatSourcePasswordKnownResult As String
        Dim VatCreateResult As String
        Dim VatSwapBackupPath As String

        MainDatabaseName = pms.File2
        VatCopyBaseName = Path.Combine(WArea, "blankt")
        VatCopyDatabasePath = VatCopyBaseName & ".accdb"
        Try
            If JK_BlockDatabaseCopyAtNode("VAT database refresh", False) Then
                JK_LastCopyDbError = "VAT database refresh is allowed only on the server."
                Return False
            End If

            SourceVatDatabasePath = MainDatabaseName & ".accdb"
            VatRefreshDatabasePath = Path.Combine(WArea, "st_pmswt.accdb")
            If Not File.Exists(SourceVatDatabasePath) Then
                Throw New FileNotFoundException("VAT source database not found.", SourceVatDatabasePath)
            End If

            If Not File.Exists(VatRefreshDatabasePath) Then
                Throw New FileNotFoundException("VAT template database not found.", VatRefreshDatabasePath)
            End If

            VatCopyPassword = String.Empty
            ' The detected password is written into VatCopyPassword, and JK_Copymaster uses it to
            ' read the live data.
            If Not JK_DetectAccdbCopyPassword(SourceVatDatabasePath, VatCopyPassword, pms.D_pwd) Then
                Throw New IOException("VAT source database could not be opened with a known password: " & SourceVatDatabasePath)
            End If

            ' Handles on both files are released before the exclusivity probe, so this process's
            ' own connections do not make the probe fail.
            JK_ReleaseDatabaseFileHandles(SourceVatDatabasePath, VatCopyDatabasePath)
            VatSourcePasswordKnownResult = String.Empty
            ' VatSourcePasswordKnownResult receives the probe's message text, which is appended to
            ' the exception on failure; the same variable is reused by the later probes.
            If Not JK_ProbeAccdbExclusiveAccess(SourceVatDatabasePath, VatCopyPassword, VatSourcePasswordKnownResult, 4, 400) Then
                Throw New IOException("VAT refresh stopped before copy. " & VatSourcePasswordKnownResult)
            End If

            File.Copy(VatRefreshDatabasePath, VatCopyDatabasePath, True)
            VatBackupPath = JK_GetUniqueBackupPath(MainDatabaseName, ".Old")
            ' Overwrite is False, so a name collision throws instead of replacing an earlier
            ' backup; the unique-path helper is relied on to avoid that.
            File.Copy(SourceVatDatabasePath, VatBackupPath, False)
            If Not JK_Copymaster(MainDatabaseName, VatCopyBaseName, Nothing, False, "Copy VAT Data", "ACCDB", "", True, VatCopyPassword) Then
                If File.Exists(VatCopyDatabasePath) Then JK_PreserveFailedCopyDatabase(VatCopyDatabasePath)
                Return False
            End If

            JK_ReleaseDatabaseFileHandles(SourceVatDatabasePath, VatCopyDatabasePath)
            ' Exclusivity is checked again after the data copy, because another user may have
            ' opened the live file while JK_Copymaster ran.
            If Not JK_ProbeAccdbExclusiveAccess(SourceVatDatabasePath, VatCopyPassword, VatSourcePasswordKnownResult, 4, 400) Then
                Throw New IOException("VAT refresh stopped before database replacement. " & VatSourcePasswordKnownResult)
            End If

            VatCreateResult = String.Empty
            ' VatCreateResult receives the copy's detected password, not a status; it is what the
            ' next probe opens the copy with.
            If Not JK_DetectAccdbCopyPassword(VatCopyDatabasePath, VatCreateResult, pms.D_pwd) Then
                Throw New IOException("VAT copied database could not be opened with a known password: " & VatCopyDatabasePath)
            End If

            If Not JK_ProbeAccdbExclusiveAccess(VatCopyDatabasePath, VatCreateResult, VatSourcePasswordKnownResult, 4, 400) Then
                Throw New IOException("VAT copied database is not ready for replacement. " & VatSourcePasswordKnownResult)
            End If

            VatSwapBackupPath = JK_GetUniqueBackupPath(MainDatabaseName, ".bak")
            JK_SwapDatabaseWithBackup(VatCopyDatabasePath, SourceVatDatabasePath, VatSwapBackupPath, 10, 1000)
            ' The swap itself does not report success, so this check decides whether the live file
            ' is usable afterwards.
            If Not JK_EnsureLiveDatabaseAfterSwap(SourceVatDatabasePath, VatCopyDatabasePath, VatSwapBackupPath) Then
                Throw New IOException("Failed to swap VAT database into place: " & SourceVatDatabasePath)
            End If

            pms.JK_InvalidateStartupDatabaseCaches(SourceVatDatabasePath)
            Return True
        Catch ex As Exception
            JK_LastCopyDbError = "VAT database refresh failed for " & MainDatabaseName & ": " & ex.Message
            LogMessage(JK_LastCopyDbError, "CopyDBVatMaster", "company.vb")
            If File.Exists(VatCopyDatabasePath) Then JK_PreserveFailedCopyDatabase(VatCopyDatabasePath)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Rebuilds the main database at pms.fileName from the WArea\st_pmsw.accdb template, keeping a
    ''' timestamped ".Old" copy and a unique ".bak" backup. Errors are ignored throughout (On Error
    ''' Resume Next) except while opening the working copy, where handler l1 applies. The form
    ''' timers and picture state saved below are restored on the normal path, the subEnd path and
    ''' the missing-template path.
    ''' </summary>
    Public Sub CopyDb(Optional ByVal allow As Integer = 0)
        On Error Resume Next
        If JK_BlockDatabaseCopyAtNode("Copy Data", True) Then Exit Sub

        Dim Flag As Boolean = False
        Dim oldfile, totalCount As String
        Dim mrow, mcol As Integer
        Dim FilesObj As IWshRuntimeLibrary.FileSystemObject
        Dim updatedcol1, updatedcol2, updatedcol3 As String
        Dim Flag1 As Boolean
        updatedcol1 = ""
        Dim InvoiceNoSeries As MsgBoxResult
        Dim fName As String = ""
        Dim dbOpenType As String = "ACCDB"
        If RunFromNode = True Then
            MsgBox("Re-Arrange Is Not allowed at Node." & vbCr & "Please run Re-Arrange at Server.", MsgBoxStyle.Information, "PMS: Re-Arrange")
            Exit Sub
        End If
        Dim Db As Microsoft.Office.Interop.Access.Dao.Database
        Dim DBName As String
        DBName = ""
        Dim DestDb As Microsoft.Office.Interop.Access.Dao.Database

        fName = pms.fileName

        InvoiceNoSeries = JK_ModCustomeMsgBox.ShowCustomeMsgBoxJK("!!! Copy Data !!!", "Yes,No", "PMS", "", 1, JK_ModCustomeMsgBox.enmMsgBoxStyle.MsgWarning, 0, Nothing, Nothing, "", True, 3)
        ' Only a Cancel result stops here; any other answer continues with the copy.
        If InvoiceNoSeries = MsgBoxResult.Cancel Then
            Exit Sub
        End If
        ' Leftover working copies are cleared first, so JK_HasCopyWorkingDatabase at the end
        ' reflects only this run.
        JK_DeleteCopyWorkingDatabases()

        'Copy data 
        Flag = False
        ' Flag starts as the validation result; execution continues only when it is True, and Flag
        ' is reused below for the file type.
        Flag = KFullBackup.JK_ValidateCopyDb(WArea & "\st_pmsw", pms.fileName)
        If Not Flag Then
            MsgBox("Your Start Is Older Than " & pms.fileName.Substring(pms.fileName.LastIndexOf("\") + 1).ToUpper & "." & vbCrLf & "In This Situation Copy Data Will Corrupt Your Data," & vbCrLf & "So First Update Your Start With Latest Start And Do Copy Data.", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        pms.ManipulateAndDeleteLrDispatchTable()

        Dim DBckstatus As Boolean
        Dim DTimerStatus As Boolean
        Dim Timer2Status As Boolean
        Dim Timer3Status As Boolean
        Dim Timer4Status As Boolean
        Dim Timer5Status As Boolean
        Dim Timer6Status As Boolean
        Dim Timer7Status As Boolean
        Dim TimerSaver As Boolean
        Dim Picture1Status As Boolean
        ' Visibility and timer states are captured before being turned off, so asSetTimerSetting
        ' can put back exactly what the user had.
        DBckstatus = pms.MDIForm1.Picture1.Visible
        DTimerStatus = pms.MDIForm1.Timer1.Enabled
        Timer2Status = pms.MDIForm1.Timer2.Enabled
        Timer3Status = pms.MDIForm1.Timer3.Enabled
        Timer4Status = pms.MDIForm1.Timer4.Enabled
        Timer5Status = pms.MDIForm1.Timer5.Enabled
        Timer6Status = pms.MDIForm1.Timer6.Enabled
        Timer7Status = pms.MDIForm1.Timer7.Enabled
        TimerSaver = pms.MDIForm1.TimerSaver.Enabled
        pms.MDIForm1.Picture1.Visible = False
        pms.MDIForm1.Picture1.Visible = False
        pms.MDIForm1.WebBrowser1.Visible = False

        JK_ModUserRightGlobalfunction.pmsmarquee.ProcessClose()
        pms.MDIForm1.Timer1.Enabled = False
        pms.MDIForm1.Timer2.Enabled = False
        pms.MDIForm1.Timer3.Enabled = False
        pms.MDIForm1.Timer4.Enabled = False
        pms.MDIForm1.Timer5.Enabled = False
        pms.MDIForm1.Timer6.Enabled = False
        pms.MDIForm1.Timer7.Enabled = False
        pms.MDIForm1.TimerSaver.Enabled = False



        If Dir(WArea & "\st_pmsw.accdb", FileAttribute.Normal) = "" Then
            MsgBox("Cannot Re-Arrange File", MsgBoxStyle.SystemModal + MsgBoxStyle.Critical)
            asSetTimerSetting(DTimerStatus, Timer2Status, Timer3Status, Timer4Status, Timer5Status, Timer6Status, Timer7Status, TimerSaver, DBckstatus)
            Exit Sub
        Else
            pms.as_breakInvoiceINSeriesAndCSNO(enmTableTypeForInvoiceBreaking.BreakInvoice_MONEY_RECIEPT, "", #1/1/1001#, #1/1/1001#, "")
        End If

        FilesObj = New IWshRuntimeLibrary.FileSystemObject
        ' The template is copied to blank.accdb, overwriting any previous one; filename below
        ' holds this path without its extension, because JK_Copymaster takes base names.
        FilesObj.CopyFile(WArea & "\st_pmsw.accdb", WArea & "\blank.accdb", True)
        Dim filename As String
        filename = WArea & "\blank"
        Dim ht As Hashtable
        ht = New Hashtable
        Dim user As Object
        Dim G_con11 As System.Data.OleDb.OleDbConnection
        Dim G_con12 As System.Data.OleDb.OleDbConnection
        Dim G_con13 As System.Data.OleDb.OleDbConnection
        For Each user In ht
            G_con11 = New System.Data.OleDb.OleDbConnection
            G_con11 = ht(pms.ADOStrcnn)
            G_con11.Dispose()
            G_con11 = Nothing

            G_con12 = New System.Data.OleDb.OleDbConnection
            G_con12 = ht(ModFunctions.ADOStrcnn2)
            G_con12.Dispose()
            G_con12 = Nothing

            G_con13 = New System.Data.OleDb.OleDbConnection
            G_con13 = ht(pms.ADOStrcnn3)
            G_con13.Dispose()
            G_con13 = Nothing
        Next
        ' Every DAO and OleDb handle on the live file is closed and both DAO engines are reset
        ' before the file is copied, so the copy and the later replacement are not blocked by this
        ' process.
        SafeCloseDaoDb(pms.Db)
        SafeCloseAdoConnection(G_Con)
        SafeCloseOleDbConnection(G_con1)
        SafeCloseAdoConnection(G_Con2)
        ResetDefaultDaoEngine()
        ResetAccessDaoEngine()

        DAODBEngine_definst = New Microsoft.Office.Interop.Access.Dao.DBEngine
        AccessApplication_definst = New Microsoft.Office.Interop.Access.Dao.DBEngine

        pmsessgb.DisposeOleCon()
        SafeCloseOleDbConnection(G_Con5_TaxDB)
        ' Year, month, day, hour and minute are joined without zero padding: month 3, day 5, hour
        ' 9, minute 7 append "3597" after the year. A second run in the same minute therefore
        ' overwrites the same ".Old" file, since CopyFile is called with overwrite True.
        totalCount = Year(Today).ToString.Trim & Month(Today).ToString.Trim & DateAndTime.Day(Today).ToString.Trim & Hour(TimeOfDay).ToString.Trim & Minute(TimeOfDay).ToString.Trim

        oldfile = WArea & "\" & totalCount & ".Old"

        ' Flag becomes True for an .accdb and False for an .mdb, which also switches dbOpenType
        ' for the error handler. If neither file exists, Flag stays True from validation and the
        ' ACCDB branch runs.
        If FilesObj.FileExists(fName & ".accdb") Then
            Flag = True

            FilesObj.CopyFile(fName & ".accdb", oldfile, True)
            pms.Db = Nothing
        ElseIf FilesObj.FileExists(fName & ".mdb") Then
            Flag = False
            dbOpenType = "MDB"

            FilesObj.CopyFile(fName & ".mdb", oldfile, True)
            pms.Db = Nothing
        End If
        ' Only this open runs under handler l1. The Resume cases there re-run this line after
        ' VerPass, and Resume Next continues after it.
        On Error GoTo l1
        DestDb = TryOpenAccdb(filename & ".accdb", D_pwd, True, 8, 400)
        On Error Resume Next
        'Copy all record ot blank.accdb
        If Flag Then
            SafeCloseDaoDb(pms.Db)
            SafeCloseDaoDb(DestDb)
            DestDb = TryOpenAccdb(filename & ".accdb", D_pwd, False, 8, 400)
            If Not JK_Copymaster(fName, filename, DestDb, False, "Copy Data", "ACCDB", oldfile, True, "") Then
                SafeCloseDaoDb(DestDb)
                GoTo subEnd
            End If
        Else
            SafeCloseDaoDb(pms.Db)
            SafeCloseDaoDb(DestDb)
            DestDb = TryOpenAccdb(filename & ".accdb", D_pwd, False, 8, 400)
            If Not JK_Copymaster(fName, filename, DestDb, False, "", "MDB", oldfile, True, "") Then
                SafeCloseDaoDb(DestDb)
                GoTo subEnd
            End If
        End If
        SafeCloseDaoDb(pms.Db)
        SafeCloseDaoDb(DestDb)
        ' The document number is carried from the template into the filled copy before that copy
        ' replaces the live file, then synced again into the replaced file.
        JK_CopyStartDbDocumentNumber(WArea & "\st_pmsw.accdb", filename & ".accdb")
        TryDeleteLockFiles("*.ldb")
        TryDeleteLockFiles("*.laccdb")

        Dim dbOldFinalPath As String = JK_GetUniqueBackupPath(pms.fileName, ".bak")
        ' The filled blank.accdb replaces pms.fileName, with the replaced file kept at a unique
        ' ".bak" path. Flag tells the helper whether the source was .accdb.
        JK_ReplaceLiveDatabaseAfterCopy(filename & ".accdb", pms.fileName, Flag, dbOldFinalPath, 10, 1000)
        JK_SyncStartDbDocumentNumber(WArea & "\st_pmsw.accdb", pms.fileName & ".accdb")

        Dim mystart As String = ""
        Dim file As IWshRuntimeLibrary.File
        ' start.accdb is renamed to "start" plus its own last-modified date as ddMMyy, and only
        ' when st_pmsw.accdb also exists. Under Resume Next a failed rename, for example when that
        ' name already exists, is skipped silently.
        If FilesObj.FileExists(WArea & "\st_pmsw.accdb") And FilesObj.FileExists(WArea & "\start.accdb") Then
            file = FilesObj.GetFile(WArea & "\start.accdb")
            Dim LastModify As Date
            LastModify = file.DateLastModified
            file = Nothing
            mystart = "start" & Microsoft.VisualBasic.Compatibility.VB6.Format(LastModify, "ddMMyy") & ".accdb"
            Rename(WArea & "\start.accdb", WArea & "\" & mystart)
        End If
        FilesObj = Nothing
        Dim errmsg As New List(Of String)
        ' Of these refreshes, only the VAT and UR results are checked and added to errmsg. The
        ' manufacturing refresh always receives 0 rather than allow.
        If allow = 1 Then
            'RefreshingVat
            JK_Modprogress.JK_ReSetProgressbar("", "Refresh DataBase", 0, 0, "Refreshing VAT database...", -1)
            ' allow is 1 here, so CopyVatDatabaseMain skips its up-to-date check and always
            ' rebuilds through CopyDBVatMaster.
            If Not CopyVatDatabaseMain(allow) Then errmsg.Add(JK_LastCopyDbError)

            'RefreshingUR
            JK_Modprogress.JK_ReSetProgressbar("", "Refresh DataBase", 0, 0, "Refreshing UR database...", -1)
            If Not CopyUrDatabaseMain(allow) Then errmsg.Add(JK_LastCopyDbError)

            'RefreshingTax
            JK_Modprogress.JK_ReSetProgressbar("", "Refresh DataBase", 0, 0, "Refreshing Tax database...", -1)
            CopyTaxDatabaseMain(allow)

            ' Mfg database refresh
            JK_Modprogress.JK_ReSetProgressbar("", "Refresh DataBase", 0, 0, "Refreshing manufacturing database...", -1)

            JK_CopyMfgDatabaseMain(0)
            JK_Modprogress.JK_ReSetProgressbar("", "Refresh DataBase", 0, 0, "Refreshing temporary database...", -1)

            JK_CopyTmpDatabaseMain(allow)
        End If
        'fixing pms_urlink

        Dim JK_LastUrLinkError As String = ""
        If Not JK_RepairAndVerifyPmsUrLinks(pms.fileName, pms.file4, JK_LastUrLinkError) Then
            errmsg.Add(JK_LastUrLinkError)
        End If

        System.Threading.Thread.Sleep(500)
        ' A working database left behind by any step, or any collected error, turns the result
        ' into a failure. JK_LastCopyDbError is overwritten with all collected messages joined by
        ' line breaks.
        If JK_HasCopyWorkingDatabase() OrElse errmsg.Count > 0 Then
            JK_LastCopyDbError = String.Join(vbCrLf, errmsg.ToArray)
            JK_ShowCopyDataFailedAlert()
        Else
            JK_ModCustomeMsgBox.ShowCustomeMsgBoxJK("Database Copied Successfully.", "OK", "DataBase Re-Arrange", "", 1, JK_ModCustomeMsgBox.enmMsgBoxStyle.MsgSuccess, 0, Nothing, Nothing, "", True, 3)
        End If

        ' The live database is reopened and reloaded before indexes and link tables are rebuilt,
        ' because those steps work on the new file.
        pms.Dbopen()
        pms.LoadMainjk()

        CreateIndexForTaxAcDetailsTable()

        CreateLinkTablejk()
        JK_CreateLinkTableForTmp()
        JK_CreateLinkTableForMFG()


        System.Windows.Forms.Application.DoEvents()

        Dim objJK_CrystalConfigurationUpdation As New JK_CrystalConfigurationUpdation
        objJK_CrystalConfigurationUpdation.CopyCrystal13SettingRecord()
        objJK_CrystalConfigurationUpdation.CopyMasterRecord(False)

        ' Timers are restored only after links and Crystal settings are rebuilt, so timer handlers
        ' do not run against a half-linked database.
        asSetTimerSetting(DTimerStatus, Timer2Status, Timer3Status, Timer4Status, Timer5Status, Timer6Status, Timer7Status, TimerSaver, DBckstatus)

        CreateLinkTablejk()
Exit Sub
' Reached when JK_Copymaster fails. The live file has not been replaced yet, so only the working
' copy is kept for inspection before the prior state is restored and the live database reopened.
subEnd:
        On Error Resume Next
        SafeCloseDaoDb(pms.Db)
        SafeCloseDaoDb(DestDb)
        If System.IO.File.Exists(filename & ".accdb") Then
            JK_PreserveFailedCopyDatabase(filename & ".accdb")
        End If
        asSetTimerSetting(DTimerStatus, Timer2Status, Timer3Status, Timer4Status, Timer5Status, Timer6Status, Timer7Status, TimerSaver, DBckstatus)
        JK_ShowCopyDataFailedAlert()
        pms.Dbopen()
        pms.LoadMainjk()

        Exit Sub

l1:
        ' Only errors from the TryOpenAccdb call above reach here. VerPass runs for the first
        ' three codes; the first two then retry the open and the third continues past it. The 3704
        ' case shows the message, reopens the database and leaves the routine. Any other code
        ' shows the message and continues.
        Select Case Err.Number
        Case -2147217843
            VerPass(0, "ACCDB")
            Resume
        Case 3031
            VerPass(0, dbOpenType)
            Resume
        Case 3041

            Call VerPass(0, "ACCDB")
            Resume Next
        Case 3704
            MsgBox(Err.Description)
            pms.Dbopen()
            Exit Sub
        Case Else
            MsgBox(Err.Description)
            Resume Next
        End Select

    End Sub

End Module
