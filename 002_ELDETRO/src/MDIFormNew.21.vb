' Adds a "Todays Bussiness Result and Action Required" entry to another form's "Account Book" menu
' and opens that report as a single reusable MDI child. It also handles many menu clicks that open
' child forms or external components, keeps the main window reachable across minimize and restore,
' and styles the advance button and the memory-mode control hosted in MainMenu1. The menu search
' runs from FindReportMenuItem(Form) through FindReportMenuItemFromObject into the two collection
' overloads, and every text match goes through CleanMenuText. The resize logic relies on
' mainWindowWasMinimized, restoreMainWindowMaximized and lastNonMinimizedMainWindowState. Most
' handlers use On Error Resume Next, so their failures pass silently.
Option Strict Off
Option Explicit On
Imports System.IO
Imports System.IO.Compression
Imports System.Data.OleDb
Imports System.Net.Http
Imports System.Data.SqlClient
Imports System.ServiceProcess
Imports Microsoft.Office.Interop
Imports System.Runtime.InteropServices
Partial Friend Class MDIFormNew
    Inherits System.Windows.Forms.Form

#Region "Todays business result report"
    ''' <summary>
    ''' Does nothing when the form is Nothing, when no "Account Book" menu item can be found, or
    ''' when the entry already exists. Calling it more than once therefore adds the item only once.
    ''' </summary>
    Private Sub AddTodaysBusinessResultReportMenu(ByVal reportForm As Form)
        On Error Resume Next
        If reportForm Is Nothing Then Exit Sub

        Dim accountBookMenu As ToolStripMenuItem = FindReportMenuItem(reportForm, "Account Book")
        If accountBookMenu Is Nothing Then Exit Sub

        ' The duplicate check compares the item Name, not its caption, so it matches the Name
        ' assigned below.
        Dim existingItem As ToolStripItem
        For Each existingItem In accountBookMenu.DropDownItems
            If existingItem.Name = "mnuTodaysBusinessResult" Then Exit Sub
        Next

        Dim todaysBusinessResultMenu As New ToolStripMenuItem()
        todaysBusinessResultMenu.Name = "mnuTodaysBusinessResult"
        todaysBusinessResultMenu.Text = "Todays Bussiness Result and Action Required"
        todaysBusinessResultMenu.ToolTipText = "PMS day closing dashboard"
        AddHandler todaysBusinessResultMenu.Click, AddressOf mnuTodaysBusinessResult_Click

        ' Defaults to Count, which appends at the end when no "Day Book" item exists. Example:
        ' with five items and "Day Book" at index 2, insertIndex becomes 3 and the new entry sits
        ' right after it.
        Dim insertIndex As Integer = accountBookMenu.DropDownItems.Count
        Dim itemIndex As Integer
        For itemIndex = 0 To accountBookMenu.DropDownItems.Count - 1
            ' CleanMenuText removes mnemonic ampersands, so "&Day Book" still matches.
            If String.Equals(CleanMenuText(accountBookMenu.DropDownItems(itemIndex).Text), "Day Book", StringComparison.OrdinalIgnoreCase) Then
                insertIndex = itemIndex + 1
                Exit For
            End If
        Next

        accountBookMenu.DropDownItems.Insert(insertIndex, todaysBusinessResultMenu)
    End Sub

    Private Sub AddTodaysBusinessResultReportMenuToForm11New()
        On Error Resume Next
        AddTodaysBusinessResultReportMenu(Form11New)
    End Sub

    ''' <summary>
    ''' Searches the visible control tree first, then every public and non-public instance field and
    ''' property. This also finds menu items that are referenced from fields but not reachable
    ''' through Controls. The first match is returned.
    ''' </summary>
    Private Function FindReportMenuItem(ByVal reportForm As Form, ByVal menuText As String) As ToolStripMenuItem
        On Error Resume Next
        Dim foundMenuItem As ToolStripMenuItem = FindReportMenuItem(reportForm.Controls, menuText)
        If foundMenuItem IsNot Nothing Then Return foundMenuItem

        Dim bindingFlags As Reflection.BindingFlags =
            Reflection.BindingFlags.Instance Or
            Reflection.BindingFlags.Public Or
            Reflection.BindingFlags.NonPublic

        ' When reading a field throws, On Error Resume Next skips the assignment. foundMenuItem
        ' stays Nothing and the loop goes on to the next field.
        Dim reportFields() As Reflection.FieldInfo = reportForm.GetType().GetFields(bindingFlags)
        Dim fieldIndex As Integer
        For fieldIndex = 0 To reportFields.Length - 1
            Dim reportField As Reflection.FieldInfo = reportFields(fieldIndex)
            foundMenuItem = FindReportMenuItemFromObject(reportField.GetValue(reportForm), menuText)
            If foundMenuItem IsNot Nothing Then Return foundMenuItem
        Next

        Dim reportProperties() As Reflection.PropertyInfo = reportForm.GetType().GetProperties(bindingFlags)
        Dim propertyIndex As Integer
        For propertyIndex = 0 To reportProperties.Length - 1
            Dim reportProperty As Reflection.PropertyInfo = reportProperties(propertyIndex)
            ' Write-only properties and indexed properties are skipped, because GetValue with no
            ' index arguments cannot read them.
            If Not reportProperty.CanRead OrElse reportProperty.GetIndexParameters().Length > 0 Then Continue For

            foundMenuItem = FindReportMenuItemFromObject(reportProperty.GetValue(reportForm, Nothing), menuText)
            If foundMenuItem IsNot Nothing Then Return foundMenuItem
        Next

        Return Nothing
    End Function

    ''' <summary>
    ''' Routes a value by its runtime type. A menu item is compared itself and then its dropdown, a
    ''' ToolStrip is searched through its Items, and a bare item collection is searched directly.
    ''' Any other value gives Nothing.
    ''' </summary>
    Private Function FindReportMenuItemFromObject(ByVal value As Object, ByVal menuText As String) As ToolStripMenuItem
        On Error Resume Next
        If value Is Nothing Then Return Nothing

        Dim directMenuItem As ToolStripMenuItem = TryCast(value, ToolStripMenuItem)
        If directMenuItem IsNot Nothing Then
            If String.Equals(CleanMenuText(directMenuItem.Text), menuText, StringComparison.OrdinalIgnoreCase) Then Return directMenuItem
            Return FindReportMenuItem(directMenuItem.DropDownItems, menuText)
        End If

        Dim menuControl As ToolStrip = TryCast(value, ToolStrip)
        If menuControl IsNot Nothing Then Return FindReportMenuItem(menuControl.Items, menuText)

        Dim menuItems As ToolStripItemCollection = TryCast(value, ToolStripItemCollection)
        If menuItems IsNot Nothing Then Return FindReportMenuItem(menuItems, menuText)

        Return Nothing
    End Function

    ''' <summary>
    ''' Depth-first over the controls. A ToolStrip's items are searched before that control's own
    ''' children, and containers are entered only when HasChildren is True.
    ''' </summary>
    Private Function FindReportMenuItem(ByVal controls As Control.ControlCollection, ByVal menuText As String) As ToolStripMenuItem
        On Error Resume Next
        For Each control As Control In controls
            Dim menuStrip As ToolStrip = TryCast(control, ToolStrip)
            If menuStrip IsNot Nothing Then
                Dim foundMenuItem As ToolStripMenuItem = FindReportMenuItem(menuStrip.Items, menuText)
                If foundMenuItem IsNot Nothing Then Return foundMenuItem
            End If

            If control.HasChildren Then
                Dim childFoundMenuItem As ToolStripMenuItem = FindReportMenuItem(control.Controls, menuText)
                If childFoundMenuItem IsNot Nothing Then Return childFoundMenuItem
            End If
        Next

        Return Nothing
    End Function

    ''' <summary>
    ''' Pre-order search: each menu item is compared before its dropdown, and an earlier sibling's
    ''' whole subtree is searched before any later sibling. Separators and other non-menu items are
    ''' skipped.
    ''' </summary>
    Private Function FindReportMenuItem(ByVal items As ToolStripItemCollection, ByVal menuText As String) As ToolStripMenuItem
        On Error Resume Next
        For Each item As ToolStripItem In items
            Dim menuItem As ToolStripMenuItem = TryCast(item, ToolStripMenuItem)
            If menuItem Is Nothing Then Continue For

            If String.Equals(CleanMenuText(menuItem.Text), menuText, StringComparison.OrdinalIgnoreCase) Then Return menuItem

            Dim childFoundMenuItem As ToolStripMenuItem = FindReportMenuItem(menuItem.DropDownItems, menuText)
            If childFoundMenuItem IsNot Nothing Then Return childFoundMenuItem
        Next

        Return Nothing
    End Function

    ''' <summary>
    ''' Example: " &amp;Account Book " becomes "Account Book". Nothing becomes an empty string, so
    ''' the ordinal comparisons never receive a null value.
    ''' </summary>
    Private Function CleanMenuText(ByVal value As String) As String
        If value Is Nothing Then Return String.Empty
        Return value.Replace("&", "").Trim()
    End Function

    ''' <summary>
    ''' Records the caption and handler name through jkWriteRmwFiles and
    ''' asCreateFileForRecentUsedMenu, then shows an existing report window or creates a new one.
    ''' </summary>
    Public Sub OpenTodaysBusinessResultReport(Optional ByVal fromCloseWorkflow As Boolean = False)
        On Error GoTo er_Renamed
        pmsRmapp.jkWriteRmwFiles("Todays Bussiness Result and Action Required", "mnuTodaysBusinessResult_Click", My.Application.Info.DirectoryPath, "MDI", 1)
        asCreateFileForRecentUsedMenu("Todays Bussiness Result and Action Required", "mnuTodaysBusinessResult_Click", "MDI", 1)

        Dim todaysBusinessResult As FrmTodaysBusinessResult

        ' Reuse depends on the Name set below for new instances. When an open form is found the
        ' method exits here, so the close-workflow message is not shown again.
        For Each existingForm As Form In My.Application.OpenForms
            If String.Equals(existingForm.Name, "FrmTodaysBusinessResult", StringComparison.OrdinalIgnoreCase) Then
                existingForm.MdiParent = Me
                existingForm.BringToFront()
                existingForm.Show()
                Exit Sub
            End If
        Next

        todaysBusinessResult = New FrmTodaysBusinessResult
        todaysBusinessResult.Name = "FrmTodaysBusinessResult"
        todaysBusinessResult.MdiParent = Me
        todaysBusinessResult.Left = 0
        todaysBusinessResult.Top = 0
        todaysBusinessResult.Show()
        todaysBusinessResult.BringToFront()

        ' The prompt appears only when a new report window is created during the close workflow.
        If fromCloseWorkflow Then
            MessageBox.Show("Please review the day closing report. Close PMS again when you are ready to exit.", "Todays Bussiness Result and Action Required", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If

        Exit Sub
' Any error in the method lands here and shows a warning with Err.Description instead of
' propagating.
er_Renamed:
        MessageBox.Show("Unable to open Today's Bussiness Result report." & vbCrLf & Err.Description, "Todays Bussiness Result and Action Required", MessageBoxButtons.OK, MessageBoxIcon.Warning)
    End Sub

    Private Sub mnuTodaysBusinessResult_Click(sender As Object, e As EventArgs)
        OpenTodaysBusinessResultReport()
    End Sub
#End Region

#Region "Help Menu"
    Private Sub RegularCustomerToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RegularCustomerToolStripMenuItem.Click
        On Error Resume Next
        Sk_FrmRegularCust.MdiParent = Me
        Sk_FrmRegularCust.Show()
    End Sub

    ''' <summary>
    ''' The chemical-composition screen opens only when cell (1,1) of SK_FrmCusparty's grid equals
    ''' 1. SK_FrmCusparty is closed either way.
    ''' </summary>
    Private Sub CompositionWithChemicalToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CompositionWithChemicalToolStripMenuItem.Click
        On Error Resume Next
        Dim pmsCon As New PmsConversionNet4.Main
        pmsCon = New PmsConversionNet4.Main
        pmsCon.PMSFullScreenVal = PMS.PMSFullScreen
        If SK_FrmCusparty.MSHFlexGrid1.TextMatrix(1, 1) = 1 Then
            pmsCon.pmsShowFrmCompChemical(G_Con, Me)
        End If

        SK_FrmCusparty.Close()


    End Sub
    ''' <summary>
    ''' Hides the current MDIForm1, replaces the pms.MDIForm1 reference with a new MDIFormOld, names
    ''' it "MDIForm1" and shows it.
    ''' </summary>
    Private Sub mnuutlShowOldDesign_Click(sender As Object, e As System.EventArgs) Handles mnuutlShowOldDesign.Click
        On Error Resume Next

        MDIForm1.hide()
        pms.MDIForm1 = New MDIFormOld()
        MDIForm1.Name = "MDIForm1"
        MDIForm1.Show()

    End Sub
    ''' <summary>
    ''' Frame2 and Combo1 are hidden before the form is shown, so it opens without them.
    ''' </summary>
    Public Sub mnuProductionSection_Click(sender As Object, e As System.EventArgs) Handles mnuProductionSection.Click
        On Error Resume Next

        pmsdisplayMfgNew.MdiParent = Me
        pmsdisplayMfgNew.Frame2.Visible = False
        pmsdisplayMfgNew.Combo1.Visible = False
        pmsdisplayMfgNew.Show()
        pmsdisplayMfgNew.BringToFront()
    End Sub
    ''' <summary>
    ''' Restores the maximized state after a minimize. Example: maximized, then minimized, records
    ''' restoreMainWindowMaximized = True. When the window comes back as Normal, it is set to
    ''' Maximized again.
    ''' </summary>
    Private Sub MDIFormNew_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        On Error Resume Next

        RefreshMdiClientSurface()

        ' The state is captured only on the first minimized Resize. Later minimized Resize events
        ' would otherwise overwrite the remembered state.
        If Me.WindowState = FormWindowState.Minimized Then
            If Not mainWindowWasMinimized Then
                restoreMainWindowMaximized = lastNonMinimizedMainWindowState = FormWindowState.Maximized
                mainWindowWasMinimized = True
            End If
        Else
            If mainWindowWasMinimized Then
                ' The flags are copied and cleared before WindowState is assigned, because that
                ' assignment raises Resize again. The nested call then sees the flags already
                ' reset.
                Dim shouldRestoreMaximized As Boolean = restoreMainWindowMaximized
                mainWindowWasMinimized = False
                restoreMainWindowMaximized = False

                If shouldRestoreMaximized AndAlso Me.WindowState <> FormWindowState.Maximized Then
                    Me.WindowState = FormWindowState.Maximized
                End If
            End If

            ' Only a Normal window can sit partly off screen, so the caption check runs only in
            ' that state.
            If Me.WindowState = FormWindowState.Normal Then
                EnsureMainWindowCaptionVisible()
            End If

            ' Recorded after any forced maximize, so the next minimize captures the state the
            ' window actually had.
            lastNonMinimizedMainWindowState = Me.WindowState
        End If

        ' When isON is True, TimerSaver is stopped while minimized and restarted on any other
        ' state.
        If isON = True Then
            If Me.WindowState = FormWindowState.Minimized Then
                TimerSaver.Stop()

            Else
                TimerSaver.Start()

            End If

        End If
    End Sub
    ''' <summary>
    ''' Moves a Normal window so a grab strip of its caption stays inside the screen's working area.
    ''' captionHeight is at least 32. visibleWidth is the smaller of the form width and max(120,
    ''' captionHeight*3); for example, captionHeight 32 gives max(120, 96) = 120.
    ''' </summary>
    Private Sub EnsureMainWindowCaptionVisible()
        If Me.WindowState <> FormWindowState.Normal OrElse Me.IsDisposed Then Exit Sub

        Dim formBounds As Rectangle = Me.Bounds
        If formBounds.Width <= 0 OrElse formBounds.Height <= 0 Then Exit Sub

        Dim workingArea As Rectangle = Screen.FromRectangle(formBounds).WorkingArea
        Dim captionHeight As Integer = Math.Max(32, SystemInformation.CaptionHeight + SystemInformation.FrameBorderSize.Height)
        Dim visibleWidth As Integer = Math.Min(formBounds.Width, Math.Max(120, captionHeight * 3))
        Dim nextLeft As Integer = formBounds.Left
        Dim nextTop As Integer = formBounds.Top

        ' Clamps the left edge so at least visibleWidth pixels stay on screen. Example: working
        ' area 0..1920, width 800, Left 1900 gives min(1900, 1800) = 1800, then max(-680, 1800) =
        ' 1800.
        nextLeft = Math.Max(workingArea.Left - formBounds.Width + visibleWidth, Math.Min(nextLeft, workingArea.Right - visibleWidth))

        ' A top edge above the working area, or too low to show a full caption height, snaps to
        ' workingArea.Top. Example: Top -50 becomes the working-area top.
        If nextTop < workingArea.Top OrElse nextTop > workingArea.Bottom - captionHeight Then
            nextTop = workingArea.Top
        End If

        ' Location is assigned only when a coordinate actually changed.
        If nextLeft <> formBounds.Left OrElse nextTop <> formBounds.Top Then
            Me.Location = New Point(nextLeft, nextTop)
        End If
    End Sub
    ''' <summary>
    ''' InvalidateClientLoyaltyState is called after ShowLoyaltySettingEntry returns.
    ''' </summary>
    Private Sub mnuCreateLoyaltyScheme_Click(sender As Object, e As EventArgs) Handles mnuCreateLoyaltyScheme.Click
        On Error Resume Next
        pmslol = New PmsLoyaltyProNet4.Main()
        pmslol.ShowLoyaltySettingEntry(G_Con, LoginOperator, Me)
        SaleLoyaltyDispatcher.InvalidateClientLoyaltyState()
    End Sub
    Private Sub MnuLoyaltyCardTypeMaster_Click(sender As Object, e As EventArgs) Handles MnuLoyaltyCardTypeMaster.Click
        On Error Resume Next
        pmslol = New PmsLoyaltyProNet4.Main()
        pmslol.ShowCardTypeEntry(G_Con, LoginOperator, CInt(Me.Handle))
    End Sub
    Private Sub mnuCreateLoyaltyCard_Click(sender As Object, e As EventArgs) Handles mnuCreateLoyaltyCard.Click
        On Error Resume Next

        pmslol = New PmsLoyaltyProNet4.Main()
        pmslol.ShowCardMasterEntry(G_Con, LoginOperator, CInt(Me.Handle))
    End Sub
    Private Sub RefByToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RefByToolStripMenuItem.Click
        On Error Resume Next
        CK_RefBy_230509.Show()
        CK_RefBy_230509.MdiParent = Me
    End Sub
    ''' <summary>
    ''' Reads sectorid from the first row of the company table. Verification runs only when that
    ''' value is 5.
    ''' </summary>
    Private Sub PMSRetailToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles PMSRetailToolStripMenuItem.Click
        On Error Resume Next

        Using daAllSectorsStr As New OleDbDataAdapter("Select sectorid from [company]", ADOStrcnn)
            Dim dtAllSectors As New DataTable
            daAllSectorsStr.Fill(dtAllSectors)
            If dtAllSectors.Rows(0)("sectorid") = 5 Then
                pmsRetailCommonCode.asVerifyVarietyForPMSR(0, False)
            End If
            dtAllSectors.Dispose()
        End Using
    End Sub
    ''' <summary>
    ''' retVal 1 prints with BarCodePrint.rpt through RG_PurchaseBarCodePrint. retVal 2 prints with
    ''' C13_BarCodePrint.rpt through PmsBarcode. Any other value does nothing.
    ''' </summary>
    Private Sub BarCodeLebelPrintToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles BarCodeLebelPrintToolStripMenuItem.Click
        On Error Resume Next
        Dim retVal As Integer
        Dim pmsLoadPopUpOptArgobjLoadPopumb4 As Object = ELDETRO.PmsUtl.AS_enmPopUpOption.OptionNew
        Dim pmsLoadPopUpOptArgstrTitle As String = "Windows BarCode"
        Dim pmsLoadPopUpOptArgstrSubTitle As String = "Windows BarCode Style"
        Dim pmsLoadPopUpOptArgstrOption1 As String = "&Old"
        Dim pmsLoadPopUpOptArgstrOption2 As String = "&New"
        retVal = PmsUtl.AS_LoadPopUp_081011(pmsLoadPopUpOptArgobjLoadPopumb4, pmsLoadPopUpOptArgstrTitle, pmsLoadPopUpOptArgstrSubTitle, pmsLoadPopUpOptArgstrOption1, pmsLoadPopUpOptArgstrOption2, False, False, 0, True, 0)

        If retVal = 1 Then
            Call RG_PurchaseBarCodePrint("BarCodePrint.rpt", True)
            Exit Sub


        ElseIf retVal = 2 Then
            Call PmsBarcode.rKPurchaseBarCodePrint("C13_BarCodePrint.rpt", True)
            Exit Sub
        Else
            Exit Sub
        End If


    End Sub
    Private Sub UpdatePrintingResourceToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles UpdatePrintingResourceToolStripMenuItem.Click
        On Error Resume Next
        Dim oJK_CrystalConfigurationUpdation As New JK_CrystalConfigurationUpdation
        oJK_CrystalConfigurationUpdation.UpdateRpt13FromServer(True)
    End Sub
    Private Sub DoctorPrescriptionToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DoctorPrescriptionToolStripMenuItem.Click
        On Error Resume Next
        kfrm150708.MdiParent = Me
        kfrm150708.Show()


    End Sub
    Private Sub ImportExportDataOldToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ImportExportDataOldToolStripMenuItem.Click
        On Error Resume Next
        Call dmOpenPMSIE_EXE(ADOStrcnn)

    End Sub
    ''' <summary>
    ''' Launches PMS-IE.exe from the startup folder only if the file exists. Its argument is
    ''' "NEWPMSTOPMS|PMS|" followed by ADOStrcnn.
    ''' </summary>
    Private Sub PMSToPMSDataIntegrationToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles PMSToPMSDataIntegrationToolStripMenuItem.Click
        If IO.File.Exists(Application.StartupPath & "\PMS-IE.exe") Then
            Call Shell(Application.StartupPath & "\PMS-IE.exe NEWPMSTOPMS|PMS|" & ADOStrcnn, AppWinStyle.NormalFocus)
        End If
    End Sub
    ''' <summary>
    ''' The argument is pipe-delimited: "&gt;&gt;DATAINTEGRATION", "PMS", ADOStrcnn, "PMS",
    ''' RegistrationNo. Neither launcher handler has On Error, so a Shell failure propagates.
    ''' </summary>
    Private Sub PMSDataIntegrationToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles PMSDataIntegrationToolStripMenuItem.Click

        If IO.File.Exists(Application.StartupPath & "\pmsCommonApp.exe") Then
            Call Shell(Application.StartupPath & "\pmsCommonApp.exe >>DATAINTEGRATION|PMS|" & ADOStrcnn & "|PMS|" & RegistrationNo, AppWinStyle.NormalFocus)
        End If
    End Sub
    Private Sub SacHsnMasterToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SacHsnMasterToolStripMenuItem.Click
        On Error Resume Next
        Sk_FrmHsnSac.MdiParent = Me
        Sk_FrmHsnSac.Show()
    End Sub
    Private Sub TransPortNameEntryToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles TransPortNameEntryToolStripMenuItem.Click
        On Error Resume Next
        Sk_FrmTransPortMaster.MdiParent = Me
        Sk_FrmTransPortMaster.Show()
    End Sub
    ''' <summary>
    ''' Unlike most handlers here, errors are shown in a message box instead of being ignored.
    ''' </summary>
    Private Sub ConvertSaleOrderToSaleInvoiceToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ConvertSaleOrderToSaleInvoiceToolStripMenuItem.Click
        On Error GoTo er_Renamed
        Dim pmsCon As New pmsCommonNet4.xmlUtility
        pmsCon.pmsShowComfed(G_Con.ConnectionString, 1, ADOStrcnn3)
        Exit Sub
er_Renamed:
        MsgBox(Err.Description)
    End Sub
    ''' <summary>
    ''' Each loan handler creates an xmlUtility and passes ADOStrcnn plus this form.
    ''' LoanCloserToolStripMenuItem_Click instead passes G_Con.ConnectionString and RegistrationNo.
    ''' </summary>
    Private Sub GenerateLoanToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles GenerateLoanToolStripMenuItem.Click
        On Error Resume Next
        Dim pmsCon As New pmsCommonNet4.xmlUtility
        pmsCon = New pmsCommonNet4.xmlUtility
        pmsCon.pmsLoanClub(ADOStrcnn, Me)
    End Sub
    Private Sub LoanCloserToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles LoanCloserToolStripMenuItem.Click
        On Error Resume Next
        Dim pmsCon As New pmsCommonNet4.xmlUtility
        pmsCon.pmsOpenEMIEntryNormal(G_Con.ConnectionString, RegistrationNo, Me)
    End Sub
    Private Sub LaonIntertestClubToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles LaonIntertestClubToolStripMenuItem.Click
        On Error Resume Next
        Dim pmsCon As New pmsCommonNet4.xmlUtility
        pmsCon = New pmsCommonNet4.xmlUtility

        pmsCon.pmsOpenCreateLoanAllotment(ADOStrcnn, Me)
    End Sub
    Private Sub LoanInterestRaiseToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles LoanInterestRaiseToolStripMenuItem.Click
        On Error Resume Next
        Dim pmsCon As New pmsCommonNet4.xmlUtility
        pmsCon = New pmsCommonNet4.xmlUtility
        pmsCon.pmsOpenLoanInterestRaiser(ADOStrcnn, Me)
    End Sub
    Private Sub LoanCloserToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles LoanCloserToolStripMenuItem1.Click
        On Error Resume Next
        Dim pmsCon As New pmsCommonNet4.xmlUtility
        pmsCon = New pmsCommonNet4.xmlUtility
        pmsCon.pmsOpenLoanCloser(ADOStrcnn, Me)
    End Sub
    Private Sub LoanPenaltyToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles LoanPenaltyToolStripMenuItem.Click
        On Error Resume Next
        Dim pmsCon As New pmsCommonNet4.xmlUtility
        pmsCon = New pmsCommonNet4.xmlUtility
        pmsCon.pmsOpenLoanPanaltity(ADOStrcnn, Me)
    End Sub
    Private Sub ShiftMasterEntryToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ShiftMasterEntryToolStripMenuItem.Click
        On Error Resume Next
        Dim pmsCon As New PmsConversionNet4.Main
        pmsCon = New PmsConversionNet4.Main
        pmsCon.PMSFullScreenVal = PMS.PMSFullScreen
        If SK_FrmCusparty.MSHFlexGrid1.TextMatrix(5, 1) = 1 Then
        End If

        SK_FrmCusparty.Close()
    End Sub
    Private Sub CollectionReceivingEntryToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CollectionReceivingEntryToolStripMenuItem.Click
        On Error Resume Next
        pmsFrmReceiving.MdiParent = Me
        pmsFrmReceiving.Show()
    End Sub
    Private Sub EntrySectionToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles EntrySectionToolStripMenuItem.Click
        On Error Resume Next


        GlobalHelpLauncher.ShowHelpTopic(GlobalHelpTopic.PmsEntrySectionHelp)
    End Sub
    ''' <summary>
    ''' PMSFullScreenVal and Set_ADOStrcnn are assigned before EComProductMasterShow is called.
    ''' </summary>
    Private Sub ColorSuitableForDescription_Click(sender As Object, e As EventArgs) Handles ColorSuitableForDescription.Click
        On Error Resume Next
        Dim pmsCon As New PmsConversionNet4.Main
        pmsCon = New PmsConversionNet4.Main
        pmsCon.PMSFullScreenVal = PMS.PMSFullScreen
        pmsCon.Set_ADOStrcnn = PMS.ADOStrcnn
        pmsCon.EComProductMasterShow(PMS.G_Con, Me)
    End Sub
    ''' <summary>
    ''' Uses the same setup as the master screen but calls EComProductEntryShow.
    ''' </summary>
    Private Sub EcommProductInfo_Click(sender As Object, e As EventArgs) Handles EcommProductInfo.Click
        On Error Resume Next
        Dim pmsCon As New PmsConversionNet4.Main
        pmsCon = New PmsConversionNet4.Main
        pmsCon.PMSFullScreenVal = PMS.PMSFullScreen
        pmsCon.Set_ADOStrcnn = PMS.ADOStrcnn
        pmsCon.EComProductEntryShow(PMS.G_Con, Me)
    End Sub
    ''' <summary>
    ''' The form is placed at Left 30, Top 10 inside the MDI client area.
    ''' </summary>
    Private Sub RankOrganisationServiceRetiredToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RankOrganisationServiceRetiredToolStripMenuItem.Click
        On Error Resume Next
        Dim pmsCon As New PmsConversionNet4.Main
        pmsCon = New PmsConversionNet4.Main
        pmsCon.PMSFullScreenVal = PMS.PMSFullScreen
        FrmRankOrganisationServiceRetired.MdiParent = Me
        FrmRankOrganisationServiceRetired.Top = 10
        FrmRankOrganisationServiceRetired.Left = 30
        FrmRankOrganisationServiceRetired.BringToFront()
        FrmRankOrganisationServiceRetired.Show()

    End Sub


#End Region

#Region "PMS Advance Button"
    ''' <summary>
    ''' Sets the fixed colors, font and 116x22 size, rounds the corners and positions the button.
    ''' Each handler is removed before it is added, and removing an absent handler does nothing, so
    ''' repeated calls leave one subscription per event.
    ''' </summary>
    Private Sub ApplyPmsAdvanceButtonTheme()
        On Error Resume Next
        With PmsAdvanceButton
            .FlatStyle = Windows.Forms.FlatStyle.Flat
            .UseVisualStyleBackColor = False
            .BackColor = pmsAdvanceColorBase
            .ForeColor = Color.White
            .FlatAppearance.BorderSize = 1
            .FlatAppearance.BorderColor = pmsAdvanceColorBorder
            .FlatAppearance.MouseOverBackColor = pmsAdvanceColorHover
            .FlatAppearance.MouseDownBackColor = pmsAdvanceColorPressed
            .Font = New Font("Segoe UI Semibold", 9.0!, FontStyle.Bold)
            .Text = "PMS Advance"
            .Cursor = Cursors.Hand
            .TextAlign = ContentAlignment.MiddleCenter
            .Padding = New Padding(6, 0, 6, 0)
            .AutoSize = False
            .Size = New Size(116, 22)
            .Anchor = AnchorStyles.Top Or AnchorStyles.Left
        End With

        ' The rounded region is applied after Size is fixed at 116x22.
        ApplyRoundedButtonRegion(PmsAdvanceButton, 7)
        PositionPmsAdvanceButtonNearFrequent()

        RemoveHandler PmsAdvanceButton.Click, AddressOf PmsAdvanceButton_Click
        AddHandler PmsAdvanceButton.Click, AddressOf PmsAdvanceButton_Click

        RemoveHandler PmsAdvanceButton.Resize, AddressOf PmsAdvanceButton_Resize
        AddHandler PmsAdvanceButton.Resize, AddressOf PmsAdvanceButton_Resize

        RemoveHandler PmsAdvanceButton.MouseEnter, AddressOf PmsAdvanceButton_MouseEnter
        AddHandler PmsAdvanceButton.MouseEnter, AddressOf PmsAdvanceButton_MouseEnter

        RemoveHandler PmsAdvanceButton.MouseLeave, AddressOf PmsAdvanceButton_MouseLeave
        AddHandler PmsAdvanceButton.MouseLeave, AddressOf PmsAdvanceButton_MouseLeave

        ' Form resize, MainMenu1 layout and visibility changes of mnuFrequent or mnuFavorite all
        ' re-run PmsAdvanceMenuLayoutChanged.
        RemoveHandler Me.Resize, AddressOf PmsAdvanceMenuLayoutChanged
        AddHandler Me.Resize, AddressOf PmsAdvanceMenuLayoutChanged

        RemoveHandler MainMenu1.Layout, AddressOf PmsAdvanceMenuLayoutChanged
        AddHandler MainMenu1.Layout, AddressOf PmsAdvanceMenuLayoutChanged

        RemoveHandler mnuFrequent.VisibleChanged, AddressOf PmsAdvanceMenuLayoutChanged
        AddHandler mnuFrequent.VisibleChanged, AddressOf PmsAdvanceMenuLayoutChanged

        RemoveHandler mnuFavorite.VisibleChanged, AddressOf PmsAdvanceMenuLayoutChanged
        AddHandler mnuFavorite.VisibleChanged, AddressOf PmsAdvanceMenuLayoutChanged
    End Sub
#End Region

#Region "PMS Memory Mode"
    ''' <summary>
    ''' When the pilot is off, removes and disposes the hosted control and clears both fields, so a
    ''' later enabled call builds them again. When it is on, the control and host are created only
    ''' once, so the ModeChanged handler is attached once.
    ''' </summary>
    Private Sub InitializePmsMemoryModeControl()
        On Error Resume Next
        If Not PmsMemoryIntegration.IsPilotEnabled() Then
            If pmsMemoryModeHost IsNot Nothing Then
                MainMenu1.Items.Remove(pmsMemoryModeHost)
                pmsMemoryModeHost.Dispose()
                pmsMemoryModeHost = Nothing
                pmsMemoryModeControl = Nothing
            End If
            Exit Sub
        End If

        If pmsMemoryModeControl Is Nothing Then
            pmsMemoryModeControl = New PmsMemoryModeControl()
            AddHandler pmsMemoryModeControl.ModeChanged, AddressOf PmsMemoryModeChanged
            pmsMemoryModeHost = New ToolStripControlHost(pmsMemoryModeControl)
            pmsMemoryModeHost.Name = "PmsMemoryModeHost"
            ' Right alignment places the host at the far end of MainMenu1.
            pmsMemoryModeHost.Alignment = ToolStripItemAlignment.Right
            pmsMemoryModeHost.Margin = New Padding(3, 0, 5, 0)
            pmsMemoryModeHost.ToolTipText = "PMS Memory assistance mode"
            MainMenu1.Items.Add(pmsMemoryModeHost)
        End If

        ' Mode is refreshed from PmsMemoryIntegration on every call, even when the control already
        ' existed. The button is then repositioned because the menu contents may have changed.
        pmsMemoryModeControl.Mode = PmsMemoryIntegration.GetMode()
        PositionPmsAdvanceButtonNearFrequent()
    End Sub
#End Region
End Class
