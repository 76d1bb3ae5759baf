''' <summary>
''' Displays analytics that already exist on disk: an HTML preview in an embedded browser, plus a
''' toolbar to open the matching PDF, reload the preview or close. The constructor only stores both
''' paths, positions the window and lays out the controls; navigation waits until OnShown, and
''' Refresh repeats that same step. Each file's existence is checked at the moment it is used, and a
''' warning box appears instead when it is missing. The window is placed relative to the given
''' report form, or to pms.MDIForm1 when none is passed.
''' </summary>
Public Class PmsReportAnalyticsViewer
    Inherits Form

    Private ReadOnly _htmlPath As String
    Private ReadOnly _pdfPath As String

    Private WithEvents Browser As WebBrowser
    Private WithEvents ExportPdfButton As Button
    Private WithEvents RefreshButton As Button
    Private WithEvents CloseButtonPms As Button

    Public Sub New(ByVal htmlPath As String, ByVal pdfPath As String, ByVal reportTitle As String, Optional ByVal parentReportForm As Form = Nothing)
        _htmlPath = htmlPath
        _pdfPath = pdfPath

        Text = "Analytics - " & reportTitle
        WindowState = FormWindowState.Normal
        StartPosition = FormStartPosition.Manual
        MinimizeBox = True
        MaximizeBox = True
        BackColor = Color.FromArgb(190, 225, 242)
        ShowInTaskbar = False

        ApplyInitialBounds(parentReportForm)
        BuildLayout(reportTitle)
    End Sub

    ''' <summary>
    ''' The window sits 12 pixels right and 70 down from the parent's client area on screen, sized
    ''' to that area minus 130 by 150 but never below 900 by 520: a 1200 by 800 client area gives
    ''' 1070 by 650, while 800 by 600 gives 900 by 520.
    ''' </summary>
    Private Sub ApplyInitialBounds(ByVal parentReportForm As Form)
        If parentReportForm IsNot Nothing Then
            Dim parentBounds As Rectangle = parentReportForm.RectangleToScreen(parentReportForm.ClientRectangle)
            Location = New Point(parentBounds.Left + 12, parentBounds.Top + 70)
            Size = New Size(Math.Max(900, parentBounds.Width - 130), Math.Max(520, parentBounds.Height - 150))
            Return
        End If

        ' Without a parent, the main MDI form's client area is used with slightly larger offsets
        ' and margins.
        Dim mdiBounds As Rectangle = pms.MDIForm1.RectangleToScreen(pms.MDIForm1.ClientRectangle)
        Location = New Point(mdiBounds.Left + 12, mdiBounds.Top + 88)
        Size = New Size(Math.Max(900, mdiBounds.Width - 145), Math.Max(520, mdiBounds.Height - 175))
    End Sub

    Private Sub BuildLayout(ByVal reportTitle As String)
        Dim toolbarPanel As New Panel()
        toolbarPanel.Dock = DockStyle.Top
        toolbarPanel.Height = 48
        toolbarPanel.Padding = New Padding(10, 8, 10, 8)
        toolbarPanel.BackColor = Color.White

        Dim titleLabel As New Label()
        titleLabel.Text = reportTitle
        titleLabel.AutoSize = False
        titleLabel.Dock = DockStyle.Fill
        titleLabel.TextAlign = ContentAlignment.MiddleLeft
        titleLabel.Font = New Font("Segoe UI", 11.0F, FontStyle.Bold)
        titleLabel.ForeColor = Color.FromArgb(21, 66, 129)

        Dim buttonPanel As New FlowLayoutPanel()
        buttonPanel.Dock = DockStyle.Right
        buttonPanel.Width = 280
        buttonPanel.FlowDirection = FlowDirection.LeftToRight
        buttonPanel.WrapContents = False

        ExportPdfButton = New Button()
        ExportPdfButton.Text = "Export PDF"
        ExportPdfButton.Width = 90
        ExportPdfButton.Height = 30

        RefreshButton = New Button()
        RefreshButton.Text = "Refresh"
        RefreshButton.Width = 80
        RefreshButton.Height = 30

        CloseButtonPms = New Button()
        CloseButtonPms.Text = "Close"
        CloseButtonPms.Width = 70
        CloseButtonPms.Height = 30

        buttonPanel.Controls.Add(ExportPdfButton)
        buttonPanel.Controls.Add(RefreshButton)
        buttonPanel.Controls.Add(CloseButtonPms)

        ' The Fill label is added before the Right-docked button panel so that the panel claims
        ' its 280-pixel strip first and the title takes what remains.
        toolbarPanel.Controls.Add(titleLabel)
        toolbarPanel.Controls.Add(buttonPanel)

        Browser = New WebBrowser()
        Browser.Dock = DockStyle.Fill
        ' Script errors raised by the HTML page are kept from popping up dialogs.
        Browser.ScriptErrorsSuppressed = True

        ' As with the toolbar, the Fill browser is added before the Top-docked toolbar so that it
        ' fills only the area below the 48-pixel strip.
        Controls.Add(Browser)
        Controls.Add(toolbarPanel)
    End Sub

    Protected Overrides Sub OnShown(ByVal e As EventArgs)
        MyBase.OnShown(e)
        NavigatePreview()
    End Sub

    Private Sub NavigatePreview()
        If Not System.IO.File.Exists(_htmlPath) Then
            MessageBox.Show("Analytics preview file was not found.", "PMS Analytics", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Return
        End If

        Browser.Navigate(_htmlPath)
    End Sub

    Private Sub ExportPdfButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ExportPdfButton.Click
        If Not System.IO.File.Exists(_pdfPath) Then
            MessageBox.Show("Analytics PDF file was not found.", "PMS Analytics", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Return
        End If

        OpenPdfFile(_pdfPath)
    End Sub

    Private Sub OpenPdfFile(ByVal pdfPath As String)
        Try
            ' Shell execution lets Windows open the PDF with whatever application is associated
            ' with the file.
            Dim pdfStartInfo As New ProcessStartInfo(pdfPath)
            pdfStartInfo.UseShellExecute = True
            Process.Start(pdfStartInfo)
        Catch ex As Exception
            ' As a fallback, Explorer is opened with the PDF selected, quoting the path so spaces
            ' survive; a failure here is ignored, and the message below is shown either way.
            Try
                Dim selectFileInfo As New ProcessStartInfo("explorer.exe", "/select," & Chr(34) & pdfPath & Chr(34))
                selectFileInfo.UseShellExecute = True
                Process.Start(selectFileInfo)
            Catch
            End Try

            MessageBox.Show("The PDF was generated, but Windows could not open it automatically. Please open the selected PDF file from Explorer.", "PMS Analytics", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub

    Private Sub RefreshButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles RefreshButton.Click
        NavigatePreview()
    End Sub

    Private Sub CloseButtonPms_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CloseButtonPms.Click
        Close()
    End Sub

End Class
