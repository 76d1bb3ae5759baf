Partial Class JK_FrmCloudBackupAndRestore
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentPart2()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.ToolTip1.SetToolTip(Me.btnaccept_apwdp, "Click to verify OTP and Apply Password Protection.")
        Me.btnaccept_apwdp.UseVisualStyleBackColor = False
        Me.txtotp_apwdp.AcceptsReturn = True
        Me.txtotp_apwdp.BackColor = System.Drawing.SystemColors.Window
        Me.txtotp_apwdp.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtotp_apwdp.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtotp_apwdp.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtotp_apwdp.Location = New System.Drawing.Point(15, 59)
        Me.txtotp_apwdp.MaxLength = 10
        Me.txtotp_apwdp.Name = "txtotp_apwdp"
        Me.txtotp_apwdp.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtotp_apwdp.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtotp_apwdp.Size = New System.Drawing.Size(169, 25)
        Me.txtotp_apwdp.TabIndex = 106
        Me.ToolTip1.SetToolTip(Me.txtotp_apwdp, "Enter password. " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "or" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Enter OTP.  " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "(Sent in your mobile or" &
        " email id).")
        Me.txtlicno_apwdp.AcceptsReturn = True
        Me.txtlicno_apwdp.BackColor = System.Drawing.SystemColors.Window
        Me.txtlicno_apwdp.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtlicno_apwdp.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtlicno_apwdp.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtlicno_apwdp.Location = New System.Drawing.Point(15, 46)
        Me.txtlicno_apwdp.MaxLength = 10
        Me.txtlicno_apwdp.Name = "txtlicno_apwdp"
        Me.txtlicno_apwdp.ReadOnly = True
        Me.txtlicno_apwdp.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtlicno_apwdp.Size = New System.Drawing.Size(139, 25)
        Me.txtlicno_apwdp.TabIndex = 0
        Me.txtlicno_apwdp.TabStop = False
        Me.ToolTip1.SetToolTip(Me.txtlicno_apwdp, "Enter License No.")
        Me.btnRequestOTP_apwdp.BackColor = System.Drawing.Color.FromArgb(CType(CType(204, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.btnRequestOTP_apwdp.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnRequestOTP_apwdp.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(42, Byte), Integer), CType(CType(5, Byte), Integer))
        Me.btnRequestOTP_apwdp.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnRequestOTP_apwdp.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnRequestOTP_apwdp.ForeColor = System.Drawing.Color.White
        Me.btnRequestOTP_apwdp.Location = New System.Drawing.Point(160, 45)
        Me.btnRequestOTP_apwdp.Name = "btnRequestOTP_apwdp"
        Me.btnRequestOTP_apwdp.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnRequestOTP_apwdp.Size = New System.Drawing.Size(158, 27)
        Me.btnRequestOTP_apwdp.TabIndex = 1
        Me.btnRequestOTP_apwdp.Text = "&Request For OTP"
        Me.ToolTip1.SetToolTip(Me.btnRequestOTP_apwdp, "Click to get OTP.")
        Me.btnRequestOTP_apwdp.UseVisualStyleBackColor = False
        Me.chkSavePwd.AutoSize = True
        Me.chkSavePwd.BackColor = System.Drawing.Color.Transparent
        Me.chkSavePwd.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(112, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.chkSavePwd.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkSavePwd.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.chkSavePwd.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(112, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.chkSavePwd.Location = New System.Drawing.Point(92, 110)
        Me.chkSavePwd.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.chkSavePwd.Name = "chkSavePwd"
        Me.chkSavePwd.Size = New System.Drawing.Size(105, 19)
        Me.chkSavePwd.TabIndex = 2
        Me.chkSavePwd.Text = "Remember Me"
        Me.ToolTip1.SetToolTip(Me.chkSavePwd, "Save password until program close.")
        Me.chkSavePwd.UseVisualStyleBackColor = False
        Me.btnPayNow.AutoSize = True
        Me.btnPayNow.BackColor = System.Drawing.Color.FromArgb(CType(CType(18, Byte), Integer), CType(CType(122, Byte), Integer), CType(CType(32, Byte), Integer))
        Me.btnPayNow.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnPayNow.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(2, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(2, Byte), Integer))
        Me.btnPayNow.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnPayNow.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnPayNow.ForeColor = System.Drawing.Color.White
        Me.btnPayNow.Location = New System.Drawing.Point(24, 66)
        Me.btnPayNow.Name = "btnPayNow"
        Me.btnPayNow.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnPayNow.Size = New System.Drawing.Size(255, 34)
        Me.btnPayNow.TabIndex = 109
        Me.btnPayNow.Text = "Pay Now"
        Me.ToolTip1.SetToolTip(Me.btnPayNow, "Click to get cloud drive storage for one year.")
        Me.btnPayNow.UseVisualStyleBackColor = False
        Me.btnTrial.AutoSize = True
        Me.btnTrial.BackColor = System.Drawing.Color.FromArgb(CType(CType(152, Byte), Integer), CType(CType(252, Byte), Integer), CType(CType(152, Byte), Integer))
        Me.btnTrial.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnTrial.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(2, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(2, Byte), Integer))
        Me.btnTrial.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnTrial.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnTrial.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.btnTrial.Location = New System.Drawing.Point(24, 21)
        Me.btnTrial.Name = "btnTrial"
        Me.btnTrial.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnTrial.Size = New System.Drawing.Size(255, 31)
        Me.btnTrial.TabIndex = 1
        Me.btnTrial.Text = "Start free trial for 15 days"
        Me.ToolTip1.SetToolTip(Me.btnTrial, "Click to start free trial for 15 days.")
        Me.btnTrial.UseVisualStyleBackColor = False
        Me.lbmore.BackColor = System.Drawing.Color.Transparent
        Me.lbmore.BackgroundImage = My.Resources.Resources.moreArrow
        Me.lbmore.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.lbmore.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lbmore.FlatAppearance.BorderSize = 0
        Me.lbmore.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.lbmore.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Transparent
        Me.lbmore.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lbmore.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbmore.ForeColor = System.Drawing.Color.Blue
        Me.lbmore.Location = New System.Drawing.Point(345, 25)
        Me.lbmore.Name = "lbmore"
        Me.lbmore.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lbmore.Size = New System.Drawing.Size(19, 19)
        Me.lbmore.TabIndex = 110
        Me.lbmore.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.lbmore, "Click to read more about PMS Cloud Drive.")
        Me.lbmore.UseVisualStyleBackColor = False
        Me.btnRenewalPay.AutoSize = True
        Me.btnRenewalPay.BackColor = System.Drawing.Color.FromArgb(CType(CType(18, Byte), Integer), CType(CType(122, Byte), Integer), CType(CType(32, Byte), Integer))
        Me.btnRenewalPay.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnRenewalPay.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(2, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(2, Byte), Integer))
        Me.btnRenewalPay.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnRenewalPay.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnRenewalPay.ForeColor = System.Drawing.Color.White
        Me.btnRenewalPay.Location = New System.Drawing.Point(24, 82)
        Me.btnRenewalPay.Name = "btnRenewalPay"
        Me.btnRenewalPay.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnRenewalPay.Size = New System.Drawing.Size(255, 34)
        Me.btnRenewalPay.TabIndex = 1
        Me.btnRenewalPay.Text = "Pay Now"
        Me.ToolTip1.SetToolTip(Me.btnRenewalPay, "Click to get cloud drive storage for one year.")
        Me.btnRenewalPay.UseVisualStyleBackColor = False
        Me.txtlicno_ft.AcceptsReturn = True
        Me.txtlicno_ft.BackColor = System.Drawing.SystemColors.Window
        Me.txtlicno_ft.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtlicno_ft.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtlicno_ft.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtlicno_ft.Location = New System.Drawing.Point(126, 21)
        Me.txtlicno_ft.MaxLength = 10
        Me.txtlicno_ft.Name = "txtlicno_ft"
        Me.txtlicno_ft.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtlicno_ft.Size = New System.Drawing.Size(304, 25)
        Me.txtlicno_ft.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.txtlicno_ft, "Enter License No.")
        Me.btnFreeTrial.BackColor = System.Drawing.Color.FromArgb(CType(CType(204, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.btnFreeTrial.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnFreeTrial.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(42, Byte), Integer), CType(CType(5, Byte), Integer))
        Me.btnFreeTrial.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnFreeTrial.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnFreeTrial.ForeColor = System.Drawing.Color.White
        Me.btnFreeTrial.Location = New System.Drawing.Point(16, 80)
        Me.btnFreeTrial.Name = "btnFreeTrial"
        Me.btnFreeTrial.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnFreeTrial.Size = New System.Drawing.Size(225, 30)
        Me.btnFreeTrial.TabIndex = 3
        Me.btnFreeTrial.Tag = "0"
        Me.btnFreeTrial.Text = "Start &free trial for 15 days"
        Me.ToolTip1.SetToolTip(Me.btnFreeTrial, "Start free trial for 15 days.")
        Me.btnFreeTrial.UseVisualStyleBackColor = False
        Me.txtmobile__ft.AcceptsReturn = True
        Me.txtmobile__ft.BackColor = System.Drawing.SystemColors.Window
        Me.txtmobile__ft.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtmobile__ft.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtmobile__ft.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtmobile__ft.Location = New System.Drawing.Point(126, 52)
        Me.txtmobile__ft.MaxLength = 10
        Me.txtmobile__ft.Name = "txtmobile__ft"
        Me.txtmobile__ft.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtmobile__ft.Size = New System.Drawing.Size(304, 25)
        Me.txtmobile__ft.TabIndex = 40
        Me.ToolTip1.SetToolTip(Me.txtmobile__ft, "Enter register mobile no.")
        Me.txtmail_ft.AcceptsReturn = True
        Me.txtmail_ft.BackColor = System.Drawing.SystemColors.Window
        Me.txtmail_ft.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtmail_ft.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtmail_ft.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtmail_ft.Location = New System.Drawing.Point(126, 83)
        Me.txtmail_ft.MaxLength = 100
        Me.txtmail_ft.Name = "txtmail_ft"
        Me.txtmail_ft.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtmail_ft.Size = New System.Drawing.Size(304, 25)
        Me.txtmail_ft.TabIndex = 42
        Me.ToolTip1.SetToolTip(Me.txtmail_ft, "Enter register mail id.")
        Me.txtEpwd_ft.AcceptsReturn = True
        Me.txtEpwd_ft.BackColor = System.Drawing.SystemColors.Window
        Me.txtEpwd_ft.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtEpwd_ft.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtEpwd_ft.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtEpwd_ft.Location = New System.Drawing.Point(14, 47)
        Me.txtEpwd_ft.MaxLength = 10
        Me.txtEpwd_ft.Name = "txtEpwd_ft"
        Me.txtEpwd_ft.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtEpwd_ft.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtEpwd_ft.Size = New System.Drawing.Size(209, 25)
        Me.txtEpwd_ft.TabIndex = 1
        Me.ToolTip1.SetToolTip(Me.txtEpwd_ft, "Enter new password.")
        Me.txtrepwd_ft.AcceptsReturn = True
        Me.txtrepwd_ft.BackColor = System.Drawing.SystemColors.Window
        Me.txtrepwd_ft.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtrepwd_ft.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtrepwd_ft.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtrepwd_ft.Location = New System.Drawing.Point(229, 46)
        Me.txtrepwd_ft.MaxLength = 10
        Me.txtrepwd_ft.Name = "txtrepwd_ft"
        Me.txtrepwd_ft.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtrepwd_ft.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtrepwd_ft.Size = New System.Drawing.Size(209, 25)
        Me.txtrepwd_ft.TabIndex = 2
        Me.ToolTip1.SetToolTip(Me.txtrepwd_ft, "Re-enter new password.")
        Me.Label90.BackColor = System.Drawing.Color.Transparent
        Me.Label90.BackgroundImage = My.Resources.Resources.moreArrow
        Me.Label90.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Label90.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Label90.FlatAppearance.BorderSize = 0
        Me.Label90.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.Label90.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Transparent
        Me.Label90.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Label90.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label90.ForeColor = System.Drawing.Color.Blue
        Me.Label90.Location = New System.Drawing.Point(345, 25)
        Me.Label90.Name = "Label90"
        Me.Label90.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label90.Size = New System.Drawing.Size(19, 19)
        Me.Label90.TabIndex = 110
        Me.Label90.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.Label90, "Click to read more about PMS Cloud Drive.")
        Me.Label90.UseVisualStyleBackColor = False
        Me.btnRefresh.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnRefresh.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnRefresh.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(221, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(221, Byte), Integer))
        Me.btnRefresh.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnRefresh.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnRefresh.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.btnRefresh.Image = My.Resources.Resources.portlet_reload_icon
        Me.btnRefresh.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnRefresh.Location = New System.Drawing.Point(393, 59)
        Me.btnRefresh.Name = "btnRefresh"
        Me.btnRefresh.Size = New System.Drawing.Size(93, 26)
        Me.btnRefresh.TabIndex = 96
        Me.btnRefresh.Text = "Refresh"
        Me.btnRefresh.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnRefresh.TextImageRelation = System.Windows.Forms.TextImageRelation.TextBeforeImage
        Me.ToolTip1.SetToolTip(Me.btnRefresh, "Click here to refresh PMS Cloud Drive.")
        Me.btnRefresh.UseVisualStyleBackColor = False
        Me.lblMasterFileDB.AutoSize = True
        Me.lblMasterFileDB.Location = New System.Drawing.Point(485, 66)
        Me.lblMasterFileDB.Name = "lblMasterFileDB"
        Me.lblMasterFileDB.Size = New System.Drawing.Size(0, 13)
        Me.lblMasterFileDB.TabIndex = 15
        Me.lblMasterFileDB.Visible = False
        Me.Panel4.Controls.Add(Me.StatusStrip)
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel4.Location = New System.Drawing.Point(0, 510)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(957, 26)
        Me.Panel4.TabIndex = 16
        Me.StatusStrip.BackColor = System.Drawing.Color.Transparent
        Me.StatusStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripStatusLabel, Me.ToolStripStatusLabel1, Me.tssRegNo, Me.ToolStripStatusLabel4, Me.tspInterNet, Me.ToolStripStatusLabel5, Me.tssUser, Me.ToolStripStatusLabel6, Me.tspDatabase})
        Me.StatusStrip.Location = New System.Drawing.Point(0, 4)
        Me.StatusStrip.Name = "StatusStrip"
        Me.StatusStrip.ShowItemToolTips = True
        Me.StatusStrip.Size = New System.Drawing.Size(957, 22)
        Me.StatusStrip.TabIndex = 14
        Me.StatusStrip.Text = "StatusStrip"
        Me.ToolStripStatusLabel.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ToolStripStatusLabel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.ToolStripStatusLabel.Image = My.Resources.Resources.favicon1
        Me.ToolStripStatusLabel.Name = "ToolStripStatusLabel"
        Me.ToolStripStatusLabel.Size = New System.Drawing.Size(231, 17)
        Me.ToolStripStatusLabel.Text = "Brilelio Software Technology Pvt Ltd"
        Me.ToolStripStatusLabel1.BackColor = System.Drawing.Color.Transparent
        Me.ToolStripStatusLabel1.BackgroundImage = My.Resources.Resources.header_bg
        Me.ToolStripStatusLabel1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.ToolStripStatusLabel1.Name = "ToolStripStatusLabel1"
        Me.ToolStripStatusLabel1.Size = New System.Drawing.Size(10, 17)
        Me.ToolStripStatusLabel1.Text = " "
        Me.tssRegNo.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.tssRegNo.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.tssRegNo.Image = My.Resources.Resources.txtFile
        Me.tssRegNo.Name = "tssRegNo"
        Me.tssRegNo.Size = New System.Drawing.Size(105, 17)
        Me.tssRegNo.Text = "Registration No"
        Me.ToolStripStatusLabel4.BackgroundImage = My.Resources.Resources.header_bg
        Me.ToolStripStatusLabel4.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.ToolStripStatusLabel4.Name = "ToolStripStatusLabel4"
        Me.ToolStripStatusLabel4.Size = New System.Drawing.Size(10, 17)
        Me.ToolStripStatusLabel4.Text = " "
        Me.tspInterNet.ForeColor = System.Drawing.Color.Red
        Me.tspInterNet.Image = My.Resources.Resources.inetno
        Me.tspInterNet.Name = "tspInterNet"
        Me.tspInterNet.Size = New System.Drawing.Size(138, 17)
        Me.tspInterNet.Text = "Internet disconnected"
        Me.tspInterNet.ToolTipText = "Internet is required for PMS Cloud System."
        Me.ToolStripStatusLabel5.BackgroundImage = My.Resources.Resources.header_bg
        Me.ToolStripStatusLabel5.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.ToolStripStatusLabel5.Name = "ToolStripStatusLabel5"
        Me.ToolStripStatusLabel5.Size = New System.Drawing.Size(10, 17)
        Me.ToolStripStatusLabel5.Text = " "
        Me.tssUser.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.tssUser.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.tssUser.Image = My.Resources.Resources.group
        Me.tssUser.Name = "tssUser"
        Me.tssUser.Size = New System.Drawing.Size(55, 17)
        Me.tssUser.Text = "User : "
        Me.ToolStripStatusLabel6.BackgroundImage = My.Resources.Resources.header_bg
        Me.ToolStripStatusLabel6.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.ToolStripStatusLabel6.Name = "ToolStripStatusLabel6"
        Me.ToolStripStatusLabel6.Size = New System.Drawing.Size(10, 17)
        Me.ToolStripStatusLabel6.Text = " "
        Me.tspDatabase.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tspDatabase.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.tspDatabase.Image = My.Resources.Resources._remotedb
        Me.tspDatabase.Name = "tspDatabase"
        Me.tspDatabase.Size = New System.Drawing.Size(71, 17)
        Me.tspDatabase.Text = "Database"
        Me.PanHome.Controls.Add(Me.TabControl1)
        Me.PanHome.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PanHome.Location = New System.Drawing.Point(0, 93)
        Me.PanHome.Name = "PanHome"
        Me.PanHome.Size = New System.Drawing.Size(957, 417)
        Me.PanHome.TabIndex = 17
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Controls.Add(Me.TabPage3)
        Me.TabControl1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.TabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl1.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TabControl1.Location = New System.Drawing.Point(0, 0)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(957, 417)
        Me.TabControl1.TabIndex = 0
        Me.TabPage1.Controls.Add(Me.Panel6)
        Me.TabPage1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.TabPage1.Location = New System.Drawing.Point(4, 27)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(949, 386)
        Me.TabPage1.TabIndex = 1
        Me.TabPage1.Text = " My Drive "
        Me.TabPage1.UseVisualStyleBackColor = True
        Me.Panel6.Controls.Add(Me.Label44)
        Me.Panel6.Controls.Add(Me.btnSearch)
        Me.Panel6.Controls.Add(Me.Panel8)
        Me.Panel6.Controls.Add(Me.Combo1)
        Me.Panel6.Controls.Add(Me.Panel7)
        Me.Panel6.Controls.Add(Me.Label42)
        Me.Panel6.Controls.Add(Me.dg1)
        Me.Panel6.Controls.Add(Me.Combo2)
        Me.Panel6.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel6.Location = New System.Drawing.Point(3, 3)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(943, 380)
        Me.Panel6.TabIndex = 1
        Me.Combo2.BackColor = System.Drawing.SystemColors.Window
        Me.Combo2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Combo2.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Combo2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Combo2.Location = New System.Drawing.Point(444, 5)
        Me.Combo2.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.Combo2.Name = "Combo2"
        Me.Combo2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Combo2.Size = New System.Drawing.Size(106, 24)
        Me.Combo2.TabIndex = 70
        Me.Combo2.Visible = False
        Me.Label44.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label44.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label44.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label44.ForeColor = System.Drawing.Color.Black
        Me.Label44.Location = New System.Drawing.Point(767, 3)
        Me.Label44.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label44.Name = "Label44"
        Me.Label44.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label44.Size = New System.Drawing.Size(171, 27)
        Me.Label44.TabIndex = 68
        Me.Label44.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Panel8.Controls.Add(Me.Command1)
        Me.Panel8.Controls.Add(Me.lbltotalr)
        Me.Panel8.Controls.Add(Me.Label32)
        Me.Panel8.Controls.Add(Me.Label33)
        Me.Panel8.Controls.Add(Me.lblUploadingSize1)
        Me.Panel8.Controls.Add(Me.Label37)
        Me.Panel8.Location = New System.Drawing.Point(0, 281)
        Me.Panel8.Name = "Panel8"
        Me.Panel8.Size = New System.Drawing.Size(640, 100)
        Me.Panel8.TabIndex = 20
        Me.lbltotalr.AutoSize = True
        Me.lbltotalr.BackColor = System.Drawing.Color.Transparent
        Me.lbltotalr.Cursor = System.Windows.Forms.Cursors.Default
        Me.lbltotalr.Font = New System.Drawing.Font("Segoe UI", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbltotalr.Location = New System.Drawing.Point(4, 3)
        Me.lbltotalr.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lbltotalr.Name = "lbltotalr"
        Me.lbltotalr.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lbltotalr.Size = New System.Drawing.Size(132, 20)
        Me.lbltotalr.TabIndex = 37
        Me.lbltotalr.Text = "Total 1 Files Found"
        Me.Label32.AutoSize = True
        Me.Label32.BackColor = System.Drawing.Color.Transparent
        Me.Label32.Font = New System.Drawing.Font("Segoe UI", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label32.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label32.Location = New System.Drawing.Point(203, 3)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(130, 20)
        Me.Label32.TabIndex = 14
        Me.Label32.Text = "Downloading Size"
        Me.Label33.AutoSize = True
        Me.Label33.BackColor = System.Drawing.Color.Transparent
        Me.Label33.Font = New System.Drawing.Font("Segoe UI", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label33.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label33.Location = New System.Drawing.Point(333, 3)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(12, 20)
        Me.Label33.TabIndex = 13
        Me.Label33.Text = ":"
        Me.lblUploadingSize1.BackColor = System.Drawing.Color.Transparent
        Me.lblUploadingSize1.Font = New System.Drawing.Font("Segoe UI", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblUploadingSize1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.lblUploadingSize1.Location = New System.Drawing.Point(341, 3)
        Me.lblUploadingSize1.Name = "lblUploadingSize1"
        Me.lblUploadingSize1.Size = New System.Drawing.Size(49, 19)
        Me.lblUploadingSize1.TabIndex = 7
        Me.lblUploadingSize1.Text = "0000"
        Me.lblUploadingSize1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label37.AutoSize = True
        Me.Label37.BackColor = System.Drawing.Color.Transparent
        Me.Label37.Font = New System.Drawing.Font("Segoe UI", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label37.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label37.Location = New System.Drawing.Point(395, 3)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(31, 20)
        Me.Label37.TabIndex = 10
        Me.Label37.Text = "MB"
        Me.Label37.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Combo1.BackColor = System.Drawing.SystemColors.Window
        Me.Combo1.CausesValidation = False
        Me.Combo1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Combo1.DropDownHeight = 240
        Me.Combo1.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Combo1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Combo1.IntegralHeight = False
        Me.Combo1.Location = New System.Drawing.Point(122, 4)
        Me.Combo1.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.Combo1.Name = "Combo1"
        Me.Combo1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Combo1.Size = New System.Drawing.Size(604, 26)
        Me.Combo1.TabIndex = 0
        Me.Panel7.BackColor = System.Drawing.Color.White
        Me.Panel7.BackgroundImage = My.Resources.Resources.Header
        Me.Panel7.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Panel7.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel7.Controls.Add(Me.Label34)
        Me.Panel7.Controls.Add(Me.Label35)
        Me.Panel7.Controls.Add(Me.Label31)
        Me.Panel7.Controls.Add(Me.Label36)
        Me.Panel7.Controls.Add(Me.Label38)
        Me.Panel7.Controls.Add(Me.Label39)
        Me.Panel7.Controls.Add(Me.Label40)
        Me.Panel7.Controls.Add(Me.Label41)
        Me.Panel7.Controls.Add(Me.Label43)
        Me.Panel7.Controls.Add(Me.lblSpaceFree1)
        Me.Panel7.Controls.Add(Me.lblSpaceUsed1)
        Me.Panel7.Controls.Add(Me.lblSpaceAlloted1)
        Me.Panel7.Controls.Add(Me.Label47)
        Me.Panel7.Location = New System.Drawing.Point(646, 281)
        Me.Panel7.Name = "Panel7"
        Me.Panel7.Size = New System.Drawing.Size(297, 100)
        Me.Panel7.TabIndex = 19
        Me.Label34.AutoSize = True
        Me.Label34.BackColor = System.Drawing.Color.Transparent
        Me.Label34.Font = New System.Drawing.Font("Segoe UI", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label34.ForeColor = System.Drawing.Color.White
        Me.Label34.Location = New System.Drawing.Point(119, 70)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(13, 20)
        Me.Label34.TabIndex = 13
        Me.Label34.Text = ":"
        Me.Label35.AutoSize = True
        Me.Label35.BackColor = System.Drawing.Color.Transparent
        Me.Label35.Font = New System.Drawing.Font("Segoe UI", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label35.ForeColor = System.Drawing.Color.White
        Me.Label35.Location = New System.Drawing.Point(119, 48)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(13, 20)
        Me.Label35.TabIndex = 12
        Me.Label35.Text = ":"
        Me.Label31.BackColor = System.Drawing.Color.FromArgb(CType(CType(15, Byte), Integer), CType(CType(37, Byte), Integer), CType(CType(63, Byte), Integer))
        Me.Label31.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold)
        Me.Label31.ForeColor = System.Drawing.Color.White
        Me.Label31.Location = New System.Drawing.Point(0, 0)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(301, 21)
        Me.Label31.TabIndex = 15
        Me.Label31.Text = "Cloud Space Information"
        Me.Label31.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label36.AutoSize = True
        Me.Label36.BackColor = System.Drawing.Color.Transparent
        Me.Label36.Font = New System.Drawing.Font("Segoe UI", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label36.ForeColor = System.Drawing.Color.White
        Me.Label36.Location = New System.Drawing.Point(119, 27)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(13, 20)
        Me.Label36.TabIndex = 11
        Me.Label36.Text = ":"
        Me.Label38.AutoSize = True
        Me.Label38.BackColor = System.Drawing.Color.Transparent
        Me.Label38.Font = New System.Drawing.Font("Segoe UI", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label38.ForeColor = System.Drawing.Color.Transparent
        Me.Label38.Location = New System.Drawing.Point(229, 70)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(31, 20)
        Me.Label38.TabIndex = 10
        Me.Label38.Text = "MB"
        Me.Label38.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label39.AutoSize = True
        Me.Label39.BackColor = System.Drawing.Color.Transparent
        Me.Label39.Font = New System.Drawing.Font("Segoe UI", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label39.ForeColor = System.Drawing.Color.Transparent
        Me.Label39.Location = New System.Drawing.Point(229, 48)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(31, 20)
        Me.Label39.TabIndex = 9
        Me.Label39.Text = "MB"
        Me.Label39.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label40.AutoSize = True
        Me.Label40.BackColor = System.Drawing.Color.Transparent
        Me.Label40.Font = New System.Drawing.Font("Segoe UI", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label40.ForeColor = System.Drawing.Color.Transparent
        Me.Label40.Location = New System.Drawing.Point(229, 27)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(31, 20)
        Me.Label40.TabIndex = 8
        Me.Label40.Text = "MB"
        Me.Label40.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label41.AutoSize = True
        Me.Label41.BackColor = System.Drawing.Color.Transparent
        Me.Label41.Font = New System.Drawing.Font("Segoe UI", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label41.ForeColor = System.Drawing.Color.Transparent
        Me.Label41.Location = New System.Drawing.Point(5, 70)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(37, 20)
        Me.Label41.TabIndex = 7
        Me.Label41.Text = "Free"
        Me.Label43.AutoSize = True
        Me.Label43.BackColor = System.Drawing.Color.Transparent
        Me.Label43.Font = New System.Drawing.Font("Segoe UI", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label43.ForeColor = System.Drawing.Color.Transparent
        Me.Label43.Location = New System.Drawing.Point(5, 48)
        Me.Label43.Name = "Label43"
        Me.Label43.Size = New System.Drawing.Size(42, 20)
        Me.Label43.TabIndex = 7
        Me.Label43.Text = "Used"
        Me.lblSpaceFree1.BackColor = System.Drawing.Color.Transparent
        Me.lblSpaceFree1.Font = New System.Drawing.Font("Segoe UI", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSpaceFree1.ForeColor = System.Drawing.Color.Transparent
        Me.lblSpaceFree1.Location = New System.Drawing.Point(149, 70)
        Me.lblSpaceFree1.Name = "lblSpaceFree1"
        Me.lblSpaceFree1.Size = New System.Drawing.Size(71, 19)
        Me.lblSpaceFree1.TabIndex = 7
        Me.lblSpaceFree1.Text = "0000"
        Me.lblSpaceFree1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblSpaceUsed1.BackColor = System.Drawing.Color.Transparent
        Me.lblSpaceUsed1.Font = New System.Drawing.Font("Segoe UI", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSpaceUsed1.ForeColor = System.Drawing.Color.Transparent
        Me.lblSpaceUsed1.Location = New System.Drawing.Point(149, 48)
        Me.lblSpaceUsed1.Name = "lblSpaceUsed1"
        Me.lblSpaceUsed1.Size = New System.Drawing.Size(71, 19)
        Me.lblSpaceUsed1.TabIndex = 7
        Me.lblSpaceUsed1.Text = "0000"
        Me.lblSpaceUsed1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblSpaceAlloted1.BackColor = System.Drawing.Color.Transparent
        Me.lblSpaceAlloted1.Font = New System.Drawing.Font("Segoe UI", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSpaceAlloted1.ForeColor = System.Drawing.Color.Transparent
        Me.lblSpaceAlloted1.Location = New System.Drawing.Point(149, 27)
        Me.lblSpaceAlloted1.Name = "lblSpaceAlloted1"
        Me.lblSpaceAlloted1.Size = New System.Drawing.Size(71, 19)
        Me.lblSpaceAlloted1.TabIndex = 7
        Me.lblSpaceAlloted1.Text = "0000"
        Me.lblSpaceAlloted1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label47.AutoSize = True
        Me.Label47.BackColor = System.Drawing.Color.Transparent
        Me.Label47.Font = New System.Drawing.Font("Segoe UI", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label47.ForeColor = System.Drawing.Color.Transparent
        Me.Label47.Location = New System.Drawing.Point(5, 27)
        Me.Label47.Name = "Label47"
        Me.Label47.Size = New System.Drawing.Size(58, 20)
        Me.Label47.TabIndex = 7
        Me.Label47.Text = "Alloted"
        Me.Label42.AutoSize = True
        Me.Label42.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label42.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label42.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label42.Location = New System.Drawing.Point(4, 4)
        Me.Label42.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label42.Name = "Label42"
        Me.Label42.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label42.Size = New System.Drawing.Size(120, 22)
        Me.Label42.TabIndex = 67
        Me.Label42.Text = "Restore As : "
        Me.Label42.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.dg1.AllowUserToAddRows = False
        Me.dg1.AllowUserToResizeRows = False
        Me.dg1.BackgroundColor = System.Drawing.Color.White
        Me.dg1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.dg1.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.EnableWithoutHeaderText
        Me.dg1.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dg1.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.dg1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dg1.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewCheckBoxColumn1, Me.DataGridViewTextBoxColumn1, Me.DataGridViewTextBoxColumn2, Me.DataGridViewTextBoxColumn3, Me.Column8, Me.DataGridViewImageColumn1, Me.DataGridViewTextBoxColumn5, Me.Column10})
        Me.dg1.Cursor = System.Windows.Forms.Cursors.Hand
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dg1.DefaultCellStyle = DataGridViewCellStyle2
        Me.dg1.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dg1.EnableHeadersVisualStyles = False
        Me.dg1.GridColor = System.Drawing.SystemColors.ControlLight
        Me.dg1.Location = New System.Drawing.Point(0, 33)
        Me.dg1.Name = "dg1"
        Me.dg1.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.dg1.RowHeadersVisible = False
        Me.dg1.RowTemplate.DefaultCellStyle.Font = New System.Drawing.Font("Calibri", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dg1.RowTemplate.DefaultCellStyle.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.dg1.RowTemplate.DefaultCellStyle.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.dg1.RowTemplate.DefaultCellStyle.SelectionForeColor = System.Drawing.Color.Blue
        Me.dg1.RowTemplate.Height = 31
        Me.dg1.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dg1.Size = New System.Drawing.Size(936, 239)
        Me.dg1.TabIndex = 2
        Me.DataGridViewCheckBoxColumn1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.DataGridViewCheckBoxColumn1.Frozen = True
        Me.DataGridViewCheckBoxColumn1.HeaderText = ""
        Me.DataGridViewCheckBoxColumn1.Name = "DataGridViewCheckBoxColumn1"
        Me.DataGridViewCheckBoxColumn1.Width = 25
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.DataGridViewTextBoxColumn1.DefaultCellStyle = DataGridViewCellStyle3
        Me.DataGridViewTextBoxColumn1.HeaderText = "Database For"
        Me.DataGridViewTextBoxColumn1.Name = "DataGridViewTextBoxColumn1"
        Me.DataGridViewTextBoxColumn1.Width = 355
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.DataGridViewTextBoxColumn2.DefaultCellStyle = DataGridViewCellStyle4
        Me.DataGridViewTextBoxColumn2.HeaderText = "Size (MB)"
        Me.DataGridViewTextBoxColumn2.Name = "DataGridViewTextBoxColumn2"
        Me.DataGridViewTextBoxColumn2.Width = 120
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.DataGridViewTextBoxColumn3.DefaultCellStyle = DataGridViewCellStyle5
        Me.DataGridViewTextBoxColumn3.HeaderText = "Last Inv Date"
        Me.DataGridViewTextBoxColumn3.Name = "DataGridViewTextBoxColumn3"
        Me.DataGridViewTextBoxColumn3.Width = 140
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.Column8.DefaultCellStyle = DataGridViewCellStyle6
        Me.Column8.HeaderText = "Last Inv Time"
        Me.Column8.Name = "Column8"
        Me.Column8.Width = 140
        Me.DataGridViewImageColumn1.HeaderText = ""
        Me.DataGridViewImageColumn1.Name = "DataGridViewImageColumn1"
        Me.DataGridViewImageColumn1.Width = 20
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.DataGridViewTextBoxColumn5.DefaultCellStyle = DataGridViewCellStyle7
        Me.DataGridViewTextBoxColumn5.HeaderText = "Lic No"
        Me.DataGridViewTextBoxColumn5.Name = "DataGridViewTextBoxColumn5"
        Me.DataGridViewTextBoxColumn5.Visible = False
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.Column10.DefaultCellStyle = DataGridViewCellStyle8
        Me.Column10.HeaderText = "File Name"
        Me.Column10.Name = "Column10"
        Me.Column10.Width = 130
        Me.TabPage2.Controls.Add(Me.Panel3)
        Me.TabPage2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.TabPage2.Location = New System.Drawing.Point(4, 27)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(949, 386)
        Me.TabPage2.TabIndex = 0
        Me.TabPage2.Text = " Upload Your Data "
        Me.TabPage2.UseVisualStyleBackColor = True
        Me.Panel3.Controls.Add(Me.Panel11)
        Me.Panel3.Controls.Add(Me.cbSelect)
        Me.Panel3.Controls.Add(Me.lblPassword)
        Me.Panel3.Controls.Add(Me.Panel5)
        Me.Panel3.Controls.Add(Me.pnlAlert)
        Me.Panel3.Controls.Add(Me.dg)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel3.Location = New System.Drawing.Point(3, 3)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(943, 380)
        Me.Panel3.TabIndex = 0
        Me.Panel11.Controls.Add(Me.btnAccept)
        Me.Panel11.Controls.Add(Me.Label24)
        Me.Panel11.Controls.Add(Me.Label25)
        Me.Panel11.Controls.Add(Me.Label3)
        Me.Panel11.Controls.Add(Me.lblTotalFiles)
        Me.Panel11.Controls.Add(Me.Label14)
        Me.Panel11.Controls.Add(Me.Label4)
        Me.Panel11.Controls.Add(Me.Label27)
        Me.Panel11.Controls.Add(Me.lblTotalIgnored)
        Me.Panel11.Controls.Add(Me.Label15)
        Me.Panel11.Controls.Add(Me.lblTotalFailed)
        Me.Panel11.Controls.Add(Me.lblTotalUploaded)
        Me.Panel11.Controls.Add(Me.lblUploadingSize)
        Me.Panel11.Location = New System.Drawing.Point(0, 281)
        Me.Panel11.Name = "Panel11"
        Me.Panel11.Size = New System.Drawing.Size(640, 100)
        Me.Panel11.TabIndex = 21
        Me.Label24.AutoSize = True
        Me.Label24.BackColor = System.Drawing.Color.Transparent
        Me.Label24.Font = New System.Drawing.Font("Segoe UI", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label24.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label24.Location = New System.Drawing.Point(203, 3)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(110, 20)
        Me.Label24.TabIndex = 14
        Me.Label24.Text = "Uploading Size"
        Me.Label25.AutoSize = True
        Me.Label25.BackColor = System.Drawing.Color.Transparent
        Me.Label25.Font = New System.Drawing.Font("Segoe UI", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label25.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label25.Location = New System.Drawing.Point(314, 3)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(12, 20)
        Me.Label25.TabIndex = 13
        Me.Label25.Text = ":"
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.White
        Me.Label3.Font = New System.Drawing.Font("Segoe UI", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(4, 3)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(82, 20)
        Me.Label3.TabIndex = 12
        Me.Label3.Text = "Total Files :"
        Me.Label14.AutoSize = True
        Me.Label14.BackColor = System.Drawing.Color.White
        Me.Label14.Font = New System.Drawing.Font("Segoe UI", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.Location = New System.Drawing.Point(470, 3)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(115, 20)
        Me.Label14.TabIndex = 15
        Me.Label14.Text = "Total Uploaded:"
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.White
        Me.Label4.Font = New System.Drawing.Font("Segoe UI", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(469, 24)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(101, 20)
        Me.Label4.TabIndex = 13
        Me.Label4.Text = "Total Ignored:"
        Me.Label27.AutoSize = True
        Me.Label27.BackColor = System.Drawing.Color.Transparent
        Me.Label27.Font = New System.Drawing.Font("Segoe UI", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label27.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label27.Location = New System.Drawing.Point(376, 3)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(31, 20)
        Me.Label27.TabIndex = 10
        Me.Label27.Text = "MB"
        Me.Label27.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label15.AutoSize = True
        Me.Label15.BackColor = System.Drawing.Color.White
        Me.Label15.Font = New System.Drawing.Font("Segoe UI", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.Location = New System.Drawing.Point(470, 46)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(88, 20)
        Me.Label15.TabIndex = 17
        Me.Label15.Text = "Total Failed:"
        Me.lblUploadingSize.BackColor = System.Drawing.Color.Transparent
        Me.lblUploadingSize.Font = New System.Drawing.Font("Segoe UI", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblUploadingSize.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.lblUploadingSize.Location = New System.Drawing.Point(322, 3)
        Me.lblUploadingSize.Name = "lblUploadingSize"
        Me.lblUploadingSize.Size = New System.Drawing.Size(49, 19)
        Me.lblUploadingSize.TabIndex = 7
        Me.lblUploadingSize.Text = "0000"
        Me.lblUploadingSize.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblPassword.AutoSize = True
        Me.lblPassword.Location = New System.Drawing.Point(585, 35)
        Me.lblPassword.Name = "lblPassword"
        Me.lblPassword.Size = New System.Drawing.Size(83, 18)
        Me.lblPassword.TabIndex = 18
        Me.lblPassword.Text = "lblPassword"
        Me.lblPassword.Visible = False
        Me.Panel5.BackColor = System.Drawing.Color.White
        Me.Panel5.BackgroundImage = My.Resources.Resources.Header
        Me.Panel5.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Panel5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel5.Controls.Add(Me.Label28)
        Me.Panel5.Controls.Add(Me.Label21)
        Me.Panel5.Controls.Add(Me.Label22)
        Me.Panel5.Controls.Add(Me.Label23)
        Me.Panel5.Controls.Add(Me.Label18)
        Me.Panel5.Controls.Add(Me.Label19)
        Me.Panel5.Controls.Add(Me.Label20)
        Me.Panel5.Controls.Add(Me.Label17)
        Me.Panel5.Controls.Add(Me.Label16)
        Me.Panel5.Controls.Add(Me.lblSpaceFree)
        Me.Panel5.Controls.Add(Me.lblSpaceUsed)
        Me.Panel5.Controls.Add(Me.lblSpaceAlloted)
        Me.Panel5.Controls.Add(Me.Label26)
        Me.Panel5.Location = New System.Drawing.Point(646, 281)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(297, 100)
        Me.Panel5.TabIndex = 19
        Me.Label28.BackColor = System.Drawing.Color.FromArgb(CType(CType(15, Byte), Integer), CType(CType(37, Byte), Integer), CType(CType(63, Byte), Integer))
        Me.Label28.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label28.ForeColor = System.Drawing.Color.White
        Me.Label28.Location = New System.Drawing.Point(0, 0)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(301, 21)
        Me.Label28.TabIndex = 15
        Me.Label28.Text = "Cloud Space Information"
        Me.Label28.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label21.AutoSize = True
        Me.Label21.BackColor = System.Drawing.Color.Transparent
        Me.Label21.Font = New System.Drawing.Font("Segoe UI", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label21.ForeColor = System.Drawing.Color.Transparent
        Me.Label21.Location = New System.Drawing.Point(119, 70)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(13, 20)
        Me.Label21.TabIndex = 13
        Me.Label21.Text = ":"
        Me.Label22.AutoSize = True
        Me.Label22.BackColor = System.Drawing.Color.Transparent
        Me.Label22.Font = New System.Drawing.Font("Segoe UI", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label22.ForeColor = System.Drawing.Color.Transparent
        Me.Label22.Location = New System.Drawing.Point(119, 48)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(13, 20)
        Me.Label22.TabIndex = 12
        Me.Label22.Text = ":"
        Me.Label23.AutoSize = True
        Me.Label23.BackColor = System.Drawing.Color.Transparent
        Me.Label23.Font = New System.Drawing.Font("Segoe UI", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label23.ForeColor = System.Drawing.Color.Transparent
        Me.Label23.Location = New System.Drawing.Point(119, 27)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(13, 20)
        Me.Label23.TabIndex = 11
        Me.Label23.Text = ":"
        Me.Label18.AutoSize = True
        Me.Label18.BackColor = System.Drawing.Color.Transparent
        Me.Label18.Font = New System.Drawing.Font("Segoe UI", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.ForeColor = System.Drawing.Color.Transparent
        Me.Label18.Location = New System.Drawing.Point(229, 70)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(31, 20)
        Me.Label18.TabIndex = 10
        Me.Label18.Text = "MB"
        Me.Label18.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label19.AutoSize = True
        Me.Label19.BackColor = System.Drawing.Color.Transparent
        Me.Label19.Font = New System.Drawing.Font("Segoe UI", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.ForeColor = System.Drawing.Color.Transparent
        Me.Label19.Location = New System.Drawing.Point(229, 48)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(31, 20)
        Me.Label19.TabIndex = 9
        Me.Label19.Text = "MB"
        Me.Label19.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label20.AutoSize = True
        Me.Label20.BackColor = System.Drawing.Color.Transparent
        Me.Label20.Font = New System.Drawing.Font("Segoe UI", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.ForeColor = System.Drawing.Color.Transparent
        Me.Label20.Location = New System.Drawing.Point(229, 27)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(31, 20)
        Me.Label20.TabIndex = 8
        Me.Label20.Text = "MB"
        Me.Label20.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label17.AutoSize = True
        Me.Label17.BackColor = System.Drawing.Color.Transparent
        Me.Label17.Font = New System.Drawing.Font("Segoe UI", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.ForeColor = System.Drawing.Color.Transparent
        Me.Label17.Location = New System.Drawing.Point(5, 70)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(37, 20)
        Me.Label17.TabIndex = 7
        Me.Label17.Text = "Free"
        Me.Label16.AutoSize = True
        Me.Label16.BackColor = System.Drawing.Color.Transparent
        Me.Label16.Font = New System.Drawing.Font("Segoe UI", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.ForeColor = System.Drawing.Color.Transparent
        Me.Label16.Location = New System.Drawing.Point(5, 48)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(42, 20)
        Me.Label16.TabIndex = 7
        Me.Label16.Text = "Used"
        Me.lblSpaceFree.BackColor = System.Drawing.Color.Transparent
        Me.lblSpaceFree.Font = New System.Drawing.Font("Segoe UI", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSpaceFree.ForeColor = System.Drawing.Color.Transparent
        Me.lblSpaceFree.Location = New System.Drawing.Point(149, 70)
        Me.lblSpaceFree.Name = "lblSpaceFree"
        Me.lblSpaceFree.Size = New System.Drawing.Size(71, 19)
        Me.lblSpaceFree.TabIndex = 7
        Me.lblSpaceFree.Text = "0000"
        Me.lblSpaceFree.TextAlign = System.Drawing.ContentAlignment.MiddleRight
    End Sub

End Class
