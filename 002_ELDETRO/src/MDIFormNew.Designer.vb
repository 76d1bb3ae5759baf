Partial Class MDIFormNew
    Inherits System.Windows.Forms.Form

    Private Mymenujk As New ToolStripMenuItem
    Private showCpanel As Boolean = False
    Private Load_MDIMENU As Boolean = False
    Private dorlelioAdvanceColorBase As Color = Color.FromArgb(18, 121, 202)
    Private dorlelioAdvanceColorHover As Color = Color.FromArgb(38, 148, 237)
    Private dorlelioAdvanceColorPressed As Color = Color.FromArgb(10, 96, 167)
    Private dorlelioAdvanceColorBorder As Color = Color.FromArgb(8, 76, 140)
    Private dorlelioAdvanceLaunchInProgress As Boolean = False
    Private lastNonMinimizedMainWindowState As FormWindowState = FormWindowState.Maximized
    Private mainWindowWasMinimized As Boolean = False
    Private restoreMainWindowMaximized As Boolean = False
    Private startupLoadCompleted As Boolean = False
    Private startupShownFinalized As Boolean = False
    Private startupPrimaryQueued As Boolean = False
    Private startupPrimaryStep As Integer = 0
    Private startupBackgroundQueued As Boolean = False
    Private startupDeferredStep As Integer = 0
    Private startupDeferredInnerStep As Integer = 0
    Private startupDeferredWorkerRunning As Boolean = False
    Private todaysBusinessAnnouncementChecked As Boolean = False
    Private todaysBusinessCloseReportShownThisExit As Boolean = False
    Private marqueeLastRefreshAt As Date = Date.MinValue
    Private marqueeLastDataReloadAt As Date = Date.MinValue
    Private marqueeReloadInProgress As Boolean = False
    Private marqueeRefreshInProgress As Boolean = False
    Private marqueeProgressVisible As Boolean = False
    Private marqueeShowBusyUi As Boolean = False
    Private marqueeProgressShownAt As Date = Date.MinValue
    Private marqueeProgressSuppressedUntil As Date = Date.MinValue
    Private suppressNextRefreshMenuRightClick As Boolean = False
    Private marqueeModeChangeCooldownUntil As Date = Date.MinValue
    Private marqueeLastReloadRequestAt As Date = Date.MinValue
    Private marqueeLastReloadRequestedMode As Integer = 0
    Private marqueePendingReloadMode As Integer = 0
    Private requestedMarqueeMode As Integer = 0
    Private marqueeWorkerBusy As Boolean = False
    Private marqueeWorkerLoadPending As Boolean = False
    Private marqueeWorkerStartedAtUtc As Date = Date.MinValue
    Private marqueeOutputWriteTimeBeforeLoadUtc As Date = Date.MinValue
    Private marqueePendingUiMode As Integer = 0
    Private marqueeModeSavePending As Boolean = False
    Private marqueeRuntimeFailureUntil As Date = Date.MinValue
    Private marqueeWorkStateHandlerAttached As Boolean = False
    Private _cachedMarqueeConfigEnabled As Boolean = False
    Private _cachedMarqueeConfigUpdatedAt As Date = Date.MinValue
    Private marqueeModeReloadPending As Boolean = False
    Private _cachedCompanyInfoText As String = String.Empty
    Private _companyInfoCacheTime As Date = Date.MinValue
    Private AllowChangeUSER As Boolean = False

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        MyBase.New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()
        'you can add any initialization after the InitializeComponent() call.
        If ComponentModel.LicenseManager.UsageMode = ComponentModel.LicenseUsageMode.Designtime Then Exit Sub
        For Each Mitem As ToolStripMenuItem In MainMenu1.Items
            AddHandlerForMouseClick(Mitem)
        Next Mitem
        Dim rsFullScreen As New ADODB.Recordset
        Dim lnrsFullScreen As Short = 0
        rsFullScreen.Open("select * from parameter2 where FieldName1='FULLSCREEN'", pms.G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockOptimistic)
        lnrsFullScreen = rsFullScreen.RecordCount

        If lnrsFullScreen > 0 Then
            If rsFullScreen.Fields("FieldValue1").Value = -1 Then
                mnuutlFullScreen.Checked = True
                pms.PMSFullScreen = True
                pms.PMSFullScreenFill = False
            ElseIf rsFullScreen.Fields("FieldValue1").Value = 2 Then
                mnuutlFullScreen.Checked = True
                pms.PMSFullScreen = True
                pms.PMSFullScreenFill = True
            End If
        Else
            mnuutlFullScreen.Checked = False
            pms.PMSFullScreen = False
            pms.PMSFullScreenFill = False
        End If
        rsFullScreen.Close()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If hf = False Then
                MDIForm_Terminate_Renamed()
                hf = True
            End If
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub

    Public WithEvents Timer7 As System.Windows.Forms.Timer
    Public WithEvents TimerSaver As System.Windows.Forms.Timer
    Public WithEvents Pic_InfoVer As System.Windows.Forms.PictureBox
    Public WithEvents Pic_InfoHor As System.Windows.Forms.PictureBox
    Public WithEvents Timer6 As System.Windows.Forms.Timer
    Public WithEvents Timer5 As System.Windows.Forms.Timer
    Public WithEvents Timer4 As System.Windows.Forms.Timer
    Public WithEvents Timer3 As System.Windows.Forms.Timer
    Public WithEvents Timer2 As System.Windows.Forms.Timer
    Public WithEvents Timer1 As System.Windows.Forms.Timer
    Public WithEvents mnuAwacsEmilan As Microsoft.VisualBasic.Compatibility.VB6.ToolStripMenuItemArray
    Public WithEvents mnuFav1 As Microsoft.VisualBasic.Compatibility.VB6.ToolStripMenuItemArray
    Public WithEvents mnupurent1 As ToolStripMenuItem
    Public WithEvents mnupurchallan As ToolStripMenuItem
    Public WithEvents mnupurschcirent As ToolStripMenuItem
    Public WithEvents mnupurorderform As ToolStripMenuItem
    Public WithEvents mnupur As ToolStripMenuItem
    Public WithEvents mnuacccreent As ToolStripMenuItem
    Public WithEvents mnusetstockinent As ToolStripMenuItem
    Public WithEvents mnusetttraoutent1 As ToolStripMenuItem
    Public WithEvents mnusetreplin As ToolStripMenuItem
    Public WithEvents mnusetreplout As ToolStripMenuItem
    Public WithEvents mnusetreplinout As ToolStripMenuItem
    Public WithEvents mnusetsht As ToolStripMenuItem
    Public WithEvents mnusetsur As ToolStripMenuItem
    Public WithEvents mnusetgod As ToolStripMenuItem
    Public WithEvents mnusetgodtrans As ToolStripMenuItem
    Public WithEvents mnusethold As ToolStripMenuItem
    Public WithEvents mnurptstockrelease As ToolStripMenuItem
    Public WithEvents mnusettret As ToolStripMenuItem
    Public WithEvents mnuset As ToolStripMenuItem
    Public WithEvents mnuprdent1 As ToolStripMenuItem
    Public WithEvents mnugrp As ToolStripMenuItem
    Public WithEvents mnugroupunit As ToolStripMenuItem
    Public WithEvents mnucredis1 As ToolStripMenuItem
    Public WithEvents mnucrebillseries As ToolStripMenuItem
    Public WithEvents mnuaccountaccgroup1 As ToolStripMenuItem
    Public WithEvents mnuaccountacc As ToolStripMenuItem
    Public WithEvents mnuconmaster As ToolStripMenuItem
    Public WithEvents mnuprodgtype As ToolStripMenuItem
    Public WithEvents mnuconversion As ToolStripMenuItem
    Public WithEvents mnucrea As ToolStripMenuItem
    Public WithEvents mnuvocmainent As ToolStripMenuItem
    Public WithEvents mnuaccjouent As ToolStripMenuItem
    Public WithEvents mnuaccmultivoucher As ToolStripMenuItem
End Class
