' Builds and runs a borderless dashboard form placed as an MDI child that fills the parent
' window's client area. ShowManagedHomeDashboard creates the form once. On every call it then
' refreshes company, licence, version, report, chart and shortcut content, sets the reason text,
' resizes the form and shows it. CloseManagedHomeDashboard tears it down. Controls, timer and
' tooltip live in module fields, so one dashboard exists at a time and creation must come before
' any refresh. A one-second timer updates date, time and licence, and the parent's
' ClientSizeChanged event keeps the form sized.
Imports System.IO
Imports System.Reflection

Module ManagedHomeDashboard
    ''' <summary>
    ''' ShouldForceManagedHomeDashboard returns True when either this marker file or the next one is
    ''' present in the application's startup folder.
    ''' </summary>
    Private Const PreferredMarkerFileName As String = "UseManagedDashboard.txt"
    Private Const CustomerMarkerFileName As String = "ErrorLoga.txt"
    ''' <summary>
    ''' Prepended to an asset name to build the manifest resource name that
    ''' LoadManagedDashboardAsset reads, so an asset named x.png is looked up as PMSWNET.x.png.
    ''' </summary>
    Private Const AssetResourcePrefix As String = "PMSWNET."
    ''' <summary>
    ''' The single dashboard instance. ShowManagedHomeDashboard recreates it only when it is Nothing
    ''' or disposed, and CloseManagedHomeDashboard clears it.
    ''' </summary>
    Private managedDashboardForm As Form
    ''' <summary>
    ''' Remembers the form whose ClientSizeChanged event was subscribed in CreateManagedDashboard,
    ''' so CloseManagedHomeDashboard can unsubscribe from that same instance.
    ''' </summary>
    Private managedDashboardParent As Form
    ''' <summary>
    ''' These control fields are assigned by the Build methods during CreateManagedDashboard and are
    ''' later updated by the refresh, clock and click handlers. They stay Nothing until the first
    ''' dashboard is built, which is why the updaters test them for Nothing.
    ''' </summary>
    Private managedDashboardReasonLabel As Label
    Private managedDashboardRepairButton As Button
    Private managedDateLabel As Label
    Private managedTimeLabel As Label
    ''' <summary>
    ''' Created for each dashboard in CreateManagedDashboard, then disposed and cleared in
    ''' ManagedDashboard_FormClosed.
    ''' </summary>
    Private managedClockTimer As Timer
    Private managedCompanyTitleLabel As Label
    Private managedCompanyDetailsLabel As Label
    Private managedLicenseLabel As Label
    Private managedVersionLabel As Label
    Private managedQuickAccessFlow As FlowLayoutPanel
    Private managedReportNavigator As ucReportsNavigator
    Private managedDashboardChart As PictureBox
    ''' <summary>
    ''' Created with the dashboard and disposed by CloseManagedHomeDashboard. PopulateQuickAccess
    ''' skips setting tooltips while this is Nothing.
    ''' </summary>
    Private managedDashboardToolTip As ToolTip
    ''' <summary>
    ''' Both marker files are checked relative to the startup folder, not the current directory.
    ''' Only their existence matters; no content is read.
    ''' </summary>
    Friend Function ShouldForceManagedHomeDashboard() As Boolean
        Return File.Exists(Path.Combine(Application.StartupPath, PreferredMarkerFileName)) OrElse
        File.Exists(Path.Combine(Application.StartupPath, CustomerMarkerFileName))
    End Function
    ''' <summary>
    ''' Creates the dashboard on first use or after it was disposed, then refreshes all data on
    ''' every call, so calling it again acts as a refresh of a dashboard that is already visible.
    ''' </summary>
    Friend Sub ShowManagedHomeDashboard(parentForm As Form, reason As String)
        ' A missing or disposed parent ends the call, since the dashboard is created as that
        ' parent's MDI child.
        If parentForm Is Nothing OrElse parentForm.IsDisposed Then Return
        If managedDashboardForm Is Nothing OrElse managedDashboardForm.IsDisposed Then
            managedDashboardForm = CreateManagedDashboard(parentForm)
        End If
        ' The data refresh must follow creation because it writes into the labels, navigator,
        ' chart and quick-access panel that CreateManagedDashboard assigns to module fields.
        RefreshManagedDashboardData(parentForm)
        managedDashboardReasonLabel.Text = NormalizeReason(reason)
        ' The repair button appears only while LegacyActiveXSupport reports the legacy grid
        ' control as unavailable.
        managedDashboardRepairButton.Visible = Not LegacyActiveXSupport.IsLegacyMshFlexGridControlAvailable()
        ' Sizing happens before Show, so the form appears already filling the client area.
        ResizeManagedDashboard(parentForm)
        ' Fills the date and time labels at once instead of waiting up to one second for the first
        ' timer tick.
        UpdateManagedDashboardClock()
        ' Show is skipped for a dashboard that is already visible; BringToFront still raises it
        ' above other MDI children.
        If Not managedDashboardForm.Visible Then managedDashboardForm.Show()
        managedDashboardForm.BringToFront()
    End Sub
    ''' <summary>
    ''' Stops the timer, disposes the tooltip, detaches the parent resize handler and closes the
    ''' form. Closing raises FormClosed, whose handler disposes the timer and sets it to Nothing.
    ''' </summary>
    Friend Sub CloseManagedHomeDashboard()
        If managedClockTimer IsNot Nothing Then managedClockTimer.Stop()
        If managedDashboardToolTip IsNot Nothing Then managedDashboardToolTip.Dispose()
        ' RemoveHandler uses the same AddressOf target as the AddHandler in
        ' CreateManagedDashboard, so the subscription on the stored parent is removed. Without it
        ' the parent would keep calling into this module after close.
        If managedDashboardParent IsNot Nothing Then RemoveHandler managedDashboardParent.ClientSizeChanged, AddressOf ManagedDashboardParent_SizeChanged
        If managedDashboardForm IsNot Nothing AndAlso Not managedDashboardForm.IsDisposed Then managedDashboardForm.Close()
        ' Clearing these references makes the next ShowManagedHomeDashboard build a fresh form,
        ' timer and tooltip.
        managedDashboardForm = Nothing
        managedDashboardParent = Nothing
        managedDashboardToolTip = Nothing
    End Sub
    ''' <summary>
    ''' Builds the full control tree, wires the parent resize, form close and timer events, and
    ''' starts the one-second clock. It assigns every module control field that the refresh and
    ''' click handlers use later.
    ''' </summary>
    Private Function CreateManagedDashboard(parentForm As Form) As Form
        managedDashboardParent = parentForm

        ' The form is borderless, kept out of the taskbar and made an MDI child of the parent. The
        ' Manual start position lets ResizeManagedDashboard place it at the client origin.
        Dim dashboardForm As New Form With {
            .Name = "PmsManagedHomeDashboard",
            .Text = String.Empty,
            .FormBorderStyle = FormBorderStyle.None,
            .StartPosition = FormStartPosition.Manual,
            .BackColor = ClassicPeach(),
            .ShowInTaskbar = False,
            .MdiParent = parentForm
        }

        ' Two columns: a fixed 282-pixel left column for the date, login and contact panels, and a
        ' right column that takes all remaining width.
        Dim dashboardLayout As New TableLayoutPanel With {
            .Name = "managedClassicLayout",
            .Dock = DockStyle.Fill,
            .BackColor = ClassicPeach(),
            .Padding = New Padding(4),
            .ColumnCount = 2,
            .RowCount = 1
        }
        dashboardLayout.ColumnStyles.Add(New ColumnStyle(SizeType.Absolute, 282))
        dashboardLayout.ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 100))
        dashboardLayout.RowStyles.Add(New RowStyle(SizeType.Percent, 100))
        dashboardForm.Controls.Add(dashboardLayout)

        ' Left rows are 48 pixels for date and time, 216 for login information and the rest for
        ' the contact block. The 216 height fits login rows placed at fixed tops up to 187 plus
        ' their 18-pixel height, which reaches 205.
        Dim leftStack As New TableLayoutPanel With {
            .Dock = DockStyle.Fill,
            .BackColor = ClassicPeach(),
            .Margin = New Padding(0, 0, 5, 0),
            .ColumnCount = 1,
            .RowCount = 3
        }
        leftStack.RowStyles.Add(New RowStyle(SizeType.Absolute, 48))
        leftStack.RowStyles.Add(New RowStyle(SizeType.Absolute, 216))
        leftStack.RowStyles.Add(New RowStyle(SizeType.Percent, 100))
        dashboardLayout.Controls.Add(leftStack, 0, 0)

        Dim datePanel = CreateSectionPanel()
        datePanel.Margin = New Padding(0, 0, 0, 6)
        leftStack.Controls.Add(datePanel, 0, 0)
        BuildDatePanel(datePanel)

        Dim loginPanel = CreateSectionPanel()
        loginPanel.Margin = New Padding(0, 0, 0, 6)
        leftStack.Controls.Add(loginPanel, 0, 1)
        BuildLoginPanel(loginPanel)

        Dim brilelioPanel = CreateSectionPanel()
        brilelioPanel.Margin = New Padding(0)
        leftStack.Controls.Add(brilelioPanel, 0, 2)
        BuildBrilelioPanel(brilelioPanel)

        ' Right rows are 126 pixels for company and reports, 48 for the product strip, the
        ' remaining height for quick access, 80 for support and 136 for the lower panel. Only the
        ' quick-access row grows or shrinks with the window.
        Dim rightStack As New TableLayoutPanel With {
            .Dock = DockStyle.Fill,
            .BackColor = ClassicPeach(),
            .Margin = New Padding(5, 0, 0, 0),
            .ColumnCount = 1,
            .RowCount = 5
        }
        rightStack.RowStyles.Add(New RowStyle(SizeType.Absolute, 126))
        rightStack.RowStyles.Add(New RowStyle(SizeType.Absolute, 48))
        rightStack.RowStyles.Add(New RowStyle(SizeType.Percent, 100))
        rightStack.RowStyles.Add(New RowStyle(SizeType.Absolute, 80))
        rightStack.RowStyles.Add(New RowStyle(SizeType.Absolute, 136))
        dashboardLayout.Controls.Add(rightStack, 1, 0)

        Dim companyPanel = CreateSectionPanel()
        companyPanel.Margin = New Padding(0, 0, 0, 6)
        rightStack.Controls.Add(companyPanel, 0, 0)
        BuildCompanyPanel(companyPanel, parentForm)

        Dim productPanel = CreateSectionPanel()
        productPanel.Margin = New Padding(0, 0, 0, 6)
        rightStack.Controls.Add(productPanel, 0, 1)
        BuildProductPanel(productPanel)

        ' Quick access gets its own pale yellow fill instead of the default section colour,
        ' matching the flow panel background set in BuildQuickAccessPanel.
        Dim quickPanel = CreateSectionPanel(Color.FromArgb(255, 255, 226))
        quickPanel.Margin = New Padding(0, 0, 0, 6)
        rightStack.Controls.Add(quickPanel, 0, 2)
        BuildQuickAccessPanel(quickPanel)

        Dim supportPanel = CreateSectionPanel()
        supportPanel.Margin = New Padding(0, 0, 0, 6)
        rightStack.Controls.Add(supportPanel, 0, 3)
        BuildSupportPanel(supportPanel)

        Dim lowerPanel = BuildLowerPanel()
        lowerPanel.Margin = New Padding(0)
        rightStack.Controls.Add(lowerPanel, 0, 4)

        ' This subscription is undone in CloseManagedHomeDashboard through the
        ' managedDashboardParent field set at the top of this method.
        AddHandler parentForm.ClientSizeChanged, AddressOf ManagedDashboardParent_SizeChanged
        AddHandler dashboardForm.FormClosed, AddressOf ManagedDashboard_FormClosed

        ' The 1000 ms interval drives the once-per-second clock update.
        managedClockTimer = New Timer() With {.Interval = 1000}
        AddHandler managedClockTimer.Tick, AddressOf ManagedClockTimer_Tick
        managedClockTimer.Start()
        managedDashboardToolTip = New ToolTip()

        Return dashboardForm
    End Function
    ''' <summary>
    ''' Uses a fixed-position layout: icon at x 8, date label from x 42, and time label
    ''' right-aligned from x 168 to 273. All of it fits inside the 282-pixel left column.
    ''' </summary>
    Private Sub BuildDatePanel(panel As Panel)
        Dim iconLabel = CreateTextLabel("◷", New Font("Segoe UI Symbol", 22, FontStyle.Regular), Color.FromArgb(60, 60, 60))
        iconLabel.SetBounds(8, 4, 34, 35)
        iconLabel.TextAlign = ContentAlignment.MiddleCenter
        panel.Controls.Add(iconLabel)

        managedDateLabel = CreateTextLabel(String.Empty, New Font("Arial", 11.25!, FontStyle.Bold), Color.Brown)
        managedDateLabel.SetBounds(42, 12, 130, 22)
        panel.Controls.Add(managedDateLabel)

        managedTimeLabel = CreateTextLabel(String.Empty, New Font("Arial", 11.25!, FontStyle.Bold), Color.Brown)
        managedTimeLabel.SetBounds(168, 12, 105, 22)
        managedTimeLabel.TextAlign = ContentAlignment.MiddleRight
        panel.Controls.Add(managedTimeLabel)
    End Sub
    ''' <summary>
    ''' Shows operator, startup path, data file, free space and dates as caption/value rows at fixed
    ''' tops below a 36-pixel docked title. Each top steps down by the previous row's value height,
    ''' so changing one height means moving every row below it.
    ''' </summary>
    Private Sub BuildLoginPanel(panel As Panel)
        Dim title = CreateTextLabel("⚙ Login Information", New Font("Arial", 11.25!, FontStyle.Regular), Color.Black)
        title.BackColor = Color.FromArgb(255, 239, 222)
        title.Dock = DockStyle.Top
        title.Height = 36
        title.Padding = New Padding(7, 0, 0, 0)
        title.TextAlign = ContentAlignment.MiddleLeft
        panel.Controls.Add(title)

        Dim dataFilePath = GetManagedDataFilePath()

        ' A blank or whitespace-only operator name is shown as a dash.
        AddInformationRow(panel, 42, "Login Name", If(String.IsNullOrWhiteSpace(pms.LoginOperator), "-", pms.LoginOperator), 17)
        AddInformationRow(panel, 60, "Login Path", Application.StartupPath, 39)
        AddInformationRow(panel, 105, "Data File", dataFilePath, 40)
        AddInformationRow(panel, 151, "Drive Free Space", GetDriveFreeSpaceText(), 18)

        ' The last entry date is the data file's last write time. A missing file, or any exception
        ' while reading it, leaves the dash.
        Dim lastEntryDate = "-"
        Try
            If File.Exists(dataFilePath) Then
                lastEntryDate = File.GetLastWriteTime(dataFilePath).ToString("dd MMM yyyy")
            End If
        Catch
        End Try
        AddInformationRow(panel, 170, "Last Entry Date", lastEntryDate, 18)
        AddInformationRow(panel, 187, "Last Backup Date", "-", 18)
    End Sub
    ''' <summary>
    ''' Places a bold caption at x 8 (104 wide) and a value label at x 112 (160 wide) on the same
    ''' top. Rows 18 pixels high or less are single-line and get an ellipsis; taller ones wrap, so
    ''' the 39- and 40-pixel path rows show two lines.
    ''' </summary>
    Private Sub AddInformationRow(panel As Panel, top As Integer, caption As String, value As String, valueHeight As Integer)
        Dim captionLabel = CreateTextLabel(caption, New Font("Arial", 8.25!, FontStyle.Bold), Color.Black)
        captionLabel.SetBounds(8, top, 104, 18)
        panel.Controls.Add(captionLabel)

        Dim valueLabel = CreateTextLabel(value, New Font("Arial", 8.0!, FontStyle.Regular), Color.Black)
        valueLabel.AutoEllipsis = valueHeight <= 18
        valueLabel.UseCompatibleTextRendering = True
        valueLabel.SetBounds(112, top, 160, valueHeight)
        panel.Controls.Add(valueLabel)
    End Sub

    ''' <summary>
    ''' Lays out a logo image above a fixed block of contact text. The text is anchored on all four
    ''' sides, so it stretches with the panel as the left column's last row resizes.
    ''' </summary>
    Private Sub BuildBrilelioPanel(panel As Panel)
        Dim logoBox As New PictureBox With {.Image = My.Resources.brilelio_logo, .SizeMode = PictureBoxSizeMode.Zoom}
        logoBox.SetBounds(14, 10, 218, 46)
        panel.Controls.Add(logoBox)

        Dim address = CreateTextLabel("Corporate Office:" & vbCrLf &
                                      "12, 1st Floor, Sample Street, Sample Nagar," & vbCrLf &
                                      "Sample City-000000" & vbCrLf &
                                      vbCrLf &
                                      "Admin & Development Center:" & vbCrLf &
                                      "45, Example Tower, Opposite City Park" & vbCrLf &
                                      "Example Road, Example Town - 000 000" & vbCrLf &
                                      vbCrLf &
                                      "Website:" & vbCrLf &
                                      "www.vendor.example" & vbCrLf &
                                      vbCrLf &
                                      "Email:" & vbCrLf &
                                      "For Support          : support@vendor.example" & vbCrLf &
                                      "For Sales              : sales@vendor.example" & vbCrLf &
                                      "For Administration : hr@vendor.example" & vbCrLf &
                                      "For Development    : dev@vendor.example" & vbCrLf &
                                      "For Corporate        : corp@vendor.example",
                                       New Font("Arial", 8.25!, FontStyle.Regular), Color.FromArgb(35, 35, 35))
        address.SetBounds(12, 67, 256, 255)
        address.Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right
        panel.Controls.Add(address)
    End Sub
    ''' <summary>
    ''' Splits the panel into a stretching detail area and a fixed 366-pixel report navigator. The
    ''' detail area holds a 48-pixel logo spanning three rows, with title (27), filling details and
    ''' licence (23) rows beside it.
    ''' </summary>
    Private Sub BuildCompanyPanel(panel As Panel, parentForm As Form)
        Dim host As New TableLayoutPanel With {.Dock = DockStyle.Fill, .BackColor = ClassicPeach(), .ColumnCount = 2, .RowCount = 1}
        host.ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 100))
        host.ColumnStyles.Add(New ColumnStyle(SizeType.Absolute, 366))
        host.RowStyles.Add(New RowStyle(SizeType.Percent, 100))
        panel.Controls.Add(host)

        Dim detailHost As New TableLayoutPanel With {.Dock = DockStyle.Fill, .BackColor = ClassicPeach(), .Padding = New Padding(4, 3, 4, 2), .ColumnCount = 2, .RowCount = 3}
        detailHost.ColumnStyles.Add(New ColumnStyle(SizeType.Absolute, 48))
        detailHost.ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 100))
        detailHost.RowStyles.Add(New RowStyle(SizeType.Absolute, 27))
        detailHost.RowStyles.Add(New RowStyle(SizeType.Percent, 100))
        detailHost.RowStyles.Add(New RowStyle(SizeType.Absolute, 23))
        host.Controls.Add(detailHost, 0, 0)

        Dim logoBox As New PictureBox With {.Image = My.Resources.pms_logo, .SizeMode = PictureBoxSizeMode.Zoom, .Dock = DockStyle.Fill, .Margin = New Padding(2, 3, 4, 3)}
        detailHost.Controls.Add(logoBox, 0, 0)
        detailHost.SetRowSpan(logoBox, 3)

        ' Starts with the caption taken from the parent form's title. RefreshManagedDashboardData
        ' replaces it with the company snapshot name when that name is not blank.
        managedCompanyTitleLabel = CreateTextLabel(GetCompanyCaption(parentForm), New Font("Arial", 12.0!, FontStyle.Bold), Color.Black)
        managedCompanyTitleLabel.AutoEllipsis = True
        managedCompanyTitleLabel.Dock = DockStyle.Fill
        managedCompanyTitleLabel.TextAlign = ContentAlignment.MiddleLeft
        managedCompanyTitleLabel.Margin = New Padding(0)
        detailHost.Controls.Add(managedCompanyTitleLabel, 1, 0)

        managedCompanyDetailsLabel = CreateTextLabel(String.Empty, New Font("Arial", 8.25!, FontStyle.Regular), Color.Black)
        ' No ellipsis here, so multi-line address text wraps inside the filling row.
        managedCompanyDetailsLabel.AutoEllipsis = False
        managedCompanyDetailsLabel.UseCompatibleTextRendering = True
        managedCompanyDetailsLabel.Dock = DockStyle.Fill
        managedCompanyDetailsLabel.Margin = New Padding(0)
        detailHost.Controls.Add(managedCompanyDetailsLabel, 1, 1)

        ' The text stays empty until UpdateManagedDashboardLicense runs from the refresh or the
        ' clock.
        managedLicenseLabel = CreateTextLabel(String.Empty, New Font("Arial", 9.75!, FontStyle.Bold), Color.Blue)
        managedLicenseLabel.Name = "managedLicenseNumber"
        managedLicenseLabel.Dock = DockStyle.Fill
        managedLicenseLabel.Margin = New Padding(0)
        detailHost.Controls.Add(managedLicenseLabel, 1, 2)

        Dim reportHost As New Panel With {.Dock = DockStyle.Fill, .BackColor = ClassicPeach()}
        host.Controls.Add(reportHost, 1, 0)
        BuildReportControl(reportHost)
    End Sub
    ''' <summary>
    ''' The navigator is placed at a fixed offset and configured by SK_ModCpanel.
    ''' RefreshManagedDashboardData configures it again on every show.
    ''' </summary>
    Private Sub BuildReportControl(host As Panel)
        managedReportNavigator = New ucReportsNavigator()
        managedReportNavigator.Location = New Point(4, 5)
        SK_ModCpanel.ConfigureCpanelReportNavigator(managedReportNavigator)
        host.Controls.Add(managedReportNavigator)
    End Sub
    ''' <summary>
    ''' Three columns sized 22, 50 and 28 percent: icon with name and version, the status panel, and
    ''' the support phone button.
    ''' </summary>
    Private Sub BuildProductPanel(panel As Panel)
        Dim host As New TableLayoutPanel With {.Dock = DockStyle.Fill, .BackColor = panel.BackColor, .ColumnCount = 3, .RowCount = 1}
        host.ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 22))
        host.ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 50))
        host.ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 28))
        host.RowStyles.Add(New RowStyle(SizeType.Percent, 100))
        panel.Controls.Add(host)

        Dim brandHost As New Panel With {.Dock = DockStyle.Fill, .BackColor = panel.BackColor}
        host.Controls.Add(brandHost, 0, 0)

        Dim iconBox As New PictureBox With {.Image = My.Resources.PMS_ICON, .SizeMode = PictureBoxSizeMode.Zoom}
        iconBox.SetBounds(6, 2, 31, 28)
        brandHost.Controls.Add(iconBox)

        Dim nameLabel = CreateTextLabel("PMS", New Font("Arial", 15.0!, FontStyle.Bold), Color.Black)
        nameLabel.SetBounds(39, -1, 80, 22)
        brandHost.Controls.Add(nameLabel)
        ' The version text comes from GetManagedVersionText and is computed again on every
        ' refresh.
        managedVersionLabel = CreateTextLabel(GetManagedVersionText(), New Font("Arial", 7.5!, FontStyle.Regular), Color.Blue)
        managedVersionLabel.Name = "managedVersionAndDate"
        managedVersionLabel.SetBounds(40, 18, 195, 13)
        brandHost.Controls.Add(managedVersionLabel)

        Dim gstReadyPanel As New ManagedGstReadyPanel With {
            .Name = "managedGstReady",
            .Dock = DockStyle.Fill,
            .BackColor = ClassicPeach()
        }
        host.Controls.Add(gstReadyPanel, 1, 0)

        ' The large right margin keeps the button narrower than its column. No click handler is
        ' attached to this button.
        Dim phoneButton As New Button With {
            .Name = "managedSupportPhone",
            .Text = "Support +91 9000000001 (To 23)",
            .Font = New Font("Arial", 9.0!, FontStyle.Bold),
            .ForeColor = Color.White,
            .BackColor = Color.FromArgb(0, 181, 231),
            .FlatStyle = FlatStyle.Flat,
            .Dock = DockStyle.Fill,
            .Margin = New Padding(4, 5, 58, 5)
        }
        phoneButton.FlatAppearance.BorderColor = Color.FromArgb(0, 125, 165)
        host.Controls.Add(phoneButton, 2, 0)
    End Sub
    ''' <summary>
    ''' A 40-pixel title row sits over a flow panel that fills the rest. The flow panel stays empty
    ''' until PopulateQuickAccess runs during refresh.
    ''' </summary>
    Private Sub BuildQuickAccessPanel(panel As Panel)
        Dim host As New TableLayoutPanel With {.Dock = DockStyle.Fill, .BackColor = Color.FromArgb(255, 255, 226), .ColumnCount = 1, .RowCount = 2}
        host.ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 100))
        host.RowStyles.Add(New RowStyle(SizeType.Absolute, 40))
        host.RowStyles.Add(New RowStyle(SizeType.Percent, 100))
        panel.Controls.Add(host)

        ' Wrapping lays shortcuts out in rows, and AutoScroll adds a scrollbar when there are more
        ' shortcuts than the row height can show.
        managedQuickAccessFlow = New FlowLayoutPanel With {
            .Name = "managedQuickAccess",
            .Dock = DockStyle.Fill,
            .BackColor = Color.FromArgb(255, 255, 226),
            .Padding = New Padding(10, 4, 8, 4),
            .AutoScroll = True,
            .WrapContents = True,
            .Margin = New Padding(0)
        }
        host.Controls.Add(managedQuickAccessFlow, 0, 1)

        Dim titleHost As New Panel With {.BackColor = Color.FromArgb(255, 255, 226), .Dock = DockStyle.Fill, .Margin = New Padding(0)}
        host.Controls.Add(titleHost, 0, 0)

        Dim bullets = CreateTextLabel("●●●", New Font("Arial", 12.0!, FontStyle.Bold), Color.FromArgb(41, 101, 185))
        bullets.SetBounds(8, 8, 37, 22)
        titleHost.Controls.Add(bullets)

        Dim title = CreateTextLabel("Quick Access", New Font("Arial", 12.0!, FontStyle.Bold), Color.Black)
        title.BackColor = Color.FromArgb(255, 235, 211)
        title.SetBounds(45, 7, 130, 23)
        title.TextAlign = ContentAlignment.MiddleLeft
        titleHost.Controls.Add(title)
    End Sub
    ''' <summary>
    ''' Rebuilds the shortcut buttons from SK_ModCpanel.LoadCpanelQuickMenus on every refresh.
    ''' Layout is suspended around the clear-and-add loop, so the flow panel reflows once at the end
    ''' instead of after each button.
    ''' </summary>
    Private Sub PopulateQuickAccess()
        If managedQuickAccessFlow Is Nothing OrElse managedQuickAccessFlow.IsDisposed Then Return

        managedQuickAccessFlow.SuspendLayout()
        managedQuickAccessFlow.Controls.Clear()

        Dim quickMenus = SK_ModCpanel.LoadCpanelQuickMenus()
        ' Gives each button a unique name (managedShortcut_0, managedShortcut_1 and so on) in the
        ' order the menus are returned.
        Dim shortcutIndex As Integer = 0
        For Each quickMenu In quickMenus
            Dim shortcutBox As New Button With {
                .Name = "managedShortcut_" & shortcutIndex.ToString(),
                .Size = New Size(96, 84),
                .Margin = New Padding(0, 0, 4, 6),
                .BackColor = managedQuickAccessFlow.BackColor,
                .Cursor = Cursors.Hand
            }
            shortcutBox.FlatAppearance.BorderSize = 0
            shortcutBox.FlatAppearance.MouseOverBackColor = Color.FromArgb(245, 244, 204)
            shortcutBox.FlatStyle = FlatStyle.Flat
            shortcutBox.Font = New Font("Arial", 9.0!, FontStyle.Bold)
            shortcutBox.ForeColor = Color.Black
            shortcutBox.Padding = New Padding(0)
            ' The icon is chosen by the menu's image index. LoadLegacyDashboardIcon falls back to
            ' a generic application icon when no embedded asset matches.
            shortcutBox.Image = LoadLegacyDashboardIcon(quickMenu.ImageIndex)
            shortcutBox.ImageAlign = ContentAlignment.TopCenter
            shortcutBox.TextAlign = ContentAlignment.BottomCenter
            shortcutBox.TextImageRelation = TextImageRelation.ImageAboveText
            ' The caption is proper-cased and split over two lines to fit the 96 by 84 button,
            ' while the tooltip keeps the original label text.
            shortcutBox.Text = FormatShortcutCaption(quickMenu.LabelText)
            ' The raw tag is what ManagedShortcut_Click passes on to open the related form.
            shortcutBox.Tag = quickMenu.RawTag
            shortcutBox.AutoEllipsis = False
            AddHandler shortcutBox.Click, AddressOf ManagedShortcut_Click
            managedQuickAccessFlow.Controls.Add(shortcutBox)
            If managedDashboardToolTip IsNot Nothing Then managedDashboardToolTip.SetToolTip(shortcutBox, quickMenu.LabelText)
            shortcutIndex += 1
        Next

        managedQuickAccessFlow.ResumeLayout()
    End Sub
    ''' <summary>
    ''' Index 7 becomes legacy_icon_007.png. The 000 format pads to at least three digits, so 1234
    ''' stays four digits.
    ''' </summary>
    Private Function LoadLegacyDashboardIcon(imageIndex As Integer) As Image
        Dim image = LoadManagedDashboardAsset("legacy_icon_" & imageIndex.ToString("000") & ".png")
        ' When the asset is missing or unreadable, the button still gets an image.
        Return If(image, SystemIcons.Application.ToBitmap())
    End Function
    ''' <summary>
    ''' Turns a menu label into button text. A blank label becomes Shortcut, two known labels get
    ''' fixed splits, labels of up to 11 characters stay on one line, and longer ones break at the
    ''' space that best balances the two halves.
    ''' </summary>
    Private Function FormatShortcutCaption(caption As String) As String
        Dim formattedCaption = If(caption, String.Empty).Trim()
        If formattedCaption.Length = 0 Then Return "Shortcut"

        ' Proper case is applied first, and the special cases are matched in upper case, so they
        ' match however the source label was cased.
        formattedCaption = StrConv(formattedCaption, VbStrConv.ProperCase)
        Select Case formattedCaption.ToUpperInvariant()
            Case "RE-ARRANGEMENT"
                Return "Re-" & vbCrLf & "Arrangement"
            Case "DATA MAINTENANCE"
                Return "Data" & vbCrLf & "Maintenance"
        End Select
        If formattedCaption.Length <= 11 Then Return formattedCaption

        ' Example: Stock Summary Report has 20 characters, with spaces at 5 and 13. The balances
        ' are |5 - 14| = 9 and |13 - 6| = 7, so it splits at 13 into Stock Summary and Report.
        ' Ties keep the earlier space, because only a strictly smaller balance replaces the best
        ' one.
        Dim splitIndex As Integer = -1
        Dim bestBalance As Integer = Integer.MaxValue
        ' The scan starts at 1 and stops before the last character; trimming has already removed
        ' any spaces at the edges.
        For index As Integer = 1 To formattedCaption.Length - 2
            If formattedCaption(index) <> " "c Then Continue For
            Dim balance = Math.Abs(index - (formattedCaption.Length - index - 1))
            If balance < bestBalance Then
                bestBalance = balance
                splitIndex = index
            End If
        Next

        ' With no inner space, such as a single long word, the caption is returned on one line.
        Return If(splitIndex > 0,
                  formattedCaption.Substring(0, splitIndex) & vbCrLf & formattedCaption.Substring(splitIndex + 1),
                  formattedCaption)
    End Function
    ''' <summary>
    ''' Three columns: 238 pixels for the support button block, 260 for the contact box, and the
    ''' rest for the reason text and repair button.
    ''' </summary>
    Private Sub BuildSupportPanel(panel As Panel)
        Dim host As New TableLayoutPanel With {.Dock = DockStyle.Fill, .BackColor = panel.BackColor, .Padding = New Padding(0), .ColumnCount = 3, .RowCount = 1}
        host.ColumnStyles.Add(New ColumnStyle(SizeType.Absolute, 238))
        host.ColumnStyles.Add(New ColumnStyle(SizeType.Absolute, 260))
        host.ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 100))
        host.RowStyles.Add(New RowStyle(SizeType.Percent, 100))
        panel.Controls.Add(host)

        Dim supportHost As New Panel With {.Dock = DockStyle.Fill, .BackColor = panel.BackColor, .Padding = New Padding(0, 4, 100, 8)}
        host.Controls.Add(supportHost, 0, 0)

        Dim header = CreateTextLabel("CUSTOMER SUPPORT", New Font("Arial", 8.0!, FontStyle.Bold), Color.Teal)
        header.SetBounds(13, 5, 138, 18)
        header.TextAlign = ContentAlignment.MiddleCenter
        supportHost.Controls.Add(header)
        Dim supportButton As New Button()
        supportButton.SetBounds(12, 22, 138, 29)
        supportButton.BackColor = Color.FromArgb(9, 132, 123)
        supportButton.FlatAppearance.BorderSize = 0
        supportButton.FlatStyle = FlatStyle.Flat
        supportButton.Font = New Font("Segoe UI", 8.25!, FontStyle.Bold)
        supportButton.ForeColor = Color.White
        supportButton.Text = "◉  Open Support"
        AddHandler supportButton.Click, AddressOf OpenSupport_Click
        supportHost.Controls.Add(supportButton)

        Dim note = CreateTextLabel("Internet connection is required!", New Font("Arial", 7.0!, FontStyle.Bold), Color.Blue)
        note.SetBounds(12, 52, 190, 14)
        supportHost.Controls.Add(note)

        Dim contactHost As New Panel With {.Dock = DockStyle.Fill, .BackColor = panel.BackColor}
        host.Controls.Add(contactHost, 1, 0)

        Dim contact = CreateTextLabel("✎ Complain" & vbCrLf &
                                      "Service & Support: 09000000002" & vbCrLf &
                                      "Administration   : 09000000003", New Font("Arial", 8.0!, FontStyle.Regular), Color.FromArgb(0, 80, 120))
        contact.BackColor = Color.FromArgb(221, 255, 187)
        contact.BorderStyle = BorderStyle.FixedSingle
        contact.SetBounds(0, 4, 230, 58)
        contact.Padding = New Padding(4, 0, 0, 0)
        contactHost.Controls.Add(contact)

        Dim titleHost As New Panel With {.Dock = DockStyle.Fill, .BackColor = panel.BackColor}
        host.Controls.Add(titleHost, 2, 0)

        ' Kept in a module field so ShowManagedHomeDashboard can toggle its visibility and
        ' RepairClassicDashboard_Click can disable and relabel it.
        managedDashboardRepairButton = New Button With {
            .Dock = DockStyle.Right,
            .Width = 294,
            .BackColor = Color.FromArgb(230, 126, 34)
        }
        managedDashboardRepairButton.FlatAppearance.BorderSize = 0
        managedDashboardRepairButton.FlatStyle = FlatStyle.Flat
        managedDashboardRepairButton.Font = New Font("Arial", 8.5!, FontStyle.Bold)
        managedDashboardRepairButton.ForeColor = Color.White
        managedDashboardRepairButton.Text = "Repair classic dashboard (Administrator)"
        AddHandler managedDashboardRepairButton.Click, AddressOf RepairClassicDashboard_Click
        titleHost.Controls.Add(managedDashboardRepairButton)

        ' Shows the text produced by NormalizeReason. An ellipsis cuts it when it exceeds the
        ' space left beside the repair button.
        managedDashboardReasonLabel = CreateTextLabel(String.Empty, New Font("Arial", 8.0!, FontStyle.Regular), Color.FromArgb(105, 55, 20))
        managedDashboardReasonLabel.AutoEllipsis = True
        managedDashboardReasonLabel.Dock = DockStyle.Fill
        managedDashboardReasonLabel.Padding = New Padding(9, 9, 8, 5)
        titleHost.Controls.Add(managedDashboardReasonLabel)
        ' Moves the button to the top of the z-order within titleHost, above the reason label that
        ' was added after it.
        managedDashboardRepairButton.BringToFront()
    End Sub
    ''' <summary>
    ''' Returns a panel whose three columns (42, 34 and 24 percent) hold the clickable chart image,
    ''' the help and launcher buttons, and a text badge.
    ''' </summary>
    Private Function BuildLowerPanel() As Panel
        Dim panel As New Panel With {.Dock = DockStyle.Fill, .BackColor = ClassicPeach()}
        Dim host As New TableLayoutPanel With {.Dock = DockStyle.Fill, .BackColor = ClassicPeach(), .ColumnCount = 3, .RowCount = 1}
        host.ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 42))
        host.ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 34))
        host.ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 24))
        host.RowStyles.Add(New RowStyle(SizeType.Percent, 100))
        panel.Controls.Add(host)

        ' Double-clicking the chart opens the service form. Its visibility is set on each refresh
        ' by SK_ModCpanel.ShouldShowCpanelGraph.
        managedDashboardChart = New PictureBox With {.Dock = DockStyle.Fill, .Image = My.Resources.dashboard_, .SizeMode = PictureBoxSizeMode.CenterImage, .Cursor = Cursors.Hand}
        AddHandler managedDashboardChart.DoubleClick, AddressOf ManagedDashboardChart_DoubleClick
        host.Controls.Add(managedDashboardChart, 0, 0)

        ' A 43-pixel help button sits over a launcher button that takes the remaining height.
        Dim actions As New TableLayoutPanel With {.Dock = DockStyle.Fill, .BackColor = ClassicPeach(), .Padding = New Padding(4, 8, 4, 3), .ColumnCount = 1, .RowCount = 2}
        actions.RowStyles.Add(New RowStyle(SizeType.Absolute, 43))
        actions.RowStyles.Add(New RowStyle(SizeType.Percent, 100))
        host.Controls.Add(actions, 1, 0)

        Dim helpButton As New Button With {.Dock = DockStyle.Fill, .BackColor = Color.FromArgb(102, 178, 17)}
        helpButton.FlatAppearance.BorderColor = Color.FromArgb(66, 157, 85)
        helpButton.FlatStyle = FlatStyle.Flat
        helpButton.Font = New Font("Arial", 11.0!, FontStyle.Bold)
        helpButton.ForeColor = Color.Black
        helpButton.Text = "❔  Help For Menu Arrangement"
        AddHandler helpButton.Click, AddressOf MenuArrangementHelp_Click
        actions.Controls.Add(helpButton, 0, 0)

        Dim advanceButton As New Button With {.Dock = DockStyle.Fill, .BackColor = Color.FromArgb(236, 247, 255)}
        advanceButton.FlatAppearance.BorderColor = Color.FromArgb(151, 196, 224)
        advanceButton.FlatStyle = FlatStyle.Flat
        advanceButton.Font = New Font("Arial", 9.0!, FontStyle.Bold)
        advanceButton.ForeColor = Color.FromArgb(10, 78, 143)
        advanceButton.Text = "PMS Advance" & vbCrLf & "Offline workspace and reporting launcher"
        AddHandler advanceButton.Click, AddressOf PmsAdvance_Click
        actions.Controls.Add(advanceButton, 0, 1)

        Dim logoLabel = CreateTextLabel("MANAGED" & vbCrLf & "DASHBOARD", New Font("Arial", 11.0!, FontStyle.Bold), Color.FromArgb(125, 86, 45))
        logoLabel.Dock = DockStyle.Fill
        logoLabel.TextAlign = ContentAlignment.MiddleCenter
        host.Controls.Add(logoLabel, 2, 0)

        Return panel
    End Function
    ''' <summary>
    ''' Buttons built by PopulateQuickAccess carry the menu's raw tag; a sender that is not a
    ''' button, or has no tag, does nothing. The tag is converted to String and passed as an Object
    ''' to SK_ModCpanel.Sk_ShowRelatedForm.
    ''' </summary>
    Private Sub ManagedShortcut_Click(sender As Object, eventArgs As EventArgs)
        Dim selectedMenu = TryCast(sender, Button)
        If selectedMenu Is Nothing OrElse selectedMenu.Tag Is Nothing Then Return
        Dim legacyMenuData As Object = CStr(selectedMenu.Tag)
        SK_ModCpanel.Sk_ShowRelatedForm(legacyMenuData)
    End Sub
    ''' <summary>
    ''' SupportPortalLauncher.OpenCurrent reports failure by returning False, which is shown as an
    ''' informational message rather than an error.
    ''' </summary>
    Private Sub OpenSupport_Click(sender As Object, eventArgs As EventArgs)
        If Not SupportPortalLauncher.OpenCurrent() Then
            MessageBox.Show("The Brilelio Support Portal could not be opened. Please check the internet connection and try again.", "Support Portal", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub
    Private Sub MenuArrangementHelp_Click(sender As Object, eventArgs As EventArgs)
        SK_ModCpanel.OpenCpanelMenuArrangementHelp()
    End Sub
    ''' <summary>
    ''' Opens the default instance of the service form modally. Any exception is written to the
    ''' operation log with the handler and module names instead of being shown to the user.
    ''' </summary>
    Private Sub ManagedDashboardChart_DoubleClick(sender As Object, eventArgs As EventArgs)
        Try
            My.Forms.pmsFrmServiceAndSupportMain.ShowDialog()
        Catch ex As Exception
            SK_ModCpanel.WriteOperationLog("Managed dashboard service panel could not open: " & ex.Message, "ManagedDashboardChart_DoubleClick", "ManagedHomeDashboard")
        End Try
    End Sub
    ''' <summary>
    ''' TryRepairLegacyMshFlexGrid fills resultMessage in both outcomes, and the message box title
    ''' and icon follow the result. On success the button is disabled and relabelled to ask for a
    ''' restart, so it cannot be clicked again.
    ''' </summary>
    Private Sub RepairClassicDashboard_Click(sender As Object, eventArgs As EventArgs)
        Dim resultMessage As String = String.Empty
        Dim repaired = LegacyActiveXSupport.TryRepairLegacyMshFlexGrid(resultMessage)
        MessageBox.Show(resultMessage, If(repaired, "PMS component repaired", "PMS component repair"), MessageBoxButtons.OK, If(repaired, MessageBoxIcon.Information, MessageBoxIcon.Warning))
        If repaired Then
            managedDashboardRepairButton.Enabled = False
            managedDashboardRepairButton.Text = "Repaired - restart PMS"
        End If
    End Sub
    ''' <summary>
    ''' Keeps the button disabled and showing a wait text for at least five seconds from the click,
    ''' even when the launch returns sooner. The Enabled check ignores clicks that arrive during
    ''' that time.
    ''' </summary>
    Private Async Sub PmsAdvance_Click(sender As Object, eventArgs As EventArgs)
        Dim advanceButton = TryCast(sender, Button)
        If advanceButton Is Nothing OrElse Not advanceButton.Enabled Then Return
        Dim originalText = advanceButton.Text
        Dim launchTimer = Stopwatch.StartNew()
        Try
            advanceButton.Enabled = False
            advanceButton.Text = "Please wait, loading..."
            ' Forces the wait text to paint before the launch call, which runs synchronously on
            ' the UI thread.
            advanceButton.Refresh()
            SK_ModCpanel.LaunchCpanelPmsAdvance()
            ' Example: a launch taking 1200 ms leaves 3800 ms to wait, while one taking 6000 ms
            ' gives a negative value and no wait. Math.Min keeps the elapsed count within Integer
            ' range before CInt.
            Dim remainingDelay As Integer = 5000 - CInt(Math.Min(Integer.MaxValue, launchTimer.ElapsedMilliseconds))
            If remainingDelay > 0 Then
                ' Awaiting keeps the UI responsive during the remaining delay instead of blocking
                ' it.
                Await Task.Delay(remainingDelay)
            End If
        Finally
            ' The Finally block restores the text and re-enables the button even when the launch
            ' throws. It skips this when the button was disposed while waiting, for example
            ' because the dashboard closed.
            If Not advanceButton.IsDisposed Then
                advanceButton.Text = originalText
                advanceButton.Enabled = True
            End If
        End Try
    End Sub
    Private Sub ManagedClockTimer_Tick(sender As Object, eventArgs As EventArgs)
        UpdateManagedDashboardClock()
    End Sub
    ''' <summary>
    ''' The date shows the abbreviated day, the day without a leading zero, the abbreviated month
    ''' with a period, and a four-digit year. The time is 12-hour with seconds and an AM/PM
    ''' designator. The licence label is refreshed on each tick too, so a registration number that
    ''' appears while the dashboard is open shows within about a second.
    ''' </summary>
    Private Sub UpdateManagedDashboardClock()
        If managedDateLabel IsNot Nothing Then managedDateLabel.Text = DateTime.Now.ToString("ddd, d MMM. yyyy")
        If managedTimeLabel IsNot Nothing Then managedTimeLabel.Text = DateTime.Now.ToString("hh:mm:ss tt")
        UpdateManagedDashboardLicense()
    End Sub
    ''' <summary>
    ''' Reads asMdlXML.RegistrationNo, treating Nothing and whitespace as missing.
    ''' </summary>
    Private Sub UpdateManagedDashboardLicense()
        If managedLicenseLabel Is Nothing OrElse managedLicenseLabel.IsDisposed Then Return
        Dim registrationNumber = If(asMdlXML.RegistrationNo, String.Empty).Trim()
        managedLicenseLabel.Text = If(registrationNumber.Length > 0,
                                      "Lic No. - " & registrationNumber,
                                      "Licence number not found.")
    End Sub
    ''' <summary>
    ''' Resizes the dashboard on each change to the parent's client size; senders that are not forms
    ''' are ignored.
    ''' </summary>
    Private Sub ManagedDashboardParent_SizeChanged(sender As Object, eventArgs As EventArgs)
        Dim parentForm = TryCast(sender, Form)
        If parentForm IsNot Nothing Then ResizeManagedDashboard(parentForm)
    End Sub
    ''' <summary>
    ''' The timer is disposed when the form closes by any route, whether through
    ''' CloseManagedHomeDashboard or directly. The field is cleared so a later creation starts a new
    ''' timer.
    ''' </summary>
    Private Sub ManagedDashboard_FormClosed(sender As Object, eventArgs As FormClosedEventArgs)
        If managedClockTimer IsNot Nothing Then
            managedClockTimer.Stop()
            managedClockTimer.Dispose()
            managedClockTimer = Nothing
        End If
    End Sub
    ''' <summary>
    ''' Loads the company snapshot and other settings again on every show. The company name falls
    ''' back to the parent's title caption, and the address falls back to the data file name and
    ''' startup folder on two lines. Licence, version, report navigator, chart visibility and
    ''' shortcuts are then updated.
    ''' </summary>
    Private Sub RefreshManagedDashboardData(parentForm As Form)
        Dim companySnapshot = SK_ModCpanel.LoadCpanelCompanySnapshot()
        If managedCompanyTitleLabel IsNot Nothing Then
            ' Doubled ampersands in the stored name are collapsed to one.
            managedCompanyTitleLabel.Text = If(companySnapshot.CompanyName.Trim().Length > 0,
                                               companySnapshot.CompanyName.Replace("&&", "&"),
                                               GetCompanyCaption(parentForm))
        End If
        If managedCompanyDetailsLabel IsNot Nothing Then
            managedCompanyDetailsLabel.Text = If(companySnapshot.AddressText.Trim().Length > 0,
                                                 companySnapshot.AddressText,
                                                 "PMS data: " & Path.GetFileName(GetManagedDataFilePath()) & vbCrLf & Application.StartupPath)
        End If

        UpdateManagedDashboardLicense()

        If managedVersionLabel IsNot Nothing Then managedVersionLabel.Text = GetManagedVersionText()
        If managedReportNavigator IsNot Nothing Then SK_ModCpanel.ConfigureCpanelReportNavigator(managedReportNavigator)
        If managedDashboardChart IsNot Nothing Then managedDashboardChart.Visible = SK_ModCpanel.ShouldShowCpanelGraph()
        PopulateQuickAccess()
    End Sub
    ''' <summary>
    ''' Places the dashboard at the client origin with the MDI client's size. If that rectangle is
    ''' empty, the parent's client size is used instead.
    ''' </summary>
    Private Sub ResizeManagedDashboard(parentForm As Form)
        If managedDashboardForm Is Nothing OrElse managedDashboardForm.IsDisposed Then Return
        Dim clientArea = GetMdiClientArea(parentForm)
        managedDashboardForm.Location = Point.Empty
        managedDashboardForm.Size = If(clientArea.IsEmpty, parentForm.ClientSize, clientArea.Size)
    End Sub
    ''' <summary>
    ''' Searches the parent's direct child controls for its MdiClient and returns that control's
    ''' client rectangle. If no MDI client is found, it returns the parent's own client rectangle.
    ''' </summary>
    Private Function GetMdiClientArea(parentForm As Form) As Rectangle
        For Each parentControl As Control In parentForm.Controls
            Dim clientControl = TryCast(parentControl, MdiClient)
            If clientControl IsNot Nothing Then Return clientControl.ClientRectangle
        Next
        Return parentForm.ClientRectangle
    End Function
    ''' <summary>
    ''' Uses the text between the first opening and the last closing parenthesis of the parent
    ''' title, or else the whole trimmed title. For example, Main Window (North &amp;&amp; South)
    ''' gives North &amp; South, and an empty result becomes PMS Company.
    ''' </summary>
    Private Function GetCompanyCaption(parentForm As Form) As String
        Dim caption = If(parentForm.Text, String.Empty).Trim()
        Dim openIndex = caption.IndexOf("("c)
        Dim closeIndex = caption.LastIndexOf(")"c)
        If openIndex >= 0 AndAlso closeIndex > openIndex Then
            caption = caption.Substring(openIndex + 1, closeIndex - openIndex - 1).Trim()
        End If
        If caption.Length = 0 Then caption = "PMS Company"
        Return caption.Replace("&&", "&")
    End Function
    ''' <summary>
    ''' Builds the data file path from pms.fileName. A blank name becomes pms, a name without an
    ''' extension gets .accdb, and a relative name is resolved against the startup folder. So
    ''' data\shop becomes data\shop.accdb under that folder, while a rooted path is kept unchanged.
    ''' </summary>
    Private Function GetManagedDataFilePath() As String
        Dim configuredFileName = If(pms.fileName, String.Empty).Trim()
        If configuredFileName.Length = 0 Then configuredFileName = "pms"
        If Not Path.HasExtension(configuredFileName) Then configuredFileName &= ".accdb"
        Return If(Path.IsPathRooted(configuredFileName), configuredFileName, Path.Combine(Application.StartupPath, configuredFileName))
    End Function
    ''' <summary>
    ''' Combines the executing assembly's file version with its last write date, formatted
    ''' dd/MM/yyyy. Any failure falls back to Application.ProductVersion without a date.
    ''' </summary>
    Private Function GetManagedVersionText() As String
        Try
            Dim executingAssemblyPath = Assembly.GetExecutingAssembly().Location
            Return "Version " & FileVersionInfo.GetVersionInfo(executingAssemblyPath).FileVersion & " - " & File.GetLastWriteTime(executingAssemblyPath).ToString("dd/MM/yyyy")
        Catch
            Return "Version " & Application.ProductVersion
        End Try
    End Function
    ''' <summary>
    ''' Reports free space on the drive that holds the startup folder, divided by 1073741824 (2 to
    ''' the 30th) and rounded to one decimal; 53687091200 bytes shows as 50.0 GB. Any failure
    ''' returns a dash.
    ''' </summary>
    Private Function GetDriveFreeSpaceText() As String
        Try
            Dim rootPath = Path.GetPathRoot(Application.StartupPath)
            Dim startupDrive As New DriveInfo(rootPath)
            Return Math.Round(startupDrive.AvailableFreeSpace / 1073741824.0, 1).ToString("0.0") & " GB"
        Catch
            Return "-"
        End Try
    End Function
    ''' <summary>
    ''' Reads an embedded resource and returns Nothing when it is absent or cannot be decoded. The
    ''' decoded image is copied into a new Bitmap because an image loaded from a stream needs that
    ''' stream to stay open; the copy survives disposing the stream and source image here.
    ''' </summary>
    Private Function LoadManagedDashboardAsset(assetName As String) As Image
        Try
            Dim resourceName = AssetResourcePrefix & assetName
            Using resourceStream = Assembly.GetExecutingAssembly().GetManifestResourceStream(resourceName)
                If resourceStream Is Nothing Then Return Nothing
                Using sourceImage = Image.FromStream(resourceStream)
                    Return New Bitmap(sourceImage)
                End Using
            End Using
        Catch
            Return Nothing
        End Try
    End Function
    ''' <summary>
    ''' Color is a structure, so an omitted argument arrives as the empty colour and selects the
    ''' default section fill of 255, 231, 207.
    ''' </summary>
    Private Function CreateSectionPanel(Optional fillColor As Color = Nothing) As ManagedDashboardSectionPanel
        Return New ManagedDashboardSectionPanel With {
            .Dock = DockStyle.Fill,
            .FillColor = If(fillColor = Nothing, Color.FromArgb(255, 231, 207), fillColor),
            .BackColor = ClassicPeach(),
            .Padding = New Padding(2)
        }
    End Function
    ''' <summary>
    ''' The transparent background lets each section panel's fill show behind the text.
    ''' </summary>
    Private Function CreateTextLabel(text As String, font As Font, color As Color) As Label
        Return New Label With {
            .Text = text,
            .Font = font,
            .ForeColor = color,
            .BackColor = Drawing.Color.Transparent
        }
    End Function
    Private Function ClassicPeach() As Color
        Return Color.FromArgb(255, 224, 192)
    End Function
    ''' <summary>
    ''' Line breaks are replaced by spaces so the reason fits the single label; a CR LF pair becomes
    ''' two spaces. Blank input gets a default message, and text over 260 characters is cut to 260
    ''' plus three dots, 263 characters in all.
    ''' </summary>
    Private Function NormalizeReason(reason As String) As String
        Dim normalized = If(reason, String.Empty).Replace(vbCr, " ").Replace(vbLf, " ").Trim()
        If normalized.Length = 0 Then
            normalized = "The classic dashboard was unavailable, so PMS switched to the managed dashboard."
        End If
        Return If(normalized.Length > 260, normalized.Substring(0, 260) & "...", normalized)
    End Function
End Module
