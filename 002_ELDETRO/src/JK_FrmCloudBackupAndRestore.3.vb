' Backs up company Access databases to a cloud store from a grid-based form. asLoadData fills the
' grid from the master table with one row per database file that exists, provided a license number
' is entered, showing size, last-sale date and time and license. Checkbox clicks and the
' select-all box keep the estimated upload size label current through asUploadingSize.
' btnAccept_Click compares that estimate with free cloud space, then for each ticked row builds a
' validated zip, sends it in chunks, records it in the remote cloud info table and deletes the
' local zip. asLoadCredentials refreshes the space labels that the check reads.
Imports System.IO
Imports System.IO.Compression
Imports System.ComponentModel

Partial Public Class JK_FrmCloudBackupAndRestore
    Inherits Form

    ''' <summary>
    ''' Deletes a file only when its full path lies inside AutoBackupDownloadPath; blank paths and
    ''' any failure are ignored.
    ''' </summary>
    Private Sub DeleteRestoreTemporaryFile(ByVal filePath As String)
        If String.IsNullOrWhiteSpace(filePath) Then
            Return
        End If

        Try
            ' The root is normalised to end in exactly one separator so the prefix test matches
            ' whole folders: root "C:\App\Down" becomes "C:\App\Down\", so
            ' "C:\App\DownOld\x.accdb" does not match.
            Dim rootPath As String = System.IO.Path.GetFullPath(AutoBackupDownloadPath).TrimEnd(
                System.IO.Path.DirectorySeparatorChar,
                System.IO.Path.AltDirectorySeparatorChar) & System.IO.Path.DirectorySeparatorChar
            ' GetFullPath resolves ".." segments before the prefix test, so a relative path cannot
            ' step outside the root and still pass.
            Dim targetPath As String = System.IO.Path.GetFullPath(filePath)
            If targetPath.StartsWith(rootPath, StringComparison.OrdinalIgnoreCase) AndAlso File.Exists(targetPath) Then
                File.Delete(targetPath)
            End If
        Catch
            ' Temporary cleanup must never log or block network restore.
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the grid. Columns: 0 tick, 1 company name, 2 size, 3 last date, 4 status icon, 5
    ''' status text, 6 license, 7 file name, 8 last time. btnAccept_Click, asUploadingSize and the
    ''' cloud record all read these same indexes.
    ''' </summary>
    Private Sub asLoadData()
        Dim SQL As String = String.Empty
        Dim asPreviousDate As String = String.Empty
        Dim asPreviousTime As String = String.Empty
        Dim asCompanyName As String = String.Empty
        Dim aCname As String = String.Empty
        Dim aDs As New DataTable
        Dim aAdp As New OleDb.OleDbDataAdapter
        Dim aCn As New OleDb.OleDbConnection

        asOpenDB(aCn)


        ' The first character of datafile is dropped to form the file base name "fl"; rows come in
        ' company number order, which is the grid order.
        SQL = "Select mid(datafile,2,len(datafile)) as fl, [name] from master order by companyno"
        aAdp = New OleDb.OleDbDataAdapter(SQL, aCn)
        aAdp.Fill(aDs)
        aAdp.Dispose()
        dg.Rows.Clear()


        Dim asNotFoundFiles As String = String.Empty
        Dim rc As Integer = 0

        For a = 0 To aDs.Rows.Count - 1
            Dim asFileName As String = String.Empty
            asFileName = IO.Path.Combine(WArea, aDs.Rows(a)("fl").ToString & ".accdb")

            If System.IO.File.Exists(asFileName) = False Then

                ' Missing files are gathered into a line-separated list and get no grid row.
                If asNotFoundFiles = "" Then
                    asNotFoundFiles = aDs.Rows(a)("fl") & ".accdb"
                Else
                    asNotFoundFiles = asNotFoundFiles & vbCrLf & aDs.Rows(a)("fl") & ".accdb"
                End If
            Else
                Dim aCnCheck As String = String.Empty
                aCnCheck = TxtLicenseNo.Text
                ' With an empty license box no rows are added at all, so the grid stays empty even
                ' when the files exist.
                If aCnCheck <> "" Then
                    Try
                        ' Reset per company so values from the previous database never carry over
                        ' when this one's queries fail or return nulls.
                        aCname = String.Empty
                        asPreviousDate = String.Empty
                        asPreviousTime = String.Empty
                        ' Each company file is opened with the shared password pms.D_pwd; any
                        ' failure in this block is swallowed and the row falls back to the master
                        ' table name and file timestamps.
                        Dim strprovider As String = "Provider=Microsoft.ACE.OLEDB.12.0;Data Source=" & IO.Path.Combine(WArea, aDs.Rows(a)("fl").ToString & ".accdb") & ";Persist Security Info=False;Jet OLEDB:Database Password=" & pms.D_pwd
                        Dim asCn As New OleDb.OleDbConnection
                        ' last() returns the value from the final row the query reads, giving the
                        ' latest sale date and time used for columns 3 and 8.
                        Dim aCmd As New OleDb.OleDbCommand("select last(invdate) as Ldate, last(invtime) as Ltime from sale", asCn)
                        asCn.ConnectionString = strprovider
                        asCn.Open()
                        Dim aRd As OleDb.OleDbDataReader = aCmd.ExecuteReader
                        If aRd.HasRows = True Then
                            aRd.Read()
                            If IsDBNull(aRd("Ldate")) = False Then
                                asPreviousDate = aRd("Ldate").ToString
                            End If
                            If IsDBNull(aRd("Ltime")) = False Then
                                asPreviousTime = aRd("Ltime").ToString
                            End If

                        End If
                        aRd.Close()
                        aCmd.Dispose()
                        ' The company query has its own Try so a missing company table still keeps
                        ' the sale date and time already read.
                        Try
                            aCmd = New OleDb.OleDbCommand("select [name], yearfrom, yearto from company", asCn)
                            aRd = aCmd.ExecuteReader
                            If aRd.HasRows = True Then
                                aRd.Read()
                                If IsDBNull(aRd("name")) = False Then
                                    aCname = aRd("name").ToString
                                End If
                                Dim yearfrom, yearto As String
                                yearfrom = ""
                                yearto = ""

                                If IsDBNull(aRd("yearfrom")) = False Then yearfrom = Format(aRd("yearfrom"), "yyyy")
                                If IsDBNull(aRd("yearto")) = False Then yearto = Format(aRd("yearto"), "yyyy")
                                ' The year range is appended only when both years are present,
                                ' e.g. name "Shop" with years 2023 and 2024 becomes "Shop
                                ' (2023-2024)".
                                If yearfrom <> "" And yearto <> "" Then
                                    aCname = aCname & " (" & yearfrom & "-" & yearto & ")"
                                End If
                            End If
                            aRd.Close()
                            aCmd.Dispose()
                        Catch ex As Exception

                        End Try
                        asCn.Close()
                        asCn.Dispose()
                    Catch ex As Exception

                    End Try

                    rc = dg.Rows.Add()
                    ' The license is stored per row and later passed to the upload as the account
                    ' to send chunks under.
                    dg.Rows(rc).Cells(6).Value = aCnCheck

                    If aCname = String.Empty Then
                        dg.Rows(rc).Cells(1).Value = aDs.Rows(a)("name").ToString
                    Else
                        dg.Rows(rc).Cells(1).Value = aCname
                    End If
                    dg.Rows(rc).Cells(7).Value = aDs.Rows(a)("fl") & ".accdb"
                    dg.Rows(rc).Cells(4).Value = My.Resources.temp1

                    Dim asFileName1 As String = String.Empty
                    asFileName1 = IO.Path.Combine(WArea, aDs.Rows(a)("fl").ToString & ".accdb")
                    Dim aFI As New IO.FileInfo(asFileName1)
                    ' Bytes become megabytes with CInt rounding, e.g. 1,572,864 bytes is 1.5 MB
                    ' and shows as "2 MB"; files under about half a megabyte show "0 MB".
                    Dim asSZ As Integer = CInt((aFI.Length / 1024) / 1024)
                    dg.Rows(rc).Cells(2).Value = asSZ.ToString & " MB"
                    ' Without a sale date, the file's last write time stands in for both date and
                    ' time columns.
                    If asPreviousDate = String.Empty Then
                        dg.Rows(rc).Cells(3).Value = Format(aFI.LastWriteTime, "dd/MM/yyyy")
                    Else
                        dg.Rows(rc).Cells(3).Value = Format(CDate(asPreviousDate), "dd/MM/yyyy")
                    End If
                    If asPreviousTime = String.Empty Then
                        dg.Rows(rc).Cells(8).Value = Format(aFI.LastWriteTime, "hh:mm:ss tt")
                    Else
                        dg.Rows(rc).Cells(8).Value = Format(CDate(asPreviousTime), "hh:mm:ss tt")
                    End If
                End If
                Application.DoEvents()
            End If

        Next


        If asNotFoundFiles.Trim <> "" Then
        End If

        ' The total shown is the grid row count, i.e. only files that exist and were listed.
        PmsDataUpLoaded = True
        lblTotalFiles.Text = dg.RowCount.ToString
        asCloseDB(aCn)
        SQL = Nothing
        aDs = Nothing
        aAdp = Nothing
        aCn = Nothing
        asNotFoundFiles = Nothing
    End Sub
    ''' <summary>
    ''' On Error Resume Next lets each status label update independently; a failing line is skipped
    ''' and the rest still run.
    ''' </summary>
    Private Sub StatusLoadjk()
        On Error Resume Next

        tspDatabase.Text = "Database: " & fileName & ".accdb"
        tssUser.Text = "User: " & LoginOperator
        tssRegNo.Text = "License: " & TxtLicenseNo.Text

        pmsMDIInterNetConnection(tspInterNet)
        Application.DoEvents()
    End Sub
    ''' <summary>
    ''' Writes the whole file as a single GZip stream (not a zip archive); closing the GZip stream
    ''' also closes the underlying FileStream. Any exception yields False.
    ''' </summary>
    Private Function asZipFile(ByVal asFileName As String, ByVal asZipFileName As String) As Boolean
        Try
            Dim stream As FileStream = New FileStream(asZipFileName, FileMode.Create, FileAccess.Write)

            Dim compressedStream As GZipStream = New GZipStream(stream, CompressionMode.Compress)

            Dim bytes As Byte() = File.ReadAllBytes(asFileName)
            compressedStream.Write(bytes, 0, bytes.Length)
            compressedStream.Flush()
            compressedStream.Close()
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Returns True only when a zip holding exactly one entry, named after the source file,
    ''' extracts back to a database of the snapshot's size that passes the validity check. On False
    ''' the zip is removed; on True it is kept for upload.
    ''' </summary>
    Private Function CreateValidatedCloudBackupZip(ByVal sourceDatabasePath As String, ByVal zipFilePath As String, ByVal databasePassword As String) As Boolean
        ' Work files sit next to the zip, e.g. zip "Shop_123.zip" gives "Shop_123.snapshot.accdb"
        ' and "Shop_123.validation.accdb".
        Dim backupSnapshotPath As String = Path.Combine(Path.GetDirectoryName(zipFilePath), Path.GetFileNameWithoutExtension(zipFilePath) & ".snapshot.accdb")
        Dim verificationPath As String = Path.Combine(Path.GetDirectoryName(zipFilePath), Path.GetFileNameWithoutExtension(zipFilePath) & ".validation.accdb")
        Dim uploadCompleted As Boolean = False

        Try
            If Not File.Exists(sourceDatabasePath) Then
                Return False
            End If

            If File.Exists(backupSnapshotPath) Then File.Delete(backupSnapshotPath)
            If File.Exists(verificationPath) Then File.Delete(verificationPath)
            If File.Exists(zipFilePath) Then File.Delete(zipFilePath)
            ' Archiving a copy rather than the live file means the bytes checked, compressed and
            ' compared are the same even if the source changes meanwhile.
            File.Copy(sourceDatabasePath, backupSnapshotPath, True)

            ' The snapshot is checked before compression so an unusable database is never
            ' archived.
            If Not clsPMSCloud.RestoreDatabaseLooksValid(backupSnapshotPath, databasePassword) Then
                Return False
            End If

            Using backupZipStream As FileStream = New FileStream(zipFilePath, FileMode.Create, FileAccess.ReadWrite, FileShare.None)
                ' Disposing the archive before reopening the file is required: the central
                ' directory is written only on dispose, so the read pass below would otherwise see
                ' an incomplete zip.
                Using backupArchive As ZipArchive = New ZipArchive(backupZipStream, ZipArchiveMode.Create, False)
                    Dim databaseEntry As ZipArchiveEntry = backupArchive.CreateEntry(Path.GetFileName(sourceDatabasePath))

                    Using databaseStream As FileStream = New FileStream(backupSnapshotPath, FileMode.Open, FileAccess.Read, FileShare.Read)
                        Using entryStream As Stream = databaseEntry.Open()
                            databaseStream.CopyTo(entryStream)
                        End Using
                    End Using
                End Using
            End Using

            ' Extract the written archive and validate the complete uncompressed file before upload.
            Using backupZipStream As FileStream = New FileStream(zipFilePath, FileMode.Open, FileAccess.Read, FileShare.Read)
                Using validationArchive As ZipArchive = New ZipArchive(backupZipStream, ZipArchiveMode.Read, False)
                    Dim databaseEntry As ZipArchiveEntry = Nothing
                    Dim entryCount As Integer = 0

                    For Each entry As ZipArchiveEntry In validationArchive.Entries
                        ' Entries with an empty Name are folder entries and are not counted.
                        If String.IsNullOrEmpty(entry.Name) Then Continue For
                        entryCount += 1
                        If String.Equals(entry.Name, Path.GetFileName(sourceDatabasePath), StringComparison.OrdinalIgnoreCase) Then
                            databaseEntry = entry
                        End If
                    Next

                    ' Exactly one file entry, matching the database name case-insensitively, is
                    ' accepted; extra or renamed entries fail the check.
                    If entryCount <> 1 OrElse databaseEntry Is Nothing Then
                        Return False
                    End If

                    Dim backupLength As Long = New FileInfo(backupSnapshotPath).Length
                    ' ZipArchiveEntry.Length is the uncompressed size, so this compares the stored
                    ' database with the snapshot before extracting.
                    If databaseEntry.Length <> backupLength Then
                        Return False
                    End If

                    Using entryStream As Stream = databaseEntry.Open()
                        Using outputStream As FileStream = New FileStream(verificationPath, FileMode.Create, FileAccess.Write, FileShare.None)
                            entryStream.CopyTo(outputStream)
                        End Using
                    End Using
                End Using
            End Using

            If Not File.Exists(verificationPath) OrElse New FileInfo(verificationPath).Length <> New FileInfo(backupSnapshotPath).Length Then
                Return False
            End If

            ' The extracted copy goes through the same validity check as the snapshot; this result
            ' alone decides whether the zip survives the Finally block.
            uploadCompleted = clsPMSCloud.RestoreDatabaseLooksValid(verificationPath, databasePassword)
            Return uploadCompleted
        Catch
            Return False
        Finally
            ' Each cleanup delete has its own Try so a locked work file does not stop the others
            ' from being removed.
            Try
                If File.Exists(backupSnapshotPath) Then File.Delete(backupSnapshotPath)
            Catch
            End Try
            Try
                If File.Exists(verificationPath) Then File.Delete(verificationPath)
            Catch
            End Try
            ' The zip is deleted on every path except a passed validation, including early returns
            ' and exceptions.
            If Not uploadCompleted Then
                Try
                    If File.Exists(zipFilePath) Then File.Delete(zipFilePath)
                Catch
                End Try
            End If
        End Try
    End Function
    ''' <summary>
    ''' Clicking the tick column flips its value directly, then the upload size estimate is
    ''' recomputed.
    ''' </summary>
    Private Sub dg_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles dg.CellClick
        If e.ColumnIndex = 0 Then
            If dg.CurrentRow.Cells(0).Value = True Then
                dg.CurrentRow.Cells(0).Value = False
            Else

                dg.CurrentRow.Cells(0).Value = True
            End If
            asUploadingSize()
        End If
    End Sub

    ''' <summary>
    ''' With this handler in place the grid's default data error dialog is not shown.
    ''' </summary>
    Private Sub dg_DataError(sender As Object, e As DataGridViewDataErrorEventArgs) Handles dg.DataError
        e.Cancel = True
    End Sub
    ''' <summary>
    ''' Closes the result panel and re-enables the grid, which btnAccept_Click disables while the
    ''' panel is shown.
    ''' </summary>
    Private Sub PictureBox1_Click(sender As Object, e As EventArgs) Handles PictureBox1.Click
        dg.Enabled = True
        pnlAlert.Visible = False
    End Sub
    ''' <summary>
    ''' Uploads every ticked row in grid order, updating the row's icon and status text as it goes,
    ''' then shows a summary panel.
    ''' </summary>
    Private Sub btnAccept_Click(sender As Object, e As EventArgs) Handles btnAccept.Click
        ' The space check is skipped when no allotment is known (0), e.g. when asLoadCredentials
        ' got an empty answer. Example: free 100 and estimate 120 stops here with the message.
        If (Val(lblSpaceAlloted.Text) > 0) Then
            If Val(lblSpaceFree.Text) < Val(lblUploadingSize.Text) Then
                Dim alertMessage As String = String.Empty
                alertMessage = "Sorry! You have no SUFFICIENT CLOUD SPACE Remainging to upload files." & vbCrLf & "Available Space: " & Val(lblSpaceFree.Text).ToString & " MB" & vbCrLf & "Required  Space: " & Val(lblUploadingSize.Text).ToString & " MB" & vbCrLf & vbCrLf & "Solutions: " & vbCrLf & "1. Try to upload less database." & vbCrLf & "2. Delete some files from CLOUD Drive. " & vbCrLf & "3. Contact to PMS Central Support Centre."
                MsgBox(alertMessage, MsgBoxStyle.OkOnly, "Cloud Drive Space")
                Return
            End If
        End If
        Dim asSuccess As Boolean

        ' Tabs, search and this button stay disabled for the whole run; DoEvents calls below keep
        ' the form painting, and these flags stop re-entry.
        TabControl1.Enabled = False
        btnSearch.Enabled = False
        asSuccess = False
        pnlAlert.Visible = False
        btnAccept.Enabled = False
        btnAccept.ForeColor = Color.White
        Dim asUploaded As Integer = 0
        Dim asFailed As Integer = 0
        Dim asTotalIgnored As Integer = 0
        Dim asTotalUploaded As Integer = 0
        ' First pass queues ticked rows and counts them; asTotalUploaded is the denominator of the
        ' uploaded and failed counters.
        For a = 0 To dg.RowCount - 1
            dg.Rows(a).Selected = False
            If dg.Rows(a).Cells(0).Value = True Then
                dg.Rows(a).Cells(4).Value = My.Resources.temp1
                dg.Rows(a).Cells(5).Value = "In Que..."
                asTotalUploaded = asTotalUploaded + 1
            Else
                asTotalIgnored = asTotalIgnored + 1
            End If
        Next
        lblTotalFiles.Text = dg.RowCount.ToString
        lblTotalIgnored.Text = asTotalIgnored.ToString
        Application.DoEvents()

        For Z As Integer = 0 To dg.RowCount - 1
            If (Z = 0) Then
            Else
                dg.Rows(Z - 1).Selected = False
            End If
            ' Scrolling to and selecting the current row keeps the active upload visible.
            dg.FirstDisplayedScrollingRowIndex = Z
            dg.Rows(Z).Selected = True

            If dg.Rows(Z).Cells(0).Value = True Then
                Dim asFileName As String = ""
                asFileName = IO.Path.Combine(WArea, dg.Rows(Z).Cells(7).Value.ToString)
                Dim asZipFileName As String = String.Empty
                dg.Rows(Z).Cells(4).Value = My.Resources.up
                Application.DoEvents()
                dg.Rows(Z).Cells(5).Value = "Wait..."
                Application.DoEvents()
                Dim asSoureceFilenameFromAS As String = String.Empty
                ' The upload name is the file name without ".accdb" plus "_", a 12-digit
                ' day-month-year-hour-minute-second stamp and ".zip", e.g. "Shop.accdb" becomes
                ' "Shop_" + stamp + ".zip"; the hour is 12-hour.
                asSoureceFilenameFromAS = Replace(dg.Rows(Z).Cells(7).Value, ".accdb", "", , , CompareMethod.Binary) + "_" + Format(Now, "ddMMyyhhmmss") + ".zip"

                asZipFileName = asSoureceFilenameFromAS
                If IO.File.Exists(asFileName) = False Then
                    dg.Rows(Z).Cells(4).Value = My.Resources.delete
                    dg.Rows(Z).Cells(5).Value = "File not found."
                Else
                    If IO.Directory.Exists(Application.StartupPath & "\AutoBackup") = False Then
                        IO.Directory.CreateDirectory(Application.StartupPath & "\AutoBackup")
                    End If
                    If IO.Directory.Exists(Application.StartupPath & "\AutoBackup\Upload") = False Then
                        IO.Directory.CreateDirectory(Application.StartupPath & "\AutoBackup\Upload")
                    End If
                    dg.Rows(Z).Cells(5).Value = "Prepairing..."
                    Application.DoEvents()
                    Dim asUploadZipFilePath As String = Application.StartupPath & "\AutoBackup\Upload\" & asZipFileName
                    Dim asUploadFilePath As String = String.Empty
                    asUploadFilePath = Application.StartupPath & "\AutoBackup\Upload"
                    ' A failed build counts as failed and skips upload; the build has already
                    ' removed its own zip.
                    If Not CreateValidatedCloudBackupZip(asFileName, asUploadZipFilePath, pms.D_pwd) Then
                        dg.Rows(Z).Cells(4).Value = My.Resources.delete
                        dg.Rows(Z).Cells(5).Value = "Backup creation failed."
                        asFailed += 1
                        lblTotalFailed.Text = asFailed.ToString + "/" + asTotalUploaded.ToString
                        Application.DoEvents()
                        Continue For
                    End If
                    dg.Rows(Z).Cells(5).Value = "Uploading..."
                    Dim asLastUploadingFileName As String = ""
                    asLastUploadingFileName = Replace(dg.Rows(Z).Cells(7).Value, ".accdb", ".zip", , , CompareMethod.Binary)
                    dg.Rows(Z).Cells(4).Value = My.Resources.up
                    Dim result As String = String.Empty
                    dg.Rows(Z).Cells(4).Value = My.Resources.up
                    ' Progress is written into column 5 of this row, and the chunks go under the
                    ' row's license from column 6.
                    result = asUploadFileOnWebServer(asUploadZipFilePath, asZipFileName, Z, 5, dg.Rows(Z).Cells(6).Value)

                    Application.DoEvents()
                    ' Only the exact string "OK" counts as success; the upload returns "FAILED"
                    ' otherwise.
                    If result = "OK" Then
                        Dim aDtb As New DataTable
                        Dim apms As New com.telsavia.pmsWebService
                        ' The remote cloud info table is fetched, extended with one row and
                        ' written back whole under the license number.
                        aDtb = apms.JK_ReadCloudInfoData(TxtLicenseNo.Text.Trim)
                        ' The row is added before its fields are set; the values still land in the
                        ' table because the row object is the one added.
                        Dim drownew As DataRow = aDtb.NewRow
                        aDtb.Rows.Add(drownew)

                        drownew(0) = dg.Rows(Z).Cells(1).Value.ToString
                        drownew(1) = dg.Rows(Z).Cells(2).Value.ToString
                        drownew(2) = dg.Rows(Z).Cells(3).Value.ToString
                        drownew(3) = dg.Rows(Z).Cells(8).Value.ToString
                        drownew(4) = dg.Rows(Z).Cells(7).Value
                        drownew(5) = dg.Rows(Z).Cells(6).Value 'activation
                        ' Field 6 holds the stamped zip name, the name the chunks were uploaded
                        ' under.
                        drownew(6) = asZipFileName

                        apms.JK_WriteCloudInfoData(TxtLicenseNo.Text.Trim, aDtb)

                        asSuccess = True
                        dg.Rows(Z).Cells(4).Value = My.Resources.completeclear
                        dg.Rows(Z).Cells(5).Value = "Uploaded"
                        asUploaded += 1

                        lblTotalUploaded.Text = asUploaded.ToString + "/" + asTotalUploaded.ToString
                        Application.DoEvents()
                    Else
                        dg.Rows(Z).Cells(4).Value = My.Resources.delete
                        dg.Rows(Z).Cells(5).Value = "Failed"
                        asFailed += 1
                        lblTotalFailed.Text = asFailed.ToString + "/" + asTotalUploaded.ToString
                        Application.DoEvents()
                    End If
                    Application.DoEvents()
                    ' The local zip is removed after both success and failure.
                    If IO.File.Exists(asUploadZipFilePath) = True Then
                        KFullBackup.DeleteFileWithRecycleBinFallback(asUploadZipFilePath)
                    End If
                End If

            End If
        Next

        Label6.Text = lblTotalFiles.Text
        Label8.Text = asTotalIgnored.ToString
        Label7.Text = asUploaded.ToString
        Label9.Text = asFailed.ToString
        pnlAlert.Visible = True
        dg.Enabled = False
        btnAccept.Enabled = True
        ' Space figures are reloaded only when at least one upload succeeded.
        If asSuccess = True Then
            Call asLoadCredentials()
        End If
        TabControl1.Enabled = True
        btnSearch.Enabled = True
    End Sub

    ''' <summary>
    ''' Sends the file to the web service in 256 KB chunks, each tagged with its byte offset, and
    ''' returns "OK" or "FAILED"; progress text goes to cell (rNo, cNo).
    ''' </summary>
    Public Function asUploadFileOnWebServer(ByVal asFileName As String, ByVal asFName As String, ByVal rNo As Integer, ByVal cNo As Integer, Optional ByVal rlicno As String = "") As String
        Dim asFlag1 As String
        Dim asLStr As String = String.Empty
        asLStr = asFileName
        Dim fileLength As Integer
        Dim lastPoint As Integer = 0
        Dim chuckSize As Integer = 262144 '1024 * 256
        Dim chuck As Byte() = New Byte(chuckSize - 1) {}
        fileLength = CInt(New IO.FileInfo(asLStr).Length)
        Dim asFS As IO.FileStream = New IO.FileStream(asLStr, IO.FileMode.Open, IO.FileAccess.Read)
        Dim Kpms As New com.telsavia.pmsWebService
        ' Chunk count is fractional, e.g. 1,048,576 bytes / 262,144 = 4, so each sent chunk adds
        ' 25% to the displayed progress.
        Dim asTotalChunks As Double = (fileLength / chuck.Length)
        Dim asUploadedChunks As Integer = 0
        Dim asOneFilefailCounter As Integer = 0
        Try
            asFS.Position = lastPoint
            Dim bytesRead As Integer = 0
            While lastPoint <> fileLength
                Application.DoEvents()
                bytesRead = asFS.Read(chuck, 0, chuckSize)
                ' The final short read is copied into an exact-size array so only real file bytes
                ' are sent, e.g. a 300,000-byte file sends 262,144 then 37,856 bytes.
                If bytesRead <> chuck.Length Then
                    chuckSize = bytesRead
                    Dim Copyb As Byte() = New Byte(bytesRead - 1) {}
                    Array.Copy(chuck, Copyb, bytesRead)
                    chuck = Copyb
                    Copyb = Nothing
                End If
NextChunk:
                Dim asNewFile As String = String.Empty
                Dim asReturnFileName As String = String.Empty
                ' Without a license argument the label lblRegNo supplies the account.
                If rlicno = "" Then
                    asNewFile = Kpms.asUploadPartialFileOnPMSCLOUD(asFName, chuck, lastPoint, lblRegNo.Text)
                Else
                    asNewFile = Kpms.asUploadPartialFileOnPMSCLOUD(asFName, chuck, lastPoint, rlicno)
                End If
                asUploadedChunks = asUploadedChunks + 1
                asReturnFileName = String.Empty
                asReturnFileName = Math.Round(asUploadedChunks * 100 / asTotalChunks).ToString
                dg.Rows(rNo).Cells(cNo).Value = asReturnFileName & "% Uploading..."

                ' A "FAIL" reply resends the same chunk at the same offset. After 501 retries the
                ' stream is closed and the loop left; the Position assignment after the loop then
                ' raises on the closed stream, so the Catch returns "FAILED".
                If asNewFile = "FAIL" Then
                    If asOneFilefailCounter > 500 Then ' too many try and unable to upload the file
                        asOneFilefailCounter = 0
                        asFS.Close()
                        Exit While
                    End If
                    asOneFilefailCounter = asOneFilefailCounter + 1
                    GoTo NextChunk
                End If

                ' The offset advances only after a non-FAIL reply, so each chunk's offset equals
                ' the bytes accepted before it.
                lastPoint = lastPoint + bytesRead
            End While
            asFS.Position = lastPoint
            asFS.Close()
            asFlag1 = "OK"
        Catch ex As Exception
            asFS.Close()
            ' Any exception replaces the single error file in the startup folder with the latest
            ' message; the old file goes through the recycle-bin helper first.
            If IO.File.Exists(Application.StartupPath & "\" & "pmsclouduploaderror.txt") = True Then
                KFullBackup.DeleteFileWithRecycleBinFallback(Application.StartupPath & "\" & "pmsclouduploaderror.txt")
            End If
            Dim asRWs As New IO.StreamWriter(Application.StartupPath & "\" & "pmsclouduploaderror.txt", False)
            asRWs.Write(ex.Message)
            asRWs.Close()
            asFlag1 = "FAILED"
        End Try
        Return asFlag1
    End Function
    ''' <summary>
    ''' Select-all sets every row's tick to the box's state, then refreshes the estimate.
    ''' </summary>
    Private Sub cbSelect_CheckedChanged(sender As Object, e As EventArgs) Handles cbSelect.CheckedChanged
        Dim asFlag As Boolean = False
        asFlag = cbSelect.Checked
        For a = 0 To dg.Rows.Count - 1
            dg.Rows(a).Cells(0).Value = asFlag
        Next
        asUploadingSize()

        asFlag = False
    End Sub

    ''' <summary>
    ''' Sums, for ticked rows, the size in column 2 with "MB" stripped and divided by 11, into an
    ''' Integer. Each addition rounds, e.g. one 10 MB row gives 10/11 = 0.909, stored as 1.
    ''' btnAccept_Click compares this label with free space.
    ''' </summary>
    Public Sub asUploadingSize()
        Dim asTotalSPaceFreed As Integer = 0
        For a = 0 To dg.RowCount - 1
            If dg.Rows(a).Cells(0).Value = True Then
                asTotalSPaceFreed = asTotalSPaceFreed + (Val(dg.Rows(a).Cells(2).Value.ToString.Replace("MB", "").Trim) / 11)
            End If
        Next
        lblUploadingSize.Text = asTotalSPaceFreed.ToString
        asTotalSPaceFreed = 0
    End Sub

    ''' <summary>
    ''' Same ticked-row sum as asUploadingSize but over dg2 with no divisor, e.g. rows of 5 MB and 7
    ''' MB give 12.
    ''' </summary>
    Public Sub jkCleaningSize()
        Dim asTotalSPaceFreed As Integer = 0
        For a = 0 To dg2.RowCount - 1
            If dg2.Rows(a).Cells(0).Value = True Then
                asTotalSPaceFreed = asTotalSPaceFreed + (Val(dg2.Rows(a).Cells(2).Value.ToString.Replace("MB", "").Trim))
            End If
        Next
        lblUploadingSize3.Text = asTotalSPaceFreed.ToString
        asTotalSPaceFreed = 0
    End Sub

    ''' <summary>
    ''' Element 0 of the service reply is the allotted space and element 1 the used space; free is
    ''' their difference, e.g. 500 and 120 give 380. All three label sets get the same values, and
    ''' an empty reply sets them all to 0.
    ''' </summary>
    Public Sub asLoadCredentials()

        Dim apms As New com.telsavia.pmsWebService
        Dim a As Object() = apms.pmsGetSizeInformationForCloud(lblRegNo.Text)
        If a.Length > 0 Then
            lblSpaceAlloted.Text = Val(a(0)).ToString
            lblSpaceAlloted1.Text = Val(a(0)).ToString
            lblSpaceAlloted3.Text = Val(a(0)).ToString
            lblSpaceUsed.Text = Val(a(1)).ToString
            lblSpaceUsed1.Text = Val(a(1)).ToString
            lblSpaceUsed3.Text = Val(a(1)).ToString
            lblSpaceFree.Text = (Val(a(0)) - Val(a(1))).ToString
            lblSpaceFree1.Text = (Val(a(0)) - Val(a(1))).ToString
            lblSpaceFree3.Text = (Val(a(0)) - Val(a(1))).ToString
        Else
            lblSpaceAlloted.Text = "0"
            lblSpaceAlloted1.Text = "0"
            lblSpaceAlloted3.Text = "0"
            lblSpaceUsed.Text = "0"
            lblSpaceUsed1.Text = "0"
            lblSpaceUsed3.Text = "0"
            lblSpaceFree.Text = "0"
            lblSpaceFree1.Text = "0"
            lblSpaceFree3.Text = "0"
        End If
        apms = Nothing
        a = Nothing
    End Sub

    ''' <summary>
    ''' Forces a garbage collection when the form closes; it has no Handles clause, so it runs only
    ''' when attached with AddHandler.
    ''' </summary>
    Private Sub asFrmPMSCloudBackup_Closing(sender As Object, e As CancelEventArgs)
        GC.Collect()
    End Sub
End Class
