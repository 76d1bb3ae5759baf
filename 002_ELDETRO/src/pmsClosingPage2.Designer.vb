<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class pmsClosingPage2
    Inherits System.Windows.Forms.Form

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    Private components As System.ComponentModel.IContainer
    Friend WithEvents lblTitle As System.Windows.Forms.Label
    Friend WithEvents lblProg As System.Windows.Forms.Label
    Friend WithEvents lbxStatus As System.Windows.Forms.Label
    Friend WithEvents lblBackLocation As System.Windows.Forms.Label
    Friend WithEvents ProgBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents FolderBrowserDialog1 As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents btnBackup As System.Windows.Forms.Button
    Friend WithEvents btnBack As System.Windows.Forms.Button
    Friend WithEvents btnNext As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblTitle = New System.Windows.Forms.Label()
        Me.lblProg = New System.Windows.Forms.Label()
        Me.lbxStatus = New System.Windows.Forms.Label()
        Me.lblBackLocation = New System.Windows.Forms.Label()
        Me.ProgBar1 = New System.Windows.Forms.ProgressBar()
        Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog()
        Me.btnBackup = New System.Windows.Forms.Button()
        Me.btnBack = New System.Windows.Forms.Button()
        Me.btnNext = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'lblTitle
        '
        Me.lblTitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold)
        Me.lblTitle.Location = New System.Drawing.Point(12, 12)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(456, 30)
        Me.lblTitle.Text = "Backup Before Closing"
        '
        'lblProg
        '
        Me.lblProg.Location = New System.Drawing.Point(12, 48)
        Me.lblProg.Name = "lblProg"
        Me.lblProg.Size = New System.Drawing.Size(456, 36)
        '
        'lbxStatus
        '
        Me.lbxStatus.Location = New System.Drawing.Point(12, 90)
        Me.lbxStatus.Name = "lbxStatus"
        Me.lbxStatus.Size = New System.Drawing.Size(456, 20)
        '
        'lblBackLocation
        '
        Me.lblBackLocation.Location = New System.Drawing.Point(12, 114)
        Me.lblBackLocation.Name = "lblBackLocation"
        Me.lblBackLocation.Size = New System.Drawing.Size(456, 20)
        '
        'ProgBar1
        '
        Me.ProgBar1.Location = New System.Drawing.Point(12, 140)
        Me.ProgBar1.Name = "ProgBar1"
        Me.ProgBar1.Size = New System.Drawing.Size(456, 20)
        '
        'btnBackup
        '
        Me.btnBackup.BackColor = System.Drawing.Color.Lime
        Me.btnBackup.Location = New System.Drawing.Point(12, 186)
        Me.btnBackup.Name = "btnBackup"
        Me.btnBackup.Size = New System.Drawing.Size(110, 28)
        Me.btnBackup.TabIndex = 0
        Me.btnBackup.Text = "&Full Backup"
        Me.btnBackup.UseVisualStyleBackColor = False
        '
        'btnBack
        '
        Me.btnBack.BackColor = System.Drawing.Color.Lime
        Me.btnBack.Location = New System.Drawing.Point(186, 186)
        Me.btnBack.Name = "btnBack"
        Me.btnBack.Size = New System.Drawing.Size(90, 28)
        Me.btnBack.TabIndex = 1
        Me.btnBack.Text = "< &Back"
        Me.btnBack.UseVisualStyleBackColor = False
        '
        'btnNext
        '
        Me.btnNext.BackColor = System.Drawing.Color.Lime
        Me.btnNext.Location = New System.Drawing.Point(282, 186)
        Me.btnNext.Name = "btnNext"
        Me.btnNext.Size = New System.Drawing.Size(90, 28)
        Me.btnNext.TabIndex = 2
        Me.btnNext.Text = "&Next >"
        Me.btnNext.UseVisualStyleBackColor = False
        '
        'btnCancel
        '
        Me.btnCancel.BackColor = System.Drawing.Color.Lime
        Me.btnCancel.Location = New System.Drawing.Point(378, 186)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(90, 28)
        Me.btnCancel.TabIndex = 3
        Me.btnCancel.Text = "&Cancel"
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'pmsClosingPage2
        '
        Me.ClientSize = New System.Drawing.Size(480, 226)
        Me.Controls.Add(Me.lblTitle)
        Me.Controls.Add(Me.lblProg)
        Me.Controls.Add(Me.lbxStatus)
        Me.Controls.Add(Me.lblBackLocation)
        Me.Controls.Add(Me.ProgBar1)
        Me.Controls.Add(Me.btnBackup)
        Me.Controls.Add(Me.btnBack)
        Me.Controls.Add(Me.btnNext)
        Me.Controls.Add(Me.btnCancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "pmsClosingPage2"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Close Financial Year"
        Me.ResumeLayout(False)
    End Sub

End Class
