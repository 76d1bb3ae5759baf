Partial Class JK_FrmCloudBackupAndRestore
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart5()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(JK_FrmCloudBackupAndRestore))
        Me.lbmnosentotp_rpwdp.Location = New System.Drawing.Point(162, 79)
        Me.lbmnosentotp_rpwdp.Name = "lbmnosentotp_rpwdp"
        Me.lbmnosentotp_rpwdp.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lbmnosentotp_rpwdp.Size = New System.Drawing.Size(187, 16)
        Me.lbmnosentotp_rpwdp.TabIndex = 107
        Me.lbmnosentotp_rpwdp.Text = "An OTP has sent to  *******123"
        '
        'lbemailsentotp_rpwdp
        '
        Me.lbemailsentotp_rpwdp.AutoSize = True
        Me.lbemailsentotp_rpwdp.BackColor = System.Drawing.Color.Transparent
        Me.lbemailsentotp_rpwdp.Cursor = System.Windows.Forms.Cursors.Default
        Me.lbemailsentotp_rpwdp.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbemailsentotp_rpwdp.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.lbemailsentotp_rpwdp.Location = New System.Drawing.Point(162, 100)
        Me.lbemailsentotp_rpwdp.Name = "lbemailsentotp_rpwdp"
        Me.lbemailsentotp_rpwdp.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lbemailsentotp_rpwdp.Size = New System.Drawing.Size(226, 16)
        Me.lbemailsentotp_rpwdp.TabIndex = 108
        Me.lbemailsentotp_rpwdp.Text = "An OTP has sent to  **xx@example.com"
        '
        'MenuStrip4
        '
        Me.MenuStrip4.BackColor = System.Drawing.Color.Transparent
        Me.MenuStrip4.Dock = System.Windows.Forms.DockStyle.None
        Me.MenuStrip4.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem13})
        Me.MenuStrip4.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow
        Me.MenuStrip4.Location = New System.Drawing.Point(714, 10)
        Me.MenuStrip4.Name = "MenuStrip4"
        Me.MenuStrip4.RenderMode = System.Windows.Forms.ToolStripRenderMode.Professional
        Me.MenuStrip4.Size = New System.Drawing.Size(36, 24)
        Me.MenuStrip4.TabIndex = 95
        Me.MenuStrip4.Text = "MenuStrip4"
        '
        'ToolStripMenuItem13
        '
        Me.ToolStripMenuItem13.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.homeToolStripMenuItem3, Me.ToolStripMenuItem15, Me.RenewalToolStripMenuItem3})
        Me.ToolStripMenuItem13.Image = My.Resources.qa_icon
        Me.ToolStripMenuItem13.Name = "ToolStripMenuItem13"
        Me.ToolStripMenuItem13.Size = New System.Drawing.Size(28, 20)
        '
        'homeToolStripMenuItem3
        '
        Me.homeToolStripMenuItem3.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.homeToolStripMenuItem3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.homeToolStripMenuItem3.Image = My.Resources.home
        Me.homeToolStripMenuItem3.Name = "homeToolStripMenuItem3"
        Me.homeToolStripMenuItem3.Size = New System.Drawing.Size(123, 22)
        Me.homeToolStripMenuItem3.Text = "&Home"
        '
        'ToolStripMenuItem15
        '
        Me.ToolStripMenuItem15.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ChangePasswordToolStripMenuItem3, Me.RemovePasswordProtectionToolStripMenuItem3, Me.ApplyPasswordProtectionToolStripMenuItem3})
        Me.ToolStripMenuItem15.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ToolStripMenuItem15.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.ToolStripMenuItem15.Image = My.Resources.icon18_wrench_allbkg
        Me.ToolStripMenuItem15.Name = "ToolStripMenuItem15"
        Me.ToolStripMenuItem15.Size = New System.Drawing.Size(123, 22)
        Me.ToolStripMenuItem15.Text = "&Settings"
        '
        'ChangePasswordToolStripMenuItem3
        '
        Me.ChangePasswordToolStripMenuItem3.Name = "ChangePasswordToolStripMenuItem3"
        Me.ChangePasswordToolStripMenuItem3.Size = New System.Drawing.Size(246, 22)
        Me.ChangePasswordToolStripMenuItem3.Text = "Change Password"
        '
        'RemovePasswordProtectionToolStripMenuItem3
        '
        Me.RemovePasswordProtectionToolStripMenuItem3.Name = "RemovePasswordProtectionToolStripMenuItem3"
        Me.RemovePasswordProtectionToolStripMenuItem3.Size = New System.Drawing.Size(246, 22)
        Me.RemovePasswordProtectionToolStripMenuItem3.Text = "Remove Password Protection"
        '
        'ApplyPasswordProtectionToolStripMenuItem3
        '
        Me.ApplyPasswordProtectionToolStripMenuItem3.Name = "ApplyPasswordProtectionToolStripMenuItem3"
        Me.ApplyPasswordProtectionToolStripMenuItem3.Size = New System.Drawing.Size(246, 22)
        Me.ApplyPasswordProtectionToolStripMenuItem3.Text = "Apply Password Protection"
        '
        'RenewalToolStripMenuItem3
        '
        Me.RenewalToolStripMenuItem3.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RenewalToolStripMenuItem3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.RenewalToolStripMenuItem3.Image = My.Resources.renewal
        Me.RenewalToolStripMenuItem3.Name = "RenewalToolStripMenuItem3"
        Me.RenewalToolStripMenuItem3.Size = New System.Drawing.Size(123, 22)
        Me.RenewalToolStripMenuItem3.Text = "&Renewal"
        '
        'GbLicenseExpired
        '
        Me.GbLicenseExpired.BackColor = System.Drawing.Color.Transparent
        Me.GbLicenseExpired.Controls.Add(Me.GroupBox7)
        Me.GbLicenseExpired.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(112, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.GbLicenseExpired.Location = New System.Drawing.Point(781, 19)
        Me.GbLicenseExpired.Name = "GbLicenseExpired"
        Me.GbLicenseExpired.Size = New System.Drawing.Size(93, 69)
        Me.GbLicenseExpired.TabIndex = 48
        Me.GbLicenseExpired.TabStop = False
        Me.GbLicenseExpired.Text = "Activate DORLELIO Cloud Drive"
        Me.GbLicenseExpired.Visible = False
        '
        'GroupBox7
        '
        Me.GroupBox7.Controls.Add(Me.Label79)
        Me.GroupBox7.Controls.Add(Me.Label77)
        Me.GroupBox7.Controls.Add(Me.txtErrLicno)
        Me.GroupBox7.Controls.Add(Me.Label86)
        Me.GroupBox7.Location = New System.Drawing.Point(115, 34)
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.Size = New System.Drawing.Size(470, 285)
        Me.GroupBox7.TabIndex = 112
        Me.GroupBox7.TabStop = False
        Me.GroupBox7.Text = "License information"
        '
        'Label79
        '
        Me.Label79.AutoSize = True
        Me.Label79.BackColor = System.Drawing.Color.Transparent
        Me.Label79.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label79.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label79.ForeColor = System.Drawing.Color.Blue
        Me.Label79.Location = New System.Drawing.Point(47, 173)
        Me.Label79.Name = "Label79"
        Me.Label79.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label79.Size = New System.Drawing.Size(349, 19)
        Me.Label79.TabIndex = 108
        Me.Label79.Text = "Central Support No -  +91 9000000000 (T0 23)"
        Me.Label79.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label77
        '
        Me.Label77.AutoSize = True
        Me.Label77.BackColor = System.Drawing.Color.Transparent
        Me.Label77.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label77.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label77.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label77.Location = New System.Drawing.Point(47, 66)
        Me.Label77.Name = "Label77"
        Me.Label77.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label77.Size = New System.Drawing.Size(79, 17)
        Me.Label77.TabIndex = 107
        Me.Label77.Text = "License no"
        Me.Label77.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtErrLicno
        '
        Me.txtErrLicno.BackColor = System.Drawing.Color.White
        Me.txtErrLicno.Location = New System.Drawing.Point(126, 64)
        Me.txtErrLicno.Name = "txtErrLicno"
        Me.txtErrLicno.ReadOnly = True
        Me.txtErrLicno.Size = New System.Drawing.Size(124, 20)
        Me.txtErrLicno.TabIndex = 106
        '
        'Label86
        '
        Me.Label86.BackColor = System.Drawing.Color.Transparent
        Me.Label86.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label86.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label86.ForeColor = System.Drawing.Color.Red
        Me.Label86.Location = New System.Drawing.Point(47, 95)
        Me.Label86.Name = "Label86"
        Me.Label86.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label86.Size = New System.Drawing.Size(361, 57)
        Me.Label86.TabIndex = 105
        Me.Label86.Text = "Access problem found!" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "DORLELIO Cloud Drive needs to renewal the license no." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "For this contact to" &
    " DORLELIO central support." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.Label86.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Timer1
        '
        Me.Timer1.Interval = 400
        Me.Timer1.Tag = "0"
        '
        'JK_FrmCloudBackupAndRestore
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(957, 536)
        Me.Controls.Add(Me.Panellic)
        Me.Controls.Add(Me.btnRefresh)
        Me.Controls.Add(Me.Label29)
        Me.Controls.Add(Me.PanHome)
        Me.Controls.Add(Me.Panel4)
        Me.Controls.Add(Me.lblMasterFileDB)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.MenuStrip2)
        Me.Controls.Add(Me.TxtLicenseNo)
        Me.Controls.Add(Me.Label30)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = True
        Me.Name = "JK_FrmCloudBackupAndRestore"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "DORLELIO Cloud Drive"
        Me.TopMost = False
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.MenuStrip2.ResumeLayout(False)
        Me.MenuStrip2.PerformLayout()
        Me.Panel4.ResumeLayout(False)
        Me.Panel4.PerformLayout()
        Me.StatusStrip.ResumeLayout(False)
        Me.StatusStrip.PerformLayout()
        Me.PanHome.ResumeLayout(False)
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.Panel6.ResumeLayout(False)
        Me.Panel6.PerformLayout()
        Me.Panel8.ResumeLayout(False)
        Me.Panel8.PerformLayout()
        Me.Panel7.ResumeLayout(False)
        Me.Panel7.PerformLayout()
        CType(Me.dg1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage2.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.Panel11.ResumeLayout(False)
        Me.Panel11.PerformLayout()
        Me.Panel5.ResumeLayout(False)
        Me.Panel5.PerformLayout()
        Me.pnlAlert.ResumeLayout(False)
        Me.pnlAlert.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dg, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage3.ResumeLayout(False)
        Me.Panel9.ResumeLayout(False)
        Me.Panel9.PerformLayout()
        Me.Panel12.ResumeLayout(False)
        Me.Panel12.PerformLayout()
        Me.pnlAlertC.ResumeLayout(False)
        Me.pnlAlertC.PerformLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel10.ResumeLayout(False)
        Me.Panel10.PerformLayout()
        CType(Me.dg2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panellic.ResumeLayout(False)
        Me.GroupBoxPwdVerify.ResumeLayout(False)
        Me.GroupBoxPwdVerify.PerformLayout()
        Me.GroupBox10.ResumeLayout(False)
        Me.GroupBox10.PerformLayout()
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.GroupBoxotpverification.ResumeLayout(False)
        Me.GroupBoxotpverification.PerformLayout()
        Me.GbapplyPwdProtection.ResumeLayout(False)
        Me.GbapplyPwdProtection.PerformLayout()
        Me.GroupBox8.ResumeLayout(False)
        Me.GroupBox8.PerformLayout()
        Me.GroupBox9.ResumeLayout(False)
        Me.GroupBox9.PerformLayout()
        Me.MenuStrip5.ResumeLayout(False)
        Me.MenuStrip5.PerformLayout()
        Me.GBoxChangePwd.ResumeLayout(False)
        Me.GBoxChangePwd.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.MenuStrip3.ResumeLayout(False)
        Me.MenuStrip3.PerformLayout()
        Me.GbActivateCdrive.ResumeLayout(False)
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.GboxPay.ResumeLayout(False)
        Me.GboxPay.PerformLayout()
        Me.pnlmore.ResumeLayout(False)
        Me.pnlmore.PerformLayout()
        Me.GboxTrial.ResumeLayout(False)
        Me.GboxTrial.PerformLayout()
        Me.GBRenewal.ResumeLayout(False)
        Me.GBRenewal.PerformLayout()
        Me.GroupBox11.ResumeLayout(False)
        Me.GroupBox11.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.Panelmore.ResumeLayout(False)
        Me.Panelmore.PerformLayout()
        Me.MenuStrip6.ResumeLayout(False)
        Me.MenuStrip6.PerformLayout()
        Me.GbnoInternet.ResumeLayout(False)
        CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox14.ResumeLayout(False)
        Me.GroupBox14.PerformLayout()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GBfreeTrialFor.ResumeLayout(False)
        Me.GBfreeTrialFor.PerformLayout()
        Me.GroupBox12.ResumeLayout(False)
        Me.GroupBox12.PerformLayout()
        Me.GroupBox13.ResumeLayout(False)
        Me.GroupBox13.PerformLayout()
        Me.MenuStrip7.ResumeLayout(False)
        Me.MenuStrip7.PerformLayout()
        Me.GbremovePwdProtection.ResumeLayout(False)
        Me.GbremovePwdProtection.PerformLayout()
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox6.PerformLayout()
        Me.MenuStrip4.ResumeLayout(False)
        Me.MenuStrip4.PerformLayout()
        Me.GbLicenseExpired.ResumeLayout(False)
        Me.GroupBox7.ResumeLayout(False)
        Me.GroupBox7.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
