' Runs the main MDI window's menu commands and helpers: it checks and controls the Windows service
' named AutoBackupService, decides whether to launch a local updater, and opens master, plan and
' utility forms. The service helpers find the service through GetAutoBackupService, which gives
' Nothing when the service is not listed. Install and removal are done by batch scripts that
' StartProcessAsAdministrator launches with elevation. ShouldRunLocalUpdater compares the server
' and local copies of Pmsw_Gst.exe, and BackgroundWorker4_DoWork starts an updater process only
' when it returns True. Many form handlers share one pattern: read a flag from a fixed row of
' column 1 in SK_FrmCusparty.MSHFlexGrid1, open the form only when it equals 1, then close
' SK_FrmCusparty.
Imports System.Diagnostics
Imports System.IO
Imports System.Threading
Imports PmsConversionNet4
Imports System.Net.Http
Imports System.ComponentModel
Imports Ionic
Imports Newtonsoft.Json
Imports System.Security.Cryptography

Partial Class MDIFormNew
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Sets the menu item's check mark from the live service state, but only once. Tag is the
    ''' guard: the first paint sets it to 1, so later paints exit at once and do not query the
    ''' service manager again while Tag stays non-zero.
    ''' </summary>
    Private Sub MnuAutoBackupService_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MnuAutoBackupService.Paint
        If Val(sender.Tag) Then Exit Sub
        sender.Tag = 1
        Try

            ' Nothing here means the service is not registered, or listing services failed, so the
            ' item is shown unchecked.
            Dim objController As ServiceProcess.ServiceController = GetAutoBackupService()
            If objController Is Nothing Then
                MnuAutoBackupService.Checked = False
            Else
                ' Refresh re-reads the status from the service manager instead of using the value
                ' captured when the controller was obtained.
                objController.Refresh()
                ' A service that is still starting counts as on; Stopped, Paused and the pending
                ' stop or pause states all show unchecked.
                MnuAutoBackupService.Checked = objController.Status = ServiceProcess.ServiceControllerStatus.Running OrElse objController.Status = ServiceProcess.ServiceControllerStatus.StartPending
                objController.Dispose()
            End If

        Catch ex As Exception
            ' Any failure while querying, such as an access error, leaves the item unchecked
            ' instead of raising from a paint event.
            MnuAutoBackupService.Checked = False
        End Try
    End Sub
    ''' <summary>
    ''' Removes the service by running UninstallAutoBackupService.bat elevated and hidden, then
    ''' looking it up again. Returns True as soon as the service is no longer listed, including on
    ''' the first check. Returns False after four script runs if it is still present, or on any
    ''' exception.
    ''' </summary>
    Function StopAutoBackupService() As Boolean
        Dim objController As New ServiceProcess.ServiceController("AutoBackupService")
        Dim cnt As Integer = 0
        Try
tryagain:
            objController = New ServiceProcess.ServiceController("AutoBackupService")
            objController = GetAutoBackupService()
            If objController IsNot Nothing Then
                ' Process.Start returns without waiting for the script to finish, so the lookup on
                ' the next pass may still find the service.
                StartProcessAsAdministrator(My.Application.Info.DirectoryPath & "\UninstallAutoBackupService.bat", 0, 1)
                cnt = cnt + 1
                ' Trace: after runs 1 to 3, cnt is 1 to 3, so the code loops back; after the
                ' fourth run cnt is 4 and the function gives up with False.
                If cnt < 4 Then GoTo tryagain
                Return False
            End If
            Return True
        Catch ex As Exception
            ' This includes the exception Process.Start raises when the user cancels the elevation
            ' prompt for the runas verb.
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Ensures the service exists and is running. If the lookup finds nothing, it runs the
    ''' uninstall script and then the install script until the service appears. If the service
    ''' exists, it calls Start only for the Stopped, Paused and PausePending states.
    ''' </summary>
    Function StartAutoBackupService() As Boolean
        Dim objController As New ServiceProcess.ServiceController("AutoBackupService")
        Dim cnt As Integer = 0
        Try
            objController = GetAutoBackupService()
        Catch ex As Exception

        End Try

        If objController Is Nothing Then
            Try
                ' The uninstall script runs once before any install attempt, and its errors are
                ' ignored so installation is still tried.
                StartProcessAsAdministrator(My.Application.Info.DirectoryPath & "\UninstallAutoBackupService.bat", 0, 1)
            Catch ex As Exception

            End Try
            Dim objController2 As New ServiceProcess.ServiceController("AutoBackupService")
            Dim cnt2 As Integer = 0
            Try
tryagain:
                objController2 = New ServiceProcess.ServiceController("AutoBackupService")
                objController2 = GetAutoBackupService()
                If objController2 Is Nothing Then
                    StartProcessAsAdministrator(My.Application.Info.DirectoryPath & "\InstallAutoBackupService.bat", 0, 1)
                    cnt2 = cnt2 + 1
                    ' Same counting as the stop routine: at most four install runs, with a lookup
                    ' before each, then False.
                    If cnt2 < 4 Then GoTo tryagain
                    Return False
                End If
                ' In this branch success means only that the service is now listed; Start is not
                ' called here.
                Return True
            Catch ex As Exception
                Return False
            End Try
        End If
        Try
            ' Service is stopped.
            If objController.Status.Equals(ServiceProcess.ServiceControllerStatus.Stopped) Then
                objController.Start()
                Return True
            End If
            ' Service is paused.
            If objController.Status.Equals(ServiceProcess.ServiceControllerStatus.Paused) Then
                objController.Start()
                Return True
            End If
            ' Service is pausing. 
            If objController.Status.Equals(ServiceProcess.ServiceControllerStatus.PausePending) Then
                objController.Start()
                Return True
            End If
            ' Running, StartPending, StopPending and any other state fall through to False. So
            ' does an exception from Start, through the Catch below.
            Return False

        Catch ex As Exception
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Launches a file through the shell. runas = 0 (the default) adds the "runas" verb, which asks
    ''' Windows for elevation; any other value starts it normally. show maps 0 to Normal, 1 to
    ''' Hidden, 2 to Minimized and 3 to Maximized; other values keep the default style. The process
    ''' is not waited on, and start failures propagate to the caller.
    ''' </summary>
    Sub StartProcessAsAdministrator(ByVal path As String,
                                    Optional ByVal runas As Integer = 0,
                                        Optional show As Integer = 0)

        Dim Processes As Process = Nothing
        Dim ProcInf As New ProcessStartInfo
        ProcInf.FileName = path

        If runas = 0 Then ProcInf.Verb = "runas"

        ProcInf.Arguments = ""
        If show = 0 Then
            ProcInf.WindowStyle = ProcessWindowStyle.Normal
        ElseIf show = 1 Then
            ProcInf.WindowStyle = ProcessWindowStyle.Hidden
        ElseIf show = 2 Then
            ProcInf.WindowStyle = ProcessWindowStyle.Minimized
        ElseIf show = 3 Then
            ProcInf.WindowStyle = ProcessWindowStyle.Maximized
        End If
        ' The shell must be used for Verb to have any effect; with UseShellExecute off, the runas
        ' verb would not trigger elevation.
        ProcInf.UseShellExecute = True
        Processes = Process.Start(ProcInf)
    End Sub
    ''' <summary>
    ''' Lists every installed service and returns the first whose name matches "AutoBackupService",
    ''' ignoring case because both sides are upper-cased. The function has no declared return type,
    ''' so it returns Object, which callers assign to a ServiceController. Returns Nothing when no
    ''' service matches or when the listing throws.
    ''' </summary>
    Public Function GetAutoBackupService()
        Dim services() As ServiceProcess.ServiceController
        Try
            services = ServiceProcess.ServiceController.GetServices
            For j As Integer = 0 To services.Length - 1
                If services(j).ServiceName.ToUpper = "AutoBackupService".ToUpper Then Return services(j)
            Next
        Catch ex As Exception
            Return Nothing
        End Try
        Return Nothing
    End Function


    ''' <summary>
    ''' On each timer tick, reports this application's id and the logged-in operator through
    ''' pmsSetApplicationDetails with mode 2; the returned value is not examined.
    ''' </summary>
    Private Sub tmrApplicationControl_Tick(sender As Object, e As EventArgs) Handles tmrApplicationControl.Tick
        Dim c As New clsPmsFormInformations
        Dim r As Integer
        r = c.pmsSetApplicationDetails(pmsApplicationId, LoginOperator, 2)
    End Sub

    ''' <summary>
    ''' Returns True only when both Pmsw_Gst.exe copies exist (server copy under WArea, local copy
    ''' under the startup folder), both file versions parse, and the versions differ.
    ''' comparisonResult always receives a text explaining the outcome or the reason for False.
    ''' </summary>
    Private Function ShouldRunLocalUpdater(ByRef comparisonResult As String) As Boolean
        comparisonResult = String.Empty

        Try
            If String.IsNullOrWhiteSpace(WArea) Then
                comparisonResult = "WArea is empty"
                Return False
            End If

            Dim serverExePath As String = IO.Path.Combine(WArea, "Pmsw_Gst.exe")
            Dim localExePath As String = IO.Path.Combine(Application.StartupPath, "Pmsw_Gst.exe")
            If Not IO.File.Exists(serverExePath) Then
                comparisonResult = "server Pmsw_Gst.exe was not found: " & serverExePath
                Return False
            End If

            If Not IO.File.Exists(localExePath) Then
                comparisonResult = "local Pmsw_Gst.exe was not found: " & localExePath
                Return False
            End If

            ' FileVersion is Nothing for a file without a version resource; TryParse then fails
            ' and the matching "invalid ... version" reason is returned.
            Dim serverVersionText As String = FileVersionInfo.GetVersionInfo(serverExePath).FileVersion
            Dim localVersionText As String = FileVersionInfo.GetVersionInfo(localExePath).FileVersion
            Dim serverVersion As Version = Nothing
            Dim localVersion As Version = Nothing

            If Not Version.TryParse(serverVersionText, serverVersion) Then
                comparisonResult = "invalid server version: " & serverVersionText
                Return False
            End If

            If Not Version.TryParse(localVersionText, localVersion) Then
                comparisonResult = "invalid local version: " & localVersionText
                Return False
            End If

            Dim compareResult As Integer = serverVersion.CompareTo(localVersion)
            comparisonResult =
                "ServerPath=" & serverExePath &
                "; ServerVersion=" & serverVersionText &
                "; LocalPath=" & localExePath &
                "; LocalVersion=" & localVersionText &
                "; CompareResult=" & compareResult

            ' Any difference counts, so a server copy older than the local one also returns True.
            Return compareResult <> 0
        Catch ex As Exception
            ' Exceptions, such as an unreachable WArea share, become a False result with the
            ' message recorded instead of escaping to the worker.
            comparisonResult = "version comparison failed: " & ex.Message
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Background step that may start the local updater. Because of On Error Resume Next, a failing
    ''' statement is skipped and execution continues with the next one.
    ''' </summary>
    Private Sub BackgroundWorker4_DoWork(sender As Object, e As DoWorkEventArgs) Handles BackgroundWorker4.DoWork

        On Error Resume Next

        ' When cancellation was requested, the worker marks the result as cancelled and reports 0
        ' instead of doing any work.
        If BackgroundWorker4.CancellationPending Then
            e.Cancel = True
            BackgroundWorker4.ReportProgress(0)
        Else
            ' local.accdb is resolved against the current working directory, not
            ' Application.StartupPath.
            If IO.File.Exists("local.accdb") Then
                Dim comparisonResult As String = String.Empty

                ' Returns silently when the versions match or the comparison could not be made;
                ' the reason text is not used here.
                If Not ShouldRunLocalUpdater(comparisonResult) Then
                    Return
                End If

                Dim Processes As Process = Nothing
                Dim ProcInf As New ProcessStartInfo
                ProcInf.UseShellExecute = True
                ProcInf.WindowStyle = ProcessWindowStyle.Normal
                ' PmsLocalUpdateValidator.exe is preferred when it exists in the startup folder;
                ' otherwise pmsLocalUpdaterNet4.exe is launched. Both are given by bare file name.
                If IO.File.Exists(Application.StartupPath & "\PmsLocalUpdateValidator.exe") Then
                    ProcInf.FileName = "PmsLocalUpdateValidator.exe"
                Else
                    ProcInf.FileName = "pmsLocalUpdaterNet4.exe"
                End If
                ' Arguments are joined with pipes: assembly name, the literal PMS, then WArea. For
                ' example, assembly Pmsw_Gst with WArea \\srv\pms gives "Pmsw_Gst|PMS|\\srv\pms".
                ProcInf.Arguments = My.Application.Info.AssemblyName & "|PMS|" & WArea
                Processes = Process.Start(ProcInf)
                ProcInf = Nothing
            End If
        End If
    End Sub

    ''' <summary>
    ''' A new instance is created on every click, so repeated clicks open separate Property Master
    ''' windows inside this MDI parent.
    ''' </summary>
    Private Sub PropertyMasterToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles PropertyMasterToolStripMenuItem.Click

        Dim _frmPropertyMaster As frmPropertyMaster
        _frmPropertyMaster = New frmPropertyMaster

        _frmPropertyMaster.MdiParent = Me
        _frmPropertyMaster.Show()

    End Sub
    Private Sub PropertyBillingToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles PropertyBillingToolStripMenuItem.Click

        Dim _frmPropertyBill As frmPropertyBillGeneration
        _frmPropertyBill = New frmPropertyBillGeneration

        _frmPropertyBill.MdiParent = Me
        _frmPropertyBill.Show()

    End Sub
    ''' <summary>
    ''' Uses the form's default instance, so repeated clicks reuse the same window instead of
    ''' opening another.
    ''' </summary>
    Private Sub mnusmssetting_Click(sender As Object, e As EventArgs) Handles mnusmssetting.Click
        On Error Resume Next
        JK_FormSmsSetting.Show()
    End Sub

    ''' <summary>
    ''' Opens a new settings instance modally; the menu waits until it is closed.
    ''' </summary>
    Private Sub mnuWhatsappSetting_Click(sender As Object, e As EventArgs) Handles mnuWhatsappSetting.Click
        On Error Resume Next
        Dim frm As New JK_FormWhatsAppSetting
        frm.ShowDialog()
    End Sub

    Private Sub mnuBulkContactsExport_Click(sender As Object, e As EventArgs) Handles mnuBulkContactsExport.Click
        On Error Resume Next
        Dim frm As New JK_FormBulkContactsExport
        frm.ShowDialog()
    End Sub

    ''' <summary>
    ''' Kills pmsLt first. The rate-change dialog is shown only when rkIsOpenCurrentAccdbOnNetwork
    ''' does not return True.
    ''' </summary>
    Private Sub discountwiseratechange_Click(sender As Object, e As EventArgs) Handles discountwiseratechange.Click
        On Error Resume Next
        KillProcessByNamejk("pmsLt")
        If rkIsOpenCurrentAccdbOnNetwork() = True Then
            Exit Sub
        End If
        Dim _dis As pmsdiscountwiseratechange = New pmsdiscountwiseratechange
        _dis.ShowDialog()
    End Sub

    Private Sub MnuMailSetting_Click(sender As Object, e As EventArgs) Handles MnuMailSetting.Click
        On Error Resume Next
        JK_FormEmailSetting.Show()
    End Sub

    ''' <summary>
    ''' Opening failures are shown to the user as a warning with the exception message instead of
    ''' being suppressed.
    ''' </summary>
    Private Sub MnuReportEmailSetting_Click(sender As Object, e As EventArgs) Handles MnuReportEmailSetting.Click
        Try
            ReportEmailCoordinator.OpenSettings(Me)
        Catch ex As Exception
            MessageBox.Show("Unable to open Report Email Setting." & Environment.NewLine & ex.Message, "PMS Report Email", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub

    ''' <summary>
    ''' Restarts the marquee helper: closes it, kills any remaining pmsLt process, then starts it
    ''' again.
    ''' </summary>
    Private Sub TestReArrangeToolStripMenuItem_Click(sender As Object, e As EventArgs)
        pmsmarquee.ProcessClose()
        KillProcessByNamejk("pmsLt")
        pmsmarquee.ProcessStart()
    End Sub

    Private Sub tsmMultiUtility_Click(sender As Object, e As EventArgs) Handles tsmMultiUtility.Click
        On Error Resume Next
        FrmMultiUtility.MdiParent = Me
        FrmMultiUtility.StartPosition = FormStartPosition.CenterScreen
        FrmMultiUtility.Show()

    End Sub
    ''' <summary>
    ''' Delegates to the sale packing conversion handler with the same sender and event arguments.
    ''' </summary>
    Private Sub ConvertFromChallanToolStripMenuItem2_Click(sender As Object, e As EventArgs) Handles ConvertFromChallanToolStripMenuItem2.Click
        On Error Resume Next
        mnusalepackingconversin_Click(sender, e)
    End Sub
    Private Sub ConvertFromQuotationToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles ConvertFromQuotationToolStripMenuItem1.Click
        On Error Resume Next
        mnuquotatintosaletout_Click(sender, e)
    End Sub
    ''' <summary>
    ''' Unlike the other level handlers, this one opens the Level 1 master without checking the
    ''' permission grid.
    ''' </summary>
    Private Sub Level1ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles Level1ToolStripMenuItem.Click
        On Error Resume Next

        Dim PmsConversion As New Main
        PmsConversion.pmsShowpmsFrmProdLevel1Master(G_Con, Me)
    End Sub
    ''' <summary>
    ''' Pattern for this and the following handlers: PMSFullScreen is copied into the Main instance,
    ''' and the target opens only when column 1 of grid row 13 equals 1. SK_FrmCusparty is closed
    ''' afterwards whether or not the form opened.
    ''' </summary>
    Private Sub Level2ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles Level2ToolStripMenuItem.Click
        On Error Resume Next
        Dim PmsConversion As Main
        PmsConversion = New Main
        PmsConversion = New Main
        PmsConversion.PMSFullScreenVal = PMSFullScreen
        If CDbl(SK_FrmCusparty.MSHFlexGrid1.TextMatrix(13, 1)) = 1 Then
            PmsConversion.pmsShowpmsFrmProdLevel2Master(G_Con, Me)
        End If
        SK_FrmCusparty.Close()
    End Sub
    Private Sub Level3ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles Level3ToolStripMenuItem.Click
        On Error Resume Next
        Dim PmsConversion As Main
        PmsConversion = New Main
        PmsConversion = New Main
        PmsConversion.PMSFullScreenVal = PMSFullScreen
        ' Permission flag for Level 3 is read from grid row 14.
        If CDbl(SK_FrmCusparty.MSHFlexGrid1.TextMatrix(14, 1)) = 1 Then
            PmsConversion.ShowProdLevel3(G_Con, Me)
        End If
        SK_FrmCusparty.Close()
    End Sub
    Private Sub Level4ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles Level4ToolStripMenuItem.Click
        On Error Resume Next
        Dim PmsConversion As Main
        PmsConversion = New Main
        PmsConversion = New Main
        PmsConversion.PMSFullScreenVal = PMSFullScreen
        ' Permission flag for Level 4 is read from grid row 15.
        If CDbl(SK_FrmCusparty.MSHFlexGrid1.TextMatrix(15, 1)) = 1 Then
            PmsConversion.ShowProdLevel4(G_Con, Me)
        End If
        SK_FrmCusparty.Close()
    End Sub
    Private Sub GodownToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles GodownToolStripMenuItem1.Click
        On Error Resume Next
        Dim PmsConversion As Main
        PmsConversion = New Main
        PmsConversion = New Main
        PmsConversion.PMSFullScreenVal = PMSFullScreen
        ' Godown master is gated by grid row 5.
        If CDbl(SK_FrmCusparty.MSHFlexGrid1.TextMatrix(5, 1)) = 1 Then
            PmsConversion.pmsShowGodownMaster(G_Con, Me)
        End If
        SK_FrmCusparty.Close()
    End Sub
    Private Sub GodownStructureToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles GodownStructureToolStripMenuItem.Click
        On Error Resume Next
        Dim PmsConversion As Main
        PmsConversion = New Main
        PmsConversion = New Main
        PmsConversion.PMSFullScreenVal = PMSFullScreen
        ' Godown structure master is gated by grid row 6.
        If CDbl(SK_FrmCusparty.MSHFlexGrid1.TextMatrix(6, 1)) = 1 Then
            PmsConversion.pmsShowGodownStructureMaster(G_Con, Me)
        End If
        SK_FrmCusparty.Close()
    End Sub
    Private Sub ComboDiscountToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles ComboDiscountToolStripMenuItem1.Click
        On Error Resume Next
        Dim PmsConversion As Main
        PmsConversion = New Main
        PmsConversion = New Main
        PmsConversion.PMSFullScreenVal = PMSFullScreen
        ' Gated by grid row 10.
        If CDbl(SK_FrmCusparty.MSHFlexGrid1.TextMatrix(10, 1)) = 1 Then
            asFrmComboDiscount.MdiParent = Me
            ' Places the form just below the main menu. For example, with Me.Top 0 and a menu
            ' height of 24, Top becomes 9.
            asFrmComboDiscount.Top = Me.Top + MainMenu1.Height - 15
            asFrmComboDiscount.Left = 10
            asFrmComboDiscount.MdiParent = Me
            asFrmComboDiscount.BringToFront()
            asFrmComboDiscount.Show()
        End If
        SK_FrmCusparty.Close()
    End Sub
    Private Sub PartyProductRatePlanToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles PartyProductRatePlanToolStripMenuItem.Click
        On Error Resume Next
        Dim PmsConversion As Main
        PmsConversion = New Main
        PmsConversion = New Main
        PmsConversion.PMSFullScreenVal = PMSFullScreen
        ' Party product rate plan is gated by grid row 2 and docked at the top-left of the MDI
        ' client area.
        If CDbl(SK_FrmCusparty.MSHFlexGrid1.TextMatrix(2, 1)) = 1 Then
            With Sk_FrmPartyProdRate
                Sk_FrmPartyProdRate.BringToFront()
                .Left = 0
                .Top = 0
                .MdiParent = Me
                .Show()
            End With
        End If
        SK_FrmCusparty.Close()
    End Sub
    ''' <summary>
    ''' The server maintenance check runs before error suppression, so the handler can exit cleanly
    ''' when maintenance is not allowed. It then stops the marquee, pmsLt and PmsRTBackUp, deletes
    ''' the backup executable, runs DataMaintenance and restarts the marquee.
    ''' </summary>
    Private Sub DataMaintenanceToolStripMenuItem1_Click(sender As Object, e As EventArgs)
        If Not JK_CanRunServerDatabaseMaintenance("Data Maintenance", True) Then Exit Sub
        On Error Resume Next
        pmsmarquee.ProcessClose()
        KillProcessByNamejk("pmsLt")
        Dim comparingMsgForKill As String = KillProcessByNamejk("PmsRTBackUp")
        ' An empty result from KillProcessByNamejk leads only to deleting PmsRTBackUp.exe in the
        ' working directory. A non-empty result is treated as a file path to delete as well.
        If comparingMsgForKill = "" Then
            If IO.File.Exists("PmsRTBackUp.exe") = True Then
                IO.File.Delete("PmsRTBackUp.exe")
            End If
        Else
            If IO.File.Exists(comparingMsgForKill) Then
                ' The one-second pause gives the killed process time to exit before its executable
                ' file is deleted.
                Thread.Sleep(1000)
                IO.File.Delete(comparingMsgForKill)
                If IO.File.Exists("PmsRTBackUp.exe") = True Then
                    IO.File.Delete("PmsRTBackUp.exe")
                End If
            Else
                If IO.File.Exists("PmsRTBackUp.exe") = True Then
                    IO.File.Delete("PmsRTBackUp.exe")
                End If
            End If
        End If
        Dim put As New PmsUtl2
        put.DataMaintenance()
        pmsmarquee.ProcessStart()
    End Sub
    ''' <summary>
    ''' Shuts the application down for a restart. Timers are disabled first so no tick runs against
    ''' the connections and workspaces closed below. Then pmsLt and any SMS utility process are
    ''' ended, the databases are closed, RestartCurrentPmsApplication is called, and every open form
    ''' is closed.
    ''' </summary>
    Private Sub ToolStripMenuItem12_Click(sender As Object, e As EventArgs)
        On Error Resume Next
        TimerSaver.Enabled = False
        Timer1.Enabled = False
        Timer2.Enabled = False
        Timer3.Enabled = False
        Timer4.Enabled = False
        Timer5.Enabled = False
        Timer6.Enabled = False
        Timer7.Enabled = False
        KillProcessByNamejk("pmsLt")
        ' A non-zero smsUtilityWindowId marks a running SMS utility; it is reset to 0 after
        ' termination so it is not ended twice.
        If smsUtilityWindowId > 0 Then
            asTerminateProcess(smsUtilityWindowId)
            smsUtilityWindowId = 0
        End If
        Db.Close()
        G_Con.Close()
        G_Con2.Close()
        'restart pms
        DAODBEngine_definst.Workspaces.Item(0).Close()
        AccessApplication_definst.Workspaces.Item(0).Close()
        RestartCurrentPmsApplication()
        For Each fm As Form In My.Application.OpenForms
            fm.Close()
        Next
        MyBase.Dispose()

    End Sub

    Private Sub ToolStripMenuItem28_Click(sender As Object, e As EventArgs) Handles mnuutlchange.Click
        On Error Resume Next
        kfrmoperator.MdiParent = Me
        kfrmoperator.Show()
    End Sub

    Private Sub ToolStripMenuItem22_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem22.Click
        On Error Resume Next
        Dim PmsConversion As Main
        PmsConversion = New Main
        PmsConversion = New Main
        PmsConversion.PMSFullScreenVal = PMSFullScreen
        ' Multi voucher type form is gated by grid row 7 and placed below the main menu.
        If CDbl(SK_FrmCusparty.MSHFlexGrid1.TextMatrix(7, 1)) = 1 Then
            SK_FrmMultiVchType.Top = Me.Top + MainMenu1.Height - 15
            SK_FrmMultiVchType.Left = 10
            SK_FrmMultiVchType.MdiParent = Me
            SK_FrmMultiVchType.BringToFront()
            SK_FrmMultiVchType.Show()
        End If
        SK_FrmCusparty.Close()
    End Sub
    Private Sub SaleToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SaleToolStripMenuItem.Click
        On Error Resume Next
        Dim PmsConversion As Main
        PmsConversion = New Main
        PmsConversion = New Main
        PmsConversion.PMSFullScreenVal = PMSFullScreen
        ' Sale plan is gated by grid row 4 and uses the default instance, so the same window is
        ' reused.
        If CDbl(SK_FrmCusparty.MSHFlexGrid1.TextMatrix(4, 1)) = 1 Then
            With asFrmSalePlan
                .Left = 0
                .Top = 0
                .MdiParent = Me
                asFrmSalePlan.BringToFront()
                .Show()
            End With
        End If
        SK_FrmCusparty.Close()
    End Sub
    Private Sub PurchaseToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles PurchaseToolStripMenuItem.Click
        On Error Resume Next
        Dim PmsConversion As Main
        PmsConversion = New Main
        PmsConversion = New Main
        PmsConversion.PMSFullScreenVal = PMSFullScreen
        ' Purchase plan is gated by grid row 3, and a new instance is created on every permitted
        ' click.
        If CDbl(SK_FrmCusparty.MSHFlexGrid1.TextMatrix(3, 1)) = 1 Then
            With New Sk_FrmPurchasePlan
                .Top = Me.Top + MainMenu1.Height - 15
                .Left = 10
                .MdiParent = Me
                .BringToFront()
                .Show()
            End With
        End If
        SK_FrmCusparty.Close()
    End Sub
    Private Sub TerritoryHierarchyToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles TerritoryHierarchyToolStripMenuItem.Click
        On Error Resume Next
        Dim PmsConversion As Main
        PmsConversion = New Main
        PmsConversion = New Main
        PmsConversion.PMSFullScreenVal = PMSFullScreen
        ' Territory hierarchy form is gated by grid row 8.
        If CDbl(SK_FrmCusparty.MSHFlexGrid1.TextMatrix(8, 1)) = 1 Then
            SK_FrmSADRM.Top = Me.Top + MainMenu1.Height - 15
            SK_FrmSADRM.Left = 10
            SK_FrmSADRM.MdiParent = Me
            SK_FrmSADRM.BringToFront()
            SK_FrmSADRM.Show()
        End If
        SK_FrmCusparty.Close()
    End Sub
    ''' <summary>
    ''' Opens the voucher clear-date form with no permission check and without error suppression.
    ''' </summary>
    Private Sub VoucherClearDateToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles VoucherClearDateToolStripMenuItem.Click
        kfrmclear.MdiParent = Me
        kfrmclear.BringToFront()
        kfrmclear.Show()
    End Sub
    Private Sub ToolStripMenuItem17_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem17.Click
        On Error Resume Next
        Dim PmsConversion As Main
        PmsConversion = New Main
        PmsConversion = New Main
        PmsConversion.PMSFullScreenVal = PMSFullScreen
        ' Lace entry master is gated by grid row 9.
        If CDbl(SK_FrmCusparty.MSHFlexGrid1.TextMatrix(9, 1)) = 1 Then
            PmsConversion.pmsShowpmsFrmlaceEntryMaster(G_Con, Me)
        End If
        SK_FrmCusparty.Close()
    End Sub
    Private Sub mnuprodconv_Click(sender As Object, e As EventArgs) Handles mnuprodconv.Click
        On Error Resume Next
        ' Writes a trace entry for this menu action before the production form opens.
        pmsRmapp.jkWriteRmwFiles(" ", "mnuprodconv_Click", My.Application.Info.DirectoryPath, "MDI", 1)
        Dim PmsConversion As New Main
        ' The production form receives the shared table and connection through these properties
        ' before it is shown.
        PmsConversion.Mytable328JK = Mytable328
        PmsConversion.G_conJK = G_Con
        PmsConversion.showProductionForm(Me)
    End Sub
    ''' <summary>
    ''' F6 with neither Ctrl nor Shift runs the analysis report, and plain F7 runs the management
    ''' report. Shift+F7 runs the ff report; Ctrl is not checked there, so Ctrl+Shift+F7 runs it
    ''' too.
    ''' </summary>
    Private Sub MDIFormNew_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        On Error Resume Next
        If (Not e.Control) And (Not e.Shift) And e.KeyCode = System.Windows.Forms.Keys.F6 Then
            mnuutlrptana.PerformClick()
        End If
        If (e.Shift) And e.KeyCode = System.Windows.Forms.Keys.F7 Then
            mnuutlrptanareportff.PerformClick()
        End If
        If (Not e.Control) And (Not e.Shift) And e.KeyCode = System.Windows.Forms.Keys.F7 Then
            mnuutlrptanamanagement.PerformClick()
        End If
    End Sub
    Private Sub TaxVerificationToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles TaxVerificationToolStripMenuItem.Click
        On Error Resume Next
        Dim PmsConversion As Main
        PmsConversion = New Main
        PmsConversion = New Main
        PmsConversion.PMSFullScreenVal = PMSFullScreen
        ' Runs the sale tax verification routine; any error it raises is suppressed by the
        ' handler.
        Sk_SaleTaxVerification_160510()
    End Sub
    Private Sub DiscountVerificationToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DiscountVerificationToolStripMenuItem.Click
        On Error Resume Next
        Dim PmsConversion As Main
        PmsConversion = New Main
        PmsConversion = New Main
        PmsConversion.PMSFullScreenVal = PMSFullScreen
        ' Runs the sale versus sale-details verification; errors are suppressed in the same way.
        CheckAndVerifySaleVsSaleDetails()
    End Sub

End Class
