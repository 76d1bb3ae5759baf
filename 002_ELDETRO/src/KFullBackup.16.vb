' Records and checks backup settings for the program's Access database and the "backupinfo" table,
' with a marker file that flags a first-screen backup prompt. The two save routines copy the
' chosen backup type, day count and timestamp, plus form options in the full save, into the single
' top row of "backupinfo". JK_ReminderMsg later reads that timestamp back to decide whether to nag
' the user. JK_CheckBeforeBackup vets a target folder before a backup runs, and the marker-file
' pair stores and reads a YES/NO status. Errors are mostly swallowed by On Error Resume Next.
Imports ADODB
Imports Microsoft.Office.Interop
Imports DAO = Microsoft.Office.Interop.Access.Dao
Imports IWshRuntimeLibrary
Imports System.Net.Mail
Imports Newtonsoft.Json
Imports System.Net.Http
Imports System.IO

Partial Module KFullBackup

    ''' <summary>
    ''' Maps the numeric backup type to the label stored in "backuptype" and saves the form's
    ''' options into the first "backupinfo" row. A value outside 1 to 8 leaves the label empty.
    ''' </summary>
    Public Function Sk_SaveBackupDetail(ByRef P_BATYPE) As Object
        On Error Resume Next
        Dim Rno As Integer
        Dim AFLAG As String = String.Empty
        Dim P_DAYS As Integer
        Dim chn

        ' Assigns the shared engine, which JK_ReminderMsg reuses without creating its own.
        DAODBEngine_definst = New DAO.DBEngine
        Dim damydb As DAO.Database = DAODBEngine_definst.Workspaces(0).OpenDatabase(WArea & "\pms.accdb", False, False, ";pwd=" & D_pwd)
        Dim komman As String = String.Empty
        Dim dastamp As DAO.Recordset
        komman = "select top 1 beforeopening,whileclosing,emergencybackup,backuppath,backupreminderdays,CheckRealTimeBackup,TotalFile,RealTime,StartPmsCloud,CloudStartTime,UseAlterPath,Alterbackuppath,backuptype,backupdate,ForDays,sno from backupinfo"
        dastamp = damydb.OpenRecordset(komman, DAO.RecordsetTypeEnum.dbOpenDynaset)

        If Val(P_BATYPE) = 1 Then
            AFLAG = "Data Only"
        End If
        If Val(P_BATYPE) = 2 Then
            AFLAG = "Full"
        End If
        If Val(P_BATYPE) = 3 Then
            AFLAG = "Full(Inc.Sub Dir)"
        End If
        If Val(P_BATYPE) = 4 Then
            AFLAG = "Only Default Company"
        End If
        ' Only types 5, 6 and 7 carry a day count, read from their own text box. Every other type
        ' saves ForDays as 0.
        If Val(P_BATYPE) = 5 Then
            AFLAG = "Only Transacted Companies"
            P_DAYS = Val(kfrmnewbackup.Txt5.Text)
        End If
        If Val(P_BATYPE) = 6 Then
            AFLAG = "Backup Data With Files"
            P_DAYS = Val(kfrmnewbackup.Txt6.Text)
        End If
        If Val(P_BATYPE) = 7 Then
            AFLAG = "Backup Data With Files,Backup PMS With Files"
            P_DAYS = Val(kfrmnewbackup.Txt7.Text)
        End If
        If Val(P_BATYPE) = 8 Then
            AFLAG = "Emergency Backup"
        End If
        ' Remembers the last choice under the PMS\BACKUP registry key so it can be offered next
        ' time.
        If kfrmnewbackup.ChkSaveBaOpt.Checked = True Then
            SaveSetting("PMS", "BACKUP", "OPTION", Val(P_BATYPE))
            SaveSetting("PMS", "BACKUP", "FORDAYS", Val(P_DAYS))
        End If
        ' With a row present the top row is edited in place, so the table keeps a single settings
        ' row.
        If dastamp.NoMatch <> True Then
            dastamp.Edit()
            dastamp.Fields("backuptype").Value = AFLAG
            dastamp.Fields("ForDays").Value = Val(P_DAYS)
            ' The date is stored as formatted text in day-month-year order, and JK_ReminderMsg
            ' parses it back with CDate.
            dastamp.Fields("backupdate").Value = Format(Now, "dd/MM/yyyy hh:mm:ss tt")
            dastamp.Fields("beforeopening").Value = kfrmnewbackup.Check1.Checked
            dastamp.Fields("whileclosing").Value = kfrmnewbackup.Check2.Checked
            dastamp.Fields("emergencybackup").Value = kfrmnewbackup.Check3.Checked


            ' A blank or zero reminder box keeps the previously stored reminder interval instead
            ' of clearing it.
            If Val(kfrmnewbackup.txtdays.Text) > 0 Then
                dastamp.Fields("backupreminderdays").Value = Val(kfrmnewbackup.txtdays.Text)
            End If


            ' The checkbox picks the default path typed by the user. Otherwise the path shown on
            ' the label is stored.
            If kfrmnewbackup.ChkSaveDefBAPath.Checked = True Then
                dastamp.Fields("backuppath").Value = kfrmnewbackup.txtcurrentpath.Text
            Else
                dastamp.Fields("backuppath").Value = kfrmnewbackup.LblBaPath.Text
            End If
            If kfrmnewbackup.ChkSaveDefBAPath.Checked = True Then
                dastamp.Fields("Alterbackuppath").Value = kfrmnewbackup.txtAltpath.Text
            Else
                dastamp.Fields("Alterbackuppath").Value = kfrmnewbackup.txtAltpath.Text
            End If


            dastamp.Update()

        Else
            ' A new row gets the next serial after the last one, e.g. last sno 4 gives 5. An empty
            ' table starts at 1.
            If dastamp.RecordCount > 0 Then
                dastamp.MoveLast()
                Rno = dastamp.Fields("sno").Value + 1
            Else
                Rno = 1
            End If
            dastamp.AddNew()
            dastamp.Fields("sno").Value = Rno
            dastamp.Fields("backuptype").Value = AFLAG
            dastamp.Fields("ForDays").Value = Val(P_DAYS)
            dastamp.Fields("backupdate").Value = Format(Now, "dd/MM/yyyy hh:mm:ss tt")
            dastamp.Fields("beforeopening").Value = kfrmnewbackup.Check1.Checked
            dastamp.Fields("whileclosing").Value = kfrmnewbackup.Check2.Checked
            dastamp.Fields("emergencybackup").Value = kfrmnewbackup.Check3.Checked

            If Val(kfrmnewbackup.txtdays.Text) > 0 Then
                dastamp.Fields("backupreminderdays").Value = Val(kfrmnewbackup.txtdays.Text)
            End If


            If kfrmnewbackup.ChkSaveDefBAPath.Checked = True Then
                dastamp.Fields("backuppath").Value = kfrmnewbackup.txtcurrentpath.Text
            Else
                dastamp.Fields("backuppath").Value = kfrmnewbackup.LblBaPath.Text
            End If
            If kfrmnewbackup.ChkSaveDefBAPath.Checked = True Then
                dastamp.Fields("Alterbackuppath").Value = kfrmnewbackup.txtAltpath.Text
            Else
                dastamp.Fields("Alterbackuppath").Value = kfrmnewbackup.LblBaPath.Text
            End If

            dastamp.Update()


        End If
        damydb.Close()
        DAODBEngine_definst.Workspaces(0).Close()
        FileClose(chn)
        Exit Function

    End Function

    ''' <summary>
    ''' Lighter save used for emergency backups. It writes only the type, day count and timestamp
    ''' and leaves the form-driven flags and paths untouched.
    ''' </summary>
    Public Function Sk_SaveEmergencyDetail(ByRef P_BATYPE) As Object
        On Error Resume Next
        DAODBEngine_definst = New DAO.DBEngine
        Dim damydb As DAO.Database = DAODBEngine_definst.Workspaces(0).OpenDatabase(WArea & "\pms.accdb", False, False, ";pwd=" & D_pwd)
        Dim komman As String = String.Empty
        Dim dastamp As DAO.Recordset
        komman = "select top 1 beforeopening,whileclosing,emergencybackup,backuppath,backupreminderdays,CheckRealTimeBackup,TotalFile,RealTime,StartPmsCloud,CloudStartTime,UseAlterPath,Alterbackuppath,backuptype,backupdate,ForDays,sno from backupinfo"
        dastamp = damydb.OpenRecordset(komman, DAO.RecordsetTypeEnum.dbOpenDynaset)
        Dim chn, Rno, P_DAYS, AFLAG

        ' Only type 8 sets a label. Any other value writes an empty type with ForDays 0.
        If Val(P_BATYPE) = 8 Then
            AFLAG = "Emergency Backup"
            P_DAYS = 0
        End If

        If dastamp.NoMatch <> True Then
            dastamp.Edit()
            dastamp.Fields("backuptype").Value = AFLAG
            dastamp.Fields("ForDays").Value = Val(P_DAYS)
            dastamp.Fields("backupdate").Value = Format(Now, "dd/MM/yyyy hh:mm:ss tt")
            dastamp.Update()

        Else
            If dastamp.RecordCount > 0 Then
                dastamp.MoveLast()
                Rno = dastamp.Fields("sno").Value + 1
            Else
                Rno = 1
            End If
            dastamp.AddNew()
            dastamp.Fields("sno").Value = Rno
            dastamp.Fields("backuptype").Value = AFLAG
            dastamp.Fields("ForDays").Value = Val(P_DAYS)
            dastamp.Fields("backupdate").Value = Format(Now, "dd/MM/yyyy hh:mm:ss tt")
            dastamp.Update()
        End If
        damydb.Close()
        DAODBEngine_definst.Workspaces(0).Close()
        FileClose(chn)
        Exit Function

    End Function

    ''' <summary>
    ''' Any existing marker is deleted first, so a call with anything other than "YES" leaves no
    ''' file and Sk_GetBackUpStatus then reports "NO".
    ''' </summary>
    Public Function Sk_SetBackUpStatus(ByRef P_MSG As String) As Object
        Dim FILBAC As String = String.Empty
        Dim FSO As New FileSystemObject
        FILBAC = WArea & "\BAASFIRSTSCREEN.PMS"
        If FSO.FileExists(FILBAC) = True Then
            FSO.DeleteFile(FILBAC, False)
        End If
        If P_MSG = "YES" Then
            ' The marker holds just the text "YES", written in binary mode with the -1 record
            ' length argument.
            FileOpen(1, FILBAC, OpenMode.Binary, OpenAccess.Default, OpenShare.Default, -1)
            FilePut(1, P_MSG)
            FileClose(1)
        End If
        FILBAC = Nothing : FSO = Nothing
    End Function

    ''' <summary>
    ''' Reads the marker written by Sk_SetBackUpStatus. A missing file means "NO".
    ''' </summary>
    Public Function Sk_GetBackUpStatus() As String
        On Error Resume Next
        Dim slength As String = String.Empty
        Dim Fsize As String = String.Empty
        Dim starr As String = String.Empty
        Fsize = WArea & "\BAASFIRSTSCREEN.PMS"
        Dim FSO As New FileSystemObject

        If FSO.FileExists(Fsize) = True Then
            FileOpen(1, Fsize, OpenMode.Binary, OpenAccess.Default, OpenShare.Default, -1)
            slength = LOF(1)
            ' The buffer is pre-sized to the file length because FileGet in binary mode fills a
            ' string only up to its current length.
            starr = New String(" ", Val(slength))
            FileGet(1, starr, , False)
            FileClose(1)
            Sk_GetBackUpStatus = starr
        Else
            Sk_GetBackUpStatus = "NO"
        End If

        slength = Nothing : Fsize = Nothing : starr = Nothing : FSO = Nothing
    End Function

    ''' <summary>
    ''' Compares the last stored backup date with today and, once the gap reaches the reminder
    ''' interval, asks the user a Yes/No question. The result is that answer, and nothing is shown
    ''' when the table is empty or the gap is shorter.
    ''' </summary>
    Public Function JK_ReminderMsg(Optional Rtype = 0) As MsgBoxResult
        On Error Resume Next
        Dim diffrence As Integer
        Dim Reminddays As Integer
        Dim P_backupdate As String = String.Empty
        Dim dtToday As Date

        ' Uses the engine set up by the save routines, so one of them must have run earlier in the
        ' session.
        Dim damydb As DAO.Database = DAODBEngine_definst.Workspaces(0).OpenDatabase(WArea & "\pms.accdb", False, False, ";pwd=" & D_pwd)
        Dim komman As String = String.Empty
        Dim dastamp As DAO.Recordset
        komman = "select top 1 beforeopening,whileclosing,emergencybackup,backuppath,backupreminderdays,CheckRealTimeBackup,TotalFile,RealTime,StartPmsCloud,CloudStartTime,UseAlterPath,Alterbackuppath,backuptype,backupdate,ForDays,sno from backupinfo"
        dastamp = damydb.OpenRecordset(komman, DAO.RecordsetTypeEnum.dbOpenDynaset)
        If dastamp.RecordCount > 0 Then
            dastamp.MoveLast()
            dtToday = Today
            If Not IsDBNull(dastamp.Fields("backupdate").Value) Then
                P_backupdate = Format(dastamp.Fields("backupdate").Value, "dd/MM/yyyy")
            Else : P_backupdate = ""
            End If

            ' A missing interval counts as 0, which makes any gap of zero days or more trigger the
            ' prompt.
            If Not IsDBNull(dastamp.Fields("backupreminderdays").Value) Then
                Reminddays = dastamp.Fields("backupreminderdays").Value
            Else : Reminddays = 0
            End If

            ' Whole days between the stored date and today. E.g. a backup 10 days ago with a 7-day
            ' interval gives 10, and 10 >= 7 shows the prompt.
            diffrence = DateDiff(DateInterval.Day, CDate(P_backupdate), dtToday)
            If diffrence >= Reminddays Then
                JK_ReminderMsg = diffrence
                If Rtype = 0 Then
                    JK_ReminderMsg = MsgBox("You Have Not Taken Backup From Last " & diffrence & " Days." & vbCr & "Please Take Backup Immediately.", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "64")
                Else
                    JK_ReminderMsg = MsgBox("You Have Not Taken Backup From Last " & diffrence & " Days." & vbCr & "Please Take Backup Immediately.", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "64")
                End If
            End If
        End If
        diffrence = Nothing : Reminddays = Nothing : P_backupdate = Nothing : dtToday = Nothing : damydb = Nothing : dastamp = Nothing

    End Function


    ''' <summary>
    ''' Returns True when the backup must not proceed. It falls through to the default False when
    ''' the path is valid, differs from the work area and has room.
    ''' </summary>
    Public Function JK_CheckBeforeBackup(ByVal Rpath As String, Optional ByRef kfor As Object = 0) As Boolean
        Dim Narrow_current, abc As Double
        Dim FreeSpace As String = String.Empty
        Dim Lg As Integer
        Dim Tsearch As String = String.Empty
        Dim Search As String = String.Empty
        Dim StrPath
        Dim FSO As Object = New FileSystemObject
        StrPath = Rpath
        ' Accepts only a drive path such as "D:\Backup" (":\" at the second character) or a UNC
        ' path starting with "\\". A missing folder is created.
        If Mid(StrPath, 2, 2) = ":\" Or (Mid(StrPath, 1, 2)).ToUpper = "\\" Then
            If Not Directory.Exists(StrPath) Then
                MkDir(StrPath)
            End If
        Else
            MsgBox("Invalid Backup Path")
            JK_CheckBeforeBackup = True
            Exit Function
        End If
        ' Unless option 7 is chosen, the target may not be the work area itself. The InStr match
        ' plus equal lengths means an identical path, so "C:\PMS" is rejected when the work area
        ' is "C:\PMS" but "C:\PMS\Bak" passes.
        If kfrmnewbackup.Opt7.Checked = False Then
            Search = WArea
            Tsearch = Rpath
            Lg = InStr(1, Tsearch, Search)
            If Lg > 0 And Search.Length = Tsearch.Length Then
                JK_CheckBeforeBackup = True
                MsgBox("Invalid Path", MsgBoxStyle.OkOnly)
                Exit Function
            End If
        End If

        ' The space check runs only when kfor is 0.
        If kfor = 0 Then
            With kfrmnewbackup
                Tsearch = Rpath
                FreeSpace = FSO.GetDriveName(Tsearch)
                ' Free space on the target's drive is compared with the data size shown on the
                ' form. Equal or less free space blocks the backup.
                Narrow_current = K_Find_Space(FreeSpace)
                abc = Val(.lbldatas.Text)
                If Narrow_current <= abc Then
                    JK_CheckBeforeBackup = True
                    MsgBox("Insufficient Space avaliable", MsgBoxStyle.OkOnly)
                    Exit Function
                End If
            End With
        End If

    End Function

End Module
