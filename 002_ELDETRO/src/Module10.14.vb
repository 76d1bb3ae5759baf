Option Strict Off
Option Explicit On
Imports Microsoft.CSharp
Imports Microsoft.Office.Interop
Imports Microsoft.Office.Interop.Access.Dao
Imports Microsoft.VisualBasic.ApplicationServices
Imports Microsoft.Win32
Imports Newtonsoft.Json
Imports pmsCommonNet4V2.JK_ClsCommon
Imports pmsCommonNet4V2.JK_ClsCommon.JK_ClsCommonDatabaseLayer
Imports pmsCommonNet4V2.JK_ClsCommon.JK_ClsCommonFileFolder
Imports pmsCommonNet4V2.JK_ClsCommon.JK_ClsCustomMessageBox
Imports pmsCommonNet4V2.JK_ClsCommon.ReadWriteExcel
Imports pmsCommonNet4V2.JK_ClsCommon.SaveExcelFile
Imports pmsCommonNet4V2.modGenerateExcel.ExcelHelper
Imports PmsRmAppNet4V2.JK_DBOPERATIONS
Imports System.IO
Imports System.Runtime.InteropServices
Imports System.ServiceProcess
Imports System.Threading
Imports System.Windows.Forms.VisualStyles.VisualStyleElement.ProgressBar
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Partial Module Module10

    Function CopyDb_Multiutility(Optional ByVal allow As Integer = 0, Optional frm As Object = Nothing) As String
        ' Errors before the Err_Handler section are skipped silently, so a failing statement here
        ' does not stop the routine.
        On Error Resume Next
        If JK_BlockDatabaseCopyAtNode("Refresh/Re-Arrange Database", True) = True Then
            Return -1.ToString
        End If
        Dim s1 As Stopwatch = Stopwatch.StartNew
        Dim Ver As Boolean = False
        Dim cntStart As String = String.Empty
        Dim cntFinish As String = String.Empty
        Dim cntB As Integer
        Dim Start As Integer
        Dim DbOldNameToCopy As String = String.Empty
        Dim StCopymaster As String = String.Empty
        Dim answer As MsgBoxResult
        Dim CurrentDbName As String = String.Empty
        If RunFromNode Then
            MsgBox("Re-Arrange Is Not allowed at Node." & vbCr & "Please Run Re-Arrange At Server.", vbInformation, "PMS: Re-Arrange")
            Return -1.ToString
        End If
        Dim newdb As IWshRuntimeLibrary.FileSystemObject
        Dim DBMaster As Microsoft.Office.Interop.Access.Dao.Database
        Dim DbVersion As String = "ACCDB"
        Dim SetupSt As String = String.Empty
        Dim file2 As String = String.Empty
        CurrentDbName = FileName
        FrmMultiUtility.lblMessage.Text = "Refresh Data base Started it may be take few secons..."
        Application.DoEvents()
        ' answer is only declared above and is tested here before anything else touches it.
        If answer = MsgBoxResult.No Then
            JK_Modprogress.JK_CloseProgressbar()
            FrmMultiUtility.lblMessage.Text = ""
            Return -2.ToString
        Else
            ' Every refusal in this block closes the progress bar first, so the caller does not
            ' have to clean up the UI.
            If Not File.Exists(WArea & "\st_pmsw.accdb") Then
                JK_Modprogress.JK_CloseProgressbar()
                MsgBox("Start File (st_pmswt.accdb) Does Not Exists! Can Not Proceed For Refresh/Re-Arrange.", vbInformation, "DataBase Refresh/Re-Arrange")
                Return -3.ToString
            End If

            ' Leftover working copies are cleared first, so JK_HasCopyWorkingDatabase near the end
            ' reflects only this run.
            JK_DeleteCopyWorkingDatabases()

            'Table structure checking
            Dim isverify As Boolean = False
            isverify = KFullBackup.JK_ValidateCopyDb(WArea & "\st_pmsw", FileName)
            If isverify = False Then
                JK_Modprogress.JK_CloseProgressbar()
                MsgBox("Your ""Start""(st_pmsw.accdb) File Is Older And Is Not Compatible With Current PMS Version. It Will Cause Of Corruption Of Data." & vbCrLf & "Refresh/Re-Arrange Failed.", vbInformation, "Re-Arrange Data")
                Return -4.ToString
            End If

            ' The current timer and Picture1 state is captured before being switched off, so
            ' asSetTimerSetting can put back exactly what was running rather than turning every
            ' timer on.
            Dim isTimerOnMDI As Boolean = False
            Dim tmrMain, tmrMain2, tmrSave, tmrLastAccess, tmrClose, tmrESSCom, tmrSeconds, tmrLockFell As Boolean

            isTimerOnMDI = MDIForm1.Picture1.Visible
            tmrMain = MDIForm1.Timer1.Enabled ''start of form
            tmrMain2 = MDIForm1.Timer2.Enabled 'end of form
            tmrSave = MDIForm1.Timer3.Enabled 'save to table
            tmrLastAccess = MDIForm1.Timer4.Enabled
            tmrClose = MDIForm1.Timer5.Enabled
            tmrESSCom = MDIForm1.Timer6.Enabled
            tmrSeconds = MDIForm1.Timer7.Enabled
            tmrLockFell = MDIForm1.TimerSaver.Enabled

            MDIForm1.Picture1.Visible = False
            MDIForm1.Picture1.Visible = False
            MDIForm1.WebBrowser1.Visible = False
            pmsmarquee.ProcessClose()
            MDIForm1.Timer1.Enabled = False
            MDIForm1.Timer2.Enabled = False
            MDIForm1.Timer3.Enabled = False
            MDIForm1.Timer4.Enabled = False
            MDIForm1.Timer5.Enabled = False
            MDIForm1.Timer6.Enabled = False
            MDIForm1.Timer7.Enabled = False
            MDIForm1.TimerSaver.Enabled = False
            ' This check comes after the timers were stopped, so unlike the earlier checks it must
            ' restore them before returning.
            If Dir$(WArea & "\st_pmsw.accdb") = "" Then
                JK_Modprogress.JK_CloseProgressbar()
                MsgBox("Cannot Re-Arrange/Refresh DataBase As A File st_pmsw.accdb Found Misssing.", vbCritical + vbSystemModal)
                asSetTimerSetting(tmrMain, tmrMain2, tmrSave, tmrLastAccess, tmrClose, tmrESSCom, tmrSeconds, tmrLockFell, isTimerOnMDI)
                ' With Option Strict Off the integer -4 is converted to the string "-4", the same
                ' code returned for an incompatible template.
                Return -4 'Cancel
            End If
            newdb = New IWshRuntimeLibrary.FileSystemObject
            ' The template is copied to blank.accdb so that st_pmsw.accdb is left unchanged as the
            ' source for later runs.
            newdb.CopyFile(WArea & "\st_pmsw.accdb", WArea & "\blank.accdb", True)

            StCopymaster = WArea & "\blank"
            SetupSt = CurrentDbName & ".accdb"
            file2 = StCopymaster & ".accdb"
            ' Every global connection and DAO handle is closed, and the engines are replaced,
            ' before the live file is copied or replaced; an open handle would keep the file
            ' locked.
            SafeCloseDaoDb(Db)
            SafeCloseAdoConnection(G_Con)
            SafeCloseOleDbConnection(KbModCommonForAll.G_con1)
            SafeCloseAdoConnection(G_Con2)
            pmsessgb.DisposeOleCon()
            SafeCloseOleDbConnection(G_Con5_TaxDB)
            CloseGlobalDaoHandles()
            ResetDefaultDaoEngine()
            ResetAccessDaoEngine()

            DAODBEngine_definst = New DBEngine
            AccessApplication_definst = New DBEngine

            ' Collecting twice around WaitForPendingFinalizers lets COM wrappers released by
            ' finalizers be cleaned up in the second pass, freeing file locks held by the closed
            ' DAO objects.
            GC.Collect()
            GC.WaitForPendingFinalizers()
            GC.Collect()

            ' The parts are joined without zero padding, so month 3, day 5, hour 9, minute 7 add
            ' "3597" after the year, and different times can give the same .Old name.
            DbOldNameToCopy = WArea & "\" & Year(Today).ToString.Trim & Month(Today).ToString.Trim & DateAndTime.Day(Today).ToString.Trim & Hour(TimeOfDay).ToString().Trim & Minute(TimeOfDay).ToString().Trim & ".Old"

            ' Ver records whether the live file is .accdb; if neither extension exists no .Old
            ' copy is made and Ver stays False, so the MDB branch below runs.
            If newdb.FileExists(CurrentDbName & ".accdb") Then
                Ver = True
                newdb.CopyFile(CurrentDbName & ".accdb", DbOldNameToCopy, True)
            ElseIf newdb.FileExists(CurrentDbName & ".mdb") Then
                Ver = False
                DbVersion = "MDB"
                newdb.CopyFile(CurrentDbName & ".mdb", DbOldNameToCopy, True)
            End If
            ' Only the first open of blank.accdb runs under Err_Handler; the handler's Resume
            ' retries that open after VerPass.
            On Error GoTo Err_Handler
            DBMaster = TryOpenAccdb(file2, D_pwd, True, 8, 400)
            On Error Resume Next
            ' Both branches reopen blank.accdb with the False argument and differ only in the
            ' format string passed to JK_Copymaster.
            If Ver = True Then
                SafeCloseDaoDb(Db)
                SafeCloseDaoDb(DBMaster)
                DBMaster = TryOpenAccdb(file2, D_pwd, False, 8, 400)
                ' On a failed copy, blank.accdb is kept by JK_PreserveFailedCopyDatabase, the
                ' timers are restored and the old database is reopened. The caller gets "0:::"
                ' followed by JK_LastCopyDbError, or a default text when that is blank.
                If JK_Copymaster(CurrentDbName, StCopymaster, DBMaster, True, "Refresh DataBase", "ACCDB", DbOldNameToCopy, True, "") = False Then
                    SafeCloseDaoDb(DBMaster)
                    If File.Exists(file2) Then
                        JK_PreserveFailedCopyDatabase(file2)
                    End If
                    asSetTimerSetting(tmrMain, tmrMain2, tmrSave, tmrLastAccess, tmrClose, tmrESSCom, tmrSeconds, tmrLockFell, isTimerOnMDI)
                    JK_Modprogress.JK_CloseProgressbar()
                    JK_ShowCopyDataFailedAlert()
                    Dbopen()
                    LoadMainjk()
                    Return "0:::" & If(String.IsNullOrWhiteSpace(JK_LastCopyDbError), "Refresh database copy failed.", JK_LastCopyDbError)
                End If
            Else
                SafeCloseDaoDb(Db)
                SafeCloseDaoDb(DBMaster)
                DBMaster = TryOpenAccdb(file2, D_pwd, False, 8, 400)
                If JK_Copymaster(CurrentDbName, StCopymaster, DBMaster, True, "Refresh DataBase", "MDB", DbOldNameToCopy, True, "") = False Then
                    SafeCloseDaoDb(DBMaster)
                    If File.Exists(file2) Then
                        JK_PreserveFailedCopyDatabase(file2)
                    End If
                    asSetTimerSetting(tmrMain, tmrMain2, tmrSave, tmrLastAccess, tmrClose, tmrESSCom, tmrSeconds, tmrLockFell, isTimerOnMDI)
                    JK_Modprogress.JK_CloseProgressbar()
                    JK_ShowCopyDataFailedAlert()
                    Dbopen()
                    LoadMainjk()
                    Return "0:::" & If(String.IsNullOrWhiteSpace(JK_LastCopyDbError), "Refresh database copy failed.", JK_LastCopyDbError)
                End If
            End If

            SafeCloseDaoDb(Db)
            SafeCloseDaoDb(DBMaster)
            ' Document numbers are carried from the template into the new copy before the swap,
            ' then synced again against the live name once the swap is done.
            JK_CopyStartDbDocumentNumber(WArea & "\st_pmsw.accdb", StCopymaster & ".accdb")
            ' Leftover .ldb and .laccdb lock files are removed before replacement so the live file
            ' can be overwritten.
            TryDeleteLockFiles("*.ldb")
            TryDeleteLockFiles("*.laccdb")
            Dim bakPath As String = JK_GetUniqueBackupPath(FileName, ".bak")
            '- Here we are replacing live database to new copied database
            JK_ReplaceLiveDatabaseAfterCopy(StCopymaster & ".accdb", FileName, Ver, bakPath, 10, 1000)
            JK_SyncStartDbDocumentNumber(WArea & "\st_pmsw.accdb", FileName & ".accdb")

            Dim newName As String = String.Empty
            ' When both template files exist, start.accdb is renamed with its last-modified date
            ' in ddMMyy form, for example start010224.accdb.
            If newdb.FileExists(WArea & "\st_pmsw.accdb") And newdb.FileExists(WArea & "\start.accdb") Then
                Dim fl As IWshRuntimeLibrary.File
                Dim dt1 As Date
                fl = newdb.GetFile(WArea & "\start.accdb")
                dt1 = fl.DateLastModified
                fl = Nothing
                newName = "start" & VB6.Format(dt1, "ddMMyy") & ".accdb"
                Rename(WArea & "\start.accdb", WArea & "\" & newName)
            End If
            newdb = Nothing
            Dim refreshFailureDetails As New List(Of String)()

            ' The related databases are copied only when allow is 1. Only VAT and UR failures are
            ' collected, using the JK_LastCopyDbError text each call leaves behind; the results of
            ' the tax, MFG and temp copies are not checked.
            If allow = 1 AndAlso CopyVatDatabaseMain(allow) = False Then
                refreshFailureDetails.Add(JK_LastCopyDbError)
            End If
            If allow = 1 AndAlso CopyUrDatabaseMain(allow) = False Then
                refreshFailureDetails.Add(JK_LastCopyDbError)
            End If
            If allow = 1 Then CopyTaxDatabaseMain(allow)
            If allow = 1 Then JK_CopyMfgDatabaseMain(allow)
            If allow = 1 Then JK_CopyTmpDatabaseMain(allow)

            Dim linkRefreshError As String = String.Empty
            ' The link repair runs whatever allow is, and its error text joins the same failure
            ' list.
            If Not PmsUrLinkMaintenance.JK_RepairAndVerifyPmsUrLinks(FileName, file4, linkRefreshError) Then
                refreshFailureDetails.Add(linkRefreshError)
            End If
            System.Threading.Thread.Sleep(1000)
            Dim valFlg As Integer
            valFlg = 1
            ' A working copy still on disk, or any collected failure, makes the result "2"; the
            ' failure texts are joined with CRLF into JK_LastCopyDbError for the caller.
            If JK_HasCopyWorkingDatabase() OrElse refreshFailureDetails.Count > 0 Then
                JK_LastCopyDbError = String.Join(vbCrLf, refreshFailureDetails.ToArray())
                JK_Modprogress.JK_ReSetProgressbar("", "DataBase Has Not Been Copied Successfully. Try Again.", 0, 0, "Refresh database failed.", -1)
                JK_Modprogress.JK_CloseProgressbar()
                valFlg = 2
            Else
                JK_Modprogress.JK_ReSetProgressbar("", "Database Copied Successfully.", 0, 0, "Refresh database completed.", -1)
                JK_Modprogress.JK_CloseProgressbar()
                valFlg = 1
            End If
            ' Connections and link tables are rebuilt after both success and partial failure, so
            ' the application is usable again either way.
            Dbopen()
            LoadMainjk()
            CreateIndexForTaxAcDetailsTable()
            CreateLinkTablejk()
            JK_CreateLinkTableForTmp()
            JK_CreateLinkTableForMFG()
            Application.DoEvents()
            Dim ocrclass As New JK_CrystalConfigurationUpdation
            ocrclass.CopyCrystal13SettingRecord()
            ocrclass.CopyMasterRecord(False)
            ' Timers are restored only after the database is reopened, so their handlers do not
            ' run against closed connections.
            asSetTimerSetting(tmrMain, tmrMain2, tmrSave, tmrLastAccess, tmrClose, tmrESSCom, tmrSeconds, tmrLockFell, isTimerOnMDI)
            Return valFlg.ToString
Err_Handler:
            ' Error -2147217843 and 3031 call VerPass and retry the open; 3041 calls VerPass and
            ' moves to the next statement. Error 3704 reopens the database and returns "0:::" with
            ' the description, and any other error is shown and skipped.
            Select Case Err.Number
                Case -2147217843
                    VerPass(0, "ACCDB")
                    Resume
                Case 3031
                    VerPass(0, DbVersion)
                    Resume
                Case 3041
                    VerPass(0, "ACCDB")
                    Resume Next
                Case 3704
                    MsgBox(Err.Description)
                    Dbopen()
                    CopyDb_Multiutility = 0.ToString & ":::" & Err.Description
                    Exit Function
                Case Else
                    MsgBox(Err.Description)
                    Resume Next
            End Select
            Exit Function
        End If
    End Function

End Module
