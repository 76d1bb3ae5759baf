' Copies files chosen by saved rules into a folder that a drive client keeps synchronized, and
' restores verified backups from that folder. The provider kind comes from a hidden combo box
' index, and SelectedConfiguration maps it to an entry in the shared _configuration. Set Up and
' Rules edit that entry and persist it through _settingsStore. Back Up Now, Restore and Open Drive
' first pass through RequireConfiguration, so they act only once an existing sync root is stored.
' A ten-second timer refreshes the internet and history status, and _isBusy makes it skip ticks
' while a backup or restore runs on the UI thread.
Imports System.IO

Public NotInheritable Class LocalSyncBackupControl
    Inherits UserControl

    ''' <summary>
    ''' Checks or launches the provider client process and opens the destination folder. It is built
    ''' in the constructor with the Windows process host and Authenticode verifier.
    ''' </summary>
    Private ReadOnly _controller As LocalSyncProviderController
    Private ReadOnly _copyEngine As LocalSyncVerifiedCopyEngine = New LocalSyncVerifiedCopyEngine()
    Private ReadOnly _restoreService As LocalSyncRestoreService = New LocalSyncRestoreService()
    Private ReadOnly _settingsStore As LocalSyncSettingsStore
    Private ReadOnly _internetProbe As BrilelioInternetProbe = New BrilelioInternetProbe()
    Private ReadOnly _refreshTimer As Timer = New Timer()
    ''' <summary>
    ''' Loaded once in the constructor. SelectedConfiguration returns references into its Providers
    ''' list, so edits to an entry are persisted by saving this whole object.
    ''' </summary>
    Private _configuration As LocalSyncConfiguration
    ''' <summary>
    ''' True while BackUpNow or RestoreBackup is running, so RefreshTimerTick leaves the status
    ''' labels alone during that time.
    ''' </summary>
    Private _isBusy As Boolean
    Public Property LicenseNo As String
    ''' <summary>
    ''' Supplied by the host. It maps an .accdb path to the path of a file to copy in its place.
    ''' When it is Nothing, .accdb files are skipped; when it returns a blank or missing path, the
    ''' file is marked Failed.
    ''' </summary>
    Public Property ArtifactFactory As Func(Of String, String)
    ''' <summary>
    ''' Performs the restore of a staged candidate and returns True on success. Restore refuses to
    ''' run unless both this and RestoreDownloadDirectory are set.
    ''' </summary>
    Public Property RestoreCandidate As Func(Of LocalSyncRestoreCandidate, Boolean)
    Public Property RestoreDownloadDirectory As String

    Public Sub New()
        Dim localSyncDirectory As String = System.IO.Path.Combine(
            Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData),
            "Brilelio",
            "PMSWNET")
        _settingsStore = New LocalSyncSettingsStore(
            System.IO.Path.Combine(localSyncDirectory, "LocalSyncBackup.xml"),
            System.IO.Path.Combine(localSyncDirectory, "LocalSyncHistory"))
        _controller = New LocalSyncProviderController(New WindowsLocalProcessHost(), New WindowsAuthenticodeVerifier())
        ' Settings must be loaded before LoadSelectedProvider runs, because it reads
        ' _configuration through SelectedConfiguration.
        _configuration = _settingsStore.Load()

        BuildUi()
        LoadSelectedProvider()
        _refreshTimer.Interval = 10000
        AddHandler _refreshTimer.Tick, AddressOf RefreshTimerTick
        ' The timer runs only while a window handle exists, so ticks never update labels before
        ' the control is shown or after its handle is gone.
        AddHandler HandleCreated, Sub(sender, e) _refreshTimer.Start()
        AddHandler HandleDestroyed, Sub(sender, e) _refreshTimer.Stop()
    End Sub

    Private Sub BuildUi()
        BackColor = Color.White

        Dim providerPanel As FlowLayoutPanel = New FlowLayoutPanel() With {.Dock = DockStyle.Top, .Height = 46, .Padding = New Padding(4)}
        providerPanel.Controls.Add(New Label() With {.Text = "Backup provider:", .AutoSize = True, .Padding = New Padding(0, 9, 8, 0)})
        AddProviderButton(providerPanel, "Google Drive", LocalSyncProviderKind.GoogleDrive)
        AddProviderButton(providerPanel, "OneDrive", LocalSyncProviderKind.OneDrive)
        AddProviderButton(providerPanel, "Other Drive", LocalSyncProviderKind.CustomFolder)

        Dim configPanel As TableLayoutPanel = New TableLayoutPanel() With {
            .Dock = DockStyle.Top,
            .Height = 155,
            .ColumnCount = 3,
            .RowCount = 5
        }
        configPanel.ColumnStyles.Add(New ColumnStyle(SizeType.Absolute, 135.0F))
        configPanel.ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 100.0F))
        configPanel.ColumnStyles.Add(New ColumnStyle(SizeType.Absolute, 130.0F))

        ' The combo box stays hidden. The provider buttons drive its index through SelectProvider,
        ' and SelectedKind reads the kind back from that index.
        _provider.DropDownStyle = ComboBoxStyle.DropDownList
        _provider.Items.AddRange(New Object() {"Google Drive", "OneDrive", "Other Drive"})
        _provider.SelectedIndex = 0
        _provider.Visible = False
        ' The handler is attached after the default index is set, so no load happens during
        ' BuildUi. The constructor calls LoadSelectedProvider explicitly instead.
        AddHandler _provider.SelectedIndexChanged, AddressOf ProviderChanged
        _executable.ReadOnly = True
        AddSetupRow(configPanel, 0, "Provider EXE", _executable)
        _syncRoot.ReadOnly = True
        AddSetupRow(configPanel, 1, "Backup location", _syncRoot)
        _status.Dock = DockStyle.Fill
        _status.TextAlign = ContentAlignment.MiddleLeft
        AddSetupRow(configPanel, 2, "Provider status", _status)
        _internetStatus.Text = "Checking telsavia.org..."
        AddSetupRow(configPanel, 3, "Internet status", _internetStatus)
        _lastBackup.Text = "No local backup history"
        AddSetupRow(configPanel, 4, "Last backup", _lastBackup)
        Dim setupButton As Button = New Button() With {.Text = "Set Up", .Dock = DockStyle.Fill}
        AddHandler setupButton.Click, AddressOf SetUpProvider
        configPanel.Controls.Add(setupButton, 2, 0)

        Dim commandPanel As FlowLayoutPanel = New FlowLayoutPanel() With {.Dock = DockStyle.Top, .Height = 43, .Padding = New Padding(4)}
        AddCommandButton(commandPanel, "Open Drive", AddressOf OpenDrive)
        AddCommandButton(commandPanel, "Back Up Now", AddressOf BackUpNow)
        AddCommandButton(commandPanel, "Restore", AddressOf RestoreBackup)
        AddCommandButton(commandPanel, "Rules", AddressOf EditRules)

        _progress.Dock = DockStyle.Top
        _progress.Height = 18
        _grid.Dock = DockStyle.Fill
        _grid.AllowUserToAddRows = False
        _grid.ReadOnly = True
        _grid.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
        _grid.Columns.Add("File", "File")
        _grid.Columns.Add("Size", "Size")
        _grid.Columns.Add("Stage", "Stage")
        _grid.Columns.Add("Destination", "Destination")
        _grid.Columns.Add("Result", "Result")

        ' WinForms docks controls in reverse z-order. Adding the fill grid first and the top
        ' panels last puts providerPanel at the very top, with the grid taking the remaining
        ' space.
        Controls.Add(_grid)
        Controls.Add(_progress)
        Controls.Add(commandPanel)
        Controls.Add(configPanel)
        Controls.Add(providerPanel)
    End Sub

    Private Shared Sub AddProviderButton(panel As FlowLayoutPanel, textValue As String, kind As LocalSyncProviderKind)
        Dim button As Button = New Button() With {.Text = textValue, .Width = 125, .Height = 32, .BackColor = Color.FromArgb(0, 192, 255)}
        AddHandler button.Click, Sub(sender, e)
                                     ' Once BuildUi adds the panel, its parent is this control.
                                     ' That lets the shared lambda reach the owning instance
                                     ' without capturing Me.
                                     Dim owner As LocalSyncBackupControl = TryCast(panel.Parent, LocalSyncBackupControl)
                                     If owner IsNot Nothing Then
                                         owner.SelectProvider(kind)
                                     End If
                                 End Sub
        panel.Controls.Add(button)
    End Sub

    Private Shared Sub AddSetupRow(panel As TableLayoutPanel, row As Integer, labelText As String, control As Control)
        ' Each call appends one row style, so the calls must run in row order 0 to 4 to line up
        ' with the table's five rows.
        panel.RowStyles.Add(New RowStyle(SizeType.Absolute, 30.0F))
        panel.Controls.Add(New Label() With {.Text = labelText, .Dock = DockStyle.Fill, .TextAlign = ContentAlignment.MiddleLeft}, 0, row)
        control.Dock = DockStyle.Fill
        panel.Controls.Add(control, 1, row)
    End Sub

    Private Shared Sub AddCommandButton(panel As FlowLayoutPanel, textValue As String, handler As EventHandler)
        Dim button As Button = New Button() With {.Text = textValue, .Width = 115, .Height = 30}
        AddHandler button.Click, handler
        panel.Controls.Add(button)
    End Sub

    ''' <summary>
    ''' Index 0 is Google Drive, 1 is OneDrive and 2 is the custom folder; this must match
    ''' SelectedKind. A changed index also raises SelectedIndexChanged. The explicit load covers the
    ''' case where the index is unchanged.
    ''' </summary>
    Public Sub SelectProvider(kind As LocalSyncProviderKind)
        Select Case kind
            Case LocalSyncProviderKind.OneDrive
                _provider.SelectedIndex = 1
            Case LocalSyncProviderKind.CustomFolder
                _provider.SelectedIndex = 2
            Case Else
                _provider.SelectedIndex = 0
        End Select
        LoadSelectedProvider()
    End Sub

    Private Sub ProviderChanged(sender As Object, e As EventArgs)
        LoadSelectedProvider()
    End Sub

    Private Sub LoadSelectedProvider()
        Dim configured As LocalSyncProviderConfiguration = SelectedConfiguration(False)
        _executable.Text = If(configured Is Nothing, String.Empty, configured.ExecutablePath)
        ' The path is shown only when a sync root is stored. For example, SyncRoot D:\Sync with
        ' DestinationSubfolder Backups shows D:\Sync\Backups.
        _syncRoot.Text = If(configured IsNot Nothing AndAlso Not String.IsNullOrWhiteSpace(configured.SyncRoot), System.IO.Path.Combine(configured.SyncRoot, configured.DestinationSubfolder), String.Empty)
        ' Ready only means a configuration entry exists; nothing here checks the folder or the
        ' client.
        _status.Text = If(configured Is Nothing, "Not configured", "Ready")
        ' History is keyed by the kind's enum name, the same string BackUpNow writes as
        ' ProviderId.
        Dim latest As LocalSyncHistoryRecord = _settingsStore.ReadLatestHistory(SelectedKind().ToString())
        If latest Is Nothing Then
            _lastBackup.Text = "No local backup history"
        Else
            ' Shows the record's UTC completion time in local time. Example: 05 Mar 2024 02:10:07
            ' PM - Copied - PMS.accdb (1048576 bytes).
            _lastBackup.Text = latest.CompletedUtc.ToLocalTime().ToString("dd MMM yyyy hh:mm:ss tt") & " - " & latest.Status & " - " & latest.SourceFileName & " (" & latest.Length.ToString() & " bytes)"
        End If
    End Sub

    Private Async Sub RefreshTimerTick(sender As Object, e As EventArgs)
        If _isBusy OrElse IsDisposed OrElse Not IsHandleCreated Then
            Return
        End If
        ' The timer is stopped so a slow probe cannot overlap the next tick. Finally restarts it
        ' unless the control has been disposed.
        _refreshTimer.Stop()

        Try
            Dim available As Boolean = Await _internetProbe.CheckAsync(1800)
            ' The control may be disposed while the probe is awaited, so labels are not touched
            ' after that.
            If IsDisposed Then
                Return
            End If
            _internetStatus.Text = If(available, "Internet available (telsavia.org)", "Internet unavailable - retry")
            LoadSelectedProvider()
        Catch
            _internetStatus.Text = "Internet unavailable - retry"
        Finally
            If Not IsDisposed Then
                _refreshTimer.Start()
            End If
        End Try
    End Sub

    Private Sub SetUpProvider(sender As Object, e As EventArgs)
        ' Passing True creates and registers an entry for the selected kind, so Set Up works the
        ' first time. The entry joins _configuration before any dialog is shown.
        Dim configured As LocalSyncProviderConfiguration = SelectedConfiguration(True)
        Dim provider As ILocalSyncProvider = CreateProvider(configured)
        Dim status As LocalSyncProviderStatus = _controller.EnsureClientRunning(provider)
        _status.Text = status.Message
        _executable.Text = status.ExecutablePath
        ' Only these two states stop setup; every other state goes on to the folder prompt.
        If status.State = LocalSyncProviderState.NotInstalled OrElse status.State = LocalSyncProviderState.LaunchBlocked Then
            MessageBox.Show(status.Message, "Local Drive Backup", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Return
        End If

        Using dialog As FolderBrowserDialog = New FolderBrowserDialog()
            dialog.Description = "Select the folder already synchronized by " & provider.DisplayName & "."
            ' The stored root is preselected only if it still exists on disk.
            If Directory.Exists(configured.SyncRoot) Then
                dialog.SelectedPath = configured.SyncRoot
            End If
            If dialog.ShowDialog(Me) <> DialogResult.OK Then
                Return
            End If
            ' Normalizing to a full path keeps later Path.Combine calls and Directory.Exists
            ' checks independent of the working directory.
            configured.SyncRoot = Path.GetFullPath(dialog.SelectedPath)
        End Using

        configured.ExecutablePath = provider.DiscoverExecutable()
        ' Default rules are seeded only when the policy has no source folders yet and WArea
        ' exists. That adds one folder, the .accdb extension and the PMS* pattern.
        If configured.Policy.SourceFolders.Count = 0 AndAlso Directory.Exists(WArea) Then
            configured.Policy.SourceFolders.Add(WArea)
            configured.Policy.IncludeExtensions.Add(".accdb")
            configured.Policy.IncludePatterns.Add("PMS*")
        End If
        ' Saves every provider entry, not just the selected one, because the whole configuration
        ' is written.
        _settingsStore.Save(_configuration)
        ' CreateDirectory does nothing if the folder already exists, so repeated setups are
        ' harmless.
        System.IO.Directory.CreateDirectory(System.IO.Path.Combine(configured.SyncRoot, configured.DestinationSubfolder))
        LoadSelectedProvider()
    End Sub

    Private Sub OpenDrive(sender As Object, e As EventArgs)
        Dim configured As LocalSyncProviderConfiguration = RequireConfiguration()
        If configured Is Nothing Then
            Return
        End If
        ' Opens the same SyncRoot plus DestinationSubfolder folder that backups are written to.
        _controller.OpenDestination(System.IO.Path.Combine(configured.SyncRoot, configured.DestinationSubfolder))
    End Sub

    Private Sub BackUpNow(sender As Object, e As EventArgs)
        Dim configured As LocalSyncProviderConfiguration = RequireConfiguration()
        If configured Is Nothing Then
            Return
        End If
        Dim destination As String = System.IO.Path.Combine(configured.SyncRoot, configured.DestinationSubfolder)
        ' The rules are evaluated against the saved policy each time, so Rules changes take effect
        ' on the next backup.
        Dim evaluation As LocalSyncPolicyEvaluation = LocalSyncBackupPolicyMatcher.Evaluate(configured.Policy, destination)
        If evaluation.AcceptedFiles.Count = 0 Then
            MessageBox.Show("No files match the saved Rules.", "Local Drive Backup", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return
        End If

        _grid.Rows.Clear()
        _progress.Minimum = 0
        ' The bar's range is the accepted file count, and each copied file advances it by one.
        _progress.Maximum = evaluation.AcceptedFiles.Count
        _progress.Value = 0
        Cursor = Cursors.WaitCursor
        ' The loop runs synchronously on the UI thread. The busy flag keeps timer ticks from
        ' refreshing the labels until Finally clears it.
        _isBusy = True
        Try
            For Each item As LocalSyncMatchedFile In evaluation.AcceptedFiles
                Dim started As DateTime = DateTime.UtcNow
                Dim sourceToCopy As String = item.FullPath
                ' The extension check ignores case, so .ACCDB files also go through the artifact
                ' factory.
                If String.Equals(System.IO.Path.GetExtension(item.FullPath), ".accdb", StringComparison.OrdinalIgnoreCase) Then
                    If ArtifactFactory Is Nothing Then
                        _grid.Rows.Add(item.FullPath, item.Length, "Skipped", destination, "Validated ACCDB artifact factory is unavailable.")
                        ' Files rejected at this step go straight to the next item, so they get a
                        ' grid row but no history record.
                        Continue For
                    End If
                    sourceToCopy = ArtifactFactory.Invoke(item.FullPath)
                    If String.IsNullOrWhiteSpace(sourceToCopy) OrElse Not File.Exists(sourceToCopy) Then
                        _grid.Rows.Add(item.FullPath, item.Length, "Failed", destination, "Database snapshot validation failed.")
                        Continue For
                    End If
                End If
                ' The copy is named after the file actually copied, while the last argument keeps
                ' the original source name. The cancel callback always returns False, so a copy is
                ' never cancelled.
                Dim result As LocalSyncCopyResult = _copyEngine.CopyVerifiedWithMetadata(sourceToCopy, destination, Path.GetFileName(sourceToCopy), Function() False, Nothing, configured.Kind.ToString(), LicenseNo, Environment.MachineName, Path.GetFileName(item.FullPath))
                _grid.Rows.Add(item.FullPath, item.Length, If(result.Success, "Complete", "Failed"), result.DestinationPath, result.Message)
                ' Errors from writing history are swallowed, so one failed write does not stop the
                ' remaining files.
                Try
                    _settingsStore.AppendHistory(New LocalSyncHistoryRecord() With {
                        .ProviderId = configured.Kind.ToString(),
                        .SourceFileName = Path.GetFileName(item.FullPath),
                        .DestinationPath = result.DestinationPath,
                        .Length = result.BytesCopied,
                        .Sha256 = result.Sha256,
                        .StartedUtc = started,
                        .CompletedUtc = DateTime.UtcNow,
                        .Status = If(result.Success, "Copied", "Failed"),
                        .ErrorMessage = If(result.Success, String.Empty, result.Message)
                    })
                Catch
                End Try
                ' Math.Min keeps Value within Maximum, since setting it above the range would
                ' throw.
                _progress.Value = Math.Min(_progress.Maximum, _progress.Value + 1)
            Next
            ' Retention is applied once after the loop, whether or not individual copies failed.
            _copyEngine.ApplyRetention(destination, configured.Policy.RetentionCount)
            _status.Text = "Copied to synchronized folder. Provider client controls cloud synchronization."
        Finally
            _isBusy = False
            Cursor = Cursors.Default
            ' Reloading refreshes the Last backup label from the history just appended.
            LoadSelectedProvider()
        End Try
    End Sub

    Private Sub RestoreBackup(sender As Object, e As EventArgs)
        Dim configured As LocalSyncProviderConfiguration = RequireConfiguration()
        If configured Is Nothing Then
            Return
        End If

        Dim destination As String = System.IO.Path.Combine(configured.SyncRoot, configured.DestinationSubfolder)
        ' Only manifests the restore service lists as eligible can be restored; an empty list
        ' stops before any dialog.
        Dim candidates As List(Of LocalSyncRestoreCandidate) = _restoreService.ListEligibleManifests(destination)
        If candidates.Count = 0 Then
            MessageBox.Show("No PMS-managed backups with valid manifests were found in this synchronized folder.", "Local Drive Backup", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return
        End If

        Dim selectedPath As String = String.Empty
        Using dialog As OpenFileDialog = New OpenFileDialog()
            dialog.Title = "Select a PMS backup manifest"
            dialog.InitialDirectory = destination
            dialog.Filter = "PMS backup manifest (*.pmsbackup.xml)|*.pmsbackup.xml"
            dialog.CheckFileExists = True
            dialog.Multiselect = False
            If dialog.ShowDialog(Me) <> DialogResult.OK Then
                Return
            End If
            ' A normalized full path is compared without case against the listed manifests. A file
            ' browsed to elsewhere therefore fails the lookup below.
            selectedPath = Path.GetFullPath(dialog.FileName)
        End Using

        Dim selected As LocalSyncRestoreCandidate = Nothing
        For Each candidate As LocalSyncRestoreCandidate In candidates
            If String.Equals(candidate.ManifestPath, selectedPath, StringComparison.OrdinalIgnoreCase) Then
                selected = candidate
                Exit For
            End If
        Next
        If selected Is Nothing Then
            MessageBox.Show("Select a PMS-managed backup from the configured synchronized folder.", "Local Drive Backup", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Return
        End If
        If RestoreCandidate Is Nothing OrElse String.IsNullOrWhiteSpace(RestoreDownloadDirectory) Then
            MessageBox.Show("The validated PMS restore handler is unavailable.", "Local Drive Backup", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Return
        End If

        Cursor = Cursors.WaitCursor
        _isBusy = True
        Dim staged As LocalSyncRestoreCandidate = Nothing
        Try
            ' Staging copies and validates the backup into RestoreDownloadDirectory with a
            ' two-minute limit. The cancel callback always returns False.
            staged = _restoreService.StageAndValidate(selected.ManifestPath, RestoreDownloadDirectory, TimeSpan.FromMinutes(2), Function() False)
            If Not staged.Success Then
                MessageBox.Show(staged.Message, "Local Drive Backup", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Return
            End If
            ' Button2 makes No the default, so pressing Enter does not start a restore.
            Dim confirmation As DialogResult = MessageBox.Show("Restore the verified backup for " & staged.OriginalSourceFileName & "?" & vbCrLf & "The current database will be protected by the existing PMS rollback process.", "Confirm Local Drive Restore", MessageBoxButtons.YesNo, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button2)
            If confirmation <> DialogResult.Yes Then
                Return
            End If
            If RestoreCandidate.Invoke(staged) Then
                MessageBox.Show("Restore completed successfully.", "Local Drive Backup", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
                MessageBox.Show("Restore was not completed. The current database was left unchanged or rolled back.", "Local Drive Backup", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        Finally
            _isBusy = False
            Cursor = Cursors.Default
            ' The staged copy is deleted on every exit path, including failed validation and a
            ' declined confirmation. Delete errors are ignored.
            If staged IsNot Nothing AndAlso Not String.IsNullOrWhiteSpace(staged.StagedPath) Then
                Try
                    If File.Exists(staged.StagedPath) Then File.Delete(staged.StagedPath)
                Catch
                End Try
            End If
        End Try
    End Sub

    Private Sub EditRules(sender As Object, e As EventArgs)
        ' Rules can be edited before setup because the entry is created here. The destination
        ' passed to the dialog is blank when no sync root is stored.
        Dim configured As LocalSyncProviderConfiguration = SelectedConfiguration(True)
        Dim destination As String = If(String.IsNullOrWhiteSpace(configured.SyncRoot), String.Empty, System.IO.Path.Combine(configured.SyncRoot, configured.DestinationSubfolder))
        Using dialog As FrmLocalSyncRules = New FrmLocalSyncRules(configured.Policy, destination)
            If dialog.ShowDialog(Me) = DialogResult.OK Then
                ' The policy is replaced and saved only when the dialog returns OK.
                configured.Policy = dialog.Policy
                _settingsStore.Save(_configuration)
            End If
        End Using
    End Sub

    Private Function RequireConfiguration() As LocalSyncProviderConfiguration
        Dim configured As LocalSyncProviderConfiguration = SelectedConfiguration(False)
        ' The stored root must still exist on disk, not merely be recorded. Otherwise the user is
        ' sent back to Set Up.
        If configured Is Nothing OrElse String.IsNullOrWhiteSpace(configured.SyncRoot) OrElse Not Directory.Exists(configured.SyncRoot) Then
            MessageBox.Show("Click Set Up and select an existing synchronized folder first.", "Local Drive Backup", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return Nothing
        End If
        Return configured
    End Function

    ''' <summary>
    ''' Searches linearly and returns the first entry whose kind matches. When createIfMissing is
    ''' False and nothing matches, it returns Nothing without changing the list.
    ''' </summary>
    Private Function SelectedConfiguration(createIfMissing As Boolean) As LocalSyncProviderConfiguration
        Dim kind As LocalSyncProviderKind = SelectedKind()
        For Each item As LocalSyncProviderConfiguration In _configuration.Providers
            If item.Kind = kind Then
                Return item
            End If
        Next

        If Not createIfMissing Then
            Return Nothing
        End If

        Dim configured As LocalSyncProviderConfiguration = New LocalSyncProviderConfiguration() With {.Kind = kind}
        _configuration.Providers.Add(configured)
        Return configured
    End Function

    ''' <summary>
    ''' Any index other than 1 or 2, including -1 with no selection, maps to Google Drive.
    ''' </summary>
    Private Function SelectedKind() As LocalSyncProviderKind
        Select Case _provider.SelectedIndex
            Case 1
                Return LocalSyncProviderKind.OneDrive
            Case 2
                Return LocalSyncProviderKind.CustomFolder
            Case Else
                Return LocalSyncProviderKind.GoogleDrive
        End Select
    End Function

    Private Function CreateProvider(configured As LocalSyncProviderConfiguration) As ILocalSyncProvider
        ' An unset sync root becomes an empty array rather than an array holding a blank path.
        Dim syncRoots As String() = If(String.IsNullOrWhiteSpace(configured.SyncRoot), New String() {}, New String() {configured.SyncRoot})
        If configured.Kind = LocalSyncProviderKind.GoogleDrive Then
            Dim googleProgramDirectory As String = System.IO.Path.Combine(
                Environment.GetFolderPath(Environment.SpecialFolder.ProgramFiles),
                "Google",
                "Drive File Stream")
            ' Receives an empty string when no matching process is running, along with the stored
            ' executable path and known roots.
            Return New GoogleDriveLocalSyncProvider(
                FindRunningExecutable("GoogleDriveFS"),
                googleProgramDirectory,
                New String() {},
                configured.ExecutablePath,
                syncRoots)
        End If
        If configured.Kind = LocalSyncProviderKind.OneDrive Then
            Dim oneDriveUserDirectory As String = System.IO.Path.Combine(
                Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData),
                "Microsoft",
                "OneDrive",
                "OneDrive.exe")
            Dim oneDriveProgramFilesDirectory As String = System.IO.Path.Combine(
                Environment.GetFolderPath(Environment.SpecialFolder.ProgramFiles),
                "Microsoft OneDrive",
                "OneDrive.exe")
            Dim oneDriveProgramFilesX86Directory As String = System.IO.Path.Combine(
                Environment.GetFolderPath(Environment.SpecialFolder.ProgramFilesX86),
                "Microsoft OneDrive",
                "OneDrive.exe")
            Return New OneDriveLocalSyncProvider(
                FindRunningExecutable("OneDrive"),
                oneDriveUserDirectory,
                oneDriveProgramFilesDirectory,
                oneDriveProgramFilesX86Directory,
                configured.ExecutablePath,
                syncRoots)
        End If
        ' The custom folder provider receives only the stored sync root; no executable discovery
        ' paths are given.
        Return New CustomFolderLocalSyncProvider(configured.SyncRoot)
    End Function

    ''' <summary>
    ''' Returns the main module path of the first matching process that can be read, disposing each
    ''' process it visits. Access errors are skipped, and it returns an empty string when none
    ''' succeed.
    ''' </summary>
    Private Shared Function FindRunningExecutable(processName As String) As String
        Try
            For Each runningProcess As Process In Process.GetProcessesByName(processName)
                Using runningProcess
                    Try
                        Return runningProcess.MainModule.FileName
                    Catch
                    End Try
                End Using
            Next
        Catch
        End Try
        Return String.Empty
    End Function

End Class
