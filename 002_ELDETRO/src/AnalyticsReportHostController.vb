''' <summary>
''' Manages an analytics preview inside a report host form. It tracks the current report key,
''' launches analytics for that key, and shows a generated HTML report in a panel that covers the
''' host's grid; the panel is built the first time it is needed. ShowPreview records the context,
''' then hides the grid and any visible controls below it. HidePreview reverses this and shows the
''' grid again. Changing the key hides any open preview, and the email button goes to the analytics
''' mailer only while the preview is visible.
''' </summary>
Friend NotInheritable Class AnalyticsReportHostController

    Private ReadOnly _host As IAnalyticsReportHost
    ''' <summary>
    ''' Holds the controls hidden by HideReportControls, so that RestoreReportControls shows exactly
    ''' those again and not controls that were already hidden beforehand.
    ''' </summary>
    Private ReadOnly _hiddenControls As New List(Of Control)()

    ''' <summary>
    ''' Starts as an empty string rather than null, so the comparison in SetReportKey and the blank
    ''' check in OpenCurrentAnalytics work before any key has been set.
    ''' </summary>
    Private _currentReportKey As String = String.Empty
    ''' <summary>
    ''' Holds the context of the preview last shown; ExportPdf and email read it, and a clearing
    ''' HidePreview sets it back to Nothing.
    ''' </summary>
    Private _currentContext As AnalyticsReportContext
    ''' <summary>
    ''' The panel, browser and title label are created together by EnsurePreviewPanel on the first
    ''' valid ShowPreview and reused afterwards; until then they are Nothing.
    ''' </summary>
    Private _panel As Panel
    Private _browser As WebBrowser
    Private _titleLabel As Label

    Public Sub New(host As IAnalyticsReportHost)
        If host Is Nothing Then Throw New ArgumentNullException(NameOf(host))
        _host = host
    End Sub

    Public ReadOnly Property CurrentReportKey As String
        Get
            Return _currentReportKey
        End Get
    End Property

    Public ReadOnly Property IsPreviewVisible As Boolean
        Get
            Return _panel IsNot Nothing AndAlso _panel.Visible
        End Get
    End Property

    Public Sub SetReportKey(reportKey As String)
        ' Null becomes empty and surrounding spaces are trimmed, and the comparison ignores case,
        ' so switching from "abc" to " ABC " does not close the preview.
        Dim normalizedKey = If(reportKey, String.Empty).Trim()
        If Not String.Equals(_currentReportKey, normalizedKey, StringComparison.OrdinalIgnoreCase) Then
            HidePreview(True)
        End If
        _currentReportKey = normalizedKey
    End Sub

    Public Sub Reset()
        ' Hides the preview, drops its context and clears the key. The panel, once built, is kept
        ' for reuse.
        HidePreview(True)
        _currentReportKey = String.Empty
    End Sub

    Public Sub OpenCurrentAnalytics()
        If String.IsNullOrWhiteSpace(_currentReportKey) Then
            ShowUnavailableMessage()
            Return
        End If

        Dim definition = AnalyticsReportRegistry.TryGet(_currentReportKey)
        ' An unregistered key, or a definition that expects a different host form type, gets the
        ' same unavailable message as an empty key.
        If definition Is Nothing OrElse Not definition.SupportsHost(_host.AnalyticsOwnerForm) Then
            ShowUnavailableMessage()
            Return
        End If

        ReportAnalyticsLauncher.LaunchReportAnalytics(_host.AnalyticsGrid, _host.AnalyticsOwnerForm, definition.Key)
    End Sub

    Public Sub ShowPreview(context As AnalyticsReportContext)
        If context Is Nothing OrElse context.Definition Is Nothing Then
            MessageBox.Show("The Analytics report context is missing.", "DORLELIO Analytics", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Return
        End If

        ' A context for another host type, or for a key other than the current one (compared
        ' ignoring case), is refused. This stops a result produced for an earlier report from
        ' being shown over the current one.
        If Not context.Definition.SupportsHost(_host.AnalyticsOwnerForm) OrElse
           Not String.Equals(context.Definition.Key, _currentReportKey, StringComparison.OrdinalIgnoreCase) Then
            MessageBox.Show("The generated Analytics report does not match the open DORLELIO report. Please reopen the correct report and try again.", "DORLELIO Analytics", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Return
        End If

        ' The HTML file is checked before the panel is built or any control is hidden, so a
        ' failure here leaves the report view untouched.
        If Not IO.File.Exists(context.HtmlPath) Then
            MessageBox.Show("Analytics preview file was not found.", "DORLELIO Analytics", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Return
        End If

        EnsurePreviewPanel()
        _currentContext = context
        _titleLabel.Text = context.Definition.DisplayName

        ' Controls are hidden before the panel is sized and shown. GetPanelBounds stretches the
        ' panel to near the content panel's bottom, over the area those controls occupied.
        HideReportControls()
        _panel.Bounds = GetPanelBounds()
        _panel.Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right
        _panel.Visible = True
        _panel.BringToFront()
        _host.AnalyticsGrid.Visible = False
        ' The Uri constructor needs an absolute path, so a relative HtmlPath throws here even
        ' though File.Exists accepted it.
        _browser.Navigate(New Uri(context.HtmlPath))
    End Sub

    Public Sub HidePreview(Optional clearContext As Boolean = False)
        ' Resume Next lets each restore step run even if an earlier one throws. This allows
        ' SetReportKey and Reset to call this at any time, including before the panel exists.
        On Error Resume Next
        If _panel IsNot Nothing Then _panel.Visible = False
        RestoreReportControls()
        If _host.AnalyticsGrid IsNot Nothing Then
            _host.AnalyticsGrid.Visible = True
            _host.AnalyticsGrid.BringToFront()
            _host.AnalyticsGrid.Focus()
        End If
        ' Only a clearing hide forgets the context; every call within this class passes True.
        If clearContext Then _currentContext = Nothing
        On Error GoTo 0
    End Sub

    Public Sub HandleEmailClick()
        ' The route depends on whether the preview is visible, not on whether a context exists, so
        ' once the preview is hidden the legacy email is used.
        If IsPreviewVisible Then
            AnalyticsReportEmailController.SendReport(_host.AnalyticsOwnerForm, _currentContext, _currentReportKey)
        Else
            _host.OpenLegacyReportEmail()
        End If
    End Sub

    Private Sub ShowUnavailableMessage()
        ' Pipe characters are removed and a blank result falls back to "this report", so a caption
        ' of "|" produces "Analytics is not available for this report."
        Dim caption = If(_host.AnalyticsReportCaption, String.Empty).Replace("|", String.Empty).Trim()
        If caption.Length = 0 Then caption = "this report"
        MessageBox.Show("Analytics is not available for " & caption & ".", "DORLELIO Analytics", MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

    Private Sub EnsurePreviewPanel()
        ' The panel is built only once; later calls return here and reuse the existing panel and
        ' browser.
        If _panel IsNot Nothing Then Return

        _panel = New Panel With {
            .Name = "AnalyticsPanel",
            .BackColor = Color.White,
            .BorderStyle = BorderStyle.FixedSingle,
            .Visible = False
        }

        Dim headerPanel = New Panel With {
            .Dock = DockStyle.Top,
            .Height = 38,
            .BackColor = Color.FromArgb(245, 248, 252)
        }

        _titleLabel = New Label With {
            .AutoSize = False,
            .Dock = DockStyle.Fill,
            .TextAlign = ContentAlignment.MiddleLeft,
            .Font = New Font(_host.AnalyticsOwnerForm.Font, FontStyle.Bold),
            .Padding = New Padding(10, 0, 0, 0)
        }
        headerPanel.Controls.Add(_titleLabel)

        Dim footerPanel = New Panel With {
            .Dock = DockStyle.Bottom,
            .Height = 42,
            .BackColor = Color.FromArgb(245, 248, 252)
        }
        Dim buttonPanel = New FlowLayoutPanel With {
            .Dock = DockStyle.Left,
            .FlowDirection = FlowDirection.LeftToRight,
            .Width = 370,
            .Padding = New Padding(10, 7, 0, 0),
            .WrapContents = False
        }

        Dim exportPdfButton = CreateButton("Export PDF", 92, Color.FromArgb(38, 132, 218))
        Dim refreshButton = CreateButton("Refresh", 78, Color.FromArgb(47, 174, 85))
        Dim backButton = CreateButton("Back to Report", 128, Color.FromArgb(202, 45, 145))
        AddHandler exportPdfButton.Click, AddressOf ExportPdf
        AddHandler refreshButton.Click, AddressOf RefreshPreview
        AddHandler backButton.Click, AddressOf BackToReport

        buttonPanel.Controls.Add(exportPdfButton)
        buttonPanel.Controls.Add(refreshButton)
        buttonPanel.Controls.Add(backButton)

        footerPanel.Controls.Add(buttonPanel)

        _browser = New WebBrowser With {
            .Dock = DockStyle.Fill,
            .ScriptErrorsSuppressed = True
        }

        ' Add order matters for docking: the Fill browser is added first, so the header (Top) and
        ' footer (Bottom) added after it claim their edges first and the browser fills the space
        ' left over.
        _panel.Controls.Add(_browser)
        _panel.Controls.Add(footerPanel)
        _panel.Controls.Add(headerPanel)
        ' The panel is added hidden to the same container as the grid, so GetPanelBounds can use
        ' the grid's coordinates directly.
        _host.AnalyticsContentPanel.Controls.Add(_panel)
    End Sub

    Private Shared Function CreateButton(text As String, width As Integer, backColor As Color) As Button
        Return New Button With {
            .Text = text,
            .Width = width,
            .Height = 26,
            .BackColor = backColor,
            .ForeColor = Color.White,
            .FlatStyle = FlatStyle.Popup
        }
    End Function

    Private Function GetPanelBounds() As Rectangle
        Dim grid = _host.AnalyticsGrid
        Dim contentPanel = _host.AnalyticsContentPanel
        ' The panel runs from the grid's top-left corner to 4 pixels inside the content panel's
        ' right and bottom edges, or to the grid's right edge if that is further, and each side is
        ' at least 200. For example, a grid at (10, 50) in an 800×600 client area gives a 786×546
        ' rectangle at (10, 50).
        Dim panelRight = Math.Max(grid.Right, contentPanel.ClientSize.Width - 4)
        Dim panelBottom = contentPanel.ClientSize.Height - 4
        Return New Rectangle(grid.Left, grid.Top, Math.Max(200, panelRight - grid.Left), Math.Max(200, panelBottom - grid.Top))
    End Function

    Private Sub HideReportControls()
        _hiddenControls.Clear()
        Dim grid = _host.AnalyticsGrid
        ' Only visible controls whose top is at or below 4 pixels above the grid's bottom are
        ' hidden, meaning controls below the grid that the panel would overlap; controls above or
        ' beside the grid stay visible.
        Dim bottomLimit = grid.Bottom - 4

        For Each ctrl As Control In _host.AnalyticsContentPanel.Controls
            If ctrl Is _panel OrElse ctrl Is grid Then Continue For
            If ctrl.Visible AndAlso ctrl.Top >= bottomLimit Then
                _hiddenControls.Add(ctrl)
                ctrl.Visible = False
            End If
        Next
    End Sub

    Private Sub RestoreReportControls()
        ' Shows again only the controls this class hid, then forgets them, so a second call does
        ' nothing.
        For Each ctrl As Control In _hiddenControls
            ctrl.Visible = True
        Next
        _hiddenControls.Clear()
    End Sub

    Private Sub ExportPdf(sender As Object, e As EventArgs)
        ' A missing context, a blank PDF path or a missing file all produce the same warning
        ' instead of a start attempt.
        If _currentContext Is Nothing OrElse String.IsNullOrWhiteSpace(_currentContext.PdfPath) OrElse Not IO.File.Exists(_currentContext.PdfPath) Then
            MessageBox.Show("Analytics PDF file was not found.", "DORLELIO Analytics", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Return
        End If

        Try
            ' UseShellExecute opens the file with the application Windows has associated with it.
            ' Any failure during the start is reported as a PDF that exists but could not be
            ' opened.
            Dim psi = New ProcessStartInfo(_currentContext.PdfPath) With {.UseShellExecute = True}
            Process.Start(psi)
        Catch
            MessageBox.Show("The PDF was generated, but Windows could not open it automatically.", "DORLELIO Analytics", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub

    Private Sub RefreshPreview(sender As Object, e As EventArgs)
        ' This reloads the HTML file already shown; it does not generate the report again.
        If _browser IsNot Nothing Then _browser.Refresh()
    End Sub

    Private Sub BackToReport(sender As Object, e As EventArgs)
        HidePreview(True)
    End Sub

End Class
