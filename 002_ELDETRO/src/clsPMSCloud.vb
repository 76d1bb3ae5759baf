' Downloads a zip file for a registration number from a fixed cloud-storage folder, unpacks zip
' archives into a folder, and restores an Access database file over a live one. Progress is
' reported through any object with a Text property. RestoreDatabaseLooksValid is the shared check
' that a file opens with the ACE OLEDB provider and the given password, and that it has a company
' table. RestoreFilejk runs that check on the source, the safety backup, the temporary copy and
' the final file, and rolls back on any failure. A second class stores and reads string values in
' My.Settings, creating a setting when it does not exist yet.
Imports System.Data.OleDb
Imports System.Drawing
Imports System.IO
Imports System.Net
Imports System.Configuration
Imports System.Windows.Forms


Public Class clsPMSCloud

    ''' <summary>
    ''' Returns "OK" when the stream ends cleanly and "FAIL" on any exception, with no detail. obj
    ''' is late-bound, so it can be any control or object that has a Text property. An existing file
    ''' of the same name in asDestinationFolder is overwritten.
    ''' </summary>
    Public Function DownLoadFilesjk(ByVal asZipFileName As String, _
                                    ByVal asDestinationFolder As String, _
                                    ByVal asRegNo As String, _
                                    ByVal obj As Object) As String
        Dim Response As System.Net.HttpWebResponse
        Dim Request As System.Net.HttpWebRequest
        Dim FileSize As Integer
        Dim Fs As FileStream
        Dim BytesProcessed As Integer

        ' Pumps pending UI messages so the caller's form repaints before the blocking request
        ' starts.
        Application.DoEvents()
        DownLoadFilesjk = String.Empty
        Dim strRestorefile As String = String.Empty
        ' The remote address is the cloud folder, then asRegNo as a subfolder, then the zip file
        ' name.
        strRestorefile = "https://www.cloud-storage.example/DB/PMSCLOUD/" & asRegNo & "/" & asZipFileName
        Try
            Request = HttpWebRequest.Create(strRestorefile)
            Response = Request.GetResponse()
            FileSize = Response.ContentLength
            Fs = New FileStream(asDestinationFolder & "\" & asZipFileName, FileMode.Create, FileAccess.Write)
            Dim DownloadSpeedStopwatch As New Stopwatch()
            Dim DownloadSpeedInBytesPerSec As Double = -1
            Dim DownladSpeedUpdateCount As Integer = 0
            Do
                Dim by(4095) As Byte
                Dim BytesRead As Integer = Response.GetResponseStream.Read(by, 0, 4096)
                BytesProcessed += BytesRead
                ' Percentage of ContentLength received so far. For example, 4096 bytes of an
                ' 8192-byte file gives 50.
                Dim DoneInPercent As Int64 = (BytesProcessed * 100L) / CLng(FileSize)
                ' The label is updated before the zero-byte check, so the last pass still shows
                ' the final percentage.
                obj.Text = DoneInPercent & "% downloaded..."

                Application.DoEvents()
                ' A read of 0 bytes marks the end of the response stream. Only then does the loop
                ' stop, so short reads smaller than 4096 are still written.
                If BytesRead = 0 Then Exit Do
                Fs.Write(by, 0, BytesRead)
                DownladSpeedUpdateCount += 1
                If DownladSpeedUpdateCount >= 5 Then
                    DownloadSpeedInBytesPerSec = 20 * 1024 / (DownloadSpeedStopwatch.ElapsedMilliseconds / 1000)
                    DownladSpeedUpdateCount = 0 'reset
                End If
            Loop
            Response.GetResponseStream.Close()
            Fs.Close()
            DownLoadFilesjk = "OK"
        Catch ex As Exception
            DownLoadFilesjk = "FAIL"
        End Try

    End Function
    ''' <summary>
    ''' Picks a path in workAreaPath for a copy of a database that does not clash with an existing
    ''' file or folder. It returns "" on blank input, a blank base name or any exception. For
    ''' example, "Data" becomes "Data_Cloud.accdb" because a missing extension defaults to .accdb.
    ''' If that name is taken, the name becomes Data_Cloud_ plus a yyyyMMdd_HHmmss stamp. If that is
    ''' also taken, _2, _3 and so on are appended before the extension.
    ''' </summary>
    Friend Shared Function BuildCloudCopyDestinationPath(ByVal workAreaPath As String, ByVal databaseFileName As String) As String

        Dim LsFileName As String
        Dim LsExtension As String
        Dim LsBaseName As String
        Dim LsCandidatePath As String
        Dim LsBackupPath As String
        Dim LiCounter As Integer

        Try
            If String.IsNullOrWhiteSpace(workAreaPath) OrElse String.IsNullOrWhiteSpace(databaseFileName) Then
                Return ""
            End If

            ' Only the file name part is kept, so a full path in databaseFileName does not change
            ' the target folder.
            LsFileName = Path.GetFileName(databaseFileName)
            LsExtension = Path.GetExtension(LsFileName)
            If LsExtension = "" Then LsExtension = ".accdb"
            LsBaseName = Path.GetFileNameWithoutExtension(LsFileName)
            If LsBaseName = "" Then Return ""

            LsCandidatePath = Path.Combine(workAreaPath, LsBaseName & "_Cloud" & LsExtension)
            If Not File.Exists(LsCandidatePath) AndAlso Not Directory.Exists(LsCandidatePath) Then
                Return LsCandidatePath
            End If

            LsBackupPath = Path.Combine(workAreaPath, LsBaseName & "_Cloud_" & Format(Now, "yyyyMMdd_HHmmss"))
            LsCandidatePath = LsBackupPath & LsExtension
            LiCounter = 2

            While File.Exists(LsCandidatePath) OrElse Directory.Exists(LsCandidatePath)
                LsCandidatePath = LsBackupPath & "_" & LiCounter.ToString() & LsExtension
                LiCounter += 1
            End While

            Return LsCandidatePath
        Catch
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Returns True only when at least one file entry was written and size-checked. An archive with
    ''' no entries, or with only folder entries, gives False. Any exception also gives False, and
    ''' files already extracted before the failure stay on disk.
    ''' </summary>
    Public Function ExtractFilejk(ByVal asFileToExtract As String, _
                                  ByVal asLocationWhereFileWillBeExtract As String) As Boolean

        Try
            ' The path is made absolute and ends in exactly one separator, so "C:\Out" and
            ' "C:\Out\" behave the same. The trailing separator also keeps a sibling such as
            ' "C:\OutX" from passing the prefix check below.
            Dim LsBaseDirectory As String = System.IO.Path.GetFullPath(asLocationWhereFileWillBeExtract).TrimEnd( _
                System.IO.Path.DirectorySeparatorChar, _
                System.IO.Path.AltDirectorySeparatorChar) & System.IO.Path.DirectorySeparatorChar

            System.IO.Directory.CreateDirectory(LsBaseDirectory)

            ExtractFilejk = False

            Using LoStream As New System.IO.FileStream(asFileToExtract, System.IO.FileMode.Open, System.IO.FileAccess.Read, System.IO.FileShare.Read)
                Using LoArchive As New System.IO.Compression.ZipArchive(LoStream, System.IO.Compression.ZipArchiveMode.Read, False)
                    For Each LoEntry As System.IO.Compression.ZipArchiveEntry In LoArchive.Entries
                        Dim LsDestinationPath As String = System.IO.Path.GetFullPath(System.IO.Path.Combine(LsBaseDirectory, LoEntry.FullName))

                        ' An entry name such as "..\x.txt" resolves outside the base folder. Such
                        ' an entry aborts the whole extraction instead of being written.
                        If Not LsDestinationPath.StartsWith(LsBaseDirectory, System.StringComparison.OrdinalIgnoreCase) Then
                            Throw New System.IO.InvalidDataException("Invalid file path inside restore ZIP.")
                        End If

                        ' Entries with an empty Name are folder entries, such as "sub/". Only the
                        ' folder is created for them.
                        If String.IsNullOrEmpty(LoEntry.Name) Then
                            System.IO.Directory.CreateDirectory(LsDestinationPath)
                            Continue For
                        End If

                        Dim LsDestinationFolder As String = System.IO.Path.GetDirectoryName(LsDestinationPath)
                        If LsDestinationFolder <> "" Then
                            System.IO.Directory.CreateDirectory(LsDestinationFolder)
                        End If

                        Using LoEntryStream As System.IO.Stream = LoEntry.Open(), _
                              LoDestinationStream As New System.IO.FileStream(LsDestinationPath, System.IO.FileMode.Create, System.IO.FileAccess.Write, System.IO.FileShare.None)
                            LoEntryStream.CopyTo(LoDestinationStream)
                        End Using

                        ' The written file must match the entry's uncompressed Length. A mismatch
                        ' is treated like any other failure and ends the extraction.
                        If Not System.IO.File.Exists(LsDestinationPath) OrElse New System.IO.FileInfo(LsDestinationPath).Length <> LoEntry.Length Then
                            Throw New System.IO.InvalidDataException("Extracted restore file size is invalid.")
                        End If

                        ExtractFilejk = True
                    Next
                End Using
            End Using
        Catch ex As Exception
            ExtractFilejk = False
        End Try

    End Function

    ''' <summary>
    ''' Any file that is missing, empty, won't open with the given password, or lacks a queryable
    ''' [company] table gives False. Every exception is swallowed into that result. The count itself
    ''' is discarded, because only the ability to run the query matters.
    ''' </summary>
    Friend Shared Function RestoreDatabaseLooksValid(ByVal databaseFile As String, ByVal databasePassword As String) As Boolean
        If Not System.IO.File.Exists(databaseFile) OrElse New System.IO.FileInfo(databaseFile).Length <= 0 Then
            Return False
        End If

        Try
            Dim LoBuilder As New OleDbConnectionStringBuilder()
            LoBuilder.Provider = "Microsoft.ACE.OLEDB.12.0"
            LoBuilder.DataSource = databaseFile
            LoBuilder("Persist Security Info") = False
            LoBuilder("Jet OLEDB:Database Password") = databasePassword

            Using LoConnection As New OleDbConnection(LoBuilder.ConnectionString)
                LoConnection.Open()
                Using LoCommand As OleDbCommand = LoConnection.CreateCommand()
                    LoCommand.CommandText = "SELECT COUNT(*) FROM [company]"
                    LoCommand.ExecuteScalar()
                End Using
            End Using

            Return True
        Catch
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Returns the 1-based index of the first row whose first cell is True. For example, three rows
    ''' with only the second ticked gives 2. An empty grid gives 0, and a grid with no ticked row
    ''' gives -1. On Error Resume Next keeps runtime errors from leaving the method.
    ''' </summary>
    Public Function RestoreForSingleCloudjk(ByRef target As DataGridView) As Integer

        Dim i As Integer
        Dim liSource As Integer
        On Error Resume Next
        liSource = -1
        If target.Rows.Count = 0 Then
            Return 0
        Else
            For i = 0 To target.Rows.Count - 1
                If target.Rows(i).Cells(0).Value = True Then
                    liSource = i + 1
                    RestoreForSingleCloudjk = liSource
                    Return RestoreForSingleCloudjk
                End If

            Next

        End If
        RestoreForSingleCloudjk = liSource
        Return RestoreForSingleCloudjk
    End Function
    ''' <summary>
    ''' targetFile is the source to restore from, and destinationFile is the database that gets
    ''' replaced. On success the source file is deleted. On failure the method returns False after
    ''' showing the error, except for early refusals, which return False silently.
    ''' </summary>
    Public Function RestoreFilejk(ByVal targetFile As String, _
                                  ByVal destinationFile As String) As Boolean
        Dim LsSafetyBackupFile As String = ""
        Dim LsTemporaryRestoreFile As String = ""
        Dim LbDestinationExisted As Boolean
        Dim LbSafetyBackupCreated As Boolean

        ' The maintenance check runs before any file is touched. A refusal leaves everything
        ' unchanged.
        If Not JK_CanRunServerDatabaseMaintenance("Cloud Database Restore", True) Then
            Return False
        End If

        LbDestinationExisted = File.Exists(destinationFile)

        ' The source is validated first, so an unreadable or wrong-password file is rejected
        ' before any backup or copy is made.
        If Not RestoreDatabaseLooksValid(targetFile, pms.D_pwd) Then
            Return False
        End If

        ' The safety backup sits next to the destination and is named with its base name, an
        ' underscore, a yyyyMMddHHmmss stamp and ".bak".
        LsSafetyBackupFile = Path.Combine(Path.GetDirectoryName(destinationFile), _
                                          Path.GetFileNameWithoutExtension(destinationFile) & "_" & Format(Now, "yyyyMMddHHmmss") & ".bak")
        LsTemporaryRestoreFile = destinationFile & ".restoretmp"

        Try

            ' The flag is set only after the backup itself passes validation, so the rollback
            ' never copies back an unverified backup.
            If LbDestinationExisted Then
                File.Copy(destinationFile, LsSafetyBackupFile, True)
                If Not RestoreDatabaseLooksValid(LsSafetyBackupFile, pms.D_pwd) Then
                    Throw New InvalidDataException("Current database backup validation failed.")
                End If
                LbSafetyBackupCreated = True
            End If

            If File.Exists(LsTemporaryRestoreFile) Then
                File.Delete(LsTemporaryRestoreFile)
            End If

            ' Copying to a side file first means a copy that fails partway does not touch the live
            ' database. Only a copy that passes validation is copied over destinationFile.
            File.Copy(targetFile, LsTemporaryRestoreFile, True)
            If Not RestoreDatabaseLooksValid(LsTemporaryRestoreFile, pms.D_pwd) Then
                Throw New InvalidDataException("Temporary restored database validation failed.")
            End If

            File.Copy(LsTemporaryRestoreFile, destinationFile, True)
            If Not RestoreDatabaseLooksValid(destinationFile, pms.D_pwd) Then
                Throw New InvalidDataException("Final restored database validation failed.")
            End If

            If File.Exists(LsTemporaryRestoreFile) Then
                File.Delete(LsTemporaryRestoreFile)
            End If
            If File.Exists(targetFile) Then
                File.Delete(targetFile)
            End If

            Application.DoEvents()

            Return True
        Catch ex As Exception
            ' Rollback restores the verified backup when one exists. Otherwise it deletes a
            ' destination that did not exist before the restore, so no half-restored file is left
            ' behind. A rollback failure gets its own critical message.
            Try
                If LbSafetyBackupCreated AndAlso File.Exists(LsSafetyBackupFile) Then
                    File.Copy(LsSafetyBackupFile, destinationFile, True)
                ElseIf Not LbDestinationExisted AndAlso File.Exists(destinationFile) Then
                    File.Delete(destinationFile)
                End If
            Catch rollbackEx As Exception
                MsgBox("Restore failed and automatic rollback also failed: " & rollbackEx.Message, MsgBoxStyle.Critical, "PMS Cloud")
            End Try

            ' Leftover temporary files are removed on a best-effort basis. Errors here are ignored
            ' so that they don't hide the original error.
            Try
                If File.Exists(LsTemporaryRestoreFile) Then
                    File.Delete(LsTemporaryRestoreFile)
                End If
            Catch
            End Try

            Cursor.Current = Cursors.Default
            MsgBox(ex.Message, MsgBoxStyle.Information, "PMS Cloud")
            Return False
        End Try

    End Function

End Class
Public Class MyAppSettingClassjk

    ''' <summary>
    ''' Writes Dvalue to the named setting and saves it. If the assignment throws, for example
    ''' because the name is not defined, it creates an application-scoped string setting instead.
    ''' That new setting uses LocalFileSettingsProvider and has Dvalue as its default. Every error
    ''' is swallowed, so the caller gets no sign of failure.
    ''' </summary>
    Public Sub AddSettingPropertyjk(ByVal Pname As String, _
                                    ByVal Dvalue As String)

        Try
            Try

                My.Settings(Pname) = Dvalue
                My.Settings.Save()
            Catch ex As Exception
                Try
                    ' Create an Application SettingsAttributeDictionary. 
                    Dim attributes As New SettingsAttributeDictionary()
                    ' Add an Application ScopedSettingAttribute to the dictionary. 
                    Dim scopedSetting As New ApplicationScopedSettingAttribute()
                    Dim localfileProvider As String = "LocalFileSettingsProvider"
                    attributes.Add(scopedSetting.TypeId, scopedSetting)
                    ' Create a new "setting" in the Settings class. 
                    Dim property1 As New SettingsProperty( _
                        New SettingsProperty( _
                            Pname, GetType(String), My.Settings.Providers(localfileProvider), False, Dvalue, SettingsSerializeAs.[String], attributes, False, False))
                    ' Add the new setting property to the collection. 
                    My.Settings.Properties.Add(property1)
                    ' Save the new setting. 
                    My.Settings.Save()
                Catch ex1 As Exception

                End Try
            End Try


        Catch ex As Exception

        End Try

    End Sub
    ''' <summary>
    ''' Returns the setting's value as a string. An unknown name, a value of Nothing, or any
    ''' exception while reading gives String.Empty.
    ''' </summary>
    Public Function GetSettingPropertyValuejk(ByVal Pname As String) As String

        Try
            If Not IsNothing(My.Settings(Pname)) Then
                GetSettingPropertyValuejk = My.Settings(Pname).ToString
                Return GetSettingPropertyValuejk
            End If

        Catch ex As Exception

        End Try
        GetSettingPropertyValuejk = String.Empty


    End Function
End Class
