' Shows a business-result report for one chosen date in a code-built window, with print, PDF and
' email output. LoadReport fetches rows from MdlTodaysBusinessResult.BuildTodaysBusinessResultRows
' and caches them in CurrentReportRows. ApplyReportRowsToGrid then fills the grid from that cache,
' either as the summary (sections 1 to 5) or as the full report. Printing, PDF export and the page
' count all read the grid rather than the cache, so the output matches whatever is on screen.
' Between PrintPage events the print state lives in PrintRowIndex, PrintPageNumber and
' PrintTotalPages, and each print path resets these before printing.
Option Strict On

Public Class FrmTodaysBusinessResult

    ''' <summary>
    ''' Set by a field initializer, so it is resolved before the constructor body runs. It is
    ''' replaced whenever the picker changes or a load is requested.
    ''' </summary>
    Private BusinessDate As Date = ResolveBusinessDate()
    ''' <summary>
    ''' Index of the next grid row to print. It carries over from one PrintPage call to the next, so
    ''' a page can resume where the previous one stopped.
    ''' </summary>
    Private PrintRowIndex As Integer
    Private PrintPageNumber As Integer
    ''' <summary>
    ''' Computed ahead of time by CalculatePrintPageCount, because the "Page n of m" footer is drawn
    ''' before the last page is reached.
    ''' </summary>
    Private PrintTotalPages As Integer
    ''' <summary>
    ''' Guard flags that stop change handlers from reacting while the code itself sets the combo or
    ''' the picker.
    ''' </summary>
    Private LoadingCloseReminderSetting As Boolean
    Private LoadingBusinessDatePicker As Boolean
    Private CompanyNameText As String
    ''' <summary>
    ''' The last loaded rows. The summary/full toggle rebuilds the grid from this list without going
    ''' back to the database.
    ''' </summary>
    Private CurrentReportRows As New List(Of MdlTodaysBusinessResult.TodaysBusinessReportRow)()
    ''' <summary>
    ''' False hides every row whose SectionIndex is above 5. LoadReport resets it to False on each
    ''' load.
    ''' </summary>
    Private ShowFullReport As Boolean = False

    Public Sub New()
        ' Builds every control in code. The Load handler wired here triggers the first data load.
        InitializeReportLayout()
    End Sub

    ''' <summary>
    ''' Uses the login date when it is later than 1 January 1900, with its time part dropped.
    ''' Otherwise, or if reading it throws, it uses today. A default Date such as 0001-01-01
    ''' therefore falls back to today.
    ''' </summary>
    Private Function ResolveBusinessDate() As Date
        Try
            If pms.JKLoginDate > DateSerial(1900, 1, 1) Then Return pms.JKLoginDate.Date
        Catch
        End Try
        Return Date.Today
    End Function

    ''' <summary>
    ''' Tries two sources in order and returns the first non-blank name. Failures in either source
    ''' are swallowed. An empty result means printed pages leave out the company line, and the
    ''' header height drops from 130 to 112.
    ''' </summary>
    Private Function ResolveCompanyName() As String
        Try
            If pms.Mytable1000 IsNot Nothing Then
                ' Convert.ToString turns a DBNull field into an empty string, so a null name falls
                ' through to the database query.
                Dim nameFromTable = Convert.ToString(pms.Mytable1000.Fields("name").Value).Trim()
                If nameFromTable.Length > 0 Then Return nameFromTable
            End If
        Catch
        End Try

        Try
            ' Opens its own short-lived connection just for this lookup. The Using blocks close it
            ' even when an early Return fires.
            Using conn As New OleDb.OleDbConnection(pms.ADOStrcnn)
                conn.Open()
                Using cmd As New OleDb.OleDbCommand("SELECT TOP 1 [name] FROM [company]", conn)
                    Dim value = cmd.ExecuteScalar()
                    ' ExecuteScalar gives Nothing when the table has no rows and DBNull when the
                    ' column is null. Both fall through to the empty result.
                    If value IsNot Nothing AndAlso Not Convert.IsDBNull(value) Then
                        Dim nameFromDb = value.ToString().Trim()
                        If nameFromDb.Length > 0 Then Return nameFromDb
                    End If
                End Using
            End Using
        Catch
        End Try

        Return ""
    End Function

    ''' <summary>
    ''' Nests the controls as ShellPanel, then a bordered ReportPanel, then a one-column, three-row
    ''' table: header, grid and footer. Fixed pixel positions are set afterwards by the Arrange and
    ''' Position methods.
    ''' </summary>
    Private Sub InitializeReportLayout()
        Text = "Todays Bussiness Result and Action Required"
        CompanyNameText = ResolveCompanyName()
        ' Manual start means the form opens at its Location property instead of a system-chosen
        ' spot.
        StartPosition = FormStartPosition.Manual
        Size = New Size(1040, 690)
        MinimumSize = New Size(900, 560)
        BackColor = Color.FromArgb(238, 241, 245)
        Font = New Font("Segoe UI", 9.0!, FontStyle.Regular, GraphicsUnit.Point)

        ShellPanel = New Panel()
        ShellPanel.Dock = DockStyle.Fill
        ShellPanel.BackColor = Color.FromArgb(238, 241, 245)
        Controls.Add(ShellPanel)

        ReportPanel = New Panel()
        ReportPanel.BackColor = Color.White
        ReportPanel.BorderStyle = BorderStyle.FixedSingle
        ShellPanel.Controls.Add(ReportPanel)

        ReportLayout = New TableLayoutPanel()
        ReportLayout.Dock = DockStyle.Fill
        ReportLayout.ColumnCount = 1
        ReportLayout.RowCount = 3
        ' The header row is 136 px and the footer row 124 px. The grid row takes all remaining
        ' height.
        ReportLayout.RowStyles.Add(New RowStyle(SizeType.Absolute, 136.0!))
        ReportLayout.RowStyles.Add(New RowStyle(SizeType.Percent, 100.0!))
        ReportLayout.RowStyles.Add(New RowStyle(SizeType.Absolute, 124.0!))
        ReportLayout.Margin = New Padding(0)
        ReportLayout.Padding = New Padding(0)
        ReportPanel.Controls.Add(ReportLayout)

        HeaderPanel = New Panel()
        HeaderPanel.Dock = DockStyle.Fill
        HeaderPanel.BackColor = Color.White
        HeaderPanel.BorderStyle = BorderStyle.None
        ReportLayout.Controls.Add(HeaderPanel, 0, 0)

        Grid = New DataGridView()
        Grid.Dock = DockStyle.Fill
        Grid.AllowUserToAddRows = False
        Grid.AllowUserToDeleteRows = False
        Grid.AllowUserToResizeRows = False
        Grid.ReadOnly = True
        Grid.RowHeadersVisible = False
        Grid.ColumnHeadersVisible = True
        Grid.SelectionMode = DataGridViewSelectionMode.FullRowSelect
        Grid.MultiSelect = False
        Grid.BackgroundColor = Color.White
        Grid.BorderStyle = BorderStyle.None
        Grid.GridColor = Color.FromArgb(219, 224, 230)
        Grid.AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.AllCells
        Grid.DefaultCellStyle.WrapMode = DataGridViewTriState.True
        Grid.DefaultCellStyle.Font = New Font("Segoe UI", 9.0!, FontStyle.Regular, GraphicsUnit.Point)
        Grid.ColumnHeadersDefaultCellStyle.BackColor = Color.FromArgb(235, 239, 244)
        Grid.ColumnHeadersDefaultCellStyle.ForeColor = Color.FromArgb(25, 35, 45)
        Grid.ColumnHeadersDefaultCellStyle.Font = New Font("Segoe UI", 9.0!, FontStyle.Bold, GraphicsUnit.Point)
        Grid.ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        Grid.ColumnHeadersHeight = 26
        Grid.ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Grid.EnableHeadersVisualStyles = False
        ' Other code relies on this column order: CellText indexes, the Cells(3) styling in
        ' ApplyRowStyle, and the four print column widths.
        Grid.Columns.Add("Particular", "Particular")
        ' Holds the currency prefix that ApplyRowStyle's caller splits off the result text. Its
        ' header is blank on screen and in print.
        Grid.Columns.Add("CurrencyText", "")
        Grid.Columns.Add("ResultText", "Today Result")
        Grid.Columns.Add("ActionRequired", "Action Required Tomorrow")
        Grid.Columns(0).Width = 360
        Grid.Columns(1).Width = 120
        Grid.Columns(2).Width = 160
        Grid.Columns(3).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
        Grid.Columns(1).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        Grid.Columns(2).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        Grid.Columns(3).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
        ReportLayout.Controls.Add(Grid, 0, 1)

        FooterPanel = New Panel()
        FooterPanel.Dock = DockStyle.Fill
        FooterPanel.BackColor = Color.White
        FooterPanel.BorderStyle = BorderStyle.None
        ReportLayout.Controls.Add(FooterPanel, 0, 2)

        CompanyLabel = New Label()
        CompanyLabel.AutoSize = False
        CompanyLabel.Text = CompanyNameText
        CompanyLabel.Font = New Font("Segoe UI", 9.5!, FontStyle.Bold, GraphicsUnit.Point)
        CompanyLabel.ForeColor = Color.FromArgb(55, 64, 74)
        CompanyLabel.TextAlign = ContentAlignment.MiddleCenter
        CompanyLabel.Location = New Point(0, 6)
        ' The width here comes from the form's client area at construction. PositionHeaderControls
        ' later resets it to the header panel's width so the centring is correct.
        CompanyLabel.Size = New Size(ClientSize.Width, 20)
        HeaderPanel.Controls.Add(CompanyLabel)

        TitleLabel = New Label()
        TitleLabel.AutoSize = False
        TitleLabel.Text = "Todays Bussiness Result and Action Required"
        TitleLabel.Font = New Font("Segoe UI", 11.0!, FontStyle.Bold, GraphicsUnit.Point)
        TitleLabel.ForeColor = Color.Black
        TitleLabel.TextAlign = ContentAlignment.MiddleCenter
        TitleLabel.Location = New Point(0, 28)
        TitleLabel.Size = New Size(ClientSize.Width, 22)
        HeaderPanel.Controls.Add(TitleLabel)

        SubtitleLabel = New Label()
        SubtitleLabel.AutoSize = False
        SubtitleLabel.Text = "Business Performance Report Today"
        SubtitleLabel.Font = New Font("Segoe UI", 9.0!, FontStyle.Regular, GraphicsUnit.Point)
        SubtitleLabel.ForeColor = Color.Black
        SubtitleLabel.TextAlign = ContentAlignment.MiddleCenter
        SubtitleLabel.Location = New Point(0, 50)
        SubtitleLabel.Size = New Size(ClientSize.Width, 20)
        HeaderPanel.Controls.Add(SubtitleLabel)

        DateLabel = New Label()
        DateLabel.AutoSize = False
        DateLabel.Font = New Font("Segoe UI", 9.0!, FontStyle.Bold, GraphicsUnit.Point)
        DateLabel.ForeColor = Color.Black
        DateLabel.Location = New Point(18, 82)
        DateLabel.Size = New Size(110, 22)
        HeaderPanel.Controls.Add(DateLabel)

        BusinessDatePicker = New DateTimePicker()
        BusinessDatePicker.Format = DateTimePickerFormat.Custom
        BusinessDatePicker.CustomFormat = "dd/MM/yyyy"
        BusinessDatePicker.Font = New Font("Segoe UI", 9.0!, FontStyle.Bold, GraphicsUnit.Point)
        BusinessDatePicker.Size = New Size(120, 22)
        BusinessDatePicker.Location = New Point(128, 81)
        ' The value is set before the handler is attached, so building the form does not raise
        ' ValueChanged.
        BusinessDatePicker.Value = BusinessDate
        AddHandler BusinessDatePicker.ValueChanged, AddressOf BusinessDatePicker_ValueChanged
        HeaderPanel.Controls.Add(BusinessDatePicker)

        LoadDateButton = New Button()
        LoadDateButton.Text = "View"
        LoadDateButton.Size = New Size(72, 28)
        LoadDateButton.BackColor = Color.FromArgb(0, 112, 192)
        LoadDateButton.ForeColor = Color.White
        LoadDateButton.Font = New Font("Segoe UI", 9.0!, FontStyle.Bold, GraphicsUnit.Point)
        LoadDateButton.FlatStyle = FlatStyle.Flat
        LoadDateButton.FlatAppearance.BorderSize = 0
        AddHandler LoadDateButton.Click, AddressOf LoadDateButton_Click
        HeaderPanel.Controls.Add(LoadDateButton)

        ' Hidden until SetReportLoading shows it during a load.
        LoadingProgress = New ProgressBar()
        LoadingProgress.Size = New Size(110, 10)
        LoadingProgress.Style = ProgressBarStyle.Marquee
        LoadingProgress.MarqueeAnimationSpeed = 30
        LoadingProgress.Visible = False
        HeaderPanel.Controls.Add(LoadingProgress)

        ClosingTimeLabel = New Label()
        ClosingTimeLabel.AutoSize = False
        ClosingTimeLabel.Font = New Font("Segoe UI", 9.0!, FontStyle.Bold, GraphicsUnit.Point)
        ClosingTimeLabel.ForeColor = Color.Black
        ClosingTimeLabel.Location = New Point(18, 104)
        ClosingTimeLabel.Size = New Size(300, 22)
        HeaderPanel.Controls.Add(ClosingTimeLabel)

        RefreshButton = New Button()
        RefreshButton.Text = "Refresh"
        RefreshButton.Size = New Size(110, 32)
        RefreshButton.BackColor = Color.FromArgb(0, 135, 62)
        RefreshButton.ForeColor = Color.White
        RefreshButton.Font = New Font("Segoe UI", 9.0!, FontStyle.Bold, GraphicsUnit.Point)
        RefreshButton.FlatStyle = FlatStyle.Flat
        RefreshButton.FlatAppearance.BorderSize = 0
        AddHandler RefreshButton.Click, AddressOf RefreshButton_Click
        FooterPanel.Controls.Add(RefreshButton)

        ' The band, its hint label and ViewMoreButton all use the same toggle handler, so a click
        ' anywhere in the band expands or collapses the report.
        ViewMoreBand = New Panel()
        ViewMoreBand.BackColor = Color.FromArgb(232, 242, 255)
        ViewMoreBand.BorderStyle = BorderStyle.FixedSingle
        ViewMoreBand.Cursor = Cursors.Hand
        AddHandler ViewMoreBand.Click, AddressOf ViewMoreButton_Click
        FooterPanel.Controls.Add(ViewMoreBand)

        ViewMoreHintLabel = New Label()
        ViewMoreHintLabel.AutoSize = False
        ViewMoreHintLabel.Text = "You are seeing the summary. To see the full report, click here."
        ViewMoreHintLabel.Font = New Font("Segoe UI", 9.5!, FontStyle.Bold, GraphicsUnit.Point)
        ViewMoreHintLabel.ForeColor = Color.FromArgb(18, 52, 88)
        ViewMoreHintLabel.TextAlign = ContentAlignment.MiddleLeft
        ViewMoreHintLabel.Cursor = Cursors.Hand
        AddHandler ViewMoreHintLabel.Click, AddressOf ViewMoreButton_Click
        ViewMoreBand.Controls.Add(ViewMoreHintLabel)

        ViewMoreButton = New Button()
        ViewMoreButton.Text = "OPEN FULL REPORT >>"
        ViewMoreButton.Size = New Size(190, 36)
        ViewMoreButton.BackColor = Color.FromArgb(0, 93, 170)
        ViewMoreButton.ForeColor = Color.White
        ViewMoreButton.Font = New Font("Segoe UI", 9.0!, FontStyle.Bold, GraphicsUnit.Point)
        ViewMoreButton.FlatStyle = FlatStyle.Flat
        ViewMoreButton.FlatAppearance.BorderSize = 0
        AddHandler ViewMoreButton.Click, AddressOf ViewMoreButton_Click
        FooterPanel.Controls.Add(ViewMoreButton)

        PrintButton = New Button()
        PrintButton.Text = "Print"
        PrintButton.Size = New Size(90, 32)
        PrintButton.BackColor = Color.FromArgb(38, 98, 165)
        PrintButton.ForeColor = Color.White
        PrintButton.Font = New Font("Segoe UI", 9.0!, FontStyle.Bold, GraphicsUnit.Point)
        PrintButton.FlatStyle = FlatStyle.Flat
        PrintButton.FlatAppearance.BorderSize = 0
        AddHandler PrintButton.Click, AddressOf PrintButton_Click
        FooterPanel.Controls.Add(PrintButton)

        SavePdfButton = New Button()
        SavePdfButton.Text = "Save PDF"
        SavePdfButton.Size = New Size(105, 32)
        SavePdfButton.BackColor = Color.FromArgb(102, 79, 163)
        SavePdfButton.ForeColor = Color.White
        SavePdfButton.Font = New Font("Segoe UI", 9.0!, FontStyle.Bold, GraphicsUnit.Point)
        SavePdfButton.FlatStyle = FlatStyle.Flat
        SavePdfButton.FlatAppearance.BorderSize = 0
        AddHandler SavePdfButton.Click, AddressOf SavePdfButton_Click
        FooterPanel.Controls.Add(SavePdfButton)

        EmailReportButton = New Button()
        EmailReportButton.Text = "Email Report"
        EmailReportButton.Size = New Size(115, 32)
        EmailReportButton.BackColor = Color.FromArgb(28, 136, 105)
        EmailReportButton.ForeColor = Color.White
        EmailReportButton.Font = New Font("Segoe UI", 9.0!, FontStyle.Bold, GraphicsUnit.Point)
        EmailReportButton.FlatStyle = FlatStyle.Flat
        EmailReportButton.FlatAppearance.BorderSize = 0
        AddHandler EmailReportButton.Click, AddressOf EmailReportButton_Click
        ' Right-clicking the email button opens a menu with the email settings entry.
        Dim emailMenu As New ContextMenuStrip()
        emailMenu.Items.Add("Email settings...", Nothing, AddressOf EmailSettings_Click)
        EmailReportButton.ContextMenuStrip = emailMenu
        FooterPanel.Controls.Add(EmailReportButton)

        CloseButtonPms = New Button()
        CloseButtonPms.Text = "Close"
        CloseButtonPms.Size = New Size(90, 32)
        CloseButtonPms.BackColor = Color.FromArgb(230, 120, 0)
        CloseButtonPms.ForeColor = Color.White
        CloseButtonPms.Font = New Font("Segoe UI", 9.0!, FontStyle.Bold, GraphicsUnit.Point)
        CloseButtonPms.FlatStyle = FlatStyle.Flat
        CloseButtonPms.FlatAppearance.BorderSize = 0
        AddHandler CloseButtonPms.Click, AddressOf CloseButtonPms_Click
        FooterPanel.Controls.Add(CloseButtonPms)

        CloseReminderLabel = New Label()
        CloseReminderLabel.AutoSize = False
        CloseReminderLabel.Text = "Show this report when PMS closes:"
        CloseReminderLabel.Font = New Font("Segoe UI", 8.75!, FontStyle.Bold, GraphicsUnit.Point)
        CloseReminderLabel.ForeColor = Color.FromArgb(50, 58, 68)
        FooterPanel.Controls.Add(CloseReminderLabel)

        ' Item positions 0 to 3 are mapped to close modes in both LoadCloseReminderSetting and
        ' CloseReminderCombo_SelectedIndexChanged. Reordering the items requires changing both
        ' methods.
        CloseReminderCombo = New ComboBox()
        CloseReminderCombo.DropDownStyle = ComboBoxStyle.DropDownList
        CloseReminderCombo.Font = New Font("Segoe UI", 8.75!, FontStyle.Regular, GraphicsUnit.Point)
        CloseReminderCombo.Items.Add("Always")
        CloseReminderCombo.Items.Add("Once today")
        CloseReminderCombo.Items.Add("Only after 6 PM")
        CloseReminderCombo.Items.Add("Never")
        AddHandler CloseReminderCombo.SelectedIndexChanged, AddressOf CloseReminderCombo_SelectedIndexChanged
        FooterPanel.Controls.Add(CloseReminderCombo)

        ' The report loads on Load rather than here, so the data query runs when the form is
        ' shown, not when it is constructed.
        AddHandler Resize, AddressOf FrmTodaysBusinessResult_Resize
        AddHandler Load, AddressOf FrmTodaysBusinessResult_Load
        ArrangeReportPanel()
        PositionHeaderControls()
        ' Reads the saved close mode last, after the combo exists, with the guard flag preventing
        ' it from being saved straight back.
        LoadCloseReminderSetting()
    End Sub

    Private Sub FrmTodaysBusinessResult_Load(sender As Object, e As EventArgs)
        LoadReport()
    End Sub

    ''' <summary>
    ''' Every resize recomputes all fixed-pixel positions, because only the table rows resize on
    ''' their own.
    ''' </summary>
    Private Sub FrmTodaysBusinessResult_Resize(sender As Object, e As EventArgs)
        ArrangeReportPanel()
        PositionHeaderControls()
    End Sub

    ''' <summary>
    ''' Stretches the three header labels to the panel width so their centred text stays centred.
    ''' The date, button, progress and closing-time controls sit at fixed coordinates. Null checks
    ''' let this run before every control exists.
    ''' </summary>
    Private Sub PositionHeaderControls()
        If HeaderPanel Is Nothing Then Exit Sub
        If CompanyLabel IsNot Nothing Then CompanyLabel.Width = HeaderPanel.ClientSize.Width
        If TitleLabel IsNot Nothing Then TitleLabel.Width = HeaderPanel.ClientSize.Width
        If SubtitleLabel IsNot Nothing Then SubtitleLabel.Width = HeaderPanel.ClientSize.Width
        If DateLabel IsNot Nothing Then DateLabel.Location = New Point(18, 82)
        If BusinessDatePicker IsNot Nothing Then BusinessDatePicker.Location = New Point(128, 81)
        If LoadDateButton IsNot Nothing Then LoadDateButton.Location = New Point(254, 78)
        If LoadingProgress IsNot Nothing Then LoadingProgress.Location = New Point(336, 87)
        If ClosingTimeLabel IsNot Nothing Then ClosingTimeLabel.Location = New Point(18, 104)
        PositionFooterControls()
    End Sub

    Private Sub PositionFooterControls()
        ' Does nothing unless every footer control has been created.
        If FooterPanel Is Nothing OrElse ViewMoreBand Is Nothing OrElse ViewMoreHintLabel Is Nothing OrElse RefreshButton Is Nothing OrElse ViewMoreButton Is Nothing OrElse PrintButton Is Nothing OrElse SavePdfButton Is Nothing OrElse EmailReportButton Is Nothing OrElse CloseButtonPms Is Nothing Then Exit Sub
        Dim gap As Integer = 10
        ' The band width is the footer width minus 80, clamped to 700 through 980, then centred.
        ' At a 1000 px footer: min(980, 920) = 920, and left = (1000 − 920) \ 2 = 40. At 600 px
        ' the band stays 700 wide, sits at left 12, and overflows to the right.
        Dim bandWidth As Integer = Math.Max(700, Math.Min(980, FooterPanel.ClientSize.Width - 80))
        Dim bandLeft As Integer = Math.Max(12, (FooterPanel.ClientSize.Width - bandWidth) \ 2)
        Dim bandTop As Integer = 4
        ViewMoreBand.SetBounds(bandLeft, bandTop, bandWidth, 46)
        ' Leaves room at the band's right edge for the 190 px ViewMoreButton plus spacing. The
        ' label is never narrower than 100 px.
        ViewMoreHintLabel.SetBounds(18, 0, Math.Max(100, ViewMoreBand.ClientSize.Width - ViewMoreButton.Width - 46), ViewMoreBand.ClientSize.Height)

        ' The five buttons are 110 + 90 + 105 + 115 + 90 = 510 px, plus four 10 px gaps, giving
        ' 550 px. A 1000 px footer centres them at left 225.
        Dim buttonRowWidth As Integer = RefreshButton.Width + PrintButton.Width + SavePdfButton.Width + EmailReportButton.Width + CloseButtonPms.Width + gap * 4
        Dim buttonLeft As Integer = Math.Max(12, (FooterPanel.ClientSize.Width - buttonRowWidth) \ 2)
        Dim buttonTop As Integer = ViewMoreBand.Bottom + 8
        RefreshButton.Location = New Point(buttonLeft, buttonTop)
        ' ViewMoreButton belongs to the footer panel, not the band. It is placed over the band's
        ' right end, 8 px in from the right and 5 px down from the top.
        ViewMoreButton.Location = New Point(ViewMoreBand.Right - ViewMoreButton.Width - 8, ViewMoreBand.Top + 5)
        PrintButton.Location = New Point(RefreshButton.Right + gap, buttonTop)
        SavePdfButton.Location = New Point(PrintButton.Right + gap, buttonTop)
        EmailReportButton.Location = New Point(SavePdfButton.Right + gap, buttonTop)
        CloseButtonPms.Location = New Point(EmailReportButton.Right + gap, buttonTop)

        ' With the band at top 4 and 46 px high, the buttons start at 58. The reminder row starts
        ' at 58 + 32 + 8 = 98, so the combo ends at 122, just inside the 124 px footer row.
        If CloseReminderLabel IsNot Nothing AndAlso CloseReminderCombo IsNot Nothing Then
            CloseReminderLabel.Size = New Size(230, 24)
            CloseReminderCombo.Size = New Size(160, 24)
            Dim reminderWidths As Integer = CloseReminderLabel.Width + gap + CloseReminderCombo.Width
            Dim reminderLeft As Integer = Math.Max(12, (FooterPanel.ClientSize.Width - reminderWidths) \ 2)
            Dim reminderTop As Integer = buttonTop + RefreshButton.Height + 8
            ' The label sits 2 px lower so its text lines up with the combo's text.
            CloseReminderLabel.Location = New Point(reminderLeft, reminderTop + 2)
            CloseReminderCombo.Location = New Point(CloseReminderLabel.Right + gap, reminderTop)
        End If
    End Sub

    ''' <summary>
    ''' The report width is the shell width minus 96, clamped to 940 through 1120, and centred. The
    ''' height is at least 460 px. A 1024 px shell gives 940 wide at left 42. Below about 956 px the
    ''' panel keeps 940 px, pins to left 8, and overflows.
    ''' </summary>
    Private Sub ArrangeReportPanel()
        If ShellPanel Is Nothing OrElse ReportPanel Is Nothing Then Exit Sub
        Dim reportWidth As Integer = Math.Min(1120, Math.Max(940, ShellPanel.ClientSize.Width - 96))
        Dim reportHeight As Integer = Math.Max(460, ShellPanel.ClientSize.Height - 32)
        Dim reportLeft As Integer = Math.Max(8, (ShellPanel.ClientSize.Width - reportWidth) \ 2)
        ReportPanel.SetBounds(reportLeft, 12, reportWidth, reportHeight)
        PositionHeaderControls()
    End Sub

    Private Sub RefreshButton_Click(sender As Object, e As EventArgs)
        LoadSelectedBusinessDate()
    End Sub

    ''' <summary>
    ''' Only records the chosen date. Nothing reloads until View or Refresh is clicked. The guard
    ''' skips the change that LoadReport makes when it syncs the picker.
    ''' </summary>
    Private Sub BusinessDatePicker_ValueChanged(sender As Object, e As EventArgs)
        If LoadingBusinessDatePicker Then Exit Sub
        BusinessDate = BusinessDatePicker.Value.Date
    End Sub

    Private Sub LoadDateButton_Click(sender As Object, e As EventArgs)
        LoadSelectedBusinessDate()
    End Sub

    ''' <summary>
    ''' Flips between summary and full view using the cached rows, without querying again.
    ''' </summary>
    Private Sub ViewMoreButton_Click(sender As Object, e As EventArgs)
        ShowFullReport = Not ShowFullReport
        ApplyReportRowsToGrid()
    End Sub

    ''' <summary>
    ''' Reads the picker directly before loading, so the date shown is the one loaded even if
    ''' ValueChanged was skipped.
    ''' </summary>
    Private Sub LoadSelectedBusinessDate()
        If BusinessDatePicker IsNot Nothing Then BusinessDate = BusinessDatePicker.Value.Date
        LoadReport()
    End Sub

    Private Sub CloseButtonPms_Click(sender As Object, e As EventArgs)
        Close()
    End Sub

    ''' <summary>
    ''' Maps the stored mode to a combo position. Always, and any other unlisted value, select
    ''' position 0. The flag stops the resulting SelectedIndexChanged from saving.
    ''' </summary>
    Private Sub LoadCloseReminderSetting()
        If CloseReminderCombo Is Nothing Then Exit Sub
        LoadingCloseReminderSetting = True
        Select Case MdlTodaysBusinessResultSettings.GetTodaysBusinessCloseMode()
            Case TodaysBusinessCloseReportMode.OnceToday
                CloseReminderCombo.SelectedIndex = 1
            Case TodaysBusinessCloseReportMode.AfterSixPm
                CloseReminderCombo.SelectedIndex = 2
            Case TodaysBusinessCloseReportMode.Never
                CloseReminderCombo.SelectedIndex = 3
            Case Else
                CloseReminderCombo.SelectedIndex = 0
        End Select
        LoadingCloseReminderSetting = False
    End Sub

    ''' <summary>
    ''' Saves the mode for the chosen position. Position 0 falls to Case Else and saves Always.
    ''' </summary>
    Private Sub CloseReminderCombo_SelectedIndexChanged(sender As Object, e As EventArgs)
        If LoadingCloseReminderSetting Then Exit Sub
        If CloseReminderCombo Is Nothing OrElse CloseReminderCombo.SelectedIndex < 0 Then Exit Sub

        Select Case CloseReminderCombo.SelectedIndex
            Case 1
                MdlTodaysBusinessResultSettings.SaveTodaysBusinessCloseMode(TodaysBusinessCloseReportMode.OnceToday)
            Case 2
                MdlTodaysBusinessResultSettings.SaveTodaysBusinessCloseMode(TodaysBusinessCloseReportMode.AfterSixPm)
            Case 3
                MdlTodaysBusinessResultSettings.SaveTodaysBusinessCloseMode(TodaysBusinessCloseReportMode.Never)
            Case Else
                MdlTodaysBusinessResultSettings.SaveTodaysBusinessCloseMode(TodaysBusinessCloseReportMode.Always)
        End Select
    End Sub

    ''' <summary>
    ''' Opens a maximized print preview. Rendering the preview raises PrintPage once per page. Any
    ''' error jumps to the label and shows its description instead of propagating.
    ''' </summary>
    Private Sub PrintButton_Click(sender As Object, e As EventArgs)
        On Error GoTo PrintError

        PrintRowIndex = 0

        Using printDoc As New Printing.PrintDocument()
            ConfigurePrintDocument(printDoc)
            PrintPageNumber = 1
            ' Must run after ConfigurePrintDocument so that the landscape bounds and margins are
            ' used in the count.
            PrintTotalPages = CalculatePrintPageCount(printDoc)
            AddHandler printDoc.PrintPage, AddressOf PrintDocument_PrintPage
            Using previewDialog As New PrintPreviewDialog()
                previewDialog.Document = printDoc
                previewDialog.ShowIcon = False
                previewDialog.ShowInTaskbar = False
                previewDialog.WindowState = FormWindowState.Maximized
                previewDialog.ShowDialog(Me)
            End Using
        End Using
        Exit Sub

PrintError:
        MessageBox.Show("Unable to print report." & Environment.NewLine & Err.Description, "Todays Bussiness Result and Action Required", MessageBoxButtons.OK, MessageBoxIcon.Warning)
    End Sub

    ''' <summary>
    ''' Suggests a file name carrying the business date as yyyyMMdd. Cancelling leaves without
    ''' exporting, and the Using block still disposes the dialog.
    ''' </summary>
    Private Sub SavePdfButton_Click(sender As Object, e As EventArgs)
        On Error GoTo SavePdfError

        Using dialog As New SaveFileDialog
            dialog.Title = "Save Today's Business Result PDF"
            dialog.Filter = "PDF File (*.pdf)|*.pdf"
            dialog.FileName = "Todays_Business_Result_" & BusinessDate.ToString("yyyyMMdd") & ".pdf"
            If dialog.ShowDialog(Me) <> Windows.Forms.DialogResult.OK Then Exit Sub

            ExportReportPdf(dialog.FileName)
            MessageBox.Show("PDF saved successfully.", "Todays Bussiness Result and Action Required", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Using
        Exit Sub

SavePdfError:
        MessageBox.Show("Unable to save PDF." & Environment.NewLine & Err.Description, "Todays Bussiness Result and Action Required", MessageBoxButtons.OK, MessageBoxIcon.Warning)
    End Sub

    Private Sub EmailSettings_Click(sender As Object, e As EventArgs)
        ReportEmailCoordinator.OpenSettings(Me)
    End Sub

    Private Sub EmailReportButton_Click(sender As Object, e As EventArgs)
        ' The "N" GUID format, 32 hex digits without hyphens, gives each email attempt its own
        ' temp file name, so repeated sends for the same date do not collide.
        Dim tempPdfPath = IO.Path.Combine(IO.Path.GetTempPath(), "Todays_Business_Result_" & BusinessDate.ToString("yyyyMMdd") & "_" & Guid.NewGuid().ToString("N") & ".pdf")

        Try
            EmailReportButton.Enabled = False
            EmailReportButton.Text = "Preparing..."
            Me.UseWaitCursor = True
            ExportReportPdf(tempPdfPath)
            ' The wait cursor and button text are restored before SendReport, which takes the form
            ' as its owner argument.
            Me.UseWaitCursor = False
            EmailReportButton.Text = "Email Report"

            Dim request As New ReportEmailRequest()
            request.ReportTitle = "Todays Bussiness Result and Action Required"
            request.Subject = "Today's Business Result - " & BusinessDate.ToString("dd MMM yyyy")
            request.HtmlBody = "<p>Hello,</p><p>Please find the PMS analytics report attached for <strong>" & BusinessDate.ToString("dd MMM yyyy") & "</strong>.</p>"
            request.PdfPath = tempPdfPath
            ' The temp PDF is deleted in Finally once this call returns, so SendReport must have
            ' finished with the file by then.
            ReportEmailCoordinator.SendReport(Me, request)
        Catch ex As Exception
            MessageBox.Show("Unable to email the report." & Environment.NewLine & ex.Message, "Todays Bussiness Result and Action Required", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            Try
                ' Delete failures are ignored so the button state below is always restored.
                If IO.File.Exists(tempPdfPath) Then IO.File.Delete(tempPdfPath)
            Catch
            End Try
            EmailReportButton.Text = "Email Report"
            EmailReportButton.Enabled = True
            Me.UseWaitCursor = False
        End Try
    End Sub

    ''' <summary>
    ''' Locks the load-related buttons and shows the marquee while rows are built, then renders
    ''' them. The error path restores the same UI state and reports the error text.
    ''' </summary>
    Private Sub LoadReport()
        On Error GoTo LoadError
        Me.UseWaitCursor = True
        SetReportLoading(True)
        If LoadDateButton IsNot Nothing Then LoadDateButton.Enabled = False
        If RefreshButton IsNot Nothing Then RefreshButton.Enabled = False
        If ViewMoreButton IsNot Nothing Then ViewMoreButton.Enabled = False
        ' The date label text is set here, not during layout, so it is blank until the first load.
        DateLabel.Text = "Business Date :"
        ' Syncs the picker only when it differs, with the guard up so ValueChanged does not fire
        ' back.
        If BusinessDatePicker IsNot Nothing AndAlso BusinessDatePicker.Value.Date <> BusinessDate.Date Then
            LoadingBusinessDatePicker = True
            BusinessDatePicker.Value = BusinessDate.Date
            LoadingBusinessDatePicker = False
        End If
        ' Shows the current clock time at load, not a value read from the data.
        ClosingTimeLabel.Text = "Closing Time : " & Date.Now.ToString("hh:mm:ss tt")
        ' Each load starts in summary view, whatever view was shown before.
        ShowFullReport = False
        ' The cached rows are replaced only when the build returns. A failure leaves the previous
        ' list in place.
        CurrentReportRows = MdlTodaysBusinessResult.BuildTodaysBusinessResultRows(pms.ADOStrcnn, BusinessDate)

        ApplyReportRowsToGrid()
        If RefreshButton IsNot Nothing Then RefreshButton.Enabled = True
        If LoadDateButton IsNot Nothing Then LoadDateButton.Enabled = True
        If ViewMoreButton IsNot Nothing Then ViewMoreButton.Enabled = True
        SetReportLoading(False)
        Me.UseWaitCursor = False
        Exit Sub

LoadError:
        ' Resume Next lets every cleanup step run even if one of them throws.
        On Error Resume Next
        ' Balances the SuspendLayout in ApplyReportRowsToGrid when the failure happened inside it.
        If Grid IsNot Nothing Then Grid.ResumeLayout()
        If RefreshButton IsNot Nothing Then RefreshButton.Enabled = True
        If LoadDateButton IsNot Nothing Then LoadDateButton.Enabled = True
        If ViewMoreButton IsNot Nothing Then ViewMoreButton.Enabled = True
        SetReportLoading(False)
        Me.UseWaitCursor = False
        MessageBox.Show("Unable to load Today's Bussiness Result report." & Environment.NewLine & Err.Description, "Todays Bussiness Result and Action Required", MessageBoxButtons.OK, MessageBoxIcon.Warning)
    End Sub

    ''' <summary>
    ''' Clears and refills the grid from CurrentReportRows under the current view mode, then updates
    ''' the toggle captions and whether the toggle is enabled.
    ''' </summary>
    Private Sub ApplyReportRowsToGrid()
        If Grid Is Nothing Then Exit Sub
        Grid.SuspendLayout()
        Grid.Rows.Clear()

        For Each rowData In CurrentReportRows
            ' Summary mode skips every row, headers included, whose SectionIndex is above 5.
            If ShowFullReport = False AndAlso rowData.SectionIndex > 5 Then Continue For

            Dim currencyText As String = ""
            Dim resultText As String = rowData.ResultText
            ' For non-header rows in section 8, text of the form "A||B" becomes currency "A" and
            ' result "B". A third part, if present, is dropped.
            If Not rowData.IsSectionHeader AndAlso rowData.SectionIndex = 8 AndAlso resultText.Contains("||") Then
                Dim mainParts = resultText.Split(New String() {"||"}, StringSplitOptions.None)
                currencyText = mainParts(0)
                If mainParts.Length > 1 Then resultText = mainParts(1)
            ElseIf Not rowData.IsSectionHeader AndAlso resultText.StartsWith("Rs. ") Then
                currencyText = "Rs."
                resultText = resultText.Substring(4).Trim()
            End If
            Dim gridRow As Integer
            ' Header rows show SectionName in the first column. ApplyRowStyle then blanks their
            ' other cells.
            gridRow = Grid.Rows.Add(If(rowData.IsSectionHeader, rowData.SectionName, rowData.Particular), currencyText, resultText, rowData.ActionRequired)
            ApplyRowStyle(Grid.Rows(gridRow), rowData)
        Next

        Grid.ClearSelection()
        ' Scrolls back to the top after every rebuild, guarded because an empty grid has no row 0.
        If Grid.Rows.Count > 0 Then Grid.FirstDisplayedScrollingRowIndex = 0
        Grid.ResumeLayout()

        If ViewMoreButton IsNot Nothing Then
            ' The toggle is disabled when no row belongs to a section above 5, whichever view is
            ' active.
            Dim hasAdditionalSections As Boolean = CurrentReportRows.Exists(Function(row) row.SectionIndex > 5)
            ViewMoreButton.Text = If(ShowFullReport, "SHOW LESS", "OPEN FULL REPORT >>")
            ViewMoreButton.Enabled = hasAdditionalSections
            If ViewMoreBand IsNot Nothing Then ViewMoreBand.Enabled = hasAdditionalSections
            If ViewMoreHintLabel IsNot Nothing Then
                ViewMoreHintLabel.Text = If(ShowFullReport, "Full report is visible. Click here to collapse and focus on sections 1-5.", "You are seeing the summary. To see the full report, click here.")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Shows or hides the marquee. DoEvents processes pending window messages so the bar paints
    ''' before the synchronous load that follows.
    ''' </summary>
    Private Sub SetReportLoading(ByVal isLoading As Boolean)
        If LoadingProgress Is Nothing Then Exit Sub
        LoadingProgress.Visible = isLoading
        LoadingProgress.MarqueeAnimationSpeed = If(isLoading, 30, 0)
        LoadingProgress.Refresh()
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Draws one page per call, resuming at PrintRowIndex. Every page repeats the title block and
    ''' the column header row. Later pages add a continuation note. A row that would cross into the
    ''' 30 px footer reserve ends the page.
    ''' </summary>
    Private Sub PrintDocument_PrintPage(ByVal sender As Object, ByVal e As Printing.PrintPageEventArgs)
        Dim bounds As Rectangle = e.MarginBounds
        Dim y As Integer = bounds.Top
        Dim rowIndex As Integer = PrintRowIndex
        Dim isContinuedPage As Boolean = rowIndex > 0
        Dim footerReserveTop As Integer = bounds.Bottom - PrintFooterHeight()
        Dim titleFont As New Font("Segoe UI", 10.5!, FontStyle.Bold, GraphicsUnit.Point)
        Dim subtitleFont As New Font("Segoe UI", 13.0!, FontStyle.Bold, GraphicsUnit.Point)
        Dim reportSubtitleFont As New Font("Segoe UI", 9.0!, FontStyle.Regular, GraphicsUnit.Point)
        Dim headerFont As New Font("Segoe UI", 8.5!, FontStyle.Bold, GraphicsUnit.Point)
        Dim bodyFont As New Font("Segoe UI", 8.4!, FontStyle.Regular, GraphicsUnit.Point)
        Dim footerFont As New Font("Segoe UI", 7.5!, FontStyle.Regular, GraphicsUnit.Point)
        Dim rowBorderPen As New Pen(Color.FromArgb(180, 188, 198))

        ' The company line is drawn only when a name was found. This matches the 130 versus 112 px
        ' split in PrintHeaderHeight.
        If CompanyNameText.Trim().Length > 0 Then
            DrawCenteredText(e.Graphics, CompanyNameText, titleFont, Brushes.Black, bounds.Left, y, bounds.Width, 18)
            y += 18
        End If
        DrawCenteredText(e.Graphics, "Todays Bussiness Result and Action Required", subtitleFont, Brushes.Black, bounds.Left, y, bounds.Width, 22)
        y += 22
        DrawCenteredText(e.Graphics, "Business Performance Report Today", reportSubtitleFont, Brushes.Black, bounds.Left, y, bounds.Width, 18)
        ' The 26 px step adds spacing below the 18 px subtitle box.
        y += 26

        e.Graphics.DrawString("Business Date : " & BusinessDate.ToString("dd/MM/yyyy"), headerFont, Brushes.Black, bounds.Left, y)
        y += 18
        ' Prints the clock time at the moment the page is rendered, which can differ from the
        ' on-screen label.
        e.Graphics.DrawString("Closing Time : " & Date.Now.ToString("hh:mm:ss tt"), headerFont, Brushes.Black, bounds.Left, y)
        y += 22

        If isContinuedPage Then
            Using continuationBrush As New SolidBrush(Color.FromArgb(90, 90, 90))
                e.Graphics.DrawString("Continued from previous page", footerFont, continuationBrush, bounds.Left, y)
            End Using
            y += PrintContinuationHeight()
        End If

        ' The column shares are 37, 14, 18 and 31 percent, summing to 100. A 1044 px margin width
        ' gives 386, 146, 188 and 324, which adds back to 1044.
        Dim colWidths() As Integer = {
            CInt(bounds.Width * 0.37),
            CInt(bounds.Width * 0.14),
            CInt(bounds.Width * 0.18),
            CInt(bounds.Width * 0.31)
        }

        DrawPrintRow(e.Graphics, y, bounds.Left, colWidths, 24, New String() {"Particular", "", "Today Result", "Action Required Tomorrow"}, headerFont, Brushes.Black, Color.FromArgb(228, 234, 241), True)
        y += 24

        ' Reads the grid rather than CurrentReportRows, so a summary view prints only sections 1
        ' to 5.
        While PrintRowIndex < Grid.Rows.Count
            Dim gridRow As DataGridViewRow = Grid.Rows(PrintRowIndex)
            If gridRow.IsNewRow Then
                PrintRowIndex += 1
                Continue While
            End If

            Dim rowFont As Font = If(IsSectionGridRow(gridRow), headerFont, bodyFont)
            Dim rowHeight As Integer = PrintRowHeight(e.Graphics, gridRow, colWidths, rowFont)
            ' PrintRowIndex is not advanced here, so the row that did not fit becomes the first
            ' row of the next page.
            If y + rowHeight > footerReserveTop Then
                DrawPrintFooter(e.Graphics, bounds, footerFont)
                e.HasMorePages = True
                PrintPageNumber += 1
                Exit Sub
            End If

            Dim values() As String = New String() {CellText(gridRow, 0), CellText(gridRow, 1), CellText(gridRow, 2), CellText(gridRow, 3)}
            ' Uses the row's on-screen background. An unset colour prints as white.
            Dim rowColor As Color = gridRow.DefaultCellStyle.BackColor
            If rowColor = Color.Empty Then rowColor = Color.White
            Dim rowBrush As Brush = If(IsSectionGridRow(gridRow), Brushes.Black, Brushes.Black)
            DrawPrintRow(e.Graphics, y, bounds.Left, colWidths, rowHeight, values, rowFont, rowBrush, rowColor, False)
            y += rowHeight
            PrintRowIndex += 1
        End While

        ' After the last row, the index and page number are reset so the same handler can serve
        ' the next preview or export from the top.
        DrawPrintFooter(e.Graphics, bounds, footerFont)
        e.HasMorePages = False
        PrintRowIndex = 0
        PrintPageNumber = 1

        titleFont.Dispose()
        subtitleFont.Dispose()
        reportSubtitleFont.Dispose()
        headerFont.Dispose()
        bodyFont.Dispose()
        footerFont.Dispose()
        rowBorderPen.Dispose()
    End Sub

    ''' <summary>
    ''' Centres text both ways inside the given box.
    ''' </summary>
    Private Sub DrawCenteredText(ByVal graphics As Graphics, ByVal text As String, ByVal font As Font, ByVal brush As Brush, ByVal x As Integer, ByVal y As Integer, ByVal width As Integer, ByVal height As Integer)
        Using stringFormat As New StringFormat()
            stringFormat.Alignment = StringAlignment.Center
            stringFormat.LineAlignment = StringAlignment.Center
            graphics.DrawString(text, font, brush, New RectangleF(x, y, width, height), stringFormat)
        End Using
    End Sub

    ''' <summary>
    ''' Draws one table row cell by cell, advancing x by each column width. Each cell gets a filled
    ''' background and a light-gray border. Text is inset 5 px from each side and trimmed at a word
    ''' boundary if it overflows.
    ''' </summary>
    Private Sub DrawPrintRow( _
        ByVal graphics As Graphics, _
        ByVal y As Integer, _
        ByVal left As Integer, _
        ByVal colWidths() As Integer, _
        ByVal rowHeight As Integer, _
        ByVal values() As String, _
        ByVal font As Font, _
        ByVal brush As Brush, _
        ByVal backColor As Color, _
        ByVal centerText As Boolean)

        Dim x As Integer = left
        Using backBrush As New SolidBrush(backColor)
            For col As Integer = 0 To colWidths.Length - 1
                Dim cellRect As New Rectangle(x, y, colWidths(col), rowHeight)
                graphics.FillRectangle(backBrush, cellRect)
                graphics.DrawRectangle(Pens.LightGray, cellRect)

                Using sf As New StringFormat()
                    ' Wrapping columns are top-aligned with 3 px of padding. The currency column
                    ' is vertically centred.
                    sf.LineAlignment = If(IsWrappedPrintColumn(col), StringAlignment.Near, StringAlignment.Center)
                    sf.Trimming = StringTrimming.Word
                    ' The currency and result columns are always centred horizontally. The header
                    ' row passes centerText to centre every column.
                    sf.Alignment = If(centerText OrElse col = 1 OrElse col = 2, StringAlignment.Center, StringAlignment.Near)

                    Dim textTop As Single = If(IsWrappedPrintColumn(col), cellRect.Y + 3, cellRect.Y)
                    Dim textHeight As Single = If(IsWrappedPrintColumn(col), cellRect.Height - 6, cellRect.Height)

                    graphics.DrawString( _
                        values(col), _
                        font, _
                        brush, _
                        New RectangleF(cellRect.X + 5, textTop, cellRect.Width - 10, textHeight), _
                        sf)
                End Using

                x += colWidths(col)
            Next
        End Using
    End Sub

    ''' <summary>
    ''' Draws inside the 30 px band reserved at the bottom of the margins. The text starts 6 px into
    ''' the band, and the rule sits 5 px above the text. The note is placed left, the page count
    ''' centred, and the generation time right-aligned on the same line.
    ''' </summary>
    Private Sub DrawPrintFooter(ByVal graphics As Graphics, ByVal bounds As Rectangle, ByVal font As Font)
        Dim y As Integer = bounds.Bottom - PrintFooterHeight() + 6
        ' The total comes from the precount. Max(1, …) keeps a zero or unset value from printing
        ' as "of 0".
        Dim pageText As String = "Page " & Math.Max(1, PrintPageNumber).ToString() & " of " & Math.Max(1, PrintTotalPages).ToString()
        Dim note As String = "Note: Review action-required items before next business day closing."
        Dim generatedText As String = "Generated: " & Date.Now.ToString("dd/MM/yyyy hh:mm tt")

        graphics.DrawLine(Pens.LightGray, bounds.Left, y - 5, bounds.Right, y - 5)

        Using textBrush As New SolidBrush(Color.FromArgb(90, 90, 90))
            graphics.DrawString(note, font, textBrush, bounds.Left, y)
            DrawCenteredText(graphics, pageText, font, textBrush, bounds.Left, y, bounds.Width, 14)
            Using stringFormat As New StringFormat()
                stringFormat.Alignment = StringAlignment.Far
                graphics.DrawString(generatedText, font, textBrush, New RectangleF(bounds.Left, y, bounds.Width, 14), stringFormat)
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' Sends the report to the "Microsoft Print to PDF" printer with output redirected to fileName,
    ''' matching the printer name without regard to case. Callers catch the exception raised when
    ''' that printer is absent.
    ''' </summary>
    Private Sub ExportReportPdf(ByVal fileName As String)
        Dim pdfPrinter As String = ""
        For Each printerName As String In Printing.PrinterSettings.InstalledPrinters
            If String.Equals(printerName, "Microsoft Print to PDF", StringComparison.OrdinalIgnoreCase) Then
                pdfPrinter = printerName
                Exit For
            End If
        Next

        If pdfPrinter.Trim().Length = 0 Then Throw New ApplicationException("Microsoft Print to PDF printer is not installed.")

        PrintRowIndex = 0
        Using printDoc As New Printing.PrintDocument()
            ConfigurePrintDocument(printDoc)
            printDoc.PrinterSettings.PrinterName = pdfPrinter
            printDoc.PrinterSettings.PrintToFile = True
            printDoc.PrinterSettings.PrintFileName = fileName
            ' StandardPrintController prints without the progress dialog, so the export runs
            ' silently and Print returns only after every page is rendered.
            printDoc.PrintController = New Printing.StandardPrintController()
            PrintPageNumber = 1
            PrintTotalPages = CalculatePrintPageCount(printDoc)
            AddHandler printDoc.PrintPage, AddressOf PrintDocument_PrintPage
            printDoc.Print()
        End Using
    End Sub

    Private Sub ConfigurePrintDocument(ByVal printDoc As Printing.PrintDocument)
        printDoc.DocumentName = "Todays Bussiness Result and Action Required"
        printDoc.DefaultPageSettings.Landscape = True
        ' The Margins constructor order is left, right, top, bottom, in hundredths of an inch: 28,
        ' 28, 24 and 28.
        printDoc.DefaultPageSettings.Margins = New Printing.Margins(28, 28, 24, 28)
    End Sub

    ''' <summary>
    ''' Counts pages by replaying PrintPage's layout without drawing. It uses the same fonts, column
    ''' shares, header and footer heights and row-height rule, measured on the form's own Graphics.
    ''' The first page reserves the full header. Each later page adds the continuation line.
    ''' </summary>
    Private Function CalculatePrintPageCount(ByVal printDoc As Printing.PrintDocument) As Integer
        ' DefaultPageSettings.Bounds already reflects the Landscape setting applied in
        ' ConfigurePrintDocument.
        Dim bounds As Rectangle = printDoc.DefaultPageSettings.Bounds
        Dim margins As Printing.Margins = printDoc.DefaultPageSettings.Margins
        Dim pageHeight As Integer = bounds.Height - margins.Top - margins.Bottom
        Dim firstPageHeaderHeight As Integer = PrintHeaderHeight(False)
        Dim footerHeight As Integer = PrintFooterHeight()
        Dim colWidths() As Integer = {
            CInt((bounds.Width - margins.Left - margins.Right) * 0.37),
            CInt((bounds.Width - margins.Left - margins.Right) * 0.14),
            CInt((bounds.Width - margins.Left - margins.Right) * 0.18),
            CInt((bounds.Width - margins.Left - margins.Right) * 0.31)
        }

        Dim rowIndex As Integer = 0
        Dim pages As Integer = 0
        Using graphics As Graphics = Me.CreateGraphics()
            Using headerFont As New Font("Segoe UI", 8.5!, FontStyle.Bold, GraphicsUnit.Point)
                Using bodyFont As New Font("Segoe UI", 8.4!, FontStyle.Regular, GraphicsUnit.Point)
                    ' A post-tested loop, so an empty grid still counts one page.
                    Do
                        pages += 1
                        Dim y As Integer = firstPageHeaderHeight
                        If rowIndex > 0 Then y += PrintContinuationHeight()

                        While rowIndex < Grid.Rows.Count
                            Dim gridRow As DataGridViewRow = Grid.Rows(rowIndex)
                            Dim rowFont As Font = If(IsSectionGridRow(gridRow), headerFont, bodyFont)
                            Dim rowHeight As Integer = If(gridRow.IsNewRow, 0, PrintRowHeight(graphics, gridRow, colWidths, rowFont))
                            ' Zero-height new rows never force a page break. A row that does not
                            ' fit stays at rowIndex and opens the next counted page.
                            If rowHeight > 0 AndAlso y + rowHeight > pageHeight - footerHeight Then Exit While
                            y += rowHeight
                            rowIndex += 1
                        End While
                    Loop While rowIndex < Grid.Rows.Count
                End Using
            End Using
        End Using

        Return Math.Max(1, pages)
    End Function

    Private Function PrintHeaderHeight(ByVal continued As Boolean) As Integer
        Return (If(CompanyNameText.Trim().Length > 0, 130, 112)) + If(continued, PrintContinuationHeight(), 0)
    End Function

    ''' <summary>
    ''' Shared by drawing and counting. Changing this or the footer height in one place keeps both
    ''' in step.
    ''' </summary>
    Private Function PrintContinuationHeight() As Integer
        Return 18
    End Function

    Private Function PrintFooterHeight() As Integer
        Return 30
    End Function

    ''' <summary>
    ''' Starts at 25 px for section rows and 23 px for others. Each non-blank cell is measured at
    ''' its column width minus the 10 px inset, adding 8 px of padding, and the tallest wins. A cell
    ''' measuring 32.4 px gives ceil 33 + 8 = 41. The result is capped at 54, and longer text is
    ''' trimmed by DrawPrintRow.
    ''' </summary>
    Private Function PrintRowHeight( _
        ByVal graphics As Graphics, _
        ByVal gridRow As DataGridViewRow, _
        ByVal colWidths() As Integer, _
        ByVal font As Font) As Integer

        If gridRow.IsNewRow Then Return 0

        Dim height As Integer = If(IsSectionGridRow(gridRow), 25, 23)
        Dim measuredHeight As Integer = height

        For col As Integer = 0 To Math.Min(colWidths.Length, gridRow.Cells.Count) - 1
            Dim value As String = CellText(gridRow, col)
            If value.Trim().Length = 0 Then
                Continue For
            End If

            ' A floor of 24 px keeps a very narrow column measurable. The 500 px proposed height
            ' bounds the measurement.
            Dim colWidth As Integer = Math.Max(24, colWidths(col) - 10)
            Dim proposedSize As New SizeF(colWidth, 500.0!)
            Using stringFormat As New StringFormat()
                stringFormat.Trimming = StringTrimming.Word
                Dim size As SizeF = graphics.MeasureString(value, font, proposedSize, stringFormat)
                measuredHeight = Math.Max(measuredHeight, CInt(Math.Ceiling(size.Height)) + 8)
            End Using
        Next

        Return Math.Min(54, measuredHeight)
    End Function

    ''' <summary>
    ''' Every column except the currency column wraps and is top-aligned in print.
    ''' </summary>
    Private Function IsWrappedPrintColumn(ByVal columnIndex As Integer) As Boolean
        Return columnIndex = 0 OrElse columnIndex = 2 OrElse columnIndex = 3
    End Function

    ''' <summary>
    ''' Returns an empty string for a missing cell or an unset value, so callers can Trim and
    ''' measure without null checks.
    ''' </summary>
    Private Function CellText(ByVal gridRow As DataGridViewRow, ByVal cellIndex As Integer) As String
        If gridRow.Cells.Count <= cellIndex OrElse gridRow.Cells(cellIndex).Value Is Nothing Then
            Return ""
        End If

        Return gridRow.Cells(cellIndex).Value.ToString()
    End Function

    ''' <summary>
    ''' Grid rows do not carry the header flag, so a section row is recognised from its text: longer
    ''' than 2 characters, a leading digit, and a dot somewhere. "3. Sales" matches. "Rs." does not,
    ''' because it starts with a letter.
    ''' </summary>
    Private Function IsSectionGridRow(ByVal gridRow As DataGridViewRow) As Boolean
        Dim firstCellText As String = CellText(gridRow, 0)
        Return firstCellText.Length > 2 AndAlso Char.IsDigit(firstCellText(0)) AndAlso firstCellText.Contains(".")
    End Function

    ''' <summary>
    ''' Section headers get their section's colour, bold text and a 30 px height, and their three
    ''' value cells are blanked. Section 10 rows are styled by content: a blank Particular gives a
    ''' 10 px spacer, rows without result or action become bold subheadings, and "Product Name" or
    ''' "Bill No…" rows look like table headers.
    ''' </summary>
    Private Sub ApplyRowStyle(ByVal gridRow As DataGridViewRow, ByVal reportRow As MdlTodaysBusinessResult.TodaysBusinessReportRow)
        If reportRow.IsSectionHeader Then
            gridRow.DefaultCellStyle.BackColor = SectionColor(reportRow.SectionIndex)
            gridRow.DefaultCellStyle.ForeColor = Color.FromArgb(25, 35, 45)
            gridRow.DefaultCellStyle.Font = New Font("Segoe UI", 9.25!, FontStyle.Bold, GraphicsUnit.Point)
            gridRow.Height = 30
            For col As Integer = 1 To gridRow.Cells.Count - 1
                gridRow.Cells(col).Value = ""
            Next
        Else
            gridRow.DefaultCellStyle.BackColor = Color.White
            gridRow.DefaultCellStyle.ForeColor = Color.FromArgb(35, 42, 50)
            If reportRow.SectionIndex = 10 AndAlso reportRow.Particular.Trim().Length = 0 Then
                gridRow.Height = 10
                gridRow.DefaultCellStyle.BackColor = Color.White
            ElseIf reportRow.SectionIndex = 10 AndAlso reportRow.ResultText.Trim().Length = 0 AndAlso reportRow.ActionRequired.Trim().Length = 0 Then
                gridRow.DefaultCellStyle.BackColor = Color.FromArgb(248, 249, 251)
                gridRow.DefaultCellStyle.Font = New Font("Segoe UI", 9.0!, FontStyle.Bold, GraphicsUnit.Point)
            ElseIf reportRow.SectionIndex = 10 AndAlso (reportRow.Particular = "Product Name" OrElse reportRow.Particular.StartsWith("Bill No")) Then
                gridRow.DefaultCellStyle.BackColor = Color.FromArgb(235, 239, 244)
                gridRow.DefaultCellStyle.Font = New Font("Segoe UI", 8.75!, FontStyle.Bold, GraphicsUnit.Point)
            End If

            ' A non-empty action other than "OK", in any case, is shown bold in brown. "OK" is
            ' green. An empty action matches neither branch and keeps the default colour.
            If reportRow.ActionRequired.Trim().Length > 0 AndAlso reportRow.ActionRequired.ToUpperInvariant() <> "OK" Then
                gridRow.Cells(3).Style.ForeColor = Color.FromArgb(150, 60, 20)
                gridRow.Cells(3).Style.Font = New Font("Segoe UI", 9.0!, FontStyle.Bold, GraphicsUnit.Point)
            ElseIf reportRow.ActionRequired.ToUpperInvariant() = "OK" Then
                gridRow.Cells(3).Style.ForeColor = Color.FromArgb(28, 115, 75)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Cycles through six colours by section number: 1 and 7 share the first, 6 and 12 the last.
    ''' Section 0 gives (−1) Mod 6 = −1, because VB's Mod takes the sign of the dividend, so it
    ''' lands on Case Else.
    ''' </summary>
    Private Function SectionColor(ByVal sectionIndex As Integer) As Color
        Select Case (sectionIndex - 1) Mod 6
            Case 0
                Return Color.FromArgb(213, 234, 250)
            Case 1
                Return Color.FromArgb(216, 239, 226)
            Case 2
                Return Color.FromArgb(255, 238, 204)
            Case 3
                Return Color.FromArgb(229, 221, 244)
            Case 4
                Return Color.FromArgb(218, 238, 240)
            Case Else
                Return Color.FromArgb(246, 224, 224)
        End Select
    End Function
End Class
