' Compacts and repairs the tax accounting Access database from the multi-utility screen.
' RepairTaxAcDetails_MultiUtility drives the run: it pauses the main window's timers, calls
' ReleaseConnectionsForRepair to drop every connection, then retries an exclusive open through
' CanOpenDbExclusiveForRepair before compacting. The release path uses
' dmDisposeAllGlobalSessionObjectsForRepair and ReleaseExclusiveDatabaseHandlesForRepair to reach
' shared globals such as G_Con, Db and the two DAO engine instances. The compact step runs only
' after those engines have been recreated. After the compacted file replaces the original,
' connections, timers and linked tables are restored.
Imports System.Data.OleDb
Imports Microsoft.Office.Interop
Imports System.IO.File
Imports System.IO
Imports System.IO.Compression
Imports Newtonsoft.Json
Imports System.Web.Script.Serialization
Imports ADODB
Imports System.Security.Cryptography


Partial Module pms

    Public Sub RepairTaxAcDetails_MultiUtility()
        ' Nothing is touched unless the maintenance permission check passes; the handler set on
        ' the next line covers everything after it.
        If Module1.JK_CanRunServerDatabaseMaintenance("Tax Details Repair", True) = False Then Exit Sub
        On Error GoTo err_rename


        Dim sFilePath As String = String.Empty
        Dim fn As String = String.Empty
        Dim sdbname As String = String.Empty
        Dim bfilepath As String = String.Empty
        Dim lenght As Integer
        Dim i As Integer
        Dim result As MsgBoxResult
        Dim pick As Boolean
        Dim bTimer_Repair As Boolean
        Dim bTimer1_Repair As Boolean
        Dim bTimer2_Repair As Boolean
        Dim bTimer3_Repair As Boolean
        Dim bTimer4_Repair As Boolean
        Dim bTimer5_Repair As Boolean
        Dim bTimer6_Repair As Boolean
        Dim bTimer7_Repair As Boolean

        ' The wait panel is shown and DoEvents lets it paint before the long blocking work starts.
        FrmMultiUtility.lblMessage.Text = "Repairing DataBase it may be takes few seconds please wait..."
        FrmMultiUtility.asLoadPNlWait()
        Application.DoEvents()

        If result = MsgBoxResult.No Then
            FrmMultiUtility.lblMessage.Text = ""
            Exit Sub
        End If


        ' Each timer's current state and the picture's visibility are saved so that
        ' asSetTimerSetting can restore them on every normal exit path.
        pick = MDIForm1.Picture1.Visible

        bTimer_Repair = MDIForm1.Timer1.Enabled
        bTimer1_Repair = MDIForm1.Timer2.Enabled
        bTimer2_Repair = MDIForm1.Timer3.Enabled
        bTimer3_Repair = MDIForm1.Timer4.Enabled
        bTimer4_Repair = MDIForm1.Timer5.Enabled
        bTimer5_Repair = MDIForm1.Timer6.Enabled
        bTimer6_Repair = MDIForm1.Timer7.Enabled
        bTimer7_Repair = MDIForm1.TimerSaver.Enabled

        ' Timers are stopped so their handlers cannot reopen or use the database while it is being
        ' released and compacted.
        MDIForm1.Picture1.Visible = False
        MDIForm1.Timer1.Enabled = False
        MDIForm1.Timer2.Enabled = False
        MDIForm1.Timer3.Enabled = False
        MDIForm1.Timer4.Enabled = False
        MDIForm1.Timer5.Enabled = False
        MDIForm1.Timer6.Enabled = False
        MDIForm1.Timer7.Enabled = False
        MDIForm1.TimerSaver.Enabled = False

        MDIForm1.Picture1.Visible = False
        MDIForm1.WebBrowser1.Visible = False
        If Not pmsmarquee Is Nothing Then
            pmsmarquee.ProcessClose()
        End If

        ' A True result from FreeDriveSpace means there is too little room, because compacting
        ' writes a full second copy of the file.
        If FreeDriveSpace(fileTaxDB & ".accdb") = True Then
            MsgBox("Not Enough Disk Space to Repair." & ControlChars.CrLf & "Please Delete Extra Files then Repair.", MsgBoxStyle.Critical)
            Call asSetTimerSetting(bTimer_Repair, bTimer1_Repair, bTimer2_Repair, bTimer3_Repair, bTimer4_Repair, bTimer5_Repair, bTimer6_Repair, bTimer7_Repair, pick)
            Exit Sub
        End If

        Dim sPathandDBf As String = String.Empty

        sPathandDBf = "1. RepairTaxAcDetails Start:  " & Format(Now(), "hh:mm:ss")
        ' Errors while releasing connections are ignored so that the exclusive-open check below,
        ' not the error handler, decides whether the repair goes ahead.
        On Error Resume Next
        ReleaseConnectionsForRepair(True)
        On Error GoTo err_rename
        ' State 1 is the ADO open state; the result is only added to the step trace kept in
        ' sPathandDBf.
        If Not G_Con Is Nothing AndAlso G_Con.State = 1 Then
            sPathandDBf = sPathandDBf & vbCr & "3. G_Con is opened"
        Else
            sPathandDBf = sPathandDBf & vbCr & "3. G_Con is closed or released"
        End If
        ' If no exclusive open succeeds within the retries, the connections and main data are
        ' reloaded and the timers restored, so the application stays usable.
        If CanOpenDbExclusiveForRepair(fileTaxDB & ".accdb") = False Then
            MsgBox("Database is still opened by this or another user. Close PMS on all systems and retry repair.", MsgBoxStyle.Critical)
            Call Dbopen()
            Call LoadMainjk()
            Call asSetTimerSetting(bTimer_Repair, bTimer1_Repair, bTimer2_Repair, bTimer3_Repair, bTimer4_Repair, bTimer5_Repair, bTimer6_Repair, bTimer7_Repair, pick)
            Exit Sub
        End If
        If Dir(fileTaxDB & ".laccdb") <> "" Then
            Kill(fileTaxDB & ".laccdb")
        End If
        ' Any leftover temp output is removed because CompactDatabase needs a destination file
        ' that does not yet exist.
        If Dir(WArea & "\tempTaxDB" & ".*") <> "" Then Kill(WArea & "\tempTaxDB" & ".*")
        lenght = fileTaxDB.Length
        ' This scans backwards for the last backslash; if there is none, i ends at 0.
        For i = lenght To 1 Step -1
            If Mid(fileTaxDB, i, 1) = "\" Then
                Exit For
            End If
        Next i
        ' The name starts four characters after the backslash. For "C:\data\abcTax", the backslash
        ' is at 8 and Mid from 12 gives "Tax".
        fn = Mid(fileTaxDB, i + 4)

        sPathandDBf = sPathandDBf & vbCr & "6.  RepairTaxAcDetails >  Compacting Database Start: " & Format(Now(), "hh:mm:ss")
        ' The same password goes in as both source and destination connect string, so the
        ' compacted copy keeps the password.
        If D_pwd.Length > 0 Then
            AccessApplication_definst.CompactDatabase(fileTaxDB & ".accdb", WArea & "\tempTaxDB" & ".accdb", ";pwd=" & D_pwd, , ";pwd=" & D_pwd)
        Else
            AccessApplication_definst.CompactDatabase(fileTaxDB & ".accdb", WArea & "\tempTaxDB" & ".accdb")
        End If

        sPathandDBf = sPathandDBf & vbCr & "9.  Compacting Database End For fileTaxDB : " & Format(Now(), "hh:mm:ss")

        ' The backup name uses unpadded day, month, hour, minute and second. On 5 March at
        ' 14:07:09 with fn "Tax" it becomes "bTaxa531479.accdb", so two different times can give
        ' the same name.
        bfilepath = WArea & "\" & "b" & fn.Trim & "a" & DateAndTime.Day(Today).ToString.Trim & DateAndTime.Month(Today).ToString.Trim & DateAndTime.Hour(TimeOfDay).ToString.Trim & DateAndTime.Minute(TimeOfDay).ToString.Trim & DateAndTime.Second(TimeOfDay).ToString.Trim & ".accdb"
        ' The original is renamed to the backup first, which frees its path for the compacted
        ' file. The pre-repair database is therefore kept in WArea.
        Rename(fileTaxDB & ".accdb", bfilepath)
        Rename(WArea & "\tempTaxDB" & ".accdb", fileTaxDB & ".accdb")
        DAODBEngine_definst.Workspaces(0).Close()
        AccessApplication_definst.Workspaces(0).Close()
        ' The log records only the file name, for example "abcTax.accdb" from "C:\data\abcTax".
        Call WriteUserlog("REPAIR DB", fileTaxDB.Substring(fileTaxDB.LastIndexOf("\") + 1) & ".accdb", "", "", "", "", "", "", Nothing, 1, 0)
        FrmMultiUtility.lblMessage.Text = "DataBase Repaired Successfully."
        FrmMultiUtility.pnlWait.Visible = False
        Application.DoEvents()

        ' The order is: reopen the connections, reload the main data, restore the timers, then
        ' rebuild the linked tables on the fresh connection.
        Call Dbopen()
        Call LoadMainjk()
        Call asSetTimerSetting(bTimer_Repair, bTimer1_Repair, bTimer2_Repair, bTimer3_Repair, bTimer4_Repair, bTimer5_Repair, bTimer6_Repair, bTimer7_Repair, pick)

        CreateLinkTablejk()

        sPathandDBf = Nothing
        sdbname = Nothing
        sFilePath = Nothing
        lenght = Nothing
        bfilepath = Nothing
        fn = Nothing
        result = Nothing
        pick = Nothing


        bTimer_Repair = Nothing
        bTimer1_Repair = Nothing
        bTimer2_Repair = Nothing
        bTimer3_Repair = Nothing
        bTimer4_Repair = Nothing
        bTimer5_Repair = Nothing
        bTimer6_Repair = Nothing
        bTimer7_Repair = Nothing

        Exit Sub
err_rename:
        Select Case Err.Number
            ' Error 58 means the file already exists. The clashing backup is deleted and Resume
            ' retries the same Rename.
            Case 58
                Kill(bfilepath)
                Resume
            Case 3041
                ' For 3041, VerPass is called and execution continues with the statement after the
                ' failing one.
                Dim aa0 As Object = 0
                VerPass(aa0, "ACCDB")
                Resume Next

            Case 3704
                ' For 3704, the connection is reopened and the routine ends here, because no
                ' Resume follows.
                MsgBox(Err.Description)
                Call Dbopen()
            Case Else
                MsgBox("Error Found When DataBase Reapair: " & vbCrLf & Err.Description & "   " & Err.Number)
                Resume Next

        End Select
    End Sub

    ''' <summary>
    ''' Session objects are always disposed; the exclusive mode also closes every known handle. The
    ''' collect, wait, collect sequence lets finalizers of released COM and OLE DB wrappers run, and
    ''' then reclaims what they freed, so their file handles go away.
    ''' </summary>
    Private Sub ReleaseConnectionsForRepair(Optional exclusiveRepairMode As Boolean = False)
        On Error Resume Next

        Call dmDisposeAllGlobalSessionObjectsForRepair()
        If exclusiveRepairMode Then
            ReleaseExclusiveDatabaseHandlesForRepair()
        End If

        GC.Collect()
        GC.WaitForPendingFinalizers()
        GC.Collect()
    End Sub

    Private Sub ReleaseExclusiveDatabaseHandlesForRepair()
        On Error Resume Next

        ' Forms are closed first so their bound recordsets and tables let go before the
        ' connections under them are closed.
        Call dmCloseOpenFormsForRepair()

        Call dmCloseAllGlobalDaoMyTable()
        If Not mytemp Is Nothing Then
            mytemp.Close()
            mytemp = Nothing
        End If

        If Not G_OleCon Is Nothing Then
            If G_OleCon.State <> ConnectionState.Closed Then
                G_OleCon.Close()
            End If
        End If

        If Not G_OleCon2 Is Nothing Then
            If G_OleCon2.State <> ConnectionState.Closed Then
                G_OleCon2.Close()
            End If
        End If

        If Not scon Is Nothing Then
            If scon.State <> ConnectionState.Closed Then
                scon.Close()
            End If
        End If

        If Not G_PRSD Is Nothing Then
            ' State 1 is the ADO open state for this recordset.
            If G_PRSD.State = 1 Then
                G_PRSD.Close()
            End If
        End If

        Call SafeCloseDaoDb(Db)
        Call SafeCloseAdoConnection(G_Con)
        Call SafeCloseOleDbConnection(KbModCommonForAll.G_con1)
        Call SafeCloseAdoConnection(G_Con2)

        If Not G_Con5_TaxDB Is Nothing Then
            If G_Con5_TaxDB.State <> ConnectionState.Closed Then
                G_Con5_TaxDB.Close()
            End If
        End If

        Call ResetDefaultDaoEngine()
        Call ResetAccessDaoEngine()

        If Not pmsessgb Is Nothing Then
            pmsessgb.DisposeOleCon()
        End If


        ' Both engine globals are replaced with new instances, so the exclusive-open test and
        ' CompactDatabase run on engines that hold no earlier sessions.
        DAODBEngine_definst = New Microsoft.Office.Interop.Access.Dao.DBEngine
        AccessApplication_definst = New Microsoft.Office.Interop.Access.Dao.DBEngine
        ' This releases pooled OLE DB resources whose connections have already been closed above.
        OleDbConnection.ReleaseObjectPool()
    End Sub

    ''' <summary>
    ''' The default is 12 tries, with 700 ms sleeps between them and none after the last, so at most
    ''' about 7.7 seconds of waiting. A retryCount of zero or less returns False at once.
    ''' </summary>
    Private Function CanOpenDbExclusiveForRepair(dbFilePath As String, Optional retryCount As Integer = 12, Optional delayMs As Integer = 700) As Boolean
        On Error Resume Next

        Dim i As Integer
        Dim testDb As Microsoft.Office.Interop.Access.Dao.Database = Nothing
        Dim lockFilePath As String = System.IO.Path.ChangeExtension(dbFilePath, ".laccdb")
        Dim ldbFilePath As String = System.IO.Path.ChangeExtension(dbFilePath, ".ldb")

        For i = 1 To retryCount
            ' Under Resume Next, Err keeps the last error, so it is cleared before each attempt is
            ' judged.
            Err.Clear()
            ReleaseConnectionsForRepair(True)

            ' Stale .laccdb or .ldb lock files are removed before the test open. A file held by a
            ' live process fails to delete silently.
            If Dir(lockFilePath) <> "" Then
                Kill(lockFilePath)
            End If
            If Dir(ldbFilePath) <> "" Then
                Kill(ldbFilePath)
            End If

            If D_pwd.Length > 0 Then
                ' The arguments mean exclusive True and read-only False. Success proves no other
                ' process holds the file, and the test database is closed at once so the caller
                ' can compact it.
                testDb = DAODBEngine_definst.OpenDatabase(dbFilePath, True, False, ";pwd=" & D_pwd)
            Else
                testDb = DAODBEngine_definst.OpenDatabase(dbFilePath, True, False, "")
            End If

            If Err.Number = 0 And Not testDb Is Nothing Then
                testDb.Close()
                testDb = Nothing
                Return True
            End If

            If Not testDb Is Nothing Then
                testDb.Close()
                testDb = Nothing
            End If

            If i < retryCount Then
                GC.Collect()
                GC.WaitForPendingFinalizers()
                GC.Collect()
                Threading.Thread.Sleep(delayMs)
            End If
        Next i

        Return False
    End Function

    Private Sub dmCloseOpenFormsForRepair()
        On Error Resume Next

        Dim objForm As Form
        Dim strFormName As String = String.Empty
        Dim strFormClass As String = String.Empty
        Dim strFormTitle As String = String.Empty

        ' This shared flag is raised only while the loop runs and is lowered afterwards.
        dmRepairForceCloseMode = True
        For Each objForm In Application.OpenForms
            If objForm Is Nothing Then Continue For

            ' The MDI container, the main windows and the utility form that runs the repair are
            ' kept open. Names, class names and titles are compared in upper case.
            If objForm.IsMdiContainer Then Continue For
            If (Not MDIForm1 Is Nothing AndAlso objForm.Equals(MDIForm1)) Then Continue For

            strFormName = UCase(objForm.Name)
            strFormClass = UCase(objForm.GetType().Name)
            strFormTitle = UCase(objForm.Text)

            If strFormName = "FRMMULTIUTILITY" Or strFormClass = "FRMMULTIUTILITY" Then Continue For
            If strFormName = "PMSMDIMAINNEW" Or strFormClass = "PMSMDIMAINNEW" Then Continue For
            If strFormName = "MDIFORM1" Or strFormClass = "MDIFORM1" Then Continue For
            If strFormName = "PMSMDIMAIN" Or strFormClass = "PMSMDIMAIN" Then Continue For

            ' Only forms matching FORM4 or titled with "PRODUCT INFO" are closed. Validation is
            ' disabled so a failing Validating handler cannot block Close.
            If strFormName = "FORM4" Or strFormClass = "FORM4" Or strFormTitle.Contains("PRODUCT INFO") Then
                With objForm
                    .AutoValidate = AutoValidate.Disable
                    .CausesValidation = False
                    .Close()
                    .Dispose()
                End With
            End If
        Next
        dmRepairForceCloseMode = False
        Application.DoEvents()
    End Sub

    Private Sub dmDisposeAllGlobalSessionObjectsForRepair()
        On Error Resume Next

        Dim asm As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()
        Dim t As Type
        Dim fi As System.Reflection.FieldInfo
        Dim val As Object

        For Each t In asm.GetTypes()
            ' Types that are both sealed and abstract are how VB modules and static classes appear
            ' through reflection, so only their static fields are scanned.
            If Not (t.IsSealed AndAlso t.IsAbstract) Then Continue For
            For Each fi In t.GetFields(System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.NonPublic)
                ' val is reset before each read; if GetValue throws under Resume Next, val stays
                ' Nothing and that field is skipped.
                val = Nothing

                val = fi.GetValue(Nothing)
                If val Is Nothing Then Continue For

                ' Every static field holding a pmsEssGbNetAll, public or private, has all its OLE
                ' DB connections disposed.
                If TypeOf val Is pmsEssGbNetAll Then
                    DirectCast(val, pmsEssGbNetAll).DisposeOleConAll()
                End If
            Next
        Next
    End Sub

End Module
