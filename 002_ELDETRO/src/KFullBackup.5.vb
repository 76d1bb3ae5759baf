' Backs up the PMS*.CDB data files found beside a given file, either into a new dated folder or
' into a single zip archive under the selected backup base path. Progress is reported to the
' backup form, and the user is asked before an existing copy is overwritten. The module-level
' K_FileReplace holds the answer from kfrmdialog, and kfrmnewbackup.isCopied can stop a running
' copy. Other routines load the last saved backup settings from pms.accdb into the backup form and
' return the backup folder, create a folder, or report a drive's free space.
Option Strict Off
Option Explicit On

Imports Microsoft.Office.Interop.Access.Dao
Imports Microsoft.VisualBasic.Compatibility
Imports System.IO
Imports Ionic.Zip

Partial Module KFullBackup
    Public Sub CopyDataBase2(ByRef FilePath As Object, ByRef CNo As Object, Optional ByRef DefBackup As Boolean = True, Optional ByRef numF As Byte = 5, Optional ByRef preFix As String = "", Optional ByRef zipped As Short = 0)
        ' With On Error Resume Next active, a failing call such as a missing folder or a locked
        ' file moves on to the next statement instead of stopping the backup.
        On Error Resume Next
        Dim j As Integer
        Dim m As Integer
        Dim k As Integer
        Dim pk As Integer
        Dim fileno As Object
        Dim atrbt As Integer
        Dim extn As String
        Dim NewFolder As String
        Dim BPath As String
        Dim OnlyPath As String
        Dim bk As Object
        Dim newpath As String
        Dim cnt As Object
        Dim readfile As String
        Dim NewHPath As String
        Dim vFolder As String
        Dim aFolder As Object
        Dim bFiles As Object
        Dim bFile As Object
        Dim cancelbk As Boolean
        Dim mFormName As String
        Dim jj As Integer
        Dim backupprogress As Object
        ' ActiveInstance may be Nothing, so the progress reset below only runs when a backup form
        ' is open.
        Dim activeBackupForm As kfrmnewbackup = kfrmnewbackup.ActiveInstance
        Dim zip1 As ZipFile = New ZipFile()
        ' Zip64 extensions are written only when the archive outgrows the classic zip size and
        ' count limits.
        zip1.UseZip64WhenSaving = Zip64Option.AsNecessary
        Dim folderindex As Integer
        Dim fileindex As Integer
        Dim bktot As Integer
        folderindex = 2000
        fileindex = 1
        backupprogress = GetBackupProgressNarration()
        ' The folder or archive name is the prefix followed by today's date as six digits, so
        ' prefix "BK" gives "\BK" plus ddMMyy.
        NewFolder = "\" & preFix & Format(Now, "ddMMyy")

        bk = CreateObject("Scripting.FileSystemObject")
        vFolder = GetSelectedBackupBasePath()
        BPath = vFolder & NewFolder
        ' Strips the file name from FilePath to get its folder, for example "C:\Data\pms.accdb"
        ' becomes "C:\Data"; the PMS files are taken from this folder.
        OnlyPath = Mid(FilePath, 1, InStrRev(FilePath, "\") - 1)
        newpath = BPath
        Dim zipFilepath As String = ""
        If zipped = 1 Then
            BPath = vFolder & NewFolder
            NewHPath = BPath
            ' Probes for an unused archive name: base.ZIP first, then base1.ZIP, base2.ZIP and so
            ' on. LTrim removes the leading space that Str puts before positive numbers.
            While "" = ""
                If Right(NewHPath.ToUpper, 4) <> ".ZIP" Then
                    zipFilepath = NewHPath & ".ZIP"
                    If File.Exists(zipFilepath) Then
                        jj = jj + 1
                        NewHPath = BPath & LTrim(Str((jj)))
                    Else
                        Exit While
                    End If
                Else
                    Exit While
                End If
            End While
        Else
            ' In folder mode the base folder is created if needed, then the dated subfolder is
            ' created, with a numeric suffix when it already exists.
            If Not Directory.Exists(vFolder) Then
                MkDir(vFolder)
            End If
            aFolder = bk.GetFolder(vFolder)
            bFiles = aFolder.SubFolders
            BPath = vFolder & NewFolder
            OnlyPath = Mid(FilePath, 1, InStrRev(FilePath, "\") - 1)
            NewHPath = BPath
            If Not Directory.Exists(NewHPath) = True Then
                MkDir(NewHPath)
            Else
                m = 1
                j = 0
                While j <= 0
                    ' The suffix is appended to the previous attempt, not to the base. If base and
                    ' base_1 both exist, m=2 tries base_1_2, not base_2.
                    NewHPath = NewHPath & "_" & m
                    If Not Directory.Exists(NewHPath) = True Then
                        j = 5
                        MkDir(NewHPath)
                        Exit While
                    End If
                    m = m + 1
                End While
            End If
        End If

        ' The first pass only counts matching files so that progress can be shown as k of bktot.
        ' It uses the same filter as the copy pass.
        aFolder = bk.GetFolder(OnlyPath)
        bFiles = aFolder.Files
        bktot = 0
        For Each bFile In bFiles
            cnt = bFile.Name
            extn = Right(bFile.Name, 3)
            atrbt = bFile.Attributes
            ' Only files whose attribute value is exactly 0, 1, 2, 4 or 32 qualify, each a single
            ' flag. A file with Archive+ReadOnly (33) is skipped, as is any name not starting with
            ' PMS or not ending in CDB.
            If (atrbt = 32 Or atrbt = 0 Or atrbt = 1 Or atrbt = 2 Or atrbt = 4) And (Left(bFile.Name.ToString.ToUpper, 3) = "PMS") Then
                If (atrbt = 32 Or atrbt = 0 Or atrbt = 1 Or atrbt = 2 Or atrbt = 4) And (UCase(extn) = "CDB") Then
                    bktot = bktot + 1
                End If
            End If
        Next
        folderindex = bktot + 3
        fileindex = 1
        If Not activeBackupForm Is Nothing Then
            activeBackupForm.ResetBackupProgress()
            activeBackupForm.zipStartTime = Now
        End If
        ' isCopied is set here and checked before each matching file. If it becomes False during
        ' the loop, the sub returns at once, without saving the archive, logging or showing a
        ' message.
        kfrmnewbackup.isCopied = True
        kfrmnewbackup.zipStartTime = Now
        k = 0
        'copy pms files
        For Each bFile In bFiles
            cnt = bFile.Name
            extn = Right(bFile.Name, 3)
            atrbt = bFile.Attributes
            If (atrbt = 32 Or atrbt = 0 Or atrbt = 1 Or atrbt = 2 Or atrbt = 4) And (Left(bFile.Name.ToString.ToUpper, 3) = "PMS") Then
                If (atrbt = 32 Or atrbt = 0 Or atrbt = 1 Or atrbt = 2 Or atrbt = 4) And (UCase(extn) = "CDB") Then
                    readfile = cnt
                    If kfrmnewbackup.isCopied = False Then
                        Exit Sub
                    End If
                    If zipped = 1 Then
                        mFormName = preFix & Format(Now, "ddMMyy")
                        If k = 0 Then
                            ' The progress handler is attached only once, on the first file,
                            ' because k is still 0 then.
                            AddHandler zip1.SaveProgress, AddressOf kfrmnewbackup.Zip_SaveProgress
                        End If
                        ' In zip mode the file is read from WArea by name and stored at the
                        ' archive root, since the directory inside the archive is "".
                        Dim zipfile1 As String = Path.Combine(WArea & "\" & readfile)
                        zip1.AddFile(Dir(zipfile1, vbNormal), "")
                        k = k + 1
                    Else
                        Dim BkChkpath As String
                        Dim Path1 = Path.Combine(OnlyPath, readfile)
                        Dim Path2 = Path.Combine(NewHPath, readfile)
                        BkChkpath = NewHPath & "\" & readfile
                        ' The dialog appears only while K_FileReplace is below 2. Answer 1 copies
                        ' this file, 2 copies it and all later existing files without asking again
                        ' (the condition turns false), and 4 cancels the whole backup. Any other
                        ' answer skips the file without counting it.
                        If (File.Exists(BkChkpath)) And K_FileReplace < 2 Then
                            kfrmdialog.Label1.Text = readfile & " File allready exist." & vbCrLf & "Do you want to replace ?"
                            kfrmdialog.Command4.Visible = True
                            kfrmdialog.ShowDialog()

                            If K_FileReplace = 1 Or K_FileReplace = 2 Then
                                File.Copy(Path1, Path2, True)
                                k = k + 1
                                If bktot > 0 Then
                                    kfrmnewbackup.ProgressBar1Update(kfrmnewbackup.zipStartTime, k, bktot, cnt)
                                End If
                            ElseIf K_FileReplace = 4 Then
                                cancelbk = True
                                Exit For
                            End If
                        Else
                            File.Copy(Path1, Path2, True)
                            k = k + 1
                            If bktot > 0 Then
                                kfrmnewbackup.ProgressBar1Update(kfrmnewbackup.zipStartTime, k, bktot, cnt)
                            End If
                        End If
                    End If
                End If
            End If
            If fileindex = folderindex Then
                folderindex = 100
                fileindex = 1
            End If
        Next
        If zipped = 1 Then
            ' The archive is written once, after every matching file has been added, to the free
            ' name found earlier.
            zip1.Save(zipFilepath)
        End If
        FileClose(fileno)
        pk = 0
        ' On success the backup is logged and K_FileReplace is reset, so the next backup asks
        ' again. The message names the current or alternate path depending on Option1.
        If Not cancelbk = True Then
            Dim log As Integer = 1
            Sk_SaveBackupDetail(log)
            K_FileReplace = 0
            If kfrmnewbackup.Option1.Checked = True Then
                MsgBox("Data Backup Completed Successfully at " & kfrmnewbackup.txtcurrentpath.Text, MsgBoxStyle.Information)
            Else
                MsgBox("Data Backup Completed Successfully at " & kfrmnewbackup.txtAltpath.Text, MsgBoxStyle.Information)
            End If
        ElseIf cancelbk = True Then
            K_FileReplace = 0
            If kfrmnewbackup.Option1.Checked = True Then
                MsgBox("Data Backup Not Completed Successfully at " & kfrmnewbackup.txtcurrentpath.Text, MsgBoxStyle.Exclamation)
            Else
                MsgBox("Data Backup Not Completed Successfully at " & kfrmnewbackup.txtAltpath.Text, MsgBoxStyle.Exclamation)
            End If

        End If

        On Error Resume Next
        Exit Sub
err:
        ' Errors 5 and 424 pass silently. Other errors show the current file name and mark the
        ' backup cancelled. Error 76 (path not found) resets the replace answer instead of
        ' resuming.
        If Not Err.Number = 5 And Not Err.Number = 424 Then
            MsgBox(cnt & "  " & Err.Description, MsgBoxStyle.OkOnly)
            cancelbk = True
        End If
        If Err.Number = 76 Then
            K_FileReplace = 0
            MsgBox("Invalid Backup Path", MsgBoxStyle.OkOnly)
        Else
            Resume Next

        End If
    End Sub

    ''' <summary>
    ''' Returns 1 after creating path\FName, 0 when that folder already exists, and -1 from the err
    ''' label.
    ''' </summary>
    Public Function K_Create_NewFolder(ByRef path As Object, ByRef FName As Object) As Short
        On Error Resume Next
        Dim nfolder As String
        Dim abc As Object
        nfolder = ""
        abc = CreateObject("scripting.filesystemobject")
        nfolder = path & "\" & FName
        If Not Directory.Exists(nfolder) = True Then
            MkDir(nfolder)
            K_Create_NewFolder = 1
        ElseIf Directory.Exists(nfolder) = True Then
            K_Create_NewFolder = 0
        End If
        Exit Function
err:
        K_Create_NewFolder = -1
        nfolder = Nothing


    End Function
    ''' <summary>
    ''' Opens pms.accdb in WArea with the stored password and copies the saved backup settings onto
    ''' kfrmnewbackup. It returns the backup folder, falling back to WArea\MyBackUp when the stored
    ''' path is null, empty or no longer exists. When backupinfo has no rows, the return value is
    ''' left unset.
    ''' </summary>
    Public Function K_Find_Backup_Path(ByRef CNo As Object) As String
        On Error Resume Next
        Dim ab As Database
        Dim ck As Integer
        Dim Kdbs As IWshRuntimeLibrary.FileSystemObject
        Kdbs = New IWshRuntimeLibrary.FileSystemObject
        ab = Module10.DAODBEngine_definst.Workspaces(0).OpenDatabase(Module1.WArea & "\pms.accdb", False, False, ";pwd=" & pms.D_pwd)
        Dim backUpRs As Recordset = ab.OpenRecordset("select top 1 beforeopening,whileclosing,emergencybackup,backuppath,backupreminderdays,CheckRealTimeBackup,TotalFile,RealTime,StartPmsCloud,CloudStartTime,UseAlterPath,Alterbackuppath,backuptype,backupdate,ForDays,sno from backupinfo", RecordsetTypeEnum.dbOpenDynaset)
        ck = 0
        ' For a DAO dynaset, RecordCount counts only the rows accessed so far, so it is 0 or 1
        ' here. MoveLast then positions on the single row that TOP 1 allows.
        ck = backUpRs.RecordCount

        If ck > 0 Then
            backUpRs.MoveLast()
            If Not IsDBNull(backUpRs.Fields("backuptype").Value) = True Then
                kfrmnewbackup.lblbackuptype.Text = backUpRs.Fields("backuptype").Value
            Else
                kfrmnewbackup.lblbackuptype.Text = ""
            End If
            If Not IsDBNull(backUpRs.Fields("backupdate").Value) = True Then
                kfrmnewbackup.lbllastdate.Text = Format(backUpRs.Fields("backupdate").Value, "dd/MM/yyyy")
            Else
                kfrmnewbackup.lbllastdate.Text = ""
            End If
            If Not IsDBNull(backUpRs.Fields("backupdate").Value) = True Then
                ' The "hh" format with "tt" shows the last backup time on a 12-hour clock with
                ' AM/PM.
                kfrmnewbackup.lbllasttime.Text = Format(backUpRs.Fields("backupdate").Value, "hh:mm:ss tt")
            Else
                kfrmnewbackup.lbllasttime.Text = ""
            End If
            If Not IsDBNull(backUpRs.Fields("beforeopening").Value) = True Then
                kfrmnewbackup.Check1.Checked = backUpRs.Fields("beforeopening").Value
            Else
                kfrmnewbackup.Check1.Checked = False
            End If
            If Not IsDBNull(backUpRs.Fields("whileclosing").Value) = True Then
                kfrmnewbackup.Check2.Checked = backUpRs.Fields("whileclosing").Value
            Else
                kfrmnewbackup.Check2.Checked = False
            End If
            If Not IsDBNull(backUpRs.Fields("emergencybackup").Value) = True Then
                kfrmnewbackup.Check3.Checked = backUpRs.Fields("emergencybackup").Value
            Else
                kfrmnewbackup.Check3.Checked = False
            End If

            If Not IsDBNull(backUpRs.Fields("backupreminderdays").Value) = True Then
                kfrmnewbackup.txtdays.Text = backUpRs.Fields("backupreminderdays").Value
            Else
                kfrmnewbackup.txtdays.Text = ""
            End If
            If Not IsDBNull(backUpRs.Fields("backuppath").Value) = True Then
                If backUpRs.Fields("backuppath").Value = "" Then
                    K_Find_Backup_Path = Module1.WArea & "\MyBackUp"
                Else
                    If Directory.Exists(backUpRs.Fields("backuppath").Value) = True Then
                        K_Find_Backup_Path = backUpRs.Fields("backuppath").Value
                    Else
                        K_Find_Backup_Path = Module1.WArea & "\MyBackUp"
                    End If
                End If
            Else
                K_Find_Backup_Path = Module1.WArea & "\MyBackUp"
            End If
            ' Each stored backup type text selects one option button, and an unmatched text leaves
            ' none checked. The last three types also restore their day count, but only when
            ' ForDays is above 0.
            If backUpRs.Fields("backuptype").Value = "Data Only" Then
                kfrmnewbackup.optdata.Checked = True
            ElseIf backUpRs.Fields("backuptype").Value = "Full" Then
                kfrmnewbackup.optfull.Checked = True
            ElseIf backUpRs.Fields("backuptype").Value = "Full(Inc.Sub Dir)" Then
                kfrmnewbackup.optfullsubd.Checked = True
            ElseIf backUpRs.Fields("backuptype").Value = "Only Default Company" Then
                kfrmnewbackup.OptDefComp.Checked = True
            ElseIf backUpRs.Fields("backuptype").Value = "Only Transacted Companies" Then
                kfrmnewbackup.Opt5.Checked = True
                If backUpRs.Fields("ForDays").Value > 0 Then
                    kfrmnewbackup.Txt5.Text = backUpRs.Fields("ForDays").Value
                End If
            ElseIf backUpRs.Fields("backuptype").Value = "Backup Data With Files" Then
                kfrmnewbackup.Opt6.Checked = True
                If backUpRs.Fields("ForDays").Value > 0 Then
                    kfrmnewbackup.Txt6.Text = backUpRs.Fields("ForDays").Value
                End If
            ElseIf backUpRs.Fields("backuptype").Value = "Backup Data With Files,Backup PMS With Files" Then
                kfrmnewbackup.Opt7.Checked = True
                If backUpRs.Fields("ForDays").Value > 0 Then
                    kfrmnewbackup.Txt7.Text = backUpRs.Fields("ForDays").Value
                End If
            End If

        End If
        If Not backUpRs Is Nothing Then
            backUpRs.Close()
        End If

        ' Shows the default company's data file name. An empty or null datafile clears the label.
        backUpRs = ab.OpenRecordset("Select * From Master Where DefaultCompany = True")
        If Not IsDBNull(backUpRs.Fields("datafile").Value) = True Then
            If backUpRs.Fields("datafile").Value <> "" Then
                kfrmnewbackup.LblDefaultCompany.Text = backUpRs.Fields("datafile").Value
            Else
                kfrmnewbackup.LblDefaultCompany.Text = ""
            End If
        Else
            kfrmnewbackup.LblDefaultCompany.Text = ""
        End If
        If Not backUpRs Is Nothing Then
            backUpRs.Close()
        End If
        Kdbs = Nothing
        ab = Nothing
        backUpRs = Nothing


    End Function

    ''' <summary>
    ''' Returns the free space of the drive holding kdrive, in megabytes. Bytes are divided by 1024
    ''' and rounded to whole kilobytes, then divided by 1024 again. For example, 5,368,709,120 bytes
    ''' free gives 5242880 KB and a result of "5120".
    ''' </summary>
    Public Function K_Find_Space(ByRef kdrive As Object) As String
        On Error Resume Next
        Dim ck_drv As Object
        Dim fs As IWshRuntimeLibrary.FileSystemObject
        Dim drv As Object
        Dim Kspace As Double
        Dim KtotSpace As Double
        K_Find_Space = String.Empty
        ck_drv = kdrive
        fs = New IWshRuntimeLibrary.FileSystemObject
        drv = fs.GetDrive(fs.GetDriveName(ck_drv))
        ' FormatNumber returns text, which is converted back to Double here. The rounding comes
        ' from that formatting step.
        KtotSpace = FormatNumber(drv.FreeSpace / 1024, 0)
        Kspace = FormatNumber(KtotSpace / 1024)
        K_Find_Space = Kspace
        ck_drv = Nothing
        fs = Nothing
        drv = Nothing
        Kspace = Nothing
        KtotSpace = Nothing


    End Function


End Module
