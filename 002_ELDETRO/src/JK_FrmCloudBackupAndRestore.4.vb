' Runs the cloud backup and restore form. Clicking a tab or the search button resets the counters
' and refills the grid for the chosen tab. The restore tab and the clean tab both read the cloud
' metadata table from the web service and merge it with the service's live list of .zip files
' through NormalizeCloudMetadataRows. Each then shows one row per cloud file. An optional local
' drive backup tab is added only when its feature gate allows it; it receives delegates that zip a
' database for upload and restore a downloaded zip into the work area. Combo1 and Combo2 are kept
' on the same index, so the selected file name drives both the restore filter and fileCS.
Imports System.IO
Imports DateFormatDll
Partial Public Class JK_FrmCloudBackupAndRestore
    Inherits System.Windows.Forms.Form

    Public WithEvents lblMasterFileDB As System.Windows.Forms.Label
    ''' <summary>
    ''' Combo1 and Combo2 are parallel lists. The selection handlers below copy Combo1's index into
    ''' Combo2, and Combo2's text is what the restore grid filters on.
    ''' </summary>
    Public WithEvents Combo1 As System.Windows.Forms.ComboBox
    Public WithEvents Combo2 As System.Windows.Forms.ComboBox
    ''' <summary>
    ''' Mirrors Combo2's current text whenever either combo changes.
    ''' </summary>
    Public WithEvents Label44 As System.Windows.Forms.Label
    ''' <summary>
    ''' Shows the restore grid count as "Total N Files Found" and is reset to zero before every
    ''' load.
    ''' </summary>
    Public WithEvents lbltotalr As System.Windows.Forms.Label

    ''' <summary>
    ''' Alt+C closes the form. On Error Resume Next makes any failure here silent.
    ''' </summary>
    Private Sub JK_FrmCloudBackupAndRestore_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        On Error Resume Next
        If e.KeyCode = Keys.C And e.Alt = True Then
            Me.Close()
        End If
    End Sub
    ''' <summary>
    ''' Resets both check boxes and every counter label to "0" before loading, so totals from a
    ''' previously viewed tab never carry over.
    ''' </summary>
    Private Sub TabControl1_Click(sender As System.Object, e As System.EventArgs) Handles TabControl1.Click
        On Error Resume Next

        lblRegNo.Text = TxtLicenseNo.Text
        lblPassword.Text = pms.D_pwd
        lblMasterFileDB.Text = "pms"

        cbSelect.CheckState = Windows.Forms.CheckState.Unchecked
        CheckBox1.CheckState = Windows.Forms.CheckState.Unchecked

        lblTotalFiles.Text = "0"
        lblTotalFailed.Text = "0"
        lblTotalIgnored.Text = "0"
        lblTotalUploaded.Text = "0"

        lblTotalFiles3.Text = "0"
        lblTotalFailed3.Text = "0"
        lblTotalIgnored3.Text = "0"
        lblTotalUploaded3.Text = "0"

        lblUploadingSize.Text = "0"
        lblUploadingSize1.Text = "0"
        lblUploadingSize3.Text = "0"


        ' Index 0 is the restore tab, 1 is the upload tab and 2 is the clean tab; other indexes
        ' only reload credentials at the end.
        If TabControl1.SelectedIndex = 0 Then


            StatusLoadjk()

            JK_FileNameAdd()

            FillDataInRestoreGrid()

        ElseIf TabControl1.SelectedIndex = 1 Then

            ' The upload list is reloaded only when PmsDataUpLoaded is False; otherwise the
            ' existing dg rows are kept and only recounted.
            If PmsDataUpLoaded = False Then
                asLoadData()
            Else
                lblTotalFiles.Text = dg.RowCount.ToString
            End If
            asUploadingSize()
            asLoadCredentials()
            StatusLoadjk()
        ElseIf TabControl1.SelectedIndex = 2 Then

            StatusLoadjk()
            FillDataInCleanTabGrid()

        End If
        ' Runs for every tab after the branch, so credentials are reloaded even on tabs whose
        ' branch already loaded them.
        asLoadCredentials()
    End Sub

    ''' <summary>
    ''' Turns Nothing, DBNull or whitespace-only values into the fallback; otherwise it returns the
    ''' trimmed text. For example, "  a.zip " becomes "a.zip", and "   " becomes the fallback.
    ''' </summary>
    Private Shared Function SafeCloudValue(value As Object, fallback As String) As String
        If value Is Nothing OrElse IsDBNull(value) Then Return fallback

        Dim resolved As String = Convert.ToString(value).Trim()
        If resolved = "" Then Return fallback
        Return resolved
    End Function

    ''' <summary>
    ''' Formats a cell as a date with the given pattern, returning "N/A" for Nothing, DBNull or
    ''' anything CDate cannot convert. CloudDisplayDateTime relies on that exact "N/A" text to
    ''' detect a missing value.
    ''' </summary>
    Private Shared Function SafeCloudDateTime(value As Object, formatStyle As String) As String
        If value Is Nothing OrElse IsDBNull(value) Then Return "N/A"

        Try
            Return Format(CDate(value), formatStyle)
        Catch ex As Exception
            Return "N/A"
        End Try
    End Function

    ''' <summary>
    ''' Builds a case-insensitive map from cloud .zip name to its live size, date and time. A blank
    ''' registration number returns an empty map without calling the service.
    ''' </summary>
    Private Function LoadActualCloudFileInfo(regNo As String) As Dictionary(Of String, CloudFileInfo)
        Dim info As New Dictionary(Of String, CloudFileInfo)(StringComparer.OrdinalIgnoreCase)

        If regNo.Trim = "" Then Return info

        Try
            Dim pmsService As New com.telsavia.pmsWebService()
            ' The reply is one string of entries separated by "::", each entry holding
            ' name|size|date|time.
            Dim cloudList As String = Convert.ToString(pmsService.asReturnListOfFileToRestore(regNo.Trim, ""))

            If cloudList.Trim = "" Then Return info

            Dim fileEntries() As String = cloudList.Split(New String() {"::"}, StringSplitOptions.RemoveEmptyEntries)

            For Each fileEntry In fileEntries
                Dim parts() As String = fileEntry.Split(New Char() {"|"c})

                ' Entries with fewer than four fields or a name not ending in .zip are skipped. A
                ' repeated name overwrites the earlier entry.
                If parts.Length >= 4 AndAlso parts(0).Trim.EndsWith(".zip", StringComparison.OrdinalIgnoreCase) Then
                    Dim fileInfo As New CloudFileInfo()
                    fileInfo.Size = parts(1).Trim
                    fileInfo.LastDate = parts(2).Trim
                    fileInfo.LastTime = parts(3).Trim

                    info(parts(0).Trim) = fileInfo
                End If
            Next
        Catch ex As Exception
            ' Leave actual info empty. The cleaned metadata remains the fallback display source.
        End Try

        Return info
    End Function

    ''' <summary>
    ''' Chooses the database file name to show for a cloud file. A metadata name already ending in
    ''' .accdb wins, then a cloud name ending in .accdb; otherwise the name is derived from the
    ''' cloud name.
    ''' </summary>
    Private Shared Function InferCloudDatabaseFileName(metadataFileName As String, cloudFileName As String) As String
        Dim cleanedMetadataName = metadataFileName.Trim
        If cleanedMetadataName.EndsWith(".accdb", StringComparison.OrdinalIgnoreCase) Then Return cleanedMetadataName

        If cloudFileName.EndsWith(".accdb", StringComparison.OrdinalIgnoreCase) Then Return cloudFileName

        Dim cloudFileBaseName = Path.GetFileNameWithoutExtension(cloudFileName)
        Dim separatorIndex = cloudFileBaseName.LastIndexOf("_"c)

        If separatorIndex > 0 Then
            Dim stampPart = cloudFileBaseName.Substring(separatorIndex + 1)

            ' A trailing "_" part is treated as a stamp and dropped only when it is exactly 12
            ' digits. For example, "Sales_123456789012.zip" gives base "Sales" and returns
            ' "Sales.accdb", while "Sales_2023.zip" keeps "Sales_2023" and returns
            ' "Sales_2023.accdb".
            If stampPart.Length = 12 AndAlso Long.TryParse(stampPart, Nothing) Then
                cloudFileBaseName = cloudFileBaseName.Substring(0, separatorIndex)
            End If
        End If

        If cloudFileBaseName.Trim <> "" Then Return cloudFileBaseName & ".accdb"

        ' Reached only when the cloud name yields an empty base, such as ".zip", so the cleaned
        ' metadata name is returned even if it is blank.
        Return cleanedMetadataName
    End Function

    ''' <summary>
    ''' A display name counts as friendly only if it is non-blank and differs from the cloud file
    ''' name, ignoring case and surrounding spaces.
    ''' </summary>
    Private Shared Function IsFriendlyCloudDisplayName(displayName As String, cloudFileName As String) As Boolean
        Return displayName.Trim <> "" AndAlso Not String.Equals(displayName.Trim, cloudFileName.Trim, StringComparison.OrdinalIgnoreCase)
    End Function

    ''' <summary>
    ''' Returns a table with the metadata schema and one row per distinct cloud file name, which is
    ''' column 6, matched case-insensitively. Column 0 holds the display name and column 4 the
    ''' database file name. Tables with fewer than seven columns produce an empty result, so the
    ''' grids then show nothing.
    ''' </summary>
    Friend Shared Function NormalizeCloudMetadataRows(metadata As DataTable, actualCloudFileNames As IEnumerable(Of String)) As DataTable
        Dim normalized = metadata.Clone()

        If metadata.Columns.Count < 7 Then Return normalized

        Dim actualNames As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase)
        Dim actualNameList As New List(Of String)()

        If actualCloudFileNames IsNot Nothing Then
            For Each actualCloudFileName As String In actualCloudFileNames
                ' Blank and duplicate live names are dropped. The list keeps first-seen order for
                ' the placeholder rows added at the end.
                If actualCloudFileName IsNot Nothing AndAlso actualCloudFileName.Trim <> "" AndAlso actualNames.Add(actualCloudFileName.Trim) Then
                    actualNameList.Add(actualCloudFileName.Trim)
                End If
            Next
        End If

        Dim hasActualCloudNames As Boolean = actualNames.Count > 0
        Dim rowsByCloudName As New Dictionary(Of String, DataRow)(StringComparer.OrdinalIgnoreCase)

        For Each sourceRow As DataRow In metadata.Rows
            Dim cloudFileName As String = SafeCloudValue(sourceRow(6), "")

            ' When the service returned any live names, metadata rows for files no longer in the
            ' cloud are skipped. When it returned none, for example after a failed call, every
            ' metadata row with a cloud name is kept.
            If cloudFileName = "" OrElse (hasActualCloudNames AndAlso Not actualNames.Contains(cloudFileName)) Then Continue For

            Dim targetRow As DataRow = Nothing

            ' The first row for a cloud name starts as a placeholder whose display name is the
            ' cloud name itself.
            If Not rowsByCloudName.TryGetValue(cloudFileName, targetRow) Then
                targetRow = normalized.NewRow()
                targetRow(0) = cloudFileName
                targetRow(4) = InferCloudDatabaseFileName("", cloudFileName)
                targetRow(6) = cloudFileName

                normalized.Rows.Add(targetRow)
                rowsByCloudName.Add(cloudFileName, targetRow)
            End If

            Dim displayName As String = SafeCloudValue(sourceRow(0), "")

            ' A row with a friendly name overwrites the whole target row, so the last friendly row
            ' for a name wins. Example: rows ("A.zip", col6 "A.zip") and ("Accounts", col6
            ' "a.zip") merge into one row displayed as "Accounts".
            If IsFriendlyCloudDisplayName(displayName, cloudFileName) Then
                For columnIndex As Integer = 0 To Math.Min(6, metadata.Columns.Count - 1)
                    targetRow(columnIndex) = sourceRow(columnIndex)
                Next

                ' Column 6 is restored after the copy so the key keeps the first-seen spelling,
                ' and column 4 is re-inferred in case the copied value is not an .accdb name.
                targetRow(6) = cloudFileName
                targetRow(4) = InferCloudDatabaseFileName(SafeCloudValue(sourceRow(4), ""), cloudFileName)

            ElseIf SafeCloudValue(targetRow(4), "").EndsWith(".zip", StringComparison.OrdinalIgnoreCase) OrElse SafeCloudValue(targetRow(4), "") = "" Then

                targetRow(4) = InferCloudDatabaseFileName(SafeCloudValue(sourceRow(4), ""), cloudFileName)
            End If
        Next

        ' Live files with no metadata row still appear, as placeholders named after the .zip with
        ' an inferred .accdb name.
        For Each actualCloudFileName As String In actualNameList
            If Not rowsByCloudName.ContainsKey(actualCloudFileName) Then

                Dim targetRow = normalized.NewRow()

                targetRow(0) = actualCloudFileName
                targetRow(4) = InferCloudDatabaseFileName("", actualCloudFileName)
                targetRow(6) = actualCloudFileName
                normalized.Rows.Add(targetRow)
                rowsByCloudName.Add(actualCloudFileName, targetRow)

            End If
        Next

        Return normalized
    End Function

    ''' <summary>
    ''' The live size reported by the service takes priority over the metadata size; with neither,
    ''' "0 MB" is shown.
    ''' </summary>
    Private Shared Function CloudDisplaySize(metadataSize As Object, actualFileInfo As CloudFileInfo) As String
        If actualFileInfo IsNot Nothing AndAlso actualFileInfo.Size.Trim <> "" Then Return actualFileInfo.Size
        Return SafeCloudValue(metadataSize, "0 MB")
    End Function

    ''' <summary>
    ''' Unlike size, a readable metadata date or time wins. The live value is used only when the
    ''' metadata cell gives "N/A" and the live text is non-blank.
    ''' </summary>
    Private Shared Function CloudDisplayDateTime(metadataValue As Object, formatStyle As String, actualFileInfo As CloudFileInfo, actualValue As String) As String
        Dim metadataDisplay As String = SafeCloudDateTime(metadataValue, formatStyle)
        If metadataDisplay = "N/A" AndAlso actualFileInfo IsNot Nothing AndAlso actualValue.Trim <> "" Then
            Return actualValue
        End If

        Return metadataDisplay
    End Function

    'RESTORE GRID MANAGEMENT ONLY
    'FILL DATA FUNCTION
    Private Sub FillDataInRestoreGrid(Optional ByVal filterjk As Boolean = True)
        Dim index As Integer
        Dim s1 As String = String.Empty
        Dim dt As New DataTable
        Dim ws As New com.telsavia.pmsWebService
        Try

            lbltotalr.Text = "Total 0 Files Found"
            dt = ws.JK_ReadCloudInfoData(TxtLicenseNo.Text.Trim)
            ' An empty metadata table only clears the grid, and the count label keeps the "Total
            ' 0" text set above.
            If dt.Rows.Count = 0 Then
                dg1.Rows.Clear()

                Exit Sub
            Else
                dg1.Rows.Clear()
                If Combo2.Text.Trim <> "" And filterjk = True Then
                    s1 = Combo2.Text
                ElseIf filterjk = False Then

                    Combo2.Text = ""
                    Combo1.Text = "None"

                End If

                Dim actualCloudInfo As Dictionary(Of String, CloudFileInfo) = LoadActualCloudFileInfo(TxtLicenseNo.Text.Trim)
                Dim displayRows As DataTable = NormalizeCloudMetadataRows(dt, actualCloudInfo.Keys)

                For Each dr As DataRow In displayRows.Rows

                    If s1 = "" OrElse SafeCloudValue(dr(5), "").Trim.ToUpper = s1.Trim.ToUpper Then
                        Dim fileInfo As CloudFileInfo = Nothing
                        ' fileInfo stays Nothing for rows without a live entry, which makes the
                        ' display helpers fall back to metadata values.
                        actualCloudInfo.TryGetValue(SafeCloudValue(dr(6), ""), fileInfo)

                        index = dg1.Rows.Add()
                        dg1(0, index).Value = False
                        dg1(1, index).Value = SafeCloudValue(dr(0), "")
                        ' The Tag keeps the real cloud file name while the cell shows the friendly
                        ' name, so the two can differ.
                        dg1(1, index).Tag = SafeCloudValue(dr(6), "")
                        dg1(2, index).Value = CloudDisplaySize(dr(1), fileInfo)
                        dg1(3, index).Value = CloudDisplayDateTime(dr(2), "dd/MM/yyyy", fileInfo, If(fileInfo Is Nothing, "", fileInfo.LastDate))
                        dg1(4, index).Value = CloudDisplayDateTime(dr(3), "hh:mm:ss tt", fileInfo, If(fileInfo Is Nothing, "", fileInfo.LastTime))
                        dg1(5, index).Value = My.Resources.temp1
                        dg1(6, index).Value = TxtLicenseNo.Text
                        dg1(7, index).Value = SafeCloudValue(dr(4), "")

                        ' Lets the UI repaint during long lists, but it also processes other
                        ' queued events while the grid is half filled.
                        Application.DoEvents()

                    End If

                Next
                lbltotalr.Text = "Total " & dg1.Rows.Count & " Files Found"
            End If
        Catch ex As Exception
            ' Any failure leaves an empty grid and a zero count rather than a partial list.
            dg1.Rows.Clear()
            lbltotalr.Text = "Total 0 Files Found"
            MsgBox(ex.Message, MsgBoxStyle.Information, "Cloud Restore List")
        End Try

    End Sub

    'CLEAN TEMP TAB GRID MANAGEMENT ONLY
    Private Sub FillDataInCleanTabGrid()
        ' With On Error Resume Next, a failing step is skipped and the loop carries on. A failed
        ' service call therefore leaves dt as an empty table and takes the early exit.
        On Error Resume Next
        Dim index As Integer
        Dim dt As New DataTable
        Dim ws As New com.telsavia.pmsWebService

        dt = ws.JK_ReadCloudInfoData(TxtLicenseNo.Text.Trim)
        If dt.Rows.Count = 0 Then
            CheckBox1.CheckState = CheckState.Unchecked
            dg2.Rows.Clear()
            lblTotalFiles3.Text = dg2.Rows.Count
            Application.DoEvents()
            Exit Sub
        End If

        CheckBox1.CheckState = CheckState.Unchecked
        dg2.Rows.Clear()

        Dim actualCloudInfo As Dictionary(Of String, CloudFileInfo) = LoadActualCloudFileInfo(TxtLicenseNo.Text.Trim)
        Dim displayRows As DataTable = NormalizeCloudMetadataRows(dt, actualCloudInfo.Keys)

        For Each dr As DataRow In displayRows.Rows
            Dim fileInfo As CloudFileInfo = Nothing
            actualCloudInfo.TryGetValue(SafeCloudValue(dr(6), ""), fileInfo)

            index = dg2.Rows.Add
            dg2(0, index).Value = False
            dg2(1, index).Value = SafeCloudValue(dr(0), "")
            dg2(1, index).Tag = SafeCloudValue(dr(6), "")
            dg2(2, index).Value = CloudDisplaySize(dr(1), fileInfo)
            dg2(3, index).Value = CloudDisplayDateTime(dr(2), "dd/MM/yyyy", fileInfo, If(fileInfo Is Nothing, "", fileInfo.LastDate))
            dg2(4, index).Value = CloudDisplayDateTime(dr(3), "hh:mm:ss tt", fileInfo, If(fileInfo Is Nothing, "", fileInfo.LastTime))
            dg2(5, index).Value = My.Resources.temp1
            dg2(7, index).Value = TxtLicenseNo.Text
            dg2(8, index).Value = SafeCloudValue(dr(4), "")

            Application.DoEvents()
        Next
        lblTotalFiles3.Text = dg2.Rows.Count
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Adds the tab at most once, guarded by _localSyncTabInstalled, and only when the feature gate
    ''' for the application directory is enabled.
    ''' </summary>
    Private Sub InstallLocalSyncBackupTab()
        If _localSyncTabInstalled Then Return

        If Not LocalSyncFeatureGate.IsEnabled(My.Application.Info.DirectoryPath) Then Return

        _localSyncTabPage = New TabPage("Local Drive Backup")
        _localSyncControl = New LocalSyncBackupControl()
        _localSyncControl.Dock = DockStyle.Fill
        _localSyncControl.LicenseNo = asMdlXML.RegistrationNo
        ' The control calls back into this form to build upload artifacts and to restore
        ' downloaded candidates, so those two methods define its backup and restore behaviour.
        _localSyncControl.ArtifactFactory = AddressOf CreateLocalSyncArtifact
        _localSyncControl.RestoreDownloadDirectory = AutoBackupDownloadPath
        _localSyncControl.RestoreCandidate = AddressOf RestoreLocalSyncCandidate
        _localSyncTabPage.Controls.Add(_localSyncControl)
        TabControl1.TabPages.Add(_localSyncTabPage)
        _localSyncTabInstalled = True
    End Sub

    ''' <summary>
    ''' Shows the form if hidden and switches to the local drive tab with the chosen provider. When
    ''' the gate is off, or the tab could not be installed, it returns without changing the form.
    ''' </summary>
    Public Sub ShowLocalDriveBackup(Optional providerKind As LocalSyncProviderKind = LocalSyncProviderKind.GoogleDrive)
        If Not LocalSyncFeatureGate.IsEnabled(My.Application.Info.DirectoryPath) Then Return

        If Not Me.Visible Then Show()

        InstallLocalSyncBackupTab()
        If Not _localSyncTabInstalled Then Return

        ' The license and no-internet panels are hidden so the tab control is visible even if
        ' those panels were showing.
        Panellic.Visible = False
        GbnoInternet.Visible = False
        TabControl1.Visible = True
        _localSyncControl.SelectProvider(providerKind)
        TabControl1.SelectedTab = _localSyncTabPage
        Me.BringToFront()
    End Sub

    ''' <summary>
    ''' Non-.accdb files are passed back unchanged for upload. An .accdb file is zipped under
    ''' AutoBackupRootPath\LocalSync as name_yyyyMMdd_HHmmss.zip, for example Books.accdb becomes
    ''' Books_ plus the timestamp plus .zip.
    ''' </summary>
    Friend Function CreateLocalSyncArtifact(sourceDatabasePath As String) As String
        If Not String.Equals(Path.GetExtension(sourceDatabasePath), ".accdb", StringComparison.OrdinalIgnoreCase) Then
            Return sourceDatabasePath
        End If

        Dim artifactDirectory = Path.Combine(AutoBackupRootPath, "LocalSync")
        Directory.CreateDirectory(artifactDirectory)

        Dim artifactPath = Path.Combine(artifactDirectory, Path.GetFileNameWithoutExtension(sourceDatabasePath) & "_" & Date.Now.ToString("yyyyMMdd_HHmmss") & ".zip")

        If CreateValidatedCloudBackupZip(sourceDatabasePath, artifactPath, pms.D_pwd) Then
            Return artifactPath
        End If

        ' An empty string tells the caller that the zip failed validation and there is nothing to
        ' upload.
        Return String.Empty
    End Function

    ''' <summary>
    ''' Restores a downloaded zip over a database in WArea. It returns False without touching the
    ''' database if the candidate, the zip, the file name or the extracted contents fail any check.
    ''' </summary>
    Friend Function RestoreLocalSyncCandidate(candidate As LocalSyncRestoreCandidate) As Boolean
        If candidate Is Nothing OrElse Not candidate.Success OrElse String.IsNullOrWhiteSpace(candidate.StagedPath) OrElse Not File.Exists(candidate.StagedPath) Then
            Return False
        End If

        If Not String.Equals(Path.GetExtension(candidate.StagedPath), ".zip", StringComparison.OrdinalIgnoreCase) Then
            Return False
        End If

        ' The original name must be a bare file name with no folder part and must end in .accdb.
        ' For example, "a.accdb" passes while "x\a.accdb" fails the equality check.
        Dim originalFileName = Path.GetFileName(candidate.OriginalSourceFileName)
        If Not String.Equals(originalFileName, candidate.OriginalSourceFileName, StringComparison.Ordinal) OrElse
           Not String.Equals(Path.GetExtension(originalFileName), ".accdb", StringComparison.OrdinalIgnoreCase) Then
            Return False
        End If

        Dim downloadRootPath = Path.GetFullPath(AutoBackupDownloadPath).TrimEnd(Path.DirectorySeparatorChar, Path.AltDirectorySeparatorChar)
        ' A fresh GUID folder per restore keeps concurrent or leftover extractions apart.
        Dim extractionFolder = Path.Combine(downloadRootPath, "LocalSyncRestore", Guid.NewGuid().ToString("N"))
        Dim targetFilePath = Path.GetFullPath(Path.Combine(WArea, originalFileName))
        Dim workAreaPath = Path.GetFullPath(WArea).TrimEnd(Path.DirectorySeparatorChar, Path.AltDirectorySeparatorChar)
        ' The target must sit directly inside WArea, so the restored file cannot land in another
        ' folder.
        If Not String.Equals(Path.GetDirectoryName(targetFilePath), workAreaPath, StringComparison.OrdinalIgnoreCase) Then
            Return False
        End If

        Try
            Directory.CreateDirectory(extractionFolder)

            Dim cloudUtility As New clsPMSCloud

            If Not cloudUtility.ExtractFilejk(candidate.StagedPath, extractionFolder) Then
                Return False
            End If

            Dim extractedFilePaths = Directory.GetFiles(extractionFolder, "*", SearchOption.AllDirectories)
            ' The zip must hold exactly one file, and its name must match the original database
            ' name.
            If extractedFilePaths.Length <> 1 Then Return False

            Dim extractedFilePath = extractedFilePaths(0)
            If Not String.Equals(Path.GetFileName(extractedFilePath), originalFileName, StringComparison.OrdinalIgnoreCase) Then
                Return False
            End If

            If Not clsPMSCloud.RestoreDatabaseLooksValid(extractedFilePath, pms.D_pwd) Then
                Return False
            End If

            ' All open database connections and workspaces are closed before the file is replaced.
            ' Close failures are ignored so the restore still proceeds.
            Try
                pms.Db.Close()
                pms.G_Con.Close()
                G_con1.Close()
                pms.G_Con2.Close()
                DAODBEngine_definst.Workspaces(0).Close()
                pms.AccessApplication_definst.Workspaces(0).Close()
                pmsessgb.DisposeOleCon()
                pms.G_Con5_TaxDB.Close()
            Catch
            End Try

            Return cloudUtility.RestoreFilejk(extractedFilePath, targetFilePath)
        Finally
            Try
                pms.Dbopen()
            Catch
            End Try

            Try
                Dim normalizedExtractionFolder As String = Path.GetFullPath(extractionFolder)
                Dim restoreRoot = downloadRootPath & Path.DirectorySeparatorChar
                ' The folder is deleted only when its full path lies under the download root.
                If normalizedExtractionFolder.StartsWith(restoreRoot, StringComparison.OrdinalIgnoreCase) AndAlso
                   Directory.Exists(normalizedExtractionFolder) Then
                    Directory.Delete(normalizedExtractionFolder, True)
                End If
            Catch
            End Try
        End Try
    End Function

    ''' <summary>
    ''' Like a tab click, but the upload tab always reloads through asLoadData regardless of
    ''' PmsDataUpLoaded. It leaves the clean tab counters, CheckBox1 and upload sizes untouched.
    ''' </summary>
    Private Sub btnSearch_Click(sender As System.Object, e As System.EventArgs) Handles btnSearch.Click
        On Error Resume Next

        lblRegNo.Text = TxtLicenseNo.Text
        lblPassword.Text = pms.D_pwd
        lblMasterFileDB.Text = "pms"


        cbSelect.CheckState = Windows.Forms.CheckState.Unchecked

        lblTotalFiles.Text = "0"
        lblTotalFailed.Text = "0"
        lblTotalIgnored.Text = "0"
        lblTotalUploaded.Text = "0"

        If TabControl1.SelectedIndex = 0 Then

            StatusLoadjk()
            JK_FileNameAdd()
            FillDataInRestoreGrid()

        ElseIf TabControl1.SelectedIndex = 1 Then


            asLoadData()


            asUploadingSize()


            asLoadCredentials()
            StatusLoadjk()
        ElseIf TabControl1.SelectedIndex = 2 Then

            StatusLoadjk()
            FillDataInCleanTabGrid()

        End If

        asLoadCredentials()


    End Sub

    ''' <summary>
    ''' Copies the index into Combo2 and sets fileCS to a path in WArea built from Combo2's
    ''' upper-cased text, or to "" when nothing is selected.
    ''' </summary>
    Private Sub Combo1_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Combo1.SelectedIndexChanged
        On Error Resume Next
        Combo2.SelectedIndex = Combo1.SelectedIndex
        Label44.Text = Combo2.Text
        If Combo2.Text.Trim <> "" Then
            fileCS = WArea & "\" & Replace(Combo2.Text.ToUpper, ".accdb", "")
        Else
            fileCS = ""
        End If

    End Sub
    Private Sub Combo1_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Combo1.Enter
        On Error Resume Next

    End Sub
    Private Sub Combo1_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Combo1.KeyPress
        On Error Resume Next
        KeyF(eventArgs)
    End Sub
    ''' <summary>
    ''' Repeats the selection sync when focus leaves Combo1, so typed or keyboard changes also reach
    ''' Combo2 and fileCS.
    ''' </summary>
    Private Sub Combo1_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Combo1.Validating
        On Error Resume Next
        Combo2.SelectedIndex = Combo1.SelectedIndex
        Label44.Text = Combo2.Text
        If Combo2.Text.Trim <> "" Then
            fileCS = WArea & "\" & Replace(Combo2.Text.ToUpper, ".accdb", "")
        Else
            fileCS = ""
        End If
    End Sub
    ''' <summary>
    ''' Keeps Label44 showing Combo2's text when Combo2 changes directly.
    ''' </summary>
    Private Sub Combo2_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Combo2.SelectedIndexChanged
        On Error Resume Next
        Label44.Text = Combo2.Text
    End Sub
End Class
