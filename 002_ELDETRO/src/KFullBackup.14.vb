' Backs up data files from the folder that holds FilePath, either into a new dated folder or into
' one dated zip archive under the chosen backup location. It first builds a date cutoff from the
' form's day count and picks a target name that does not yet exist. It then scans the source files
' twice: once to count the qualifying ones for the progress bar, and once to copy or zip them. The
' module-level K_FileReplace value is shared with the replace dialog and decides whether an
' existing file is overwritten, skipped or ends the run. Finally it saves the archive if zipping,
' records the backup and reports the outcome.
Imports System.IO

Partial Module KFullBackup

    '    flow
    '1. Get No of files in source folder
    '2. Create Progress monitor for each file copy , with percentage value
    '3. Upto 99% set value and after successful completion set progress to 100% and hide monitor

    Sub CopyDataBase5(ByRef FilePath As String, ByRef CNo As Object, Optional ByRef DefBackup As Boolean = True, Optional ByRef numF As Byte = 5, Optional ByRef preFix As String = "", Optional ByRef zipped As Short = 0)
        ' From here on, every runtime error is ignored and execution carries on with the next
        ' statement, so a failed copy or folder creation does not stop the loop.
        On Error Resume Next
        Dim pdesc, inFileName, msg, FN As String
        Dim c, FNo As Object
        Dim i As Integer
        Dim attrib As String
        Dim dt, d, Target, ztarget, zipPath As String
        Dim objFS As Object
        Dim f As Object
        Dim fs As Object
        Dim fileItem As Object
        Dim filecou As Integer
        Dim dt1 As Object
        Dim dt2, ff As String
        Dim ExitLoop As Boolean
        Dim progressValue, progressMaximum, retVal As Double
        Dim n As Integer
        Dim value As Object
        Dim ProgressNarration As String
        Dim zipend As Integer
        Dim srcPath As Object

        Dim filesToBackup As Integer
        Dim ZFN As String
        Dim progressCount As Integer

        Dim objzip As Ionic.Zip.ZipFile

        Dim backupForm As kfrmnewbackup
        ' The form instance may be Nothing, so every progress call below is guarded by a Nothing
        ' check.
        backupForm = kfrmnewbackup.ActiveInstance

        ExitLoop = False
        progressValue = 2 * 1000
        progressMaximum = 1
        pdesc = GetBackupProgressNarration()

        ProgressNarration = "Gathering Information....."

        ' The name is a backslash, the prefix, and the two-digit day, month and year, so each
        ' day's backups share one base name.
        ZFN = "\" & preFix & Format(Now, "ddMMyy")

        ' Val returns 0 for non-numeric text, which makes the cutoff today. With "7" in the box,
        ' files created or modified on or after the date seven days ago qualify.
        dt2 = DateAdd(DateInterval.Day, -(Val(My.Forms.kfrmnewbackup.Txt6.Text)), Today)
        objFS = CreateObject("Scripting.FileSystemObject")

        FNo = GetSelectedBackupBasePath()
        If Not Directory.Exists(FNo) Then
            MkDir(FNo)
        End If

        f = objFS.GetFolder(FNo)
        fs = f.SubFolders

        FN = FNo + ZFN
        ' Drops the file name to get its folder, e.g. "C:\Data\main.cdb" gives "C:\Data". All
        ' files in that folder are candidates.
        srcPath = Mid(FilePath, 1, InStrRev(FilePath, "\") - 1)

        Target = FN
        ' A positive return hides the window and ends the backup before any target folder or
        ' archive is made.
        retVal = Sk_SetProgress(ProgressNarration, progressValue, progressMaximum, True)
        If Val(retVal) > 0 Then
            Sk_HideProgressWnd()
            Exit Sub
        End If
        zipPath = String.Empty
        If zipped = 1 Then
            FN = FNo + ZFN
            ztarget = FN
            ' ztarget never ends in ".ZIP", so the loop only stops at the first free name:
            ' base.ZIP, then base1.ZIP, base2.ZIP and so on, with zipend starting at 0.
            Do While Right(ztarget.ToUpper, 4) <> ".ZIP"
                zipPath = ztarget & ".ZIP"
                If File.Exists(zipPath) Then
                    zipend = zipend + 1
                    ztarget = FN & zipend.ToString.Trim
                Else
                    Exit Do
                End If
            Loop
            ' Only the zip path closes this workspace; the folder-copy path leaves it open.
            DAODBEngine_definst.Workspaces(0).Close()
            objzip = New Ionic.Zip.ZipFile
            ' Lets the archive switch to Zip64 when entries or size exceed the classic zip limits.
            objzip.UseZip64WhenSaving = Ionic.Zip.Zip64Option.AsNecessary
        Else
            If Not Directory.Exists(Target) Then
                MkDir(Target)
            Else
                value = 1
                n = 0
                Do While n <= 0
                    ' Target keeps its earlier suffixes, so if X exists the tries run X_1, then
                    ' X_1_2, then X_1_2_3 until one is missing.
                    Target = Target & "_" & value
                    If Not Directory.Exists(Target) Then
                        n = 5
                        MkDir(Target)
                        Exit Do
                    Else
                        value = value + 1
                    End If
                Loop
            End If
        End If


        f = objFS.GetFolder(srcPath)
        fs = f.Files
        ' This first pass only counts qualifying files, so the progress bar knows its total before
        ' any copying starts.
        filesToBackup = 0
        For Each fileItem In fs
            inFileName = fileItem.Name
            ff = Right(fileItem.Name, 3)
            attrib = fileItem.Attributes
            dt1 = fileItem.DateLastModified
            dt = fileItem.DateCreated
            filecou = 0
            ' Because And binds tighter than Or, .OLD and .BAK files pass on extension alone,
            ' while .CDB files also need an attribute value of exactly 32 or 1.
            If (attrib = 32 Or attrib = 1) And ff.ToUpper = "CDB" Or ff.ToUpper = "OLD" Or ff.ToUpper = "BAK" Then
                msg = Left(inFileName, 3)
                ' Files starting with PMS and ending in CDB are always included; the others need a
                ' creation or modification date on or after the cutoff.
                If msg.ToUpper = "PMS" And ff.ToUpper = "CDB" Then
                    filecou = 5
                Else
                    If DateTime.Compare(dt, dt2) >= 0 Or DateTime.Compare(dt1, dt2) >= 0 Then filecou = 5
                End If
            End If
            If Val(filecou) > 0 Then
                filesToBackup = filesToBackup + 1
            End If
        Next
        If Not backupForm Is Nothing Then
            backupForm.ResetBackupProgress()
            backupForm.zipStartTime = DateTime.Now
            backupForm.SetBackupProgressState("Preparing backup files...", 0)
        End If
        progressValue = fs.Count + 3
        progressMaximum = 1
        For Each fileItem In fs
            Application.DoEvents()
            inFileName = fileItem.Name
            ff = Right(fileItem.Name, 3)
            attrib = fileItem.Attributes
            dt1 = fileItem.DateLastModified
            dt = fileItem.DateCreated
            filecou = 0
            ' The same filter as the counting pass; the two must stay identical or progressCount
            ' and filesToBackup will not match.
            If (attrib = 32 Or attrib = 1) And ff.ToUpper = "CDB" Or ff.ToUpper = "OLD" Or ff.ToUpper = "BAK" Then
                msg = Left(inFileName, 3)
                If msg.ToUpper = "PMS" And ff.ToUpper = "CDB" Then
                    filecou = 5
                Else
                    If DateTime.Compare(dt, dt2) >= 0 Or DateTime.Compare(dt1, dt2) >= 0 Then filecou = 5
                End If
            End If
            If Val(filecou) > 0 Then
                ProgressNarration = inFileName
                If zipped = 1 Then
                    d = preFix & Format(Now, "ddMMyy")
                    ' An empty directory name puts each file at the archive root, without the
                    ' source folder path.
                    objzip.AddFile(System.IO.Path.Combine(srcPath, inFileName), "")
                    progressCount = progressCount + 1
                    If Not backupForm Is Nothing AndAlso filesToBackup > 0 Then backupForm.ProgressBar1Update(backupForm.zipStartTime, progressCount, filesToBackup, inFileName)
                Else
                    ' The dialog sets K_FileReplace. A value of 1 or 2 overwrites, and 2 also
                    ' stops later prompts because the check needs a value below 2. A value of 4
                    ' ends the loop and marks the run as not completed, and any other value skips
                    ' the file.
                    If File.Exists(Target & "\" & inFileName) And KFullBackup.K_FileReplace < 2 Then
                        My.Forms.kfrmdialog.Label1.Text = inFileName & " File allready exist." & vbCrLf & "Do you want to replace ?"
                        My.Forms.kfrmdialog.Command4.Visible = True
                        My.Forms.kfrmdialog.ShowDialog()
                        If KFullBackup.K_FileReplace = 1 Or KFullBackup.K_FileReplace = 2 Then
                            objFS.CopyFile(srcPath & "\" & inFileName, Target & "\", True)
                            progressCount = progressCount + 1
                            If Not backupForm Is Nothing AndAlso filesToBackup > 0 Then backupForm.ProgressBar1Update(backupForm.zipStartTime, progressCount, filesToBackup, inFileName)
                        ElseIf KFullBackup.K_FileReplace = 4 Then
                            ExitLoop = True
                            Exit For
                        End If
                    Else
                        objFS.CopyFile(srcPath & "\" & inFileName, Target & "\", True)
                        progressCount = progressCount + 1
                        If Not backupForm Is Nothing AndAlso filesToBackup > 0 Then backupForm.ProgressBar1Update(backupForm.zipStartTime, progressCount, filesToBackup, inFileName)
                    End If
                End If
            End If
            If progressMaximum = progressValue Then
                progressValue = 100
                progressMaximum = 1
            End If
        Next

        If zipped = 1 Then
            If Not backupForm Is Nothing Then
                backupForm.ResetBackupProgress()
                backupForm.zipStartTime = DateTime.Now
                ' The handler is attached before Save so the form gets progress events while the
                ' archive is written. Only then is the file actually created on disk.
                AddHandler objzip.SaveProgress, AddressOf backupForm.Zip_SaveProgress
            End If
            objzip.Save(zipPath)
        End If
        FileClose(c)
        i = 0
        retVal = Sk_SetProgress(ProgressNarration, progressValue, progressMaximum, True)
        If Not backupForm Is Nothing Then backupForm.HideBackupProgress()
        ' Success needs no user abort and either folder mode or a zip file that exists with
        ' non-zero length.
        If Not ExitLoop AndAlso (zipped = 0 OrElse (File.Exists(zipPath) AndAlso New FileInfo(zipPath).Length > 0)) Then
            Sk_SaveBackupDetail(6)
            ' Each outcome resets K_FileReplace to 0, so the next backup asks again about existing
            ' files.
            K_FileReplace = 0
            ' The message shows whichever path box matches the selected option.
            If My.Forms.kfrmnewbackup.Option1.Checked Then
                MsgBox("Data Backup Completed Successfully at " & My.Forms.kfrmnewbackup.txtcurrentpath.Text, MsgBoxStyle.Information)
            Else
                MsgBox("Data Backup Completed Successfully at " & My.Forms.kfrmnewbackup.txtAltpath.Text, MsgBoxStyle.Information)
            End If
        ElseIf ExitLoop Then
            K_FileReplace = 0
            If My.Forms.kfrmnewbackup.Option1.Checked Then
                MsgBox("Data Backup Not Completed Successfully at " & My.Forms.kfrmnewbackup.txtcurrentpath.Text, MsgBoxStyle.Exclamation)
            Else
                MsgBox("Data Backup Not Completed Successfully at " & My.Forms.kfrmnewbackup.txtAltpath.Text, MsgBoxStyle.Exclamation)
            End If
        Else
            K_FileReplace = 0
            If My.Forms.kfrmnewbackup.Option1.Checked Then
                MsgBox("Data Backup Not Completed Successfully at " & My.Forms.kfrmnewbackup.txtcurrentpath.Text, MsgBoxStyle.Exclamation)
            Else
                MsgBox("Data Backup Not Completed Successfully at " & My.Forms.kfrmnewbackup.txtAltpath.Text, MsgBoxStyle.Exclamation)
            End If
        End If

        ' The archive object exists only in zip mode and is disposed after the outcome has been
        ' reported.
        If Not objzip Is Nothing Then
            objzip.Dispose()
            objzip = Nothing
        End If
        Exit Sub

        If Not backupForm Is Nothing Then backupForm.HideBackupProgress()
        If Err.Number <> 5 And Err.Number <> 424 Then MsgBox(inFileName & "  " & Err.Description) : ExitLoop = True
        If Err.Number = 76 Then
            K_FileReplace = 0
            MsgBox("Invalid Backup Path")
            If Not objzip Is Nothing Then
                objzip.Dispose()
                objzip = Nothing
            End If
        Else
            Resume Next
        End If
    End Sub


End Module
