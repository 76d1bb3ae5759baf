Imports ADODB
Imports System.Data.OleDb
Imports Microsoft.Office.Interop.Access.Dao

Imports IWshRuntimeLibrary
Imports VB = Microsoft.VisualBasic


Partial Module Module10
    ' DECLARATION OF VARIABLES 

#Region "Copy Data For Start Month"
    ''' <summary>
    ''' Allowprog only controls whether the progress bar is shown. Under On Error Resume Next, any
    ''' failing step not covered by the L1 handler is skipped silently and the copy carries on.
    ''' </summary>
    Public Sub CopyDbStart(Optional Allowprog As Boolean = False)
        On Error Resume Next
        ' Stops at once, before any prompt, when JK_BlockDatabaseCopyAtNode reports that copying
        ' is blocked on this node.
        If JK_BlockDatabaseCopyAtNode("Copy Data", True) Then Exit Sub

        'BREAK INVOICE INTO NEW SERIES BY ITS CASH SALE CREDIT NOTE SERIES NO. FOR ACCDB FILE ONLY
        Dim B_Result As Boolean = False

        'DO NOT USE ANY VARIABLE NAME SOURCEDB AS IT EXISTS IN pmsClense.dll
        Dim as_SourceDb As String = String.Empty
        Dim as_TargetDb As String = String.Empty

        Dim VarErrNo As Integer
        Dim VarErrLine As Integer
        Dim lngMsgboxResult As Long
        Dim MempDb As String = String.Empty

        Dim Tempfile As String = String.Empty
        Dim Extension As String = String.Empty
        Dim DestinationPath As String = String.Empty
        Dim GNAME As String = String.Empty

        Dim SOURCEDBGST As String = String.Empty
        GNAME = pms.fileName

        Dim as_VatDb As String = String.Empty
        as_VatDb = asVatDbName()

        Dim as_NumberOfColumnInShortageDetail As Integer

        If pms.Db IsNot Nothing Then
            'SINCE OF 1ST APRIL Vat Before ACCDB FILE COPY
            as_NumberOfColumnInShortageDetail = asGetColumnCountForTable("shortagedetail", pms.Db)

            Dim objFSO As FileSystemObject = New FileSystemObjectClass
            ' When the open database's shortagedetail table does not have exactly 14 columns, the
            ' accdb named by asVatDbName is deleted from WArea before the user is even asked to
            ' confirm.
            If as_NumberOfColumnInShortageDetail <> 14 Then
                If objFSO.FileExists(WArea & "\" & as_VatDb & ".accdb") Then
                    objFSO.DeleteFile(WArea & "\" & as_VatDb & ".accdb", False)
                End If
                objFSO = Nothing
            End If
        End If

        lngMsgboxResult = ShowCustomeMsgBoxJK("!!! Copy Data !!!", "Yes,No", "PMS", "", 1, enmMsgBoxStyle.MsgWarning, 0, Nothing, Nothing, "", True, 3)

        ' The buttons are "Yes,No", so a result of 2 is No and the routine leaves without changing
        ' anything.
        If lngMsgboxResult = 2 Then Exit Sub

        '   SMART LOGIC IS APPLIED BUT st_pms2013.MDB should be available to handle MDB to ACCDB Convertion 
        If Dir(WArea + "\st_pmsw.accdb") = "" Then
            MsgBox("Cannot Re-Arrange File", MsgBoxStyle.Critical + MsgBoxStyle.SystemModal)
        Else
            If Allowprog = True Then
                JK_ShowProgressbar("Copy Data", "Preparing...", Nothing, 0, 0, "It may takes some times. Please wait...", False)
            End If

            ' BREAK INVOICE INTO NEW SERIES BY ITS CASH SALE CREDIT NOTE SERIES NO. FOR ACCDB FILE ONLY ' 

            pms.as_breakInvoiceINSeriesAndCSNO(pms.enmTableTypeForInvoiceBreaking.BreakInvoice_MONEY_RECIEPT, "", #1/1/1001#, #1/1/1001#, "")

            ' Every DAO database, ADO and OleDb connection and DAO engine is released here, so
            ' that no handle of this program keeps the live file open while it is copied and later
            ' overwritten.
            SafeCloseDaoDb(pms.Db)

            'CLOSE CUSTOM CONNECTION OBJECT IF ANY
            SafeCloseAdoConnection(pms.G_Con)
            SafeCloseOleDbConnection(G_con1)
            SafeCloseAdoConnection(pms.G_Con2)

            ResetDefaultDaoEngine()
            ResetAccessDaoEngine()

            pmsessgb.DisposeOleCon()

            SafeCloseOleDbConnection(pms.G_Con5_TaxDB)

            Dim objFs As FileSystemObject = New FileSystemObjectClass
            ' The template overwrites any earlier blank.accdb. MempDb keeps the path without an
            ' extension, and ".accdb" is appended wherever it is used.
            objFs.CopyFile(WArea & "\st_pmsw.accdb", WArea & "\blank.accdb", True)
            MempDb = WArea & "\blank"

            SOURCEDBGST = String.Empty

            ' An .accdb live file is preferred over an .mdb one. B_Result records which format was
            ' found, and Extension is what VerPass receives when L1 handles error 3031.
            If objFs.FileExists(GNAME & ".accdb") Then
                B_Result = True
                Extension = "ACCDB"
                ' The year, month, day, hour and minute are joined without zero padding. Because
                ' the copy overwrites, a second run within the same minute replaces the earlier
                ' .Old file.
                DestinationPath = WArea & "\" & Year(CDate(Today)).ToString.Trim & Month(CDate(Today)).ToString.Trim & DateAndTime.Day(CDate(Today)).ToString.Trim & Hour(TimeOfDay).ToString.Trim & Minute(TimeOfDay).ToString.Trim & ".Old"

                objFs.CopyFile(GNAME & ".accdb", DestinationPath, True)

                ' Opening the source is the only step routed to L1, so that password errors can
                ' prompt through VerPass and retry instead of being skipped.
                On Error GoTo L1


                ' SOURCEDBGST starts empty here and is handed on to JK_Copymaster in the accdb
                ' branch. The mdb branch below opens with D_pwdOD, while the template always uses
                ' D_pwd.
                pms.Db = JK_TryOpenAccdbWithKnownPasswords((pms.fileName & ".accdb"), SOURCEDBGST, False, 8, 400)

                On Error Resume Next

            ElseIf objFs.FileExists(GNAME & ".mdb") Then
                B_Result = False
                Extension = "MDB"
                DestinationPath = WArea & "\" & Year(CDate(Today)).ToString.Trim & Month(CDate(Today)).ToString.Trim & DateAndTime.Day(CDate(Today)).ToString.Trim & Hour(TimeOfDay).ToString.Trim & Minute(TimeOfDay).ToString.Trim & ".Old"

                objFs.CopyFile(GNAME & ".mdb", DestinationPath, True)

                On Error GoTo L1

                'Open the GNAME file with Password
                pms.Db = OpenDatabaseWithDefaultWorkspace(pms.fileName & ".mdb", True, False, ";pwd=" & pms.D_pwdOD)

                On Error Resume Next

            End If


            '      add new file name start 
            System.Windows.Forms.Application.DoEvents()
            ' The template copy is opened under L1 for the same password handling. It is then
            ' closed and reopened in each branch below with the first option set to False.
            On Error GoTo L1

            Dim MDbengine_definst As Microsoft.Office.Interop.Access.Dao.Database
            MDbengine_definst = OpenDatabaseWithDefaultWorkspace(MempDb & ".accdb", True, False, ";pwd=" & pms.D_pwd)
            On Error Resume Next
            '      add new file name End

            If B_Result = True Then

                ' The source handle is closed before copying, so JK_Copymaster works only from the
                ' file name and the template handle it receives.
                SafeCloseDaoDb(pms.Db)

                'Open the GNAME file with Password
                SafeCloseDaoDb(MDbengine_definst)
                MDbengine_definst = OpenDatabaseWithDefaultWorkspace(MempDb & ".accdb", False, False, ";pwd=" & pms.D_pwd)

                ' A False result jumps to ErrHand. There the half-filled blank.accdb is preserved,
                ' the user is alerted and the unchanged live database is reopened, so the live
                ' file is never replaced.
                If JK_Copymaster(pms.fileName, MempDb, MDbengine_definst, Allowprog, "Copy Data", "ACCDB", DestinationPath, True, SOURCEDBGST) = False Then
                    SafeCloseDaoDb(MDbengine_definst)
                    GoTo ErrHand
                End If
            Else

                SafeCloseDaoDb(pms.Db)

                'Open the GNAME file with Password
                SafeCloseDaoDb(MDbengine_definst)
                MDbengine_definst = OpenDatabaseWithDefaultWorkspace(MempDb & ".accdb", False, False, ";pwd=" & pms.D_pwd)

                ' The mdb path passes an empty caption and an empty extra string where the accdb
                ' path passes "Copy Data" and SOURCEDBGST.
                If JK_Copymaster(pms.fileName, MempDb, MDbengine_definst, Allowprog, "", "MDB", DestinationPath, True, "") = False Then
                    SafeCloseDaoDb(MDbengine_definst)
                    GoTo ErrHand
                End If
            End If

            SafeCloseDaoDb(pms.Db)
            SafeCloseDaoDb(MDbengine_definst)

            ' Document numbers are carried from the template into the new file before the swap.
            ' After the swap they are synchronised once more against the live file.
            JK_CopyStartDbDocumentNumber((WArea & "\st_pmsw.accdb"), (MempDb & ".accdb"))

            ' The name for the safety copy of the current live file is reserved before the swap
            ' and passed to the replacement routine.
            Dim backupEmergencyOldFile As String = JK_GetUniqueBackupPath(pms.fileName, ".bak")

            ' Handles are released again just before the swap, in case the copying steps reopened
            ' any of them.
            pmsessgb.DisposeOleCon()
            CloseGlobalDaoHandles()

            ' B_Result tells the replacement routine whether the file being replaced was accdb or
            ' mdb.
            JK_ReplaceLiveDatabaseAfterCopy((MempDb & ".accdb"), pms.fileName, B_Result, backupEmergencyOldFile, 10, 1000)

            JK_SyncStartDbDocumentNumber((WArea & "\st_pmsw.accdb"), (pms.fileName & ".accdb"))

            If Allowprog = True Then JK_ReSetProgressbar("Copy Data", "Updating Completed...", 0, 0, "Wait for a while.", -1)

            Dim TempString As String = String.Empty
            ' When start.accdb exists next to the template, it is renamed using its own
            ' last-modified date in ddMMyy form. If a file of that name already exists, Rename
            ' raises an error, which Resume Next skips, and start.accdb keeps its name.
            If objFs.FileExists(WArea & "\st_pmsw.accdb") And objFs.FileExists(WArea & "\start.accdb") = True Then

                Dim file As File = objFs.GetFile(WArea & "\start.accdb")
                Dim TODAY_TIMESTAMP As DateTime = file.DateLastModified
                file = Nothing

                TempString = "start" & Format(TODAY_TIMESTAMP, "ddMMyy") & ".accdb"
                Rename(WArea & "\start" & ".accdb", WArea & "\" & TempString)

            End If

            objFs = Nothing

            ' The program's database and main data are reloaded, on both the success path and the
            ' ErrHand path.
            pms.Dbopen()
            pms.LoadMainjk()
            If Allowprog = True Then JK_ReSetProgressbar("Copy Data", "Completed...", 0, 0, " ", -1)
            If Allowprog = True Then JK_CloseProgressbar()

            ShowCustomeMsgBoxJK("Database Copied.", "OK", "PMS", "", 1, enmMsgBoxStyle.MsgSuccess, 0, Nothing, Nothing, "", True, 3)

            B_Result = False
            as_SourceDb = Nothing
            as_TargetDb = Nothing
            VarErrNo = 0
            VarErrLine = 0
            MempDb = Nothing
            lngMsgboxResult = 0
            GNAME = Nothing
            as_NumberOfColumnInShortageDetail = 0
            as_VatDb = Nothing
            Return
' Cleanup runs under Resume Next so that a failing close or preserve step cannot stop the reopen
' at the end.
ErrHand:
            On Error Resume Next
            SafeCloseDaoDb(pms.Db)
            SafeCloseDaoDb(MDbengine_definst)
            If System.IO.File.Exists(MempDb & ".accdb") Then
                JK_PreserveFailedCopyDatabase(MempDb & ".accdb")
            End If
            If Allowprog = True Then JK_CloseProgressbar()
            JK_ShowCopyDataFailedAlert()
            pms.Dbopen()
            pms.LoadMainjk()
            Exit Sub
' For errors 3031 and -2147217843, Resume re-runs the failing open after VerPass, so each failed
' attempt prompts again. Error 3041 and any other error continue with the next statement. Error
' 3704 reopens the database and then ends the procedure without resuming.
L1:
            Select Case Err.Number
                Case 3031
                    Call VerPass(0, Extension)
                    Resume
                Case 3041
                    Call VerPass(0, "ACCDB")
                    Resume Next
                Case 3704
                    MsgBox(Err.Description)
                    pms.Dbopen()
                Case -2147217843
                    Call VerPass(0, "ACCDB")
                    Resume
                Case Else
                    MsgBox(Err.Description, MsgBoxStyle.Information)
                    Resume Next
            End Select
        End If
    End Sub
#End Region
#Region "Back Up 1"
    ''' <summary>
    ''' Runs only when the first backupinfo row has whileclosing set. It asks for confirmation,
    ''' checks every data file named in master, vets the backup path and takes the emergency backup
    ''' without naming a live file. pms.accdb is opened with the DAO exclusive option set to True.
    ''' </summary>
    Public Function EmergencybackEnd()
        On Error Resume Next
        Dim lngMsgboxResult As Long
        Dim bkpfor As Integer
        Dim BPath As String = String.Empty
        Dim Fno As Integer
        Dim sno As Object = Nothing
        Dim DestinationPath As String = String.Empty
        Dim SOURCEDB As String = String.Empty

        Dim eng_definst As Microsoft.Office.Interop.Access.Dao.DBEngine
        eng_definst = New Microsoft.Office.Interop.Access.Dao.DBEngine

        Dim dbs_definst As Microsoft.Office.Interop.Access.Dao.Database
        dbs_definst = eng_definst.OpenDatabase(WArea & "\pms.accdb", True, False, ";pwd=" & pms.D_pwd)

        Dim Temp2 As Microsoft.Office.Interop.Access.Dao.Recordset
        Dim Temp5 As Microsoft.Office.Interop.Access.Dao.Recordset

        Temp2 = dbs_definst.OpenRecordset("select top 1 beforeopening,whileclosing,emergencybackup,backuppath,sno from backupinfo", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
        Temp5 = dbs_definst.OpenRecordset("master", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenTable)

        Dim datafile As String = String.Empty

        Dim whileclosing As Boolean = Temp2.Fields("whileclosing").Value
        BPath = Temp2.Fields("backuppath").Value

        Dim objFs As FileSystemObject = New FileSystemObjectClass

        If whileclosing = False Then
            Temp2.Close()
            Temp5.Close()
            dbs_definst.Close()
            ' Only this early exit also closes the first workspace of the shared
            ' DAODBEngine_definst engine.
            DAODBEngine_definst.Workspaces(0).Close()
            FileSystem.FileClose(Fno)
            Exit Function
        Else
            lngMsgboxResult = MsgBox("Take Emergency Backup ? ", MsgBoxStyle.Exclamation + MsgBoxStyle.YesNo)

            If lngMsgboxResult = MsgBoxResult.No Then
                dbs_definst.Close()
                FileSystem.FileClose(Fno)
                Exit Function
            Else

                If Temp5.RecordCount > 0 Then
                    Temp5.MoveFirst()
                End If

                ' datafile is appended straight after WArea, so stored names need their own
                ' leading separator. Files that do not exist are passed over, and existing ones
                ' are opened shared.
                Do While Not Temp5.EOF
                    datafile = Temp5.Fields("datafile").Value

                    If objFs.FileExists(WArea & datafile & ".accdb") Then
                        ' If IsError reports the TableDefs of an opened data file as an error, the
                        ' message names that file and the whole backup is abandoned.
                        If IsError(eng_definst.OpenDatabase(WArea & datafile & ".accdb", False, False, ";pwd=" & pms.D_pwd).TableDefs) Then
                            MsgBox("Backup Not Completed" & vbCr & WArea & datafile & " is Open ")
                            Exit Function
                        End If
                    End If

                    Temp5.MoveNext()
                Loop


                dbs_definst.Close()
                FileSystem.FileClose(Fno)

                ' A True result means the backup path was rejected and the reason has already been
                ' shown, so no backup is taken.
                If K_CheckBeforeBackupData(sno, 1, BPath) = True Then Exit Function
                Call KFullBackup.K_EmergencyBackupDef(0, BPath, "")

                Fno = Nothing
                sno = Nothing
                datafile = Nothing
                lngMsgboxResult = 0
                BPath = Nothing
                whileclosing = False
                Temp2 = Nothing
                Temp5 = Nothing
            End If
        End If
    End Function


    ''' <summary>
    ''' Mirrors EmergencybackEnd but is driven by beforeopening. It opens pms.accdb shared, opens
    ''' each data file exclusively without first checking that it exists, and passes the live accdb
    ''' path to K_EmergencyBackupDef.
    ''' </summary>
    Public Function EmergencybackStart()
        On Error Resume Next
        Dim lngMsgboxResult As Long
        Dim bkpfor As Integer
        Dim BPath As String = String.Empty
        Dim Fno As Integer
        Dim sno As Object = Nothing
        Dim DestinationPath As String = String.Empty
        Dim SOURCEDB As String = String.Empty

        Dim eng_definst As Microsoft.Office.Interop.Access.Dao.DBEngine
        eng_definst = New Microsoft.Office.Interop.Access.Dao.DBEngine

        Dim dbs_definst As Microsoft.Office.Interop.Access.Dao.Database
        dbs_definst = eng_definst.OpenDatabase(WArea + "\pms.accdb", False, False, ";pwd=" & pms.D_pwd)

        Dim Temp2, Temp5 As Microsoft.Office.Interop.Access.Dao.Recordset
        Temp2 = dbs_definst.OpenRecordset("select top 1 beforeopening,whileclosing,emergencybackup,backuppath,sno from backupinfo", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
        Temp5 = dbs_definst.OpenRecordset("master", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenTable)

        Dim datafile As String = String.Empty
        Dim beforeopening As Boolean = Temp2.Fields("beforeopening").Value
        BPath = Temp2.Fields("backuppath").Value

        If beforeopening = False Then
            Temp2.Close()
            Temp5.Close()
            dbs_definst.Close()
            FileSystem.FileClose(Fno)
        Else
            lngMsgboxResult = MsgBox("Take Emergency Backup ? ", MsgBoxStyle.Exclamation + MsgBoxStyle.YesNo)
            If lngMsgboxResult = MsgBoxResult.No Then
                Temp2.Close()
                Temp5.Close()
                dbs_definst.Close()
                FileSystem.FileClose(Fno)
                Exit Function
            Else

                ' update start
                If Temp5.RecordCount > 0 Then
                    Temp5.MoveFirst()
                End If

                Do While Not Temp5.EOF
                    datafile = Temp5.Fields("datafile").Value

                    ' The exclusive open makes the check fail whenever another handle still holds
                    ' the data file.
                    If (IsError(eng_definst.OpenDatabase(WArea & datafile & ".accdb", True, False, ";pwd=" & pms.D_pwd).TableDefs) = True) Then
                        MsgBox("Backup Not Completed" & vbCr & WArea & datafile & " is Open ")
                        Exit Function
                    End If

                    Temp5.MoveNext()
                Loop
                ' update end

                Temp2.Close()
                Temp5.Close()
                dbs_definst.Close()
                FileSystem.FileClose(Fno)

                ' Both the backupinfo and master recordsets are closed before this check, so the
                ' backup runs with pms.accdb released.
                If K_CheckBeforeBackupData(sno, 1, BPath) = True Then Exit Function

                Call KFullBackup.K_EmergencyBackupDef(0, BPath, pms.fileName & ".accdb") 'To Take full backup
            End If
        End If

        Fno = Nothing
        sno = Nothing
        datafile = Nothing
        lngMsgboxResult = 0
        BPath = Nothing
        beforeopening = False
        Temp2 = Nothing
        Temp5 = Nothing
    End Function


    ''' <summary>
    ''' Returns True to reject the backup path after telling the user why, and False to accept it. A
    ''' path is accepted when it has drive-letter form and differs from WArea.
    ''' </summary>
    Public Function K_CheckBeforeBackupData(ByRef sno As Object, Optional ByRef kfor As Object = 0, Optional ByRef BPath As Object = Nothing) As Boolean
        On Error GoTo L1
        Dim cnt As Integer
        Dim str As String = String.Empty
        Dim strmori As String = String.Empty
        Dim strmfrd As String = String.Empty
        Dim objStream : objStream = CreateObject("Scripting.FileSystemObject")

        strmfrd = BPath
        ' Characters 2 and 3 must be ":\". For example "D:\Backup" passes, while "Backup" and
        ' "\\host\share" are rejected. An existing folder is left as it is.
        If Mid(strmfrd, 2, 2) = ":\" Then
            If IO.Directory.Exists(strmfrd) = False Then
                ' MkDir creates only the last folder level. When a parent level is missing it
                ' raises error 76, which L1 turns into the "Invalid Backup Path" rejection.
                MkDir(strmfrd)
            End If
        Else
            MsgBox("Invalid Backup Path", MsgBoxStyle.OkOnly)
            Return True
        End If

        strmori = WArea

        str = BPath
        ' A match together with equal lengths means BPath is exactly WArea. With WArea "C:\PMS",
        ' "C:\PMS" is refused and "C:\PMS\Bak" passes. The comparison is binary, so "c:\pms" also
        ' passes.
        cnt = InStr(1, str, strmori, CompareMethod.Binary)
        If cnt > 0 And Len(strmori) = Len(str) Then
            K_CheckBeforeBackupData = True
            MsgBox("Invalid Path", MsgBoxStyle.OkOnly)
            Exit Function
        End If

        cnt = 0
        str = Nothing
        strmori = Nothing
        strmfrd = Nothing
        objStream = Nothing
        Exit Function

L1:
        ' Only error 76 rejects the path. Any other error leaves the function returning its
        ' default False, which callers treat as an accepted path.
        If Err.Number = 76 Then
            MsgBox("Invalid Backup Path", MsgBoxStyle.OkOnly)
            Return True
        End If
    End Function
#End Region

End Module
