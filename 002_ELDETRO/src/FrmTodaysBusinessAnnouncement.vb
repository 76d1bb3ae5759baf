''' <summary>
''' Shows a fixed-size dialog, built entirely in code, that announces the Today's Business Result
''' report and its menu location. The two buttons behave the same except that Open Report also sets
''' OpenReportRequested. Both buttons close the dialog with DialogResult.OK, so the caller reads
''' OpenReportRequested after ShowDialog to decide whether to open the report. If the "don't show
''' again" box is ticked when either button is clicked, the dismissal is written through
''' MdlTodaysBusinessResultSettings, and ShouldShowTodaysBusinessAnnouncement then returns False.
''' Closing the window any other way skips that save.
''' </summary>
Public Class FrmTodaysBusinessAnnouncement

    ''' <summary>
    ''' This is set to True only by the Open Report button. It stays False for OK, Enter or closing
    ''' the window.
    ''' </summary>
    Public Property OpenReportRequested As Boolean = False

    Public Sub New()
        ' Every control is created here at run time.
        InitializeAnnouncement()
    End Sub

    Private Sub InitializeAnnouncement()
        Me.Text = "New PMS Report Added"
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.ShowInTaskbar = False
        Me.StartPosition = FormStartPosition.CenterParent
        ' Controls start at x=24 and are 512 wide, so a 560-wide client leaves a 24-pixel margin
        ' on each side (24 + 512 = 536).
        Me.ClientSize = New Size(560, 260)
        Me.BackColor = Color.White
        Me.Font = New Font("Segoe UI", 9.0F, FontStyle.Regular, GraphicsUnit.Point)

        Dim titleLabel As New Label()
        titleLabel.AutoSize = False
        titleLabel.Text = "New Report Added"
        titleLabel.Font = New Font("Segoe UI", 15.0F, FontStyle.Bold, GraphicsUnit.Point)
        titleLabel.ForeColor = Color.FromArgb(21, 66, 129)
        titleLabel.Location = New Point(24, 22)
        titleLabel.Size = New Size(512, 32)
        Me.Controls.Add(titleLabel)

        Dim reportLabel As New Label()
        reportLabel.AutoSize = False
        reportLabel.Text = "Todays Bussiness Result and Action Required"
        reportLabel.Font = New Font("Segoe UI", 10.5F, FontStyle.Bold, GraphicsUnit.Point)
        reportLabel.ForeColor = Color.FromArgb(25, 35, 45)
        reportLabel.Location = New Point(24, 70)
        reportLabel.Size = New Size(512, 26)
        Me.Controls.Add(reportLabel)

        Dim locationLabel As New Label()
        locationLabel.AutoSize = False
        locationLabel.Text = "Location: Inventory > Account Book > Todays Bussiness Result and Action Required"
        locationLabel.Font = New Font("Segoe UI", 9.0F, FontStyle.Regular, GraphicsUnit.Point)
        locationLabel.ForeColor = Color.FromArgb(55, 65, 80)
        locationLabel.Location = New Point(24, 102)
        locationLabel.Size = New Size(512, 44)
        Me.Controls.Add(locationLabel)

        Dim noteLabel As New Label()
        noteLabel.AutoSize = False
        noteLabel.Text = "Use this dashboard at day closing to review today's result and tomorrow's action-required items."
        noteLabel.Font = New Font("Segoe UI", 9.0F, FontStyle.Regular, GraphicsUnit.Point)
        noteLabel.ForeColor = Color.FromArgb(78, 88, 102)
        noteLabel.Location = New Point(24, 150)
        noteLabel.Size = New Size(512, 34)
        Me.Controls.Add(noteLabel)

        ' The check box is stored in the field rather than a local, so SaveDismissedIfNeeded can
        ' read its state when a button is clicked.
        DontShowAgainCheckBox = New CheckBox()
        DontShowAgainCheckBox.Text = "Don't show this announcement again"
        DontShowAgainCheckBox.AutoSize = True
        DontShowAgainCheckBox.Location = New Point(24, 205)
        Me.Controls.Add(DontShowAgainCheckBox)

        Dim openButton As New Button()
        openButton.Text = "Open Report"
        openButton.Size = New Size(112, 32)
        ' Open Report spans 304 to 416, which leaves a 12-pixel gap before OK starts at 428.
        openButton.Location = New Point(304, 202)
        openButton.BackColor = Color.FromArgb(0, 135, 62)
        openButton.ForeColor = Color.White
        openButton.FlatStyle = FlatStyle.Flat
        openButton.FlatAppearance.BorderSize = 0
        AddHandler openButton.Click, AddressOf OpenButton_Click
        Me.Controls.Add(openButton)

        Dim okButton As New Button()
        okButton.Text = "OK"
        okButton.Size = New Size(88, 32)
        okButton.Location = New Point(428, 202)
        okButton.BackColor = Color.FromArgb(38, 98, 165)
        okButton.ForeColor = Color.White
        okButton.FlatStyle = FlatStyle.Flat
        okButton.FlatAppearance.BorderSize = 0
        AddHandler okButton.Click, AddressOf OkButton_Click
        Me.Controls.Add(okButton)

        ' Pressing Enter runs the OK path, which saves a ticked dismissal but does not request the
        ' report.
        Me.AcceptButton = okButton
    End Sub

    Private Sub OpenButton_Click(sender As Object, e As EventArgs)
        ' The dismissal is saved before the flag and close, so the choice persists whichever
        ' button is used.
        SaveDismissedIfNeeded()
        Me.OpenReportRequested = True
        ' Both buttons return OK, so DialogResult alone cannot tell them apart.
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub OkButton_Click(sender As Object, e As EventArgs)
        SaveDismissedIfNeeded()
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub SaveDismissedIfNeeded()
        ' An unticked box writes nothing, so nothing here can clear an earlier dismissal.
        If DontShowAgainCheckBox IsNot Nothing AndAlso DontShowAgainCheckBox.Checked Then
            MdlTodaysBusinessResultSettings.DismissTodaysBusinessAnnouncement()
        End If
    End Sub
End Class
