' Reads the single backup-settings row from the backupinfo table in pms.accdb and copies its
' values into the kfrmnewbackup form's labels, check boxes, text boxes and option buttons, then
' shows the default company's data file. The function returns an alternate backup folder chosen
' from the stored setting or the default base path. JK_StartZip packs a folder into a SharpZipLib
' archive. It closes the DAO workspace before reading the files and creates a new DBEngine
' afterwards. Both routines run under On Error Resume Next, so a failing statement is skipped and
' execution continues with the next one.
Option Strict Off
Option Explicit On
Imports ADODB
Imports System
Imports System.Data.SqlClient
Imports System.IO
Imports ICSharpCode.SharpZipLib.Zip
Imports ICSharpCode.SharpZipLib.Core
Partial Module KFullBackup



    Public Function JK_Find_Backup_Path(ByRef CNo As Object) As String
        On Error Resume Next
        Dim FN As IWshRuntimeLibrary.FileSystemObject
        Dim DR As Microsoft.Office.Interop.Access.Dao.Database
        Dim RS As Microsoft.Office.Interop.Access.Dao.Recordset
        Dim Enme As String
        Dim EDt As String
        Dim ETm As String
        Dim AcP As String
        Dim ApC As String
        Dim ACh As Boolean
        Dim NoRc As Object
        Dim TypeBacp As String

        FN = New IWshRuntimeLibrary.FileSystemObject
        ' Opens the settings database with the shared password; both queries below go through this
        ' one connection.
        DR = DAODBEngine_definst.Workspaces(0).OpenDatabase(WArea & "\" & "pms.accdb", False, False, ";pwd=" & D_pwd)
        Dim ss As String = String.Empty
        ss = "select top 1 beforeopening,whileclosing,emergencybackup,backuppath,backupreminderdays,CheckRealTimeBackup,TotalFile,RealTime,StartPmsCloud,CloudStartTime,UseAlterPath,Alterbackuppath,backuptype,backupdate,ForDays,sno,Autobackuppath from backupinfo"
        ' A dynaset counts only the rows accessed so far, so RecordCount is nonzero exactly when
        ' the query returned a row; MoveLast then settles on that single TOP 1 row.
        RS = DR.OpenRecordset(ss, Type:=Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
        Dim altpath As String
        NoRc = 0
        NoRc = RS.RecordCount
        If NoRc > 0 Then
            RS.MoveLast()
            If IsDBNull(RS.Fields("backuptype").Value) = False Then
                kfrmnewbackup.lblbackuptype.Text = RS.Fields("backuptype").Value
            Else
                kfrmnewbackup.lblbackuptype.Text = ""
            End If
            If IsDBNull(RS.Fields("backupdate").Value) = False Then
                ' The same backupdate value feeds both labels, as a day-first date here and as
                ' 12-hour time below, so 14:30:05 shows as "02:30:05 PM".
                kfrmnewbackup.lbllastdate.Text = Format(RS.Fields("backupdate").Value, "dd/MM/yyyy")
            Else
                kfrmnewbackup.lbllastdate.Text = ""
            End If
            If IsDBNull(RS.Fields("backupdate").Value) = False Then
                kfrmnewbackup.lbllasttime.Text = Format(RS.Fields("backupdate").Value, "hh:mm:ss tt")
            Else
                kfrmnewbackup.lbllasttime.Text = ""
            End If
            If IsDBNull(RS.Fields("beforeopening").Value) = False Then
                kfrmnewbackup.Check1.Checked = RS.Fields("beforeopening").Value
                kfrmnewbackup.Check1.Checked = RS.Fields("beforeopening").Value
            Else
                kfrmnewbackup.Check1.Checked = False
            End If
            If IsDBNull(RS.Fields("whileclosing").Value) = False Then
                kfrmnewbackup.Check2.Checked = RS.Fields("whileclosing").Value
            Else
                kfrmnewbackup.Check2.Checked = False
            End If
            If IsDBNull(RS.Fields("emergencybackup").Value) = False Then
                kfrmnewbackup.Check3.Checked = RS.Fields("emergencybackup").Value
            Else
                kfrmnewbackup.Check3.Checked = False
            End If

            If IsDBNull(RS.Fields("backupreminderdays").Value) = False Then
                kfrmnewbackup.txtdays.Text = RS.Fields("backupreminderdays").Value
            Else
                kfrmnewbackup.txtdays.Text = ""
            End If

            ' A blank stored auto-backup path falls back to the default base path.
            If LTrim(RTrim(RS.Fields("Autobackuppath").Value)) = "" Then
                kfrmnewbackup.txtautobackupPath.Text = GetDefaultBackupBasePath()
            Else
                kfrmnewbackup.txtautobackupPath.Text = RS.Fields("Autobackuppath").Value
            End If


            ' The returned alternate path keeps the stored value only when it is non-empty and the
            ' directory currently exists; otherwise it becomes the default base path.
            If IsDBNull(RS.Fields("Alterbackuppath").Value) = False Then
                If RS.Fields("Alterbackuppath").Value = "" Then
                    altpath = GetDefaultBackupBasePath()
                Else
                    If Directory.Exists(RS.Fields("Alterbackuppath").Value) Then
                        altpath = RS.Fields("Alterbackuppath").Value
                    Else
                        altpath = GetDefaultBackupBasePath()
                    End If
                End If
            Else
                altpath = GetDefaultBackupBasePath()
            End If


            ' backuptype must match one of these strings exactly to select an option; any other
            ' text leaves every option as it was. For the last three types, ForDays fills the
            ' matching text box only when it is positive.
            If RS.Fields("backuptype").Value = "Data Only" Then
                kfrmnewbackup.optdata.Checked = True
            Else
                If RS.Fields("backuptype").Value = "Full" Then
                    kfrmnewbackup.optfull.Checked = True
                Else
                    If RS.Fields("backuptype").Value = "Full(Inc.Sub Dir)" Then
                        kfrmnewbackup.optfullsubd.Checked = True
                    Else
                        If RS.Fields("backuptype").Value = "Only Default Company" Then
                            kfrmnewbackup.OptDefComp.Checked = True
                        Else
                            If RS.Fields("backuptype").Value = "Only Transacted Companies" Then
                                kfrmnewbackup.Opt5.Checked = True
                                If RS.Fields("ForDays").Value > 0 Then kfrmnewbackup.Txt5.Text = RS.Fields("ForDays").Value
                            Else
                                If RS.Fields("backuptype").Value = "Backup Data With Files" Then
                                    kfrmnewbackup.Opt6.Checked = True
                                    If RS.Fields("ForDays").Value > 0 Then kfrmnewbackup.Txt6.Text = RS.Fields("ForDays").Value
                                Else
                                    If RS.Fields("backuptype").Value = "Backup Data With Files,Backup PMS With Files" Then
                                        kfrmnewbackup.Opt7.Checked = True
                                        If RS.Fields("ForDays").Value > 0 Then kfrmnewbackup.Txt7.Text = RS.Fields("ForDays").Value
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
            End If


        End If
        If RS IsNot Nothing Then RS.Close()

        Dim s2 As String = String.Empty
        ' Takes the first row flagged DefaultCompany and shows its datafile, or blank when that
        ' field is empty or null.
        s2 = "Select * From Master Where DefaultCompany = True"
        RS = DR.OpenRecordset(s2, Type:=Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
        If IsDBNull(RS.Fields("datafile").Value) = False Then
            If RS.Fields("datafile").Value.ToString() <> "" Then
                kfrmnewbackup.LblDefaultCompany.Text = RS.Fields("datafile").Value
            Else
                kfrmnewbackup.LblDefaultCompany.Text = ""
            End If
        Else
            kfrmnewbackup.LblDefaultCompany.Text = ""
        End If
        If RS IsNot Nothing Then RS.Close()
        ' Drops the COM references so the database file is released.
        NoRc = Nothing
        FN = Nothing
        DR = Nothing
        RS = Nothing
        Return altpath
    End Function
    ''' <summary>
    ''' Adds the top-level files of the folder and, when includeDir is set, the files one level of
    ''' subfolders down, then commits and closes ZFile. The caller cannot use the archive object
    ''' after this returns.
    ''' </summary>
    Public Sub JK_StartZip(ByVal directoty As String, ByVal ZFile As ZipFile, Optional ByVal includeDir As Boolean = False, Optional ByVal ExcludeDirName As String = "")


        On Error Resume Next
        ' The default DAO workspace is closed for the duration of the zip, and a fresh engine is
        ' created at the end so later DAO calls have one to use.
        DAODBEngine_definst.Workspaces(0).Close()

        Dim ent As String()
        ent = Directory.GetFiles(directoty)
        ' BeginUpdate batches every Add until CommitUpdate writes them into the archive together.
        ZFile.BeginUpdate()

        For Each ss As String In ent
            ZFile.Add(ss, CompressionMethod.Deflated)
        Next
        If includeDir Then
            Dim di As DirectoryInfo

            For Each d As String In Directory.GetDirectories(directoty)
                ' GetDirectories returns full paths, so ExcludeDirName must be the full path,
                ' compared without regard to case: with directoty "C:\App", the value
                ' "c:\app\temp" skips C:\App\Temp. The default empty name never matches.
                If (d.ToUpper() <> ExcludeDirName.ToUpper()) Then
                    di = New DirectoryInfo(d)
                    ' The directory entry uses only the folder's own name; deeper subfolders are
                    ' never descended into.
                    ZFile.AddDirectory(di.Name)
                    ent = Directory.GetFiles(d)
                    For Each s As String In ent
                        ZFile.Add(s, CompressionMethod.Deflated)
                    Next
                End If
            Next
        End If

        ZFile.CommitUpdate()
        ZFile.Close()

        DAODBEngine_definst = New Microsoft.Office.Interop.Access.Dao.DBEngine
    End Sub
End Module
