' Backs up the data folder WArea from a WinForms screen, either as a full copy of its top-level
' files or as a copy of its .accdb database files, and also filters key presses down to digits.
' Each backup function does the same steps in order. It may first kill running processes of a
' named executable. It then checks that the target drive has three times the folder's size free,
' asking for another folder through the passed dialog if it does not. It appends a banner with the
' target path to the shared text dmFileContent, then copies the files while pumping messages so
' the passed label and progress bar repaint. It can finally call StartPmsApplicationRestart.
' Results come back as strings: "001" for a finished copy, "002" when a full backup folder already
' holds enough entries, "003" when the user cancels the folder dialog, or otherwise an exception
' message. Each Auto function repeats its counterpart line for line, so a change to one needs
' mirroring in the other.
Option Strict Off
Option Explicit On
Imports System.IO
Imports ADODB
Imports System.Threading
Partial Module common

    ''' <summary>
    ''' Copies every top-level file of WArea into BrowseLocation or a dated folder. It sets
    ''' copylocation to the folder actually written, shows that path or "Disk Full" in
    ''' lblBackLocation, and reports progress through lbxStatus and ProgBar1. Nothing here runs off
    ''' the UI thread, so all the repainting depends on DoEvents.
    ''' </summary>
    Public Function CreateFullBackup(ByVal FolderBrowserDialog1 As FolderBrowserDialog, ByRef BrowseLocation As String, ByRef lbxStatus As Label, ByRef ProgBar1 As ProgressBar, ByVal lblBackLocation As Label, ByRef copylocation As String, Optional ByVal restart As Boolean = False, Optional ByVal PmsExeFile As String = "") As String


        Dim ctx As Object = System.Threading.SynchronizationContext.Current
        ' Resets the bar to 0 of 100 and forces a repaint before the blocking work below, then
        ' holds the UI thread for one second.
        lbxStatus.Text = "Backup Processing..."
        System.Windows.Forms.Application.DoEvents()
        ProgBar1.Value = 0
        ProgBar1.Maximum = 100
        lbxStatus.Update()
        ProgBar1.Update()
        System.Threading.Thread.Sleep(1000)
        Try

            ' GetProcessesByName matches the process name without a path or ".exe", so PmsExeFile
            ' must be given that way; an empty string skips killing entirely.
            If PmsExeFile <> "" Then

                For Each proc As System.Diagnostics.Process In System.Diagnostics.Process.GetProcessesByName(PmsExeFile)
                    proc.Kill()
                    Windows.Forms.Application.DoEvents()
                Next
                ' Process.Kill returns without waiting for the process to end, so this pause gives
                ' the killed processes time to exit and release their files before copying starts.
                ' Any failure while killing is swallowed by the empty Catch, and the backup still
                ' goes on.
                Threading.Thread.Sleep(1000)
            End If

        Catch ex As Exception

        End Try


        Try
            Dim i As Integer = 0
            Dim filelth As Integer
            Dim ch As Byte = 0
            Dim FileDirectory As Object()
            FileDirectory = Directory.GetFiles(WArea)
            Dim cpf, directoryPath As String
            directoryPath = String.Empty
            cpf = String.Empty
            ' A non-empty BrowseLocation is used as the target; otherwise the target is a folder
            ' under WArea named "P" followed by the two-digit day, month and year, so all runs on
            ' one day share the same folder.
            If BrowseLocation <> "" Then
                cpf = BrowseLocation
            Else

                cpf = Path.Combine(WArea, "P" & Format(System.DateTime.Now, "ddMMyy"))
            End If

            ' DriveInfo is built from the target path only to read the free space of its drive, so
            ' the target folder need not exist yet.
            Dim Drive As System.IO.DriveInfo = New System.IO.DriveInfo(cpf)
            Dim backupDriveName As String
            backupDriveName = String.Empty
            backupDriveName = Drive.Name
            Dim BackupDriveFreeSpace As Long
            BackupDriveFreeSpace = Drive.TotalFreeSpace

            Dim directoryInfo As New System.IO.DirectoryInfo(WArea)
            Dim currentFile As System.IO.FileInfo
            Dim CurrentFolderToalSize As Long
            ' Only files directly inside WArea count toward the size, which matches what the copy
            ' loop below takes.
            For Each currentFile In directoryInfo.GetFiles
                CurrentFolderToalSize += currentFile.Length
            Next

            Dim TotalNeedSpace As Long = 0
            ' The target drive must have three times the folder size free; for example, 2 GB of
            ' files needs 6 GB free, so a drive with 5 GB free takes the "Disk Full" path.
            TotalNeedSpace = CurrentFolderToalSize * 3

            If BackupDriveFreeSpace < TotalNeedSpace Then
                lblBackLocation.Text = "Disk Full"
                ' The folder chosen in the dialog becomes the target as it is; cancelling returns
                ' "003" before anything is logged or copied.
                If FolderBrowserDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
                    cpf = FolderBrowserDialog1.SelectedPath
                Else
                    Return "003"
                End If
            End If

            Dim RAP As System.IO.DirectoryInfo
            Dim sd As System.IO.DirectoryInfo
            Dim fsi As System.IO.FileSystemInfo()
            Dim dirs As System.IO.DirectoryInfo()
            Dim rjfs As System.IO.FileSystemInfo()
            If Directory.Exists(cpf) Then
                RAP = New System.IO.DirectoryInfo(cpf.ToString)
                sd = New System.IO.DirectoryInfo(WArea)
                fsi = RAP.GetFileSystemInfos("*.*")
                dirs = sd.GetDirectories()
                rjfs = sd.GetFileSystemInfos("*.*")
                ' Counts files and subfolders in the target against the number of plain files in
                ' WArea (all entries minus subfolders). For example, WArea with 12 entries, 2 of
                ' them folders, gives 10; a target already holding 10 or more entries counts as an
                ' existing backup, which is logged and returns "002".
                If fsi.Length >= rjfs.Length - dirs.Length Then
                    lblBackLocation.Text = cpf
                    dmFileContent = dmFileContent & vbCrLf & "---------------------------<Full BackUp>--------------------------------" & vbCrLf & lblBackLocation.Text & vbCrLf & "------------------------------------------------------------------------"
                    lbxStatus.Text = "Backup Found! No Need To Take Again."
                    Return "002"
                Else
                    copylocation = cpf
                    dmFileContent = dmFileContent & vbCrLf & "---------------------------<Full BackUp>--------------------------------" & vbCrLf & copylocation & vbCrLf & "------------------------------------------------------------------------"
                End If
            Else
                ' When the target does not exist, the dated folder under WArea is created and used
                ' instead, whatever BrowseLocation or the dialog pointed to.
                Directory.CreateDirectory(Path.Combine(WArea, "P" & Format(System.DateTime.Now, "ddMMyy")))
                cpf = Path.Combine(WArea, "P" & Format(System.DateTime.Now, "ddMMyy"))
                copylocation = cpf
                dmFileContent = dmFileContent & vbCrLf & "---------------------------<Full BackUp>--------------------------------" & vbCrLf & copylocation & vbCrLf & "------------------------------------------------------------------------"
            End If
            lblBackLocation.Text = copylocation
            Windows.Forms.Application.DoEvents()
            Dim nIncrement As Int32 = 0
            ' The file list is read again so the copy covers the files present now. GetFiles
            ' returns only top-level files, so the backup folder, being a subfolder of WArea, is
            ' never copied into itself.
            Dim ObjFS As Object() = Directory.GetFiles(WArea)
            Dim bt As Integer
            nIncrement = 1
            ' One step per file, so the bar reaches its maximum as the last file begins copying.
            ProgBar1.Maximum = ObjFS.Length
            For bt = 0 To ObjFS.Length - 1
                ProgBar1.Increment(nIncrement)
                lbxStatus.Text = "Backup Processing..."
                System.Windows.Forms.Application.DoEvents()
                lbxStatus.Update()
                ProgBar1.Update()

                ' The text after the last backslash is the bare file name. Overwrite is True, so
                ' same-named files already in the target are replaced.
                File.Copy(ObjFS(bt), cpf & "\" & ObjFS(bt).Substring(ObjFS(bt).LastIndexOf("\") + 1).ToString, True)
                filelth = filelth + 1
                System.Windows.Forms.Application.DoEvents()
                lbxStatus.Text = "Backup Processing..."
                System.Windows.Forms.Application.DoEvents()
                lbxStatus.Update()
                lbxStatus.Text = "Backup Processing..."
                lbxStatus.Update()
                System.Windows.Forms.Application.DoEvents()
            Next bt
            lbxStatus.Text = "Backup Completed..."
            System.Windows.Forms.Application.DoEvents()
            lbxStatus.Update()
            ' The restart runs only after every file has been copied without an exception.
            If restart = True Then
                StartPmsApplicationRestart(False, "--pms-restart=1", False)
            End If
            Return "001"
        Catch ex As Exception
            ' This variant shows the error before returning it. Callers tell success from failure
            ' by comparing the result with the three codes.
            MessageBox.Show(ex.Message)
            Return ex.Message
        End Try

    End Function

    ''' <summary>
    ''' Copies database files (*.accdb) from WArea into backupx, then stores backupx as BAckupPath
    ''' in the Company table. backupx and copylocation are ByRef, so a folder picked in the dialog
    ''' flows back to the caller.
    ''' </summary>
    Public Function SinglemdbBackup(ByRef getoldMdbB As String, ByRef chk As CheckBox, ByRef backupx As String, ByVal FolderBrowserDialog2 As FolderBrowserDialog, ByVal currentMdbname As String, ByRef lbxStatus As Label, ByRef ProgBar1 As ProgressBar, ByVal lblBackLocation As Label, ByRef copylocation As String, Optional ByVal restart As Boolean = False, Optional ByVal PmsExeFile As String = "") As String

        Dim ctx As Object = System.Threading.SynchronizationContext.Current
        lbxStatus.Text = "Backup Processing..."
        System.Windows.Forms.Application.DoEvents()
        ProgBar1.Value = 0
        ProgBar1.Maximum = 100
        lbxStatus.Update()
        ProgBar1.Update()
        System.Threading.Thread.Sleep(1000)
        Try

            If PmsExeFile <> "" Then

                For Each proc As System.Diagnostics.Process In System.Diagnostics.Process.GetProcessesByName(PmsExeFile)
                    proc.Kill()
                    Windows.Forms.Application.DoEvents()
                Next
                Threading.Thread.Sleep(1000)
            End If

        Catch ex As Exception

        End Try


        Try
            Dim i As Integer = 0
            Dim filelth As Integer
            Dim ch As Byte = 0
            Dim FileDirectory As Object()
            FileDirectory = Directory.GetFiles(WArea)
            Dim directoryPath As String
            directoryPath = String.Empty
            ' Free space is read for the drive holding backupx, so backupx must be a drive-rooted
            ' path even before the folder exists.
            Dim Drive As System.IO.DriveInfo = New System.IO.DriveInfo(backupx)
            Dim backupDriveName As String
            backupDriveName = String.Empty
            backupDriveName = Drive.Name
            Dim BackupDriveFreeSpace As Long
            BackupDriveFreeSpace = Drive.TotalFreeSpace
            Dim directoryInfo As New System.IO.DirectoryInfo(WArea)
            Dim currentFile As System.IO.FileInfo
            Dim CurrentFolderToalSize As Long

            For Each currentFile In directoryInfo.GetFiles
                CurrentFolderToalSize += currentFile.Length
            Next

            Dim TotalNeedSpace As Long = 0
            ' The size rule matches the full backup: three times the total of all top-level files
            ' in WArea, not only the database files.
            TotalNeedSpace = CurrentFolderToalSize * 3

            If BackupDriveFreeSpace < TotalNeedSpace Then
                lblBackLocation.Text = "Disk Full"
                If FolderBrowserDialog2.ShowDialog() = Windows.Forms.DialogResult.OK Then
                    ' After a low-space warning the new target is the chosen folder plus "\P" and
                    ' a 12-digit stamp of day, month, two-digit year, 12-hour hour, minute and
                    ' second. Repeated runs therefore get separate folders, unlike the daily
                    ' folder of the full backup.
                    backupx = FolderBrowserDialog2.SelectedPath + "\" + "P" & Format(System.DateTime.Now, "ddMMyyhhmmss") + ""
                Else
                    Return "003"
                End If
            Else
                ' Clears a "Disk Full" notice left on the label by an earlier run once space is
                ' enough.
                If lblBackLocation.Text = "Disk Full" Then
                    lblBackLocation.Text = ""
                End If
            End If

            ' The banner is appended before any copy, so it stays in dmFileContent even if the
            ' copy later fails.
            dmFileContent = dmFileContent & vbCrLf & "------------------------< Datafile BackUp >-----------------------------" & vbCrLf & backupx & vbCrLf & "------------------------------------------------------------------------"
            Dim RAP As System.IO.DirectoryInfo
            Dim sd As System.IO.DirectoryInfo
            Dim fsi As System.IO.FileSystemInfo()

            If Directory.Exists(backupx) Then
                RAP = New System.IO.DirectoryInfo(backupx)
                sd = New System.IO.DirectoryInfo(WArea)
                fsi = RAP.GetFileSystemInfos("*.accdb")
                Dim dirs As System.IO.DirectoryInfo()
                dirs = sd.GetDirectories()
                Dim rjfs As System.IO.FileSystemInfo()
                rjfs = sd.GetFileSystemInfos("*.accdb")
            Else

                ' copylocation is set only when the folder is created here; for an existing folder
                ' it keeps whatever value the caller passed, and the label shows that value next.
                Directory.CreateDirectory(backupx)
                copylocation = backupx
                lblBackLocation.Text = copylocation
            End If
            lblBackLocation.Text = copylocation
            Windows.Forms.Application.DoEvents()

            Dim nIncrement, bt As Integer
            nIncrement = 0
            Dim sd22 As New System.IO.DirectoryInfo(WArea)
            Dim fsi22 As System.IO.FileSystemInfo()
            ' When checked, every .accdb file in WArea is copied; otherwise only the one named
            ' after the current database.
            If chk.Checked = True Then
                fsi22 = sd22.GetFileSystemInfos("*.accdb")
            Else
                Dim dbname As String = String.Empty
                ' Takes the last backslash-separated part of pms.fileName and adds ".accdb" as the
                ' search pattern; for example "D:\Data\Shop" gives "Shop.accdb". A name that
                ' matches nothing leaves the array empty, so nothing is copied but the table
                ' update below still runs.
                Dim divideAt As String() = Split(pms.fileName, "\")
                dbname = divideAt(divideAt.Length - 1)
                fsi22 = sd22.GetFileSystemInfos(dbname + ".accdb")
                Erase divideAt
                dbname = Nothing
            End If

            ProgBar1.Maximum = fsi22.Length
            For bt = 0 To fsi22.Length - 1
                lblBackLocation.Text = backupx + "\" + fsi22(bt).ToString
                Windows.Forms.Application.DoEvents()
                lblBackLocation.Update()
                lbxStatus.Text = "Backup Processing..."
                System.Windows.Forms.Application.DoEvents()
                lbxStatus.Update()

                ' The source path is rebuilt from WArea and the entry's name, and the destination
                ' keeps the same bare file name, overwriting any existing copy.
                File.Copy(System.IO.Path.Combine(WArea, fsi22(bt).Name), backupx & "\" & fsi22(bt).ToString.Substring(fsi22(bt).ToString.LastIndexOf("\") + 1).ToString, True)
                filelth = filelth + 1

                Windows.Forms.Application.DoEvents()
                lbxStatus.Text = "Backup Processing..."
                System.Windows.Forms.Application.DoEvents()
                lbxStatus.Update()

                lbxStatus.Text = "Backup Processing..."
                lbxStatus.Update()
                System.Windows.Forms.Application.DoEvents()
                ' Maximum equals the file count, so adding one per file ends exactly at the
                ' maximum.
                ProgBar1.Value = ProgBar1.Value + 1
                Windows.Forms.Application.DoEvents()
                ProgBar1.Update()
            Next bt

            Dim setupRecordSet As New ADODB.Recordset
            rjstr = "select * from Company"
            ' A static cursor lets RecordCount report the real row count instead of -1, and the
            ' pessimistic lock allows the field to be edited.
            setupRecordSet.Open(rjstr, pms.G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockPessimistic)
            If setupRecordSet.RecordCount > 0 Then
                ' Only the current record after Open, the first row returned, receives the new
                ' path.
                setupRecordSet.Fields("BAckupPath").Value = backupx
                setupRecordSet.Update()
            End If
            If setupRecordSet IsNot Nothing Then
                setupRecordSet.Close()
            End If
            lblBackLocation.Text = backupx
            Windows.Forms.Application.DoEvents()
            lblBackLocation.Update()
            lbxStatus.Text = "Backup Completed..."
            System.Windows.Forms.Application.DoEvents()
            lbxStatus.Update()
            ' Restart happens only after the copy and the table update have both succeeded.
            If restart = True Then
                StartPmsApplicationRestart(False, "--pms-restart=1", False)
            End If
            Return "001"
        Catch ex As Exception
            ' Unlike the full backup, the error text is returned without a message box.
            Return ex.Message
        End Try

    End Function

    ''' <summary>
    ''' Performs exactly the steps of CreateFullBackup, including the folder dialog on low space and
    ''' the message box on error, and returns the same codes.
    ''' </summary>
    Public Function CreateFullBackupAuto(ByVal FolderBrowserDialog1 As FolderBrowserDialog, ByRef BrowseLocation As String, ByRef lbxStatus As Label, ByRef ProgBar1 As ProgressBar, ByVal lblBackLocation As Label, ByRef copylocation As String, Optional ByVal restart As Boolean = False, Optional ByVal PmsExeFile As String = "") As String


        Dim ctx As Object = System.Threading.SynchronizationContext.Current
        lbxStatus.Text = "Backup Processing..."
        System.Windows.Forms.Application.DoEvents()
        ProgBar1.Value = 0
        ProgBar1.Maximum = 100
        lbxStatus.Update()
        ProgBar1.Update()
        System.Threading.Thread.Sleep(1000)
        Try

            If PmsExeFile <> "" Then

                For Each proc As System.Diagnostics.Process In System.Diagnostics.Process.GetProcessesByName(PmsExeFile)
                    proc.Kill()
                    Windows.Forms.Application.DoEvents()
                Next
                Threading.Thread.Sleep(1000)
            End If

        Catch ex As Exception

        End Try


        Try
            Dim i As Integer = 0
            Dim filelth As Integer
            Dim ch As Byte = 0
            Dim FileDirectory As Object()
            FileDirectory = Directory.GetFiles(WArea)
            Dim cpf, directoryPath As String
            directoryPath = String.Empty
            cpf = String.Empty
            ' As in CreateFullBackup, BrowseLocation wins over the daily "P" folder under WArea.
            If BrowseLocation <> "" Then
                cpf = BrowseLocation
            Else

                cpf = Path.Combine(WArea, "P" & Format(System.DateTime.Now, "ddMMyy"))
            End If

            Dim Drive As System.IO.DriveInfo = New System.IO.DriveInfo(cpf)
            Dim backupDriveName As String
            backupDriveName = String.Empty
            backupDriveName = Drive.Name
            Dim BackupDriveFreeSpace As Long
            BackupDriveFreeSpace = Drive.TotalFreeSpace

            Dim directoryInfo As New System.IO.DirectoryInfo(WArea)
            Dim currentFile As System.IO.FileInfo
            Dim CurrentFolderToalSize As Long
            For Each currentFile In directoryInfo.GetFiles
                CurrentFolderToalSize += currentFile.Length
            Next

            Dim TotalNeedSpace As Long = 0
            ' Same three-times-size rule as CreateFullBackup.
            TotalNeedSpace = CurrentFolderToalSize * 3

            If BackupDriveFreeSpace < TotalNeedSpace Then
                lblBackLocation.Text = "Disk Full"
                If FolderBrowserDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
                    cpf = FolderBrowserDialog1.SelectedPath
                Else
                    Return "003"
                End If
            End If

            Dim RAP As System.IO.DirectoryInfo
            Dim sd As System.IO.DirectoryInfo
            Dim fsi As System.IO.FileSystemInfo()
            Dim dirs As System.IO.DirectoryInfo()
            Dim rjfs As System.IO.FileSystemInfo()
            If Directory.Exists(cpf) Then
                RAP = New System.IO.DirectoryInfo(cpf.ToString)
                sd = New System.IO.DirectoryInfo(WArea)
                fsi = RAP.GetFileSystemInfos("*.*")
                dirs = sd.GetDirectories()
                rjfs = sd.GetFileSystemInfos("*.*")
                ' Same entry-count test: a target holding at least as many entries as WArea has
                ' plain files returns "002" without copying.
                If fsi.Length >= rjfs.Length - dirs.Length Then
                    lblBackLocation.Text = cpf
                    dmFileContent = dmFileContent & vbCrLf & "---------------------------<Full BackUp>--------------------------------" & vbCrLf & lblBackLocation.Text & vbCrLf & "------------------------------------------------------------------------"
                    lbxStatus.Text = "Backup Found! No Need To Take Again."
                    Return "002"
                Else
                    copylocation = cpf
                    dmFileContent = dmFileContent & vbCrLf & "---------------------------<Full BackUp>--------------------------------" & vbCrLf & copylocation & vbCrLf & "------------------------------------------------------------------------"
                End If
            Else
                Directory.CreateDirectory(Path.Combine(WArea, "P" & Format(System.DateTime.Now, "ddMMyy")))
                cpf = Path.Combine(WArea, "P" & Format(System.DateTime.Now, "ddMMyy"))
                copylocation = cpf
                dmFileContent = dmFileContent & vbCrLf & "---------------------------<Full BackUp>--------------------------------" & vbCrLf & copylocation & vbCrLf & "------------------------------------------------------------------------"
            End If
            lblBackLocation.Text = copylocation
            Windows.Forms.Application.DoEvents()
            Dim nIncrement As Int32 = 0
            Dim ObjFS As Object() = Directory.GetFiles(WArea)
            Dim bt As Integer
            nIncrement = 1
            ProgBar1.Maximum = ObjFS.Length
            For bt = 0 To ObjFS.Length - 1
                ProgBar1.Increment(nIncrement)
                lbxStatus.Text = "Backup Processing..."
                System.Windows.Forms.Application.DoEvents()
                lbxStatus.Update()
                ProgBar1.Update()

                ' Overwrites same-named files in the target; subfolders of WArea are not copied.
                File.Copy(ObjFS(bt), cpf & "\" & ObjFS(bt).Substring(ObjFS(bt).LastIndexOf("\") + 1).ToString, True)
                filelth = filelth + 1
                System.Windows.Forms.Application.DoEvents()
                lbxStatus.Text = "Backup Processing..."
                System.Windows.Forms.Application.DoEvents()
                lbxStatus.Update()
                lbxStatus.Text = "Backup Processing..."
                lbxStatus.Update()
                System.Windows.Forms.Application.DoEvents()
            Next bt
            lbxStatus.Text = "Backup Completed..."
            System.Windows.Forms.Application.DoEvents()
            lbxStatus.Update()
            If restart = True Then
                StartPmsApplicationRestart(False, "--pms-restart=1", False)
            End If
            Return "001"
        Catch ex As Exception
            ' Shows the error, then returns its text in place of a code.
            MessageBox.Show(ex.Message)
            Return ex.Message
        End Try

    End Function

    ''' <summary>
    ''' Performs exactly the steps of SinglemdbBackup: copying .accdb files to backupx, writing
    ''' backupx to Company.BAckupPath and returning the same codes.
    ''' </summary>
    Public Function SinglemdbBackupAuto(ByRef getoldMdbB As String, ByRef chk As CheckBox, ByRef backupx As String, ByVal FolderBrowserDialog2 As FolderBrowserDialog, ByVal currentMdbname As String, ByRef lbxStatus As Label, ByRef ProgBar1 As ProgressBar, ByVal lblBackLocation As Label, ByRef copylocation As String, Optional ByVal restart As Boolean = False, Optional ByVal PmsExeFile As String = "") As String

        Dim ctx As Object = System.Threading.SynchronizationContext.Current
        lbxStatus.Text = "Backup Processing..."
        System.Windows.Forms.Application.DoEvents()
        ProgBar1.Value = 0
        ProgBar1.Maximum = 100
        lbxStatus.Update()
        ProgBar1.Update()
        System.Threading.Thread.Sleep(1000)
        Try

            If PmsExeFile <> "" Then

                For Each proc As System.Diagnostics.Process In System.Diagnostics.Process.GetProcessesByName(PmsExeFile)
                    proc.Kill()
                    Windows.Forms.Application.DoEvents()
                Next
                Threading.Thread.Sleep(1000)
            End If

        Catch ex As Exception

        End Try


        Try
            Dim i As Integer = 0
            Dim filelth As Integer
            Dim ch As Byte = 0
            Dim FileDirectory As Object()
            FileDirectory = Directory.GetFiles(WArea)
            Dim directoryPath As String
            directoryPath = String.Empty
            Dim Drive As System.IO.DriveInfo = New System.IO.DriveInfo(backupx)
            Dim backupDriveName As String
            backupDriveName = String.Empty
            backupDriveName = Drive.Name
            Dim BackupDriveFreeSpace As Long
            BackupDriveFreeSpace = Drive.TotalFreeSpace
            Dim directoryInfo As New System.IO.DirectoryInfo(WArea)
            Dim currentFile As System.IO.FileInfo
            Dim CurrentFolderToalSize As Long

            For Each currentFile In directoryInfo.GetFiles
                CurrentFolderToalSize += currentFile.Length
            Next

            Dim TotalNeedSpace As Long = 0
            TotalNeedSpace = CurrentFolderToalSize * 3

            If BackupDriveFreeSpace < TotalNeedSpace Then
                lblBackLocation.Text = "Disk Full"
                If FolderBrowserDialog2.ShowDialog() = Windows.Forms.DialogResult.OK Then
                    ' The same 12-digit time-stamped folder name as SinglemdbBackup, written back
                    ' through ByRef backupx.
                    backupx = FolderBrowserDialog2.SelectedPath + "\" + "P" & Format(System.DateTime.Now, "ddMMyyhhmmss") + ""
                Else
                    Return "003"
                End If
            Else
                If lblBackLocation.Text = "Disk Full" Then
                    lblBackLocation.Text = ""
                End If
            End If

            dmFileContent = dmFileContent & vbCrLf & "------------------------< Datafile BackUp >-----------------------------" & vbCrLf & backupx & vbCrLf & "------------------------------------------------------------------------"
            Dim RAP As System.IO.DirectoryInfo
            Dim sd As System.IO.DirectoryInfo
            Dim fsi As System.IO.FileSystemInfo()

            If Directory.Exists(backupx) Then
                RAP = New System.IO.DirectoryInfo(backupx)
                sd = New System.IO.DirectoryInfo(WArea)
                fsi = RAP.GetFileSystemInfos("*.accdb")
                Dim dirs As System.IO.DirectoryInfo()
                dirs = sd.GetDirectories()
                Dim rjfs As System.IO.FileSystemInfo()
                rjfs = sd.GetFileSystemInfos("*.accdb")
            Else

                ' As in SinglemdbBackup, copylocation changes only when the folder is created
                ' here.
                Directory.CreateDirectory(backupx)
                copylocation = backupx
                lblBackLocation.Text = copylocation
            End If
            lblBackLocation.Text = copylocation
            Windows.Forms.Application.DoEvents()

            Dim nIncrement, bt As Integer
            nIncrement = 0
            Dim sd22 As New System.IO.DirectoryInfo(WArea)
            Dim fsi22 As System.IO.FileSystemInfo()
            ' The checkbox picks between all .accdb files and the single current database file.
            If chk.Checked = True Then
                fsi22 = sd22.GetFileSystemInfos("*.accdb")
            Else
                Dim dbname As String = String.Empty
                Dim divideAt As String() = Split(pms.fileName, "\")
                dbname = divideAt(divideAt.Length - 1)
                fsi22 = sd22.GetFileSystemInfos(dbname + ".accdb")
                Erase divideAt
                dbname = Nothing
            End If

            ProgBar1.Maximum = fsi22.Length
            For bt = 0 To fsi22.Length - 1
                lblBackLocation.Text = backupx + "\" + fsi22(bt).ToString
                Windows.Forms.Application.DoEvents()
                lblBackLocation.Update()
                lbxStatus.Text = "Backup Processing..."
                System.Windows.Forms.Application.DoEvents()
                lbxStatus.Update()

                ' Source comes from WArea by name; destination keeps the bare file name and
                ' overwrites.
                File.Copy(System.IO.Path.Combine(WArea, fsi22(bt).Name), backupx & "\" & fsi22(bt).ToString.Substring(fsi22(bt).ToString.LastIndexOf("\") + 1).ToString, True)
                filelth = filelth + 1

                Windows.Forms.Application.DoEvents()
                lbxStatus.Text = "Backup Processing..."
                System.Windows.Forms.Application.DoEvents()
                lbxStatus.Update()

                lbxStatus.Text = "Backup Processing..."
                lbxStatus.Update()
                System.Windows.Forms.Application.DoEvents()
                ProgBar1.Value = ProgBar1.Value + 1
                Windows.Forms.Application.DoEvents()
                ProgBar1.Update()

            Next bt

            Dim setupRecordSet As New ADODB.Recordset
            rjstr = "select * from Company"
            ' Static cursor so RecordCount is meaningful; only the first Company row is updated.
            setupRecordSet.Open(rjstr, pms.G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockPessimistic)
            If setupRecordSet.RecordCount > 0 Then
                setupRecordSet.Fields("BAckupPath").Value = backupx
                setupRecordSet.Update()
            End If
            If setupRecordSet IsNot Nothing Then
                setupRecordSet.Close()
            End If
            lblBackLocation.Text = backupx
            Windows.Forms.Application.DoEvents()
            lblBackLocation.Update()
            lbxStatus.Text = "Backup Completed..."
            System.Windows.Forms.Application.DoEvents()
            lbxStatus.Update()
            If restart = True Then
                StartPmsApplicationRestart(False, "--pms-restart=1", False)
            End If
            Return "001"
        Catch ex As Exception
            ' Returns the error text with no message box, like SinglemdbBackup.
            Return ex.Message
        End Try

    End Function

    ''' <summary>
    ''' Meant to be called from a KeyPress handler: it changes the event's KeyChar in place and sets
    ''' no return value, so the Integer result is always 0.
    ''' </summary>
    Public Function KeyValidateOnlyNumber(ByVal Intkeyvalue As KeyPressEventArgs) As Integer
        ' Any runtime error in the check is skipped, leaving the key unchanged.
        On Error Resume Next
        Dim intkey As String = String.Empty
        ' Allowed characters are the digits plus backspace (8) and Enter (13), so editing and
        ' submitting still work.
        intkey = "0123456789" & Chr(8) & Chr(13)
        If InStr(intkey, Intkeyvalue.KeyChar) = 0 Then
            ' InStr returns 0 when the key is not in the allowed list; such a key becomes the null
            ' character, which the control then ignores instead of inserting.
            Intkeyvalue.KeyChar = Chr(0)
        End If
        intkey = Nothing
    End Function

End Module
