Partial Class JK_FrmCloudBackupAndRestore
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.btnclose = New System.Windows.Forms.Button()
        Me.btnmin = New System.Windows.Forms.Button()
        Me.lblRegNo = New System.Windows.Forms.Label()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.MenuStrip2 = New System.Windows.Forms.MenuStrip()
        Me.mnuHomeMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSettingsMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuChangePassword = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuRemovePasswordProtection = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuApplyPasswordProtection = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuRenewalMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.cbSelect = New System.Windows.Forms.CheckBox()
        Me.lblTotalFailed = New System.Windows.Forms.Label()
        Me.lblTotalUploaded = New System.Windows.Forms.Label()
        Me.lblTotalIgnored = New System.Windows.Forms.Label()
        Me.lblTotalFiles = New System.Windows.Forms.Label()
        Me.btnAccept = New System.Windows.Forms.Button()
        Me.Command1 = New System.Windows.Forms.Button()
        Me.TxtLicenseNo = New System.Windows.Forms.TextBox()
        Me.btnSearch = New System.Windows.Forms.Button()
        Me.CheckBox1 = New System.Windows.Forms.CheckBox()
        Me.lblTotalFailed3 = New System.Windows.Forms.Label()
        Me.lblTotalUploaded3 = New System.Windows.Forms.Label()
        Me.lblTotalIgnored3 = New System.Windows.Forms.Label()
        Me.lblTotalFiles3 = New System.Windows.Forms.Label()
        Me.btnClean = New System.Windows.Forms.Button()
        Me.btnverify = New System.Windows.Forms.Button()
        Me.txtfillotp = New System.Windows.Forms.TextBox()
        Me.btnregister = New System.Windows.Forms.Button()
        Me.txtlicno_pv = New System.Windows.Forms.TextBox()
        Me.txtpwd_pv = New System.Windows.Forms.TextBox()
        Me.btnRequestOTP_cpwd = New System.Windows.Forms.Button()
        Me.txtlicno_cpwd = New System.Windows.Forms.TextBox()
        Me.txtrepwd_cpwd = New System.Windows.Forms.TextBox()
        Me.txtpwdnew_cpwd = New System.Windows.Forms.TextBox()
        Me.txtotp_cpwd = New System.Windows.Forms.TextBox()
        Me.btnaccept_cpwd = New System.Windows.Forms.Button()
        Me.btnaccept_rpwdp = New System.Windows.Forms.Button()
        Me.txtotp_rpwdp = New System.Windows.Forms.TextBox()
        Me.txtlicno_rpwdp = New System.Windows.Forms.TextBox()
        Me.btnRequestOTP_rpwdp = New System.Windows.Forms.Button()
        Me.btnaccept_apwdp = New System.Windows.Forms.Button()
        Me.txtotp_apwdp = New System.Windows.Forms.TextBox()
        Me.txtlicno_apwdp = New System.Windows.Forms.TextBox()
        Me.btnRequestOTP_apwdp = New System.Windows.Forms.Button()
        Me.chkSavePwd = New System.Windows.Forms.CheckBox()
        Me.btnPayNow = New System.Windows.Forms.Button()
        Me.btnTrial = New System.Windows.Forms.Button()
        Me.lbmore = New System.Windows.Forms.Button()
        Me.btnRenewalPay = New System.Windows.Forms.Button()
        Me.txtlicno_ft = New System.Windows.Forms.TextBox()
        Me.btnFreeTrial = New System.Windows.Forms.Button()
        Me.txtmobile__ft = New System.Windows.Forms.TextBox()
        Me.txtmail_ft = New System.Windows.Forms.TextBox()
        Me.txtEpwd_ft = New System.Windows.Forms.TextBox()
        Me.txtrepwd_ft = New System.Windows.Forms.TextBox()
        Me.Label90 = New System.Windows.Forms.Button()
        Me.btnRefresh = New System.Windows.Forms.Button()
        Me.lblMasterFileDB = New System.Windows.Forms.Label()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.StatusStrip = New System.Windows.Forms.StatusStrip()
        Me.ToolStripStatusLabel = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tssRegNo = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel4 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tspInterNet = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel5 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tssUser = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel6 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tspDatabase = New System.Windows.Forms.ToolStripStatusLabel()
        Me.PanHome = New System.Windows.Forms.Panel()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.Panel6 = New System.Windows.Forms.Panel()
        Me.Combo2 = New System.Windows.Forms.ComboBox()
        Me.Label44 = New System.Windows.Forms.Label()
        Me.Panel8 = New System.Windows.Forms.Panel()
        Me.lbltotalr = New System.Windows.Forms.Label()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.lblUploadingSize1 = New System.Windows.Forms.Label()
        Me.Label37 = New System.Windows.Forms.Label()
        Me.Combo1 = New System.Windows.Forms.ComboBox()
        Me.Panel7 = New System.Windows.Forms.Panel()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.Label38 = New System.Windows.Forms.Label()
        Me.Label39 = New System.Windows.Forms.Label()
        Me.Label40 = New System.Windows.Forms.Label()
        Me.Label41 = New System.Windows.Forms.Label()
        Me.Label43 = New System.Windows.Forms.Label()
        Me.lblSpaceFree1 = New System.Windows.Forms.Label()
        Me.lblSpaceUsed1 = New System.Windows.Forms.Label()
        Me.lblSpaceAlloted1 = New System.Windows.Forms.Label()
        Me.Label47 = New System.Windows.Forms.Label()
        Me.Label42 = New System.Windows.Forms.Label()
        Me.dg1 = New System.Windows.Forms.DataGridView()
        Me.DataGridViewCheckBoxColumn1 = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.DataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column8 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewImageColumn1 = New System.Windows.Forms.DataGridViewImageColumn()
        Me.DataGridViewTextBoxColumn5 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column10 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.Panel11 = New System.Windows.Forms.Panel()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.lblUploadingSize = New System.Windows.Forms.Label()
        Me.lblPassword = New System.Windows.Forms.Label()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.lblSpaceFree = New System.Windows.Forms.Label()
        Me.lblSpaceUsed = New System.Windows.Forms.Label()
        Me.lblSpaceAlloted = New System.Windows.Forms.Label()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.pnlAlert = New System.Windows.Forms.Panel()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.dg = New System.Windows.Forms.DataGridView()
        Me.Column1 = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.Column2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column4 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column6 = New System.Windows.Forms.DataGridViewImageColumn()
        Me.Column5 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column7 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column12 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column13 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        Me.Panel9 = New System.Windows.Forms.Panel()
        Me.Panel12 = New System.Windows.Forms.Panel()
        Me.Label48 = New System.Windows.Forms.Label()
        Me.Label49 = New System.Windows.Forms.Label()
        Me.Label64 = New System.Windows.Forms.Label()
        Me.Label68 = New System.Windows.Forms.Label()
        Me.Label66 = New System.Windows.Forms.Label()
        Me.Label53 = New System.Windows.Forms.Label()
        Me.lblUploadingSize3 = New System.Windows.Forms.Label()
        Me.Label71 = New System.Windows.Forms.Label()
        Me.pnlAlertC = New System.Windows.Forms.Panel()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.Label72 = New System.Windows.Forms.Label()
        Me.Label73 = New System.Windows.Forms.Label()
        Me.Label74 = New System.Windows.Forms.Label()
        Me.Label6C = New System.Windows.Forms.Label()
        Me.Label76 = New System.Windows.Forms.Label()
        Me.Label7C = New System.Windows.Forms.Label()
        Me.Label78 = New System.Windows.Forms.Label()
        Me.Label8C = New System.Windows.Forms.Label()
        Me.Label9C = New System.Windows.Forms.Label()
        Me.Panel10 = New System.Windows.Forms.Panel()
        Me.Label46 = New System.Windows.Forms.Label()
        Me.Label50 = New System.Windows.Forms.Label()
        Me.Label51 = New System.Windows.Forms.Label()
        Me.Label52 = New System.Windows.Forms.Label()
        Me.Label54 = New System.Windows.Forms.Label()
        Me.Label55 = New System.Windows.Forms.Label()
        Me.Label56 = New System.Windows.Forms.Label()
        Me.Label57 = New System.Windows.Forms.Label()
        Me.Label59 = New System.Windows.Forms.Label()
        Me.lblSpaceFree3 = New System.Windows.Forms.Label()
        Me.lblSpaceUsed3 = New System.Windows.Forms.Label()
        Me.lblSpaceAlloted3 = New System.Windows.Forms.Label()
        Me.Label63 = New System.Windows.Forms.Label()
        Me.dg2 = New System.Windows.Forms.DataGridView()
        Me.DataGridViewCheckBoxColumn2 = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.DataGridViewTextBoxColumn4 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn6 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn7 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column9 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewImageColumn2 = New System.Windows.Forms.DataGridViewImageColumn()
        Me.DataGridViewTextBoxColumn8 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn9 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column11 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.Panellic = New System.Windows.Forms.Panel()
        Me.GroupBoxPwdVerify = New System.Windows.Forms.GroupBox()
        Me.btnForgotpwd = New System.Windows.Forms.LinkLabel()
        Me.GroupBox10 = New System.Windows.Forms.GroupBox()
        Me.Label88 = New System.Windows.Forms.Label()
        Me.Label61 = New System.Windows.Forms.Label()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.ToolStripMenuItem0 = New System.Windows.Forms.ToolStripMenuItem()
        Me.HomeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ChangePasswordToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RemovePasswordProtectionToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ApplyPasswordProtectionToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RenewalToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.GroupBoxotpverification = New System.Windows.Forms.GroupBox()
        Me.txtvalidemail = New System.Windows.Forms.TextBox()
        Me.txtvalidmobileno = New System.Windows.Forms.TextBox()
        Me.emailsentotp = New System.Windows.Forms.Label()
        Me.mnosentotp = New System.Windows.Forms.Label()
        Me.Label58 = New System.Windows.Forms.Label()
        Me.txtotp = New System.Windows.Forms.TextBox()
        Me.Label60 = New System.Windows.Forms.Label()
        Me.GbapplyPwdProtection = New System.Windows.Forms.GroupBox()
        Me.GroupBox8 = New System.Windows.Forms.GroupBox()
        Me.lbstatus_apwdp = New System.Windows.Forms.Label()
        Me.Label82 = New System.Windows.Forms.Label()
        Me.GroupBox9 = New System.Windows.Forms.GroupBox()
        Me.Label89 = New System.Windows.Forms.Label()
        Me.lbmnosentotp_apwdp = New System.Windows.Forms.Label()
        Me.lbemailsentotp_apwdp = New System.Windows.Forms.Label()
        Me.MenuStrip5 = New System.Windows.Forms.MenuStrip()
        Me.ToolStripMenuItem21 = New System.Windows.Forms.ToolStripMenuItem()
        Me.homeToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem23 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ChangePasswordToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.RemovePasswordProtectionToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ApplyPasswordProtectionToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.RenewalToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.GBoxChangePwd = New System.Windows.Forms.GroupBox()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.Label70 = New System.Windows.Forms.Label()
        Me.LbStatus_cpwd = New System.Windows.Forms.Label()
        Me.Label69 = New System.Windows.Forms.Label()
        Me.Label67 = New System.Windows.Forms.Label()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.Label65 = New System.Windows.Forms.Label()
        Me.lbmnosentotp_cpw = New System.Windows.Forms.Label()
        Me.lbemailsentotp_cpw = New System.Windows.Forms.Label()
        Me.MenuStrip3 = New System.Windows.Forms.MenuStrip()
        Me.ToolStripMenuItem5 = New System.Windows.Forms.ToolStripMenuItem()
        Me.homeToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem7 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ChangePasswordToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.RemovePasswordProtectionToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ApplyPasswordProtectionToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.RenewalToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.GbActivateCdrive = New System.Windows.Forms.GroupBox()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.GboxPay = New System.Windows.Forms.GroupBox()
        Me.Label85 = New System.Windows.Forms.Label()
        Me.pnlmore = New System.Windows.Forms.Panel()
        Me.txtmore = New System.Windows.Forms.TextBox()
        Me.TxtCupCode = New System.Windows.Forms.TextBox()
        Me.txtamt = New System.Windows.Forms.TextBox()
        Me.Txtpno1 = New System.Windows.Forms.TextBox()
        Me.LbexoiredStatus = New System.Windows.Forms.Label()
        Me.Label81 = New System.Windows.Forms.Label()
        Me.Label75 = New System.Windows.Forms.Label()
        Me.GboxTrial = New System.Windows.Forms.GroupBox()
        Me.GBRenewal = New System.Windows.Forms.GroupBox()
        Me.GroupBox11 = New System.Windows.Forms.GroupBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label80 = New System.Windows.Forms.Label()
        Me.Panelmore = New System.Windows.Forms.Panel()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.Label87 = New System.Windows.Forms.Label()
        Me.Label91 = New System.Windows.Forms.Label()
        Me.MenuStrip6 = New System.Windows.Forms.MenuStrip()
        Me.HomeMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.GbnoInternet = New System.Windows.Forms.GroupBox()
        Me.PictureBox4 = New System.Windows.Forms.PictureBox()
        Me.GroupBox14 = New System.Windows.Forms.GroupBox()
        Me.PictureBox3 = New System.Windows.Forms.PictureBox()
        Me.lbinternetCon = New System.Windows.Forms.Label()
        Me.GBfreeTrialFor = New System.Windows.Forms.GroupBox()
        Me.GroupBox12 = New System.Windows.Forms.GroupBox()
        Me.Label92 = New System.Windows.Forms.Label()
        Me.lbstatus_ft = New System.Windows.Forms.Label()
        Me.Label97 = New System.Windows.Forms.Label()
        Me.GroupBox13 = New System.Windows.Forms.GroupBox()
        Me.Label98 = New System.Windows.Forms.Label()
        Me.Label96 = New System.Windows.Forms.Label()
        Me.Label95 = New System.Windows.Forms.Label()
        Me.Label94 = New System.Windows.Forms.Label()
        Me.MenuStrip7 = New System.Windows.Forms.MenuStrip()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.GbremovePwdProtection = New System.Windows.Forms.GroupBox()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.lbstatus_rpwdp = New System.Windows.Forms.Label()
        Me.Label83 = New System.Windows.Forms.Label()
        Me.GroupBox6 = New System.Windows.Forms.GroupBox()
        Me.Label84 = New System.Windows.Forms.Label()
        Me.lbmnosentotp_rpwdp = New System.Windows.Forms.Label()
        Me.lbemailsentotp_rpwdp = New System.Windows.Forms.Label()
        Me.MenuStrip4 = New System.Windows.Forms.MenuStrip()
        Me.ToolStripMenuItem13 = New System.Windows.Forms.ToolStripMenuItem()
        Me.homeToolStripMenuItem3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem15 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ChangePasswordToolStripMenuItem3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.RemovePasswordProtectionToolStripMenuItem3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ApplyPasswordProtectionToolStripMenuItem3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.RenewalToolStripMenuItem3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.GbLicenseExpired = New System.Windows.Forms.GroupBox()
        Me.GroupBox7 = New System.Windows.Forms.GroupBox()
        Me.Label79 = New System.Windows.Forms.Label()
        Me.Label77 = New System.Windows.Forms.Label()
        Me.txtErrLicno = New System.Windows.Forms.TextBox()
        Me.Label86 = New System.Windows.Forms.Label()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.Panel1.SuspendLayout()
        Me.MenuStrip2.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.StatusStrip.SuspendLayout()
        Me.PanHome.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.Panel6.SuspendLayout()
        Me.Panel8.SuspendLayout()
        Me.Panel7.SuspendLayout()
        CType(Me.dg1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage2.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel11.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.pnlAlert.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dg, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage3.SuspendLayout()
        Me.Panel9.SuspendLayout()
        Me.Panel12.SuspendLayout()
        Me.pnlAlertC.SuspendLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel10.SuspendLayout()
        CType(Me.dg2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panellic.SuspendLayout()
        Me.GroupBoxPwdVerify.SuspendLayout()
        Me.GroupBox10.SuspendLayout()
        Me.MenuStrip1.SuspendLayout()
        Me.GroupBoxotpverification.SuspendLayout()
        Me.GbapplyPwdProtection.SuspendLayout()
        Me.GroupBox8.SuspendLayout()
        Me.GroupBox9.SuspendLayout()
        Me.MenuStrip5.SuspendLayout()
        Me.GBoxChangePwd.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.MenuStrip3.SuspendLayout()
        Me.GbActivateCdrive.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GboxPay.SuspendLayout()
        Me.pnlmore.SuspendLayout()
        Me.GboxTrial.SuspendLayout()
        Me.GBRenewal.SuspendLayout()
        Me.GroupBox11.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.Panelmore.SuspendLayout()
        Me.MenuStrip6.SuspendLayout()
        Me.GbnoInternet.SuspendLayout()
        CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox14.SuspendLayout()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GBfreeTrialFor.SuspendLayout()
        Me.GroupBox12.SuspendLayout()
        Me.GroupBox13.SuspendLayout()
        Me.MenuStrip7.SuspendLayout()
        Me.GbremovePwdProtection.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        Me.MenuStrip4.SuspendLayout()
        Me.GbLicenseExpired.SuspendLayout()
        Me.GroupBox7.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.FromArgb(CType(CType(241, Byte), Integer), CType(CType(97, Byte), Integer), CType(CType(83, Byte), Integer))
        Me.Panel1.BackgroundImage = Global.ELDETRO.My.Resources.Resources.smsHeadbg
        Me.Panel1.Controls.Add(Me.btnclose)
        Me.Panel1.Controls.Add(Me.btnmin)
        Me.Panel1.Controls.Add(Me.lblRegNo)
        Me.Panel1.Controls.Add(Me.Panel2)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(957, 47)
        Me.Panel1.TabIndex = 3
        '
        'btnclose
        '
        Me.btnclose.BackColor = System.Drawing.Color.FromArgb(CType(CType(15, Byte), Integer), CType(CType(37, Byte), Integer), CType(CType(63, Byte), Integer))
        Me.btnclose.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnclose.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnclose.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(15, Byte), Integer), CType(CType(37, Byte), Integer), CType(CType(63, Byte), Integer))
        Me.btnclose.FlatAppearance.BorderSize = 0
        Me.btnclose.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Red
        Me.btnclose.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(110, Byte), Integer), CType(CType(189, Byte), Integer))
        Me.btnclose.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnclose.Font = New System.Drawing.Font("Wingdings 2", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.btnclose.ForeColor = System.Drawing.Color.White
        Me.btnclose.Location = New System.Drawing.Point(935, 0)
        Me.btnclose.Name = "btnclose"
        Me.btnclose.Size = New System.Drawing.Size(19, 24)
        Me.btnclose.TabIndex = 18
        Me.btnclose.Text = "V"
        Me.ToolTip1.SetToolTip(Me.btnclose, "Close")
        Me.btnclose.UseVisualStyleBackColor = False
        '
        'btnmin
        '
        Me.btnmin.BackColor = System.Drawing.Color.FromArgb(CType(CType(15, Byte), Integer), CType(CType(37, Byte), Integer), CType(CType(63, Byte), Integer))
        Me.btnmin.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnmin.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnmin.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(15, Byte), Integer), CType(CType(37, Byte), Integer), CType(CType(63, Byte), Integer))
        Me.btnmin.FlatAppearance.BorderSize = 0
        Me.btnmin.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(110, Byte), Integer), CType(CType(189, Byte), Integer))
        Me.btnmin.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(110, Byte), Integer), CType(CType(189, Byte), Integer))
        Me.btnmin.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnmin.Font = New System.Drawing.Font("Wingdings 2", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.btnmin.ForeColor = System.Drawing.Color.White
        Me.btnmin.Location = New System.Drawing.Point(910, 6)
        Me.btnmin.Name = "btnmin"
        Me.btnmin.Size = New System.Drawing.Size(20, 14)
        Me.btnmin.TabIndex = 17
        Me.btnmin.Tag = ""
        Me.btnmin.Text = "4"
        Me.ToolTip1.SetToolTip(Me.btnmin, "Minimize")
        Me.btnmin.UseVisualStyleBackColor = False
        '
        'lblRegNo
        '
        Me.lblRegNo.AutoSize = True
        Me.lblRegNo.BackColor = System.Drawing.Color.White
        Me.lblRegNo.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRegNo.ForeColor = System.Drawing.Color.Blue
        Me.lblRegNo.Location = New System.Drawing.Point(893, 28)
        Me.lblRegNo.Name = "lblRegNo"
        Me.lblRegNo.Size = New System.Drawing.Size(60, 16)
        Me.lblRegNo.TabIndex = 16
        Me.lblRegNo.Text = "lblRegNo"
        Me.ToolTip1.SetToolTip(Me.lblRegNo, "Registration No.")
        Me.lblRegNo.Visible = False
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.Transparent
        Me.Panel2.BackgroundImage = Global.ELDETRO.My.Resources.Resources.logo
        Me.Panel2.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel2.Location = New System.Drawing.Point(0, 0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(57, 47)
        Me.Panel2.TabIndex = 4
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("Arial", 24.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.White
        Me.Label1.Location = New System.Drawing.Point(24, 3)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(301, 37)
        Me.Label1.TabIndex = 5
        Me.Label1.Text = "   PMS Cloud Drive"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'MenuStrip2
        '
        Me.MenuStrip2.BackColor = System.Drawing.Color.Transparent
        Me.MenuStrip2.Dock = System.Windows.Forms.DockStyle.None
        Me.MenuStrip2.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuHomeMenuItem, Me.mnuSettingsMenuItem, Me.mnuRenewalMenuItem})
        Me.MenuStrip2.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow
        Me.MenuStrip2.Location = New System.Drawing.Point(716, 44)
        Me.MenuStrip2.Name = "MenuStrip2"
        Me.MenuStrip2.Size = New System.Drawing.Size(245, 25)
        Me.MenuStrip2.TabIndex = 94
        Me.MenuStrip2.Text = "MenuStrip1"
        '
        'mnuHomeMenuItem
        '
        Me.mnuHomeMenuItem.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mnuHomeMenuItem.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.mnuHomeMenuItem.Image = Global.ELDETRO.My.Resources.Resources.home
        Me.mnuHomeMenuItem.Name = "mnuHomeMenuItem"
        Me.mnuHomeMenuItem.Size = New System.Drawing.Size(71, 21)
        Me.mnuHomeMenuItem.Text = "&Home"
        '
        'mnuSettingsMenuItem
        '
        Me.mnuSettingsMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuChangePassword, Me.mnuRemovePasswordProtection, Me.mnuApplyPasswordProtection})
        Me.mnuSettingsMenuItem.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mnuSettingsMenuItem.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.mnuSettingsMenuItem.Image = Global.ELDETRO.My.Resources.Resources.icon18_wrench_allbkg
        Me.mnuSettingsMenuItem.Name = "mnuSettingsMenuItem"
        Me.mnuSettingsMenuItem.Size = New System.Drawing.Size(82, 21)
        Me.mnuSettingsMenuItem.Text = "&Settings"
        '
        'mnuChangePassword
        '
        Me.mnuChangePassword.Name = "mnuChangePassword"
        Me.mnuChangePassword.Size = New System.Drawing.Size(246, 22)
        Me.mnuChangePassword.Text = "Change Password"
        '
        'mnuRemovePasswordProtection
        '
        Me.mnuRemovePasswordProtection.Name = "mnuRemovePasswordProtection"
        Me.mnuRemovePasswordProtection.Size = New System.Drawing.Size(246, 22)
        Me.mnuRemovePasswordProtection.Text = "Remove Password Protection"
        '
        'mnuApplyPasswordProtection
        '
        Me.mnuApplyPasswordProtection.Name = "mnuApplyPasswordProtection"
        Me.mnuApplyPasswordProtection.Size = New System.Drawing.Size(246, 22)
        Me.mnuApplyPasswordProtection.Text = "Apply Password Protection"
        '
        'mnuRenewalMenuItem
        '
        Me.mnuRenewalMenuItem.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mnuRenewalMenuItem.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.mnuRenewalMenuItem.Image = Global.ELDETRO.My.Resources.Resources.renewal
        Me.mnuRenewalMenuItem.Name = "mnuRenewalMenuItem"
        Me.mnuRenewalMenuItem.Size = New System.Drawing.Size(84, 21)
        Me.mnuRenewalMenuItem.Text = "&Renewal"
        '
        'Label29
        '
        Me.Label29.BackColor = System.Drawing.Color.Transparent
        Me.Label29.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label29.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Label29.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label29.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label29.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.Label29.Location = New System.Drawing.Point(616, 86)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(344, 19)
        Me.Label29.TabIndex = 12
        Me.Label29.Text = "PMS Cloud Drive will expire on 30 Dec 2019."
        Me.Label29.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Label2.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(112, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label2.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.Label2.Location = New System.Drawing.Point(7, 62)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(88, 21)
        Me.Label2.TabIndex = 9
        Me.Label2.Text = "Home"
        '
        'ToolTip1
        '
        Me.ToolTip1.IsBalloon = True
        Me.ToolTip1.ToolTipIcon = System.Windows.Forms.ToolTipIcon.Info
        Me.ToolTip1.ToolTipTitle = "PMS Cloud"
        '
        'cbSelect
        '
        Me.cbSelect.AutoSize = True
        Me.cbSelect.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cbSelect.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cbSelect.Location = New System.Drawing.Point(8, 9)
        Me.cbSelect.Name = "cbSelect"
        Me.cbSelect.Size = New System.Drawing.Size(13, 12)
        Me.cbSelect.TabIndex = 20
        Me.ToolTip1.SetToolTip(Me.cbSelect, "Check / Uncheck to select/unselect Database to upload.")
        Me.cbSelect.UseVisualStyleBackColor = True
        '
        'lblTotalFailed
        '
        Me.lblTotalFailed.AutoSize = True
        Me.lblTotalFailed.BackColor = System.Drawing.Color.White
        Me.lblTotalFailed.Font = New System.Drawing.Font("Segoe UI", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTotalFailed.ForeColor = System.Drawing.Color.Black
        Me.lblTotalFailed.Location = New System.Drawing.Point(592, 46)
        Me.lblTotalFailed.Name = "lblTotalFailed"
        Me.lblTotalFailed.Size = New System.Drawing.Size(17, 20)
        Me.lblTotalFailed.TabIndex = 18
        Me.lblTotalFailed.Text = "0"
        Me.ToolTip1.SetToolTip(Me.lblTotalFailed, "Total uploaded failed file(s) ")
        '
        'lblTotalUploaded
        '
        Me.lblTotalUploaded.AutoSize = True
        Me.lblTotalUploaded.BackColor = System.Drawing.Color.White
        Me.lblTotalUploaded.Font = New System.Drawing.Font("Segoe UI", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTotalUploaded.ForeColor = System.Drawing.Color.Black
        Me.lblTotalUploaded.Location = New System.Drawing.Point(592, 3)
        Me.lblTotalUploaded.Name = "lblTotalUploaded"
        Me.lblTotalUploaded.Size = New System.Drawing.Size(17, 20)
        Me.lblTotalUploaded.TabIndex = 16
        Me.lblTotalUploaded.Text = "0"
        Me.ToolTip1.SetToolTip(Me.lblTotalUploaded, "Total Uploaded file(s).")
        '
        'lblTotalIgnored
        '
        Me.lblTotalIgnored.AutoSize = True
        Me.lblTotalIgnored.BackColor = System.Drawing.Color.White
        Me.lblTotalIgnored.Font = New System.Drawing.Font("Segoe UI", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTotalIgnored.ForeColor = System.Drawing.Color.Black
        Me.lblTotalIgnored.Location = New System.Drawing.Point(592, 24)
        Me.lblTotalIgnored.Name = "lblTotalIgnored"
        Me.lblTotalIgnored.Size = New System.Drawing.Size(17, 20)
        Me.lblTotalIgnored.TabIndex = 14
        Me.lblTotalIgnored.Text = "0"
        Me.ToolTip1.SetToolTip(Me.lblTotalIgnored, "Total file(s) which you do not want to upload.")
        '
        'lblTotalFiles
        '
        Me.lblTotalFiles.AutoSize = True
        Me.lblTotalFiles.BackColor = System.Drawing.Color.White
        Me.lblTotalFiles.Font = New System.Drawing.Font("Segoe UI", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTotalFiles.ForeColor = System.Drawing.Color.Black
        Me.lblTotalFiles.Location = New System.Drawing.Point(88, 3)
        Me.lblTotalFiles.Name = "lblTotalFiles"
        Me.lblTotalFiles.Size = New System.Drawing.Size(17, 20)
        Me.lblTotalFiles.TabIndex = 11
        Me.lblTotalFiles.Text = "0"
        Me.ToolTip1.SetToolTip(Me.lblTotalFiles, "Total files to in list.")
        '
        'btnAccept
        '
        Me.btnAccept.BackColor = System.Drawing.Color.FromArgb(CType(CType(18, Byte), Integer), CType(CType(122, Byte), Integer), CType(CType(32, Byte), Integer))
        Me.btnAccept.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnAccept.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(66, Byte), Integer), CType(CType(124, Byte), Integer), CType(CType(4, Byte), Integer))
        Me.btnAccept.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnAccept.Font = New System.Drawing.Font("Segoe UI", 14.25!, System.Drawing.FontStyle.Bold)
        Me.btnAccept.ForeColor = System.Drawing.Color.White
        Me.btnAccept.Location = New System.Drawing.Point(10, 42)
        Me.btnAccept.Name = "btnAccept"
        Me.btnAccept.Size = New System.Drawing.Size(419, 43)
        Me.btnAccept.TabIndex = 3
        Me.btnAccept.Text = "Start Back Up On My Drive"
        Me.ToolTip1.SetToolTip(Me.btnAccept, "Click here to upload selected database in PMS Cloud Drive.")
        Me.btnAccept.UseVisualStyleBackColor = False
        '
        'Command1
        '
        Me.Command1.BackColor = System.Drawing.Color.FromArgb(CType(CType(18, Byte), Integer), CType(CType(122, Byte), Integer), CType(CType(32, Byte), Integer))
        Me.Command1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Command1.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(66, Byte), Integer), CType(CType(124, Byte), Integer), CType(CType(4, Byte), Integer))
        Me.Command1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Command1.Font = New System.Drawing.Font("Segoe UI", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Command1.ForeColor = System.Drawing.Color.White
        Me.Command1.Location = New System.Drawing.Point(10, 42)
        Me.Command1.Name = "Command1"
        Me.Command1.Size = New System.Drawing.Size(419, 43)
        Me.Command1.TabIndex = 3
        Me.Command1.Text = "Start Restore From My Drive"
        Me.ToolTip1.SetToolTip(Me.Command1, "Click here to download and restore selected database" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & " from PMS Cloud Drive.")
        Me.Command1.UseVisualStyleBackColor = False
        '
        'TxtLicenseNo
        '
        Me.TxtLicenseNo.BackColor = System.Drawing.Color.White
        Me.TxtLicenseNo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtLicenseNo.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtLicenseNo.Location = New System.Drawing.Point(424, 21)
        Me.TxtLicenseNo.Name = "TxtLicenseNo"
        Me.TxtLicenseNo.ReadOnly = True
        Me.TxtLicenseNo.Size = New System.Drawing.Size(75, 21)
        Me.TxtLicenseNo.TabIndex = 19
        Me.TxtLicenseNo.TabStop = False
        Me.TxtLicenseNo.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ToolTip1.SetToolTip(Me.TxtLicenseNo, "Enter License No to work accordingly.")
        Me.TxtLicenseNo.Visible = False
        '
        'btnSearch
        '
        Me.btnSearch.BackgroundImage = Global.ELDETRO.My.Resources.Resources.search_icon_blue
        Me.btnSearch.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnSearch.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnSearch.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(221, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(221, Byte), Integer))
        Me.btnSearch.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSearch.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSearch.ForeColor = System.Drawing.Color.White
        Me.btnSearch.Location = New System.Drawing.Point(731, 4)
        Me.btnSearch.Name = "btnSearch"
        Me.btnSearch.Size = New System.Drawing.Size(33, 26)
        Me.btnSearch.TabIndex = 1
        Me.ToolTip1.SetToolTip(Me.btnSearch, "Click here to filter Database behalf of Restore As selection.")
        Me.btnSearch.UseVisualStyleBackColor = False
        '
        'CheckBox1
        '
        Me.CheckBox1.AutoSize = True
        Me.CheckBox1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CheckBox1.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.CheckBox1.Location = New System.Drawing.Point(8, 9)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Size = New System.Drawing.Size(13, 12)
        Me.CheckBox1.TabIndex = 20
        Me.ToolTip1.SetToolTip(Me.CheckBox1, "Check / Uncheck to select/unselect Database to upload.")
        Me.CheckBox1.UseVisualStyleBackColor = True
        '
        'lblTotalFailed3
        '
        Me.lblTotalFailed3.AutoSize = True
        Me.lblTotalFailed3.BackColor = System.Drawing.Color.White
        Me.lblTotalFailed3.Font = New System.Drawing.Font("Segoe UI", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTotalFailed3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.lblTotalFailed3.Location = New System.Drawing.Point(592, 46)
        Me.lblTotalFailed3.Name = "lblTotalFailed3"
        Me.lblTotalFailed3.Size = New System.Drawing.Size(17, 20)
        Me.lblTotalFailed3.TabIndex = 18
        Me.lblTotalFailed3.Text = "0"
        Me.ToolTip1.SetToolTip(Me.lblTotalFailed3, "Total uploaded failed file(s) ")
        '
        'lblTotalUploaded3
        '
        Me.lblTotalUploaded3.AutoSize = True
        Me.lblTotalUploaded3.BackColor = System.Drawing.Color.White
        Me.lblTotalUploaded3.Font = New System.Drawing.Font("Segoe UI", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTotalUploaded3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.lblTotalUploaded3.Location = New System.Drawing.Point(592, 3)
        Me.lblTotalUploaded3.Name = "lblTotalUploaded3"
        Me.lblTotalUploaded3.Size = New System.Drawing.Size(17, 20)
        Me.lblTotalUploaded3.TabIndex = 16
        Me.lblTotalUploaded3.Text = "0"
        Me.ToolTip1.SetToolTip(Me.lblTotalUploaded3, "Total Uploaded file(s).")
        '
        'lblTotalIgnored3
        '
        Me.lblTotalIgnored3.AutoSize = True
        Me.lblTotalIgnored3.BackColor = System.Drawing.Color.White
        Me.lblTotalIgnored3.Font = New System.Drawing.Font("Segoe UI", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTotalIgnored3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.lblTotalIgnored3.Location = New System.Drawing.Point(592, 24)
        Me.lblTotalIgnored3.Name = "lblTotalIgnored3"
        Me.lblTotalIgnored3.Size = New System.Drawing.Size(17, 20)
        Me.lblTotalIgnored3.TabIndex = 14
        Me.lblTotalIgnored3.Text = "0"
        Me.ToolTip1.SetToolTip(Me.lblTotalIgnored3, "Total file(s) which you do not want to upload.")
        '
        'lblTotalFiles3
        '
        Me.lblTotalFiles3.AutoSize = True
        Me.lblTotalFiles3.BackColor = System.Drawing.Color.White
        Me.lblTotalFiles3.Font = New System.Drawing.Font("Segoe UI", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTotalFiles3.ForeColor = System.Drawing.Color.Black
        Me.lblTotalFiles3.Location = New System.Drawing.Point(88, 3)
        Me.lblTotalFiles3.Name = "lblTotalFiles3"
        Me.lblTotalFiles3.Size = New System.Drawing.Size(17, 20)
        Me.lblTotalFiles3.TabIndex = 11
        Me.lblTotalFiles3.Text = "0"
        Me.ToolTip1.SetToolTip(Me.lblTotalFiles3, "Total files to in list.")
        '
        'btnClean
        '
        Me.btnClean.BackColor = System.Drawing.Color.FromArgb(CType(CType(18, Byte), Integer), CType(CType(122, Byte), Integer), CType(CType(32, Byte), Integer))
        Me.btnClean.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnClean.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(66, Byte), Integer), CType(CType(124, Byte), Integer), CType(CType(4, Byte), Integer))
        Me.btnClean.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnClean.Font = New System.Drawing.Font("Segoe UI", 14.25!, System.Drawing.FontStyle.Bold)
        Me.btnClean.ForeColor = System.Drawing.Color.White
        Me.btnClean.Location = New System.Drawing.Point(10, 42)
        Me.btnClean.Name = "btnClean"
        Me.btnClean.Size = New System.Drawing.Size(419, 43)
        Me.btnClean.TabIndex = 3
        Me.btnClean.Text = "Start Cleaning On My Drive"
        Me.ToolTip1.SetToolTip(Me.btnClean, "Click here to remove selected database from PMS Cloud Drive.")
        Me.btnClean.UseVisualStyleBackColor = False
        '
        'btnverify
        '
        Me.btnverify.BackColor = System.Drawing.Color.FromArgb(CType(CType(100, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.btnverify.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnverify.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(66, Byte), Integer), CType(CType(124, Byte), Integer), CType(CType(4, Byte), Integer))
        Me.btnverify.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnverify.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnverify.ForeColor = System.Drawing.Color.White
        Me.btnverify.Location = New System.Drawing.Point(450, 74)
        Me.btnverify.Name = "btnverify"
        Me.btnverify.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnverify.Size = New System.Drawing.Size(77, 27)
        Me.btnverify.TabIndex = 1
        Me.btnverify.Text = "&Verify"
        Me.ToolTip1.SetToolTip(Me.btnverify, "Click to verify OTP.")
        Me.btnverify.UseVisualStyleBackColor = False
        '
        'txtfillotp
        '
        Me.txtfillotp.AcceptsReturn = True
        Me.txtfillotp.BackColor = System.Drawing.SystemColors.Window
        Me.txtfillotp.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtfillotp.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtfillotp.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtfillotp.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.txtfillotp.Location = New System.Drawing.Point(295, 75)
        Me.txtfillotp.MaxLength = 4
        Me.txtfillotp.Name = "txtfillotp"
        Me.txtfillotp.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtfillotp.Size = New System.Drawing.Size(150, 26)
        Me.txtfillotp.TabIndex = 0
        Me.txtfillotp.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ToolTip1.SetToolTip(Me.txtfillotp, "Enter a four digit OTP sended by PMS(Brilelio Software Pvt. Ltd.) in your email or " &
                "mobile.")
        '
        'btnregister
        '
        Me.btnregister.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(102, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.btnregister.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnregister.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(2, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(2, Byte), Integer))
        Me.btnregister.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnregister.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnregister.ForeColor = System.Drawing.Color.White
        Me.btnregister.Location = New System.Drawing.Point(214, 104)
        Me.btnregister.Name = "btnregister"
        Me.btnregister.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnregister.Size = New System.Drawing.Size(148, 27)
        Me.btnregister.TabIndex = 3
        Me.btnregister.Text = "&Submit"
        Me.ToolTip1.SetToolTip(Me.btnregister, "Click to proceed verification.")
        Me.btnregister.UseVisualStyleBackColor = False
        '
        'txtlicno_pv
        '
        Me.txtlicno_pv.AcceptsReturn = True
        Me.txtlicno_pv.BackColor = System.Drawing.SystemColors.Window
        Me.txtlicno_pv.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtlicno_pv.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtlicno_pv.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtlicno_pv.Location = New System.Drawing.Point(187, 30)
        Me.txtlicno_pv.MaxLength = 10
        Me.txtlicno_pv.Name = "txtlicno_pv"
        Me.txtlicno_pv.ReadOnly = True
        Me.txtlicno_pv.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtlicno_pv.Size = New System.Drawing.Size(175, 25)
        Me.txtlicno_pv.TabIndex = 0
        Me.txtlicno_pv.TabStop = False
        Me.txtlicno_pv.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ToolTip1.SetToolTip(Me.txtlicno_pv, "Enter license no.")
        '
        'txtpwd_pv
        '
        Me.txtpwd_pv.AcceptsReturn = True
        Me.txtpwd_pv.BackColor = System.Drawing.SystemColors.Window
        Me.txtpwd_pv.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtpwd_pv.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtpwd_pv.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtpwd_pv.Location = New System.Drawing.Point(187, 66)
        Me.txtpwd_pv.MaxLength = 10
        Me.txtpwd_pv.Name = "txtpwd_pv"
        Me.txtpwd_pv.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtpwd_pv.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtpwd_pv.Size = New System.Drawing.Size(175, 25)
        Me.txtpwd_pv.TabIndex = 1
        Me.txtpwd_pv.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ToolTip1.SetToolTip(Me.txtpwd_pv, "Enter password.")
        '
        'btnRequestOTP_cpwd
        '
        Me.btnRequestOTP_cpwd.BackColor = System.Drawing.Color.FromArgb(CType(CType(204, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.btnRequestOTP_cpwd.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnRequestOTP_cpwd.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(42, Byte), Integer), CType(CType(5, Byte), Integer))
        Me.btnRequestOTP_cpwd.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnRequestOTP_cpwd.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnRequestOTP_cpwd.ForeColor = System.Drawing.Color.White
        Me.btnRequestOTP_cpwd.Location = New System.Drawing.Point(160, 45)
        Me.btnRequestOTP_cpwd.Name = "btnRequestOTP_cpwd"
        Me.btnRequestOTP_cpwd.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnRequestOTP_cpwd.Size = New System.Drawing.Size(158, 27)
        Me.btnRequestOTP_cpwd.TabIndex = 1
        Me.btnRequestOTP_cpwd.Text = "&Request For OTP"
        Me.ToolTip1.SetToolTip(Me.btnRequestOTP_cpwd, "Click to get OTP.")
        Me.btnRequestOTP_cpwd.UseVisualStyleBackColor = False
        '
        'txtlicno_cpwd
        '
        Me.txtlicno_cpwd.AcceptsReturn = True
        Me.txtlicno_cpwd.BackColor = System.Drawing.SystemColors.Window
        Me.txtlicno_cpwd.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtlicno_cpwd.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtlicno_cpwd.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtlicno_cpwd.Location = New System.Drawing.Point(15, 46)
        Me.txtlicno_cpwd.MaxLength = 10
        Me.txtlicno_cpwd.Name = "txtlicno_cpwd"
        Me.txtlicno_cpwd.ReadOnly = True
        Me.txtlicno_cpwd.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtlicno_cpwd.Size = New System.Drawing.Size(139, 25)
        Me.txtlicno_cpwd.TabIndex = 0
        Me.txtlicno_cpwd.TabStop = False
        Me.ToolTip1.SetToolTip(Me.txtlicno_cpwd, "Enter License No.")
        '
        'txtrepwd_cpwd
        '
        Me.txtrepwd_cpwd.AcceptsReturn = True
        Me.txtrepwd_cpwd.BackColor = System.Drawing.SystemColors.Window
        Me.txtrepwd_cpwd.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtrepwd_cpwd.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtrepwd_cpwd.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtrepwd_cpwd.Location = New System.Drawing.Point(230, 46)
        Me.txtrepwd_cpwd.MaxLength = 10
        Me.txtrepwd_cpwd.Name = "txtrepwd_cpwd"
        Me.txtrepwd_cpwd.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtrepwd_cpwd.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtrepwd_cpwd.Size = New System.Drawing.Size(209, 25)
        Me.txtrepwd_cpwd.TabIndex = 104
        Me.ToolTip1.SetToolTip(Me.txtrepwd_cpwd, "Re-enter new password.")
        '
        'txtpwdnew_cpwd
        '
        Me.txtpwdnew_cpwd.AcceptsReturn = True
        Me.txtpwdnew_cpwd.BackColor = System.Drawing.SystemColors.Window
        Me.txtpwdnew_cpwd.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtpwdnew_cpwd.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtpwdnew_cpwd.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtpwdnew_cpwd.Location = New System.Drawing.Point(15, 47)
        Me.txtpwdnew_cpwd.MaxLength = 10
        Me.txtpwdnew_cpwd.Name = "txtpwdnew_cpwd"
        Me.txtpwdnew_cpwd.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtpwdnew_cpwd.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtpwdnew_cpwd.Size = New System.Drawing.Size(209, 25)
        Me.txtpwdnew_cpwd.TabIndex = 101
        Me.ToolTip1.SetToolTip(Me.txtpwdnew_cpwd, "Enter new password.")
        '
        'txtotp_cpwd
        '
        Me.txtotp_cpwd.AcceptsReturn = True
        Me.txtotp_cpwd.BackColor = System.Drawing.SystemColors.Window
        Me.txtotp_cpwd.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtotp_cpwd.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtotp_cpwd.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtotp_cpwd.Location = New System.Drawing.Point(97, 78)
        Me.txtotp_cpwd.MaxLength = 10
        Me.txtotp_cpwd.Name = "txtotp_cpwd"
        Me.txtotp_cpwd.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtotp_cpwd.Size = New System.Drawing.Size(127, 25)
        Me.txtotp_cpwd.TabIndex = 106
        Me.ToolTip1.SetToolTip(Me.txtotp_cpwd, "Enter OTP.  " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "(Sent in your mobile or email id).")
        '
        'btnaccept_cpwd
        '
        Me.btnaccept_cpwd.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(102, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.btnaccept_cpwd.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnaccept_cpwd.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(2, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(2, Byte), Integer))
        Me.btnaccept_cpwd.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnaccept_cpwd.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnaccept_cpwd.ForeColor = System.Drawing.Color.White
        Me.btnaccept_cpwd.Location = New System.Drawing.Point(230, 76)
        Me.btnaccept_cpwd.Name = "btnaccept_cpwd"
        Me.btnaccept_cpwd.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnaccept_cpwd.Size = New System.Drawing.Size(88, 27)
        Me.btnaccept_cpwd.TabIndex = 109
        Me.btnaccept_cpwd.Text = "&Accept"
        Me.ToolTip1.SetToolTip(Me.btnaccept_cpwd, "Click to verify OTP and change password.")
        Me.btnaccept_cpwd.UseVisualStyleBackColor = False
        '
        'btnaccept_rpwdp
        '
        Me.btnaccept_rpwdp.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(102, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.btnaccept_rpwdp.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnaccept_rpwdp.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(2, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(2, Byte), Integer))
        Me.btnaccept_rpwdp.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnaccept_rpwdp.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnaccept_rpwdp.ForeColor = System.Drawing.Color.White
        Me.btnaccept_rpwdp.Location = New System.Drawing.Point(187, 56)
        Me.btnaccept_rpwdp.Name = "btnaccept_rpwdp"
        Me.btnaccept_rpwdp.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnaccept_rpwdp.Size = New System.Drawing.Size(266, 27)
        Me.btnaccept_rpwdp.TabIndex = 109
        Me.btnaccept_rpwdp.Text = "&Remove Password Protection "
        Me.ToolTip1.SetToolTip(Me.btnaccept_rpwdp, "Click to verify OTP and Remove Password Protection.")
        Me.btnaccept_rpwdp.UseVisualStyleBackColor = False
        '
        'txtotp_rpwdp
        '
        Me.txtotp_rpwdp.AcceptsReturn = True
        Me.txtotp_rpwdp.BackColor = System.Drawing.SystemColors.Window
        Me.txtotp_rpwdp.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtotp_rpwdp.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtotp_rpwdp.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtotp_rpwdp.Location = New System.Drawing.Point(15, 59)
        Me.txtotp_rpwdp.MaxLength = 10
        Me.txtotp_rpwdp.Name = "txtotp_rpwdp"
        Me.txtotp_rpwdp.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtotp_rpwdp.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtotp_rpwdp.Size = New System.Drawing.Size(166, 25)
        Me.txtotp_rpwdp.TabIndex = 106
        Me.ToolTip1.SetToolTip(Me.txtotp_rpwdp, "Enter password. " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "or" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Enter OTP.  " &
                Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "(Sent in your mobile or email id).")
        '
        'txtlicno_rpwdp
        '
        Me.txtlicno_rpwdp.AcceptsReturn = True
        Me.txtlicno_rpwdp.BackColor = System.Drawing.SystemColors.Window
        Me.txtlicno_rpwdp.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtlicno_rpwdp.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtlicno_rpwdp.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtlicno_rpwdp.Location = New System.Drawing.Point(15, 46)
        Me.txtlicno_rpwdp.MaxLength = 10
        Me.txtlicno_rpwdp.Name = "txtlicno_rpwdp"
        Me.txtlicno_rpwdp.ReadOnly = True
        Me.txtlicno_rpwdp.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtlicno_rpwdp.Size = New System.Drawing.Size(139, 25)
        Me.txtlicno_rpwdp.TabIndex = 0
        Me.txtlicno_rpwdp.TabStop = False
        Me.ToolTip1.SetToolTip(Me.txtlicno_rpwdp, "Enter License No.")
        '
        'btnRequestOTP_rpwdp
        '
        Me.btnRequestOTP_rpwdp.BackColor = System.Drawing.Color.FromArgb(CType(CType(204, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.btnRequestOTP_rpwdp.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnRequestOTP_rpwdp.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(42, Byte), Integer), CType(CType(5, Byte), Integer))
        Me.btnRequestOTP_rpwdp.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnRequestOTP_rpwdp.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnRequestOTP_rpwdp.ForeColor = System.Drawing.Color.White
        Me.btnRequestOTP_rpwdp.Location = New System.Drawing.Point(160, 45)
        Me.btnRequestOTP_rpwdp.Name = "btnRequestOTP_rpwdp"
        Me.btnRequestOTP_rpwdp.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnRequestOTP_rpwdp.Size = New System.Drawing.Size(158, 27)
        Me.btnRequestOTP_rpwdp.TabIndex = 1
        Me.btnRequestOTP_rpwdp.Text = "&Request For OTP"
        Me.ToolTip1.SetToolTip(Me.btnRequestOTP_rpwdp, "Click to get OTP.")
        Me.btnRequestOTP_rpwdp.UseVisualStyleBackColor = False
        '
        'btnaccept_apwdp
        '
        Me.btnaccept_apwdp.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(102, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.btnaccept_apwdp.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnaccept_apwdp.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(2, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(2, Byte), Integer))
        Me.btnaccept_apwdp.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnaccept_apwdp.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnaccept_apwdp.ForeColor = System.Drawing.Color.White
        Me.btnaccept_apwdp.Location = New System.Drawing.Point(189, 56)
        Me.btnaccept_apwdp.Name = "btnaccept_apwdp"
        Me.btnaccept_apwdp.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnaccept_apwdp.Size = New System.Drawing.Size(264, 27)
        Me.btnaccept_apwdp.TabIndex = 109
        Me.btnaccept_apwdp.Text = "&Apply Password Protection"
        InitializeComponentPart2()
        InitializeComponentPart3()
        InitializeComponentPart4()
        InitializeComponentPart5()
    End Sub
End Class
