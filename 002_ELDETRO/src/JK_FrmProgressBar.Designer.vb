<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class JK_FrmProgressBar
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

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(JK_FrmProgressBar))
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar()
        Me.LabHead = New System.Windows.Forms.Label()
        Me.LabMsg = New System.Windows.Forms.Label()
        Me.btnNext = New System.Windows.Forms.Button()
        Me.TimerShowPrgMsg = New System.Windows.Forms.Timer(Me.components)
        Me.LabMsgDetail = New System.Windows.Forms.Label()
        Me.LabPercent = New System.Windows.Forms.Label()
        Me.MarqImg = New System.Windows.Forms.PictureBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.lblRole = New System.Windows.Forms.Label()
        Me.btnLogout = New System.Windows.Forms.Button()
        CType(Me.MarqImg, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Location = New System.Drawing.Point(12, 399)
        Me.ProgressBar1.Maximum = 10
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(775, 18)
        Me.ProgressBar1.Style = System.Windows.Forms.ProgressBarStyle.Continuous
        Me.ProgressBar1.TabIndex = 3
        '
        'LabHead
        '
        Me.LabHead.BackColor = System.Drawing.Color.Transparent
        Me.LabHead.Font = New System.Drawing.Font("Traditional Arabic", 25.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabHead.Location = New System.Drawing.Point(20, 442)
        Me.LabHead.Name = "LabHead"
        Me.LabHead.Size = New System.Drawing.Size(563, 39)
        Me.LabHead.TabIndex = 4
        Me.LabHead.Text = "LabHead"
        Me.LabHead.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.LabHead.Visible = False
        '
        'LabMsg
        '
        Me.LabMsg.BackColor = System.Drawing.Color.Transparent
        Me.LabMsg.Font = New System.Drawing.Font("Traditional Arabic", 28.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabMsg.Location = New System.Drawing.Point(20, 521)
        Me.LabMsg.Name = "LabMsg"
        Me.LabMsg.Size = New System.Drawing.Size(761, 58)
        Me.LabMsg.TabIndex = 5
        Me.LabMsg.Text = "LabMsg"
        Me.LabMsg.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.LabMsg.Visible = False
        '
        'btnNext
        '
        Me.btnNext.BackColor = System.Drawing.Color.White
        Me.btnNext.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.btnNext.Font = New System.Drawing.Font("Microsoft Sans Serif", 20.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnNext.ForeColor = System.Drawing.Color.Navy
        Me.btnNext.Location = New System.Drawing.Point(683, 436)
        Me.btnNext.Name = "btnNext"
        Me.btnNext.Size = New System.Drawing.Size(104, 71)
        Me.btnNext.TabIndex = 14
        Me.btnNext.Text = "&Next"
        Me.btnNext.UseVisualStyleBackColor = False
        Me.btnNext.Visible = False
        '
        'TimerShowPrgMsg
        '
        '
        'LabMsgDetail
        '
        Me.LabMsgDetail.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.LabMsgDetail.Font = New System.Drawing.Font("Traditional Arabic", 20.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabMsgDetail.Location = New System.Drawing.Point(12, 630)
        Me.LabMsgDetail.Name = "LabMsgDetail"
        Me.LabMsgDetail.Size = New System.Drawing.Size(771, 32)
        Me.LabMsgDetail.TabIndex = 18
        Me.LabMsgDetail.Text = "LabMsgDetail"
        Me.LabMsgDetail.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.LabMsgDetail.Visible = False
        '
        'LabPercent
        '
        Me.LabPercent.BackColor = System.Drawing.Color.Transparent
        Me.LabPercent.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabPercent.ForeColor = System.Drawing.Color.Blue
        Me.LabPercent.Location = New System.Drawing.Point(12, 363)
        Me.LabPercent.Name = "LabPercent"
        Me.LabPercent.Size = New System.Drawing.Size(775, 21)
        Me.LabPercent.TabIndex = 20
        Me.LabPercent.Text = "0%"
        Me.LabPercent.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.LabPercent.Visible = False
        '
        'MarqImg
        '
        Me.MarqImg.BackColor = System.Drawing.Color.Transparent
        Me.MarqImg.Image = CType(resources.GetObject("MarqImg.Image"), System.Drawing.Image)
        Me.MarqImg.Location = New System.Drawing.Point(0, 0)
        Me.MarqImg.Name = "MarqImg"
        Me.MarqImg.Size = New System.Drawing.Size(799, 170)
        Me.MarqImg.TabIndex = 21
        Me.MarqImg.TabStop = False
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.FromArgb(CType(CType(165, Byte), Integer), CType(CType(184, Byte), Integer), CType(CType(227, Byte), Integer))
        Me.Panel1.Controls.Add(Me.lblRole)
        Me.Panel1.Controls.Add(Me.btnLogout)
        Me.Panel1.Location = New System.Drawing.Point(-2, -1)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(800, 174)
        Me.Panel1.TabIndex = 22
        '
        'lblRole
        '
        Me.lblRole.BackColor = System.Drawing.Color.White
        Me.lblRole.Font = New System.Drawing.Font("Traditional Arabic", 25.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRole.Location = New System.Drawing.Point(623, 23)
        Me.lblRole.Name = "lblRole"
        Me.lblRole.Size = New System.Drawing.Size(168, 39)
        Me.lblRole.TabIndex = 22
        Me.lblRole.Text = "LabHead"
        Me.lblRole.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblRole.Visible = False
        '
        'btnLogout
        '
        Me.btnLogout.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.btnLogout.BackColor = System.Drawing.Color.Transparent
        Me.btnLogout.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.btnLogout.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnLogout.ForeColor = System.Drawing.Color.Black
        Me.btnLogout.Location = New System.Drawing.Point(623, 89)
        Me.btnLogout.Name = "btnLogout"
        Me.btnLogout.Size = New System.Drawing.Size(168, 41)
        Me.btnLogout.TabIndex = 21
        Me.btnLogout.Text = "Log out"
        Me.btnLogout.UseVisualStyleBackColor = False
        Me.btnLogout.Visible = False
        '
        'JK_FrmProgressBar
        '
        Me.AcceptButton = Me.btnNext
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(796, 673)
        Me.ControlBox = False
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.LabPercent)
        Me.Controls.Add(Me.LabMsgDetail)
        Me.Controls.Add(Me.btnNext)
        Me.Controls.Add(Me.LabMsg)
        Me.Controls.Add(Me.LabHead)
        Me.Controls.Add(Me.ProgressBar1)
        Me.Controls.Add(Me.MarqImg)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "JK_FrmProgressBar"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "ProgressBar"
        Me.TopMost = True
        CType(Me.MarqImg, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Public WithEvents BackgroundWorker1 As System.ComponentModel.BackgroundWorker
    Public WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Public WithEvents LabHead As System.Windows.Forms.Label
    Public WithEvents LabMsg As System.Windows.Forms.Label
    Public WithEvents btnNext As System.Windows.Forms.Button
    Public WithEvents TimerShowPrgMsg As System.Windows.Forms.Timer
    Public WithEvents LabMsgDetail As System.Windows.Forms.Label
    Public WithEvents LabPercent As System.Windows.Forms.Label
    Public WithEvents MarqImg As System.Windows.Forms.PictureBox
    Public WithEvents Panel1 As System.Windows.Forms.Panel
    Public WithEvents btnLogout As System.Windows.Forms.Button
    Public WithEvents lblRole As System.Windows.Forms.Label
End Class
