' Holds backup helpers for the module. ComplateBackupDatabase asks the user to confirm, then
' passes a type code to one of six CopyDataBase routines along with the module-level K_CompNo.
' CopyDataBase1 collects the files under the database file's folder. It either zips them or copies
' them into a dated folder, reporting progress through the active kfrmnewbackup instance. It then
' checks the output, records the backup kind and shows the result. Clean_Subfolder walks a folder
' tree separately and deletes listed file names in each subfolder.
Imports System.IO
Imports System.IO.Compression
Imports ICSharpCode.SharpZipLib.Core
Imports Ionic.Zip
Partial Module KFullBackup
    ''' <summary>
    ''' Replaces the caller's fdl with its SubFolders collection, because the argument is ByRef. It
    ''' recurses into each subfolder that is not skipped, and errors are ignored.
    ''' </summary>
    Public Sub Clean_Subfolder(ByRef fdl As Object, ByRef Fext As String)
        On Error Resume Next
        Dim sx() As String
        Dim Fattr As Integer
        Dim FP As String = String.Empty
        Dim fl As Object
        Dim Kcnt As Integer
        Dim O_fso As Object = CreateObject("Scripting.FileSystemObject")
        fdl = fdl.SubFolders
        If fdl.Count <= 0 Then Exit Sub
        Kcnt = -1
        For Each fl In fdl
            Kcnt = Kcnt + 1
            FP = fl.path
            Fattr = fl.Attributes
            ' These are exact matches on FileSystemObject attribute sums: 4 is System, 8 is
            ' Volume, and 22 is Directory+System+Hidden. A folder whose attributes are, for
            ' example, 18 (Directory+Hidden) is still processed.
            If Fattr = 4 Or Fattr = 22 Or Fattr = 8 Then GoTo NextSubDir
            ' Deletion only happens when Fext holds a ';'-separated list, such as "a.tmp;b.log". A
            ' single name with no semicolon deletes nothing, though recursion still continues.
            If InStr(1, Fext, ";") > 0 Then
                sx = Split(Fext, ";")
                ' Kcnt is reused here as the index into the split names.
                For Kcnt = LBound(sx) To UBound(sx)
                    DeleteFileWithRecycleBinFallback(FP & "\" & sx(Kcnt))
                Next
            End If
            Clean_Subfolder(fl, Fext)
NextSubDir:
        Next
        Exit Sub
    End Sub
    Public Sub ComplateBackupDatabase(ByRef FilePath As Object, ByRef CNo As Object, Optional ByRef BackUpType As Object = 1, Optional ByRef KDefBackup As Boolean = 0, Optional ByRef numF As Byte = 5, Optional ByRef preFix As String = "", Optional ByRef SubFld As Boolean = False, Optional ByRef zipped As Short = 0)
        On Error Resume Next
        ' Type codes 1 to 6 choose the routine and the name prefix passed as the fifth argument.
        ' Only type 2 is the full backup that forwards SubFld. Any other value does nothing.
        If BackUpType = 2 Then
            If MsgBox("Do You want To Take Full BackUp ?", MsgBoxStyle.YesNo + MsgBoxStyle.Question) = vbYes Then CopyDataBase1(FilePath, K_CompNo, KDefBackup, numF, "F", SubFld, zipped)
        ElseIf BackUpType = 1 Then
            If MsgBox("Do You Want To Take Data BackUp ?", MsgBoxStyle.YesNo + MsgBoxStyle.Question) = vbYes Then CopyDataBase2(FilePath, K_CompNo, KDefBackup, numF, "D", zipped)
        ElseIf BackUpType = 3 Then
            If MsgBox("Do You Want To Take Data BackUp ?", MsgBoxStyle.YesNo + MsgBoxStyle.Question) = vbYes Then CopyDataBase3(FilePath, K_CompNo, KDefBackup, numF, "DC", zipped)
        ElseIf BackUpType = 4 Then
            If MsgBox("Do You Want To Take Data BackUp ?", MsgBoxStyle.YesNo + MsgBoxStyle.Question) = vbYes Then CopyDataBase4(FilePath, K_CompNo, KDefBackup, numF, "TC", zipped)
        ElseIf BackUpType = 5 Then
            If MsgBox("Do You Want To Take Data BackUp ?", MsgBoxStyle.YesNo + MsgBoxStyle.Question) = vbYes Then CopyDataBase5(FilePath, K_CompNo, KDefBackup, numF, "DF", zipped)
        ElseIf BackUpType = 6 Then
            If MsgBox("Do You Want To Take Data BackUp ?", MsgBoxStyle.YesNo + MsgBoxStyle.Question) = vbYes Then CopyDataBase6(FilePath, K_CompNo, KDefBackup, numF, "P", zipped)
        End If
    End Sub
    Public Sub CopyDataBase1(ByRef FilePath As Object, ByRef CNo As Object, Optional ByRef DefBackup As Boolean = True, Optional ByRef numF As Byte = 5, Optional ByRef preFix As String = "", Optional ByRef SubFld As Boolean = False, Optional ByRef zipped As Short = 0)
        Dim Bcom As String = String.Empty
        ' Keeps everything before the last backslash of FilePath, so FilePath must contain a
        ' backslash. This runs outside the Try.
        Dim BNm As String = Mid(FilePath, 1, InStrRev(FilePath, "\") - 1)
        Dim frm As kfrmnewbackup = kfrmnewbackup.ActiveInstance
        Dim backupBasePath As String = GetSelectedBackupBasePath()
        ' A subfolder backup always uses "FS". Otherwise the prefix is followed by day, month and
        ' two-digit year, giving names like "F" plus six digits.
        Dim backupPrefix As String = If(SubFld, "FS", preFix)
        Dim bckName As String = backupPrefix & Format(Now, "ddMMyy")
        Dim localCopyPath As String = String.Empty
        Dim backupTargetPath As String = String.Empty
        Dim Cntr As Integer
        Dim FileCount As Integer
        Dim zipFile As Ionic.Zip.ZipFile = Nothing

        Try
            ' Throwing sends a missing form to the Catch, which then falls back to a plain MsgBox.
            If frm Is Nothing Then
                Throw New InvalidOperationException("Backup form is not available.")
            End If

            If String.IsNullOrWhiteSpace(backupBasePath) Then
                MsgBox("Invalid Backup Path", MsgBoxStyle.OkOnly)
                Exit Sub
            End If

            Directory.CreateDirectory(backupBasePath)

            ' When the backup folder sits inside the source folder, its path is handed to the
            ' source listing. Otherwise localCopyPath stays empty.
            If IsPathInsideRoot(backupBasePath, BNm) Then
                localCopyPath = backupBasePath
            End If

            Dim sourceFiles As List(Of String) = GetBackupSourceFiles(BNm, SubFld, localCopyPath)
            FileCount = sourceFiles.Count

            If FileCount = 0 Then
                MsgBox("Backup source does not contain any files to copy.", MsgBoxStyle.Exclamation)
                Exit Sub
            End If

            frm.ResetBackupProgress()
            frm.zipStartTime = Date.Now

            If zipped = 1 Then
                backupTargetPath = GetUniqueBackupTarget(Path.Combine(backupBasePath, bckName & ".ZIP"), 1)
                zipFile = New Ionic.Zip.ZipFile
                ' Zip64 is switched on only when size or entry count needs it.
                zipFile.UseZip64WhenSaving = Ionic.Zip.Zip64Option.AsNecessary
                frm.SetBackupProgressState("Preparing files for zip backup...", 0)

                For Each sourceFile As String In sourceFiles
                    Dim relativePath As String = BuildRelativePath(BNm, sourceFile)
                    Dim zipDirectory As String = Path.GetDirectoryName(relativePath)
                    ' Files directly in the source folder get an empty directory, so they sit at
                    ' the archive root.
                    If String.IsNullOrEmpty(zipDirectory) OrElse zipDirectory = "." Then zipDirectory = ""
                    zipFile.AddFile(sourceFile, zipDirectory)
                Next

                ' The handler is attached and the start time reset right before Save, so elapsed
                ' time covers only the save phase.
                AddHandler zipFile.SaveProgress, AddressOf frm.Zip_SaveProgress
                frm.zipStartTime = Date.Now
                zipFile.Save(backupTargetPath)
                zipFile.Dispose()
                ' Clearing zipFile stops the Catch from disposing it a second time.
                zipFile = Nothing
            Else
                backupTargetPath = GetUniqueBackupTarget(Path.Combine(backupBasePath, bckName), 0)
                Directory.CreateDirectory(backupTargetPath)

                For Each sourceFile As String In sourceFiles
                    Dim destinationFile As String

                    ' With SubFld the relative tree is rebuilt. Otherwise files are flattened by
                    ' name, and overwrite=True replaces any existing file at the destination.
                    If SubFld Then
                        Dim relativePath As String = BuildRelativePath(BNm, sourceFile)
                        destinationFile = Path.Combine(backupTargetPath, relativePath)
                        Directory.CreateDirectory(Path.GetDirectoryName(destinationFile))
                    Else
                        destinationFile = Path.Combine(backupTargetPath, Path.GetFileName(sourceFile))
                    End If

                    File.Copy(sourceFile, destinationFile, True)
                    Cntr = Cntr + 1
                    ' Progress advances once per copied file, running from 1 up to FileCount.
                    frm.ProgressBar1Update(frm.zipStartTime, Cntr, FileCount, Path.GetFileName(sourceFile))
                Next

            End If

            frm.HideBackupProgress()

            If BackupOutputLooksValid(backupTargetPath, zipped) Then
                ' K_FileReplace is reset to 0 on success, failure and exception alike.
                K_FileReplace = 0
                If SubFld Then
                    ' Detail code 3 records a subfolder-inclusive backup and code 2 records a
                    ' plain full backup.
                    Sk_SaveBackupDetail(3)
                    ' Option1 decides whether the reported location is the current path or the
                    ' alternate path text.
                    If frm.Option1.Checked Then Bcom = "Full(Including Sub Directory)Backup Completed Successfully At " & frm.txtcurrentpath.Text Else Bcom = "Full(Including Sub Directory)Backup Completed Successfully At " & frm.txtAltpath.Text
                Else
                    Sk_SaveBackupDetail(2)
                    If frm.Option1.Checked Then Bcom = "Full Backup Completed Successfully At " & frm.txtcurrentpath.Text Else Bcom = "Full Backup Completed Successfully At " & frm.txtAltpath.Text
                End If
                frm.ShowBackupMessage(Bcom, MsgBoxStyle.Information, "")
            Else
                K_FileReplace = 0
                If frm.Option1.Checked Then
                    frm.ShowBackupMessage("Backup Not Completed Successfully at  " & frm.txtcurrentpath.Text, MsgBoxStyle.Exclamation, "")
                Else
                    frm.ShowBackupMessage("Backup Not Completed Successfully at  " & frm.txtAltpath.Text, MsgBoxStyle.Exclamation, "")
                End If
            End If
        Catch ex As Exception
            ' The archive is still open here only if adding or saving failed.
            If zipFile IsNot Nothing Then zipFile.Dispose()
            If frm IsNot Nothing Then frm.HideBackupProgress()
            K_FileReplace = 0
            If frm IsNot Nothing Then
                frm.ShowBackupMessage(ex.Message, MsgBoxStyle.Exclamation, "Full Backup")
            Else
                MsgBox(ex.Message, MsgBoxStyle.Exclamation, "Full Backup")
            End If
        End Try
    End Sub

End Module
