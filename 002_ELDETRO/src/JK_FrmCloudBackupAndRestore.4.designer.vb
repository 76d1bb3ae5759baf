Partial Class JK_FrmCloudBackupAndRestore
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentPart4()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(JK_FrmCloudBackupAndRestore))
        Me.Label89.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lbmnosentotp_apwdp.AutoSize = True
        Me.lbmnosentotp_apwdp.BackColor = System.Drawing.Color.Transparent
        Me.lbmnosentotp_apwdp.Cursor = System.Windows.Forms.Cursors.Default
        Me.lbmnosentotp_apwdp.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbmnosentotp_apwdp.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.lbmnosentotp_apwdp.Location = New System.Drawing.Point(162, 79)
        Me.lbmnosentotp_apwdp.Name = "lbmnosentotp_apwdp"
        Me.lbmnosentotp_apwdp.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lbmnosentotp_apwdp.Size = New System.Drawing.Size(187, 16)
        Me.lbmnosentotp_apwdp.TabIndex = 107
        Me.lbmnosentotp_apwdp.Text = "An OTP has sent to  *******555"
        '
        'lbemailsentotp_apwdp
        '
        Me.lbemailsentotp_apwdp.AutoSize = True
        Me.lbemailsentotp_apwdp.BackColor = System.Drawing.Color.Transparent
        Me.lbemailsentotp_apwdp.Cursor = System.Windows.Forms.Cursors.Default
        Me.lbemailsentotp_apwdp.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbemailsentotp_apwdp.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.lbemailsentotp_apwdp.Location = New System.Drawing.Point(162, 100)
        Me.lbemailsentotp_apwdp.Name = "lbemailsentotp_apwdp"
        Me.lbemailsentotp_apwdp.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lbemailsentotp_apwdp.Size = New System.Drawing.Size(226, 16)
        Me.lbemailsentotp_apwdp.TabIndex = 108
        Me.lbemailsentotp_apwdp.Text = "An OTP has sent to  **ab@mail.example"
        '
        'MenuStrip5
        '
        Me.MenuStrip5.BackColor = System.Drawing.Color.Transparent
        Me.MenuStrip5.Dock = System.Windows.Forms.DockStyle.None
        Me.MenuStrip5.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem21})
        Me.MenuStrip5.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow
        Me.MenuStrip5.Location = New System.Drawing.Point(714, 10)
        Me.MenuStrip5.Name = "MenuStrip5"
        Me.MenuStrip5.RenderMode = System.Windows.Forms.ToolStripRenderMode.Professional
        Me.MenuStrip5.Size = New System.Drawing.Size(36, 24)
        Me.MenuStrip5.TabIndex = 95
        Me.MenuStrip5.Text = "MenuStrip5"
        '
        'ToolStripMenuItem21
        '
        Me.ToolStripMenuItem21.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.homeToolStripMenuItem2, Me.ToolStripMenuItem23, Me.RenewalToolStripMenuItem2})
        Me.ToolStripMenuItem21.Image = My.Resources.Resources.qa_icon
        Me.ToolStripMenuItem21.Name = "ToolStripMenuItem21"
        Me.ToolStripMenuItem21.Size = New System.Drawing.Size(28, 20)
        '
        'homeToolStripMenuItem2
        '
        Me.homeToolStripMenuItem2.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.homeToolStripMenuItem2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.homeToolStripMenuItem2.Image = My.Resources.Resources.home
        Me.homeToolStripMenuItem2.Name = "homeToolStripMenuItem2"
        Me.homeToolStripMenuItem2.Size = New System.Drawing.Size(123, 22)
        Me.homeToolStripMenuItem2.Text = "&Home"
        '
        'ToolStripMenuItem23
        '
        Me.ToolStripMenuItem23.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ChangePasswordToolStripMenuItem2, Me.RemovePasswordProtectionToolStripMenuItem2, Me.ApplyPasswordProtectionToolStripMenuItem2})
        Me.ToolStripMenuItem23.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ToolStripMenuItem23.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.ToolStripMenuItem23.Image = My.Resources.Resources.icon18_wrench_allbkg
        Me.ToolStripMenuItem23.Name = "ToolStripMenuItem23"
        Me.ToolStripMenuItem23.Size = New System.Drawing.Size(123, 22)
        Me.ToolStripMenuItem23.Text = "&Settings"
        '
        'ChangePasswordToolStripMenuItem2
        '
        Me.ChangePasswordToolStripMenuItem2.Name = "ChangePasswordToolStripMenuItem2"
        Me.ChangePasswordToolStripMenuItem2.Size = New System.Drawing.Size(246, 22)
        Me.ChangePasswordToolStripMenuItem2.Text = "Change Password"
        '
        'RemovePasswordProtectionToolStripMenuItem2
        '
        Me.RemovePasswordProtectionToolStripMenuItem2.Name = "RemovePasswordProtectionToolStripMenuItem2"
        Me.RemovePasswordProtectionToolStripMenuItem2.Size = New System.Drawing.Size(246, 22)
        Me.RemovePasswordProtectionToolStripMenuItem2.Text = "Remove Password Protection"
        '
        'ApplyPasswordProtectionToolStripMenuItem2
        '
        Me.ApplyPasswordProtectionToolStripMenuItem2.Name = "ApplyPasswordProtectionToolStripMenuItem2"
        Me.ApplyPasswordProtectionToolStripMenuItem2.Size = New System.Drawing.Size(246, 22)
        Me.ApplyPasswordProtectionToolStripMenuItem2.Text = "Apply Password Protection"
        '
        'RenewalToolStripMenuItem2
        '
        Me.RenewalToolStripMenuItem2.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RenewalToolStripMenuItem2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.RenewalToolStripMenuItem2.Image = My.Resources.Resources.renewal
        Me.RenewalToolStripMenuItem2.Name = "RenewalToolStripMenuItem2"
        Me.RenewalToolStripMenuItem2.Size = New System.Drawing.Size(123, 22)
        Me.RenewalToolStripMenuItem2.Text = "&Renewal"
        '
        'GBoxChangePwd
        '
        Me.GBoxChangePwd.BackColor = System.Drawing.Color.Transparent
        Me.GBoxChangePwd.Controls.Add(Me.GroupBox3)
        Me.GBoxChangePwd.Controls.Add(Me.GroupBox2)
        Me.GBoxChangePwd.Controls.Add(Me.MenuStrip3)
        Me.GBoxChangePwd.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(112, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.GBoxChangePwd.Location = New System.Drawing.Point(15, 15)
        Me.GBoxChangePwd.Name = "GBoxChangePwd"
        Me.GBoxChangePwd.Size = New System.Drawing.Size(80, 120)
        Me.GBoxChangePwd.TabIndex = 44
        Me.GBoxChangePwd.TabStop = False
        Me.GBoxChangePwd.Text = "Change Password"
        Me.GBoxChangePwd.Visible = False
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.Label70)
        Me.GroupBox3.Controls.Add(Me.txtpwdnew_cpwd)
        Me.GroupBox3.Controls.Add(Me.LbStatus_cpwd)
        Me.GroupBox3.Controls.Add(Me.Label69)
        Me.GroupBox3.Controls.Add(Me.btnaccept_cpwd)
        Me.GroupBox3.Controls.Add(Me.txtrepwd_cpwd)
        Me.GroupBox3.Controls.Add(Me.txtotp_cpwd)
        Me.GroupBox3.Controls.Add(Me.Label67)
        Me.GroupBox3.Location = New System.Drawing.Point(115, 175)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(470, 144)
        Me.GroupBox3.TabIndex = 112
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Change Password With OTP"
        '
        'Label70
        '
        Me.Label70.AutoSize = True
        Me.Label70.BackColor = System.Drawing.Color.Transparent
        Me.Label70.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label70.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label70.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label70.Location = New System.Drawing.Point(13, 25)
        Me.Label70.Name = "Label70"
        Me.Label70.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label70.Size = New System.Drawing.Size(154, 18)
        Me.Label70.TabIndex = 102
        Me.Label70.Text = "Enter New Password"
        Me.Label70.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LbStatus_cpwd
        '
        Me.LbStatus_cpwd.AutoSize = True
        Me.LbStatus_cpwd.BackColor = System.Drawing.Color.White
        Me.LbStatus_cpwd.Cursor = System.Windows.Forms.Cursors.Default
        Me.LbStatus_cpwd.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LbStatus_cpwd.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(102, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.LbStatus_cpwd.Image = My.Resources.Resources.pin
        Me.LbStatus_cpwd.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.LbStatus_cpwd.Location = New System.Drawing.Point(218, 115)
        Me.LbStatus_cpwd.Name = "LbStatus_cpwd"
        Me.LbStatus_cpwd.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LbStatus_cpwd.Size = New System.Drawing.Size(248, 18)
        Me.LbStatus_cpwd.TabIndex = 110
        Me.LbStatus_cpwd.Text = "     Password changed successfully"
        Me.LbStatus_cpwd.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.LbStatus_cpwd.Visible = False
        '
        'Label69
        '
        Me.Label69.AutoSize = True
        Me.Label69.BackColor = System.Drawing.Color.Transparent
        Me.Label69.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label69.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label69.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label69.Location = New System.Drawing.Point(243, 27)
        Me.Label69.Name = "Label69"
        Me.Label69.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label69.Size = New System.Drawing.Size(183, 18)
        Me.Label69.TabIndex = 103
        Me.Label69.Text = "Re- Enter New Password"
        Me.Label69.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label67
        '
        Me.Label67.AutoSize = True
        Me.Label67.BackColor = System.Drawing.Color.Transparent
        Me.Label67.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label67.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label67.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label67.Location = New System.Drawing.Point(17, 78)
        Me.Label67.Name = "Label67"
        Me.Label67.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label67.Size = New System.Drawing.Size(81, 18)
        Me.Label67.TabIndex = 105
        Me.Label67.Text = "Enter OTP"
        Me.Label67.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.Label65)
        Me.GroupBox2.Controls.Add(Me.txtlicno_cpwd)
        Me.GroupBox2.Controls.Add(Me.btnRequestOTP_cpwd)
        Me.GroupBox2.Controls.Add(Me.lbmnosentotp_cpw)
        Me.GroupBox2.Controls.Add(Me.lbemailsentotp_cpw)
        Me.GroupBox2.Location = New System.Drawing.Point(115, 34)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(470, 122)
        Me.GroupBox2.TabIndex = 111
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Get OTP"
        '
        'Label65
        '
        Me.Label65.AutoSize = True
        Me.Label65.BackColor = System.Drawing.Color.Transparent
        Me.Label65.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label65.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label65.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label65.Location = New System.Drawing.Point(13, 25)
        Me.Label65.Name = "Label65"
        Me.Label65.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label65.Size = New System.Drawing.Size(87, 18)
        Me.Label65.TabIndex = 39
        Me.Label65.Text = "License No"
        Me.Label65.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lbmnosentotp_cpw
        '
        Me.lbmnosentotp_cpw.AutoSize = True
        Me.lbmnosentotp_cpw.BackColor = System.Drawing.Color.Transparent
        Me.lbmnosentotp_cpw.Cursor = System.Windows.Forms.Cursors.Default
        Me.lbmnosentotp_cpw.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbmnosentotp_cpw.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.lbmnosentotp_cpw.Location = New System.Drawing.Point(162, 79)
        Me.lbmnosentotp_cpw.Name = "lbmnosentotp_cpw"
        Me.lbmnosentotp_cpw.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lbmnosentotp_cpw.Size = New System.Drawing.Size(187, 16)
        Me.lbmnosentotp_cpw.TabIndex = 107
        Me.lbmnosentotp_cpw.Text = "An OTP has sent to  *******555"
        '
        'lbemailsentotp_cpw
        '
        Me.lbemailsentotp_cpw.AutoSize = True
        Me.lbemailsentotp_cpw.BackColor = System.Drawing.Color.Transparent
        Me.lbemailsentotp_cpw.Cursor = System.Windows.Forms.Cursors.Default
        Me.lbemailsentotp_cpw.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbemailsentotp_cpw.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.lbemailsentotp_cpw.Location = New System.Drawing.Point(162, 100)
        Me.lbemailsentotp_cpw.Name = "lbemailsentotp_cpw"
        Me.lbemailsentotp_cpw.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lbemailsentotp_cpw.Size = New System.Drawing.Size(226, 16)
        Me.lbemailsentotp_cpw.TabIndex = 108
        Me.lbemailsentotp_cpw.Text = "An OTP has sent to  **ab@mail.example"
        '
        'MenuStrip3
        '
        Me.MenuStrip3.BackColor = System.Drawing.Color.Transparent
        Me.MenuStrip3.Dock = System.Windows.Forms.DockStyle.None
        Me.MenuStrip3.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem5})
        Me.MenuStrip3.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow
        Me.MenuStrip3.Location = New System.Drawing.Point(714, 10)
        Me.MenuStrip3.Name = "MenuStrip3"
        Me.MenuStrip3.RenderMode = System.Windows.Forms.ToolStripRenderMode.Professional
        Me.MenuStrip3.Size = New System.Drawing.Size(36, 24)
        Me.MenuStrip3.TabIndex = 95
        Me.MenuStrip3.Text = "MenuStrip3"
        '
        'ToolStripMenuItem5
        '
        Me.ToolStripMenuItem5.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.homeToolStripMenuItem1, Me.ToolStripMenuItem7, Me.RenewalToolStripMenuItem1})
        Me.ToolStripMenuItem5.Image = My.Resources.Resources.qa_icon
        Me.ToolStripMenuItem5.Name = "ToolStripMenuItem5"
        Me.ToolStripMenuItem5.Size = New System.Drawing.Size(28, 20)
        '
        'homeToolStripMenuItem1
        '
        Me.homeToolStripMenuItem1.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.homeToolStripMenuItem1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.homeToolStripMenuItem1.Image = My.Resources.Resources.home
        Me.homeToolStripMenuItem1.Name = "homeToolStripMenuItem1"
        Me.homeToolStripMenuItem1.Size = New System.Drawing.Size(123, 22)
        Me.homeToolStripMenuItem1.Text = "&Home"
        '
        'ToolStripMenuItem7
        '
        Me.ToolStripMenuItem7.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ChangePasswordToolStripMenuItem1, Me.RemovePasswordProtectionToolStripMenuItem1, Me.ApplyPasswordProtectionToolStripMenuItem1})
        Me.ToolStripMenuItem7.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ToolStripMenuItem7.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.ToolStripMenuItem7.Image = My.Resources.Resources.icon18_wrench_allbkg
        Me.ToolStripMenuItem7.Name = "ToolStripMenuItem7"
        Me.ToolStripMenuItem7.Size = New System.Drawing.Size(123, 22)
        Me.ToolStripMenuItem7.Text = "&Settings"
        '
        'ChangePasswordToolStripMenuItem1
        '
        Me.ChangePasswordToolStripMenuItem1.Name = "ChangePasswordToolStripMenuItem1"
        Me.ChangePasswordToolStripMenuItem1.Size = New System.Drawing.Size(246, 22)
        Me.ChangePasswordToolStripMenuItem1.Text = "Change Password"
        '
        'RemovePasswordProtectionToolStripMenuItem1
        '
        Me.RemovePasswordProtectionToolStripMenuItem1.Name = "RemovePasswordProtectionToolStripMenuItem1"
        Me.RemovePasswordProtectionToolStripMenuItem1.Size = New System.Drawing.Size(246, 22)
        Me.RemovePasswordProtectionToolStripMenuItem1.Text = "Remove Password Protection"
        '
        'ApplyPasswordProtectionToolStripMenuItem1
        '
        Me.ApplyPasswordProtectionToolStripMenuItem1.Name = "ApplyPasswordProtectionToolStripMenuItem1"
        Me.ApplyPasswordProtectionToolStripMenuItem1.Size = New System.Drawing.Size(246, 22)
        Me.ApplyPasswordProtectionToolStripMenuItem1.Text = "Apply Password Protection"
        '
        'RenewalToolStripMenuItem1
        '
        Me.RenewalToolStripMenuItem1.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RenewalToolStripMenuItem1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.RenewalToolStripMenuItem1.Image = My.Resources.Resources.renewal
        Me.RenewalToolStripMenuItem1.Name = "RenewalToolStripMenuItem1"
        Me.RenewalToolStripMenuItem1.Size = New System.Drawing.Size(123, 22)
        Me.RenewalToolStripMenuItem1.Text = "&Renewal"
        '
        'GbActivateCdrive
        '
        Me.GbActivateCdrive.BackColor = System.Drawing.Color.Transparent
        Me.GbActivateCdrive.Controls.Add(Me.GroupBox4)
        Me.GbActivateCdrive.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(112, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.GbActivateCdrive.Location = New System.Drawing.Point(243, 19)
        Me.GbActivateCdrive.Name = "GbActivateCdrive"
        Me.GbActivateCdrive.Size = New System.Drawing.Size(82, 66)
        Me.GbActivateCdrive.TabIndex = 47
        Me.GbActivateCdrive.TabStop = False
        Me.GbActivateCdrive.Text = "Activate PMS Cloud Drive"
        Me.GbActivateCdrive.Visible = False
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.GboxPay)
        Me.GroupBox4.Controls.Add(Me.pnlmore)
        Me.GroupBox4.Controls.Add(Me.TxtCupCode)
        Me.GroupBox4.Controls.Add(Me.txtamt)
        Me.GroupBox4.Controls.Add(Me.Txtpno1)
        Me.GroupBox4.Controls.Add(Me.LbexoiredStatus)
        Me.GroupBox4.Controls.Add(Me.lbmore)
        Me.GroupBox4.Controls.Add(Me.Label81)
        Me.GroupBox4.Controls.Add(Me.Label75)
        Me.GroupBox4.Controls.Add(Me.GboxTrial)
        Me.GroupBox4.Location = New System.Drawing.Point(120, 34)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(496, 305)
        Me.GroupBox4.TabIndex = 112
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Activate Now"
        '
        'GboxPay
        '
        Me.GboxPay.Controls.Add(Me.Label85)
        Me.GboxPay.Controls.Add(Me.btnPayNow)
        Me.GboxPay.Location = New System.Drawing.Point(25, 179)
        Me.GboxPay.Name = "GboxPay"
        Me.GboxPay.Size = New System.Drawing.Size(443, 115)
        Me.GboxPay.TabIndex = 118
        Me.GboxPay.TabStop = False
        '
        'Label85
        '
        Me.Label85.BackColor = System.Drawing.Color.Transparent
        Me.Label85.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label85.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label85.ForeColor = System.Drawing.Color.FromArgb(CType(CType(50, Byte), Integer), CType(CType(50, Byte), Integer), CType(CType(50, Byte), Integer))
        Me.Label85.Location = New System.Drawing.Point(21, 22)
        Me.Label85.Name = "Label85"
        Me.Label85.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label85.Size = New System.Drawing.Size(391, 38)
        Me.Label85.TabIndex = 112
        Me.Label85.Text = "1 GB Storage, Unlimited Access, Unlimited Drives" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Rs 3750 Per Ye" &
    "ar"
        '
        'pnlmore
        '
        Me.pnlmore.BackColor = System.Drawing.SystemColors.Window
        Me.pnlmore.Controls.Add(Me.txtmore)
        Me.pnlmore.Location = New System.Drawing.Point(479, 26)
        Me.pnlmore.Name = "pnlmore"
        Me.pnlmore.Size = New System.Drawing.Size(8, 6)
        Me.pnlmore.TabIndex = 113
        Me.pnlmore.Text = "http://localhost:6704/Brilelio-ASPX.ORG_160519/service.asmx?wsdl"
        Me.pnlmore.Visible = False
        '
        'txtmore
        '
        Me.txtmore.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtmore.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtmore.Location = New System.Drawing.Point(13, 9)
        Me.txtmore.Multiline = True
        Me.txtmore.Name = "txtmore"
        Me.txtmore.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtmore.Size = New System.Drawing.Size(466, 222)
        Me.txtmore.TabIndex = 0
        Me.txtmore.Text = resources.GetString("txtmore.Text")
        '
        'TxtCupCode
        '
        Me.TxtCupCode.Location = New System.Drawing.Point(240, 317)
        Me.TxtCupCode.Name = "TxtCupCode"
        Me.TxtCupCode.Size = New System.Drawing.Size(16, 20)
        Me.TxtCupCode.TabIndex = 116
        Me.TxtCupCode.Visible = False
        '
        'txtamt
        '
        Me.txtamt.Location = New System.Drawing.Point(240, 315)
        Me.txtamt.Name = "txtamt"
        Me.txtamt.Size = New System.Drawing.Size(16, 20)
        Me.txtamt.TabIndex = 115
        Me.txtamt.Visible = False
        '
        'Txtpno1
        '
        Me.Txtpno1.Location = New System.Drawing.Point(354, 317)
        Me.Txtpno1.Name = "Txtpno1"
        Me.Txtpno1.Size = New System.Drawing.Size(16, 20)
        Me.Txtpno1.TabIndex = 114
        Me.Txtpno1.Visible = False
        '
        'LbexoiredStatus
        '
        Me.LbexoiredStatus.AutoSize = True
        Me.LbexoiredStatus.BackColor = System.Drawing.Color.Transparent
        Me.LbexoiredStatus.Cursor = System.Windows.Forms.Cursors.Default
        Me.LbexoiredStatus.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LbexoiredStatus.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.LbexoiredStatus.Location = New System.Drawing.Point(17, 53)
        Me.LbexoiredStatus.Name = "LbexoiredStatus"
        Me.LbexoiredStatus.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LbexoiredStatus.Size = New System.Drawing.Size(222, 18)
        Me.LbexoiredStatus.TabIndex = 113
        Me.LbexoiredStatus.Text = "Kindly Renew Your Cloud Drive"
        Me.LbexoiredStatus.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label81
        '
        Me.Label81.AutoSize = True
        Me.Label81.BackColor = System.Drawing.Color.Transparent
        Me.Label81.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label81.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label81.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label81.Location = New System.Drawing.Point(17, 78)
        Me.Label81.Name = "Label81"
        Me.Label81.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label81.Size = New System.Drawing.Size(138, 16)
        Me.Label81.TabIndex = 111
        Me.Label81.Text = "Start PMS Cloud Drive"
        Me.Label81.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label75
        '
        Me.Label75.AutoSize = True
        Me.Label75.BackColor = System.Drawing.Color.Transparent
        Me.Label75.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label75.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label75.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label75.Location = New System.Drawing.Point(17, 26)
        Me.Label75.Name = "Label75"
        Me.Label75.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label75.Size = New System.Drawing.Size(334, 16)
        Me.Label75.TabIndex = 105
        Me.Label75.Text = "Keep Your Data On PMS Cloud Drive Safe And Secured."
        Me.Label75.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'GboxTrial
        '
        Me.GboxTrial.Controls.Add(Me.btnTrial)
        Me.GboxTrial.Location = New System.Drawing.Point(25, 105)
        Me.GboxTrial.Name = "GboxTrial"
        Me.GboxTrial.Size = New System.Drawing.Size(443, 67)
        Me.GboxTrial.TabIndex = 117
        Me.GboxTrial.TabStop = False
        '
        'GBRenewal
        '
        Me.GBRenewal.BackColor = System.Drawing.Color.Transparent
        Me.GBRenewal.Controls.Add(Me.GroupBox11)
        Me.GBRenewal.Controls.Add(Me.MenuStrip6)
        Me.GBRenewal.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(112, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.GBRenewal.Location = New System.Drawing.Point(472, 22)
        Me.GBRenewal.Name = "GBRenewal"
        Me.GBRenewal.Size = New System.Drawing.Size(84, 66)
        Me.GBRenewal.TabIndex = 49
        Me.GBRenewal.TabStop = False
        Me.GBRenewal.Text = "Renewal PMS Cloud Drive"
        Me.GBRenewal.Visible = False
        '
        'GroupBox11
        '
        Me.GroupBox11.Controls.Add(Me.GroupBox1)
        Me.GroupBox11.Controls.Add(Me.Panelmore)
        Me.GroupBox11.Controls.Add(Me.Label90)
        Me.GroupBox11.Controls.Add(Me.Label87)
        Me.GroupBox11.Controls.Add(Me.Label91)
        Me.GroupBox11.Location = New System.Drawing.Point(120, 34)
        Me.GroupBox11.Name = "GroupBox11"
        Me.GroupBox11.Size = New System.Drawing.Size(496, 305)
        Me.GroupBox11.TabIndex = 112
        Me.GroupBox11.TabStop = False
        Me.GroupBox11.Text = "Renewal Now"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.btnRenewalPay)
        Me.GroupBox1.Controls.Add(Me.Label80)
        Me.GroupBox1.Location = New System.Drawing.Point(25, 111)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(443, 139)
        Me.GroupBox1.TabIndex = 119
        Me.GroupBox1.TabStop = False
        '
        'Label80
        '
        Me.Label80.BackColor = System.Drawing.Color.Transparent
        Me.Label80.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label80.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label80.ForeColor = System.Drawing.Color.FromArgb(CType(CType(50, Byte), Integer), CType(CType(50, Byte), Integer), CType(CType(50, Byte), Integer))
        Me.Label80.Location = New System.Drawing.Point(21, 36)
        Me.Label80.Name = "Label80"
        Me.Label80.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label80.Size = New System.Drawing.Size(391, 38)
        Me.Label80.TabIndex = 112
        Me.Label80.Text = "1 GB Storage, Unlimited Access, Unlimited Drives" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Rs 3750 Per Ye" &
    "ar"
        '
        'Panelmore
        '
        Me.Panelmore.BackColor = System.Drawing.SystemColors.Window
        Me.Panelmore.Controls.Add(Me.TextBox1)
        Me.Panelmore.Location = New System.Drawing.Point(244, 16)
        Me.Panelmore.Name = "Panelmore"
        Me.Panelmore.Size = New System.Drawing.Size(8, 6)
        Me.Panelmore.TabIndex = 114
        Me.Panelmore.Text = "http://localhost:6704/Brilelio-ASPX.ORG_160519/service.asmx?wsdl"
        Me.Panelmore.Visible = False
        '
        'TextBox1
        '
        Me.TextBox1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TextBox1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox1.Location = New System.Drawing.Point(13, 9)
        Me.TextBox1.Multiline = True
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TextBox1.Size = New System.Drawing.Size(466, 222)
        Me.TextBox1.TabIndex = 0
        Me.TextBox1.Text = resources.GetString("TextBox1.Text")
        '
        'Label87
        '
        Me.Label87.AutoSize = True
        Me.Label87.BackColor = System.Drawing.Color.Transparent
        Me.Label87.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label87.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label87.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label87.Location = New System.Drawing.Point(17, 61)
        Me.Label87.Name = "Label87"
        Me.Label87.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label87.Size = New System.Drawing.Size(166, 18)
        Me.Label87.TabIndex = 111
        Me.Label87.Text = "Start PMS Cloud Drive"
        Me.Label87.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label91
        '
        Me.Label91.AutoSize = True
        Me.Label91.BackColor = System.Drawing.Color.Transparent
        Me.Label91.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label91.Font = New System.Drawing.Font("Arial", 9.75!)
        Me.Label91.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label91.Location = New System.Drawing.Point(17, 26)
        Me.Label91.Name = "Label91"
        Me.Label91.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label91.Size = New System.Drawing.Size(334, 16)
        Me.Label91.TabIndex = 105
        Me.Label91.Text = "Keep Your Data On PMS Cloud Drive Safe And Secured."
        Me.Label91.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'MenuStrip6
        '
        Me.MenuStrip6.BackColor = System.Drawing.Color.Transparent
        Me.MenuStrip6.Dock = System.Windows.Forms.DockStyle.None
        Me.MenuStrip6.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.HomeMenuItem1})
        Me.MenuStrip6.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow
        Me.MenuStrip6.Location = New System.Drawing.Point(515, 9)
        Me.MenuStrip6.Name = "MenuStrip6"
        Me.MenuStrip6.Size = New System.Drawing.Size(79, 25)
        Me.MenuStrip6.TabIndex = 113
        Me.MenuStrip6.Text = "MenuStrip1"
        '
        'HomeMenuItem1
        '
        Me.HomeMenuItem1.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HomeMenuItem1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.HomeMenuItem1.Image = My.Resources.Resources.home
        Me.HomeMenuItem1.Name = "HomeMenuItem1"
        Me.HomeMenuItem1.Size = New System.Drawing.Size(71, 21)
        Me.HomeMenuItem1.Text = "&Home"
        '
        'GbnoInternet
        '
        Me.GbnoInternet.BackColor = System.Drawing.Color.Transparent
        Me.GbnoInternet.Controls.Add(Me.PictureBox4)
        Me.GbnoInternet.Controls.Add(Me.GroupBox14)
        Me.GbnoInternet.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(112, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.GbnoInternet.Location = New System.Drawing.Point(227, 102)
        Me.GbnoInternet.Name = "GbnoInternet"
        Me.GbnoInternet.Size = New System.Drawing.Size(82, 124)
        Me.GbnoInternet.TabIndex = 53
        Me.GbnoInternet.TabStop = False
        Me.GbnoInternet.Text = "Your Network"
        Me.GbnoInternet.Visible = False
        '
        'PictureBox4
        '
        Me.PictureBox4.Image = My.Resources.Resources.loading
        Me.PictureBox4.Location = New System.Drawing.Point(348, 224)
        Me.PictureBox4.Name = "PictureBox4"
        Me.PictureBox4.Size = New System.Drawing.Size(22, 20)
        Me.PictureBox4.TabIndex = 41
        Me.PictureBox4.TabStop = False
        '
        'GroupBox14
        '
        Me.GroupBox14.Controls.Add(Me.PictureBox3)
        Me.GroupBox14.Controls.Add(Me.lbinternetCon)
        Me.GroupBox14.Location = New System.Drawing.Point(115, 124)
        Me.GroupBox14.Name = "GroupBox14"
        Me.GroupBox14.Size = New System.Drawing.Size(470, 89)
        Me.GroupBox14.TabIndex = 112
        Me.GroupBox14.TabStop = False
        Me.GroupBox14.Text = "Connection Status"
        '
        'PictureBox3
        '
        Me.PictureBox3.Image = My.Resources.Resources.dst_logo
        Me.PictureBox3.Location = New System.Drawing.Point(60, 33)
        Me.PictureBox3.Name = "PictureBox3"
        Me.PictureBox3.Size = New System.Drawing.Size(25, 24)
        Me.PictureBox3.TabIndex = 40
        Me.PictureBox3.TabStop = False
        '
        'lbinternetCon
        '
        Me.lbinternetCon.AutoSize = True
        Me.lbinternetCon.Cursor = System.Windows.Forms.Cursors.Default
        Me.lbinternetCon.Font = New System.Drawing.Font("Arial", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbinternetCon.ForeColor = System.Drawing.Color.FromArgb(CType(CType(204, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lbinternetCon.Location = New System.Drawing.Point(90, 33)
        Me.lbinternetCon.Name = "lbinternetCon"
        Me.lbinternetCon.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lbinternetCon.Size = New System.Drawing.Size(335, 24)
        Me.lbinternetCon.TabIndex = 39
        Me.lbinternetCon.Text = "Internet Connection Searching..."
        Me.lbinternetCon.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'GBfreeTrialFor
        '
        Me.GBfreeTrialFor.BackColor = System.Drawing.Color.Transparent
        Me.GBfreeTrialFor.Controls.Add(Me.GroupBox12)
        Me.GBfreeTrialFor.Controls.Add(Me.GroupBox13)
        Me.GBfreeTrialFor.Controls.Add(Me.MenuStrip7)
        Me.GBfreeTrialFor.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(112, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.GBfreeTrialFor.Location = New System.Drawing.Point(159, 22)
        Me.GBfreeTrialFor.Name = "GBfreeTrialFor"
        Me.GBfreeTrialFor.Size = New System.Drawing.Size(78, 75)
        Me.GBfreeTrialFor.TabIndex = 50
        Me.GBfreeTrialFor.TabStop = False
        Me.GBfreeTrialFor.Text = "Start your free trial for 15 days"
        Me.GBfreeTrialFor.Visible = False
        '
        'GroupBox12
        '
        Me.GroupBox12.Controls.Add(Me.Label92)
        Me.GroupBox12.Controls.Add(Me.txtEpwd_ft)
        Me.GroupBox12.Controls.Add(Me.btnFreeTrial)
        Me.GroupBox12.Controls.Add(Me.lbstatus_ft)
        Me.GroupBox12.Controls.Add(Me.Label97)
        Me.GroupBox12.Controls.Add(Me.txtrepwd_ft)
        Me.GroupBox12.Location = New System.Drawing.Point(115, 175)
        Me.GroupBox12.Name = "GroupBox12"
        Me.GroupBox12.Size = New System.Drawing.Size(470, 144)
        Me.GroupBox12.TabIndex = 112
        Me.GroupBox12.TabStop = False
        Me.GroupBox12.Text = "Generate your Password of PMS Cloud Drive"
        '
        'Label92
        '
        Me.Label92.AutoSize = True
        Me.Label92.BackColor = System.Drawing.Color.Transparent
        Me.Label92.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label92.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label92.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label92.Location = New System.Drawing.Point(12, 25)
        Me.Label92.Name = "Label92"
        Me.Label92.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label92.Size = New System.Drawing.Size(163, 18)
        Me.Label92.TabIndex = 112
        Me.Label92.Text = "Create your Password"
        Me.Label92.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lbstatus_ft
        '
        Me.lbstatus_ft.AutoSize = True
        Me.lbstatus_ft.BackColor = System.Drawing.Color.White
        Me.lbstatus_ft.Cursor = System.Windows.Forms.Cursors.Default
        Me.lbstatus_ft.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbstatus_ft.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(102, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lbstatus_ft.Image = My.Resources.Resources.pin
        Me.lbstatus_ft.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lbstatus_ft.Location = New System.Drawing.Point(160, 115)
        Me.lbstatus_ft.Name = "lbstatus_ft"
        Me.lbstatus_ft.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lbstatus_ft.Size = New System.Drawing.Size(294, 18)
        Me.lbstatus_ft.TabIndex = 116
        Me.lbstatus_ft.Text = "     Trial for 15 days activated successfully."
        Me.lbstatus_ft.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lbstatus_ft.Visible = False
        '
        'Label97
        '
        Me.Label97.AutoSize = True
        Me.Label97.BackColor = System.Drawing.Color.Transparent
        Me.Label97.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label97.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label97.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label97.Location = New System.Drawing.Point(242, 27)
        Me.Label97.Name = "Label97"
        Me.Label97.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label97.Size = New System.Drawing.Size(146, 18)
        Me.Label97.TabIndex = 113
        Me.Label97.Text = "Re- enter Password"
        Me.Label97.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'GroupBox13
        '
        Me.GroupBox13.Controls.Add(Me.Label98)
        Me.GroupBox13.Controls.Add(Me.Label96)
        Me.GroupBox13.Controls.Add(Me.txtmail_ft)
        Me.GroupBox13.Controls.Add(Me.Label95)
        Me.GroupBox13.Controls.Add(Me.txtmobile__ft)
        Me.GroupBox13.Controls.Add(Me.Label94)
        Me.GroupBox13.Controls.Add(Me.txtlicno_ft)
        Me.GroupBox13.Location = New System.Drawing.Point(115, 34)
        Me.GroupBox13.Name = "GroupBox13"
        Me.GroupBox13.Size = New System.Drawing.Size(470, 122)
        Me.GroupBox13.TabIndex = 111
        Me.GroupBox13.TabStop = False
        Me.GroupBox13.Text = "Enter your Information"
        '
        'Label98
        '
        Me.Label98.AutoSize = True
        Me.Label98.BackColor = System.Drawing.Color.Transparent
        Me.Label98.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label98.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label98.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label98.Location = New System.Drawing.Point(65, 88)
        Me.Label98.Name = "Label98"
        Me.Label98.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label98.Size = New System.Drawing.Size(61, 15)
        Me.Label98.TabIndex = 44
        Me.Label98.Text = "(Optional)"
        Me.Label98.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label96
        '
        Me.Label96.AutoSize = True
        Me.Label96.BackColor = System.Drawing.Color.Transparent
        Me.Label96.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label96.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label96.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label96.Location = New System.Drawing.Point(13, 85)
        Me.Label96.Name = "Label96"
        Me.Label96.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label96.Size = New System.Drawing.Size(56, 18)
        Me.Label96.TabIndex = 43
        Me.Label96.Text = "Mail ID"
        Me.Label96.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label95
        '
        Me.Label95.AutoSize = True
        Me.Label95.BackColor = System.Drawing.Color.Transparent
        Me.Label95.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label95.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label95.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label95.Location = New System.Drawing.Point(13, 55)
        Me.Label95.Name = "Label95"
        Me.Label95.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label95.Size = New System.Drawing.Size(79, 18)
        Me.Label95.TabIndex = 41
        Me.Label95.Text = "Mobile No"
        Me.Label95.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label94
        '
        Me.Label94.AutoSize = True
        Me.Label94.BackColor = System.Drawing.Color.Transparent
        Me.Label94.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label94.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label94.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label94.Location = New System.Drawing.Point(13, 25)
        Me.Label94.Name = "Label94"
        Me.Label94.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label94.Size = New System.Drawing.Size(91, 18)
        Me.Label94.TabIndex = 39
        Me.Label94.Text = "License No."
        Me.Label94.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'MenuStrip7
        '
        Me.MenuStrip7.BackColor = System.Drawing.Color.Transparent
        Me.MenuStrip7.Dock = System.Windows.Forms.DockStyle.None
        Me.MenuStrip7.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem1})
        Me.MenuStrip7.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow
        Me.MenuStrip7.Location = New System.Drawing.Point(714, 10)
        Me.MenuStrip7.Name = "MenuStrip7"
        Me.MenuStrip7.RenderMode = System.Windows.Forms.ToolStripRenderMode.Professional
        Me.MenuStrip7.Size = New System.Drawing.Size(36, 24)
        Me.MenuStrip7.TabIndex = 95
        Me.MenuStrip7.Text = "MenuStrip7"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem3})
        Me.ToolStripMenuItem1.Image = My.Resources.Resources.qa_icon
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(28, 20)
        '
        'ToolStripMenuItem3
        '
        Me.ToolStripMenuItem3.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ToolStripMenuItem3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.ToolStripMenuItem3.Image = My.Resources.Resources.home
        Me.ToolStripMenuItem3.Name = "ToolStripMenuItem3"
        Me.ToolStripMenuItem3.Size = New System.Drawing.Size(122, 22)
        Me.ToolStripMenuItem3.Text = "&Go Back"
        '
        'GbremovePwdProtection
        '
        Me.GbremovePwdProtection.BackColor = System.Drawing.Color.Transparent
        Me.GbremovePwdProtection.Controls.Add(Me.GroupBox5)
        Me.GbremovePwdProtection.Controls.Add(Me.GroupBox6)
        Me.GbremovePwdProtection.Controls.Add(Me.MenuStrip4)
        Me.GbremovePwdProtection.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(112, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.GbremovePwdProtection.Location = New System.Drawing.Point(659, 22)
        Me.GbremovePwdProtection.Name = "GbremovePwdProtection"
        Me.GbremovePwdProtection.Size = New System.Drawing.Size(106, 63)
        Me.GbremovePwdProtection.TabIndex = 45
        Me.GbremovePwdProtection.TabStop = False
        Me.GbremovePwdProtection.Text = "Remove Password Protection"
        Me.GbremovePwdProtection.Visible = False
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.lbstatus_rpwdp)
        Me.GroupBox5.Controls.Add(Me.btnaccept_rpwdp)
        Me.GroupBox5.Controls.Add(Me.txtotp_rpwdp)
        Me.GroupBox5.Controls.Add(Me.Label83)
        Me.GroupBox5.Location = New System.Drawing.Point(115, 175)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(470, 144)
        Me.GroupBox5.TabIndex = 112
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "Remove password protection after OTP validation or using password"
        '
        'lbstatus_rpwdp
        '
        Me.lbstatus_rpwdp.AutoSize = True
        Me.lbstatus_rpwdp.BackColor = System.Drawing.Color.White
        Me.lbstatus_rpwdp.Cursor = System.Windows.Forms.Cursors.Default
        Me.lbstatus_rpwdp.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbstatus_rpwdp.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(102, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lbstatus_rpwdp.Image = My.Resources.Resources.pin
        Me.lbstatus_rpwdp.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lbstatus_rpwdp.Location = New System.Drawing.Point(140, 115)
        Me.lbstatus_rpwdp.Name = "lbstatus_rpwdp"
        Me.lbstatus_rpwdp.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lbstatus_rpwdp.Size = New System.Drawing.Size(322, 18)
        Me.lbstatus_rpwdp.TabIndex = 110
        Me.lbstatus_rpwdp.Text = "     Password protection removed successfully"
        Me.lbstatus_rpwdp.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lbstatus_rpwdp.Visible = False
        '
        'Label83
        '
        Me.Label83.AutoSize = True
        Me.Label83.BackColor = System.Drawing.Color.Transparent
        Me.Label83.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label83.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label83.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label83.Location = New System.Drawing.Point(13, 38)
        Me.Label83.Name = "Label83"
        Me.Label83.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label83.Size = New System.Drawing.Size(173, 18)
        Me.Label83.TabIndex = 105
        Me.Label83.Text = "Enter OTP or Password"
        Me.Label83.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'GroupBox6
        '
        Me.GroupBox6.Controls.Add(Me.Label84)
        Me.GroupBox6.Controls.Add(Me.txtlicno_rpwdp)
        Me.GroupBox6.Controls.Add(Me.btnRequestOTP_rpwdp)
        Me.GroupBox6.Controls.Add(Me.lbmnosentotp_rpwdp)
        Me.GroupBox6.Controls.Add(Me.lbemailsentotp_rpwdp)
        Me.GroupBox6.Location = New System.Drawing.Point(115, 34)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(470, 122)
        Me.GroupBox6.TabIndex = 111
        Me.GroupBox6.TabStop = False
        Me.GroupBox6.Text = "Get OTP"
        '
        'Label84
        '
        Me.Label84.AutoSize = True
        Me.Label84.BackColor = System.Drawing.Color.Transparent
        Me.Label84.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label84.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label84.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label84.Location = New System.Drawing.Point(13, 25)
        Me.Label84.Name = "Label84"
        Me.Label84.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label84.Size = New System.Drawing.Size(87, 18)
        Me.Label84.TabIndex = 39
        Me.Label84.Text = "License No"
        Me.Label84.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lbmnosentotp_rpwdp
        '
        Me.lbmnosentotp_rpwdp.AutoSize = True
        Me.lbmnosentotp_rpwdp.BackColor = System.Drawing.Color.Transparent
        Me.lbmnosentotp_rpwdp.Cursor = System.Windows.Forms.Cursors.Default
        Me.lbmnosentotp_rpwdp.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbmnosentotp_rpwdp.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
    End Sub
End Class
