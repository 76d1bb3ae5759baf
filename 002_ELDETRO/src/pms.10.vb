' Compacts the program's Access database, keeps the old file as a time-stamped backup, and puts
' the compacted copy in its place. Before touching the file it stops the main window's timers,
' hides its picture and browser, releases open connections and checks that the database can be
' opened exclusively. Every normal exit restores the saved timer states through asSetTimerSetting,
' and a successful or refused repair reopens the database with Dbopen and LoadMainjk. Runtime
' errors go to the EndLine handler, which decides per error number whether to retry, continue or
' stop.
Option Strict Off
Option Explicit On

Imports System.Data.SqlClient
Imports PmsGuidSourceNet4v2.BSP.ISO
Imports System.ServiceProcess
Imports System.Management
Imports VB = Microsoft.VisualBasic
Imports MANTRA.MFS100
Imports ICSharpCode.SharpZipLib.Tar
Imports ICSharpCode.SharpZipLib.Zip
Imports ICSharpCode.SharpZipLib.Core

Imports Microsoft.Office.Interop

Partial Module pms

    Public Sub Repair_MultiUtility()
        Dim tk As MsgBoxResult
        If JK_CanRunServerDatabaseMaintenance("Database Repair", True) = False Then Exit Sub
        On Error GoTo EndLine
        Dim repap As String = ""
        Dim CompactdbName As String = ""
        Dim strdbname As String = ""
        Dim DataFiles As Integer
        Dim CheckPictureflag As Boolean
        Dim TT1 As Boolean, TT2 As Boolean, TT3 As Boolean, TT4 As Boolean, TT5 As Boolean, TT6 As Boolean, TT7 As Boolean, TTsaver As Boolean
        With FrmMultiUtility.lblMessage
            .Text = "Repairing DataBase it may be takes few seconds please wait..."
        End With
        FrmMultiUtility.asLoadPNlWait()
        System.Windows.Forms.Application.DoEvents()
        If tk = MsgBoxResult.No Then
            FrmMultiUtility.lblMessage.Text = ""
            Exit Sub
        End If

        ' The current states are saved first so that each exit path can hand them back to
        ' asSetTimerSetting unchanged.
        CheckPictureflag = MDIForm1.Picture1.Visible
        TT1 = MDIForm1.Timer1.Enabled
        TT2 = MDIForm1.Timer2.Enabled
        TT3 = MDIForm1.Timer3.Enabled
        TT4 = MDIForm1.Timer4.Enabled
        TT5 = MDIForm1.Timer5.Enabled
        TT6 = MDIForm1.Timer6.Enabled
        TT7 = MDIForm1.Timer7.Enabled
        TTsaver = MDIForm1.TimerSaver.Enabled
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
        If Not (pmsmarquee Is Nothing) Then pmsmarquee.ProcessClose()

        ' FreeDriveSpace returning True is treated as too little space, so the repair stops before
        ' any file is touched.
        If PmsUtl.FreeDriveSpace("") = True Then
            MsgBox("Not Enough Disk Space to Repair." & vbCrLf & _
            "Please Delete Extra Files then Repair.", MsgBoxStyle.Critical)
            asSetTimerSetting(TT1, TT2, TT3, TT4, TT5, TT6, TT7, TTsaver, CheckPictureflag)
            Exit Sub
        End If
        repap = "1. DateMaintenanceINternal Start:  " & Format(Now, "hh:mm:ss")
        repap = repap & vbCr & "2. DateMaintenanceINternal End: " & Format(Now, "hh:mm:ss")
        ' A failure while releasing connections does not abort the repair, because the
        ' exclusive-open check below decides whether to go on.
        On Error Resume Next
        ReleaseConnectionsForRepair(True)
        On Error GoTo EndLine
        If (G_Con IsNot Nothing) AndAlso (G_Con.State = 1) Then
            repap = repap & vbCr & "3. G_Con is opened"
        Else
            repap = repap & vbCr & "3. G_Con is closed or released"
        End If

        ' If exclusive access fails, the database is reopened and the main data reloaded before
        ' leaving, so the program stays usable.
        If CanOpenDbExclusiveForRepair(fileName & ".accdb", 12, 700) = False Then
            MsgBox("Database is still opened by this or another user. Close PMS on all systems and retry repair.", MsgBoxStyle.Critical)
            Dbopen()
            LoadMainjk()
            asSetTimerSetting(TT1, TT2, TT3, TT4, TT5, TT6, TT7, TTsaver, CheckPictureflag)
            Exit Sub

        End If
        ' The stale lock file and any old temp files in the work area are removed so compaction
        ' can write a fresh temp.accdb.
        If (Dir$(fileName & ".laccdb")) <> "" Then Kill(fileName & ".laccdb")
        If Dir$(WArea & "\temp.*") <> "" Then Kill(WArea & "\temp.*")
        ' Scans backwards to the last backslash, and strdbname takes the text from four characters
        ' past it; with no backslash the loop ends at 0.
        For DataFiles = Len(fileName) To 1 Step -1
            If Mid$(fileName, DataFiles, 1) = "\" Then Exit For
        Next DataFiles
        strdbname = Mid$(fileName, DataFiles + 4)
        repap = repap & vbCr & "6.  Compacting Database Start: " & Format(Now, "hh:mm:ss")
        ' The password goes in both the source and the destination connect strings, so the
        ' compacted copy keeps it.
        If Len(D_pwd) > 0 Then
            AccessApplication_definst.CompactDatabase(fileName & ".accdb", WArea & "\temp.accdb", ";pwd=" & D_pwd, , ";pwd=" & D_pwd)
        Else
            AccessApplication_definst.CompactDatabase(fileName & ".accdb", WArea & "\temp.accdb")
        End If
        repap = repap & vbCr & "7.  Compacting Database End: " & Format(Now, "hh:mm:ss")
        ' Day, month, hour, minute and second are joined without padding, so 5 November at
        ' 14:07:09 gives "a51114709" after the name part.
        CompactdbName = WArea & "\b" & LTrim(Str(strdbname)) & "a" & LTrim(RTrim(Str(DateAndTime.Day(DateAndTime.Today)))) & LTrim(RTrim(
            Str(DateAndTime.Month(DateAndTime.Today)))) & LTrim(RTrim(Str(Hour(TimeOfDay)))) & LTrim(RTrim(Str(Minute(TimeOfDay)))) & LTrim(RTrim(
            Str(Second(TimeOfDay)))) & ".accdb"
        ' The original is renamed before the compacted copy replaces it, so the backup exists if
        ' the second rename fails.
        Rename(fileName & ".accdb", CompactdbName)

        Rename(WArea & "\temp.accdb", fileName & ".accdb")
        ' Both workspaces are closed so no old handle stays on the file before Dbopen reopens it.
        DAODBEngine_definst.Workspaces(0).Close()
        AccessApplication_definst.Workspaces(0).Close()
        PmsUtl.WriteUserlog("REPAIR DB", fileName.Substring(fileName.LastIndexOf("\") + 1) & ".accdb", "", "", "", "", "", "", Nothing, 1, 0)
        FrmMultiUtility.lblMessage.Text = "DataBase Repaired Successfully."
        FrmMultiUtility.pnlWait.Visible = False
        System.Windows.Forms.Application.DoEvents()
        Dbopen()
        LoadMainjk()
        asSetTimerSetting(TT1, TT2, TT3, TT4, TT5, TT6, TT7, TTsaver, CheckPictureflag)
        ' Linked tables are rebuilt only after the database has been reopened.
        mdlTaxDetails.CreateLinkTablejk()
        repap = Nothing
        strdbname = Nothing
        DataFiles = 0
        TT1 = False
        TT2 = False
        TT3 = False
        TT4 = False
        TT5 = False
        TT6 = False
        TT7 = False
        TTsaver = False
        CheckPictureflag = False
        tk = 0
        Exit Sub
EndLine:
        ' Error 58 deletes the clashing backup and retries the rename; 3041 calls VerPass and
        ' continues; 3704 reopens the database and leaves; any other error is shown and execution
        ' continues at the next line.
        Select Case Err.Number
            Case 58
                Kill(CompactdbName)
                Resume
            Case 3041
                Call VerPass(0, "ACCDB")
                Resume Next
            Case 3704
                MsgBox(Err.Description)
                Dbopen()
            Case Else
                MsgBox("Error Found When DataBase Reapair: " & vbCrLf & Err.Description & "   " & Err.Number)
                Resume Next
        End Select

    End Sub

End Module
