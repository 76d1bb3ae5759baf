' Adds startup helpers to the main MDI form: a feature-gated menu entry, a one-time parameter row
' insert, guarded creation of the user-rights component, and wiring of the marquee's progress
' event through reflection. The Backup Center item is added at most once, because the
' _backupCenterMenu field guards it, and its click handler prepares the backup form before showing
' it. The marquee calls run in order: EnsureMarqueeReady creates the marquee if needed and
' attaches the handler, then EnsureMarqueeConnectionForSelection records the requested scroll mode
' as pending. The user-rights initializer and the marquee attach log failures and report them
' through a False return or a cleared flag.
Imports System.Data.OleDb
Imports PMSWNET.PMSClouding
Imports System.IO
Imports System.Drawing
Imports System.Windows.Forms
Imports System.ComponentModel
Imports System.Runtime.CompilerServices
Imports VB = Microsoft.VisualBasic
Imports System.Reflection

Partial Class MDIFormNew
    Inherits System.Windows.Forms.Form

    Public WithEvents ConvertSaleOrderToSaleInvoiceToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents LoanInterestRaiseToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents BankingLoanToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents ToolStripSeparator66 As System.Windows.Forms.ToolStripSeparator

    Private Sub InstallBackupCenterMenu()
        ' Repeated calls do nothing, so the item and its Click handler are added once.
        If _backupCenterMenu IsNot Nothing Then
            Return
        End If

        ' When the gate is off, _backupCenterMenu stays Nothing, so a later call checks the gate
        ' again.
        If Not LocalSyncFeatureGate.IsEnabled(My.Application.Info.DirectoryPath) Then
            Return
        End If

        _backupCenterMenu = New ToolStripMenuItem("Backup Center")
        AddHandler _backupCenterMenu.Click, AddressOf BackupCenterMenuClick

        ' IndexOf returns -1 when the cloud-drive entry is absent, so the item is appended at the
        ' end. If that entry sits at index 3, the new item goes to index 4, right after it.
        Dim anchorIndex As Integer = mnuMoresettings.DropDownItems.IndexOf(mnupmsclouddrive)
        If anchorIndex >= 0 Then
            mnuMoresettings.DropDownItems.Insert(anchorIndex + 1, _backupCenterMenu)
        Else
            mnuMoresettings.DropDownItems.Add(_backupCenterMenu)
        End If
    End Sub

    Private Sub BackupCenterMenuClick(sender As Object, e As EventArgs)
        ' The backup form's cloud-drives page is prepared for Google Drive before the dialog is
        ' shown.
        kfrmnewbackup.PrepareCloudDrivesPage(LocalSyncProviderKind.GoogleDrive)
        ShowBackupDialogSafe()
    End Sub


    Public Sub EnsureSalePartyNameTextSearchParameter()
        ' Errors in the lookup or the insert are swallowed. If the query fails and dt is Nothing,
        ' the insert is still attempted.
        On Error Resume Next
        ' UCase makes the match case-insensitive, so a row stored as 'SalePartyNameTextSearch'
        ' also prevents a second insert.
        Dim dt As Data.DataTable = pmsFillDataTable("SELECT FieldName1 FROM Parameter2 WHERE UCase(FieldName1) = 'SALEPARTYNAMETEXTSEARCH'", ADOStrcnn)
        If dt Is Nothing OrElse dt.Rows.Count = 0 Then
            pmsRunSQLQuery("INSERT INTO Parameter2(FieldName1, FieldValue1) VALUES('SALEPARTYNAMETEXTSEARCH', 0)", ADOStrcnn)
        End If
    End Sub

    Private Function TryInitializePmsUserRights(showUnavailableMessage As Boolean) As Boolean
        ' Cleared up front so that every False return leaves pmsuser as Nothing.
        pmsuser = Nothing

        ' The component is never constructed when the grid control is missing. The message box
        ' appears only if the caller asks, so startup can fail silently.
        If Not LegacyActiveXSupport.IsLegacyMshFlexGridControlAvailable() Then
            asWriteLogForPmsUtility("PmsUserRights startup skipped because the 32-bit MSHFLXGD.OCX control is not registered.", False)

            If showUnavailableMessage Then
                MessageBox.Show(
                    "User Rights cannot be opened until the Windows MSHFLXGD.OCX component is repaired. The rest of PMS remains available.",
                    "PMS component unavailable",
                    MessageBoxButtons.OK,
                    MessageBoxIcon.Information)
            End If

            Return False
        End If

        Try
            pmsuser = New PmsUserRightsNet4.Main()
            ' Both the connection field and LoadMain use pms.G_Con. An exception from either falls
            ' to the Catch, which discards the half-built object.
            pmsuser.G_conJK = pms.G_Con
            pmsuser.LoadMain(pms.G_Con)
            Return True
        Catch ex As Exception
            pmsuser = Nothing
            asWriteLogForPmsUtility("PmsUserRights initialization failed safely: " & ex.Message, False)

            If showUnavailableMessage Then
                MessageBox.Show(
                    "User Rights could not be opened. The rest of PMS remains available." & Environment.NewLine & Environment.NewLine & ex.Message,
                    "PMS component unavailable",
                    MessageBoxButtons.OK,
                    MessageBoxIcon.Information)
            End If
            Return False
        End Try
    End Function


    Private Sub AttachMarqueeHandlers()
        If pmsmarquee Is Nothing Then Return
        ' Reflection below targets the concrete ExpiryMarquee type. Any other object in pmsmarquee
        ' returns without touching marqueeWorkStateHandlerAttached.
        Dim concreteMarquee = TryCast(pmsmarquee, pmsMarqueeNet4.ExpiryMarquee)
        If concreteMarquee Is Nothing Then Return

        Try
            Dim marqueeType As Type = GetType(pmsMarqueeNet4.ExpiryMarquee)
            Dim evt As EventInfo = marqueeType.GetEvent("WorkStateChanged")
            If evt Is Nothing Then
                marqueeWorkStateHandlerAttached = False
                GlobalErrorHandler.LogMessage("WorkStateChanged event not found on pmsMarqueeNet4.ExpiryMarquee. Progress handler will stay detached.", "AttachMarqueeHandlers", "PmsMdiMainNew.vb")
                Return
            End If
            ' The handler is found by name as a non-public instance method with the exact
            ' (Boolean, Integer, String) signature. Renaming it or changing its parameters makes
            ' this return Nothing, and the attach is logged and skipped.
            Dim handlerMethod As MethodInfo = Me.GetType().GetMethod("HandleMarqueeWorkStateChanged", BindingFlags.Instance Or BindingFlags.NonPublic, Nothing, New Type() {GetType(Boolean), GetType(Integer), GetType(String)}, Nothing)
            If handlerMethod Is Nothing Then
                marqueeWorkStateHandlerAttached = False
                GlobalErrorHandler.LogMessage("HandleMarqueeWorkStateChanged method signature missing or inaccessible.", "AttachMarqueeHandlers", "PmsMdiMainNew.vb")
                Return
            End If

            marqueeWorkStateChangedHandler = [Delegate].CreateDelegate(evt.EventHandlerType, Me, handlerMethod)
            If marqueeWorkStateChangedHandler Is Nothing Then
                marqueeWorkStateHandlerAttached = False
                GlobalErrorHandler.LogMessage("Failed to create WorkStateChanged delegate from HandleMarqueeWorkStateChanged.", "AttachMarqueeHandlers", "PmsMdiMainNew.vb")
                Return
            End If

            ' Delegates compare equal by target and method, so removing the freshly created
            ' delegate drops any earlier subscription. This stops duplicate handlers when
            ' EnsureMarqueeReady runs more than once.
            Try
                evt.RemoveEventHandler(concreteMarquee, marqueeWorkStateChangedHandler)
            Catch
                ' ignore missing handler
            End Try

            evt.AddEventHandler(concreteMarquee, marqueeWorkStateChangedHandler)
            marqueeWorkStateHandlerAttached = True
        Catch ex As Exception
            marqueeWorkStateHandlerAttached = False
            GlobalErrorHandler.LogMessage(ex.ToString(), "AttachMarqueeHandlers", "PmsMdiMainNew.vb")
        End Try
    End Sub

    Private Sub EnsureMarqueeReady()
        If pmsmarquee Is Nothing Then
            pmsmarquee = New pmsMarqueeNet4.ExpiryMarquee()
        End If
        AttachMarqueeHandlers()
    End Sub

    Private Function EnsureMarqueeConnectionForSelection(scrollMode As pmsMarqueeNet4.ScrollOption.ScrollOptionEnum) As Boolean
        Try
            EnsureMarqueeReady()
            ' The connection string is only checked for being non-blank here. A blank result stops
            ' the selection before any mode state changes.
            Dim marqueeConnection As String = GetMarqueeConnectionStringForWorker()
            If String.IsNullOrWhiteSpace(marqueeConnection) Then
                GlobalErrorHandler.LogMessage("Highlighted point database path could not be resolved.", "EnsureMarqueeConnectionForSelection", "PmsMdiMainNew.vb")
                Return False
            End If

            ' The mode is kept both as its database value and as the enum, and marked pending.
            ' marqueeRuntimeFailureUntil is reset to DateTime.MinValue.
            requestedMarqueeMode = ScrollModeToDbValue(scrollMode)
            marqueeModeSaveOption = scrollMode
            marqueeModeSavePending = True
            marqueeRuntimeFailureUntil = DateTime.MinValue
            Return True
        Catch ex As Exception
            GlobalErrorHandler.LogMessage(ex.Message, "EnsureMarqueeConnectionForSelection", "PmsMdiMainNew.vb")
            Return False
        End Try
    End Function

End Class
