' Repair compacts the application's Access database into a temporary file in the work area. It
' keeps the original under a timestamped backup name and moves the compacted copy into its place.
' Beforehand it records and disables the main form's timers and hides its panes, then restores
' that state through asSetTimerSetting on its normal and early-exit returns. Connections are
' released and exclusive access is checked before any file is renamed. Runtime errors go to a
' handler that retries, continues or reopens depending on the error number.
Imports VB = Microsoft.VisualBasic

Partial Module pms

    Public Sub Repair()
        If JK_CanRunServerDatabaseMaintenance("Database Repair", True) = False Then Exit Sub
        Dim ch2 As String = String.Empty
        Dim db As String = String.Empty
        Dim dbn As String = String.Empty
        Dim i As Integer
        Dim Timer1, Timer2, Timer3, Timer4, Timer5, Timer6, Timer7, Timersaver, NavImg As Boolean
        Dim resp As MsgBoxResult

        resp = MsgBox("!!! Repair Database !!!", vbYesNo + vbCritical + vbDefaultButton2 + vbQuestion)
        If resp = vbNo Then
            Exit Sub
        End If

        ' Saved so the form can be put back exactly as it was, whichever return path is taken.
        NavImg = MDIForm1.Picture1.Visible

        Timer1 = MDIForm1.Timer1.Enabled
        Timer2 = MDIForm1.Timer2.Enabled
        Timer3 = MDIForm1.Timer3.Enabled
        Timer4 = MDIForm1.Timer4.Enabled
        Timer5 = MDIForm1.Timer5.Enabled
        Timer6 = MDIForm1.Timer6.Enabled
        Timer7 = MDIForm1.Timer7.Enabled
        Timersaver = MDIForm1.TimerSaver.Enabled

        Dim j As Integer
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
        If Not pmsmarquee Is Nothing Then pmsmarquee.ProcessClose()
        ' A True result aborts before any connection is released, after restoring the saved form
        ' state.
        If PmsUtl.FreeDriveSpace("") Then
            MsgBox("Not Enough Disk Space to Repair" & Chr(13) & "Please Delete Extra Files than Repair ", vbCritical)
            asSetTimerSetting(Timer1, Timer2, Timer3 _
                               , Timer4, Timer5, Timer6 _
                               , Timer7, Timersaver, NavImg)
            Exit Sub
        End If

        ch2 = "1. DateMaintenanceINternal Start: " & Format(Now, "hh:mm:ss")
        ch2 = ch2 + vbCr & "2. DateMaintenanceINternal End: " & Format(Now, "hh:mm:ss")
        ' Errors while releasing connections are ignored here; the state check below only records
        ' the outcome in the ch2 log text.
        On Error Resume Next
        ' Make sure all connections are Released
        ReleaseConnectionsForRepair(True)
        If (G_Con IsNot Nothing) AndAlso (G_Con.State = 1) Then
            ch2 = ch2 + vbCr & "3. G_Con is opened"
        Else
            ch2 = ch2 + vbCr & "3. G_Con is closed or released"
        End If
        On Error GoTo L0
        ' Without exclusive access nothing is renamed; the database is reopened and the form
        ' restored before returning.
        If Not CanOpenDbExclusiveForRepair(fileName & ".accdb", 12, 700) Then
            MsgBox("Database is still opened by this or another user. Close PMS on all systems and retry repair.", vbCritical)
            Dbopen()
            LoadMainjk()
            asSetTimerSetting(Timer1, Timer2, Timer3 _
                         , Timer4, Timer5, Timer6 _
                         , Timer7, Timersaver, NavImg)
            Exit Sub
        End If

        ' The stale lock file and any earlier temp copy are deleted so neither blocks the compact
        ' target or the swap.
        If Dir(fileName + ".laccdb", FileAttribute.Normal) <> "" Then
            Kill(fileName + ".laccdb")
        End If

        If Dir(WArea & "\temp.*", FileAttribute.Normal) <> "" Then
            Kill(WArea & "\temp.*")
        End If

        MsgBox("Repairing Database !!!!!")

        i = fileName.Length
        ' Scans backward for the last backslash. For C:\x\pmsdata, j is 5 and dbn becomes "data",
        ' the text four characters after it.
        For j = i To 1 Step -1
            If Mid(fileName, j, 1) = "\" Then Exit For
        Next
        dbn = Mid(fileName, j + 4)

        ch2 = ch2 + vbCr & "6.  Compacting Database Start: " & Format(Now, "hh:mm:ss")
        ' The password is given as both source and destination connect text, so the compacted copy
        ' keeps the same password.
        If (D_pwd.Length > 0) Then
            AccessApplication_definst.CompactDatabase((fileName & ".accdb"), (WArea & "\temp.accdb"), (";pwd=" + D_pwd), , (";pwd=" + D_pwd))
        Else
            AccessApplication_definst.CompactDatabase((fileName & ".accdb"), (WArea & "\temp.accdb"))
        End If

        ch2 = ch2 + vbCr & "7.  Compacting Database End: " & Format(Now, "hh:mm:ss")

        ' Date parts are not padded: on 5 March at 14:07:09 this gives bdataa531479.accdb.
        db = WArea & "\" & "b" & dbn.Trim & "a" & DateAndTime.Day(Today).ToString.Trim & Month(Today).ToString.Trim & Hour(TimeOfDay).ToString.Trim & Minute(TimeOfDay).ToString.Trim & Second(TimeOfDay).ToString.Trim & ".accdb"
        ' The original is renamed to the backup first, so the compacted copy can take its name.
        Rename((fileName & ".accdb"), db)

        Rename((WArea & "\temp.accdb"), (fileName & ".accdb"))
        ' Closing both workspaces before Dbopen lets the reopened connection start fresh on the
        ' new file.
        DAODBEngine_definst.Workspaces(0).Close()
        AccessApplication_definst.Workspaces(0).Close()

        MsgBox("DataBase Repaired")
        Dbopen()
        LoadMainjk()
        asSetTimerSetting(Timer1, Timer2, Timer3 _
                   , Timer4, Timer5, Timer6 _
                   , Timer7, Timersaver, NavImg)
        CreateLinkTablejk()
        ch2 = Nothing
        dbn = Nothing
        j = 0
        Timer1 = False
        Timer2 = False
        Timer3 = False
        Timer4 = False
        Timer5 = False
        Timer6 = False
        Timer7 = False
        Timersaver = False
        NavImg = False
        resp = 0
        Exit Sub
L0:
        ' Error 58 means the backup name already exists, so the old backup is deleted and the
        ' rename retried. Error 3041 runs VerPass and continues. Error 3704 reopens the database
        ' and leaves. Anything else is shown with its number and skipped.
        Select Case Err.Number
            Case 58
                VB.Kill(db)
                Resume
            Case 3041
                VerPass(0, "ACCDB")
                Resume Next
            Case 3704
                MsgBox(Err.Description)
                Dbopen()
            Case Else
                MsgBox(Err.Description + "   " + CStr(Err.Number))
                Resume Next
        End Select

    End Sub


End Module
