' Backs up the files in the folder that holds a given database path, either into a new dated
' folder or into a single zip archive under the selected backup base path. CopyDataBase6 makes two
' passes over that folder's files with the same inclusion test. The first pass only counts
' qualifying files so the backup form's progress bar has a total, and the second copies them or
' adds them to the archive. The kfrmnewbackup form supplies the age cutoff, the location choice
' and the progress display, while the shared K_FileReplace value is read after the replace dialog
' closes to decide each clashing file. A backup is recorded through Sk_SaveBackupDetail only when
' it was not aborted and, for zips, when a non-empty archive was written.
Option Strict Off
Option Explicit On

Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq
Imports System.IO
Imports Ionic.Zip
Imports pmsCommonNet4v2
Imports System.Data.OleDb

Partial Module KFullBackup
    ''' <summary>
    ''' preFix goes before the date in the destination name. zipped = 1 selects archive mode, and
    ''' any other value copies into a folder, though only 0 can end as a reported success.
    ''' </summary>
    Public Sub CopyDataBase6(ByRef FilePath As Object, ByRef CNo As Object, Optional ByRef DefBackup As Boolean = True, Optional ByRef numF As Byte = 5, Optional ByRef preFix As String = "", Optional ByRef zipped As Short = 0)
        Dim retVal As Integer
        Dim i As Integer
        Dim DateCreated As String = String.Empty
        Dim DateModified As String = String.Empty
        Dim FileAttrib As String = String.Empty
        Dim ExtOfFile As String = String.Empty
        Dim FileName As String = String.Empty
        Dim Fil As Object
        Dim OutPutString As String = String.Empty
        Dim numFolder As Integer, FolderNo As Integer
        Dim CNT As Object
        Dim mybackPath As String = String.Empty
        Dim NewFolderName As Object
        Dim fs As Object
        Dim filsys As Object
        Dim allnext As Object
        Dim objFolder As Object
        Dim objFiles As Object
        Dim accDate As Object
        Dim DestFolder As String = String.Empty
        Dim backPath As String = String.Empty
        Dim fileattr As String
        Dim Args As Double
        Dim Args0 As Double
        Dim Args1 As Double

        ' From here on every runtime error is ignored and execution continues with the following
        ' statement, so a failed copy, conversion or COM call does not stop the loop; the outcome
        ' is judged only by AbortProcess and, for zips, by the archive on disk.
        On Error Resume Next
        Dim zz As ZipFile = Nothing
        Dim AbortProcess As Boolean
        Dim targetFolder As String
        Dim zipPath As String
        Dim nm0 As String
        ' The backup form instance may be Nothing, so every progress call below is guarded by an
        ' IsNot Nothing check.
        Dim lstProgress As kfrmnewbackup = kfrmnewbackup.ActiveInstance

        Dim count As Integer = 0
        Dim sMsg1 As String
        Args0 = (2000)
        Args1 = 1

        sMsg1 = GetBackupProgressNarration()
        nm0 = "Gathering Information....."
        ' The leading backslash lets the name be appended directly to the base path. The name is
        ' the prefix followed by day, month and two-digit year, so two runs on the same day
        ' produce the same name, and that clash is resolved below.
        DestFolder = "\" & preFix & Format(Now, "ddMMyy")

        ' A positive day count in Txt7 sets a cutoff that many days before today, so 7 keeps files
        ' created or modified within the last seven days; zero or non-numeric text leaves the
        ' cutoff empty, which means no age filter.
        If Val(kfrmnewbackup.Txt7.Text) > 0 Then
            accDate = DateAdd(DateInterval.Day, -Val(kfrmnewbackup.Txt7.Text), Today)
        Else
            accDate = ""
        End If
        filsys = CreateObject("Scripting.FileSystemObject")
        backPath = GetSelectedBackupBasePath()
        If Not Directory.Exists(backPath) Then
            MkDir(backPath)
        End If
        objFolder = filsys.GetFolder(backPath)
        objFiles = objFolder.SubFolders
        NewFolderName = backPath & DestFolder
        ' Keeps everything before the last backslash, so C:\Data\pms.cdb gives C:\Data; every file
        ' in that folder is a candidate, not just the named one.
        mybackPath = Mid(FilePath, 1, InStrRev(FilePath, "\") - 1)
        fs = NewFolderName

        ' A positive return from the progress call ends the routine before any folder or archive
        ' is created.
        Args = Sk_SetProgress(nm0, Args0, Args1, True)
        If Val(Args) > 0 Then
            Sk_HideProgressWnd()
            Exit Sub
        End If
        targetFolder = ""
        If zipped = 1 Then

            NewFolderName = backPath & DestFolder
            zipPath = NewFolderName
            ' Probes for an unused archive name by appending the counter straight after the date:
            ' name.ZIP, then name1.ZIP, name2.ZIP and so on, until no file with that name exists.
            Do
                If Right(zipPath.ToUpper, 4) <> ".ZIP" Then
                    targetFolder = zipPath & ".ZIP"

                    If File.Exists(targetFolder) Then
                        Fil = Fil + 1
                        zipPath = NewFolderName & Fil.ToString().Trim()
                    Else
                        Exit Do
                    End If
                Else
                    Exit Do
                End If
            Loop
            ' The first DAO workspace is closed before any file is read into the archive.
            DAODBEngine_definst.Workspaces(0).Close()

            zz = New ZipFile()
            ' Zip64 extensions are written only when the archive exceeds the classic zip size or
            ' entry-count limits.
            zz.UseZip64WhenSaving = Zip64Option.AsNecessary
        Else
            ' In folder mode an existing folder is not reused. Suffixes accumulate on fs, so the
            ' candidates are name_1, then name_1_2, then name_1_2_3, until one does not exist and
            ' is created.
            If Not Directory.Exists(fs) Then
                MkDir(fs)
            Else
                i = 1
                retVal = 0
                While Not (retVal > 0)
                    fs = fs & "_" & i
                    If Not Directory.Exists(fs) Then
                        retVal = 5
                        MkDir(fs)
                        Exit While
                    End If
                    i = i + 1
                End While
            End If
        End If

        ' Both passes enumerate the same Files collection. This first pass only counts qualifying
        ' files into numFolder, so progress can later be shown as count out of numFolder.
        objFolder = filsys.GetFolder(mybackPath)
        objFiles = objFolder.Files
        numFolder = 0
        Fil = 0
        OutPutString = ""
        For Each allnext In objFiles
            FileName = allnext.Name
            FileAttrib = Right(allnext.Name, 3)
            fileattr = allnext.Attributes
            DateModified = allnext.DateLastModified
            DateCreated = allnext.DateCreated
            FolderNo = 0
            ' And binds tighter than Or, so this reads ((archive or read-only attribute) and CDB)
            ' or OLD or BAK. A file that fails the test, including a CDB with combined attributes
            ' such as 33, falls to the Else and is always taken. Only files that pass are checked
            ' against the age cutoff, and names starting with PMS that end in CDB are always
            ' taken.
            If (fileattr = 32 Or fileattr = 1) And FileAttrib.ToUpper = "CDB" Or FileAttrib.ToUpper = "OLD" Or FileAttrib.ToUpper = "BAK" Then
                ExtOfFile = Left(FileName, 3)
                If ExtOfFile.ToUpper = "PMS" And FileAttrib.ToUpper = "CDB" Then
                    FolderNo = 5
                Else
                    If accDate.ToString().Trim() <> "" Then
                        ' Either date on or after the cutoff qualifies the file: with a seven-day
                        ' cutoff, an OLD file modified yesterday but created last year is still
                        ' backed up.
                        If CDate(DateCreated) >= CDate(accDate) Or CDate(DateModified) >= CDate(accDate) Then
                            FolderNo = 5
                        End If
                    Else
                        FolderNo = 5
                    End If
                End If
            Else
                FolderNo = 5
            End If
            If Val(FolderNo) > 0 Then
                numFolder = numFolder + 1
            End If
        Next
        If lstProgress IsNot Nothing Then
            lstProgress.ResetBackupProgress()
            lstProgress.zipStartTime = DateTime.Now
            lstProgress.SetBackupProgressState("Preparing backup files...", 0)
        End If
        Args0 = objFiles.Count + 3
        Args1 = 1
        Fil = 0
        OutPutString = ""
        For Each allnext In objFiles
            ' Keeps the window responsive between files during this long loop.
            System.Windows.Forms.Application.DoEvents()
            FileName = allnext.Name
            FileAttrib = Right(allnext.Name, 3)
            fileattr = allnext.Attributes
            DateModified = allnext.DateLastModified
            DateCreated = allnext.DateCreated
            FolderNo = 0
            ' This test must stay identical to the one in the counting pass, or count would not
            ' match numFolder and the progress bar would stop short or overshoot.
            If (fileattr = 32 Or fileattr = 1) And FileAttrib.ToUpper = "CDB" Or FileAttrib.ToUpper = "OLD" Or FileAttrib.ToUpper = "BAK" Then
                ExtOfFile = Left(FileName, 3)
                If ExtOfFile.ToUpper = "PMS" And FileAttrib.ToUpper = "CDB" Then
                    FolderNo = 5
                Else
                    If accDate.ToString().Trim() <> "" Then
                        If CDate(DateCreated) >= CDate(accDate) Or CDate(DateModified) >= CDate(accDate) Then
                            FolderNo = 5
                        End If

                    Else
                        FolderNo = 5
                    End If
                End If
            Else
                FolderNo = 5
            End If
            If Val(FolderNo) > 0 Then
                nm0 = FileName
                If zipped = 1 Then
                    ' An empty directory path stores the file at the archive root, and nothing is
                    ' written to disk until Save runs after the loop.
                    zz.AddFile(Path.Combine(mybackPath, FileName), "")


                    OutPutString = OutPutString & WArea & "\" & FileName & "  "
                    count = count + 1

                    If lstProgress IsNot Nothing AndAlso numFolder > 0 Then
                        lstProgress.ProgressBar1Update(lstProgress.zipStartTime, count, numFolder, FileName)
                    End If
                Else
                    ' A prompt appears only while K_FileReplace is below 2. A value of 1 or 2
                    ' overwrites this file, 4 aborts the whole backup, and any other value skips
                    ' the file. Once the value is 2 or more, later clashes skip the prompt and are
                    ' overwritten through the Else branch.
                    If (File.Exists(fs & "\" & FileName)) And K_FileReplace < 2 Then
                        kfrmdialog.Label1.Text = FileName & " File allready exist." & vbNewLine & "Do you want to replace ?"
                        kfrmdialog.Command4.Visible = True
                        kfrmdialog.ShowDialog()
                        If K_FileReplace = 1 Or K_FileReplace = 2 Then
                            filsys.CopyFile(mybackPath & "\" & FileName, fs & "\", True)
                            count = count + 1

                            If lstProgress IsNot Nothing AndAlso numFolder > 0 Then
                                lstProgress.ProgressBar1Update(lstProgress.zipStartTime, count, numFolder, FileName)
                            End If
                        ElseIf K_FileReplace = 4 Then
                            AbortProcess = True
                            Exit For
                        End If
                    Else
                        ' The True argument lets FileSystemObject overwrite, so this path replaces
                        ' existing files without asking.
                        filsys.CopyFile(mybackPath & "\" & FileName, fs & "\", True)
                        count = count + 1

                        If lstProgress IsNot Nothing AndAlso numFolder > 0 Then
                            lstProgress.ProgressBar1Update(lstProgress.zipStartTime, count, numFolder, FileName)
                        End If
                    End If

                End If
            End If

            If Args1 = Args0 Then
                Args0 = (100)
                Args1 = 1
            End If
        Next

        ' The archive is written only here, after all entries have been added. The save-progress
        ' handler is attached only when the form exists, and only after its progress has been
        ' reset.
        If zipped = 1 Then
            If lstProgress IsNot Nothing Then
                lstProgress.ResetBackupProgress()
                lstProgress.zipStartTime = DateTime.Now
                AddHandler zz.SaveProgress, AddressOf lstProgress.Zip_SaveProgress
            End If
            zz.Save(targetFolder)
        End If

        FileClose(CNT)

        i = 0
        ' A positive result here leaves without a completion message and without recording the
        ' backup detail.
        Args = Sk_SetProgress(nm0, Args0, Args1, True)
        If Val(Args) > 0 Then
            Sk_HideProgressWnd()
            Exit Sub
        Else
            Sk_HideProgressWnd()
            If lstProgress IsNot Nothing Then
                lstProgress.HideBackupProgress()
            End If

            ' Success needs no abort and either zipped = 0 or a non-empty archive at targetFolder.
            ' For example, zipped = 2 copies files in folder mode but leaves targetFolder empty,
            ' so the run is reported as not completed.
            If Not (AbortProcess) AndAlso (zipped = 0 OrElse (System.IO.File.Exists(targetFolder) AndAlso New FileInfo(targetFolder).Length > 0)) Then
                Sk_SaveBackupDetail(7)
                ' K_FileReplace is cleared in every outcome, so the next run prompts again on its
                ' first clash.
                K_FileReplace = 0

                ' The message names the path shown for whichever location option is selected on
                ' the form, not the dated folder or archive actually created.
                If kfrmnewbackup.Option1.Checked = True Then
                    MsgBox("Data Backup Completed Successfully at " & kfrmnewbackup.txtcurrentpath.Text, MsgBoxStyle.Information)
                Else
                    MsgBox("Data Backup Completed Successfully at " & kfrmnewbackup.txtAltpath.Text, MsgBoxStyle.Information)
                End If
            Else
                If AbortProcess = True Then
                    K_FileReplace = 0
                    If kfrmnewbackup.Option1.Checked = True Then
                        MsgBox("Data Backup Not Completed Successfully at " & kfrmnewbackup.txtcurrentpath.Text, MsgBoxStyle.Exclamation)
                    Else
                        MsgBox("Data Backup Not Completed Successfully at " & kfrmnewbackup.txtAltpath.Text, MsgBoxStyle.Exclamation)
                    End If
                Else
                    K_FileReplace = 0
                    If kfrmnewbackup.Option1.Checked = True Then
                        MsgBox("Data Backup Not Completed Successfully at " & kfrmnewbackup.txtcurrentpath.Text, MsgBoxStyle.Exclamation)
                    Else
                        MsgBox("Data Backup Not Completed Successfully at " & kfrmnewbackup.txtAltpath.Text, MsgBoxStyle.Exclamation)
                    End If
                End If
            End If

            On Error Resume Next
            ' Releases the archive object; in folder mode zz is Nothing and this step is skipped.
            If Not zz Is Nothing Then
                zz.Dispose()
                zz = Nothing
            End If
            Exit Sub

            If lstProgress IsNot Nothing Then
                lstProgress.HideBackupProgress()
            End If
            If Not Err.Number = 5 And Not Err.Number = 424 Then
                MsgBox(FileName & "  " & Err.Description)
                AbortProcess = True
            End If

            If Err.Number = 76 Then
                K_FileReplace = 0
                MsgBox("Invalid Backup Path")
                If Not zz Is Nothing Then
                    zz.Dispose()
                    zz = Nothing
                End If
            Else
                Resume Next


                i = Nothing
                CNT = Nothing
                ExtOfFile = Nothing
                FolderNo = Nothing
                DateCreated = Nothing
                DateModified = Nothing
                fileattr = Nothing
                FileAttrib = Nothing
                FileName = Nothing
                allnext = Nothing
                OutPutString = Nothing
                retVal = Nothing
                Fil = Nothing
                zipPath = Nothing
                fs = Nothing
                NewFolderName = Nothing
                backPath = Nothing
                accDate = Nothing
                DestFolder = Nothing
                Args = Nothing
                sMsg1 = Nothing
                zz = Nothing
                AbortProcess = Nothing
                mybackPath = Nothing
                objFolder = Nothing
                filsys = Nothing
                objFiles = Nothing
                nm0 = Nothing
                Args0 = Nothing
                Args1 = Nothing
            End If
        End If

    End Sub

End Module
