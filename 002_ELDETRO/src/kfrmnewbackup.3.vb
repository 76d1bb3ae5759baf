' Drives a Windows Forms backup screen that restores databases from a cloud grid or a local grid,
' runs compact-and-repair, picks folders, and can add a "Cloud Drives" tab. The Cloud Drives tab
' is built lazily and only when LocalSyncFeatureGate allows it. A request to open that tab before
' the form is visible is held in _requestedCloudProvider and _openCloudDrivesWhenShown until the
' Shown event applies it. A group of Invoke-guarded methods lets work running off the UI thread
' drive one shared ProgressBar1/lblStatus pair, including zip-save events and file-copy progress
' with time-left estimates. Paired combos copy their index into a second combo and set the shared
' fileName field.
Option Strict Off
Option Explicit On
Imports ADODB
Imports System.IO
Imports System.IO.Compression
Imports System.Data.OleDb
Imports Newtonsoft.Json.Linq
Partial Friend Class kfrmnewbackup
	Inherits System.Windows.Forms.Form
    ''code for Backup

    Public WithEvents Command7 As System.Windows.Forms.Button
    Public WithEvents Command2 As System.Windows.Forms.Button
    Public WithEvents txtmatch As System.Windows.Forms.TextBox
    Public WithEvents MSHFlexGrid2 As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid
    Public WithEvents Combo3 As System.Windows.Forms.ComboBox
    Public WithEvents Command11 As System.Windows.Forms.Button
    Public WithEvents Combo8 As System.Windows.Forms.ComboBox
    Public WithEvents Combo5 As System.Windows.Forms.ComboBox
    Public WithEvents Label23 As System.Windows.Forms.Label
    Public WithEvents Check5 As System.Windows.Forms.CheckBox
    Public WithEvents MaskEdBox1 As System.Windows.Forms.MaskedTextBox
    Public WithEvents txtautobackupPath As System.Windows.Forms.TextBox
    Public WithEvents TxtTotalFileIn As System.Windows.Forms.TextBox
    Public WithEvents cheRealTime As System.Windows.Forms.CheckBox
    Public WithEvents MaskRealTime As System.Windows.Forms.MaskedTextBox
    Public WithEvents ChkDontShow As System.Windows.Forms.CheckBox
    Public WithEvents SSTab1 As System.Windows.Forms.TabControl

    Public WithEvents lablicno As System.Windows.Forms.Label
    Public WithEvents LblInternet As System.Windows.Forms.Label

    ''' <summary>
    ''' Scans every open form, skipping null or disposed entries, and returns True only when a form
    ''' named "MDIForm1" (matched case-insensitively) is currently visible.
    ''' </summary>
    Private Function IsMdiMainVisible() As Boolean
        For Each frm As Form In My.Application.OpenForms
            If frm Is Nothing OrElse frm.IsDisposed Then
                Continue For
            End If

            If String.Equals(frm.Name, "MDIForm1", StringComparison.OrdinalIgnoreCase) AndAlso frm.Visible Then
                Return True
            End If
        Next

        Return False
    End Function


    ''' <summary>
    ''' Idempotent through _cloudDrivesPageInstalled. When the gate is off, the flag stays False, so
    ''' each later call checks the gate again instead of remembering the refusal.
    ''' </summary>
    Private Sub InstallCloudDrivesPage()
        If _cloudDrivesPageInstalled Then
            Return
        End If

        If Not LocalSyncFeatureGate.IsEnabled(My.Application.Info.DirectoryPath) Then
            Return
        End If

        _cloudDrivesPage = New TabPage("Cloud Drives")

        Dim existingPmsCloudPanel As FlowLayoutPanel = New FlowLayoutPanel()
        existingPmsCloudPanel.Dock = DockStyle.Top
        existingPmsCloudPanel.Height = 42
        existingPmsCloudPanel.Padding = New Padding(4)

        Dim existingPmsCloudButton As Button = New Button()
        existingPmsCloudButton.Text = "Open PMS Cloud Drive"
        existingPmsCloudButton.Width = 190
        existingPmsCloudButton.Height = 30
        existingPmsCloudButton.BackColor = Color.Lime
        AddHandler existingPmsCloudButton.Click, AddressOf OpenExistingPmsCloudDrive
        existingPmsCloudPanel.Controls.Add(existingPmsCloudButton)

        ' The Fill control is added to the tab before the Top panel. WinForms docks later-added
        ' controls first, so the button strip claims its 42-pixel band and the sync control fills
        ' the rest.
        _localSyncBackupControl = New LocalSyncBackupControl()
        _localSyncBackupControl.Dock = DockStyle.Fill
        ' LicenseNo is captured here at build time. SelectCloudDrivesPage assigns it again so each
        ' selection uses the current RegistrationNo.
        _localSyncBackupControl.LicenseNo = RegistrationNo
        ' Delegates bound to JK_FrmCloudBackupAndRestore methods are given to the control, and
        ' restore downloads are pointed at the AutoBackup\Download folder under the application
        ' directory.
        _localSyncBackupControl.ArtifactFactory =
            AddressOf JK_FrmCloudBackupAndRestore.CreateLocalSyncArtifact
        _localSyncBackupControl.RestoreDownloadDirectory = AutoBackupDownloadPath
        _localSyncBackupControl.RestoreCandidate =
            AddressOf JK_FrmCloudBackupAndRestore.RestoreLocalSyncCandidate

        _cloudDrivesPage.Controls.Add(_localSyncBackupControl)
        _cloudDrivesPage.Controls.Add(existingPmsCloudPanel)
        SSTab1.TabPages.Add(_cloudDrivesPage)
        _cloudDrivesPageInstalled = True
    End Sub

    ''' <summary>
    ''' Builds the tab if needed, then returns quietly when the gate kept it from being built.
    ''' Otherwise it selects the provider, switches SSTab1 to the tab and raises the form.
    ''' </summary>
    Public Sub SelectCloudDrivesPage(Optional providerKind As LocalSyncProviderKind = LocalSyncProviderKind.GoogleDrive)
        InstallCloudDrivesPage()

        If Not _cloudDrivesPageInstalled Then
            Return
        End If

        _localSyncBackupControl.LicenseNo = RegistrationNo
        _localSyncBackupControl.SelectProvider(providerKind)
        SSTab1.SelectedTab = _cloudDrivesPage
        Me.BringToFront()
    End Sub

    ''' <summary>
    ''' Records the provider and sets a pending flag. If the form is already visible, the tab is
    ''' selected now and the flag is cleared; otherwise kfrmnewbackup_Shown consumes the request.
    ''' </summary>
    Public Sub PrepareCloudDrivesPage(Optional providerKind As LocalSyncProviderKind = LocalSyncProviderKind.GoogleDrive)
        _requestedCloudProvider = providerKind
        _openCloudDrivesWhenShown = True

        If Me.Visible Then
            SelectCloudDrivesPage(providerKind)
            _openCloudDrivesWhenShown = False
        End If
    End Sub

    ''' <summary>
    ''' Acts only on a pending request from PrepareCloudDrivesPage. Clearing the flag afterwards
    ''' stops a later re-show from forcing the tab again.
    ''' </summary>
    Private Sub kfrmnewbackup_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        If Not _openCloudDrivesWhenShown Then
            Return
        End If

        SelectCloudDrivesPage(_requestedCloudProvider)
        _openCloudDrivesWhenShown = False
    End Sub

    Private Sub OpenExistingPmsCloudDrive(sender As Object, e As EventArgs)
        JK_FrmCloudBackupAndRestore.Show()
        JK_FrmCloudBackupAndRestore.BringToFront()
    End Sub

    ''' <summary>
    ''' Root of the local auto-backup tree, the "AutoBackup" folder inside the application
    ''' directory. Command1_Click creates it together with its Upload and Download subfolders.
    ''' </summary>
    Private ReadOnly Property AutoBackupRootPath As String
        Get
            Return IO.Path.Combine(My.Application.Info.DirectoryPath, "AutoBackup")
        End Get
    End Property

    Private ReadOnly Property AutoBackupDownloadPath As String
        Get
            Return IO.Path.Combine(AutoBackupRootPath, "Download")
        End Get
    End Property

    ''' <summary>
    ''' Counts a zero-byte file as invalid as well as a missing one, so an empty extract is reported
    ''' as a failed restore.
    ''' </summary>
    Private Function FileLooksValid(filePath As String) As Boolean
        Return File.Exists(filePath) AndAlso New FileInfo(filePath).Length > 0
    End Function

    ''' <summary>
    ''' CheckState 1 means Checked, and "  :  " is how an empty "00:00" mask reads. Checking Check5
    ''' fills a default time and also switches on cheRealTime.
    ''' </summary>
    Private Sub Check5_CheckStateChanged(eventSender As System.Object, eventArgs As System.EventArgs) Handles Check5.CheckStateChanged
        On Error Resume Next

        If Check5.CheckState = 1 Then
            If MaskEdBox1.Text = "  :  " Then
                MaskEdBox1.Text = "01:00"
            End If

            If cheRealTime.CheckState = 0 Then
                ' Setting this raises cheRealTime_CheckStateChanged synchronously, which applies
                ' the 00:30 and "2" defaults first. The checks that follow then find the fields
                ' already filled.
                cheRealTime.CheckState = 1
                If MaskRealTime.Text = "  :  " Then
                    MaskRealTime.Text = "00:30"
                End If

                ' Val returns 0 for empty or non-numeric text, so both "" and "abc" are replaced
                ' by "2".
                If Val(TxtTotalFileIn.Text) = 0 Then
                    TxtTotalFileIn.Text = "2"
                End If
            End If
        End If
    End Sub

    Private Sub cheRealTime_CheckStateChanged(eventSender As System.Object, eventArgs As System.EventArgs) Handles cheRealTime.CheckStateChanged
        On Error Resume Next

        If cheRealTime.CheckState = 1 Then
            If MaskRealTime.Text = "  :  " Then
                MaskRealTime.Text = "00:30"
            End If
            If Val(TxtTotalFileIn.Text) = 0 Then
                TxtTotalFileIn.Text = "2"
            End If
        End If
    End Sub


    ''' <summary>
    ''' The mapping is inverted: ticking "don't show" stores "NO" through Sk_SetBackUpStatus, and
    ''' unticking stores "YES".
    ''' </summary>
    Private Sub ChkDontShow_CheckStateChanged(eventSender As System.Object, eventArgs As System.EventArgs) Handles ChkDontShow.CheckStateChanged

        On Error Resume Next

        If ChkDontShow.CheckState = 1 Then
            Sk_SetBackUpStatus("NO")
        Else
            Sk_SetBackUpStatus("YES")
        End If

    End Sub


    Private Sub cmdCloudBackup_Click(eventSender As System.Object, eventArgs As System.EventArgs) Handles cmdCloudBackup.Click

        On Error Resume Next


        JK_FrmCloudBackupAndRestore.Show()

    End Sub


    ''' <summary>
    ''' Combo2 is kept at the same index as Combo1, so the two lists must stay in matching order.
    ''' Label2 and the shared fileName (WArea plus the uppercased entry) follow Combo2's text, and
    ''' an empty entry clears fileName.
    ''' </summary>
    Private Sub Combo1_SelectedIndexChanged(eventSender As System.Object, eventArgs As System.EventArgs) Handles Combo1.SelectedIndexChanged

        On Error Resume Next
        Combo2.SelectedIndex = Combo1.SelectedIndex
        Label2.Text = Combo2.Text
        If Combo2.Text.Trim <> "" Then
            fileName = WArea & "\" & Replace(Combo2.Text.ToUpper, ".accdb", "")
        Else
            fileName = ""
        End If
    End Sub

    Private Sub Combo1_Enter(eventSender As System.Object, eventArgs As System.EventArgs) Handles Combo1.Enter
        On Error Resume Next
        Label2.Text = ""
    End Sub
    Private Sub Combo1_KeyPress(eventSender As System.Object, eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Combo1.KeyPress
        On Error Resume Next
        DateFormatDll.Module1.KeyF(eventArgs)
    End Sub
    ''' <summary>
    ''' Repeats the SelectedIndexChanged logic when focus leaves Combo1, so Label2 and fileName are
    ''' re-synced even if the index never changed through the list.
    ''' </summary>
    Private Sub Combo1_Validating(eventSender As System.Object, eventArgs As System.ComponentModel.CancelEventArgs) Handles Combo1.Validating
        On Error Resume Next
        Combo2.SelectedIndex = Combo1.SelectedIndex
        Label2.Text = Combo2.Text
        If Combo2.Text.Trim <> "" Then
            fileName = WArea & "\" & Replace(Combo2.Text.ToUpper, ".accdb", "")
        Else
            fileName = ""
        End If
    End Sub

    Private Sub Combo2_SelectedIndexChanged(eventSender As System.Object, eventArgs As System.EventArgs) Handles Combo2.SelectedIndexChanged
        On Error Resume Next
        Label2.Text = Combo2.Text
    End Sub

    ''' <summary>
    ''' Copies the chosen item's text into txtmatch. Unlike its neighbours it has no On Error trap.
    ''' </summary>
    Private Sub Combo3_SelectedIndexChanged(eventSender As System.Object, eventArgs As System.EventArgs) Handles Combo3.SelectedIndexChanged
        txtmatch.Text = Combo3.Items(Combo3.SelectedIndex).ToString
    End Sub


    ''' <summary>
    ''' Combo5 mirrors Combo8 by index. Label23 receives the full WArea path, which Command11_Click
    ''' later passes to the repair form as the database to repair.
    ''' </summary>
    Private Sub Combo8_SelectedIndexChanged(eventSender As System.Object, eventArgs As System.EventArgs) Handles Combo8.SelectedIndexChanged
        On Error Resume Next
        Combo5.SelectedIndex = Combo8.SelectedIndex
        If Combo5.Text.Trim <> "" Then
            fileName = WArea & "\" & Replace(Combo5.Text.ToUpper, ".accdb", "")
            Label23.Text = WArea & "\" & Combo5.Text
        Else
            fileName = ""
            Label23.Text = ""
        End If

    End Sub
    Private Sub Combo8_Enter(eventSender As System.Object, eventArgs As System.EventArgs) Handles Combo8.Enter
        On Error Resume Next
        Label23.Text = ""
    End Sub
    ''' <summary>
    ''' Same sync as Combo8_SelectedIndexChanged, repeated when focus leaves the combo.
    ''' </summary>
    Private Sub Combo8_Validating(eventSender As System.Object, eventArgs As System.ComponentModel.CancelEventArgs) Handles Combo8.Validating
        On Error Resume Next
        Combo5.SelectedIndex = Combo8.SelectedIndex
        If Combo5.Text.Trim <> "" Then
            fileName = WArea & "\" & Replace(Combo5.Text.ToUpper, ".accdb", "")
            Label23.Text = WArea & "\" & Combo5.Text
        Else
            fileName = ""
            Label23.Text = ""
        End If

    End Sub

    ''' <summary>
    ''' Restores a backup. The maintenance guard runs before On Error Resume Next, so anything it
    ''' throws is not swallowed here. After that, each failing line is skipped and Err keeps the
    ''' last error for the report at Select_Case_Exit.
    ''' </summary>
    Private Sub Command1_Click(eventSender As System.Object, eventArgs As System.EventArgs) Handles Command1.Click

        If Not JK_CanRunServerDatabaseMaintenance("Database Restore", True) Then
            Exit Sub
        End If

        On Error Resume Next

        'created for showinf Answer
        Dim Dr1 As MsgBoxResult 'created for showinf Answer
        Dim K As Integer
        Dim cloudFileName As String = String.Empty
        Dim PackageName As String = String.Empty
        Dim LicenseRemoteNo As String = String.Empty
        Dim asCloudBackup As New pmsCommonNet4.clsPMSCloud
        Dim asCloudResp As String = String.Empty
        Dim ZipStatus As Boolean
        Dim rsZipFilePath As String = String.Empty

        ' Combo1 holds the file name to restore as; the cloud path later checks that this exact
        ' name exists in WArea.
        If Combo1.Text = "" Then
            MsgBox("Select Restore As ", MsgBoxStyle.Information)
            CType(Combo1, System.Windows.Forms.Control).Focus()
            GoTo Select_Case_Exit
        End If

        ' Creating the folders is a no-op when they already exist. It guarantees the download
        ' target exists before any transfer.
        Directory.CreateDirectory(AutoBackupRootPath)
        Directory.CreateDirectory(Path.Combine(AutoBackupRootPath, "Upload"))
        Directory.CreateDirectory(AutoBackupDownloadPath)

        ' A visible MSHFlexGrid3 selects cloud restore; otherwise the local grid MSHFlexGrid1 goes
        ' to K_RestoreFile.
        If MSHFlexGrid3.Visible = True Then
            Command1.Text = "Please Wait..."
            Command1.Enabled = False

            ' K is -1 when no row is marked and 0 when the grid has no search results. Any other
            ' value is the grid row to restore.
            K = JK_RestoreForSingleCloud(MSHFlexGrid3)

            If K = -1 Then
                MsgBox("Select any file by press F2 Key")
            ElseIf K = 0 Then
                MsgBox("For Search files click on Search Button")
            Else
                ' A No answer jumps to the exit label, which still resets the button.
                Dr1 = MsgBox("Be Careful " & Chr(13) & "Current Data May Be Lost! " & Chr(13) & "Are you sure to restore selected file ", vbQuestion + vbYesNo)
                If Dr1 = vbNo Then GoTo Select_Case_Exit
                If RegistrationNo = "" Then
                    MsgBox("No Registration found for PMS!", vbInformation, "PMS Registration")
                    GoTo Select_Case_Exit
                End If
                ' Column 1 may hold a full local path, so the download-folder prefix is stripped
                ' to leave the remote file name.
                cloudFileName = Replace(MSHFlexGrid3.TextMatrix(K, 1), AutoBackupDownloadPath + "\", "")

                PackageName = AutoBackupDownloadPath
                ' License number fallback order: grid column 6, then Combo4, then RegistrationNo.
                ' The first non-empty value is sent with the download.
                LicenseRemoteNo = MSHFlexGrid3.TextMatrix(K, 6)
                If LicenseRemoteNo = "" Then LicenseRemoteNo = Combo4.Text
                If LicenseRemoteNo = "" Then LicenseRemoteNo = RegistrationNo
                asCloudResp = asCloudBackup.asDownLoadFiles(cloudFileName, PackageName, LicenseRemoteNo, Command1)

                ' The response is compared case-insensitively; any text other than "OK" is shown
                ' to the user as the reason.
                If asCloudResp.ToUpper = "OK" Then
                    ' Success needs both a True extract status and a non-empty WArea\<Combo1 text>
                    ' file. A zip that extracts under a different name is reported as failed.
                    ZipStatus = asCloudBackup.asExtractFile(Path.Combine(PackageName, cloudFileName), WArea)
                    rsZipFilePath = Path.Combine(WArea, Combo1.Text.Trim)

                    If ZipStatus AndAlso FileLooksValid(rsZipFilePath) Then
                        MsgBox("Restore Successfull!", vbInformation, "PMS Cloud Restore")
                    Else
                        MsgBox("Restore Failed! Extracted file not found or invalid.", vbInformation, "PMS Cloud Restore")
                    End If
                Else
                    MsgBox("Restore not completed successfully! Reason is as follows: " & vbNewLine & vbNewLine & "Reason: " & asCloudResp)
                End If
            End If

        Else
            K_RestoreFile(MSHFlexGrid1, 0)
        End If

' Every path, including early GoTo exits, ends here. Any error left in Err by the resumed lines is
' shown once and cleared, and the button and cursor are restored.
Select_Case_Exit:
        If Err.Number Then
            MsgBox(Err.Description, vbInformation, "Backup Restore")
            Err.Clear()
        End If

        Command1.Text = "Restore"
        Command1.Enabled = True
        Cursor.Current = System.Windows.Forms.Cursors.Default
    End Sub


    ''' <summary>
    ''' The focused button turns Red and goes back to Lime on Leave; Command2 and Command3 follow
    ''' the same pattern.
    ''' </summary>
    Private Sub Command1_Enter(eventSender As System.Object, eventArgs As System.EventArgs) Handles Command1.Enter
        On Error Resume Next
        Command1.BackColor = System.Drawing.Color.Red
    End Sub

    Private Sub Command1_Leave(eventSender As System.Object, eventArgs As System.EventArgs) Handles Command1.Leave
        On Error Resume Next
        Command1.BackColor = System.Drawing.Color.Lime
    End Sub
    ''' <summary>
    ''' Opens the folder dialog at txtAltpath when that folder exists, otherwise at the current
    ''' directory. The path is written back only when the user presses OK.
    ''' </summary>
    Private Sub Command10_Click(eventSender As System.Object, eventArgs As System.EventArgs) Handles Command10.Click
        On Error Resume Next


        Dim fso As New IWshRuntimeLibrary.FileSystemObject
        Dim clsFolder As New FolderBrowserDialog


        clsFolder.RootFolder = Environment.SpecialFolder.MyComputer
        clsFolder.SelectedPath = Environment.CurrentDirectory
        If txtAltpath.Text.Trim <> "" Then
            If Directory.Exists(txtAltpath.Text.Trim) = True Then
                clsFolder.SelectedPath = txtAltpath.Text.Trim
            End If
        End If


        clsFolder.Description = "Select a Directory"
        clsFolder.ShowNewFolderButton = True


        If clsFolder.ShowDialog() = DialogResult.OK Then
            txtAltpath.Text = clsFolder.SelectedPath
        End If
        fso = Nothing
        clsFolder.Dispose()

    End Sub

    ''' <summary>
    ''' With no database in Combo5, the repair form opens modally with an empty path for the user to
    ''' fill. Otherwise the form stays hidden and asCompactAndRepairtDatabase runs directly on
    ''' Label23's path. The button shows "Wait...." during both paths, and the form is closed
    ''' afterwards.
    ''' </summary>
    Private Sub Command11_Click(eventSender As System.Object, eventArgs As System.EventArgs) Handles Command11.Click
        On Error Resume Next


        If Combo5.Text = "" Then
            fileName = ""
            Command11.Text = "Wait...."
            Command11.Enabled = False
            asFrmCompactRepair.Text1.Text = ""
            asFrmCompactRepair.TopMost = True
            asFrmCompactRepair.ShowDialog()
            Command11.Text = "Adv Repair"
            Command11.Enabled = True
        Else
            asFrmCompactRepair.TopMost = False
            asFrmCompactRepair.Hide()
            asFrmCompactRepair.Text1.Text = Label23.Text
            Command11.Text = "Wait...."
            Command11.Enabled = False
            asFrmCompactRepair.asCompactAndRepairtDatabase()
            Command11.Text = "Adv Repair"
            Command11.Enabled = True
        End If

        asFrmCompactRepair.Close()
    End Sub
    ''' <summary>
    ''' Same folder picker as Command10_Click, seeded from and written back to txtautobackupPath.
    ''' </summary>
    Private Sub Command12_Click(eventSender As System.Object, eventArgs As System.EventArgs) Handles Command12.Click
        On Error Resume Next


        Dim fso As New IWshRuntimeLibrary.FileSystemObject
        Dim clsFolder As New FolderBrowserDialog


        clsFolder.RootFolder = Environment.SpecialFolder.MyComputer
        clsFolder.SelectedPath = Environment.CurrentDirectory
        If txtautobackupPath.Text.Trim <> "" Then
            If Directory.Exists(txtautobackupPath.Text.Trim) = True Then
                clsFolder.SelectedPath = txtautobackupPath.Text.Trim
            End If
        End If


        clsFolder.Description = "Select a Directory"
        clsFolder.ShowNewFolderButton = True


        If clsFolder.ShowDialog() = DialogResult.OK Then
            txtautobackupPath.Text = clsFolder.SelectedPath
        End If
        fso = Nothing
        clsFolder.Dispose()
    End Sub
    ''' <summary>
    ''' Deletes the files marked in MSHFlexGrid2, then calls Command7_Click directly so the grid is
    ''' rebuilt without the removed entries.
    ''' </summary>
    Private Sub Command2_Click(eventSender As System.Object, eventArgs As System.EventArgs) Handles Command2.Click
        On Error Resume Next
        K_DeleteFile(MSHFlexGrid2)
        Cursor.Current = System.Windows.Forms.Cursors.Default
        Command7_Click(Command7, New System.EventArgs())
    End Sub

    Private Sub Command2_Enter(eventSender As System.Object, eventArgs As System.EventArgs) Handles Command2.Enter
        On Error Resume Next
        Command2.BackColor = System.Drawing.Color.Red
    End Sub

    Private Sub Command2_Leave(eventSender As System.Object, eventArgs As System.EventArgs) Handles Command2.Leave
        On Error Resume Next
        Command2.BackColor = System.Drawing.Color.Lime
    End Sub

    ''' <summary>
    ''' Publishes this instance through ActiveInstance once its window handle exists, which
    ''' InvokeRequired and Invoke need.
    ''' </summary>
    Private Sub kfrmnewbackup_HandleCreated(sender As Object, e As EventArgs) Handles Me.HandleCreated
        ActiveInstance = Me
    End Sub


    Private Sub Command3_Enter(eventSender As System.Object, eventArgs As System.EventArgs) Handles Command3.Enter
        On Error Resume Next
        Command3.BackColor = System.Drawing.Color.Red
    End Sub
    Private Sub Command3_Leave(eventSender As System.Object, eventArgs As System.EventArgs) Handles Command3.Leave
        On Error Resume Next
        Command3.BackColor = System.Drawing.Color.Lime
    End Sub

    ''' <summary>
    ''' Shared pattern for the UI-update methods below. Called from a worker thread, the method
    ''' re-enters itself on the UI thread through Invoke, which blocks until it finishes, and then
    ''' exits so the body runs only once.
    ''' </summary>
    Public Sub SetBackupCommandEnabled(enabled As Boolean)
        If InvokeRequired Then
            Invoke(New Action(Of Boolean)(AddressOf SetBackupCommandEnabled), enabled)
            Exit Sub
        End If

        Command3.Enabled = enabled
    End Sub

    ''' <summary>
    ''' A progressValue of -1 (the default) changes only the text. Other values are clamped to the
    ''' bar's range, so 150 on a 0–100 bar becomes 100.
    ''' </summary>
    Public Sub SetBackupProgressState(statusText As String, Optional progressValue As Integer = -1)
        If InvokeRequired Then
            Invoke(New Action(Of String, Integer)(AddressOf SetBackupProgressState), statusText, progressValue)
            Exit Sub
        End If

        ProgressBar1.Visible = True
        lblStatus.Visible = True

        If progressValue >= 0 Then
            If progressValue < ProgressBar1.Minimum Then progressValue = ProgressBar1.Minimum
            If progressValue > ProgressBar1.Maximum Then progressValue = ProgressBar1.Maximum
            ProgressBar1.Value = progressValue
        End If

        lblStatus.Text = statusText
        ' Centers the label over the bar's width: a 300-pixel bar and a 120-pixel label give Left
        ' 90. Math.Max keeps a wider label from getting a negative offset.
        lblStatus.Left = Math.Max(0, (ProgressBar1.Width - lblStatus.Width) \ 2)

        ' The explicit Refresh calls repaint at once, because callers may keep the UI thread busy
        ' between updates.
        lblStatus.Refresh()
        ProgressBar1.Refresh()
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Sets the 0–100 range that the percent values from Zip_SaveProgress and ProgressBar1Update
    ''' expect.
    ''' </summary>
    Public Sub ResetBackupProgress()
        If InvokeRequired Then
            Invoke(New Action(AddressOf ResetBackupProgress))
            Exit Sub
        End If

        ProgressBar1.Visible = True
        lblStatus.Visible = True
        ProgressBar1.Minimum = 0
        ProgressBar1.Maximum = 100
        ProgressBar1.Value = 0
    End Sub

    ''' <summary>
    ''' Hides the bar and label and also puts the bar back to Continuous style.
    ''' </summary>
    Public Sub HideBackupProgress()
        If InvokeRequired Then
            Invoke(New Action(AddressOf HideBackupProgress))
            Exit Sub
        End If

        ProgressBar1.Visible = False
        ProgressBar1.Style = ProgressBarStyle.Continuous
        lblStatus.Visible = False
    End Sub

    ''' <summary>
    ''' A blank or whitespace title calls MsgBox without a title argument.
    ''' </summary>
    Public Sub ShowBackupMessage(messageText As String, style As MsgBoxStyle, Optional title As String = "")
        If InvokeRequired Then
            Invoke(New Action(Of String, MsgBoxStyle, String)(AddressOf ShowBackupMessage), messageText, style, title)
            Exit Sub
        End If

        If title.Trim = "" Then
            MsgBox(messageText, style)
        Else
            MsgBox(messageText, style, title)
        End If
    End Sub
    ''' <summary>
    ''' Handler for Ionic.Zip SaveProgress events; it uses only the Started, AfterWriteEntry and
    ''' Completed event types. The time estimates depend on zipStartTime being set before saving
    ''' begins.
    ''' </summary>
    Public Sub Zip_SaveProgress(sender As Object, e As Ionic.Zip.SaveProgressEventArgs)
        If InvokeRequired Then
            Invoke(New Action(Of Object, Ionic.Zip.SaveProgressEventArgs)(AddressOf Zip_SaveProgress), sender, e)
            Exit Sub
        End If

        If e.EventType = Ionic.Zip.ZipProgressEventType.Saving_Started Then
            ' Raises the bar to 1 only if it is still at 0, so the start is visible without moving
            ' progress that already exists backwards.
            If ProgressBar1.Value < 1 Then
                SetBackupProgressState("Writing zip backup...", 1)
            Else
                SetBackupProgressState("Writing zip backup...")
            End If
            Application.DoEvents()

        ElseIf e.EventType = Ionic.Zip.ZipProgressEventType.Saving_AfterWriteEntry Then
            If e.EntriesTotal > 0 Then
                ' Progress is counted by entries, not bytes. For 3 of 12 entries saved, CInt gives
                ' 25.
                Dim percent As Integer = CInt((e.EntriesSaved / e.EntriesTotal) * 100)

                Dim elapsed As TimeSpan = DateTime.Now - zipStartTime
                If percent = 0 Then percent = 1   ' Avoid divide by zero

                ' Estimate total time in seconds
                Dim estimatedTotalSeconds As Double = (elapsed.TotalSeconds / percent) * 100
                Dim estimatedLeftSeconds As Double = estimatedTotalSeconds - elapsed.TotalSeconds
                If estimatedLeftSeconds < 0 Then estimatedLeftSeconds = 0

                Dim estimatedLeft As TimeSpan = TimeSpan.FromSeconds(estimatedLeftSeconds)

                SetBackupProgressState(
            $"{e.CurrentEntry.FileName}  ({percent}%)" &
            $" | Time Left: {estimatedLeft:mm\:ss}",
            percent)
                Application.DoEvents()
            End If

        ElseIf e.EventType = Ionic.Zip.ZipProgressEventType.Saving_Completed Then
            SetBackupProgressState("Backup completed (100%)", 100)
            Application.DoEvents()
        End If
    End Sub
    ''' <summary>
    ''' Progress is counted by bytes copied. For 50 of 200 units after 10 s, the estimated total is
    ''' 40 s, 30 s are left, and percent is 25.
    ''' </summary>
    Public Sub ProgressBar1Update(startTime As DateTime, copiedSize As Double, totalSize As Double, fn As String)
        If InvokeRequired Then
            Invoke(New Action(Of DateTime, Double, Double, String)(AddressOf ProgressBar1Update),
               startTime, copiedSize, totalSize, fn)
            Exit Sub
        End If

        ' A startTime more than a day old, such as an unset DateTime, is replaced by now, so
        ' elapsed starts at zero.
        If startTime.AddDays(1) < DateTime.Now Then startTime = DateTime.Now

        ' Skips the update when either size is zero or negative, which also avoids dividing by
        ' zero below.
        If copiedSize <= 0 OrElse totalSize <= 0 Then Exit Sub

        Dim elapsed As TimeSpan = DateTime.Now - startTime
        Dim estimatedTotalSeconds As Double = elapsed.TotalSeconds / copiedSize * totalSize
        Dim estimatedLeftSeconds As Double = estimatedTotalSeconds - elapsed.TotalSeconds
        If estimatedLeftSeconds < 0 Then estimatedLeftSeconds = 0

        Dim trueLeft As TimeSpan = TimeSpan.FromSeconds(estimatedLeftSeconds)
        Dim percent As Integer = CInt((copiedSize / totalSize) * 100)

        ' Clamped because copiedSize can exceed totalSize, and the bar would reject values above
        ' 100.
        If percent < 0 Then percent = 0
        If percent > 100 Then percent = 100

        SetBackupProgressState($"Copying : {fn} ({percent}%)  |  Time Left: {trueLeft:mm\:ss}", percent)
        Application.DoEvents()
    End Sub

    Private Sub CommandButton_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command8.Enter, Commandx.Enter
        On Error Resume Next
        ' The focused button turns Red and turns back on Leave, as for Command1.
        CType(eventSender, System.Windows.Forms.Button).BackColor = System.Drawing.Color.Red
    End Sub
    Private Sub CommandButton_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command8.Leave, Commandx.Leave
        On Error Resume Next
        CType(eventSender, System.Windows.Forms.Button).BackColor = System.Drawing.Color.Lime
    End Sub

    ' The "8" beside the current backup path picks its folder, as Command10 does for the other path.
    Private Sub Command9_Click(eventSender As System.Object, eventArgs As System.EventArgs) Handles Command9.Click
        ' Seeds the dialog from txtcurrentpath when that folder exists and writes the choice back
        ' only on OK.
        On Error Resume Next
        Dim clsFolder As New FolderBrowserDialog
        clsFolder.RootFolder = Environment.SpecialFolder.MyComputer
        clsFolder.SelectedPath = Environment.CurrentDirectory
        If txtcurrentpath.Text.Trim <> "" AndAlso Directory.Exists(txtcurrentpath.Text.Trim) Then clsFolder.SelectedPath = txtcurrentpath.Text.Trim
        clsFolder.Description = "Select a Directory"
        clsFolder.ShowNewFolderButton = True
        If clsFolder.ShowDialog() = DialogResult.OK Then txtcurrentpath.Text = clsFolder.SelectedPath
        clsFolder.Dispose()
    End Sub
    ''' <summary>
    ''' Closes the form; the Enter/Leave handlers above also color this button.
    ''' </summary>
    Private Sub Commandx_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Commandx.Click
        On Error Resume Next
        Me.Close()
    End Sub
End Class
