' Rebuilds the live company database by copying its data into a fresh copy of the start database
' and then swapping that copy in as the live file. The sub refuses to run on a node, asks the user
' to confirm, and checks that the start database is not older than the live one. It then stops the
' main form's timers and closes every database handle. It backs up the live file and runs
' JK_Copymaster into blank.accdb. On success it replaces the live file, optionally refreshes the
' auxiliary databases, reopens everything and restores the saved timer states.
Option Strict Off
Option Explicit On
Imports Microsoft.Office.Interop
Partial Module Module10
    ''' <summary>
    ''' Only an allow value of 1 refreshes the VAT, UR, tax, manufacturing and temporary databases
    ''' after the swap; any other value skips that block.
    ''' </summary>
    Public Sub CopyDb_Multiutility(Optional ByVal allow As Integer = 0)
        '******************Copy DB for Multiutility ************
        On Error Resume Next
        If JK_BlockDatabaseCopyAtNode("Copy Data", True) Then Exit Sub
        Dim flag As Boolean
        Dim databasepass, dbpassword As String
        Dim _file, _Atom, i, j As Integer
        Dim Destination, BlankDestination, DateCode, ExtCode As String
        Dim blank As String
        Dim DlgResult As MsgBoxResult
        Dim fname As String

        ' The node check runs before any UI or timer state is touched, so exiting here needs no
        ' cleanup.
        If RunFromNode Then
            MsgBox("Re-Arrange Is Not allowed at Node." & vbCr & "Please run Re-Arrange at Server.", MsgBoxStyle.Information, "PMS: Re-Arrange")
            Exit Sub
        End If

        Dim DBTemp As Access.Dao.Database
        Dim Password As String = String.Empty

        ExtCode = "ACCDB"
        Dim dbstr As String = String.Empty
        Dim bkStr As String = String.Empty

        fname = fileName
        Dim msg = "!!! Copy Data !!!"
        Dim ColorBtn As String = "Yes,No"
        ' Only a Cancel result stops the copy; any other result carries on.
        DlgResult = ShowCustomeMsgBoxJK(msg, ColorBtn, "PMS", "", 1, JK_ModCustomeMsgBox.enmMsgBoxStyle.MsgWarning, 0, Nothing, Nothing, "", True, 3)
        If DlgResult = MsgBoxResult.Cancel Then
            frmMultiUtility.lblMessage.Text = ""
            Exit Sub
        End If
        JK_DeleteCopyWorkingDatabases()

        Dim mgstart As Boolean = False
        ' A failed validation exits before the timers are stopped, so nothing needs restoring.
        mgstart = KFullBackup.JK_ValidateCopyDb(WArea & "\st_pmsw", fileName)
        If mgstart = False Then
            MsgBox("Your Start Is Older Than " & fileName.Substring(fileName.LastIndexOf("\") + 1).ToUpper & "." & vbNewLine & "In This Situation Copy Data Will Corrupt Your Data," & vbNewLine & "So First Update Your Start With Latest Start And Do Copy Data.", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        '*************************
        Dim Isdislog As Boolean
        ' The picture, timer and saver states are captured here so that asSetTimerSetting can put
        ' them back on the failure exits and at the normal end.
        Isdislog = MDIForm1.Picture1.Visible
        'timer1
        Dim T As Boolean = MDIForm1.Timer1.Enabled
        'timer2
        Dim Tp2 As Boolean = MDIForm1.Timer2.Enabled
        'timer3
        Dim Tp3 As Boolean = MDIForm1.Timer3.Enabled
        'timer4
        Dim Tp4 As Boolean = MDIForm1.Timer4.Enabled
        'timer5
        Dim Tp5 As Boolean = MDIForm1.Timer5.Enabled
        'timer6
        Dim Tp6 As Boolean = MDIForm1.Timer6.Enabled
        'timer7
        Dim Tp7 As Boolean = MDIForm1.Timer7.Enabled
        'timerSaver
        Dim Ts As Boolean = MDIForm1.TimerSaver.Enabled
        'VSamount1Picture
        Dim vs As Boolean = Isdislog
        '************
        MDIForm1.Picture1.Visible = False
        ' The display panes are hidden and every timer is stopped so that no timed work touches
        ' the database while files are closed, copied and replaced.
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
        '******************
        If Dir$(WArea & "\st_pmsw.accdb", FileAttribute.Normal) = "" Then
            MsgBox("Cannot Re-Arrange File", MsgBoxStyle.Critical Or MsgBoxStyle.SystemModal)
            Call asSetTimerSetting(T, Tp2, Tp3, Tp4, Tp5, Tp6, Tp7, Ts, vs)
            Exit Sub
        End If
        as_breakInvoiceINSeriesAndCSNO(enmTableTypeForInvoiceBreaking.BreakInvoice_MONEY_RECIEPT, "", #1/1/1001#, #1/1/1001#, "")
        Dim fs As IWshRuntimeLibrary.FileSystemObject
        fs = New IWshRuntimeLibrary.FileSystemObject
        ' blank.accdb is a fresh copy of the start database and becomes the target that
        ' JK_Copymaster fills with the live data.
        fs.CopyFile(WArea & "\st_pmsw.accdb", WArea & "\blank.accdb", True)
        blank = WArea & "\blank"
        Destination = fname & ".accdb"
        BlankDestination = blank & ".accdb"
        Dim conArray As New Hashtable
        For Each v As Object In conArray
            'Close All Open Connecion (ADO)
            Dim newCon As New OleDb.OleDbConnection
            newCon = conArray(ADOStrcnn)
            newCon.Dispose()
            newCon = Nothing
            newCon = New OleDb.OleDbConnection
            newCon = conArray(ADOStrcnn2)
            newCon.Dispose()
            newCon = Nothing
            newCon = New OleDb.OleDbConnection
            newCon = conArray(ADOStrcnn3)
            newCon.Dispose()
            newCon = Nothing
        Next
        ' Every DAO, ADO and OleDb handle is closed and both DBEngine instances are recreated. The
        ' garbage collector then runs twice around WaitForPendingFinalizers so that released COM
        ' objects drop their file locks before the live file is copied and later replaced.
        SafeCloseDaoDb(Db)
        SafeCloseAdoConnection(G_Con)
        SafeCloseOleDbConnection(G_con1)
        SafeCloseAdoConnection(G_Con2)
        pmsessgb.DisposeOleCon()
        SafeCloseOleDbConnection(G_Con5_TaxDB)
        CloseGlobalDaoHandles()
        ResetDefaultDaoEngine()
        ResetAccessDaoEngine()
        DAODBEngine_definst = New Microsoft.Office.Interop.Access.Dao.DBEngine
        AccessApplication_definst = New Microsoft.Office.Interop.Access.Dao.DBEngine
        GC.Collect()
        GC.WaitForPendingFinalizers()
        GC.Collect()
        ' The parts of the backup name are not zero padded, so month 3 adds "3" and hour 9 adds
        ' "9", and the stamp length varies with the moment.
        DateCode = WArea & "\" & _
                  Microsoft.VisualBasic.DateAndTime.Year(Today).ToString.Trim & _
                  Microsoft.VisualBasic.DateAndTime.Month(Today).ToString.Trim & _
                  Microsoft.VisualBasic.DateAndTime.Day(Today).ToString.Trim & _
                  Microsoft.VisualBasic.DateAndTime.Hour(TimeOfDay).ToString.Trim & _
                  Microsoft.VisualBasic.DateAndTime.Minute(TimeOfDay).ToString.Trim _
                  & ".Old"
        Dim CurrentPassword As String = String.Empty
        ' An .accdb live file takes priority over an .mdb one; flag records which format was found
        ' and picks the copy branch below.
        If fs.FileExists(fname & ".accdb") Then
            flag = True
            fs.CopyFile(fname & ".accdb", DateCode, True)
            On Error GoTo Err
            ' The live database is opened here with the Err handler active, so a password or open
            ' error goes to the handler; CurrentPassword is later handed to JK_Copymaster for the
            ' ACCDB case.
            Db = JK_TryOpenAccdbWithKnownPasswords(Destination, CurrentPassword, True, 8, 400)
            On Error Resume Next
        Else
            If fs.FileExists(fname & ".mdb") Then
                flag = False
                ' ExtCode becomes MDB only on this path, and the Err handler passes it to VerPass
                ' for error 3031.
                ExtCode = "MDB"
                fs.CopyFile(fname & ".mdb", DateCode, True)
                On Error GoTo Err
                Db = DAODBEngine_definst.Workspaces(0).OpenDatabase(fileName & ".mdb", _
                                                                         True, _
                                                                         False, _
                                                                         ";pwd=" & D_pwdOD)
                On Error Resume Next
            End If
        End If
        On Error GoTo Err
        ' The blank database is first opened exclusively so that a wrong D_pwd surfaces in the Err
        ' handler before any copying starts.
        DBTemp = DAODBEngine_definst.Workspaces(0).OpenDatabase(blank & ".accdb", True, _
                                                                 False, _
                                                                  ";pwd=" & D_pwd)
        On Error Resume Next
        ' Both branches close the live and blank handles, reopen blank.accdb non-exclusively, and
        ' differ only in the format, label and password passed to JK_Copymaster.
        If flag = True Then
            SafeCloseDaoDb(Db)
            SafeCloseDaoDb(DBTemp)
            DBTemp = DAODBEngine_definst.Workspaces(0).OpenDatabase(blank & ".accdb", _
                                                                     False, _
                                                                     False, _
                                                                      ";pwd=" & D_pwd)
            ' A failed copy keeps the partly filled blank file via JK_PreserveFailedCopyDatabase,
            ' restores the timers, alerts the user and reopens the untouched live database.
            If Not JK_Copymaster(fname, blank, DBTemp, False, "Copy Data", "ACCDB", _
                                 DateCode, True, CurrentPassword) Then
                SafeCloseDaoDb(DBTemp)
                ' *********************************************************
                If System.IO.File.Exists(blank & ".accdb") Then
                    Call JK_PreserveFailedCopyDatabase(blank & ".accdb")
                End If
                Call asSetTimerSetting(T, Tp2, Tp3, Tp4, Tp5, Tp6, Tp7, Ts, vs)
                JK_ShowCopyDataFailedAlert()
                Dbopen()
                LoadMainjk()
                Exit Sub
                ' *********************************************************
            End If
        Else
            SafeCloseDaoDb(Db)
            SafeCloseDaoDb(DBTemp)
            DBTemp = DAODBEngine_definst.Workspaces(0).OpenDatabase(blank & ".accdb", _
                                                                     False, _
                                                                     False, _
                                                                      ";pwd=" & D_pwd)
            If Not JK_Copymaster(fname, blank, DBTemp, False, "", _
                              "MDB", DateCode, True, "") Then
                ' *********************************************************
                SafeCloseDaoDb(DBTemp)
                If System.IO.File.Exists(blank & ".accdb") Then
                    Call JK_PreserveFailedCopyDatabase(blank & ".accdb")
                End If
                Call asSetTimerSetting(T, Tp2, Tp3, Tp4, Tp5, Tp6, Tp7, Ts, vs)
                JK_ShowCopyDataFailedAlert()
                Dbopen()
                LoadMainjk()

                Exit Sub
                ' *********************************************************

            End If
        End If
        ' Both handles must be closed before the files are swapped, and the lock files removed
        ' next would otherwise still be held.
        SafeCloseDaoDb(Db)
        SafeCloseDaoDb(DBTemp)
        ' The document number is copied from the start database into blank before the swap and
        ' synchronised again into the live file afterwards.
        JK_CopyStartDbDocumentNumber(WArea & "\st_pmsw.accdb", blank & ".accdb")
        TryDeleteLockFiles("*.ldb")
        TryDeleteLockFiles("*.laccdb")
        Dim liveDbPath As String = fileName & ".accdb"
        Dim b2 As String = blank & ".accdb"
        ' A unique .bak path is chosen so that an earlier backup is not overwritten by the
        ' replacement.
        Dim backupDbPath As String = JK_GetUniqueBackupPath(fileName, ".bak")
        JK_ReplaceLiveDatabaseAfterCopy(b2, fileName, flag, backupDbPath, 10, 300)
        ' If the live file cannot be confirmed after the swap, the sub stops without reopening the
        ' database, because there may be no live file to open.
        If Not JK_EnsureLiveDatabaseAfterSwap(liveDbPath, b2, backupDbPath) Then
            JK_ReSetProgressbar("", "Database swap failed. Live database was not restored.", 0, 0, "", -1)
            JK_CloseProgressbar()
            Call asSetTimerSetting(T, Tp2, Tp3, Tp4, Tp5, Tp6, Tp7, Ts, vs)
            MsgBox("Re-Arrange failed because the live database file was not restored:" & vbCrLf & liveDbPath, MsgBoxStyle.Critical)
            Exit Sub
        End If
        JK_SyncStartDbDocumentNumber(WArea & "\st_pmsw.accdb", fileName & ".accdb")
        Dim s As String
        s = String.Empty
        ' The old start.accdb is renamed only when st_pmsw.accdb also exists. Its new name carries
        ' the day, month and two-digit year of its last modified time.
        If fs.FileExists(WArea & "\st_pmsw.accdb") And fs.FileExists(WArea & "\start.accdb") Then
            Dim F As IWshRuntimeLibrary.File
            F = fs.GetFile(WArea & "\start.accdb")
            Dim dattrr As Date
            dattrr = F.DateLastModified
            F = Nothing

            s = "start" & Microsoft.VisualBasic.Compatibility.VB6.Format(dattrr, "ddMMyy") & ".accdb"
            Rename(WArea & "\start.accdb", WArea & "\" & s)
        End If
        fs = Nothing
        Dim copyDbErrors As New List(Of String)
        ' Only the VAT and UR refreshes report failure into copyDbErrors; the tax, manufacturing
        ' and temporary refreshes are called without checking a result, and the manufacturing one
        ' always gets 0.
        If allow = 1 Then
            JK_ReSetProgressbar("", "Refresh DataBase", 0, 0, "Refreshing VAT database...", -1)
            If Not CopyVatDatabaseMain(allow) Then copyDbErrors.Add(JK_LastCopyDbError)

            JK_ReSetProgressbar("", "Refresh DataBase", 0, 0, "Refreshing UR database...", -1)
            If Not CopyUrDatabaseMain(allow) Then copyDbErrors.Add(JK_LastCopyDbError)

            JK_ReSetProgressbar("", "Refresh DataBase", 0, 0, "Refreshing Tax database...", -1)
            CopyTaxDatabaseMain(allow)

            JK_ReSetProgressbar("", "Refresh DataBase", 0, 0, "Refreshing manufacturing database...", -1)
            JK_CopyMfgDatabaseMain(0)

            JK_ReSetProgressbar("", "Refresh DataBase", 0, 0, "Refreshing temporary database...", -1)
            JK_CopyTmpDatabaseMain(allow)

        End If
        Dim urLinkMessage As String = String.Empty
        ' Link repair runs whether or not allow is 1, and its message joins the error list only
        ' when verification fails.
        If Not PmsUrLinkMaintenance.JK_RepairAndVerifyPmsUrLinks(fileName, file4, urLinkMessage) Then copyDbErrors.Add(urLinkMessage)
        System.Threading.Thread.Sleep(1000)
        ' A leftover working database or any collected error is reported as one joined message
        ' instead of the success box.
        If JK_HasCopyWorkingDatabase() OrElse copyDbErrors.Count > 0 Then
            JK_LastCopyDbError = String.Join(vbCrLf, copyDbErrors.ToArray())
            JK_ShowCopyDataFailedAlert()
        Else
            ' *********************************************************
            ' To Build Message Screen which waits for user to press OK
            frmMultiUtility.lblMessage.Text = "Database Copied Successfully"
            Dim msgpass = "Database Copied Successfully."
            ColorBtn = "OK"
            ShowCustomeMsgBoxJK(msgpass, ColorBtn, "DataBase Re-Arrange", "", 1, JK_ModCustomeMsgBox.enmMsgBoxStyle.MsgSuccess, 0, Nothing, Nothing, "", True, 3)
        End If

        ' *********************************************************
        Dbopen()
        LoadMainjk()
        Call asSetTimerSetting(T, Tp2, Tp3, Tp4, Tp5, Tp6, Tp7, Ts, vs)
        Call CreateIndexForTaxAcDetailsTable()
        Call CreateLinkTablejk()
        '-----------------------------
        JK_CreateLinkTableForTmp()
        JK_CreateLinkTableForMFG()
        Application.DoEvents()
        ' Configuration and master records are copied last, once the reopened database and its
        ' links are in place.
        Dim objJKCrystalConfigurationUpdation As New JK_CrystalConfigurationUpdation
        objJKCrystalConfigurationUpdation.CopyCrystal13SettingRecord()
        objJKCrystalConfigurationUpdation.CopyMasterRecord(False)
        '------------------

        '--------------------------------------------------
        Exit Sub
Err:
        ' Codes -2147217843 and 3031 ask for the password through VerPass and then retry the
        ' failing open with Resume. Code 3041 asks but skips that statement. Code 3704 reopens the
        ' database and leaves the sub with the timers still stopped. Any other error is shown and
        ' execution continues at the next statement.
        Select Case Err.Number
            Case -2147217843
                Sk_ModCompanyInfo.VerPass(0, "ACCDB")
                Resume
            Case 3041
                Sk_ModCompanyInfo.VerPass(0, "ACCDB")
                Resume Next
            Case 3704
                MsgBox(Err.Description)
                Call Dbopen()
            Case 3031
                ' ExtCode holds ACCDB unless the .mdb branch set it to MDB, so the prompt matches
                ' the file being opened.
                Sk_ModCompanyInfo.VerPass(0, ExtCode)

                Resume
            Case Else
                MsgBox(Err.Description)
                Resume Next
        End Select

    End Sub

End Module
