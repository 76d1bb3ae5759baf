' Helpers for making and managing backups. Base folders are resolved under WArea, preferring an
' existing AutoBackup folder, then an existing MyBackUp folder, and otherwise AutoBackup. Source
' files are collected into an Ionic zip archive or a plain list; Access lock files and anything
' under an excluded root are left out. The module also picks free target names, checks that an
' output is non-empty, sends files to the Recycle Bin, trims old zip files by dates read from
' their names, and walks folder trees to fill lists on the kfrmnewbackup form. Paths and options
' come from that form, and K_DeleteMoreZIPfile sorts names with K_SortZipFileName before deleting
' anything past the kept count.
Imports System.IO
Imports System.IO.Compression
Imports System.Security
Imports System.Management

Module KFullBackup
    Private Const StandardAutoBackupFolderName As String = "AutoBackup"
    Private Const LegacyBackupFolderName As String = "MyBackUp"
    Private objErr As New clsPmsErrorLog
    ''' <summary>
    ''' K_SearchStop is checked on entry to K_AvaliableForRestore, so setting it True ends the
    ''' recursive folder walk at the next call.
    ''' </summary>
    Public Reposition, K_SearchStop As Boolean
    Public DefMdbPath As String = String.Empty
    Public Const FOF_SILENT As Short = &H4

    Public Const FOF_FILESONLY As Short = &H80S
    ''' <summary>
    ''' ANSI import used by K_CheckWindowsFile; it fills a caller-sized string buffer and returns
    ''' the number of characters written.
    ''' </summary>
    Public Declare Function GetSystemDirectory Lib "kernel32" Alias "GetSystemDirectoryA" (ByVal lpBuffer As String, ByVal nSize As Integer) As Integer

    Public Const NORMAL_PRIORITY_CLASS As Short = &H20S
    Public Const INFINITE As Short = -1
    Public Declare Function WaitForSingleObject Lib "kernel32" (ByVal hHandle As Integer, ByVal dwMilliseconds As Integer) As Integer
    Public Declare Function CloseHandle Lib "kernel32" (ByVal hObject As Integer) As Integer
    ''' <summary>
    ''' Raw Win32 process launch taking the STARTUPINFO and PROCESS_INFORMATION structures declared
    ''' at the end of this module; handles are declared as 32-bit Integer.
    ''' </summary>
    Public Declare Function CreateProcessA Lib "kernel32" (ByVal lpApplicationName As Integer, ByVal lpCommandLine As String, ByVal lpProcessAttributes As Integer, ByVal lpThreadAttributes As Integer, ByVal bInheritHandles As Integer, ByVal dwCreationFlags As Integer, ByVal lpEnvironment As Integer, ByVal lpCurrentDirectory As Integer, ByRef lpStartupInfo As STARTUPINFO, ByRef lpProcessInformation As PROCESS_INFORMATION) As Integer

    Private Function GetStandardAutoBackupRootPath() As String
        Return IO.Path.Combine(WArea, StandardAutoBackupFolderName)
    End Function

    Private Function GetLegacyBackupRootPath() As String
        Return IO.Path.Combine(WArea, LegacyBackupFolderName)
    End Function

    ''' <summary>
    ''' Returns an existing standard folder first, then an existing legacy folder; if neither exists
    ''' it still returns the standard path, so callers get a location that may not exist yet.
    ''' </summary>
    Private Function GetDefaultBackupBasePath() As String
        Dim standardBackupRoot As String = GetStandardAutoBackupRootPath()
        If IO.Directory.Exists(standardBackupRoot) Then
            Return standardBackupRoot
        End If

        Dim legacyBackupRoot As String = GetLegacyBackupRootPath()
        If IO.Directory.Exists(legacyBackupRoot) Then
            Return legacyBackupRoot
        End If

        Return standardBackupRoot
    End Function

    ''' <summary>
    ''' Any exception raised while reading the form's auto-backup textbox is treated as an empty
    ''' setting, and the default base path is used instead.
    ''' </summary>
    Private Function GetConfiguredAutoBackupPath() As String
        Dim configuredPath As String = String.Empty

        Try
            configuredPath = kfrmnewbackup.txtautobackupPath.Text.Trim()
        Catch ex As Exception
            configuredPath = String.Empty
        End Try

        If configuredPath <> "" Then
            Return configuredPath
        End If

        Return GetDefaultBackupBasePath()
    End Function

    ''' <summary>
    ''' Returns an empty string when no form instance is active; otherwise Option1 chooses the
    ''' current path and any other choice uses the alternate path text as typed.
    ''' </summary>
    Private Function GetSelectedBackupBasePath() As String
        Dim SB As kfrmnewbackup = kfrmnewbackup.ActiveInstance

        If SB Is Nothing Then Return String.Empty

        If SB.Option1.Checked Then
            Return SB.txtcurrentpath.Text
        End If

        Return SB.txtAltpath.Text
    End Function

    Private Function GetBackupProgressNarration() As String
        Return "Only Data Backup At " & GetSelectedBackupBasePath()
    End Function

    ''' <summary>
    ''' Both paths are normalised with GetFullPath and stripped of a trailing backslash, and a
    ''' backslash is added before the prefix test. Root C:\Data therefore matches C:\Data\x.txt but
    ''' not C:\DataOld\x.txt. A blank input returns False instead of throwing.
    ''' </summary>
    Private Function IsPathInsideRoot(ByVal candidatePath As String, ByVal rootPath As String) As Boolean
        If String.IsNullOrWhiteSpace(candidatePath) OrElse String.IsNullOrWhiteSpace(rootPath) Then
            Return False
        End If

        Dim fullCandidate As String = IO.Path.GetFullPath(candidatePath).TrimEnd("\"c)
        Dim fullRoot As String = IO.Path.GetFullPath(rootPath).TrimEnd("\"c)

        Return fullCandidate.Equals(fullRoot, StringComparison.OrdinalIgnoreCase) OrElse _
            fullCandidate.StartsWith(fullRoot & "\", StringComparison.OrdinalIgnoreCase)
    End Function

    ''' <summary>
    ''' Case-insensitive check that drops Access lock files (.laccdb, .ldb); a file with no
    ''' extension has an empty extension and is kept.
    ''' </summary>
    Private Function ShouldSkipBackupSourceFile(ByVal filePath As String) As Boolean
        Dim extension As String = IO.Path.GetExtension(filePath)

        If extension.Equals(".laccdb", StringComparison.OrdinalIgnoreCase) Then Return True
        If extension.Equals(".ldb", StringComparison.OrdinalIgnoreCase) Then Return True

        Return False
    End Function

    ''' <summary>
    ''' Each file is added under its folder relative to sourceRoot, so the tree shape is kept inside
    ''' the archive. For root C:\Src and file C:\Src\a\b.txt the relative path is a\b.txt and the
    ''' entry folder is "a", while a top-level file gets "" and sits at the archive root.
    ''' </summary>
    Private Sub AddFilesToZipArchive(ByVal zipFile As Ionic.Zip.ZipFile, ByVal sourceRoot As String, ByVal includeSubFolders As Boolean, ByVal excludedRoot As String)
        Dim fileSearchOption As SearchOption = If(includeSubFolders, SearchOption.AllDirectories, SearchOption.TopDirectoryOnly)
        Dim fullSourceRoot As String = IO.Path.GetFullPath(sourceRoot).TrimEnd("\"c)

        For Each filePath As String In IO.Directory.GetFiles(fullSourceRoot, "*.*", fileSearchOption)
            ' The excluded-root test runs before the lock-file test, so a backup target inside the
            ' source tree is never archived into itself.
            If excludedRoot <> "" AndAlso IsPathInsideRoot(filePath, excludedRoot) Then Continue For
            If ShouldSkipBackupSourceFile(filePath) Then Continue For

            Dim relativeFilePath As String = filePath.Substring(fullSourceRoot.Length).TrimStart("\"c)
            Dim relativeFolder As String = IO.Path.GetDirectoryName(relativeFilePath)

            If String.IsNullOrEmpty(relativeFolder) OrElse relativeFolder = "." Then
                relativeFolder = ""
            End If

            zipFile.AddFile(filePath, relativeFolder)
        Next
    End Sub

    ''' <summary>
    ''' Uses the same filters as AddFilesToZipArchive but returns the full paths, for callers that
    ''' copy files rather than zip them.
    ''' </summary>
    Private Function GetBackupSourceFiles(ByVal sourceRoot As String, ByVal includeSubFolders As Boolean, ByVal excludedRoot As String) As List(Of String)
        Dim result As New List(Of String)
        Dim fileSearchOption As SearchOption = If(includeSubFolders, SearchOption.AllDirectories, SearchOption.TopDirectoryOnly)
        Dim fullSourceRoot As String = IO.Path.GetFullPath(sourceRoot).TrimEnd("\"c)

        For Each filePath As String In IO.Directory.GetFiles(fullSourceRoot, "*.*", fileSearchOption)
            If excludedRoot <> "" AndAlso IsPathInsideRoot(filePath, excludedRoot) Then Continue For
            If ShouldSkipBackupSourceFile(filePath) Then Continue For
            result.Add(filePath)
        Next

        Return result
    End Function

    ''' <summary>
    ''' Cuts the root's length off the front of the full path, so filePath is expected to lie under
    ''' sourceRoot; C:\Src plus C:\Src\a\b.txt gives a\b.txt.
    ''' </summary>
    Private Function BuildRelativePath(ByVal sourceRoot As String, ByVal filePath As String) As String
        Dim fullSourceRoot As String = IO.Path.GetFullPath(sourceRoot).TrimEnd("\"c)
        Dim fullFilePath As String = IO.Path.GetFullPath(filePath)

        Return fullFilePath.Substring(fullSourceRoot.Length).TrimStart("\"c)
    End Function

    ''' <summary>
    ''' For zipped = 1 a number is placed before the extension until no file has that name (bk.zip,
    ''' bk1.zip, bk2.zip). Any other value treats the target as a folder and appends _1, _2 and so
    ''' on until no directory has that name.
    ''' </summary>
    Private Function GetUniqueBackupTarget(ByVal targetPath As String, ByVal zipped As Short) As String
        If zipped = 1 Then
            Dim uniquePath As String = targetPath
            Dim suffix As Integer = 0

            Do While IO.File.Exists(uniquePath)
                suffix += 1
                uniquePath = IO.Path.Combine(IO.Path.GetDirectoryName(targetPath), IO.Path.GetFileNameWithoutExtension(targetPath) & suffix.ToString() & IO.Path.GetExtension(targetPath))
            Loop

            Return uniquePath
        End If

        Dim uniqueFolder As String = targetPath
        Dim folderSuffix As Integer = 0

        Do While IO.Directory.Exists(uniqueFolder)
            folderSuffix += 1
            uniqueFolder = targetPath & "_" & folderSuffix.ToString()
        Loop

        Return uniqueFolder
    End Function


    ''' <summary>
    ''' A zip result passes only if the file exists with a length above zero; a folder result passes
    ''' only if it exists and holds at least one file or subfolder.
    ''' </summary>
    Private Function BackupOutputLooksValid(ByVal backupPath As String, ByVal zipped As Short) As Boolean
        If String.IsNullOrWhiteSpace(backupPath) Then
            Return False
        End If

        If zipped = 1 Then
            Return IO.File.Exists(backupPath) AndAlso New IO.FileInfo(backupPath).Length > 0
        End If

        Return IO.Directory.Exists(backupPath) AndAlso IO.Directory.EnumerateFileSystemEntries(backupPath).Any()
    End Function

    ''' <summary>
    ''' A file is tried first and the sub then exits; a directory is tried only when no file has
    ''' that path. Errors and user cancels are swallowed, and a path that does not exist is silently
    ''' ignored.
    ''' </summary>
    Public Sub DeletePathWithRecycleBinFallback(ByVal targetPath As String)
        If String.IsNullOrWhiteSpace(targetPath) Then Exit Sub

        If IO.File.Exists(targetPath) Then
            Try
                FileIO.FileSystem.DeleteFile(targetPath, FileIO.UIOption.OnlyErrorDialogs, FileIO.RecycleOption.SendToRecycleBin, FileIO.UICancelOption.DoNothing)
            Catch ex As Exception
            End Try

            Exit Sub
        End If

        If IO.Directory.Exists(targetPath) Then
            Try
                FileIO.FileSystem.DeleteDirectory(targetPath, FileIO.UIOption.OnlyErrorDialogs, FileIO.RecycleOption.SendToRecycleBin, FileIO.UICancelOption.DoNothing)
            Catch ex As Exception
            End Try
        End If
    End Sub

    Public Sub DeleteFileWithRecycleBinFallback(ByVal filePath As String)
        DeletePathWithRecycleBinFallback(filePath)
    End Sub

    ''' <summary>
    ''' Returns True only when the file is gone after the delete call. errorMessage is filled when
    ''' the file is already missing or an exception is raised, and is empty otherwise.
    ''' </summary>
    Public Function TryMoveCleaningFileToRecycleBin(ByVal filePath As String, ByRef errorMessage As String) As Boolean
        errorMessage = String.Empty

        Try
            If String.IsNullOrWhiteSpace(filePath) OrElse Not IO.File.Exists(filePath) Then
                errorMessage = "The selected file no longer exists."
                Return False
            End If

            FileIO.FileSystem.DeleteFile(IO.Path.GetFullPath(filePath), FileIO.UIOption.OnlyErrorDialogs, FileIO.RecycleOption.SendToRecycleBin, FileIO.UICancelOption.DoNothing)
            Return Not IO.File.Exists(filePath)
        Catch ex As Exception
            errorMessage = ex.Message
            Return False
        End Try
    End Function


    ''' <summary>
    ''' Exchange sort, newest first, of names without extension. Characters 3-4, 5-6 and 7-8 form a
    ''' date string and characters 1-2 give the hour, so "10250312" becomes "25/03/12 10:00:00".
    ''' DateValue keeps only the date, which is why equal dates are then compared by hour. On Error
    ''' Resume Next means a name that fails to parse does not stop the sort.
    ''' </summary>
    Public Sub K_SortZipFileName(ByRef lst)
        On Error Resume Next
        Dim sn As Integer, en As Integer, valx1 As Integer, i As Integer
        Dim Dat1 As String = String.Empty
        Dim Dat2 As String = String.Empty
        Dim xdatv1 As Double, xdatv2 As Double
        For i = LBound(lst) To UBound(lst)
            For j = i + 1 To UBound(lst)
                Dat2 = Mid$(CStr(lst(j)), 3, 2) & "/" & Mid$(CStr(lst(j)), 5, 2) & "/" & Mid$(CStr(lst(j)), 7, 2) & " " & Mid$(CStr(lst(j)), 1, 2) & ":00:00"
                Dat1 = Mid$(CStr(lst(i)), 3, 2) & "/" & Mid$(CStr(lst(i)), 5, 2) & "/" & Mid$(CStr(lst(i)), 7, 2) & " " & Mid$(CStr(lst(i)), 1, 2) & ":00:00"
                xdatv1 = DateValue(Dat2).ToOADate
                xdatv2 = DateValue(Dat1).ToOADate
                en = Val(Mid$(CStr(lst(j)), 1, 2))
                sn = Val(Mid$(CStr(lst(i)), 1, 2))
                If xdatv1 > xdatv2 Then
                    valx1 = Val(lst(j))
                    lst(j) = Val(lst(i))
                    lst(i) = Val(valx1)
                Else
                    If xdatv1 = xdatv2 And en > sn Then
                        valx1 = Val(lst(j))
                        lst(j) = Val(lst(i))
                        lst(i) = Val(valx1)
                    End If
                End If

            Next
        Next
    End Sub
    ''' <summary>
    ''' Scans the form's current path for .zip files and keeps the TnumF newest ones, as ordered by
    ''' K_SortZipFileName, sending the rest to the Recycle Bin. With 5 zips and TnumF = 3, indices 3
    ''' and 4 are deleted.
    ''' </summary>
    Public Sub K_DeleteMoreZIPfile(Optional ByRef TnumF As Object = 0)
        On Error Resume Next
        Dim extension As String = String.Empty
        Dim kfilename As String = String.Empty
        Dim fdl, K As Object
        Dim en As Integer, i As Integer
        Dim DirName As String = String.Empty
        Dim fsStart = New IWshRuntimeLibrary.FileSystemObjectClass()
        Dim fldStart As Object
        Dim zpFile() As String

        DirName = kfrmnewbackup.txtcurrentpath.Text
        fldStart = fsStart.GetFolder(DirName)
        K = fldStart.Files
        ' Starting at -1 lets the first match land at index 0 after the increment and ReDim
        ' Preserve.
        en = -1
        For Each fdl In K
            kfilename = String.Concat(DirName, "\") & fdl.Name
            extension = fsStart.GetExtensionName(kfilename)


            If UCase(extension) = "ZIP" Then
                en += 1
                ReDim Preserve zpFile(en)
                zpFile(en) = Mid(fdl.Name, 1, Len(fdl.Name) - 4)
            End If

        Next
        ' A count of 0 means keep everything, so the sub returns before sorting or deleting.
        If TnumF = 0 Then
            Exit Sub
        End If
        K_SortZipFileName(zpFile)
        If UBound(zpFile) + 1 > TnumF Then
            For i = TnumF To UBound(zpFile)
                DeleteFileWithRecycleBinFallback(DirName & "\" & zpFile(i) & ".ZIP")
            Next
        End If
        fsStart = Nothing
    End Sub


    ''' <summary>
    ''' Returns True only when kpath lies under the parent of the system directory
    ''' (C:\WINDOWS\SYSTEM32 gives C:\WINDOWS) and the file's extension is not TMP; in every other
    ''' case retV stays at its default of False. Because kfile and kpath are ByRef, the caller's
    ''' variables are left upper-cased.
    ''' </summary>
    Function K_CheckWindowsFile(ByRef kfile, ByRef kpath) As Boolean
        On Error Resume Next
        Dim extension As String = String.Empty
        Dim DirectoryNm As String = String.Empty
        Dim fso As Object, tempV As Object = Nothing
        Dim retV As Boolean
        fso = CreateObject("Scripting.FileSystemObject")
        DirectoryNm = Space(255)
        tempV = GetSystemDirectory(DirectoryNm, 255)
        ' The API's return value is the length of the text written, so the padded buffer is cut to
        ' that length before searching for the last backslash.
        DirectoryNm = Mid(DirectoryNm, 1, tempV)

        For i = Len(DirectoryNm) To 1 Step -1
            If Mid(DirectoryNm, i, 1) = "\" Then
                DirectoryNm = Mid(DirectoryNm, 1, i - 1)
                Exit For
            End If
        Next

        kpath = kpath.ToString.ToUpper
        kfile = kfile.ToString.ToUpper
        DirectoryNm = DirectoryNm.ToString.ToUpper
        If kpath Like DirectoryNm & "*" Then '@ IF IN WINDOWS FOLDER
            extension = fso.GetExtensionName(kpath & "\" & kfile)
            '@ IF TEMPORARY FILE THEN DO NOT BACKUP
            If extension.ToUpper = "TMP" Then
                retV = False
            Else
                retV = True
            End If
        Else
        End If

        Return retV
    End Function

    ''' <summary>
    ''' Codes 97 to 122 are mapped to their upper-case character codes (98 becomes 66); every other
    ''' value is returned unchanged.
    ''' </summary>
    Public Function ChangeToUCase(ByRef tar As Short) As Short
        On Error Resume Next
        If tar >= 97 And tar <= 122 Then
            ChangeToUCase = CShort(Asc(Chr(tar).ToString.ToUpper))
        Else
            ChangeToUCase = tar
        End If
    End Function

    ''' <summary>
    ''' Recursive folder walk for the restore and backup lists. kfor = 0 updates lbltotalr and
    ''' File1, and kfor = 1 updates lbltotald and File2. DoEvents keeps the form responsive and
    ''' allows K_SearchStop to be set during the walk. fdl is ByRef, so the caller's variable ends
    ''' up holding the subfolder collection.
    ''' </summary>
    Public Sub K_AvaliableForRestore(ByRef fdl As Object, ByRef kfor As Object)
        On Error Resume Next
        Dim str2, k As Object
        Dim i As Integer
        Dim DirName As String = String.Empty
        If K_SearchStop = True Then Exit Sub
        Dim fs As New IWshRuntimeLibrary.FileSystemObject
        k = fdl
        fdl = fdl.SubFolders

        ' A folder with no subfolders is a leaf: it is shown, and its path is loaded into the file
        ' list unless its attribute value matches the skip set.
        If fdl.Count <= 0 Then
            DirName = k.path
            If kfor = 0 Then
                kfrmnewbackup.lbltotalr.Text = DirName
            End If
            If kfor = 1 Then
                kfrmnewbackup.lbltotald.Text = DirName
            End If
            Application.DoEvents()
            i = k.Attributes
            If i = 4 Or i = 22 Or i = 8 Then '@@ Directory is System / Hidden / Password
                Exit Sub
            End If
            If kfor = 0 Then
                kfrmnewbackup.File1.Path = DirName

            Else
                kfrmnewbackup.File2.Path = DirName
            End If
        Else
            DirName = k.path
            If kfor = 0 Then
                kfrmnewbackup.lbltotalr.Text = DirName
            End If
            If kfor = 1 Then
                kfrmnewbackup.lbltotald.Text = DirName
            End If
            Application.DoEvents()
            i = k.Attributes
            If i = 4 Or i = 22 Or i = 8 Then '@@ Directory is System / Hidden / Password
            Else
                If kfor = 0 Then
                    kfrmnewbackup.File1.Path = DirName
                Else
                    kfrmnewbackup.File2.Path = DirName
                End If
            End If
            ' With "Current Path" selected, only the top folder is listed and no subfolders are
            ' visited.
            If kfrmnewbackup.ComMypath.Text = "Current Path" Then Exit Sub
            For Each str2 In fdl
                DirName = str2.path
                If kfor = 0 Then
                    kfrmnewbackup.lbltotalr.Text = DirName
                End If
                If kfor = 1 Then
                    kfrmnewbackup.lbltotald.Text = DirName
                End If
                Application.DoEvents()
                i = str2.Attributes
                If i = 4 Or i = 22 Or i = 8 Then '@@ Directory is System / Hidden / Password
                    GoTo zx2
                Else
                    If kfor = 0 Then
                        kfrmnewbackup.File1.Path = DirName
                    Else
                        kfrmnewbackup.File2.Path = DirName
                    End If
                End If
                ' Each subfolder that passes the attribute test is recursed into; matching
                ' subfolders jump to zx2 and are skipped together with their whole subtree.
                K_AvaliableForRestore(str2, kfor)
zx2:        Next
            fs = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Filled in by CreateProcessA with the new process and thread handles and IDs.
    ''' </summary>
    Structure PROCESS_INFORMATION
        Dim hProcess As Integer
        Dim hThread As Integer
        Dim dwProcessID As Integer
        Dim dwThreadID As Integer
    End Structure

    ''' <summary>
    ''' Laid out to match the Win32 STARTUPINFO structure passed ByRef to CreateProcessA; under the
    ''' Win32 contract cb must hold the structure's size before the call.
    ''' </summary>
    Structure STARTUPINFO
        Dim cb As Integer
        Dim lpReserved As String
        Dim lpDesktop As String
        Dim lpTitle As String
        Dim dwX As Integer
        Dim dwY As Integer
        Dim dwXSize As Integer
        Dim dwYSize As Integer
        Dim dwXCountChars As Integer
        Dim dwYCountChars As Integer
        Dim dwFillAttribute As Integer
        Dim dwFlags As Integer
        Dim wShowWindow As Short
        Dim cbReserved2 As Short
        Dim lpReserved2 As Integer
        Dim hStdInput As Integer
        Dim hStdOutput As Integer
        Dim hStdError As Integer
    End Structure

    Private rScaleH, rScaleW, rScaleHS, rScaleWS As Single
    Public KScreenX, KScreenY As Object
    Public K_FileReplace As Byte
    Public K_CompNo As Short


End Module
