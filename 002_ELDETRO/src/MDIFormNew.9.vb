' Drives the main MDI window's marquee mode menus, several menu handlers and the staged startup
' sequence. Each scroll-mode handler toggles one mode: it stores the scrollexpiry flag in
' Mytable328, refreshes the marquee config cache, and either stops the marquee or reloads it. Load
' applies menu rights, starts BackgroundWorker4 and calls ContinueMDIForm1Load. That method opens
' the database, sets menus from operator rights and Parameter2 switches, and refreshes helper
' executables before queuing primary startup. Primary and deferred startup run as chains of
' BeginInvoke calls driven by the startup step counters, so the window keeps painting between
' stages. A worker thread hands control back through ResumeDeferredStartupAfterMissingInvoice.
Imports PMSWNET.JK_ModStockVatUpdation
Imports System.Data.OleDb
Imports System.Threading
Imports PmsGuidSourceNet4
Imports MDIFormNewStartupWorkflow
Imports PmsUserRightsNet4.Sk_ModOperator

Partial Class MDIFormNew
    Inherits System.Windows.Forms.Form

    Public WithEvents BackgroundWorker4 As System.ComponentModel.BackgroundWorker
    Public WithEvents SupplierReportToolStripMenuItem As ToolStripMenuItem
    Public WithEvents mnuProductionSection As ToolStripMenuItem

    ''' <summary>
    ''' Toggles the Scroll_Out marquee mode. When the item is already checked it clears the stored
    ''' flag and stops the marquee. Otherwise it needs a marquee connection for that option before
    ''' changing anything, so a failed connection leaves both the menu and the stored flag as they
    ''' were.
    ''' </summary>
    Public Sub mnuutlscrollpout_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuutlscrollpout.Click
        On Error Resume Next
        ' This busy snapshot is taken on entry, before the mode changes, and the checked branch
        ' uses it at the end.
        Dim valueChangeInProgress As Boolean = marqueeReloadInProgress OrElse marqueeRefreshInProgress OrElse marqueeWorkerBusy
        If mnuutlscrollpout.Checked = True Then
            ' Unchecking clears the pending-reload flag that the checked branch sets.
            marqueeModeReloadPending = False
            mnuutlscrollpout.Checked = False
            ' Update writes scrollexpiry into the current Mytable328 row. The cache sync that
            ' follows must come after Update so that it reads the saved value.
            Mytable328.Edit()
            Mytable328.Fields("scrollexpiry").Value = False
            Mytable328.Update(1, False)
            SyncMarqueeConfigCacheFromTable()
            StopHighlightedPointMarquee()
        Else
            ' The cooldown is stamped here and again after the save, so the two-second window ends
            ' two seconds after the change completes.
            marqueeModeChangeCooldownUntil = DateAdd(DateInterval.Second, 2, Now)
            If Not EnsureMarqueeConnectionForSelection(pmsMarqueeNet4.ScrollOption.ScrollOptionEnum.Scroll_Out) Then Exit Sub
            marqueeModeReloadPending = True
            Mytable328.Edit()
            Mytable328.Fields("scrollexpiry").Value = True
            Mytable328.Update(1, False)
            SyncMarqueeConfigCacheFromTable()
            mnuutlscrollpout.Checked = True
            ' Only one scroll mode stays checked: the other mode items and mnuimpdate are cleared.
            mnuutlscrollexp.Checked = False
            mnuutlscrollsout.Checked = False
            mnuutlscrollshortlist.Checked = False
            mnuimpdate.Checked = False
            ' Picture1 and WebBrowser1 are the same pair that startup shows or hides according to
            ' GetMarqueeScrollEnabled.
            Picture1.Visible = True
            WebBrowser1.Visible = True
            marqueeModeChangeCooldownUntil = DateAdd(DateInterval.Second, 2, Now)
            ' If a reload, refresh or worker was busy at entry, the new mode is stored and
            ' marqueeModeReloadPending stays True, but pmsCallMarquee is not called here.
            If valueChangeInProgress Then Exit Sub
            pmsCallMarquee(True, False)
        End If
    End Sub

    ''' <summary>
    ''' Same toggle as the Scroll_Out handler, but it checks the connection for the shortCode option
    ''' and marks mnuutlscrollshortlist.
    ''' </summary>
    Public Sub mnuutlscrollshortlist_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuutlscrollshortlist.Click
        On Error Resume Next
        Dim valueChangeInProgress As Boolean = marqueeReloadInProgress OrElse marqueeRefreshInProgress OrElse marqueeWorkerBusy
        If mnuutlscrollshortlist.Checked = True Then
            marqueeModeReloadPending = False
            mnuutlscrollshortlist.Checked = False
            Mytable328.Edit()
            Mytable328.Fields("scrollexpiry").Value = False
            Mytable328.Update(1, False)
            SyncMarqueeConfigCacheFromTable()
            StopHighlightedPointMarquee()
        Else
            marqueeModeChangeCooldownUntil = DateAdd(DateInterval.Second, 2, Now)
            If Not EnsureMarqueeConnectionForSelection(pmsMarqueeNet4.ScrollOption.ScrollOptionEnum.shortCode) Then Exit Sub
            marqueeModeReloadPending = True
            Mytable328.Edit()
            Mytable328.Fields("scrollexpiry").Value = True
            Mytable328.Update(1, False)
            SyncMarqueeConfigCacheFromTable()
            mnuutlscrollshortlist.Checked = True
            mnuutlscrollpout.Checked = False
            mnuutlscrollexp.Checked = False
            mnuutlscrollsout.Checked = False
            mnuimpdate.Checked = False
            Picture1.Visible = True
            WebBrowser1.Visible = True
            marqueeModeChangeCooldownUntil = DateAdd(DateInterval.Second, 2, Now)
            If valueChangeInProgress Then Exit Sub
            pmsCallMarquee(True, False)
        End If
    End Sub

    ''' <summary>
    ''' Same toggle as the Scroll_Out handler, but it checks the connection for the FullColor option
    ''' and marks mnuutlscrollsout.
    ''' </summary>
    Public Sub mnuutlscrollsout_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuutlscrollsout.Click
        On Error Resume Next
        Dim valueChangeInProgress As Boolean = marqueeReloadInProgress OrElse marqueeRefreshInProgress OrElse marqueeWorkerBusy
        If mnuutlscrollsout.Checked = True Then
            marqueeModeReloadPending = False
            mnuutlscrollsout.Checked = False
            Mytable328.Edit()
            Mytable328.Fields("scrollexpiry").Value = False
            Mytable328.Update(1, False)
            SyncMarqueeConfigCacheFromTable()
            StopHighlightedPointMarquee()
        Else
            marqueeModeChangeCooldownUntil = DateAdd(DateInterval.Second, 2, Now)
            If Not EnsureMarqueeConnectionForSelection(pmsMarqueeNet4.ScrollOption.ScrollOptionEnum.FullColor) Then Exit Sub
            marqueeModeReloadPending = True
            Mytable328.Edit()
            Mytable328.Fields("scrollexpiry").Value = True
            Mytable328.Update(1, False)
            SyncMarqueeConfigCacheFromTable()
            mnuutlscrollsout.Checked = True
            mnuutlscrollexp.Checked = False
            mnuutlscrollpout.Checked = False
            mnuutlscrollshortlist.Checked = False
            mnuimpdate.Checked = False
            Picture1.Visible = True
            WebBrowser1.Visible = True
            marqueeModeChangeCooldownUntil = DateAdd(DateInterval.Second, 2, Now)
            If valueChangeInProgress Then Exit Sub
            pmsCallMarquee(True, False)
        End If
    End Sub

    ''' <summary>
    ''' These handlers only store a numeric code in Menu12, Menu8 or Menu7.
    ''' </summary>
    Private Sub mnuacccredel_Click()
        On Error Resume Next
        Menu12 = 8403
    End Sub
    Public Sub mnuacccreedit_Click()
        On Error Resume Next
        Menu12 = 8402
    End Sub
    Public Sub mnuaccmoneyedit_Click()
        On Error Resume Next
        Menu8 = 8012
    End Sub
    Public Sub mnuaccountaccgropycre_Click()
    End Sub

    ''' <summary>
    ''' Opens the money receipt form after logging the menu to the recent-used files. In
    ''' multi-window mode it always creates a new Form8. Otherwise the first |PMS| field from
    ''' asCheckFormIsOpened decides. If it is 1, the form is open: it is activated if it is not the
    ''' active form, and if it is, asSetMultiWindowAuto decides whether a second copy opens or the
    ''' handler exits. If it is 0, a new copy opens when asSetMultiWindowAuto agrees, else the
    ''' default My.Forms instance is used. Any other value gives a new instance.
    ''' </summary>
    Public Sub mnuaccmoneyent_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuaccmoneyent.Click
        On Error Resume Next
        Menu_Renamed = 801
        pmsRmapp.jkWriteRmwFiles("Money Receipt", "mnuaccmoneyent_Click", My.Application.Info.DirectoryPath, "MDI", 1)
        asCreateFileForRecentUsedMenu("Money Receipt", "mnuaccmoneyent_Click", "MDI", 1)
        ' frmMDI is typed Object, so Form8 members such as Text2 are resolved late, at run time.
        Dim frmMDI As New Object
        If UseMultiWindow = True Then
            frmMDI = New Form8
        Else
            Dim status As String = asCheckFormIsOpened("Form8")
            Dim str() As String = Split(status, "|PMS|")
            If Val(str(0)) = 1 Then
                If UCase(ActiveForm.Name) <> UCase("Form8") Then
                    asSetFormActivate("Form8")
                Else
                    If asSetMultiWindowAuto("Form8", "MONEY RECEIPT") = True Then
                        frmMDI = New Form8
                    Else
                        Exit Sub
                    End If
                End If
            ElseIf Val(str(0)) = 0 Then
                If asSetMultiWindowAuto("Form8", "MONEY RECEIPT") = True Then
                    frmMDI = New Form8
                Else
                    frmMDI = My.Forms.Form8
                End If
            Else
                frmMDI = New Form8
            End If
            frmMDI.BringToFront()
        End If
        ' Operator rights for mnuaccmoneyent are applied before the form is parented and filled.
        ' The date box gets today's date in dd/MM/yyyy before ShowMoney runs.
        Call Sk_GetMenuRight(mnuaccmoneyent, frmMDI, 0, 0)
        frmMDI.MdiParent = Me
        frmMDI.Text2.Text = Format(Now, "dd/MM/yyyy")
        ShowMoney(frmMDI, 0, "")
    End Sub

    Public Sub mnuaccvocmainedit_Click()
        On Error Resume Next
        Menu7 = 8012
    End Sub

    Private Sub mnucrecompdel_Click()
        On Error Resume Next
        Dim frmcrecompdel As Object
        frmcrecompdel.Show()
    End Sub

    Private Sub mnucrecompedit_Click()
        On Error Resume Next
        Dim frmcrecompedit As Object
        frmcrecompedit.Show()
    End Sub

    Public Sub mnucrecompent_Click()
        On Error Resume Next
        Dim frmcrecompent As Object
        frmcrecompent.Show()
    End Sub

    ''' <summary>
    ''' This uses the default form instance, so repeated clicks move the same window to the top-left
    ''' corner instead of opening another.
    ''' </summary>
    Public Sub mnucredis_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnucredis.Click
        On Error Resume Next
        With SK_FrmDiscountMaster
            .MdiParent = Me
            .Left = 0
            .Top = 0
            .BringToFront()
            .Show()
        End With
    End Sub

    ''' <summary>
    ''' Same default-instance handling as the discount master, here for the scheme master.
    ''' </summary>
    Public Sub mnucrescheme_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnucrescheme.Click
        On Error Resume Next
        With SK_FrmSchemeMaster
            .MdiParent = Me
            .Left = 0
            .Top = 0
            .BringToFront()
            .Show()
        End With
    End Sub

    Private Sub mnucretaxmodi_Click()
        On Error Resume Next
    End Sub

    Private Sub mnucreunitdel_Click()
        On Error Resume Next
        Dim Frmunitdel As Object
        Frmunitdel.Show()
    End Sub

    Private Sub mnucreunitmodi_Click()
        On Error Resume Next
        Dim Frmunitmodi As Object
        Frmunitmodi.Show()
    End Sub

    ''' <summary>
    ''' A single rights check is shared by all nine server-maintenance items. tsmMultiUtility itself
    ''' is always enabled.
    ''' </summary>
    Private Sub JK_ApplyServerMaintenanceUiState()
        Dim canRunServerMaintenance As Boolean = Module1.JK_CanRunServerDatabaseMaintenance("Database Maintenance", False)
        tsmMultiUtility.Enabled = True
        mnuutlrepair.Enabled = canRunServerMaintenance
        mnuutldbcopy.Enabled = canRunServerMaintenance
        InvoiceReArrange.Enabled = canRunServerMaintenance
        mnuutlrestorefull.Enabled = canRunServerMaintenance
        mnuutlrestoredate.Enabled = canRunServerMaintenance
        mnuCopy.Enabled = canRunServerMaintenance
        mnuserviceclear.Enabled = canRunServerMaintenance
        mnuservicecleardata.Enabled = canRunServerMaintenance
        mnuserviceclose.Enabled = canRunServerMaintenance
    End Sub

    ''' <summary>
    ''' Adds the selective recovery item once; the Nothing check makes later calls return at once.
    ''' The item goes right after mnuutlrestoredate, for example at index 4 if that item is at index
    ''' 3. If mnuutlrestoredate is not in the list, IndexOf gives -1 and the item is appended.
    ''' </summary>
    Private Sub JK_InstallSelectiveDataRecoveryMenu()
        If mnuSelectiveDataRecovery IsNot Nothing Then Exit Sub

        mnuSelectiveDataRecovery = New ToolStripMenuItem()
        mnuSelectiveDataRecovery.Name = "mnuSelectiveDataRecovery"
        mnuSelectiveDataRecovery.Text = "Advanced Mode - Selective Data Recovery"
        mnuSelectiveDataRecovery.ToolTipText = "Preview and selectively recover Purchase data with backup, rollback, and no-Stock verification."
        mnuSelectiveDataRecovery.Tag = CStr(1)
        mnuSelectiveDataRecovery.Enabled = Module1.JK_CanRunServerDatabaseMaintenance("Selective Data Recovery", False)
        AddHandler mnuSelectiveDataRecovery.Click, AddressOf mnuSelectiveDataRecovery_Click

        Dim insertAt As Integer = mnuutlbackup.DropDownItems.IndexOf(mnuutlrestoredate)
        If insertAt < 0 Then
            mnuutlbackup.DropDownItems.Add(mnuSelectiveDataRecovery)
        Else
            mnuutlbackup.DropDownItems.Insert(insertAt + 1, mnuSelectiveDataRecovery)
        End If
    End Sub

    ''' <summary>
    ''' Rights are checked again at click time, this time with True as the second argument rather
    ''' than the False used to enable the item. The form is shown modally, and Using disposes it
    ''' after the dialog closes.
    ''' </summary>
    Private Sub mnuSelectiveDataRecovery_Click(sender As Object, e As EventArgs)
        If Not Module1.JK_CanRunServerDatabaseMaintenance("Selective Data Recovery", True) Then Exit Sub

        Using frm As New FrmSelectiveDataRecovery()
            frm.ShowDialog(Me)
        End Using
    End Sub


    ''' <summary>
    ''' On Error Resume Next lets the later steps run even if an earlier one fails.
    ''' BackgroundWorker4 starts before ContinueMDIForm1Load, so its work runs alongside the rest of
    ''' the load.
    ''' </summary>
    Public Sub MDIForm1_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        On Error Resume Next
        InstallBackupCenterMenu()
        JK_ApplyServerMaintenanceUiState()

        GlobalHelpLauncher.Initialize()

        ' This is a shared setting, so cross-thread control access checks are off for every
        ' control in the process.
        Control.CheckForIllegalCrossThreadCalls = False
        frmLogin.Hide()

        RefreshMdiClientSurface()
        Me.Refresh()
        ApplyPmsAdvanceButtonTheme()
        InitializePmsMemoryModeControl()
        BackgroundWorker4.RunWorkerAsync()

        Call rKCheckkhuhiEntryType()

        ContinueMDIForm1Load()


    End Sub

    ''' <summary>
    ''' The database is opened first because everything below reads from it. zeroPos is 100 minus
    ''' the title length: a 40-character title gives 60, the width used to right-align the date and
    ''' time string. The window text is the title alone.
    ''' </summary>
    Private Sub ContinueMDIForm1Load()
        On Error Resume Next

        Dbopen()
        SaleLoyaltyDispatcher.RefreshClientLoyaltyState(ADOStrcnn)

        Tag = 1
        Menu_Renamed = 0
        Dim str As Object = My.Application.Info.Title & " ( " & GetCompanyInfoText(True) & " )"
        Dim Mylen As Object = Len(str)

        Dim zeroPos As Short = (100 - Mylen)
        Dim s As String = Format(Today, "dd/MM/yy") & "  " & Format(Now, "hh:mm:ss tt")
        Dim newtitlewithdateandtime As String = AlignRight(s, zeroPos)
        Text = str
        MDiMenuOff()

        ' Operator-specific menus load only when jk_Return_Group returns non-zero, and they load
        ' after MDiMenuOff has run.
        Dim result As Object = jk_Return_Group(LoginOperator)
        If result <> 0 Then
            Call SK_LoadOperatorMenu(LoginOperator, Me, G_Con)
        End If
        JK_InstallSelectiveDataRecoveryMenu()
        TryInitializePmsUserRights(False)


        Load_MDIMENU = True
        mnuempservice.Visible = False
        mnuempservice.Enabled = False
        ' Employee services stay hidden unless a ShowEmpServices row has FieldValue1 equal to 1;
        ' EmpServiceSettings runs only in that case. If no row exists, the menu stays hidden.
        Dim rs1 As New ADODB.Recordset
        rs1.Open("select * from Parameter2 where FieldName1 ='ShowEmpServices'", G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
        If rs1.RecordCount > 0 Then
            If Val(rs1.Fields("FieldValue1").Value) = 1 Then
                mnuempservice.Visible = True
                mnuempservice.Enabled = True
                EmpServiceSettings()
            Else
                mnuempservice.Visible = False
                mnuempservice.Enabled = False
            End If
        End If
        rs1.Close()

        DotNetVal = "4.0"
        SupplierReportToolStripMenuItem.Visible = False
        SupplierReportToolStripMenuItem.Enabled = False
        ' sectorid stays 0 when Mytable1000 is empty or its sectorid is null.
        Dim sectorid As New Integer
        sectorid = 0
        If Mytable1000.RecordCount > 0 Then
            If Not IsDBNull(Mytable1000.Fields("sectorid").Value) Then
                sectorid = Val(Mytable1000.Fields("sectorid").Value)
            End If
        End If
        ' The supplier report shows when the ShowSupplierMenu row holds "1", or failing that when
        ' the sector is 5. For example, a row of "0" with sector 5 still shows it, and no row with
        ' sector 3 leaves it hidden.
        Dim parameter2SectorTable As DataRow() = KbModCommonForAll.GetParameter2DataTable("fieldname1='ShowSupplierMenu'", False, 0, False)
        If parameter2SectorTable.Count() > 0 Then
            Dim parameter2SectorRow As DataRow = parameter2SectorTable(0)
            If parameter2SectorRow.Item("fieldvalue1").ToString().Equals("1") Then
                SupplierReportToolStripMenuItem.Visible = True
                SupplierReportToolStripMenuItem.Enabled = True
            Else
                If sectorid = 5 Then
                    SupplierReportToolStripMenuItem.Visible = True
                    SupplierReportToolStripMenuItem.Enabled = True
                End If
            End If
        Else
            If sectorid = 5 Then
                SupplierReportToolStripMenuItem.Visible = True
                SupplierReportToolStripMenuItem.Enabled = True
            Else
                If sectorid = 4 Then
                    mnuProductionSection.Visible = True
                    mnuProductionSection.Enabled = True
                End If
            End If
        End If
        ' The production menu is reset to hidden here and then set only from PMSMFGON. If that row
        ' is missing and IsMfgEnable is True, the row is written as 1, with a delete first so no
        ' duplicate row remains, and the menu is shown.
        mnuProductionSection.Visible = False
        mnuProductionSection.Enabled = False
        Dim parameter2RecordTable As DataRow() = KbModCommonForAll.GetParameter2DataTable("fieldname1='PMSMFGON'", False, 0, False)
        If parameter2RecordTable.Count() > 0 Then
            Dim parameter2PMSMFGONRow As DataRow = parameter2RecordTable(0)
            If parameter2PMSMFGONRow.Item("fieldvalue1").ToString().Equals("1") Then
                mnuProductionSection.Visible = True
                mnuProductionSection.Enabled = True
            End If
        Else
            If IsMfgEnable = True Then
                G_Con.Execute("delete from parameter2 where FieldName1 = 'PMSMFGON'")
                G_Con.Execute("insert into parameter2 (FieldName1,FieldValue1) values ('PMSMFGON','1')")
                mnuProductionSection.Visible = True
                mnuProductionSection.Enabled = True
            End If
        End If
        ' The builds ending in "4" are copied over the plain-named executables, with overwrite.
        ' Running pmsUtility processes are killed and awaited first, because Windows locks the
        ' file of a running executable.
        If IO.File.Exists(My.Application.Info.DirectoryPath & "\pmsProgressBar4.exe") = True Then
            System.IO.File.Copy(My.Application.Info.DirectoryPath & "\pmsProgressBar4.exe", My.Application.Info.DirectoryPath & "\pmsProgressBar.exe", True)
        End If
        If IO.File.Exists(My.Application.Info.DirectoryPath & "\pmsUtility4.exe") = True Then
            For Each proc As Process In Process.GetProcessesByName("pmsUtility")
                proc.Kill()
                proc.WaitForExit()
            Next
            System.IO.File.Copy(My.Application.Info.DirectoryPath & "\pmsUtility4.exe", My.Application.Info.DirectoryPath & "\pmsUtility.exe", True)
            If IO.File.Exists(My.Application.Info.DirectoryPath & "\pmsUtility4.XmlSerializers.dll") = True Then
                System.IO.File.Copy(My.Application.Info.DirectoryPath & "\pmsUtility4.XmlSerializers.dll", My.Application.Info.DirectoryPath & "\pmsUtility.XmlSerializers.dll", True)
            End If
        End If
        ' Control panel setup finishes before primary startup is queued, which is the last step of
        ' the load.
        Call asFillCPanelMasterForMaintanance()
        Call SK_LoadCpanelForm(Me)
        showCpanel = True
        QueuePrimaryStartupWork()
    End Sub

    ''' <summary>
    ''' The checked flag is set before the test, so the announcement is considered at most once,
    ''' even if the test or dialog fails. The report opens only when the dialog asks for it.
    ''' </summary>
    Private Sub ShowTodaysBusinessAnnouncementIfNeeded()
        On Error Resume Next
        If todaysBusinessAnnouncementChecked Then Return
        todaysBusinessAnnouncementChecked = True

        If Not ShouldShowTodaysBusinessAnnouncement() Then Return

        Using announcementForm As New FrmTodaysBusinessAnnouncement()
            announcementForm.ShowDialog(Me)
            If announcementForm.OpenReportRequested Then
                OpenTodaysBusinessResultReport(False)
            End If
        End Using
    End Sub

    ''' <summary>
    ''' startupPrimaryQueued stops a second queue. BeginInvoke posts the first stage to the message
    ''' loop, so it runs after the current handler returns.
    ''' </summary>
    Private Sub QueuePrimaryStartupWork()
        On Error Resume Next
        If startupPrimaryQueued Then Return

        startupPrimaryQueued = True
        startupPrimaryStep = 0
        BeginInvoke(DirectCast(AddressOf ContinueMDIForm1PrimaryWork, MethodInvoker))
    End Sub

    ''' <summary>
    ''' Each case runs one stage, moves startupPrimaryStep on and posts itself again, so the message
    ''' loop runs between stages. Step 4 has no case, so any later call does nothing.
    ''' </summary>
    Private Sub ContinueMDIForm1PrimaryWork()
        On Error Resume Next
        Select Case startupPrimaryStep
            Case 0
                Me.Refresh()
                Application.DoEvents()
                startupPrimaryStep = 1
                BeginInvoke(DirectCast(AddressOf ContinueMDIForm1PrimaryWork, MethodInvoker))

            Case 1
                pmslic = New PmsGuidSourceNet4.main
                pmslic.main(G_Con, "")
                pmslic.Myoperatorname = LoginOperator
                pmslic.getExeVersion = My.Application.Info.Version.Major & "." & My.Application.Info.Version.Minor & "." & My.Application.Info.Version.Revision
                asGetRegistrationNo()
                startupPrimaryStep = 2
                BeginInvoke(DirectCast(AddressOf ContinueMDIForm1PrimaryWork, MethodInvoker))

            Case 2
                EnsureMarqueeReady()
                pmsCallMarquee(False, False)
                pmsValidationOfLicense()
                ' Sk_DelAllTinTout runs only for the operator FINAL, compared without regard to
                ' case.
                If UCase(LoginOperator) = "FINAL" Then
                    Sk_DelAllTinTout()
                End If
                startupPrimaryStep = 3
                BeginInvoke(DirectCast(AddressOf ContinueMDIForm1PrimaryWork, MethodInvoker))

            Case 3
                PmsStartupCheck()
                Picture1.Width = Me.Width
                If GetMarqueeScrollEnabled(False) Then
                    Picture1.Visible = True
                    WebBrowser1.Visible = True
                Else
                    Picture1.Visible = False
                    WebBrowser1.Visible = False
                End If

                ' startupLoadCompleted is set before FinalizeShownStartup. ShowDialog blocks, so
                ' deferred work is queued only after the announcement closes.
                startupLoadCompleted = True
                FinalizeShownStartup()
                startupPrimaryStep = 4
                ShowTodaysBusinessAnnouncementIfNeeded()
                QueueDeferredStartupWork()
        End Select
    End Sub

    ''' <summary>
    ''' Both deferred counters are reset before the first slice is posted, and
    ''' startupBackgroundQueued prevents a second start.
    ''' </summary>
    Private Sub QueueDeferredStartupWork()
        On Error Resume Next
        If startupBackgroundQueued Then Return

        startupBackgroundQueued = True
        startupDeferredStep = 0
        startupDeferredInnerStep = 0
        BeginInvoke(DirectCast(AddressOf ContinueQueuedDeferredStartupWork, MethodInvoker))
    End Sub

    ''' <summary>
    ''' Each call runs one deferred slice and then posts itself again. It stops when a worker thread
    ''' is running, since ResumeDeferredStartupAfterMissingInvoice restarts it, or once
    ''' startupDeferredStep is past 3.
    ''' </summary>
    Private Sub ContinueQueuedDeferredStartupWork()
        On Error Resume Next
        ContinueMDIForm1DeferredWork()

        If startupDeferredWorkerRunning Then Return

        If startupDeferredStep > 3 Then Return

        BeginInvoke(DirectCast(AddressOf ContinueQueuedDeferredStartupWork, MethodInvoker))
    End Sub

    ''' <summary>
    ''' The thread is a background thread, so it does not keep the process alive. Any failure to
    ''' create or start it returns False instead of throwing.
    ''' </summary>
    Private Function StartMissingInvoiceAndDiscountStartupWorker(ByVal state As MissingInvoiceStartupState) As Boolean
        Try
            Dim worker As New Thread(AddressOf ContinueMissingInvoiceAndDiscountStartupWork)
            worker.IsBackground = True
            worker.Start(state)
            Return True
        Catch
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Runs on a worker thread. Each of the three stages has its own Try, so a failure in one does
    ''' not skip the next. pmsCommonApp is launched hidden only if AiriFile exists and was written
    ''' today. Its command line carries MISSINGINV, the database file and an OLE DB connection
    ''' string, separated by |PMS| markers (Chr(124) is the pipe character).
    ''' </summary>
    Private Sub ContinueMissingInvoiceAndDiscountStartupWork(ByVal stateObject As Object)
        Dim state As MissingInvoiceStartupState = TryCast(stateObject, MissingInvoiceStartupState)
        If state Is Nothing Then Exit Sub

        Try
            If IO.File.Exists(state.AiriFile) Then
                If IO.File.GetLastWriteTime(state.AiriFile).Date = Now.Date Then
                    Dim myconnectionstr As String = "Provider=Microsoft.ACE.OLEDB.12.0;Data Source=" & state.AiriFile & ";Persist Security Info=False;Jet OLEDB:Database Password=" & state.DatabasePassword
                    Dim newFilePath As String = state.ApplicationDirectory & "\pmsCommonApp.exe >>MISSINGINV" & Chr(124) & "PMS" & Chr(124) & state.DatabaseFile & "|PMS|" & myconnectionstr
                    Shell(newFilePath, AppWinStyle.Hide)
                End If
            End If
        Catch
        End Try

        Try
            ' The discount table loads on another background thread that is not waited for.
            Dim discountThread As New Thread(AddressOf KbModCommonForAll.getDiscountDataTable)
            discountThread.IsBackground = True
            discountThread.Start()
        Catch
        End Try

        Try
            ' BeginInvoke hands the resume back to the UI thread, since this method is not running
            ' on it.
            BeginInvoke(DirectCast(AddressOf ResumeDeferredStartupAfterMissingInvoice, MethodInvoker))
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' The worker-running flag is always cleared. The pump restarts only when the deferred state is
    ''' still at step 2, inner step 1; the inner step then moves to 2. In any other state no further
    ''' slice is posted from here.
    ''' </summary>
    Private Sub ResumeDeferredStartupAfterMissingInvoice()
        On Error Resume Next
        startupDeferredWorkerRunning = False

        If startupDeferredStep <> 2 OrElse startupDeferredInnerStep <> 1 Then Exit Sub

        startupDeferredInnerStep = 2
        BeginInvoke(DirectCast(AddressOf ContinueQueuedDeferredStartupWork, MethodInvoker))
    End Sub

End Class
