<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmAutoBackupServiceNet4
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Public WithEvents BtnStart As System.Windows.Forms.Button
    Public WithEvents BtnStop As System.Windows.Forms.Button
    Public WithEvents BtnHide As System.Windows.Forms.Button
    Public WithEvents BtnRestart As System.Windows.Forms.Button
    Public WithEvents LblStatus As System.Windows.Forms.Label
    Public WithEvents BtnShow As System.Windows.Forms.Button
    Public WithEvents BtnDelete As System.Windows.Forms.Button
    Public WithEvents ProgressBar As System.Windows.Forms.ProgressBar
    Public WithEvents FlexAutoBackup As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmAutoBackupServiceNet4))
        Me.BtnStart = New System.Windows.Forms.Button()
        Me.BtnStop = New System.Windows.Forms.Button()
        Me.BtnHide = New System.Windows.Forms.Button()
        Me.BtnRestart = New System.Windows.Forms.Button()
        Me.LblStatus = New System.Windows.Forms.Label()
        Me.BtnShow = New System.Windows.Forms.Button()
        Me.BtnDelete = New System.Windows.Forms.Button()
        Me.ProgressBar = New System.Windows.Forms.ProgressBar()
        Me.FlexAutoBackup = New AxMSHierarchicalFlexGridLib.AxMSHFlexGrid()
        Me.ServiceStatusProbeTimer = New System.Windows.Forms.Timer(Me.components)
        CType(Me.FlexAutoBackup, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'BtnStart
        '
        Me.BtnStart.BackColor = System.Drawing.Color.Green
        Me.BtnStart.ForeColor = System.Drawing.Color.White
        Me.BtnStart.Location = New System.Drawing.Point(512, 21)
        Me.BtnStart.Name = "BtnStart"
        Me.BtnStart.Size = New System.Drawing.Size(109, 37)
        Me.BtnStart.TabIndex = 1
        Me.BtnStart.Text = "Start past successfull run"
        Me.BtnStart.UseVisualStyleBackColor = False
        '
        'BtnStop
        '
        Me.BtnStop.BackColor = System.Drawing.Color.Red
        Me.BtnStop.ForeColor = System.Drawing.Color.White
        Me.BtnStop.Location = New System.Drawing.Point(224, 21)
        Me.BtnStop.Name = "BtnStop"
        Me.BtnStop.Size = New System.Drawing.Size(97, 37)
        Me.BtnStop.TabIndex = 3
        Me.BtnStop.Text = "Stop service"
        Me.BtnStop.UseVisualStyleBackColor = False
        '
        'BtnHide
        '
        Me.BtnHide.BackColor = System.Drawing.Color.DarkBlue
        Me.BtnHide.ForeColor = System.Drawing.Color.White
        Me.BtnHide.Location = New System.Drawing.Point(791, 21)
        Me.BtnHide.Name = "BtnHide"
        Me.BtnHide.Size = New System.Drawing.Size(99, 37)
        Me.BtnHide.TabIndex = 5
        Me.BtnHide.Text = "Hide from  service panel"
        Me.BtnHide.UseVisualStyleBackColor = False
        '
        'BtnRestart
        '
        Me.BtnRestart.Location = New System.Drawing.Point(630, 21)
        Me.BtnRestart.Name = "BtnRestart"
        Me.BtnRestart.Size = New System.Drawing.Size(151, 37)
        Me.BtnRestart.TabIndex = 7
        Me.BtnRestart.Text = "Restart"
        Me.BtnRestart.UseVisualStyleBackColor = True
        '
        'LblStatus
        '
        Me.LblStatus.BackColor = System.Drawing.Color.YellowGreen
        Me.LblStatus.Location = New System.Drawing.Point(31, 22)
        Me.LblStatus.Name = "LblStatus"
        Me.LblStatus.Size = New System.Drawing.Size(185, 33)
        Me.LblStatus.TabIndex = 12
        Me.LblStatus.Text = "Auto Backup Service is not yet installed"
        Me.LblStatus.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'BtnShow
        '
        Me.BtnShow.BackColor = System.Drawing.Color.Indigo
        Me.BtnShow.ForeColor = System.Drawing.Color.White
        Me.BtnShow.Location = New System.Drawing.Point(890, 21)
        Me.BtnShow.Name = "BtnShow"
        Me.BtnShow.Size = New System.Drawing.Size(99, 37)
        Me.BtnShow.TabIndex = 14
        Me.BtnShow.Text = "show in service panel"
        Me.BtnShow.UseVisualStyleBackColor = False
        '
        'BtnDelete
        '
        Me.BtnDelete.Location = New System.Drawing.Point(227, 185)
        Me.BtnDelete.Name = "BtnDelete"
        Me.BtnDelete.Size = New System.Drawing.Size(109, 37)
        Me.BtnDelete.TabIndex = 15
        Me.BtnDelete.Text = "delete service"
        Me.BtnDelete.UseVisualStyleBackColor = True
        Me.BtnDelete.Visible = False
        '
        'ProgressBar
        '
        Me.ProgressBar.Location = New System.Drawing.Point(31, 61)
        Me.ProgressBar.Name = "ProgressBar"
        Me.ProgressBar.Size = New System.Drawing.Size(958, 23)
        Me.ProgressBar.TabIndex = 16
        '
        'FlexAutoBackup
        '
        Me.FlexAutoBackup.Location = New System.Drawing.Point(31, 90)
        Me.FlexAutoBackup.Name = "FlexAutoBackup"
        Me.FlexAutoBackup.OcxState = CType(resources.GetObject("FlexAutoBackup.OcxState"), System.Windows.Forms.AxHost.State)
        Me.FlexAutoBackup.Size = New System.Drawing.Size(958, 257)
        Me.FlexAutoBackup.TabIndex = 13
        '
        'FrmAutoBackupServiceNet4
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1026, 370)
        Me.Controls.Add(Me.ProgressBar)
        Me.Controls.Add(Me.BtnDelete)
        Me.Controls.Add(Me.BtnShow)
        Me.Controls.Add(Me.FlexAutoBackup)
        Me.Controls.Add(Me.LblStatus)
        Me.Controls.Add(Me.BtnRestart)
        Me.Controls.Add(Me.BtnHide)
        Me.Controls.Add(Me.BtnStop)
        Me.Controls.Add(Me.BtnStart)
        Me.Name = "FrmAutoBackupServiceNet4"
        Me.Text = "Auto Backup Service"
        CType(Me.FlexAutoBackup, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ServiceStatusProbeTimer As System.Windows.Forms.Timer
End Class
